' Edits the yield settings of one forest record for a stand. LoadData builds the form through
' PrepForm, then copies the clsForest's columns and flags into the controls. SaveData writes the
' controls back with PutColumnForest. Six species rows are created at run time and held in
' cSpecCont, and the change handlers share them to refresh utilization, crown closure, reference
' height and percent colouring. A delimited yield table can also be imported into the global
' cYldGrp list and attached to the forest. Option Compare Text makes every string "=" in this file
' case-insensitive, including the yield-name and file-name matches and the "Y" flag tests.
Option Compare Text

Public Class frmYield
    ''' <summary>
    ''' Groups the five run-time controls of one species row: species picker, percent, GW value,
    ''' include flag and utilization label.
    ''' </summary>
    Public Class clsSpecControl
        Friend spec As ComboBox
        Friend perc As TextBox
        Friend gw As TextBox
        Friend include As CheckBox
        Friend util As Label
    End Class
    ''' <summary>
    ''' Starts empty (upper bound -1) until addSpeciesControls ReDims it. Several methods loop a
    ''' fixed 0 To 5, so they only work once PrepForm has built all six rows.
    ''' </summary>
    Private cSpecCont(-1) As clsSpecControl


    ''' <summary>
    ''' The forest being edited. LoadData sets it, and ImportYield replaces its yield group and
    ''' species list.
    ''' </summary>
    Private curForest As clsForest = Nothing
    Private curStand As clsStand = Nothing
    Private curAge As Int32
    ''' <summary>
    ''' Site index times ten, so 235 is shown as 23.5 and passed unscaled to calcHeight.
    ''' </summary>
    Private curSIx10 As Int32
    ''' <summary>
    ''' Taken from the project default BEC and overridden by the BEC passed to LoadData when one is
    ''' given.
    ''' </summary>
    Private curBEC As String
    ''' <summary>
    ''' Working values of updateHeight. tmpHt is in tenths of a unit, with -1 meaning no height is
    ''' known.
    ''' </summary>
    Private tmpAge As Int32
    Private tmpHt As Int32

    ''' <summary>
    ''' amttoshow is the highest row index to show, and -1 hides the header and every GW box. GW
    ''' boxes appear only for TIPSY with chkGW checked, so with amttoshow 5 all six show, and under
    ''' VDYP none show.
    ''' </summary>
    Private Sub UpdateGW(ByVal amttoshow As Int32)

        lblGW.Visible = (cmbYieldType.SelectedIndex = eYieldType.TIPSY) And (amttoshow > -1) And (chkGW.Checked)
        For s As Int32 = 0 To 5
            cSpecCont(s).gw.Visible = (cmbYieldType.SelectedIndex = eYieldType.TIPSY) And (amttoshow >= s) And (chkGW.Checked)
        Next

    End Sub

    Private Sub UpdateUtil()
        'set the utilization for the selected species.
        Select Case cmbYieldType.SelectedIndex
            Case eYieldType.TIPSY
                For s As Int32 = 0 To 5
                    ' The blank first item is a String, so TryCast gives Nothing and the label is
                    ' cleared, just as it is for a species without TIPSY data.
                    If TryCast(cSpecCont(s).spec.SelectedItem, clsSpeciesVRI) Is Nothing OrElse CType(cSpecCont(s).spec.SelectedItem, clsSpeciesVRI).cSpecTIPSY Is Nothing Then
                        cSpecCont(s).util.Text = ""
                    Else
                        cSpecCont(s).util.Text = sUtiliz(CType(cSpecCont(s).spec.SelectedItem, clsSpeciesVRI).cSpecTIPSY.Utilization(cProject.CoastInterior))
                    End If
                Next

            Case eYieldType.VDYP
                For s As Int32 = 0 To 5
                    UpdateUtil(s)
                Next

        End Select


    End Sub

    ''' <summary>
    ''' Replaces txtCC only when it holds no number, so a typed value survives. The bracketed
    ''' default comes from the row-0 species' VDYP default crown closure for the region, and "[n/a]"
    ''' is shown when that species has no VDYP data.
    ''' </summary>
    Private Sub UpdateCrown()
        'will update the crown closure text box is crown closure is default
        If Not gIsNumeric(txtCC.Text) Then
            Dim l As clsSpeciesVRI = TryCast(cSpecCont(0).spec.SelectedItem, clsSpeciesVRI)
            If l Is Nothing OrElse l.cSpecVDYP Is Nothing Then
                txtCC.Text = "[n/a]"
            Else
                txtCC.Text = "[" & l.cSpecVDYP.defaultCrownClosure(cProject.CoastInterior).ToString("0") & "]"
            End If
        End If

    End Sub

    ''' <summary>
    ''' Shows the VDYP utilization of one row's species group from the chosen utilization file.
    ''' Index 0 of cmbUtilization is the bracketed placeholder string added in PrepForm, so only an
    ''' index above 0 holds a clsUtilization, and otherwise the project default file is used.
    ''' </summary>
    Private Sub UpdateUtil(ByVal s As Int32)
        Dim u As clsUtilization = cProject.DefaultUtilizationFile
        If cmbUtilization.SelectedIndex > 0 Then u = CType(cmbUtilization.SelectedItem, clsUtilization)
        ' Row 0 is the leading species whose default crown closure fills txtCC, so a change there
        ' refreshes it.
        If s = 0 Then UpdateCrown()

        ' Below 1 covers both the blank first item (0) and no selection (-1).
        If cSpecCont(s).spec.SelectedIndex < 1 Then
            cSpecCont(s).util.Text = ""
        Else
            Dim l As clsSpeciesVRI = CType(cSpecCont(s).spec.SelectedItem, clsSpeciesVRI)
            If l Is Nothing OrElse l.cSpecVDYP Is Nothing Then
                cSpecCont(s).util.Text = "n/a"
            Else
                cSpecCont(s).util.Text = u.UtilBySpecGroup(l.cSpecVDYP.SpeciesGroupID)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Recolours the form, shows the species grid only for VDYP and TIPSY (amt 5, every row;
    ''' otherwise -1, none), reselects the forest's species, and shows the panel matching the chosen
    ''' type.
    ''' </summary>
    Private Sub cmbYieldType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbYieldType.SelectedIndexChanged
        Me.BackColor = ColorBYieldType(cmbYieldType.SelectedIndex)

        'show/hide controls to display correct Properties
        Dim amt As Int32 = -1
        Select Case cmbYieldType.SelectedIndex
            Case Is = eYieldType.VDYP
                amt = 5
            Case Is = eYieldType.TIPSY
                amt = 5
        End Select
        lblinclude.Visible = (amt > -1)
        lblSpec.Visible = (amt > -1)
        lblPerc.Visible = (amt > -1)
        lblUtil.Visible = (amt > -1)
        UpdateGW(amt)

        For s As Int32 = 0 To 5
            With cSpecCont(s)
                .spec.Visible = amt >= s
                .perc.Visible = amt >= s
                .include.Visible = amt >= s
                .util.Visible = amt >= s
            End With
        Next

        ' Species index s maps straight to row s, so the forest holds at most six species here. A
        ' changed selection fires SpeciesChanged, which refreshes that row's utilization, the
        ' height and the percent colours.
        If curForest IsNot Nothing Then
            For s = 0 To curForest.Species.GetUpperBound(0)
                If curForest.Species(s) IsNot Nothing AndAlso curForest.Species(s).SpecVRI IsNot Nothing Then
                    Select Case cmbYieldType.SelectedIndex
                        Case Is = eYieldType.VDYP
                            cSpecCont(s).spec.SelectedItem = curForest.Species(s).SpecVRI
                        Case Is = eYieldType.TIPSY
                            cSpecCont(s).spec.SelectedItem = curForest.Species(s).SpecVRI
                    End Select
                End If
            Next
        End If

        ' At most one of these comparisons is true for a given index, so one panel shows, or none
        ' for an unlisted type.
        pnlVDYP.Visible = cmbYieldType.SelectedIndex = eYieldType.VDYP
        pnlTIPSY.Visible = cmbYieldType.SelectedIndex = eYieldType.TIPSY
        pnlNC.Visible = cmbYieldType.SelectedIndex = eYieldType.NC
        pnlNSR.Visible = cmbYieldType.SelectedIndex = eYieldType.NSR
        pnlCustom.Visible = (cmbYieldType.SelectedIndex = eYieldType.Custom)
        pnlTASS.Visible = cmbYieldType.SelectedIndex = eYieldType.TASS

    End Sub

    ''' <summary>
    ''' Lays out amt+1 species rows under the header labels and moves the type panels around them.
    ''' Column lefts are chained: ln(x) = ln(x-1) + colWidth(x-1) + 2, plus 10 from column 4 on.
    ''' With unscaled widths and lblSpec.Left = L this gives L+2, L+254, L+306, L+368 and L+410 for
    ''' columns 1 to 5.
    ''' </summary>
    Private Sub addSpeciesControls(ByVal amt As Int32)
        'amt is the maximum amount of species to add
        Dim y As Int32 = lblSpec.Top + lblSpec.Height + 4
        ' Column 0 has width 0, so column 1 starts just right of the old lblSpec.Left. Each width
        ' is multiplied by XF before use.
        Dim colWidth() As Int32 = {0, 250, 50, 50, 30, 40}
        Dim ln(colWidth.GetUpperBound(0) + 1) As Int32
        For xx = 0 To colWidth.GetUpperBound(0)
            colWidth(xx) = CInt(colWidth(xx) * XF)
        Next
        ln(0) = lblSpec.Left

        For x = 1 To colWidth.GetUpperBound(0)
            ln(x) = colWidth(x - 1) + ln(x - 1) + 2
            If x > 3 Then ln(x) += 10
        Next

        ' PrepForm passes 5, which makes six rows, indexes 0 to 5.
        ReDim cSpecCont(amt)
        lblSpec.Left = ln(1)
        lblPerc.Left = ln(2)
        lblGW.Left = ln(3)
        ' The include and utilization headers sit 15 left of their columns.
        lblinclude.Left = ln(4) - 15
        lblUtil.Left = ln(5) - 15
        ' Each row takes five consecutive tab slots after cmbYieldType, so row i's k-th control
        ' gets tabndx + 5*i + k. With cmbYieldType at TabIndex 3, row 1's percent box gets 4 + 5 +
        ' 2 = 11.
        Dim tabndx As Int32 = cmbYieldType.TabIndex + 1
        For i = 0 To amt
            cSpecCont(i) = New clsSpecControl
            With cSpecCont(i)
                .spec = New ComboBox
                .perc = New TextBox
                .gw = New TextBox
                .include = New CheckBox
                .util = New Label
                .spec.DropDownStyle = ComboBoxStyle.DropDownList
                .spec.FormattingEnabled = True
                .spec.Location = New System.Drawing.Point(ln(1), y)
                .spec.Name = "cmbSpecies"
                .spec.Size = New System.Drawing.Size(colWidth(1), 21)
                .spec.TabIndex = tabndx + (i * 5) + 1
                .spec.Visible = False
                ' The blank first item makes index 0 mean "no species" throughout the form, so the
                ' species at list position n has index n+1.
                .spec.Items.Add("")
                .spec.Items.AddRange(cSpecVRI)
                ' SpeciesChanged reads this row index back from Tag.
                .spec.Tag = i

                .perc.Location = New System.Drawing.Point(ln(2), y)
                .perc.Name = "txtPerc"
                .perc.Size = New System.Drawing.Size(colWidth(2), 21)
                .perc.TabIndex = tabndx + (i * 5) + 2
                .perc.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
                .perc.Visible = False
                .perc.Multiline = True

                .gw.Location = New System.Drawing.Point(ln(3), y)
                .gw.Name = "txtGW"
                .gw.Size = New System.Drawing.Size(colWidth(3), 21)
                .gw.TabIndex = tabndx + (i * 5) + 3
                .gw.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
                .gw.Visible = False
                .gw.Multiline = True

                .include.Location = New System.Drawing.Point(ln(4), y)
                .include.Name = "chkinclude"
                .include.Size = New System.Drawing.Size(colWidth(4), 21)
                .include.TabIndex = tabndx + (i * 5) + 4
                .include.Visible = True
                .include.Text = ""
                .include.Checked = True

                .util.Location = New System.Drawing.Point(ln(5), y)
                .util.Name = "lblUtil"
                .util.Size = New System.Drawing.Size(colWidth(5), 21)
                .util.TabIndex = tabndx + (i * 5) + 5
                .util.Visible = True
                .util.Text = "12.5"

                ' Only the species and percent controls get handlers. Changes to GW or include
                ' trigger no refresh.
                AddHandler .spec.SelectedIndexChanged, AddressOf SpeciesChanged
                AddHandler .perc.TextChanged, AddressOf PercentChanged
                AddHandler .perc.DoubleClick, AddressOf PercentTot100


                Me.Controls.Add(.spec)
                Me.Controls.Add(.perc)
                Me.Controls.Add(.gw)
                Me.Controls.Add(.include)
                Me.Controls.Add(.util)

                ' Row pitch is 23 scaled by YF.
                y += Convert.ToInt32(23 * YF)
            End With
        Next

        ' VDYP and TIPSY panels start below the last species row because those types show the
        ' rows. The other panels start at the header, since the rows are hidden for their types
        ' and the panels take that space. Every panel shares pnlVDYP's left edge.
        pnlVDYP.Top = y
        pnlTIPSY.Top = y
        pnlNC.Top = lblSpec.Top
        pnlNSR.Top = lblSpec.Top
        pnlTASS.Top = lblSpec.Top
        pnlCustom.Top = lblSpec.Top
        pnlTIPSY.Left = pnlVDYP.Left
        pnlNC.Left = pnlVDYP.Left
        pnlNSR.Left = pnlVDYP.Left
        pnlTASS.Left = pnlVDYP.Left
        pnlCustom.Left = pnlVDYP.Left

    End Sub

    ''' <summary>
    ''' Row 0 is the leading species that drives the derived reference height, so only it triggers
    ''' updateHeight. Every row then refreshes its utilization and the percent colours.
    ''' </summary>
    Friend Sub SpeciesChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim CB As ComboBox = CType(sender, ComboBox)
        If CInt(CB.Tag) = 0 Then updateHeight()
        UpdateUtil(CInt(CB.Tag))
        CheckPercents()

    End Sub

    Friend Sub SpeciesValidating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)

    End Sub

    ''' <summary>
    ''' Double-clicking a percent box fills it with whatever brings the total to 100. Only other
    ''' rows with a species and a numeric percent count, each rounded by CInt. For example, 60 and
    ''' 25 elsewhere give 15. A total of exactly 100 yields "" because the "#" format prints nothing
    ''' for zero, and a total above 100 leaves the box unchanged.
    ''' </summary>
    Friend Sub PercentTot100(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim t As Int32 = 0
        Dim ndx As Int32 = -1
        For i = 0 To cSpecCont.GetUpperBound(0)
            With cSpecCont(i)
                If sender Is cSpecCont(i).perc Then
                    ndx = i
                ElseIf .spec.SelectedIndex > 0 AndAlso gIsNumeric(.perc.Text) Then
                    t += CInt(CDbl(.perc.Text))
                End If
            End With
        Next
        If t <= 100 AndAlso ndx <> -1 Then
            cSpecCont(ndx).perc.Text = (100 - t).ToString("#")
        End If

    End Sub

    ''' <summary>
    ''' Colours percent boxes pink when the split is inconsistent. Numeric values are rounded to
    ''' integers, but only rows with a species add to the total. If the total is not 100, every row
    ''' is pink. Otherwise a species row with 0, or a species-less row with a positive value, is
    ''' pink. With 70 Fd and 30 Cw, plus 10 on a row with no species, the total is 100 yet that
    ''' third row turns pink.
    ''' </summary>
    Private Sub CheckPercents()
        Dim t As Int32 = 0
        ' Fixed at six entries to match the six rows built by PrepForm.
        Dim p(5) As Int32
        For i = 0 To cSpecCont.GetUpperBound(0)
            p(i) = 0
            With cSpecCont(i)
                If gIsNumeric(.perc.Text) Then
                    p(i) = CInt(CDbl(.perc.Text))
                    If .spec.SelectedIndex > 0 Then t += p(i)
                End If
            End With
        Next

        For i = 0 To cSpecCont.GetUpperBound(0)
            With cSpecCont(i)
                Dim bad As Boolean = False
                If t <> 100 Then
                    bad = True
                ElseIf .spec.SelectedIndex > 0 Then
                    If p(i) = 0 Then bad = True
                ElseIf p(i) > 0 Then
                    bad = True
                End If
                If bad Then
                    .perc.BackColor = Color.LightPink
                Else
                    ' The species combo's background serves as the normal colour to restore.
                    .perc.BackColor = cSpecCont(0).spec.BackColor
                End If
            End With
        Next

    End Sub

    ''' <summary>
    ''' Runs on every keystroke, so colours track the text as it is typed.
    ''' </summary>
    Friend Sub PercentChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        CheckPercents()

    End Sub

    ''' <summary>
    ''' Writes every control back into the forest record. An unticked stand-specific box saves a
    ''' named shared yield, and a ticked one saves a nameless yield owned by the current stand.
    ''' </summary>
    Friend Sub SaveData(ByRef cforest As clsForest)
        If cforest Is Nothing Then Exit Sub

        With cforest
            If chkStandSpecific.Checked Then
                'stand specific yield
                PutColumnForest(eColumn.SECTIONforest, cforest, "")
                cforest.Owner = curStand
            Else
                Dim nameTaken As Boolean
                Dim ncopy As Int32 = 0
                Dim nstr As String = txtYieldName.Text
                Dim nname As String = ""
                ' Appends " (copy n)" until no other unowned forest has the name. The forest being
                ' saved is skipped, so resaving keeps its own name. If "Fir" and "Fir (copy 1)"
                ' are taken, the loop settles on "Fir (copy 2)".
                Do
                    nameTaken = False
                    nname = nstr
                    If ncopy > 0 Then
                        nname = nname & " (copy " & ncopy.ToString & ")"
                    End If
                    nname = nname.Trim
                    For m = 0 To cGlobalForest.GetUpperBound(0)
                        If cGlobalForest(m).Owner Is Nothing AndAlso (Not cGlobalForest(m) Is cforest) AndAlso cGlobalForest(m).YieldName = nname Then
                            ncopy += 1
                            nameTaken = True
                            Exit For
                        End If
                    Next
                Loop While nameTaken
                PutColumnForest(eColumn.SECTIONforest, cforest, nname)
                cforest.Owner = Nothing
            End If

            ' The combo index is cast straight to eYieldType, so the order of sYieldTypeCode must
            ' match the enum.
            cforest.YieldType = CType(cmbYieldType.SelectedIndex, eYieldType)

            If .YieldType = eYieldType.VDYP Or .YieldType = eYieldType.TIPSY Then
                'save species info
                Dim mx As Int32 = -1
                ' A row is kept when it has a species or a nonzero percent, and mx ends at the
                ' last kept row. Empty rows inside that range become Nothing, and the final ReDim
                ' drops any after it. With rows 0 and 2 filled, Species has three slots and slot 1
                ' is Nothing, and with no rows kept mx stays -1 and the array becomes empty.
                For s = 0 To cSpecCont.GetUpperBound(0)
                    If CInt(cSpecCont(s).spec.SelectedIndex) > 0 Or gVal(cSpecCont(s).perc.Text) <> 0 Then
                        If s > .Species.GetUpperBound(0) Then
                            ReDim Preserve .Species(s)
                        End If
                        mx = s
                        ' A percent without a species still creates an entry, with a blank code
                        ' and SpecVRI set to Nothing.
                        If .Species(s) Is Nothing Then .Species(s) = New clsSpecies("", 0, 0, True)
                        If CInt(cSpecCont(s).spec.SelectedIndex) > 0 Then
                            .Species(s).SpecVRI = CType(cSpecCont(s).spec.SelectedItem, clsSpeciesVRI)
                        Else
                            .Species(s).SpecVRI = Nothing
                        End If
                        ' Rows map to consecutive column IDs: percent is SpPt1+s, GW is SpWG1+s, and
                        ' LoadData reads the include flag from SpIn1+s.
                        PutColumnForest(CType(eColumn.SpPt1 + s, eColumn), cforest, cSpecCont(s).perc.Text)
                        PutColumnForest(CType(eColumn.SpWG1 + s, eColumn), cforest, cSpecCont(s).gw.Text)
                        ' The include flag is set on the species object rather than written as a
                        ' column.
                        .Species(s).Included = cSpecCont(s).include.Checked
                    Else
                        If s <= .Species.GetUpperBound(0) Then
                            .Species(s) = Nothing
                        End If
                    End If
                Next
                ReDim Preserve .Species(mx)
            End If

            ' These columns are written whatever the yield type, so values on hidden panels are
            ' kept too.
            PutColumnForest(eColumn.RefAge, cforest, txtRefAge.Text)
            PutColumnForest(eColumn.RefHeight, cforest, txtRefHeight.Text)
            PutColumnForest(eColumn.RefBasalArea, cforest, txtBasalArea.Text)
            PutColumnForest(eColumn.RefStemsHa, cforest, txtTPH.Text)
            PutColumnForest(eColumn.VAF, cforest, txtVAF.Text)
            PutColumnForest(eColumn.Closure, cforest, txtCC.Text)
            ' Index 0 is the placeholder for the project default and is saved as an empty code,
            ' which LoadData maps back to index 0.
            If cmbUtilization.SelectedIndex < 1 Then
                .UtilizCode = ""
            Else
                .UtilizCode = CType(cmbUtilization.SelectedItem, clsUtilization).Code
            End If
            .FIPstart = optFIP.Checked
            ' As with the yield type, cmbPNC's order (sRegen) must match eRegen.
            .Regen = CType(cmbPNC.SelectedIndex, eRegen)
            PutColumnForest(eColumn.OAF1, cforest, txtOAF1.Text)
            PutColumnForest(eColumn.OAF2, cforest, txtOAF2.Text)
            PutColumnForest(eColumn.Density, cforest, txtDensity.Text)
            .Thin = chkPCT.Checked
            PutColumnForest(eColumn.Thinned, cforest, txtPCT.Text)
            .ComThin = chkCT.Checked
            PutColumnForest(eColumn.CTStemha, cforest, txtCTdens.Text)
            PutColumnForest(eColumn.CTHeight, cforest, cmbCTHt.Text)
            .Fert = chkFert.Checked
            PutColumnForest(eColumn.FertAge, cforest, txtFert.Text)
            ' LoadData reads this flag back through the GenWorth column.
            .GW = chkGW.Checked
            PutColumnForest(eColumn.NSRRestockin, cforest, txtNSRrestock.Text)
            PutColumnForest(eColumn.NCHarvIn, cforest, txtNCharvin.Text)
            PutColumnForest(eColumn.NCVolHa, cforest, txtNCvol.Text)
            PutColumnForest(eColumn.NCDecid, cforest, txtNCdecid.Text)
            PutColumnForest(eColumn.NCHeight, cforest, txtNCht.Text)
            PutColumnForest(eColumn.NCDesc, cforest, txtNCdesc.Text)
            .Imported = chkImported.Checked
            ' ImportYield sets this label to the imported file name, and LoadData uses it to find
            ' the yield group again.
            .CustomFilename = lblFilename.Text
        End With

    End Sub

    ''' <summary>
    ''' Builds the species rows and fills the combos. It must run before any control is loaded.
    ''' </summary>
    Private Sub PrepForm()

        Call addSpeciesControls(5)

        cmbUtilization.Items.Clear()
        ' This placeholder string at index 0 stands for the project's default utilization file,
        ' and only files for the project's region follow it.
        cmbUtilization.Items.Add("[" & cProject.DefaultUtilizationFile.ToString & "]")
        For u = 0 To cUtilization.GetUpperBound(0)
            If cProject.CoastInterior = cUtilization(u).CstInt Then
                cmbUtilization.Items.Add(cUtilization(u))
            End If
        Next
        cmbYieldType.Items.Clear()
        cmbYieldType.Items.AddRange(sYieldTypeCode)

        cmbPNC.Items.Clear()
        cmbPNC.Items.AddRange(sRegen)

        cmbCTHt.Items.Clear()
        ' The choices differ by region. LoadData selects the stored value by exact text, so a
        ' value not in this list leaves nothing selected.
        If cProject.CoastInterior = eCstInt.Interior Then
            cmbCTHt.Items.Add("16")
            cmbCTHt.Items.Add("18")
            cmbCTHt.Items.Add("22")
        Else
            cmbCTHt.Items.Add("21")
            cmbCTHt.Items.Add("27")
            cmbCTHt.Items.Add("33")
        End If


    End Sub

    Private Sub chkStandSpecific_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkStandSpecific.CheckedChanged
        UpdateStandSpecific()
    End Sub
    ''' <summary>
    ''' A stand-specific yield has no editable name, so the name box is swapped for the stand label.
    ''' </summary>
    Friend Sub UpdateStandSpecific()

        txtYieldName.Visible = Not chkStandSpecific.Checked
        lblStandSpecific.Visible = chkStandSpecific.Checked

    End Sub

    ''' <summary>
    ''' Loads one forest into the form for resultant cResID. The order matters: PrepForm builds the
    ''' rows, curForest is set before cmbYieldType's handler reads it, and updateHeight runs last
    ''' once the reference fields hold their stored values.
    ''' </summary>
    Friend Sub LoadData(ByVal cResID As Int32, ByVal ExistFutureDesc As String, ByVal cforest As clsForest, ByVal SIx10 As Int32, ByVal BEC As clsItem, ByVal currentage As Int32)
        curStand = cResultant(cResID).cStand
        ' The label and window title both use the resultant's section name plus the passed
        ' description.
        lblStandSpecific.Text = GetColumn(cResID, eColumn.SECTIONresultantoutput, False, False) & " (" & ExistFutureDesc & ")"
        Me.Text = lblStandSpecific.Text & " - Yield Settings"

        PrepForm()

        curForest = cforest

        If cProject.DefaultBEC IsNot Nothing Then curBEC = cProject.DefaultBEC.code
        If BEC IsNot Nothing Then curBEC = BEC.code
        curSIx10 = SIx10
        curAge = currentage

        ' SIx10 of 235 appears as "23.5".
        lblCurrentStand.Text = "Current Forest: Age = " & curAge.ToString & "  Site Index = " & (curSIx10 / 10).ToString("0.0") & "  BEC = " & curBEC

        If curForest IsNot Nothing Then
            With curForest

                chkStandSpecific.Visible = (.xRotation <> 0)
                txtYieldName.Text = GetColumnForest(eColumn.SECTIONforest, cforest, False, False)
                ' An empty stored name means the yield is stand-specific, matching what SaveData
                ' writes.
                chkStandSpecific.Checked = txtYieldName.Text = ""
                UpdateStandSpecific()

                ' Fires cmbYieldType's handler, which shows the rows and preselects the species.
                cmbYieldType.SelectedIndex = .YieldType

                ' Setting a species fires SpeciesChanged before the reference age and height are
                ' loaded, which is why updateHeight runs again at the end. Rows without a species
                ' keep include ticked.
                For s As Int32 = 0 To .Species.GetUpperBound(0)
                    If curForest.Species(s) IsNot Nothing Then
                        cSpecCont(s).spec.SelectedItem = .Species(s).SpecVRI
                        cSpecCont(s).perc.Text = GetColumnForest(CType(eColumn.SpPt1 + s, eColumn), cforest, False, False)
                        cSpecCont(s).gw.Text = GetColumnForest(CType(eColumn.SpWG1 + s, eColumn), cforest, False, False)
                        cSpecCont(s).include.Checked = GetColumnForest(CType(eColumn.SpIn1 + s, eColumn), cforest, False, False) = "Y"
                    Else
                        cSpecCont(s).include.Checked = True
                    End If
                Next

                CalcSindexHeight(cforest, curSIx10, curAge)
                txtRefAge.Text = GetColumnForest(eColumn.RefAge, cforest, False, False)
                txtRefHeight.Text = GetColumnForest(eColumn.RefHeight, cforest, False, False)
                txtBasalArea.Text = GetColumnForest(eColumn.RefBasalArea, cforest, False, False)
                txtTPH.Text = GetColumnForest(eColumn.RefStemsHa, cforest, False, False)
                txtVAF.Text = GetColumnForest(eColumn.VAF, cforest, False, False)
                txtCC.Text = GetColumnForest(eColumn.Closure, cforest, False, False)
                If .UtilizCode = "" Then
                    cmbUtilization.SelectedIndex = 0
                Else
                    ' FindUtiliz searches by code and region, and no match leaves SelectedItem
                    ' Nothing, so the placeholder is chosen instead.
                    cmbUtilization.SelectedItem = FindUtiliz(.UtilizCode, cProject.CoastInterior)
                    If cmbUtilization.SelectedItem Is Nothing Then cmbUtilization.SelectedIndex = 0
                End If
                ' UpdateFIPstart is called directly because setting a radio that is already
                ' checked raises no CheckedChanged event.
                If .FIPstart Then optFIP.Checked = True Else optVRI.Checked = True
                UpdateFIPstart()
                cmbPNC.SelectedIndex = .Regen
                txtOAF1.Text = GetColumnForest(eColumn.OAF1, cforest, False, False)
                txtOAF2.Text = GetColumnForest(eColumn.OAF2, cforest, False, False)
                txtDensity.Text = GetColumnForest(eColumn.Density, cforest, False, False)
                chkPCT.Checked = GetColumnForest(eColumn.Thin, cforest, False, False) = "Y"
                txtPCT.Text = GetColumnForest(eColumn.Thinned, cforest, False, False)
                chkCT.Checked = GetColumnForest(eColumn.ComThin, cforest, False, False) = "Y"
                txtCTdens.Text = GetColumnForest(eColumn.CTStemha, cforest, False, False)
                ' FindStringExact returns -1 when the stored text is not a listed choice, which
                ' clears the selection.
                cmbCTHt.SelectedIndex = cmbCTHt.FindStringExact(GetColumnForest(eColumn.CTHeight, cforest, False, False))
                chkFert.Checked = GetColumnForest(eColumn.Fert, cforest, False, False) = "Y"
                txtFert.Text = GetColumnForest(eColumn.FertAge, cforest, False, False)
                chkGW.Checked = GetColumnForest(eColumn.GenWorth, cforest, False, False) = "Y"
                txtNSRrestock.Text = GetColumnForest(eColumn.NSRRestockin, cforest, False, False)
                txtNCharvin.Text = GetColumnForest(eColumn.NCHarvIn, cforest, False, False)
                txtNCvol.Text = GetColumnForest(eColumn.NCVolHa, cforest, False, False)
                txtNCdecid.Text = GetColumnForest(eColumn.NCDecid, cforest, False, False)
                txtNCht.Text = GetColumnForest(eColumn.NCHeight, cforest, False, False)
                txtNCdesc.Text = GetColumnForest(eColumn.NCDesc, cforest, False, False)
                chkImported.Checked = .Imported
                ' The box shows only for imported yields, so the user can only untick it. Ticking
                ' it here fires its handler, which locks the editing controls.
                chkImported.Visible = chkImported.Checked
                lblFilename.Text = .CustomFilename
                ' Finds the yield group whose Row equals the stored file name. No match leaves -1,
                ' and the list shows only its headings.
                Dim ygid As Int32 = -1
                For y = 0 To cYldGrp.GetUpperBound(0)
                    If cYldGrp(y).Row = .CustomFilename Then
                        ygid = y
                        Exit For
                    End If
                Next
                Call ShowCustomYield(ygid)

                updateHeight()

            End With
        End If
    End Sub

    Private Sub chkPCT_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPCT.CheckedChanged
        txtPCT.Visible = chkPCT.Checked
        lblPCT.Visible = chkPCT.Checked
    End Sub

    Private Sub chkCT_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCT.CheckedChanged
        txtCTdens.Visible = chkCT.Checked
        lblCTDens.Visible = chkCT.Checked
        cmbCTHt.Visible = chkCT.Checked
        lblCTHt.Visible = chkCT.Checked

    End Sub

    Private Sub chkFert_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFert.CheckedChanged
        txtFert.Visible = chkFert.Checked
        lblFert.Visible = chkFert.Checked

    End Sub

    ''' <summary>
    ''' Unticking asks for confirmation. Cancel re-ticks the box, which re-enters this handler with
    ''' Checked true and keeps everything locked, then exits. While ticked, OK and all species and
    ''' type controls are disabled, so an imported yield can't be saved from this form.
    ''' </summary>
    Private Sub chkImported_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkImported.CheckedChanged
        If Not chkImported.Checked Then
            'delete
            If MessageBox.Show("Woodlot 4 uses VDYP 7 which requires the Crown Closure be entered for the reference age.  Please ensure that the Crown Closure of each polygon is based on the reference age.  (Previous versions of Woodlot used Default Crown Closure)" & vbCrLf & vbCrLf & "Remove this Imported .LOT Yield?", "Remove This Imported .LOT Yield", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Cancel Then
                chkImported.Checked = True
                Exit Sub
            End If
        End If
        cmdOK.Enabled = Not chkImported.Checked
        lblYieldName.Enabled = Not chkImported.Checked
        lblYieldType.Enabled = Not chkImported.Checked
        cmbYieldType.Enabled = Not chkImported.Checked
        pnlTIPSY.Enabled = Not chkImported.Checked
        pnlVDYP.Enabled = Not chkImported.Checked
        lblinclude.Enabled = Not chkImported.Checked
        lblSpec.Enabled = Not chkImported.Checked
        lblPerc.Enabled = Not chkImported.Checked
        lblGW.Enabled = Not chkImported.Checked
        lblUtil.Enabled = Not chkImported.Checked
        For s As Int32 = 0 To cSpecCont.GetUpperBound(0)
            cSpecCont(s).spec.Enabled = Not chkImported.Checked
            cSpecCont(s).perc.Enabled = Not chkImported.Checked
            cSpecCont(s).gw.Enabled = Not chkImported.Checked
            cSpecCont(s).include.Enabled = Not chkImported.Checked
            cSpecCont(s).util.Enabled = Not chkImported.Checked
        Next
        lblCurrentStand.Enabled = Not chkImported.Checked

    End Sub

    ''' <summary>
    ''' An FIP start shows crown closure, and a VRI start shows basal area and stems per hectare
    ''' instead.
    ''' </summary>
    Private Sub UpdateFIPstart()
        lblCC.Visible = optFIP.Checked
        lblBasalArea.Visible = optVRI.Checked
        lblStemsHa.Visible = optVRI.Checked
        txtCC.Visible = optFIP.Checked
        txtBasalArea.Visible = optVRI.Checked
        txtTPH.Visible = optVRI.Checked
    End Sub

    ''' <summary>
    ''' Passing 5 targets every row, and UpdateGW itself hides the boxes unless the type is TIPSY.
    ''' </summary>
    Private Sub chkGW_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkGW.CheckedChanged
        Call UpdateGW(5)
    End Sub

    ''' <summary>
    ''' A different utilization file changes every row's label, so all rows are refreshed.
    ''' </summary>
    Private Sub cmbUtilization_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbUtilization.SelectedIndexChanged
        Call UpdateUtil()

    End Sub

    Private Sub optVRI_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optVRI.CheckedChanged
        UpdateFIPstart()
    End Sub

    ''' <summary>
    ''' Normalises or derives the reference height shown in txtRefHeight. The age defaults to 50
    ''' when missing or below 1. A typed height is kept and reformatted, so "18.26" becomes tenths
    ''' 183 and shows "18.3". Without one, the height comes from the row-0 species' natural curve at
    ''' curSIx10 and that age, and appears in brackets, or as "[n/a]" when that species has no VDYP
    ''' data.
    ''' </summary>
    Private Sub updateHeight()
        If curForest Is Nothing Then Exit Sub

        With curForest
            tmpAge = -1
            If gIsNumeric(txtRefAge.Text) Then tmpAge = CInt(txtRefAge.Text)
            If tmpAge < 1 Then tmpAge = 50

            tmpHt = -1
            ' Height is held in tenths, so 23.4 becomes 234. Zero or negative counts as missing.
            If gIsNumeric(txtRefHeight.Text) Then tmpHt = CInt(CDbl(txtRefHeight.Text) * 10)
            If tmpHt <= 0 Then tmpHt = -1
            If tmpHt = -1 Then
                'find the Reference Height
                If cSpecCont(0).spec.SelectedIndex > 0 Then
                    Dim spc As clsSpeciesVRI = CType(cSpecCont(0).spec.SelectedItem, clsSpeciesVRI)
                    If spc IsNot Nothing AndAlso spc.cSpecVDYP IsNot Nothing Then
                        ' If calcHeight returns 18.26, tmpHt is CInt(182.6) = 183 and the box
                        ' shows "[18.3]".
                        tmpHt = CInt(calcHeight(spc.cSpecVDYP.SIndex(cProject.CoastInterior).NatCurveID, curSIx10, tmpAge) * 10)
                        If tmpHt < 0 Then tmpHt = -1
                    End If
                End If
                If tmpHt = -1 Then
                    txtRefHeight.Text = "[n/a]"
                Else
                    txtRefHeight.Text = "[" & (tmpHt / 10).ToString("0.0") & "]"
                End If
            Else
                txtRefHeight.Text = (tmpHt / 10).ToString("0.0")
            End If
        End With


    End Sub

    ''' <summary>
    ''' Each edit of the age re-derives a bracketed default height.
    ''' </summary>
    Private Sub txtRefAge_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRefAge.TextChanged
        updateHeight()

    End Sub

    ''' <summary>
    ''' Height is normalised only when the box is left, so typing isn't reformatted mid-entry.
    ''' </summary>
    Private Sub txtRefHeight_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRefHeight.Validated
        updateHeight()

    End Sub

    ''' <summary>
    ''' Splits the chosen path at the last backslash into a folder (with its trailing backslash) and
    ''' a file name. The second filter (csv) means comma-delimited, and otherwise tab-delimited.
    ''' </summary>
    Private Sub cmdCustom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCustom.Click
        Dim openfile As New OpenFileDialog
        openfile.Filter = "Yield Table (*.txt)|*.txt|Yield Table (*.csv)|*.csv"
        openfile.Multiselect = False
        openfile.InitialDirectory = pathImport
        If openfile.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim path As String = openfile.FileName.Substring(0, openfile.FileName.LastIndexOf("\") + 1)
            Dim file As String = openfile.FileName.Substring(openfile.FileName.LastIndexOf("\") + 1)
            If openfile.FilterIndex = 2 Then
                'csv 
                ImportYield(path, file, ","c)
            Else
                'txt
                ImportYield(path, file, Chr(9))
            End If
        End If
        openfile.Dispose()

    End Sub

    ''' <summary>
    ''' Imports a custom yield table and attaches it to curForest, so LoadData must have supplied a
    ''' forest. The header holds 7 fixed columns and then 1 to 6 species codes (upper bound 7 to
    ''' 12), so a 10-field header gives 3 species. An unknown species code aborts before anything is
    ''' changed.
    ''' </summary>
    Private Sub ImportYield(ByVal path As String, ByVal file As String, ByVal delim As Char)
        If IO.File.Exists(path & file) Then

            Dim y() As String = IO.File.ReadAllLines(path & file)
            Dim h() As String = SplitCSV(y(0), delim)
            If h.GetUpperBound(0) < 7 OrElse h.GetUpperBound(0) > 12 Then
                AddMsg("The first line of the Yield must contain 7 columns and then 1 to 6 species codes.", eMsgTyp.err, True)
                Exit Sub
            End If

            Dim spc(h.GetUpperBound(0) - 7) As clsSpecies
            For s = 7 To h.GetUpperBound(0)
                spc(s - 7) = New clsSpecies(h(s), 0, 0, True)
            Next
            For s = 0 To spc.GetUpperBound(0)
                If spc(s).SpecVRI Is Nothing Then
                    AddMsg("Species code not found! " & h(7 + s), eMsgTyp.err, True)
                    Exit Sub
                End If
            Next

            lblFilename.Text = file

            Dim ygid As Int32 = -1
            For g = 0 To cYldGrp.GetUpperBound(0)
                If cYldGrp(g).Row = file Then
                    ygid = g
                    Exit For
                End If
            Next
            ' A group whose Row matches the file name is reused. Otherwise a new Custom group is
            ' appended to cYldGrp.
            If ygid <> -1 Then
                'updating an existing yield
                AddMsg("Updating Yield: " & file, eMsgTyp.info, True)
            Else
                'creating a new yield
                AddMsg("Creating new Yield: " & file, eMsgTyp.info, True)
                ygid = cYldGrp.GetUpperBound(0) + 1
                ReDim Preserve cYldGrp(ygid)
                cYldGrp(ygid) = New clsYldGrp
                cYldGrp(ygid).Row = file
                cYldGrp(ygid).YieldType = eYieldType.Custom
            End If

            'reload the yield with the passed information
            ReDim cYldGrp(ygid).cYield(0)
            cYldGrp(ygid).cYield(0) = New clsYield
            With cYldGrp(ygid).cYield(0)
                .cYldGrp = cYldGrp(ygid)
                ReDim .cSpecies(spc.GetUpperBound(0))
                For s = 0 To .cSpecies.GetUpperBound(0)
                    .cSpecies(s) = spc(s)
                Next
                ' Sized for every line and trimmed to the kept rows afterwards. With none kept, d
                ' stays -1 and the array ends empty.
                ReDim .cSpecData(y.GetUpperBound(0))

                Dim pg As Int32 = 0
                Dim PriorAge As Int32 = -1
                Dim d As Int32 = -1
                For row = 1 To y.GetUpperBound(0)
                    Dim c() As String = SplitCSV(y(row), delim)
                    ' Column 0 must hold an integer age; a row without one is skipped. A row is
                    ' kept only if its age is above the last kept age, so ages 10, 20, 20, 15, 30
                    ' keep 10, 20 and 30. Columns 1 and 4 are never read.
                    If Not gIsNumeric(c(0)) Then Continue For
                    pg = CInt(c(0))
                    'ignore duplicate ages
                    If pg > PriorAge Then
                        d += 1
                        .cSpecData(d) = New clsSpecData
                        With .cSpecData(d)
                            .Age = pg
                            ' Values are stored as scaled integers: height ×100, DBH ×10, basal
                            ' area ×100, TPH ×10 and species volume ×10.
                            If gIsNumeric(c(2)) Then .Heightx100 = CInt(CDbl(c(2)) * 100)
                            If gIsNumeric(c(3)) Then .DBHx10 = CInt(CDbl(c(3)) * 10)
                            If gIsNumeric(c(5)) Then .BasalAreax100 = CInt(CDbl(c(5)) * 100)
                            If gIsNumeric(c(6)) Then .TPHx10 = CInt(CDbl(c(6)) * 10)
                            .VolumeTotx10 = 0
                            .VolumeDecx10 = 0
                            ' Only commercial species get a volume and count toward the totals,
                            ' with deciduous ones also added to VolumeDecx10. Volumes of 120.5 for
                            ' a conifer and 30 for a deciduous species give 1205 and 300, a total
                            ' of 1505 and a deciduous total of 300.
                            For s = 0 To spc.GetUpperBound(0)
                                If gIsNumeric(c(7 + s)) AndAlso (Not spc(s).SpecVRI.NonCommercial) Then
                                    .SpecVolx10(s) = CInt(CDbl(c(7 + s)) * 10)
                                    .VolumeTotx10 += .SpecVolx10(s)
                                    If spc(s).SpecVRI.Deciduous Then .VolumeDecx10 += .SpecVolx10(s)
                                End If
                            Next
                        End With
                        PriorAge = pg
                    End If
                Next
                ReDim Preserve .cSpecData(d)
                .Information = "Imported"
                .eStatus = eStatus.DoNotUpdate
                .tmpInUse = True
            End With

            'updates the selected tree to use this yield
            curForest.cYldGrp = cYldGrp(ygid)
            ReDim curForest.Species(cYldGrp(ygid).cYield(0).cSpecies.GetUpperBound(0))
            For s = 0 To cYldGrp(ygid).cYield(0).cSpecies.GetUpperBound(0)
                curForest.Species(s) = cYldGrp(ygid).cYield(0).cSpecies(s)
            Next

            Call ShowCustomYield(ygid)

        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the custom yield list: seven fixed columns and then one per species code, with the
    ''' scaled integers divided back. MAI is total volume over age, so VolumeTotx10 1505 at age 50
    ''' shows 150.5 / 50 = "3.01". With ygid -1 only the fixed headings appear.
    ''' </summary>
    Private Sub ShowCustomYield(ByVal ygid As Int32)
        lsvCustom.Clear()
        lsvCustom.Columns.Clear()
        lsvCustom.Columns.Add("Age", 50, HorizontalAlignment.Left)
        lsvCustom.Columns.Add("[Volume]", 50, HorizontalAlignment.Right)
        lsvCustom.Columns.Add("Height", 50, HorizontalAlignment.Right)
        lsvCustom.Columns.Add("DBH", 50, HorizontalAlignment.Right)
        lsvCustom.Columns.Add("[MAI]", 50, HorizontalAlignment.Right)
        lsvCustom.Columns.Add("Basal", 50, HorizontalAlignment.Right)
        lsvCustom.Columns.Add("TPH", 50, HorizontalAlignment.Right)
        If ygid <> -1 Then
            With cYldGrp(ygid).cYield(0)
                For s = 0 To .cSpecies.GetUpperBound(0)
                    lsvCustom.Columns.Add(.cSpecies(s).SpecVRI.Code, 50, HorizontalAlignment.Right)
                Next
                For y = 0 To .cSpecData.GetUpperBound(0)
                    Dim itm As New ListViewItem(.cSpecData(y).Age.ToString("0"))
                    With .cSpecData(y)
                        itm.SubItems.Add((.VolumeTotx10 / 10).ToString("0.0"))
                        itm.SubItems.Add((.Heightx100 / 100).ToString("0.00"))
                        itm.SubItems.Add((.DBHx10 / 10).ToString("0.0"))
                        itm.SubItems.Add((.VolumeTotx10 / 10 / .Age).ToString("0.00"))
                        itm.SubItems.Add((.BasalAreax100 / 100).ToString("0.00"))
                        itm.SubItems.Add((.TPHx10 / 10).ToString("0.0"))
                    End With
                    For sp = 0 To .cSpecies.GetUpperBound(0)
                        itm.SubItems.Add((.cSpecData(y).SpecVolx10(sp) / 10).ToString("0.0"))
                    Next
                    lsvCustom.Items.Add(itm)

                Next

            End With

        End If


    End Sub

    ''' <summary>
    ''' Clearing the box and leaving it brings back the bracketed default crown closure.
    ''' </summary>
    Private Sub txtCC_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtCC.Validating
        UpdateCrown()
    End Sub
End Class
