<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSI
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
        Me.lblHeight = New System.Windows.Forms.Label()
        Me.cmbSpecies = New System.Windows.Forms.ComboBox()
        Me.txtHeight = New System.Windows.Forms.TextBox()
        Me.lblSpec = New System.Windows.Forms.Label()
        Me.txtAgeBH = New System.Windows.Forms.TextBox()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.lblSiteIndex = New System.Windows.Forms.Label()
        Me.lblSI = New System.Windows.Forms.Label()
        Me.txtAgeT = New System.Windows.Forms.TextBox()
        Me.optAgeBH = New System.Windows.Forms.RadioButton()
        Me.optAgeT = New System.Windows.Forms.RadioButton()
        Me.lblInfo = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOK.Location = New System.Drawing.Point(279, 212)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(72, 28)
        Me.cmdOK.TabIndex = 19
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'lblHeight
        '
        Me.lblHeight.AutoSize = True
        Me.lblHeight.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblHeight.Location = New System.Drawing.Point(12, 114)
        Me.lblHeight.Name = "lblHeight"
        Me.lblHeight.Size = New System.Drawing.Size(58, 13)
        Me.lblHeight.TabIndex = 15
        Me.lblHeight.Text = "Height (m):"
        '
        'cmbSpecies
        '
        Me.cmbSpecies.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSpecies.FormattingEnabled = True
        Me.cmbSpecies.Location = New System.Drawing.Point(154, 32)
        Me.cmbSpecies.Name = "cmbSpecies"
        Me.cmbSpecies.Size = New System.Drawing.Size(279, 21)
        Me.cmbSpecies.TabIndex = 16
        '
        'txtHeight
        '
        Me.txtHeight.Location = New System.Drawing.Point(154, 111)
        Me.txtHeight.Name = "txtHeight"
        Me.txtHeight.Size = New System.Drawing.Size(73, 20)
        Me.txtHeight.TabIndex = 18
        Me.txtHeight.Text = "18"
        Me.txtHeight.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblSpec
        '
        Me.lblSpec.AutoSize = True
        Me.lblSpec.Location = New System.Drawing.Point(12, 35)
        Me.lblSpec.Name = "lblSpec"
        Me.lblSpec.Size = New System.Drawing.Size(48, 13)
        Me.lblSpec.TabIndex = 17
        Me.lblSpec.Text = "Species:"
        '
        'txtAgeBH
        '
        Me.txtAgeBH.Location = New System.Drawing.Point(155, 59)
        Me.txtAgeBH.Name = "txtAgeBH"
        Me.txtAgeBH.Size = New System.Drawing.Size(72, 20)
        Me.txtAgeBH.TabIndex = 14
        Me.txtAgeBH.Text = "50"
        Me.txtAgeBH.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtAgeBH.Visible = False
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(357, 212)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(76, 28)
        Me.cmdCancel.TabIndex = 20
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'lblSiteIndex
        '
        Me.lblSiteIndex.AutoSize = True
        Me.lblSiteIndex.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSiteIndex.Location = New System.Drawing.Point(12, 165)
        Me.lblSiteIndex.Name = "lblSiteIndex"
        Me.lblSiteIndex.Size = New System.Drawing.Size(127, 13)
        Me.lblSiteIndex.TabIndex = 21
        Me.lblSiteIndex.Text = "Calculated Site Index (m):"
        '
        'lblSI
        '
        Me.lblSI.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSI.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSI.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSI.Location = New System.Drawing.Point(154, 160)
        Me.lblSI.Name = "lblSI"
        Me.lblSI.Size = New System.Drawing.Size(73, 20)
        Me.lblSI.TabIndex = 22
        Me.lblSI.Text = "18.1"
        Me.lblSI.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtAgeT
        '
        Me.txtAgeT.Location = New System.Drawing.Point(154, 85)
        Me.txtAgeT.Name = "txtAgeT"
        Me.txtAgeT.Size = New System.Drawing.Size(72, 20)
        Me.txtAgeT.TabIndex = 24
        Me.txtAgeT.Text = "50"
        Me.txtAgeT.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtAgeT.Visible = False
        '
        'optAgeBH
        '
        Me.optAgeBH.AutoSize = True
        Me.optAgeBH.Location = New System.Drawing.Point(12, 60)
        Me.optAgeBH.Name = "optAgeBH"
        Me.optAgeBH.Size = New System.Drawing.Size(136, 17)
        Me.optAgeBH.TabIndex = 25
        Me.optAgeBH.TabStop = True
        Me.optAgeBH.Text = "Breast Height Age (yrs):"
        Me.optAgeBH.UseVisualStyleBackColor = True
        '
        'optAgeT
        '
        Me.optAgeT.AutoSize = True
        Me.optAgeT.Location = New System.Drawing.Point(12, 86)
        Me.optAgeT.Name = "optAgeT"
        Me.optAgeT.Size = New System.Drawing.Size(96, 17)
        Me.optAgeT.TabIndex = 26
        Me.optAgeT.TabStop = True
        Me.optAgeT.Text = "Total Age (yrs):"
        Me.optAgeT.UseVisualStyleBackColor = True
        '
        'lblInfo
        '
        Me.lblInfo.AutoSize = True
        Me.lblInfo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblInfo.Location = New System.Drawing.Point(151, 190)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(28, 13)
        Me.lblInfo.TabIndex = 27
        Me.lblInfo.Text = "18.1"
        '
        'frmSI
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(445, 252)
        Me.Controls.Add(Me.lblInfo)
        Me.Controls.Add(Me.optAgeT)
        Me.Controls.Add(Me.optAgeBH)
        Me.Controls.Add(Me.txtAgeT)
        Me.Controls.Add(Me.lblSI)
        Me.Controls.Add(Me.lblSiteIndex)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.lblHeight)
        Me.Controls.Add(Me.cmbSpecies)
        Me.Controls.Add(Me.txtHeight)
        Me.Controls.Add(Me.lblSpec)
        Me.Controls.Add(Me.txtAgeBH)
        Me.Controls.Add(Me.cmdCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSI"
        Me.Text = "Calculate Site Index"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents lblHeight As System.Windows.Forms.Label
    Friend WithEvents cmbSpecies As System.Windows.Forms.ComboBox
    Friend WithEvents txtHeight As System.Windows.Forms.TextBox
    Friend WithEvents lblSpec As System.Windows.Forms.Label
    Friend WithEvents txtAgeBH As System.Windows.Forms.TextBox
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents lblSiteIndex As System.Windows.Forms.Label
    Friend WithEvents lblSI As System.Windows.Forms.Label
    Friend WithEvents txtAgeT As System.Windows.Forms.TextBox
    Friend WithEvents optAgeBH As System.Windows.Forms.RadioButton
    Friend WithEvents optAgeT As System.Windows.Forms.RadioButton
    Friend WithEvents lblInfo As System.Windows.Forms.Label
End Class
