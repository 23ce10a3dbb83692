Module Module1
    Public frmSplash As New frmSplash
    Public SelectedFolder As String           'The folder that Edit Symbols and Open Data work on
    Public frmSymbolsManager As frmSymbolManager

    'A Metastock date as MLReader gives it (yyyymmdd) as a short date of the current culture
    Public Function FormatDate(ByVal s As String) As String
        Dim d As Integer = CInt(s)
        Return Format(DateSerial(d \ 10000, d \ 100 Mod 100, d Mod 100), "Short Date")
    End Function

    'Lists the securities of SelectedFolder: symbol, name, first and last date
    Public Sub ListSecurities(ByVal lst As ListView)
        Dim Reader As New METALIBLib.MLReader
        Dim lvi As ListViewItem

        Try
            lst.Items.Clear()
            Reader.OpenDirectory(SelectedFolder)
            Do Until Reader.iMaRecordsLeft <= 0
                Reader.ReadMaster()
                lvi = lst.Items.Add(Reader.sMaSecSymbol)
                lvi.SubItems.Add(Reader.sMaSecName)
                lvi.SubItems.Add(FormatDate(Reader.iMaFirstDate.ToString()))
                lvi.SubItems.Add(FormatDate(Reader.iMaLastDate.ToString()))
            Loop
            Reader.CloseDirectory()
        Catch ex As Exception
        End Try
    End Sub
End Module
