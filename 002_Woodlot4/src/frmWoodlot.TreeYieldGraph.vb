' Drives the woodlot form's results tree and draws the yield graph for the selected stand. Tree
' events decode node names ("R" plus a number for a resultant, "S" plus a number for a stand) into
' curResID and curStandID, then call ShowResultant and EnableButtons. ShowResultantStand copies a
' stand's first reforestation entry into the controls and redraws the existing-forest panel and
' its yield graph. calcGraphMax sets the shared axis maxima and pixel scale factors, and
' updateYieldGraph calls it on demand. updateYieldGraph reads its clsYield from the panel's Tag,
' so the Tag must be set before the call. Option Compare Text makes the "R" and "S" name tests
' case-insensitive.
Option Compare Text

Partial Public Class frmWoodlot
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only cReForest(0) is shown. With no reforestation entries, the silviculture combo is cleared
    ''' instead.
    ''' </summary>
    Private Sub ShowResultantStand(ByVal cStand As clsStand)
        ShowHarvAge(cStand)
        If cStand.cReForest.GetUpperBound(0) > -1 Then
            ' UpdateSilvi is called directly only when the combo already shows this silviculture.
            ' Otherwise only the index is assigned.
            If cmbSilvi.SelectedIndex = cStand.cReForest(0).Silvi Then
                UpdateSilvi(False)
            Else
                cmbSilvi.SelectedIndex = cStand.cReForest(0).Silvi
            End If
            txtNoHarvReason.Text = GetColumnReForest(eColumn.NoHarvReason, cStand.cReForest(0))

            ' The same regeneration delay goes into both the same-site box and the F box.
            txtRegenDelaySame.Text = GetColumnReForest(eColumn.RegenDelay, cStand.cReForest(0))
            txtRegenDelayF.Text = GetColumnReForest(eColumn.RegenDelay, cStand.cReForest(0))
            ListForests(cStand)
            ' Site index and harvest age come from stand rotation index 1.
            txtSiteIndexF.Text = GetColumnStandRotation(eColumn.SECTIONstandrotation, 1, cStand)
            txtHarvF.Text = GetColumnStandRotation(eColumn.HarvAge, 1, cStand)
            cmbPCmeth.SelectedIndex = cStand.cReForest(0).PCMeth
            txtPCPerc.Text = GetColumnReForest(eColumn.PCPerc, cStand.cReForest(0))
            txtPCreentry.Text = GetColumnReForest(eColumn.PCNext, cStand.cReForest(0))
        Else
            ' This mirrors the branch above: the index is set to -1, and UpdateSilvi is called
            ' directly only when it is already -1.
            If cmbSilvi.SelectedIndex <> -1 Then
                cmbSilvi.SelectedIndex = -1
            Else
                UpdateSilvi(False)
            End If
        End If
        If chkVRI.Checked = True Then UpdatePanelVRI(bVRI, gVRI, pnlVRIimg, cStand.cVRI, optVRIvol175.Checked)

        ' updateYieldGraph takes its clsYield from pnl.Tag, so these Tags must be assigned before
        ' the call below.
        pnlForestE.Tag = cStand.cExForest
        pnlGraphE.Tag = cStand.cExYield
        updatePanelForest(bE, gE, pnlForestE, cStand.cExForest, cStand.SiteIndexX10)
        ' The plots button is enabled only when a graph was actually drawn, not when a message was
        ' shown instead.
        cmdPlotsyE.Enabled = updateYieldGraph(bGE, gGE, pnlGraphE, cStand.cExForest)
    End Sub

    Private Sub tvwResultants_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvwResultants.AfterSelect
        ' AfterSelect is ignored while the tree is hidden.
        If tvwResultants.Visible = True Then ShowSelectedNode()
    End Sub

    Private Sub tvwResultants_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tvwResultants.KeyDown
        ' As in the grid, Enter and Space do what a double-click does: toggle the polygon's
        ' selection. The arrow keys move through the tree on their own.
        Select Case e.KeyCode
            Case Keys.Enter, Keys.Space
                e.Handled = True
                SelectCurrentNode()
        End Select
    End Sub
    ''' <summary>
    ''' Only "R" nodes with a numeric suffix select a resultant. Any other node leaves the resultant
    ''' display hidden.
    ''' </summary>
    Private Sub ShowSelectedNode()

        HideResultant()
        If tvwResultants.SelectedNode Is Nothing = False Then

            If tvwResultants.SelectedNode.Name.Substring(0, 1) = "R" Then
                If gIsNumeric(tvwResultants.SelectedNode.Name.Substring(1)) = True Then
                    SelectNode(Convert.ToInt32(tvwResultants.SelectedNode.Name.Substring(1)))
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Focus follows the mouse: entering gives the tree focus for keys and the wheel, and leaving
    ''' returns focus to pnlScr.
    ''' </summary>
    Private Sub tvwResultants_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvwResultants.MouseEnter
        tvwResultants.Select()
    End Sub

    Private Sub tvwResultants_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvwResultants.MouseLeave
        pnlScr.Select()
    End Sub

    Private Sub tvwResultants_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles tvwResultants.NodeMouseClick
        Dim r As Integer
        Dim s As Integer

        ' Example: node "S12" gives s = 12, so curResID = -1 and curStandID = 12, and a left click
        ' shows that stand. Node "R7" gives r = 7, and a left click goes to SelectNode(7).
        HideResultant()

        ' r stays -1 for stand nodes and for names without a numeric suffix. A left click on a
        ' stand node shows that stand's summary; on other such nodes it clears the selection.
        r = -1
        s = -1
        If e.Node Is Nothing = False Then

            If e.Node.Name.Substring(0, 1) = "R" Then
                If gIsNumeric(e.Node.Name.Substring(1)) = True Then
                    r = Convert.ToInt32(e.Node.Name.Substring(1))
                End If
            End If

            If e.Node.Name.Substring(0, 1) = "S" Then
                If gIsNumeric(e.Node.Name.Substring(1)) = True Then
                    s = Convert.ToInt32(e.Node.Name.Substring(1))
                    curResID = -1
                    curStandID = s
                End If
            End If
        End If
        If e.Button = Windows.Forms.MouseButtons.Left Then

            ' A node that matches neither prefix reaches SelectNode(-1), which clears both IDs.
            If r = -1 AndAlso s <> -1 Then
                ShowResultant()
                EnableButtons()
            Else
                SelectNode(r)
            End If
        ElseIf e.Button = Windows.Forms.MouseButtons.Right AndAlso r <> -1 Then
            mncTreeview.Tag = r
            mncTreeview.Show(tvwResultants, e.X, e.Y)
        End If
    End Sub
    ''' <summary>
    ''' The stand ID is derived from the resultant's own stand, so the two IDs stay consistent.
    ''' Passing -1 clears both IDs.
    ''' </summary>
    Private Sub SelectNode(ByVal r As Integer)
        curResID = r
        If (curResID <> -1) Then
            curStandID = cResultant(curResID).cStand.tmpGlobalStandID
        Else
            curStandID = -1
        End If
        ShowResultant()
        EnableButtons()
    End Sub

    Private Sub tvwResultants_NodeMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles tvwResultants.NodeMouseDoubleClick
        If e.Button = Windows.Forms.MouseButtons.Left Then
            SelectCurrentNode()
        End If
    End Sub
    Private Sub SelectCurrentNode()

        ' Stand nodes leave curResID at -1, so they never toggle a selection.
        If curResID <> -1 Then
            ToggleSelect(curResID)
            ShowSmallMap()
        End If

    End Sub

    ''' <summary>
    ''' Scans every non-Nothing species entry in every yield group for the largest volume, height,
    ''' DBH and MAI (volume divided by age, with age 0 counting as 0).
    ''' </summary>
    Private Sub calcGraphMax()

        Dim maxVol, maxHt, maxMAI, maxDBH As Double
        Dim mai As Double

        maxVol = 0
        maxHt = 0
        maxDBH = 0
        maxMAI = 0

        For i = 0 To cYldGrp.GetUpperBound(0)
            For j = 0 To cYldGrp(i).cYield.GetUpperBound(0)
                With cYldGrp(i).cYield(j)
                    For k = 0 To .cSpecData.GetUpperBound(0)
                        If .cSpecData(k) Is Nothing = False Then
                            If maxVol < .cSpecData(k).VolumeTotx10 Then maxVol = .cSpecData(k).VolumeTotx10
                            If maxHt < .cSpecData(k).Heightx100 Then maxHt = .cSpecData(k).Heightx100
                            If maxDBH < .cSpecData(k).DBHx10 Then maxDBH = .cSpecData(k).DBHx10
                            mai = 0
                            If .cSpecData(k).Age > 0 Then
                                mai = .cSpecData(k).VolumeTotx10 / .cSpecData(k).Age
                            End If
                            If maxMAI < mai Then maxMAI = mai
                        End If
                    Next
                End With
            Next
        Next
        ' The maxima only grow, in whole steps, and are never reduced here. Example: GraphMaxVol
        ' 0, step 1000 and maxVol 2350 go 1000, 2000, 3000.
        Do While GraphMaxVol < maxVol
            GraphMaxVol += GraphSclVol
        Loop
        Do While GraphMaxHt < maxHt
            GraphMaxHt += GraphSclHt
        Loop
        Do While GraphMaxMAI < maxMAI
            GraphMaxMAI += GraphSclMAI
        Loop
        Do While GraphMaxDBH < maxDBH
            GraphMaxDBH += GraphSclDBH
        Loop

        ' Scale factors are pixels per unit. graphHt and graphWd must already be set, which
        ' updateYieldGraph does before calling this. If no data lifts GraphMaxVol above 0, the
        ' Double division gives PositiveInfinity, which updateYieldGraph reports as yield not
        ' calculated.
        GraphSclFactVol = graphHt / GraphMaxVol
        GraphSclFactHt = graphHt / GraphMaxHt
        GraphSclFactDBH = graphHt / GraphMaxDBH
        GraphSclFactMAI = graphHt / GraphMaxMAI
        ' GraphMaxAge is not adjusted here. It fixes the x axis, and plotting stops at the first
        ' entry older than it.
        GraphSclFactX = graphWd / GraphMaxAge
    End Sub
    ''' <summary>
    ''' Each check runs only while sErrMsg is still empty, so the first failure becomes the message
    ''' drawn centred in Clr. Returns True only when the curves were drawn. Sizes come from
    ''' pnlGraphE whatever panel is passed.
    ''' </summary>
    Private Function updateYieldGraph(ByVal b As Bitmap, ByVal g As Graphics, ByVal pnl As Panel, ByVal cForest As clsForest) As Boolean

        Dim i, j, k As Integer
        Dim st As Integer
        Dim bDrewGraph As Boolean
        Dim cYield As clsYield
        Dim msg As String
        Dim convX, convY1 As Single
        Dim pY1(), pY2(), pY3(), pY4() As PointF
        Dim r1 As RectangleF

        bDrewGraph = False

        Dim curYear As Integer

        curYear = Now.Year
        If cProject.ProjectBaseYear <> -1 Then curYear = cProject.ProjectBaseYear

        cYield = pnl.Tag

        graphHt = pnlGraphE.Height - 1
        graphWd = pnlGraphE.Width - 1
        g.Clear(Color.White)
        Dim Clr As Brush = Brushes.Red

        If cForest Is Nothing = False Then
            ' The message is reset so the chain below starts afresh on every redraw.
            cForest.sErrMsg = ""
            If cForest.sErrMsg = "" And cForest.YieldType = eYieldType.NSR Then
                cForest.sErrMsg = sYieldTypeNames(cForest.YieldType)
                Clr = Brushes.DarkGoldenrod
            End If
            If cForest.sErrMsg = "" And cForest.YieldType = eYieldType.NC Then
                cForest.sErrMsg = sYieldTypeNames(cForest.YieldType)
                Clr = Brushes.DarkBlue
            End If

            ' The scales are computed lazily, the first time they are missing or infinite.
            If cForest.sErrMsg = "" And (GraphSclFactVol = 0 Or GraphSclFactVol = Double.PositiveInfinity) Then
                Call calcGraphMax()
            End If
            If cForest.sErrMsg = "" And GraphSclFactVol = Double.PositiveInfinity Then
                cForest.sErrMsg = "Yield has not been calculated yet!"
            End If

            If cForest.sErrMsg = "" And cYield Is Nothing Then
                cForest.sErrMsg = "Not Forested"
            End If
            If cForest.sErrMsg = "" Then
                ' Any yield error, even an empty one, adds vbCrLf, so errors block the plot and
                ' become the message.
                For i = 0 To cYield.Errors.GetUpperBound(0)
                    cForest.sErrMsg = cForest.sErrMsg & cYield.Errors(i) & vbCrLf
                Next
            End If
            If cForest.sErrMsg = "" Then
                ' This relies on eStatus values being ordered, with everything below
                ' CalculatedYouth counting as not calculated.
                If cYield.eStatus < eYieldStatus.CalculatedYouth Then cForest.sErrMsg = "Yields need to be calculated.  Press the 'Calculate Yields' button to update all yields."
            End If
            If cForest.sErrMsg = "" Then

                ' Each buffer holds 501 points. j counts height points and k counts points for the
                ' other three curves.
                ReDim pY1(500)
                ReDim pY2(500)
                ReDim pY3(500)
                ReDim pY4(500)
                convX = 0
                ' Y is measured from the bottom row upward, so every value is subtracted from
                ' convY1.
                convY1 = pnl.Height - 1
                j = -1
                k = -1

                g.FillRectangle(Brushes.White, convX, convY1 - graphHt, graphWd, graphHt)

                st = 0
                ' st is the stand's current age. For example, a stand 35 years past
                ' YearEstablished shades ages 0 to 35 in WhiteSmoke on the existing-forest graph.
                If cStand(curStandID).YearEstablished <> 0 Then st = curYear - cStand(curStandID).YearEstablished

                If pnl Is pnlGraphE Then
                    g.FillRectangle(Brushes.WhiteSmoke, convX, convY1 - graphHt, CType((st * GraphSclFactX), Single), graphHt)
                End If

                Dim maxMAIyr As Integer = cYield.GetCulmination()
                Dim letHarvAge As Integer = -1
                ' The existing-forest graph uses the stand's harvest age. Any other panel uses the
                ' first reforestation entry's harvest age.
                If pnl Is pnlGraphE Then
                    letHarvAge = cStand(curStandID).HarvestAge
                Else
                    letHarvAge = cStand(curStandID).cReForest(0).HarvestAge

                End If

                ' Grid lines are drawn every GraphSclVol. For example, a maximum of 3000 with a
                ' step of 1000 gives n = 0 to 3, which is four lines.
                For n As Integer = 0 To CInt(GraphMaxVol / GraphSclVol)
                    Dim gridY As Double = n * GraphSclVol * GraphSclFactVol
                    g.DrawLine(Pens.LightGray, convX, convY1 - CType(gridY, Single), convX + graphWd, convY1 - CType(gridY, Single))
                Next
                For i = 0 To cYield.cSpecData.GetUpperBound(0)

                    If cYield.cSpecData(i) Is Nothing = False Then
                        With cYield.cSpecData(i)
                            If .Age > GraphMaxAge Then Exit For
                            j = j + 1
                            pY1(j).X = convX + CType(.Age * GraphSclFactX, Single)
                            pY1(j).Y = convY1 - CType(.Heightx100 * GraphSclFactHt, Single)
                            ' Height is plotted at every age. Volume, DBH and MAI are plotted only
                            ' where volume is positive, so those curves can start later.
                            If .VolumeTotx10 > 0 Then
                                k = k + 1
                                pY2(k).X = pY1(j).X
                                pY3(k).X = pY1(j).X
                                pY4(k).X = pY1(j).X
                                pY2(k).Y = convY1 - CType(.VolumeTotx10 * GraphSclFactVol, Single)
                                pY3(k).Y = convY1 - CType(.DBHx10 * GraphSclFactDBH, Single)
                                ' This avoids dividing by zero age; MAI is volume divided by age.
                                If .Age <= 0 Then
                                    pY4(k).Y = convY1
                                Else
                                    pY4(k).Y = convY1 - CType((.VolumeTotx10 / .Age) * GraphSclFactMAI, Single)
                                End If
                                ' Marks the harvest age on the volume curve. VolumeTotx10 is in
                                ' tenths, so 3120 prints as "312 m³/ha".
                                If .Age = letHarvAge Then
                                    g.FillEllipse(Brushes.DarkGreen, CType(letHarvAge * GraphSclFactX, Single) - 3, pY2(k).Y - 3, 6, 6)
                                    g.DrawString((.VolumeTotx10 / 10).ToString("#,0") & " m³/ha", pnl.Font, Brushes.DarkGreen, CType(letHarvAge * GraphSclFactX, Single) + 5, pY2(k).Y + 1)
                                End If
                            End If

                        End With
                    End If
                Next

                ' Trimming drops the unused zero points. DrawLines needs at least two points,
                ' hence the >= 1 tests.
                ReDim Preserve pY1(j)
                ReDim Preserve pY2(k)
                ReDim Preserve pY3(k)
                ReDim Preserve pY4(k)
                If j >= 1 Then g.DrawLines(PenHt, pY1)
                If k >= 1 Then g.DrawLines(PenVol, pY2)
                If k >= 1 Then g.DrawLines(PenDia, pY3)
                If k >= 1 Then g.DrawLines(PenMAI, pY4)



                If maxMAIyr > 0 Then g.DrawLine(Pens.DarkCyan, CType(maxMAIyr * GraphSclFactX, Single), 0, CType(maxMAIyr * GraphSclFactX, Single), graphHt)
                ' The culmination label is drawn even when maxMAIyr is 0 or less, but the line is
                ' not. Labels are stacked at y = 0, 16 and 32.
                g.DrawString("Culmination: " & maxMAIyr.ToString("0") & " yrs (" & cYield.GetVolume(maxMAIyr).ToString("0.0") & "m³)", pnl.Font, Brushes.DarkCyan, CType(maxMAIyr * GraphSclFactX, Single), 0)
                If maxMAIyr > 0 Then g.DrawString("cMAI: " & (cYield.GetVolume(maxMAIyr) / maxMAIyr).ToString("0.00") & " m³/ha/yrs", pnl.Font, Brushes.DarkGreen, CType(maxMAIyr * GraphSclFactX, Single), 32)

                ' When no harvest age is set, a minimum harvest age is computed. Youth is nonzero
                ' only for a partial cut with a known establishment year.
                If letHarvAge = -1 Then
                    Dim youth As Integer = 0
                    If cStand(curStandID).cReForest.GetUpperBound(0) > -1 AndAlso cStand(curStandID).cReForest(0).Silvi = eSilv.PartialCut Then
                        If cStand(curStandID).YearEstablished <> 0 Then
                            youth = curYear - cStand(curStandID).YearEstablished
                        End If
                    End If

                    letHarvAge = CalcMinHarvestAge(cForest, cYield, youth)
                End If

                If letHarvAge > 0 Then g.DrawLine(Pens.DarkOrange, CType(letHarvAge * GraphSclFactX, Single), 0, CType(letHarvAge * GraphSclFactX, Single), graphHt)
                g.DrawString("Harvest: " & letHarvAge.ToString("0") & " yrs (" & cYield.GetVolume(letHarvAge).ToString("0.0") & "m³)", pnl.Font, Brushes.DarkOrange, CType(letHarvAge * GraphSclFactX, Single), 16)

                If cForest.RefAge > 0 Then

                    g.DrawString("Ref Age: " & cForest.RefAge.ToString("0") & " yrs (" & cYield.GetVolume(cForest.RefAge).ToString("0.0") & "m³)", pnl.Font, Brushes.DarkBlue, 70, graphHt - 14)
                End If

                ' Errors are empty on this path, since any error diverts to the message branch, so
                ' msg holds only warnings, drawn left-aligned over the graph.
                msg = ""
                For i = 0 To cYield.Errors.GetUpperBound(0)
                    msg = msg & cYield.Errors(i) & vbCrLf
                Next
                For i = 0 To cYield.Warnings.GetUpperBound(0)
                    msg = msg & cYield.Warnings(i) & vbCrLf
                Next
                If msg <> "" Then
                    r1 = New RectangleF(0, 0, graphWd, graphHt)
                    g.DrawString(msg, pnl.Font, Brushes.Red, r1, fmtL)
                End If
                bDrewGraph = True
            Else
                ' On the message path, the text is centred and framed by grey lines at the top and
                ' bottom.
                r1 = New RectangleF(0, 0, graphWd, graphHt)
                g.DrawString(cForest.sErrMsg, pnl.Font, Clr, r1, fmtC)

                g.DrawLine(Pens.LightGray, 0, 0, pnl.Width, 0)
                g.DrawLine(Pens.LightGray, 0, graphHt, pnl.Width, graphHt)
            End If
        End If
        ' The bitmap becomes the panel's background, and Refresh repaints it at once.
        pnl.BackgroundImage = b
        pnl.Refresh()
        Return bDrewGraph
    End Function

End Class
