<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPolygon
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
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPolygon))
		Me.lblPolygon = New System.Windows.Forms.Label()
		Me.txtPolygon = New System.Windows.Forms.TextBox()
		Me.lblSubPoly = New System.Windows.Forms.Label()
		Me.txtSubPoly = New System.Windows.Forms.TextBox()
		Me.cmdCancel = New System.Windows.Forms.Button()
		Me.cmdOK = New System.Windows.Forms.Button()
		Me.lblUniqueID = New System.Windows.Forms.Label()
		Me.txtUniqueID = New System.Windows.Forms.TextBox()
		Me.lblRowID = New System.Windows.Forms.Label()
		Me.txtItemNum = New System.Windows.Forms.TextBox()
		Me.txtLabel = New System.Windows.Forms.TextBox()
		Me.lblLabel = New System.Windows.Forms.Label()
		Me.SuspendLayout
		'
		'lblPolygon
		'
		Me.lblPolygon.AutoSize = true
		Me.lblPolygon.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblPolygon.Location = New System.Drawing.Point(19, 47)
		Me.lblPolygon.Name = "lblPolygon"
		Me.lblPolygon.Size = New System.Drawing.Size(48, 13)
		Me.lblPolygon.TabIndex = 35
		Me.lblPolygon.Text = "Polygon:"
		'
		'txtPolygon
		'
		Me.txtPolygon.Location = New System.Drawing.Point(128, 44)
		Me.txtPolygon.Name = "txtPolygon"
		Me.txtPolygon.Size = New System.Drawing.Size(123, 20)
		Me.txtPolygon.TabIndex = 34
		'
		'lblSubPoly
		'
		Me.lblSubPoly.AutoSize = true
		Me.lblSubPoly.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblSubPoly.Location = New System.Drawing.Point(19, 73)
		Me.lblSubPoly.Name = "lblSubPoly"
		Me.lblSubPoly.Size = New System.Drawing.Size(70, 13)
		Me.lblSubPoly.TabIndex = 37
		Me.lblSubPoly.Text = "Sub Polygon:"
		'
		'txtSubPoly
		'
		Me.txtSubPoly.Location = New System.Drawing.Point(128, 70)
		Me.txtSubPoly.Name = "txtSubPoly"
		Me.txtSubPoly.Size = New System.Drawing.Size(123, 20)
		Me.txtSubPoly.TabIndex = 36
		'
		'cmdCancel
		'
		Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
		Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.cmdCancel.Location = New System.Drawing.Point(283, 272)
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdCancel.Size = New System.Drawing.Size(76, 28)
		Me.cmdCancel.TabIndex = 38
		Me.cmdCancel.Text = "Cancel"
		Me.cmdCancel.UseVisualStyleBackColor = true
		'
		'cmdOK
		'
		Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
		Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK
		Me.cmdOK.Location = New System.Drawing.Point(180, 272)
		Me.cmdOK.Name = "cmdOK"
		Me.cmdOK.Size = New System.Drawing.Size(97, 28)
		Me.cmdOK.TabIndex = 39
		Me.cmdOK.Text = "Rename"
		Me.cmdOK.UseVisualStyleBackColor = true
		'
		'lblUniqueID
		'
		Me.lblUniqueID.AutoSize = true
		Me.lblUniqueID.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblUniqueID.Location = New System.Drawing.Point(19, 99)
		Me.lblUniqueID.Name = "lblUniqueID"
		Me.lblUniqueID.Size = New System.Drawing.Size(87, 13)
		Me.lblUniqueID.TabIndex = 42
		Me.lblUniqueID.Text = "Unique Identifier:"
		'
		'txtUniqueID
		'
		Me.txtUniqueID.Location = New System.Drawing.Point(128, 96)
		Me.txtUniqueID.Name = "txtUniqueID"
		Me.txtUniqueID.Size = New System.Drawing.Size(123, 20)
		Me.txtUniqueID.TabIndex = 41
		'
		'lblRowID
		'
		Me.lblRowID.AutoSize = true
		Me.lblRowID.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblRowID.Location = New System.Drawing.Point(19, 125)
		Me.lblRowID.Name = "lblRowID"
		Me.lblRowID.Size = New System.Drawing.Size(70, 13)
		Me.lblRowID.TabIndex = 43
		Me.lblRowID.Text = "Item Number:"
		'
		'txtItemNum
		'
		Me.txtItemNum.Enabled = false
		Me.txtItemNum.Location = New System.Drawing.Point(128, 122)
		Me.txtItemNum.Name = "txtItemNum"
		Me.txtItemNum.Size = New System.Drawing.Size(123, 20)
		Me.txtItemNum.TabIndex = 44
		'
		'txtLabel
		'
		Me.txtLabel.AcceptsReturn = true
		Me.txtLabel.Location = New System.Drawing.Point(128, 151)
		Me.txtLabel.Multiline = true
		Me.txtLabel.Name = "txtLabel"
		Me.txtLabel.ScrollBars = System.Windows.Forms.ScrollBars.Both
		Me.txtLabel.Size = New System.Drawing.Size(233, 105)
		Me.txtLabel.TabIndex = 46
		'
		'lblLabel
		'
		Me.lblLabel.AutoSize = true
		Me.lblLabel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblLabel.Location = New System.Drawing.Point(19, 154)
		Me.lblLabel.Name = "lblLabel"
		Me.lblLabel.Size = New System.Drawing.Size(103, 13)
		Me.lblLabel.TabIndex = 45
		Me.lblLabel.Text = "Map Label Override:"
		'
		'frmPolygon
		'
		Me.AcceptButton = Me.cmdOK
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.CancelButton = Me.cmdCancel
		Me.ClientSize = New System.Drawing.Size(371, 312)
		Me.Controls.Add(Me.txtLabel)
		Me.Controls.Add(Me.lblLabel)
		Me.Controls.Add(Me.txtItemNum)
		Me.Controls.Add(Me.lblRowID)
		Me.Controls.Add(Me.lblUniqueID)
		Me.Controls.Add(Me.txtUniqueID)
		Me.Controls.Add(Me.cmdCancel)
		Me.Controls.Add(Me.cmdOK)
		Me.Controls.Add(Me.lblSubPoly)
		Me.Controls.Add(Me.txtSubPoly)
		Me.Controls.Add(Me.lblPolygon)
		Me.Controls.Add(Me.txtPolygon)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Icon = CType(resources.GetObject("$this.Icon"),System.Drawing.Icon)
		Me.MaximizeBox = false
		Me.MinimizeBox = false
		Me.Name = "frmPolygon"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Rename Polygon"
		Me.ResumeLayout(false)
		Me.PerformLayout

End Sub
    Friend WithEvents lblPolygon As System.Windows.Forms.Label
    Friend WithEvents txtPolygon As System.Windows.Forms.TextBox
    Friend WithEvents lblSubPoly As System.Windows.Forms.Label
    Friend WithEvents txtSubPoly As System.Windows.Forms.TextBox
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents lblUniqueID As System.Windows.Forms.Label
    Friend WithEvents txtUniqueID As System.Windows.Forms.TextBox
    Friend WithEvents lblRowID As System.Windows.Forms.Label
    Friend WithEvents txtItemNum As System.Windows.Forms.TextBox
    Friend WithEvents txtLabel As System.Windows.Forms.TextBox
	Friend WithEvents lblLabel As System.Windows.Forms.Label
End Class
