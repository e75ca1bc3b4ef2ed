''' <summary>
''' Edits one filter row held in cRow. The user picks a column; if its type, with 200–999 reduced by
''' 100, matches an entry in cLists, items are ticked from a list, otherwise a value and operator
''' are entered. SetupForm fills the column and operator choices. ShowRow copies cRow into the
''' controls; selecting its column fires the selection handler, which rebuilds the item list and
''' ticks the entries in cRow.sList. GetRow writes the controls back into cRow. SetupForm must run
''' first, and cRow must be set with a non-null sList before any column is selected.
''' </summary>
Public Class frmEditRow
    Inherits Form

    Private AllowCheck As Boolean = True
    Friend cRow As clsRow = Nothing
    Dim ListID As Integer = -1

    ''' <summary>
    ''' With no column selected, cRow becomes Nothing, so callers must test it before use. Otherwise
    ''' the form writes into the existing cRow rather than a new one.
    ''' </summary>
    Friend Sub GetRow()
        If Me.lstColumns.SelectedItem Is Nothing Then
            cRow = Nothing
            Exit Sub
        End If
        cRow.sValue = Me.txtValue.Text
        ' The combo index is cast straight to eOperator, so sOperator must list operators in the
        ' enum's order.
        cRow.eRowOperator = CType(Me.cmbOperation.SelectedIndex, eOperator)
        cRow.eColType = CType(Me.lstColumns.SelectedItem, clsAllColumns).eColType
        If ListID = -1 Then
            cRow.eList = eListType.none
        Else
            If Me.optIsNot.Checked Then
                cRow.eList = eListType.isnotlist
            Else
                cRow.eList = eListType.islist
            End If
            ' The array is sized to the checked count; with nothing checked this is 0 To -1, an
            ' empty array.
            ReDim cRow.sList(0 To lstItems.CheckedItems.Count - 1)
            ' Codes or classifier names are stored to match what the selection handler compares
            ' against when re-ticking.
            If cLists(ListID).Classifier Is Nothing Then
                For i As Integer = 0 To lstItems.CheckedItems.Count - 1
                    cRow.sList(i) = CType(lstItems.CheckedItems(i), clsItem).code
                Next
            Else
                For i As Integer = 0 To lstItems.CheckedItems.Count - 1
                    cRow.sList(i) = CType(lstItems.CheckedItems(i), modClassifier.clsClassItem).Name
                Next
            End If
        End If
    End Sub

    Friend Sub ShowRow()
        Select Case cRow.eList
            Case eListType.isnotlist
                Me.optIsNot.Checked = True
            Case Else
                Me.optIs.Checked = True
        End Select
        ' Setting SelectedIndex raises lstColumns_SelectedIndexChanged, which fills lstItems and
        ' ticks the stored entries.
        For i As Integer = 0 To lstColumns.Items.Count - 1
            If CType(lstColumns.Items(i), clsAllColumns).eColType = cRow.eColType Then
                lstColumns.SelectedIndex = i : Exit For
            End If
        Next
        txtValue.Text = cRow.sValue
        ' The stored operator is used directly as the combo index.
        cmbOperation.SelectedIndex = cRow.eRowOperator
    End Sub

    Friend Sub SetupForm()
        ' Both groups share one position; the selection handler shows only one of them.
        Me.grpFormula.Location = Me.grpList.Location
        For i As Integer = 0 To cAllColumns.GetUpperBound(0)
            Me.lstColumns.Items.Add(cAllColumns(i))
        Next
        Me.cmbOperation.Items.AddRange(sOperator)
    End Sub

    Private Sub lstColumns_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles lstColumns.SelectedIndexChanged
        If lstColumns.SelectedItem Is Nothing Then Exit Sub
        Dim cColumn As clsAllColumns = CType(lstColumns.SelectedItem, clsAllColumns)
        Dim iProposed As Integer = 0, eCol As eColumn = cColumn.eColType
        Select Case cColumn.eColType
            ' Types 200–999 are proposed variants of a base column 100 lower, e.g. 250 looks up
            ' the list for 150.
            Case 200 To 999
                iProposed = 1
                eCol -= 100
        End Select

        ListID = -1
        For i As Integer = 0 To cLists.GetUpperBound(0)
            If cLists(i).eColType = eCol Then ListID = i : Exit For
        Next
        If ListID = -1 Then
            Me.grpFormula.Visible = True
            Me.grpList.Visible = False
        Else
            Me.grpFormula.Visible = False
            Me.grpList.Visible = True
            Me.lstItems.Items.Clear()
            If cLists(ListID).Classifier Is Nothing Then
                ' For the forest section without a classifier, items come only from cGlobalForest
                ' entries with no Owner and a non-empty YieldName, and only for the proposed
                ' variant; otherwise the list stays empty.
                If eCol = eColumn.SECTIONforest Then
                    If iProposed > 0 Then
                        For i As Integer = 0 To cGlobalForest.GetUpperBound(0)
                            If cGlobalForest(i).Owner Is Nothing Then
                                If cGlobalForest(i).YieldName <> "" Then
                                    lstItems.Items.Add(New clsItem(cGlobalForest(i).YieldName, cGlobalForest(i).YieldName))
                                End If
                            End If
                        Next
                    End If
                Else
                    lstItems.Items.AddRange(cLists(ListID).cItems)
                End If
            Else
                lstItems.Items.AddRange(cLists(ListID).Classifier.cItems)
            End If
            AllowCheck = True
            ' Each stored entry ticks the first item whose code or name matches it, ignoring case.
            For i As Integer = 0 To cRow.sList.GetUpperBound(0)
                For j As Integer = 0 To lstItems.Items.Count - 1
                    If cLists(ListID).Classifier Is Nothing Then
                        If String.Compare(CType(lstItems.Items(j), clsItem).code, cRow.sList(i), True) = 0 Then
                            lstItems.SetItemChecked(j, True) : Exit For
                        End If
                    Else
                        If String.Compare(CType(lstItems.Items(j), modClassifier.clsClassItem).Name, cRow.sList(i), True) = 0 Then
                            lstItems.SetItemChecked(j, True) : Exit For
                        End If
                    End If
                Next
            Next
            ' From here on, checks can change only through a click in the box margin.
            AllowCheck = False
        End If
    End Sub

    Private Sub lstItems_ItemCheck(sender As Object, e As System.Windows.Forms.ItemCheckEventArgs) Handles lstItems.ItemCheck
        ' While AllowCheck is False, every check change is reverted. Only the mouse click handler
        ' and the column change turn it on, and only around their own ticking.
        If AllowCheck = False Then
            e.NewValue = e.CurrentValue
        End If
    End Sub


    Private Sub lstItems_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles lstItems.MouseClick
        ' Only clicks within 15 pixels of the left edge, the checkbox area, toggle an item. The
        ' item is found by the row rectangle holding the click's Y.
        If e.X < 15 Then
            For i As Integer = 0 To lstItems.Items.Count - 1
                If e.Y >= Me.lstItems.GetItemRectangle(i).Top Then
                    If e.Y <= Me.lstItems.GetItemRectangle(i).Bottom Then
                        AllowCheck = True
                        If lstItems.GetItemChecked(i) Then
                            Me.lstItems.SetItemCheckState(i, CheckState.Unchecked)
                        Else
                            Me.lstItems.SetItemCheckState(i, CheckState.Checked)
                        End If
                        AllowCheck = False
                        Exit Sub
                    End If
                End If
            Next
        End If
    End Sub

    Private Sub frmEditRow_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
    End Sub
End Class
