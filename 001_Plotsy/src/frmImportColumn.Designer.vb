<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImportColumn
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblName = New System.Windows.Forms.Label
        Me.txtName = New System.Windows.Forms.TextBox
        Me.lblUnits = New System.Windows.Forms.Label
        Me.txtUnits = New System.Windows.Forms.TextBox
        Me.lblHdrRows = New System.Windows.Forms.Label
        Me.txtHdrRows = New System.Windows.Forms.TextBox
        Me.lblFrom = New System.Windows.Forms.Label
        Me.numFrom = New System.Windows.Forms.NumericUpDown
        Me.lblWidth = New System.Windows.Forms.Label
        Me.numWidth = New System.Windows.Forms.NumericUpDown
        Me.lblColumn = New System.Windows.Forms.Label
        Me.numColumn = New System.Windows.Forms.NumericUpDown
        Me.lblScaler = New System.Windows.Forms.Label
        Me.numScaler = New System.Windows.Forms.NumericUpDown
        Me.cmdOk = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        CType(Me.numFrom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numWidth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numColumn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numScaler, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblName
        '
        Me.lblName.AutoSize = True
        Me.lblName.Location = New System.Drawing.Point(12, 15)
        Me.lblName.Name = "lblName"
        Me.lblName.Text = "Name"
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(98, 12)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(240, 20)
        Me.txtName.TabIndex = 0
        '
        'lblUnits
        '
        Me.lblUnits.AutoSize = True
        Me.lblUnits.Location = New System.Drawing.Point(12, 41)
        Me.lblUnits.Name = "lblUnits"
        Me.lblUnits.Text = "Units"
        '
        'txtUnits
        '
        Me.txtUnits.Location = New System.Drawing.Point(98, 38)
        Me.txtUnits.Name = "txtUnits"
        Me.txtUnits.Size = New System.Drawing.Size(240, 20)
        Me.txtUnits.TabIndex = 1
        '
        'lblHdrRows
        '
        Me.lblHdrRows.AutoSize = True
        Me.lblHdrRows.Location = New System.Drawing.Point(12, 67)
        Me.lblHdrRows.Name = "lblHdrRows"
        Me.lblHdrRows.Text = "Header Rows"
        '
        'txtHdrRows
        '
        Me.txtHdrRows.Multiline = True
        Me.txtHdrRows.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtHdrRows.Location = New System.Drawing.Point(98, 64)
        Me.txtHdrRows.Name = "txtHdrRows"
        Me.txtHdrRows.Size = New System.Drawing.Size(240, 60)
        Me.txtHdrRows.TabIndex = 2
        '
        'lblFrom
        '
        Me.lblFrom.AutoSize = True
        Me.lblFrom.Location = New System.Drawing.Point(12, 133)
        Me.lblFrom.Name = "lblFrom"
        Me.lblFrom.Text = "From"
        '
        'numFrom
        '
        Me.numFrom.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numFrom.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.numFrom.Location = New System.Drawing.Point(98, 130)
        Me.numFrom.Name = "numFrom"
        Me.numFrom.Size = New System.Drawing.Size(100, 20)
        Me.numFrom.TabIndex = 3
        '
        'lblWidth
        '
        Me.lblWidth.AutoSize = True
        Me.lblWidth.Location = New System.Drawing.Point(12, 159)
        Me.lblWidth.Name = "lblWidth"
        Me.lblWidth.Text = "Width"
        '
        'numWidth
        '
        Me.numWidth.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.numWidth.Location = New System.Drawing.Point(98, 156)
        Me.numWidth.Name = "numWidth"
        Me.numWidth.Size = New System.Drawing.Size(100, 20)
        Me.numWidth.TabIndex = 4
        '
        'lblColumn
        '
        Me.lblColumn.AutoSize = True
        Me.lblColumn.Location = New System.Drawing.Point(12, 133)
        Me.lblColumn.Name = "lblColumn"
        Me.lblColumn.Text = "Column"
        '
        'numColumn
        '
        Me.numColumn.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.numColumn.Location = New System.Drawing.Point(98, 130)
        Me.numColumn.Name = "numColumn"
        Me.numColumn.Size = New System.Drawing.Size(100, 20)
        Me.numColumn.TabIndex = 5
        '
        'lblScaler
        '
        Me.lblScaler.AutoSize = True
        Me.lblScaler.Location = New System.Drawing.Point(12, 185)
        Me.lblScaler.Name = "lblScaler"
        Me.lblScaler.Text = "Scaler"
        '
        'numScaler
        '
        Me.numScaler.DecimalPlaces = 4
        Me.numScaler.Minimum = New Decimal(New Integer() {1000000, 0, 0, -2147483648})
        Me.numScaler.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.numScaler.Location = New System.Drawing.Point(98, 182)
        Me.numScaler.Name = "numScaler"
        Me.numScaler.Size = New System.Drawing.Size(100, 20)
        Me.numScaler.TabIndex = 6
        '
        'cmdOk
        '
        Me.cmdOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOk.Location = New System.Drawing.Point(166, 214)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(83, 27)
        Me.cmdOk.TabIndex = 7
        Me.cmdOk.Text = "OK"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(255, 214)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(83, 27)
        Me.cmdCancel.TabIndex = 8
        Me.cmdCancel.Text = "Cancel"
        '
        'frmImportColumn
        '
        Me.AcceptButton = Me.cmdOk
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(350, 253)
        Me.Controls.Add(Me.lblName)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.lblUnits)
        Me.Controls.Add(Me.txtUnits)
        Me.Controls.Add(Me.lblHdrRows)
        Me.Controls.Add(Me.txtHdrRows)
        Me.Controls.Add(Me.lblFrom)
        Me.Controls.Add(Me.numFrom)
        Me.Controls.Add(Me.lblWidth)
        Me.Controls.Add(Me.numWidth)
        Me.Controls.Add(Me.lblColumn)
        Me.Controls.Add(Me.numColumn)
        Me.Controls.Add(Me.lblScaler)
        Me.Controls.Add(Me.numScaler)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.cmdCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmImportColumn"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Import Column"
        CType(Me.numFrom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numWidth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numColumn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numScaler, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents lblUnits As System.Windows.Forms.Label
    Friend WithEvents txtUnits As System.Windows.Forms.TextBox
    Friend WithEvents lblHdrRows As System.Windows.Forms.Label
    Friend WithEvents txtHdrRows As System.Windows.Forms.TextBox
    Friend WithEvents lblFrom As System.Windows.Forms.Label
    Friend WithEvents numFrom As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblWidth As System.Windows.Forms.Label
    Friend WithEvents numWidth As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblColumn As System.Windows.Forms.Label
    Friend WithEvents numColumn As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblScaler As System.Windows.Forms.Label
    Friend WithEvents numScaler As System.Windows.Forms.NumericUpDown
    Friend WithEvents cmdOk As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
End Class
