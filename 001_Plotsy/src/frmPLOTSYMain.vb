Option Compare Text

Imports System.IO.Path
Imports System.Runtime.InteropServices
Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D

Partial Public Class frmPLOTSY
    Inherits Form

    Private Const Unitless As String = "Unitless"

    ''' <summary>
    ''' Fills CL with paper size and item positions in page units from the chosen layout. -1 leaves
    ''' CL as it was.
    ''' </summary>
    Private Sub CalcPageLayout(ByVal LayoutID As Integer, Optional ByVal XOffset As Single = 0, Optional ByVal YOffset As Single = 0)
        'bproc - calculate when layout is selected.
        'bgoal - calculate display coordinates of all items in template
        Dim i As Integer                 'index var
        Dim WrkPos As typPos        'tmp var

        If LayoutID = -1 Then Exit Sub

        'set paper size, but correct if explicitly specified
        CL.paperWd = gPageWidth
        CL.paperHT = gPageHeight
        ' Borders are cleared first because each border item is appended. Graph, table, header,
        ' footer and legend keep only the last item of their type.
        ReDim CL.border(-1)
        With Layouts(LayoutID)
            'check for global paper override.  if 0, then leave as default
            If .PageHeight <> 0 Then CL.paperHT = .PageHeight
            If .PageWidth <> 0 Then CL.paperWd = .PageWidth
            CL.OutsideGraph = .OutsideGraph
            CL.eLegend = .eLegend

            'xcalc member in typLayoutItem is used to determine how x and wd are
            'interpreted from input x(transitively).
            ' near = offset from left margin.  x=near pos and wd=wd
            ' middle = offset from center.  x = pos from center. If neg then from right. if pos 
            '          then extend left to right.  if x=ht=0 then center
            ' far = offset from right. x = pos from right. wd=wd
            For i = 0 To .item.GetUpperBound(0)
                'get xposition and width
                With .item(i)
                    Select Case .xcalc
                        Case ePos.Near
                            WrkPos.x = .x(0)
                            WrkPos.wd = .x(1)
                        Case ePos.Middle
                            WrkPos.x = .x(0)
                            ' A negative x counts back from the right edge. Example: paper 850 and
                            ' x(0) = -200 gives x = 650.
                            If WrkPos.x < 0 Then WrkPos.x += CL.paperWd
                            'caculate width-if negative, then extend to right margin
                            If .x(1) < 0 Then
                                ' A negative x(1) is an inset from the right edge. With x = 650
                                ' and x(1) = -50, wd = 150, ending at 800. A positive x(1) is the
                                ' absolute right edge.
                                WrkPos.wd = .x(1) + CL.paperWd - WrkPos.x
                            Else
                                WrkPos.wd = .x(1) - WrkPos.x
                            End If
                        Case ePos.Far
                            ' For Far, x(0) is the width and x(1) the right margin. Example: paper
                            ' 850, x(0) 300 and x(1) 50 give x = 500.
                            WrkPos.wd = .x(0)
                            WrkPos.x = CL.paperWd - .x(1) - WrkPos.wd
                    End Select

                    Select Case .ycalc
                        Case ePos.Near                  'offset from top margin
                            WrkPos.y = .y(0)         'Y position
                            WrkPos.ht = .y(1)                   'height
                        Case ePos.Middle             'offset from center
                            WrkPos.y = .y(0)                     'y offset from center
                            If WrkPos.y < 0 Then WrkPos.y += CL.paperHT
                            'caculate height-if negative, then extend to bottom margin
                            If .y(1) < 0 Then
                                WrkPos.ht = .y(1) + CL.paperHT - WrkPos.y
                            Else
                                WrkPos.ht = .y(1) - WrkPos.y
                            End If
                        Case ePos.Far                  'offset from bottom
                            WrkPos.ht = .y(0)
                            WrkPos.y = CL.paperHT - .y(1) - WrkPos.ht
                    End Select
                    ' Offsets are added after the edge-based maths, so they shift items without
                    ' resizing them.
                    WrkPos.x += XOffset
                    WrkPos.y += YOffset
                    WrkPos.ItemID = i

                    'get item type and copy to command line working variable.
                    Select Case .typ
                        Case eFileTopic.layGraph
                            CL.grp = WrkPos
                        Case eFileTopic.layTable
                            CL.table = WrkPos
                        Case eFileTopic.layBorder
                            ReDim Preserve CL.border(CL.border.GetUpperBound(0) + 1)
                            CL.border(CL.border.GetUpperBound(0)) = WrkPos
                        Case eFileTopic.layFooter
                            CL.ftr = WrkPos
                        Case eFileTopic.layHeader
                            CL.hdr = WrkPos
                        Case eFileTopic.layLegend
                            CL.lgd = WrkPos
                    End Select

                End With
            Next i

        End With


    End Sub

    Private Sub PosToRectF(ByRef tmpPos As typPos, ByRef R As RectangleF)
        R.X = tmpPos.x
        R.Y = tmpPos.y
        R.Width = tmpPos.wd
        R.Height = tmpPos.ht
    End Sub

    ''' <summary>
    ''' Single to Integer here rounds to the nearest whole number, with halves going to the even
    ''' number.
    ''' </summary>
    Private Sub PosToRect(ByRef tmpPos As typPos, ByRef R As Rectangle)
        R.X = tmpPos.x
        R.Y = tmpPos.y
        R.Width = tmpPos.wd
        R.Height = tmpPos.ht
    End Sub

    Private Sub DrawError(ByRef gr As Graphics, ByVal msg As String)
        'display message in middle of graph area
        Dim sbr As New SolidBrush(Color.Red)
        ' The 160 size is not multiplied by CL.txtscl, unlike the title font.
        Dim fnt As New Font("Arial", 160, FontStyle.Bold)
        Dim sf As New StringFormat
        Dim R As RectangleF
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center

        PosToRectF(CL.grp, R)

        ' The message is centred in the graph rectangle. Text that does not fit wraps or is
        ' clipped to it.
        gr.DrawString(msg, fnt, sbr, R, sf)
        sbr.Dispose()
        fnt.Dispose()
        sf.Dispose()
    End Sub

    Private Sub DrawTitle(ByRef gr As Graphics, ByRef gphRuns() As clsDataSource, Optional ByVal ClearArea As Boolean = False)
        'draw titles.  No support yet for codes.

        Dim sbr As SolidBrush
        Dim fnt As Font
        Dim sf As StringFormat
        Dim R As RectangleF
        Dim s As String
        Dim g As clsGraph

        ' The title comes from the first source's template, so gphRuns must not be empty.
        g = Graph(gphRuns(0).curGraphTemplateID)

        'get color, font and string format(alignment stuff)
        sbr = New SolidBrush(Colours(g.TitleColourID).colour)
        ' Title font size is multiplied by CL.txtscl.
        fnt = New Font(Fonts(g.TitleFontID).fnt.FontFamily, Fonts(g.TitleFontID).fnt.Size * CL.txtscl, Fonts(g.TitleFontID).fnt.Style)
        sf = New StringFormat
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center

        PosToRectF(CL.title, R)
        ' ClearArea paints over the old title before redrawing.
        If ClearArea Then gr.FillRectangle(Brushes.WhiteSmoke, R)
        s = g.TitleText
        ' Data-source fields are filled in before graph fields.
        s = UpdateDataSourceFields(s, gphRuns)
        s = UpdateGraphFields(s, Graph(gphRuns(0).curGraphTemplateID))
        gr.DrawString(s, fnt, sbr, R, sf)
        sbr.Dispose()
        fnt.Dispose()
        sf.Dispose()
        g = Nothing
    End Sub

    ''' <summary>
    ''' Axes that share a key share one min/max. With ByUnits the key is the unit name, otherwise
    ''' the axis index. curDataSource must hold at least one source, because element 0 picks the
    ''' graph type and the lock settings.
    ''' </summary>
    Private Sub CalcAllAxis(ByVal curDataSource() As clsDataSource, ByVal ByUnits As Boolean)
        'goal - determine min/max/inc for each unique axis
        'by=? - true = each unique units[] gets own axis. false = each y axis

        'steps - 1) cycle thru series, for each unique units - min/max
        '        2) enforce global min/max
        '        3) lock axes scale factor

        Dim s() As String
        Dim sMin() As Double
        Dim sMax() As Double
        ReDim s(-1)
        ReDim sMin(-1)
        ReDim sMax(-1)

        Dim g As clsGraph
        Dim keyIdx As Integer = -1
        Dim axisKey As String

        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim l As Integer
        Dim m As Integer
        Dim n As Integer
        Dim aC() As Integer
        Dim aC2() As Integer
        Dim bL As Boolean
        Dim LowerLimit() As Double
        Dim dMin As Double
        Dim dMax As Double

        Dim sval As Double
        Dim SeriesCnt As Integer
        Dim ColIDx As Integer
        Dim bLock As Boolean

        Dim jx As Integer
        Dim kx As Integer

        If Graph(curDataSource(0).curGraphTemplateID).GraphType = eGraphType.BarSeries Then
            'BarSeries handled differently.  y values based of cluster series.
            With Graph(curDataSource(0).curGraphTemplateID)
                'find # clusters
                SeriesCnt = 0
                For j = 0 To .SerThm.GetUpperBound(0)
                    If .SerThm(j).SeriesKind = eSeriesKind.Cluster Then SeriesCnt += 1
                Next j
                .Axes(0).calcMin = 0
                .Axes(0).calcMax = SeriesCnt

                'check values
                If .Axes.GetUpperBound(0) > 0 Then
                    bL = True
                    ReDim LowerLimit(-1)
                    ReDim aC(-1)
                    ReDim aC2(-1)
                    For i = 0 To .SerThm.GetUpperBound(0)
                        If .SerThm(i).SeriesKind = eSeriesKind.Cluster Then
                            'get all cluster column ID's
                            ReDim Preserve aC2(aC2.GetUpperBound(0) + 1)
                            aC2(aC2.GetUpperBound(0)) = .SerThm(i).YColID
                        ElseIf .SerThm(i).SeriesKind = eSeriesKind.Bar Then
                            ' Only bar series with a numeric ThemeString count. LowerLimit(m) and
                            ' aC(m) stay paired by index.
                            If IsNumeric(.SerThm(i).ThemeString) Then
                                'get all lower limits (values)
                                ReDim Preserve LowerLimit(LowerLimit.GetUpperBound(0) + 1)
                                LowerLimit(LowerLimit.GetUpperBound(0)) = CDbl(.SerThm(i).ThemeString)

                                'store related col for bar color
                                ReDim Preserve aC(aC.GetUpperBound(0) + 1)
                                aC(aC.GetUpperBound(0)) = .SerThm(i).ThemeColID
                            End If
                        End If
                    Next i

                    'for each section
                    For i = 0 To curDataSource.GetUpperBound(0)
                        ' Only sources with data on the same template as the first one are scanned.
                        If curDataSource(0).curGraphTemplateID = curDataSource(i).curGraphTemplateID AndAlso curDataSource(i).Data IsNot Nothing Then
                            'for each lower limit value
                            For m = 0 To LowerLimit.GetUpperBound(0)
                                'look up value in related colid.
                                ColIDx = -1
                                ' Data is indexed (column, row). The first row whose theme column
                                ' equals the limit exactly is used, and that row's cluster values
                                ' set the range.
                                For n = 0 To curDataSource(i).Data.GetUpperBound(1)
                                    If curDataSource(i).Data(aC(m), n) = LowerLimit(m) Then
                                        ColIDx = n
                                        Exit For
                                    End If
                                Next n
                                'check min/max
                                If ColIDx <> -1 Then
                                    For k = 0 To aC2.GetUpperBound(0)
                                        If bL Then
                                            'first time
                                            bL = False
                                            dMin = curDataSource(i).Data(aC2(k), ColIDx)
                                            dMax = curDataSource(i).Data(aC2(k), ColIDx)
                                        Else
                                            If dMin > curDataSource(i).Data(aC2(k), ColIDx) Then dMin = curDataSource(i).Data(aC2(k), ColIDx)
                                            If dMax < curDataSource(i).Data(aC2(k), ColIDx) Then dMax = curDataSource(i).Data(aC2(k), ColIDx)
                                        End If
                                    Next k
                                End If
                            Next m
                        End If
                    Next i
                    ' If no row ever matched, dMin and dMax remain 0.
                    .Axes(1).calcMin = dMin
                    .Axes(1).calcMax = dMax
                    CalcScale(Graph(curDataSource(0).curGraphTemplateID), 0, CL.ax.wd)
                    CalcScale(Graph(curDataSource(0).curGraphTemplateID), 1, CL.ay1.ht)
                End If
            End With
        Else

            'determine axis mins and maxs.  loop thru all series of all data sources
            'forces a y-axis (may produce unwanted empty y-axis).  the other alternative is a more
            'complcated guessing algo. be explicit and use (% graph) to make insert empty axis.
            For i = 0 To curDataSource.GetUpperBound(0)
                For j = 0 To Graph(curDataSource(i).curGraphTemplateID).Axes.GetUpperBound(0)
                    ReDim aC(-1)
                    ReDim aC2(-1)
                    If j = 0 Then
                        'x-axis
                        ReDim aC(0)
                        ReDim aC2(0)
                        aC2(0) = -1
                        If Graph(curDataSource(i).curGraphTemplateID).GraphType = eGraphType.RecordID Then
                            ' RecordID graphs share one x key. Column -1 makes CalcMinMax use row
                            ' positions.
                            axisKey = "RECORDID"
                            aC(0) = -1
                        Else
                            If ByUnits Then
                                ' The "X" prefix keeps an x axis apart from a y axis with the same
                                ' units. Option Compare Text makes these key matches
                                ' case-insensitive.
                                axisKey = "X" & Graph(curDataSource(i).curGraphTemplateID).Axes(j).calcUnits
                            Else
                                axisKey = j.ToString("0")
                            End If
                            aC(0) = Graph(curDataSource(i).curGraphTemplateID).XAxisColID
                        End If
                    Else
                        'y-axis.  force a y axis even if no y col is assigned.
                        If ByUnits Then
                            axisKey = Graph(curDataSource(i).curGraphTemplateID).Axes(j).calcUnits
                        Else
                            axisKey = j.ToString("0")
                        End If
                        For k = 0 To Graph(curDataSource(i).curGraphTemplateID).SerThm.GetUpperBound(0)
                            With Graph(curDataSource(i).curGraphTemplateID).SerThm(k)
                                If .YAxisID + 1 = j Then
                                    ReDim Preserve aC(aC.GetUpperBound(0) + 1)
                                    ReDim Preserve aC2(aC2.GetUpperBound(0) + 1)
                                    aC(aC.GetUpperBound(0)) = .YColID
                                    aC2(aC2.GetUpperBound(0)) = .ThemeColID
                                End If
                            End With
                        Next k
                    End If
                    'make '' = Unitless so force a __ vs forcing users to create a blank unit
                    'this way they can forcibly insert x to y distances 
                    If axisKey = "" Then axisKey = Unitless
                    If axisKey <> "" Then
                        'has axis been added yet?
                        For l = 0 To s.GetUpperBound(0)
                            keyIdx = -1
                            If axisKey = s(l) Then
                                keyIdx = l
                                Exit For
                            End If
                        Next l
                        If keyIdx = -1 Then
                            'need to add it
                            ReDim Preserve s(s.GetUpperBound(0) + 1)
                            keyIdx = s.GetUpperBound(0)
                            s(keyIdx) = axisKey
                        End If

                        ' Only a newly added key starts its min/max from the first column. Later
                        ' columns and sources widen it.
                        bL = False
                        If keyIdx > sMin.GetUpperBound(0) Then
                            'more yaxes.
                            ReDim Preserve sMin(keyIdx)
                            ReDim Preserve sMax(keyIdx)
                            bL = True
                        End If
                        'handle only a single cols for the given units
                        'loop in case multiple y's (time and temp). x only has 1.
                        For m = 0 To aC.GetUpperBound(0)
                            'if aC>=0 then get minmax from column. if not, row#
                            CalcMinMax(curDataSource(i), aC(m), sMin(keyIdx), sMax(keyIdx), bL And m = 0)
                        Next m
                    End If
                Next j
            Next i


            'add min/max set by user in graph axes section
            For i = 0 To curDataSource.GetUpperBound(0)
                With curDataSource(i)
                    If Graph(curDataSource(i).curGraphTemplateID).GraphType <> eGraphType.BarSeries Then
                        'for each axis
                        For j = 0 To Graph(.curGraphTemplateID).Axes.GetUpperBound(0)
                            'get unique appropriate
                            If j = 0 Then
                                'xaxis - either x units, record of recordid
                                If Graph(curDataSource(i).curGraphTemplateID).GraphType = eGraphType.RecordID Then
                                    axisKey = "RECORDID"
                                Else
                                    If ByUnits Then
                                        axisKey = "X" & Graph(curDataSource(i).curGraphTemplateID).Axes(j).calcUnits
                                    Else
                                        axisKey = j.ToString("0")
                                    End If
                                End If
                            Else
                                'y axis
                                If ByUnits Then
                                    axisKey = Graph(curDataSource(i).curGraphTemplateID).Axes(j).calcUnits
                                    'make '' = Unitless so force a __ vs forcing users to create a blank unit
                                    'this way they can forcibly insert x to y distances 
                                    If axisKey = "" Then axisKey = Unitless
                                Else
                                    axisKey = j.ToString("0")
                                End If
                            End If

                            If axisKey <> "" Then
                                'enforce user set min/max
                                For k = 0 To s.GetUpperBound(0)
                                    If axisKey = s(k) Then
                                        ' calcMin/calcMax are reloaded from the shared values
                                        ' before each CalcScale. Repeat calls for sources on the
                                        ' same template therefore do not compound the padding or
                                        ' snapping.
                                        Graph(.curGraphTemplateID).Axes(j).calcMin = sMin(k)
                                        Graph(.curGraphTemplateID).Axes(j).calcMax = sMax(k)
                                        If j = 0 Then
                                            'x
                                            CalcScale(Graph(.curGraphTemplateID), j, CL.ax.wd)
                                        Else
                                            ' Every y axis is scaled against the first y-axis
                                            ' height.
                                            CalcScale(Graph(.curGraphTemplateID), j, CL.ay1.ht)
                                        End If
                                        Exit For
                                    End If
                                Next k
                            End If

                        Next j
                    End If
                End With
            Next i


        End If

        'handle different axis with lock - syncronize just the scale factor,
        'not min/max.
        g = Graph(curDataSource(0).curGraphTemplateID)
        bLock = False
        For jx = 1 To g.Axes.GetUpperBound(0)
            If g.Axes(jx).LockXAxis = 1 Then
                bLock = True
                Exit For
            End If
        Next jx
        If bLock Then
            'only lock if multiple y-axes
            sval = g.Axes(0).calcScale
            For kx = 1 To g.Axes.GetUpperBound(0)
                If g.Axes(kx).LockXAxis = 1 AndAlso sval > g.Axes(kx).calcScale Then sval = g.Axes(kx).calcScale
            Next kx
            If bLock Then
                g.Axes(0).calcScale = sval      'only if more than just x=0
            End If
            For kx = 1 To g.Axes.GetUpperBound(0)
                If g.Axes(kx).LockXAxis = 1 Then g.Axes(kx).calcScale = sval
            Next kx
        End If

    End Sub


    ''' <summary>
    ''' Sets calcMin, calcMax, calcInc, calcFmt, calcScale and the scale divisor for one axis of the
    ''' graph. size is the drawn length of that axis.
    ''' </summary>
    Private Sub CalcScale(ByVal curGraph As clsGraph, ByVal AxisId As Integer, ByVal size As Double)
        'goal: calculate the global default scale values for each axis.
        Dim dRange As Double
        Dim sngScaleDivisor As Single
        Dim i As Double

        With curGraph
            'if we are explicitly overriding both x-min,max then use them and stop
            'else set min and max values
            If .Axes(AxisId).eOverrideScale = eScaleMode.override Then
                .Axes(AxisId).calcMin = .Axes(AxisId).min
                .Axes(AxisId).calcMax = .Axes(AxisId).max
            Else
                If AxisId > 0 Then
                    'lower min value to 0 - make sure 0 is in the graph miny is above 0 or max y is below zero
                    'keep the original value, this helps when calculating the increment
                    If .Axes(AxisId).calcMin > 0 Then .Axes(AxisId).calcMin = 0
                    If .Axes(AxisId).calcMax < 0 Then .Axes(AxisId).calcMax = 0

                    'force min and max for y-axis only. 
                    'force a two percent range on the y axis. Does not apply to the x axis
                    i = (.Axes(AxisId).calcMax - .Axes(AxisId).calcMin) * 0.02   'used as increment
                    ' Padding is 2% of the range and only moves an end that is not zero, so a zero
                    ' baseline stays on the axis line.
                    If .Axes(AxisId).calcMax <> 0 Then .Axes(AxisId).calcMax += i
                    If .Axes(AxisId).calcMin <> 0 Then .Axes(AxisId).calcMin -= i
                End If
            End If

            'skip the scale if max=min so no divide by 0 error can occur
            If (.Axes(AxisId).calcMax - .Axes(AxisId).calcMin) <= 0 Then
                .Axes(AxisId).calcScale = 0
            Else

                'get scale factor for the axis. uses increment for x or y.
                'for cases where x is seconds or records, enforce increment = 1
                If AxisId = 0 And (.GraphType = eGraphType.RecordID Or .GraphType = eGraphType.BarSeries) Then .Axes(AxisId).inc = 1
                If .Axes(AxisId).inc <> 0 Then
                    'use user set increment
                    .Axes(AxisId).calcInc = .Axes(AxisId).inc
                Else
                    dRange = (.Axes(AxisId).calcMax - .Axes(AxisId).calcMin)
                    'calculate a suitable increment.
                    .Axes(AxisId).calcInc = 1000000
                    ' The increment starts at 1,000,000 and drops by tens until it is no larger
                    ' than the range. Three checks then refine it. Example: a range of 81.6 gives
                    ' 10, since 81.6/10 = 8.16. That is below 10 steps, so the increment halves to
                    ' 5.
                    Do While .Axes(AxisId).calcInc > dRange And .Axes(AxisId).calcInc > 0
                        .Axes(AxisId).calcInc /= 10
                    Loop
                    If dRange / .Axes(AxisId).calcInc < 2 Then .Axes(AxisId).calcInc /= 10
                    If dRange / .Axes(AxisId).calcInc < 5 Then .Axes(AxisId).calcInc /= 5
                    If dRange / .Axes(AxisId).calcInc < 10 Then .Axes(AxisId).calcInc /= 2

                    ' Format only changes when the increment is computed here. A user increment
                    ' keeps the previous calcFmt. Example: inc 0.05 gives "0.05".Length - 2 = 2
                    ' zeros, so "0.00".
                    .Axes(AxisId).calcFmt = "#,0"
                    If .Axes(AxisId).calcInc < 1 And .Axes(AxisId).calcInc <> 0 Then
                        .Axes(AxisId).calcFmt = "0." & StrDup(.Axes(AxisId).calcInc.ToString.Length - 2, "0")
                    End If
                End If

                'force min and max to be some multiple ofinc for the axis
                'first get a number that intersects ofinc
                i = Fix(.Axes(AxisId).calcMin / .Axes(AxisId).calcInc)
                If i * .Axes(AxisId).calcInc > .Axes(AxisId).calcMin Then
                    .Axes(AxisId).calcMin = (i - 1) * .Axes(AxisId).calcInc
                Else
                    .Axes(AxisId).calcMin = i * .Axes(AxisId).calcInc
                End If
                i = Fix(.Axes(AxisId).calcMax / .Axes(AxisId).calcInc)
                If i * .Axes(AxisId).calcInc < .Axes(AxisId).calcMax Then
                    .Axes(AxisId).calcMax = (i + 1) * .Axes(AxisId).calcInc
                Else
                    .Axes(AxisId).calcMax = i * .Axes(AxisId).calcInc
                End If


                'get scale
                .Axes(AxisId).calcScale = size / (.Axes(AxisId).calcMax - .Axes(AxisId).calcMin)

                'calculate Scale Divisor for y only if not entered
                If .Axes(AxisId).ScaleDivisorUser = 0 And .Axes(AxisId).calcInc > 0 Then
                    'calculate scale divisor
                    sngScaleDivisor = 1
                    .Axes(AxisId).ScaleDivisorCalc = sngScaleDivisor
                    ' Finds the largest power of ten that divides calcInc exactly. An increment of
                    ' 5000 stops at 1000. A fractional increment such as 0.5 stays at 1.
                    Do While .Axes(AxisId).calcInc Mod sngScaleDivisor = 0
                        .Axes(AxisId).ScaleDivisorCalc = sngScaleDivisor
                        sngScaleDivisor *= 10
                    Loop
                    ' Divisors of 100 or less are dropped to 1, so only 1000 and above get a " x
                    ' ..." suffix.
                    If .Axes(AxisId).ScaleDivisorCalc <= 100 Then .Axes(AxisId).ScaleDivisorCalc = 1
                Else
                    .Axes(AxisId).ScaleDivisorCalc = .Axes(AxisId).ScaleDivisorUser
                End If
            End If
            'set descriptor
            Select Case .Axes(AxisId).ScaleDivisorCalc
                Case 1
                    .Axes(AxisId).ScaleDivisorDesc = ""
                    .Axes(AxisId).ScaleDivisorCalc = 1
                Case Is < 1
                    ' Divisors below 1 show up to eight decimals. Larger ones show with thousands
                    ' separators.
                    .Axes(AxisId).ScaleDivisorDesc = " x " & .Axes(AxisId).ScaleDivisorCalc.ToString("0.########")
                Case Else
                    .Axes(AxisId).ScaleDivisorDesc = " x " & .Axes(AxisId).ScaleDivisorCalc.ToString("#,0")

            End Select
        End With

    End Sub

    ''' <summary>
    ''' Widens min/max with one column of curDataSource, indexed (column, row). Missing Data leaves
    ''' min/max unchanged.
    ''' </summary>
    Private Sub CalcMinMax(ByVal curDataSource As clsDataSource, ByVal ColID As Integer, ByRef min As Double, ByRef max As Double, ByVal InitializeFirst As Boolean)
        'get min and max of a col of data.
        Dim dVal As Double
        Dim i As Integer

        If curDataSource.Data Is Nothing Then
            'defensive coding - in case of data read error
            Exit Sub
        End If
        ' Column -1 means row positions. Example: 250 rows give 0..249.
        If ColID = -1 Then
            'for x axis, row-based, use 0 to # of rows-1
            If InitializeFirst Then
                max = curDataSource.Data.GetUpperBound(1)
                min = 0
                ' InitializeFirst is ByVal, so clearing it only affects this call.
                InitializeFirst = False
            Else
                If max < curDataSource.Data.GetUpperBound(1) Then max = curDataSource.Data.GetUpperBound(1)
                If 0 < min Then min = 0
            End If
        Else
            For i = 0 To curDataSource.Data.GetUpperBound(1)
                dVal = curDataSource.Data(ColID, i)

                ' Values equal to BADVAL are skipped. A column holding only that value leaves
                ' min/max untouched.
                If dVal <> BADVAL Then
                    If InitializeFirst Then
                        max = dVal
                        min = dVal
                        InitializeFirst = False
                    Else
                        If max < dVal Then max = dVal
                        If min > dVal Then min = dVal
                    End If
                End If
            Next i
        End If
    End Sub

End Class
