' Writes and reads the sections of a project file. The save routines append to a shared
' StringBuilder: resultants and yield groups become tab-separated lines tagged with "*", and the
' project becomes a [PROJECT] block of KEY=value lines. The load routines take a record already
' split into fields and fill VRI, forest, shape, stand, reforestation and resultant objects by
' field position. They read optional trailing fields only when the array is long enough, so
' shorter records still load. Loading depends on call order through the module arrays cStand and
' cResultant. LoadStand appends a stand, and LoadReForest and LoadResultant then attach to the
' last stand, so a stand's line must come before its reforestation and resultant lines.
Option Compare Text
Option Strict On
Option Explicit On
Option Infer Off

Partial Module modFile

    ''' <summary>
    ''' Writes one "*Resultant" line. The fixed fields come first, then FMLB, mapsheet and each
    ''' non-deleted classifier, then label X, label Y and the label override. LoadResultant reads
    ''' these back by position: itm(1) to itm(7), then 8, 9 and 10 onward.
    ''' </summary>
    Friend Sub SaveResultant(ByVal sb As System.Text.StringBuilder, ByVal cRes As clsResultant)
        ' A Nothing resultant writes no line at all.
        If cRes Is Nothing Then Return
        ' If cRes is not found in cResultant, i stays -1. The FMLB, mapsheet and classifier
        ' columns are then left out, but the label fields are still written.
        Dim i As Integer = -1
        Dim c As clsResultant = cRes
        With c
            sb.Append("*Resultant" & vbTab)
            sb.Append(.SubPolygon & vbTab)
            sb.Append(.Deleted.ToString & vbTab)
            sb.Append(.SortID.ToString & vbTab)
            sb.Append(.GrossArea.ToString & vbTab)
            sb.Append(.ExcludeReason & vbTab)
            sb.Append(.ExcluedArea.ToString & vbTab)
            sb.Append(.FutureRoadArea.ToString)
            ' The search matches by reference with Is, not by value. Classifier groups hold one
            ' value per position in cResultant, so that position is the key needed for LookupStr.
            For iRes As Integer = 0 To cResultant.GetUpperBound(0)
                If cResultant(iRes) Is cRes Then
                    i = iRes
                    Exit For
                End If
            Next iRes

            If i <> -1 Then
                sb.Append(vbTab & grpFMLB.LookupStr(i, False))
                sb.Append(vbTab & grpMapsheet.LookupStr(i, False))
                For iClass As Integer = 0 To cClassifiers.GetUpperBound(0)
                    If cClassifiers(iClass).Deleted = False Then
                        sb.Append(vbTab & cClassifiers(iClass).LookupStr(i, False))
                    End If
                Next iClass
            End If

            sb.Append(vbTab)
            sb.Append(.MapLabelX)
            sb.Append(vbTab)
            sb.Append(.MapLabelY)
            sb.Append(vbTab)
            sb.Append(.encMapLabelOverride)
            sb.AppendLine()
        End With
    End Sub

    ''' <summary>
    ''' Writes a "*YieldGroup" header, then one block per in-use yield. Each block holds the yield
    ''' line, header text, information, errors and warnings, the species list, the data rows and
    ''' optional CT ids. The in-use yields are counted first because the header carries that count.
    ''' A group with no in-use yields writes nothing.
    ''' </summary>
    Friend Sub SaveYieldGroup(ByVal sb As System.Text.StringBuilder, ByVal cYG As clsYldGrp)
        If cYG Is Nothing Then Return
        With cYG
            Dim cCount As Integer = 0
            For cIndex As Integer = 0 To .cYield.GetUpperBound(0)
                If .cYield(cIndex).tmpInUse = True Then
                    cCount += 1
                End If
            Next cIndex
            If cCount > 0 Then
                sb.Append("*YieldGroup")
                sb.Append(vbTab)
                ' The YieldType enum value is the index into sYieldTypeCode, so the file stores a
                ' code string. LoadForest maps such codes back to the enum by searching the same
                ' array.
                sb.Append(sYieldTypeCode(CInt(.YieldType)))
                sb.Append(vbTab)
                sb.Append(cCount)
                sb.Append(vbTab)
                sb.Append(.Row)
                sb.Append(vbTab)
                sb.Append(.UtilCode)
                sb.AppendLine()
                For Each yield As clsYield In .cYield
                    With yield
                        If .tmpInUse = False Then Continue For
                        sb.Append("*Yield")
                        sb.Append(vbTab)
                        sb.Append(.Filename)
                        sb.Append(vbTab)
                        sb.Append(CInt(.eStatus))
                        sb.Append(vbTab)
                        sb.Append(.BECSIAGE)
                        sb.Append(vbTab)
                        sb.Append(.ModelVersion)
                        sb.Append(vbTab)
                        ' The run date is written as a fixed 17-digit stamp down to milliseconds,
                        ' so stamps sort in time order as text.
                        sb.Append(.RunDate.ToString("yyyyMMddHHmmssfff"))
                        sb.AppendLine()
                        ' Session information
                        sb.AppendLine("*YieldHeader")
                        ' Header and Information are written as they are, so any line breaks
                        ' inside them carry into the file.
                        sb.AppendLine(.Header)
                        sb.AppendLine("*YieldInformation")
                        sb.AppendLine(.Information)
                        ' Errors
                        sb.AppendLine("*YieldErrors")
                        For iErr As Integer = 0 To .Errors.GetUpperBound(0)
                            sb.AppendLine(.Errors(iErr))
                        Next iErr
                        For iErr As Integer = 0 To .Warnings.GetUpperBound(0)
                            sb.AppendLine(.Warnings(iErr))
                        Next iErr
                        sb.Append("*YieldSpecies")
                        ' Null species, or species without SpecVRI, are skipped. The number of
                        ' codes here therefore equals the number of per-species volume columns
                        ' written in each data row below.
                        For iSpec As Integer = 0 To .cSpecies.GetUpperBound(0)
                            If .cSpecies(iSpec) Is Nothing _
                                OrElse .cSpecies(iSpec).SpecVRI Is Nothing Then Continue For
                            sb.Append(vbTab)
                            sb.Append(.cSpecies(iSpec).SpecVRI.Code)
                        Next
                        sb.AppendLine()
                        ' Yield results
                        sb.Append("*YieldData")
                        sb.Append(vbTab)
                        ' This writes the upper bound, not a count. Ten rows write 9, and an empty
                        ' array writes -1.
                        sb.Append(.cSpecData.GetUpperBound(0))
                        sb.AppendLine()
                        For iYield As Integer = 0 To .cSpecData.GetUpperBound(0)
                            ' Each row starts with age and then the stored scaled integers,
                            ' written without rescaling.
                            With .cSpecData(iYield)
                                sb.Append(.Age)
                                sb.Append(vbTab)
                                sb.Append(.Heightx100)
                                sb.Append(vbTab)
                                sb.Append(.DBHx10)
                                sb.Append(vbTab)
                                sb.Append(.BasalAreax100)
                                sb.Append(vbTab)
                                sb.Append(.TPHx10)
                                sb.Append(vbTab)
                                sb.Append(.VolumeTotx10)
                                sb.Append(vbTab)
                                sb.Append(.VolumeDecx10)
                            End With
                            ' This uses the same skip rule as the "*YieldSpecies" line, so volume
                            ' column k lines up with species code k.
                            For iSp As Integer = 0 To .cSpecies.GetUpperBound(0)
                                If .cSpecies(iSp) Is Nothing _
                                    OrElse .cSpecies(iSp).SpecVRI Is Nothing Then Continue For
                                sb.Append(vbTab)
                                sb.Append(.cSpecData(iYield).SpecVolx10(iSp))
                            Next iSp
                            sb.AppendLine()
                        Next iYield
                        ' Cords
                        If .CTid.GetUpperBound(0) > -1 Then
                            ' The "*YieldCT" line appears only when CTid has at least one entry.
                            sb.Append("*YieldCT")
                            For iCT As Integer = 0 To .CTid.GetUpperBound(0)
                                sb.Append(vbTab)
                                sb.Append(.CTid(iCT))
                            Next iCT
                            sb.AppendLine()
                        End If
                    End With
                Next yield
            End If
        End With
    End Sub

    ''' <summary>
    ''' Copies the running program's version constants into cProject. SaveProject calls it before
    ''' writing, so a saved file records the versions that saved it.
    ''' </summary>
    Friend Sub UpdateProject()
        With cProject
            .ProgramVersion = VersionWoodlot
            .VDYPversion = VersionVDYP
            .TIPSYversion = VersionTIPSY
            .SINDEXversion = VersionSINDEX
        End With
    End Sub
    ''' <summary>
    ''' Writes the [PROJECT] section and ends it with a blank line. It also changes cProject: the
    ''' version fields, dLastModified (set to Now) and sDateFormat are overwritten on every save.
    ''' </summary>
    Friend Sub SaveProject(ByVal sb As System.Text.StringBuilder)
        sb.AppendLine("[PROJECT]")
        UpdateProject()
        With cProject
            'Mar 15,06 - there can be only one date and time method.  month/day/year AP(Am)/PM should be default
            .dLastModified = Now
            ' The dates below use this fixed pattern with InvariantInfo, so AM/PM and date
            ' separators do not follow the user's regional settings.
            .sDateFormat = "M/d/yyyy h:mm:ss tt"
            sb.AppendLine("DateFormat=" & .sDateFormat)
            sb.AppendLine("LastModified=" & .dLastModified.ToString("M/d/yyyy h:mm:ss tt", Globalization.DateTimeFormatInfo.InvariantInfo))
            sb.AppendLine("LastChanged=" & .dLastChanged.ToString("M/d/yyyy h:mm:ss tt", Globalization.DateTimeFormatInfo.InvariantInfo))
            sb.AppendLine("CreatedOn=" & .dCreatedOn.ToString("M/d/yyyy h:mm:ss tt", Globalization.DateTimeFormatInfo.InvariantInfo))

            sb.AppendLine("ProgramVersion=" & .ProgramVersion)
            sb.AppendLine("VDYPversion=" & .VDYPversion)
            sb.AppendLine("TIPSYversion=" & .TIPSYversion)
            sb.AppendLine("SINDEXversion=" & .SINDEXversion)
            sb.AppendLine("BaseYear=" & .ProjectBaseYear.ToString)
            sb.AppendLine("Tenure=" & .Tenure)
            sb.AppendLine("CompanyName=" & .CompanyName)
            sb.AppendLine("UserName=" & .UserName)
            sb.AppendLine("ScenarioNumber=" & .ScenarioNumber)
            ' Line breaks become "|" so the description stays on one line. ConvertInput splits the
            ' value back on "|", one entry per line. CR LF and a lone LF are both replaced.
            sb.AppendLine("Description=" & .Description.Replace(nl, "|").Replace(vbLf, "|"))
            sb.AppendLine("ForestDist=" & .ForestDist)
            ' IIf returns Object, hence the ToString. Any value other than Coast is written as
            ' "I".
            sb.AppendLine("CoastInterior=" & IIf(.CoastInterior = eCstInt.Coast, "C", "I").ToString)
            ' The DefaultBEC key is left out entirely when no default BEC is set. The same holds
            ' for the utilization file on the next line.
            If .DefaultBEC IsNot Nothing Then sb.AppendLine("DefaultBEC=" & .DefaultBEC.code)
            If .DefaultUtilizationFile IsNot Nothing Then sb.AppendLine("DefaultUtilizationFileCode=" & .DefaultUtilizationFile.Code)
            sb.AppendLine("OAF1=" & .OAF1.ToString)
            ' The value -2 is written as the modTIPSY.sOldDWB text instead of a number. Every
            ' other OAF2 value is written as its number.
            sb.AppendLine("OAF2=" & IIf(.OAF2 = -2, modTIPSY.sOldDWB, .OAF2).ToString)
            sb.AppendLine("MinCutAge=" & .MinCutAge.ToString)
            sb.AppendLine("MinCutDBH=" & .MinCutDBHx10.ToString)
            sb.AppendLine("MinCutVol=" & .MinCutVolx10.ToString)
            sb.AppendLine("RegenDelay=" & .RegenDelay.ToString)
            sb.AppendLine("PCperc=" & .PCperc.ToString)
            sb.AppendLine("PCNext=" & .PCNext.ToString)
            sb.AppendLine("PCAF=" & .PCAF.ToString) 'Jan06
            sb.AppendLine("PCMinVolHa=" & .PCMinVolHa.ToString) 'Sep07
            sb.AppendLine("PlanningHorizon=" & .PlanningHorizon.ToString)
            sb.AppendLine("DisplayAge=" & .DisplayAge.ToString)
            sb.AppendLine("AAC=" & .AAC.ToString)
            sb.AppendLine("LRSY=" & .LRSY.ToString)
            ' The stored value is divided by 100 and shown with two decimals, for example 1234
            ' becomes "12.34".
            sb.AppendLine("AvgMAI=" & (.AvgMAIx100 / 100).ToString("0.00"))
            sb.AppendLine("YearManaged=" & .YearManaged.ToString("0"))
            sb.AppendLine("AutoAAC=" & .AutoAAC.ToString)
            sb.AppendLine("DisablePC=" & .DisablePC.ToString)
            sb.AppendLine("ConiferOnly=" & .ConiferOnly.ToString)
            sb.AppendLine("UsingSort=" & .UsingSort.ToString)
            ' The enum is written as its integer value, not its name.
            sb.AppendLine("UsingUniqueMethod=" & CInt(.UsingUniqueID).ToString("0"))
            sb.AppendLine("UsingName=" & .bUseName.ToString)
            ' eReportMode is used as an index into sReport, so a code string is stored.
            sb.AppendLine("ReportMode=" & sReport(.eReportMode))
            sb.AppendLine("ReportAdv=" & .ReportAdv.ToString)
            sb.AppendLine("ReportDate=" & .ReportDate.ToString("M/d/yyyy h:mm:ss tt", Globalization.DateTimeFormatInfo.InvariantInfo))
            sb.AppendLine("ReportAreaGross=" & .ReportAreaGross)
            sb.AppendLine("ReportAreaNet=" & .ReportAreaNet)
            sb.AppendLine("ReportAreaInc=" & .ReportAreaInc)

        End With
        sb.AppendLine()
    End Sub

    ''' <summary>
    ''' Splits a "key=value" line at the first "=" only, so "=" inside the value is kept. The key is
    ''' trimmed and upper-cased. The value is split on "|" and each part trimmed. For example, "
    ''' Description = a| b" gives var "DESCRIPTION" and val {"a","b"}. A line with no "=" gives the
    ''' whole trimmed line as var and an empty val array. "Key=" gives a single empty string.
    ''' </summary>
    Friend Sub ConvertInput(ByVal txt As String, ByRef var As String, ByRef val() As String)
        Dim i As Integer = txt.IndexOf("="c)
        If i = -1 Then
            var = txt.Trim.ToUpper
            ReDim val(-1)
        Else
            var = txt.Substring(0, i).Trim.ToUpper
            val = txt.Substring(i + 1).Split("|"c)
        End If
        For igIn As Integer = 0 To val.GetUpperBound(0)
            val(igIn) = val(igIn).Trim
        Next igIn
    End Sub

    ''' <summary>
    ''' Takes the text after the first tab. With no tab, IndexOf gives -1 + 1 = 0 and the whole line
    ''' is used. Each "|" is turned back into a line break.
    ''' </summary>
    Friend Sub LoadComment(ByVal ln As String, ByRef cRes As clsResultant)
        cRes.Comment = ln.Substring(ln.IndexOf(ControlChars.Tab) + 1).Trim.Replace("|", nl)
    End Sub

    ''' <summary>
    ''' Field 1 is the only field read. A Nothing shape is ignored.
    ''' </summary>
    Friend Sub LoadShape(ByVal itm() As String, ByRef cShape As clsStandShape)
        If cShape Is Nothing Then Return
        cShape.tmpArea = Convert.ToDouble(itm(1))
    End Sub

    ''' <summary>
    ''' Appends a new segment to cShape from a "x|y|x|y..." list, so cShape and its cSegment array
    ''' must already exist. Each point also widens the shape's MinMax bounds.
    ''' </summary>
    Friend Sub LoadSeg(ByVal vals As String, ByRef cShape As clsStandShape)
        Dim iSeg As Integer = cShape.cSegment.GetUpperBound(0) + 1
        ReDim Preserve cShape.cSegment(iSeg)
        cShape.cSegment(iSeg) = New clsSegment

        Dim itm() As String = vals.Split("|"c)
        ' This gives the number of complete pairs minus one. Six values give upper bound 5 and
        ' (5+1)\2-1 = 2, so three points. Seven values also give three points, and the odd last
        ' value is ignored.
        Dim cIndex As Integer = (itm.GetUpperBound(0) + 1) \ 2 - 1
        With cShape.cSegment(iSeg)
            ReDim .X(cIndex)
            ReDim .Y(cIndex)
            For i As Integer = 0 To cIndex
                .X(i) = Convert.ToInt32(itm(i * 2))
                .Y(i) = Convert.ToInt32(itm(i * 2 + 1))
                cShape.MinMax.AddPoint(.X(i), .Y(i))
            Next i
        End With
    End Sub

    ''' <summary>
    ''' Fills a VRI record by field position. Coded fields are resolved with Find on the cCode table
    ''' chosen by ColCodeIdx. Fields past itm(42) are read only when the record is long enough:
    ''' itm(43), the live/dead volumes, the dead and per-species volumes, and the BEC/label group.
    ''' </summary>
    Friend Sub LoadVRI(ByVal itm() As String, ByRef cVRI As modVRI.clsVRI, ByVal LastShape As clsStandShape)
        If cVRI Is Nothing Then Return
        Dim i As Integer
        With cVRI
            'convert coded items
            .FeatureID = Convert.ToInt32(itm(1))
            .Mapsheet = itm(2)
            .PolyID = Convert.ToInt32(itm(3))
            ' The five BCLCS levels come from itm(4) to itm(8), each looked up in its own table,
            ' ColCodeIdx(9) to ColCodeIdx(13).
            For iC As Integer = 0 To 4
                .BCLCS_LV(iC) = cCode(ColCodeIdx(9 + iC)).Find(itm(4 + iC))
            Next iC
            .nonfor = cCode(ColCodeIdx(15)).Find(itm(9))
            .np = cCode(ColCodeIdx(14)).Find(itm(10))
            .nveg1 = cCode(ColCodeIdx(16)).Find(itm(11))
            .nveg2 = cCode(ColCodeIdx(18)).Find(itm(12))
            .nvegperc1 = Convert.ToInt32(itm(13))
            .nvegperc2 = Convert.ToInt32(itm(14))
            .SiteIndex = Convert.ToDouble(itm(15))
            .DatabaseArea = Convert.ToInt32(itm(16))
            .EstSiteIndex = Convert.ToDouble(itm(17))
            ' The reference species is set only if it is still Nothing. The match is
            ' case-insensitive, and it stays Nothing when no code matches.
            If .EstSiteIndexRefSpec Is Nothing Then
                For i = 0 To cSpecVRI.GetUpperBound(0)
                    If String.Compare(cSpecVRI(i).Code, itm(18), True) = 0 Then
                        .EstSiteIndexRefSpec = cSpecVRI(i)
                        Exit For
                    End If
                Next i
            End If
            .EstSiteMethod = cCode(ColCodeIdx(32)).Find(itm(19))
            .BEC = cCode(ColCodeIdx(eCodes.BEC)).Find(itm(20))
            .ProjAge = Convert.ToInt32(itm(21))
            .dProjDate = gDate(itm(22), "")
            .ProjHeight = Convert.ToDouble(itm(23))
            .LiveStems = Convert.ToInt32(itm(24))
            .BasalArea = Convert.ToDouble(itm(25))
            ReDim .Species(5)
            ReDim .SpecComp(5)
            Dim LastSpec As Integer = -1
            ' Six species slots are read as code/percent pairs from itm(26) to itm(37). LastSpec
            ' ends at the last slot with a known code or a positive percent, and both arrays are
            ' then cut to that length. Codes in slots 0 and 1 with zeros after them leave two
            ' entries. When nothing matches, LastSpec stays -1 and both arrays become empty.
            For iSp As Integer = 0 To 5
                Dim id As String = itm(26 + iSp * 2)
                Dim comp As String = itm(27 + iSp * 2)
                For iCode As Integer = 0 To cSpecVRI.GetUpperBound(0)
                    If String.Compare(cSpecVRI(iCode).Code, id, True) = 0 Then
                        .Species(iSp) = cSpecVRI(iCode)
                        LastSpec = iSp
                        Exit For
                    End If
                Next iCode
                ' A percent that is not numeric leaves that slot at 0.
                If gIsNumeric(comp) Then
                    .SpecComp(iSp) = Convert.ToInt32(comp)
                    If .SpecComp(iSp) > 0 Then LastSpec = iSp
                End If
            Next iSp
            ReDim Preserve .Species(LastSpec)
            ReDim Preserve .SpecComp(LastSpec)
            .ForestManagmentLandBase = cCode(ColCodeIdx(7)).Find(itm(38))
            .Closure = Convert.ToInt32(itm(39))
            .dReferenceDate = gDate(itm(40), "")
            'Mar 2009: changed to CoastInterior and InventoryStandard 
            .CoastInteriorCode = cCode(ColCodeIdx(45)).Find(itm(41))
            .InventoryStandard = cCode(ColCodeIdx(46)).Find(itm(42))
            ' An upper bound above 42 means the record has at least 44 fields, so itm(43) exists.
            If itm.GetUpperBound(0) > 42 Then .OpeningNumber = Convert.ToInt32(itm(43))
            ' This block needs itm(44) to itm(47), so it requires more than 47 fields.
            If itm.GetUpperBound(0) > 46 Then
                .LiveVolTotx10(0) = Convert.ToInt32(itm(44))
                .LiveVolTotx10(1) = Convert.ToInt32(itm(45))
                .DeadVolTotx10(0) = Convert.ToInt32(itm(46))
                .DeadVolTotx10(1) = Convert.ToInt32(itm(47))
            End If
            ' Per-species volumes run to itm(50 + 5*4 + 3) = itm(73), so an upper bound above 72
            ' covers them.
            If itm.GetUpperBound(0) > 72 Then
                .DeadStems = Convert.ToInt32(itm(48))
                .DeadPercentx10 = Convert.ToInt32(itm(49))
                For iSp As Integer = 0 To 5
                    .LiveVolSpecx10(iSp, 0) = Convert.ToInt32(itm(50 + iSp * 4))
                    .LiveVolSpecx10(iSp, 1) = Convert.ToInt32(itm(51 + iSp * 4))
                    .DeadVolSpecx10(iSp, 0) = Convert.ToInt32(itm(52 + iSp * 4))
                    .DeadVolSpecx10(iSp, 1) = Convert.ToInt32(itm(53 + iSp * 4))
                Next iSp
            End If
            ' The highest field read here is itm(80), so the upper bound must be at least 80.
            If itm.GetUpperBound(0) > 79 Then
                .BECsubzone = itm(74)
                .BECvariant = itm(75)
                .nveg3 = cCode(ColCodeIdx(20)).Find(itm(76))
                .nvegperc3 = Convert.ToInt32(itm(77))
                .encFullLabel = itm(78).Trim
                .LabelX = Convert.ToInt32(itm(79))
                .LabelY = Convert.ToInt32(itm(80))
            Else
                ' In shorter records nveg3 is set to the result of finding an empty code, rather
                ' than being left unset.
                .nveg3 = cCode(ColCodeIdx(18)).Find("")
            End If
        End With
    End Sub

    ''' <summary>
    ''' Fills a forest from a fixed layout of fields itm(1) to itm(42). YieldType is left unchanged
    ''' when itm(2) matches no code in sYieldTypeCode.
    ''' </summary>
    Friend Sub LoadForest(ByVal itm() As String, ByVal cForest As clsForest)
        Dim i, Li As Integer
        With cForest
            .YieldName = itm(1)
            For i = 0 To sYieldTypeCode.GetUpperBound(0)
                If itm(2) = sYieldTypeCode(i) Then
                    .YieldType = CType(i, eYieldType)
                    Exit For
                End If
            Next i
            ReDim .Species(5)
            Li = -1
            For i = 0 To 5
                ' Each species field has the form "code:percent:included:geneticworth". A field
                ' without exactly four parts leaves its slot Nothing. The array is then cut after
                ' the last valid slot Li, so valid slots 0 and 2 keep slot 1 as Nothing.
                ' RemoveNullSpecies can close such gaps.
                Dim sgw() As String = itm(3 + i).Split(":"c)
                If sgw.GetUpperBound(0) <> 3 Then Continue For
                Li = i
                .Species(i) = New clsSpecies(sgw(0), 0, 0, True)
                .Species(i).Percent = Convert.ToInt32(sgw(1))
                .Species(i).Included = Convert.ToBoolean(sgw(2))
                .Species(i).GeneticWorth = Convert.ToInt32(sgw(3))
            Next i
            ReDim Preserve .Species(Li)
            .MinCutAge = Convert.ToInt32(itm(9))
            .MinCutDBHx10 = Convert.ToInt32(itm(10))
            .MinCutVolx10 = Convert.ToInt32(itm(11))
            .VAF = Convert.ToDouble(itm(12))
            .RefStemsHa = Convert.ToInt32(itm(13))
            ' Basal area is read as a decimal and scaled by 10 with rounding. "12.34" becomes
            ' 123.4, stored as 123.
            .RefBasalAreax10 = Convert.ToInt32(Convert.ToDouble(itm(14)) * 10)
            .RefAge = Convert.ToInt32(itm(15))
            .RefHeightx10 = Convert.ToInt32(itm(16))
            .dRefDate = gDate(itm(17), "")
            .UtilizCode = itm(18)
            .FIPstart = Convert.ToBoolean(itm(19))
            .CrownClosure = Convert.ToInt32(itm(20))
            .StockClass = itm(21)
            .OAF1 = Convert.ToInt32(itm(22))
            .OAF2 = Convert.ToInt32(itm(23))
            ' The integer text is used directly as the eRegen value.
            .Regen = CType(CInt(itm(24)), eRegen)
            .Density = Convert.ToInt32(itm(25))
            .GW = Convert.ToBoolean(itm(26))
            .Thin = Convert.ToBoolean(itm(27))
            .Thinned = Convert.ToInt32(itm(28))
            .ComThin = Convert.ToBoolean(itm(29))
            .CTStemha = Convert.ToInt32(itm(30))
            .CTHeight = Convert.ToInt32(itm(31))
            .Fert = Convert.ToBoolean(itm(32))
            .FertAge = Convert.ToInt32(itm(33))
            .TASSFilename = itm(34)
            .CustomFilename = itm(35)
            .NSRRestockin = Convert.ToInt32(itm(36))
            .NCHarvIn = Convert.ToInt32(itm(37))
            .NCDesc = itm(38)
            .NCVolHaX10 = Convert.ToInt32(itm(39))
            .NCDeciduous = Convert.ToInt32(itm(40))
            .NCHeight = Convert.ToInt32(itm(41))
            .Imported = Convert.ToBoolean(itm(42))
        End With
    End Sub

    ''' <summary>
    ''' Compacts Species in place and keeps the order. iRemove is the index of the last kept entry.
    ''' Each blank slot adds a warning with its 1-based position and the yield name. [A, Nothing, B]
    ''' becomes [A, B] with one "Species #2" warning. If every slot is blank, the array becomes
    ''' empty.
    ''' </summary>
    Friend Sub RemoveNullSpecies(ByRef cforest As clsForest)
        Dim iRemove As Integer = -1
        For iSpec As Integer = 0 To cforest.Species.GetUpperBound(0)
            If cforest.Species(iSpec) IsNot Nothing AndAlso cforest.Species(iSpec).SpecVRI IsNot Nothing Then
                iRemove += 1
                ' An entry is copied down only when an earlier gap has shifted its target
                ' position.
                If iRemove > -1 And iRemove <> iSpec Then
                    cforest.Species(iRemove) = cforest.Species(iSpec)
                End If
            Else
                Dim s As String = cforest.YieldName
                AddMsg("Species #" & (iSpec + 1).ToString & " is blank so it was removed." & s, eMsgTyp.warn, True)
            End If
        Next iSpec
        ReDim Preserve cforest.Species(iRemove)
    End Sub

    ''' <summary>
    ''' Appends a new stand to cStand, built with its own index. LoadReForest and LoadResultant then
    ''' attach to this last stand.
    ''' </summary>
    Friend Sub LoadStand(ByVal itm() As String)
        ReDim Preserve cStand(cStand.GetUpperBound(0) + 1)
        cStand(cStand.GetUpperBound(0)) = New clsStand(cStand.GetUpperBound(0))
        With cStand(cStand.GetUpperBound(0))
            .Poly_ID = itm(1).Trim
            ' A blank BEC or one starting with "[" falls back to DefaultBEC. Any other value is
            ' looked up in the BEC code table.
            If itm(2).Trim = "" Then
                .BEC = DefaultBEC
            ElseIf itm(2).StartsWith("[") Then
                .BEC = DefaultBEC
            Else
                .BEC = cCode(ColCodeIdx(eCodes.BEC)).Find(itm(2).Trim)
            End If
            .YearEstablished = Convert.ToInt32(itm(3))
            .HarvestAge = Convert.ToInt32(itm(4))
            ' Site index is scaled by 10, so "18.5" becomes 185. The site-index details follow
            ' only when the record has more than ten fields, and the friendly name only when it
            ' has more than eleven.
            .SiteIndexX10 = Convert.ToInt32(Convert.ToDouble(itm(5)) * 10)
            If itm.GetUpperBound(0) > 9 Then
                .SiteIndexSpeciesCode = itm(6)
                .SiteIndexAgeBHX10 = Convert.ToInt32(Convert.ToDouble(itm(7)) * 10)
                .SiteIndexAgeTX10 = Convert.ToInt32(Convert.ToDouble(itm(8)) * 10)
                .SiteIndexHeightX10 = Convert.ToInt32(Convert.ToDouble(itm(9)) * 10)
                .BEC_subzone_variant = itm(10)
            End If
            If itm.GetUpperBound(0) > 10 Then .FriendlyName = itm(11)
        End With
    End Sub

    ''' <summary>
    ''' Appends a reforestation entry to the last loaded stand, so a stand must be loaded first.
    ''' Silvi and PCMeth keep their defaults when the code is not found in sSilviCode or sPCmeth.
    ''' The function returns itm(9), or "" for a nine-field record.
    ''' </summary>
    Friend Function LoadReForest(ByVal itm() As String) As String
        Dim s As String
        ReDim Preserve cStand(cStand.GetUpperBound(0)).cReForest(cStand(cStand.GetUpperBound(0)).cReForest.GetUpperBound(0) + 1)
        cStand(cStand.GetUpperBound(0)).cReForest(cStand(cStand.GetUpperBound(0)).cReForest.GetUpperBound(0)) = New clsReForest
        Dim cReF As clsReForest = cStand(cStand.GetUpperBound(0)).cReForest(cStand(cStand.GetUpperBound(0)).cReForest.GetUpperBound(0))
        For iSM As Integer = 0 To sSilviCode.GetUpperBound(0)
            If itm(1) = sSilviCode(iSM) Then
                cReF.Silvi = CType(iSM, eSilv)
                Exit For
            End If
        Next iSM
        cReF.PCPerc = Convert.ToInt32(itm(2))
        cReF.PCNext = Convert.ToInt32(itm(3))
        For iSM As Integer = 0 To sPCmeth.GetUpperBound(0)
            If sPCmeth(iSM) = itm(4) Then
                cReF.PCMeth = CType(iSM, ePCmeth)
                Exit For
            End If
        Next iSM
        ' Each "|" is turned back into a line break, the reverse of keeping the reason on one
        ' line.
        cReF.NoHarvReason = itm(5).Replace("|", nl)
        Dim d As Double = Convert.ToDouble(itm(6))
        ' -1 is kept as a "no override" value instead of being scaled to -10. Other values are
        ' scaled, so "22.3" becomes 223.
        If d = -1 Then
            cReF.SiteIndexOverrideX10 = -1
        Else
            cReF.SiteIndexOverrideX10 = Convert.ToInt32(d * 10)
        End If
        cReF.RegenDelay = Convert.ToInt32(itm(7))
        cReF.HarvestAge = Convert.ToInt32(itm(8))
        If itm.GetUpperBound(0) = 8 Then
            s = ""
        Else
            s = itm(9)
        End If
        Return s
    End Function

    ''' <summary>
    ''' Appends a resultant to the global cResultant array and to the last stand's cResultants. Both
    ''' positions are passed to the constructor, and the resultant links back to its stand.
    ''' </summary>
    Friend Sub LoadResultant(ByVal itm() As String)
        ReDim Preserve cResultant(cResultant.GetUpperBound(0) + 1)
        Dim IndexS As Integer = cStand(cStand.GetUpperBound(0)).cResultants.GetUpperBound(0) + 1
        cResultant(cResultant.GetUpperBound(0)) = New clsResultant(cResultant.GetUpperBound(0), IndexS)
        cResultant(cResultant.GetUpperBound(0)).cStand = cStand(cStand.GetUpperBound(0))
        ReDim Preserve cStand(cStand.GetUpperBound(0)).cResultants(IndexS)
        cStand(cStand.GetUpperBound(0)).cResultants(cStand(cStand.GetUpperBound(0)).cResultants.GetUpperBound(0)) = cResultant(cResultant.GetUpperBound(0))
        Dim d As clsResultant = cResultant(cResultant.GetUpperBound(0))
        With d
            .SubPolygon = itm(1).Trim
            ' Under Option Compare Text this Select Case ignores case, so "Delete", "TRUE" and "2"
            ' all mark the resultant deleted. Any value not listed means not deleted.
            Select Case itm(2).Trim
                Case "delete", "2", "true" : .Deleted = eDelete.delete
                Case "recycle", "1" : .Deleted = eDelete.recycle
                Case Else : .Deleted = eDelete.none
            End Select
            .SortID = Convert.ToInt32(itm(3))
            .GrossArea = Convert.ToInt32(itm(4))
            .ExcludeReason = itm(5)
            .ExcluedArea = Convert.ToInt32(itm(6))
            .FutureRoadArea = Convert.ToInt32(itm(7))
            ' Classifier values are stored at the resultant's global index, the same index
            ' SaveResultant finds by reference. FMLB values are passed through FixFMLB first.
            grpFMLB.SetClassifier(FixFMLB(itm(8)), cResultant.GetUpperBound(0), True)
            grpMapsheet.SetClassifier(itm(9), cResultant.GetUpperBound(0), True)
            For iClass As Integer = 0 To cClassifiers.GetUpperBound(0)
                ' Classifiers with no field in the record are left unset for this resultant.
                If itm.GetUpperBound(0) >= 10 + iClass Then
                    cClassifiers(iClass).SetClassifier(itm(10 + iClass), cResultant.GetUpperBound(0), True)
                End If
            Next iClass
            ' i is the index of the last classifier field. The label fields follow it and are read
            ' only when all three are present. With three classifiers, i is 12 and the labels are
            ' itm(13) to itm(15).
            Dim i As Integer = cClassifiers.GetUpperBound(0) + 10
            If itm.GetUpperBound(0) >= i + 3 Then
                .MapLabelX = Convert.ToInt32(itm(i + 1))
                .MapLabelY = Convert.ToInt32(itm(i + 2))
                .encMapLabelOverride = itm(i + 3)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Turns FMLB values into the "FMLB" or "Non FMLB (...)" form. Values starting "Yes" or "FMLB"
    ''' become "FMLB". "Non FMLB (...)" is kept as it is. "No (x)" becomes "Non FMLB (x)". Anything
    ''' else, such as "Park", becomes "Non FMLB (Park)".
    ''' </summary>
    Friend Function FixFMLB(ByVal oldCode As String) As String
        oldCode = oldCode.Trim
        If oldCode.ToUpper.ToUpper.StartsWith("YES") Or oldCode.ToUpper.StartsWith("FMLB") Then Return "FMLB"
        If oldCode.ToUpper.StartsWith("NON FMLB (") Then Return oldCode
        If oldCode.ToUpper.StartsWith("NO (") Then Return oldCode.Replace("No (", "Non FMLB (")
        Select Case oldCode
            ' A value equal to none, or an empty value, counts as FMLB. The match ignores case
            ' because of Option Compare Text.
            Case none, "" : Return "FMLB"
            Case Else : Return "Non FMLB (" & oldCode & ")"
        End Select
    End Function

End Module
