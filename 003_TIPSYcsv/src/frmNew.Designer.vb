<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNew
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
        Me.optBTP = New System.Windows.Forms.RadioButton()
        Me.optTIP = New System.Windows.Forms.RadioButton()
        Me.optDAT = New System.Windows.Forms.RadioButton()
        Me.optCSV = New System.Windows.Forms.RadioButton()
        Me.optEmpty = New System.Windows.Forms.RadioButton()
        Me.optVRI = New System.Windows.Forms.RadioButton()
        Me.lblDirections = New System.Windows.Forms.Label()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.optTemplate = New System.Windows.Forms.RadioButton()
        Me.cmbTemplate = New System.Windows.Forms.ComboBox()
        Me.SuspendLayout()
        '
        'optBTP
        '
        Me.optBTP.AutoSize = True
        Me.optBTP.Location = New System.Drawing.Point(35, 88)
        Me.optBTP.Name = "optBTP"
        Me.optBTP.Size = New System.Drawing.Size(205, 17)
        Me.optBTP.TabIndex = 5
        Me.optBTP.Text = ".BTP - an existing batchTIPSY Project"
        Me.optBTP.UseVisualStyleBackColor = True
        '
        'optTIP
        '
        Me.optTIP.AutoSize = True
        Me.optTIP.Location = New System.Drawing.Point(35, 111)
        Me.optTIP.Name = "optTIP"
        Me.optTIP.Size = New System.Drawing.Size(226, 17)
        Me.optTIP.TabIndex = 7
        Me.optTIP.Text = ".TIP - one or more (interactive) TIPSY files."
        Me.optTIP.UseVisualStyleBackColor = True
        '
        'optDAT
        '
        Me.optDAT.AutoSize = True
        Me.optDAT.Location = New System.Drawing.Point(35, 134)
        Me.optDAT.Name = "optDAT"
        Me.optDAT.Size = New System.Drawing.Size(229, 17)
        Me.optDAT.TabIndex = 8
        Me.optDAT.Text = ".DAT - one or more ""Fixed Format"" text files"
        Me.optDAT.UseVisualStyleBackColor = True
        '
        'optCSV
        '
        Me.optCSV.AutoSize = True
        Me.optCSV.Location = New System.Drawing.Point(35, 157)
        Me.optCSV.Name = "optCSV"
        Me.optCSV.Size = New System.Drawing.Size(246, 17)
        Me.optCSV.TabIndex = 9
        Me.optCSV.Text = ".CSV / .TXT - one or more ""Delmitied"" text files"
        Me.optCSV.UseVisualStyleBackColor = True
        '
        'optEmpty
        '
        Me.optEmpty.AutoSize = True
        Me.optEmpty.Location = New System.Drawing.Point(35, 65)
        Me.optEmpty.Name = "optEmpty"
        Me.optEmpty.Size = New System.Drawing.Size(142, 17)
        Me.optEmpty.TabIndex = 10
        Me.optEmpty.Text = "Empty - no data to import"
        Me.optEmpty.UseVisualStyleBackColor = True
        '
        'optVRI
        '
        Me.optVRI.AutoSize = True
        Me.optVRI.Enabled = False
        Me.optVRI.Location = New System.Drawing.Point(35, 180)
        Me.optVRI.Name = "optVRI"
        Me.optVRI.Size = New System.Drawing.Size(226, 17)
        Me.optVRI.TabIndex = 11
        Me.optVRI.Text = ".DBF + .SHP - VRI Veg Comp Poly Rank 1"
        Me.optVRI.UseVisualStyleBackColor = True
        '
        'lblDirections
        '
        Me.lblDirections.AutoSize = True
        Me.lblDirections.Location = New System.Drawing.Point(12, 31)
        Me.lblDirections.Name = "lblDirections"
        Me.lblDirections.Size = New System.Drawing.Size(296, 13)
        Me.lblDirections.TabIndex = 12
        Me.lblDirections.Text = "Create new project - select the data type to build project from."
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOK.Location = New System.Drawing.Point(203, 289)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(129, 33)
        Me.cmdOK.TabIndex = 13
        Me.cmdOK.Text = "Create Project"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(12, 289)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(87, 33)
        Me.cmdCancel.TabIndex = 14
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'optTemplate
        '
        Me.optTemplate.AutoSize = True
        Me.optTemplate.Location = New System.Drawing.Point(35, 204)
        Me.optTemplate.Name = "optTemplate"
        Me.optTemplate.Size = New System.Drawing.Size(106, 17)
        Me.optTemplate.TabIndex = 15
        Me.optTemplate.Text = "Saved Template:"
        Me.optTemplate.UseVisualStyleBackColor = True
        '
        'cmbTemplate
        '
        Me.cmbTemplate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTemplate.FormattingEnabled = True
        Me.cmbTemplate.Location = New System.Drawing.Point(148, 203)
        Me.cmbTemplate.Name = "cmbTemplate"
        Me.cmbTemplate.Size = New System.Drawing.Size(146, 21)
        Me.cmbTemplate.TabIndex = 44
        '
        'frmNew
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(344, 334)
        Me.ControlBox = False
        Me.Controls.Add(Me.cmbTemplate)
        Me.Controls.Add(Me.optTemplate)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.lblDirections)
        Me.Controls.Add(Me.optVRI)
        Me.Controls.Add(Me.optEmpty)
        Me.Controls.Add(Me.optCSV)
        Me.Controls.Add(Me.optDAT)
        Me.Controls.Add(Me.optTIP)
        Me.Controls.Add(Me.optBTP)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmNew"
        Me.Text = "New Project"
        Me.ResumeLayout(False)
        Me.PerformLayout

End Sub
    Friend WithEvents optBTP As System.Windows.Forms.RadioButton
    Friend WithEvents optTIP As System.Windows.Forms.RadioButton
    Friend WithEvents optDAT As System.Windows.Forms.RadioButton
    Friend WithEvents optCSV As System.Windows.Forms.RadioButton
    Friend WithEvents optEmpty As System.Windows.Forms.RadioButton
    Friend WithEvents optVRI As System.Windows.Forms.RadioButton
    Friend WithEvents lblDirections As System.Windows.Forms.Label
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents optTemplate As System.Windows.Forms.RadioButton
    Friend WithEvents cmbTemplate As System.Windows.Forms.ComboBox
End Class
