' Shows and edits the species mapping table held in smBTP.cSpecMap, a fixed-size array in which a
' slot is in use only while its Code is not empty. ShowMapping adds one list row per used slot and
' names it "S" plus the zero-padded slot index. The edit and delete handlers read the slot back
' from that row name. CreateItem redraws a row from its slot, and EditMapping, Add and Defaults
' all write into the array first and then redraw. smBTP must be set before any of these run, and
' Option Compare Text makes every string test here ignore case, so "c" counts as Coast.
Option Compare Text
Public Class frmSpecMap
    ''' <summary>
    ''' Created on the first edit and then reused, so its curve lists are filled only once.
    ''' </summary>
    Private fSpecMap As frmSpecMapItem = Nothing
    ''' <summary>
    ''' Edits write straight into this object's cSpecMap array, so there is no separate apply step.
    ''' </summary>
    Friend smBTP As modBTP.clsBTP = Nothing
    ''' <summary>
    ''' Rebuilds every column of a row from one mapping: code, VRI name, Latin name, FIZ text, site
    ''' curve, volume curve, then the deciduous and NC flags. The row name is saved and restored
    ''' around the clear so the row keeps its slot index.
    ''' </summary>
    Friend Sub CreateItem(ByRef itm As ListViewItem, ByVal SpecMap As modBTP.clsBtpSpecMap)
        With SpecMap
            ' Set when FIZ is none of the four known letters; the row is then drawn light gray.
            Dim oldItem As Boolean = False
            Dim tag As String = itm.Name
            itm.SubItems.Clear()
            itm.Name = tag
            itm.Text = .Code
            itm.SubItems.Add(.cSpeciesVRI.Name)
            itm.SubItems.Add(.cSpeciesVRI.Latin)
            Dim sFIZ As String
            ' For example, "X" shows as "Both". Any other value, including an empty one, is shown
            ' as it is and marks the row as old.
            Select Case .FIZ
                Case "C"
                    sFIZ = "Coast"
                Case "I"
                    sFIZ = "Interior"
                Case "X"
                    sFIZ = "Both"
                Case "~"
                    sFIZ = "None"
                Case Else
                    sFIZ = .FIZ
                    oldItem = True
            End Select
            itm.SubItems.Add(sFIZ)
            itm.SubItems.Add(.cSiteSpecies.ToString)
            itm.SubItems.Add(.cSpeciesTIPSY.ToString)
            ' IIf returns an Object, so ToString gives "1" for a set flag and an empty cell
            ' otherwise.
            itm.SubItems.Add(IIf(.cSpeciesVRI.bDecid, "1", "").ToString)
            itm.SubItems.Add(IIf(.cSpeciesVRI.bNC, "1", "").ToString)

            If oldItem Then itm.ForeColor = Color.LightGray
        End With
    End Sub
    ''' <summary>
    ''' Clears and refills the list. Slots with an empty Code are skipped, and slot 7 becomes a row
    ''' named "S007".
    ''' </summary>
    Friend Sub ShowMapping()
        With smBTP
            lsvMapping.Items.Clear()
            For i As Integer = 0 To .cSpecMap.GetUpperBound(0)
                If .cSpecMap(i).Code <> "" Then
                    Dim itm As New ListViewItem
                    itm.Name = "S" & i.ToString("000")
                    CreateItem(itm, .cSpecMap(i))
                    lsvMapping.Items.Add(itm)
                End If
            Next
        End With
    End Sub
    Private Sub EditMapping()
        If lsvMapping.SelectedItems.Count = 0 Then
            MessageBox.Show("Please select a mapping to edit first.")
            Exit Sub
        End If

        ' Fills the combos from the site species and TIPSY curve lists, which later edits do not
        ' reload.
        If fSpecMap Is Nothing Then
            fSpecMap = New frmSpecMapItem
            With fSpecMap.cmbSiteCurve
                .Items.Clear()
                .Items.AddRange(modSIndex.cSiteSpecies)
            End With
            With fSpecMap.cmbVolumeCurve
                .Items.Clear()
                .Items.AddRange(modTIPSY.cSpeciesTIPSY)
            End With
        End If

        ' Drops the leading "S" from the row name, so "S012" gives slot 12.
        Dim index As Integer = Convert.ToInt32(lsvMapping.SelectedItems(0).Name.Substring(1))
        With smBTP.cSpecMap(index)
            fSpecMap.txtCode.Text = .Code
            ' "X" checks both boxes, while "~" or any other value leaves both unchecked.
            fSpecMap.chkCoast.Checked = (.FIZ = "C" Or .FIZ = "X")
            fSpecMap.chkInterior.Checked = (.FIZ = "I" Or .FIZ = "X")

            fSpecMap.cmbSiteCurve.SelectedItem = .cSiteSpecies
            fSpecMap.cmbVolumeCurve.SelectedItem = .cSpeciesTIPSY

            ' Any result other than Cancel keeps the dialog's values.
            If fSpecMap.ShowDialog() <> System.Windows.Forms.DialogResult.Cancel Then
                .Code = fSpecMap.txtCode.Text
                ' Reverses the checkbox setup above: both boxes give "X", only one gives "C" or
                ' "I", and neither gives "~".
                If fSpecMap.chkCoast.Checked And fSpecMap.chkInterior.Checked Then
                    .FIZ = "X"
                ElseIf fSpecMap.chkCoast.Checked Then
                    .FIZ = "C"
                ElseIf fSpecMap.chkInterior.Checked Then
                    .FIZ = "I"
                Else
                    .FIZ = "~"
                End If
                ' The chosen curves are kept, and their codes, which the batch file stores.
                .cSiteSpecies = fSpecMap.cmbSiteCurve.SelectedItem
                .SiteCurve = .cSiteSpecies.code
                .cSpeciesTIPSY = fSpecMap.cmbVolumeCurve.SelectedItem
                .VolCurve = .cSpeciesTIPSY.code
                ' Redraws only the selected row in place; the rest of the list is not rebuilt.
                CreateItem(lsvMapping.SelectedItems(0), smBTP.cSpecMap(index))
                lsvMapping.Refresh()
            End If
        End With
    End Sub
    Private Sub lsvMapping_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsvMapping.DoubleClick
        EditMapping()
    End Sub
    Private Sub butDefaults_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butDefaults.Click
        If MessageBox.Show("Reset all species mapping to the Ministry Defaults!", _
                           "Reset All Species Mapping", _
                           MessageBoxButtons.OKCancel, _
                           MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Cancel Then Exit Sub

        ' Each row holds the input code, the FIZ letter, the site curve code and the volume curve
        ' code. Some volume codes are empty.
        Dim DefaultMapping(,) As String = { _
{"A", "X", "AT", ""}, _
{"AC", "X", "ACT", ""}, _
{"ACB", "X", "ACB", ""}, _
{"AT", "X", "AT", "AT"}, _
{"B", "C", "BA", "HWC"}, _
{"B", "I", "BL", "SW"}, _
{"BA", "C", "BA", "HWC"}, _
{"BA", "I", "BA", "HWC"}, _
{"BG", "C", "BA", ""}, _
{"BG", "I", "BL", ""}, _
{"BL", "X", "BL", "SW"}, _
{"C", "X", "CW", "CW"}, _
{"CT", "X", "ACT", ""}, _
{"CW", "C", "CWC", "CWC"}, _
{"CW", "I", "CWI", "CWI"}, _
{"CWC", "C", "CWC", "CWC"}, _
{"CWC", "~", "CWC", "CWC"}, _
{"CWI", "I", "CWI", "CWI"}, _
{"CWI", "~", "CWI", "CWI"}, _
{"CY", "C", "CWC", "CWC"}, _
{"CY", "I", "CWI", "CWI"}, _
{"D", "X", "DR", "DR"}, _
{"DR", "X", "DR", "DR"}, _
{"F", "C", "FDC", "FDC"}, _
{"F", "I", "FDI", "FDI"}, _
{"FD", "C", "FDC", "FDC"}, _
{"FD", "I", "FDI", "FDI"}, _
{"FDC", "C", "FDC", "FDC"}, _
{"FDC", "~", "FDC", "FDC"}, _
{"FDI", "I", "FDI", "FDI"}, _
{"FDI", "~", "FDI", "FDI"}, _
{"H", "C", "HWC", "HWC"}, _
{"H", "I", "HWI", "HWI"}, _
{"HM", "X", "HM", "HWC"}, _
{"HW", "C", "HWC", "HWC"}, _
{"HW", "I", "HWI", "HWI"}, _
{"HWC", "C", "HWC", "HWC"}, _
{"HWC", "~", "HWC", "HWC"}, _
{"HWI", "I", "HWI", "HWI"}, _
{"HWI", "~", "HWI", "HWI"}, _
{"L", "X", "LW", "FDI"}, _
{"LW", "X", "LW", "FDI"}, _
{"PL", "I", "PLI", "PLI"}, _
{"PLI", "I", "PLI", "PLI"}, _
{"PLI", "~", "PLI", "PLI"}, _
{"PW", "X", "PW", "FDI"}, _
{"PY", "X", "PY", "FDI"}, _
{"S", "C", "SS", "SS"}, _
{"S", "I", "SW", "SW"}, _
{"SB", "I", "SB", ""}, _
{"SE", "I", "SE", "SW"}, _
{"SS", "C", "SS", "SS"}, _
{"SW", "I", "SW", "SW"}, _
{"YC", "C", "CWC", "CWC"}, _
{"YC", "I", "CWI", "CWI"}}

        With smBTP
            ' Writes the 55 table rows into slots 0 to 54, so cSpecMap needs at least that many
            ' slots.
            For m As Integer = 0 To DefaultMapping.GetUpperBound(0)
                .cSpecMap(m).Code = DefaultMapping(m, 0)
                .cSpecMap(m).FIZ = DefaultMapping(m, 1)
                .cSpecMap(m).SiteCurve = DefaultMapping(m, 2)
                .cSpecMap(m).VolCurve = DefaultMapping(m, 3)
                ' The site curve is looked up by code and FIZ together, because one code can map
                ' differently by zone. The volume curve is looked up by code alone.
                .cSpecMap(m).cSiteSpecies = FindSiteCurveID(.cSpecMap(m).SiteCurve, .cSpecMap(m).FIZ)
                .cSpecMap(m).cSpeciesTIPSY = FindVolCurveID(.cSpecMap(m).VolCurve)
            Next
            ' Every slot after the table is emptied, so ShowMapping hides it and Add can reuse it.
            For m As Integer = DefaultMapping.GetUpperBound(0) + 1 To .cSpecMap.GetUpperBound(0)
                .cSpecMap(m).Code = ""
                .cSpecMap(m).FIZ = ""
                .cSpecMap(m).SiteCurve = ""
                .cSpecMap(m).VolCurve = ""
                ' Empty slots point at the first entry of each curve list rather than at Nothing.
                .cSpecMap(m).cSiteSpecies = cSiteSpecies(0)
                .cSpecMap(m).cSpeciesTIPSY = cSpeciesTIPSY(0)
            Next
            ShowMapping()
        End With

    End Sub

    Private Sub butMappingEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butMappingEdit.Click
        EditMapping()
    End Sub
    Private Sub lsvMapping_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsvMapping.MouseEnter
        ' Gives the list focus as soon as the pointer enters it, without needing a click.
        lsvMapping.Select()
    End Sub

    Private Sub lsvMapping_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsvMapping.SelectedIndexChanged
        ' Edit and Delete are enabled only while a row is selected; EditMapping still checks this
        ' itself because a double-click also calls it.
        butMappingDelete.Enabled = (lsvMapping.SelectedItems.Count > 0)
        butMappingEdit.Enabled = (lsvMapping.SelectedItems.Count > 0)
    End Sub

    ''' <summary>
    ''' Deleting only clears Code, which frees the slot. Its other fields stay until Add overwrites
    ''' them, and the row is removed directly instead of rebuilding the list.
    ''' </summary>
    Private Sub butMappingDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butMappingDelete.Click
        If MessageBox.Show("Are you sure you want to delete the mapping for : " & lsvMapping.SelectedItems(0).Text, _
                           "Delete Mapping", _
                           MessageBoxButtons.OKCancel, _
                           MessageBoxIcon.Question, _
                           MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.OK Then
            Dim index As Integer = Convert.ToInt32(lsvMapping.SelectedItems(0).Name.Substring(1))
            smBTP.cSpecMap(index).Code = ""
            lsvMapping.Items.RemoveAt(lsvMapping.SelectedIndices(0))
        End If
    End Sub

    ''' <summary>
    ''' Scans from slot 0, so slots freed by Delete are reused before later ones. The new row is
    ''' added at the end of the list even when its slot index is lower, so list order can differ
    ''' from array order until ShowMapping runs again.
    ''' </summary>
    Private Sub butMappingAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butMappingAdd.Click
        Dim newCode As String = InputBox("Enter the input code for the new mapping")
        ' InputBox returns an empty string on Cancel, so cancelling adds nothing.
        If newCode <> "" Then
            With smBTP
                For i As Integer = 0 To .cSpecMap.GetUpperBound(0)
                    If .cSpecMap(i).Code = "" Then
                        'Use this mapping item
                        .cSpecMap(i).Code = newCode
                        ' A new entry starts with no zone and blank curves. If the edit that
                        ' follows is cancelled, it stays that way under its new code.
                        .cSpecMap(i).FIZ = "~"
                        .cSpecMap(i).SiteCurve = ""
                        .cSpecMap(i).VolCurve = ""
                        .cSpecMap(i).cSiteSpecies = cSiteSpecies(0)
                        .cSpecMap(i).cSpeciesTIPSY = cSpeciesTIPSY(0)
                        'Add this item to the listview 
                        Dim itm As New ListViewItem
                        itm.Name = "S" & i.ToString("000")
                        CreateItem(itm, .cSpecMap(i))
                        lsvMapping.Items.Add(itm)
                        lsvMapping.SelectedItems.Clear()
                        ' The new row must be the only selection because EditMapping reads
                        ' SelectedItems(0).
                        lsvMapping.SelectedIndices.Add(lsvMapping.Items.IndexOf(itm))
                        EditMapping()
                        Exit Sub
                    End If
                Next
                ' GetLength reports the slot count, for example 100 for an array with upper bound
                ' 99.
                MessageBox.Show("All " & .cSpecMap.GetLength(0).ToString("0") & " mappings are filled!")
            End With
        End If

    End Sub

    Private Sub butCopyTable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butCopyTable.Click
        ' Puts the list on the clipboard as tab-separated text, with a header row first.
        Clipboard.Clear()
        Clipboard.SetText(ListviewToText(lsvMapping))
    End Sub

    ''' <summary>
    ''' Builds C source text: an array initializer with one entry per used slot, followed by a
    ''' define holding the entry count.
    ''' </summary>
    Private Function ListviewToCode() As String
        Dim s As New System.Text.StringBuilder
        s.AppendLine("static const struct Species_Map StdConvs[NUM_STD_CODES] =")
        s.AppendLine("{")

        ' lp pads each quoted field to line up columns; it holds 4 minus the length spaces, for
        ' lengths 0 to 4.
        Dim lp() As String = {"    ", "   ", "  ", " ", ""}
        Dim count As Integer = 0
        With smBTP
            ' Finds the last used slot so that its entry is the one closed with "};" instead of
            ' ",".
            Dim max As Integer = 0
            For i As Integer = 0 To .cSpecMap.GetUpperBound(0)
                If .cSpecMap(i).Code <> "" Then max = i
            Next

            For i As Integer = 0 To max
                If .cSpecMap(i).Code <> "" Then
                    s.Append(" { """)
                    s.Append(.cSpecMap(i).Code)
                    ' For example, slot AT/X/AT/AT produces  { "AT",   'X',    "AT",   "AT"   },
                    s.Append(""", " & lp(.cSpecMap(i).Code.Length))
                    s.Append("'" & .cSpecMap(i).FIZ)
                    s.Append("',    ")
                    s.Append("""" & .cSpecMap(i).SiteCurve)
                    s.Append(""", " & lp(.cSpecMap(i).SiteCurve.Length))
                    s.Append("""" & .cSpecMap(i).VolCurve)
                    s.Append(""" " & lp(.cSpecMap(i).VolCurve.Length) & "}")
                    If i = max Then
                        s.AppendLine("};")
                    Else
                        s.AppendLine(",")
                    End If
                    count = count + 1
                End If
            Next
        End With

        s.AppendLine("")
        ' count is the number of used slots written above, not max + 1.
        s.AppendLine("#define NUM_STD_CODES" & vbTab & "        " & count.ToString)
        Return s.ToString
    End Function
    ''' <summary>
    ''' With no groups the whole list becomes one table. Otherwise each group whose Tag is Nothing
    ''' gets its header line and then its own table, and tagged groups are skipped.
    ''' </summary>
    Friend Function ListviewToText(ByVal lsv As ListView) As String
        Dim s As String = ""
        If lsv.Groups.Count = 0 Then
            s = s & lsvGroupToText(lsv, "")
        Else
            For iGroup As Integer = 0 To lsv.Groups.Count - 1
                If lsv.Groups(iGroup).Tag Is Nothing Then
                    s = s & lsv.Groups(iGroup).Header & vbNewLine
                    s = s & lsvGroupToText(lsv, lsv.Groups(iGroup).Name) & vbNewLine
                End If
            Next
        End If
        Return s
    End Function
    ''' <summary>
    ''' Writes the column headers and then one line per matching item, with cells separated by tabs.
    ''' An empty GroupName matches every item, and OrElse keeps Group from being read in that case.
    ''' </summary>
    Friend Function lsvGroupToText(ByVal lsv As ListView, ByVal GroupName As String) As String
        Dim s As String = ""
        'Add columns Headers first
        s = lsv.Columns(0).Text
        For i As Integer = 1 To lsv.Columns.Count - 1
            s = s & vbTab & lsv.Columns(i).Text
        Next
        Dim tableText As String = s & vbNewLine

        'Loop though items, and add them to list if they are part of the group specified
        For i As Integer = 0 To lsv.Items.Count - 1
            If GroupName = "" OrElse lsv.Items.Item(i).Group.Name = GroupName Then
                s = lsv.Items(i).Text
                For j As Integer = 1 To lsv.Items(i).SubItems.Count - 1
                    s = s & vbTab & lsv.Items(i).SubItems(j).Text
                Next
                tableText = tableText & s & vbNewLine
            End If

        Next
        Return tableText
    End Function
End Class
