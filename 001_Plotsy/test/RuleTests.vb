Imports Plotsy
Imports Xunit

Public Class RuleTests

    ''' <summary>
    ''' RefreshCurrentPage clears the page only for TitleAndGraph, so each full redraw the program
    ''' asks for (the main form's all and default, the template editor's 1023) must be that value
    ''' and hold the bit of every part it draws.
    ''' </summary>
    <Fact>
    Public Sub FullRedrawMasksClearAndDrawEveryPart()
        For Each full In {eRedraw.all, eRedraw.dt_gr_axes_keytext_data, CType(1023, eRedraw)}
            Assert.Equal(eRedraw.TitleAndGraph, full)
        Next
        For Each part In {eRedraw.Title, eRedraw.Xaxis, eRedraw.Y1axis, eRedraw.Y2axis, eRedraw.Graph, eRedraw.Legend}
            Assert.Equal(part, eRedraw.TitleAndGraph And part)
        Next
    End Sub

    ''' <summary>
    ''' The template editor finds a series' type in its list by value, so AddTheme must store the
    ''' list's flag sums.
    ''' </summary>
    <Fact>
    Public Sub AddThemeStoresTheEditorsSeriesTypes()
        Dim s As New clsSerThm
        AddTheme(s, eGraphType.LinearXAxis, 0, -1, -1, 0)
        Assert.Equal(eSeriesType.lines, s.SeriesType)
        AddTheme(s, eGraphType.BarSeries, 0, -1, -1, 0)
        Assert.Equal(eSeriesType.bars, s.SeriesType)
    End Sub

    ''' <summary>
    ''' LoadGraphTemplate reads the series and shape types back with Convert.ToInt32.
    ''' </summary>
    <Fact>
    Public Sub TemplateSaveWritesSeriesAndShapeTypesAsNumbers()
        LoadStyles(AppDomain.CurrentDomain.BaseDirectory & IO.Path.DirectorySeparatorChar, "style.txt")
        Dim g As New clsGraph With {.TitleText = "", .SerThm = {New clsSerThm}}
        AddTheme(g.SerThm(0), eGraphType.LinearXAxis, 0, -1, -1, 0)
        g.SerThm(0).ShapeType = eShape.circle

        Dim series = txtGraphTemplate(g).Split({nl}, StringSplitOptions.None).First(Function(l) l.StartsWith("Series" & tab)).Split(tab)
        Assert.Equal(eSeriesType.lines, CType(Convert.ToInt32(series(2)), eSeriesType))
        Assert.Equal(eShape.circle, CType(Convert.ToInt32(series(10)), eShape))
    End Sub

End Class
