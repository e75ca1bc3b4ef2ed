' Handles the tabular grid's in-place editing, along with several menu, filter, map-legend and
' report-option handlers on the same form. A text box or drop-down list (txtEdit or lstEdit) is
' laid over the current cell, and the chosen value is written back through PutColumn. After each
' write the code runs PrepYields, then CheckAllYields, then UpdateRow on the affected rows. The
' edit state is shared in EditResID, EditCol, EditCellRow, EditCellCol, EditingText and
' EditingList, and EditResID = -1 means no edit is open. Bulk actions (fill down, edit selected,
' copy) reuse the same fields as working variables and reset them when done. Option Compare Text
' makes the "=" string tests here, such as the "{NEW}" check, case-insensitive.
Option Compare Text
Option Strict Off
Option Explicit On

Partial Public Class frmWoodlot
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The current resultant and stand are cleared before the warning is shown, so they stay
    ''' cleared even if the user cancels. On OK, every global forest is marked not imported, and the
    ''' yields are prepared and checked again.
    ''' </summary>
    Private Sub tsmRemoveLotYields_Click(sender As Object, e As EventArgs) Handles tsmRemoveLotYields.Click
        HideResultant()
        curResID = -1
        curStandID = -1

        If MessageBox.Show("Woodlot 4 uses VDYP 7 which requires the Crown Closure be entered for the reference age.  Please ensure that the Crown Closure of each polygon is based on the reference age.  (Previous versions of Woodlot used Default Crown Closure)" & vbNewLine & vbNewLine & "Continue removing all Imported .LOT Yields?", "Remove All Imported .LOT Yields", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If

        For I As Integer = 0 To cGlobalForest.GetUpperBound(0)
            cGlobalForest(I).Imported = False
        Next I
        PrepYields()
        CheckAllYields()
    End Sub

    ''' <summary>
    ''' Only shows a message and changes no data.
    ''' </summary>
    Private Sub mnuCombine_Click(sender As Object, e As EventArgs)
        MessageBox.Show("The combine duplicate polygons has been moved to the import VRI feature.  You will be prompted to combine during the VRI import.")
    End Sub

    ''' <summary>
    ''' Opens the column-filter dialog with the current filter preselected. Whatever is selected
    ''' when the dialog closes becomes curColFilter, with no check of how it was closed, and the
    ''' main combo is then rebuilt.
    ''' </summary>
    Private Sub EditColumnFilter()
        Dim frmFilter As New frmFilterCols

        UpdateAllColumns()

        frmFilter.ShowColFilter()
        frmFilter.cmbColFilter.SelectedItem = curColFilter

        frmFilter.ShowDialog()
        ' If the dialog ends with nothing selected, curColFilter becomes Nothing and
        ' ShowColFilters falls back to the last real filter.
        curColFilter = CType(frmFilter.cmbColFilter.SelectedItem, clsColFilter)

        ShowColFilters()

        ' ShowDialog does not dispose the form, so it is disposed here once its selection has been
        ' read.
        frmFilter.Dispose()
    End Sub

    Private Sub cmdColumnsEdit_Click(sender As Object, e As EventArgs) Handles cmdColumnsEdit.Click
        EditColumnFilter()
    End Sub

    ''' <summary>
    ''' Rebuilds the column-filter combo from cColFilter and reselects curColFilter by reference.
    ''' </summary>
    Friend Sub ShowColFilters()
        cmbColFilter.Items.Clear()
        cmbColFilter.Items.AddRange(cColFilter)
        cmbColFilter.SelectedItem = curColFilter

        If cmbColFilter.SelectedItem Is Nothing Then
            ' Runs before NewColFilter is appended, so the fallback is the last real filter: with
            ' 3 filters, index 2 is picked. With none, the index is -1 and nothing is selected.
            cmbColFilter.SelectedIndex = cmbColFilter.Items.Count - 1
        End If
        ' NewColFilter always sits last and is never the fallback choice.
        cmbColFilter.Items.Add(NewColFilter)

    End Sub

    ''' <summary>
    ''' Unlike ShowColFilters, this has no fallback selection and no extra "new" entry.
    ''' </summary>
    Friend Sub ShowRowFilters()
        cmbRowFilter.Items.Clear()
        cmbRowFilter.Items.AddRange(cRowFilter)
        cmbRowFilter.SelectedItem = curRowFilter

    End Sub

    ''' <summary>
    ''' CheckedChanged fires both when this option is checked and when it is unchecked, so the
    ''' volume flag passed is read from optVRIvol175. The panel is redrawn only while chkVRI is on.
    ''' It uses the VRI of the resultant held in pnlMapSmall.Tag, or Nothing when no resultant is
    ''' shown.
    ''' </summary>
    Private Sub optVRIvol125_CheckedChanged(sender As Object, e As EventArgs) Handles optVRIvol125.CheckedChanged
        If chkVRI.Checked = True Then
            If pnlMapSmall.Tag IsNot Nothing Then
                UpdatePanelVRI(bVRI, gVRI, pnlVRIimg, CType(pnlMapSmall.Tag, clsResultant).cStand.cVRI, optVRIvol175.Checked)
            Else
                UpdatePanelVRI(bVRI, gVRI, pnlVRIimg, Nothing, optVRIvol175.Checked)
            End If
        End If
    End Sub

    Private Sub mnuConvertDeadStandsToNC_Click(sender As Object, e As EventArgs) Handles mnuConvertDeadStandsToNC.Click
        Dim sTxt As String = "50"
        Dim iPct As Integer
        Dim S As clsStand
        Dim I As Integer

        ' The default answer is 50. Cancel or an empty reply returns "" and leaves every stand as
        ' it is.
        sTxt = InputBox("This function will convert all stands with more than a specified Dead Percent (from VRI) to a Non Commercial stand." & vbNewLine & vbNewLine & "Enter a the minimum dead percent (1 to 100), or 0 to reset all stands back to VDYP.", "Convert to NC", sTxt)
        If sTxt = "" Then Exit Sub
        If Not gIsNumeric(sTxt) Then Exit Sub

        ' The percent is scaled by 10 to match DeadPercentx10, so "12.5" becomes 125. A reply
        ' small enough to round to 0, such as 0.04, acts as a reset.
        iPct = Convert.ToInt32((Convert.ToDouble(sTxt) * 10))

        ' The accepted range 0 to 100 percent maps to 0 to 1000 after scaling.
        If iPct < 0 Then Exit Sub
        If iPct > 1000 Then Exit Sub

        For I = 0 To cStand.GetUpperBound(0)
            S = cStand(I)
            ' A zero threshold never converts, so on a reset every stand falls through to the
            ' revert branch. A stand with no VRI also falls through.
            If iPct > 0 AndAlso S.cVRI IsNot Nothing AndAlso S.cVRI.DeadPercentx10 >= iPct Then
                S.cExForest.YieldType = eYieldType.NC
                ' The description starts with "Greater than", and that prefix is how the revert
                ' branch later recognises stands converted here. The threshold is shown in whole
                ' percent and the dead volume comes from the first entry of DeadVolTotx10.
                S.cExForest.NCDesc = "Greater than " & (iPct / 10).ToString("0") & "% dead! (" & (S.cVRI.DeadVolTotx10(0) / 10).ToString("0.0") & " m³/ha dead)"
                ' The first reforest rotation is set not to harvest. The NC volume is taken from
                ' the stand's first live volume entry.
                S.cReForest(0).Silvi = eSilv.DontHarvest
                S.cExForest.NCVolHaX10 = S.cVRI.LiveVolTotx10(0)
            Else
                ' Only stands this function converted are reverted, so NC stands set any other way
                ' are left alone. Running again at a higher threshold, for example 50 then 70,
                ' reverts stands that are between 50 and 70 percent dead.
                If S.cExForest.NCDesc.StartsWith("Greater than") Then
                    S.cExForest.YieldType = eYieldType.VDYP
                    S.cExForest.NCDesc = ""
                    ' The revert restores VDYP yields and a same-species clearcut on the first
                    ' rotation.
                    S.cReForest(0).Silvi = eSilv.ClearcutSame
                    S.cExForest.NCVolHaX10 = Nothing
                End If
            End If
            S = Nothing
        Next I

        ' Yields are checked once after all stands have changed, and then the screen is refreshed.
        CheckAllYields()
        UpdateScreen(True)

    End Sub

#Region "Tabular screen editing"

    ''' <summary>
    ''' Every column reorder or resize is saved back through SaveColFilter, so the layout follows
    ''' the column filter.
    ''' </summary>
    Private Sub grd_ColumnDisplayIndexChanged(sender As Object, e As DataGridViewColumnEventArgs) Handles grd.ColumnDisplayIndexChanged
        SaveColFilter(grd)
    End Sub

    Private Sub grd_ColumnWidthChanged(sender As Object, e As DataGridViewColumnEventArgs) Handles grd.ColumnWidthChanged
        SaveColFilter(grd)
    End Sub

    Private Sub grd_RowHeadersWidthChanged(sender As Object, e As EventArgs) Handles grd.RowHeadersWidthChanged
        ' Keeps the user's row-header width in HeaderRowsWidth.
        HeaderRowsWidth = grd.RowHeadersWidth
    End Sub

    Private Sub grd_MouseEnter(sender As Object, e As EventArgs) Handles grd.MouseEnter
        'Move focus so that keyboard shortcuts work.
        If EditResID = -1 Then grd.Select()
    End Sub

    ''' <summary>
    ''' The row Tag holds the resultant index. Double-clicking the row header toggles that
    ''' resultant's selection.
    ''' </summary>
    Private Sub grd_RowHeaderMouseDoubleClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles grd.RowHeaderMouseDoubleClick
        Dim iRowID As Integer = e.RowIndex
        Dim resID As Integer

        resID = Convert.ToInt32(grd.Rows(iRowID).Tag)

        IsSelected(resID) = Not (IsSelected(resID))

        ' Only turning selection on makes the resultant current; turning it off leaves curResID
        ' and curStandID unchanged.
        If IsSelected(resID) = True Then
            curResID = resID
            curStandID = cResultant(curResID).cStand.tmpGlobalStandID
        End If

        UpdateRow(grd, iRowID, chkDesc.Checked)

    End Sub

    Private Sub grd_MouseLeave(sender As Object, e As EventArgs) Handles grd.MouseLeave
        'Move focus so that keyboard shortcuts work.
        If EditResID = -1 Then tabTabular.Select()
    End Sub

    ''' <summary>
    ''' Enter, Space and F2 open the editor on the current cell. Setting Handled stops the grid's
    ''' own handling, such as Enter moving down a row.
    ''' </summary>
    Private Sub grd_KeyDown(sender As Object, e As KeyEventArgs) Handles grd.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter, Keys.Space, Keys.F2
                e.Handled = True
                EditCurrentCell()
        End Select
    End Sub

    ''' <summary>
    ''' Commits the open edit. It returns at once when nothing is open, which lets clicks and
    ''' scrolls call it freely.
    ''' </summary>
    Private Sub FinishEdit()
        Dim iVal As String = ""

        If EditResID = -1 Then Exit Sub
        If EditingText = True Then
            ' Text edits are written trimmed and unchecked, and PutColumn receives the raw string.
            PutColumn(EditResID, EditCol.eColType, txtEdit.Text.Trim)
        End If
        ' If no list item is selected, nothing is written, but the recalculation and redraw below
        ' still run.
        If EditingList = True AndAlso lstEdit.SelectedIndex <> -1 Then
            ' The list's clsLists, stored in lstEdit.Tag, decides the item type: a clsItem
            ' supplies its code and a clsClassItem supplies its Name.
            If CType(lstEdit.Tag, clsLists).Classifier Is Nothing Then
                iVal = CType(lstEdit.SelectedItem, clsItem).code
            Else
                iVal = CType(lstEdit.SelectedItem, clsClassItem).Name
            End If
            If iVal = "{NEW}" Then
                ' The {NEW} entry asks for a free value. Cancel or an empty reply keeps "{NEW}",
                ' so nothing is written.
                iVal = InputBox("Enter a value for this New Item", "Create New Item")
                If iVal = "" Then iVal = "{NEW}"
            End If
            If iVal <> "{NEW}" Then
                PutColumn(EditResID, EditCol.eColType, iVal)
            End If
        End If
        ' Yields are rebuilt even when nothing was written. UpdateRow must run before HideEdit,
        ' because HideEdit resets EditCellRow to -1.
        PrepYields()
        CheckAllYields()
        UpdateRow(grd, EditCellRow, chkDesc.Checked)
        HideEdit()
    End Sub

    ''' <summary>
    ''' Returns every edit field to its "no edit" value, hides both overlays and gives focus back to
    ''' the grid.
    ''' </summary>
    Private Sub HideEdit()
        txtEdit.Visible = False
        lstEdit.Visible = False
        EditingList = False
        EditingText = False
        EditResID = -1
        EditCol = Nothing
        EditCellCol = -1
        EditCellRow = -1
        grd.Select()
    End Sub

    ''' <summary>
    ''' Discards the edit without writing and without recalculating yields.
    ''' </summary>
    Private Sub CancelEdit()
        If EditResID = -1 Then Exit Sub
        HideEdit()
    End Sub

    ''' <summary>
    ''' The txt argument carries a typed character. When it is given, the caret goes after that
    ''' character instead of the current value being loaded and selected.
    ''' </summary>
    Private Sub EditCurrentCell(Optional ByVal txt As String = "")
        Dim bHighlight As Boolean = False
        Dim iFID As Integer
        Dim I As Integer
        Dim iForID As Integer
        Dim rec As Rectangle
        Dim iPosition As Integer

        ' Any open edit is committed before a new one starts, so two cells are never edited at
        ' once.
        If EditResID <> -1 Then
            FinishEdit()
        End If

        EditCellRow = grd.CurrentCell.RowIndex
        EditCellCol = grd.CurrentCell.ColumnIndex
        EditCol = CType(grd.Columns(EditCellCol).Tag, clsAllColumns)
        ' Columns of type none cannot be edited, so no overlay is opened.
        If EditCol.eColType = eColumn.none Then
            EditResID = -1
            Exit Sub
        End If

        EditResID = Convert.ToInt32(grd.Rows(EditCellRow).Tag)

        If txt = "" Then
            ' Loading the stored value and selecting all of it lets typing replace the value
            ' outright.
            txt = GetColumn(EditResID, EditCol.eColType, False, False)
            bHighlight = True
        End If

        iPosition = 0
        iFID = EditCol.eColType
        ' Column types from 200 up to 999 are moved down by 100 to find their list and are flagged
        ' as position 1. For example, 250 becomes 150 with iPosition = 1.
        If iFID >= 200 AndAlso iFID < 1000 Then
            iPosition = 1
            iFID -= 100
        End If

        iForID = -1
        ' The first list with a matching column type wins, and iForID = -1 means plain text
        ' editing.
        For I = 0 To cLists.GetUpperBound(0)
            If cLists(I).eColType = iFID Then
                iForID = I
                Exit For
            End If
        Next I

        rec = grd.GetCellDisplayRectangle(grd.CurrentCell.ColumnIndex, grd.CurrentCell.RowIndex, True)
        ' The cell rectangle is relative to the grid, so it is offset by the grid's location to
        ' line up with the overlay controls placed beside the grid.
        rec.Offset(grd.Location)

        If iForID = -1 Then
            'Just text editing.
            txtEdit.Location = rec.Location
            txtEdit.Size = rec.Size
            txtEdit.TextAlign = HorizontalAlignment.Right
            txtEdit.Text = txt
            If bHighlight Then
                txtEdit.SelectionStart = 0
                txtEdit.SelectionLength = txtEdit.TextLength
            Else
                txtEdit.SelectionStart = txtEdit.TextLength
            End If
            txtEdit.Visible = True
            EditingText = True

            txtEdit.Select()
        Else
            'A list item
            rec.Offset(0, rec.Size.Height)
            ' FinishEdit and lstEdit_DrawItem read this Tag to know the list's item type and
            ' display flags.
            lstEdit.Tag = cLists(iForID)
            lstEdit.Location = rec.Location
            lstEdit.Width = rec.Size.Width
            lstEdit.Items.Clear()
            If cLists(iForID).Classifier Is Nothing Then
                ' Forest lists always offer {NEW}, whatever bCanAddMore says.
                If iFID = eColumn.SECTIONforest Then
                    If iPosition > 0 Then
                        lstEdit.Items.Add(New clsItem("{NEW}", "{new forest}"))
                        ' For position-1 columns the list shows named forests with no owner;
                        ' otherwise it shows forests owned by this resultant's stand.
                        For I = 0 To cGlobalForest.GetUpperBound(0)
                            If cGlobalForest(I).Owner Is Nothing AndAlso cGlobalForest(I).YieldName <> "" Then
                                lstEdit.Items.Add(New clsItem(cGlobalForest(I).YieldName, cGlobalForest(I).YieldName))
                            End If
                        Next I
                    Else
                        lstEdit.Items.Add(New clsItem("{NEW}", "{new forest}"))
                        For I = 0 To cGlobalForest.GetUpperBound(0)
                            If cGlobalForest(I).Owner Is cResultant(EditResID).cStand Then
                                lstEdit.Items.Add(New clsItem(cGlobalForest(I).YieldName, cGlobalForest(I).YieldName))
                            End If
                        Next I
                    End If
                Else
                    If cLists(iForID).bCanAddMore Then
                        lstEdit.Items.Add(New clsItem("{NEW}", "{new}"))
                    End If
                    lstEdit.Items.AddRange(cLists(iForID).cItems)
                End If
            Else
                ' The {NEW} placeholder is built as a clsClassItem so that the casts in FinishEdit
                ' and DrawItem still hold for classifier lists.
                If cLists(iForID).bCanAddMore Then
                    Dim loItem As clsClassItem
                    loItem = New clsClassItem
                    loItem.Name = "{NEW}"
                    lstEdit.Items.Add(loItem)
                    'The item is set to allow for more - we have to show the {NEW} option.
                End If
                lstEdit.Items.AddRange(cLists(iForID).Classifier.cItems)
            End If
            EditingList = True
            lstEdit.Visible = True
            lstEdit.Select()
        End If

    End Sub

    Private Sub grd_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles grd.CellDoubleClick
        ' Double-clicks in column 0 are ignored.
        If e.ColumnIndex > 0 Then EditCurrentCell()
    End Sub

    Private Sub grd_Click(sender As Object, e As EventArgs) Handles grd.Click
        ' Clicking elsewhere in the grid commits the open edit rather than discarding it.
        FinishEdit()
    End Sub

    Private Sub txtEdit_KeyDown(sender As Object, e As KeyEventArgs) Handles txtEdit.KeyDown
        Select Case e.KeyCode
            ' Tab, Enter and the vertical arrows commit the text box, and Escape discards it.
            Case Keys.Tab, Keys.Enter, Keys.Up, Keys.Down 'Enter or Move
                If EditResID = -1 Then Exit Select
                FinishEdit()
            Case Keys.Escape
                CancelEdit()
        End Select
    End Sub

    Private Sub grd_KeyPress(sender As Object, e As KeyPressEventArgs) Handles grd.KeyPress
        Dim bEdit As Boolean = True
        ' Only digits, the letters A to Z and a to z, '.', '[' and '-' open the editor. For
        ' example, typing 7 opens the text box holding "7" with the caret after it. In a list
        ' column the character only opens the list.
        Select Case Asc(e.KeyChar)
            Case 48 To 57, 65 To 90, 97 To 122, 46, 91, 45
            Case Else
                bEdit = False
        End Select
        If bEdit Then EditCurrentCell(e.KeyChar)
    End Sub


    Private Sub mnuCopy_Click(sender As Object, e As EventArgs) Handles mnuCopy.Click
        'Make a selection a block selection so that I don't have to test stuff.

        Dim iRow2 As Integer
        Dim iRow1 As Integer
        Dim iCol1 As Integer
        Dim iCol2 As Integer

        ' The bounds start inverted, so with no cells selected both loops below are skipped and
        ' the clipboard gets only "Resultant".
        iRow1 = grd.Rows.Count
        iRow2 = 0
        iCol1 = grd.Columns.Count
        iCol2 = 0

        Dim I As Integer
        For I = 0 To grd.SelectedCells.Count - 1
            ' The bounding block of the selection is found, so unselected cells inside it become
            ' empty tab-separated fields. Selecting (row 2, col 3) and (row 4, col 5) gives 3 rows
            ' by 3 columns with two values filled.
            With grd.SelectedCells.Item(I)
                If .ColumnIndex > iCol2 Then iCol2 = .ColumnIndex
                If .ColumnIndex < iCol1 Then iCol1 = .ColumnIndex
                If .RowIndex > iRow2 Then iRow2 = .RowIndex
                If .RowIndex < iRow1 Then iRow1 = .RowIndex
            End With
        Next I
        Dim sData As String = ""
        Dim iIconCol As Integer = -1
        sData = "Resultant"

        For I = iCol1 To iCol2
            sData &= vbTab
            Dim eColType As eColumn = CType(grd.Columns(I).Tag, clsAllColumns).eColType

            ' Headers use the column-type names with the friendly option off, whatever the grid
            ' currently shows.
            sData &= GetColumnName(eColType, False)

            If eColType = eColumn.Icon Then iIconCol = I
        Next I

        For I = iRow1 To iRow2
            sData &= vbNewLine & grd.Rows(I).HeaderCell.Value.ToString
            For J As Integer = iCol1 To iCol2
                sData &= vbTab
                ' Icon cells are left empty because their value is not text.
                If grd.Rows(I).Cells(J).Selected AndAlso J <> iIconCol Then sData &= grd.Rows(I).Cells(J).Value.ToString
            Next J
        Next I
        Clipboard.Clear()
        Clipboard.SetText(sData)
    End Sub

    ''' <summary>
    ''' Fills down column by column. In each editable column, the topmost selected cell's displayed
    ''' text is written into every lower selected cell of that column. For example, selected rows 3,
    ''' 5 and 8 copy row 3's value into rows 5 and 8.
    ''' </summary>
    Private Sub mnuFillDown_Click(sender As Object, e As EventArgs) Handles mnuFillDown.Click
        Dim iRow2 As Integer
        Dim iRow1 As Integer
        Dim iCol1 As Integer
        Dim iCol2 As Integer

        iRow1 = grd.Rows.Count
        iRow2 = 0
        iCol1 = grd.Columns.Count
        iCol2 = 0

        Dim I As Integer
        For I = 0 To grd.SelectedCells.Count - 1
            With grd.SelectedCells.Item(I)
                If .ColumnIndex > iCol2 Then iCol2 = .ColumnIndex
                If .ColumnIndex < iCol1 Then iCol1 = .ColumnIndex
                If .RowIndex > iRow2 Then iRow2 = .RowIndex
                If .RowIndex < iRow1 Then iRow1 = .RowIndex
            End With
        Next I

        ' An array declared with bound -1 is empty, so the lookup loop is skipped until the first
        ' row is added.
        Dim iRedraw(-1) As Integer

        For iCol As Integer = iCol1 To iCol2
            Dim sVal As String = ""
            EditCol = CType(grd.Columns(iCol).Tag, clsAllColumns)

            If EditCol.eColType <> eColumn.none Then
                Dim bFound As Boolean = False

                ' The shared EditCellRow and EditResID fields act as loop variables here and are
                ' reset at the end.
                For EditCellRow = iRow1 To iRow2
                    If grd.Rows(EditCellRow).Cells(iCol).Selected = True Then
                        If Not bFound Then
                            sVal = grd.Rows(EditCellRow).Cells(iCol).Value.ToString
                            bFound = True
                        Else

                            EditResID = Convert.ToInt32(grd.Rows(EditCellRow).Tag)
                            PutColumn(EditResID, EditCol.eColType, sVal)
                            Dim redrID As Integer = -1
                            ' Each row is kept only once, so a row touched in several columns is
                            ' redrawn once.
                            For I = 0 To iRedraw.GetUpperBound(0)
                                If iRedraw(I) = EditCellRow Then
                                    redrID = I
                                    Exit For
                                End If
                            Next I
                            If redrID = -1 Then
                                ReDim Preserve iRedraw(iRedraw.GetUpperBound(0) + 1)
                                iRedraw(iRedraw.GetUpperBound(0)) = EditCellRow
                            End If
                        End If
                    End If
                Next EditCellRow
            End If

        Next iCol

        ' Yields are recalculated once after all writes, then only the changed rows are redrawn.
        PrepYields()
        CheckAllYields()
        For I = 0 To iRedraw.GetUpperBound(0)
            UpdateRow(grd, iRedraw(I), chkDesc.Checked)
        Next I
        ' Clearing the edit fields leaves FinishEdit seeing no open edit.
        EditCellRow = -1
        EditCellCol = -1
        EditCol = Nothing
        EditResID = -1
    End Sub

#End Region

    ''' <summary>
    ''' The description setting changes cell contents, so the whole grid is rebuilt, but only while
    ''' the tabular screen is shown.
    ''' </summary>
    Private Sub chkDesc_CheckedChanged(sender As Object, e As EventArgs) Handles chkDesc.CheckedChanged
        If curScreen = eScreen.Tabular Then
            ShowData(grd, chkFriendlyColHeaders.Checked, tsmHideNonFMLB.Checked, chkSelectedOnly.Checked, chkDesc.Checked)
        End If
    End Sub

    ''' <summary>
    ''' Renames the headers in place without rebuilding the rows, skipping columns with no Tag.
    ''' </summary>
    Private Sub chkFriendlyColHeaders_CheckedChanged(sender As Object, e As EventArgs) Handles chkFriendlyColHeaders.CheckedChanged
        If curColFilter Is Nothing Then Exit Sub
        If curScreen = eScreen.Tabular Then
            With curColFilter 'Change the column headers.
                For I As Integer = 0 To grd.Columns.Count - 1
                    If grd.Columns(I).Tag IsNot Nothing Then
                        Dim loCol As clsAllColumns = CType(grd.Columns(I).Tag, clsAllColumns)
                        grd.Columns(I).HeaderText = GetColumnName(loCol.eColType, chkFriendlyColHeaders.Checked)
                    End If
                Next I
            End With
        End If
    End Sub

#Region "Tabular screen contextual menu"

    Private Sub mnuEdit_Click(sender As Object, e As EventArgs) Handles mnuEdit.Click
        ' The prompt's default is the value of the first cell in the SelectedCells collection.
        Dim sVal As String = grd.SelectedCells(0).Value.ToString
        Dim iRow As Integer
        Dim I As Integer

        sVal = InputBox("Enter a value to place in the selected cells.", "Edit Selected", sVal)
        ' Cancel returns an empty string, and then no cell is changed.
        If sVal = "" Then Exit Sub
        Dim iRowRedraw(-1) As Integer

        ' The same text is written to every selected cell, whatever its column. Rows are collected
        ' once each for the redraw after the yields are rebuilt.
        For I = 0 To grd.SelectedCells.Count - 1
            EditCellRow = grd.SelectedCells(I).RowIndex
            EditResID = Convert.ToInt32(grd.Rows(EditCellRow).Tag)
            EditCol = CType(grd.Columns(grd.SelectedCells(I).ColumnIndex).Tag, clsAllColumns)

            PutColumn(EditResID, EditCol.eColType, sVal)
            iRow = -1
            For I2 As Integer = 0 To iRowRedraw.GetUpperBound(0)
                If iRowRedraw(I2) = EditCellRow Then
                    iRow = I2
                    Exit For
                End If
            Next I2
            If iRow = -1 Then
                ReDim Preserve iRowRedraw(iRowRedraw.GetUpperBound(0) + 1)
                iRowRedraw(iRowRedraw.GetUpperBound(0)) = EditCellRow
            End If
        Next I
        PrepYields()
        CheckAllYields()
        For iRow = 0 To iRowRedraw.GetUpperBound(0)
            UpdateRow(grd, iRowRedraw(iRow), chkDesc.Checked)
        Next iRow
        EditCol = Nothing
        EditResID = -1
        EditCellRow = -1
        EditCellCol = -1
    End Sub

#End Region

#Region "Edit Variables buttons"

#Region "Overall"

    Private Sub cmdCalcSIE_Click(sender As Object, e As EventArgs) Handles cmdCalcSIE.Click
        If Not CoastIntSet("calculating a site index!") Then Exit Sub 'the curves are by coast or interior
        Dim loSI As New frmSI
        ' The dialog is filled from the current resultant's site-index fields. An age option
        ' starts checked only when that age has a value.
        loSI.ShowSpecies(GetColumn(curResID, eColumn.SISpecies, False, False))
        loSI.txtAgeBH.Text = GetColumn(curResID, eColumn.SIAgeBH, False, False)
        loSI.txtAgeT.Text = GetColumn(curResID, eColumn.SIAgeT, False, False)
        loSI.txtHeight.Text = GetColumn(curResID, eColumn.SIHeight, False, False)
        loSI.optAgeBH.Checked = (loSI.txtAgeBH.Text <> "")
        loSI.optAgeT.Checked = (loSI.txtAgeT.Text <> "")
        If loSI.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' With no species chosen, the species field is cleared.
            If loSI.cmbSpecies.SelectedItem Is Nothing Then
                PutColumn(curResID, eColumn.SISpecies, "")
            Else
                PutColumn(curResID, eColumn.SISpecies, (CType(loSI.cmbSpecies.SelectedItem, clsSpeciesVRI).Code))
            End If
            ' An age whose option is not checked is stored blank, so only the checked ages keep a
            ' value.
            If loSI.optAgeBH.Checked Then
                PutColumn(curResID, eColumn.SIAgeBH, (loSI.txtAgeBH.Text))
            Else
                PutColumn(curResID, eColumn.SIAgeBH, "")
            End If
            If loSI.optAgeT.Checked Then
                PutColumn(curResID, eColumn.SIAgeT, (loSI.txtAgeT.Text))
            Else
                PutColumn(curResID, eColumn.SIAgeT, "")
            End If
            PutColumn(curResID, eColumn.SIHeight, (loSI.txtHeight.Text))
            ' The site index shown on the dialog's label is stored in the stand-rotation column
            ' and then read back, so the text box shows the stored form.
            PutColumn(curResID, eColumn.SECTIONstandrotation, loSI.lblSI.Text)
            txtSiteIndexE.Text = GetColumn(curResID, eColumn.SECTIONstandrotation, False, False)
        End If

        ' The dialog is disposed whether it closed with OK or not.
        loSI.Dispose()

    End Sub

#End Region


#End Region

    ''' <summary>
    ''' Only ever sets selection, never clears it. A row with several selected cells is redrawn once
    ''' per cell, and curResID is left unchanged.
    ''' </summary>
    Private Sub MakeSelectedSelectedToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MakeSelectedSelectedToolStripMenuItem.Click
        Dim I As Integer, iRow As Integer, iRes As Integer

        For I = 0 To grd.SelectedCells.Count - 1
            iRow = grd.SelectedCells.Item(I).RowIndex
            iRes = Convert.ToInt32(grd.Rows(iRow).Tag)
            IsSelected(iRes) = True
            UpdateRow(grd, iRow, chkDesc.Checked)
        Next I
    End Sub

    ''' <summary>
    ''' Clears the selection on every resultant and updates each tree node. The current screen is
    ''' refreshed only if at least one resultant was cleared.
    ''' </summary>
    Private Sub tsmSelectNone_Click(sender As Object, e As EventArgs) Handles tsmSelectNone.Click, mnuSelectNone.Click
        Dim selCount As Integer
        For I As Integer = 0 To cResultant.GetUpperBound(0)
            If IsSelected(I) Then
                IsSelected(I) = False

                UpdateNode(I)
                selCount += 1
            End If
        Next I
        If selCount > 0 Then
            Select Case curScreen
                ' These screens need no refresh beyond the tree nodes.
                Case eScreen.Project, eScreen.Resultant, eScreen.Calculation
                Case eScreen.Tabular
                    For I As Integer = 0 To grd.Rows.Count - 1
                        If grd.Rows(I).DefaultCellStyle IsNot Nothing Then
                            UpdateRow(grd, I, chkDesc.Checked)
                        End If
                    Next I
                Case eScreen.Map
                    ' The map is redrawn whole, with -1 passed as the argument.
                    ReDrawMap(-1)
            End Select
        End If
    End Sub


#Region "PopUp Edit List"

    ''' <summary>
    ''' Owner-draws the edit list. Text is black normally and white when selected, so it shows on
    ''' the highlight background.
    ''' </summary>
    Private Sub lstEdit_DrawItem(sender As Object, e As DrawItemEventArgs) Handles lstEdit.DrawItem
        If e.Index = -1 Then Exit Sub

        Dim iBrush As Integer = 0
        Dim bPens() As Brush = {Brushes.Black, Brushes.Gray, Brushes.White, Brushes.Gray}
        Dim pen As Brush
        Dim fnt As Font = e.Font

        e.DrawBackground()
        Dim box As RectangleF = e.Bounds

        Dim lotLists As clsLists = CType(lstEdit.Tag, clsLists)

        If (e.State And DrawItemState.Selected) = DrawItemState.Selected Then
            iBrush = 2
        End If
        pen = bPens(iBrush)

        Dim sCol(1) As String

        ' Plain lists show the code first, or the description when only descriptions are on. A
        ' second column holds the description when both code and description are on.
        If lotLists.Classifier Is Nothing Then
            Dim lotItem As clsItem = CType(lstEdit.Items.Item(e.Index), clsItem)
            If lotLists.ShowDesc Then
                If lotLists.ShowCode Then
                    sCol(0) = lotItem.code
                Else
                    sCol(0) = lotItem.desc
                End If
            Else
                sCol(0) = lotItem.code
            End If
            If lotLists.ShowDesc And lotLists.ShowCode Then
                sCol(1) = lotItem.desc
            End If
        Else
            Dim clItem As clsClassItem = CType(lstEdit.Items.Item(e.Index), clsClassItem)
            sCol(0) = clItem.Name
        End If

        e.Graphics.DrawString(sCol(0), fnt, pen, box)
        ' sCol(1) stays Nothing unless it is set, and a VB string comparison treats Nothing as "",
        ' so single-column lists draw one string. The second string starts 30 pixels to the right
        ' of the first.
        If sCol(1) <> "" Then
            box.Width -= 30
            box.X += 30
            e.Graphics.DrawString(sCol(1), fnt, pen, box)
        End If

        e.DrawFocusRectangle()
    End Sub

    Private Sub lstEdit_KeyDown(sender As Object, e As KeyEventArgs) Handles lstEdit.KeyDown
        Select Case e.KeyCode
            ' Left and Right commit, where the text box uses Up and Down, because Up and Down move
            ' through the list.
            Case Keys.Tab, Keys.Enter, Keys.Left, Keys.Right
                If EditResID = -1 Then Exit Select
                FinishEdit()
            Case Keys.Escape
                CancelEdit()
        End Select
    End Sub

    Private Sub lstEdit_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles lstEdit.MouseDoubleClick
        ' Double-clicking an item commits it straight away.
        FinishEdit()
    End Sub

#End Region

    Private Sub grd_Scroll(sender As Object, e As ScrollEventArgs) Handles grd.Scroll
        ' The overlay sits at fixed coordinates, so scrolling commits the edit rather than leaving
        ' the overlay over a different cell.
        FinishEdit()
    End Sub

#Region "Legend Code"

    Private Sub tslMapTheme_SelectedIndexChanged(sender As Object, e As EventArgs) Handles tslMapTheme.SelectedIndexChanged
        ' Only redraws while the map screen is shown, using the current label and label-position
        ' settings.
        If tslMapTheme.SelectedItem Is Nothing Then Exit Sub
        If curScreen <> eScreen.Map Then Exit Sub
        DrawMap(DirectCast(tslMapTheme.SelectedItem, modTheme.clsTheme), tslMapLabel.SelectedIndex, tsbLblPos.Checked, tsmHideNonFMLB.Checked, -1)
    End Sub

    ''' <summary>
    ''' Draws each legend entry as a colour swatch followed by its title.
    ''' </summary>
    Private Sub lstLegend_DrawItem(sender As Object, e As DrawItemEventArgs) Handles lstLegend.DrawItem
        If e.Index = -1 Then Exit Sub

        Dim iBrush As Integer = 0
        Dim bPens() As Brush = {Brushes.Black, Brushes.Gray, Brushes.White, Brushes.Gray}
        Dim pen As Brush
        Dim fnt As Font = e.Font

        e.DrawBackground()
        Dim box As RectangleF = e.Bounds

        Dim legendItem As modTheme.clsThemeProperties = CType(lstLegend.Items.Item(e.Index), modTheme.clsThemeProperties)

        If (e.State And DrawItemState.Selected) = DrawItemState.Selected Then
            iBrush = 2
        End If
        pen = bPens(iBrush)

        ' The swatch is a square of item height minus 2. With a height of 16 it is 14 pixels, and
        ' the text then starts at x = 19.
        Dim iSize As Integer = Convert.ToInt32(box.Height - 2)

        Dim bRect As New Rectangle(Convert.ToInt32(box.Location.X) + 1, Convert.ToInt32(box.Location.Y), iSize, iSize)
        box.X = iSize + 5
        box.Width -= (iSize + 5)

        e.Graphics.FillRectangle(legendItem.b, bRect)
        e.Graphics.DrawRectangle(legendItem.p, bRect)

        Dim sTitle As String = legendItem.sTitle

        ' An entry coded "*" shows no area. Others append the area with thousands separators and
        ' one decimal, so 1234.56 gives " (1,234.6 ha)".
        If legendItem.sCode <> "*" Then sTitle &= " (" & legendItem.area.ToString("#,0.0") & " ha)"

        e.Graphics.DrawString(sTitle, fnt, pen, box)

        e.DrawFocusRectangle()
    End Sub

    Private Sub tsbMapLegend_CheckedChanged(sender As Object, e As EventArgs) Handles tsbMapLegend.CheckedChanged
        ' The legend panel's visibility follows the toolbar button.
        pnlLegend.Visible = tsbMapLegend.Checked
    End Sub

#End Region

    Private Sub chkSelectedOnly_CheckedChanged(sender As Object, e As EventArgs) Handles chkSelectedOnly.CheckedChanged
        ' Showing only selected rows changes which rows exist, so the whole grid is rebuilt on the
        ' tabular screen.
        If curScreen = eScreen.Tabular Then
            ShowData(grd, chkFriendlyColHeaders.Checked, tsmHideNonFMLB.Checked, chkSelectedOnly.Checked, chkDesc.Checked)
        End If
    End Sub

    Private Sub fraHarvest_DoubleClick(sender As Object, e As EventArgs) Handles fraHarvest.DoubleClick
        ' Double-clicking the harvest frame makes all nine report options visible, and nothing in
        ' this code hides them again.
        EnableAllReports()
    End Sub

    Private Sub EnableAllReports()
        optReportInfo.Visible = True
        optReportInput.Visible = True
        optReportArea.Visible = True
        optReportVolume.Visible = True
        optReportConstraints.Visible = True
        optReportPriority.Visible = True
        optReportOrder.Visible = True
        optReportIssues.Visible = True
        optReportSkipped.Visible = True
    End Sub

    Private Sub tsmHideNonFMLB_Click(sender As Object, e As EventArgs) Handles tsmHideNonFMLB.Click
        ' This handler only calls ExpandNodes and redraws neither the grid nor the map itself.
        ExpandNodes()
    End Sub

End Class
