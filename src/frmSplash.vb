Public Class frmSplash

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#End Region

    Private WithEvents tmrSplash As New Timer With {.Interval = 50}

    'The splash runs its progress bar up to the end, then closes itself
    Private Sub frmSplash_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
        ProgressBar1.Value = 0
        tmrSplash.Enabled = Visible
    End Sub

    Private Sub tmrSplash_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrSplash.Tick
        ProgressBar1.Increment(25)
        If ProgressBar1.Value >= ProgressBar1.Maximum Then Close()
    End Sub

End Class
