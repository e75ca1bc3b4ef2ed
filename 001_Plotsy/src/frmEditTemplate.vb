' Holds the controls and editing state for a form that edits a graph template: WithEvents fields
' for its labels, list and combo boxes and buttons, empty arrays for combo boxes added at run
' time, and fields for the graph being edited and its ID. Option Compare Text makes string
' comparisons in this file ignore case.
Option Compare Text

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmEditTemplate
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblSymbol As System.Windows.Forms.Label
    Friend WithEvents lblColor As System.Windows.Forms.Label
    Friend WithEvents lblLineStyle As System.Windows.Forms.Label
    Friend WithEvents grpYAxis As System.Windows.Forms.GroupBox
    Friend WithEvents cmdThemeAdd As System.Windows.Forms.Button
    Friend WithEvents cmdSelectColumns As System.Windows.Forms.Button
    Friend WithEvents lstSeries As System.Windows.Forms.ListBox
    Friend WithEvents grpGraph As System.Windows.Forms.GroupBox
    Friend WithEvents lbltheme As System.Windows.Forms.Label
    Friend WithEvents cmbTheme As System.Windows.Forms.ComboBox
    Friend WithEvents lblYColID As System.Windows.Forms.Label
    Friend WithEvents cmbYPos As System.Windows.Forms.ComboBox
    Friend WithEvents lblGraphType As System.Windows.Forms.Label
    Friend WithEvents lstGraphTemplateType As System.Windows.Forms.ComboBox
    Friend WithEvents lblxpos As System.Windows.Forms.Label
    Friend WithEvents cmbXPos As System.Windows.Forms.ComboBox
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOk As System.Windows.Forms.Button
    Friend WithEvents butAddYAxis As System.Windows.Forms.Button
    Friend WithEvents hlp As System.Windows.Forms.HelpProvider
    Friend WithEvents lblDivisor As System.Windows.Forms.Label
    Friend WithEvents lblAxesUnits As System.Windows.Forms.Label
    Friend WithEvents lbUnits As System.Windows.Forms.Label
    Friend WithEvents butPromote2 As System.Windows.Forms.Button
    Friend WithEvents butPromote1 As System.Windows.Forms.Button
    Friend WithEvents cmbFormat As System.Windows.Forms.ComboBox
    Friend WithEvents txtGraphName As System.Windows.Forms.TextBox
    Friend WithEvents lblpath As System.Windows.Forms.Label
    Friend WithEvents lblFileNamePath As System.Windows.Forms.Label
    Friend WithEvents lblFilename As System.Windows.Forms.Label
    Friend WithEvents lblFileNameCap As System.Windows.Forms.Label
    Friend WithEvents cmdThemeSelect As System.Windows.Forms.Button
    Friend WithEvents lblFilter As System.Windows.Forms.Label

    ''' <summary>
    ''' Declared with upper bound -1, so each array starts empty with Length 0 rather than Nothing,
    ''' and a loop over it runs zero times until elements are added.
    ''' </summary>
    Private cmbLineStyles(-1) As ComboBox
    Private cmbFont(-1) As ComboBox
    Private cmbColor(-1) As ComboBox

    ''' <summary>
    ''' Friend rather than Private, so code elsewhere in the same assembly can assign the graph and
    ''' its ID to this form.
    ''' </summary>
    Friend edtGraph As clsGraph
    Friend edtGraphID As Integer

    Private Updating As Boolean = False
    Private curAxisID As Integer = 0

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Form dispose its handle and child controls even if
        ' disposing the component container throws.
        Try
            ' components is released only on an explicit Dispose call, when disposing is True, and
            ' is skipped when it is Nothing.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
