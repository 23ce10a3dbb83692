Imports System.Reflection

'Drives the program as a user does: Form1 started from its flist.dat, its toolbar clicked, its dialogs answered
Module Helpers

    'A new folder with a Metastock security a symbol, each with a record (close 10) on each of its dates
    Function NewFolder(ByVal securities As Dictionary(Of String, Integer())) As String
        Dim sDir As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Dim Fld As New MLWriter
        Directory.CreateDirectory(sDir)
        Fld.OpenDirectory(sDir)
        For Each s In securities
            Fld.AppendSecurity(s.Key, s.Key & " Ltd", s.Value(0))
            Fld.OpenSecurityBySymbol(s.Key)
            For Each d As Integer In s.Value
                Fld.AppendDataRec(d, 0, 9, 11, 8, 10, 100, 0)
            Next
            Fld.Sort()
            Fld.SortEx()
            Fld.CloseSecurity()
        Next
        Fld.CloseDirectory()
        Return sDir
    End Function

    'Symbol, first date and last date of each security of the folder, as MLReader reads it
    Function ReadFolder(ByVal sDir As String) As List(Of String)
        Dim Reader As New MLReader, l As New List(Of String)
        Reader.OpenDirectory(sDir)
        Do Until Reader.iMaRecordsLeft <= 0
            Reader.ReadMaster()
            l.Add(Reader.sMaSecSymbol & " " & Reader.iMaFirstDate & " " & Reader.iMaLastDate)
        Loop
        Return l
    End Function

    'Form1 as the program starts it, with these folders in its flist.dat
    Function StartForm1(ParamArray folders() As String) As Form1
        File.WriteAllLines(Path.Combine(Application.StartupPath, "flist.dat"), folders.Select(Function(d) """" & d & """"))
        Dim f As New Form1
        f.Show()
        Return f
    End Function

    Function Texts(ByVal lst As ListView, Optional ByVal iColumns As Integer = 4) As String()
        Return lst.Items.Cast(Of ListViewItem).Select(Function(x) String.Join("|", x.SubItems.Cast(Of ListViewItem.ListViewSubItem).Take(iColumns).Select(Function(s) s.Text))).ToArray()
    End Function

    Sub Raise(ByVal target As Object, ByVal sMethod As String, ByVal e As EventArgs)
        target.GetType().GetMethod(sMethod, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, New Object() {e})
    End Sub

    Sub ClickTool(ByVal f As Form1, ByVal iImage As Integer)
        Raise(f.ToolBar1, "OnButtonClick", New ToolBarButtonClickEventArgs(f.ToolBar1.Buttons.Cast(Of ToolBarButton).First(Function(b) b.ImageIndex = iImage)))
    End Sub

    'Runs act while a timer hands each new modal dialog to answer, on the dialog's own thread; returns the texts of the message boxes, which it closes
    Function WithDialogs(ByVal act As Action, ByVal answer As Action(Of Form)) As List(Of String)
        Dim seen As New List(Of Form), messages As New List(Of String)
        Using t As New Timer With {.Interval = 100}
            AddHandler t.Tick, Sub()
                                   For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
                                       If Not frm.Modal OrElse seen.Contains(frm) Then Continue For
                                       seen.Add(frm)
                                       Dim text As FieldInfo = frm.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                                       If text Is Nothing Then
                                           frm.BeginInvoke(answer, frm)
                                       Else
                                           messages.Add(text.GetValue(frm))
                                           frm.BeginInvoke(New MethodInvoker(AddressOf frm.Close))
                                       End If
                                   Next
                               End Sub
            t.Start()
            act()
        End Using
        Return messages
    End Function

    'Keeps the form's messages running until the thread, which reaches the form through Invoke, ends
    Sub WaitFor(ByVal t As Threading.Thread)
        Do While t.IsAlive
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
    End Sub

    'Accepts the folder browser: it starts at SelectedFolder
    Sub AcceptFolder(ByVal frm As Form)
        frm.AcceptButton.PerformClick()
    End Sub

End Module
