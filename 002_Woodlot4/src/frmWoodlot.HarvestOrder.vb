' Drives the main form's menus and the calculation screen: the recent-file menu, the constraint
' and priority check lists, and the harvest-order list. Constraints live in cConstraints and are
' shown in lstConstraints in array order. They are edited through a frmConstraints dialog filled
' by LoadConstraint and read back by SaveConstraint, and ShowConstraints then rebuilds the list.
' Check boxes in both lists change only while AllowCheck or AllowCheckPri is True; the MouseClick
' handlers set these flags for a click in the check-box column. OrderID holds the manually ordered
' resultant IDs; the order buttons edit it and then call UpdateOrder and ShowHarvestOrder, which
' recompute priorities, sort and redraw the owner-drawn list.
Option Compare Text
Imports VB = Microsoft.VisualBasic
Imports System.IO
Imports System.Math
Imports System.Drawing.Drawing2D

Partial Public Class frmWoodlot
    Inherits System.Windows.Forms.Form

    Private Sub tsmExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmExit.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Rebuilds the menu each time it opens from the stored values named "1" to "9". Blank entries
    ''' and files that no longer exist are skipped, and iCnt numbers only the shown items, so labels
    ''' stay consecutive: if entry 2 is missing, entry 3 is shown as "2 path". Each item's text is
    ''' "n path", which RecentFile parses back.
    ''' </summary>
    Private Sub mnuRecent_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmRecent.DropDownOpening
        Dim i As Integer
        Dim iCnt As Integer = 0
        Dim sFile As String

        tsmRecent.DropDownItems.Clear()
        For i = 1 To 9
            sFile = rgkRecentFiles.GetValue(i.ToString, "").ToString
            ' Blank entries fall through this empty branch so File.Exists is never asked about an
            ' empty name.
            If sFile = "" Then
            ElseIf File.Exists(sFile) Then
                iCnt += 1
                tsmRecent.DropDownItems.Add(iCnt.ToString & " " & sFile, Nothing, AddressOf RecentFile)
            End If
        Next i
        EnableButtons()
    End Sub
    ''' <summary>
    ''' Works only if CloseProject returns True. The sender's text is "n path"; because at most nine
    ''' items are listed, n is always one digit, so Substring(2) drops the digit and space and
    ''' leaves the path.
    ''' </summary>
    Private Sub RecentFile(ByVal sender As Object, ByVal e As System.EventArgs)
        If CloseProject() Then
            If sender.ToString.EndsWith(WLTextention, StringComparison.CurrentCultureIgnoreCase) Then
                Dim sFile As String = sender.ToString.Substring(2).Trim
                LoadWLTfile(sFile)
            End If
        End If
    End Sub
    ''' <summary>
    ''' globalSortMode is set to -1 first, and SortResultants runs directly only if it is still -1
    ''' after the selection is set. Setting SelectedIndex to the value it already has raises no
    ''' change event, so the direct call is the fallback.
    ''' </summary>
    Friend Sub DefaultSort()
        globalSortMode = -1
        cmbSortOrder.SelectedIndex = 1
        If globalSortMode = -1 Then SortResultants(1, True)
    End Sub
    ''' <summary>
    ''' Title precedence is the saved file name, then the imported file name, then "unnamed".
    ''' </summary>
    Friend Sub SetMainTitle()
        If cProject.SavedFilename = "" Then
            If cProject.ImportFilename = "" Then
                Me.Text = "unnamed - " & AppTitle
            Else
                Me.Text = cProject.ImportFilename & " - " & AppTitle
            End If
        Else
            Me.Text = cProject.SavedFilename & " - " & AppTitle
        End If
    End Sub
    ''' <summary>
    ''' A curResID of -1 means no resultant is selected, so the per-resultant check boxes and
    ''' polygon tools are hidden or disabled.
    ''' </summary>
    Private Sub EnableButtons()
        lblCoordinates.Visible = (curScreen = eScreen.Map)
        lblResultant.Visible = (curScreen = eScreen.Map)
        chkSmallMap.Visible = (curResID <> -1)
        chkVRI.Visible = (curResID <> -1)
        chkComments.Visible = (curResID <> -1)
        chkYieldGraph.Visible = (curResID <> -1)
        tooPolygon.Visible = (curScreen = eScreen.Resultant)
        tooMap.Visible = (curScreen = eScreen.Map)
        ' The panel is kept tall enough for the lowest toolbar shown, which hidden ones may push down.
        ToolStripContainer1.TopToolStripPanel.MinimumSize = New Size(0, (From t In New ToolStrip() {mnuMenu, tooMain, tooPolygon, tooMap} Where t.Visible Select t.Bottom).Max)

        tsbRenamePolygon.Enabled = (curResID <> -1)
        tsbPolygonSplit.Enabled = (curResID <> -1)

        ' Copy Map keeps its label but is disabled, as is the fallback label for screens not
        ' listed here.
        Select Case curScreen
            Case eScreen.Project
                tsmCopyTable.Text = "Copy Species List"
                tsmCopyTable.Enabled = True
            Case eScreen.Resultant
                tsmCopyTable.Text = "Copy Summary"
                tsmCopyTable.Enabled = True
            Case eScreen.Calculation
                tsmCopyTable.Text = "Copy Harvest Schedule"
                tsmCopyTable.Enabled = True
            Case eScreen.Tabular
                tsmCopyTable.Text = "Copy Table"
                tsmCopyTable.Enabled = True
            Case eScreen.Map
                tsmCopyTable.Text = "Copy Map"
                tsmCopyTable.Enabled = False
            Case Else
                tsmCopyTable.Text = "Copy Table"
                tsmCopyTable.Enabled = False
        End Select
        ' The graph and report commands need harvest results; they are enabled only when
        ' dHarvVolume's second dimension has at least two columns (upper bound above 0).
        cmdPlotsyW.Enabled = (dHarvVolume.GetUpperBound(1) > 0)
        tsmGraphTimeVolume.Enabled = (dHarvVolume.GetUpperBound(1) > 0)
        tsmGraphAgeDistribution.Enabled = (dHarvVolume.GetUpperBound(1) > 0)
        tsmGraphLRSY.Enabled = (dHarvVolume.GetUpperBound(1) > 0)
        tsmGraphVolHa.Enabled = (dHarvVolume.GetUpperBound(1) > 0)
        tsmGraphArea.Enabled = (dHarvVolume.GetUpperBound(1) > 0)
        tsmGraphAge.Enabled = (dHarvVolume.GetUpperBound(1) > 0)
        tsmGraphNaturalManaged.Enabled = (dHarvVolume.GetUpperBound(1) > 0)
        tsmReportWoodlot.Enabled = (dHarvVolume.GetUpperBound(1) > 0)
    End Sub
    ''' <summary>
    ''' Opens the message window owned by this form, so it stays above the main window.
    ''' </summary>
    Private Sub lblStatus_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblStatus.Click
        frmMsg.Owner = Me
        frmMsg.Show()
        frmMsg.Activate()
    End Sub

    'Menu  Screen  Calc
    Private Sub tsbYields_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbYields.Click
        Dim iSpecNum As Integer
        Dim iSp As Integer

        ' The current screen is saved before yields are recalculated. Null species are removed
        ' from every cGlobalForest entry, then yields are prepared, run through VDYP and TIPSY in
        ' that order, and checked.
        SaveScreen()
        If cProject.DefaultBEC Is Nothing Then
            For iSpecNum = 0 To cGlobalForest.GetUpperBound(0)
            Next iSpecNum
        End If
        For iSp = 0 To cGlobalForest.GetUpperBound(0)
            RemoveNullSpecies(cGlobalForest(iSp))
        Next
        PrepYields()
        CalculateVDYP()
        CalculateTIPSY()
        CheckAllYields()
    End Sub

    ''' <summary>
    ''' Writes the report as Report.rtf in pathSave, then opens it with whatever program the shell
    ''' associates with .rtf, using pathSave as the working folder.
    ''' </summary>
    Private Sub tsmReportWoodlot_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmReportWoodlot.Click
        Me.Cursor = Cursors.WaitCursor

        'Reports
        createReport("RTF", pathSave & "Report.rtf")

        Dim start As New ProcessStartInfo(pathSave & "Report.rtf")
        start.WorkingDirectory = pathSave
        Process.Start(start)

        Me.Cursor = Cursors.Default

    End Sub
    ''' <summary>
    ''' Runs CheckYields on every stand, accumulating to-do and done counts in iToDo and iDone, then
    ''' shows the outstanding count on the Calculate Yields button.
    ''' </summary>
    Friend Sub CheckAllYields()
        Dim iDone As Integer
        Dim iToDo As Integer
        Dim iPoly As Integer
        Dim OuterMsg As Boolean = True
        Dim sTitle As String

        sTitle = "Checking Yields"
        ' A visible progress bar means a caller is already reporting progress. This call then
        ' leaves the bar alone and passes False on to AddMsg and AddMsgComplete.
        If proPercent1.Visible Then OuterMsg = False

        If OuterMsg Then
            proPercent1.Visible = True
            proPercent1.Maximum = cStand.GetUpperBound(0) + 1
            proPercent1.Minimum = 0
            proPercent1.Value = 0
        End If

        Dim msg As clsMsg = AddMsg(sTitle, eMsgTyp.PendingTask, OuterMsg)
        For iPoly = 0 To cStand.GetUpperBound(0)
            ' The bar is set before each stand is checked, so it shows the number of stands
            ' finished; it is hidden before the final value is reached.
            If OuterMsg Then proPercent1.Value = iPoly
            CheckYields(cStand(iPoly), iToDo, iDone)
        Next iPoly
        If OuterMsg Then proPercent1.Visible = False
        AddMsgComplete(msg, "", OuterMsg)

        ' The count is iToDo minus iDone as left by CheckYields; both start at zero. The toolbar is
        ' widened to the longer text, which Mono does not do by itself.
        tsbYields.Text = "Calculate Yields" & " (" & (iToDo - iDone).ToString("0") & " to do)"
        tooMain.Width = tooMain.PreferredSize.Width
    End Sub
    ''' <summary>
    ''' A new slot is appended to cConstraints only when the dialog returns OK. The dialog is
    ''' disposed either way, and the list is rebuilt from the array.
    ''' </summary>
    Private Sub cmdConstraintAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdConstraintAdd.Click
        Dim frmCon As New frmConstraints
        Dim iConID As Integer
        frmCon.PrepareForm()
        If frmCon.ShowDialog = DialogResult.OK Then
            iConID = cConstraints.GetUpperBound(0) + 1
            ReDim Preserve cConstraints(iConID)
            cConstraints(iConID) = New clsConstraint
            SaveConstraint(iConID, frmCon)
        End If
        frmCon.Dispose()
        ShowConstraints()
    End Sub
    ''' <summary>
    ''' Rejects every check change unless AllowCheck is set, so clicking a row's text cannot toggle
    ''' it. Accepted changes are passed to Changed together with the constraint's InUse flag.
    ''' </summary>
    Private Sub lstConstraints_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles lstConstraints.ItemCheck
        If (AllowCheck) Then
            Changed(cConstraints(e.Index).InUse, (e.NewValue = CheckState.Checked))
        Else
            e.NewValue = e.CurrentValue
        End If
    End Sub
    ''' <summary>
    ''' A click with X under 15 pixels counts as a click on the check box. The row is found by
    ''' testing Y against each item rectangle, and its state is toggled with AllowCheck briefly True
    ''' so ItemCheck accepts it. The calculation settings are then marked changed.
    ''' </summary>
    Private Sub lstConstraints_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstConstraints.MouseClick
        Dim iItem As Integer
        'must have clicked on the checkbox
        If e.X < 15 Then
            For iItem = 0 To lstConstraints.Items.Count - 1
                If e.Y >= lstConstraints.GetItemRectangle(iItem).Top Then
                    If e.Y <= lstConstraints.GetItemRectangle(iItem).Bottom Then
                        AllowCheck = True
                        If lstConstraints.GetItemChecked(iItem) Then
                            lstConstraints.SetItemCheckState(iItem, CheckState.Unchecked)
                        Else
                            lstConstraints.SetItemCheckState(iItem, CheckState.Checked)
                        End If
                        CalcSettingsChanged()
                        AllowCheck = False
                        Exit For
                    End If
                End If
            Next iItem
        End If
    End Sub
    ''' <summary>
    ''' Also handles double-click. The list index equals the array index because ShowConstraints
    ''' adds constraints in array order.
    ''' </summary>
    Private Sub cmdConstranintsEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdConstranintsEdit.Click, lstConstraints.MouseDoubleClick
        Dim iConID As Integer

        iConID = lstConstraints.SelectedIndex
        If iConID = -1 Then
            AddMsg("Please select a constraint to edit.", eMsgTyp.info, True)
            Exit Sub
        End If

        Dim frmCon As New frmConstraints
        frmCon.PrepareForm()
        LoadConstraint(iConID, frmCon)
        If frmCon.ShowDialog = DialogResult.OK Then
            SaveConstraint(iConID, frmCon)
        End If
        frmCon.Dispose()
        ShowConstraints()
    End Sub
    ''' <summary>
    ''' Copies the dialog back into the constraint. Combo entry 0 stands for ClassifierID -1, so the
    ''' index is reduced by one; LoadConstraint adds it back.
    ''' </summary>
    Private Sub SaveConstraint(ByVal conID As Integer, ByVal f As frmConstraints)
        With cConstraints(conID)
            Changed(.ClassifierID, f.cmbClassifier.SelectedIndex - 1)
            ' Items are compared by reference. A different item counts as one change:
            ' tmpNumChanges is incremented and dLastChanged is set to now.
            If Not .Item Is CType(f.cmbItems.SelectedItem, clsClassItem) Then
                cProject.tmpNumChanges += 1
                cProject.dLastChanged = Now
                .Item = CType(f.cmbItems.SelectedItem, clsClassItem)
            End If
            .eType = f.cmbType.SelectedIndex
            Changed(.InUse, f.chkInUse.Checked)
            Changed(.percent, f.numPercent.Value)
            Changed(.Name, f.txtName.Text.Trim)
            ' value is written only for the age and height constraint types, each from its own
            ' numeric box; other types keep their old value.
            If .eType = eConstraint.AgeGT Then
                Changed(.value, f.numAge.Value)
            ElseIf .eType = eConstraint.HeightGT Then
                Changed(.value, f.numHt.Value)
            End If
        End With
    End Sub
    ''' <summary>
    ''' Mirror of SaveConstraint. It fills the dialog for editing and relabels it, and ClassifierID
    ''' -1 maps to combo entry 0.
    ''' </summary>
    Private Sub LoadConstraint(ByVal conID As Integer, ByVal f As frmConstraints)
        With cConstraints(conID)
            f.cmdOK.Text = "Update Constraint"
            f.Text = "Edit Constraint"
            f.txtName.Text = .Name.Trim
            f.cmbClassifier.SelectedIndex = .ClassifierID + 1
            f.cmbItems.SelectedItem = .Item
            f.cmbType.SelectedIndex = .eType
            f.chkInUse.Checked = .InUse
            f.numPercent.Value = .percent
            If .eType = eConstraint.AgeGT Then
                f.numAge.Value = .value
            ElseIf .eType = eConstraint.HeightGT Then
                f.numHt.Value = .value
            End If
        End With
    End Sub
    ''' <summary>
    ''' The edit and delete buttons are disabled first and re-enabled by SelectedIndexChanged once a
    ''' selection is restored.
    ''' </summary>
    Private Sub ShowConstraints()
        Dim iConID As Integer
        Dim i As Integer

        cmdConstranintsEdit.Enabled = False
        cmdConstranintsDelete.Enabled = False

        iConID = lstConstraints.SelectedIndex
        lstConstraints.Items.Clear()
        ' AllowCheck stays True while items are added with their InUse state, so the ItemCheck
        ' guard lets those states through instead of reverting them.
        AllowCheck = True
        For i = 0 To cConstraints.GetUpperBound(0)
            lstConstraints.Items.Add(cConstraints(i), cConstraints(i).InUse)
        Next i
        AllowCheck = False
        ' The previous selection index is kept but clamped to the new count. After the last item
        ' is deleted, an empty list gives -1, which means no selection.
        If iConID > lstConstraints.Items.Count - 1 Then iConID = lstConstraints.Items.Count - 1
        lstConstraints.SelectedIndex = iConID

        CalcSettingsChanged()
    End Sub
    ''' <summary>
    ''' SetupHarvest and UpdateOrder run first, then cHarvestOrder is resized to HarvCount + 1
    ''' entries. Each entry gets a priority for year 0 of the base year, and the array is sorted
    ''' with compPriority. The list is refilled from it, and the row with the same ResID as
    ''' curHarvest is reselected, so the selection follows the item after the re-sort.
    ''' </summary>
    Friend Sub ShowHarvestOrder(ByVal curHarvest As clsHarvest)
        Dim i As Integer
        Dim comp As New compPriority

        SetupHarvest()
        UpdateOrder()
        ReDim Preserve cHarvestOrder(HarvCount)

        ' The project base year is used when set; -1 means it is unset, and the current calendar
        ' year is used.
        Dim iBaseYr As Integer = Now.Year
        If cProject.ProjectBaseYear <> -1 Then iBaseYr = cProject.ProjectBaseYear

        For i = 0 To HarvCount
            cHarvestOrder(i).CalcPriority = CalcPriority(cHarvestOrder(i), 0, iBaseYr)
        Next i

        Array.Sort(cHarvestOrder, comp)

        ' The rows are drawn by hand, so their height is set to the font's line height plus one
        ' pixel.
        lstHarvOrder.ItemHeight = CInt(lstHarvOrder.Font.GetHeight) + 1
        lstHarvOrder.Items.Clear()
        lstHarvOrder.Items.AddRange(cHarvestOrder)
        If Not curHarvest Is Nothing Then
            For i = 0 To cHarvestOrder.GetUpperBound(0)
                If cHarvestOrder(i).ResID = curHarvest.ResID Then
                    lstHarvOrder.SelectedIndex = i
                    Exit For
                End If
            Next i
        End If
        CalcSettingsChanged()
    End Sub
    ''' <summary>
    ''' Same rebuild as ShowConstraints for the priority list, using the AllowCheckPri flag and the
    ''' same clamping of the selection.
    ''' </summary>
    Private Sub ShowPriorities()
        Dim ipri As Integer
        Dim i As Integer

        ipri = lstPriority.SelectedIndex
        lstPriority.Items.Clear()
        AllowCheckPri = True
        For i = 0 To cPriority.GetUpperBound(0)
            lstPriority.Items.Add(cPriority(i), cPriority(i).InUse)
        Next i
        AllowCheckPri = False
        If ipri > lstPriority.Items.Count - 1 Then ipri = lstPriority.Items.Count - 1
        lstPriority.SelectedIndex = ipri
    End Sub
    Private Sub lstConstraints_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstConstraints.SelectedIndexChanged
        cmdConstranintsEdit.Enabled = (lstConstraints.SelectedIndex <> -1)
        cmdConstranintsDelete.Enabled = (lstConstraints.SelectedIndex <> -1)
    End Sub
    ''' <summary>
    ''' Removes the selected constraint by shifting later entries down one place and shrinking the
    ''' array. Example: with three entries, deleting index 0 moves entries 1 and 2 to 0 and 1,
    ''' leaving an upper bound of 1. Deleting the only entry leaves an empty array.
    ''' </summary>
    Private Sub cmdConstranintsDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdConstranintsDelete.Click
        Dim conID As Integer
        Dim i As Integer

        conID = lstConstraints.SelectedIndex
        If conID = -1 Then
            AddMsg("Please select a constraint to delete.", eMsgTyp.info, True)
            Exit Sub
        End If

        For i = conID + 1 To cConstraints.GetUpperBound(0)
            cConstraints(i - 1) = cConstraints(i)
        Next i
        ReDim Preserve cConstraints(cConstraints.GetUpperBound(0) - 1)
        ShowConstraints()
    End Sub
    ''' <summary>
    ''' Rebuilds the classifier combo. The FMLB and mapsheet groups come first when they exist,
    ''' followed by classifiers from index 1 up; index 0 is never listed, and Nothing or deleted
    ''' entries are skipped. Each listed classifier is also passed to addGroupClassifier with the
    ''' map theme control.
    ''' </summary>
    Friend Sub UpdateClassifierCombo()
        Dim iSel As Integer

        iSel = cmbClassifier.SelectedIndex
        cmbClassifier.Items.Clear()

        If Not grpFMLB Is Nothing Then cmbClassifier.Items.Add(grpFMLB)
        If Not grpMapsheet Is Nothing Then cmbClassifier.Items.Add(grpMapsheet)
        For lCurCls As Integer = 1 To cClassifiers.GetUpperBound(0)
            If Not cClassifiers(lCurCls) Is Nothing Then
                If Not cClassifiers(lCurCls).Deleted Then
                    cmbClassifier.Items.Add(cClassifiers(lCurCls))
                    addGroupClassifier(lCurCls, tslMapTheme)
                End If
            End If
        Next lCurCls
        ' With no previous selection, entry 1 is chosen. The index is then clamped to the last
        ' item.
        If iSel = -1 Then iSel = 1
        If iSel > cmbClassifier.Items.Count - 1 Then iSel = cmbClassifier.Items.Count - 1
        cmbClassifier.SelectedIndex = iSel
    End Sub
    ''' <summary>
    ''' Returns the screens to a blank project: it clears the lists and redraws the empty yield
    ''' graph. Default classifiers and column and row filters are rebuilt, and the first filter of
    ''' each is selected. curScreen is set to isNothing before UpdateScreen runs.
    ''' </summary>
    Friend Sub ResetScreenControls()
        'Calculation
        lsvCalc.Clear()

        'Constraints
        lstConstraints.Items.Clear()

        'Priority
        lstPriority.Items.Clear()

        'Harvest Initiation
        lstHarvOrder.Items.Clear()

        'ResultantProjectSummary
        tvwResultants.Nodes.Clear()

        'Yield Curve
        CreateWoodlotGraph(picCalc, lblYieldXAxisMin, lblYieldXAxisMax, lblYieldYAxisMax)

        CreateDefaultClassifiers()

        SetupLists()

        BuildDefaultColumnFilters()
        curColFilter = cColFilter(0)
        ShowColFilters()

        BuildDefaultRowFilters()
        curRowFilter = cRowFilter(0)
        ShowRowFilters()

        ' The sort options are indexed: 0 none, 1 mapsheet/polygon, 2 age, 3 area. DefaultSort
        ' relies on 1.
        cmbSortOrder.Items.Clear()
        cmbSortOrder.Items.Add("none")
        cmbSortOrder.Items.Add("Mapsheet / Polygon")
        cmbSortOrder.Items.Add("Age")
        cmbSortOrder.Items.Add("Area")
        cmbSortOrder.SelectedIndex = 1

        cmbBEC.SelectedIndex = -1
        cmbSilvi.SelectedIndex = -1
        cmbPCmeth.SelectedIndex = 0
        cmbReForest.Items.Clear()


        ' Five default priorities. Partial cut (with 1000) and closest-to-harvest are in use; age,
        ' site index and MAI start unchecked.
        ReDim cPriority(4)
        cPriority(0) = New clsPriority(ePriority.PartialCut, True, 1000, 1)
        cPriority(1) = New clsPriority(ePriority.ClosestToHarvest, True, 0, 1)
        cPriority(2) = New clsPriority(ePriority.Age, False, 0, 1)
        cPriority(3) = New clsPriority(ePriority.SiteIndex, False, 0, 1)
        cPriority(4) = New clsPriority(ePriority.MAI, False, 0, 1)

        ListUtil()

        curScreen = eScreen.isNothing
        tabsWoodlot.SelectedIndex = 0

        AddNodesToTreeview(-1)
        UpdateScreen(False)
    End Sub
    ''' <summary>
    ''' Imports a .lot file. CloseProject is called only after OK, because AndAlso skips it when the
    ''' dialog is cancelled.
    ''' </summary>
    Private Sub tsmImportLOT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmImportLOT.Click
        Dim sFile As String
        Dim iPos As Integer
        Dim sLOTPath As String

        Dim ofd_LOT As New OpenFileDialog
        ofd_LOT.Filter = "Woodlot 3.2 (*.lot)|*.lot"
        ofd_LOT.Multiselect = False
        ofd_LOT.InitialDirectory = pathSave
        If ofd_LOT.ShowDialog = DialogResult.OK AndAlso CloseProject() Then

            ' Splits at the last backslash or slash into file name and folder; the folder keeps
            ' its trailing separator.
            iPos = ofd_LOT.FileName.LastIndexOfAny("\/".ToCharArray)
            sFile = ofd_LOT.FileName.Substring(iPos + 1)
            sLOTPath = ofd_LOT.FileName.Substring(0, iPos + 1)
            SaveImportPath(sLOTPath)
            ' The import name and folder are recorded only when the project has none yet.
            If cProject.ImportFilename = "" Then
                cProject.ImportFilename = sFile
                cProject.Path = sLOTPath
                SetMainTitle()
            End If
            If Not File.Exists(ofd_LOT.FileName) Then
                AddMsg("File not found: " & ofd_LOT.FileName, eMsgTyp.warn, True)
                Exit Sub
            Else
                ' After the file is loaded, yields are prepared and checked, and the screen is
                ' refreshed. Only then are the default sort and the tree built.
                LoadLOT(ofd_LOT.FileName)
                PrepYields()
                CheckAllYields()
                UpdateScreen(False)
                DefaultSort()
                AddNodesToTreeview(-1)
            End If
        End If
        ofd_LOT.Dispose()
    End Sub

    ''' <summary>
    ''' The first two entries of the BEC code list are not accepted as a project default, and
    ''' neither is no selection; each of these turns the label light coral.
    ''' </summary>
    Private Sub cmbDefaultBEC_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDefaultBEC.SelectedIndexChanged
        cProject.DefaultBEC = CType(cmbDefaultBEC.SelectedItem, clsItem)
        If cProject.DefaultBEC Is Nothing OrElse cProject.DefaultBEC Is cCode(ColCodeIdx(eCodes.BEC)).cItem(0) OrElse cProject.DefaultBEC Is cCode(ColCodeIdx(eCodes.BEC)).cItem(1) Then
            lblDefaultBEC.BackColor = Color.LightCoral
        Else
            lblDefaultBEC.BackColor = Color.Empty
        End If
        cmbDefaultBEC.SelectedItem = cProject.DefaultBEC
        ' The default's display name is wrapped in brackets and written into entry 1 of the BEC
        ' combo, so stands can pick "[default]" there.
        DefaultBEC.desc = "[" & cmbDefaultBEC.Text & "]"
        cmbBEC.Items(1) = DefaultBEC
    End Sub

    Private Sub tsmGraphAgeDistribution_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmGraphAgeDistribution.Click
        ' An upper bound of -1 in the second dimension means no age-class columns have been
        ' computed.
        If AgeDist.GetUpperBound(1) = -1 Then
            MessageBox.Show("The AgeClass distribution hasn't been calculated yet.  Please (re)calculate the AAC and then try this graph again.")
        Else
            PlotAgeDist()
        End If
    End Sub

    ''' <summary>
    ''' Same guard as the constraint list. An accepted change also re-sorts the harvest order at
    ''' once, with no item reselected.
    ''' </summary>
    Private Sub lstPriority_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles lstPriority.ItemCheck
        If (AllowCheckPri) Then
            Changed(cPriority(e.Index).InUse, (e.NewValue = CheckState.Checked))
            ShowHarvestOrder(Nothing)
        Else
            e.NewValue = e.CurrentValue
        End If
    End Sub
    ''' <summary>
    ''' Same check-box hit test as lstConstraints_MouseClick. No settings-changed call is made here;
    ''' the re-sort runs through the ItemCheck handler.
    ''' </summary>
    Private Sub lstPriority_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstPriority.MouseClick
        Dim iItem As Integer

        'must have clicked on the checkbox
        If e.X < 15 Then
            For iItem = 0 To lstPriority.Items.Count - 1
                If e.Y >= lstPriority.GetItemRectangle(iItem).Top Then
                    If e.Y <= lstPriority.GetItemRectangle(iItem).Bottom Then
                        AllowCheckPri = True
                        If lstPriority.GetItemChecked(iItem) Then
                            lstPriority.SetItemCheckState(iItem, CheckState.Unchecked)
                        Else
                            lstPriority.SetItemCheckState(iItem, CheckState.Checked)
                        End If
                        AllowCheckPri = False
                        Exit For
                    End If
                End If
            Next iItem
        End If
    End Sub
    ''' <summary>
    ''' Draws the column titles left to right. The first rectangle starts at X 0 with width 2, so
    ''' the first title begins at X 2. Each later title starts where the previous one ended and is
    ''' HarvWd(i) times XF wide; for example, widths 10 and 40 with XF 2 give columns at X 2 (20
    ''' wide) and X 22 (80 wide).
    ''' </summary>
    Private Sub picHarvTitle_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles picHarvTitle.Paint
        Dim brFore As Brush = Brushes.Black
        Dim fFont As Font = lstHarvOrder.Font
        Dim rctTitle As New RectangleF(0, 0, 2, picHarvTitle.Height)
        Dim i As Integer

        ' The white background matches a tab page drawn with visual styles; otherwise the tab's
        ' own back colour is used.
        If Application.RenderWithVisualStyles And Me.tabCalc.UseVisualStyleBackColor Then
            e.Graphics.Clear(Color.White)
        Else
            e.Graphics.Clear(Me.tabCalc.BackColor)
        End If

        For i = 0 To HarvWd.GetUpperBound(0)
            rctTitle.X += rctTitle.Width
            rctTitle.Width = HarvWd(i) * XF
            e.Graphics.DrawString(HarvTitle(i), fFont, brFore, rctTitle, HarvAlign(i))

        Next i
    End Sub

    ''' <summary>
    ''' Draws one harvest row in five columns: marker, name, years from the earliest harvest year to
    ''' the base year, age, and area. sTxt is sized from HarvWd, and indexes 0 to 4 are filled, so
    ''' HarvWd needs at least five entries.
    ''' </summary>
    Private Sub lstHarvOrder_DrawItem(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles lstHarvOrder.DrawItem
        Dim brFore As Brush
        Dim fFont As Font = e.Font
        Dim rctChild As RectangleF
        Dim i As Integer
        Dim sDots As String = "..."
        Dim sDotWd As Double = e.Graphics.MeasureString(sDots, fFont).Width
        Dim sTxt() As String
        Dim sz As SizeF
        Dim sWidth As Double = HarvWd(1) * XF

        If e.Index = -1 Then Exit Sub
        Dim curharv As clsHarvest = CType(lstHarvOrder.Items.Item(e.Index), clsHarvest)

        If (e.State And DrawItemState.Selected) = DrawItemState.Selected Then
            brFore = Brushes.White
        Else
            brFore = Brushes.Black
        End If

        e.DrawBackground()
        ReDim sTxt(HarvWd.GetUpperBound(0))

        ' A manual order greater than 0 shows as "#n" in the marker column; the method checks
        ' below may replace it.
        If cResultant(curharv.ResID).tmpOrder > 0 Then
            sTxt(0) = "#" & cResultant(curharv.ResID).tmpOrder.ToString
        End If
        sTxt(1) = GetResultantName(curharv.ResID)
        sz = e.Graphics.MeasureString(sTxt(1), fFont)
        ' Names too wide for column 1 lose characters from the front until they fit alongside the
        ' "..." prefix, so the end of the name stays visible.
        If sz.Width > sWidth Then
            Do While sz.Width > sWidth - sDotWd
                sTxt(1) = sTxt(1).Substring(1)
                sz = e.Graphics.MeasureString(sTxt(1), fFont)
            Loop
            sTxt(1) = sDots & sTxt(1)
        End If
        Dim iBaseYr As Integer = Now.Year
        If cProject.ProjectBaseYear <> -1 Then iBaseYr = cProject.ProjectBaseYear
        If curharv.Method = eMethod.StandConversion Then
            sTxt(2) = "n/a"
            sTxt(0) = "sc"
        ElseIf curharv.Method = eMethod.Plant Then
            sTxt(2) = "n/a"
            sTxt(0) = "p"
        ElseIf curharv.Method = eMethod.DoNotHarvest Then
            sTxt(2) = "n/a"
            sTxt(0) = "x"
        Else
            sTxt(2) = (iBaseYr - curharv.MinHarvestYear).ToString("0")
        End If
        ' A stand with no establishment year shows no age, and its marker becomes sc, p or x. For
        ' an ordinary harvest method that means x, which replaces any "#n".
        If curharv.Established0 = 0 Then
            sTxt(3) = "n/a"
            If curharv.Method = eMethod.StandConversion Then
                sTxt(0) = "sc"
            ElseIf curharv.Method = eMethod.Plant Then
                sTxt(0) = "p"
            Else
                sTxt(0) = "x"
            End If
        Else
            sTxt(3) = (iBaseYr - curharv.Established0).ToString("0")
        End If
        ' Area is stored in square metres and shown in hectares, e.g. 25000 becomes "2.5".
        sTxt(4) = (curharv.UnHarvestedArea / 10000#).ToString("#,0.0")
        rctChild = e.Bounds
        ' Unlike the title strip, rows start at the item's own left edge, because the starting
        ' width is 0.
        rctChild.Width = 0
        For i = 0 To HarvWd.GetUpperBound(0)
            rctChild.X += rctChild.Width
            rctChild.Width = HarvWd(i) * XF
            If sTxt(i) <> "" Then
                e.Graphics.DrawString(sTxt(i), fFont, brFore, rctChild, HarvAlign(i))
            End If
        Next i
        e.DrawFocusRectangle()
    End Sub

    Private Sub lstHarvOrder_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstHarvOrder.SelectedIndexChanged

        Dim curharv As clsHarvest = Nothing

        ' First and Next need only a selection. None, Up and Down also need the resultant to have
        ' a manual order. With no selection, the handler exits before those three are set, so they
        ' keep their last state.
        cmdOrderFirst.Enabled = (lstHarvOrder.SelectedIndex <> -1)
        cmdOrderNext.Enabled = (lstHarvOrder.SelectedIndex <> -1)

        If lstHarvOrder.SelectedIndex = -1 Then Exit Sub
        curharv = CType(lstHarvOrder.SelectedItem, clsHarvest)
        cmdOrderNone.Enabled = (cResultant(curharv.ResID).tmpOrder > 0)
        cmdOrderUp.Enabled = (cResultant(curharv.ResID).tmpOrder > 0)
        cmdOrderDown.Enabled = (cResultant(curharv.ResID).tmpOrder > 0)

        ' lsvCalc rows are taken to line up with cReportPoly. Every row whose resultant shares the
        ' same stand object (by reference) is selected, so several rows can be highlighted.
        If Me.optReportPoly.Checked Then
            'select the corresponding polygon in report table
            For iROW As Integer = 0 To cReportPoly.GetUpperBound(0)
                lsvCalc.Items(iROW).Selected = (cResultant(cReportPoly(iROW).ResID).cStand Is cResultant(curharv.ResID).cStand)
            Next iROW


        End If

    End Sub

    ''' <summary>
    ''' Moves the selected resultant to the front of OrderID, appending a slot if it is not there
    ''' yet. Example: {7,3,9} with 9 selected becomes {9,7,3}; selecting 5 instead appends a slot
    ''' and gives {5,7,3,9}.
    ''' </summary>
    Private Sub cmdOrderFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOrderFirst.Click
        Dim i As Integer
        Dim iResID As Integer
        Dim curharv As clsHarvest
        Dim iNewOrd As Integer

        If lstHarvOrder.SelectedItem Is Nothing Then Exit Sub
        curharv = CType(lstHarvOrder.SelectedItem, clsHarvest)
        iResID = curharv.ResID

        'find the same resultant in the ordered list
        iNewOrd = -1
        For i = 0 To OrderID.GetUpperBound(0)
            If OrderID(i) = iResID Then
                iNewOrd = i
                Exit For
            End If
        Next i
        If iNewOrd = -1 Then
            iNewOrd = OrderID.GetUpperBound(0) + 1
            ReDim Preserve OrderID(iNewOrd)
        End If

        'shift all the down one space
        For i = iNewOrd To 1 Step -1
            OrderID(i) = OrderID(i - 1)
        Next i
        OrderID(0) = iResID

        ' The order is re-applied and the list re-sorted with the same harvest reselected.
        UpdateOrder()
        ShowHarvestOrder(curharv)
    End Sub

    ''' <summary>
    ''' Swaps the selected resultant with the one before it in OrderID, e.g. {9,7,3} with 3 selected
    ''' becomes {9,3,7}. Nothing happens if it is absent or already first.
    ''' </summary>
    Private Sub cmdOrderUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOrderUp.Click
        Dim i As Integer
        Dim iResID As Integer
        Dim curharv As clsHarvest
        Dim iNewOrd As Integer

        If lstHarvOrder.SelectedItem Is Nothing Then Exit Sub
        curharv = CType(lstHarvOrder.SelectedItem, clsHarvest)
        iResID = curharv.ResID

        'find the same resultant in the ordered list
        iNewOrd = -1
        For i = 0 To OrderID.GetUpperBound(0)
            If OrderID(i) = iResID Then
                iNewOrd = i
                Exit For
            End If
        Next i
        If iNewOrd <= 0 Then Exit Sub

        i = OrderID(iNewOrd - 1)
        OrderID(iNewOrd - 1) = OrderID(iNewOrd)
        OrderID(iNewOrd) = i

        UpdateOrder()
        ShowHarvestOrder(curharv)
    End Sub
    ''' <summary>
    ''' Takes the selected resultant out of OrderID: later entries move up one place and the array
    ''' shrinks by one, e.g. {9,3,7} minus 9 becomes {3,7}. Nothing happens if it is not in the
    ''' order.
    ''' </summary>
    Private Sub cmdOrderNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOrderNone.Click
        Dim i As Integer
        Dim iResID As Integer
        Dim curharv As clsHarvest
        Dim iNewOrd As Integer

        If lstHarvOrder.SelectedItem Is Nothing Then Exit Sub
        curharv = CType(lstHarvOrder.SelectedItem, clsHarvest)
        iResID = curharv.ResID

        'find the same resultant in the ordered list
        iNewOrd = -1
        For i = 0 To OrderID.GetUpperBound(0)
            If OrderID(i) = iResID Then
                iNewOrd = i
                Exit For
            End If
        Next i
        If iNewOrd = -1 Then Exit Sub

        'shift all the down one space
        For i = iNewOrd + 1 To OrderID.GetUpperBound(0)
            OrderID(i - 1) = OrderID(i)
        Next i
        ReDim Preserve OrderID(OrderID.GetUpperBound(0) - 1)

        ' The order is re-applied and the list re-sorted, keeping the same harvest selected.
        UpdateOrder()
        ShowHarvestOrder(curharv)
    End Sub
End Class
