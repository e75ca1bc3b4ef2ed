' Option Compare Text makes every = and <> string test below case-insensitive, including the
' yield-group Row match and the section tag checks. The module repairs project data in place. It
' offers fixed mapsheet names, assigns and checks per-polygon unique IDs, and rebuilds a temporary
' ordering of stands. LoadYieldGroup parses a block of yield records from a tab-delimited line
' array into shared yield groups, advancing the caller's line index by reference.
Option Compare Text

Partial Module modFile
#Region "Project & Orders"
#End Region
#Region "Project Business"
  ''' <summary>
  ''' Names containing "E+" are split at "E". For example, "9.2E+03" gives "92"\10 = 9 and 3-1 = 2,
  ''' so it proposes "009E002". Clearing the prompt, or pressing Cancel, which returns "", keeps the
  ''' old name.
  ''' </summary>
  Friend Sub FixMapsheets()
    With grpMapsheet
      For I As Integer = 0 To .cItems.GetUpperBound(0)
        If .cItems(I).Name.Contains("E+") Then
          Dim TmpList() As String = .cItems(I).Name.Split("E"c)
          Dim ScaleNum As Integer = Convert.ToInt32(TmpList(0).Replace(".", "")) \ 10
          Dim NTSRev As Integer = Convert.ToInt32(TmpList(1)) - 1
          Dim NewName As String = ScaleNum.ToString("000") & "E" & NTSRev.ToString("000")
          NewName = InputBox("Convert mapsheet " & .cItems(I).Name & " to: ", "Fix mapsheet name", NewName)
          If NewName <> "" Then .cItems(I).Name = NewName
        End If
      Next
    End With
  End Sub
  ''' <summary>
  ''' Numbers each non-deleted polygon consecutively from LastUniqueID+1 and leaves LastUniqueID at
  ''' the highest issued value. For example, with LastUniqueID 10 and three live polygons, the IDs
  ''' are "11", "12" and "13", and the counter ends at 13. Deleted polygons keep their old IDs.
  ''' </summary>
  Friend Sub CreateUniqueID()
    cProject.UsingUniqueID = eUnique.UniqueID
    For I As Integer = 0 To cResultant.GetUpperBound(0)
      If cResultant(I).Deleted = False Then
        cProject.LastUniqueID += 1
        cResultant(I).UniqueID = cProject.LastUniqueID.ToString("0")
      End If
    Next
  End Sub
  ''' <summary>
  ''' Returns "" when the ID is unchanged for this polygon or no other live polygon has it,
  ''' comparing case-insensitively. Otherwise it returns a message naming the polygon that holds it;
  ''' deleted polygons never count as a conflict.
  ''' </summary>
  Friend Function CheckUniqueID(ByVal UniqueID As String, ByVal RID As Integer) As String
    'returns the empty string if the unique ID is ok.
    'findes the polygon with the given unique ID
    If String.Compare(UniqueID, cResultant(RID).UniqueID, True) = 0 Then Return ""
    For I As Integer = 0 To cResultant.GetUpperBound(0)
      If cResultant(I).Deleted = False Then
        If I <> RID Then
          If String.Compare(UniqueID, cResultant(I).UniqueID, True) = 0 Then Return "Unique ID: " & UniqueID & " already in use on polygon: " & GetColumn(I, eColumn.SECTIONresultantoutput, False, False)
        End If
      End If
    Next
    'ok, unique ID not in use by somone else.
    CheckUniqueID = ""
  End Function
#End Region
#Region "<OrderID()>"
  ''' <summary>
  ''' Order is the position in OrderID plus one. For example, OrderID {5, 2} gives polygon 5 order 1
  ''' and polygon 2 order 2. Polygons that are skipped leave gaps and keep 0.
  ''' </summary>
  Friend Sub UpdateOrder()
    For I As Integer = 0 To cResultant.GetUpperBound(0)
      cResultant(I).tmpOrder = 0
    Next
    For J As Integer = 0 To OrderID.GetUpperBound(0)
      If cResultant(OrderID(J)).Deleted = False Then
        If cResultant(OrderID(J)).cStand.cReForest(0).Silvi Then
          If cResultant(OrderID(J)).tmpLandType = eLandType.NSR OrElse cResultant(OrderID(J)).tmpLandType = eLandType.NC Then
            'NSR & NC don't go in order, there are too many
            'these records will have 0 as their order for later sorting
            cResultant(OrderID(J)).tmpOrder = 0
          Else
            'everthing else should have unique order
            cResultant(OrderID(J)).tmpOrder = J + 1
          End If
        End If
      End If
    Next
  End Sub
#End Region
#Region "Yields"
  ''' <summary>
  ''' itm(1) is the yield type code, itm(2) the yield count, itm(3) the comma row and the optional
  ''' itm(4) the util code. A count of 0 returns without consuming any lines.
  ''' </summary>
  Friend Sub LoadYieldGroup(ByVal lns() As String, ByRef l As Integer, ByVal itm() As String)
    Dim NumYields As Integer = Convert.ToInt32(itm(2))
    If NumYields = 0 Then Exit Sub
    Dim Row As String = ""
    Dim YType As eYieldType = eYieldType.VDYP
    YType = eYieldType.VDYP 'assume vary until told other wise
    ' The enum value is taken from the matching index, so the order of sYieldTypeCode must follow
    ' eYieldType.
    For I As Integer = 0 To sYieldTypeCode.GetUpperBound(0)
      If String.Compare(sYieldTypeCode(I), itm(1), True) = 0 Then
        YType = I
        Exit For
      End If
    Next
    ' Row stays "" when itm has no fourth field.
    If itm.GetUpperBound(0) > 2 Then
      If YType = eYieldType.TIPSY Then
        Row = itm(3).Replace("-1", " 0")
      Else
        Row = itm(3).Replace("-", "/")
      End If
    End If
    Dim vt() As String = Row.Split(","c)
    Dim Sage As String = "050"
    ' When element 64 is numeric, it is clamped to 1..999, with 50 otherwise, and formatted to
    ' three digits, e.g. "7" becomes "007". The placeholders in elements 64 and 66 let rows that
    ' differ only there match the same group.
    If vt.GetUpperBound(0) > 66 Then
      'what TIPSY FUM
      'element 64  BEC Subzone/Variant ("MSDw1") No space.
      'element 66  Agarwal projected height
      If IsNumeric(vt(64)) Then
        Dim P As Integer = Convert.ToInt32(vt(64))
        If P < 1 Or P > 999 Then P = 50
        Sage = P.ToString("000")
      End If
      vt(64) = "{SIAGE}"
      vt(66) = "{SIHT}"
    End If
    Row = Join(vt, ",")

    Dim YldGrp As clsYldGrp = Nothing
    For I As Integer = 0 To cYldGrp.GetUpperBound(0)
      ' If() evaluates lazily, so itm(4) is read only when present; a missing util code matches
      ' "".
      If cYldGrp(I).YieldType = YType AndAlso cYldGrp(I).Row = Row AndAlso cYldGrp(I).UtilCode = If(itm.GetUpperBound(0) > 3, itm(4), "") Then
        YldGrp = cYldGrp(I)
        Exit For
      End If
    Next
    Dim StartAt As Integer = 0
    Dim EndAt As Integer = 0
    ' cYldGrp must already be an array, possibly empty, since GetUpperBound is called on it.
    If YldGrp Is Nothing Then
      YldGrp = New clsYldGrp
      YldGrp.YieldType = YType
      YldGrp.Row = Row
      EndAt = NumYields - 1 'I is zero based, numyields is not
      ReDim YldGrp.cYield(EndAt)
      If itm.GetUpperBound(0) > 3 Then
        YldGrp.UtilCode = itm(4)
      End If
      ReDim Preserve cYldGrp(cYldGrp.GetUpperBound(0) + 1)
      cYldGrp(cYldGrp.GetUpperBound(0)) = YldGrp
    Else
      ' An existing group keeps its yields and appends new ones. For example, with 3 held and
      ' NumYields 2, slots 3 and 4 are filled.
      StartAt = YldGrp.cYield.GetUpperBound(0) + 1
      EndAt = StartAt + NumYields - 1 'I is zero based, numyields is not
      ReDim Preserve YldGrp.cYield(EndAt)
    End If
    With YldGrp
      Dim WarnOldYieldAge As Boolean = False
      For I As Integer = StartAt To .cYield.GetUpperBound(0)
        l += 1
        ' If the lines run out, the remaining slots stay Nothing.
        If l > lns.GetUpperBound(0) Then Exit For
        .cYield(I) = New clsYield
        .cYield(I).cYldGrp = YldGrp
        Dim sp() As String = lns(l).Split(ControlChars.Tab)
        With .cYield(I)
          .Filename = sp(1)
          .eStatus = CInt(sp(2))
          .BECSIAGE = sp(3)
          ' Version and run date are read only when the line has at least six fields.
          If sp.GetUpperBound(0) > 4 Then
            .ModelVersion = sp(4)
            .RunDate = Date.ParseExact(sp(5), "yyyyMMddHHmmssfff", System.Globalization.CultureInfo.InvariantCulture)
          End If
          ' numOldYields is not reset here, so it accumulates across calls and also counts yields
          ' with no version field.
          If .ModelVersion <> VersionTIPSY Then
            numOldYields += 1
          End If
          ' A 9-character code gets the three-digit age appended, giving 12 characters.
          If YType = eYieldType.TIPSY AndAlso .BECSIAGE.Length = 9 Then
            .BECSIAGE &= Sage
          End If
          l += 1
          'sage2 loading sage2 Pre 4.3 had all sorts of error.
          Do While l <= lns.GetUpperBound(0)
            ' proPercent1's Maximum must be at least the last line index, or setting Value throws.
            frmWoodlot.proPercent1.Value = l
            If lns(l).StartsWith("[") Then
              l -= 1
              Exit Do
            ElseIf lns(l).StartsWith("*") Then
              Dim StartOf As String = lns(l).Split(ControlChars.Tab)(0)
              If StartOf = "*YieldHeader" Then
                l += 1 'skip the flag
                ' Each block must be closed by a "*" line. The inner loop leaves l on that line
                ' for the outer loop to examine.
                Do Until lns(l).StartsWith("*")
                  If .Header <> "" Then .Header &= nl
                  .Header &= lns(l)
                  l += 1 'get the flag or we will never end.
                Loop
              ElseIf StartOf = "*YieldInformation" Then
                l += 1 'skip the flag
                Do Until lns(l).StartsWith("*")
                  If .Information <> "" Then .Information &= nl
                  .Information &= lns(l)
                  l += 1 'get the flag or we will never end.
                Loop
              ElseIf StartOf = "*YieldErrors" Then
                l += 1 'skip flag
                Do Until lns(l).StartsWith("*")
                  If Not lns(l).StartsWith("Warning:") Then
                    ' .Errors and .Warnings must already be arrays. Lines starting with "Warning:"
                    ' go to Warnings and all others to Errors.
                    ReDim Preserve .Errors(.Errors.GetUpperBound(0) + 1)
                    .Errors(.Errors.GetUpperBound(0)) = lns(l).Trim
                  Else
                    ReDim Preserve .Warnings(.Warnings.GetUpperBound(0) + 1)
                    .Warnings(.Warnings.GetUpperBound(0)) = lns(l).Trim
                  End If
                  l += 1
                Loop
              ElseIf StartOf = "*YieldSpecies" Then
                'old yields added for singleton species.
                Dim tp() As String = lns(l).Split(ControlChars.Tab)
                ' Every tab field after the tag becomes one species, e.g. "*YieldSpecies\tPL\tSX"
                ' yields two.
                ReDim .cSpecies(tp.GetUpperBound(0) - 1)
                For J As Integer = 1 To tp.GetUpperBound(0)
                  .cSpecies(J - 1) = New clsSpecies(tp(J), 0, 0, True)
                Next
                l += 1
              ElseIf StartOf = "*YieldData" Then
                ' Rows hold age, height, DBH, basal area, TPH, total and deciduous volume, then
                ' one volume per species from column 7. The species tag must precede this block.
                Dim lastRow As Integer = Convert.ToInt32(lns(l).Split(ControlChars.Tab)(1))
                Dim fix As Integer = 0
                ' lastRow is the upper bound, so lastRow + 1 data rows follow.
                ReDim .cSpecData(lastRow)
                For J As Integer = 0 To .cSpecData.GetUpperBound(0)
                  l += 1
                  frmWoodlot.proPercent1.Value = l
                  Dim tp() As String = lns(l).Split(ControlChars.Tab)
                  .cSpecData(J) = New clsSpecData
                  .cSpecData(J).Age = Convert.ToInt32(tp(0))
                  .cSpecData(J).Heightx100 = Convert.ToInt32(tp(1))
                  .cSpecData(J).DBHx10 = Convert.ToInt32(tp(2))
                  .cSpecData(J).BasalAreax100 = Convert.ToInt32(tp(3))
                  .cSpecData(J).TPHx10 = Convert.ToInt32(tp(4))
                  .cSpecData(J).VolumeTotx10 = Convert.ToInt32(tp(5))
                  .cSpecData(J).VolumeDecx10 = Convert.ToInt32(tp(6))
                  For K As Integer = 0 To .cSpecies.GetUpperBound(0)
                    .cSpecData(J).SpecVolx10(K) = Convert.ToInt32(tp(7 + K))
                  Next
                  'Strange, have to use intermediate or round off errors.
                  Dim VolTmpD As Integer = 0 'deciduous
                  Dim VolTmpT As Integer = 0 'total
                  ' Totals are rebuilt from included species only. For example, included volumes
                  ' of 100 and a deciduous 40 give a total of 140 and deciduous 40; a stored total
                  ' of 150 is replaced and counted in fix. A missing SpecVRI warns once per call
                  ' and sets the status to none.
                  For K As Integer = 0 To .cSpecies.GetUpperBound(0)
                    If .cSpecies(K).Included Then
                      VolTmpT += .cSpecData(J).SpecVolx10(K)
                      If .cSpecies(K).SpecVRI Is Nothing Then
                        If WarnOldYieldAge = False Then
                          AddMsg("VRI Species is nothing: " & YldGrp.Row.Trim, eMsgTyp.warn, True)
                          .eStatus = modTIPSY.eStatus.none
                          WarnOldYieldAge = True
                        End If
                      Else
                        If .cSpecies(K).SpecVRI.Deciduous Then
                          VolTmpD += .cSpecData(J).SpecVolx10(K)
                        End If
                      End If
                    End If
                  Next
                  If VolTmpD <> .cSpecData(J).VolumeDecx10 Then
                    fix += 1
                    .cSpecData(J).VolumeDecx10 = VolTmpD
                  End If
                  If VolTmpT <> .cSpecData(J).VolumeTotx10 Then
                    fix += 1
                    .cSpecData(J).VolumeTotx10 = VolTmpT
                  End If
                Next
                ' Moves past the last data row onto the following tag line.
                l += 1
                If fix > 0 Then
                  ' One message per data block, however many rows were corrected.
                  AddMsg("Fixing Volume Totals: ", eMsgTyp.warn, True)
                End If
              Else
                'end of yield data
                l -= 1
                Exit Do
              End If
            Else
              l += 1
            End If
          Loop
        End With
      Next
    End With
  End Sub
#End Region
End Module
