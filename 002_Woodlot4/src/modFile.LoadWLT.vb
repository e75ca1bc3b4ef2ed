' Reads a tab-separated WLT project file into the module's global stands, resultants, forests,
' filters, priorities, constraints and report arrays, then runs the follow-up calculations the
' loaded data needs. Lines are handled in order. A bracketed heading picks which handler reads the
' plain data lines after it, and a line starting with an asterisk is a one-line record that adds
' to or extends the most recently loaded stand, resultant or row filter. Parsing can restart from
' the first line in Canadian date mode if the user agrees. After parsing, net areas, reference
' ages, classifiers, yields, order and map extents are recomputed before the change counter is
' cleared. Option Compare Text makes the Select Case matches on headings and record tags
' case-insensitive.
Option Compare Text

Partial Module modFile
    ''' <summary>
    ''' Loads a WLT file
    ''' </summary>
    ''' <param name="path">path to file</param>
    ''' <param name="filename">Filename of the file to load</param>
    Friend Sub LoadWLT(ByVal path As String, ByVal filename As String)
        ' Set only when the user answers No to the date prompt, so that prompt is not shown again
        ' for the rest of the load.
        Dim TriedCanadian As Boolean = False
        ' The file is read once, before the Retry label, so a retry parses the same lines without
        ' rereading the disk. The path is joined directly to the file name, so it must already end
        ' with a separator.
        Dim lines() As String = System.IO.File.ReadAllLines(path & filename)
Retry:
        ' Reset on every pass. Any non-zero count after a line triggers the Canadian date prompt
        ' further down.
        numCanadianDates = 0
        RedimReports()

        ' Set after the Retry label because a retry first calls NewProject, and these values must
        ' be restored afterwards.
        cProject.SavedFilename = filename
        cProject.Path = path
        Dim tmpForest As clsForest = Nothing ' used for forests in retired stands 
        Dim curShape As clsStandShape = Nothing ' used for VRI area standshape assignment
        Dim wSect As eWLTsect = eWLTsect.none ' default to no section
        Dim isActive As Boolean = True ' is the object an active stand (true) or a netted area (false)
        ' Starts at -1 because the loop increments before reading, so the first line handled is
        ' index 0.
        Dim lineIdx As Integer = -1
        frmWoodlot.proPercent1.Visible = True
        ' Maximum is the last line index, so the bar fills as lineIdx reaches it.
        frmWoodlot.proPercent1.Maximum = lines.GetUpperBound(0)
        frmWoodlot.proPercent1.Minimum = 0
        frmWoodlot.proPercent1.Value = 0
        ' Cleared so the ZoomAll check at the end can tell whether any loaded line set a display
        ' scale.
        Display.Scl = 0
        Dim loadMsg As clsMsg = AddMsg("Loading " & filename, eMsgTyp.PendingTask, True)
        ' Runs while at least one unread line remains. The *Shape handler also advances lineIdx to
        ' consume its segment lines.
        Do While lineIdx < lines.GetUpperBound(0)
            lineIdx += 1
            frmWoodlot.proPercent1.Value = lineIdx
            Dim line As String = lines(lineIdx).Trim
            ' Blank lines and lines starting with an apostrophe are skipped as comments.
            If line <> "" AndAlso Not line.StartsWith("'") Then
                If line.StartsWith("[") Then ' this is a section heading
                    Select Case line
                        Case "[PROJECT]"
                            wSect = eWLTsect.Project
                        Case "[Selected]"
                            ' Sized to the resultants already loaded, which starts every flag as
                            ' False. The resultants therefore need to appear earlier in the file
                            ' than this section.
                            ReDim IsSelected(0 To cResultant.GetUpperBound(0))
                            wSect = eWLTsect.Selected
                        Case "[OrderIdx]"
                            ' These three sections are emptied on their heading, so their lines
                            ' rebuild the lists from scratch rather than adding to leftovers.
                            ReDim OrderID(-1)
                            wSect = eWLTsect.OrderIdx
                        Case "[Priorities]"
                            ReDim cPriority(-1)
                            wSect = eWLTsect.Priorities
                        Case "[Constraints]"
                            ReDim cConstraints(-1)
                            wSect = eWLTsect.Constraints
                        Case "[ReportPoly]"
                            wSect = eWLTsect.ReportPoly
                        Case "[ReportYear]"
                            wSect = eWLTsect.ReportYear
                        Case "[ReportInfo]"
                            wSect = eWLTsect.ReportInfo
                        Case "[ReportArea]"
                            wSect = eWLTsect.ReportArea
                        Case "[ReportInput]"
                            wSect = eWLTsect.ReportInput
                        Case "[ReportPriority]"
                            wSect = eWLTsect.ReportPriority
                        Case "[ReportOrder]"
                            wSect = eWLTsect.ReportOrder
                        Case "[ReportConstraints]"
                            wSect = eWLTsect.ReportConstraints
                        Case "[ReportVolume]"
                            wSect = eWLTsect.ReportVolume
                        Case "[ReportIssues]"
                            wSect = eWLTsect.ReportIssues
                        Case "[ReportSkipped]"
                            wSect = eWLTsect.ReportSkipped
                        Case "[AgeDist]"
                            wSect = eWLTsect.AgeDist
                        Case "[Volume]" ' this is for Woodlot Assessment ... not Woodlot4
                        Case "[Settings]"
                            wSect = eWLTsect.Settings
                        Case "[HarvVolume]"
                            wSect = eWLTsect.HarvVolume
                        Case "[StandVolume]"
                            wSect = eWLTsect.StandVolume
                        Case Else
                            ' An unknown heading logs a warning and sends its data lines to the
                            ' none case, where they are ignored until the next heading.
                            AddMsg("Section not found: " & line, eMsgTyp.warn, True)
                            wSect = eWLTsect.none
                    End Select
                ElseIf line.StartsWith("*") Then ' this is a sub-section
                    ' Resetting the section means any plain data lines after an asterisk record
                    ' are ignored until the next heading.
                    wSect = eWLTsect.none ' these settings can't continue into multiple lines
                    ' The trimmed line is split on tabs, and items(0) is the record tag that the
                    ' Select below matches.
                    Dim items() As String = line.Split(CChar(vbTab))
                    Select Case items(0)
                        Case "*Group", "*Classifier" ' don't fully understand both, but this loads both
                            LoadClassifier(items)
                        Case "*Stand"
                            ' A new stand always gets a fresh existing-forest object, and isActive
                            ' switches so the next *Shape attaches to this stand.
                            LoadStand(items)
                            tmpForest = AddGlobalForest("", cStand(cStand.GetUpperBound(0)), 0)
                            cStand(cStand.GetUpperBound(0)).cExForest = tmpForest
                            isActive = True
                        Case "*ReForest" ' load refroest information
                            ' An empty year returned means no forest is named here, and tmpForest
                            ' is cleared. An unnamed *Forest that follows will then build one for
                            ' the latest reforest entry.
                            Dim ReForestYear As String = LoadReForest(items)
                            If ReForestYear = "" Then
                                tmpForest = Nothing
                            Else
                                ' A named year creates a forest and links it to the last reforest
                                ' entry of the last stand.
                                tmpForest = AddGlobalForest(ReForestYear, Nothing, 0)
                                cStand(cStand.GetUpperBound(0)).cReForest(cStand(cStand.GetUpperBound(0)).cReForest.GetUpperBound(0)).cForest = tmpForest
                            End If
                        Case "*Resultant"
                            ' Clearing isActive sends the following *Shape to this resultant
                            ' rather than to the last stand.
                            LoadResultant(items)
                            isActive = False
                        Case "*Forest"
                            ' A non-blank name in the second field always replaces tmpForest. A
                            ' blank name keeps whatever forest the last *Stand, *ReForest or
                            ' *Forest left there.
                            If items(1).Trim <> "" Then tmpForest = AddGlobalForest(items(1), Nothing, 0)
                            If tmpForest Is Nothing Then
                                ' Reached only when no forest is current. The new forest is tied
                                ' to the last stand with the index one past its last reforest
                                ' entry, so a stand must already be loaded.
                                tmpForest = AddGlobalForest("", cStand(cStand.GetUpperBound(0)), cStand(cStand.GetUpperBound(0)).cReForest.GetUpperBound(0) + 1)
                                cStand(cStand.GetUpperBound(0)).cReForest(cStand(cStand.GetUpperBound(0)).cReForest.GetUpperBound(0)).cForest = tmpForest
                            End If
                            ' The field values are then loaded into whichever forest tmpForest now
                            ' holds.
                            LoadForest(items, tmpForest)
                        Case "*VRI"
                            ' A new VRI object replaces any earlier one on the last stand. It is
                            ' given the current shape, which is the most recent *Shape record
                            ' seen, or Nothing if none has been read yet.
                            cStand(cStand.GetUpperBound(0)).cVRI = New clsVRI
                            LoadVRI(items, cStand(cStand.GetUpperBound(0)).cVRI, curShape)
                        Case "*Comment"
                            ' The comment goes to the last resultant, and the whole untrimmed-tag
                            ' line is passed rather than the split fields.
                            LoadComment(line, cResultant(cResultant.GetUpperBound(0)))
                        Case "*Shape"
                            ' The shape is attached before it is filled, to the stand or resultant
                            ' chosen by the most recent *Stand or *Resultant record.
                            curShape = New clsStandShape
                            If isActive Then
                                cStand(cStand.GetUpperBound(0)).cShape = curShape
                            Else
                                cResultant(cResultant.GetUpperBound(0)).cShape = curShape
                            End If
                            LoadShape(items, curShape)
                            ' clear poly and add the new one
                            curShape.MinMax.Clear()
                            ' Following *Segment= lines are consumed here so the main loop never
                            ' treats them as unknown records. The test runs on the raw next line,
                            ' so leading spaces or a differently cased tag end the run.
                            Do While lineIdx < lines.GetUpperBound(0) AndAlso lines(lineIdx + 1).StartsWith("*Segment=")
                                lineIdx += 1
                                LoadSeg(lines(lineIdx).Substring(10), curShape) ' trim off the *Segment=... part
                            Loop
                            ' A centroid is calculated only when the loaded X value is zero.
                            If curShape.tmpCentroidX = 0 Then CalculateCentroid(curShape)
                        Case "*YieldGroup"
                            ' The yield group loader receives the whole line array and the current
                            ' index along with the split fields.
                            LoadYieldGroup(lines, lineIdx, items)
                        Case "*ColFilter"
                            ' Each *ColFilter adds one filter, built from the untrimmed line
                            ' wrapped in a one-element array.
                            ReDim Preserve cColFilter(0 To cColFilter.GetUpperBound(0) + 1)
                            Dim tmpColLine(0) As String
                            ReDim tmpColLine(0)
                            tmpColLine(0) = lines(lineIdx)
                            cColFilter(cColFilter.GetUpperBound(0)) = New clsColFilter(tmpColLine)
                        Case "*RowFilter"
                            ' add a new row filter and the first row
                            ReDim Preserve cRowFilter(0 To cRowFilter.GetUpperBound(0) + 1)
                            Dim tmpRowLine(0) As String
                            ReDim tmpRowLine(0)
                            tmpRowLine(0) = lines(lineIdx)
                            ' A new row filter becomes the last entry, and later *Row records
                            ' attach to it. *Row therefore needs a *RowFilter before it.
                            cRowFilter(cRowFilter.GetUpperBound(0)) = New clsRowFilter(tmpRowLine)
                        Case "*Row"
                            ' add the rest of the rows
                            With cRowFilter(cRowFilter.GetUpperBound(0))
                                Dim tmpRowLine(0) As String
                                ReDim tmpRowLine(0)
                                tmpRowLine(0) = lines(lineIdx)
                                ' Each *Row adds one row, built from the split fields, to the most
                                ' recent row filter.
                                ReDim Preserve .cRows(0 To .cRows.GetUpperBound(0) + 1)
                                .cRows(.cRows.GetUpperBound(0)) = New clsRow(items)
                            End With
                        Case Else
                            ' An unknown record tag is logged as a warning and the line is
                            ' otherwise ignored.
                            AddMsg("Item not found: " & items(0), eMsgTyp.warn, True)
                    End Select
                Else
                    ' Plain data lines are routed by the current section. Most handlers split the
                    ' untrimmed original line so that empty leading or trailing tab fields keep
                    ' their column positions.
                    Select Case wSect
                        Case eWLTsect.none
                            ' don't do anything
                        Case eWLTsect.Settings ' this is a setting of the program (not a lot of info saved here in VB6 woodlot4) ... load it, then move on
                            LoadSettings(line)
                        Case eWLTsect.Project
                            LoadProject(line)
                        Case eWLTsect.Selected
                            ' Values go through Double first, so "3.0" is accepted.
                            If gIsNumeric(line) Then
                                ' Going through Double rounds to the nearest even integer, so
                                ' "2.5" selects 2 and "3.5" selects 4.
                                Dim tSel As Integer = Convert.ToInt32(Convert.ToDouble(line))
                                ' An index beyond the resultant count grows the array. With
                                ' resultants 0..4 and a line "7", the array becomes 0..7 and only
                                ' index 7 is set. Negative values are ignored.
                                If tSel > IsSelected.GetUpperBound(0) Then ReDim Preserve IsSelected(0 To tSel)
                                If tSel >= 0 And tSel <= IsSelected.GetUpperBound(0) Then IsSelected(tSel) = True
                            End If
                        Case eWLTsect.OrderIdx
                            If gIsNumeric(line) Then
                                Dim tSel As Integer = Convert.ToInt32(Convert.ToDouble(line))
                                ' Each value is appended, so the file's line order becomes the
                                ' order list.
                                ReDim Preserve OrderID(0 To OrderID.GetUpperBound(0) + 1)
                                OrderID(OrderID.GetUpperBound(0)) = tSel
                            End If
                        Case eWLTsect.Priorities
                            Dim sar() As String = lines(lineIdx).Split(CChar(vbTab))
                            ' A line needs at least six fields. A priority type above 8 is
                            ' skipped. A non-numeric type throws out of this sub, because nothing
                            ' here catches it.
                            If sar.GetUpperBound(0) < 5 Then Exit Select
                            If Convert.ToInt32(sar(2)) > 8 Then Exit Select
                            ReDim Preserve cPriority(0 To cPriority.GetUpperBound(0) + 1)
                            ' The object is built with its type from the third field, then the
                            ' With block fills in name, in-use flag, base value, factor and value
                            ' text.
                            cPriority(cPriority.GetUpperBound(0)) = New clsPriority(CType(CInt(sar(2)), ePriority), False, 0, 1)
                            With cPriority(cPriority.GetUpperBound(0))
                                .Name = sar(0)
                                .InUse = Convert.ToBoolean(sar(1))
                                .dBaseValue = Convert.ToDouble(Convert.ToDecimal(sar(3)))
                                .dFactor = Convert.ToDouble(Convert.ToDecimal(sar(4)))
                                .Value = sar(5)
                            End With
                        Case eWLTsect.Constraints
                            Dim sar() As String = lines(lineIdx).Split(CChar(vbTab))
                            ' A line needs at least eight fields. A classifier ID of -1 means no
                            ' classifier, and the item is left unset.
                            If sar.GetUpperBound(0) < 7 Then Exit Select
                            ReDim Preserve cConstraints(0 To cConstraints.GetUpperBound(0) + 1)
                            cConstraints(cConstraints.GetUpperBound(0)) = New clsConstraint
                            With cConstraints(cConstraints.GetUpperBound(0))
                                .Name = sar(0)
                                .ClassifierID = Convert.ToInt32(sar(1))
                                If .ClassifierID > -1 Then
                                    ' The classifier's first item is the fallback when no item
                                    ' name matches.
                                    .Item = cClassifiers(.ClassifierID).cItems(0)
                                    ' A trailing " (...)" suffix is cut before matching, so "Fir
                                    ' (12)" is compared as "Fir".
                                    If sar(2).Contains(" (") Then
                                        sar(2) = sar(2).Substring(0, sar(2).IndexOf(" ("))
                                    End If
                                    ' Names are compared case-insensitively, and the first match
                                    ' wins.
                                    For i As Integer = 0 To cClassifiers(.ClassifierID).cItems.GetUpperBound(0)
                                        If String.Compare(sar(2), cClassifiers(.ClassifierID).cItems(i).Name, True) = 0 Then
                                            .Item = cClassifiers(.ClassifierID).cItems(i)
                                            Exit For
                                        End If
                                    Next
                                End If
                                .InUse = Convert.ToBoolean(sar(4))
                                .eType = CType(CInt(sar(5)), eConstraint)
                                .percent = Convert.ToDecimal(sar(6))
                                .value = Convert.ToDecimal(sar(7))
                            End With
                        Case eWLTsect.ReportPoly
                            Dim sar() As String = lines(lineIdx).Split(CChar(vbTab))
                            ' Twelve numeric columns come first. Columns 12 to 15 then hold the
                            ' four volume-by-method values read below.
                            If sar.GetUpperBound(0) < 12 Then Exit Select
                            ReDim Preserve cReportPoly(0 To cReportPoly.GetUpperBound(0) + 1)
                            cReportPoly(cReportPoly.GetUpperBound(0)) = New clsReportPoly
                            With cReportPoly(cReportPoly.GetUpperBound(0))
                                .ResID = Convert.ToInt32(sar(0))
                                .YearFrom = Convert.ToInt32(sar(1))
                                .YearTo = Convert.ToInt32(sar(2))
                                .HarvTotVol = Convert.ToDouble(sar(3))
                                .HarvDecVol = Convert.ToDouble(sar(4))
                                .HarvArea = Convert.ToDouble(sar(5))
                                .Rotation = Convert.ToInt32(sar(6))
                                .Method = CType(CInt(sar(7)), eMethod)
                                .Priority = Convert.ToDouble(sar(8))
                                .Age = Convert.ToInt32(sar(9))
                                .DBH10 = Convert.ToInt32(sar(10))
                                .Vol100 = Convert.ToInt32(sar(11))

                                ReDim .VolMethod(0 To 3)
                                For r As Integer = 0 To .VolMethod.GetUpperBound(0)
                                    .VolMethod(r) = Convert.ToDouble(sar(12 + r))
                                Next
                            End With

                        Case eWLTsect.ReportYear
                            Dim sar() As String = lines(lineIdx).Split(CChar(vbTab))
                            If sar.GetUpperBound(0) < 5 Then Exit Select
                            ReDim Preserve cReportYear(0 To cReportYear.GetUpperBound(0) + 1)
                            cReportYear(cReportYear.GetUpperBound(0)) = New clsReportYear
                            With cReportYear(cReportYear.GetUpperBound(0))
                                ' The first field lists resultant IDs joined by "|", so "3|7|12"
                                ' becomes {3, 7, 12}. An empty field leaves ResID as the new
                                ' object has it.
                                If sar(0) <> "" Then
                                    Dim sar2() As String = sar(0).Split(CChar("|"))
                                    ReDim .ResID(0 To sar2.GetUpperBound(0))
                                    For x As Integer = 0 To sar2.GetUpperBound(0)
                                        .ResID(x) = Convert.ToInt32(sar2(x))
                                    Next
                                End If
                                .HarvTotVol = Convert.ToDouble(sar(1))
                                .HarvDecVol = Convert.ToDouble(sar(2))
                                .HarvArea = Convert.ToDouble(sar(3))
                                .Issue = CType(CInt(sar(4)), eIssue)

                                ' Four volume-by-method values follow in columns 5 to 8.
                                ReDim .VolMethod(0 To 3)
                                For r As Integer = 0 To .VolMethod.GetUpperBound(0)
                                    .VolMethod(r) = Convert.ToDouble(sar(5 + r))
                                Next
                            End With

                        Case eWLTsect.ReportInfo
                            Dim sar() As String = lines(lineIdx).Split(CChar(vbTab))
                            ' Priority, order, constraint and issue report lines all reuse this
                            ' two-field info object.
                            If sar.GetUpperBound(0) < 1 Then Exit Select
                            ReDim Preserve cReportInfo(0 To cReportInfo.GetUpperBound(0) + 1)
                            cReportInfo(cReportInfo.GetUpperBound(0)) = New clsReportInfo(sar(0), sar(1))

                        Case eWLTsect.ReportArea
                            Dim sar() As String = lines(lineIdx).Split(CChar(vbTab))
                            If sar.GetUpperBound(0) < 2 Then Exit Select
                            ReDim Preserve cReportArea(0 To cReportArea.GetUpperBound(0) + 1)
                            cReportArea(cReportArea.GetUpperBound(0)) = New clsReportArea(sar)

                        Case eWLTsect.ReportInput
                            Dim sar() As String = lines(lineIdx).Split(CChar(vbTab))
                            If sar.GetUpperBound(0) < 10 Then Exit Select
                            ReDim Preserve cReportInput(0 To cReportInput.GetUpperBound(0) + 1)
                            cReportInput(cReportInput.GetUpperBound(0)) = New clsReportInput
                            With cReportInput(cReportInput.GetUpperBound(0))
                                .Name = sar(0)
                                .AreaGross = sar(1)
                                .AreaNet = sar(2)
                                .AreaInc = sar(3)
                                .Age = sar(4)
                                .FCLabel = sar(5)
                                .VolHa = sar(6)
                                .VolGross = sar(7)
                                .VolNet = sar(8)
                                ' One classifier slot is made per loaded classifier. Columns from
                                ' 9 up to the second-to-last fill them, and the last column is
                                ' Silvi.
                                ReDim .Classif(0 To cClassifiers.GetUpperBound(0))
                                ' With 15 fields (upper bound 14) and classifiers 0..6, this
                                ' copies sar(9..13) into slots 0..4. The next loop blanks slots 5
                                ' and 6, and Silvi takes sar(14).
                                For i As Integer = 0 To Math.Min(sar.GetUpperBound(0) - 1 - 9, .Classif.GetUpperBound(0))
                                    .Classif(i) = sar(i + 9)
                                Next
                                For i As Integer = sar.GetUpperBound(0) - 9 To .Classif.GetUpperBound(0)
                                    .Classif(i) = ""
                                Next
                                .Silvi = sar(sar.GetUpperBound(0))
                                ' -1 marks the input row as not tied to a resultant.
                                .ResID = -1
                            End With

                        Case eWLTsect.ReportPriority
                            Dim sar() As String = lines(lineIdx).Split(CChar(vbTab))
                            If sar.GetUpperBound(0) < 1 Then Exit Select
                            ReDim Preserve cReportPriority(0 To cReportPriority.GetUpperBound(0) + 1)
                            cReportPriority(cReportPriority.GetUpperBound(0)) = New clsReportInfo(sar(0), sar(1))

                        Case eWLTsect.ReportOrder
                            Dim sar() As String = lines(lineIdx).Split(CChar(vbTab))
                            If sar.GetUpperBound(0) < 1 Then Exit Select
                            ReDim Preserve cReportOrder(0 To cReportOrder.GetUpperBound(0) + 1)
                            cReportOrder(cReportOrder.GetUpperBound(0)) = New clsReportInfo(sar(0), sar(1))

                        Case eWLTsect.ReportConstraints
                            Dim sar() As String = lines(lineIdx).Split(CChar(vbTab))
                            If sar.GetUpperBound(0) < 1 Then Exit Select
                            ReDim Preserve cReportConstraints(0 To cReportConstraints.GetUpperBound(0) + 1)
                            cReportConstraints(cReportConstraints.GetUpperBound(0)) = New clsReportInfo(sar(0), sar(1))

                        Case eWLTsect.ReportVolume
                            Dim sar() As String = lines(lineIdx).Split(CChar(vbTab))
                            If sar.GetUpperBound(0) < 8 Then Exit Select
                            ReDim Preserve cReportVolume(0 To cReportVolume.GetUpperBound(0) + 1)
                            cReportVolume(cReportVolume.GetUpperBound(0)) = New clsReportVolume
                            With cReportVolume(cReportVolume.GetUpperBound(0))
                                .ClassName = sar(0)
                                .Item = sar(1)
                                .AreaGross = sar(2)
                                .AreaNet = sar(3)
                                .AreaInc = sar(4)
                                .VolConifer = sar(5)
                                .VolDeciduous = sar(6)
                                .VolTotal = sar(7)
                                .VolPerYear = sar(8)
                            End With

                        Case eWLTsect.ReportIssues
                            Dim sar() As String = lines(lineIdx).Split(CChar(vbTab))
                            If sar.GetUpperBound(0) < 1 Then Exit Select
                            ReDim Preserve cReportIssues(0 To cReportIssues.GetUpperBound(0) + 1)
                            cReportIssues(cReportIssues.GetUpperBound(0)) = New clsReportInfo(sar(0), sar(1))

                        Case eWLTsect.ReportSkipped
                            Dim sar() As String = lines(lineIdx).Split(CChar(vbTab))
                            If sar.GetUpperBound(0) < 2 Then Exit Select
                            ReDim Preserve cReportSkipped(0 To cReportSkipped.GetUpperBound(0) + 1)
                            cReportSkipped(cReportSkipped.GetUpperBound(0)) = New clsReportSkipped(sar(0), sar(1), sar(2))

                        Case eWLTsect.AgeDist
                            Dim sar() As String = lines(lineIdx).Split(CChar(vbTab))
                            ' The first line of the section gives the age-class minimums and fixes
                            ' the number of rows.
                            If AgeDistAgeMin.GetUpperBound(0) = -1 Then
                                ReDim AgeDistAgeMin(0 To sar.GetUpperBound(0))
                                For i As Integer = 0 To AgeDistAgeMin.GetUpperBound(0)
                                    AgeDistAgeMin(i) = Convert.ToInt32(sar(i))
                                Next
                                ' The second dimension starts empty, at -1, so each later line can
                                ' add a column.
                                ReDim AgeDist(0 To AgeDistAgeMin.GetUpperBound(0), -1)
                            Else
                                ' Only the last dimension grows, which ReDim Preserve allows.
                                ' Values are rounded through Double, so "5.6" is stored as 6.
                                Dim tmpX As Integer = AgeDist.GetUpperBound(1) + 1
                                ReDim Preserve AgeDist(0 To AgeDistAgeMin.GetUpperBound(0), 0 To tmpX)
                                For i As Integer = 0 To AgeDist.GetUpperBound(0)
                                    AgeDist(i, tmpX) = Convert.ToInt32(Convert.ToDouble(sar(i)))
                                Next
                            End If

                        Case eWLTsect.HarvVolume
                            Dim tmpVol() As String = lines(lineIdx).Split(CChar(vbTab))
                            ' Only lines with exactly eight fields are kept. Each adds one column
                            ' to the 8-row table.
                            If tmpVol.GetUpperBound(0) <> 7 Then Exit Select
                            ReDim Preserve dHarvVolume(0 To 7, 0 To dHarvVolume.GetUpperBound(1) + 1)
                            For i As Integer = 0 To 7
                                dHarvVolume(i, dHarvVolume.GetUpperBound(1)) = Convert.ToDouble(tmpVol(i))
                            Next

                        Case eWLTsect.StandVolume
                            Dim tmpVol() As String = lines(lineIdx).Split(CChar(vbTab))
                            ' Only lines with exactly ten fields are kept. Each adds one column to
                            ' the 10-row table.
                            If tmpVol.GetUpperBound(0) <> 9 Then Exit Select
                            ReDim Preserve dStandVolume(0 To 9, 0 To dStandVolume.GetUpperBound(1) + 1)
                            For i As Integer = 0 To 9
                                dStandVolume(i, dStandVolume.GetUpperBound(1)) = Convert.ToDouble(tmpVol(i))
                            Next
                    End Select
                End If
                ' Checked after every non-comment line, so the prompt appears as soon as a line
                ' causes a date count.
                If TriedCanadian = False AndAlso numCanadianDates > 0 Then
                    Select Case MessageBox.Show("An invalid date was found.  This can happen on older WLT files that were saved on a computer with a Canadian date format.  Would you like to retry loading this file with the Canadian date format?", "Canadian Date Format", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                        ' Yes resets the project, switches to Canadian dates, marks this load
                        ' message failed and restarts parsing from the first line.
                        Case Windows.Forms.DialogResult.Yes
                            NewProject()
                            CanadianDates = True
                            AddMsgFailed(loadMsg, "", True)
                            GoTo Retry
                        Case Windows.Forms.DialogResult.No
                            ' No keeps parsing with the current date format and suppresses further
                            ' prompts.
                            TriedCanadian = True
                        Case Windows.Forms.DialogResult.Cancel
                            ' Cancel discards everything loaded, hides the progress bar and leaves
                            ' without running any of the post-load steps.
                            AddMsgFailed(loadMsg, "", True)
                            NewProject()

                            frmWoodlot.proPercent1.Visible = False

                            Exit Sub
                    End Select
                End If
            End If
        Loop

        AddMsgComplete(loadMsg, "", True)
        frmWoodlot.proPercent1.Value = 0
        ' The bar is reused for the net-area pass. Math.Max keeps Maximum at 0 when there are no
        ' resultants, whose upper bound is -1.
        frmWoodlot.proPercent1.Maximum = Math.Max(0, cResultant.GetUpperBound(0))
        frmWoodlot.proPercent1.Minimum = 0
        loadMsg = AddMsg("Calculating Area", eMsgTyp.PendingTask, True)
        For i As Integer = 0 To cResultant.GetUpperBound(0)
            frmWoodlot.proPercent1.Value = i
            ' Net area is recalculated for each resultant in index order once all records are in
            ' place.
            CalcNetArea(i)
        Next
        AddMsgComplete(loadMsg, "", True)
        frmWoodlot.proPercent1.Visible = False

        ' set the reference age
        For i As Integer = 0 To cStand.GetUpperBound(0)
            ' -1 marks a reference age that was not loaded. Stands that already have one keep it.
            If cStand(i).cExForest.RefAge = -1 Then
                ' The current year is used unless the project has a base year other than -1.
                Dim tyr As Integer = Now.Year
                If cProject.ProjectBaseYear <> -1 Then tyr = cProject.ProjectBaseYear
                ' A stand with no established year gets age 0. Otherwise, a stand established 60
                ' years before the base year gets RefAge 60.
                If cStand(i).YearEstablished = 0 Then ' 060221
                    cStand(i).cExForest.RefAge = 0
                Else ' 060221
                    cStand(i).cExForest.RefAge = tyr - cStand(i).YearEstablished
                End If ' 060221
            End If
        Next

        ' These follow-up steps run only after every stand, resultant and classifier has been
        ' parsed, because they work across all of them.
        FixMapsheets()
        ' update classifiers that store master item id's ... no longer use master items becasue of performance issues
        UpdateAllClassifiers()
        ' update all yield information to current list (correctly creates new yields for resultants, and updates to current age in existing yields being used)
        PrepYields()
        ' clear % correct fields 
        frmWoodlot.CheckAllYields()
        ' The order is updated after the yields are prepared and checked.
        UpdateOrder()

        ' set map min/max
        MinMaxMap()
        ' Zooms to the full map only when no loaded line set Display.Scl. The change counter is
        ' cleared afterwards, so nothing from parsing or these updates stays counted as an unsaved
        ' change.
        If Display.Scl = 0 Then ZoomAll()

        ' reset number of changes ()
        cProject.tmpNumChanges = 0

    End Sub


End Module
