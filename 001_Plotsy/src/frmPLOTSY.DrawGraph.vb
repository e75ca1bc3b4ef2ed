Option Compare Text
Imports Microsoft.VisualBasic.FileIO
Partial Public Class frmPLOTSY
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' "draws the graph on graphics object, syntax system.drawing.graphics.drawgraph
    ''' </summary>
    ''' <param name="gr">The system.drawing.graphics object to draw on to.</param>
    ''' <param name="curDataSource">Inherited variable that the graph will be shown on. Used to query the graphtemplate, datacolumns, parameters etc on-the-fly so include all intended series, to reuse code.</param>
    ''' <remarks></remarks>
    Private Sub DrawGraph(ByRef gr As Graphics, ByVal curDataSource() As modPLOTSY.clsDataSource)
        ' An empty array has an upper bound of -1, so there is nothing to draw.
        If curDataSource.GetUpperBound(0) = -1 Then Exit Sub
        Dim curBarSeries As Integer = -1
        Dim sbr As SolidBrush
        Dim pen As New Pen(Color.Beige)
        sbr = New SolidBrush(Color.Beige)

        'Declare the X and Y value holder variables
        Dim CurX, CurY As Double
        Dim calcBarWidth As Single
        Dim BarSeriesCount As Integer
        Dim ptc As Pen
        Dim cr As Region
        Dim rect As System.Drawing.RectangleF
        Dim brs As New System.Drawing.SolidBrush(Color.Beige)
        ptc = New System.Drawing.Pen(Color.Black)

        ' Clipping to the drawing area keeps points and bars beyond the axis range off the rest of
        ' the form. The clip is reset after drawing.
        PosToRectF(modPLOTSY.CL.drw, rect)
        cr = New Region(rect)
        gr.Clip = cr

        'create the font format and pen

        'Calculate Number of Bar Series in all olay-ed graphs
        BarSeriesCount = 0

        ' Bar series are counted across every overlaid source so that all bars get the same width
        ' and separate slots.
        For h As Integer = curDataSource.GetUpperBound(0) To 0 Step -1

            For i = 0 To modPLOTSY.Graph(curDataSource(h).curGraphTemplateID).SerThm.GetUpperBound(0)
                If (modPLOTSY.Graph(curDataSource(h).curGraphTemplateID).SerThm(i).SeriesType And modPLOTSY.eSeriesType.Bar) = modPLOTSY.eSeriesType.Bar Then
                    BarSeriesCount = BarSeriesCount + 1
                End If
            Next
        Next
        '
        'get width of each bar
        calcBarWidth = Convert.ToSingle(modPLOTSY.Graph(curDataSource(0).curGraphTemplateID).Axes(0).calcScale * 0.8 / BarSeriesCount)

        'Loop through data source and series to plot and apply each series to the graph.
        Dim curThemeSelval As Integer
        Dim curTheme() As Double = {}
        Dim qryStringA() As String
        Dim l As Integer
        ' The slot counter starts at the total bar count and is lowered before each bar series is
        ' drawn. Slots therefore run from count - 1 down to 0 and no two bar series share one.
        curBarSeries = BarSeriesCount
        ' Sources are drawn in reverse order, so source 0 is painted last and ends up on top of
        ' the overlays.
        For n As Integer = curDataSource.GetUpperBound(0) To 0 Step -1
            'shortcut to current graph template
            With modPLOTSY.Graph(curDataSource(n).curGraphTemplateID)

                If .AppTypeID <> -1 Then

                    'loop thru each series for this graph.
                    For s = 0 To .SerThm.GetUpperBound(0)

                        If .SerThm(s).SeriesKind = modPLOTSY.eSeriesKind.Series Then
                            '-1 = all
                            '-2 = invalid string format
                            '1 = between 2 values
                            '2 = single value
                            '3 = list of strings
                            If .SerThm(s).ThemeString = "" Then
                                curThemeSelval = -1
                            ElseIf .SerThm(s).ThemeString.Contains(" to ") Then
                                ReDim curTheme(1)
                                curThemeSelval = 1
                                Dim qry = .SerThm(s).ThemeString.Replace(" to ", "|")
                                ' After the replacement, "1 to 5" splits into {"1", "5"}. Any
                                ' parts after the second one are ignored.
                                qryStringA = qry.Split("|"c)
                                If IsNumeric(qryStringA(0)) Then
                                    curTheme(0) = Convert.ToDouble(qryStringA(0))
                                Else
                                    ' A bound that is not numeric leaves a negative code, and the
                                    ' Case Else branch then skips every row.
                                    curThemeSelval = -2  'invalid value. one of the 2 values do not seem to be able to convert.
                                End If
                                If IsNumeric(qryStringA(1)) Then
                                    curTheme(1) = Convert.ToDouble(qryStringA(1))
                                Else
                                    curThemeSelval = -3  'invalid value. one of the 2 values do not seem to be able to convert.
                                End If
                            ElseIf IsNumeric(.SerThm(s).ThemeString) Then
                                ReDim curTheme(0)
                                curThemeSelval = 2

                                Try
                                    ' If the conversion throws, the filter matches the value 0.
                                    curTheme(0) = Convert.ToDouble(.SerThm(s).ThemeString)
                                Catch ex As Exception
                                    curTheme(0) = 0
                                End Try

                            Else
                                ReDim curTheme(-1)
                                curThemeSelval = -3  'invalid value. one of the 2 values do not seem to be able to convert.

                                ' Each word is matched against the lookup words without regard to
                                ' case, and its index is stored. Words not found are dropped. When
                                ' none match, the code stays -3 and every row is skipped.
                                For Each qryString As String In .SerThm(s).ThemeString.Split(","c, ";"c, ":"c)
                                    Dim str As String = qryString.Trim
                                    For l = 0 To modPLOTSY.AppInfo(curDataSource(n).AppTypeID).Lookup(.SerThm(s).ThemeColID).Words.GetUpperBound(0)
                                        If [String].Equals(modPLOTSY.AppInfo(curDataSource(n).AppTypeID).Lookup(.SerThm(s).ThemeColID).Words(l), str, StringComparison.OrdinalIgnoreCase) Then
                                            ReDim Preserve curTheme(curTheme.GetUpperBound(0) + 1)
                                            curTheme(curTheme.GetUpperBound(0)) = l
                                            curThemeSelval = 3
                                            Exit For
                                        End If
                                    Next l
                                Next qryString
                            End If
                        End If

                        If s = -1 Then Continue For
                        If .SerThm(s).YAxisID <> -1 Then
                            ' Axes(0) is the x axis, so a series' Y axis is found at YAxisID + 1.
                            ' The series is skipped when that axis does not exist, has a zero
                            ' scale or has no positive range, so no point is placed on a flat or
                            ' missing axis.
                            If .SerThm(s).YAxisID + 1 > .Axes.GetUpperBound(0) Then Continue For
                            If .Axes(.SerThm(s).YAxisID + 1).calcScale = 0 Then Continue For
                            If .Axes(.SerThm(s).YAxisID + 1).calcMax - .Axes(.SerThm(s).YAxisID + 1).calcMin <= 0 Then Continue For
                            SetPen(.SerThm(s).ColorID, .SerThm(s).LineTypeID, cmbOverlayMode.SelectedIndex, n, pen)
                            ' The array is sized for every row because the number of kept points
                            ' is known only after the loop.
                            Dim drawpoints(curDataSource(n).Data.GetUpperBound(1)) As PointF
                            Dim inview As Boolean = False
                            Dim lastPoint As Integer = -1 'index of the last point kept for drawing
                            For row = 0 To curDataSource(n).Data.GetUpperBound(1)
                                Select Case .GraphType
                                    Case modPLOTSY.eGraphType.RecordID
                                        ' Placing the point at row + 0.5 centres it in the row's
                                        ' unit, in line with the middle of the bar group.
                                        CurX = row + 0.5
                                        If .SerThm(s).YColID <> -1 Then CurY = curDataSource(n).Data(.SerThm(s).YColID, row)
                                    Case modPLOTSY.eGraphType.LinearXAxis
                                        ' Filtering applies only to LinearXAxis graphs. RecordID
                                        ' graphs plot every row.
                                        Select Case curThemeSelval
                                            Case -1 'show all data
                                            Case 1 ' selected rows
                                                If .SerThm(s).ThemeColID = -1 Then Continue For
                                                ' Both ends of the range are inclusive.
                                                If curDataSource(n).Data(.SerThm(s).ThemeColID, row) < curTheme(0) Then Continue For
                                                If curDataSource(n).Data(.SerThm(s).ThemeColID, row) > curTheme(1) Then Continue For
                                            Case 2 'a specific value, single value given
                                                If .SerThm(s).ThemeColID = -1 Then Continue For
                                                If curDataSource(n).Data(.SerThm(s).ThemeColID, row) <> curTheme(0) Then Continue For
                                            Case 3 'selected entries
                                                If .SerThm(s).ThemeColID = -1 Then Continue For
                                                Dim valid As Boolean = False
                                                For l = 0 To curTheme.GetUpperBound(0)
                                                    ' The theme column holds lookup word indices, so a
                                                    ' row is kept when its value equals any stored
                                                    ' index.
                                                    If curTheme(l) = curDataSource(n).Data(.SerThm(s).ThemeColID, row) Then valid = True
                                                Next
                                                If valid = False Then Continue For
                                            Case 0 ' condition could not be met
                                                Continue For
                                            Case Else 'abort plotting, something not right here
                                                Continue For
                                        End Select
                                        'apply x axis value
                                        If .XAxisColID = -1 Then
                                            ' An x column of -1 uses the row index as the x value.
                                            CurX = row
                                        ElseIf .XAxisColID <> -2 Then
                                            CurX = curDataSource(n).Data(.XAxisColID, row)
                                        End If

                                        If .SerThm(s).YColID <> -1 Then
                                            CurY = curDataSource(n).Data(.SerThm(s).YColID, row)
                                        End If
                                End Select
                                ' A Y value of BADVAL marks a missing reading. Such rows get
                                ' no slot in drawpoints, so the line joins the points on either
                                ' side of the gap, and lastPoint counts only the points that were
                                ' kept.
                                If CurY <> BADVAL Then 'only add good data to line series
                                    lastPoint = lastPoint + 1
                                    ' For example, with x 50, scale 10, calcMin 2 and CurX 5, the
                                    ' point lands at 50 + 10 * 3 = 80.
                                    drawpoints(lastPoint).X = CL.drw.x + Convert.ToSingle((.Axes(0).calcScale * (CurX - .Axes(0).calcMin)))
                                    ' Screen Y grows downward, so the value is measured up from
                                    ' the bottom of the drawing area. For example, with y 100, ht
                                    ' 400, scale 2, calcMin 0 and CurY 50, the point lands at 100
                                    ' + 400 - 100 = 400.
                                    drawpoints(lastPoint).Y = CL.drw.y + CL.drw.ht - Convert.ToSingle(.Axes(.SerThm(s).YAxisID + 1).calcScale * (CurY - .Axes(.SerThm(s).YAxisID + 1).calcMin))
                                End If
                            Next

                            ' This cuts drawpoints down to the kept points. When no row was kept,
                            ' lastPoint is -1 and the array becomes empty, so the line, circle and
                            ' shape loops below draw nothing.
                            ReDim Preserve drawpoints(lastPoint)
                            'add each series ----------------------------------------------------------------------------------
                            If (.SerThm(s).SeriesType And modPLOTSY.eSeriesType.Line) = modPLOTSY.eSeriesType.Line Then
                                ' DrawLines needs at least two points, and lastPoint >= 1 means two
                                ' or more were kept.
                                If lastPoint >= 1 Then gr.DrawLines(pen, drawpoints)
                            End If
                            If (.SerThm(s).SeriesType And modPLOTSY.eSeriesType.Bar) = modPLOTSY.eSeriesType.Bar Then
                                'bar series.
                                If .GraphType = modPLOTSY.eGraphType.RecordID Then
                                    curBarSeries = curBarSeries - 1
                                    If .SerThm(s).YColID <> -1 Then
                                        SetBrush(.SerThm(s).ColorID, cmbOverlayMode.SelectedIndex, n, sbr)
                                        SetPen(.SerThm(s).ShapeOutColorID, -2, cmbOverlayMode.SelectedIndex, n, ptc)
                                        'vertical color series
                                        Dim y1 As Single = CL.drw.y + CL.drw.ht - Convert.ToSingle(.Axes(.SerThm(s).YAxisID + 1).calcScale * (0 - .Axes(.SerThm(s).YAxisID + 1).calcMin))
                                        Dim Rect1 As RectangleF
                                        ' Bars take the row index as x and draw every row, without
                                        ' the theme filter.
                                        For x = 0 To curDataSource(n).Data.GetUpperBound(1)
                                            CurX = x
                                            CurY = curDataSource(n).Data(.SerThm(s).YColID, x)
                                            ' Bars start 0.1 of an x unit into the row's slot.
                                            ' Together with the 0.8 shared width, this leaves a
                                            ' gap of 0.1 on each side.
                                            Rect1.X = CL.drw.x + Convert.ToSingle(.Axes(0).calcScale * (CurX - .Axes(0).calcMin) + (.Axes(0).calcScale * 0.1))
                                            Rect1.Height = Convert.ToSingle(.Axes(.SerThm(s).YAxisID + 1).calcScale * CurY)
                                            Rect1.Y = y1 - Rect1.Height
                                            Rect1.Width = calcBarWidth
                                            ' Each series is shifted by its slot. For example,
                                            ' with scale 40, width 16 and slot 1, the bar starts 4
                                            ' + 16 = 20 units into its x unit.
                                            Rect1.X = Rect1.X + curBarSeries * Rect1.Width
                                            gr.FillRectangle(sbr, Rect1)
                                            gr.DrawRectangle(ptc, Rect1.X, Rect1.Y, Rect1.Width, Rect1.Height)
                                        Next
                                    End If
                                End If
                            End If

                            If (.SerThm(s).SeriesType And modPLOTSY.eSeriesType.Point) = modPLOTSY.eSeriesType.Point Then
                                If .SerThm(s).ShapeType <> 0 Then
                                    If (.SerThm(s).ShapeType And modPLOTSY.eShape.font) <> modPLOTSY.eShape.font Then
                                        SetBrush(.SerThm(s).ColorID, cmbOverlayMode.SelectedIndex, n, brs)
                                        SetPen(.SerThm(s).ShapeOutColorID, -2, cmbOverlayMode.SelectedIndex, n, ptc)
                                    End If
                                    Dim ShapeSize As Single = .SerThm(s).ShapeSize
                                    If (.SerThm(s).ShapeType And modPLOTSY.eShape.circle) = modPLOTSY.eShape.circle Then
                                        ' Circles are centred on the point with radius ShapeSize.
                                        ' For example, a ShapeSize of 3 gives a 6 by 6 box
                                        ' starting at X - 3, Y - 3.
                                        For p = 0 To drawpoints.GetUpperBound(0)
                                            If (.SerThm(s).ShapeType And modPLOTSY.eShape.filled) = modPLOTSY.eShape.filled Then
                                                gr.FillEllipse(brs, drawpoints(p).X - ShapeSize, drawpoints(p).Y - ShapeSize, ShapeSize * 2, ShapeSize * 2)
                                            End If
                                            If (.SerThm(s).ShapeType And modPLOTSY.eShape.outline) = modPLOTSY.eShape.outline Then
                                                gr.DrawEllipse(ptc, drawpoints(p).X - ShapeSize, drawpoints(p).Y - ShapeSize, ShapeSize * 2, ShapeSize * 2)
                                            End If
                                        Next
                                    Else
                                        'get non-circle shape for series
                                        Dim Shapepoints() As PointF = {}
                                        ' MakeShape returns offsets around the origin. The same
                                        ' buffer is moved to each point in turn and drawn.
                                        modPLOTSY.MakeShape(ShapeSize, .SerThm(s).ShapeType, Shapepoints)
                                        'display created shape in the correct location
                                        Dim shapes(Shapepoints.GetUpperBound(0)) As PointF
                                        For a = 0 To drawpoints.GetUpperBound(0)
                                            For b As Integer = 0 To shapes.Length - 1
                                                shapes(b).X = drawpoints(a).X + Shapepoints(b).X
                                                shapes(b).Y = drawpoints(a).Y + Shapepoints(b).Y
                                            Next
                                            ' FillPolygon and DrawPolygon are called only when the
                                            ' shape has points.
                                            If shapes.Length > 0 Then
                                                If (.SerThm(s).ShapeType And modPLOTSY.eShape.filled) = modPLOTSY.eShape.filled Then gr.FillPolygon(brs, shapes)
                                                If (.SerThm(s).ShapeType And modPLOTSY.eShape.outline) = modPLOTSY.eShape.outline Then gr.DrawPolygon(ptc, shapes)
                                            End If
                                        Next
                                    End If
                                End If
                            End If

                        End If
                    Next ' .series
                End If
            End With
        Next 'gotodatasource

        'Draw and cleanup
        gr.ResetClip()
        cr.Dispose()

        pen.Dispose()
        ptc.Dispose()
        sbr.Dispose()
        brs.Dispose()

    End Sub


    ''' <summary>
    ''' Private Sub DrawLegend draws a Legend object using the contents of the inherited graphicstemplate object. Counted successfully.
    ''' </summary>
    ''' <param name="gr">Inherited graphics object to draw on</param>
    ''' <param name="CurRuns">inherited array of current runs to pick up series and graph templates by</param>
    ''' <remarks>Legends collectititle includes runcode , or other database information leading to confusion
    '''   Also Labels each series in each graph using its name.</remarks>
    Private Sub DrawLegend(ByRef gr As Graphics, ByVal CurRuns() As modPLOTSY.clsDataSource)

        Dim x, r, h As Single
        Dim rb As Drawing.SolidBrush
        Dim pn As Drawing.Pen
        Dim bc As Drawing.SolidBrush
        Dim fntSerThm As Drawing.Font
        Dim fntTitle As Drawing.Font
        Dim txtbrush As SolidBrush
        Dim ptc As System.Drawing.Pen

        Dim CurGraph As clsGraph = modPLOTSY.Graph(CurRuns(0).curGraphTemplateID)
        ' Fonts and text colour come from the first source's template. When that template's
        ' AppTypeID is -1, no legend is drawn.
        If CurGraph.AppTypeID = -1 Then Exit Sub
        rb = New Drawing.SolidBrush(Color.Beige)
        ptc = New System.Drawing.Pen(System.Drawing.Color.Beige)
        pn = New Drawing.Pen(Color.Beige)
        bc = New Drawing.SolidBrush(Color.Beige)
        'Set and read variables and settings in preparation for drawing.
        'initialise the font.
        fntSerThm = New Font(modPLOTSY.Fonts(CurGraph.LegendFontID).fnt.FontFamily, modPLOTSY.Fonts(CurGraph.LegendFontID).fnt.Size * CL.txtscl, modPLOTSY.Fonts(CurGraph.LegendFontID).fnt.Style)
        fntTitle = New Font(modPLOTSY.Fonts(CurGraph.LegendTitleFontID).fnt.FontFamily, modPLOTSY.Fonts(CurGraph.LegendTitleFontID).fnt.Size * CL.txtscl, modPLOTSY.Fonts(CurGraph.LegendTitleFontID).fnt.Style)
        'initialise the brush.
        txtbrush = New SolidBrush(modPLOTSY.Colours(CurGraph.LegendColourID).colour)
        Dim txtf As New StringFormat
        txtf.Alignment = StringAlignment.Near
        txtf.LineAlignment = StringAlignment.Center

        'get height of a single line
        Dim textsize As SizeF = gr.MeasureString("A", fntSerThm)
        h = textsize.Height 'get size of normal font, no modifiers
        ' r is the vertical centre of the current legend row, starting one row below the top of
        ' the legend area.
        r = CL.lgd.y + h
        x = CL.lgd.x + 100
        'End of Set-Up code.

        For i As Integer = 0 To CurRuns.GetUpperBound(0) 'series legend drawing code goes here
            Dim CurG As clsGraph = modPLOTSY.Graph(CurRuns(i).curGraphTemplateID) 'Short name for current graph

            For j As Integer = 0 To CurG.SerThm.GetUpperBound(0)
                'Add room for a New Column
                If r + h > CL.lgd.y + CL.lgd.ht Then
                    r = CL.lgd.y + h + h
                    x = x + 2500
                End If

                ' A title for each source goes before its first series, with 50 units of space
                ' above and below it.
                If j = 0 Then
                    'Add run legend title
                    r = r + h + 50
                    gr.DrawString(CurRuns(i).ToString(), fntTitle, txtbrush, x, r - h, txtf)
                    r = r + 50
                End If

                ' In BarSeries graphs, only non-cluster bar series get a legend entry.
                If CurG.SerThm(j).SeriesKind = modPLOTSY.eSeriesKind.Cluster And CurG.GraphType = modPLOTSY.eGraphType.BarSeries Then 'no cluster series in barchart
                    Continue For
                ElseIf (CurG.SerThm(j).SeriesType And modPLOTSY.eSeriesType.Bar) <> modPLOTSY.eSeriesType.Bar And CurG.GraphType = modPLOTSY.eGraphType.BarSeries Then 'thematic barchart doesnt support lines
                    Continue For
                End If

                'Draw legend for series
                If (CurG.SerThm(j).SeriesType And modPLOTSY.eSeriesType.Line) = modPLOTSY.eSeriesType.Line Then
                    'DrawSeries Line
                    SetPen(CurG.SerThm(j).ColorID, CurG.SerThm(j).LineTypeID, cmbOverlayMode.SelectedIndex, i, pn)
                    ' The line sample spans x+100 to x+350, the bar sample x+150 to x+300, and
                    ' markers are centred at x+225. All samples share one centre, and names start
                    ' at x+400.
                    gr.DrawLine(pn, x + 100, r, x + 350, r)
                End If

                If (CurG.SerThm(j).SeriesType And modPLOTSY.eSeriesType.Bar) = modPLOTSY.eSeriesType.Bar Then
                    SetBrush(CurG.SerThm(j).ColorID, cmbOverlayMode.SelectedIndex, i, rb)
                    SetPen(CurG.SerThm(j).ShapeOutColorID, -2, cmbOverlayMode.SelectedIndex, i, ptc)
                    'vertical color series
                    Dim Rect As New RectangleF
                    Rect.X = x + 150
                    ' The bar sample is 80% of a row high and centred on the row.
                    Rect.Y = r - (h * 0.4F)
                    Rect.Width = 150
                    Rect.Height = h * 0.8F
                    gr.FillRectangle(rb, Rect)
                    ' DrawRectangle is given the sample rounded to whole units.
                    Dim sampleRect As New Rectangle(Convert.ToInt32(Rect.Location.X), Convert.ToInt32(Rect.Location.Y), Convert.ToInt32(Rect.Size.Width), Convert.ToInt32(Rect.Size.Height))
                    gr.DrawRectangle(ptc, sampleRect)
                End If

                If (CurG.SerThm(j).SeriesType And modPLOTSY.eSeriesType.Point) = modPLOTSY.eSeriesType.Point Then
                    SetBrush(CurG.SerThm(j).ColorID, cmbOverlayMode.SelectedIndex, i, bc)
                    SetPen(CurG.SerThm(j).ShapeOutColorID, -2, cmbOverlayMode.SelectedIndex, i, ptc)
                    Dim ShapeSize As Single = Convert.ToSingle(CurG.SerThm(j).ShapeSize)
                    Dim ShapeType As modPLOTSY.eShape = CurG.SerThm(j).ShapeType
                    If (ShapeType And modPLOTSY.eShape.circle) = modPLOTSY.eShape.circle Then
                        If (ShapeType And modPLOTSY.eShape.filled) = modPLOTSY.eShape.filled Then gr.FillEllipse(bc, x + 225 - ShapeSize, r - ShapeSize, ShapeSize * 2, ShapeSize * 2)
                        If (ShapeType And modPLOTSY.eShape.outline) = modPLOTSY.eShape.outline Then gr.DrawEllipse(ptc, x + 225 - ShapeSize, r - ShapeSize, ShapeSize * 2, ShapeSize * 2)
                    Else
                        'get non-circle shape for series
                        Dim Shapepoints() As PointF = {}
                        modPLOTSY.MakeShape(ShapeSize, ShapeType, Shapepoints)
                        'display created shape in the correct location
                        Dim shapes(Shapepoints.GetUpperBound(0)) As PointF
                        For b As Integer = 0 To shapes.Length - 1
                            shapes(b).X = x + 225 + Shapepoints(b).X
                            shapes(b).Y = r + Shapepoints(b).Y
                        Next
                        If shapes.Length > 0 Then
                            If (ShapeType And modPLOTSY.eShape.filled) = modPLOTSY.eShape.filled Then gr.FillPolygon(bc, shapes)
                            If (ShapeType And modPLOTSY.eShape.outline) = modPLOTSY.eShape.outline Then gr.DrawPolygon(ptc, shapes)
                        End If
                    End If
                End If

                Dim displayname As String = modPLOTSY.UpdateSeriesName(modPLOTSY.Graph(CurRuns(i).curGraphTemplateID), CurG.SerThm(j), i)
                ' When a template has only one series and several sources are shown, the source's
                ' name replaces the series name so the overlays can be told apart.
                If CurG.SerThm.GetUpperBound(0) = 0 And CurRuns.GetUpperBound(0) > 0 Then displayname = CurRuns(i).ToString
                gr.DrawString(displayname, fntSerThm, txtbrush, x + 400, r, txtf)
                r = r + h
            Next j
        Next 'End of Series Information drawing using text labels and lines inside legend borders.

        'Clear memory, as these are unmanaged resources.
        txtf.Dispose()
        fntSerThm.Dispose()
        fntTitle.Dispose()
        txtbrush.Dispose()
        pn.Dispose()
        ptc.Dispose()
        rb.Dispose()
        bc.Dispose()
        CurGraph = Nothing
    End Sub

End Class
