Option Compare Text

Imports System.IO

''' <summary>
''' Program-wide values of Woodlot: versions, registry keys, folders, constraints and priorities,
''' and the routines that tie stands to their yields, areas and harvest ages.
''' </summary>
Module modWoodlot

#Region "Version"
    ''' <summary>
    ''' #1/1/1900# means no build date was set; GetVersionInfo then uses the exe's write time.
    ''' </summary>
    Friend VersionDate As Date = #1/1/1900#
    Friend VersionType As String = "Version "
    ''' <summary>
    ''' A release build carries no expiry date.
    ''' </summary>
    Friend VersionExpires As String = ""
    Friend VersionWoodlot As String = ""
    Friend VersionVDYP As String = ""
    Friend VersionTIPSY As String = ""
    Friend VersionPLOTSY As String = ""
    Friend VersionSINDEX As String = ""
    Friend AppTitle As String = "Woodlot 4"
    Friend colorHighlight As Color = Color.LightSkyBlue
#End Region

#Region "Registry and folders"
    Friend WoodlotCurUserKey As String = "Software\Contoso\Woodlot4"
    Friend rgkWoodlot As Microsoft.Win32.RegistryKey
    Friend rgkRecentFiles As Microsoft.Win32.RegistryKey
    Friend rgkColumnWidths As Microsoft.Win32.RegistryKey

    ' Every folder ends with a separator.
    Friend pathProg As String = ""
    Friend pathTemp As String = ""
    Friend pathSave As String = ""
    Friend pathImport As String = ""
    Friend pathVDYP As String = ""
    Friend pathTIPSY As String = ""
    Friend pathPlotsy As String = ""
    ''' <summary>
    ''' The folder Plotsy watches for new graph files.
    ''' </summary>
    Friend pathPlotsyTemp As String = ""
    Friend pathMyDocWL As String = ""
    Friend pathColFilter As String = ""
    Friend pathRowFilter As String = ""

    Friend fileDownloadingVRI As String = "Downloading VRI.pdf"
    Friend fileWhatsnew42 As String = "Whats New 4.2.pdf"
    Friend fileWhatsnew43 As String = "Whats New 4.3.pdf"
    Friend fileWhatsnew44 As String = "Whats New 4.4.pdf"
    Friend fileUserGuide As String = "Woodlot4 User Guide.pdf"
    ''' <summary>
    ''' Empty until read from the first line of manual.txt.
    ''' </summary>
    Friend URLUserGuide As String = ""

    Private Function EndSlash(ByVal path As String) As String
        If path.EndsWith("\") OrElse path.EndsWith("/") Then Return path
        Return path & IO.Path.DirectorySeparatorChar
    End Function

    ''' <summary>
    ''' The folder named by the environment variable, made absolute, else the default.
    ''' </summary>
    Private Function OutsideFolder(ByVal Setting As String, ByVal DefaultPath As String) As String
        If Environ(Setting) = "" Then Return EndSlash(DefaultPath)
        Return EndSlash(Path.GetFullPath(Environ(Setting)))
    End Function

    ''' <summary>
    ''' The outside programs' folders default to folders under the program folder; the
    ''' environment variables WOODLOT_VDYP, WOODLOT_TIPSY and WOODLOT_PLOTSY override them. The
    ''' save and import folders are those last kept in the registry.
    ''' </summary>
    Friend Sub SetPaths()
        pathProg = EndSlash(Application.StartupPath)
        pathTemp = EndSlash(EndSlash(My.Computer.FileSystem.SpecialDirectories.Temp) & "Woodlot4")
        pathPlotsyTemp = EndSlash(My.Computer.FileSystem.SpecialDirectories.Temp) & "Plotsy\"
        pathMyDocWL = EndSlash(My.Computer.FileSystem.SpecialDirectories.MyDocuments) & "Woodlot4\"
        pathColFilter = pathMyDocWL & "Column Filters\"
        pathRowFilter = pathMyDocWL & "Row Filters\"
        pathVDYP = OutsideFolder("WOODLOT_VDYP", pathProg & "VDYP7")
        pathTIPSY = OutsideFolder("WOODLOT_TIPSY", pathProg & "TIPSY")
        pathPlotsy = OutsideFolder("WOODLOT_PLOTSY", pathProg)
        For Each p As String In New String() {pathTemp, pathPlotsyTemp, pathMyDocWL, pathColFilter, pathRowFilter}
            If Not Directory.Exists(p) Then Directory.CreateDirectory(p)
        Next
        pathSave = rgkWoodlot.GetValue("SavePath", pathMyDocWL).ToString
        pathImport = rgkWoodlot.GetValue("ImportPath", pathMyDocWL).ToString
    End Sub
#End Region

#Region "Constraints"
    ''' <summary>
    ''' Order matches the constraint form's type list: index 2 is height, 3 is age.
    ''' </summary>
    Enum eConstraint
        Exclude
        NetDown
        HeightGT
        AgeGT
    End Enum
    Friend sConstraint() As String = {"Exclude", "Net Down", "Height Greater Than", "Age Greater Than"}
    Friend sConstraintDesc() As String = {
        "Excludes this percent of each polygon's area from the harvest.",
        "Nets this percent of each polygon's area down: it is never cut but still grows and counts towards the height and age constraints.",
        "Keeps at least this percent of the area taller than the given height.",
        "Keeps at least this percent of the area older than the given age."}

    Public Class clsConstraint
        Friend Name As String = ""
        ''' <summary>
        ''' -1 means every polygon; otherwise polygons whose item in this classifier is Item.
        ''' </summary>
        Friend ClassifierID As Integer = -1
        Friend Item As modClassifier.clsClassItem = Nothing
        Friend InUse As Boolean = True
        Friend eType As eConstraint = eConstraint.Exclude
        Friend percent As Decimal = 0
        Friend value As Decimal = 0
        ''' <summary>
        ''' Per year of the planning horizon: area meeting the constraint, and the net down part
        ''' of it. AreaT is the whole area the constraint covers.
        ''' </summary>
        Friend AreaC() As Double = {}
        Friend AreaNetdownC() As Double = {}
        Friend AreaT As Double = 0

        Public Overrides Function ToString() As String
            If Name <> "" Then Return Name
            Dim s As String = sConstraint(eType) & " "
            If eType = eConstraint.HeightGT Then s &= value.ToString("0.#") & "m, "
            If eType = eConstraint.AgeGT Then s &= value.ToString("0") & "yrs, "
            s &= percent.ToString("0.#") & "%"
            If ClassifierID = -1 OrElse Item Is Nothing Then Return s & " (All)"
            Return s & " (" & cClassifiers(ClassifierID).Name & ": " & Item.Name & ")"
        End Function
    End Class
    Friend cConstraints() As clsConstraint = {}
#End Region

#Region "Priorities"
    ''' <summary>
    ''' Saved by number, so the order stays as listed in CalcPriority.
    ''' </summary>
    Enum ePriority
        Volume
        Species
        Group
        SortIndex
        PartialCut
        ClosestToHarvest
        Age
        MAI
        SiteIndex
    End Enum
    Friend sPriority() As String = {"Volume", "Species", "Group", "Sort Index", "P.C.", "Harv Year", "Age", "MAI", "Site Index"}

    Public Class clsPriority
        Friend Name As String
        Friend InUse As Boolean
        Friend eType As ePriority
        Friend dBaseValue As Double
        Friend dFactor As Double
        Friend Value As String = ""

        Public Sub New(ByVal Type As ePriority, ByVal bInUse As Boolean, ByVal BaseValue As Double, ByVal Factor As Double)
            eType = Type
            Name = sPriority(Type)
            InUse = bInUse
            dBaseValue = BaseValue
            dFactor = Factor
        End Sub

        Public Overrides Function ToString() As String
            Return Name & " (" & dBaseValue.ToString("0.##") & " + " & dFactor.ToString("0.##") & " x)"
        End Function
    End Class
    Friend cPriority() As clsPriority = {}
#End Region

#Region "Codes"
    ''' <summary>
    ''' Positions in ColCodeIdx.
    ''' </summary>
    Enum eCodes
        BEC = 4
    End Enum
    ''' <summary>
    ''' The last BCLCS level, zero based: levels 0 to 4 are kept.
    ''' </summary>
    Enum LyrIdx
        BCLCS_LEVEL_4 = 4
    End Enum
    ''' <summary>
    ''' A yield below CalculatedYouth still needs calculating.
    ''' </summary>
    Enum eYieldStatus
        CalculatedYouth = modTIPSY.eStatus.imported
    End Enum
    Enum eAreaRes
        Hectare = modCalculate.eArea.Gross
    End Enum
#End Region

#Region "Areas"
    ''' <summary>
    ''' Fills calcArea (m²): Gross is the entered area, or the shape's area when GrossArea is -1;
    ''' Sub and Road are the excluded and road areas, a negative value being tenths of a percent
    ''' of the gross area; Inc is what is left, never below 0.
    ''' </summary>
    Friend Sub CalcNetArea(ByVal ResID As Integer)
        With cResultant(ResID)
            Dim gross As Integer = .GrossArea
            If gross = -1 Then
                gross = 0
                If .cShape IsNot Nothing Then
                    gross = CInt(.cShape.tmpArea)
                ElseIf .cStand IsNot Nothing AndAlso .cStand.cShape IsNot Nothing Then
                    gross = CInt(.cStand.cShape.tmpArea)
                End If
            End If
            .calcArea(modCalculate.eArea.Gross) = gross
            .calcArea(modCalculate.eArea.Sub) = Math.Min(PartArea(.ExcluedArea, gross), gross)
            .calcArea(modCalculate.eArea.Road) = Math.Min(PartArea(.FutureRoadArea, gross), gross - .calcArea(modCalculate.eArea.Sub))
            .calcArea(modCalculate.eArea.Inc) = gross - .calcArea(modCalculate.eArea.Sub) - .calcArea(modCalculate.eArea.Road)
        End With
    End Sub
    Private Function PartArea(ByVal value As Integer, ByVal gross As Integer) As Integer
        If value < 0 Then Return CInt(gross * (value / -1000.0))
        Return value
    End Function
#End Region

#Region "Harvest age"
    ''' <summary>
    ''' Harvest age of the existing stand (cReForest Nothing) or of a regeneration: -1 without a
    ''' forest, the entered age, or the earliest age CalcMinHarvestAge allows (999 to 1003 mean
    ''' never). A partial cut of the existing stand starts no younger than its base-year age.
    ''' </summary>
    Friend Function CalcHarvAgeNum(ByVal cStand As clsStand, ByVal cForest As clsForest, ByVal cYield As clsYield, ByVal cReForest As clsReForest) As Integer
        If cForest Is Nothing Then Return -1
        Dim HarvAge As Integer = cStand.HarvestAge
        If cReForest IsNot Nothing Then HarvAge = cReForest.HarvestAge
        If HarvAge <> -1 Then Return HarvAge
        Dim PCcurage As Integer = 0
        If cReForest Is Nothing AndAlso cStand.YearEstablished <> 0 AndAlso cStand.cReForest.GetUpperBound(0) > -1 _
            AndAlso cStand.cReForest(0).Silvi = eSilv.PartialCut Then
            PCcurage = BaseYear() - cStand.YearEstablished
        End If
        Return CalcMinHarvestAge(cForest, cYield, PCcurage)
    End Function

    ''' <summary>
    ''' The harvest age column's text: the entered age, or the calculated one in brackets, or
    ''' "[not]" when the stand is never harvested.
    ''' </summary>
    Friend Function CalcHarvAge(ByVal cStand As clsStand, ByVal Rotation As Integer) As String
        Dim ha As Integer
        If Rotation = 0 Then
            If cStand.HarvestAge <> -1 Then Return cStand.HarvestAge.ToString
            If cStand.YearEstablished = 0 Then Return "[not]"
            ha = CalcHarvAgeNum(cStand, cStand.cExForest, cStand.cExYield, Nothing)
        Else
            Dim cRe As clsReForest = cStand.cReForest(Rotation - 1)
            If cRe.HarvestAge <> -1 Then Return cRe.HarvestAge.ToString
            If cRe.Silvi = eSilv.ClearcutNew Then
                ha = CalcHarvAgeNum(cStand, cRe.cForest, cRe.cYield, cRe)
            Else
                ha = CalcHarvAgeNum(cStand, cStand.cExForest, cStand.cExYield, cRe)
            End If
        End If
        If ha = -1 Then Return ""
        If ha >= 999 Then Return "[not]"
        Return "[" & ha.ToString & "]"
    End Function

    Private Function BaseYear() As Integer
        If cProject.ProjectBaseYear <> -1 Then Return cProject.ProjectBaseYear
        Return Now.Year
    End Function

    ''' <summary>
    ''' Asks for the project's base year, offering the current one.
    ''' </summary>
    Friend Sub PromptForBaseYear()
        Dim s As String = InputBox("Enter the base year (the year the inventory ages refer to):", "Base Year", BaseYear().ToString("0"))
        If gIsNumeric(s) Then
            Dim y As Integer = CInt(CDbl(s))
            If y > 1800 AndAlso y < 3000 Then Changed(cProject.ProjectBaseYear, y)
        End If
    End Sub
#End Region

#Region "Site index"
    ''' <summary>
    ''' Sets the forest's calcAge and calcHeight (m x10): the lead species' height at Age for site
    ''' index SIx10, from its site-index curve; -1 when no curve is known.
    ''' </summary>
    Friend Sub CalcSindexHeight(ByVal cForest As clsForest, ByVal SIx10 As Integer, ByVal Age As Integer)
        cForest.calcAge = Age
        cForest.calcHeight = -1
        Dim ci As Integer = Math.Max(CInt(cProject.CoastInterior), 0)
        For Each sp As clsSpecies In cForest.Species
            If sp Is Nothing OrElse sp.SpecVRI Is Nothing Then Continue For
            Dim ss As modSIndex.clsSiteSpecies = Nothing
            If cForest.YieldType = eYieldType.TIPSY AndAlso sp.SpecVRI.cSpecTIPSY IsNot Nothing Then
                ss = sp.SpecVRI.cSpecTIPSY.SIndex(ci)
            ElseIf sp.SpecVRI.cSpecVDYP IsNot Nothing Then
                ss = sp.SpecVRI.cSpecVDYP.SIndex(ci)
            End If
            If ss Is Nothing Then Continue For
            Dim curve As Short = ss.NatCurveID
            If cForest.YieldType = eYieldType.TIPSY AndAlso cForest.Regen = eRegen.Planted Then curve = ss.PlanCurveID
            cForest.calcHeight = CInt(modSIndex.calcHeight(curve, SIx10, Age) * 10)
            Exit Sub
        Next
    End Sub
#End Region

#Region "Yields"
    ''' <summary>
    ''' The 4-character BEC code of a stand; the project default stands in for none.
    ''' </summary>
    Friend Function MakeBEC(ByVal BEC As clsItem) As String
        Dim code As String = ""
        If BEC IsNot Nothing AndAlso BEC IsNot DefaultBEC Then code = BEC.code
        If code = "" OrElse code = "!" Then
            code = ""
            If cProject.DefaultBEC IsNot Nothing Then code = cProject.DefaultBEC.code
        End If
        Return code.PadRight(4).Substring(0, 4)
    End Function

    ''' <summary>
    ''' Fixed layout: BEC in 4 characters, site index in 5 (" 22.5"), site index age in 3
    ''' ("050"). VDYP yields carry the forest's reference age; other types the base age 50.
    ''' </summary>
    Friend Function makeBECSIAGE(ByVal BEC As String, ByVal SIx10 As Integer, ByVal Age As Integer, ByVal YieldType As eYieldType) As String
        If YieldType <> eYieldType.VDYP OrElse Age < 1 OrElse Age > 999 Then Age = 50
        Return BEC.PadRight(4).Substring(0, 4) & (SIx10 / 10).ToString("0.0").PadLeft(5) & Age.ToString("000")
    End Function

    ''' <summary>
    ''' Links cYield to the forest's yield with this BEC, site index and age, adding it to the
    ''' forest's yield group when new.
    ''' </summary>
    Friend Sub AddYield(ByVal cForest As clsForest, ByRef cYield As clsYield, ByVal BECSIAGE As String)
        If cForest.cYldGrp Is Nothing Then SetYieldGroup(cForest)
        With cForest.cYldGrp
            For i As Integer = 0 To .cYield.GetUpperBound(0)
                If .cYield(i) IsNot Nothing AndAlso .cYield(i).BECSIAGE = BECSIAGE Then
                    cYield = .cYield(i)
                    cYield.tmpInUse = True
                    Exit Sub
                End If
            Next
            ReDim Preserve .cYield(.cYield.GetUpperBound(0) + 1)
            cYield = New clsYield
            cYield.cYldGrp = cForest.cYldGrp
            cYield.BECSIAGE = BECSIAGE
            cYield.cSpecies = cForest.Species
            cYield.tmpInUse = True
            .cYield(.cYield.GetUpperBound(0)) = cYield
        End With
    End Sub

    ''' <summary>
    ''' Gives the forest the yield group for its current inputs: groups with the same type, row
    ''' and utilization are shared, as on loading.
    ''' </summary>
    Private Sub SetYieldGroup(ByVal cForest As clsForest)
        Dim Row As String
        If cForest.YieldType = eYieldType.VDYP Then Row = CreateVDYProw(cForest) Else Row = createTIPSYrow(cForest)
        Dim Util As String = cForest.UtilizCode
        If (Util = "" OrElse Util.Contains("[")) AndAlso cProject.DefaultUtilizationFile IsNot Nothing Then Util = cProject.DefaultUtilizationFile.Code
        If cForest.cYldGrp IsNot Nothing AndAlso cForest.cYldGrp.Row = Row AndAlso cForest.cYldGrp.UtilCode = Util AndAlso cForest.cYldGrp.YieldType = cForest.YieldType Then Exit Sub
        cForest.cYldGrp = Nothing
        For i As Integer = 0 To cYldGrp.GetUpperBound(0)
            If cYldGrp(i).YieldType = cForest.YieldType AndAlso cYldGrp(i).Row = Row AndAlso cYldGrp(i).UtilCode = Util Then
                cForest.cYldGrp = cYldGrp(i)
                Exit Sub
            End If
        Next
        cForest.cYldGrp = New clsYldGrp
        cForest.cYldGrp.YieldType = cForest.YieldType
        cForest.cYldGrp.Row = Row
        cForest.cYldGrp.UtilCode = Util
        ReDim Preserve cYldGrp(cYldGrp.GetUpperBound(0) + 1)
        cYldGrp(cYldGrp.GetUpperBound(0)) = cForest.cYldGrp
    End Sub

    ''' <summary>
    ''' Links one forest to its yield for a stand; returns 1 when the project's default BEC had to
    ''' be used.
    ''' </summary>
    Private Function PrepForestYield(ByVal cStand As clsStand, ByVal cForest As clsForest, ByRef cYield As clsYield, ByVal SIx10 As Integer) As Integer
        cYield = Nothing
        If cForest Is Nothing Then Return 0
        Select Case cForest.YieldType
            Case eYieldType.VDYP, eYieldType.TIPSY
                ' An imported forest keeps its group; one just opened finds its saved group.
                If Not cForest.Imported OrElse cForest.cYldGrp Is Nothing Then SetYieldGroup(cForest)
            Case eYieldType.NC, eYieldType.NSR
                Return 0
        End Select
        If cForest.Imported OrElse (cForest.YieldType <> eYieldType.VDYP AndAlso cForest.YieldType <> eYieldType.TIPSY) Then
            ' Imported and custom yields keep the table they were given, not one of another type.
            If cForest.cYldGrp IsNot Nothing AndAlso cForest.cYldGrp.cYield.GetUpperBound(0) > -1 _
                AndAlso (cForest.Imported OrElse cForest.cYldGrp.YieldType = cForest.YieldType) Then cYield = cForest.cYldGrp.cYield(0)
            If cYield IsNot Nothing Then cYield.tmpInUse = True
            Return 0
        End If
        AddYield(cForest, cYield, makeBECSIAGE(MakeBEC(cStand.BEC), SIx10, cForest.RefAge, cForest.YieldType))
        If cStand.BEC Is Nothing OrElse cStand.BEC Is DefaultBEC Then Return 1
        Return 0
    End Function

    ''' <summary>
    ''' Links the stand's existing and regeneration forests to their yields. Returns how many of
    ''' them used the project's default BEC.
    ''' </summary>
    Friend Function PrepYield(ByVal cStand As clsStand) As Integer
        Dim n As Integer = PrepForestYield(cStand, cStand.cExForest, cStand.cExYield, cStand.SiteIndexX10)
        For Each cRe As clsReForest In cStand.cReForest
            Dim si As Integer = cRe.SiteIndexOverrideX10
            If si = -1 Then si = cStand.SiteIndexX10
            n += PrepForestYield(cStand, cRe.cForest, cRe.cYield, si)
        Next
        Return n
    End Function

    Friend Sub PrepYields()
        For Each s As clsStand In cStand
            PrepYield(s)
        Next
    End Sub

    ''' <summary>
    ''' Counts the stand's yields (iToDo) and those already calculated (iDone).
    ''' </summary>
    Friend Sub CheckYields(ByVal cStand As clsStand, ByRef iToDo As Integer, ByRef iDone As Integer)
        Dim ylds As New List(Of clsYield)
        ylds.Add(cStand.cExYield)
        For Each cRe As clsReForest In cStand.cReForest
            ylds.Add(cRe.cYield)
        Next
        For Each y As clsYield In ylds
            If y Is Nothing OrElse y.cYldGrp Is Nothing Then Continue For
            If y.cYldGrp.YieldType <> eYieldType.VDYP AndAlso y.cYldGrp.YieldType <> eYieldType.TIPSY Then Continue For
            iToDo += 1
            If y.eStatus >= modTIPSY.eStatus.Complete Then iDone += 1
        Next
    End Sub

    ''' <summary>
    ''' Makes the file with this code, of the project's region, the default utilization. An empty
    ''' or unknown code keeps a default of the right region, else takes "2G".
    ''' </summary>
    Friend Sub SetUtilization(ByVal code As String)
        Dim cur As clsUtilization = cProject.DefaultUtilizationFile
        If cur IsNot Nothing AndAlso cur.CstInt <> cProject.CoastInterior Then cur = Nothing
        If code = "" AndAlso cur IsNot Nothing Then Exit Sub
        For Each tryCode As String In New String() {code, "2G"}
            For Each u As clsUtilization In cUtilization
                If u IsNot Nothing AndAlso u.CstInt = cProject.CoastInterior AndAlso String.Compare(u.Code, tryCode, True) = 0 Then
                    cProject.DefaultUtilizationFile = u
                    Exit Sub
                End If
            Next
            If cur IsNot Nothing Then Exit For
        Next
        cProject.DefaultUtilizationFile = cur
    End Sub

    ''' <summary>
    ''' A value of -1 shows the project default in brackets; values are divided by divisor, so
    ''' 200 with divisor 10 shows "20".
    ''' </summary>
    Friend Function Defaults(ByVal value As Integer, ByVal projDefault As Integer, ByVal divisor As Integer) As String
        If value = -1 Then Return "[" & (projDefault / divisor).ToString & "]"
        Return (value / divisor).ToString
    End Function
#End Region

#Region "Columns and filters"
    ''' <summary>
    ''' Appends a column to cAllColumns; amtAllCols is the new one's index.
    ''' </summary>
    Friend Sub AddAllColumn(ByVal ColType As eColumn, ByVal Group As enumAllColumnGroups, ByVal Editable As Boolean, Optional ByVal Title As String = "")
        amtAllCols += 1
        ReDim Preserve cAllColumns(amtAllCols)
        cAllColumns(amtAllCols) = New clsAllColumns
        With cAllColumns(amtAllCols)
            .eColType = ColType
            .eAllColumnGroups = Group
            .bEditable = Editable
            .sOverrideTitle = Title
        End With
    End Sub

    Private Sub AddAllColumns(ByVal FromCol As Integer, ByVal ToCol As Integer, ByVal Group As enumAllColumnGroups, ByVal Editable As Boolean)
        For c As Integer = FromCol To ToCol
            AddAllColumn(CType(c, eColumn), Group, Editable)
        Next
    End Sub

    ''' <summary>
    ''' Lists every standard column once, in column order; classifiers are added as they load.
    ''' </summary>
    Friend Sub BuildAllColumns()
        amtAllCols = -1
        ReDim cAllColumns(-1)
        AddAllColumns(eColumn.SECTIONresultant, eColumn.SECTIONresultantEND, enumAllColumnGroups.Resultants, True)
        AddAllColumns(eColumn.SECTIONresultantoutput, eColumn.SECTIONresultantoutputEND, enumAllColumnGroups.Resultants, False)
        AddAllColumns(eColumn.SECTIONforest, eColumn.SECTIONforestEND, enumAllColumnGroups.ExistingForest, True)
        AddAllColumns(eColumn.SECTIONstandrotation, eColumn.SECTIONstandrotationEnd, enumAllColumnGroups.CurrentRotation, True)
        AddAllColumns(eColumn.SECTIONresults, eColumn.SECTIONresultsEND, enumAllColumnGroups.ExistingYield, False)
        AddAllColumns(eColumn.SECTIONsilviculture, eColumn.SECTIONsilvicultureEND, enumAllColumnGroups.Silviculture, True)
        AddAllColumns(eColumn.SECTIONforest2, eColumn.SECTIONforestEND2, enumAllColumnGroups.FutureForest, False)
        AddAllColumns(eColumn.SECTIONstandrotation2, eColumn.SECTIONstandrotationEnd2, enumAllColumnGroups.NextRotation, True)
        AddAllColumns(eColumn.SECTIONresults2, eColumn.SECTIONresultsEND2, enumAllColumnGroups.FutureYield, False)
        AddAllColumns(eColumn.SECTIONvri, eColumn.SECTIONvri + modVRI.eVRI.last, enumAllColumnGroups.VRI, False)
        Dim nC As Integer = cSpeciesCstApp.GetUpperBound(0)
        Dim nI As Integer = cSpeciesIntApp.GetUpperBound(0)
        AddAllColumns(eColumn.SECTIONvriCstApp, eColumn.SECTIONvriCstApp + nC, enumAllColumnGroups.VRIcstapp, False)
        AddAllColumns(eColumn.SECTIONvriIntApp, eColumn.SECTIONvriIntApp + nI, enumAllColumnGroups.VRIintapp, False)
        AddAllColumns(eColumn.SECTIONvriCstAppLive, eColumn.SECTIONvriCstAppLive + nC, enumAllColumnGroups.VRIcstappLive, False)
        AddAllColumns(eColumn.SECTIONvriIntAppLive, eColumn.SECTIONvriIntAppLive + nI, enumAllColumnGroups.VRIintappLive, False)
        AddAllColumns(eColumn.SECTIONvriCstAppDead, eColumn.SECTIONvriCstAppDead + nC, enumAllColumnGroups.VRIcstappDead, False)
        AddAllColumns(eColumn.SECTIONvriIntAppDead, eColumn.SECTIONvriIntAppDead + nI, enumAllColumnGroups.VRIintappDead, False)
    End Sub

    Private Function ColFilter(ByVal Name As String, ByVal Cols() As eColumn) As clsColFilter
        Dim f As New clsColFilter
        f.sName = Name
        f.bSystem = True
        Dim l As New List(Of clsAllColumns)
        For Each c As eColumn In Cols
            For Each a As clsAllColumns In cAllColumns
                If a.eColType = c Then l.Add(a) : Exit For
            Next
        Next
        f.cColumns = l.ToArray
        Return f
    End Function

    ''' <summary>
    ''' The built-in column filters, one per column group, then those saved in pathColFilter.
    ''' </summary>
    Friend Sub BuildDefaultColumnFilters()
        If amtAllCols = -1 Then BuildAllColumns()
        Dim l As New List(Of clsColFilter)
        l.Add(ColFilter("Default", New eColumn() {eColumn.Mapsheet, eColumn.Polygon, eColumn.Subpolygon, eColumn.FMLB, eColumn.AreaGross, eColumn.AreaNet,
            eColumn.BEC, eColumn.YearEstablished, eColumn.CurAge, eColumn.YieldMeth, eColumn.SpCd1, eColumn.SpPt1, eColumn.SiteIndex,
            eColumn.HarvAge, eColumn.CurVolHa, eColumn.Silvi}))
        For g As Integer = enumAllColumnGroups.Resultants To enumAllColumnGroups.VRIintappDead
            Dim cols As New List(Of eColumn)
            For Each a As clsAllColumns In cAllColumns
                If a.eAllColumnGroups = g Then cols.Add(a.eColType)
            Next
            If cols.Count > 0 Then l.Add(ColFilter(AllColumnGroups(g), cols.ToArray))
        Next
        If Directory.Exists(pathColFilter) Then
            For Each f As String In Directory.GetFiles(pathColFilter, "*.wcf")
                l.Add(New clsColFilter(f))
            Next
        End If
        cColFilter = l.ToArray
    End Sub

    ''' <summary>
    ''' The built-in row filter that shows every row, then those saved in pathRowFilter.
    ''' </summary>
    Friend Sub BuildDefaultRowFilters()
        Dim l As New List(Of clsRowFilter)
        Dim all As New clsRowFilter
        all.sName = "All"
        all.bSystem = True
        l.Add(all)
        If Directory.Exists(pathRowFilter) Then
            For Each f As String In Directory.GetFiles(pathRowFilter, "*.wrf")
                l.Add(New clsRowFilter(f))
            Next
        End If
        cRowFilter = l.ToArray
    End Sub

    ''' <summary>
    ''' True when the resultant passes every row of the filter that is in use.
    ''' </summary>
    Friend Function RowFilterPasses(ByVal f As clsRowFilter, ByVal ResID As Integer) As Boolean
        If f Is Nothing Then Return True
        For Each r As clsRow In f.cRows
            If Not r.inUse OrElse r.eColType = eColumn.none Then Continue For
            Dim v As String = GetColumn(ResID, r.eColType, False, False).Replace("[", "").Replace("]", "").Trim
            Select Case r.eList
                Case eListType.islist
                    If Array.FindIndex(r.sList, Function(x) String.Compare(x.Trim, v, True) = 0) = -1 Then Return False
                Case eListType.isnotlist
                    If Array.FindIndex(r.sList, Function(x) String.Compare(x.Trim, v, True) = 0) <> -1 Then Return False
                Case Else
                    Dim cmp As Integer
                    If gIsNumeric(v) AndAlso gIsNumeric(r.sValue) Then cmp = CDbl(v).CompareTo(CDbl(r.sValue)) Else cmp = String.Compare(v, r.sValue.Trim, True)
                    Select Case r.eRowOperator
                        Case eOperator.Equals : If cmp <> 0 Then Return False
                        Case eOperator.GreaterThan : If cmp <= 0 Then Return False
                        Case eOperator.LessThan : If cmp >= 0 Then Return False
                        Case eOperator.GreaterThanEquals : If cmp < 0 Then Return False
                        Case eOperator.LessThanEquals : If cmp > 0 Then Return False
                        Case eOperator.NotEqual : If cmp = 0 Then Return False
                    End Select
            End Select
        Next
        Return True
    End Function
#End Region

#Region "Text and Plotsy"
    ''' <summary>
    ''' Copies a list view as tab-separated text: a title row, then one row per item.
    ''' </summary>
    Friend Sub ListviewToText(ByVal sb As System.Text.StringBuilder, ByVal lsv As ListView)
        For c As Integer = 0 To lsv.Columns.Count - 1
            If c > 0 Then sb.Append(vbTab)
            sb.Append(lsv.Columns(c).Text)
        Next
        sb.AppendLine()
        For Each itm As ListViewItem In lsv.Items
            For c As Integer = 0 To itm.SubItems.Count - 1
                If c > 0 Then sb.Append(vbTab)
                sb.Append(itm.SubItems(c).Text)
            Next
            sb.AppendLine()
        Next
    End Sub

    ''' <summary>
    ''' Copies a grid as tab-separated text, the row headers first.
    ''' </summary>
    Friend Sub GridToText(ByVal sb As System.Text.StringBuilder, ByVal grd As DataGridView)
        For Each col As DataGridViewColumn In grd.Columns
            sb.Append(vbTab)
            sb.Append(col.HeaderText)
        Next
        sb.AppendLine()
        For Each row As DataGridViewRow In grd.Rows
            sb.Append(row.HeaderCell.Value)
            For Each cell As DataGridViewCell In row.Cells
                sb.Append(vbTab)
                sb.Append(cell.Value)
            Next
            sb.AppendLine()
        Next
    End Sub

    ''' <summary>
    ''' The project lines at the top of every graph file written for Plotsy.
    ''' </summary>
    Friend Sub AddPlotsyHeader(ByVal sb As System.Text.StringBuilder)
        sb.AppendLine(AppTitle & " " & VersionWoodlot)
        If cProject.SavedFilename <> "" Then sb.AppendLine("Project: " & cProject.Path & cProject.SavedFilename)
        If cProject.Tenure <> "" Then sb.AppendLine("Tenure: " & cProject.Tenure)
        If cProject.CompanyName <> "" Then sb.AppendLine("Company: " & cProject.CompanyName)
        If cProject.UserName <> "" Then sb.AppendLine("User: " & cProject.UserName)
        sb.AppendLine("Base Year: " & BaseYear().ToString("0"))
        sb.AppendLine("Created: " & Now.ToString("MMMM d, yyyy HH:mm", Globalization.DateTimeFormatInfo.InvariantInfo))
    End Sub

    Private procPlotsy As Process = Nothing
    ''' <summary>
    ''' Starts Plotsy unless the copy started before still runs; it shows the new files in
    ''' pathPlotsyTemp.
    ''' </summary>
    Friend Sub StartPlotsy()
        If procPlotsy IsNot Nothing AndAlso Not procPlotsy.HasExited Then Exit Sub
        If File.Exists(pathPlotsy & "Plotsy.exe") Then
            procPlotsy = Process.Start(pathPlotsy & "Plotsy.exe")
        Else
            AddMsg("Plotsy not found: " & pathPlotsy & "Plotsy.exe", eMsgTyp.err, True)
        End If
    End Sub

    ''' <summary>
    ''' Writes a yield table (age, volume, height, DBH, MAI) as a Plotsy graph file and starts
    ''' Plotsy.
    ''' </summary>
    Friend Sub PlotYieldTable(ByVal Name As String, ByVal cYield As clsYield)
        If cYield Is Nothing Then Exit Sub
        Dim sT As New System.Text.StringBuilder
        sT.AppendLine("*COLUMNS")
        sT.AppendLine("'ID" & vbTab & "Desc" & vbTab & "Units")
        sT.AppendLine("0" & vbTab & "Age" & vbTab & "yr")
        sT.AppendLine("1" & vbTab & "Volume" & vbTab & "m³/ha")
        sT.AppendLine("2" & vbTab & "Height" & vbTab & "m")
        sT.AppendLine("3" & vbTab & "DBH" & vbTab & "cm")
        sT.AppendLine("4" & vbTab & "MAI" & vbTab & "m³/ha/yr")
        sT.AppendLine()
        sT.AppendLine("*GROUPS")
        sT.AppendLine("'Groups" & vbTab & "Range" & vbTab & "DontSort")
        sT.AppendLine("All" & vbTab & "1,2,3,4" & vbTab & "1")
        File.WriteAllText(pathPlotsyTemp & "Woodlot4-Yield.tcl", sT.ToString)

        Dim fname As String = Name
        For Each c As Char In Path.GetInvalidFileNameChars
            fname = fname.Replace(c, "_"c)
        Next
        sT.Length = 0
        sT.AppendLine("*AppType")
        sT.AppendLine("Woodlot4-Yield")
        sT.AppendLine()
        sT.AppendLine("*View")
        sT.AppendLine("Title" & vbTab & Name)
        sT.AppendLine("XAxisColID" & vbTab & "0")
        sT.AppendLine()
        sT.AppendLine("*Header")
        AddPlotsyHeader(sT)
        sT.AppendLine(Name)
        sT.AppendLine()
        sT.AppendLine("*Data")
        For Each d As clsSpecData In cYield.cSpecData
            If d Is Nothing Then Continue For
            sT.Append(d.Age.ToString("0")) : sT.Append(vbTab)
            sT.Append((d.VolumeTotx10 / 10).ToString("0.0")) : sT.Append(vbTab)
            sT.Append((d.Heightx100 / 100).ToString("0.00")) : sT.Append(vbTab)
            sT.Append((d.DBHx10 / 10).ToString("0.0")) : sT.Append(vbTab)
            If d.Age > 0 Then sT.AppendLine((d.VolumeTotx10 / 10 / d.Age).ToString("0.000")) Else sT.AppendLine("0.000")
        Next
        File.WriteAllText(pathPlotsyTemp & fname & ".tdt", sT.ToString)
        StartPlotsy()
    End Sub
#End Region

End Module
