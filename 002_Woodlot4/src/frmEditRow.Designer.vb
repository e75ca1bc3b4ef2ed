<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditRow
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
        Me.lstColumns = New System.Windows.Forms.ComboBox()
        Me.txtValue = New System.Windows.Forms.TextBox()
        Me.cmbOperation = New System.Windows.Forms.ComboBox()
        Me.lblColumn = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblValue = New System.Windows.Forms.Label()
        Me.chkInUse = New System.Windows.Forms.CheckBox()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.lstItems = New System.Windows.Forms.CheckedListBox()
        Me.grpFormula = New System.Windows.Forms.GroupBox()
        Me.grpList = New System.Windows.Forms.GroupBox()
        Me.optIsNot = New System.Windows.Forms.RadioButton()
        Me.optIs = New System.Windows.Forms.RadioButton()
        Me.grpFormula.SuspendLayout()
        Me.grpList.SuspendLayout()
        Me.SuspendLayout()
        '
        'lstColumns
        '
        Me.lstColumns.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstColumns.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.lstColumns.FormattingEnabled = True
        Me.lstColumns.Location = New System.Drawing.Point(22, 59)
        Me.lstColumns.Name = "lstColumns"
        Me.lstColumns.Size = New System.Drawing.Size(298, 21)
        Me.lstColumns.TabIndex = 0
        '
        'txtValue
        '
        Me.txtValue.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtValue.ForeColor = System.Drawing.SystemColors.ControlText
        Me.txtValue.Location = New System.Drawing.Point(124, 43)
        Me.txtValue.Name = "txtValue"
        Me.txtValue.Size = New System.Drawing.Size(174, 20)
        Me.txtValue.TabIndex = 1
        '
        'cmbOperation
        '
        Me.cmbOperation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOperation.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmbOperation.FormattingEnabled = True
        Me.cmbOperation.Location = New System.Drawing.Point(17, 43)
        Me.cmbOperation.Name = "cmbOperation"
        Me.cmbOperation.Size = New System.Drawing.Size(67, 21)
        Me.cmbOperation.TabIndex = 2
        '
        'lblColumn
        '
        Me.lblColumn.AutoSize = True
        Me.lblColumn.Location = New System.Drawing.Point(19, 43)
        Me.lblColumn.Name = "lblColumn"
        Me.lblColumn.Size = New System.Drawing.Size(45, 13)
        Me.lblColumn.TabIndex = 3
        Me.lblColumn.Text = "Column:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(14, 27)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(51, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Operator:"
        '
        'lblValue
        '
        Me.lblValue.AutoSize = True
        Me.lblValue.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblValue.Location = New System.Drawing.Point(121, 27)
        Me.lblValue.Name = "lblValue"
        Me.lblValue.Size = New System.Drawing.Size(37, 13)
        Me.lblValue.TabIndex = 5
        Me.lblValue.Text = "Value:"
        '
        'chkInUse
        '
        Me.chkInUse.AutoSize = True
        Me.chkInUse.Checked = True
        Me.chkInUse.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkInUse.Location = New System.Drawing.Point(22, 12)
        Me.chkInUse.Name = "chkInUse"
        Me.chkInUse.Size = New System.Drawing.Size(84, 17)
        Me.chkInUse.TabIndex = 15
        Me.chkInUse.Text = "Enable Filter"
        Me.chkInUse.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(249, 254)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(76, 28)
        Me.cmdCancel.TabIndex = 16
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOK.Location = New System.Drawing.Point(110, 254)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(133, 28)
        Me.cmdOK.TabIndex = 17
        Me.cmdOK.Text = "Save Filter"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'lstItems
        '
        Me.lstItems.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstItems.FormattingEnabled = True
        Me.lstItems.Location = New System.Drawing.Point(10, 46)
        Me.lstItems.Name = "lstItems"
        Me.lstItems.Size = New System.Drawing.Size(288, 79)
        Me.lstItems.TabIndex = 20
        '
        'grpFormula
        '
        Me.grpFormula.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpFormula.Controls.Add(Me.lblValue)
        Me.grpFormula.Controls.Add(Me.Label1)
        Me.grpFormula.Controls.Add(Me.cmbOperation)
        Me.grpFormula.Controls.Add(Me.txtValue)
        Me.grpFormula.ForeColor = System.Drawing.Color.Blue
        Me.grpFormula.Location = New System.Drawing.Point(12, 96)
        Me.grpFormula.Name = "grpFormula"
        Me.grpFormula.Size = New System.Drawing.Size(311, 88)
        Me.grpFormula.TabIndex = 21
        Me.grpFormula.TabStop = False
        Me.grpFormula.Text = "Formula"
        Me.grpFormula.Visible = False
        '
        'grpList
        '
        Me.grpList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpList.Controls.Add(Me.optIsNot)
        Me.grpList.Controls.Add(Me.optIs)
        Me.grpList.Controls.Add(Me.lstItems)
        Me.grpList.ForeColor = System.Drawing.Color.Blue
        Me.grpList.Location = New System.Drawing.Point(12, 96)
        Me.grpList.Name = "grpList"
        Me.grpList.Size = New System.Drawing.Size(311, 144)
        Me.grpList.TabIndex = 22
        Me.grpList.TabStop = False
        Me.grpList.Text = "List"
        Me.grpList.Visible = False
        '
        'optIsNot
        '
        Me.optIsNot.AutoSize = True
        Me.optIsNot.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optIsNot.Location = New System.Drawing.Point(60, 23)
        Me.optIsNot.Name = "optIsNot"
        Me.optIsNot.Size = New System.Drawing.Size(71, 17)
        Me.optIsNot.TabIndex = 22
        Me.optIsNot.Text = "and is not"
        Me.optIsNot.UseVisualStyleBackColor = True
        '
        'optIs
        '
        Me.optIs.AutoSize = True
        Me.optIs.Checked = True
        Me.optIs.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optIs.Location = New System.Drawing.Point(10, 23)
        Me.optIs.Name = "optIs"
        Me.optIs.Size = New System.Drawing.Size(44, 17)
        Me.optIs.TabIndex = 21
        Me.optIs.TabStop = True
        Me.optIs.Text = "or is"
        Me.optIs.UseVisualStyleBackColor = True
        '
        'frmEditRow
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(337, 294)
        Me.Controls.Add(Me.chkInUse)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.lblColumn)
        Me.Controls.Add(Me.lstColumns)
        Me.Controls.Add(Me.grpList)
        Me.Controls.Add(Me.grpFormula)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(343, 323)
        Me.Name = "frmEditRow"
        Me.ShowIcon = False
        Me.Text = "Edit Row Filter"
        Me.grpFormula.ResumeLayout(False)
        Me.grpFormula.PerformLayout()
        Me.grpList.ResumeLayout(False)
        Me.grpList.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lstColumns As System.Windows.Forms.ComboBox
    Friend WithEvents txtValue As System.Windows.Forms.TextBox
    Friend WithEvents cmbOperation As System.Windows.Forms.ComboBox
    Friend WithEvents lblColumn As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblValue As System.Windows.Forms.Label
    Friend WithEvents chkInUse As System.Windows.Forms.CheckBox
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents lstItems As System.Windows.Forms.CheckedListBox
    Friend WithEvents grpFormula As System.Windows.Forms.GroupBox
    Friend WithEvents grpList As System.Windows.Forms.GroupBox
    Friend WithEvents optIsNot As System.Windows.Forms.RadioButton
    Friend WithEvents optIs As System.Windows.Forms.RadioButton
End Class
