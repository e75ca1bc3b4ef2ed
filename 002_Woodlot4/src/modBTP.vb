Module modBTP
#Region " Batch Processing Variable "
    ''' <summary>
    ''' Each value is also the index of its column in clsBTP.cBTPCols, and its name, split into
    ''' words, becomes the column's display name. Last shares 134 with CustFertType_8, so the column
    ''' table holds 135 entries.
    ''' </summary>
    Public Enum eBTP
        none = -1
        TableNum = 0
        Species_1 = 1
        Species_2 = 2
        Species_3 = 3
        Species_4 = 4
        Species_5 = 5
        Species_6 = 6
        Species_7 = 7
        Species_8 = 8
        Height_1 = 9
        Height_2 = 10
        Height_3 = 11
        Height_4 = 12
        Height_5 = 13
        Height_6 = 14
        Height_7 = 15
        Height_8 = 16
        SIndex_1 = 17
        SIndex_2 = 18
        SIndex_3 = 19
        SIndex_4 = 20
        SIndex_5 = 21
        SIndex_6 = 22
        SIndex_7 = 23
        SIndex_8 = 24
        SComp_1 = 25
        SComp_2 = 26
        SComp_3 = 27
        SComp_4 = 28
        SComp_5 = 29
        SComp_6 = 30
        SComp_7 = 31
        SComp_8 = 32

        Stock_Ht_1 = 33
        Stock_Ht_2 = 34
        Stock_Ht_3 = 35
        Stock_Ht_4 = 36
        Stock_Ht_5 = 37
        Stock_Ht_6 = 38
        Stock_Ht_7 = 39
        Stock_Ht_8 = 40
        ExpectedGain_1 = 41
        ExpectedGain_2 = 42
        ExpectedGain_3 = 43
        ExpectedGain_4 = 44
        ExpectedGain_5 = 45
        ExpectedGain_6 = 46
        ExpectedGain_7 = 47
        ExpectedGain_8 = 48
        xxxGWRotationAge_1 = 49
        xxxGWRotationAge_2 = 50
        xxxGWRotationAge_3 = 51
        xxxGWRotationAge_4 = 52
        xxxGWRotationAge_5 = 53
        xxxGWRotationAge_6 = 54
        xxxGWRotationAge_7 = 55
        xxxGWRotationAge_8 = 56
        GWSelectionAge_1 = 57
        GWSelectionAge_2 = 58
        GWSelectionAge_3 = 59
        GWSelectionAge_4 = 60
        GWSelectionAge_5 = 61
        GWSelectionAge_6 = 62
        GWSelectionAge_7 = 63
        GWSelectionAge_8 = 64
        FIZ = 65
        InitDensity = 66
        TrtDensity = 67
        CTDensity = 68
        CTHeight = 69
        PN = 70
        OAF1 = 71
        OAF2 = 72
        TotalAge = 73
        xxxBHAge = 74
        Area = 75
        Util = 76
        Site = 77
        RegenDelay = 78
        Decay = 79
        Waste = 80
        Breakage = 81
        BEC = 82
        FertApp_1 = 83
        FertApp_2 = 84
        FertApp_3 = 85
        FertApp_4 = 86
        FertApp_5 = 87
        FertEffectiveness_1 = 88
        FertEffectiveness_2 = 89
        FertEffectiveness_3 = 90
        FertEffectiveness_4 = 91
        FertEffectiveness_5 = 92
        VRAFEdge = 93
        VRAFPerc = 94
        VRAFHt = 95

        VRAFEdge2 = 96
        VRAFEdge3 = 97
        VRAF_edgemethod = 98
        VRAF_ccmethod = 99
        WTModel = 100
        WTBearing = 101
        WTMWS = 102
        WTDirex = 103
        WTTopex = 104
        WTElev = 105
        WTCL = 106
        WTAL = 107
        CustFert_1 = 108
        CustFert_2 = 109
        CustFert_3 = 110
        CustFert_4 = 111
        CustFert_5 = 112
        CustFert_6 = 113
        CustFert_7 = 114
        CustFert_8 = 115
        Arm = 116
        CustomOAF_1 = 117
        CustomOAF_2 = 118
        CustomOAF_3 = 119
        CustomOAF_4 = 120
        CustomOAF_5 = 121
        CustomOAFInt_1 = 122
        CustomOAFInt_2 = 123
        CustomOAFInt_3 = 124
        CustomOAFInt_4 = 125
        CustomOAFInt_5 = 126
        CustFertType_1 = 127
        CustFertType_2 = 128
        CustFertType_3 = 129
        CustFertType_4 = 130
        CustFertType_5 = 131
        CustFertType_6 = 132
        CustFertType_7 = 133
        CustFertType_8 = 134
        Last = 134
    End Enum

    ''' <summary>
    ''' In-memory form of the batch file. LoadBTP and SaveBTP walk these fields in the same fixed
    ''' order with fixed sizes, because the file stores no tags or lengths.
    ''' </summary>
    Public Class clsBTP
        Friend cBTPCols() As clsBtpColumn = {}
        Friend signature As Int16 = 17
        Friend version As Int16 = 2
        Friend release As Int16 = 33
        Friend charWidth As Int16
        Friend charHeight As Int16
        Friend TopLine As Int16
        Friend LeftLine As Int16
        Friend Line As Int16
        Friend Dirty As Int16
        Friend Changed As Int16
        ''' <summary>
        ''' Twelve reserved bytes. SaveBTP writes the whole array, so it must stay at 12 bytes or
        ''' every later field shifts.
        ''' </summary>
        Friend FILE(11) As Byte
        Friend batchFileName As String = ""
        Friend inputFileName As String = ""
        Friend outputFileName As String = ""
        Friend errorFileName As String = ""
        Friend SkipLines As Int16
        Friend custfertFileName As String = ""
        Friend custfert_skip_lines As Int16
        Friend custOAFFileName As String = ""
        Friend custOAF_skip_lines As Int16

        Friend VRAF_edge_method As Int16    'edge of 0 for conifer 1 for DF Lw 2 for CW

        Friend DirectSI As Int16

        Friend tableformat As Int16
        Friend printerrors As Int16
        Friend noerrors As Int16
        Friend complete As Int16
        Friend standinfo As Int16
        Friend outputheaders As Int16
        Friend outputstandheaders As Int16
        Friend outputspeciesheaders As Int16

        'x for x% = 1 to 20 bticond(x%), two bytes each
        Friend cBatchCond As clsBtpCond
        'for x% = 1 to 50 batchspecdef(x%), 82 bytes each
        '    for y% = 1 to 8 batchspecdef(x%).scode(y%), 10 bytes each
        '    batchspecdef(x%).cuindex, two bytes        
        '    batchspecdef(x%).giavail, two bytes
        Friend cSpecDef() As clsBtpSpecDef = {}
        Friend num_customcolumns As Int16
        Friend CustomColumns() As Int16 = {}

        Friend TableFrom As Single = 0
        Friend TableTo As Single = 300
        Friend TableStep As Single = 10
        Friend userSteps As Byte
        Friend num_conversions As Int16
        ''' <summary>
        ''' Always 250 entries on disk, whatever num_conversions holds.
        ''' </summary>
        Friend cSpecMap() As clsBtpSpecMap = {}
        ''' <summary>
        ''' 19 entries of a 5-char code plus four singles. The writers loop to the array bounds, so
        ''' these sizes fix the file layout.
        ''' </summary>
        Friend cSnagCoef() As clsCoef = {}
        Friend cCwdCoef() As clsCoef = {}

    End Class
    Public Class clsCoef
        Friend species_code As String
        Friend B() As Single = {}
    End Class
    ''' <summary>
    ''' On disk this is five Int16 values followed by a 256-char value, 266 bytes in all.
    ''' </summary>
    Public Class clsBtpCond
        Friend active As Int16
        Friend start_col As Int16
        Friend end_col As Int16
        Friend datatype As Int16
        Friend comptype As Int16
        Friend value As String
    End Class
    ''' <summary>
    ''' On disk this is eight 10-char codes, then cu_index, then gi_avail: 84 bytes.
    ''' </summary>
    Public Class clsBtpSpecDef
        Friend code() As String = {}
        Friend cu_index As Int16
        Friend gi_avail As Int16
    End Class

    ''' <summary>
    ''' start_col and end_col are 1-based here and 0-based in the file. The -1 defaults on the ID
    ''' fields mean no link.
    ''' </summary>
    Public Class clsBtpColumn
        Friend Name As String
        Friend active As Int16
        Friend start_col As Int16
        Friend end_col As Int16

        Friend enabled As Boolean
        Friend eBTP As eBTP
        Friend SpeciesRequired As Int32
        Friend FertRequired As Int32

        Friend AlternateActiveID As Int32
        Friend AlternateActiveID2 As Int32

        Public Sub New()
            Name = ""
            active = 0
            start_col = 0
            end_col = 0
            enabled = True
            eBTP = modBTP.eBTP.none
            SpeciesRequired = -1
            FertRequired = -1
            AlternateActiveID = -1
            AlternateActiveID2 = -1
        End Sub
    End Class
    Public Class clsBtpSpecMap
        Friend Code As String
        Friend FIZ As String
        Friend VolCurve As String
        Friend SiteCurve As String

        ''' <summary>
        ''' Not stored in the file, so these stay -1 after LoadBTP.
        ''' </summary>
        Friend VolCurveID As Int32 = -1
        Friend SiteCurveID As Int32 = -1
    End Class
#End Region
    Friend BTP As clsBTP = Nothing


    Friend TIPSYspecies(,) As String = {{"AT", "C", "Trembling Aspen"}, _
    {"CWC", "C", "Coastal Western Redcedar"}, _
    {"CWI", "I", "Interior Western Redcedar"}, _
    {"DR", "C", "Red Alder"}, _
    {"FDC", "C", "Coastal Douglas-fir"}, _
    {"FDI", "I", "Interior Douglas-fir"}, _
    {"HWC", "C", "Coastal Western Hemlock"}, _
    {"HWI", "I", "Interior Western Hemlock"}, _
    {"PLI", "I", "Lodgepole Pine"}, _
    {"SS", "C", "Sitka Spruce"}, _
    {"SW", "I", "White Spruce"}}

    ''' <summary>
    ''' Sets enabled and the alternate links on the column table. It needs BTP loaded with all 135
    ''' columns.
    ''' </summary>
    Friend Sub UpdateDisabled()
        Dim col As Int32
        Dim count As Int32

        ' Species 1 is always treated as active, so count is at least 1.
        BTP.cBTPCols(eBTP.Species_1).active = 1
        count = 0
        ' Only the leading run of active species counts. With species 1, 2 and 4 active, count is
        ' 2, and the species 4 columns are disabled.
        For col = 0 To 7
            If BTP.cBTPCols(eBTP.Species_1 + col).active = 1 Then
                count += 1
            Else
                Exit For
            End If
        Next
        For col = 0 To 7
            Dim ena As Boolean = col < count
            BTP.cBTPCols(eBTP.Species_1 + col).enabled = ena
            BTP.cBTPCols(eBTP.SComp_1 + col).enabled = ena
            ' With DirectSI = 1, site index is entered directly and height is ignored. Otherwise
            ' the reverse holds.
            If BTP.DirectSI = 1 Then
                BTP.cBTPCols(eBTP.SIndex_1 + col).enabled = ena
                BTP.cBTPCols(eBTP.Height_1 + col).enabled = False
            Else
                BTP.cBTPCols(eBTP.SIndex_1 + col).enabled = False
                BTP.cBTPCols(eBTP.Height_1 + col).enabled = ena
            End If
            BTP.cBTPCols(eBTP.Stock_Ht_1 + col).enabled = ena
            BTP.cBTPCols(eBTP.CustFert_1 + col).enabled = ena
            BTP.cBTPCols(eBTP.CustFertType_1 + col).enabled = ena
            BTP.cBTPCols(eBTP.ExpectedGain_1 + col).enabled = ena
            BTP.cBTPCols(eBTP.GWSelectionAge_1 + col).enabled = ena

            'select GW Table years or ages, based on options
            BTP.cBTPCols(eBTP.GWSelectionAge_1 + col).AlternateActiveID = eBTP.ExpectedGain_1 + col
            'set enabled for the coming disaster info
            BTP.cBTPCols(eBTP.CustFert_1 + col).AlternateActiveID = eBTP.CustFert_1
            BTP.cBTPCols(eBTP.CustFertType_1 + col).AlternateActiveID = eBTP.CustFert_1

            BTP.cBTPCols(eBTP.Height_1 + col).AlternateActiveID = eBTP.SIndex_1 + col
        Next
        BTP.cBTPCols(eBTP.SComp_1).AlternateActiveID = eBTP.Species_2


        ' Total age and site are only asked for when site index is entered directly.
        BTP.cBTPCols(eBTP.TotalAge).enabled = BTP.DirectSI = 1
        BTP.cBTPCols(eBTP.Site).enabled = BTP.DirectSI = 1

        ' Enables the first unused species slot so another species can be added. When all 8 are in
        ' use there is none.
        If count <= 7 Then BTP.cBTPCols(eBTP.Species_1 + count).enabled = True

        ' Unlike species, FertApp_1 is not forced active, so count can be 0, and that disables
        ' every fert column. No extra slot is opened here.
        count = 0
        For col = 0 To 4
            If BTP.cBTPCols(eBTP.FertApp_1 + col).active = 1 Then
                count += 1
            Else
                Exit For
            End If
        Next
        For col = 0 To 4
            Dim ena As Boolean = col < count
            BTP.cBTPCols(eBTP.FertApp_1 + col).enabled = ena
            BTP.cBTPCols(eBTP.FertEffectiveness_1 + col).enabled = ena
            BTP.cBTPCols(eBTP.FertEffectiveness_1 + col).AlternateActiveID = eBTP.FertApp_1 + col
            BTP.cBTPCols(eBTP.FertEffectiveness_1 + col).AlternateActiveID2 = eBTP.FertEffectiveness_1 + col
        Next
    End Sub


    ''' <summary>
    ''' Replaces BTP before reading, so a read that fails partway leaves BTP holding a partly filled
    ''' definition. Header values are taken as stored, and none of them changes how the rest is
    ''' parsed.
    ''' </summary>
    Friend Sub LoadBTP(ByVal filename As String)
        BTP = New clsBTP
        Dim br As New System.IO.BinaryReader(System.IO.File.Open(filename, IO.FileMode.Open, IO.FileAccess.Read))
        Try

        'signature as integer,			'batch input file signature
        'version	as integer,			'major version number
        'release		as integer,			'minor version number
        'charWidth		as integer,			'width of a character on this screen
        'charHeight		as integer,			'height of a character on this screen
        'TopLine		as integer,			'highest line of text on the screen
        'LeftLine		as integer,			'leftmost char on the screen
        'line			as integer,			'cursor row
        'dirty			as integer,			'screen dirty flag
        'changed		as integer            'command line dirty flag

        BTP.signature = br.ReadInt16()
        BTP.version = br.ReadInt16()
        BTP.release = br.ReadInt16()
        BTP.charWidth = br.ReadInt16()
        BTP.charHeight = br.ReadInt16()
        BTP.TopLine = br.ReadInt16()
        BTP.LeftLine = br.ReadInt16()
        BTP.Line = br.ReadInt16()
        BTP.Dirty = br.ReadInt16()
        BTP.Changed = br.ReadInt16()

        'file(1 to 12)                  'extra space
        ReDim BTP.FILE(11)
        ' ReadBytes returns fewer than 12 bytes at end of stream, and SaveBTP would then write
        ' fewer back.
        BTP.FILE = br.ReadBytes(12)


        'batchfilename     as string * 256,    'batch input file name
        'inputfilename     as string * 256,    'tipsy input file
        'outputfilename    as string * 256,    'tipsy output file
        'errorfilename     as string * 256,    'tipsy error file
        'skiplines	as integer,			    'lines to skip in input file

        'custfertfilename as string * 256,   'custom fert input file name
        'custfert_skip_lines as integer	    'custom fert lines to skip in the input file


        'custOAFFilename   as string * 256,	'custom lookup oaf input file name
        'custOAF_skip_lines as integer	    'custom oaf lines to skip in the input file

        BTP.batchFileName = ReadChars(br, 256)
        BTP.inputFileName = ReadChars(br, 256)
        BTP.outputFileName = ReadChars(br, 256)
        BTP.errorFileName = ReadChars(br, 256)
        BTP.SkipLines = br.ReadInt16()
        BTP.custfertFileName = ReadChars(br, 256)
        BTP.custfert_skip_lines = br.ReadInt16()
        BTP.custOAFFileName = ReadChars(br, 256)
        BTP.custOAF_skip_lines = br.ReadInt16()


        'table column defintions
        ReDim BTP.cBTPCols(134)
        For col = 0 To 95
            BTP.cBTPCols(col) = New clsBtpColumn
            ' eBTP must be set before ReadBatchVar, which builds the display name from it.
            BTP.cBTPCols(col).eBTP = col
            ReadBatchVar(br, BTP.cBTPCols(col))
        Next
        ' VRAF_edge_method sits between columns 95 and 96, and DirectSI between 116 and 117.
        ' SaveBTP must keep both in exactly these places.
        BTP.VRAF_edge_method = br.ReadInt16()   'rules to use for VRAF dogleg using edge method (0 cc or 1 height)
        For col = 96 To 116
            BTP.cBTPCols(col) = New clsBtpColumn
            BTP.cBTPCols(col).eBTP = col
            ReadBatchVar(br, BTP.cBTPCols(col))
        Next
        BTP.DirectSI = br.ReadInt16()

        For col = 117 To 134
            BTP.cBTPCols(col) = New clsBtpColumn
            BTP.cBTPCols(col).eBTP = col
            ReadBatchVar(br, BTP.cBTPCols(col))
        Next

        BTP.tableformat = br.ReadInt16()
        BTP.printerrors = br.ReadInt16()
        BTP.noerrors = br.ReadInt16()
        BTP.complete = br.ReadInt16()
        BTP.standinfo = br.ReadInt16()
        BTP.outputheaders = br.ReadInt16()
        BTP.outputstandheaders = br.ReadInt16()
        BTP.outputspeciesheaders = br.ReadInt16()

        BTP.cBatchCond = New clsBtpCond
        ReadBatchCond(br, BTP.cBatchCond)

        ReDim BTP.cSpecDef(49)
        For x = 0 To 49
            BTP.cSpecDef(x) = New clsBtpSpecDef
            ReadSpecDef(br, BTP.cSpecDef(x))
        Next
        ' A count followed by a fixed block of 1024 Int16 slots: 2 + 2048 bytes.
        ReadCustomColumns(br, BTP)

        BTP.TableFrom = br.ReadSingle()
        BTP.TableTo = br.ReadSingle()
        BTP.TableStep = br.ReadSingle()
        BTP.userSteps = br.ReadByte()
        BTP.num_conversions = br.ReadInt16()
        ' All 250 map entries are read regardless of num_conversions.
        ReDim BTP.cSpecMap(249)
        For x = 0 To 249
            BTP.cSpecMap(x) = New clsBtpSpecMap
            ReadSpecMap(br, BTP.cSpecMap(x))
        Next

        ReadSnagCoefs(br, BTP)
        ReadCwdCoefs(br, BTP)

        Finally
            br.Close()
        End Try
        br = Nothing

        ' Names built from xxx-prefixed members keep the prefix, because lowercase letters at the
        ' start add no space. UpdateDisabled never touches these columns, so they stay disabled.
        For x = 0 To BTP.cBTPCols.GetUpperBound(0)
            If BTP.cBTPCols(x).Name.StartsWith("xxx") Then BTP.cBTPCols(x).enabled = False
        Next
    End Sub
    ''' <summary>
    ''' Places species 6 after species 5 with the same spacing as 4 to 5. Species_4 at 10 and
    ''' Species_5 at 14 give move 4, so Species_6 starts at 18 and ends at Species_5's end + 4.
    ''' Existing positions for these three columns are overwritten.
    ''' </summary>
    Friend Sub AddSpecies6()
        Dim move As Int16
        move = BTP.cBTPCols(eBTP.Species_6 - 1).start_col - BTP.cBTPCols(eBTP.Species_6 - 2).start_col

        BTP.cBTPCols(eBTP.Species_6).start_col = BTP.cBTPCols(eBTP.Species_6 - 1).start_col + move
        BTP.cBTPCols(eBTP.Species_6).end_col = BTP.cBTPCols(eBTP.Species_6 - 1).end_col + move
        BTP.cBTPCols(eBTP.Species_6).active = BTP.cBTPCols(eBTP.Species_6 - 1).active

        move = BTP.cBTPCols(eBTP.SComp_6 - 1).start_col - BTP.cBTPCols(eBTP.SComp_6 - 2).start_col
        BTP.cBTPCols(eBTP.SComp_6).start_col = BTP.cBTPCols(eBTP.SComp_6 - 1).start_col + move
        BTP.cBTPCols(eBTP.SComp_6).end_col = BTP.cBTPCols(eBTP.SComp_6 - 1).end_col + move
        BTP.cBTPCols(eBTP.SComp_6).active = BTP.cBTPCols(eBTP.SComp_6 - 1).active


        move = BTP.cBTPCols(eBTP.GWSelectionAge_6 - 1).start_col - BTP.cBTPCols(eBTP.GWSelectionAge_6 - 2).start_col
        BTP.cBTPCols(eBTP.GWSelectionAge_6).start_col = BTP.cBTPCols(eBTP.GWSelectionAge_6 - 1).start_col + move
        BTP.cBTPCols(eBTP.GWSelectionAge_6).end_col = BTP.cBTPCols(eBTP.GWSelectionAge_6 - 1).end_col + move
        BTP.cBTPCols(eBTP.GWSelectionAge_6).active = BTP.cBTPCols(eBTP.GWSelectionAge_6 - 1).active
    End Sub


    Friend Sub ReadSnagCoefs(ByVal br As System.IO.BinaryReader, ByRef BTP As clsBTP)
        ReDim BTP.cSnagCoef(18)
        For x = 0 To BTP.cSnagCoef.GetUpperBound(0)
            BTP.cSnagCoef(x) = New clsCoef
            ReDim BTP.cSnagCoef(x).B(3)
            With BTP.cSnagCoef(x)
                .species_code = ReadChars(br, 5)
                For y = 0 To .B.GetUpperBound(0)
                    .B(y) = br.ReadSingle
                Next
            End With
        Next
    End Sub
    Friend Sub ReadCwdCoefs(ByVal br As System.IO.BinaryReader, ByRef BTP As clsBTP)
        ReDim BTP.cCwdCoef(18)
        For x = 0 To BTP.cCwdCoef.GetUpperBound(0)
            BTP.cCwdCoef(x) = New clsCoef
            ' One coefficient per CWD entry: 5 chars + 4 bytes.
            ReDim BTP.cCwdCoef(x).B(0)
            With BTP.cCwdCoef(x)
                .species_code = ReadChars(br, 5)
                For y = 0 To .B.GetUpperBound(0)
                    .B(y) = br.ReadSingle
                Next
            End With
        Next
    End Sub

    Friend Sub WriteSnagCoefs(ByVal bw As System.IO.BinaryWriter, ByRef BTP As clsBTP)
        For x = 0 To BTP.cSnagCoef.GetUpperBound(0)
            With BTP.cSnagCoef(x)
                WriteChars(bw, .species_code, 5)
                For y = 0 To .B.GetUpperBound(0)
                    bw.Write(.B(y))
                Next
            End With
        Next
    End Sub
    Friend Sub WriteCwdCoefs(ByVal bw As System.IO.BinaryWriter, ByRef BTP As clsBTP)
        For x = 0 To BTP.cCwdCoef.GetUpperBound(0)
            With BTP.cCwdCoef(x)
                WriteChars(bw, .species_code, 5)
                For y = 0 To .B.GetUpperBound(0)
                    bw.Write(.B(y))
                Next
            End With
        Next
    End Sub

    ''' <summary>
    ''' num_customcolumns must be 0 to 1024. Zeros pad the rest of the block so it always fills 1024
    ''' slots.
    ''' </summary>
    Friend Sub WriteCustomColumns(ByVal bw As System.IO.BinaryWriter, ByRef BTP As clsBTP)
        bw.Write(BTP.num_customcolumns)
        For x = 0 To BTP.num_customcolumns - 1
            bw.Write(BTP.CustomColumns(x))
        Next
        Dim nul As Int16 = 0
        For x = BTP.num_customcolumns To 1023
            bw.Write(nul)
        Next
    End Sub
    Friend Sub ReadCustomColumns(ByVal br As System.IO.BinaryReader, ByRef BTP As clsBTP)
        BTP.num_customcolumns = br.ReadInt16
        ' A count of 0 gives an empty array, since ReDim to -1 has no elements.
        ReDim BTP.CustomColumns(BTP.num_customcolumns - 1)
        For x = 0 To BTP.num_customcolumns - 1
            BTP.CustomColumns(x) = br.ReadInt16
        Next
        For x = BTP.num_customcolumns To 1023
            br.ReadInt16()
        Next
    End Sub

    Friend Sub ReadBatchCond(ByVal br As System.IO.BinaryReader, ByRef batchCond As clsBtpCond)


        'active as integer,
        'start_col as integer,
        'end_col as integer,
        'datatype as integer,
        'comptype as integer,
        'value as string * 256
        With batchCond
            .active = br.ReadInt16()
            .start_col = br.ReadInt16()
            .end_col = br.ReadInt16()
            .datatype = br.ReadInt16()
            .comptype = br.ReadInt16()
            .value = ReadChars(br, 256)
        End With
    End Sub
    Friend Sub WriteBatchCond(ByVal bw As System.IO.BinaryWriter, ByRef batchCond As clsBtpCond)
        With batchCond
            bw.Write(.active)
            bw.Write(.start_col)
            bw.Write(.end_col)
            bw.Write(.datatype)
            bw.Write(.comptype)
            WriteChars(bw, .value, 256)
        End With
    End Sub
    ''' <summary>
    ''' Strips NUL padding and outer spaces. Stored text therefore comes back trimmed, and an
    ''' all-padding field comes back as "".
    ''' </summary>
    Friend Function ReadChars(ByVal br As System.IO.BinaryReader, ByVal count As Int32) As String
        Dim ret As String = New String(br.ReadChars(count))
        Return ret.Replace(vbNullChar, "").Trim         'used to be have a first char of "0"
    End Function

    Friend Sub ReadSpecDef(ByVal br As System.IO.BinaryReader, ByRef SpecDef As clsBtpSpecDef)
        '	for x% = 1 to 50 batchspecdef(x%), 82 bytes each
        '	for y% = 1 to 8 batchspecdef(x%).scode(y%), 10 bytes each
        '    batchspecdef(x%).cuindex, two bytes        
        '    batchspecdef(x%).giavail, two bytes
        'my implementation  index scode() starts with 0
        ReDim SpecDef.code(7)
        For y = 0 To 7
            SpecDef.code(y) = ReadChars(br, 10)
        Next
        SpecDef.cu_index = br.ReadInt16()
        SpecDef.gi_avail = br.ReadInt16()
    End Sub
    Friend Sub WriteSpecDef(ByVal bw As System.IO.BinaryWriter, ByRef SpecDef As clsBtpSpecDef)
        ' Writes as many codes as the array holds. Loaded entries have 8, which the 84-byte layout
        ' requires.
        For y = 0 To SpecDef.code.GetUpperBound(0)
            WriteChars(bw, SpecDef.code(y), 10)
        Next
        bw.Write(SpecDef.cu_index)
        bw.Write(SpecDef.gi_avail)
    End Sub

    Friend Sub ReadSpecMap(ByVal br As System.IO.BinaryReader, ByVal SpecMap As clsBtpSpecMap)
        'this is the default code when reading the file, 
        'the modified code is read when the Batch Processing table is opened
        SpecMap.Code = ReadChars(br, 5)
        SpecMap.FIZ = ReadChars(br, 1)
        ' SiteCurve comes before VolCurve on disk, the reverse of the class field order.
        ' WriteSpecMap keeps the same order.
        SpecMap.SiteCurve = ReadChars(br, 5)
        SpecMap.VolCurve = ReadChars(br, 5)
    End Sub
    Friend Sub WriteSpecMap(ByVal bw As System.IO.BinaryWriter, ByVal SpecMap As clsBtpSpecMap)
        With SpecMap
            WriteChars(bw, .Code, 5)
            WriteChars(bw, .FIZ, 1)
            WriteChars(bw, .SiteCurve, 5)
            WriteChars(bw, .VolCurve, 5)
        End With
    End Sub

    Friend Sub WriteBatchVar(ByVal bw As System.IO.BinaryWriter, ByVal bc As clsBtpColumn)
        bw.Write(bc.active)
        ' Inverse of ReadBatchVar's +1. An inactive column read from -1 holds 0 and is written
        ' back as -1.
        bw.Write(Convert.ToInt16(bc.start_col - 1))
        bw.Write(Convert.ToInt16(bc.end_col - 1))
    End Sub

    Friend Sub ReadBatchVar(ByVal br As System.IO.BinaryReader, ByVal bc As clsBtpColumn)
        bc.active = br.ReadInt16()
        bc.start_col = Convert.ToInt16(br.ReadInt16() + 1)
        bc.end_col = Convert.ToInt16(br.ReadInt16() + 1)

        ' A stored start of -1 or lower marks the column inactive, whatever its active flag says.
        If bc.start_col <= 0 Then bc.active = 0
        ' Any nonzero flag becomes 1, so a stored 5 is saved back as 1.
        If bc.active Then
            bc.active = 1
            ' A stored end of -1 on an active column means a single-character field ending at its
            ' start.
            If bc.end_col = 0 Then bc.end_col = bc.start_col
        End If

        bc.Name = bc.eBTP.ToString
#Disable Warning BC42016 ' Conversion from String to Short is not allowed.
        ' Splits the member name into words. A space goes before a capital that follows a
        ' lowercase letter, and before a digit run. "InitDensity" becomes "Init Density" and
        ' "OAF1" becomes "OAF 1".
        Dim name As String = ""
        Dim alpha As Int32 = 0
        For Each ch As Char In bc.Name.ToCharArray
            Select Case ch
                Case "A"c To "Z"c
                    If alpha AndAlso Not name.EndsWith(" ") Then name &= " "
                    alpha = 0
                Case "a"c To "z"c
                    alpha = 1
                Case "0"c To "9"c
                    If alpha <> 2 AndAlso Not name.EndsWith(" ") Then name &= " "
                    alpha = 2
                Case Else
                    alpha = 3
            End Select
            If ch = "_"c Then ch = " "c
            name &= ch
        Next
        bc.Name = name.Trim
#Enable Warning BC42016 ' Conversion from String to Short is not allowed.
    End Sub

    ''' <summary>
    ''' Trimmed text must be no longer than length. Longer text is written in full and shifts every
    ''' later field, while shorter text is padded with NULs.
    ''' </summary>
    Friend Sub WriteChars(ByVal bw As System.IO.BinaryWriter, ByVal txt As String, ByVal length As Int32)
        If txt Is Nothing Then txt = ""
        txt = txt.Trim.PadRight(length, Chr(0))
        bw.Write(txt.ToCharArray)
    End Sub

    ''' <summary>
    ''' File.Create truncates any existing file. The write order must mirror LoadBTP field for
    ''' field.
    ''' </summary>
    Friend Sub SaveBTP(ByVal BTP As clsBTP, ByVal filename As String)
        Dim bw As New System.IO.BinaryWriter(System.IO.File.Create(filename))
        Try

        'signature as integer,			'batch input file signature
        'version	as integer,			'major version number
        'release		as integer,			'minor version number
        'charWidth		as integer,			'width of a character on this screen
        'charHeight		as integer,			'height of a character on this screen
        'TopLine		as integer,			'highest line of text on the screen
        'LeftLine		as integer,			'leftmost char on the screen
        'line			as integer,			'cursor row
        'dirty			as integer,			'screen dirty flag
        'changed		as integer            'command line dirty flag

        bw.Write(BTP.signature)
        bw.Write(BTP.version)
        bw.Write(BTP.release)
        bw.Write(BTP.charWidth)
        bw.Write(BTP.charHeight)
        bw.Write(BTP.TopLine)
        bw.Write(BTP.LeftLine)
        bw.Write(BTP.Line)
        bw.Write(BTP.Dirty)
        bw.Write(BTP.Changed)

        'file(1 to 12)                  'extra space
        bw.Write(BTP.FILE)

        'batchfilename     as string * 256,    'batch input file name
        'inputfilename     as string * 256,    'tipsy input file
        'outputfilename    as string * 256,    'tipsy output file
        'errorfilename     as string * 256,    'tipsy error file
        'skiplines	as integer,			    'lines to skip in input file

        'custfertfilename as string * 256,   'custom fert input file name
        'custfert_skip_lines as integer	    'custom fert lines to skip in the input file


        'custOAFFilename   as string * 256,	'custom lookup oaf input file name
        'custOAF_skip_lines as integer	    'custom oaf lines to skip in the input file
        WriteChars(bw, BTP.batchFileName, 256)
        WriteChars(bw, BTP.inputFileName, 256)
        WriteChars(bw, BTP.outputFileName, 256)
        WriteChars(bw, BTP.errorFileName, 256)
        bw.Write(BTP.SkipLines)
        WriteChars(bw, BTP.custfertFileName, 256)
        bw.Write(BTP.custfert_skip_lines)
        WriteChars(bw, BTP.custOAFFileName, 256)
        bw.Write(BTP.custOAF_skip_lines)

        'table column defintions
        For col = 0 To 95
            WriteBatchVar(bw, BTP.cBTPCols(col))
        Next
        bw.Write(BTP.VRAF_edge_method)  'rules to use for VRAF dogleg using edge method (0 cc or 1 height)
        For col = 96 To 116
            WriteBatchVar(bw, BTP.cBTPCols(col))
        Next
        bw.Write(BTP.DirectSI)
        For col = 117 To 134
            WriteBatchVar(bw, BTP.cBTPCols(col))
        Next


        bw.Write(BTP.tableformat)
        bw.Write(BTP.printerrors)
        bw.Write(BTP.noerrors)
        bw.Write(BTP.complete)
        bw.Write(BTP.standinfo)
        bw.Write(BTP.outputheaders)
        bw.Write(BTP.outputstandheaders)
        bw.Write(BTP.outputspeciesheaders)

        '	for x% = 1 to 20 bticond(x%), two bytes each
        WriteBatchCond(bw, BTP.cBatchCond)

        '	for x% = 1 to 50 batchspecdef(x%), 82 bytes each
        '	for y% = 1 to 8 batchspecdef(x%).scode(y%), 10 bytes each
        '    batchspecdef(x%).cuindex, two bytes        
        '    batchspecdef(x%).giavail, two bytes
        For x = 0 To 49
            WriteSpecDef(bw, BTP.cSpecDef(x))
        Next
        WriteCustomColumns(bw, BTP)

        'tablefrom as single,               '4 bytes
        'tableto as single,                 '4 bytes
        'tablestep as single,               '4 bytes
        'usersteps(1 to 2) as byte          '2 bytes
        bw.Write(BTP.TableFrom)
        bw.Write(BTP.TableTo)
        bw.Write(BTP.TableStep)
        ' userSteps is a single byte on disk.
        bw.Write(BTP.userSteps)

        'num_conversions as integer         '2 bytes
        bw.Write(BTP.num_conversions)

        'for x% = 1 to 250 specconv(x%), 16 bytes each
        For x = 0 To 249
            WriteSpecMap(bw, BTP.cSpecMap(x))
        Next

        WriteSnagCoefs(bw, BTP)
        WriteCwdCoefs(bw, BTP)

        bw.Flush()
        Finally
            bw.Close()
        End Try
        bw = Nothing


    End Sub


End Module
