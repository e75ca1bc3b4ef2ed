' Declares the state of a Windows Forms window: a bold font, the clsAllColumns holding the current
' cell contents, an about-box reference, and paired Bitmap and Graphics fields for drawing. It
' also holds extents and a scale for the polygon drawing. Most of the fields are WithEvents
' references to labels, text boxes, combo boxes, group boxes, panels, list views, radio buttons,
' timers and menu items.
Imports Woodlot4.modVRI
Imports Woodlot4.modShape
Imports System.Drawing.Drawing2D
Imports System.IO

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmWoodlot
    Inherits System.Windows.Forms.Form

#Region "Constants and Variables"

    'Command line 1=file mame

    Private tvwFontBold As Font

    ''' <summary>
    ''' Current cell contents for selected 
    ''' </summary>
    Private EditCol As clsAllColumns

    Private fAbout As frmAbout

    'altitude chart


    'colours for the graphs:

    'section1:

    Private bVRI As Bitmap
    ''' <summary>
    ''' Each Bitmap is declared beside a Graphics with the same suffix, so a canvas and its drawing
    ''' surface stay paired. Anything replacing one should replace or dispose the other too, since
    ''' both types hold GDI resources released by Dispose.
    ''' </summary>
    Private gVRI As Graphics

    ''' <summary>
    ''' The E and F suffixes here and below match those of pnlForestE, pnlForestF, pnlGraphE and
    ''' pnlGraphF in the controls region.
    ''' </summary>
    Private bE As Bitmap
    Private gE As Graphics

    Private bF As Bitmap
    Private gF As Graphics

    Private bGE As Bitmap
    Private gGE As Graphics

    Private bGF As Bitmap
    Private gGF As Graphics

    Private bPolygon As Bitmap
    Private gPolygon As Graphics

    ''' <summary>
    ''' As form fields, the polygon extents and scale keep their values for the life of the form,
    ''' between events.
    ''' </summary>
    Private MinMaxPolygon As typMinMax
    Private sclPolygon As Double

#End Region

#Region "Controls"

    ''' <summary>
    ''' Disposing this container disposes every component that was added to it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods attach to these controls through Handles clauses. Assigning a
    ''' different control to a field moves those handlers to the new control.
    ''' </summary>
    Friend WithEvents lblHarvAge2 As System.Windows.Forms.Label
    Friend WithEvents txtHarvE As System.Windows.Forms.TextBox
    Friend WithEvents pnlForestE As System.Windows.Forms.Panel
    Friend WithEvents pnlForestF As System.Windows.Forms.Panel
    Friend WithEvents lblCoastInt As System.Windows.Forms.Label
    Friend WithEvents txtPCAF As System.Windows.Forms.TextBox
    Friend WithEvents lblPCAF As System.Windows.Forms.Label
    Friend WithEvents txtDefaultPCreentry As System.Windows.Forms.TextBox
    Friend WithEvents lblDefaultPCreentry As System.Windows.Forms.Label
    Friend WithEvents txtDefaultPCPerc As System.Windows.Forms.TextBox
    Friend WithEvents lblDefaultPCperc As System.Windows.Forms.Label
    Friend WithEvents txtDefaultRegenDelay As System.Windows.Forms.TextBox
    Friend WithEvents lblDefaultRegenDelay As System.Windows.Forms.Label
    Friend WithEvents txtMinVol As System.Windows.Forms.TextBox
    Friend WithEvents lblMinVolume As System.Windows.Forms.Label
    Friend WithEvents txtMinDBH As System.Windows.Forms.TextBox
    Friend WithEvents lblMinDBH As System.Windows.Forms.Label
    Friend WithEvents txtMinAge As System.Windows.Forms.TextBox
    Friend WithEvents lblMinAge As System.Windows.Forms.Label
    Friend WithEvents txtOAF2 As System.Windows.Forms.TextBox
    Friend WithEvents lblOAF2 As System.Windows.Forms.Label
    Friend WithEvents txtOAF1 As System.Windows.Forms.TextBox
    Friend WithEvents lblOAF1 As System.Windows.Forms.Label
    Friend WithEvents txtDescription As System.Windows.Forms.TextBox
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents lsvSpecies As System.Windows.Forms.ListView
    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the UI thread, so its handlers may touch these controls
    ''' directly.
    ''' </summary>
    Friend WithEvents timTIPSY As System.Windows.Forms.Timer
    Friend WithEvents pnlPolygon As System.Windows.Forms.Panel
    ''' <summary>
    ''' These three radio buttons exclude one another only while they share the same parent
    ''' container.
    ''' </summary>
    Friend WithEvents optSpeciesTIPSY As System.Windows.Forms.RadioButton
    Friend WithEvents optSpeciesVDYP As System.Windows.Forms.RadioButton
    Friend WithEvents optSpeciesVRI As System.Windows.Forms.RadioButton
    Friend WithEvents cmbCoastInterior As System.Windows.Forms.ComboBox
    Friend WithEvents txtAreaExcludeReason As System.Windows.Forms.TextBox
    Friend WithEvents pnlGraphF As System.Windows.Forms.Panel
    Friend WithEvents pnlGraphE As System.Windows.Forms.Panel
    Friend WithEvents timVDYP As System.Windows.Forms.Timer
    Friend WithEvents lblMapPolySub As System.Windows.Forms.Label
    Friend WithEvents lblArea4 As System.Windows.Forms.Label
    Friend WithEvents lblArea3 As System.Windows.Forms.Label
    Friend WithEvents txtAreaRoads As System.Windows.Forms.TextBox
    Friend WithEvents txtAreaExcluded As System.Windows.Forms.TextBox
    Friend WithEvents lblArea1 As System.Windows.Forms.Label
    Friend WithEvents txtAreaGross As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Despite the pnl prefix, pnlArea, pnlSilvSame, pnlSilvPC and pnlSilvNo are GroupBox controls,
    ''' not Panel controls.
    ''' </summary>
    Friend WithEvents pnlArea As System.Windows.Forms.GroupBox
    Friend WithEvents cmbDefaultBEC As System.Windows.Forms.ComboBox
    Friend WithEvents lblDefaultBEC As System.Windows.Forms.Label
    Friend WithEvents cmbSilvi As System.Windows.Forms.ComboBox
    Friend WithEvents lblSilvi As System.Windows.Forms.Label
    Friend WithEvents pnlSilvSame As System.Windows.Forms.GroupBox
    Friend WithEvents pnlSilvPC As System.Windows.Forms.GroupBox
    Friend WithEvents txtPCreentry As System.Windows.Forms.TextBox
    Friend WithEvents lblPCreentry As System.Windows.Forms.Label
    Friend WithEvents txtPCPerc As System.Windows.Forms.TextBox
    Friend WithEvents lblPCperc As System.Windows.Forms.Label
    Friend WithEvents pnlSilvNo As System.Windows.Forms.GroupBox
    Friend WithEvents txtNoHarvReason As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtRegenDelaySame As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    ''' <summary>
    ''' Two menu items whose names pair a unique ID with either a stand or a feature ID.
    ''' </summary>
    Friend WithEvents tsmUnqIDbyStand As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmUnqIDbyFeatureID As System.Windows.Forms.ToolStripMenuItem

#End Region

End Class
