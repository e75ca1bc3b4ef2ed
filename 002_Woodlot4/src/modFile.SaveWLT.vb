' Serializes the whole open project into one tab-delimited text file, rebuilding it in a
' StringBuilder and writing it out in a single call at the end. SaveWLT sets the order: project
' header, classifier groups, stands with their nested records, named forests, yield groups, then
' the selection, report, volume, filter and view-setting sections. The helper Save routines each
' append one star-tagged record per line. Deleted classifiers and resultants are dropped, so
' SaveWLT first builds remapping arrays and writes every stored classifier or resultant reference
' as its compacted index. Under Option Compare Text, string tests such as the empty-name checks
' ignore case.
Option Compare Text

Imports System.Data.OleDb
Imports System.IO
Imports Woodlot4.modVRI
Imports Woodlot4.modClassifier
Imports Woodlot4.modWoodlot
Imports Woodlot4.modCalculate
Imports Woodlot4.modShape

Partial Module modFile
    'cGlobalClassifiers used for the input variables for classifiers

    Friend Function SaveWLT(ForceSaveAs As Boolean) As Boolean
        ' A save-as is forced when the project has no file name yet. When SetFileNames returns
        ' True, nothing is written and True is returned to the caller; otherwise the chosen path
        ' is added to the recent-files list first.
        If cProject.SavedFilename = "" Or ForceSaveAs Then
            If SetFileNames() Then
                Return True
            Else
                'save the filename in the recently used files list
                Call AddFileToRecent(cProject.Path & cProject.SavedFilename)
            End If
        End If

        Dim sb As New System.Text.StringBuilder

        ' The project header must come first; every later section follows it in a fixed order that
        ' the reader of this format has to match.
        Call SaveProject(sb)

        ' idxClass maps each classifier's position in cClassifiers to its position among the
        ' classifiers actually written, or to -1 if it was deleted. For example, three classifiers
        ' with the middle one deleted give {0, -1, 1}. The Constraints section uses this map.
        Dim idxClass(cClassifiers.GetUpperBound(0)) As Integer
        Dim idxRes() As Integer
        Dim idxResChange As Integer
        ' iClass starts at -1 and counts only cClassifiers, so the FMLB and mapsheet groups
        ' written just below take no slot in idxClass.
        Dim iClass As Integer = -1

        Call SaveClassifier(sb, grpFMLB)
        Call SaveClassifier(sb, grpMapsheet)

        ' Deleted classifier groups are left out of the file. Their idxClass entry is set to -1 so
        ' that references to them are not written as a real index.
        For iGrp As Integer = 0 To cClassifiers.GetUpperBound(0)
            If Not cClassifiers(iGrp).Deleted Then
                Call SaveClassifier(sb, cClassifiers(iGrp))
                iClass += 1
                idxClass(iGrp) = iClass
            Else
                idxClass(iGrp) = -1
            End If
        Next

        For iStnd As Integer = 0 To cStand.GetUpperBound(0)
            ' A stand is written only if at least one of its resultants is not deleted. A stand
            ' with an empty resultant array keeps bDel True and is skipped as well.
            Dim bDel As Boolean = True
            For iRes As Integer = 0 To cStand(iStnd).cResultants.GetUpperBound(0)
                If cStand(iStnd).cResultants(iRes).Deleted <> eDelete.delete Then bDel = False
            Next
            If bDel = False Then
                Call SaveStand(sb, cStand(iStnd))
                Call SaveShape(sb, cStand(iStnd).cShape)
                ' Only live resultants are nested under the stand. Each one is followed by its own
                ' shape and comment records, so those records belong to the resultant line before
                ' them.
                For iRes As Integer = 0 To cStand(iStnd).cResultants.GetUpperBound(0)
                    If cStand(iStnd).cResultants(iRes).Deleted <> eDelete.delete Then
                        Call SaveResultant(sb, cStand(iStnd).cResultants(iRes))
                        Call SaveShape(sb, cStand(iStnd).cResultants(iRes).cShape)
                        Call SaveComment(sb, cStand(iStnd).cResultants(iRes).Comment)
                    End If
                Next iRes
                Call SaveVRI(sb, cStand(iStnd).cVRI)
                ' Only unnamed forests are written inline after their stand. Forests that have a
                ' YieldName are written once in the global forest section and are referred to by
                ' name.
                If cStand(iStnd).cExForest IsNot Nothing AndAlso cStand(iStnd).cExForest.YieldName = "" Then
                    Call SaveForest(sb, cStand(iStnd).cExForest)
                End If
                ' Each reforest record is followed right away by its unnamed forest, if it has
                ' one. A named forest is linked only by the YieldName field in the reforest record
                ' itself.
                For iForest As Integer = 0 To cStand(iStnd).cReForest.GetUpperBound(0)
                    Call SaveReForest(sb, cStand(iStnd).cReForest(iForest))
                    If cStand(iStnd).cReForest(iForest).cForest IsNot Nothing AndAlso cStand(iStnd).cReForest(iForest).cForest.YieldName = "" Then
                        Call SaveForest(sb, cStand(iStnd).cReForest(iForest).cForest)
                    End If
                Next
                ' A blank line ends each stand block.
                sb.AppendLine()
            End If
        Next

        sb.AppendLine()
        sb.AppendLine()
        ' idxRes does the same compaction for the global cResultant list. Deleted entries map to
        ' -1 and live ones are numbered in order, so {live, deleted, live} gives {0, -1, 1}. Every
        ' resultant index written from here on passes through this map.
        ReDim idxRes(cResultant.GetUpperBound(0))

        idxResChange = -1
        For iRes As Integer = 0 To idxRes.GetUpperBound(0)
            If cResultant(iRes).Deleted = eDelete.delete Then
                idxRes(iRes) = -1
            Else
                idxResChange += 1
                idxRes(iRes) = idxResChange
            End If
        Next

        ' The named forests, shared by several stands, are written here. The unnamed ones were
        ' already written inline in their stand blocks.
        For iForest As Integer = 0 To cGlobalForest.GetUpperBound(0)
            If Not cGlobalForest(iForest).YieldName = "" Then
                Call SaveForest(sb, cGlobalForest(iForest))
            End If
        Next
        sb.AppendLine()
        ' PrepYields runs before the yield groups are written; the groups are saved from cYldGrp
        ' right after it.
        Call PrepYields()
        For iGrp As Integer = 0 To cYldGrp.GetUpperBound(0)
            Call SaveYieldGroup(sb, cYldGrp(iGrp))
        Next iGrp

        sb.AppendLine()
        sb.AppendLine("[Selected]")
        ' Each selected, non-deleted resultant is written as its compacted index, one per line.
        ' Deleted resultants are dropped even if they are selected.
        For iRes As Integer = 0 To IsSelected.GetUpperBound(0)
            If idxRes(iRes) <> -1 AndAlso IsSelected(iRes) Then
                sb.AppendLine(idxRes(iRes).ToString)
            End If
        Next
        sb.AppendLine()
        sb.AppendLine("[OrderIdx]")
        For iRes As Integer = 0 To OrderID.GetUpperBound(0)
            ' OrderID holds positions in cResultant. Entries of -1, and entries that point at a
            ' deleted resultant, are skipped. The rest are written as compacted indices, so the
            ' saved order refers only to resultants that exist in the file.
            If OrderID(iRes) <> -1 AndAlso idxRes(OrderID(iRes)) <> -1 Then
                sb.AppendLine(idxRes(OrderID(iRes)).ToString)
            End If
        Next

        sb.AppendLine()
        sb.AppendLine("[Priorities]")
        For iPriority As Integer = 0 To cPriority.GetUpperBound(0)
            With cPriority(iPriority)
                sb.Append(.Name) : sb.Append(vbTab)
                sb.Append(.InUse) : sb.Append(vbTab)
                ' Enum fields are written as their integer values rather than their names.
                sb.Append(CInt(.eType)) : sb.Append(vbTab)
                sb.Append(.dBaseValue) : sb.Append(vbTab)
                sb.Append(.dFactor) : sb.Append(vbTab)
                sb.Append(.Value)
                sb.AppendLine()
            End With
        Next iPriority

        sb.AppendLine()
        sb.AppendLine("[Constraints]")
        For iConstraints As Integer = 0 To cConstraints.GetUpperBound(0)
            With cConstraints(iConstraints)
                sb.Append(.Name) : sb.Append(vbTab)
                ' A negative ClassifierID is written as -1. Any other ID is remapped through
                ' idxClass, so a constraint on a deleted classifier is also saved as -1.
                If .ClassifierID < 0 Then
                    sb.Append(-1)
                Else
                    sb.Append(idxClass(.ClassifierID))
                End If
                sb.Append(vbTab)
                If .Item IsNot Nothing Then sb.Append(.Item.Name)
                sb.Append(vbTab)
                ' This empty field is still written so that the fields after it keep their column
                ' positions.
                sb.Append(vbTab) 'was formerly not used
                sb.Append(.InUse) : sb.Append(vbTab)
                sb.Append(.eType) : sb.Append(vbTab)
                sb.Append(.percent) : sb.Append(vbTab)
                sb.Append(.value)
                sb.AppendLine()
            End With
        Next iConstraints

        sb.AppendLine()
        sb.AppendLine("[ReportPoly]")
        For iPoly As Integer = 0 To modCalculate.cReportPoly.GetUpperBound(0)
            With modCalculate.cReportPoly(iPoly)
                ' ResID is remapped to the compacted resultant index. The row ends with one extra
                ' tab-separated column per VolMethod entry, so its length depends on that array.
                sb.Append(idxRes(.ResID)) : sb.Append(vbTab)
                sb.Append(.YearFrom) : sb.Append(vbTab)
                sb.Append(.YearTo) : sb.Append(vbTab)
                sb.Append(.HarvTotVol) : sb.Append(vbTab)
                sb.Append(.HarvDecVol) : sb.Append(vbTab)
                sb.Append(.HarvArea) : sb.Append(vbTab)
                sb.Append(.Rotation) : sb.Append(vbTab)
                sb.Append(CInt(.Method)) : sb.Append(vbTab)
                sb.Append(.Priority) : sb.Append(vbTab)
                sb.Append(.Age) : sb.Append(vbTab)
                sb.Append(.DBH10) : sb.Append(vbTab)
                sb.Append(.Vol100)
                For iVolMethod As Integer = 0 To .VolMethod.GetUpperBound(0)
                    sb.Append(vbTab)
                    sb.Append(.VolMethod(iVolMethod))
                Next
                sb.AppendLine()
            End With
        Next iPoly

        sb.AppendLine()
        sb.AppendLine("[ReportYear]")
        For iYear As Integer = 0 To modCalculate.cReportYear.GetUpperBound(0)
            With modCalculate.cReportYear(iYear)
                ' A year row lists all of its resultants in one field, joined by pipes. For
                ' example, original IDs 2 and 5 with idxRes {…,0,…,3} give "0|3".
                For iPoly As Integer = 0 To .ResID.GetUpperBound(0)
                    If iPoly <> 0 Then sb.Append("|")
                    sb.Append(idxRes(.ResID(iPoly)))
                Next
                sb.Append(vbTab)
                sb.Append(.HarvTotVol) : sb.Append(vbTab)
                sb.Append(.HarvDecVol) : sb.Append(vbTab)
                sb.Append(.HarvArea) : sb.Append(vbTab)
                sb.Append(CInt(.Issue))
                For iVolMethod As Integer = 0 To .VolMethod.GetUpperBound(0)
                    sb.Append(vbTab)
                    sb.Append(.VolMethod(iVolMethod))
                Next
                sb.AppendLine()
            End With
        Next iYear

        sb.AppendLine()
        sb.AppendLine("[ReportInfo]")
        For iInfo As Integer = 0 To modCalculate.cReportInfo.GetUpperBound(0)
            With modCalculate.cReportInfo(iInfo)
                sb.Append(.name) : sb.Append(vbTab)
                sb.Append(.text)
                sb.AppendLine()
            End With
        Next iInfo

        sb.AppendLine()
        sb.AppendLine("[ReportArea]")
        For iArea As Integer = 0 To modCalculate.cReportArea.GetUpperBound(0)
            With modCalculate.cReportArea(iArea)
                sb.Append(.Name) : sb.Append(vbTab)
                sb.Append(.Area) : sb.Append(vbTab)
                sb.Append(.Count) : sb.Append(vbTab)
                sb.Append(.Bold) : sb.Append(vbTab)
                sb.Append(.Indent) : sb.Append(vbTab)
                sb.Append(.Underline) : sb.Append(vbTab)
                sb.Append(.Volume)
                sb.AppendLine()
            End With
        Next iArea

        sb.AppendLine()
        sb.AppendLine("[ReportInput]")
        For iInput As Integer = 0 To modCalculate.cReportInput.GetUpperBound(0)
            With modCalculate.cReportInput(iInput)
                sb.Append(.Name) : sb.Append(vbTab)
                sb.Append(.AreaGross) : sb.Append(vbTab)
                sb.Append(.AreaNet) : sb.Append(vbTab)
                sb.Append(.AreaInc) : sb.Append(vbTab)
                sb.Append(.Age) : sb.Append(vbTab)
                sb.Append(.FCLabel) : sb.Append(vbTab)
                sb.Append(.VolHa) : sb.Append(vbTab)
                sb.Append(.VolGross) : sb.Append(vbTab)
                sb.Append(.VolNet) : sb.Append(vbTab)
                ' One column is written for every classifier slot, deleted ones included. If an
                ' entry's Classif array is shorter, the column is left empty, so every row has the
                ' same number of classifier columns before Silvi.
                For iClassif As Integer = 0 To cClassifiers.GetUpperBound(0)
                    If .Classif.GetUpperBound(0) >= iClassif Then sb.Append(.Classif(iClassif))
                    sb.Append(vbTab)
                Next iClassif
                sb.Append(.Silvi)
                sb.AppendLine()
            End With
        Next iInput

        sb.AppendLine()
        sb.AppendLine("[ReportPriority]")
        For iInfo As Integer = 0 To modCalculate.cReportPriority.GetUpperBound(0)
            With modCalculate.cReportPriority(iInfo)
                sb.Append(.name) : sb.Append(vbTab)
                sb.Append(.text)
                sb.AppendLine()
            End With
        Next iInfo

        sb.AppendLine()
        sb.AppendLine("[ReportOrder]")
        For iInfo As Integer = 0 To modCalculate.cReportOrder.GetUpperBound(0)
            With modCalculate.cReportOrder(iInfo)
                sb.Append(.name) : sb.Append(vbTab)
                sb.Append(.text)
                sb.AppendLine()
            End With
        Next iInfo

        sb.AppendLine()
        sb.AppendLine("[ReportConstraints]")
        For iInfo As Integer = 0 To modCalculate.cReportConstraints.GetUpperBound(0)
            With modCalculate.cReportConstraints(iInfo)
                sb.Append(.name) : sb.Append(vbTab)
                sb.Append(.text)
                sb.AppendLine()
            End With
        Next iInfo

        sb.AppendLine()
        sb.AppendLine("[ReportVolume]")
        For iInfo As Integer = 0 To modCalculate.cReportVolume.GetUpperBound(0)
            With modCalculate.cReportVolume(iInfo)
                sb.Append(.ClassName) : sb.Append(vbTab)
                sb.Append(.Item) : sb.Append(vbTab)
                sb.Append(.AreaGross) : sb.Append(vbTab)
                sb.Append(.AreaNet) : sb.Append(vbTab)
                sb.Append(.AreaInc) : sb.Append(vbTab)
                sb.Append(.VolConifer) : sb.Append(vbTab)
                sb.Append(.VolDeciduous) : sb.Append(vbTab)
                sb.Append(.VolTotal) : sb.Append(vbTab)
                sb.Append(.VolPerYear)
                sb.AppendLine()
            End With
        Next iInfo

        sb.AppendLine()
        sb.AppendLine("[ReportIssues]")
        For iInfo As Integer = 0 To modCalculate.cReportIssues.GetUpperBound(0)
            With modCalculate.cReportIssues(iInfo)
                sb.Append(.name) : sb.Append(vbTab)
                sb.Append(.text)
                sb.AppendLine()
            End With
        Next iInfo

        sb.AppendLine()
        sb.AppendLine("[ReportSkipped]")
        For iInfo As Integer = 0 To modCalculate.cReportSkipped.GetUpperBound(0)
            With modCalculate.cReportSkipped(iInfo)
                sb.Append(.name) : sb.Append(vbTab)
                sb.Append(.text) : sb.Append(vbTab)
                sb.Append(.area)
                sb.AppendLine()
            End With
        Next iInfo
        sb.AppendLine()

        ' The AgeDist section is written only when there are age classes. Its first row holds the
        ' minimum age of each class. Each later row is one index of AgeDist's second dimension,
        ' with one column per age class.
        If modCalculate.AgeDistAgeMin.GetUpperBound(0) <> -1 Then
            sb.AppendLine("[AgeDist]")
            For iAge As Integer = 0 To modCalculate.AgeDistAgeMin.GetUpperBound(0)
                If iAge <> 0 Then
                    sb.Append(vbTab)
                End If
                sb.Append(modCalculate.AgeDistAgeMin(iAge))
            Next
            sb.AppendLine()
            For iX As Integer = 0 To modCalculate.AgeDist.GetUpperBound(1)
                For iAge As Integer = 0 To modCalculate.AgeDist.GetUpperBound(0)
                    If iAge <> 0 Then
                        sb.Append(vbTab)
                    End If
                    sb.Append(modCalculate.AgeDist(iAge, iX))
                Next iAge
                sb.AppendLine()
            Next
            sb.AppendLine()
        End If

        sb.AppendLine("[StandVolume]")
        ' Each StandVolume row covers one index of the second dimension and holds exactly ten
        ' values, from dStandVolume(0, iX) to dStandVolume(9, iX). The tenth value ends the line
        ' instead of being followed by a tab.
        For iX As Integer = 0 To modCalculate.dStandVolume.GetUpperBound(1)
            For iVol As Integer = 0 To 9
                sb.Append(modCalculate.dStandVolume(iVol, iX))
                If iVol = 9 Then
                    sb.AppendLine()
                Else
                    sb.Append(vbTab)
                End If
            Next iVol
        Next
        sb.AppendLine()

        sb.AppendLine("[HarvVolume]")
        ' HarvVolume uses the same layout as StandVolume but with eight values per row.
        For iX As Integer = 0 To modCalculate.dHarvVolume.GetUpperBound(1)
            For iVol As Integer = 0 To 7
                sb.Append(modCalculate.dHarvVolume(iVol, iX))
                If iVol = 7 Then
                    sb.AppendLine()
                Else
                    sb.Append(vbTab)
                End If
            Next iVol
        Next
        sb.AppendLine()
        ' System filters are not saved; only filters marked bSystem = False are written. Column
        ' filters are written one after another, and each row filter below is followed by a blank
        ' line.
        For iFilter As Integer = 0 To cColFilter.GetUpperBound(0)
            If cColFilter(iFilter).bSystem = False Then
                cColFilter(iFilter).SaveFilter(sb)
            End If
        Next iFilter

        sb.AppendLine()
        For iFilter As Integer = 0 To cRowFilter.GetUpperBound(0)
            If cRowFilter(iFilter).bSystem = False Then
                cRowFilter(iFilter).SaveFilter(sb)
                sb.AppendLine()
            End If
        Next iFilter

        sb.AppendLine("[Settings]")
        ' The settings section holds Key=Value lines. It records the active filters by name, the
        ' map extent and scale, and the state of the main form's view toggles. Booleans are
        ' written as True or False.
        sb.AppendLine("ColFilter=" & curColFilter.sName)
        sb.AppendLine("RowFilter=" & curRowFilter.sName)
        sb.AppendLine("MapScale=" & modShape.Display.Scl.ToString)
        sb.AppendLine("MapMinX=" & modShape.Display.MinMax.minX.ToString)
        sb.AppendLine("MapMinY=" & modShape.Display.MinMax.minY.ToString)
        sb.AppendLine("MapMaxX=" & modShape.Display.MinMax.maxX.ToString)
        sb.AppendLine("MapMaxY=" & modShape.Display.MinMax.maxY.ToString)
        sb.AppendLine("HideNonFMLB=" & frmWoodlot.tsmHideNonFMLB.Checked.ToString)
        sb.AppendLine("SmallMap=" & frmWoodlot.chkSmallMap.Checked.ToString)
        sb.AppendLine("ShowComments=" & frmWoodlot.chkComments.Checked.ToString)
        sb.AppendLine("ShowVRI=" & frmWoodlot.chkVRI.Checked.ToString)
        sb.AppendLine("ShowYieldGraphs=" & frmWoodlot.chkYieldGraph.Checked.ToString)
        sb.AppendLine("SelectedOnly=" & frmWoodlot.chkSelectedOnly.Checked.ToString)
        sb.AppendLine("FriendlyHeaders=" & frmWoodlot.chkFriendlyColHeaders.Checked.ToString)
        sb.AppendLine("ExpandCodes=" & frmWoodlot.chkDesc.Checked.ToString)
        sb.AppendLine("Legend=" & frmWoodlot.tsbMapLegend.Checked.ToString)
        sb.AppendLine("Theme=" & frmWoodlot.tslMapTheme.SelectedItem.ToString)
        sb.AppendLine("LabelFC=" & frmWoodlot.tslMapLabel.SelectedIndex.ToString)
        sb.AppendLine("UseLabelPos=" & frmWoodlot.tsbLblPos.Checked.ToString)

        ' WriteAllText replaces any existing file at this path with the full buffer.
        System.IO.File.WriteAllText(cProject.Path & cProject.SavedFilename, sb.ToString)

        ' The modification time is stamped and the change counter reset only after the write
        ' succeeds. If WriteAllText throws, the project still counts as unsaved.
        cProject.dLastModified = Now()
        cProject.tmpNumChanges = 0

        ' False means the file was written. True is returned only on the early exit above.
        Return False
    End Function

    ''' <summary>
    ''' Writes one classifier group as a single "*Group" line with its minmatch value, its name and
    ''' then each item name as its own tab-separated field. A blank line follows. A Nothing group
    ''' writes nothing at all, not even the blank line.
    ''' </summary>
    Friend Sub SaveClassifier(sb As System.Text.StringBuilder, cGrp As modClassifier.clsClassifier)

        If cGrp Is Nothing Then Return

        With cGrp
            sb.Append("*Group") : sb.Append(vbTab)
            sb.Append(.minmatch) : sb.Append(vbTab)
            sb.Append(.Name)

            For iItem As Integer = 0 To .cItems.GetUpperBound(0)
                sb.Append(vbTab)
                sb.Append(.cItems(iItem).Name)
            Next iItem
            sb.AppendLine()
        End With
        sb.AppendLine()


    End Sub

    ''' <summary>
    ''' Writes the "*Stand" line. A stand without a BEC falls back to DefaultBEC's code, so the
    ''' field is never empty.
    ''' </summary>
    Friend Sub SaveStand(sb As System.Text.StringBuilder, cStd As clsStand)
        If cStd Is Nothing Then Return

        With cStd
            sb.Append("*Stand") : sb.Append(vbTab)
            sb.Append(.Poly_ID) : sb.Append(vbTab)
            If Not .BEC Is Nothing Then
                sb.Append(.BEC.code)
            Else
                sb.Append(DefaultBEC.code)
            End If

            sb.Append(vbTab)
            sb.Append(.YearEstablished) : sb.Append(vbTab)
            sb.Append(.HarvestAge) : sb.Append(vbTab)
            ' Site index values are stored as tenths and written as real numbers. For example, a
            ' SiteIndexX10 of 235 is saved as 23.5.
            sb.Append(.SiteIndexX10 / 10) : sb.Append(vbTab)
            sb.Append(.SiteIndexSpeciesCode) : sb.Append(vbTab)
            sb.Append(.SiteIndexAgeBHX10 / 10) : sb.Append(vbTab)
            sb.Append(.SiteIndexAgeTX10 / 10) : sb.Append(vbTab)
            sb.Append(.SiteIndexHeightX10 / 10) : sb.Append(vbTab)
            sb.Append(.BEC_subzone_variant) : sb.Append(vbTab)
            sb.Append(.FriendlyName)
            sb.AppendLine()
        End With
    End Sub

    ''' <summary>
    ''' Writes one "*VRI" line with a fixed column layout. Fixed counts of repeated groups keep the
    ''' columns in place whatever the data holds.
    ''' </summary>
    Friend Sub SaveVRI(sb As System.Text.StringBuilder, cVRI As modVRI.clsVRI)
        If cVRI Is Nothing Then Return

        With cVRI
            sb.Append("*VRI") : sb.Append(vbTab)
            sb.Append(.FeatureID) : sb.Append(vbTab)
            sb.Append(.Mapsheet) : sb.Append(vbTab)
            sb.Append(.PolyID)
            ' One code is written for each BCLCS level from index 0 up to BCLCS_LEVEL_4.
            For iLevel As Integer = 0 To LyrIdx.BCLCS_LEVEL_4
                sb.Append(vbTab)
                sb.Append(.BCLCS_LV(iLevel).code)
            Next iLevel
            sb.Append(vbTab)
            sb.Append(.nonfor.code) : sb.Append(vbTab)
            sb.Append(.np.code) : sb.Append(vbTab)
            sb.Append(.nveg1.code) : sb.Append(vbTab)
            sb.Append(.nveg2.code) : sb.Append(vbTab)
            sb.Append(.nvegperc1) : sb.Append(vbTab)
            sb.Append(.nvegperc2) : sb.Append(vbTab)
            sb.Append(.SiteIndex) : sb.Append(vbTab)
            sb.Append(.DatabaseArea) : sb.Append(vbTab)
            sb.Append(.EstSiteIndex) : sb.Append(vbTab)
            ' The field stays empty when no reference species is set. The tab after it is always
            ' written, so the column still exists.
            If .EstSiteIndexRefSpec IsNot Nothing Then
                sb.Append(.EstSiteIndexRefSpec.Code)
            End If
            sb.Append(vbTab)
            sb.Append(.EstSiteMethod.code) : sb.Append(vbTab)
            sb.Append(.BEC.code) : sb.Append(vbTab)
            sb.Append(.ProjAge) : sb.Append(vbTab)
            ' Dates use a fixed pattern with the invariant culture, so the text does not change
            ' with the machine's regional settings.
            sb.Append(.dProjDate.ToString("M/d/yyyy h:mm:ss tt", System.Globalization.DateTimeFormatInfo.InvariantInfo)) : sb.Append(vbTab)
            sb.Append(.ProjHeight) : sb.Append(vbTab)
            sb.Append(.LiveStems) : sb.Append(vbTab)
            sb.Append(.BasalArea)

            ' Exactly six code/composition pairs are written. Slots past the end of Species or
            ' SpecComp, or species that are Nothing, become empty fields, so a stand with two
            ' species still produces twelve columns.
            For iSpecies As Integer = 0 To 5
                sb.Append(vbTab)
                If iSpecies <= .Species.GetUpperBound(0) AndAlso .Species(iSpecies) IsNot Nothing Then
                    sb.Append(.Species(iSpecies).Code)
                End If
                sb.Append(vbTab)
                If iSpecies <= .SpecComp.GetUpperBound(0) Then
                    sb.Append(.SpecComp(iSpecies))
                End If
            Next iSpecies
            sb.Append(vbTab)
            sb.Append(.ForestManagmentLandBase.code) : sb.Append(vbTab)
            sb.Append(.Closure) : sb.Append(vbTab)
            sb.Append(.dReferenceDate.ToString("M/d/yyyy h:mm:ss tt", System.Globalization.DateTimeFormatInfo.InvariantInfo)) : sb.Append(vbTab)
            sb.Append(.CoastInteriorCode.code) : sb.Append(vbTab) 'Coast/Interior

            sb.Append(.InventoryStandard.code) : sb.Append(vbTab)

            sb.Append(.OpeningNumber) : sb.Append(vbTab)
            ' These volume values are written as stored. Index 0 and index 1 of each array are
            ' written as separate columns.
            sb.Append(.LiveVolTotx10(0)) : sb.Append(vbTab)
            sb.Append(.LiveVolTotx10(1)) : sb.Append(vbTab)
            sb.Append(.DeadVolTotx10(0)) : sb.Append(vbTab)
            sb.Append(.DeadVolTotx10(1)) : sb.Append(vbTab)
            sb.Append(.DeadStems) : sb.Append(vbTab)
            sb.Append(.DeadPercentx10)
            ' There are four volume columns for each of six species slots, 24 in all. Each slot
            ' reads LiveVolSpecx10 and DeadVolSpecx10 at positions (slot, 0) and (slot, 1).
            For iSpecies As Integer = 0 To 5
                sb.Append(vbTab)
                sb.Append(.LiveVolSpecx10(iSpecies, 0)) : sb.Append(vbTab)
                sb.Append(.LiveVolSpecx10(iSpecies, 1)) : sb.Append(vbTab)
                sb.Append(.DeadVolSpecx10(iSpecies, 0)) : sb.Append(vbTab)
                sb.Append(.DeadVolSpecx10(iSpecies, 1))
            Next iSpecies
            sb.Append(vbTab)
            sb.Append(.BECsubzone) : sb.Append(vbTab)
            sb.Append(.BECvariant) : sb.Append(vbTab)

            sb.Append(.nveg3.code) : sb.Append(vbTab)
            sb.Append(.nvegperc3) : sb.Append(vbTab)
            sb.Append(.encFullLabel) : sb.Append(vbTab)
            sb.Append(.LabelX) : sb.Append(vbTab)
            sb.Append(.LabelY)
            sb.AppendLine()
        End With

    End Sub

    ''' <summary>
    ''' Writes one "*ReForest" line. The silviculture and pre-commercial methods are written as
    ''' short codes through the sSilviCode and sPCmeth lookups.
    ''' </summary>
    Friend Sub SaveReForest(sb As System.Text.StringBuilder, cReForest As clsReForest)
        If cReForest Is Nothing Then Return

        With cReForest
            sb.Append("*ReForest") : sb.Append(vbTab)
            sb.Append(sSilviCode(.Silvi)) : sb.Append(vbTab)
            sb.Append(.PCPerc) : sb.Append(vbTab)
            sb.Append(.PCNext) : sb.Append(vbTab)
            sb.Append(sPCmeth(.PCMeth)) : sb.Append(vbTab)
            ' Newlines become pipes and tabs become spaces, so the free-text reason stays a single
            ' field on a single line.
            sb.Append(.NoHarvReason.Replace(nl, "|").Replace(vbTab, " ")) : sb.Append(vbTab)
            ' A value of -1 means no override and is written as "-1" exactly. Dividing it would
            ' give -0.1. Any other value is stored in tenths, so 180 is written as 18.5 would be
            ' for 185.
            If .SiteIndexOverrideX10 = -1 Then
                sb.Append("-1")
            Else
                sb.Append(.SiteIndexOverrideX10 / 10)
            End If
            sb.Append(vbTab)
            sb.Append(.RegenDelay) : sb.Append(vbTab)
            sb.Append(.HarvestAge) : sb.Append(vbTab)
            ' The last field names the linked forest's yield. It is empty for unnamed or missing
            ' forests, which are written inline after this record instead.
            If .cForest IsNot Nothing Then sb.Append(.cForest.YieldName)
            sb.AppendLine()
        End With
    End Sub

    ''' <summary>
    ''' Appends a date with the invariant culture. The default pattern is the same one SaveVRI uses,
    ''' so every saved date has the same text form.
    ''' </summary>
    Friend Sub PutDate(sb As System.Text.StringBuilder, dDate As Date, Optional fmt As String = "M/d/yyyy h:mm:ss tt")
        sb.Append(dDate.ToString(fmt, System.Globalization.DateTimeFormatInfo.InvariantInfo))
    End Sub

    ''' <summary>
    ''' Writes one "*Forest" line: its yield name, its yield type code, then six species slots and
    ''' its growth and treatment parameters.
    ''' </summary>
    Friend Sub SaveForest(sb As System.Text.StringBuilder, cForest As clsForest)
        If cForest Is Nothing Then Return

        With cForest
            sb.Append("*Forest") : sb.Append(vbTab)
            sb.Append(.YieldName) : sb.Append(vbTab)
            sb.Append(sYieldTypeCode(.YieldType))
            ' Each of the six species slots is one field made of four colon-joined parts: code,
            ' percent, included and genetic worth. For example, a slot could read "Fd:80:True:0".
            ' A slot past the end of Species, or one with no VRI species, is left empty.
            For iSpecies As Integer = 0 To 5
                sb.Append(vbTab)
                If iSpecies <= .Species.GetUpperBound(0) AndAlso .Species(iSpecies) IsNot Nothing AndAlso .Species(iSpecies).SpecVRI IsNot Nothing Then
                    sb.Append(.Species(iSpecies).SpecVRI.Code) : sb.Append(":")
                    sb.Append(.Species(iSpecies).Percent) : sb.Append(":")
                    sb.Append(.Species(iSpecies).Included) : sb.Append(":")
                    sb.Append(.Species(iSpecies).GeneticWorth)
                End If
            Next
            sb.Append(vbTab)
            sb.Append(.MinCutAge) : sb.Append(vbTab)
            sb.Append(.MinCutDBHx10) : sb.Append(vbTab)
            sb.Append(.MinCutVolx10) : sb.Append(vbTab)
            sb.Append(.VAF) : sb.Append(vbTab)
            sb.Append(.RefStemsHa) : sb.Append(vbTab)
            ' Only the reference basal area is converted from tenths here. MinCutDBHx10,
            ' MinCutVolx10, RefHeightx10 and NCVolHaX10 are written as their stored tenths values.
            sb.Append(.RefBasalAreax10 / 10) : sb.Append(vbTab)
            sb.Append(.RefAge) : sb.Append(vbTab)
            sb.Append(.RefHeightx10) : sb.Append(vbTab)
            Call PutDate(sb, .dRefDate) : sb.Append(vbTab)
            sb.Append(.UtilizCode) : sb.Append(vbTab)
            sb.Append(.FIPstart) : sb.Append(vbTab)
            sb.Append(.CrownClosure) : sb.Append(vbTab)
            sb.Append(.StockClass) : sb.Append(vbTab)
            sb.Append(.OAF1) : sb.Append(vbTab)
            sb.Append(.OAF2) : sb.Append(vbTab)
            sb.Append(CInt(.Regen)) : sb.Append(vbTab)
            sb.Append(.Density) : sb.Append(vbTab)
            sb.Append(.GW) : sb.Append(vbTab)
            sb.Append(.Thin) : sb.Append(vbTab)
            sb.Append(.Thinned) : sb.Append(vbTab)
            sb.Append(.ComThin) : sb.Append(vbTab)
            sb.Append(.CTStemha) : sb.Append(vbTab)
            sb.Append(.CTHeight) : sb.Append(vbTab)
            sb.Append(.Fert) : sb.Append(vbTab)
            sb.Append(.FertAge) : sb.Append(vbTab)
            sb.Append(.TASSFilename) : sb.Append(vbTab)
            sb.Append(.CustomFilename) : sb.Append(vbTab)
            sb.Append(.NSRRestockin) : sb.Append(vbTab)
            sb.Append(.NCHarvIn) : sb.Append(vbTab)
            sb.Append(.NCDesc) : sb.Append(vbTab)
            sb.Append(.NCVolHaX10) : sb.Append(vbTab)
            sb.Append(.NCDeciduous) : sb.Append(vbTab)
            sb.Append(.NCHeight) : sb.Append(vbTab)
            sb.Append(.Imported)
            sb.AppendLine()
        End With
    End Sub

    ''' <summary>
    ''' An empty comment writes no record at all. Other comments have each newline turned into a
    ''' pipe and are trimmed, so the whole comment fits on one "*Comment" line.
    ''' </summary>
    Friend Sub SaveComment(sb As System.Text.StringBuilder, comment As String)
        If comment = "" Then Return

        sb.Append("*Comment") : sb.Append(vbTab)
        sb.AppendLine(comment.Replace(nl, "|").Trim)
    End Sub

    ''' <summary>
    ''' Writes a "*Shape" line holding the stored area. Each segment then gets its own "*Segment="
    ''' line.
    ''' </summary>
    Friend Sub SaveShape(sb As System.Text.StringBuilder, cShape As clsStandShape)
        If cShape Is Nothing Then Return

        With cShape
            sb.Append("*Shape") : sb.Append(vbTab)
            sb.Append(.tmpArea)
            sb.AppendLine()
            For iSegment As Integer = 0 To .cSegment.GetUpperBound(0)
                ' Every coordinate is preceded by a pipe, and X and Y alternate. For example,
                ' points (1,2) and (3,4) give "*Segment=|1|2|3|4", with the leading pipe always
                ' present.
                sb.Append("*Segment=")
                For iPoint As Integer = 0 To .cSegment(iSegment).X.GetUpperBound(0)
                    sb.Append("|") : sb.Append(.cSegment(iSegment).X(iPoint))
                    sb.Append("|") : sb.Append(.cSegment(iSegment).Y(iPoint))
                Next iPoint
                sb.AppendLine()
            Next iSegment
        End With
    End Sub

End Module
