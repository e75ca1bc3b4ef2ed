' Event handlers for the main form's menus, edit boxes and tree-view context menu. Most Validated
' handlers write the edited text into the current resultant or stand through PutColumn or
' PutColumnReForest, then refill the box from the stored data, so the screen shows what was
' actually kept. The export handlers save the screen, take a target file from a save dialog and
' pass it to the map builders together with the selected map theme. The handlers share the form's
' state: curResID, curStandID, cResultant, cStand, cGlobalForest, cYldGrp and cProject. Option
' Compare Text makes string comparisons in this file ignore case.
Option Compare Text

Imports System.IO

Partial Public Class frmWoodlot
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The base Dispose sits in Finally so that it still runs if disposing the component list
        ' throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer

    Private Sub ExpandNodes()
        ' With grpFMLB as the classifier, the tree has one group node per entry in nod, starting
        ' at index 1, so index 0 is skipped; any other classifier has only nodEx to expand or
        ' collapse.
        If SortClassifier Is grpFMLB Then
            Dim inod As Integer
            For inod = 1 To nod.GetUpperBound(0)
                If Me.tsmHideNonFMLB.Checked = False Then
                    nod(inod).Expand()
                Else
                    nod(inod).Collapse()
                End If
            Next inod

        Else
            If Me.tsmHideNonFMLB.Checked = False Then
                nodEx.Expand()
            Else
                nodEx.Collapse()
            End If
        End If
    End Sub

    Private Sub txtHarvE_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtHarvE.Validated
        ' ShowHarvAge redisplays the harvest age from the stand after the write, instead of
        ' echoing the typed text back.
        PutColumn(curResID, eColumn.HarvAge, txtHarvE.Text)
        ShowHarvAge(cStand(curStandID))
    End Sub

    Private Sub txtSiteIndexF_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSiteIndexF.Validated
        ' The box is written to the second-rotation column and then refilled from rotation index 1
        ' of the stand.
        PutColumn(curResID, eColumn.SECTIONstandrotation2, txtSiteIndexF.Text)
        txtSiteIndexF.Text = GetColumnStandRotation(eColumn.SECTIONstandrotation, 1, cStand(curStandID))
    End Sub

    Private Sub txtRegenDelayF_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRegenDelayF.Validated
        ' Regeneration delay is stored on the stand's first reforestation entry (index 0), the
        ' same entry that txtRegenDelaySame edits.
        PutColumnReForest(eColumn.RegenDelay, cStand(curStandID).cReForest(0), txtRegenDelayF.Text)
        txtRegenDelayF.Text = GetColumnReForest(eColumn.RegenDelay, cStand(curStandID).cReForest(0))
    End Sub

    Private Sub txtHarvF_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtHarvF.Validated
        PutColumn(curResID, eColumn.SECTIONstandrotationEnd2, txtHarvF.Text)
        txtHarvF.Text = GetColumnStandRotation(eColumn.HarvAge, 1, cStand(curStandID))
    End Sub

    Private Sub txtRegenDelaySame_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRegenDelaySame.Validated
        PutColumnReForest(eColumn.RegenDelay, cStand(curStandID).cReForest(0), txtRegenDelaySame.Text)
        txtRegenDelaySame.Text = GetColumnReForest(eColumn.RegenDelay, cStand(curStandID).cReForest(0))
    End Sub

    Private Sub txtSiteIndexE_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSiteIndexE.Validated
        PutColumn(curResID, eColumn.SECTIONstandrotation, txtSiteIndexE.Text)
        txtSiteIndexE.Text = GetColumn(curResID, eColumn.SECTIONstandrotation, False, False)
        ' A new site index changes the yield curves, so yields are rebuilt and checked before the
        ' screen and the tree node are refreshed; the other order would show stale values.
        PrepYields()
        CheckAllYields()
        UpdateScreen(True)
        UpdateNode(curResID)
    End Sub

    Private Sub cmbBEC_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbBEC.SelectedIndexChanged
    End Sub

    Private Sub tsmRemoveAllYields_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmRemoveAllYields.Click
        Dim str As String
        'Ask user if sure they want this
        str = "This function will remove all calculated yields.  This feature can be used to reduce WLT file size or for forcing the program to recalculate all yield curves. " & vbCrLf & vbCrLf
        str = str & "Continue removing Yields?"
        ' Only Cancel stops the removal; OK carries on.
        Select Case MessageBox.Show(str, "Remove All Yields", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning)
            Case Windows.Forms.DialogResult.Cancel
                Exit Sub
        End Select

        ' Upper bound -1 leaves an empty array, so the loop below can append with GetUpperBound(0)
        ' + 1.
        ReDim cYldGrp(-1)

        ' Yield groups of non-imported forests are dropped, while those of imported forests are
        ' kept and gathered again into cYldGrp; with forests 0 and 2 imported and forest 1 not,
        ' cYldGrp ends with two entries, taken from forests 0 and 2.
        For iForest = 0 To cGlobalForest.GetUpperBound(0)
            If cGlobalForest(iForest).Imported = False Then
                cGlobalForest(iForest).cYldGrp = Nothing
            Else
                ReDim Preserve cYldGrp(cYldGrp.GetUpperBound(0) + 1)
                cYldGrp(cYldGrp.GetUpperBound(0)) = cGlobalForest(iForest).cYldGrp
            End If
        Next
        ' Rebuilding after the clear is what makes the program recalculate the yield curves that
        ' were removed.
        PrepYields()
        CheckAllYields()

    End Sub

    Private Sub mnuDownloadingVRI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDownloadingVRI.Click
        ' The path is plain concatenation with no separator added, so pathProg must end with one;
        ' Process.Start on a document path opens it in the program associated with the file type.
        If IO.File.Exists(pathProg & fileDownloadingVRI) Then
            System.Diagnostics.Process.Start(pathProg & fileDownloadingVRI)
        Else
            MessageBox.Show("PDF now found: " & fileDownloadingVRI, "File not found!")
        End If
    End Sub

    Private Sub tsmWhatsNewV44_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmWhatsNewV44.Click
        ' Same pattern as the VRI help item: open the PDF when it exists, otherwise name the
        ' missing file.
        If IO.File.Exists(pathProg & fileWhatsnew44) Then
            System.Diagnostics.Process.Start(pathProg & fileWhatsnew44)
        Else
            MessageBox.Show("PDF now found: " & fileWhatsnew44, "File not found!")
        End If
    End Sub

    Private Sub tsmWhatsNewV43_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmWhatsNewV43.Click
        If IO.File.Exists(pathProg & fileWhatsnew43) Then
            System.Diagnostics.Process.Start(pathProg & fileWhatsnew43)
        Else
            MessageBox.Show("PDF now found: " & fileWhatsnew43, "File not found!")
        End If
    End Sub

    Private Sub tsmWhatsNewV42_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmWhatsNewV42.Click
        If IO.File.Exists(pathProg & fileWhatsnew42) Then
            System.Diagnostics.Process.Start(pathProg & fileWhatsnew42)
        Else
            MessageBox.Show("PDF now found: " & fileWhatsnew42, "File not found!")
        End If
    End Sub

    Private Sub cmdGoogleMap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Without a selected theme there is nothing to colour the map by, so nothing is saved or
        ' exported.
        If Me.tslMapTheme.SelectedItem Is Nothing Then Exit Sub

        Dim filename As String = cProject.SavedFilename
        Dim filpath As String = pathSave
        SaveScreen()

        ' This strips a three-letter extension to give the default name: "forest.wlt" (length 10,
        ' with "." at index 6) becomes "forest", while "ab.c" (length 4) is left as it is.
        If filename.Length > 4 Then
            If filename.Substring(filename.Length - 4, 1) = "." Then filename = filename.Substring(0, filename.Length - 4)
        End If

        ' pathSave is created so that it exists when it is used as the dialog's start folder; the
        ' project's own folder takes priority when cProject.Path is set.
        If Directory.Exists(filpath) = False Then
            Directory.CreateDirectory(filpath)
        End If

        Dim dlg As SaveFileDialog = New SaveFileDialog()
        dlg.Filter = "Webpage (*.htm)|*.htm"
        dlg.Title = "Export Google Map Webpage"
        dlg.FileName = filename
        If cProject.Path = "" Then
            dlg.InitialDirectory = filpath
        Else
            dlg.InitialDirectory = cProject.Path
        End If
        dlg.OverwritePrompt = True

        If dlg.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            ' The wait cursor covers the map generation and is restored once CreateGoogleMap
            ' returns.
            Me.Cursor = Cursors.WaitCursor
            Dim theme As modTheme.clsTheme = CType(Me.tslMapTheme.SelectedItem, modTheme.clsTheme)
            Call CreateGoogleMap(dlg.FileName, theme, 0)
            Me.Cursor = Cursors.Default
        End If
        dlg.Dispose()
    End Sub

    Private Sub cmdExportKML_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Me.tslMapTheme.SelectedItem Is Nothing Then Exit Sub

        Dim filename As String = cProject.SavedFilename
        Dim filpath As String = pathSave
        SaveScreen()

        ' Same extension stripping as the Google Map export, e.g. "stands.wlt" becomes "stands".
        If filename.Length > 4 Then
            If filename.Substring(filename.Length - 4, 1) = "." Then filename = filename.Substring(0, filename.Length - 4)
        End If

        If Directory.Exists(filpath) = False Then
            Directory.CreateDirectory(filpath)
        End If

        Dim dlg As SaveFileDialog = New SaveFileDialog()
        dlg.Filter = "Google Earth (*.kml)|*.kml"
        dlg.Title = "Export Google Earth KML"
        dlg.FileName = filename
        If cProject.Path = "" Then
            dlg.InitialDirectory = filpath
        Else
            dlg.InitialDirectory = cProject.Path
        End If
        dlg.OverwritePrompt = True

        If dlg.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            Me.Cursor = Cursors.WaitCursor
            Dim theme As modTheme.clsTheme = CType(Me.tslMapTheme.SelectedItem, modTheme.clsTheme)
            ' CreateKML gets the chosen file path and also the stripped project name.
            Call CreateKML(theme, dlg.FileName, filename)
            Me.Cursor = Cursors.Default
        End If
        dlg.Dispose()
    End Sub

    Private Sub txtBaseYear_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBaseYear.Validated
        Dim intYr As Integer = -1
        ' TryParse leaves 0 when the text is not a number, and 0 is below 1900, so bad text,
        ' "1850" and "2300" all become -1, while "2035" is kept.
        Integer.TryParse(txtBaseYear.Text, intYr)
        If intYr > 2200 Or intYr < 1900 Then intYr = -1
        ' Changed gets the stored base year and the new value; the display below reads
        ' cProject.ProjectBaseYear back rather than using intYr.
        Changed(cProject.ProjectBaseYear, intYr)
        ' -1 means that no base year is set, so the current year is shown in brackets and the
        ' label keeps its normal colour.
        If cProject.ProjectBaseYear = -1 Then
            txtBaseYear.Text = "[" & Now.Year.ToString("0") & "]"
            lblBaseYear.BackColor = Nothing
        Else
            txtBaseYear.Text = cProject.ProjectBaseYear.ToString("0")
            ' An explicit year is highlighted only when it differs from the current year.
            If cProject.ProjectBaseYear = Now.Year Then
                lblBaseYear.BackColor = Nothing
            Else
                lblBaseYear.BackColor = Color.LightCoral
            End If
        End If
    End Sub

    Private Sub tsmSaveProjectDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmSaveProjectDefault.Click
        ' HideProject runs before the defaults are written to the registry.
        HideProject()
        putRegistryProjectDefaults()
    End Sub

    Private Sub mncTreeview_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles mncTreeview.Opening
        ' The Tag holds the index of the right-clicked resultant; unlinking is offered only when
        ' that resultant's stand has more than one resultant (upper bound above 0).
        If mncTreeview.Tag IsNot Nothing Then
            Dim rid As Integer = Convert.ToInt32(mncTreeview.Tag)
            If cResultant(rid).cStand.cResultants.GetUpperBound(0) > 0 Then
                mnuUnlinkPolygon.Enabled = True
            Else
                mnuUnlinkPolygon.Enabled = False
            End If
        Else
            mnuUnlinkPolygon.Enabled = False
        End If
    End Sub

    Private Sub tsmGraphCMAI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmGraphLRSY.Click
        PlotGraphLRSY()
    End Sub

    Private Sub tsmGraphVolHa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmGraphVolHa.Click, tsmGraphArea.Click, tsmGraphAge.Click, tsmGraphNaturalManaged.Click
        ' One handler serves four menu items, and each item's Tag string tells PlotGraph which
        ' graph to draw, so every item must have its Tag set.
        PlotGraph(CType(sender, System.Windows.Forms.ToolStripMenuItem).Tag.ToString)
    End Sub

    Private Sub lblLRSY_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblLRSY.Click
        ' The volume to cut is filled with the long-run yield to one decimal, and chkCalcRate is
        ' cleared before CalcAAC runs.
        txtVolToCut.Text = calcLRSY().ToString("0.0")
        chkCalcRate.Checked = False
        CalcAAC()
    End Sub

    Private Sub tsmSelectNoMapResultants_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmSelectNoMapResultants.Click
        Dim rid As Integer
        ' Active resultants are selected only if neither they nor their stand has a shape; all
        ' other active ones are deselected, and UpdateNode runs only where the selection actually
        ' changed.
        For rid = 0 To cResultant.GetUpperBound(0)
            If cResultant(rid).Deleted = eDeleted.Active Then
                Dim tmp As Boolean = IsSelected(rid)
                IsSelected(rid) = (cResultant(rid).cShape Is Nothing And cResultant(rid).cStand.cShape Is Nothing)
                If tmp <> IsSelected(rid) Then UpdateNode(rid)
            End If
        Next
    End Sub

    Private Sub tsmUnqIDbyFeatureID_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmUnqIDbyFeatureID.Click
        Dim rid As Integer
        For rid = 0 To cResultant.GetUpperBound(0)
            If cResultant(rid).Deleted = eDeleted.Active Then
                ' Resultants whose stand has no VRI record keep their old UniqueID.
                If cResultant(rid).cStand.cVRI IsNot Nothing Then
                    cResultant(rid).UniqueID = cResultant(rid).cStand.cVRI.FeatureID.ToString
                End If
            End If
        Next
    End Sub

    Private Sub tsmUnqIDbyRes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmUnqIDbyRes.Click
        Dim rid As Integer
        Dim ID As Integer = 0
        ' Only active resultants use up a number, so deleted ones leave no gaps: active, deleted,
        ' active gives R1 and R2.
        For rid = 0 To cResultant.GetUpperBound(0)
            If cResultant(rid).Deleted = eDeleted.Active Then
                ID += 1
                cResultant(rid).UniqueID = "R" & ID.ToString
            End If
        Next
    End Sub

    Private Sub tsmUnqIDbyStand_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmUnqIDbyStand.Click
        Dim sid As Integer
        Dim ID As Integer = 0
        Dim rID As Integer = 0
        ' Each stand with at least one resultant takes the next S number, and a stand with no
        ' resultants (upper bound -1) takes none; resultants are counted within the stand whether
        ' deleted or not, so active, deleted, active in the first stand gives S1R1 and S1R3.
        For sid = 0 To cStand.GetUpperBound(0)
            Dim newID As Boolean = True
            For resIdx As Integer = 0 To cStand(sid).cResultants.GetUpperBound(0)
                If newID Then
                    ID += 1
                    rID = 1
                    newID = False
                Else
                    rID += 1
                End If
                If cStand(sid).cResultants(resIdx).Deleted = eDeleted.Active Then
                    cStand(sid).cResultants(resIdx).UniqueID = "S" & ID.ToString & "R" & rID.ToString
                End If
            Next
        Next
    End Sub

End Class
