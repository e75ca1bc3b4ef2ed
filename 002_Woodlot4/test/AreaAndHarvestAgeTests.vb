Imports Xunit
Imports Woodlot4
Imports Woodlot4.modFile
Imports Woodlot4.modWoodlot

''' <summary>
''' CalcNetArea's area rules and CalcHarvAgeNum's branches, on resultants and yields made here.
''' </summary>
Public Class AreaAndHarvestAgeTests

    Private Shared Function Resultant(ByVal Gross As Integer, ByVal Excluded As Integer, ByVal Roads As Integer) As clsResultant
        Dim r As New clsResultant(0, 0)
        r.cStand = New clsStand(0)
        r.GrossArea = Gross : r.ExcluedArea = Excluded : r.FutureRoadArea = Roads
        cResultant = New clsResultant() {r}
        CalcNetArea(0)
        Return r
    End Function

    <Fact>
    Public Sub NetAreaTakesExclusionsAndRoadsInSquareMetresOrTenthsOfAPercent()
        ' 10 ha less 1 ha excluded and 5% (50 tenths) of the gross in roads.
        Dim r As clsResultant = Resultant(100000, 10000, -50)
        Assert.Equal(New Integer() {100000, 10000, 5000, 85000}, r.calcArea)
        ' 25% excluded and 0.5 ha of roads.
        r = Resultant(100000, -250, 5000)
        Assert.Equal(New Integer() {100000, 25000, 5000, 70000}, r.calcArea)
        ' Exclusions and roads never take more than the gross area.
        r = Resultant(100000, -1000, 5000)
        Assert.Equal(New Integer() {100000, 100000, 0, 0}, r.calcArea)
    End Sub

    <Fact>
    Public Sub GrossAreaOfMinusOneIsTheShapeArea()
        Dim r As New clsResultant(0, 0)
        r.cStand = New clsStand(0)
        r.cStand.cShape = New clsStandShape With {.tmpArea = 42000}
        r.GrossArea = -1 : r.ExcluedArea = -100
        cResultant = New clsResultant() {r}
        CalcNetArea(0)
        Assert.Equal(New Integer() {42000, 4200, 0, 37800}, r.calcArea)
        ' The resultant's own shape comes before its stand's.
        r.cShape = New clsStandShape With {.tmpArea = 20000}
        CalcNetArea(0)
        Assert.Equal(20000, r.calcArea(modCalculate.eArea.Gross))
    End Sub

    ''' <summary>
    ''' Ages 0 to 100 by 10; volume (m³/ha x10) and DBH (cm x10) grow with age.
    ''' </summary>
    Private Shared Function Yield(ByVal VolumePerYearX10 As Integer, ByVal DBHPerYearX10 As Integer) As clsYield
        Dim y As New clsYield
        Dim rows As New List(Of clsSpecData)
        For age As Integer = 0 To 100 Step 10
            ' Growth speeds up to age 60 and then slows, so mean annual increment culminates there.
            Dim v As Integer = VolumePerYearX10 * Math.Min(age, 60) * Math.Min(age, 60) \ 60 + (VolumePerYearX10 \ 4) * Math.Max(age - 60, 0)
            rows.Add(New clsSpecData With {.Age = age, .VolumeTotx10 = v, .DBHx10 = DBHPerYearX10 * age, .Heightx100 = 30 * age})
        Next
        y.cSpecData = rows.ToArray
        Return y
    End Function

    Private Shared Function Stand(ByVal Silvi As eSilv) As clsStand
        cProject = New clsProject With {.ProjectBaseYear = 2020}
        Dim s As New clsStand(0)
        s.cExForest = New clsForest
        s.cReForest = New clsReForest() {New clsReForest With {.Silvi = Silvi}}
        s.YearEstablished = 1950
        Return s
    End Function

    <Fact>
    Public Sub HarvestAgeIsEnteredOrCalculatedOrACodeForNever()
        Dim s As clsStand = Stand(eSilv.ClearcutSame)
        Dim y As clsYield = Yield(50, 6)
        ' No forest: no harvest age.
        Assert.Equal(-1, CalcHarvAgeNum(s, Nothing, y, Nothing))
        ' Calculated: culmination at 60 beats minimum age 40, volume 150 and DBH 20 cm.
        Assert.Equal(60, CalcHarvAgeNum(s, s.cExForest, y, Nothing))
        ' An entered age wins; a regeneration uses its own.
        s.HarvestAge = 75
        Assert.Equal(75, CalcHarvAgeNum(s, s.cExForest, y, Nothing))
        s.cReForest(0).HarvestAge = 90
        Assert.Equal(90, CalcHarvAgeNum(s, s.cExForest, y, s.cReForest(0)))
        s.cReForest(0).HarvestAge = -1
        Assert.Equal(60, CalcHarvAgeNum(s, s.cExForest, y, s.cReForest(0)))
        ' The codes for never: no yield, no volume, minimum volume or minimum DBH never reached.
        s.HarvestAge = -1
        Assert.Equal(999, CalcHarvAgeNum(s, s.cExForest, Nothing, Nothing))
        Assert.Equal(1001, CalcHarvAgeNum(s, s.cExForest, Yield(0, 6), Nothing))
        Assert.Equal(1002, CalcHarvAgeNum(s, s.cExForest, Yield(2, 6), Nothing))
        Assert.Equal(1003, CalcHarvAgeNum(s, s.cExForest, Yield(50, 1), Nothing))
    End Sub

    <Fact>
    Public Sub PartialCutStartsNoYoungerThanTheStandsBaseYearAge()
        Dim s As clsStand = Stand(eSilv.PartialCut)
        ' Established 1950, base year 2020: 70 years old, past its culmination at 60.
        Assert.Equal(70, CalcHarvAgeNum(s, s.cExForest, Yield(50, 6), Nothing))
        ' The regeneration after it starts from age 0.
        Assert.Equal(60, CalcHarvAgeNum(s, s.cExForest, Yield(50, 6), s.cReForest(0)))
    End Sub
End Class
