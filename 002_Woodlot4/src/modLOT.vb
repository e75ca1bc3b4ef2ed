' Imports a binary .LOT file into the global project state (cProject, cResultant, cGlobalForest,
' cConstraints, cPriority). LoadLOT reads the stream strictly front to back, so every reader here
' must consume exactly the bytes of its record, including fields it throws away. It reads the
' header and settings into cProject and into this module's yield-table axis fields, then calls
' LoadPolygon once per polygon. Each polygon builds VDYP, TIPSY or NC/NSR forest models. Next come
' the constraint settings, a sort ranking, per-polygon VDYP tables with per-species volumes, TIPSY
' tables and scheduling data. The file version decides whether yield rows are stored as Int16 or
' as scaled Single values.
Option Compare Text

Module modLOT
    ''' <summary>
    ''' Yield-table axes, set by LoadSettings and read later by LoadLOT. The V fields drive the VDYP
    ''' table section and the T fields drive the TIPSY section. LoadSettings must therefore run
    ''' before any table rows are read.
    ''' </summary>
    Private Tmin As Integer
    Private Tmax As Integer
    Private Tinc As Integer
    ''' <summary>
    ''' A count is the highest row index, not a row count: Tcnt = 2 gives rows 0 to 2, three ages. A
    ''' value of -1 gives an empty table.
    ''' </summary>
    Private Tcnt As Integer
    Private Vmin As Integer
    Private Vmax As Integer
    Private Vinc As Integer
    Private Vcnt As Integer
    ''' <summary>
    ''' Reads ten fixed-width header fields in file order: six 32-wide text fields, two 16-wide text
    ''' fields, then two dates. No length prefixes are read, so the widths alone keep the following
    ''' settings block aligned.
    ''' </summary>
    Private Sub LoadHeader(ByRef fs As IO.BinaryReader)
        With cProject
            .ProgramVersion = ReadChars(fs, 32)
            .Tenure = ReadChars(fs, 32)
            .ForestDist = ReadChars(fs, 32)
            .CompanyName = ReadChars(fs, 32)
            .UserName = ReadChars(fs, 32)
            .ScenarioNumber = ReadChars(fs, 32)
            .VDYPversion = ReadChars(fs, 16)
            .TIPSYversion = ReadChars(fs, 16)
            .dCreatedOn = ReadDate(fs)
            .dLastModified = ReadDate(fs)
        End With
    End Sub
    ''' <summary>
    ''' Reads the settings block in its fixed layout, keeping a few values in cProject and the axis
    ''' fields and reading past the rest. The reads must stay in this exact order and width.
    ''' </summary>
    Private Sub LoadSettings(ByRef fs As IO.BinaryReader)
        With cProject
            ' PCAF is assigned again further down from a Single scaled by 100, so the value that
            ' remains is that later one; this Int16 read still has to happen to advance the
            ' stream.
            .RegenDelay = fs.ReadInt16()
            .PCAF = fs.ReadInt16()
            .PlanningHorizon = fs.ReadInt16()
            ' Keeps one decimal place as tenths: 2.5 becomes 25.
            .MinCutVolx10 = fs.ReadSingle() * 10
            .MinCutDBHx10 = fs.ReadSingle() * 10
            .MinCutAge = fs.ReadInt16()

            ' FixOAF receives the raw Int16 and its factor number, and its result is multiplied by
            ' 100.
            .OAF1 = FixOAF(fs.ReadInt16, 1) * 100
            .OAF2 = FixOAF(fs.ReadInt16, 2) * 100

            .PCperc = fs.ReadInt16()
            .PCNext = fs.ReadInt16()
            .PCAF = fs.ReadSingle() * 100.0

            ' These eleven values are read only to stay aligned with the file.
            fs.ReadInt16() 'target volume inc.
            fs.ReadInt16() 'less than 200m3 inc.
            fs.ReadSingle() 'target ht.
            fs.ReadInt16() 'less than 15m ht inc.
            fs.ReadInt16() 'greater than 15m ht inc.
            fs.ReadInt16() 'PS planting cost
            fs.ReadInt16() 'PS margin cost
            fs.ReadInt16() 'constraint ND
            fs.ReadInt16() 'constraint ht
            fs.ReadInt16() 'constraint age
            fs.ReadInt16() 'picture window

            ' On disk the axis values alternate between the V and T tables: max, max, min, min,
            ' inc, inc, cnt, cnt.
            Vmax = fs.ReadInt16()
            Tmax = fs.ReadInt16()
            Vmin = fs.ReadInt16()
            Tmin = fs.ReadInt16()
            Vinc = fs.ReadInt16()
            Tinc = fs.ReadInt16()
            Vcnt = fs.ReadInt16()
            Tcnt = fs.ReadInt16()

            .DisplayAge = fs.ReadInt16()

            ' Ten doubles (80 bytes) of spline data are skipped.
            fs.ReadDouble() 'target height spline
            fs.ReadDouble()
            fs.ReadDouble()
            fs.ReadDouble()
            fs.ReadDouble()
            fs.ReadDouble()
            fs.ReadDouble()
            fs.ReadDouble()
            fs.ReadDouble()
            fs.ReadDouble()
        End With
    End Sub
    ''' <summary>
    ''' Reads past 88 bytes (three Int16, twenty Int32, one Int16) and stores nothing. LoadLOT calls
    ''' it only for file versions 290 and above.
    ''' </summary>
    Private Sub LoadSettings2(ByRef fs As IO.BinaryReader)
        fs.ReadInt16() 'non-corrected vol choice
        fs.ReadInt16() 'Include soils. OBSOLETE
        fs.ReadInt16() 'co2
        Dim i As Integer
        For i = 0 To 19
            fs.ReadInt32()
        Next i
        fs.ReadInt16()
    End Sub
    Private Sub LoadSettings3(ByRef fs As IO.BinaryReader)
        'not implemented
    End Sub
    ''' <summary>
    ''' Reads one polygon record, creates its cResultant entry and returns that entry's index. Extra
    ''' fields are read only when Load3 is set. At the end, species arrays are trimmed and the net
    ''' area is calculated.
    ''' </summary>
    Friend Function LoadPolygon(ByRef fs As IO.BinaryReader, ByVal Load3 As Boolean) As Integer
        Dim i As Integer
        ' YearEstablished is this year minus the stored age. Example: base year 2020 and a stored
        ' age of 35 give 1985.
        Dim year As Integer = Now.Year
        If cProject.ProjectBaseYear <> -1 Then year = cProject.ProjectBaseYear
        Dim iResult As Integer = SetResultID(ReadString(fs, 12), "")

        Dim clsYMR As New clsForest
        Dim clsYMC As New clsForest
        Dim clsYMN As New clsForest

        ' Because the value is reset here, the none test below always passes. Each polygon
        ' therefore overwrites the project setting, and the last polygon read decides it.
        cProject.CoastInterior = eCstInt.none

        ' Three candidate models are built for every polygon. clsYMR is VDYP, clsYMC is TIPSY and
        ' clsYMN is NC or NSR. Only those chosen by the type codes below are attached and added to
        ' cGlobalForest.
        clsYMR.YieldType = eYieldType.VDYP
        clsYMR.FIPstart = True
        clsYMR.Imported = True
        clsYMC.YieldType = eYieldType.TIPSY
        clsYMC.Imported = True

        With cResultant(iResult)
            clsYMR.Owner = .cStand
            clsYMC.Owner = .cStand

            ' The stored area is multiplied by 10000: 2.5 becomes 25000.
            .GrossArea = fs.ReadSingle() * 10000.0 '2
            .cStand.YearEstablished = year - fs.ReadInt16 '2

            Dim tmpSng As Single = fs.ReadSingle() '4
            ' The threshold picks between the two utilization codes: 15 or more gives "17.5", and
            ' for example 12.5 gives "12.5".
            If tmpSng >= 15 Then '2
                clsYMR.UtilizCode = "17.5"
            Else
                clsYMR.UtilizCode = "12.5"
            End If

            ' Under Option Compare Text, lowercase "a" to "c" also select Coast. Any other code,
            ' including a blank, selects Interior.
            Dim tmpStr As String = ReadString(fs, 1) '1
            If cProject.CoastInterior = eCstInt.none Then
                Select Case tmpStr
                    Case "A", "B", "C" : cProject.CoastInterior = eCstInt.Coast
                    Case Else : cProject.CoastInterior = eCstInt.Interior
                End Select
            End If
            Dim SI2 As Single
            Dim domHt As Single
            With clsYMR
                ' This VDYP site index is read before the species data. A value of 99 is replaced
                ' by the later site index field (see below). It then becomes SiteIndexX10 or the
                ' reforest override.
                tmpSng = fs.ReadSingle() '4
                .RefAge = fs.ReadInt16
                .RefHeightx10 = fs.ReadInt16 * 10 '2
                ' A stored height of zero or less becomes -1 (no reference height).
                If .RefHeightx10 <= 0 Then .RefHeightx10 = -1
                .CrownClosure = fs.ReadInt16()  '2 CC
                fs.ReadInt16() '2 Ref yr yield is based
                ReadString(fs, 1) '1 Woody Biomass type
                .VAF = fs.ReadSingle '4 vaf
                ReadString(fs, 1) '1 Stand Part tree of interest code

                ' Six VDYP species slots are created. Empty codes still create objects, and the
                ' trimming loop at the end of this method removes them.
                ReDim .Species(5) '6
                For i = 0 To .Species.GetUpperBound(0)
                    .Species(i) = New clsSpecies(ReadString(fs, 2).Trim, 0, 0, True) '2
                Next i
                For i = 0 To .Species.GetUpperBound(0)
                    fs.ReadInt16() '2 Loreys height
                Next i
                For i = 0 To .Species.GetUpperBound(0)
                    .Species(i).Percent = fs.ReadInt16  '2 %
                Next i

                Dim siteIdx As Single = fs.ReadSingle '4 site index
                If tmpSng = 99 Then tmpSng = siteIdx

                ' SI2 is kept so that a TIPSY dominant height of 99 can fall back to it.
                SI2 = fs.ReadSingle '4
                ReadString(fs, 2) '2 Bec zone
                ReadString(fs, 3) '3 MLG BGC zone
                ReadString(fs, 1) '1 Sensitive ecosystem site series
            End With
            With clsYMC
                .Density = fs.ReadInt32
                .Thinned = fs.ReadInt32  '4
                If fs.ReadInt16 = 1 Then .Thin = True Else .Thin = False '2 Thinned
                fs.ReadInt16() '2
                ' Regen codes other than 0 and 1 leave Regen unchanged.
                Select Case fs.ReadInt16() '2 Regen code
                    Case 0 : .Regen = eRegen.Natural
                    Case 1 : .Regen = eRegen.Planted
                End Select

                .OAF1 = fs.ReadInt16()
                ' Values from 0 to 29 are turned into their complement: 15 becomes 85. Values of
                ' 30 or more, and negative values, are kept as they are.
                If .OAF1 > -1 AndAlso .OAF1 < 30 Then .OAF1 = 100 - .OAF1
                .OAF2 = fs.ReadInt16()
                If .OAF2 > -1 AndAlso .OAF2 < 30 Then .OAF2 = 100 - .OAF2


                ' Five TIPSY species slots are created, against six for VDYP.
                ReDim .Species(4) '10
                For i = 0 To .Species.GetUpperBound(0)
                    .Species(i) = New clsSpecies(ReadString(fs, 2).Trim, 0, 0, True) '2
                Next i
                For i = 0 To .Species.GetUpperBound(0)
                    .Species(i).Percent = fs.ReadInt16() '2
                Next i
                For i = 0 To .Species.GetUpperBound(0)
                    fs.ReadInt16() '2 decid
                Next i
                For i = 0 To .Species.GetUpperBound(0)
                    fs.ReadInt16() '2 pest resist
                Next i
                ' The dominant height of the first TIPSY species serves as the TIPSY site index.
                ' The heights of the other species are only read past.
                domHt = fs.ReadInt16() '2 dominant ht
                For i = 1 To .Species.GetUpperBound(0)
                    fs.ReadInt16() '2 Species 2,3,4,5 dominant ht

                Next i
                'read site index from VDYP but use TIPSY to support alternate s.i. methods
                If domHt = 99 Then domHt = SI2
            End With

            ' Exactly one reforestation entry is created, and every later access uses index 0.
            ReDim .cStand.cReForest(0) '2
            .cStand.cReForest(0) = New clsReForest()
            Select Case fs.ReadInt16() '2
                Case 0 : .cStand.cReForest(0).Silvi = eSilv.ClearcutSame
                Case 1 : .cStand.cReForest(0).Silvi = eSilv.PartialCut
            End Select
            .cStand.cReForest(0).PCPerc = fs.ReadInt16() '2
            .cStand.cReForest(0).PCNext = fs.ReadInt16() '2

            ' The stand and its reforestation entry each read their own harvest age.
            .cStand.HarvestAge = fs.ReadInt16() '2
            .cStand.cReForest(0).HarvestAge = fs.ReadInt16()

            Dim vdyp As Boolean = False '2
            Dim tips As Boolean = False
            Dim other As Boolean = False
            ' Existing-stand model code: 0 is VDYP, 1 is TIPSY, 2 is NC and 3 is NSR. For VDYP, a
            ' site index of 18.5 is stored as 185.
            Select Case fs.ReadInt16() '2
                Case 0 : vdyp = True : clsYMR.xRotation = 0 : .cStand.cExForest = clsYMR 'VDYP existing
                    .cStand.SiteIndexX10 = tmpSng * 10
                Case 1 : tips = True : clsYMC.xRotation = 0 : .cStand.cExForest = clsYMC 'TIPSY existing
                    .cStand.SiteIndexX10 = domHt * 10
                Case 2
                    other = True : clsYMN.YieldType = eYieldType.NC : .cStand.cExForest = clsYMN 'CBFM
                Case 3
                    other = True : clsYMN.YieldType = eYieldType.NSR : .cStand.cExForest = clsYMN 'NSR
            End Select

            ' The future model is attached only if it is not the same object as the existing one.
            ' So VDYP followed by VDYP leaves cReForest(0).cForest unset, with Silvi kept as read
            ' above.
            Select Case fs.ReadInt16 '2 Forest type 0 = vdyp 1=tipsy
                Case 0 ' VDYP
                    If .cStand.cExForest IsNot clsYMR Then
                        vdyp = True
                        clsYMR.xRotation = 1
                        .cStand.cReForest(0).cForest = clsYMR
                        .cStand.cReForest(0).Silvi = eSilv.ClearcutNew
                        .cStand.cReForest(0).SiteIndexOverrideX10 = tmpSng * 10
                    End If
                Case 1 ' TIPSY
                    If .cStand.cExForest IsNot clsYMC Then
                        tips = True
                        clsYMC.xRotation = 1
                        .cStand.cReForest(0).cForest = clsYMC
                        .cStand.cReForest(0).Silvi = eSilv.ClearcutNew
                        .cStand.cReForest(0).SiteIndexOverrideX10 = domHt * 10
                    End If
            End Select

            ' Each model that was used is appended to cGlobalForest, which must already be
            ' allocated because GetUpperBound is called on it. At most three models are added per
            ' polygon.
            If vdyp = True Then
                ReDim Preserve cGlobalForest(cGlobalForest.GetUpperBound(0) + 1)
                cGlobalForest(cGlobalForest.GetUpperBound(0)) = clsYMR
            End If
            If tips = True Then
                ReDim Preserve cGlobalForest(cGlobalForest.GetUpperBound(0) + 1)
                cGlobalForest(cGlobalForest.GetUpperBound(0)) = clsYMC
            End If
            If other = True Then
                ReDim Preserve cGlobalForest(cGlobalForest.GetUpperBound(0) + 1)
                cGlobalForest(cGlobalForest.GetUpperBound(0)) = clsYMN
            End If

            fs.ReadInt16() '2 Grow`2s
            fs.ReadInt16() '2 converts (ignore, assume no)
            ' The ranking stored here can be replaced by the sort list that LoadLOT reads later.
            .SortID = fs.ReadInt16() '2 ranking priority
            fs.ReadInt16() '2 hold
            ' Any positive hold value excludes the stand from harvest, whatever Silvi was set to
            ' above.
            If fs.ReadInt16() > 0 Then
                .cStand.cReForest(0).Silvi = eSilv.DontHarvest
                .cStand.cReForest(0).NoHarvReason = "Excluded in lot file"
            End If
            .Deleted = eDelete.none
            If fs.ReadInt16 = 1 Then .Deleted = eDelete.recycle '2 recycle


            fs.ReadInt16() '2 temp and permanent pink flags
            Dim grp As Integer = 0
            ' Ownership codes 0 to 3 map to classifier groups 1 to 4. Any other code gives group
            ' 0.
            Select Case fs.ReadInt16() '2 0=nothing, 1=woodlot, 2=range, 3=ppl
                Case 0 : grp = 1
                Case 1 : grp = 2
                Case 2 : grp = 3
                Case 3 : grp = 4
            End Select
            grpOwnership.SetClassifier(grp, iResult)

            .cStand.cReForest(0).RegenDelay = fs.ReadInt16()

            ' Included flags are read for all six VDYP slots, before the trimming below shortens
            ' the array.
            For i = 0 To clsYMR.Species.GetUpperBound(0)
                clsYMR.Species(i).Included = (fs.ReadInt16() = 1)
            Next i

            fs.ReadSingle() '4 SIMIND regen delay ht
            fs.ReadInt16() '2 SIMIND regen delay cc
            fs.ReadInt16() '2 SIMIND min utilization

            'alt site index information
            fs.ReadSingle() '4 Correlation
            fs.ReadSingle() '4 intercept
            fs.ReadSingle() '4 slope
            fs.ReadSingle() '4 range

            fs.ReadInt16() '2 not used
            fs.ReadInt16() '2 recovery factor

            ' Version 290 and later files carry this extended block, which adds TIPSY utilization,
            ' NC/NSR details and treatment settings.
            If Load3 Then
                .FutureRoadArea = fs.ReadSingle() * 10000.0 '2 roadinctransportation change here?

                ' TIPSY takes its utilization code from its own stored value, using the same 15
                ' threshold.
                If fs.ReadSingle >= 15 Then '2
                    clsYMC.UtilizCode = "17.5"
                Else
                    clsYMC.UtilizCode = "12.5"
                End If

                clsYMN.NSRRestockin = fs.ReadInt16() '2 Restock time (NSR)
                clsYMN.NCHarvIn = fs.ReadInt16() '2 Harvest in
                clsYMN.NCDesc = ReadString(fs, 32) '33 vol variable discription (CBFM)
                ' The CBFM volume is kept as tenths: 123.4 becomes 1234.
                clsYMN.NCVolHaX10 = fs.ReadSingle() * 10 '4 vol variable quantity (CBFM)
                clsYMN.NCDeciduous = fs.ReadInt16() '2 deciduous vol (CBFM)
                clsYMN.NCHeight = fs.ReadInt16() '2 Height (CBFM)
                For i = 0 To clsYMC.Species.GetUpperBound(0)
                    clsYMC.Species(i).GeneticWorth = fs.ReadInt16() '2
                Next i
                clsYMC.ComThin = (fs.ReadInt16() = 1) '2 Commercial thin
                clsYMC.CTStemha = fs.ReadInt16() '2 Commercial thin N
                clsYMC.CTHeight = fs.ReadSingle() '4 Commercial thin ht

                fs.ReadInt16() '2 clearcut thin
                fs.ReadInt16() '2 clearcut SPH
                fs.ReadInt16() '2 clearcut Height
                fs.ReadInt16() '2 Install PCT
                fs.ReadInt16() '2 PCT Height
                fs.ReadInt16() '2 PCT Stocking
                fs.ReadInt16() '2 PCT SPH
                fs.ReadInt16() '2 PCT CC
                clsYMC.Fert = (fs.ReadInt16() = 1) '2 Fert
                fs.ReadSingle() '4 Fert amount
                fs.ReadInt16() '2 Variable density
                clsYMC.FertAge = fs.ReadInt16 '2 Fert age
            End If

        End With

        ' Two trailing groups of 14 bytes each (five Int16 and one Single) are read past, whatever
        ' the polygon type.
        For i = 0 To 1
            fs.ReadInt16()
            fs.ReadInt16()
            fs.ReadInt16()
            fs.ReadInt16()
            fs.ReadInt16()
            fs.ReadSingle()
        Next i

        ' Each array is cut at the first slot with no SpecVRI, so any later slots are dropped even
        ' if they are filled. If slot 2 is empty, the array keeps slots 0 and 1. If slot 0 is
        ' empty, the array has no elements.
        For i = 0 To clsYMR.Species.GetUpperBound(0)
            With clsYMR.Species(i)
                If .SpecVRI Is Nothing Then
                    ReDim Preserve clsYMR.Species(i - 1)
                    Exit For
                End If
            End With
        Next i
        For i = 0 To clsYMC.Species.GetUpperBound(0)
            With clsYMC.Species(i)
                If .SpecVRI Is Nothing Then
                    ReDim Preserve clsYMC.Species(i - 1)
                    Exit For
                End If
            End With
        Next i

        ' The net area is calculated last, after the area and road fields are set.
        CalcNetArea(iResult)
        Return iResult
    End Function
    ''' <summary>
    ''' Rebuilds cConstraints as three entries (NetDown, HeightGT, AgeGT), each with ClassifierID
    ''' -1, and reads project harvest flags. The remaining fields are read only to keep alignment.
    ''' </summary>
    Friend Sub LoadCalc12(ByRef fs As IO.BinaryReader)
        fs.ReadInt16() ' option 0 --> used to be combine immature results in output
        ' iOpt is a bit mask: 1 selects NetDown, 2 HeightGT and 4 AgeGT. For example, 5 turns on
        ' NetDown and AgeGT.
        Dim iOpt As Integer = fs.ReadInt16
        ReDim cConstraints(2)
        Dim i As Integer
        For i = 0 To 2
            cConstraints(i) = New clsConstraint
            cConstraints(i).ClassifierID = -1
        Next i
        cConstraints(0).eType = eConstraint.NetDown
        cConstraints(0).InUse = (iOpt And 1) = 1
        cConstraints(1).eType = eConstraint.HeightGT
        cConstraints(1).InUse = (iOpt And 2) = 2
        cConstraints(2).eType = eConstraint.AgeGT
        cConstraints(2).InUse = (iOpt And 4) = 4

        cConstraints(0).percent = fs.ReadInt16 '2 min net down
        cConstraints(1).value = fs.ReadInt16 '2  minimum density
        cConstraints(2).value = fs.ReadInt16 '2 minimum total volume
        cConstraints(1).percent = fs.ReadInt16 '2  %global ht
        cConstraints(2).percent = fs.ReadInt16 '2 % global volume

        ' The two Int16 reads below only advance the stream.
        cProject.AAC = fs.ReadInt32 '4 aac
        fs.ReadInt32() '4 aac case to run
        fs.ReadInt16() '2 Type of guaranteed harvest
        cProject.AutoAAC = (fs.ReadInt16() = 1) '2 use aac flag
        fs.ReadInt16() '2 TSA flag
        fs.ReadInt16() '2 whardt flow
        ' cur opt would be the last val in scenario 8 alter 1
        fs.ReadInt16() '2 current default operational constraints selected
        fs.ReadInt16() '2 optimization type
        fs.ReadInt16() '2 Vol type
        cProject.DisablePC = (fs.ReadInt16() = 1) '2 DisablePC
        fs.ReadInt16() '2 NC case to run
        fs.ReadInt16() '2 NSR case to run
        fs.ReadInt16() '2 Single scenario number
        fs.ReadInt16() '2 Use single scenario number
    End Sub
    ''' <summary>
    ''' Reads past 402 bytes of scheduling data and keeps none of it: six Int16, one Double, two
    ''' Int16, then text fields of 122, 128 and 128 bytes.
    ''' </summary>
    Friend Sub LoadCalc3(ByRef fs As IO.BinaryReader)
        fs.ReadInt16() ' One for each min specie
        fs.ReadInt16()
        fs.ReadInt16()
        fs.ReadInt16()
        fs.ReadInt16()
        fs.ReadInt16() ' # min specie
        fs.ReadDouble() ' analysis number
        fs.ReadInt16() ' ischedok
        fs.ReadInt16() ' do future stands 'SCH optimization variable
        ReadString(fs, 122) 'ProjectTxt(2)
        ReadString(fs, 128) 'ProjectTxt(2)
        ReadString(fs, 128) 'ProjectTxt(2)
    End Sub
    ''' <summary>
    ''' Entry point for the import. The read order is: header, version and polygon count, settings,
    ''' polygons, constraints, sort list, VDYP tables, VDYP species volumes, TIPSY tables,
    ''' scheduling. After the file is closed, the priorities are converted to sort ordering.
    ''' </summary>
    Friend Sub LoadLOT(ByVal filename As String)

        ' A missing file only logs a warning, and project state is left untouched.
        If Not IO.File.Exists(filename) Then
            AddMsg("File not found: " & filename, eMsgTyp.warn, True)
            Exit Sub
        End If

        Dim fs As New IO.BinaryReader(IO.File.OpenRead(filename))
        Try

        LoadHeader(fs)

        ' The base year defaults to the file's creation year before PromptForBaseYear is called.
        ' LoadPolygon uses it to turn ages into establishment years.
        cProject.ProjectBaseYear = cProject.dCreatedOn.Year
        PromptForBaseYear()

        ' num is the last polygon index, not a count: 0 means one polygon, and any negative value
        ' means none.
        Dim ver As Integer = fs.ReadInt16
        Dim num As Integer = fs.ReadInt16

        If num < 0 Then
            AddMsg("This file contains no polygon information", eMsgTyp.err, True)
            fs.Close()
            Exit Sub
        End If

        Dim Load3 As Boolean = False

        ' A version of 290 or more adds the second settings block and the Load3 fields. A version
        ' from 200 to 289, for example 250, reads the basic settings only. Anything older is
        ' rejected before any polygon is read.
        Select Case ver
            Case Is >= 290
                LoadSettings(fs)
                LoadSettings2(fs)
                Load3 = True
            Case Is >= 200
                LoadSettings(fs)
            Case Else
                AddMsg("This lot file is too old to import, you can load it into Woodlot 3.2, save it, and then try reimporting!", eMsgTyp.err, True)
                fs.Close()
                Exit Sub

        End Select

        ' A count of -1 is allowed and means an empty table. Values below -1 stop the import after
        ' the polygons' settings are stored but before any polygon is created.
        If Vcnt < -1 OrElse Tcnt < -1 Then
            AddMsg("This file contains invalid yield table information", eMsgTyp.err, True)
            fs.Close()
            Exit Sub
        End If

        Dim i As Integer
        For i = 0 To num
            LoadPolygon(fs, Load3)
            cProject.tmpNumChanges += 1
        Next i
        LoadCalc12(fs)

        ' numsort is the last index of the ranking list, and earlier entries get higher SortIDs.
        ' For numsort = 2, the listed polygons get 2, 1 and 0. Indices outside cResultant are
        ' still read but are ignored.
        Dim numsort As Integer = fs.ReadInt16()
        If numsort > -1 Then
            For i = 0 To numsort
                Dim iRes As Integer = fs.ReadInt16()
                If iRes >= 0 AndAlso iRes <= cResultant.GetUpperBound(0) Then
                    cResultant(iRes).SortID = numsort - i
                End If
            Next i
        End If

        ' Scratch yield for polygons that have no model of the current type. Their rows still have
        ' to be read to stay aligned, and each such polygon overwrites the previous one's data
        ' here.
        Dim cForYield As New clsYield
        For polycnt As Integer = 0 To num
            With cResultant(polycnt).cStand
                Dim yc As clsYield
                Dim strBEC As String = MakeBEC(.BEC)
                ' The existing-stand VDYP model takes priority. Otherwise a future VDYP model is
                ' used, with its site index override, where -1 falls back to the stand's own site
                ' index.
                If .cExForest.YieldType = eYieldType.VDYP Then
                    AddYield(.cExForest, .cExYield, _
                        makeBECSIAGE(strBEC, .SiteIndexX10, .cExForest.RefAge, .cExForest.YieldType))
                    yc = .cExYield
                ElseIf (.cReForest(0).cForest IsNot Nothing) AndAlso _
                    (.cReForest(0).cForest.YieldType = eYieldType.VDYP) Then
                    Dim si As Integer = .cReForest(0).SiteIndexOverrideX10
                    If si = -1 Then si = .SiteIndexX10
                    AddYield(.cReForest(0).cForest, .cReForest(0).cYield, _
                        makeBECSIAGE(strBEC, si, .cReForest(0).cForest.RefAge, .cReForest(0).cForest.YieldType))
                    yc = .cReForest(0).cYield
                Else
                    yc = cForYield 'use temp yield
                End If

                With yc
                    .Header = "Imported from .LOT file"
                    ' The table read here is kept, as a custom table is, and shown as calculated.
                    .eStatus = eStatus.DoNotUpdate

                    ' Row ages step from Vmin by Vinc. Vmin = 10, Vinc = 10 and Vcnt = 2 give ages
                    ' 10, 20 and 30.
                    Dim yearinc As Integer = Vmin

                    .cSpecData = New clsSpecData(Vcnt) {}
                    For i = 0 To Vcnt
                        .cSpecData(i) = New clsSpecData
                        With .cSpecData(i)
                            .Age = yearinc
                            ' Version 290 and later rows hold three Int16 values plus a Single (10
                            ' bytes). Older rows hold four Singles (16 bytes) that are scaled
                            ' here.
                            If Load3 Then
                                .DBHx10 = fs.ReadInt16() '2
                                .VolumeTotx10 = fs.ReadInt16() '2
                                ' The stored height in tenths is multiplied by 10 to give
                                ' hundredths: 215 becomes 2150.
                                .Heightx100 = fs.ReadInt16() * 10 '2
                                fs.ReadSingle() '4 BA
                            Else
                                .DBHx10 = fs.ReadSingle() * 10 '4
                                .VolumeTotx10 = fs.ReadSingle() * 10 '4
                                .Heightx100 = fs.ReadSingle() * 100 '4
                                fs.ReadSingle() '4 BA
                            End If
                        End With
                        yearinc += Vinc
                    Next i
                End With
            End With
        Next polycnt

        ' Second pass over the same polygons: per-species volumes for each VDYP row. The yield is
        ' chosen by the same rule as before, so the rows created above are filled in.
        For i = 0 To num
            Dim tmpyc As clsYield
            Dim tmpFor As clsForest = Nothing
            If cResultant(i).cStand.cExForest.YieldType = eYieldType.VDYP Then
                tmpyc = cResultant(i).cStand.cExYield
                tmpFor = cResultant(i).cStand.cExForest
            ElseIf cResultant(i).cStand.cReForest(0).cForest IsNot Nothing AndAlso cResultant(i).cStand.cReForest(0).cForest.YieldType = eYieldType.VDYP Then
                tmpyc = cResultant(i).cStand.cReForest(0).cYield
                tmpFor = cResultant(i).cStand.cReForest(0).cForest
            Else
                tmpyc = cForYield
            End If
            With tmpyc
                ' Six slots, matching the six stored volumes per row. Slots past the trimmed
                ' species array stay Nothing, and their volumes are read and dropped.
                .cSpecies = New clsSpecies(5) {}
                If tmpFor IsNot Nothing Then
                For s As Integer = 0 To tmpFor.Species.GetUpperBound(0)
                    ' Species references from the VDYP forest fill the six slots; slots past
                    ' its trimmed length stay Nothing.
                    .cSpecies(s) = tmpFor.Species(s)
                Next s
                End If
                ' Non-commercial species are read but not stored. Deciduous volumes are also
                ' summed: 300 and 120 on two deciduous species give VolumeDecx10 = 420.
                If Load3 Then
                    For t As Integer = 0 To Vcnt
                        .cSpecData(t).VolumeDecx10 = 0
                        For s As Integer = 0 To 5
                            Dim vol As Integer = fs.ReadInt16() '2
                            If .cSpecies(s) IsNot Nothing Then
                                If .cSpecies(s).SpecVRI.NonCommercial = False Then
                                    .cSpecData(t).SpecVolx10(s) = vol
                                    If .cSpecies(s).SpecVRI.Deciduous = True Then
                                        .cSpecData(t).VolumeDecx10 += vol
                                    End If
                                End If
                            End If
                        Next s
                    Next t
                Else
                    For t As Integer = 0 To Vcnt
                        .cSpecData(t).VolumeDecx10 = 0
                        For s As Integer = 0 To 5
                            ' Converting to Integer rounds half to even: 12.25 times 10 gives
                            ' 122.5, which becomes 122.
                            Dim vol As Integer = fs.ReadSingle() * 10 '4
                            If .cSpecies(s) IsNot Nothing Then
                                If .cSpecies(s).SpecVRI.NonCommercial = False Then
                                    .cSpecData(t).SpecVolx10(s) = vol
                                    If .cSpecies(s).SpecVRI.Deciduous = True Then
                                        .cSpecData(t).VolumeDecx10 += vol
                                    End If
                                End If
                            End If
                        Next s
                    Next t
                End If
            End With
        Next i


        ' Third pass: TIPSY tables, chosen with the same existing-first, then future, then scratch
        ' order, and the same site index fallback.
        For i = 0 To num
            Dim tmpStd As clsStand = cResultant(i).cStand
            Dim Xvol As clsYield
            Dim strBEC As String = MakeBEC(tmpStd.BEC)
            If tmpStd.cExForest.YieldType = eYieldType.TIPSY Then
                AddYield(tmpStd.cExForest, tmpStd.cExYield, _
                    makeBECSIAGE(strBEC, tmpStd.SiteIndexX10, tmpStd.cExForest.RefAge, tmpStd.cExForest.YieldType))
                Xvol = tmpStd.cExYield
            ElseIf tmpStd.cReForest(0).cForest IsNot Nothing AndAlso tmpStd.cReForest(0).cForest.YieldType = eYieldType.TIPSY Then
                Dim si As Integer = tmpStd.cReForest(0).SiteIndexOverrideX10
                If si = -1 Then si = tmpStd.SiteIndexX10
                AddYield(tmpStd.cReForest(0).cForest, tmpStd.cReForest(0).cYield, _
                    makeBECSIAGE(strBEC, si, tmpStd.cReForest(0).cForest.RefAge, tmpStd.cReForest(0).cForest.YieldType))
                Xvol = tmpStd.cReForest(0).cYield

            Else
                Xvol = cForYield
            End If
            With Xvol
                .Header = "Imported from WOODLOT"
                .eStatus = eStatus.DoNotUpdate
                ' Row ages step from Tmin by Tinc, and there are Tcnt + 1 rows.
                Dim yearinc As Integer = Tmin

                .cSpecData = New clsSpecData(Tcnt) {}
                For t As Integer = 0 To Tcnt
                    .cSpecData(t) = New clsSpecData
                    With .cSpecData(t)
                        .Age = yearinc
                        If Load3 Then
                            .DBHx10 = fs.ReadInt16() '2
                            .VolumeTotx10 = fs.ReadInt16() '2
                            .Heightx100 = fs.ReadInt16() * 10 '2
                            fs.ReadSingle() '4 BA
                        Else
                            .DBHx10 = fs.ReadSingle() * 10 '4
                            .VolumeTotx10 = fs.ReadSingle() * 10 '4
                            .Heightx100 = fs.ReadSingle() * 100 '4
                            fs.ReadSingle() '4 BA
                        End If
                    End With
                    yearinc += Tinc
                    .cSpecData(t).VolumeDecx10 = 0
                    Dim cnt As Integer
                    For cnt = 0 To .cSpecies.GetUpperBound(0)
                        If .cSpecies(cnt) IsNot Nothing Then
                            If .cSpecies(cnt).SpecVRI.NonCommercial = False Then
                                ' TIPSY rows carry no per-species volumes, so the total is split
                                ' by species percent. For example, 2500 at 40 percent gives 1000,
                                ' and 1005 at 50 percent gives 502.5, which is rounded half to
                                ' even to 502.
                                Dim vol As Integer = .cSpecData(t).VolumeTotx10 * .cSpecies(cnt).Percent / 100
                                .cSpecData(t).SpecVolx10(cnt) = vol
                                If .cSpecies(cnt).SpecVRI.Deciduous = True Then
                                    .cSpecData(t).VolumeDecx10 += vol
                                End If
                            End If
                        End If
                    Next cnt
                Next t
            End With
        Next i

        'read scheduling data
        LoadCalc3(fs)

        Finally
            ' The reader is closed on every exit from the Try block, including the early Exit Sub
            ' paths and exceptions. In those cases the priority conversion below does not run.
            fs.Close()
        End Try

        'convert woodlot priority ranking
        ' make all existing types: not in use ... add sort with in use=true and percent=1
        Dim iSortIdx As Integer = -1
        ' Priority conversion: PartialCut is turned on, the sort index entry is remembered, and
        ' every other priority is turned off.
        Dim i2 As Integer
        For i2 = 0 To cPriority.GetUpperBound(0)
            If cPriority(i2).eType = ePriority.SortIndex Then
                iSortIdx = i2
            ElseIf cPriority(i2).eType = ePriority.PartialCut Then
                cPriority(i2).InUse = True '1
            Else
                cPriority(i2).InUse = False '0
            End If
        Next i2
        ' If no sort index priority exists, one is appended, then switched on along with
        ' UsingSort.
        If iSortIdx = -1 Then 'add a have sort orderring if not found
            iSortIdx = cPriority.GetUpperBound(0) + 1
            ReDim Preserve cPriority(iSortIdx)
            cPriority(iSortIdx) = New clsPriority(ePriority.SortIndex, False, 0, 1)
        End If
        cPriority(iSortIdx).InUse = True
        cProject.UsingSort = True

    End Sub
    ''' <summary>
    ''' Reads an Int64 holding a value scaled by 10000 and divides it back: 123450000 becomes 12345.
    ''' </summary>
    Private Function ReadCurrency(ByRef fs As IO.BinaryReader) As Decimal
        Return CDbl(fs.ReadInt64()) / 10000
    End Function
    ''' <summary>
    ''' Reads an OLE Automation date: a Double counting days from the OLE epoch, with the fraction
    ''' giving the time of day.
    ''' </summary>
    Private Function ReadDate(ByRef fs As IO.BinaryReader) As Date
        Dim tmpvalue As Date = Date.FromOADate(fs.ReadDouble)
        Return tmpvalue
    End Function

    ''' <summary>
    ''' Reads l bytes, one character per byte through Chr, keeping any padding. If l is -1, an Int16
    ''' length prefix is read first. A length of 0 returns an empty string.
    ''' </summary>
    Private Function ReadString(ByRef fs As IO.BinaryReader, Optional ByVal l As Short = -1) As String
        If l = -1 Then
            l = fs.ReadInt16
        End If
        Dim ret As String = ""

        Dim i As Integer
        For i = 1 To l
            ret &= Chr(fs.ReadByte())
        Next i
        Return ret
    End Function
    ''' <summary>
    ''' Reads an Int16 count, then for each entry an Int32 reduced by 1 and two Int16 values that
    ''' are skipped (10 bytes per entry). A nonzero forcemin raises the count, and that raised count
    ''' is what gets read from the stream. A count of 0 gives an empty array.
    ''' </summary>
    Private Sub ReadArray(ByRef fs As IO.BinaryReader, ByRef sz() As Integer, Optional ByVal forcemin As Integer = 0)
        Dim len As Integer = fs.ReadInt16()
        If forcemin Then
            If len < forcemin Then len = forcemin
        End If
        ReDim sz(len - 1)
        For i As Integer = 0 To len - 1
            sz(i) = fs.ReadInt32 - 1
            fs.ReadInt16()
            fs.ReadInt16()
        Next
    End Sub
End Module
