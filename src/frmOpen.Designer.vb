<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOpen
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lstSecurities = New System.Windows.Forms.ListView
        Me.lstRecords = New System.Windows.Forms.ListView
        Me.SuspendLayout()
        '
        'lstSecurities
        '
        Me.lstSecurities.Columns.Add("Symbol", 79)
        Me.lstSecurities.Columns.Add("Name", 128)
        Me.lstSecurities.Columns.Add("First Date", 87)
        Me.lstSecurities.Columns.Add("Last Date", 86)
        Me.lstSecurities.Dock = System.Windows.Forms.DockStyle.Left
        Me.lstSecurities.FullRowSelect = True
        Me.lstSecurities.GridLines = True
        Me.lstSecurities.HideSelection = False
        Me.lstSecurities.MultiSelect = False
        Me.lstSecurities.Name = "lstSecurities"
        Me.lstSecurities.Size = New System.Drawing.Size(384, 373)
        Me.lstSecurities.TabIndex = 0
        Me.lstSecurities.View = System.Windows.Forms.View.Details
        '
        'lstRecords
        '
        Me.lstRecords.Columns.Add("Date", 87)
        Me.lstRecords.Columns.Add("Open", 70)
        Me.lstRecords.Columns.Add("High", 70)
        Me.lstRecords.Columns.Add("Low", 70)
        Me.lstRecords.Columns.Add("Close", 70)
        Me.lstRecords.Columns.Add("Volume", 90)
        Me.lstRecords.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstRecords.FullRowSelect = True
        Me.lstRecords.GridLines = True
        Me.lstRecords.Name = "lstRecords"
        Me.lstRecords.TabIndex = 1
        Me.lstRecords.View = System.Windows.Forms.View.Details
        '
        'frmOpen
        '
        Me.ClientSize = New System.Drawing.Size(864, 373)
        Me.Controls.Add(Me.lstRecords)
        Me.Controls.Add(Me.lstSecurities)
        Me.Name = "frmOpen"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Open Data"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lstSecurities As System.Windows.Forms.ListView
    Friend WithEvents lstRecords As System.Windows.Forms.ListView
End Class
