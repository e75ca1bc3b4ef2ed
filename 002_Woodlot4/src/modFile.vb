' Holds the program's shared in-memory state: lookup tables, parallel code/name/colour arrays,
' column names and descriptions, and the arrays of resultants, stands, classifiers and species
' that other code reads and writes. LoadSpecies reads a sectioned, tab-separated species file into
' the VDYP, TIPSY, VRI and coast/interior arrays and links them to each other and to site index
' species. LoadUtil then reads utilization files and keys each value to the species groups that
' LoadSpecies collected, so LoadSpecies must run first or every group slot stays "n/a". The
' classifier column helpers map an eColumn value past eColumn.SECTIONclassifiers to an index in
' cClassifiers. Option Compare Text makes the = and <> string tests in this module
' case-insensitive, but not String methods such as StartsWith.
Option Compare Text
Option Strict On
Option Explicit On

Partial Module modFile
    ''' <summary>
    ''' Field separator for data lines in LoadSpecies.
    ''' </summary>
    Friend Const tab As Char = ControlChars.Tab
    Friend Const nl As String = vbNewLine
    Friend Const none As String = "- none -"
    Friend lblStat As ToolStripLabel

    Friend Const MaxGroups As Integer = 7

    ''' <summary>
    ''' ColNameClassifier puts ClassPrefix1 in front of each classifier's name to build its column
    ''' name.
    ''' </summary>
    Friend ClassPrefix1 As String = "c_"
    Friend ClassPrefix2 As String = "class_"
    Friend WLTextention As String = ".wlt"

    Friend CanadianDates As Boolean = False
    Friend numCanadianDates As Integer = 0
    Friend numOldYields As Integer = 0

    Dim culUS As System.Globalization.CultureInfo = System.Globalization.CultureInfo.CreateSpecificCulture("en-US")
    Dim culCA As System.Globalization.CultureInfo = System.Globalization.CultureInfo.CreateSpecificCulture("en-CA")

    Friend DuplicateSkip As Integer = 0
    Friend BlankSkip As Integer = 0
    Friend UpdatePoly As Integer = 0
    Friend AddedPoly As Integer = 0
    Friend MapPolySkip As Integer = 0
    Friend UpdateMode As Integer = -1

    Friend XF As Single = 0
    Friend YF As Single = 0

    Friend curResID As Integer = -1
    Friend curStandID As Integer = -1

    Friend OrderID() As Integer = {}
    Friend IsSelected() As Boolean = {}

    ''' <summary>
    ''' These arrays start empty, so GetUpperBound(0) is -1 and the "ReDim Preserve
    ''' arr(arr.GetUpperBound(0) + 1)" append used in LoadSpecies fills slot 0 first.
    ''' </summary>
    Friend cResultant() As clsResultant = {}
    Friend cStand() As clsStand = {}     'all existing In RAM
    Friend cGlobalForest() As clsForest = {}

    Friend cProject As New clsProject

    Friend cClassifiers() As modClassifier.clsClassifier = {}
    Friend cYldGrp() As clsYldGrp = {}
    Friend cShapeFiles() As clsShapeFile = {}

    'special groups do for finds
    Friend grpFMLB As modClassifier.clsClassifier = Nothing
    Friend grpMapsheet As modClassifier.clsClassifier = Nothing
    Friend grpOwnership As modClassifier.clsClassifier = Nothing

#Region "Yield Types"
    Friend sUtiliz() As String = {"12.5", "17.5"}

    ''' <summary>
    ''' The code and display-name arrays have six entries each, in the same order, so one index
    ''' selects a yield type's code, name and its two colours below.
    ''' </summary>
    Friend sYieldTypeCode() As String = {"VDYP", "TIPSY", "NC", "NSR", "TASS", "Custom"}
    Friend sYieldTypeNames() As String = {"VDYP", "TIPSY", "Non Commercial", "NSR", "TASS", "Custom"}

    ''' <summary>
    ''' Background colours, one per yield type; the foreground colours on the next line follow the
    ''' same six-entry order.
    ''' </summary>
    Friend ColorBYieldType() As System.Drawing.Color = {Color.FromArgb(255, 255, 245, 220), Color.FromArgb(255, 220, 255, 220), Color.FromArgb(255, 220, 220, 255), Color.FromArgb(255, 255, 255, 220), Color.FromArgb(255, 220, 255, 255), Color.FromArgb(255, 255, 220, 245)}
    Friend ColorFYieldType() As System.Drawing.Color = {Color.SaddleBrown, Color.DarkGreen, Color.DarkBlue, Color.DarkGoldenrod, Color.DarkCyan, Color.DarkMagenta}

#End Region

#Region "Silviculture"

    ''' <summary>
    ''' The four silviculture codes line up index for index with the four display names on the next
    ''' line.
    ''' </summary>
    Friend sSilviCode() As String = {"none", "CC-NoChange", "CC-Reforest", "PC"}
    Friend sSilviName() As String = {"Do Not Harvest", "Clearcut (No Change)", "Clearcut (Reforest To)", "Partial Cut"}

    ''' <summary>
    ''' The two method names line up with the one-letter codes on the next line, so index 0 gives
    ''' "A" and index 1 gives "M".
    ''' </summary>
    Friend sPCmeth() As String = {"Average Age", "Multi-Age (new)"}
    Friend sPCmethCode() As String = {"A", "M"}

    ''' <summary>
    ''' The three regen names line up with the letters on the next line: Natural is 'N', Planted
    ''' 'P', Clumped 'C'.
    ''' </summary>
    Friend sRegen() As String = {"Natural", "Planted", "Clumped"}
    Friend sRegenLtr() As Char = {"N"c, "P"c, "C"c}

    ''' <summary>
    ''' Descriptions, icon files, fill colours and pen colours for land types form four parallel
    ''' six-entry arrays in the same order.
    ''' </summary>
    Friend descLandType() As String = {"Non-FMLB", "Do not Harvest", "NSR", "NC", "Harvestable", "Issue"}
    Friend iconLandType() As String = {"gray.ico", "notharv.ico", "yellow.ico", "blue.ico", "harv.ico", "issue.ico"}
    Friend colLandType() As Color = {Color.LightGray, Color.DarkKhaki, Color.FromArgb(255, 255, 255, 153), Color.FromArgb(255, 153, 153, 255), Color.FromArgb(255, 188, 230, 188), Color.FromArgb(255, 255, 173, 169)}
    Friend penLandType() As Color = {Color.Gray, Color.DarkGreen, Color.DarkGreen, Color.DarkGreen, Color.DarkGreen, Color.DarkGreen}

#End Region

    'specific data for grid sort
    Friend curSortAmt As Integer = 1
    ''' <summary>
    ''' In VB the bound is the upper index, so this array has three elements, 0 to 2.
    ''' </summary>
    Friend usetxtsort(2) As Boolean

    'message to be listed in the UI
    Friend cMessages() As clsMsg = {}

    'list of species codes used in VRI for interior and coast

    Friend cSpeciesIntApp() As clsItem = {}
    Friend cSpeciesCstApp() As clsItem = {}

    'lookuptable for species
    Friend SpeciesGroupVDYP() As String = {}

    ''' <summary>
    ''' Filled by LoadSpecies; cUtilization is sized and filled by LoadUtil.
    ''' </summary>
    Friend cSpecVRI() As clsSpeciesVRI = {}
    Friend cSpecVDYP() As clsSpeciesVDYP = {}
    Friend cSpecTIPSY() As clsSpeciesTIPSY = {}
    Friend cUtilization() As clsUtilization = {}

    'inital BEC zone

    Friend DefaultBEC As New modFile.clsItem("[]", "[]")

#Region "column codes"

    Friend cCode() As clsCode = {}
    Friend ColCodeIdx() As Integer = {}

#End Region

#Region "Dropdown Lists per column"

    Friend cLists() As clsLists = {}

#End Region

#Region "Column Names"

    ''' <summary>
    ''' Each column name array lines up index for index with the matching ...Desc array below; this
    ''' one and ColNameResultantDesc both have 23 entries.
    ''' </summary>
    Friend ColNameResultant() As String = {"UniqueID", "RowID", "Sort", "Mapsheet", "Polygon", "FriendlyName", "SubPolygon", "Delete",
                                        "FMLB", "AreaGross", "AreaEx", "AreaExDesc", "AreaRoads", "AreaNet", "Ownership",
                                        "BEC", "BEClong", "YearEstab", "Comments", "LabelOverride", "LabelX", "LabelY", "Resultant"}

    ''' <summary>
    ''' Six names paired with the six entries of ColNameStandRotationDesc.
    ''' </summary>
    Friend ColNameStandRotation() As String = {"SiteIndex", "SISpecies", "SIAgeBH", "SIAgeT", "SIHeight", "HarvestAge"}
    ''' <summary>
    ''' Five names paired with the five entries of ColNameStandOutputDesc.
    ''' </summary>
    Friend ColNameStandOutput() As String = {"Name", "Label", "LandCover", "Issues", "CurAge"}

    ''' <summary>
    ''' 57 names, paired in order with the 57 entries of ColNameForestDesc, for example SpCd1 to
    ''' SpCd6 with "Species Code 1" to "Species Code 6".
    ''' </summary>
    Friend ColNameForest() As String = {"YieldName", "YieldMeth",
         "SpCd1", "SpCd2", "SpCd3", "SpCd4", "SpCd5", "SpCd6",
        "SpPt1", "SpPt2", "SpPt3", "SpPt4", "SpPt5", "SpPt6",
        "SpIn1", "SpIn2", "SpIn3", "SpIn4", "SpIn5", "SpIn6",
        "GenWorth", "SpWG1", "SpWG2", "SpWG3", "SpWG4", "SpWG5", "SpWG6",
        "MinCutAge", "MinCutDBH", "MinCutVol",
        "VAF", "RefStemsHa", "RefBasalA", "RefAge", "RefHeight", "RefDate",
        "UtilizFile", "Closure", "StockClass", "OAF1", "OAF2", "Regen", "Density",
        "Thin", "Thinned", "ComThin", "CTStemha", "CTHeight",
        "Fert", "FertAge", "NSRRestock",
        "NCHarvIn", "NCVolHa", "NCDecid", "NCHeight", "NCDesc", "FIPstart"}

    ''' <summary>
    ''' Nineteen result columns: eight at harvest, eight at current age, then the two totals and
    ''' culmination MAI, matching ColResultsDesc in order.
    ''' </summary>
    Friend ColResults() As String = {"HarvVolHa", "HarvDBH", "HarvHeight", "HarvMAI", "HarvVolConif", "HarvVolDecid", "HarvBA", "HarvTPH", "CurVolHa", "CurDBH", "CurHeight", "CurMAI", "CurVolConif", "CurVolDecid", "CurBA", "CurTPH", "CurVolTot", "HarvVolTot", "CulMAI"}

    ''' <summary>
    ''' Six names paired with the six entries of ColNameReForestDesc.
    ''' </summary>
    Friend ColNameReForest() As String = {"Silvi", "PCPerc", "PCNext", "PCMeth", "NoHarvReas", "RegenDelay"}

