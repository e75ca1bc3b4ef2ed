' Runs the stand and project screens of the main form: opening the yield editor and graphs,
' deleting polygons, moving project settings between the controls and cProject, launching external
' TIPSY and VDYP yield runs, and fitting the small map. A TIPSY run goes through CalculateTIPSY,
' which writes the batch files and starts btipsy. The timTIPSY timer then polls the temp folder,
' and ImportNextTIPSY reads each output file, moving yields from waiting to importing, imported
' and Complete. CalculateVDYP builds one run per matching utilization, and StartNextVDYP starts
' the first run that has no process yet. ShowMap must run before drawing, because it creates the
' bitmap that ZoomAllSmall scales against.
Option Compare Text
Partial Public Class frmWoodlot
    Inherits System.Windows.Forms.Form

#Region "FORM EVENTS - Resultant Analysis form"
    ''' <summary>
    ''' Acts only when a stand is selected (curStandID -1 means none) and its first reforestation
    ''' entry has a forest. The forest that is passed for editing comes from the panel's Tag.
    ''' </summary>
    Private Sub pnlYieldF_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlForestF.Click
        If curStandID <> -1 Then
            If cStand(curStandID).cReForest(0).cForest IsNot Nothing Then
                EditYield("Future Forest", pnlForestF.Tag, txtSiteIndexF.Text, cmbBEC.SelectedItem)
            End If
        End If
    End Sub

    Private Sub cmdPlotsyE_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPlotsyE.Click
        If curStandID <> -1 Then
            ' The graph title is the stand's resultant-output column text with a suffix, and the
            ' data to plot comes from the graph panel's Tag.
            PlotYieldTable(GetColumnS(curStandID, eColumn.SECTIONresultantoutput, False, False) & " (Existing Forest)", pnlGraphE.Tag)
        End If
    End Sub

    Private Sub cmdPlotsyF_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPlotsyF.Click
        If curStandID <> -1 Then
            If cStand(curStandID).cReForest(0).cForest IsNot Nothing Then
                PlotYieldTable(GetColumnS(curStandID, eColumn.SECTIONresultantoutput, False, False) & " (Future Forest)", pnlGraphF.Tag)
            End If
        End If
    End Sub

    Private Sub ShowYieldTable(ByVal Name As String, ByVal cYield As clsYield)
        ' Shows nothing for a Nothing yield. The viewer is modal and is disposed once it closes.
        If cYield IsNot Nothing Then
            Dim frm As New frmYieldView
            frm.LoadData(Name, cYield)
            frm.ShowDialog()
            frm.Dispose()
        End If
    End Sub

    Private Sub EditYield(ByVal ExistFutureDesc As String, ByVal curForest As clsForest, ByVal SI As String, ByVal BEC As clsItem)
        If curForest IsNot Nothing Then
            ' The coast/interior setting must exist before a yield is edited. When it does not,
            ' CoastIntSet gets the chance to set it, and editing stops if it returns False.
            If Not CoastIntSet(" editing a yield") Then Return 'needs to set before making yields
            Dim R As clsResultant = pnlMapSmall.Tag
            Dim SIx10 As Integer = 0
            ' The text site index is in metres and is stored times ten, so "18.5" gives 185.
            ' Non-numeric text falls back to the stand of the current resultant.
            If gIsNumeric(SI) Then SIx10 = CDbl(SI) * 10 Else SIx10 = cResultant(curResID).cStand.SiteIndexX10
            Dim frm As New frmYield
            Dim BaseYear As Integer = Now.Year
            ' The project base year is used when set (-1 means unset); otherwise the current year
            ' is used. Age is base year minus establishment year, so a 30-year gap gives 30. An
            ' establishment year of 0 leaves the age at 0.
            If cProject.ProjectBaseYear <> -1 Then BaseYear = cProject.ProjectBaseYear
            Dim iStandAge As Integer = 0
            If R.cStand.YearEstablished <> 0 Then iStandAge = BaseYear - R.cStand.YearEstablished
            frm.LoadData(curResID, ExistFutureDesc, curForest, SIx10, BEC, iStandAge)
            ' Only a Yes result saves into curForest; No and any other result drop the edits. The
            ' refresh steps below run in every case.
            Select Case frm.ShowDialog
                Case Windows.Forms.DialogResult.Yes
                    frm.SaveData(curForest)
                Case Windows.Forms.DialogResult.No
                    'ignore changes
            End Select
            frm.Dispose()
            ' Yields are re-prepared and rechecked first so that the included state, the screen
            ' and the tree node reflect the edited forest.
            PrepYields()
            CheckAllYields()
            UpdateIncluded(curForest)
            UpdateScreen(True)
            UpdateNode(curResID)
        End If
    End Sub

    Private Sub tsmDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmDelete.Click
        Dim NumSelected As Integer = 0
        ' The first pass only counts, so the prompt can show the number before anything changes.
        ' Resultants already marked deleted are skipped in both passes.
        For Resultant As Integer = 0 To IsSelected.GetUpperBound(0)
            If IsSelected(Resultant) And cResultant(Resultant).Deleted = eDelete.none Then NumSelected += 1
        Next Resultant
        If NumSelected = 0 Then
            MessageBox.Show("No polygons were selected to delete.", "No Polygons to Delete", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return
        End If
        ' The default button is Cancel (Button2), and any answer other than OK aborts with nothing
        ' changed.
        If MessageBox.Show("Delete the " & NumSelected.ToString("0") & " selected polygons?", "Delete Polygons", MessageBoxButtons.OKCancel, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.OK Then Return
        For Resultant As Integer = 0 To IsSelected.GetUpperBound(0)
            If IsSelected(Resultant) And cResultant(Resultant).Deleted = eDelete.none Then
                ' The resultant is marked recycle rather than removed from the array, so indexes
                ' into cResultant and IsSelected stay aligned. Its tree node is removed and its
                ' selection is cleared.
                cResultant(Resultant).Deleted = eDelete.recycle
                tvwResultants.Nodes.Remove(cResultant(Resultant).node)
                IsSelected(Resultant) = False
            End If
        Next Resultant
        tvwResultants.Refresh()
        ShowSelectedNode()
        UpdateScreen(False)
        AddMsg(NumSelected.ToString & " Polygons deleted.", eMsgTyp.info, True)
    End Sub

    Private Sub chkLblPos_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbLblPos.CheckedChanged
        ReDrawMap(-1)
    End Sub

    Private Sub cmbFCLabel_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tslMapLabel.SelectedIndexChanged
        ' The label-position button is enabled only when a label other than the first entry (index
        ' 0) is chosen.
        tsbLblPos.Enabled = tslMapLabel.SelectedIndex > 0
        ReDrawMap(-1)
    End Sub
#End Region
#Region "PROJECT DATA"
    Friend Sub HideProject()
        With cProject
            ' Each Changed call takes the stored value and the new control value; tmpNumChanges is
            ' compared around later calls to see whether anything moved.
            Changed(.Tenure, txtTenure.Text)
            Changed(.UserName, txtUser.Text)
            Changed(.CompanyName, txtCompany.Text)
            Changed(.ScenarioNumber, txtScenarioNumber.Text)
            Changed(.ForestDist, txtForestDistrict.Text)
            Changed(.Description, txtDescription.Text)
            ' The third gInt argument matches the divisor ShowProject uses for display. Minimum
            ' DBH "12.5" with factor 10 is stored as 125, and a PCAF of "0.85" with factor 100 is
            ' stored as 85.
            Changed(.MinCutAge, gInt(txtMinAge.Text, False, 1, 0, Integer.MaxValue))
            Changed(.MinCutDBHx10, gInt(txtMinDBH.Text, False, 10, 0, Integer.MaxValue))
            Changed(.MinCutVolx10, gInt(txtMinVol.Text, False, 10, 0, Integer.MaxValue))
            Changed(.RegenDelay, gInt(txtDefaultRegenDelay.Text, False, 1, 0, Integer.MaxValue))
            Changed(.PCperc, gInt(txtDefaultPCPerc.Text, False, 1, 0, Integer.MaxValue))
            Changed(.PCNext, gInt(txtDefaultPCreentry.Text, False, 1, 0, Integer.MaxValue))
            Changed(.PCAF, gInt(txtPCAF.Text, False, 100, 0, Integer.MaxValue))
            ' The minimum pre-commercial volume per hectare is limited to 1..999, unlike the
            ' open-ended fields above.
            Changed(.PCMinVolHa, gInt(txtMinPCVolHa.Text, False, 1, 1, 999))
            ' The change count is captured here, so only edits from the coast/interior choice
            ' onward trigger the yield rebuild below. Edits to tenure, names or minimum-cut values
            ' do not.
            Dim prevchg As Integer = cProject.tmpNumChanges
            Dim tmpCoastInt As Integer = .CoastInterior
            Dim tmp As Integer
            ' Combo index 1 is coast and 2 is interior; anything else, including no selection,
            ' becomes none.
            Select Case cmbCoastInterior.SelectedIndex
                Case 1
                    Changed(tmpCoastInt, eCstInt.Coast)
                Case 2
                    Changed(tmpCoastInt, eCstInt.Interior)
                Case Else
                    Changed(tmpCoastInt, eCstInt.none)
            End Select
            .CoastInterior = tmpCoastInt
            tmp = -1
            ' If parsing fails, tmp is set to 0. That includes the bracketed current year
            ' ShowProject shows for an unset year, so it falls outside 1900..2200 and is stored as
            ' -1 (unset).
            Integer.TryParse(txtBaseYear.Text, tmp)
            If (tmp > 2200) Or (tmp < 1900) Then tmp = -1 'ignore bad entries
            Changed(.ProjectBaseYear, tmp)
            Changed(.DefaultBEC, cmbDefaultBEC.SelectedItem)
            ' Utilization is compared by object reference and counted by hand, because it does not
            ' go through Changed.
            If .DefaultUtilizationFile IsNot CType(cmbUtilization.SelectedItem, clsUtilization) Then
                .tmpNumChanges += 1
                .DefaultUtilizationFile = cmbUtilization.SelectedItem
            End If
            ' OAF values are hundredths capped at 100, so "0.15" is stored as 15 and anything
            ' above "1.00" is limited to 100.
            Changed(.OAF1, gInt(txtOAF1.Text, False, 100, 0, 100))
            Changed(.OAF2, gInt(txtOAF2.Text, False, 100, 0, 100))
            If prevchg <> cProject.tmpNumChanges Then
                PrepYields()
                CheckAllYields()
            End If
        End With
        ' Harvest ages are recalculated for every stand with both second arguments, 0 and 1,
        ' whether or not anything changed.
        For Stnd As Integer = 0 To cStand.GetUpperBound(0)
            CalcHarvAge(cStand(Stnd), 0)
            CalcHarvAge(cStand(Stnd), 1)
        Next Stnd
    End Sub
    Friend Sub ShowProject()
        With cProject
            txtTenure.Text = .Tenure
            txtUser.Text = .UserName
            txtCompany.Text = .CompanyName
            txtScenarioNumber.Text = .ScenarioNumber
            txtForestDistrict.Text = .ForestDist
            txtDescription.Text = .Description
            lblCreatedOn.Text = .dCreatedOn.ToString("MMMM d, yyyy", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            ' Comparing with Nothing tests for the default DateTime, which marks a project never
            ' modified.
            If (.dLastModified = Nothing) Then
                lblModifiedOn.Text = "unchanged"
            Else
                lblModifiedOn.Text = .dLastModified.ToString("MMMM d, yyyy", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            End If
            ' Unsaved edits are appended to the label, for example "(+3 changes)".
            If .tmpNumChanges > 0 Then lblModifiedOn.Text &= " (+" & .tmpNumChanges.ToString("0") & " changes)"
            Select Case .CoastInterior
                Case eCstInt.Coast
                    cmbCoastInterior.SelectedIndex = 1
                    lblCoastInt.BackColor = Nothing
                Case eCstInt.Interior
                    cmbCoastInterior.SelectedIndex = 2
                    lblCoastInt.BackColor = Nothing
                Case Else
                    cmbCoastInterior.SelectedIndex = 0
                    ' LightCoral flags a missing coast/interior choice. The default BEC below is
                    ' flagged the same way when it is unset or is one of the first two BEC code
                    ' items.
                    lblCoastInt.BackColor = Color.LightCoral
            End Select
            If (.DefaultBEC Is Nothing) OrElse (.DefaultBEC Is cCode(ColCodeIdx(eCodes.BEC)).cItem(0)) OrElse (.DefaultBEC Is cCode(ColCodeIdx(eCodes.BEC)).cItem(1)) Then
                lblDefaultBEC.BackColor = Color.LightCoral
            Else
                lblDefaultBEC.BackColor = Nothing
            End If
            cmbDefaultBEC.SelectedItem = .DefaultBEC
            ' An unset year shows the current year in brackets with a neutral label colour. An
            ' explicit year is highlighted unless it equals the current year.
            If .ProjectBaseYear = -1 Then
                txtBaseYear.Text = "[" & Now.Year.ToString("0") & "]"
                lblBaseYear.BackColor = txtMinAge.BackColor
            Else
                txtBaseYear.Text = .ProjectBaseYear.ToString("0")
                If .ProjectBaseYear = Now.Year Then lblBaseYear.BackColor = Nothing Else lblBaseYear.BackColor = Color.LightCoral
            End If
            ' When UsingUniqueID matches none of the three values, the option buttons keep their
            ' previous state.
            If .UsingUniqueID = eUnique.Name Then
                optPrjUniqueName.Checked = True
            ElseIf .UsingUniqueID = eUnique.RowID Then
                optPrjUniqueRow.Checked = True
            ElseIf .UsingUniqueID = eUnique.UniqueID Then
                optPrjUniqueID.Checked = True
            End If
            txtMinAge.Text = .MinCutAge.ToString("0")
            txtMinDBH.Text = (.MinCutDBHx10 / 10).ToString("0.0")
            txtMinVol.Text = (.MinCutVolx10 / 10).ToString("0")
            txtDefaultRegenDelay.Text = .RegenDelay.ToString("0")
            txtDefaultPCPerc.Text = .PCperc.ToString("0")
            txtDefaultPCreentry.Text = .PCNext.ToString("0")
            txtPCAF.Text = (.PCAF / 100).ToString("0.00")
            txtMinPCVolHa.Text = .PCMinVolHa.ToString("0")
            txtOAF1.Text = (.OAF1 / 100).ToString("0.00")
            ' Any negative OAF2 is normalised to -2 and shown as the sOldDWB text instead of a
            ' number.
            If .OAF2 < 0 Then .OAF2 = -2 : txtOAF2.Text = sOldDWB Else txtOAF2.Text = (.OAF2 / 100).ToString("0.00")
        End With
    End Sub
#End Region
#Region "TIPSY IMPORT"
    'TIPSY IMPORT
    Private Sub timTIPSY_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timTIPSY.Tick

        Dim NumWaiting As Integer = 0
        Dim NumImportg As Integer = 0
        Dim NumComplete As Integer = 0
        ' TIPSY writes its error file last, so a yield still waiting once it is there gets no file.
        Dim ErrWritten As Boolean = System.IO.File.Exists(pathTemp & BTP.errorFileName)
        For YldGrpIdx As Integer = 0 To cYldGrp.GetUpperBound(0)
            If cYldGrp(YldGrpIdx).YieldType = eYieldType.TIPSY Then
                For Y As Integer = 0 To cYldGrp(YldGrpIdx).cYield.GetUpperBound(0)
                    If cYldGrp(YldGrpIdx).cYield(Y).Filename = "" Then Continue For
                    With cYldGrp(YldGrpIdx).cYield(Y)
                        Select Case .eStatus
                            Case eStatus.waiting
                                ' A waiting yield moves to importing as soon as its output file
                                ' appears in the temp folder. Yields with no file name are
                                ' ignored.
                                If System.IO.File.Exists(pathTemp & .Filename) Then
                                    .eStatus = eStatus.importing
                                    NumImportg += 1
                                Else
                                    NumWaiting += 1
                                End If
                            Case eStatus.importing
                                NumImportg += 1
                            Case eStatus.imported
                                NumComplete += 1
                        End Select
                    End With
                Next Y
            End If
        Next YldGrpIdx
        'display results
        If (NumComplete + NumImportg > proPercent2.Maximum) Then proPercent2.Maximum = (NumComplete + NumImportg)
        proPercent2.Value = NumComplete + NumImportg
        If (NumComplete + NumImportg) > 0 Then proPercent2.Value = NumComplete + NumImportg - 1
        proPercent2.Value = NumComplete + NumImportg


        ' DoEvents lets other timer ticks run, so the Importing flag keeps ImportNextTIPSY from
        ' starting twice.
        System.Windows.Forms.Application.DoEvents()
        If (Importing = False) And (NumImportg > 0) Then ImportNextTIPSY()
        ' The timer keeps running until nothing is importing, every yield has its file or the error
        ' file is written, and LoadTIPSYerr returns True. Only then are imported yields promoted to
        ' Complete.
        If (NumWaiting = 0 OrElse ErrWritten) And (NumImportg = 0) Then
            ' When LoadTIPSYerr returns False, the timer stays enabled and the whole check repeats
            ' on the next tick.
            If LoadTIPSYerr(pathTemp & BTP.errorFileName) Then
                timTIPSY.Enabled = False
                proPercent2.Visible = False
                AddMsg("Completed importing TIPSY yields!", eMsgTyp.info, True)
                For YldGrpIdx As Integer = 0 To cYldGrp.GetUpperBound(0)
                    If cYldGrp(YldGrpIdx).YieldType = eYieldType.TIPSY Then
                        For Y As Integer = 0 To cYldGrp(YldGrpIdx).cYield.GetUpperBound(0)
                            If cYldGrp(YldGrpIdx).cYield(Y).eStatus = eStatus.imported Then cYldGrp(YldGrpIdx).cYield(Y).eStatus = eStatus.Complete
                        Next Y
                    End If
                Next YldGrpIdx
                ' The volume graph scale factor is reset to 0, as in the VDYP wrap-up.
                GraphSclFactVol = 0
                Me.Cursor = Cursors.Default
                CheckAllYields()
                UpdateScreen(False)
                tvwResultants.Refresh()
            End If
        End If
    End Sub
    Private Sub ShowVDYPstatus()
        ' Progress is estimated from elapsed time, not from output. With 30000 ms elapsed and 150
        ' ms per yield it reads 200, and it is capped at 95% of Maximum (the record count).
        Dim prog As Integer = CInt((Now - VDYPstart).TotalMilliseconds / VDYPtimePer)
        Dim MAXprog As Integer = CInt(proPercent1.Maximum * 0.95)
        If prog > MAXprog Then prog = MAXprog
        proPercent1.Value = prog
        ' The same step back and forward as in the TIPSY progress bar; the step back is skipped at
        ' 0.
        If prog > 0 Then proPercent1.Value = prog - 1
        proPercent1.Value = prog
        System.Windows.Forms.Application.DoEvents()
    End Sub
    Private Sub ImportNextTIPSY()
        ' Every yield in importing state is read in this one call. A file that throws keeps its
        ' importing status, so later ticks retry it and completion waits until it loads.
        Importing = True
        For YldGrpIdx As Integer = 0 To cYldGrp.GetUpperBound(0)
            If cYldGrp(YldGrpIdx).YieldType = eYieldType.TIPSY Then
                For Y As Integer = 0 To cYldGrp(YldGrpIdx).cYield.GetUpperBound(0)
                    If cYldGrp(YldGrpIdx).cYield(Y).Filename = "" Then Continue For
                    If cYldGrp(YldGrpIdx).cYield(Y).eStatus <> eStatus.importing Then Continue For
                    Try
                        Dim sLines() As String = IO.File.ReadAllLines(pathTemp & cYldGrp(YldGrpIdx).cYield(Y).Filename)
                        LoadWGMFile(cYldGrp(YldGrpIdx).cYield(Y), sLines)
                        cYldGrp(YldGrpIdx).cYield(Y).eStatus = eStatus.imported
                        ' Each successful import counts as one project change and stamps
                        ' dLastChanged.
                        cProject.dLastChanged = Now
                        cProject.tmpNumChanges += 1
                        System.Windows.Forms.Application.DoEvents()
                    Catch ex As Exception
                        AddMsg("ImportingNextTIPSY: " & ex.Message, eMsgTyp.warn, True)
                    End Try
                Next Y
            End If
        Next YldGrpIdx
        Importing = False
    End Sub
#End Region
#Region "VDYP"
    'VDYP
    Friend Sub CalculateVDYP()
        Dim NumVDYP As Integer = 0
        ' Only utilizations whose CstInt matches the project's coast/interior setting get a run.
        ' CreateVDYPcsv fills sb and returns its record count, and a count of 0 adds no run.
        For UtilIdx As Integer = 0 To cUtilization.GetUpperBound(0)
            If cUtilization(UtilIdx).CstInt <> cProject.CoastInterior Then Continue For
            Dim sb As New System.Text.StringBuilder
            Dim NumRecords As Integer = CreateVDYPcsv(cUtilization(UtilIdx).Code, sb)
            If NumRecords > 0 Then
                NumVDYP += NumRecords
                ' cVDYP must already be an array, possibly empty with upper bound -1, because
                ' GetUpperBound is called on it before it grows.
                Dim z As Integer = cVDYP.GetUpperBound(0) + 1
                ReDim Preserve cVDYP(z)
                cVDYP(z) = New clsVDYP
                cVDYP(z).cUtil = cUtilization(UtilIdx)
                cVDYP(z).count = NumRecords
                Dim base As String = "VDYP" & cUtilization(UtilIdx).Code
                cVDYP(z).param = pathTemp & "params" & cUtilization(UtilIdx).Code & ".txt" 'actually needed to run VDYP
                cVDYP(z).csv = pathTemp & base & ".csv"
                cVDYP(z).out = pathTemp & base & ".out" 'generated by VDYP
                cVDYP(z).err = pathTemp & base & ".err" 'generated by VDYP
                ' Files from an earlier run with the same utilization code are deleted before the
                ' new CSV is written.
                DeleteFile(cVDYP(z).param)
                DeleteFile(cVDYP(z).csv)
                DeleteFile(cVDYP(z).out)
                DeleteFile(cVDYP(z).err)
                IO.File.WriteAllText(cVDYP(z).csv, sb.ToString)
                ' The configuration folders are copied into the temp folder on every run, but
                ' VDYP.ini only when it is not already there.
                VDYP_CFG = pathTemp & "VDYP_CFG\"
                VDYP_COE = VDYP_CFG & "COE\"
                CopyFolder(pathVDYP & "VDYP_CFG\", VDYP_CFG, "*.*")
                CopyFolder(pathVDYP & "VDYP_CFG\COE\", VDYP_COE, "*.*")
                VDYP_INI = pathTemp & "VDYP.ini"
                If Not IO.File.Exists(VDYP_INI) Then IO.File.Copy(pathVDYP & "VDYP.ini", VDYP_INI, True)
                CreateVDYPparam(z, False)
            End If
        Next UtilIdx
        ' A total of 0 across all utilizations ends here with a message and starts no process.
        If NumVDYP = 0 Then
            AddMsg("No VDYP Yields to calculate!", eMsgTyp.info, True)
            Return
        End If
        StartNextVDYP()
    End Sub
    Private Sub StartNextVDYP()
        For v As Integer = 0 To cVDYP.GetUpperBound(0)
            ' The first run without a process handle is started, and the method returns after it.
            ' At most one process starts per call, and the wrap-up below runs only when every run
            ' already has a process.
            If cVDYP(v).sd Is Nothing Then
                VDYPtimePer = CInt(rgkWoodlot.GetValue("VDYP-TimePer", VDYPtimePer))
                ' The per-yield time estimate is read from the settings key with the current value
                ' as the default. Values below 1 fall back to 150 ms.
                If VDYPtimePer < 1 Then VDYPtimePer = 150
                If System.IO.File.Exists(pathVDYP & "vdyp7console.exe") Then
                    ' The parameter file path is quoted, and the process runs in the temp folder.
                    Dim p As New System.Diagnostics.ProcessStartInfo(pathVDYP & "vdyp7console.exe", "-p """ & cVDYP(v).param & """")
                    p.WorkingDirectory = pathTemp
                    cVDYP(v).sd = Process.Start(p)
                    VDYPstart = Now
                    proPercent1.Visible = True
                    proPercent1.Maximum = cVDYP(v).count
                    proPercent1.Minimum = 0
                    proPercent1.Value = 0
                    AddMsg("Generating " & cVDYP(v).count.ToString("0") & " VDYP yields " & cVDYP(v).cUtil.Name, eMsgTyp.info, True)
                    timVDYP.Enabled = True
                Else
                    ' With the executable missing, sd stays Nothing, so this run remains pending,
                    ' and the wrap-up is not reached.
                    AddMsg("VDYP not found: " & pathVDYP & "vdyp7console.exe", eMsgTyp.err, True)
                End If
                Return
            End If
        Next
        'there are no more VDYP runs to make so wrap up
        GraphSclFactVol = 0 'reset the graph scale factors
        CheckAllYields()
        UpdateScreen(False)
        tvwResultants.Refresh()
    End Sub
#End Region
#Region "TIPSY"
    'TIPSY
    Friend Sub CalculateTIPSY()
        ' The batch template is loaded once from the program folder, and species are added right
        ' after it loads.
        If BTP Is Nothing Then
            If Not System.IO.File.Exists(pathProg & "woodlot.btp") Then
                AddMsg("BTP File not found: " & pathProg & "woodlot.btp", eMsgTyp.err, True)
                Return
            End If
            LoadBTP(pathProg & "woodlot.btp")
            AddSpecies6()
        End If
        ' Tables cover ages 0 to 300 in steps of 1.
        BTP.TableFrom = 0
        BTP.TableTo = 300
        BTP.TableStep = 1
        BTP.noerrors = 1
        BTP.Changed = 1
        Dim base As String = "TIPSY"
        BTP.batchFileName = base & ".btp"
        BTP.inputFileName = base & ".dat"
        BTP.outputFileName = base & ".out"
        BTP.errorFileName = base & ".err"
        ' Output from an earlier run is removed, including every .wgm file, so timTIPSY_Tick only
        ' reacts to files this run writes.
        DeleteFile(pathTemp & BTP.batchFileName)
        DeleteFile(pathTemp & BTP.inputFileName)
        DeleteFile(pathTemp & BTP.outputFileName)
        DeleteFile(pathTemp & BTP.errorFileName)
        Dim NumRecords As Integer
        ' Every .wgm file is removed too, since each yield's output arrives as its own file.
        For Each sFile As String In System.IO.Directory.GetFiles(pathTemp, "*.wgm")
            DeleteFile(sFile)
        Next sFile
        ' CreateInputDat returns the number of records written. With 0, nothing is launched and no
        ' message is shown.
        NumRecords = CreateInputDat(pathTemp, base)
        If NumRecords <> 0 Then
            Me.Cursor = Cursors.WaitCursor
            proPercent2.Maximum = NumRecords
            proPercent2.Minimum = 0
            proPercent2.Value = 0
            proPercent2.Visible = True
            SaveBTP(BTP, pathTemp & BTP.batchFileName)
            AddMsg("Generating " & NumRecords.ToString("0") & " TIPSY yields", eMsgTyp.info, True)
            If System.IO.File.Exists(pathTIPSY & "btipsy.exe") Then
                ' The working directory is pathTemp without its last character. pathTemp is joined
                ' directly to file names and so ends in a separator, and the relative batch name
                ' resolves against this directory.
                bTIPSYsd = Process.Start(New System.Diagnostics.ProcessStartInfo(pathTIPSY & "btipsy.exe", """" & BTP.batchFileName & """ /NO_UI /WGM") With {.WorkingDirectory = pathTemp.Substring(0, pathTemp.Length - 1)})
                timTIPSY.Enabled = True
                Return
            End If
            ' When btipsy is missing, the timer is never started, and the progress bar and cursor
            ' are restored.
            AddMsg("TIPSY not found: " & pathTIPSY & "btipsy.exe", eMsgTyp.err, True)
            proPercent2.Visible = False
            Me.Cursor = Cursors.Default
        End If
    End Sub
#End Region
#Region "MAP"
    ' MAP
    Friend Sub ShowMap(ByVal cShape As clsStandShape, ByVal cOtherParts() As clsStandShape, ByVal ResultantID As Integer)
        ' The bitmap is created once, at the panel's size on the first call, and reused
        ' afterwards.
        If bPolygon Is Nothing Then
            bPolygon = New Bitmap(pnlPolygon.Width, pnlPolygon.Height)
            gPolygon = Graphics.FromImage(bPolygon)
        End If
        gPolygon.Clear(pnlPolygon.BackColor)
        ZoomAllSmall(cShape, cOtherParts)
        Dim Theme As clsTheme = tslMapTheme.SelectedItem
        DrawMapSmall(Theme, cShape, cOtherParts, ResultantID)
    End Sub
    Private Sub ZoomAllSmall(ByVal cShape As clsStandShape, ByVal cOtherParts() As clsStandShape)
        ' With no shape and no other parts nothing changes, and the previous extent and scale stay
        ' in place. cOtherParts must not be Nothing, because both this test and the loop use it.
        If (cShape Is Nothing) AndAlso (cOtherParts.GetUpperBound(0) = -1) Then Exit Sub
        ' The buffer pads each extent on every side, so each span is at least 20000 units and the
        ' scale divisions below never divide by zero.
        Const buffer As Integer = 10000 '10m=1,000cm=10,000mm
        MinMaxPolygon.Clear()
        For Each Part As clsStandShape In cOtherParts
            With Part.MinMax
                MinMaxPolygon.AddPoint(.minX - buffer, .minY - buffer)
                MinMaxPolygon.AddPoint(.maxX + buffer, .maxY + buffer)
            End With
        Next Part
        If cShape IsNot Nothing Then
            With cShape.MinMax
                MinMaxPolygon.AddPoint(.minX - buffer, .minY - buffer)
                MinMaxPolygon.AddPoint(.maxX + buffer, .maxY + buffer)
            End With
        End If
        Dim scX As Double = bPolygon.Width / (MinMaxPolygon.maxX - MinMaxPolygon.minX)
        Dim scY As Double = bPolygon.Height / (MinMaxPolygon.maxY - MinMaxPolygon.minY)
        ' The smaller scale is chosen so both axes fit, and the other axis is widened evenly to
        ' the bitmap's shape. A 200x100 bitmap over a 40000-square extent gives scX 0.005 and scY
        ' 0.0025, so the width becomes 80000 with minX moved down 20000.
        If scX < scY Then
            sclPolygon = scX
            MinMaxPolygon.minY -= (CInt(bPolygon.Height / sclPolygon) - (MinMaxPolygon.maxY - MinMaxPolygon.minY)) \ 2
            MinMaxPolygon.maxY = MinMaxPolygon.minY + CInt(bPolygon.Height / sclPolygon)
        Else
            sclPolygon = scY
            MinMaxPolygon.minX -= (CInt(bPolygon.Width / sclPolygon) - (MinMaxPolygon.maxX - MinMaxPolygon.minX)) \ 2
            MinMaxPolygon.maxX = MinMaxPolygon.minX + CInt(bPolygon.Width / sclPolygon)
        End If
    End Sub
#End Region

End Class
