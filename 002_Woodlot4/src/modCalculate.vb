' Simulates harvesting a set of forest polygons year by year at a given annual cut, and turns the
' outcome into report tables, list-view reports, an on-screen chart and tab-separated plot files.
' SetupHarvest builds cHarvestOrder, one clsHarvest entry per harvestable polygon, and seeds the
' constraint areas. TestAAC then walks the planning horizon: each year it adds the cut to
' VolumeToHarvest, cuts commercial thins that are due, and cuts the entries ChooseHarvest ranks
' highest (CalcPriority and CheckConstraints) through Harvest. AddHarvest queues each cut area
' again as a new rotation. The module-level arrays are the shared state; the display, plot and
' Create routines read what a TestAAC run with CreateReport left, so they belong after it. Areas
' are integers in units where 10000 make a hectare.
Option Compare Text

''' <summary>
''' Option Compare Text above makes every = and &lt;&gt; on strings in this module case-insensitive,
''' which affects tests such as .Item = "Total" and the ClassName change check in the volume report.
''' </summary>
Module modCalculate

    ''' <summary>
    ''' Index of the last filled slot in cHarvestOrder; -1 means empty. Loops run 0 To HarvCount
    ''' because the array is kept longer than the count and its spare slots hold Nothing.
    ''' </summary>
    Friend HarvCount As Integer = -1
    ''' <summary>
    ''' Queue of harvest entries. SetupHarvest adds one per included polygon, and AddHarvest appends
    ''' a new rotation each time part of an entry is cut, so one polygon can own several entries.
    ''' </summary>
    Friend cHarvestOrder() As clsHarvest = New clsHarvest() {}
    ''' <summary>
    ''' Report tables shown by UpdateHarvestReport, roughly one array per eReport mode. Each starts
    ''' empty, so GetUpperBound(0) loops over it do nothing until TestAAC or a Create routine fills
    ''' it.
    ''' </summary>
    Friend cReportPoly() As clsReportPoly = New clsReportPoly() {}
    Friend cReportYear() As clsReportYear = New clsReportYear() {}
    Friend cReportInfo() As clsReportInfo = New clsReportInfo() {}
    Friend cReportArea() As clsReportArea = New clsReportArea() {}
    Friend cReportInput() As clsReportInput = New clsReportInput() {}
    Friend cReportPriority() As clsReportInfo = New clsReportInfo() {}
    Friend cReportOrder() As clsReportInfo = New clsReportInfo() {}
    Friend cReportConstraints() As clsReportInfo = New clsReportInfo() {}
    Friend cReportVolume() As clsReportVolume = New clsReportVolume() {}
    Friend cReportIssues() As clsReportInfo = New clsReportInfo() {}
    Friend cReportSkipped() As clsReportSkipped = New clsReportSkipped() {}

    ''' <summary>
    ''' Base chart bitmap drawn by CreateWoodlotGraph, with its Graphics. ShowGraphYears draws over
    ''' a copy, so the base stays unmarked and can be reused for the next overlay.
    ''' </summary>
    Friend bV As Bitmap
    Friend gV As Graphics

    ''' <summary>
    ''' Row indexes of dStandVolume (standing volume by year column). The first five rows,
    ''' StandImmConVol to StandNetDownVol, are the bands that CreateWoodlotGraph and
    ''' PlotWoodlotGraph stack by addressing them as 0 to 4, so their order and values must not
    ''' change.
    ''' </summary>
    Enum eVolStand As Integer
        StandImmConVol
        StandImmDecVol
        StandMatConVol
        StandMatDecVol
        StandNetDownVol
        StandTotal
        Ingrowth
        UnharvestArea
        StandNatural
        StandManaged

        max = StandManaged
    End Enum

    ''' <summary>
    ''' Row indexes of dHarvVolume (harvested volume by year). HarvestAge first collects volume
    ''' times age. TestAAC then divides it by the natural plus managed volume, leaving a
    ''' volume-weighted mean harvest age.
    ''' </summary>
    Enum eVolHarv As Integer
        Clearcut
        Partialcut
        CommericalThin
        Road
        Deciduous
        HarvNatural
        HarvManaged
        HarvestAge
        Max = HarvestAge
    End Enum

    ''' <summary>
    ''' Both volume tables start with no year columns, and CreateWoodlotGraph tests GetUpperBound(1)
    ''' &gt; -1 to tell that no report run has happened. TestAAC sizes dStandVolume to
    ''' PlanningHorizon + 1 columns, with column 0 as the starting state, and dHarvVolume to one
    ''' column per simulated year.
    ''' </summary>
    Friend dHarvVolume(,) As Double = New Double(eVolHarv.Max, -1) {}
    Friend dStandVolume(,) As Double = New Double(eVolStand.max, -1) {}

    ''' <summary>
    ''' UpdateTotals uses each value as an inclusive upper limit: a stand goes to the first class
    ''' whose value is at or above its age. For example, age 45 with limits 0, 20, 40 and 60 lands
    ''' in class 3.
    ''' </summary>
    Friend AgeDistAgeMin() As Integer = {} ' Minimum age of each class
    ''' <summary>
    ''' Indexed by (age class, year column), using the same year columns as dStandVolume;
    ''' UpdateTotals fills it with unharvested area.
    ''' </summary>
    Friend AgeDist(,) As Integer = New Integer(-1, -1) {} ' Cumulative areas in each age class

    ''' <summary>
    ''' Names indexed by eReport, so the two lists must keep the same order.
    ''' </summary>
    Friend sReport() As String = New String() {"Polygon", "Annual", "Info", "Area", "Input", "Priority", "Order", "Constraints", "Volume", "Issues", "Skipped"}
    Enum eReport
        Polygon
        Annual
        Info
        Area
        Input
        Priority
        Order
        Constraints
        Volume
        Issues
        Skipped
    End Enum
    ''' <summary>
    ''' Text for each eIssue value. The annual report indexes it directly by the stored issue, so
    ''' its order must match the enum.
    ''' </summary>
    Private sIssue() As String = New String() {"", "Nothing to Harvest", "Constraints"}
    ''' <summary>
    ''' TestAAC stores 0 minus the code returned by ChooseHarvest. A return of -1 (nothing eligible)
    ''' becomes NothingToHarvest, and -2 (every candidate blocked) becomes ConstraintNotMet.
    ''' </summary>
    Enum eIssue
        none
        NothingToHarvest
        ConstraintNotMet
    End Enum

    ''' <summary>
    ''' Display names indexed by eMethod. The nine entries follow the enum order, and clsReportPoly
    ''' and clsReportYear size VolMethod to the same nine slots.
    ''' </summary>
    Friend sMethod() As String = New String() {"Clearcut", "Partial Cut", "1st Partial Cut", "Subsequent PC", "Commercial Thin", "Road", "Plant", "Stand Conversion", "Do Not Harvest"}
    ''' <summary>
    ''' Indexes of clsResultant.calcArea, filled by CalcNetArea.
    ''' </summary>
    Enum eArea
        Gross
        [Sub]
        Road
        Inc
    End Enum
    ''' <summary>
    ''' Harvest methods assigned to clsHarvest.Method. The Annual report shows VolMethod columns for
    ''' the first six only, Clearcut through Roads.
    ''' </summary>
    Enum eMethod
        Clearcut
        ParitalCutMultiAge
        ParitalCutFirst
        ParitalCutSubsequent
        CommercialThin
        Roads
        Plant
        StandConversion
        DoNotHarvest
    End Enum
    '-------------------------------------------------------------------------------------------------------------------
    Friend Function CalcMinHarvestAge(ByVal cForest As clsForest, ByVal cYield As clsYield, ByVal PCcurage As Integer) As Integer
        'Return the Age that a polygon can be harvested - this includes constraints as well as yield check
        '-------------------------------------------------------------------------------------------------------------------
        Dim mhage As Integer


        ' Returns the youngest age at which the stand can be cut. That is the largest of: yield
        ' culmination, the age reaching the minimum cut volume, the age reaching the minimum DBH,
        ' the minimum cut age, ten years after the last commercial thin, and PCcurage. Values of
        ' 999 and above are failure codes (no forest, no yield, or a yield that never reaches
        ' culmination, volume or DBH), which callers test with >= 999. Example: culmination 70,
        ' volume age 60, DBH age 75, minimum age 50, no thin and PCcurage 0 give 75.
        If cForest Is Nothing Then Return 999

        With cForest
            ' NSR and NC stands skip all yield checks; their age is the forest's own wait setting
            ' plus PCcurage.
            If .YieldType = eYieldType.NSR Then
                mhage = cForest.NSRRestockin + PCcurage
            ElseIf .YieldType = eYieldType.NC Then
                mhage = cForest.NCHarvIn + PCcurage
            Else
                If cYield Is Nothing Then Return 999

                mhage = cYield.GetCulmination
                If mhage = -1 Then Return 1001

                Dim MinCutVolx10 As Integer = .MinCutVolx10
                ' A forest value of -1 means the project default is used; the same rule applies to
                ' the DBH and age limits below.
                If MinCutVolx10 = -1 Then MinCutVolx10 = cProject.MinCutVolx10
                Dim tmpage As Integer = cYield.GetAgeWhenVolume(MinCutVolx10)
                If tmpage = -1 Then Return 1002
                If mhage < tmpage Then mhage = tmpage

                Dim MinCutDBHx10 As Integer = .MinCutDBHx10
                If MinCutDBHx10 = -1 Then MinCutDBHx10 = cProject.MinCutDBHx10
                tmpage = cYield.GetAgeWhenDBH(MinCutDBHx10)
                If tmpage = -1 Then Return 1003
                If mhage < tmpage Then mhage = tmpage

                Dim MinCutAge As Integer = .MinCutAge
                If MinCutAge = -1 Then MinCutAge = cProject.MinCutAge
                If mhage < MinCutAge Then mhage = MinCutAge

                ' Only the last entry of CTid counts, so the stand can't be cut until ten years
                ' after its final commercial thin.
                If .ComThin AndAlso cYield.CTid.GetUpperBound(0) > -1 Then
                    tmpage = cYield.cSpecData(cYield.CTid(cYield.CTid.GetUpperBound(0))).Age + 10
                    If mhage < tmpage Then mhage = tmpage
                End If

                ' For first partial cuts PCcurage is the stand's age in the base year, so the
                ' result is never younger than the stand already is.
                If mhage < PCcurage Then mhage = PCcurage

            End If
        End With

        Return mhage
    End Function
    '-------------------------------------------------------------------------------------------------------------------
    Friend Sub calcConstraints(ByVal y As Integer, ByVal curYear As Integer)
        'Calculate the current area that is older or taller than the constraint value
        '-------------------------------------------------------------------------------------------------------------------
        For cID As Integer = 0 To cConstraints.GetUpperBound(0)
            ' Recomputes, for year slot y, the area each in-use age or height constraint counts as
            ' past its threshold. That is the net-down area already scheduled by
            ' calcConstraintArea, plus the unharvested area of every entry in the constraint's
            ' classifier item that passes the threshold at curYear. ChooseHarvest and
            ' CheckConstraints then test these values, and UpdateConstraints lowers them as cuts
            ' happen during the year.
            With cConstraints(cID)
                If .InUse Then
                    'Set the initial area to the same as the netdown value
                    .AreaC(y) = .AreaNetdownC(y)

                    If .eType = eConstraint.AgeGT Then
                        'add the area greater than this value for all polygons that are in the constraint area
                        For i As Integer = 0 To cHarvestOrder.GetUpperBound(0)
                            ' Spare slots past HarvCount are Nothing, so the first Nothing marks
                            ' the end of the queue. Entries with Established0 of 0 have no known
                            ' age and are never counted.
                            If cHarvestOrder(i) Is Nothing Then Exit For
                            If cHarvestOrder(i).Established0 = 0 Then Continue For

                            'check to see if the classifier is correct
                            If .ClassifierID = -1 OrElse cClassifiers(.ClassifierID).ResultantItem(cHarvestOrder(i).ResID) Is .Item Then
                                ' Stands above the threshold age add their current
                                ' unharvested area.
                                If curYear - cHarvestOrder(i).Established0 > .value Then
                                    .AreaC(y) += cHarvestOrder(i).UnHarvestedArea
                                End If
                            End If
                        Next i
                    ElseIf .eType = eConstraint.HeightGT Then
                        'add the area greater than this value for all polygons that are in the constraint area
                        For i As Integer = 0 To cHarvestOrder.GetUpperBound(0)
                            If cHarvestOrder(i) Is Nothing Then Exit For
                            If cHarvestOrder(i).Established0 = 0 Then Continue For

                            'check to see if the classifier is correct
                            If .ClassifierID = -1 OrElse cClassifiers(.ClassifierID).ResultantItem(cHarvestOrder(i).ResID) Is .Item Then
                                ' Height comes from the entry's own yield at its current age, so a
                                ' regrown rotation on a reforest yield is judged by that yield.
                                If cHarvestOrder(i).cYield.GetHeight(curYear - cHarvestOrder(i).Established0) > .value Then
                                    .AreaC(y) += cHarvestOrder(i).UnHarvestedArea
                                End If
                            End If
                        Next i
                    End If

                End If
            End With
        Next cID
    End Sub
    '-------------------------------------------------------------------------------------------------------------------
    Friend Sub PrepConstraints()
        'relink constraint item with classifier item
        '-------------------------------------------------------------------------------------------------------------------

        For cID As Integer = 0 To cConstraints.GetUpperBound(0)
            ' Re-points each constraint's Item to the item of the same name in its classifier. The
            ' constraint tests compare items by reference with Is, so an object from an older item
            ' list would never match. Constraints with ClassifierID -1 apply to every polygon and
            ' are left unchanged.
            With cConstraints(cID)
                If .ClassifierID > -1 Then .Item = cClassifiers(.ClassifierID).Find(.Item.Name)
            End With
        Next cID

    End Sub
    '-------------------------------------------------------------------------------------------------------------------
    Private Sub calcConstraintArea()
        'Calculate the values for all constraints
        '-------------------------------------------------------------------------------------------------------------------
        Dim GrowYear As Integer

        'Setup the arrays
        For cID As Integer = 0 To cConstraints.GetUpperBound(0)
            ' Fills AreaT and AreaNetdownC for each in-use age or height constraint. AreaT is the
            ' whole area (unharvested plus net-down) of the polygons in the constraint's item and
            ' is the divisor of every percentage test. AreaNetdownC(y) holds the net-down area
            ' that has passed the threshold by year slot y; net-down area is never cut, so it only
            ' grows with y.
            With cConstraints(cID)
                ' Both arrays get PlanningHorizon + 1 slots, one per year slot from 0 to the
                ' horizon, and this happens for every constraint, including Exclude and NetDown
                ' ones.
                ReDim .AreaNetdownC(cProject.PlanningHorizon)
                ReDim .AreaC(cProject.PlanningHorizon)
                If .eType = eConstraint.AgeGT _
                Or .eType = eConstraint.HeightGT Then
                    For i As Integer = 0 To cProject.PlanningHorizon
                        .AreaNetdownC(i) = 0
                        .AreaC(i) = 0
                    Next i
                End If
            End With
        Next cID

        GrowYear = Now.Year
        ' The base year is the project setting, or the current calendar year when the setting is
        ' -1. Year slots everywhere in this module are offsets from it.
        If cProject.ProjectBaseYear <> -1 Then GrowYear = cProject.ProjectBaseYear

        For cID As Integer = 0 To cConstraints.GetUpperBound(0)
            With cConstraints(cID)
                If .InUse Then
                    If .eType = eConstraint.AgeGT _
                    Or .eType = eConstraint.HeightGT Then
                        .AreaT = 0
                        For i As Integer = 0 To cHarvestOrder.GetUpperBound(0)
                            'evalute all of the polygons that are in the constraint
                            If cHarvestOrder(i) Is Nothing Then Exit For
                            If .ClassifierID = -1 OrElse cClassifiers(.ClassifierID).ResultantItem(cHarvestOrder(i).ResID) Is .Item Then
                                .AreaT += cHarvestOrder(i).UnHarvestedArea
                                .AreaT += cHarvestOrder(i).NetDownArea
                                'find the domain
                                Dim StartAge, EndAge As Integer

                                StartAge = 0
                                ' StartAge is the stand's age in the base year; an establishment
                                ' year of 0 means age 0.
                                If cResultant(cHarvestOrder(i).ResID).cStand.YearEstablished <> 0 Then StartAge = GrowYear - cResultant(cHarvestOrder(i).ResID).cStand.YearEstablished

                                If .eType = eConstraint.HeightGT Then
                                    'age constraint for the height
                                    EndAge = cHarvestOrder(i).cYield.GetAgeWhenHeight(CInt(.value * 100))
                                    ' A height the yield never reaches gives -1. That becomes 999,
                                    ' so the loop below starts past the horizon and adds nothing.
                                    If EndAge = -1 Then EndAge = 999
                                Else
                                    'minimum age (greater than this age)
                                    EndAge = Convert.ToInt32(.value)
                                End If

                                ' The net-down area joins from the first year slot in which the
                                ' stand passes the threshold. Example: StartAge 30 and an age
                                ' threshold of 80 fill slots 50 to the horizon; a stand already
                                ' past the threshold starts at slot 0.
                                For y As Integer = Math.Max(EndAge - StartAge, 0) To cProject.PlanningHorizon
                                    .AreaNetdownC(y) += cHarvestOrder(i).NetDownArea
                                Next y
                            End If

                        Next i
                    End If
                End If
            End With
        Next cID

    End Sub
    '-------------------------------------------------------------------------------------------------------------------
    Friend Function calcIncludeFactor(ByVal ResID As Integer) As Double
        'return the percent (decimal) of the polygon that is should be included in the harvest scheme
        '-------------------------------------------------------------------------------------------------------------------
        Dim percent As Double = 1

        'if the FMLB is false for this polygon then return 0
        If grpFMLB.ResultantItemID(ResID) <> 0 Then Return 0

        'assume the whole polygon can be harvested unless changed by a constraint
        For cID As Integer = 0 To cConstraints.GetUpperBound(0)
            ' Returns the harvestable share of a polygon. Polygons whose FMLB item is not 0 get 0.
            ' Otherwise the share is 1 minus the percent of every in-use Exclude constraint whose
            ' item matches, floored at 0. Example: matching exclusions of 30% and 20% give 0.5,
            ' while 60% and 50% give 0.
            With cConstraints(cID)
                If .InUse AndAlso .eType = eConstraint.Exclude Then
                    'check to see if the classifier is correct
                    If .ClassifierID = -1 OrElse cClassifiers(.ClassifierID).ResultantItem(ResID) Is .Item Then
                        percent -= Convert.ToDouble(.percent / 100)
                    End If
                End If
            End With
        Next cID

        If percent < 0 Then percent = 0
        Return percent
    End Function
    '-------------------------------------------------------------------------------------------------------------------
    Friend Function calcNetdownFactor(ByVal ResID As Integer) As Double
        'return the percent (decimal) of the polygon that is should be netdown from the Area
        '-------------------------------------------------------------------------------------------------------------------
        Dim percent As Double = 0

        'assume the whole polygon can be harvested unless changed by a constraint
        For cID As Integer = 0 To cConstraints.GetUpperBound(0)
            ' Returns the share of a polygon's included area set aside by in-use NetDown
            ' constraints whose item matches. Their percents are added and the total is capped at
            ' 1; example: 15% and 10% give 0.25. SetupHarvest and CreateAreaVolumeSummary apply it
            ' after the include factor.
            With cConstraints(cID)
                If .InUse AndAlso .eType = eConstraint.NetDown Then
                    'check to see if the classifier is correct
                    If .ClassifierID = -1 OrElse cClassifiers(.ClassifierID).ResultantItem(ResID) Is .Item Then
                        percent += Convert.ToDouble(.percent / 100)
                    End If
                End If
            End With
        Next cID

        If percent > 1 Then percent = 1
        Return percent
    End Function

    '-------------------------------------------------------------------------------------------------------------------
    Friend Sub SetupHarvest()
        'Create a list of polygons and areas to be harvested (cHarvestOrder)
        '-------------------------------------------------------------------------------------------------------------------
        Dim IncludeFactor As Double, NetdownFactor As Double, ResID As Integer

        ' The queue starts with 1001 empty slots. Both growth points add 500 more when HarvCount
        ' passes the end, so the array can be longer than the count.
        ReDim cHarvestOrder(1000)
        HarvCount = -1

        ' Must run before the include and net-down factors are worked out, because they compare
        ' constraint items by reference.
        PrepConstraints()

        'Setup the Constraint Area for each polygon (evaluate filters for each polygon in WoodlotList - ResID)
        Dim GrowYear As Integer = Now.Year
        If cProject.ProjectBaseYear <> -1 Then GrowYear = cProject.ProjectBaseYear

        ' Each qualifying polygon gets one entry. Its cuttable area is the included area times the
        ' include factor, less the net-down share. Example: included area 50000, include factor
        ' 0.8 and net-down 0.25 give 40000, then NetDownArea 10000 and UnHarvestedArea 30000.
        For ResID = 0 To cResultant.GetUpperBound(0)
            With cResultant(ResID)
                'include only the polygons that meet the criteria eg: blank rows, no stand object linked, no existing yield defined, and not FMLB
                If .Deleted = False AndAlso grpFMLB.ResultantItemID(ResID) = 0 AndAlso .cStand.cExForest IsNot Nothing AndAlso .cStand.cExYield IsNot Nothing AndAlso .cStand.cReForest(0) IsNot Nothing Then

                    ' Only polygons that are not deleted, lie inside the FMLB, have an existing
                    ' forest and yield, and have a first regen entry get here. IncludeFactor is the include
                    ' fraction.
                    IncludeFactor = calcIncludeFactor(ResID)
                    ' A polygon excluded entirely gets no entry at all.
                    If IncludeFactor > 0 Then
                        HarvCount += 1
                        If HarvCount > cHarvestOrder.GetUpperBound(0) Then ReDim Preserve cHarvestOrder(cHarvestOrder.GetUpperBound(0) + 500)

                        cHarvestOrder(HarvCount) = New clsHarvest

                        With cHarvestOrder(HarvCount)
                            .ResID = ResID

                            .Established0 = cResultant(ResID).cStand.YearEstablished

                            'calculate the area to harvest
                            .UnHarvestedArea = Convert.ToInt32(cResultant(ResID).calcArea(eArea.Inc) * IncludeFactor)

                            'calc the area netdown due to constraint
                            NetdownFactor = calcNetdownFactor(ResID)
                            ' Net-down area stays on the entry so UpdateTotals can count its
                            ' standing volume, but only UnHarvestedArea is ever cut.
                            .NetDownArea = Convert.ToInt32(.UnHarvestedArea * NetdownFactor)
                            .UnHarvestedArea = .UnHarvestedArea - .NetDownArea

                            ' Road area is cut separately, before the stand itself, the first time
                            ' TestAAC works on this entry.
                            .RoadArea = cResultant(ResID).calcArea(eArea.Road)
                            .HarvestedArea = 0

                            .cYield = cResultant(ResID).cStand.cExYield

                            .Rotation = 1
                            ' The first reforest entry's system decides the method. When the
                            ' project disables partial cutting, a partial cut becomes a same-yield
                            ' clearcut.
                            Dim Method As eSilv = cResultant(ResID).cStand.cReForest(0).Silvi
                            If cProject.DisablePC = True And Method = eSilv.PartialCut Then Method = eSilv.ClearcutSame
                            Dim PartialAge As Integer = 0
                            ' Partial cut is kept only for the one existing yield type tested
                            ' below, split into multi-age or first partial cut; any other yield
                            ' type, and any system not listed, becomes DoNotHarvest.
                            Select Case Method
                                Case eSilv.PartialCut
                                    If cResultant(ResID).cStand.cExForest.YieldType = eYieldType.VDYP Then
                                        If cResultant(ResID).cStand.cReForest(0).PCMeth = ePCmeth.MultiAge Then
                                            .Method = eMethod.ParitalCutMultiAge
                                        Else
                                            .Method = eMethod.ParitalCutFirst
                                        End If
                                        ' PartialAge is the stand's age in the base year.
                                        ' CalcMinHarvestAge uses it as a floor, so a first partial
                                        ' cut is never scheduled before the base year.
                                        If cResultant(ResID).cStand.YearEstablished = 0 Then
                                            PartialAge = 0
                                        Else
                                            PartialAge = GrowYear - cResultant(ResID).cStand.YearEstablished
                                        End If
                                    Else
                                        .Method = eMethod.DoNotHarvest
                                    End If
                                Case eSilv.ClearcutSame, eSilv.ClearcutNew
                                    .Method = eMethod.Clearcut
                                Case Else
                                    .Method = eMethod.DoNotHarvest

                            End Select

                            'lookup the earliest year that the polygon can be harvested
                            If cResultant(ResID).cStand.cReForest(0).Silvi = eSilv.ClearcutNew And cResultant(ResID).cStand.cReForest(0).cForest Is Nothing Then
                                .Method = eMethod.DoNotHarvest
                            ElseIf cResultant(ResID).cStand.cExForest.YieldType = eYieldType.NSR Then
                                If cResultant(ResID).cStand.cReForest(0).Silvi = eSilv.ClearcutNew Then
                                    .Method = eMethod.Plant
                                    .MinHarvestYear = GrowYear + cResultant(ResID).cStand.cExForest.NSRRestockin
                                Else
                                    .Method = eMethod.DoNotHarvest
                                End If

                            ElseIf cResultant(ResID).cStand.cExForest.YieldType = eYieldType.NC Then
                                If cResultant(ResID).cStand.cReForest(0).Silvi = eSilv.ClearcutNew Then
                                    .Method = eMethod.StandConversion
                                    .MinHarvestYear = GrowYear + cResultant(ResID).cStand.cExForest.NCHarvIn
                                Else
                                    .Method = eMethod.DoNotHarvest
                                End If

                            Else
                                'do not override the first entry with the stand harvest age
                                If cResultant(ResID).cStand.HarvestAge = -1 Then
                                    ' The stand's own HarvestAge, when it is not -1, replaces the
                                    ' computed minimum age.
                                    .MinHarvestYear = CalcMinHarvestAge(cResultant(ResID).cStand.cExForest, cResultant(ResID).cStand.cExYield, PartialAge)
                                Else
                                    .MinHarvestYear = cResultant(ResID).cStand.HarvestAge
                                End If

                                ' Codes of 999 or more from CalcMinHarvestAge mean there is no
                                ' valid harvest age, and a dated stand becomes DoNotHarvest.
                                ' Otherwise the age becomes a calendar year by adding the
                                ' establishment year; example: minimum age 75 and Established0
                                ' 1960 give 2035. An undated stand keeps the plain age.
                                If .MinHarvestYear >= 999 And .Established0 > 0 Then
                                    'if the polygon is current invalid the set to do not harvest
                                    .Method = eMethod.DoNotHarvest
                                Else
                                    .MinHarvestYear += .Established0
                                End If

                            End If
                        End With
                    End If
                End If
            End With
        Next ResID

        'Setup the constaint array
        calcConstraintArea()

    End Sub
    '-------------------------------------------------------------------------------------------------------------------
    Private Sub UpdateTotals(ByVal curYear As Integer, ByVal y_plus_1 As Integer)
        ' Updates the dStandVolume array, which is used in calculating priorities.
        ' Also update the AgeDist table.
        '-------------------------------------------------------------------------------------------------------------------
        Dim age As Integer, volHa As Double, volTot As Double, volCon As Double, volDecHa As Double, volConHa As Double
        ' Writes column y_plus_1 of dStandVolume and AgeDist from the state of cHarvestOrder at
        ' curYear. For each entry with a yield, the per-unit volume is the yield's volume ×10
        ' divided by 100000; example: 2500 (250 m³/ha) gives 0.025, and 40000 units hold 1000.
        ' Unharvested volume is split into conifer and deciduous, binned by age, and filed as
        ' immature, mature or net-down. TestAAC calls this for column 0 before cutting and after
        ' each year for the next column.
        Dim age_minus_1 As Integer, volHa_minus_1 As Double, volHa_diff As Double
        Dim i As Integer
        Dim volDec As Double

        ' Zero some variables.
        For i = 0 To eVolStand.max
            ' The column is zeroed first because every row below only adds to it.
            dStandVolume(i, y_plus_1) = 0
        Next i
        For i = 0 To AgeDistAgeMin.GetUpperBound(0)
            AgeDist(i, y_plus_1) = 0
        Next i
        For HarvID As Integer = 0 To HarvCount
            With cHarvestOrder(HarvID)
                If Not .cYield Is Nothing Then
                    age = 0
                    ' Undated entries count as age 0.
                    If .Established0 <> 0 Then age = curYear - .Established0
                    volHa = System.Math.Round(.cYield.GetVolHaX10(age) / 100000, 5)

                    If Not .UnHarvestedArea <= 0 Then
                        ' The deciduous share is rounded to two decimals before use, as in
                        ' Harvest, so the standing and harvested splits agree.
                        volDecHa = System.Math.Round(volHa * System.Math.Round(.cYield.GetDecidPortion(age), 2), 5)
                        volConHa = volHa - volDecHa
                        ' volTot is the total volume of the uncut area.
                        ' volCon is the conifer volume of the uncut area.
                        volTot = System.Math.Round(volHa * .UnHarvestedArea, 1)
                        volDec = System.Math.Round(volDecHa * .UnHarvestedArea, 1) 'volDecArea
                        volCon = System.Math.Round(volConHa * .UnHarvestedArea, 1)

                        For j As Integer = 0 To AgeDistAgeMin.GetUpperBound(0)
                            ' The first class whose limit is at or above the age takes the area.
                            ' Ages above the last limit fall into no class.
                            If age <= AgeDistAgeMin(j) Then
                                AgeDist(j, y_plus_1) += .UnHarvestedArea
                                Exit For
                            End If
                        Next j

                        ' DoNotHarvest entries count as net-down volume. Other entries are
                        ' immature until their MinHarvestYear and mature from that year on.
                        Select Case .Method
                            Case eMethod.DoNotHarvest
                                dStandVolume(eVolStand.StandNetDownVol, y_plus_1) += volTot
                            Case Else
                                If .MinHarvestYear > curYear Then
                                    dStandVolume(eVolStand.StandImmConVol, y_plus_1) += volCon
                                    dStandVolume(eVolStand.StandImmDecVol, y_plus_1) += volDec
                                Else
                                    dStandVolume(eVolStand.StandMatConVol, y_plus_1) += volCon
                                    dStandVolume(eVolStand.StandMatDecVol, y_plus_1) += volDec
                                End If

                        End Select

                        dStandVolume(eVolStand.StandTotal, y_plus_1) += volTot

                        ' Ingrowth is this year's volume less the volume the same area held one
                        ' year younger; example: 1000 now and 980 at age minus one add 20.
                        ' UnharvestArea collects the same area in hectares, so the annual report
                        ' can divide the two.
                        If age > 0 Then
                            age_minus_1 = age - 1
                            volHa_minus_1 = System.Math.Round(.cYield.GetVolHaX10(age_minus_1) / 100000, 5)
                            volHa_diff = volTot - System.Math.Round(volHa_minus_1 * .UnHarvestedArea, 1)
                            dStandVolume(eVolStand.Ingrowth, y_plus_1) += volHa_diff
                            dStandVolume(eVolStand.UnharvestArea, y_plus_1) += .UnHarvestedArea / 10000
                        End If

                        ' With no managed-from year set, the yield group's type decides natural or
                        ' managed. Otherwise stands established before YearManaged count as
                        ' natural.
                        If cProject.YearManaged = 0 Then
                            Select Case cHarvestOrder(HarvID).cYield.cYldGrp.YieldType
                                Case eYieldType.VDYP, eYieldType.NC, eYieldType.NSR
                                    dStandVolume(eVolStand.StandNatural, y_plus_1) += volTot
                                Case eYieldType.TIPSY, eYieldType.Custom, eYieldType.TASS
                                    dStandVolume(eVolStand.StandManaged, y_plus_1) += volTot
                            End Select
                        Else
                            If .Established0 < cProject.YearManaged Then
                                dStandVolume(eVolStand.StandNatural, y_plus_1) += volTot
                            Else
                                dStandVolume(eVolStand.StandManaged, y_plus_1) += volTot
                            End If
                        End If
                    End If

                    ' This sits outside the uncut-area test, so an entry whose uncut area is gone
                    ' still reports the volume on its reserved net-down area.
                    If .NetDownArea > 0 Then
                        'calculate the volume that is allocated to the constraint
                        volDec = System.Math.Round(volHa * (.NetDownArea + .UnHarvestedArea), 1) - System.Math.Round(volHa * .UnHarvestedArea, 1)
                        ' This is the volume on the net down area, taken as a difference of
                        ' rounded products so it matches the rounding of volTot.
                        dStandVolume(eVolStand.StandNetDownVol, y_plus_1) += volDec
                        dStandVolume(eVolStand.StandTotal, y_plus_1) += volDec
                    End If
                End If
            End With
        Next HarvID

    End Sub
    '-------------------------------------------------------------------------------------------------------------------
    Friend Function CalcPriority(ByVal charv As clsHarvest, ByVal y As Integer, ByVal curYear As Integer) As Double
        'Determine the priority order for harvesting based on volume, species etc
        '-------------------------------------------------------------------------------------------------------------------
        Dim bPriority As Double = -1
        ' Scores one harvest entry, and ChooseHarvest takes the highest score above -1. Planting
        ' and conversion entries get 100000; undated and DoNotHarvest entries get -100000, so they
        ' are never chosen. A first rotation with a positive tmpOrder scores 100000 minus that
        ' order, so order 1 scores 99999 and outranks order 2. Otherwise the score sums, over
        ' in-use priorities, a base value plus a measured quantity times a factor. Example: an Age
        ' priority with base 10 and factor 2 on an 80-year stand adds 170.
        Dim siteIndex As String

        With charv

            'specify specific priorities
            If charv.Method = eMethod.StandConversion Or charv.Method = eMethod.Plant Then
                bPriority = 100000
            ElseIf .Established0 = 0 Then
                'Setup the road
                bPriority = -100000
            ElseIf .Method = eMethod.DoNotHarvest Then
                bPriority = -100000
            Else
                If charv.Rotation = 1 AndAlso cResultant(.ResID).tmpOrder > 0 Then
                    bPriority = 100000 - cResultant(.ResID).tmpOrder

                Else
                    bPriority = 0

                    'add the priority for all of the items within the user defined area
                    For pID As Integer = 0 To cPriority.GetUpperBound(0)
                        With cPriority(pID)
                            If .InUse Then
                                ' {"Volume", "Species", "Group", "Sort Index", "P.C.", "Harv Year", "Age", "MAI", "Site Index"}
                                Select Case .eType
                                    Case ePriority.Volume 'volume is better handled at the harvest stage
                                    Case ePriority.Species 'only valid for VDYP - does not make sense as TASS and TIPSY select only one species
                                    Case ePriority.Group 'general form of species which may not be available in all circumstances
                                    Case ePriority.SortIndex
                                        'all of the polygons, represent a user defined selection, that have the highest sort index for harvesting
                                        bPriority += .dBaseValue + cResultant(charv.ResID).SortID * .dFactor
                                    Case ePriority.PartialCut
                                        If cProject.DisablePC = False AndAlso (charv.Method = eMethod.ParitalCutSubsequent Or charv.Method = eMethod.ParitalCutFirst) Then
                                            ' Scores partial-cut entries by the years since their
                                            ' MinHarvestYear, so overdue partial cuts rise;
                                            ' nothing is added when the project disables partial
                                            ' cutting.
                                            bPriority += .dBaseValue + (curYear - charv.MinHarvestYear) * .dFactor
                                        End If
                                    Case ePriority.ClosestToHarvest 'regardless of section type
                                        ' Years since the entry became eligible, so the longer it
                                        ' has waited, the higher it scores.
                                        bPriority += .dBaseValue + (curYear - charv.MinHarvestYear) * .dFactor
                                    Case ePriority.Age 'favors older stands and constraints (ie: higher density and broader)
                                        bPriority += .dBaseValue + (curYear - charv.Established0) * .dFactor
                                    Case ePriority.MAI 'compromise between volume and age
                                        Dim mai As Double = charv.cYield.GetMaxMAI
                                        bPriority += .dBaseValue + mai * .dFactor
                                    Case ePriority.SiteIndex
                                        ' Site index is read from the five characters starting at
                                        ' position 5 of BECSIAGE, trimmed and converted to a
                                        ' number.
                                        siteIndex = charv.cYield.BECSIAGE.Substring(4, 5).Trim
                                        Dim dsiteIndex As Double = Convert.ToDouble(siteIndex)
                                        bPriority += .dBaseValue + dsiteIndex * .dFactor

                                End Select
                            End If
                        End With
                    Next pID

                End If
            End If
        End With

        Return bPriority

    End Function
    '-------------------------------------------------------------------------------------------------------------------
    Private Function ChooseHarvest(ByVal y As Integer, ByVal curYear As Integer, ByVal VolToCut As Double) As Integer
        'Chooses the Next Polygon to be cleared-cut or Partially Cut
        '-------------------------------------------------------------------------------------------------------------------
        Dim BestPriority, CurPriority As Double
        ' Returns the cHarvestOrder index of the entry to cut next, or a negative code. An entry
        ' needs a yield, uncut area, and a MinHarvestYear no later than curYear; partial-cut
        ' entries must also pass CheckMinVolHa. The highest CalcPriority wins, but only if
        ' CheckConstraints(h, ...) returns -1 for it; ties keep the earlier index. Returns -1 when
        ' no entry beat the running best, and -2 when at least one did but each such entry broke a
        ' constraint.
        Dim BestHarvID As Integer
        Dim IssueMet As Boolean, CMetAge As Boolean
        'Priority is based on site index, Max MAI, Commercial thin, or partial cut
        '   or in the case of no criteria, just by increasing age
        'However, constraints could bump a stand to one with a lower priority.

        BestPriority = -1
        BestHarvID = -1
        IssueMet = False
        CMetAge = True

        For HarvID As Integer = 0 To HarvCount

            'okay to allow roads just in case the max min area etc is exceeded
            If cHarvestOrder(HarvID).cYield Is Nothing Then Continue For
            If cHarvestOrder(HarvID).UnHarvestedArea <= 0 Then Continue For
            If cHarvestOrder(HarvID).MinHarvestYear > curYear Then Continue For

            ' consider the polygon if it meets the minimum requirements
            CMetAge = True
            With cHarvestOrder(HarvID)
                If .Method = eMethod.ParitalCutFirst _
                Or .Method = eMethod.ParitalCutMultiAge _
                Or .Method = eMethod.ParitalCutSubsequent Then
                    CMetAge = CheckMinVolHa(HarvID, curYear)
                End If
            End With

            ' Calculate the priority.
            If CMetAge Then
                CurPriority = CalcPriority(cHarvestOrder(HarvID), y, curYear)

                'see if the priority is greater than previous entries
                If BestPriority < CurPriority Then
                    ' IssueMet records that a candidate existed, so a failure is reported as a
                    ' constraint problem rather than an empty queue.
                    IssueMet = True
                    'check to see if this stand can be harvested based on constraints
                    If CheckConstraints(HarvID, y, curYear, VolToCut) = -1 Then
                        'choose this polygon
                        BestHarvID = HarvID
                        BestPriority = CurPriority
                    End If
                End If

            End If
        Next HarvID

        ' The winning score is stored on the chosen entry, for AddReportPoly to show.
        If BestHarvID = -1 Then
            If IssueMet Then
                Return -2
            End If
        Else
            'priority 
            cHarvestOrder(BestHarvID).CalcPriority = BestPriority
        End If


        Return BestHarvID

    End Function
    '-------------------------------------------------------------------------------------------------------------------
    Private Function CheckConstraints(ByVal y As Integer, ByVal curYear As Integer) As Boolean
        'function to calculate if a constraint is met - used to check HarvestAge is not to small
        '-------------------------------------------------------------------------------------------------------------------

        For cID As Integer = 0 To cConstraints.GetUpperBound(0)
            'check any of the constraints meet the requirements of the Age/Height - if criteria is not met then return false
            If cConstraints(cID).InUse Then
                If cConstraints(cID).eType = eConstraint.AgeGT Then
                    'check to see if the current area is less than the minimum required
                    If cConstraints(cID).AreaC(y) * 100 / cConstraints(cID).AreaT < cConstraints(cID).percent Then
                        Return False
                    End If
                ElseIf cConstraints(cID).eType = eConstraint.HeightGT Then
                    'check to see if the current area is less than the minimum required
                    If cConstraints(cID).AreaC(y) * 100 / cConstraints(cID).AreaT < cConstraints(cID).percent Then
                        Return False
                    End If
                End If
            End If
        Next cID

        Return True

    End Function
    '-------------------------------------------------------------------------------------------------------------------
    Private Function CheckMinVolHa(ByVal h As Integer, ByVal curYear As Integer) As Boolean
        'check to see if the minimum volume for partial cutting is okay
        '-------------------------------------------------------------------------------------------------------------------

        With cHarvestOrder(h)
            ' A partial cut is allowed only while the stand's volume at its current age is
            ' strictly above the project's PCMinVolHa. Only the conifer part counts when the
            ' project is conifer-only, and entries without a yield fail. Example: 200 with 25%
            ' deciduous under conifer-only gives 150, which fails a minimum of 150.
            If .cYield IsNot Nothing Then
                Dim age As Integer = 0
                If .Established0 <> 0 Then age = curYear - .Established0
                Dim volume As Double = .cYield.GetVolume(age)

                'determine if the volume is for coniferous only
                If cProject.ConiferOnly = True Then
                    volume = volume * (1 - .cYield.GetDecidPortion(age))
                End If

                ' make sure that volume per ha is greater than the minimum 
                Return volume > cProject.PCMinVolHa

            Else
                Return False
            End If
        End With

    End Function
    '-------------------------------------------------------------------------------------------------------------------
    Private Function CheckConstraints(ByVal h As Integer, ByVal y As Integer, ByVal curYear As Integer, ByVal VolToCut As Double) As Integer
        'check to see if harvesting the polygon would break a constraint - returns the constraint id or -1
        '-------------------------------------------------------------------------------------------------------------------
        Dim Age As Integer, SPA As Double, volume As Double
        ' Returns the index of the first in-use constraint, matching this entry's item, that
        ' cutting the entry would break, or -1 if none; entries without a yield always pass. SPA
        ' is the area that would be cut. A constraint fails if its share AreaC/AreaT is already
        ' below its percent, or if the stand is past its age or height threshold and removing SPA
        ' drops the share below. Example: AreaT 100000, AreaC 40000 and SPA 24000 leave 16%,
        ' failing a 30% limit.
        Dim Height As Double
        With cHarvestOrder(h)

            If .cYield IsNot Nothing Then
                Age = 0
                If .Established0 <> 0 Then Age = curYear - .Established0

                'initially all the area could be cut
                SPA = .UnHarvestedArea

                'calculate the volume /10 000
                volume = .cYield.GetVolume(Age) / 10000

                'if there is only one polygon there should be no constraint issue ??? maybe if the polygon is larger than the volume needed.

                'determine if the volume is for coniferous only
                If cProject.ConiferOnly = True Then
                    volume = volume * (1 - .cYield.GetDecidPortion(Age))
                End If

                ' Caps SPA at the area the remaining volume would take. Example: a volume of 250
                ' per hectare is 0.025 per unit, so 40000 units hold 1000 and VolToCut 600 limits
                ' SPA to 24000.
                If volume * SPA > VolToCut Then SPA = VolToCut / volume

                Height = .cYield.GetHeight(Age)

                'cycle through the Constraints to see if there is a NOT MET
                For cID As Integer = 0 To cConstraints.GetUpperBound(0)
                    If cConstraints(cID).InUse Then
                        'make sure the classifier matches
                        If cConstraints(cID).ClassifierID = -1 OrElse cClassifiers(cConstraints(cID).ClassifierID).ResultantItem(.ResID) Is cConstraints(cID).Item Then
                            'check to see if the current area is less than the minimum required
                            If cConstraints(cID).AreaC(y) * 100 / cConstraints(cID).AreaT < cConstraints(cID).percent Then
                                Return cID
                            End If

                            If cConstraints(cID).eType = eConstraint.AgeGT Then
                                If Age > cConstraints(cID).value Then
                                    'fail if this polygon will breach the constraint
                                    If (cConstraints(cID).AreaC(y) - SPA) * 100 / cConstraints(cID).AreaT < cConstraints(cID).percent Then Return cID
                                End If

                            ElseIf cConstraints(cID).eType = eConstraint.HeightGT Then
                                'fail if this polygon will breach the constraint
                                If Height > cConstraints(cID).value _
                                AndAlso (cConstraints(cID).AreaC(y) - SPA) * 100 / cConstraints(cID).AreaT < cConstraints(cID).percent Then
                                    Return cID
                                End If
                            End If
                        End If
                    End If
                Next cID

            End If

        End With

        Return -1
    End Function
    '-------------------------------------------------------------------------------------------------------------------
    Private Function UpdateConstraints(ByVal h As Integer, ByVal y As Integer, ByVal curYear As Integer, ByVal curArea As Double) As Integer
        'update the constraints to reflect that the area have been harvest this year
        '-------------------------------------------------------------------------------------------------------------------

        'determine if the polygon brings them under the value

        With cHarvestOrder(h)
            ' Lowers AreaC(y) of each matching age or height constraint by the area just cut when
            ' the stand is past the threshold at curYear, so later checks in the same year see the
            ' reduced share. Next year calcConstraints rebuilds the values from scratch. Height is
            ' looked up once, and only if a height constraint needs it.
            If .cYield IsNot Nothing Then
                Dim Age As Integer = 0
                If .Established0 <> 0 Then Age = curYear - .Established0

                Dim Height As Double = -1

                'cycle through the Constraints
                For cID As Integer = 0 To cConstraints.GetUpperBound(0)
                    If cConstraints(cID).InUse Then
                        'make sure the classifier matches
                        If cConstraints(cID).ClassifierID = -1 OrElse cClassifiers(cConstraints(cID).ClassifierID).ResultantItem(.ResID) Is cConstraints(cID).Item Then
                            If cConstraints(cID).eType = eConstraint.AgeGT Then
                                If Age > cConstraints(cID).value Then cConstraints(cID).AreaC(y) -= curArea

                            ElseIf cConstraints(cID).eType = eConstraint.HeightGT Then
                                If Height = -1 Then Height = .cYield.GetHeight(Age)
                                If Height > cConstraints(cID).value Then cConstraints(cID).AreaC(y) -= curArea
                            End If
                        End If
                    End If
                Next cID

            End If

        End With

        Return -1
    End Function
    '-------------------------------------------------------------------------------------------------------------------
    Private Sub AddHarvest(ByVal HarvID As Integer, ByVal HarvestedArea As Integer, ByVal EstablishedYear As Integer, ByVal BaseYear As Integer)
        'add a new harvest to the que, with the rotation advanced by 1 - updates the cHarverstOrder array
        '-------------------------------------------------------------------------------------------------------------------

        HarvCount = HarvCount + 1
        ' Appends a cHarvestOrder entry for the area just cut, one rotation higher, dated
        ' EstablishedYear (the regrowth year from TestAAC). The first reforest entry's system
        ' picks the yield: the reforest yield for a new-yield clearcut, and the existing yield for
        ' a same-yield clearcut or partial cut. MinHarvestYear is worked out as an age, then the
        ' establishment year is added; example: regrowth in 2030 with a minimum age of 60 gives
        ' 2090.
        If HarvCount > cHarvestOrder.GetUpperBound(0) Then ReDim Preserve cHarvestOrder(cHarvestOrder.GetUpperBound(0) + 500)

        cHarvestOrder(HarvCount) = New clsHarvest
        With cHarvestOrder(HarvCount)
            .ResID = cHarvestOrder(HarvID).ResID
            .Rotation = cHarvestOrder(HarvID).Rotation + 1
            .Established0 = EstablishedYear
            .UnHarvestedArea = HarvestedArea
            .HarvestedArea = 0
            .Method = eMethod.Clearcut
            Dim silv As eSilv = cResultant(.ResID).cStand.cReForest(0).Silvi
            ' Same substitution as in SetupHarvest when the project disables partial cutting.
            If cProject.DisablePC = True And silv = eSilv.PartialCut Then silv = eSilv.ClearcutSame
            ' Any other system leaves cYield Nothing; ChooseHarvest, UpdateTotals and the thinning
            ' loop all skip entries without a yield.
            Select Case silv
                Case eSilv.ClearcutNew
                    .cYield = cResultant(.ResID).cStand.cReForest(0).cYield
                    .MinHarvestYear = calcNextHarvYear(cResultant(.ResID).cStand.cReForest(0).cForest, cResultant(.ResID).cStand.cReForest(0).cYield, cResultant(.ResID).cStand.HarvestAge, 0)

                    ' The reforest entry's own HarvestAge, or, when that is -1, the minimum age
                    ' from the reforest forest and yield, sets MinHarvestYear for this case.
                    If cResultant(.ResID).cStand.cReForest(0).HarvestAge = -1 Then
                        .MinHarvestYear = CalcMinHarvestAge(cResultant(.ResID).cStand.cReForest(0).cForest, cResultant(.ResID).cStand.cReForest(0).cYield, 0)
                    Else
                        .MinHarvestYear = cResultant(.ResID).cStand.cReForest(0).HarvestAge
                    End If

                Case eSilv.ClearcutSame 'Clearcut (and leave "same" as before)
                    .cYield = cResultant(.ResID).cStand.cExYield
                    .MinHarvestYear = calcNextHarvYear(cResultant(.ResID).cStand.cExForest, cResultant(.ResID).cStand.cExYield, cResultant(.ResID).cStand.HarvestAge, 0)

                Case eSilv.PartialCut
                    .Method = eMethod.ParitalCutSubsequent
                    .cYield = cResultant(.ResID).cStand.cExYield

                    Dim FirstHarvestAge As Integer = 0
                    ' The stand's age in the base year is passed as the floor age, so a later
                    ' partial cut is never due at a younger age than the stand had at the start.
                    If cResultant(.ResID).cStand.YearEstablished <> 0 Then FirstHarvestAge = BaseYear - cResultant(.ResID).cStand.YearEstablished
                    .MinHarvestYear = calcNextHarvYear(cResultant(.ResID).cStand.cExForest, cResultant(.ResID).cStand.cExYield, cResultant(.ResID).cStand.HarvestAge, FirstHarvestAge)

            End Select

            .MinHarvestYear += .Established0
        End With

    End Sub
    '----------------------------------------------------------------------------------------------------------------------
    Private Function calcNextHarvYear(ByVal cForest As clsForest, ByVal cYield As clsYield, ByVal HarvAge As Integer, ByVal PCcurage As Integer) As Integer
        'calculate the next harvest year
        '----------------------------------------------------------------------------------------------------------------------
        Dim NextAge As Integer

        ' Returns an age, not a year: the stand's HarvAge when it is set, otherwise
        ' CalcMinHarvestAge. AddHarvest adds the establishment year afterwards.
        If HarvAge = -1 Then
            NextAge = CalcMinHarvestAge(cForest, cYield, PCcurage)
        Else
            NextAge = HarvAge
        End If

        Return NextAge
    End Function

    '----------------------------------------------------------------------------------------------------------------------
    Private Sub UpdateReport(ByVal y As Integer, ByVal curYear As Integer, ByVal area As Integer, ByVal HarvVol As Double, ByVal HarvDecid As Double, ByVal Method As eMethod)
        'update the report data for area and volume
        '----------------------------------------------------------------------------------------------------------------------
        With cReportPoly(cReportPoly.GetUpperBound(0))
            ' Adds one cut to the newest cReportPoly row and to year y's row. It writes into
            ' whatever polygon row was added last, so TestAAC must call AddReportPoly first for a
            ' new polygon or run. YearTo moves forward, so a row continued across years spans
            ' YearFrom to YearTo.
            .HarvTotVol += HarvVol
            .HarvDecVol += HarvDecid
            .HarvArea += area
            .YearTo = curYear

            ' VolMethod has nine slots, one per eMethod value.
            .VolMethod(Method) += HarvVol
        End With
        With cReportYear(y)
            .HarvArea += area
            .HarvTotVol += HarvVol
            .HarvDecVol += HarvDecid
            .VolMethod(Method) += HarvVol
        End With
    End Sub
    '----------------------------------------------------------------------------------------------------------------------
    Private Sub AddReportPoly(ByVal y As Integer, ByVal curYear As Integer, ByVal HarvID As Integer, ByVal Method As eMethod)
        'add a harvest subcomponent to the report
        '----------------------------------------------------------------------------------------------------------------------

        ReDim Preserve cReportPoly(cReportPoly.GetUpperBound(0) + 1)
        ' Grows cReportPoly by one row per call. It copies the entry's polygon, rotation and
        ' stored priority, plus its age, DBH ×10 and volume ×100 at curYear rounded to integers;
        ' example: a DBH of 27.34 is stored as 273. Harvest totals start at zero and are filled by
        ' UpdateReport.
        cReportPoly(cReportPoly.GetUpperBound(0)) = New clsReportPoly
        With cReportPoly(cReportPoly.GetUpperBound(0))
            .YearFrom = curYear
            .ResID = cHarvestOrder(HarvID).ResID
            .Rotation = cHarvestOrder(HarvID).Rotation
            .Priority = cHarvestOrder(HarvID).CalcPriority
            .Age = 0
            If cHarvestOrder(HarvID).Established0 <> 0 Then .Age = curYear - cHarvestOrder(HarvID).Established0
            .DBH10 = Convert.ToInt32(cHarvestOrder(HarvID).cYield.GetDBH(.Age) * 10)
            .Vol100 = Convert.ToInt32(cHarvestOrder(HarvID).cYield.GetVolume(.Age) * 100)
            .Method = Method
        End With

    End Sub
    '----------------------------------------------------------------------------------------------------------------------
    Private Sub AddReportYear(ByVal y As Integer, ByVal HarvID As Integer)
        'add entries to the year report
        '----------------------------------------------------------------------------------------------------------------------
        With cReportYear(y)
            ' Adds the polygon to year y's block list unless it is already the last one listed, so
            ' repeated cuts in a row appear once while non-adjacent repeats are listed again.
            ' Example: cuts on 5, 5, 7, 5 give 5, 7, 5.
            If .ResID.GetUpperBound(0) = -1 OrElse .ResID(.ResID.GetUpperBound(0)) <> cHarvestOrder(HarvID).ResID Then
                ReDim Preserve .ResID(.ResID.GetUpperBound(0) + 1)
                .ResID(.ResID.GetUpperBound(0)) = cHarvestOrder(HarvID).ResID
            End If
        End With

    End Sub
    '-------------------------------------------------------------------------------------------------------------------
    Friend Sub Harvest(ByVal AreaM As Integer, ByVal VolHaX10 As Integer, ByVal DecidFact As Double, ByRef VolumeToHarvest As Double, ByRef HarvVol As Double, ByRef HarvDecid As Double, ByRef HarvArea As Integer)
        'Harvest: Harvests a polygon (ResultantID) in a given year (curYear) until an allowable cut volume has been reached.
        'Accumulates cut volume in the global variables VolHa and VolArea
        '-------------------------------------------------------------------------------------------------------------------
        Dim HarvVolHa As Double
        ' Cuts from one area until either the area or VolumeToHarvest runs out; HarvArea, HarvVol
        ' and HarvDecid come back through ByRef and VolumeToHarvest is lowered. Example: 40000
        ' units at 2500 with 20% deciduous give 0.025 per unit and 1000 in all. With 600 wanted,
        ' HarvArea is 600/0.025 = 24000, VolumeToHarvest drops to 0, HarvVol is 600 and HarvDecid
        ' is 120. With 1500 wanted, the whole area is cut and 500 remains.
        Dim HarvDecid1Ha As Double
        Dim HarvConifer1Ha As Double
        Dim HarvVol1HaConifer As Double

        HarvVolHa = System.Math.Round(VolHaX10 / 100000, 5)
        HarvDecid1Ha = System.Math.Round(HarvVolHa * System.Math.Round(DecidFact, 2), 5)
        HarvConifer1Ha = HarvVolHa - HarvDecid1Ha

        ' Under conifer-only the cut is measured against conifer volume alone, so more area is
        ' taken for the same target, while HarvVol below still reports total volume.
        If cProject.ConiferOnly Then
            HarvVol1HaConifer = System.Math.Round(HarvConifer1Ha * AreaM, 1)
        Else
            HarvVol1HaConifer = System.Math.Round(HarvVolHa * AreaM, 1)
        End If

        If HarvVol1HaConifer > VolumeToHarvest Then
            'don't have enuf  volume to cut the whole polygon
            If cProject.ConiferOnly Then
                ' CInt rounds to the nearest unit, so the cut area can differ from the exact
                ' target by up to half a unit.
                HarvArea = CInt(VolumeToHarvest / HarvConifer1Ha)
            Else
                HarvArea = CInt(VolumeToHarvest / HarvVolHa)
            End If
            VolumeToHarvest = 0

        Else
            'harvest the whole polygon
            HarvArea = AreaM
            ' subtract from NeedVolume how much we cut for the next polygon
            VolumeToHarvest = VolumeToHarvest - HarvVol1HaConifer
        End If

        'Add the harvest volume to the harvest decade total
        HarvVol = HarvVolHa * HarvArea
        HarvDecid = HarvDecid1Ha * HarvArea

    End Sub

    '----------------------------------------------------------------------------------------------------------------------
    Friend Function TestAAC(ByVal AAC As Double, ByVal StopOnIssues As Boolean, ByVal CreateReport As Boolean) As Boolean
        'runs through the Harvest subroutine until either the allowed cut volume is reached or we run out of polygons
        '----------------------------------------------------------------------------------------------------------------------
        Dim BestHarvID, curYear As Integer, VolumeToHarvest As Double
        ' Runs the simulation at a yearly cut of AAC over PlanningHorizon years. It returns True,
        ' or False as soon as a year can't be filled when StopOnIssues is set. CreateReport
        ' decides whether the volume tables, report rows and per-year records are rebuilt. Each
        ' year the constraint areas are refreshed and AAC is added to VolumeToHarvest. Due
        ' commercial thins are cut first, then entries in ChooseHarvest order until the volume is
        ' met or nothing is left.
        Dim HarvVol, HarvDecid As Double, HarvArea As Integer
        Dim cMsg As clsMsg = Nothing

        BestHarvID = -1

        'test to see if there is a constraint met issue
        If StopOnIssues Then
            ' The pending message exists only when StopOnIssues is set; it is closed as failed or
            ' as complete at the end.
            cMsg = AddMsg("Testing AAC of " & AAC.ToString("#,##0"), eMsgTyp.PendingTask, True)
        End If

        ' Ten age classes whose limits UpdateTotals uses as inclusive upper bounds; PlotAgeDist
        ' builds its column labels from the same limits.
        ReDim AgeDistAgeMin(9)
        ReDim AgeDist(AgeDistAgeMin.GetUpperBound(0), cProject.PlanningHorizon)

        AgeDistAgeMin(0) = 0
        AgeDistAgeMin(1) = 20
        AgeDistAgeMin(2) = 40
        AgeDistAgeMin(3) = 60
        AgeDistAgeMin(4) = 80
        AgeDistAgeMin(5) = 100
        AgeDistAgeMin(6) = 120
        AgeDistAgeMin(7) = 140
        AgeDistAgeMin(8) = 250
        AgeDistAgeMin(9) = 999

        ' Rebuilds cHarvestOrder and the constraint areas from the polygon data, so each call
        ' starts fresh.
        SetupHarvest()

        VolumeToHarvest = 0
        HarvVol = 0
        HarvDecid = 0
        HarvArea = 0

        Dim GrowYear As Integer = Now.Year
        If cProject.ProjectBaseYear <> -1 Then GrowYear = cProject.ProjectBaseYear

        curYear = GrowYear

        If CreateReport Then
            ReDim dStandVolume(eVolStand.max, cProject.PlanningHorizon)
            ' Column 0 records the standing state before any cut; the result of year y goes in
            ' column y + 1.
            UpdateTotals(curYear, 0)
            ' dHarvVolume and cReportYear have one slot per simulated year, 0 to PlanningHorizon -
            ' 1.
            ReDim dHarvVolume(eVolHarv.Max, cProject.PlanningHorizon - 1)
            ReDim cReportYear(cProject.PlanningHorizon - 1)
            ReDim cReportPoly(-1)
        End If

        ' Year slot y runs from 0 to PlanningHorizon - 1 and is calendar year GrowYear + y.
        For y As Integer = 0 To cProject.PlanningHorizon - 1
            Dim y_plus_1 As Integer = y + 1

            If CreateReport Then
                cReportYear(y) = New clsReportYear
                ' Each year row starts with an empty block list.
                ReDim Preserve cReportYear(y).ResID(-1)
            End If

            curYear = GrowYear + y
            ' The constraint areas for slot y are rebuilt from the queue before any cut this year.
            calcConstraints(y, curYear)

            ' The cutting loop below stops only at zero, so each year effectively starts from the
            ' AAC alone.
            VolumeToHarvest = VolumeToHarvest + AAC

            'always try and finish the current polygon
            If BestHarvID >= 0 Then
                ' A polygon left part-cut from an earlier pass is finished first, unless cutting
                ' it now would break a constraint; -2 then sends the loop to ChooseHarvest.
                If CheckConstraints(BestHarvID, y, curYear, VolumeToHarvest) <> -1 Then BestHarvID = -2
            End If
            Dim addedThinRow As Boolean = False

            'determine if this polygon can be commercial thinned else what polygon can be cut
            For i As Integer = 0 To HarvCount
                ' Commercial thins come before anything else. An entry is thinned in the year when
                ' its establishment year plus the age of a thin record in its yield's CTid list
                ' equals curYear.
                If cHarvestOrder(i).UnHarvestedArea <= 0 OrElse cHarvestOrder(i).cYield Is Nothing Then Continue For
                With cHarvestOrder(i).cYield
                    For ctID As Integer = 0 To .CTid.GetUpperBound(0)
                        Dim tID As Integer = .CTid(ctID)
                        'year that a CT occurs should always be greater than year that partial harvest occurs
                        If cHarvestOrder(i).Established0 = 0 And Not cHarvestOrder(i).Method = eMethod.StandConversion And Not cHarvestOrder(i).Method = eMethod.Plant Then Continue For
                        With cHarvestOrder(i)
                            If .Established0 + .cYield.cSpecData(tID).Age = curYear Then
                                'time to cut the polygon  (needy rotation = 1)
                                Dim VolHa As Integer
                                ' The volume per hectare taken is the drop from the record before
                                ' the thin to the thin record. Example: 2400 before and 1800 at
                                ' the thin cut 600, in the yield's ×10 units.
                                VolHa = .cYield.cSpecData(tID - 1).VolumeTotx10 - .cYield.cSpecData(tID).VolumeTotx10
                                Call Harvest(.UnHarvestedArea, VolHa, .cYield.GetDecidPortion(.cYield.cSpecData(tID).Age), VolumeToHarvest, HarvVol, HarvDecid, HarvArea)

                                If CreateReport Then
                                    AddReportPoly(y, curYear, i, eMethod.CommercialThin)
                                    AddReportYear(y, i)
                                    UpdateReport(y, curYear, .UnHarvestedArea, HarvVol, HarvDecid, eMethod.CommercialThin)
                                    addedThinRow = True

                                    ' Thin volume is always filed as managed harvest volume,
                                    ' whatever the yield type.
                                    dHarvVolume(eVolHarv.CommericalThin, y) += HarvVol
                                    dHarvVolume(eVolHarv.Deciduous, y) += HarvDecid

                                    dHarvVolume(eVolHarv.HarvManaged, y) += HarvVol
                                    dHarvVolume(eVolHarv.HarvestAge, y) += HarvVol * (curYear - cHarvestOrder(i).Established0)
                                End If
                            End If
                        End With
                    Next ctID
                End With
            Next i
            ' Thin rows were appended after the part-cut polygon's row, and UpdateReport always
            ' writes to the newest row, so the continuing polygon gets a fresh row before its cut
            ' is recorded.
            If addedThinRow And BestHarvID >= 0 Then
                'add the next polygon to the record
                AddReportPoly(y, curYear, BestHarvID, cHarvestOrder(BestHarvID).Method)
                AddReportYear(y, BestHarvID)
            End If

            ' Keeps cutting until the year's volume is used up. BestHarvID stays on a part-cut
            ' entry between passes and between years.
            Do While VolumeToHarvest > 0

                ' ownsLastRow says whether the newest cReportPoly row already belongs to
                ' BestHarvID. It is True only for an entry carried over from an earlier pass, so a
                ' newly chosen entry gets its own row.
                Dim ownsLastRow As Boolean = True

                'choose the next polygon to harvest
                If BestHarvID < 0 Then
                    ownsLastRow = False
                    BestHarvID = ChooseHarvest(y, curYear, VolumeToHarvest)
                End If

                'break the main loop between years when there are no polygons left to cut
                If BestHarvID < 0 Then
                    ' Negating -1 or -2 from ChooseHarvest gives eIssue 1 or 2. Without
                    ' StopOnIssues, the rest of this year's volume is dropped and the next year
                    ' goes on.
                    If CreateReport Then cReportYear(y).Issue = CType(0 - BestHarvID, eIssue)
                    If StopOnIssues Then
                        AddMsgFailed(cMsg, "", True)
                        Return False
                    Else
                        VolumeToHarvest = 0
                    End If
                Else
                    With cHarvestOrder(BestHarvID)
                        If .cYield IsNot Nothing Then
                            Dim RoadMinHarvestYear As Integer = 0
                            ' NextHarvestYear defaults to the current year, so a cut that sets no
                            ' regrowth year dates the new entry now.
                            Dim NextHarvestYear As Integer = curYear


                            'check to see if you have to add to this polygon a road
                            If .RoadArea > 0 And .Established0 <> 0 Then
                                ' Road area is cleared first, at the stand's current volume.
                                ' RoadArea shrinks by what was cut, so a road left part-cut is
                                ' resumed on the next pass.
                                Harvest(.RoadArea, .cYield.GetVolHaX10(curYear - .Established0), .cYield.GetDecidPortion(curYear - .Established0), VolumeToHarvest, HarvVol, HarvDecid, HarvArea)

                                .RoadArea -= HarvArea

                                If CreateReport Then
                                    'only add entry if previous entry has not been create
                                    If ownsLastRow = False Then
                                        AddReportPoly(y, curYear, BestHarvID, eMethod.Roads)
                                    End If
                                    ' After a road row, the stand cut below always starts a row of
                                    ' its own.
                                    ownsLastRow = False
                                    UpdateReport(y, curYear, HarvArea, HarvVol, HarvDecid, eMethod.Roads)
                                    AddReportYear(y, BestHarvID)

                                    dHarvVolume(eVolHarv.Road, y) += HarvVol
                                    dHarvVolume(eVolHarv.Deciduous, y) += HarvDecid

                                    dHarvVolume(eVolHarv.HarvestAge, y) += HarvVol * (curYear - .Established0)


                                    If cProject.YearManaged = 0 Then
                                        Select Case cHarvestOrder(BestHarvID).cYield.cYldGrp.YieldType
                                            Case eYieldType.VDYP, eYieldType.NC, eYieldType.NSR
                                                dHarvVolume(eVolHarv.HarvNatural, y) += HarvVol
                                            Case eYieldType.TIPSY, eYieldType.Custom, eYieldType.TASS
                                                dHarvVolume(eVolHarv.HarvManaged, y) += HarvVol
                                        End Select
                                    Else
                                        If cHarvestOrder(BestHarvID).Established0 < cProject.YearManaged Then
                                            dHarvVolume(eVolHarv.HarvNatural, y) += HarvVol
                                        Else
                                            dHarvVolume(eVolHarv.HarvManaged, y) += HarvVol
                                        End If
                                    End If
                                End If
                            End If

                            'check if a polygon needs to be converted or planted
                            If VolumeToHarvest > 0 Then
                                ' SubMethod is the method written to the report; the clearcut
                                ' branch resets it to Clearcut when that branch runs for another
                                ' method under disabled partial cutting.
                                Dim SubMethod As eMethod = .Method

                                ' Conversion and planting cut at the existing forest's fixed NC
                                ' volume and deciduous percent rather than from a yield curve.
                                ' Regrowth starts after the stand's regen delay, or after the
                                ' project's delay when the stand's is -1.
                                If .Method = eMethod.StandConversion Then
                                    '?? assume all of the volume will be remove to be used at the mill
                                    '??  need to split the decid and conifeer volumes for niche markets

                                    Harvest(.UnHarvestedArea, cResultant(.ResID).cStand.cExForest.NCVolHaX10, cResultant(.ResID).cStand.cExForest.NCDeciduous / 100, VolumeToHarvest, HarvVol, HarvDecid, HarvArea)
                                    If cResultant(.ResID).cStand.cReForest(0).RegenDelay = -1 Then
                                        NextHarvestYear = curYear + cProject.RegenDelay
                                    Else
                                        NextHarvestYear = curYear + cResultant(.ResID).cStand.cReForest(0).RegenDelay
                                    End If

                                ElseIf .Method = eMethod.Plant Then

                                    Harvest(.UnHarvestedArea, cResultant(.ResID).cStand.cExForest.NCVolHaX10, cResultant(.ResID).cStand.cExForest.NCDeciduous / 100, VolumeToHarvest, HarvVol, HarvDecid, HarvArea)

                                    If cResultant(.ResID).cStand.cReForest(0).RegenDelay = -1 Then
                                        NextHarvestYear = curYear + cProject.RegenDelay
                                    Else
                                        NextHarvestYear = curYear + cResultant(.ResID).cStand.cReForest(0).RegenDelay
                                    End If

                                ' Dated stands are clearcut when their method is Clearcut, or
                                ' whenever partial cutting is disabled.
                                ElseIf .Method = eMethod.Clearcut Or (cProject.DisablePC And Not .Established0 = 0) Then
                                    'clearcut a polygon
                                    SubMethod = eMethod.Clearcut
                                    Harvest(.UnHarvestedArea, .cYield.GetVolHaX10(curYear - .Established0), .cYield.GetDecidPortion(curYear - .Established0), VolumeToHarvest, HarvVol, HarvDecid, HarvArea)

                                    If cResultant(.ResID).cStand.cReForest(0).RegenDelay = -1 Then
                                        NextHarvestYear = curYear + cProject.RegenDelay
                                    Else
                                        NextHarvestYear = curYear + cResultant(.ResID).cStand.cReForest(0).RegenDelay
                                    End If

                                ElseIf Not .Established0 = 0 Then 'if an existing polygon partial cut a polygon
                                    'Partial cut a polygon 
                                    Dim NextPartialAge As Integer
                                    If cResultant(.ResID).cStand.cReForest(0).PCNext = -1 Then NextPartialAge = cProject.PCNext

                                    'calculate the Volume to harvest in terms of the next age (using the PCAF )
                                    Dim PCperc As Double = cResultant(.ResID).cStand.cReForest(0).PCPerc / 100
                                    ' A PCPerc of -1 means the project's percent is used.
                                    If cResultant(.ResID).cStand.cReForest(0).PCPerc = -1 Then PCperc = cProject.PCperc / 100

                                    'determine the harvest volume in the first harvest
                                    Dim VolHa_curHarvestYear As Integer = .cYield.GetVolHaX10((.MinHarvestYear - .Established0))

                                    'what must the age be so that the partial cut harvest volume matches the cut perc?
                                    Dim AgeWhenHarvestVolume As Integer = .cYield.GetAgeWhenVolume(Convert.ToInt32(VolHa_curHarvestYear * (1 - PCperc)))
                                    ' The retained stand is taken as the age at which the yield
                                    ' held (1 - PCperc) of its volume at the minimum harvest age,
                                    ' and the cut is the current volume less that age's volume.
                                    ' Example: 3000 at the minimum age and 40% give a target of
                                    ' 1800; if that is reached at age 50 and the stand now holds
                                    ' 3500, 1700 is cut per hectare, in ×10 units.
                                    Dim FinalHarvVolHa As Integer = .cYield.GetVolHaX10(curYear - .Established0) - .cYield.GetVolHaX10(AgeWhenHarvestVolume)
                                    ' Later rotations are scaled by the PCAF percent; for example,
                                    ' 1700 at 80 becomes 1360.
                                    If .Rotation > 1 Then FinalHarvVolHa = Convert.ToInt32(FinalHarvVolHa * (cProject.PCAF / 100))

                                    ' The follow-up entry is then dated curYear minus that
                                    ' retained age, so it regrows from age 50 in the example
                                    ' rather than from zero.
                                    Harvest(.UnHarvestedArea, FinalHarvVolHa, .cYield.GetDecidPortion(curYear - .Established0), VolumeToHarvest, HarvVol, HarvDecid, HarvArea)

                                    'calculate the age that the next polygon will be when harvested
                                    NextHarvestYear = curYear - AgeWhenHarvestVolume
                                End If
                                If CreateReport Then
                                    'only add entry if previous entry has not been create
                                    If ownsLastRow = False Then
                                        AddReportPoly(y, curYear, BestHarvID, SubMethod)
                                    End If
                                    AddReportYear(y, BestHarvID)
                                End If

                                'add report data
                                If CreateReport Then
                                    UpdateReport(y, curYear, HarvArea, HarvVol, HarvDecid, SubMethod)
                                End If

                                'determine when the next harvest will occur and with which yield (add to order list)
                                AddHarvest(BestHarvID, HarvArea, NextHarvestYear, GrowYear)
                                ' AddHarvest has already queued the cut area as the next rotation;
                                ' this entry keeps only what is left uncut.
                                .UnHarvestedArea -= HarvArea

                                If CreateReport Then
                                    ' Partial cut methods go to the Partialcut row and all other
                                    ' methods to the Clearcut row.
                                    dHarvVolume(If(SubMethod = eMethod.ParitalCutMultiAge OrElse SubMethod = eMethod.ParitalCutFirst OrElse SubMethod = eMethod.ParitalCutSubsequent, eVolHarv.Partialcut, eVolHarv.Clearcut), y) += HarvVol
                                    dHarvVolume(eVolHarv.Deciduous, y) += HarvDecid
                                    ' Age-weighted volume is gathered only for dated entries;
                                    ' TestAAC divides it by the year's harvest volume after the
                                    ' loop.
                                    If .Established0 <> 0 Then dHarvVolume(eVolHarv.HarvestAge, y) += HarvVol * (curYear - .Established0)
                                    If cProject.YearManaged = 0 Then
                                        Select Case cHarvestOrder(BestHarvID).cYield.cYldGrp.YieldType
                                            Case eYieldType.VDYP, eYieldType.NC, eYieldType.NSR
                                                dHarvVolume(eVolHarv.HarvNatural, y) += HarvVol
                                            Case eYieldType.TIPSY, eYieldType.Custom, eYieldType.TASS
                                                dHarvVolume(eVolHarv.HarvManaged, y) += HarvVol
                                        End Select
                                    Else
                                        If cHarvestOrder(BestHarvID).Established0 < cProject.YearManaged Then
                                            dHarvVolume(eVolHarv.HarvNatural, y) += HarvVol
                                        Else
                                            dHarvVolume(eVolHarv.HarvManaged, y) += HarvVol
                                        End If
                                    End If
                                End If

                                'update constraints to reflect that an area has been cut in the current year
                                UpdateConstraints(BestHarvID, y, curYear, HarvArea)

                                'Is the polygon completed?
                                If .UnHarvestedArea = 0 Then
                                    ' A negative BestHarvID makes the next pass call
                                    ' ChooseHarvest. If area is left, the same entry is continued
                                    ' on the next pass or in the next year.
                                    BestHarvID = -999
                                End If

                            End If
                        End If
                    End With
                End If
            Loop

            If CreateReport Then
                UpdateTotals(curYear, y_plus_1)
                ' Turns the age-weighted sum into a mean harvest age. In a year with no natural or
                ' managed harvest this is 0/0, which gives NaN, and PlotGraph shows NaN as 0.
                dHarvVolume(eVolHarv.HarvestAge, y) /= (dHarvVolume(eVolHarv.HarvNatural, y) + dHarvVolume(eVolHarv.HarvManaged, y))
            End If
        Next y 'Year

        If Not cMsg Is Nothing Then AddMsgComplete(cMsg, "", True)

        Return True

    End Function
    '----------------------------------------------------------------------------------------------------------------------
    Friend Sub UpdateHarvestReport(ByVal lsvCalc As ListView)
        'fill the list view with the selected report
        '----------------------------------------------------------------------------------------------------------------------

        Dim GrowYear As Integer = Now.Year
        ' Clears the list view and rebuilds its columns and rows for cProject.eReportMode from the
        ' report arrays. Modes that read cReportPoly, cReportYear or the volume tables show
        ' whatever the last TestAAC with CreateReport left. Optional ReportAdv columns are added
        ' to the header and to each row under the same test, so every cell stays under its
        ' heading.
        If cProject.ProjectBaseYear <> -1 Then GrowYear = cProject.ProjectBaseYear

        ' Static, so the bold font is built once, from the first list view passed in, and reused
        ' on every later call.
        Static fontBold As New Font(lsvCalc.Font, FontStyle.Bold)

        lsvCalc.Items.Clear()
        lsvCalc.Columns.Clear()
        lsvCalc.Groups.Clear()

        Select Case cProject.eReportMode
            Case eReport.Polygon

                lsvCalc.Columns.Add("Polygon", 75)
                lsvCalc.Columns.Add("Ownership", 50)
                lsvCalc.Columns.Add("Priority", 40)
                lsvCalc.Columns.Add("Rotation", 40)
                lsvCalc.Columns.Add("Method", 100)
                lsvCalc.Columns.Add("Start", 40)
                lsvCalc.Columns.Add("End", 40)
                lsvCalc.Columns.Add("Volume", 70, HorizontalAlignment.Right)
                If cProject.ReportAdv Then lsvCalc.Columns.Add("Conifer", 70, HorizontalAlignment.Right)
                If cProject.ReportAdv Then lsvCalc.Columns.Add("Deciduous", 70, HorizontalAlignment.Right)
                If cProject.ReportAdv Then lsvCalc.Columns.Add("Deciduous %", 70, HorizontalAlignment.Right)
                lsvCalc.Columns.Add("Area", 70, HorizontalAlignment.Right)
                If cProject.ReportAdv Then lsvCalc.Columns.Add("Age", 70, HorizontalAlignment.Right)
                If cProject.ReportAdv Then lsvCalc.Columns.Add("dbh", 70, HorizontalAlignment.Right)
                If cProject.ReportAdv Then lsvCalc.Columns.Add("vol/ha", 70, HorizontalAlignment.Right)

                'now run down the list and add items
                For i As Integer = 0 To cReportPoly.GetUpperBound(0)
                    With cReportPoly(i)
                        Dim lsvItem As New ListViewItem(GetResultantName(.ResID))
                        lsvItem.SubItems.Add(grpOwnership.LookupStr(.ResID, False))
                        ' Priority is shown rounded to a whole number with thousands separators;
                        ' for example, 99999 shows as 99,999.
                        lsvItem.SubItems.Add(.Priority.ToString("#,0"))
                        lsvItem.SubItems.Add(.Rotation.ToString)
                        lsvItem.SubItems.Add(sMethod(.Method))
                        lsvItem.SubItems.Add(.YearFrom.ToString)
                        lsvItem.SubItems.Add(.YearTo.ToString)

                        lsvItem.SubItems.Add(.HarvTotVol.ToString("#,0"))
                        If cProject.ReportAdv Then lsvItem.SubItems.Add((.HarvTotVol - .HarvDecVol).ToString("#,0"))
                        If cProject.ReportAdv Then lsvItem.SubItems.Add(.HarvDecVol.ToString("#,0"))
                        If cProject.ReportAdv Then
                            If .HarvTotVol > 0 Then
                                ' Deciduous share of the run's volume; a zero volume shows 0.0%
                                ' instead of being divided.
                                lsvItem.SubItems.Add((.HarvDecVol / .HarvTotVol).ToString("0.0%"))
                            Else
                                lsvItem.SubItems.Add("0.0%")
                            End If
                        End If
                        ' Areas are stored in units where 10000 make a hectare, so each area cell
                        ' divides by 10000.
                        lsvItem.SubItems.Add((.HarvArea / 10000).ToString("#,0.0"))
                        If cProject.ReportAdv Then lsvItem.SubItems.Add(.Age.ToString("0"))
                        If cProject.ReportAdv Then lsvItem.SubItems.Add((.DBH10 / 10).ToString("0.0"))
                        If cProject.ReportAdv Then lsvItem.SubItems.Add((.Vol100 / 100).ToString("#,0.0"))

                        lsvCalc.Items.Add(lsvItem)
                    End With
                Next i

            Case eReport.Annual

                lsvCalc.Columns.Add("Year", 50)
                lsvCalc.Columns.Add("Block List", 250)
                lsvCalc.Columns.Add("Area", 60, HorizontalAlignment.Right)
                lsvCalc.Columns.Add("Issues", 75)
                lsvCalc.Columns.Add("Volume", 60, HorizontalAlignment.Right)
                lsvCalc.Columns.Add("Conifer", 60, HorizontalAlignment.Right)
                lsvCalc.Columns.Add("Deciduous", 60, HorizontalAlignment.Right)
                lsvCalc.Columns.Add("Deciduous %", 60, HorizontalAlignment.Right)

                If cProject.ReportAdv Then
                    ' Only the first six methods, Clearcut through Roads, get columns, and the row
                    ' loop uses the same range.
                    For i As Integer = 0 To 5
                        lsvCalc.Columns.Add(sMethod(i) & " m³", 50, HorizontalAlignment.Right)
                    Next i
                End If

                lsvCalc.Columns.Add("Number Polygons", 50, HorizontalAlignment.Right)

                'list all of the constraints that are in use (excludes EXCLUDE AND NETDOWN)
                For i As Integer = 0 To cConstraints.GetUpperBound(0)
                    ' Exclude and NetDown constraints are left out here and in the row loop below,
                    ' keeping exactly one cell per header.
                    If cConstraints(i).InUse AndAlso cConstraints(i).eType <> eConstraint.Exclude AndAlso cConstraints(i).eType <> eConstraint.NetDown Then
                        lsvCalc.Columns.Add(cConstraints(i).ToString, 50, HorizontalAlignment.Right)
                    End If
                Next i

                If cProject.ReportAdv Then
                    lsvCalc.Columns.Add("Total Vol", 50, HorizontalAlignment.Right)
                    lsvCalc.Columns.Add("Conifer Vol", 50, HorizontalAlignment.Right)
                    lsvCalc.Columns.Add("Deciduous Vol", 50, HorizontalAlignment.Right)
                    lsvCalc.Columns.Add("Deciduous %", 50, HorizontalAlignment.Right)
                    lsvCalc.Columns.Add("Ingrowth Vol", 50, HorizontalAlignment.Right)
                    lsvCalc.Columns.Add("Net Area", 50, HorizontalAlignment.Right)
                    lsvCalc.Columns.Add("Annual Increment", 50, HorizontalAlignment.Right)
                    lsvCalc.Columns.Add("Unmanaged Standing Vol", 50, HorizontalAlignment.Right)
                    lsvCalc.Columns.Add("Managed Standing Vol", 50, HorizontalAlignment.Right)
                    lsvCalc.Columns.Add("Unmanaged Harvest Vol", 50, HorizontalAlignment.Right)
                    lsvCalc.Columns.Add("Managed Harvest Vol", 50, HorizontalAlignment.Right)
                    lsvCalc.Columns.Add("Average Harvest Age", 50, HorizontalAlignment.Right)
                End If

                'now run down the list and add items
                For i As Integer = 0 To cReportYear.GetUpperBound(0)
                    With cReportYear(i)
                        ' Row i is calendar year GrowYear + i. The volume tables are read at
                        ' column i, which holds the standing state at the start of that year.
                        Dim lsvItem As New ListViewItem((i + GrowYear).ToString)
                        'add the comma separated list
                        Dim bl As String = ""

                        'get the polygons in the block
                        For j As Integer = 0 To .ResID.GetUpperBound(0)
                            If bl <> "" Then bl &= ", "
                            bl &= GetResultantName(.ResID(j))
                        Next j
                        lsvItem.SubItems.Add(bl)
                        lsvItem.SubItems.Add((.HarvArea / 10000).ToString("#,0.0"))
                        lsvItem.SubItems.Add(sIssue(.Issue))
                        lsvItem.SubItems.Add(.HarvTotVol.ToString("#,0.0"))
                        lsvItem.SubItems.Add((.HarvTotVol - .HarvDecVol).ToString("#,0.0"))
                        lsvItem.SubItems.Add(.HarvDecVol.ToString("#,0.0"))
                        If .HarvTotVol > 0 Then
                            lsvItem.SubItems.Add((.HarvDecVol / .HarvTotVol).ToString("0.0%"))
                        Else
                            lsvItem.SubItems.Add("0.0%")
                        End If

                        If cProject.ReportAdv Then
                            For j As Integer = 0 To 5
                                If j > .VolMethod.GetUpperBound(0) Then
                                    lsvItem.SubItems.Add("0")
                                Else
                                    lsvItem.SubItems.Add(.VolMethod(j).ToString("#,0"))
                                End If

                            Next j
                        End If

                        lsvItem.SubItems.Add((.ResID.GetUpperBound(0) + 1).ToString)

                        'now place the constraint data
                        For j As Integer = 0 To cConstraints.GetUpperBound(0)
                            If cConstraints(j).InUse Then
                                If cConstraints(j).eType <> eConstraint.Exclude AndAlso cConstraints(j).eType <> eConstraint.NetDown Then
                                    If cConstraints(j).AreaT = 0 Then
                                        lsvItem.SubItems.Add("n/a")
                                    Else
                                        ' Share of the constraint's area still past its threshold
                                        ' at year slot i; an AreaT of 0 shows n/a.
                                        lsvItem.SubItems.Add((cConstraints(j).AreaC(i) / cConstraints(j).AreaT).ToString("0.0%"))
                                    End If

                                End If
                            End If
                        Next j

                        If cProject.ReportAdv Then
                            'Total Volume
                            lsvItem.SubItems.Add(dStandVolume(eVolStand.StandTotal, i).ToString("#,0.0"))

                            'Conifer Volume
                            lsvItem.SubItems.Add((dStandVolume(eVolStand.StandImmConVol, i) + dStandVolume(eVolStand.StandMatConVol, i)).ToString("#,0.0"))

                            'Deciduous Volume
                            lsvItem.SubItems.Add((dStandVolume(eVolStand.StandImmDecVol, i) + dStandVolume(eVolStand.StandMatDecVol, i)).ToString("#,0.0"))

                            'Deciduous %
                            If dStandVolume(eVolStand.StandTotal, i) > 0 Then
                                lsvItem.SubItems.Add(((dStandVolume(eVolStand.StandImmDecVol, i) + dStandVolume(eVolStand.StandMatDecVol, i)) / (dStandVolume(eVolStand.StandTotal, i))).ToString("0.0%"))
                            Else
                                lsvItem.SubItems.Add("0.0%")
                            End If

                            'Ingrowth
                            lsvItem.SubItems.Add(dStandVolume(eVolStand.Ingrowth, i).ToString("#,0.0"))

                            'net Area
                            lsvItem.SubItems.Add(dStandVolume(eVolStand.UnharvestArea, i).ToString("#,0.0"))

                            'annual increment
                            lsvItem.SubItems.Add((dStandVolume(eVolStand.Ingrowth, i) / dStandVolume(eVolStand.UnharvestArea, i)).ToString("0.000"))

                            'natural standing
                            lsvItem.SubItems.Add(dStandVolume(eVolStand.StandNatural, i).ToString("#,0.0"))
                            'managed standing
                            lsvItem.SubItems.Add(dStandVolume(eVolStand.StandManaged, i).ToString("#,0.0"))
                            'natural harvest
                            lsvItem.SubItems.Add(dHarvVolume(eVolHarv.HarvNatural, i).ToString("#,0.0"))
                            'managed harvest
                            lsvItem.SubItems.Add(dHarvVolume(eVolHarv.HarvManaged, i).ToString("#,0.0"))
                            'average harvest age
                            lsvItem.SubItems.Add(dHarvVolume(eVolHarv.HarvestAge, i).ToString("0.0"))
                        End If
                        lsvCalc.Items.Add(lsvItem)
                    End With
                Next i

            Case eReport.Area
                lsvCalc.Columns.Add("Description", 240)
                lsvCalc.Columns.Add("Area (ha)", 80, HorizontalAlignment.Right)
                lsvCalc.Columns.Add("Area (ha)", 80, HorizontalAlignment.Right)
                lsvCalc.Columns.Add("Volume (m³)", 80, HorizontalAlignment.Right)
                lsvCalc.Columns.Add("Count", 80, HorizontalAlignment.Right)
                'now run down the list and add items
                For i As Integer = 0 To cReportArea.GetUpperBound(0)
                    With cReportArea(i)
                        Dim Indent As String = ""
                        ' Indented rows put their area in the first Area column and leave the
                        ' second blank, and unindented rows do the reverse, so sub-items and
                        ' totals read in separate columns.
                        If .Indent = 1 Then Indent = "     "
                        Dim lsvItem As New ListViewItem(Indent & .Name)
                        If .Bold Then lsvItem.Font = fontBold

                        If .Indent = 1 Then lsvItem.SubItems.Add("")
                        lsvItem.SubItems.Add(.Area)
                        If .Indent = 0 Then lsvItem.SubItems.Add("")
                        lsvItem.SubItems.Add(.Volume)
                        lsvItem.SubItems.Add(.Count)
                        lsvCalc.Items.Add(lsvItem)
                    End With
                Next i

            Case eReport.Info

                lsvCalc.Columns.Add("Name", 200)
                lsvCalc.Columns.Add("Value", 200)

                For i As Integer = 0 To cReportInfo.GetUpperBound(0)
                    With cReportInfo(i)
                        ' Names starting with # are section headings, shown in bold without the #
                        ' and with no value.
                        If .name.StartsWith("#") Then
                            Dim lsvItem As New ListViewItem(.name.Substring(1).Trim)
                            lsvItem.Font = fontBold
                            lsvCalc.Items.Add(lsvItem)
                        Else
                            Dim lsvItem As New ListViewItem(.name)
                            lsvItem.SubItems.Add(.text)
                            lsvCalc.Items.Add(lsvItem)
                        End If
                    End With
                Next i

            Case eReport.Priority
                lsvCalc.Columns.Add("Description", 250)

                For i As Integer = 0 To cReportPriority.GetUpperBound(0)
                    With cReportPriority(i)
                        Dim lsvItem As New ListViewItem(.name)
                        lsvCalc.Items.Add(lsvItem)
                    End With
                Next i

            Case eReport.Order
                lsvCalc.Columns.Add("Order", 80)
                lsvCalc.Columns.Add("Polygon", 200)

                For i As Integer = 0 To cReportOrder.GetUpperBound(0)
                    With cReportOrder(i)
                        Dim lsvItem As New ListViewItem(.name)
                        lsvItem.SubItems.Add(.text)
                        lsvCalc.Items.Add(lsvItem)
                    End With
                Next i

            Case eReport.Constraints
                lsvCalc.Columns.Add("Constraint", 400)
                lsvCalc.Columns.Add("Min Value", 120, HorizontalAlignment.Right)

                For i As Integer = 0 To cReportConstraints.GetUpperBound(0)
                    With cReportConstraints(i)
                        Dim lsvItem As New ListViewItem(.name)
                        lsvItem.SubItems.Add(.text)
                        lsvCalc.Items.Add(lsvItem)
                    End With
                Next i

            Case eReport.Issues
                lsvCalc.Columns.Add("Year", 80)
                lsvCalc.Columns.Add("Issue", 200)

                For i As Integer = 0 To cReportIssues.GetUpperBound(0)
                    With cReportIssues(i)
                        Dim lsvItem As New ListViewItem(.name)
                        lsvItem.SubItems.Add(.text)
                        lsvCalc.Items.Add(lsvItem)
                    End With
                Next i

            Case eReport.Skipped
                lsvCalc.Columns.Add("Polygon", 120)
                lsvCalc.Columns.Add("Reason", 200)
                lsvCalc.Columns.Add("Area", 80, HorizontalAlignment.Right)

                For i As Integer = 0 To cReportSkipped.GetUpperBound(0)
                    With cReportSkipped(i)
                        Dim lsvItem As New ListViewItem(.name)
                        lsvItem.SubItems.Add(.text)
                        lsvItem.SubItems.Add(.area)
                        lsvCalc.Items.Add(lsvItem)
                    End With
                Next i

            Case eReport.Input
                lsvCalc.Columns.Add("Polygon", 200)

                lsvCalc.Columns.Add("Gross Area (ha)", 80, HorizontalAlignment.Right)
                lsvCalc.Columns.Add("Net Area (ha)", 80, HorizontalAlignment.Right)
                lsvCalc.Columns.Add("Inc. Area (ha)", 80, HorizontalAlignment.Right)

                lsvCalc.Columns.Add("Age (yrs)", 80, HorizontalAlignment.Right)
                lsvCalc.Columns.Add("FC Label", 120)
                lsvCalc.Columns.Add("Vol/ha (m³/ha)", 80, HorizontalAlignment.Right)

                lsvCalc.Columns.Add("Gross Volume (m³)", 80, HorizontalAlignment.Right)
                lsvCalc.Columns.Add("Net Volume (m³)", 80, HorizontalAlignment.Right)


                For i As Integer = 0 To cClassifiers.GetUpperBound(0)
                    lsvCalc.Columns.Add(cClassifiers(i).Name, 80)
                Next i

                lsvCalc.Columns.Add("Silviculture", 120)

                For i As Integer = 0 To cReportInput.GetUpperBound(0)
                    With cReportInput(i)
                        Dim lsvItem As New ListViewItem(.Name)
                        ' The last row is the Total row added by CreateAreaVolumeSummary.
                        If i = cReportInput.GetUpperBound(0) Then lsvItem.Font = fontBold
                        lsvItem.SubItems.Add(.AreaGross)
                        lsvItem.SubItems.Add(.AreaNet)
                        lsvItem.SubItems.Add(.AreaInc)

                        lsvItem.SubItems.Add(.Age)
                        lsvItem.SubItems.Add(.FCLabel)
                        lsvItem.SubItems.Add(.VolHa)

                        lsvItem.SubItems.Add(.VolGross)
                        lsvItem.SubItems.Add(.VolNet)

                        For j As Integer = 0 To cClassifiers.GetUpperBound(0)
                            lsvItem.SubItems.Add(.Classif(j))
                        Next j

                        lsvItem.SubItems.Add(.Silvi)

                        lsvCalc.Items.Add(lsvItem)
                    End With
                Next i

            Case eReport.Volume
                lsvCalc.Columns.Add("Item", 100)

                lsvCalc.Columns.Add("Gross Area (ha)", 80, HorizontalAlignment.Right)
                lsvCalc.Columns.Add("Net Area (ha)", 80, HorizontalAlignment.Right)
                lsvCalc.Columns.Add("Inc. Area (ha)", 80, HorizontalAlignment.Right)

                lsvCalc.Columns.Add("Conifer (m³)", 80, HorizontalAlignment.Right)
                lsvCalc.Columns.Add("Deciduous (m³)", 80, HorizontalAlignment.Right)
                lsvCalc.Columns.Add("Total (m³)", 80, HorizontalAlignment.Right)
                lsvCalc.Columns.Add("Average (m³/yr)", 80, HorizontalAlignment.Right)

                Dim lsvGrp As ListViewGroup = Nothing
                For i As Integer = 0 To cReportVolume.GetUpperBound(0)
                    With cReportVolume(i)
                        ' A new group starts whenever the class name differs from the previous
                        ' row's. OrElse keeps i - 1 from being read on the first row, when no
                        ' group exists yet.
                        If lsvGrp Is Nothing OrElse cReportVolume(i - 1).ClassName <> .ClassName Then
                            lsvGrp = New ListViewGroup(.ClassName)
                            lsvCalc.Groups.Add(lsvGrp)
                        End If
                        Dim lsvItem As New ListViewItem(.Item)
                        lsvItem.Group = lsvGrp
                        If .Item = "Total" Then lsvItem.Font = fontBold

                        lsvItem.SubItems.Add(.AreaGross)
                        lsvItem.SubItems.Add(.AreaNet)
                        lsvItem.SubItems.Add(.AreaInc)

                        lsvItem.SubItems.Add(.VolConifer)
                        lsvItem.SubItems.Add(.VolDeciduous)
                        lsvItem.SubItems.Add(.VolTotal)
                        lsvItem.SubItems.Add(.VolPerYear)

                        lsvCalc.Items.Add(lsvItem)
                    End With
                Next i
        End Select

    End Sub
    '----------------------------------------------------------------------------------------------------------------------
    Friend Function GetResultantName(ByVal ResultantID As Integer) As String
        '----------------------------------------------------------------------------------------------------------------------
        Dim PolyName As String = ""
        ' Builds a display name from an optional mapsheet label, the stand's Poly_ID and a
        ' sub-polygon label. With no SubPolygon text and more than one resultant on the stand, the
        ' label is this resultant's 1-based position; example: the second of three resultants on
        ' stand 12 gives "12 (piece 2)". An all-empty name becomes "blank".
        With cResultant(ResultantID)

            Dim sSubPoly As String = ""
            If .SubPolygon = "" Then
                If .cStand.cResultants.GetUpperBound(0) > 0 Then
                    For i As Integer = 0 To .cStand.cResultants.GetUpperBound(0)
                        If .cStand.cResultants(i) Is cResultant(ResultantID) Then
                            sSubPoly = "(piece " & (i + 1).ToString & ")"
                        End If
                    Next i
                End If
            Else
                sSubPoly = .SubPolygon
            End If

            ' Mapsheet item 0 adds no prefix.
            If grpMapsheet.ResultantItemID(ResultantID) = 0 Then
                PolyName = (.cStand.Poly_ID & " " & sSubPoly).Trim
            Else
                PolyName = (grpMapsheet.LookupStr(ResultantID, False) & " " & .cStand.Poly_ID & " " & sSubPoly).Trim
            End If

            If PolyName = "" Then PolyName = "blank"
        End With

        Return PolyName
    End Function
    '----------------------------------------------------------------------------------------------------------------------
    Friend Sub ShowGraphYears(ByVal pnts() As Integer, ByVal picCalc As PictureBox)
        'plot the points that represent years in the Woodlot
        '----------------------------------------------------------------------------------------------------------------------
        Dim i As Integer
        ' Overlays translucent bars on a copy of the base chart for pairs of year offsets in pnts
        ' (start, end); pairs with equal values draw nothing. Offsets are scaled by width /
        ' PlanningHorizon; example: width 600, horizon 100 and the pair 10, 20 give x 60 and width
        ' 60. Bars are at least one pixel wide. Nothing is drawn until CreateWoodlotGraph has
        ' built bV.
        If bV Is Nothing Then Exit Sub

        Dim sT As New Bitmap(bV)
        Dim PG As Graphics = Graphics.FromImage(sT)
        PG.DrawImageUnscaled(bV, 0, 0)
        Dim r As New Rectangle(0, 0, 1, bV.Height)

        Dim myBrush As New SolidBrush(Color.FromArgb(128, Color.Indigo))
        For i = 0 To pnts.GetUpperBound(0) Step 2
            If pnts(i) <> pnts(i + 1) Then
                r.X = CInt(sT.Width / cProject.PlanningHorizon * pnts(i))
                r.Width = CInt(sT.Width / cProject.PlanningHorizon * pnts(i + 1)) - r.X
                If r.Width < 1 Then r.Width = 1

                PG.FillRectangle(myBrush, r)
            End If
        Next
        myBrush.Dispose()
        PG.Dispose()

        Dim oldImage As Image = picCalc.BackgroundImage
        picCalc.BackgroundImage = sT
        ' The old background is disposed only if it is neither the base bitmap nor the new image,
        ' so bV stays usable for the next overlay.
        If oldImage IsNot Nothing AndAlso oldImage IsNot bV AndAlso oldImage IsNot sT Then oldImage.Dispose()
        picCalc.Refresh()

    End Sub
    '----------------------------------------------------------------------------------------------------------------------
    Friend Sub CreateWoodlotGraph(ByVal picCalc As PictureBox, ByVal lblYieldXAxisMin As Label, ByVal lblYieldXAxisMax As Label, ByVal lblYieldYAxisMax As Label)
        ' Draws the woodlot yield profile on the Calculated tab.
        '----------------------------------------------------------------------------------------------------------------------
        Dim x As Integer, dx1 As Double, dy1 As Double, y As Integer
        ' Redraws the base chart bV as stacked areas of standing volume per year from dStandVolume
        ' rows 0 to 4, scaled to the tallest StandTotal plus 5%, and shades runs of years that had
        ' an issue. It relies on arrays from a TestAAC run with CreateReport and sets the axis
        ' labels. The background is light gray before any run and light coral when every total is
        ' 0.
        Dim maxTot As Double
        Dim GrowYear As Integer, FillPath() As Drawing2D.GraphicsPath
        Dim pFillBrush() As Brush
        Dim issues As Integer, rect1 As RectangleF

        GrowYear = Now.Year
        If cProject.ProjectBaseYear <> -1 Then GrowYear = cProject.ProjectBaseYear

        ' The previous bitmap and graphics are released first, because each redraw builds new ones
        ' at the picture box's current size.
        If Not gV Is Nothing Then
            gV.Dispose()
            gV = Nothing
        End If

        If Not bV Is Nothing Then
            bV.Dispose()
            bV = Nothing
        End If

        ' Bitmap needs a positive width and height, so a zero-size box gets no chart.
        If picCalc.Width >= 1 AndAlso picCalc.Height >= 1 Then
            bV = New Bitmap(picCalc.Width, picCalc.Height)
            gV = Graphics.FromImage(bV)
            gV.Clear(Color.White)

            maxTot = 0
            If dStandVolume.GetUpperBound(1) > -1 Then

                For x = 0 To cProject.PlanningHorizon
                    If maxTot < dStandVolume(eVolStand.StandTotal, x) Then
                        maxTot = dStandVolume(eVolStand.StandTotal, x)
                    End If
                Next x

                If maxTot > 0 Then


                    dx1 = picCalc.Width / cProject.PlanningHorizon
                    dy1 = picCalc.Height / (maxTot * 1.05)

                    ' Points 0 to PlanningHorizon trace the tops of the areas; the two extra
                    ' points close the polygon along the bottom edge, from right to left.
                    Dim myPoints(cProject.PlanningHorizon + 2) As PointF
                    For x = 0 To cProject.PlanningHorizon
                        myPoints(x).X = Convert.ToSingle(x * dx1)
                        myPoints(x).Y = picCalc.Height
                    Next x
                    myPoints(cProject.PlanningHorizon + 1).X = picCalc.Width
                    myPoints(cProject.PlanningHorizon + 2).X = 0
                    myPoints(cProject.PlanningHorizon + 1).Y = picCalc.Height
                    myPoints(cProject.PlanningHorizon + 2).Y = picCalc.Height


                    ReDim FillPath(4)
                    ' Bands are built by lowering the same points by each row in turn, from 4 down
                    ' to 0, so FillPath(y) covers rows y to 4. Filling from path 0 upward paints
                    ' each smaller area over the larger one, leaving row 4 at the bottom and row 0
                    ' on top, each visible as its own band.
                    For y = 4 To 0 Step -1
                        For x = 0 To cProject.PlanningHorizon
                            myPoints(x).Y -= Convert.ToSingle(dStandVolume(y, x) * dy1)
                        Next x
                        ' StandImmConVol is 0, so the index equals y.
                        FillPath(y - eVolStand.StandImmConVol) = New Drawing2D.GraphicsPath
                        FillPath(y - eVolStand.StandImmConVol).AddPolygon(myPoints)
                    Next y

                    Dim fill(4) As Brush
                    fill(0) = Brushes.LightGreen
                    fill(1) = Brushes.OliveDrab
                    fill(2) = Brushes.DarkGreen
                    fill(3) = Brushes.DarkOliveGreen
                    fill(4) = Brushes.DarkKhaki
                    For y = 0 To FillPath.GetUpperBound(0)
                        gV.FillPath(fill(y), FillPath(y))
                        FillPath(y).Dispose()
                    Next y

                    ReDim pFillBrush(1)
                    pFillBrush(0) = New SolidBrush(Color.FromArgb(128, Color.Blue))
                    pFillBrush(1) = New SolidBrush(Color.FromArgb(128, Color.Red))

                    issues = 0
                    'create the backdrop for issues
                    rect1 = New RectangleF
                    rect1.Y = 0
                    rect1.Height = picCalc.Height
                    ' Consecutive years with the same non-zero issue make one rectangle, closed
                    ' when the issue changes and once more after the loop. Issue 1 is drawn blue
                    ' and issue 2 red, through pFillBrush(issues - 1).
                    For i As Integer = 0 To cProject.PlanningHorizon - 1
                        If cReportYear(i).Issue <> issues Then
                            If issues > 0 Then
                                rect1.Width = Convert.ToSingle(i * dx1) - rect1.X
                                gV.FillRectangle(pFillBrush(issues - 1), rect1)
                            End If
                            issues = cReportYear(i).Issue
                            rect1.X = Convert.ToSingle(i * dx1)
                        End If
                    Next
                    If issues > 0 Then
                        rect1.Width = Convert.ToSingle(cProject.PlanningHorizon * dx1) - rect1.X
                        gV.FillRectangle(pFillBrush(issues - 1), rect1)
                    End If
                    pFillBrush(0).Dispose()
                    pFillBrush(1).Dispose()
                Else
                    'nothing is being harvested
                    gV.Clear(Color.LightCoral)

                End If
            Else
                'nothing is being harvested
                gV.Clear(Color.LightGray)
            End If

            picCalc.BackgroundImage = bV
            picCalc.Refresh()

            ' The Y axis label shows the tallest total without the 5% headroom.
            lblYieldYAxisMax.Text = maxTot.ToString("#,##0")

            lblYieldXAxisMax.Text = cProject.PlanningHorizon.ToString("0")
            lblYieldXAxisMin.Text = "0 (" & GrowYear.ToString("0") & ")"

        End If

    End Sub
    '----------------------------------------------------------------------------------------------------------------------
    Friend Sub PlotAgeDist()
        'plot the age distribution chart
        '----------------------------------------------------------------------------------------------------------------------
        Dim Basey As Integer, sT As New System.Text.StringBuilder
        ' Writes two tab-separated files to the plot folder, then starts the plot viewer. One file
        ' defines the columns and the other holds the area per age class per year. Columns 0 and 1
        ' are the year offset and calendar year, so age class i is column i + 2. Labels run from
        ' the previous limit plus one to the current limit: "0", "1 to 20", "21 to 40", and so on
        ' through "141 to 250", with "251+" for the last class.
        Dim fname As String, drange As Integer, PlotGroups As String

        Dim GrowYear As Integer = Now.Year
        If cProject.ProjectBaseYear <> -1 Then GrowYear = cProject.ProjectBaseYear

        Basey = GrowYear

        fname = "Woodlot4-AgeDist.tcl"
        drange = 0

        sT.AppendLine("*COLUMNS")
        sT.AppendLine("'ID" & vbTab & "Desc" & vbTab & "Units")
        sT.AppendLine("0" & vbTab & "Year" & vbTab & "yr")
        sT.AppendLine("1" & vbTab & "Calendar Year" & vbTab & "yr")
        PlotGroups = ""
        For i As Integer = 0 To AgeDistAgeMin.GetUpperBound(0)
            PlotGroups = PlotGroups & (i + 2).ToString & ","
            sT.Append(i + 2)
            sT.Append(vbTab)
            Select Case i
                Case 0
                    sT.Append("0")
                Case AgeDistAgeMin.GetUpperBound(0)
                    sT.Append(drange.ToString("0") & "+")

                Case Else
                    sT.Append(drange.ToString("0"))
                    sT.Append(" to ")
                    sT.Append(AgeDistAgeMin(i).ToString("0"))
            End Select
            drange = AgeDistAgeMin(i) + 1

            sT.Append(vbTab)
            sT.AppendLine("ha")
        Next

        sT.AppendLine("")
        sT.AppendLine("*GROUPS")
        sT.AppendLine("'Groups" & vbTab & "Range" & vbTab & "DontSort")
        sT.AppendLine("Current Table" & vbTab & "-1" & vbTab & "1")
        ' Drops the trailing comma the loop leaves on the group list.
        sT.AppendLine("All" & vbTab & PlotGroups.Substring(0, PlotGroups.Length - 1) & vbTab & "1")

        ' The definition file has a fixed name, so each call overwrites it; the data file's name
        ' carries the saved project name and the AAC.
        IO.File.WriteAllText(pathPlotsyTemp & fname, sT.ToString)

        fname = cProject.SavedFilename & "   AAC=" & cProject.AAC.ToString("#,0") & "   (AgeClass).tdt"
        sT.Length = 0
        sT.AppendLine("*AppType")
        sT.AppendLine("Woodlot4-AgeDist")
        sT.AppendLine()
        sT.AppendLine("*View")
        sT.AppendLine("Title" & vbTab & cProject.SavedFilename & "   AAC=" & cProject.AAC.ToString("#,0") & "   (AgeClass)")
        sT.AppendLine("ThemeColID" & vbTab & "0")
        sT.AppendLine()

        sT.AppendLine("*Header")
        AddPlotsyHeader(sT)
        sT.AppendLine()

        sT.AppendLine("*Data")
        For i As Integer = 0 To AgeDist.GetUpperBound(1)
            sT.Append(i.ToString("0"))
            sT.Append(vbTab)
            sT.Append((Basey + i).ToString("0"))
            For j As Integer = 0 To AgeDistAgeMin.GetUpperBound(0)
                sT.Append(vbTab)
                ' Area per class in hectares, for every year column from 0 to PlanningHorizon.
                sT.Append((AgeDist(j, i) / 10000).ToString("0.0"))
            Next j
            sT.AppendLine()
        Next
        IO.File.WriteAllText(pathPlotsyTemp & fname, sT.ToString)

        StartPlotsy()

    End Sub
    '----------------------------------------------------------------------------------------------------------------------
    Friend Sub PlotWoodlotGraph()
        '----------------------------------------------------------------------------------------------------------------------
        Dim sT As New System.Text.StringBuilder
        ' Writes the standing-volume chart data. For each year column it writes running totals of
        ' dStandVolume rows 4 down to 0, matching the stacking in CreateWoodlotGraph, so the last
        ' value is the full stack. A running total of 0 is written as "--".
        Dim Fname4 As String

        Fname4 = cProject.SavedFilename & "   AAC=" & cProject.AAC.ToString("#,0") & "   (TimeVol).tdt"
        sT.AppendLine("*AppType")
        sT.AppendLine("Woodlot4-TimeVolume")
        sT.AppendLine()
        sT.AppendLine("*View")
        sT.AppendLine("Title" & vbTab & cProject.SavedFilename & "   AAC=" & cProject.AAC.ToString("#,0") & "   (TimeVol)")
        sT.AppendLine()

        sT.AppendLine("*Header")
        AddPlotsyHeader(sT)
        sT.AppendLine()

        sT.AppendLine("*Data")
        'Now add the data
        Dim curYear As Integer
        Dim GrowYear As Integer = Now.Year
        If cProject.ProjectBaseYear <> -1 Then GrowYear = cProject.ProjectBaseYear

        curYear = GrowYear

        Dim TotY1 As Double
        For i As Integer = 0 To cProject.PlanningHorizon
            sT.Append(i.ToString("0"))
            sT.Append(vbTab)
            sT.Append((curYear + i).ToString("0"))
            TotY1 = 0
            For j As Integer = 4 To 0 Step -1
                sT.Append(vbTab)
                TotY1 += dStandVolume(j, i)
                If TotY1 = 0 Then
                    sT.Append("--")
                Else
                    sT.Append(TotY1.ToString("0.0"))
                End If

            Next j
            sT.AppendLine()
        Next i
        IO.File.WriteAllText(pathPlotsyTemp & Fname4, sT.ToString)

        StartPlotsy()

    End Sub
    '----------------------------------------------------------------------------------------------------------------------
    Friend Function calcLRSY() As Double
        'calculate the long run sustained yield
        '----------------------------------------------------------------------------------------------------------------------
        Dim lrsy As Double = 0
        ' Sums, over non-deleted polygons with a positive include factor, the results-column value
        ' read through GetColumn times the included area in hectares; example: 3.5 on 10 ha adds
        ' 35. Polygons with a blank value add nothing. The included area is rounded to whole units
        ' before conversion, as in SetupHarvest.
        For i As Integer = 0 To cResultant.GetUpperBound(0)
            If cResultant(i).Deleted = False Then

                Dim IncludeFactor As Double = calcIncludeFactor(i)

                If IncludeFactor > 0 Then
                    Dim dArea As Double = Convert.ToInt32(cResultant(i).calcArea(eArea.Inc) * IncludeFactor) / 10000
                    Dim sCulMAI As String = GetColumn(i, eColumn.SECTIONresultsEND2, False, False)
                    If sCulMAI <> "" Then
                        Dim culMAI As Double = Convert.ToDouble(sCulMAI)
                        lrsy += culMAI * dArea
                    End If
                End If
            End If
        Next i
        Return lrsy
    End Function
    '----------------------------------------------------------------------------------------------------------------------
    Friend Function calcAvgMAI() As Double
        'calculate the average MAI for those that are in the THLB
        '----------------------------------------------------------------------------------------------------------------------
        Dim Area, AreaMAI, mai As Double
        Dim maxMAI As Double

        ' Area-weighted mean of each included polygon's existing-yield maximum MAI, using the same
        ' included area as calcLRSY; example: 2.0 on 10 ha and 4.0 on 30 ha give 3.5. Polygons
        ' without an existing yield are left out of both sums, and 0 is returned when no area
        ' counts.
        maxMAI = 0
        AreaMAI = 0
        Area = 0
        For i As Integer = 0 To cResultant.GetUpperBound(0)
            If cResultant(i).Deleted = False Then

                Dim dAreaInc As Double = calcIncludeFactor(i)

                If dAreaInc > 0 Then
                    Dim dareaTot As Double = Convert.ToInt32(cResultant(i).calcArea(eArea.Inc) * dAreaInc) / 10000

                    If cResultant(i).cStand.cExYield IsNot Nothing Then
                        mai = cResultant(i).cStand.cExYield.GetMaxMAI

                        maxMAI = cResultant(i).cStand.cExYield.GetMaxMAI

                        AreaMAI += mai * dareaTot
                        Area += dareaTot
                    End If
                End If

            End If
        Next i
        If Area = 0 Then
            Return 0
        Else
            Return AreaMAI / Area
        End If

    End Function
    '----------------------------------------------------------------------------------------------------------------------
    Friend Sub PlotGraph(ByVal tag As String)
        ' Writes one harvest series per year slot, 0 to PlanningHorizon - 1, for the chosen tag.
        ' The series is volume per hectare, mean harvest age, harvested hectares, or natural and
        ' managed volume as two columns. Single-column tags write zeros as "--", while NatMan
        ' writes real zeros, and an unrecognised tag writes "--" every year.
        Dim Fname As String, YText As String, TotY1 As Double, curYear As Integer
        Dim sT As New Text.StringBuilder, useSingleColumn As Boolean
        Dim FinalY2 As Double
        Select Case tag
            Case "VolHa"
                YText = "Average Volume Per Ha"
            Case "Age"
                YText = "Average Harvest Age"
            Case "Area"
                YText = "Harvest Area"
            Case "NatMan"
                YText = "Natural vs Managed"
            Case Else
                YText = tag
        End Select

        useSingleColumn = True
        Fname = cProject.SavedFilename & "   AAC=" & cProject.AAC.ToString("#,0") & "   (" & YText & ").tdt"

        sT.AppendLine("*AppType")
        sT.AppendLine("Woodlot4-" & tag)
        sT.AppendLine()
        sT.AppendLine("*View")
        sT.AppendLine("Title" & vbTab & cProject.SavedFilename & "   AAC=" & cProject.AAC.ToString("#,0") & "   (" & YText & ")")
        sT.AppendLine()
        sT.AppendLine()
        sT.AppendLine("*Header")
        AddPlotsyHeader(sT)
        sT.AppendLine()

        sT.AppendLine("*Data")
        'Now add the data

        Dim GrowYear As Integer = Now.Year
        If cProject.ProjectBaseYear <> -1 Then GrowYear = cProject.ProjectBaseYear

        curYear = GrowYear

        For i As Integer = 0 To cProject.PlanningHorizon - 1
            Dim y As Integer = i + 1
            sT.Append(i.ToString("0"))
            sT.Append(vbTab)
            sT.Append((curYear + i).ToString("0"))

            TotY1 = 0
            ' NaN marks that no second column is written for this row.
            FinalY2 = Double.NaN
            Select Case tag
                Case "VolHa"
                    ' Slot 0 is written as "--" for VolHa, and for Area below. Volume per hectare
                    ' is the volume over the area in hectares; for example, 600 over 24000 units
                    ' (2.4 ha) gives 250.
                    If i > 0 And cReportYear(i).HarvArea > 0 Then
                        TotY1 = cReportYear(i).HarvTotVol / (cReportYear(i).HarvArea / 10000)
                    End If
                Case "Age"
                    TotY1 = dHarvVolume(eVolHarv.HarvestAge, i)
                    If Double.IsNaN(TotY1) Then TotY1 = 0
                Case "Area"
                    If i > 0 Then TotY1 = cReportYear(i).HarvArea / 10000
                Case "NatMan"
                    useSingleColumn = False
                    TotY1 = dHarvVolume(eVolHarv.HarvNatural, i)
                    FinalY2 = dHarvVolume(eVolHarv.HarvManaged, i)
                Case Else
            End Select
            sT.Append(vbTab)
            If TotY1 = 0 And useSingleColumn Then
                sT.Append("--")
            Else
                sT.Append(TotY1.ToString)
            End If
            If Not Double.IsNaN(FinalY2) Then
                sT.Append(vbTab)
                If FinalY2 = 0 And useSingleColumn Then
                    sT.Append("--")
                Else
                    sT.Append(FinalY2.ToString)
                End If
            End If
            sT.AppendLine()
        Next

        IO.File.WriteAllText(pathPlotsyTemp & Fname, sT.ToString)

        StartPlotsy()

    End Sub
    '----------------------------------------------------------------------------------------------------------------------
    Friend Sub PlotGraphLRSY()
        'The LRSY and Harvest Values for the Harvest vs Ingrowth Individual Graph
        '----------------------------------------------------------------------------------------------------------------------
        Dim Fname4 As String
        ' Writes, for each year, the constant LRSY, the year's harvested volume and the ingrowth
        ' from dStandVolume column i, so harvest can be set against growth. Ingrowth of 0 is
        ' written as "--".
        Dim sT As New Text.StringBuilder

        Fname4 = cProject.SavedFilename & "   AAC=" & cProject.AAC.ToString("#,0") & "   (Harvest vs Ingrowth).tdt"

        sT.AppendLine("*AppType")
        sT.AppendLine("Woodlot4-LRSY")
        sT.AppendLine()
        sT.AppendLine("*View")

        sT.AppendLine("Title" & vbTab & cProject.SavedFilename & "   AAC=" & cProject.AAC.ToString("#,0") & "   (Harvest vs Ingrowth)")
        sT.AppendLine()
        sT.AppendLine()
        sT.AppendLine("*Header")
        AddPlotsyHeader(sT)
        sT.AppendLine()

        sT.AppendLine("*Data")
        'Now add the data
        Dim GrowYear As Integer = Now.Year
        If cProject.ProjectBaseYear <> -1 Then GrowYear = cProject.ProjectBaseYear


        For i As Integer = 0 To cProject.PlanningHorizon - 1

            sT.Append(i.ToString("0"))
            sT.Append(vbTab)
            sT.Append((GrowYear + i).ToString("0"))
            sT.Append(vbTab)
            sT.Append(cProject.LRSY.ToString)
            sT.Append(vbTab)
            sT.Append(cReportYear(i).HarvTotVol.ToString)
            sT.Append(vbTab)
            If dStandVolume(eVolStand.Ingrowth, i) = 0 Then
                sT.Append("--")
            Else
                sT.Append(dStandVolume(eVolStand.Ingrowth, i).ToString)
            End If

            sT.AppendLine()
        Next i
        IO.File.WriteAllText(pathPlotsyTemp & Fname4, sT.ToString)

        StartPlotsy()

    End Sub
    '----------------------------------------------------------------------------------------------------------------------
    Friend Sub CreateAreaVolumeSummary()
        'Create the table for the areas section
        '----------------------------------------------------------------------------------------------------------------------
        Dim ColNames() As String = {"Total Area", _
            "- Non Forest", _
            "- Reduction", _
            "- Future Roads", _
            "= Net Area", _
            "- Excluded (Constraints)", _
            "= Contributing Forest", _
            "- Missing yield data", _
            "- Area Net down (constraint)", _
            "- Minimum Parameters Not met", _
            "- Silviculture System - Do Not Harvest", _
            "= THLB (timber harvesting landbase)"}

        ' Builds three report tables from the polygon data. The Area report is a landbase netdown
        ' from total area to THLB, with one slot per ColNames row. The Input report has one row
        ' per included polygon plus FMLB, Excluded and Total rows. The Volume report holds
        ' harvested volume per classifier item from cReportPoly. Area-report volumes are kept as
        ' integer tenths, which clsReportArea divides by 10. The project's gross, net and THLB
        ' area strings used by CreateReportInfo are also set here.
        Dim ColIndent() As Integer = {0, 0, 1, 1, 0, 0, 0, 1, 1, 1, 1, 0}
        Dim ColBold() As Integer = {1, 0, 0, 0, 1, 0, 1, 0, 0, 0, 0, 1}
        Dim colUnderline() As Integer = {0, 0, 0, 1, 0, 1, 0, 0, 0, 0, 1, 2}
        ' Slot k of each of these arrays holds the total for ColNames(k); ColIndent, ColBold and
        ' colUnderline above style the same rows in the same order.
        Dim ColArea(ColNames.GetUpperBound(0)) As Integer
        Dim ColCount(ColNames.GetUpperBound(0)) As Integer
        Dim ColVol(ColNames.GetUpperBound(0)) As Integer

        'now compile the input data into the tables
        Dim cTHLBvol As Integer
        ' Gross area and polygon count per FMLB item, used for the FMLB breakdown rows inserted
        ' after row 1.
        Dim cTHLB(grpFMLB.cItems.GetUpperBound(0)) As Integer
        Dim cTHLBc(grpFMLB.cItems.GetUpperBound(0)) As Integer

        'clear the classifier counters
        For cfr As Integer = 0 To cClassifiers.GetUpperBound(0)
            ' Classifier item areas and counts are cleared first, because the loop only adds to
            ' them and the Volume report reads them.
            For i As Integer = 0 To cClassifiers(cfr).cItems.GetUpperBound(0)
                cClassifiers(cfr).cItems(i).AreaGross = 0
                cClassifiers(cfr).cItems(i).AreaNet = 0
                cClassifiers(cfr).cItems(i).AreaInc = 0
                cClassifiers(cfr).cItems(i).tmpCount = 0
            Next i
        Next cfr

        ' One slot per polygon plus one; the array is trimmed to the rows actually used before the
        ' Total row is added.
        ReDim cReportInput(cResultant.GetUpperBound(0) + 1)
        Dim inputRow As Integer = -1
        ' maxAreaInfo slots are: 0 gross ha, 1 included ha, 2 ha left after exclusion, 3 volume on
        ' included area, 4 volume on area after exclusion, and 5 gross volume. They feed the Total
        ' row.
        Dim maxAreaInfo(5) As Double
        'store the actual areas used in the report
        Dim cFMLBAreas() As Double = New Double(grpFMLB.cItems.GetUpperBound(0)) {}

        For i As Integer = 0 To cResultant.GetUpperBound(0)
            If cResultant(i).Deleted = False Then

                'add up the excluded areas from the constraints
                Dim fInc As Double = calcIncludeFactor(i)
                Dim volPerHa As Double = 0

                If fInc > 0 Then
                    'calc the areas included in the inventory for final processing
                    Dim lareaInc As Integer = Convert.ToInt32(cResultant(i).calcArea(eArea.Inc) * fInc)
                    ' lareaExclude is the part of the included area removed by Exclude
                    ' constraints; for example, 50000 at a factor of 0.8 keeps 40000 and excludes
                    ' 10000.
                    Dim lareaExclude As Integer = cResultant(i).calcArea(eArea.Inc) - lareaInc

                    If grpFMLB.ResultantItemID(i) > 0 Then
                        'stand is outside the FMLB
                        cFMLBAreas(grpFMLB.ResultantItemID(i)) += cResultant(i).calcArea(eArea.Gross) / 10000
                    Else
                        If lareaExclude > 0 Then
                            cFMLBAreas(0) += cResultant(i).calcArea(eArea.Gross) / 10000
                        End If

                        inputRow += 1
                        cReportInput(inputRow) = New clsReportInput
                        With cReportInput(inputRow)
                            .Name = GetColumn(i, eColumn.SECTIONresultantoutput, False, False)
                            .ResID = i
                            .AreaGross = GetColumn(i, eColumn.AreaGross, False, False)
                            .AreaNet = GetColumn(i, eColumn.AreaNet, False, False)
                            .AreaInc = ""
                            .Age = GetColumn(i, eColumn.CurAge, False, False)
                            .FCLabel = GetColumn(i, eColumn.GeneratedLabel, False, False)
                            .VolHa = GetColumn(i, eColumn.CurVolHa, False, False)
                            volPerHa = Convert.ToDouble(.VolHa)
                            .VolGross = ""
                            .VolNet = ""
                            ReDim .Classif(cClassifiers.GetUpperBound(0))
                            For j As Integer = 0 To cClassifiers.GetUpperBound(0)
                                .Classif(j) = GetColumn(i, CType(eColumn.SECTIONclassifiers + j, eColumn), False, False)
                            Next j
                            .Silvi = GetColumn(i, eColumn.SECTIONsilviculture, False, False)
                            ' Volumes are hectares rounded to four places times the per-hectare
                            ' volume from the current-volume column, rounded to one decimal.
                            cReportInput(inputRow).VolGross = System.Math.Round(System.Math.Round(cResultant(i).calcArea(eArea.Gross) / 10000, 4) * volPerHa, 1).ToString("#,0.0")
                            cReportInput(inputRow).VolNet = System.Math.Round(System.Math.Round(cResultant(i).calcArea(eArea.Inc) / 10000, 4) * volPerHa, 1).ToString("#,0.0")
                        End With
                    End If

                    'build the total row
                    maxAreaInfo(0) += System.Math.Round(cResultant(i).calcArea(eArea.Gross) / 10000, 4)
                    maxAreaInfo(1) += System.Math.Round(cResultant(i).calcArea(eArea.Inc) / 10000, 4)
                    maxAreaInfo(3) += System.Math.Round(System.Math.Round(cResultant(i).calcArea(eArea.Inc) / 10000, 4) * volPerHa, 1)
                    maxAreaInfo(5) += System.Math.Round(System.Math.Round(cResultant(i).calcArea(eArea.Gross) / 10000, 4) * volPerHa, 1)


                    'calculate the areas and totals for the report
                    ColCount(0) += 1
                    ColArea(0) += cResultant(i).calcArea(eArea.Gross)

                    For cID As Integer = 0 To cClassifiers.GetUpperBound(0)
                        cClassifiers(cID).cItems(cClassifiers(cID).ResultantItemID(i)).AreaGross += cResultant(i).calcArea(eArea.Gross)
                    Next cID

                    cTHLBc(grpFMLB.ResultantItemID(i)) += 1
                    cTHLB(grpFMLB.ResultantItemID(i)) += cResultant(i).calcArea(eArea.Gross)

                    'convert to volume in 1000s for the row counts
                    cTHLBvol += Convert.ToInt32(System.Math.Round(cResultant(i).calcArea(eArea.Gross) / 10000, 4) * volPerHa * 10)

                    If grpFMLB.ResultantItemID(i) > 0 Then
                        'stand is outside the FMLB
                        ColCount(1) += 1
                        ColArea(1) += cResultant(i).calcArea(eArea.Gross)
                    Else
                        If cResultant(i).calcArea(eArea.Sub) > 0 Then
                            ColCount(2) += 1
                            ColArea(2) += cResultant(i).calcArea(eArea.Sub)
                            ' Area-report volumes are tenths: hectares × volume per hectare × 10.
                            ' For example, 2.5 ha at 200 m³/ha stores 5000, shown as 500.0.
                            ColVol(2) += Convert.ToInt32(System.Math.Round(cResultant(i).calcArea(eArea.Sub) / 10000, 4) * volPerHa * 10)
                        End If

                        If cResultant(i).calcArea(eArea.Road) > 0 Then
                            ColCount(3) += 1
                            ColArea(3) += cResultant(i).calcArea(eArea.Road)
                            ColVol(3) += Convert.ToInt32(System.Math.Round(cResultant(i).calcArea(eArea.Road) / 10000, 4) * volPerHa * 10)
                        End If

                        If cResultant(i).calcArea(eArea.Inc) > 0 Then
                            ColCount(4) += 1
                            ColArea(4) += cResultant(i).calcArea(eArea.Inc)
                            ColVol(4) += Convert.ToInt32(System.Math.Round(cResultant(i).calcArea(eArea.Inc) / 10000, 4) * volPerHa * 10)

                            For cID As Integer = 0 To cClassifiers.GetUpperBound(0)
                                cClassifiers(cID).cItems(cClassifiers(cID).ResultantItemID(i)).AreaNet += cResultant(i).calcArea(eArea.Inc)
                                cClassifiers(cID).cItems(cClassifiers(cID).ResultantItemID(i)).tmpCount += 1
                            Next cID
                        End If

                        If lareaExclude > 0 Then
                            'constraint area
                            ColArea(5) += lareaExclude
                            ColCount(5) += 1

                            ColVol(5) += Convert.ToInt32(lareaExclude / 10000 * volPerHa * 10)
                        End If

                        If lareaInc > 0 Then
                            'contributing area
                            ColArea(6) += lareaInc
                            ColCount(6) += 1
                            ColVol(6) += Convert.ToInt32(volPerHa * lareaInc / 10000 * 10)
                        End If

                        If fInc > 0 Then
                            ' Only polygons with an existing forest, an existing yield and a first
                            ' reforest entry can enter the harvest queue, as in SetupHarvest; the
                            ' rest are counted in row 7 as having no yield data.
                            If cResultant(i).cStand.cExForest IsNot Nothing AndAlso cResultant(i).cStand.cExYield IsNot Nothing AndAlso cResultant(i).cStand.cReForest(0) IsNot Nothing Then

                                Dim fNeg As Double = calcNetdownFactor(i)
                                Dim lareaHarv As Integer = lareaInc
                                ' The net-down share is taken from the area left after exclusion,
                                ' as in SetupHarvest, and counted in row 8. The remainder goes to
                                ' exactly one of rows 9, 10 or 11.
                                Dim lareaNeg As Integer = Convert.ToInt32(lareaHarv * fNeg)
                                lareaHarv = lareaHarv - lareaNeg

                                If lareaNeg > 0 Then
                                    ' constraint downs - do not get moved when partial cut - therefore move from ex include
                                    ColArea(8) += lareaNeg
                                    ColCount(8) += 1
                                    ColVol(8) += Convert.ToInt32(lareaNeg / 10000 * volPerHa * 10)
                                End If


                                ' Row 10 takes areas set to DoNotHarvest, and same-yield clearcuts
                                ' on NSR or NC stands. Row 9 takes stands with no valid minimum
                                ' harvest age (999 or more). Everything else is THLB, in row 11.
                                If cResultant(i).cStand.cReForest(0).Silvi = eSilv.DoNotHarvest Then
                                    'set to do not harvest by the user
                                    ColArea(10) += lareaHarv
                                    ColCount(10) += 1
                                    ColVol(10) += Convert.ToInt32(lareaHarv / 10000 * volPerHa * 10)
                                ElseIf cResultant(i).cStand.cReForest(0).Silvi = eSilv.ClearcutSame And (cResultant(i).cStand.cExForest.YieldType = eYieldType.NSR Or cResultant(i).cStand.cExForest.YieldType = eYieldType.NC) Then
                                    'set to do not harvest for an NSR or NC
                                    ColArea(10) += lareaHarv
                                    ColCount(10) += 1
                                    ColVol(10) += Convert.ToInt32(lareaHarv / 10000 * volPerHa * 10)
                                Else
                                    'or does not meet minimum requirements
                                    'if the item is null then the constraint is not met and therefore cannot be harvest for minage; minvolha; or minDBH
                                    Dim mhage As Integer
                                    If cResultant(i).cStand.HarvestAge = -1 Then
                                        mhage = CalcMinHarvestAge(cResultant(i).cStand.cExForest, cResultant(i).cStand.cExYield, 80)
                                    Else
                                        mhage = cResultant(i).cStand.HarvestAge
                                    End If

                                    If mhage >= 999 Then

                                        ColArea(9) += lareaHarv
                                        ColCount(9) += 1
                                        ColVol(9) += Convert.ToInt32(lareaHarv / 10000 * volPerHa * 10)
                                    Else

                                        'item used to calculate THLB values
                                        For cID As Integer = 0 To cClassifiers.GetUpperBound(0)
                                            ' Only THLB area counts toward the classifier items'
                                            ' AreaInc shown in the Volume report.
                                            cClassifiers(cID).cItems(cClassifiers(cID).ResultantItemID(i)).AreaInc += lareaHarv
                                        Next cID

                                        'otherwise we are left with polygons that can be harvested
                                        ColArea(11) += lareaHarv
                                        ColCount(11) += 1
                                        ColVol(11) += Convert.ToInt32(lareaHarv / 10000 * volPerHa * 10)
                                    End If
                                End If

                                With cReportInput(inputRow)
                                    .AreaInc = (System.Math.Round(lareaInc / 10000, 4)).ToString("#,0.0###")
                                End With

                                maxAreaInfo(2) += System.Math.Round(lareaInc / 10000, 4)
                                maxAreaInfo(4) += System.Math.Round(System.Math.Round(lareaInc / 10000, 4) * volPerHa, 1)

                            Else
                                'polygons with missing yields
                                ColArea(7) += lareaInc
                                ColCount(7) += 1
                                ColVol(7) += Convert.ToInt32(lareaInc * volPerHa / 10000 * 10)
                            End If
                        End If

                    End If
                End If
            End If
        Next i

        ' Adds an Input row, with ResID -2, for each non-zero FMLB area total; index 0 is labelled
        ' Excluded.
        For i As Integer = 0 To cFMLBAreas.GetUpperBound(0)
            If cFMLBAreas(i) > 0 Then
                inputRow += 1
                cReportInput(inputRow) = New clsReportInput
                With cReportInput(inputRow)

                    ReDim .Classif(cClassifiers.GetUpperBound(0))
                    If i = 0 Then
                        .Name = "Excluded"
                    Else
                        .Name = "FMLB " & grpFMLB.cItems(i).Name
                    End If
                    .AreaGross = cFMLBAreas(i).ToString("#,#0.0##")
                    .AreaInc = "0.0"
                    .AreaNet = "0.0"
                    .VolHa = "0.0"
                    .VolGross = "0.0"
                    .VolNet = "0.0"
                    .ResID = -2
                End With
            End If
        Next i

        'add the totals row
        inputRow += 1
        ' Trims the array to the rows used, then puts the Total row (ResID -3) last, which
        ' UpdateHarvestReport shows in bold.
        ReDim Preserve cReportInput(inputRow)
        cReportInput(inputRow) = New clsReportInput
        With cReportInput(inputRow)
            ReDim .Classif(cClassifiers.GetUpperBound(0))
            .Name = "Total"
            .AreaGross = maxAreaInfo(0).ToString("#,0.0###")
            .AreaNet = maxAreaInfo(1).ToString("#,0.0###")
            .AreaInc = (maxAreaInfo(2)).ToString("#,0.0###")
            .VolGross = maxAreaInfo(5).ToString("#,0.0")
            .VolNet = (maxAreaInfo(3)).ToString("#,0.0")
            .VolHa = (maxAreaInfo(3) / maxAreaInfo(2)).ToString("#,0.0")
            .ResID = -3
            cProject.ReportAreaGross = (ColArea(0) / 10000).ToString("#,0.0")
            cProject.ReportAreaNet = (ColArea(4) / 10000).ToString("#,0.0")
            cProject.ReportAreaInc = (ColArea(11) / 10000).ToString("#,0.0")
        End With
        'now add the default rows
        ReDim cReportArea(ColArea.GetUpperBound(0) + cTHLB.GetUpperBound(0) + 1)

        Dim aIndex As Integer = -1
        For i As Integer = 0 To ColArea.GetUpperBound(0)
            aIndex += 1
            cReportArea(aIndex) = New clsReportArea(ColNames(i), ColArea(i), ColVol(i), ColCount(i), ColBold(i) = 1, ColIndent(i), colUnderline(i))
            ' After row 1, the breakdown by FMLB item 1 onward is inserted and its last row
            ' underlined. An FMLB total row built from item 0 follows, styled like the first row.
            If i = 1 Then
                For j As Integer = 1 To cTHLB.GetUpperBound(0)
                    aIndex += 1
                    cReportArea(aIndex) = New clsReportArea("- " & grpFMLB.ItemNames(j), cTHLB(j), 0, cTHLBc(j), False, 1, 0)
                Next j
                cReportArea(aIndex).Underline = 1
                aIndex += 1
                cReportArea(aIndex) = New clsReportArea("= FMLB (forest management landbase)", cTHLB(0), cTHLBvol, cTHLBc(0), ColBold(0) = 1, ColIndent(0), colUnderline(0))
            End If
        Next i

        'count the rows of the volume report
        Dim aID As Integer = -1

        'clear the item total arrays

        For iType As Integer = 0 To cClassifiers.GetUpperBound(0)
            With cClassifiers(iType)
                For iItem As Integer = 0 To .cItems.GetUpperBound(0)
                    ' aID counts one row per classifier item plus one Total row per classifier;
                    ' for example, classifiers with 3 and 2 items give 7 rows, indexed 0 to 6.
                    aID += 1

                    .cItems(iItem).HarvTotVol = 0
                    .cItems(iItem).HarvDecVol = 0
                Next iItem

            End With
            aID += 1
        Next iType

        Dim TotY1, TotY2 As Double


        'fill the item arrays to represent each of the options of the current classifiers
        TotY1 = 0
        TotY2 = 0

        ' Each polygon row's harvested volume is credited to its item in every classifier and to
        ' the grand totals TotY1 and TotY2.
        For p As Integer = 0 To cReportPoly.GetUpperBound(0)
            Dim ResID As Integer = cReportPoly(p).ResID
            For cfr As Integer = 0 To cClassifiers.GetUpperBound(0)
                With cClassifiers(cfr)
                    Dim iItem As Integer = .ResultantItemID(ResID)
                    .cItems(iItem).HarvTotVol += cReportPoly(p).HarvTotVol
                    .cItems(iItem).HarvDecVol += cReportPoly(p).HarvDecVol
                End With
            Next cfr

            TotY1 += cReportPoly(p).HarvTotVol
            TotY2 += cReportPoly(p).HarvDecVol
        Next p


        ReDim cReportVolume(aID)
        'now add the elements
        aID = -1
        For iType As Integer = 0 To cClassifiers.GetUpperBound(0)
            For iItem As Integer = 0 To cClassifiers(iType).cItems.GetUpperBound(0)
                aID += 1
                cReportVolume(aID) = New clsReportVolume
                With cReportVolume(aID)
                    .ClassName = cClassifiers(iType).Name
                    .Item = cClassifiers(iType).cItems(iItem).Name

                    .AreaGross = (cClassifiers(iType).cItems(iItem).AreaGross / 10000).ToString("#,0.0")
                    .AreaNet = (cClassifiers(iType).cItems(iItem).AreaNet / 10000).ToString("#,0.0")
                    .AreaInc = (cClassifiers(iType).cItems(iItem).AreaInc / 10000).ToString("#,0.0")

                    .VolConifer = (cClassifiers(iType).cItems(iItem).HarvTotVol - cClassifiers(iType).cItems(iItem).HarvDecVol).ToString("#,0")
                    .VolDeciduous = (cClassifiers(iType).cItems(iItem).HarvDecVol).ToString("#,0")
                    .VolTotal = (cClassifiers(iType).cItems(iItem).HarvTotVol).ToString("#,0")
                    If cProject.ConiferOnly Then
                        ' Per-year volume is the horizon total divided by PlanningHorizon,
                        ' counting conifer volume only when the project is conifer-only.
                        .VolPerYear = ((cClassifiers(iType).cItems(iItem).HarvTotVol - cClassifiers(iType).cItems(iItem).HarvDecVol) / cProject.PlanningHorizon).ToString("#,0.0")
                    Else
                        .VolPerYear = ((cClassifiers(iType).cItems(iItem).HarvTotVol) / cProject.PlanningHorizon).ToString("#,0.0")
                    End If

                End With
            Next
            'add the total section

            aID += 1
            cReportVolume(aID) = New clsReportVolume
            With cReportVolume(aID)
                .ClassName = cClassifiers(iType).Name
                .Item = "Total"

                ' Each classifier's Total row repeats the landbase totals and the grand harvest
                ' totals, so every group ends with the same figures.
                .AreaGross = (ColArea(0) / 10000).ToString("#,0.0")
                .AreaNet = (ColArea(4) / 10000).ToString("#,0.0")
                .AreaInc = (ColArea(11) / 10000).ToString("#,0.0")

                .VolConifer = (TotY1 - TotY2).ToString("#,0")
                .VolDeciduous = (TotY2).ToString("#,0")
                .VolTotal = (TotY1).ToString("#,0")
                If cProject.ConiferOnly Then
                    .VolPerYear = ((TotY1 - TotY2) / cProject.PlanningHorizon).ToString("#,0.0")
                Else
                    .VolPerYear = (TotY1 / cProject.PlanningHorizon).ToString("#,0.0")
                End If

            End With
        Next iType


    End Sub
    '----------------------------------------------------------------------------------------------------------------------
    Friend Sub CreateReportSkipped()
        'report that shows the polygons that do not meet the minimum requirements or where silviculture system is DoNotHarvest
        '----------------------------------------------------------------------------------------------------------------------
        Dim skipped(cResultant.GetUpperBound(0)) As Integer
        ' Lists each non-deleted, included polygon that has no cReportPoly row, with a reason
        ' tested in order. The reasons are DoNotHarvest with its stated reason, a same-yield
        ' clearcut on an NC or NSR stand, no valid minimum harvest age, or otherwise the horizon
        ' ending first. A Total row adds up their included area in hectares.
        Dim TotArea As Integer

        ReDim cReportSkipped(-1)

        For i As Integer = 0 To cResultant.GetUpperBound(0)
            skipped(i) = 0
        Next i

        'count the polygons that were harvested
        For i As Integer = 0 To cReportPoly.GetUpperBound(0)
            ' Counts report rows per polygon; any count above 0 means the polygon was cut at some
            ' point.
            skipped(cReportPoly(i).ResID) += 1
        Next i

        'now add the items not harvested
        TotArea = 0
        For ResID As Integer = 0 To cResultant.GetUpperBound(0)
            ' calcIncludeFactor > 0 limits the list to polygons inside the FMLB that keep some
            ' included area.
            If skipped(ResID) = 0 AndAlso cResultant(ResID).Deleted = False AndAlso calcIncludeFactor(ResID) > 0 Then
                'determine if the polygon is missed due to Do Not Harvest or Minimum Not met
                Dim sMissed As String = "Simulation completed prior To this polygon being harvested"
                If cResultant(ResID).cStand.cReForest(0).Silvi = eSilv.DoNotHarvest Then
                    sMissed = "Don't harvest: " & cResultant(ResID).cStand.cReForest(0).NoHarvReason
                ElseIf cResultant(ResID).cStand.cReForest(0).Silvi = eSilv.ClearcutSame AndAlso cResultant(ResID).cStand.cExForest IsNot Nothing AndAlso cResultant(ResID).cStand.cExForest.YieldType = eYieldType.NC Then
                    'set to do not harvest for an NC
                    sMissed = "NC without Reforest"
                ElseIf cResultant(ResID).cStand.cReForest(0).Silvi = eSilv.ClearcutSame AndAlso cResultant(ResID).cStand.cExForest IsNot Nothing AndAlso cResultant(ResID).cStand.cExForest.YieldType = eYieldType.NSR Then
                    'set to do not harvest for an NSR
                    sMissed = "NSR without Reforest"

                Else
                    Dim mhage As Integer
                    If cResultant(ResID).cStand.HarvestAge = -1 Then
                        mhage = CalcMinHarvestAge(cResultant(ResID).cStand.cExForest, cResultant(ResID).cStand.cExYield, 80)
                    Else
                        mhage = cResultant(ResID).cStand.HarvestAge
                    End If

                    If mhage >= 999 Then
                        sMissed = "Harvest Parameters not met"
                    End If
                End If

                ReDim Preserve cReportSkipped(cReportSkipped.GetUpperBound(0) + 1)
                cReportSkipped(cReportSkipped.GetUpperBound(0)) = New clsReportSkipped(GetColumn(ResID, eColumn.SECTIONresultantoutput, False, False), sMissed, (cResultant(ResID).calcArea(eArea.Inc) / 10000).ToString("#,0.0"))
                TotArea += cResultant(ResID).calcArea(eArea.Inc)
            End If
        Next ResID
        ReDim Preserve cReportSkipped(cReportSkipped.GetUpperBound(0) + 1)
        cReportSkipped(cReportSkipped.GetUpperBound(0)) = New clsReportSkipped("Total", "", (TotArea / 10000).ToString("#,0.0"))
    End Sub
    '----------------------------------------------------------------------------------------------------------------------
    Friend Sub CreateReportIssues()
        'report year if issues occur with harvesting
        '----------------------------------------------------------------------------------------------------------------------
        Dim GrowYear As Integer = Now.Year
        If cProject.ProjectBaseYear <> -1 Then GrowYear = cProject.ProjectBaseYear

        ' Collapses consecutive years with the same issue into one row named "start to end". The
        ' end is the first year without that issue, or the last year slot when the run reaches the
        ' horizon. Example: base year 2025 and issues in slots 5 to 7 give "2030 to 2033". A
        ' change straight from one issue to another closes the first row and opens a new one. The
        ' text is the eIssue name.
        ReDim cReportIssues(-1)

        Dim lastIssue As eIssue = eIssue.none

        For i As Integer = 0 To cReportYear.GetUpperBound(0)
            With cReportYear(i)
                If .Issue <> lastIssue Then
                    If lastIssue <> 0 Then
                        cReportIssues(cReportIssues.GetUpperBound(0)).name &= " " & (GrowYear + i).ToString("0")
                        lastIssue = eIssue.none
                    End If

                    If .Issue <> 0 Then
                        lastIssue = .Issue
                        ReDim Preserve cReportIssues(cReportIssues.GetUpperBound(0) + 1)
                        cReportIssues(cReportIssues.GetUpperBound(0)) = New clsReportInfo((GrowYear + i).ToString("0") & " to", .Issue.ToString)
                    End If
                End If
            End With
        Next i

        If lastIssue <> 0 Then
            cReportIssues(cReportIssues.GetUpperBound(0)).name &= " " & (GrowYear + cReportYear.GetUpperBound(0)).ToString("0")
        End If

    End Sub
    '----------------------------------------------------------------------------------------------------------------------
    Friend Sub CreateReportPriority()
        'list the general priorities
        '----------------------------------------------------------------------------------------------------------------------
        ReDim cReportPriority(-1)

        ' One row per in-use priority, showing its rule as base value + n * factor, which is how
        ' CalcPriority adds each term.
        For i As Integer = 0 To cPriority.GetUpperBound(0)
            With cPriority(i)
                If .InUse Then
                    ReDim Preserve cReportPriority(cReportPriority.GetUpperBound(0) + 1)
                    cReportPriority(cReportPriority.GetUpperBound(0)) = New clsReportInfo(.ToString, .dBaseValue.ToString("0") & " + n * " & .dFactor.ToString("0"))
                End If
            End With
        Next i

    End Sub
    '----------------------------------------------------------------------------------------------------------------------
    Friend Sub CreateReportOrder()
        'list the generated Order as it is about to be run
        '----------------------------------------------------------------------------------------------------------------------
        ReDim cReportOrder(-1)

        ' Lists OrderID in order, skipping polygons set to DoNotHarvest. The numbers keep each
        ' polygon's position in OrderID, so skipped polygons leave gaps.
        For i As Integer = 0 To OrderID.GetUpperBound(0)

            If cResultant(OrderID(i)).cStand.cReForest(0).Silvi <> eSilv.DoNotHarvest Then
                ReDim Preserve cReportOrder(cReportOrder.GetUpperBound(0) + 1)
                cReportOrder(cReportOrder.GetUpperBound(0)) = New clsReportInfo((i + 1).ToString, GetColumn(OrderID(i), eColumn.SECTIONresultantoutput, False, False))
            End If
        Next i

    End Sub
    '----------------------------------------------------------------------------------------------------------------------
    Friend Sub CreateReportConstraints()
        'create the constraint report
        '----------------------------------------------------------------------------------------------------------------------
        Dim i, j As Integer, PerUsed, MinPer As Double, MinAge As Integer

        ' For each in-use constraint, reports the lowest share AreaC/AreaT over the year slots and
        ' the first year it occurred. A share never below 1 shows 100%, except for Exclude and
        ' NetDown constraints, which get no text.
        Dim GrowYear As Integer = Now.Year
        If cProject.ProjectBaseYear <> -1 Then GrowYear = cProject.ProjectBaseYear

        ReDim cReportConstraints(-1)

        For i = 0 To cConstraints.GetUpperBound(0)
            With cConstraints(i)
                'calc percent used for each constraints
                MinPer = 1
                MinAge = 0
                For j = 0 To cReportYear.GetUpperBound(0)
                    PerUsed = .AreaC(j) / .AreaT
                    ' The strict < keeps the earliest year when the minimum repeats.
                    If PerUsed < MinPer Then
                        MinPer = PerUsed
                        MinAge = j
                    End If
                Next j

                If .InUse Then

                    ReDim Preserve cReportConstraints(cReportConstraints.GetUpperBound(0) + 1)
                    cReportConstraints(cReportConstraints.GetUpperBound(0)) = New clsReportInfo(.ToString, "")

                    If MinPer < 1 Then
                        cReportConstraints(cReportConstraints.GetUpperBound(0)).text = MinPer.ToString("0.0%") & " at year " & (GrowYear + MinAge).ToString("0")
                    ElseIf Not (.eType = eConstraint.Exclude Or .eType = eConstraint.NetDown) Then
                        cReportConstraints(cReportConstraints.GetUpperBound(0)).text = ("100%")
                    End If

                End If
            End With
        Next i
    End Sub
    '----------------------------------------------------------------------------------------------------------------------
    Friend Sub CreateReportInfo()
        'create a list of general information
        '----------------------------------------------------------------------------------------------------------------------
        Dim p As Integer, c As clsProject

        ' Fills up to 101 name/value rows in display order and trims the array to the rows used at
        ' the end; names starting with # become bold headings in UpdateHarvestReport. The summary
        ' areas come from CreateAreaVolumeSummary, so that routine should run first.
        ReDim cReportInfo(100)
        p = -1

        c = cProject

        c.ReportDate = Now
        ' The invariant culture keeps the month name and AM/PM text fixed whatever the machine's
        ' regional settings.
        p += 1 : cReportInfo(p) = New clsReportInfo("Date", c.ReportDate.ToString("MMMM d, yyyy - h:mm tt", Globalization.DateTimeFormatInfo.InvariantInfo))
        ' Backslashes in the file path are doubled in the shown text.
        p += 1 : cReportInfo(p) = New clsReportInfo("Woodlot File", c.SavedFilename.Replace("\", "\\"))
        p += 1 : cReportInfo(p) = New clsReportInfo("Harvest Rate", Format(c.AAC, "#,##0") & " m³/year")
        p += 1 : cReportInfo(p) = New clsReportInfo("Tenure", c.Tenure.Trim)
        p += 1 : cReportInfo(p) = New clsReportInfo("Company Name", c.CompanyName.Trim)
        p += 1 : cReportInfo(p) = New clsReportInfo("User Name", c.UserName.Trim)
        p += 1 : cReportInfo(p) = New clsReportInfo("Scenario Number", c.ScenarioNumber.Trim)
        p += 1 : cReportInfo(p) = New clsReportInfo("Forest District", c.ForestDist.Trim)

        p += 1 : cReportInfo(p) = New clsReportInfo("#Model Information", "")
        p += 1 : cReportInfo(p) = New clsReportInfo("Woodlot Version", VersionWoodlot)
        p += 1 : cReportInfo(p) = New clsReportInfo("VDYP Version", VersionVDYP)
        p += 1 : cReportInfo(p) = New clsReportInfo("TIPSY Version", VersionTIPSY)
        p += 1 : cReportInfo(p) = New clsReportInfo("SIndex Version", VersionSINDEX)

        p += 1 : cReportInfo(p) = New clsReportInfo("#Summary", "")
        p += 1 : cReportInfo(p) = New clsReportInfo("Total Area", c.ReportAreaGross & " ha")
        p += 1 : cReportInfo(p) = New clsReportInfo("Net Area", c.ReportAreaNet & " ha")
        p += 1 : cReportInfo(p) = New clsReportInfo("THLB Area", c.ReportAreaInc & " ha")
        p += 1 : cReportInfo(p) = New clsReportInfo("LRSY", c.LRSY.ToString("#,0") & " m³/year")
        p += 1 : cReportInfo(p) = New clsReportInfo("Existing Forest cMAI", (c.AvgMAIx100 / 100).ToString("0.00") & " m³/ha/year")

        p += 1 : cReportInfo(p) = New clsReportInfo("#Woodlot Settings", "")
        p += 1 : cReportInfo(p) = New clsReportInfo("Coast/Interior", c.CoastInterior.ToString)

        If Not c.DefaultUtilizationFile Is Nothing Then
            p += 1 : cReportInfo(p) = New clsReportInfo("Default VDYP Utilization", c.DefaultUtilizationFile.ToString)
        End If

        If c.DefaultBEC Is Nothing Then
            p += 1 : cReportInfo(p) = New clsReportInfo("Default BEC", "n/a")
        Else
            p += 1 : cReportInfo(p) = New clsReportInfo("Default BEC", c.DefaultBEC.desc)
        End If

        p += 1 : cReportInfo(p) = New clsReportInfo("Minimum Harvest Age", c.MinCutAge.ToString & " years")
        ' Project values stored ×10 or ×100 are divided back for display; for example, a
        ' MinCutDBHx10 of 120 shows as 12 cm.
        p += 1 : cReportInfo(p) = New clsReportInfo("Minimum Harvest Diameter", (c.MinCutDBHx10 / 10).ToString("0") & " cm")
        p += 1 : cReportInfo(p) = New clsReportInfo("Minimum Harvest Vol/ha", (c.MinCutVolx10 / 10).ToString("0") & " m³/ha")
        p += 1 : cReportInfo(p) = New clsReportInfo("Default TIPSY OAF1", (c.OAF1 / 100).ToString("0.00"))
        ' A negative OAF2 is set to -2 on the project itself, and the sOldDWB text is shown
        ' instead of a number.
        If c.OAF2 < 0 Then
            c.OAF2 = -2
            p += 1 : cReportInfo(p) = New clsReportInfo("Default TIPSY OAF2", sOldDWB)
        Else
            p += 1 : cReportInfo(p) = New clsReportInfo("Default TIPSY OAF2", (c.OAF2 / 100).ToString("0.00"))
        End If
        p += 1 : cReportInfo(p) = New clsReportInfo("P.C. Adjustment Factor", (c.PCAF / 100).ToString("0.00"))
        p += 1 : cReportInfo(p) = New clsReportInfo("P.C. Minimum Vol/Ha", c.PCMinVolHa.ToString("0") & " m³/ha")


        p += 1 : cReportInfo(p) = New clsReportInfo("Planning Horizon", c.PlanningHorizon.ToString("0") & " years")
        Dim GrowYear As Integer = Now.Year
        If cProject.ProjectBaseYear <> -1 Then GrowYear = cProject.ProjectBaseYear

        p += 1 : cReportInfo(p) = New clsReportInfo("Base Year", GrowYear.ToString("0"))

        c = Nothing
        ReDim Preserve cReportInfo(p)
    End Sub
    '-------------------------------------------------------------------------------------------------------------------------
    Public Class clsReportPoly
        'the variables that appear on the polygon report (over the entire horizon)
        '-------------------------------------------------------------------------------------------------------------------------
        Friend ResID As Integer
        ''' <summary>
        ''' One row per continuous run of cuts on one polygon. AddReportPoly sets YearFrom, and
        ''' UpdateReport moves YearTo forward while the same row keeps receiving cuts.
        ''' </summary>
        Friend YearFrom As Integer 'start year
        Friend YearTo As Integer
        ''' <summary>
        ''' Totals over the whole run; HarvArea is in units where 10000 make a hectare.
        ''' </summary>
        Friend HarvTotVol, HarvDecVol, HarvArea As Double    'areas that are harvested in this year
        Friend Rotation As Integer 'rotation
        Friend Method As eMethod
        Friend Priority As Double
        Friend Age As Integer
        ''' <summary>
        ''' DBH and volume are stored as integers scaled by 10 and by 100; UpdateHarvestReport
        ''' divides them back.
        ''' </summary>
        Friend DBH10 As Integer
        Friend Vol100 As Integer
        Friend VolMethod() As Double

        Public Sub New()
            ReDim VolMethod(8) 'one entry for each harvest method
        End Sub
    End Class

    '-------------------------------------------------------------------------------------------------------------------------
    Public Class clsReportInfo
        'info that needs to be reported in a two column form of text
        '-------------------------------------------------------------------------------------------------------------------------
        Friend name, text As String

        Public Sub New(ByVal sName As String, ByVal sText As String)
            ' Both values are trimmed on entry, so padded text never reaches the list view.
            name = sName.Trim
            text = sText.Trim
        End Sub
    End Class

    '-------------------------------------------------------------------------------------------------------------------------
    Public Class clsReportSkipped
        'info that needs to be reported in a three column form of text
        '-------------------------------------------------------------------------------------------------------------------------
        Friend name, text, area As String
        Public Sub New(ByVal sName As String, ByVal sText As String, ByVal sArea As String)
            name = sName.Trim
            text = sText.Trim
            area = sArea.Trim

        End Sub
    End Class
    '-------------------------------------------------------------------------------------------------------------------------
    Public Class clsReportVolume
        'the elements that are contained in the volume report
        '-------------------------------------------------------------------------------------------------------------------------
        Friend ClassName As String = ""
        Friend Item As String = ""
        Friend AreaGross As String = ""
        Friend AreaNet As String = ""
        Friend AreaInc As String = ""
        Friend VolTotal As String = ""
        Friend VolDeciduous As String = ""
        Friend VolConifer As String = ""
        Friend VolPerYear As String = ""

    End Class
    '-------------------------------------------------------------------------------------------------------------------------
    Public Class clsReportInput
        'inputs that are helpful in displaying the data used to derive the output
        '-------------------------------------------------------------------------------------------------------------------------
        Friend Name As String = ""
        Friend AreaGross As String = ""
        Friend AreaNet As String = ""
        Friend AreaInc As String = ""
        Friend Age As String = ""
        Friend FCLabel As String = ""
        Friend VolHa As String = ""
        Friend VolGross As String = ""
        Friend VolNet As String = ""
        Friend Classif() As String = {}
        Friend Silvi As String = ""
        Friend ResID As Integer = -1

    End Class
    '-------------------------------------------------------------------------------------------------------------------------
    Public Class clsReportArea
        'the report of the areas used in the model
        '-------------------------------------------------------------------------------------------------------------------------
        Friend Name As String = ""
        Friend Area As String = ""
        Friend Volume As String = ""
        Friend Count As String = ""
        Friend Indent As Integer = 0
        Friend Bold As Boolean = False
        Friend Underline As Integer = 0
        Public Sub New(ByVal itm() As String)
            ' Builds a row from a string array. The name is always set, and area and count are set
            ' when present. The style flags are read only when at least six items are given, with
            ' volume as the seventh item.
            Name = itm(0)
            If itm.GetUpperBound(0) >= 1 Then Area = itm(1)
            If itm.GetUpperBound(0) >= 2 Then Count = itm(2)
            If itm.GetUpperBound(0) >= 5 Then
                Bold = Convert.ToBoolean(itm(3))
                Indent = Convert.ToInt32(itm(4))
                Underline = Convert.ToInt32(itm(5))
            End If
            If itm.GetUpperBound(0) >= 6 Then Volume = itm(6)
        End Sub
        Public Sub New(ByVal sName As String, ByVal iArea As Integer, ByVal iVolume As Integer, ByVal iCount As Integer, Optional ByVal bBold As Boolean = False, Optional ByVal iIndent As Integer = 0, Optional ByVal iUnderline As Integer = 0)
            ' Numeric form: area units are turned into hectares and tenths of volume into whole
            ' units; for example, area 25000 and volume 5000 show as 2.5 and 500.0.
            Name = sName.Trim
            Volume = (iVolume / 10).ToString("#,#0.0")
            Count = iCount.ToString("0")
            Area = (iArea / 10000).ToString("0.0")
            Bold = bBold
            Indent = iIndent
            Underline = iUnderline
        End Sub
    End Class
    '-------------------------------------------------------------------------------------------------------------------------
    Public Class clsReportYear
        'the variables that appear only in the year report
        '-------------------------------------------------------------------------------------------------------------------------
        Friend ResID() As Integer = New Integer() {} 'Resultant array (List) of subreport (ID)
        ''' <summary>
        ''' Per-year harvest totals; ResID lists the polygons cut that year in order, with adjacent
        ''' repeats merged by AddReportYear.
        ''' </summary>
        Friend HarvTotVol As Double = 0
        Friend HarvDecVol As Double = 0
        Friend HarvArea As Double = 0
        ''' <summary>
        ''' Set by TestAAC when the year's volume couldn't be fully cut, and left at 0 otherwise.
        ''' </summary>
        Friend Issue As eIssue
        Friend VolMethod() As Double

        Public Sub New()
            ReDim VolMethod(8) 'one entry for each harvest method
        End Sub
    End Class
    '-------------------------------------------------------------------------------------------------------------------------
    Public Class clsHarvest
        '-------------------------------------------------------------------------------------------------------------------------
        'a resultant that needs to be harvested
        '-------------------------------------------------------------------------------------------------------------------------
        Friend ResID As Integer
        Friend cYield As clsYield
        Friend Established0 As Integer 'Date record was established 
        ''' <summary>
        ''' Calendar year from which the entry can be cut, except for undated entries, where it
        ''' stays an age. ChooseHarvest skips the entry while this is later than the current year.
        ''' </summary>
        Friend MinHarvestYear As Integer
        ''' <summary>
        ''' NetDownArea is reserved and never cut. RoadArea is cut first and shrinks as it is
        ''' cleared. UnHarvestedArea is what remains to cut and reaches 0 when the entry is
        ''' finished.
        ''' </summary>
        Friend NetDownArea As Integer
        Friend RoadArea As Integer
        Friend UnHarvestedArea As Integer
        Friend HarvestedArea As Integer
        ''' <summary>
        ''' 1 for entries from SetupHarvest; AddHarvest adds 1 for each regrowth entry, and
        ''' CalcPriority uses tmpOrder only on rotation 1.
        ''' </summary>
        Friend Rotation As Integer
        Friend Method As eMethod = eMethod.Clearcut
        Friend NextPart As Integer = -1
        ''' <summary>
        ''' Score stored by ChooseHarvest when the entry is chosen, and shown in the polygon report.
        ''' </summary>
        Friend CalcPriority As Double = 0
    End Class
End Module
