Imports System.Reflection

Public Class Form1Tests

    ''' <summary>
    ''' Builds a folder holding one security, with one record on each given date.
    ''' </summary>
    Private Shared Function Folder(ByVal sSymbol As String, ParamArray dates() As Integer) As String
        Return NewFolder(New Dictionary(Of String, Integer()) From {{sSymbol, dates}})
    End Function

    <Fact>
    Public Sub StartListsTheFoldersOfFlistAndTheFirstFoldersSecurities()
        ' ACME spans two dates, while ZZZ has a single record, so its first and last dates are
        ' equal.
        Dim a As String = NewFolder(New Dictionary(Of String, Integer()) From {{"ACME", {20261102, 20261103}}, {"ZZZ", {20261105}}})
        Dim b As String = Folder("BOLT", 20261110)

        ' StartForm1 writes flist.dat with the folders in this order before Form1 loads.
        Dim f As Form1 = StartForm1(a, b)

        Assert.Equal({a, b}, f.lstFolder.Items.Cast(Of ListViewItem).Select(Function(x) x.Text))
        ' Form1 selects the first folder on start and lists that folder's securities.
        Assert.True(f.lstFolder.Items(0).Selected)
        Assert.Equal({"ACME|ACME Ltd|" & FormatDate("20261102") & "|" & FormatDate("20261103"),
                      "ZZZ|ZZZ Ltd|" & FormatDate("20261105") & "|" & FormatDate("20261105")}, Texts(f.lstSymbols))
    End Sub

    <Fact>
    Public Sub SelectingAFolderListsItsSecurities()
        Dim f As Form1 = StartForm1(Folder("ACME", 20261102), Folder("BOLT", 20261110, 20261111))

        f.lstFolder.Items(1).Selected = True
        ' Setting Selected alone is not enough; the list is refreshed by the click, so OnClick is
        ' raised through reflection.
        Raise(f.lstFolder, "OnClick", EventArgs.Empty)

        Assert.Equal({"BOLT|BOLT Ltd|" & FormatDate("20261110") & "|" & FormatDate("20261111")}, Texts(f.lstSymbols))
    End Sub

    <Fact>
    Public Sub AddFolderAddsAMetastockFolderOnce()
        Dim a As String = Folder("ACME", 20261102), b As String = Folder("BOLT", 20261110)
        ' A directory with no MASTER file, which the add must refuse.
        Dim empty As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(empty)
        Dim f As Form1 = StartForm1(a)

        ' The order matters: b is added silently, the empty folder is refused, and a is a
        ' duplicate; only b is then appended and left selected.
        For Each sDir As String In {b, empty, a}
            SelectedFolder = sDir
            ' Image 0 is the Add Folder button; AcceptFolder accepts the folder browser, which
            ' opens at SelectedFolder.
            Dim messages As List(Of String) = WithDialogs(Sub() ClickTool(f, 0), AddressOf AcceptFolder)
            If sDir = b Then Assert.Empty(messages)
            If sDir = empty Then Assert.Equal({"No Metastock Files Found in this Folder."}, messages)
            If sDir = a Then Assert.Equal({"Folder Already Added."}, messages)
        Next

        Assert.Equal({a, b}, f.lstFolder.Items.Cast(Of ListViewItem).Select(Function(x) x.Text))
        Assert.True(f.lstFolder.Items(1).Selected)
        Assert.Equal("BOLT", f.lstSymbols.Items(0).Text)
    End Sub

    <Fact>
    Public Sub RemoveFolderRemovesTheSelectedOneAndListsTheFirst()
        Dim a As String = Folder("ACME", 20261102), b As String = Folder("BOLT", 20261110)
        Dim f As Form1 = StartForm1(a, b)

        ' Image 1 removes the selected folder, which is a at start; the first remaining folder, b,
        ' is then listed.
        ClickTool(f, 1)

        Assert.Equal({b}, f.lstFolder.Items.Cast(Of ListViewItem).Select(Function(x) x.Text))
        Assert.Equal("BOLT", f.lstSymbols.Items(0).Text)
    End Sub

    <Fact>
    Public Sub SymbolManagerAddsAndDeletesSecurities()
        ' A folder whose MASTER holds no securities.
        Dim a As String = NewFolder(New Dictionary(Of String, Integer()))
        Dim f As Form1 = StartForm1(a)

        Dim messages As List(Of String) = WithDialogs(Sub() ClickTool(f, 2),
            Sub(frm)
                Dim sm As frmSymbolManager = frm
                sm.dtpFirstDate.Value = New Date(2026, 11, 16)
                ' " " checks the blank-symbol refusal; AAA then gets file number 1 and BBB gets
                ' file number 2.
                For Each sSymbol As String In {" ", "AAA", "BBB"}
                    sm.txtSymbol.Text = sSymbol
                    sm.txtName.Text = sSymbol & " Ltd"
                    sm.btnAdd.PerformClick()
                Next
                ' Deleting AAA, the first item, must also delete F1.DAT, which the test checks
                ' afterwards.
                sm.lstSecurities.Items(0).Selected = True
                sm.btnDelete.PerformClick()
                ' Closing runs the Closed handler, which refreshes Form1's symbol list that the
                ' final assertion reads.
                sm.Close()
            End Sub)

        Assert.Equal({"Enter the Symbol of the Security."}, messages)
        ' BBB has no records, so both its first and last dates are the date picked in
        ' dtpFirstDate.
        Assert.Equal({"BBB 20261116 20261116"}, ReadFolder(a))
        Assert.False(File.Exists(Path.Combine(a, "F1.DAT")))
        Assert.Equal({"BBB|BBB Ltd|" & FormatDate("20261116") & "|" & FormatDate("20261116")}, Texts(f.lstSymbols))
    End Sub

    <Fact>
    Public Sub DownloadStopsAtTheRegistrationAndBehindItBringsEachSecurityUpToDate()
        ' Finds a free port by binding to port 0, reading the port number, and releasing it.
        Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        l.Start()
        Dim port As Integer = CType(l.LocalEndpoint, Net.IPEndPoint).Port
        l.Stop()
        QuoteServer.Start(port)
        ' Every web request goes to the local quote server, which acts as the proxy.
        Net.WebRequest.DefaultWebProxy = New Net.WebProxy("http://127.0.0.1:" & port)
        Dim a As String = NewFolder(New Dictionary(Of String, Integer()) From {{"ACME", {20261116, 20261117}}, {"BOLT", {20261120}}, {"ZZZ", {20261102}}})
        Dim f As Form1 = StartForm1(a)
        Dim reg As frmReg = Nothing
        'Download runs on its own thread, which may reach the form only through Invoke
        Control.CheckForIllegalCrossThreadCalls = True

        ' Image 3 starts the download; the test waits on Form1's private tDownload thread. The
        ' stub registration server answers "zero", so frmReg opens.
        WithDialogs(Sub()
                        ClickTool(f, 3)
                        WaitFor(GetType(Form1).GetField("tDownload", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f))
                    End Sub,
                    Sub(frm)
                        reg = frm
                        frm.Close()
                    End Sub)

        Assert.Equal(0, reg.rType)
        Assert.Equal(New HDDSERIAL.HDDSClass().getSerial.Trim, reg.txtKey.Text)
        ' After the refused registration, no security is downloaded and the folder is unchanged.
        Assert.Equal({"Ready", "Ready", "Ready"}, f.lstSymbols.Items.Cast(Of ListViewItem).Select(Function(x) x.SubItems(4).Text))
        Assert.Equal({"ACME 20261116 20261117", "BOLT 20261120 20261120", "ZZZ 20261102 20261102"}, ReadFolder(a))

        Dim err As Exception = Nothing
        ' Calls DownloadSymbols directly on a worker thread, past the registration check; any
        ' exception is kept so it can be asserted on this thread.
        Dim worker As New Threading.Thread(Sub()
                                               Try
                                                   f.DownloadSymbols()
                                               Catch ex As Exception
                                                   err = ex
                                               End Try
                                           End Sub)
        worker.Start()
        WaitFor(worker)
        Control.CheckForIllegalCrossThreadCalls = False
        Assert.Null(err)

        ' ZZZ gets no new data, so its MASTER dates stay as they were.
        Assert.Equal({"OK", "OK", "No Data / Upto Date"}, f.lstSymbols.Items.Cast(Of ListViewItem).Select(Function(x) x.SubItems(4).Text))
        Assert.Equal(FormatDate("20261127"), f.lstSymbols.Items(0).SubItems(3).Text)
        Assert.Equal({"ACME 20261116 20261127", "BOLT 20261120 20261127", "ZZZ 20261102 20261102"}, ReadFolder(a))
        Dim Reader As New MLReader
        Reader.OpenDirectory(a)
        Reader.OpenSecurityBySymbol("ACME")
        ' ACME's downloaded rows were merged with its two original records. Sort keeps the later
        ' record for a date, so 20261117 now holds the downloaded values, not close 10.
        Assert.Equal(10, Reader.iDaRecordsLeft)
        Reader.ReadDataRec()
        Reader.ReadDataRec()
        ' Using Double arrays lets the integer date and the Single prices share one assertion.
        Assert.Equal(New Double() {20261117, 41.6F, 41.95F}, New Double() {Reader.iDaDate, Reader.fDaOpen, Reader.fDaClose})
        Do Until Reader.iDaRecordsLeft = 0
            Reader.ReadDataRec()
        Loop
        ' The last record is 20261127, which matches the last date in ACME's MASTER entry.
        Assert.Equal(New Double() {20261127, 42.7F, 43.1F, 41.9F, 42.2F, 1479500}, New Double() {Reader.iDaDate, Reader.fDaOpen, Reader.fDaHigh, Reader.fDaLow, Reader.fDaClose, Reader.fDaVolume})
    End Sub

    <Fact>
    Public Sub OpenDataShowsTheSecuritiesAndTheRecordsOfTheOneChosen()
        Dim a As String = NewFolder(New Dictionary(Of String, Integer()) From {{"ACME", {20261102}}, {"BOLT", {20261110, 20261111}}})
        ' Starts Form1 with no folders in flist.dat.
        Dim f As Form1 = StartForm1()
        Dim securities() As String = Nothing, records() As String = Nothing

        SelectedFolder = a
        ' Image 6 first shows the folder browser, which is accepted, and then frmOpen.
        WithDialogs(Sub() ClickTool(f, 6),
            Sub(frm)
                If Not TypeOf frm Is frmOpen Then
                    AcceptFolder(frm)
                    Return
                End If
                Dim fo As frmOpen = frm
                securities = Texts(fo.lstSecurities, 2)
                ' The test relies on the selection raising SelectedIndexChanged right away, so
                ' lstRecords is filled before it is read.
                fo.lstSecurities.Items(1).Selected = True
                records = Texts(fo.lstRecords, 6)
                fo.Close()
            End Sub)

        Assert.Equal({"ACME|ACME Ltd", "BOLT|BOLT Ltd"}, securities)
        ' Every record NewFolder writes is open 9, high 11, low 8, close 10, volume 100.
        Assert.Equal({FormatDate("20261110") & "|9|11|8|10|100", FormatDate("20261111") & "|9|11|8|10|100"}, records)
    End Sub

    <Fact>
    Public Sub CloseSavesTheFolderList()
        Dim a As String = Folder("ACME", 20261102), b As String = Folder("BOLT", 20261110)
        Dim f As Form1 = StartForm1(a)
        f.lstFolder.Items.Add(b)

        ' OnClosing is invoked directly; the folder list, including b, which was added straight to
        ' lstFolder, is written to flist.dat one quoted path per line.
        Raise(f, "OnClosing", New System.ComponentModel.CancelEventArgs)

        Assert.Equal({"""" & a & """", """" & b & """"}, File.ReadAllLines(Path.Combine(Application.StartupPath, "flist.dat")))
    End Sub

End Class
