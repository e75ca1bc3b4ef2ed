Option Explicit On

Module modTIP

    '*************************************************************************************
    '* Descrition:   This module contains the structures for TIP CallibrationSet options *
    '*               files. It is assumed that the user has Option Explicit turned on,   *
    '*               Option Base is set to zero, and the code conforms to VBasic strict  *
    '*               data typing                                                         *
    '*                                                                                   *
    '* Assumptions:  v3.2 File Version                                                   *
    '*************************************************************************************

    'regions
    Friend sBEC() As String = {"AT", "BG", "BWBS", "CDF", "CWH", "ESSF", "ICH", "IDF", "MH", "MS", "PP", "SBPS", "SBS", "SWB"}
    ''' <summary>
    ''' Indexed by region id minus 6.
    ''' </summary>
    Friend sRegion() As String = {"RCO", "RNI", "RSI"}
    ''' <summary>
    ''' Used for region 6; zero-based district index.
    ''' </summary>
    Friend sDistrictRCO() As String = {"DCR", "DCK", "DNC", "DNI", "DQC", "DSI", "DSQ", "DSC"}
    ''' <summary>
    ''' Used for region 7; zero-based district index.
    ''' </summary>
    Friend sDistrictRNI() As String = {"DFN", "DJA", "DKM", "DMK", "DND", "DPC", "DPG", "DSS", "DVA"}
    ''' <summary>
    ''' Used for region 8; zero-based district index.
    ''' </summary>
    Friend sDistrictRSI() As String = {"DMH", "DAB", "DCS", "DCC", "DCH", "DCO", "DHW", "DKA", "DKL", "DOS", "DQU", "DRM"}

