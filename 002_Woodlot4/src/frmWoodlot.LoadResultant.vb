' Part of the main Woodlot form that handles startup, shutdown and the editing of one resultant at
' a time. Load reads window placement and registry keys, builds the drawing surfaces and DPI
' factors, loads code tables and fills the combos, then opens a .wlt file named on the command
' line. ShowResultant copies the chosen resultant's columns into the edit controls and stores the
' resultant in pnlMapSmall.Tag. HideResultant writes the controls back and reruns yields only when
' the project change count moved. The UpdateVar family parses edited text and bumps curChanges
' only on a real change. Option Compare Text makes every = and <> on strings here ignore case, so
' in UpdateVar(String) a case-only edit is not counted as a change.
Option Compare Text

#Region "Imports"

Imports System.Drawing.Drawing2D
Imports System.IO

#End Region

Partial Public Class frmWoodlot
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The shared modShape.Display surfaces are reset to Nothing after disposal so later code sees
    ''' them as gone. Load creates gVRI through bGE with no condition, so they are disposed without
    ''' a Nothing test.
    ''' </summary>
    Private Sub frmWoodlot_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        If modShape.Display.g IsNot Nothing Then modShape.Display.g.Dispose() : modShape.Display.g = Nothing
        If modShape.Display.b IsNot Nothing Then modShape.Display.b.Dispose() : modShape.Display.b = Nothing
        If modShape.Display.gmap IsNot Nothing Then modShape.Display.gmap.Dispose() : modShape.Display.gmap = Nothing
        If modShape.Display.bmap IsNot Nothing Then modShape.Display.bmap.Dispose() : modShape.Display.bmap = Nothing
        If fb IsNot Nothing Then fb.Dispose()
        If dashpen IsNot Nothing Then dashpen.Dispose()
        If mapLabelFont IsNot Nothing Then mapLabelFont.Dispose()
        If gPolygon IsNot Nothing Then gPolygon.Dispose()
        If bPolygon IsNot Nothing Then bPolygon.Dispose()
        If gV IsNot Nothing Then gV.Dispose() : gV = Nothing
        If bV IsNot Nothing Then bV.Dispose() : bV = Nothing
        gVRI.Dispose() : bVRI.Dispose()
        gF.Dispose() : bF.Dispose()
        gE.Dispose() : bE.Dispose()
        gGF.Dispose()
        gGE.Dispose()
        bGF.Dispose()
        bGE.Dispose()
    End Sub


    ''' <summary>
    ''' The about form is shown modeless and owned by this form, so Load carries on while it is up.
    ''' timAbout is started with a 3000 ms interval.
    ''' </summary>
    Private Sub ShowAbout()
        fAbout = New frmAbout
        fAbout.Show(Me)
        timAbout.Interval = 3000
        timAbout.Enabled = True
    End Sub

    ''' <summary>
    ''' Moving each strip to 0,0 and re-adding them in this order keeps them all on the first row of
    ''' the top panel. It reads YF, so Load must set the DPI factors before calling it.
    ''' </summary>
    Private Sub ShowToolbars()
        ''this bit forces toolstrips on first row of toolstrip panel
        tooMap.Location = New Point(0, 0)
        tooPolygon.Location = New Point(0, 0)
        tooMain.Location = New Point(0, 0)
        mnuMenu.Location = New Point(0, 0)

        Me.ToolStripContainer1.TopToolStripPanel.SuspendLayout()
        Me.ToolStripContainer1.TopToolStripPanel.Controls.Clear()
        Me.ToolStripContainer1.TopToolStripPanel.Controls.Add(Me.mnuMenu)
        Me.ToolStripContainer1.TopToolStripPanel.Controls.Add(Me.tooMain)
        Me.ToolStripContainer1.TopToolStripPanel.Controls.Add(Me.tooPolygon)
        Me.ToolStripContainer1.TopToolStripPanel.Controls.Add(Me.tooMap)
        ' Scales the status strip by the vertical DPI factor. At 144 dpi YF is 1.5, so a 22-pixel
        ' strip becomes 33. The bottom panel is then matched to it.
        Status.Height *= YF
        Me.ToolStripContainer1.BottomToolStripPanel.Height = Status.Height

        ToolStripContainer1.TopToolStripPanel.ResumeLayout()

        ''MenuStrip
        ''tooMap
        ''tooPolygon
        ''tooMain

        Me.ToolStripContainer1.TopToolStripPanel.SuspendLayout()

        Me.ToolStripContainer1.TopToolStripPanel.ResumeLayout()
    End Sub

    ''' <summary>
    ''' The cancel flag is set from CloseProject, and the placement is saved only when the close goes ahead.
    ''' </summary>
    Private Sub frmWoodlot_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        e.Cancel = Not CloseProject()
        If e.Cancel Then Exit Sub

        ' WindowState is saved before the form is set to Normal, so the bounds read next are the
        ' restored ones and not the maximized ones. Load reads these five values back.
        rgkWoodlot.SetValue("ScreenMode", Convert.ToInt32(Me.WindowState))
        Me.WindowState = FormWindowState.Normal

        rgkWoodlot.SetValue("ScreenLeft", Me.Left)
        rgkWoodlot.SetValue("ScreenTop", Me.Top)
        rgkWoodlot.SetValue("ScreenWidth", Me.Width)
        rgkWoodlot.SetValue("ScreenHeight", Me.Height)
    End Sub

    ''' <summary>
    ''' AppPath is joined directly to AppExe, so it must end with a separator. Both a missing file
    ''' and any exception come back as text rather than being thrown, so the version strings are
    ''' always set.
    ''' </summary>
    Private Function GetVersionNumber(ByVal AppPath As String, ByVal AppExe As String) As String
        Try
            If File.Exists(AppPath & AppExe) Then
                Dim fv As FileVersionInfo = FileVersionInfo.GetVersionInfo(AppPath & AppExe)
                Return fv.FileDescription & ": " & fv.ProductVersion
            Else
                Return AppExe & ": Program not found!"
            End If
        Catch ex As Exception
            Return AppExe & ": " & ex.Message
        End Try
    End Function

    Private Sub GetVersionInfo()
        ' The sentinel default date means no build date was set. The executable's last write time
        ' is used instead.
        If VersionDate = #1/1/1900# Then
            Dim fi As New System.IO.FileInfo(My.Application.Info.DirectoryPath & "\" & My.Application.Info.AssemblyName & ".exe")
            VersionDate = fi.LastWriteTime
        End If
        VersionWoodlot = VersionType & My.Application.Info.Version.ToString & _
            " (" & VersionDate.ToString("MMMM d, yyyy", System.Globalization.DateTimeFormatInfo.InvariantInfo) & ")"
        VersionVDYP = GetVersionNumber(pathVDYP, "vdyp7console.exe")
        VersionTIPSY = GetVersionNumber(pathTIPSY, "btipsy.exe")
        VersionPLOTSY = GetVersionNumber(pathPlotsy, "Plotsy.exe")

        ' The library reports its version as an integer in hundredths. For example 123 becomes
        ' "Sindex: 1.23".
        Dim wRC As Integer = Sindex_VersionNumber()
        VersionSINDEX = "Sindex: " & (wRC / 100).ToString("0.00")
    End Sub

    Private Sub frmWoodlot_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' A parsable expiry date that has passed ends the process at once with End. An unparsable
        ' date only shows a message, and loading continues.
        If VersionExpires <> "" Then
            If IsDate(VersionExpires) Then
                If Now.Date > Convert.ToDateTime(VersionExpires) Then
                    MessageBox.Show("Please obtain the latest version of Woodlot for Windows.", "Beta Expired", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End
                End If
            Else
                MessageBox.Show("Invalid Expiry Date.", "Beta Expired", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End If

        ' CreateSubKey opens the current-user key, or creates it if it is absent. The three keys
        ' stay open in these fields for later reads and writes, including the placement save on
        ' closing.
        rgkWoodlot = My.Computer.Registry.CurrentUser.CreateSubKey(WoodlotCurUserKey)
        rgkRecentFiles = My.Computer.Registry.CurrentUser.CreateSubKey(WoodlotCurUserKey & "\Recent Files")
        rgkColumnWidths = My.Computer.Registry.CurrentUser.CreateSubKey(WoodlotCurUserKey & "\Column Widths")

        ' An empty ScreenMode means no placement has been saved yet, so the designer bounds are
        ' kept. The bounds are applied before WindowState so that restoring a maximized window
        ' returns to them, with a manual start position, as Mono centres the form after Load.
        If rgkWoodlot.GetValue("ScreenMode", "").ToString <> "" Then
            Me.StartPosition = FormStartPosition.Manual
            Me.Left = Convert.ToInt32(rgkWoodlot.GetValue("ScreenLeft", Me.Left))
            Me.Top = Convert.ToInt32(rgkWoodlot.GetValue("ScreenTop", Me.Top))
            Me.Width = Convert.ToInt32(rgkWoodlot.GetValue("ScreenWidth", Me.Width))
            Me.Height = Convert.ToInt32(rgkWoodlot.GetValue("ScreenHeight", Me.Height))

            ' The stored value is the integer written by FormClosing, and it is assigned back as a
            ' FormWindowState.
            Me.WindowState = rgkWoodlot.GetValue("ScreenMode", Convert.ToInt32(Me.WindowState))

        End If

        SetMainTitle()
        SetPaths()

        ' GetVersionInfo reads pathVDYP, pathTIPSY and pathPlotsy, and LoadCodes below reads
        ' pathProg, so these calls follow SetPaths.
        GetVersionInfo()
        ShowAbout()

        lblStat = Me.lblStatus
        lblStat.TextAlign = ContentAlignment.MiddleLeft

        tvwResultants.TreeViewNodeSorter = New icomparerSortResultants

        alignR.Alignment = StringAlignment.Far
        alignL.Alignment = StringAlignment.Near
        alignC.Alignment = StringAlignment.Center

        modShape.Display.MinMaxOk = False

        ' Off-screen bitmaps are sized to their panels as they are at load. Each Graphics object
        ' draws into its own bitmap, and all of these pairs are freed in the Disposed handler.
        bVRI = New Bitmap(pnlVRIimg.Width, pnlVRIimg.Height) : gVRI = Graphics.FromImage(bVRI)

        bE = New Bitmap(pnlForestE.Width, pnlForestE.Height) : gE = Graphics.FromImage(bE)
        bF = New Bitmap(pnlForestF.Width, pnlForestF.Height) : gF = Graphics.FromImage(bF)
        bGE = New Bitmap(pnlForestE.Width, pnlGraphE.Height) : gGE = Graphics.FromImage(bGE)
        gGE.CompositingQuality = CompositingQuality.HighQuality
        gGE.InterpolationMode = InterpolationMode.HighQualityBicubic
        gGE.SmoothingMode = SmoothingMode.HighQuality
        gGE.TextRenderingHint = Drawing.Text.TextRenderingHint.ClearTypeGridFit
        ' The graph surfaces get high-quality compositing, smoothing, interpolation and ClearType
        ' text. The forest and VRI surfaces keep default settings.
        bGF = New Bitmap(pnlForestF.Width, pnlGraphF.Height) : gGF = Graphics.FromImage(bGF)
        gGF.CompositingQuality = CompositingQuality.HighQuality
        gGF.InterpolationMode = InterpolationMode.HighQualityBicubic
        gGF.SmoothingMode = SmoothingMode.HighQuality
        gGF.TextRenderingHint = Drawing.Text.TextRenderingHint.ClearTypeGridFit

        ' Screen DPI divided by 96 gives the scale factors used for layout. At 120 dpi both are
        ' 1.25.
        XF = Convert.ToSingle(gGF.DpiX / 96.0)
        YF = Convert.ToSingle(gGF.DpiY / 96.0)

        fmtC.Alignment = StringAlignment.Center
        fmtL.Alignment = StringAlignment.Near
        fmtLM.Alignment = StringAlignment.Near
        fmtR.Alignment = StringAlignment.Far

        ' Centre vertically, except fmtLM, which anchors text to the bottom of its rectangle.
        fmtC.LineAlignment = StringAlignment.Center
        fmtL.LineAlignment = StringAlignment.Center
        fmtLM.LineAlignment = StringAlignment.Far
        fmtR.LineAlignment = StringAlignment.Center


        ShowToolbars()

        ''load codes
        LoadCodes(pathProg & "codes.dat")
        LoadSpecies(pathProg & "species.dat")
        LoadUtil(pathProg, "util*.dat")

        tslMapLabel.SelectedIndex = 1

        EnableAllReports()
        ShowThemes(Me.tslMapTheme)

        cmbDefaultBEC.Items.Clear()
        cmbDefaultBEC.Items.AddRange(cCode(ColCodeIdx(eCodes.BEC)).cItem)
        cmbBEC.Items.Clear()
        cmbBEC.Items.AddRange(cCode(ColCodeIdx(eCodes.BEC)).cItem)
        ' Replaces the second BEC entry with DefaultBEC, so the BEC code list needs at least two
        ' items.
        cmbBEC.Items.Item(1) = DefaultBEC

        cmbSilvi.Items.Clear()
        cmbSilvi.Items.AddRange(sSilviName)

        cmbPCmeth.Items.Clear()
        cmbPCmeth.Items.AddRange(sPCmeth)

        optSpeciesVRI.Checked = True

        ' CloseProject runs for its side effects before any command-line file is opened. Its
        ' result is ignored here.
        CloseProject()

        ProcessCmdline()

        ' CmdLine(0) is the program itself, so only the first argument is tested for a .wlt
        ' extension, in any case.
        If CmdLine.GetUpperBound(0) > 0 AndAlso CmdLine(1) <> "" AndAlso CmdLine(1).ToLower.EndsWith(".wlt") Then
            LoadWLTfile(CmdLine(1))
        End If

        If EnforMode Then tslMapTheme.Visible = True : tslMapLabel.Visible = True

    End Sub

    ''' <summary>
    ''' Splits the raw command line at unquoted spaces. Quote marks only switch quoting and are
    ''' dropped. For example "my app.exe" plan.wlt gives "my app.exe" and "plan.wlt". Two spaces in
    ''' a row yield an empty entry.
    ''' </summary>
    Private Sub ProcessCmdline()
        ReDim CmdLine(0) : CmdLine(0) = ""
        Dim bQuoted As Boolean = False
        For Each c As Char In Environment.CommandLine.ToCharArray
            Select Case c
                Case """"c 'quotes
                    bQuoted = Not bQuoted
                Case " "c 'spaces
                    If bQuoted Then
                        CmdLine(CmdLine.GetUpperBound(0)) &= c
                    Else
                        ReDim Preserve CmdLine(CmdLine.GetUpperBound(0) + 1)
                        CmdLine(CmdLine.GetUpperBound(0)) = ""
                    End If
                Case Else
                    CmdLine(CmdLine.GetUpperBound(0)) &= c
            End Select
        Next
    End Sub

    Private Sub cmbColFilter_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbColFilter.SelectedIndexChanged
        ' Index -1 means no selection, which clears the column filter.
        If cmbColFilter.SelectedIndex = -1 Then
            curColFilter = Nothing
        Else
            curColFilter = CType(cmbColFilter.SelectedItem, clsColFilter)
        End If

        If curScreen = eScreen.Tabular Then
            ' NewColFilter is a marker entry in the list. Choosing it opens the editor instead of
            ' redrawing the grid. The grid is only refreshed while the tabular screen is showing.
            If cmbColFilter.SelectedItem Is NewColFilter Then
                EditColumnFilter()
            Else
                ShowData(grd, chkFriendlyColHeaders.Checked, tsmHideNonFMLB.Checked, chkSelectedOnly.Checked, chkDesc.Checked)
            End If
        End If
    End Sub

    Private Sub cmbRowFilter_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbRowFilter.SelectedIndexChanged
        If cmbRowFilter.SelectedIndex = -1 Then
            curRowFilter = Nothing
        Else
            curRowFilter = CType(cmbRowFilter.SelectedItem, clsRowFilter)
        End If

        If curScreen = eScreen.Tabular Then
            ShowData(grd, chkFriendlyColHeaders.Checked, tsmHideNonFMLB.Checked, chkSelectedOnly.Checked, chkDesc.Checked)
        End If
    End Sub

    Private Sub cmdRowsEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRowsEdit.Click
        Dim frm As New frmFilterRows
        ' Columns are brought up to date before the dialog so the filters it offers see current
        ' data.
        UpdateAllColumns()
        frm.ShowRowFilter()
        frm.cmbRowFilter.SelectedIndex = Me.cmbRowFilter.SelectedIndex
        frm.ShowDialog()
        ' The dialog's combo index maps straight into cRowFilter, so both lists must share the
        ' same order. ShowRowFilters then refills this form's combo, and the form is disposed
        ' because ShowDialog leaves it alive.
        If frm.cmbRowFilter.SelectedIndex = -1 Then curRowFilter = Nothing Else curRowFilter = cRowFilter(frm.cmbRowFilter.SelectedIndex)
        ShowRowFilters()
        frm.Dispose()
    End Sub

    ''' <summary>
    ''' "25%" is stored as -250, so a percentage becomes a negative value in tenths of a percent,
    ''' clamped to -1000..0. Plain "1.5" becomes 15000, and negatives are clamped to 0. Text that is
    ''' not numeric gives 0. curChanges rises only when the stored value differs.
    ''' </summary>
    Friend Sub UpdateVarArea(ByRef val As Integer, ByVal txt As String)
        Dim newVal As Integer = 0

        If txt.Contains("%") Then
            txt = txt.Replace("%", "")
            If gIsNumeric(txt) Then
                newVal = Convert.ToInt32(Convert.ToDouble(txt) * -10)
                If newVal < -1000 Then newVal = -1000
                If newVal > 0 Then newVal = 0
            End If
        ElseIf gIsNumeric(txt) Then
            newVal = Convert.ToInt32(Convert.ToDouble(txt) * 10000)
            If newVal < 0 Then newVal = 0
        End If

        If newVal <> val Then
            val = newVal
            curChanges += 1
        End If
    End Sub

    ''' <summary>
    ''' Text that is not numeric stores -1. Otherwise the number is multiplied by scaler and rounded
    ''' by Convert.ToInt32, which rounds halves to even. For example "2.5" with scaler 10 gives 25.
    ''' </summary>
    Friend Sub UpdateVar(ByRef val As Integer, ByVal txt As String, Optional ByVal scaler As Double = 1)
        Dim newTree As Integer = -1

        If gIsNumeric(txt) Then newTree = Convert.ToInt32(Convert.ToDouble(txt) * scaler)

        If newTree <> val Then
            val = newTree
            curChanges += 1
        End If
    End Sub
    Friend Sub UpdateVar(ByRef val As String, ByVal txt As String)
        If txt <> val Then
            val = txt
            curChanges += 1
        End If
    End Sub

    ''' <summary>
    ''' Compares references, not contents, so only choosing a different item object counts as a
    ''' change.
    ''' </summary>
    Friend Sub UpdateVar(ByRef val As clsItem, ByVal cur As clsItem)
        If val IsNot cur Then
            val = cur
            curChanges += 1
        End If
    End Sub

    ''' <summary>
    ''' Writes the edit controls back into the resultant that ShowResultant put in pnlMapSmall.Tag.
    ''' When there is no current resultant or tag, it only clears the panel tags. Clearing the tags
    ''' makes a second call do nothing more.
    ''' </summary>
    Friend Sub HideResultant()
        If curResID = -1 Then GoTo NoCurRes
        If pnlMapSmall.Tag Is Nothing Then GoTo NoCurRes
        ' Snapshot of the project change count. Yields are rebuilt below only if one of the writes
        ' moved it.
        Dim num As Integer = cProject.tmpNumChanges

        Dim r As clsResultant = pnlMapSmall.Tag
        If r Is Nothing Then GoTo NoCurRes
        With r
            ' Undoes the bold font ShowResultant gives the current node.
            If .node IsNot Nothing Then .node.NodeFont = tvwResultants.Font

            PutColumn(curResID, eColumn.AreaExcludeReason, txtAreaExcludeReason.Text)
            PutColumn(curResID, eColumn.AreaGross, txtAreaGross.Text)
            PutColumn(curResID, eColumn.AreaExclude, txtAreaExcluded.Text)
            PutColumn(curResID, eColumn.AreaRoads, txtAreaRoads.Text)
            ' Line breaks are stored as "|" and double quotes as single quotes. ShowResultant
            ' turns "|" back into line breaks but leaves the quotes as they are.
            PutColumn(curResID, eColumn.Comment, txtComment.Text.Replace(vbNewLine, "|").Replace(ControlChars.Quote, "'"))
            Changed(.cStand.BEC, cmbBEC.SelectedItem)
            Changed(.cStand.BEC_subzone_variant, txtBEC_szone_var.Text)

            For c As Integer = 0 To cClassifiers.GetUpperBound(0)
                If cClassifiers(c) IsNot Nothing Then Changed(cClassifiers(c).ResultantItemID(curResID), cClassifiers(c).cmb.SelectedIndex)
            Next

            PutColumn(curResID, eColumn.CurAge, txtAge.Text)
            PutColumn(curResID, eColumn.SECTIONstandrotation, txtSiteIndexE.Text)
            PutColumn(curResID, eColumn.HarvAge, txtHarvE.Text)
            PutColumn(curResID, eColumn.SECTIONsilviculture, cmbSilvi.Text)

            PutColumnReForest(eColumn.NoHarvReason, .cStand.cReForest(0), txtNoHarvReason.Text)
            ' The regrowth delay comes from txtRegenDelaySame when ClearcutSame is selected, and
            ' from txtRegenDelayF otherwise.
            If cmbSilvi.SelectedIndex = eSilv.ClearcutSame Then PutColumnReForest(eColumn.RegenDelay, .cStand.cReForest(0), txtRegenDelaySame.Text) Else PutColumnReForest(eColumn.RegenDelay, .cStand.cReForest(0), txtRegenDelayF.Text)
            .cStand.cReForest(0).cForest = cmbReForest.SelectedItem
            PutColumn(curResID, eColumn.SECTIONstandrotation2, txtSiteIndexF.Text)
            PutColumn(curResID, eColumn.SECTIONstandrotationEnd2, txtHarvF.Text)

            .cStand.cReForest(0).PCMeth = CType(cmbPCmeth.SelectedIndex, ePCmeth)
            PutColumn(curResID, eColumn.PCPerc, txtPCPerc.Text)
            PutColumn(curResID, eColumn.PCNext, txtPCreentry.Text)

        End With

        If num <> cProject.tmpNumChanges Then PrepYields() : CheckAllYields()

NoCurRes:
        pnlGraphE.Tag = Nothing : pnlGraphF.Tag = Nothing
        pnlForestE.Tag = Nothing : pnlForestF.Tag = Nothing
        pnlMapSmall.Tag = Nothing
    End Sub

    ''' <summary>
    ''' With Save set, the area fields and FMLB choice are written first. The net area is then
    ''' recalculated, and every field is reread from its column, so the boxes show the stored form
    ''' of what was typed.
    ''' </summary>
    Friend Sub UpdateArea(ByVal Save As Boolean)
        If curResID = -1 Then Exit Sub

        If Save Then
            PutColumn(curResID, eColumn.AreaGross, txtAreaGross.Text)
            PutColumn(curResID, eColumn.AreaExclude, txtAreaExcluded.Text)
            PutColumn(curResID, eColumn.AreaRoads, txtAreaRoads.Text)
            Changed(grpFMLB.ResultantItemID(curResID), grpFMLB.cmb.SelectedIndex)
        End If
        CalcNetArea(curResID)

        txtAreaGross.Text = GetColumn(curResID, eColumn.AreaGross, False, False)
        txtAreaExcluded.Text = GetColumn(curResID, eColumn.AreaExclude, False, False)
        txtAreaRoads.Text = GetColumn(curResID, eColumn.AreaRoads, False, False)
        txtAreaNet.Text = GetColumn(curResID, eColumn.AreaNet, False, False)

        ' FMLB index 0 shows the road and partial-exclusion controls. The exclusion amount, its
        ' reason and the silviculture panel also need chkPartExclude.
        grpFMLB.cmb.SelectedIndex = grpFMLB.ResultantItemID(curResID)
        chkPartExclude.Visible = grpFMLB.cmb.SelectedIndex = 0
        txtAreaExcluded.Visible = chkPartExclude.Checked And grpFMLB.cmb.SelectedIndex = 0
        txtAreaExcludeReason.Visible = chkPartExclude.Checked And grpFMLB.cmb.SelectedIndex = 0
        lblAreaExcluded.Visible = chkPartExclude.Checked And grpFMLB.cmb.SelectedIndex = 0
        pnlSilvPC.Visible = chkPartExclude.Checked And grpFMLB.cmb.SelectedIndex = 0
        lblExreason.Visible = chkPartExclude.Checked And grpFMLB.cmb.SelectedIndex = 0
        txtAreaRoads.Visible = grpFMLB.cmb.SelectedIndex = 0
        lblArea3.Visible = grpFMLB.cmb.SelectedIndex = 0
        SetTempLand(curResID)
        UpdateNode(curResID)

    End Sub

    Friend Sub ShowResultant()
        ' The base year shown is the current calendar year unless the project sets ProjectBaseYear
        ' to something other than -1.
        Dim t As DateTime = Now
        Dim curYear As Integer = t.Year
        If cProject.ProjectBaseYear <> -1 Then curYear = cProject.ProjectBaseYear

        ' Three views: no stand and no resultant shows the project summary; a stand with no
        ' resultant shows that stand's summary; otherwise the resultant's own fields are shown.
        If curResID = -1 Then
            If curStandID = -1 Then
                'showsummary
                lblMapPolySub.Visible = False

                pnlArea.Visible = False
                pnlClass2.Visible = False
                pnlMapSmall.Visible = False
                pnlComments.Visible = False
                pnlVRI.Visible = False
                pnlExisting.Visible = False
                UpdateSummary()
                pnlSummary.Height = tabPolygon.Height - pnlSummary.Top - 20
                pnlSummary.Visible = True
                UpdateSilvi(False)
                Exit Sub
            End If

            lblMapPolySub.Text = GetColumnS(curStandID, eColumn.SECTIONresultantoutput, False, False)
            ' The piece count is shown only when the stand has more than one resultant. An upper
            ' bound of 2 gives " (3 pieces)".
            If cStand(curStandID).cResultants.GetUpperBound(0) > 0 Then lblMapPolySub.Text &= " (" & (cStand(curStandID).cResultants.GetUpperBound(0) + 1).ToString & " pieces)"
            lblMapPolySub.Visible = True

            pnlArea.Visible = False
            pnlClass2.Visible = False
            pnlMapSmall.Visible = False
            pnlComments.Visible = False
            pnlVRI.Visible = False
            pnlExisting.Visible = True
            pnlSummary.Height = pnlArea.Height
            UpdateSummaryStand(cStand(curStandID))
            ShowResultantStand(cStand(curStandID))
            pnlSummary.Visible = True
            Exit Sub
        End If
        'showresultant
        pnlSummary.Visible = False
        ' HideResultant later reads this tag to know which resultant to write back.
        pnlMapSmall.Tag = cResultant(curResID)

        With cResultant(curResID)
            lblMapPolySub.Text = GetColumn(curResID, eColumn.SECTIONresultantoutput, False, False)
            If cStand(curStandID).cResultants.GetUpperBound(0) > 0 Then lblMapPolySub.Text &= " (" & (cStand(curStandID).cResultants.GetUpperBound(0) + 1).ToString & " pieces)"

            lblMapPolySub.Visible = True

            'Area Box
            If tvwFontBold Is Nothing Then tvwFontBold = New Font(tvwResultants.Font, FontStyle.Bold)
            If .node IsNot Nothing Then .node.NodeFont = tvwFontBold : .node.EnsureVisible()
            txtAreaExcludeReason.Text = GetColumn(curResID, eColumn.AreaExcludeReason, False, False)

            ' False means redisplay only: the area boxes are filled from stored columns without
            ' writing anything.
            UpdateArea(False)

            ' The partial-exclusion box is ticked when the resultant's sub area is above zero.
            chkPartExclude.Checked = cResultant(curResID).calcArea(eArea.Sub) > 0

            'Class 2 - Silv
            If .cStand.BEC Is Nothing Then .cStand.BEC = DefaultBEC
            cmbBEC.SelectedItem = .cStand.BEC
            txtBEC_szone_var.Text = GetColumn(curResID, eColumn.BEC_Subzone_Variant, False, False)

            For c As Integer = 0 To cClassifiers.GetUpperBound(0)
                If cClassifiers(c) IsNot Nothing Then cClassifiers(c).cmb.SelectedIndex = cClassifiers(c).ResultantItemID(curResID)
            Next

            txtComment.Text = GetColumn(curResID, eColumn.Comment, False, False).Replace("|", vbNewLine)

            txtAge.Text = GetColumn(curResID, eColumn.CurAge, False, False)
            lblYear.Text = "(at base year: " & curYear.ToString("0000") & ")"
            txtSiteIndexE.Text = GetColumn(curResID, eColumn.SECTIONstandrotation, False, False)

            ShowResultantStand(.cStand)

            ShowSmallMap()
            pnlMapSmall.Visible = chkSmallMap.Checked
            pnlArea.Visible = True
            pnlClass2.Visible = True
            pnlComments.Visible = chkComments.Checked
            pnlVRI.Visible = chkVRI.Checked
        End With
    End Sub

    ''' <summary>
    ''' A HarvestAge of -1 means no age was entered, so one is computed and shown in brackets; an
    ''' entered age is shown bare. Results of 999 or more are status codes, not ages. For example
    ''' 1002 shows "[not]" with "below min. harv. vol.". A stand with YearEstablished 0 is reported
    ''' as not established without calling the calculation.
    ''' </summary>
    Private Sub ShowHarvAge(ByVal cStand As clsStand)
        If cStand.HarvestAge = -1 Then
            If cStand.YearEstablished = 0 Then
                txtHarvE.Text = "[not]"
                lblEharvErr.Text = "not established"
                lblEharvErr.Visible = True
            Else
                Dim ha As Integer = CalcHarvAgeNum(cStand, cStand.cExForest, cStand.cExYield, Nothing)
                If ha >= 999 Then
                    txtHarvE.Text = "[not]"
                    lblEharvErr.Visible = True
                    Select Case ha
                        Case 999 : lblEharvErr.Text = "999"
                        Case 1000 : lblEharvErr.Text = "calc yield?"
                        Case 1001 : lblEharvErr.Text = "no volume"
                        Case 1002 : lblEharvErr.Text = "below min. harv. vol."
                        Case 1003 : lblEharvErr.Text = "below min. harv. DBH"
                    End Select
                Else
                    lblEharvErr.Visible = False
                    txtHarvE.Text = "[" & ha.ToString & "]"
                End If
            End If
        Else
            lblEharvErr.Visible = False
            txtHarvE.Text = cStand.HarvestAge.ToString
        End If
    End Sub

End Class
