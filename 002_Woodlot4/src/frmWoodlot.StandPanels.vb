' Draws the stand detail panels of the woodlot form and handles clicks on them. UpdatePanelVRI
' paints four parts for an inventory polygon: its header fields, a species volume table, a land
' cover list and a reference/projected attribute table. updatePanelForest paints a yield-type
' banner, the inputs for that yield type and a species table for one forest. Both methods clear
' the Graphics, draw on it, then hand the Bitmap to the panel as its background and refresh, so
' the picture appears only when that Graphics draws onto that Bitmap. The click handlers read
' curStandID and the objects kept in each panel's Tag to open a yield table or the yield editor.
Option Compare Text

Partial Public Class frmWoodlot
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' A Nothing cVRI leaves a blank white panel, which still becomes the panel background below.
    ''' </summary>
    Private Sub UpdatePanelVRI(ByVal b As Bitmap, ByVal g As Graphics, ByVal pnl As Panel, ByVal cVRI As clsVRI, ByVal Use175 As Boolean)

        ' Use175 picks the second index of the volume arrays: False reads column 0 and True reads
        ' column 1, for every species row and for the totals.
        Dim iColPEM As Integer = 0
        If Use175 Then iColPEM = 1

        ' Clearing happens before the Nothing check, so a missing cVRI still gives a plain white
        ' background.
        g.Clear(Color.White)

        If Not cVRI Is Nothing Then
            With cVRI

                Dim xp As Integer
                ' Widths of the five species-table columns (Species, %, Live, Dead, Tot.), laid
                ' left to right from x 10; every coordinate is multiplied by XF horizontally and
                ' YF vertically when drawn.
                Dim colWs() As Integer = New Integer() {110, 30, 50, 50, 50}
                Dim x As Integer = 0
                Dim y As Integer = 0
                ' rects holds one cell per column and is moved down row by row, so its length must
                ' match colWs.
                Dim rects(colWs.GetUpperBound(0)) As RectangleF
                y = 0
                g.DrawString("Feature ID:", pnl.Font, Brushes.SlateBlue, 10 * XF, y * YF)
                g.DrawString(.FeatureID.ToString(), pnl.Font, Brushes.Black, 80 * XF, y * YF)
                g.DrawString("Mapsheet - Polygon:", pnl.Font, Brushes.SlateBlue, 150 * XF, y * YF)
                g.DrawString(.Mapsheet + " - " + .PolyID.ToString(), pnl.Font, Brushes.Black, 260 * XF, y * YF)
                g.DrawString("BEC:", pnl.Font, Brushes.SlateBlue, 400 * XF, y * YF)
                ' The BEC text joins only the non-empty parts with underscores: code A, subzone b
                ' and variant 1 give A_b_1, and a blank subzone gives A_1. When BEC is Nothing,
                ' only the caption is drawn.
                If Not .BEC Is Nothing Then
                    Dim s As String = .BEC.code
                    If .BECsubzone <> "" Then s = s + "_" + .BECsubzone
                    If .BECvariant <> "" Then s = s + "_" + .BECvariant
                    g.DrawString(s, pnl.Font, Brushes.Black, 440 * XF, y * YF)
                End If
                g.DrawString("FMLB:", pnl.Font, Brushes.SlateBlue, 600 * XF, y * YF)
                g.DrawString(.ForestManagmentLandBase.desc, pnl.Font, Brushes.Black, 640 * XF, y * YF)
                y = y + rowht

                g.DrawString("Site Index:", pnl.Font, Brushes.SlateBlue, 10 * XF, y * YF)
                g.DrawString(.SiteIndex.ToString("0.00"), pnl.Font, Brushes.Black, 80 * XF, y * YF)
                ' This rectangle is 340 wide from x 260, so a long site-method description wraps
                ' inside it rather than running into the Inv. column at x 600.
                Dim r As New RectangleF(260 * XF, y * YF, 340 * XF, rowht * YF)
                ' With no positive estimated site index, only the estimation method description is
                ' shown, and the caption is left out.
                If .EstSiteIndex > 0 Then
                    g.DrawString("Est. Site Index Info.:", pnl.Font, Brushes.SlateBlue, 150 * XF, y * YF)
                    Dim sRefSpec As String = ""
                    ' When EstSiteIndexRefSpec is Nothing the code prefix is dropped, giving
                    ' "18.50 (method)" instead of "CODE @ 18.50 (method)".
                    If .EstSiteIndexRefSpec IsNot Nothing Then sRefSpec = .EstSiteIndexRefSpec.Code + " @ "
                    g.DrawString(sRefSpec + .EstSiteIndex.ToString("0.00") + " (" + .EstSiteMethod.desc + ")", pnl.Font, Brushes.Black, r)
                Else : g.DrawString(.EstSiteMethod.desc, pnl.Font, Brushes.Black, r)
                End If
                g.DrawString("Inv.:", pnl.Font, Brushes.SlateBlue, 600 * XF, y * YF)
                Dim sInv As String = ""
                ' Option Compare Text makes these string cases case-insensitive, so f matches F;
                ' any other code is shown as it stands.
                Select Case .InventoryStandard.code
                    Case "F" : sInv = "FIP"
                    Case "V" : sInv = "VRI"
                    Case "I" : sInv = "Incomplete"
                    Case Else : sInv = .InventoryStandard.code
                End Select
                g.DrawString(sInv, pnl.Font, Brushes.Black, 640 * XF, y * YF)
                y = y + rowht

                g.DrawString("Area:", pnl.Font, Brushes.SlateBlue, 10 * XF, y * YF)
                ' DatabaseArea is divided by 10000 and the format appends a literal "ha": 125000
                ' shows as 12.5 ha and 1234567 as 123.5 ha.
                g.DrawString((.DatabaseArea / 10000).ToString("#,0.0 ha"), pnl.Font, Brushes.Black, 80 * XF, y * YF)
                ' Each optional row (non forest, non productive, non vegetation) is drawn only
                ' when its description is non-empty. Each drawn row advances y by one row, which
                ' pushes the tables below further down.
                If Not .nonfor.desc = "" Then
                    g.DrawString("Non Forest:", pnl.Font, Brushes.SlateBlue, 150 * XF, y * YF)
                    g.DrawString(.nonfor.desc, pnl.Font, Brushes.Black, 260 * XF, y * YF)
                    y = y + rowht
                End If
                If Not .np.desc = "" Then
                    g.DrawString("Non Productive:", pnl.Font, Brushes.SlateBlue, 150 * XF, y * YF)
                    g.DrawString(.np.desc, pnl.Font, Brushes.Black, 260 * XF, y * YF)
                    y = y + rowht
                End If
                If Not .nveg1.desc = "" Then
                    g.DrawString("Non Vegetation:", pnl.Font, Brushes.SlateBlue, 150 * XF, y * YF)
                    ' Percents are stored as whole numbers; dividing by 100 and then letting the %
                    ' format multiply by 100 turns 35 into 35%. Up to three entries join on one
                    ' line, separated by slashes.
                    Dim s As String = .nveg1.desc + "  " + (.nvegperc1 / 100).ToString("0%")
                    If Not .nveg2.desc = "" Then s = s + " / " + .nveg2.desc + "  " + (.nvegperc2 / 100).ToString("0%")
                    If Not .nveg3.desc = "" Then s = s + " / " + .nveg3.desc + "  " + (.nvegperc3 / 100).ToString("0%")
                    g.DrawString(s, pnl.Font, Brushes.Black, 260 * XF, y * YF)
                    y = y + rowht
                End If

                ' All three tables share this top, four rows down or below the last optional row
                ' drawn above. Their headers therefore line up.
                xp = Math.Max(rowht * 4, y)
                y = xp
                x = 10
                ' Header cells sit side by side from x 10. Each cell is filled before its text is
                ' drawn, so the white captions show on the fill.
                For i As Integer = 0 To colWs.GetUpperBound(0)
                    rects(i) = New RectangleF(x * XF, y * YF, colWs(i) * XF, hdrht * YF)
                    x = x + colWs(i)
                    g.FillRectangle(Brushes.SlateBlue, rects(i))
                Next
                g.DrawString("Species", pnl.Font, Brushes.White, rects(0), fmtL)
                g.DrawString("%", pnl.Font, Brushes.White, rects(1), fmtC)
                g.DrawString("Live m" + ChrW(179), pnl.Font, Brushes.White, rects(2), fmtC)
                g.DrawString("Dead m" + ChrW(179), pnl.Font, Brushes.White, rects(3), fmtC)
                g.DrawString("Tot. m" + ChrW(179), pnl.Font, Brushes.White, rects(4), fmtC)

                g.DrawRectangles(Pens.SlateBlue, rects)


                ' There is one row per element of Species. SpecComp and the first dimension of
                ' both volume arrays use the same i, so each needs at least as many entries.
                For i As Integer = 0 To .Species.GetUpperBound(0)
                    ' Each cell moves down by its current height and then takes rowht. That height
                    ' is the header height on the first row and rowht after it, so rows stack
                    ' without gaps.
                    For cn As Integer = 0 To colWs.GetUpperBound(0)
                        rects(cn).Y = rects(cn).Y + rects(cn).Height
                        rects(cn).Height = rowht * YF
                    Next
                    g.DrawRectangles(Pens.SlateBlue, rects)
                    ' A Nothing species leaves the name cell blank, but its percent and volumes
                    ' are still drawn.
                    If .Species(i) IsNot Nothing Then
                        g.DrawString(.Species(i).Name, pnl.Font, Brushes.Black, rects(0), fmtL)
                    End If
                    g.DrawString(.SpecComp(i).ToString(), pnl.Font, Brushes.Black, rects(1), fmtR)
                    ' Volumes are kept in tenths: 1234 shows as 123.4. The total column adds live
                    ' and dead before dividing, so 1234 plus 56 shows as 129.0.
                    g.DrawString((.LiveVolSpecx10(i, iColPEM) / 10).ToString("0.0"), pnl.Font, Brushes.Black, rects(2), fmtR)
                    g.DrawString((.DeadVolSpecx10(i, iColPEM) / 10).ToString("0.0"), pnl.Font, Brushes.Black, rects(3), fmtR)
                    g.DrawString(((.LiveVolSpecx10(i, iColPEM) + .DeadVolSpecx10(i, iColPEM)) / 10).ToString("0.0"), pnl.Font, Brushes.Black, rects(4), fmtR)
                Next
                ' The same downward step places the Lavender total row under the last species row.
                For cn As Integer = 0 To colWs.GetUpperBound(0)
                    rects(cn).Y = rects(cn).Y + rects(cn).Height
                    rects(cn).Height = rowht * YF
                Next
                g.FillRectangles(Brushes.Lavender, rects)
                g.DrawRectangles(Pens.SlateBlue, rects)
                g.DrawString("Total", pnl.Font, Brushes.Black, rects(0), fmtL)
                ' The percent cell of the total row is the fixed text 100, not a sum of SpecComp.
                g.DrawString("100", pnl.Font, Brushes.Black, rects(1), fmtR)
                g.DrawString((.LiveVolTotx10(iColPEM) / 10).ToString("0.0"), pnl.Font, Brushes.Black, rects(2), fmtR)
                g.DrawString((.DeadVolTotx10(iColPEM) / 10).ToString("0.0"), pnl.Font, Brushes.Black, rects(3), fmtR)
                g.DrawString(((.LiveVolTotx10(iColPEM) + .DeadVolTotx10(iColPEM)) / 10).ToString("0.0"), pnl.Font, Brushes.Black, rects(4), fmtR)
                For cn As Integer = 0 To colWs.GetUpperBound(0)
                    rects(cn).Y = rects(cn).Y + rects(cn).Height
                    rects(cn).Height = rowht * YF
                Next
                g.FillRectangles(Brushes.Lavender, rects)
                g.DrawRectangles(Pens.SlateBlue, rects)
                g.DrawString("Dead Percent (%)", pnl.Font, Brushes.Black, rects(0), fmtL)
                ' DeadPercentx10 is in tenths of a percent: 342 becomes 34.2, and the 0 format
                ' prints 34%. Only the Dead column is filled on this row.
                g.DrawString((.DeadPercentx10 / 10).ToString("0") + "%", pnl.Font, Brushes.Black, rects(3), fmtR)

                y = xp
                ' The land cover list starts at the shared top xp at x 320. That is right of the
                ' species table, which ends at x 300, and left of the attribute table at x 460.
                Dim r2 As New RectangleF(320 * XF, xp * YF, 120 * XF, hdrht * YF)
                g.FillRectangle(Brushes.SlateBlue, r2)
                g.DrawString("BC Land Cover", pnl.Font, Brushes.White, r2, fmtLM)
                g.DrawRectangle(Pens.SlateBlue, r2.X, r2.Y, r2.Width, r2.Height)
                ' Exactly five rows are drawn, numbered 1 to 5, so BCLCS_LV needs at least five
                ' entries.
                For i As Integer = 0 To 4
                    r2.Y = r2.Y + r2.Height
                    r2.Height = rowht * YF
                    g.DrawRectangle(Pens.SlateBlue, r2.X, r2.Y, r2.Width, r2.Height)
                    g.DrawString((i + 1).ToString + ". " + .BCLCS_LV(i).desc, pnl.Font, Brushes.Black, r2, fmtL)
                Next


                ' A three-column attribute table starts at x 460 with a label column, a reference
                ' value column and a projected value column.
                Dim colWs2() As Integer = New Integer() {130, 50, 50}
                Dim rects2(colWs2.GetUpperBound(0)) As RectangleF
                y = xp
                x = 460
                For i As Integer = 0 To colWs2.GetUpperBound(0)
                    rects2(i) = New RectangleF(x * XF, y * YF, colWs2(i) * XF, hdrht * YF)
                    g.FillRectangle(Brushes.SlateBlue, rects2(i))
                    x = x + colWs2(i)
                Next
                g.DrawString("Ref. / Projected", pnl.Font, Brushes.White, rects2(0), fmtC)
                ' Both dates use the invariant culture, so their text does not change with the
                ' user's regional settings.
                g.DrawString(.dReferenceDate.ToString("M/d/yyyy h:mm:ss tt", System.Globalization.DateTimeFormatInfo.InvariantInfo), pnl.Font, Brushes.White, rects2(1), fmtC)
                g.DrawString(.dProjDate.ToString("M/d/yyyy h:mm:ss tt", System.Globalization.DateTimeFormatInfo.InvariantInfo), pnl.Font, Brushes.White, rects2(2), fmtC)
                g.DrawRectangles(Pens.SlateBlue, rects2)

                Dim sHdrs() As String = New String() {"Age (yrs)", "Height (m)", "Live Trees/Ha (#/ha)", "Dead Trees/Ha (#/ha)", "Basal Area (m" + ChrW(178) + "/ha)", "Crown Closure (%)"}
                ' k picks both the row label from sHdrs and the value case below, so the order of
                ' sHdrs must match the Case numbers.
                For k As Integer = 0 To sHdrs.GetUpperBound(0)
                    For cn As Integer = 0 To colWs2.GetUpperBound(0)
                        rects2(cn).Y = rects2(cn).Y + rects2(cn).Height
                        rects2(cn).Height = rowht * YF
                    Next
                    g.DrawRectangles(Pens.SlateBlue, rects2)
                    g.DrawString(sHdrs(k), pnl.Font, Brushes.SlateBlue, rects2(0), fmtL)
                    Dim s1 As String = ""
                    Dim s2 As String = ""
                    ' s1 fills the reference column and s2 fills the projected column; an empty
                    ' string leaves that cell blank.
                    Select Case k
                        Case 0
                            ' A ProjAge of zero or less shows n/a in both columns.
                            If .ProjAge <= 0 Then
                                s1 = "n/a"
                                s2 = "n/a"
                            Else
                                ' Only the year parts count. With a projected age of 80 and a
                                ' projected year ten years after the reference year, the reference
                                ' age is 80 minus 10, or 70.
                                Dim yrsReal As Integer = .dProjDate.Year - .dReferenceDate.Year
                                Dim refAge As Integer = .ProjAge - yrsReal
                                s1 = refAge.ToString("0")
                                s2 = .ProjAge.ToString("0")
                            End If
                        Case 1 : s2 = .ProjHeight.ToString("0.0")
                        Case 2 : s2 = .LiveStems.ToString("#,0")
                        Case 3 : s2 = .DeadStems.ToString("#,0")
                        Case 4 : s2 = .BasalArea.ToString("0.0")
                        ' Crown closure goes into s1, so it appears in the reference column while
                        ' the projected column stays blank.
                        Case 5 : s1 = .Closure.ToString("0")
                    End Select
                    If Not s1 = "" Then g.DrawString(s1, pnl.Font, Brushes.Black, rects2(1), fmtR)
                    If Not s2 = "" Then g.DrawString(s2, pnl.Font, Brushes.Black, rects2(2), fmtR)
                Next

            End With
        End If

        ' The finished bitmap replaces the panel background, and Refresh repaints the panel at
        ' once.
        pnl.BackgroundImage = b
        pnl.Refresh()
    End Sub

    ''' <summary>
    ''' SiteIndexX10 is used only for VDYP forests, where it is passed on to CalcSindexHeight. A
    ''' Nothing Forest clears the panel to white; otherwise the background and text colours come
    ''' from the yield type.
    ''' </summary>
    Private Sub updatePanelForest(ByVal b As Bitmap, ByVal g As Graphics, ByVal pnl As Panel, ByVal Forest As clsForest, ByVal SiteIndexX10 As Integer)

        If Forest Is Nothing Then
            g.Clear(Color.White)
        Else
            With Forest

                Dim forColor As Color = ColorFYieldType(Forest.YieldType)
                Dim BKcolor As Color = ColorBYieldType(Forest.YieldType)
                Dim sYield As String = sYieldTypeCode(Forest.YieldType)
                ' Custom forests get "Yield" appended. An imported forest then also gets the .LOT
                ' note, so both suffixes can appear together.
                If Forest.YieldType = eYieldType.Custom Then sYield = sYield + " Yield"
                If Forest.Imported Then sYield = sYield + " (Imported from .LOT file)"

                g.Clear(BKcolor)
                ' bFor and pFor are created only in this branch and are disposed after the species
                ' table, at its end.
                Dim bFor As New SolidBrush(forColor)
                Dim pFor As New Pen(forColor)
                g.DrawString(sYield, fb, bFor, 10 * XF, 4 * YF)

                ' Detail rows start at 22, below the banner drawn at 4; y is unscaled and is
                ' multiplied by YF when drawn.
                Dim y As Integer = 22

                g.DrawLine(Pens.LightGray, 0, 0, pnl.Width, 0)

                ' Each yield type shows its own inputs. The types that draw more than one line
                ' advance y per row, so the species table starts beneath them.
                Select Case Forest.YieldType
                    Case eYieldType.NC
                        g.DrawString("Harvest In: ", pnl.Font, bFor, 10 * XF, y * YF)
                        g.DrawString(.NCHarvIn.ToString(), pnl.Font, Brushes.Black, 70 * XF, y * YF)
                        y = y + rowht
                        g.DrawString("Volume: ", pnl.Font, bFor, 10 * XF, y * YF)
                        g.DrawString(GetColumnForest(eColumn.NCVolHa, Forest, False, False), pnl.Font, Brushes.Black, 70 * XF, y * YF)
                        g.DrawString("Deciduous: ", pnl.Font, bFor, 110 * XF, y * YF)
                        g.DrawString(GetColumnForest(eColumn.NCDecid, Forest, False, False), pnl.Font, Brushes.Black, 180 * XF, y * YF)
                        y = y + rowht
                        g.DrawString("Description: ", pnl.Font, bFor, 10 * XF, y * YF)
                        g.DrawString(GetColumnForest(eColumn.NCDesc, Forest, False, False), pnl.Font, Brushes.Black, 70 * XF, y * YF)
                    Case eYieldType.NSR
                        g.DrawString("Restock In: ", pnl.Font, bFor, 10 * XF, y * YF)
                        g.DrawString(.NSRRestockin.ToString(), pnl.Font, Brushes.Black, 70 * XF, y * YF)
                    Case eYieldType.VDYP
                        ' The reference age text is used twice: it is shown here and converted to
                        ' Int32 for CalcSindexHeight. Convert.ToInt32 throws FormatException if
                        ' the text is not a whole number.
                        Dim sRefAge As String = GetColumnForest(eColumn.RefAge, Forest, False, False)
                        g.DrawString("Ref. Age: ", pnl.Font, bFor, 10 * XF, y * YF)
                        g.DrawString(sRefAge, pnl.Font, Brushes.Black, 70 * XF, y * YF)
                        g.DrawString("Height: ", pnl.Font, bFor, 110 * XF, y * YF)
                        ' CalcSindexHeight runs with this site index and age before the RefHeight
                        ' column is read, so the height shown is read after that call.
                        CalcSindexHeight(Forest, SiteIndexX10, Convert.ToInt32(sRefAge))
                        g.DrawString(GetColumnForest(eColumn.RefHeight, Forest, False, False), pnl.Font, Brushes.Black, 180 * XF, y * YF)
                        g.DrawString("VAF: ", pnl.Font, bFor, 220 * XF, y * YF)
                        ' The percent format multiplies by 100, so a VAF of 0.953 shows as 95.3%.
                        g.DrawString(.VAF.ToString("0.0%"), pnl.Font, Brushes.Black, 250 * XF, y * YF)
                        y = y + rowht
                        ' FIP-started forests show crown closure. Others show stems per hectare
                        ' and basal area, with basal area kept in tenths, so 254 shows as 25.4.
                        If .FIPstart Then
                            g.DrawString("Crown Closure: ", pnl.Font, bFor, 10 * XF, y * YF)
                            g.DrawString(GetColumnForest(eColumn.Closure, Forest, False, False), pnl.Font, Brushes.Black, 100 * XF, y * YF)
                        Else
                            g.DrawString("Trees/Ha: ", pnl.Font, bFor, 10 * XF, y * YF)
                            g.DrawString(.RefStemsHa.ToString("#,0"), pnl.Font, Brushes.Black, 70 * XF, y * YF)
                            g.DrawString("Basal Area: ", pnl.Font, bFor, 110 * XF, y * YF)
                            g.DrawString((.RefBasalAreax10 / 10).ToString("0.0"), pnl.Font, Brushes.Black, 180 * XF, y * YF)
                        End If
                        y = y + rowht
                    Case eYieldType.TIPSY
                        g.DrawString("Initial: ", pnl.Font, bFor, 10 * XF, y * YF)
                        g.DrawString(.Density.ToString + " " + .Regen.ToString, pnl.Font, Brushes.Black, 45 * XF, y * YF)
                        If .Thin Then
                            g.DrawString("Thin: ", pnl.Font, bFor, 130 * XF, y * YF)
                            g.DrawString(.Thinned.ToString + " ", pnl.Font, Brushes.Black, 160 * XF, y * YF)
                        End If
                        g.DrawString("OAF1: ", pnl.Font, bFor, 220 * XF, y * YF)
                        Dim s As String = ""
                        ' A negative stand OAF1 falls back to the project value, shown in
                        ' brackets. Values are in hundredths, so a project OAF1 of 85 shows as
                        ' [0.85] and a stand value of 90 as 0.90.
                        If .OAF1 < 0 Then
                            s = "[" + (cProject.OAF1 / 100).ToString("0.00") + "]"
                        Else
                            s = (.OAF1 / 100).ToString("0.00")
                        End If
                        g.DrawString(s, pnl.Font, Brushes.Black, 260 * XF, y * YF)
                        y = y + rowht
                        g.DrawString("OAF2: ", pnl.Font, bFor, 220 * XF, y * YF)
                        Dim s2 As String = ""
                        ' OAF2 has three cases. A value of -2 shows sOldDWB. Any other value of
                        ' zero or less shows the project default in brackets, which is itself
                        ' sOldDWB when the project OAF2 is negative. A positive value shows in
                        ' hundredths, so 95 gives 0.95.
                        If .OAF2 = -2 Then
                            s2 = sOldDWB
                        ElseIf .OAF2 <= 0 Then
                            If cProject.OAF2 < 0 Then
                                s2 = "[" + sOldDWB + "]"
                            Else
                                s2 = "[" + (cProject.OAF2 / 100).ToString("0.00") + "]"
                            End If
                        Else
                            s2 = (.OAF2 / 100).ToString("0.00")
                        End If
                        g.DrawString(s2, pnl.Font, Brushes.Black, 260 * XF, y * YF)
                        ' The fertilization line is drawn on the left side of the OAF2 row.
                        If .Fert Then
                            g.DrawString("Fertilize At: ", pnl.Font, bFor, 10 * XF, y * YF)
                            g.DrawString(.FertAge.ToString + " m", pnl.Font, Brushes.Black, 90 * XF, y * YF)
                        End If
                        If .ComThin Then
                            ' When both fertilization and commercial thinning are set, y advances
                            ' so the thinning line goes below the fertilization line instead of on
                            ' top of it at x 10.
                            If .Fert Then y = y + rowht
                            g.DrawString("Comm. Thin: ", pnl.Font, bFor, 10 * XF, y * YF)
                            g.DrawString(.CTHeight.ToString + " m", pnl.Font, Brushes.Black, 90 * XF, y * YF)
                            g.DrawString(.CTStemha.ToString + " stems/ha", pnl.Font, Brushes.Black, 130 * XF, y * YF)
                        End If
                        y = y + rowht
                    Case eYieldType.Custom
                        g.DrawString("Filename: ", pnl.Font, bFor, 10 * XF, y * YF)
                        g.DrawString(.CustomFilename, pnl.Font, Brushes.Black, 65 * XF, y * YF)
                End Select

                Dim xp As Integer = 0
                ' The species table starts at 60 at the least, or lower when the detail rows reach
                ' further down.
                Dim y1 As Integer = Math.Max(60, y)
                ' An empty array has upper bound -1, so NC, NSR and any type without a case here
                ' draw no species table.
                Dim colWs() As Integer = New Integer() {}

                Select Case Forest.YieldType
                    Case eYieldType.VDYP
                        ' The fourth GW column exists only when GW is set. The header and cell
                        ' checks below compare against the upper bound to decide which columns to
                        ' fill.
                        If .GW Then colWs = New Integer() {160, 30, 20, 40} Else colWs = New Integer() {160, 30, 20}
                    Case eYieldType.TIPSY
                        If .GW Then colWs = New Integer() {160, 30, 20, 40} Else colWs = New Integer() {160, 30, 20}
                    Case eYieldType.Custom
                        colWs = New Integer() {160}
                End Select

                If colWs.GetUpperBound(0) > -1 Then

                    Dim rects(colWs.GetUpperBound(0)) As RectangleF
                    xp = 10
                    For cn As Integer = 0 To colWs.GetUpperBound(0)

                        rects(cn) = New RectangleF(xp * XF, y1 * YF, colWs(cn) * XF, hdrht * YF)
                        xp = xp + colWs(cn)
                        g.FillRectangle(bFor, rects(cn))
                    Next
                    g.DrawString("Species", pnl.Font, Brushes.White, rects(0), fmtL)
                    If colWs.GetUpperBound(0) > 0 Then g.DrawString("%", pnl.Font, Brushes.White, rects(1), fmtC)
                    If colWs.GetUpperBound(0) > 1 Then g.DrawString("Inc", pnl.Font, Brushes.White, rects(2), fmtC)
                    If colWs.GetUpperBound(0) > 2 Then g.DrawString("GW", pnl.Font, Brushes.White, rects(3), fmtC)
                    g.DrawRectangles(pFor, rects)
                    ' After the header, every cell takes the row height. Rows are then placed by
                    ' setting Y directly from y1, which first moves past the header.
                    For cn As Integer = 0 To colWs.GetUpperBound(0)
                        rects(cn).Height = rowht * YF
                    Next
                    y1 = y1 + hdrht
                    For i As Integer = 0 To Forest.Species.GetUpperBound(0)
                        For cn As Integer = 0 To colWs.GetUpperBound(0)
                            rects(cn).Y = y1 * YF
                        Next
                        g.DrawRectangles(pFor, rects)
                        If .Species(i) IsNot Nothing Then
                            If .Species(i).SpecVRI IsNot Nothing Then
                                ' The species name comes from a different object for each yield
                                ' type, and a TIPSY species without a TIPSY match shows n/a.
                                Select Case Forest.YieldType
                                    Case eYieldType.VDYP
                                        If Not Forest.Species(i).SpecVRI.cSpecVDYP Is Nothing Then g.DrawString(Forest.Species(i).SpecVRI.cSpecVDYP.Name, pnl.Font, Brushes.Black, rects(0), fmtL)
                                    Case eYieldType.TIPSY
                                        If Forest.Species(i).SpecVRI.cSpecTIPSY Is Nothing Then g.DrawString("n/a", pnl.Font, Brushes.Black, rects(0), fmtL) Else If Not Forest.Species(i).SpecVRI.cSpecTIPSY Is Nothing Then g.DrawString(Forest.Species(i).SpecVRI.cSpecTIPSY.Name, pnl.Font, Brushes.Black, rects(0), fmtL)
                                    Case eYieldType.Custom
                                        If Not Forest.Species(i).SpecVRI Is Nothing Then g.DrawString(Forest.Species(i).SpecVRI.Name, pnl.Font, Brushes.Black, rects(0), fmtL)
                                End Select
                                If colWs.GetUpperBound(0) > 0 Then g.DrawString(.Species(i).Percent.ToString, pnl.Font, Brushes.Black, rects(1), fmtR)
                                ' The Inc column shows a checkmark drawn in fntSymbols only for
                                ' included species.
                                If colWs.GetUpperBound(0) > 1 Then If .Species(i).Included Then g.DrawString(sCheckmark, fntSymbols, Brushes.Black, rects(2), fmtC)
                                If colWs.GetUpperBound(0) > 2 Then
                                    ' The GW column is filled only for TIPSY forests with GW set
                                    ' and a positive genetic worth, so a VDYP GW column stays
                                    ' empty.
                                    If .YieldType = eYieldType.TIPSY And .GW Then
                                        If Forest.Species(i).GeneticWorth > 0 Then g.DrawString(Forest.Species(i).GeneticWorth.ToString, pnl.Font, Brushes.Black, rects(3), fmtR)
                                    End If
                                End If
                            Else
                                ' A species slot that is Nothing, or one whose SpecVRI is Nothing,
                                ' is marked in red in the name cell, and its row still takes up
                                ' space.
                                g.DrawString("{error no species}", pnl.Font, Brushes.Red, rects(0), fmtL)
                            End If
                        Else
                            g.DrawString("{error no species}", pnl.Font, Brushes.Red, rects(0), fmtL)
                        End If
                        y1 = y1 + rowht
                    Next
                End If
                bFor.Dispose()
                pFor.Dispose()
            End With
        End If
        pnl.BackgroundImage = b
        pnl.Refresh()
    End Sub

    Private Sub pnlGraphE_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlGraphE.Click
        ' A curStandID of -1 means no stand is selected. CType passes a Nothing Tag on as Nothing,
        ' and a Tag of any other type throws InvalidCastException.
        If curStandID <> -1 Then
            Dim sTitle As String = GetColumnS(curStandID, eColumn.SECTIONresultantoutput, False, False) + " (Existing Forest)"
            ShowYieldTable(sTitle, CType(pnlGraphE.Tag, clsYield))
        End If
    End Sub

    Private Sub pnlGraphF_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlGraphF.Click
        ' The future-forest table opens only when the stand's first reforestation entry has a
        ' forest; AndAlso keeps cStand from being indexed with -1.
        If curStandID <> -1 AndAlso Not cStand(curStandID).cReForest(0).cForest Is Nothing Then
            Dim sTitle As String = GetColumnS(curStandID, eColumn.SECTIONresultantoutput, False, False) + " (Future Forest)"
            ShowYieldTable(sTitle, CType(pnlGraphF.Tag, clsYield))
        End If
    End Sub

    Private Sub pnlYieldE_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlForestE.Click
        ' This responds to clicks on pnlForestE. It passes on the forest from the Tag, the raw
        ' site index text and the selected BEC item, and a selected item that is not a clsItem
        ' makes CType throw.
        If curStandID <> -1 Then EditYield("Existing Forest", CType(pnlForestE.Tag, clsForest), txtSiteIndexE.Text, CType(cmbBEC.SelectedItem, clsItem))
    End Sub

End Class
