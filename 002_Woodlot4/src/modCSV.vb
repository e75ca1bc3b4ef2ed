' Loads polygon records from delimited text lines into the global resultant, stand and forest
' objects. TxtToColumnsOld finds the header row, picks the delimiter with DetectDelimiter, splits
' each line with SplitCSV and maps each header to an index in the CSVnameOld keyword table. Each
' data row is resolved to a resultant through SetResultID, gets its existing and future forest
' objects from AddForest, and then passes each recognised column to ImportItem. ImportItem uses
' gVal to read loose numeric text and CheckSpecies to grow species arrays. The skip and import
' counters and cProject.CoastInterior are module-wide state that is reset at the start of an
' import and reported at its end, and Option Compare Text makes every plain string "=" and Select
' Case match ignore case.
Option Compare Text
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Module modCSV

    ''' <summary>
    ''' Tries each candidate delimiter on the row and returns the first one that yields more than
    ''' minimum fields, because GetUpperBound &gt;= minimum means at least minimum+1 pieces. For
    ''' example, "NAME,AREA" with minimum 1 gives one piece for tab but two for comma, so it returns
    ''' ",".
    ''' </summary>
    Friend Function DetectDelimiter(ByVal row As String, ByVal minimum As Integer) As Char
        '----------------------------------------------------------------------------------------
        '   Detect what delimiter is present in the file.
        '----------------------------------------------------------------------------------------
        Dim RowItems As String()
        Dim Delimiters As Char()

        Dim dl As Integer

        ' The order sets priority. Tab is tried before comma, and space is tried last, so a header
        ' with spaces inside its names still resolves to tab, comma or semicolon when one of those
        ' is present.
        Delimiters = New Char() {vbTab, ",", ";", " "}
        ' "-" is the not-found result, and the caller checks for it to stop the import.
        DetectDelimiter = "-"
        For dl = 0 To Delimiters.GetUpperBound(0)
            RowItems = row.Split(Delimiters(dl))
            If RowItems.GetUpperBound(0) >= minimum Then
                DetectDelimiter = Delimiters(dl)
                Exit For
            End If
        Next dl
    End Function

    ''' <summary>
    ''' Creates a forest only when the caller's reference is Nothing, so calling it again for the
    ''' same stand keeps the existing object. Because the parameter is ByRef, the caller's own
    ''' field, such as cExForest, receives the new object. cGlobalForest must already be allocated,
    ''' since its bound is read before growing.
    ''' </summary>
    Friend Sub AddForest(ByRef curForest As clsForest, ByVal Owner As clsStand, ByVal Rotation As Integer)
        If curForest Is Nothing Then
            ' Grows the global forest list by one slot. ReDim Preserve keeps the forests already
            ' stored.
            ReDim Preserve cGlobalForest(cGlobalForest.GetUpperBound(0) + 1)
            cGlobalForest(cGlobalForest.GetUpperBound(0)) = New clsForest
            ' The caller's field and the new last element of cGlobalForest now hold the same
            ' object, so changes made through either one are shared.
            curForest = cGlobalForest(cGlobalForest.GetUpperBound(0))
            curForest.Owner = Owner
            curForest.xRotation = Rotation
        End If
    End Sub

    ''' <summary>
    ''' Walks the line one character at a time. Each double quote toggles inQuotes, and a delimiter
    ''' outside quotes closes the current field. For example, with ',' the line a,"b,c", d gives
    ''' "a", then "b,c" (the comma inside quotes is kept and the quotes are stripped), then "d"
    ''' after trimming.
    ''' </summary>
    Friend Function SplitCSV(ByVal lin As String, ByVal delim As Char) As String()
        ' Deliver one row from the CSV file.  The row should be split
        ' into separate columns if the value is contained in double quotation
        ' marks or if the value isn't.  It is not expected that values using
        ' double quotation marks will have the delimiter in st.
        Dim inQuotes As Boolean
        ' Fixed buffer with indices 0 to 300, so a single row can yield at most 301 fields.
        Dim Col(300) As String
        Dim BegSec As Integer
        Dim LenSec As Integer
        Dim ch As Integer
        Dim LastCol As Integer

        inQuotes = False
        LastCol = -1
        BegSec = 0
        LenSec = 0

        For ch = 0 To lin.Length - 1
            LenSec = LenSec + 1
            If lin.Chars(ch) = """"c Then
                inQuotes = Not (inQuotes)
            ElseIf lin.Chars(ch) = delim And Not inQuotes Then
                LastCol = LastCol + 1
                ' LenSec has already counted the delimiter, so LenSec - 1 is exactly the field's
                ' length, taken from BegSec.
                Col(LastCol) = lin.Substring(BegSec, LenSec - 1).Trim.Replace("""", "")
                LenSec = 0
                BegSec = ch + 1
            End If
        Next ch
        ' The last field is always added after the loop. An empty line therefore returns one empty
        ' field, and a line ending in the delimiter gets a trailing empty field.
        LastCol = LastCol + 1
        ' This extra increment lets the same LenSec - 1 formula cover the rest of the line. For an
        ' empty line, LenSec becomes 1 and Substring(0, 0) gives "".
        LenSec = LenSec + 1
        Col(LastCol) = lin.Substring(BegSec, LenSec - 1).Trim().Replace("""", "")
        ' Shrinks the array to the fields actually found, so callers can use GetUpperBound as the
        ' last field index.
        ReDim Preserve Col(LastCol)
        SplitCSV = Col
    End Function

    ''' <summary>
    ''' Finds the header, maps columns to keywords, decides which forest objects each row needs, and
    ''' then imports every mapped column through ImportItem. The user sees a list of unknown headers
    ''' they can cancel on, an error list, and a summary of the counters.
    ''' </summary>
    Friend Sub TxtToColumnsOld(ByVal lines() As String) ' Load a CSV file.
        'this load is different because we load in specific columns.  We use keywords
        'to find those columns.
        '----------------------------------------------------------------------------------------
        Dim ColName As String
        Dim HeaderRow As Integer
        Dim i As Integer

        Dim iCol As Integer 'counter for the column

        Dim delim As Char
        Dim RawCol() As String

        Dim NameColumn As Integer
        Dim PolyColumn As Integer
        Dim MapColumn As Integer
        Dim ExistingMgntNum As Integer
        Dim FutureMgntNum As Integer
        Dim LastHeaderCol As Integer

        Dim SkipLine As Integer

        Dim ResultID As Integer

        Dim ForestChar As String

        Dim myMsg As String
        Dim myErr As String

        ' For each file column, holds its index in CSVnameOld, or -1 when the header matches no
        ' keyword.
        Dim ColumnNames() As Integer 'for loading apsen databases

        ' These counters are reset here so that the closing summary covers only this import.
        DuplicateSkip = 0
        BlankSkip = 0
        UpdatePoly = 0
        AddedPoly = 0
        MapPolySkip = 0
        UpdateMode = -1
        ' Reset so that the first FIZ value read in this import decides between coast and
        ' interior, because ImportItem only sets it while it is still none.
        cProject.CoastInterior = eCstInt.none

        myMsg = ""
        HeaderRow = -1

        ' The header is the first line that contains the first keyword anywhere as a substring,
        ' ignoring case. If no line does, the first line containing "POLYGON" is used instead.
        For i = 0 To lines.GetUpperBound(0)
            If InStr(1, lines(i), CSVnameOld(0), vbTextCompare) <> 0 Then
                HeaderRow = i
                Exit For
            End If
        Next
        If HeaderRow = -1 Then
            For i = 0 To lines.GetUpperBound(0)
                If InStr(1, lines(i), "POLYGON", vbTextCompare) <> 0 Then
                    HeaderRow = i
                    Exit For
                End If
            Next
        End If

        ' Without a header row there is nothing to map the columns against, so the import stops
        ' with an error.
        If HeaderRow = -1 Or PolyColumn = -1 Then
            AddMsg("No Header row found", eMsgTyp.err, True)
            Exit Sub
        End If

        'first, find the delimiter.
        delim = DetectDelimiter(lines(HeaderRow), 1)
        If delim = "-"c Then
            AddMsg("Delimiter could not be detected", eMsgTyp.err, True)
            Exit Sub
        End If
        '----- locate the columns
        RawCol = SplitCSV(lines(HeaderRow), delim)
        ReDim ColumnNames(RawCol.GetUpperBound(0))

        NameColumn = -1
        LastHeaderCol = RawCol.GetUpperBound(0)
        ' Each header cell must equal a keyword exactly, ignoring case. A cell matching keyword 0
        ' also records the name column.
        For iCol = 0 To LastHeaderCol
            ColName = RawCol(iCol).Trim

            ColName = Replace(ColName, """", "")
            If ColName Is Nothing Then ColName = ""
            ColumnNames(iCol) = -1
            For i = 0 To CSVnameOld.GetUpperBound(0)
                If String.Compare(ColName, CSVnameOld(i), True) = 0 Then
                    If i = 0 Then NameColumn = iCol
                    ColumnNames(iCol) = i
                    Exit For
                End If
            Next
            ' Unmatched headers are collected into a list. Those columns stay -1 and are never
            ' passed to ImportItem.
            If ColumnNames(iCol) = -1 Then
                myMsg = myMsg & ColName.Trim & vbCrLf
            End If
        Next

        ' Cancelling exits before any data row is read. The counters and the coast/interior
        ' setting have already been reset at this point.
        If myMsg.Trim <> "" Then
            If MessageBox.Show("The following columns headers were in the CSV file but were not imported into Woodlot." & _
        "  All other columns will be imported." & vbCrLf & myMsg, "Keyword(s) Not Found", _
        MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = DialogResult.Cancel Then Exit Sub
        End If

        ' With no NAME column, the mapsheet and polygon columns are found by substring. For
        ' example, a header "POLYGON_ID" counts as the polygon column, and the first match wins.
        If NameColumn = -1 Then
            'both figure out mapsheet and polygon
            PolyColumn = -1
            MapColumn = -1
            For iCol = 0 To RawCol.GetUpperBound(0)
                If InStr(1, RawCol(iCol), "MAPSHEET", vbTextCompare) <> 0 Then
                    MapColumn = iCol
                    Exit For
                End If
            Next
            For iCol = 0 To RawCol.GetUpperBound(0)
                If InStr(1, RawCol(iCol), "POLYGON", vbTextCompare) <> 0 Then
                    PolyColumn = iCol
                    Exit For
                End If
            Next
        End If

        ' The management columns are located by substring before any row is read. Their values
        ' decide which forest objects exist before ImportItem sees the other columns, whatever
        ' order those columns appear in.
        ExistingMgntNum = -1
        FutureMgntNum = -1
        For iCol = 0 To RawCol.GetUpperBound(0)
            If InStr(1, RawCol(iCol), "EXISTINGMGNT", vbTextCompare) <> 0 Then
                ExistingMgntNum = iCol
                Exit For
            End If
        Next
        For iCol = 0 To RawCol.GetUpperBound(0)
            If InStr(1, RawCol(iCol), "FUTUREMGNT", vbTextCompare) <> 0 Then
                FutureMgntNum = iCol
                Exit For
            End If
        Next

        ResultID = -1
        myErr = ""
        ' Every line after the header is treated as data.
        For SkipLine = HeaderRow + 1 To lines.GetUpperBound(0)
            'Get each line and parse it with the column headings
            RawCol = SplitCSV(lines(SkipLine), delim)

            'Assign the columns to the field.
            Dim LastCol As Integer = RawCol.GetUpperBound(0)

            ' Rows that split into only one field are skipped, and that includes blank lines,
            ' since SplitCSV returns one empty field for them.
            If LastCol > 0 Then
                ' Fields beyond the last header column are ignored, because no keyword is mapped
                ' to them.
                If LastCol > LastHeaderCol Then
                    LastCol = LastHeaderCol
                End If
                ' The row must reach every located key column. A column that was not found (-1)
                ' always passes this test.
                If LastCol >= NameColumn And LastCol >= MapColumn And LastCol >= PolyColumn Then
                    If NameColumn = -1 Then
                        ' The mapsheet is optional and is passed as "" when no mapsheet column
                        ' exists. The polygon value comes from the polygon column.
                        ResultID = SetResultID(If(MapColumn = -1, "", RawCol(MapColumn)), RawCol(PolyColumn), "", "", "", False, False)
                    Else
                        ResultID = SetResultID(RawCol(NameColumn), "")
                    End If
                    ' A negative result from SetResultID skips the row entirely.
                    If ResultID >= 0 Then
                        Dim curVDYPFor As clsForest
                        Dim curTIPSYFor As clsForest
                        curVDYPFor = Nothing
                        curTIPSYFor = Nothing
                        ' Existing management "VDYP", "0" or "V" creates the existing forest and
                        ' flags it FIPstart, while "TIPSY", "1" or "T" creates it without that
                        ' flag. Either case replaces the stand's regeneration list with one fresh
                        ' entry, and any other value creates nothing here.
                        Select Case If(ExistingMgntNum = -1, "", RawCol(ExistingMgntNum)).Trim.ToUpper
                            Case "VDYP", "0", "V"
                                AddForest(cResultant(ResultID).cStand.cExForest, cResultant(ResultID).cStand, 0)
                                curVDYPFor = cResultant(ResultID).cStand.cExForest
                                cResultant(ResultID).cStand.cExForest.FIPstart = True
                                ' This discards any regeneration entries already on the stand, so
                                ' a polygon imported again starts from a blank harvest entry.
                                ReDim cResultant(ResultID).cStand.cReForest(0)
                                cResultant(ResultID).cStand.cReForest(0) = New clsReForest
                            Case "TIPSY", "1", "T"
                                AddForest(cResultant(ResultID).cStand.cExForest, cResultant(ResultID).cStand, 0)
                                curTIPSYFor = cResultant(ResultID).cStand.cExForest
                                ReDim cResultant(ResultID).cStand.cReForest(0)
                                cResultant(ResultID).cStand.cReForest(0) = New clsReForest
                        End Select
                        ' A future model that matches the existing one reuses the existing forest.
                        ' A separate rotation-1 forest on cReForest(0) is created only when the
                        ' two differ. For example, existing T with future V sends V-prefixed
                        ' columns to the new future forest and T-prefixed columns to the existing
                        ' one.
                        Select Case If(FutureMgntNum = -1, "", RawCol(FutureMgntNum)).Trim.ToUpper
                            Case "VDYP", "0", "V"
                                curVDYPFor = cResultant(ResultID).cStand.cExForest
                                If Not curTIPSYFor Is Nothing Then
                                    ' cReForest(0) exists here because this branch is only reached
                                    ' when the existing management branch created a forest and
                                    ' reset the list.
                                    AddForest(cResultant(ResultID).cStand.cReForest(0).cForest, cResultant(ResultID).cStand, 1)
                                    curVDYPFor = cResultant(ResultID).cStand.cReForest(0).cForest
                                End If
                            Case "TIPSY", "1", "T"
                                curTIPSYFor = cResultant(ResultID).cStand.cExForest
                                If Not curVDYPFor Is Nothing Then
                                    AddForest(cResultant(ResultID).cStand.cReForest(0).cForest, cResultant(ResultID).cStand, 1)
                                    curTIPSYFor = cResultant(ResultID).cStand.cReForest(0).cForest
                                End If
                        End Select
                        ' A row without a management value still gets the harvest entry that SILVI and the
                        ' check below use.
                        If cResultant(ResultID).cStand.cReForest.GetUpperBound(0) = -1 Then ReDim cResultant(ResultID).cStand.cReForest(0) : cResultant(ResultID).cStand.cReForest(0) = New clsReForest
                        ' Columns are imported in file order. Every mapped column except the name
                        ' column is dispatched by its keyword.
                        For iCol = 0 To LastCol
                            'import the columns.
                            If iCol <> NameColumn Then
                                If ColumnNames(iCol) <> -1 Then
                                    ForestChar = ""

                                    Call ImportItem(ResultID, curVDYPFor, curTIPSYFor, CSVnameOld(ColumnNames(iCol)), RawCol(iCol), ForestChar)
                                    ' After each column, a same-species clearcut is upgraded to a
                                    ' new-forest clearcut whenever a future forest exists. Because
                                    ' the check runs after every column, it takes effect right
                                    ' after SILVI is read, whatever the column order.
                                    If cResultant(ResultID).cStand.cReForest(0).Silvi = eSilv.ClearcutSame And Not cResultant(ResultID).cStand.cReForest(0).cForest Is Nothing Then
                                        cResultant(ResultID).cStand.cReForest(0).Silvi = eSilv.ClearcutNew 'If there is a future forest... then clearcut new.
                                    End If
                                    ' ForestChar is cleared before each call, so only messages
                                    ' from the current column are appended.
                                    If ForestChar <> "" Then
                                        myErr = myErr & ForestChar & vbCrLf
                                    End If
                                End If
                            End If
                        Next iCol

                        ' Set again after the columns, so a future VDYP forest created for this
                        ' row is also flagged.
                        If Not curVDYPFor Is Nothing Then curVDYPFor.FIPstart = True

                        'Set Net areas.
                        CalcNetArea(ResultID)

                    End If
                End If
            End If
        Next SkipLine
        ' All per-column errors from the whole import are shown together in one box.
        If myErr <> "" Then
            MsgBox(myErr)
        End If
        ' The imported count is added plus updated polygons. The total also counts the duplicate,
        ' blank and mapsheet/polygon skips.
        MessageBox.Show( _
            "POLYGONS IMPORTED " & Format(AddedPoly + UpdatePoly, "0") & " OF " & _
            Format(AddedPoly + UpdatePoly + DuplicateSkip + BlankSkip + MapPolySkip, "0") & vbCrLf & _
            Format(AddedPoly, "0") & vbTab & "Polygons Added." & vbCrLf & _
            Format(UpdatePoly, "0") & vbTab & "Duplicate Polygons Updated." & vbCrLf & vbCrLf & _
            "DATA SKIPPED" & vbCrLf & _
            Format(DuplicateSkip, "0") & vbTab & "Duplicate Polygons Skipped." & vbCrLf & _
            Format(BlankSkip, "0") & vbTab & "Blank Lines Skipped." & vbCrLf & _
            Format(MapPolySkip, "0") & vbTab & "Mapsheet and/or Polygon number blank ." & vbCrLf, _
            "Import Complete", MessageBoxButtons.OK, MessageBoxIcon.Information)
        AddMsg((AddedPoly + UpdatePoly).ToString("0") & " polygons imported!", eMsgTyp.info, True)
    End Sub

    ''' <summary>
    ''' Strips currency, thousands and percent marks and spaces, then lets Val read the leading
    ''' number. For example, "$1,234.50" becomes "1234.50", which gives 1234.5. Since commas are
    ''' removed, "1,5" reads as 15, and text with no numeric prefix gives 0.
    ''' </summary>
    Friend Function gVal(ByVal amt As Object) As Double
        'take numerous variations on money string and turn them into
        'a usable double variable
        Dim txt As String
        txt = ""
        If amt Is Nothing Then
            txt = ""
        Else
            txt = System.Convert.ToString(amt).Trim
        End If
        txt = txt.Replace("+", ".") 'sometimes density is written like +.5
        txt = txt.Replace("$", "")
        txt = txt.Replace(",", "")
        txt = txt.Replace("%", "")
        txt = txt.Trim
        txt = txt.Replace(" ", "")

        ' Nothing and blank input both give 0.
        If txt <> "" Then
            gVal = Val(txt)
        Else
            gVal = 0
        End If
    End Function


    ''' <summary>
    ''' Matches the column keyword in three stages: stand and harvest fields, then VDYP fields if a
    ''' VDYP forest was given, then TIPSY fields if a TIPSY forest was given. matchfound passes a
    ''' keyword to the next stage only when the stage before did not claim it. Empty Case arms
    ''' accept a keyword without storing anything. Unknown codes set ErrorMSG and leave the field
    ''' unchanged.
    ''' </summary>
    Private Sub ImportItem(ByVal ResultantID As Integer, ByVal VDYPfor As clsForest, ByVal TIPSYfor As clsForest, ByVal ColumnName As String, ByVal data As String, ByRef ErrorMSG As String)
        Dim iStartYear As Integer
        Dim iSpecies As Integer
        Dim matchfound As Boolean

        'Check project year

        iStartYear = Now.Year
        If cProject.ProjectBaseYear <> -1 Then iStartYear = cProject.ProjectBaseYear

        data = data.Trim
        With cResultant(ResultantID)
            matchfound = True
            Select Case ColumnName.Trim.ToUpper
                '-o.o main.o..o..o CORE DATA o..o..o main.o.-
                Case "NAME"
                    Dim tmpArray() As String
                    'MapSheet and Polygon
                    tmpArray = Split(data, " ")
                    Select Case tmpArray.GetUpperBound(0)
                        Case 0
                            grpMapsheet.SetClassifier(none, ResultantID, True)
                            .cStand.Poly_ID = tmpArray(0)
                        Case 1 To 2
                            grpMapsheet.SetClassifier(tmpArray(0), ResultantID, True)
                            .cStand.Poly_ID = tmpArray(1)
                            If tmpArray.GetUpperBound(0) > 1 Then
                                .SubPolygon = tmpArray(2)
                            End If

                        Case Is > 2
                            'do nothing right now.
                            Exit Select
                    End Select
                ' Convert.ToInt32 rounds half to even, so "2.5" becomes 2 and "3.5" becomes 4.
                Case "SORT"
                    'always default sort to whatever is set
                    .SortID = System.Convert.ToInt32(gVal(data))
                Case "DELETE"
                    .Deleted = eDelete.none
                    ' Appending a space makes Substring safe on empty data. Only a leading Y or 1
                    ' marks the record for recycling, and lower case also matches because of
                    ' Option Compare Text.
                    Select Case (data & " ").Substring(0, 1)
                        Case "Y", "1"
                            .Deleted = eDelete.recycle
                    End Select
                ' The exclusion text itself is passed as the classifier. Only N, NO, 0 or blank
                ' leave the record unexcluded.
                Case "EXCLUDE"
                    .ExcludeReason = ""
                    Select Case data.ToUpper
                        Case "N", "NO", "0", ""
                        Case Else
                            grpFMLB.SetClassifier(data, ResultantID, True)
                    End Select

                ' Converts hectares to whole square metres, so 1.25 becomes 12500.
                Case "AREA"  '•	For gross area in hectares (fractions allowed)
                    .GrossArea = System.Convert.ToInt32(gVal(data) * 10000.0)
                Case "ROADAREA"  '•	optional	0 is default.  For future rd area portion of GA	(0 to GA)
                    .FutureRoadArea = System.Convert.ToInt32(gVal(data) * 10000.0)
                Case "OWNERSHIP"
                    'Ownership
                    grpOwnership.SetClassifier(data, ResultantID, True)
                Case "AGE"
                    ' Four or more characters are read as an establishment year from the first
                    ' four. Shorter values are an age subtracted from the start year, so "40" with
                    ' base year B gives B − 40.
                    If data.Length > 3 Then
                        .cStand.YearEstablished = System.Convert.ToInt32(gVal(data.Substring(0, 4)))
                    Else
                        .cStand.YearEstablished = iStartYear - System.Convert.ToInt32(gVal(data))
                    End If

                Case "FIZ"
                    ' Only the first FIZ in the import sets coast or interior: A to C means coast
                    ' and D to L means interior. Once it is set, later values, even unknown ones,
                    ' are neither checked nor reported.
                    If cProject.CoastInterior = eCstInt.none Then
                        Select Case data.ToUpper
                            Case "A", "B", "C"
                                cProject.CoastInterior = eCstInt.Coast
                            Case "D", "E", "F", "G", "H", "I", "J", "K", "L"
                                cProject.CoastInterior = eCstInt.Interior
                            Case Else
                                ErrorMSG = "FIZ not found: " + data

                        End Select
                    End If
                ' Any value other than P, 1 or PC, including blank, means a same-species clearcut.
                ' Because the HAR1 branch also checks 999, a harvest age of 999 ends in no harvest
                ' whichever column comes first.
                Case "SILVI"
                    .cStand.cReForest(0).Silvi = eSilv.DontHarvest
                    Select Case data
                        Case "P", "1", "PC"
                            .cStand.cReForest(0).Silvi = eSilv.PartialCut
                        Case Else
                            .cStand.cReForest(0).Silvi = eSilv.ClearcutSame
                    End Select
                    If .cStand.HarvestAge = 999 Then .cStand.cReForest(0).Silvi = eSilv.DontHarvest
                ' Non-numeric values store -1. Numbers are clamped to 1 to 50, so 75 becomes 50
                ' and 0 becomes 1.
                Case "PCPERC"
                    If Not gIsNumeric(data) Then
                        .cStand.cReForest(0).PCPerc = -1
                    Else
                        .cStand.cReForest(0).PCPerc = System.Convert.ToInt32(gVal(data))
                        If .cStand.cReForest(0).PCPerc < 1 Then .cStand.cReForest(0).PCPerc = 1
                        If .cStand.cReForest(0).PCPerc > 50 Then .cStand.cReForest(0).PCPerc = 50
                    End If
                Case "PCNEXT"
                    ' Non-numeric values store -1. Numbers are clamped to 10 to 999.
                    If Not gIsNumeric(data) Then
                        .cStand.cReForest(0).PCNext = -1
                    Else
                        .cStand.cReForest(0).PCNext = System.Convert.ToInt32(gVal(data))
                        If .cStand.cReForest(0).PCNext < 10 Then .cStand.cReForest(0).PCNext = 10
                        If .cStand.cReForest(0).PCNext > 999 Then .cStand.cReForest(0).PCNext = 999
                    End If

                ' Negative delays and non-numeric values both become -1, and values above 999
                ' become 999. For example, "-5" gives -1 and "1200" gives 999.
                Case "REGENDELAY"
                    If gIsNumeric(data) Then
                        .cStand.cReForest(0).RegenDelay = System.Convert.ToInt32(gVal(data))
                        If .cStand.cReForest(0).RegenDelay <> -1 Then
                            If .cStand.cReForest(0).RegenDelay < 0 Then .cStand.cReForest(0).RegenDelay = -1
                            If .cStand.cReForest(0).RegenDelay > 999 Then .cStand.cReForest(0).RegenDelay = 999
                        End If
                    Else
                        .cStand.cReForest(0).RegenDelay = -1
                    End If
                ' NC and NSR are accepted only for existing management. The future management
                ' branch below knows only VDYP and TIPSY.
                Case "EXISTINGMGNT"
                    Select Case data.ToUpper
                        Case "VDYP", "0", "V"
                            .cStand.cExForest.YieldType = eYieldType.VDYP
                        Case "TIPSY", "1", "T"
                            .cStand.cExForest.YieldType = eYieldType.TIPSY
                        Case "NC", "2"
                            .cStand.cExForest.YieldType = eYieldType.NC
                        Case "NSR", "3"
                            .cStand.cExForest.YieldType = eYieldType.NSR
                        Case Else
                            ErrorMSG = "Existing Management not found: " + data
                    End Select
                ' The yield type is written to whichever forest the caller picked for that model,
                ' which may be the existing forest itself.
                Case "FUTUREMGNT"
                    Select Case data.ToUpper
                        Case "VDYP", "0", "V"
                            VDYPfor.YieldType = eYieldType.VDYP
                        Case "TIPSY", "1", "T"
                            TIPSYfor.YieldType = eYieldType.TIPSY
                        Case Else
                            ErrorMSG = "Future Management not found: " + data
                    End Select
                ' A harvest age of 999 forces no harvest.
                Case "HAR1"
                    If gIsNumeric(data) Then
                        .cStand.HarvestAge = System.Convert.ToInt32(gVal(data))
                    Else
                        .cStand.HarvestAge = -1
                    End If
                    If .cStand.HarvestAge = 999 Then .cStand.cReForest(0).Silvi = eSilv.DontHarvest

                Case "HAR2"
                    If gIsNumeric(data) Then
                        .cStand.cReForest(0).HarvestAge = System.Convert.ToInt32(gVal(data))
                    Else
                        .cStand.cReForest(0).HarvestAge = -1
                    End If


                Case "NSRRESTOCKIN"
                    .cStand.cExForest.NSRRestockin = System.Convert.ToInt32(gVal(data))
                Case "NCRESTOCKIN"
                    .cStand.cExForest.NCHarvIn = System.Convert.ToInt32(gVal(data))
                Case "NCDESC"
                    .cStand.cExForest.NCDesc = data.Trim
                ' Stored in tenths, so 152.3 becomes 1523.
                Case "NCVOLHA"
                    .cStand.cExForest.NCVolHaX10 = System.Convert.ToInt32(gVal(data) * 10)
                Case "NCDECIDUOUS"
                    .cStand.cExForest.NCDeciduous = System.Convert.ToInt32(gVal(data))
                ' Stored in hundredths, so 12.5 becomes 1250.
                Case "NCHEIGHT"
                    .cStand.cExForest.NCHeight = System.Convert.ToInt32(gVal(data) * 100)
                Case Else
                    matchfound = False

            End Select

            ' Reached only for keywords the stand stage did not claim.
            If Not VDYPfor Is Nothing And Not matchfound Then
                matchfound = True
                '-o.o main.o..o..o VDYP o..o..o main.o.-
                Select Case ColumnName.Trim.ToUpper
                    Case "VMINCUTAGE"
                        If gIsNumeric(data) Then
                            VDYPfor.MinCutAge = System.Convert.ToInt32(gVal(data))
                        Else
                            VDYPfor.MinCutAge = -1
                        End If
                    ' The DBH and volume limits are stored in tenths, and non-numeric values store
                    ' -1 to mark them unset.
                    Case "VMINCUTDBH"
                        If gIsNumeric(data) Then
                            VDYPfor.MinCutDBHx10 = System.Convert.ToInt32(gVal(data) * 10)
                        Else
                            VDYPfor.MinCutDBHx10 = -1
                        End If
                    Case "VMINCUTVOL"
                        If gIsNumeric(data) Then
                            VDYPfor.MinCutVolx10 = System.Convert.ToInt32(gVal(data) * 10)
                        Else
                            VDYPfor.MinCutVolx10 = -1
                        End If

                    Case "VUTILIZ"
                    Case "VAGETOTAL"
                    Case "VHEIGHTTOTAL"
                    ' When this VDYP forest is the stand's existing forest, the site index goes on
                    ' the stand, with 0 for non-numeric values. Otherwise it overrides the
                    ' regeneration entry, with -1 for non-numeric values. For example, 18.6
                    ' becomes 186.
                    Case "VSITEINDEX"
                        If VDYPfor Is .cStand.cExForest Then
                            If gIsNumeric(data) Then
                                .cStand.SiteIndexX10 = System.Convert.ToInt32(gDbl(data) * 10)
                            Else
                                .cStand.SiteIndexX10 = 0
                            End If
                        Else
                            If gIsNumeric(data) Then
                                .cStand.cReForest(0).SiteIndexOverrideX10 = System.Convert.ToInt32(gDbl(data) * 10)
                            Else
                                .cStand.cReForest(0).SiteIndexOverrideX10 = -1
                            End If
                        End If
                    Case "VSICALC"
                    Case "VCCCALC"
                    Case "CLOSURE"
                        If gIsNumeric(data) Then
                            VDYPfor.CrownClosure = gInt(data, True, 1, 0, Integer.MaxValue)
                        Else
                            VDYPfor.CrownClosure = -1
                        End If
                    ' Only a leading R or 0 to 4 is kept. Anything else, including blank, clears
                    ' the stocking class.
                    Case "STOCKING"
                        data = data & " "
                        Select Case data.Substring(0, 1)
                            Case "R", "0", "1", "2", "3", "4"
                                VDYPfor.StockClass = data.Substring(0, 1)
                            Case Else
                                VDYPfor.StockClass = ""
                        End Select
                    Case "PSYU"
                    Case "PSYUBLOCK"
                    Case "REGION"
                    Case "COMP"
                    Case "COMPL"
                    Case "VAF"
                        VDYPfor.VAF = gVal(data)
                    ' The digit in the keyword picks the species slot, so "VS3" writes slot 2.
                    ' Blank values leave the slot untouched.
                    Case "VS1", "VS2", "VS3", "VS4", "VS5", "VS6"
                        If Not data = "" Then
                            iSpecies = CheckSpecies(VDYPfor, ColumnName)
                            VDYPfor.Species(iSpecies).SetSpeciesByCode(data)
                        End If
                    ' Only whole positive numbers are stored. "50.5", "0" and "-3" are all
                    ' ignored.
                    Case "VP1", "VP2", "VP3", "VP4", "VP5", "VP6"
                        If Not data = "" Then
                            Dim myTempInt As Integer = 0
                            If Integer.TryParse(data, myTempInt) AndAlso myTempInt > 0 Then
                                iSpecies = CheckSpecies(VDYPfor, ColumnName)
                                VDYPfor.Species(iSpecies).Percent = myTempInt
                            End If
                        End If

                    ' A leading E or 0 excludes the species. Any other non-blank value includes
                    ' it.
                    Case "VX1", "VX2", "VX3", "VX4", "VX5", "VX6"
                        If Not data = "" Then
                            iSpecies = CheckSpecies(VDYPfor, ColumnName)
                            Select Case (data & " ").Substring(0, 1).ToUpper
                                Case "E", "0"
                                    VDYPfor.Species(iSpecies).Included = False
                                Case Else
                                    VDYPfor.Species(iSpecies).Included = True
                            End Select
                        End If

                    Case Else
                        matchfound = False
                End Select
            End If

            ' Reached only for keywords claimed by neither the stand stage nor the VDYP stage.
            If Not TIPSYfor Is Nothing And Not matchfound Then
                matchfound = True
                Select Case ColumnName.Trim.ToUpper
                    Case "TMINCUTAGE"
                        If gIsNumeric(data) Then
                            TIPSYfor.MinCutAge = System.Convert.ToInt32(gVal(data))
                        Else
                            TIPSYfor.MinCutAge = -1
                        End If
                    Case "TMINCUTDBH"
                        If gIsNumeric(data) Then
                            TIPSYfor.MinCutDBHx10 = System.Convert.ToInt32(gVal(data) * 10)
                        Else
                            TIPSYfor.MinCutDBHx10 = -1
                        End If
                    Case "TMINCUTVOL"
                        If gIsNumeric(data) Then
                            TIPSYfor.MinCutVolx10 = System.Convert.ToInt32(gVal(data) * 10)
                        Else
                            TIPSYfor.MinCutVolx10 = -1
                        End If

                    Case "TUTILIZ"
                    Case "TAGETOTAL"
                    Case "DENSITY"
                        TIPSYfor.Density = System.Convert.ToInt32(gVal(data))

                    Case "THINNED"
                        TIPSYfor.Thinned = System.Convert.ToInt32(gVal(data))
                    ' THIN, COMTHIN and FERT are true only for a leading Y or 1, and every other
                    ' value sets them false.
                    Case "THIN"
                        Select Case (data & " ").Substring(0, 1)
                            Case "Y", "1"
                                TIPSYfor.Thin = True
                            Case Else
                                TIPSYfor.Thin = False
                        End Select
                    ' Unrecognised regeneration codes leave the current value unchanged, unlike
                    ' the yes/no fields, which reset to false.
                    Case "REGEN"
                        Select Case (data & " ").Substring(0, 1)
                            Case "N", "0"
                                TIPSYfor.Regen = eRegen.Natural
                            Case "P", "1"
                                TIPSYfor.Regen = eRegen.Planted
                            Case "C", "2"
                                TIPSYfor.Regen = eRegen.Clumped
                        End Select
                    Case "OAF1"
                        TIPSYfor.OAF1 = ImportOAF(data, False)
                    Case "OAF2"
                        TIPSYfor.OAF2 = ImportOAF(data, True)
                    ' These use the same rules as the VDYP species columns. Slots 1 to 5 come from
                    ' the digit in the keyword.
                    Case "TS1", "TS2", "TS3", "TS4", "TS5"
                        If Not data = "" Then
                            iSpecies = CheckSpecies(TIPSYfor, ColumnName)
                            TIPSYfor.Species(iSpecies).SetSpeciesByCode(data)
                        End If

                    Case "TP1", "TP2", "TP3", "TP4", "TP5"
                        If Not data = "" Then
                            Dim myTempInt As Integer = 0
                            If Integer.TryParse(data, myTempInt) AndAlso myTempInt > 0 Then
                                iSpecies = CheckSpecies(TIPSYfor, ColumnName)
                                TIPSYfor.Species(iSpecies).Percent = myTempInt
                            End If

                        End If
                    Case "TH1", "TH2", "TH3", "TH4", "TH5"
                    Case "TI2", "TI3", "TI4", "TI5"
                        'ObsoleteThing, do nothing
                    Case "TI1"
                        ' The same split as VSITEINDEX: the site index goes on the stand for the
                        ' existing forest, or becomes an override on the regeneration entry for a
                        ' future forest.
                        If TIPSYfor Is .cStand.cExForest Then
                            If gIsNumeric(data) Then
                                .cStand.SiteIndexX10 = System.Convert.ToInt32(gDbl(data) * 10)
                            Else
                                .cStand.SiteIndexX10 = 0
                            End If
                        Else
                            If gIsNumeric(data) Then
                                .cStand.cReForest(0).SiteIndexOverrideX10 = System.Convert.ToInt32(gDbl(data) * 10)
                            Else
                                .cStand.cReForest(0).SiteIndexOverrideX10 = -1
                            End If
                        End If
                    ' Genetic worth is stored only for non-blank values, rounded half to even.
                    Case "TG1", "TG2", "TG3", "TG4", "TG5"
                        If Not data = "" Then
                            iSpecies = CheckSpecies(TIPSYfor, ColumnName)
                            TIPSYfor.Species(iSpecies).GeneticWorth = System.Convert.ToInt32(gVal(data))
                        End If
                    Case "COMTHIN"
                        Select Case (data & " ").Substring(0, 1)
                            Case "Y", "1"
                                TIPSYfor.ComThin = True
                            Case Else
                                TIPSYfor.ComThin = False
                        End Select
                    Case "CTSTEMHA"
                        TIPSYfor.CTStemha = System.Convert.ToInt32(gVal(data))
                    Case "CTHEIGHT"
                        TIPSYfor.CTHeight = System.Convert.ToInt32(gVal(data))
                    Case "FERT"
                        Select Case (data & " ").Substring(0, 1)
                            Case "Y", "1"
                                TIPSYfor.Fert = True
                            Case Else
                                TIPSYfor.Fert = False
                        End Select
                    Case "FINCREASE"
                    Case "FINCTYPE"

                    Case "FSTARTYEAR"
                        TIPSYfor.FertAge = System.Convert.ToInt32(gVal(data))

                    Case Else
                        matchfound = False

                End Select
            End If
        End With

    End Sub

    ''' <summary>
    ''' Returns the zero-based slot from the third character of the column name, so "TP4" gives 3.
    ''' It grows the species array to reach that slot and fills any empty slots with blank species,
    ''' so callers can index the result at once. Only one digit is read, and the array is never
    ''' shrunk.
    ''' </summary>
    Private Function CheckSpecies(ByVal cForest As clsForest, ByVal ColumnName As String) As Integer
        Dim iSpecies As Integer

        ' Convert.ToInt32 on the single digit, minus 1, turns suffixes 1 to 6 into slots 0 to 5.
        iSpecies = System.Convert.ToInt32(ColumnName.Substring(2, 1)) - 1
        If iSpecies > cForest.Species.GetUpperBound(0) Then
            ReDim Preserve cForest.Species(iSpecies)
            For i As Integer = 0 To cForest.Species.GetUpperBound(0)
                If cForest.Species(i) Is Nothing Then
                    cForest.Species(i) = New clsSpecies("", 0, 0, True)
                End If
            Next
        End If
        CheckSpecies = iSpecies
    End Function

    ''' <summary>
    ''' Header keywords recognised on import. Entry 0 must stay "NAME", because the header search
    ''' and the name-column check both use index 0. Matching ignores case, so mixed-case entries
    ''' such as "NSRRestockIn" still reach the upper-case Select Case arms in ImportItem.
    ''' </summary>
    Private CSVnameOld As String() = {"NAME", "MAPSHEET", "POLYGON", "AREA", "DELETE", "SORT", "EXCLUDE", "OWNERSHIP", _
        "ROADAREA", "AGE", "FIZ", "SILVI", "PCPERC", "PCNEXT", "REGENDELAY", "EXISTINGMGNT", "FUTUREMGNT", _
        "VMINCUTAGE", "VMINCUTDBH", "VMINCUTVOL", "TMINCUTAGE", "TMINCUTDBH", "TMINCUTVOL", "HAR1", "HAR2", _
        "NSRRestockIn", "NCRestockIn", "NCDesc", "NCVolHa", "NCDeciduous", "NCHeight", _
        "VUTILIZ", "VAGETOTAL", "VHEIGHTTOTAL", "VSITEINDEX", "VSICALC", "VCCCALC", "CLOSURE", _
        "STOCKING", "PSYU", "PSYUBLOCK", "REGION", "COMP", "COMPL", "VAF", _
        "VS1", "VP1", "VX1", "VS2", "VP2", "VX2", "VS3", "VP3", "VX3", _
        "VS4", "VP4", "VX4", "VS5", "VP5", "VX5", "VS6", "VP6", "VX6", _
        "TUTILIZ", "TAGETOTAL", "DENSITY", "THINNED", "THIN", "REGEN", _
        "OAF1", "OAF2", "TS1", "TP1", "TH1", "TI1", "TG1", _
        "TS2", "TP2", "TH2", "TI2", "TG2", "TS3", "TP3", "TH3", "TI3", "TG3", _
        "TS4", "TP4", "TH4", "TI4", "TG4", "TS5", "TP5", "TH5", "TI5", "TG5", "ComThin", "CTStemha", "CTHeight", "Fert", "FIncrease", "FIncType", "FStartYear"}
End Module
