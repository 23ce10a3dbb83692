Namespace iLibParse

    Public Structure Quotes
        Public iDate As String
        Public iOpen, iHigh, iLow, iClose As Single
        Public iVolume As Long
    End Structure

    Public Class qParse
        'Parses the daily-history CSV (Date,Open,High,Low,Close,Volume,Adj Close): element 0 stands
        'for the header line, elements 1 to n are the rows in the order received; blank lines are no rows
        Public Function DownloadDailyQuotes(ByVal Data As String) As Quotes()
            Dim QR As New List(Of Quotes) From {New Quotes}
            Dim sLines() As String = Split(Replace(Data, vbCr, ""), vbLf)
            Dim f() As String

            For i As Integer = 1 To UBound(sLines)
                If sLines(i).Trim = "" Then Continue For
                f = Split(sLines(i), ",")
                QR.Add(New Quotes With {.iDate = f(0), .iOpen = Val(f(1)), .iHigh = Val(f(2)), .iLow = Val(f(3)), .iClose = Val(f(4)), .iVolume = Val(f(5))})
            Next
            Return QR.ToArray()
        End Function
    End Class

End Namespace
