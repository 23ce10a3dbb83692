Public Class QParseTests

    <Fact>
    Public Sub DailyQuotesKeepTheRowsInTheOrderReceivedAfterTheHeaderAndSkipBlankLines()
        Dim QR As iLibParse.Quotes() = New iLibParse.qParse().DownloadDailyQuotes(
            "Date,Open,High,Low,Close,Volume,Adj Close" & vbCrLf & "2026-11-27,42.70,43.10,41.90,42.20,1479500,42.20" & vbCrLf &
            vbCrLf & "2026-11-26,42.35,43.10,42.05,42.70,1464200,42.70" & vbLf)

        Assert.Equal(2, UBound(QR))
        Assert.Equal({"2026-11-27", "2026-11-26"}, {QR(1).iDate, QR(2).iDate})
        Assert.Equal({42.7F, 43.1F, 41.9F, 42.2F}, {QR(1).iOpen, QR(1).iHigh, QR(1).iLow, QR(1).iClose})
        Assert.Equal(1464200L, QR(2).iVolume)
    End Sub

End Class
