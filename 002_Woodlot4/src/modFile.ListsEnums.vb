' Defines the module's shared data types: species wrappers, code and description items with lookup
' tables, dropdown list sources, the column and option enumerations, and row and column filters
' that are saved to and loaded from text. Filters are stored as tab-separated lines whose first
' field is a marker (*RowFilter, *Row or *ColFilter). A row filter keeps one clsRow per *Row line,
' while a column filter keeps a single line of column names. Column names become eColumn values by
' matching them against the GetColumnName text of each entry in cAllColumns, and operators are
' matched through sOperator, so both must be filled before a filter is loaded. Some enumeration
' values double as stored numbers or array indexes, so their order matters.
Option Compare Text

Imports System.IO

Partial Module modFile

    'for a single reference line.
    'used in interpolation
    Partial Public Class clsSpeciesTIPSY

        ''' <summary>
        ''' The label depends on the current project, because HeightCurve and VolumeCurve are
        ''' indexed by cProject.CoastInterior; the same species shows the curves for whichever
        ''' region that value selects.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return Code & " - " & Name & " [" & HeightCurve(cProject.CoastInterior) & "/" & VolumeCurve(cProject.CoastInterior) & "]"
        End Function
    End Class

    ''' <summary>
    ''' Pairs a VRI species entry with per-stand values: its percent of the stand, its genetic worth
    ''' and whether it is included. Both constructors set the same three values, and the string form
    ''' resolves the species through SetSpeciesByCode.
    ''' </summary>
    Public Class clsSpecies
        Friend SpecVRI As modFile.clsSpeciesVRI
        Friend Percent As Integer = 0
        Friend GeneticWorth As Integer = 0
        Friend Included As Boolean = True

        Public Sub New(ByVal cVRI As modFile.clsSpeciesVRI, Optional ByVal pt As Integer = 0, Optional ByVal gw As Integer = 0, Optional ByVal inc As Boolean = True)
            SpecVRI = cVRI
            Percent = pt
            GeneticWorth = gw
            Included = inc
        End Sub
        Public Sub New(ByVal cd As String, Optional ByVal pt As Integer = 0, Optional ByVal gw As Integer = 0, Optional ByVal inc As Boolean = True)
            ' Starting from Nothing means an unknown code leaves no species set, rather than some
            ' earlier one.
            SpecVRI = Nothing
            Percent = pt
            GeneticWorth = gw
            Included = inc
            SetSpeciesByCode(cd)
        End Sub
        ''' <summary>
        ''' Does a linear search of the global cSpecVRI table after trimming, comparing
        ''' case-insensitively, so " fd" finds an entry coded "FD". The first match wins. If nothing
        ''' matches, SpecVRI keeps its previous value, which is Nothing when this is called from the
        ''' string constructor.
        ''' </summary>
        Public Sub SetSpeciesByCode(ByVal cd As String)
            cd = cd.Trim
            Dim i As Integer
            For i = 0 To cSpecVRI.GetUpperBound(0)
                If String.Compare(cSpecVRI(i).Code, cd, True) = 0 Then
                    SpecVRI = cSpecVRI(i)
                    Exit Sub
                End If
            Next
        End Sub
    End Class

    ''' <summary>
    ''' A code with its description, used as the entries of clsCode tables and clsLists dropdowns.
    ''' </summary>
    Public Class clsItem
        Friend code As String
        Friend desc As String

        Public Sub New(ByVal cd As String, ByVal description As String)
            code = cd
            desc = description
        End Sub

        ''' <summary>
        ''' Under Option Compare Text these = tests ignore case, so code "fdi" with description
        ''' "FDI" prints just "FDI". The markers "[]" and "!" are hidden and only the description
        ''' shows. Otherwise code "IDF" with description "Interior Douglas-fir" gives "IDF -
        ''' Interior Douglas-fir".
        ''' </summary>
        Public Overrides Function ToString() As String
            If code = desc Then
                Return desc
            End If
            If code = "[]" OrElse code = "!" Then
                Return desc
            End If
            Return code & " - " & desc
        End Function
    End Class

    ''' <summary>
    ''' A named lookup table of clsItem entries. The constructor puts the not-found item at index 0
    ''' and an empty item at index 1, and Find searches from index 1 on.
    ''' </summary>
    Public Class clsCode
        'VRIcode            VRI code and description
        Friend name As String
        Friend cItem() As clsItem

        ''' <summary>
        ''' Trims the code and compares case-insensitively from index 1, so the not-found sentinel
        ''' at index 0 is never matched directly, and an empty or blank code matches the empty item
        ''' at index 1. When no entry matches, the sentinel at index 0 is returned instead of
        ''' Nothing.
        ''' </summary>
        Public Function Find(ByVal code As String) As clsItem
            Dim i As Integer
            code = code.Trim
            For i = 1 To cItem.GetUpperBound(0)
                If String.Compare(cItem(i).code, code, True) = 0 Then
                    Return cItem(i)
                End If
            Next i
            Return cItem(0)
        End Function

        Public Sub New(ByVal txt As String)
            ReDim cItem(-1)
            name = txt
            ' Two slots are needed: the sentinel that Find returns on a miss, and an empty entry
            ' so a blank code resolves to blank text instead of "-- Not found --".
            ReDim cItem(1)
            cItem(0) = New clsItem("!", " -- Not found --")
            cItem(1) = New clsItem("", "")
        End Sub
    End Class

    ''' <summary>
    ''' Both arrays start as empty arrays rather than Nothing, so GetUpperBound(0) gives -1 before
    ''' anything is loaded, and loops over them simply do nothing.
    ''' </summary>
    Public Class clsUtilization
        'a utilization group consists of 1 "utilization" file (or at least it's path and filename) and one or more species groups
        'it features a list of lines, which are used in full
        'it features a list of species codes by group, that are read from individual lines in the file, and sorted into groups

        Friend CstInt As eCstInt = eCstInt.none
        '1st line

        Friend Code As String 'not saved
        Friend Name As String 'label 2nd line, empty if 0 groups
        Friend lines() As String = {}

        Friend UtilBySpecGroup() As String = {}
        'species codes sorted by species group
        'copy of sGrSpecies().GetUpperBound(0)

        Public Sub New()
        End Sub

        Public Overrides Function ToString() As String
            Return Code & " - " & Name
        End Function
    End Class

    ''' <summary>
    ''' Supplies a column's dropdown values, either from a fixed array of clsItem entries or from a
    ''' classifier. Flags control whether codes and descriptions are shown and whether new values
    ''' may be added.
    ''' </summary>
    Public Class clsLists
        Friend eColType As eColumn
        Friend cItems() As clsItem
        Friend bCanAddMore As Boolean = False
        Friend Classifier As modClassifier.clsClassifier = Nothing
        Friend ShowCode As Boolean = False
        Friend ShowDesc As Boolean = True

        ''' <summary>
        ''' The item array is sized from Codes, so Names, when given, needs at least as many
        ''' entries. Without Names each code becomes its own description, and clsItem.ToString then
        ''' shows it once, for example "Yes" rather than "Yes - Yes".
        ''' </summary>
        Public Sub New(ByVal eColumnType As eColumn, ByVal Codes() As String, Optional ByVal Names() As String = Nothing, Optional ByVal CanAdd As Boolean = False)
            eColType = eColumnType
            ReDim cItems(Codes.GetUpperBound(0))
            If Names Is Nothing Then
                For i As Integer = 0 To cItems.GetUpperBound(0)
                    cItems(i) = New clsItem(Codes(i), Codes(i))
                Next
            Else
                For i As Integer = 0 To cItems.GetUpperBound(0)
                    cItems(i) = New clsItem(Codes(i), Names(i))
                Next
            End If
            bCanAddMore = CanAdd
        End Sub
        ''' <summary>
        ''' Keeps the caller's array itself, not a copy, so later changes to that array show up in
        ''' this list.
        ''' </summary>
        Public Sub New(ByVal eColumnType As eColumn, ByVal Items() As clsItem)
            eColType = eColumnType
            cItems = Items
        End Sub
        ''' <summary>
        ''' Leaves cItems as Nothing, so callers must fill it or check for Nothing before reading
        ''' from it.
        ''' </summary>
        Public Sub New(ByVal eColumnType As eColumn)
            eColType = eColumnType
        End Sub
        ''' <summary>
        ''' A classifier-backed list: cItems stays Nothing, the values come from the classifier, and
        ''' adding new entries is allowed.
        ''' </summary>
        Public Sub New(ByVal eColumnType As eColumn, ByVal cgroup As modClassifier.clsClassifier)
            eColType = eColumnType
            Classifier = cgroup
            ShowDesc = True
            ShowCode = False
            bCanAddMore = True
        End Sub

    End Class

    ''' <summary>
    ''' Each block has a SECTION start marker and an END marker that share the values of its first
    ''' and last columns, for example SECTIONresultant = UniqueID = 1 and SECTIONresultantEND =
    ''' Resultant = 23, so a range test should include both ends. Because several names share one
    ''' value, Enum.ToString on such a value may return any of those names.
    ''' </summary>
    Public Enum eColumn
        none = 0
        SECTIONresultant = 1
        UniqueID = 1
        RowID = 2
        Sort = 3
        Mapsheet = 4
        Polygon = 5
        FriendlyName = 6
        Subpolygon = 7
        Delete = 8
        FMLB = 9 'TFL
        AreaGross = 10
        AreaExclude = 11
        AreaExcludeReason = 12
        AreaRoads = 13
        AreaNet = 14
        Ownership = 15
        BEC = 16
        BEC_Subzone_Variant = 17
        YearEstablished = 18
        Comment = 19

        LabelOverride = 20
        LabelX = 21
        LabelY = 22

        Resultant = 23
        SECTIONresultantEND = 23

        SECTIONresultantoutput = 50 'for the xlsx output
        Name = 50
        GeneratedLabel = 51
        LandCover = 52
        Issues = 53
        CurAge = 54 'area-weighted average age of the non-watershed resultant
        SECTIONresultantoutputEND = 54
        Icon = 99

        SECTIONforest = 100
        SECTIONforest2 = 200
        YieldName = 100 '10? "Overrided name of yield"
        YieldMeth = 101 'eyieldtype
        'species
        SpCd1 = 102
        SpCd2 = 103
        SpCd3 = 104
        SpCd4 = 105
        SpCd5 = 106
        SpCd6 = 107 'backup species
        SpPt1 = 108
        SpPt2 = 109
        SpPt3 = 110
        SpPt4 = 111
        SpPt5 = 112
        SpPt6 = 113 'backup species percent
        SpIn1 = 114
        SpIn2 = 115
        SpIn3 = 116
        SpIn4 = 117
        SpIn5 = 118
        SpIn6 = 119 'backup species "included"

        GenWorth = 120 'interior only
        SpWG1 = 121
        SpWG2 = 122
        SpWG3 = 123
        SpWG4 = 124
        SpWG5 = 125
        SpWG6 = 126
        ' Older names of the species columns above, still used by GetColumnForest.
        Spec1 = SpCd1
        Spec2 = SpCd2
        Spec3 = SpCd3
        Spec4 = SpCd4
        Spec5 = SpCd5
        Spec6 = SpCd6
        Perc1 = SpPt1
        Perc2 = SpPt2
        Perc3 = SpPt3
        Perc4 = SpPt4
        Perc5 = SpPt5
        Perc6 = SpPt6
        IncludeSpecies1 = SpIn1
        IncludeSpecies2 = SpIn2
        IncludeSpecies3 = SpIn3
        IncludeSpecies4 = SpIn4
        IncludeSpecies5 = SpIn5
        IncludeSpecies6 = SpIn6
        Genetic1 = SpWG1
        Genetic2 = SpWG2
        Genetic3 = SpWG3
        Genetic4 = SpWG4
        Genetic5 = SpWG5
        Genetic6 = SpWG6

        MinCutAge = 127 'removed
        MinCutDBH = 128 'removed
        MinCutVol = 129
        VAF = 130
        RefStemsHa = 131
        RefBasalArea = 132
        RefAge = 133
        RefHeight = 134
        RefDate = 135
        UtilizationFile = 136 'file for reference line

        Closure = 137
        StockClass = 138
        OAF1 = 139
        OAF2 = 140

        Regen = 141 'eregen
        Density = 142 'density factor for regen
        Thin = 143
        Thinned = 144
        ComThin = 145
        CTStemha = 146
        CTHeight = 147
        Fert = 148
        FertAge = 149

        NSRRestockin = 150
        NCHarvIn = 151
        NCVolHa = 152
        NCDecid = 153
        NCHeight = 154
        NCDesc = 155

        FIPstart = 156

        SECTIONforestEND = 156
        ' The CSV import and export bound the forest columns with these: after I_FOREST (the
        ' forest name) up to RecSpeciesRetention (FIPstart, the last forest column).
        I_FOREST = SECTIONforest
        RecSpeciesRetention = FIPstart
        SECTIONforestEND2 = 256

        SECTIONstandrotation = 160
        SECTIONstandrotation2 = 260
        SiteIndex = 160
        SISpecies = 161 'Perhaps important for interpretting the results - not needed for the calculations
        SIAgeBH = 162
        SIAgeT = 163 'only for TIPSY files
        SIHeight = 164 'only for VDYP or NC yield types
        HarvAge = 165
        SECTIONstandrotationEnd = 165
        SECTIONstandrotationEnd2 = 265

        SECTIONresults = 170
        SECTIONresults2 = 270
        HarvVolHa = 170
        HarvDBH = 171
        HarvHeight = 172
        HarvMAI = 173 'used for SE Toth calculations
        HarvVolConif = 174
        HarvVolDecid = 175
        HarvBA = 176
        HarvTPH = 177 'not correct for non-conifer/deciduous split at the time of the summary
        CurVolHa = 178
        CurDBH = 179 'used to calculate min cut
        CurHeight = 180 'perhaps useful for information?
        CurMAI = 181
        CurVolConif = 182
        CurVolDecid = 183
        CurBA = 184
        CurTPH = 185
        CurVolTot = 186
        HarvVolTot = 187
        CulMAI = 188

        SECTIONresultsEND = 188
        SECTIONresultsEND2 = 288

        SECTIONsilviculture = 190
        SECTIONsilviculture2 = 290
        Silvi = 190
        PCPerc = 191
        PCNext = 192
        PCMeth = 193 'ePCmeth


        NoHarvReason = 194 'used for all no-harvest reasons
        RegenDelay = 195

        SECTIONsilvicultureEND = 195
        ' The CSV export writes the silviculture block up to this column.
        clc_HeightCMH = SECTIONsilvicultureEND
        SECTIONsilvicultureEND2 = 295

        ''' <summary>
        ''' Each second-rotation marker is its first-rotation marker plus Rotation2Offset: forest
        ''' 100 and 200, stand rotation 160 and 260, results 170 and 270, silviculture 190 and 290.
        ''' For example, SiteIndex 160 plus 100 gives 260, the value of SECTIONstandrotation2.
        ''' </summary>
        Rotation1Offset = 0
        Rotation2Offset = 100

        ''' <summary>
        ''' VRI columns start at 1000 and are offset by an eVRI value, as DeadPrct shows. The
        ''' derived VRI groups follow in steps of 100 from 1400 to 1900, and classifiers begin at
        ''' 2000.
        ''' </summary>
        SECTIONvri = 1000
        VRI = 1000
        ' The VRI dead percent column.
        DeadPrct = SECTIONvri + modVRI.eVRI.DEAD_PCT
        DeadPercent = DeadPrct
        SECTIONvriCstApp = 1400
        SECTIONvriIntApp = 1500
        SECTIONvriCstAppLive = 1600
        SECTIONvriIntAppLive = 1700
        SECTIONvriCstAppDead = 1800
        SECTIONvriIntAppDead = 1900

        SECTIONclassifiers = 2000
        ' Classifier columns are 2000 plus the classifier's index.
        I_CLASSIFIER = SECTIONclassifiers
        Clsfr0 = SECTIONclassifiers
    End Enum
    ''' <summary>
    ''' Deriving these from eColumn.none makes Coast 0 and Interior 1, which suits a zero-based
    ''' array, while none becomes -1 and lies outside it. max names the last real region, so a loop
    ''' from Coast to max visits both regions.
    ''' </summary>
    Public Enum eCstInt
        none = eColumn.none - 1
        Coast = eColumn.none
        Interior
        max = Interior
    End Enum
    ''' <summary>
    ''' recycle is 1 and delete is 2. NotDeleted and active both carry the same 0 as none, and
    ''' eDeleted.Active repeats that value, so all four names compare equal.
    ''' </summary>
    Public Enum eDelete
        none
        recycle
        delete
        ' Older names of none.
        NotDeleted = none
        active = none
    End Enum
    Public Enum eDeleted
        Active = eDelete.none
    End Enum
    Public Enum eIdentifier
        WoodlotMapPolySub
        WoodlotUniqueID
        RowID
        VRIMapPoly
        WoodlotName
    End Enum
    ''' <summary>
    ''' max is an alias of the last member, so a loop from 0 to max visits every land type.
    ''' </summary>
    Public Enum eLandType
        Excluded
        DontHarvest
        NSR
        NC
        Forest
        Issue
        max = Issue
    End Enum
    ''' <summary>
    ''' Saved as its number in field 5 of each *Row line, so reordering these members would change
    ''' how stored row filters read back.
    ''' </summary>
    Public Enum eListType
        none
        islist
        isnotlist
    End Enum
    Public Enum eMsgTyp
        info
        warn
        err
        PendingTask
        CompleteTask
        FailledTask
    End Enum
    ''' <summary>
    ''' clsRow reads and writes an operator by its position in sOperator, so this order must match
    ''' sOperator's order. off, which is 0, is what a row gets when the operator text is not found.
    ''' </summary>
    Public Enum eOperator
        off
        [Equals]
        GreaterThan
        LessThan
        GreaterThanEquals
        LessThanEquals
        NotEqual
    End Enum
    Public Enum ePCmeth
        AverageAge
        MultiAge
    End Enum
    Public Enum eRegen
        Natural
        Planted
        Clumped
    End Enum
    Public Enum eSectSpecies
        none
        VDYP
        TIPSY
        VRI
        CstApp
        IntApp
    End Enum
    ''' <summary>
    ''' DoNotHarvest is a second name for DontHarvest (0), so the cut types still start at 1.
    ''' </summary>
    Public Enum eSilv
        DontHarvest
        DoNotHarvest = DontHarvest
        ClearcutSame
        ClearcutNew
        PartialCut
    End Enum
    ''' <summary>
    ''' Name is a second name for MapPolySub (0), so the members that follow keep their values 1 to
    ''' 3.
    ''' </summary>
    Public Enum eUnique
        MapPolySub
        Name = MapPolySub
        UniqueID
        RowID
        ResultantID
    End Enum
    Public Enum eUtiliz
        u12_5
        u17_5
    End Enum
    Public Enum eWLTsect
        none
        Project
        Selected
        OrderIdx
        Priorities
        Constraints
        ReportPoly
        ReportYear
        ReportInfo
        ReportArea
        ReportInput
        ReportPriority
        ReportOrder
        ReportConstraints
        ReportVolume
        ReportIssues
        ReportSkipped
        xVolume
        Settings
        AgeDist
        StandVolume
        HarvVolume
    End Enum
    ''' <summary>
    ''' max is an alias of Custom, so a loop from 0 to max covers every yield type.
    ''' </summary>
    Public Enum eYieldType
        VDYP
        TIPSY
        NC
        NSR
        TASS
        Custom
        max = Custom
    End Enum

    Public Enum enumAllColumnGroups
        All 'All except VRI stuff
        Resultants
        Classifiers
        Silviculture
        CurrentRotation
        ExistingForest
        ExistingYield
        NextRotation
        FutureForest
        FutureYield

        VRI
        VRIcstapp
        VRIintapp
        VRIcstappLive
        VRIintappLive
        VRIcstappDead
        VRIintappDead
    End Enum

    Public Enum enumColumnUsage
        notchecked
        empty
        inuse
    End Enum

    Public Enum enumTreeCategory
        None
        NativeConifer
        NativeHardwoods
        Unknown
        Other
        Exotics
    End Enum

    ''' <summary>
    ''' ToString shows sOverrideTitle when it is not empty, otherwise the display name from
    ''' GetColumnName with True. Because VB treats Nothing = "" as true, a title of Nothing also
    ''' falls back to that display name.
    ''' </summary>
    Public Class clsAllColumns
        Friend inUse As Boolean = False 'used in LC
        Friend eEmpty As enumColumnUsage = enumColumnUsage.notchecked 'used in RC
        Friend sOverrideTitle As String = "" 'used in CF
        Friend eColType As eColumn = eColumn.none
        Friend iWidth As Integer = -1
        Friend eAlignment As System.Windows.Forms.DataGridViewContentAlignment = DataGridViewContentAlignment.TopRight
        Friend bEditable As Boolean
        Friend eAllColumnGroups As enumAllColumnGroups = enumAllColumnGroups.Resultants

        Public Overrides Function ToString() As String
            If sOverrideTitle = "" Then
                Return modFile.GetColumnName(eColType, True)
            Else
                Return sOverrideTitle
            End If
        End Function
    End Class

    ''' <summary>
    ''' A named set of row conditions stored as tab-separated text: one *RowFilter line holding the
    ''' name and an optional file name, then one *Row line per clsRow.
    ''' </summary>
    Public Class clsRowFilter
        'row  [Resultant] [Biogeoclimatic Subzone or Variant] is not [ESSFxcp]
        'row  [Delete] is [recycle]

        Friend sPath As String = ""
        Friend sFilename As String = ""
        Friend sName As String 'name of filter
        Friend bSystem As Boolean = False
        Friend cRows() As clsRow = {}

        ''' <summary>
        ''' The file is read only when it exists, but the path is split at the last backslash either
        ''' way, so a missing file still sets sPath and sFilename. "dir\a.flt" gives sPath "dir\"
        ''' and sFilename "a.flt", and a name with no backslash gives an sPath of "". The split runs
        ''' after loading, so it replaces any file name read from the *RowFilter line.
        ''' </summary>
        Friend Sub LoadFilter(ByVal Filename As String)
            If File.Exists(Filename) = True Then
                Dim filecontents() As String
                filecontents = File.ReadAllLines(Filename)
                LoadFilter(filecontents)
            End If
            Dim x As Integer = Filename.LastIndexOf("\")
            sFilename = Filename.Substring(x + 1)
            sPath = Filename.Substring(0, x + 1)
        End Sub
        ''' <summary>
        ''' Each line is trimmed and split on tabs, and its marker is compared case-insensitively;
        ''' any other line is ignored. A *RowFilter line needs at least a name field, and the file
        ''' name is taken only when a third field exists. Each *Row line is appended, growing cRows
        ''' by one, so loading twice adds to the rows already held.
        ''' </summary>
        Friend Sub LoadFilter(ByVal lns As String())
            For Each line As String In lns
                Dim itm() As String = line.Trim.Split(vbTab)
                If String.Compare(itm(0), "*RowFilter", True) = 0 Then
                    sName = itm(1)
                    If itm.GetUpperBound(0) >= 2 Then
                        sFilename = itm(2)
                    End If
                End If
                If String.Compare(itm(0), "*Row", True) = 0 Then
                    ReDim Preserve cRows(cRows.GetUpperBound(0) + 1)
                    cRows(cRows.GetUpperBound(0)) = New clsRow(itm)
                End If
            Next
        End Sub
        ''' <summary>
        ''' Splitting and then rejoining the path gives back the same file, while also updating
        ''' sPath and sFilename so the header records the new name. The whole text is written at
        ''' once, replacing any existing file content.
        ''' </summary>
        Friend Sub SaveFilter(ByVal Filename As String)
            Dim x As Integer = Filename.LastIndexOf("\")
            sFilename = Filename.Substring(x + 1)
            sPath = Filename.Substring(0, x + 1)
            Dim sb As New System.Text.StringBuilder
            SaveFilter(sb)
            File.WriteAllText(sPath & sFilename, sb.ToString)
        End Sub
        ''' <summary>
        ''' Writes the header and then each row through clsRow.Save, in the same layout that
        ''' LoadFilter reads.
        ''' </summary>
        Friend Sub SaveFilter(ByVal Sb As System.Text.StringBuilder)
            Sb.AppendLine("*RowFilter" & vbTab & sName & vbTab & sFilename)
            Dim i As Integer
            For i = 0 To cRows.GetUpperBound(0)
                cRows(i).Save(Sb)
            Next
        End Sub

        ''' <summary>
        ''' System filters show in braces, so a system filter named "All" lists as "{All}".
        ''' </summary>
        Public Overrides Function ToString() As String
            If bSystem = True Then Return "{" & sName & "}" Else Return sName
        End Function

        Friend Sub New()

        End Sub
        Friend Sub New(ByVal lns As String())
            LoadFilter(lns)
        End Sub
        Friend Sub New(ByVal filename As String)
            LoadFilter(filename)
        End Sub
    End Class
    ''' <summary>
    ''' A named, ordered selection of grid columns. Unlike a row filter, it is stored as a single
    ''' *ColFilter line holding the name, the file name, and then one column name per field from the
    ''' fourth field on.
    ''' </summary>
    Public Class clsColFilter
        Friend sPath As String = ""
        Friend sFilename As String = ""
        Friend sName As String 'name of filter
        Friend bSystem As Boolean = False
        Friend bNew As Boolean = False 'special case for dynamic dropdown list
        Friend RowHeadersWidth As Integer = 100
        Friend cColumns() As clsAllColumns = {}

        ''' <summary>
        ''' Works as in clsRowFilter: the path is split at the last backslash and the single line is
        ''' written over any existing file.
        ''' </summary>
        Friend Sub SaveFilter(ByVal Filename As String)
            Dim x As Integer = Filename.LastIndexOf("\")
            sFilename = Filename.Substring(x + 1)
            sPath = Filename.Substring(0, x + 1)
            Dim sb As New System.Text.StringBuilder
            SaveFilter(sb)
            File.WriteAllText(sPath & sFilename, sb.ToString)
        End Sub
        ''' <summary>
        ''' As in clsRowFilter, the path split runs even when the file is missing, and it replaces
        ''' the file name read from the line.
        ''' </summary>
        Friend Sub LoadFilter(ByVal Filename As String)
            If File.Exists(Filename) = True Then
                Dim filecontents() As String
                filecontents = File.ReadAllLines(Filename)
                LoadFilter(filecontents)
            End If
            Dim x As Integer = Filename.LastIndexOf("\")
            sFilename = Filename.Substring(x + 1)
            sPath = Filename.Substring(0, x + 1)
        End Sub

        ''' <summary>
        ''' Columns are written by their GetColumnName text with False, the same form LoadFilter
        ''' matches against cAllColumns, so a column's position in cColumns becomes its field
        ''' position counting from index 3.
        ''' </summary>
        Friend Sub SaveFilter(ByVal Sb As System.Text.StringBuilder)
            Sb.Append("*ColFilter" & vbTab & sName & vbTab & sFilename)
            For i As Integer = 0 To cColumns.GetUpperBound(0)
                Sb.Append(vbTab)
                Sb.Append(GetColumnName(cColumns(i).eColType, False))
            Next
            Sb.AppendLine()
        End Sub

        ''' <summary>
        ''' Uses only the first line that starts with "*ColFilter". StartsWith is case-sensitive
        ''' here and is applied to the untrimmed line, so a line with leading spaces does not count.
        ''' If no such line exists, cColumns is left as it was.
        ''' </summary>
        Friend Sub LoadFilter(ByVal lns As String())
            Dim n As Integer = -1
            For Each l As String In lns
                Dim line As String = l
                Dim itm() As String = line.Trim.Split(vbTab)
                If line.StartsWith("*ColFilter") Then
                    sName = itm(1)
                    If itm.GetUpperBound(0) > 1 Then sFilename = itm(2)
                    If itm.GetUpperBound(0) > 2 Then
                        ' The array is sized for every name on the line, but n counts only matched
                        ' names, so unmatched names leave no gaps. For example, five names in
                        ' fields 3 to 7 give slots 0 to 4; if one name is unknown, n ends at 3 and
                        ' the trim below keeps four columns.
                        ReDim cColumns(itm.GetUpperBound(0) - 3)
                        For i As Integer = 3 To itm.GetUpperBound(0)
                            Dim bFound As Boolean = False
                            For j As Integer = 0 To cAllColumns.GetUpperBound(0)
                                If String.Compare(GetColumnName(cAllColumns(j).eColType, False), itm(i), True) = 0 Then
                                    n += 1
                                    bFound = True
                                    ' Stores the shared cAllColumns object, not a copy, so
                                    ' settings such as iWidth changed through this filter also
                                    ' change in cAllColumns.
                                    cColumns(n) = cAllColumns(j)
                                    Exit For
                                End If
                            Next
                            If bFound = False Then Call AddMsg("Column not found: " & itm(i), eMsgTyp.warn, True)
                        Next
                    End If
                    ' Trims the array to the matched count. With no matches n stays -1, and
                    ' cColumns becomes an empty array.
                    ReDim Preserve cColumns(n)
                    Exit Sub
                End If

            Next
        End Sub

        Friend Sub New()

        End Sub
        Friend Sub New(ByVal lns As String())
            LoadFilter(lns)
        End Sub
        Friend Sub New(ByVal filename As String)
            LoadFilter(filename)
        End Sub

        Public Overrides Function ToString() As String
            ' bNew is checked before bSystem, so a placeholder entry always reads "- New Filter
            ' -".
            If bNew = True Then Return "- New Filter -"
            If bSystem = True Then Return "{" & sName & "}" Else Return sName
        End Function
    End Class

    ''' <summary>
    ''' One condition of a row filter: a column, then either an operator with a single value or an
    ''' is / is-not list of values, plus an on/off flag.
    ''' </summary>
    Public Class clsRow
        'a subset of clsColFilter
        'Row  [Resultant] [Biogeoclimatic Subzone or Variant] is not [ESSFxcp]
        'Row  [Resultant] [Biogeoclimatic Subzone or Variant] is [ESSFxcp]ESSFmw]
        Friend inUse As Boolean = True
        Friend eColType As eColumn = eColumn.none
        Friend sValue As String = ""
        Friend eRowOperator As eOperator = eOperator.off
        Friend eList As eListType = eListType.none
        Friend sList() As String = {}

        ''' <summary>
        ''' Field order is 0 marker, 1 inUse as Boolean text, 2 column name, 3 value, 4 operator
        ''' text, 5 eListType number, and 6 onward the list values, so at least six fields are
        ''' needed. Any marker other than *Row leaves the row unchanged.
        ''' </summary>
        Friend Sub Load(ByVal itm() As String)
            If String.Compare(itm(0), "*Row", True) = 0 Then
                inUse = Convert.ToBoolean(itm(1))
                ' Resetting first means an unknown column name leaves none rather than a
                ' previously set column.
                eColType = eColumn.none
                For i As Integer = 0 To cAllColumns.GetUpperBound(0)
                    If String.Compare(GetColumnName(cAllColumns(i).eColType, False), itm(2), True) = 0 Then
                        eColType = cAllColumns(i).eColType
                        Exit For
                    End If
                Next
                sValue = itm(3)
                eRowOperator = eOperator.off
                ' The operator becomes the index of its text in sOperator, matched
                ' case-insensitively; text that is not found gives off.
                For i As Integer = 0 To sOperator.GetUpperBound(0)
                    If String.Compare(sOperator(i), itm(4), True) = 0 Then
                        eRowOperator = CType(i, eOperator)
                        Exit For
                    End If
                Next
                eList = CType(Convert.ToInt32(itm(5)), eListType)
                ' sList is replaced only when list values follow; otherwise it keeps its earlier
                ' contents, which are empty for a new row.
                If itm.GetUpperBound(0) >= 6 Then
                    ReDim sList(itm.GetUpperBound(0) - 6)
                    For i As Integer = 0 To sList.GetUpperBound(0)
                        sList(i) = itm(6 + i)
                    Next
                End If
            End If
        End Sub
        Friend Sub Save(ByVal sb As System.Text.StringBuilder)
            sb.Append("*Row")
            sb.Append(vbTab)
            ' Appending a Boolean writes "True" or "False", which Convert.ToBoolean in Load reads
            ' back.
            sb.Append(inUse)
            sb.Append(vbTab)
            sb.Append(GetColumnName(eColType, False))
            sb.Append(vbTab)
            sb.Append(sValue)
            sb.Append(vbTab)
            ' Uses the operator's numeric value as an index into sOperator, the reverse of the
            ' lookup in Load.
            sb.Append(sOperator(eRowOperator))
            sb.Append(vbTab)
            ' Written as a number to match the Convert.ToInt32 read in Load.
            sb.Append(Convert.ToInt32(eList))
            For i As Integer = 0 To sList.GetUpperBound(0)
                sb.Append(vbTab)
                sb.Append(sList(i))
            Next
            sb.AppendLine()
        End Sub
        Friend Sub New()
        End Sub
        Friend Sub New(ByVal itm() As String)
            Load(itm)
        End Sub

        ''' <summary>
        ''' Output like    [LandCover] is [Forest]    
        ''' </summary>
        Public Overrides Function ToString() As String
            ' List values are joined with " or " for islist and " and not " for isnotlist, so
            ' ESSFxcp and ESSFmw give "is ESSFxcp or ESSFmw" or "is not ESSFxcp and not ESSFmw".
            ' Any other list type uses the operator text followed by sValue, and the column title
            ' comes from GetColumnName with True.
            Dim x As String
            Select Case eList
                Case eListType.islist
                    x = "is "
                    For i As Integer = 0 To sList.GetUpperBound(0)
                        If i <> 0 Then x &= " or "
                        x &= sList(i).Trim
                    Next
                Case eListType.isnotlist
                    x = "is not "
                    For i As Integer = 0 To sList.GetUpperBound(0)
                        If i <> 0 Then x &= " and not "
                        x &= sList(i).Trim
                    Next
                Case Else
                    x = sOperator(eRowOperator) & " " & sValue
            End Select
            Return "[" & GetColumnName(eColType, True) & "] " & x
        End Function
    End Class

End Module
