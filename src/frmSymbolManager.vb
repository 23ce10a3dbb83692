Imports METALIBLib

Public Class frmSymbolManager

    Private Sub frmSymbolManager_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Text = "Symbol Manager - " & SelectedFolder
        ListSecurities(lstSecurities)
    End Sub

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Dim Fld As New MLWriter

        ' A blank or whitespace-only symbol is refused before the folder is opened; an empty name
        ' is accepted.
        If txtSymbol.Text.Trim = "" Then
            MsgBox("Enter the Symbol of the Security.", MsgBoxStyle.Exclamation)
            Return
        End If
        Fld.OpenDirectory(SelectedFolder)
        ' The picked date goes to the writer as a yyyymmdd integer, so 16 Nov 2026 becomes
        ' 20261116; the symbol is passed untrimmed.
        Fld.AppendSecurity(txtSymbol.Text, txtName.Text, CInt(Format(dtpFirstDate.Value, "yyyyMMdd")))
        Fld.CloseDirectory()
        ' Reloads the list from disk, so it shows what the writer actually saved.
        ListSecurities(lstSecurities)
    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Dim Fld As New MLWriter

        ' Acts only when exactly one security is selected; that item's text is the symbol to
        ' delete.
        If lstSecurities.SelectedItems.Count <> 1 Then Return
        Fld.OpenDirectory(SelectedFolder)
        Fld.DeleteSecurity(lstSecurities.SelectedItems(0).Text)
        Fld.CloseDirectory()
        ListSecurities(lstSecurities)
    End Sub

    'Form1's list of the folder shows the change
    Private Sub frmSymbolManager_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        ' This needs Owner to be a Form1 when the form closes, so the form must be shown with its
        ' Form1 as owner.
        CType(Owner, Form1).OpenFolder()
    End Sub

End Class
