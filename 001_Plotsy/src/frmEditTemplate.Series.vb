' Edits the series themes and axes of the template graph edtGraph from the series tab of this
' form, and asks the main form to redraw after each edit. Selecting in lstSeries copies the first
' selected theme into the controls while grpSeriesTheme is hidden; the change handlers write back
' only while that group (or tbsEditGraph) is visible, so filling the controls never writes back.
' Each write goes to every selected theme and is followed by RefreshPagesVisible, which forwards
' to frmPlotsy. Add, delete and promote resize or reorder the SerThm and Axes arrays. Option
' Compare Text makes string "=" comparisons here case-insensitive.
Option Compare Text

Partial Public Class frmEditTemplate
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Loads only lstSeries.SelectedIndex, the first selected theme, even when several are
    ''' selected; the edits made afterwards still apply to all selected themes.
    ''' </summary>
    Private Sub lstSeries_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstSeries.SelectedIndexChanged
        Dim YAxis As Integer = 0
        Dim Series As Integer = 0

        ' Hidden first so the control assignments below fire handlers that see the group hidden
        ' and skip their write-back.
        grpSeriesTheme.Visible = False
        If lstSeries.SelectedItems.Count > 0 Then
            Dim thm As clsSerThm = edtGraph.SerThm(lstSeries.SelectedIndex)
            Dim i As Integer
            Dim j As Integer

            lblYAxis.Text = "Y Axis:"

            ' cmbYPos_SelectedIndexChanged stores the combo index as YColID, so the same index
            ' restores the selection here.
            cmbYPos.SelectedIndex = thm.YColID
            cmbTheme.SelectedIndex = thm.ThemeColID
            txtThemeStr.Text = thm.ThemeString
            numSymbolSize.Value = thm.ShapeSize
            txtSeriesname.Text = thm.NameWithFields

            ' FindStringExact returns -1 when no item matches, which clears the selection instead
            ' of keeping the previous series' value.
            cmbSeriesLineStyle.SelectedIndex = cmbSeriesLineStyle.FindStringExact(thm.LineType)
            cmbSeriesColor.SelectedIndex = cmbSeriesColor.FindStringExact(thm.Color)
            ' Symbol items hold shape-type integers, so the match is made by value; a shape type
            ' not in the list leaves no selection.
            cmbSymbol.SelectedIndex = -1
            For i = 0 To cmbSymbol.Items.Count - 1
                If CInt(cmbSymbol.Items(i)) = thm.ShapeType Then
                    cmbSymbol.SelectedIndex = i
                    Exit For
                End If
            Next
            ' Called while the group is still hidden, so any change it makes to cmbYAxis is not
            ' written back to the theme.
            RefreshYAxis(thm.YAxisID)
            cmbSeriesType.SelectedIndex = -1
            ' The loop runs over the combo items but reads SeriesTypes(j), so the combo entries
            ' must line up one to one with SeriesTypes; cmbSeriesType_SelectedIndexChanged relies
            ' on the same mapping.
            For j = 0 To cmbSeriesType.Items.Count - 1
                If SeriesTypes(j).eType = thm.SeriesType Then
                    cmbSeriesType.SelectedIndex = j
                    Exit For
                End If
            Next
            thm = Nothing
            ' Showing the group re-enables write-back in every change handler.
            grpSeriesTheme.Visible = True
        End If
    End Sub

    Private Sub cmbSeriesColor_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSeriesColor.SelectedIndexChanged
        If grpSeriesTheme.Visible Then
            For i As Integer = 0 To lstSeries.SelectedIndices.Count - 1
                ' Both the text and the index are stored; the load path matches the text with
                ' FindStringExact.
                edtGraph.SerThm(lstSeries.SelectedIndices(i)).Color = cmbSeriesColor.Text
                edtGraph.SerThm(lstSeries.SelectedIndices(i)).ColorID = cmbSeriesColor.SelectedIndex
            Next
            RefreshPagesVisible(Editing:=True, redraw:=384)
            ' Repaints the list so its entries show the new settings.
            lstSeries.Refresh()
        End If
    End Sub

    Private Sub chkLockScaleX_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLockScaleX.CheckedChanged
        If tbsEditGraph.Visible Then
            ' IIf returns Object, so CInt turns the result into the stored integer 1 or 0.
            edtGraph.Axes(curAxisID).LockXAxis = CInt(IIf(chkLockScaleX.Checked, 1, 0))
            ' Redraws only the part for the current axis, then the whole page with the series
            ' flags.
            RefreshPageAxisID(pc(grpID).gr, grpID, curAxisID)
            RefreshPagesVisible(Editing:=True, redraw:=384)
        End If
    End Sub

    Private Sub cmbSeriesType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSeriesType.SelectedIndexChanged
        ' The index is checked because it is used directly into SeriesTypes; -1 would fail there.
        If cmbSeriesType.SelectedIndex > -1 AndAlso grpSeriesTheme.Visible AndAlso lstSeries.SelectedIndex >= 0 Then
            For i As Integer = 0 To lstSeries.SelectedIndices.Count - 1
                edtGraph.SerThm(lstSeries.SelectedIndices(i)).SeriesType = SeriesTypes(cmbSeriesType.SelectedIndex).eType
            Next
            RefreshPagesVisible(Editing:=True, redraw:=400)
            lstSeries.Refresh()
        End If
    End Sub

    Private Sub cmbSeriesLineStyle_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSeriesLineStyle.SelectedIndexChanged
        If grpSeriesTheme.Visible Then
            For i As Integer = 0 To lstSeries.SelectedIndices.Count - 1
                edtGraph.SerThm(lstSeries.SelectedIndices(i)).LineType = cmbSeriesLineStyle.Text
                edtGraph.SerThm(lstSeries.SelectedIndices(i)).LineTypeID = cmbSeriesLineStyle.SelectedIndex
            Next

            RefreshPagesVisible(Editing:=True, redraw:=384)
            lstSeries.Refresh()
        End If
    End Sub

    Private Sub cmbYAxis_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbYAxis.SelectedIndexChanged
        If grpSeriesTheme.Visible Then
            For i As Integer = 0 To lstSeries.SelectedIndices.Count - 1
                ' A theme's YAxisID counts Y axes from zero, one less than the cmbAxes index,
                ' because cmbAxes index 0 is the X axis; butPromote_Click relies on this.
                edtGraph.SerThm(lstSeries.SelectedIndices(i)).YAxisID = cmbYAxis.SelectedIndex
            Next

            RefreshPagesVisible(Editing:=True, redraw:=384)
            lstSeries.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Draws each symbol centred at (X+10, Y+10) with half-size 6, so a circle spans X+4 to X+16;
    ''' the name text starts 50 pixels in.
    ''' </summary>
    Private Sub cmbSymbol_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles cmbSymbol.DrawItem
        Const sz As Single = 6!
        Dim sh As eShape
        Dim pSymOutline As Pen
        Dim ptsa() As PointF
        Dim pts() As PointF
        Dim brFont As Brush
        Dim i As Integer

        e.DrawBackground()
        ' Filled symbols are always previewed in red, whatever the series color.
        Dim brFilled As Brush = Brushes.Red

        ' Make sure we have an item
        If e.Index = -1 Then Exit Sub

        sh = CInt(cmbSymbol.Items(e.Index))
        ' Selected rows get white outline and text to stand out on the highlight background.
        If CBool(e.State And DrawItemState.Selected) Then
            pSymOutline = Pens.White
            brFont = Brushes.White
        Else
            pSymOutline = Pens.Black
            brFont = Brushes.Black
        End If
        ' eShape is tested as bit flags, so one value can be circle, filled and outline together;
        ' fill is drawn before outline so the outline stays visible.
        If (sh And eShape.circle) = eShape.circle Then
            If (sh And eShape.filled) = eShape.filled Then
                e.Graphics.FillEllipse(brFilled,
                                        (e.Bounds.X + 10) - sz, (e.Bounds.Y + 10) - sz, sz * 2, sz * 2)
            End If
            If (sh And eShape.outline) = eShape.outline Then
                e.Graphics.DrawEllipse(pSymOutline,
                                        (e.Bounds.X + 10) - sz, (e.Bounds.Y + 10) - sz, sz * 2, sz * 2)
            End If
        Else
            ' MakeShape gets an empty array and the shape; the points it returns are treated as
            ' offsets and added to the item's centre.
            ReDim ptsa(-1)
            MakeShape(sz, sh, ptsa)
            ReDim pts(ptsa.GetUpperBound(0))
            For i = 0 To pts.GetUpperBound(0)
                pts(i).X = (e.Bounds.X + 10) + ptsa(i).X
                pts(i).Y = (e.Bounds.Y + 10) + ptsa(i).Y
            Next i
            If (sh And eShape.filled) = eShape.filled Then
                e.Graphics.FillPolygon(brFilled, pts)
            End If
            If (sh And eShape.outline) = eShape.outline Then
                e.Graphics.DrawPolygon(pSymOutline, pts)
            End If
        End If
        e.Graphics.DrawString(sh.ToString, Me.Font, brFont, New RectangleF(e.Bounds.X + 50, e.Bounds.Y, e.Bounds.Width - 50, e.Bounds.Height))
        e.DrawFocusRectangle()
    End Sub

    Private Sub cmbSymbol_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSymbol.SelectedIndexChanged
        If grpSeriesTheme.Visible Then
            For i As Integer = 0 To lstSeries.SelectedIndices.Count - 1
                ' Reached only while the group is visible, and loading a series (which may set the
                ' index to -1) runs while it is hidden.
                edtGraph.SerThm(lstSeries.SelectedIndices(i)).ShapeType = CInt(cmbSymbol.SelectedItem)
            Next
            RefreshPagesVisible(Editing:=True, redraw:=384)
            lstSeries.Refresh()
        End If
    End Sub

    Private Sub numSymbolSize_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles numSymbolSize.ValueChanged
        If grpSeriesTheme.Visible Then
            For i As Integer = 0 To lstSeries.SelectedIndices.Count - 1
                edtGraph.SerThm(lstSeries.SelectedIndices(i)).ShapeSize = CInt(numSymbolSize.Value)
            Next
            RefreshPagesVisible(Editing:=True, redraw:=384)
            lstSeries.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Changing the graph type redraws with Editing False, unlike the per-series edits.
    ''' </summary>
    Private Sub lstGraphTemplateType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstGraphTemplateType.SelectedIndexChanged
        If grpGraph.Visible Then
            With edtGraph
                .GraphType = lstGraphTemplateType.SelectedIndex
                lstSeries.Refresh()

                EditGraphType()
                RefreshPagesVisible(Editing:=False)
            End With
        End If
    End Sub

    Private Sub cmdThemeSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdThemeSelect.Click
        ' The new theme is assumed to be last in the list: clearing the selection and then
        ' selecting the last item fires lstSeries_SelectedIndexChanged, which loads it into the
        ' controls.
        SelectThemeRow(edtGraph)
        RefreshSeries()
        lstSeries.SelectedIndices.Clear()
        lstSeries.SelectedIndex = lstSeries.Items.Count - 1
        RefreshPagesVisible(Editing:=True, redraw:=384)

    End Sub

    Private Sub cmdThemeAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdThemeAdd.Click
        ' Starts at 1 and adds one for each Bar or Series theme, so with two Series and one Bar
        ' already present AddTheme receives 4.
        Dim c As Integer = 1
        Dim thm As Integer
        Dim i As Integer

        For i = 0 To edtGraph.SerThm.GetUpperBound(0)
            If edtGraph.SerThm(i).SeriesKind = eSeriesKind.Bar Or edtGraph.SerThm(i).SeriesKind = eSeriesKind.Series Then
                c += 1
            End If
        Next
        thm = edtGraph.SerThm.GetUpperBound(0) + 1
        ReDim Preserve edtGraph.SerThm(thm)
        edtGraph.SerThm(thm) = New clsSerThm
        ' AddTheme is never given -1 as the default theme column; it is changed to 0 first.
        If edtGraph.defThemeColID = -1 Then edtGraph.defThemeColID = 0
        AddTheme(edtGraph.SerThm(thm), edtGraph.GraphType, edtGraph.AppTypeID, edtGraph.defThemeColID, edtGraph.defYAxisColID, c)

        ' Make selection visible
        RefreshSeries()
        lstSeries.SelectedIndices.Clear()
        lstSeries.SelectedIndex = lstSeries.Items.Count - 1
        RefreshPagesVisible(Editing:=True, redraw:=384)

    End Sub

    Private Sub cmbXPos_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbXPos.SelectedIndexChanged
        If tbsEditGraph.Visible Then
            ' The column id is the combo index minus one, so the first entry gives -1 and index 3
            ' gives column 2.
            edtGraph.XAxisColID = cmbXPos.SelectedIndex - 1
            edtGraph.XAxisColname = cmbXPos.Text
            RefreshPagesVisible(Editing:=True, redraw:=144)
        End If
    End Sub

    Private Sub cmbYPos_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbYPos.SelectedIndexChanged
        If grpSeriesTheme.Visible Then
            For i As Integer = 0 To lstSeries.SelectedIndices.Count - 1
                edtGraph.SerThm(lstSeries.SelectedIndices(i)).YColID = cmbYPos.SelectedIndex
                edtGraph.SerThm(lstSeries.SelectedIndices(i)).YColName = cmbYPos.Text
            Next
            ' No redraw flags are passed, so the default eRedraw.all redraws everything.
            RefreshPagesVisible(Editing:=True)
        End If

    End Sub

    Private Sub cmbTheme_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbTheme.SelectedIndexChanged
        If grpSeriesTheme.Visible Then
            For i As Integer = 0 To lstSeries.SelectedIndices.Count - 1
                edtGraph.SerThm(lstSeries.SelectedIndices(i)).ThemeColID = cmbTheme.SelectedIndex
                edtGraph.SerThm(lstSeries.SelectedIndices(i)).ThemeColName = cmbTheme.Text
            Next
            RefreshPagesVisible(Editing:=True)
        End If

    End Sub

    Private Sub txtSeriesname_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSeriesname.TextChanged
        If grpSeriesTheme.Visible Then
            For i As Integer = 0 To lstSeries.SelectedIndices.Count - 1
                edtGraph.SerThm(lstSeries.SelectedIndices(i)).NameWithFields = txtSeriesname.Text
            Next
            RefreshPagesVisible(Editing:=True)
        End If
    End Sub

    Private Sub txtThemeStr_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtThemeStr.TextChanged
        If grpSeriesTheme.Visible Then
            For i As Integer = 0 To lstSeries.SelectedIndices.Count - 1
                ' Stored trimmed, so leading and trailing spaces typed in the box are dropped.
                edtGraph.SerThm(lstSeries.SelectedIndices(i)).ThemeString = txtThemeStr.Text.Trim
            Next
            RefreshPagesVisible(Editing:=True)
        End If
    End Sub

    ''' <summary>
    ''' Deletes in two passes: selected themes get the marker as their name, then survivors shift
    ''' left by the number of marked themes seen so far. With five themes and 1 and 3 selected, 2
    ''' moves to slot 1, 4 to slot 2, and the array shrinks to upper bound 2.
    ''' </summary>
    Private Sub cmdDeleteTheme_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdDeleteTheme.Click
        If grpSeriesTheme.Visible Then
            Dim delthms As String = "!_DELETE_!"
            For i As Integer = lstSeries.SelectedIndices.Count - 1 To 0 Step -1
                edtGraph.SerThm(lstSeries.SelectedIndices(i)).NameWithFields = delthms
            Next
            ' Delete
            Dim cnt As Integer = 0
            For i As Integer = 0 To edtGraph.SerThm.GetUpperBound(0)
                ' The marker comparison is case-insensitive because of Option Compare Text.
                If edtGraph.SerThm(i).NameWithFields = delthms Then cnt += 1 Else If (cnt) > 0 Then edtGraph.SerThm(i - cnt) = edtGraph.SerThm(i)
            Next
            If cnt > 0 Then
                ' When every theme is deleted the upper bound becomes -1, leaving an empty array.
                ReDim Preserve edtGraph.SerThm(edtGraph.SerThm.GetUpperBound(0) - cnt)
                ' reassign Y axis arrangement
                SetYAxis(edtGraph)
                RemoveUnusedYAxis(edtGraph)
                RefreshSeries()

                RefreshPagesVisible(Editing:=True)

            End If
        End If
    End Sub

    ''' <summary>
    ''' Defaults to eRedraw.all, so callers that pass no flags redraw everything.
    ''' </summary>
    Private Sub RefreshPagesVisible(ByVal Optional Editing As Boolean = False, ByVal Optional redraw As eRedraw = eRedraw.all)
        frmPlotsy.RefreshPagesVisible(Editing, redraw)
    End Sub

    ''' <summary>
    ''' Only AxisID chooses the flags: 0 uses Xaxis, 1 Y1axis, 2 Y2axis, each plus additional; any
    ''' other id does not redraw at all.
    ''' </summary>
    Private Sub RefreshPageAxisID(ByRef gr As Graphics, ByVal DataSourceID As Integer, ByVal AxisID As Integer, ByVal Optional additional As eRedraw = CType(0, eRedraw))
        Select Case AxisID
            Case 0 : frmPlotsy.RefreshPagesVisible(True, eRedraw.Xaxis + additional)
            Case 1 : frmPlotsy.RefreshPagesVisible(True, eRedraw.Y1axis + additional)
            Case 2 : frmPlotsy.RefreshPagesVisible(True, eRedraw.Y2axis + additional)
        End Select
    End Sub


    Private Sub frmEditTemplate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        tbsEditGraph.SelectedTab = tabSeries
        hlp.HelpNamespace = frmPlotsy.hlp.HelpNamespace
        ' Item heights are multiplied by scl, so a height of 16 with scl 1.5 becomes 24.
        lstSeries.ItemHeight = CInt(lstSeries.ItemHeight * scl)
        For i As Integer = 0 To cmbColor.GetUpperBound(0)
            cmbColor(i).ItemHeight = CInt(cmbColor(i).ItemHeight * scl)
        Next
        For i As Integer = 0 To cmbLineStyles.GetUpperBound(0)
            cmbLineStyles(i).ItemHeight = CInt(cmbLineStyles(i).ItemHeight * scl)
        Next
        For i As Integer = 0 To cmbFont.GetUpperBound(0)
            cmbFont(i).ItemHeight = CInt(cmbFont(i).ItemHeight * scl)
        Next
    End Sub

    Private Sub butAddYAxis_Click(ByVal sender As Object, ByVal e As EventArgs) Handles butAddYAxis.Click
        ' The new axis is appended, and its cmbAxes item is added last, so the new combo index
        ' equals its array index.
        Dim YAxisID As Integer = edtGraph.Axes.GetUpperBound(0) + 1
        ReDim Preserve edtGraph.Axes(YAxisID)
        edtGraph.Axes(YAxisID) = New clsAxis
        SetAxisDefaults(edtGraph.Axes(YAxisID), YAxisID)


        RefreshYAxis(-1)
        cmbAxes.Items.Add("Y" & YAxisID.ToString("0"))
        cmbAxes.SelectedIndex = YAxisID

    End Sub

    Private Sub butPromote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butPromote2.Click, butPromote1.Click
        ' Hiding the tab control stops its handlers, which check tbsEditGraph.Visible, from
        ' writing while axes are swapped; every exit path shows it again.
        tbsEditGraph.Visible = False
        Dim tmpYAxis As clsAxis
        Dim YAxisID As Integer
        Dim but As Button = CType(sender, Button)
        YAxisID = CInt(but.Tag)
        Dim curAxis As Integer = cmbAxes.SelectedIndex

        ' Swap axis
        If (curAxis < 1) _
            OrElse (curAxis = YAxisID) Then
            tbsEditGraph.Visible = True
            Return
        End If

        tmpYAxis = edtGraph.Axes(curAxis)
        edtGraph.Axes(curAxis) = edtGraph.Axes(YAxisID)
        edtGraph.Axes(YAxisID) = tmpYAxis
        ' Title placeholders are renumbered so they follow the axis to its new slot: swapping axis
        ' 1 with 2 turns "[Y2Series]" in the title now at slot 1 into "[Y1Series]", and likewise
        ' for Unit.
        edtGraph.Axes(curAxis).TitleText = edtGraph.Axes(curAxis).TitleText.Replace("[Y" & YAxisID.ToString("0") & "Series]", "[Y" & curAxis.ToString("0") & "Series]")
        edtGraph.Axes(YAxisID).TitleText = edtGraph.Axes(YAxisID).TitleText.Replace("[Y" & curAxis.ToString("0") & "Series]", "[Y" & YAxisID.ToString("0") & "Series]")
        edtGraph.Axes(curAxis).TitleText = edtGraph.Axes(curAxis).TitleText.Replace("[Y" & YAxisID.ToString("0") & "Unit]", "[Y" & curAxis.ToString("0") & "Unit]")
        edtGraph.Axes(YAxisID).TitleText = edtGraph.Axes(YAxisID).TitleText.Replace("[Y" & curAxis.ToString("0") & "Unit]", "[Y" & YAxisID.ToString("0") & "Unit]")

        ' correct YAxisID of all series, point to changed axis
        For i As Integer = 0 To edtGraph.SerThm.GetUpperBound(0)
            If edtGraph.SerThm(i).SeriesKind = eSeriesKind.Series Then
                If edtGraph.SerThm(i).YAxisID = curAxis - 1 Then
                    edtGraph.SerThm(i).YAxisID = YAxisID - 1
                Else
                    If edtGraph.SerThm(i).YAxisID = YAxisID - 1 Then
                        edtGraph.SerThm(i).YAxisID = curAxis - 1
                    End If
                End If
            End If
        Next

        ' Selects the target slot so the moved axis stays selected.
        cmbAxes.SelectedIndex = YAxisID


        tbsEditGraph.Visible = True

    End Sub


    Private Sub cmbDivisor_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDivisor.SelectedIndexChanged
        If tbsEditGraph.Visible Then
            ' Text that is not numeric is stored as a divisor of 0.
            If IsNumeric(cmbDivisor.Text) Then
                edtGraph.Axes(curAxisID).ScaleDivisorUser = CDbl(cmbDivisor.Text)
            Else
                edtGraph.Axes(curAxisID).ScaleDivisorUser = 0
            End If
            RefreshPageAxisID(pc(grpID).gr, grpID, curAxisID)
        End If
    End Sub

    Private Sub cmbFormat_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbFormat.SelectedIndexChanged
        If tbsEditGraph.Visible Then
            ' Both no selection and the first entry store an empty format.
            If cmbFormat.SelectedIndex < 1 Then
                edtGraph.Axes(curAxisID).ScaleFormat = ""
            Else
                edtGraph.Axes(curAxisID).ScaleFormat = cmbFormat.Text
            End If
            RefreshPageAxisID(pc(grpID).gr, grpID, curAxisID)
        End If
    End Sub

    Private Sub txtGraphName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtGraphName.TextChanged
        If tbsEditGraph.Visible Then
            ' Only the name is stored; no redraw is requested.
            edtGraph.Name = txtGraphName.Text
        End If
    End Sub

    Private Sub grpSeriesTheme_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grpSeriesTheme.Enter

    End Sub

End Class
