''' <summary>
''' Runs a dialog where the user moves column entries from the available list (lstColumns) into a
''' chosen list (lstSelected) and back, and reorders the chosen entries. Each move handler ends by
''' refreshing the enabled state of the add and remove buttons from both lists' counts and
''' selections. The up and down buttons are enabled only when the chosen list's selection can still
''' shift in that direction, which keeps the reorder handlers inside the list bounds. A group of
''' output radio buttons decides whether the custom option groups are shown.
''' </summary>
Public Class frmBTP

    ''' <summary>
    ''' OK and Cancel share this handler, and it only closes the form.
    ''' </summary>
    Private Sub cmd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click, cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub UpdateList()

    End Sub

    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        Dim i As Integer
        ' Items are copied in forward order so that they keep their relative order when appended
        ' to lstSelected.
        For i = 0 To lstColumns.SelectedItems.Count - 1
            lstSelected.Items.Add(Me.lstColumns.SelectedItems(i))
        Next
        ' Removal runs backwards because each removal also shrinks SelectedItems, and a forward
        ' index would skip entries.
        For i = lstColumns.SelectedItems.Count - 1 To 0 Step -1
            lstColumns.Items.Remove(Me.lstColumns.SelectedItems(i))
        Next

        EnableColumnButtons()
    End Sub

    Private Sub cmdAddAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddAll.Click
        Dim i As Integer
        For i = 0 To Me.lstColumns.Items.Count - 1
            lstSelected.Items.Add(lstColumns.Items(i))
        Next
        lstColumns.Items.Clear()

        EnableColumnButtons()
    End Sub

    Private Sub cmdRemoveAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemoveAll.Click
        lstSelected.Items.Clear()
        UpdateList()
    End Sub

    Private Sub cmdRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemove.Click
        Dim i As Integer
        ' The loop runs backwards for the same reason as in cmdAdd: removing an item drops it from
        ' SelectedItems.
        For i = lstSelected.SelectedItems.Count - 1 To 0 Step -1
            lstSelected.Items.Remove(lstSelected.SelectedItems(i))
        Next i
        UpdateList()
    End Sub

    Private Sub lstColumns_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstColumns.DoubleClick
        ' SelectedIndex is -1 when nothing is selected, so a double-click on empty space moves
        ' nothing.
        If lstColumns.SelectedIndex <> -1 Then
            lstSelected.Items.Add(lstColumns.SelectedItem)
            lstColumns.Items.Remove(lstColumns.SelectedItem)

            EnableColumnButtons()
        End If
    End Sub

    Private Sub lstSelected_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstSelected.DoubleClick
        If lstSelected.SelectedIndex <> -1 Then
            lstColumns.Items.Add(lstSelected.SelectedItem)
            lstSelected.Items.Remove(lstSelected.SelectedItem)

            EnableColumnButtons()
        End If
    End Sub


    Private Sub lstColumns_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstColumns.SelectedIndexChanged
        EnableColumnButtons()
    End Sub

    ''' <summary>
    ''' Add needs a selection in lstColumns, and Add All needs at least one item there; Remove and
    ''' Remove All apply the same tests to lstSelected.
    ''' </summary>
    Private Sub EnableColumnButtons()
        cmdAdd.Enabled = (lstColumns.SelectedIndex <> -1)
        cmdAddAll.Enabled = (lstColumns.Items.Count > 0)
        cmdRemove.Enabled = (lstSelected.SelectedIndex <> -1)
        cmdRemoveAll.Enabled = (lstSelected.Items.Count > 0)
    End Sub

    Private Sub lstSelected_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstSelected.SelectedIndexChanged
        Dim minIndex As Integer
        Dim maxIndex As Integer

        ' The starting values are sentinels: with no selection, minIndex stays at Count and
        ' maxIndex stays at -1. For example, with 5 items and indices {1,3} selected, min=1 and
        ' max=3, so both Up and Down are enabled.
        minIndex = lstSelected.Items.Count
        maxIndex = -1
        For i As Integer = 0 To lstSelected.SelectedIndices.Count - 1
            If (lstSelected.SelectedIndices(i) > maxIndex) Then maxIndex = lstSelected.SelectedIndices(i)
            If (lstSelected.SelectedIndices(i) < minIndex) Then minIndex = lstSelected.SelectedIndices(i)
        Next
        ' Up is disabled when the topmost selected item is already at index 0, and Down when the
        ' lowest one is at the last index. The sentinels also disable both buttons when nothing is
        ' selected.
        cmdUp.Enabled = (minIndex > 0 And minIndex <> lstSelected.Items.Count)
        cmdDown.Enabled = (maxIndex < (lstSelected.Items.Count - 1) And maxIndex <> -1)

        EnableColumnButtons()
    End Sub

    Private Sub cmdUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUp.Click
        ' The selected items and their indices are captured before any item moves, because moving
        ' items changes the live selection collections.
        Dim selectedData(0 To lstSelected.SelectedIndices.Count - 1) As Object
        Dim minIndices(0 To lstSelected.SelectedIndices.Count - 1) As Integer
        For i As Integer = 0 To lstSelected.SelectedIndices.Count - 1
            selectedData(i) = lstSelected.SelectedItems(i)
            minIndices(i) = lstSelected.SelectedIndices(i)
        Next
        ' Ascending order lets the block shift up intact. With indices 2 and 3, the item at 2
        ' moves to 1 first, then the item at 3 moves to 2, so no moved item is displaced.
        ' Re-adding each item to SelectedItems keeps it selected after its removal.
        For i As Integer = 0 To minIndices.GetUpperBound(0)
            lstSelected.Items.RemoveAt(minIndices(i))
            lstSelected.Items.Insert(minIndices(i) - 1, selectedData(i))
            lstSelected.SelectedItems.Add(selectedData(i))
        Next
    End Sub

    Private Sub cmdDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDown.Click
        Dim selectedData(0 To lstSelected.SelectedIndices.Count - 1) As Object
        Dim maxIndices(0 To lstSelected.SelectedIndices.Count - 1) As Integer
        For i As Integer = 0 To lstSelected.SelectedIndices.Count - 1
            selectedData(i) = lstSelected.SelectedItems(i)
            maxIndices(i) = lstSelected.SelectedIndices(i)
        Next
        ' Descending order is the mirror case. With indices 2 and 3 in a list of 5, index 3 moves
        ' to 4 first, which frees index 3 for the item from 2.
        For i As Integer = maxIndices.GetUpperBound(0) To 0 Step -1
            lstSelected.Items.RemoveAt(maxIndices(i))
            lstSelected.Items.Insert(maxIndices(i) + 1, selectedData(i))
            lstSelected.SelectedItems.Add(selectedData(i))
        Next
    End Sub

    Private Sub chkSort_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSort.CheckedChanged
        ' Turning Sorted on also sorts the items already in lstColumns.
        lstColumns.Sorted = chkSort.Checked
        UpdateList()
    End Sub

    Private Sub optOutput_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optOutputBatch.CheckedChanged, _
        optOutputTS.CheckedChanged, optOutputCustom.CheckedChanged
        Dim optOutput As RadioButton = CType(sender, RadioButton)
        ' CheckedChanged fires for both the button being unchecked and the one being checked, so
        ' only the newly checked button is acted on.
        If optOutput.Checked Then
            Select Case optOutput.Tag.ToString()
                Case "BTIPSY"
                    grpCustom.Visible = False
                Case "TIMBERSUPPLY"
                    grpCustom.Visible = False
                Case "CUSTOM"
                    grpCustom.Visible = True
            End Select
            ' The two description groups are shown or hidden together with grpCustom.
            grpTableDesc.Visible = grpCustom.Visible
            grpCustomDesc.Visible = grpCustom.Visible
        End If
    End Sub

    Private Sub TabPage1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabPage1.Click

    End Sub
End Class
