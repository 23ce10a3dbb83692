Imports METALIBLib

Public Class frmOpen

    ''' <summary>
    ''' Titles the form with the folder and fills lstSecurities through ListSecurities, which
    ''' swallows any error, so a folder that cannot be read leaves the list empty.
    ''' </summary>
    Private Sub frmOpen_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Text = "Open Data - " & SelectedFolder
        ListSecurities(lstSecurities)
    End Sub

    'Lists the daily records of the chosen security
    Private Sub lstSecurities_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstSecurities.SelectedIndexChanged
        Dim Reader As New MLReader
        Dim lvi As ListViewItem

        ' SelectedIndexChanged also fires when the old item is deselected, with no item selected;
        ' returning then keeps the previous records until the new selection arrives.
        If lstSecurities.SelectedItems.Count <> 1 Then Return
        lstRecords.Items.Clear()
        Reader.OpenDirectory(SelectedFolder)
        Reader.OpenSecurityBySymbol(lstSecurities.SelectedItems(0).Text)
        ' Each ReadDataRec fills the reader's fDa fields for the next record in file order. Unlike
        ' ListSecurities, there is no Try here, so an error from OpenDirectory or from an unknown
        ' symbol reaches the caller.
        Do Until Reader.iDaRecordsLeft <= 0
            Reader.ReadDataRec()
            lvi = lstRecords.Items.Add(FormatDate(Reader.iDaDate.ToString()))
            lvi.SubItems.Add(Reader.fDaOpen)
            lvi.SubItems.Add(Reader.fDaHigh)
            lvi.SubItems.Add(Reader.fDaLow)
            lvi.SubItems.Add(Reader.fDaClose)
            lvi.SubItems.Add(Reader.fDaVolume)
        Loop
        Reader.CloseDirectory()
    End Sub

End Class