#End Region

#Region "Column Descriptions"

    Friend ColNameResultantDesc() As String = {"Unique ID", "Row ID", "Sort Order", "Mapsheet Number", "Polygon Number",
                 "Polygon Friendly Name", "SubPolygon", "Delete", "Forest Management Landbase", "Gross Area (ha)",
                 "Area Excluded (%)", "Area Excluded Description", "Road Area Netdown (ha or %)", "Net Area (ha)",
                 "Ownership", "BEC Zone", "BEC Zone / Sub Zone / Variant", "Year of Establishment",
                 "Comment", "Label Override", "Label X", "Label Y", "Resultant Name"}

    Friend ColNameStandRotationDesc() As String = {"Site Index (m)", "SI Species", "SI Breast Height Age (yrs)",
                 "SI Total Age (yrs)", "SI Height (m)", "Harvest Age (yrs)"}

    Friend ColNameStandOutputDesc() As String = {"Polygon Name", "Forest Cover Label", "Land Cover Classification",
                 "Issues", "Current Age (yrs)"}

    Friend ColNameForestDesc() As String = {"Yield Name", "Yield Method",
        "Species Code 1", "Species Code 2", "Species Code 3", "Species Code 4", "Species Code 5", "Species Code 6",
        "Species % 1", "Species % 2", "Species % 3", "Species % 4", "Species % 5", "Species % 6",
        "Included Spp 1", "Included Spp 2", "Included Spp 3", "Included Spp 4", "Included Spp 5", "Included Spp 6",
        "Genetic Worth", "GW Spp 1 (%)",
        "GW Spp 2 (%)", "GW Spp 3 (%)", "GW Spp 4 (%)", "GW Spp 5 (%)", "GW Spp 6 (%)",
        "Min. Harvest Age (yrs)", "Min. Harvest DBH (cm)", "Min. Harvest Vol (m³/ha)",
        "Volume Adjustment Factor", "Reference Stems/ha", "Reference Basal Area (m²/ha)",
        "Reference Age (yrs)", "Reference Height (m)", "Reference Date (day/mo/yr)",
        "Utilization Level", "Crown Closure (%)", "Stocking Class",
        "OAF1", "OAF2", "Regen Method", "Density (#stems/ha)",
        "Precommercial Thin Activated", "PCT Thinned to Density (#stems/ha)",
        "Commercial Thin Activated", "CT Thinned to Density (#stems/ha)", "CT Height (m)",
        "Fertilize Activated", "Fertilization Age (yrs)", "NSR Restock-in (yrs)",
        "NC Harvest-in (yrs)", "NC Merch Vol (m³/ha)", "NC Decid %", "NC Height (m)", "NC Descriptor",
        "FIPstart Activated"}

    Friend ColResultsDesc() As String = {"Volume at Harvest (m³/ha)", "DBH at Harvest (cm)", "Height at Harvest (m)",
           "MAI at Harvest (m³/ha/yr)", "Conifer Volume at Harvest (m³/ha)", "Decid Volume at Harvest (m³/ha)",
           "Basal Area at Harvest (m²)", "Density at Harvest (#stems/ha)",
           "Volume Current Age (m³/ha)", "DBH Current Age (cm)", "Height Current Age (m)",
           "MAI Current Age (m³/ha/yr)", "Conifer Volume Current Age (m³/ha)", "Decid Volume Current Age (m³/ha)",
           "BA Current Age (m²)", "Density Current Age (#stems/ha)", "Volume Current Age Total (m³)", "Harvest Volume Total (m³)", "Culmination MAI (m³/ha/yr)"}

    Friend ColNameReForestDesc() As String = {"Silviculture System", "PC Removal %", "PC Re-entry Period (yrs)", "PC Calc. Method", "Do Not Harvest Reason", "Regen Delay (yrs)"}

    'lookups for calculations

    Friend amtAllCols As Integer = -1
    Friend HeaderRowsWidth As Integer = 150
    Friend cAllColumns() As clsAllColumns = {}

    Friend AllColumnGroups() As String = {"All", "Resultants", "Classifiers", "Silviculture", "Current Rotation", "Existing Forest", "Existing Yields", "Next Rotation", "Future Forest", "Future Yields", "VRI", "VRI - Coast Species", "VRI - Interior Species", "VRI - Coast Species Live", "VRI - Interior Species Live", "VRI - Coast Species Dead", "VRI - Interior Species Dead"}

    Friend sOperator() As String = {"", "=", ">", "<", ">=", "<=", "<>"}
    Friend NewColFilter As New clsColFilter
    Friend curColFilter As clsColFilter = Nothing
    Friend cColFilter() As clsColFilter = {}

    Friend curRowFilter As clsRowFilter = Nothing
    Friend cRowFilter() As clsRowFilter = {}

