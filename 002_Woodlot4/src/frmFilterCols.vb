' Lets the user build and edit named column filters. The left list shows all columns, narrowed by
' group, search text and whether empty columns are shown. The right list shows the columns held by
' the filter picked in cmbColFilter. Adding and removing columns copies column objects into or out
' of that filter's cColumns array, resizing it with ReDim Preserve, while the shared cColFilter
' array holds every named filter and NewColFilter is offered as the last combo entry. Owner
' drawing marks membership and empty columns, and OK turns a non-empty NewColFilter into a named
' filter.
Imports System.Text

Public Class frmFilterCols
    ''' <summary>
    ''' The filter chosen in cmbColFilter, or Nothing when no entry is selected; adding, removing,
    ''' renaming, deleting, exporting and drawing all act on it.
    ''' </summary>
    Friend curColFilter As clsColFilter = Nothing


    Private Sub frmColumns_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Resetting every column to notchecked makes the draw handler run isEmptyCol again the
        ' first time each column is drawn after the form loads.
        For Each c In cAllColumns
            c.eEmpty = enumColumnUsage.notchecked
        Next

        'initialize combobox
        Me.cmbGroups.Items.Clear()
        Me.cmbGroups.Items.AddRange(AllColumnGroups)
        ' Index 0 acts as "all groups" in UpdateList; changing the selection raises
        ' cmbGroups_SelectedIndexChanged, which fills the left list.
        Me.cmbGroups.SelectedIndex = 0

    End Sub

    Friend Sub ShowColFilter()
        Me.cmbColFilter.Items.Clear()
        Me.cmbColFilter.Items.AddRange(cColFilter)
        ' NewColFilter goes after the named filters, so combo indices 0 to cColFilter's upper
        ' bound equal cColFilter indices, which the delete handler relies on.
        Me.cmbColFilter.Items.Add(NewColFilter)
    End Sub

    Private Sub cmbGroups_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbGroups.SelectedIndexChanged
        UpdateList()
    End Sub

    Private Sub UpdateList()
        ' Trimming and lower-casing here, with lower-cased column text below, makes the search a
        ' case-insensitive substring match.
        Dim search As String = Me.txtFilter.Text.Trim.ToLower


        Me.lstAllColumns.Items.Clear()
        For i = 0 To cAllColumns.GetUpperBound(0)
            ' Apart from index 0, the combo index is compared directly with the column's
            ' eAllColumnGroups value. For example, index 2 shows only columns whose group value is
            ' 2, so the order of AllColumnGroups must follow those values.
            If Me.cmbGroups.SelectedIndex = 0 Or Me.cmbGroups.SelectedIndex = cAllColumns(i).eAllColumnGroups Then
                ' Empty columns are hidden unless chkShowEmpty is ticked; isEmptyCol is called
                ' here on every rebuild and does not use the cached eEmpty.
                If Me.chkShowEmpty.Checked OrElse (Not isEmptyCol(cAllColumns(i))) Then
                    If search = "" OrElse cAllColumns(i).ToString.ToLower.Contains(search) Then
                        Me.lstAllColumns.Items.Add(cAllColumns(i))
                    End If
                End If
            End If
        Next
    End Sub

    Private Sub cmbColFilter_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbColFilter.SelectedIndexChanged

        Me.lstCols.Items.Clear()

        ' SelectedIndex is -1 when nothing is selected, for example once ShowColFilter has cleared
        ' the items.
        If Me.cmbColFilter.SelectedIndex = -1 Then
            curColFilter = Nothing
        Else
            curColFilter = cmbColFilter.SelectedItem
            ' Filters marked bSystem are read-only, so every editing control is disabled for them
            ' and enabled again for any other filter.
            Me.lblGroup.Enabled = Not curColFilter.bSystem
            Me.lblCols.Enabled = Not curColFilter.bSystem
            Me.lblColumns.Enabled = Not curColFilter.bSystem
            Me.cmbGroups.Enabled = Not curColFilter.bSystem
            Me.txtFilter.Enabled = Not curColFilter.bSystem
            Me.lblFilter.Enabled = Not curColFilter.bSystem
            Me.lstCols.Enabled = Not curColFilter.bSystem
            Me.lstAllColumns.Enabled = Not curColFilter.bSystem
            Me.cmdDeleteFilter.Enabled = Not curColFilter.bSystem
            Me.cmdRenameFilter.Enabled = Not curColFilter.bSystem
            Me.chkShowEmpty.Enabled = Not curColFilter.bSystem
            Me.cmdAdd.Enabled = Not curColFilter.bSystem
            Me.cmdRemove.Enabled = Not curColFilter.bSystem

            ' The right list holds the same objects as the filter's array, which lets
            ' RemoveSelected and the draw handler match them by reference.
            Me.lstCols.Items.AddRange(curColFilter.cColumns)
            ' Redraws the left list so its indent and gray marking follow the newly chosen filter.
            Me.lstAllColumns.Refresh()
        End If

    End Sub

    Private Sub cmdNewFilter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNewFilter.Click
        Dim newName As String
        Dim i As Integer


        newName = InputBox("Enter a name for this Column Filter.", "Create Column Filter")
        If newName <> "" Then
            ' Appends one slot after the current last one; with three filters (upper bound 2) the
            ' new one goes at index 3.
            i = cColFilter.GetUpperBound(0) + 1
            ReDim Preserve cColFilter(i)
            cColFilter(i) = New clsColFilter
            cColFilter(i).sName = newName
            ' Rebuilding the combo shows the new entry, and selecting it raises
            ' cmbColFilter_SelectedIndexChanged, which loads its (empty) column list.
            ShowColFilter()
            Me.cmbColFilter.SelectedItem = cColFilter(i)
        End If
    End Sub

    Private Sub cmdRenameFilter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRenameFilter.Click
        Dim newName As String

        If Me.cmbColFilter.SelectedItem IsNot Nothing Then
            newName = InputBox("Enter a new name for Column Filter.", _
                 "Rename Column Filter", curColFilter.sName)
            If newName <> "" Then
                curColFilter.sName = newName
                ' The combo is rebuilt so the entry shows the new name, then the same filter is
                ' reselected.
                ShowColFilter()
                Me.cmbColFilter.SelectedItem = curColFilter
            End If
        End If
    End Sub

    Private Sub lstColumns_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles lstCols.DrawItem, lstAllColumns.DrawItem
        Dim icolor As Integer
        Dim Myfont As Font
        Dim r As RectangleF
        ' Brush index: 0 normal, 1 in filter or disabled, 2 selected, 3 selected and in filter, 4
        ' empty column. A selected column that is in the filter starts at 2 and gets +1, giving 3.
        Dim itemBrushes As Brush() = {Brushes.Black, Brushes.Gray, Brushes.White, Brushes.Gray, Brushes.DarkRed}
        Dim lstbox As ListBox = sender
        Dim col As clsAllColumns
        Dim found As Boolean
        Dim warning As String
        Dim twarning As String

        ' Index -1 is passed when the list has no items to draw.
        If e.Index = -1 Then Exit Sub
        icolor = 0

        Myfont = e.Font
        e.DrawBackground()

        r = e.Bounds

        col = lstbox.Items(e.Index)
        If (e.State And DrawItemState.Selected) = DrawItemState.Selected Then icolor = 2
        found = False
        ' Only the left list marks columns that are already in the current filter, found by
        ' reference.
        If sender Is lstAllColumns Then
            If curColFilter IsNot Nothing Then
                For i = 0 To curColFilter.cColumns.GetUpperBound(0)
                    If curColFilter.cColumns(i) Is col Then
                        found = True
                        Exit For
                    End If
                Next
            End If


            If found Then
                ' Places the text at x = 20 and shrinks the width by the same amount, so member
                ' columns appear indented.
                r.X = 20
                r.Width -= 20
                icolor += 1
            End If
        End If

        ' Tests lstAllColumns for both lists, so for a read-only filter items in both lists are
        ' drawn gray, overriding selection and membership colors.
        If Not lstAllColumns.Enabled Then
            icolor = 1
        End If

        warning = ""
        twarning = ""


        ' eEmpty caches the result, so isEmptyCol runs once per column until Load resets the flag.
        If col.eEmpty = enumColumnUsage.notchecked Then
            If isEmptyCol(col) Then
                col.eEmpty = enumColumnUsage.empty
            Else
                col.eEmpty = enumColumnUsage.inuse
            End If
        End If
        ' Empty columns take brush 4 whatever was chosen above, including the selected and
        ' disabled colors.
        If col.eEmpty = enumColumnUsage.empty Then
            twarning = " (empty)"
            warning = "! "
            icolor = 4
        End If

        e.Graphics.DrawString(warning & col.ToString & twarning, Myfont, itemBrushes(icolor), r)
        e.DrawFocusRectangle()
    End Sub

    Private Sub AddSelected()
        Dim tc As clsAllColumns
        Dim found As Boolean

        ' Runs only when at least one item is selected, and works on the current filter in
        ' curColFilter.
        If Me.lstAllColumns.SelectedItem IsNot Nothing Then
            For i = 0 To Me.lstAllColumns.SelectedItems.Count - 1
                tc = lstAllColumns.SelectedItems(i)
                found = False

                ' Compares by reference; a column already in the filter is reported through AddMsg
                ' and skipped, and any other is appended.
                For k = 0 To curColFilter.cColumns.GetUpperBound(0)
                    If curColFilter.cColumns(k) Is tc Then
                        AddMsg("Column already exists: " & tc.ToString, eMsgTyp.warn, True)
                        found = True
                        Exit For
                    End If
                Next
                If Not found Then
                    ' Grows the array by one and stores the column in the new last slot; an empty
                    ' array (upper bound -1) becomes one element.
                    ReDim Preserve curColFilter.cColumns(curColFilter.cColumns.GetUpperBound(0) + 1)
                    curColFilter.cColumns(curColFilter.cColumns.GetUpperBound(0)) = tc
                    lstCols.Items.Add(tc)
                End If
            Next
            ' Redraws so the added columns show indented and gray in the left list.
            lstAllColumns.Refresh()
        End If

    End Sub

    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        AddSelected()
    End Sub

    Private Sub RemoveSelected()
        Dim tc As clsAllColumns
        Dim found As Boolean

        If Me.lstCols.SelectedItem IsNot Nothing Then
            ' Walks the selection backwards because Items.Remove shrinks SelectedItems, and
            ' removing from the end keeps the lower indices valid.
            For i = Me.lstCols.SelectedItems.Count - 1 To 0 Step -1
                tc = lstCols.SelectedItems(i)
                found = False
                ' After the match, each later element moves one slot left. For example, removing B
                ' from [A,B,C] gives [A,C,C], and the ReDim below cuts it to [A,C].
                For k = 0 To curColFilter.cColumns.GetUpperBound(0)
                    If found Then
                        curColFilter.cColumns(k - 1) = curColFilter.cColumns(k)
                    ElseIf curColFilter.cColumns(k) Is tc Then
                        found = True
                    End If
                Next

                If found Then
                    ' Removing the only column takes the upper bound from 0 to -1, leaving an
                    ' empty array.
                    ReDim Preserve curColFilter.cColumns(curColFilter.cColumns.GetUpperBound(0) - 1)
                    lstCols.Items.Remove(tc)
                    lstAllColumns.Refresh()
                End If
            Next

        End If
    End Sub

    Private Sub cmdRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemove.Click

        RemoveSelected()


    End Sub

    Private Sub lstAllColumns_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstAllColumns.SelectedIndexChanged
        Me.cmdAdd.Enabled = (lstAllColumns.SelectedIndex <> -1)
    End Sub

    Private Sub lstCols_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstCols.DoubleClick
        ' Uses the button's enabled state, so double-clicking cannot edit a read-only filter or
        ' act with nothing selected.
        If Me.cmdRemove.Enabled Then RemoveSelected()
    End Sub

    Private Sub lstCols_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstCols.SelectedIndexChanged
        ' The remove button follows whether anything in the right list is selected.
        Me.cmdRemove.Enabled = (lstCols.SelectedIndex <> -1)
    End Sub


    Private Sub lstAllColumns_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstAllColumns.DoubleClick
        If Me.cmdAdd.Enabled Then AddSelected()
    End Sub

    Private Sub cmdDeleteFilter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDeleteFilter.Click
        Dim tCurIndex As Integer

        ' NewColFilter cannot be deleted; only named filters can.
        If curColFilter IsNot Nothing AndAlso curColFilter IsNot NewColFilter Then
            tCurIndex = Me.cmbColFilter.SelectedIndex
            If System.Windows.Forms.MessageBox.Show("Delete Column Filter '" & curColFilter.sName & "'", _
                                                    "Delete Column Filter", _
                               System.Windows.Forms.MessageBoxButtons.OKCancel, _
                               System.Windows.Forms.MessageBoxIcon.Question, _
                               System.Windows.Forms.MessageBoxDefaultButton.Button1 _
                           ) = System.Windows.Forms.DialogResult.OK Then

                ' Shifts every later filter one slot left over the deleted one, relying on the
                ' combo index matching the cColFilter index.
                For i = tCurIndex To cColFilter.GetUpperBound(0) - 1
                    cColFilter(i) = cColFilter(i + 1)
                Next
                ReDim Preserve cColFilter(cColFilter.GetUpperBound(0) - 1)
                ShowColFilter()
                ' If the last filter was deleted, the new last one is selected instead; when none
                ' remain the index becomes -1 and the right list is cleared.
                If tCurIndex > cColFilter.GetUpperBound(0) Then
                    tCurIndex = cColFilter.GetUpperBound(0)
                End If
                Me.cmbColFilter.SelectedIndex = tCurIndex
                If tCurIndex = -1 Then Me.lstCols.Items.Clear()
            End If

        End If
    End Sub

    Private Sub cmdExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExport.Click
        If curColFilter Is Nothing Then Exit Sub
        Dim mySaveFileDialog As New SaveFileDialog

        '     Set the Filter string. 
        mySaveFileDialog.Filter = "Column Filter (*.wcf)|*.wcf"

        '     Set the Dialog Box title 
        mySaveFileDialog.Title = "Export Woodlot Column Filter"

        mySaveFileDialog.DefaultExt = ".wcf"

        mySaveFileDialog.InitialDirectory = pathColFilter

        ' Suggests the file the filter was last linked to, or else its name.
        If curColFilter.sFilename = "" Then
            mySaveFileDialog.FileName = curColFilter.sName
        Else
            mySaveFileDialog.FileName = curColFilter.sFilename
        End If
        mySaveFileDialog.OverwritePrompt = True


        If mySaveFileDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' The filter writes itself to the chosen path.
            curColFilter.SaveFilter(mySaveFileDialog.FileName)
        End If

        mySaveFileDialog.Dispose()
    End Sub

    Private Sub cmdImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImport.Click
        Dim myOpenFileDialog As New OpenFileDialog

        '     Set the Filter string. 
        myOpenFileDialog.Filter = "Column Filter (*.wcf)|*.wcf"

        '     Set the Dialog Box title 
        myOpenFileDialog.Title = "Import Woodlot Column Filter"

        myOpenFileDialog.DefaultExt = ".wcf"

        myOpenFileDialog.InitialDirectory = pathColFilter

        If myOpenFileDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' The filter built from the chosen file is appended to the named filters and selected.
            ReDim Preserve cColFilter(cColFilter.GetUpperBound(0) + 1)
            cColFilter(cColFilter.GetUpperBound(0)) = New clsColFilter(myOpenFileDialog.FileName)
            ShowColFilter()
            cmbColFilter.SelectedItem = cColFilter(cColFilter.GetUpperBound(0))
        End If

        myOpenFileDialog.Dispose()
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Dim sFilterName As String
        Dim tCurIndex As Integer

        If Me.cmbColFilter.SelectedItem Is NewColFilter Then
            ' OK only acts when NewColFilter is selected and holds at least one column.
            If NewColFilter.cColumns.GetUpperBound(0) > -1 Then   'something was selected into the new Col Filter - then ask for a name
                sFilterName = InputBox("Enter a name for this new column filter, " & _
                                       "or cancel to skip the creation process.", _
                                       "Create Column Filter", "column filter")
                If sFilterName <> "" Then
                    'Add a Column Filter to list of filter
                    tCurIndex = cColFilter.GetUpperBound(0) + 1
                    ReDim Preserve cColFilter(tCurIndex)
                    ' The same object becomes a named filter, marked as no longer new.
                    cColFilter(tCurIndex) = NewColFilter
                    With cColFilter(tCurIndex)
                        .sName = sFilterName
                        .bNew = False
                    End With
                End If
                'Empty Columns Filter
                NewColFilter = New clsColFilter
                NewColFilter.bNew = True
            End If
        End If

    End Sub


    Private Sub chkShowEmpty_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowEmpty.CheckedChanged
        UpdateList()
    End Sub

    Private Sub txtFilter_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFilter.TextChanged
        UpdateList()
    End Sub

    ''' <summary>
    ''' Double-clicking the form copies the left list, as currently filtered, to the clipboard with
    ''' one column per line.
    ''' </summary>
    Private Sub frmFilterCols_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.DoubleClick
        Dim sb As New StringBuilder

        For i = 0 To Me.lstAllColumns.Items.Count - 1
            sb.AppendLine(lstAllColumns.Items(i).ToString)
        Next
        System.Windows.Forms.Clipboard.Clear()
        System.Windows.Forms.Clipboard.SetText(sb.ToString)
    End Sub
End Class