#Region "class declarations"
    Public Class clsOPTION
        Friend name As String
        Friend value As String
    End Class

    Public Class clsSPEC_OPTION
        Friend num As Short
        ''' <summary>
        ''' Upper bound 4 gives 5 options, which matches the 5 pairs read by LoadTIPspec_option.
        ''' </summary>
        Friend cOption() As clsOPTION = New clsOPTION(4) {}
    End Class

    Public Class clsFERT_RESPONSE
        Friend amt As Single
        Friend increase As Single
        Friend age As Single
    End Class

    Public Class clsSPECIES_FERT_MIXTURE
        Friend fert_type As Short
        Friend num_fert_response(1) As Short
        ''' <summary>
        ''' 9 by 2 entries; they stay Nothing until LoadTIPfertMix creates them.
        ''' </summary>
        Friend cFert_Response(8, 1) As clsFERT_RESPONSE 'now an array of type clsFERT_RESPONSE
    End Class


    Public Class clsOaf_v32_a4
        Friend Name As String                      '* Oaf Name
        Friend m_num_entries As UInt16              '* number of used Oaf steps
        Friend m_flags As UInt32                    '* flags for two/three-point response types

        ''' <summary>
        ''' Upper bound 4 gives 5 steps; the elements are created only when the record is read.
        ''' </summary>
        Friend OAFentry(4) As clsOafEntry_v32_a4      '* Oaf step

        ''' <summary>
        ''' 15 chars, filled one byte each on read.
        ''' </summary>
        Friend m_child() As Char = New Char(14) {}


        ''' <summary>
        ''' '* The lowest two bits specify the response type.
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Friend Function ResponseLevel() As UInt32
            ' A mask of 3 keeps only the two lowest bits, so the result is 0 to 3; for example,
            ' flags of 6 (binary 110) give 2.
            Dim bitmask As UInt32 = (3)
            ResponseLevel = m_flags And bitmask

        End Function

    End Class

    Public Class clsOafEntry_v32_a4
        Friend m_step As Single                   '* Range for this oaf step
        Friend m_level() As Single = New Single(2) {}  '** Oaf value- used as is, or as multiplier depending on Oaf type
    End Class

    Public Class clsSPECIES_DESC_v32_a4
        Friend SName As String
        Friend SCd As String '* Tipsy species code

        Friend CurveIndex As Short                '* pointer to SINDEX_Default

        Friend version As Short                     '* of structure
        Friend comp As Single                     '* overall species composition
        Friend site_index As Single               '* Site Index (top ht) value or description
        Friend gw_selection_age As Single         '* GW Model - Selection age
        Friend gw_rotation_age As Single          '* GW Model - Rotation or optimal age
        Friend gw_expected_gain As Single         '* GW Model - optimal benefit
        Friend gw_flag As Short                     '* GW Model - status

        Friend si_age As Single                   '* Site Age at which SI value as applied (or SI reference age in FETRIL)
        Friend si_agetype As Short                  '* TOTAL, BREAST, STUMP or USER
        Friend si_httype As Short                   '* ACTUAL, POTENTIAL, STOCKING or USER
        Friend Actual_TopHt As Single             '* Actual TopHt for species at Age base year
        Friend Potential_TopHt As Single          '* Potential TopHt for species at Age base year
        Friend Stock_Agex As Single               '* Stocking Age that height is known (Oct 2000)
        Friend Stock_Height As Single             '* Stocking Height for same (Oct 2000)

        Friend cSpec_Option As clsSPEC_OPTION             '* species user specified options
        Friend si_status As Short                   '* SI_AT, SI_AGE, SI_AGETYPE, SI_HTTYPE, SI_ACTUAL, SI_POTENTIAL, SI_STOCKING,...
        Friend si_override As Short                 '* NO, YES
        Friend ministry As Short                    '* for variable SI mods(May 2013)

        Friend fertcustomdialogflag As Short        '* max number of custom mix files available
        Friend curr_mix As Short                    '* mix type to use
        Friend Fert_Mix() As clsSPECIES_FERT_MIXTURE = New clsSPECIES_FERT_MIXTURE(4) {}

        Friend use_spec_oafs As Short
        Friend num_spec_oaf_agents As Short         '* Concurrently defined specific oafs as options file
        ''' <summary>
        ''' 16 slots; the elements are created by LoadTIPOaf_v32_a4.
        ''' </summary>
        Friend cOaf(15) As clsOaf_v32_a4

        Friend Identity As String                        '* local Tipsy Identifier
        Friend Regen As Char
        Friend Dly As Single      '* Regeneration Lag Time

        '*** ***** *****
        '* Developer Note:
        '* Current FIANLTY build does not use all components of this class
    End Class


    Public Class clsFERT_APP_v31a10
        Friend start_age As Single
        Friend end_age As Single
        Friend amount As Single
        Friend mixtype As Short
        Friend effectiveness As Single
    End Class
    Public Class clsSINDEX_Default  '* site index curve defaults
        Friend DLL_index As Short                 '* DLL curve number
        Friend index(2) As Short                    '* user index number (type based)
    End Class

    Public Class clsGeoParam
        Friend region As Short                    '* features matching winParameters
        Friend district As Short                  '* resets when region changes
        Friend bgczone As Short
        Friend slope As Single '* average slope
        ''' <summary>
        ''' Stays None until LoadTIPgeoParam sets Coast or Interior.
        ''' </summary>
        Friend CoastInt As modTIPSY.enumCoastInt = modTIPSY.enumCoastInt.None
    End Class

    Public Class clsTIP
        'extra info class not in the binary file itself
        Friend sFilename As String 'filename of tip file 


        '****** the below signature and version numbers are for release 2 -
        '****** v2 signature numbers are: 4050, 5060, 6070, or 7080 as appropriate to the selected table size
        '****** v3 signature numbers are: 11, and 12
        Friend signature As Short = 17                        '* Identifies basic concept structure
        ''' <summary>
        ''' Overwritten by the file value when LoadTIP runs.
        ''' </summary>
        Friend version As Short = 3                           '* structure version number
        ''' <summary>
        ''' Overwritten by the file value; LoadTIP compares it with 59 to decide whether to skip 6
        ''' more bytes.
        ''' </summary>
        Friend release As Short = 60                       '* last release this has been significantly altered (v3.2.60)
        Friend table_number As Short                          '* Yield table number
        Friend PCd As String
        Friend PDs As String
        Friend xRegen As Char

        ''' <summary>
        ''' 8 slots, filled whether or not they are in use.
        ''' </summary>
        Friend species(7) As clsSPECIES_DESC_v32_a4
        Friend old_species(7) As clsSPECIES_DESC_v32_a4
        Friend num_species As Short
        Friend old_num_species As Short

        '******************
        '******** v3 changes
        '*********************
        'initial yield stuff
        Friend si_reference As Short '* 1=total age, 2=breast ht. age, 3=stump age
        Friend si_anchor As Short '* 1=actual tophts; 2=potential tophts

        Friend RTp As Short
        Friend VTp As Short

        Friend interpolationType As Short     '* FIANLTY method number
        Friend Est As Single
        Friend Trt As Single
        Friend xDly As Single                      '* Time delay from disturbance to regeneration
        Friend Op() As Single = New Single(2) {}                      '* Objective goal fields, current values
        Friend RG() As Single = New Single(2) {}   'fast growth and survival rate used by FIANLTY

        'Fert side
        Friend Utl() As Char = New Char(7) {}                      '* Utilization level
        Friend OtU As Single

        'Other info                  'these fields were officially added in v3 but appear to be missing from const_burnstad.pas
        Friend CTrt As Single                      '* Time of commercial thinning                       
        Friend CTHeight As Single                      '* Topheight at commercial thin
        Friend CTAge As Single                      '* Age at commercial thin
        Friend CTbyHeight As Short            '* boolean
        Friend CTatEndTable As Short        '* added A4, Feb 2002
        Friend PreCTLine As Short 'pre-commercial thin at age
        Friend PrePCTLine As Short 'pre-commercial thin associated pitline option
        Friend area As Single                      '* Area (for pre-commercial thinning)
        Friend ShowEcon As Char                     '*"Show Economics Pages" boolean
        '* Snag volume calculation: TOTAL(stumpage + BV)/4.0
        Friend SnagCoef(7, 3) As Single                   '* applied to all species - no longer species specific "species_parameter"      'new
        Friend ThinToSnag As Short            '* boolean
        Friend cFERT_APP_v31a10() As clsFERT_APP_v31a10 = New clsFERT_APP_v31a10(4) {}                     'an array
        Friend Fert_Status As Short '* CUSTOMDIALOGFLAG 0 or 1 for setup button
        Friend Fert_Default_Flag As Short 'add fertdefaultflag for ON and OFF
        ''' <summary>
        ''' 8 by 1; only column 0 exists and is read.
        ''' </summary>
        Friend CWDCoef(0 To 7, 0) As Single                       '* (Nov 1999)
        Friend RepHead As Short       '* 1=Year, 2=Stock, 5=Age base
        Friend includeStandDesc As Short      '* 0 or 1 (display ECON "stand description" page)
        Friend MAITable As Short    '* MaiCurve display flag
        Friend MSYTTable As Short     '* MSYTCurve display flag
        Friend viewed_flag As Short   'new At
        Friend EconParam As String '* Cost and other economic variables
        Friend GeogParam As clsGeoParam '* Geography information
        Friend ThinStand As Short            '* boolean

        Friend num_customcolumns As Short '* count of marked custom columns
        ''' <summary>
        ''' 1024 entries, read in full.
        ''' </summary>
        Friend customcolumns(1023) As Short '* bases set (now !@=0 ; $+=1 as in TASS3)

        ''' <summary>
        ''' 30 slots, one per stored curve record.
        ''' </summary>
        Friend site_curves(29) As clsSINDEX_Default '* Total- BreastHt- Stump age Site Index Curves
        Friend VDYP_Utl As String
        Friend IRB_Utl As String
        Friend Custom_Utl As String                              'for custom stuff and kills obsolete code

        Friend MSYT_OtU As Short '* Indexes VALUE of constant
        Friend VDYP_OtU As Short '* Indexes VALUE of constant
        Friend IRB_OtU As Short '* Indexes VALUE of constant

        Friend Custom_OtU As Short '* Indexes VALUE of constant

        Friend age_type As Short
        Friend AISelected As String  'obsolete code

        '************************
        '***** v3 weirdo field changes
        '************************
        'change to use crop_params, but only up to 70 chars, otherwise not bin compat
        'longer variables forced to delphi shortstring by first character after AIselected
        'interpreted as a length variable (hence the above 70-char non truncation which
        'wouldn't harm for v2 as is. )

        'the changes made crop_params longer, obsoleted AISelected variable, prompting
        'the change in type for crop_params from a 2D array (10, 5) used in v2 to a 1-D 
        'array used in v3.

        Friend crop_trees(4) As Single
        Friend num_crop_trees_values As Short

        Friend crop_index(2, 4) As Short '* counts for total, breastht, stump? Used by ECON and FiannSpecs ONLY

        Friend num_fert_mixtures As Short
        Friend cFert_Mixtures() As String = New String(4) {}

        'OAF info
        Friend num_fert_apps As Short
        Friend num_oaf_agents As Short
        Friend oaf_agent(15) As clsOaf_v32_a4

        Friend decay As Short
        Friend waste As Short
        Friend breakage As Short

        Friend harv_group_selection As Short  'I think this variable was hijacked for combo econ stuff

        '********************************* new update: v3, file name change from 12 to 13! *********************************
        '******** v3  changes
        '*********************
        Friend stand_summary As Short
        Friend species_summary As Short
        '*************
        '***** potential problems with array changes
        '* stand_summary and species_summary increase number of arrayed variables and rearranges
        'the arrayed variable list


        Friend stand_breakdown() As Short = New Short(9) {}
        Friend species_breakdown() As Short = New Short(9) {}

        Friend use_customoafs As Short
        Friend use_dwb As Short

        'New for fianlty updates File Version based - change from 12 to 13 on engineer_vloss130.pas
        Friend vraf As Short
        Friend vraf_perc As Single
        Friend vraf_edge As Single
        Friend vraf_ht As Single

        '******************************************************
        '********** VRAF OPTIONS
        '************************************************************************************************************
        Friend sum_flag() As Short = New Short(1) {}        '* CC
        Friend sum_density() As Single = New Single(1) {}        '* TPH 1
        Friend sum_bhage() As Single = New Single(1) {}          '* BHAGE 2
        Friend sum_ba() As Single = New Single(1) {}             '*BA 3

        'New for grouping of vraf options  file version
        Friend vraf_calctype As Short
        Friend vraf_geom_clumpsize As Single
        Friend vraf_geom_clumpshape As Short
        Friend vraf_regr_disp_size As Single
        Friend vraf_regr_agg_size As Single
        Friend vraf_regr_combo As Single
        Friend vraf_calcba_method As Short
        Friend vraf_geomvraf_ba_clumpsize As Single

        'New for windthrow based - update on cstats140.pas
        Friend windthrow As Short
        Friend windthrow_model As Integer
        Friend windthrow_bearing As Integer
        Friend windthrow_mws As Single
        Friend windthrow_direx As Integer
        Friend windthrow_topex As Integer
        Friend windthrow_elev As Single
        Friend windthrow_cl As Single
        Friend windthrow_al As Single
        Friend windthrow_ccwt As Single
    End Class


    '********************************************************
    Friend Function GetRegion(ByVal RegionID As Integer) As String
        ' Region ids start at 6, so 6, 7 and 8 map to indexes 0, 1 and 2; for example, 7 gives
        ' "RNI".
        Return sRegion(RegionID - 6)
    End Function

    Friend Function GetBEC(ByVal BecID As Integer) As String
        ' BecID is a zero-based index, 0 to 13.
        Return sBEC(BecID)
    End Function

    Friend Function GetDistrict(ByVal RegionID As Integer, ByVal DistrictID As Integer) As String
        ' Region 6, 7 and 8 each pick their own district list, and DistrictID is a zero-based
        ' index into it; any other region gives an empty string.
        Select Case RegionID
            Case 6
                Return sDistrictRCO(DistrictID)
            Case 7
                Return sDistrictRNI(DistrictID)
            Case 8
                Return sDistrictRSI(DistrictID)
            Case Else
                Return ""
        End Select
    End Function

    Friend Function LoadTIPspec_option(ByVal br As System.IO.BinaryReader) As clsSPEC_OPTION
        Dim cReadSPEC_OPTION As New clsSPEC_OPTION
        ' num is read, but all 5 name/value pairs (40 chars each) are always read so the record
        ' size stays fixed.
        cReadSPEC_OPTION.num = br.ReadInt16
        For index As Integer = 0 To 4
            cReadSPEC_OPTION.cOption(index) = New clsOPTION
            cReadSPEC_OPTION.cOption(index).name = modBTP.ReadChars(br, 40)
            cReadSPEC_OPTION.cOption(index).value = modBTP.ReadChars(br, 40)
        Next

        Return cReadSPEC_OPTION
    End Function

    Friend Function LoadTIPspecies(ByVal br As System.IO.BinaryReader) As clsSPECIES_DESC_v32_a4
        'reads A4 file from disk into class

        Dim cReadSPECIES As New clsSPECIES_DESC_v32_a4

        ' Fixed-width fields: 5 chars for the name and 5 for the code.
        cReadSPECIES.SName = modBTP.ReadChars(br, 5)
        cReadSPECIES.SCd = modBTP.ReadChars(br, 5)
        cReadSPECIES.CurveIndex = br.ReadInt16

        cReadSPECIES.version = br.ReadInt16
        cReadSPECIES.comp = br.ReadSingle
        cReadSPECIES.site_index = br.ReadSingle
        cReadSPECIES.gw_selection_age = br.ReadSingle
        cReadSPECIES.gw_rotation_age = br.ReadSingle
        cReadSPECIES.gw_expected_gain = br.ReadSingle
        cReadSPECIES.gw_flag = br.ReadInt16

        cReadSPECIES.si_age = br.ReadSingle
        cReadSPECIES.si_agetype = br.ReadInt16
        cReadSPECIES.si_httype = br.ReadInt16
        cReadSPECIES.Actual_TopHt = br.ReadSingle
        cReadSPECIES.Potential_TopHt = br.ReadSingle
        cReadSPECIES.Stock_Agex = br.ReadSingle
        cReadSPECIES.Stock_Height = br.ReadSingle

        cReadSPECIES.cSpec_Option = LoadTIPspec_option(br)

        cReadSPECIES.si_status = br.ReadInt16
        cReadSPECIES.si_override = br.ReadInt16
        cReadSPECIES.ministry = br.ReadInt16

        cReadSPECIES.fertcustomdialogflag = br.ReadInt16
        cReadSPECIES.curr_mix = br.ReadInt16

        ' All 5 mixtures are read whatever curr_mix says, since each one takes a fixed-size slot
        ' in the file.
        For index As Integer = 0 To 4
            cReadSPECIES.Fert_Mix(index) = LoadTIPfertMix(br)
        Next

        cReadSPECIES.use_spec_oafs = br.ReadInt16
        cReadSPECIES.num_spec_oaf_agents = br.ReadInt16

        ' All 16 oaf records are read whatever num_spec_oaf_agents holds, for the same fixed-slot
        ' reason.
        For index As Integer = 0 To 15
            cReadSPECIES.cOaf(index) = LoadTIPOaf_v32_a4(br)
        Next

        ' 30 chars.
        cReadSPECIES.Identity = modBTP.ReadChars(br, 30)
        ' A single char read with the reader's encoding, like the other ReadChar calls.
        cReadSPECIES.Regen = br.ReadChar
        cReadSPECIES.Dly = br.ReadSingle

        Return cReadSPECIES
    End Function

    Friend Function LoadTIPOaf_v32_a4(ByVal br As System.IO.BinaryReader) As clsOaf_v32_a4
        Dim cReadSPEC_OAF As New clsOaf_v32_a4

        ' Each record holds a 26-char name, a 2-byte count, 4-byte flags, 5 entries of 4 singles
        ' (80 bytes) and 15 trailing bytes.
        cReadSPEC_OAF.Name = modBTP.ReadChars(br, 26)
        ' The count is stored, but all 5 entry slots are always read.
        cReadSPEC_OAF.m_num_entries = br.ReadUInt16
        cReadSPEC_OAF.m_flags = br.ReadUInt32

        For index As Integer = 0 To 4
            ' Entries are created here because the array field starts empty.
            cReadSPEC_OAF.OAFentry(index) = New modTIP.clsOafEntry_v32_a4 'set up on read
            cReadSPEC_OAF.OAFentry(index).m_step = br.ReadSingle
            cReadSPEC_OAF.OAFentry(index).m_level(0) = br.ReadSingle
            cReadSPEC_OAF.OAFentry(index).m_level(1) = br.ReadSingle
            cReadSPEC_OAF.OAFentry(index).m_level(2) = br.ReadSingle
        Next

        'need to read these in for proper file position, but no longer used
        For index As Integer = 0 To 14
            ' Reading single bytes takes exactly 15 bytes whatever the reader's encoding, which
            ' keeps the position right for the next record.
            cReadSPEC_OAF.m_child(index) = Convert.ToChar(br.ReadByte)
        Next


        Return cReadSPEC_OAF
    End Function


    Friend Function LoadTIPSINDEX_default(ByVal br As System.IO.BinaryReader) As clsSINDEX_Default
        Dim cReadSINDEX As New clsSINDEX_Default
        cReadSINDEX.DLL_index = br.ReadInt16
        cReadSINDEX.index(0) = br.ReadInt16
        cReadSINDEX.index(1) = br.ReadInt16
        cReadSINDEX.index(2) = br.ReadInt16

        Return cReadSINDEX
    End Function

    Friend Function LoadTIPgeoParam(ByVal br As System.IO.BinaryReader) As clsGeoParam
        Dim cRead As New clsGeoParam

        cRead.region = br.ReadInt16
        cRead.district = br.ReadInt16
        cRead.bgczone = br.ReadInt16
        ' Slope is read before the region conversion, so the conversion never changes it.
        cRead.slope = br.ReadSingle

        'backwards compatibility for v2 files
        If cRead.region < 6 Then
            Dim oldRegion As Short = cRead.region
            Dim oldDistrict As Short = cRead.district
            Dim newRegion(,) As Short = {{8, 8, 8, 8, 8, -1, -1, -1, -1}, _
                                         {8, 8, 8, 8, 8, 8, 8, -1, -1}, _
                                         {8, 8, 8, 8, 8, 8, 8, -1, -1}, _
                                         {7, 7, 7, 7, 7, 7, 8, 7, -1}, _
                                         {7, 7, 7, 7, 7, 7, 6, -1, -1}, _
                                         {6, 6, 6, 6, 6, 6, 6, 6, 6}}
            Dim newDistrict(,) As Short = {{4, 3, 10, 3, 0, -1, -1, -1, -1}, _
                                           {6, 7, 2, 2, 9, 9, 9, -1, -1}, _
                                           {1, 1, 11, 5, 11, 8, 5, -1, -1}, _
                                           {5, 0, 1, 5, 3, 6, 6, 8, -1}, _
                                           {7, 7, 2, 7, 4, 4, 2, -1, -1}, _
                                           {0, 1, 5, 3, 5, 3, 4, 6, 7}}
            ' Files with a region below 6 use the older numbering: the old region picks the row (0
            ' to 5) and the old district picks the column (0 to 8). For example, old region 3,
            ' district 6 becomes region 8, district 6, which GetDistrict turns into "DHW". Cells
            ' holding -1 leave both values at -1.
            cRead.region = newRegion(oldRegion, oldDistrict)
            cRead.district = newDistrict(oldRegion, oldDistrict)
        End If

        ' Only region 6 counts as coast; every other value, including a -1 from the table above,
        ' is treated as interior.
        If cRead.region = 6 Then
            cRead.CoastInt = modTIPSY.enumCoastInt.Coast
        Else
            cRead.CoastInt = modTIPSY.enumCoastInt.Interior
        End If

        Return cRead
    End Function

    Friend Function LoadTIPfertMix(ByVal br As System.IO.BinaryReader) As clsSPECIES_FERT_MIXTURE
        Dim cReadMIX As New clsSPECIES_FERT_MIXTURE

        cReadMIX.fert_type = br.ReadInt16
        cReadMIX.num_fert_response(0) = br.ReadInt16
        cReadMIX.num_fert_response(1) = br.ReadInt16

        ' 9 nutrients times 2 bounds times 3 singles gives 54 singles (216 bytes) after the three
        ' Int16 headers.
        For nutrient As Integer = 0 To 8
            For index As Integer = 0 To 1 '+ Lower, Upper
                ' Each response is created here because the array field starts with Nothing in
                ' every cell.
                cReadMIX.cFert_Response(nutrient, index) = New modTIP.clsFERT_RESPONSE()
                cReadMIX.cFert_Response(nutrient, index).amt = br.ReadSingle
                cReadMIX.cFert_Response(nutrient, index).increase = br.ReadSingle
                cReadMIX.cFert_Response(nutrient, index).age = br.ReadSingle
            Next
        Next

        Return cReadMIX
    End Function

    Friend Function LoadTIPfertApp(ByVal br As System.IO.BinaryReader) As clsFERT_APP_v31a10
        Dim newFERT_APP As New clsFERT_APP_v31a10

        newFERT_APP.start_age = br.ReadSingle
        newFERT_APP.end_age = br.ReadSingle
        newFERT_APP.amount = br.ReadSingle
        newFERT_APP.mixtype = br.ReadInt16
        newFERT_APP.effectiveness = br.ReadSingle

        Return newFERT_APP
    End Function


    Friend Sub LoadTIP(ByRef cTIP As clsTIP, ByVal filename As String)

        ' The caller's instance is replaced, so the defaults in clsTIP (signature 17, version 3,
        ' release 60) last only until the header below overwrites them.
        cTIP = New clsTIP
        ' The file is opened read-only and must already exist. The reader is closed at the end
        ' whether or not the reads succeed.
        Dim br As System.IO.BinaryReader = New System.IO.BinaryReader(System.IO.File.Open(filename, IO.FileMode.Open, IO.FileAccess.Read))
        Try

        ' Only the text after the last backslash or slash is kept; a name with neither is kept
        ' whole.
        cTIP.sFilename = filename.Substring(filename.LastIndexOfAny({"\"c, "/"c}) + 1)
        ' Every read below follows the exact byte order of the file, so fields cannot be reordered
        ' or skipped without moving all later data.
        cTIP.signature = br.ReadInt16
        cTIP.version = br.ReadInt16
        cTIP.release = br.ReadInt16
        cTIP.table_number = br.ReadInt16
        cTIP.PCd = modBTP.ReadChars(br, 11)
        cTIP.PDs = modBTP.ReadChars(br, 31)
        cTIP.xRegen = br.ReadChar

        'read the species
        For index As Integer = 0 To 7
            ' All 8 species slots are read even when fewer species are in use, because num_species
            ' comes after both blocks.
            cTIP.species(index) = LoadTIPspecies(br)
        Next

        'old file slot for species
        For index As Integer = 0 To 7
            ' The second block of 8 species records has the same layout and must be read in full
            ' to reach num_species.
            cTIP.old_species(index) = LoadTIPspecies(br)
        Next

        cTIP.num_species = br.ReadInt16
        cTIP.old_num_species = br.ReadInt16

        'read other stuff in beginning of file
        cTIP.si_reference = br.ReadInt16
        cTIP.si_anchor = br.ReadInt16

        cTIP.RTp = br.ReadInt16
        cTIP.VTp = br.ReadInt16

        cTIP.interpolationType = br.ReadInt16

        cTIP.Est = br.ReadSingle
        cTIP.Trt = br.ReadSingle
        cTIP.xDly = br.ReadSingle
        For index As Integer = 0 To 2
            cTIP.Op(index) = br.ReadSingle
        Next
        For index As Integer = 0 To 2
            cTIP.RG(index) = br.ReadSingle
        Next

        For index As Integer = 0 To 7
            ' ReadChar takes as many bytes as the reader's encoding needs for one char (UTF-8 by
            ' default), so it takes one byte per char only for values below 128.
            cTIP.Utl(index) = br.ReadChar
        Next

        cTIP.OtU = br.ReadSingle
        cTIP.CTrt = br.ReadSingle
        cTIP.CTHeight = br.ReadSingle
        cTIP.CTAge = br.ReadSingle

        cTIP.CTbyHeight = br.ReadInt16
        cTIP.CTatEndTable = br.ReadInt16
        cTIP.PreCTLine = br.ReadInt16
        cTIP.PrePCTLine = br.ReadInt16
        cTIP.area = br.ReadSingle


        cTIP.ShowEcon = br.ReadChar

        ' The index order is row-major, each of the 8 rows holding its 4 coefficients, and it must
        ' match the file.
        For index As Integer = 0 To 7
            For jindex As Integer = 0 To 3
                cTIP.SnagCoef(index, jindex) = br.ReadSingle
            Next
        Next

        cTIP.ThinToSnag = br.ReadInt16

        'read fert_app class
        For index As Integer = 0 To 4
            cTIP.cFERT_APP_v31a10(index) = LoadTIPfertApp(br)
        Next

        cTIP.Fert_Status = br.ReadInt16
        cTIP.Fert_Default_Flag = br.ReadInt16
        For index As Integer = 0 To 7
            cTIP.CWDCoef(index, 0) = br.ReadSingle
        Next

        cTIP.RepHead = br.ReadInt16
        cTIP.includeStandDesc = br.ReadInt16
        cTIP.MAITable = br.ReadInt16
        cTIP.MSYTTable = br.ReadInt16
        cTIP.viewed_flag = br.ReadInt16
        ' These 1750 bytes are skipped unread, and every field after this point depends on the
        ' count staying exactly 1750.
        br.ReadBytes(1750)

        ' Files from release 59 onward carry 6 more bytes here; older releases go straight to the
        ' geography block, so this test keeps both layouts aligned.
        If cTIP.release >= 59 Then br.ReadBytes(6)

        cTIP.GeogParam = LoadTIPgeoParam(br)
        ' Read right after the geography block, so any change in that block's size moves this
        ' field.
        cTIP.ThinStand = br.ReadInt16

        cTIP.num_customcolumns = br.ReadInt16
        ' All 1024 entries (2048 bytes) are read regardless of num_customcolumns.
        For index As Integer = 0 To 1023
            cTIP.customcolumns(index) = br.ReadInt16
        Next

        'the 30 CustomDialog.pas SINDEX_default index, DLL_index sets
        For index As Integer = 0 To 29
            'files written for V3 only
            cTIP.site_curves(index) = LoadTIPSINDEX_default(br)
        Next

        ' Each utilization string takes a fixed 8 chars.
        cTIP.VDYP_Utl = modBTP.ReadChars(br, 8)
        cTIP.IRB_Utl = modBTP.ReadChars(br, 8)
        cTIP.MSYT_OtU = br.ReadInt16
        cTIP.VDYP_OtU = br.ReadInt16 'VDYP
        cTIP.IRB_OtU = br.ReadInt16 'IRM
        cTIP.Custom_Utl = modBTP.ReadChars(br, 8)
        cTIP.Custom_OtU = br.ReadInt16
        cTIP.age_type = br.ReadInt16
        ' This width has to stay at 70 to keep the fields that follow aligned.
        cTIP.AISelected = modBTP.ReadChars(br, 70)

        For index As Integer = 0 To 4
            cTIP.crop_trees(index) = br.ReadSingle
        Next

        cTIP.num_crop_trees_values = br.ReadInt16

        ' Row-major: each of the 3 rows holds its 5 values.
        For index As Integer = 0 To 2
            For jindex As Integer = 0 To 4
                cTIP.crop_index(index, jindex) = br.ReadInt16
            Next
        Next
        cTIP.num_fert_mixtures = br.ReadInt16

        For index As Integer = 0 To 4
            ' Five names of 10 chars each, always read in full.
            cTIP.cFert_Mixtures(index) = modBTP.ReadChars(br, 10)
        Next
        cTIP.num_fert_apps = br.ReadInt16
        cTIP.num_oaf_agents = br.ReadInt16

        ' Again all 16 slots are read regardless of num_oaf_agents.
        For index As Integer = 0 To 15
            cTIP.oaf_agent(index) = LoadTIPOaf_v32_a4(br)
        Next

        cTIP.decay = br.ReadInt16
        cTIP.waste = br.ReadInt16
        cTIP.breakage = br.ReadInt16

        'currently not used by TIPSYc
        cTIP.harv_group_selection = br.ReadInt16

        cTIP.stand_summary = br.ReadInt16
        cTIP.species_summary = br.ReadInt16

        ' 10 fixed slots each for the stand and species breakdowns.
        For index As Integer = 0 To 9
            cTIP.stand_breakdown(index) = br.ReadInt16
        Next

        For index As Integer = 0 To 9
            cTIP.species_breakdown(index) = br.ReadInt16
        Next

        cTIP.use_customoafs = br.ReadInt16
        cTIP.use_dwb = br.ReadInt16

        cTIP.vraf = br.ReadInt16
        cTIP.vraf_perc = br.ReadSingle
        cTIP.vraf_edge = br.ReadSingle
        cTIP.vraf_ht = br.ReadSingle

        ' Each of these summary arrays holds exactly two values, read in this order.
        cTIP.sum_flag(0) = br.ReadInt16
        cTIP.sum_flag(1) = br.ReadInt16

        cTIP.sum_density(0) = br.ReadSingle
        cTIP.sum_density(1) = br.ReadSingle

        cTIP.sum_bhage(0) = br.ReadSingle
        cTIP.sum_bhage(1) = br.ReadSingle

        cTIP.sum_ba(0) = br.ReadSingle
        cTIP.sum_ba(1) = br.ReadSingle

        cTIP.vraf_calctype = br.ReadInt16
        cTIP.vraf_geom_clumpsize = br.ReadSingle
        cTIP.vraf_geom_clumpshape = br.ReadInt16
        cTIP.vraf_regr_disp_size = br.ReadSingle
        cTIP.vraf_regr_agg_size = br.ReadSingle
        cTIP.vraf_regr_combo = br.ReadSingle
        cTIP.vraf_calcba_method = br.ReadInt16
        cTIP.vraf_geomvraf_ba_clumpsize = br.ReadSingle

        cTIP.windthrow = br.ReadInt16
        ' These windthrow fields are 4-byte integers, unlike the 2-byte flags around them.
        cTIP.windthrow_model = br.ReadInt32
        cTIP.windthrow_bearing = br.ReadInt32
        cTIP.windthrow_mws = br.ReadSingle
        cTIP.windthrow_direx = br.ReadInt32
        cTIP.windthrow_topex = br.ReadInt32
        cTIP.windthrow_elev = br.ReadSingle
        cTIP.windthrow_cl = br.ReadSingle
        cTIP.windthrow_al = br.ReadSingle
        cTIP.windthrow_ccwt = br.ReadSingle

        Finally
            ' Closing the reader also closes the file stream it wraps.
            br.Close()
            br = Nothing
        End Try

    End Sub

#End Region

End Module
