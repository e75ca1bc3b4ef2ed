' Shows the monitors in the shared cMonitor array in a ListView and lets the user add, edit and
' remove them and switch their monitoring on or off. Add and Edit run frmMonitorFolder through
' SetupMonitor, ShowMonitor, ShowDialog and SaveMonitor, in that order, then store the result in
' cMonitor and rebuild the list. ShowMonitor builds rows in array order, so row index equals array
' index, and the check handlers rely on that.
Option Compare Text
Public Class frmMonitor
    ''' <summary>
    ''' The ItemCheck handler undoes every check change while this is False. Only ShowMonitor and
    ''' the MouseClick toggle set it True.
    ''' </summary>
    Dim AllowCheck As Boolean = False

    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        Dim frm As New frmMonitorFolder
        frm.cMon = New clsMonitor
        frm.SetupMonitor()
        frm.ShowMonitor()
        If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
            frm.SaveMonitor()
            ' Grows the array by one slot and fills the new last slot. For example, an upper bound
            ' of 2 becomes 3, and the new monitor goes into index 3.
            ReDim Preserve cMonitor(cMonitor.GetUpperBound(0) + 1)
            cMonitor(cMonitor.GetUpperBound(0)) = frm.cMon
            ShowMonitor()
        End If
        frm.Dispose()
    End Sub

    Private Sub frmMonitor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ShowMonitor()
    End Sub

    Private Sub ShowMonitor()
        Dim x As Integer
        Dim m As clsMonitor
        Dim lsv As ListViewItem

        ' Lets the Checked assignments below take effect instead of being undone by ItemCheck.
        AllowCheck = True

        lsvMonitor.Items.Clear()
        For x = 0 To cMonitor.GetUpperBound(0)
            m = cMonitor(x)
            lsv = New ListViewItem(m.Folder)
            lsv.Tag = cMonitor(x)
            lsv.SubItems.Add(m.Filter)
            If m.cInputTemplate Is Nothing Then lsv.SubItems.Add("n/a") Else lsv.SubItems.Add(m.cInputTemplate.TemplateName)
            lsv.Checked = m.IsMonitoring
            lsvMonitor.Items.Add(lsv)
            m = Nothing
        Next

        AllowCheck = False
    End Sub

    Private Sub cmdEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEdit.Click
        Dim frm As New frmMonitorFolder
        Dim x As Integer
        Dim ds As clsDataSource

        If lsvMonitor.SelectedIndices.Count = 0 Then Exit Sub

        x = lsvMonitor.SelectedIndices(0)
        ' The dialog edits a clone, so cancelling leaves the stored monitor unchanged.
        frm.cMon = cMonitor(x).Clone
        frm.SetupMonitor()
        frm.ShowMonitor()
        If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
            frm.SaveMonitor()
            ' Data sources are matched by reference to the old object, so this must run before
            ' cMonitor(x) is replaced.
            For Each ds In frmPLOTSY.lstDataSource.Items
                If ds.cMonitor Is cMonitor(x) Then ds.cMonitor = frm.cMon
            Next
            cMonitor(x) = frm.cMon
            ShowMonitor()
        End If
        frm.Dispose()
    End Sub

    Private Sub lsvMonitor_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles lsvMonitor.ItemCheck
        If AllowCheck = False Then
            e.NewValue = e.CurrentValue
        End If
    End Sub

    Private Sub lsvMonitor_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lsvMonitor.MouseClick
        Dim iItem As Integer

        ' A click within 15 pixels of the left edge counts as a click on a checkbox. The row is
        ' found by testing e.Y against each item's rectangle.
        If e.X < 15 Then
            For iItem = 0 To lsvMonitor.Items.Count - 1
                If e.Y >= lsvMonitor.GetItemRect(iItem).Top Then
                    If e.Y <= lsvMonitor.GetItemRect(iItem).Bottom Then
                        AllowCheck = True
                        If lsvMonitor.Items(iItem).Checked = True Then
                            lsvMonitor.Items(iItem).Checked = False
                        Else
                            lsvMonitor.Items(iItem).Checked = True
                        End If
                        ' Row iItem maps directly to cMonitor(iItem) because rows are built in
                        ' array order.
                        cMonitor(iItem).IsMonitoring = lsvMonitor.Items(iItem).Checked
                        AllowCheck = False
                        Exit For
                    End If
                End If
            Next
        End If
    End Sub

    Private Sub lsvMonitor_ItemChecked(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckedEventArgs) Handles lsvMonitor.ItemChecked
        ' Mono's ListView ticks the box itself, past the ItemCheck guard and with no MouseClick, so
        ' the monitor follows its box however it changed.
        cMonitor(e.Item.Index).IsMonitoring = e.Item.Checked
    End Sub

    Private Sub lsvMonitor_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lsvMonitor.SelectedIndexChanged
        ' Both buttons work on the first selected row, so they are enabled only when a row is
        ' selected.
        cmdEdit.Enabled = (lsvMonitor.SelectedItems.Count > 0)
        cmdRemove.Enabled = (lsvMonitor.SelectedItems.Count > 0)
    End Sub

    Private Sub cmdRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemove.Click
        Dim x, s As Integer

        ' Moves every later entry down one slot, then drops the last slot. For example, removing
        ' index 1 from indices 0 to 3 moves entries 2 and 3 to 1 and 2, and the upper bound
        ' becomes 2.
        s = lsvMonitor.SelectedIndices(0) + 1
        For x = s To cMonitor.GetUpperBound(0)
            cMonitor(x - 1) = cMonitor(x)
        Next
        ReDim Preserve cMonitor(cMonitor.GetUpperBound(0) - 1)
        ShowMonitor()
    End Sub
End Class
