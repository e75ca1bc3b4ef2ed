Module modBTPinput
    '2021.04.27 added users choice for Trt density.
    '2022.03.16 added GW reforestation choices
    '2022.07.06 modified Height drivers - setHeightGrowthMultiple - changed tree growth logic
    '2022.09.09 added growth division multiplier
    '2024.02.16 - added Custom Fert labels
    '2022.10.02 - added Custom OAF labels
    '2024.02.16 updated custom fert labels


    '-----------------------------------------------------------------------
    'btipsy.exe /log /NO_UI
    'btipsy.exe clears the log at the start of the run and will log all incoming and outbound messages
    'btipsy.exe will do any action on the log (GDC, detailed GDC) and terminate when done
    '-----------------------------------------------------------------------

    '2024.02.16 updated custom fert labels
    Friend cBTPinGroup() As clsBTPinputGroup = {}
    Friend cBTPinField() As clsBTPinputField = {}

    ''' <summary>
    ''' Members after none count up from TableNum = 0. Inserting a member anywhere shifts the
    ''' numeric value of every member after it.
    ''' </summary>
    Public Enum eBTPinput
        none = -1
        TableNum
        Species_1
        Species_2
        Species_3
        Species_4
        Species_5
        Species_6
        Species_7
        Species_8
        Height_1
        Height_2
        Height_3
        Height_4
        Height_5
        Height_6
        Height_7
        Height_8
        SIndex_1
        SIndex_2
        SIndex_3
        SIndex_4
        SIndex_5
        SIndex_6
        SIndex_7
        SIndex_8
        SComp_1
        SComp_2
        SComp_3
        SComp_4
        SComp_5
        SComp_6
        SComp_7
        SComp_8
        Stock_Ht_1
        Stock_Ht_2
        Stock_Ht_3
        Stock_Ht_4
        Stock_Ht_5
        Stock_Ht_6
        Stock_Ht_7
        Stock_Ht_8
        ExpectedGain_1
        ExpectedGain_2
        ExpectedGain_3
        ExpectedGain_4
        ExpectedGain_5
        ExpectedGain_6
        ExpectedGain_7
        ExpectedGain_8
        xxxGWRotationAge_1
        xxxGWRotationAge_2
        xxxGWRotationAge_3
        xxxGWRotationAge_4
        xxxGWRotationAge_5
        xxxGWRotationAge_6
        xxxGWRotationAge_7
        xxxGWRotationAge_8
        GWSelectionAge_1        '2022.03.16
        GWSelectionAge_2
        GWSelectionAge_3
        GWSelectionAge_4
        GWSelectionAge_5
        GWSelectionAge_6
        GWSelectionAge_7
        GWSelectionAge_8
        FIZ
        InitDensity
        TrtDensity
        CTDensity
        CTHeight
        PN
        OAF1
        OAF2
        TotalAge
        xxxBHAge
        Area
        Util
        Site
        RegenDelay
        Decay
        Waste
        Breakage
        BEC
        FertApp_1
        FertApp_2
        FertApp_3
        FertApp_4
        FertApp_5
        FertEffectiveness_1
        FertEffectiveness_2
        FertEffectiveness_3
        FertEffectiveness_4
        FertEffectiveness_5
        VRAFEdge
        VRAFPerc
        VRAFHt
        VRAFEdge2
        VRAFEdge3
        VRAF_edgemethod
        VRAF_ccmethod
        WTModel
        WTBearing
        WTMWS
        WTDirex
        WTTopex
        WTElev
        WTCL
        WTAL
        CustFert_1
        CustFert_2
        CustFert_3
        CustFert_4
        CustFert_5
        CustFert_6
        CustFert_7
        CustFert_8
        Arm
        CustomOAF_1
        CustomOAF_2
        CustomOAF_3
        CustomOAF_4
        CustomOAF_5
        CustomOAFInt_1
        CustomOAFInt_2
        CustomOAFInt_3
        CustomOAFInt_4
        CustomOAFInt_5
        CustFertType_1
        CustFertType_2
        CustFertType_3
        CustFertType_4
        CustFertType_5
        CustFertType_6
        CustFertType_7
        CustFertType_8
        passThrough
        ''' <summary>
        ''' Last is an alias of passThrough, not a separate slot. A member added after passThrough
        ''' must also move Last, or loops that stop at Last will miss it.
        ''' </summary>
        Last = passThrough
        'Older names of the members above
        ID = TableNum
        Sp1_Pct = Species_1
        Sp8_Pct = Species_8
        species_R1 = SComp_1
        sp_gw_1 = ExpectedGain_1
        sp_sh_1 = Stock_Ht_1
        sp_i_1 = SIndex_1
        sp_h_1 = Height_1
    End Enum

    ''' <summary>
    ''' Describes one input column. eBTP stays none until the field is tied to an enum member.
    ''' </summary>
    Public Class clsBTPinputField
        Inherits Object
        Friend Name As String = ""
        Friend eBTP As eBTPinput = eBTPinput.none
        Friend InTable As Short = 0       '0=not used; 1=main; 2=previous
        Friend InitialWidth As Integer = 2
        Friend Hidden As Boolean = False
    End Class
    ''' <summary>
    ''' Each group keeps its own field array, separate from the module-level cBTPinField. Section
    ''' has no default, so it is Nothing until set.
    ''' </summary>
    Public Class clsBTPinputGroup
        Inherits Object
        Friend Section As String
        Friend cBTPinField() As clsBTPinputField = {}
    End Class
End Module