#End Region

#Region "load all utilizations"

    ''' <summary>
    ''' Rebuilds cUtilization from every file in path that matches searchstring, one slot per file;
    ''' with no matching files the array becomes empty and the loop does not run.
    ''' </summary>
    Friend Sub LoadUtil(ByVal path As String, ByVal searchstring As String)

        'load in all the utilization files

        Dim sUtilFiles() As String = System.IO.Directory.GetFiles(path, searchstring)
        ' Sized before any file is checked, so the slot of a file rejected below stays Nothing.
        ReDim cUtilization(sUtilFiles.GetUpperBound(0))

        For i As Integer = 0 To sUtilFiles.GetUpperBound(0)

            'get filename
            Dim sIn() As String
            ' The name rules below need at least ten characters; a shorter file name makes
            ' Substring throw and ends the load.
            Dim sFN As String = System.IO.Path.GetFileName(sUtilFiles(i))

            'extract InterCoast
            Dim sInt As String = sFN.Substring(4, 1)
            Dim eCI As eCstInt
            If sInt = "C" Then
                eCI = eCstInt.Coast
            ElseIf sInt = "I" Then
                eCI = eCstInt.Interior
            Else
                AddMsg("Can't load: " & sFN & " 5 character should be i for Interior or c for Coast.", eMsgTyp.err, True)
                Continue For
            End If

            'populate object
            cUtilization(i) = New clsUtilization
            With cUtilization(i)
                ' Drops the first six characters and the last four, then splits off a bracketed
                ' name. For "utilC_U1 (Std).txt" (18 characters) this takes Substring(6, 8) = "U1
                ' (Std)", giving Code "U1" and Name "Std".
                .Code = sFN.Substring(6, sFN.Length - 6 - 4)
                If .Code.Contains("(") Then
                    sIn = .Code.Split("("c)
                    .Code = sIn(0).Trim
                    .Name = sIn(1).Replace(")", "").Trim
                Else
                    .Name = .Code
                End If
                .CstInt = eCI


                .lines = System.IO.File.ReadAllLines(sUtilFiles(i))

                ' One slot per VDYP species group, in the same order as SpeciesGroupVDYP, so this
                ' depends on LoadSpecies having filled that list; a group with no -util line keeps
                ' "n/a".
                ReDim .UtilBySpecGroup(SpeciesGroupVDYP.GetUpperBound(0))
                For idx3 As Integer = 0 To SpeciesGroupVDYP.GetUpperBound(0)
                    .UtilBySpecGroup(idx3) = "n/a"
                Next

                For idx As Integer = 0 To .lines.GetUpperBound(0)
                    ' Lines look like "-util<group>=<value>". "-util PL = 12.5" gives group "PL"
                    ' and value "12.5". StartsWith is a method, so this prefix test stays
                    ' case-sensitive.
                    If .lines(idx).StartsWith("-util") Then
                        sIn = .lines(idx).Substring(5).Split("="c)
                        ' A line without "=" is skipped. A group not in SpeciesGroupVDYP is
                        ' ignored. If two lines name the same group, the later value wins.
                        If sIn.GetUpperBound(0) < 1 Then Continue For
                        Dim sSpeciesGroup As String = sIn(0).Trim
                        For idx2 As Integer = 0 To SpeciesGroupVDYP.GetUpperBound(0)
                            If String.Compare(SpeciesGroupVDYP(idx2), sSpeciesGroup, True) = 0 Then
                                .UtilBySpecGroup(idx2) = sIn(1).Trim
                                Exit For
                            End If
                        Next
                    End If
                Next

            End With

        Next

    End Sub

    ''' <summary>
    ''' Reads the species file line by line. A "[name]" heading picks the target array, and each
    ''' later data line is split on tabs and appended to that array. Entries are added to whatever
    ''' the arrays already hold.
    ''' </summary>
    Friend Sub LoadSpecies(ByVal filename As String)

        Dim eSec As eSectSpecies = eSectSpecies.none
        Dim lines() As String = System.IO.File.ReadAllLines(filename)

        For idx As Integer = 0 To lines.GetUpperBound(0)

            ' Trimming first means an indented comment or heading is still recognised.
            Dim sLine As String = lines(idx).Trim

            'skip blank or comment lines
            If sLine = "" Then Continue For
            Dim sFC As String = sLine.Substring(0, 1)
            If sFC = "'" Then Continue For

            'ready line to process
            If sFC = "[" Then
                'process a section heading
                Dim sSection As String = sLine.Substring(1, sLine.Length - 2).Trim.ToUpper
                If sSection = "VDYP" Then
                    eSec = eSectSpecies.VDYP
                ElseIf sSection = "TIPSY" Then
                    eSec = eSectSpecies.TIPSY
                ElseIf sSection = "VRI" Then
                    eSec = eSectSpecies.VRI
                ElseIf sSection = "CSTAPP" Then
                    eSec = eSectSpecies.CstApp
                ElseIf sSection = "INTAPP" Then
                    eSec = eSectSpecies.IntApp
                Else
                    eSec = eSectSpecies.none
                End If
            Else
                'process data

                Dim parts() As String = sLine.Split(tab)

                Select Case eSec
                    Case eSectSpecies.VDYP
                        ' Needs nine fields; fields 5 and 6 are not read. Fields 7 and 8 must be
                        ' whole numbers, or Convert.ToInt32 throws and the load stops.
                        If parts.GetUpperBound(0) < 8 Then Continue For

                        ReDim Preserve cSpecVDYP(cSpecVDYP.GetUpperBound(0) + 1)
                        cSpecVDYP(cSpecVDYP.GetUpperBound(0)) = New clsSpeciesVDYP
                        With cSpecVDYP(cSpecVDYP.GetUpperBound(0))
                            .Code = parts(0).Trim
                            .Name = parts(1).Trim
                            ' Species groups get IDs in first-seen order: the first group name
                            ' read becomes 0, and each unseen name is appended to SpeciesGroupVDYP
                            ' and takes the next index.
                            Dim idxSG As Integer = -1
                            For idx2 As Integer = 0 To SpeciesGroupVDYP.GetUpperBound(0)
                                If String.Compare(SpeciesGroupVDYP(idx2), parts(2).Trim, True) = 0 Then
                                    idxSG = idx2
                                    Exit For
                                End If
                            Next
                            If idxSG = -1 Then
                                idxSG = SpeciesGroupVDYP.GetUpperBound(0) + 1
                                ReDim Preserve SpeciesGroupVDYP(idxSG)
                                SpeciesGroupVDYP(idxSG) = parts(2).Trim
                            End If
                            .SpeciesGroupID = idxSG
                            ' Slots 0 and 1 pair the two height curves with the two crown closure
                            ' defaults, and with the SIndex slots resolved after the file is read.
                            .HeightCurve(0) = parts(3).Trim
                            .HeightCurve(1) = parts(4).Trim
                            .defaultCrownClosure(0) = Convert.ToInt32(parts(7))
                            .defaultCrownClosure(1) = Convert.ToInt32(parts(8))
                        End With

                    Case eSectSpecies.TIPSY
                        ' Needs eight fields. Both utilization slots are set to 12.5 whatever the
                        ' row holds.
                        If parts.GetUpperBound(0) < 7 Then Continue For

                        ReDim Preserve cSpecTIPSY(cSpecTIPSY.GetUpperBound(0) + 1)
                        cSpecTIPSY(cSpecTIPSY.GetUpperBound(0)) = New clsSpeciesTIPSY
                        With cSpecTIPSY(cSpecTIPSY.GetUpperBound(0))
                            .Code = parts(0).Trim
                            .Name = parts(1).Trim
                            .HeightCurve(0) = parts(2).Trim
                            .VolumeCurve(0) = parts(3).Trim
                            .HeightCurve(1) = parts(4).Trim
                            .VolumeCurve(1) = parts(5).Trim
                            .Regen(0) = parts(6).Trim
                            .Regen(1) = parts(7).Trim
                            .Utilization(0) = eUtiliz.u12_5
                            .Utilization(1) = eUtiliz.u12_5
                        End With

                    Case eSectSpecies.VRI
                        ' Needs eleven fields and a non-blank code. VRI rows link to VDYP, TIPSY,
                        ' coast and interior entries already loaded, so those sections must come
                        ' earlier in the file; otherwise the links stay Nothing or -1.
                        If parts.GetUpperBound(0) < 10 Then Continue For
                        If parts(0).Trim = "" Then Continue For

                        ReDim Preserve cSpecVRI(cSpecVRI.GetUpperBound(0) + 1)
                        cSpecVRI(cSpecVRI.GetUpperBound(0)) = New clsSpeciesVRI
                        With cSpecVRI(cSpecVRI.GetUpperBound(0))
                            .Code = parts(0).Trim
                            .Name = parts(1).Trim
                            .Latin = parts(2).Trim
                            If parts(3).Trim = "1" Then
                                .Common = True
                            Else
                                .Common = False
                            End If
                            If parts.GetUpperBound(0) > 3 Then
                                ' A category not in the list leaves eCategory at its initial value
                                ' and only breaks into an attached debugger.
                                Dim sCat As String = parts(4).Trim.ToLower
                                If sCat = "native conifers" Then
                                    .eCategory = enumTreeCategory.NativeConifer
                                ElseIf sCat = "native hardwoods" Then
                                    .eCategory = enumTreeCategory.NativeHardwoods
                                ElseIf sCat = "unknown" Then
                                    .eCategory = enumTreeCategory.Unknown
                                ElseIf sCat = "other" Then
                                    .eCategory = enumTreeCategory.Other
                                ElseIf sCat = "exotics" Then
                                    .eCategory = enumTreeCategory.Exotics
                                Else
                                    If Debugger.IsAttached Then Debugger.Break()
                                End If
                            End If
                            .Deciduous = False
                            Dim sDecid As String = parts(5).Trim
                            ' Under Option Compare Text, "d" counts as deciduous too; the
                            ' NonCommercial test below works the same way with "N".
                            If sDecid = "1" OrElse sDecid = "D" Then
                                .Deciduous = True
                            End If
                            .NonCommercial = False
                            Dim sNonCom As String = parts(6).Trim
                            If sNonCom = "1" OrElse sNonCom = "N" Then
                                .NonCommercial = True
                            End If
                            ' Links both ways. If several VRI rows name the same VDYP code, that
                            ' VDYP entry's back-reference ends on the last of them; the TIPSY link
                            ' below behaves the same.
                            .cSpecVDYP = Nothing
                            For idx2 As Integer = 0 To cSpecVDYP.GetUpperBound(0)
                                If String.Compare(cSpecVDYP(idx2).Code, parts(7).Trim, True) = 0 Then
                                    .cSpecVDYP = cSpecVDYP(idx2)
                                    cSpecVDYP(idx2).cSpecVRI = cSpecVRI(cSpecVRI.GetUpperBound(0))
                                    Exit For
                                End If
                            Next
                            .cSpecTIPSY = Nothing
                            For idx2 As Integer = 0 To cSpecTIPSY.GetUpperBound(0)
                                If String.Compare(cSpecTIPSY(idx2).Code, parts(8).Trim, True) = 0 Then
                                    .cSpecTIPSY = cSpecTIPSY(idx2)
                                    cSpecTIPSY(idx2).cSpecVRI = cSpecVRI(cSpecVRI.GetUpperBound(0))
                                    Exit For
                                End If
                            Next
                            ' Index into cSpeciesCstApp or cSpeciesIntApp, or -1 when field 9 or
                            ' 10 matches no code.
                            .idCstApp = -1
                            .idIntApp = -1
                            For idx2 As Integer = 0 To cSpeciesCstApp.GetUpperBound(0)
                                If String.Compare(cSpeciesCstApp(idx2).code, parts(9).Trim, True) = 0 Then
                                    .idCstApp = idx2
                                    Exit For
                                End If
                            Next
                            For idx2 As Integer = 0 To cSpeciesIntApp.GetUpperBound(0)
                                If String.Compare(cSpeciesIntApp(idx2).code, parts(10).Trim, True) = 0 Then
                                    .idIntApp = idx2
                                    Exit For
                                End If
                            Next
                        End With

                    Case eSectSpecies.CstApp
                        ' Code and name are the first two fields, not trimmed, so only the
                        ' line-level trim applies.
                        If parts.GetUpperBound(0) < 1 Then Continue For
                        ReDim Preserve cSpeciesCstApp(cSpeciesCstApp.GetUpperBound(0) + 1)
                        cSpeciesCstApp(cSpeciesCstApp.GetUpperBound(0)) = New clsItem(parts(0), parts(1))
                    Case eSectSpecies.IntApp
                        If parts.GetUpperBound(0) < 1 Then Continue For
                        ReDim Preserve cSpeciesIntApp(cSpeciesIntApp.GetUpperBound(0) + 1)
                        cSpeciesIntApp(cSpeciesIntApp.GetUpperBound(0)) = New clsItem(parts(0), parts(1))

                End Select

            End If

        Next

        'resolve any lookup
        modSIndex.GetSpecies(modSIndex.cSiteSpecies)
        ' Links each VDYP height-curve code to the site index species whose code matches, per slot
        ' 0 and 1; a code with no match leaves that SIndex unchanged.
        For idx As Integer = 0 To cSpecVDYP.GetUpperBound(0)
            For idx2 As Integer = 0 To 1
                For idx3 As Integer = 0 To modSIndex.cSiteSpecies.GetUpperBound(0)
                    If cSpecVDYP(idx).HeightCurve(idx2) = modSIndex.cSiteSpecies(idx3).code Then
                        cSpecVDYP(idx).SIndex(idx2) = modSIndex.cSiteSpecies(idx3)
                        Exit For
                    End If
                Next
            Next
        Next

        ''scan for SISpecies to find the sIndex
        For idx As Integer = 0 To cSpecTIPSY.GetUpperBound(0)
            For idx2 As Integer = 0 To 1
                For idx3 As Integer = 0 To modSIndex.cSiteSpecies.GetUpperBound(0)
                    If cSpecTIPSY(idx).HeightCurve(idx2) = modSIndex.cSiteSpecies(idx3).code Then
                        cSpecTIPSY(idx).SIndex(idx2) = modSIndex.cSiteSpecies(idx3)
                        Exit For
                    End If
                Next
            Next
        Next

        ' The count reported is the number of VRI species only, not the VDYP or TIPSY entries.
        AddMsg((cSpecVRI.GetUpperBound(0) + 1).ToString & " Species Loaded.", eMsgTyp.info, True)

    End Sub

#End Region

#Region "column headers"

    ''' <summary>
    ''' Classifier columns follow eColumn.SECTIONclassifiers in order, so SECTIONclassifiers + 2
    ''' reads cClassifiers(2). A column past the last classifier gives "n/a". A column before the
    ''' section gives a negative index, and the array access throws.
    ''' </summary>
    Friend Function GetColumnClassifier(ByVal ResultantID As Integer, ByVal ColumnID As eColumn) As String

        Dim idxClassifier As Integer = ColumnID - eColumn.SECTIONclassifiers

        If idxClassifier > cClassifiers.GetUpperBound(0) Then
            Return "n/a"
        Else
            Return cClassifiers(idxClassifier).LookupStr(ResultantID, False)
        End If

    End Function

    ''' <summary>
    ''' Uses the same column-to-index mapping as GetColumnClassifier. Past the last classifier it
    ''' logs an error and changes nothing; otherwise value and the changes flag go to that
    ''' classifier.
    ''' </summary>
    Friend Sub PutColumnClassifier(ByVal ResultantID As Integer, ByVal ColumnID As eColumn,
                                   ByVal value As String, ByVal changes As Boolean)

        Dim idxClassifier As Integer = ColumnID - eColumn.SECTIONclassifiers
        If idxClassifier > cClassifiers.GetUpperBound(0) Then
            AddMsg("Classifier doesn't exist:" & idxClassifier.ToString, eMsgTyp.err, True)
            Exit Sub
        End If

        cClassifiers(idxClassifier).SetClassifier(value, ResultantID, changes)

    End Sub

    ''' <summary>
    ''' Builds the column name as ClassPrefix1 plus the classifier's Name, for example "c_" followed
    ''' by that name. Past the last classifier it returns only the prefix.
    ''' </summary>
    Friend Function ColNameClassifier(ByVal ColumnID As eColumn) As String

        Dim idxClassifier As Integer = ColumnID - eColumn.SECTIONclassifiers

        ColNameClassifier = ClassPrefix1
        If idxClassifier <= cClassifiers.GetUpperBound(0) Then
            ColNameClassifier &= cClassifiers(idxClassifier).Name
        End If

    End Function

#End Region

End Module
