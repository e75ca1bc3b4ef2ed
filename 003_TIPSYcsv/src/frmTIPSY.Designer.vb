<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTIPSY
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTIPSY))
        Me.ToolStripContainer1 = New System.Windows.Forms.ToolStripContainer()
        Me.status = New System.Windows.Forms.StatusStrip()
        Me.ToolStripProgressBar1 = New System.Windows.Forms.ToolStripProgressBar()
        Me.tabs = New System.Windows.Forms.TabControl()
        Me.tabInputFiles = New System.Windows.Forms.TabPage()
        Me.spltInputFiles = New System.Windows.Forms.SplitContainer()
        Me.grpNew = New System.Windows.Forms.GroupBox()
        Me.lblBTP = New System.Windows.Forms.Label()
        Me.cmdNew = New System.Windows.Forms.Button()
        Me.grpTemplate = New System.Windows.Forms.GroupBox()
        Me.cmdAuto = New System.Windows.Forms.Button()
        Me.chkHeaderRow = New System.Windows.Forms.CheckBox()
        Me.numHeader = New System.Windows.Forms.NumericUpDown()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.numStart = New System.Windows.Forms.NumericUpDown()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtDelimOther = New System.Windows.Forms.TextBox()
        Me.cmbDelim = New System.Windows.Forms.ComboBox()
        Me.grpInputFiles = New System.Windows.Forms.GroupBox()
        Me.lstFiles = New System.Windows.Forms.ListBox()
        Me.cmdFilesRemove = New System.Windows.Forms.Button()
        Me.cmdFilesAdd = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.txtInputData = New System.Windows.Forms.TextBox()
        Me.tabInputColumns = New System.Windows.Forms.TabPage()
        Me.spltColumns = New System.Windows.Forms.SplitContainer()
        Me.grpColIn = New System.Windows.Forms.GroupBox()
        Me.lstInput = New System.Windows.Forms.CheckedListBox()
        Me.cmdColInRemove = New System.Windows.Forms.Button()
        Me.cmdColInAdd = New System.Windows.Forms.Button()
        Me.cmdColInEdit = New System.Windows.Forms.Button()
        Me.grpColumnEdit = New System.Windows.Forms.GroupBox()
        Me.numScaler = New System.Windows.Forms.NumericUpDown()
        Me.lblScaler = New System.Windows.Forms.Label()
        Me.numWidth = New System.Windows.Forms.NumericUpDown()
        Me.lblWidth = New System.Windows.Forms.Label()
        Me.numFrom = New System.Windows.Forms.NumericUpDown()
        Me.lblFrom = New System.Windows.Forms.Label()
        Me.numColumn = New System.Windows.Forms.NumericUpDown()
        Me.lblColumn = New System.Windows.Forms.Label()
        Me.lblType = New System.Windows.Forms.Label()
        Me.cmbType = New System.Windows.Forms.ComboBox()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.lblName = New System.Windows.Forms.Label()
        Me.chkProcess = New System.Windows.Forms.CheckBox()
        Me.txtDataConvert = New System.Windows.Forms.TextBox()
        Me.tabCalculate = New System.Windows.Forms.TabPage()
        Me.cmdTransposedReport = New System.Windows.Forms.Button()
        Me.lstParts = New System.Windows.Forms.ListBox()
        Me.mnuMain = New System.Windows.Forms.MenuStrip()
        Me.tsmFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmNewProject = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmSaveBTP = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmSpeciesMapping = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmBTP = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmAbout = New System.Windows.Forms.ToolStripMenuItem()
        Me.timRefresh = New System.Windows.Forms.Timer(Me.components)
        Me.ToolStripContainer1.BottomToolStripPanel.SuspendLayout()
        Me.ToolStripContainer1.ContentPanel.SuspendLayout()
        Me.ToolStripContainer1.TopToolStripPanel.SuspendLayout()
        Me.ToolStripContainer1.SuspendLayout()
        Me.status.SuspendLayout()
        Me.tabs.SuspendLayout()
        Me.tabInputFiles.SuspendLayout()
        CType(Me.spltInputFiles, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.spltInputFiles.Panel1.SuspendLayout()
        Me.spltInputFiles.Panel2.SuspendLayout()
        Me.spltInputFiles.SuspendLayout()
        Me.grpNew.SuspendLayout()
        Me.grpTemplate.SuspendLayout()
        CType(Me.numHeader, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numStart, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpInputFiles.SuspendLayout()
        Me.tabInputColumns.SuspendLayout()
        CType(Me.spltColumns, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.spltColumns.Panel1.SuspendLayout()
        Me.spltColumns.Panel2.SuspendLayout()
        Me.spltColumns.SuspendLayout()
        Me.grpColIn.SuspendLayout()
        Me.grpColumnEdit.SuspendLayout()
        CType(Me.numScaler, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numWidth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numFrom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numColumn, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabCalculate.SuspendLayout()
        Me.mnuMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStripContainer1
        '
        '
        'ToolStripContainer1.BottomToolStripPanel
        '
        Me.ToolStripContainer1.BottomToolStripPanel.Controls.Add(Me.status)
        '
        'ToolStripContainer1.ContentPanel
        '
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.tabs)
        Me.ToolStripContainer1.ContentPanel.Size = New System.Drawing.Size(971, 636)
        Me.ToolStripContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ToolStripContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripContainer1.Name = "ToolStripContainer1"
        Me.ToolStripContainer1.Size = New System.Drawing.Size(971, 682)
        Me.ToolStripContainer1.TabIndex = 0
        Me.ToolStripContainer1.Text = "ToolStripContainer1"
        '
        'ToolStripContainer1.TopToolStripPanel
        '
        Me.ToolStripContainer1.TopToolStripPanel.Controls.Add(Me.mnuMain)
        '
        'status
        '
        Me.status.Dock = System.Windows.Forms.DockStyle.None
        Me.status.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripProgressBar1})
        Me.status.Location = New System.Drawing.Point(0, 0)
        Me.status.Name = "status"
        Me.status.Size = New System.Drawing.Size(971, 22)
        Me.status.TabIndex = 0
        '
        'ToolStripProgressBar1
        '
        Me.ToolStripProgressBar1.Name = "ToolStripProgressBar1"
        Me.ToolStripProgressBar1.Size = New System.Drawing.Size(100, 16)
        '
        'tabs
        '
        Me.tabs.Controls.Add(Me.tabInputFiles)
        Me.tabs.Controls.Add(Me.tabInputColumns)
        Me.tabs.Controls.Add(Me.tabCalculate)
        Me.tabs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabs.Location = New System.Drawing.Point(0, 0)
        Me.tabs.Name = "tabs"
        Me.tabs.Padding = New System.Drawing.Point(20, 6)
        Me.tabs.SelectedIndex = 0
        Me.tabs.Size = New System.Drawing.Size(971, 636)
        Me.tabs.TabIndex = 1
        '
        'tabInputFiles
        '
        Me.tabInputFiles.Controls.Add(Me.spltInputFiles)
        Me.tabInputFiles.Location = New System.Drawing.Point(4, 28)
        Me.tabInputFiles.Name = "tabInputFiles"
        Me.tabInputFiles.Padding = New System.Windows.Forms.Padding(3)
        Me.tabInputFiles.Size = New System.Drawing.Size(963, 604)
        Me.tabInputFiles.TabIndex = 0
        Me.tabInputFiles.Text = "Input Files"
        Me.tabInputFiles.UseVisualStyleBackColor = True
        '
        'spltInputFiles
        '
        Me.spltInputFiles.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spltInputFiles.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.spltInputFiles.Location = New System.Drawing.Point(3, 3)
        Me.spltInputFiles.Name = "spltInputFiles"
        '
        'spltInputFiles.Panel1
        '
        Me.spltInputFiles.Panel1.Controls.Add(Me.grpNew)
        Me.spltInputFiles.Panel1.Controls.Add(Me.grpTemplate)
        Me.spltInputFiles.Panel1.Controls.Add(Me.grpInputFiles)
        '
        'spltInputFiles.Panel2
        '
        Me.spltInputFiles.Panel2.Controls.Add(Me.txtInputData)
        Me.spltInputFiles.Size = New System.Drawing.Size(957, 598)
        Me.spltInputFiles.SplitterDistance = 250
        Me.spltInputFiles.TabIndex = 45
        '
        'grpNew
        '
        Me.grpNew.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpNew.Controls.Add(Me.lblBTP)
        Me.grpNew.Controls.Add(Me.cmdNew)
        Me.grpNew.ForeColor = System.Drawing.Color.Blue
        Me.grpNew.Location = New System.Drawing.Point(5, 3)
        Me.grpNew.Name = "grpNew"
        Me.grpNew.Size = New System.Drawing.Size(240, 104)
        Me.grpNew.TabIndex = 47
        Me.grpNew.TabStop = False
        Me.grpNew.Text = "Project Type"
        '
        'lblBTP
        '
        Me.lblBTP.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblBTP.Location = New System.Drawing.Point(7, 52)
        Me.lblBTP.Name = "lblBTP"
        Me.lblBTP.Size = New System.Drawing.Size(226, 49)
        Me.lblBTP.TabIndex = 1
        Me.lblBTP.Text = "BTP:"
        '
        'cmdNew
        '
        Me.cmdNew.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdNew.Location = New System.Drawing.Point(6, 19)
        Me.cmdNew.Name = "cmdNew"
        Me.cmdNew.Size = New System.Drawing.Size(228, 30)
        Me.cmdNew.TabIndex = 0
        Me.cmdNew.Text = "click here to start a new project"
        Me.cmdNew.UseVisualStyleBackColor = True
        '
        'grpTemplate
        '
        Me.grpTemplate.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpTemplate.Controls.Add(Me.cmdAuto)
        Me.grpTemplate.Controls.Add(Me.chkHeaderRow)
        Me.grpTemplate.Controls.Add(Me.numHeader)
        Me.grpTemplate.Controls.Add(Me.Label5)
        Me.grpTemplate.Controls.Add(Me.numStart)
        Me.grpTemplate.Controls.Add(Me.Label3)
        Me.grpTemplate.Controls.Add(Me.txtDelimOther)
        Me.grpTemplate.Controls.Add(Me.cmbDelim)
        Me.grpTemplate.ForeColor = System.Drawing.Color.Blue
        Me.grpTemplate.Location = New System.Drawing.Point(5, 359)
        Me.grpTemplate.Name = "grpTemplate"
        Me.grpTemplate.Size = New System.Drawing.Size(240, 157)
        Me.grpTemplate.TabIndex = 45
        Me.grpTemplate.TabStop = False
        Me.grpTemplate.Text = "File Settings"
        Me.grpTemplate.Visible = False
        '
        'cmdAuto
        '
        Me.cmdAuto.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAuto.Location = New System.Drawing.Point(7, 118)
        Me.cmdAuto.Name = "cmdAuto"
        Me.cmdAuto.Size = New System.Drawing.Size(146, 26)
        Me.cmdAuto.TabIndex = 36
        Me.cmdAuto.Text = "Find Columns"
        Me.cmdAuto.UseVisualStyleBackColor = True
        '
        'chkHeaderRow
        '
        Me.chkHeaderRow.AutoSize = True
        Me.chkHeaderRow.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkHeaderRow.Location = New System.Drawing.Point(12, 57)
        Me.chkHeaderRow.Checked = True
        Me.chkHeaderRow.Name = "chkHeaderRow"
        Me.chkHeaderRow.Size = New System.Drawing.Size(89, 17)
        Me.chkHeaderRow.TabIndex = 25
        Me.chkHeaderRow.Text = "Header Row:"
        Me.chkHeaderRow.UseVisualStyleBackColor = True
        '
        'numHeader
        '
        Me.numHeader.Location = New System.Drawing.Point(138, 56)
        Me.numHeader.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numHeader.Name = "numHeader"
        Me.numHeader.Size = New System.Drawing.Size(59, 20)
        Me.numHeader.TabIndex = 23
        Me.numHeader.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(9, 82)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(123, 13)
        Me.Label5.TabIndex = 22
        Me.Label5.Text = "Begin Processing at line:"
        '
        'numStart
        '
        Me.numStart.Location = New System.Drawing.Point(138, 80)
        Me.numStart.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numStart.Name = "numStart"
        Me.numStart.Size = New System.Drawing.Size(59, 20)
        Me.numStart.TabIndex = 21
        Me.numStart.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(6, 32)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(42, 13)
        Me.Label3.TabIndex = 20
        Me.Label3.Text = "Format:"
        '
        'txtDelimOther
        '
        Me.txtDelimOther.Location = New System.Drawing.Point(203, 30)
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
        Me.cmbDelim.Location = New System.Drawing.Point(51, 29)
        Me.cmbDelim.Name = "cmbDelim"
        Me.cmbDelim.Size = New System.Drawing.Size(146, 21)
        Me.cmbDelim.TabIndex = 18
        '
        'grpInputFiles
        '
        Me.grpInputFiles.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpInputFiles.Controls.Add(Me.lstFiles)
        Me.grpInputFiles.Controls.Add(Me.cmdFilesRemove)
        Me.grpInputFiles.Controls.Add(Me.cmdFilesAdd)
        Me.grpInputFiles.Controls.Add(Me.Button3)
        Me.grpInputFiles.ForeColor = System.Drawing.Color.Blue
        Me.grpInputFiles.Location = New System.Drawing.Point(5, 113)
        Me.grpInputFiles.Name = "grpInputFiles"
        Me.grpInputFiles.Size = New System.Drawing.Size(240, 242)
        Me.grpInputFiles.TabIndex = 46
        Me.grpInputFiles.TabStop = False
        Me.grpInputFiles.Text = "Files to Import"
        Me.grpInputFiles.Visible = False
        '
        'lstFiles
        '
        Me.lstFiles.FormattingEnabled = True
        Me.lstFiles.Location = New System.Drawing.Point(6, 21)
        Me.lstFiles.Name = "lstFiles"
        Me.lstFiles.Size = New System.Drawing.Size(200, 212)
        Me.lstFiles.TabIndex = 36
        '
        'cmdFilesRemove
        '
        Me.cmdFilesRemove.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdFilesRemove.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdFilesRemove.Image = CType(resources.GetObject("cmdFilesRemove.Image"), System.Drawing.Image)
        Me.cmdFilesRemove.Location = New System.Drawing.Point(209, 75)
        Me.cmdFilesRemove.Name = "cmdFilesRemove"
        Me.cmdFilesRemove.Size = New System.Drawing.Size(25, 24)
        Me.cmdFilesRemove.TabIndex = 35
        Me.cmdFilesRemove.UseVisualStyleBackColor = True
        '
        'cmdFilesAdd
        '
        Me.cmdFilesAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdFilesAdd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdFilesAdd.Image = CType(resources.GetObject("cmdFilesAdd.Image"), System.Drawing.Image)
        Me.cmdFilesAdd.Location = New System.Drawing.Point(209, 21)
        Me.cmdFilesAdd.Name = "cmdFilesAdd"
        Me.cmdFilesAdd.Size = New System.Drawing.Size(25, 24)
        Me.cmdFilesAdd.TabIndex = 33
        Me.cmdFilesAdd.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button3.Image = CType(resources.GetObject("Button3.Image"), System.Drawing.Image)
        Me.Button3.Location = New System.Drawing.Point(209, 48)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(25, 24)
        Me.Button3.TabIndex = 34
        Me.Button3.UseVisualStyleBackColor = True
        Me.Button3.Visible = False
        '
        'txtInputData
        '
        Me.txtInputData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtInputData.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInputData.Location = New System.Drawing.Point(0, 0)
        Me.txtInputData.Multiline = True
        Me.txtInputData.Name = "txtInputData"
        Me.txtInputData.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtInputData.Size = New System.Drawing.Size(703, 598)
        Me.txtInputData.TabIndex = 0
        Me.txtInputData.WordWrap = False
        '
        'tabInputColumns
        '
        Me.tabInputColumns.Controls.Add(Me.spltColumns)
        Me.tabInputColumns.Location = New System.Drawing.Point(4, 28)
        Me.tabInputColumns.Name = "tabInputColumns"
        Me.tabInputColumns.Padding = New System.Windows.Forms.Padding(3)
        Me.tabInputColumns.Size = New System.Drawing.Size(963, 604)
        Me.tabInputColumns.TabIndex = 2
        Me.tabInputColumns.Text = "Input Columns"
        Me.tabInputColumns.UseVisualStyleBackColor = True
        '
        'spltColumns
        '
        Me.spltColumns.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spltColumns.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.spltColumns.Location = New System.Drawing.Point(3, 3)
        Me.spltColumns.Name = "spltColumns"
        '
        'spltColumns.Panel1
        '
        Me.spltColumns.Panel1.Controls.Add(Me.grpColIn)
        Me.spltColumns.Panel1.Controls.Add(Me.grpColumnEdit)
        '
        'spltColumns.Panel2
        '
        Me.spltColumns.Panel2.Controls.Add(Me.txtDataConvert)
        Me.spltColumns.Size = New System.Drawing.Size(957, 598)
        Me.spltColumns.SplitterDistance = 286
        Me.spltColumns.TabIndex = 48
        '
        'grpColIn
        '
        Me.grpColIn.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpColIn.Controls.Add(Me.lstInput)
        Me.grpColIn.Controls.Add(Me.cmdColInRemove)
        Me.grpColIn.Controls.Add(Me.cmdColInAdd)
        Me.grpColIn.Controls.Add(Me.cmdColInEdit)
        Me.grpColIn.ForeColor = System.Drawing.Color.Blue
        Me.grpColIn.Location = New System.Drawing.Point(3, 3)
        Me.grpColIn.Name = "grpColIn"
        Me.grpColIn.Size = New System.Drawing.Size(280, 386)
        Me.grpColIn.TabIndex = 42
        Me.grpColIn.TabStop = False
        Me.grpColIn.Text = "Columns to Import"
        '
        'lstInput
        '
        Me.lstInput.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstInput.Location = New System.Drawing.Point(6, 21)
        Me.lstInput.Name = "lstInput"
        Me.lstInput.Size = New System.Drawing.Size(237, 334)
        Me.lstInput.TabIndex = 32
        '
        'cmdColInRemove
        '
        Me.cmdColInRemove.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdColInRemove.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdColInRemove.Image = CType(resources.GetObject("cmdColInRemove.Image"), System.Drawing.Image)
        Me.cmdColInRemove.Location = New System.Drawing.Point(249, 75)
        Me.cmdColInRemove.Name = "cmdColInRemove"
        Me.cmdColInRemove.Size = New System.Drawing.Size(25, 24)
        Me.cmdColInRemove.TabIndex = 35
        Me.cmdColInRemove.UseVisualStyleBackColor = True
        '
        'cmdColInAdd
        '
        Me.cmdColInAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdColInAdd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdColInAdd.Image = CType(resources.GetObject("cmdColInAdd.Image"), System.Drawing.Image)
        Me.cmdColInAdd.Location = New System.Drawing.Point(249, 21)
        Me.cmdColInAdd.Name = "cmdColInAdd"
        Me.cmdColInAdd.Size = New System.Drawing.Size(25, 24)
        Me.cmdColInAdd.TabIndex = 33
        Me.cmdColInAdd.UseVisualStyleBackColor = True
        '
        'cmdColInEdit
        '
        Me.cmdColInEdit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdColInEdit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdColInEdit.Image = CType(resources.GetObject("cmdColInEdit.Image"), System.Drawing.Image)
        Me.cmdColInEdit.Location = New System.Drawing.Point(249, 48)
        Me.cmdColInEdit.Name = "cmdColInEdit"
        Me.cmdColInEdit.Size = New System.Drawing.Size(25, 24)
        Me.cmdColInEdit.TabIndex = 34
        Me.cmdColInEdit.UseVisualStyleBackColor = True
        '
        'grpColumnEdit
        '
        Me.grpColumnEdit.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpColumnEdit.Controls.Add(Me.numScaler)
        Me.grpColumnEdit.Controls.Add(Me.lblScaler)
        Me.grpColumnEdit.Controls.Add(Me.numWidth)
        Me.grpColumnEdit.Controls.Add(Me.lblWidth)
        Me.grpColumnEdit.Controls.Add(Me.numFrom)
        Me.grpColumnEdit.Controls.Add(Me.lblFrom)
        Me.grpColumnEdit.Controls.Add(Me.numColumn)
        Me.grpColumnEdit.Controls.Add(Me.lblColumn)
        Me.grpColumnEdit.Controls.Add(Me.lblType)
        Me.grpColumnEdit.Controls.Add(Me.cmbType)
        Me.grpColumnEdit.Controls.Add(Me.txtName)
        Me.grpColumnEdit.Controls.Add(Me.lblName)
        Me.grpColumnEdit.Controls.Add(Me.chkProcess)
        Me.grpColumnEdit.ForeColor = System.Drawing.Color.Blue
        Me.grpColumnEdit.Location = New System.Drawing.Point(3, 395)
        Me.grpColumnEdit.Name = "grpColumnEdit"
        Me.grpColumnEdit.Size = New System.Drawing.Size(280, 200)
        Me.grpColumnEdit.TabIndex = 47
        Me.grpColumnEdit.TabStop = False
        Me.grpColumnEdit.Text = "Input Column"
        Me.grpColumnEdit.Visible = False
        '
        'numScaler
        '
        Me.numScaler.DecimalPlaces = 4
        Me.numScaler.ForeColor = System.Drawing.SystemColors.ControlText
        Me.numScaler.Increment = New Decimal(New Integer() {1, 0, 0, 262144})
        Me.numScaler.Location = New System.Drawing.Point(94, 169)
        Me.numScaler.Maximum = New Decimal(New Integer() {100000000, 0, 0, 262144})
        Me.numScaler.Name = "numScaler"
        Me.numScaler.Size = New System.Drawing.Size(66, 20)
        Me.numScaler.TabIndex = 27
        Me.numScaler.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lblScaler
        '
        Me.lblScaler.AutoSize = True
        Me.lblScaler.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblScaler.Location = New System.Drawing.Point(3, 171)
        Me.lblScaler.Name = "lblScaler"
        Me.lblScaler.Size = New System.Drawing.Size(40, 13)
        Me.lblScaler.TabIndex = 26
        Me.lblScaler.Text = "Scaler:"
        '
        'numWidth
        '
        Me.numWidth.ForeColor = System.Drawing.SystemColors.ControlText
        Me.numWidth.Location = New System.Drawing.Point(94, 143)
        Me.numWidth.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numWidth.Name = "numWidth"
        Me.numWidth.Size = New System.Drawing.Size(66, 20)
        Me.numWidth.TabIndex = 25
        Me.numWidth.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lblWidth
        '
        Me.lblWidth.AutoSize = True
        Me.lblWidth.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblWidth.Location = New System.Drawing.Point(47, 145)
        Me.lblWidth.Name = "lblWidth"
        Me.lblWidth.Size = New System.Drawing.Size(38, 13)
        Me.lblWidth.TabIndex = 24
        Me.lblWidth.Text = "Width:"
        '
        'numFrom
        '
        Me.numFrom.ForeColor = System.Drawing.SystemColors.ControlText
        Me.numFrom.Location = New System.Drawing.Point(94, 117)
        Me.numFrom.Maximum = New Decimal(New Integer() {1024, 0, 0, 0})
        Me.numFrom.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numFrom.Name = "numFrom"
        Me.numFrom.Size = New System.Drawing.Size(66, 20)
        Me.numFrom.TabIndex = 23
        Me.numFrom.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lblFrom
        '
        Me.lblFrom.AutoSize = True
        Me.lblFrom.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFrom.Location = New System.Drawing.Point(3, 119)
        Me.lblFrom.Name = "lblFrom"
        Me.lblFrom.Size = New System.Drawing.Size(82, 13)
        Me.lblFrom.TabIndex = 22
        Me.lblFrom.Text = "Character From:"
        '
        'numColumn
        '
        Me.numColumn.ForeColor = System.Drawing.SystemColors.ControlText
        Me.numColumn.Location = New System.Drawing.Point(94, 91)
        Me.numColumn.Maximum = New Decimal(New Integer() {256, 0, 0, 0})
        Me.numColumn.Name = "numColumn"
        Me.numColumn.Size = New System.Drawing.Size(66, 20)
        Me.numColumn.TabIndex = 21
        '
        'lblColumn
        '
        Me.lblColumn.AutoSize = True
        Me.lblColumn.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblColumn.Location = New System.Drawing.Point(3, 93)
        Me.lblColumn.Name = "lblColumn"
        Me.lblColumn.Size = New System.Drawing.Size(45, 13)
        Me.lblColumn.TabIndex = 20
        Me.lblColumn.Text = "Column:"
        '
        'lblType
        '
        Me.lblType.AutoSize = True
        Me.lblType.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblType.Location = New System.Drawing.Point(3, 41)
        Me.lblType.Name = "lblType"
        Me.lblType.Size = New System.Drawing.Size(34, 13)
        Me.lblType.TabIndex = 16
        Me.lblType.Text = "Type:"
        '
        'cmbType
        '
        Me.cmbType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbType.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmbType.FormattingEnabled = True
        Me.cmbType.Location = New System.Drawing.Point(94, 38)
        Me.cmbType.Name = "cmbType"
        Me.cmbType.Size = New System.Drawing.Size(127, 21)
        Me.cmbType.TabIndex = 17
        '
        'txtName
        '
        Me.txtName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.txtName.Location = New System.Drawing.Point(94, 65)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(127, 20)
        Me.txtName.TabIndex = 19
        '
        'lblName
        '
        Me.lblName.AutoSize = True
        Me.lblName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblName.Location = New System.Drawing.Point(3, 68)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(67, 13)
        Me.lblName.TabIndex = 18
        Me.lblName.Text = "Other Name:"
        '
        'chkProcess
        '
        Me.chkProcess.AutoSize = True
        Me.chkProcess.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkProcess.Location = New System.Drawing.Point(94, 15)
        Me.chkProcess.Name = "chkProcess"
        Me.chkProcess.Size = New System.Drawing.Size(102, 17)
        Me.chkProcess.TabIndex = 15
        Me.chkProcess.Text = "Process Column"
        Me.chkProcess.UseVisualStyleBackColor = True
        '
        'txtDataConvert
        '
        Me.txtDataConvert.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtDataConvert.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDataConvert.Location = New System.Drawing.Point(0, 0)
        Me.txtDataConvert.Multiline = True
        Me.txtDataConvert.Name = "txtDataConvert"
        Me.txtDataConvert.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtDataConvert.Size = New System.Drawing.Size(667, 598)
        Me.txtDataConvert.TabIndex = 1
        Me.txtDataConvert.WordWrap = False
        '
        'tabCalculate
        '
        Me.tabCalculate.Controls.Add(Me.cmdTransposedReport)
        Me.tabCalculate.Controls.Add(Me.lstParts)
        Me.tabCalculate.Location = New System.Drawing.Point(4, 28)
        Me.tabCalculate.Name = "tabCalculate"
        Me.tabCalculate.Padding = New System.Windows.Forms.Padding(3)
        Me.tabCalculate.Size = New System.Drawing.Size(963, 604)
        Me.tabCalculate.TabIndex = 1
        Me.tabCalculate.Text = "Calculate"
        Me.tabCalculate.UseVisualStyleBackColor = True
        '
        'cmdTransposedReport
        '
        Me.cmdTransposedReport.Location = New System.Drawing.Point(8, 6)
        Me.cmdTransposedReport.Name = "cmdTransposedReport"
        Me.cmdTransposedReport.Size = New System.Drawing.Size(227, 39)
        Me.cmdTransposedReport.TabIndex = 3
        Me.cmdTransposedReport.Text = "Transposed Report"
        Me.cmdTransposedReport.UseVisualStyleBackColor = True
        '
        'lstParts
        '
        Me.lstParts.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstParts.FormattingEnabled = True
        Me.lstParts.Location = New System.Drawing.Point(10, 51)
        Me.lstParts.Name = "lstParts"
        Me.lstParts.Size = New System.Drawing.Size(225, 537)
        Me.lstParts.TabIndex = 2
        '
        'mnuMain
        '
        Me.mnuMain.Dock = System.Windows.Forms.DockStyle.None
        Me.mnuMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmFile, Me.tsmEdit, Me.tsmHelp})
        Me.mnuMain.Location = New System.Drawing.Point(0, 0)
        Me.mnuMain.Name = "mnuMain"
        Me.mnuMain.Size = New System.Drawing.Size(971, 24)
        Me.mnuMain.TabIndex = 0
        Me.mnuMain.Text = "MenuStrip1"
        '
        'tsmFile
        '
        Me.tsmFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmNewProject, Me.tsmSaveBTP})
        Me.tsmFile.Name = "tsmFile"
        Me.tsmFile.Size = New System.Drawing.Size(37, 20)
        Me.tsmFile.Text = "File"
        '
        'tsmNewProject
        '
        Me.tsmNewProject.Name = "tsmNewProject"
        Me.tsmNewProject.Size = New System.Drawing.Size(169, 22)
        Me.tsmNewProject.Text = "New Project"
        '
        'tsmSaveBTP
        '
        Me.tsmSaveBTP.Name = "tsmSaveBTP"
        Me.tsmSaveBTP.Size = New System.Drawing.Size(169, 22)
        Me.tsmSaveBTP.Text = "Save BTP and DAT"
        '
        'tsmEdit
        '
        Me.tsmEdit.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmSpeciesMapping, Me.tsmBTP})
        Me.tsmEdit.Name = "tsmEdit"
        Me.tsmEdit.Size = New System.Drawing.Size(39, 20)
        Me.tsmEdit.Text = "Edit"
        '
        'tsmSpeciesMapping
        '
        Me.tsmSpeciesMapping.Name = "tsmSpeciesMapping"
        Me.tsmSpeciesMapping.Size = New System.Drawing.Size(164, 22)
        Me.tsmSpeciesMapping.Text = "Species Mapping"
        '
        'tsmBTP
        '
        Me.tsmBTP.Name = "tsmBTP"
        Me.tsmBTP.Size = New System.Drawing.Size(164, 22)
        Me.tsmBTP.Text = "BTP"
        '
        'tsmHelp
        '
        Me.tsmHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmAbout})
        Me.tsmHelp.Name = "tsmHelp"
        Me.tsmHelp.Size = New System.Drawing.Size(44, 20)
        Me.tsmHelp.Text = "Help"
        '
        'tsmAbout
        '
        Me.tsmAbout.Name = "tsmAbout"
        Me.tsmAbout.Size = New System.Drawing.Size(107, 22)
        Me.tsmAbout.Text = "About"
        '
        'timRefresh
        '
        Me.timRefresh.Interval = 1000
        '
        'frmTIPSY
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(971, 682)
        Me.Controls.Add(Me.ToolStripContainer1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.mnuMain
        Me.Name = "frmTIPSY"
        Me.Text = "BatchTIPSY"
        Me.ToolStripContainer1.BottomToolStripPanel.ResumeLayout(False)
        Me.ToolStripContainer1.BottomToolStripPanel.PerformLayout()
        Me.ToolStripContainer1.ContentPanel.ResumeLayout(False)
        Me.ToolStripContainer1.TopToolStripPanel.ResumeLayout(False)
        Me.ToolStripContainer1.TopToolStripPanel.PerformLayout()
        Me.ToolStripContainer1.ResumeLayout(False)
        Me.ToolStripContainer1.PerformLayout()
        Me.status.ResumeLayout(False)
        Me.status.PerformLayout()
        Me.tabs.ResumeLayout(False)
        Me.tabInputFiles.ResumeLayout(False)
        Me.spltInputFiles.Panel1.ResumeLayout(False)
        Me.spltInputFiles.Panel2.ResumeLayout(False)
        Me.spltInputFiles.Panel2.PerformLayout()
        CType(Me.spltInputFiles, System.ComponentModel.ISupportInitialize).EndInit()
        Me.spltInputFiles.ResumeLayout(False)
        Me.grpNew.ResumeLayout(False)
        Me.grpTemplate.ResumeLayout(False)
        Me.grpTemplate.PerformLayout()
        CType(Me.numHeader, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numStart, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpInputFiles.ResumeLayout(False)
        Me.tabInputColumns.ResumeLayout(False)
        Me.spltColumns.Panel1.ResumeLayout(False)
        Me.spltColumns.Panel2.ResumeLayout(False)
        Me.spltColumns.Panel2.PerformLayout()
        CType(Me.spltColumns, System.ComponentModel.ISupportInitialize).EndInit()
        Me.spltColumns.ResumeLayout(False)
        Me.grpColIn.ResumeLayout(False)
        Me.grpColumnEdit.ResumeLayout(False)
        Me.grpColumnEdit.PerformLayout()
        CType(Me.numScaler, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numWidth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numFrom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numColumn, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabCalculate.ResumeLayout(False)
        Me.mnuMain.ResumeLayout(False)
        Me.mnuMain.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolStripContainer1 As System.Windows.Forms.ToolStripContainer
    Friend WithEvents mnuMain As System.Windows.Forms.MenuStrip
    Friend WithEvents tsmFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents status As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripProgressBar1 As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents tsmSaveBTP As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmSpeciesMapping As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmAbout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmBTP As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents timRefresh As System.Windows.Forms.Timer
    Friend WithEvents lstParts As System.Windows.Forms.ListBox
    Friend WithEvents tabs As System.Windows.Forms.TabControl
    Friend WithEvents tabInputFiles As System.Windows.Forms.TabPage
    Friend WithEvents grpColumnEdit As System.Windows.Forms.GroupBox
    Friend WithEvents numScaler As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblScaler As System.Windows.Forms.Label
    Friend WithEvents numWidth As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblWidth As System.Windows.Forms.Label
    Friend WithEvents numFrom As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblFrom As System.Windows.Forms.Label
    Friend WithEvents numColumn As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblColumn As System.Windows.Forms.Label
    Friend WithEvents lblType As System.Windows.Forms.Label
    Friend WithEvents cmbType As System.Windows.Forms.ComboBox
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents chkProcess As System.Windows.Forms.CheckBox
    Friend WithEvents grpColIn As System.Windows.Forms.GroupBox
    Friend WithEvents lstInput As System.Windows.Forms.CheckedListBox
    Friend WithEvents cmdColInRemove As System.Windows.Forms.Button
    Friend WithEvents cmdColInAdd As System.Windows.Forms.Button
    Friend WithEvents cmdColInEdit As System.Windows.Forms.Button
    Friend WithEvents tabCalculate As System.Windows.Forms.TabPage
    Friend WithEvents tsmNewProject As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tabInputColumns As System.Windows.Forms.TabPage
    Friend WithEvents spltInputFiles As System.Windows.Forms.SplitContainer
    Friend WithEvents spltColumns As System.Windows.Forms.SplitContainer
    Friend WithEvents grpNew As System.Windows.Forms.GroupBox
    Friend WithEvents cmdNew As System.Windows.Forms.Button
    Friend WithEvents grpTemplate As System.Windows.Forms.GroupBox
    Friend WithEvents cmdAuto As System.Windows.Forms.Button
    Friend WithEvents chkHeaderRow As System.Windows.Forms.CheckBox
    Friend WithEvents numHeader As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents numStart As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtDelimOther As System.Windows.Forms.TextBox
    Friend WithEvents cmbDelim As System.Windows.Forms.ComboBox
    Friend WithEvents grpInputFiles As System.Windows.Forms.GroupBox
    Friend WithEvents lstFiles As System.Windows.Forms.ListBox
    Friend WithEvents cmdFilesRemove As System.Windows.Forms.Button
    Friend WithEvents cmdFilesAdd As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents txtInputData As System.Windows.Forms.TextBox
    Friend WithEvents txtDataConvert As System.Windows.Forms.TextBox
    Friend WithEvents lblBTP As System.Windows.Forms.Label
    Friend WithEvents cmdTransposedReport As System.Windows.Forms.Button

End Class
