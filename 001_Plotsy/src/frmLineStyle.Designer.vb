<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLineStyle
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
        Me.txtname = New System.Windows.Forms.TextBox
        Me.lblLineStyle = New System.Windows.Forms.Label
        Me.cmbLineStyle = New System.Windows.Forms.ComboBox
        Me.lblThickness = New System.Windows.Forms.Label
        Me.numThickness = New System.Windows.Forms.NumericUpDown
        Me.cmdOk = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        CType(Me.numThickness, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblName
        '
        Me.lblName.AutoSize = True
        Me.lblName.Location = New System.Drawing.Point(12, 15)
        Me.lblName.Name = "lblName"
        Me.lblName.Text = "Name"
        '
        'txtname
        '
        Me.txtname.Location = New System.Drawing.Point(88, 12)
        Me.txtname.Name = "txtname"
        Me.txtname.Size = New System.Drawing.Size(170, 20)
        Me.txtname.TabIndex = 0
        '
        'lblLineStyle
        '
        Me.lblLineStyle.AutoSize = True
        Me.lblLineStyle.Location = New System.Drawing.Point(12, 42)
        Me.lblLineStyle.Name = "lblLineStyle"
        Me.lblLineStyle.Text = "Line Style"
        '
        'cmbLineStyle
        '
        Me.cmbLineStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLineStyle.Location = New System.Drawing.Point(88, 39)
        Me.cmbLineStyle.Name = "cmbLineStyle"
        Me.cmbLineStyle.Size = New System.Drawing.Size(170, 21)
        Me.cmbLineStyle.TabIndex = 1
        '
        'lblThickness
        '
        Me.lblThickness.AutoSize = True
        Me.lblThickness.Location = New System.Drawing.Point(12, 70)
        Me.lblThickness.Name = "lblThickness"
        Me.lblThickness.Text = "Thickness"
        '
        'numThickness
        '
        Me.numThickness.DecimalPlaces = 3
        Me.numThickness.Increment = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.numThickness.Location = New System.Drawing.Point(88, 67)
        Me.numThickness.Name = "numThickness"
        Me.numThickness.Size = New System.Drawing.Size(80, 20)
        Me.numThickness.TabIndex = 2
        '
        'cmdOk
        '
        Me.cmdOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOk.Location = New System.Drawing.Point(86, 100)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(83, 27)
        Me.cmdOk.TabIndex = 3
        Me.cmdOk.Text = "OK"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(175, 100)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(83, 27)
        Me.cmdCancel.TabIndex = 4
        Me.cmdCancel.Text = "Cancel"
        '
        'frmLineStyle
        '
        Me.AcceptButton = Me.cmdOk
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(270, 139)
        Me.Controls.Add(Me.lblName)
        Me.Controls.Add(Me.txtname)
        Me.Controls.Add(Me.lblLineStyle)
        Me.Controls.Add(Me.cmbLineStyle)
        Me.Controls.Add(Me.lblThickness)
        Me.Controls.Add(Me.numThickness)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.cmdCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmLineStyle"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Line Style"
        CType(Me.numThickness, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents txtname As System.Windows.Forms.TextBox
    Friend WithEvents lblLineStyle As System.Windows.Forms.Label
    Friend WithEvents cmbLineStyle As System.Windows.Forms.ComboBox
    Friend WithEvents lblThickness As System.Windows.Forms.Label
    Friend WithEvents numThickness As System.Windows.Forms.NumericUpDown
    Friend WithEvents cmdOk As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
End Class
