' Converts between grid cells and the project's resultant, stand, reforest and forest objects. The
' GetColumn functions render one field as display text, and the PutColumn subs parse text back
' into that field. Most writes go through the Changed overloads, which store a value only when it
' differs and then count the edit on cProject. Square brackets in output mark a value taken from a
' default or a calculation rather than one the user entered. Option Compare Text makes every
' string "=" and string Select Case in this file case-insensitive.
Option Compare Text

Partial Module modFile

    ''' <summary>
    ''' Returns the read-only, derived columns of the resultant found at cResultant(ResultantID).
    ''' PutColumnResultantOutput accepts these same columns but only stores CurAge.
    ''' </summary>
    Friend Function GetColumnResultantCalc(ByVal ResultantID As Integer, ByVal ColumnID As eColumn) As String
        'resultant calculated field (eg label)

        Dim cResult As clsResultant = cResultant(ResultantID)

        Select Case ColumnID

            Case eColumn.SECTIONresultantoutput
                GetColumnResultantCalc = modCalculate.GetResultantName(ResultantID)

            Case eColumn.GeneratedLabel
                'the internal calculated label

                If grpFMLB.ResultantItemID(ResultantID) = 0 Then
                    ' An FMLB item id of 0 means no FMLB classifier is set, so a label is built
                    ' from the yield type, species mix and site index. Otherwise the FMLB lookup
                    ' text is returned instead.
                    Dim sln As String = ""

                    ' The label always describes the stand's cExForest forest.
                    Dim cForest As clsForest = cResult.cStand.cExForest
                    'scenario eg label
                    Select Case cForest.YieldType
                        ' Only VDYP and TIPSY add a letter prefix and go on to add species and
                        ' site index. The other yield types return a fixed word straight away.
                        Case eYieldType.VDYP : sln &= "V "
                        Case eYieldType.TIPSY : sln &= "T "
                        Case eYieldType.NSR : Return "NSR"
                        Case eYieldType.NC : Return "Non Commercial"
                        Case eYieldType.TASS : Return "TASS"
                        Case eYieldType.Custom : Return "Custom"
                    End Select

                    ' Tdom collects the codes of species with 10 through 19 percent, and Sdom
                    ' collects all others from 20 up. For example, with VDYP, Fd 60, Cw 25, Hw 15
                    ' and Pl 5, and SiteIndexX10 285, the label is "V FdCw(Hw) 28.5".
                    Dim Tdom As String = ""
                    Dim Sdom As String = ""

                    For i As Integer = 0 To cForest.Species.GetUpperBound(0)
                        If cForest.Species(i) IsNot Nothing Then
                            If cForest.Species(i).SpecVRI IsNot Nothing Then
                                ' Only the first two characters of the VRI code are used: the
                                ' first upper-cased and the second lower-cased, so "FD" becomes
                                ' "Fd".
                                Dim s As String = Char.ToUpper(cForest.Species(i).SpecVRI.Code(0))
                                If cForest.Species(i).SpecVRI.Code.Length > 1 Then
                                    s &= Char.ToLower(cForest.Species(i).SpecVRI.Code(1))
                                End If

                                ' A species under 10 percent matches the empty first case and is
                                ' left out of the label.
                                Select Case cForest.Species(i).Percent
                                    Case Is < 10
                                    Case 10 To 19
                                        Tdom &= s
                                    Case Else
                                        Sdom &= s
                                End Select
                            End If
                        End If
                    Next

                    ' Parentheses are added only when at least one species falls in the 10 to 19
                    ' band, so no "()" appears. SiteIndexX10 holds tenths, so 285 prints as 28.5.
                    If Tdom.Length > 0 Then Tdom = "(" & Tdom & ")"
                    sln &= Sdom
                    sln &= Tdom
                    ' Clears only the local reference; the stand still holds its forest.
                    cForest = Nothing

                    'site index
                    GetColumnResultantCalc = sln & " " & (cResult.cStand.SiteIndexX10 / 10).ToString("0.0")

                Else
                    ' The FMLB label comes from the classifier lookup, not from the species.
                    Return "FMLB: " & grpFMLB.LookupStr(ResultantID, False)
                End If

            Case eColumn.LandCover
                ' Shows the land type as its underlying integer, not its name.
                Return CInt(cResult.tmpLandType).ToString

            Case eColumn.Issues
                Return cResult.tmpError.ToString

            ' A YearEstablished of 0 means unknown, so no age is computed.
            Case eColumn.CurAge
                If cResult.cStand.YearEstablished = 0 Then Return "n/a"
                ' The age is measured from the project base year unless that is -1, and from the
                ' current calendar year in that case. With a base year of 2020 and establishment
                ' in 1985, the result is "35".
                Dim ReferenceYear As Integer = Now.Year
                If cProject.ProjectBaseYear <> -1 Then ReferenceYear = cProject.ProjectBaseYear
                Return (ReferenceYear - cResult.cStand.YearEstablished).ToString("0")

            Case Else
                ' Unknown columns log a warning and yield an empty cell.
                modFile.AddMsg("ResultantCalc Column Not Found: " & ColumnID.ToString, eMsgTyp.warn, True)
                Return ""

        End Select

    End Function

    ''' <summary>
    ''' Covers only the two stand fields that can be read without a resultant.
    ''' </summary>
    Friend Function GetColumnResultantStand(ByVal cStand As clsStand, ByVal ColumnID As eColumn) As String
        'stand level column attribute (may be imported or edited internally)
        Select Case ColumnID

            Case eColumn.Polygon : Return cStand.Poly_ID
            Case eColumn.FriendlyName : Return cStand.FriendlyName

            Case Else
                modFile.AddMsg("Stand Column Not Found: " & ColumnID.ToString, eMsgTyp.warn, True)
                Return ""

        End Select

    End Function
    ''' <summary>
    ''' Returns the editable resultant columns. PutColumnResultant parses each of these back, so a
    ''' displayed value can be written back unchanged.
    ''' </summary>
    Friend Function GetColumnResultant(ByVal ResultantID As Integer, ByVal ColumnID As eColumn) As String
        'resultant level column attribute (may be imported or edited internally)

        Dim cResult As clsResultant = cResultant(ResultantID)

        Select Case ColumnID

            Case eColumn.SECTIONresultant : Return cResult.UniqueID

            ' The row id is the resultant's index itself.
            Case eColumn.RowID : Return ResultantID.ToString("0")
            Case eColumn.Mapsheet : Return grpMapsheet.LookupStr(ResultantID, False)
            Case eColumn.Polygon : Return cResult.cStand.Poly_ID
            Case eColumn.FriendlyName : Return cResult.cStand.FriendlyName

            Case eColumn.Subpolygon : Return cResult.SubPolygon

            ' The "#" format prints a SortID of 0 as an empty string.
            Case eColumn.Sort : Return cResult.SortID.ToString("#")
            ' The eDelete value is shown as its integer, and the Delete case of PutColumnResultant
            ' reads that integer back.
            Case eColumn.Delete : Return CInt(cResult.Deleted).ToString("0")

            Case eColumn.FMLB : Return grpFMLB.LookupStr(ResultantID, False)
            Case eColumn.AreaGross
                ' A GrossArea of -1 means none was entered. The area from calcArea is then shown
                ' in brackets, divided by 10000 with one to four decimals, so 125000 appears as
                ' "[12.5]".
                If cResult.GrossArea = -1 Then
                    Return "[" & (cResult.calcArea(eArea.Gross) / 10000).ToString("0.0###") & "]"
                Else
                    Return (cResult.calcArea(eArea.Gross) / 10000).ToString("0.0###")
                End If
            Case eColumn.AreaExclude
                ' A negative stored value encodes a percentage in tenths: -250 / -1000 = 0.25,
                ' which the "%" format prints as "25.0%". A positive value is an area, scaled like
                ' the gross area.
                If cResult.ExcluedArea < 0 Then
                    Return (cResult.ExcluedArea / -1000).ToString("0.0%")
                Else
                    Return (cResult.ExcluedArea / 10000).ToString("0.0###")
                End If
            Case eColumn.AreaExcludeReason : Return cResult.ExcludeReason
            Case eColumn.AreaRoads
                ' Road area uses the same negative-percentage or positive-area encoding as the
                ' excluded area.
                If cResult.FutureRoadArea < 0 Then
                    Return (cResult.FutureRoadArea / -1000).ToString("0.0%")
                Else
                    Return (cResult.FutureRoadArea / 10000).ToString("0.0###")
                End If
            ' Net area is always bracketed because it is computed. PutColumnResultant calls
            ' CalcNetArea after each area edit.
            Case eColumn.AreaNet : Return "[" & (cResult.calcArea(eArea.Inc) / 10000).ToString("0.0###") & "]"

            Case eColumn.Ownership : Return grpOwnership.LookupStr(ResultantID, True)

            Case eColumn.BEC
                ' The check is by reference against the DefaultBEC object. A stand pointing at
                ' that object shows the project default code in brackets, or "[]" when the project
                ' has none. PutColumnResultant reads a leading "[" back the same way.
                If cResult.cStand.BEC Is DefaultBEC Then
                    If cProject.DefaultBEC Is Nothing Then
                        Return "[]"
                    Else
                        Return "[" & cProject.DefaultBEC.code & "]"
                    End If

                Else
                    ' An explicitly set BEC appears without brackets, and a missing one as "[]".
                    If cResult.cStand.BEC Is Nothing Then
                        Return "[]"
                    Else
                        Return cResult.cStand.BEC.code

                    End If
                End If

            Case eColumn.BEC_Subzone_Variant : Return cResult.cStand.BEC_subzone_variant

            Case eColumn.YearEstablished
                ' A year of 0 displays as "n/a". PutColumnResultant's TryParse fails on "n/a" and
                ' stores 0 again, so the value survives an edit cycle.
                If cResult.cStand.YearEstablished = 0 Then Return "n/a"
                Return cResult.cStand.YearEstablished.ToString("0")

            Case eColumn.Comment : Return cResult.Comment
            Case eColumn.LabelOverride : Return cResult.encMapLabelOverride
            Case eColumn.LabelX : Return cResult.MapLabelX.ToString("0")
            Case eColumn.LabelY : Return cResult.MapLabelY.ToString("0")

            ' Gives the same name as the SECTIONresultantoutput column of GetColumnResultantCalc.
            Case eColumn.Resultant : Return modCalculate.GetResultantName(ResultantID)

            Case Else
                modFile.AddMsg("resultant Column Not Found: " & ColumnID.ToString, eMsgTyp.warn, True)
                Return ""

        End Select

    End Function

    'Change
    Friend Sub Changed(ByRef ExistingValue As eDelete, ByVal NewValue As eDelete)
        ' Each Changed overload takes the target ByRef. Only when the values differ does it add
        ' one to tmpNumChanges, stamp dLastChanged and store the new value, so writing the same
        ' value again leaves the change count alone.
        If ExistingValue <> NewValue Then
            cProject.tmpNumChanges += 1
            cProject.dLastChanged = Now
            ExistingValue = NewValue
        End If
    End Sub
    Friend Sub Changed(ByRef ExistingValue As String, ByVal NewValue As String)
        ' The string comparison ignores case, so changing "abc" to "ABC" counts as no change and
        ' the old casing is kept.
        If String.Compare(ExistingValue, NewValue, True) <> 0 Then
            cProject.tmpNumChanges += 1
            cProject.dLastChanged = Now
            ExistingValue = NewValue
        End If
    End Sub
    Friend Sub Changed(ByRef ExistingValue As Integer, ByVal NewValue As Integer)
        If ExistingValue <> NewValue Then
            cProject.tmpNumChanges += 1
            cProject.dLastChanged = Now
            ExistingValue = NewValue
        End If
    End Sub
    ''' <summary>
    ''' Date values are compared exactly, including the time part.
    ''' </summary>
    Friend Sub Changed(ByRef ExistingValue As Date, ByVal NewValue As Date)
        If ExistingValue <> NewValue Then
            cProject.tmpNumChanges += 1
            cProject.dLastChanged = Now
            ExistingValue = NewValue
        End If
    End Sub
    ''' <summary>
    ''' Double values are compared exactly, so any difference in the last digit counts as a change.
    ''' </summary>
    Friend Sub Changed(ByRef ExistingValue As Double, ByVal NewValue As Double)
        If ExistingValue <> NewValue Then
            cProject.tmpNumChanges += 1
            cProject.dLastChanged = Now
            ExistingValue = NewValue
        End If
    End Sub
    Friend Sub Changed(ByRef ExistingValue As Decimal, ByVal NewValue As Decimal)
        If ExistingValue <> NewValue Then
            cProject.tmpNumChanges += 1
            cProject.dLastChanged = Now
            ExistingValue = NewValue
        End If
    End Sub
    Friend Sub Changed(ByRef ExistingValue As Boolean, ByVal NewValue As Boolean)
        If ExistingValue <> NewValue Then
            cProject.tmpNumChanges += 1
            cProject.dLastChanged = Now
            ExistingValue = NewValue
        End If
    End Sub
    Friend Sub Changed(ByRef ExistingValue As clsItem, ByVal NewValue As clsItem)
        ' Items are compared by reference, so a different object with the same content still
        ' counts as a change. The BEC assignments rely on this.
        If ExistingValue IsNot NewValue Then
            cProject.tmpNumChanges += 1
            cProject.dLastChanged = Now
            ExistingValue = NewValue
        End If
    End Sub

    ''' <summary>
    ''' Writes the output-section columns. CurAge is stored by converting the age into a
    ''' YearEstablished, and the four purely derived columns accept a write but store nothing.
    ''' </summary>
    Friend Sub PutColumnResultantOutput(ByVal ResultantID As Integer, ByVal ColumnID As eColumn, ByVal value As String)
        'set resultant level column attribute
        'values must always be passed as string
        'value is stored as interger (for YearEstablished) of clsResultant
        'null values should passed as empty strings
        'all calls to Changed() should be met with a different value to ensure tmpNumChange is incremented
        'assumes cSortFile has been loaded into memory and grids created
        'assume any validation already performed

        'if new eColumns are added to this sub, the new eColumn should be added to modFile.excludeCol

        Dim cResult As clsResultant = cResultant(ResultantID)

        Select Case ColumnID

            Case eColumn.CurAge
                ' Uses the same reference year rule as the CurAge case of GetColumnResultantCalc,
                ' so a displayed age writes back to the same year.
                Dim ReferenceYear As Integer = Now.Year
                If cProject.ProjectBaseYear <> -1 Then ReferenceYear = cProject.ProjectBaseYear
                Dim CurAge As Integer = 0
                ' Text that cannot be parsed, including "" and "n/a", becomes -21. Any age below
                ' -20 clears YearEstablished to 0, meaning unknown. With a reference year of 2020,
                ' "35" stores 1985 and "-5" stores 2025.
                If Not Integer.TryParse(value, CurAge) Then CurAge = -21
                If CurAge < -20 Then
                    Changed(cResult.cStand.YearEstablished, 0)
                Else
                    Changed(cResult.cStand.YearEstablished, ReferenceYear - CurAge)
                End If

            Case eColumn.Comment : Changed(cResult.Comment, value)
            Case eColumn.LabelOverride : Changed(cResult.encMapLabelOverride, value)
            ' Label coordinates are parsed by gInt before the change check.
            Case eColumn.LabelX : Changed(cResult.MapLabelX, gInt(value, False, 1, 0, Integer.MaxValue))
            Case eColumn.LabelY : Changed(cResult.MapLabelY, gInt(value, False, 1, 0, Integer.MaxValue))

            ' These columns have empty bodies, so setting them does nothing. Columns not listed at
            ' all are also ignored, with no warning.
            Case eColumn.SECTIONresultantoutput
            Case eColumn.GeneratedLabel
            Case eColumn.LandCover
            Case eColumn.Issues

        End Select

        ' Releases only the local variable.
        cResult = Nothing

    End Sub

    ''' <summary>
    ''' Parses text back into the fields that GetColumnResultant displays. Any column not listed is
    ''' ignored without a message.
    ''' </summary>
    Friend Sub PutColumnResultant(ByVal ResultantID As Integer, ByVal ColumnID As eColumn, ByVal value As String)
        'set resultant level column attribute
        'values must always be passed as string
        'value is stored as interger (for YearEstablished) or sngle (else) of clsResultant
        'null values should passed as empty strings
        'all calls to Changed() should be met with a different value to ensure tmpNumChange is incremented
        'assumes cSortFile has been loaded into memory and grids created
        'assume any validation already performed

        'if new eColumns are added to this sub, the new eColumn should be added to modFile.excludeCol

        Dim cResult As clsResultant = cResultant(ResultantID)

        Select Case ColumnID

            ' The unique id is stored as text; like every string here, a change of case alone is
            ' not recorded.
            Case eColumn.SECTIONresultant : Changed(cResult.UniqueID, value)

            Case eColumn.Sort : Changed(cResult.SortID, gInt(value, False, 1, 0, Integer.MaxValue))
            ' Mapsheet, FMLB and Ownership are stored through their classifier groups'
            ' SetClassifier rather than through Changed.
            Case eColumn.Mapsheet : grpMapsheet.SetClassifier(value, ResultantID, True)
            Case eColumn.Polygon : Changed(cResult.cStand.Poly_ID, value)
            Case eColumn.FriendlyName : Changed(cResult.cStand.FriendlyName, value)

            Case eColumn.Subpolygon : Changed(cResult.SubPolygon, value)

            ' Blank or whitespace-only text means 0. Other text goes through CInt, so it must be
            ' numeric before it is cast to eDelete.
            Case eColumn.Delete : Changed(cResult.Deleted, CType(If(Trim(value) = "", 0, CInt(value)), eDelete))

            ' FMLB text is passed through FixFMLB before it is classified.
            Case eColumn.FMLB : grpFMLB.SetClassifier(FixFMLB(value), ResultantID, True)

            ' CalcNetArea runs after each area edit so that calcArea(eArea.Inc) stays current for the
            ' AreaNet column.
            Case eColumn.AreaGross : Changed(cResult.GrossArea, gArea(value)) : CalcNetArea(ResultantID)
            ' Negative stored values mean percentages, as GetColumnResultant shows. Math.Max keeps
            ' the result at or above -1000, which displays as "100.0%".
            Case eColumn.AreaExclude : Changed(cResult.ExcluedArea, Math.Max(gAreaPerc(value), -1000)) : CalcNetArea(ResultantID)
            Case eColumn.AreaExcludeReason : Changed(cResult.ExcludeReason, value)
            Case eColumn.AreaRoads : Changed(cResult.FutureRoadArea, gAreaPerc(value)) : CalcNetArea(ResultantID)

            Case eColumn.Ownership : grpOwnership.SetClassifier(value, ResultantID, True)

            ' Blank text points the stand at the DefaultBEC object. Text starting with "[" also
            ' resets the project default to the code inside the brackets, which changes what every
            ' stand using DefaultBEC displays. Any other text is looked up as an explicit code.
            Case eColumn.BEC
                If value.Trim = "" Then
                    Changed(cResult.cStand.BEC, DefaultBEC)
                ElseIf value.StartsWith("[") Then
                    ' The project default is assigned directly, not through Changed, so only the
                    ' stand's own BEC change is counted.
                    cProject.DefaultBEC = cCode(ColCodeIdx(eCodes.BEC)).Find(value.Replace("[", "").Replace("]", "").Trim)
                    Changed(cResult.cStand.BEC, DefaultBEC)
                Else
                    Changed(cResult.cStand.BEC, cCode(ColCodeIdx(eCodes.BEC)).Find(value.Trim))
                End If

            Case eColumn.BEC_Subzone_Variant : Changed(cResult.cStand.BEC_subzone_variant, value)

            ' A TryParse failure leaves YE at 0, which GetColumnResultant shows as "n/a".
            Case eColumn.YearEstablished
                Dim YE As Integer = 0
                Integer.TryParse(value, YE)
                Changed(cResult.cStand.YearEstablished, YE)

            Case eColumn.Comment : Changed(cResult.Comment, value)
            Case eColumn.LabelOverride : Changed(cResult.encMapLabelOverride, value)
            Case eColumn.LabelX : Changed(cResult.MapLabelX, gInt(value, False, 1, 0, Integer.MaxValue))
            Case eColumn.LabelY : Changed(cResult.MapLabelY, gInt(value, False, 1, 0, Integer.MaxValue))

        End Select

        cResult = Nothing

    End Sub

    ''' <summary>
    ''' Parses a reforest cell after trimming it. Silviculture and PC method are compared
    ''' case-insensitively against short aliases and entries of the name and code tables, and
    ''' anything unrecognised maps to 0.
    ''' </summary>
    Friend Sub PutColumnReForest(ByVal ColumnID As eColumn, ByVal cReForest As clsReForest, ByVal Value As String)
        'set reforest level column attribute
        'values must always be passed as string
        'null values should passed as empty strings
        'all calls to Changed() should be met with a different value to ensure tmpNumChange is incremented
        'assumes cSortFile has been loaded into memory and grids created
        'assume any validation already performed

        'if new eColumns are added to this sub, the new eColumn should be added to modFile.excludeCol

        Value = Value.Trim
        Dim cSilv As modFile.clsReForest = cReForest

        Select Case ColumnID

            Case eColumn.SECTIONsilviculture
                ' Changed has no eSilv overload, so the enum is copied to an integer, changed
                ' there, and cast back at the end. A change is counted only if the new index
                ' differs from the current one.
                Dim s As Integer = CInt(cSilv.Silvi)
                Select Case Value
                    Case "CC", "C", sSilviName(1), sSilviCode(1) : Changed(s, 1)
                    Case "REFOREST", "R", "RE", sSilviName(2), sSilviCode(2) : Changed(s, 2)
                    Case "PC", "P", sSilviName(3), sSilviCode(3) : Changed(s, 3)
                    Case Else : Changed(s, 0)
                End Select
                cSilv.Silvi = CType(s, eSilv)

            ' The PC columns are written only while Silvi is PartialCut. When a row is imported,
            ' the silviculture column must therefore be set before these, or they are skipped.
            Case eColumn.PCPerc : If cSilv.Silvi = eSilv.PartialCut Then Changed(cSilv.PCPerc, gInt(Value, True, 1, -1, Integer.MaxValue))
            Case eColumn.PCNext : If cSilv.Silvi = eSilv.PartialCut Then Changed(cSilv.PCNext, gInt(Value, True, 1, -1, Integer.MaxValue))
            Case eColumn.PCMeth
                If cSilv.Silvi = eSilv.PartialCut Then
                    ' Uses the same integer round trip as Silvi. Only entry 1 of sPCmeth or
                    ' sPCmethCode is recognised; any other text stores 0.
                    Dim m As Integer = CInt(cSilv.PCMeth)
                    Select Case Value
                        Case sPCmeth(1), sPCmethCode(1) : Changed(m, 1)
                        Case Else : Changed(m, 0)
                    End Select
                    cSilv.PCMeth = CType(m, ePCmeth)
                End If

            Case eColumn.NoHarvReason : Changed(cSilv.NoHarvReason, Value)

            Case eColumn.RegenDelay : Changed(cSilv.RegenDelay, gInt(Value, True, 1, -1, Integer.MaxValue))

            Case Else
                ' Unknown columns are logged and nothing is stored.
                modFile.AddMsg("Reforest Column Not Found: " & ColumnID.ToString, eMsgTyp.warn, True)

        End Select

        cSilv = Nothing

    End Sub

    ''' <summary>
    ''' Mirrors PutColumnReForest. Silviculture and PC method are shown through the code tables
    ''' indexed by the enum, so the displayed text parses back to the same value. The PC columns are
    ''' blank unless Silvi is PartialCut.
    ''' </summary>
    Friend Function GetColumnReForest(ByVal ColumnID As eColumn, ByVal cReForest As clsReForest) As String

        'if new eColumns are added to this function, the new eColumn should be added to modFile.excludeCol

        Dim cSilv As clsReForest = cReForest
        Select Case ColumnID

            Case eColumn.SECTIONsilviculture : Return sSilviCode(cSilv.Silvi)
            ' Defaults combines the stand's own value with the matching project-level value; the
            ' last argument is 1 here and 10 for the x10 fields.
            Case eColumn.PCPerc : If cSilv.Silvi = eSilv.PartialCut Then Return Defaults(cSilv.PCPerc, cProject.PCperc, 1) Else Return ""
            Case eColumn.PCNext : If cSilv.Silvi = eSilv.PartialCut Then Return Defaults(cSilv.PCNext, cProject.PCNext, 1) Else Return ""
            Case eColumn.PCMeth : If cSilv.Silvi = eSilv.PartialCut Then Return sPCmethCode(cSilv.PCMeth) Else Return ""

            Case eColumn.NoHarvReason : Return cSilv.NoHarvReason

            Case eColumn.RegenDelay : Return Defaults(cSilv.RegenDelay, cProject.RegenDelay, 1)

            Case Else
                modFile.AddMsg("Reforest Column Not Found: " & ColumnID.ToString, eMsgTyp.warn, True)
                Return ""

        End Select

    End Function

    ''' <summary>
    ''' Renders forest and yield columns, returning "" when there is no forest. CommaSep switches
    ''' counts to the "#,0" format, so 12500 prints as "12,500" instead of "12500".
    ''' </summary>
    Friend Function GetColumnForest(ByVal ColumnID As eColumn, ByVal cForest As clsForest, Optional ByVal desc As Boolean = False, Optional ByVal CommaSep As Boolean = False) As String
        'CommaSep used for numbers with large range (eg density)

        If cForest Is Nothing Then Return ""

        Dim numFormat As String = "0"
        If CommaSep Then numFormat = "#,0"

        Dim cSilv As modFile.clsForest = cForest

        Select Case ColumnID

            Case eColumn.SECTIONforest : Return cSilv.YieldName
            Case eColumn.YieldMeth : Return sYieldTypeCode(cSilv.YieldType)
            Case eColumn.Spec1, eColumn.Spec2, eColumn.Spec3, eColumn.Spec4, eColumn.Spec5, eColumn.Spec6
                ' The species slot is the offset from Spec1 within eColumn, so Spec3 gives index
                ' 2; this relies on Spec1 to Spec6 being consecutive. A slot beyond the array, or
                ' an empty slot, gives "".
                Dim SpecID As Integer = ColumnID - eColumn.Spec1
                If SpecID > cSilv.Species.GetUpperBound(0) Then Return ""
                If cSilv.Species(SpecID) Is Nothing Then Return ""
                If cSilv.Species(SpecID).SpecVRI Is Nothing Then Return ""
                ' The desc flag selects the species' full name instead of its code.
                If desc Then Return cSilv.Species(SpecID).SpecVRI.Name Else Return cSilv.Species(SpecID).SpecVRI.Code

            Case eColumn.Perc1, eColumn.Perc2, eColumn.Perc3, eColumn.Perc4, eColumn.Perc5, eColumn.Perc6
                Dim SpecID As Integer = ColumnID - eColumn.Perc1
                If SpecID > cSilv.Species.GetUpperBound(0) Then Return ""
                If cSilv.Species(SpecID) Is Nothing Then Return ""
                Return cSilv.Species(SpecID).Percent.ToString("0")

            Case eColumn.IncludeSpecies1, eColumn.IncludeSpecies2, eColumn.IncludeSpecies3, eColumn.IncludeSpecies4, eColumn.IncludeSpecies5, eColumn.IncludeSpecies6
                Dim SpecID As Integer = ColumnID - eColumn.IncludeSpecies1
                If SpecID > cSilv.Species.GetUpperBound(0) Then Return ""
                If cSilv.Species(SpecID) Is Nothing Then Return ""
                If cSilv.Species(SpecID).Included Then Return "Y" Else Return "N"

            Case eColumn.Genetic1, eColumn.Genetic2, eColumn.Genetic3, eColumn.Genetic4, eColumn.Genetic5, eColumn.Genetic6
                Dim SpecID As Integer = ColumnID - eColumn.Genetic1
                If SpecID > cSilv.Species.GetUpperBound(0) Then Return ""
                If cSilv.Species(SpecID) Is Nothing Then Return ""
                ' A GeneticWorth of -1 means none was entered. The TIPSY species' default GW is
                ' then shown in brackets, or "" if there is no TIPSY data.
                If cSilv.Species(SpecID).GeneticWorth = -1 Then
                    If cSilv.Species(SpecID).SpecVRI Is Nothing Then Return ""
                    If cSilv.Species(SpecID).SpecVRI.cSpecTIPSY Is Nothing Then Return ""
                    Return "[" & cSilv.Species(SpecID).SpecVRI.cSpecTIPSY.GW.ToString("0") & "]"
                Else
                    Return cSilv.Species(SpecID).GeneticWorth.ToString("0")
                End If



            Case eColumn.GenWorth : If cSilv.GW Then Return "Y" Else Return "N"

            Case eColumn.MinCutAge
                Return Defaults(cSilv.MinCutAge, cProject.MinCutAge, 1)

            Case eColumn.MinCutDBH
                ' DBH and volume are stored in tenths, so they use a divisor of 10.
                Return Defaults(cSilv.MinCutDBHx10, cProject.MinCutDBHx10, 10)

            Case eColumn.MinCutVol
                Return Defaults(cSilv.MinCutVolx10, cProject.MinCutVolx10, 10)

            Case eColumn.VAF
                Return cSilv.VAF.ToString("0.00")

            Case eColumn.RefStemsHa
                Return cSilv.RefStemsHa.ToString(numFormat)

            Case eColumn.RefBasalArea
                ' Basal area is stored in tenths: 253 prints as "25.3".
                Return (cSilv.RefBasalAreax10 / 10).ToString("0.0")

            Case eColumn.RefAge
                Return cSilv.RefAge.ToString("0")

            Case eColumn.RefHeight
                ' A RefHeightx10 of -1 falls back to calcHeight, also in tenths, shown in
                ' brackets. "[n/a]" appears when that is -1 as well.
                If cSilv.RefHeightx10 = -1 Then
                    If cSilv.calcHeight = -1 Then
                        Return "[n/a]"
                    Else
                        Return "[" & (cSilv.calcHeight / 10).ToString("0.0") & "]"
                    End If
                Else
                    Return (cSilv.RefHeightx10 / 10).ToString("0.0")
                End If

            Case eColumn.RefDate
                ' Uses the invariant culture and day-first order with no zero padding, so the
                ' output does not depend on the machine's regional settings.
                Return cSilv.dRefDate.ToString("d/M/yyyy", System.Globalization.DateTimeFormatInfo.InvariantInfo)

            Case eColumn.UtilizationFile
                ' An empty code, or one already containing "[", counts as using the project
                ' default utilization file. That default's code is shown in brackets, or "[]" when
                ' there is none.
                If cSilv.UtilizCode = "" Or cSilv.UtilizCode.Contains("[") Then
                    If cProject.DefaultUtilizationFile Is Nothing Then
                        Return "[]"
                    Else
                        Return "[" & cProject.DefaultUtilizationFile.Code & "]"
                    End If
                Else
                    Return cSilv.UtilizCode
                End If

            Case eColumn.Closure
                ' A CrownClosure of -1 uses the first species' VDYP default for the project's
                ' CoastInterior setting, in brackets. Any missing link in that chain, including an
                ' empty Species array, gives "[]".
                If cSilv.CrownClosure = -1 Then
                    If cSilv.Species.GetUpperBound(0) = -1 Then Return "[]"
                    If cSilv.Species(0) Is Nothing Then Return "[]"
                    If cSilv.Species(0).SpecVRI Is Nothing Then Return "[]"
                    If cSilv.Species(0).SpecVRI.cSpecVDYP Is Nothing Then Return "[]"
                    Return "[" & cSilv.Species(0).SpecVRI.cSpecVDYP.defaultCrownClosure(cProject.CoastInterior).ToString & "]"
                End If
                Return cSilv.CrownClosure.ToString("0")

            Case eColumn.StockClass : Return cSilv.StockClass

            ' OAF1 and OAF2 both go through DefaultsOAF, differing only in the flag passed.
            Case eColumn.OAF1 : Return DefaultsOAF(cSilv.OAF1, False)
            Case eColumn.OAF2 : Return DefaultsOAF(cSilv.OAF2, True)

            ' The regeneration code is taken from sRegenLtr, indexed by the Regen value.
            Case eColumn.Regen : Return sRegenLtr(cSilv.Regen)
            Case eColumn.Density : Return cSilv.Density.ToString(numFormat)
            Case eColumn.Thin : If cSilv.Thin Then Return "Y" Else Return "N"
            Case eColumn.Thinned : Return cSilv.Thinned.ToString(numFormat)
            Case eColumn.ComThin : If cSilv.ComThin Then Return "Y" Else Return "N"
            Case eColumn.CTStemha : Return cSilv.CTStemha.ToString(numFormat)

            Case eColumn.CTHeight : Return cSilv.CTHeight.ToString("0")

            Case eColumn.Fert : If cSilv.Fert Then Return "Y" Else Return "N"

            Case eColumn.FertAge : Return cSilv.FertAge.ToString("0")

            Case eColumn.NSRRestockin : Return cSilv.NSRRestockin.ToString("0")
            Case eColumn.NCHarvIn : Return cSilv.NCHarvIn.ToString("0")
            Case eColumn.NCVolHa : Return (cSilv.NCVolHaX10 / 10).ToString("0.0")
            Case eColumn.NCDecid : Return cSilv.NCDeciduous.ToString("0")
            ' NCHeight is held in tenths and is divided by 10 for display.
            Case eColumn.NCHeight : Return (cSilv.NCHeight / 10).ToString("0.0")

            Case eColumn.NCDesc : Return cSilv.NCDesc.Trim

            Case eColumn.FIPstart : If cSilv.FIPstart Then Return "Y" Else Return "N"

            Case Else
                ' Unknown columns return "xxx" followed by the enum name, without logging a
                ' warning.
                Return "xxx" & ColumnID.ToString

        End Select

    End Function

    ''' <summary>
    ''' Grows Species with ReDim Preserve so that index SpecID exists, keeping the current entries.
    ''' It then fills every empty slot with a new clsSpecies("", 0, 0, True). For example, SpecID 3
    ''' on an array whose upper bound is 1 gives upper bound 3, with slots 2 and 3 newly filled.
    ''' </summary>
    Private Sub CheckSpecies(ByVal SpecID As Integer, ByVal cForest As clsForest)
        If SpecID > cForest.Species.GetUpperBound(0) Then ReDim Preserve cForest.Species(SpecID)
        For c As Integer = 0 To cForest.Species.GetUpperBound(0)
            If cForest.Species(c) Is Nothing Then cForest.Species(c) = New clsSpecies("", 0, 0, True)
        Next
    End Sub

End Module
