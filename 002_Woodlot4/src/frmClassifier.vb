''' <summary>
''' Edits the one classifier held in curClassifier. ShowClassifier fills the controls from it, and
''' the add, rename and delete buttons change its item arrays directly. SaveClassifier writes the
''' name and deleted flag back and refreshes the main form's label, combo and classifier list.
''' cItems, ItemNames, the classifier's cmb and lstItems share one order, so each edit updates all
''' of them together. Polygons refer to items by index through ResultantItemID, which the delete
''' handler renumbers.
''' </summary>
Public Class frmClassifier

    ''' <summary>
    ''' Must be set before ShowClassifier or any button handler runs, since every handler uses it
    ''' without a Nothing check.
    ''' </summary>
    Friend curClassifier As modClassifier.clsClassifier = Nothing

    Friend Sub ShowClassifier()
        ' Updates all the controls to show the contents of the current classifier
        Me.txtName.Enabled = Not curClassifier.isLocked
        Me.chkDelete.Enabled = Not curClassifier.isLocked

        Me.txtName.Text = curClassifier.Name


        Me.lstItems.Items.AddRange(curClassifier.cItems)
        Me.chkDelete.Checked = curClassifier.Deleted

    End Sub

    Friend Sub SaveClassifier()

        curClassifier.Deleted = Me.chkDelete.Checked()
        curClassifier.Name = Me.txtName.Text

        ' The label takes the form "Name:", and " (deleted)" is appended below when the flag is
        ' set, e.g. "Species: (deleted)".
        curClassifier.lbl.Text = curClassifier.Name & ":"
        curClassifier.cmb.Visible = Not curClassifier.Deleted

        frmWoodlot.UpdateClassifierCombo()
        If curClassifier.Deleted Then
            curClassifier.lbl.Text &= " (deleted)"
        End If

    End Sub

    Private Sub cmdClassifierAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClassifierAdd.Click

        With curClassifier

            ' Trim makes blank or whitespace-only input, and a cancelled InputBox, fail the check
            ' below, so nothing is added.
            Dim sNewName As String = InputBox("Enter an new item for the " & .Name & " classifier.", "Add New Item").Trim

            If sNewName <> "" Then
                If .FindID(sNewName) = -1 Then ' check as add doesnt appear to be checking this
                    ' Grows cItems by one, then sizes ItemNames to the new bound so both arrays
                    ' stay the same length; e.g. three items (bound 2) become bound 3, and the new
                    ' name goes in slot 3.
                    ReDim Preserve .cItems(.cItems.GetUpperBound(0) + 1)
                    ReDim Preserve .ItemNames(.cItems.GetUpperBound(0))
                    .cItems(.cItems.GetUpperBound(0)) = New modClassifier.clsClassItem
                    .cItems(.cItems.GetUpperBound(0)).Name = sNewName
                    .ItemNames(.ItemNames.GetUpperBound(0)) = sNewName
                    .SortItems()
                    ' Added at the end, so the shown polygon keeps its own item.
                    .cmb.Items.Add(sNewName)
                    ' The list is cleared and refilled so it shows the arrays in their sorted
                    ' order.
                    Me.lstItems.Items.Clear()
                    Me.lstItems.Items.AddRange(curClassifier.cItems)
                Else
                    MessageBox.Show(sNewName & " already exists")
                End If
            End If

        End With

    End Sub

    Private Sub lstItems_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstItems.SelectedIndexChanged
        ' Index 0 is excluded because it is the item polygons fall back to when their item is
        ' deleted, so it can't be renamed or removed here.
        Me.cmdClassifierEdit.Enabled = lstItems.SelectedIndex > 0
        Me.cmdClassifierDelete.Enabled = lstItems.SelectedIndex > 0
    End Sub

    Private Sub cmdClassifierEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClassifierEdit.Click
        With curClassifier
            Dim iID As Integer
            If Me.lstItems.SelectedIndex = -1 Then Exit Sub
            iID = Me.lstItems.SelectedIndex
            ' The current name is offered as the default text.
            Dim sNewName As String = InputBox("Enter the new name for " & .Name, "Rename Item", .cItems(iID).Name).Trim
            If sNewName <> "" Then
                .cItems(iID).Name = sNewName
                .ItemNames(iID) = sNewName
                ' One index addresses the item in cItems, ItemNames, the combo and the list, which
                ' relies on all four sharing one order.
                .cmb.Items.Item(iID) = sNewName
                Me.lstItems.Items.Item(iID) = .cItems(iID)
            End If
        End With
    End Sub

    Private Sub cmdClassifierDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClassifierDelete.Click
        With curClassifier
            If Me.lstItems.SelectedIndex = -1 Then Exit Sub
            Dim iItemIndex As Integer = Me.lstItems.SelectedIndex

            Dim i As Integer
            ' Refuses deletion when a constraint on this classifier refers to this exact item
            ' object; a ClassifierID of -1 means the constraint has no classifier.
            For i = 0 To modWoodlot.cConstraints.GetUpperBound(0)
                If modWoodlot.cConstraints(i).ClassifierID > -1 Then
                    If modFile.cClassifiers(modWoodlot.cConstraints(i).ClassifierID) Is curClassifier Then
                        If modWoodlot.cConstraints(i).Item Is .cItems(iItemIndex) Then
                            MessageBox.Show("The item '" & DirectCast(Me.lstItems.Items(iItemIndex), modClassifier.clsClassItem).Name & "' is being used by the Constraint '" & modWoodlot.cConstraints(i).ToString & "'" & vbNewLine & vbNewLine & "You must delete the constraint before you can delete this item", "Cannot delete Item", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Exit Sub
                        End If
                    End If
                End If
            Next i

            ' check if being used
            Dim iUsed As Integer = 0
            ' Only polygons whose resultant isn't deleted are counted for the warning, but the
            ' renumbering below covers all of them.
            For i = 0 To .ResultantItemID.GetUpperBound(0)
                If modFile.cResultant(i).Deleted = eDelete.none Then
                    If .ResultantItemID(i) = iItemIndex Then
                        iUsed += 1
                    End If
                End If
            Next i
            If iUsed > 0 Then
                If MessageBox.Show("The item '" & DirectCast(Me.lstItems.Items(iItemIndex), modClassifier.clsClassItem).Name & "' is being used by " & iUsed.ToString & " polygon(s)." & vbNewLine & vbNewLine & "Pressing 'OK' will permanently remove this item, any polygons currently using this item will be set to '" & DirectCast(Me.lstItems.Items(0), modClassifier.clsClassItem).Name & "'", "Delete Item", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Cancel Then
                    Exit Sub
                End If
            End If

            ' Renumbering keeps the references valid after the shift: deleting item 2 of items
            ' 0..4 sets a polygon on 2 to 0 and one on 4 to 3, while ones on 0 or 1 stay.
            For i = 0 To .ResultantItemID.GetUpperBound(0)
                If .ResultantItemID(i) = iItemIndex Then
                    .ResultantItemID(i) = 0
                ElseIf .ResultantItemID(i) > iItemIndex Then
                    .ResultantItemID(i) -= 1
                End If
            Next i

            ' Shifts later items down one place, overwriting the deleted slot, and the ReDim below
            ' then drops the last slot.
            For i = iItemIndex To .cItems.GetUpperBound(0) - 1
                .cItems(i) = .cItems(i + 1)
                .ItemNames(i) = .cItems(i).Name
            Next i

            ReDim Preserve .cItems(.cItems.GetUpperBound(0) - 1)
            ReDim Preserve .ItemNames(.cItems.GetUpperBound(0))
            ' The combo is rebuilt from ItemNames so its indexes match the renumbered
            ' ResultantItemID values.
            .cmb.Items.Clear()
            .cmb.Items.AddRange(.ItemNames)
            ' The shown polygon keeps its own item, or item 0 where that was deleted.
            .cmb.SelectedIndex = If(curResID = -1, 0, .ResultantItemID(curResID))
            Me.lstItems.Items.Clear()
            Me.lstItems.Items.AddRange(curClassifier.cItems)
        End With
    End Sub

End Class
