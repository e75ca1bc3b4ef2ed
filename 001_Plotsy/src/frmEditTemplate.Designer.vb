Partial Class frmEditTemplate
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditTemplate))
        Me.tbsEditGraph = New System.Windows.Forms.TabControl()
        Me.tabGraph = New System.Windows.Forms.TabPage()
        Me.grpInfo = New System.Windows.Forms.GroupBox()
        Me.lblpath = New System.Windows.Forms.Label()
        Me.lblFileNamePath = New System.Windows.Forms.Label()
        Me.lblFilename = New System.Windows.Forms.Label()
        Me.lblFileNameCap = New System.Windows.Forms.Label()
        Me.txtGraphName = New System.Windows.Forms.TextBox()
        Me.lblSavedOn = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblGraphAppType = New System.Windows.Forms.Label()
        Me.lblGraphApp = New System.Windows.Forms.Label()
        Me.grpTitle = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblTitle4 = New System.Windows.Forms.Label()
        Me.lblTitle3 = New System.Windows.Forms.Label()
        Me.numTitleHeight = New System.Windows.Forms.NumericUpDown()
        Me.lblTitle2 = New System.Windows.Forms.Label()
        Me.cmbFontTitle = New System.Windows.Forms.ComboBox()
        Me.cmbColorTitle = New System.Windows.Forms.ComboBox()
        Me.txtGraphTitle = New System.Windows.Forms.TextBox()
        Me.lblTitle1 = New System.Windows.Forms.Label()
        Me.tabAxes = New System.Windows.Forms.TabPage()
        Me.butPromote2 = New System.Windows.Forms.Button()
        Me.butPromote1 = New System.Windows.Forms.Button()
        Me.lblAxesUnits = New System.Windows.Forms.Label()
        Me.lbUnits = New System.Windows.Forms.Label()
        Me.butAddYAxis = New System.Windows.Forms.Button()
        Me.lblAxes = New System.Windows.Forms.Label()
        Me.cmbAxes = New System.Windows.Forms.ComboBox()
        Me.grpAxisSize = New System.Windows.Forms.GroupBox()
        Me.numAxisSize = New System.Windows.Forms.NumericUpDown()
        Me.lblAxisSize = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.grpAxislabels = New System.Windows.Forms.GroupBox()
        Me.cmbFormat = New System.Windows.Forms.ComboBox()
        Me.cmbDivisor = New System.Windows.Forms.ComboBox()
        Me.lblDivisor = New System.Windows.Forms.Label()
        Me.lblScaleAuto = New System.Windows.Forms.Label()
        Me.cmbColorAS = New System.Windows.Forms.ComboBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.cmbFontAS = New System.Windows.Forms.ComboBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.numScaleStep = New System.Windows.Forms.NumericUpDown()
        Me.grpAxisGrid = New System.Windows.Forms.GroupBox()
        Me.cmbMinor = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.numTickSizeRight = New System.Windows.Forms.NumericUpDown()
        Me.chkGridOn = New System.Windows.Forms.CheckBox()
        Me.lblInches = New System.Windows.Forms.Label()
        Me.cmbLineStyleAG = New System.Windows.Forms.ComboBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.cmbColorAG = New System.Windows.Forms.ComboBox()
        Me.numTickSizeLeft = New System.Windows.Forms.NumericUpDown()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.grpAxisScale = New System.Windows.Forms.GroupBox()
        Me.chkLockScaleX = New System.Windows.Forms.CheckBox()
        Me.lblScaleMin = New System.Windows.Forms.Label()
        Me.chkMinMax = New System.Windows.Forms.CheckBox()
        Me.numScaleMin = New System.Windows.Forms.NumericUpDown()
        Me.numScaleMax = New System.Windows.Forms.NumericUpDown()
        Me.lblScaleMax = New System.Windows.Forms.Label()
        Me.grpAxisTitle = New System.Windows.Forms.GroupBox()
        Me.cmbColorAT = New System.Windows.Forms.ComboBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txtAxisTitle = New System.Windows.Forms.TextBox()
        Me.cmbFontAT = New System.Windows.Forms.ComboBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.tabSeries = New System.Windows.Forms.TabPage()
        Me.grpGraph = New System.Windows.Forms.GroupBox()
        Me.lblGraphType = New System.Windows.Forms.Label()
        Me.lstGraphTemplateType = New System.Windows.Forms.ComboBox()
        Me.lblxpos = New System.Windows.Forms.Label()
        Me.cmbXPos = New System.Windows.Forms.ComboBox()
        Me.grpSeriesTheme = New System.Windows.Forms.GroupBox()
        Me.lblFilter = New System.Windows.Forms.Label()
        Me.lbltheme = New System.Windows.Forms.Label()
        Me.cmbTheme = New System.Windows.Forms.ComboBox()
        Me.cmdDeleteTheme = New System.Windows.Forms.Button()
        Me.cmbYPos = New System.Windows.Forms.ComboBox()
        Me.txtThemeStr = New System.Windows.Forms.TextBox()
        Me.lblYColID = New System.Windows.Forms.Label()
        Me.lblSize = New System.Windows.Forms.Label()
        Me.numSymbolSize = New System.Windows.Forms.NumericUpDown()
        Me.cmbSymbol = New System.Windows.Forms.ComboBox()
        Me.lblType = New System.Windows.Forms.Label()
        Me.cmbSeriesType = New System.Windows.Forms.ComboBox()
        Me.lblLabel = New System.Windows.Forms.Label()
        Me.txtSeriesname = New System.Windows.Forms.TextBox()
        Me.lblYAxis = New System.Windows.Forms.Label()
        Me.cmbYAxis = New System.Windows.Forms.ComboBox()
        Me.lblSymbol = New System.Windows.Forms.Label()
        Me.cmbSeriesLineStyle = New System.Windows.Forms.ComboBox()
        Me.lblColor = New System.Windows.Forms.Label()
        Me.cmbSeriesColor = New System.Windows.Forms.ComboBox()
        Me.lblLineStyle = New System.Windows.Forms.Label()
        Me.grpYAxis = New System.Windows.Forms.GroupBox()
        Me.cmdThemeSelect = New System.Windows.Forms.Button()
        Me.cmdThemeAdd = New System.Windows.Forms.Button()
        Me.cmdSelectColumns = New System.Windows.Forms.Button()
        Me.lstSeries = New System.Windows.Forms.ListBox()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOk = New System.Windows.Forms.Button()
        Me.hlp = New System.Windows.Forms.HelpProvider()
        Me.tbsEditGraph.SuspendLayout()
        Me.tabGraph.SuspendLayout()
        Me.grpInfo.SuspendLayout()
        Me.grpTitle.SuspendLayout()
        CType(Me.numTitleHeight, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabAxes.SuspendLayout()
        Me.grpAxisSize.SuspendLayout()
        CType(Me.numAxisSize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpAxislabels.SuspendLayout()
        CType(Me.numScaleStep, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpAxisGrid.SuspendLayout()
        CType(Me.numTickSizeRight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numTickSizeLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpAxisScale.SuspendLayout()
        CType(Me.numScaleMin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numScaleMax, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpAxisTitle.SuspendLayout()
        Me.tabSeries.SuspendLayout()
        Me.grpGraph.SuspendLayout()
        Me.grpSeriesTheme.SuspendLayout()
        CType(Me.numSymbolSize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpYAxis.SuspendLayout()
        Me.SuspendLayout()
        '
        'tbsEditGraph
        '
        Me.tbsEditGraph.Controls.Add(Me.tabGraph)
        Me.tbsEditGraph.Controls.Add(Me.tabAxes)
        Me.tbsEditGraph.Controls.Add(Me.tabSeries)
        Me.tbsEditGraph.Location = New System.Drawing.Point(4, 2)
        Me.tbsEditGraph.Name = "tbsEditGraph"
        Me.tbsEditGraph.SelectedIndex = 0
        Me.tbsEditGraph.Size = New System.Drawing.Size(600, 423)
        Me.tbsEditGraph.TabIndex = 1
        Me.tbsEditGraph.Visible = False
        '
        'tabGraph
        '
        Me.tabGraph.AutoScroll = True
        Me.tabGraph.BackColor = System.Drawing.Color.Transparent
        Me.tabGraph.Controls.Add(Me.grpInfo)
        Me.tabGraph.Controls.Add(Me.grpTitle)
        Me.hlp.SetHelpKeyword(Me.tabGraph, "EditGraph\Graph.htm")
        Me.hlp.SetHelpNavigator(Me.tabGraph, System.Windows.Forms.HelpNavigator.Topic)
        Me.tabGraph.Location = New System.Drawing.Point(4, 22)
        Me.tabGraph.Name = "tabGraph"
        Me.tabGraph.Padding = New System.Windows.Forms.Padding(3)
        Me.hlp.SetShowHelp(Me.tabGraph, True)
        Me.tabGraph.Size = New System.Drawing.Size(592, 397)
        Me.tabGraph.TabIndex = 0
        Me.tabGraph.Text = "Graph"
        Me.tabGraph.UseVisualStyleBackColor = True
        '
        'grpInfo
        '
        Me.grpInfo.Controls.Add(Me.lblpath)
        Me.grpInfo.Controls.Add(Me.lblFileNamePath)
        Me.grpInfo.Controls.Add(Me.lblFilename)
        Me.grpInfo.Controls.Add(Me.lblFileNameCap)
        Me.grpInfo.Controls.Add(Me.txtGraphName)
        Me.grpInfo.Controls.Add(Me.lblSavedOn)
        Me.grpInfo.Controls.Add(Me.Label5)
        Me.grpInfo.Controls.Add(Me.Label3)
        Me.grpInfo.Controls.Add(Me.lblGraphAppType)
        Me.grpInfo.Controls.Add(Me.lblGraphApp)
        Me.hlp.SetHelpKeyword(Me.grpInfo, "EditGraph\Graph.htm")
        Me.hlp.SetHelpNavigator(Me.grpInfo, System.Windows.Forms.HelpNavigator.Topic)
        Me.grpInfo.Location = New System.Drawing.Point(3, 201)
        Me.grpInfo.Name = "grpInfo"
        Me.hlp.SetShowHelp(Me.grpInfo, True)
        Me.grpInfo.Size = New System.Drawing.Size(583, 147)
        Me.grpInfo.TabIndex = 1
        Me.grpInfo.TabStop = False
        Me.grpInfo.Text = "Graph Template Information"
        '
        'lblpath
        '
        Me.lblpath.AutoSize = True
        Me.lblpath.Location = New System.Drawing.Point(102, 120)
        Me.lblpath.Name = "lblpath"
        Me.lblpath.Size = New System.Drawing.Size(28, 13)
        Me.lblpath.TabIndex = 24
        Me.lblpath.Text = "path"
        '
        'lblFileNamePath
        '
        Me.lblFileNamePath.AutoSize = True
        Me.lblFileNamePath.Location = New System.Drawing.Point(7, 120)
        Me.lblFileNamePath.Name = "lblFileNamePath"
        Me.lblFileNamePath.Size = New System.Drawing.Size(29, 13)
        Me.lblFileNamePath.TabIndex = 23
        Me.lblFileNamePath.Text = "Path"
        '
        'lblFilename
        '
        Me.lblFilename.AutoSize = True
        Me.lblFilename.Location = New System.Drawing.Point(102, 97)
        Me.lblFilename.Name = "lblFilename"
        Me.lblFilename.Size = New System.Drawing.Size(60, 13)
        Me.lblFilename.TabIndex = 22
        Me.lblFilename.Text = "txtFilename"
        '
        'lblFileNameCap
        '
        Me.lblFileNameCap.AutoSize = True
        Me.lblFileNameCap.Location = New System.Drawing.Point(7, 97)
        Me.lblFileNameCap.Name = "lblFileNameCap"
        Me.lblFileNameCap.Size = New System.Drawing.Size(52, 13)
        Me.lblFileNameCap.TabIndex = 21
        Me.lblFileNameCap.Text = "Filename:"
        '
        'txtGraphName
        '
        Me.txtGraphName.Location = New System.Drawing.Point(105, 42)
        Me.txtGraphName.Name = "txtGraphName"
        Me.txtGraphName.Size = New System.Drawing.Size(472, 20)
        Me.txtGraphName.TabIndex = 20
        '
        'lblSavedOn
        '
        Me.lblSavedOn.AutoSize = True
        Me.lblSavedOn.Location = New System.Drawing.Point(102, 72)
        Me.lblSavedOn.Name = "lblSavedOn"
        Me.lblSavedOn.Size = New System.Drawing.Size(72, 13)
        Me.lblSavedOn.TabIndex = 19
        Me.lblSavedOn.Text = "Nov 11, 2009"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(7, 72)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(58, 13)
        Me.Label5.TabIndex = 13
        Me.Label5.Text = "Saved On:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 45)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(85, 13)
        Me.Label3.TabIndex = 11
        Me.Label3.Text = "Template Name:"
        '
        'lblGraphAppType
        '
        Me.lblGraphAppType.AutoSize = True
        Me.lblGraphAppType.Location = New System.Drawing.Point(102, 21)
        Me.lblGraphAppType.Name = "lblGraphAppType"
        Me.lblGraphAppType.Size = New System.Drawing.Size(40, 13)
        Me.lblGraphAppType.TabIndex = 10
        Me.lblGraphAppType.Text = "iTIPSY"
        '
        'lblGraphApp
        '
        Me.lblGraphApp.AutoSize = True
        Me.lblGraphApp.Location = New System.Drawing.Point(7, 21)
        Me.lblGraphApp.Name = "lblGraphApp"
        Me.lblGraphApp.Size = New System.Drawing.Size(89, 13)
        Me.lblGraphApp.TabIndex = 9
        Me.lblGraphApp.Text = "Application Type:"
        '
        'grpTitle
        '
        Me.grpTitle.Controls.Add(Me.Label1)
        Me.grpTitle.Controls.Add(Me.lblTitle4)
        Me.grpTitle.Controls.Add(Me.lblTitle3)
        Me.grpTitle.Controls.Add(Me.numTitleHeight)
        Me.grpTitle.Controls.Add(Me.lblTitle2)
        Me.grpTitle.Controls.Add(Me.cmbFontTitle)
        Me.grpTitle.Controls.Add(Me.cmbColorTitle)
        Me.grpTitle.Controls.Add(Me.txtGraphTitle)
        Me.grpTitle.Controls.Add(Me.lblTitle1)
        Me.hlp.SetHelpKeyword(Me.grpTitle, "EditGraph\Graph.htm")
        Me.hlp.SetHelpNavigator(Me.grpTitle, System.Windows.Forms.HelpNavigator.Topic)
        Me.grpTitle.Location = New System.Drawing.Point(3, 6)
        Me.grpTitle.Name = "grpTitle"
        Me.hlp.SetShowHelp(Me.grpTitle, True)
        Me.grpTitle.Size = New System.Drawing.Size(583, 189)
        Me.grpTitle.TabIndex = 0
        Me.grpTitle.TabStop = False
        Me.grpTitle.Text = "Title"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(124, 160)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(44, 13)
        Me.Label1.TabIndex = 43
        Me.Label1.Text = "(inches)"
        '
        'lblTitle4
        '
        Me.lblTitle4.AutoSize = True
        Me.lblTitle4.Location = New System.Drawing.Point(4, 160)
        Me.lblTitle4.Name = "lblTitle4"
        Me.lblTitle4.Size = New System.Drawing.Size(41, 13)
        Me.lblTitle4.TabIndex = 25
        Me.lblTitle4.Text = "Height:"
        '
        'lblTitle3
        '
        Me.lblTitle3.AutoSize = True
        Me.lblTitle3.Location = New System.Drawing.Point(4, 132)
        Me.lblTitle3.Name = "lblTitle3"
        Me.lblTitle3.Size = New System.Drawing.Size(31, 13)
        Me.lblTitle3.TabIndex = 21
        Me.lblTitle3.Text = "Font:"
        '
        'numTitleHeight
        '
        Me.numTitleHeight.DecimalPlaces = 3
        Me.hlp.SetHelpKeyword(Me.numTitleHeight, "EditGraph\Graph.htm")
        Me.hlp.SetHelpNavigator(Me.numTitleHeight, System.Windows.Forms.HelpNavigator.Topic)
        Me.numTitleHeight.Increment = New Decimal(New Integer() {5, 0, 0, 131072})
        Me.numTitleHeight.Location = New System.Drawing.Point(60, 158)
        Me.numTitleHeight.Maximum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.numTitleHeight.Name = "numTitleHeight"
        Me.hlp.SetShowHelp(Me.numTitleHeight, True)
        Me.numTitleHeight.Size = New System.Drawing.Size(58, 20)
        Me.numTitleHeight.TabIndex = 3
        Me.numTitleHeight.Value = New Decimal(New Integer() {5, 0, 0, 65536})
        '
        'lblTitle2
        '
        Me.lblTitle2.AutoSize = True
        Me.lblTitle2.Location = New System.Drawing.Point(4, 100)
        Me.lblTitle2.Name = "lblTitle2"
        Me.lblTitle2.Size = New System.Drawing.Size(40, 13)
        Me.lblTitle2.TabIndex = 20
        Me.lblTitle2.Text = "Colour:"
        '
        'cmbFontTitle
        '
        Me.cmbFontTitle.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbFontTitle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFontTitle.FormattingEnabled = True
        Me.hlp.SetHelpKeyword(Me.cmbFontTitle, "EditGraph\Graph.htm")
        Me.hlp.SetHelpNavigator(Me.cmbFontTitle, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmbFontTitle.ItemHeight = 24
        Me.cmbFontTitle.Location = New System.Drawing.Point(60, 122)
        Me.cmbFontTitle.Name = "cmbFontTitle"
        Me.hlp.SetShowHelp(Me.cmbFontTitle, True)
        Me.cmbFontTitle.Size = New System.Drawing.Size(221, 30)
        Me.cmbFontTitle.TabIndex = 2
        '
        'cmbColorTitle
        '
        Me.cmbColorTitle.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbColorTitle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbColorTitle.FormattingEnabled = True
        Me.hlp.SetHelpKeyword(Me.cmbColorTitle, "EditGraph\Graph.htm")
        Me.hlp.SetHelpNavigator(Me.cmbColorTitle, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmbColorTitle.ItemHeight = 13
        Me.cmbColorTitle.Location = New System.Drawing.Point(60, 97)
        Me.cmbColorTitle.Name = "cmbColorTitle"
        Me.hlp.SetShowHelp(Me.cmbColorTitle, True)
        Me.cmbColorTitle.Size = New System.Drawing.Size(221, 19)
        Me.cmbColorTitle.TabIndex = 1
        Me.cmbColorTitle.Tag = "color"
        '
        'txtGraphTitle
        '
        Me.txtGraphTitle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.hlp.SetHelpKeyword(Me.txtGraphTitle, "EditGraph\Graph.htm")
        Me.hlp.SetHelpNavigator(Me.txtGraphTitle, System.Windows.Forms.HelpNavigator.Topic)
        Me.txtGraphTitle.Location = New System.Drawing.Point(60, 16)
        Me.txtGraphTitle.Multiline = True
        Me.txtGraphTitle.Name = "txtGraphTitle"
        Me.txtGraphTitle.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.hlp.SetShowHelp(Me.txtGraphTitle, True)
        Me.txtGraphTitle.Size = New System.Drawing.Size(518, 75)
        Me.txtGraphTitle.TabIndex = 0
        '
        'lblTitle1
        '
        Me.lblTitle1.AutoSize = True
        Me.lblTitle1.Location = New System.Drawing.Point(4, 20)
        Me.lblTitle1.Name = "lblTitle1"
        Me.lblTitle1.Size = New System.Drawing.Size(31, 13)
        Me.lblTitle1.TabIndex = 16
        Me.lblTitle1.Text = "Text:"
        '
        'tabAxes
        '
        Me.tabAxes.AutoScroll = True
        Me.tabAxes.Controls.Add(Me.butPromote2)
        Me.tabAxes.Controls.Add(Me.butPromote1)
        Me.tabAxes.Controls.Add(Me.lblAxesUnits)
        Me.tabAxes.Controls.Add(Me.lbUnits)
        Me.tabAxes.Controls.Add(Me.butAddYAxis)
        Me.tabAxes.Controls.Add(Me.lblAxes)
        Me.tabAxes.Controls.Add(Me.cmbAxes)
        Me.tabAxes.Controls.Add(Me.grpAxisSize)
        Me.tabAxes.Controls.Add(Me.grpAxislabels)
        Me.tabAxes.Controls.Add(Me.grpAxisGrid)
        Me.tabAxes.Controls.Add(Me.grpAxisScale)
        Me.tabAxes.Controls.Add(Me.grpAxisTitle)
        Me.hlp.SetHelpKeyword(Me.tabAxes, "EditGraph\Axes.htm")
        Me.hlp.SetHelpNavigator(Me.tabAxes, System.Windows.Forms.HelpNavigator.Topic)
        Me.tabAxes.Location = New System.Drawing.Point(4, 22)
        Me.tabAxes.Name = "tabAxes"
        Me.tabAxes.Padding = New System.Windows.Forms.Padding(3)
        Me.hlp.SetShowHelp(Me.tabAxes, True)
        Me.tabAxes.Size = New System.Drawing.Size(592, 397)
        Me.tabAxes.TabIndex = 8
        Me.tabAxes.Text = "Axes"
        Me.tabAxes.UseVisualStyleBackColor = True
        '
        'butPromote2
        '
        Me.hlp.SetHelpKeyword(Me.butPromote2, "EditGraph\Axes.htm")
        Me.hlp.SetHelpNavigator(Me.butPromote2, System.Windows.Forms.HelpNavigator.Topic)
        Me.butPromote2.Location = New System.Drawing.Point(425, 341)
        Me.butPromote2.Name = "butPromote2"
        Me.hlp.SetShowHelp(Me.butPromote2, True)
        Me.butPromote2.Size = New System.Drawing.Size(109, 25)
        Me.butPromote2.TabIndex = 8
        Me.butPromote2.Tag = "2"
        Me.butPromote2.Text = "Promote to Y2"
        Me.butPromote2.UseVisualStyleBackColor = True
        '
        'butPromote1
        '
        Me.hlp.SetHelpKeyword(Me.butPromote1, "EditGraph\Axes.htm")
        Me.hlp.SetHelpNavigator(Me.butPromote1, System.Windows.Forms.HelpNavigator.Topic)
        Me.butPromote1.Location = New System.Drawing.Point(310, 341)
        Me.butPromote1.Name = "butPromote1"
        Me.hlp.SetShowHelp(Me.butPromote1, True)
        Me.butPromote1.Size = New System.Drawing.Size(109, 25)
        Me.butPromote1.TabIndex = 7
        Me.butPromote1.Tag = "1"
        Me.butPromote1.Text = "Promote to Y1"
        Me.butPromote1.UseVisualStyleBackColor = True
        '
        'lblAxesUnits
        '
        Me.lblAxesUnits.AutoSize = True
        Me.lblAxesUnits.Location = New System.Drawing.Point(385, 319)
        Me.lblAxesUnits.Name = "lblAxesUnits"
        Me.lblAxesUnits.Size = New System.Drawing.Size(34, 13)
        Me.lblAxesUnits.TabIndex = 58
        Me.lblAxesUnits.Text = "Units:"
        '
        'lbUnits
        '
        Me.lbUnits.AutoSize = True
        Me.lbUnits.Location = New System.Drawing.Point(331, 319)
        Me.lbUnits.Name = "lbUnits"
        Me.lbUnits.Size = New System.Drawing.Size(34, 13)
        Me.lbUnits.TabIndex = 57
        Me.lbUnits.Text = "Units:"
        '
        'butAddYAxis
        '
        Me.hlp.SetHelpKeyword(Me.butAddYAxis, "EditGraph\Axes.htm")
        Me.hlp.SetHelpNavigator(Me.butAddYAxis, System.Windows.Forms.HelpNavigator.Topic)
        Me.butAddYAxis.Location = New System.Drawing.Point(291, 14)
        Me.butAddYAxis.Name = "butAddYAxis"
        Me.hlp.SetShowHelp(Me.butAddYAxis, True)
        Me.butAddYAxis.Size = New System.Drawing.Size(88, 25)
        Me.butAddYAxis.TabIndex = 1
        Me.butAddYAxis.Text = "Add Y Axis"
        Me.butAddYAxis.UseVisualStyleBackColor = True
        '
        'lblAxes
        '
        Me.lblAxes.AutoSize = True
        Me.lblAxes.Location = New System.Drawing.Point(7, 20)
        Me.lblAxes.Name = "lblAxes"
        Me.lblAxes.Size = New System.Drawing.Size(29, 13)
        Me.lblAxes.TabIndex = 54
        Me.lblAxes.Text = "Axis:"
        '
        'cmbAxes
        '
        Me.cmbAxes.AutoCompleteCustomSource.AddRange(New String() {"X-Axis", "Y-Axis", "Y2-Axis (Secondary)"})
        Me.cmbAxes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAxes.FormattingEnabled = True
        Me.hlp.SetHelpKeyword(Me.cmbAxes, "EditGraph\Axes.htm")
        Me.hlp.SetHelpNavigator(Me.cmbAxes, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmbAxes.Location = New System.Drawing.Point(64, 17)
        Me.cmbAxes.Name = "cmbAxes"
        Me.hlp.SetShowHelp(Me.cmbAxes, True)
        Me.cmbAxes.Size = New System.Drawing.Size(221, 21)
        Me.cmbAxes.TabIndex = 0
        '
        'grpAxisSize
        '
        Me.grpAxisSize.Controls.Add(Me.numAxisSize)
        Me.grpAxisSize.Controls.Add(Me.lblAxisSize)
        Me.grpAxisSize.Controls.Add(Me.Label30)
        Me.hlp.SetHelpKeyword(Me.grpAxisSize, "EditGraph\Axes.htm")
        Me.hlp.SetHelpNavigator(Me.grpAxisSize, System.Windows.Forms.HelpNavigator.Topic)
        Me.grpAxisSize.Location = New System.Drawing.Point(4, 53)
        Me.grpAxisSize.Name = "grpAxisSize"
        Me.hlp.SetShowHelp(Me.grpAxisSize, True)
        Me.grpAxisSize.Size = New System.Drawing.Size(286, 43)
        Me.grpAxisSize.TabIndex = 2
        Me.grpAxisSize.TabStop = False
        Me.grpAxisSize.Text = "Size"
        '
        'numAxisSize
        '
        Me.numAxisSize.DecimalPlaces = 3
        Me.hlp.SetHelpKeyword(Me.numAxisSize, "EditGraph\Axes.htm")
        Me.hlp.SetHelpNavigator(Me.numAxisSize, System.Windows.Forms.HelpNavigator.Topic)
        Me.numAxisSize.Increment = New Decimal(New Integer() {5, 0, 0, 131072})
        Me.numAxisSize.Location = New System.Drawing.Point(60, 16)
        Me.numAxisSize.Maximum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.numAxisSize.Name = "numAxisSize"
        Me.hlp.SetShowHelp(Me.numAxisSize, True)
        Me.numAxisSize.Size = New System.Drawing.Size(58, 20)
        Me.numAxisSize.TabIndex = 0
        Me.numAxisSize.Value = New Decimal(New Integer() {5, 0, 0, 65536})
        '
        'lblAxisSize
        '
        Me.lblAxisSize.AutoSize = True
        Me.lblAxisSize.Location = New System.Drawing.Point(3, 18)
        Me.lblAxisSize.Name = "lblAxisSize"
        Me.lblAxisSize.Size = New System.Drawing.Size(38, 13)
        Me.lblAxisSize.TabIndex = 24
        Me.lblAxisSize.Text = "Width:"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(124, 18)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(44, 13)
        Me.Label30.TabIndex = 41
        Me.Label30.Text = "(inches)"
        '
        'grpAxislabels
        '
        Me.grpAxislabels.Controls.Add(Me.cmbFormat)
        Me.grpAxislabels.Controls.Add(Me.cmbDivisor)
        Me.grpAxislabels.Controls.Add(Me.lblDivisor)
        Me.grpAxislabels.Controls.Add(Me.lblScaleAuto)
        Me.grpAxislabels.Controls.Add(Me.cmbColorAS)
        Me.grpAxislabels.Controls.Add(Me.Label31)
        Me.grpAxislabels.Controls.Add(Me.Label23)
        Me.grpAxislabels.Controls.Add(Me.cmbFontAS)
        Me.grpAxislabels.Controls.Add(Me.Label32)
        Me.grpAxislabels.Controls.Add(Me.Label33)
        Me.grpAxislabels.Controls.Add(Me.numScaleStep)
        Me.hlp.SetHelpKeyword(Me.grpAxislabels, "EditGraph\Axes.htm")
        Me.hlp.SetHelpNavigator(Me.grpAxislabels, System.Windows.Forms.HelpNavigator.Topic)
        Me.grpAxislabels.Location = New System.Drawing.Point(4, 208)
        Me.grpAxislabels.Name = "grpAxislabels"
        Me.hlp.SetShowHelp(Me.grpAxislabels, True)
        Me.grpAxislabels.Size = New System.Drawing.Size(286, 158)
        Me.grpAxislabels.TabIndex = 4
        Me.grpAxislabels.TabStop = False
        Me.grpAxislabels.Text = "Scale Labels"
        '
        'cmbFormat
        '
        Me.cmbFormat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFormat.FormattingEnabled = True
        Me.cmbFormat.Items.AddRange(New Object() {"Automatic", "#,##0", "0", "0.0", "0.00", "0.000", "0.0000", "0.00000", "0.000000", "$#,##0", "$#,##0.00"})
        Me.cmbFormat.Location = New System.Drawing.Point(60, 15)
        Me.cmbFormat.Name = "cmbFormat"
        Me.cmbFormat.Size = New System.Drawing.Size(220, 21)
        Me.cmbFormat.TabIndex = 0
        '
        'cmbDivisor
        '
        Me.cmbDivisor.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbDivisor.AutoCompleteCustomSource.AddRange(New String() {"X-Axis", "Y-Axis", "Y2-Axis (Secondary)"})
        Me.cmbDivisor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.hlp.SetHelpKeyword(Me.cmbDivisor, "EditGraph\Axes.htm")
        Me.hlp.SetHelpNavigator(Me.cmbDivisor, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmbDivisor.Items.AddRange(New Object() {"Automatic", "1 ", "10", "100", "1,000", "10,000", "100,000", "1,000,000", "10,000,000", "100,000,000", "0.00001", "0.0001", "0.001", "0.01", "0.1"})
        Me.cmbDivisor.Location = New System.Drawing.Point(60, 129)
        Me.cmbDivisor.Name = "cmbDivisor"
        Me.hlp.SetShowHelp(Me.cmbDivisor, True)
        Me.cmbDivisor.Size = New System.Drawing.Size(221, 21)
        Me.cmbDivisor.TabIndex = 4
        '
        'lblDivisor
        '
        Me.lblDivisor.AutoSize = True
        Me.lblDivisor.Location = New System.Drawing.Point(3, 133)
        Me.lblDivisor.Name = "lblDivisor"
        Me.lblDivisor.Size = New System.Drawing.Size(42, 13)
        Me.lblDivisor.TabIndex = 29
        Me.lblDivisor.Text = "Divisor:"
        '
        'lblScaleAuto
        '
        Me.lblScaleAuto.AutoSize = True
        Me.lblScaleAuto.Location = New System.Drawing.Point(136, 106)
        Me.lblScaleAuto.Name = "lblScaleAuto"
        Me.lblScaleAuto.Size = New System.Drawing.Size(78, 13)
        Me.lblScaleAuto.TabIndex = 28
        Me.lblScaleAuto.Text = "(0 = Automatic)"
        '
        'cmbColorAS
        '
        Me.cmbColorAS.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbColorAS.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbColorAS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbColorAS.FormattingEnabled = True
        Me.hlp.SetHelpKeyword(Me.cmbColorAS, "EditGraph\Axes.htm")
        Me.hlp.SetHelpNavigator(Me.cmbColorAS, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmbColorAS.ItemHeight = 13
        Me.cmbColorAS.Location = New System.Drawing.Point(60, 42)
        Me.cmbColorAS.Name = "cmbColorAS"
        Me.hlp.SetShowHelp(Me.cmbColorAS, True)
        Me.cmbColorAS.Size = New System.Drawing.Size(221, 19)
        Me.cmbColorAS.TabIndex = 1
        Me.cmbColorAS.Tag = "color"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(3, 19)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(42, 13)
        Me.Label31.TabIndex = 17
        Me.Label31.Text = "Format:"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(3, 107)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(57, 13)
        Me.Label23.TabIndex = 27
        Me.Label23.Text = "Increment:"
        '
        'cmbFontAS
        '
        Me.cmbFontAS.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbFontAS.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbFontAS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFontAS.FormattingEnabled = True
        Me.hlp.SetHelpKeyword(Me.cmbFontAS, "EditGraph\Axes.htm")
        Me.hlp.SetHelpNavigator(Me.cmbFontAS, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmbFontAS.ItemHeight = 24
        Me.cmbFontAS.Location = New System.Drawing.Point(60, 68)
        Me.cmbFontAS.Name = "cmbFontAS"
        Me.hlp.SetShowHelp(Me.cmbFontAS, True)
        Me.cmbFontAS.Size = New System.Drawing.Size(221, 30)
        Me.cmbFontAS.TabIndex = 2
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(3, 45)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(40, 13)
        Me.Label32.TabIndex = 21
        Me.Label32.Text = "Colour:"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(3, 71)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(31, 13)
        Me.Label33.TabIndex = 22
        Me.Label33.Text = "Font:"
        '
        'numScaleStep
        '
        Me.hlp.SetHelpKeyword(Me.numScaleStep, "EditGraph\Axes.htm")
        Me.hlp.SetHelpNavigator(Me.numScaleStep, System.Windows.Forms.HelpNavigator.Topic)
        Me.numScaleStep.Location = New System.Drawing.Point(60, 104)
        Me.numScaleStep.Name = "numScaleStep"
        Me.hlp.SetShowHelp(Me.numScaleStep, True)
        Me.numScaleStep.Size = New System.Drawing.Size(70, 20)
        Me.numScaleStep.TabIndex = 3
        '
        'grpAxisGrid
        '
        Me.grpAxisGrid.Controls.Add(Me.cmbMinor)
        Me.grpAxisGrid.Controls.Add(Me.Label8)
        Me.grpAxisGrid.Controls.Add(Me.numTickSizeRight)
        Me.grpAxisGrid.Controls.Add(Me.chkGridOn)
        Me.grpAxisGrid.Controls.Add(Me.lblInches)
        Me.grpAxisGrid.Controls.Add(Me.cmbLineStyleAG)
        Me.grpAxisGrid.Controls.Add(Me.Label27)
        Me.grpAxisGrid.Controls.Add(Me.Label25)
        Me.grpAxisGrid.Controls.Add(Me.cmbColorAG)
        Me.grpAxisGrid.Controls.Add(Me.numTickSizeLeft)
        Me.grpAxisGrid.Controls.Add(Me.Label28)
        Me.hlp.SetHelpKeyword(Me.grpAxisGrid, "EditGraph\Axes.htm")
        Me.hlp.SetHelpNavigator(Me.grpAxisGrid, System.Windows.Forms.HelpNavigator.Topic)
        Me.grpAxisGrid.Location = New System.Drawing.Point(300, 53)
        Me.grpAxisGrid.Name = "grpAxisGrid"
        Me.hlp.SetShowHelp(Me.grpAxisGrid, True)
        Me.grpAxisGrid.Size = New System.Drawing.Size(286, 137)
        Me.grpAxisGrid.TabIndex = 5
        Me.grpAxisGrid.TabStop = False
        Me.grpAxisGrid.Text = "Grid Lines"
        '
        'cmbMinor
        '
        Me.cmbMinor.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbMinor.AutoCompleteCustomSource.AddRange(New String() {"X-Axis", "Y-Axis", "Y2-Axis (Secondary)"})
        Me.cmbMinor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.hlp.SetHelpKeyword(Me.cmbMinor, "EditGraph\Axes.htm")
        Me.hlp.SetHelpNavigator(Me.cmbMinor, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmbMinor.Items.AddRange(New Object() {"0 - None", "2 - Halves", "5 - Fifths", "10 - Tenths"})
        Me.cmbMinor.Location = New System.Drawing.Point(60, 113)
        Me.cmbMinor.Name = "cmbMinor"
        Me.hlp.SetShowHelp(Me.cmbMinor, True)
        Me.cmbMinor.Size = New System.Drawing.Size(182, 21)
        Me.cmbMinor.TabIndex = 5
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(6, 116)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(36, 13)
        Me.Label8.TabIndex = 47
        Me.Label8.Text = "Minor:"
        '
        'numTickSizeRight
        '
        Me.numTickSizeRight.DecimalPlaces = 3
        Me.hlp.SetHelpKeyword(Me.numTickSizeRight, "EditGraph\Axes.htm")
        Me.hlp.SetHelpNavigator(Me.numTickSizeRight, System.Windows.Forms.HelpNavigator.Topic)
        Me.numTickSizeRight.Increment = New Decimal(New Integer() {5, 0, 0, 131072})
        Me.numTickSizeRight.Location = New System.Drawing.Point(116, 87)
        Me.numTickSizeRight.Maximum = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.numTickSizeRight.Name = "numTickSizeRight"
        Me.hlp.SetShowHelp(Me.numTickSizeRight, True)
        Me.numTickSizeRight.Size = New System.Drawing.Size(50, 20)
        Me.numTickSizeRight.TabIndex = 4
        Me.numTickSizeRight.Value = New Decimal(New Integer() {50, 0, 0, 196608})
        '
        'chkGridOn
        '
        Me.chkGridOn.AutoSize = True
        Me.hlp.SetHelpKeyword(Me.chkGridOn, "EditGraph\Axes.htm")
        Me.hlp.SetHelpNavigator(Me.chkGridOn, System.Windows.Forms.HelpNavigator.Topic)
        Me.chkGridOn.Location = New System.Drawing.Point(6, 15)
        Me.chkGridOn.Name = "chkGridOn"
        Me.hlp.SetShowHelp(Me.chkGridOn, True)
        Me.chkGridOn.Size = New System.Drawing.Size(73, 17)
        Me.chkGridOn.TabIndex = 0
        Me.chkGridOn.Text = "Grid Lines"
        Me.chkGridOn.UseVisualStyleBackColor = True
        '
        'lblInches
        '
        Me.lblInches.AutoSize = True
        Me.lblInches.Location = New System.Drawing.Point(172, 89)
        Me.lblInches.Name = "lblInches"
        Me.lblInches.Size = New System.Drawing.Size(44, 13)
        Me.lblInches.TabIndex = 40
        Me.lblInches.Text = "(inches)"
        '
        'cmbLineStyleAG
        '
        Me.cmbLineStyleAG.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbLineStyleAG.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbLineStyleAG.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLineStyleAG.FormattingEnabled = True
        Me.hlp.SetHelpKeyword(Me.cmbLineStyleAG, "EditGraph\Axes.htm")
        Me.hlp.SetHelpNavigator(Me.cmbLineStyleAG, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmbLineStyleAG.ItemHeight = 13
        Me.cmbLineStyleAG.Location = New System.Drawing.Point(60, 61)
        Me.cmbLineStyleAG.Name = "cmbLineStyleAG"
        Me.hlp.SetShowHelp(Me.cmbLineStyleAG, True)
        Me.cmbLineStyleAG.Size = New System.Drawing.Size(221, 19)
        Me.cmbLineStyleAG.TabIndex = 2
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(2, 38)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(40, 13)
        Me.Label27.TabIndex = 41
        Me.Label27.Text = "Colour:"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(3, 89)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(54, 13)
        Me.Label25.TabIndex = 37
        Me.Label25.Text = "Tick Size:"
        '
        'cmbColorAG
        '
        Me.cmbColorAG.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbColorAG.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbColorAG.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbColorAG.FormattingEnabled = True
        Me.hlp.SetHelpKeyword(Me.cmbColorAG, "EditGraph\Axes.htm")
        Me.hlp.SetHelpNavigator(Me.cmbColorAG, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmbColorAG.ItemHeight = 13
        Me.cmbColorAG.Location = New System.Drawing.Point(60, 35)
        Me.cmbColorAG.Name = "cmbColorAG"
        Me.hlp.SetShowHelp(Me.cmbColorAG, True)
        Me.cmbColorAG.Size = New System.Drawing.Size(221, 19)
        Me.cmbColorAG.TabIndex = 1
        Me.cmbColorAG.Tag = "color"
        '
        'numTickSizeLeft
        '
        Me.numTickSizeLeft.DecimalPlaces = 3
        Me.hlp.SetHelpKeyword(Me.numTickSizeLeft, "EditGraph\Axes.htm")
        Me.hlp.SetHelpNavigator(Me.numTickSizeLeft, System.Windows.Forms.HelpNavigator.Topic)
        Me.numTickSizeLeft.Increment = New Decimal(New Integer() {5, 0, 0, 131072})
        Me.numTickSizeLeft.Location = New System.Drawing.Point(60, 87)
        Me.numTickSizeLeft.Maximum = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.numTickSizeLeft.Name = "numTickSizeLeft"
        Me.hlp.SetShowHelp(Me.numTickSizeLeft, True)
        Me.numTickSizeLeft.Size = New System.Drawing.Size(50, 20)
        Me.numTickSizeLeft.TabIndex = 3
        Me.numTickSizeLeft.Value = New Decimal(New Integer() {50, 0, 0, 196608})
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(2, 64)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(56, 13)
        Me.Label28.TabIndex = 43
        Me.Label28.Text = "Line Style:"
        '
        'grpAxisScale
        '
        Me.grpAxisScale.Controls.Add(Me.chkLockScaleX)
        Me.grpAxisScale.Controls.Add(Me.lblScaleMin)
        Me.grpAxisScale.Controls.Add(Me.chkMinMax)
        Me.grpAxisScale.Controls.Add(Me.numScaleMin)
        Me.grpAxisScale.Controls.Add(Me.numScaleMax)
        Me.grpAxisScale.Controls.Add(Me.lblScaleMax)
        Me.hlp.SetHelpKeyword(Me.grpAxisScale, "EditGraph\Axes.htm")
        Me.hlp.SetHelpNavigator(Me.grpAxisScale, System.Windows.Forms.HelpNavigator.Topic)
        Me.grpAxisScale.Location = New System.Drawing.Point(300, 197)
        Me.grpAxisScale.Name = "grpAxisScale"
        Me.hlp.SetShowHelp(Me.grpAxisScale, True)
        Me.grpAxisScale.Size = New System.Drawing.Size(286, 109)
        Me.grpAxisScale.TabIndex = 6
        Me.grpAxisScale.TabStop = False
        Me.grpAxisScale.Text = "Scale Limits"
        '
        'chkLockScaleX
        '
        Me.chkLockScaleX.AutoSize = True
        Me.hlp.SetHelpKeyword(Me.chkLockScaleX, "EditGraph\Axes.htm")
        Me.hlp.SetHelpNavigator(Me.chkLockScaleX, System.Windows.Forms.HelpNavigator.Topic)
        Me.chkLockScaleX.Location = New System.Drawing.Point(7, 87)
        Me.chkLockScaleX.Name = "chkLockScaleX"
        Me.hlp.SetShowHelp(Me.chkLockScaleX, True)
        Me.chkLockScaleX.Size = New System.Drawing.Size(131, 17)
        Me.chkLockScaleX.TabIndex = 3
        Me.chkLockScaleX.Text = "Lock scale with X axis"
        Me.chkLockScaleX.UseVisualStyleBackColor = True
        '
        'lblScaleMin
        '
        Me.lblScaleMin.AutoSize = True
        Me.lblScaleMin.Enabled = False
        Me.lblScaleMin.Location = New System.Drawing.Point(44, 41)
        Me.lblScaleMin.Name = "lblScaleMin"
        Me.lblScaleMin.Size = New System.Drawing.Size(51, 13)
        Me.lblScaleMin.TabIndex = 25
        Me.lblScaleMin.Text = "Minimum:"
        '
        'chkMinMax
        '
        Me.chkMinMax.AutoSize = True
        Me.hlp.SetHelpKeyword(Me.chkMinMax, "EditGraph\Axes.htm")
        Me.hlp.SetHelpNavigator(Me.chkMinMax, System.Windows.Forms.HelpNavigator.Topic)
        Me.chkMinMax.Location = New System.Drawing.Point(7, 19)
        Me.chkMinMax.Name = "chkMinMax"
        Me.hlp.SetShowHelp(Me.chkMinMax, True)
        Me.chkMinMax.Size = New System.Drawing.Size(96, 17)
        Me.chkMinMax.TabIndex = 0
        Me.chkMinMax.Text = "Override Scale"
        Me.chkMinMax.UseVisualStyleBackColor = True
        '
        'numScaleMin
        '
        Me.numScaleMin.DecimalPlaces = 2
        Me.numScaleMin.Enabled = False
        Me.hlp.SetHelpKeyword(Me.numScaleMin, "EditGraph\Axes.htm")
        Me.hlp.SetHelpNavigator(Me.numScaleMin, System.Windows.Forms.HelpNavigator.Topic)
        Me.numScaleMin.Location = New System.Drawing.Point(104, 39)
        Me.numScaleMin.Maximum = New Decimal(New Integer() {9999999, 0, 0, 0})
        Me.numScaleMin.Minimum = New Decimal(New Integer() {9999999, 0, 0, -2147483648})
        Me.numScaleMin.Name = "numScaleMin"
        Me.hlp.SetShowHelp(Me.numScaleMin, True)
        Me.numScaleMin.Size = New System.Drawing.Size(70, 20)
        Me.numScaleMin.TabIndex = 1
        '
        'numScaleMax
        '
        Me.numScaleMax.DecimalPlaces = 2
        Me.numScaleMax.Enabled = False
        Me.hlp.SetHelpKeyword(Me.numScaleMax, "EditGraph\Axes.htm")
        Me.hlp.SetHelpNavigator(Me.numScaleMax, System.Windows.Forms.HelpNavigator.Topic)
        Me.numScaleMax.Location = New System.Drawing.Point(104, 61)
        Me.numScaleMax.Maximum = New Decimal(New Integer() {9999999, 0, 0, 0})
        Me.numScaleMax.Minimum = New Decimal(New Integer() {9999999, 0, 0, -2147483648})
        Me.numScaleMax.Name = "numScaleMax"
        Me.hlp.SetShowHelp(Me.numScaleMax, True)
        Me.numScaleMax.Size = New System.Drawing.Size(70, 20)
        Me.numScaleMax.TabIndex = 2
        '
        'lblScaleMax
        '
        Me.lblScaleMax.AutoSize = True
        Me.lblScaleMax.Enabled = False
        Me.lblScaleMax.Location = New System.Drawing.Point(44, 63)
        Me.lblScaleMax.Name = "lblScaleMax"
        Me.lblScaleMax.Size = New System.Drawing.Size(54, 13)
        Me.lblScaleMax.TabIndex = 26
        Me.lblScaleMax.Text = "Maximum:"
        '
        'grpAxisTitle
        '
        Me.grpAxisTitle.Controls.Add(Me.cmbColorAT)
        Me.grpAxisTitle.Controls.Add(Me.Label20)
        Me.grpAxisTitle.Controls.Add(Me.txtAxisTitle)
        Me.grpAxisTitle.Controls.Add(Me.cmbFontAT)
        Me.grpAxisTitle.Controls.Add(Me.Label19)
        Me.grpAxisTitle.Controls.Add(Me.Label18)
        Me.hlp.SetHelpKeyword(Me.grpAxisTitle, "EditGraph\Axes.htm")
        Me.hlp.SetHelpNavigator(Me.grpAxisTitle, System.Windows.Forms.HelpNavigator.Topic)
        Me.grpAxisTitle.Location = New System.Drawing.Point(4, 101)
        Me.grpAxisTitle.Name = "grpAxisTitle"
        Me.hlp.SetShowHelp(Me.grpAxisTitle, True)
        Me.grpAxisTitle.Size = New System.Drawing.Size(286, 102)
        Me.grpAxisTitle.TabIndex = 3
        Me.grpAxisTitle.TabStop = False
        Me.grpAxisTitle.Text = "Axis Title"
        '
        'cmbColorAT
        '
        Me.cmbColorAT.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbColorAT.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbColorAT.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbColorAT.FormattingEnabled = True
        Me.hlp.SetHelpKeyword(Me.cmbColorAT, "EditGraph\Axes.htm")
        Me.hlp.SetHelpNavigator(Me.cmbColorAT, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmbColorAT.ItemHeight = 13
        Me.cmbColorAT.Location = New System.Drawing.Point(60, 40)
        Me.cmbColorAT.Name = "cmbColorAT"
        Me.hlp.SetShowHelp(Me.cmbColorAT, True)
        Me.cmbColorAT.Size = New System.Drawing.Size(221, 19)
        Me.cmbColorAT.TabIndex = 1
        Me.cmbColorAT.Tag = "color"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(3, 17)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(31, 13)
        Me.Label20.TabIndex = 17
        Me.Label20.Text = "Text:"
        '
        'txtAxisTitle
        '
        Me.txtAxisTitle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.hlp.SetHelpKeyword(Me.txtAxisTitle, "EditGraph\Axes.htm")
        Me.hlp.SetHelpNavigator(Me.txtAxisTitle, System.Windows.Forms.HelpNavigator.Topic)
        Me.txtAxisTitle.Location = New System.Drawing.Point(60, 14)
        Me.txtAxisTitle.Name = "txtAxisTitle"
        Me.txtAxisTitle.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.hlp.SetShowHelp(Me.txtAxisTitle, True)
        Me.txtAxisTitle.Size = New System.Drawing.Size(221, 20)
        Me.txtAxisTitle.TabIndex = 0
        '
        'cmbFontAT
        '
        Me.cmbFontAT.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbFontAT.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbFontAT.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFontAT.FormattingEnabled = True
        Me.hlp.SetHelpKeyword(Me.cmbFontAT, "EditGraph\Axes.htm")
        Me.hlp.SetHelpNavigator(Me.cmbFontAT, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmbFontAT.ItemHeight = 24
        Me.cmbFontAT.Location = New System.Drawing.Point(60, 66)
        Me.cmbFontAT.Name = "cmbFontAT"
        Me.hlp.SetShowHelp(Me.cmbFontAT, True)
        Me.cmbFontAT.Size = New System.Drawing.Size(221, 30)
        Me.cmbFontAT.TabIndex = 2
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(3, 43)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(40, 13)
        Me.Label19.TabIndex = 21
        Me.Label19.Text = "Colour:"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(3, 69)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(31, 13)
        Me.Label18.TabIndex = 22
        Me.Label18.Text = "Font:"
        '
        'tabSeries
        '
        Me.tabSeries.AutoScroll = True
        Me.tabSeries.Controls.Add(Me.grpGraph)
        Me.tabSeries.Controls.Add(Me.grpSeriesTheme)
        Me.tabSeries.Controls.Add(Me.grpYAxis)
        Me.hlp.SetHelpKeyword(Me.tabSeries, "EditGraph\Series.htm")
        Me.hlp.SetHelpNavigator(Me.tabSeries, System.Windows.Forms.HelpNavigator.Topic)
        Me.tabSeries.Location = New System.Drawing.Point(4, 22)
        Me.tabSeries.Name = "tabSeries"
        Me.hlp.SetShowHelp(Me.tabSeries, True)
        Me.tabSeries.Size = New System.Drawing.Size(592, 397)
        Me.tabSeries.TabIndex = 4
        Me.tabSeries.Text = "Series"
        Me.tabSeries.UseVisualStyleBackColor = True
        '
        'grpGraph
        '
        Me.grpGraph.Controls.Add(Me.lblGraphType)
        Me.grpGraph.Controls.Add(Me.lstGraphTemplateType)
        Me.grpGraph.Controls.Add(Me.lblxpos)
        Me.grpGraph.Controls.Add(Me.cmbXPos)
        Me.hlp.SetHelpKeyword(Me.grpGraph, "EditGraph\Series.htm")
        Me.hlp.SetHelpNavigator(Me.grpGraph, System.Windows.Forms.HelpNavigator.Topic)
        Me.grpGraph.Location = New System.Drawing.Point(3, 5)
        Me.grpGraph.Name = "grpGraph"
        Me.hlp.SetShowHelp(Me.grpGraph, True)
        Me.grpGraph.Size = New System.Drawing.Size(347, 76)
        Me.grpGraph.TabIndex = 0
        Me.grpGraph.TabStop = False
        Me.grpGraph.Text = "Graph Settings:"
        '
        'lblGraphType
        '
        Me.lblGraphType.AutoSize = True
        Me.lblGraphType.Location = New System.Drawing.Point(3, 23)
        Me.lblGraphType.Name = "lblGraphType"
        Me.lblGraphType.Size = New System.Drawing.Size(34, 13)
        Me.lblGraphType.TabIndex = 55
        Me.lblGraphType.Text = "Type:"
        '
        'lstGraphTemplateType
        '
        Me.lstGraphTemplateType.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstGraphTemplateType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.lstGraphTemplateType.FormattingEnabled = True
        Me.hlp.SetHelpKeyword(Me.lstGraphTemplateType, "EditGraph\Series.htm")
        Me.hlp.SetHelpNavigator(Me.lstGraphTemplateType, System.Windows.Forms.HelpNavigator.Topic)
        Me.lstGraphTemplateType.Location = New System.Drawing.Point(66, 19)
        Me.lstGraphTemplateType.Name = "lstGraphTemplateType"
        Me.hlp.SetShowHelp(Me.lstGraphTemplateType, True)
        Me.lstGraphTemplateType.Size = New System.Drawing.Size(275, 21)
        Me.lstGraphTemplateType.TabIndex = 0
        '
        'lblxpos
        '
        Me.lblxpos.AutoSize = True
        Me.lblxpos.Location = New System.Drawing.Point(4, 49)
        Me.lblxpos.Name = "lblxpos"
        Me.lblxpos.Size = New System.Drawing.Size(46, 13)
        Me.lblxpos.TabIndex = 24
        Me.lblxpos.Text = "X Label:"
        '
        'cmbXPos
        '
        Me.cmbXPos.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbXPos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbXPos.FormattingEnabled = True
        Me.hlp.SetHelpKeyword(Me.cmbXPos, "EditGraph\Series.htm")
        Me.hlp.SetHelpNavigator(Me.cmbXPos, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmbXPos.Location = New System.Drawing.Point(66, 46)
        Me.cmbXPos.Name = "cmbXPos"
        Me.hlp.SetShowHelp(Me.cmbXPos, True)
        Me.cmbXPos.Size = New System.Drawing.Size(275, 21)
        Me.cmbXPos.TabIndex = 1
        '
        'grpSeriesTheme
        '
        Me.grpSeriesTheme.Controls.Add(Me.lblFilter)
        Me.grpSeriesTheme.Controls.Add(Me.lbltheme)
        Me.grpSeriesTheme.Controls.Add(Me.cmbTheme)
        Me.grpSeriesTheme.Controls.Add(Me.cmdDeleteTheme)
        Me.grpSeriesTheme.Controls.Add(Me.cmbYPos)
        Me.grpSeriesTheme.Controls.Add(Me.txtThemeStr)
        Me.grpSeriesTheme.Controls.Add(Me.lblYColID)
        Me.grpSeriesTheme.Controls.Add(Me.lblSize)
        Me.grpSeriesTheme.Controls.Add(Me.numSymbolSize)
        Me.grpSeriesTheme.Controls.Add(Me.cmbSymbol)
        Me.grpSeriesTheme.Controls.Add(Me.lblType)
        Me.grpSeriesTheme.Controls.Add(Me.cmbSeriesType)
        Me.grpSeriesTheme.Controls.Add(Me.lblLabel)
        Me.grpSeriesTheme.Controls.Add(Me.txtSeriesname)
        Me.grpSeriesTheme.Controls.Add(Me.lblYAxis)
        Me.grpSeriesTheme.Controls.Add(Me.cmbYAxis)
        Me.grpSeriesTheme.Controls.Add(Me.lblSymbol)
        Me.grpSeriesTheme.Controls.Add(Me.cmbSeriesLineStyle)
        Me.grpSeriesTheme.Controls.Add(Me.lblColor)
        Me.grpSeriesTheme.Controls.Add(Me.cmbSeriesColor)
        Me.grpSeriesTheme.Controls.Add(Me.lblLineStyle)
        Me.hlp.SetHelpKeyword(Me.grpSeriesTheme, "EditGraph\Series.htm")
        Me.hlp.SetHelpNavigator(Me.grpSeriesTheme, System.Windows.Forms.HelpNavigator.Topic)
        Me.grpSeriesTheme.Location = New System.Drawing.Point(356, 67)
        Me.grpSeriesTheme.Name = "grpSeriesTheme"
        Me.hlp.SetShowHelp(Me.grpSeriesTheme, True)
        Me.grpSeriesTheme.Size = New System.Drawing.Size(230, 324)
        Me.grpSeriesTheme.TabIndex = 0
        Me.grpSeriesTheme.TabStop = False
        Me.grpSeriesTheme.Text = "Series / Theme  Properties"
        Me.grpSeriesTheme.Visible = False
        '
        'lblFilter
        '
        Me.lblFilter.AutoSize = True
        Me.lblFilter.Location = New System.Drawing.Point(4, 127)
        Me.lblFilter.Name = "lblFilter"
        Me.lblFilter.Size = New System.Drawing.Size(32, 13)
        Me.lblFilter.TabIndex = 60
        Me.lblFilter.Text = "Filter:"
        '
        'lbltheme
        '
        Me.lbltheme.AutoSize = True
        Me.lbltheme.Location = New System.Drawing.Point(4, 100)
        Me.lbltheme.Name = "lbltheme"
        Me.lbltheme.Size = New System.Drawing.Size(46, 13)
        Me.lbltheme.TabIndex = 59
        Me.lbltheme.Text = "Filter by:"
        '
        'cmbTheme
        '
        Me.cmbTheme.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbTheme.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTheme.FormattingEnabled = True
        Me.hlp.SetHelpKeyword(Me.cmbTheme, "EditGraph\Series.htm")
        Me.hlp.SetHelpNavigator(Me.cmbTheme, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmbTheme.Location = New System.Drawing.Point(61, 97)
        Me.cmbTheme.Name = "cmbTheme"
        Me.hlp.SetShowHelp(Me.cmbTheme, True)
        Me.cmbTheme.Size = New System.Drawing.Size(163, 21)
        Me.cmbTheme.TabIndex = 3
        '
        'cmdDeleteTheme
        '
        Me.cmdDeleteTheme.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.hlp.SetHelpKeyword(Me.cmdDeleteTheme, "EditGraph\Series.htm")
        Me.hlp.SetHelpNavigator(Me.cmdDeleteTheme, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmdDeleteTheme.Location = New System.Drawing.Point(61, 291)
        Me.cmdDeleteTheme.Name = "cmdDeleteTheme"
        Me.hlp.SetShowHelp(Me.cmdDeleteTheme, True)
        Me.cmdDeleteTheme.Size = New System.Drawing.Size(108, 27)
        Me.cmdDeleteTheme.TabIndex = 8
        Me.cmdDeleteTheme.Text = "Delete Theme"
        Me.cmdDeleteTheme.UseVisualStyleBackColor = True
        '
        'cmbYPos
        '
        Me.cmbYPos.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbYPos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbYPos.FormattingEnabled = True
        Me.hlp.SetHelpKeyword(Me.cmbYPos, "EditGraph\Series.htm")
        Me.hlp.SetHelpNavigator(Me.cmbYPos, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmbYPos.Location = New System.Drawing.Point(61, 70)
        Me.cmbYPos.Name = "cmbYPos"
        Me.hlp.SetShowHelp(Me.cmbYPos, True)
        Me.cmbYPos.Size = New System.Drawing.Size(163, 21)
        Me.cmbYPos.TabIndex = 2
        '
        'txtThemeStr
        '
        Me.txtThemeStr.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.hlp.SetHelpKeyword(Me.txtThemeStr, "EditGraph\Series.htm")
        Me.hlp.SetHelpNavigator(Me.txtThemeStr, System.Windows.Forms.HelpNavigator.Topic)
        Me.txtThemeStr.Location = New System.Drawing.Point(61, 124)
        Me.txtThemeStr.Name = "txtThemeStr"
        Me.txtThemeStr.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.hlp.SetShowHelp(Me.txtThemeStr, True)
        Me.txtThemeStr.Size = New System.Drawing.Size(163, 20)
        Me.txtThemeStr.TabIndex = 1
        '
        'lblYColID
        '
        Me.lblYColID.AutoSize = True
        Me.lblYColID.Location = New System.Drawing.Point(4, 73)
        Me.lblYColID.Name = "lblYColID"
        Me.lblYColID.Size = New System.Drawing.Size(57, 13)
        Me.lblYColID.TabIndex = 57
        Me.lblYColID.Text = "Y Position:"
        '
        'lblSize
        '
        Me.lblSize.AutoSize = True
        Me.lblSize.Location = New System.Drawing.Point(4, 261)
        Me.lblSize.Name = "lblSize"
        Me.lblSize.Size = New System.Drawing.Size(30, 13)
        Me.lblSize.TabIndex = 59
        Me.lblSize.Text = "Size:"
        '
        'numSymbolSize
        '
        Me.hlp.SetHelpKeyword(Me.numSymbolSize, "EditGraph\Series.htm")
        Me.hlp.SetHelpNavigator(Me.numSymbolSize, System.Windows.Forms.HelpNavigator.Topic)
        Me.numSymbolSize.Location = New System.Drawing.Point(61, 259)
        Me.numSymbolSize.Name = "numSymbolSize"
        Me.hlp.SetShowHelp(Me.numSymbolSize, True)
        Me.numSymbolSize.Size = New System.Drawing.Size(59, 20)
        Me.numSymbolSize.TabIndex = 7
        Me.numSymbolSize.Value = New Decimal(New Integer() {20, 0, 0, 0})
        '
        'cmbSymbol
        '
        Me.cmbSymbol.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbSymbol.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbSymbol.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSymbol.FormattingEnabled = True
        Me.hlp.SetHelpKeyword(Me.cmbSymbol, "EditGraph\Series.htm")
        Me.hlp.SetHelpNavigator(Me.cmbSymbol, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmbSymbol.ItemHeight = 20
        Me.cmbSymbol.Location = New System.Drawing.Point(61, 227)
        Me.cmbSymbol.Name = "cmbSymbol"
        Me.hlp.SetShowHelp(Me.cmbSymbol, True)
        Me.cmbSymbol.Size = New System.Drawing.Size(163, 26)
        Me.cmbSymbol.TabIndex = 6
        '
        'lblType
        '
        Me.lblType.AutoSize = True
        Me.lblType.Location = New System.Drawing.Point(4, 153)
        Me.lblType.Name = "lblType"
        Me.lblType.Size = New System.Drawing.Size(34, 13)
        Me.lblType.TabIndex = 56
        Me.lblType.Text = "Type:"
        '
        'cmbSeriesType
        '
        Me.cmbSeriesType.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbSeriesType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSeriesType.FormattingEnabled = True
        Me.hlp.SetHelpKeyword(Me.cmbSeriesType, "EditGraph\Series.htm")
        Me.hlp.SetHelpNavigator(Me.cmbSeriesType, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmbSeriesType.Location = New System.Drawing.Point(61, 150)
        Me.cmbSeriesType.Name = "cmbSeriesType"
        Me.hlp.SetShowHelp(Me.cmbSeriesType, True)
        Me.cmbSeriesType.Size = New System.Drawing.Size(163, 21)
        Me.cmbSeriesType.TabIndex = 3
        '
        'lblLabel
        '
        Me.lblLabel.AutoSize = True
        Me.lblLabel.Location = New System.Drawing.Point(4, 20)
        Me.lblLabel.Name = "lblLabel"
        Me.lblLabel.Size = New System.Drawing.Size(36, 13)
        Me.lblLabel.TabIndex = 53
        Me.lblLabel.Text = "Label:"
        '
        'txtSeriesname
        '
        Me.txtSeriesname.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.hlp.SetHelpKeyword(Me.txtSeriesname, "EditGraph\Series.htm")
        Me.hlp.SetHelpNavigator(Me.txtSeriesname, System.Windows.Forms.HelpNavigator.Topic)
        Me.txtSeriesname.Location = New System.Drawing.Point(61, 17)
        Me.txtSeriesname.Name = "txtSeriesname"
        Me.txtSeriesname.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.hlp.SetShowHelp(Me.txtSeriesname, True)
        Me.txtSeriesname.Size = New System.Drawing.Size(163, 20)
        Me.txtSeriesname.TabIndex = 0
        '
        'lblYAxis
        '
        Me.lblYAxis.AutoSize = True
        Me.lblYAxis.Location = New System.Drawing.Point(4, 46)
        Me.lblYAxis.Name = "lblYAxis"
        Me.lblYAxis.Size = New System.Drawing.Size(39, 13)
        Me.lblYAxis.TabIndex = 52
        Me.lblYAxis.Text = "Y Axis:"
        '
        'cmbYAxis
        '
        Me.cmbYAxis.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbYAxis.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbYAxis.FormattingEnabled = True
        Me.hlp.SetHelpKeyword(Me.cmbYAxis, "EditGraph\Series.htm")
        Me.hlp.SetHelpNavigator(Me.cmbYAxis, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmbYAxis.ItemHeight = 13
        Me.cmbYAxis.Location = New System.Drawing.Point(61, 43)
        Me.cmbYAxis.Name = "cmbYAxis"
        Me.hlp.SetShowHelp(Me.cmbYAxis, True)
        Me.cmbYAxis.Size = New System.Drawing.Size(163, 21)
        Me.cmbYAxis.TabIndex = 2
        Me.cmbYAxis.Tag = "color"
        '
        'lblSymbol
        '
        Me.lblSymbol.AutoSize = True
        Me.lblSymbol.Location = New System.Drawing.Point(4, 230)
        Me.lblSymbol.Name = "lblSymbol"
        Me.lblSymbol.Size = New System.Drawing.Size(44, 13)
        Me.lblSymbol.TabIndex = 48
        Me.lblSymbol.Text = "Symbol:"
        '
        'cmbSeriesLineStyle
        '
        Me.cmbSeriesLineStyle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbSeriesLineStyle.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbSeriesLineStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSeriesLineStyle.FormattingEnabled = True
        Me.hlp.SetHelpKeyword(Me.cmbSeriesLineStyle, "EditGraph\Series.htm")
        Me.hlp.SetHelpNavigator(Me.cmbSeriesLineStyle, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmbSeriesLineStyle.ItemHeight = 13
        Me.cmbSeriesLineStyle.Location = New System.Drawing.Point(61, 202)
        Me.cmbSeriesLineStyle.Name = "cmbSeriesLineStyle"
        Me.hlp.SetShowHelp(Me.cmbSeriesLineStyle, True)
        Me.cmbSeriesLineStyle.Size = New System.Drawing.Size(163, 19)
        Me.cmbSeriesLineStyle.TabIndex = 5
        '
        'lblColor
        '
        Me.lblColor.AutoSize = True
        Me.lblColor.Location = New System.Drawing.Point(4, 180)
        Me.lblColor.Name = "lblColor"
        Me.lblColor.Size = New System.Drawing.Size(40, 13)
        Me.lblColor.TabIndex = 41
        Me.lblColor.Text = "Colour:"
        '
        'cmbSeriesColor
        '
        Me.cmbSeriesColor.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbSeriesColor.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbSeriesColor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSeriesColor.FormattingEnabled = True
        Me.hlp.SetHelpKeyword(Me.cmbSeriesColor, "EditGraph\Series.htm")
        Me.hlp.SetHelpNavigator(Me.cmbSeriesColor, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmbSeriesColor.ItemHeight = 13
        Me.cmbSeriesColor.Location = New System.Drawing.Point(61, 177)
        Me.cmbSeriesColor.Name = "cmbSeriesColor"
        Me.hlp.SetShowHelp(Me.cmbSeriesColor, True)
        Me.cmbSeriesColor.Size = New System.Drawing.Size(163, 19)
        Me.cmbSeriesColor.TabIndex = 4
        Me.cmbSeriesColor.Tag = "color"
        '
        'lblLineStyle
        '
        Me.lblLineStyle.AutoSize = True
        Me.lblLineStyle.Location = New System.Drawing.Point(4, 205)
        Me.lblLineStyle.Name = "lblLineStyle"
        Me.lblLineStyle.Size = New System.Drawing.Size(56, 13)
        Me.lblLineStyle.TabIndex = 43
        Me.lblLineStyle.Text = "Line Style:"
        '
        'grpYAxis
        '
        Me.grpYAxis.Controls.Add(Me.cmdThemeSelect)
        Me.grpYAxis.Controls.Add(Me.cmdThemeAdd)
        Me.grpYAxis.Controls.Add(Me.cmdSelectColumns)
        Me.grpYAxis.Controls.Add(Me.lstSeries)
        Me.hlp.SetHelpKeyword(Me.grpYAxis, "EditGraph\Series.htm")
        Me.hlp.SetHelpNavigator(Me.grpYAxis, System.Windows.Forms.HelpNavigator.Topic)
        Me.grpYAxis.Location = New System.Drawing.Point(3, 87)
        Me.grpYAxis.Name = "grpYAxis"
        Me.hlp.SetShowHelp(Me.grpYAxis, True)
        Me.grpYAxis.Size = New System.Drawing.Size(347, 304)
        Me.grpYAxis.TabIndex = 2
        Me.grpYAxis.TabStop = False
        Me.grpYAxis.Text = "Series / Theme:"
        '
        'cmdThemeSelect
        '
        Me.cmdThemeSelect.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdThemeSelect.Enabled = False
        Me.hlp.SetHelpKeyword(Me.cmdThemeSelect, "EditGraph\Series.htm")
        Me.hlp.SetHelpNavigator(Me.cmdThemeSelect, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmdThemeSelect.Image = CType(resources.GetObject("cmdThemeSelect.Image"), System.Drawing.Image)
        Me.cmdThemeSelect.Location = New System.Drawing.Point(124, 271)
        Me.cmdThemeSelect.Name = "cmdThemeSelect"
        Me.hlp.SetShowHelp(Me.cmdThemeSelect, True)
        Me.cmdThemeSelect.Size = New System.Drawing.Size(111, 27)
        Me.cmdThemeSelect.TabIndex = 3
        Me.cmdThemeSelect.Text = "Select Theme"
        Me.cmdThemeSelect.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdThemeSelect.UseVisualStyleBackColor = True
        '
        'cmdThemeAdd
        '
        Me.cmdThemeAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdThemeAdd.Enabled = False
        Me.hlp.SetHelpKeyword(Me.cmdThemeAdd, "EditGraph\Series.htm")
        Me.hlp.SetHelpNavigator(Me.cmdThemeAdd, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmdThemeAdd.Location = New System.Drawing.Point(241, 271)
        Me.cmdThemeAdd.Name = "cmdThemeAdd"
        Me.hlp.SetShowHelp(Me.cmdThemeAdd, True)
        Me.cmdThemeAdd.Size = New System.Drawing.Size(99, 27)
        Me.cmdThemeAdd.TabIndex = 2
        Me.cmdThemeAdd.Text = "Add Theme"
        Me.cmdThemeAdd.UseVisualStyleBackColor = True
        '
        'cmdSelectColumns
        '
        Me.cmdSelectColumns.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.hlp.SetHelpKeyword(Me.cmdSelectColumns, "EditGraph\Series.htm")
        Me.hlp.SetHelpNavigator(Me.cmdSelectColumns, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmdSelectColumns.Image = CType(resources.GetObject("cmdSelectColumns.Image"), System.Drawing.Image)
        Me.cmdSelectColumns.Location = New System.Drawing.Point(7, 271)
        Me.cmdSelectColumns.Name = "cmdSelectColumns"
        Me.hlp.SetShowHelp(Me.cmdSelectColumns, True)
        Me.cmdSelectColumns.Size = New System.Drawing.Size(111, 27)
        Me.cmdSelectColumns.TabIndex = 1
        Me.cmdSelectColumns.Text = "Select Series"
        Me.cmdSelectColumns.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdSelectColumns.UseVisualStyleBackColor = True
        '
        'lstSeries
        '
        Me.lstSeries.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstSeries.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.lstSeries.FormattingEnabled = True
        Me.hlp.SetHelpKeyword(Me.lstSeries, "EditGraph\Series.htm")
        Me.hlp.SetHelpNavigator(Me.lstSeries, System.Windows.Forms.HelpNavigator.Topic)
        Me.lstSeries.ItemHeight = 16
        Me.lstSeries.Location = New System.Drawing.Point(7, 18)
        Me.lstSeries.Name = "lstSeries"
        Me.lstSeries.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.hlp.SetShowHelp(Me.lstSeries, True)
        Me.lstSeries.Size = New System.Drawing.Size(334, 244)
        Me.lstSeries.TabIndex = 0
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(521, 431)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(83, 27)
        Me.cmdCancel.TabIndex = 24
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdOk
        '
        Me.cmdOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOk.Location = New System.Drawing.Point(432, 431)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(83, 27)
        Me.cmdOk.TabIndex = 23
        Me.cmdOk.Text = "OK"
        Me.cmdOk.UseVisualStyleBackColor = True
        '
        'frmEditTemplate
        '
        Me.AcceptButton = Me.cmdOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(610, 462)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.tbsEditGraph)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEditTemplate"
        Me.Text = "Edit Graph Template"
        Me.tbsEditGraph.ResumeLayout(False)
        Me.tabGraph.ResumeLayout(False)
        Me.grpInfo.ResumeLayout(False)
        Me.grpInfo.PerformLayout()
        Me.grpTitle.ResumeLayout(False)
        Me.grpTitle.PerformLayout()
        CType(Me.numTitleHeight, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabAxes.ResumeLayout(False)
        Me.tabAxes.PerformLayout()
        Me.grpAxisSize.ResumeLayout(False)
        Me.grpAxisSize.PerformLayout()
        CType(Me.numAxisSize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpAxislabels.ResumeLayout(False)
        Me.grpAxislabels.PerformLayout()
        CType(Me.numScaleStep, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpAxisGrid.ResumeLayout(False)
        Me.grpAxisGrid.PerformLayout()
        CType(Me.numTickSizeRight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numTickSizeLeft, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpAxisScale.ResumeLayout(False)
        Me.grpAxisScale.PerformLayout()
        CType(Me.numScaleMin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numScaleMax, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpAxisTitle.ResumeLayout(False)
        Me.grpAxisTitle.PerformLayout()
        Me.tabSeries.ResumeLayout(False)
        Me.grpGraph.ResumeLayout(False)
        Me.grpGraph.PerformLayout()
        Me.grpSeriesTheme.ResumeLayout(False)
        Me.grpSeriesTheme.PerformLayout()
        CType(Me.numSymbolSize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpYAxis.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
