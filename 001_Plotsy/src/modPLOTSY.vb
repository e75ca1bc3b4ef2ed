' Holds the program's shared state and its text-file formats: global lists of AppTypes (column
' definitions), graph templates, colours, fonts, line styles and layouts, plus the parsers and
' writers that fill and save them. Every file is made of tab-separated lines grouped under
' "*Topic" markers, with lines starting with an apostrophe treated as comments; Option Compare
' Text makes the markers and every = comparison ignore case. A data file goes through
' GetDataSource and LoadDataSource. Its *AppType line makes LoadColumns read that AppType's column
' file and autoload its graph templates, and then each cell passes through AddValue, which settles
' each column as numeric or word lookup. Templates and styles are kept by name, and LookupGraphIDs
' and LookupAxisIDs turn those names into list indexes. The rest of the module places series on Y
' axes, builds marker shapes and computes screen and page layout into the pc panes and CL.
Option Compare Text

Module modPLOTSY
#Region " PUBLIC GLOBAL CONSTANTS - SHARED WITH ALL PLOTSY CODE "
    ''' <summary>
    ''' AddValue stores this for "--" cells, for text in a numeric column and for any number below
    ''' it, so no stored value is ever smaller. ExportASCII writes it back as "--", and
    ''' txtSaveDataSource writes it in numeric columns as the number itself.
    ''' </summary>
    Friend Const BADVAL As Double = -100000000 'used for empty cells in a table for Double values
    ''' <summary>
    ''' Row capacity Data gets when the AppType section is read. LoadDataSource grows it by
    ''' DefaultRowInc whenever RowAmt passes the upper bound, and trims it to RowAmt at the end.
    ''' With 350, the first growth comes on the 352nd data row (RowAmt 351 &gt; 350) and takes the
    ''' upper bound to 400.
    ''' </summary>
    Private Const DefaultRowAmt As Integer = 350
    Private Const DefaultRowInc As Integer = 50
    Friend VersionDate As Date = #4/23/2018# 'LastEditDate
    Friend VersionType As String = "" '"Alpha", "Beta", "Production", and "" for very old versions
    ' Read by the About box shared with Woodlot: its main line shows Plotsy's own version, and
    ' Plotsy includes none of the other programs, so their lines stay empty.
    Friend VersionWoodlot As String = VersionType & My.Application.Info.Version.ToString &
        " (" & VersionDate.ToString("MMMM d, yyyy", System.Globalization.DateTimeFormatInfo.InvariantInfo) & ")"
    Friend VersionPLOTSY, VersionTIPSY, VersionVDYP, VersionSINDEX, VersionExpires As String
#End Region

#Region " PUBLIC GLOBAL VARIABLES - SHARED WITH ALL PLOTSY CODE"
    ''' <summary>
    ''' SaveImportPath writes the ImportPath value into this key, so it must be open with write
    ''' access before any import finishes.
    ''' </summary>
    Friend rgkPlotsy As Microsoft.Win32.RegistryKey
    ''' <summary>
    ''' Holds the recent-file list as values named "1" to "9", which AddFileToRecent reads and
    ''' rewrites.
    ''' </summary>
    Friend rgkRecentFiles As Microsoft.Win32.RegistryKey
    Friend scl As Double = 1
    ''' <summary>
    ''' LoadStyles sets this back to False each time it reads a styles file.
    ''' </summary>
    Friend StylesDirty As Boolean = False

#Region "Widely used constants"

    ''' <summary>
    ''' Field separator of every line read and written here. Lines are split on it, so a title may
    ''' contain a tab only in the "{tab}" form that txtGraphTemplate writes.
    ''' </summary>
    Friend tab As String = vbTab
    ''' <summary>
    ''' Line ending (CR LF) used by every text builder in this module.
    ''' </summary>
    Friend nl As String = vbCrLf
#End Region

#Region "Consider Removing"
    Friend grpID As Integer = 0

    ''' <summary>
    ''' Four drawing panes. SetupScreen sizes and positions them and gives each visible one a bitmap
    ''' and a Graphics to draw on.
    ''' </summary>
    Friend pc(3) As typPic '(3)=legend, (2)=footer, (1)=header, (0)=main graph
    ''' <summary>
    ''' Layout areas in layout units, filled by SetupScreen and CalcGraphLayout; CL.scale converts
    ''' them to pixels.
    ''' </summary>
    Friend CL As typCalcLayout

    Friend gPageWidth As Integer = 11000 '11 inches
    Friend gPageHeight As Integer = 8500 '8.5 inches
    Friend gEmfType As Imaging.EmfType = Imaging.EmfType.EmfPlusDual 'EMF export

#End Region

    Friend GraphTemplateUseCount As Integer = 1

    ''' <summary>
    ''' Read by SetupScreen to decide how many panes share the picture box and how they are split.
    ''' </summary>
    Friend curDisplayMode As eDisplayMode = eDisplayMode.Full

    Friend Appname As String = "Plotsy"
    Friend PlotsyCurUserKey As String = "Software\Contoso\Plotsy"

    ' PUBLIC VARIABLES - used for import data
#Region "Program Path Variables"
    ''' <summary>
    ''' LoadColumns and AutoLoadGraphTemplates join these folders directly to file names, so a
    ''' non-empty value must end with a path separator.
    ''' </summary>
    Friend pathTemp As String = "" ' Path to Plotsy program files (program, templates, and tests)
    Friend pathUser As String = "" ' Path to where user modified program files are stored (templates). Usually \users\documents\plotsy
    Friend pathProg As String = "" ' Path to where Plotsy program files (program, templates, and tests) are stored.
    Friend pathTemplates As String = "" ' Path to the templates folder (General, Silv, Econ)
    ''' <summary>
    ''' SaveImportPath sets this after a file is read and saves it to the registry at the same time.
    ''' </summary>
    Friend pathImport As String = "" 'Path to folder imported data files come from.
#End Region

#End Region


#Region " PUBLIC ENUMERATIONS - SHARED WITH ALL PLOTSY CODE "

    ''' <summary>
    ''' Written to .grt files as its integer value on the GraphType line and read back by casting,
    ''' so the existing numbers must stay as they are.
    ''' </summary>
    Enum eGraphType
        RecordID = 0
        LinearXAxis = 1
        BarSeries = 2
        oldMap = 3
    End Enum

    ''' <summary>
    ''' SetupScreen gives Full, Overlay and xUpDown one pane. Horizontal stacks two panes, Vertical
    ''' sets two side by side, and Four makes a 2 by 2 grid.
    ''' </summary>
    Enum eDisplayMode
        Full = 1
        Horizontal = 2
        Vertical = 3
        Four = 4
        Overlay = 5
        xUpDown = 6
    End Enum

    ''' <summary>
    ''' LoadGraphTemplate returns colFileNotAvailable in place of a graph index when the template's
    ''' AppType cannot be loaded; a real index is never negative.
    ''' </summary>
    Public Enum eErrorCodes
        colFileNotAvailable = -2
    End Enum

    ''' <summary>
    ''' States of the line parsers. A "*" line picks a topic, and the lines after it are handled
    ''' under that topic until the next marker. Only typLayoutItem.typ keeps one of these values
    ''' after parsing.
    ''' </summary>
    Enum eFileTopic
        None = 0
        Plotsy = 60
        datAppType = 1
        datHeader = 2
        datInfo = 3
        datColID = 4
        datData = 5
        datViewInfo = 6
        datXAxisColID = 7
        colHeader = 10
        colColumn = 11
        colGroup = 12
        styColor = 20
        styFont = 21
        styLineType = 22
        layBorder = 30
        layHeader = 31
        layFooter = 32
        layGraph = 33
        layLegend = 34
        layTable = 35
        laySettings = 36
        grpGraph = 40
        grpSeries = 41
        grpHeadFoot = 42
        grpAxis = 43
        grpNotes = 44
        regProduct = 50
        regData = 51
        regVars = 52
        regActivities = 53
        regShortHeader = 54
        regJobs = 55
    End Enum

    ''' <summary>
    ''' txtGraphTemplate writes Series, Bar and Cluster as words. oldColumnID and oldThemeID come
    ''' only from the older "Column" and "Theme" series lines, and in bar graphs they are turned
    ''' into Cluster and Bar.
    ''' </summary>
    Public Enum eSeriesKind
        none = -1
        Series = 0
        Bar = 1
        Cluster = 2
        oldColumnID = 3
        oldThemeID = 4
    End Enum


    ''' <summary>
    ''' Bit flags combined by addition and written to .grt files as a number. For example,
    ''' linespoints = 1 + 4 + 2 = 7 and bars = 1 + 16 = 17.
    ''' </summary>
    Public Enum eSeriesType
        Visible = 1
        Point = 2
        Line = 4
        Area = 8
        Bar = 16

        none = 0
        points = Visible + Point
        lines = Visible + Line
        linespoints = Visible + Line + Point
        bars = Visible + Bar
    End Enum

    ''' <summary>
    ''' The outline and filled flags may be added to a shape value. MakeShape removes those two bits
    ''' before choosing the shape, so 7 (outline + filled + circle) is drawn as a circle.
    ''' </summary>
    Public Enum eShape
        outline = 1 'eg; star4
        filled = 2 'eg; star4
        circle = 4
        square = 8
        diamond = 16
        triangle = 32
        star4 = 64
        star5 = 128
        star6 = 256
        star8 = 512
        plus = 1024
        x = 2048
        font = 4096
    End Enum

    ''' <summary>
    ''' LoadLayout converts the Legend setting to this enum by its position in sLegend, so both must
    ''' list the same entries in the same order.
    ''' </summary>
    Enum eLegend
        'eg; Plot One,Plot two, Plot Three on tls(Top right corner, left side)
        Off = 0
        Custom = 1
        Auto = 2
        TopRight = 3
        TopLeft = 4
        LowerRight = 5
        LowerLeft = 6
    End Enum

    ''' <summary>
    ''' CalcGraphLayout picks the scale from this value: screen fits the page to the picture box,
    ''' printer uses 1 and emf uses 10.
    ''' </summary>
    Friend Enum eMode
        screen = 0
        printer = 1
        emf = 2
    End Enum

    ''' <summary>
    ''' Anchor of a layout item's X or Y coordinates, read from the words near, mid and far.
    ''' </summary>
    Public Enum ePos
        Near = 0
        Middle = 1
        Far = 2
    End Enum

    Enum eRedraw
        ''' <summary>
        ''' Bit flags, so several parts can be requested at once with Or; the ten named parts use
        ''' bits 0 to 9.
        ''' </summary>
        Layout = &H1
        Header = &H2
        Footer = &H4
        Title = &H8

        Xaxis = &H10
        Y1axis = &H20
        Y2axis = &H40
        Graph = &H80
        Legend = &H100
        Table = &H200

        ' The full redraw: RefreshCurrentPage clears the page only for this value. The main form
        ' asks for it under all three names.
        all = &H3FF
        TitleAndGraph = all
        dt_gr_axes_keytext_data = all
    End Enum

    Enum eSelMode
        none = 0
        column = 1
        theme = 2
    End Enum

    ''' <summary>
    ''' Stored as an integer on the Override line of each .grt axis section.
    ''' </summary>
    Enum eScaleMode
        normal = 0
        override = 1
    End Enum

    Enum eUnits
        Metric = 1
        Imperial = 0
    End Enum

    ''' <summary>
    ''' AddValue settles a column's type from its first value other than "--". The type is kept in
    ''' AppInfo, so it applies to every data source of that AppType.
    ''' </summary>
    Enum eFieldType
        none = 0 'Blank Key field typ has not yet been define.
        numeric = 1
        lookup = 2
    End Enum


#End Region

#Region " PUBLIC STRUCTURES - SHARED WITH ALL PLOTSY CODE "

#Region " Application Structures "

    ''' <summary>
    ''' One column of an AppType. ToString returns the name, so list boxes filled with typCol show
    ''' column names and hand the structure back when read, as SelectSeries relies on.
    ''' </summary>
    Public Structure typCol
        Dim id As Integer
        Dim name As String
        Dim MetricImperial As String
        Dim units As String
        Dim decPlaces As Integer
        Dim desc As String
        Dim width As Integer
        Dim headerID As Integer

        Public Overrides Function ToString() As String
            Return name
        End Function
    End Structure

    Public Structure typColHeader
        Dim id As Integer
        Dim desc As String
    End Structure

    ''' <summary>
    ''' A named set of columns from a *GROUPS line. Range is the text as read and ColID is its
    ''' expansion, so "0-3,7" becomes 0, 1, 2, 3, 7. A Range of "-1" sets the custom-columns flag
    ''' and leaves ColID empty.
    ''' </summary>
    Public Structure typColGroup
        Dim name As String
        Dim Range As String
        Dim ColID() As Integer 'stores what columns to import
        Dim Sorted As Boolean 'import order Sorted= plant,ecosite,age,group; Unsorted= age,plant,ecosite,group
        Dim useTIPSYCustomColumns As Boolean '(range set to -1)
        Public Overrides Function ToString() As String
            Return name
        End Function
    End Structure

#End Region

#Region " Template Structures "
    ''' <summary>
    ''' One AppType: its columns, headers and groups, read from a .tcl file or built from a text
    ''' template. Lookup holds one entry per column, at the same index as Col.
    ''' </summary>
    Public Structure typAppInfo
        Dim AppType As String
        Dim File As String
        Dim Path As String
        Dim Units As eUnits

        Dim ColGroup() As typColGroup
        Dim ColHeader() As typColHeader
        Dim Col() As typCol
        Dim Lookup() As typLookup
    End Structure
#End Region

#Region " Graph Structures "

    Public Structure typGraphType
        Dim name As String
        Dim eType As eGraphType
        Public Overrides Function ToString() As String
            Return name
        End Function
    End Structure

    Public Structure typSeriesType
        Dim name As String
        Dim eType As eSeriesType
        Public Overrides Function ToString() As String
            Return name
        End Function
    End Structure


    ''' <summary>
    ''' InputCode keeps the colour as written in the styles file, or "&lt;&gt;" when only a name was
    ''' given, so txtStyles can write it back in the same form.
    ''' </summary>
    Public Structure typColor
        Dim name As String
        Dim colour As System.Drawing.Color
        Dim InputCode As String
        Public Overrides Function ToString() As String
            Return name
        End Function
    End Structure

    Public Structure typFont
        Dim name As String
        Dim fnt As System.Drawing.Font 'the Font object
        Public Overrides Function ToString() As String
            Return name
        End Function
    End Structure

    ''' <summary>
    ''' LineTypeID is cast directly to Drawing2D.DashStyle when drawing, where 0 to 5 are Solid,
    ''' Dash, Dot, DashDot, DashDotDot and Custom.
    ''' </summary>
    Public Structure typLineStyle
        Dim name As String
        Dim Thickness As Integer 'in tenths of points
        Dim LineTypeID As Integer
        Dim LineTypename As String
        Public Overrides Function ToString() As String
            Return name
        End Function
    End Structure

    ''' <summary>
    ''' One layout file: its page settings plus one item per section, in file order.
    ''' </summary>
    Public Structure typLayout

        Dim filename As String
        Dim path As String
        Dim name As String
        Dim item() As typLayoutItem
        Dim eLegend As eLegend
        Dim PageWidth As Integer
        Dim PageHeight As Integer
        Dim OutsideGraph As Boolean

    End Structure

#End Region

    ''' <summary>
    ''' One section of a layout file. x and y each get three slots, but LoadLayout fills only slots
    ''' 0 and 1, in thousandths of an inch.
    ''' </summary>
    Public Structure typLayoutItem
        Dim typ As eFileTopic
        Dim x() As Single
        Dim xcalc As ePos
        Dim y() As Single
        Dim ycalc As ePos
        Dim LineStyleID As Integer
        Dim LineStyle As String
        Dim ColourID As Integer
        Dim Colour As String
    End Structure


#End Region

#Region " PUBLIC STRUCTURES - SHARED WITH IMPORT CODE "

#Region " Application Handler Structures "

    ''' <summary>
    ''' For a lookup column, Words holds each distinct text value in order of first appearance and
    ''' Count holds how many cells used it; the cell itself stores the word's index. FieldType stays
    ''' none until AddValue sees the column's first value.
    ''' </summary>
    Friend Structure typLookup 'TIPSY Only, UVMGT doesn't use.
        Friend Words() As String
        Friend Count() As Integer
        Friend FieldType As eFieldType
    End Structure


#End Region

    ''' <summary>
    ''' One pane: its rectangle in pixels within the picture box, whether SetupScreen shows it, and
    ''' its bitmap with the Graphics drawing on it.
    ''' </summary>
    Structure typPic
        Dim Left As Integer
        Dim Top As Integer
        Dim Width As Integer
        Dim Height As Integer
        Dim Visible As Boolean
        Dim bt As Bitmap
        Dim gr As Graphics
    End Structure

#End Region

#Region "Global Variables"
    ''' <summary>
    ''' Index into Graph of the graph being shown; SelectThemeRow clears the new-word flag on
    ''' Graph(glbGraphID).
    ''' </summary>
    Friend glbGraphID As Integer = -1
    Friend curLayoutID As Integer = -1
    ''' <summary>
    ''' These arrays start empty with an upper bound of -1, so the code appends to them with ReDim
    ''' Preserve up to GetUpperBound(0) + 1.
    ''' </summary>
    Friend curDataSource() As clsDataSource = {}
    Friend Graph() As clsGraph = {}
    Friend GraphType() As typGraphType = {}
    Friend AppInfo() As typAppInfo = {}
    Friend xDataSource() As clsDataSource = {} 'X axis data for scatter plot

    ''' <summary>
    ''' Style lists searched by name through LookupColourID, LookupFontID and LookupLineStyleID;
    ''' entry 0 is what those lookups return for an unknown name.
    ''' </summary>
    Friend Colours() As typColor = {}
    Friend Fonts() As typFont = {}
    Friend LineStyle() As typLineStyle = {}

    Friend Layouts() As typLayout = {} 'Layout File Information & Definition
    Friend SeriesTypes() As typSeriesType = {} 'from tcl file
    'Positions of boundaries in a layout
    Friend sLegend() As String = {"off", "custom", "auto", "tr", "tl", "lr", "ll"} 'legend types


#End Region

#Region " Input Function like VB6 InputBox "
    ''' <summary>
    ''' Shows frmInput with val as the selected starting text. On OK the edited text replaces val;
    ''' otherwise val is left alone and Cancelled is set to True. Cancelled is never set to False
    ''' here, so the caller must start it at False.
    ''' </summary>
    Friend Sub gInputBox(ByVal text As String, ByVal title As String, ByRef val As String, ByRef Cancelled As Boolean)
        Dim inBox As New frmInput
        inBox.Text = text
        inBox.txtText.Text = val
        inBox.txtText.SelectAll()
        inBox.lblTitle.Text = title
        If inBox.ShowDialog() = DialogResult.OK Then
            val = inBox.txtText.Text
        Else
            Cancelled = True
        End If
    End Sub

#End Region

#Region " Update Text Fields "


    'The graph title and footer can be dynamically created by fields in [square brackets]
    Friend Function UpdateDataSourceFields(ByVal txt As String, ByVal tmpDataSource() As clsDataSource) As String
        ' Only [DataSource] is handled here. Each source's ToString is joined with ", " and the
        ' last two characters are cut, so sources A and B give "A, B". IndexOf and Replace are
        ' case-sensitive and are not affected by Option Compare Text.
        If txt.IndexOf("[DataSource]") <> -1 Then
            Dim s As String = ""
            For Each cdst As clsDataSource In tmpDataSource
                s = s & cdst.ToString & ", "
            Next
            'remove extra comma at the end
            s = s.Remove(s.Length - 2, 2)
            txt = txt.Replace("[DataSource]", s)
        End If
        Return txt
    End Function
    ''' <summary>
    ''' Fills a series name from its NameWithFields template. [ColName] gets the Y column name.
    ''' [ThemeCol] and [ThemeStr] get the theme column name and theme text only when the series has
    ''' a theme column; otherwise they stay in the text as written.
    ''' </summary>
    Friend Function UpdateSeriesName(ByVal glbGraph As clsGraph, ByVal curSeries As clsSerThm, ByVal curDataSourceID As Integer) As String
        Dim s As String
        s = curSeries.NameWithFields
        If s.IndexOf("[ColName]") <> -1 Then
            s = s.Replace("[ColName]", curSeries.YColName)
        End If
        If curSeries.ThemeColID <> -1 Then
            If s.IndexOf("[ThemeCol]") <> -1 Then
                s = s.Replace("[ThemeCol]", AppInfo(glbGraph.AppTypeID).Col(curSeries.ThemeColID).name)
            End If
            If s.IndexOf("[ThemeStr]") <> -1 Then
                s = s.Replace("[ThemeStr]", curSeries.ThemeString)
            End If
        End If
        Return s
    End Function
    ''' <summary>
    ''' Expands every graph-level field in txt. [XAxis], [Y1Axis] and [Y2Axis] become full axis
    ''' titles through GetAxisTitle, date and time fields use the current clock, and [XSeries],
    ''' [Y1Unit] and the like are filled for each axis the graph has. Fields for a missing axis
    ''' become empty, and the final loop collapses the spaces they leave: "[Y1Axis] [Y2Axis] vs
    ''' [XAxis]" on a graph with one Y axis gives "Volume vs Age", not "Volume  vs Age".
    ''' </summary>
    Friend Function UpdateGraphFields(ByVal txt As String, ByVal curGraph As clsGraph) As String
        Dim AxisName As String
        If txt.IndexOf("[Graph]") <> -1 Then
            txt = txt.Replace("[Graph]", curGraph.Name)
        End If
        If txt.IndexOf("[Date]") <> -1 Then
            txt = txt.Replace("[Date]", Now.ToString("MMM d, yyyy"))
        End If
        If txt.IndexOf("[ShortDate]") <> -1 Then
            txt = txt.Replace("[ShortDate]", Now.ToShortDateString)
        End If
        If txt.IndexOf("[LongDate]") <> -1 Then
            txt = txt.Replace("[LongDate]", Now.ToLongDateString)
        End If
        If txt.IndexOf("[Time]") <> -1 Then
            txt = txt.Replace("[Time]", Now.ToShortTimeString)
        End If
        If txt.IndexOf("[XAxis]") <> -1 Then
            txt = txt.Replace("[XAxis]", GetAxisTitle(curGraph, 0))
        End If
        If txt.IndexOf("[Y1Axis]") <> -1 Then
            txt = txt.Replace("[Y1Axis]", GetAxisTitle(curGraph, 1))
        End If
        If txt.IndexOf("[Y2Axis]") <> -1 Then
            txt = txt.Replace("[Y2Axis]", GetAxisTitle(curGraph, 2))
        End If
        ' Axis 0 is named X and axis i is named Yi, matching the field names SetAxisDefaults puts
        ' in axis titles.
        For i As Integer = 0 To curGraph.Axes.GetUpperBound(0)
            AxisName = "X"
            If i > 0 Then AxisName = "Y" & i.ToString
            If txt.IndexOf("[" & AxisName & "Series]") <> -1 Then
                txt = txt.Replace("[" & AxisName & "Series]", GetSeriesTitle(curGraph, i))
            End If
            If txt.IndexOf("[" & AxisName & "Unit]") <> -1 Then
                txt = txt.Replace("[" & AxisName & "Unit]", GetSeriesUnit(curGraph, i))
            End If
        Next

        Do While txt.Contains("  ")
            txt = txt.Replace("  ", " ")
        Loop

        Return txt
    End Function
    ''' <summary>
    ''' Returns the axis unit in parentheses with the axis's scale divisor description appended, or
    ''' "" when there is no unit. The X axis takes its column's units. A Y axis starts at the marker
    ''' "*", takes the units of the first series on it, and becomes "?" once another series differs:
    ''' m³ and m³ give "(m³)", while m³ and ha give "(?)". A series with YAxisID k belongs to Axes(k
    ''' + 1).
    ''' </summary>
    Friend Function GetSeriesUnit(ByRef curGraph As clsGraph, ByVal AxisID As Integer) As String
        Dim s As String = ""
        With curGraph
            If .AppTypeID = -1 Then Return ""
            If AxisID = 0 Then
                If curGraph.GraphType = eGraphType.RecordID Then
                    s = ""
                ElseIf .XAxisColID = -1 Then
                    s = ""
                Else
                    s = AppInfo(.AppTypeID).Col(.XAxisColID).units
                End If
            Else
                s = "*"
                For i As Integer = 0 To .SerThm.GetUpperBound(0)
                    If .SerThm(i).YAxisID = AxisID - 1 Then
                        If s = "*" Then s = .SerThm(i).Units
                        If s <> .SerThm(i).Units Then s = "?"
                    End If
                Next
            End If
        End With
        ' An axis with no series still holds "*", which is treated as no unit.
        If s = "*" Then s = ""
        If s = "" Then Return ""
        Return "(" & s & curGraph.Axes(AxisID).ScaleDivisorDesc & ")"
    End Function
    ''' <summary>
    ''' Returns the axis title template with its own [..Series] and [..Unit] fields filled in. An
    ''' axis number beyond the graph's axes gives "", which is how [Y2Axis] disappears on a graph
    ''' with only one Y axis.
    ''' </summary>
    Friend Function GetAxisTitle(ByRef curGraph As clsGraph, ByVal AxisID As Integer) As String
        Dim AxisName As String = "X"
        If AxisID > 0 Then AxisName = "Y" & AxisID.ToString
        If AxisID > curGraph.Axes.GetUpperBound(0) Then
            Return ""
        End If
        Dim Series As String = "[" & AxisName & "Series]"
        Dim Unit As String = "[" & AxisName & "Unit]"
        Dim nm As String = ""
        nm = curGraph.Axes(AxisID).TitleText
        If nm.IndexOf(Series) <> -1 Then nm = nm.Replace(Series, GetSeriesTitle(curGraph, AxisID))
        If nm.IndexOf(Unit) <> -1 Then
            nm = nm.Replace(Unit, GetSeriesUnit(curGraph, AxisID))
        End If
        Do While nm.Contains("  ")
            nm = nm.Replace("  ", " ")
        Loop
        Return nm
    End Function
    ''' <summary>
    ''' Builds the series title for an axis. The X axis gives its column name, or "Row Number" when
    ''' there is no X column. For a Y axis the title is the words shared by all non-Bar series on
    ''' it, taken in the order of the first name and cut at the first word a later name lacks:
    ''' "Total Volume Conifer" and "Total Volume Deciduous" give "Total Volume". An axis with no
    ''' series gives "".
    ''' </summary>
    Friend Function GetSeriesTitle(ByRef curGraph As clsGraph, ByVal AxisID As Integer) As String
        Dim s As String = ""
        With curGraph
            If .AppTypeID = -1 Then Return ""
            If AxisID = 0 Then
                If .XAxisColID = -1 Then
                    s = "Row Number"
                Else
                    s = AppInfo(.AppTypeID).Col(.XAxisColID).name
                End If
            Else
                s = "*"
                For i As Integer = 0 To .SerThm.GetUpperBound(0)
                    If .SerThm(i).SeriesKind <> eSeriesKind.Bar Then
                        If .SerThm(i).YAxisID = AxisID - 1 Then
                            ' Spaces on both sides let the whole-word test below match the first
                            ' and last words as well.
                            Dim nm As String = " " & UpdateSeriesName(curGraph, .SerThm(i), 0) & " "

                            If s = "*" Then
                                s = nm.Trim
                            Else
                                Dim sWords() As String = s.Split(" "c)
                                Dim NewTitle As String = ""
                                For j As Integer = 0 To sWords.GetUpperBound(0)
                                    If sWords(j) <> "" Then
                                        ' Contains is an ordinal, case-sensitive test, so words
                                        ' must match exactly.
                                        If nm.Contains(" " & sWords(j) & " ") = False Then
                                            Exit For
                                        End If
                                        NewTitle = NewTitle & sWords(j) & " "
                                    End If
                                Next
                                s = NewTitle.Trim
                            End If
                        End If

                    End If
                Next
            End If
        End With
        If s = "*" Then s = ""
        Return s
    End Function

#End Region

#Region " Generate Color Codes from RGB "
    ''' <summary>
    ''' Hex gives upper-case digits without leading zeros; PadLeft adds spaces, which the final
    ''' Replace turns into zeros. So 5, 255, 0 gives " 5", "FF" and " 0", and the result is
    ''' "05FF00". A value above 255 gives more than two digits.
    ''' </summary>
    Friend Function RGBtoHex(ByVal r As Integer, ByVal g As Integer, ByVal b As Integer) As String
        Dim rs As String = Hex(r).PadLeft(2)
        Dim gs As String = Hex(g).PadLeft(2)
        Dim bs As String = Hex(b).PadLeft(2)
        Return (rs & gs & bs).Replace(" ", "0")
    End Function
    ''' <summary>
    ''' Accepts six hex digits with or without a leading # and returns an opaque colour, so
    ''' "#ff0000" gives red. Any other length gives black, and a non-hex digit makes Convert.ToInt32
    ''' throw.
    ''' </summary>
    Friend Function HexToColor(ByVal hx As String) As Color
        hx = hx.Replace("#", "").Trim
        If hx.Length = 6 Then
            Dim r As Integer = Convert.ToInt32(hx.Substring(0, 2), 16)
            Dim g As Integer = Convert.ToInt32(hx.Substring(2, 2), 16)
            Dim b As Integer = Convert.ToInt32(hx.Substring(4, 2), 16)
            Return Color.FromArgb(255, r, g, b)
        End If
        Return Color.Black
    End Function

#End Region


#Region " Lookup ID Codes for quick reference to structure array positions "

    ''' <summary>
    ''' Under Option Compare Text the = test ignores case. The first match wins, and -1 means no
    ''' match.
    ''' </summary>
    Friend Function LookupAppTypeID(ByVal AppType As String) As Integer
        For i As Integer = 0 To AppInfo.GetUpperBound(0)
            If AppInfo(i).AppType = AppType Then
                Return i
            End If
        Next
        Return -1
    End Function
#End Region

#Region " Import data files into dataset "
    Friend Function ImportData(ByVal path As String, ByVal Filename As String, ByVal InputTemplate As String) As Integer

    End Function
#End Region

#Region " Loads data from any file into clsDataSource "
#Region " Loads a datasource file to clsDataSource "

    ''' <summary>
    ''' Finds the list entry for a file, or adds a new, unloaded one; reading the file is
    ''' LoadDataSource's job. An entry is reused only when it has the same monitor object and the
    ''' same path and file name, ignoring case. With no monitor, a new entry is always added.
    ''' </summary>
    Friend Function GetDataSource(fullpath As String, lstDS As ListBox, cMonitor As clsMonitor) As clsDataSource
        ' The split happens at the last backslash or slash, and Path keeps that trailing separator.
        Dim index As Integer = fullpath.LastIndexOfAny({"\"c, "/"c})
        ' "C:\data\a.dat" gives Path "C:\data\" and File "a.dat". A bare name has no separator, so
        ' index is -1, Path is "" and File is the whole text.
        Dim File As String = fullpath.Substring(index + 1)
        Dim Path As String = fullpath.Substring(0, index + 1)
        Dim curDataSource As clsDataSource = Nothing
        If cMonitor IsNot Nothing Then
            For Each cDS As clsDataSource In lstDS.Items
                If cMonitor Is cDS.cMonitor AndAlso
                    String.Compare(cDS.Filename, File, True) = 0 AndAlso
                    String.Compare(cDS.Path, Path, True) = 0 Then
                    curDataSource = cDS
                    Exit For
                End If
            Next
        End If
        If curDataSource Is Nothing Then
            curDataSource = New clsDataSource
            curDataSource.Path = Path
            curDataSource.Filename = File
            curDataSource.cMonitor = cMonitor
            lstDS.Items.Add(curDataSource)
        End If
        Return curDataSource
    End Function
    ''' <summary>
    ''' Reads a data file into curDataSource, replacing its view settings and, once the AppType line
    ''' is read, its column arrays and data. curDataSource is ByRef so that a failed read or an
    ''' unknown AppType can set it to Nothing after removing it from the main list. Each line is
    ''' handled under the topic of the last "*" marker, and all parse problems are gathered into one
    ''' message at the end.
    ''' </summary>
    Friend Sub LoadDataSource(ByRef curDataSource As clsDataSource)
        Dim tries As Integer = 0
        Dim errM As String = ""
        Dim fileLines() As String 'returns an array of items per line for each table
        Do
            Try
                tries += 1
                ' A failed read, such as of a file another program is still writing, is tried
                ' again a moment later. After twenty tries the file is not loaded, as for a missing
                ' AppType: its entry leaves the list and the caller gets Nothing.
                fileLines = System.IO.File.ReadAllLines(curDataSource.Path & curDataSource.Filename)
            Catch ex As Exception
                If tries >= 20 Then
                    MessageBox.Show("Data source could not be read: " & ex.Message)
                    frmPLOTSY.lstDataSource.Items.Remove(curDataSource)
                    curDataSource = Nothing
                    Exit Sub
                End If
                System.Threading.Thread.Sleep(100)
            End Try
        Loop Until fileLines IsNot Nothing
        Dim filetopic As eFileTopic = eFileTopic.None


        ' View settings are cleared first, so values from an earlier load of the same entry do not
        ' survive when the file has no *View section.
        With curDataSource
            .RunInfo = New String() {}
            .ViewColumns = New Integer() {}
            .ViewTitle = ""
            .ViewColStr = ""
            .curGraphTemplateID = -1
            .GraphXAxisColID = -1
            .GraphThemeColID = -1
        End With
        ' Records the file's modification time as of this read.
        curDataSource.LastWriteTime = System.IO.File.GetLastWriteTime(curDataSource.Path & curDataSource.Filename)
        curDataSource.Updated = True


        Dim i As Integer
        Dim s As String
        Dim tokens() As String
        Dim ch As String
        Dim j As Integer
        Dim k As Integer
        Dim tmp() As String
        Dim colid As Integer
        Dim n As Integer
        Dim curval As Integer
        Dim runinfotokens() As String
        With curDataSource
            For i = 0 To fileLines.GetUpperBound(0)
                s = fileLines(i).Trim
                ' Inside *Header, a blank line is kept as a line break and other lines keep their
                ' leading spaces (only TrimEnd is applied), so the header's layout survives a save
                ' and reload.
                If filetopic = eFileTopic.datHeader Then
                    If s = "" Then
                        .Header &= nl
                        Continue For
                    Else
                        s = fileLines(i).TrimEnd()
                    End If
                End If
                ' Blank lines and lines starting with an apostrophe are skipped under every topic.
                If s = "" Then Continue For
                ch = s.Substring(0, 1)
                If ch = "'" Then Continue For

                If ch = "*" Then
                    ' Under Option Compare Text these markers match ignoring case, so "*data" and
                    ' "*Data" are the same. Sections of graph templates, style files and other
                    ' file kinds are skipped by setting the topic to None, so they can sit in a
                    ' data file without an error. An unknown marker is reported and its lines are
                    ' skipped.
                    Select Case s
                        Case "*AppType"
                            filetopic = eFileTopic.datAppType
                        Case "*XAxisColID"
                            filetopic = eFileTopic.datXAxisColID
                        Case "*Run"
                            filetopic = eFileTopic.datInfo
                        Case "*Header"
                            filetopic = eFileTopic.datHeader
                        Case "*Data"
                            filetopic = eFileTopic.datData
                        Case "*ColID"
                            filetopic = eFileTopic.datColID
                        Case "*View"
                            filetopic = eFileTopic.datViewInfo
                        Case "*Graph", "*Series", "*HeadFoot", "*Notes", "*Axis", "*Columns"
                            filetopic = eFileTopic.None
                        Case "*colours", "*fonts", "*linetypes"
                            filetopic = eFileTopic.None
                        Case "*Product" 'REG data files only.
                            filetopic = eFileTopic.None
                        Case "*EconomistData", "*FansierData" 'REG economist data 
                            filetopic = eFileTopic.None
                        Case "*EconomistVars", "*FansierVars" 'REG economist data 
                            filetopic = eFileTopic.None
                        Case "*Activities" 'REG data files only.
                            filetopic = eFileTopic.None
                        Case "*Jobs", "*JobsData" 'REG data files only.
                            filetopic = eFileTopic.None
                        Case "*ShortHeader"
                            filetopic = eFileTopic.None
                        Case Else
                            errM &= "TOPIC not found:" & s & nl
                            filetopic = eFileTopic.None
                    End Select
                    Continue For
                End If
                Select Case filetopic
                    ' *View lines are a key and a value separated by a tab. The Columns key checks
                    ' IDs against AppInfo(.AppTypeID), so *AppType must come before *View in the
                    ' file.
                    Case eFileTopic.datViewInfo
                        tokens = s.Split(tab)
                        Select Case tokens(0)
                            Case "Name"
                                .ViewName = tokens(1)
                            Case "Title"
                                .ViewTitle = tokens(1)
                            Case "Columns"
                                ' Columns is a comma list such as "3,5,x,9". Items that are not
                                ' numbers are skipped, IDs above the AppType's last column are
                                ' reported and dropped, and the rest go into ViewColumns and into
                                ' ViewColStr as "3,5,9,".
                                tmp = tokens(1).Split(","c)
                                For j = 0 To tmp.GetUpperBound(0)
                                    If IsNumeric(tmp(j)) Then
                                        curval = Convert.ToInt32(tmp(j))
                                        If curval > AppInfo(.AppTypeID).Col.GetUpperBound(0) Then
                                            errM &= ("Invalid column ID in View: " & tmp(j) & nl)
                                            curval = 0
                                        Else
                                            ReDim Preserve .ViewColumns(.ViewColumns.GetUpperBound(0) + 1)
                                            .ViewColumns(.ViewColumns.GetUpperBound(0)) = curval
                                            .ViewColStr &= curval.ToString & ","
                                        End If
                                    End If
                                Next
                                Continue For
                            Case "ThemeColID"
                                If Not IsNumeric(tokens(1).Trim()) Then Continue For
                                .GraphThemeColID = Convert.ToInt32(tokens(1).Trim())
                            Case "XAxisColID"
                                If Not IsNumeric(tokens(1).Trim()) Then Continue For
                                .GraphXAxisColID = Convert.ToInt32(tokens(1).Trim())
                                ' The X column is put at the front of ViewColStr, so with X column
                                ' 0 and columns "3,5," it becomes "0,3,5,".
                                .ViewColStr = .GraphXAxisColID.ToString("0") & "," & .ViewColStr

                            Case Else
                                Continue For
                        End Select
                        Continue For
                    Case eFileTopic.datAppType
                        ' LoadColumns returns the AppInfo index, reading the column file only the
                        ' first time this AppType is seen.
                        .AppTypeID = LoadColumns(.Path, s)
                        ' -1 means no .tcl was found in any searched folder, nor a text template
                        ' of that name. The file is then not loaded: its entry leaves the list and
                        ' the caller gets Nothing.
                        If .AppTypeID < 0 Then
                            MessageBox.Show("AppType file could not be found: " & s)
                            frmPLOTSY.lstDataSource.Items.Remove(curDataSource)
                            curDataSource = Nothing
                            Exit Sub
                        End If
                        .AppType = AppInfo(.AppTypeID).AppType
                        ' ColAmt and RowAmt are upper bounds, not counts. RowAmt -1 means no rows
                        ' yet, and Data gets columns 0 to ColAmt and room for rows 0 to
                        ' DefaultRowAmt.
                        .ColAmt = AppInfo(.AppTypeID).Col.GetUpperBound(0)
                        .RowAmt = -1
                        ReDim .ColImported(.ColAmt)
                        ReDim .ColOrder(.ColAmt)
                        ReDim .Data(.ColAmt, DefaultRowAmt)
                        ' ColOrder starts as the identity, so file column n goes to AppType column
                        ' n unless a *ColID line remaps it.
                        For n = 0 To .ColImported.GetUpperBound(0)
                            .ColImported(n) = 0
                            .ColOrder(n) = n
                        Next
                        Continue For
                    Case eFileTopic.datXAxisColID
                        If Not IsNumeric(s.Trim()) Then Continue For
                        .GraphXAxisColID = Convert.ToInt32(s.Trim())
                        Continue For
                    Case eFileTopic.datColID
                        ' *ColID maps file column n to the AppType column named by token n, so
                        ' "0", tab, "5", tab, "7" sends the second file column to column 5. An ID
                        ' outside 0 to ColAmt is reported, and that file column is marked -1 so
                        ' its values are skipped.
                        tokens = s.Split(tab)

                        For n = 0 To tokens.GetUpperBound(0)                     'size of array 
                            If IsNumeric(tokens(n)) Then
                                colid = Convert.ToInt32(tokens(n))
                                If colid >= 0 And colid <= .ColOrder.GetUpperBound(0) Then
                                    .ColOrder(n) = colid
                                Else
                                    .ColOrder(n) = -1
                                    errM &= "Invalid column ID: " & tokens(n) & " in column number: " & n.ToString() & nl
                                End If
                            End If
                        Next
                        Continue For
                    Case eFileTopic.datData
                        ' RowAmt is raised before the row is stored, so the first data line
                        ' becomes row 0. ReDim Preserve can change only the last dimension, which
                        ' is why rows are the second index of Data and the part that grows.
                        .RowAmt += 1
                        If .RowAmt > .Data.GetUpperBound(1) Then
                            ReDim Preserve .Data(.ColAmt, .Data.GetUpperBound(1) + DefaultRowInc)
                        End If
                        tokens = s.Split(tab)
                        ' Tokens beyond the mapped columns are ignored. A short line leaves its
                        ' missing cells at the 0 the array was created with, not at BADVAL.
                        For k = 0 To Math.Min(tokens.GetUpperBound(0), .ColOrder.GetUpperBound(0))
                            If .ColOrder(k) <> -1 Then 'Skip if invalid ColID was loaded from datfile 
                                AddValue(curDataSource, k, tokens(k))
                            End If
                        Next
                        Continue For
                    Case eFileTopic.datInfo
                        ' Each *Run line is split on colons with empty pieces removed, then
                        ' rejoined with "|": "Site : 12" becomes "Site|12". Saved files contain
                        ' the joined form, which has no colon, so it reloads unchanged.
                        ReDim Preserve .RunInfo(.RunInfo.GetUpperBound(0) + 1)

                        runinfotokens = s.Split(New Char() {":"c}, StringSplitOptions.RemoveEmptyEntries)
                        .RunInfo(.RunInfo.GetUpperBound(0)) = runinfotokens(0).Trim
                        For j = 1 To runinfotokens.GetUpperBound(0)
                            .RunInfo(.RunInfo.GetUpperBound(0)) &= ("|" & runinfotokens(j).Trim())
                        Next
                        Continue For
                    Case eFileTopic.datHeader
                        .Header &= (s & nl)
                    Case Else
                        Continue For
                End Select
            Next

            ' Trims Data to the rows read. With no data rows, RowAmt is -1 and Data keeps its
            ' columns with zero rows.
            ReDim Preserve .Data(.ColAmt, .RowAmt)
            If errM <> "" Then
                MessageBox.Show("The following errors occured opening the Data Source: " & nl &
                                 .Path & .Filename & nl & nl &
                                 errM, "Error Opening Data Source", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End With

    End Sub
    ''' <summary>
    ''' Stores one text cell into row RowAmt. colID is the file column and ColOrder(colID) is the
    ''' AppType column that receives it, so every index below goes through ColOrder.
    ''' </summary>
    Friend Sub AddValue(curDataSource As clsDataSource, colID As Integer, sValue As String)
        Dim id As Integer
        Dim s As String
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim found As Boolean
        Dim w As String
        With curDataSource
            ' A column's type is settled by its first value other than "--": a number makes it
            ' numeric, and anything else makes it a lookup. The type lives in the shared AppInfo,
            ' so every later file of this AppType is read with it. A "--" that arrives before the
            ' type is known is stored as BADVAL and decides nothing.
            If AppInfo(.AppTypeID).Lookup IsNot Nothing AndAlso AppInfo(.AppTypeID).Lookup(.ColOrder(colID)).FieldType = eFieldType.none Then
                If sValue = "--" Then
                    .Data(.ColOrder(colID), .RowAmt) = BADVAL
                    .ColImported(.ColOrder(colID)) += 1
                    Exit Sub
                ElseIf IsNumeric(sValue) Then
                    AppInfo(.AppTypeID).Lookup(.ColOrder(colID)).FieldType = eFieldType.numeric
                Else
                    AppInfo(.AppTypeID).Lookup(.ColOrder(colID)).FieldType = eFieldType.lookup
                End If
            End If
            Select Case AppInfo(.AppTypeID).Lookup(.ColOrder(colID)).FieldType

                ' A lookup cell stores the index of its word in Words, matched ignoring case; with
                ' Words "Fir" and "Pine", the text "pine" is stored as 1. Count tracks how many
                ' cells use each word.
                Case eFieldType.lookup
                    id = -1
                    s = sValue.Trim

                    For i = 0 To AppInfo(.AppTypeID).Lookup(.ColOrder(colID)).Words.GetUpperBound(0)
                        If String.Compare(s, AppInfo(.AppTypeID).Lookup(.ColOrder(colID)).Words(i), True) = 0 Then
                            id = i
                            Exit For
                        End If
                    Next

                    ' A word not seen before is appended with a count of 0, which is raised to 1
                    ' just after this block.
                    If id = -1 Then                             'when a new word is found when looking up data.
                        id = AppInfo(.AppTypeID).Lookup(.ColOrder(colID)).Words.GetUpperBound(0) + 1
                        ReDim Preserve AppInfo(.AppTypeID).Lookup(.ColOrder(colID)).Words(id)
                        ReDim Preserve AppInfo(.AppTypeID).Lookup(.ColOrder(colID)).Count(id)
                        AppInfo(.AppTypeID).Lookup(.ColOrder(colID)).Words(id) = s
                        AppInfo(.AppTypeID).Lookup(.ColOrder(colID)).Count(id) = 0
                        ' A new word may be a theme that no graph shows yet. For each graph, found
                        ' becomes True when a series on this column lists the word in its
                        ' ThemeString, which is split on commas, semicolons and colons and
                        ' compared ignoring case. NewThemeWordsAdded is set only when no series
                        ' has the word and the graph's default theme column is this column.
                        For j = 0 To Graph.GetUpperBound(0)
                            found = False                       'new theme added to the list:
                            For k = 0 To Graph(j).SerThm.GetUpperBound(0)
                                If Graph(j).SerThm(k).ThemeColID = .ColOrder(colID) Then
                                    Dim str As String = Graph(j).SerThm(k).ThemeString
                                    Dim sa() As String = str.Split(New Char() {","c, ";"c, ":"c})
                                    Dim index As Integer
                                    For index = 0 To sa.Length - 1
                                        w = sa(index)
                                        If String.Equals(s, w.Trim, StringComparison.OrdinalIgnoreCase) Then found = True
                                    Next
                                End If
                            Next
                            If found = False AndAlso Graph(j).defThemeColID = .ColOrder(colID) Then
                                Graph(j).NewThemeWordsAdded = True
                            End If
                        Next
                    End If
                    AppInfo(.AppTypeID).Lookup(.ColOrder(colID)).Count(id) += 1
                    .Data(.ColOrder(colID), .RowAmt) = id
                    .ColImported(.ColOrder(colID)) += 1
                ' Numbers below BADVAL are clamped to BADVAL, and text in a numeric column, "--"
                ' included, is stored as BADVAL. Each of these cells still counts in ColImported.
                Case eFieldType.numeric
                    Dim dbl As Double
                    If IsNumeric(sValue) Then
                        dbl = Convert.ToDouble(sValue)
                        If dbl < BADVAL Then
                            .Data(.ColOrder(colID), .RowAmt) = BADVAL
                        Else
                            .Data(.ColOrder(colID), .RowAmt) = dbl
                        End If
                        .ColImported(.ColOrder(colID)) += 1
                    Else
                        .Data(.ColOrder(colID), .RowAmt) = BADVAL
                        .ColImported(.ColOrder(colID)) += 1
                    End If
            End Select
        End With
    End Sub

#End Region
#Region " Loads a column file to Appinfo "
    ''' <summary>
    ''' Returns the AppInfo index for AppType, loading its .tcl column file on first use. An
    ''' existing entry with the same name (compared ignoring case under Option Compare Text) is
    ''' returned at once, so each AppType's file is read only once per session.
    ''' </summary>
    Private Function LoadColumns(ByVal path As String, ByVal AppType As String) As Integer
        Dim index As Integer
        Dim ls As Integer
        Dim lf As String
        Dim fname As String
        Dim filetopic As eFileTopic
        Dim i As Integer
        Dim ch As String
        Dim tok() As String
        Dim tok2() As String
        Dim j, k As Integer

        For index = 0 To AppInfo.GetUpperBound(0)
            If AppInfo(index).AppType = AppType Then
                Return index
            End If
        Next
        lf = Nothing
        fname = AppType & ".tcl"

        ' Search order is the data file's own folder, then pathTemp, pathUser and pathProg, and
        ' the first hit wins. Each folder is joined straight to the file name, so it must end with
        ' a separator. A data file with no folder part gives path "", which is the current folder.
        If lf Is Nothing Then
            If System.IO.File.Exists(path & fname) Then
                lf = path
            End If
        End If
        If lf Is Nothing Then
            If System.IO.File.Exists(pathTemp & fname) Then
                lf = pathTemp
            End If
        End If
        If lf Is Nothing Then
            If System.IO.File.Exists(pathUser & fname) Then
                lf = pathUser
            End If
        End If
        If lf Is Nothing Then
            If System.IO.File.Exists(pathProg & fname) Then
                lf = pathProg
            End If
        End If

        If lf Is Nothing Then 'unable to find file
            ' A graph saved from imported data names its text template instead, matched ignoring
            ' case, which is converted into an AppInfo entry; with neither, -1.
            index = -1
            For Each tTemplate As clsTextTemplate In cTextTemplates
                If String.Compare(tTemplate.TemplateName, AppType, True) = 0 Then
                    index = GetAppType(tTemplate)
                End If
            Next
            Return index
        End If


        ' The new entry is appended and named before anything else is done. AutoLoadGraphTemplates
        ' below loads templates that call back into LoadColumns, which then finds this entry by
        ' name instead of reading the file again.
        ReDim Preserve AppInfo(AppInfo.GetUpperBound(0) + 1)
        ls = AppInfo.GetUpperBound(0)
        With AppInfo(ls)
            ReDim .Col(-1)
            ReDim .ColGroup(-1)
            ReDim .ColHeader(-1)
            .AppType = AppType
            .File = fname
            .Path = lf


            Dim FileLines() As String = System.IO.File.ReadAllLines(.Path & .File)

            filetopic = eFileTopic.None
            For i = 0 To FileLines.GetUpperBound(0)
                Dim s As String = FileLines(i).Trim

                If s = "" Then Continue For
                ch = s.Substring(0, 1)
                If ch = "'" Then Continue For

                If ch = "*" Then
                    Select Case s
                        ' Marker matching ignores case. An unknown marker pops up a message, and
                        ' its lines are ignored.
                        Case "*COLORS", "*COLOURS"
                            filetopic = eFileTopic.styColor
                        Case "*FONTS"
                            filetopic = eFileTopic.styFont
                        Case "*LINETYPES"
                            filetopic = eFileTopic.styLineType
                        Case "*HEADERS"
                            filetopic = eFileTopic.colHeader
                        Case "*COLUMNS"
                            filetopic = eFileTopic.colColumn
                        Case "*GROUPS"
                            filetopic = eFileTopic.colGroup
                        Case Else
                            MessageBox.Show("TOPIC not found:" & s)
                            filetopic = eFileTopic.None
                    End Select
                Else
                    tok = s.Split(tab)
                    Select Case filetopic
                        ' A *COLUMNS line is id, name, units, decimals, description, width and
                        ' header id, separated by tabs. Lines with fewer than two fields are
                        ' skipped, and missing optional fields keep the defaults: no units, 1
                        ' decimal, width 5, header 0. A column's place in Col is its array
                        ' position; the id field is stored as written.
                        Case eFileTopic.colColumn
                            If tok.GetUpperBound(0) < 1 Then Continue For
                            ReDim Preserve .Col(.Col.GetUpperBound(0) + 1)
                            With .Col(.Col.GetUpperBound(0))
                                If IsNumeric(tok(0).Trim) Then
                                    .id = Convert.ToInt32(tok(0))
                                End If
                                .name = tok(1).Trim
                                .units = ""
                                .width = 5
                                .decPlaces = 1
                                .headerID = 0

                                If tok.GetUpperBound(0) >= 2 Then
                                    .units = tok(2).Trim
                                End If
                                If tok.GetUpperBound(0) >= 3 AndAlso IsNumeric(tok(3).Trim) Then
                                    .decPlaces = Convert.ToInt32(tok(3))
                                End If
                                If tok.GetUpperBound(0) >= 4 Then
                                    .desc = tok(4).Trim
                                End If
                                If tok.GetUpperBound(0) >= 5 AndAlso IsNumeric(tok(5).Trim) Then
                                    .width = Convert.ToInt32(tok(5))
                                End If
                                If tok.GetUpperBound(0) >= 6 AndAlso IsNumeric(tok(6).Trim) Then
                                    .headerID = Convert.ToInt32(tok(6))
                                End If

                                ' Plain unit spellings are shown with superscripts in both name
                                ' and units, so "Volume m3/ha" becomes "Volume m³/ha". Replace is
                                ' case-sensitive, so "M3" is left alone.
                                .name = .name.Replace("m3", "m³")
                                .name = .name.Replace("m2", "m²")
                                .name = .name.Replace("ft3", "ft³")
                                .name = .name.Replace("ft2", "ft²")
                                .units = .units.Replace("m3", "m³")
                                .units = .units.Replace("m2", "m²")
                                .units = .units.Replace("ft3", "ft³")
                                .units = .units.Replace("ft2", "ft²")

                            End With
                        Case eFileTopic.colHeader
                            If tok.GetUpperBound(0) < 1 Then Continue For
                            ReDim Preserve .ColHeader(.ColHeader.GetUpperBound(0) + 1)
                            With .ColHeader(.ColHeader.GetUpperBound(0))
                                If IsNumeric(tok(0).Trim()) Then
                                    .id = Convert.ToInt32(tok(0))
                                End If
                                .desc = tok(1).Trim
                            End With
                        ' A *GROUPS line is a name, a range and an optional third field, where "1"
                        ' means Sorted = False; without that field the group is sorted.
                        Case eFileTopic.colGroup
                            If tok.GetUpperBound(0) < 1 Then Continue For
                            ReDim Preserve .ColGroup(.ColGroup.GetUpperBound(0) + 1)
                            With .ColGroup(.ColGroup.GetUpperBound(0))
                                .name = tok(0).Trim
                                .Range = tok(1).Trim
                                .Sorted = True
                                If tok.GetUpperBound(0) > 1 Then 'TIPSY file loses Sorted Token via new code in excel code 2017-11-18
                                    ch = tok(2).Trim
                                    If ch = "1" Then
                                        .Sorted = False
                                    End If
                                End If
                                .useTIPSYCustomColumns = False
                                ReDim .ColID(-1)
                                If .Range = "-1" Then
                                    .useTIPSYCustomColumns = True
                                Else
                                    ' The range expands item by item: "2-4" appends 2, 3 and 4,
                                    ' and a single number appends itself, so "0-3,7" gives 0, 1,
                                    ' 2, 3, 7. A single item that is not a number still takes a
                                    ' slot, left at 0. A dashed item without exactly two parts
                                    ' adds nothing.
                                    tok2 = .Range.Split(","c)
                                    For j = 0 To tok2.GetUpperBound(0)
                                        If tok2(j).Contains("-"c) Then
                                            Dim rng() As String = tok2(j).Split("-"c)
                                            If rng.GetUpperBound(0) = 1 Then
                                                Dim val(1) As Integer
                                                If IsNumeric(rng(0)) Then
                                                    val(0) = Convert.ToInt32(rng(0))
                                                End If
                                                If IsNumeric(rng(1)) Then
                                                    val(1) = Convert.ToInt32(rng(1))
                                                End If
                                                Dim oldC As Integer = .ColID.GetUpperBound(0) + 1
                                                ReDim Preserve .ColID(oldC + val(1) - val(0))
                                                For k = 0 To (val(1) - val(0))
                                                    .ColID(oldC + k) = val(0) + k
                                                Next
                                            End If
                                        Else
                                            ReDim Preserve .ColID(.ColID.GetUpperBound(0) + 1)
                                            If IsNumeric(tok2(j)) Then
                                                .ColID(.ColID.GetUpperBound(0)) = Convert.ToInt32(tok2(j))
                                            End If
                                        End If
                                    Next
                                End If
                            End With
                        Case eFileTopic.styColor
                            ' Style sections in a column file add to the shared style lists in the
                            ' same way LoadStyles does.
                            AddColour(tok)
                        Case eFileTopic.styFont
                            AddFont(tok)
                        Case eFileTopic.styLineType
                            AddLineStyle(tok)
                    End Select

                End If
            Next
            ' Graph templates in the AutoLoad folders for this AppType are loaded as soon as its
            ' columns are known.
            AutoLoadGraphTemplates(.AppType)
            ' One empty Lookup per column, with FieldType none, so AddValue decides each column's
            ' type from the first data it sees.
            ReDim .Lookup(.Col.GetUpperBound(0))

            For j = 0 To .Lookup.GetUpperBound(0)
                ReDim .Lookup(j).Words(-1)
                ReDim .Lookup(j).Count(-1)
            Next

        End With
        Return ls
    End Function

    ''' <summary>
    ''' Parses a comma list of column numbers and ranges into ints, written from index 0, so "1-3,5"
    ''' gives 1, 2, 3, 5. A range needs numbers at both ends, and an item that is not a number is
    ''' skipped. ints is resized only when an item is added, so input with no valid item leaves the
    ''' caller's array as it was.
    ''' </summary>
    Friend Sub StringToIntList(ByVal str As String, ByRef ints() As Integer) 'parses TASS column string
        Dim tok() As String = str.Split(","c)
        Dim index As Integer = -1
        For Each t As String In tok
            If t.Contains("-"c) Then
                Dim rng() As String = t.Split("-"c)
                If IsNumeric(rng(0)) And IsNumeric(rng(1)) Then
                    Dim sCol As Integer = 0
                    Dim eCol As Integer = 0
                    If IsNumeric(rng(0)) Then
                        sCol = Convert.ToInt32(rng(0))
                    End If
                    If IsNumeric(rng(1)) Then
                        eCol = Convert.ToInt32(rng(1))
                    End If

                    ReDim Preserve ints(index + eCol - sCol + 1)
                    For i As Integer = sCol To eCol
                        ints(index + i - sCol + 1) = i
                    Next
                    index = index + eCol - sCol + 1
                End If
            ElseIf IsNumeric(t) Then
                index = index + 1
                ReDim Preserve ints(index)
                If IsNumeric(t) Then
                    ints(index) = Convert.ToInt32(t)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Adds a default colour, font and line style before reading the file, so each list has at
    ''' least one entry even when the file is missing. The lists are appended to, not cleared.
    ''' Because the lookups take the first entry with a given name, a name loaded earlier wins over
    ''' the same name loaded later.
    ''' </summary>
    Friend Sub LoadStyles(ByVal path As String, ByVal filename As String)
        StylesDirty = False
        Dim clr() As String = {"Default Colour", "#ff0000"}
        Dim fnt() As String = {"Default Font", "Arial,14,B"}
        Dim line() As String = {"Default Line Style", "solid,30"}
        AddColour(clr)
        AddFont(fnt)
        AddLineStyle(line)

        If Not System.IO.File.Exists(path & filename) Then
            MessageBox.Show("Styles not loaded: " & path & filename, "Error File Missing")
            Exit Sub
        End If
        Dim FileLines() As String = System.IO.File.ReadAllLines(path & filename)
        Dim filetopic As eFileTopic = eFileTopic.None
        For i As Integer = 0 To FileLines.GetUpperBound(0)
            Dim s As String = FileLines(i).Trim

            If s = "" Then Continue For
            Dim ch As String = s.Substring(0, 1)
            If ch = "'" Then Continue For

            If ch = "*" Then
                ' Markers match ignoring case, so the lower-case "*colours", "*fonts" and
                ' "*linetypes" that txtStyles writes are read here.
                Select Case s
                    Case "*COLORS", "*COLOURS"
                        filetopic = eFileTopic.styColor
                    Case "*FONTS"
                        filetopic = eFileTopic.styFont
                    Case "*LINETYPES"
                        filetopic = eFileTopic.styLineType
                    Case Else
                        MessageBox.Show("TOPIC not found:" & s)
                        filetopic = eFileTopic.None
                End Select
            Else

                Select Case filetopic
                    Case eFileTopic.styColor
                        AddColour(s.Split(tab))
                    Case eFileTopic.styFont
                        AddFont(s.Split(tab))
                    Case eFileTopic.styLineType
                        AddLineStyle(s.Split(tab))
                End Select

            End If
        Next

    End Sub
    ''' <summary>
    ''' A styles line is a name and a colour. With a second field, that field is the colour; with
    ''' one field, the name itself is the colour and InputCode becomes "&lt;&gt;", which txtStyles
    ''' writes back as the name alone. A value starting with # goes through HexToColor, and anything
    ''' else through Color.FromName, which returns a colour that is not a known colour, rather than
    ''' an error, for a name it does not know. An empty colour adds nothing.
    ''' </summary>
    Private Sub AddColour(ByVal itm() As String)
        Dim s As String = ""
        If itm.GetUpperBound(0) > 0 Then
            s = itm(1)
        Else
            s = itm(0)
        End If
        If s <> "" Then
            ReDim Preserve Colours(Colours.GetUpperBound(0) + 1)
            With Colours(Colours.GetUpperBound(0))
                .name = itm(0)
                If itm.GetUpperBound(0) > 0 Then
                    .InputCode = itm(1)
                Else
                    .InputCode = "<>"
                End If
                If s.StartsWith("#") Then
                    .colour = HexToColor(s)
                Else
                    Try
                        .colour = System.Drawing.Color.FromName(s)
                    Catch ex As Exception
                        .name = "ERR - " & .name
                        .colour = System.Drawing.Color.Black
                    End Try
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' A font line is a name and a spec; lines without exactly two fields are ignored. The spec is
    ''' family, size in points and style letters, so "Arial,14,B" is Arial 14 point bold. The
    ''' letters B, I, U and S add Bold, Italic, Underline and Strikeout, which are distinct bits;
    ''' the letters are matched case-sensitively. A missing or non-numeric size gives 10.
    ''' </summary>
    Private Sub AddFont(ByVal itm() As String)

        If itm.GetUpperBound(0) = 1 Then
            ReDim Preserve Fonts(Fonts.GetUpperBound(0) + 1)
            With Fonts(Fonts.GetUpperBound(0))
                .name = itm(0)
                Dim fontspec() As String
                fontspec = itm(1).Split(","c)
                Dim name As String = "Arial"
                Dim size As Single = 10
                Dim style As Integer = 0
                name = fontspec(0)
                If fontspec.GetUpperBound(0) >= 1 Then
                    If IsNumeric(fontspec(1)) Then size = Convert.ToSingle(fontspec(1))
                End If
                If fontspec.GetUpperBound(0) >= 2 Then
                    If fontspec(2).Contains("B"c) Then style = style + FontStyle.Bold
                    If fontspec(2).Contains("I"c) Then style = style + FontStyle.Italic
                    If fontspec(2).Contains("U"c) Then style = style + FontStyle.Underline
                    If fontspec(2).Contains("S"c) Then style = style + FontStyle.Strikeout
                End If
                .fnt = New Font(name, size, CType(style, FontStyle))
            End With

        End If
    End Sub

    ''' <summary>
    ''' A line style line is a name and "type,thickness", with thickness in tenths of a point. The
    ''' type word is matched ignoring case under Option Compare Text, so the default "solid,30" is
    ''' Solid at 3 points. An unknown word gives Solid and an "ERR - " prefix on the name, so
    ''' lookups by the original name no longer find it. A missing thickness gives 10.
    ''' </summary>
    Private Sub AddLineStyle(ByVal itm() As String)
        '0=solid,1=dash,2=dot,3=dashdot,4=dashdotdot,5=custom
        If itm.GetUpperBound(0) = 1 Then
            ReDim Preserve LineStyle(LineStyle.GetUpperBound(0) + 1)
            Dim data() As String
            With LineStyle(LineStyle.GetUpperBound(0))


                .name = itm(0)
                data = itm(1).Split(","c) 'Solid

                .LineTypename = data(0)
                Select Case data(0) 'need to rethink linestyles. Draw and BarDraw class are hard coded.
                    Case "Solid"
                        .LineTypeID = 0
                    Case "Dash"
                        .LineTypeID = 1
                    Case "Dot"
                        .LineTypeID = 2
                    Case "DashDot"
                        .LineTypeID = 3
                    Case "DashDotDot"
                        .LineTypeID = 4
                    Case "Custom"
                        .LineTypeID = 5
                    Case Else
                        .LineTypeID = 0
                        .name = "ERR - " & .name
                End Select

                .Thickness = 10 ' 1 Point
                If data.GetUpperBound(0) >= 1 AndAlso IsNumeric(data(1)) Then
                    .Thickness = Convert.ToInt32(data(1))
                End If

            End With
        End If
    End Sub
    ''' <summary>
    ''' Reads a layout file into a new Layouts entry named after the file without its last four
    ''' characters, so "Page.lay" becomes "Page". Every section except *Settings starts a new item
    ''' with empty style names and IDs of -1. *Settings lines, and lines before any section, change
    ''' no item.
    ''' </summary>
    Friend Sub LoadLayout(ByVal path As String, ByVal filename As String)
        If Not System.IO.File.Exists(path & filename) Then
            MessageBox.Show("Layout not loaded: " & path & filename, "Error File Missing")
            Exit Sub
        End If
        Dim FileLines() As String = System.IO.File.ReadAllLines(path & filename)
        Dim filetopic As eFileTopic = eFileTopic.None
        Dim curItm As Integer = -1

        ReDim Preserve Layouts(Layouts.GetUpperBound(0) + 1)

        With Layouts(Layouts.GetUpperBound(0))
            .filename = filename
            .path = path
            .name = filename.Substring(0, .filename.Length - 4)
            .eLegend = eLegend.Custom


            ReDim .item(-1)

            For i As Integer = 0 To FileLines.GetUpperBound(0)
                Dim s As String = FileLines(i).Trim

                If s = "" Then Continue For
                Dim ch As String = s.Substring(0, 1)
                If ch = "'" Then Continue For

                If ch = "*" Then
                    filetopic = eFileTopic.None
                    ' Markers here are compared ignoring case. An unknown one is reported, and its
                    ' lines are skipped until the next marker.
                    Select Case s
                        Case "*Border"
                            filetopic = eFileTopic.layBorder
                        Case "*Header"
                            filetopic = eFileTopic.layHeader
                        Case "*Footer"
                            filetopic = eFileTopic.layFooter
                        Case "*Graph"
                            filetopic = eFileTopic.layGraph
                        Case "*Legend"
                            filetopic = eFileTopic.layLegend
                        Case "*Table"
                            filetopic = eFileTopic.layTable
                        Case "*Settings"
                            filetopic = eFileTopic.laySettings
                        Case Else
                            MessageBox.Show("TOPIC not found:" & s)
                            filetopic = eFileTopic.None
                    End Select
                    Select Case filetopic
                        Case eFileTopic.None
                            curItm = -1
                        Case eFileTopic.laySettings
                            curItm = -1
                        Case Else
                            curItm = .item.GetUpperBound(0) + 1
                            ReDim Preserve .item(curItm)
                            ReDim .item(curItm).x(2)
                            ReDim .item(curItm).y(2)
                            .item(curItm).LineStyle = ""
                            .item(curItm).Colour = ""
                            .item(curItm).ColourID = -1
                            .item(curItm).LineStyleID = -1
                            .item(curItm).typ = filetopic
                    End Select
                Else
                    Dim tok() As String = s.Split(tab)
                    Select Case filetopic
                        Case eFileTopic.None
                            Continue For
                        Case eFileTopic.laySettings
                            ' Settings keys: Outside as True or False, PageHeight and PageWidth as
                            ' integers, and Legend as one of the sLegend words, compared ignoring
                            ' case. An unknown legend word gives Off.
                            Select Case tok(0).Trim
                                Case "Outside"
                                    .OutsideGraph = Convert.ToBoolean(tok(1))
                                Case "PageHeight"
                                    .PageHeight = Convert.ToInt32(tok(1))
                                Case "PageWidth"
                                    .PageWidth = Convert.ToInt32(tok(1))
                                Case "Legend"
                                    .eLegend = eLegend.Off
                                    For j As Integer = 0 To sLegend.GetUpperBound(0)
                                        If String.Compare(tok(1), sLegend(j), True) = 0 Then
                                            .eLegend = CType(j, eLegend)
                                            Exit For
                                        End If
                                    Next
                            End Select
                        Case Else
                            Select Case tok(0)
                                ' Coordinate lines are X or Y, then near, mid or far, then two
                                ' values. Without a fifth field of "mm", the values are taken in
                                ' thousandths of an inch. With it they are millimetres multiplied
                                ' by 1000 / 25.4, so 25.4 mm becomes 1000 and 10 mm about 393.7.
                                Case "X"
                                    Select Case tok(1)
                                        Case "near"
                                            .item(curItm).xcalc = ePos.Near
                                        Case "mid"
                                            .item(curItm).xcalc = ePos.Middle
                                        Case "far"
                                            .item(curItm).xcalc = ePos.Far
                                    End Select
                                    If tok.GetUpperBound(0) > 3 AndAlso tok(4) = "mm" Then
                                        'multiply metric values by converstion factor to enginering inches
                                        .item(curItm).x(0) = Convert.ToSingle(Convert.ToDouble(tok(2)) * (1000 / 25.4))  'inch point 1
                                        .item(curItm).x(1) = Convert.ToSingle(Convert.ToDouble(tok(3)) * (1000 / 25.4))  'inch point 2
                                    Else
                                        .item(curItm).x(0) = Convert.ToSingle(tok(2))
                                        .item(curItm).x(1) = Convert.ToSingle(tok(3))
                                    End If
                                Case "Y"
                                    Select Case tok(1)
                                        Case "near"
                                            .item(curItm).ycalc = ePos.Near
                                        Case "mid"
                                            .item(curItm).ycalc = ePos.Middle
                                        Case "far"
                                            .item(curItm).ycalc = ePos.Far
                                    End Select
                                    If tok.GetUpperBound(0) > 3 AndAlso tok(4) = "mm" Then
                                        .item(curItm).y(0) = Convert.ToSingle(Convert.ToDouble(tok(2)) * (1000 / 25.4))  'inch point 1
                                        .item(curItm).y(1) = Convert.ToSingle(Convert.ToDouble(tok(3)) * (1000 / 25.4))  'inch point 2
                                    Else
                                        .item(curItm).y(0) = Convert.ToSingle(tok(2))
                                        .item(curItm).y(1) = Convert.ToSingle(tok(3))
                                    End If
                                Case "Colour"
                                    If IsNumeric(tok(1)) Then
                                        .item(curItm).Colour = tok(1)
                                    End If
                                    ' Colours and line styles are kept by their ID in the style
                                    ' lists, where an unknown name resolves to entry 0.
                                    .item(curItm).ColourID = LookupColourID(tok(1))
                                Case "LineStyle"
                                    If IsNumeric(tok(1)) Then
                                        .item(curItm).LineStyle = tok(1)
                                    End If
                                    .item(curItm).LineStyleID = LookupLineStyleID(tok(1))

                            End Select
                    End Select
                End If
            Next

        End With


    End Sub

    ''' <summary>
    ''' Gives Graph(ID) default style names, title and axes. The names (Background, Text, Title and
    ''' so on) are looked up in the style lists by LookupGraphIDs at the end, and a name the styles
    ''' file lacks falls back to entry 0. Axes must already hold its slots, as NewGraph gives three.
    ''' AppTypeID must also be set, because the theme and X column names are read from AppInfo.
    ''' </summary>
    Friend Sub SetGraphDefaults(ID As Integer, ByVal GraphXAxisColID As Integer, ByVal GraphThemeColID As Integer)

        With Graph(ID)
            .BackgroundColour = "Background"
            .TitleColour = "Text"
            .TitleFont = "Title"
            .FrameColour = "Axis"
            .FrameLineType = "Axis"
            .TitleSize = 500
            ' The default title is built from fields: "[Y1Axis] [Y2Axis] vs [XAxis]" with the data
            ' source names on a second line, to be expanded by UpdateGraphFields and
            ' UpdateDataSourceFields.
            .TitleText = "[Y1Axis] [Y2Axis] vs [XAxis]" & nl & "[DataSource]"
            .GraphType = eGraphType.LinearXAxis

            .LegendColour = "Text"
            .LegendFont = "Legend"
            .LegendTitleColour = "Text"
            .LegendTitleFont = "LegendTitle"

            ' Every existing axis slot is replaced by a new axis with the defaults for its
            ' position.
            For i As Integer = 0 To .Axes.GetUpperBound(0)
                .Axes(i) = New clsAxis
                SetAxisDefaults(.Axes(i), i)
            Next

            .defThemeColID = GraphThemeColID     'This is the default theme Column choosen when user clicks "Sort by"
            If .defThemeColID <> -1 Then
                .defThemeColname = AppInfo(.AppTypeID).Col(.defThemeColID).name
            End If

            .XAxisColID = GraphXAxisColID    'This is the default Column used as the X AXis.
            If Not .XAxisColID = -1 Then
                .XAxisColname = AppInfo(.AppTypeID).Col(.XAxisColID).name
            End If
            If .GraphType = eGraphType.RecordID Then
                .XAxisColname = "Record Number"
            End If

        End With
        ' Resolves every style name to its list index and derives AppTypeID again from AppType.
        LookupGraphIDs(ID)
    End Sub
    ''' <summary>
    ''' Places every series whose YAxisID is -1 on a Y axis. Axes(l) for l of 1 or more is Y axis l,
    ''' and a series on it has YAxisID l - 1. First, each Y axis with no series gets calcUnits "*",
    ''' marking it free; axes that have series keep the calcUnits they had. Then each unplaced
    ''' series goes to the first axis whose calcUnits equals its units, else to the first free axis,
    ''' which takes its units, else to a new axis added at the end.
    ''' </summary>
    Friend Sub SetYAxis(ByRef glbgraph As clsGraph)
        For i As Integer = 1 To glbgraph.Axes.GetUpperBound(0)
            Dim blnsingle As Boolean = False
            For j As Integer = 0 To glbgraph.SerThm.GetUpperBound(0)
                If glbgraph.SerThm(j).YAxisID = i - 1 Then
                    blnsingle = True
                    Exit For
                End If
            Next
            If blnsingle = False Then
                glbgraph.Axes(i).calcUnits = "*"
            End If
        Next
        ' Example: with Y1 and Y2 free and series in m³, ha and m³, the first goes on Y1 (YAxisID
        ' 0), the second on Y2 and the third back on Y1. A fourth series in cm would add Axes(3)
        ' and get YAxisID 2.
        For j = 0 To glbgraph.SerThm.GetUpperBound(0)
            If glbgraph.SerThm(j).YAxisID = -1 Then
                For l As Integer = 1 To glbgraph.Axes.GetUpperBound(0)
                    If glbgraph.Axes(l).calcUnits = glbgraph.SerThm(j).Units Then
                        glbgraph.SerThm(j).YAxisID = l - 1
                        Exit For
                    ElseIf glbgraph.Axes(l).calcUnits = "*" Then
                        glbgraph.SerThm(j).YAxisID = l - 1
                        glbgraph.Axes(l).calcUnits = glbgraph.SerThm(j).Units
                        Exit For
                    End If
                Next
                If glbgraph.SerThm(j).YAxisID = -1 Then
                    ReDim Preserve glbgraph.Axes(glbgraph.Axes.GetUpperBound(0) + 1)
                    glbgraph.Axes(glbgraph.Axes.GetUpperBound(0)) = New clsAxis
                    SetAxisDefaults(glbgraph.Axes(glbgraph.Axes.GetUpperBound(0)), glbgraph.Axes.GetUpperBound(0))
                    glbgraph.Axes(glbgraph.Axes.GetUpperBound(0)).calcUnits = glbgraph.SerThm(j).Units
                    glbgraph.SerThm(j).YAxisID = glbgraph.Axes.GetUpperBound(0) - 1
                End If
                ' A series still on the placeholder line type "Line0" takes the line type of its
                ' axis number: "Line1" for the first Y axis, "Line2" for the second.
                If glbgraph.SerThm(j).LineType = "Line0" Then
                    glbgraph.SerThm(j).LineType = "Line" & (glbgraph.SerThm(j).YAxisID + 1).ToString("0")
                    glbgraph.SerThm(j).LineTypeID = LookupLineStyleID(glbgraph.SerThm(j).LineType)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Recomputes calcUnits for all axes from the columns. The X axis gets its column's units, or
    ''' the marker "RECORDID" when there is no X column. Each Y axis is reset to "*" and takes the
    ''' units of the first series on it. A later series with different units changes it to "*k*", k
    ''' being that series' YAxisID (for example "*0*" on Y1). That value is not "*", so
    ''' RemoveUnusedYAxis keeps the axis, and SetYAxis neither treats it as free nor matches units
    ''' to it.
    ''' </summary>
    Friend Sub CalcUnits(ByRef glbgraph As clsGraph)
        If glbgraph.XAxisColID = -1 Then
            glbgraph.Axes(0).calcUnits = "RECORDID"
        Else
            glbgraph.Axes(0).calcUnits = AppInfo(glbgraph.AppTypeID).Col(glbgraph.XAxisColID).units
        End If

        For i As Integer = 1 To glbgraph.Axes.GetUpperBound(0)
            glbgraph.Axes(i).calcUnits = "*"
        Next
        For j As Integer = 0 To glbgraph.SerThm.GetUpperBound(0)

            With glbgraph.SerThm(j)
                ' YAxisID k uses Axes(k + 1), so only k from 0 to the last index minus 1 is valid.
                ' Unplaced series (-1) and larger values are skipped.
                If .YAxisID > -1 And .YAxisID < glbgraph.Axes.GetUpperBound(0) Then
                    If glbgraph.Axes(.YAxisID + 1).calcUnits = "*" Then
                        glbgraph.Axes(.YAxisID + 1).calcUnits = .Units
                    ElseIf glbgraph.Axes(.YAxisID + 1).calcUnits <> .Units Then
                        glbgraph.Axes(.YAxisID + 1).calcUnits = "*" & .YAxisID.ToString("0") & "*"
                    End If
                End If
            End With
        Next

    End Sub

    'Measurements are in points for font sizes and engineering inches for border sizes
    Friend Sub SetAxisDefaults(axis As clsAxis, axisid As Integer)
        ' Resets every style name, size and scale value of the axis. Sizes are in the same units
        ' as the layout. ScaleDivisorCalc of 1 leaves values undivided, and min, max and inc of 0
        ' go with the normal scale mode. The title becomes "[XSeries] [XUnit]" for axis 0 and
        ' "[YnSeries] [YnUnit]" for axis n, which GetAxisTitle fills in.
        With axis
            .eOverrideScale = eScaleMode.normal
            .ScaleColour = "Text"
            .ScaleFont = "Scale"
            .ScaleFormat = ""
            .AxisSize = 500
            .GridOn = 0
            .GridColour = "Grid"
            .GridLineType = "Grid"
            .TicSizeLeft = 50
            .TicSizeRight = 50
            .TicLineType = "Tick"
            .TicColour = "Tick"
            .TicMinorLineType = "TickMinor"
            .TicMinorColour = "TickMinor"
            .TitleColour = "Text"
            .TitleFont = "AxisTitle"
            .calcUnits = ""
            .calcName = ""
            .ScaleDivisorDesc = ""
            .ScaleDivisorCalc = 1 '2015-05-12 added so Defaults would not save blank values.
            .ScaleDivisorUser = 0 '2015-05-06 added so Defaults would not save blank values.
            .GridZeroColour = "Grid"
            .GridZeroLineType = "Grid"

            .inc = 0
            .max = 0
            .min = 0

            Dim AxisY As String = "X"
            If axisid > 0 Then AxisY = "Y" & axisid.ToString("0")
            .TitleText = "[" & AxisY & "Series] [" & AxisY & "Unit]"
        End With

        ' Turns the style names just set into style list indexes.
        LookupAxisIDs(axis)
    End Sub
    ''' <summary>
    ''' Resolves each style name of the axis to its index in the style lists; a name that is not
    ''' found gives 0. IDs are positions in those lists, so they are only valid for the lists they
    ''' were looked up in.
    ''' </summary>
    Friend Sub LookupAxisIDs(ByRef axis As clsAxis)
        With axis
            .ScaleColourID = LookupColourID(.ScaleColour)
            .ScaleFontID = LookupFontID(.ScaleFont) 'NOTE: We must store Fonts by name as structure order might change when loading updated settings files
            .GridColourID = LookupColourID(.GridColour)
            .GridLineTypeID = LookupLineStyleID(.GridLineType)
            .TicLineTypeID = LookupLineStyleID(.TicLineType)
            .TicColourID = LookupColourID(.TicColour)
            .TicMinorColourID = LookupColourID(.TicMinorColour)
            .TicMinorLineTypeID = LookupLineStyleID(.TicMinorLineType)
            .TitleColourID = LookupColourID(.TitleColour)
            .TitleFontID = LookupFontID(.TitleFont)
            .ScaleColourID = LookupColourID(.ScaleColour)
            .ScaleFontID = LookupFontID(.ScaleFont)
            .GridZeroColourID = LookupColourID(.GridZeroColour)
            .GridZeroLineTypeID = LookupLineStyleID(.GridZeroLineType)
        End With
    End Sub
    ''' <summary>
    ''' Fills a new series for column YColID, or a theme of column ThemeColID. In a bar graph a
    ''' theme is a stacked Bar named "[ThemeCol] = [ThemeStr]" and a plain column is a Cluster. In
    ''' other graphs a plain column is a visible line named by its column, and a theme is a visible
    ''' point series named by its theme text. YAxisID -1 leaves axis placement to SetYAxis. s is the
    ''' series' position and picks its defaults: colour "Line" &amp; (s + 1) and a shape.
    ''' </summary>
    Friend Sub AddTheme(ByRef SerThm As clsSerThm, ByVal GraphType As eGraphType, ByVal AppTypeID As Integer,
                        ByVal ThemeColID As Integer, ByVal YColID As Integer, ByVal s As Integer)
        With SerThm

            .ThemeString = ""
            .ThemeColID = ThemeColID
            If GraphType = eGraphType.BarSeries Then
                .SeriesType = eSeriesType.Visible + eSeriesType.Bar 'by default, all values should be shown as bars
                If ThemeColID <> -1 Then 'used by BarSeries
                    .SeriesKind = eSeriesKind.Bar 'each theme is a different stacked bar
                    .NameWithFields = "[ThemeCol] = [ThemeStr]"
                    .ThemeColName = AppInfo(AppTypeID).Col(.ThemeColID).name
                Else
                    .SeriesKind = eSeriesKind.Cluster 'each series is a different cluster of bars
                    .NameWithFields = "[ColName]"
                End If
            Else
                .SeriesKind = eSeriesKind.Series
                If ThemeColID = -1 Then
                    .SeriesType = eSeriesType.Visible + eSeriesType.Line
                    .NameWithFields = "[ColName]"
                    .ThemeColName = ""
                Else
                    .SeriesType = eSeriesType.Visible + eSeriesType.Point
                    .NameWithFields = "[ThemeStr]"
                    .ThemeColName = AppInfo(AppTypeID).Col(.ThemeColID).name
                End If
            End If
            .YColID = YColID
            If .YColID = -1 Then
                .YColName = ""
                .Units = ""
            Else
                .YColName = AppInfo(AppTypeID).Col(.YColID).name
                .Units = AppInfo(AppTypeID).Col(.YColID).units
            End If

            .YAxisID = -1
            .LineType = "Line1"
            .LineTypeID = LookupLineStyleID(.LineType)
            .Color = "Line" & (s + 1).ToString("0")
            .ColorID = LookupColourID(.Color)
            .ShapeFillColor = .Color
            .ShapeFillColorID = LookupColourID(.ShapeFillColor)
            .ShapeOutColor = "Black"
            .ShapeOutColorID = LookupColourID(.ShapeOutColor)
            ' 3 sets the outline and filled bits, and 2 ^ (s + 2) picks the shape bit. s = 0 gives
            ' 4 (circle), then 1 gives square, 2 diamond, 3 triangle, 4 star4 and 5 star5. So the
            ' first series gets 7: outline + filled + circle.
            .ShapeType = CType(3 + 2 ^ (s + 2), eShape)
            .ShapeSize = 30
        End With
    End Sub

    ''' <summary>
    ''' Builds the style sections of a file in the form LoadStyles reads. Given a graph, it counts
    ''' the style indexes that the graph, its axes and its series use, and writes only those; with
    ''' no graph it writes every entry. The loops start at 1, so entry 0, the fallback of the name
    ''' lookups, is never written.
    ''' </summary>
    Friend Function txtStyles(Optional ByRef curGraph As clsGraph = Nothing) As String
        Dim s As String = ""
        Dim FontDisplayed() As Integer = New Integer(Fonts.GetUpperBound(0)) {}
        Dim LineStyleDisplayed() As Integer = New Integer(LineStyle.GetUpperBound(0)) {}
        Dim ColourDisplayed() As Integer = New Integer(Colours.GetUpperBound(0)) {}

        If curGraph IsNot Nothing Then

            For ctr As Integer = 0 To FontDisplayed.GetUpperBound(0)
                FontDisplayed(ctr) = 0
            Next
            For ctr As Integer = 0 To ColourDisplayed.GetUpperBound(0)
                ColourDisplayed(ctr) = 0
            Next
            For ctr As Integer = 0 To LineStyleDisplayed.GetUpperBound(0)
                LineStyleDisplayed(ctr) = 0
            Next
            With curGraph


                ' Each ID is a list index, so counting by ID marks the entries to write; an entry
                ' used by several parts is still written once.
                ColourDisplayed(.BackgroundColourID) += 1

                ColourDisplayed(.FrameColourID) += 1
                LineStyleDisplayed(.FrameLineTypeID) += 1

                ColourDisplayed(.TitleColourID) += 1
                FontDisplayed(.TitleFontID) += 1

                ColourDisplayed(.LegendColourID) += 1
                FontDisplayed(.LegendFontID) += 1

                ColourDisplayed(.LegendTitleColourID) += 1
                FontDisplayed(.LegendTitleFontID) += 1

                For i As Integer = 0 To .Axes.GetUpperBound(0)
                    With .Axes(i)
                        ColourDisplayed(.ScaleColourID) += 1
                        FontDisplayed(.ScaleFontID) += 1

                        ColourDisplayed(.GridColourID) += 1
                        LineStyleDisplayed(.GridLineTypeID) += 1

                        LineStyleDisplayed(.TicLineTypeID) += 1
                        ColourDisplayed(.TicColourID) += 1

                        ColourDisplayed(.TicMinorColourID) += 1
                        LineStyleDisplayed(.TicMinorLineTypeID) += 1

                        ColourDisplayed(.TitleColourID) += 1
                        FontDisplayed(.TitleFontID) += 1

                        ColourDisplayed(.ScaleColourID) += 1
                        FontDisplayed(.ScaleFontID) += 1

                        ColourDisplayed(.GridZeroColourID) += 1
                        LineStyleDisplayed(.GridZeroLineTypeID) += 1
                    End With
                Next


                For i As Integer = 0 To .SerThm.GetUpperBound(0)
                    With .SerThm(i)
                        LineStyleDisplayed(.LineTypeID) += 1
                        ColourDisplayed(.ColorID) += 1
                        ColourDisplayed(.ShapeFillColorID) += 1
                        ColourDisplayed(.ShapeOutColorID) += 1
                    End With
                Next

            End With
        End If
        s = s & "*colours" & nl
        For i As Integer = 1 To ColourDisplayed.GetUpperBound(0)
            If ColourDisplayed(i) > 0 Or curGraph Is Nothing Then

                s &= Colours(i).name
                ' An InputCode of "" is written as the colour's RGB in hex. "<>" is written as the
                ' name alone, which AddColour reads back as a named colour. Any other code is
                ' written as it was read.
                If Colours(i).InputCode = "" Then
                    s = s & tab & "#" & RGBtoHex(Colours(i).colour.R, Colours(i).colour.G, Colours(i).colour.B)
                ElseIf Colours(i).InputCode = "<>" Then
                    'formatting definition
                Else
                    s = s & tab & Colours(i).InputCode
                End If
                s = s & nl
            End If
        Next
        s = s & nl
        s = s & "*fonts" & nl
        For i As Integer = 1 To FontDisplayed.GetUpperBound(0)
            If FontDisplayed(i) > 0 Or curGraph Is Nothing Then
                s = s & Fonts(i).name & tab
                s = s & Fonts(i).fnt.Name & ","
                s = s & Fonts(i).fnt.Size.ToString() & ","
                If Fonts(i).fnt.Bold Then s = s & "B"
                If Fonts(i).fnt.Italic Then s = s & "I"
                s = s & nl
            End If
        Next
        s = s & nl
        s = s & "*linetypes" & nl
        For i As Integer = 1 To LineStyleDisplayed.GetUpperBound(0)
            If LineStyleDisplayed(i) > 0 Or curGraph Is Nothing Then
                ' Line styles are written as the name, a tab, then "type,thickness", the form
                ' AddLineStyle reads.
                s = s & LineStyle(i).name & tab
                s = s & LineStyle(i).LineTypename & ","
                s = s & LineStyle(i).Thickness.ToString() & nl
            End If
        Next
        s = s & nl
        Return s
    End Function

    ''' <summary>
    ''' Refreshes every derived index of Graph(ID) from its stored names. AppTypeID comes from
    ''' AppType first, because the column lookups below use it. Then come the style IDs, every axis,
    ''' and each series' column, line, colour and shape IDs. Storing names and deriving IDs lets a
    ''' template survive style or column lists that are in a different order.
    ''' </summary>
    Friend Sub LookupGraphIDs(ID As Integer)
        With Graph(ID)
            .AppTypeID = LookupAppTypeID(.AppType)
            .BackgroundColourID = LookupColourID(.BackgroundColour)
            .FrameColourID = LookupColourID(.FrameColour)
            .FrameLineTypeID = LookupLineStyleID(.FrameLineType)

            .TitleColourID = LookupColourID(.TitleColour)
            .TitleFontID = LookupFontID(.TitleFont)

            .LegendColourID = LookupColourID(.LegendColour)
            .LegendFontID = LookupFontID(.LegendFont)

            .LegendTitleColourID = LookupColourID(.LegendTitleColour)
            .LegendTitleFontID = LookupFontID(.LegendTitleFont)

            For i As Integer = 0 To .Axes.GetUpperBound(0)
                LookupAxisIDs(.Axes(i))
            Next

            For i As Integer = 0 To .SerThm.GetUpperBound(0)
                With .SerThm(i)

                    ' A Y or theme column name that the AppType lacks gives -1.
                    .YColID = LookupColumnID(.YColName, Graph(ID).AppTypeID)
                    .ThemeColID = LookupColumnID(.ThemeColName, Graph(ID).AppTypeID)

                    .LineTypeID = LookupLineStyleID(.LineType)

                    .ColorID = LookupColourID(.Color)

                    .ShapeFillColorID = LookupColourID(.ShapeFillColor)
                    .ShapeOutColorID = LookupColourID(.ShapeOutColor)

                End With
            Next
        End With
    End Sub
    Friend Function LookupColumnID(ByVal name As String, ByVal AppID As Integer) As Integer
        ' First exact match ignoring case. A missing name returns -1, no column. The three style
        ' lookups below return 0 instead, so style entry 0 is their fallback.
        Dim id As Integer = -1
        For i As Integer = 0 To AppInfo(AppID).Col.GetUpperBound(0)
            If name = AppInfo(AppID).Col(i).name Then
                id = i
                Exit For
            End If
        Next
        Return id
    End Function

    ''' <summary>
    ''' Name comparisons in these lookups ignore case under Option Compare Text, and the first match
    ''' wins.
    ''' </summary>
    Friend Function LookupFontID(ByVal name As String) As Integer
        Dim id As Integer = 0
        For i As Integer = 0 To Fonts.GetUpperBound(0)
            If name = Fonts(i).name Then
                id = i
                Exit For
            End If
        Next
        Return id
    End Function

    Friend Function LookupLineStyleID(ByVal name As String) As Integer
        Dim id As Integer = 0
        For i As Integer = 0 To LineStyle.GetUpperBound(0)
            If name = LineStyle(i).name Then
                id = i
                Exit For
            End If
        Next
        Return id
    End Function

    Friend Function LookupColourID(ByVal name As String) As Integer
        Dim id As Integer = 0
        For i As Integer = 0 To Colours.GetUpperBound(0)
            If name = Colours(i).name Then
                id = i
                Exit For
            End If
        Next
        Return id
    End Function


    ''' <summary>
    ''' Asks where to save the graph as a .grt file, then saves it. The suggested name starts from
    ''' the graph's path, or else from a graphs folder for its AppType under pathUser, created if
    ''' missing. To that is added the graph's name, or for an unnamed graph its first title line
    ''' with [DataSource] removed, fields filled in and unsafe characters replaced by FixFilename.
    ''' </summary>
    Friend Sub SaveAsGraphTemplate(ByRef curGraph As clsGraph)
        Dim PathU As String = pathUser & AppInfo(curGraph.AppTypeID).AppType & "\graphs\"
        If Not System.IO.Directory.Exists(PathU) Then
            System.IO.Directory.CreateDirectory(PathU)
        End If
        Dim dlg As New SaveFileDialog
        dlg.Filter = "Graph Template (*.grt)|*.grt"
        dlg.FilterIndex = 0
        If curGraph.Path = "" Then
            dlg.FileName = PathU
        Else
            dlg.FileName = curGraph.Path
        End If
        If curGraph.Name = "" Then
            Dim s() As String = curGraph.TitleText.Split(vbCrLf)
            Dim newsug As String = s(0).Trim
            dlg.FileName &= FixFilename(UpdateGraphFields(newsug.Replace("[DataSource]", "").Trim, curGraph))
        Else
            dlg.FileName &= FixFilename(curGraph.Name)
        End If
        dlg.Title = "Save Graph Template"
        If dlg.ShowDialog() = DialogResult.OK Then
            Dim File As String
            Dim Path As String
            If Not dlg.FileName.EndsWith(".grt") Then
                dlg.FileName &= ".grt"
            End If
            File = System.IO.Path.GetFileName(dlg.FileName)

            ' Path is the full path minus the file name, so it keeps its trailing separator, and
            ' Name is the file name without its four-character extension: "C:\t\Volume.grt" gives
            ' Path "C:\t\" and Name "Volume". SaveGraphTemplate joins them back as Path & Name &
            ' ".grt".
            Path = System.IO.Path.GetFullPath(dlg.FileName)
            Path = Path.Substring(0, Path.Length - File.Length)
            File = File.Remove(File.Length - 4, 4)
            curGraph.Name = File
            curGraph.Path = Path
            SaveGraphTemplate(curGraph)

        End If
        dlg.Dispose()
    End Sub

    ''' <summary>
    ''' Builds a data file in the format LoadDataSource reads: *AppType (taken from the graph),
    ''' *Run, *Header and *Data. With SelectedColumns only the graph's columns are written, each
    ''' once, in the order first met: the X column, then for each series its Y column (Series and
    ''' Bar kinds) and its theme column (Series kind). A *ColID line lists them, so a reload puts
    ''' each file column back on its AppType column. Otherwise every column is written in order and
    ''' no *ColID line is needed.
    ''' </summary>
    Friend Function txtSaveDataSource(ByRef curDataSource As clsDataSource, curgraph As clsGraph, SelectedColumns As Boolean) As String
        Dim cols() As Integer
        Dim colAmt As Integer
        Dim txt As String = ""
        txt &= "*AppType" & nl
        txt &= curgraph.AppType & nl
        txt &= nl & nl 'blank space and line break
        txt &= "*Run" & nl
        For i = 0 To curDataSource.RunInfo.GetUpperBound(0)
            txt &= curDataSource.RunInfo(i) & nl
        Next
        txt &= nl & nl 'blank space and line break
        txt &= "*Header" & nl
        ' Header lines already end with line breaks as LoadDataSource stored them, so the header
        ' is written as it is.
        txt = txt & curDataSource.Header
        txt &= nl & nl 'blank space and line break
        ReDim cols(-1)
        If SelectedColumns Then
            colAmt = -1
            If curgraph.XAxisColID <> -1 Then
                colAmt += 1
                ReDim Preserve cols(colAmt)
                cols(colAmt) = curgraph.XAxisColID
            End If
            ' Example: X column 0, one series on column 5 themed by column 2, and another on
            ' column 7 with the same theme give *ColID 0, 5, 2, 7.
            For i = 0 To curgraph.SerThm.GetUpperBound(0)
                If curgraph.SerThm(i).SeriesKind = eSeriesKind.Series Or
                    curgraph.SerThm(i).SeriesKind = eSeriesKind.Bar Then
                    If curgraph.SerThm(i).YColID <> -1 Then
                        Dim isSelected As Boolean = False
                        For j = 0 To colAmt
                            If cols(j) = curgraph.SerThm(i).YColID Then
                                isSelected = True
                                Exit For
                            End If
                        Next
                        If Not isSelected Then
                            colAmt += 1
                            ReDim Preserve cols(colAmt)
                            cols(colAmt) = curgraph.SerThm(i).YColID
                        End If

                    End If
                End If
                If curgraph.SerThm(i).SeriesKind = eSeriesKind.Series Then

                    If curgraph.SerThm(i).ThemeColID <> -1 Then
                        Dim isSelected As Boolean = False
                        For j = 0 To colAmt
                            If cols(j) = curgraph.SerThm(i).ThemeColID Then
                                isSelected = True
                                Exit For
                            End If
                        Next
                        If Not isSelected Then
                            colAmt += 1
                            ReDim Preserve cols(colAmt)
                            cols(colAmt) = curgraph.SerThm(i).ThemeColID
                        End If
                    End If

                End If
            Next
            'Save column IDs
            txt &= "*ColID" & nl
            For i = 0 To colAmt
                txt &= cols(i).ToString
                If i <> colAmt Then txt &= tab
            Next
            txt &= nl
        Else
            colAmt = curDataSource.Data.GetUpperBound(0)

            ReDim cols(colAmt)

            For i = 0 To colAmt
                cols(i) = i
            Next
        End If
        txt &= "*Data" & nl
        For i = 0 To curDataSource.Data.GetUpperBound(1)
            For j = 0 To colAmt
                ' Lookup columns are written as their words and numeric columns as numbers. BADVAL
                ' written as a number reloads as BADVAL, since AddValue only clamps values below
                ' it. A missing lookup value, and a column whose type is still undecided, are
                ' written as "--", the marker AddValue reads back as missing.
                If AppInfo(curDataSource.AppTypeID).Lookup(cols(j)).FieldType = eFieldType.numeric Then
                    txt &= curDataSource.Data(cols(j), i).ToString
                ElseIf AppInfo(curDataSource.AppTypeID).Lookup(cols(j)).FieldType = eFieldType.lookup AndAlso curDataSource.Data(cols(j), i) <> BADVAL Then
                    txt &= AppInfo(curDataSource.AppTypeID).Lookup(cols(j)).Words(CType(curDataSource.Data(cols(j), i), Integer))
                Else
                    txt &= "--"
                End If
                If j <> colAmt Then txt &= tab
            Next
            txt &= nl
        Next
        Return txt
    End Function
    ''' <summary>
    ''' Builds the .grt text that LoadGraphTemplate reads. It writes a *Graph section of key and
    ''' value lines, one *Series line per series, and one *Axis section per axis in index order with
    ''' its ID, followed by the style sections for the styles the graph uses. Columns and styles are
    ''' saved by name, and LookupGraphIDs finds their IDs again on load.
    ''' </summary>
    Friend Function txtGraphTemplate(ByRef curGraph As clsGraph) As String
        Dim Buffer As String = ""
        Dim j As Integer
        With curGraph

            Buffer &= "*Graph" & nl
            If .ViewName <> "" Then
                Buffer &= "ViewName" & tab & .ViewName & nl
                Buffer &= "ViewColStr" & tab & .ViewColStr & nl
            End If
            ' AppType is written before the column keys because the reader needs it to look up the
            ' default Y and theme column names.
            Buffer &= "AppType" & tab & .AppType & nl
            Buffer &= "GraphType" & tab & CType(.GraphType, Integer).ToString("0") & nl
            Buffer &= "Prompt" & tab & If(.PromptForFields, "1", "0") & nl
            Buffer &= "Name" & tab & .Name & nl
            Buffer &= "Background" & tab & .BackgroundColour & nl
            Buffer &= "Frame" & tab & .FrameColour & tab & .FrameLineType & nl
            Buffer &= "TitleFont" & tab
            Buffer &= .TitleColour & tab
            Buffer &= .TitleFont & nl
            Buffer &= "TitleSize" & tab & .TitleSize.ToString("0") & nl
            ' Line breaks become "|" and tabs become "{tab}", so the title stays one field on one
            ' line. The reader reverses both, so a "|" typed in a title comes back as a line
            ' break.
            Buffer &= "Title" & tab & (.TitleText.Replace(nl, "|")).Replace(tab, "{tab}") & nl 'always stor title as single line in file.
            Buffer &= "Legend" & tab & .LegendColour & tab & .LegendFont & nl
            Buffer &= "LegendTitle" & tab & .LegendTitleColour & tab & .LegendTitleFont & nl
            Buffer &= "XAxisColumn" & tab & .XAxisColID.ToString("0") & tab & .XAxisColname & nl
            Buffer &= "YAxisColumn" & tab & .defYAxisColID.ToString("0") & nl
            Buffer &= "ThemeColumn" & tab & .defThemeColID.ToString("0") & nl
            Buffer &= nl & "*Series" & nl
            ' A series line has fourteen fields: kind, name template, series type number, units, Y
            ' column name, Y axis, theme column name, theme text, colour, line type, shape number,
            ' fill colour, outline colour and size. LoadGraphTemplate reads them in this order as
            ' tokens 0 to 13.
            For i As Integer = 0 To .SerThm.GetUpperBound(0)
                With .SerThm(i)
                    Select Case .SeriesKind
                        Case eSeriesKind.Series
                            Buffer &= "Series" & tab
                        Case eSeriesKind.Bar
                            Buffer &= "Bar" & tab
                        Case eSeriesKind.Cluster
                            Buffer &= "Cluster" & tab
                    End Select
                    Buffer &= .NameWithFields & tab
                    ' ToString("D") writes the enum's number, so linespoints is written as 7.
                    Buffer &= .SeriesType.ToString("D") & tab
                    Buffer &= .Units & tab
                    Buffer &= .YColName & tab
                    Buffer &= .YAxisID.ToString("0") & tab
                    Buffer &= .ThemeColName & tab
                    Buffer &= .ThemeString & tab
                    Buffer &= .Color & tab
                    Buffer &= .LineType & tab
                    Buffer &= .ShapeType.ToString("D") & tab
                    Buffer &= .ShapeFillColor & tab
                    Buffer &= .ShapeOutColor & tab
                    Buffer &= .ShapeSize.ToString("0") & nl
                End With
            Next i
            ' Axes are written in index order with their ID, so the reader can check that the nth
            ' *Axis section is axis n.
            For j = 0 To .Axes.GetUpperBound(0)
                Buffer &= nl & "*Axis" & nl
                Buffer &= "ID" & tab & j.ToString("0") & nl
                With .Axes(j)
                    Buffer &= "Scale" & tab & .AxisSize.ToString("0") & tab
                    Buffer &= .ScaleColour & tab
                    Buffer &= .ScaleFont & tab
                    Buffer &= .ScaleFormat & tab
                    Buffer &= .ScaleDivisorUser.ToString() & nl
                    Buffer &= "TitleFont" & tab
                    Buffer &= .TitleColour & tab
                    Buffer &= .TitleFont & nl
                    Buffer &= "Title" & tab & (.TitleText.Replace(nl, "|")).Replace(tab, "{tab}") & nl 'always stor title as single line in file
                    Buffer &= "TitleSize" & tab & .TitleSize.ToString("0") & nl
                    Buffer &= "Tick" & tab
                    Buffer &= .TicSizeLeft.ToString("0") & tab
                    Buffer &= .TicSizeRight.ToString("0") & tab
                    Buffer &= .TicColour & tab
                    Buffer &= .TicLineType & nl
                    Buffer &= "TickMinor" & tab
                    Buffer &= .TicMinor.ToString("0") & tab
                    Buffer &= .TicMinorSizeLeft.ToString("0") & tab
                    Buffer &= .TicMinorSizeRight.ToString("0") & tab
                    Buffer &= .TicMinorColour & tab
                    Buffer &= .TicMinorLineType & nl
                    Buffer &= "Override" & tab
                    Buffer &= CType(.eOverrideScale, Integer).ToString("0") & tab
                    Buffer &= .min.ToString() & tab
                    Buffer &= .max.ToString() & tab
                    Buffer &= .inc.ToString() & tab
                    Buffer &= .LockXAxis.ToString("0") & nl
                    Buffer &= "Grid" & tab
                    Buffer &= .GridOn.ToString("0") & tab
                    Buffer &= .GridColour & tab
                    Buffer &= .GridLineType & nl

                End With
            Next j
        End With
        ' LoadGraphTemplate skips these style sections when it reads the file.
        Buffer = Buffer & nl & txtStyles(curGraph) 'Returns colors, fonts and line styles in curGraph only

        Return Buffer
    End Function
    ''' <summary>
    ''' Writes the template to Path &amp; Name &amp; ".grt", replacing any file already there. A
    ''' graph that has never been saved has no Path and goes through SaveAsGraphTemplate, which sets
    ''' Path and Name from the dialog and calls back here; if the dialog is cancelled, nothing is
    ''' written.
    ''' </summary>
    Friend Sub SaveGraphTemplate(ByRef curGraph As clsGraph)

        If curGraph.Path = "" Then
            SaveAsGraphTemplate(curGraph)
            Exit Sub
        Else
            System.IO.File.WriteAllText(curGraph.Path & curGraph.Name & ".grt", txtGraphTemplate(curGraph))
        End If

    End Sub

#End Region
#End Region

    ''' <summary>
    ''' Puts filename at the top of the recent list, which is kept as registry values "1" to "9".
    ''' The old values are read first. Entries above the file's old position move down one place,
    ''' and entries below it keep their place; the comparison ignores case. Example: with A, B, C,
    ''' opening B gives B, A, C. Opening a new D when nine entries exist pushes the ninth out,
    ''' because j = 10 is not written. Empty values are not moved.
    ''' </summary>
    Friend Sub AddFileToRecent(ByVal filename As String)
        Dim cur As Integer = 1
        Dim temp(9) As String

        For i = 1 To 9
            temp(i) = rgkRecentFiles.GetValue(i.ToString, "").ToString()
        Next

        rgkRecentFiles.SetValue("1", filename)
        cur = 1
        For i = 1 To 9
            If filename = temp(i) Then
                cur = 0
            Else
                Dim j As Integer = i + cur
                If j < 10 AndAlso temp(i) <> "" Then
                    rgkRecentFiles.SetValue(j.ToString(), temp(i))
                End If
            End If

        Next
    End Sub

    ''' <summary>
    ''' Reads a .grt file into a new entry appended to Graph and returns its index, or
    ''' eErrorCodes.colFileNotAvailable (-2) when its AppType cannot be loaded. Fields are reset
    ''' first, axes are created one per *Axis section in file order, and problems are collected into
    ''' one message shown at the end. LookupGraphIDs then turns every stored name into IDs.
    ''' </summary>
    Friend Function LoadGraphTemplate(ByVal fullPath As String) As Integer
        Dim FileLines() As String = System.IO.File.ReadAllLines(fullPath)
        Dim filetopic As eFileTopic = eFileTopic.None
        Dim errM As String = ""


        ReDim Preserve Graph(Graph.GetUpperBound(0) + 1)
        Graph(Graph.GetUpperBound(0)) = New clsGraph

        With Graph(Graph.GetUpperBound(0))
            .GraphType = eGraphType.RecordID
            ReDim .Axes(-1)
            Dim index As Integer = fullPath.LastIndexOfAny({"\"c, "/"c})
            Dim File As String = fullPath.Substring(index + 1)
            Dim Path As String = fullPath.Substring(0, index + 1)
            .FileName = File
            .Path = Path
            ' Name defaults to the file name without its four-character extension; a Name line in
            ' the file replaces it.
            .Name = File.Substring(0, File.Length - 4)

            .ViewName = ""
            .ViewColStr = ""
            .AppType = ""
            .BackgroundColour = ""
            .SavedOn = System.IO.File.GetLastWriteTime(Path & File)
            .FrameColour = ""
            .FrameLineType = ""
            ReDim .HeadFoot(-1)
            .LegendColour = ""
            .LegendFont = ""
            .LegendTitleColour = ""
            .LegendTitleFont = ""
            ReDim .SerThm(-1)
            .TitleColour = ""
            .TitleFont = ""
            .TitleSize = 500
            .TitleText = ""
            .XAxisColID = -1
            .defYAxisColID = -1
            .defThemeColID = -1
            .XAxisColname = ""
            Dim i As Integer
            Dim ch As String
            Dim s As String
            Dim tokens() As String
            Dim axisID As Integer = -1
            Dim tmp As String
            Dim sTemplateType As eSeriesKind

            ' Lines are not trimmed here, so a marker must start at the beginning of the line and
            ' have nothing after it; the match itself ignores case.
            For i = 0 To FileLines.GetUpperBound(0)
                s = FileLines(i)
                If s = "" Then Continue For
                ch = s.Substring(0, 1)
                If ch = "'" Then Continue For

                If ch = "*" Then
                    Select Case s
                        Case "*Graph"
                            filetopic = eFileTopic.grpGraph
                        Case "*Series"
                            filetopic = eFileTopic.grpSeries
                        Case "*HeadFoot"
                            filetopic = eFileTopic.grpHeadFoot
                        Case "*Notes"
                            filetopic = eFileTopic.grpNotes
                        Case "*Axis"
                            ReDim Preserve .Axes(.Axes.GetUpperBound(0) + 1)
                            .Axes(.Axes.GetUpperBound(0)) = New clsAxis
                            axisID = .Axes.GetUpperBound(0)
                            filetopic = eFileTopic.grpAxis
                        ' Sections that belong to data and style files are skipped without a
                        ' message.
                        Case "*AppType", "*Run", "*Header", "*Data", "*ColID"
                            filetopic = eFileTopic.None
                        Case "*colours", "*fonts", "*linetypes"
                            filetopic = eFileTopic.None
                        Case Else
                            errM &= "TOPIC not found:" & s & nl
                            filetopic = eFileTopic.None
                            Continue For
                    End Select
                Else
                    ' Ten tabs are appended, so a line of n fields yields n + 10 tokens. A key
                    ' given without its values then reads the missing fields as empty strings
                    ' instead of failing.
                    tokens = (s & tab & tab & tab & tab & tab & tab & tab & tab & tab & tab).Split(tab)
                    Select Case filetopic
                        Case eFileTopic.grpGraph
                            ' *Graph keys are matched ignoring case. YAxisColumn and ThemeColumn
                            ' look up column names in AppInfo(.AppTypeID), so the AppType line
                            ' must come before them, as txtGraphTemplate writes it.
                            Select Case tokens(0).Trim
                                Case "GraphType"
                                    If Not IsNumeric(tokens(1)) Then Continue For
                                    .GraphType = CType(Convert.ToInt32(tokens(1)), eGraphType)
                                Case "Prompt"
                                    If Not IsNumeric(tokens(1)) Then Continue For
                                    .PromptForFields = If(Convert.ToInt32(tokens(1)) = 1, True, False)
                                Case "XAxisColumn"
                                    If IsNumeric(tokens(1).Trim()) Then .XAxisColID = Convert.ToInt32(tokens(1).Trim())
                                    .XAxisColname = tokens(2).Trim()
                                Case "YAxisColumn"
                                    If IsNumeric(tokens(1).Trim()) Then .defYAxisColID = Convert.ToInt32(tokens(1).Trim())
                                    If .defYAxisColID = -1 Then Continue For
                                    .defYAxisColname = AppInfo(.AppTypeID).Col(.defYAxisColID).name
                                Case "ThemeColumn"
                                    If IsNumeric(tokens(1).Trim()) Then .defThemeColID = Convert.ToInt32(tokens(1).Trim())
                                    If .defThemeColID = -1 Then Continue For
                                    .defThemeColname = AppInfo(.AppTypeID).Col(.defThemeColID).name
                                Case "ViewName"
                                    .ViewName = tokens(1).Trim
                                Case "ViewColStr"
                                    .ViewColStr = tokens(1).Trim
                                Case "AppType"
                                    ' LoadColumns looks for the AppType's column file in the
                                    ' template's own folder first, then in the program folders.
                                    .AppTypeID = LoadColumns(Path, tokens(1))
                                    If .AppTypeID < 0 Then
                                        MessageBox.Show("AppType file could not be found: " & s)
                                        Return eErrorCodes.colFileNotAvailable
                                    End If
                                    .AppType = AppInfo(.AppTypeID).AppType
                                Case "Name"
                                    If tokens(1).Trim = "" Then Continue For
                                    .Name = tokens(1).Trim
                                Case "TitleFont"
                                    .TitleColour = tokens(1).Trim
                                    .TitleFont = tokens(2).Trim 'NOTE: We must store Fonts by name as structure order might change when loading updated settings files
                                Case "TitleSize"
                                    If Not IsNumeric(tokens(1).Trim()) Then Continue For
                                    .TitleSize = Convert.ToInt32(tokens(1).Trim())
                                Case "Title"
                                    .TitleText = tokens(1).Replace("|", nl).Replace("{tab}", tab)
                                Case "Legend"
                                    .LegendColour = tokens(1).Trim
                                    .LegendFont = tokens(2).Trim
                                Case "LegendTitle"
                                    .LegendTitleColour = tokens(1).Trim
                                    .LegendTitleFont = tokens(2).Trim

                                Case "Background"
                                    .BackgroundColour = tokens(1).Trim
                                Case "Frame"
                                    .FrameColour = tokens(1).Trim
                                    .FrameLineType = tokens(2).Trim
                                Case Else
                                    errM &= "*GRAPH - Subitem not found: " & s & nl
                            End Select

                        Case eFileTopic.grpSeries
                            ' The first field names the kind. Current files use Series, Bar and
                            ' Cluster; Column and Theme come from an older field order and are
                            ' handled in the branch below.
                            sTemplateType = eSeriesKind.none 'LAYER TYPES
                            tmp = tokens(0)

                            Select Case tmp
                                Case "Series"
                                    sTemplateType = eSeriesKind.Series
                                Case "Bar"
                                    sTemplateType = eSeriesKind.Bar
                                Case "Cluster"
                                    sTemplateType = eSeriesKind.Cluster
                                Case "Column"
                                    sTemplateType = eSeriesKind.oldColumnID
                                Case "Theme"
                                    sTemplateType = eSeriesKind.oldThemeID
                                Case Else
                                    errM &= "*SERIES - Subitem not found: " & s & nl
                            End Select
                            'handle old files
                            If sTemplateType = eSeriesKind.oldColumnID Or sTemplateType = eSeriesKind.oldThemeID Then
                                ' Old lines are kind, name, units, series type, then Y axis (for
                                ' Column) or theme text (for Theme), Y column, colour, line type,
                                ' shape, fill, outline and size. In a bar graph, Column becomes
                                ' Cluster and Theme becomes Bar, so GraphType must be read before
                                ' the series, which holds because the *Graph section comes first.
                                ReDim Preserve .SerThm(.SerThm.GetUpperBound(0) + 1)
                                .SerThm(.SerThm.GetUpperBound(0)) = New clsSerThm
                                If .GraphType = eGraphType.BarSeries Then
                                    If sTemplateType = eSeriesKind.oldColumnID Then
                                        sTemplateType = eSeriesKind.Cluster
                                    Else
                                        sTemplateType = eSeriesKind.Bar
                                    End If
                                End If
                                With .SerThm(.SerThm.GetUpperBound(0))
                                    .SeriesKind = sTemplateType
                                    .NameWithFields = tokens(1).Trim
                                    .Units = tokens(2).Trim
                                    If IsNumeric(tokens(3).Trim()) Then
                                        .SeriesType = CType(Convert.ToInt32(tokens(3).Trim), eSeriesType)
                                    End If
                                    If sTemplateType = eSeriesKind.oldColumnID Or sTemplateType = eSeriesKind.Cluster Then
                                        If IsNumeric(tokens(4).Trim()) Then
                                            .YAxisID = Convert.ToInt32(tokens(4).Trim())
                                        End If
                                        .ThemeString = ""
                                    Else
                                        .YAxisID = -1
                                        .ThemeString = tokens(4).Trim
                                    End If
                                    .YColName = tokens(5).Trim
                                    .YColID = LookupColumnID(.YColName, Graph(Graph.GetUpperBound(0)).AppTypeID)
                                    .Color = tokens(6).Trim
                                    .LineType = tokens(7).Trim
                                    If IsNumeric(tokens(8).Trim()) Then
                                        .ShapeType = CType(Convert.ToInt32(tokens(8).Trim), eShape)
                                    End If
                                    .ShapeFillColor = tokens(9).Trim
                                    .ShapeOutColor = tokens(10).Trim
                                    If IsNumeric(tokens(11).Trim()) Then
                                        .ShapeSize = Convert.ToInt32(tokens(11).Trim())
                                    End If
                                End With
                                Continue For
                            ElseIf sTemplateType = eSeriesKind.none Then
                                'not implemented
                                Continue For
                            End If
                            ' Current lines are read as tokens 0 to 13, in the order
                            ' txtGraphTemplate writes them. The column IDs found here depend on
                            ' the AppType line read earlier, and LookupGraphIDs looks them up
                            ' again at the end.
                            ReDim Preserve .SerThm(.SerThm.GetUpperBound(0) + 1)
                            .SerThm(.SerThm.GetUpperBound(0)) = New clsSerThm
                            With .SerThm(.SerThm.GetUpperBound(0))
                                .SeriesKind = sTemplateType
                                .NameWithFields = tokens(1).Trim

                                If IsNumeric(tokens(2).Trim()) Then
                                    .SeriesType = CType(Convert.ToInt32(tokens(2).Trim), eSeriesType)
                                End If
                                .Units = tokens(3).Trim

                                .YColName = tokens(4).Trim

                                .YColID = LookupColumnID(.YColName, Graph(Graph.GetUpperBound(0)).AppTypeID)

                                If IsNumeric(tokens(5).Trim()) Then
                                    .YAxisID = Convert.ToInt32(tokens(5).Trim())
                                End If

                                .ThemeColName = tokens(6).Trim
                                .ThemeColID = LookupColumnID(.ThemeColName, Graph(Graph.GetUpperBound(0)).AppTypeID)
                                .ThemeString = tokens(7).Trim
                                .Color = tokens(8).Trim
                                .LineType = tokens(9).Trim
                                If IsNumeric(tokens(10).Trim()) Then
                                    .ShapeType = CType(Convert.ToInt32(tokens(10).Trim), eShape)
                                End If
                                .ShapeFillColor = tokens(11).Trim
                                .ShapeOutColor = tokens(12).Trim
                                If IsNumeric(tokens(13).Trim()) Then
                                    .ShapeSize = Convert.ToInt32(tokens(13).Trim())
                                End If
                            End With

                        Case eFileTopic.grpHeadFoot
                            ' Lines under *HeadFoot and *Notes are only listed in the error
                            ' message.
                            errM &= "*HEADER - not implemented: " & s & nl
                        Case eFileTopic.grpNotes
                            errM &= "*FOOTER - not implemented: " & s & nl
                        Case eFileTopic.grpAxis
                            With .Axes(axisID)
                                ' Axis keys are compared ignoring case. The ID line only warns
                                ' when sections are out of order; the values still go to the axis
                                ' created for this section.
                                Select Case tokens(0)
                                    Case "ID"
                                        If axisID <> Convert.ToInt32(tokens(1).Trim()) Then
                                            MessageBox.Show("Error Axis is wrong order!")
                                        End If
                                    Case "Scale"
                                        If IsNumeric(tokens(1).Trim()) Then
                                            .AxisSize = Convert.ToInt32(tokens(1).Trim())
                                        End If
                                        .ScaleColour = tokens(2).Trim
                                        .ScaleFont = tokens(3).Trim
                                        .ScaleFormat = tokens(4).Trim
                                        If IsNumeric(tokens(5).Trim()) Then
                                            .ScaleDivisorUser = Convert.ToSingle(tokens(5).Trim())
                                        End If
                                    Case "TitleFont"
                                        .TitleColour = tokens(1).Trim
                                        .TitleFont = tokens(2).Trim
                                    Case "Title"
                                        .TitleText = tokens(1).Replace("|", nl).Replace("{tab}", tab)
                                    Case "TitleSize"
                                        If IsNumeric(tokens(1).Trim()) Then
                                            .TitleSize = Convert.ToInt32(tokens(1))
                                        End If
                                    Case "Tick"
                                        If IsNumeric(tokens(1).Trim()) Then
                                            .TicSizeLeft = Convert.ToInt32(tokens(1).Trim())
                                        End If
                                        If IsNumeric(tokens(2).Trim()) Then
                                            .TicSizeRight = Convert.ToInt32(tokens(2).Trim())
                                        End If
                                        .TicColour = tokens(3).Trim
                                        .TicLineType = tokens(4).Trim
                                    Case "TickMinor"
                                        If IsNumeric(tokens(1).Trim()) Then
                                            .TicMinor = Convert.ToInt32(tokens(1).Trim())
                                        End If
                                        If IsNumeric(tokens(2).Trim()) Then
                                            .TicMinorSizeLeft = Convert.ToInt32(tokens(2).Trim())
                                        End If
                                        If IsNumeric(tokens(3).Trim()) Then
                                            .TicMinorSizeRight = Convert.ToInt32(tokens(3).Trim())
                                        End If
                                        .TicMinorColour = tokens(4).Trim
                                        .TicMinorLineType = tokens(5).Trim
                                    Case "Override"
                                        If IsNumeric(tokens(1).Trim()) Then
                                            ' The mode is stored as its number, so "1" gives
                                            ' override.
                                            .eOverrideScale = CType(tokens(1).Trim(), eScaleMode)
                                        End If
                                        .min = Convert.ToSingle(tokens(2).Trim())
                                        .max = Convert.ToSingle(tokens(3).Trim())
                                        .inc = Convert.ToSingle(tokens(4).Trim())
                                        If IsNumeric(tokens(5).Trim()) Then
                                            .LockXAxis = Convert.ToInt32(tokens(5).Trim())
                                        End If
                                    Case "Grid"
                                        If IsNumeric(tokens(1).Trim()) Then
                                            .GridOn = Convert.ToInt32(tokens(1).Trim())
                                        End If
                                        .GridColour = tokens(2).Trim
                                        .GridLineType = tokens(3).Trim
                                    Case Else
                                        errM &= "*AXIS - Subitem not found: " & s & nl
                                End Select
                            End With
                    End Select
                End If
            Next i

        End With
        If errM <> "" Then
            MessageBox.Show("The following errors occured opening the Graph: " & nl &
                             fullPath & nl & nl &
                             errM, "Error Opening Graph", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        ' Names read above become IDs only here, after the whole file has been read, so style
        ' names may appear in any section order.
        LookupGraphIDs(Graph.GetUpperBound(0))
        Return Graph.GetUpperBound(0)
    End Function

    Friend Function NewGraph(ByVal ViewColStr As String, ByVal curAppID As Integer) As Integer
        Dim ID As Integer
        ' No graph is added when no AppType is given, and -1 is returned.
        If curAppID <> -1 Then
            ReDim Preserve Graph(Graph.GetUpperBound(0) + 1)
            ID = Graph.GetUpperBound(0)
            Graph(ID) = New clsGraph
            With Graph(ID)
                ReDim .HeadFoot(-1)
                ReDim .SerThm(-1)
                ' Three axis slots for X, Y1 and Y2, left empty; SetGraphDefaults fills them with
                ' default axes.
                ReDim .Axes(2)
                .Path = ""
                .FileName = ""
                .Name = ""
                .ViewName = ""
                .ViewColStr = ViewColStr
                .AppType = AppInfo(curAppID).AppType
                .AppTypeID = curAppID
                .SavedOn = Now
            End With
            Return ID
        End If
        Return -1
    End Function


#Region " Create"
    ''' <summary>
    ''' Owner-draw handler for a font list. It draws "ABCD" in the font in the first 50 pixels and
    ''' the font's name after it. e.Index is used directly as an index into Fonts, so the list must
    ''' hold the fonts in the same order. An index of -1 (no item) draws only the background.
    ''' </summary>
    Friend Sub DrawItemFont(ByVal e As System.Windows.Forms.DrawItemEventArgs)
        ' Draw the custom font item. 

        e.DrawBackground()

        ' We can only draw the item if the index is 0 or higher. 
        If (e.Index = -1) Then
            Exit Sub
        End If
        Dim Fnt() As typFont = Fonts
        Dim i As Integer = e.Index
        Dim txtBrush As Brush
        If Convert.ToBoolean(e.State And DrawItemState.Selected) Then
            txtBrush = Brushes.White
        Else
            txtBrush = Brushes.Black
        End If
        e.Graphics.DrawString("ABCD", Fnt(i).fnt, txtBrush, New RectangleF(e.Bounds.X, e.Bounds.Y, 50, e.Bounds.Height))
        e.Graphics.DrawString(Fnt(i).name, e.Font, txtBrush, New RectangleF(e.Bounds.X + 50, e.Bounds.Y + 5, e.Bounds.Width, e.Bounds.Height))
        e.DrawFocusRectangle()
    End Sub

    ''' <summary>
    ''' Colour list counterpart: draws a 47-pixel swatch of the colour outlined in the text colour,
    ''' then the name. e.Index indexes Colours directly, so the list must follow Colours' order.
    ''' </summary>
    Friend Sub DrawItemColour(ByVal e As System.Windows.Forms.DrawItemEventArgs)
        ' Draw the custom color item.

        e.DrawBackground()

        ' We can only draw the item if the index is 0 or higher.
        If (e.Index = -1) Then
            Exit Sub
        End If
        Dim txtpen As Pen
        Dim txtBrush As Brush
        Dim Clr() As typColor = Colours
        Dim i As Integer = e.Index
        If Convert.ToBoolean(e.State And DrawItemState.Selected) Then
            txtpen = Pens.White
            txtBrush = Brushes.White
        Else
            txtpen = Pens.Black
            txtBrush = Brushes.Black
        End If

        Dim rectClr As New Rectangle(e.Bounds.X + 1, e.Bounds.Y + 1, 47, e.Bounds.Height - 3)
        e.Graphics.FillRectangle(New SolidBrush(Clr(i).colour), rectClr)
        e.Graphics.DrawRectangle(txtpen, rectClr)
        e.Graphics.DrawString(Clr(i).name, e.Font, txtBrush, New RectangleF(e.Bounds.X + 50, e.Bounds.Y, e.Bounds.Width - 50, e.Bounds.Height))
        e.DrawFocusRectangle()
    End Sub

    ''' <summary>
    ''' Line style list counterpart: draws a sample line, then the name. Thickness is in tenths of a
    ''' point and the pen width uses Thickness \ 10 (integer division), so 30 draws 3 pixels wide
    ''' and 15 draws 1. LineTypeID is cast to DashStyle.
    ''' </summary>
    Friend Sub DrawItemLineStyle(ByVal e As System.Windows.Forms.DrawItemEventArgs)
        ' Draw the custom line style item. 
        Dim txtBrush As Brush

        Dim linepen As New Pen(Color.Black)
        e.DrawBackground()

        ' We can only draw the item if the index is 0 or higher. 
        If (e.Index = -1) Then
            Exit Sub
        End If
        Dim Line() As typLineStyle = LineStyle
        Dim i As Integer = e.Index
        If Convert.ToBoolean(e.State And DrawItemState.Selected) Then
            txtBrush = Brushes.White
        Else
            txtBrush = Brushes.Black
        End If

        Dim rectClr As New Rectangle(e.Bounds.X + 1, e.Bounds.Y + 1, 47, e.Bounds.Height - 3)
        Dim ly As Single = CType(e.Bounds.Y + e.Bounds.Height / 2, Single)

        linepen.Width = CType(Line(i).Thickness \ 10, Single)
        linepen.DashStyle = CType(Line(i).LineTypeID, Drawing2D.DashStyle)

        e.Graphics.DrawLine(linepen, e.Bounds.X + 1, ly, 47, ly)
        e.Graphics.DrawString(Line(i).name, e.Font, txtBrush, New RectangleF(e.Bounds.X + 50, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height))
        e.DrawFocusRectangle()

        linepen.Dispose()
    End Sub
#End Region


    ''' <summary>
    ''' Fills pnt with polygon corners around (0, 0) for a marker of the given radius. The outline
    ''' and filled bits are removed first, so only the shape bit decides. Square, diamond and
    ''' triangle get their corners directly; the triangle's apex is at -radius on Y, which is the
    ''' top on a screen where Y grows downward. A value that is none of the listed shapes, such as
    ''' circle, plus, x, font or two shapes at once, leaves pnt as it was.
    ''' </summary>
    Friend Sub MakeShape(ByVal radius As Single, ByVal ShapeID As eShape, ByRef pnt() As PointF)

        Dim i As Integer
        Dim shapeAmt As Integer
        Dim shapeDeg, shapeRad As Single
        Dim angle As Single
        Dim avgX, avgY As Single
        Dim ID As eShape = ShapeID

        If (ID And eShape.outline) = eShape.outline Then ID = CType(ID - eShape.outline, eShape)
        If (ID And eShape.filled) = eShape.filled Then ID = CType(ID - eShape.filled, eShape)


        Select Case ID
            Case eShape.square
                ReDim pnt(3)
                pnt(0).X = 0 - radius
                pnt(1).X = 0 + radius
                pnt(2).X = 0 + radius
                pnt(3).X = 0 - radius

                pnt(0).Y = 0 + radius
                pnt(1).Y = 0 + radius
                pnt(2).Y = 0 - radius
                pnt(3).Y = 0 - radius
            Case eShape.diamond
                ReDim pnt(3)
                pnt(0).X = 0
                pnt(1).X = 0 + radius
                pnt(2).X = 0
                pnt(3).X = 0 - radius

                pnt(0).Y = 0 + radius
                pnt(1).Y = 0
                pnt(2).Y = 0 - radius
                pnt(3).Y = 0
            Case eShape.triangle
                ReDim pnt(2)
                pnt(0).X = 0
                pnt(1).X = 0 + radius
                pnt(2).X = 0 - radius

                pnt(0).Y = 0 - radius
                pnt(1).Y = 0 + radius
                pnt(2).Y = 0 + radius


            Case eShape.star4, eShape.star5, eShape.star6, eShape.star8
                'pnt(0) is always the very center of the star.
                Select Case ID
                    Case eShape.star4
                        shapeAmt = 4
                        shapeDeg = 40.0!
                        shapeRad = 130.0!
                    Case eShape.star5
                        shapeAmt = 5
                        shapeDeg = 36.0!
                        shapeRad = 108
                    Case eShape.star6
                        shapeAmt = 6
                        shapeDeg = 60
                        shapeRad = 120
                    Case eShape.star8 ' start 10 degrees from top,odd star points are on shapedeg , even are on shaperad
                        shapeAmt = 8
                        shapeDeg = 95
                        shapeRad = 140
                End Select


                ' A star of n points is traced as 2n steps of length radius from the origin. The
                ' heading is measured from the +Y axis (sin gives X, cos gives Y). After an odd
                ' step it turns back by shapeDeg, and after an even step forward by shapeRad. Each
                ' pair of steps turns by shapeRad - shapeDeg, and that times n is 360 for every
                ' star (4 × 90, 5 × 72, 6 × 60, 8 × 45), so the outline closes.
                ReDim pnt(shapeAmt * 2 - 1)
                pnt(0).X = 0
                pnt(0).Y = 0
                angle = 90 - shapeDeg / 2
                For i = 1 To pnt.GetUpperBound(0)
                    pnt(i).X = pnt(i - 1).X + CType(Math.Sin(angle / 180 * Math.PI) * radius, Single)
                    pnt(i).Y = pnt(i - 1).Y + CType(Math.Cos(angle / 180 * Math.PI) * radius, Single)
                    If (i Mod 2) = 1 Then
                        angle = angle - shapeDeg
                    Else
                        angle = angle + shapeRad
                    End If
                Next


                ' The points are then shifted by their average, so the star sits around (0, 0)
                ' instead of starting there.
                avgX = 0
                avgY = 0
                For i = 0 To pnt.GetUpperBound(0)
                    avgX = avgX + pnt(i).X
                    avgY = avgY + pnt(i).Y
                Next
                avgX = avgX / pnt.Length
                avgY = avgY / pnt.Length
                For i = 0 To pnt.GetUpperBound(0)
                    pnt(i).X = pnt(i).X - avgX
                    pnt(i).Y = pnt(i).Y - avgY
                Next
        End Select

    End Sub

    ''' <summary>
    ''' Lets the user choose which values of the graph's default theme column are shown; without a
    ''' default theme column nothing happens. Series that are not themes are set aside and put first
    ''' again after the dialog. In a bar graph these are the clusters; otherwise they are the series
    ''' without a theme column.
    ''' </summary>
    Friend Sub SelectThemeRow(ByVal glbGraph As clsGraph)
        If glbGraph.defThemeColID = -1 Then Exit Sub
        Dim frm As New frmColumns
        frm.colGraph = glbGraph
        frm.SelMode = eSelMode.theme
        frm.chkSort.Checked = False
        frm.cmbGroup.Visible = False
        frm.lblGroup.Visible = False
        frm.chkSort.Visible = False

        frm.Text = "Add or Remove Themes"
        frm.lblSelected.Text = "Selected Themes: (" & glbGraph.defThemeColname & ")"
        frm.lblUnSelected.Text = "Themes: (" & glbGraph.defThemeColname & ")"

        Dim TmpClusters() As clsSerThm = {}

        Dim index As Integer
        If glbGraph.GraphType = eGraphType.BarSeries Then
            For i As Integer = 0 To glbGraph.SerThm.GetUpperBound(0)
                If glbGraph.SerThm(i).SeriesKind = eSeriesKind.Cluster Then
                    ReDim Preserve TmpClusters(TmpClusters.GetUpperBound(0) + 1)
                    TmpClusters(TmpClusters.GetUpperBound(0)) = glbGraph.SerThm(i)
                ElseIf glbGraph.SerThm(i).SeriesKind = eSeriesKind.Bar Then
                    frm.lstSelected.Items.Add(glbGraph.SerThm(i).ThemeString)
                End If
            Next
        Else
            For i As Integer = 0 To glbGraph.SerThm.GetUpperBound(0)
                If glbGraph.SerThm(i).ThemeColID = -1 Then
                    ReDim Preserve TmpClusters(TmpClusters.GetUpperBound(0) + 1)
                    TmpClusters(TmpClusters.GetUpperBound(0)) = glbGraph.SerThm(i)

                Else
                    frm.lstSelected.Items.Add(glbGraph.SerThm(i).ThemeString)
                End If
            Next
        End If

        Dim newSerThm() As clsSerThm
        Dim newUnSelected As Integer
        frm.showTheme()
        ' Each selected text reuses the existing series of the graph's theme kind that has that
        ' ThemeString, keeping its styling. Otherwise AddTheme makes a new series using the list
        ' position, which chooses its colour and shape, and the series then gets the text.
        If frm.ShowDialog() = DialogResult.OK Then
            ' The flag is cleared on Graph(glbGraphID), so glbGraph is expected to be that graph.
            Graph(glbGraphID).NewThemeWordsAdded = False
            ReDim newSerThm(frm.lstSelected.Items.Count - 1)
            For i = 0 To frm.lstSelected.Items.Count - 1
                index = -1
                For j = 0 To glbGraph.SerThm.GetUpperBound(0)
                    If glbGraph.SerThm(j).SeriesKind = If(glbGraph.GraphType = eGraphType.BarSeries, eSeriesKind.Bar, eSeriesKind.Series) AndAlso
                       glbGraph.SerThm(j).ThemeString = frm.lstSelected.Items.Item(i).ToString() Then
                        index = j
                        Exit For
                    End If
                Next
                If index >= 0 Then
                    newSerThm(i) = glbGraph.SerThm(index)
                Else
                    newSerThm(i) = New clsSerThm
                    AddTheme(newSerThm(i), glbGraph.GraphType, glbGraph.AppTypeID, glbGraph.defThemeColID, glbGraph.defYAxisColID, i)
                    newSerThm(i).ThemeString = frm.lstSelected.Items.Item(i).ToString()
                End If
            Next
            newUnSelected = -1

            ' Rebuilds SerThm as the kept series followed by the selected themes, so two kept
            ' series and three themes give entries 0 to 4. SetYAxis then places the new themes,
            ' whose YAxisID is -1.
            ReDim Preserve glbGraph.SerThm(TmpClusters.GetUpperBound(0) + frm.lstSelected.Items.Count)
            For i = 0 To TmpClusters.GetUpperBound(0)
                newUnSelected += 1
                glbGraph.SerThm(newUnSelected) = TmpClusters(i)
            Next
            For i = 0 To frm.lstSelected.Items.Count - 1
                newUnSelected += 1
                glbGraph.SerThm(newUnSelected) = newSerThm(i)
            Next

            SetYAxis(glbGraph)
        End If
        ' Runs even when the dialog is cancelled, dropping any Y axes marked free.
        RemoveUnusedYAxis(glbGraph)
        frm.Dispose()
    End Sub
    ''' <summary>
    ''' Lets the user choose the Y columns shown as plain series. The list is filled with the typCol
    ''' of each Series-kind series, so YColID must be a valid column index; other series are set
    ''' aside. On OK, each chosen column reuses the series with that column, matched against the
    ''' column's id field, or gets a new one from AddTheme with no theme.
    ''' </summary>
    Friend Sub SelectSeries(ByVal glbGraph As clsGraph)
        Dim frm As New frmColumns
        frm.SelMode = eSelMode.column
        frm.colGraph = glbGraph
        Dim TmpClusters() As clsSerThm = {}
        Dim i As Integer
        Dim curSerThm As clsSerThm
        For i = 0 To glbGraph.SerThm.GetUpperBound(0)
            curSerThm = glbGraph.SerThm(i)
            If curSerThm.SeriesKind = eSeriesKind.Series Then
                frm.lstSelected.Items.Add(AppInfo(glbGraph.AppTypeID).Col(curSerThm.YColID))
            Else
                ReDim Preserve TmpClusters(TmpClusters.GetUpperBound(0) + 1)
                TmpClusters(TmpClusters.GetUpperBound(0)) = glbGraph.SerThm(i)
            End If
        Next
        frm.cmbGroup.DataSource = AppInfo(glbGraph.AppTypeID).ColGroup
        If frm.ShowDialog() = DialogResult.OK Then


            Dim newSerThm() As clsSerThm
            ReDim newSerThm(frm.lstSelected.Items.Count - 1)
            For i = 0 To frm.lstSelected.Items.Count - 1
                Dim index As Integer = -1
                Dim curCol As typCol = CType(frm.lstSelected.Items.Item(i), typCol)

                For j As Integer = 0 To glbGraph.SerThm.GetUpperBound(0)
                    If glbGraph.SerThm(j).SeriesKind = eSeriesKind.Series AndAlso
                        glbGraph.SerThm(j).YColID = curCol.id Then
                        index = j
                        Exit For
                    End If
                Next
                If index >= 0 Then
                    newSerThm(i) = glbGraph.SerThm(index)
                Else
                    newSerThm(i) = New clsSerThm
                    AddTheme(newSerThm(i), glbGraph.GraphType, glbGraph.AppTypeID, -1, curCol.id, i)
                End If
            Next

            Dim newUnSelected As Integer = -1
            ' The chosen series come first and are placed on axes by SetYAxis before the set-aside
            ' series are appended after them.
            ReDim glbGraph.SerThm(frm.lstSelected.Items.Count - 1)
            For i = 0 To frm.lstSelected.Items.Count - 1
                newUnSelected += 1
                glbGraph.SerThm(newUnSelected) = newSerThm(i)
            Next
            SetYAxis(glbGraph)

            'Add Clusters to SerThm
            ReDim Preserve glbGraph.SerThm(glbGraph.SerThm.GetUpperBound(0) + TmpClusters.GetUpperBound(0) + 1)
            For i = 0 To TmpClusters.GetUpperBound(0)
                newUnSelected += 1
                glbGraph.SerThm(newUnSelected) = TmpClusters(i)
            Next

            ' Once the graph has any series, PromptForFields is turned off.
            If glbGraph.SerThm.GetUpperBound(0) > -1 Then

                glbGraph.PromptForFields = False
            End If
        End If
        RemoveUnusedYAxis(glbGraph)
        frm.Dispose()

    End Sub
    ''' <summary>
    ''' Removes Y axes whose calcUnits is "*", the mark for an axis without series, and renumbers
    ''' the rest. oldYAxis maps each old axis index to its new one: -1 for removed axes and 0 for
    ''' the X axis, which is never removed.
    ''' </summary>
    Friend Sub RemoveUnusedYAxis(ByVal glbGraph As clsGraph)
        Dim oldYAxis() As Integer
        Dim i As Integer
        Dim removedCount As Integer = 0
        ReDim oldYAxis(glbGraph.Axes.GetUpperBound(0))

        For i = 1 To glbGraph.Axes.GetUpperBound(0)
            If glbGraph.Axes(i).calcUnits = "*" Then
                oldYAxis(i) = -1
                removedCount += 1
            Else
                oldYAxis(i) = i - removedCount
                If removedCount > 0 Then
                    glbGraph.Axes(i - removedCount) = glbGraph.Axes(i)
                    ' A moved axis's own field names move with it, so "[Y3" becomes "[Y2".
                    glbGraph.Axes(i - removedCount).TitleText = glbGraph.Axes(i - removedCount).TitleText.Replace("[Y" & i.ToString, "[Y" & (i - removedCount).ToString)
                End If
            End If
        Next
        If removedCount > 0 Then
            ReDim Preserve glbGraph.Axes(glbGraph.Axes.GetUpperBound(0) - removedCount)
        End If

        ' Example: axes X, Y1, Y2 (free) and Y3 give oldYAxis 0, 1, -1, 2. A series with YAxisID 2
        ' (on Y3) becomes oldYAxis(3) - 1 = 1, and an unplaced series with -1 stays -1 through
        ' oldYAxis(0) = 0.
        For i = 0 To glbGraph.SerThm.GetUpperBound(0)
            glbGraph.SerThm(i).YAxisID = oldYAxis(glbGraph.SerThm(i).YAxisID + 1) - 1 ' -1 (none), 0 (axis 1), 1(axis2), 2 (axis3)...
        Next


    End Sub
    ''' <summary>
    ''' Reads a text file line by line into cTextFile.DataRows for import and records its path and
    ''' name. The file is opened with FileShare.ReadWrite, so a file still open in another program
    ''' can be read. Only the SkipIfOpen path returns False, clearing the rows when the file cannot
    ''' be opened.
    ''' </summary>
    Friend Function LoadTxtFile(filename As String, SkipIfOpen As Boolean) As Boolean
        Dim path As String
        Dim file As String

        Dim index As Integer = filename.LastIndexOfAny({"\"c, "/"c})
        file = filename.Substring(index + 1)
        path = filename.Substring(0, index + 1)
        Dim End1 As DateTime = Now.AddSeconds(1)
        If System.IO.File.Exists(filename) Then
            Do
                Try
                    'Open the file for import.
                    Dim stream As System.IO.FileStream = New System.IO.FileStream(filename, System.IO.FileMode.Open, System.IO.FileAccess.Read, IO.FileShare.ReadWrite)
                    Dim reader As System.IO.StreamReader = New System.IO.StreamReader(stream)

                    cTextFile.Path = path
                    cTextFile.File = file
                    cTextFile.FromClipboard = False
                    ReDim cTextFile.DataRows(-1)

                    Dim rowcount As Integer = -1
                    Do While reader.EndOfStream = False
                        rowcount += 1
                        ' Rows grow 500 at a time and are trimmed afterwards to the number of
                        ' lines read.
                        Do While rowcount > cTextFile.DataRows.GetUpperBound(0)
                            ReDim Preserve cTextFile.DataRows(cTextFile.DataRows.GetUpperBound(0) + 500)
                        Loop
                        cTextFile.DataRows(rowcount) = reader.ReadLine()

                        ' A line that is only Ctrl+Z (character 26) is an end-of-file marker: it
                        ' and everything after it are dropped.
                        If cTextFile.DataRows(rowcount) = Chr(&H1A) Then
                            rowcount -= 1 'remove the file EOF character fom the data rows array
                            Exit Do
                        End If
                    Loop

                    ReDim Preserve cTextFile.DataRows(rowcount)
                    reader.Close()
                    stream.Close()
                    reader.Dispose()
                    stream.Dispose()
                    SaveImportPath(path)
                    Exit Do
                Catch ex As IO.IOException
                    If SkipIfOpen Then
                        ReDim cTextFile.DataRows(-1)
                        Return False
                    End If

                    ' Without SkipIfOpen, an IOException is retried silently, letting the UI run,
                    ' for about one second from the start. After that, each failure asks the user
                    ' to retry or cancel.
                    If Now > End1 Then
                        If MessageBox.Show("ImportData: " & ex.Message & nl & nl & "If your file is open in Excel then close it and press 'Retry'.", "Import Data Error", MessageBoxButtons.RetryCancel, MessageBoxIcon.Error) = Windows.Forms.DialogResult.Retry Then
                            Continue Do
                        Else
                            Exit Do
                        End If
                    Else
                        Application.DoEvents()
                        Continue Do
                    End If
                End Try
            Loop
        End If

        Return True

    End Function

    Friend Function GetAppType(ByVal cT As clsTextTemplate) As Integer
        ' -1 is returned for no template. An AppType already built from this template name and
        ' holding its column names is reused; other columns get an AppType of their own, numbered
        ' when the name is taken, since graphs find their AppType by name.
        GetAppType = -1
        Dim i As Integer
        If cT Is Nothing Then
            Exit Function
        End If
        For i = 0 To AppInfo.GetUpperBound(0)
            ' An entry matches when its name is the template name, or that name followed by " (",
            ' and its column names equal the template's in the same order.
            If (AppInfo(i).AppType = cT.TemplateName OrElse AppInfo(i).AppType.StartsWith(cT.TemplateName & " (")) AndAlso
                AppInfo(i).Col.Select(Function(c) c.name).SequenceEqual(cT.cColumns.Select(Function(c) c.Name)) Then
                Return i
            End If
        Next
        If GetAppType = -1 Then
            'need to copy information to the glbAppInfo.

            GetAppType = AppInfo.GetUpperBound(0) + 1

            ReDim Preserve AppInfo(GetAppType)
            AppInfo(GetAppType) = New typAppInfo
            With AppInfo(GetAppType)
                Dim j As Integer
                .AppType = cT.TemplateName
                ' The new entry already holds the plain name, so LookupAppTypeID finds an older
                ' entry first if one has that name, and the name then gets the new index as a
                ' suffix. For example, a template "Trees" whose columns differ from an existing
                ' "Trees" at index 2, added at index 5, becomes "Trees (5)". With no older entry,
                ' the lookup finds this one and no suffix is added.
                If LookupAppTypeID(cT.TemplateName) < GetAppType Then .AppType &= " (" & GetAppType.ToString & ")"

                ReDim .Col(cT.cColumns.GetUpperBound(0))
                For j = 0 To .Col.GetUpperBound(0)
                    .Col(j).desc = cT.cColumns(j).Name
                    .Col(j).headerID = -1
                    .Col(j).id = j
                    .Col(j).name = cT.cColumns(j).Name
                    .Col(j).units = cT.cColumns(j).Units
                    .Col(j).width = cT.cColumns(j).numbChar
                    .Col(j).decPlaces = cT.cColumns(j).decimals

                Next
                ' One group named "All", covering every column in order.
                ReDim .ColGroup(0)
                .ColGroup(0).Range = "0-" & .Col.GetUpperBound(0).ToString
                .ColGroup(0).name = "All"
                .ColGroup(0).Sorted = True
                .ColGroup(0).useTIPSYCustomColumns = False
                ReDim .ColGroup(0).ColID(.Col.GetUpperBound(0))
                For j = 0 To .Col.GetUpperBound(0)
                    .ColGroup(0).ColID(j) = j
                Next
                ReDim .Lookup(.Col.GetUpperBound(0)) 'Lookup only using cols of the file imported.
                For j = 0 To .Lookup.GetUpperBound(0)
                    ReDim .Lookup(j).Words(-1)
                    ReDim .Lookup(j).Count(-1)
                Next
                .Units = eUnits.Metric

            End With

        End If


    End Function
    ''' <summary>
    ''' Converts the lines LoadTxtFile left in cTextFile into a data source, using the template's
    ''' columns as the AppType. An entry in the list with the same monitor, path and file name
    ''' (ignoring case) is reused; otherwise a new one is added. Its view settings are reset either
    ''' way.
    ''' </summary>
    Friend Function ImportFile(ByVal curMonitor As clsMonitor, ByVal lstDS As ListBox) As clsDataSource

        Dim AppTypeID As Integer = GetAppType(cTextFile.cTemplate)
        Dim curDataSource As clsDataSource = Nothing
        For i As Integer = 0 To lstDS.Items.Count - 1
            With CType(lstDS.Items(i), clsDataSource)
                If .cMonitor Is curMonitor Then
                    If String.Compare(.Filename, cTextFile.File, True) = 0 AndAlso
                       String.Compare(.Path, cTextFile.Path, True) = 0 Then
                        curDataSource = CType(lstDS.Items(i), clsDataSource)
                        Exit For
                    End If
                End If
            End With
        Next
        If curDataSource Is Nothing Then
            curDataSource = New clsDataSource
            lstDS.Items.Add(curDataSource)
        End If
        With curDataSource
            ReDim .RunInfo(-1)
            ReDim .ViewColumns(-1)
            .ViewTitle = ""
            .ViewColStr = ""
            .curGraphTemplateID = -1
            .GraphXAxisColID = -1
            .GraphThemeColID = -1

            .LastWriteTime = System.IO.File.GetLastWriteTime(cTextFile.Path & cTextFile.File)
            .Updated = True
            .Path = cTextFile.Path
            .Filename = cTextFile.File
            .cMonitor = curMonitor
            .AppTypeID = AppTypeID
            .AppType = AppInfo(.AppTypeID).AppType

            Dim startRow As Integer
            startRow = -1
            ' In TASS files, data starts on the line after the first one beginning "---". The
            ' header is taken from the top and ends at the first blank line after some text, or
            ' at the "---" line. With no "---" line, nothing is imported.
            If cTextFile.cTemplate.eDel = eDelim.TASS Then
                startRow = -1
                For i = 0 To cTextFile.DataRows.GetUpperBound(0)
                    If cTextFile.DataRows(i).StartsWith("---") Then
                        startRow = i + 1
                        Exit For
                    End If
                Next
                .Header = ""
                For i = 0 To startRow - 2
                    If cTextFile.DataRows(i) <> "" Then
                        .Header &= cTextFile.DataRows(i) & vbCrLf
                    ElseIf .Header <> "" Then 'empty line before -line.
                        Exit For
                    End If
                Next
            Else
                startRow = cTextFile.cTemplate.RowFirst
            End If
            If startRow <> -1 Then


                .ColAmt = cTextFile.cTemplate.cColumns.GetUpperBound(0)
                ReDim .ColImported(.ColAmt)
                ReDim .ColOrder(.ColAmt)
                ' ColOrder is the identity here: template column j is AppType column j.
                For i = 0 To .ColImported.GetUpperBound(0)
                    .ColImported(i) = 0
                    .ColOrder(i) = i
                Next

                ' RowAmt first holds the number of rows after startRow minus one, which sizes
                ' Data. It is then reset and counts the rows actually stored, and Data is trimmed
                ' to that count after the loop.
                .RowAmt = cTextFile.DataRows.GetUpperBound(0) - startRow ' set temporarily as the data row count and readjusted just below.

                If .RowAmt > -1 Then
                    ReDim .Data(.ColAmt, .RowAmt)

                    Dim lenstr As Integer

                    Dim numb As Integer
                    Dim first As Integer
                    Dim cells() As String = Nothing
                    .RowAmt = -1
                    For i = startRow To cTextFile.DataRows.GetUpperBound(0)
                        ' A header row inside the data is not imported as a row.
                        If i = cTextFile.cTemplate.RowHeader Then Continue For
                        .RowAmt += 1
                        lenstr = cTextFile.DataRows(i).Length
                        ' Delimited rows are split as Find Columns splits the header row, and a
                        ' column takes the field at its 0-based ColumnNumber.
                        If cTextFile.cTemplate.eDel < eDelim.Fixed Then cells = frmImport.SplitCSV(cTextFile.DataRows(i), If(cTextFile.cTemplate.eDel = eDelim.Other, cTextFile.cTemplate.OtherDelim, cDelim(cTextFile.cTemplate.eDel)))
                        ' Columns with Process turned off get no value and stay at 0.
                        For j = 0 To .ColImported.GetUpperBound(0)
                            If Not cTextFile.cTemplate.cColumns(j).Process Then Continue For
                            first = cTextFile.cTemplate.cColumns(j).firstChar
                            numb = cTextFile.cTemplate.cColumns(j).numbChar
                            Dim cell As String = Nothing
                            ' A delimited row takes the field at ColumnNumber, and
                            ' ElementAtOrDefault gives Nothing when the row has fewer fields. A
                            ' fixed-width row takes numbChar characters from firstChar, or the
                            ' rest of the line when it is shorter, or nothing when the line ends
                            ' before firstChar. A cell with no text is not stored and stays at 0.
                            If cells IsNot Nothing Then
                                cell = cells.ElementAtOrDefault(cTextFile.cTemplate.cColumns(j).ColumnNumber)
                            ElseIf first + numb <= lenstr Then
                                cell = cTextFile.DataRows(i).Substring(first, cTextFile.cTemplate.cColumns(j).numbChar)
                            ElseIf first + 1 <= lenstr Then
                                cell = cTextFile.DataRows(i).Substring(first)
                            End If
                            ' Numeric text is multiplied by the column's dScaler before it is
                            ' stored, so "12.5" with a scaler of 1000 is stored as 12500.
                            If cell IsNot Nothing AndAlso IsNumeric(cell) Then cell = (Convert.ToDouble(cell) * cTextFile.cTemplate.cColumns(j).dScaler).ToString
                            If cell IsNot Nothing Then AddValue(curDataSource, j, cell)
                        Next
                    Next
                    ReDim Preserve .Data(.ColAmt, .RowAmt)
                End If
            End If
        End With
        Return curDataSource
    End Function
    ''' <summary>
    ''' Remembers the folder of the last imported file, both in pathImport and in the registry value
    ''' ImportPath.
    ''' </summary>
    Friend Sub SaveImportPath(path As String)
        pathImport = path
        rgkPlotsy.SetValue("ImportPath", pathImport)

    End Sub

#Region " DrawLayouts and Graphs "
    ''' <summary>
    ''' Sizes the panes in frmPLOTSY.picMain for the current display mode. The page, or only the
    ''' graph area when CL.GraphOnly is set, is fitted into the space left after 5-pixel margins,
    ''' halved in width and/or height for split modes. CL.scale is the larger of the two ratios, so
    ''' both sides fit and the aspect ratio is kept. For example, a page of 11000 by 8500 in 990 by
    ''' 590 pixels gives ratios 11.1 and 14.4, so the scale is 14.4 and the pane about 763 by 590.
    ''' </summary>
    Friend Sub SetupScreen()
        ' what size screen can we use?
        Const margin As Integer = 5
        Dim wd As Integer
        Dim ht As Integer
        wd = frmPLOTSY.picMain.Width
        ht = frmPLOTSY.picMain.Height
        Dim availWD As Single
        Dim availHT As Single
        availWD = wd - margin - margin
        availHT = ht - margin - margin

        Select Case curDisplayMode
            Case eDisplayMode.Full, eDisplayMode.Overlay, eDisplayMode.xUpDown

            Case eDisplayMode.Horizontal
                availHT = (availHT - margin) / 2
            Case eDisplayMode.Vertical
                availWD = (availWD - margin) / 2
            Case eDisplayMode.Four
                availWD = (availWD - margin) / 2
                availHT = (availHT - margin) / 2
        End Select

        pc(0).Visible = True
        pc(1).Visible = True
        pc(2).Visible = True
        pc(3).Visible = True
        ' Pane 1 is shown only in the two- and four-pane modes, and panes 2 and 3 only in Four.
        If curDisplayMode <> eDisplayMode.Horizontal And
            curDisplayMode <> eDisplayMode.Vertical And
            curDisplayMode <> eDisplayMode.Four Then pc(1).Visible = False
        If curDisplayMode <> eDisplayMode.Four Then
            pc(2).Visible = False
            pc(3).Visible = False
        End If
        If CL.GraphOnly Then
            If CL.grp.wd / availWD > CL.grp.ht / availHT Then
                CL.scale = (CL.grp.wd / availWD)
            Else
                CL.scale = (CL.grp.ht / availHT)
            End If
            pc(0).Width = CType(CL.grp.wd / CL.scale, Integer)
            pc(0).Height = CType(CL.grp.ht / CL.scale, Integer)
            CL.grp.x = 0
            CL.grp.y = 0
        Else
            If CL.paperWd / availWD > CL.paperHT / availHT Then
                CL.scale = CL.paperWd / availWD
            Else
                CL.scale = CL.paperHT / availHT
            End If
            pc(0).Width = CType(CL.paperWd / CL.scale, Integer)
            pc(0).Height = CType(CL.paperHT / CL.scale, Integer)
        End If
        CL.txtscl = 10
        ' Panes are centred: in Horizontal the pair, with one margin between them, is centred
        ' vertically; in Vertical it is centred horizontally; and in Four both ways.
        If curDisplayMode = eDisplayMode.Horizontal Then
            pc(0).Left = (wd - pc(0).Width) \ 2
            pc(0).Top = (ht - pc(0).Height - pc(0).Height - margin) \ 2

            pc(1).Left = pc(0).Left
            pc(1).Top = (ht + margin) \ 2
            pc(1).Width = pc(0).Width
            pc(1).Height = pc(0).Height
        ElseIf curDisplayMode = eDisplayMode.Vertical Then

            pc(0).Left = (wd - pc(0).Width - pc(0).Width - margin) \ 2
            pc(0).Top = (ht - pc(0).Height) \ 2

            pc(1).Left = (wd + margin) \ 2
            pc(1).Top = pc(0).Top
            pc(1).Width = pc(0).Width
            pc(1).Height = pc(0).Height
        ElseIf curDisplayMode = eDisplayMode.Four Then
            'HT / 2 - (Pc0.height *2 + margin)/2
            pc(0).Left = (wd - pc(0).Width - pc(0).Width - margin) \ 2
            pc(0).Top = (ht - pc(0).Height - pc(0).Height - margin) \ 2
            pc(1).Left = (wd + margin) \ 2
            pc(1).Top = pc(0).Top
            pc(1).Width = pc(0).Width
            pc(1).Height = pc(0).Height
            pc(2).Left = pc(0).Left
            pc(2).Top = (ht + margin) \ 2
            pc(2).Width = pc(0).Width
            pc(2).Height = pc(0).Height
            pc(3).Left = pc(1).Left
            pc(3).Top = pc(2).Top
            pc(3).Width = pc(0).Width
            pc(3).Height = pc(0).Height
        Else
            pc(0).Left = (wd - pc(0).Width) \ 2
            pc(0).Top = (ht - pc(0).Height) \ 2
        End If

        ' Each visible pane gets a bitmap of its size, replaced when the size has changed, and a
        ' Graphics for it.
        Dim i As Integer
        For i = 0 To 3
            With pc(i)
                If .Visible Then
                    If .bt Is Nothing Then
                        .bt = New Bitmap(.Width, .Height)

                    End If
                    If .bt.Width <> .Width Or .bt.Height <> .Height Then
                        .bt.Dispose()
                        .bt = New Bitmap(.Width, .Height)
                    End If

                    .gr = Graphics.FromImage(.bt)
                End If
            End With
        Next i
    End Sub

    ''' <summary>
    ''' Computes the graph's areas in CL from CL.grp, the graph area set beforehand, for the given
    ''' output. Nothing is done without a layout, a graph or an AppType. The title strip takes the
    ''' top of grp and the X axis strip the bottom, the Y1 and Y2 strips take the sides, and drw
    ''' gets the rest. With CL.OutsideGraph set, the strips lie outside grp instead.
    ''' </summary>
    Friend Sub CalcGraphLayout(ByVal LayoutID As Integer, ByVal curGraphID As Integer, ByVal GraphOnly As Boolean, Optional ByVal mode As eMode = eMode.screen)
        'apply function to selected layout or default layout if user has not yet created layouts
        If LayoutID = -1 Then Exit Sub

        If curGraphID = -1 Then Exit Sub

        With Graph(curGraphID)
            If .AppTypeID = -1 Then Exit Sub

            CL.GraphOnly = GraphOnly
            Select Case mode
                Case eMode.screen
                    ' SetupScreen reads CL.GraphOnly, which is why it is set first.
                    SetupScreen()
                Case eMode.printer
                    CL.scale = 1
                    CL.txtscl = 1
                Case eMode.emf
                    CL.scale = 10
                    CL.txtscl = 10
            End Select
            CL.title = CL.grp
            CL.title.ht = .TitleSize
            If CL.OutsideGraph Then CL.title.y = CL.title.y - CL.title.ht

            CL.ax.ht = .Axes(0).AxisSize
            If CL.OutsideGraph Then
                CL.ax.y = CL.grp.y + CL.grp.ht
            Else
                CL.ax.y = CL.grp.y + CL.grp.ht - CL.ax.ht
            End If

            If CL.OutsideGraph Then
                CL.ay1.y = CL.grp.y
            Else
                CL.ay1.y = CL.grp.y + CL.title.ht
            End If
            ' A Y axis strip is 500 wide when the graph has no such axis.
            CL.ay1.wd = 500
            If .Axes.GetUpperBound(0) >= 1 Then CL.ay1.wd = .Axes(1).AxisSize
            If CL.OutsideGraph Then
                CL.ay1.ht = CL.grp.ht
                CL.ay1.x = CL.grp.x - CL.ay1.wd
            Else
                CL.ay1.ht = CL.grp.ht - CL.title.ht - CL.ax.ht
                CL.ay1.x = CL.grp.x
            End If

            CL.ay2.wd = 500
            If .Axes.GetUpperBound(0) >= 2 Then CL.ay2.wd = .Axes(2).AxisSize

            If CL.OutsideGraph Then
                CL.ay2.y = CL.grp.y
                CL.ay2.ht = CL.ay1.ht
                CL.ay2.x = CL.grp.x + CL.grp.wd
                CL.ax.x = CL.grp.x
                CL.ax.wd = CL.grp.wd
            Else
                CL.ay2.y = CL.grp.y + CL.title.ht
                CL.ay2.ht = CL.ay1.ht
                CL.ay2.x = CL.grp.x + CL.grp.wd - CL.ay2.wd
                CL.ax.x = CL.grp.x + CL.ay1.wd
                CL.ax.wd = CL.grp.wd - CL.ay1.wd - CL.ay2.wd
            End If
            ' Example for the inside case: grp at (0, 0), sized 8000 by 6000, with title, X axis,
            ' Y1 and Y2 sizes of 500 each, gives a Y1 strip from y 500 with height 5000 and an X
            ' strip from x 500 with width 7000 at y 5500. drw is then at (500, 500), sized 7000 by
            ' 5000.
            CL.drw.x = CL.ax.x
            CL.drw.y = CL.ay1.y
            CL.drw.wd = CL.ax.wd
            CL.drw.ht = CL.ay1.ht

        End With


    End Sub
#End Region

#Region " Export ASCII "

    ''' <summary>
    ''' Makes text usable as a file name. Each character in badChars is replaced by the entry at the
    ''' same index in newChars, so the two arrays must stay the same length. Then the ends are
    ''' trimmed and double spaces collapsed, so "Vol m³/ha: age?" becomes "Vol m3-ha- age-". CR LF
    ''' is replaced before single CR and LF, so a line break gives one space.
    ''' </summary>
    Friend Function FixFilename(ByVal filename As String) As String
        Dim i As Integer
        Dim badChars() As String = {"\", "/", ":", "*", "?", """", "<", ">", "|", "²", "³", tab, nl, vbCr, vbLf}
        Dim newChars() As String = {"-", "-", "-", "-", "-", "", "", "", "-", "2", "3", " ", " ", " ", " "}

        Dim tmp As String = filename
        For i = 0 To badChars.GetUpperBound(0)
            tmp = tmp.Replace(badChars(i), newChars(i))
        Next
        tmp = Trim(tmp)
        Do While tmp.Contains("  ")
            tmp = tmp.Replace("  ", " ")
        Loop

        Return tmp
    End Function
    ''' <summary>
    ''' Exports one data source as delimited text after the export options dialog, then shows a save
    ''' dialog suggesting its name in pathUser. As chosen in the dialog, the file holds the header,
    ''' the run lines, a column heading row of "name (units)", and the data rows. Only columns that
    ''' received values (ColImported above 0) are written; BADVAL cells become "--" and lookup cells
    ''' become their word.
    ''' </summary>
    Friend Sub ExportASCII(ByVal curDataSource As clsDataSource)
        Dim i As Integer
        Dim j As Integer

        Dim filt As String = ""
        Dim del As String = ""
        Dim frm As New frmExport
        If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
            If frm.optDelTab.Checked Then
                del = tab
                filt = "Tab delimited text (TXT)|*.txt"
            ElseIf frm.optDelComma.Checked Then
                del = ","
                filt = "Comma Seperated Values (CSV)|*.csv"
            ElseIf frm.optDelSpace.Checked Then
                del = " "
                filt = "Text File (TXT)|*.txt"
            ElseIf frm.optDelOther.Checked Then
                del = frm.txtDelOther.Text
                filt = "Text File (TXT)|*.txt" 'Get user input for delimiter to export as
            End If

            Dim dlg As New SaveFileDialog
            Dim exportText As String = ""
            dlg.Filter = filt
            dlg.FilterIndex = 1
            dlg.FileName = pathUser & FixFilename(curDataSource.ToString)
            dlg.Title = "Export Data Source Data"
            If dlg.ShowDialog() = DialogResult.OK Then
                If frm.chkHeader.Checked Then exportText &= (curDataSource.Header & nl)

                If frm.chkRunInfo.Checked Then
                    For i = 0 To curDataSource.RunInfo.GetUpperBound(0)
                        exportText &= (curDataSource.RunInfo(i) & nl)
                    Next
                    exportText &= nl
                End If

                If frm.chkColumnHeaders.Checked Then

                    Dim cnt As Integer = -1
                    For i = 0 To curDataSource.Data.GetUpperBound(0)
                        If curDataSource.ColImported(i) <> 0 Then
                            cnt += 1
                            If cnt <> 0 Then exportText &= del
                            exportText &= (AppInfo(curDataSource.AppTypeID).Col(i).name)
                            If AppInfo(curDataSource.AppTypeID).Col(i).units <> "" Then exportText &= (" (" & AppInfo(curDataSource.AppTypeID).Col(i).units & ")")
                        End If
                    Next

                    exportText &= nl
                End If

                For i = 0 To curDataSource.Data.GetUpperBound(1)
                    Dim cnt As Integer = -1
                    For j = 0 To curDataSource.Data.GetUpperBound(0)
                        If curDataSource.ColImported(j) > 0 Then
                            cnt += 1
                            If cnt <> 0 Then exportText &= del
                            If curDataSource.Data(j, i) = BADVAL Then
                                exportText &= ("--")
                            ElseIf AppInfo(curDataSource.AppTypeID).Lookup(j).FieldType = eFieldType.lookup Then
                                exportText &= AppInfo(curDataSource.AppTypeID).Lookup(j).Words(CType(curDataSource.Data(j, i), Integer))
                            Else
                                exportText &= curDataSource.Data(j, i).ToString
                            End If
                        End If
                    Next
                    exportText &= nl
                Next

                System.IO.File.WriteAllText(dlg.FileName, exportText)
            End If
        End If

        frm.Dispose()


    End Sub

#End Region

    Friend Sub CopyGraphTemplate(ByRef Source As clsGraph, ByRef Dest As clsGraph)
        Dest.AppType = Source.AppType
    End Sub
    ''' <summary>
    ''' Loads every .grt file in AutoLoad\&lt;AppType&gt;\ under pathProg, pathUser and pathTemp, in
    ''' that order, and returns how many files it tried. A template found in more than one folder is
    ''' loaded once from each.
    ''' </summary>
    Friend Function AutoLoadGraphTemplates(AppType As String) As Integer
        AutoLoadGraphTemplates = 0
        Dim folders() As String = {pathProg & "AutoLoad\" & AppType & "\",
                                   pathUser & "AutoLoad\" & AppType & "\",
                                   pathTemp & "AutoLoad\" & AppType & "\"}
        For i As Integer = 0 To folders.GetUpperBound(0)
            If System.IO.Directory.Exists(folders(i)) Then
                For Each s As String In System.IO.Directory.GetFiles(folders(i), "*.grt")
                    LoadGraphTemplate(s)
                    AutoLoadGraphTemplates += 1
                Next
            End If
        Next
    End Function
#Region " Classes "
    ''' <summary>
    ''' One loaded or imported data file. Data(col, row) holds every cell as a Double: lookup cells
    ''' hold a word index and empty cells hold BADVAL. ColAmt and RowAmt are the upper bounds of
    ''' Data, not counts.
    ''' </summary>
    Friend Class clsDataSource
        Friend curGraphTemplateID As Integer
        Friend Name As String = ""
        Friend Header As String = "" 'store headers read from data source file

        Friend AppType As String = ""
        Friend AppTypeID As Integer
        Friend GraphMetric As Boolean
        Friend GraphXAxisColID As Integer
        Friend GraphThemeColID As Integer
        Friend ViewTitle As String = ""
        Friend ViewName As String = ""
        Friend ViewColStr As String = ""
        Friend ViewColumns() As Integer = {}
        Friend Filename As String = ""
        Friend Path As String = ""
        Friend Table As Integer = 0
        Friend LastWriteTime As Date = #1/1/1900#
        Friend Updated As Boolean = True ' Updated/imported from excel;
        Friend cMonitor As clsMonitor = Nothing
        Friend RunInfo() As String = {}

        Friend ColAmt As Integer
        Friend RowAmt As Integer
        ''' <summary>
        ''' ColOrder maps each file column to an AppType column, with -1 for a skipped one.
        ''' ColImported counts the values stored per AppType column, and ExportASCII writes only
        ''' columns with a count.
        ''' </summary>
        Friend ColOrder() As Integer = {}
        Friend ColImported() As Integer = {}
        Friend Data(,) As Double = New Double(-1, -1) {}
        ''' <summary>
        ''' Display name: Name, else ViewTitle, else the file name without a leading "AppType-". For
        ''' example, AppType "TY" and file "TY-run1.dat" give "run1.dat".
        ''' </summary>
        Public Overrides Function ToString() As String
            If Name = "" Then
                If ViewTitle = "" Then
                    If Filename.StartsWith(AppType & "-") Then
                        Return Filename.Substring(AppType.Length + 1)
                    End If
                    Return Filename
                End If
                Return ViewTitle
            End If
            Return Name
        End Function
    End Class
    ''' <summary>
    ''' One series or theme of a graph. The name fields are what .grt files store, and the ID fields
    ''' are indexes that LookupGraphIDs rebuilds from them. YAxisID -1 means not yet placed, and k
    ''' means Axes(k + 1).
    ''' </summary>
    Friend Class clsSerThm
        Friend NameWithFields As String 'Saving Column Name as Year1 then replacing Year with a Range of Years is a new proposed method to deal with driving themes
        Friend Units As String
        Friend SeriesKind As eSeriesKind
        Friend YColID As Integer
        Friend YColName As String
        Friend ThemeColID As Integer
        Friend ThemeColName As String
        Friend ThemeString As String
        Friend SeriesType As eSeriesType
        Friend LineType As String
        Friend LineTypeID As Integer
        Friend Color As String
        Friend ColorID As Integer
        Friend ShapeType As eShape
        Friend ShapeSize As Integer
        Friend ShapeFillColor As String
        Friend ShapeFillColorID As Integer
        Friend ShapeOutColor As String
        Friend ShapeOutColorID As Integer
        Friend YAxisID As Integer
        Public Overrides Function ToString() As String
            Return NameWithFields
        End Function
        ''' <summary>
        ''' Every field is a string, number or enum, so the member-wise copy is a full, independent
        ''' copy.
        ''' </summary>
        Public Function Clone() As clsSerThm
            Return CType(Me.MemberwiseClone(), clsSerThm)
        End Function
    End Class

    ''' <summary>
    ''' One axis: index 0 is X and index n is Yn. calcUnits holds markers as well as units: "*" for
    ''' a Y axis without series, "*k*" for mixed units, and "RECORDID" for an X axis without a
    ''' column.
    ''' </summary>
    Public Class clsAxis

        Friend AxisSize As Integer

        Friend eOverrideScale As eScaleMode = eScaleMode.normal
        Friend min As Single ' Use AxisMin
        Friend max As Single 'use AxisMax,Single
        Friend LockXAxis As Integer
        Friend inc As Single

        Friend calcName As String 'name of axis based upon the data columns
        Friend calcUnits As String 'units of axis based upon the data columns
        Friend calcMin As Double ' calc min
        Friend calcMax As Double 'calc max
        Friend calcInc As Double
        Friend calcFmt As String
        Friend calcScale As Double

        Friend TitleSize As Integer
        Friend TitleText As String 'title
        Friend TitleFont As String 'title font
        Friend TitleFontID As Integer
        Friend TitleColour As String 'title color
        Friend TitleColourID As Integer

        Friend ScaleFont As String
        Friend ScaleFontID As Integer
        Friend ScaleRotation As Integer
        Friend ScaleColour As String
        Friend ScaleColourID As Integer
        Friend ScaleFormat As String
        Friend ScaleDivisorDesc As String 'description of divisor that will show in the axis title
        Friend ScaleDivisorUser As Double 'divisor used to set a user defined scale such as 1000s.
        Friend ScaleDivisorCalc As Double 'divisor used by the program to set the axis Max and Min values for a user defined scale

        Friend TicColour As String
        Friend TicColourID As Integer
        Friend TicLineType As String
        Friend TicLineTypeID As Integer
        Friend TicSizeLeft As Integer
        Friend TicSizeRight As Integer
        Friend TicMinor As Integer
        Friend TicMinorColour As String
        Friend TicMinorColourID As Integer
        Friend TicMinorLineType As String
        Friend TicMinorLineTypeID As Integer
        Friend TicMinorSizeLeft As Integer
        Friend TicMinorSizeRight As Integer

        Friend GridOn As Integer
        Friend GridColour As String
        Friend GridColourID As Integer
        Friend GridLineType As String
        Friend GridLineTypeID As Integer

        Friend GridZeroColour As String
        Friend GridZeroColourID As Integer
        Friend GridZeroLineType As String
        Friend GridZeroLineTypeID As Integer
        ''' <summary>
        ''' As with clsSerThm, every field is a value or a string, so the member-wise copy stands
        ''' alone.
        ''' </summary>
        Public Function Clone() As clsAxis
            Return CType(Me.MemberwiseClone(), clsAxis)
        End Function
    End Class

    Public Class clsHeadFoot

        Friend Location As Integer
        Friend isFooter As Boolean
        Friend font As String
        Friend colour As String
        Friend text As String
    End Class

    ''' <summary>
    ''' A graph template: styles stored by name with derived IDs, plus its axes and its series.
    ''' </summary>
    Public Class clsGraph
        Friend PromptForFields As Boolean = False
        Friend Name As String
        Friend FileName As String
        Friend Path As String
        Friend SavedOn As Date
        Friend OrderUsed As Long
        Friend AppType As String
        Friend AppTypeID As Integer
        Friend ViewName As String
        Friend ViewColStr As String
        Friend GraphType As eGraphType
        Friend BackgroundColour As String
        Friend BackgroundColourID As Integer
        Friend FrameColour As String
        Friend FrameColourID As Integer
        Friend FrameLineType As String
        Friend FrameLineTypeID As Integer
        Friend TitleText As String
        Friend TitleFont As String
        Friend TitleFontID As Integer
        Friend TitleColour As String
        Friend TitleColourID As Integer
        Friend TitleSize As Integer
        Friend HeadFoot() As clsHeadFoot
        Friend LegendFont As String
        Friend LegendFontID As Integer
        Friend LegendColour As String
        Friend LegendColourID As Integer
        Friend LegendTitleFont As String
        Friend LegendTitleFontID As Integer
        Friend LegendTitleColour As String
        Friend LegendTitleColourID As Integer
        Friend XAxisColname As String
        Friend defYAxisColname As String
        Friend defThemeColname As String
        Friend XAxisColID As Integer
        Friend defYAxisColID As Integer
        Friend defThemeColID As Integer
        Friend NewThemeWordsAdded As Boolean
        Friend Axes() As clsAxis = {}
        Friend SerThm() As clsSerThm = {}


        ''' <summary>
        ''' An unnamed graph is shown by its first title line with [DataSource] removed and fields
        ''' filled in, the same text SaveAsGraphTemplate suggests as a file name before FixFilename.
        ''' </summary>
        Public Overrides Function ToString() As String
            If Name = "" Then
                Dim s() As String = TitleText.Split(vbCrLf)
                Dim newsug As String = s(0).Trim
                Return UpdateGraphFields(newsug.Replace("[DataSource]", "").Trim, Me)
            End If
            Return Name

        End Function
        ''' <summary>
        ''' The member-wise copy shares the arrays, so SerThm and Axes are replaced by new arrays of
        ''' cloned items, and changing the clone's series or axes leaves the original alone.
        ''' HeadFoot remains the same array in both.
        ''' </summary>
        Public Function Clone() As clsGraph
            Dim Cln As New clsGraph

            Cln = CType(Me.MemberwiseClone(), clsGraph)
            ReDim Cln.SerThm(SerThm.GetUpperBound(0))
            Dim i As Integer
            Dim j As Integer
            For i = 0 To SerThm.GetUpperBound(0)
                Cln.SerThm(i) = New clsSerThm
                Cln.SerThm(i) = SerThm(i).Clone
            Next
            ReDim Cln.Axes(Axes.GetUpperBound(0))
            For j = 0 To Axes.GetUpperBound(0)
                Cln.Axes(j) = New clsAxis
                Cln.Axes(j) = Axes(j).Clone
            Next
            Return Cln
        End Function
    End Class

#End Region

#Region " PLOTSY Specific Global Structures - Not Shared with web app or excel print code"

    ''' <summary>
    ''' Sizes here are in layout units; CL.scale, set by SetupScreen on screen, divides them into
    ''' pixels.
    ''' </summary>
    Public Structure typCalcLayout
        Dim paperWd As Single 'page width in points
        Dim paperHT As Single 'page HT in points
        Dim scale As Single '(points per point for screen) 
        Dim txtscl As Single ' used to show text defaults to 1 if < 20 point
        Dim GraphOnly As Boolean 'flag set prior to export or to print only the graph and legend regardless of layout
        Dim eLegend As eLegend
        Dim grp As typPos 'Group includes the total area for the graph and legend in points
        Dim lgd As typPos 'legend position and size. (needed for autolegend)
        Dim hdr As typPos
        Dim ftr As typPos
        Dim table As typPos
        Dim border() As typPos

        Dim OutsideGraph As Boolean
        Dim title As typPos
        Dim ax As typPos 'X axis area
        Dim ay1 As typPos 'Y1 axis area 
        Dim ay2 As typPos 'Y2 axis area
        Dim drw As typPos 'Drawing area in center of graph


    End Structure

    ''' <summary>
    ''' A rectangle: x and y are its top-left corner, and wd and ht are its size.
    ''' </summary>
    Public Structure typPos
        Dim x As Single
        Dim y As Single
        Dim wd As Single
        Dim ht As Single
        Dim ItemID As Integer 'ID for layout item byte value.
    End Structure
#End Region

End Module
