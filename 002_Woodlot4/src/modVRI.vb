' Defines the fixed column layout of polygon inventory records, loads the code lists behind those
' columns, builds the pick lists, and turns a record's fields into display text. LoadCodes must
' run first: it fills cCode from a text file and sets ColCodeIdx so each column position points at
' its code list, and SetupLists then reads ColCodeIdx when it builds cLists. sVRIVar, eVRI and the
' numeric positions in LoadCodes share one column order, so changing one means changing the others
' the same way. GetColumnVRI formats single fields, the two volume functions total per-species
' volumes grouped by species ids, and PutColumnVRI refuses writes. Option Compare Text makes every
' string equality test in the module case-insensitive.
Option Compare Text
Option Explicit On
Option Strict On

Module modVRI
    ''' <summary>
    ''' Column names in eVRI order, so an eVRI value or a ColCodeIdx position picks the matching
    ''' name. There are 80 entries, indices 0 to 79, and the last one lines up with eVRI.last.
    ''' Reordering one list without the other misaligns code-list lookups and column names.
    ''' </summary>
    Friend sVRIVar() As String = _
        {"FEATURE_ID", "MAP_ID", "POLY_ID", "POLY_AREA", "BEC_ZONE", "BEC_SZONE", "BEC_VAR", _
         "FMLB", "REF_DATE", "BCLCS_LV_1", "BCLCS_LV_2", "BCLCS_LV_3", "BCLCS_LV_4", "BCLCS_LV_5", _
         "NP_DESC", "NFOR_DESC", "NVEG_TYP_1", "NVEG_PCT_1", "NVEG_TYP_2", "NVEG_PCT_2", "NVEG_TYP_3", "NVEG_PCT_3", _
         "PROJ_DATE", "PROJ_AGE_1", "PROJ_HT_1", "BASAL_AREA", "LIVE_STEMS", "DEAD_STEMS", "CR_CLOSURE", "SITE_INDEX", _
         "EST_SI", "EST_SI_SPC", "SI_DATA_CD", _
         "SPEC_CD_1", "SPEC_PCT_1", "SPEC_CD_2", "SPEC_PCT_2", "SPEC_CD_3", "SPEC_PCT_3", _
         "SPEC_CD_4", "SPEC_PCT_4", "SPEC_CD_5", "SPEC_PCT_5", "SPEC_CD_6", "SPEC_PCT_6", _
         "C_I_CODE", "INV_STD_CD", "OPEN_NUM", "DEAD_PCT", _
         "LVLTOT_125", "LVLTOT_175", _
         "LVLSP1_125", "LVLSP1_175", "LVLSP2_125", "LVLSP2_175", "LVLSP3_125", "LVLSP3_175", _
         "LVLSP4_125", "LVLSP4_175", "LVLSP5_125", "LVLSP5_175", "LVLSP6_125", "LVLSP6_175", _
         "DVLTOT_125", "DVLTOT_175", _
         "DVLSP1_125", "DVLSP1_175", "DVLSP2_125", "DVLSP2_175", "DVLSP3_125", "DVLSP3_175", _
         "DVLSP4_125", "DVLSP4_175", "DVLSP5_125", "DVLSP5_175", "DVLSP6_125", "DVLSP6_175", _
         "FULL_LABEL", "LBL_CTR_X", "LBL_CTR_Y"}

    ''' <summary>
    ''' Fills cLists with sixteen pick lists in slots 0 to 15: fixed lists in slots 0 to 9 and one
    ''' species list per species column in slots 10 to 15. It also reads cUtilization and cSpecVRI,
    ''' so both must already hold arrays when it runs.
    ''' </summary>
    Friend Sub SetupLists()
        ' ReDim without Preserve discards lists from an earlier call, so calling this again
        ' rebuilds every slot.
        ReDim cLists(15)

        cLists(0) = New clsLists(eColumn.YieldMeth, sYieldTypeCode, sYieldTypeNames, False)


        cLists(1) = New clsLists(eColumn.SECTIONsilviculture, sSilviCode, sSilviName, False)

        cLists(2) = New clsLists(eColumn.UtilizationFile)
        ' Items are sized to cUtilization's upper bound, so each utilization entry becomes exactly
        ' one item; an empty cUtilization gives an empty item array.
        ReDim cLists(2).cItems(cUtilization.GetUpperBound(0))
        For I = 0 To cUtilization.GetUpperBound(0)
            cLists(2).cItems(I) = New clsItem(cUtilization(I).Code, cUtilization(I).Name)
        Next

        cLists(3) = New clsLists(eColumn.PCMeth, sPCmethCode, sPCmeth, False)

        cLists(4) = New clsLists(eColumn.Regen, sRegen, Nothing, False)

        ' Stocking classes are a literal list of six codes with no descriptions.
        cLists(5) = New clsLists(eColumn.StockClass, New String() {"0", "1", "2", "3", "4", "R"}, Nothing, False)

        cLists(6) = New clsLists(eColumn.Mapsheet, grpMapsheet)

        cLists(7) = New clsLists(eColumn.FMLB, grpFMLB)


        ' Requires LoadCodes to have run and found BEC_ZONE_CODE. Otherwise ColCodeIdx(eCodes.BEC) is -1 or
        ' unset.
        cLists(8) = New clsLists(eColumn.BEC, cCode(ColCodeIdx(eCodes.BEC)).cItem)

        cLists(9) = New clsLists(eColumn.SECTIONforest)


        'SpecCode Lists
        Dim specCd(cSpecVRI.GetUpperBound(0)) As String
        Dim specDesc(cSpecVRI.GetUpperBound(0)) As String
        For I = 0 To cSpecVRI.GetUpperBound(0)
            specCd(I) = cSpecVRI(I).Code
            specDesc(I) = cSpecVRI(I).Name
        Next

        For I As Integer = 0 To 5
            ' The six species columns are taken as the consecutive eColumn values SpCd1 to SpCd6, one
            ' per species slot. All six share the same code and name arrays.
            cLists(10 + I) = New clsLists(CType(eColumn.SpCd1 + I, eColumn), specCd, specDesc, False)
            ' Only the species lists set ShowCode in this method.
            cLists(10 + I).ShowCode = True
        Next


    End Sub

    ''' <summary>
    ''' Reads a code file into cCode, then records in ColCodeIdx which cCode list serves each column
    ''' position. Lines are trimmed; blank lines and lines starting with an apostrophe are skipped;
    ''' a line starting with "[" opens a new list named by the text between its first and last
    ''' characters; any other line is a tab-separated code and description added to the newest list.
    ''' Example: "[FMLB]" followed by "X&lt;tab&gt;Some text" gives a list named FMLB with one item.
    ''' </summary>
    Friend Sub LoadCodes(ByVal filename As String)
        'Load Codes
        Dim sIn() As String = System.IO.File.ReadAllLines(filename)

        For I As Integer = 0 To sIn.GetUpperBound(0)
            Dim s As String = sIn(I).Trim
            If s = "" Then Continue For
            Select Case s.Substring(0, 1)
                Case "'" ' It's a comment (apostrophe) !!!
                Case "[" 'start of list
                    ' Appending calls GetUpperBound on cCode, so cCode must already be an array,
                    ' possibly empty, rather than Nothing. A second call appends to the lists
                    ' already present.
                    ReDim Preserve cCode(cCode.GetUpperBound(0) + 1)
                    ' Substring(1, Length - 2) drops the first and last characters, so
                    ' "[TREE_SPECIES_CODE]" becomes "TREE_SPECIES_CODE".
                    cCode(cCode.GetUpperBound(0)) = New clsCode(s.Substring(1, s.Length - 2))
                Case Else
                    ' Item lines before the first bracketed header have no list to join and are
                    ' dropped.
                    If cCode.GetUpperBound(0) = -1 Then Continue For
                    Dim ss() As String = s.Split(CChar(vbTab))
                    ' A line without a tab splits into one field and is dropped; fields after the
                    ' second are ignored.
                    If ss.GetUpperBound(0) < 1 Then Continue For
                    With cCode(cCode.GetUpperBound(0))
                        ReDim Preserve .cItem(.cItem.GetUpperBound(0) + 1)
                        .cItem(.cItem.GetUpperBound(0)) = New clsItem(ss(0), ss(1))
                    End With
            End Select
        Next


        ' One slot per column in sVRIVar, all set to -1 first, so a column with no matching list
        ' reads -1.
        ReDim ColCodeIdx(sVRIVar.GetUpperBound(0))
        For I = 0 To sVRIVar.GetUpperBound(0)
            ColCodeIdx(I) = -1
        Next
        'BEC_ZONE_CODE,
        'BCLCS_LEVEL1_CODE,BCLCS_LEVEL2_CODE,BCLCS_LEVEL3_CODE,BCLCS_LEVEL4_CODE,BCLCS_LEVEL5_CODE,
        'NON_PRODUCTIVE_DESCRIPTOR_CODE,NON_VEG_COVER_TYPE_CODE,TREE_SPECIES_CODE
        For I As Integer = 0 To cCode.GetUpperBound(0)
            ' The numeric indices are eVRI positions, e.g. 9 to 13 are BCLCS_LV_1 to BCLCS_LV_5
            ' and 45 is C_I_CODE. If two lists share a name, the later one wins because the loop
            ' overwrites the earlier index. LAND_COVER_CLASS_CODE is accepted without being
            ' mapped, so it raises no warning.
            Dim codeName As String = cCode(I).name
            If codeName = "BEC_ZONE_CODE" Then : ColCodeIdx(eCodes.BEC) = I
            ElseIf codeName = "BCLCS_LEVEL1_CODE" Then : ColCodeIdx(9) = I
            ElseIf codeName = "BCLCS_LEVEL2_CODE" Then : ColCodeIdx(10) = I
            ElseIf codeName = "BCLCS_LEVEL3_CODE" Then : ColCodeIdx(11) = I
            ElseIf codeName = "BCLCS_LEVEL4_CODE" Then : ColCodeIdx(12) = I
            ElseIf codeName = "BCLCS_LEVEL5_CODE" Then : ColCodeIdx(13) = I
            ElseIf codeName = "LAND_COVER_CLASS_CODE" Then
            ElseIf codeName = "NON_PRODUCTIVE_DESCRIPTOR_CODE" Then : ColCodeIdx(14) = I
            ElseIf codeName = "NON_VEG_COVER_TYPE_CODE" Then
                ' The non-vegetated type list serves the three type columns 16, 18 and 20 and
                ' skips the percentage columns between them.
                ColCodeIdx(16) = I
                ColCodeIdx(18) = I
                ColCodeIdx(20) = I
            ElseIf codeName = "TREE_SPECIES_CODE" Then
                ' The species code list serves all six species code columns, 33 to 43 in steps of
                ' two.
                ColCodeIdx(33) = I
                ColCodeIdx(35) = I
                ColCodeIdx(37) = I
                ColCodeIdx(39) = I
                ColCodeIdx(41) = I
                ColCodeIdx(43) = I
            ElseIf codeName = "NON_FOREST_DESCRIPTOR_CODE" Then : ColCodeIdx(15) = I
            ElseIf codeName = "ESTIMATED_SINDEX_SOURCE_CODE" Then : ColCodeIdx(32) = I
            ElseIf codeName = "C_I_CODE" Then : ColCodeIdx(45) = I
            ElseIf codeName = "INV_STD_CD" Then : ColCodeIdx(46) = I
            ElseIf codeName = "FMLB" Then : ColCodeIdx(7) = I
            Else
                ' An unrecognized list is only reported; it stays in cCode, but no column points
                ' to it.
                AddMsg("Codes not found: " & cCode(I).name, eMsgTyp.warn, True)
            End If
        Next

        AddMsg("Loaded: " & filename, eMsgTyp.info, True)
    End Sub

    ''' <summary>
    ''' Column identifiers numbered 0 to 79 in sVRIVar order. GetColumnVRI turns a column into a
    ''' slot index by halving. This needs code and percentage columns to alternate, and each _125
    ''' column to come directly before its _175 partner.
    ''' </summary>
    Enum eVRI
        FEATUREID
        MAP_ID
        POLY_ID
        POLY_AREA
        BEC_ZONE
        BEC_SZONE
        BEC_VAR
        FMLB
        REF_DATE
        BCLCS_LV_1
        BCLCS_LV_2
        BCLCS_LV_3
        BCLCS_LV_4
        BCLCS_LV_5
        NP_DESC
        NFOR_DESC
        NVEG_TYP_1
        NVEG_PCT_1
        NVEG_TYP_2
        NVEG_PCT_2
        NVEG_TYP_3
        NVEG_PCT_3
        PROJ_DATE
        PROJ_AGE_1
        PROJ_HT_1
        BASAL_AREA
        LIVE_STEMS
        DEAD_STEMS
        CR_CLOSURE
        SITE_INDEX
        EST_SI
        EST_SI_SPC
        SI_DATA_CD
        SPEC_CD_1
        SPEC_PCT_1
        SPEC_CD_2
        SPEC_PCT_2
        SPEC_CD_3
        SPEC_PCT_3
        SPEC_CD_4
        SPEC_PCT_4
        SPEC_CD_5
        SPEC_PCT_5
        SPEC_CD_6
        SPEC_PCT_6
        C_I_CODE
        INV_STD_CD
        OPEN_NUM
        DEAD_PCT
        LVLTOT_125
        LVLTOT_175
        LVLSP1_125
        LVLSP1_175
        LVLSP2_125
        LVLSP2_175
        LVLSP3_125
        LVLSP3_175
        LVLSP4_125
        LVLSP4_175
        LVLSP5_125
        LVLSP5_175
        LVLSP6_125
        LVLSP6_175
        DVLTOT_125
        DVLTOT_175
        DVLSP1_125
        DVLSP1_175
        DVLSP2_125
        DVLSP2_175
        DVLSP3_125
        DVLSP3_175
        DVLSP4_125
        DVLSP4_175
        DVLSP5_125
        DVLSP5_175
        DVLSP6_125
        DVLSP6_175
        FULL_LABEL
        LBL_CTR_X
        LBL_CTR_Y
        ''' <summary>
        ''' last aliases the final member, 79, which gives a loop bound equal to sVRIVar's upper
        ''' bound.
        ''' </summary>
        last = LBL_CTR_Y
    End Enum

    ''' <summary>
    ''' notset is 0, so an unassigned eYesNo field reads as notset.
    ''' </summary>
    Enum eYesNo
        notset
        No
        Yes
    End Enum

    ''' <summary>
    ''' The string fields here start as empty strings, while Description and PermittedValues start
    ''' as Nothing.
    ''' </summary>
    Class clsVRIcolumn
        Friend AttributeName As String = ""
        Friend ConvertedName As String = ""
        Friend ShortName As String = ""
        Friend ForestryTerm As String = ""
        Friend sAlias As String = ""
        Friend Description As String
        Friend PermittedValues As String

    End Class
    ''' <summary>
    ''' One inventory polygon record. Species, SpecComp and the first index of the per-species
    ''' volume arrays share the same slot numbering, up to six slots. Volumes and the dead
    ''' percentage are stored as integers ten times the shown value and are divided by 10 when
    ''' formatted.
    ''' </summary>
    Class clsVRI
        ''' <summary>
        ''' -1 marks an unset ID; GetColumnVRI prints it as "-1", not as a blank.
        ''' </summary>
        Friend FeatureID As Integer = -1
        Friend OpeningNumber As Integer = -1
        Friend Mapsheet As String = ""

        Friend PolyID As Integer = -1
        Friend encFullLabel As String = ""
        Friend LabelX As Integer = 0
        Friend LabelY As Integer = 0
        ''' <summary>
        ''' Five elements, indices 0 to 4, for BCLCS levels 1 to 5.
        ''' </summary>
        Friend BCLCS_LV(4) As clsItem
        Friend nonfor As clsItem = Nothing
        Friend np As clsItem = Nothing
        Friend nveg1 As clsItem = Nothing
        Friend nveg2 As clsItem = Nothing
        Friend nveg3 As clsItem = Nothing
        Friend nvegperc1 As Integer = 0
        Friend nvegperc2 As Integer = 0
        Friend nvegperc3 As Integer = 0
        Friend SiteIndex As Double = 0
        Friend DatabaseArea As Integer = 0
        Friend EstSiteIndex As Double = 0
        Friend EstSiteIndexRefSpec As clsSpeciesVRI = Nothing
        Friend EstSiteMethod As clsItem = Nothing
        Friend BEC As clsItem = Nothing
        Friend BECsubzone As String = ""
        Friend BECvariant As String = ""
        Friend ProjAge As Integer = 0
        Friend dProjDate As Date
        Friend ProjHeight As Double = 0
        Friend LiveStems As Integer = 0
        Friend DeadStems As Integer = 0
        Friend BasalArea As Double = 0
        Friend Species() As clsSpeciesVRI = {}
        Friend SpecComp() As Integer = {}
        Friend ForestManagmentLandBase As clsItem = Nothing
        Friend Closure As Integer = -1
        Friend dReferenceDate As Date
        Friend CoastInteriorCode As clsItem = Nothing
        Friend InventoryStandard As clsItem = Nothing
        ''' <summary>
        ''' Index 0 feeds the _125 column and index 1 the _175 column.
        ''' </summary>
        Friend LiveVolTotx10(1) As Integer
        Friend DeadVolTotx10(1) As Integer
        Friend DeadPercentx10 As Integer
        ''' <summary>
        ''' Six species slots by the same two columns; GetColumnVRICstApp picks the second index
        ''' from the projected age instead.
        ''' </summary>
        Friend LiveVolSpecx10(5, 1) As Integer
        Friend DeadVolSpecx10(5, 1) As Integer
    End Class

    'attributes for intermediate application
    Friend cVRIVar() As clsVRIcolumn = {}


