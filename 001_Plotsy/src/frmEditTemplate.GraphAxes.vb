' Edits one graph template: it draws the series list and the style combos by hand, loads the graph
' and the chosen axis into the controls, and writes each control change back into edtGraph before
' redrawing. EditGraph fills the graph-level controls and selects an entry in cmbAxes, whose
' handler sets curAxisID and calls EditAxes to load that axis. Every change handler checks
' tbsEditGraph.Visible before writing back, and EditAxes hides it while it loads, so loading does
' not feed values back into the graph. The handlers share edtGraph, curAxisID, Updating and the
' page and layout IDs with the rest of the form. Option Compare Text makes the string =
' comparisons below, such as the format and divisor matches, case-insensitive.
Option Compare Text

Imports System.Drawing.Drawing2D


Partial Public Class frmEditTemplate
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each row has a 40-pixel swatch (pw) showing how the series is drawn, then the axis or kind
    ''' text at pw, then the series name at pw + 75; the selected colour, line and marker layers are
    ''' drawn on top of each other.
    ''' </summary>
    Private Sub lstSeries_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles lstSeries.DrawItem
        Dim Fore As Brush, sw As Integer, p As Pen
        Dim swPic As Integer, shPic As Integer
        ' h2 is the vertical middle of the row and w2 the horizontal middle of the swatch, so
        ' markers and lines centre on (X + 20, Y + h2).
        Dim txtH As Integer = lstSeries.ItemHeight, pw As Integer = 40
        Dim h2 As Integer = Me.lstSeries.ItemHeight \ 2
        Dim w2 As Integer = 40 \ 2

        ' swPic is the text box height, scaled by scl; shPic centres it, e.g. ItemHeight 20 and
        ' swPic 13 gives (20 - 13) \ 2 = 3 pixels of top margin.
        swPic = CInt(13 * scl)
        shPic = (txtH - swPic) \ 2

        ' The background is drawn before the index check, so a DrawItem call with Index -1 still
        ' clears the row area.
        e.DrawBackground()
        If e.Index = -1 Then Exit Sub

        ' e.Index is used straight into SerThm, which holds only because RefreshSeries adds the
        ' items in SerThm order.
        With edtGraph.SerThm(e.Index)
            ' p outlines markers and Fore writes text; white on a selected row keeps both readable
            ' on the highlight colour.
            If CBool(e.State And DrawItemState.Selected) = True Then
                p = Pens.White
                Fore = Brushes.White
            Else
                p = Pens.Black
                Fore = Brushes.Black
            End If

            ' A series without the Visible flag gets a red cross over the swatch and none of its
            ' style layers, but its text is still written.
            If (.SeriesType And eSeriesType.Visible) <> eSeriesType.Visible Then
                Dim cp As New Pen(Color.Red)
                e.Graphics.DrawLine(cp, e.Bounds.X + 1, e.Bounds.Y + 1, e.Bounds.X + pw - 1, e.Bounds.Y + txtH - 2)
                e.Graphics.DrawLine(cp, e.Bounds.X + 1, e.Bounds.Y + txtH - 2, e.Bounds.X + pw - 1, e.Bounds.Y + 1)
                cp.Dispose()
            Else
                ' Four fixed bar heights, each bar 5 pixels wide and starting at X + h2, all
                ' sharing the bottom edge Y + txtH - 1; with ItemHeight 20, bar 0 (height 12)
                ' spans Y + 7 to Y + 19.
                Dim bary As Integer()
                bary = New Integer() {12, 8, 17, 14}

                If edtGraph.GraphType = eGraphType.BarSeries Then
                    sw = e.Bounds.X + h2
                    Dim r As Rectangle
                    For i = 0 To 3
                        r.X = sw + i * 5
                        r.Y = e.Bounds.Y + txtH - 1 - bary(i)
                        r.Width = 5 : r.Height = bary(i)
                        ' Cluster rows use four consecutive palette entries, Colours(7) to
                        ' Colours(10), one per bar; Bar rows use the series colour; any other kind
                        ' gets only the black outlines.
                        If .SeriesKind = eSeriesKind.Cluster Then
                            Dim b As New SolidBrush(Colours(7 + i).colour)
                            e.Graphics.FillRectangle(b, r)
                            b.Dispose()
                        ElseIf .SeriesKind = eSeriesKind.Bar Then
                            Dim b As New SolidBrush(Colours(.ColorID).colour)
                            e.Graphics.FillRectangle(b, r)
                            b.Dispose()
                        End If
                        e.Graphics.DrawRectangle(Pens.Black, r)
                    Next i

                ElseIf (.SeriesType And eSeriesType.Bar) = eSeriesType.Bar Then
                    Dim b As New SolidBrush(Colours(.ColorID).colour)
                    Dim r As Rectangle
                    r.X = e.Bounds.X + w2 \ 2 : r.Y = e.Bounds.Y + 1 : r.Width = w2 : r.Height = txtH - 2
                    e.Graphics.FillRectangle(b, r)
                    e.Graphics.DrawRectangle(Pens.Black, r)
                    b.Dispose()
                    If edtGraph.GraphType <> eGraphType.RecordID Then
                        Dim emp As New Pen(Color.Red)
                        e.Graphics.DrawLine(emp, e.Bounds.X + 1, e.Bounds.Y + 1, e.Bounds.X + pw - 1, e.Bounds.Y + txtH - 2)
                        e.Graphics.DrawLine(emp, e.Bounds.X + 1, e.Bounds.Y + txtH - 2, e.Bounds.X + pw - 1, e.Bounds.Y + 1)
                        emp.Dispose()
                    End If

                End If

                ' Checked separately from the bar branches, so a series carrying both Bar and Line
                ' flags shows both; thickness is stored in tenths, e.g. 15 gives a 1.5-pixel pen,
                ' and the style entry's LineTypeID supplies the dash style.
                If (.SeriesType And eSeriesType.Line) = eSeriesType.Line Then
                    Dim cp As New Pen(Colours(.ColorID).colour)
                    cp.Width = LineStyle(.LineTypeID).Thickness / 10
                    cp.DashStyle = LineStyle(.LineTypeID).LineTypeID
                    e.Graphics.DrawLine(cp, e.Bounds.X + 1, e.Bounds.Y + h2, e.Bounds.X + pw - 2, e.Bounds.Y + h2)
                    cp.Dispose()
                End If

                If (.SeriesType And eSeriesType.Point) = eSeriesType.Point Then
                    Dim PolyPt() As PointF, PolyLine() As PointF
                    Dim i As Integer
                    Dim sc As Single
                    ' sc is the marker's half size, ShapeSize / 10; ShapeSize 40 gives a circle of
                    ' radius 4, i.e. an 8 by 8 box centred on the swatch.
                    sc = CSng(.ShapeSize) / 10
                    Dim s As eShape = .ShapeType
                    Dim b As New SolidBrush(Colours(.ColorID).colour)
                    If (s And eShape.circle) = eShape.circle Then
                        If (s And eShape.filled) = eShape.filled Then
                            e.Graphics.FillEllipse(b, e.Bounds.X + w2 - sc, e.Bounds.Y + h2 - sc, sc * 2, sc * 2)
                        End If
                        If (s And eShape.outline) = eShape.outline Then
                            e.Graphics.DrawEllipse(p, e.Bounds.X + w2 - sc, e.Bounds.Y + h2 - sc, sc * 2, sc * 2)
                        End If
                    Else
                        ' PolyLine is emptied and then filled by MakeShape with points relative to
                        ' the marker centre, which the loop shifts to the swatch centre; if it
                        ' comes back empty, PolyPt is also empty and the Length check skips
                        ' drawing.
                        ReDim PolyLine(-1)
                        MakeShape(sc, s, PolyLine)
                        ReDim PolyPt(PolyLine.GetUpperBound(0))
                        For i = 0 To PolyPt.GetUpperBound(0)
                            PolyPt(i).X = e.Bounds.X + w2 + PolyLine(i).X
                            PolyPt(i).Y = e.Bounds.Y + h2 + PolyLine(i).Y
                        Next i
                        If PolyPt.Length > 0 Then
                            If (s And eShape.filled) = eShape.filled Then
                                e.Graphics.FillPolygon(b, PolyPt)
                            End If
                            If (s And eShape.outline) = eShape.outline Then
                                e.Graphics.DrawPolygon(p, PolyPt)
                            End If
                        End If
                    End If
                    b.Dispose()
                End If
            End If

            ' Axes(0) is the X axis, so a series' Y axis is Axes(1 + YAxisID); e.g. with Axes
            ' upper bound 2, YAxisID 1 shows "Y2" plus Axes(2).calcUnits, while YAxisID 2 gives 3
            ' > 2 and shows "Y?".
            If (.SeriesKind = eSeriesKind.Series) Then
                If .YAxisID + 1 > edtGraph.Axes.GetUpperBound(0) Then
                    e.Graphics.DrawString("Y?", Me.Font, Fore, New RectangleF(e.Bounds.X + pw, e.Bounds.Y + shPic, 75, swPic))
                Else
                    e.Graphics.DrawString("Y" & (1 + .YAxisID).ToString("0"), Me.Font, Fore, New RectangleF(e.Bounds.X + pw, e.Bounds.Y + shPic, 25, swPic))
                    e.Graphics.DrawString(edtGraph.Axes(1 + .YAxisID).calcUnits, Me.Font, Fore, New RectangleF(e.Bounds.X + pw + 25, e.Bounds.Y + shPic, 50, swPic))
                End If
            ElseIf (.SeriesKind = eSeriesKind.Cluster) Then
                e.Graphics.DrawString("Cluster", Me.Font, Fore, New RectangleF(e.Bounds.X + pw, e.Bounds.Y + shPic, 75, swPic))
            Else
                e.Graphics.DrawString("Bar", Me.Font, Fore, New RectangleF(e.Bounds.X + pw, e.Bounds.Y + shPic, 75, swPic))
            End If
            ' The name column is the text UpdateSeriesName returns for this series, drawn after
            ' the 75-pixel kind and axis column.
            e.Graphics.DrawString(UpdateSeriesName(edtGraph, edtGraph.SerThm(e.Index), -1), Me.Font, Fore, New RectangleF(e.Bounds.X + pw + 75, e.Bounds.Y + shPic, e.Bounds.Width - pw - 65, swPic))
            e.DrawFocusRectangle()
        End With
    End Sub

    ''' <summary>
    ''' One handler serves all five colour combos; the same pattern follows for the font and
    ''' line-style combos.
    ''' </summary>
    Private Sub cmbColor_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles cmbColorTitle.DrawItem, cmbColorAS.DrawItem, cmbColorAG.DrawItem, cmbColorAT.DrawItem, cmbSeriesColor.DrawItem
        DrawItemColour(e)
    End Sub

    Private Sub cmbFont_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles cmbFontTitle.DrawItem, cmbFontAS.DrawItem, cmbFontAT.DrawItem
        DrawItemFont(e)
    End Sub

    Private Sub cmbLineStyle_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles cmbLineStyleAG.DrawItem, cmbSeriesLineStyle.DrawItem
        DrawItemLineStyle(e)
    End Sub

    ''' <summary>
    ''' Series are listed in SerThm order, since the drawing and the handlers index SerThm by list
    ''' position. The theme group is hidden because the list selection is lost.
    ''' </summary>
    Private Sub RefreshSeries()
        Dim j As Integer
        ' The items are the SerThm objects themselves, but drawing reads SerThm(e.Index) rather
        ' than the item, so only their order and count matter here.
        lstSeries.Items.Clear()
        For j = 0 To edtGraph.SerThm.GetUpperBound(0)
            lstSeries.Items.Add(edtGraph.SerThm(j))
        Next j
        grpSeriesTheme.Visible = False
    End Sub

    Private Sub cmdSelectColumns_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSelectColumns.Click
        ' The list is rebuilt after SelectSeries changes edtGraph's series and before the full
        ' redraw, so list positions match the new SerThm.
        SelectSeries(edtGraph)
        RefreshSeries()
        RefreshPagesVisible(False, eRedraw.all)
    End Sub

    ''' <summary>
    ''' Adjusts the graph-type-dependent controls: BarSeries graphs hide the X position pickers, and
    ''' RecordID graphs relabel the X and theme captions.
    ''' </summary>
    Private Sub EditGraphType()
        cmbXPos.Visible = edtGraph.GraphType <> eGraphType.BarSeries
        lblxpos.Visible = edtGraph.GraphType <> eGraphType.BarSeries
        ' Not binds looser than =, so this reads Not (defThemeColID = -1): the theme buttons are
        ' enabled for BarSeries graphs or whenever a default theme column is set.
        cmdThemeAdd.Enabled = edtGraph.GraphType = eGraphType.BarSeries Or Not edtGraph.defThemeColID = -1
        cmdThemeSelect.Enabled = edtGraph.GraphType = eGraphType.BarSeries Or Not edtGraph.defThemeColID = -1
        If edtGraph.GraphType = eGraphType.RecordID Then lblxpos.Text = "X Label:" Else lblxpos.Text = "X Axis:"
        If edtGraph.GraphType = eGraphType.RecordID Then lbltheme.Text = "Bars:" Else lbltheme.Text = "Theme:"
    End Sub


    ''' <summary>
    ''' Loads the graph-level settings into the controls; a graph with AppTypeID -1 returns at once
    ''' and leaves every control as it was.
    ''' </summary>
    Friend Sub EditGraph()
        Dim AxisID As Integer, AxisTitle As String

        With edtGraph
            If .AppTypeID = -1 Then Exit Sub
            ' GraphType is used directly as a list index, so the list's order must follow the
            ' eGraphType values.
            lstGraphTemplateType.SelectedIndex = .GraphType
            EditGraphType()
            cmbXPos.Items.Clear() : cmbYPos.Items.Clear() : cmbTheme.Items.Clear()
            ' cmbXPos has an extra first entry, so its index is XAxisColID + 1: XAxisColID -1
            ' selects "- Row Number -" and column 0 selects index 1; cmbYPos and cmbTheme have no
            ' such offset.
            cmbXPos.Items.Add("- Row Number -")
            For AxisID = 0 To AppInfo(.AppTypeID).Col.GetUpperBound(0)
                cmbXPos.Items.Add(AppInfo(.AppTypeID).Col(AxisID).name)
                cmbYPos.Items.Add(AppInfo(.AppTypeID).Col(AxisID).name)
                cmbTheme.Items.Add(AppInfo(.AppTypeID).Col(AxisID).name)
            Next AxisID
            cmbXPos.SelectedIndex = .XAxisColID + 1
            txtGraphName.Text = .Name
            lblGraphAppType.Text = .AppType
            ' In VB an empty Path also equals vbNullString here, so a graph with either is shown
            ' as unsaved.
            If .Path = vbNullString Then
                lblSavedOn.Text = "NOT SAVED"
                lblpath.Text = "NOT SAVED"
                lblFilename.Text = "NOT SAVED"
            Else
                lblSavedOn.Text = .SavedOn.ToShortDateString & "  " & .SavedOn.ToShortTimeString
                lblpath.Text = .Path
                lblFilename.Text = .FileName
            End If

            txtGraphTitle.Text = .TitleText
            ' FindStringExact returns -1 for a name not in the list, which leaves the combo with
            ' no selection rather than failing.
            cmbColorTitle.SelectedIndex = cmbColorTitle.FindStringExact(.TitleColour)
            cmbFontTitle.SelectedIndex = cmbFontTitle.FindStringExact(.TitleFont)
            ' Sizes are stored in thousandths of the displayed value, e.g. 4500 shows as 4.5; a
            ' value outside the NumericUpDown's range makes the Value setter throw.
            numTitleHeight.Value = .TitleSize / 1000

            cmbAxes.Items.Clear()
            ' Index 0 is named "X" and index n "Yn", so a cmbAxes position is the same number as
            ' the Axes index and is used directly as curAxisID.
            For AxisID = 0 To .Axes.GetUpperBound(0)
                AxisTitle = "Y" & AxisID.ToString("0")
                If AxisID = 0 Then AxisTitle = "X"
                cmbAxes.Items.Add(AxisTitle)
            Next AxisID


            ' Clearing the items leaves SelectedIndex at -1, so this selects the X axis, and the
            ' resulting SelectedIndexChanged loads it through EditAxes.
            If cmbAxes.SelectedIndex = -1 Then cmbAxes.SelectedIndex = 0

            RefreshSeries()

        End With

        tbsEditGraph.Visible = True
    End Sub


    ''' <summary>
    ''' The edtGraph parameter shadows the form's field inside this method; the change handlers that
    ''' later write back use the field together with curAxisID.
    ''' </summary>
    Private Sub EditAxes(ByVal edtGraph As clsGraph, ByVal AxisID As Integer)
        Dim formatFound As Boolean, j As Integer


        If edtGraph.AppTypeID = -1 Then Exit Sub
        If AxisID = -1 Then Exit Sub

        ' Updating makes chkMinMax_CheckedChanged return after setting the enabled state of the
        ' min/max boxes while the axis loads, so setting chkMinMax here does not write back.
        Updating = True

        ' While the tab set is hidden, each handler below returns at its Visible check, so filling
        ' the controls neither writes into the axis nor redraws; it is shown again at the end.
        tbsEditGraph.Visible = False
        ' Axis 0 runs horizontally, so its size is a height; every Y axis's size is a width.
        If AxisID = 0 Then
            lblAxisSize.Text = "Height:"
        Else
            lblAxisSize.Text = "Width:"
        End If
        lblAxesUnits.Text = edtGraph.Axes(AxisID).calcUnits

        ' Only X, Y1 and Y2 get the label, title, size and grid groups; Y3 and beyond show just
        ' the scale group, which BarSeries graphs hide for every axis.
        grpAxislabels.Visible = (AxisID <= 2)
        grpAxisTitle.Visible = (AxisID <= 2)
        grpAxisSize.Visible = (AxisID <= 2)
        grpAxisGrid.Visible = (AxisID <= 2)
        grpAxisScale.Visible = ((edtGraph.GraphType <> eGraphType.BarSeries))

        ' With Axes upper bound 3, AxisID 1 disables butPromote1 and enables butPromote2, AxisID 2
        ' does the reverse, and AxisID 3 enables both.
        butPromote1.Enabled = (edtGraph.Axes.GetUpperBound(0) >= 1) And (AxisID > 1)
        butPromote2.Enabled = (edtGraph.Axes.GetUpperBound(0) >= 2) And ((AxisID = 1) Or (AxisID > 2))
        With edtGraph.Axes(AxisID)

            numAxisSize.Value = .AxisSize / 1000
            txtAxisTitle.Text = .TitleText
            cmbColorAT.SelectedIndex = cmbColorAT.FindStringExact(.TitleColour)
            cmbFontAT.SelectedIndex = cmbFontAT.FindStringExact(.TitleFont)
            ' An empty ScaleFormat, or one not found in cmbFormat, falls back to item 0.
            formatFound = False
            If Not .ScaleFormat = vbNullString Then
                For j = 0 To cmbFormat.Items.Count - 1
                    If cmbFormat.Items(j).ToString = .ScaleFormat Then
                        cmbFormat.SelectedIndex = j : formatFound = True
                        Exit For
                    End If
                Next j
            End If
            If Not formatFound Then cmbFormat.SelectedIndex = 0
            cmbColorAS.SelectedIndex = cmbColorAS.FindStringExact(.ScaleColour)
            cmbFontAS.SelectedIndex = cmbFontAS.FindStringExact(.ScaleFont)
            numScaleStep.Value = .inc

            cmbColorAG.SelectedIndex = cmbColorAG.FindStringExact(.GridColour)
            cmbLineStyleAG.SelectedIndex = cmbLineStyleAG.FindStringExact(.GridLineType)

            numTickSizeLeft.Value = .TicSizeLeft / 1000
            numTickSizeRight.Value = .TicSizeRight / 1000

            ' Only 2, 5 and 10 have their own items; any other TicMinor, including 0, shows item
            ' 0, matching the reverse mapping in cmbMinor_SelectedIndexChanged.
            Select Case .TicMinor
                Case 2
                    cmbMinor.SelectedIndex = 1
                Case 5
                    cmbMinor.SelectedIndex = 2
                Case 10
                    cmbMinor.SelectedIndex = 3
                Case Else
                    cmbMinor.SelectedIndex = 0
            End Select
            chkGridOn.Checked = (.GridOn = 1)

            ' Override mode shows the stored min and max, normal mode the computed calcMin and
            ' calcMax; any other mode leaves the checkbox and both boxes as the previous axis left
            ' them.
            Select Case .eOverrideScale
                Case eScaleMode.override
                    chkMinMax.Checked = True
                    numScaleMin.Value = .min
                    numScaleMax.Value = .max

                Case eScaleMode.normal
                    chkMinMax.Checked = False
                    numScaleMin.Value = .calcMin
                    numScaleMax.Value = .calcMax
            End Select

            ' The lock checkbox applies only to Y axes, so the X axis hides it and leaves its
            ' state untouched.
            If AxisID = 0 Then
                chkLockScaleX.Visible = False
            Else
                chkLockScaleX.Visible = True
                chkLockScaleX.Checked = (.LockXAxis = 1)
            End If

            ' The selection is cleared, set to item 0 for a divisor of 0, and then replaced by any
            ' item whose text equals the divisor, e.g. 1000 matches an item reading "1000"; a
            ' nonzero value with no match leaves no selection.
            cmbDivisor.SelectedIndex = -1
            If .ScaleDivisorUser = 0 Then cmbDivisor.SelectedIndex = 0
            For j = 0 To cmbDivisor.Items.Count - 1
                If cmbDivisor.Items(j).ToString = .ScaleDivisorUser.ToString Then
                    cmbDivisor.SelectedIndex = j : Exit For
                End If
            Next j
        End With

        tbsEditGraph.Visible = True

        Updating = False
    End Sub

    Private Sub cmbAxes_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbAxes.SelectedIndexChanged
        ' curAxisID is set before loading because every axis handler writes into Axes(curAxisID).
        curAxisID = cmbAxes.SelectedIndex
        EditAxes(edtGraph, curAxisID)
    End Sub

    Private Sub txtGraphTitle_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtGraphTitle.TextChanged
        If tbsEditGraph.Visible = False Then Exit Sub

        ' Title text, colour and font need only a title redraw, but the title height changes the
        ' layout.
        edtGraph.TitleText = txtGraphTitle.Text
        RefreshPagesVisible(True, eRedraw.Title)
    End Sub

    Private Sub cmbColorTitle_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbColorTitle.SelectedIndexChanged
        If tbsEditGraph.Visible = False Then Exit Sub

        edtGraph.TitleColour = cmbColorTitle.Text
        edtGraph.TitleColourID = cmbColorTitle.SelectedIndex
        RefreshPagesVisible(True, eRedraw.Title)

    End Sub

    Private Sub cmbFontTitle_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbFontTitle.SelectedIndexChanged
        If tbsEditGraph.Visible = False Then Exit Sub

        edtGraph.TitleFont = cmbFontTitle.Text
        edtGraph.TitleFontID = cmbFontTitle.SelectedIndex
        RefreshPagesVisible(True, eRedraw.Title)
    End Sub

    Private Sub numTitleHeight_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles numTitleHeight.ValueChanged
        If tbsEditGraph.Visible = False Then Exit Sub

        ' Multiplying by 1000 reverses the scaling used when loading; the layout is recalculated
        ' before the full redraw because the title height changes the space left for the graph.
        edtGraph.TitleSize = numTitleHeight.Value * 1000
        CalcGraphLayout(curLayoutID, edtGraphID, frmPLOTSY.chkGraphOnly.Checked, eMode.screen)
        RefreshPagesVisible(False, eRedraw.all)
    End Sub

    Private Sub numAxisSize_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles numAxisSize.ValueChanged
        If tbsEditGraph.Visible = False Then Exit Sub

        ' An axis size changes the plot layout the same way the title height does, so the same
        ' recalc and full redraw follow.
        edtGraph.Axes(curAxisID).AxisSize = numAxisSize.Value * 1000
        CalcGraphLayout(curLayoutID, edtGraphID, frmPLOTSY.chkGraphOnly.Checked, eMode.screen)
        RefreshPagesVisible(False, eRedraw.all)
    End Sub

    Private Sub txtAxisTitle_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAxisTitle.TextChanged
        If tbsEditGraph.Visible = False Then Exit Sub

        edtGraph.Axes(curAxisID).TitleText = txtAxisTitle.Text
        ' Title, colour and font edits for one axis refresh only that axis on the current page.
        RefreshPageAxisID(pc(grpID).gr, grpID, curAxisID, CType(0, eRedraw))

    End Sub

    Private Sub cmbColorAT_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbColorAT.SelectedIndexChanged
        If tbsEditGraph.Visible = False Then Exit Sub

        edtGraph.Axes(curAxisID).TitleColour = cmbColorAT.Text
        edtGraph.Axes(curAxisID).TitleColourID = cmbColorAT.SelectedIndex
        RefreshPageAxisID(pc(grpID).gr, grpID, curAxisID, CType(0, eRedraw))
    End Sub

    Private Sub cmbFontAT_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbFontAT.SelectedIndexChanged
        If tbsEditGraph.Visible = False Then Exit Sub

        edtGraph.Axes(curAxisID).TitleFont = cmbFontAT.Text
        edtGraph.Axes(curAxisID).TitleFontID = cmbFontAT.SelectedIndex
        RefreshPageAxisID(pc(grpID).gr, grpID, curAxisID, CType(0, eRedraw))
    End Sub

    Private Sub cmbFontAS_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbFontAS.SelectedIndexChanged
        If tbsEditGraph.Visible = False Then Exit Sub

        edtGraph.Axes(curAxisID).ScaleFont = cmbFontAS.Text
        edtGraph.Axes(curAxisID).ScaleFontID = cmbFontAS.SelectedIndex
        RefreshPageAxisID(pc(grpID).gr, grpID, curAxisID, CType(0, eRedraw))
    End Sub

    Private Sub cmbColorAS_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbColorAS.SelectedIndexChanged
        If tbsEditGraph.Visible = False Then Exit Sub

        edtGraph.Axes(curAxisID).ScaleColour = cmbColorAS.Text
        edtGraph.Axes(curAxisID).ScaleColourID = cmbColorAS.SelectedIndex
        RefreshPageAxisID(pc(grpID).gr, grpID, curAxisID, CType(0, eRedraw))
    End Sub

    Private Sub cmbColorAG_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbColorAG.SelectedIndexChanged
        If tbsEditGraph.Visible = False Then Exit Sub

        edtGraph.Axes(curAxisID).GridColour = cmbColorAG.Text
        edtGraph.Axes(curAxisID).GridColourID = cmbColorAG.SelectedIndex

        ' Grid changes are redrawn on every visible page rather than on the one axis.
        RefreshPagesVisible(False, eRedraw.all)
    End Sub

    Private Sub cmbLineStyleAG_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLineStyleAG.SelectedIndexChanged
        If tbsEditGraph.Visible = False Then Exit Sub

        edtGraph.Axes(curAxisID).GridLineType = cmbLineStyleAG.Text
        edtGraph.Axes(curAxisID).GridLineTypeID = cmbLineStyleAG.SelectedIndex
        RefreshPagesVisible(False, eRedraw.all)
    End Sub

    Private Sub cmbMinor_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbMinor.SelectedIndexChanged
        If tbsEditGraph.Visible = False Then Exit Sub

        ' Reverses the mapping in EditAxes, so items 0 to 3 store 0, 2, 5 and 10 minor ticks.
        Select Case cmbMinor.SelectedIndex
            Case 0
                edtGraph.Axes(curAxisID).TicMinor = 0
            Case 1
                edtGraph.Axes(curAxisID).TicMinor = 2
            Case 2
                edtGraph.Axes(curAxisID).TicMinor = 5
            Case 3
                edtGraph.Axes(curAxisID).TicMinor = 10
        End Select
        RefreshPagesVisible(False, eRedraw.all)
    End Sub

    Private Sub numTickSizeLeft_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles numTickSizeLeft.ValueChanged
        If tbsEditGraph.Visible = False Then Exit Sub

        edtGraph.Axes(curAxisID).TicSizeLeft = numTickSizeLeft.Value * 1000
        RefreshPageAxisID(pc(grpID).gr, grpID, curAxisID, eRedraw.Graph)
    End Sub

    Private Sub numTickSizeRight_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles numTickSizeRight.ValueChanged
        If tbsEditGraph.Visible = False Then Exit Sub

        edtGraph.Axes(curAxisID).TicSizeRight = numTickSizeRight.Value * 1000
        RefreshPageAxisID(pc(grpID).gr, grpID, curAxisID, eRedraw.Graph)
    End Sub

    Private Sub chkGridOn_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkGridOn.CheckStateChanged
        If tbsEditGraph.Visible = False Then Exit Sub

        ' GridOn is stored as 1 or 0, which EditAxes reads back with GridOn = 1.
        edtGraph.Axes(curAxisID).GridOn = IIf(chkGridOn.Checked, 1, 0)
        RefreshPagesVisible(True, eRedraw.Graph)
    End Sub

    Private Sub numScaleStep_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles numScaleStep.ValueChanged
        If tbsEditGraph.Visible = False Then Exit Sub

        ' The step is stored as shown, with no thousandths scaling.
        edtGraph.Axes(curAxisID).inc = numScaleStep.Value
        RefreshPageAxisID(pc(grpID).gr, grpID, curAxisID, CType(0, eRedraw))
        RefreshPagesVisible(True, eRedraw.Graph)
    End Sub

    Private Sub chkMinMax_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMinMax.CheckedChanged
        ' The enabled state is set before the Updating check, so loading an axis still enables or
        ' disables the boxes.
        numScaleMax.Enabled = chkMinMax.Checked
        numScaleMin.Enabled = chkMinMax.Checked
        lblScaleMin.Enabled = chkMinMax.Checked
        lblScaleMax.Enabled = chkMinMax.Checked

        ' This is checked after the enabling above, so loading an axis sets the min/max boxes
        ' without writing back.
        If Updating Then Exit Sub

        If tbsEditGraph.Visible = False Then Exit Sub

        ' Turning override on copies the two boxes into the axis; after EditAxes they hold calcMin
        ' and calcMax, so the override starts from the computed range. Turning it off leaves the
        ' stored min and max as they were.
        If chkMinMax.Checked = True Then
            edtGraph.Axes(curAxisID).eOverrideScale = eScaleMode.override
        Else
            edtGraph.Axes(curAxisID).eOverrideScale = eScaleMode.normal
        End If

        If edtGraph.Axes(curAxisID).eOverrideScale = eScaleMode.override Then
            edtGraph.Axes(curAxisID).max = numScaleMax.Value
            edtGraph.Axes(curAxisID).min = numScaleMin.Value
        End If

        RefreshPageAxisID(pc(grpID).gr, grpID, curAxisID, CType(0, eRedraw))
        RefreshPagesVisible(True, CType(384, eRedraw))
    End Sub

    ''' <summary>
    ''' The min and max boxes are enabled only in override mode, so user edits reach min and max
    ''' only while the axis overrides its scale; loading returns at the Visible check.
    ''' </summary>
    Private Sub numScaleMin_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles numScaleMin.ValueChanged
        If tbsEditGraph.Visible = False Then Exit Sub

        edtGraph.Axes(curAxisID).min = numScaleMin.Value
        RefreshPageAxisID(pc(grpID).gr, grpID, curAxisID, CType(0, eRedraw))
        RefreshPagesVisible(True, CType(384, eRedraw))
    End Sub

    Private Sub numScaleMax_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles numScaleMax.ValueChanged
        If tbsEditGraph.Visible = False Then Exit Sub

        edtGraph.Axes(curAxisID).max = numScaleMax.Value
        RefreshPageAxisID(pc(grpID).gr, grpID, curAxisID, CType(0, eRedraw))
        RefreshPagesVisible(True, CType(384, eRedraw))
    End Sub

    ''' <summary>
    ''' Lists only the Y axes, so combo position i - 1 is Axes(i), the same numbering as a series'
    ''' YAxisID; e.g. CurID 0 selects "Y1 (units)", and CurID -1 leaves no selection.
    ''' </summary>
    Private Sub RefreshYAxis(ByVal CurID As Integer)
        Dim i As Integer, AxisString As String
        cmbYAxis.Items.Clear()
        For i = 1 To edtGraph.Axes.GetUpperBound(0)
            AxisString = "Y" & i.ToString("0") & " (" & edtGraph.Axes(i).calcUnits & ")"
            cmbYAxis.Items.Add(AxisString)
        Next i
        If CurID > -1 Then cmbYAxis.SelectedIndex = CurID
    End Sub
End Class
