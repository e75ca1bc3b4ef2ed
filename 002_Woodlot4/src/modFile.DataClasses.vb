Option Compare Text
Imports VB = Microsoft.VisualBasic
Partial Module modFile

    ''' <summary>
    ''' Each GetValue passes the current field as its default, so a missing registry value leaves
    ''' that field unchanged. cProject must already exist, and a stored value that is not numeric
    ''' text makes Convert.ToInt32 throw.
    ''' </summary>
    Friend Sub getRegistryProjectDefaults()
        cProject.Tenure = rgkWoodlot.GetValue("ProjectTenure", cProject.Tenure).ToString
        cProject.CompanyName = rgkWoodlot.GetValue("ProjectCompanyName", cProject.CompanyName).ToString
        cProject.UserName = rgkWoodlot.GetValue("ProjectUserName", cProject.UserName).ToString
        cProject.ScenarioNumber = rgkWoodlot.GetValue("ProjectScenarioNumber", cProject.ScenarioNumber).ToString
        cProject.ForestDist = rgkWoodlot.GetValue("ProjectForestDistrict", cProject.ForestDist).ToString
        cProject.Description = rgkWoodlot.GetValue("ProjectDescription", cProject.Description).ToString
        cProject.OAF1 = Convert.ToInt32(rgkWoodlot.GetValue("OAF1", cProject.OAF1).ToString)
        cProject.OAF2 = Convert.ToInt32(rgkWoodlot.GetValue("OAF2", cProject.OAF2).ToString)
        cProject.MinCutAge = Convert.ToInt32(rgkWoodlot.GetValue("MinCutAge", cProject.MinCutAge).ToString)
        ' These registry keys drop the x10 but hold the same scaled integers, so 200 stands for
        ' 20.0.
        cProject.MinCutDBHx10 = Convert.ToInt32(rgkWoodlot.GetValue("MinCutDBH", cProject.MinCutDBHx10).ToString)
        cProject.MinCutVolx10 = Convert.ToInt32(rgkWoodlot.GetValue("MinCutVol", cProject.MinCutVolx10).ToString)
        cProject.RegenDelay = Convert.ToInt32(rgkWoodlot.GetValue("RegenDelay", cProject.RegenDelay).ToString)
        cProject.PCperc = Convert.ToInt32(rgkWoodlot.GetValue("PCperc", cProject.PCperc).ToString)
        cProject.PCNext = Convert.ToInt32(rgkWoodlot.GetValue("PCNext", cProject.PCNext).ToString)
        cProject.PCAF = Convert.ToInt32(rgkWoodlot.GetValue("PCAF", cProject.PCAF).ToString)
        cProject.PCMinVolHa = Convert.ToInt32(rgkWoodlot.GetValue("PCMinVolHa", cProject.PCMinVolHa).ToString)
        ' Accepts several spellings; a missing or unrecognised value falls to none.
        ' putRegistryProjectDefaults writes only "C", "I" or empty text, which this reads back the
        ' same way.
        Select Case rgkWoodlot.GetValue("ProjectCoastInterior", "").ToString
            Case "C", "Coast", "Cst", "1"
                cProject.CoastInterior = eCstInt.Coast
            Case "I", "Interior", "Int", "2"
                cProject.CoastInterior = eCstInt.Interior
            Case Else
                cProject.CoastInterior = eCstInt.none
        End Select
        SetUtilization("")
        cProject.ProjectBaseYear = Convert.ToInt32(rgkWoodlot.GetValue("ProjectBaseYear", cProject.ProjectBaseYear))
        ' DefaultBEC must be non-null before the next line, which reads its code as the default
        ' for the lookup.
        If cProject.DefaultBEC Is Nothing Then
            cProject.DefaultBEC = cCode(ColCodeIdx(eCodes.BEC)).Find("")
        End If
        cProject.DefaultBEC = cCode(ColCodeIdx(eCodes.BEC)).Find(rgkWoodlot.GetValue("ProjectDefaultBEC", cProject.DefaultBEC.code).ToString)
    End Sub

    ''' <summary>
    ''' DefaultBEC must be set, since its code is read. Integer fields are stored as registry DWORD
    ''' values and read back by getRegistryProjectDefaults through ToString.
    ''' </summary>
    Friend Sub putRegistryProjectDefaults()
        rgkWoodlot.SetValue("ProjectTenure", cProject.Tenure)
        rgkWoodlot.SetValue("ProjectCompanyName", cProject.CompanyName)
        rgkWoodlot.SetValue("ProjectUserName", cProject.UserName)
        rgkWoodlot.SetValue("ProjectScenarioNumber", cProject.ScenarioNumber)
        rgkWoodlot.SetValue("ProjectForestDistrict", cProject.ForestDist)
        rgkWoodlot.SetValue("ProjectDescription", cProject.Description)
        Select Case cProject.CoastInterior
            Case eCstInt.Coast
                rgkWoodlot.SetValue("ProjectCoastInterior", "C")
            Case eCstInt.Interior
                rgkWoodlot.SetValue("ProjectCoastInterior", "I")
            Case Else
                rgkWoodlot.SetValue("ProjectCoastInterior", "")
        End Select
        rgkWoodlot.SetValue("ProjectBaseYear", cProject.ProjectBaseYear)
        rgkWoodlot.SetValue("ProjectDefaultBEC", cProject.DefaultBEC.code)
        rgkWoodlot.SetValue("OAF1", cProject.OAF1)
        rgkWoodlot.SetValue("OAF2", cProject.OAF2)
        rgkWoodlot.SetValue("MinCutAge", cProject.MinCutAge)
        rgkWoodlot.SetValue("MinCutDBH", cProject.MinCutDBHx10)
        rgkWoodlot.SetValue("MinCutVol", cProject.MinCutVolx10)
        rgkWoodlot.SetValue("RegenDelay", cProject.RegenDelay)
        rgkWoodlot.SetValue("PCperc", cProject.PCperc)
        rgkWoodlot.SetValue("PCNext", cProject.PCNext)
        rgkWoodlot.SetValue("PCAF", cProject.PCAF)
        rgkWoodlot.SetValue("PCMinVolHa", cProject.PCMinVolHa)
    End Sub

    Public Class clsShapeFile
        Friend ImportedOn As Date
        Friend dbfDate As Date
        Friend shpDate As Date
        Friend path As String
        Friend shpFileName As String
        Friend dbfFileName As String

        Friend totalRows As Integer = 0
        Friend shapesImported As Integer
    End Class

    Public Class clsProject
        Friend sDateFormat As String = ""
        Friend ImportFilename As String = ""
        Friend SavedFilename As String = ""
        Friend Path As String = ""
        Friend tmpNumChanges As Integer = 0

        Friend dLastChanged As Date = Nothing
        Friend dLastModified As Date = Nothing
        Friend dCreatedOn As Date = Now

        Friend ProgramVersion As String = ""
        Friend VDYPversion As String = ""
        Friend TIPSYversion As String = ""
        Friend SINDEXversion As String = ""

        Friend ProjectBaseYear As Integer = -1
        Friend Tenure As String = ""
        Friend CompanyName As String = ""
        Friend UserName As String = ""
        Friend ScenarioNumber As String = ""
        Friend Description As String = ""
        Friend ForestDist As String = ""
        Friend CoastInterior As eCstInt = eCstInt.none
        Friend DefaultBEC As clsItem = Nothing
        Friend DefaultUtilizationFile As clsUtilization = Nothing

        Friend OAF1 As Integer = 85
        Friend OAF2 As Integer = 95
        Friend MinCutAge As Integer = 40
        ''' <summary>
        ''' Stored in tenths: 200 is 20.0 and 1500 below is 150.0.
        ''' </summary>
        Friend MinCutDBHx10 As Integer = 200
        Friend MinCutVolx10 As Integer = 1500
        Friend RegenDelay As Integer = 0
        Friend PCperc As Integer = 20
        Friend PCNext As Integer = 20
        Friend PCAF As Integer = 80
        Friend PCMinVolHa As Integer = 50

        Friend MinMax As typMinMax
        Friend PlanningHorizon As Integer = 250
        Friend DisplayAge As Integer = 10

        Friend AAC As Integer = -1
        Friend LRSY As Integer = -1
        Friend AvgMAIx100 As Integer = -1
        Friend YearManaged As Integer = 1970
        Friend AutoAAC As Boolean = True
        Friend DisablePC As Boolean = False
        Friend ConiferOnly As Boolean = False

        'Reports
        Friend eReportMode As eReport = eReport.Polygon
        Friend ReportAdv As Boolean = False
        Friend ReportDate As Date = Nothing
        Friend ReportAreaGross As String = ""
        Friend ReportAreaNet As String = ""
        Friend ReportAreaInc As String = ""

        Friend LastUniqueID As Integer = 0
        Friend UsingUniqueID As eUnique = eUnique.MapPolySub
        Friend UsingSort As Boolean = False

        Friend bUseName As Boolean = False
    End Class
    Public Class clsStandShape
        Friend ShapeFileID As Integer = -1
        Friend RowID As Integer = -1
        Friend MinMax As typMinMax
        Friend tmpArea As Double = 0
        Friend tmpCentroidX As Integer
        Friend tmpCentroidY As Integer
        Friend cSegment() As clsSegment = {}
    End Class
    Public Class clsSegment
        Friend X() As Integer = {}
        Friend Y() As Integer = {}
        Friend CentroidX As Integer
        Friend CentroidY As Integer
        Friend Area As Double
    End Class
    Public Class clsResultant
        Friend tmpGlobalResID As Integer = -1
        Friend tmpPieceID As Integer = -1
        Friend tmpResult As String = "" 'string to be displayed in the tree
        Friend tmpLandType As eLandType = eLandType.Excluded 'landbase type: timber harvesting landbase, non-harvestable or non-contributing
        Friend tmpError As Integer = 0   '0=none, 1=information 2=warning 3=bug/error
        ''' <summary>
        ''' Three entries each, indexes 0 to 2.
        ''' </summary>
        Friend tmpTreeSort(2) As Integer
        Friend tmpTreeSortText(2) As String
        Friend UniqueID As String = "" 'A unique identifier for when the map polygon is subdivided
        Friend SubPolygon As String = "" 'These 3 are set when the user enters new info
        Friend Deleted As eDelete = eDelete.none 'The possible value of this variable have changed. Curently [blank]/Retired/Undefined/Road
        Friend Comment As String = ""
        Friend SortID As Integer
        Friend tmpOrder As Integer = 0
        Friend encMapLabelOverride As String = ""
        Friend MapLabelX As Integer = 0
        Friend MapLabelY As Integer = 0

        Friend cShape As clsStandShape = Nothing

        Friend GrossArea As Integer = 0
        Friend ExcludeReason As String = "" 'When exclude buttons are used, what option? (use English text for all cases)
        Friend ExcluedArea As Integer = 0
        Friend FutureRoadArea As Integer = 0
        ''' <summary>
        ''' Four entries, indexes 0 to 3.
        ''' </summary>
        Friend calcArea(eArea.Inc) As Integer
        Friend cStand As clsStand = Nothing
        Friend node As Windows.Forms.TreeNode = Nothing

        Public Sub New(ResID As Integer, PieceID As Integer)
            tmpGlobalResID = ResID
            tmpPieceID = PieceID
        End Sub

    End Class
    Public Class clsStand
        Friend tmpGlobalStandID As Integer = -1
        Friend curSortID As Integer = 0
        Friend cResultants() As clsResultant = {}

        Friend Poly_ID As String = ""
        Friend FriendlyName As String = "" 'same as Poly_ID, unless special search occured -- unique identifier for the blue/black text
        Friend cVRI As clsVRI = Nothing
        Friend cShape As clsStandShape = Nothing
        Friend BEC As clsItem = Nothing
        Friend BEC_subzone_variant As String = ""
        Friend YearEstablished As Integer
        Friend HarvestAge As Integer = -1
        Friend SiteIndexX10 As Integer = 150
        Friend SiteIndexSpeciesCode As String = ""
        Friend SiteIndexHeightX10 As Integer = -1
        Friend SiteIndexAgeBHX10 As Integer = -1
        Friend SiteIndexAgeTX10 As Integer = -1
        Friend cExForest As clsForest = Nothing
        Friend cExYield As clsYield = Nothing
        Friend cReForest() As clsReForest = {}

        Public Sub New(StandID As Integer)
            tmpGlobalStandID = StandID
        End Sub
    End Class
    Public Class clsReForest
        Friend Silvi As eSilv = eSilv.ClearcutSame
        Friend PCPerc As Integer = -1
        Friend PCNext As Integer = -1
        Friend PCMeth As ePCmeth = ePCmeth.AverageAge
        Friend NoHarvReason As String = ""
        Friend SiteIndexOverrideX10 As Integer = -1
        Friend RegenDelay As Integer = -1
        Friend HarvestAge As Integer = -1
        Friend cForest As clsForest = Nothing
        Friend cYield As clsYield = Nothing
    End Class
    Public Class clsForest
        Friend isEmpty As Boolean = False
        Friend tmpExportName As String = ""
        Friend sErrMsg As String = ""
        Friend cYldGrp As clsYldGrp = Nothing
        Friend UtilizCode As String = ""
        Friend Owner As clsStand = Nothing
        Friend xRotation As Integer = 0
        Friend YieldName As String = ""
        Friend YieldType As eYieldType = eYieldType.VDYP
        Friend Species() As clsSpecies = {}
        Friend MinCutAge As Integer = -1     'null=not applicable
        Friend MinCutDBHx10 As Integer = -1  'null=not applicable
        Friend MinCutVolx10 As Integer = -1  'null=not applicable
        Friend VAF As Double = 1
        Friend RefStemsHa As Integer = 0
        Friend RefBasalAreax10 As Integer = 0
        Friend RefYear As Integer = -1
        Friend RefHeightx10 As Integer = -1
        Friend dRefDate As Date = Now
        Friend RefAge As Integer = 50
        Friend calcAge As Integer = -1
        Friend calcHeight As Integer = -1
        Friend FIPstart As Boolean = False
        Friend CrownClosure As Integer = -1
        Friend StockClass As String = ""
        Friend OAF1 As Integer = -1
        Friend OAF2 As Integer = -1
        Friend Regen As eRegen = eRegen.Planted
        Friend Density As Integer = 1600
        Friend GW As Boolean = False
        Friend Thin As Boolean = False
        Friend Thinned As Integer = 1200
        Friend ComThin As Boolean = False
        Friend CTStemha As Integer = 0
        Friend CTHeight As Integer = 0
        Friend Fert As Boolean = False
        Friend FertAge As Integer = 0
        Friend TASSFilename As String = ""
        Friend CustomFilename As String = ""
        Friend NSRRestockin As Integer = 0
        Friend NCHarvIn As Integer = 0
        Friend NCDesc As String = ""
        Friend NCVolHaX10 As Integer = 0
        Friend NCDeciduous As Integer = 0
        Friend NCHeight As Integer = 0
        Friend Imported As Boolean = False
        Public Overrides Function ToString() As String
            If YieldName = "" Then
                Return "{Stand Specific}"
            Else
                Return YieldName
            End If
        End Function
        ''' <summary>
        ''' MemberwiseClone copies every field, then Species is rebuilt with new clsSpecies objects
        ''' so changes to the copy's species leave the source alone. cYldGrp and Owner still point
        ''' at the same objects as the source.
        ''' </summary>
        Public Function DeepCopy() As clsForest
            DeepCopy = CType(MemberwiseClone(), clsForest)

            ' An empty Species has upper bound -1, which ReDim turns into an empty array, so the
            ' loop does not run.
            ReDim DeepCopy.Species(Species.GetUpperBound(0))
            For I As Integer = 0 To Species.GetUpperBound(0)
                DeepCopy.Species(I) = New clsSpecies(Species(I).SpecVRI, Species(I).Percent, Species(I).GeneticWorth, Species(I).Included)
            Next

            ' Gives the copy its own string instances.
            DeepCopy.tmpExportName = String.Copy(tmpExportName)
            DeepCopy.sErrMsg = String.Copy(sErrMsg)
            DeepCopy.UtilizCode = String.Copy(UtilizCode)
            DeepCopy.YieldName = String.Copy(YieldName)
            DeepCopy.StockClass = String.Copy(StockClass)
            DeepCopy.TASSFilename = String.Copy(TASSFilename)
            DeepCopy.CustomFilename = String.Copy(CustomFilename)
            DeepCopy.NCDesc = String.Copy(NCDesc)
        End Function
    End Class
    Public Class clsMsg
        Friend msg As String
        Friend timeFrom As Date
        Friend timeTo As Date
        Friend typ As eMsgTyp
        Public Overrides Function ToString() As String
            Return msg
        End Function
    End Class
    Public Class clsYldGrp
        Friend Row As String = ""
        Friend UtilCode As String = ""
        Friend cYield() As clsYield = {}
        Friend YieldType As eYieldType = eYieldType.Custom
    End Class

    Public Class clsYield
        Friend tmpInUse As Boolean = False

        Friend Filename As String = ""
        Friend eStatus As eStatus = eStatus.none
        Friend ModelVersion As String = ""
        Friend RunDate As New Date(1900, 1, 1)
        Friend BECSIAGE As String = ""
        Friend cYldGrp As clsYldGrp = Nothing
        Friend Header As String = ""
        Friend Information As String = ""
        Friend Errors() As String = {}
        Friend Warnings() As String = {}

        Friend cSpecies() As clsSpecies = {}
        Friend cSpecData() As clsSpecData = {}
        Friend CTid() As Integer = {}

        Private ID As Integer = -1
        Private xOffset As Double
        Private LastAge As Double = 0

        ''' <summary>
        ''' Linear interpolation on DBH between the first pair of adjacent rows that brackets the
        ''' target, rounded up to whole years. Returns -1 when the target falls outside the table or
        ''' a missing row breaks every bracketing pair.
        ''' </summary>
        Friend Function GetAgeWhenDBH(DBHx10 As Integer) As Integer
            GetAgeWhenDBH = -1
            For I As Integer = 0 To cSpecData.GetUpperBound(0) - 1
                If cSpecData(I) IsNot Nothing AndAlso cSpecData(I + 1) IsNot Nothing Then
                    If cSpecData(I).DBHx10 <= DBHx10 AndAlso cSpecData(I + 1).DBHx10 >= DBHx10 Then
                        Dim Xdif As Double = CDbl(DBHx10 - cSpecData(I).DBHx10) / CDbl(cSpecData(I + 1).DBHx10 - cSpecData(I).DBHx10)
                        Dim xAge As Double = cSpecData(I).Age + (cSpecData(I + 1).Age - cSpecData(I).Age) * Xdif
                        GetAgeWhenDBH = CInt(xAge)
                        ' CInt rounds to nearest, half to even, so this step turns it into a
                        ' ceiling: 190 between 180 at age 40 and 220 at age 50 gives 42.5, CInt
                        ' gives 42, and this raises it to 43.
                        If GetAgeWhenDBH < xAge Then GetAgeWhenDBH += 1
                        Exit For
                    End If
                End If
            Next
        End Function
        ''' <summary>
        ''' Same approach as GetAgeWhenDBH, on height in hundredths.
        ''' </summary>
        Friend Function GetAgeWhenHeight(Heightx100 As Integer) As Integer
            GetAgeWhenHeight = -1
            For I As Integer = 0 To cSpecData.GetUpperBound(0) - 1
                If cSpecData(I) IsNot Nothing AndAlso cSpecData(I + 1) IsNot Nothing Then
                    If cSpecData(I).Heightx100 <= Heightx100 AndAlso cSpecData(I + 1).Heightx100 >= Heightx100 Then
                        Dim Xdif As Double = CDbl(Heightx100 - cSpecData(I).Heightx100) / CDbl(cSpecData(I + 1).Heightx100 - cSpecData(I).Heightx100)
                        Dim xAge As Double = cSpecData(I).Age + (cSpecData(I + 1).Age - cSpecData(I).Age) * Xdif
                        GetAgeWhenHeight = CInt(xAge)
                        If GetAgeWhenHeight < xAge Then GetAgeWhenHeight += 1
                        Exit For
                    End If
                End If
            Next
        End Function

        ''' <summary>
        ''' An exact match returns that row's age; otherwise the first row at or above the target is
        ''' paired with the row before it. A missing row ends the search with -1, as does a target
        ''' above every row.
        ''' </summary>
        Friend Function GetAgeWhenVolume(VolumeX10 As Integer) As Integer
            For I As Integer = 0 To cSpecData.GetUpperBound(0)
                If cSpecData(I) Is Nothing Then Return -1
                If cSpecData(I).VolumeTotx10 = VolumeX10 Then Return cSpecData(I).Age
                If I <> 0 Then
                    If cSpecData(I).VolumeTotx10 >= VolumeX10 Then
                        Dim Midpoint As Double = CalcMidpoint(cSpecData(I - 1).VolumeTotx10, cSpecData(I).VolumeTotx10, VolumeX10, cSpecData(I - 1).Age, cSpecData(I).Age)
                        Dim xAge As Integer = CInt(Midpoint)
                        ' Rounds up as in GetAgeWhenDBH.
                        If xAge < Midpoint Then xAge = xAge + 1
                        Return xAge
                    End If
                End If
            Next
            Return -1
        End Function
        ''' <summary>
        ''' Interpolates linearly for inputs strictly inside the range: 1100 between 1000 and 1400
        ''' with outputs 60 and 70 gives 62.5. Inputs at or outside the bounds return 0 or 1 rather
        ''' than an output value, and equal bounds return 0.
        ''' </summary>
        Friend Function CalcMidpoint(LoInput As Integer, HiInput As Integer, MiInput As Integer, LoOutput As Integer, HiOutput As Integer) As Double
            If MiInput <= LoInput Then
                Return 0
            ElseIf MiInput >= HiInput Then
                Return 1
            Else
                If HiInput = LoInput Then
                    Return 0
                Else
                    ' The / operator on Integers yields a Double in Visual Basic, so the fraction
                    ' is kept.
                    Return LoOutput + ((HiOutput - LoOutput) * (MiInput - LoInput)) / (HiInput - LoInput)
                End If
            End If
        End Function

        ''' <summary>
        ''' Returns the age of highest mean annual increment, the running volume divided by age.
        ''' Rows flagged CT are skipped, strict greater-than keeps the earliest age on ties, and -1
        ''' comes back when no row gives an increment above zero. The loop starts at 1 so row 0 only
        ''' serves as the previous row.
        ''' </summary>
        Friend Function GetCulmination() As Integer
            GetCulmination = -1
            Dim prevV As Double = 0
            Dim thisMAI As Double = 0
            Dim prevMAI As Double = 0
            For I As Integer = 1 To cSpecData.GetUpperBound(0)
                If cSpecData(I) IsNot Nothing Then
                    If cSpecData(I).eCT <> eCTType.CT Then
                        ' A row at the same age as the one before it, with less volume, marks
                        ' volume removed at that age; the drop is added to prevV so later
                        ' increments still count it as grown.
                        If cSpecData(I - 1) IsNot Nothing AndAlso cSpecData(I).VolumeTotx10 < cSpecData(I - 1).VolumeTotx10 AndAlso cSpecData(I).Age = cSpecData(I - 1).Age Then prevV += cSpecData(I - 1).VolumeTotx10 - cSpecData(I).VolumeTotx10
                        ' Volume stays in tenths here; only the comparison matters, so the scale
                        ' does not change the age returned.
                        thisMAI = (cSpecData(I).VolumeTotx10 + prevV) / cSpecData(I).Age
                        If thisMAI > prevMAI Then
                            GetCulmination = cSpecData(I).Age
                            prevMAI = thisMAI
                        End If
                    End If
                End If
            Next
        End Function

        Friend Function GetMaxMAI() As Double
            Dim prevMAI As Double = 0
            Dim prevV As Double = 0
            Dim thisMAI As Double = 0
            For I As Integer = 1 To cSpecData.GetUpperBound(0)
                If cSpecData(I) IsNot Nothing Then
                    If cSpecData(I).eCT <> eCTType.CT Then
                        If cSpecData(I - 1) IsNot Nothing AndAlso cSpecData(I).VolumeTotx10 < cSpecData(I - 1).VolumeTotx10 AndAlso cSpecData(I).Age = cSpecData(I - 1).Age Then prevV += cSpecData(I - 1).VolumeTotx10 - cSpecData(I).VolumeTotx10
                        ' Same calculation as GetCulmination but divided by 10 to leave whole
                        ' units, so 3000 at age 60 gives 5.0.
                        thisMAI = ((cSpecData(I).VolumeTotx10 + prevV) / 10) / cSpecData(I).Age
                        If thisMAI > prevMAI Then prevMAI = thisMAI
                    End If
                End If
            Next
            Return prevMAI
        End Function
        ''' <summary>
        ''' Finds the pair of rows that brackets age and how far between them it lies, shared by all
        ''' the age-based getters below. The result is cached on age alone, so repeated calls for
        ''' one age skip the search; an ID of 0 is searched again on every call.
        ''' </summary>
        Private Sub SetAgeID(age As Double)
            If LastAge = age And ID > 0 Then Exit Sub

            ' When no pair brackets the age, or missing rows leave no usable pair, this fallback
            ' points at the second-to-last row with xOffset 1, so the getters return the last
            ' row's value. With fewer than two rows ID goes below zero and the getters return 0.
            ID = cSpecData.GetUpperBound(0) - 1
            xOffset = 1
            LastAge = age
            For I As Integer = 0 To cSpecData.GetUpperBound(0) - 1
                If cSpecData(I) IsNot Nothing AndAlso cSpecData(I + 1) IsNot Nothing Then
                    If cSpecData(I).Age <= age AndAlso cSpecData(I + 1).Age >= age Then
                        ID = I
                        ' Rows at ages 20 and 30 with age 25 give xOffset 0.5.
                        xOffset = (age - cSpecData(I).Age) / (cSpecData(I + 1).Age - cSpecData(I).Age)
                        LastAge = age
                        Exit For
                    End If
                End If
            Next
        End Sub
        Friend Function GetHeight(age As Double) As Double
            SetAgeID(age)
            If ID < 0 Then Return 0
            If cSpecData(ID) Is Nothing Then Return 0
            If cSpecData(ID + 1) Is Nothing Then Return 0

            ' Heightx100 is in hundredths, so rows of 1200 and 1600 at xOffset 0.5 give 14.0.
            Return (cSpecData(ID).Heightx100 + (cSpecData(ID + 1).Heightx100 - cSpecData(ID).Heightx100) * xOffset) / 100
        End Function
        Friend Function GetVolume(age As Double) As Double
            SetAgeID(age)
            If ID < 0 Then Return 0
            If cSpecData(ID) Is Nothing Then Return 0
            If cSpecData(ID + 1) Is Nothing Then Return 0
            Return (cSpecData(ID).VolumeTotx10 + (cSpecData(ID + 1).VolumeTotx10 - cSpecData(ID).VolumeTotx10) * xOffset) / 10
        End Function
        Friend Function GetVolHaX10(age As Double) As Integer
            SetAgeID(age)
            If ID < 0 Then Return 0
            If cSpecData(ID) Is Nothing Then Return 0
            If cSpecData(ID + 1) Is Nothing Then Return 0
            ' Returns the scaled value itself, rounded by CInt, unlike GetVolume, which divides by
            ' 10.
            Return CInt(cSpecData(ID).VolumeTotx10 + (cSpecData(ID + 1).VolumeTotx10 - cSpecData(ID).VolumeTotx10) * xOffset)
        End Function

        Friend Function GetDBH(age As Double) As Double
            SetAgeID(age)
            If ID < 0 Then Return 0
            If cSpecData(ID) Is Nothing Then Return 0
            If cSpecData(ID + 1) Is Nothing Then Return 0
            Return (cSpecData(ID).DBHx10 + (cSpecData(ID + 1).DBHx10 - cSpecData(ID).DBHx10) * xOffset) / 10
        End Function

        Friend Function GetDecidPortion(age As Double) As Double
            Dim V As Double
            SetAgeID(age)
            If ID < 0 Then Return 0
            If cSpecData(ID) Is Nothing Then Return 0
            If cSpecData(ID + 1) Is Nothing Then Return 0
            V = cSpecData(ID).VolumeTotx10 + (cSpecData(ID + 1).VolumeTotx10 - cSpecData(ID).VolumeTotx10) * xOffset
            If V = 0 Then Return 0
            ' Deciduous share of total volume at the same interpolated point; a total of zero
            ' returns 0 instead of dividing.
            Return (cSpecData(ID).VolumeDecx10 + (cSpecData(ID + 1).VolumeDecx10 - cSpecData(ID).VolumeDecx10) * xOffset) / V
        End Function

    End Class
    ''' <summary>
    ''' One row of a yield table. The suffix on each field gives its scale, so Heightx100 of 1450 is
    ''' 14.5 and DBHx10 of 215 is 21.5. The lookups above take the first bracketing pair, so rows
    ''' need to run in ascending order of the value searched, and a null row breaks any pair it is
    ''' in.
    ''' </summary>
    Public Class clsSpecData
        Friend eCT As eCTType = eCTType.none
        Friend Age As Integer
        Friend Heightx100 As Integer
        Friend DBHx10 As Integer
        Friend BasalAreax100 As Integer
        Friend TPHx10 As Integer
        Friend VolumeTotx10 As Integer
        Friend VolumeDecx10 As Integer
        ''' <summary>
        ''' Six entries, indexes 0 to 5.
        ''' </summary>
        Friend SpecVolx10(5) As Integer
    End Class
    Public Class clsSpeciesVRI
        Friend Code As String = ""
        Friend Name As String = ""

        Friend Deciduous As Boolean = False
        Friend NonCommercial As Boolean = False
        Friend idCstApp As Integer = -1
        Friend idIntApp As Integer = -1

        Friend cSpecVDYP As clsSpeciesVDYP = Nothing
        Friend cSpecTIPSY As clsSpeciesTIPSY = Nothing
        Friend Common As Boolean = False
        Friend Latin As String = ""
        Friend eCategory As enumTreeCategory = enumTreeCategory.None

        Public Overrides Function ToString() As String
            Return Code & " - " & Name
        End Function
    End Class
    Public Class clsSpeciesVDYP
        Friend Code As String = ""
        Friend Name As String = ""
        Friend cSpecVRI As clsSpeciesVRI = Nothing

        Friend SpeciesGroupID As Integer
        Friend HeightCurve(1) As String
        Friend HeightCurveIdx(1) As Short
        Friend SIndex(1) As clsSiteSpecies
        Friend defaultCrownClosure(1) As Integer
        ''' <summary>
        ''' HeightCurve has two entries, so the integer value of cProject.CoastInterior must be 0 or
        ''' 1 here or the index throws.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return Code & " - " & Name & " [" & HeightCurve(cProject.CoastInterior) & "/" & SpeciesGroupVDYP(SpeciesGroupID) & "]"
        End Function
    End Class
    Partial Public Class clsSpeciesTIPSY
        Friend Code As String = ""
        Friend Name As String = ""
        Friend cSpecVRI As clsSpeciesVRI = Nothing
        Friend HeightCurve(1) As String
        Friend SIndex(1) As clsSiteSpecies
        Friend VolumeCurve(1) As String
        Friend Regen(1) As String
        Friend GW As Integer = 0
        Friend Utilization(1) As eUtiliz
    End Class

End Module