#Region "Attributes"

    ''' <summary>
    ''' Only logs a warning naming the column and the rejected value; the record is never changed.
    ''' cVRIVar must hold an entry at ColumnID, or the name lookup fails.
    ''' </summary>
    Friend Sub PutColumnVRI(ByVal ResultantID As Integer, ByVal ColumnID As eVRI, ByVal Value As String)
        AddMsg("VRI data is Read-Only: " & cVRIVar(ColumnID).AttributeName & " = " & Value, eMsgTyp.warn, True)
    End Sub

    ''' <summary>
    ''' Sums volume over every species slot whose idIntApp equals ColumnID, adding live volume, dead
    ''' volume or both as the flags ask. ColumnID is also an index into cSpeciesIntApp here.
    ''' Example: two matching slots with live values 123 and 45, incLive only, total 168 and show
    ''' "16.8"; no matching slot gives "0.0".
    ''' </summary>
    Friend Function GetColumnVRIIntApp(ByVal curVRI As clsVRI, ByVal ColumnID As eVRI, ByVal desc As Boolean, ByVal incLive As Boolean, ByVal incDead As Boolean) As String
        If curVRI Is Nothing Then Return ""

        With curVRI
            Dim ttlVol As Integer = 0
            Dim volIdx As Integer = 0
            ' The "LO" test ignores case. A match reads the first volume column; anything else
            ' reads the second.
            If cSpeciesIntApp(ColumnID).code = "LO" Then volIdx = 0 Else volIdx = 1
            For I As Integer = 0 To .Species.GetUpperBound(0)
                ' Empty slots are skipped.
                If .Species(I) Is Nothing OrElse .Species(I).idIntApp <> ColumnID Then Continue For
                If incLive Then ttlVol += .LiveVolSpecx10(I, volIdx)
                If incDead Then ttlVol += .DeadVolSpecx10(I, volIdx)
            Next
            Return (ttlVol / 10.0).ToString("0.0")
        End With
    End Function
    ''' <summary>
    ''' Sums like GetColumnVRIIntApp, but slots are matched by idCstApp and the volume column is
    ''' chosen by projected age.
    ''' </summary>
    Friend Function GetColumnVRICstApp(ByVal curVRI As clsVRI, ByVal ColumnID As eVRI, ByVal desc As Boolean, ByVal incLive As Boolean, ByVal incDead As Boolean) As String
        If curVRI Is Nothing Then Return ""

        With curVRI
            Dim idxAge As Integer = 0
            ' Example: ProjAge 120 reads index 0 and ProjAge 121 reads index 1.
            If curVRI.ProjAge >= 121 Then idxAge = 1 Else idxAge = 0


            Dim ttlVol As Integer = 0
            For I As Integer = 0 To .Species.GetUpperBound(0)
                If .Species(I) Is Nothing OrElse .Species(I).idCstApp <> ColumnID Then Continue For
                If incLive Then ttlVol += .LiveVolSpecx10(I, idxAge)
                If incDead Then ttlVol += .DeadVolSpecx10(I, idxAge)
            Next
            Return (ttlVol / 10.0).ToString("0.0")
        End With
    End Function

    ''' <summary>
    ''' Returns one field of the record as text. For fields backed by a code list it returns the
    ''' code, or the description when desc is True. Those fields, apart from EST_SI_SPC, are read
    ''' without a null check, so they must be set before they are requested.
    ''' </summary>
    Friend Function GetColumnVRI(ByVal curVRI As clsVRI, ByVal ColumnID As eVRI, ByVal desc As Boolean) As String
        If curVRI Is Nothing Then Return ""

        With curVRI
            Select Case ColumnID

                Case eVRI.FEATUREID : Return .FeatureID.ToString
                Case eVRI.OPEN_NUM : Return .OpeningNumber.ToString
                Case eVRI.BASAL_AREA : Return .BasalArea.ToString("0.00")
                Case eVRI.LIVE_STEMS : Return .LiveStems.ToString("0")
                Case eVRI.CR_CLOSURE : Return .Closure.ToString("0")
                Case eVRI.POLY_ID : Return .PolyID.ToString("0")
                Case eVRI.MAP_ID : Return .Mapsheet
                ' Example: 12345 becomes 1.2345 and prints "1.2345", while 50000 prints "5.0",
                ' because "0.0###" keeps one to four decimals.
                Case eVRI.POLY_AREA : Return (.DatabaseArea / 10000).ToString("0.0###")
                Case eVRI.PROJ_HT_1 : Return .ProjHeight.ToString("0.0")
                Case eVRI.BEC_ZONE : If desc Then Return .BEC.desc Else Return .BEC.code
                Case eVRI.BEC_SZONE : Return .BECsubzone
                Case eVRI.BEC_VAR : Return .BECvariant
                Case eVRI.FMLB : If desc Then Return .ForestManagmentLandBase.desc Else Return .ForestManagmentLandBase.code
                ' Invariant culture keeps "/" as the separator on every machine; day and month
                ' carry no leading zero.
                Case eVRI.REF_DATE : Return .dReferenceDate.ToString("d/M/yyyy", Globalization.DateTimeFormatInfo.InvariantInfo)
                Case eVRI.NP_DESC : If desc Then Return .np.desc Else Return .np.code
                Case eVRI.NFOR_DESC : If desc Then Return .nonfor.desc Else Return .nonfor.code
                Case eVRI.NVEG_TYP_1 : If desc Then Return .nveg1.desc Else Return .nveg1.code
                ' A zero percentage is shown blank rather than "0".
                Case eVRI.NVEG_PCT_1 : If .nvegperc1 = 0 Then Return "" Else Return .nvegperc1.ToString("0")
                Case eVRI.NVEG_TYP_2 : If desc Then Return .nveg2.desc Else Return .nveg2.code
                Case eVRI.NVEG_PCT_2 : If .nvegperc2 = 0 Then Return "" Else Return .nvegperc2.ToString("0")
                Case eVRI.NVEG_TYP_3 : If desc Then Return .nveg3.desc Else Return .nveg3.code
                Case eVRI.NVEG_PCT_3 : If .nvegperc3 = 0 Then Return "" Else Return .nvegperc3.ToString("0")
                Case eVRI.PROJ_DATE : Return .dProjDate.ToString("d/M/yyyy", Globalization.DateTimeFormatInfo.InvariantInfo)
                Case eVRI.PROJ_AGE_1 : Return .ProjAge.ToString("0")
                Case eVRI.EST_SI_SPC
                    If .EstSiteIndexRefSpec Is Nothing Then Return ""
                    If desc Then Return .EstSiteIndexRefSpec.Name Else Return .EstSiteIndexRefSpec.Code
                ' Zero is shown blank here, whereas SITE_INDEX below prints zero as "0.00".
                Case eVRI.EST_SI : If .EstSiteIndex = 0 Then Return "" Else Return .EstSiteIndex.ToString("0.00")
                Case eVRI.SITE_INDEX : Return .SiteIndex.ToString("0.00")
                Case eVRI.SI_DATA_CD : If desc Then Return .EstSiteMethod.desc Else Return .EstSiteMethod.code

                Case eVRI.SPEC_CD_1, eVRI.SPEC_CD_2, eVRI.SPEC_CD_3, eVRI.SPEC_CD_4, eVRI.SPEC_CD_5, eVRI.SPEC_CD_6
                    ' SPEC_CD_1 is 33 and the codes sit at odd positions, so 33 gives slot 0, 37
                    ' gives slot 2 and 43 gives slot 5.
                    Dim sp As Integer = CInt((CInt(ColumnID) - 33) \ 2)
                    ' Blank when the record has fewer species than the slot; "??" when the slot
                    ' exists but holds Nothing.
                    If .Species.GetUpperBound(0) < sp Then Return ""
                    If .Species(sp) Is Nothing Then Return "??"
                    If desc Then Return .Species(sp).Name Else Return .Species(sp).Code

                Case eVRI.SPEC_PCT_1, eVRI.SPEC_PCT_2, eVRI.SPEC_PCT_3, eVRI.SPEC_PCT_4, eVRI.SPEC_PCT_5, eVRI.SPEC_PCT_6
                    ' SPEC_PCT_1 is 34, so 34 gives slot 0 and 44 gives slot 5. The bound check
                    ' uses Species, so SpecComp must have at least as many entries.
                    Dim sp As Integer = CInt((CInt(ColumnID) - 34) \ 2)
                    If .Species.GetUpperBound(0) < sp Then Return ""
                    Return .SpecComp(sp).ToString("0")

                Case eVRI.BCLCS_LV_1, eVRI.BCLCS_LV_2, eVRI.BCLCS_LV_3, eVRI.BCLCS_LV_4, eVRI.BCLCS_LV_5
                    ' BCLCS_LV_1 maps to element 0 and BCLCS_LV_5 to element 4.
                    Dim I As Integer = CInt(ColumnID - eVRI.BCLCS_LV_1)
                    If desc Then Return .BCLCS_LV(I).desc Else Return .BCLCS_LV(I).code
                Case eVRI.C_I_CODE : If desc Then Return .CoastInteriorCode.desc Else Return .CoastInteriorCode.code
                Case eVRI.INV_STD_CD : If desc Then Return .InventoryStandard.desc Else Return .InventoryStandard.code

                Case eVRI.LVLTOT_125 : Return (.LiveVolTotx10(0) / 10.0).ToString("0.0")
                Case eVRI.LVLTOT_175 : Return (.LiveVolTotx10(1) / 10.0).ToString("0.0")
                Case eVRI.DVLTOT_125 : Return (.DeadVolTotx10(0) / 10.0).ToString("0.0")
                Case eVRI.DVLTOT_175 : Return (.DeadVolTotx10(1) / 10.0).ToString("0.0")

                Case eVRI.DEAD_STEMS : Return .DeadStems.ToString("0")
                ' The stored tenths become a percentage and are then rounded to a whole number,
                ' e.g. 127 becomes 12.7 and prints "13".
                Case eVRI.DEAD_PCT : Return (.DeadPercentx10 / 10.0).ToString("0")

                Case eVRI.LVLSP1_125, eVRI.LVLSP2_125, eVRI.LVLSP3_125, eVRI.LVLSP4_125, eVRI.LVLSP5_125, eVRI.LVLSP6_125
                    ' The _125 and _175 columns alternate, so halving the distance from LVLSP1_125
                    ' gives the slot. LVLSP3_125 is 4 past it, which gives slot 2. The other three
                    ' groups work the same way from their own first member.
                    Dim I As Integer = CInt((ColumnID - eVRI.LVLSP1_125) \ 2)
                    Return (.LiveVolSpecx10(I, 0) / 10.0).ToString("0.0")
                Case eVRI.LVLSP1_175, eVRI.LVLSP2_175, eVRI.LVLSP3_175, eVRI.LVLSP4_175, eVRI.LVLSP5_175, eVRI.LVLSP6_175
                    Dim I As Integer = CInt((ColumnID - eVRI.LVLSP1_175) \ 2)
                    Return (.LiveVolSpecx10(I, 1) / 10.0).ToString("0.0")

                Case eVRI.DVLSP1_125, eVRI.DVLSP2_125, eVRI.DVLSP3_125, eVRI.DVLSP4_125, eVRI.DVLSP5_125, eVRI.DVLSP6_125
                    Dim I As Integer = CInt((ColumnID - eVRI.DVLSP1_125) \ 2)
                    Return (.DeadVolSpecx10(I, 0) / 10.0).ToString("0.0")
                Case eVRI.DVLSP1_175, eVRI.DVLSP2_175, eVRI.DVLSP3_175, eVRI.DVLSP4_175, eVRI.DVLSP5_175, eVRI.DVLSP6_175
                    Dim I As Integer = CInt((ColumnID - eVRI.DVLSP1_175) \ 2)
                    Return (.DeadVolSpecx10(I, 1) / 10.0).ToString("0.0")

                Case eVRI.FULL_LABEL : Return .encFullLabel
                ' "#,0" inserts group separators taken from the current culture.
                Case eVRI.LBL_CTR_X : Return .LabelX.ToString("#,0")
                Case eVRI.LBL_CTR_Y : Return .LabelY.ToString("#,0")
                ' Every named eVRI member has a case above, so only a value outside 0 to 79
                ' reaches this branch; it is logged and returns blank.
                Case Else
                    AddMsg("VRI Column not found: " & ColumnID.ToString, eMsgTyp.info, True)
                    Return ""
            End Select
        End With

    End Function


#End Region

End Module
