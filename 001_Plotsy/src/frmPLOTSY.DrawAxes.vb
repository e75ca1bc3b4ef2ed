' Draws a chart's axis titles, major and minor tick marks with their value labels, grid lines and
' clustered bars onto a GDI+ Graphics surface. Every routine reads layout rectangles from CL (ax,
' ay1 and ay2 for the axis bands, drw for the plot area) and each axis's precomputed calcMin,
' calcMax, calcInc and calcScale, so those must be filled in before anything here runs. Axis 0 is
' horizontal and maps values rightwards from drw.x; axes 1 and 2 are vertical and map values
' upwards from the bottom of drw. SetBrush and SetPen recolour the drawing tools for each data
' source and overlay mode, and the bar routine calls them before filling each bar.
Option Compare Text

Imports System.Drawing.Drawing2D

Imports Plotsy.modPLOTSY

Partial Public Class frmPLOTSY
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Draws one axis: a title centred along the axis, then a major tick and label at every calcInc
    ''' step from calcMin to calcMax, with optional minor ticks between them. Only the first data
    ''' source's template and data are consulted. Label text depends on the graph type: record
    ''' numbers or column values for RecordID graphs, visible cluster series names for BarSeries
    ''' graphs, and scaled values otherwise.
    ''' </summary>
    Private Sub DrawAxis(ByRef gr As Graphics, ByVal AxisID As Integer, ByVal curDataSource() As clsDataSource, Optional ByVal ClearArea As Boolean = False)
        ' The method does nothing when there is no graph template, no application type, an axis
        ' index beyond the template's axes, or a zero scale. A zero scale would put every tick at
        ' the same position.
        If curDataSource(0).curGraphTemplateID = -1 Then Return

        Dim curGraph As clsGraph = Graph(curDataSource(0).curGraphTemplateID)
        If curGraph.AppTypeID = -1 Then Return
        If AxisID > curGraph.Axes.GetUpperBound(0) Then Return

        Dim curAxis As clsAxis = curGraph.Axes(AxisID)
        If curAxis.calcScale = 0 Then Return

        Dim sa As Integer
        Dim sd As String
        Dim brAxisTitle As Brush
        Dim brAxisText As Brush
        Dim frAxis As Font
        Dim frValue As Font
        Dim sfAxis As StringFormat
        Dim cur As Double
        Dim curMinor As Double
        Dim va As Double
        Dim i As Integer

        Dim penMinorTic As Pen
        Dim penTic As Pen

        Dim axisX As Single
        Dim axisX0 As Single
        Dim ticX0 As Single
        Dim ticX1 As Single
        Dim axisXLabel As Single
        Dim tmpY As Single


        ' When ClearArea is set, the band belonging to this axis is blanked with WhiteSmoke before
        ' drawing, so earlier ticks and labels do not show through. An AxisID outside 0 to 2
        ' leaves tmpRct empty.
        If ClearArea Then
            Dim tmpRct As RectangleF
            Select Case AxisID
                Case 0
                    PosToRectF(CL.ax, tmpRct)
                Case 1
                    PosToRectF(CL.ay1, tmpRct)
                Case 2
                    PosToRectF(CL.ay2, tmpRct)
            End Select
            gr.FillRectangle(Brushes.WhiteSmoke, tmpRct)
        End If

        sfAxis = New StringFormat
        sfAxis.Alignment = StringAlignment.Center
        sfAxis.LineAlignment = StringAlignment.Center

        frAxis = New Font(Fonts(curAxis.TitleFontID).fnt.FontFamily, Fonts(curAxis.TitleFontID).fnt.Size * CL.txtscl, Fonts(curAxis.TitleFontID).fnt.Style)
        brAxisTitle = New SolidBrush(Colours(curAxis.TitleColourID).colour)

        '' axis title

        Dim tmpTitleText As String = ""
        ' For BarSeries graphs, a Y1 title containing a backslash is treated as two titles: the
        ' text after the backslash goes on the X axis and the text before it on the Y1 axis. For
        ' example, "Region \ Sales" gives "Sales" for axis 0 and "Region" for axis 1. The [Y1Unit]
        ' field is removed before splitting.
        If Graph(curDataSource(0).curGraphTemplateID).GraphType = eGraphType.BarSeries AndAlso Graph(curDataSource(0).curGraphTemplateID).Axes.GetUpperBound(0) >= 1 AndAlso UpdateGraphFields(Graph(curDataSource(0).curGraphTemplateID).Axes(1).TitleText, Graph(curDataSource(0).curGraphTemplateID)).Contains("\") Then
            tmpTitleText = UpdateGraphFields(Graph(curDataSource(0).curGraphTemplateID).Axes(1).TitleText.Replace("[Y1Unit]", ""), Graph(curDataSource(0).curGraphTemplateID))
            If AxisID = 0 Then
                tmpTitleText = tmpTitleText.Split(CChar("\"))(1).Trim
            ElseIf AxisID = 1 Then
                tmpTitleText = tmpTitleText.Split(CChar("\"))(0).Trim
            End If
        Else

            tmpTitleText = curAxis.TitleText
            tmpTitleText = UpdateGraphFields(tmpTitleText, Graph(curDataSource(0).curGraphTemplateID))
        End If

        '' centred title

        tmpY = CSng((curAxis.calcMax - curAxis.calcMin) / 2 * curAxis.calcScale)
        ' tmpY is half the axis length in drawing units (value span times calcScale), so each
        ' title is placed at the midpoint of its axis.
        Select Case AxisID
            Case 0
                gr.DrawString(tmpTitleText, frAxis, brAxisTitle, CL.ax.x + tmpY, CL.ax.y + CL.ax.ht * 0.75F, sfAxis)
            Case 1
                ' The vertical axes translate the origin to the title's centre and rotate by -90
                ' degrees, so the text reads bottom to top. Y1 sits a quarter of the way into its
                ' band and Y2 three quarters of the way in.
                gr.TranslateTransform(CSng(CL.ay1.x + CL.ay1.wd * 0.25F), CL.ay1.y + CL.ay1.ht - tmpY)
                gr.RotateTransform(-90)
                gr.DrawString(tmpTitleText, frAxis, brAxisTitle, 0, 0, sfAxis)
            Case 2
                gr.TranslateTransform(CSng(CL.ay2.x + CL.ay2.wd * 0.75F), CL.ay2.y + CL.ay2.ht - tmpY)
                gr.RotateTransform(-90)
                gr.DrawString(tmpTitleText, frAxis, brAxisTitle, 0, 0, sfAxis)
        End Select
        frAxis.Dispose()
        brAxisTitle.Dispose()


        '' scaling

        gr.ResetTransform()
        ' Resetting first discards the title rotation. Everything drawn after this point is in
        ' layout units divided by CL.scale.
        gr.ScaleTransform(1.0F / CL.scale, 1.0F / CL.scale)

        penTic = New Pen(Colours(curAxis.TicColourID).colour, CSng(LineStyle(curAxis.TicLineTypeID).Thickness))
        penTic.DashStyle = LineStyle(curAxis.TicLineTypeID).LineTypeID

        penMinorTic = New Pen(Colours(curAxis.TicMinorColourID).colour, CSng(LineStyle(curAxis.TicMinorLineTypeID).Thickness))
        penMinorTic.DashStyle = LineStyle(curAxis.TicMinorLineTypeID).LineTypeID

        frValue = New Font(Fonts(curAxis.ScaleFontID).fnt.FontFamily, Fonts(curAxis.ScaleFontID).fnt.Size * CL.txtscl, Fonts(curAxis.ScaleFontID).fnt.Style)
        brAxisText = New SolidBrush(Colours(curAxis.ScaleColourID).colour)

        sd = curAxis.calcFmt

        ' axisX0 and axisX bound a major tick across the axis line, and ticX0 and ticX1 bound a
        ' minor tick that is half as long on each side. For axis 0 they are y coordinates. For
        ' example, with ax.y = 500, TicSizeLeft = 10 and TicSizeRight = 4, major ticks run from
        ' 510 to 496, minor ticks from 505 to 498, and labels hang below at y = 530.
        Select Case AxisID
            Case 0
                axisX0 = CL.ax.y + curAxis.TicSizeLeft
                axisX = axisX0 - curAxis.TicSizeRight - curAxis.TicSizeLeft
                ticX0 = CL.ax.y + curAxis.TicSizeLeft / 2
                ticX1 = ticX0 - curAxis.TicSizeLeft / 2 - curAxis.TicSizeRight / 2
                axisXLabel = axisX0 + 20
                sfAxis.LineAlignment = StringAlignment.Near
                sfAxis.Alignment = StringAlignment.Center
            Case 1
                axisX0 = CL.ay1.x + CL.ay1.wd - curAxis.TicSizeLeft
                axisX = axisX0 + curAxis.TicSizeLeft + curAxis.TicSizeRight
                ticX0 = CL.ay1.x + CL.ay1.wd - curAxis.TicSizeLeft / 2
                ticX1 = ticX0 + curAxis.TicSizeLeft / 2 + curAxis.TicSizeRight / 2
                axisXLabel = axisX0 - 20
                sfAxis.LineAlignment = StringAlignment.Center
                sfAxis.Alignment = StringAlignment.Far
            Case 2
                sfAxis.LineAlignment = StringAlignment.Center
                sfAxis.Alignment = StringAlignment.Near
                axisX0 = CL.ay2.x - curAxis.TicSizeLeft
                axisX = axisX0 + curAxis.TicSizeLeft + curAxis.TicSizeRight
                ticX0 = CL.ay2.x + curAxis.TicSizeLeft / 2
                ticX1 = ticX0 - curAxis.TicSizeLeft / 2 - curAxis.TicSizeRight / 2
                axisXLabel = axisX + 20

        End Select

        ' A non-empty ScaleFormat on the axis overrides the computed calcFmt.
        If curAxis.ScaleFormat <> "" Then sd = curAxis.ScaleFormat

        ' The format is tried on a sample number, and any format that throws is replaced by an
        ' empty string, which gives default number formatting. This keeps a bad format from
        ' aborting the label loop.
        Try
            Dim test As String = (1.1).ToString(sd)
        Catch ex As Exception
            sd = ""
        End Try

        cur = curAxis.calcMin
        va = 0

        ' A positive increment is required; with zero or a negative value the stepping loop below
        ' would never pass calcMax. Ticks land at calcMin, calcMin + calcInc, and so on up to
        ' calcMax inclusive.
        If curAxis.calcInc > 0 Then
            Do While cur <= curAxis.calcMax
                If AxisID = 0 Then
                    'Draw Axis-Scale Tic Mark
                    gr.DrawLine(penTic, CSng(CL.drw.x + curAxis.calcScale * (cur - curAxis.calcMin)), axisX0, CSng(CL.drw.x + curAxis.calcScale * (cur - curAxis.calcMin)), axisX)
                    ' RecordID labels are centred in the interval to the right of each tick (cur +
                    ' calcInc/2), not on the tick itself. When XAxisColID is -1 the record number
                    ' is shown; otherwise the value from that column of the record is shown.
                    If Graph(curDataSource(0).curGraphTemplateID).GraphType = eGraphType.RecordID Then
                        ' The last tick has no interval after it, so it gets no label. Ticks past
                        ' the last record (Data's second dimension) are also left unlabelled. For
                        ' example, calcMin 0, calcInc 1 and calcMax 5 label ticks 0 to 4.
                        If cur <= curAxis.calcMax - curAxis.calcInc Then
                            If cur <= curDataSource(0).Data.GetUpperBound(1) Then
                                'DataColumn Label.
                                If Graph(curDataSource(0).curGraphTemplateID).XAxisColID = -1 Then
                                    gr.DrawString(CType(cur, Integer).ToString(sd), frValue, brAxisText, CSng(CL.drw.x + curAxis.calcScale * (cur + curAxis.calcInc / 2 - curAxis.calcMin)), axisXLabel, sfAxis)
                                Else
                                    gr.DrawString(curDataSource(0).Data(Graph(curDataSource(0).curGraphTemplateID).XAxisColID, CType(cur, Integer)).ToString(sd), frValue, brAxisText, CSng(CL.drw.x + curAxis.calcScale * (cur + curAxis.calcInc / 2 - curAxis.calcMin)), axisXLabel, sfAxis)
                                End If
                            End If
                        End If
                    ElseIf Graph(curDataSource(0).curGraphTemplateID).GraphType = eGraphType.BarSeries Then
                        ' sa counts visible cluster series in template order, starting at -1. The
                        ' tick whose value equals that count gets the series name, centred in its
                        ' interval. The Y1 unit text is stripped from the name.
                        sa = -1
                        If Graph(curDataSource(0).curGraphTemplateID).Axes.GetUpperBound(0) >= 1 Then
                            Dim sAxisUnit As String = UpdateGraphFields(Graph(curDataSource(0).curGraphTemplateID).Axes(1).TitleText.Replace("[Y1Unit]", ""), Graph(curDataSource(0).curGraphTemplateID))
                            For i = 0 To Graph(curDataSource(0).curGraphTemplateID).SerThm.GetUpperBound(0)
                                If Graph(curDataSource(0).curGraphTemplateID).SerThm(i).SeriesKind = eSeriesKind.Cluster Then
                                    If (Graph(curDataSource(0).curGraphTemplateID).SerThm(i).SeriesType And eSeriesType.Visible) = eSeriesType.Visible Then
                                        sa = sa + 1
                                        If sa = cur Then
                                            Dim lblxaxis As String = ""
                                            lblxaxis = UpdateSeriesName(Graph(curDataSource(0).curGraphTemplateID), Graph(curDataSource(0).curGraphTemplateID).SerThm(i), 0)
                                            lblxaxis = lblxaxis.Replace(sAxisUnit, "")


                                            'DataColumn Label.
                                            gr.DrawString(lblxaxis, frValue, brAxisText, CSng(CL.drw.x + curAxis.calcScale * (cur + curAxis.calcInc / 2 - curAxis.calcMin)), axisXLabel, sfAxis)
                                            Exit For
                                        End If
                                    End If
                                End If
                            Next
                        End If

                    Else
                        'DataPoint Label.
                        gr.DrawString((cur / curAxis.ScaleDivisorCalc).ToString(sd), frValue, brAxisText, CSng(CL.drw.x + curAxis.calcScale * (cur - curAxis.calcMin)), axisXLabel, sfAxis)
                    End If
                Else
                    'Draw Axis-Scale Tic Mark
                    gr.DrawLine(penTic, axisX0, CSng(CL.drw.y + CL.drw.ht - curAxis.calcScale * (cur - curAxis.calcMin)), axisX, CSng(CL.drw.y + CL.drw.ht - curAxis.calcScale * (cur - curAxis.calcMin)))
                    'DataPoint Label.
                    gr.DrawString((cur / curAxis.ScaleDivisorCalc).ToString(sd), frValue, brAxisText, axisXLabel, CSng(CL.drw.y + CL.drw.ht - curAxis.calcScale * (cur - curAxis.calcMin)), sfAxis)
                End If

                ' TicMinor is the number of minor intervals per major step, so TicMinor - 1 minor
                ' ticks are drawn. For example, calcInc 10 and TicMinor 5 give minor ticks at cur
                ' + 2, 4, 6 and 8. A value of 1 draws none, and ticks beyond calcMax are skipped.
                If curAxis.TicMinor > 0 Then
                    va = curAxis.calcInc / curAxis.TicMinor
                    For i = 1 To curAxis.TicMinor - 1
                        curMinor = cur + i * va
                        If curMinor <= curAxis.calcMax Then
                            If AxisID = 0 Then
                                gr.DrawLine(penMinorTic, CSng(CL.drw.x + curAxis.calcScale * (curMinor - curAxis.calcMin)), ticX0, CSng(CL.drw.x + curAxis.calcScale * (curMinor - curAxis.calcMin)), ticX1)
                            Else
                                gr.DrawLine(penMinorTic, ticX0, CSng(CL.drw.y + CL.drw.ht - curAxis.calcScale * (curMinor - curAxis.calcMin)), ticX1, CSng(CL.drw.y + CL.drw.ht - curAxis.calcScale * (curMinor - curAxis.calcMin)))
                            End If
                        End If
                    Next i
                End If

                cur = cur + curAxis.calcInc
            Loop
        End If

        frValue.Dispose()
        penTic.Dispose()
        brAxisText.Dispose()
        sfAxis.Dispose()

        curAxis = Nothing
        curGraph = Nothing
    End Sub

    ''' <summary>
    ''' Draws one grid line per major increment of the given axis, using the axis's grid colour and
    ''' line style. Lines are drawn only when GridOn is 1 and calcInc is positive.
    ''' </summary>
    Private Sub DrawGrid(ByRef gr As Graphics, ByVal curGraph As clsGraph, ByVal AxisID As Integer)
        Dim minx As Single
        Dim miny As Single
        Dim maxx As Single
        Dim maxy As Single
        Dim curpen As Pen

        Dim cur As Double
        Dim a2Scale As Single
        Dim a3Scale As Single
        With curGraph
            If .AppTypeID = -1 Then Return
            If AxisID > .Axes.GetUpperBound(0) Then Return

            With .Axes(AxisID)

                curpen = New Pen(Colours(.GridColourID).colour)
                curpen.Width = CSng(LineStyle(.GridLineTypeID).Thickness)
                curpen.DashStyle = LineStyle(.GridLineTypeID).LineTypeID

                ' The pen is created before this test and disposed after it, whether or not any
                ' line is drawn.
                If .calcInc > 0 AndAlso .GridOn = 1 Then
                    cur = .calcMin
                    Do While cur <= .calcMax
                        If AxisID = 0 Then
                            ' X-axis grid lines are vertical. They rise from the bottom of the
                            ' plot area by the taller of the Y1 and Y2 spans (scale times range).
                            ' A NaN scale or a missing third axis counts as zero height.
                            minx = CSng(CL.drw.x + .calcScale * (cur - .calcMin))
                            maxx = minx
                            maxy = CL.drw.y + CL.drw.ht

                            a2Scale = 0
                            a3Scale = 0

                            If Not Double.IsNaN(curGraph.Axes(1).calcScale) Then
                                a2Scale = CSng(curGraph.Axes(1).calcScale * (curGraph.Axes(1).calcMax - curGraph.Axes(1).calcMin))
                            End If
                            If curGraph.Axes.GetUpperBound(0) > 1 Then
                                If Not Double.IsNaN(curGraph.Axes(2).calcScale) Then
                                    a3Scale = CSng(curGraph.Axes(2).calcScale * (curGraph.Axes(2).calcMax - curGraph.Axes(2).calcMin))
                                End If
                            End If

                            miny = maxy - Math.Max(a2Scale, a3Scale)
                        Else
                            ' Y-axis grid lines are horizontal. They start at drw.x and run the
                            ' length of the X axis span.
                            minx = CL.drw.x
                            miny = CSng(CL.drw.y + CL.drw.ht - .calcScale * (cur - .calcMin))
                            maxx = minx + CSng(curGraph.Axes(0).calcScale * (curGraph.Axes(0).calcMax - curGraph.Axes(0).calcMin))
                            maxy = miny
                        End If
                        gr.DrawLine(curpen, minx, miny, maxx, maxy)
                        cur = cur + .calcInc
                    Loop
                End If
                curpen.Dispose()
            End With
        End With
    End Sub
    ''' <summary>
    ''' Replaces the caller's brush with a new one in the given colour, disposing the old brush
    ''' first. The ByRef parameter hands the new brush back. When the overlay combo is disabled,
    ''' mode 0 is forced.
    ''' </summary>
    Private Sub SetBrush(ByVal ColorID As Integer, ByVal OverlayMethod As Integer, ByVal DataSourceID As Integer, ByRef br As SolidBrush)
        br.Dispose()
        br = New SolidBrush(Colours(ColorID).colour)

        If cmbOverlayMode.Enabled = False Then OverlayMethod = 0

        Select Case OverlayMethod
            Case 1 'By Line
                ' Mode 1 ignores ColorID and takes the named colour "Line1", "Line2", and so on,
                ' for data source 0, 1, and so on.
                br.Color = Colours(LookupColourID("Line" & (DataSourceID + 1).ToString("0"))).colour
            Case 2 'By Line Style
            Case Else
                ' In the default mode every data source but the first is washed out: each channel
                ' becomes c \ 4 + 192, which falls between 192 and 255. For example, pure red
                ' (255, 0, 0) becomes (255, 192, 192).
                If DataSourceID <> 0 Then
                    br.Color = Color.FromArgb(255, br.Color.R \ 4 + 192, br.Color.G \ 4 + 192, br.Color.B \ 4 + 192)
                End If
        End Select
    End Sub
    ''' <summary>
    ''' Restyles an existing pen in place, following the same overlay rules as SetBrush. Mode 2
    ''' keeps the colour but takes the width and dash from the named line style for the data
    ''' source's "LineN" entry.
    ''' </summary>
    Private Sub SetPen(ByVal ColorID As Integer, ByVal LineTypeID As Integer, ByVal OverlayMethod As Integer, ByVal DataSourceID As Integer, ByRef curpen As Pen)
        If cmbOverlayMode.Enabled = False Then OverlayMethod = 0

        ' LineTypeID -2 marks a bar outline: a 10-unit solid pen. It is light grey for secondary
        ' sources in mode 0 and black in every other case; ColorID is ignored here.
        If LineTypeID = -2 Then
            curpen.Width = 10.0F
            curpen.DashStyle = DashStyle.Solid
            If OverlayMethod = 0 And DataSourceID <> 0 Then
                curpen.Color = Color.LightGray
            Else
                curpen.Color = Color.Black
            End If
        Else
            curpen.Color = Colours(ColorID).colour
            curpen.Width = CSng(LineStyle(LineTypeID).Thickness)
            curpen.DashStyle = LineStyle(LineTypeID).LineTypeID
            Select Case OverlayMethod
                Case 1 'By Line
                    curpen.Color = Colours(LookupColourID("Line" & (DataSourceID + 1).ToString("0"))).colour
                Case 2 'By Line Style
                    Dim idx As Integer = LookupLineStyleID("Line" & (DataSourceID + 1).ToString("0"))
                    curpen.Width = CSng(LineStyle(idx).Thickness)
                    curpen.DashStyle = LineStyle(idx).LineTypeID
                Case Else
                    If DataSourceID <> 0 Then
                        curpen.Color = Color.FromArgb(255, curpen.Color.R \ 4 + 192, curpen.Color.G \ 4 + 192, curpen.Color.B \ 4 + 192)
                    End If

            End Select
        End If
        ' The miter limit scales with the final width, and joins are rounded, so thick pens keep
        ' tidy corners.
        curpen.MiterLimit = curpen.Width * 1.25F
        curpen.LineJoin = LineJoin.Round
    End Sub


    ''' <summary>
    ''' Draws clustered bars for BarSeries graphs. Every bar series is paired with every cluster
    ''' series for every data source. A bar's height comes from the cluster's Y column, read at the
    ''' first record whose theme column equals the bar series' numeric theme value.
    ''' </summary>
    Private Sub DrawGraphSeriesBar(ByRef gr As Graphics, ByVal curDataSource() As clsDataSource)
        If curDataSource.GetUpperBound(0) = -1 Then Return
        If curDataSource(0).curGraphTemplateID = -1 Then Return

        Dim curGraph As clsGraph = Graph(curDataSource(0).curGraphTemplateID)

        Dim brbar As New SolidBrush(Color.Beige)
        Dim penBarOutline As New Pen(Color.Black)
        Dim rct As RectangleF
        ' Bars are clipped to the plot rectangle, so tall or negative bars cannot spill into the
        ' axis bands. The clip is reset before returning.
        PosToRectF(CL.drw, rct)
        Dim reg As New Region(rct)
        gr.Clip = reg


        ' Series indices are split by kind. An empty list is replaced by a single -1 entry so that
        ' the nested loops still run once.
        Dim clustSID() As Integer = {}, barSID() As Integer = {}
        For i = 0 To curGraph.SerThm.GetUpperBound(0)
            If curGraph.SerThm(i).SeriesKind = eSeriesKind.Cluster Then
                ReDim Preserve clustSID(clustSID.GetUpperBound(0) + 1)
                clustSID(clustSID.GetUpperBound(0)) = i
            ElseIf curGraph.SerThm(i).SeriesKind = eSeriesKind.Bar Then
                ReDim Preserve barSID(barSID.GetUpperBound(0) + 1)
                barSID(barSID.GetUpperBound(0)) = i
            End If
        Next
        If clustSID.GetUpperBound(0) = -1 Then
            ReDim clustSID(0)
            clustSID(0) = -1
        End If
        If barSID.GetUpperBound(0) = -1 Then
            ReDim barSID(0)
            barSID(0) = -1
        End If

        ' Each X unit reserves 80% of its width for bars, shared equally among every bar entry
        ' times every data source. For example, 3 bar series, 2 sources and calcScale 100 give 6
        ' slots of about 13.33 units each.
        Dim cSeriesWd As Single = 0
        Dim cCnt As Integer = 0
        For i = 0 To barSID.GetUpperBound(0)
            cCnt = cCnt + 1
        Next
        If cCnt > 0 Then
            cCnt = cCnt * (curDataSource.GetUpperBound(0) + 1)
            cSeriesWd = CSng(curGraph.Axes(0).calcScale * 0.8 / cCnt)
        End If

        For ds = 0 To curDataSource.GetUpperBound(0)
            If curDataSource(ds).Data Is Nothing Then Continue For
            Dim idCnt As Integer
            Dim idCnt2 As Integer = -1
            Dim cVal() As Double = {}
            For j = 0 To barSID.GetUpperBound(0)
                Dim serIndex As Integer = -1
                For k = 0 To clustSID.GetUpperBound(0)
                    cVal = {}
                    idCnt2 = -1
                    If barSID(j) <> -1 Then

                        idCnt = barSID(j)

                        ' A theme string of the form "a to b" yields a two-value range, with
                        ' idCnt2 set to -2 or -3 when an end is not numeric. A plain number yields
                        ' a single value.
                        If curGraph.SerThm(idCnt).ThemeString.Contains(" to ") Then
                            ReDim cVal(1)
                            idCnt2 = 1

                            Dim tmpAr() As String = curGraph.SerThm(idCnt).ThemeString.Replace(" to ", "|").Split(CChar("|"))
                            If IsNumeric(tmpAr(0)) Then
                                cVal(0) = CDbl(tmpAr(0))
                            Else
                                idCnt2 = -2
                            End If
                            If IsNumeric(tmpAr(1)) Then
                                cVal(1) = CDbl(tmpAr(1))
                            Else
                                idCnt2 = -3
                            End If
                        ElseIf IsNumeric(curGraph.SerThm(idCnt).ThemeString) Then
                            ReDim cVal(0)
                            idCnt2 = 2
                            Try
                                cVal(0) = CDbl(curGraph.SerThm(idCnt).ThemeString)
                            Catch ex As Exception
                                cVal(0) = 0
                            End Try
                        Else
                            idCnt2 = -3

                            ' Any other theme string is split on commas, semicolons and colons.
                            ' Each part that matches a word in the default theme column's lookup
                            ' contributes that word's index.
                            Dim tmpAr() As String = curGraph.SerThm(idCnt).ThemeString.Split(CChar(","), CChar(";"), CChar(":"))
                            If curGraph.defThemeColID <> -1 Then
                                For Each Value As String In tmpAr
                                    For c = 0 To AppInfo(curDataSource(ds).AppTypeID).Lookup(curGraph.defThemeColID).Words.GetUpperBound(0)
                                        If AppInfo(curDataSource(ds).AppTypeID).Lookup(curGraph.defThemeColID).Words(c) = Value Then
                                            ReDim Preserve cVal(cVal.GetUpperBound(0) + 1)
                                            cVal(cVal.GetUpperBound(0)) = c

                                            idCnt2 = 3
                                            Exit For
                                        End If
                                    Next
                                Next
                            End If

                        End If
                    Else
                        idCnt = clustSID(k)
                    End If

                    If idCnt <> -1 Then
                        If clustSID(k) <> -1 Then
                            ' A cluster's YAxisID 0 refers to Axes(1). Clusters pointing to a
                            ' missing axis, or to one with a zero scale or a non-positive range,
                            ' are skipped without drawing.
                            If curGraph.SerThm(clustSID(k)).YAxisID < 0 OrElse curGraph.SerThm(clustSID(k)).YAxisID + 1 > curGraph.Axes.GetUpperBound(0) Then
                                Continue For
                            ElseIf curGraph.Axes(curGraph.SerThm(clustSID(k)).YAxisID + 1).calcScale = 0 Then
                                Continue For
                            ElseIf curGraph.Axes(curGraph.SerThm(clustSID(k)).YAxisID + 1).calcMax - curGraph.Axes(curGraph.SerThm(clustSID(k)).YAxisID + 1).calcMin <= 0 Then
                                Continue For
                            End If

                        End If

                        If curGraph.GraphType = eGraphType.BarSeries AndAlso barSID(j) <> -1 AndAlso clustSID(k) <> -1 Then
                            ' maxy is the pixel row of value 0 on the cluster's Y axis, so bars
                            ' grow up from zero, and negative values give a negative height.
                            Dim maxy As Single = CL.drw.y + CL.drw.ht - CSng(curGraph.Axes(curGraph.SerThm(clustSID(k)).YAxisID + 1).calcScale * (0 - curGraph.Axes(curGraph.SerThm(clustSID(k)).YAxisID + 1).calcMin))
                            Dim barColIdx As Integer = -1
                            ' Only numeric theme strings can match. Without a matching record,
                            ' barColIdx stays -1 and no bar is drawn for this pairing.
                            For i = 0 To curDataSource(ds).Data.GetUpperBound(1)
                                If IsNumeric(curGraph.SerThm(barSID(j)).ThemeString) Then
                                    If curDataSource(ds).Data(curGraph.SerThm(barSID(j)).ThemeColID, i) = CDbl(curGraph.SerThm(barSID(j)).ThemeString) Then
                                        barColIdx = i
                                        Exit For
                                    End If
                                End If
                            Next
                            If barColIdx <> -1 And curGraph.SerThm(clustSID(k)).YColID <> -1 Then
                                SetBrush(curGraph.SerThm(barSID(j)).ColorID, cmbOverlayMode.SelectedIndex, ds, brbar)
                                SetPen(curGraph.SerThm(barSID(j)).ShapeOutColorID, -2, cmbOverlayMode.SelectedIndex, ds, penBarOutline)

                                Dim x As Double = k
                                Dim y As Double = CDbl(curDataSource(ds).Data(curGraph.SerThm(clustSID(k)).YColID, barColIdx))

                                Dim recBars As New RectangleF()
                                ' A bar's left edge is cluster k's position on the X axis plus a
                                ' 10% margin. It is then offset by k times the source count, by j
                                ' bar widths, and by the source's block of bar widths. For
                                ' example, with k = 0, j = 1, ds = 1, 3 bar series and a width of
                                ' 13.33, the offset is 13.33 + 40 = 53.33.
                                recBars.X = CL.drw.x + CSng(curGraph.Axes(0).calcScale * (x - curGraph.Axes(0).calcMin) + curGraph.Axes(0).calcScale * 0.1)
                                recBars.Height = CSng(curGraph.Axes(curGraph.SerThm(clustSID(k)).YAxisID + 1).calcScale * y)
                                recBars.Y = maxy - recBars.Height
                                recBars.Width = cSeriesWd
                                recBars.X = recBars.X + (k * curDataSource.GetLength(0) + j * recBars.Width)

                                recBars.X = recBars.X + (ds * (barSID.GetUpperBound(0) + 1)) * cSeriesWd


                                gr.FillRectangle(brbar, recBars)
                                gr.DrawRectangle(penBarOutline, recBars.X, recBars.Y, recBars.Width, recBars.Height)
                            End If
                        End If
                    End If
                Next
            Next
        Next


        gr.ResetClip()
        reg.Dispose()

        penBarOutline.Dispose()
        brbar.Dispose()

        curGraph = Nothing
    End Sub

End Class
