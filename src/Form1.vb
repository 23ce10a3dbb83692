Imports System.IO
Imports METALIBLib

Partial Public Class Form1

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private i As Integer
    Private tDownload As System.Threading.Thread
    Private Sub Download()
        Dim hReq As System.Net.WebRequest
        Dim hReq1 As System.Net.WebRequest
        Dim HF As New HDDSERIAL.HDDSClass()
        ' The serial read from HDDSERIAL is trimmed before it is used in both registration queries
        ' and handed to frmReg, so stray whitespace never reaches the query string.
        Dim regkey As String = HF.getSerial.Trim  'Application Serial Key
        Dim hResp As System.Net.WebResponse
        Dim hSR As StreamReader
        Dim hSR1 As StreamReader
        Dim regContent As String 'Get Registration Count
        Dim regContent1 As String 'Get Expiry

        Invoke(Sub() StatusBar1.Panels(0).Text = "Validating Registration..........")

        'REGISTRATION VALIDATION CODE
        hReq = System.Net.WebRequest.Create("http://www.quotes-downloader.example/reg.asp?key=" + regkey)

        hReq.Method = "GET"
        ' The timeout is in milliseconds: 2 * 60 * 1000 = 120000, so each request may wait two
        ' minutes; the same value is used for every request in this form.
        hReq.Timeout = 2 * 60 * 1000
        hResp = hReq.GetResponse()
        hSR = New StreamReader(hResp.GetResponseStream, System.Text.Encoding.UTF7)
        regContent = hSR.ReadToEnd
        hSR.Close()

        hReq1 = System.Net.WebRequest.Create("http://www.quotes-downloader.example/reg1.asp?key=" + regkey)
        hReq1.Method = "GET"
        hReq1.Timeout = 2 * 60 * 1000
        hResp = hReq1.GetResponse()
        hSR1 = New StreamReader(hResp.GetResponseStream, System.Text.Encoding.UTF7)
        regContent1 = hSR1.ReadToEnd
        hSR1.Close()

        Dim rCodes(), rCodes1() As String

        ' Both registration replies must be exactly "zero" for the first-time path, which opens
        ' frmReg with rType 0 and skips the download entirely.
        If regContent = "zero" And regContent1 = "zero" Then
            'First Time User....Please Register
            Dim FRM As New frmReg
            FRM.rKey = regkey
            FRM.rType = 0
            ' Invoke runs the dialog on the UI thread and blocks this worker until the dialog
            ' closes; the Return afterwards means no symbol is downloaded on this run.
            Invoke(Sub() FRM.ShowDialog(Me))
            Return
        Else
            ' Each reply is split as "status,date": a reply of "two,abc" gives rMsg "two" and
            ' regdate "abc". A reply without a comma has no rCodes(1), and reading it raises.
            rCodes = Split(regContent, ",")
            Dim regdate As String = rCodes(1)
            Dim rMsg As String = rCodes(0)

            rCodes1 = Split(regContent1, ",")
            Dim regdate1 As String = rCodes1(1)
            Dim rMsg1 As String = rCodes1(0)

            ' Both replies must carry the same status word; a mixed pair such as "one" and "two"
            ' falls through to the unknown-error branch.
            If rMsg = "one" And rMsg1 = "one" Then
                Invoke(Sub() StatusBar1.Panels(3).Text = "TRIAL REGISTRATION TO " & regdate)
                'Proceed with Download----------------------
            ElseIf rMsg = "two" And rMsg1 = "two" Then
                Invoke(Sub() StatusBar1.Panels(3).Text = "REGISTERED TO " & regdate)
                'Proceed with Download--------------------
            ElseIf rMsg = "three" And rMsg1 = "three" Then
                ' The expired case shows the serial and date in the status bar, then opens frmReg
                ' with rType 1 instead of 0 and stops.
                Invoke(Sub() StatusBar1.Panels(3).Text = "Your Unique Serial Key " & regkey & " EXPIRED FOR " & regdate)
                Dim FRM As New frmReg
                FRM.rType = 1
                FRM.rKey = regkey
                Invoke(Sub() FRM.ShowDialog(Me))
                Return
            Else
                Invoke(Sub() MsgBox("UNKNOWN ERROR WHEN VALIDATING THE REGISTRATION. CONTACT THE PROGRAMMER" & vbCrLf & "info@quotes-downloader.example,support@quotes-downloader.example", MsgBoxStyle.Critical))
                Return
            End If
        End If

        ' The UI is locked for the run: the stop button appears while the folder list and toolbar
        ' are disabled. They are restored at the end of Download or by btnStop_Click.
        Invoke(Sub()
                   StatusBar1.Panels(0).Text = "Begin Download....."
                   btnStop.Visible = True
                   lstFolder.Enabled = False
                   ToolBar1.Enabled = False
               End Sub)



        Try
            ' Whether this call throws or not, execution goes on to DownloadSymbols; the
            ' information box appears only when it throws.
            UpdateData("test", 1)
        Catch ex As Exception
            Invoke(Sub() MsgBox("Validation Success. Click OK to Continue", MsgBoxStyle.Information))
        End Try


        ' DownloadSymbols runs on this same worker thread, which is why every control access
        ' inside it goes through Invoke.
        DownloadSymbols()

        Invoke(Sub()
                   btnStop.Visible = False
                   lstFolder.Enabled = True
                   ToolBar1.Enabled = True
                   StatusBar1.Panels(0).Text = "Download Complete"
               End Sub)

    End Sub

    'Downloads each listed security's history and last traded quote into its Metastock files
    Friend Sub DownloadSymbols()
        Dim j As Integer
        Dim sDate As Date
        Dim lToDate As Date
        Dim WebUrl As String 'URL of the daily history, then of the last traded quote
        Dim pDate As String = ""

        ' Each row of lstSymbols comes from the toolbar's download branch: column 3 holds the last
        ' stored date, 4 the status and 5 the Metastock folder. The lambdas capture j, but Invoke
        ' is synchronous, so each sees the current row.
        For j = 0 To lstSymbols.Items.Count - 1

            Invoke(Sub()
                       StatusBar1.Panels(0).Text = "Downloading...(" & lstSymbols.Items(j).Text & ")"
                       lstSymbols.Items(j).SubItems(4).Text = "Downloading..."
                   End Sub)

            ' The last stored date becomes the start of the requested range, so only data since
            ' that date is fetched.
            sDate = lstSymbols.Items(j).SubItems(3).Text
            lToDate = Now.Date

            'Months are zero based.. Please adjust to download exact last date data
            'lToDate.Month=4 downloads for 3rd month!

            WebUrl = "http://ichart.finance.yahoo.com/table.csv?s=" & lstSymbols.Items(j).Text.Trim
            ' Following the comment above, month numbers are sent minus one: March (3) goes out as
            ' d=2, and the start month is shifted the same way.
            WebUrl = WebUrl & "&d=" & lToDate.Month - 1 & "&e=" & lToDate.Day & "&f=" & lToDate.Year
            WebUrl = WebUrl & "&g=d&a=" & sDate.Month - 1 & "&b=" & sDate.Day & "&c=" & sDate.Year
            WebUrl = WebUrl & "&ignore=.csv"
            Dim hReq2 As System.Net.WebRequest
            Dim hResp2 As System.Net.WebResponse
            Dim hSR2 As StreamReader
            Dim data As String

            ' A failure of the history request or of UpdateData only marks the row; the loop still
            ' goes on to fetch the last traded quote for the same symbol.
            Try
                hReq2 = System.Net.WebRequest.Create(WebUrl)
                hReq2.Method = "GET"
                hReq2.Timeout = 2 * 60 * 1000
                hResp2 = hReq2.GetResponse()

                hSR2 = New StreamReader(hResp2.GetResponseStream, System.Text.Encoding.UTF7)
                data = hSR2.ReadToEnd
                hSR2.Close()
                UpdateData(data, j)

            Catch ex As Exception
                Invoke(Sub() lstSymbols.Items(j).SubItems(4).Text = "No Data / Upto Date")
            End Try

            'BID PRICE DOWNLOAD

            'Get current Quote from the symbol
            'and check if it already downloaded
            'from the daily history of symbols

            'Delete last segment if already downloaded
            'and append the last traded quote

            Invoke(Sub() lstSymbols.Items(j).SubItems(4).Text = "Downloading Last Traded Quote")

            Try


                ' The security is reopened separately here, because UpdateData closed its own
                ' writer after appending the history.
                Dim Fld As New MLWriter              'Open Symbol
                Fld.OpenDirectory(lstSymbols.Items(j).SubItems(5).Text)
                Fld.OpenSecurityBySymbol(lstSymbols.Items(j).Text)

                WebUrl = "http://finance.yahoo.com/d/quotes.csv?s=" & lstSymbols.Items(j).Text.Trim & "&f=sl1d1t1c1ohgv&e=.csv"
                Dim hReq4 As System.Net.WebRequest
                Dim hResp4 As System.Net.WebResponse
                Dim hSR4 As StreamReader
                hReq4 = System.Net.WebRequest.Create(WebUrl)
                hReq4.Method = "GET"
                hReq4.Timeout = 2 * 60 * 1000
                hResp4 = hReq4.GetResponse()
                hSR4 = New StreamReader(hResp4.GetResponseStream, System.Text.Encoding.ASCII)
                data = hSR4.ReadToEnd
                hSR4.Close()

                ' Double quotes are stripped so the fields split on commas come out bare.
                data = Replace(data, Chr(34), "")

                Dim comp() As String = Split(data, ",")
                ' The date field comp(2) is split on "/" and read as month/day/year: parts 6, 7
                ' and year Y produce pDate "Y0607" in the next step.
                Dim nDate() As String = Split(comp(2), "/")

                pDate = Format(CInt(nDate(2)), "0000") & Format(CInt(nDate(0)), "00") & Format(CInt(nDate(1)), "00")

                ' Deleting an existing record for pDate makes the appended quote replace that
                ' day's history row instead of adding a second record for the same date.
                If Fld.bDateExists(pDate) Then 'The date already exists,
                    Fld.DeleteSecRecord(pDate) 'Delete the date segment from the selected symbol
                End If

                For i = 0 To UBound(comp)
                Next

                ' The arguments are passed in the same order as UpdateData uses: open, high and
                ' low from comp(5) to comp(7), close from comp(1) and volume from comp(8). Any
                ' non-numeric field raises, and the row is then marked "No Data / Upto Date".
                Fld.AppendDataRec(CInt(pDate), 0, comp(5), comp(6), comp(7), comp(1), CLng(comp(8)), 0.0)

                ' Sort and then SortEx run before the security and directory are closed, in the
                ' same order as UpdateData.
                Fld.Sort()                         'Write the symbol to a file
                Fld.SortEx()                       'Write extended file

                Fld.CloseSecurity()                'Close symbol
                Fld.CloseDirectory()               'Close directory

                Invoke(Sub()
                           ' The last-date column is set from the quote's pDate through
                           ' FormatDate, the same helper used when the list is built from
                           ' Metastock dates.
                           lstSymbols.Items(j).SubItems(3).Text = FormatDate(pDate)
                           lstSymbols.Items(j).SubItems(4).Text = "OK"
                       End Sub)
            Catch ex As Exception
                Invoke(Sub() lstSymbols.Items(j).SubItems(4).Text = "No Data / Upto Date")

            End Try

        Next

    End Sub

    ''' <summary>
    ''' The CSV text is parsed by qParse into QR, every element from the highest index down to 1 is
    ''' appended to the row's security, and the row is then marked OK. The string result is never
    ''' assigned.
    ''' </summary>
    Private Function UpdateData(ByVal Data As String, ByVal iSymbol As Integer) As String
        Dim Qt As New iLibParse.qParse
        Dim QR As iLibParse.Quotes()
        Dim xDate As Date
        Dim i As Integer
        Dim pDate As String
        Dim Fld As New MLWriter              'Open Symbol

        QR = Qt.DownloadDailyQuotes(Data)
        Fld.OpenDirectory(lstSymbols.Items(iSymbol).SubItems(5).Text)
        Fld.OpenSecurityBySymbol(lstSymbols.Items(iSymbol).Text)
        ' Element 0 is never written. With fewer than two elements nothing is appended, and
        ' reading QR(1) below raises; that exception propagates through Invoke to the caller's
        ' Catch.
        For i = UBound(QR) To 1 Step -1
            xDate = CDate(QR(i).iDate)
            ' The date is packed as yyyyMMdd and passed through CInt: day 5 of month 3 in year Y
            ' becomes Y & "0305" as a single integer.
            pDate = Format(xDate.Year, "0000") & Format(xDate.Month, "00") & Format(xDate.Day, "00")
            Fld.AppendDataRec(CInt(pDate), 0, QR(i).iOpen, QR(i).iHigh, QR(i).iLow, QR(i).iClose, QR(i).iVolume, 0.0)
        Next
        Fld.Sort()                         'Write the symbol to a file
        Fld.SortEx()                       'Write extended file
        Fld.CloseSecurity()                'Close symbol
        Fld.CloseDirectory()               'Close directory

        Invoke(Sub()
                   lstSymbols.Items(iSymbol).SubItems(4).Text = "OK"
                   ' The last-date column shows QR(1)'s date in the short date format, not the
                   ' date of the last element appended.
                   lstSymbols.Items(iSymbol).SubItems(3).Text = Format(CDate(QR(1).iDate), "Short Date")
               End Sub)


    End Function

    ''' <summary>
    ''' The splash dialog is shown modally before anything else. Then one folder per line is read
    ''' from flist.dat, and the quotes that WriteLine added in Form1_Closing are stripped.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Module1.frmSplash.ShowDialog()

        Try
            StatusBar1.Panels(1).Text = Now()

            ' File number 1 is also used by Form1_Closing. A missing or unreadable file raises,
            ' and the Catch just closes the file, leaving the folder list empty.
            FileOpen(1, Application.StartupPath & "\flist.dat", OpenMode.Input, OpenAccess.Read, OpenShare.Default)
            Dim sData As String
            While Not EOF(1)
                sData = LineInput(1)
                lstFolder.Items.Add(Replace(sData, Chr(34), ""))
            End While

            FileClose(1)

            ' Selecting the first folder and calling lstFolder_Click by hand fills lstSymbols,
            ' because setting Selected in code does not raise Click.
            If lstFolder.Items.Count > 0 Then
                lstFolder.Items(0).Selected = True
                lstFolder_Click(sender, e)
            End If

        Catch ex As Exception
            FileClose(1)
        End Try
    End Sub

