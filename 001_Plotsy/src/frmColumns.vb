''' <summary>
''' A dialog that moves entries between an available list, lstColumns, and a chosen list,
''' lstSelected. The available list is filled either from a column group's columns or from the
''' distinct values of a theme column. SelMode picks which filler UpdateList rebuilds from, and
''' colGraph supplies the AppTypeID and defThemeColID both fillers read, so both fields must be set
''' before any rebuild. Each rebuild skips entries already in lstSelected. Adding moves items across
''' directly, while removing clears them from lstSelected and rebuilds the available list, so
''' removed entries return in source order. EnableColumnButtons reruns after changes to keep the
''' buttons in step with list contents and selection.
''' </summary>
Public Class frmColumns
    Inherits System.Windows.Forms.Form

    Friend colGraph As clsGraph
    Friend SelMode As eSelMode

    ''' <summary>
    ''' Both OK and Cancel run this same handler, which only closes the form.
    ''' </summary>
    Private Sub cmd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click, cmdOk.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' When defThemeColID is -1 the list is only cleared. Otherwise, a lookup-type column
    ''' contributes its fixed word list, and any other column contributes each cell's text.
    ''' Duplicates are dropped, so sources holding "A" and "A","B" yield "A","B".
    ''' </summary>
    Friend Sub showTheme()
        lstColumns.Items.Clear()
        If colGraph.defThemeColID <> -1 Then

            Dim word As String
            Dim a As Integer
            Dim d As Integer
            Dim itm As String

            If AppInfo(colGraph.AppTypeID).Lookup(colGraph.defThemeColID).FieldType = eFieldType.lookup Then
                With AppInfo(colGraph.AppTypeID)
                    For a = 0 To .Lookup(colGraph.defThemeColID).Words.GetUpperBound(0)
                        word = .Lookup(colGraph.defThemeColID).Words(a)
                        If Not lstColumns.Items.Contains(word) AndAlso Not lstSelected.Items.Contains(word) Then
                            lstColumns.Items.Add(word)
                        End If
                    Next
                End With
            Else
                ' Data is indexed as (column, row), so dimension 1 runs over the rows of every
                ' data source.
                For a = 0 To curDataSource.GetUpperBound(0)
                    With curDataSource(a)
                        For d = 0 To .Data.GetUpperBound(1)
                            itm = .Data(colGraph.defThemeColID, d).ToString
                            If Not lstColumns.Items.Contains(itm) AndAlso Not lstSelected.Items.Contains(itm) Then
                                lstColumns.Items.Add(itm)
                            End If
                        Next
                    End With
                Next
            End If
        End If
        EnableColumnButtons()
    End Sub

    ''' <summary>
    ''' Any SelMode other than column or theme leaves lstColumns as it is.
    ''' </summary>
    Private Sub UpdateList()
        If SelMode = eSelMode.column Then
            showGroup()
        ElseIf SelMode = eSelMode.theme Then
            showTheme()
        End If
    End Sub

    Private Sub showGroup()
        lstColumns.Items.Clear()
        ' With no group chosen the list stays empty and EnableColumnButtons is not reached.
        If cmbGroup.SelectedIndex = -1 Then Exit Sub


        Dim a As Integer
        Dim b As Integer

        With AppInfo(colGraph.AppTypeID)
            ' For a group with useTIPSYCustomColumns, the columns are the indices in the first
            ' data source's ViewColumns rather than the group's ColID array, so curDataSource must
            ' hold at least one element.
            If .ColGroup(cmbGroup.SelectedIndex).useTIPSYCustomColumns Then
                For Each b In curDataSource(0).ViewColumns
                    If Not lstSelected.Items.Contains(.Col(b)) Then
                        lstColumns.Items.Add(.Col(b))
                    End If
                Next
            Else
                For b = 0 To .ColGroup(cmbGroup.SelectedIndex).ColID.GetUpperBound(0)
                    a = .ColGroup(cmbGroup.SelectedIndex).ColID(b)
                    If Not lstSelected.Items.Contains(.Col(a)) Then
                        lstColumns.Items.Add(.Col(a))
                    End If
                Next
            End If
        End With

        EnableColumnButtons()

    End Sub

    Private Sub cmbGroup_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbGroup.SelectedIndexChanged
        ' Setting the box to the group's Sorted flag raises chkSort_CheckedChanged when the value
        ' changes, which also rebuilds the list.
        chkSort.Checked = AppInfo(colGraph.AppTypeID).ColGroup(cmbGroup.SelectedIndex).Sorted
        UpdateList()
    End Sub

    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        Dim a As Integer

        ' Items are copied across first and removed afterwards, because removing shrinks
        ' SelectedItems while it is being read.
        For a = 0 To lstColumns.SelectedItems.Count - 1
            lstSelected.Items.Add(lstColumns.SelectedItems(a))
        Next
        ' Removing from the highest index down keeps the remaining selection indices valid.
        For a = lstColumns.SelectedItems.Count - 1 To 0 Step -1
            lstColumns.Items.Remove(lstColumns.SelectedItems(a))
        Next

        EnableColumnButtons()
    End Sub

    Private Sub cmdAddAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddAll.Click
        Dim a As Integer
        For a = 0 To lstColumns.Items.Count - 1
            lstSelected.Items.Add(lstColumns.Items(a))
        Next
        lstColumns.Items.Clear()
        EnableColumnButtons()
    End Sub

    Private Sub cmdRemoveAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemoveAll.Click
        ' Clearing and then rebuilding returns every entry to the available list.
        lstSelected.Items.Clear()
        UpdateList()
    End Sub

    Private Sub cmdRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemove.Click
        Dim a As Integer
        For a = lstSelected.SelectedItems.Count - 1 To 0 Step -1
            lstSelected.Items.Remove(lstSelected.SelectedItems(a))
        Next
        UpdateList()
    End Sub

    Private Sub lstColumns_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstColumns.DoubleClick
        If lstColumns.SelectedIndex = -1 Then Exit Sub

        lstSelected.Items.Add(lstColumns.SelectedItem)
        lstColumns.Items.Remove(lstColumns.SelectedItem)

        EnableColumnButtons()
    End Sub

    Private Sub lstSelected_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstSelected.DoubleClick
        If lstSelected.SelectedIndex = -1 Then Exit Sub

        lstSelected.Items.Remove(lstSelected.SelectedItem)
        UpdateList()

        EnableColumnButtons()
    End Sub

    Private Sub lstColumns_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstColumns.SelectedIndexChanged
        EnableColumnButtons()
    End Sub

    Private Sub EnableColumnButtons()
        cmdAdd.Enabled = (lstColumns.SelectedIndex <> -1)
        cmdAddAll.Enabled = lstColumns.Items.Count > 0

        cmdRemove.Enabled = (lstSelected.SelectedIndex <> -1)
        cmdRemoveAll.Enabled = lstSelected.Items.Count > 0
    End Sub

    Private Sub lstSelected_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstSelected.SelectedIndexChanged

        ' minSel starts at Count and maxSel at -1 as sentinels, so with nothing selected neither
        ' move button enables. With 4 items and indices 1 and 3 selected, minSel is 1 and maxSel
        ' is 3: Up enables, and Down does not because 3 is not below 3.
        Dim minSel As Integer = lstSelected.Items.Count
        Dim maxSel As Integer = -1
        Dim a As Integer

        For a = 0 To lstSelected.SelectedIndices.Count - 1
            If lstSelected.SelectedIndices(a) > maxSel Then
                maxSel = lstSelected.SelectedIndices(a)
            End If

            If lstSelected.SelectedIndices(a) < minSel Then
                minSel = lstSelected.SelectedIndices(a)
            End If
        Next

        cmdUp.Enabled = (minSel > 0 And minSel <> lstSelected.Items.Count)
        cmdDown.Enabled = (maxSel < lstSelected.Items.Count - 1 And maxSel <> -1)

        EnableColumnButtons()

    End Sub

    Private Sub cmdUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUp.Click
        ' Items and positions are captured before moving because RemoveAt and Insert change the
        ' selection.
        Dim col(lstSelected.SelectedIndices.Count - 1) As Object
        Dim pos(lstSelected.SelectedIndices.Count - 1) As Integer

        Dim a As Integer
        Dim b As Integer

        For a = 0 To lstSelected.SelectedIndices.Count - 1
            col(a) = lstSelected.SelectedItems(a)
            pos(a) = lstSelected.SelectedIndices(a)
        Next

        ' Ascending order moves the top item first. With indices 1 and 2 selected, item 1 goes to
        ' 0, then item 2 goes to 1. Up is enabled only when minSel is above 0, so pos(b) - 1 is
        ' never negative.
        For b = 0 To pos.GetUpperBound(0)
            lstSelected.Items.RemoveAt(pos(b))
            lstSelected.Items.Insert(pos(b) - 1, col(b))
            ' Reselecting each moved item keeps the block selected for repeated clicks.
            lstSelected.SelectedItems.Add(col(b))
        Next
    End Sub

    Private Sub cmdDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDown.Click
        Dim col(lstSelected.SelectedIndices.Count - 1) As Object
        Dim pos(lstSelected.SelectedIndices.Count - 1) As Integer

        Dim a As Integer
        Dim b As Integer

        For a = 0 To lstSelected.SelectedIndices.Count - 1
            col(a) = lstSelected.SelectedItems(a)
            pos(a) = lstSelected.SelectedIndices(a)
        Next

        ' Descending order moves the bottom item first so it frees the slot for the next. With
        ' indices 1 and 2 of 4 selected, item 2 goes to 3, then item 1 goes to 2.
        For b = pos.GetUpperBound(0) To 0 Step -1
            lstSelected.Items.RemoveAt(pos(b))
            lstSelected.Items.Insert(pos(b) + 1, col(b))
            lstSelected.SelectedItems.Add(col(b))
        Next
    End Sub

    Private Sub chkSort_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSort.CheckedChanged
        ' The ListBox sorts itself, and the rebuild refills it in the new order.
        lstColumns.Sorted = chkSort.Checked
        UpdateList()
    End Sub

    Private Sub frmColumns_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Copies the main form's HelpNamespace so this form's hlp uses the same help source.
        hlp.HelpNamespace = frmPLOTSY.hlp.HelpNamespace
    End Sub
End Class
