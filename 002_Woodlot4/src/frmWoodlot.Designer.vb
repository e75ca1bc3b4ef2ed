Partial Class frmWoodlot
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmWoodlot))
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.ToolStripContainer1 = New System.Windows.Forms.ToolStripContainer()
        Me.Status = New System.Windows.Forms.StatusStrip()
        Me.lblStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblCoordinates = New System.Windows.Forms.ToolStripStatusLabel()
        Me.proPercent1 = New System.Windows.Forms.ToolStripProgressBar()
        Me.proPercent2 = New System.Windows.Forms.ToolStripProgressBar()
        Me.lblResultant = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tabsWoodlot = New System.Windows.Forms.TabControl()
        Me.tabProject = New System.Windows.Forms.TabPage()
        Me.grpDuplicate = New System.Windows.Forms.GroupBox()
        Me.optPrjUniqueName = New System.Windows.Forms.RadioButton()
        Me.optPrjUniqueRow = New System.Windows.Forms.RadioButton()
        Me.optPrjUniqueID = New System.Windows.Forms.RadioButton()
        Me.pnlSpecies = New System.Windows.Forms.GroupBox()
        Me.lblSpeciesError = New System.Windows.Forms.Label()
        Me.cmbUtilization = New System.Windows.Forms.ComboBox()
        Me.lblUtilization = New System.Windows.Forms.Label()
        Me.optSpeciesTIPSY = New System.Windows.Forms.RadioButton()
        Me.optSpeciesVDYP = New System.Windows.Forms.RadioButton()
        Me.optSpeciesVRI = New System.Windows.Forms.RadioButton()
        Me.lsvSpecies = New System.Windows.Forms.ListView()
        Me.pnlPC = New System.Windows.Forms.GroupBox()
        Me.txtMinPCVolHa = New System.Windows.Forms.TextBox()
        Me.lblMinPCVolHa = New System.Windows.Forms.Label()
        Me.txtPCAF = New System.Windows.Forms.TextBox()
        Me.lblPCAF = New System.Windows.Forms.Label()
        Me.txtDefaultPCreentry = New System.Windows.Forms.TextBox()
        Me.lblDefaultPCreentry = New System.Windows.Forms.Label()
        Me.txtDefaultPCPerc = New System.Windows.Forms.TextBox()
        Me.lblDefaultPCperc = New System.Windows.Forms.Label()
        Me.pnlTIPSY = New System.Windows.Forms.GroupBox()
        Me.txtOAF2 = New System.Windows.Forms.TextBox()
        Me.lblOAF2 = New System.Windows.Forms.Label()
        Me.txtOAF1 = New System.Windows.Forms.TextBox()
        Me.lblOAF1 = New System.Windows.Forms.Label()
        Me.pnlHarvParam = New System.Windows.Forms.GroupBox()
        Me.lblDefaultRegenDelay = New System.Windows.Forms.Label()
        Me.txtMinVol = New System.Windows.Forms.TextBox()
        Me.lblMinVolume = New System.Windows.Forms.Label()
        Me.txtMinDBH = New System.Windows.Forms.TextBox()
        Me.lblMinDBH = New System.Windows.Forms.Label()
        Me.txtMinAge = New System.Windows.Forms.TextBox()
        Me.lblMinAge = New System.Windows.Forms.Label()
        Me.txtDefaultRegenDelay = New System.Windows.Forms.TextBox()
        Me.pnlProject = New System.Windows.Forms.GroupBox()
        Me.txtBaseYear = New System.Windows.Forms.TextBox()
        Me.lblBaseYear = New System.Windows.Forms.Label()
        Me.txtForestDistrict = New System.Windows.Forms.TextBox()
        Me.lblModifiedOn = New System.Windows.Forms.Label()
        Me.lblMod = New System.Windows.Forms.Label()
        Me.lblCreatedOn = New System.Windows.Forms.Label()
        Me.lblCreate = New System.Windows.Forms.Label()
        Me.cmbDefaultBEC = New System.Windows.Forms.ComboBox()
        Me.lblDefaultBEC = New System.Windows.Forms.Label()
        Me.cmbCoastInterior = New System.Windows.Forms.ComboBox()
        Me.txtDescription = New System.Windows.Forms.TextBox()
        Me.lblDescription = New System.Windows.Forms.Label()
        Me.lblCoastInt = New System.Windows.Forms.Label()
        Me.txtScenarioNumber = New System.Windows.Forms.TextBox()
        Me.lblScenarioNumber = New System.Windows.Forms.Label()
        Me.txtUser = New System.Windows.Forms.TextBox()
        Me.lblUserName = New System.Windows.Forms.Label()
        Me.txtCompany = New System.Windows.Forms.TextBox()
        Me.lblCompany = New System.Windows.Forms.Label()
        Me.lblForestDistrict = New System.Windows.Forms.Label()
        Me.txtTenure = New System.Windows.Forms.TextBox()
        Me.lblTenure = New System.Windows.Forms.Label()
        Me.tabPolygon = New System.Windows.Forms.TabPage()
        Me.pnlScr = New System.Windows.Forms.Panel()
        Me.chkYieldGraph = New System.Windows.Forms.CheckBox()
        Me.chkVRI = New System.Windows.Forms.CheckBox()
        Me.chkComments = New System.Windows.Forms.CheckBox()
        Me.chkSmallMap = New System.Windows.Forms.CheckBox()
        Me.pnlSilvSame = New System.Windows.Forms.GroupBox()
        Me.lblNoChange = New System.Windows.Forms.Label()
        Me.txtRegenDelaySame = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pnlSilvNo = New System.Windows.Forms.GroupBox()
        Me.txtNoHarvReason = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.pnlSilvPC = New System.Windows.Forms.GroupBox()
        Me.cmbPCmeth = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtPCreentry = New System.Windows.Forms.TextBox()
        Me.lblPCreentry = New System.Windows.Forms.Label()
        Me.txtPCPerc = New System.Windows.Forms.TextBox()
        Me.lblPCperc = New System.Windows.Forms.Label()
        Me.pnlClass2 = New System.Windows.Forms.GroupBox()
        Me.lblBEC_szone_var = New System.Windows.Forms.Label()
        Me.txtBEC_szone_var = New System.Windows.Forms.TextBox()
        Me.pnlClass = New System.Windows.Forms.Panel()
        Me.lblBEC = New System.Windows.Forms.Label()
        Me.cmbBEC = New System.Windows.Forms.ComboBox()
        Me.pnlMapSmall = New System.Windows.Forms.GroupBox()
        Me.pnlPolygon = New System.Windows.Forms.Panel()
        Me.pnlSilvReforest = New System.Windows.Forms.GroupBox()
        Me.lblFharvErr = New System.Windows.Forms.Label()
        Me.cmdForestAdd = New System.Windows.Forms.Button()
        Me.pnlGraphF = New System.Windows.Forms.Panel()
        Me.cmdPlotsyF = New System.Windows.Forms.Button()
        Me.pnlForestF = New System.Windows.Forms.Panel()
        Me.txtHarvF = New System.Windows.Forms.TextBox()
        Me.txtSiteIndexF = New System.Windows.Forms.TextBox()
        Me.txtRegenDelayF = New System.Windows.Forms.TextBox()
        Me.lblHarvAge2 = New System.Windows.Forms.Label()
        Me.cmbReForest = New System.Windows.Forms.ComboBox()
        Me.lblReforest = New System.Windows.Forms.Label()
        Me.lblRegen = New System.Windows.Forms.Label()
        Me.lblSI2 = New System.Windows.Forms.Label()
        Me.pnlArea = New System.Windows.Forms.GroupBox()
        Me.chkPartExclude = New System.Windows.Forms.CheckBox()
        Me.txtAreaNet = New System.Windows.Forms.TextBox()
        Me.lblExreason = New System.Windows.Forms.Label()
        Me.lblAreaExcluded = New System.Windows.Forms.Label()
        Me.lblArea4 = New System.Windows.Forms.Label()
        Me.lblArea3 = New System.Windows.Forms.Label()
        Me.txtAreaRoads = New System.Windows.Forms.TextBox()
        Me.txtAreaExcluded = New System.Windows.Forms.TextBox()
        Me.lblArea1 = New System.Windows.Forms.Label()
        Me.txtAreaGross = New System.Windows.Forms.TextBox()
        Me.txtAreaExcludeReason = New System.Windows.Forms.TextBox()
        Me.pnlExisting = New System.Windows.Forms.GroupBox()
        Me.cmdCalcSIE = New System.Windows.Forms.Button()
        Me.lblEharvErr = New System.Windows.Forms.Label()
        Me.cmbSilvi = New System.Windows.Forms.ComboBox()
        Me.lblSilvi = New System.Windows.Forms.Label()
        Me.pnlGraphE = New System.Windows.Forms.Panel()
        Me.cmdPlotsyE = New System.Windows.Forms.Button()
        Me.pnlForestE = New System.Windows.Forms.Panel()
        Me.txtHarvE = New System.Windows.Forms.TextBox()
        Me.txtSiteIndexE = New System.Windows.Forms.TextBox()
        Me.lblSI1 = New System.Windows.Forms.Label()
        Me.txtAge = New System.Windows.Forms.TextBox()
        Me.lblAge = New System.Windows.Forms.Label()
        Me.lblYear = New System.Windows.Forms.Label()
        Me.lblHarvAge1 = New System.Windows.Forms.Label()
        Me.lblMapPolySub = New System.Windows.Forms.Label()
        Me.pnlSummary = New System.Windows.Forms.GroupBox()
        Me.lsvSummary = New System.Windows.Forms.ListView()
        Me.pnlComments = New System.Windows.Forms.GroupBox()
        Me.txtComment = New System.Windows.Forms.TextBox()
        Me.pnlVRI = New System.Windows.Forms.GroupBox()
        Me.pnlVRIimg = New System.Windows.Forms.Panel()
        Me.lblVRIVol = New System.Windows.Forms.Label()
        Me.optVRIvol175 = New System.Windows.Forms.RadioButton()
        Me.optVRIvol125 = New System.Windows.Forms.RadioButton()
        Me.cmbSortOrder = New System.Windows.Forms.ComboBox()
        Me.cmbClassifier = New System.Windows.Forms.ComboBox()
        Me.lblGroup = New System.Windows.Forms.Label()
        Me.tvwResultants = New System.Windows.Forms.TreeView()
        Me.imlTree = New System.Windows.Forms.ImageList(Me.components)
        Me.lblSort = New System.Windows.Forms.Label()
        Me.tabTabular = New System.Windows.Forms.TabPage()
        Me.chkDesc = New System.Windows.Forms.CheckBox()
        Me.chkSelectedOnly = New System.Windows.Forms.CheckBox()
        Me.lstEdit = New System.Windows.Forms.ListBox()
        Me.cmdRowsEdit = New System.Windows.Forms.Button()
        Me.lblRowFilter = New System.Windows.Forms.Label()
        Me.cmbRowFilter = New System.Windows.Forms.ComboBox()
        Me.chkFriendlyColHeaders = New System.Windows.Forms.CheckBox()
        Me.txtEdit = New System.Windows.Forms.TextBox()
        Me.cmdColumnsEdit = New System.Windows.Forms.Button()
        Me.lblColFilter = New System.Windows.Forms.Label()
        Me.cmbColFilter = New System.Windows.Forms.ComboBox()
        Me.grd = New System.Windows.Forms.DataGridView()
        Me.mncTable = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuFillDown = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPaste = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.MakeSelectedSelectedToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSelectNone = New System.Windows.Forms.ToolStripMenuItem()
        Me.tabMap = New System.Windows.Forms.TabPage()
        Me.picMap = New System.Windows.Forms.Panel()
        Me.pnlLegend = New System.Windows.Forms.Panel()
        Me.lblLegend = New System.Windows.Forms.Label()
        Me.lstLegend = New System.Windows.Forms.ListBox()
        Me.tabCalc = New System.Windows.Forms.TabPage()
        Me.fraOrder = New System.Windows.Forms.GroupBox()
        Me.picHarvTitle = New System.Windows.Forms.PictureBox()
        Me.cmdOrderNone = New System.Windows.Forms.Button()
        Me.cmdOrderNext = New System.Windows.Forms.Button()
        Me.cmdOrderDown = New System.Windows.Forms.Button()
        Me.cmdOrderUp = New System.Windows.Forms.Button()
        Me.cmdOrderFirst = New System.Windows.Forms.Button()
        Me.lstHarvOrder = New System.Windows.Forms.ListBox()
        Me.fraGraph = New System.Windows.Forms.GroupBox()
        Me.cmdPlotsyW = New System.Windows.Forms.Button()
        Me.picCalc = New System.Windows.Forms.PictureBox()
        Me.lblYieldYAxisLabel = New System.Windows.Forms.Label()
        Me.lblYieldYAxisMax = New System.Windows.Forms.Label()
        Me.lblYieldYAxisMin = New System.Windows.Forms.Label()
        Me.lblYieldXAxisLabel = New System.Windows.Forms.Label()
        Me.lblYieldXAxisMin = New System.Windows.Forms.Label()
        Me.lblYieldXAxisMax = New System.Windows.Forms.Label()
        Me.fraHarvest = New System.Windows.Forms.GroupBox()
        Me.optReportSkipped = New System.Windows.Forms.RadioButton()
        Me.optReportIssues = New System.Windows.Forms.RadioButton()
        Me.optReportVolume = New System.Windows.Forms.RadioButton()
        Me.optReportConstraints = New System.Windows.Forms.RadioButton()
        Me.optReportOrder = New System.Windows.Forms.RadioButton()
        Me.optReportPriority = New System.Windows.Forms.RadioButton()
        Me.optReportInfo = New System.Windows.Forms.RadioButton()
        Me.optReportInput = New System.Windows.Forms.RadioButton()
        Me.optReportArea = New System.Windows.Forms.RadioButton()
        Me.chkAdvanced = New System.Windows.Forms.CheckBox()
        Me.optReportAge = New System.Windows.Forms.RadioButton()
        Me.optReportPoly = New System.Windows.Forms.RadioButton()
        Me.lsvCalc = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.fraCalc = New System.Windows.Forms.GroupBox()
        Me.lblAvgMAI = New System.Windows.Forms.Label()
        Me.lblLRSY = New System.Windows.Forms.Label()
        Me.chkConifer = New System.Windows.Forms.CheckBox()
        Me.chkDisPC = New System.Windows.Forms.CheckBox()
        Me.chkCalcRate = New System.Windows.Forms.CheckBox()
        Me.txtVolToCut = New System.Windows.Forms.TextBox()
        Me.cmdCalculate = New System.Windows.Forms.Button()
        Me.fraConst = New System.Windows.Forms.GroupBox()
        Me.cmdConstranintsDelete = New System.Windows.Forms.Button()
        Me.cmdConstranintsEdit = New System.Windows.Forms.Button()
        Me.cmdConstraintAdd = New System.Windows.Forms.Button()
        Me.lstConstraints = New System.Windows.Forms.CheckedListBox()
        Me.fraPriority = New System.Windows.Forms.GroupBox()
        Me.cmdPriorityDelete = New System.Windows.Forms.Button()
        Me.cmdPriorityEdit = New System.Windows.Forms.Button()
        Me.cmdPriorityAdd = New System.Windows.Forms.Button()
        Me.lstPriority = New System.Windows.Forms.CheckedListBox()
        Me.mnuMenu = New System.Windows.Forms.MenuStrip()
        Me.tsmFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmOpen = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmImportShape = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmImportData = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmExportData = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmImportLOT = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmImportOldCSV = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmSaveProjectDefault = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmSaveAs = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmRecent = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmCopyTable = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmSelectNone = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmSelectNoMapResultants = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmRemoveLotYields = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmRemoveAllYields = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuConvertDeadStandsToNC = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmUniqueIDs = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmUnqIDbyRes = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmUnqIDbyStand = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmUnqIDbyFeatureID = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuView = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmHideNonFMLB = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmReports = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmReportWoodlot = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmGraphAgeDistribution = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmGraphTimeVolume = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmGraphVolHa = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmGraphArea = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmGraphAge = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmGraphNaturalManaged = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmGraphLRSY = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmAbout = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmWhatsNewV44 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmWhatsNewV43 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmWhatsNewV42 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUserGuide = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDownloadLatestUserGuide = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDownloadingVRI = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmHelpTIPSY = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmHelpVDYP = New System.Windows.Forms.ToolStripMenuItem()
        Me.tooMain = New System.Windows.Forms.ToolStrip()
        Me.tsbNew = New System.Windows.Forms.ToolStripButton()
        Me.tsbOpen = New System.Windows.Forms.ToolStripButton()
        Me.tsbSave = New System.Windows.Forms.ToolStripButton()
        Me.tsbPrint = New System.Windows.Forms.ToolStripButton()
        Me.tsbYields = New System.Windows.Forms.ToolStripButton()
        Me.tooPolygon = New System.Windows.Forms.ToolStrip()
        Me.tsbPolygonAdd = New System.Windows.Forms.ToolStripButton()
        Me.tsbPolygonSplit = New System.Windows.Forms.ToolStripButton()
        Me.tsbClassificationAdd = New System.Windows.Forms.ToolStripButton()
        Me.tsbRenamePolygon = New System.Windows.Forms.ToolStripButton()
        Me.tooMap = New System.Windows.Forms.ToolStrip()
        Me.tsbZoomAll = New System.Windows.Forms.ToolStripButton()
        Me.tsbZoomSelected = New System.Windows.Forms.ToolStripButton()
        Me.tsbZoomCurrent = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripLabel()
        Me.tslMapLabel = New System.Windows.Forms.ToolStripComboBox()
        Me.tsbLblPos = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.tslMapTheme = New System.Windows.Forms.ToolStripComboBox()
        Me.tsbMapLegend = New System.Windows.Forms.ToolStripButton()
        Me.diaOpen = New System.Windows.Forms.OpenFileDialog()
        Me.timTIPSY = New System.Windows.Forms.Timer(Me.components)
        Me.timVDYP = New System.Windows.Forms.Timer(Me.components)
        Me.timAbout = New System.Windows.Forms.Timer(Me.components)
        Me.timGraph = New System.Windows.Forms.Timer(Me.components)
        Me.mncTreeview = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuRenamePoly = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDeletePoly = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSplitPoly = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUnlinkPolygon = New System.Windows.Forms.ToolStripMenuItem()
        Me.tipWoodlot = New System.Windows.Forms.ToolTip(Me.components)
        Me.ToolStripContainer1.BottomToolStripPanel.SuspendLayout()
        Me.ToolStripContainer1.ContentPanel.SuspendLayout()
        Me.ToolStripContainer1.TopToolStripPanel.SuspendLayout()
        Me.ToolStripContainer1.SuspendLayout()
        Me.Status.SuspendLayout()
        Me.tabsWoodlot.SuspendLayout()
        Me.tabProject.SuspendLayout()
        Me.grpDuplicate.SuspendLayout()
        Me.pnlSpecies.SuspendLayout()
        Me.pnlPC.SuspendLayout()
        Me.pnlTIPSY.SuspendLayout()
        Me.pnlHarvParam.SuspendLayout()
        Me.pnlProject.SuspendLayout()
        Me.tabPolygon.SuspendLayout()
        Me.pnlScr.SuspendLayout()
        Me.pnlSilvSame.SuspendLayout()
        Me.pnlSilvNo.SuspendLayout()
        Me.pnlSilvPC.SuspendLayout()
        Me.pnlClass2.SuspendLayout()
        Me.pnlMapSmall.SuspendLayout()
        Me.pnlSilvReforest.SuspendLayout()
        Me.pnlGraphF.SuspendLayout()
        Me.pnlArea.SuspendLayout()
        Me.pnlExisting.SuspendLayout()
        Me.pnlGraphE.SuspendLayout()
        Me.pnlSummary.SuspendLayout()
        Me.pnlComments.SuspendLayout()
        Me.pnlVRI.SuspendLayout()
        Me.pnlVRIimg.SuspendLayout()
        Me.tabTabular.SuspendLayout()
        CType(Me.grd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mncTable.SuspendLayout()
        Me.tabMap.SuspendLayout()
        Me.picMap.SuspendLayout()
        Me.pnlLegend.SuspendLayout()
        Me.tabCalc.SuspendLayout()
        Me.fraOrder.SuspendLayout()
        CType(Me.picHarvTitle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraGraph.SuspendLayout()
        CType(Me.picCalc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraHarvest.SuspendLayout()
        Me.fraCalc.SuspendLayout()
        Me.fraConst.SuspendLayout()
        Me.fraPriority.SuspendLayout()
        Me.mnuMenu.SuspendLayout()
        Me.tooMain.SuspendLayout()
        Me.tooPolygon.SuspendLayout()
        Me.tooMap.SuspendLayout()
        Me.mncTreeview.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStripContainer1
        '
        '
        'ToolStripContainer1.BottomToolStripPanel
        '
        Me.ToolStripContainer1.BottomToolStripPanel.Controls.Add(Me.Status)
        '
        'ToolStripContainer1.ContentPanel
        '
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.tabsWoodlot)
        Me.ToolStripContainer1.ContentPanel.Size = New System.Drawing.Size(1170, 652)
        Me.ToolStripContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ToolStripContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripContainer1.Name = "ToolStripContainer1"
        Me.ToolStripContainer1.Size = New System.Drawing.Size(1170, 775)
        Me.ToolStripContainer1.TabIndex = 0
        Me.ToolStripContainer1.Text = "ToolStripContainer1"
        '
        'ToolStripContainer1.TopToolStripPanel
        '
        Me.ToolStripContainer1.TopToolStripPanel.Controls.Add(Me.mnuMenu)
        Me.ToolStripContainer1.TopToolStripPanel.Controls.Add(Me.tooMain)
        Me.ToolStripContainer1.TopToolStripPanel.Controls.Add(Me.tooPolygon)
        Me.ToolStripContainer1.TopToolStripPanel.Controls.Add(Me.tooMap)
        '
        'Status
        '
        Me.Status.Dock = System.Windows.Forms.DockStyle.None
        Me.Status.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.Status.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblStatus, Me.lblCoordinates, Me.proPercent1, Me.proPercent2, Me.lblResultant})
        Me.Status.Location = New System.Drawing.Point(0, 0)
        Me.Status.Name = "Status"
        Me.Status.Size = New System.Drawing.Size(1170, 24)
        Me.Status.TabIndex = 0
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = False
        Me.lblStatus.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(800, 19)
        Me.lblStatus.Text = "Status"
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCoordinates
        '
        Me.lblCoordinates.AutoSize = False
        Me.lblCoordinates.Name = "lblCoordinates"
        Me.lblCoordinates.Size = New System.Drawing.Size(200, 19)
        Me.lblCoordinates.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'proPercent1
        '
        Me.proPercent1.Name = "proPercent1"
        Me.proPercent1.Size = New System.Drawing.Size(200, 18)
        Me.proPercent1.Visible = False
        '
        'proPercent2
        '
        Me.proPercent2.Name = "proPercent2"
        Me.proPercent2.Size = New System.Drawing.Size(200, 18)
        Me.proPercent2.Visible = False
        '
        'lblResultant
        '
        Me.lblResultant.AutoSize = False
        Me.lblResultant.Name = "lblResultant"
        Me.lblResultant.Size = New System.Drawing.Size(150, 19)
        '
        'tabsWoodlot
        '
        Me.tabsWoodlot.Controls.Add(Me.tabProject)
        Me.tabsWoodlot.Controls.Add(Me.tabPolygon)
        Me.tabsWoodlot.Controls.Add(Me.tabTabular)
        Me.tabsWoodlot.Controls.Add(Me.tabMap)
        Me.tabsWoodlot.Controls.Add(Me.tabCalc)
        Me.tabsWoodlot.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabsWoodlot.Location = New System.Drawing.Point(0, 0)
        Me.tabsWoodlot.Name = "tabsWoodlot"
        Me.tabsWoodlot.Padding = New System.Drawing.Point(20, 6)
        Me.tabsWoodlot.SelectedIndex = 0
        Me.tabsWoodlot.Size = New System.Drawing.Size(1170, 652)
        Me.tabsWoodlot.TabIndex = 0
        '
        'tabProject
        '
        Me.tabProject.AutoScroll = True
        Me.tabProject.Controls.Add(Me.grpDuplicate)
        Me.tabProject.Controls.Add(Me.pnlSpecies)
        Me.tabProject.Controls.Add(Me.pnlPC)
        Me.tabProject.Controls.Add(Me.pnlTIPSY)
        Me.tabProject.Controls.Add(Me.pnlHarvParam)
        Me.tabProject.Controls.Add(Me.pnlProject)
        Me.tabProject.Location = New System.Drawing.Point(4, 28)
        Me.tabProject.Name = "tabProject"
        Me.tabProject.Padding = New System.Windows.Forms.Padding(3)
        Me.tabProject.Size = New System.Drawing.Size(1162, 620)
        Me.tabProject.TabIndex = 4
        Me.tabProject.Text = "Project"
        Me.tabProject.UseVisualStyleBackColor = True
        '
        'grpDuplicate
        '
        Me.grpDuplicate.Controls.Add(Me.optPrjUniqueName)
        Me.grpDuplicate.Controls.Add(Me.optPrjUniqueRow)
        Me.grpDuplicate.Controls.Add(Me.optPrjUniqueID)
        Me.grpDuplicate.ForeColor = System.Drawing.Color.Blue
        Me.grpDuplicate.Location = New System.Drawing.Point(6, 608)
        Me.grpDuplicate.Name = "grpDuplicate"
        Me.grpDuplicate.Size = New System.Drawing.Size(372, 89)
        Me.grpDuplicate.TabIndex = 59
        Me.grpDuplicate.TabStop = False
        Me.grpDuplicate.Text = "Linkage to existing Resultants (polygons) via"
        '
        'optPrjUniqueName
        '
        Me.optPrjUniqueName.AutoSize = True
        Me.optPrjUniqueName.Checked = True
        Me.optPrjUniqueName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optPrjUniqueName.Location = New System.Drawing.Point(11, 19)
        Me.optPrjUniqueName.Name = "optPrjUniqueName"
        Me.optPrjUniqueName.Size = New System.Drawing.Size(187, 17)
        Me.optPrjUniqueName.TabIndex = 22
        Me.optPrjUniqueName.TabStop = True
        Me.optPrjUniqueName.Text = "Mapheet / Polygon / Sub Polygon"
        Me.tipWoodlot.SetToolTip(Me.optPrjUniqueName, "Mapsheet, Polygon, Subpolygon")
        Me.optPrjUniqueName.UseVisualStyleBackColor = True
        '
        'optPrjUniqueRow
        '
        Me.optPrjUniqueRow.AutoSize = True
        Me.optPrjUniqueRow.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optPrjUniqueRow.Location = New System.Drawing.Point(11, 65)
        Me.optPrjUniqueRow.Name = "optPrjUniqueRow"
        Me.optPrjUniqueRow.Size = New System.Drawing.Size(87, 17)
        Me.optPrjUniqueRow.TabIndex = 23
        Me.optPrjUniqueRow.Text = "Row Number"
        Me.optPrjUniqueRow.UseVisualStyleBackColor = True
        '
        'optPrjUniqueID
        '
        Me.optPrjUniqueID.AutoSize = True
        Me.optPrjUniqueID.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optPrjUniqueID.Location = New System.Drawing.Point(11, 42)
        Me.optPrjUniqueID.Name = "optPrjUniqueID"
        Me.optPrjUniqueID.Size = New System.Drawing.Size(73, 17)
        Me.optPrjUniqueID.TabIndex = 24
        Me.optPrjUniqueID.Text = "Unique ID"
        Me.optPrjUniqueID.UseVisualStyleBackColor = True
        '
        'pnlSpecies
        '
        Me.pnlSpecies.Controls.Add(Me.lblSpeciesError)
        Me.pnlSpecies.Controls.Add(Me.cmbUtilization)
        Me.pnlSpecies.Controls.Add(Me.lblUtilization)
        Me.pnlSpecies.Controls.Add(Me.optSpeciesTIPSY)
        Me.pnlSpecies.Controls.Add(Me.optSpeciesVDYP)
        Me.pnlSpecies.Controls.Add(Me.optSpeciesVRI)
        Me.pnlSpecies.Controls.Add(Me.lsvSpecies)
        Me.pnlSpecies.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.pnlSpecies.Location = New System.Drawing.Point(384, 295)
        Me.pnlSpecies.Name = "pnlSpecies"
        Me.pnlSpecies.Size = New System.Drawing.Size(610, 402)
        Me.pnlSpecies.TabIndex = 47
        Me.pnlSpecies.TabStop = False
        Me.pnlSpecies.Text = "Species"
        '
        'lblSpeciesError
        '
        Me.lblSpeciesError.BackColor = System.Drawing.Color.MistyRose
        Me.lblSpeciesError.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSpeciesError.ForeColor = System.Drawing.Color.Maroon
        Me.lblSpeciesError.Location = New System.Drawing.Point(139, 142)
        Me.lblSpeciesError.Name = "lblSpeciesError"
        Me.lblSpeciesError.Size = New System.Drawing.Size(329, 33)
        Me.lblSpeciesError.TabIndex = 43
        Me.lblSpeciesError.Text = "Please select Coast / Interior"
        Me.lblSpeciesError.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmbUtilization
        '
        Me.cmbUtilization.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbUtilization.FormattingEnabled = True
        Me.cmbUtilization.Items.AddRange(New Object() {"Coast", "Interior"})
        Me.cmbUtilization.Location = New System.Drawing.Point(375, 16)
        Me.cmbUtilization.Name = "cmbUtilization"
        Me.cmbUtilization.Size = New System.Drawing.Size(159, 21)
        Me.cmbUtilization.TabIndex = 42
        '
        'lblUtilization
        '
        Me.lblUtilization.AutoSize = True
        Me.lblUtilization.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblUtilization.Location = New System.Drawing.Point(225, 19)
        Me.lblUtilization.Name = "lblUtilization"
        Me.lblUtilization.Size = New System.Drawing.Size(128, 13)
        Me.lblUtilization.TabIndex = 41
        Me.lblUtilization.Text = "VDYP Utilization (default):"
        '
        'optSpeciesTIPSY
        '
        Me.optSpeciesTIPSY.AutoSize = True
        Me.optSpeciesTIPSY.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSpeciesTIPSY.Location = New System.Drawing.Point(122, 17)
        Me.optSpeciesTIPSY.Name = "optSpeciesTIPSY"
        Me.optSpeciesTIPSY.Size = New System.Drawing.Size(56, 17)
        Me.optSpeciesTIPSY.TabIndex = 40
        Me.optSpeciesTIPSY.TabStop = True
        Me.optSpeciesTIPSY.Text = "TIPSY"
        Me.optSpeciesTIPSY.UseVisualStyleBackColor = True
        '
        'optSpeciesVDYP
        '
        Me.optSpeciesVDYP.AutoSize = True
        Me.optSpeciesVDYP.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSpeciesVDYP.Location = New System.Drawing.Point(62, 17)
        Me.optSpeciesVDYP.Name = "optSpeciesVDYP"
        Me.optSpeciesVDYP.Size = New System.Drawing.Size(54, 17)
        Me.optSpeciesVDYP.TabIndex = 39
        Me.optSpeciesVDYP.TabStop = True
        Me.optSpeciesVDYP.Text = "VDYP"
        Me.optSpeciesVDYP.UseVisualStyleBackColor = True
        '
        'optSpeciesVRI
        '
        Me.optSpeciesVRI.AutoSize = True
        Me.optSpeciesVRI.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSpeciesVRI.Location = New System.Drawing.Point(13, 17)
        Me.optSpeciesVRI.Name = "optSpeciesVRI"
        Me.optSpeciesVRI.Size = New System.Drawing.Size(43, 17)
        Me.optSpeciesVRI.TabIndex = 38
        Me.optSpeciesVRI.TabStop = True
        Me.optSpeciesVRI.Text = "VRI"
        Me.optSpeciesVRI.UseVisualStyleBackColor = True
        '
        'lsvSpecies
        '
        Me.lsvSpecies.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lsvSpecies.FullRowSelect = True
        Me.lsvSpecies.GridLines = True
        Me.lsvSpecies.Location = New System.Drawing.Point(13, 43)
        Me.lsvSpecies.MultiSelect = False
        Me.lsvSpecies.Name = "lsvSpecies"
        Me.lsvSpecies.Size = New System.Drawing.Size(587, 347)
        Me.lsvSpecies.TabIndex = 35
        Me.lsvSpecies.UseCompatibleStateImageBehavior = False
        Me.lsvSpecies.View = System.Windows.Forms.View.Details
        '
        'pnlPC
        '
        Me.pnlPC.Controls.Add(Me.txtMinPCVolHa)
        Me.pnlPC.Controls.Add(Me.lblMinPCVolHa)
        Me.pnlPC.Controls.Add(Me.txtPCAF)
        Me.pnlPC.Controls.Add(Me.lblPCAF)
        Me.pnlPC.Controls.Add(Me.txtDefaultPCreentry)
        Me.pnlPC.Controls.Add(Me.lblDefaultPCreentry)
        Me.pnlPC.Controls.Add(Me.txtDefaultPCPerc)
        Me.pnlPC.Controls.Add(Me.lblDefaultPCperc)
        Me.pnlPC.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.pnlPC.Location = New System.Drawing.Point(6, 425)
        Me.pnlPC.Name = "pnlPC"
        Me.pnlPC.Size = New System.Drawing.Size(372, 99)
        Me.pnlPC.TabIndex = 46
        Me.pnlPC.TabStop = False
        Me.pnlPC.Text = "Partial Cut Defaults"
        '
        'txtMinPCVolHa
        '
        Me.txtMinPCVolHa.Location = New System.Drawing.Point(297, 45)
        Me.txtMinPCVolHa.Name = "txtMinPCVolHa"
        Me.txtMinPCVolHa.Size = New System.Drawing.Size(69, 20)
        Me.txtMinPCVolHa.TabIndex = 34
        Me.txtMinPCVolHa.Text = "50"
        Me.txtMinPCVolHa.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblMinPCVolHa
        '
        Me.lblMinPCVolHa.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMinPCVolHa.Location = New System.Drawing.Point(234, 25)
        Me.lblMinPCVolHa.Name = "lblMinPCVolHa"
        Me.lblMinPCVolHa.Size = New System.Drawing.Size(132, 40)
        Me.lblMinPCVolHa.TabIndex = 35
        Me.lblMinPCVolHa.Text = "Min. Re-entry Volume (m³/ha):"
        '
        'txtPCAF
        '
        Me.txtPCAF.Location = New System.Drawing.Point(140, 71)
        Me.txtPCAF.Name = "txtPCAF"
        Me.txtPCAF.Size = New System.Drawing.Size(69, 20)
        Me.txtPCAF.TabIndex = 33
        Me.txtPCAF.Text = "0.80"
        Me.txtPCAF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblPCAF
        '
        Me.lblPCAF.AutoSize = True
        Me.lblPCAF.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPCAF.Location = New System.Drawing.Point(8, 74)
        Me.lblPCAF.Name = "lblPCAF"
        Me.lblPCAF.Size = New System.Drawing.Size(131, 13)
        Me.lblPCAF.TabIndex = 32
        Me.lblPCAF.Text = "Adjustment Factor (PCAF):"
        '
        'txtDefaultPCreentry
        '
        Me.txtDefaultPCreentry.Location = New System.Drawing.Point(140, 45)
        Me.txtDefaultPCreentry.Name = "txtDefaultPCreentry"
        Me.txtDefaultPCreentry.Size = New System.Drawing.Size(69, 20)
        Me.txtDefaultPCreentry.TabIndex = 31
        Me.txtDefaultPCreentry.Text = "30"
        Me.txtDefaultPCreentry.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblDefaultPCreentry
        '
        Me.lblDefaultPCreentry.AutoSize = True
        Me.lblDefaultPCreentry.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDefaultPCreentry.Location = New System.Drawing.Point(8, 48)
        Me.lblDefaultPCreentry.Name = "lblDefaultPCreentry"
        Me.lblDefaultPCreentry.Size = New System.Drawing.Size(128, 13)
        Me.lblDefaultPCreentry.TabIndex = 30
        Me.lblDefaultPCreentry.Text = "Min. Re-entry Period (yrs):"
        '
        'txtDefaultPCPerc
        '
        Me.txtDefaultPCPerc.Location = New System.Drawing.Point(140, 19)
        Me.txtDefaultPCPerc.Name = "txtDefaultPCPerc"
        Me.txtDefaultPCPerc.Size = New System.Drawing.Size(69, 20)
        Me.txtDefaultPCPerc.TabIndex = 29
        Me.txtDefaultPCPerc.Text = "25"
        Me.txtDefaultPCPerc.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblDefaultPCperc
        '
        Me.lblDefaultPCperc.AutoSize = True
        Me.lblDefaultPCperc.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDefaultPCperc.Location = New System.Drawing.Point(8, 22)
        Me.lblDefaultPCperc.Name = "lblDefaultPCperc"
        Me.lblDefaultPCperc.Size = New System.Drawing.Size(115, 13)
        Me.lblDefaultPCperc.TabIndex = 28
        Me.lblDefaultPCperc.Text = "Partial Cut Percent (%):"
        '
        'pnlTIPSY
        '
        Me.pnlTIPSY.Controls.Add(Me.txtOAF2)
        Me.pnlTIPSY.Controls.Add(Me.lblOAF2)
        Me.pnlTIPSY.Controls.Add(Me.txtOAF1)
        Me.pnlTIPSY.Controls.Add(Me.lblOAF1)
        Me.pnlTIPSY.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.pnlTIPSY.Location = New System.Drawing.Point(6, 530)
        Me.pnlTIPSY.Name = "pnlTIPSY"
        Me.pnlTIPSY.Size = New System.Drawing.Size(372, 71)
        Me.pnlTIPSY.TabIndex = 46
        Me.pnlTIPSY.TabStop = False
        Me.pnlTIPSY.Text = "TIPSY Defaults"
        '
        'txtOAF2
        '
        Me.txtOAF2.Location = New System.Drawing.Point(140, 44)
        Me.txtOAF2.Name = "txtOAF2"
        Me.txtOAF2.Size = New System.Drawing.Size(69, 20)
        Me.txtOAF2.TabIndex = 19
        Me.txtOAF2.Text = "0.95"
        Me.txtOAF2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblOAF2
        '
        Me.lblOAF2.AutoSize = True
        Me.lblOAF2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblOAF2.Location = New System.Drawing.Point(8, 47)
        Me.lblOAF2.Name = "lblOAF2"
        Me.lblOAF2.Size = New System.Drawing.Size(37, 13)
        Me.lblOAF2.TabIndex = 18
        Me.lblOAF2.Text = "OAF2:"
        '
        'txtOAF1
        '
        Me.txtOAF1.Location = New System.Drawing.Point(140, 18)
        Me.txtOAF1.Name = "txtOAF1"
        Me.txtOAF1.Size = New System.Drawing.Size(69, 20)
        Me.txtOAF1.TabIndex = 17
        Me.txtOAF1.Text = "0.85"
        Me.txtOAF1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblOAF1
        '
        Me.lblOAF1.AutoSize = True
        Me.lblOAF1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblOAF1.Location = New System.Drawing.Point(8, 21)
        Me.lblOAF1.Name = "lblOAF1"
        Me.lblOAF1.Size = New System.Drawing.Size(37, 13)
        Me.lblOAF1.TabIndex = 16
        Me.lblOAF1.Text = "OAF1:"
        '
        'pnlHarvParam
        '
        Me.pnlHarvParam.Controls.Add(Me.lblDefaultRegenDelay)
        Me.pnlHarvParam.Controls.Add(Me.txtMinVol)
        Me.pnlHarvParam.Controls.Add(Me.lblMinVolume)
        Me.pnlHarvParam.Controls.Add(Me.txtMinDBH)
        Me.pnlHarvParam.Controls.Add(Me.lblMinDBH)
        Me.pnlHarvParam.Controls.Add(Me.txtMinAge)
        Me.pnlHarvParam.Controls.Add(Me.lblMinAge)
        Me.pnlHarvParam.Controls.Add(Me.txtDefaultRegenDelay)
        Me.pnlHarvParam.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.pnlHarvParam.Location = New System.Drawing.Point(6, 295)
        Me.pnlHarvParam.Name = "pnlHarvParam"
        Me.pnlHarvParam.Size = New System.Drawing.Size(372, 124)
        Me.pnlHarvParam.TabIndex = 45
        Me.pnlHarvParam.TabStop = False
        Me.pnlHarvParam.Text = "Harvest Parameter Defaults"
        '
        'lblDefaultRegenDelay
        '
        Me.lblDefaultRegenDelay.AutoSize = True
        Me.lblDefaultRegenDelay.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDefaultRegenDelay.Location = New System.Drawing.Point(8, 100)
        Me.lblDefaultRegenDelay.Name = "lblDefaultRegenDelay"
        Me.lblDefaultRegenDelay.Size = New System.Drawing.Size(94, 13)
        Me.lblDefaultRegenDelay.TabIndex = 26
        Me.lblDefaultRegenDelay.Text = "Regen Delay (yrs):"
        '
        'txtMinVol
        '
        Me.txtMinVol.Location = New System.Drawing.Point(140, 71)
        Me.txtMinVol.Name = "txtMinVol"
        Me.txtMinVol.Size = New System.Drawing.Size(69, 20)
        Me.txtMinVol.TabIndex = 25
        Me.txtMinVol.Text = "150.0"
        Me.txtMinVol.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblMinVolume
        '
        Me.lblMinVolume.AutoSize = True
        Me.lblMinVolume.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMinVolume.Location = New System.Drawing.Point(8, 74)
        Me.lblMinVolume.Name = "lblMinVolume"
        Me.lblMinVolume.Size = New System.Drawing.Size(126, 13)
        Me.lblMinVolume.TabIndex = 24
        Me.lblMinVolume.Text = "Minimum Volume (m³/ha):"
        '
        'txtMinDBH
        '
        Me.txtMinDBH.Location = New System.Drawing.Point(140, 45)
        Me.txtMinDBH.Name = "txtMinDBH"
        Me.txtMinDBH.Size = New System.Drawing.Size(69, 20)
        Me.txtMinDBH.TabIndex = 23
        Me.txtMinDBH.Text = "20"
        Me.txtMinDBH.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblMinDBH
        '
        Me.lblMinDBH.AutoSize = True
        Me.lblMinDBH.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMinDBH.Location = New System.Drawing.Point(8, 48)
        Me.lblMinDBH.Name = "lblMinDBH"
        Me.lblMinDBH.Size = New System.Drawing.Size(100, 13)
        Me.lblMinDBH.TabIndex = 22
        Me.lblMinDBH.Text = "Minimum DBH (cm):"
        '
        'txtMinAge
        '
        Me.txtMinAge.Location = New System.Drawing.Point(140, 19)
        Me.txtMinAge.Name = "txtMinAge"
        Me.txtMinAge.Size = New System.Drawing.Size(69, 20)
        Me.txtMinAge.TabIndex = 21
        Me.txtMinAge.Text = "40"
        Me.txtMinAge.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblMinAge
        '
        Me.lblMinAge.AutoSize = True
        Me.lblMinAge.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMinAge.Location = New System.Drawing.Point(8, 22)
        Me.lblMinAge.Name = "lblMinAge"
        Me.lblMinAge.Size = New System.Drawing.Size(95, 13)
        Me.lblMinAge.TabIndex = 20
        Me.lblMinAge.Text = "Minimum Age (yrs):"
        '
        'txtDefaultRegenDelay
        '
        Me.txtDefaultRegenDelay.Location = New System.Drawing.Point(140, 96)
        Me.txtDefaultRegenDelay.Name = "txtDefaultRegenDelay"
        Me.txtDefaultRegenDelay.Size = New System.Drawing.Size(69, 20)
        Me.txtDefaultRegenDelay.TabIndex = 27
        Me.txtDefaultRegenDelay.Text = "0"
        Me.txtDefaultRegenDelay.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'pnlProject
        '
        Me.pnlProject.Controls.Add(Me.txtBaseYear)
        Me.pnlProject.Controls.Add(Me.lblBaseYear)
        Me.pnlProject.Controls.Add(Me.txtForestDistrict)
        Me.pnlProject.Controls.Add(Me.lblModifiedOn)
        Me.pnlProject.Controls.Add(Me.lblMod)
        Me.pnlProject.Controls.Add(Me.lblCreatedOn)
        Me.pnlProject.Controls.Add(Me.lblCreate)
        Me.pnlProject.Controls.Add(Me.cmbDefaultBEC)
        Me.pnlProject.Controls.Add(Me.lblDefaultBEC)
        Me.pnlProject.Controls.Add(Me.cmbCoastInterior)
        Me.pnlProject.Controls.Add(Me.txtDescription)
        Me.pnlProject.Controls.Add(Me.lblDescription)
        Me.pnlProject.Controls.Add(Me.lblCoastInt)
        Me.pnlProject.Controls.Add(Me.txtScenarioNumber)
        Me.pnlProject.Controls.Add(Me.lblScenarioNumber)
        Me.pnlProject.Controls.Add(Me.txtUser)
        Me.pnlProject.Controls.Add(Me.lblUserName)
        Me.pnlProject.Controls.Add(Me.txtCompany)
        Me.pnlProject.Controls.Add(Me.lblCompany)
        Me.pnlProject.Controls.Add(Me.lblForestDistrict)
        Me.pnlProject.Controls.Add(Me.txtTenure)
        Me.pnlProject.Controls.Add(Me.lblTenure)
        Me.pnlProject.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.pnlProject.Location = New System.Drawing.Point(6, 6)
        Me.pnlProject.Name = "pnlProject"
        Me.pnlProject.Size = New System.Drawing.Size(988, 283)
        Me.pnlProject.TabIndex = 0
        Me.pnlProject.TabStop = False
        Me.pnlProject.Text = "Project Information"
        '
        'txtBaseYear
        '
        Me.txtBaseYear.Location = New System.Drawing.Point(140, 254)
        Me.txtBaseYear.Name = "txtBaseYear"
        Me.txtBaseYear.Size = New System.Drawing.Size(226, 20)
        Me.txtBaseYear.TabIndex = 19
        '
        'lblBaseYear
        '
        Me.lblBaseYear.AutoSize = True
        Me.lblBaseYear.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblBaseYear.Location = New System.Drawing.Point(8, 257)
        Me.lblBaseYear.Name = "lblBaseYear"
        Me.lblBaseYear.Size = New System.Drawing.Size(59, 13)
        Me.lblBaseYear.TabIndex = 18
        Me.lblBaseYear.Text = "Base Year:"
        '
        'txtForestDistrict
        '
        Me.txtForestDistrict.Location = New System.Drawing.Point(140, 123)
        Me.txtForestDistrict.Name = "txtForestDistrict"
        Me.txtForestDistrict.Size = New System.Drawing.Size(226, 20)
        Me.txtForestDistrict.TabIndex = 9
        '
        'lblModifiedOn
        '
        Me.lblModifiedOn.AutoSize = True
        Me.lblModifiedOn.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblModifiedOn.Location = New System.Drawing.Point(137, 176)
        Me.lblModifiedOn.Name = "lblModifiedOn"
        Me.lblModifiedOn.Size = New System.Drawing.Size(72, 13)
        Me.lblModifiedOn.TabIndex = 13
        Me.lblModifiedOn.Text = "May 10, 2013"
        '
        'lblMod
        '
        Me.lblMod.AutoSize = True
        Me.lblMod.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMod.Location = New System.Drawing.Point(7, 176)
        Me.lblMod.Name = "lblMod"
        Me.lblMod.Size = New System.Drawing.Size(73, 13)
        Me.lblMod.TabIndex = 12
        Me.lblMod.Text = "Last Modified:"
        '
        'lblCreatedOn
        '
        Me.lblCreatedOn.AutoSize = True
        Me.lblCreatedOn.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCreatedOn.Location = New System.Drawing.Point(137, 153)
        Me.lblCreatedOn.Name = "lblCreatedOn"
        Me.lblCreatedOn.Size = New System.Drawing.Size(63, 13)
        Me.lblCreatedOn.TabIndex = 11
        Me.lblCreatedOn.Text = "Jan 1, 2013"
        '
        'lblCreate
        '
        Me.lblCreate.AutoSize = True
        Me.lblCreate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCreate.Location = New System.Drawing.Point(8, 153)
        Me.lblCreate.Name = "lblCreate"
        Me.lblCreate.Size = New System.Drawing.Size(64, 13)
        Me.lblCreate.TabIndex = 10
        Me.lblCreate.Text = "Created On:"
        '
        'cmbDefaultBEC
        '
        Me.cmbDefaultBEC.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDefaultBEC.FormattingEnabled = True
        Me.cmbDefaultBEC.Location = New System.Drawing.Point(140, 227)
        Me.cmbDefaultBEC.Name = "cmbDefaultBEC"
        Me.cmbDefaultBEC.Size = New System.Drawing.Size(226, 21)
        Me.cmbDefaultBEC.TabIndex = 17
        '
        'lblDefaultBEC
        '
        Me.lblDefaultBEC.AutoSize = True
        Me.lblDefaultBEC.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDefaultBEC.Location = New System.Drawing.Point(8, 230)
        Me.lblDefaultBEC.Name = "lblDefaultBEC"
        Me.lblDefaultBEC.Size = New System.Drawing.Size(72, 13)
        Me.lblDefaultBEC.TabIndex = 16
        Me.lblDefaultBEC.Text = "BEC (default):"
        '
        'cmbCoastInterior
        '
        Me.cmbCoastInterior.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCoastInterior.FormattingEnabled = True
        Me.cmbCoastInterior.Items.AddRange(New Object() {"", "Coast", "Interior"})
        Me.cmbCoastInterior.Location = New System.Drawing.Point(140, 200)
        Me.cmbCoastInterior.Name = "cmbCoastInterior"
        Me.cmbCoastInterior.Size = New System.Drawing.Size(226, 21)
        Me.cmbCoastInterior.TabIndex = 15
        '
        'txtDescription
        '
        Me.txtDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDescription.Location = New System.Drawing.Point(391, 32)
        Me.txtDescription.Multiline = True
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtDescription.Size = New System.Drawing.Size(587, 242)
        Me.txtDescription.TabIndex = 21
        '
        'lblDescription
        '
        Me.lblDescription.AutoSize = True
        Me.lblDescription.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDescription.Location = New System.Drawing.Point(389, 16)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(63, 13)
        Me.lblDescription.TabIndex = 20
        Me.lblDescription.Text = "Description:"
        '
        'lblCoastInt
        '
        Me.lblCoastInt.AutoSize = True
        Me.lblCoastInt.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCoastInt.Location = New System.Drawing.Point(8, 203)
        Me.lblCoastInt.Name = "lblCoastInt"
        Me.lblCoastInt.Size = New System.Drawing.Size(74, 13)
        Me.lblCoastInt.TabIndex = 14
        Me.lblCoastInt.Text = "Coast/Interior:"
        '
        'txtScenarioNumber
        '
        Me.txtScenarioNumber.Location = New System.Drawing.Point(140, 97)
        Me.txtScenarioNumber.Name = "txtScenarioNumber"
        Me.txtScenarioNumber.Size = New System.Drawing.Size(226, 20)
        Me.txtScenarioNumber.TabIndex = 7
        '
        'lblScenarioNumber
        '
        Me.lblScenarioNumber.AutoSize = True
        Me.lblScenarioNumber.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblScenarioNumber.Location = New System.Drawing.Point(8, 100)
        Me.lblScenarioNumber.Name = "lblScenarioNumber"
        Me.lblScenarioNumber.Size = New System.Drawing.Size(92, 13)
        Me.lblScenarioNumber.TabIndex = 6
        Me.lblScenarioNumber.Text = "Scenario Number:"
        '
        'txtUser
        '
        Me.txtUser.Location = New System.Drawing.Point(140, 71)
        Me.txtUser.Name = "txtUser"
        Me.txtUser.Size = New System.Drawing.Size(226, 20)
        Me.txtUser.TabIndex = 5
        Me.txtUser.Text = "Pat Sample"
        '
        'lblUserName
        '
        Me.lblUserName.AutoSize = True
        Me.lblUserName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblUserName.Location = New System.Drawing.Point(8, 74)
        Me.lblUserName.Name = "lblUserName"
        Me.lblUserName.Size = New System.Drawing.Size(63, 13)
        Me.lblUserName.TabIndex = 4
        Me.lblUserName.Text = "User Name:"
        '
        'txtCompany
        '
        Me.txtCompany.Location = New System.Drawing.Point(140, 45)
        Me.txtCompany.Name = "txtCompany"
        Me.txtCompany.Size = New System.Drawing.Size(226, 20)
        Me.txtCompany.TabIndex = 3
        Me.txtCompany.Text = "Sample Forestry Inc."
        '
        'lblCompany
        '
        Me.lblCompany.AutoSize = True
        Me.lblCompany.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCompany.Location = New System.Drawing.Point(8, 48)
        Me.lblCompany.Name = "lblCompany"
        Me.lblCompany.Size = New System.Drawing.Size(85, 13)
        Me.lblCompany.TabIndex = 2
        Me.lblCompany.Text = "Company Name:"
        '
        'lblForestDistrict
        '
        Me.lblForestDistrict.AutoSize = True
        Me.lblForestDistrict.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblForestDistrict.Location = New System.Drawing.Point(8, 126)
        Me.lblForestDistrict.Name = "lblForestDistrict"
        Me.lblForestDistrict.Size = New System.Drawing.Size(74, 13)
        Me.lblForestDistrict.TabIndex = 8
        Me.lblForestDistrict.Text = "Forest District:"
        '
        'txtTenure
        '
        Me.txtTenure.Location = New System.Drawing.Point(140, 19)
        Me.txtTenure.Name = "txtTenure"
        Me.txtTenure.Size = New System.Drawing.Size(226, 20)
        Me.txtTenure.TabIndex = 1
        Me.txtTenure.Text = "W0123"
        '
        'lblTenure
        '
        Me.lblTenure.AutoSize = True
        Me.lblTenure.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTenure.Location = New System.Drawing.Point(8, 22)
        Me.lblTenure.Name = "lblTenure"
        Me.lblTenure.Size = New System.Drawing.Size(44, 13)
        Me.lblTenure.TabIndex = 0
        Me.lblTenure.Text = "Tenure:"
        '
        'tabPolygon
        '
        Me.tabPolygon.Controls.Add(Me.pnlScr)
        Me.tabPolygon.Controls.Add(Me.cmbSortOrder)
        Me.tabPolygon.Controls.Add(Me.cmbClassifier)
        Me.tabPolygon.Controls.Add(Me.lblGroup)
        Me.tabPolygon.Controls.Add(Me.tvwResultants)
        Me.tabPolygon.Controls.Add(Me.lblSort)
        Me.tabPolygon.Location = New System.Drawing.Point(4, 28)
        Me.tabPolygon.Name = "tabPolygon"
        Me.tabPolygon.Padding = New System.Windows.Forms.Padding(3)
        Me.tabPolygon.Size = New System.Drawing.Size(1162, 620)
        Me.tabPolygon.TabIndex = 0
        Me.tabPolygon.Text = "Polygon View"
        Me.tabPolygon.UseVisualStyleBackColor = True
        '
        'pnlScr
        '
        Me.pnlScr.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlScr.AutoScroll = True
        Me.pnlScr.Controls.Add(Me.chkYieldGraph)
        Me.pnlScr.Controls.Add(Me.chkVRI)
        Me.pnlScr.Controls.Add(Me.chkComments)
        Me.pnlScr.Controls.Add(Me.chkSmallMap)
        Me.pnlScr.Controls.Add(Me.pnlSilvSame)
        Me.pnlScr.Controls.Add(Me.pnlSilvNo)
        Me.pnlScr.Controls.Add(Me.pnlSilvPC)
        Me.pnlScr.Controls.Add(Me.pnlClass2)
        Me.pnlScr.Controls.Add(Me.pnlMapSmall)
        Me.pnlScr.Controls.Add(Me.pnlSilvReforest)
        Me.pnlScr.Controls.Add(Me.pnlArea)
        Me.pnlScr.Controls.Add(Me.pnlExisting)
        Me.pnlScr.Controls.Add(Me.lblMapPolySub)
        Me.pnlScr.Controls.Add(Me.pnlSummary)
        Me.pnlScr.Controls.Add(Me.pnlComments)
        Me.pnlScr.Controls.Add(Me.pnlVRI)
        Me.pnlScr.Location = New System.Drawing.Point(264, 0)
        Me.pnlScr.Name = "pnlScr"
        Me.pnlScr.Size = New System.Drawing.Size(894, 614)
        Me.pnlScr.TabIndex = 45
        '
        'chkYieldGraph
        '
        Me.chkYieldGraph.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkYieldGraph.AutoSize = True
        Me.chkYieldGraph.Checked = True
        Me.chkYieldGraph.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkYieldGraph.Location = New System.Drawing.Point(631, 4)
        Me.chkYieldGraph.Name = "chkYieldGraph"
        Me.chkYieldGraph.Size = New System.Drawing.Size(77, 23)
        Me.chkYieldGraph.TabIndex = 48
        Me.chkYieldGraph.Text = "Yield Graphs"
        Me.chkYieldGraph.UseVisualStyleBackColor = True
        '
        'chkVRI
        '
        Me.chkVRI.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkVRI.AutoSize = True
        Me.chkVRI.Location = New System.Drawing.Point(590, 4)
        Me.chkVRI.Name = "chkVRI"
        Me.chkVRI.Size = New System.Drawing.Size(35, 23)
        Me.chkVRI.TabIndex = 47
        Me.chkVRI.Text = "VRI"
        Me.chkVRI.UseVisualStyleBackColor = True
        '
        'chkComments
        '
        Me.chkComments.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkComments.AutoSize = True
        Me.chkComments.Location = New System.Drawing.Point(518, 4)
        Me.chkComments.Name = "chkComments"
        Me.chkComments.Size = New System.Drawing.Size(66, 23)
        Me.chkComments.TabIndex = 46
        Me.chkComments.Text = "Comments"
        Me.chkComments.UseVisualStyleBackColor = True
        '
        'chkSmallMap
        '
        Me.chkSmallMap.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkSmallMap.AutoSize = True
        Me.chkSmallMap.Checked = True
        Me.chkSmallMap.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSmallMap.Location = New System.Drawing.Point(446, 4)
        Me.chkSmallMap.Name = "chkSmallMap"
        Me.chkSmallMap.Size = New System.Drawing.Size(66, 23)
        Me.chkSmallMap.TabIndex = 45
        Me.chkSmallMap.Text = "Small Map"
        Me.chkSmallMap.UseVisualStyleBackColor = True
        '
        'pnlSilvSame
        '
        Me.pnlSilvSame.Controls.Add(Me.lblNoChange)
        Me.pnlSilvSame.Controls.Add(Me.txtRegenDelaySame)
        Me.pnlSilvSame.Controls.Add(Me.Label1)
        Me.pnlSilvSame.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.pnlSilvSame.Location = New System.Drawing.Point(715, 36)
        Me.pnlSilvSame.Name = "pnlSilvSame"
        Me.pnlSilvSame.Size = New System.Drawing.Size(350, 270)
        Me.pnlSilvSame.TabIndex = 7
        Me.pnlSilvSame.TabStop = False
        Me.pnlSilvSame.Text = "Reforest - No Change"
        Me.pnlSilvSame.Visible = False
        '
        'lblNoChange
        '
        Me.lblNoChange.AutoSize = True
        Me.lblNoChange.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNoChange.ForeColor = System.Drawing.Color.Black
        Me.lblNoChange.Location = New System.Drawing.Point(116, 212)
        Me.lblNoChange.Name = "lblNoChange"
        Me.lblNoChange.Size = New System.Drawing.Size(98, 20)
        Me.lblNoChange.TabIndex = 22
        Me.lblNoChange.Text = "No Change"
        '
        'txtRegenDelaySame
        '
        Me.txtRegenDelaySame.Location = New System.Drawing.Point(120, 70)
        Me.txtRegenDelaySame.Name = "txtRegenDelaySame"
        Me.txtRegenDelaySame.Size = New System.Drawing.Size(80, 20)
        Me.txtRegenDelaySame.TabIndex = 21
        Me.txtRegenDelaySame.Text = "2"
        Me.txtRegenDelaySame.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(6, 74)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(94, 13)
        Me.Label1.TabIndex = 20
        Me.Label1.Text = "Regen Delay (yrs):"
        '
        'pnlSilvNo
        '
        Me.pnlSilvNo.Controls.Add(Me.txtNoHarvReason)
        Me.pnlSilvNo.Controls.Add(Me.Label2)
        Me.pnlSilvNo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.pnlSilvNo.Location = New System.Drawing.Point(715, 438)
        Me.pnlSilvNo.Name = "pnlSilvNo"
        Me.pnlSilvNo.Size = New System.Drawing.Size(350, 124)
        Me.pnlSilvNo.TabIndex = 8
        Me.pnlSilvNo.TabStop = False
        Me.pnlSilvNo.Text = "Do Not Harvest"
        Me.pnlSilvNo.Visible = False
        '
        'txtNoHarvReason
        '
        Me.txtNoHarvReason.Location = New System.Drawing.Point(120, 18)
        Me.txtNoHarvReason.Multiline = True
        Me.txtNoHarvReason.Name = "txtNoHarvReason"
        Me.txtNoHarvReason.Size = New System.Drawing.Size(224, 100)
        Me.txtNoHarvReason.TabIndex = 21
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(11, 21)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(47, 13)
        Me.Label2.TabIndex = 20
        Me.Label2.Text = "Reason:"
        '
        'pnlSilvPC
        '
        Me.pnlSilvPC.Controls.Add(Me.cmbPCmeth)
        Me.pnlSilvPC.Controls.Add(Me.Label3)
        Me.pnlSilvPC.Controls.Add(Me.txtPCreentry)
        Me.pnlSilvPC.Controls.Add(Me.lblPCreentry)
        Me.pnlSilvPC.Controls.Add(Me.txtPCPerc)
        Me.pnlSilvPC.Controls.Add(Me.lblPCperc)
        Me.pnlSilvPC.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.pnlSilvPC.Location = New System.Drawing.Point(715, 312)
        Me.pnlSilvPC.Name = "pnlSilvPC"
        Me.pnlSilvPC.Size = New System.Drawing.Size(350, 120)
        Me.pnlSilvPC.TabIndex = 6
        Me.pnlSilvPC.TabStop = False
        Me.pnlSilvPC.Text = "Partial Cut"
        Me.pnlSilvPC.Visible = False
        '
        'cmbPCmeth
        '
        Me.cmbPCmeth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPCmeth.Enabled = False
        Me.cmbPCmeth.FormattingEnabled = True
        Me.cmbPCmeth.Items.AddRange(New Object() {"Average Age", "Multi-Age (new)"})
        Me.cmbPCmeth.Location = New System.Drawing.Point(120, 17)
        Me.cmbPCmeth.Name = "cmbPCmeth"
        Me.cmbPCmeth.Size = New System.Drawing.Size(224, 21)
        Me.cmbPCmeth.TabIndex = 37
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(6, 20)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(71, 13)
        Me.Label3.TabIndex = 36
        Me.Label3.Text = "Methodology:"
        '
        'txtPCreentry
        '
        Me.txtPCreentry.Location = New System.Drawing.Point(120, 71)
        Me.txtPCreentry.Name = "txtPCreentry"
        Me.txtPCreentry.Size = New System.Drawing.Size(60, 20)
        Me.txtPCreentry.TabIndex = 35
        Me.txtPCreentry.Text = "[30]"
        Me.txtPCreentry.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblPCreentry
        '
        Me.lblPCreentry.AutoSize = True
        Me.lblPCreentry.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPCreentry.Location = New System.Drawing.Point(6, 74)
        Me.lblPCreentry.Name = "lblPCreentry"
        Me.lblPCreentry.Size = New System.Drawing.Size(105, 13)
        Me.lblPCreentry.TabIndex = 34
        Me.lblPCreentry.Text = "Re-entry Period (yrs):"
        '
        'txtPCPerc
        '
        Me.txtPCPerc.Location = New System.Drawing.Point(120, 45)
        Me.txtPCPerc.Name = "txtPCPerc"
        Me.txtPCPerc.Size = New System.Drawing.Size(60, 20)
        Me.txtPCPerc.TabIndex = 33
        Me.txtPCPerc.Text = "[25]"
        Me.txtPCPerc.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblPCperc
        '
        Me.lblPCperc.AutoSize = True
        Me.lblPCperc.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPCperc.Location = New System.Drawing.Point(6, 48)
        Me.lblPCperc.Name = "lblPCperc"
        Me.lblPCperc.Size = New System.Drawing.Size(69, 13)
        Me.lblPCperc.TabIndex = 32
        Me.lblPCperc.Text = "Removal (%):"
        '
        'pnlClass2
        '
        Me.pnlClass2.Controls.Add(Me.lblBEC_szone_var)
        Me.pnlClass2.Controls.Add(Me.txtBEC_szone_var)
        Me.pnlClass2.Controls.Add(Me.pnlClass)
        Me.pnlClass2.Controls.Add(Me.lblBEC)
        Me.pnlClass2.Controls.Add(Me.cmbBEC)
        Me.pnlClass2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.pnlClass2.Location = New System.Drawing.Point(243, 29)
        Me.pnlClass2.Name = "pnlClass2"
        Me.pnlClass2.Size = New System.Drawing.Size(277, 196)
        Me.pnlClass2.TabIndex = 43
        Me.pnlClass2.TabStop = False
        Me.pnlClass2.Text = "Classifiers"
        Me.pnlClass2.Visible = False
        '
        'lblBEC_szone_var
        '
        Me.lblBEC_szone_var.AutoSize = True
        Me.lblBEC_szone_var.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblBEC_szone_var.Location = New System.Drawing.Point(157, 172)
        Me.lblBEC_szone_var.Name = "lblBEC_szone_var"
        Me.lblBEC_szone_var.Size = New System.Drawing.Size(31, 13)
        Me.lblBEC_szone_var.TabIndex = 4
        Me.lblBEC_szone_var.Text = "BEC:"
        '
        'txtBEC_szone_var
        '
        Me.txtBEC_szone_var.Location = New System.Drawing.Point(195, 168)
        Me.txtBEC_szone_var.Name = "txtBEC_szone_var"
        Me.txtBEC_szone_var.Size = New System.Drawing.Size(76, 20)
        Me.txtBEC_szone_var.TabIndex = 0
        Me.txtBEC_szone_var.Text = "ICH_xd_1"
        Me.tipWoodlot.SetToolTip(Me.txtBEC_szone_var, "Optional: BEC Zone with Sub Zone and Variant")
        '
        'pnlClass
        '
        Me.pnlClass.AutoScroll = True
        Me.pnlClass.Location = New System.Drawing.Point(2, 15)
        Me.pnlClass.Name = "pnlClass"
        Me.pnlClass.Size = New System.Drawing.Size(272, 148)
        Me.pnlClass.TabIndex = 0
        '
        'lblBEC
        '
        Me.lblBEC.AutoSize = True
        Me.lblBEC.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblBEC.Location = New System.Drawing.Point(4, 172)
        Me.lblBEC.Name = "lblBEC"
        Me.lblBEC.Size = New System.Drawing.Size(59, 13)
        Me.lblBEC.TabIndex = 1
        Me.lblBEC.Text = "BEC Zone:"
        '
        'cmbBEC
        '
        Me.cmbBEC.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBEC.FormattingEnabled = True
        Me.cmbBEC.Location = New System.Drawing.Point(69, 168)
        Me.cmbBEC.Name = "cmbBEC"
        Me.cmbBEC.Size = New System.Drawing.Size(71, 21)
        Me.cmbBEC.TabIndex = 2
        '
        'pnlMapSmall
        '
        Me.pnlMapSmall.Controls.Add(Me.pnlPolygon)
        Me.pnlMapSmall.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.pnlMapSmall.Location = New System.Drawing.Point(526, 29)
        Me.pnlMapSmall.Name = "pnlMapSmall"
        Me.pnlMapSmall.Size = New System.Drawing.Size(183, 196)
        Me.pnlMapSmall.TabIndex = 0
        Me.pnlMapSmall.TabStop = False
        Me.pnlMapSmall.Text = "Map"
        Me.pnlMapSmall.Visible = False
        '
        'pnlPolygon
        '
        Me.pnlPolygon.Location = New System.Drawing.Point(4, 15)
        Me.pnlPolygon.Name = "pnlPolygon"
        Me.pnlPolygon.Size = New System.Drawing.Size(175, 175)
        Me.pnlPolygon.TabIndex = 16
        '
        'pnlSilvReforest
        '
        Me.pnlSilvReforest.Controls.Add(Me.lblFharvErr)
        Me.pnlSilvReforest.Controls.Add(Me.cmdForestAdd)
        Me.pnlSilvReforest.Controls.Add(Me.pnlGraphF)
        Me.pnlSilvReforest.Controls.Add(Me.pnlForestF)
        Me.pnlSilvReforest.Controls.Add(Me.txtHarvF)
        Me.pnlSilvReforest.Controls.Add(Me.txtSiteIndexF)
        Me.pnlSilvReforest.Controls.Add(Me.txtRegenDelayF)
        Me.pnlSilvReforest.Controls.Add(Me.lblHarvAge2)
        Me.pnlSilvReforest.Controls.Add(Me.cmbReForest)
        Me.pnlSilvReforest.Controls.Add(Me.lblReforest)
        Me.pnlSilvReforest.Controls.Add(Me.lblRegen)
        Me.pnlSilvReforest.Controls.Add(Me.lblSI2)
        Me.pnlSilvReforest.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.pnlSilvReforest.Location = New System.Drawing.Point(359, 430)
        Me.pnlSilvReforest.Name = "pnlSilvReforest"
        Me.pnlSilvReforest.Size = New System.Drawing.Size(350, 449)
        Me.pnlSilvReforest.TabIndex = 2
        Me.pnlSilvReforest.TabStop = False
        Me.pnlSilvReforest.Text = "Reforest"
        Me.pnlSilvReforest.Visible = False
        '
        'lblFharvErr
        '
        Me.lblFharvErr.AutoSize = True
        Me.lblFharvErr.ForeColor = System.Drawing.Color.Maroon
        Me.lblFharvErr.Location = New System.Drawing.Point(186, 100)
        Me.lblFharvErr.Name = "lblFharvErr"
        Me.lblFharvErr.Size = New System.Drawing.Size(57, 13)
        Me.lblFharvErr.TabIndex = 32
        Me.lblFharvErr.Text = "lblFharvErr"
        Me.lblFharvErr.Visible = False
        '
        'cmdForestAdd
        '
        Me.cmdForestAdd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdForestAdd.Location = New System.Drawing.Point(318, 17)
        Me.cmdForestAdd.Name = "cmdForestAdd"
        Me.cmdForestAdd.Size = New System.Drawing.Size(26, 23)
        Me.cmdForestAdd.TabIndex = 30
        Me.cmdForestAdd.Text = "+"
        Me.cmdForestAdd.UseVisualStyleBackColor = True
        '
        'pnlGraphF
        '
        Me.pnlGraphF.Controls.Add(Me.cmdPlotsyF)
        Me.pnlGraphF.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pnlGraphF.Location = New System.Drawing.Point(1, 296)
        Me.pnlGraphF.Name = "pnlGraphF"
        Me.pnlGraphF.Size = New System.Drawing.Size(348, 150)
        Me.pnlGraphF.TabIndex = 29
        Me.pnlGraphF.Tag = "1"
        '
        'cmdPlotsyF
        '
        Me.cmdPlotsyF.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdPlotsyF.Image = CType(resources.GetObject("cmdPlotsyF.Image"), System.Drawing.Image)
        Me.cmdPlotsyF.Location = New System.Drawing.Point(310, 110)
        Me.cmdPlotsyF.Name = "cmdPlotsyF"
        Me.cmdPlotsyF.Size = New System.Drawing.Size(33, 37)
        Me.cmdPlotsyF.TabIndex = 33
        Me.cmdPlotsyF.UseVisualStyleBackColor = True
        '
        'pnlForestF
        '
        Me.pnlForestF.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pnlForestF.Location = New System.Drawing.Point(1, 125)
        Me.pnlForestF.Name = "pnlForestF"
        Me.pnlForestF.Size = New System.Drawing.Size(348, 172)
        Me.pnlForestF.TabIndex = 28
        Me.pnlForestF.Tag = "1"
        '
        'txtHarvF
        '
        Me.txtHarvF.Location = New System.Drawing.Point(120, 97)
        Me.txtHarvF.Name = "txtHarvF"
        Me.txtHarvF.Size = New System.Drawing.Size(60, 20)
        Me.txtHarvF.TabIndex = 22
        Me.txtHarvF.Text = "88"
        Me.txtHarvF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtSiteIndexF
        '
        Me.txtSiteIndexF.Location = New System.Drawing.Point(120, 45)
        Me.txtSiteIndexF.Name = "txtSiteIndexF"
        Me.txtSiteIndexF.Size = New System.Drawing.Size(60, 20)
        Me.txtSiteIndexF.TabIndex = 18
        Me.txtSiteIndexF.Text = "20"
        Me.txtSiteIndexF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtRegenDelayF
        '
        Me.txtRegenDelayF.Location = New System.Drawing.Point(120, 71)
        Me.txtRegenDelayF.Name = "txtRegenDelayF"
        Me.txtRegenDelayF.Size = New System.Drawing.Size(60, 20)
        Me.txtRegenDelayF.TabIndex = 19
        Me.txtRegenDelayF.Text = "2"
        Me.txtRegenDelayF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblHarvAge2
        '
        Me.lblHarvAge2.AutoSize = True
        Me.lblHarvAge2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblHarvAge2.Location = New System.Drawing.Point(7, 100)
        Me.lblHarvAge2.Name = "lblHarvAge2"
        Me.lblHarvAge2.Size = New System.Drawing.Size(91, 13)
        Me.lblHarvAge2.TabIndex = 26
        Me.lblHarvAge2.Text = "Harvest Age (yrs):"
        '
        'cmbReForest
        '
        Me.cmbReForest.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbReForest.FormattingEnabled = True
        Me.cmbReForest.Location = New System.Drawing.Point(120, 18)
        Me.cmbReForest.Name = "cmbReForest"
        Me.cmbReForest.Size = New System.Drawing.Size(197, 21)
        Me.cmbReForest.TabIndex = 11
        '
        'lblReforest
        '
        Me.lblReforest.AutoSize = True
        Me.lblReforest.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblReforest.Location = New System.Drawing.Point(7, 20)
        Me.lblReforest.Name = "lblReforest"
        Me.lblReforest.Size = New System.Drawing.Size(66, 13)
        Me.lblReforest.TabIndex = 14
        Me.lblReforest.Text = "Reforest To:"
        '
        'lblRegen
        '
        Me.lblRegen.AutoSize = True
        Me.lblRegen.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRegen.Location = New System.Drawing.Point(6, 74)
        Me.lblRegen.Name = "lblRegen"
        Me.lblRegen.Size = New System.Drawing.Size(94, 13)
        Me.lblRegen.TabIndex = 18
        Me.lblRegen.Text = "Regen Delay (yrs):"
        '
        'lblSI2
        '
        Me.lblSI2.AutoSize = True
        Me.lblSI2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSI2.Location = New System.Drawing.Point(7, 48)
        Me.lblSI2.Name = "lblSI2"
        Me.lblSI2.Size = New System.Drawing.Size(57, 13)
        Me.lblSI2.TabIndex = 17
        Me.lblSI2.Text = "Site Index:"
        '
        'pnlArea
        '
        Me.pnlArea.Controls.Add(Me.chkPartExclude)
        Me.pnlArea.Controls.Add(Me.txtAreaNet)
        Me.pnlArea.Controls.Add(Me.lblExreason)
        Me.pnlArea.Controls.Add(Me.lblAreaExcluded)
        Me.pnlArea.Controls.Add(Me.lblArea4)
        Me.pnlArea.Controls.Add(Me.lblArea3)
        Me.pnlArea.Controls.Add(Me.txtAreaRoads)
        Me.pnlArea.Controls.Add(Me.txtAreaExcluded)
        Me.pnlArea.Controls.Add(Me.lblArea1)
        Me.pnlArea.Controls.Add(Me.txtAreaGross)
        Me.pnlArea.Controls.Add(Me.txtAreaExcludeReason)
        Me.pnlArea.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.pnlArea.Location = New System.Drawing.Point(4, 29)
        Me.pnlArea.Name = "pnlArea"
        Me.pnlArea.Size = New System.Drawing.Size(233, 196)
        Me.pnlArea.TabIndex = 41
        Me.pnlArea.TabStop = False
        Me.pnlArea.Text = "Area"
        Me.pnlArea.Visible = False
        '
        'chkPartExclude
        '
        Me.chkPartExclude.AutoSize = True
        Me.chkPartExclude.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkPartExclude.Location = New System.Drawing.Point(10, 77)
        Me.chkPartExclude.Name = "chkPartExclude"
        Me.chkPartExclude.Size = New System.Drawing.Size(78, 17)
        Me.chkPartExclude.TabIndex = 45
        Me.chkPartExclude.Text = "Reduction:"
        Me.chkPartExclude.UseVisualStyleBackColor = True
        '
        'txtAreaNet
        '
        Me.txtAreaNet.BackColor = System.Drawing.SystemColors.ControlLight
        Me.txtAreaNet.Location = New System.Drawing.Point(162, 169)
        Me.txtAreaNet.Name = "txtAreaNet"
        Me.txtAreaNet.ReadOnly = True
        Me.txtAreaNet.Size = New System.Drawing.Size(63, 20)
        Me.txtAreaNet.TabIndex = 44
        Me.txtAreaNet.Text = "0.0000"
        Me.txtAreaNet.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblExreason
        '
        Me.lblExreason.AutoSize = True
        Me.lblExreason.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblExreason.Location = New System.Drawing.Point(27, 120)
        Me.lblExreason.Name = "lblExreason"
        Me.lblExreason.Size = New System.Drawing.Size(47, 13)
        Me.lblExreason.TabIndex = 43
        Me.lblExreason.Text = "Reason:"
        Me.lblExreason.Visible = False
        '
        'lblAreaExcluded
        '
        Me.lblAreaExcluded.AutoSize = True
        Me.lblAreaExcluded.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblAreaExcluded.Location = New System.Drawing.Point(27, 99)
        Me.lblAreaExcluded.Name = "lblAreaExcluded"
        Me.lblAreaExcluded.Size = New System.Drawing.Size(76, 13)
        Me.lblAreaExcluded.TabIndex = 41
        Me.lblAreaExcluded.Text = "Area (ha or %):"
        Me.lblAreaExcluded.Visible = False
        '
        'lblArea4
        '
        Me.lblArea4.AutoSize = True
        Me.lblArea4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblArea4.Location = New System.Drawing.Point(4, 172)
        Me.lblArea4.Name = "lblArea4"
        Me.lblArea4.Size = New System.Drawing.Size(73, 13)
        Me.lblArea4.TabIndex = 39
        Me.lblArea4.Text = "Net Area (ha):"
        '
        'lblArea3
        '
        Me.lblArea3.AutoSize = True
        Me.lblArea3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblArea3.Location = New System.Drawing.Point(4, 146)
        Me.lblArea3.Name = "lblArea3"
        Me.lblArea3.Size = New System.Drawing.Size(118, 13)
        Me.lblArea3.TabIndex = 37
        Me.lblArea3.Text = "Future Roads (ha or %):"
        '
        'txtAreaRoads
        '
        Me.txtAreaRoads.Location = New System.Drawing.Point(162, 143)
        Me.txtAreaRoads.Name = "txtAreaRoads"
        Me.txtAreaRoads.Size = New System.Drawing.Size(63, 20)
        Me.txtAreaRoads.TabIndex = 36
        Me.txtAreaRoads.Text = "2.0%"
        Me.txtAreaRoads.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtAreaExcluded
        '
        Me.txtAreaExcluded.Location = New System.Drawing.Point(162, 92)
        Me.txtAreaExcluded.Name = "txtAreaExcluded"
        Me.txtAreaExcluded.Size = New System.Drawing.Size(63, 20)
        Me.txtAreaExcluded.TabIndex = 34
        Me.txtAreaExcluded.Text = "0.0000"
        Me.txtAreaExcluded.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtAreaExcluded.Visible = False
        '
        'lblArea1
        '
        Me.lblArea1.AutoSize = True
        Me.lblArea1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblArea1.Location = New System.Drawing.Point(4, 21)
        Me.lblArea1.Name = "lblArea1"
        Me.lblArea1.Size = New System.Drawing.Size(83, 13)
        Me.lblArea1.TabIndex = 33
        Me.lblArea1.Text = "Gross Area (ha):"
        '
        'txtAreaGross
        '
        Me.txtAreaGross.Location = New System.Drawing.Point(162, 18)
        Me.txtAreaGross.Name = "txtAreaGross"
        Me.txtAreaGross.Size = New System.Drawing.Size(63, 20)
        Me.txtAreaGross.TabIndex = 20
        Me.txtAreaGross.Text = "[0.0000]"
        Me.txtAreaGross.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtAreaExcludeReason
        '
        Me.txtAreaExcludeReason.Location = New System.Drawing.Point(80, 117)
        Me.txtAreaExcludeReason.Name = "txtAreaExcludeReason"
        Me.txtAreaExcludeReason.Size = New System.Drawing.Size(145, 20)
        Me.txtAreaExcludeReason.TabIndex = 18
        Me.txtAreaExcludeReason.Visible = False
        '
        'pnlExisting
        '
        Me.pnlExisting.Controls.Add(Me.cmdCalcSIE)
        Me.pnlExisting.Controls.Add(Me.lblEharvErr)
        Me.pnlExisting.Controls.Add(Me.cmbSilvi)
        Me.pnlExisting.Controls.Add(Me.lblSilvi)
        Me.pnlExisting.Controls.Add(Me.pnlGraphE)
        Me.pnlExisting.Controls.Add(Me.pnlForestE)
        Me.pnlExisting.Controls.Add(Me.txtHarvE)
        Me.pnlExisting.Controls.Add(Me.txtSiteIndexE)
        Me.pnlExisting.Controls.Add(Me.lblSI1)
        Me.pnlExisting.Controls.Add(Me.txtAge)
        Me.pnlExisting.Controls.Add(Me.lblAge)
        Me.pnlExisting.Controls.Add(Me.lblYear)
        Me.pnlExisting.Controls.Add(Me.lblHarvAge1)
        Me.pnlExisting.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.pnlExisting.Location = New System.Drawing.Point(3, 430)
        Me.pnlExisting.Name = "pnlExisting"
        Me.pnlExisting.Size = New System.Drawing.Size(350, 449)
        Me.pnlExisting.TabIndex = 1
        Me.pnlExisting.TabStop = False
        Me.pnlExisting.Text = "Existing Forest"
        Me.pnlExisting.Visible = False
        '
        'cmdCalcSIE
        '
        Me.cmdCalcSIE.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCalcSIE.Location = New System.Drawing.Point(190, 42)
        Me.cmdCalcSIE.Name = "cmdCalcSIE"
        Me.cmdCalcSIE.Size = New System.Drawing.Size(89, 26)
        Me.cmdCalcSIE.TabIndex = 32
        Me.cmdCalcSIE.Text = "Calculate SI"
        Me.cmdCalcSIE.UseVisualStyleBackColor = True
        '
        'lblEharvErr
        '
        Me.lblEharvErr.AutoSize = True
        Me.lblEharvErr.ForeColor = System.Drawing.Color.Maroon
        Me.lblEharvErr.Location = New System.Drawing.Point(186, 100)
        Me.lblEharvErr.Name = "lblEharvErr"
        Me.lblEharvErr.Size = New System.Drawing.Size(58, 13)
        Me.lblEharvErr.TabIndex = 31
        Me.lblEharvErr.Text = "lblEharvErr"
        Me.lblEharvErr.Visible = False
        '
        'cmbSilvi
        '
        Me.cmbSilvi.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSilvi.FormattingEnabled = True
        Me.cmbSilvi.Location = New System.Drawing.Point(120, 17)
        Me.cmbSilvi.Name = "cmbSilvi"
        Me.cmbSilvi.Size = New System.Drawing.Size(224, 21)
        Me.cmbSilvi.TabIndex = 29
        '
        'lblSilvi
        '
        Me.lblSilvi.AutoSize = True
        Me.lblSilvi.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSilvi.Location = New System.Drawing.Point(6, 20)
        Me.lblSilvi.Name = "lblSilvi"
        Me.lblSilvi.Size = New System.Drawing.Size(98, 13)
        Me.lblSilvi.TabIndex = 30
        Me.lblSilvi.Text = "Silviculture System:"
        '
        'pnlGraphE
        '
        Me.pnlGraphE.Controls.Add(Me.cmdPlotsyE)
        Me.pnlGraphE.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pnlGraphE.Location = New System.Drawing.Point(1, 296)
        Me.pnlGraphE.Name = "pnlGraphE"
        Me.pnlGraphE.Size = New System.Drawing.Size(348, 150)
        Me.pnlGraphE.TabIndex = 28
        Me.pnlGraphE.Tag = "0"
        '
        'cmdPlotsyE
        '
        Me.cmdPlotsyE.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdPlotsyE.Image = CType(resources.GetObject("cmdPlotsyE.Image"), System.Drawing.Image)
        Me.cmdPlotsyE.Location = New System.Drawing.Point(310, 110)
        Me.cmdPlotsyE.Name = "cmdPlotsyE"
        Me.cmdPlotsyE.Size = New System.Drawing.Size(33, 37)
        Me.cmdPlotsyE.TabIndex = 33
        Me.cmdPlotsyE.UseVisualStyleBackColor = True
        '
        'pnlForestE
        '
        Me.pnlForestE.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pnlForestE.Location = New System.Drawing.Point(1, 125)
        Me.pnlForestE.Name = "pnlForestE"
        Me.pnlForestE.Size = New System.Drawing.Size(348, 172)
        Me.pnlForestE.TabIndex = 27
        Me.pnlForestE.Tag = "0"
        '
        'txtHarvE
        '
        Me.txtHarvE.Location = New System.Drawing.Point(120, 97)
        Me.txtHarvE.Name = "txtHarvE"
        Me.txtHarvE.Size = New System.Drawing.Size(60, 20)
        Me.txtHarvE.TabIndex = 26
        Me.txtHarvE.Text = "88"
        Me.txtHarvE.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtSiteIndexE
        '
        Me.txtSiteIndexE.Location = New System.Drawing.Point(120, 45)
        Me.txtSiteIndexE.Name = "txtSiteIndexE"
        Me.txtSiteIndexE.Size = New System.Drawing.Size(60, 20)
        Me.txtSiteIndexE.TabIndex = 15
        Me.txtSiteIndexE.Text = "18"
        Me.txtSiteIndexE.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblSI1
        '
        Me.lblSI1.AutoSize = True
        Me.lblSI1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSI1.Location = New System.Drawing.Point(6, 48)
        Me.lblSI1.Name = "lblSI1"
        Me.lblSI1.Size = New System.Drawing.Size(74, 13)
        Me.lblSI1.TabIndex = 14
        Me.lblSI1.Text = "Site Index (m):"
        '
        'txtAge
        '
        Me.txtAge.Location = New System.Drawing.Point(120, 71)
        Me.txtAge.Name = "txtAge"
        Me.txtAge.Size = New System.Drawing.Size(60, 20)
        Me.txtAge.TabIndex = 7
        Me.txtAge.Text = "63"
        Me.txtAge.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblAge
        '
        Me.lblAge.AutoSize = True
        Me.lblAge.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblAge.Location = New System.Drawing.Point(6, 74)
        Me.lblAge.Name = "lblAge"
        Me.lblAge.Size = New System.Drawing.Size(51, 13)
        Me.lblAge.TabIndex = 6
        Me.lblAge.Text = "Age (yrs):"
        '
        'lblYear
        '
        Me.lblYear.AutoSize = True
        Me.lblYear.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblYear.Location = New System.Drawing.Point(186, 74)
        Me.lblYear.Name = "lblYear"
        Me.lblYear.Size = New System.Drawing.Size(60, 13)
        Me.lblYear.TabIndex = 9
        Me.lblYear.Text = "= est. 1950"
        '
        'lblHarvAge1
        '
        Me.lblHarvAge1.AutoSize = True
        Me.lblHarvAge1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblHarvAge1.Location = New System.Drawing.Point(6, 100)
        Me.lblHarvAge1.Name = "lblHarvAge1"
        Me.lblHarvAge1.Size = New System.Drawing.Size(91, 13)
        Me.lblHarvAge1.TabIndex = 21
        Me.lblHarvAge1.Text = "Harvest Age (yrs):"
        '
        'lblMapPolySub
        '
        Me.lblMapPolySub.AutoSize = True
        Me.lblMapPolySub.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblMapPolySub.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblMapPolySub.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMapPolySub.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMapPolySub.Location = New System.Drawing.Point(8, 7)
        Me.lblMapPolySub.Name = "lblMapPolySub"
        Me.lblMapPolySub.Size = New System.Drawing.Size(38, 16)
        Me.lblMapPolySub.TabIndex = 19
        Me.lblMapPolySub.Text = "map"
        '
        'pnlSummary
        '
        Me.pnlSummary.Controls.Add(Me.lsvSummary)
        Me.pnlSummary.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.pnlSummary.Location = New System.Drawing.Point(714, 568)
        Me.pnlSummary.Name = "pnlSummary"
        Me.pnlSummary.Size = New System.Drawing.Size(708, 551)
        Me.pnlSummary.TabIndex = 9
        Me.pnlSummary.TabStop = False
        Me.pnlSummary.Text = "Summary"
        Me.pnlSummary.Visible = False
        '
        'lsvSummary
        '
        Me.lsvSummary.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lsvSummary.Location = New System.Drawing.Point(6, 24)
        Me.lsvSummary.Name = "lsvSummary"
        Me.lsvSummary.Size = New System.Drawing.Size(693, 517)
        Me.lsvSummary.TabIndex = 0
        Me.lsvSummary.UseCompatibleStateImageBehavior = False
        '
        'pnlComments
        '
        Me.pnlComments.Controls.Add(Me.txtComment)
        Me.pnlComments.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.pnlComments.Location = New System.Drawing.Point(1, 231)
        Me.pnlComments.Name = "pnlComments"
        Me.pnlComments.Size = New System.Drawing.Size(708, 96)
        Me.pnlComments.TabIndex = 44
        Me.pnlComments.TabStop = False
        Me.pnlComments.Text = "Comments"
        Me.pnlComments.Visible = False
        '
        'txtComment
        '
        Me.txtComment.Location = New System.Drawing.Point(6, 17)
        Me.txtComment.Multiline = True
        Me.txtComment.Name = "txtComment"
        Me.txtComment.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtComment.Size = New System.Drawing.Size(696, 70)
        Me.txtComment.TabIndex = 0
        '
        'pnlVRI
        '
        Me.pnlVRI.Controls.Add(Me.pnlVRIimg)
        Me.pnlVRI.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.pnlVRI.Location = New System.Drawing.Point(4, 328)
        Me.pnlVRI.Name = "pnlVRI"
        Me.pnlVRI.Size = New System.Drawing.Size(705, 230)
        Me.pnlVRI.TabIndex = 3
        Me.pnlVRI.TabStop = False
        Me.pnlVRI.Text = "VRI"
        Me.pnlVRI.Visible = False
        '
        'pnlVRIimg
        '
        Me.pnlVRIimg.Controls.Add(Me.lblVRIVol)
        Me.pnlVRIimg.Controls.Add(Me.optVRIvol175)
        Me.pnlVRIimg.Controls.Add(Me.optVRIvol125)
        Me.pnlVRIimg.Location = New System.Drawing.Point(6, 15)
        Me.pnlVRIimg.Name = "pnlVRIimg"
        Me.pnlVRIimg.Size = New System.Drawing.Size(696, 210)
        Me.pnlVRIimg.TabIndex = 0
        '
        'lblVRIVol
        '
        Me.lblVRIVol.AutoSize = True
        Me.lblVRIVol.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblVRIVol.Location = New System.Drawing.Point(327, 192)
        Me.lblVRIVol.Name = "lblVRIVol"
        Me.lblVRIVol.Size = New System.Drawing.Size(216, 13)
        Me.lblVRIVol.TabIndex = 2
        Me.lblVRIVol.Text = "Volumes are net merch. (m³/ha) at utilization:"
        '
        'optVRIvol175
        '
        Me.optVRIvol175.AutoSize = True
        Me.optVRIvol175.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optVRIvol175.Location = New System.Drawing.Point(624, 190)
        Me.optVRIvol175.Name = "optVRIvol175"
        Me.optVRIvol175.Size = New System.Drawing.Size(69, 17)
        Me.optVRIvol175.TabIndex = 1
        Me.optVRIvol175.Text = "17.5 (cm)"
        Me.optVRIvol175.UseVisualStyleBackColor = True
        '
        'optVRIvol125
        '
        Me.optVRIvol125.AutoSize = True
        Me.optVRIvol125.Checked = True
        Me.optVRIvol125.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optVRIvol125.Location = New System.Drawing.Point(549, 190)
        Me.optVRIvol125.Name = "optVRIvol125"
        Me.optVRIvol125.Size = New System.Drawing.Size(69, 17)
        Me.optVRIvol125.TabIndex = 0
        Me.optVRIvol125.TabStop = True
        Me.optVRIvol125.Text = "12.5 (cm)"
        Me.optVRIvol125.UseVisualStyleBackColor = True
        '
        'cmbSortOrder
        '
        Me.cmbSortOrder.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSortOrder.FormattingEnabled = True
        Me.cmbSortOrder.Items.AddRange(New Object() {"Name", "Age", "Harvest Order (option 1)", "Harvest Order (option 2)"})
        Me.cmbSortOrder.Location = New System.Drawing.Point(75, 33)
        Me.cmbSortOrder.Name = "cmbSortOrder"
        Me.cmbSortOrder.Size = New System.Drawing.Size(183, 21)
        Me.cmbSortOrder.TabIndex = 5
        '
        'cmbClassifier
        '
        Me.cmbClassifier.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbClassifier.FormattingEnabled = True
        Me.cmbClassifier.Location = New System.Drawing.Point(75, 6)
        Me.cmbClassifier.Name = "cmbClassifier"
        Me.cmbClassifier.Size = New System.Drawing.Size(183, 21)
        Me.cmbClassifier.TabIndex = 1
        '
        'lblGroup
        '
        Me.lblGroup.AutoSize = True
        Me.lblGroup.Location = New System.Drawing.Point(6, 9)
        Me.lblGroup.Name = "lblGroup"
        Me.lblGroup.Size = New System.Drawing.Size(54, 13)
        Me.lblGroup.TabIndex = 2
        Me.lblGroup.Text = "Group By:"
        '
        'tvwResultants
        '
        Me.tvwResultants.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.tvwResultants.HideSelection = False
        Me.tvwResultants.ImageKey = "Folder"
        Me.tvwResultants.ImageList = Me.imlTree
        Me.tvwResultants.Location = New System.Drawing.Point(6, 60)
        Me.tvwResultants.Name = "tvwResultants"
        Me.tvwResultants.SelectedImageIndex = 0
        Me.tvwResultants.Size = New System.Drawing.Size(252, 556)
        Me.tvwResultants.TabIndex = 0
        '
        'imlTree
        '
        Me.imlTree.ImageStream = CType(resources.GetObject("imlTree.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlTree.TransparentColor = System.Drawing.Color.Transparent
        Me.imlTree.Images.SetKeyName(0, "Folder.ico")
        Me.imlTree.Images.SetKeyName(1, "selected.ico")
        Me.imlTree.Images.SetKeyName(2, "issue.ico")
        Me.imlTree.Images.SetKeyName(3, "gray.ico")
        Me.imlTree.Images.SetKeyName(4, "notharv.ico")
        Me.imlTree.Images.SetKeyName(5, "yellow.ico")
        Me.imlTree.Images.SetKeyName(6, "harv.ico")
        Me.imlTree.Images.SetKeyName(7, "blue.ico")
        Me.imlTree.Images.SetKeyName(8, "piece.ico")
        '
        'lblSort
        '
        Me.lblSort.AutoSize = True
        Me.lblSort.Location = New System.Drawing.Point(6, 36)
        Me.lblSort.Name = "lblSort"
        Me.lblSort.Size = New System.Drawing.Size(44, 13)
        Me.lblSort.TabIndex = 3
        Me.lblSort.Text = "Sort By:"
        '
        'tabTabular
        '
        Me.tabTabular.Controls.Add(Me.chkDesc)
        Me.tabTabular.Controls.Add(Me.chkSelectedOnly)
        Me.tabTabular.Controls.Add(Me.lstEdit)
        Me.tabTabular.Controls.Add(Me.cmdRowsEdit)
        Me.tabTabular.Controls.Add(Me.lblRowFilter)
        Me.tabTabular.Controls.Add(Me.cmbRowFilter)
        Me.tabTabular.Controls.Add(Me.chkFriendlyColHeaders)
        Me.tabTabular.Controls.Add(Me.txtEdit)
        Me.tabTabular.Controls.Add(Me.cmdColumnsEdit)
        Me.tabTabular.Controls.Add(Me.lblColFilter)
        Me.tabTabular.Controls.Add(Me.cmbColFilter)
        Me.tabTabular.Controls.Add(Me.grd)
        Me.tabTabular.Location = New System.Drawing.Point(4, 28)
        Me.tabTabular.Name = "tabTabular"
        Me.tabTabular.Padding = New System.Windows.Forms.Padding(3)
        Me.tabTabular.Size = New System.Drawing.Size(1162, 620)
        Me.tabTabular.TabIndex = 1
        Me.tabTabular.Text = "Tabular View"
        Me.tabTabular.UseVisualStyleBackColor = True
        '
        'chkDesc
        '
        Me.chkDesc.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkDesc.AutoSize = True
        Me.chkDesc.Location = New System.Drawing.Point(905, 7)
        Me.chkDesc.Name = "chkDesc"
        Me.chkDesc.Size = New System.Drawing.Size(86, 23)
        Me.chkDesc.TabIndex = 12
        Me.chkDesc.Text = "Expand Codes"
        Me.chkDesc.UseVisualStyleBackColor = True
        '
        'chkSelectedOnly
        '
        Me.chkSelectedOnly.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkSelectedOnly.AutoSize = True
        Me.chkSelectedOnly.Image = CType(resources.GetObject("chkSelectedOnly.Image"), System.Drawing.Image)
        Me.chkSelectedOnly.Location = New System.Drawing.Point(698, 7)
        Me.chkSelectedOnly.Name = "chkSelectedOnly"
        Me.chkSelectedOnly.Size = New System.Drawing.Size(99, 23)
        Me.chkSelectedOnly.TabIndex = 11
        Me.chkSelectedOnly.Text = "Selected Only"
        Me.chkSelectedOnly.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.chkSelectedOnly.UseVisualStyleBackColor = True
        '
        'lstEdit
        '
        Me.lstEdit.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.lstEdit.FormattingEnabled = True
        Me.lstEdit.Location = New System.Drawing.Point(136, 60)
        Me.lstEdit.Name = "lstEdit"
        Me.lstEdit.Size = New System.Drawing.Size(134, 108)
        Me.lstEdit.TabIndex = 10
        Me.lstEdit.Visible = False
        '
        'cmdRowsEdit
        '
        Me.cmdRowsEdit.Location = New System.Drawing.Point(616, 7)
        Me.cmdRowsEdit.Name = "cmdRowsEdit"
        Me.cmdRowsEdit.Size = New System.Drawing.Size(61, 23)
        Me.cmdRowsEdit.TabIndex = 9
        Me.cmdRowsEdit.Text = "Edit..."
        Me.cmdRowsEdit.UseVisualStyleBackColor = True
        '
        'lblRowFilter
        '
        Me.lblRowFilter.AutoSize = True
        Me.lblRowFilter.Location = New System.Drawing.Point(359, 11)
        Me.lblRowFilter.Name = "lblRowFilter"
        Me.lblRowFilter.Size = New System.Drawing.Size(57, 13)
        Me.lblRowFilter.TabIndex = 8
        Me.lblRowFilter.Text = "Row Filter:"
        '
        'cmbRowFilter
        '
        Me.cmbRowFilter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRowFilter.FormattingEnabled = True
        Me.cmbRowFilter.Location = New System.Drawing.Point(422, 8)
        Me.cmbRowFilter.Name = "cmbRowFilter"
        Me.cmbRowFilter.Size = New System.Drawing.Size(193, 21)
        Me.cmbRowFilter.TabIndex = 7
        '
        'chkFriendlyColHeaders
        '
        Me.chkFriendlyColHeaders.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkFriendlyColHeaders.AutoSize = True
        Me.chkFriendlyColHeaders.Checked = True
        Me.chkFriendlyColHeaders.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkFriendlyColHeaders.Location = New System.Drawing.Point(803, 7)
        Me.chkFriendlyColHeaders.Name = "chkFriendlyColHeaders"
        Me.chkFriendlyColHeaders.Size = New System.Drawing.Size(96, 23)
        Me.chkFriendlyColHeaders.TabIndex = 6
        Me.chkFriendlyColHeaders.Text = "Friendly Headers"
        Me.chkFriendlyColHeaders.UseVisualStyleBackColor = True
        '
        'txtEdit
        '
        Me.txtEdit.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtEdit.Location = New System.Drawing.Point(30, 60)
        Me.txtEdit.Multiline = True
        Me.txtEdit.Name = "txtEdit"
        Me.txtEdit.Size = New System.Drawing.Size(100, 20)
        Me.txtEdit.TabIndex = 5
        Me.txtEdit.Visible = False
        Me.txtEdit.WordWrap = False
        '
        'cmdColumnsEdit
        '
        Me.cmdColumnsEdit.Location = New System.Drawing.Point(276, 7)
        Me.cmdColumnsEdit.Name = "cmdColumnsEdit"
        Me.cmdColumnsEdit.Size = New System.Drawing.Size(61, 23)
        Me.cmdColumnsEdit.TabIndex = 3
        Me.cmdColumnsEdit.Text = "Edit..."
        Me.cmdColumnsEdit.UseVisualStyleBackColor = True
        '
        'lblColFilter
        '
        Me.lblColFilter.AutoSize = True
        Me.lblColFilter.Location = New System.Drawing.Point(6, 11)
        Me.lblColFilter.Name = "lblColFilter"
        Me.lblColFilter.Size = New System.Drawing.Size(70, 13)
        Me.lblColFilter.TabIndex = 2
        Me.lblColFilter.Text = "Column Filter:"
        '
        'cmbColFilter
        '
        Me.cmbColFilter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbColFilter.FormattingEnabled = True
        Me.cmbColFilter.Location = New System.Drawing.Point(82, 8)
        Me.cmbColFilter.Name = "cmbColFilter"
        Me.cmbColFilter.Size = New System.Drawing.Size(193, 21)
        Me.cmbColFilter.TabIndex = 1
        '
        'grd
        '
        Me.grd.AllowUserToAddRows = False
        Me.grd.AllowUserToDeleteRows = False
        Me.grd.AllowUserToOrderColumns = True
        Me.grd.AllowUserToResizeRows = False
        Me.grd.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grd.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grd.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.grd.ColumnHeadersHeight = 80
        Me.grd.ContextMenuStrip = Me.mncTable
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grd.DefaultCellStyle = DataGridViewCellStyle5
        Me.grd.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.grd.Location = New System.Drawing.Point(3, 34)
        Me.grd.Name = "grd"
        Me.grd.ReadOnly = True
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grd.RowHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.grd.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.grd.Size = New System.Drawing.Size(1156, 585)
        Me.grd.TabIndex = 0
        '
        'mncTable
        '
        Me.mncTable.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.mncTable.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFillDown, Me.mnuCopy, Me.mnuPaste, Me.mnuEdit, Me.MakeSelectedSelectedToolStripMenuItem, Me.mnuSelectNone})
        Me.mncTable.Name = "mncTable"
        Me.mncTable.Size = New System.Drawing.Size(212, 160)
        '
        'mnuFillDown
        '
        Me.mnuFillDown.Image = CType(resources.GetObject("mnuFillDown.Image"), System.Drawing.Image)
        Me.mnuFillDown.Name = "mnuFillDown"
        Me.mnuFillDown.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D), System.Windows.Forms.Keys)
        Me.mnuFillDown.Size = New System.Drawing.Size(211, 26)
        Me.mnuFillDown.Text = "Fill Down"
        '
        'mnuCopy
        '
        Me.mnuCopy.Image = CType(resources.GetObject("mnuCopy.Image"), System.Drawing.Image)
        Me.mnuCopy.Name = "mnuCopy"
        Me.mnuCopy.Size = New System.Drawing.Size(211, 26)
        Me.mnuCopy.Text = "Copy Selected"
        '
        'mnuPaste
        '
        Me.mnuPaste.Image = CType(resources.GetObject("mnuPaste.Image"), System.Drawing.Image)
        Me.mnuPaste.Name = "mnuPaste"
        Me.mnuPaste.Size = New System.Drawing.Size(211, 26)
        Me.mnuPaste.Text = "Paste"
        Me.mnuPaste.Visible = False
        '
        'mnuEdit
        '
        Me.mnuEdit.Image = CType(resources.GetObject("mnuEdit.Image"), System.Drawing.Image)
        Me.mnuEdit.Name = "mnuEdit"
        Me.mnuEdit.Size = New System.Drawing.Size(211, 26)
        Me.mnuEdit.Text = "Edit Selected"
        '
        'MakeSelectedSelectedToolStripMenuItem
        '
        Me.MakeSelectedSelectedToolStripMenuItem.Image = CType(resources.GetObject("MakeSelectedSelectedToolStripMenuItem.Image"), System.Drawing.Image)
        Me.MakeSelectedSelectedToolStripMenuItem.Name = "MakeSelectedSelectedToolStripMenuItem"
        Me.MakeSelectedSelectedToolStripMenuItem.Size = New System.Drawing.Size(211, 26)
        Me.MakeSelectedSelectedToolStripMenuItem.Text = "Make Selected ""Selected"""
        '
        'mnuSelectNone
        '
        Me.mnuSelectNone.Name = "mnuSelectNone"
        Me.mnuSelectNone.Size = New System.Drawing.Size(211, 26)
        Me.mnuSelectNone.Text = "Select None"
        '
        'tabMap
        '
        Me.tabMap.Controls.Add(Me.picMap)
        Me.tabMap.Location = New System.Drawing.Point(4, 28)
        Me.tabMap.Name = "tabMap"
        Me.tabMap.Size = New System.Drawing.Size(1162, 620)
        Me.tabMap.TabIndex = 2
        Me.tabMap.Text = "Map View"
        Me.tabMap.UseVisualStyleBackColor = True
        '
        'picMap
        '
        Me.picMap.BackColor = System.Drawing.Color.MintCream
        Me.picMap.Controls.Add(Me.pnlLegend)
        Me.picMap.Cursor = System.Windows.Forms.Cursors.Cross
        Me.picMap.Dock = System.Windows.Forms.DockStyle.Fill
        Me.picMap.Location = New System.Drawing.Point(0, 0)
        Me.picMap.Name = "picMap"
        Me.picMap.Size = New System.Drawing.Size(1162, 620)
        Me.picMap.TabIndex = 2
        '
        'pnlLegend
        '
        Me.pnlLegend.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlLegend.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.pnlLegend.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlLegend.Controls.Add(Me.lblLegend)
        Me.pnlLegend.Controls.Add(Me.lstLegend)
        Me.pnlLegend.Location = New System.Drawing.Point(964, 7)
        Me.pnlLegend.Name = "pnlLegend"
        Me.pnlLegend.Size = New System.Drawing.Size(192, 212)
        Me.pnlLegend.TabIndex = 1
        '
        'lblLegend
        '
        Me.lblLegend.AutoSize = True
        Me.lblLegend.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLegend.Location = New System.Drawing.Point(2, 3)
        Me.lblLegend.Name = "lblLegend"
        Me.lblLegend.Size = New System.Drawing.Size(49, 13)
        Me.lblLegend.TabIndex = 1
        Me.lblLegend.Text = "Legend"
        '
        'lstLegend
        '
        Me.lstLegend.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstLegend.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.lstLegend.FormattingEnabled = True
        Me.lstLegend.Location = New System.Drawing.Point(3, 19)
        Me.lstLegend.Name = "lstLegend"
        Me.lstLegend.Size = New System.Drawing.Size(184, 186)
        Me.lstLegend.TabIndex = 0
        '
        'tabCalc
        '
        Me.tabCalc.Controls.Add(Me.fraOrder)
        Me.tabCalc.Controls.Add(Me.fraGraph)
        Me.tabCalc.Controls.Add(Me.fraHarvest)
        Me.tabCalc.Controls.Add(Me.fraCalc)
        Me.tabCalc.Controls.Add(Me.fraConst)
        Me.tabCalc.Controls.Add(Me.fraPriority)
        Me.tabCalc.Location = New System.Drawing.Point(4, 28)
        Me.tabCalc.Name = "tabCalc"
        Me.tabCalc.Size = New System.Drawing.Size(1162, 620)
        Me.tabCalc.TabIndex = 3
        Me.tabCalc.Text = "Calculations"
        Me.tabCalc.UseVisualStyleBackColor = True
        '
        'fraOrder
        '
        Me.fraOrder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.fraOrder.Controls.Add(Me.picHarvTitle)
        Me.fraOrder.Controls.Add(Me.cmdOrderNone)
        Me.fraOrder.Controls.Add(Me.cmdOrderNext)
        Me.fraOrder.Controls.Add(Me.cmdOrderDown)
        Me.fraOrder.Controls.Add(Me.cmdOrderUp)
        Me.fraOrder.Controls.Add(Me.cmdOrderFirst)
        Me.fraOrder.Controls.Add(Me.lstHarvOrder)
        Me.fraOrder.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.fraOrder.Location = New System.Drawing.Point(5, 134)
        Me.fraOrder.Name = "fraOrder"
        Me.fraOrder.Size = New System.Drawing.Size(353, 251)
        Me.fraOrder.TabIndex = 5
        Me.fraOrder.TabStop = False
        Me.fraOrder.Text = "Harvest Order"
        '
        'picHarvTitle
        '
        Me.picHarvTitle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picHarvTitle.Location = New System.Drawing.Point(67, 17)
        Me.picHarvTitle.Name = "picHarvTitle"
        Me.picHarvTitle.Size = New System.Drawing.Size(280, 14)
        Me.picHarvTitle.TabIndex = 6
        Me.picHarvTitle.TabStop = False
        '
        'cmdOrderNone
        '
        Me.cmdOrderNone.Enabled = False
        Me.cmdOrderNone.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOrderNone.Location = New System.Drawing.Point(7, 143)
        Me.cmdOrderNone.Name = "cmdOrderNone"
        Me.cmdOrderNone.Size = New System.Drawing.Size(56, 25)
        Me.cmdOrderNone.TabIndex = 5
        Me.cmdOrderNone.Text = "none"
        Me.cmdOrderNone.UseVisualStyleBackColor = True
        '
        'cmdOrderNext
        '
        Me.cmdOrderNext.Enabled = False
        Me.cmdOrderNext.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOrderNext.Location = New System.Drawing.Point(7, 115)
        Me.cmdOrderNext.Name = "cmdOrderNext"
        Me.cmdOrderNext.Size = New System.Drawing.Size(56, 25)
        Me.cmdOrderNext.TabIndex = 4
        Me.cmdOrderNext.Text = "Next"
        Me.cmdOrderNext.UseVisualStyleBackColor = True
        '
        'cmdOrderDown
        '
        Me.cmdOrderDown.Enabled = False
        Me.cmdOrderDown.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOrderDown.Location = New System.Drawing.Point(7, 87)
        Me.cmdOrderDown.Name = "cmdOrderDown"
        Me.cmdOrderDown.Size = New System.Drawing.Size(56, 25)
        Me.cmdOrderDown.TabIndex = 3
        Me.cmdOrderDown.Text = "Down"
        Me.cmdOrderDown.UseVisualStyleBackColor = True
        '
        'cmdOrderUp
        '
        Me.cmdOrderUp.Enabled = False
        Me.cmdOrderUp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOrderUp.Location = New System.Drawing.Point(7, 59)
        Me.cmdOrderUp.Name = "cmdOrderUp"
        Me.cmdOrderUp.Size = New System.Drawing.Size(56, 25)
        Me.cmdOrderUp.TabIndex = 2
        Me.cmdOrderUp.Text = "Up"
        Me.cmdOrderUp.UseVisualStyleBackColor = True
        '
        'cmdOrderFirst
        '
        Me.cmdOrderFirst.Enabled = False
        Me.cmdOrderFirst.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOrderFirst.Location = New System.Drawing.Point(7, 31)
        Me.cmdOrderFirst.Name = "cmdOrderFirst"
        Me.cmdOrderFirst.Size = New System.Drawing.Size(56, 25)
        Me.cmdOrderFirst.TabIndex = 1
        Me.cmdOrderFirst.Text = "First"
        Me.cmdOrderFirst.UseVisualStyleBackColor = True
        '
        'lstHarvOrder
        '
        Me.lstHarvOrder.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstHarvOrder.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.lstHarvOrder.FormattingEnabled = True
        Me.lstHarvOrder.Location = New System.Drawing.Point(67, 31)
        Me.lstHarvOrder.Name = "lstHarvOrder"
        Me.lstHarvOrder.Size = New System.Drawing.Size(279, 212)
        Me.lstHarvOrder.TabIndex = 0
        '
        'fraGraph
        '
        Me.fraGraph.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fraGraph.Controls.Add(Me.cmdPlotsyW)
        Me.fraGraph.Controls.Add(Me.picCalc)
        Me.fraGraph.Controls.Add(Me.lblYieldYAxisLabel)
        Me.fraGraph.Controls.Add(Me.lblYieldYAxisMax)
        Me.fraGraph.Controls.Add(Me.lblYieldYAxisMin)
        Me.fraGraph.Controls.Add(Me.lblYieldXAxisLabel)
        Me.fraGraph.Controls.Add(Me.lblYieldXAxisMin)
        Me.fraGraph.Controls.Add(Me.lblYieldXAxisMax)
        Me.fraGraph.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.fraGraph.Location = New System.Drawing.Point(367, 391)
        Me.fraGraph.Name = "fraGraph"
        Me.fraGraph.Padding = New System.Windows.Forms.Padding(0)
        Me.fraGraph.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraGraph.Size = New System.Drawing.Size(788, 228)
        Me.fraGraph.TabIndex = 1
        Me.fraGraph.TabStop = False
        Me.fraGraph.Text = "Standing Volume / Time"
        '
        'cmdPlotsyW
        '
        Me.cmdPlotsyW.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdPlotsyW.Enabled = False
        Me.cmdPlotsyW.Image = CType(resources.GetObject("cmdPlotsyW.Image"), System.Drawing.Image)
        Me.cmdPlotsyW.Location = New System.Drawing.Point(6, 185)
        Me.cmdPlotsyW.Name = "cmdPlotsyW"
        Me.cmdPlotsyW.Size = New System.Drawing.Size(33, 37)
        Me.cmdPlotsyW.TabIndex = 32
        Me.cmdPlotsyW.UseVisualStyleBackColor = True
        '
        'picCalc
        '
        Me.picCalc.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picCalc.BackColor = System.Drawing.SystemColors.Window
        Me.picCalc.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picCalc.Cursor = System.Windows.Forms.Cursors.Cross
        Me.picCalc.ForeColor = System.Drawing.SystemColors.WindowText
        Me.picCalc.Location = New System.Drawing.Point(75, 16)
        Me.picCalc.Name = "picCalc"
        Me.picCalc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picCalc.Size = New System.Drawing.Size(708, 190)
        Me.picCalc.TabIndex = 25
        Me.picCalc.TabStop = False
        '
        'lblYieldYAxisLabel
        '
        Me.lblYieldYAxisLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblYieldYAxisLabel.BackColor = System.Drawing.Color.Transparent
        Me.lblYieldYAxisLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblYieldYAxisLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblYieldYAxisLabel.Location = New System.Drawing.Point(6, 30)
        Me.lblYieldYAxisLabel.Name = "lblYieldYAxisLabel"
        Me.lblYieldYAxisLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblYieldYAxisLabel.Size = New System.Drawing.Size(63, 161)
        Me.lblYieldYAxisLabel.TabIndex = 0
        Me.lblYieldYAxisLabel.Text = "Standing Timber Volume (m³)"
        Me.lblYieldYAxisLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblYieldYAxisMax
        '
        Me.lblYieldYAxisMax.BackColor = System.Drawing.Color.Transparent
        Me.lblYieldYAxisMax.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblYieldYAxisMax.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblYieldYAxisMax.Location = New System.Drawing.Point(3, 16)
        Me.lblYieldYAxisMax.Name = "lblYieldYAxisMax"
        Me.lblYieldYAxisMax.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblYieldYAxisMax.Size = New System.Drawing.Size(72, 13)
        Me.lblYieldYAxisMax.TabIndex = 30
        Me.lblYieldYAxisMax.Text = "250"
        Me.lblYieldYAxisMax.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblYieldYAxisMin
        '
        Me.lblYieldYAxisMin.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblYieldYAxisMin.AutoSize = True
        Me.lblYieldYAxisMin.BackColor = System.Drawing.Color.Transparent
        Me.lblYieldYAxisMin.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblYieldYAxisMin.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblYieldYAxisMin.Location = New System.Drawing.Point(62, 193)
        Me.lblYieldYAxisMin.Name = "lblYieldYAxisMin"
        Me.lblYieldYAxisMin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblYieldYAxisMin.Size = New System.Drawing.Size(13, 13)
        Me.lblYieldYAxisMin.TabIndex = 29
        Me.lblYieldYAxisMin.Text = "0"
        '
        'lblYieldXAxisLabel
        '
        Me.lblYieldXAxisLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblYieldXAxisLabel.BackColor = System.Drawing.Color.Transparent
        Me.lblYieldXAxisLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblYieldXAxisLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblYieldXAxisLabel.Location = New System.Drawing.Point(138, 209)
        Me.lblYieldXAxisLabel.Name = "lblYieldXAxisLabel"
        Me.lblYieldXAxisLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblYieldXAxisLabel.Size = New System.Drawing.Size(575, 15)
        Me.lblYieldXAxisLabel.TabIndex = 28
        Me.lblYieldXAxisLabel.Text = "Year"
        Me.lblYieldXAxisLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblYieldXAxisMin
        '
        Me.lblYieldXAxisMin.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblYieldXAxisMin.BackColor = System.Drawing.Color.Transparent
        Me.lblYieldXAxisMin.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblYieldXAxisMin.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblYieldXAxisMin.Location = New System.Drawing.Point(72, 209)
        Me.lblYieldXAxisMin.Name = "lblYieldXAxisMin"
        Me.lblYieldXAxisMin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblYieldXAxisMin.Size = New System.Drawing.Size(101, 15)
        Me.lblYieldXAxisMin.TabIndex = 27
        Me.lblYieldXAxisMin.Text = "0"
        Me.lblYieldXAxisMin.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblYieldXAxisMax
        '
        Me.lblYieldXAxisMax.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblYieldXAxisMax.BackColor = System.Drawing.Color.Transparent
        Me.lblYieldXAxisMax.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblYieldXAxisMax.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblYieldXAxisMax.Location = New System.Drawing.Point(719, 209)
        Me.lblYieldXAxisMax.Name = "lblYieldXAxisMax"
        Me.lblYieldXAxisMax.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblYieldXAxisMax.Size = New System.Drawing.Size(66, 15)
        Me.lblYieldXAxisMax.TabIndex = 26
        Me.lblYieldXAxisMax.Text = "250"
        Me.lblYieldXAxisMax.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'fraHarvest
        '
        Me.fraHarvest.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fraHarvest.Controls.Add(Me.optReportSkipped)
        Me.fraHarvest.Controls.Add(Me.optReportIssues)
        Me.fraHarvest.Controls.Add(Me.optReportVolume)
        Me.fraHarvest.Controls.Add(Me.optReportConstraints)
        Me.fraHarvest.Controls.Add(Me.optReportOrder)
        Me.fraHarvest.Controls.Add(Me.optReportPriority)
        Me.fraHarvest.Controls.Add(Me.optReportInfo)
        Me.fraHarvest.Controls.Add(Me.optReportInput)
        Me.fraHarvest.Controls.Add(Me.optReportArea)
        Me.fraHarvest.Controls.Add(Me.chkAdvanced)
        Me.fraHarvest.Controls.Add(Me.optReportAge)
        Me.fraHarvest.Controls.Add(Me.optReportPoly)
        Me.fraHarvest.Controls.Add(Me.lsvCalc)
        Me.fraHarvest.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.fraHarvest.Location = New System.Drawing.Point(367, 3)
        Me.fraHarvest.Name = "fraHarvest"
        Me.fraHarvest.Padding = New System.Windows.Forms.Padding(0)
        Me.fraHarvest.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraHarvest.Size = New System.Drawing.Size(788, 382)
        Me.fraHarvest.TabIndex = 1
        Me.fraHarvest.TabStop = False
        Me.fraHarvest.Text = "Harvest Schedule"
        '
        'optReportSkipped
        '
        Me.optReportSkipped.AutoSize = True
        Me.optReportSkipped.Cursor = System.Windows.Forms.Cursors.Default
        Me.optReportSkipped.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optReportSkipped.Location = New System.Drawing.Point(625, 17)
        Me.optReportSkipped.Name = "optReportSkipped"
        Me.optReportSkipped.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optReportSkipped.Size = New System.Drawing.Size(64, 17)
        Me.optReportSkipped.TabIndex = 75
        Me.optReportSkipped.Tag = "10"
        Me.optReportSkipped.Text = "Skipped"
        Me.optReportSkipped.UseVisualStyleBackColor = False
        Me.optReportSkipped.Visible = False
        '
        'optReportIssues
        '
        Me.optReportIssues.AutoSize = True
        Me.optReportIssues.Cursor = System.Windows.Forms.Cursors.Default
        Me.optReportIssues.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optReportIssues.Location = New System.Drawing.Point(564, 17)
        Me.optReportIssues.Name = "optReportIssues"
        Me.optReportIssues.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optReportIssues.Size = New System.Drawing.Size(55, 17)
        Me.optReportIssues.TabIndex = 74
        Me.optReportIssues.Tag = "9"
        Me.optReportIssues.Text = "Issues"
        Me.optReportIssues.UseVisualStyleBackColor = False
        Me.optReportIssues.Visible = False
        '
        'optReportVolume
        '
        Me.optReportVolume.AutoSize = True
        Me.optReportVolume.Cursor = System.Windows.Forms.Cursors.Default
        Me.optReportVolume.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optReportVolume.Location = New System.Drawing.Point(498, 17)
        Me.optReportVolume.Name = "optReportVolume"
        Me.optReportVolume.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optReportVolume.Size = New System.Drawing.Size(60, 17)
        Me.optReportVolume.TabIndex = 73
        Me.optReportVolume.Tag = "8"
        Me.optReportVolume.Text = "Volume"
        Me.optReportVolume.UseVisualStyleBackColor = False
        Me.optReportVolume.Visible = False
        '
        'optReportConstraints
        '
        Me.optReportConstraints.AutoSize = True
        Me.optReportConstraints.Cursor = System.Windows.Forms.Cursors.Default
        Me.optReportConstraints.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optReportConstraints.Location = New System.Drawing.Point(415, 17)
        Me.optReportConstraints.Name = "optReportConstraints"
        Me.optReportConstraints.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optReportConstraints.Size = New System.Drawing.Size(77, 17)
        Me.optReportConstraints.TabIndex = 72
        Me.optReportConstraints.Tag = "7"
        Me.optReportConstraints.Text = "Constraints"
        Me.optReportConstraints.UseVisualStyleBackColor = False
        Me.optReportConstraints.Visible = False
        '
        'optReportOrder
        '
        Me.optReportOrder.AutoSize = True
        Me.optReportOrder.Cursor = System.Windows.Forms.Cursors.Default
        Me.optReportOrder.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optReportOrder.Location = New System.Drawing.Point(358, 17)
        Me.optReportOrder.Name = "optReportOrder"
        Me.optReportOrder.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optReportOrder.Size = New System.Drawing.Size(51, 17)
        Me.optReportOrder.TabIndex = 71
        Me.optReportOrder.Tag = "6"
        Me.optReportOrder.Text = "Order"
        Me.optReportOrder.UseVisualStyleBackColor = False
        Me.optReportOrder.Visible = False
        '
        'optReportPriority
        '
        Me.optReportPriority.AutoSize = True
        Me.optReportPriority.Cursor = System.Windows.Forms.Cursors.Default
        Me.optReportPriority.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optReportPriority.Location = New System.Drawing.Point(296, 17)
        Me.optReportPriority.Name = "optReportPriority"
        Me.optReportPriority.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optReportPriority.Size = New System.Drawing.Size(56, 17)
        Me.optReportPriority.TabIndex = 70
        Me.optReportPriority.Tag = "5"
        Me.optReportPriority.Text = "Priority"
        Me.optReportPriority.UseVisualStyleBackColor = False
        Me.optReportPriority.Visible = False
        '
        'optReportInfo
        '
        Me.optReportInfo.AutoSize = True
        Me.optReportInfo.Cursor = System.Windows.Forms.Cursors.Default
        Me.optReportInfo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optReportInfo.Location = New System.Drawing.Point(139, 17)
        Me.optReportInfo.Name = "optReportInfo"
        Me.optReportInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optReportInfo.Size = New System.Drawing.Size(43, 17)
        Me.optReportInfo.TabIndex = 69
        Me.optReportInfo.Tag = "2"
        Me.optReportInfo.Text = "Info"
        Me.optReportInfo.UseVisualStyleBackColor = False
        Me.optReportInfo.Visible = False
        '
        'optReportInput
        '
        Me.optReportInput.AutoSize = True
        Me.optReportInput.Cursor = System.Windows.Forms.Cursors.Default
        Me.optReportInput.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optReportInput.Location = New System.Drawing.Point(241, 17)
        Me.optReportInput.Name = "optReportInput"
        Me.optReportInput.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optReportInput.Size = New System.Drawing.Size(49, 17)
        Me.optReportInput.TabIndex = 68
        Me.optReportInput.Tag = "4"
        Me.optReportInput.Text = "Input"
        Me.optReportInput.UseVisualStyleBackColor = False
        Me.optReportInput.Visible = False
        '
        'optReportArea
        '
        Me.optReportArea.AutoSize = True
        Me.optReportArea.Cursor = System.Windows.Forms.Cursors.Default
        Me.optReportArea.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optReportArea.Location = New System.Drawing.Point(188, 17)
        Me.optReportArea.Name = "optReportArea"
        Me.optReportArea.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optReportArea.Size = New System.Drawing.Size(47, 17)
        Me.optReportArea.TabIndex = 67
        Me.optReportArea.Tag = "3"
        Me.optReportArea.Text = "Area"
        Me.optReportArea.UseVisualStyleBackColor = False
        Me.optReportArea.Visible = False
        '
        'chkAdvanced
        '
        Me.chkAdvanced.AutoSize = True
        Me.chkAdvanced.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkAdvanced.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkAdvanced.Location = New System.Drawing.Point(695, 18)
        Me.chkAdvanced.Name = "chkAdvanced"
        Me.chkAdvanced.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkAdvanced.Size = New System.Drawing.Size(75, 17)
        Me.chkAdvanced.TabIndex = 66
        Me.chkAdvanced.Text = "Advanced"
        Me.chkAdvanced.UseVisualStyleBackColor = False
        '
        'optReportAge
        '
        Me.optReportAge.AutoSize = True
        Me.optReportAge.Cursor = System.Windows.Forms.Cursors.Default
        Me.optReportAge.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optReportAge.Location = New System.Drawing.Point(75, 17)
        Me.optReportAge.Name = "optReportAge"
        Me.optReportAge.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optReportAge.Size = New System.Drawing.Size(58, 17)
        Me.optReportAge.TabIndex = 59
        Me.optReportAge.Tag = "1"
        Me.optReportAge.Text = "Annual"
        Me.optReportAge.UseVisualStyleBackColor = False
        '
        'optReportPoly
        '
        Me.optReportPoly.AutoSize = True
        Me.optReportPoly.Checked = True
        Me.optReportPoly.Cursor = System.Windows.Forms.Cursors.Default
        Me.optReportPoly.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optReportPoly.Location = New System.Drawing.Point(6, 17)
        Me.optReportPoly.Name = "optReportPoly"
        Me.optReportPoly.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optReportPoly.Size = New System.Drawing.Size(63, 17)
        Me.optReportPoly.TabIndex = 58
        Me.optReportPoly.TabStop = True
        Me.optReportPoly.Tag = "0"
        Me.optReportPoly.Text = "Polygon"
        Me.optReportPoly.UseVisualStyleBackColor = False
        '
        'lsvCalc
        '
        Me.lsvCalc.AllowColumnReorder = True
        Me.lsvCalc.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lsvCalc.BackColor = System.Drawing.SystemColors.Window
        Me.lsvCalc.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1})
        Me.lsvCalc.FullRowSelect = True
        Me.lsvCalc.HideSelection = False
        Me.lsvCalc.Location = New System.Drawing.Point(6, 37)
        Me.lsvCalc.Name = "lsvCalc"
        Me.lsvCalc.Size = New System.Drawing.Size(777, 334)
        Me.lsvCalc.TabIndex = 57
        Me.lsvCalc.UseCompatibleStateImageBehavior = False
        Me.lsvCalc.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Width = 261
        '
        'fraCalc
        '
        Me.fraCalc.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.fraCalc.Controls.Add(Me.lblAvgMAI)
        Me.fraCalc.Controls.Add(Me.lblLRSY)
        Me.fraCalc.Controls.Add(Me.chkConifer)
        Me.fraCalc.Controls.Add(Me.chkDisPC)
        Me.fraCalc.Controls.Add(Me.chkCalcRate)
        Me.fraCalc.Controls.Add(Me.txtVolToCut)
        Me.fraCalc.Controls.Add(Me.cmdCalculate)
        Me.fraCalc.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.fraCalc.Location = New System.Drawing.Point(5, 525)
        Me.fraCalc.Name = "fraCalc"
        Me.fraCalc.Padding = New System.Windows.Forms.Padding(0)
        Me.fraCalc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraCalc.Size = New System.Drawing.Size(353, 94)
        Me.fraCalc.TabIndex = 7
        Me.fraCalc.TabStop = False
        Me.fraCalc.Text = "Calculate AAC"
        '
        'lblAvgMAI
        '
        Me.lblAvgMAI.AutoSize = True
        Me.lblAvgMAI.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAvgMAI.ForeColor = System.Drawing.Color.Black
        Me.lblAvgMAI.Location = New System.Drawing.Point(171, 40)
        Me.lblAvgMAI.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblAvgMAI.Name = "lblAvgMAI"
        Me.lblAvgMAI.Size = New System.Drawing.Size(77, 13)
        Me.lblAvgMAI.TabIndex = 55
        Me.lblAvgMAI.Text = "Existing cMAI: "
        Me.tipWoodlot.SetToolTip(Me.lblAvgMAI, "Existing Forest MAI at Culmination")
        '
        'lblLRSY
        '
        Me.lblLRSY.AutoSize = True
        Me.lblLRSY.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.875!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLRSY.ForeColor = System.Drawing.Color.Black
        Me.lblLRSY.Location = New System.Drawing.Point(171, 19)
        Me.lblLRSY.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblLRSY.Name = "lblLRSY"
        Me.lblLRSY.Size = New System.Drawing.Size(41, 13)
        Me.lblLRSY.TabIndex = 54
        Me.lblLRSY.Text = "LRSY: "
        Me.tipWoodlot.SetToolTip(Me.lblLRSY, "Long Run Sustainable Yield  (click to use as AAC)")
        '
        'chkConifer
        '
        Me.chkConifer.AutoSize = True
        Me.chkConifer.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkConifer.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkConifer.Location = New System.Drawing.Point(10, 21)
        Me.chkConifer.Name = "chkConifer"
        Me.chkConifer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkConifer.Size = New System.Drawing.Size(114, 17)
        Me.chkConifer.TabIndex = 53
        Me.chkConifer.Text = "Utilize Conifer Only"
        Me.chkConifer.UseVisualStyleBackColor = False
        '
        'chkDisPC
        '
        Me.chkDisPC.AutoSize = True
        Me.chkDisPC.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDisPC.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDisPC.Location = New System.Drawing.Point(10, 42)
        Me.chkDisPC.Name = "chkDisPC"
        Me.chkDisPC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDisPC.Size = New System.Drawing.Size(112, 17)
        Me.chkDisPC.TabIndex = 48
        Me.chkDisPC.Text = "Disable Partial Cut"
        Me.chkDisPC.UseVisualStyleBackColor = False
        '
        'chkCalcRate
        '
        Me.chkCalcRate.AutoSize = True
        Me.chkCalcRate.Checked = True
        Me.chkCalcRate.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCalcRate.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkCalcRate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkCalcRate.Location = New System.Drawing.Point(10, 66)
        Me.chkCalcRate.Name = "chkCalcRate"
        Me.chkCalcRate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkCalcRate.Size = New System.Drawing.Size(153, 17)
        Me.chkCalcRate.TabIndex = 11
        Me.chkCalcRate.Text = "Auto - Harvest Rate (m³/yr)"
        Me.chkCalcRate.UseVisualStyleBackColor = False
        '
        'txtVolToCut
        '
        Me.txtVolToCut.AcceptsReturn = True
        Me.txtVolToCut.BackColor = System.Drawing.SystemColors.Window
        Me.txtVolToCut.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtVolToCut.ForeColor = System.Drawing.Color.Blue
        Me.txtVolToCut.Location = New System.Drawing.Point(174, 64)
        Me.txtVolToCut.MaxLength = 0
        Me.txtVolToCut.Name = "txtVolToCut"
        Me.txtVolToCut.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtVolToCut.Size = New System.Drawing.Size(49, 20)
        Me.txtVolToCut.TabIndex = 12
        Me.txtVolToCut.Text = "TBA"
        Me.txtVolToCut.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdCalculate
        '
        Me.cmdCalculate.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCalculate.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCalculate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCalculate.Location = New System.Drawing.Point(229, 59)
        Me.cmdCalculate.Name = "cmdCalculate"
        Me.cmdCalculate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCalculate.Size = New System.Drawing.Size(69, 31)
        Me.cmdCalculate.TabIndex = 13
        Me.cmdCalculate.Text = "Calculate"
        Me.cmdCalculate.UseVisualStyleBackColor = False
        '
        'fraConst
        '
        Me.fraConst.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.fraConst.Controls.Add(Me.cmdConstranintsDelete)
        Me.fraConst.Controls.Add(Me.cmdConstranintsEdit)
        Me.fraConst.Controls.Add(Me.cmdConstraintAdd)
        Me.fraConst.Controls.Add(Me.lstConstraints)
        Me.fraConst.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.fraConst.Location = New System.Drawing.Point(8, 391)
        Me.fraConst.Name = "fraConst"
        Me.fraConst.Padding = New System.Windows.Forms.Padding(0)
        Me.fraConst.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraConst.Size = New System.Drawing.Size(353, 128)
        Me.fraConst.TabIndex = 6
        Me.fraConst.TabStop = False
        Me.fraConst.Text = "Constraints"
        '
        'cmdConstranintsDelete
        '
        Me.cmdConstranintsDelete.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdConstranintsDelete.Location = New System.Drawing.Point(8, 72)
        Me.cmdConstranintsDelete.Name = "cmdConstranintsDelete"
        Me.cmdConstranintsDelete.Size = New System.Drawing.Size(56, 25)
        Me.cmdConstranintsDelete.TabIndex = 3
        Me.cmdConstranintsDelete.Text = "Delete"
        Me.cmdConstranintsDelete.UseVisualStyleBackColor = True
        '
        'cmdConstranintsEdit
        '
        Me.cmdConstranintsEdit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdConstranintsEdit.Location = New System.Drawing.Point(8, 44)
        Me.cmdConstranintsEdit.Name = "cmdConstranintsEdit"
        Me.cmdConstranintsEdit.Size = New System.Drawing.Size(56, 25)
        Me.cmdConstranintsEdit.TabIndex = 2
        Me.cmdConstranintsEdit.Text = "Edit"
        Me.cmdConstranintsEdit.UseVisualStyleBackColor = True
        '
        'cmdConstraintAdd
        '
        Me.cmdConstraintAdd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdConstraintAdd.Location = New System.Drawing.Point(8, 16)
        Me.cmdConstraintAdd.Name = "cmdConstraintAdd"
        Me.cmdConstraintAdd.Size = New System.Drawing.Size(56, 25)
        Me.cmdConstraintAdd.TabIndex = 1
        Me.cmdConstraintAdd.Text = "Add"
        Me.cmdConstraintAdd.UseVisualStyleBackColor = True
        '
        'lstConstraints
        '
        Me.lstConstraints.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstConstraints.FormattingEnabled = True
        Me.lstConstraints.Location = New System.Drawing.Point(67, 16)
        Me.lstConstraints.Name = "lstConstraints"
        Me.lstConstraints.Size = New System.Drawing.Size(279, 94)
        Me.lstConstraints.TabIndex = 0
        '
        'fraPriority
        '
        Me.fraPriority.Controls.Add(Me.cmdPriorityDelete)
        Me.fraPriority.Controls.Add(Me.cmdPriorityEdit)
        Me.fraPriority.Controls.Add(Me.cmdPriorityAdd)
        Me.fraPriority.Controls.Add(Me.lstPriority)
        Me.fraPriority.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.fraPriority.Location = New System.Drawing.Point(8, 3)
        Me.fraPriority.Name = "fraPriority"
        Me.fraPriority.Padding = New System.Windows.Forms.Padding(0)
        Me.fraPriority.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraPriority.Size = New System.Drawing.Size(353, 125)
        Me.fraPriority.TabIndex = 4
        Me.fraPriority.TabStop = False
        Me.fraPriority.Text = "Harvest Priority"
        '
        'cmdPriorityDelete
        '
        Me.cmdPriorityDelete.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPriorityDelete.Location = New System.Drawing.Point(8, 72)
        Me.cmdPriorityDelete.Name = "cmdPriorityDelete"
        Me.cmdPriorityDelete.Size = New System.Drawing.Size(56, 25)
        Me.cmdPriorityDelete.TabIndex = 6
        Me.cmdPriorityDelete.Text = "Delete"
        Me.cmdPriorityDelete.UseVisualStyleBackColor = True
        Me.cmdPriorityDelete.Visible = False
        '
        'cmdPriorityEdit
        '
        Me.cmdPriorityEdit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPriorityEdit.Location = New System.Drawing.Point(8, 44)
        Me.cmdPriorityEdit.Name = "cmdPriorityEdit"
        Me.cmdPriorityEdit.Size = New System.Drawing.Size(56, 25)
        Me.cmdPriorityEdit.TabIndex = 5
        Me.cmdPriorityEdit.Text = "Edit"
        Me.cmdPriorityEdit.UseVisualStyleBackColor = True
        Me.cmdPriorityEdit.Visible = False
        '
        'cmdPriorityAdd
        '
        Me.cmdPriorityAdd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPriorityAdd.Location = New System.Drawing.Point(8, 16)
        Me.cmdPriorityAdd.Name = "cmdPriorityAdd"
        Me.cmdPriorityAdd.Size = New System.Drawing.Size(56, 25)
        Me.cmdPriorityAdd.TabIndex = 4
        Me.cmdPriorityAdd.Text = "Add"
        Me.cmdPriorityAdd.UseVisualStyleBackColor = True
        Me.cmdPriorityAdd.Visible = False
        '
        'lstPriority
        '
        Me.lstPriority.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstPriority.FormattingEnabled = True
        Me.lstPriority.Location = New System.Drawing.Point(67, 16)
        Me.lstPriority.Name = "lstPriority"
        Me.lstPriority.Size = New System.Drawing.Size(279, 94)
        Me.lstPriority.TabIndex = 1
        '
        'mnuMenu
        '
        Me.mnuMenu.Dock = System.Windows.Forms.DockStyle.None
        Me.mnuMenu.GripStyle = System.Windows.Forms.ToolStripGripStyle.Visible
        Me.mnuMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmFile, Me.tsmEdit, Me.mnuView, Me.tsmReports, Me.tsmHelp})
        Me.mnuMenu.Location = New System.Drawing.Point(0, 0)
        Me.mnuMenu.Name = "mnuMenu"
        Me.mnuMenu.Size = New System.Drawing.Size(1170, 24)
        Me.mnuMenu.TabIndex = 0
        Me.mnuMenu.Text = "MenuStrip1"
        '
        'tsmFile
        '
        Me.tsmFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmNew, Me.tsmOpen, Me.tsmImportShape, Me.tsmImportData, Me.tsmExportData, Me.tsmImportLOT, Me.tsmImportOldCSV, Me.tsmSaveProjectDefault, Me.toolStripSeparator, Me.tsmSave, Me.tsmSaveAs, Me.toolStripSeparator1, Me.tsmRecent, Me.toolStripSeparator2, Me.tsmExit})
        Me.tsmFile.Name = "tsmFile"
        Me.tsmFile.Size = New System.Drawing.Size(37, 20)
        Me.tsmFile.Text = "&File"
        '
        'tsmNew
        '
        Me.tsmNew.Image = CType(resources.GetObject("tsmNew.Image"), System.Drawing.Image)
        Me.tsmNew.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsmNew.Name = "tsmNew"
        Me.tsmNew.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.tsmNew.Size = New System.Drawing.Size(196, 22)
        Me.tsmNew.Text = "&New"
        '
        'tsmOpen
        '
        Me.tsmOpen.Image = CType(resources.GetObject("tsmOpen.Image"), System.Drawing.Image)
        Me.tsmOpen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsmOpen.Name = "tsmOpen"
        Me.tsmOpen.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.tsmOpen.Size = New System.Drawing.Size(196, 22)
        Me.tsmOpen.Text = "&Open"
        '
        'tsmImportShape
        '
        Me.tsmImportShape.Image = CType(resources.GetObject("tsmImportShape.Image"), System.Drawing.Image)
        Me.tsmImportShape.Name = "tsmImportShape"
        Me.tsmImportShape.Size = New System.Drawing.Size(196, 22)
        Me.tsmImportShape.Text = "Import (shp)"
        '
        'tsmImportData
        '
        Me.tsmImportData.Image = CType(resources.GetObject("tsmImportData.Image"), System.Drawing.Image)
        Me.tsmImportData.Name = "tsmImportData"
        Me.tsmImportData.Size = New System.Drawing.Size(196, 22)
        Me.tsmImportData.Text = "Import (csv, txt)"
        '
        'tsmExportData
        '
        Me.tsmExportData.Name = "tsmExportData"
        Me.tsmExportData.Size = New System.Drawing.Size(196, 22)
        Me.tsmExportData.Text = "Export (csv, txt)"
        '
        'tsmImportLOT
        '
        Me.tsmImportLOT.Name = "tsmImportLOT"
        Me.tsmImportLOT.Size = New System.Drawing.Size(196, 22)
        Me.tsmImportLOT.Text = "Import Woodlot 3 (lot)"
        '
        'tsmImportOldCSV
        '
        Me.tsmImportOldCSV.Name = "tsmImportOldCSV"
        Me.tsmImportOldCSV.Size = New System.Drawing.Size(196, 22)
        Me.tsmImportOldCSV.Text = "Import Woodlot 3 (csv)"
        '
        'tsmSaveProjectDefault
        '
        Me.tsmSaveProjectDefault.Name = "tsmSaveProjectDefault"
        Me.tsmSaveProjectDefault.Size = New System.Drawing.Size(196, 22)
        Me.tsmSaveProjectDefault.Text = "Save Project Defaults"
        '
        'toolStripSeparator
        '
        Me.toolStripSeparator.Name = "toolStripSeparator"
        Me.toolStripSeparator.Size = New System.Drawing.Size(193, 6)
        '
        'tsmSave
        '
        Me.tsmSave.Image = CType(resources.GetObject("tsmSave.Image"), System.Drawing.Image)
        Me.tsmSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsmSave.Name = "tsmSave"
        Me.tsmSave.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.tsmSave.Size = New System.Drawing.Size(196, 22)
        Me.tsmSave.Text = "&Save"
        '
        'tsmSaveAs
        '
        Me.tsmSaveAs.Name = "tsmSaveAs"
        Me.tsmSaveAs.Size = New System.Drawing.Size(196, 22)
        Me.tsmSaveAs.Text = "Save &As"
        '
        'toolStripSeparator1
        '
        Me.toolStripSeparator1.Name = "toolStripSeparator1"
        Me.toolStripSeparator1.Size = New System.Drawing.Size(193, 6)
        '
        'tsmRecent
        '
        Me.tsmRecent.Name = "tsmRecent"
        Me.tsmRecent.Size = New System.Drawing.Size(196, 22)
        Me.tsmRecent.Text = "Recent"
        '
        'toolStripSeparator2
        '
        Me.toolStripSeparator2.Name = "toolStripSeparator2"
        Me.toolStripSeparator2.Size = New System.Drawing.Size(193, 6)
        '
        'tsmExit
        '
        Me.tsmExit.Name = "tsmExit"
        Me.tsmExit.Size = New System.Drawing.Size(196, 22)
        Me.tsmExit.Text = "E&xit"
        '
        'tsmEdit
        '
        Me.tsmEdit.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmCopyTable, Me.tsmSelectNone, Me.tsmSelectNoMapResultants, Me.ToolStripMenuItem2, Me.tsmRemoveLotYields, Me.tsmRemoveAllYields, Me.mnuConvertDeadStandsToNC, Me.tsmUniqueIDs, Me.ToolStripMenuItem3, Me.tsmDelete})
        Me.tsmEdit.Name = "tsmEdit"
        Me.tsmEdit.Size = New System.Drawing.Size(39, 20)
        Me.tsmEdit.Text = "&Edit"
        '
        'tsmCopyTable
        '
        Me.tsmCopyTable.Image = CType(resources.GetObject("tsmCopyTable.Image"), System.Drawing.Image)
        Me.tsmCopyTable.Name = "tsmCopyTable"
        Me.tsmCopyTable.Size = New System.Drawing.Size(292, 22)
        Me.tsmCopyTable.Text = "Copy Table"
        '
        'tsmSelectNone
        '
        Me.tsmSelectNone.Name = "tsmSelectNone"
        Me.tsmSelectNone.Size = New System.Drawing.Size(292, 22)
        Me.tsmSelectNone.Text = "Select None"
        '
        'tsmSelectNoMapResultants
        '
        Me.tsmSelectNoMapResultants.Name = "tsmSelectNoMapResultants"
        Me.tsmSelectNoMapResultants.Size = New System.Drawing.Size(292, 22)
        Me.tsmSelectNoMapResultants.Text = "Select Polygons without Map"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(289, 6)
        '
        'tsmRemoveLotYields
        '
        Me.tsmRemoveLotYields.Name = "tsmRemoveLotYields"
        Me.tsmRemoveLotYields.Size = New System.Drawing.Size(292, 22)
        Me.tsmRemoveLotYields.Text = "Remove all ""Imported .LOT Yields"""
        '
        'tsmRemoveAllYields
        '
        Me.tsmRemoveAllYields.Name = "tsmRemoveAllYields"
        Me.tsmRemoveAllYields.Size = New System.Drawing.Size(292, 22)
        Me.tsmRemoveAllYields.Text = "Remove all Yields"
        '
        'mnuConvertDeadStandsToNC
        '
        Me.mnuConvertDeadStandsToNC.Name = "mnuConvertDeadStandsToNC"
        Me.mnuConvertDeadStandsToNC.Size = New System.Drawing.Size(292, 22)
        Me.mnuConvertDeadStandsToNC.Text = "Convert Dead Stands to Non Commercial"
        '
        'tsmUniqueIDs
        '
        Me.tsmUniqueIDs.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmUnqIDbyRes, Me.tsmUnqIDbyStand, Me.tsmUnqIDbyFeatureID})
        Me.tsmUniqueIDs.Name = "tsmUniqueIDs"
        Me.tsmUniqueIDs.Size = New System.Drawing.Size(292, 22)
        Me.tsmUniqueIDs.Text = "Update Unique IDs"
        '
        'tsmUnqIDbyRes
        '
        Me.tsmUnqIDbyRes.Name = "tsmUnqIDbyRes"
        Me.tsmUnqIDbyRes.Size = New System.Drawing.Size(239, 22)
        Me.tsmUnqIDbyRes.Text = "number Resultants sequentially"
        '
        'tsmUnqIDbyStand
        '
        Me.tsmUnqIDbyStand.Name = "tsmUnqIDbyStand"
        Me.tsmUnqIDbyStand.Size = New System.Drawing.Size(239, 22)
        Me.tsmUnqIDbyStand.Text = "number Stands sequentially"
        '
        'tsmUnqIDbyFeatureID
        '
        Me.tsmUnqIDbyFeatureID.Name = "tsmUnqIDbyFeatureID"
        Me.tsmUnqIDbyFeatureID.Size = New System.Drawing.Size(239, 22)
        Me.tsmUnqIDbyFeatureID.Text = "use VRI Feature_ID"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(289, 6)
        '
        'tsmDelete
        '
        Me.tsmDelete.Image = CType(resources.GetObject("tsmDelete.Image"), System.Drawing.Image)
        Me.tsmDelete.Name = "tsmDelete"
        Me.tsmDelete.Size = New System.Drawing.Size(292, 22)
        Me.tsmDelete.Text = "Delete Selected Polygons"
        '
        'mnuView
        '
        Me.mnuView.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmHideNonFMLB})
        Me.mnuView.Name = "mnuView"
        Me.mnuView.Size = New System.Drawing.Size(44, 20)
        Me.mnuView.Text = "View"
        '
        'tsmHideNonFMLB
        '
        Me.tsmHideNonFMLB.CheckOnClick = True
        Me.tsmHideNonFMLB.Name = "tsmHideNonFMLB"
        Me.tsmHideNonFMLB.Size = New System.Drawing.Size(158, 22)
        Me.tsmHideNonFMLB.Text = "Hide non-FMLB"
        '
        'tsmReports
        '
        Me.tsmReports.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmReportWoodlot, Me.tsmGraphAgeDistribution, Me.tsmGraphTimeVolume, Me.tsmGraphVolHa, Me.tsmGraphArea, Me.tsmGraphAge, Me.tsmGraphNaturalManaged, Me.tsmGraphLRSY})
        Me.tsmReports.Name = "tsmReports"
        Me.tsmReports.Size = New System.Drawing.Size(59, 20)
        Me.tsmReports.Text = "Reports"
        '
        'tsmReportWoodlot
        '
        Me.tsmReportWoodlot.Enabled = False
        Me.tsmReportWoodlot.Image = CType(resources.GetObject("tsmReportWoodlot.Image"), System.Drawing.Image)
        Me.tsmReportWoodlot.Name = "tsmReportWoodlot"
        Me.tsmReportWoodlot.Size = New System.Drawing.Size(269, 22)
        Me.tsmReportWoodlot.Text = "Woodlot Report"
        '
        'tsmGraphAgeDistribution
        '
        Me.tsmGraphAgeDistribution.Enabled = False
        Me.tsmGraphAgeDistribution.Image = CType(resources.GetObject("tsmGraphAgeDistribution.Image"), System.Drawing.Image)
        Me.tsmGraphAgeDistribution.Name = "tsmGraphAgeDistribution"
        Me.tsmGraphAgeDistribution.Size = New System.Drawing.Size(269, 22)
        Me.tsmGraphAgeDistribution.Text = "Age Distribution Graph"
        '
        'tsmGraphTimeVolume
        '
        Me.tsmGraphTimeVolume.Enabled = False
        Me.tsmGraphTimeVolume.Image = CType(resources.GetObject("tsmGraphTimeVolume.Image"), System.Drawing.Image)
        Me.tsmGraphTimeVolume.Name = "tsmGraphTimeVolume"
        Me.tsmGraphTimeVolume.Size = New System.Drawing.Size(269, 22)
        Me.tsmGraphTimeVolume.Text = "Standing Volume / Time Graph"
        '
        'tsmGraphVolHa
        '
        Me.tsmGraphVolHa.Enabled = False
        Me.tsmGraphVolHa.Image = CType(resources.GetObject("tsmGraphVolHa.Image"), System.Drawing.Image)
        Me.tsmGraphVolHa.Name = "tsmGraphVolHa"
        Me.tsmGraphVolHa.Size = New System.Drawing.Size(269, 22)
        Me.tsmGraphVolHa.Tag = "VolHa"
        Me.tsmGraphVolHa.Text = "Graph Harvest Vol/ha"
        '
        'tsmGraphArea
        '
        Me.tsmGraphArea.Enabled = False
        Me.tsmGraphArea.Image = CType(resources.GetObject("tsmGraphArea.Image"), System.Drawing.Image)
        Me.tsmGraphArea.Name = "tsmGraphArea"
        Me.tsmGraphArea.Size = New System.Drawing.Size(269, 22)
        Me.tsmGraphArea.Tag = "Area"
        Me.tsmGraphArea.Text = "Graph Harvest Area"
        '
        'tsmGraphAge
        '
        Me.tsmGraphAge.Enabled = False
        Me.tsmGraphAge.Image = CType(resources.GetObject("tsmGraphAge.Image"), System.Drawing.Image)
        Me.tsmGraphAge.Name = "tsmGraphAge"
        Me.tsmGraphAge.Size = New System.Drawing.Size(269, 22)
        Me.tsmGraphAge.Tag = "Age"
        Me.tsmGraphAge.Text = "Graph Harvest Age"
        '
        'tsmGraphNaturalManaged
        '
        Me.tsmGraphNaturalManaged.Enabled = False
        Me.tsmGraphNaturalManaged.Image = CType(resources.GetObject("tsmGraphNaturalManaged.Image"), System.Drawing.Image)
        Me.tsmGraphNaturalManaged.Name = "tsmGraphNaturalManaged"
        Me.tsmGraphNaturalManaged.Size = New System.Drawing.Size(269, 22)
        Me.tsmGraphNaturalManaged.Tag = "NatMan"
        Me.tsmGraphNaturalManaged.Text = "Graph Natural vs Managed"
        '
        'tsmGraphLRSY
        '
        Me.tsmGraphLRSY.Enabled = False
        Me.tsmGraphLRSY.Image = CType(resources.GetObject("tsmGraphLRSY.Image"), System.Drawing.Image)
        Me.tsmGraphLRSY.Name = "tsmGraphLRSY"
        Me.tsmGraphLRSY.Size = New System.Drawing.Size(269, 22)
        Me.tsmGraphLRSY.Text = "Graph Harvest vs Ingrowth with LRSY"
        '
        'tsmHelp
        '
        Me.tsmHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmAbout, Me.ToolStripMenuItem1, Me.tsmWhatsNewV44, Me.tsmWhatsNewV43, Me.tsmWhatsNewV42, Me.mnuUserGuide, Me.mnuDownloadLatestUserGuide, Me.mnuDownloadingVRI, Me.tsmHelpTIPSY, Me.tsmHelpVDYP})
        Me.tsmHelp.Name = "tsmHelp"
        Me.tsmHelp.Size = New System.Drawing.Size(44, 20)
        Me.tsmHelp.Text = "&Help"
        '
        'tsmAbout
        '
        Me.tsmAbout.Name = "tsmAbout"
        Me.tsmAbout.Size = New System.Drawing.Size(285, 22)
        Me.tsmAbout.Text = "&About..."
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(282, 6)
        '
        'tsmWhatsNewV44
        '
        Me.tsmWhatsNewV44.Name = "tsmWhatsNewV44"
        Me.tsmWhatsNewV44.Size = New System.Drawing.Size(285, 22)
        Me.tsmWhatsNewV44.Text = "What's New V4.4 March 2019"
        '
        'tsmWhatsNewV43
        '
        Me.tsmWhatsNewV43.Name = "tsmWhatsNewV43"
        Me.tsmWhatsNewV43.Size = New System.Drawing.Size(285, 22)
        Me.tsmWhatsNewV43.Text = "What's New V4.3 July 2018"
        '
        'tsmWhatsNewV42
        '
        Me.tsmWhatsNewV42.Name = "tsmWhatsNewV42"
        Me.tsmWhatsNewV42.Size = New System.Drawing.Size(285, 22)
        Me.tsmWhatsNewV42.Text = "What's New V4.2 April 2016"
        '
        'mnuUserGuide
        '
        Me.mnuUserGuide.Image = CType(resources.GetObject("mnuUserGuide.Image"), System.Drawing.Image)
        Me.mnuUserGuide.Name = "mnuUserGuide"
        Me.mnuUserGuide.Size = New System.Drawing.Size(285, 22)
        Me.mnuUserGuide.Text = "User Guide"
        '
        'mnuDownloadLatestUserGuide
        '
        Me.mnuDownloadLatestUserGuide.Image = CType(resources.GetObject("mnuDownloadLatestUserGuide.Image"), System.Drawing.Image)
        Me.mnuDownloadLatestUserGuide.Name = "mnuDownloadLatestUserGuide"
        Me.mnuDownloadLatestUserGuide.Size = New System.Drawing.Size(285, 22)
        Me.mnuDownloadLatestUserGuide.Text = "Download latest User Guide from ZENLANIA"
        '
        'mnuDownloadingVRI
        '
        Me.mnuDownloadingVRI.Name = "mnuDownloadingVRI"
        Me.mnuDownloadingVRI.Size = New System.Drawing.Size(285, 22)
        Me.mnuDownloadingVRI.Text = "Guide: Downloading Maps from DataBC"
        '
        'tsmHelpTIPSY
        '
        Me.tsmHelpTIPSY.Name = "tsmHelpTIPSY"
        Me.tsmHelpTIPSY.Size = New System.Drawing.Size(285, 22)
        Me.tsmHelpTIPSY.Text = "TIPSY Help"
        '
        'tsmHelpVDYP
        '
        Me.tsmHelpVDYP.Name = "tsmHelpVDYP"
        Me.tsmHelpVDYP.Size = New System.Drawing.Size(285, 22)
        Me.tsmHelpVDYP.Text = "VDYP Help"
        '
        'tooMain
        '
        Me.tooMain.Dock = System.Windows.Forms.DockStyle.None
        Me.tooMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbNew, Me.tsbOpen, Me.tsbSave, Me.tsbPrint, Me.tsbYields})
        Me.tooMain.Location = New System.Drawing.Point(3, 24)
        Me.tooMain.Name = "tooMain"
        Me.tooMain.Size = New System.Drawing.Size(139, 25)
        Me.tooMain.TabIndex = 1
        '
        'tsbNew
        '
        Me.tsbNew.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbNew.Image = CType(resources.GetObject("tsbNew.Image"), System.Drawing.Image)
        Me.tsbNew.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbNew.Name = "tsbNew"
        Me.tsbNew.Size = New System.Drawing.Size(23, 22)
        Me.tsbNew.Text = "&New"
        '
        'tsbOpen
        '
        Me.tsbOpen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbOpen.Image = CType(resources.GetObject("tsbOpen.Image"), System.Drawing.Image)
        Me.tsbOpen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbOpen.Name = "tsbOpen"
        Me.tsbOpen.Size = New System.Drawing.Size(23, 22)
        Me.tsbOpen.Text = "&Open"
        '
        'tsbSave
        '
        Me.tsbSave.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbSave.Image = CType(resources.GetObject("tsbSave.Image"), System.Drawing.Image)
        Me.tsbSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSave.Name = "tsbSave"
        Me.tsbSave.Size = New System.Drawing.Size(23, 22)
        Me.tsbSave.Text = "&Save"
        '
        'tsbPrint
        '
        Me.tsbPrint.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbPrint.Image = CType(resources.GetObject("tsbPrint.Image"), System.Drawing.Image)
        Me.tsbPrint.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPrint.Name = "tsbPrint"
        Me.tsbPrint.Size = New System.Drawing.Size(23, 22)
        Me.tsbPrint.Text = "&Print"
        Me.tsbPrint.Visible = False
        '
        'tsbYields
        '
        Me.tsbYields.Image = CType(resources.GetObject("tsbYields.Image"), System.Drawing.Image)
        Me.tsbYields.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbYields.Name = "tsbYields"
        Me.tsbYields.Size = New System.Drawing.Size(58, 22)
        Me.tsbYields.Text = "Yields"
        '
        'tooPolygon
        '
        Me.tooPolygon.Dock = System.Windows.Forms.DockStyle.None
        Me.tooPolygon.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbPolygonAdd, Me.tsbPolygonSplit, Me.tsbClassificationAdd, Me.tsbRenamePolygon})
        Me.tooPolygon.Location = New System.Drawing.Point(3, 49)
        Me.tooPolygon.Name = "tooPolygon"
        Me.tooPolygon.Size = New System.Drawing.Size(444, 25)
        Me.tooPolygon.TabIndex = 2
        '
        'tsbPolygonAdd
        '
        Me.tsbPolygonAdd.Image = CType(resources.GetObject("tsbPolygonAdd.Image"), System.Drawing.Image)
        Me.tsbPolygonAdd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPolygonAdd.Name = "tsbPolygonAdd"
        Me.tsbPolygonAdd.Size = New System.Drawing.Size(96, 22)
        Me.tsbPolygonAdd.Text = "Add Polygon"
        '
        'tsbPolygonSplit
        '
        Me.tsbPolygonSplit.Image = CType(resources.GetObject("tsbPolygonSplit.Image"), System.Drawing.Image)
        Me.tsbPolygonSplit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPolygonSplit.Name = "tsbPolygonSplit"
        Me.tsbPolygonSplit.Size = New System.Drawing.Size(97, 22)
        Me.tsbPolygonSplit.Text = "Split Polygon"
        '
        'tsbClassificationAdd
        '
        Me.tsbClassificationAdd.Image = CType(resources.GetObject("tsbClassificationAdd.Image"), System.Drawing.Image)
        Me.tsbClassificationAdd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbClassificationAdd.Name = "tsbClassificationAdd"
        Me.tsbClassificationAdd.Size = New System.Drawing.Size(122, 22)
        Me.tsbClassificationAdd.Text = "Add Classification"
        '
        'tsbRenamePolygon
        '
        Me.tsbRenamePolygon.Image = CType(resources.GetObject("tsbRenamePolygon.Image"), System.Drawing.Image)
        Me.tsbRenamePolygon.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbRenamePolygon.Name = "tsbRenamePolygon"
        Me.tsbRenamePolygon.Size = New System.Drawing.Size(117, 22)
        Me.tsbRenamePolygon.Text = "Rename Polygon"
        '
        'tooMap
        '
        Me.tooMap.Dock = System.Windows.Forms.DockStyle.None
        Me.tooMap.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbZoomAll, Me.tsbZoomSelected, Me.tsbZoomCurrent, Me.ToolStripSeparator3, Me.ToolStripLabel2, Me.tslMapLabel, Me.tsbLblPos, Me.ToolStripSeparator4, Me.ToolStripLabel1, Me.tslMapTheme, Me.tsbMapLegend})
        Me.tooMap.Location = New System.Drawing.Point(3, 74)
        Me.tooMap.Name = "tooMap"
        Me.tooMap.Size = New System.Drawing.Size(853, 25)
        Me.tooMap.TabIndex = 3
        '
        'tsbZoomAll
        '
        Me.tsbZoomAll.Image = CType(resources.GetObject("tsbZoomAll.Image"), System.Drawing.Image)
        Me.tsbZoomAll.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbZoomAll.Name = "tsbZoomAll"
        Me.tsbZoomAll.Size = New System.Drawing.Size(76, 22)
        Me.tsbZoomAll.Text = "Zoom All"
        '
        'tsbZoomSelected
        '
        Me.tsbZoomSelected.Image = CType(resources.GetObject("tsbZoomSelected.Image"), System.Drawing.Image)
        Me.tsbZoomSelected.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbZoomSelected.Name = "tsbZoomSelected"
        Me.tsbZoomSelected.Size = New System.Drawing.Size(106, 22)
        Me.tsbZoomSelected.Text = "Zoom Selected"
        '
        'tsbZoomCurrent
        '
        Me.tsbZoomCurrent.Image = CType(resources.GetObject("tsbZoomCurrent.Image"), System.Drawing.Image)
        Me.tsbZoomCurrent.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbZoomCurrent.Name = "tsbZoomCurrent"
        Me.tsbZoomCurrent.Size = New System.Drawing.Size(102, 22)
        Me.tsbZoomCurrent.Text = "Zoom Current"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripLabel2
        '
        Me.ToolStripLabel2.Name = "ToolStripLabel2"
        Me.ToolStripLabel2.Size = New System.Drawing.Size(43, 22)
        Me.ToolStripLabel2.Text = "Labels:"
        '
        'tslMapLabel
        '
        Me.tslMapLabel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tslMapLabel.Items.AddRange(New Object() {"None", "Automatic", "Existing Forest", "Future Forest", "VRI", "Override"})
        Me.tslMapLabel.Name = "tslMapLabel"
        Me.tslMapLabel.Size = New System.Drawing.Size(116, 25)
        '
        'tsbLblPos
        '
        Me.tsbLblPos.Checked = True
        Me.tsbLblPos.CheckOnClick = True
        Me.tsbLblPos.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tsbLblPos.Image = CType(resources.GetObject("tsbLblPos.Image"), System.Drawing.Image)
        Me.tsbLblPos.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbLblPos.Name = "tsbLblPos"
        Me.tsbLblPos.Size = New System.Drawing.Size(101, 22)
        Me.tsbLblPos.Text = "Label Position"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(47, 22)
        Me.ToolStripLabel1.Text = "Theme:"
        '
        'tslMapTheme
        '
        Me.tslMapTheme.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tslMapTheme.Name = "tslMapTheme"
        Me.tslMapTheme.Size = New System.Drawing.Size(136, 25)
        '
        'tsbMapLegend
        '
        Me.tsbMapLegend.Checked = True
        Me.tsbMapLegend.CheckOnClick = True
        Me.tsbMapLegend.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tsbMapLegend.Image = CType(resources.GetObject("tsbMapLegend.Image"), System.Drawing.Image)
        Me.tsbMapLegend.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbMapLegend.Name = "tsbMapLegend"
        Me.tsbMapLegend.Size = New System.Drawing.Size(98, 22)
        Me.tsbMapLegend.Text = "Show Legend"
        '
        'diaOpen
        '
        Me.diaOpen.FileName = "OpenFileDialog1"
        '
        'timTIPSY
        '
        '
        'timVDYP
        '
        '
        'timAbout
        '
        '
        'timGraph
        '
        '
        'mncTreeview
        '
        Me.mncTreeview.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.mncTreeview.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuRenamePoly, Me.mnuDeletePoly, Me.mnuSplitPoly, Me.mnuUnlinkPolygon})
        Me.mncTreeview.Name = "ContextMenuStrip1"
        Me.mncTreeview.Size = New System.Drawing.Size(165, 92)
        '
        'mnuRenamePoly
        '
        Me.mnuRenamePoly.Name = "mnuRenamePoly"
        Me.mnuRenamePoly.Size = New System.Drawing.Size(164, 22)
        Me.mnuRenamePoly.Text = "Rename Polygon"
        '
        'mnuDeletePoly
        '
        Me.mnuDeletePoly.Name = "mnuDeletePoly"
        Me.mnuDeletePoly.Size = New System.Drawing.Size(164, 22)
        Me.mnuDeletePoly.Text = "Delete Polygon"
        '
        'mnuSplitPoly
        '
        Me.mnuSplitPoly.Name = "mnuSplitPoly"
        Me.mnuSplitPoly.Size = New System.Drawing.Size(164, 22)
        Me.mnuSplitPoly.Text = "Split Polygon"
        '
        'mnuUnlinkPolygon
        '
        Me.mnuUnlinkPolygon.Name = "mnuUnlinkPolygon"
        Me.mnuUnlinkPolygon.Size = New System.Drawing.Size(164, 22)
        Me.mnuUnlinkPolygon.Text = "Unlink Polygon"
        '
        'frmWoodlot
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(1170, 775)
        Me.Controls.Add(Me.ToolStripContainer1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.mnuMenu
        Me.MinimumSize = New System.Drawing.Size(726, 463)
        Me.Name = "frmWoodlot"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Title"
        Me.ToolStripContainer1.BottomToolStripPanel.ResumeLayout(False)
        Me.ToolStripContainer1.BottomToolStripPanel.PerformLayout()
        Me.ToolStripContainer1.ContentPanel.ResumeLayout(False)
        Me.ToolStripContainer1.TopToolStripPanel.ResumeLayout(False)
        Me.ToolStripContainer1.TopToolStripPanel.PerformLayout()
        Me.ToolStripContainer1.ResumeLayout(False)
        Me.ToolStripContainer1.PerformLayout()
        Me.Status.ResumeLayout(False)
        Me.Status.PerformLayout()
        Me.tabsWoodlot.ResumeLayout(False)
        Me.tabProject.ResumeLayout(False)
        Me.grpDuplicate.ResumeLayout(False)
        Me.grpDuplicate.PerformLayout()
        Me.pnlSpecies.ResumeLayout(False)
        Me.pnlSpecies.PerformLayout()
        Me.pnlPC.ResumeLayout(False)
        Me.pnlPC.PerformLayout()
        Me.pnlTIPSY.ResumeLayout(False)
        Me.pnlTIPSY.PerformLayout()
        Me.pnlHarvParam.ResumeLayout(False)
        Me.pnlHarvParam.PerformLayout()
        Me.pnlProject.ResumeLayout(False)
        Me.pnlProject.PerformLayout()
        Me.tabPolygon.ResumeLayout(False)
        Me.tabPolygon.PerformLayout()
        Me.pnlScr.ResumeLayout(False)
        Me.pnlScr.PerformLayout()
        Me.pnlSilvSame.ResumeLayout(False)
        Me.pnlSilvSame.PerformLayout()
        Me.pnlSilvNo.ResumeLayout(False)
        Me.pnlSilvNo.PerformLayout()
        Me.pnlSilvPC.ResumeLayout(False)
        Me.pnlSilvPC.PerformLayout()
        Me.pnlClass2.ResumeLayout(False)
        Me.pnlClass2.PerformLayout()
        Me.pnlMapSmall.ResumeLayout(False)
        Me.pnlSilvReforest.ResumeLayout(False)
        Me.pnlSilvReforest.PerformLayout()
        Me.pnlGraphF.ResumeLayout(False)
        Me.pnlArea.ResumeLayout(False)
        Me.pnlArea.PerformLayout()
        Me.pnlExisting.ResumeLayout(False)
        Me.pnlExisting.PerformLayout()
        Me.pnlGraphE.ResumeLayout(False)
        Me.pnlSummary.ResumeLayout(False)
        Me.pnlComments.ResumeLayout(False)
        Me.pnlComments.PerformLayout()
        Me.pnlVRI.ResumeLayout(False)
        Me.pnlVRIimg.ResumeLayout(False)
        Me.pnlVRIimg.PerformLayout()
        Me.tabTabular.ResumeLayout(False)
        Me.tabTabular.PerformLayout()
        CType(Me.grd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mncTable.ResumeLayout(False)
        Me.tabMap.ResumeLayout(False)
        Me.picMap.ResumeLayout(False)
        Me.pnlLegend.ResumeLayout(False)
        Me.pnlLegend.PerformLayout()
        Me.tabCalc.ResumeLayout(False)
        Me.fraOrder.ResumeLayout(False)
        CType(Me.picHarvTitle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraGraph.ResumeLayout(False)
        Me.fraGraph.PerformLayout()
        CType(Me.picCalc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraHarvest.ResumeLayout(False)
        Me.fraHarvest.PerformLayout()
        Me.fraCalc.ResumeLayout(False)
        Me.fraCalc.PerformLayout()
        Me.fraConst.ResumeLayout(False)
        Me.fraPriority.ResumeLayout(False)
        Me.mnuMenu.ResumeLayout(False)
        Me.mnuMenu.PerformLayout()
        Me.tooMain.ResumeLayout(False)
        Me.tooMain.PerformLayout()
        Me.tooPolygon.ResumeLayout(False)
        Me.tooPolygon.PerformLayout()
        Me.tooMap.ResumeLayout(False)
        Me.tooMap.PerformLayout()
        Me.mncTreeview.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