#Region "Toolbar Code"
    Private Sub ToolBar1_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick


        ' The toolbar buttons are told apart by ImageIndex. This branch adds a folder only after
        ' MLReader can open it. An exception whose Source is MetaLib.MLReader.1 shows the "no
        ' files" message; any other exception is dropped without a message.
        If e.Button.ImageIndex = 0 Then
            Dim BFF As NGS_BrowseForFolder.clsNGS_BFF
            Dim rPath As String

            Try
                BFF = New NGS_BrowseForFolder.clsNGS_BFF
                With BFF
                    .BrowseFor = 1
                    .FolderType = 0
                    .ShowEditBox = False
                    .UseNewUI = False
                    .StartDir = SelectedFolder
                    rPath = .ShowDialog()
                    ' An empty path means the browse dialog was cancelled; the Return still runs
                    ' the Finally block, which disposes the browser.
                    If rPath = "" Then Return
                    Dim Reader As New METALIBLib.MLReader
                    Reader.OpenDirectory(rPath)
                    Reader.CloseDirectory()

                    ' The duplicate check compares the text exactly, so the same folder written
                    ' with different letter case is added again.
                    For i = 0 To lstFolder.Items.Count - 1
                        If lstFolder.Items(i).Text = rPath Then
                            MsgBox("Folder Already Added.", MsgBoxStyle.Exclamation)
                            Return
                        End If
                    Next
                    lstFolder.Items.Add(rPath)

                    lstFolder.Items(lstFolder.Items.Count - 1).Selected = True
                    lstFolder_Click(sender, e)
                End With
            Catch ex As Exception
                If ex.Source = "MetaLib.MLReader.1" Then MsgBox("No Metastock Files Found in this Folder.", MsgBoxStyle.Information)
            Finally
                BFF.Dispose()
                BFF = Nothing
            End Try

        ElseIf e.Button.ImageIndex = 1 Then
            'Folder Remove
            If lstFolder.SelectedItems.Count = 1 Then
                ' Removing a folder also clears the symbol list; the first remaining folder, if
                ' any, is then selected and reloaded.
                lstFolder.SelectedItems(0).Remove()
                lstSymbols.Items.Clear()

                If lstFolder.Items.Count > 0 Then
                    lstFolder.Items(0).Selected = True
                    lstFolder_Click(sender, e)
                End If

            End If


        ElseIf e.Button.ImageIndex = 2 Then
            'Edit Symbols

            If lstFolder.SelectedItems.Count = 1 Then
                SelectedFolder = lstFolder.SelectedItems(0).Text
            End If

            frmSymbolsManager = New frmSymbolManager
            frmSymbolsManager.ShowDialog(Me)

        ElseIf e.Button.ImageIndex = 3 Then
            ' This rebuilds lstSymbols from every listed folder that MLReader confirms as
            ' Metastock, not just the selected one. Each row gets symbol, name, first date, last
            ' date, "Ready" and the folder, the column layout DownloadSymbols relies on.
            Dim Reader As New MLReader
            Dim lvi As ListViewItem

            StatusBar1.Panels(0).Text = "Preparing for download....."

            Dim i As Integer
            lstSymbols.Items.Clear()
            For i = 0 To lstFolder.Items.Count - 1
                If Reader.IsMetastockDirectory(lstFolder.Items(i).Text) Then

                    Reader.OpenDirectory(lstFolder.Items(i).Text)

                    ' Master records are read until iMaRecordsLeft reaches zero or less, adding
                    ' one row per security.
                    Do Until Reader.iMaRecordsLeft <= 0
                        Reader.ReadMaster()
                        lvi = lstSymbols.Items.Add(Reader.sMaSecSymbol)

                        lvi.SubItems.Add(Reader.sMaSecName)
                        lvi.SubItems.Add(FormatDate(Reader.iMaFirstDate.ToString()))
                        lvi.SubItems.Add(FormatDate(Reader.iMaLastDate.ToString()))
                        lvi.SubItems.Add("Ready")
                        lvi.SubItems.Add(lstFolder.Items(i).Text)

                    Loop

                    Reader.CloseDirectory()

                End If

            Next

            ' A new thread is created for each click; Download itself disables the toolbar, but
            ' only after the registration checks succeed.
            tDownload = New System.Threading.Thread(New System.Threading.ThreadStart(AddressOf Download))
            tDownload.Priority = Threading.ThreadPriority.Normal
            tDownload.Start()

        ElseIf e.Button.ImageIndex = 4 Then
            'Open_Help
            System.Diagnostics.Process.Start("http://www.quotes-downloader.example/historical_stock_quotes_downloader/help.html")

        ElseIf e.Button.ImageIndex = 5 Then
            Dispose()
            End


        ElseIf e.Button.ImageIndex = 6 Then
            ' This branch works like adding a folder, but it only stores the path in
            ' SelectedFolder and opens frmOpen; the folder is never added to lstFolder.
            Dim BFF As NGS_BrowseForFolder.clsNGS_BFF
            Dim rPath As String

            Try
                BFF = New NGS_BrowseForFolder.clsNGS_BFF
                With BFF
                    .BrowseFor = 1
                    .FolderType = 0
                    .ShowEditBox = False
                    .UseNewUI = False
                    .StartDir = SelectedFolder
                    rPath = .ShowDialog()
                    If rPath = "" Then Return
                    SelectedFolder = rPath
                    Dim Reader As New METALIBLib.MLReader
                    Reader.OpenDirectory(rPath)
                    Reader.CloseDirectory()

                    Dim frm As New frmOpen
                    frm.ShowDialog()

                End With
            Catch ex As Exception
                If ex.Source = "MetaLib.MLReader.1" Then MsgBox("No Metastock Files Found in this Folder.", MsgBoxStyle.Information)
            Finally
                BFF.Dispose()
                BFF = Nothing
            End Try
        End If
    End Sub
