' Form event handlers for editing resultant polygons, their harvest order, future forests, files
' and help. Polygon changes go through frmPolygon, which borrows the shared grpMapsheet label and
' combo and must return them before it is disposed. Adding or splitting a polygon must also grow
' the parallel per-resultant arrays and groupings, and then refresh the tree nodes. File open,
' import and export reset or rebuild the screen in a fixed order once the data is loaded. Settings
' changes recompute the project summary figures and mark the calculation as out of date.
Option Compare Text
Option Strict Off
Option Explicit On
Imports System.IO

Partial Public Class frmWoodlot
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Adds the selected resultant to the end of the harvest order if it is not already in it. For
    ''' example, with OrderID [5,9] and ResID 3 the array becomes [5,9,3]. If ResID is already
    ''' present, nothing happens.
    ''' </summary>
    Private Sub cmdOrderNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOrderNext.Click
        If lstHarvOrder.SelectedItem Is Nothing = False Then
            Dim ht As clsHarvest = lstHarvOrder.SelectedItem
            Dim ResID As Integer = ht.ResID

            'get the index in array
            Dim indx As Integer = -1
            For i As Integer = 0 To OrderID.GetUpperBound(0)
                If OrderID(i) = ResID Then
                    indx = i
                    Exit For
                End If
            Next
            ' Still -1 means the search found no match, so the array grows by one slot and ResID
            ' goes in the new last slot.
            If indx = -1 Then
                indx = OrderID.GetUpperBound(0) + 1
                ReDim Preserve OrderID(indx)
                OrderID(indx) = ResID
                ' The order list and its display are refreshed only when the array actually
                ' changed.
                UpdateOrder()
                ShowHarvestOrder(ht)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Moves the selected resultant one place later in the harvest order by swapping it with the
    ''' next entry.
    ''' </summary>
    Private Sub cmdOrderDown_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOrderDown.Click
        If lstHarvOrder.SelectedItem Is Nothing = False Then
            Dim ht As clsHarvest = lstHarvOrder.SelectedItem
            Dim ResID As Integer = ht.ResID
            'get the index in array
            Dim indx As Integer = OrderID.GetUpperBound(0)
            For i As Integer = 0 To OrderID.GetUpperBound(0)
                If OrderID(i) = ResID Then
                    indx = i
                    Exit For
                End If
            Next
            ' For example, OrderID [5,9,3] with ResID 9 gives indx 1, which is below 2, so the
            ' array becomes [5,3,9].
            If indx < OrderID.GetUpperBound(0) Then
                Dim tmp As Integer = OrderID(indx + 1)
                OrderID(indx + 1) = OrderID(indx)
                OrderID(indx) = tmp
                UpdateOrder()
                ShowHarvestOrder(ht)
            End If
        End If
    End Sub

    Private Sub lstPriority_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstPriority.SelectedIndexChanged
        ' Edit and Delete are only usable while a priority row is selected; SelectedIndex is -1
        ' when nothing is selected.
        cmdPriorityEdit.Enabled = (lstPriority.SelectedIndex <> -1)
        cmdPriorityDelete.Enabled = (lstPriority.SelectedIndex <> -1)
    End Sub

    Private Sub tsmSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmSave.Click, tsbSave.Click
        ' SaveScreen runs first so that edits still on the current screen reach the project before
        ' it is written; Save As passes True to SaveWLT instead.
        SaveScreen()
        SaveWLT(False)

    End Sub

    Private Sub tsmSaveAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmSaveAs.Click
        SaveScreen()
        SaveWLT(True)
    End Sub

    Private Sub tsmNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmNew.Click, tsbNew.Click
        CloseProject()
    End Sub

    Private Sub chkYieldGraph_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkYieldGraph.Click
        ' The yield graph, comments and VRI options only change the layout of the resultant
        ' screen, so the other screens are not redrawn.
        If curScreen = eScreen.Resultant Then
            UpdateLayout()
        End If
    End Sub

    Private Sub chkComments_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkComments.Click
        If curScreen = eScreen.Resultant Then
            UpdateLayout()
        End If
    End Sub

    Private Sub chkVRI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkVRI.Click
        If curScreen = eScreen.Resultant Then
            UpdateLayout()
        End If
    End Sub

    Private Sub chkSmallMap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSmallMap.Click
        ' The small map option is applied whatever screen is showing.
        UpdateLayout()
    End Sub

    Private Sub chkPartExclude_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPartExclude.CheckedChanged
        UpdateArea(True)
    End Sub

    ''' <summary>
    ''' Validated fires only after a box loses focus and passes validation, so the areas are
    ''' recalculated from committed values rather than on each keystroke.
    ''' </summary>
    Private Sub txtArea_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAreaGross.Validated, txtAreaExcluded.Validated, txtAreaRoads.Validated
        UpdateArea(True)
    End Sub

    Private Sub tsbClassificationAdd_Click(sender As System.Object, e As System.EventArgs) Handles tsbClassificationAdd.Click
        ' An empty name, which InputBox also returns on Cancel, adds nothing.
        Dim clsName As String = InputBox("Enter a name for this Classifier.", "Add New Classifier")
        If clsName <> "" Then
            'create a new Classifier
            ReDim Preserve cClassifiers(0 To cClassifiers.GetUpperBound(0) + 1)
            ' The new classifier is passed its own array index, which is the new upper bound after
            ' the array has grown by one.
            cClassifiers(cClassifiers.GetUpperBound(0)) = New clsClassifier(clsName, eColumn.SECTIONclassifiers, cClassifiers.GetUpperBound(0), 0, 0, 0, 0, Nothing, 0)
            UpdateClassifierCombo()
        End If
    End Sub

    Private Sub tsbPolygonAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbPolygonAdd.Click
        AddPolygon()
    End Sub

    Private Sub RenamePolygon(ByVal sender As Object, ByVal e As EventArgs) Handles lblMapPolySub.Click, tsbRenamePolygon.Click
        ' curResID is -1 when no resultant is selected, for example when a stand node is selected.
        If curResID > -1 Then
            RenamePolygon(curResID, True)
        End If
    End Sub

    Private Sub mnuDeletePoly_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDeletePoly.Click
        ' The tree's context menu Tag holds the resultant ID of the node that was right-clicked;
        ' Nothing means no polygon node was the target.
        If mncTreeview.Tag Is Nothing = False Then
            Dim ResID As Integer = mncTreeview.Tag
            'this is another deletion method, mark it then delete it by rebuilding the treeview
            cResultant(ResID).Deleted = eDelete.recycle
            'delete the node
            UpdateNode(ResID)
            ' ShowSelectedNode runs after the refresh, so the selection shown matches the tree
            ' once the deleted node is gone.
            tvwResultants.Refresh()
            ShowSelectedNode()
        End If
    End Sub

    Private Sub mnuRenamePoly_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRenamePoly.Click
        If mncTreeview.Tag Is Nothing = False Then
            ' Passing False only rebuilds the tree node and does not reselect it or update the map
            ' labels.
            RenamePolygon(CInt(mncTreeview.Tag), False)
        End If
    End Sub

    ''' <summary>
    ''' Guard used before adding or importing polygons: shows a message ending with msg and returns
    ''' False while the project's Coast or Interior choice is still none.
    ''' </summary>
    Private Function CoastIntSet(ByVal msg As String) As Boolean
        If cProject.CoastInterior = eCstInt.none Then
            MessageBox.Show("You must select Coast or Interior from the project screen before " & msg)
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Opens frmPolygon in create mode; the dialog itself creates the resultant and reports its
    ''' index through newResID.
    ''' </summary>
    Friend Sub AddPolygon()
        If CoastIntSet("adding a polygon!") = False Then Exit Sub

        Dim c As New frmPolygon
        'add the map sheets label and combo
        grpMapsheet.cmb.Left = c.txtPolygon.Left
        grpMapsheet.cmb.Width = c.txtPolygon.Width
        c.Controls.Add(grpMapsheet.lbl)
        c.Controls.Add(grpMapsheet.cmb)
        'set the defaults
        c.txtItemNum.Text = (cResultant.GetUpperBound(0) + 1).ToString("0")
        c.Text = "Create Polygon"
        c.cmdOK.Text = "Create Polygon"
        c.CreateNew = True
        ' A new polygon defaults to the first map sheet entry.
        grpMapsheet.cmb.SelectedIndex = 0

        If c.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' newResID stays -1 if the dialog returned OK without creating a resultant, so there
            ' is no node to place.
            If c.newResID <> -1 Then
                'make sure the node is correct
                UpdateNode(c.newResID)
                SelectNode(c.newResID)
                'select the node in the tree
                tvwResultants.SelectedNode = cResultant(c.newResID).node
            End If
        End If
        'remove the items from the form
        c.Controls.Remove(grpMapsheet.lbl)
        ' The borrowed controls are removed before Dispose, because disposing a form also disposes
        ' the controls it still contains.
        c.Controls.Remove(grpMapsheet.cmb)
        c.Dispose()

    End Sub

    ''' <summary>
    ''' rename a polygon
    ''' </summary>
    ''' <param name="ResID">ID of the resultant to rename</param>
    ''' <param name="ReSelectNode">true if you want to reselect the node and update labels, or false to just update the treeview node</param>
    Friend Sub RenamePolygon(ByVal ResID As Integer, ByVal ReSelectNode As Boolean)
        ' -1 is the no-selection value used by the callers, so there is nothing to rename.
        If ResID = -1 Then Exit Sub

        Dim c As New frmPolygon
        'add the map sheets label and combo
        grpMapsheet.cmb.Left = c.txtPolygon.Left
        grpMapsheet.cmb.Width = c.txtPolygon.Width
        c.Controls.Add(grpMapsheet.lbl)
        c.Controls.Add(grpMapsheet.cmb)
        ' The combo is set from the resultant's current map sheet group and written back only if
        ' the dialog returns OK.
        grpMapsheet.cmb.SelectedIndex = grpMapsheet.ResultantItemID(ResID)
        'set the defaults
        c.txtPolygon.Text = cResultant(ResID).cStand.Poly_ID
        c.txtSubPoly.Text = cResultant(ResID).SubPolygon
        c.txtUniqueID.Text = cResultant(ResID).UniqueID
        c.txtItemNum.Text = ResID.ToString
        ' The label override stores line breaks as "\", so they are turned back into real line
        ' breaks for editing; for example "Lot A\North" shows as two lines.
        c.txtLabel.Text = cResultant(ResID).encMapLabelOverride.Trim.Replace("\", vbCrLf)

        If c.ShowDialog() = DialogResult.OK Then
            grpMapsheet.ResultantItemID(ResID) = grpMapsheet.cmb.SelectedIndex

            cResultant(ResID).cStand.Poly_ID = c.txtPolygon.Text
            cResultant(ResID).SubPolygon = c.txtSubPoly.Text
            cResultant(ResID).UniqueID = c.txtUniqueID.Text
            ' This reverses the conversion above: line breaks become "\" again and tabs become
            ' spaces, which keeps the stored label on a single line.
            cResultant(ResID).encMapLabelOverride = c.txtLabel.Text.Trim.Replace(vbCrLf, "\").Replace(vbTab, " ")

            'make sure the node is correct: it is placed again under its new name
            If cResultant(ResID).node IsNot Nothing Then cResultant(ResID).node.Remove() : cResultant(ResID).node = Nothing
            ' With node set to Nothing, UpdateNode builds a fresh node, so the renamed polygon is
            ' placed where its new name sorts.
            UpdateNode(ResID)
            If ReSelectNode Then
                'select the node in the tree
                lblMapPolySub.Text = GetColumn(ResID, eColumn.SECTIONresultantoutput, False, False)
                tvwResultants.SelectedNode = cResultant(ResID).node
            End If
        End If
        'remove the items from the form
        c.Controls.Remove(grpMapsheet.lbl)
        c.Controls.Remove(grpMapsheet.cmb)
        ' The small map is redrawn whether or not the dialog was cancelled.
        c.Dispose()
        'update the small map
        ShowSmallMap()
    End Sub

    Private Sub mnuSplitPoly_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSplitPoly.Click
        If mncTreeview.Tag Is Nothing = False Then
            ' The context menu Tag is the resultant ID of the right-clicked node.
            SplitPolygon(mncTreeview.Tag)
        End If
    End Sub

    Private Sub mnuUnlinkPolygon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuUnlinkPolygon.Click
        If mncTreeview.Tag Is Nothing = False Then
            UnlinkPolygon(mncTreeview.Tag)
            ' Unlinking can change where the resultant sorts, so the resultants are sorted again
            ' and the tree is re-sorted, with a pending-task message shown while it runs.
            SortResultants(cmbSortOrder.SelectedIndex, False)
            Dim msg As clsMsg = AddMsg("Refreshing Tree", eMsgTyp.PendingTask, True)
            tvwResultants.Sort()
            AddMsgComplete(msg, "", True)
        End If
    End Sub

    Private Sub tsbPolygonSplit_Click(sender As System.Object, e As System.EventArgs) Handles tsbPolygonSplit.Click
        If curResID <> -1 Then
            SplitPolygon(curResID)
        End If
    End Sub

    'split the selected polygon into source, just add a new resultant and divide the area
    Private Sub SplitPolygon(ByVal ResultantID As Integer)
        ' Gross area is kept in m², so dividing by 10000 gives hectares; for example 50000 gives 5
        ' ha.
        Dim curArea As Double = cResultant(ResultantID).calcArea(eArea.Gross) / 10000

        ' The prompt starts with the resultant's current gross area column as its default answer.
        Dim splt As String = InputBox("Split the resultant '" & GetColumn(ResultantID, eColumn.SECTIONresultantoutput, False, False) & _
                                      "' in to two resultants.  Enter the gross area (ha) for the new resultant (0.0001 ha to " & curArea.ToString("0.0###") & ")" & _
                                      vbCrLf & vbCrLf & "Caution!!! splitting a resultant will delete the shapefile associated with it.  It is recommended you split polygons in your GIS system before importing into Woodlot.", _
                                      "Split Resultant", GetColumn(ResultantID, eColumn.AreaGross, False, False))
        ' An empty reply, which is also what Cancel returns, stops the split.
        If splt = "" Then Exit Sub
        Dim isPercent As Boolean = False
        ' A trailing "%" makes the number a percentage of the current area rather than a figure in
        ' hectares.
        If splt.Contains("%") Then
            splt = splt.Replace("%", "")
            isPercent = True
        End If
        If gIsNumeric(splt) Then
            Dim sAreaHa As Double = CDbl(splt)

            If isPercent Then
                If sAreaHa > 100 Then
                    MessageBox.Show("New resultant must be less than 100% of the current size")
                    Exit Sub
                End If
                'percent of the old poly
                sAreaHa = (curArea * (sAreaHa) / 100)
            Else
                If sAreaHa > curArea Then
                    MessageBox.Show("New resultant must be less than the total area of " & curArea.ToString("0.0###") & " ha")
                    Exit Sub
                End If
            End If

            ' Zero or negative values, including a percentage of 0, are refused with the message
            ' in the Else branch below.
            If sAreaHa > 0 Then
                Dim subPoly As String = InputBox("Enter an identifier for this resultant:", "Split Resultant", "new")
                ' The current resultant's display is hidden before the arrays are resized; it is
                ' shown again further down only if the split resultant is the current one.
                HideResultant()
                'need to create a new resultant
                Dim upper As Integer = cResultant.GetUpperBound(0) + 1
                ReDim Preserve cResultant(upper)
                ' The new resultant's position in the stand is the next index in the stand's own
                ' resultant list, which is separate from its global index upper.
                Dim standIdx As Integer = cResultant(ResultantID).cStand.cResultants.GetUpperBound(0) + 1
                'add a new resultant
                cResultant(upper) = New clsResultant(upper, standIdx)
                ' Areas are written back in m² and rounded by CInt; with 5 ha split 2 ha, the new
                ' resultant gets 20000 and the original gets 30000.
                cResultant(upper).GrossArea = CInt((sAreaHa * 10000))
                cResultant(upper).SubPolygon = subPoly
                cResultant(ResultantID).GrossArea = CInt(((curArea - sAreaHa) * 10000))
                ' Exclusion, sort and future road values are copied from the source, so both parts
                ' are treated the same way.
                cResultant(upper).ExcludeReason = cResultant(ResultantID).ExcludeReason
                cResultant(upper).ExcluedArea = cResultant(ResultantID).ExcluedArea
                cResultant(upper).SortID = cResultant(ResultantID).SortID
                cResultant(upper).FutureRoadArea = cResultant(ResultantID).FutureRoadArea
                'add it to the stand
                ReDim Preserve cResultant(ResultantID).cStand.cResultants(0 To standIdx)
                cResultant(ResultantID).cStand.cResultants(standIdx) = cResultant(upper)
                cResultant(upper).cStand = cResultant(ResultantID).cStand
                'add it to the classifiers and the selection
                UpdateAllClassifiers()
                ' IsSelected and every classifier's ResultantItemID are indexed by resultant ID,
                ' so each must gain the slot for upper before it is used.
                ReDim Preserve IsSelected(upper)
                For Each cls As clsClassifier In cClassifiers
                    ' The new resultant takes the same classifier values as the one it was split
                    ' from.
                    cls.ResultantItemID(upper) = cls.ResultantItemID(ResultantID)
                Next
                'add it to the mapsheet grouping
                grpMapsheet.ResultantItemID(upper) = grpMapsheet.ResultantItemID(ResultantID)
                'add it to the FMLB grouping
                grpFMLB.ResultantItemID(upper) = grpFMLB.ResultantItemID(ResultantID)
                'delete the shape if it has one, since it will get screwed up
                If cResultant(ResultantID).cShape Is Nothing = False Then
                    ' The shape is dropped because its geometry no longer matches either part once
                    ' the area has been divided.
                    cResultant(ResultantID).cShape = Nothing
                End If
                ' Net area is recalculated for both parts, since both gross areas changed.
                CalcNetArea(ResultantID)
                CalcNetArea(upper)
                If ResultantID = curResID Then
                    ShowResultant()
                End If
                tvwResultants.Refresh()
                ' The tree selection moves to the new resultant so it can be edited next.
                SelectNode(upper)
                tvwResultants.SelectedNode = cResultant(upper).node
            Else
                MessageBox.Show("New resultant must be greater than 0 ha")
            End If
        Else
            MessageBox.Show("Please enter a valid area in ha or %")
        End If
    End Sub

    Private Sub lsvCalc_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lsvCalc.SelectedIndexChanged
        ' Turning the timer off and on again restarts its interval, so a burst of selection
        ' changes leads to a single graph redraw on the next tick.
        timGraph.Enabled = False
        timGraph.Enabled = True
    End Sub

    Private Sub timGraph_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timGraph.Tick
        ' The timer is stopped first, so each restart gives exactly one tick.
        timGraph.Enabled = False
        ' si holds pairs (start, end), where end is one past the last item; an empty array is
        ' passed when no rows are selected or neither report option is checked.
        Dim si(-1) As Integer

        ' Selected row indices are grouped into runs of consecutive rows. For example, selecting
        ' 2,3,4,7 gives si = [2,5,7,8].
        If optReportPoly.Checked Or optReportAge.Checked Then
            If lsvCalc.SelectedIndices.Count > 0 Then
                Dim j As Integer = lsvCalc.SelectedIndices(0)
                Dim cnt As Integer = lsvCalc.SelectedIndices(0) + 1
                For i As Integer = 1 To lsvCalc.SelectedIndices.Count - 1
                    If cnt = lsvCalc.SelectedIndices(i) Then
                        cnt = lsvCalc.SelectedIndices(i) + 1
                    Else
                        ' A gap in the selection closes the current run: the array grows by two
                        ' and takes that run's start and its end, which is one past its last row.
                        ReDim Preserve si(si.GetUpperBound(0) + 2)
                        si(si.GetUpperBound(0) - 1) = j
                        si(si.GetUpperBound(0)) = cnt
                        j = lsvCalc.SelectedIndices(i)
                        cnt = lsvCalc.SelectedIndices(i) + 1
                    End If
                Next
                'add the last block selected
                If j <> -1 Then
                    ReDim Preserve si(si.GetUpperBound(0) + 2)
                    si(si.GetUpperBound(0) - 1) = j
                    si(si.GetUpperBound(0)) = cnt
                End If
            End If

            If optReportPoly.Checked Then
                'convert poly to year
                Dim ProjectYear As Integer = Now.Year
                ' A base year of -1 means none is set, so the current calendar year is used
                ' instead.
                If cProject.ProjectBaseYear <> -1 Then
                    ProjectYear = cProject.ProjectBaseYear
                End If

                For i As Integer = 0 To si.GetUpperBound(0) Step 2
                    ' The run's first report polygon is turned into a year offset; for example
                    ' YearFrom 2030 with base year 2020 gives 10.
                    si(i) = cReportPoly(si(i)).YearFrom - ProjectYear
                    ' If the run reaches past the last report polygon it ends at the planning
                    ' horizon; otherwise it ends one year after the YearTo of the run's last
                    ' polygon.
                    If si(i + 1) > cReportPoly.GetUpperBound(0) Then
                        si(i + 1) = cProject.PlanningHorizon
                    Else
                        si(i + 1) = cReportPoly(si(i + 1) - 1).YearTo - ProjectYear + 1
                    End If
                Next
                ' Any entry larger than the one after it is lowered by one before the list is
                ' passed to the graph.
                For i As Integer = 0 To si.GetUpperBound(0) - 1
                    If si(i) > si(i + 1) Then
                        si(i) = si(i) - 1
                    End If
                Next
            End If
        End If

        ShowGraphYears(si, picCalc)
    End Sub

    Private Sub cmdForestAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdForestAdd.Click
        ' Nothing happens without a selected resultant, because the new forest is attached to that
        ' resultant's stand.
        If curResID <> -1 Then
            Dim copy As Boolean = False
            If curResID <> -1 Then
                ' The copy question is only asked when the stand already has an existing forest;
                ' Cancel stops the whole add.
                If cResultant(curResID).cStand.cExForest Is Nothing = False Then
                    Dim ans As DialogResult = MessageBox.Show("Copy species from existing stand?", "Copy Species?", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                    If ans = Windows.Forms.DialogResult.Cancel Then
                        Exit Sub
                    ElseIf ans = Windows.Forms.DialogResult.Yes Then
                        copy = True
                    End If
                End If
            End If

            ' A blank global forest is made for this stand with its yield type set, and then
            ' edited in the yield dialog.
            Dim c As modFile.clsForest = modFile.AddGlobalForest("", cResultant(curResID).cStand, 1)
            c.YieldType = eYieldType.TIPSY

            'this is new with tipsy and copies the first forests species as the defaults for any new forests.
            If copy Then
                Dim F As clsForest = cResultant(curResID).cStand.cExForest
                ReDim c.Species(F.Species.GetUpperBound(0))
                For i As Integer = 0 To F.Species.GetUpperBound(0)
                    ' New species objects are built from the existing forest's species codes and
                    ' percentages, with the other values set to 0 and True.
                    c.Species(i) = New clsSpecies(F.Species(i).SpecVRI.Code, F.Species(i).Percent, 0, True)
                Next
                F = Nothing
            End If
            c.YieldName = ""

            Call EditYield("Future Forest", c, txtSiteIndexF.Text, CType(Me.cmbBEC.SelectedItem, clsItem))
            ' Whatever the edit dialog leaves in c becomes the stand's first re-forestation
            ' forest, and the combo is refilled so that it shows up there.
            cResultant(curResID).cStand.cReForest(0).cForest = c
            ListForests(cResultant(curResID).cStand)
        End If
    End Sub

    ''' <summary>
    ''' fill the Re-Forestation combo with Forests for this resultant
    ''' </summary>
    ''' <param name="cstand">Stand to list the forests for</param>
    ''' <remarks>Used when Adding and importing in a stand</remarks>
    Private Sub ListForests(ByVal cstand As clsStand)
        ' The combo is filled in two passes, so forests this stand owns come first, followed by
        ' the unowned shared forests.
        cmbReForest.Items.Clear()
        'first add any global existing forests that this stand owns
        For i As Integer = 0 To cGlobalForest.GetUpperBound(0)
            ' Owned forests are listed only when xRotation is at least 1; ReferenceEquals matches
            ' the very same stand object, not an equal copy.
            If Object.ReferenceEquals(cGlobalForest(i).Owner, cstand) AndAlso cGlobalForest(i).xRotation >= 1 Then
                cmbReForest.Items.Add(cGlobalForest(i))
            End If
        Next
        'second add any global forests the stand doesn't own like default forests etc.
        For i As Integer = 0 To cGlobalForest.GetUpperBound(0)
            If cGlobalForest(i).Owner Is Nothing Then
                cmbReForest.Items.Add(cGlobalForest(i))
            End If
        Next
        ' The forest and graph panels are shown only when the stand already has a re-forestation
        ' forest.
        Dim v As Boolean = (cstand.cReForest(0).cForest Is Nothing = False)
        pnlForestF.Visible = v
        pnlGraphF.Visible = v
        ' Setting SelectedItem normally raises SelectedIndexChanged, which fills the forest and
        ' graph panels for the chosen forest.
        cmbReForest.SelectedItem = cstand.cReForest(0).cForest
    End Sub

    Private Sub cmbReForest_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbReForest.SelectedIndexChanged
        Dim c As modFile.clsForest = cmbReForest.SelectedItem
        ' Nothing selected clears both panels and disables the plot button.
        If c Is Nothing Then
            updatePanelForest(bF, gF, pnlForestF, Nothing, 0)
            updateYieldGraph(bGF, gGF, pnlGraphF, Nothing)
            cmdPlotsyF.Enabled = False
        Else
            ' A stand node shows the stand summary, with no resultant selected.
            Dim st As clsStand = If(curResID = -1, cStand(curStandID), cResultant(curResID).cStand)
            ' Choosing a forest writes it straight into the stand's first re-forestation slot, so
            ' the combo itself is the editor for that value.
            st.cReForest(0).cForest = c
            ' PrepYield returns a count; a value above 0 means a default BEC had to be used for
            ' the stand's yields.
            If PrepYield(st) > 0 Then MessageBox.Show("Default BEC applied to yields because no BEC was specified, select a default BEC on the project screen or select each polygons BEC independently.")
            pnlForestF.Tag = st.cReForest(0).cForest
            pnlGraphF.Tag = st.cReForest(0).cYield
            updatePanelForest(bF, gF, pnlForestF, c, st.SiteIndexX10)
            updateYieldGraph(bGF, gGF, pnlGraphF, c)
            ' The Boolean returned by updateYieldGraph decides whether the plot button is enabled.
            cmdPlotsyF.Enabled = updateYieldGraph(bGF, gGF, pnlGraphF, c)
        End If
        If c Is Nothing = False Then
            pnlForestF.Visible = True
            pnlGraphF.Visible = True
        Else
            pnlForestF.Visible = False
            pnlGraphF.Visible = False
        End If
    End Sub

    Private Sub LoadWLTfile(ByVal filename As String)
        'load it here
        Dim idx As Integer = filename.LastIndexOf(Path.DirectorySeparatorChar)
        Dim fn As String = filename.Substring(idx + 1)
        Dim initpath As String = filename.Substring(0, idx + 1)
        If File.Exists(initpath & fn) = False Then
            AddMsg("File not found: " & initpath & fn, eMsgTyp.err, True)
            Exit Sub
        End If

        SaveSavePath(initpath)
        ' With curScreen set to isNothing, handlers that check for a particular screen skip their
        ' redraw while loading; the form is also disabled until loading ends.
        curScreen = eScreen.isNothing
        Me.Enabled = False
        Me.Cursor = Cursors.WaitCursor
        LoadWLT(initpath, fn)
        AddFileToRecent(initpath & fn)
        'update this now becuase it may have been updated in the load 
        Select Case cProject.eReportMode
            Case eReport.Annual
                optReportAge.Checked = True
            Case Else
                optReportPoly.Checked = True
        End Select
        chkAdvanced.Checked = False
        ' After loading, the report, screen, sort, tree, title, classifiers and filters are
        ' rebuilt in turn before the project screen is made current.
        UpdateHarvestReport(lsvCalc)
        UpdateScreen(False)
        DefaultSort()
        AddNodesToTreeview(-1)
        SetMainTitle()
        UpdateClassifierCombo()
        ShowColFilters()
        ShowRowFilters()
        curScreen = eScreen.Project
        Me.Enabled = True
        Me.Cursor = Cursors.Default
        ' The old-yields check runs last, after the form has been enabled again.
        CheckOldYields(False)
    End Sub

    Private Sub tsmOpen_Click(sender As System.Object, e As System.EventArgs) Handles tsmOpen.Click, tsbOpen.Click
        Dim dlg As New OpenFileDialog
        dlg.Filter = "Woodlot (*" & WLTextention & ")|*" & WLTextention
        dlg.Multiselect = False
        dlg.FilterIndex = 1
        dlg.InitialDirectory = pathSave
        If dlg.ShowDialog() = DialogResult.OK Then
            ' The file is loaded only when CloseProject returns True; otherwise the current
            ' project stays open.
            If CloseProject() Then
                LoadWLTfile(dlg.FileName)
            End If
        End If
        dlg.Dispose()
    End Sub

    Private Sub tsmExportData_Click(sender As System.Object, e As System.EventArgs) Handles tsmExportData.Click
        Dim initialName As String = cProject.SavedFilename
        Dim initialDir As String = pathSave

        SaveScreen()

        'remove any extentions from the file
        If initialName.Length > 4 Then
            If initialName.Substring(initialName.Length - 4, 1) = "." Then
                initialName = initialName.Substring(0, initialName.Length - 4)
            End If
        End If

        If Directory.Exists(initialDir) = False Then
            Directory.CreateDirectory(initialDir)
        End If
        Dim dlg As New SaveFileDialog
        dlg.Filter = "Comma Seperated Values (*.csv)|*.csv|Text File (*.txt)|*.txt"
        dlg.Title = "Export Woodlot"
        dlg.FileName = initialName
        If cProject.Path = "" Then
            dlg.InitialDirectory = initialDir
        Else
            dlg.InitialDirectory = cProject.Path
        End If
        dlg.OverwritePrompt = True
        If dlg.ShowDialog() = DialogResult.OK Then
            Me.Cursor = Cursors.WaitCursor
            ' FilterIndex is 1-based: the first filter exports comma-separated data and the second
            ' exports tab-separated data.
            Select Case dlg.FilterIndex
                Case 1
                    ExportData(dlg.FileName, ","c)
                Case 2
                    ExportData(dlg.FileName, vbTab)
            End Select
            Me.Cursor = Cursors.Default
        End If
        dlg.Dispose()
    End Sub

    Private Sub tsmImportData_Click(sender As System.Object, e As System.EventArgs) Handles tsmImportData.Click
        If CoastIntSet("importing data!") = False Then Exit Sub
        Dim dlg As New OpenFileDialog
        dlg.Filter = "Comma Seperated Values (*.csv)|*.csv|Tab Delimited Text (*.txt)|*.txt"
        dlg.Multiselect = False
        dlg.InitialDirectory = pathImport
        If dlg.ShowDialog() = DialogResult.OK Then
            ' Either slash is treated as the separator, so initpath keeps its trailing separator.
            Dim i As Integer = dlg.FileName.LastIndexOfAny("\/".ToCharArray)
            Dim fn As String = dlg.FileName.Substring(i + 1)
            Dim initpath As String = dlg.FileName.Substring(0, i + 1)
            SaveImportPath(initpath)
            ' The project's path and import name are recorded only for the first import, while
            ' they are still empty.
            If cProject.ImportFilename = "" Then
                cProject.Path = initpath
                cProject.ImportFilename = fn
                SetMainTitle()
            End If

            If File.Exists(dlg.FileName) = False Then
                AddMsg("File not found: " & dlg.FileName, eMsgTyp.warn, True)
                Exit Sub
            End If
            'read the file
            Dim lines(-1) As String
            ' The read is tried again for as long as the user presses Retry; Cancel leaves lines
            ' empty, so nothing is imported.
            Do
                Try
                    lines = IO.File.ReadAllLines(dlg.FileName)
                Catch ex As Exception
                    If MessageBox.Show("ImportData: " & ex.Message & vbCrLf & vbCrLf & "If your file is open in Excel then close it and press 'Retry'.", "Import Data Error", MessageBoxButtons.RetryCancel, MessageBoxIcon.Error) = Windows.Forms.DialogResult.Retry Then
                        Continue Do
                    Else
                        Exit Do
                    End If
                End Try
                ' A successful read exits the loop straight away.
                Exit Do
            Loop

            If lines.GetUpperBound(0) > -1 Then
                ' After the rows are parsed, yields are prepared and checked, and then the sort,
                ' tree and screen are rebuilt to show the imported polygons.
                TxtToColumnsNew(lines)
                PrepYields()
                CheckAllYields()
                DefaultSort()
                AddNodesToTreeview(-1)
                UpdateScreen(False)
            End If
        End If
        dlg.Dispose()

    End Sub

    Private Sub cmbUtilization_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbUtilization.SelectedIndexChanged
        ListSpecies(-1)
    End Sub

    Private Sub tsmShowFMLBonly_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmHideNonFMLB.CheckedChanged
        ' The check skips the screen update while the form is not yet visible.
        If Me.Visible Then
            UpdateScreen(True)
        End If
    End Sub

    Private Sub mnuDownloadLatestUserGuide_Click(sender As System.Object, e As System.EventArgs) Handles mnuDownloadLatestUserGuide.Click
        DownloadUserGuide(False)
    End Sub

    Private Sub DownloadUserGuide(launch As Boolean)
        ' The guide link is read from the first line of manual.txt in the program folder, and only
        ' while no link has been set yet.
        If URLUserGuide = "" Then
            'try loading the link from the manual.txt
            If File.Exists(pathProg & "manual.txt") Then
                URLUserGuide = File.ReadAllLines(pathProg & "manual.txt")(0)
            Else
                AddMsg("Can't find " & pathProg & "manual.txt", eMsgTyp.warn, True)
            End If
        End If

        If URLUserGuide <> "" Then
            ' launch is passed through; the menu download passes False, and the missing-guide path
            ' passes True.
            GetFile(URLUserGuide, pathMyDocWL, fileUserGuide, launch)
        End If
    End Sub


    Private Sub mnuUserGuide_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuUserGuide.Click
        ' An existing copy in the user's documents folder is opened with the shell's default
        ' program; otherwise the user may choose to download it.
        If File.Exists(pathMyDocWL & fileUserGuide) Then
            System.Diagnostics.Process.Start(pathMyDocWL & fileUserGuide)
        Else
            If MessageBox.Show(fileUserGuide & " not found.  Press OK to try downloading it from the ZENLANIA's website.", "Download " & fileUserGuide & "?", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.OK Then
                DownloadUserGuide(True)
            End If
        End If
    End Sub

    Private Sub tsmHelpTIPSY_Click(sender As System.Object, e As System.EventArgs) Handles tsmHelpTIPSY.Click
        Dim tipsyHelpFile As String = pathTIPSY & "TIPSY43.chm"
        ' The help file is looked for in its program folder; if it is missing, an error message is
        ' logged instead.
        If File.Exists(tipsyHelpFile) Then
            System.Diagnostics.Process.Start(tipsyHelpFile)
        Else
            AddMsg("TIPSY help not found: " & tipsyHelpFile, eMsgTyp.err, True)
        End If
    End Sub

    Private Sub tsmHelpVDYP_Click(sender As System.Object, e As System.EventArgs) Handles tsmHelpVDYP.Click
        Dim vdypHelpFile As String = pathVDYP & "volume1_vdyp_overview_revised_april2010.pdf"
        ' The guide is opened with the shell's default viewer when the file exists.
        If File.Exists(vdypHelpFile) Then
            System.Diagnostics.Process.Start(vdypHelpFile)
        Else
            AddMsg("VDYP help not found: " & vdypHelpFile, eMsgTyp.err, True)
        End If
    End Sub


    Private Sub chkConifer_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkConifer.CheckedChanged
        CalcSettingsChanged()
    End Sub

    Friend Sub CalcSettingsChanged()
        ' Both controls are coloured to show that the current results no longer match the settings
        ' until the next calculation.
        cmdCalculate.BackColor = Color.LightCoral
        txtVolToCut.BackColor = Color.LightCoral
        cProject.LRSY = calcLRSY()
        lblLRSY.Text = "LRSY: " & cProject.LRSY.ToString("#,0") & " (m³/yr)"
        ' The average is stored multiplied by 100 and divided again for display; for example, 2.35
        ' is stored as 235 and shown as "2.35".
        cProject.AvgMAIx100 = (calcAvgMAI() * 100)
        lblAvgMAI.Text = "Existing Forest cMAI: " & (cProject.AvgMAIx100 / 100).ToString("0.00") & " (m³/ha/yr)"
    End Sub

    Private Sub chkDisPC_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkDisPC.CheckedChanged
        CalcSettingsChanged()
        ' The harvest order view is redrawn with no resultant selected.
        ShowHarvestOrder(Nothing)
    End Sub

    Private Sub chkCalcRate_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkCalcRate.CheckedChanged
        ' Only the checking of this box updates the figures; unchecking it changes nothing here.
        If chkCalcRate.Checked Then
            CalcSettingsChanged()
        End If
    End Sub

End Class
