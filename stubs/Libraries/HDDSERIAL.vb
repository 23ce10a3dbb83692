' Stand-in for HDDSERIAL, the outside library that reads the disk's serial number (a device's):
' it gives a serial made from this machine's name, the same on every run.
Namespace HDDSERIAL

    Public Class HDDSClass
        Public Function getSerial() As String
            Dim h() As Byte = Security.Cryptography.MD5.Create().ComputeHash(Encoding.ASCII.GetBytes(Environment.MachineName))
            Return BitConverter.ToString(h, 0, 4).Replace("-", "")
        End Function
    End Class

End Namespace