#End Region

    Private Sub lstFolder_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstFolder.SelectedIndexChanged
    End Sub

#Region "Folder List Box Operations"

#Region "Save When Form is Closed"
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)
        Dispose() 'Ensure the cleanup:
        End
    End Sub


    ''' <summary>
    ''' OpenMode.Output overwrites flist.dat. WriteLine wraps each folder in quotes, which
    ''' Form1_Load strips again.
    ''' </summary>
    Private Sub Form1_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Try
            FileOpen(1, Application.StartupPath & "\flist.dat", OpenMode.Output, OpenAccess.Write, OpenShare.Default)

            For i = 0 To lstFolder.Items.Count - 1
                WriteLine(1, lstFolder.Items(i).Text)
            Next

            FileClose(1)

        Catch ex As Exception
            FileClose(1)
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try

    End Sub
#End Region

#Region "Invoke Symbol Manager & OPEN HISTORY"
    Private Sub lstFolder_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstFolder.Click
        ' SelectedItems(0) needs a selected folder; the code paths that call this method set
        ' Selected to True first.
        SelectedFolder = lstFolder.SelectedItems(0).Text
        OpenFolder()
    End Sub


    Public Sub OpenFolder()
        ListSecurities(lstSymbols)
    End Sub
#End Region

#End Region

    Private Sub lstFolder_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles lstFolder.KeyPress
    End Sub


    Private Sub lstSymbols_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstSymbols.SelectedIndexChanged

    End Sub

#Region "Button Stop Button"
    ''' <summary>
    ''' btnStop only becomes visible inside Download, after tDownload has started, so tDownload is
    ''' set here. The controls are restored the same way as at the end of Download.
    ''' </summary>
    Private Sub btnStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStop.Click
        tDownload.Abort()
        btnStop.Visible = False
        lstFolder.Enabled = True
        ToolBar1.Enabled = True
    End Sub
#End Region


End Class
