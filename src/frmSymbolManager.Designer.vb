<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSymbolManager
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
        Me.lblSymbol = New System.Windows.Forms.Label
        Me.txtSymbol = New System.Windows.Forms.TextBox
        Me.lblName = New System.Windows.Forms.Label
        Me.txtName = New System.Windows.Forms.TextBox
        Me.lblFirstDate = New System.Windows.Forms.Label
        Me.dtpFirstDate = New System.Windows.Forms.DateTimePicker
        Me.btnAdd = New System.Windows.Forms.Button
        Me.btnDelete = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lstSecurities
        '
        Me.lstSecurities.Columns.Add("Symbol", 79)
        Me.lstSecurities.Columns.Add("Name", 128)
        Me.lstSecurities.Columns.Add("First Date", 87)
        Me.lstSecurities.Columns.Add("Last Date", 86)
        Me.lstSecurities.FullRowSelect = True
        Me.lstSecurities.GridLines = True
        Me.lstSecurities.HideSelection = False
        Me.lstSecurities.Location = New System.Drawing.Point(8, 8)
        Me.lstSecurities.MultiSelect = False
        Me.lstSecurities.Name = "lstSecurities"
        Me.lstSecurities.Size = New System.Drawing.Size(400, 240)
        Me.lstSecurities.TabIndex = 0
        Me.lstSecurities.View = System.Windows.Forms.View.Details
        '
        'lblSymbol
        '
        Me.lblSymbol.Location = New System.Drawing.Point(8, 260)
        Me.lblSymbol.Name = "lblSymbol"
        Me.lblSymbol.Size = New System.Drawing.Size(64, 16)
        Me.lblSymbol.Text = "Symbol"
        '
        'txtSymbol
        '
        Me.txtSymbol.Location = New System.Drawing.Point(80, 256)
        Me.txtSymbol.MaxLength = 14
        Me.txtSymbol.Name = "txtSymbol"
        Me.txtSymbol.Size = New System.Drawing.Size(120, 20)
        Me.txtSymbol.TabIndex = 1
        '
        'lblName
        '
        Me.lblName.Location = New System.Drawing.Point(8, 288)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(64, 16)
        Me.lblName.Text = "Name"
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(80, 284)
        Me.txtName.MaxLength = 16
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(120, 20)
        Me.txtName.TabIndex = 2
        '
        'lblFirstDate
        '
        Me.lblFirstDate.Location = New System.Drawing.Point(8, 316)
        Me.lblFirstDate.Name = "lblFirstDate"
        Me.lblFirstDate.Size = New System.Drawing.Size(64, 16)
        Me.lblFirstDate.Text = "First Date"
        '
        'dtpFirstDate
        '
        Me.dtpFirstDate.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dtpFirstDate.Location = New System.Drawing.Point(80, 312)
        Me.dtpFirstDate.Name = "dtpFirstDate"
        Me.dtpFirstDate.Size = New System.Drawing.Size(120, 20)
        Me.dtpFirstDate.TabIndex = 3
        '
        'btnAdd
        '
        Me.btnAdd.Location = New System.Drawing.Point(252, 256)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(75, 23)
        Me.btnAdd.TabIndex = 4
        Me.btnAdd.Text = "Add"
        '
        'btnDelete
        '
        Me.btnDelete.Location = New System.Drawing.Point(333, 256)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(75, 23)
        Me.btnDelete.TabIndex = 5
        Me.btnDelete.Text = "Delete"
        '
        'frmSymbolManager
        '
        Me.ClientSize = New System.Drawing.Size(416, 344)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lstSecurities, Me.lblSymbol, Me.txtSymbol, Me.lblName, Me.txtName, Me.lblFirstDate, Me.dtpFirstDate, Me.btnAdd, Me.btnDelete})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSymbolManager"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Symbol Manager"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lstSecurities As System.Windows.Forms.ListView
    Friend WithEvents lblSymbol As System.Windows.Forms.Label
    Friend WithEvents txtSymbol As System.Windows.Forms.TextBox
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents lblFirstDate As System.Windows.Forms.Label
    Friend WithEvents dtpFirstDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents btnDelete As System.Windows.Forms.Button
End Class
