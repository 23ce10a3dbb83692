' Stand-in for the three servers that Download() calls: the registration server (reg.asp, reg1.asp),
' the daily-history server (table.csv) and the last-quote server (d/quotes.csv). Reached through
' http_proxy; it serves the rows of quotes/<SYMBOL>.csv. Start: mono QuoteServer.exe PORT
Public Module QuoteServer

    Sub Main(ByVal args() As String)
        Start(CInt(args(0)))
        Thread.Sleep(Timeout.Infinite)
    End Sub

    Public Sub Start(ByVal iPort As Integer)
        Dim l As New HttpListener
        l.Prefixes.Add("http://*:" & iPort & "/")
        l.Start()
        Dim t As New Thread(Sub()
                                Do
                                    Dim c As HttpListenerContext = l.GetContext()
                                    Try
                                        Answer(c)
                                    Catch ex As Exception
                                        c.Response.Abort()
                                    End Try
                                Loop
                            End Sub) With {.IsBackground = True}
        t.Start()
    End Sub

    'The rows of quotes/<SYMBOL>.csv, newest first; Nothing where the symbol has no file
    Private Function Rows(ByVal sSymbol As String) As String()
        Dim sFile As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "quotes", sSymbol & ".csv")
        If Not File.Exists(sFile) Then Return Nothing
        Return File.ReadAllLines(sFile).Skip(1).Where(Function(r) r.Trim <> "").ToArray()
    End Function

    Private Function RowDate(ByVal sRow As String) As Date
        Return Date.ParseExact(sRow.Substring(0, 10), "yyyy-MM-dd", CultureInfo.InvariantCulture)
    End Function

    Private Sub Answer(ByVal c As HttpListenerContext)
        Dim q As Specialized.NameValueCollection = c.Request.QueryString
        Dim r() As String = Rows(q("s"))
        Dim sBody As String = Nothing

        Select Case c.Request.Url.AbsolutePath
            Case "/reg.asp", "/reg1.asp"
                sBody = "zero"    'A licence server's stand-in always refuses: not registered
            Case "/table.csv"
                If r IsNot Nothing Then
                    'Months are zero based: a, b, c is the first date, d, e, f the last
                    Dim dFrom As New Date(CInt(q("c")), CInt(q("a")) + 1, CInt(q("b")))
                    Dim dTo As New Date(CInt(q("f")), CInt(q("d")) + 1, CInt(q("e")))
                    sBody = "Date,Open,High,Low,Close,Volume,Adj Close" & vbLf
                    For Each sRow As String In r.Where(Function(x) RowDate(x) >= dFrom AndAlso RowDate(x) <= dTo)
                        sBody &= sRow & vbLf
                    Next
                End If
            Case "/d/quotes.csv"
                If r IsNot Nothing Then
                    'f=sl1d1t1c1ohgv: symbol, close, date, time, change, open, high, low, volume
                    Dim f() As String = r(0).Split(","c)
                    Dim d As Date = RowDate(r(0))
                    sBody = String.Format(CultureInfo.InvariantCulture, """{0}"",{1},""{2}/{3}/{4}"",""4:00pm"",{5},{6},{7},{8},{9}" & vbCrLf,
                                          q("s"), f(4), d.Month, d.Day, d.Year, Math.Round(Val(f(4)) - Val(r(1).Split(","c)(4)), 4), f(1), f(2), f(3), f(5))
                End If
        End Select

        If sBody Is Nothing Then
            c.Response.StatusCode = 404
            sBody = "Not Found"
        End If
        Dim b() As Byte = Encoding.ASCII.GetBytes(sBody)
        c.Response.OutputStream.Write(b, 0, b.Length)
        c.Response.Close()
    End Sub

End Module
