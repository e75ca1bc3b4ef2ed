' Moves stand data between delimited text lines and the in-memory project, in both directions.
' Import finds a header row and maps each title to a column kind, creating classifiers that are
' not yet known. Each data row then goes either into a matched resultant (through PutColumn) or
' into a shared forest in cGlobalForest (through PutColumnForest). Export writes the reverse
' layout: a header, one line per resultant across all stands, then one padded line per forest
' those resultants reference. Both directions depend on cProject.UsingUniqueID to choose the
' identifying column, and on each forest's tmpExportName, which links resultant rows to forest
' rows by name.
Option Compare Text
Option Explicit On
Option Strict On
Imports System.IO
Imports System.Text
Partial Module modFile

    ''' <summary>
    ''' Runs in two passes over the same lines: the header is mapped once, then every later line is
    ''' applied in file order. The counters zeroed below are the ones reported in the closing
    ''' summary.
    ''' </summary>
    Friend Sub TxtToColumnsNew(ByVal lines() As String)
        ' The header can switch the identifier mode for this import only. It is put back on Cancel
        ' and at the end, so the project keeps its own mode.
        Dim SaveUniqueID As eUnique = cProject.UsingUniqueID
        Call BuildCSVcolumnList()
        DuplicateSkip = 0
        BlankSkip = 0
        UpdatePoly = 0
        AddedPoly = 0
        MapPolySkip = 0
        UpdateMode = -1
        Dim UnknownColumns As String = ""
        Dim fileTitleRowNo As Integer = -1

        ' The title row is the first line that contains any of these five column names as a
        ' substring. Lines above it are ignored. Option Compare Text makes InStr match without
        ' regard to case.
        For i As Integer = 0 To lines.GetUpperBound(0) 'Find Title Row
            If InStr(1, lines(i), GetColumnName(eColumn.Polygon, False)) <> 0 Or InStr(1, lines(i), GetColumnName(eColumn.SECTIONresultantoutput, False)) <> 0 Or InStr(1, lines(i), GetColumnName(eColumn.RowID, False)) <> 0 Or InStr(1, lines(i), GetColumnName(eColumn.SECTIONresultant, False)) <> 0 Or InStr(1, lines(i), GetColumnName(eColumn.Resultant, False)) <> 0 Then
                fileTitleRowNo = i
                Exit For
            End If
        Next
        Dim msg As clsMsg = AddMsg("Importing Data", eMsgTyp.PendingTask, True)
        If fileTitleRowNo = -1 Then
            AddMsgFailed(msg, "", True)
            AddMsg("No Header row found", eMsgTyp.err, True)
            Exit Sub
        End If

        ' DetectDelimiter signals failure with "-". In that case nothing is imported.
        Dim delim As Char = DetectDelimiter(lines(fileTitleRowNo), 1)
        If delim = "-"c Then
            AddMsgFailed(msg, "", True)
            AddMsg("Delimiter could not be detected", eMsgTyp.err, True)
            Exit Sub
        End If
        ' fileTitles runs parallel to the file's columns and holds the column kind each one feeds,
        ' or none. Identifier, name, forest and named-classifier columns keep none here because
        ' they are read by index instead.
        Dim fileTitlesRow() As String = SplitCSV(lines(fileTitleRowNo), delim)
        Dim fileTitles(fileTitlesRow.GetUpperBound(0)) As eColumn
        ' The indices of the key columns in the file, or -1 when the header lacks that column.
        Dim mapsheetColNo As Integer = -1
        Dim polyColNo As Integer = -1
        Dim forestColNo As Integer = -1
        Dim subPolyColNo As Integer = -1
        Dim nameColNo As Integer = -1
        Dim rowIDColNo As Integer = -1
        Dim COLresultantID As Integer = -1
        Dim uniqueIDColNo As Integer = -1
        ' Maps a classifier's offset from SECTIONclassifiers to its file column. It starts empty
        ' and grows on demand, with -1 in any gap.
        Dim SECTIONclassifierscolnum As Integer() = New Integer() {}
        Dim ClearcutReforestToNCchanged As Integer = 0
        For col As Integer = 0 To fileTitles.GetUpperBound(0)
            Dim SourceTitle As String = fileTitlesRow(col).Trim
            If SourceTitle Is Nothing Then SourceTitle = ""
            SourceTitle = Replace(SourceTitle, Chr(34), "")
            Dim FOUND As Boolean = False
            fileTitles(col) = eColumn.none
            ' A title carrying either classifier prefix is settled on the first pass of this loop
            ' and leaves it. Such a title is never compared with the known names.
            For already As Integer = 0 To CSVcolName.GetUpperBound(0)
            Dim CLSname As String = ""
            If SourceTitle.StartsWith(ClassPrefix1, StringComparison.InvariantCultureIgnoreCase) Then
                CLSname = SourceTitle.Substring(ClassPrefix1.Length)
            End If
            ' When a title starts with both prefixes, the remainder after the second one is the
            ' one used.
            If SourceTitle.StartsWith(ClassPrefix2, StringComparison.InvariantCultureIgnoreCase) Then
                CLSname = SourceTitle.Substring(ClassPrefix2.Length)
            End If
            If CLSname <> "" Then
                Dim IxClass As Integer = -1
                ' Classifier names are matched without regard to case. An unknown name is appended
                ' at the next index with no values.
                For ix As Integer = 0 To cClassifiers.GetUpperBound(0)
                    If String.Compare(cClassifiers(ix).Name, CLSname, ignoreCase:=True) = 0 Then IxClass = ix : Exit For
                Next
                If IxClass = -1 Then
                    IxClass = cClassifiers.GetUpperBound(0) + 1
                    ReDim Preserve cClassifiers(IxClass)
                    cClassifiers(IxClass) = New modClassifier.clsClassifier(CLSname, eColumn.SECTIONclassifiers, IxClass, 0, 0, 0, 0, Nothing, 0)
                End If
                ' Classifier columns are encoded as an offset from I_CLASSIFIER. For example,
                ' classifier index 2 becomes I_CLASSIFIER + 2.
                fileTitles(col) = CType(eColumn.I_CLASSIFIER + IxClass, eColumn)
                FOUND = True
                Exit For
            End If

            ' A title matches a known column by its short name or by its description, ignoring
            ' case.
            If String.Compare(SourceTitle, CSVcolName(already), True) = 0 Or String.Compare(SourceTitle, CSVcolDesc(already), True) = 0 Then
                Select Case CSVeCol(already)
                    ' Each identifier column also sets the match mode. If a header holds several,
                    ' the last of them in the file wins, because each assignment overwrites the
                    ' one before.
                    Case eColumn.Resultant
                        COLresultantID = col
                        cProject.UsingUniqueID = eUnique.ResultantID
                    Case eColumn.SECTIONresultant
                        uniqueIDColNo = col
                        cProject.UsingUniqueID = eUnique.UniqueID
                        fileTitles(col) = eColumn.SECTIONresultant
                    Case eColumn.RowID
                        rowIDColNo = col
                        cProject.UsingUniqueID = eUnique.RowID
                    ' The first Sort column adds a SortIndex priority if none exists. Unlike
                    ' UsingUniqueID, UsingSort stays set after the import.
                    Case eColumn.Sort
                        If cProject.UsingSort = False Then
                            Dim SortPriorityIx As Integer = -1
                            ' No Exit For here, so the last SortIndex priority in the list is the
                            ' one kept.
                            For ix As Integer = 0 To cPriority.GetUpperBound(0)
                                If cPriority(ix).eType = ePriority.SortIndex Then SortPriorityIx = ix
                            Next
                            If SortPriorityIx = -1 Then
                                SortPriorityIx = cPriority.GetUpperBound(0) + 1
                                ReDim Preserve cPriority(SortPriorityIx)
                                cPriority(SortPriorityIx) = New clsPriority(ePriority.SortIndex, False, 0, 1)
                            End If
                            cProject.UsingSort = True
                        End If
                        fileTitles(col) = CSVeCol(already)
                    Case eColumn.SECTIONresultantoutput
                        nameColNo = col
                    Case eColumn.Mapsheet
                        mapsheetColNo = col
                        fileTitles(col) = eColumn.Mapsheet
                    Case eColumn.Polygon
                        polyColNo = col
                        fileTitles(col) = eColumn.Polygon
                    Case eColumn.Subpolygon
                        subPolyColNo = col
                        fileTitles(col) = eColumn.Subpolygon
                    Case eColumn.SECTIONforest2
                        forestColNo = col
                    ' The cases are tried in order, so only kinds not caught above reach this one.
                    ' Example: the array is empty (upper bound -1) and NewIx is 3. It is resized
                    ' to 0..3, slots 0 to 2 get -1, and slot 3 gets this column.
                    Case Is > eColumn.I_CLASSIFIER
                        Dim LastIx As Integer = SECTIONclassifierscolnum.GetUpperBound(0)
                        Dim NewIx As Integer = CSVeCol(already) - eColumn.SECTIONclassifiers
                        If NewIx > LastIx Then
                            ReDim Preserve SECTIONclassifierscolnum(NewIx)
                            For zi As Integer = LastIx + 1 To NewIx
                                SECTIONclassifierscolnum(zi) = -1
                            Next
                        End If
                        SECTIONclassifierscolnum(NewIx) = col
                    Case Else
                        fileTitles(col) = CSVeCol(already)
                End Select
                ' Records which file column fed each known column.
                CSVcolnum(already) = col
                FOUND = True
                Exit For
            End If
            Next already
            ' Titles matched by nothing are collected one per line for the warning below.
            If FOUND = False Then
                UnknownColumns = UnknownColumns & SourceTitle.Trim & nl
            End If
        Next col
        ' Rows cannot be matched to anything without at least one polygon, name, row, unique or
        ' resultant ID column.
        If (fileTitleRowNo = -1 Or (polyColNo = -1 And nameColNo = -1 And rowIDColNo = -1 And uniqueIDColNo = -1 And COLresultantID = -1)) Then
            AddMsgFailed(msg, "", True)
            AddMsg("No Header row found", eMsgTyp.err, True)
            Exit Sub
        End If
        If Not UnknownColumns.Trim = "" Then
            ' Cancel stops here, before any data row is applied, and puts back the identifier mode
            ' the header set.
            If MessageBox.Show("The following columns headers were in the data but were not imported into Woodlot.  All other columns will be imported." & nl & UnknownColumns, "Keyword(s) Not Found", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = DialogResult.Cancel Then
                cProject.UsingUniqueID = SaveUniqueID
                AddMsgFailed(msg, "", True)
                Exit Sub
            End If
        End If
        Dim ErrMsg As String = ""
        ' Counts data rows from 0, blank lines included. In RowID mode without a RowID column,
        ' this count is the resultant index.
        Dim NewImportRowCount As Integer = -1
        For RowNum As Integer = fileTitleRowNo + 1 To lines.GetUpperBound(0)
            fileTitlesRow = SplitCSV(lines(RowNum), delim)
            NewImportRowCount += 1
            ' A row is a forest row unless its identifying cell is filled. In RowID mode, position
            ' decides instead: with 5 resultants (upper bound 4), data rows 0 to 4 update
            ' resultants and every later row is a forest row. MapPolySub is never set by the
            ' header; it applies only when the project already used it and no identifier column
            ' replaced it. Any other mode treats every row as a forest row.
            Dim isForestRow As Boolean = True
            Select Case cProject.UsingUniqueID
                Case eUnique.ResultantID
                    If COLresultantID <> -1 Then
                        If CellOf(fileTitlesRow, COLresultantID) <> "" Then isForestRow = False
                    End If
                Case eUnique.MapPolySub
                    If nameColNo <> -1 Then
                        If CellOf(fileTitlesRow, nameColNo) <> "" Then isForestRow = False
                    End If
                    If polyColNo <> -1 Then
                        If CellOf(fileTitlesRow, polyColNo) <> "" Then isForestRow = False
                    End If
                Case eUnique.RowID
                    If NewImportRowCount <= cResultant.GetUpperBound(0) Then
                        isForestRow = False
                    End If
                Case eUnique.UniqueID
                    If uniqueIDColNo <> -1 Then
                        If CellOf(fileTitlesRow, uniqueIDColNo) <> "" Then isForestRow = False
                    End If
                Case Else
            End Select
            If isForestRow = True Then
                ' A row with no forest name, such as a blank line, defines no forest.
                If CellOf(fileTitlesRow, forestColNo) <> "" Then
                    ' A forest is found first by the name an export gave it, then by its yield
                    ' name. Failing both, a new forest is added under this name.
                    Dim ForestName As String = fileTitlesRow(forestColNo)
                    Dim ForestIx As Integer = -1
                    For col As Integer = 0 To cGlobalForest.GetUpperBound(0)
                        If cGlobalForest(col).tmpExportName = ForestName Then
                            ForestIx = col
                            Exit For
                        End If
                    Next
                    If ForestIx = -1 Then
                        For col As Integer = 0 To cGlobalForest.GetUpperBound(0)
                            If cGlobalForest(col).YieldName = ForestName Then
                                ForestIx = col
                                Exit For
                            End If
                        Next
                    End If
                    If ForestIx = -1 Then
                        ForestIx = cGlobalForest.GetUpperBound(0) + 1
                        ReDim Preserve cGlobalForest(ForestIx)
                        cGlobalForest(ForestIx) = New clsForest
                        cGlobalForest(ForestIx).tmpExportName = ForestName
                        cGlobalForest(ForestIx).YieldName = ForestName
                    End If
                    ' Only column kinds after I_FOREST, up to RecSpeciesRetention, are forest
                    ' fields. Stopping at the shorter of row and header keeps short rows in range.
                    For col As Integer = 0 To Math.Min(fileTitlesRow.GetUpperBound(0), fileTitles.GetUpperBound(0))
                        If fileTitles(col) <= eColumn.I_FOREST OrElse fileTitles(col) > eColumn.RecSpeciesRetention Then Continue For
                        PutColumnForest(fileTitles(col), cGlobalForest(ForestIx), fileTitlesRow(col))
                    Next col
                    ' Forests created from resultant rows start out empty. A forest row clears
                    ' that flag, so the end-of-import report lists only forests that never
                    ' received data.
                    cGlobalForest(ForestIx).isEmpty = False
                End If
            Else
                Dim NewResultantIx As Integer = -1
                Dim UsePolygon As String = ""
                Dim UseMapPolySubD As String = ""
                Dim UseSubPoly As String = ""
                Dim UseUniqueID As String = ""
                Dim UseResultID As String = ""
                If mapsheetColNo <> -1 Then UseMapPolySubD = CellOf(fileTitlesRow, mapsheetColNo)
                If polyColNo <> -1 Then UsePolygon = CellOf(fileTitlesRow, polyColNo)
                If subPolyColNo <> -1 Then UseSubPoly = CellOf(fileTitlesRow, subPolyColNo)
                If uniqueIDColNo <> -1 Then UseUniqueID = CellOf(fileTitlesRow, uniqueIDColNo)
                If COLresultantID <> -1 Then UseResultID = CellOf(fileTitlesRow, COLresultantID)

                Dim SECTIONclassifiers(SECTIONclassifierscolnum.GetUpperBound(0)) As String
                For col As Integer = 0 To SECTIONclassifierscolnum.GetUpperBound(0)
                    If SECTIONclassifierscolnum(col) = -1 Then SECTIONclassifiers(col) = "" Else SECTIONclassifiers(col) = CellOf(fileTitlesRow, SECTIONclassifierscolnum(col))
                Next

                ' Export prefixes some mapsheets with "MAP", and stripping it here restores the
                ' name on a round trip. For example, "MAP92E" becomes "92E". This check is
                ' case-sensitive.
                If UseMapPolySubD.StartsWith("MAP") Then UseMapPolySubD = UseMapPolySubD.Substring(3).Trim
                ' A result below zero means no resultant was matched, and the row is then dropped.
                Select Case cProject.UsingUniqueID
                    Case eUnique.ResultantID : NewResultantIx = SetResultID(UseMapPolySubD, UsePolygon, UseSubPoly, UseUniqueID, UseResultID, False, False)
                    Case eUnique.MapPolySub : NewResultantIx = SetResultID(UseMapPolySubD, UsePolygon, UseSubPoly, UseUniqueID, "", False, False)
                    Case eUnique.RowID
                        Dim UseRowID As String = ""
                        If rowIDColNo = -1 Then
                            NewResultantIx = NewImportRowCount
                            If NewResultantIx < 0 Or NewResultantIx > cResultant.GetUpperBound(0) Then NewResultantIx = -1
                        Else
                            UseRowID = CellOf(fileTitlesRow, rowIDColNo)
                            ' A numeric RowID is rounded to the nearest index, so "3.6" gives 4.
                            ' Non-numeric or out-of-range values leave -1. Here UpdatePoly counts
                            ' only rows matched in RowID mode.
                            If gIsNumeric(UseRowID) Then
                                NewResultantIx = Convert.ToInt32(Convert.ToDouble(UseRowID))
                                If NewResultantIx < 0 Or NewResultantIx > cResultant.GetUpperBound(0) Then NewResultantIx = -1
                            End If
                        End If
                        If NewResultantIx <> -1 Then UpdatePoly += 1
                    Case eUnique.UniqueID : NewResultantIx = SetResultID(CellOf(fileTitlesRow, nameColNo), UseUniqueID)
                End Select
                If NewResultantIx >= 0 Then
                    ' PutColumn may write existing-forest and reforest fields, so both must exist
                    ' first. At least one reforest entry is created.
                    If cResultant(NewResultantIx).cStand.cExForest Is Nothing Then
                        AddForest(cResultant(NewResultantIx).cStand.cExForest, cResultant(NewResultantIx).cStand, 0)
                    End If
                    If cResultant(NewResultantIx).cStand.cReForest.GetUpperBound(0) = -1 Then
                        ReDim cResultant(NewResultantIx).cStand.cReForest(0)
                        cResultant(NewResultantIx).cStand.cReForest(0) = New clsReForest
                    End If
                    ' Every column is passed, including those whose kind stayed none.
                    For col As Integer = 0 To Math.Min(fileTitlesRow.GetUpperBound(0), fileTitles.GetUpperBound(0))
                        PutColumn(NewResultantIx, fileTitles(col), fileTitlesRow(col))
                    Next col
                    ' The forest cell links the stand's first reforest entry to a shared forest.
                    ' It uses the same two-step name lookup as forest rows, so either kind of row
                    ' may come first. A forest created here stays flagged empty until a forest row
                    ' fills it.
                    If forestColNo <> -1 Then
                        Dim ForestName As String = CellOf(fileTitlesRow, forestColNo)
                        If ForestName <> "" Then
                            Dim ForestIx As Integer = -1
                            For col As Integer = 0 To cGlobalForest.GetUpperBound(0)
                                If cGlobalForest(col).tmpExportName = ForestName Then
                                    ForestIx = col
                                    Exit For
                                End If
                            Next
                            If ForestIx = -1 Then
                                For col As Integer = 0 To cGlobalForest.GetUpperBound(0)
                                    If cGlobalForest(col).YieldName = ForestName Then
                                        ForestIx = col
                                        Exit For
                                    End If
                                Next
                            End If
                            If ForestIx = -1 Then
                                ForestIx = cGlobalForest.GetUpperBound(0) + 1
                                ReDim Preserve cGlobalForest(ForestIx)
                                cGlobalForest(ForestIx) = New clsForest
                                cGlobalForest(ForestIx).tmpExportName = ForestName
                                cGlobalForest(ForestIx).isEmpty = True
                            End If

                            ' A name starting with CUSTOM, in any case, makes the forest belong to
                            ' this stand. Any other name keeps it shared with no owner.
                            If ForestName.ToUpper.StartsWith("CUSTOM") Then
                                cGlobalForest(ForestIx).Owner = cResultant(NewResultantIx).cStand
                                cGlobalForest(ForestIx).xRotation = 1
                                cGlobalForest(ForestIx).YieldName = "" 'avoids duplicate entries in error check routine
                            Else
                                cGlobalForest(ForestIx).Owner = Nothing
                                cGlobalForest(ForestIx).xRotation = 1
                                cGlobalForest(ForestIx).YieldName = ForestName
                            End If
                            cResultant(NewResultantIx).cStand.cReForest(0).cForest = cGlobalForest(ForestIx)
                        Else
                            ' With no forest named, a ClearcutNew entry is turned into
                            ' ClearcutSame. The change is counted for the summary.
                            If cResultant(NewResultantIx).cStand.cReForest(0).Silvi = eSilv.ClearcutNew Then
                                ClearcutReforestToNCchanged += 1
                                cResultant(NewResultantIx).cStand.cReForest(0).Silvi = eSilv.ClearcutSame
                                AddMsg(GetResultantName(NewResultantIx) & " 'Clearcut - Reforest To' is not specified, using 'Clearcut - Same'", eMsgTyp.warn, True)
                            End If
                        End If
                    End If
                    ' Net area is recalculated only after all of the row's fields are written, so
                    ' it sees the imported values.
                    CalcNetArea(NewResultantIx)
                End If
            End If
        Next RowNum
        Dim ForestNoData As Integer = 0
        For ix As Integer = 0 To cGlobalForest.GetUpperBound(0)
            If cGlobalForest(ix).isEmpty Then
                ForestNoData += 1
                AddMsg("No Forest information found for: " & cGlobalForest(ix).YieldName, eMsgTyp.warn, True)
            End If
        Next
        ' Applied to every forest in the project, not only those this import touched.
        For x As Integer = 0 To cGlobalForest.GetUpperBound(0)
            RemoveNullSpecies(cGlobalForest(x))
        Next
        Dim msgtxt As String = ""
        If ErrMsg <> "" Then MsgBox(ErrMsg)
        ' Imported means added plus updated, and the total adds every skip count. Example: 10
        ' added, 2 updated and 1 blank line give "12 OF 13".
        msgtxt = "POLYGONS IMPORTED " & Format(AddedPoly + UpdatePoly, "0") & " OF " & Format(AddedPoly + UpdatePoly + DuplicateSkip + BlankSkip + MapPolySkip, "0") & nl
        msgtxt = msgtxt & Format(AddedPoly, "0") & vbTab & "Polygons Added." & vbCrLf
        msgtxt = msgtxt & Format(UpdatePoly, "0") & vbTab & "Duplicate Polygons Updated." & vbCrLf & vbCrLf
        msgtxt = msgtxt & "DATA SKIPPED" & vbCrLf
        msgtxt = msgtxt & Format(DuplicateSkip, "0") & vbTab & "Duplicate Polygons Skipped." & vbCrLf
        msgtxt = msgtxt & Format(BlankSkip, "0") & vbTab & "Blank Lines Skipped." & vbCrLf
        msgtxt = msgtxt & Format(MapPolySkip, "0") & vbTab & "Mapsheet and/or Polygon number blank." & vbCrLf

        If ClearcutReforestToNCchanged > 0 Then msgtxt = msgtxt & Format(ClearcutReforestToNCchanged, "0") & vbTab & "'Clearcut - Reforest' adjusted to 'Clearcut - No Change'" & vbCrLf
        If ForestNoData > 0 Then msgtxt = msgtxt & Format(ForestNoData, "0") & vbTab & "'Clearcut - Reforest' to empty stand" & vbCrLf

        MessageBox.Show(msgtxt, "Import Complete", MessageBoxButtons.OK, MessageBoxIcon.Information)

        AddMsgComplete(msg, "", True)
        AddMsg((AddedPoly + UpdatePoly).ToString("0") & " polygons imported!", eMsgTyp.info, True)
        cProject.UsingUniqueID = SaveUniqueID
    End Sub

    ''' <summary>
    ''' The row's cell in column col, or "" where col is -1 or the row is shorter, as a blank line
    ''' is.
    ''' </summary>
    Private Function CellOf(ByVal row() As String, ByVal col As Integer) As String
        If col < 0 OrElse col > row.GetUpperBound(0) Then Return ""
        Return row(col)
    End Function

    ''' <summary>
    ''' Writes one resultant's value for a column kind. AddForestItem does the same for a forest's
    ''' field.
    ''' </summary>
    Private Sub AddItem(ByVal sb As StringBuilder, ByVal Col As eColumn, ByVal ResID As Integer, ByVal delim As Char, Optional ByVal AddDelim As Boolean = True)
        AddItem(sb, GetColumn(ResID, Col, False, False), delim, AddDelim)
    End Sub
    Private Sub AddForestItem(ByVal sb As StringBuilder, ByVal Col As eColumn, ByVal cforest As clsForest, ByVal delim As Char, Optional ByVal AddDelim As Boolean = True)
        AddItem(sb, GetColumnForest(Col, cforest, False, False), delim, AddDelim)
    End Sub

    ''' <summary>
    ''' Line breaks become "|" and tabs become spaces, which keeps each record on one line. Only
    ''' text that contains the delimiter is wrapped in quotes, so "a,b" with a comma delimiter is
    ''' written as "a,b" inside quotes. Leave AddDelim false to write no trailing delimiter.
    ''' </summary>
    Private Sub AddItem(ByVal sb As StringBuilder, ByVal txt As String, ByVal delim As Char, Optional ByVal AddDelim As Boolean = True)
        Dim CommaFlag As Boolean = False
        If txt.Contains(nl) Then txt = txt.Replace(nl, "|").Trim
        'Check For Tab
        If txt.Contains(vbTab) Then   'Some text fields contain tabs, get converted to spaces
            txt = txt.Replace(vbTab, " ").Trim
        End If

        If txt.Contains(delim) Then CommaFlag = True
        If CommaFlag Then txt = Chr(34) & txt & Chr(34)
        sb.Append(txt)
        If AddDelim Then sb.Append(delim)

    End Sub
    Friend Sub ExportData(ByVal Filename As String, ByVal delim As Char)
        ' The old file must be deleted before writing. Retry repeats the delete, and Cancel ends
        ' the export with nothing written.
        Do While File.Exists(Filename)
            Try
                File.Delete(Filename)
            Catch ex As Exception
                If MessageBox.Show("Export file may already be open, please close it and try again.  " & ex.Message, "Error Exporting Data", MessageBoxButtons.RetryCancel, MessageBoxIcon.Error) = System.Windows.Forms.DialogResult.Retry Then Continue Do
                Exit Sub
            End Try
            Exit Do
        Loop

        Dim sb As Text.StringBuilder = New Text.StringBuilder
        ' Runs before UsingUniqueID is read below.
        Call CheckUniqueness()
        ' Only the UniqueID and RowID modes get a leading identifier column. Every other mode
        ' relies on the mapsheet, polygon and subpolygon columns that follow.
        Select Case cProject.UsingUniqueID
            Case eUnique.UniqueID : AddItem(sb, GetColumnName(eColumn.SECTIONresultant, False), delim)
            Case eUnique.RowID : AddItem(sb, GetColumnName(eColumn.RowID, False), delim)
            Case Else
        End Select
        If cProject.UsingSort Then AddItem(sb, GetColumnName(eColumn.Sort, False), delim)
        ' The header and every row walk the same list and ranges in the same order. That keeps
        ' each cell under its own title.
        Dim TitleBydefault() As eColumn = {eColumn.Mapsheet, eColumn.Polygon, eColumn.Subpolygon, eColumn.Delete, eColumn.FMLB, eColumn.Ownership, eColumn.AreaGross, eColumn.AreaExclude, eColumn.AreaExcludeReason, eColumn.AreaRoads, eColumn.AreaNet, eColumn.BEC, eColumn.BEC_Subzone_Variant, eColumn.YearEstablished, eColumn.CurAge, eColumn.Comment, eColumn.LabelOverride}
        For col As Integer = 0 To TitleBydefault.GetUpperBound(0)
            AddItem(sb, GetColumnName(TitleBydefault(col), False), delim)
        Next
        For col As eColumn = eColumn.SECTIONstandrotation To eColumn.SECTIONstandrotationEnd
            AddItem(sb, GetColumnName(col, False), delim)
        Next
        'Classifiers
        For i As Integer = 1 To cClassifiers.GetUpperBound(0)
            AddItem(sb, ClassPrefix1 & cClassifiers(i).Name, delim)
        Next
        For col As eColumn = eColumn.SECTIONsilviculture To eColumn.clc_HeightCMH
            AddItem(sb, GetColumnName(col, False), delim)
        Next

        AddItem(sb, GetColumnName(eColumn.SECTIONstandrotation2, False), delim)
        AddItem(sb, GetColumnName(eColumn.SECTIONstandrotationEnd2, False), delim)
        AddItem(sb, GetColumnName(eColumn.SECTIONforest2, False), delim)
        ' The FIPstart item is written without a delimiter after it, both here and in each data
        ' and forest row.
        For i As eColumn = eColumn.YieldMeth To eColumn.RecSpeciesRetention
            AddItem(sb, GetColumnName(i, False), delim, i <> eColumn.FIPstart)
        Next
        sb.AppendLine()

        Dim z As Integer = 0
        ' Names are assigned fresh during this export. Only forests reached from a resultant below
        ' get a name, and with it a forest row.
        For i As Int32 = 0 To cGlobalForest.GetUpperBound(0)
            cGlobalForest(i).tmpExportName = ""
        Next i

        ' One line per resultant, stand by stand. Its values are looked up by global resultant
        ' index.
        For i As Int32 = 0 To cStand.GetUpperBound(0)
            For ires As Int32 = 0 To cStand(i).cResultants.GetUpperBound(0)
                Dim GlobalResultID As Integer = cStand(i).cResultants(ires).tmpGlobalResID
                Select Case cProject.UsingUniqueID
                    Case eUnique.UniqueID : AddItem(sb, eColumn.SECTIONresultant, GlobalResultID, delim)
                    Case eUnique.RowID : AddItem(sb, eColumn.RowID, GlobalResultID, delim)
                    Case Else
                End Select
                If cProject.UsingSort Then AddItem(sb, eColumn.Sort, GlobalResultID, delim)
                For j As Int32 = 0 To TitleBydefault.GetUpperBound(0)
                    Select Case TitleBydefault(j)
                        Case eColumn.Mapsheet : Dim s As String = grpMapsheet.ResultantItem(GlobalResultID).Name
                            ' Mapsheets containing an E, in any case, are written with a "MAP"
                            ' prefix. Import strips it again.
                            If s.ToUpper.Contains("E") Then s = "MAP" & s
                            AddItem(sb, s, delim)
                        ' Gross area is divided by 10000 and written with one to four decimals.
                        ' For example, 12345 gives 1.2345 and 150000 gives 15.0.
                        Case eColumn.AreaGross : AddItem(sb, (cStand(i).cResultants(ires).calcArea(modCalculate.eArea.Gross) / 10000).ToString("0.0###"), delim)
                        Case Else : AddItem(sb, TitleBydefault(j), GlobalResultID, delim)
                    End Select
                Next
                For col As eColumn = eColumn.SECTIONstandrotation To eColumn.SECTIONstandrotationEnd
                    AddItem(sb, col, GlobalResultID, delim)
                Next
                'Classifiers
                For j As Integer = 1 To cClassifiers.GetUpperBound(0)
                    AddItem(sb, cClassifiers(j).LookupStr(GlobalResultID, False), delim)
                Next
                For col As eColumn = eColumn.SECTIONsilviculture To eColumn.clc_HeightCMH
                    AddItem(sb, col, GlobalResultID, delim)
                Next
                AddItem(sb, eColumn.SECTIONstandrotation2, GlobalResultID, delim)
                AddItem(sb, eColumn.SECTIONstandrotationEnd2, GlobalResultID, delim)

                ' The forest cell is filled only for ClearcutNew; it is "???" when no forest is
                ' attached. An unnamed forest takes its yield name, or CUSTOM plus a running
                ' number in order of first use (CUSTOM0001, then CUSTOM0002). A forest shared by
                ' several resultants is named once and reused.
                If cResultant(GlobalResultID).cStand.cReForest(0).Silvi = eSilv.ClearcutNew Then
                    If cResultant(GlobalResultID).cStand.cReForest(0).cForest Is Nothing Then
                        AddItem(sb, "???", delim)
                    Else
                        If cResultant(GlobalResultID).cStand.cReForest(0).cForest.tmpExportName = "" Then
                            z += 1
                            If cResultant(GlobalResultID).cStand.cReForest(0).cForest.YieldName = "" Then
                                cResultant(GlobalResultID).cStand.cReForest(0).cForest.tmpExportName = "CUSTOM" & z.ToString("0000")
                            Else
                                cResultant(GlobalResultID).cStand.cReForest(0).cForest.tmpExportName = cResultant(GlobalResultID).cStand.cReForest(0).cForest.YieldName
                            End If
                        End If
                        AddItem(sb, cResultant(GlobalResultID).cStand.cReForest(0).cForest.tmpExportName, delim)
                    End If
                Else
                    AddItem(sb, "", delim)
                End If
                For col As eColumn = eColumn.YieldMeth To eColumn.RecSpeciesRetention
                    AddItem(sb, col, GlobalResultID, delim, col <> eColumn.FIPstart)
                Next
                sb.AppendLine()
            Next
        Next
        ' A forest row needs one empty cell for each column before the forest-name column. That
        ' means the optional ID and sort columns, the default list, the rotation range,
        ' classifiers 1 and up, the silviculture range and the two rotation-2 columns. This must
        ' match the header built above.
        Dim StandLevel As String = ""
        If cProject.UsingUniqueID = eUnique.UniqueID OrElse cProject.UsingUniqueID = eUnique.RowID Then StandLevel = StandLevel & delim
        If cProject.UsingSort Then StandLevel = StandLevel & delim
        For col As Integer = 0 To TitleBydefault.GetUpperBound(0)
            StandLevel = StandLevel & delim
        Next
        For col As eColumn = eColumn.SECTIONstandrotation To eColumn.SECTIONstandrotationEnd
            StandLevel = StandLevel & delim
        Next
        For j As Integer = 1 To cClassifiers.GetUpperBound(0)
            StandLevel = StandLevel & delim
        Next
        For col As eColumn = eColumn.SECTIONsilviculture To eColumn.clc_HeightCMH
            StandLevel = StandLevel & delim
        Next
        StandLevel = StandLevel & delim
        StandLevel = StandLevel & delim
        ' Each named forest gets one row after all resultant rows. Its name sits under the forest
        ' column and its fields follow.
        For AllForestIx As Int32 = 0 To cGlobalForest.GetUpperBound(0)
            If cGlobalForest(AllForestIx).tmpExportName <> "" Then
                sb.Append(StandLevel)
                AddItem(sb, cGlobalForest(AllForestIx).tmpExportName, delim)
                For i As eColumn = eColumn.YieldMeth To eColumn.RecSpeciesRetention
                    AddForestItem(sb, i, cGlobalForest(AllForestIx), delim, i <> eColumn.FIPstart)
                Next
                sb.AppendLine()
            End If
        Next
        File.WriteAllText(Filename, sb.ToString)
    End Sub

    ''' <summary>
    ''' A column counts as empty when no resultant in any stand has a non-blank value for it. The
    ''' search stops at the first value found. Icon columns never count as empty.
    ''' </summary>
    Friend Function isEmptyCol(ByVal col As clsAllColumns) As Boolean
        If col.eColType = eColumn.Icon Then Return False
        For s As Integer = 0 To cStand.GetUpperBound(0)
            For i As Integer = 0 To cStand(s).cResultants.GetUpperBound(0)
                If GetColumn(cStand(s).cResultants(i).tmpGlobalResID, col.eColType, False, False) <> "" Then
                    Return False
                End If
            Next
        Next
        Return True
    End Function
End Module
