<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSpecMapItem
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
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmbVolumeCurve = New System.Windows.Forms.ComboBox()
        Me.cmbSiteCurve = New System.Windows.Forms.ComboBox()
        Me.chkCoast = New System.Windows.Forms.CheckBox()
        Me.chkInterior = New System.Windows.Forms.CheckBox()
        Me.lblVol = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtCode = New System.Windows.Forms.TextBox()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.lblCurveInfo = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'cmdOK
        '
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOK.Location = New System.Drawing.Point(294, 179)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(106, 30)
        Me.cmdOK.TabIndex = 9
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'cmbVolumeCurve
        '
        Me.cmbVolumeCurve.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbVolumeCurve.FormattingEnabled = True
        Me.cmbVolumeCurve.Location = New System.Drawing.Point(125, 136)
        Me.cmbVolumeCurve.Name = "cmbVolumeCurve"
        Me.cmbVolumeCurve.Size = New System.Drawing.Size(275, 21)
        Me.cmbVolumeCurve.TabIndex = 3
        '
        'cmbSiteCurve
        '
        Me.cmbSiteCurve.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSiteCurve.FormattingEnabled = True
        Me.cmbSiteCurve.Location = New System.Drawing.Point(125, 86)
        Me.cmbSiteCurve.Name = "cmbSiteCurve"
        Me.cmbSiteCurve.Size = New System.Drawing.Size(275, 21)
        Me.cmbSiteCurve.TabIndex = 5
        '
        'chkCoast
        '
        Me.chkCoast.AutoSize = True
        Me.chkCoast.Location = New System.Drawing.Point(125, 52)
        Me.chkCoast.Name = "chkCoast"
        Me.chkCoast.Size = New System.Drawing.Size(61, 17)
        Me.chkCoast.TabIndex = 7
        Me.chkCoast.Text = "Coastal"
        Me.chkCoast.UseVisualStyleBackColor = True
        '
        'chkInterior
        '
        Me.chkInterior.AutoSize = True
        Me.chkInterior.Location = New System.Drawing.Point(192, 52)
        Me.chkInterior.Name = "chkInterior"
        Me.chkInterior.Size = New System.Drawing.Size(58, 17)
        Me.chkInterior.TabIndex = 8
        Me.chkInterior.Text = "Interior"
        Me.chkInterior.UseVisualStyleBackColor = True
        '
        'lblVol
        '
        Me.lblVol.AutoSize = True
        Me.lblVol.Location = New System.Drawing.Point(9, 139)
        Me.lblVol.Name = "lblVol"
        Me.lblVol.Size = New System.Drawing.Size(76, 13)
        Me.lblVol.TabIndex = 2
        Me.lblVol.Text = "Volume Curve:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 89)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(88, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Site Index Curve:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(9, 53)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(51, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Location:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(9, 20)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(62, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Input Code:"
        '
        'txtCode
        '
        Me.txtCode.Location = New System.Drawing.Point(125, 17)
        Me.txtCode.Name = "txtCode"
        Me.txtCode.Size = New System.Drawing.Size(73, 20)
        Me.txtCode.TabIndex = 1
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(12, 179)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(106, 30)
        Me.cmdCancel.TabIndex = 10
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'lblCurveInfo
        '
        Me.lblCurveInfo.AutoSize = True
        Me.lblCurveInfo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblCurveInfo.Location = New System.Drawing.Point(122, 110)
        Me.lblCurveInfo.Name = "lblCurveInfo"
        Me.lblCurveInfo.Size = New System.Drawing.Size(24, 13)
        Me.lblCurveInfo.TabIndex = 11
        Me.lblCurveInfo.Text = "info"
        '
        'frmSpecMapItem
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(428, 227)
        Me.Controls.Add(Me.lblCurveInfo)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.txtCode)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblVol)
        Me.Controls.Add(Me.chkInterior)
        Me.Controls.Add(Me.chkCoast)
        Me.Controls.Add(Me.cmbSiteCurve)
        Me.Controls.Add(Me.cmbVolumeCurve)
        Me.Controls.Add(Me.cmdOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSpecMapItem"
        Me.Text = "Edit Species Code Mapping"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmbVolumeCurve As System.Windows.Forms.ComboBox
    Friend WithEvents cmbSiteCurve As System.Windows.Forms.ComboBox
    Friend WithEvents chkCoast As System.Windows.Forms.CheckBox
    Friend WithEvents chkInterior As System.Windows.Forms.CheckBox
    Friend WithEvents lblVol As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtCode As System.Windows.Forms.TextBox
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents lblCurveInfo As System.Windows.Forms.Label
End Class
