Partial Class frmWoodlot
    Inherits System.Windows.Forms.Form

    '
    'lstPriority
    '
    Friend WithEvents lstPriority As System.Windows.Forms.CheckedListBox

    '
    'fraHarvest
    '
    Public WithEvents fraHarvest As System.Windows.Forms.GroupBox

    '
    'chkAdvanced
    '
    Public WithEvents chkAdvanced As System.Windows.Forms.CheckBox

    '
    'optReportAge
    '
    Public WithEvents optReportAge As System.Windows.Forms.RadioButton

    '
    'optReportPoly
    '
    Public WithEvents optReportPoly As System.Windows.Forms.RadioButton

    '
    'lsvCalc
    '
    Public WithEvents lsvCalc As System.Windows.Forms.ListView

    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader

    '
    'fraGraph
    '
    Public WithEvents fraGraph As System.Windows.Forms.GroupBox

    '
    'cmdPlotsyW
    '
    Friend WithEvents cmdPlotsyW As System.Windows.Forms.Button

    '
    'picCalc
    '
    Public WithEvents picCalc As System.Windows.Forms.PictureBox

    '
    'lblYieldYAxisLabel
    '
    Public WithEvents lblYieldYAxisLabel As System.Windows.Forms.Label

    '
    'lblYieldYAxisMax
    '
    Public WithEvents lblYieldYAxisMax As System.Windows.Forms.Label

    '
    'lblYieldYAxisMin
    '
    Public WithEvents lblYieldYAxisMin As System.Windows.Forms.Label

    '
    'lblYieldXAxisLabel
    '
    Public WithEvents lblYieldXAxisLabel As System.Windows.Forms.Label

    '
    'lblYieldXAxisMin
    '
    Public WithEvents lblYieldXAxisMin As System.Windows.Forms.Label

    '
    'lblYieldXAxisMax
    '
    Public WithEvents lblYieldXAxisMax As System.Windows.Forms.Label

    '
    'pnlScr
    '
    Friend WithEvents pnlScr As System.Windows.Forms.Panel

    '
    'mnuMenu
    '
    Friend WithEvents mnuMenu As System.Windows.Forms.MenuStrip

    Friend WithEvents tsmFile As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents tsmNew As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents tsmOpen As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents tsmImportData As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents tsmExportData As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents tsmImportShape As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents tsmImportLOT As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents tsmImportOldCSV As System.Windows.Forms.ToolStripMenuItem

    '
    'toolStripSeparator
    '
    Friend WithEvents toolStripSeparator As System.Windows.Forms.ToolStripSeparator

    Friend WithEvents tsmSave As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents tsmSaveAs As System.Windows.Forms.ToolStripMenuItem

    '
    'toolStripSeparator1
    '
    Friend WithEvents toolStripSeparator1 As System.Windows.Forms.ToolStripSeparator

    Friend WithEvents tsmRecent As System.Windows.Forms.ToolStripMenuItem

    '
    'toolStripSeparator2
    '
    Friend WithEvents toolStripSeparator2 As System.Windows.Forms.ToolStripSeparator

    Friend WithEvents tsmExit As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents tsmEdit As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents tsmDelete As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents tsmCopyTable As System.Windows.Forms.ToolStripMenuItem

    '
    'mnuView
    '
    Friend WithEvents mnuView As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents tsmHideNonFMLB As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents tsmReports As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents tsmReportWoodlot As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents tsmGraphAgeDistribution As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents tsmGraphTimeVolume As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents tsmHelp As System.Windows.Forms.ToolStripMenuItem

    '
    'tsmAbout
    '
    Friend WithEvents tsmAbout As System.Windows.Forms.ToolStripMenuItem

    '
    'mnuUserGuide
    '
    Friend WithEvents mnuUserGuide As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents tsmHelpTIPSY As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents tsmHelpVDYP As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents lblFharvErr As System.Windows.Forms.Label
    Friend WithEvents lblEharvErr As System.Windows.Forms.Label
    Friend WithEvents imlTree As System.Windows.Forms.ImageList

End Class
