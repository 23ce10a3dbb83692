' Stand-in for NGS_BrowseForFolder, the outside folder browser: it hands on to Windows Forms' FolderBrowserDialog.
Namespace NGS_BrowseForFolder

    Public Class clsNGS_BFF
        Public BrowseFor, FolderType As Integer
        Public ShowEditBox, UseNewUI As Boolean
        Public StartDir As String

        'The chosen folder's path, or "" when cancelled
        Public Function ShowDialog() As String
            Using dlg As New System.Windows.Forms.FolderBrowserDialog With {.SelectedPath = If(StartDir, "")}
                If dlg.ShowDialog() = System.Windows.Forms.DialogResult.OK Then Return dlg.SelectedPath
            End Using
            Return ""
        End Function

        Public Sub Dispose()
        End Sub
    End Class

End Namespace
