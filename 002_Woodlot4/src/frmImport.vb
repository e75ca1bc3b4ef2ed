''' <summary>
''' Lets the user review how an imported table's headers map onto the VRI, woodlot, classifier and
''' shape sections, choose how file rows are identified, and preview how each shape record links to
''' existing stands and resultants. ShowImport counts the matched columns, sets the section check
''' boxes, then calls UpdateScreen and ShowColumns. Each section check box reruns UpdateScreen,
''' ShowColumns and ShowIdentifiers. ShowIdentifiers picks eIdent and checks an option button, whose
''' handler runs updateRows and then CalcLinkage. CalcLinkage rebuilds cLinkStand and cLinkRes and
''' fills lstRows. The methods share the arrays cFields, VRIColID, CSVcolnum and ClassColID and the
''' identifier column IDs, so they depend on this call order.
''' </summary>
Public Class frmImport
    ''' <summary>
    ''' Palette indexed by the bg code used in both DrawItem handlers: 0 normal text, 1 selected
    ''' text, 2 green for matched, 3 red for unmatched or duplicated.
    ''' </summary>
    Dim curBrush() As Brush = New Brush() {Brushes.Black, Brushes.White, Brushes.DarkGreen, Brushes.DarkRed}
    ''' <summary>
    ''' Pale label backgrounds: green for complete or matched, yellow for a partial VRI match, red
    ''' for linkage problems in lblRows.
    ''' </summary>
    Dim LightGreen As Color = Color.FromArgb(255, 220, 255, 220)
    Dim LightYellow As Color = Color.FromArgb(255, 255, 255, 220)
    Dim LightRed As Color = Color.FromArgb(255, 255, 220, 220)

    ''' <summary>
    ''' Index 0 counts VRI attributes matched to a file column, index 1 those with VRIColID of -1;
    ''' filled by ShowImport and read by UpdateScreen.
    ''' </summary>
    Dim VRIcount(1) As Integer
    ''' <summary>
    ''' Same split for woodlot columns taken from CSVcolnum; UpdateScreen reads only index 0.
    ''' </summary>
    Dim WLcount(1) As Integer
    ''' <summary>
    ''' Shape file name passed to ShowImport; empty when the import has no shape file.
    ''' </summary>
    Dim ShapeFile As String = ""

    ''' <summary>
    ''' Rebuilds each section's status label from VRIcount, WLcount, ShapeFile and the current check
    ''' boxes, then copies the results to the summary "B" labels. It never recounts anything, so
    ''' ShowImport must have filled the counters first.
    ''' </summary>
    Friend Sub UpdateScreen()
        Dim cpos As Integer
        Dim cnt As Integer
        Dim tmpStr As String

        'VRI
        If chkVRI.Checked Then
            ' VRI-to-woodlot is reset first and is enabled again only in the complete-match branch
            ' below, when no VRI attribute is missing.
            chkVRItoWoodlot.Enabled = False
            chkVRItoWoodlot.Checked = False
            If VRIcount(0) > 0 Then
                If VRIcount(1) > 0 Then
                    ' Partial match: with 12 found and 3 missing the label reads "12 of 15 VRI
                    ' columns found." on yellow.
                    lblVRI.Text = VRIcount(0).ToString & " of " & (VRIcount(0) + VRIcount(1)).ToString() & " VRI columns found."
                    lblVRI.BackColor = LightYellow
                Else
                    chkVRItoWoodlot.Enabled = True
                    chkVRItoWoodlot.Checked = True
                    lblVRI.Text = "Complete VRI dataset"
                    lblVRI.BackColor = LightGreen
                End If
            Else
                lblVRI.Text = "No VRI columns detected"
                ' Neutral states reuse the group box colour so the label blends in with it.
                lblVRI.BackColor = grpVRI.BackColor
            End If
        Else
            If VRIcount(0) > 0 Then
                lblVRI.Text = "Skipping VRI columns"
                lblVRI.BackColor = grpVRI.BackColor
            Else
                lblVRI.Text = "No VRI columns detected"
                lblVRI.BackColor = grpVRI.BackColor
            End If
        End If

        'WOODLOT
        If chkWoodlot.Checked Then
            If WLcount(0) > 0 Then
                lblWoodlot.Text = WLcount(0).ToString() & " Woodlot Columns Found"
                lblWoodlot.BackColor = LightGreen
            Else
                lblWoodlot.Text = "No Woodlot columns detected"
                lblWoodlot.BackColor = grpVRI.BackColor
            End If
        Else
            If WLcount(0) > 0 Then
                lblWoodlot.Text = "Skipping Woodlot columns"
                lblWoodlot.BackColor = grpVRI.BackColor
            Else
                lblWoodlot.Text = "No Woodlot columns detected"
                lblWoodlot.BackColor = grpVRI.BackColor
            End If
        End If

        'SHAPES
        If chkShapes.Checked Then
            ' A shape file name is required for the green state; without one the label is blanked.
            If ShapeFile <> "" Then
                chkShapes.Checked = True
                lblShape.BackColor = LightGreen
                lblShape.Text = "Shape file found."
            Else
                lblShape.BackColor = grpShape.BackColor
                lblShape.Text = ""
            End If
        Else
            If ShapeFile <> "" Then
                lblShape.Text = "Skipping Shapes"
                lblShape.BackColor = grpVRI.BackColor
            Else
                lblShape.BackColor = grpShape.BackColor
                lblShape.Text = "Not a shape file."
            End If
        End If

        'CLASSIFIER
        tmpStr = ""
        ' Counts the fields in the classifier section and joins their trimmed names with ", " for
        ' the label text.
        cnt = 0
        For cpos = 0 To cFields.GetUpperBound(0)
            Select Case cFields(cpos).eSection
                Case enumSection.classifiers
                    If tmpStr <> "" Then tmpStr &= ", "
                    tmpStr &= cFields(cpos).Name.Trim()
                    cnt = cnt + 1
            End Select
        Next cpos

        ' Enabled and Checked both follow cnt. With 3 classifier fields the label reads "3
        ' classifiers found: ..."; with none it reads "No Classifiers found." A change to Checked
        ' raises chkClassifiers_CheckedChanged, which calls UpdateScreen again; that second pass
        ' sets the same values and so raises no further event.
        chkClassifiers.Enabled = (cnt > 0)
        chkClassifiers.Checked = (cnt > 0)
        If chkClassifiers.Checked Then
            If cnt > 0 Then
                lblClassifiers.Text = cnt.ToString("0") & " classifiers found: " & tmpStr
                lblClassifiers.BackColor = LightGreen
            Else
                lblClassifiers.Text = "No Classifiers found."
                lblClassifiers.BackColor = grpShape.BackColor
            End If
        Else
            If cnt > 0 Then
                lblClassifiers.Text = "Skipping Classifiers"
                lblClassifiers.BackColor = grpVRI.BackColor
            Else
                lblClassifiers.Text = "No Classifiers found."
                lblClassifiers.BackColor = grpShape.BackColor
            End If
        End If


        'copy over to BASIC
        lblShapeB.Text = lblShape.Text
        ' The summary labels mirror both the text and the colour of each section label.
        lblShapeB.BackColor = lblShape.BackColor
        lblVRIb.Text = lblVRI.Text
        lblVRIb.BackColor = lblVRI.BackColor
        lblWoodlotB.Text = lblWoodlot.Text
        lblWoodlotB.BackColor = lblWoodlot.BackColor
        lblClassifiersB.Text = lblClassifiers.Text
        lblClassifiersB.BackColor = lblClassifiers.BackColor

    End Sub

    ''' <summary>
    ''' Entry point, called with the shape file name or an empty string. It sorts the VRI and
    ''' woodlot columns into matched and unmatched and turns on each section that found anything.
    ''' The counters are added to and never reset here, so the counts assume one call per form
    ''' instance.
    ''' </summary>
    Friend Sub ShowImport(ByVal ShapeFileName As String)
        Dim i As Integer
        For i = 0 To cVRIVar.GetUpperBound(0)
            ' VRIColID(i) holds the cFields index feeding VRI attribute i, or -1 when the file has
            ' no such column.
            If VRIColID(i) = -1 Then
                VRIcount(1) += 1
            Else
                VRIcount(0) += 1
            End If
        Next i
        grpVRI.Enabled = (VRIcount(0) > 0)
        ' A change to Checked raises chkVRI_CheckedChanged, which already runs UpdateScreen,
        ' ShowColumns and ShowIdentifiers before the explicit calls below.
        chkVRI.Checked = (VRIcount(0) > 0)

        ' CSVcolnum runs parallel to the woodlot column list and holds a cFields index or -1.
        For i = 0 To CSVcolnum.GetUpperBound(0)
            If CSVcolnum(i) = -1 Then
                WLcount(1) += 1
            Else
                WLcount(0) += 1
            End If
        Next i
        chkWoodlot.Enabled = (WLcount(0) > 0)
        chkWoodlot.Checked = (WLcount(0) > 0)

        ShapeFile = ShapeFileName
        chkShapes.Enabled = (ShapeFile <> "")
        ' The shape box can be ticked only when a file name was supplied.
        chkShapes.Checked = (ShapeFile <> "")

        'default to showing all columns
        cmbColumns.SelectedIndex = 0
        ' UpdateScreen runs before ShowColumns because it may change chkClassifiers, which
        ' ShowColumns reads.
        UpdateScreen()
        ShowColumns()
    End Sub
    ''' <summary>
    ''' Fills lstColumns with clsItem pairs (code, desc) for the view chosen in cmbColumns. Index 0
    ''' lists all headers, 1 unimported headers, 2 VRI attributes, 3 woodlot columns and 4
    ''' classifiers. lstColumns_DrawItem draws an entry red when desc is empty and green otherwise.
    ''' </summary>
    Private Sub ShowColumns()
        Dim i, j As Integer

        lstColumns.Items.Clear()
        ' Starts empty, so a selection outside 0 to 4 adds no rows.
        Dim curcol() As clsItem = New clsItem() {}

        Select Case cmbColumns.SelectedIndex
            Case 0 'file headers to columns
                'show all file headers, and where they are imported to.
                ReDim curcol(cFields.GetUpperBound(0))
                ' Each header keeps an empty description unless its section is checked for import,
                ' so headers of skipped sections show red.
                For i = 0 To cFields.GetUpperBound(0)
                    curcol(i) = New clsItem(cFields(i).Name, "")
                    Select Case cFields(i).eSection
                        Case enumSection.none 'do nothing
                        Case enumSection.vri
                            ' The target name comes from GetColumnName for the field's column
                            ' type.
                            If chkVRI.Checked Then curcol(i).desc = GetColumnName(cFields(i).eColType, True)
                        Case enumSection.classifiers
                            If chkClassifiers.Checked Then
                                curcol(i).desc = "CLASSIFIER"
                            End If
                        Case enumSection.woodlot
                            If chkWoodlot.Checked Then
                                curcol(i).desc = GetColumnName(cFields(i).eColType, True)
                            End If
                    End Select
                Next i

            Case 1 'file headers not imported
                '****we skip classifiers for now since we don't do anyhing with them yet.....
                '****If the source table can be identified then we can populate it with a specific name for these...

                ReDim curcol(cFields.GetUpperBound(0))
                ' j tracks the last filled slot. The array is sized for every header and then
                ' trimmed to j + 1 entries, so with no unimported header, ReDim Preserve to -1
                ' leaves it empty.
                j = -1
                For i = 0 To cFields.GetUpperBound(0)
                    Select Case cFields(i).eSection
                        Case enumSection.none
                            j = j + 1
                            curcol(j) = New clsItem(cFields(i).Name, "")
                    End Select
                Next i
                ReDim Preserve curcol(j)

            Case 2 'vri columns to file headers
                ' One row per VRI attribute; the second column is the file header found through
                ' VRIColID. It stays empty when the attribute is unmatched or VRI is unchecked.
                ReDim curcol(cVRIVar.GetUpperBound(0))
                For i = 0 To cVRIVar.GetUpperBound(0)
                    ' The non-short-circuit And still evaluates both sides, but cFields is indexed
                    ' only in the true branch, so -1 never reaches it.
                    If ((VRIColID(i) <> -1) And chkVRI.Checked) Then
                        curcol(i) = New clsItem(cVRIVar(i).AttributeName, cFields(VRIColID(i)).Name)
                    Else
                        curcol(i) = New clsItem(cVRIVar(i).AttributeName, "")
                    End If
                Next i

            Case 3 'woodlot columms to file headers
                ' Same pattern for woodlot columns, using CSVcolName for the label and CSVcolnum
                ' for the source header.
                ReDim curcol(CSVcolName.GetUpperBound(0))
                For i = 0 To CSVcolName.GetUpperBound(0)
                    If ((CSVcolnum(i) <> -1) And chkWoodlot.Checked) Then
                        curcol(i) = New clsItem(CSVcolName(i), cFields(CSVcolnum(i)).Name)
                    Else
                        curcol(i) = New clsItem(CSVcolName(i), "")
                    End If
                Next i

            Case 4 'classifers
                'only need this for file headers to file patterns

                ReDim curcol(cFields.GetUpperBound(0))
                ' Lists only classifier headers, with the header name in both columns, so every
                ' entry draws green.
                j = -1
                For i = 0 To cFields.GetUpperBound(0)
                    Select Case cFields(i).eSection
                        Case enumSection.classifiers
                            j = j + 1
                            ' The prefix tests ignore case and match the ones in
                            ' lstColumns_MouseDoubleClick.
                            If cFields(i).Name.StartsWith(ClassPrefix1, StringComparison.InvariantCultureIgnoreCase) Then
                                Name = cFields(i).Name.Substring(ClassPrefix1.Length)
                            ElseIf cFields(i).Name.StartsWith(ClassPrefix2, StringComparison.InvariantCultureIgnoreCase) Then
                                Name = cFields(i).Name.Substring(ClassPrefix2.Length)
                            Else
                                Name = cFields(i).Name
                            End If
                            curcol(j) = New clsItem(cFields(i).Name, cFields(i).Name)

                    End Select
                Next i
                ReDim Preserve curcol(j)

        End Select

        ' Unused trailing slots were trimmed above, so only filled items are added.
        lstColumns.Items.AddRange(curcol)

    End Sub
    

    Private Sub cmbColumns_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbColumns.SelectedIndexChanged
        ' Combo changes, including those made by the label click handlers, rebuild the list.
        ShowColumns()
    End Sub


    ''' <summary>
    ''' Only relabels optUniqueName to show whether the third matching key is the classifiers or the
    ''' sub polygon. The matching itself follows bLinkByClassifer, which updateRows sets.
    ''' </summary>
    Private Sub updateLinkage()
        If chkLinkClass.Checked = True Then
            optUniqueName.Text = "Mapheet / Polygon / Classifiers"
        Else
            optUniqueName.Text = "Mapheet / Polygon / Sub Polygon"
        End If
    End Sub
    ''' <summary>
    ''' Turns the option buttons into eIdent. The default is RowID and the unique ID option gives
    ''' WoodlotUniqueID. The name option gives WoodlotName or WoodlotMapPolySub when woodlot columns
    ''' are imported, otherwise VRIMapPoly if VRI is. It then recomputes the linkage.
    ''' </summary>
    Private Sub updateRows()
        eIdent = eIdentifier.RowID
        ' Classifier linkage applies only when the box is both enabled and ticked.
        bLinkByClassifer = (chkLinkClass.Enabled AndAlso chkLinkClass.Checked)

        If optUniqueID.Checked Then
            eIdent = eIdentifier.WoodlotUniqueID
        ElseIf optUniqueName.Checked Then
            If chkWoodlot.Checked Then
                If chkUniqueName.Checked Then
                    eIdent = eIdentifier.WoodlotName
                Else
                    eIdent = eIdentifier.WoodlotMapPolySub
                End If
            ElseIf chkVRI.Checked Then
                eIdent = eIdentifier.VRIMapPoly
            End If
        End If
        CalcLinkage()
    End Sub

    ''' <summary>
    ''' All three options share this handler. A radio change fires for the button losing the check
    ''' and for the one gaining it, and this test limits updateRows to one call per change.
    ''' </summary>
    Private Sub UpdateRes(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optUniqueID.CheckedChanged, optUniqueName.CheckedChanged, optUniqueRow.CheckedChanged

        If CType(sender, RadioButton).Checked Then updateRows()
      
    End Sub

    Private Sub optUniqueName_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optUniqueName.CheckedChanged
        ' The unique-name box is shown only while matching by name.
        chkUniqueName.Visible = optUniqueName.Checked
    End Sub

    Private Sub optUniqueRow_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optUniqueRow.CheckedChanged
        ' The overwrite box is shown only for row-number matching, where it decides rowoffset in
        ' CalcLinkage.
        chkOverwrite.Visible = optUniqueRow.Checked
    End Sub

    Private Sub chkClassifiers_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkClassifiers.CheckedChanged
        ' Each section check box reruns the same three refreshes, so the labels, column list and
        ' identifier options stay in step.
        UpdateScreen()
        ShowColumns()
        ShowIdentifiers()
    End Sub

    Private Sub chkVRI_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkVRI.CheckedChanged
        ' UpdateScreen, called next, resets chkVRItoWoodlot and enables it only for a complete VRI
        ' match.
        chkVRItoWoodlot.Enabled = chkVRI.Checked
        UpdateScreen()
        ShowColumns()
        ShowIdentifiers()
    End Sub
    Private Sub chkShapes_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShapes.CheckedChanged
        ' Shape area follows the shapes box, both its enabled state and its tick.
        chkShapeArea.Enabled = chkShapes.Checked
        If chkShapes.Checked Then
            chkShapeArea.Checked = True
        Else
            chkShapeArea.Checked = False
        End If
        UpdateScreen()
        ShowColumns()
        ShowIdentifiers()
    End Sub

    Private Sub chkWoodlot_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkWoodlot.CheckedChanged
        UpdateScreen()
        ShowColumns()
        ShowIdentifiers()
    End Sub

    ''' <summary>
    ''' Picks an identifier from the imported columns and records which file columns hold the unique
    ''' ID, row ID, name, mapsheet, polygon and sub polygon. It then rebuilds ClassColID and sets
    ''' which options are enabled and checked. Checking an option raises UpdateRes, which runs
    ''' updateRows and CalcLinkage.
    ''' </summary>
    Private Sub ShowIdentifiers()
        eIdent = eIdentifier.RowID

        If chkWoodlot.Checked Then
            ' CSVeCol gives each matched woodlot column's role; Sort and FriendlyName are
            ' recognised but set nothing.
            For i = 0 To CSVcolnum.GetUpperBound(0)
                If CSVcolnum(i) <> -1 Then
                    Select Case CSVeCol(i)
                        Case eColumn.Sort
                        Case eColumn.FriendlyName
                        Case eColumn.SECTIONresultant
                            UniqueIDColID = CSVcolnum(i)
                        Case eColumn.RowID
                            RowIDColID = CSVcolnum(i)
                        Case eColumn.SECTIONresultantoutput
                            NameColID = CSVcolnum(i)
                        Case eColumn.Mapsheet
                            MapColID = CSVcolnum(i)
                        Case eColumn.Polygon
                            PolyColID = CSVcolnum(i)
                        Case eColumn.Subpolygon
                            SubPolyColID = CSVcolnum(i)
                        Case Else
                            'do nothing


                    End Select
                End If
            Next i
            ' These tests run in order, so the last one that applies wins. A file with both a
            ' unique ID and a polygon column ends at WoodlotMapPolySub.
            If UniqueIDColID <> -1 Then eIdent = eIdentifier.WoodlotUniqueID
            If NameColID <> -1 Then eIdent = eIdentifier.WoodlotName
            If PolyColID <> -1 Then eIdent = eIdentifier.WoodlotMapPolySub
        End If

        ' When VRI is checked, eIdent is non-zero and eIdent is not WoodlotName, the mapsheet and
        ' polygon columns come from VRIColID entries 1 and 2. A found polygon then switches to
        ' VRIMapPoly.
        If chkVRI.Checked AndAlso (CInt(eIdent) <> 0 And eIdent <> eIdentifier.WoodlotName) Then
            MapColID = VRIColID(1)
            PolyColID = VRIColID(2)
            If PolyColID <> -1 Then eIdent = eIdentifier.VRIMapPoly
        End If

        'setup our classifiers
        ClassColID = New Integer() {}
        ' ClassColID lists the cFields indices of classifier headers in field order. It grows one
        ' slot at a time from an empty array whose upper bound is -1.
        For i = 0 To cFields.GetUpperBound(0)
            Select Case cFields(i).eSection
                Case enumSection.classifiers
                    ReDim Preserve ClassColID(ClassColID.GetUpperBound(0) + 1)
                    ClassColID(ClassColID.GetUpperBound(0)) = i
            End Select
        Next i


        ' Row number is always offered; classifiers are re-enabled only for the two map/polygon
        ' identifiers.
        optUniqueRow.Enabled = True
        chkClassifiers.Enabled = False

        ' Checking an option here raises UpdateRes and so CalcLinkage. Case Else covers RowID and
        ' any other value.
        Select Case eIdent
            Case eIdentifier.VRIMapPoly
                optUniqueName.Enabled = True
                optUniqueName.Checked = True
                optUniqueID.Enabled = False
                chkClassifiers.Enabled = True

            Case eIdentifier.WoodlotMapPolySub
                optUniqueName.Checked = True
                optUniqueName.Enabled = True
                optUniqueID.Enabled = False
                chkClassifiers.Enabled = True

            Case eIdentifier.WoodlotName
                ' Ticking chkUniqueName raises its handler, which also calls updateRows.
                chkUniqueName.Enabled = True
                chkUniqueName.Checked = True
                optUniqueName.Checked = True
                optUniqueName.Enabled = True
                optUniqueID.Enabled = False

            Case eIdentifier.WoodlotUniqueID
                optUniqueID.Checked = True
                optUniqueID.Enabled = True
                optUniqueName.Enabled = False
                chkUniqueName.Enabled = False

            Case Else
                optUniqueRow.Checked = True
                optUniqueID.Enabled = False
                optUniqueName.Enabled = False
                chkUniqueName.Enabled = False

        End Select
    End Sub

    Private Sub chkOverwrite_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkOverwrite.CheckedChanged
        ' Overwrite changes how shape rows are numbered against resultants, so the linkage is
        ' recomputed.
        CalcLinkage()
    End Sub
    ''' <summary>
    ''' Builds a link object for each live resultant and each stand, then walks every shape record
    ''' in curMap.cShape. For each record it finds a stand and resultant by the chosen identifier
    ''' and creates new link entries where none match. It stores the shape row on the resultant and
    ''' points the shape back at both links. It then counts updates, new rows, ambiguous matches and
    ''' duplicates for lblRows and fills lstRows.
    ''' </summary>
    Private Sub CalcLinkage()
        Dim rpos As Integer, wlpos As Integer
        Dim linkcnt As Integer, newcnt As Integer, updatecnt, dupcnt As Integer, issuecnt As Integer
        Dim same As Boolean

        Dim m, p, s As String
        Dim us As String

        Dim tmpValue() As String
        Dim x As Integer
        Dim rowoffset As Integer
        Dim newpos As Integer
        Dim lmatch, mpsmatch, rowmatch As Integer
        Dim classmatch As Boolean

        Me.Cursor = Cursors.WaitCursor


        linkcnt = 0

        ' Sized to the existing stands and resultants. Deleted resultants leave Nothing slots,
        ' which every later loop skips.
        ReDim cLinkStand(cStand.GetUpperBound(0))
        ReDim cLinkRes(cResultant.GetUpperBound(0))

        'build related stand / resultant linkage
        'resultants
        For rpos = 0 To cResultant.GetUpperBound(0)
            If cResultant(rpos).Deleted = eDelete.none Then
                ' linkcnt counts live resultants; when it stays 0, the append/overwrite choice is
                ' hidden at the end.
                linkcnt = linkcnt + 1
                cLinkRes(rpos) = New clsLinkRes
                With cLinkRes(rpos)
                    .ResID = rpos
                    .isNew = False
                    'the stand properties
                    .SubPolygon = cResultant(rpos).SubPolygon
                    .UniqueID = cResultant(rpos).UniqueID
                    ' Parallels cClassifiers, with LookupStr giving this resultant's stored value
                    ' for each classifier.
                    ReDim .classifier(cClassifiers.GetUpperBound(0))
                    For i = 0 To cClassifiers.GetUpperBound(0)
                        .classifier(i) = cClassifiers(i).LookupStr(rpos, False)
                    Next i
                    ' An upper bound of -1 gives an empty array, so the first shape row recorded
                    ' lands at index 0.
                    ReDim .iRowID(-1)
                End With
            End If
        Next rpos

        'stands with resultants
        For x = 0 To cStand.GetUpperBound(0)
            cLinkStand(x) = New clsLinkStand
            With cLinkStand(x)
                .StandID = x
                .isNew = False
                'the stand properties
                .Mapsheet = grpMapsheet.LookupStr(cStand(x).cResultants(0).tmpGlobalResID, False)
                .Poly_ID = cStand(x).Poly_ID
                ReDim .cLinkRes(cStand(x).cResultants.GetUpperBound(0))
                For rpos = 0 To cStand(x).cResultants.GetUpperBound(0)
                    If cStand(x).cResultants(rpos).Deleted = eDelete.none Then
                        ' The stand and the global list hold the same clsLinkRes object, so later
                        ' updates show through both. Slots for deleted resultants stay Nothing.
                        .cLinkRes(rpos) = cLinkRes(cStand(x).cResultants(rpos).tmpGlobalResID)
                        .cLinkRes(rpos).cLinkStand = cLinkStand(x)
                    End If
                Next rpos
            End With
        Next x

        'we need to voerwrite the identifiers here....
        'how are we going to ID.............
        same = False
        m = ""
        p = ""
        s = ""
        us = ""
        ' Counters for the summary label; each shape record adds to exactly one of new, update or
        ' issue.
        updatecnt = 0
        newcnt = 0
        dupcnt = 0
        issuecnt = 0

        'read from SHP file
        If chkOverwrite.Checked Then
            ' With overwrite, shape row n is taken as resultant n. Otherwise new rows are numbered
            ' after the existing ones, so with 50 resultants shape row 0 becomes 50.
            rowoffset = 0
        Else
            rowoffset = cResultant.GetUpperBound(0) + 1
        End If

        ReDim tmpValue(-1)
        ' tmpValue holds one classifier value per ClassColID entry for the current shape row.
        ReDim tmpValue(ClassColID.GetUpperBound(0))

        For wlpos = 0 To curMap.cShape.GetUpperBound(0)
            ' Empty shape slots are skipped and counted nowhere.
            If curMap.cShape(wlpos) Is Nothing Then
            Else
                lmatch = 0
                ' x is read only by RowID matching.
                x = wlpos + rowoffset 'assume new
                us = GetFieldString(UniqueIDColID, wlpos)
                If eIdent = eIdentifier.WoodlotName Then
                    ' For the name identifier, NameToMapPolySub splits the name field into m, p
                    ' and s.
                    NameToMapPolySub(GetFieldString(NameColID, wlpos), m, p, s)
                Else 'WoodlotMapPolySub or VRIMapPoly
                    m = GetFieldString(MapColID, wlpos)
                    p = GetFieldString(PolyColID, wlpos)
                    s = GetFieldString(SubPolyColID, wlpos)
                End If

                'we only care if class is set....
                For i = 0 To ClassColID.GetUpperBound(0)
                    If ClassColID(i) = -1 Then
                        tmpValue(i) = ""
                    Else
                        tmpValue(i) = GetFieldString(ClassColID(i), wlpos)
                    End If
                Next i
                ' A blank mapsheet is replaced by the value of none before matching and is stored
                ' that way on the stand.
                If m = "" Then m = none


                ' -1 means no match yet. lmatch counts every candidate that matched, while only
                ' the last match is kept.
                mpsmatch = -1
                rowmatch = -1
                Select Case eIdent
                    Case eIdentifier.WoodlotUniqueID
                        For rpos = 0 To cLinkRes.GetUpperBound(0)
                            If cLinkRes(rpos) IsNot Nothing Then
                                ' The compare ignores case, and every hit is counted, so a unique
                                ' ID shared by two resultants gives lmatch 2 and is reported as an
                                ' issue.
                                If String.Compare(cLinkRes(rpos).UniqueID, us, True) = 0 Then
                                    rowmatch = rpos 'quick match!
                                    mpsmatch = cLinkRes(rpos).cLinkStand.StandID 'also add for a resultant
                                    lmatch += 1
                                End If
                            End If
                        Next rpos

                    Case eIdentifier.RowID
                        For rpos = 0 To cLinkRes.GetUpperBound(0)
                            If cLinkRes(rpos) IsNot Nothing Then
                                If cLinkRes(rpos).ResID = x Then  'basically always going to fail as we don;'t have this as an option for row id with a skeleton file
                                    rowmatch = rpos 'quick match!
                                    mpsmatch = cLinkRes(rpos).cLinkStand.StandID 'also add for a resultant
                                    lmatch += 1
                                End If
                            End If
                        Next rpos

                    Case Else   'name matches
                        ' UpdateMode 2 skips name matching, so every row falls through as new.
                        If UpdateMode <> 2 Then
                            For mpspos = 0 To cLinkStand.GetUpperBound(0)
                                ' Stands match on mapsheet and polygon, ignoring case. A resultant
                                ' within the stand then needs either the same classifiers or the
                                ' same sub polygon.
                                If same OrElse (String.Compare(cLinkStand(mpspos).Mapsheet, m, True) = 0) Then
                                    If String.Compare(cLinkStand(mpspos).Poly_ID, p, True) = 0 Then
                                        mpsmatch = mpspos 'match to stand
                                        For rpos = 0 To cLinkStand(mpspos).cLinkRes.GetUpperBound(0)
                                            If cLinkStand(mpspos).cLinkRes(rpos) IsNot Nothing Then
                                                'we match on unique id for adv combo or both are blank for standard mapping    
                                                If bLinkByClassifer Then
                                                    classmatch = True
                                                    ' File value i-1 is compared with stored classifier
                                                    ' i, and the loop stops at the first difference.
                                                    ' With two ClassColID entries, tmpValue(0) is
                                                    ' compared with classifier(1) and tmpValue(1) with
                                                    ' classifier(2). Classifiers beyond tmpValue's
                                                    ' length are not compared.
                                                    For i = 1 To cClassifiers.GetUpperBound(0)
                                                        If tmpValue.GetUpperBound(0) >= (i - 1) Then
                                                            If String.Compare(tmpValue(i - 1), cLinkStand(mpspos).cLinkRes(rpos).classifier(i), True) <> 0 Then
                                                                classmatch = False
                                                                Exit For
                                                            End If
                                                        End If
                                                    Next i

                                                    If classmatch Then
                                                        rowmatch = cLinkStand(mpspos).cLinkRes(rpos).ResID 'match
                                                        lmatch += 1
                                                    End If
                                                ElseIf (same OrElse (String.Compare(cLinkStand(mpspos).cLinkRes(rpos).SubPolygon, s, True) = 0)) Then
                                                    rowmatch = cLinkStand(mpspos).cLinkRes(rpos).ResID 'match
                                                    lmatch += 1
                                                End If
                                            End If
                                        Next rpos
                                    End If
                                End If
                            Next mpspos
                        End If
                End Select

                'rowmatch holds the global resultant ID

                'we can match to a stand or resultant, or a stand with a new resultant.
                If mpsmatch = -1 Then 'new stand
                    ' No stand matched: a new stand link marked isNew is appended at the end of
                    ' cLinkStand.
                    mpsmatch = cLinkStand.GetUpperBound(0) + 1
                    ReDim Preserve cLinkStand(mpsmatch)
                    cLinkStand(mpsmatch) = New clsLinkStand
                    With cLinkStand(mpsmatch)
                        .isNew = True
                        .StandID = mpsmatch
                    End With
                End If

                If rowmatch = -1 Then 'new resultant
                    ' A new resultant is appended after all existing and earlier-added ones. Its
                    ' classifiers come from the file, shifted up one place to line up with the
                    ' index used in the comparison above.
                    rowmatch = cLinkRes.GetUpperBound(0) + 1
                    ReDim Preserve cLinkRes(rowmatch)
                    cLinkRes(rowmatch) = New clsLinkRes
                    With cLinkRes(rowmatch)
                        .cLinkStand = cLinkStand(mpsmatch)
                        .isNew = True
                        .ResID = rowmatch
                        ReDim .iRowID(-1)
                        ReDim .classifier(ClassColID.GetUpperBound(0) + 1)
                        .classifier(0) = ""
                        For St = 0 To ClassColID.GetUpperBound(0)
                            .classifier(St + 1) = tmpValue(St)
                        Next St
                    End With
                    ' Attaching it to the stand lets later shape rows in the same stand match it
                    ' by sub polygon or classifiers.
                    newpos = cLinkStand(mpsmatch).cLinkRes.GetUpperBound(0) + 1
                    ReDim Preserve cLinkStand(mpsmatch).cLinkRes(newpos)
                    cLinkStand(mpsmatch).cLinkRes(newpos) = cLinkRes(rowmatch)
                End If

                ' The stand takes the file's mapsheet and polygon, so the identifiers are
                ' refreshed even for matched stands.
                With cLinkStand(mpsmatch)
                    .Mapsheet = m
                    .Poly_ID = p
                End With

                'record and update. we can update identifiers
                With cLinkRes(rowmatch)
                    .SubPolygon = s
                    .UniqueID = us
                    ' dupcnt rises when the resultant already holds two or more shape rows. If
                    ' rows 4, 9 and 12 all map to one resultant, it rises once, at row 12.
                    If .iRowID.GetUpperBound(0) > 0 Then dupcnt += 1
                    ReDim Preserve .iRowID(.iRowID.GetUpperBound(0) + 1)
                    .iRowID(.iRowID.GetUpperBound(0)) = wlpos
                End With

                'record ids for shape file 
                curMap.cShape(wlpos).cLinkRes = cLinkRes(rowmatch)
                curMap.cShape(wlpos).cLinkStand = cLinkStand(mpsmatch)

                ' No candidate counts as new, exactly one as an update, and more than one as an
                ' issue.
                Select Case lmatch
                    Case 0
                        newcnt += 1
                    Case 1
                        updatecnt += 1
                    Case Else
                        issuecnt += 1
                End Select

            End If
        Next wlpos


        ' Example: "Updating: 1,204   New: 3   Issues: 0   Duplicates: 0".
        lblRows.Text = "Updating: " & updatecnt.ToString("#,0") & "   New: " & newcnt.ToString("#,0") & "   Issues: " & issuecnt.ToString("#,0") & "   Duplicates: " & dupcnt.ToString("#,0")
        ' Issues take precedence over duplicates for the message; both turn the label red.
        If issuecnt > 0 Then
            lblRows.BackColor = LightRed
            lblRows.Text &= vbCrLf & "Your existing data is not unique."
        ElseIf dupcnt > 0 Then
            lblRows.BackColor = LightRed
            lblRows.Text &= vbCrLf & "Try importing using 'Row Number'"
        Else
            lblRows.BackColor = LightGreen
        End If


        'refresh our screen
        lstRows.Items.Clear()
        ' Shows every link resultant, existing or new, drawn by lstRows_DrawItem.
        For Each linkRes In cLinkRes
            If linkRes IsNot Nothing Then
                lstRows.Items.Add(linkRes)
            End If
        Next linkRes

        Me.Cursor = Cursors.Default

        'copy over to summary window
        lblRowsB.Text = lblRows.Text
        lblRowsB.BackColor = lblRows.BackColor

        ' When resultants exist, the user must pick append or overwrite. OK stays disabled until
        ' one is picked, and the option handlers enable it again.
        If linkcnt > 0 Then
            lblOverwrite.Visible = True
            optAppend.Visible = True
            optOverwrite.Visible = True
            Label7.Visible = True
            If (optAppend.Checked = False And optOverwrite.Checked = False) Then
                lblOverwrite.BackColor = LightRed
                cmdOK.Enabled = False
            Else
                lblOverwrite.BackColor = LightGreen
            End If
        Else
            Label7.Visible = False
            lblOverwrite.Visible = False
            optAppend.Visible = False
            optOverwrite.Visible = False
        End If
    End Sub



    Private Sub lblVRI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblVRI.Click
        ' Label clicks jump the column view to VRI (2), woodlot (3) or classifiers (4).
        cmbColumns.SelectedIndex = 2
    End Sub

    Private Sub lblWoodlot_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblWoodlot.Click
        cmbColumns.SelectedIndex = 3
    End Sub
    Private Sub lblClassifiers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblClassifiers.Click
        cmbColumns.SelectedIndex = 4
    End Sub
   
    ''' <summary>
    ''' Draws each link resultant in three columns. The left column shows its stored identity or
    ''' "(new)". The column at 150 pixels shows the identifier taken from the file. The column at
    ''' 300 shows the 1-based shape rows mapped to it. Unselected, existing rows with several shape
    ''' rows draw red, existing rows with one row and new rows with several pieces draw green, and
    ''' the rest draw black.
    ''' </summary>
    Private Sub lstRows_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles lstRows.DrawItem
        Dim bg As Integer
        Dim tmp As String
        Dim linkRes As clsLinkRes


        bg = 0
        If e.Index <> -1 Then
            linkRes = CType(lstRows.Items(e.Index), clsLinkRes)

            If ((e.State And DrawItemState.Selected) = DrawItemState.Selected) Then
                bg = 1
            End If
            e.DrawBackground()
            ' Alternate unselected rows get a ButtonFace background for striping.
            If (bg = 0 And e.Index Mod 2 = 1) Then
                e.Graphics.FillRectangle(SystemBrushes.ButtonFace, e.Bounds)
            End If
            Dim r As RectangleF = e.Bounds 'local for display
            r.Width = 150


            tmp = ""
            With linkRes
                If .isNew Then
                    If .iRowID.GetUpperBound(0) > 0 Then
                        ' A new resultant fed by rows 3 and 7 shows "(new, 2 pieces)".
                        tmp = "(new, " & (.iRowID.GetUpperBound(0) + 1).ToString("0") & " pieces)"
                        If bg = 0 Then bg = 2
                    Else
                        tmp = "(new)"
                    End If
                Else
                    If .iRowID.GetUpperBound(0) > 0 Then 'duplicate
                        If bg = 0 Then bg = 3 'red
                    ElseIf (.iRowID.GetUpperBound(0) = 0) Then
                        If bg = 0 Then bg = 2 'green
                    End If
                    If eIdent = eIdentifier.RowID Then
                        tmp = (.ResID + 1).ToString() & ") "
                    End If
                    ' Existing entries are described from stored data through ResID and StandID,
                    ' with a 1-based row prefix in RowID mode.
                    tmp &= GetColumn(.ResID, eColumn.Mapsheet, False, False) & " " & cStand(.cLinkStand.StandID).Poly_ID & " " & cResultant(.ResID).SubPolygon
                End If
            End With
            e.Graphics.DrawString(tmp, e.Font, curBrush(bg), r)

            Dim tmp2 As String
            tmp2 = ""
            ' The middle column is drawn only once at least one shape row is attached.
            If linkRes.iRowID.GetUpperBound(0) > -1 Then
                Select Case eIdent
                    Case eIdentifier.WoodlotMapPolySub, eIdentifier.VRIMapPoly, eIdentifier.WoodlotName
                        tmp2 = linkRes.cLinkStand.Mapsheet & " " & linkRes.cLinkStand.Poly_ID
                    Case eIdentifier.WoodlotUniqueID
                        tmp2 = linkRes.UniqueID
                    Case eIdentifier.RowID
                        tmp2 = (linkRes.ResID + 1).ToString() & ") " & linkRes.cLinkStand.Mapsheet & " " & linkRes.cLinkStand.Poly_ID 'test only
                End Select
            End If
            If tmp2 <> "" Then
                Dim r2 As RectangleF = e.Bounds 'local for display
                r2.X = r.Width
                r2.Width = r2.Width - r.Width
                e.Graphics.DrawString(tmp2, e.Font, curBrush(bg), r2)
            End If
            tmp2 = ""
            For x = 0 To linkRes.iRowID.GetUpperBound(0)
                ' Rows are listed 1-based, so iRowID {0, 4} shows "1 5".
                tmp2 &= (linkRes.iRowID(x) + 1).ToString("0") & " "
            Next x
            tmp2 = tmp2.Trim
            If tmp2 <> "" Then
                Dim r3 As RectangleF = e.Bounds 'local for display
                r3.X = r.Width * 2
                r3.Width = r3.Width - (r.Width * 2)
                e.Graphics.DrawString(tmp2, e.Font, curBrush(bg), r3)
            End If
        e.DrawFocusRectangle()
        End If
    End Sub

    ''' <summary>
    ''' Draws code in the first 150 pixels and desc after it. Unselected rows are green when desc is
    ''' set and red when it is empty, matching the meaning ShowColumns gives to an empty
    ''' description.
    ''' </summary>
    Private Sub lstColumns_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles lstColumns.DrawItem
        Dim bg As Integer
        Dim colItem As clsItem

        bg = 0
        If e.Index <> -1 Then
            colItem = CType(lstColumns.Items(e.Index), clsItem)

            If ((e.State And DrawItemState.Selected) = DrawItemState.Selected) Then
                bg = 1
            End If
            e.DrawBackground()
            If (bg = 0 And e.Index Mod 2 = 1) Then
                e.Graphics.FillRectangle(SystemBrushes.ButtonFace, e.Bounds)
            End If
            Dim r As RectangleF = e.Bounds 'local for display
            r.Width = 150

            If bg = 0 Then
                If colItem.desc = "" Then
                    bg = 3 'red
                Else
                    bg = 2 'green
                End If
            End If
            e.Graphics.DrawString(colItem.code, e.Font, curBrush(bg), r)

            If colItem.desc <> "" Then
                Dim r2 As RectangleF = e.Bounds 'local for display
                r2.X = r.Width
                r2.Width = r2.Width - r.Width
                e.Graphics.DrawString(colItem.desc, e.Font, curBrush(bg), r2)
            End If
            e.DrawFocusRectangle()
        End If

    End Sub

    Private Sub chkUniqueName_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUniqueName.CheckedChanged
        ' The unique-name box switches between WoodlotName and WoodlotMapPolySub, so the
        ' identifier is recomputed.
        updateRows()
    End Sub

    ''' <summary>
    ''' Toggles a header between unimported and classifier. It finds the field by name, ignoring
    ''' case, strips a class prefix to get the classifier name and looks that name up in
    ''' cClassifiers. It then rebuilds ClassColID, recomputes the linkage and refreshes the labels.
    ''' </summary>
    Private Sub lstColumns_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstColumns.MouseDoubleClick
        Dim curitem As clsItem
        Dim cpos, spos, rpos As Integer

        If lstColumns.SelectedItem Is Nothing Then Exit Sub

        curitem = CType(lstColumns.SelectedItem, clsItem)

        'find the classifer
        cpos = -1
        For rpos = 0 To cFields.GetUpperBound(0)
            If String.Compare(cFields(rpos).Name, curitem.code, True) = 0 Then
                cpos = rpos
                Exit For
            End If
        Next rpos

        If cpos = -1 Then Exit Sub
        ' Only unimported and classifier headers respond; VRI and woodlot headers are left as they
        ' are.
        If ((cFields(cpos).eSection = enumSection.none) Or (cFields(cpos).eSection = enumSection.classifiers)) Then
            Dim tmpclass As clsItem
            Dim nm As String
            Dim tmpPos As Integer

            tmpclass = CType(lstColumns.SelectedItem, clsItem)
            spos = -1

            'strip out the class_
            If tmpclass.code.StartsWith(ClassPrefix1, StringComparison.InvariantCultureIgnoreCase) Then
                nm = tmpclass.code.Substring(ClassPrefix1.Length)
            ElseIf tmpclass.code.StartsWith(ClassPrefix2, StringComparison.InvariantCultureIgnoreCase) Then
                nm = tmpclass.code.Substring(ClassPrefix2.Length)
            Else
                nm = tmpclass.code
            End If

            For rpos = 0 To cClassifiers.GetUpperBound(0)
                If String.Compare(nm, cClassifiers(rpos).Name, True) = 0 Then
                    spos = rpos
                    Exit For
                End If
            Next rpos


            If cFields(cpos).eSection = enumSection.none And spos = -1 Then
                'add
                tmpPos = cClassifiers.GetUpperBound(0) + 1
                ReDim Preserve cClassifiers(tmpPos)
                cClassifiers(tmpPos) = New clsClassifier(nm, eColumn.SECTIONclassifiers, tmpPos, 0, 0, 0, 0, Nothing, 0)
                cClassifiers(tmpPos).bPending = True
                cFields(cpos).eSection = enumSection.classifiers
                cFields(cpos).eColType = CType(eColumn.SECTIONclassifiers + tmpPos, eColumn)
                chkClassifiers.Enabled = True
                chkClassifiers.Checked = True
            ElseIf cFields(cpos).eSection = enumSection.classifiers And spos <> -1 Then
                'remove - only if still pending.....
                cFields(cpos).eSection = enumSection.none
                cFields(cpos).eColType = eColumn.none
                If cClassifiers(spos).bPending Then
                    cClassifiers(spos).RemoveControl()
                    cClassifiers(spos) = Nothing
                    ' Later entries shift down one place, and the array then shrinks by one.
                    For rpos = (spos + 1) To cClassifiers.GetUpperBound(0)
                        cClassifiers(rpos - 1) = cClassifiers(rpos)
                    Next rpos
                    ReDim Preserve cClassifiers(cClassifiers.GetUpperBound(0) - 1)
                Else
                    MessageBox.Show("Classifier is already imported so it can't be removed!")
                End If
            End If


            'renumber
            For rpos = 1 To cClassifiers.GetUpperBound(0)
                ' Renumbering starts at index 1, so index 0 keeps its eColType. Entry k gets
                ' SECTIONclassifiers + k - 1 and loses its cTheme.
                cClassifiers(rpos).eColType = CType(eColumn.SECTIONclassifiers + rpos - 1, eColumn)
                cClassifiers(rpos).cTheme = Nothing
            Next rpos

            'update columns
            ShowColumns()

            'update classifiers
            ClassColID = New Integer() {}
            ' Rebuilt the same way as in ShowIdentifiers, because CalcLinkage reads classifier
            ' values through ClassColID.
            For i = 0 To cFields.GetUpperBound(0)
                Select Case cFields(i).eSection
                    Case enumSection.classifiers
                        ReDim Preserve ClassColID(ClassColID.GetUpperBound(0) + 1)
                        ClassColID(ClassColID.GetUpperBound(0)) = i
                End Select
            Next i
            CalcLinkage()

            'update lists
            UpdateScreen()
        End If

    End Sub

    Private Sub chkLinkClass_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLinkClass.CheckedChanged
        ' The label is updated first, then updateRows picks up the new bLinkByClassifer and
        ' recomputes.
        updateLinkage()
        updateRows()

    End Sub

    Private Sub frmImport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Sets optUniqueName's text to match the initial state of chkLinkClass.
        updateLinkage()

    End Sub

    Private Sub optAppend_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optAppend.CheckedChanged

        ' Either choice enables OK. Append clears overwrite so new rows are numbered after the
        ' existing resultants; a change to chkOverwrite recomputes the linkage through its
        ' handler.
        cmdOK.Enabled = True
        chkOverwrite.Checked = False
        updateLinkage()

    End Sub

    Private Sub optOverwrite_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optOverwrite.CheckedChanged

        ' Overwrite ticks chkOverwrite so shape rows are numbered from the first resultant.
        cmdOK.Enabled = True
        chkOverwrite.Checked = True
        updateLinkage()

    End Sub
End Class
