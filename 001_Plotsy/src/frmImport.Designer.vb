<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImport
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
        Me.components = New System.ComponentModel.Container()
        Me.numHeader = New System.Windows.Forms.NumericUpDown()
        Me.lblBegin = New System.Windows.Forms.Label()
        Me.numStart = New System.Windows.Forms.NumericUpDown()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtDelimOther = New System.Windows.Forms.TextBox()
        Me.cmbDelim = New System.Windows.Forms.ComboBox()
        Me.chkHeaderRow = New System.Windows.Forms.CheckBox()
        Me.pnlReport = New System.Windows.Forms.Panel()
        Me.picReport = New System.Windows.Forms.PictureBox()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdColInRemove = New System.Windows.Forms.Button()
        Me.lstInput = New System.Windows.Forms.CheckedListBox()
        Me.cmdColInEdit = New System.Windows.Forms.Button()
        Me.cmdColInAdd = New System.Windows.Forms.Button()
        Me.cmdAuto = New System.Windows.Forms.Button()
        Me.mncColumn = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRemove = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuType = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuProcess = New System.Windows.Forms.ToolStripMenuItem()
        Me.mncChar = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CreateColumnToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmbTemplate = New System.Windows.Forms.ComboBox()
        Me.grpTemplate = New System.Windows.Forms.GroupBox()
        Me.lblTemplate = New System.Windows.Forms.Label()
        Me.grpColIn = New System.Windows.Forms.GroupBox()
        Me.cmdTemplateSave = New System.Windows.Forms.Button()
        CType(Me.numHeader, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numStart, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlReport.SuspendLayout()
        CType(Me.picReport, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mncColumn.SuspendLayout()
        Me.mncChar.SuspendLayout()
        Me.grpTemplate.SuspendLayout()
        Me.grpColIn.SuspendLayout()
        Me.SuspendLayout()
        '
        'numHeader
        '
        Me.numHeader.Location = New System.Drawing.Point(151, 45)
        Me.numHeader.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numHeader.Name = "numHeader"
        Me.numHeader.Size = New System.Drawing.Size(59, 20)
        Me.numHeader.TabIndex = 23
        Me.numHeader.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numHeader.Visible = False
        '
        'lblBegin
        '
        Me.lblBegin.AutoSize = True
        Me.lblBegin.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblBegin.Location = New System.Drawing.Point(6, 71)
        Me.lblBegin.Name = "lblBegin"
        Me.lblBegin.Size = New System.Drawing.Size(123, 13)
        Me.lblBegin.TabIndex = 22
        Me.lblBegin.Text = "Begin Processing at line:"
        '
        'numStart
        '
        Me.numStart.Location = New System.Drawing.Point(151, 69)
        Me.numStart.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numStart.Name = "numStart"
        Me.numStart.Size = New System.Drawing.Size(59, 20)
        Me.numStart.TabIndex = 21
        Me.numStart.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(6, 22)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(42, 13)
        Me.Label3.TabIndex = 20
        Me.Label3.Text = "Format:"
        '
        'txtDelimOther
        '
        Me.txtDelimOther.Location = New System.Drawing.Point(216, 19)
        Me.txtDelimOther.MaxLength = 1
        Me.txtDelimOther.Name = "txtDelimOther"
        Me.txtDelimOther.Size = New System.Drawing.Size(27, 20)
        Me.txtDelimOther.TabIndex = 19
        Me.txtDelimOther.Text = ";"
        Me.txtDelimOther.Visible = False
        '
        'cmbDelim
        '
        Me.cmbDelim.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDelim.FormattingEnabled = True
        Me.cmbDelim.Location = New System.Drawing.Point(64, 19)
        Me.cmbDelim.Name = "cmbDelim"
        Me.cmbDelim.Size = New System.Drawing.Size(146, 21)
        Me.cmbDelim.TabIndex = 18
        '
        'chkHeaderRow
        '
        Me.chkHeaderRow.AutoSize = True
        Me.chkHeaderRow.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkHeaderRow.Location = New System.Drawing.Point(9, 46)
        Me.chkHeaderRow.Name = "chkHeaderRow"
        Me.chkHeaderRow.Size = New System.Drawing.Size(89, 17)
        Me.chkHeaderRow.TabIndex = 25
        Me.chkHeaderRow.Text = "Header Row:"
        Me.chkHeaderRow.UseVisualStyleBackColor = True
        '
        'pnlReport
        '
        Me.pnlReport.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlReport.AutoScroll = True
        Me.pnlReport.Controls.Add(Me.picReport)
        Me.pnlReport.Location = New System.Drawing.Point(0, 195)
        Me.pnlReport.Name = "pnlReport"
        Me.pnlReport.Size = New System.Drawing.Size(770, 260)
        Me.pnlReport.TabIndex = 26
        '
        'picReport
        '
        Me.picReport.BackColor = System.Drawing.Color.White
        Me.picReport.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.picReport.Location = New System.Drawing.Point(0, 0)
        Me.picReport.Name = "picReport"
        Me.picReport.Size = New System.Drawing.Size(288, 194)
        Me.picReport.TabIndex = 6
        Me.picReport.TabStop = False
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(671, 125)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(91, 29)
        Me.cmdCancel.TabIndex = 28
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdOK
        '
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOK.Location = New System.Drawing.Point(671, 160)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(91, 29)
        Me.cmdOK.TabIndex = 27
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'cmdColInRemove
        '
        Me.cmdColInRemove.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdColInRemove.Location = New System.Drawing.Point(291, 67)
        Me.cmdColInRemove.Name = "cmdColInRemove"
        Me.cmdColInRemove.Size = New System.Drawing.Size(79, 23)
        Me.cmdColInRemove.TabIndex = 35
        Me.cmdColInRemove.Text = "Remove"
        Me.cmdColInRemove.UseVisualStyleBackColor = True
        '
        'lstInput
        '
        Me.lstInput.Location = New System.Drawing.Point(6, 19)
        Me.lstInput.Name = "lstInput"
        Me.lstInput.Size = New System.Drawing.Size(279, 109)
        Me.lstInput.TabIndex = 32
        '
        'cmdColInEdit
        '
        Me.cmdColInEdit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdColInEdit.Location = New System.Drawing.Point(291, 43)
        Me.cmdColInEdit.Name = "cmdColInEdit"
        Me.cmdColInEdit.Size = New System.Drawing.Size(79, 23)
        Me.cmdColInEdit.TabIndex = 34
        Me.cmdColInEdit.Text = "Edit..."
        Me.cmdColInEdit.UseVisualStyleBackColor = True
        '
        'cmdColInAdd
        '
        Me.cmdColInAdd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdColInAdd.Location = New System.Drawing.Point(291, 19)
        Me.cmdColInAdd.Name = "cmdColInAdd"
        Me.cmdColInAdd.Size = New System.Drawing.Size(79, 23)
        Me.cmdColInAdd.TabIndex = 33
        Me.cmdColInAdd.Text = "Add..."
        Me.cmdColInAdd.UseVisualStyleBackColor = True
        '
        'cmdAuto
        '
        Me.cmdAuto.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAuto.Location = New System.Drawing.Point(64, 102)
        Me.cmdAuto.Name = "cmdAuto"
        Me.cmdAuto.Size = New System.Drawing.Size(146, 26)
        Me.cmdAuto.TabIndex = 36
        Me.cmdAuto.Text = "Find Columns"
        Me.cmdAuto.UseVisualStyleBackColor = True
        '
        'mncColumn
        '
        Me.mncColumn.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuEdit, Me.mnuRemove, Me.mnuType, Me.mnuProcess})
        Me.mncColumn.Name = "mnuColumn"
        Me.mncColumn.Size = New System.Drawing.Size(164, 92)
        '
        'mnuEdit
        '
        Me.mnuEdit.Name = "mnuEdit"
        Me.mnuEdit.Size = New System.Drawing.Size(163, 22)
        Me.mnuEdit.Text = "Edit Column"
        '
        'mnuRemove
        '
        Me.mnuRemove.Name = "mnuRemove"
        Me.mnuRemove.Size = New System.Drawing.Size(163, 22)
        Me.mnuRemove.Text = "Remove Column"
        '
        'mnuType
        '
        Me.mnuType.Name = "mnuType"
        Me.mnuType.Size = New System.Drawing.Size(163, 22)
        Me.mnuType.Text = "Type"
        '
        'mnuProcess
        '
        Me.mnuProcess.Checked = True
        Me.mnuProcess.CheckOnClick = True
        Me.mnuProcess.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuProcess.Name = "mnuProcess"
        Me.mnuProcess.Size = New System.Drawing.Size(163, 22)
        Me.mnuProcess.Text = "Process Column"
        '
        'mncChar
        '
        Me.mncChar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CreateColumnToolStripMenuItem})
        Me.mncChar.Name = "mnuChar"
        Me.mncChar.Size = New System.Drawing.Size(155, 26)
        '
        'CreateColumnToolStripMenuItem
        '
        Me.CreateColumnToolStripMenuItem.Name = "CreateColumnToolStripMenuItem"
        Me.CreateColumnToolStripMenuItem.Size = New System.Drawing.Size(154, 22)
        Me.CreateColumnToolStripMenuItem.Text = "Create Column"
        '
        'cmbTemplate
        '
        Me.cmbTemplate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTemplate.FormattingEnabled = True
        Me.cmbTemplate.Location = New System.Drawing.Point(106, 19)
        Me.cmbTemplate.Name = "cmbTemplate"
        Me.cmbTemplate.Size = New System.Drawing.Size(275, 21)
        Me.cmbTemplate.TabIndex = 37
        '
        'grpTemplate
        '
        Me.grpTemplate.Controls.Add(Me.cmdAuto)
        Me.grpTemplate.Controls.Add(Me.chkHeaderRow)
        Me.grpTemplate.Controls.Add(Me.numHeader)
        Me.grpTemplate.Controls.Add(Me.lblBegin)
        Me.grpTemplate.Controls.Add(Me.numStart)
        Me.grpTemplate.Controls.Add(Me.Label3)
        Me.grpTemplate.Controls.Add(Me.txtDelimOther)
        Me.grpTemplate.Controls.Add(Me.cmbDelim)
        Me.grpTemplate.ForeColor = System.Drawing.Color.Blue
        Me.grpTemplate.Location = New System.Drawing.Point(9, 51)
        Me.grpTemplate.Name = "grpTemplate"
        Me.grpTemplate.Size = New System.Drawing.Size(269, 138)
        Me.grpTemplate.TabIndex = 38
        Me.grpTemplate.TabStop = False
        Me.grpTemplate.Text = "File Settings"
        '
        'lblTemplate
        '
        Me.lblTemplate.AutoSize = True
        Me.lblTemplate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTemplate.Location = New System.Drawing.Point(14, 22)
        Me.lblTemplate.Name = "lblTemplate"
        Me.lblTemplate.Size = New System.Drawing.Size(86, 13)
        Me.lblTemplate.TabIndex = 39
        Me.lblTemplate.Text = "Import Template:"
        '
        'grpColIn
        '
        Me.grpColIn.Controls.Add(Me.lstInput)
        Me.grpColIn.Controls.Add(Me.cmdColInRemove)
        Me.grpColIn.Controls.Add(Me.cmdColInAdd)
        Me.grpColIn.Controls.Add(Me.cmdColInEdit)
        Me.grpColIn.ForeColor = System.Drawing.Color.Blue
        Me.grpColIn.Location = New System.Drawing.Point(284, 51)
        Me.grpColIn.Name = "grpColIn"
        Me.grpColIn.Size = New System.Drawing.Size(376, 138)
        Me.grpColIn.TabIndex = 41
        Me.grpColIn.TabStop = False
        Me.grpColIn.Text = "Columns to Import"
        '
        'cmdTemplateSave
        '
        Me.cmdTemplateSave.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdTemplateSave.Location = New System.Drawing.Point(387, 14)
        Me.cmdTemplateSave.Name = "cmdTemplateSave"
        Me.cmdTemplateSave.Size = New System.Drawing.Size(108, 29)
        Me.cmdTemplateSave.TabIndex = 42
        Me.cmdTemplateSave.Text = "Save Template..."
        Me.cmdTemplateSave.UseVisualStyleBackColor = True
        '
        'frmImport
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(770, 455)
        Me.Controls.Add(Me.cmdTemplateSave)
        Me.Controls.Add(Me.grpColIn)
        Me.Controls.Add(Me.lblTemplate)
        Me.Controls.Add(Me.grpTemplate)
        Me.Controls.Add(Me.cmbTemplate)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.pnlReport)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(786, 494)
        Me.Name = "frmImport"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "Import Text File Format"
        CType(Me.numHeader, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numStart, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlReport.ResumeLayout(False)
        CType(Me.picReport, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mncColumn.ResumeLayout(False)
        Me.mncChar.ResumeLayout(False)
        Me.grpTemplate.ResumeLayout(False)
        Me.grpTemplate.PerformLayout()
        Me.grpColIn.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents numHeader As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblBegin As System.Windows.Forms.Label
    Friend WithEvents numStart As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtDelimOther As System.Windows.Forms.TextBox
    Friend WithEvents cmbDelim As System.Windows.Forms.ComboBox
    Friend WithEvents chkHeaderRow As System.Windows.Forms.CheckBox
    Friend WithEvents pnlReport As System.Windows.Forms.Panel
    Friend WithEvents picReport As System.Windows.Forms.PictureBox
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdColInRemove As System.Windows.Forms.Button
    Friend WithEvents lstInput As System.Windows.Forms.CheckedListBox
    Friend WithEvents cmdColInEdit As System.Windows.Forms.Button
    Friend WithEvents cmdColInAdd As System.Windows.Forms.Button
    Friend WithEvents cmdAuto As System.Windows.Forms.Button
    Friend WithEvents mncColumn As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRemove As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mncChar As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CreateColumnToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuType As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuProcess As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmbTemplate As System.Windows.Forms.ComboBox
    Friend WithEvents grpTemplate As System.Windows.Forms.GroupBox
    Friend WithEvents lblTemplate As System.Windows.Forms.Label
    Friend WithEvents grpColIn As System.Windows.Forms.GroupBox
    Friend WithEvents cmdTemplateSave As System.Windows.Forms.Button
End Class
