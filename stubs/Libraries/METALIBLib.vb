' Stand-in for METALIBLib, the outside library that reads and writes Metastock data folders.
' It works on real files (MASTER, EMASTER, F<n>.DAT with MBF values), laid out as the public Metastock format
' has it; its members take and give dates as yyyymmdd Integers.
Namespace METALIBLib

    Friend Class MetaSecurity
        Public FileNo As Integer
        Public Symbol As String
        Public Name As String
        Public FirstDate As Integer
        Public LastDate As Integer
    End Class

    Friend Module MetaFiles

        Function ToMBF(ByVal v As Single) As Byte()
            Dim b() As Byte = BitConverter.GetBytes(v)
            If v = 0 Then Return New Byte(3) {}
            Dim e As Integer = ((b(3) And &H7F) << 1) Or (b(2) >> 7)
            Return New Byte() {b(0), b(1), CByte((b(2) And &H7F) Or (b(3) And &H80)), CByte(e + 2)}
        End Function

        Function FromMBF(ByVal b() As Byte, ByVal o As Integer) As Single
            If b(o + 3) < 3 Then Return 0
            Dim e As Integer = b(o + 3) - 2
            Return BitConverter.ToSingle(New Byte() {b(o), b(o + 1), CByte((b(o + 2) And &H7F) Or ((e And 1) << 7)), CByte((b(o + 2) And &H80) Or (e >> 1))}, 0)
        End Function

        'Metastock keeps dates as CYYMMDD numbers
        Function ToCYYMMDD(ByVal lDate As Integer) As Single
            Return lDate - 19000000
        End Function

        Function ToDate(ByVal fDate As Single) As Integer
            Return CInt(fDate) + 19000000
        End Function

        Sub PutText(ByVal b() As Byte, ByVal o As Integer, ByVal sText As String, ByVal iLength As Integer, ByVal bPad As Byte)
            Dim t() As Byte = Encoding.ASCII.GetBytes(sText)
            For i As Integer = 0 To iLength - 1
                b(o + i) = If(i < t.Length, t(i), bPad)
            Next
        End Sub

        Function GetText(ByVal b() As Byte, ByVal o As Integer, ByVal iLength As Integer) As String
            Return Encoding.ASCII.GetString(b, o, iLength).Trim(" "c, ChrW(0))
        End Function

        Function DataFile(ByVal sDir As String, ByVal iFileNo As Integer) As String
            Return Path.Combine(sDir, "F" & iFileNo & ".DAT")
        End Function

        Function LoadMaster(ByVal sDir As String) As List(Of MetaSecurity)
            Dim b() As Byte = File.ReadAllBytes(Path.Combine(sDir, "MASTER"))
            Dim oSecs As New List(Of MetaSecurity)
            For r As Integer = 1 To BitConverter.ToUInt16(b, 0)
                Dim o As Integer = r * 53
                oSecs.Add(New MetaSecurity With {.FileNo = b(o), .Name = GetText(b, o + 7, 16), .Symbol = GetText(b, o + 36, 14),
                    .FirstDate = ToDate(FromMBF(b, o + 25)), .LastDate = ToDate(FromMBF(b, o + 29))})
            Next
            Return oSecs
        End Function

        'Writes MASTER (53-byte records) or EMASTER (192-byte records) for all the securities
        Sub SaveMaster(ByVal sDir As String, ByVal oSecs As List(Of MetaSecurity), Optional ByVal bExtended As Boolean = False)
            Dim iSize As Integer = If(bExtended, 192, 53)
            Dim b(iSize * (oSecs.Count + 1) - 1) As Byte
            BitConverter.GetBytes(CUShort(oSecs.Count)).CopyTo(b, 0)
            BitConverter.GetBytes(CUShort(oSecs.Select(Function(s) s.FileNo).DefaultIfEmpty(0).Max())).CopyTo(b, 2)
            For r As Integer = 1 To oSecs.Count
                Dim s As MetaSecurity = oSecs(r - 1), o As Integer = r * iSize
                If bExtended Then
                    b(o + 2) = CByte(s.FileNo) : b(o + 6) = 7 : b(o + 60) = AscW("D"c)
                    PutText(b, o + 11, s.Symbol, 14, 0) : PutText(b, o + 32, s.Name, 16, 0)
                    BitConverter.GetBytes(ToCYYMMDD(s.FirstDate)).CopyTo(b, o + 64)
                    BitConverter.GetBytes(ToCYYMMDD(s.LastDate)).CopyTo(b, o + 72)
                Else
                    b(o) = CByte(s.FileNo) : b(o + 1) = &H65 : b(o + 3) = 28 : b(o + 4) = 7 : b(o + 33) = AscW("D"c)
                    PutText(b, o + 7, s.Name, 16, 32) : PutText(b, o + 36, s.Symbol, 14, 32)
                    ToMBF(ToCYYMMDD(s.FirstDate)).CopyTo(b, o + 25)
                    ToMBF(ToCYYMMDD(s.LastDate)).CopyTo(b, o + 29)
                End If
            Next
            File.WriteAllBytes(Path.Combine(sDir, If(bExtended, "EMASTER", "MASTER")), b)
        End Sub

        'The records of F<n>.DAT: date (CYYMMDD), open, high, low, close, volume, open interest
        Function LoadData(ByVal sDir As String, ByVal iFileNo As Integer) As List(Of Single())
            Dim b() As Byte = File.ReadAllBytes(DataFile(sDir, iFileNo))
            Dim oRecs As New List(Of Single())
            For r As Integer = 1 To BitConverter.ToUInt16(b, 2) - 1
                oRecs.Add(Enumerable.Range(0, 7).Select(Function(k) FromMBF(b, r * 28 + k * 4)).ToArray())
            Next
            Return oRecs
        End Function

        Sub SaveData(ByVal sDir As String, ByVal iFileNo As Integer, ByVal oRecs As List(Of Single()))
            Dim b(28 * (oRecs.Count + 1) - 1) As Byte
            BitConverter.GetBytes(CUShort(oRecs.Count + 1)).CopyTo(b, 2)
            For r As Integer = 1 To oRecs.Count
                For k As Integer = 0 To 6
                    ToMBF(oRecs(r - 1)(k)).CopyTo(b, r * 28 + k * 4)
                Next
            Next
            File.WriteAllBytes(DataFile(sDir, iFileNo), b)
        End Sub

        Function FindSecurity(ByVal oSecs As List(Of MetaSecurity), ByVal sSymbol As String) As MetaSecurity
            Dim oSec As MetaSecurity = oSecs.Find(Function(s) s.Symbol = sSymbol.Trim)
            If oSec Is Nothing Then Throw New ArgumentException("Security not found: " & sSymbol)
            Return oSec
        End Function

    End Module

    Public Class MLReader
        Private sDir As String
        Private oSecs As List(Of MetaSecurity)
        Private oRecs As List(Of Single())
        Private iMaNext, iDaNext As Integer

        'The security read last by ReadMaster
        Public sMaSecSymbol, sMaSecName As String
        Public iMaFirstDate, iMaLastDate As Integer

        'The record read last by ReadDataRec
        Public iDaDate As Integer
        Public fDaOpen, fDaHigh, fDaLow, fDaClose, fDaVolume As Single

        Public Function IsMetastockDirectory(ByVal sPath As String) As Boolean
            Return File.Exists(Path.Combine(sPath, "MASTER"))
        End Function

        Public Sub OpenDirectory(ByVal sPath As String)
            If Not IsMetastockDirectory(sPath) Then Throw New FileNotFoundException("No Metastock files in " & sPath) With {.Source = "MetaLib.MLReader.1"}
            sDir = sPath
            oSecs = LoadMaster(sPath)
            iMaNext = 0
        End Sub

        Public ReadOnly Property iMaRecordsLeft() As Integer
            Get
                Return oSecs.Count - iMaNext
            End Get
        End Property

        Public Sub ReadMaster()
            Dim s As MetaSecurity = oSecs(iMaNext)
            iMaNext += 1
            sMaSecSymbol = s.Symbol : sMaSecName = s.Name
            iMaFirstDate = s.FirstDate : iMaLastDate = s.LastDate
        End Sub

        Public Sub OpenSecurityBySymbol(ByVal sSymbol As String)
            oRecs = LoadData(sDir, FindSecurity(oSecs, sSymbol).FileNo)
            iDaNext = 0
        End Sub

        Public ReadOnly Property iDaRecordsLeft() As Integer
            Get
                Return oRecs.Count - iDaNext
            End Get
        End Property

        Public Sub ReadDataRec()
            Dim r() As Single = oRecs(iDaNext)
            iDaNext += 1
            iDaDate = ToDate(r(0))
            fDaOpen = r(1) : fDaHigh = r(2) : fDaLow = r(3) : fDaClose = r(4) : fDaVolume = r(5)
        End Sub

        Public Sub CloseDirectory()
            oSecs = Nothing : oRecs = Nothing
        End Sub
    End Class

    Public Class MLWriter
        Private sDir As String
        Private oSecs As List(Of MetaSecurity)
        Private oSec As MetaSecurity
        Private oRecs As List(Of Single())

        Public Sub OpenDirectory(ByVal sPath As String)
            sDir = sPath
            If Not File.Exists(Path.Combine(sPath, "MASTER")) Then SaveMaster(sPath, New List(Of MetaSecurity))
            oSecs = LoadMaster(sPath)
        End Sub

        Public Sub OpenSecurityBySymbol(ByVal sSymbol As String)
            oSec = FindSecurity(oSecs, sSymbol)
            oRecs = LoadData(sDir, oSec.FileNo)
        End Sub

        Public Function bDateExists(ByVal lDate As Integer) As Boolean
            Return oRecs.Exists(Function(r) ToDate(r(0)) = lDate)
        End Function

        Public Sub DeleteSecRecord(ByVal lDate As Integer)
            oRecs.RemoveAll(Function(r) ToDate(r(0)) = lDate)
        End Sub

        Public Sub AppendDataRec(ByVal lDate As Integer, ByVal lTime As Integer, ByVal fOpen As Single, ByVal fHigh As Single, ByVal fLow As Single,
                                 ByVal fClose As Single, ByVal fVolume As Single, ByVal fOpenInt As Single)
            oRecs.Add(New Single() {ToCYYMMDD(lDate), fOpen, fHigh, fLow, fClose, fVolume, fOpenInt})
        End Sub

        'Orders the records by date, a later record for a date replacing the earlier one, and writes F<n>.DAT and MASTER
        Public Sub Sort()
            Dim oByDate As New SortedDictionary(Of Single, Single())
            For Each r As Single() In oRecs
                oByDate(r(0)) = r
            Next
            oRecs = oByDate.Values.ToList()
            SaveData(sDir, oSec.FileNo, oRecs)
            If oRecs.Count > 0 Then
                oSec.FirstDate = ToDate(oRecs(0)(0))
                oSec.LastDate = ToDate(oRecs(oRecs.Count - 1)(0))
            End If
            SaveMaster(sDir, oSecs)
        End Sub

        Public Sub SortEx()
            SaveMaster(sDir, oSecs, True)
        End Sub

        'A new security has no records yet: its first date stands as its first and last date
        Public Sub AppendSecurity(ByVal sSymbol As String, ByVal sName As String, ByVal lFirstDate As Integer)
            Dim iFileNo As Integer = oSecs.Select(Function(s) s.FileNo).DefaultIfEmpty(0).Max() + 1
            oSecs.Add(New MetaSecurity With {.FileNo = iFileNo, .Symbol = sSymbol.Trim, .Name = sName.Trim, .FirstDate = lFirstDate, .LastDate = lFirstDate})
            SaveData(sDir, iFileNo, New List(Of Single()))
            SaveMaster(sDir, oSecs)
            SaveMaster(sDir, oSecs, True)
        End Sub

        Public Sub DeleteSecurity(ByVal sSymbol As String)
            Dim oDel As MetaSecurity = FindSecurity(oSecs, sSymbol)
            oSecs.Remove(oDel)
            File.Delete(DataFile(sDir, oDel.FileNo))
            SaveMaster(sDir, oSecs)
            SaveMaster(sDir, oSecs, True)
        End Sub

        Public Sub CloseSecurity()
            oSec = Nothing : oRecs = Nothing
        End Sub

        Public Sub CloseDirectory()
            oSecs = Nothing
        End Sub
    End Class

End Namespace
