' Prepares input files for VDYP batch runs from the project's yield groups and reads the results
' back into the same yields. CreateVDYProw builds one template row per forest with placeholders.
' CreateVDYPcsv writes the shared header plus one filled row per waiting VDYP yield whose
' utilization code matches, packing the group and yield indices into the feature id.
' CreateVDYPparam writes the parameter file that names the csv, out and err paths held in a cVDYP
' entry. ReadVDYPcsv and ReadVDYPerr read that entry's out and err files, decode the packed ids,
' and store per-age projections and log messages on the matching yields. UpdateIncluded re-sums
' stored species volumes when species inclusion changes.
Option Compare Text
Option Strict On
Module modVDYP
    ''' <summary>
    ''' CreateVDYProw formats REFERENCE_DATE with this under the invariant culture, so day and month
    ''' have no leading zeros and the slashes are literal.
    ''' </summary>
    Friend Const DateFmtVRI As String = "d/M/yyyy"      'converted to vdyp7 format
    Friend Const DateFmtWoodlot As String = "MMMM d, yyyy"
    Friend Const DateFmtYMD As String = "yyyyMMdd"      'converted to vdyp7 format
    Friend Const DateFmtYMDtime As String = "yyyyMMddHHmmssfff"
    Friend Const DateFmtUSA As String = "M/d/yyyy h:mm:ss tt"       'converted to Canada for VDYP7
    Friend Const DateFmtUSAyy As String = "M/d/yy h:mm:ss tt"       'converted to Canada for VDYP7
    Friend Const DateFmtCanada As String = "d/M/yyyy h:mm:ss tt"    'VDYP7 format
    ''' <summary>
    ''' Cache filled by CreateVDYPheader on its first call; an empty value means it has not been
    ''' built yet.
    ''' </summary>
    Friend VDYPheader As String = ""

    ''' <summary>
    ''' Holds one VDYP batch run: csv, out, err and param are file paths that CreateVDYPparam writes
    ''' into the parameter file and that ReadVDYPcsv and ReadVDYPerr read back, and cUtil supplies
    ''' the utilization lines for that file.
    ''' </summary>
    Public Class clsVDYP
        Friend out As String = ""
        Friend csv As String = ""
        Friend [err] As String = ""
        Friend param As String = ""
        Friend cUtil As clsUtilization = Nothing
        Friend sd As Process = Nothing
        Friend count As Integer = -1
        Friend imported As Boolean = False
    End Class
    ''' <summary>
    ''' Starts as an empty array with upper bound -1. The index passed to CreateVDYPparam,
    ''' ReadVDYPcsv and ReadVDYPerr selects an entry, which must already hold its paths.
    ''' </summary>
    Friend cVDYP(-1) As clsVDYP
    Friend VDYP_INI As String = ""
    Friend VDYP_CFG As String = ""
    Friend VDYP_COE As String = ""

    ''' <summary>
    ''' Builds the column list once and caches it in VDYPheader. CreateVDYProw writes its fields in
    ''' this same order, one comma per column, so adding or moving a column here needs the matching
    ''' change there. The last column has no trailing comma.
    ''' </summary>
    Friend Function CreateVDYPheader() As String
        If VDYPheader = "" Then
            Dim sb As New System.Text.StringBuilder
            sb.Append("FEATURE_ID,")             'FIELD1 
            sb.Append("MAP_ID,")                 'FIELD2 
            sb.Append("OPENING_ID,")             'FIELD3 
            sb.Append("OPENING_NUMBER,")         'FIELD4 
            sb.Append("INVENTORY_STANDARD_CD,")  'FIELD5 
            sb.Append("POLYGON_AREA,")           'FIELD6 
            sb.Append("ORG_UNIT_CODE,")          'FIELD7 
            sb.Append("FREE_TO_GROW_IND,")       'FIELD8 
            sb.Append("DISTURBANCE_START_DATE,") 'FIELD9 
            sb.Append("DISTURBANCE_END_DATE,")   'FIELD0 
            sb.Append("DISTURBANCE_METHOD,")     'FIELD1 
            sb.Append("DISTURBANCE_TYPE,")       'FIELD2 
            sb.Append("VRI_DEAD_STEMS_PER_HA,")  'FIELD3 
            sb.Append("SHRUB_HEIGHT,")           'FIELD4 
            sb.Append("SHRUB_CROWN_CLOSURE,")    'FIELD5 
            sb.Append("SHRUB_COVER_PATTERN,")    'FIELD6 
            sb.Append("HERB_COVER_TYPE,")        'FIELD7 
            sb.Append("HERB_COVER_PATTERN,")     'FIELD8 
            sb.Append("HERB_COVER_PCT,")         'FIELD9 
            sb.Append("BRYOID_COVER_PCT,")       'FIELD0 
            sb.Append("STOCKABILITY,")           'FIELD1 
            sb.Append("YIELD_FACTOR,")           'FIELD2 
            sb.Append("ALPINE_DESIGNATION,")     'FIELD3 
            sb.Append("BEC_ZONE_CD,")            'FIELD4 
            sb.Append("NON_PRODUCTIVE_CD,")      'FIELD5 
            sb.Append("NON_PRODUCTIVE_DESCRIPTOR_CD,") 'FIELD6 
            sb.Append("LAYER_SUM_CODE,")         'FIELD7 
            sb.Append("BCLCS_LEVEL_1,")          'FIELD8 
            sb.Append("BCLCS_LEVEL_2,")          'FIELD9 
            sb.Append("BCLCS_LEVEL_3,")          'FIELD0 
            sb.Append("BCLCS_LEVEL_4,")          'FIELD1 
            sb.Append("BCLCS_LEVEL_5,")          'FIELD2 
            sb.Append("REFERENCE_DATE,")         'FIELD3 
            sb.Append("NON_VEG_COUNT,")          'FIELD4 
            sb.Append("NON_VEG_COVER_PATTERN_1,") 'FIELD5 
            sb.Append("NON_VEG_COVER_PCT_1,")    'FIELD6 
            sb.Append("NON_VEG_COVER_TYPE_1,")   'FIELD7 
            sb.Append("NON_VEG_COVER_PATTERN_2,") 'FIELD8 
            sb.Append("NON_VEG_COVER_PCT_2,")    'FIELD9 
            sb.Append("NON_VEG_COVER_TYPE_2,")   'FIELD0 
            sb.Append("NON_VEG_COVER_PATTERN_3,") 'FIELD1 
            sb.Append("NON_VEG_COVER_PCT_3,")    'FIELD2 
            sb.Append("NON_VEG_COVER_TYPE_3,")   'FIELD3 
            sb.Append("LAND_COVER_COUNT,")       'FIELD4 
            sb.Append("LAND_COVER_CLASS_CD_1,")  'FIELD5 
            sb.Append("LAND_COVER_PCT_1,")       'FIELD6 
            sb.Append("LAND_COVER_CLASS_CD_2,")  'FIELD7 
            sb.Append("LAND_COVER_PCT_2,")       'FIELD8 
            sb.Append("LAND_COVER_CLASS_CD_3,")  'FIELD9 
            sb.Append("LAND_COVER_PCT_3,")       'FIELD0 
            ' LAYER_COUNT ends the polygon-level columns; two blocks of matching layer columns
            ' follow, R1 and then RS.
            sb.Append("LAYER_COUNT,")            'FIELD1 
            'Overstory layer 
            sb.Append("R1_LAYER_LEVEL_CD,")      'FIELD2 
            sb.Append("R1_NON_FOREST_DESCRIPTOR,") 'FIELD3 
            sb.Append("R1_EST_SITE_INDEX_SPECIES_CD,") 'FIELD4 
            sb.Append("R1_EST_SITE_INDEX,")      'FIELD5 
            sb.Append("R1_EST_SITE_INDEX_SOURCE_CD,") 'FIELD6 
            sb.Append("R1_CROWN_CLOSURE,")       'FIELD7 
            sb.Append("R1_BASAL_AREA_75,")       'FIELD8 
            sb.Append("R1_VRI_LIVE_STEMS_PER_HA_75,") 'FIELD9 
            sb.Append("R1_TREE_COVER_PATTERN,")  'FIELD0 
            sb.Append("R1_VERTICAL_COMPLEXITY,") 'FIELD1 
            sb.Append("R1_SPECIES_COUNT,")       'FIELD2 
            sb.Append("R1_SPECIES_CD_1,")        'FIELD3 
            sb.Append("R1_SPECIES_PCT_1,")       'FIELD4 
            sb.Append("R1_EST_AGE_SPP1,")        'FIELD5 
            sb.Append("R1_EST_DATA_SOURCE_AGE_CD,") 'FIELD6 
            sb.Append("R1_EST_HEIGHT_SPP1,")     'FIELD7 
            sb.Append("R1_EST_DATA_SOURCE_HEIGHT_CD,") 'FIELD8 
            sb.Append("R1_SPECIES_CD_2,")        'FIELD9 
            sb.Append("R1_SPECIES_PCT_2,")       'FIELD0 
            sb.Append("R1_EST_AGE_SPP2,")        'FIELD1 
            sb.Append("R1_EST_HEIGHT_SPP2,")     'FIELD2 
            sb.Append("R1_SPECIES_CD_3,")        'FIELD3 
            sb.Append("R1_SPECIES_PCT_3,")       'FIELD4 
            sb.Append("R1_SPECIES_CD_4,")        'FIELD5 
            sb.Append("R1_SPECIES_PCT_4,")       'FIELD6 
            sb.Append("R1_SPECIES_CD_5,")        'FIELD7 
            sb.Append("R1_SPECIES_PCT_5,")       'FIELD8 
            sb.Append("R1_SPECIES_CD_6,")        'FIELD9 
            sb.Append("R1_SPECIES_PCT_6,")       'FIELD0 
            sb.Append("R1_ADJ_INPUT_ID,")        'FIELD1 
            sb.Append("R1_LOREY_HEIGHT,")        'FIELD2 
            sb.Append("R1_BASAL_AREA_125,")      'FIELD3 
            sb.Append("R1_VOL_PER_HA_75,")       'FIELD4 
            sb.Append("R1_VOL_PER_HA_125,")      'FIELD5 
            sb.Append("R1_CLOSE_UTIL_VOL_125,")  'FIELD6 
            sb.Append("R1_CLOSE_UTIL_DECAY_VOL_125,") 'FIELD7 
            sb.Append("R1_CLOSE_UTIL_WASTE_VOL_125,") 'FIELD8 
            'Residual layer 
            sb.Append("RS_LAYER_LEVEL_CD,")      'FIELD9 
            sb.Append("RS_NON_FOREST_DESCRIPTOR,") 'FIELD0 
            sb.Append("RS_EST_SITE_INDEX_SPECIES_CD,") 'FIELD1 
            sb.Append("RS_EST_SITE_INDEX,")      'FIELD2 
            sb.Append("RS_EST_SITE_INDEX_SOURCE_CD,") 'FIELD3 
            sb.Append("RS_CROWN_CLOSURE,")       'FIELD4 
            sb.Append("RS_BASAL_AREA_75,")       'FIELD5 
            sb.Append("RS_VRI_LIVE_STEMS_PER_HA_75,") 'FIELD6 
            sb.Append("RS_TREE_COVER_PATTERN,")  'FIELD7 
            sb.Append("RS_VERTICAL_COMPLEXITY,") 'FIELD8 
            sb.Append("RS_SPECIES_COUNT,")       'FIELD9 
            sb.Append("RS_SPECIES_CD_1,")        'FIELD0 
            sb.Append("RS_SPECIES_PCT_1,")       'FIELD1 
            sb.Append("RS_EST_AGE_SPP1,")        'FIELD2 
            sb.Append("RS_EST_DATA_SOURCE_AGE_CD,") 'FIELD3 
            sb.Append("RS_EST_HEIGHT_SPP1,")     'FIELD4 
            sb.Append("RS_EST_DATA_SOURCE_HEIGHT_CD,") 'FIELD5 
            sb.Append("RS_SPECIES_CD_2,")        'FIELD6 
            sb.Append("RS_SPECIES_PCT_2,")       'FIELD7 
            sb.Append("RS_EST_AGE_SPP2,")        'FIELD8 
            sb.Append("RS_EST_HEIGHT_SPP2,")     'FIELD9 
            sb.Append("RS_SPECIES_CD_3,")        'FIELD0 
            sb.Append("RS_SPECIES_PCT_3,")       'FIELD1 
            sb.Append("RS_SPECIES_CD_4,")        'FIELD2 
            sb.Append("RS_SPECIES_PCT_4,")       'FIELD3 
            sb.Append("RS_SPECIES_CD_5,")        'FIELD4 
            sb.Append("RS_SPECIES_PCT_5,")       'FIELD5 
            sb.Append("RS_SPECIES_CD_6,")        'FIELD6 
            sb.Append("RS_SPECIES_PCT_6,")       'FIELD7 
            sb.Append("RS_ADJ_INPUT_ID,")        'FIELD8 
            sb.Append("RS_LOREY_HEIGHT,")        'FIELD9 
            sb.Append("RS_BASAL_AREA_125,")      'FIELD0 
            sb.Append("RS_VOL_PER_HA_75,")       'FIELD1 
            sb.Append("RS_VOL_PER_HA_125,")      'FIELD2 
            sb.Append("RS_CLOSE_UTIL_VOL_125,") 'FIELD3 
            sb.Append("RS_CLOSE_UTIL_DECAY_VOL_125,") 'FIELD1 
            sb.Append("RS_CLOSE_UTIL_WASTE_VOL_125,") 'FIELD2 
            sb.Append("ENTRY_TIMESTAMP,")       'FIELD1 
            sb.Append("ENTRY_USERID,")          'FIELD2 
            sb.Append("UPDATE_TIMESTAMP,")      'FIELD1 
            sb.Append("UPDATE_USERID,")         'FIELD1
            sb.Append("OBJECT_ID")              'FIELD1
            VDYPheader = sb.ToString
        End If
        Return VDYPheader
    End Function

    ''' <summary>
    ''' Appends the header and one row per qualifying yield to sb, and returns how many rows were
    ''' added, not counting the header. A yield group qualifies only if some global forest owns it
    ''' and that forest's utilization code equals UtilCode. The project default code is used instead
    ''' when the forest's code is empty or contains "[". Within a qualifying group, a yield is
    ''' written only when the group is VDYP type and the yield's status is below exporting.
    ''' </summary>
    Friend Function CreateVDYPcsv(ByVal UtilCode As String, ByRef sb As Text.StringBuilder) As Integer
        Dim cntRows As Integer = 0

        ' The header is written first even when no yield qualifies, so the result always has at
        ' least one line.
        sb.AppendLine(CreateVDYPheader)
        For i As Integer = 0 To cYldGrp.GetUpperBound(0)
            Dim cy As clsYldGrp = cYldGrp(i)
            Dim ForestID As Integer = -1
            ' Finds the owning forest by reference. A group that no forest owns is skipped
            ' entirely.
            For g As Integer = 0 To cGlobalForest.GetUpperBound(0)
                If cGlobalForest(g).cYldGrp Is cYldGrp(i) Then ForestID = g : Exit For
            Next
            If ForestID <> -1 Then
                Dim UCode As String = cGlobalForest(ForestID).UtilizCode
                ' Falling back to the default file lets forests without a usable code of their own
                ' join the run for the default utilization.
                If cGlobalForest(ForestID).UtilizCode = "" Or cGlobalForest(ForestID).UtilizCode.Contains("[") Then UCode = cProject.DefaultUtilizationFile.Code
                If UCode = UtilCode Then
                    For yID As Integer = 0 To cy.cYield.GetUpperBound(0)
                        ' Packs the group index and yield index into a 7-digit id; for example,
                        ' group 3 and yield 12 give 0003012. ReadVDYPcsv and ReadVDYPerr split it
                        ' back with Substring(0, 4) and Substring(4, 3), so the round trip holds
                        ' only for indices up to 9999 and 999.
                        Dim VDYPid As String = i.ToString("0000") & yID.ToString("000")
                        If cy.YieldType = eYieldType.VDYP AndAlso cy.cYield(yID).eStatus < modTIPSY.eStatus.exporting Then
                            ' Marks the yield as waiting and clears messages from any earlier run.
                            ' Errors becomes an empty array rather than Nothing, so ReadVDYPerr
                            ' can read its upper bound of -1 and grow it from there.
                            cy.cYield(yID).eStatus = modTIPSY.eStatus.waiting
                            cntRows += 1
                            cy.cYield(yID).Errors = {}
                            cy.cYield(yID).Warnings = {}
                            cy.cYield(yID).Information = ""
                            cy.cYield(yID).Header = ""
                            ' Row holds a template with the same placeholders that CreateVDYProw
                            ' emits. Replace returns new strings, so the template itself stays
                            ' unchanged for the group's next yield.
                            Dim lineRow As String = cy.Row

                            lineRow = lineRow.Replace("{FID}", VDYPid)
                            ' MAP_ID is the feature id followed by four zeros, for example
                            ' 00030120000. ReadVDYPcsv decodes the group and yield from its first
                            ' seven characters.
                            lineRow = lineRow.Replace("{MAPID}", VDYPid & "0000")
                            ' BECSIAGE is read by position: characters 0-3 hold the BEC code, 4-8
                            ' the site index and 9-11 an optional site-index age. The string must
                            ' be at least 9 characters long or Substring throws.
                            lineRow = lineRow.Replace("{BEC}", cy.cYield(yID).BECSIAGE.Substring(0, 4).Trim)
                            lineRow = lineRow.Replace("{SI}", cy.cYield(yID).BECSIAGE.Substring(4, 5).Trim)
                            ' The site index is scaled by ten for the height calculation, so 18.5
                            ' becomes 185. CInt rounds half to even, so 18.25 becomes 182.
                            Dim si As Integer = CInt(CDbl(cy.cYield(yID).BECSIAGE.Substring(4, 5).Trim) * 10)
                            Dim siAge As Integer = 50
                            ' When the age field is absent, the site-index age defaults to 50.
                            If cy.cYield(yID).BECSIAGE.Length >= 12 Then siAge = CInt(cy.cYield(yID).BECSIAGE.Substring(9, 3).Trim)
                            ' calcHeight is read two lines below, so this call must leave it
                            ' holding the height for this yield. It is divided by ten and written
                            ' with one decimal, so 234 gives 23.4.
                            CalcSindexHeight(cGlobalForest(ForestID), si, siAge)
                            lineRow = lineRow.Replace("{SIAGE}", siAge.ToString("0"))
                            lineRow = lineRow.Replace("{SIHT}", (cGlobalForest(ForestID).calcHeight / 10).ToString("0.0"))

                            sb.AppendLine(lineRow)
                        End If
                    Next
                End If
            End If
            cy = Nothing
        Next
        Return cntRows
    End Function

    ''' <summary>
    ''' Builds the template row for one forest in header column order. Values that vary per yield
    ''' are left as the placeholders {FID}, {MAPID}, {BEC}, {SI}, {SIAGE} and {SIHT} for
    ''' CreateVDYPcsv to fill, and most other columns stay empty. Only the R1 layer is described;
    ''' the residual layer carries just its level code. Every comma closes a column, so adding or
    ''' dropping one shifts every later field out of line with the header.
    ''' </summary>
    Friend Function CreateVDYProw(ByVal cForest As clsForest) As String
        Dim sb As New System.Text.StringBuilder
        Dim FIP As clsForest = cForest

        sb.Append("{FID}")          'required
        sb.Append(",")
        sb.Append("{MAPID}")           'required
        sb.Append(",")
        'OPENING_ID
        sb.Append(",")
        'OPENING_NUMBER
        sb.Append(",")
        ' The F or V code follows FIPstart, and the same flag decides below whether basal area and
        ' stems per ha are written.
        If FIP.FIPstart Then
            sb.Append("F")        'required
        Else
            sb.Append("V")        'required
        End If
        sb.Append(",")
        'POLYGON_AREA Area of the polygon (required if OPENING_NUMBER is empty)
        sb.Append(",")
        sb.Append("WLT")         'ORG_UNIT_CODE Current ecodivision (optional)
        sb.Append(",")
        'FREE_TO_GROW_IND 
        sb.Append(",")
        'DISTURBANCE_START_DATE Beginning of disturbance (empty)
        sb.Append(",")
        'required in VDYP defaults to REFERENCE_DATE 
        sb.Append(",")
        'DISTURBANCE_METHOD 
        sb.Append(",")
        '(empty) 
        sb.Append(",")
        'VRI_DEAD_STEMS_PER_HA Reference number of stems per ha (empty)
        sb.Append(",")
        'SHRUB_HEIGHT 
        sb.Append(",")
        'SHRUB_CROWN_CLOSURE 
        sb.Append(",")
        'SHRUB_COVER_PATTERN 
        sb.Append(",")
        'HERB_COVER_TYPE 
        sb.Append(",")
        'HERB_COVER_PATTERN 
        sb.Append(",")
        'HERB_COVER_PCT 
        sb.Append(",")
        'BRYOID_COVER_PCT 
        sb.Append(",")
        'STOCKABILITY 
        sb.Append(",")
        sb.Append(FIP.VAF)      'YIELD_FACTOR 
        sb.Append(",")
        'ALPINE_DESIGNATION 
        sb.Append(",")
        sb.Append("{BEC}")        'BEC_ZONE_CD 
        sb.Append(",")
        'NON_PRODUCTIVE_CD 
        sb.Append(",")
        'NON_PRODUCTIVE_DESCRIPTOR_CD 
        sb.Append(",")
        'LAYER_SUM_CODE 
        sb.Append(",")
        'Empty this field 
        sb.Append(",")
        'Empty this field 
        sb.Append(",")
        'Empty this field 
        sb.Append(",")
        'Empty this field 
        sb.Append(",")
        'Empty this field 
        sb.Append(",")
        'Line 2 
        sb.Append(FIP.dRefDate.ToString(modVDYP.DateFmtVRI, System.Globalization.DateTimeFormatInfo.InvariantInfo))
        sb.Append(",")
        'NON_VEG_COUNT 
        sb.Append(",")
        'NON_VEG_COVER_PATTERN_1 
        sb.Append(",")
        'NON_VEG_COVER_PCT_1 
        sb.Append(",")
        'NON_VEG_COVER_TYPE_1 
        sb.Append(",")
        'NON_VEG_COVER_PATTERN_2 
        sb.Append(",")
        'NON_VEG_COVER_PCT_2 
        sb.Append(",")
        'NON_VEG_COVER_TYPE_2 
        sb.Append(",")
        'NON_VEG_COVER_PATTERN_3 
        sb.Append(",")
        'NON_VEG_COVER_PCT_3 
        sb.Append(",")
        'NON_VEG_COVER_TYPE_3 
        sb.Append(",")
        'LAND_COVER_COUNT 
        sb.Append(",")
        'LAND_COVER_CLASS_CD_1 
        sb.Append(",")
        'LAND_COVER_PCT_1 
        sb.Append(",")
        'LAND_COVER_CLASS_CD_2 
        sb.Append(",")
        'LAND_COVER_PCT_2 
        sb.Append(",")
        'LAND_COVER_CLASS_CD_3 
        sb.Append(",")
        'LAND_COVER_PCT_3 
        sb.Append(",")
        'layer 1 
        sb.Append("1")           'LAYER_COUNT 
        sb.Append(",")
        sb.Append("1")           'layer is an International-style polygon layer.
        sb.Append(",")
        'Should be blank for layer 1. 
        sb.Append(",")
        'Empty this field R1_EST_SITE_INDEX_SPECIES_CD 
        sb.Append(",")
        ' {SI} receives the site index text exactly as it appears in BECSIAGE, not the value
        ' scaled by ten.
        sb.Append("{SI}")       'R1_EST_SITE_INDEX 
        sb.Append(",")
        'R1_EST_SITE_INDEX_SOURCE_CD Empty this field 
        sb.Append(",")
        ' A crown closure of -1 means none was entered. The default is then taken from the leading
        ' species' VDYP species, indexed by the project's coast/interior setting. When there are
        ' no species, or the leading one has no VRI or VDYP mapping, the column stays empty.
        If FIP.CrownClosure = -1 Then
            If FIP.Species.GetUpperBound(0) >= 0 Then
                If FIP.Species(0).SpecVRI Is Nothing OrElse FIP.Species(0).SpecVRI.cSpecVDYP Is Nothing Then
                ElseIf FIP.Species(0).SpecVRI.cSpecVDYP IsNot Nothing Then
                    sb.Append(FIP.Species(0).SpecVRI.cSpecVDYP.defaultCrownClosure(CInt(cProject.CoastInterior)))         'R1_CROWN_CLOSURE 
                End If
            End If
        Else
            sb.Append(FIP.CrownClosure)         'R1_CROWN_CLOSURE 
        End If
        sb.Append(",")
        ' Basal area is held in tenths, so 325 is written as 32.5. It and stems per ha are written
        ' only for V-standard rows.
        If Not FIP.FIPstart Then sb.Append(FIP.RefBasalAreax10 / 10)  'R1_BASAL_AREA_75 REF_BASAL_AREAx10/10   
        sb.Append(",")
        If Not FIP.FIPstart Then sb.Append(FIP.RefStemsHa)            'R1_VRI_LIVE_STEMS_PER_HA_75 REF_STEMS_HA 
        sb.Append(",")
        'R1_TREE_COVER_PATTERN 
        sb.Append(",")
        'R1_VERTICAL_COMPLEXITY 
        sb.Append(",")
        ' Counts every entry in Species, including Nothing entries and any past the six species
        ' columns written below.
        sb.Append((FIP.Species.GetUpperBound(0) + 1).ToString) 'R1_SPECIES_COUNT 
        sb.Append(",")
        ' Each species code column stays empty when the species, its VRI mapping or its VDYP
        ' mapping is Nothing. The percent columns only need the species itself, so a percent can
        ' appear without a code.
        If FIP.Species.GetUpperBound(0) >= 0 Then
            If FIP.Species(0) Is Nothing Then
            ElseIf FIP.Species(0).SpecVRI Is Nothing Then
            ElseIf FIP.Species(0).SpecVRI.cSpecVDYP Is Nothing Then
            Else
                sb.Append(FIP.Species(0).SpecVRI.cSpecVDYP.Code) 'R1_SPECIES_CD_1 
            End If
        End If
        sb.Append(",")
        If FIP.Species.GetUpperBound(0) >= 0 Then
            If FIP.Species(0) Is Nothing Then
            Else
                sb.Append(FIP.Species(0).Percent)             'R1_SPECIES_PCT_1 
            End If
        End If
        sb.Append(",")
        ' Only the leading species gets an age and a height, taken from the site-index age and the
        ' computed height; both data source codes are fixed at 0.
        sb.Append("{SIAGE}")      'R1_EST_AGE_SPP1 
        sb.Append(",")
        sb.Append("0")            'R1_EST_DATA_SOURCE_AGE_CD 
        sb.Append(",")
        sb.Append("{SIHT}")       'R1_EST_HEIGHT_SPP1 
        sb.Append(",")
        sb.Append("0")            'R1_EST_DATA_SOURCE_HEIGHT_CD 
        sb.Append(",")
        If FIP.Species.GetUpperBound(0) >= 1 Then
            If FIP.Species(1) Is Nothing Then
            ElseIf FIP.Species(1).SpecVRI Is Nothing Then
            ElseIf FIP.Species(1).SpecVRI.cSpecVDYP Is Nothing Then
            Else
                sb.Append(FIP.Species(1).SpecVRI.cSpecVDYP.Code) 'R1_SPECIES_CD_2 
            End If
        End If
        sb.Append(",")
        If FIP.Species.GetUpperBound(0) >= 1 Then
            If FIP.Species(1) Is Nothing Then
            Else
                sb.Append(FIP.Species(1).Percent)             'R1_SPECIES_PCT_2 
            End If
        End If
        sb.Append(",")
        'R1_EST_AGE_SPP2 
        sb.Append(",")
        'R1_EST_HEIGHT_SPP2 
        sb.Append(",")
        If FIP.Species.GetUpperBound(0) >= 2 Then
            If FIP.Species(2) Is Nothing Then
            ElseIf FIP.Species(2).SpecVRI Is Nothing Then
            ElseIf FIP.Species(2).SpecVRI.cSpecVDYP Is Nothing Then
            Else
                sb.Append(FIP.Species(2).SpecVRI.cSpecVDYP.Code) 'R1_SPECIES_CD_3 
            End If
        End If
        sb.Append(",")
        If FIP.Species.GetUpperBound(0) >= 2 Then
            If FIP.Species(2) Is Nothing Then
            Else
                sb.Append(FIP.Species(2).Percent)             'R1_SPECIES_PCT_3 
            End If
        End If
        sb.Append(",")
        If FIP.Species.GetUpperBound(0) >= 3 Then
            If FIP.Species(3) Is Nothing Then
            ElseIf FIP.Species(3).SpecVRI Is Nothing Then
            ElseIf FIP.Species(3).SpecVRI.cSpecVDYP Is Nothing Then
            Else
                sb.Append(FIP.Species(3).SpecVRI.cSpecVDYP.Code) 'R1_SPECIES_CD_4 
            End If
        End If
        sb.Append(",")
        If FIP.Species.GetUpperBound(0) >= 3 Then
            If FIP.Species(3) Is Nothing Then
            Else
                sb.Append(FIP.Species(3).Percent)             'R1_SPECIES_PCT_4 
            End If
        End If
        sb.Append(",")
        If FIP.Species.GetUpperBound(0) >= 4 Then
            If FIP.Species(4) Is Nothing Then
            ElseIf FIP.Species(4).SpecVRI Is Nothing Then
            ElseIf FIP.Species(4).SpecVRI.cSpecVDYP Is Nothing Then
            Else
                sb.Append(FIP.Species(4).SpecVRI.cSpecVDYP.Code) 'R1_SPECIES_CD_5 
            End If
        End If
        sb.Append(",")
        If FIP.Species.GetUpperBound(0) >= 4 Then
            If FIP.Species(4) Is Nothing Then
            Else
                sb.Append(FIP.Species(4).Percent)             'R1_SPECIES_PCT_5 
            End If
        End If
        sb.Append(",")
        If FIP.Species.GetUpperBound(0) >= 5 Then
            If FIP.Species(5) Is Nothing Then
            ElseIf FIP.Species(5).SpecVRI Is Nothing Then
            ElseIf FIP.Species(5).SpecVRI.cSpecVDYP Is Nothing Then
            Else
                sb.Append(FIP.Species(5).SpecVRI.cSpecVDYP.Code) 'R1_SPECIES_CD_6 
            End If
        End If
        sb.Append(",")
        If FIP.Species.GetUpperBound(0) >= 5 Then
            If FIP.Species(5) Is Nothing Then
            Else
                sb.Append(FIP.Species(5).Percent)             'R1_SPECIES_PCT_6 
            End If
        End If
        sb.Append(",")
        'R1_ADJ_INPUT_ID 
        sb.Append(",")
        'R1_LOREY_HEIGHT 
        sb.Append(",")
        'R1_BASAL_AREA_125 
        sb.Append(",")
        'R1_VOL_PER_HA_75 
        sb.Append(",")
        'R1_VOL_PER_HA_125 
        sb.Append(",")
        'R1_CLOSE_UTIL_VOL_125 
        sb.Append(",")
        'R1_CLOSE_UTIL_DECAY_VOL_125 
        sb.Append(",")
        'R1_CLOSE_UTIL_WASTE_VOL_125 
        sb.Append(",")
        'layer S 
        sb.Append("0")          'Residual layer 
        sb.Append(",")
        'RS_NON_FOREST_DESCRIPTOR 
        sb.Append(",")
        'RS_EST_SITE_INDEX_SPECIES_CD 
        sb.Append(",")
        'RS_EST_SITE_INDEX 
        sb.Append(",")
        'RS_EST_SITE_INDEX_SOURCE_CD 
        sb.Append(",")
        'RS_CROWN_CLOSURE 
        sb.Append(",")
        'RS_BASAL_AREA_75 
        sb.Append(",")
        'RS_VRI_LIVE_STEMS_PER_HA_75 
        sb.Append(",")
        'RS_TREE_COVER_PATTERN 
        sb.Append(",")
        'RS_VERTICAL_COMPLEXITY 
        sb.Append(",")
        'RS_SPECIES_COUNT 
        sb.Append(",")
        'RS_SPECIES_CD_1 
        sb.Append(",")
        'RS_SPECIES_PCT_1 
        sb.Append(",")
        'RS_EST_AGE_SPP1 
        sb.Append(",")
        'RS_EST_DATA_SOURCE_AGE_CD 
        sb.Append(",")
        'RS_EST_HEIGHT_SPP1 
        sb.Append(",")
        'RS_EST_DATA_SOURCE_HEIGHT_CD 
        sb.Append(",")
        'RS_SPECIES_CD_2 
        sb.Append(",")
        'RS_SPECIES_PCT_2 
        sb.Append(",")
        'RS_EST_AGE_SPP2 
        sb.Append(",")
        'RS_EST_HEIGHT_SPP2 
        sb.Append(",")
        'RS_SPECIES_CD_3 
        sb.Append(",")
        'RS_SPECIES_PCT_3 
        sb.Append(",")
        'RS_SPECIES_CD_4 
        sb.Append(",")
        'RS_SPECIES_PCT_4 
        sb.Append(",")
        'RS_SPECIES_CD_5 
        sb.Append(",")
        'RS_SPECIES_PCT_5 
        sb.Append(",")
        'RS_SPECIES_CD_6 
        sb.Append(",")
        'RS_SPECIES_PCT_6 
        sb.Append(",")
        'RS_ADJ_INPUT_ID 
        sb.Append(",")
        'RS_LOREY_HEIGHT 
        sb.Append(",")
        'RS_BASAL_AREA_125 
        sb.Append(",")
        'RS_VOL_PER_HA_75 
        sb.Append(",")
        'RS_VOL_PER_HA_125 
        sb.Append(",")
        'RS_CLOSE_UTIL_VOL_125 
        sb.Append(",")
        'RS_CLOSE_UTIL_DECAY_VOL_125 
        sb.Append(",")
        'RS_CLOSE_UTIL_WASTE_VOL_125 
        sb.Append(",")
        'ENTRY_TIMESTAMP 
        sb.Append(",")
        'ENTRY_USERID 
        sb.Append(",")
        'UPDATE_TIMESTAMP 
        sb.Append(",")
        'UPDATE_USERID 
        sb.Append(",")
        ' OBJECT_ID repeats the packed group/yield id used for FEATURE_ID.
        sb.Append("{FID}")           'OBJECT_ID 
        Return sb.ToString
    End Function

    ''' <summary>
    ''' Reads one fixed-width field. cols holds column start offsets, and field id spans from
    ''' cols(id) up to cols(id + 1), so cols needs one more entry than the highest id read. Text
    ''' that gIsNumeric rejects gives 0.
    ''' </summary>
    Private Function GetVDYPdbl(ByRef ln As String, ByRef cols() As Integer, id As Integer) As Double
        Dim s As String = ln.Substring(cols(id), cols(id + 1) - cols(id)).Trim
        If gIsNumeric(s) Then
            Return CDbl(s)
        Else : Return 0
        End If
    End Function

    ''' <summary>
    ''' For each yield of the forest's group that has rows, copies every species' Included flag from
    ''' the forest and rebuilds each age row's total and deciduous volume from the stored
    ''' per-species volumes. It uses the same rule as ReadVDYPcsv: only included species with a VRI
    ''' mapping that is not non-commercial count, and deciduous ones also add to the deciduous
    ''' total. Species are matched by position, up to the shorter of the two lists. A null forest,
    ''' or one without a yield group, is left alone.
    ''' </summary>
    Friend Sub UpdateIncluded(cForest As clsForest)
        If cForest Is Nothing Then Exit Sub
        If cForest.cYldGrp Is Nothing Then Exit Sub

        For y As Integer = 0 To cForest.cYldGrp.cYield.GetUpperBound(0)
            With cForest.cYldGrp.cYield(y)
                For r As Integer = 0 To .cSpecData.GetUpperBound(0)
                    ' Totals are rebuilt from zero, so repeated calls give the same result.
                    .cSpecData(r).VolumeTotx10 = 0 'reset
                    .cSpecData(r).VolumeDecx10 = 0 'reset
                    For s As Integer = 0 To Math.Min(.cSpecies.GetUpperBound(0), cForest.Species.GetUpperBound(0))
                        If cForest.Species(s) IsNot Nothing And .cSpecies(s) IsNot Nothing Then
                            .cSpecies(s).Included = cForest.Species(s).Included
                            If .cSpecies(s).Included Then
                                If .cSpecies(s).SpecVRI Is Nothing OrElse .cSpecies(s).SpecVRI.NonCommercial Then
                                Else
                                    .cSpecData(r).VolumeTotx10 += .cSpecData(r).SpecVolx10(s)
                                    If .cSpecies(s).SpecVRI.Deciduous Then .cSpecData(r).VolumeDecx10 += .cSpecData(r).SpecVolx10(s)
                                End If
                            End If
                        End If
                    Next
                Next
            End With
        Next

    End Sub

    ''' <summary>
    ''' Imports the yield table named by cVDYP(i).out. The header row maps each wanted column name
    ''' to its position in cols; a name that is missing leaves its slot at 0, so that field reads
    ''' the first column. Data rows are grouped by MAP_ID, and each new id starts a fresh row array
    ''' for its yield. The rows of one polygon must be adjacent, because meeting an id again after
    ''' another one reallocates that yield's data and drops its earlier rows.
    ''' </summary>
    Friend Sub ReadVDYPcsv(ByVal i As Integer)
        Dim cols(14) As Integer
        ' A missing output file only adds a message, and every yield keeps its current status.
        If Not IO.File.Exists(cVDYP(i).out) Then AddMsg("File not found: " & cVDYP(i).out, eMsgTyp.err, True) : Exit Sub
        Dim lines() As String = IO.File.ReadAllLines(cVDYP(i).out)

        ' Header names are trimmed and upper-cased before they are matched.
        Dim headerline() As String = lines(0).Split(CChar(","))
        For j As Integer = 0 To headerline.GetUpperBound(0)
            Dim itm As String = headerline(j).Trim.ToUpper
            If itm = "TABLE_NUM" Then cols(0) = j '        As eVDYPout = 0
            If itm = "MAP_ID" Then cols(1) = j '     As eVDYPout = 1
            If itm = "POLYGON_ID" Then cols(2) = j '        As eVDYPout = 2
            If itm = "PRJ_TOTAL_AGE" Then cols(3) = j '     As eVDYPout = 3
            If itm = "PRJ_DOM_HT" Then cols(4) = j '        As eVDYPout = 4
            If itm = "PRJ_DIAMETER" Then cols(5) = j '      As eVDYPout = 5
            If itm = "PRJ_TPH" Then cols(6) = j '       As eVDYPout = 6
            If itm = "PRJ_BA" Then cols(7) = j '        As eVDYPout = 7
            If itm = "PRJ_VOL_DWB" Then cols(8) = j '       As eVDYPout = 8
            If itm = "PRJ_SP1_VOL_DWB" Then cols(9) = j '       As eVDYPout = 9
            If itm = "PRJ_SP2_VOL_DWB" Then cols(10) = j '       As eVDYPout = 10
            If itm = "PRJ_SP3_VOL_DWB" Then cols(11) = j '       As eVDYPout = 11
            If itm = "PRJ_SP4_VOL_DWB" Then cols(12) = j '       As eVDYPout = 12
            If itm = "PRJ_SP5_VOL_DWB" Then cols(13) = j '       As eVDYPout = 13
            If itm = "PRJ_SP6_VOL_DWB" Then cols(14) = j '       As eVDYPout = 14
        Next
        Dim fid As Integer = -1
        Dim sn As Integer = -1
        Dim g As Integer
        Dim y As Integer
        For j As Integer = 1 To lines.GetUpperBound(0)
            Dim cl() As String = lines(j).Split(CChar(","))
            ' MAP_ID may be quoted, so the quotes are stripped first. The integer form is used
            ' only to detect a change of polygon, while the string keeps its leading zeros for the
            ' Substring decode.
            Dim FID1 As String = cl(cols(eVDYPout.MAP_ID)).Replace("""", "")
            Dim FID2 As Integer = CInt(FID1)
            If Not FID2 = fid Then
                If fid <> -1 Then
                    ' Closes the previous polygon: cSpecData is shrunk to the sn + 1 rows actually
                    ' filled, the yield is marked Complete and the project change is recorded.
                    ReDim Preserve cYldGrp(g).cYield(y).cSpecData(sn)
                    cYldGrp(g).cYield(y).eStatus = eStatus.Complete : cProject.dLastChanged = Now : cProject.tmpNumChanges += 1
                End If
                ' Reverses the packing done in CreateVDYPcsv; for example, 00030120000 gives group
                ' 3 and yield 12.
                g = CInt(FID1.Substring(0, 4))
                y = CInt(FID1.Substring(4, 3))
                ' The 301 slots match the 0-300 age range at one-year steps set in
                ' CreateVDYPparam. Any earlier rows for this yield are discarded.
                ReDim cYldGrp(g).cYield(y).cSpecData(300)
                sn = -1
                cYldGrp(g).cYield(y).eStatus = eStatus.importing
                fid = FID2
            End If
            sn += 1
            ' A polygon with more rows than slots grows the array by 50, and the close-out trims
            ' the excess.
            If sn > cYldGrp(g).cYield(y).cSpecData.GetUpperBound(0) Then
                ReDim Preserve cYldGrp(g).cYield(y).cSpecData(cYldGrp(g).cYield(y).cSpecData.GetUpperBound(0) + 50)
            End If
            cYldGrp(g).cYield(y).cSpecData(sn) = New clsSpecData
            cYldGrp(g).cYield(y).ModelVersion = VersionVDYP
            cYldGrp(g).cYield(y).RunDate = Now
            ' Age is parsed without a numeric check, so every row must carry a whole-number age or
            ' CInt throws.
            cYldGrp(g).cYield(y).cSpecData(sn).Age = CInt(cl(cols(eVDYPout.PRJ_TOTAL_AGE)))  'PRJ_TOTAL_AGE,
            ' Heights are held in hundredths, so 23.47 becomes 2347. A non-numeric height leaves
            ' the field at its default.
            If gIsNumeric(cl(cols(eVDYPout.PRJ_DOM_HT))) Then cYldGrp(g).cYield(y).cSpecData(sn).Heightx100 = CInt(CDbl(cl(cols(eVDYPout.PRJ_DOM_HT))) * 100) 'PRJ_DOM_HT,
            Dim v As Integer = 0
            ' Total volume is converted to tenths, so 5.8250003 becomes 58 after rounding.
            ' Diameter, basal area and stems per ha are read only when this volume is positive,
            ' scaled by 10, 100 and 10.
            If gIsNumeric(cl(cols(eVDYPout.PRJ_VOL_DWB))) Then v = CInt(CDbl(cl(cols(eVDYPout.PRJ_VOL_DWB))) * 10)
            If v > 0 Then
                cYldGrp(g).cYield(y).cSpecData(sn).DBHx10 = CInt(CDbl(cl(cols(eVDYPout.PRJ_DIAMETER))) * 10) 'PRJ_DIAMETER,
                cYldGrp(g).cYield(y).cSpecData(sn).BasalAreax100 = CInt(CDbl(cl(cols(eVDYPout.PRJ_BA))) * 100) 'PRJ_BA,
                cYldGrp(g).cYield(y).cSpecData(sn).TPHx10 = CInt(CDbl(cl(cols(eVDYPout.PRJ_TPH))) * 10) 'PRJ_TPH,
            End If
            ' PRJ_VOL_DWB serves only as the test above. The stored totals are rebuilt from
            ' species volumes so that excluded and non-commercial species drop out.
            cYldGrp(g).cYield(y).cSpecData(sn).VolumeTotx10 = 0 'PRJ_VOL_DWB,
            cYldGrp(g).cYield(y).cSpecData(sn).VolumeDecx10 = 0 'PRJ_VOL_DWB,
            ' The species volume slots are consecutive in eVDYPout, so PRJ_SP1_VOL_DWB + s
            ' addresses species s; at most six species are read.
            For s As Integer = 0 To Math.Min(5, cYldGrp(g).cYield(y).cSpecies.GetUpperBound(0))
                If cYldGrp(g).cYield(y).cSpecies(s) IsNot Nothing Then
                    With cYldGrp(g).cYield(y).cSpecies(s)
                        Dim vol As Integer = 0
                        ' A blank or non-numeric species volume counts as 0.
                        If gIsNumeric(cl(cols(eVDYPout.PRJ_SP1_VOL_DWB + s))) Then vol = CInt(CDbl(cl(cols(eVDYPout.PRJ_SP1_VOL_DWB + s))) * 10)
                        If .Included Then
                            If .SpecVRI Is Nothing OrElse .SpecVRI.NonCommercial Then
                            Else
                                cYldGrp(g).cYield(y).cSpecData(sn).VolumeTotx10 += vol 'PRJ_VOL_DWB, 
                                If .SpecVRI.Deciduous Then cYldGrp(g).cYield(y).cSpecData(sn).VolumeDecx10 += vol 'PRJ_VOL_DWB,
                            End If
                        End If
                        ' Every species volume is kept even when the species is excluded, so
                        ' UpdateIncluded can re-sum the totals later without reading the file
                        ' again.
                        cYldGrp(g).cYield(y).cSpecData(sn).SpecVolx10(s) = vol 'PRJ_VOL_DWB,
                    End With
                End If
            Next
        Next
        ' Closes the last polygon, which the loop leaves open. When there are no data rows, fid
        ' stays -1 and nothing changes.
        If fid <> -1 Then
            ReDim Preserve cYldGrp(g).cYield(y).cSpecData(sn)
            cYldGrp(g).cYield(y).eStatus = eStatus.Complete : cProject.dLastChanged = Now : cProject.tmpNumChanges += 1
        End If

    End Sub

    Friend Sub ReadVDYPerr(ByVal i As Integer)
        Dim lines() As String = IO.File.ReadAllLines(cVDYP(i).err)
        For j As Integer = 0 To lines.GetUpperBound(0)
            ' Checking Length > 74 first keeps Substring(32, 42) in range. These two message kinds
            ' are dropped before anything else is done with the line.
            If lines(j).Length > 74 AndAlso (lines(j).Substring(32, 42) = "INVALIDSITEINFO - Height 0.0 at Projection" OrElse lines(j).Substring(32, 42) = "SPECIESNOTFOUND - Projected data for speci") Then Continue For
            If lines(j).Length > 32 Then
                Dim FIDstr As String = lines(j).Substring(4, 7)
                If FIDstr.Trim = "" Then
                    AddMsg(lines(j).Trim, eMsgTyp.info, True)
                Else
                    Dim g As Integer = CInt(FIDstr.Substring(0, 4))
                    Dim y As Integer = CInt(FIDstr.Substring(4, 3))
                    Dim State As String = lines(j).Substring(30, 1)
                    If State = "E" Then
                        ' Grows Errors by one slot. This relies on CreateVDYPcsv having reset it
                        ' to an empty array, so the first error lands at index 0.
                        ReDim Preserve cYldGrp(g).cYield(y).Errors(cYldGrp(g).cYield(y).Errors.GetUpperBound(0) + 1)
                        cYldGrp(g).cYield(y).Errors(cYldGrp(g).cYield(y).Errors.GetUpperBound(0)) = lines(j).Substring(32)
                    ElseIf State = "I" Then
                        cYldGrp(g).cYield(y).Information &= lines(j).Substring(32) & vbCrLf
                    Else
                        cYldGrp(g).cYield(y).Header &= vbCrLf & lines(j)
                    End If
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Copies the top-level files matching Pattern from FromPath to ToPath, overwriting any that
    ''' exist. When ToPath already exists, the copy happens only if modWoodlot.VersionDate is newer
    ''' than the date stored under SamplesVersionDate in rgkWoodlot, and the current version date is
    ''' stored after copying. Each target name is built by cutting FromPath's length off the source
    ''' path and appending the rest to ToPath, so both paths must end alike, either both with a
    ''' separator or both without.
    ''' </summary>
    Friend Sub CopyFolder(ByVal FromPath As String, ByVal ToPath As String, Optional ByVal Pattern As String = "*.*")
        If Not IO.Directory.Exists(ToPath) Then
            IO.Directory.CreateDirectory(ToPath)
        Else
            Dim VersionDateTXT As String = rgkWoodlot.GetValue("SamplesVersionDate", "").ToString
            Dim SamplesVersionDate As Date = #1/1/1900#
            ' When parsing fails, TryParseExact sets the date to DateTime.MinValue, so a missing
            ' or unreadable stored value lets the copy go ahead.
            Date.TryParseExact(VersionDateTXT, "MMM d, yyyy", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.AdjustToUniversal, SamplesVersionDate)
            If modWoodlot.VersionDate <= SamplesVersionDate Then Exit Sub   'only copy once per Woodlot version.
        End If
        For Each _Files As String In IO.Directory.GetFiles(FromPath, Pattern)
            IO.File.Copy(_Files, ToPath & _Files.Substring(FromPath.Length), True)
        Next
        rgkWoodlot.SetValue("SamplesVersionDate", modWoodlot.VersionDate.ToString("MMM d, yyyy"))
    End Sub

    ''' <summary>
    ''' Writes the parameter file at cVDYP(i).param, one option per line. It names the ini and
    ''' config files, dcsv input from the csv path, CSV yield-table output to out, and the log to
    ''' err. The utilization lines come from cVDYP(i).cUtil, which must be set. Ages 0 to 300 in
    ''' one-year steps match the array size that ReadVDYPcsv allocates per polygon.
    ''' </summary>
    Friend Sub CreateVDYPparam(ByVal i As Integer, Optional debug As Boolean = False)
        Dim ln As New Text.StringBuilder
        ln.AppendLine("-ini " & VDYP_INI)
        ln.AppendLine("-c " & VDYP_CFG)
        ln.AppendLine("-ifmt dcsv")
        ln.AppendLine("-i " & cVDYP(i).csv)
        ln.AppendLine("-ofmt CSVYieldTable")
        ln.AppendLine("-o " & cVDYP(i).out)
        ln.AppendLine("-e " & cVDYP(i).err)
        ln.AppendLine("-v7save no")
        If debug Then
            ' pathTemp is joined without a separator, so it must already end with one.
            ln.AppendLine("-d " & pathTemp & "Debug")
            ln.AppendLine("-dbg Yes")
        Else
            ln.AppendLine("-dbg No")
        End If
        ' The utilization lines are copied unchanged between the fixed options.
        For j As Integer = 0 To cVDYP(i).cUtil.lines.GetUpperBound(0)
            ln.AppendLine(cVDYP(i).cUtil.lines(j))
        Next
        ln.AppendLine("-back Yes")
        ln.AppendLine("-agestart 0")
        ln.AppendLine("-ageend 300")
        ln.AppendLine("-inc 1")
        ln.AppendLine("-includeprojmode yes")
        ln.AppendLine("-progressFrequency Polygon")
        ln.AppendLine("-projectedByLayer Yes")
        ln.AppendLine("-projectedBySpecies Yes")
        ln.AppendLine("-projectedVolumes Yes")
        ln.AppendLine("-projectedBiomass No")
        ln.AppendLine("-allowbatphsub F")

        IO.File.WriteAllText(cVDYP(i).param, ln.ToString)
    End Sub

    ''' <summary>
    ''' These are slots of the cols array in ReadVDYPcsv, not positions in the file. The six species
    ''' volume entries must stay consecutive because the code adds the species index to
    ''' PRJ_SP1_VOL_DWB, and upperbound matches the last index of cols.
    ''' </summary>
    Public Enum eVDYPout
        TABLE_NUM = 0       '001PLT0001001
        MAP_ID = 1          '001PLT0001001
        POLYGON_ID = 2      '1
        PRJ_TOTAL_AGE = 3   '100
        PRJ_DOM_HT = 4      '""
        PRJ_DIAMETER = 5    '""
        PRJ_TPH = 6         '""
        PRJ_BA = 7          '""
        PRJ_VOL_DWB = 8     '5.8250003
        PRJ_SP1_VOL_DWB = 9 '5.8250003
        PRJ_SP2_VOL_DWB = 10 '""
        PRJ_SP3_VOL_DWB = 11 '""
        PRJ_SP4_VOL_DWB = 12 '""
        PRJ_SP5_VOL_DWB = 13 '""
        PRJ_SP6_VOL_DWB = 14 '""
        upperbound = 14
    End Enum


End Module
