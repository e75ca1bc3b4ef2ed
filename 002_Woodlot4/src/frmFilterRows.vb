''' <summary>
''' This form lets the user maintain the project-wide array cRowFilter: a combo box lists the
''' filters and a checked list shows the rows (clsRow) of the chosen filter, each checked when its
''' inUse flag is set. Choosing a filter sets curRowFilter and calls ShowRows, which refills the
''' list and then UpdateButtons. Check changes are written straight into the stored rows through the
''' ItemCheck handler, gated by AllowCheckFilter. Rows are added or edited through frmEditRow. Whole
''' filters can be created, renamed, deleted, exported to a .wrf file and imported, each step
''' keeping the combo order equal to the array order.
''' </summary>
Public Class frmFilterRows
    ''' <summary>
    ''' When False, ItemCheck undoes any check change; ShowRows and the mouse-click handler raise it
    ''' only around their own check changes, and it starts True.
    ''' </summary>
    Private AllowCheckFilter As Boolean = True
    ''' <summary>
    ''' Filter currently shown, or Nothing when the combo has no selection; export works from it.
    ''' </summary>
    Private curRowFilter As clsRowFilter = Nothing

    Friend Sub ShowRowFilter()
        'Displays list of all Row Filters in the project

        cmbRowFilter.Items.Clear()
        ' The filter objects themselves are added, so combo indexes match cRowFilter indexes and
        ' SelectedItem can be cast back to clsRowFilter in UpdateButtons.
        cmbRowFilter.Items.AddRange(cRowFilter)
    End Sub

    Private Sub cmbRowFilter_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbRowFilter.SelectedIndexChanged
        'Change Current Row Filter

        If cmbRowFilter.SelectedIndex = -1 Then
            curRowFilter = Nothing
        Else
            ' Valid only while the combo was filled in array order, which ShowRowFilter and
            ' cmdNewFilter_Click keep.
            curRowFilter = cRowFilter(cmbRowFilter.SelectedIndex)
        End If
        ShowRows()
    End Sub

    Private Sub ShowRows()
        'Display filter information for current Row Filter

        lstFilter.Items.Clear()
        If Not curRowFilter Is Nothing Then
            ' Saved and forced True so that any ItemCheck raised while rows are added with their
            ' inUse state is not undone, then restored afterwards.
            Dim prevAllow As Boolean = AllowCheckFilter
            AllowCheckFilter = True
            With curRowFilter
                For i As Integer = 0 To .cRows.GetUpperBound(0)
                    lstFilter.Items.Add(.cRows(i), .cRows(i).inUse)
                Next
            End With
            AllowCheckFilter = prevAllow
        End If
        UpdateButtons()
    End Sub

    Private Sub lstFilter_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles lstFilter.ItemCheck
        If AllowCheckFilter Then
            Dim iRowFilter As Integer = cmbRowFilter.SelectedIndex
            ' List index equals row array index because ShowRows adds rows in order; Unchecked
            ' converts to False, while Checked and Indeterminate both convert to True.
            cRowFilter(iRowFilter).cRows(e.Index).inUse = CBool(e.NewValue)
        Else
            e.NewValue = e.CurrentValue
        End If
    End Sub

    Private Sub lstFilter_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstFilter.MouseClick

        ' Clicks within 15 pixels of the left edge count as clicks on the check box. Each item
        ' rectangle is tested against Y, e.g. a click at Y 40 toggles the item spanning 32 to 47.
        ' Because Bottom is compared with <= and the loop exits at the first match, a click on a
        ' shared edge goes to the upper item.
        If e.X < 15 Then
            For i As Integer = 0 To lstFilter.Items.Count - 1
                If e.Y >= lstFilter.GetItemRectangle(i).Top Then
                    If e.Y <= lstFilter.GetItemRectangle(i).Bottom Then
                        ' Raised so that ItemCheck stores the new inUse value, then lowered so
                        ' that later check changes from other input are undone.
                        AllowCheckFilter = True
                        If lstFilter.GetItemChecked(i) Then
                            lstFilter.SetItemCheckState(i, CheckState.Unchecked)
                        Else
                            lstFilter.SetItemCheckState(i, CheckState.Checked)
                        End If
                        AllowCheckFilter = False
                        Exit For
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Filters flagged bSystem, or no selection at all, leave the filter's controls disabled.
    ''' </summary>
    Private Sub UpdateButtons()
        'with no row filter selected, nothing can be edited
        Dim isSystem As Boolean = True
        If Not cmbRowFilter.SelectedItem Is Nothing Then
            isSystem = CType(cmbRowFilter.SelectedItem, clsRowFilter).bSystem
        End If
        'enable controls according to filters
        lstFilter.Enabled = Not isSystem
        cmdFilterAdd.Enabled = Not isSystem
        cmdFilterDelete.Enabled = Not isSystem
        cmdFilterEdit.Enabled = Not isSystem
        lblFilters.Enabled = Not isSystem
        cmdDeleteFilter.Enabled = Not isSystem
        cmdRenameFilter.Enabled = Not isSystem
        'disable the edit/delete button if there is no filter selected
        cmdFilterEdit.Enabled = Not (lstFilter.SelectedIndex = -1)
        cmdFilterDelete.Enabled = Not (lstFilter.SelectedIndex = -1)
    End Sub

    Private Sub lstFilter_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstFilter.SelectedIndexChanged
        UpdateButtons()
    End Sub

    Private Sub cmdFilterEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstFilter.DoubleClick, cmdFilterEdit.Click
        'edit selected filter
        EditFilter(False)
    End Sub

    Private Sub cmdFilterAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFilterAdd.Click
        'add a new filter
        EditFilter(True)
    End Sub

    ''' <summary>
    ''' isNew gives the editor a blank clsRow; otherwise it gets the selected list item, and the
    ''' array is left untouched here for an existing row.
    ''' </summary>
    Private Sub EditFilter(ByVal isNew As Boolean)
        Dim rowIndex As Integer = lstFilter.SelectedIndex
        If Not isNew And rowIndex = -1 Then
            AddMsg("Please select a constraint to edit.", eMsgTyp.info, True)
            Exit Sub
        End If

        Dim editForm As New frmEditRow
        If isNew Then
            'create a new empty row
            editForm.cRow = New clsRow
        Else
            editForm.cRow = CType(lstFilter.SelectedItem, clsRow)
        End If
        editForm.SetupForm()
        editForm.ShowRow()
        ' A new row is appended only when the dialog returns OK and GetRow leaves cRow set.
        If editForm.ShowDialog() = Windows.Forms.DialogResult.OK Then
            editForm.GetRow()
            If Not editForm.cRow Is Nothing Then
                If isNew Then
                    'add the new row filter to the end of the list
                    With cRowFilter(cmbRowFilter.SelectedIndex)
                        ' Grows the selected filter's row array by one, e.g. an upper bound of 2
                        ' becomes 3 and the new row goes to index 3.
                        ReDim Preserve .cRows(.cRows.GetUpperBound(0) + 1)
                        .cRows(.cRows.GetUpperBound(0)) = editForm.cRow
                    End With
                End If
            End If
        End If
        editForm.Dispose()
        ' Runs even after Cancel, so the list is rebuilt and its row selection cleared.
        ShowRows()
    End Sub

    Private Sub cmdRenameFilter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRenameFilter.Click
        If cmbRowFilter.SelectedIndex <> -1 Then
            Dim iFilter As Integer = cmbRowFilter.SelectedIndex
            Dim sName As String = InputBox("Enter a new name for this filter:", "Rename Row Filter", cRowFilter(iFilter).sName)
            ' InputBox returns an empty string on Cancel, so cancelling or entering nothing keeps
            ' the old name.
            If sName <> "" Then
                cRowFilter(iFilter).sName = sName
                ShowRowFilter()
                ' The combo is rebuilt to show the new name, then the same object is reselected,
                ' which shows its rows again.
                cmbRowFilter.SelectedItem = cRowFilter(iFilter)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Removes the selected row from the current filter, not the filter itself.
    ''' </summary>
    Private Sub cmdFilterDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFilterDelete.Click
        'Delete selected filter

        With cRowFilter(cmbRowFilter.SelectedIndex)
            Dim iFilter As Integer = lstFilter.SelectedIndex
            If iFilter > -1 Then
                If MessageBox.Show("Delete filter '" & .cRows(iFilter).ToString & "'", "Delete Row", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.OK Then
                    ' Later rows move down one place and the array shrinks, e.g. removing index 1
                    ' of rows 0..3 leaves rows 0..2. Removing the only row reaches ReDim to -1,
                    ' which gives an empty array.
                    For i As Integer = iFilter To .cRows.GetUpperBound(0) - 1
                        .cRows(i) = .cRows(i + 1)
                    Next
                    ReDim Preserve .cRows(.cRows.GetUpperBound(0) - 1)
                    ShowRows()
                End If
            End If
        End With
    End Sub

    Private Sub cmdNewFilter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNewFilter.Click
        'Create a new row filter
        Dim sName As String = InputBox("Enter a name for this filter:", "Create NEW Row Filter", "new filter")
        If sName <> "" Then
            Dim iFilter As Integer = cRowFilter.GetUpperBound(0) + 1
            ReDim Preserve cRowFilter(iFilter)
            cRowFilter(iFilter) = New clsRowFilter
            cRowFilter(iFilter).sName = sName
            ' The new filter is appended to the combo directly, since it is also last in the
            ' array; selecting it shows its rows.
            cmbRowFilter.Items.Add(cRowFilter(iFilter))
            cmbRowFilter.SelectedItem = cRowFilter(iFilter)
        End If
    End Sub

    Private Sub cmdDeleteFilter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDeleteFilter.Click
        'Delete current row filter (and children)

        If cmbRowFilter.SelectedIndex <> -1 Then
            Dim iFilter As Integer = cmbRowFilter.SelectedIndex
            If MessageBox.Show("Delete filter '" & cRowFilter(iFilter).sName & "'", "Delete Filter", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.OK Then
                ' Same shift-and-shrink as for rows, applied to the filter array.
                For i As Integer = iFilter To cRowFilter.GetUpperBound(0) - 1
                    cRowFilter(i) = cRowFilter(i + 1)
                Next
                ReDim Preserve cRowFilter(cRowFilter.GetUpperBound(0) - 1)

                'change current filter
                ShowRowFilter()
                ' Keeps the selection in range, e.g. deleting index 2 of three filters selects the
                ' new last filter at index 1.
                If iFilter > cRowFilter.GetUpperBound(0) Then
                    iFilter = cRowFilter.GetUpperBound(0)
                End If
                cmbRowFilter.SelectedIndex = iFilter
                ' With no filters left the list and buttons are reset here, so this does not
                ' depend on a selection change event.
                If iFilter = -1 Then
                    lstFilter.Items.Clear()
                    UpdateButtons()
                End If
            End If
        End If
    End Sub

    Private Sub cmdExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExport.Click
        'Export current row filter

        If curRowFilter Is Nothing Then Exit Sub
        Dim dialog As New SaveFileDialog
        dialog.Filter = "Row Filter (*.wrf)|*.wrf"
        dialog.Title = "Export Woodlot Row Filter"
        dialog.DefaultExt = ".wrf"
        dialog.InitialDirectory = pathRowFilter
        ' A filter with no file name yet proposes its display name as the file name.
        If curRowFilter.sFilename = "" Then
            dialog.FileName = curRowFilter.sName
        Else
            dialog.FileName = curRowFilter.sFilename
        End If

        dialog.OverwritePrompt = True
        If dialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            curRowFilter.SaveFilter(dialog.FileName)
        End If
        dialog.Dispose()

    End Sub

    Private Sub cmdImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImport.Click
        'Import Row Filter

        Dim dialog As New OpenFileDialog
        dialog.Filter = "Row Filter (*.wrf)|*.wrf"
        dialog.Title = "Import Woodlot Row Filter"
        dialog.DefaultExt = ".wrf"
        dialog.InitialDirectory = pathRowFilter

        If dialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            ReDim Preserve cRowFilter(cRowFilter.GetUpperBound(0) + 1)
            ' The filter is built from the chosen file, appended at the end, and selected once the
            ' combo has been rebuilt.
            cRowFilter(cRowFilter.GetUpperBound(0)) = New clsRowFilter(dialog.FileName)
            ShowRowFilter()
            cmbRowFilter.SelectedItem = (cRowFilter(cRowFilter.GetUpperBound(0)))
        End If
        dialog.Dispose()

    End Sub

End Class
