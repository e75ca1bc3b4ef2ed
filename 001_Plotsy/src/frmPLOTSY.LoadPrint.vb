' Renders one plot page onto any Graphics surface, prints or previews the runs one page at a time,
' loads files that are dropped or given on the command line, and sets up or cleans up the form's
' paths, registry keys, layouts and temp files. Loaded files become data sources and graph
' templates, and RefreshGraph selects a template. RefreshCurrentPage picks the runs to show, makes
' matching axes share one scale, then draws the title, axes, grid, frame, series, legend and
' borders. The print handlers attach pd_PrintPage, which advances the shared glbCurPage for each
' page and lays out the page in printer mode. Afterwards the handlers restore the screen layout.
' State is shared through form-level fields such as glbGraphID, curLayoutID, curDataSource, CL and
' the Graph array.
Option Compare Text
Option Explicit On
Option Infer On

Imports System
Imports System.IO
Imports System.Data
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices
Imports System.Threading
Imports Microsoft.Win32
Imports Microsoft.VisualBasic
Imports System.Windows.Forms

Partial Public Class frmPLOTSY
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only when gr is set, a graph and a layout are selected and at least one data
    ''' source exists; otherwise it falls through and returns the default False. The redraw flags
    ''' pick which parts are drawn. In single-run mode curRunID indexes curDataSource; in overlay
    ''' mode every qualifying run is drawn together.
    ''' </summary>
    Private Function RefreshCurrentPage(ByRef gr As Graphics, ByVal curRunID As Integer, Optional ByVal redraw As eRedraw = eRedraw.TitleAndGraph) As Boolean
        Dim i, j, l As Integer
        Dim DataSource() As clsDataSource
        Dim overlayLastID As Integer
        Dim curMSL As Single
        Dim curAxisUnits As String
        Dim curAxisScale As Double
        Dim p1, p2 As Pen
        Dim rca As RectangleF

        ' Set up graphics object
        If gr Is Nothing Then
        ElseIf glbGraphID = -1 OrElse curLayoutID = -1 Then
        ElseIf curDataSource.GetUpperBound(0) = -1 Then
        Else
            ' Anti-aliased shapes and ClearType text, applied to whatever surface is passed,
            ' whether a screen buffer or a printer page.
            gr.SmoothingMode = SmoothingMode.AntiAlias
            gr.TextRenderingHint = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
            gr.TextContrast = 4

            gr.ResetTransform()
            ' Layout positions are in object space, so dividing by CL.scale maps them onto the
            ' surface; with CL.scale = 2 a 100-unit box is drawn 50 units wide.
            gr.ScaleTransform(1 / CL.scale, 1 / CL.scale)
            RefreshCurrentPage = True

            ' Draw background colour
            If redraw = eRedraw.TitleAndGraph Then
                ' Only a full redraw clears the surface; partial redraws keep the pixels already
                ' there and repaint just their own regions below.
                gr.Clear(Colours(Graph(glbGraphID).BackgroundColourID).colour)
            End If

            ' Assign the mono layout positions (in object space) 
            For j = 0 To Graph.GetUpperBound(0)
                ' Units are computed for every template, not only the ones in use, so the overlay
                ' test below can read Axes(0).calcUnits of any run's template.
                CalcUnits(Graph(j))
            Next j

            ' Set up data display
            If curDisplayMode = eDisplayMode.Overlay Then
                ' Overlay keeps only runs whose template X-axis units equal those of the first
                ' run with a template. Runs without a template after SetDataSourceCurGraphTemplate
                ' are dropped.
                ReDim DataSource(curDataSource.GetUpperBound(0))

                ' Index of the last kept run; -1 means none has been kept yet.
                overlayLastID = -1
                For i = 0 To curDataSource.GetUpperBound(0)
                    ' if graph type not set, then set based on graph type and 
                    If curDataSource(i).curGraphTemplateID = -1 Then
                        ' A run without a template is given one here; if it still has none it is
                        ' skipped below.
                        SetDataSourceCurGraphTemplate(curDataSource(i))
                    End If
                    If curDataSource(i).curGraphTemplateID <> -1 Then
                        ' Runs are compared with DataSource(0), the first one kept; OrElse keeps
                        ' that empty slot from being read before anything is stored. Example: runs
                        ' with X units s, mm, s keep the first and third.
                        If overlayLastID = -1 OrElse Graph(curDataSource(i).curGraphTemplateID).Axes(0).calcUnits = Graph(DataSource(0).curGraphTemplateID).Axes(0).calcUnits Then
                            overlayLastID = overlayLastID + 1
                            DataSource(overlayLastID) = curDataSource(i)
                        End If
                    End If
                Next i
                ' Trims the array to the kept runs; if none were kept, overlayLastID is -1 and the
                ' array becomes empty, so the guard below skips all drawing.
                ReDim Preserve DataSource(overlayLastID)
            Else
                ReDim DataSource(0)
                ' The run for curRunID is used as is; the template check below covers a run that
                ' has none.
                DataSource(0) = curDataSource(curRunID)
            End If

            '----------------------------------
            ' Calculate general parameters
            '----------------------------------	
            If DataSource.GetUpperBound(0) >= 0 AndAlso DataSource(0).curGraphTemplateID <> -1 Then
                ' Get scaling to maximise graph size
                If chkScale.Checked Then
                    ' With the box checked, axes are computed over every loaded run so each page
                    ' or overlay shares the same ranges; otherwise only the displayed runs count.
                    CalcAllAxis(curDataSource, True)
                Else
                    CalcAllAxis(DataSource, True)
                End If

                'Choose the smallest scale factor
                curAxisScale = Graph(DataSource(0).curGraphTemplateID).Axes(0).calcScale
                ' The search starts from the X axis of the first run's template; only axes with
                ' these units take part.
                curAxisUnits = Graph(DataSource(0).curGraphTemplateID).Axes(0).calcUnits

                ' Find smallest scale factor
                For l = 0 To DataSource.GetUpperBound(0)
                    With Graph(DataSource(l).curGraphTemplateID)
                        For i = 0 To .Axes.GetUpperBound(0)
                            ' Axes considered are the X axis and any axis locked to it, with units
                            ' equal to the first X axis.
                            If curAxisUnits = .Axes(i).calcUnits And (i = 0 Or .Axes(i).LockXAxis = 1) Then

                                ' For a Double, Nothing is zero, so uncalculated zero scales are
                                ' skipped. Example: scales 2.5, 1.2 and 0 give a minimum of 1.2.
                                If .Axes(i).calcScale <> Nothing Then
                                    If .Axes(i).calcScale < curAxisScale Then
                                        curAxisScale = .Axes(i).calcScale
                                    End If
                                End If
                            End If
                        Next i
                    End With
                Next l

                ' Assign the smallest scale factor
                For l = 0 To DataSource.GetUpperBound(0)
                    With Graph(DataSource(l).curGraphTemplateID)
                        For i = 0 To .Axes.GetUpperBound(0)
                            If curAxisUnits = .Axes(i).calcUnits And (i = 0 Or .Axes(i).LockXAxis = 1) Then
                                ' Writing the minimum back gives every matching axis the same
                                ' length per data unit, so locked X and Y axes draw with equal
                                ' aspect and overlaid runs line up.
                                .Axes(i).calcScale = curAxisScale
                            End If
                        Next i
                    End With
                Next l

                '---------------------------
                '	Draw the objects
                '---------------------------			
                If (redraw And eRedraw.Title) = eRedraw.Title Then DrawTitle(gr, DataSource, redraw <> eRedraw.TitleAndGraph)
                ' Each part is drawn only when its bit is set in redraw; the last argument is True
                ' for a partial redraw.
                If (redraw And eRedraw.Xaxis) = eRedraw.Xaxis Then DrawAxis(gr, 0, DataSource, redraw <> eRedraw.TitleAndGraph)
                If (redraw And eRedraw.Y1axis) = eRedraw.Y1axis Then DrawAxis(gr, 1, DataSource, redraw <> eRedraw.TitleAndGraph)
                If (redraw And eRedraw.Y2axis) = eRedraw.Y2axis Then DrawAxis(gr, 2, DataSource, redraw <> eRedraw.TitleAndGraph)
                If (redraw And eRedraw.Graph) = eRedraw.Graph Then
                    ' Display Plot Background and Grid
                    If redraw <> eRedraw.TitleAndGraph Then
                        ' A partial redraw did not clear the surface, so the plot area is blanked
                        ' first.
                        PosToRectF(CL.drw, rca)
                        gr.FillRectangle(Brushes.WhiteSmoke, rca)
                    End If
                    ' Grids for all three axes come from the first run's template, even in overlay
                    ' mode.
                    DrawGrid(gr, Graph(DataSource(0).curGraphTemplateID), 0)
                    DrawGrid(gr, Graph(DataSource(0).curGraphTemplateID), 1)
                    DrawGrid(gr, Graph(DataSource(0).curGraphTemplateID), 2)

                    ' Draw plot frame
                    p2 = New Pen(Colours(Graph(DataSource(0).curGraphTemplateID).FrameColourID).colour, LineStyle(Graph(DataSource(0).curGraphTemplateID).FrameLineTypeID).Thickness)
                    ' The frame pen takes its colour, thickness and dash style from the template's
                    ' frame settings.
                    p2.DashStyle = LineStyle(Graph(DataSource(0).curGraphTemplateID).FrameLineTypeID).LineTypeID
                    p2.EndCap = LineCap.Round
                    p2.StartCap = LineCap.Round

                    ' read field from axis0 and axis 1
                    With CL.ax
                        ' The X frame line defaults to the full axis width. If Y1 or Y2 is locked
                        ' to X, it becomes the X data span times scale, e.g. min 0, max 10, scale
                        ' 1.2 gives 12 units.
                        curMSL = CL.ax.wd
                        If Graph(DataSource(0).curGraphTemplateID).Axes.GetUpperBound(0) >= 1 AndAlso Graph(DataSource(0).curGraphTemplateID).Axes(1).LockXAxis = 1 Then
                            curMSL = (Graph(DataSource(0).curGraphTemplateID).Axes(0).calcMax - Graph(DataSource(0).curGraphTemplateID).Axes(0).calcMin) * Graph(DataSource(0).curGraphTemplateID).Axes(0).calcScale
                        End If
                        If Graph(DataSource(0).curGraphTemplateID).Axes.GetUpperBound(0) >= 2 AndAlso Graph(DataSource(0).curGraphTemplateID).Axes(2).LockXAxis = 1 Then
                            curMSL = (Graph(DataSource(0).curGraphTemplateID).Axes(0).calcMax - Graph(DataSource(0).curGraphTemplateID).Axes(0).calcMin) * Graph(DataSource(0).curGraphTemplateID).Axes(0).calcScale
                        End If
                        ' Drawn along the top edge of the X-axis box, starting at its left edge.
                        gr.DrawLine(p2, .x, .y, CSng(.x + curMSL), .y)
                    End With

                    '-------------------------------------------------------------
                    ' shift the 2 vertical lines up if Y1 axis is locked to X-axis
                    With CL.ay1
                        ' The Y1 line runs up from the bottom of the Y1 box along its right edge.
                        ' When Y1 is locked to X, it stops at the data span times scale instead of
                        ' the box height.
                        curMSL = CL.ay1.ht
                        If Graph(DataSource(0).curGraphTemplateID).Axes.GetUpperBound(0) >= 1 AndAlso Graph(DataSource(0).curGraphTemplateID).Axes(1).LockXAxis = 1 Then
                            curMSL = (Graph(DataSource(0).curGraphTemplateID).Axes(1).calcMax - Graph(DataSource(0).curGraphTemplateID).Axes(1).calcMin) * Graph(DataSource(0).curGraphTemplateID).Axes(1).calcScale
                        End If
                        ' The start point is raised by curMSL, so a shorter locked span leaves the
                        ' line's bottom end fixed.
                        gr.DrawLine(p2, .x + CL.ay1.wd, CL.ay1.y + CL.ay1.ht - curMSL, .x + CL.ay1.wd, CL.ay1.y + CL.ay1.ht)
                    End With

                    ' The right axis line is drawn only when a third axis exists and its scale is
                    ' neither NaN nor zero.
                    If Graph(DataSource(0).curGraphTemplateID).Axes.GetUpperBound(0) >= 2 AndAlso
                        Not Double.IsNaN(Graph(DataSource(0).curGraphTemplateID).Axes(2).calcScale) AndAlso
                        Graph(DataSource(0).curGraphTemplateID).Axes(2).calcScale <> Nothing Then
                        ' left vertical line of the right axis
                        With CL.ay2
                            ' Same rule as for Y1: full box height, or span times scale when
                            ' locked to X, drawn on the left edge of the Y2 box.
                            Dim msl As Single = CL.ay2.ht
                            If Graph(DataSource(0).curGraphTemplateID).Axes(2).LockXAxis = 1 Then
                                msl = (Graph(DataSource(0).curGraphTemplateID).Axes(2).calcMax - Graph(DataSource(0).curGraphTemplateID).Axes(2).calcMin) * Graph(DataSource(0).curGraphTemplateID).Axes(2).calcScale
                            End If
                            gr.DrawLine(p2, .x, .y + CL.ay2.ht - msl, .x, .y + CL.ay2.ht)
                        End With
                    End If
                    ' The pen is created per call and released here after the three frame lines.
                    p2.Dispose()

                    ' Draw all vectors in each dataset
                    If Graph(DataSource(0).curGraphTemplateID).GraphType = eGraphType.BarSeries Then
                        ' The plot style follows the first run's template, so all overlaid runs
                        ' are drawn as bars or all as the normal graph.
                        DrawGraphSeriesBar(gr, DataSource)
                    Else
                        DrawGraph(gr, DataSource)
                    End If

                End If

                ' Draw keys
                If Not CL.GraphOnly Then
                    ' The legend needs the layout to allow it and the Legend bit set; a partial
                    ' legend redraw blanks its box first.
                    If CL.eLegend <> eLegend.Off AndAlso (redraw And eRedraw.Legend) = eRedraw.Legend Then
                        If redraw <> eRedraw.TitleAndGraph Then
                            PosToRectF(CL.lgd, rca)
                            gr.FillRectangle(Brushes.WhiteSmoke, rca)
                        End If

                        DrawLegend(gr, DataSource)
                    End If
                    ' Each layout border is drawn with the colour and line style of the layout
                    ' item it refers to.
                    For i = 0 To CL.border.GetUpperBound(0)
                        With CL.border(i)
                            p1 = New Pen(Colours(Layouts(curLayoutID).item(.ItemID).ColourID).colour)
                            p1.DashStyle = LineStyle(Layouts(curLayoutID).item(.ItemID).LineStyleID).LineTypeID
                            p1.Width = LineStyle(Layouts(curLayoutID).item(.ItemID).LineStyleID).Thickness
                            gr.DrawRectangle(p1, .x, .y, .wd, .ht)
                            p1.Dispose()
                        End With
                    Next i
                End If
            End If
        End If
        ' False when any of the opening guards failed, since the function value was never set on
        ' those paths.
        Return RefreshCurrentPage
    End Function

    ''' <summary>
    ''' Called once per printed page. PageScale 0.1 makes each drawing unit a tenth of the page
    ''' unit, so layout positions are in finer units.
    ''' </summary>
    Private Sub pd_PrintPage(ByVal sender As Object, ByVal ev As PrintPageEventArgs)
        Dim left As Single = 0
        Dim top As Single = 0

        ev.Graphics.ResetTransform()
        ev.Graphics.PageScale = 0.1

        ' A real printer's origin sits at the printable area, so the hard margins are converted to
        ' the finer unit and negated to move the origin back to the paper edge. Example: a margin
        ' of 25 gives -250. A preview already starts at the paper edge.
        If Not docPrint.PrintController.IsPreview() Then
            ' Get the minimum margins for the printer.
            left = ev.PageSettings.HardMarginX * -10
            top = ev.PageSettings.HardMarginY * -10
        End If

        ' The layout is recalculated in printer mode for every page; the print handlers restore
        ' the screen layout afterwards.
        CalcPageLayout(curLayoutID, left, top)
        CalcGraphLayout(curLayoutID, glbGraphID, False, eMode.printer)
        ' glbCurPage starts at -1, so the first page prints run 0.
        glbCurPage = glbCurPage + 1

        ' The page number doubles as the run index passed to RefreshCurrentPage.
        If glbCurPage <= curDataSource.GetUpperBound(0) Then
            RefreshCurrentPage(ev.Graphics, glbCurPage)
        End If

        If Not optOverlay.Checked Then
            ' With three runs (upper bound 2), pages 0 and 1 ask for another page and page 2 ends
            ' the job.
            ev.HasMorePages = glbCurPage < curDataSource.GetUpperBound(0)
        Else
            ' Overlay mode prints a single page.
            ev.HasMorePages = False
        End If
    End Sub

    ''' <summary>
    ''' Each dropped path is loaded in turn, so one drop can mix data files and templates.
    ''' </summary>
    Private Sub frmPLOTSY_DragDrop(ByVal sender As Object, ByVal e As DragEventArgs) Handles Me.DragDrop
        If e.Data.GetDataPresent(DataFormats.FileDrop) = True Then
            Dim myFile() As String
            Dim i As String

            ' The FileDrop format supplies the full paths of the dropped files as a string array.
            myFile = e.Data.GetData(DataFormats.FileDrop)
            For Each i In myFile
                LoadFile(i)
            Next
            Return
        End If
    End Sub

    ''' <summary>
    ''' Dispatches on the file extension: data files become data sources, template files become
    ''' graph templates, and text formats go through the importer. The graph list is refreshed only
    ''' when a template was loaded.
    ''' </summary>
    Private Sub LoadFile(ByVal fullPath As String)
        Dim extension As String
        Dim dataSource As clsDataSource = Nothing
        Dim graphtemplateID As Integer = -1
        Dim errmesg As String = ""
        Dim importedData() As clsDataSource
        Dim ds As clsDataSource

        ' The extension keeps its dot, taken from the last dot in the path; a path with no dot
        ' gives an empty string and ends in the error branch. Under Option Compare Text, ".GPH"
        ' also matches.
        extension = If(fullPath.LastIndexOf(".") >= 0, fullPath.Substring(fullPath.LastIndexOf(".")), "")

        ' A .gph file holds both the run data and a template. The template is read only when the
        ' data source was created, and before the source is selected, so selecting it finds its
        ' template instead of starting a new graph.
        If extension = ".gph" Then
            ' After loading, dataSource may be Nothing, so the template read and selection happen
            ' only when it exists.
            dataSource = GetDataSource(fullPath, lstDataSource, Nothing)
            LoadDataSource(dataSource)
            If dataSource IsNot Nothing Then
                graphtemplateID = LoadGraphTemplate(fullPath)
                lstDataSource.SelectedItem = dataSource
            End If

        ElseIf extension = ".tdt" OrElse extension = ".rgm" Then
            ' These formats carry run data only, so no template ID is set and the graph list is
            ' not refreshed.
            dataSource = GetDataSource(fullPath, lstDataSource, Nothing)
            LoadDataSource(dataSource)
            If dataSource IsNot Nothing Then lstDataSource.SelectedItem = dataSource

        ElseIf extension = ".grt" Then
            ' A template file alone adds a graph template without touching the data sources.
            graphtemplateID = LoadGraphTemplate(fullPath)

        ElseIf extension = ".txt" OrElse extension = ".csv" _
            OrElse extension = ".cst" OrElse extension = ".sum" _
            OrElse extension = ".dat" Then

            ' The importer can return several sources for one file, and each is assigned as the
            ' list's selected item in turn.
            importedData = ImportFiles({fullPath})

            For Each ds In importedData
                lstDataSource.SelectedItem = ds
            Next

        Else
            ' Unknown extensions collect a message; nl is appended as the line separator.
            errmesg &= "Can't load file: " & fullPath & nl
        End If

        If errmesg <> "" Then
            MessageBox.Show(errmesg)
        End If

        ' RefreshGraph clamps the ID to the list, but it is only called when a template was
        ' actually loaded.
        If graphtemplateID >= 0 Then
            RefreshGraph(graphtemplateID)
        End If

    End Sub


    ''' <summary>
    ''' Setting the Copy effect is what lets the form accept the drop; other data leaves the effect
    ''' unchanged.
    ''' </summary>
    Private Sub frmPLOTSY_DragOver(ByVal sender As Object, ByVal e As DragEventArgs) Handles Me.DragOver
        If e.Data.GetDataPresent(DataFormats.FileDrop) = True Then
            e.Effect = DragDropEffects.Copy
        End If
    End Sub

    ''' <summary>
    ''' Releases the bitmaps and Graphics objects held for the page buffers and the shared b and g.
    ''' It then deletes temp data files when the exit setting asks for it.
    ''' </summary>
    Private Sub frmPLOTSY_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Dim i, j As Integer
        Dim Filelist() As String

        For i = 0 To pc.GetUpperBound(0)
            With pc(i)
                If .bt IsNot Nothing Then .bt.Dispose()
                If .gr IsNot Nothing Then .gr.Dispose()
            End With
        Next

        If b IsNot Nothing Then b.Dispose()
        If g IsNot Nothing Then g.Dispose()

        ' Only .tdt and .tcl files in the temp folder are removed; other files there are left.
        If modSettings.OnExitDeleteTemp Then
            ' get the files to delete
            Filelist = System.IO.Directory.GetFiles(pathTemp, "*.tdt")

            For i = 0 To Filelist.GetUpperBound(0)
                File.Delete(Filelist(i))
            Next

            Filelist = System.IO.Directory.GetFiles(pathTemp, "*.tcl")

            For j = 0 To Filelist.GetUpperBound(0)
                File.Delete(Filelist(j))
            Next
        End If

    End Sub

    ''' <summary>
    ''' Reads the display DPI, opens the registry keys and builds the working paths. It then loads
    ''' styles, layouts and templates, sizes the controls and finally enables the start timer.
    ''' </summary>
    Private Sub frmPlotsy_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' on startup read  the personal
        ' resources for Plotsy
        Dim gr As Graphics = CreateGraphics()
        ' Ratio to the standard 96 dpi; at 144 dpi scl is 1.5, so a list item height of 16 becomes
        ' 24.
        scl = gr.DpiX / 96
        gr.Dispose()

        ' CreateSubKey opens the key if it exists or creates it, so later reads and writes always
        ' have a key.
        rgkPlotsy = My.Computer.Registry.CurrentUser.CreateSubKey(PlotsyCurUserKey)
        rgkRecentFiles = My.Computer.Registry.CurrentUser.CreateSubKey(PlotsyCurUserKey & "\" & "Recent Graph Templates")

        lstDataSource.Tag = ""
        lstGraphTemplate.Tag = ""

        lstDataSource.ItemHeight = CInt(lstDataSource.ItemHeight * scl)
        lstGraphTemplate.ItemHeight = CInt(lstGraphTemplate.ItemHeight * scl)

        ' The left panel's minimum width is derived from button and group positions so those
        ' controls stay visible when the splitter moves.
        SplitContainer1.Panel1MinSize = butEditGraphType.Left + butEditGraphType.Width + butNewGraphType.Left + grpGraph.Left + 2

        docPrint.DefaultPageSettings.Landscape = True

        glbTitle = "Plotsy"
        Me.Text = glbTitle

        glbGraphID = -1

        pathTemp = My.Computer.FileSystem.SpecialDirectories.Temp
        pathUser = My.Computer.FileSystem.SpecialDirectories.MyDocuments
        pathProg = Application.StartupPath

        ' Every path ends in a backslash before the application folder name and file names are
        ' appended.
        If Not pathTemp.EndsWith("\") Then pathTemp = pathTemp & "\"
        If Not pathUser.EndsWith("\") Then pathUser = pathUser & "\"
        If Not pathProg.EndsWith("\") Then pathProg = pathProg & "\"
        If Not pathImport.EndsWith("\") Then pathImport = pathImport & "\"
        If Not pathTemplates.EndsWith("\") Then pathTemplates = pathTemplates & "\"

        ' User and temp folders are per-application subfolders of My Documents and the system temp
        ' folder.
        pathUser &= Appname & "\"
        pathTemp &= Appname & "\"

        pathImport = pathUser
        pathTemplates = pathUser & "templates" & "\"

        ' Delete old temp files if referred
        If modSettings.OnLoadDeleteTemp AndAlso Directory.Exists(pathTemp) Then
            Dim todelTime As Date
            Dim Filelist() As String
            Dim j As Integer

            ' Only temp data files untouched for more than 30 seconds are deleted, which leaves
            ' recent files alone.
            todelTime = DateAdd(Microsoft.VisualBasic.DateInterval.Second, -30, Now)

            ' get the files to delete
            Filelist = System.IO.Directory.GetFiles(pathTemp, "*.tdt")

            For j = 0 To Filelist.GetUpperBound(0)
                If File.GetLastWriteTime(Filelist(j)) < todelTime Then
                    File.Delete(Filelist(j))
                End If
            Next
        End If

        hlp.HelpNamespace = pathProg & "Plotsy.chm"

        ' Create needed directories
        If Not Directory.Exists(pathTemp) Then My.Computer.FileSystem.CreateDirectory(pathTemp)
        If Not Directory.Exists(pathUser) Then My.Computer.FileSystem.CreateDirectory(pathUser)
        If Not IO.Directory.Exists(pathTemplates) Then My.Computer.FileSystem.CreateDirectory(pathTemplates)

        ' A saved import path in the registry overrides the default of the user folder.
        pathImport = rgkPlotsy.GetValue("ImportPath", pathImport).ToString

        ' Without a temp folder the form closes, since temp data files are written there.
        If Not Directory.Exists(pathTemp) Then
            MessageBox.Show("Temp path wasn't created: " & pathTemp)
            Me.Close()
        End If

        ' Styles load before layouts, which refer to them.
        If File.Exists(pathProg & "style.txt") Then LoadStyles(pathProg, "style.txt")
        ' Note:
        ' Load section-by-section, or else layouts with default frames will get the 
        ' default frames from an incomplete section dataset
        If Directory.Exists(pathProg) Then
            For Each l As String In System.IO.Directory.GetFiles(pathProg, "*.lay")
                ' The bare file name: on Linux GetFiles joins the folder and name with another
                ' separator after the backslash the folder ends in.
                LoadLayout(pathProg, Path.GetFileName(l))
            Next
        End If

        ' User layouts load after the program's own layouts.
        If Directory.Exists(pathUser) Then
            For Each l As String In System.IO.Directory.GetFiles(pathUser, "*.lay")
                LoadLayout(pathUser, Path.GetFileName(l))
            Next
        End If

        ' Templates are loaded before the list refresh and button enabling that follow.
        LoadTemplates()

        cmbLayout.Enabled = True
        optOverlay.Enabled = True
        chkScale.Enabled = True
        RefreshLayout()
        EnableButtons()

        ' Both group boxes are stretched to the panel width minus their left offset.
        grpGraph.Width = CInt(SplitContainer1.Panel1.Width - grpGraph.Left)
        grpRun.Width = CInt(SplitContainer1.Panel1.Width - grpRun.Left)

        LoadScreenLayoutDefaults()

        timStart.Enabled = True
    End Sub

    ''' <summary>
    ''' Loads each command-line file, sets up monitoring, then selects the first data source so a
    ''' run is shown at start.
    ''' </summary>
    Private Sub Startup()
        Dim filename As String

        For Each filename In My.Application.CommandLineArgs
            LoadFile(filename)
        Next

        AddTempMonitor()
        LoadMonitor(pathUser, "monitor.dat")
        UpdateMonitoring()

        If lstDataSource.Items.Count > 0 Then
            ' The monitor column is shown only when more than one data source exists.
            ShowMonitorColumn = HasMultipleDatasources()
            ' Clearing first leaves only the first item selected.
            lstDataSource.SelectedItems.Clear()
            lstDataSource.SelectedItem = lstDataSource.Items(0)
        End If
    End Sub

    ''' <summary>
    ''' The Tag is set to "BUSY" while the list is rebound and reselected, and cleared before the
    ''' template is selected.
    ''' </summary>
    Private Sub RefreshGraph(SelectID As Integer)
        lstGraphTemplate.Tag = "BUSY"

        lstGraphTemplate.DataSource = Graph
        lstGraphTemplate.Refresh()

        ' The ID is clamped: negatives become -1 for no selection, and large values become the
        ' last item. With 5 templates, 9999 selects index 4.
        If SelectID < 0 Then SelectID = -1
        If SelectID >= lstGraphTemplate.Items.Count Then SelectID = lstGraphTemplate.Items.Count - 1

        lstGraphTemplate.SelectedIndices.Clear()
        lstGraphTemplate.SelectedIndex = SelectID

        lstGraphTemplate.Tag = ""

        SelectGraphTemplate(SelectID)
    End Sub

    Private Sub cmdGraphTypeNew_Click(sender As Object, e As EventArgs) Handles tsbNewGraphType.Click _
        , tsmNewGraphType.Click, butNewGraphType.Click, tscNewGraphTemplate.Click
        CreateNewCustomGraph()

    End Sub

    ''' <summary>
    ''' Builds a new template from the first data source's columns and application type, then lets
    ''' the user pick series. If none are picked, the last entry is removed from Graph and the
    ''' previous selection is restored.
    ''' </summary>
    Friend Sub CreateNewCustomGraph()
        Dim graphid, curGlbGraphID As Integer

        curGlbGraphID = glbGraphID

        ' NewGraph returns -1 when no template was created, and nothing changes then.
        graphid = NewGraph(curDataSource(0).ViewColStr, curDataSource(0).AppTypeID)

        If graphid = -1 Then Exit Sub

        SetGraphDefaults(graphid, curDataSource(0).GraphXAxisColID, curDataSource(0).GraphThemeColID)
        glbGraphID = graphid
        SelectSeries(Graph(glbGraphID))

        ' An empty series list means nothing was chosen.
        If Graph(glbGraphID).SerThm.GetUpperBound(0) = -1 Then
            ReDim Preserve Graph(Graph.GetUpperBound(0) - 1)
            glbGraphID = curGlbGraphID
            Exit Sub
        End If

        ' 9999 is clamped by RefreshGraph to the last template in the list.
        RefreshGraph(9999)
        RefreshPagesVisible(False, eRedraw.TitleAndGraph)
    End Sub

    ''' <summary>
    ''' Starts at page -1 so pd_PrintPage's first increment prints run 0.
    ''' </summary>
    Private Sub tsPrint_Click(sender As Object, e As EventArgs) Handles tsbPrint.Click, tsmPrintGraph.Click
        glbCurPage = -1
        ' Show the printer options dialog.
        If diaPrint.ShowDialog() = DialogResult.OK Then
            ' Orientation follows the layout's paper shape: landscape when the paper is wider than
            ' tall.
            With docPrint
                ' Setting the PrinterSettings orientation will set the Default- 
                ' PageSettings.landscape property in the document to that value.
                .PrinterSettings.DefaultPageSettings.Landscape = (CL.paperWd > CL.paperHT)
                ' Setting the DefaultPageSettings.landscape property in the doc-
                ' ument will set the Landscape property in the PrinterSettings 
                ' to the same value.
                .DefaultPageSettings.Landscape = (CL.paperWd > CL.paperHT)
                ' Fixes bug where the titles do not print out
                .DocumentName = "PLOTSY"

                ' Assign the printing procedure to the PrintPage event
                AddHandler .PrintPage, AddressOf pd_PrintPage

                ' The handler is attached just before printing and removed after, so repeated
                ' prints never stack handlers and print pages twice.
                .Print()
            End With

            RemoveHandler docPrint.PrintPage, AddressOf pd_PrintPage

            ' Printing left the layout in printer mode with margin offsets, so the screen layout
            ' is rebuilt and redrawn.
            CalcPageLayout(curLayoutID, 0, 0)
            CalcGraphLayout(curLayoutID, glbGraphID, False, eMode.screen)
            RefreshPagesVisible(False, eRedraw.TitleAndGraph)
        End If
    End Sub


    ''' <summary>
    ''' Uses the same setup as printing, but the modal preview dialog drives pd_PrintPage while the
    ''' handler is attached.
    ''' </summary>
    Private Sub tsPrintPreview_Click(sender As Object, e As EventArgs) Handles tsbPrintPreview.Click, tsmPrintPreview.Click
        glbCurPage = -1

        ' Set settings for the dialog object.
        With docPrint
            ' Setting the PrinterSettings orientation will set the Default-
            ' PageSettings.landscape property in the document to that value.
            .PrinterSettings.DefaultPageSettings.Landscape = (CL.paperWd > CL.paperHT)
            ' Setting the DefaultPageSettings.landscape property in the doc-
            ' ument will set the Landscape property in the PrinterSettings
            ' to the same value.
            .DefaultPageSettings.Landscape = (CL.paperWd > CL.paperHT)
            ' Fixes bug where the titles do not print out
            .DocumentName = "PLOTSY"
            ' Assign the printing procedure to the PrintPage event
            AddHandler .PrintPage, AddressOf pd_PrintPage
        End With

        diaPrintPreview.ShowDialog()

        RemoveHandler docPrint.PrintPage, AddressOf pd_PrintPage

        CalcPageLayout(curLayoutID, 0, 0)
        ' Unlike the print path, the screen layout here is rebuilt with the graph-only checkbox.
        CalcGraphLayout(curLayoutID, glbGraphID, chkGraphOnly.Checked, eMode.screen)
        RefreshPagesVisible(False, eRedraw.TitleAndGraph)
    End Sub

End Class
