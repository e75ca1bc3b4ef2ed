<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConstraints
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConstraints))
        Me.cmbClassifier = New System.Windows.Forms.ComboBox()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmbType = New System.Windows.Forms.ComboBox()
        Me.lblWhere = New System.Windows.Forms.Label()
        Me.numPercent = New System.Windows.Forms.NumericUpDown()
        Me.numHt = New System.Windows.Forms.NumericUpDown()
        Me.lblUnit = New System.Windows.Forms.Label()
        Me.cmbItems = New System.Windows.Forms.ComboBox()
        Me.lblIs = New System.Windows.Forms.Label()
        Me.lblPerc = New System.Windows.Forms.Label()
        Me.numAge = New System.Windows.Forms.NumericUpDown()
        Me.chkInUse = New System.Windows.Forms.CheckBox()
        Me.lblName = New System.Windows.Forms.Label()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.lblDesc = New System.Windows.Forms.Label()
        CType(Me.numPercent, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numHt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numAge, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmbClassifier
        '
        Me.cmbClassifier.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbClassifier.FormattingEnabled = True
        Me.cmbClassifier.Location = New System.Drawing.Point(108, 95)
        Me.cmbClassifier.Name = "cmbClassifier"
        Me.cmbClassifier.Size = New System.Drawing.Size(161, 21)
        Me.cmbClassifier.TabIndex = 4
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(270, 237)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(76, 28)
        Me.cmdCancel.TabIndex = 13
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOK.Location = New System.Drawing.Point(131, 237)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(133, 28)
        Me.cmdOK.TabIndex = 14
        Me.cmdOK.Text = "Add Constraint"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'cmbType
        '
        Me.cmbType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbType.FormattingEnabled = True
        Me.cmbType.Location = New System.Drawing.Point(108, 161)
        Me.cmbType.Name = "cmbType"
        Me.cmbType.Size = New System.Drawing.Size(161, 21)
        Me.cmbType.TabIndex = 9
        '
        'lblWhere
        '
        Me.lblWhere.AutoSize = True
        Me.lblWhere.Location = New System.Drawing.Point(14, 98)
        Me.lblWhere.Name = "lblWhere"
        Me.lblWhere.Size = New System.Drawing.Size(42, 13)
        Me.lblWhere.TabIndex = 3
        Me.lblWhere.Text = "Where:"
        '
        'numPercent
        '
        Me.numPercent.DecimalPlaces = 1
        Me.numPercent.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.numPercent.Location = New System.Drawing.Point(17, 162)
        Me.numPercent.Name = "numPercent"
        Me.numPercent.Size = New System.Drawing.Size(52, 20)
        Me.numPercent.TabIndex = 7
        Me.numPercent.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numPercent.Value = New Decimal(New Integer() {50, 0, 0, 65536})
        '
        'numHt
        '
        Me.numHt.DecimalPlaces = 1
        Me.numHt.Location = New System.Drawing.Point(275, 162)
        Me.numHt.Maximum = New Decimal(New Integer() {60, 0, 0, 0})
        Me.numHt.Name = "numHt"
        Me.numHt.Size = New System.Drawing.Size(52, 20)
        Me.numHt.TabIndex = 10
        Me.numHt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numHt.Value = New Decimal(New Integer() {150, 0, 0, 65536})
        '
        'lblUnit
        '
        Me.lblUnit.AutoSize = True
        Me.lblUnit.Location = New System.Drawing.Point(329, 164)
        Me.lblUnit.Name = "lblUnit"
        Me.lblUnit.Size = New System.Drawing.Size(15, 13)
        Me.lblUnit.TabIndex = 11
        Me.lblUnit.Text = "m"
        '
        'cmbItems
        '
        Me.cmbItems.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbItems.FormattingEnabled = True
        Me.cmbItems.Location = New System.Drawing.Point(108, 122)
        Me.cmbItems.Name = "cmbItems"
        Me.cmbItems.Size = New System.Drawing.Size(161, 21)
        Me.cmbItems.TabIndex = 6
        '
        'lblIs
        '
        Me.lblIs.AutoSize = True
        Me.lblIs.Location = New System.Drawing.Point(14, 125)
        Me.lblIs.Name = "lblIs"
        Me.lblIs.Size = New System.Drawing.Size(18, 13)
        Me.lblIs.TabIndex = 5
        Me.lblIs.Text = "Is:"
        '
        'lblPerc
        '
        Me.lblPerc.AutoSize = True
        Me.lblPerc.Location = New System.Drawing.Point(71, 164)
        Me.lblPerc.Name = "lblPerc"
        Me.lblPerc.Size = New System.Drawing.Size(15, 13)
        Me.lblPerc.TabIndex = 8
        Me.lblPerc.Text = "%"
        '
        'numAge
        '
        Me.numAge.Location = New System.Drawing.Point(276, 188)
        Me.numAge.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.numAge.Name = "numAge"
        Me.numAge.Size = New System.Drawing.Size(52, 20)
        Me.numAge.TabIndex = 12
        Me.numAge.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numAge.Value = New Decimal(New Integer() {120, 0, 0, 0})
        '
        'chkInUse
        '
        Me.chkInUse.AutoSize = True
        Me.chkInUse.Checked = True
        Me.chkInUse.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkInUse.Location = New System.Drawing.Point(17, 12)
        Me.chkInUse.Name = "chkInUse"
        Me.chkInUse.Size = New System.Drawing.Size(121, 17)
        Me.chkInUse.TabIndex = 0
        Me.chkInUse.Text = "Apply this Constraint"
        Me.chkInUse.UseVisualStyleBackColor = True
        '
        'lblName
        '
        Me.lblName.AutoSize = True
        Me.lblName.Location = New System.Drawing.Point(14, 63)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(84, 13)
        Me.lblName.TabIndex = 1
        Me.lblName.Text = "Name (optional):"
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(108, 60)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(219, 20)
        Me.txtName.TabIndex = 2
        '
        'lblDesc
        '
        Me.lblDesc.Location = New System.Drawing.Point(107, 190)
        Me.lblDesc.Name = "lblDesc"
        Me.lblDesc.Size = New System.Drawing.Size(236, 47)
        Me.lblDesc.TabIndex = 15
        '
        'frmConstraints
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(358, 277)
        Me.Controls.Add(Me.lblDesc)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.lblName)
        Me.Controls.Add(Me.chkInUse)
        Me.Controls.Add(Me.numAge)
        Me.Controls.Add(Me.lblPerc)
        Me.Controls.Add(Me.lblIs)
        Me.Controls.Add(Me.cmbItems)
        Me.Controls.Add(Me.lblUnit)
        Me.Controls.Add(Me.numHt)
        Me.Controls.Add(Me.numPercent)
        Me.Controls.Add(Me.lblWhere)
        Me.Controls.Add(Me.cmbType)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmbClassifier)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmConstraints"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Add Constraint"
        CType(Me.numPercent, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numHt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numAge, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmbClassifier As System.Windows.Forms.ComboBox
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmbType As System.Windows.Forms.ComboBox
    Friend WithEvents lblWhere As System.Windows.Forms.Label
    Friend WithEvents numPercent As System.Windows.Forms.NumericUpDown
    Friend WithEvents numHt As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblUnit As System.Windows.Forms.Label
    Friend WithEvents cmbItems As System.Windows.Forms.ComboBox
    Friend WithEvents lblIs As System.Windows.Forms.Label
    Friend WithEvents lblPerc As System.Windows.Forms.Label
    Friend WithEvents numAge As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkInUse As System.Windows.Forms.CheckBox
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents lblDesc As System.Windows.Forms.Label
End Class
