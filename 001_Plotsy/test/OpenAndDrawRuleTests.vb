Imports System.Drawing
Imports System.IO
Imports Plotsy
Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' The rules the main form's jobs rest on: template and column lookups, the .tcl search and a file whose
''' AppType it does not find, the AppType of a graph saved from imported data, layout borders (of a
''' layout in the user folder), the template editor's series list and the bar graph drawing.
''' </summary>
Public Class OpenAndDrawRuleTests

    ''' <summary>
    ''' LoadGraphTemplate returns the index of the graph it adds, NewGraph -1 when there is no
    ''' AppType, and LookupColumnID -1 for a name the AppType does not have.
    ''' </summary>
    <Fact>
    Public Sub TemplateAndColumnLookupsGiveTheirIndexOrMinusOne()
        Dim folder = NewFolder("Stand.tcl", "Stand.grt")
        Try
            Assert.Equal(0, LoadGraphTemplate(Path.Combine(folder, "Stand.grt")))
            Assert.Equal(1, LoadGraphTemplate(Path.Combine(folder, "Stand.grt")))
            Assert.Equal(-1, NewGraph("", -1))
            Assert.Equal(2, Graph.Length)
            Assert.Equal(-1, LookupColumnID("Girth", Graph(1).AppTypeID))
            Assert.Equal(2, LookupColumnID("Height", Graph(1).AppTypeID))
        Finally
            Graph = {} : AppInfo = {}
        End Try
    End Sub

    ''' <summary>
    ''' A data file whose AppType has no .tcl in any searched folder is not loaded: after the
    ''' message the program goes on with the sources it had, the one shown still selected.
    ''' </summary>
    <Fact>
    Public Sub DataFileWithAnAppTypeFoundNowhereLeavesTheSourcesItHad()
        Dim folder = NewFolder("Stand.tcl", "Stand-plot1.tdt", "Stand.grt")
        Dim lone = NewFolder()
        File.WriteAllText(Path.Combine(lone, "Lone-plot.tdt"), "*AppType" & vbCrLf & "Nowhere" & vbCrLf & "*Data" & vbCrLf & "10" & vbTab & "850" & vbCrLf)
        Dim f = ShowPlots(folder, "Stand-plot1.tdt")
        Try
            Answer(Press("OK"))
            DropFiles(f, Path.Combine(lone, "Lone-plot.tdt"))
            Assert.Equal({"plot1.tdt"}, f.lstDataSource.Items.Cast(Of Object).Select(Function(d) d.ToString))
            Assert.Equal(1, f.lstDataSource.SelectedItems.Count)
            Assert.Equal(1, Answered.Count)
        Finally
            ClosePlotsy(f)
        End Try
    End Sub

    ''' <summary>
    ''' A data file named without a folder, as a command line in its folder gives it, finds the
    ''' .tcl in the current folder.
    ''' </summary>
    <Fact>
    Public Sub DataFileWithoutFolderFindsItsTcl()
        Dim folder = NewFolder("Stand.tcl", "Stand-plot1.tdt")
        Dim cwd = Environment.CurrentDirectory
        Try
            Environment.CurrentDirectory = folder
            Dim ds = GetDataSource("Stand-plot1.tdt", New ListBox, Nothing)
            LoadDataSource(ds)
            Assert.Equal("Stand", AppInfo(ds.AppTypeID).AppType)
            Assert.Equal(5, ds.RowAmt)
        Finally
            Environment.CurrentDirectory = cwd
            AppInfo = {}
        End Try
    End Sub

    ''' <summary>A data file that can't be read is left out after a message, not read again and again.</summary>
    <Fact>
    Public Sub UnreadableDataFileIsLeftOut()
        Dim ds = GetDataSource(Path.Combine(NewFolder(), "gone.tdt"), New ListBox, Nothing)
        Answer(Press("OK"))
        LoadDataSource(ds)
        Assert.Null(ds)
    End Sub

    ''' <summary>
    ''' A graph saved from imported data names the import template as its *AppType, which has no
    ''' .tcl: the data source takes its columns from that template.
    ''' </summary>
    <Fact>
    Public Sub GraphOfImportedDataLoadsThroughItsTextTemplate()
        Dim folder = NewFolder()
        Dim saved = cTextTemplates
        Try
            cTextTemplates = {New clsTextTemplate With {.TemplateName = "Plot survey", .cColumns = {New clsColumn With {.Name = "Age"}, New clsColumn With {.Name = "Trees"}}}}
            File.WriteAllText(Path.Combine(folder, "survey.gph"), "*AppType" & vbCrLf & "Plot survey" & vbCrLf & "*Data" & vbCrLf & "10" & vbTab & "850" & vbCrLf)
            Dim ds = GetDataSource(Path.Combine(folder, "survey.gph"), New ListBox, Nothing)
            LoadDataSource(ds)
            Assert.Equal({"Age", "Trees"}, AppInfo(ds.AppTypeID).Col.Select(Function(c) c.name))
            Assert.Equal(850.0, ds.Data(1, 0))
        Finally
            cTextTemplates = saved
            AppInfo = {}
        End Try
    End Sub

    ''' <summary>
    ''' A layout whose border comes after its graph and legend draws the border in the border's own
    ''' colour, read through the item ID CalcPageLayout keeps.
    ''' </summary>
    <Fact>
    Public Sub BorderAfterOtherLayoutItemsDrawsInItsColour()
        Dim folder = NewFolder("Stand.tcl", "Stand-plot1.tdt", "Stand.grt")
        Dim layout = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "Plotsy", "BorderLast.lay")
        File.WriteAllText(layout, String.Join(vbCrLf, "*Graph", "X" & vbTab & "near" & vbTab & "500" & vbTab & "7800", "Y" & vbTab & "near" & vbTab & "500" & vbTab & "7500",
                                              "*Legend", "X" & vbTab & "near" & vbTab & "8500" & vbTab & "2000", "Y" & vbTab & "near" & vbTab & "500" & vbTab & "7500",
                                              "*Border", "X" & vbTab & "mid" & vbTab & "250" & vbTab & "-250", "Y" & vbTab & "mid" & vbTab & "250" & vbTab & "-250", "Colour" & vbTab & "Line2", "LineStyle" & vbTab & "Line1"))
        Dim f = ShowPlots(folder, "Stand-plot1.tdt")
        Try
            f.cmbLayout.SelectedIndex = f.cmbLayout.FindStringExact("BorderLast")
            Dim top = pc(0).bt.Clone(New Rectangle(0, CInt(250 / CL.scale) - 1, pc(0).Width, 3), pc(0).bt.PixelFormat)
            Assert.True(CountPixels(top, Color.Red) > pc(0).Width \ 2)
        Finally
            ClosePlotsy(f)
            File.Delete(layout)
        End Try
    End Sub

    ''' <summary>
    ''' The template editor lists the series in SerThm order, whatever their kinds, because its
    ''' handlers and preview index SerThm by list position.
    ''' </summary>
    <Fact>
    Public Sub TemplateEditorListsSeriesInTheirOrder()
        Dim folder = NewFolder("Stand.tcl", "Stand.grt")
        Dim editor As New frmEditTemplate
        Try
            Dim id = LoadGraphTemplate(Path.Combine(folder, "Stand.grt"))
            Dim g = Graph(id)
            g.GraphType = eGraphType.BarSeries
            g.SerThm = {New clsSerThm, New clsSerThm}
            AddTheme(g.SerThm(0), eGraphType.BarSeries, g.AppTypeID, -1, 1, 0)
            AddTheme(g.SerThm(1), eGraphType.BarSeries, g.AppTypeID, 0, -1, 1)
            editor.Setup()
            editor.edtGraph = g
            editor.EditGraph()
            Assert.Equal(g.SerThm, editor.lstSeries.Items.Cast(Of clsSerThm))
        Finally
            editor.Dispose()
            Graph = {} : AppInfo = {}
        End Try
    End Sub

    ''' <summary>
    ''' A bar graph draws one bar group per cluster series, each from its own column on its own
    ''' axis: the first cluster (Volume at age 20) stands in the left half of the plot.
    ''' </summary>
    <Fact>
    Public Sub BarGraphDrawsEachClusterFromItsOwnSeries()
        Dim folder = NewFolder("Stand.tcl", "Stand-plot1.tdt", "Stand.grt")
        Dim f = ShowPlots(folder, "Stand-plot1.tdt")
        Try
            Dim g = Graph(glbGraphID)
            g.GraphType = eGraphType.BarSeries
            g.defThemeColID = 0
            g.SerThm = {New clsSerThm, New clsSerThm, New clsSerThm}
            AddTheme(g.SerThm(0), eGraphType.BarSeries, g.AppTypeID, 0, -1, 0)
            g.SerThm(0).ThemeString = "20"
            AddTheme(g.SerThm(1), eGraphType.BarSeries, g.AppTypeID, -1, 1, 1)
            AddTheme(g.SerThm(2), eGraphType.BarSeries, g.AppTypeID, -1, 2, 2)
            For Each s In g.SerThm
                s.YAxisID = 0
            Next
            f.RefreshPagesVisible()

            Dim left = pc(0).bt.Clone(New Rectangle(CInt(CL.drw.x / CL.scale), CInt(CL.drw.y / CL.scale), CInt(CL.drw.wd / CL.scale / 2), CInt(CL.drw.ht / CL.scale)), pc(0).bt.PixelFormat)
            Assert.True(CountPixels(left, Color.Blue) > 500)
            ' Add or Remove Themes keeps the stacked-bar theme the graph already has.
            Dim bar = g.SerThm(0)
            Answer(Press("OK"))
            SelectThemeRow(g)
            Assert.Contains(bar, g.SerThm)
        Finally
            ClosePlotsy(f)
        End Try
    End Sub

End Class
