' Renders the small stand map into the off-screen bitmap bPolygon through gPolygon, which
' pnlPolygon's Paint handler copies to the screen, and handles the resultant, project, calculation
' and about screens of the main form. World coordinates become pixels through MinMaxPolygon and
' sclPolygon, and curResID names the current resultant, with -1 meaning none. On a tab change the
' outgoing screen is saved through SaveScreen before curScreen is switched and the new screen is
' shown. CalcAAC finds the largest volume that TestAAC accepts with a doubling-then-halving search
' and then builds the graph and reports. A timer polls VDYP runs, imports each finished one
' exactly once and starts the next.
Option Compare Text
Option Strict On
Imports System.Drawing.Drawing2D

Partial Public Class frmWoodlot
    Inherits Form

    '******************************** small map **********************************
    Private Sub DrawMapSmall(ByVal curtheme As modTheme.clsTheme, ByVal cShape As modFile.clsStandShape, cOtherParts() As modFile.clsStandShape, ByVal ResultantID As Integer)

        ' Nothing to draw: the bitmap is blanked and refreshed. Because "And" evaluates both
        ' sides, cOtherParts must be a real array, possibly empty, even when cShape is Nothing.
        If cShape Is Nothing And cOtherParts.GetUpperBound(0) = -1 Then
            gPolygon.Clear(Color.White)
            pnlPolygon.Refresh()
            Exit Sub
        End If

        UpdateTheme(curtheme, ResultantID)

        'clear background
        gPolygon.Clear(Color.White)

        ' The dashed grid pen is built on first use and kept for later calls: gray at alpha 64, so
        ' grid lines stay faint over the shapes.
        If dashpen Is Nothing Then
            dashpen = New Pen(Color.FromArgb(64, Color.Gray), 1)
            dashpen.DashStyle = DashStyle.Dash
        End If
        ' One path is shared by every shape; it is reset after each sibling stand part so that
        ' polygons do not pile up from one part into the next or into the main shape.
        Dim Apath As New GraphicsPath
        Dim Ari As Integer
        Dim mapLabel As String
        Dim Apoint(-1) As PointF, S As clsStandShape

        'fill in other stand parts
        For Each S In cOtherParts
            'allocate area for the points

            For Ari = 0 To S.cSegment.GetUpperBound(0)
                ' Each segment is one ring held as parallel X and Y arrays, so the point array is
                ' sized from X and the same index is used for Y.
                ReDim Apoint(S.cSegment(Ari).X.GetUpperBound(0))
                'place the points in the point array
                For AX = 0 To Apoint.GetUpperBound(0)
                    ' World to pixel: x is offset from minX and scaled, and y is flipped because
                    ' screen y grows downward. With minX 1000, maxY 9000 and scale 0.1, the point
                    ' (1500, 8000) lands at pixel (50, 100).
                    Apoint(AX).X = Convert.ToSingle(CDbl(S.cSegment(Ari).X(AX) - MinMaxPolygon.minX) * sclPolygon)
                    Apoint(AX).Y = Convert.ToSingle(CDbl(MinMaxPolygon.maxY - S.cSegment(Ari).Y(AX)) * sclPolygon)
                Next
                'add the polygon defined by apoint to the path
                Apath.AddPolygon(Apoint)
            Next

            'Draw the path to the screen
            gPolygon.FillPath(Brushes.WhiteSmoke, Apath)
            ' Sibling parts are drawn first, in neutral gray, so the current shape drawn
            ' afterwards sits on top of them.
            gPolygon.DrawPath(Pens.Gray, Apath)
            Apath.Reset()
        Next

        Dim lShape As clsStandShape


        'fill in shape
        If cShape IsNot Nothing Then
            lShape = cShape
            ' The current shape uses the same transform as the siblings, so the two line up in the
            ' same frame.
            For Ari = 0 To lShape.cSegment.GetUpperBound(0)
                'allocate area for the points
                ReDim Apoint(lShape.cSegment(Ari).X.GetUpperBound(0))
                'place the points in the point array
                For AX = 0 To Apoint.GetUpperBound(0)
                    Apoint(AX).X = Convert.ToSingle(CDbl(lShape.cSegment(Ari).X(AX) - MinMaxPolygon.minX) * sclPolygon)
                    Apoint(AX).Y = Convert.ToSingle(CDbl(MinMaxPolygon.maxY - lShape.cSegment(Ari).Y(AX)) * sclPolygon)
                Next
                'add the polygon defined by apoint to the path
                Apath.AddPolygon(Apoint)
            Next

            'Draw the path to the screen
            gPolygon.FillPath(curtheme.cProp(curtheme.ResultantIDX(ResultantID)).b, Apath)
            ' The theme's fill and outline are picked through ResultantIDX, which maps the
            ' resultant to its theme property entry.
            gPolygon.DrawPath(curtheme.cProp(curtheme.ResultantIDX(ResultantID)).p, Apath)

            ' The bounds test comes first so that a ResultantID past the end of IsSelected is
            ' never indexed. A selected shape gets the selection brush and pen painted over its
            ' theme colors.
            If IsSelected.GetUpperBound(0) >= ResultantID AndAlso IsSelected(ResultantID) Then
                gPolygon.FillPath(cPropSelected.b, Apath)
                gPolygon.DrawPath(cPropSelected.p, Apath)
            End If
        End If

        ' Only the path is disposed. dashpen and mapLabelFont are created once and kept across calls.
        Apath.Dispose()

        'draw grid
        Dim gridsize As Integer = 10000
        ' Grid lines fall every 10000 map units and are drawn only when that spacing exceeds 5
        ' pixels. At scale 0.001 they are 10 px apart and drawn; at 0.0004 they are 4 px apart and
        ' skipped.
        If gridsize * sclPolygon > 5 Then
            ' Integer division rounds minX down to a grid multiple, so the first line may sit left
            ' of the bitmap edge. For example, 123456 gives 120000.
            Dim Aminx As Integer = MinMaxPolygon.minX \ gridsize * gridsize
            ' The upper limit is the bitmap width in map units plus minX, rounded down to a grid
            ' multiple, plus one more step so the last line reaches past the right edge. With
            ' width 400 px, scale 0.002 and minX 123456, it is (200000 + 123456) \ 10000 = 32,
            ' plus 1, giving 330000.
            Dim Amaxx As Integer = ((CInt(bPolygon.Width / sclPolygon) + MinMaxPolygon.minX) \ gridsize + 1) * gridsize
            For Ax As Single = Aminx To Amaxx Step gridsize
                Dim AX2 As Single = CSng(CDbl(Ax - MinMaxPolygon.minX) * sclPolygon)
                gPolygon.DrawLine(dashpen, AX2, 0, AX2, bPolygon.Height)
            Next

            Dim Aminy As Integer = MinMaxPolygon.minY \ gridsize * gridsize
            Dim Amaxy As Integer = ((CInt(bPolygon.Height / sclPolygon) + MinMaxPolygon.minY) \ gridsize + 1) * gridsize
            ' Horizontal lines use the same maxY flip as the polygon points, so they line up with
            ' the drawn shapes.
            For Ay As Single = Aminy To Amaxy Step gridsize
                Dim AY2 As Single = CSng(CDbl(MinMaxPolygon.maxY - Ay) * sclPolygon)
                gPolygon.DrawLine(dashpen, 0, AY2, bPolygon.Width, AY2)
            Next
        End If

        'write label
        If mapLabelFont Is Nothing Then
            ' The label font is created once and kept across calls, like the dash pen.
            mapLabelFont = New Font("Forestry", 10)
        End If
        mapLabel = ""
        ' Label precedence: the resultant's override comes first, then the stand's VRI full label,
        ' then Poly_ID with SubPolygon plus the generated-label column. In both stored labels a
        ' backslash marks a line break.
        If cResultant(ResultantID).encMapLabelOverride = "" Then
            If cResultant(ResultantID).cStand.cVRI Is Nothing Then
                mapLabel = (cResultant(ResultantID).cStand.Poly_ID & " " & cResultant(ResultantID).SubPolygon).Trim
                mapLabel &= ControlChars.NewLine & GetColumn(ResultantID, eColumn.GeneratedLabel, False, False)
            Else
                mapLabel = cResultant(ResultantID).cStand.cVRI.encFullLabel.Replace("\", ControlChars.NewLine)
            End If
        Else
            mapLabel = cResultant(ResultantID).encMapLabelOverride.Replace("\", ControlChars.NewLine)
        End If
        ' The label is drawn last, at (2, 2), so the grid and shapes never cover it.
        gPolygon.DrawString(mapLabel, mapLabelFont, Brushes.Black, 2, 2)

        'display new image
        pnlPolygon.Refresh()

    End Sub

    Private Sub pnlPolygon_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlPolygon.Click
        ' Clicking the small map selects the tree node for the current resultant.
        SelectCurrentNode()
    End Sub

    Private Sub pnlPolygon_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlPolygon.Paint
        ' Paint only copies the prebuilt bitmap. The map itself is drawn elsewhere, and
        ' pnlPolygon.Refresh triggers this copy. Before the bitmap exists, nothing is painted.
        If bPolygon IsNot Nothing Then
            e.Graphics.DrawImageUnscaled(bPolygon, 0, 0)
        End If
    End Sub

    Private Sub cmbClassifier_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbClassifier.SelectedIndexChanged
        ' Only focused changes rebuild the tree, so setting SelectedIndex from code, without
        ' focus, leaves the tree alone.
        If cmbClassifier.Focused Then
            AddNodesToTreeview(-1)
        End If
    End Sub


    Private Sub cmbSort_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbSortOrder.SelectedIndexChanged
        ' The data is re-sorted first (skipped when the mode is unchanged), then the tree is
        ' re-sorted every time, behind a pending status message.
        SortResultants(cmbSortOrder.SelectedIndex, False)
        Dim msg = AddMsg("Refreshing Tree", eMsgTyp.PendingTask, True)
        tvwResultants.Sort()
        AddMsgComplete(msg, "", True)
    End Sub

    Private Sub SortResultants(ByVal newSortMode As Integer, Optional ByVal ForceSort As Boolean = False)
        ' globalSortMode remembers the last mode, so a repeated selection costs nothing unless
        ' ForceSort is passed.
        If ForceSort OrElse globalSortMode <> newSortMode Then
            Dim msg = AddMsg("Sorting polygons", eMsgTyp.PendingTask, True)
            globalSortMode = newSortMode

            ' Sort settings go back to their defaults each time: one key, no text comparison. Mode
            ' 1 alone switches to three keys with keys 1 and 2 compared as text; modes 0, 2 and 3
            ' keep the defaults.
            curSortAmt = 1
            usetxtsort(0) = False
            usetxtsort(1) = False
            usetxtsort(2) = False
            Select Case globalSortMode
                Case 0
                Case 1
                    curSortAmt = 3
                    usetxtsort(1) = True
                    usetxtsort(2) = True
                Case 2
                Case 3
            End Select

            ' Every resultant is passed to SortPolygon after the sort settings above are in place.
            For cResultantID = 0 To cResultant.GetUpperBound(0)
                SortPolygon(cResultantID)
            Next
            AddMsgComplete(msg, "", True)
        End If
    End Sub

    Private Sub UpdateLayout()

        ' The VRI and comment panels stay hidden with no current resultant, even when their boxes
        ' are checked.
        pnlVRI.Visible = chkVRI.Checked And curResID <> -1
        pnlComments.Visible = chkComments.Checked And curResID <> -1

        pnlMapSmall.Visible = chkSmallMap.Checked

        pnlSummary.Location = pnlArea.Location
        Dim vert_spacing As Integer = 4
        ' Panels stack under the small map with 4 px gaps, and only checked panels advance
        ' nexttop. With the map at top 10 and height 200, comments start at 214; if comments are
        ' 100 tall, VRI starts at 318.
        Dim nexttop As Integer = pnlMapSmall.Top + pnlMapSmall.Height + vert_spacing

        If chkComments.Checked Then
            pnlComments.Top = nexttop
            nexttop += pnlComments.Height + vert_spacing
        End If
        If chkVRI.Checked Then
            pnlVRI.Top = nexttop
            nexttop += pnlVRI.Height + vert_spacing
        End If

        ' The existing-stand and silviculture panels share one row below the stacked panels.
        pnlExisting.Top = nexttop
        pnlSilvReforest.Top = nexttop

        pnlGraphE.Visible = chkYieldGraph.Checked
        pnlGraphF.Visible = chkYieldGraph.Checked

        ' Each column's height is fitted to the bottom of its last shown child, the graph panel or
        ' the forest panel, plus 1 px.
        If chkYieldGraph.Checked Then
            pnlSilvReforest.Height = pnlGraphF.Height + pnlGraphF.Top + 1
            pnlExisting.Height = pnlGraphE.Height + pnlGraphE.Top + 1
        Else
            pnlSilvReforest.Height = pnlForestF.Top + pnlForestF.Height + 1
            pnlExisting.Height = pnlForestE.Top + pnlForestE.Height + 1
        End If
        pnlComments.Left = pnlArea.Left
        pnlVRI.Left = pnlArea.Left
        pnlExisting.Left = pnlArea.Left
        ' The reforestation column is right-aligned to the small map's right edge.
        pnlSilvReforest.Left = pnlMapSmall.Left + pnlMapSmall.Width - pnlSilvReforest.Width 'need to use maximum width!
        pnlSilvReforest.Top = pnlExisting.Top

        ' The four silviculture panels overlap at one position and size; UpdateSilvi decides which
        ' one is visible.
        pnlSilvNo.Location = pnlSilvReforest.Location
        pnlSilvPC.Location = pnlSilvReforest.Location
        pnlSilvSame.Location = pnlSilvReforest.Location
        pnlSilvNo.Width = pnlSilvReforest.Width
        pnlSilvNo.Height = pnlExisting.Height
        pnlSilvPC.Size = pnlSilvNo.Size
        pnlSilvSame.Size = pnlSilvNo.Size

        If chkVRI.Checked Then
            ' pnlMapSmall.Tag holds the current clsResultant. When the tag is empty, the VRI panel
            ' is drawn with Nothing.
            If pnlMapSmall.Tag IsNot Nothing Then UpdatePanelVRI(bVRI, gVRI, pnlVRIimg, CType(pnlMapSmall.Tag, clsResultant).cStand.cVRI, optVRIvol175.Checked) Else UpdatePanelVRI(bVRI, gVRI, pnlVRIimg, Nothing, optVRIvol175.Checked)
        End If
    End Sub

    Private Sub ListUtil()
        cmbUtilization.Items.Clear()
        Dim DefaultUtil As String = "2G"

        ' A default utilization from the other coast/interior region is dropped, and the first
        ' entry for this region whose code matches DefaultUtil (case-insensitive) takes its place.
        ' If none matches, the default stays Nothing.
        If cProject.DefaultUtilizationFile IsNot Nothing AndAlso cProject.DefaultUtilizationFile.CstInt <> cProject.CoastInterior Then
            cProject.DefaultUtilizationFile = Nothing
        End If
        If cProject.DefaultUtilizationFile Is Nothing Then
            For X As Integer = 0 To cUtilization.GetUpperBound(0)
                If cUtilization(X).CstInt = cProject.CoastInterior AndAlso String.Compare(cUtilization(X).Code, DefaultUtil, True) = 0 Then
                    cProject.DefaultUtilizationFile = cUtilization(X)
                    Exit For
                End If
            Next
        End If

        ' curID counts only the entries added to the combo, so SelID is a combo index rather than
        ' a cUtilization index. With regions C, I, C and the default at cUtilization(2), SelID is
        ' 1.
        Dim SelID As Integer = -1
        Dim curID As Integer = -1
        For cUtilID = 0 To cUtilization.GetUpperBound(0)
            If cUtilization(cUtilID).CstInt = cProject.CoastInterior Then
                curID += 1
                cmbUtilization.Items.Add(cUtilization(cUtilID))
                If cProject.DefaultUtilizationFile Is cUtilization(cUtilID) Then
                    SelID = curID
                End If
            End If
        Next
        ' An index of -1 leaves the combo with no selection.
        cmbUtilization.SelectedIndex = SelID

        ' The species list is refreshed from here only when no utilization ended up selected.
        If SelID = -1 Then
            ListSpecies()
        End If
    End Sub

    Private Sub ListSpecies(Optional ByVal Mode As Integer = -1)
        ' Static keeps the last chosen screen between calls, so ListSpecies() with the default -1
        ' redraws the same view.
        Static SpeciesScreen As Integer = 0

        'Mode
        '0 = VRI
        '1 = VDYP
        '2 = TIPSY

        If Mode <> -1 Then
            SpeciesScreen = Mode
        End If
        lsvSpecies.Items.Clear()
        lsvSpecies.Columns.Clear()

        ' The warning appears only on the VDYP and TIPSY views when no region is set, because
        ' their extra columns are region-specific.
        lblSpeciesError.Visible = cProject.CoastInterior = eCstInt.none And SpeciesScreen <> 0
        Select Case SpeciesScreen
            Case 0
                lsvSpecies.Columns.Add("Code", 50)
                lsvSpecies.Columns.Add("Name", 150)
                lsvSpecies.Columns.Add("Latin", 150)
                lsvSpecies.Columns.Add("VDYP", 50)
                lsvSpecies.Columns.Add("TIPSY", 50)
                lsvSpecies.Columns.Add("Deciduous", 50)
                lsvSpecies.Columns.Add("Non-Commercial", 50)
                For X As Integer = 0 To cSpecVRI.GetUpperBound(0)
                    Dim lItm As ListViewItem = lsvSpecies.Items.Add(cSpecVRI(X).Code)
                    lItm.SubItems.Add(cSpecVRI(X).Name)
                    lItm.SubItems.Add(cSpecVRI(X).Latin)
                    If cSpecVRI(X).cSpecVDYP Is Nothing Then
                        lItm.SubItems.Add("--")
                    Else
                        lItm.SubItems.Add(cSpecVRI(X).cSpecVDYP.Code)
                    End If
                    If cSpecVRI(X).cSpecTIPSY Is Nothing Then
                        lItm.SubItems.Add("--")
                    Else
                        lItm.SubItems.Add(cSpecVRI(X).cSpecTIPSY.Code)
                    End If
                    If cSpecVRI(X).Deciduous = True Then
                        lItm.SubItems.Add("Decid")
                    Else
                        lItm.SubItems.Add("--")
                    End If
                    If cSpecVRI(X).NonCommercial = True Then
                        lItm.SubItems.Add("NC")
                    Else
                        lItm.SubItems.Add("--")
                    End If

                Next

            Case 1
                lsvSpecies.Columns.Add("Code", 50)
                lsvSpecies.Columns.Add("Name", 150)
                lsvSpecies.Columns.Add("Util.", 50)
                lsvSpecies.Columns.Add("Spc.Grp.", 50)
                lsvSpecies.Columns.Add("Sindex", 50)
                lsvSpecies.Columns.Add("Curve Name", 150)

                For X As Integer = 0 To cSpecVDYP.GetUpperBound(0)
                    Dim lItm As ListViewItem = lsvSpecies.Items.Add(cSpecVDYP(X).Code)
                    lItm.SubItems.Add(cSpecVDYP(X).Name)
                    ' With no region set, VDYP rows carry only code and name. The utilization cell
                    ' shows ??? when no utilization is selected.
                    If cProject.CoastInterior <> eCstInt.none Then
                        If cmbUtilization.SelectedItem Is Nothing Then
                            lItm.SubItems.Add("???")
                        Else
                            Dim cUtil As clsUtilization = CType(cmbUtilization.SelectedItem, clsUtilization)
                            lItm.SubItems.Add(cUtil.UtilBySpecGroup(cSpecVDYP(X).SpeciesGroupID))
                        End If
                        lItm.SubItems.Add(SpeciesGroupVDYP(cSpecVDYP(X).SpeciesGroupID))

                        lItm.SubItems.Add(cSpecVDYP(X).HeightCurve(cProject.CoastInterior))
                        ' The curve name is added only when a site-index entry exists for the
                        ' region, so such rows end one cell short.
                        If cSpecVDYP(X).SIndex(cProject.CoastInterior) IsNot Nothing Then
                            lItm.SubItems.Add(cSpecVDYP(X).SIndex(cProject.CoastInterior).CurveName)
                        End If

                    End If
                Next

            Case 2
                lsvSpecies.Columns.Add("Code", 50)
                lsvSpecies.Columns.Add("Name", 150)
                lsvSpecies.Columns.Add("Util.", 50)
                lsvSpecies.Columns.Add("G.W.", 50)
                lsvSpecies.Columns.Add("Volume", 50)
                lsvSpecies.Columns.Add("Sindex", 50)
                lsvSpecies.Columns.Add("Curve Name", 150)


                For X As Integer = 0 To cSpecTIPSY.GetUpperBound(0)
                    Dim lItm As ListViewItem = lsvSpecies.Items.Add(cSpecTIPSY(X).Code)
                    lItm.SubItems.Add(cSpecTIPSY(X).Name)
                    If cProject.CoastInterior <> eCstInt.none Then
                        ' The TIPSY utilization value for the region is converted to an Integer
                        ' and used as an index into sUtiliz. GW is shown with no decimals.
                        lItm.SubItems.Add(sUtiliz(CInt(cSpecTIPSY(X).Utilization(cProject.CoastInterior))))
                        lItm.SubItems.Add(cSpecTIPSY(X).GW.ToString("0"))
                        lItm.SubItems.Add(cSpecTIPSY(X).VolumeCurve(cProject.CoastInterior))


                        lItm.SubItems.Add(cSpecTIPSY(X).HeightCurve(cProject.CoastInterior))
                        If cSpecTIPSY(X).SIndex(cProject.CoastInterior) IsNot Nothing Then
                            lItm.SubItems.Add(cSpecTIPSY(X).SIndex(cProject.CoastInterior).CurveName)
                        End If

                    End If
                Next
        End Select
    End Sub

    Private Sub optSpeciesVRI_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optSpeciesVRI.CheckedChanged
        ' CheckedChanged fires on both the button being unchecked and the one being checked; only
        ' the newly checked button reloads the list.
        If optSpeciesVRI.Checked Then
            ListSpecies(0)
        End If
    End Sub

    Private Sub optSpeciesVDYP_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optSpeciesVDYP.CheckedChanged
        If optSpeciesVDYP.Checked Then
            ListSpecies(1)
        End If
    End Sub

    Private Sub optSpeciesTIPSY_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optSpeciesTIPSY.CheckedChanged
        If optSpeciesTIPSY.Checked Then
            ListSpecies(2)
        End If
    End Sub

    ''' <summary>
    ''' Runs on each tick: refreshes the status display and then looks for VDYP runs whose process
    ''' has exited but whose yields have not been imported.
    ''' </summary>
    Private Sub timVDYP_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timVDYP.Tick
        ShowVDYPstatus()

        'check on all running files to see if yields have been created yet
        For cVDYPid = 0 To cVDYP.GetUpperBound(0)
            With cVDYP(cVDYPid)
                ' imported is set before the CSV is read, so later ticks skip this run. "And"
                ' evaluates both sides, but sd is already known to be non-null there.
                If .sd IsNot Nothing AndAlso .sd.HasExited And .imported = False Then

                    'ok its done. find out how long it took us per percentage point
                    timVDYP.Enabled = False

                    ' The whole run's elapsed time is spread over the progress maximum and saved
                    ' under VDYP-TimePer. For example, 30000 ms over a maximum of 100 gives 300.
                    Dim s As Double = (Now - VDYPstart).TotalMilliseconds

                    proPercent1.Value = proPercent1.Maximum
                    VDYPtimePer = CInt(s / proPercent1.Maximum)

                    ' A result below 1, which happens when the elapsed milliseconds are fewer than
                    ' Maximum, falls back to 150.
                    If VDYPtimePer < 1 Then VDYPtimePer = 150

                    rgkWoodlot.SetValue("VDYP-TimePer", VDYPtimePer)
                    cVDYP(cVDYPid).imported = True

                    'looks like its done.

                    Dim msg = AddMsg("Importing Yields", eMsgTyp.PendingTask, True)
                    ' The yields CSV is read before the error file, then the tree is refreshed and
                    ' the next queued run is started.
                    ReadVDYPcsv(cVDYPid)
                    ReadVDYPerr(cVDYPid)
                    AddMsgComplete(msg, "", True)
                    proPercent1.Visible = False
                    tvwResultants.Refresh()


                    'starts the next one if required
                    StartNextVDYP()
                End If
            End With
        Next
    End Sub

    Private Sub cmbCoastInterior_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbCoastInterior.SelectedIndexChanged
        ' Index 1 is coast and index 2 is interior; any other index, including -1, means no
        ' region, which also turns the label light coral.
        Select Case cmbCoastInterior.SelectedIndex
            Case 1
                cProject.CoastInterior = eCstInt.Coast
            Case 2
                cProject.CoastInterior = eCstInt.Interior
            Case Else
                cProject.CoastInterior = eCstInt.none
        End Select

        If cProject.CoastInterior = eCstInt.none Then
            lblCoastInt.BackColor = Color.LightCoral
        Else
            lblCoastInt.BackColor = Color.Empty
        End If

        ' The utilization list depends on the region, so it is rebuilt every time the region
        ' changes.
        ListUtil()

    End Sub


    ' '******************************** Existing / Reforestation / Silvi *********************************
    Private Sub UpdateSilvi(ByVal Save As Boolean)
        ' Every panel requires a current resultant and the first entry of grpFMLB's combo. Which
        ' silviculture panel shows is decided by comparing cmbSilvi's index with the eSilv values.
        pnlExisting.Visible = curResID <> -1 AndAlso grpFMLB.cmb.SelectedIndex = 0
        pnlSilvNo.Visible = curResID <> -1 AndAlso (cmbSilvi.SelectedIndex = eSilv.DontHarvest And grpFMLB.cmb.SelectedIndex = 0)
        pnlSilvSame.Visible = curResID <> -1 AndAlso (cmbSilvi.SelectedIndex = eSilv.ClearcutSame And grpFMLB.cmb.SelectedIndex = 0)
        pnlSilvReforest.Visible = curResID <> -1 AndAlso (cmbSilvi.SelectedIndex = eSilv.ClearcutNew And grpFMLB.cmb.SelectedIndex = 0)
        pnlSilvPC.Visible = curResID <> -1 AndAlso (cmbSilvi.SelectedIndex = eSilv.PartialCut And grpFMLB.cmb.SelectedIndex = 0)

        ' The map is redrawn before the no-resultant exit, so it also runs when curResID is -1;
        ' ShowSmallMap itself draws nothing then.
        ShowSmallMap()

        If curResID = -1 Then Exit Sub

        If Save Then
            ' The chosen silviculture is stored on the stand's first reforestation entry only.
            cResultant(curResID).cStand.cReForest(0).Silvi = CType(cmbSilvi.SelectedIndex, eSilv)
        End If
    End Sub



    Private Sub ShowSmallMap()
        ' The other resultants of the same stand are gathered, matched by reference so the current
        ' one is excluded. The array grows by one per shape found.
        Dim cOtherShapes(-1) As clsStandShape

        If curResID <> -1 AndAlso chkSmallMap.Checked Then
            For Each myResultant In cResultant(curResID).cStand.cResultants
                If (Not myResultant Is cResultant(curResID)) And myResultant.cShape IsNot Nothing Then
                    ReDim Preserve cOtherShapes(cOtherShapes.GetUpperBound(0) + 1)
                    cOtherShapes(cOtherShapes.GetUpperBound(0)) = myResultant.cShape
                End If
            Next
            ' The shape to highlight is the resultant's own shape, else the stand's shape, else
            ' Nothing with only the siblings.
            If cResultant(curResID).cShape IsNot Nothing Then
                ShowMap(cResultant(curResID).cShape, cOtherShapes, curResID)
            Else
                If cResultant(curResID).cStand.cShape IsNot Nothing Then
                    ShowMap(cResultant(curResID).cStand.cShape, cOtherShapes, curResID)
                Else
                    ShowMap(Nothing, cOtherShapes, curResID)
                End If
            End If
        End If
    End Sub

    Private Sub cmbSilvi_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbSilvi.SelectedIndexChanged
        ' The selection is saved first, so that SetTempLand, UpdateNode and the stand display all
        ' see the new silviculture.
        UpdateSilvi(True)

        If curResID = -1 Then Exit Sub

        SetTempLand(curResID)
        UpdateNode(curResID)

        If curResID <> -1 Then ShowResultantStand(cResultant(curResID).cStand)
    End Sub


    '******************************** Calculations *********************************
    Private Sub cmdCalculate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCalculate.Click
        CalcAAC()
    End Sub

    Private Sub CalcAAC()

        ' AAClow -1 means no volume was typed, so the search runs. bitval starts at 2^13 = 8192,
        ' and the doubling phase steps by 16384.
        Dim AAClow As Integer = -1
        Dim aaciterations As Integer = 13
        Dim bitval As Integer = CInt(2 ^ aaciterations)
        Changed(cProject.AutoAAC, (chkCalcRate.Checked))
        Changed(cProject.ConiferOnly, (chkConifer.Checked))
        Changed(cProject.DisablePC, (chkDisPC.Checked))

        Dim msg = AddMsg("Calculating AAC", eMsgTyp.PendingTask, True)
        proPercent1.Visible = True
        proPercent1.Minimum = 0
        proPercent1.Value = 0
        proPercent1.Maximum = aaciterations

        ' Manual mode uses the typed volume; CDbl then CInt rounds any decimals.
        If chkCalcRate.Checked = False AndAlso gIsNumeric(txtVolToCut.Text) Then AAClow = CInt(CDbl(txtVolToCut.Text))
        If AAClow = -1 Then
            txtVolToCut.Text = "TBA"
            ' Doubling phase: the code steps by 16384 until TestAAC fails, then backs off by 8192
            ' to the middle of the last step. If 16384 already fails, it starts from 8192.
            AAClow = bitval + bitval
            While TestAAC(AAClow, True, False)
                AAClow += bitval + bitval
            End While
            AAClow -= bitval
            ' Halving phase: the code adds 2^bitPos on a pass and subtracts it on a fail, for 4096
            ' down to 1. If volumes up to 20000 pass, it stops at 32768, goes to 24576, and after
            ' 13 steps ends at 20001.
            For bitPos As Integer = aaciterations - 1 To 0 Step -1
                ' bitPos runs from 12 down to 0, so the progress value stays between 1 and
                ' aaciterations, within Maximum.
                proPercent1.Value = aaciterations - bitPos
                If aaciterations - bitPos - 1 > 0 Then proPercent1.Value = aaciterations - bitPos - 1
                proPercent1.Value = aaciterations - bitPos
                ' DoEvents lets the form repaint the progress bar between the long TestAAC calls.
                Application.DoEvents()
                bitval = CInt(2 ^ bitPos)
                If TestAAC(AAClow, True, False) Then
                    AAClow += bitval
                Else
                    AAClow -= bitval
                End If
            Next
            ' The final check removes the last +1 when that value fails: 20001 becomes 20000. If
            ' every test fails, the walk bottoms out at 1 and this check brings it to 0.
            If TestAAC(AAClow, True, False) = False Then AAClow -= bitval

        End If
        Changed(cProject.AAC, AAClow)
        If cProject.AAC = -1 Then
            txtVolToCut.Text = "TBA"
        Else
            txtVolToCut.Text = cProject.AAC.ToString("#,0")
        End If
        AddMsgComplete(msg, "", True)
        AddMsg("AAC = " & AAClow.ToString("#,##0"), eMsgTyp.info, True)
        ' A result above zero gets one full TestAAC run with the other flag pair, then the graph
        ' and every report are rebuilt. Zero or less only gets the error message.
        If AAClow > 0 Then
            TestAAC(AAClow, False, True)
            CreateWoodlotGraph(picCalc, lblYieldXAxisMin, lblYieldXAxisMax, lblYieldYAxisMax)
            CreateAreaVolumeSummary()
            CreateReportConstraints()
            CreateReportOrder()
            CreateReportPriority()
            CreateReportInfo()
            CreateReportSkipped()
            CreateReportIssues()
            ' The graph timer starts and the deferred-resize flag is cleared, the same pairing
            ' used in picCalc_Resize and UpdateScreen.
            timGraph.Enabled = True
            resizeWoodlotGraph = False
            UpdateHarvestReport(lsvCalc)
            cmdPlotsyW.Enabled = True
            tsmGraphTimeVolume.Enabled = True
        Else
            AddMsg("The Volume to Cut must be greater than zero!", eMsgTyp.err, True)
        End If
        proPercent1.Visible = False
        txtVolToCut.BackColor = SystemColors.Window
        cmdCalculate.BackColor = SystemColors.ButtonFace

        EnableButtons()
    End Sub

    Friend Sub SaveScreen()
        ' Called while curScreen still names the outgoing tab. The map and calculation screens
        ' have nothing to save.
        Select Case curScreen
            Case eScreen.Project
                HideProject()
                SetMainTitle()
                CheckAllYields()
            Case eScreen.Resultant
                HideResultant()
            Case eScreen.Tabular
                FinishEdit()
                SaveColumnWidths()
            Case eScreen.Map

            Case eScreen.Calculation
        End Select
    End Sub

    Friend Sub UpdateScreen(ByVal save As Boolean)
        If save Then SaveScreen()

        ' The tab index is cast straight to eScreen, so the tab order must match the enum's order.
        curScreen = CType(tabsWoodlot.SelectedIndex, eScreen)

        Select Case curScreen
            Case eScreen.Project
                ShowProject()
            Case eScreen.Resultant
                UpdateLayout()
                ShowResultant()
            Case eScreen.Tabular
                ShowData(grd, chkFriendlyColHeaders.Checked, tsmHideNonFMLB.Checked, chkSelectedOnly.Checked, chkDesc.Checked)
            Case eScreen.Map
                ReDrawMap(-1)
            Case eScreen.Calculation
                chkConifer.Checked = cProject.ConiferOnly
                chkDisPC.Checked = cProject.DisablePC
                chkCalcRate.Checked = cProject.AutoAAC
                If cProject.AAC = -1 Then
                    txtVolToCut.Text = "TBA"
                Else
                    txtVolToCut.Text = cProject.AAC.ToString("#,0")
                End If


                ' A graph resize that happened while the calculation tab was hidden is carried out
                ' here.
                If resizeWoodlotGraph Then
                    CreateWoodlotGraph(picCalc, lblYieldXAxisMin, lblYieldXAxisMax, lblYieldYAxisMax)
                    timGraph.Enabled = True
                    resizeWoodlotGraph = False
                End If
                ShowConstraints()
                ShowPriorities()
                ShowHarvestOrder(Nothing)
                UpdateHarvestReport(lsvCalc)
        End Select

        EnableButtons()
    End Sub

    Private Sub tabsWoodlot_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabsWoodlot.SelectedIndexChanged
        UpdateScreen(True)
    End Sub

    Private Sub optReport_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optReportAge.CheckedChanged, optReportPoly.CheckedChanged, optReportArea.CheckedChanged, optReportInput.CheckedChanged, optReportInfo.CheckedChanged, optReportConstraints.CheckedChanged, optReportOrder.CheckedChanged, optReportPriority.CheckedChanged, optReportVolume.CheckedChanged, optReportIssues.CheckedChanged, optReportSkipped.CheckedChanged
        ' One handler serves all report buttons. Only the checked button acts, and its Tag holds
        ' the eReport value.
        If CType(sender, RadioButton).Checked Then
            cProject.eReportMode = CType(CType(sender, RadioButton).Tag, eReport)
            UpdateHarvestReport(lsvCalc)
        End If
    End Sub

    Private Sub chkAdvanced_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAdvanced.CheckedChanged
        cProject.ReportAdv = chkAdvanced.Checked
        UpdateHarvestReport(lsvCalc)
    End Sub


    ' ''******************************** about *********************************
    Private Sub tsmAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmAbout.Click
        ' The about form is shown modally and released once the dialog closes. timAbout closes and
        ' releases any instance it finds and disables itself on its first tick.
        If fAbout Is Nothing Then fAbout = New frmAbout
        fAbout.ShowDialog()
        fAbout.Close()
        fAbout.Dispose()
        fAbout = Nothing
    End Sub

    Private Sub timAbout_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timAbout.Tick
        timAbout.Enabled = False
        If fAbout IsNot Nothing Then
            fAbout.Close()
            fAbout.Dispose()
            fAbout = Nothing
        End If
    End Sub

    Private Sub cmdPlotsyW_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPlotsyW.Click, tsmGraphTimeVolume.Click
        PlotWoodlotGraph()
    End Sub

    Private Sub picCalc_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles picCalc.Resize
        ' A hidden picture box is not redrawn; the flag defers the work until UpdateScreen shows
        ' the calculation tab.
        If picCalc.Visible Then
            CreateWoodlotGraph(picCalc, lblYieldXAxisMin, lblYieldXAxisMax, lblYieldYAxisMax)
            timGraph.Enabled = True
            resizeWoodlotGraph = False
        Else
            resizeWoodlotGraph = True
        End If
    End Sub

    Private Sub tsmCopyTable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmCopyTable.Click
        Dim bufStr As New System.Text.StringBuilder
        'here is how to copy data from a table.
        Select Case curScreen
            ' The copied table depends on the screen. The map screen matches its own empty case,
            ' so it copies nothing and shows no warning; only screens outside these cases reach
            ' the warning.
            Case eScreen.Project
                Clipboard.Clear()
                ListviewToText(bufStr, lsvSpecies)
                Clipboard.SetText(bufStr.ToString)
            Case eScreen.Map
            Case eScreen.Resultant
                Clipboard.Clear()
                ListviewToText(bufStr, lsvSummary)
                Clipboard.SetText(bufStr.ToString)
            Case eScreen.Tabular
                Clipboard.Clear()
                GridToText(bufStr, grd)
                ' Square brackets are removed from grid text before it goes to the clipboard.
                bufStr.Replace("[", "")
                bufStr.Replace("]", "")
                Clipboard.SetText(bufStr.ToString)
            Case eScreen.Calculation
                Clipboard.Clear()
                ListviewToText(bufStr, lsvCalc)
                Clipboard.SetText(bufStr.ToString)
            Case Else
                AddMsg("No table on this screen", eMsgTyp.warn, True)
        End Select
    End Sub


End Class
