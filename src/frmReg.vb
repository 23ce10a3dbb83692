Public Class frmReg

    Public rKey As String       'The serial key of this machine
    Public rType As Integer     '0: not registered yet, 1: registration expired

    Private Sub frmReg_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If rType = 0 Then
            lblMessage.Text = "This copy is not registered yet. Please register it, quoting the serial key below."
        Else
            lblMessage.Text = "The registration of the serial key below has expired. Please renew it, quoting the key."
        End If
        txtKey.Text = rKey
    End Sub

End Class
