' Reads and writes column values for resultants, stands and global forests, turns polygon names
' into mapsheet, polygon and subpolygon parts, finds or creates the stand and resultant for an
' imported row, and keeps the recent-files list. GetColumn, GetColumnS and GetColumnF choose a
' handler from the numeric range a column ID falls in, and PutColumn does the same for writes.
' Second-rotation sections are shifted back by Rotation2Offset so that the first-rotation handlers
' serve both rotations. Volumes and heights come from a forest and its yield through
' GetColumnResultsRotation. The import path runs NameToMapPolySub and then SetResultID, which
' shares the UpdateMode flag and the UpdatePoly, AddedPoly, BlankSkip and DuplicateSkip counters
' across calls, while Option Compare Text makes every = and <> between strings here ignore case.
Option Compare Text
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.IO
Partial Friend Module modFile
#Region "Load/New/Save"
    'Keeps the forest profile database
    'Keeps the project profile database

    'Custom variables

#End Region

    ''' <summary>
    ''' Writes a stand-level value into the stand itself when Rotation is 0, or into
    ''' cReForest(Rotation - 1) for a later rotation, so rotation 1 edits the first reforestation
    ''' entry. Later rotations store only harvest age and the SECTIONstandrotation site index. The
    ''' site-index species, ages and height are ignored unless Rotation is 0, and a column ID that
    ''' matches no case changes nothing. Every write goes through Changed with the result of gInt,
    ''' whose third argument is 1 for harvest age and 10 for the fields whose names end in X10.
    ''' </summary>
    Friend Sub PutColumnStandRotation(ByVal ColumnID As eColumn, ByVal Rotation As Integer, ByVal ResultantID As Integer, ByVal value As String)
        Select Case ColumnID
            Case eColumn.HarvAge
                If Rotation = 0 Then
                    Changed(cResultant(ResultantID).cStand.HarvestAge, gInt(value, True, 1, 0, Integer.MaxValue))
                Else
                    Changed(cResultant(ResultantID).cStand.cReForest(Rotation - 1).HarvestAge, gInt(value, True, 1, 0, Integer.MaxValue))
                End If
            Case eColumn.SISpecies
                If Rotation = 0 Then
                    Changed(cResultant(ResultantID).cStand.SiteIndexSpeciesCode, value)
                End If
            Case eColumn.SIAgeBH
                If Rotation = 0 Then
                    Changed(cResultant(ResultantID).cStand.SiteIndexAgeBHX10, gInt(value, True, 10, 0, Integer.MaxValue))
                End If
            Case eColumn.SIAgeT
                If Rotation = 0 Then
                    Changed(cResultant(ResultantID).cStand.SiteIndexAgeTX10, gInt(value, True, 10, 0, Integer.MaxValue))
                End If
            Case eColumn.SIHeight
                If Rotation = 0 Then
                    Changed(cResultant(ResultantID).cStand.SiteIndexHeightX10, gInt(value, True, 10, 0, Integer.MaxValue))
                End If
            Case eColumn.SECTIONstandrotation
                If Rotation = 0 Then
                    Changed(cResultant(ResultantID).cStand.SiteIndexX10, gInt(value, True, 10, 0, Integer.MaxValue))
                Else
                    ' For a later rotation this column sets SiteIndexOverrideX10 on the
                    ' reforestation entry, not the stand's own SiteIndexX10.
                    Changed(cResultant(ResultantID).cStand.cReForest(Rotation - 1).SiteIndexOverrideX10, gInt(value, True, 10, 0, Integer.MaxValue))
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Builds one result column as text from a forest, its yield and the net area factor NetAreaM
    ''' that GetColumn computes. The yield type chooses the source: NC forests use the stored
    ''' NCVolHaX10 and NCHeight, and NSR forests give zero. Any other type reads the yield curve at
    ''' the current age, at the harvest age from modWoodlot.CalcHarvAgeNum, or at the culmination
    ''' age from GetCulmination. Each per-hectare column and its total counterpart differ only by
    ''' the NetAreaM factor. curReForest is only handed on to CalcHarvAgeNum, and GetColumn passes
    ''' Nothing for it on the first rotation.
    ''' </summary>
    Friend Function GetColumnResultsRotation(ByVal ColumnID As eColumn, ByVal curStand As clsStand, ByVal curForest As clsForest, ByVal curYield As clsYield, ByVal curReForest As clsReForest, ByVal NetAreaM As Double, Optional ByVal CommaSep As Boolean = False) As String
        Dim Vol As Double
        ' Every column needs the forest, so none is shown without one.
        If curForest Is Nothing Then Return ""
        Select Case ColumnID
            Case eColumn.CurVolHa
                ' For NC, an NCVolHaX10 of 1234 gives 123.4. The "#,0.0" format adds group
                ' separators, so 12345.6 shows as 12,345.6 under a culture that groups with
                ' commas.
                Select Case curForest.YieldType
                    Case eYieldType.NC
                        Vol = curForest.NCVolHaX10 / 10
                        Return Vol.ToString("#,0.0")
                    Case eYieldType.NSR
                        Return "0.0"
                    Case Else
                        ' A stand with no establishment year (0) has no age, so the column shows
                        ' "0" before the yield is even looked at.
                        If curStand.YearEstablished = 0 Then
                            Return "0"
                        End If
                        ' Age is counted from the project base year when one is set, or from the
                        ' current calendar year when ProjectBaseYear is -1. A stand established 35
                        ' years before that year reads its yield at age 35.
                        Dim BaseYear As Integer = Now.Year
                        If cProject.ProjectBaseYear <> -1 Then
                            BaseYear = cProject.ProjectBaseYear
                        End If
                        Dim Age As Integer = BaseYear - curStand.YearEstablished
                        If curYield Is Nothing Then
                            Return "0"
                        End If
                        Vol = curYield.GetVolume(Age)
                        Return Vol.ToString("#,0.0")
                End Select

            ' Same as CurVolHa scaled by NetAreaM: 123.4 per hectare times a factor of 1.2346 is
            ' 152.34964, shown as "152.3".
            Case eColumn.CurVolTot
                Select Case curForest.YieldType
                    Case eYieldType.NC
                        Vol = curForest.NCVolHaX10 / 10 * NetAreaM
                        Return Vol.ToString("#,0.0")
                    Case eYieldType.NSR
                        Return "0.0"
                    Case Else
                        If curStand.YearEstablished = 0 Then
                            Return "0"
                        End If
                        Dim BaseYear As Integer = Now.Year
                        If cProject.ProjectBaseYear <> -1 Then
                            BaseYear = cProject.ProjectBaseYear
                        End If
                        Dim Age As Integer = BaseYear - curStand.YearEstablished
                        If curYield Is Nothing Then
                            Return "0"
                        End If
                        Vol = curYield.GetVolume(Age) * NetAreaM
                        Return Vol.ToString("#,0.0")
                End Select

            ' Volume per hectare at the harvest age. When CalcHarvAgeNum returns -1 the column is
            ' blank rather than zero, unlike a missing establishment year, which shows "0".
            Case eColumn.SECTIONresults
                Select Case curForest.YieldType
                    Case eYieldType.NC
                        Vol = curForest.NCVolHaX10 / 10
                        Return Vol.ToString("#,0.0")
                    Case eYieldType.NSR
                        Return "0.0"
                    Case Else
                        If curStand.YearEstablished = 0 Then
                            Return "0"
                        End If
                        Dim HarvAge As Integer = modWoodlot.CalcHarvAgeNum(curStand, curForest, curYield, curReForest)
                        If HarvAge = -1 Then
                            Return ""
                        ElseIf curForest.YieldType = eYieldType.NC Then
                            Vol = curForest.NCVolHaX10 / 10
                            Return Vol.ToString("#,0.0")
                        ElseIf curYield Is Nothing Then
                            Return ""
                        Else
                            Vol = curYield.GetVolume(HarvAge)
                            Return Vol.ToString("#,0.0")
                        End If
                End Select

            ' Total harvest volume is the harvest-age volume times NetAreaM. The column is blank
            ' when there is no harvest age or no yield.
            Case eColumn.HarvVolTot
                Select Case curForest.YieldType
                    Case eYieldType.NC
                        Vol = curForest.NCVolHaX10 / 10 * NetAreaM
                        Return Vol.ToString("#,0.0")
                    Case eYieldType.NSR
                        Return "0.0"
                    Case Else
                        If curStand.YearEstablished = 0 Then
                            Return "0"
                        End If
                        Dim HarvAge As Integer = modWoodlot.CalcHarvAgeNum(curStand, curForest, curYield, curReForest)
                        If HarvAge = -1 Then
                            Return ""
                        ElseIf curForest.YieldType = eYieldType.NC Then
                            Vol = curForest.NCVolHaX10 / 10 * NetAreaM
                            Return Vol.ToString("#,0.0")
                        ElseIf curYield Is Nothing Then
                            Return ""
                        Else
                            Vol = curYield.GetVolume(HarvAge) * NetAreaM
                            Return Vol.ToString("#,0.0")
                        End If
                End Select

            ' Mean annual increment at harvest is the yield volume at the harvest age divided by
            ' that age, shown with two decimals, so 300 at age 60 shows "5.00". NC and NSR forests
            ' show blank here.
            Case eColumn.HarvMAI
                Select Case curForest.YieldType
                    Case eYieldType.NC
                        Return ""
                    Case eYieldType.NSR
                        Return ""
                    Case Else
                        If curStand.YearEstablished = 0 Then
                            Return "0"
                        End If
                        Dim HarvAge As Integer = modWoodlot.CalcHarvAgeNum(curStand, curForest, curYield, curReForest)
                        If HarvAge = -1 Then
                            Return ""
                        ElseIf curYield Is Nothing Then
                            Return ""
                        Else
                            Vol = curYield.GetVolume(HarvAge) / HarvAge
                            Return Vol.ToString("0.00")
                        End If
                End Select

            ' Mean annual increment at culmination is the volume at the age from GetCulmination
            ' divided by that age. A -1 from GetCulmination shows "0", as do NC and NSR forests.
            ' The yield is checked for Nothing before GetCulmination is called on it.
            Case eColumn.CulMAI
                Select Case curForest.YieldType
                    Case eYieldType.NC
                        Return "0"
                    Case eYieldType.NSR
                        Return "0"
                    Case Else
                        If curStand.YearEstablished = 0 Then
                            Return "0"
                        ElseIf curYield Is Nothing Then
                            Return ""
                        End If
                        Dim CulAge As Integer = curYield.GetCulmination()
                        If CulAge = -1 Then
                            Return "0"
                        ElseIf curYield Is Nothing Then
                            Return ""
                        Else
                            Vol = curYield.GetVolume(CulAge) / CulAge
                            Return Vol.ToString("0.00")
                        End If
                End Select

            ' NC forests show the stored NCHeight. Other types read GetHeight at the same
            ' base-year age as CurVolHa, and the Vol variable merely holds the height here.
            Case eColumn.CurHeight
                Select Case curForest.YieldType
                    Case eYieldType.NC
                        Return curForest.NCHeight.ToString("0.0")
                    Case eYieldType.NSR
                        Return "0.0"
                    Case Else
                        If curStand.YearEstablished = 0 Then
                            Return "0"
                        End If
                        Dim BaseYear As Integer = Now.Year
                        If cProject.ProjectBaseYear <> -1 Then
                            BaseYear = cProject.ProjectBaseYear
                        End If
                        Dim Age As Integer = BaseYear - curStand.YearEstablished
                        If curYield Is Nothing Then
                            Return "0.0"
                        End If
                        Vol = curYield.GetHeight(Age)
                        Return Vol.ToString("0.0")
                End Select

            ' Any column ID outside the seven handled above yields an empty string.
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' Returns the text of one column for the resultant at ResultantID in cResultant. The Case Is
    ''' &gt;= tests run top-down from the highest section start, so each catches only IDs from its
    ''' own start up to the next higher section. This relies on the section constants rising in the
    ''' order listed, and the To ranges below are only reached by IDs under SECTIONvri. Each VRI
    ''' section passes its offset from the section start as the modVRI.eVRI index.
    ''' </summary>
    Friend Function GetColumn(ByVal ResultantID As Integer, ByVal ColumnID As eColumn, Optional ByVal Desc As Boolean = False, Optional ByVal CommaSep As Boolean = False) As String
        Select Case ColumnID
            Case Is >= eColumn.SECTIONclassifiers
                Return GetColumnClassifier(ResultantID, ColumnID)
            Case Is >= eColumn.SECTIONvriIntAppDead
                ' The two trailing flags are False/True for the Dead sections, True/False for the
                ' Live sections and True/True for the plain IntApp and CstApp sections.
                Return modVRI.GetColumnVRIIntApp(cResultant(ResultantID).cStand.cVRI, CType(ColumnID - eColumn.SECTIONvriIntAppDead, modVRI.eVRI), Desc, False, True)
            Case Is >= eColumn.SECTIONvriCstAppDead
                Return modVRI.GetColumnVRICstApp(cResultant(ResultantID).cStand.cVRI, CType(ColumnID - eColumn.SECTIONvriCstAppDead, modVRI.eVRI), Desc, False, True)
            Case Is >= eColumn.SECTIONvriIntAppLive
                Return modVRI.GetColumnVRIIntApp(cResultant(ResultantID).cStand.cVRI, CType(ColumnID - eColumn.SECTIONvriIntAppLive, modVRI.eVRI), Desc, True, False)
            Case Is >= eColumn.SECTIONvriCstAppLive
                Return modVRI.GetColumnVRICstApp(cResultant(ResultantID).cStand.cVRI, CType(ColumnID - eColumn.SECTIONvriCstAppLive, modVRI.eVRI), Desc, True, False)
            Case Is >= eColumn.SECTIONvriIntApp
                Return modVRI.GetColumnVRIIntApp(cResultant(ResultantID).cStand.cVRI, CType(ColumnID - eColumn.SECTIONvriIntApp, modVRI.eVRI), Desc, True, True)
            Case Is >= eColumn.SECTIONvriCstApp
                Return modVRI.GetColumnVRICstApp(cResultant(ResultantID).cStand.cVRI, CType(ColumnID - eColumn.SECTIONvriCstApp, modVRI.eVRI), Desc, True, True)
            Case Is >= eColumn.SECTIONvri
                Return modVRI.GetColumnVRI(cResultant(ResultantID).cStand.cVRI, CType(ColumnID - eColumn.SECTIONvri, modVRI.eVRI), Desc)
            Case eColumn.SECTIONsilviculture2 To eColumn.SECTIONsilvicultureEND2
                Return ""
            ' For second-rotation results, the Silvi of the first reforestation entry decides
            ' which forest and yield describe the next crop. ClearcutNew uses the entry's own
            ' forest and yield, and ClearcutSame reuses the existing forest and yield.
            ' DontHarvest, PartialCut and any other choice give no results.
            Case eColumn.SECTIONresults2 To eColumn.SECTIONresultsEND2
                ' calcArea(eArea.Inc) is divided by 10000 and rounded to four places, so 12345.6 gives
                ' 1.2346. This factor turns the per-area volumes into the total columns.
                Dim NetArea As Double = Math.Round(cResultant(ResultantID).calcArea(eArea.Inc) / 10000, 4)
                ' A stand whose cReForest array is empty (upper bound -1) has no second rotation,
                ' so these columns are blank.
                If cResultant(ResultantID).cStand.cReForest.GetUpperBound(0) = -1 Then
                    Return ""
                End If
                Select Case cResultant(ResultantID).cStand.cReForest(0).Silvi
                    Case eSilv.ClearcutNew
                        If cResultant(ResultantID).cStand.cReForest(0).cForest Is Nothing Then
                            Return ""
                        End If
                        ' Subtracting Rotation2Offset maps the second-rotation column ID onto its
                        ' first-rotation counterpart, so GetColumnResultsRotation sees the same
                        ' IDs for both rotations. The entry itself is passed as curReForest for
                        ' the harvest-age calculation.
                        Return GetColumnResultsRotation(CType(ColumnID - eColumn.Rotation2Offset, eColumn), cResultant(ResultantID).cStand, cResultant(ResultantID).cStand.cReForest(0).cForest, cResultant(ResultantID).cStand.cReForest(0).cYield, cResultant(ResultantID).cStand.cReForest(0), NetArea, False)
                    Case eSilv.ClearcutSame
                        Return GetColumnResultsRotation(CType(ColumnID - eColumn.Rotation2Offset, eColumn), cResultant(ResultantID).cStand, cResultant(ResultantID).cStand.cExForest, cResultant(ResultantID).cStand.cExYield, cResultant(ResultantID).cStand.cReForest(0), NetArea, False)
                    Case eSilv.DontHarvest
                        Return ""
                    Case eSilv.PartialCut
                        Return ""
                    Case Else
                        Return ""
                End Select
            Case eColumn.SECTIONstandrotation2 To eColumn.SECTIONstandrotationEnd2
                ' Passes rotation 1 with the shifted column ID, the same Rotation value that
                ' PutColumnStandRotation maps to cReForest(0).
                Return GetColumnStandRotation(CType(ColumnID - eColumn.Rotation2Offset, eColumn), 1, cResultant(ResultantID).cStand)
            ' The forest shown for the second rotation follows Silvi as in the results range,
            ' except that PartialCut also shows the existing forest.
            Case eColumn.SECTIONforest2 To eColumn.SECTIONforestEND2
                If cResultant(ResultantID).cStand.cReForest.GetUpperBound(0) = -1 Then
                    Return ""
                End If
                Select Case cResultant(ResultantID).cStand.cReForest(0).Silvi
                    Case eSilv.ClearcutNew
                        If cResultant(ResultantID).cStand.cReForest(0).cForest Is Nothing Then
                            Return ""
                        End If
                        Return GetColumnForest(CType(ColumnID - eColumn.Rotation2Offset, eColumn), cResultant(ResultantID).cStand.cReForest(0).cForest, Desc, False)
                    Case eSilv.ClearcutSame, eSilv.PartialCut
                        Return GetColumnForest(CType(ColumnID - eColumn.Rotation2Offset, eColumn), cResultant(ResultantID).cStand.cExForest, Desc, False)
                    Case eSilv.DontHarvest
                        Return ""
                    Case Else
                        Return ""
                End Select
            ' Silviculture columns describe the first reforestation entry, and GetColumnReForest
            ' receives the column ID unshifted.
            Case eColumn.SECTIONsilviculture To eColumn.SECTIONsilvicultureEND
                If cResultant(ResultantID).cStand.cReForest.GetUpperBound(0) = -1 Then
                    Return ""
                Else
                    Return GetColumnReForest(ColumnID, cResultant(ResultantID).cStand.cReForest(0))
                End If
            ' First-rotation results use the existing forest and yield with no reforestation
            ' entry. A missing existing forest makes GetColumnResultsRotation return an empty
            ' string.
            Case eColumn.SECTIONresults To eColumn.SECTIONresultsEND
                Dim NetArea As Double = Math.Round(cResultant(ResultantID).calcArea(eArea.Inc) / 10000, 4)
                Return GetColumnResultsRotation(ColumnID, cResultant(ResultantID).cStand, cResultant(ResultantID).cStand.cExForest, cResultant(ResultantID).cStand.cExYield, Nothing, NetArea, False)
            Case eColumn.SECTIONstandrotation To eColumn.SECTIONstandrotationEnd
                Return GetColumnStandRotation(ColumnID, 0, cResultant(ResultantID).cStand)
            Case eColumn.SECTIONforest To eColumn.SECTIONforestEND
                If cResultant(ResultantID).cStand.cExForest Is Nothing Then
                    Return ""
                Else
                    Return GetColumnForest(ColumnID, cResultant(ResultantID).cStand.cExForest, Desc, False)
                End If
            Case eColumn.Icon
                Return ""
            ' Resultant output and resultant columns are handed on with the global resultant
            ' index.
            Case eColumn.SECTIONresultantoutput To eColumn.SECTIONresultantoutputEND
                Return GetColumnResultantCalc(ResultantID, ColumnID)
            Case eColumn.SECTIONresultant To eColumn.SECTIONresultantEND
                Return GetColumnResultant(ResultantID, ColumnID)
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' Stand-level counterpart of GetColumn for cStand(StandID), in which classifier and results
    ''' columns are blank. The second-rotation forest is the first reforestation entry's own forest
    ''' whatever its Silvi, whereas GetColumn uses the existing forest for ClearcutSame or
    ''' PartialCut. Every test is Case Is &gt;=, so the listed order of the section constants
    ''' decides which handler each ID reaches.
    ''' </summary>
    Friend Function GetColumnS(ByVal StandID As Integer, ByVal ColumnID As eColumn, Optional ByVal Desc As Boolean = False, Optional ByVal CommaSep As Boolean = False) As String
        Select Case ColumnID
            Case Is >= eColumn.SECTIONclassifiers
                Return ""
            Case Is >= eColumn.SECTIONvriIntAppDead
                Return modVRI.GetColumnVRIIntApp(cStand(StandID).cVRI, CType(ColumnID - eColumn.SECTIONvriIntAppDead, modVRI.eVRI), Desc, False, True)
            Case Is >= eColumn.SECTIONvriCstAppDead
                Return modVRI.GetColumnVRICstApp(cStand(StandID).cVRI, CType(ColumnID - eColumn.SECTIONvriCstAppDead, modVRI.eVRI), Desc, False, True)
            Case Is >= eColumn.SECTIONvriIntAppLive
                Return modVRI.GetColumnVRIIntApp(cStand(StandID).cVRI, CType(ColumnID - eColumn.SECTIONvriIntAppLive, modVRI.eVRI), Desc, True, False)
            Case Is >= eColumn.SECTIONvriCstAppLive
                Return modVRI.GetColumnVRICstApp(cStand(StandID).cVRI, CType(ColumnID - eColumn.SECTIONvriCstAppLive, modVRI.eVRI), Desc, True, False)
            Case Is >= eColumn.SECTIONvriIntApp
                Return modVRI.GetColumnVRIIntApp(cStand(StandID).cVRI, CType(ColumnID - eColumn.SECTIONvriIntApp, modVRI.eVRI), Desc, True, True)
            Case Is >= eColumn.SECTIONvriCstApp
                Return modVRI.GetColumnVRICstApp(cStand(StandID).cVRI, CType(ColumnID - eColumn.SECTIONvriCstApp, modVRI.eVRI), Desc, True, True)
            Case Is >= eColumn.SECTIONvri
                Return modVRI.GetColumnVRI(cStand(StandID).cVRI, CType(ColumnID - eColumn.SECTIONvri, modVRI.eVRI), Desc)
            Case Is >= eColumn.SECTIONsilviculture2
                Return ""
            Case Is >= eColumn.SECTIONresults2
                Return ""
            Case Is >= eColumn.SECTIONstandrotation2
                Return GetColumnStandRotation(CType(ColumnID - eColumn.Rotation2Offset, eColumn), 1, cStand(StandID))
            Case Is >= eColumn.SECTIONforest2
                If cStand(StandID).cReForest.GetUpperBound(0) = -1 Then
                    Return ""
                ElseIf cStand(StandID).cReForest(0).cForest Is Nothing Then
                    Return ""
                Else
                    Return GetColumnForest(CType(ColumnID - eColumn.Rotation2Offset, eColumn), cStand(StandID).cReForest(0).cForest, Desc, False)
                End If
            Case Is >= eColumn.SECTIONsilviculture
                If cStand(StandID).cReForest.GetUpperBound(0) = -1 Then
                    Return ""
                Else
                    Return GetColumnReForest(ColumnID, cStand(StandID).cReForest(0))
                End If
            Case Is >= eColumn.SECTIONresults
                Return ""
            Case Is >= eColumn.SECTIONstandrotation
                Return GetColumnStandRotation(ColumnID, 0, cStand(StandID))
            Case Is >= eColumn.SECTIONforest
                If cStand(StandID).cExForest Is Nothing Then
                    Return ""
                Else
                    Return GetColumnForest(ColumnID, cStand(StandID).cExForest, Desc, False)
                End If
            Case Is >= eColumn.SECTIONresultantoutput
                ' Output columns are read for the stand's first resultant through its
                ' tmpGlobalResID. The stand therefore needs at least one resultant with that index
                ' set, and SetResultID sets it whenever it appends a resultant.
                Return GetColumnResultantCalc(cStand(StandID).cResultants(0).tmpGlobalResID, ColumnID)
            Case Is >= eColumn.SECTIONresultant
                Return GetColumnResultantStand(cStand(StandID), ColumnID)
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' Global-forest counterpart, in which only the forest section gives text, read from
    ''' cGlobalForest(GlobalForestID). The ordered &gt;= tests keep every higher section, including
    ''' second-rotation forest columns, away from GetColumnForest.
    ''' </summary>
    Friend Function GetColumnF(ByVal GlobalForestID As Integer, ByVal ColumnID As eColumn, Optional ByVal Desc As Boolean = False, Optional ByVal CommaSep As Boolean = False) As String
        Select Case ColumnID
            Case Is >= eColumn.SECTIONclassifiers
                Return ""
            Case Is >= eColumn.SECTIONvri
                Return ""
            Case Is >= eColumn.SECTIONsilviculture2
                Return ""
            Case Is >= eColumn.SECTIONresults2
                Return ""
            Case Is >= eColumn.SECTIONstandrotation2
                Return ""
            Case Is >= eColumn.SECTIONforest2
                Return ""
            Case Is >= eColumn.SECTIONsilviculture
                Return ""
            Case Is >= eColumn.SECTIONresults
                Return ""
            Case Is >= eColumn.SECTIONstandrotation
                Return ""
            Case Is >= eColumn.SECTIONforest
                Return GetColumnForest(ColumnID, cGlobalForest(GlobalForestID), Desc, False)
            Case Is >= eColumn.SECTIONresultantoutput
                Return ""
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' Links the first reforestation entry of resultant ResID to the first global forest whose
    ''' YieldName matches txt ignoring case, skipping forests whose Owner is set. With create True,
    ''' an unmatched name appends a new clsForest with that name to cGlobalForest and links it. With
    ''' create False, an unmatched name leaves the current link as it is. The caller must make sure
    ''' cReForest has an element 0.
    ''' </summary>
    Friend Sub SelectFutureForest(ByVal ResID As Integer, ByVal txt As String, ByVal create As Boolean)
        Dim ForestID As Integer = -1
        For i As Integer = 0 To cGlobalForest.GetUpperBound(0)
            If cGlobalForest(i).Owner Is Nothing AndAlso String.Compare(cGlobalForest(i).YieldName, txt, True) = 0 Then
                ForestID = i
                Exit For
            End If
        Next
        If ForestID = -1 Then
            If create Then
                ForestID = cGlobalForest.GetUpperBound(0) + 1
                ' ReDim Preserve grows the array by one slot and keeps the existing forests at
                ' their indexes.
                ReDim Preserve cGlobalForest(ForestID)
                cGlobalForest(ForestID) = New clsForest
                cGlobalForest(ForestID).YieldName = txt
            End If
        End If
        If ForestID > -1 Then
            cResultant(ResID).cStand.cReForest(0).cForest = cGlobalForest(ForestID)
        End If
    End Sub

    ''' <summary>
    ''' Stores Value into a column of resultant ResultantID, using the same descending section tests
    ''' as GetColumn. Every VRI subsection goes to PutColumnVRI with its offset from SECTIONvri.
    ''' Second-rotation columns are shifted by Rotation2Offset before they reach the shared writers,
    ''' and second-rotation results take no input. An ID below SECTIONresultant matches no case, so
    ''' nothing is written.
    ''' </summary>
    Friend Sub PutColumn(ByVal ResultantID As Integer, ByVal ColumnID As eColumn, ByVal Value As String)
        Select Case ColumnID
            Case Is >= eColumn.SECTIONclassifiers
                PutColumnClassifier(ResultantID, ColumnID, Value, True)
            Case Is >= eColumn.SECTIONvri
                modVRI.PutColumnVRI(ResultantID, CType(ColumnID - eColumn.SECTIONvri, modVRI.eVRI), Value)
            Case Is >= eColumn.SECTIONsilviculture2
                ' Second-rotation silviculture is written only when a first reforestation entry
                ' exists and already has a forest.
                If cResultant(ResultantID).cStand.cReForest.GetUpperBound(0) <> -1 AndAlso cResultant(ResultantID).cStand.cReForest(0).cForest IsNot Nothing Then
                    PutColumnReForest(CType(ColumnID - eColumn.Rotation2Offset, eColumn), cResultant(ResultantID).cStand.cReForest(0), Value)
                End If
            Case Is >= eColumn.SECTIONresults2
            Case Is >= eColumn.SECTIONstandrotation2
                If cResultant(ResultantID).cStand.cReForest.GetUpperBound(0) <> -1 Then
                    PutColumnStandRotation(CType(ColumnID - eColumn.Rotation2Offset, eColumn), 1, ResultantID, Value)
                End If
            Case Is >= eColumn.SECTIONforest2
                If cResultant(ResultantID).cStand.cReForest.GetUpperBound(0) <> -1 Then
                    ' The first column of the second-rotation forest section selects the future
                    ' forest by name, creating it if needed, before PutColumnForest runs. That
                    ' call therefore writes into the forest just linked rather than the previous
                    ' one.
                    If ColumnID = eColumn.SECTIONforest2 Then
                        SelectFutureForest(ResultantID, Value, True)
                    End If
                    If cResultant(ResultantID).cStand.cReForest(0).cForest IsNot Nothing Then
                        PutColumnForest(CType(ColumnID - eColumn.Rotation2Offset, eColumn), cResultant(ResultantID).cStand.cReForest(0).cForest, Value)
                    End If
                End If
            Case Is >= eColumn.SECTIONsilviculture
                If cResultant(ResultantID).cStand.cReForest.GetUpperBound(0) <> -1 Then
                    PutColumnReForest(ColumnID, cResultant(ResultantID).cStand.cReForest(0), Value)
                End If
            Case Is >= eColumn.SECTIONstandrotation
                ' Rotation 0 makes PutColumnStandRotation write to the stand itself.
                PutColumnStandRotation(ColumnID, 0, ResultantID, Value)
            Case Is >= eColumn.SECTIONforest
                PutColumnForest(ColumnID, cResultant(ResultantID).cStand.cExForest, Value)
            Case Is >= eColumn.SECTIONresultantoutput
                PutColumnResultantOutput(ResultantID, ColumnID, Value)
            Case Is >= eColumn.SECTIONresultant
                PutColumnResultant(ResultantID, ColumnID, Value)
        End Select
    End Sub

    ''' <summary>
    ''' Splits a polygon name into mapsheet, polygon and subpolygon, treating underscores and
    ''' hyphens as spaces. The first word must be a known prefix, then a letter A to P, then an
    ''' optional dot and a rest that passes gIsNumeric with a value from 1 to 100. The second and
    ''' third words become polygon and subpolygon. For "92B045_12_3" this gives mapsheet 092B045,
    ''' polygon 12 and subpolygon 3. If any step fails, Mapsheet is set to none and Polygon to the
    ''' whole cleaned name.
    ''' </summary>
    Friend Sub NameToMapPolySub(ByVal Name As String, ByRef Mapsheet As String, ByRef Polygon As String, ByRef SubPolygon As String)
        Name = Name.Replace("_", " ").Replace("-", " ").Trim
        Mapsheet = ""
        Polygon = ""
        SubPolygon = ""

        ' Split uses a single space, so consecutive spaces produce empty words, which then land in
        ' Polygon or SubPolygon as empty strings.
        Dim sp As String() = Split(Name, " ")
        Dim bHere As Boolean = False
        Dim tmp As String = sp(0).Trim

        'mapsheet
        Dim TwoDigit As String = ""
        ' Prefixes are tried in order, but no two-digit prefix begins a three-digit one, so the
        ' order does not change the match. A two-digit prefix is padded to three digits with a
        ' leading 0.
        Dim MapsheetPrefix As String() = {"82", "83", _
                                          "92", "93", "94", _
                                          "102", "103", "104", _
                                          "114"}
        ' A leading zero or letter O is dropped, so 092 and O92 both match prefix 92.
        If tmp.StartsWith("0") Or tmp.StartsWith("O") Then
            tmp = tmp.Substring(1)
        End If
        For i As Integer = 0 To MapsheetPrefix.GetUpperBound(0)
            If tmp.StartsWith(MapsheetPrefix(i)) Then
                TwoDigit = MapsheetPrefix(i)
                If TwoDigit.Length = 2 Then TwoDigit = "0" + TwoDigit
                tmp = tmp.Substring(MapsheetPrefix(i).Length)
                bHere = True
                Exit For
            End If
        Next
        If bHere Then
            'letter
            bHere = False
            ' The letter is taken only when something follows it and it lies in A to P in either
            ' case. It is stored in uppercase.
            If tmp.Length > 1 Then
                Dim dchar As Integer = Asc(tmp.ToCharArray()(0))
                If (dchar >= Asc("A") And dchar <= Asc("P")) OrElse (dchar >= Asc("a") And dchar <= Asc("p")) Then
                    tmp = tmp.Substring(1)
                    TwoDigit = TwoDigit + Chr(dchar).ToString.ToUpper
                    bHere = True
                End If
            End If

        End If

        ' A dot between the letter and the number is allowed, as in 092B.045.
        If tmp.StartsWith(".") Then
            tmp = tmp.Substring(1)
        End If

        If bHere Then
            'number

            bHere = False
            ' The number is written with three digits, so 7 becomes 007 and 45 becomes 045.
            If tmp.Length > 0 Then
                If gIsNumeric(tmp) Then
                    Dim tmpnum As Integer = CInt(tmp)
                    If tmpnum >= 1 And tmpnum <= 100 Then
                        TwoDigit = TwoDigit + tmpnum.ToString("000")
                        bHere = True
                    End If
                End If
            End If
        End If

        If bHere = False Then
            'mapsheet not found, entire name is poly id
            Mapsheet = none
            Polygon = Name
            Exit Sub
        End If

        Mapsheet = TwoDigit

        ' Polygon and subpolygon are taken only when those words exist, so a one-word name leaves
        ' both empty.
        If sp.GetUpperBound(0) > 0 Then
            Polygon = sp(1)

        End If
        If sp.GetUpperBound(0) > 1 Then
            SubPolygon = sp(2)
        End If

    End Sub

    ''' <summary>
    ''' Overload for a whole name: it splits the name with NameToMapPolySub and looks it up with an
    ''' empty ResultID.
    ''' </summary>
    Friend Function SetResultID(ByVal Name As String, ByVal UniqueID As String) As Integer
        Dim Mapsheet As String = ""
        Dim Polygon As String = ""
        Dim SubPolygon As String = ""

        NameToMapPolySub(Name, Mapsheet, Polygon, SubPolygon)

        Return SetResultID(Mapsheet, Polygon, SubPolygon, UniqueID, "")

    End Function


    ''' <summary>
    ''' Returns the index in cResultant of the resultant an imported row belongs to, either finding
    ''' an existing one or adding a stand and resultant. cProject.UsingUniqueID picks the match: by
    ''' resultant name, by UniqueID, by row (which always adds), or by mapsheet, polygon and
    ''' subpolygon. The result is a resultant index, -1 for a blank polygon or -3 for a skipped
    ''' duplicate. The counters record which outcome happened.
    ''' </summary>
    Friend Function SetResultID(ByVal Mapsheet As String, ByVal Polygon As String, ByVal SubPoly As String, ByVal UniqueID As String, ByVal ResultID As String, Optional ByVal IgnoreMapsheet As Boolean = False, Optional ByVal IgnoreSubpolygon As Boolean = False) As Integer
        ' The mapsheet's classifier item ID is looked up once, both to compare against each
        ' ResultantItemID and to reassign it on a UniqueID match.
        Dim ClassifierID As Integer = grpMapsheet.GetClassifierItemID(Mapsheet)
        Dim Std As clsStand = Nothing
        If cProject.UsingUniqueID = eUnique.ResultantID Then
            For x As Integer = 0 To cResultant.GetUpperBound(0)
                ' Resultant names are cached in tmpResult on first use and compared ignoring case.
                If cResultant(x).tmpResult = "" Then
                    cResultant(x).tmpResult = GetResultantName(x)
                End If
                If String.Compare(cResultant(x).tmpResult, ResultID, True) = 0 Then
                    UpdatePoly += 1
                    Return x
                End If
            Next
        ElseIf cProject.UsingUniqueID = eUnique.UniqueID Then
            For x As Integer = 0 To cResultant.GetUpperBound(0)
                If String.Compare(cResultant(x).UniqueID, UniqueID, True) = 0 Then
                    ' A UniqueID match moves the resultant to the imported polygon, subpolygon and
                    ' mapsheet before returning it.
                    cResultant(x).cStand.Poly_ID = Polygon
                    cResultant(x).SubPolygon = SubPoly
                    grpMapsheet.ResultantItemID(x) = ClassifierID
                    UpdatePoly += 1
                    Return x
                End If
            Next
        ElseIf cProject.UsingUniqueID = eUnique.RowID OrElse UpdateMode = 2 Then
            'no change
        Else
            ' Polygon matching needs a polygon, so a blank one is counted in BlankSkip and refused
            ' with -1.
            If Polygon.Trim = "" Then
                BlankSkip += 1
                Return -1
            Else
                For x As Integer = 0 To cResultant.GetUpperBound(0)
                    ' A resultant on the same mapsheet (or on any mapsheet when IgnoreMapsheet is
                    ' set) with the same Poly_ID puts its stand in Std, and the last such stand
                    ' found is kept. Even when no subpolygon matches, the new resultant is then
                    ' added to that existing stand below.
                    If IgnoreMapsheet OrElse _
                       grpMapsheet.ResultantItemID(x) = ClassifierID Then
                        If String.Compare(cResultant(x).cStand.Poly_ID, Polygon, True) = 0 Then
                            Std = cResultant(x).cStand
                            If IgnoreSubpolygon OrElse _
                               String.Compare(cResultant(x).SubPolygon, SubPoly, True) = 0 Then
                                'duplicate found; ask to update
                                Select Case UpdateMode
                                    Case -1
                                        ' Yes, No and Cancel set UpdateMode to 1, 2 or 0, so the
                                        ' question is not asked again while the mode stays set. No
                                        ' also clears Std so the duplicate gets a stand of its
                                        ' own. From then on, the UpdateMode = 2 test above sends
                                        ' every later row straight to the add path.
                                        Select Case MessageBox.Show("YES - Update duplicate with imported information" + vbNewLine + _
                                                                     "No - Add duplicate polygons" + vbNewLine + _
                                                                     "Cancel - Skip duplicate polygons", _
                                                                     "Update polygons?", _
                                                                     MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                                            Case Windows.Forms.DialogResult.Yes
                                                'yes - update poly
                                                UpdateMode = 1
                                                UpdatePoly += 1
                                                Return x
                                            Case Windows.Forms.DialogResult.No
                                                UpdateMode = 2
                                                Std = Nothing
                                                Exit For
                                            Case Windows.Forms.DialogResult.Cancel
                                                UpdateMode = 0
                                                DuplicateSkip += 1
                                                Return -3
                                        End Select
                                        DuplicateSkip += 1
                                        Return -3
                                    Case 1
                                        UpdatePoly += 1
                                        Return x
                                    Case 0
                                        DuplicateSkip += 1
                                        Return -3
                                    Case Else
                                        Exit For
                                End Select
                            End If

                        End If
                    End If
                Next
            End If
        End If

        'add poly
        AddedPoly += 1
        ' AddedPoly has already been counted by this point. When no stand was matched, a new
        ' clsStand is appended to cStand, and a blank polygon, possible in the ID-based modes,
        ' falls back to UniqueID as its Poly_ID.
        If Std Is Nothing Then
            Dim StdID As Integer = cStand.GetUpperBound(0) + 1
            ReDim Preserve cStand(StdID)
            If Polygon = "" Then Polygon = UniqueID
            Std = New clsStand(StdID)
            Std.Poly_ID = Polygon
            cStand(StdID) = Std
        End If

        Dim newsubpolyID As Integer = -1
        ' An existing resultant in the stand with the same subpolygon, ignoring case, is returned
        ' instead of a new one. Its global index is found by comparing references in cResultant.
        For y As Integer = 0 To Std.cResultants.GetUpperBound(0)
            If String.Compare(Std.cResultants(y).SubPolygon, SubPoly, True) = 0 Then
                For z As Integer = 0 To cResultant.GetUpperBound(0)
                    If cResultant(z) Is Std.cResultants(y) Then
                        Return z
                    End If
                Next
            End If
        Next

        ' The new resultant is appended to the stand's own list and to cResultant as the same
        ' object and linked back to its stand. It also records its global index in tmpGlobalResID,
        ' which GetColumnS relies on.
        newsubpolyID = Std.cResultants.GetUpperBound(0) + 1
        ReDim Preserve Std.cResultants(newsubpolyID)
        Std.cResultants(newsubpolyID) = New clsResultant(-1, newsubpolyID)
        Std.cResultants(newsubpolyID).SubPolygon = SubPoly
        Std.cResultants(newsubpolyID).UniqueID = UniqueID

        'resultant
        Dim GlobalResID As Integer = cResultant.GetUpperBound(0) + 1
        ReDim Preserve cResultant(GlobalResID)
        cResultant(GlobalResID) = Std.cResultants(newsubpolyID)
        cResultant(GlobalResID).cStand = Std

        cResultant(GlobalResID).tmpGlobalResID = GlobalResID
        ' The classifiers are refreshed after the new index exists in cResultant, and then the
        ' mapsheet classifier is set for it.
        UpdateAllClassifiers()
        grpMapsheet.SetClassifier(Mapsheet, GlobalResID, True)

        Return GlobalResID
    End Function
#Region "Recent files"

    ''' <summary>
    ''' Puts filename first in the recent-files list held as registry values named 1 to 9. Each
    ''' older entry moves down one place until the entry equal to filename, which is dropped, and
    ''' the entries after it keep their places. When the name is new, the ninth entry falls off. For
    ''' a list A, B, C, D with C added, the result is C, A, B, D.
    ''' </summary>
    Friend Sub AddFileToRecent(ByVal filename As String)
        Dim rptr As String()
        Dim i As Integer
        Dim tmpnext As Integer
        Dim add As Integer

        'create reporting list
        ReDim rptr(9)

        'add first item
        add = 1

        'copy recent from registry
        For i = 1 To 9
            ' GetValue with a default of "" makes a missing value read as empty. rptr(0) is never
            ' used, so index i matches the registry value name.
            rptr(i) = rgkRecentFiles.GetValue(i.ToString, "").ToString
        Next i

        'set first item as current file
        rgkRecentFiles.SetValue("1", filename)

        ' The = comparison ignores case under Option Compare Text. An entry is rewritten only when
        ' it is not empty and its new position is 9 or lower.
        For i = 1 To 9
            If filename = rptr(i) Then
                'current file is same as one already in the list, so set first item to overwrite it
                add = 0
            Else
                tmpnext = i + add
                If tmpnext < 10 AndAlso rptr(i) <> "" Then
                    rgkRecentFiles.SetValue(tmpnext.ToString, rptr(i))
                End If
            End If
        Next i

    End Sub

#End Region

End Module
