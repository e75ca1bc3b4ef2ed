Option Compare Text
Option Explicit On
Option Strict On

Imports System.Drawing.Printing
Imports System.IO

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmPLOTSY
    Inherits System.Windows.Forms.Form

    'DESCRIPTION
    '
    '   The user interface to Plotsy (a.k.a. Curly Plotsy).
    '
    'PARAMETERS
    '
    '   String [arg 1]
    '       This string will take the format of ProjectPath<RS>FunctionName [see note below]
    '
    '       e.g. arg 1:  C:\Folder\Project.rsm<RS>myPlotFunction
    '                    (this project file will have a function called myPlotFunction
    '                     defined as a public shared method in the Plots module)
    '
    '       e.g. arg 1:  C:\Folder\Project.rsm
    '                    (this project file will not have a function called myPlotFunction
    '                     so Plotsy will show an empty project.  This means a "new" file)
    '
    '            arg 1:  <name of package>
    '                    (a project file was not associated with this package, but
    '                     the name of the package is supplied.  Display an "empty" project.)
    '
    '
    'NOTES:
    '
    '
    '       arg 1 is what will be sent down from the Dallatix Console or any external program
    '       desired to access Plotsy.  At runtime, Plotsy will send this argument to PlotsyModule.vb
    '       Specifically, RStudioApp.SetData(Arg 1) will be call.  This is the identifier that
    '       Plotsy will use to communicate with Dallatix Studio (i.e. a ProjectID).
    '
    'SPECIAL REMARKS:
    '       The only thing Plotsy actually needs from Dallatix Studio is the data source IDs.
    '       Once it gets them, it uses them to create the data sources (FitsData) then
    '       Dallatix Studio is no-longer involved.  If a data source is changed, then the updated
    '       one is replaced with the original. e.g. myPlotsy.ReplaceDataSource(iDataSourceID, sfileName, myGrafable).
    '       The data source ID does not change.

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' These are controls and components created by the designer. Because they are declared
    ''' WithEvents, assigning a different object to one of these fields detaches its Handles-clause
    ''' handlers from the old object and attaches them to the new one. Setting a field to Nothing
    ''' disconnects its handlers completely.
    ''' </summary>
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents chkGraphOnly As System.Windows.Forms.CheckBox
    Friend WithEvents optOverlay As System.Windows.Forms.RadioButton
    Friend WithEvents optFour As System.Windows.Forms.RadioButton
    Friend WithEvents cmbLayout As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents optVert As System.Windows.Forms.RadioButton
    Friend WithEvents optHorz As System.Windows.Forms.RadioButton
    Friend WithEvents optSingle As System.Windows.Forms.RadioButton
    Friend WithEvents lstDataSource As System.Windows.Forms.ListBox
    Friend WithEvents picMain As System.Windows.Forms.PictureBox
    Friend WithEvents diaPrintPreview As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents docPrint As System.Drawing.Printing.PrintDocument
    Friend WithEvents ToolStripContainer1 As System.Windows.Forms.ToolStripContainer
    Friend WithEvents mnuToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbNewGraphType As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbOpenGraph As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbSaveGraph As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbPrint As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbPrintPreview As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbCopy As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbHelp As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbViewDataSource As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuMain As MenuStrip
    Friend WithEvents mntFile As ToolStripMenuItem
    Friend WithEvents tsmOpenGraph As ToolStripMenuItem
    Friend WithEvents tmsFile1 As ToolStripSeparator
    Friend WithEvents tsmSaveGraph As ToolStripMenuItem
    Friend WithEvents tsmExportGraph As ToolStripMenuItem
    Friend WithEvents tmsFile2 As ToolStripSeparator
    Friend WithEvents tsmPrintGraph As ToolStripMenuItem
    Friend WithEvents tsmPrintPreview As ToolStripMenuItem
    Friend WithEvents tmsFile3 As ToolStripSeparator
    Friend WithEvents tsmRecentFiles As ToolStripMenuItem
    Friend WithEvents tmsFile4 As ToolStripSeparator
    Friend WithEvents tsmExit As ToolStripMenuItem
    Friend WithEvents mntEdit As ToolStripMenuItem
    Friend WithEvents tsmCopy As ToolStripMenuItem
    Friend WithEvents mntHelp As ToolStripMenuItem
    Friend WithEvents tsmHelpContents As ToolStripMenuItem
    Friend WithEvents tsmHelpIndex As ToolStripMenuItem
    Friend WithEvents tsmHelpSearch As ToolStripMenuItem
    Friend WithEvents tmsHelp1 As ToolStripSeparator
    Friend WithEvents tsmAbout As ToolStripMenuItem
    Friend WithEvents diaPrint As PrintDialog
    Friend WithEvents chkScale As CheckBox
    Friend WithEvents diaPageSetup As PageSetupDialog
    Friend WithEvents tsmPageSetup As ToolStripMenuItem
    Friend WithEvents grpScreenLayout As GroupBox
    Friend WithEvents mntView As ToolStripMenuItem
    Friend WithEvents mnuViewToolbar As ToolStripMenuItem
    Friend WithEvents sclPage As VScrollBar
    Friend WithEvents cmbOverlayMode As ComboBox
    Friend WithEvents hlp As HelpProvider
    Friend WithEvents tsmExportData As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GraphToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmNewGraphType As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmLoadGraph As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmEditGraphType As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmViewDataSource As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbEditGraphType As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbs1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tbs2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tbs3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents butNewGraphType As System.Windows.Forms.Button
    Friend WithEvents tsbPageSetup As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsmEditStyles As ToolStripMenuItem
    Friend WithEvents lblOverlay As Label
    Friend WithEvents grpRun As GroupBox
    Friend WithEvents grpGraph As GroupBox
    Friend WithEvents tsbEditStyles As ToolStripButton
    Friend WithEvents mnuDataSource As ContextMenuStrip
    Friend WithEvents tscRenameDataSourceDescription As ToolStripMenuItem
    Friend WithEvents tscDeleteDataSource As ToolStripMenuItem
    Friend WithEvents tscViewDataSource As ToolStripMenuItem
    Friend WithEvents lstGraphTemplate As ListBox
    Friend WithEvents mnuGraphTemplate As ContextMenuStrip
    Friend WithEvents tscDeleteGraphTemplate As ToolStripMenuItem
    Friend WithEvents tscEditGraphType As ToolStripMenuItem
    Friend WithEvents tscNewGraphTemplate As ToolStripMenuItem
    Friend WithEvents tscSaveGraphTemplate As ToolStripMenuItem
    Friend WithEvents tsmSaveGraphTemplate As ToolStripMenuItem
    Friend WithEvents tscSeries As ToolStripMenuItem
    Friend WithEvents tsmSeries As ToolStripMenuItem
    Friend WithEvents butSeries As Button
    Friend WithEvents tsbSeries As ToolStripButton
    Friend WithEvents butEditGraphType As Button
    Friend WithEvents lblInfo As Label
    Friend WithEvents tscThemes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmThemes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbThemes As System.Windows.Forms.ToolStripButton
    Friend WithEvents butThemes As System.Windows.Forms.Button
    Friend WithEvents tsmOpenDataSource As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmOpenGraphTemplate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GraphFromClipboardToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents tsmImportData As ToolStripMenuItem
    Friend WithEvents tsmMonitorFolder As ToolStripMenuItem
    Friend WithEvents Panel1 As Panel
    Friend WithEvents tscOpenGraphTemplate As ToolStripMenuItem
    Friend WithEvents tsbMonitorFolder As ToolStripButton
    Friend WithEvents tscOpenDataSource As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tscImportData As ToolStripMenuItem
    Friend WithEvents tsbImportData As ToolStripButton
    Friend WithEvents tsmSaveScreenLayoutDefaults As ToolStripMenuItem
    Friend WithEvents timStart As Timer

    'Constants

#Region "Global Variables"
    Private NumGraphs As Integer = 1
    Private glbCurPage As Integer
    Private glbTitle As String = ""
    Private b As Bitmap
    Private g As Graphics
    ''' <summary>
    ''' This is Friend rather than Private, so any code in the same assembly can change it, not only
    ''' this form.
    ''' </summary>
    Friend ShowMonitorColumn As Boolean = False 'Setting this to true will show the file monitor column in the dialog


#End Region

    ''' <summary>
    ''' InitializeComponent must run before anything else touches the controls. Until it assigns
    ''' them, every WithEvents field in this class is Nothing and no Handles-clause handler is
    ''' connected, so any code added above this call would hit null references.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally makes sure the base Form always releases its own resources, even when
        ' disposing the component container throws.
        Try
            ' Managed components are only touched when disposing is True. On the finalizer path
            ' (False), other managed objects may already be finalized, so only the base class is
            ' asked to clean up. components stays Nothing when the designer never created a
            ' container, which the Nothing check covers.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' This runs on both the disposing and the finalizer path, whether or not components
            ' existed, so the form's own window handle and child controls are always released.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
