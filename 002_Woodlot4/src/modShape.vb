' Reads a polygon shapefile into an in-memory map in which each shape lists polygons, each polygon
' lists segments, and each segment names a run of integer points. It then reads the matching dBASE
' table into packed byte records on each shape, with row N going to shape N. The Fields* routines
' sort the table's fields into woodlot columns, VRI variables or classifiers, and ImportShape then
' copies geometry and field values into stands and resultants through the GetField* readers. A
' shared Display value holds the view extent, the scale and two bitmaps: CreateMap builds them,
' the Zoom routines set the extent, and DrawMap paints the visible resultants plus a hit map whose
' fill colour encodes each resultant's index. OpenShapeFile must run before OpenDatabase, because
' it replaces curMap and empties cFields.
Option Compare Text
Option Explicit On
Option Strict On

Friend Module modShape

    Friend Enum eTool
        ZoomInPress = 100
        ZoomInRelease = 101
    End Enum
    Friend curTool As eTool = eTool.ZoomInPress

    ''' <summary>
    ''' Theme entry used by DrawMap to overlay selected resultants with a red forward-diagonal hatch
    ''' on a transparent background. It is always added as the last legend item.
    ''' </summary>
    Friend cPropSelected As New modTheme.clsThemeProperties("*", New System.Drawing.Drawing2D.HatchBrush(Drawing.Drawing2D.HatchStyle.ForwardDiagonal, Drawing.Color.Red, Drawing.Color.Transparent), Drawing.Color.Red, "Selected")

    ''' <summary>
    ''' Inside ZoomWindow this module-level point is hidden by the parameter of the same name.
    ''' </summary>
    Friend pnt1 As typPoint
    Friend scr1 As typPoint
    ''' <summary>
    ''' Point in stored map units on which ZoomScale centres the new extent.
    ''' </summary>
    Friend curLoc As typPoint

    ''' <summary>
    ''' Map built by the last OpenShapeFile call. It is Nothing before any import and after
    ''' CloseShape, and OpenDatabase, ImportShape and the GetField* readers all dereference it.
    ''' </summary>
    Friend curMap As clsMap = Nothing
    ''' <summary>
    ''' One entry per table column, in column order. StartID and Length give where that column's
    ''' value sits inside every shape's Data bytes, so this layout and the bytes must come from the
    ''' same OpenDatabase call.
    ''' </summary>
    Friend cFields() As clsField = {}
    ''' <summary>
    ''' Shared view state read and written by CalcVisible, CreateMap, the Zoom routines and DrawMap.
    ''' </summary>
    Friend Display As typDisplay

    ''' <summary>
    ''' Rebuilds each shape's bounding box from every point of every segment of every polygon it
    ''' lists. Shapes that are Nothing, or whose PolygonIDs is Nothing or empty (point and null
    ''' records), are skipped and keep whatever MinMax they had.
    ''' </summary>
    Friend Sub MinMaxMapShapes()
        Dim PolyID, SegID, PointID As Integer

        If curMap Is Nothing Then Exit Sub

        With curMap
            For shpID As Integer = 0 To .cShape.GetUpperBound(0)
                If .cShape(shpID) IsNot Nothing AndAlso .cShape(shpID).PolygonIDs IsNot Nothing AndAlso .cShape(shpID).PolygonIDs.GetUpperBound(0) > -1 Then
                    PolyID = .cShape(shpID).PolygonIDs(0)
                    SegID = .Poly(PolyID).SegmentIDs(0)
                    PointID = .Seg(SegID).FirstPoint
                    ' Clear sets first, so the first AddPoint seeds all four bounds instead of
                    ' being compared against stale values.
                    .cShape(shpID).MinMax.Clear()
                    For I2 As Integer = 0 To .cShape(shpID).PolygonIDs.GetUpperBound(0)
                        PolyID = .cShape(shpID).PolygonIDs(I2)
                        For I3 As Integer = 0 To .Poly(PolyID).SegmentIDs.GetUpperBound(0)
                            SegID = .Poly(PolyID).SegmentIDs(I3)
                            ' A segment's points are contiguous in Pnt, from FirstPoint for
                            ' NumberPoint entries; a segment with NumberPoint 0 adds nothing.
                            For I4 As Integer = 0 To .Seg(SegID).NumberPoint - 1
                                PointID = .Seg(SegID).FirstPoint + I4
                                .cShape(shpID).MinMax.AddPoint(.Pnt(PointID).x, .Pnt(PointID).y)
                            Next
                        Next
                    Next
                End If
            Next
        End With
    End Sub


    ''' <summary>
    ''' Scl is pixels per stored map unit, used as pixel = (x - MinMax.minX) * Scl. MinMaxPrv and
    ''' SclPrv hold the last good extent and scale so CreateMap and ZoomScale can restore them after
    ''' an exception. MinMaxOk gates DrawMap, wd and ht are the bitmap size in pixels, b/g is the
    ''' visible image and bmap/gmap is the hit map.
    ''' </summary>
    Structure typDisplay
        Dim Scl As Double
        Dim SclPrv As Double

        Dim MinMax As typMinMax
        Dim MinMaxPrv As typMinMax
        Dim MinMaxOk As Boolean
        Dim wd, ht As Integer
        Dim b As System.Drawing.Bitmap
        Dim g As System.Drawing.Graphics
        Dim bmap As System.Drawing.Bitmap
        Dim gmap As System.Drawing.Graphics
    End Structure

    ''' <summary>
    ''' Sets the project extent to the union of the boxes of non-deleted resultants with positive
    ''' tmpArea. A resultant's own shape is used when it has one; the stand's shape is consulted
    ''' only when the resultant has no own shape at all, so an own shape with zero area does not
    ''' fall back to the stand's. If nothing qualifies, the extent stays cleared (first is True).
    ''' </summary>
    Friend Sub MinMaxMap()
        cProject.MinMax.Clear()
        For I1 As Integer = 0 To cResultant.GetUpperBound(0)
            If cResultant(I1).Deleted = eDelete.NotDeleted Then
                If cResultant(I1).cShape IsNot Nothing Then
                    If cResultant(I1).cShape.tmpArea > 0 Then
                        cProject.MinMax.AddRect(cResultant(I1).cShape.MinMax)
                    End If
                ElseIf cResultant(I1).cStand.cShape IsNot Nothing Then
                    If cResultant(I1).cStand.cShape.tmpArea > 0 Then
                        cProject.MinMax.AddRect(cResultant(I1).cStand.cShape.MinMax)
                    End If
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Reads four bytes and stores them in reverse order before BitConverter, turning a big-endian
    ''' integer into the value BitConverter expects on a little-endian machine. For example, the
    ''' bytes 00 00 00 32 become {32,00,00,00}, which reads as 50.
    ''' </summary>
    Private Function GetLongBig(ByVal br As IO.BinaryReader) As Integer
        Dim I1 As Integer
        Dim I2(3) As Byte

        I2(3) = br.ReadByte
        I2(2) = br.ReadByte
        I2(1) = br.ReadByte
        I2(0) = br.ReadByte
        I1 = BitConverter.ToInt32(I2, 0)

        Return I1
    End Function

    ''' <summary>
    ''' Only drops the map reference; cFields is left in place until the next ClearCurMap.
    ''' </summary>
    Friend Sub CloseShape()
        curMap = Nothing
    End Sub

    ''' <summary>
    ''' Does nothing, and posts no message, when the file does not exist. Otherwise it rebuilds
    ''' curMap from the records, and in every outcome closes the reader and recomputes shape boxes
    ''' in the Finally block.
    ''' </summary>
    Friend Sub OpenShapeFile(ByVal Filename As String)
        Dim RecordEnd As Long
        Dim ShapeType, RecShapeType As eShapeFormat
        Dim ContentLength As Integer
        Dim Bounds(5) As Double

        If IO.File.Exists(Filename) Then
            Dim NumParts, NumPoints, PntID, shpID, SegID, PolyID As Integer
            ' The stream is opened read-only and is closed only by br.Close in the Finally block.
            Dim br As New IO.BinaryReader(IO.File.Open(Filename, IO.FileMode.Open, IO.FileAccess.Read))
            ' The message shows only the part of the path after the last backslash.
            Dim Msg As clsMsg = AddMsg("Importing shape file: " & Filename.Substring(Filename.LastIndexOf("\"c) + 1), eMsgTyp.PendingTask, True)

            frmWoodlot.proPercent1.Visible = True
            ' The stream length becomes the progress maximum, and the byte position is used as the
            ' progress value while records are read.
            br.BaseStream.Seek(0, IO.SeekOrigin.End)
            frmWoodlot.proPercent1.Maximum = Convert.ToInt32(br.BaseStream.Position)
            frmWoodlot.proPercent1.Minimum = 0
            frmWoodlot.proPercent1.Value = 0
            br.BaseStream.Seek(0, IO.SeekOrigin.Begin)

            Try
                'File header
                Dim FileCode As Integer = GetLongBig(br)
                ' The 100-byte header holds the file code, five unused big-endian integers and the
                ' big-endian file length, followed by the little-endian version and shape type and
                ' then eight doubles of box and Z/M ranges. Only the file code and the shape type
                ' are kept.
                GetLongBig(br)
                GetLongBig(br)
                GetLongBig(br)
                GetLongBig(br)
                GetLongBig(br)
                GetLongBig(br)
                br.ReadInt32()
                ShapeType = CType(br.ReadInt32, eShapeFormat)
                br.ReadDouble()
                br.ReadDouble()
                br.ReadDouble()
                br.ReadDouble()
                br.ReadDouble()
                br.ReadDouble()
                br.ReadDouble()
                br.ReadDouble()

                ' The code is checked only after the whole header has been read. Exit Sub here
                ' still runs the Finally block, which also calls MinMaxMapShapes on the map that
                ' was already loaded.
                If FileCode <> 9994 Then
                    AddMsgFailed(Msg, "", True)
                    AddMsg("Doesn't seem to be a shape file", eMsgTyp.err, True)
                    Exit Sub
                End If

                ' Point files are accepted too, but their records keep no geometry, so they give
                ' shapes with no polygons.
                Select Case ShapeType
                    Case eShapeFormat.Point, eShapeFormat.Polyline, eShapeFormat.Polygon,
                         eShapeFormat.PointZ, eShapeFormat.PolyLineZ, eShapeFormat.PolygonZ,
                         eShapeFormat.PointM, eShapeFormat.PolyLineM, eShapeFormat.PolygonM

                        ' Replaces curMap and clears cFields, so attributes from any earlier table
                        ' are dropped along with the old map.
                        ClearCurMap(Filename)
                        With curMap
                            ' Each counter holds the last index used: it starts at -1 and is
                            ' advanced before use, so after the loop it is the upper bound the
                            ' final ReDim trims to.
                            shpID = -1
                            PntID = -1
                            SegID = -1
                            PolyID = -1

                            While br.PeekChar() <> -1
                                frmWoodlot.proPercent1.Value = Convert.ToInt32(br.BaseStream.Position)
                                shpID += 1
                                ' cShape grows 1000 slots at a time and is trimmed after the loop;
                                ' on an exception the trim is skipped and trailing slots stay
                                ' Nothing.
                                If shpID > .cShape.GetUpperBound(0) Then
                                    ReDim Preserve .cShape(.cShape.GetUpperBound(0) + 1000)
                                End If
                                .cShape(shpID) = New clsShape

                                'Record header
                                GetLongBig(br)
                                ' The content length counts 16-bit words and excludes the 8-byte
                                ' record header, so the record ends 2 * ContentLength bytes after
                                ' the current position. For example, 64 words means the record
                                ' ends 128 bytes further on.
                                ContentLength = GetLongBig(br)
                                RecordEnd = br.BaseStream.Position + ContentLength + ContentLength
                                ' Each record carries its own type, which may be NullShape even in
                                ' a polygon file.
                                RecShapeType = CType(br.ReadInt32, eShapeFormat)

                                Select Case RecShapeType
                                    Case eShapeFormat.NullShape
                                        ' An empty array, not Nothing, marks a null record;
                                        ' MinMaxMapShapes and CopyShapeToStand then simply loop
                                        ' zero times.
                                        ReDim .cShape(shpID).PolygonIDs(-1)

                                    Case eShapeFormat.Polyline, eShapeFormat.Polygon,
                                         eShapeFormat.PolyLineZ, eShapeFormat.PolygonZ,
                                         eShapeFormat.PolyLineM, eShapeFormat.PolygonM

                                        ' The record box is x min, y min, x max, y max; it is read
                                        ' to move past it.
                                        Bounds(0) = br.ReadDouble
                                        Bounds(1) = br.ReadDouble
                                        Bounds(3) = br.ReadDouble
                                        Bounds(4) = br.ReadDouble
                                        NumParts = br.ReadInt32
                                        NumPoints = br.ReadInt32

                                        ' A polyline or polygon record needs 44 bytes (type, box
                                        ' and the two counts) plus 4 per part index and 16 per
                                        ' point. The sum is done in Long so huge counts cannot
                                        ' overflow. For example, 1 part and 5 points need 128
                                        ' bytes, so a ContentLength of at least 64 words.
                                        If NumParts < 0 OrElse NumPoints < 0 OrElse
                                           44L + 4L * NumParts + 16L * NumPoints > 2L * ContentLength OrElse
                                           RecordEnd > br.BaseStream.Length Then
                                            Throw New IO.InvalidDataException("Invalid part or point count in shape record " & (shpID + 1).ToString)
                                        End If

                                        ' Each part becomes one polygon; NumParts 0 gives an empty
                                        ' list.
                                        ReDim .cShape(shpID).PolygonIDs(NumParts - 1)

                                        Dim FirstIdx, NextIdx As Integer

                                        ' Makes room for NumParts new polygons and segments and
                                        ' NumPoints new points past the last used index, looping
                                        ' because one record may exceed a single chunk. For
                                        ' example, PntID 9990 with upper bound 9999 and 25 points
                                        ' grows Pnt to 19999.
                                        Do While PolyID + NumParts > .Poly.GetUpperBound(0)
                                            ReDim Preserve .Poly(.Poly.GetUpperBound(0) + 1000)
                                        Loop
                                        Do While SegID + NumParts > .Seg.GetUpperBound(0)
                                            ReDim Preserve .Seg(.Seg.GetUpperBound(0) + 1000)
                                        Loop
                                        Do While PntID + NumPoints > .Pnt.GetUpperBound(0)
                                            ReDim Preserve .Pnt(.Pnt.GetUpperBound(0) + 10000)
                                        Loop

                                        ' The first part index may be above 0; points before it
                                        ' are read but belong to no segment.
                                        FirstIdx = br.ReadInt32
                                        If FirstIdx < 0 OrElse FirstIdx > NumPoints Then
                                            Throw New IO.InvalidDataException("Invalid part index in shape record " & (shpID + 1).ToString)
                                        End If
                                        NextIdx = 0
                                        ' Polygon k and segment k of a record get consecutive IDs
                                        ' after the last used ones, and each polygon holds exactly
                                        ' one segment. Each part runs from its index to the next
                                        ' part's index, or to NumPoints for the last part. For
                                        ' example, NumPoints 10 and indexes [0,4] give segments of
                                        ' 4 and 6 points.
                                        For PartID As Integer = 0 To NumParts - 1
                                            .cShape(shpID).PolygonIDs(PartID) = PolyID + PartID + 1
                                            ' ReDim discards any SegmentIDs already in that slot,
                                            ' since the slot is being assigned fresh.
                                            ReDim .Poly(.cShape(shpID).PolygonIDs(PartID)).SegmentIDs(0)
                                            .Poly(.cShape(shpID).PolygonIDs(PartID)).SegmentIDs(0) = SegID + PartID + 1
                                            With .Seg(.Poly(.cShape(shpID).PolygonIDs(PartID)).SegmentIDs(0))
                                                .FirstPoint = PntID + FirstIdx + 1
                                                If PartID = NumParts - 1 Then
                                                    NextIdx = NumPoints
                                                Else
                                                    NextIdx = br.ReadInt32
                                                End If
                                                ' Indexes must not decrease and must not pass
                                                ' NumPoints, so every NumberPoint is zero or more
                                                ' and stays inside this record's points.
                                                If NextIdx < FirstIdx OrElse NextIdx > NumPoints Then
                                                    Throw New IO.InvalidDataException("Invalid part index in shape record " & (shpID + 1).ToString)
                                                End If
                                                .NumberPoint = NextIdx - FirstIdx
                                            End With
                                            FirstIdx = NextIdx
                                        Next

                                        For PntIdx As Integer = 0 To NumPoints - 1
                                            ' Coordinates are stored as whole hundredths of the
                                            ' file unit. For example, 1234.567 becomes 123457.
                                            ' Convert.ToInt32 rounds half to even and throws
                                            ' OverflowException past the Integer range, which the
                                            ' Catch below reports.
                                            .Pnt(PntID + PntIdx + 1).x = Convert.ToInt32(br.ReadDouble * 100)
                                            .Pnt(PntID + PntIdx + 1).y = Convert.ToInt32(br.ReadDouble * 100)
                                        Next

                                        'Z range and values
                                        If RecShapeType = eShapeFormat.PolyLineZ OrElse RecShapeType = eShapeFormat.PolygonZ Then
                                            ' The Z block is a min/max pair followed by one double
                                            ' per point; all of it is read and discarded.
                                            Bounds(2) = br.ReadDouble
                                            Bounds(5) = br.ReadDouble
                                            For PntIdx As Integer = 0 To NumPoints - 1
                                                br.ReadDouble()
                                            Next
                                        End If

                                        'M range and values
                                        Select Case RecShapeType
                                            ' The M range and M values are skipped the same way. Z
                                            ' records may leave the M block out.
                                            Case eShapeFormat.PolyLineZ, eShapeFormat.PolygonZ, eShapeFormat.PolyLineM, eShapeFormat.PolygonM
                                                ' The M block is read only when bytes remain before
                                                ' RecordEnd, because a Z record may end without it;
                                                ' its values are discarded.
                                                If br.BaseStream.Position < RecordEnd Then
                                                br.ReadDouble()
                                                br.ReadDouble()
                                                For PntIdx As Integer = 0 To NumPoints - 1
                                                    br.ReadDouble()
                                                Next
                                                End If
                                        End Select

                                        ' The counters are advanced only after the whole record is
                                        ' read, so the IDs assigned above stay based on the
                                        ' previous record's totals.
                                        PntID += NumPoints
                                        PolyID += NumParts
                                        SegID += NumParts

                                    ' A PointZ record carries Z and M after x and y, and a PointM
                                    ' record carries M. No geometry is kept, so these shapes keep
                                    ' PolygonIDs as Nothing.
                                    Case eShapeFormat.Point, eShapeFormat.PointZ, eShapeFormat.PointM
                                        br.ReadDouble()
                                        br.ReadDouble()
                                        If RecShapeType = eShapeFormat.PointZ Then
                                            br.ReadDouble()
                                            br.ReadDouble()
                                        ElseIf RecShapeType = eShapeFormat.PointM Then
                                            br.ReadDouble()
                                        End If
                                End Select

                                ' Moving to RecordEnd skips any bytes not read, such as records of
                                ' types matched by no case above, so the next record header is
                                ' found even then.
                                If br.BaseStream.Position <> RecordEnd Then
                                    br.BaseStream.Position = RecordEnd
                                End If
                            End While

                            ' Trims each array to the used count; with no records, every index is
                            ' still -1, which gives empty arrays.
                            ReDim Preserve .Pnt(PntID)
                            ReDim Preserve .Seg(SegID)
                            ReDim Preserve .Poly(PolyID)
                            ReDim Preserve .cShape(shpID)
                        End With

                    ' Multipoint and multipatch files are rejected here, and curMap is left as it
                    ' was.
                    Case Else
                        AddMsgFailed(Msg, "", True)
                        AddMsg("This function can only import Polygons", eMsgTyp.err, True)
                End Select

            Catch ex As Exception
                ' Covers the InvalidDataException checks above, reads past the end of the stream
                ' and coordinate overflow; the shapes read before the failure stay in curMap.
                AddMsgFailed(Msg, "", True)
                AddMsg("Error Opening Shape: " & ex.Message, eMsgTyp.err, True)
            Finally
                br.Close()
                AddMsgComplete(Msg, "", True)
                frmWoodlot.proPercent1.Visible = False
                ' Runs in Finally so shape boxes are rebuilt after success, rejection and failure
                ' alike.
                MinMaxMapShapes()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' The path is joined directly to the table name, so it must end with a separator. The table is
    ''' copied into pathTemp under a short free name, read through OLE DB, and its rows are packed
    ''' into the Data of the shape with the same index.
    ''' </summary>
    Friend Sub OpenDatabase(ByVal path As String, ByVal TableName As String)
        If Not IO.File.Exists(path & TableName & ".dbf") Then
            MessageBox.Show("File not found: " & TableName & ".dbf")
            Exit Sub
        End If

        With curMap
            Dim cmd As OleDb.OleDbCommand = Nothing
            Dim conn As OleDb.OleDbConnection
            Dim rdr As OleDb.OleDbDataReader = Nothing
            Dim tmpTable As String = TableName
            Dim ConnStr As String = ""
            Dim tmpID As Integer = 0

            'Copy the table to a temporary file with a short name
            Do
                ' Tries tmp0001, tmp0002 and so on until no .dbf of that name exists in pathTemp.
                tmpID += 1
                tmpTable = "tmp" & tmpID.ToString("0000")
            Loop While IO.File.Exists(pathTemp & tmpTable & ".dbf")

            Dim Msg As clsMsg = AddMsg("Moving database", eMsgTyp.PendingTask, True)
            My.Computer.FileSystem.CopyFile(path & TableName & ".dbf", pathTemp & tmpTable & ".dbf")
            AddMsgComplete(Msg, "", True)

            ' With dBASE extended properties the data source is the folder, and each .dbf in it is
            ' a table named after the file.
            ConnStr = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & pathTemp & ";Extended Properties=dBASE 5.0;"
            conn = New OleDb.OleDbConnection(ConnStr)
            Try
            conn.Open()
            cmd = New OleDb.OleDbCommand("SELECT * FROM [" & tmpTable & "]", conn)
            rdr = cmd.ExecuteReader()

            ReDim cFields(rdr.FieldCount - 1)

            Msg = AddMsg("Importing Database: " & TableName, eMsgTyp.PendingTask, True)
            frmWoodlot.proPercent1.Visible = True
            frmWoodlot.proPercent1.Maximum = .cShape.GetUpperBound(0)
            frmWoodlot.proPercent1.Minimum = 0
            frmWoodlot.proPercent1.Value = 0

            Dim StartID As Integer = 0
            Dim FieldID As Integer = -1
            Dim RecordLength As Integer
            Dim bytes() As Byte
            Dim RecID As Integer

            ' Each schema row describes one column: item 0 is the column name, item 2 the size and
            ' item 5 the .NET data type.
            For Each row As DataRow In rdr.GetSchemaTable().Rows
                FieldID += 1
                cFields(FieldID) = New clsField
                cFields(FieldID).Name = row(0).ToString
                ' A name that begins with the temporary table name loses that prefix and the one
                ' separator character after it; for example, tmp0001.AREA becomes AREA.
                If cFields(FieldID).Name.StartsWith(tmpTable) Then
                    cFields(FieldID).Name = cFields(FieldID).Name.Substring(tmpTable.Length + 1)
                End If
                ' Fields are packed back to back. For example, a 10-character string, a double and
                ' a date get StartIDs 0, 10 and 18, and a record length of 26.
                cFields(FieldID).StartID = StartID

                ' Option Compare Text makes these type-name matches case-insensitive. Any other
                ' type keeps Length 0 and type none, so it takes no bytes and its values are never
                ' stored.
                Select Case row(5).ToString
                    Case "system.string"
                        cFields(FieldID).eFieldType = eType.eString
                        cFields(FieldID).Length = Convert.ToInt32(row(2).ToString)
                    Case "system.double"
                        cFields(FieldID).eFieldType = eType.eDouble
                        cFields(FieldID).Length = 8
                    Case "system.datetime"
                        cFields(FieldID).eFieldType = eType.eDateTime
                        cFields(FieldID).Length = 8
                    Case Else
                        AddMsg("A new type: " & row(5).ToString, eMsgTyp.warn, True)
                End Select

                StartID += cFields(FieldID).Length
            Next
            RecordLength = StartID

            RecID = -1
            ' The table's row N is stored on shape N, so the table rows must be in the same order
            ' as the shapefile records; shapes that are Nothing get no data.
            While rdr.Read()
                RecID += 1
                If .cShape(RecID) IsNot Nothing Then
                    ' The buffer starts zeroed, so a null field reads back as an empty string, 0.0
                    ' or DateTime.MinValue.
                    ReDim .cShape(RecID).Data(RecordLength)
                    StartID = 0
                    Dim chars() As Char
                    For FieldID = 0 To cFields.GetUpperBound(0)
                        If Not rdr.IsDBNull(FieldID) Then
                            Select Case cFields(FieldID).eFieldType
                                Case eType.eDouble
                                    bytes = BitConverter.GetBytes(rdr.GetDouble(FieldID))
                                    For I1 As Integer = 0 To bytes.GetUpperBound(0)
                                        .cShape(RecID).Data(StartID + I1) = bytes(I1)
                                    Next

                                Case eType.eString
                                    ReDim chars(cFields(FieldID).Length - 1)
                                    ' Each character becomes one byte, and Convert.ToByte throws
                                    ' for a character code above 255. GetFieldString stops at the
                                    ' first zero byte.
                                    chars = rdr.GetString(FieldID).ToCharArray
                                    For I1 As Integer = 0 To chars.GetUpperBound(0)
                                        .cShape(RecID).Data(StartID + I1) = Convert.ToByte(chars(I1))
                                    Next

                                Case eType.eDateTime
                                    ' ToBinary packs ticks and kind into an Int64, which
                                    ' GetFieldDate and GetFieldString unpack with FromBinary.
                                    bytes = BitConverter.GetBytes(rdr.GetDateTime(FieldID).ToBinary)
                                    For I1 As Integer = 0 To bytes.GetUpperBound(0)
                                        .cShape(RecID).Data(StartID + I1) = bytes(I1)
                                    Next
                            End Select
                        End If
                        ' The offset advances for null fields too, so every field stays at the
                        ' StartID recorded in cFields.
                        StartID += cFields(FieldID).Length
                    Next
                End If
            End While

            Finally
                ' The reader, command and connection are released before the temporary copy is
                ' deleted, which keeps the provider from holding the file open.
                If rdr IsNot Nothing Then rdr.Close()
                If cmd IsNot Nothing Then cmd.Dispose()
                conn.Close()
                conn.Dispose()

                If TableName <> tmpTable Then
                    Try
                        ' A failed delete only posts a warning; the stale tmp file is skipped by
                        ' the name search on the next call.
                        My.Computer.FileSystem.DeleteFile(pathTemp & tmpTable & ".dbf")
                    Catch ex As Exception
                        AddMsg("Error deleting " & tmpTable & ".dbf - " & ex.Message, eMsgTyp.warn, True)
                    End Try
                End If
            End Try

            AddMsgComplete(Msg, "", True)
            frmWoodlot.proPercent1.Visible = False
        End With
    End Sub

    ''' <summary>
    ''' Shape type codes as stored in the shapefile header and in each record.
    ''' </summary>
    Friend Enum eShapeFormat
        NullShape = 0
        Point = 1
        Polyline = 3
        Polygon = 5
        MultiPoint = 8
        PointZ = 11
        PolyLineZ = 13
        PolygonZ = 15
        MultiPointZ = 18
        PointM = 21
        PolyLineM = 23
        PolygonM = 25
        MultiPointM = 28
        MultiPatch = 31
    End Enum
    ''' <summary>
    ''' Shapes, polygons, segments and points sit in flat arrays, linked by index: a shape lists
    ''' Poly indexes, a polygon lists Seg indexes, and a segment names a run of Pnt entries.
    ''' </summary>
    Class clsMap
        Friend ImportedOn As DateTime
        Friend Filename As String = ""

        Friend MinMax As typMinMax

        Friend cShape() As clsShape = {}
        Friend Poly() As modShape.typPolygon = {}
        Friend Seg() As modShape.typSegment = {}
        Friend Pnt() As typPoint = {}
    End Class
    ''' <summary>
    ''' Coordinates are in hundredths of the shapefile unit, as set by OpenShapeFile.
    ''' </summary>
    Structure typPoint
        Dim x As Integer
        Dim y As Integer
    End Structure
    Structure typPolygon
        Dim SegmentIDs() As Integer
        Dim Area As Double
    End Structure
    Structure typSegment
        Dim FirstPoint As Integer
        Dim NumberPoint As Integer
        Dim ReplacedWith As Integer
        Dim Area As Double
    End Structure
    ''' <summary>
    ''' Bounding box in which first = True means empty. A freshly declared value has first False and
    ''' all bounds zero, so it acts as a box at the origin until Clear is called.
    ''' </summary>
    Structure typMinMax
        Friend Sub Clear()
            first = True
        End Sub
        Friend Sub AddPoint(ByVal x As Integer, ByVal y As Integer)
            If first Then
                first = False
                minX = x
                minY = y
                maxX = x
                maxY = y
            Else
                If x < minX Then minX = x
                If y < minY Then minY = y
                If x > maxX Then maxX = x
                If y > maxY Then maxY = y
            End If
        End Sub
        ''' <summary>
        ''' An empty source box is ignored. For example, (0,0,10,10) united with (5,-2,20,8) gives
        ''' (0,-2,20,10).
        ''' </summary>
        Friend Sub AddRect(ByVal m As typMinMax)
            If m.first = True Then
                Exit Sub
            End If

            If first Then
                first = False
                minX = m.minX
                minY = m.minY
                maxX = m.maxX
                maxY = m.maxY
            Else
                If m.minX < minX Then minX = m.minX
                If m.minY < minY Then minY = m.minY
                If m.maxX > maxX Then maxX = m.maxX
                If m.maxY > maxY Then maxY = m.maxY
            End If
        End Sub
        ''' <summary>
        ''' Gives the bounds as minX|minY|maxX|maxY.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return ToString("|")
        End Function

        Public Overloads Function ToString(ByVal delimiter As String) As String
            Return minX.ToString & delimiter & minY.ToString & delimiter & maxX.ToString & delimiter & maxY.ToString
        End Function
        ''' <summary>
        ''' Parses the four bounds with Convert.ToInt32, which throws on non-numeric text, and
        ''' leaves first unchanged.
        ''' </summary>
        Public Sub fromString(txtMinX As String, txtMinY As String, txtMaxX As String, txtMaxY As String)
            minX = Convert.ToInt32(txtMinX)
            minY = Convert.ToInt32(txtMinY)
            maxX = Convert.ToInt32(txtMaxX)
            maxY = Convert.ToInt32(txtMaxY)
        End Sub

        Friend minX As Integer
        Friend minY As Integer
        Friend maxX As Integer
        Friend maxY As Integer
        Friend first As Boolean
    End Structure


    ''' <summary>
    ''' Starts a new empty map and clears cFields, because the field layout describes the old map's
    ''' Data bytes.
    ''' </summary>
    Public Sub ClearCurMap(Filename As String)
        curMap = New clsMap
        cFields = {}
        With curMap
            .Filename = Filename
            .ImportedOn = Now
            .Pnt = {}
            .Poly = {}
            .Seg = {}
            .cShape = {}
        End With
    End Sub


    Friend Enum eType
        none
        eString
        eDouble
        eDateTime
    End Enum
    ''' <summary>
    ''' Import target chosen for a field by the Fields* routines; none means not yet claimed.
    ''' </summary>
    Friend Enum enumSection
        none = 0
        vri = 1
        classifiers = 2
        woodlot = 3
    End Enum
    ''' <summary>
    ''' Name is the column name, and eColType is the column, VRI variable or classifier the field
    ''' feeds. StartID and Length locate its bytes in clsShape.Data.
    ''' </summary>
    Class clsField
        Friend Name As String = ""
        Friend eFieldType As eType = eType.none
        Friend StartID As Integer = 0
        Friend Length As Integer = 0
        Friend Size As Integer = 0
        Friend Precision As Integer = 0
        Friend Scale As Integer = 0
        Friend eSection As enumSection = enumSection.none
        Friend eColType As eColumn = eColumn.none

        ''' <summary>
        ''' Shows the name alone, or the name followed by the mapped column's name when one is set.
        ''' </summary>
        Public Overrides Function ToString() As String

            If eColType = eColumn.none Then
                Return Name
            Else
                Return Name & " -> " & GetColumnName(eColType, True)
            End If

        End Function
    End Class
    ''' <summary>
    ''' PolygonIDs is Nothing for point records and empty for null records. ImportShape reads
    ''' cLinkStand and cLinkRes for every shape that is not Nothing, so both must be set before it
    ''' runs.
    ''' </summary>
    Class clsShape
        Friend PolygonIDs() As Integer   'Poly() indexes
        Friend MinMax As typMinMax
        Friend Data() As Byte = {}
        Friend cLinkRes As clsLinkRes = Nothing
        Friend cLinkStand As clsLinkStand = Nothing
    End Class

    ''' <summary>
    ''' Widens the extent along one axis so both axes share one scale. The smaller of the two axis
    ''' scales is used, so the whole extent fits, and the other axis is padded equally on both
    ''' sides. For example, an 800x400 window on a 1000x1000 extent gives scales 0.8 and 0.4; 0.4 is
    ''' used, and x gets 500 units added on each side.
    ''' </summary>
    Friend Sub CalcVisible()
        Dim wdScl, htScl As Double
        If Display.wd = 0 Or Display.ht = 0 Then Exit Sub

        wdScl = Display.wd / (Display.MinMax.maxX - Display.MinMax.minX)
        htScl = Display.ht / (Display.MinMax.maxY - Display.MinMax.minY)


        If wdScl < htScl Then
            Dim I1 As Integer
            Display.Scl = wdScl
            Display.MinMax.minX = Display.MinMax.minX
            Display.MinMax.maxX = Display.MinMax.maxX
            I1 = CInt(((Display.ht / wdScl) - (Display.MinMax.maxY - Display.MinMax.minY)) / 2)
            Display.MinMax.minY -= I1
            Display.MinMax.maxY += I1
        Else
            Dim I1 As Integer
            Display.Scl = htScl
            Display.MinMax.minY = Display.MinMax.minY
            Display.MinMax.maxY = Display.MinMax.maxY
            I1 = CInt(((Display.wd / htScl) - (Display.MinMax.maxX - Display.MinMax.minX)) / 2)
            Display.MinMax.minX -= I1
            Display.MinMax.maxX += I1
        End If
    End Sub
    ''' <summary>
    ''' Shows the whole project extent computed by MinMaxMap.
    ''' </summary>
    Friend Sub ZoomAll()
        Display.MinMax.Clear()
        Display.MinMax.AddRect(cProject.MinMax)
    End Sub
    ''' <summary>
    ''' Fits the view to the current resultant's own shape, or to its stand's shape when it has
    ''' none. It falls back to the project extent when the index is out of range, the resultant is
    ''' deleted or no shape exists.
    ''' </summary>
    Friend Sub ZoomCurrent()
        Display.MinMax.Clear()

        Dim CntAdd As Integer = 0
        If curResID >= 0 And curResID <= cResultant.GetUpperBound(0) Then
            With cResultant(curResID)
                If .Deleted = eDelete.NotDeleted Then
                    Dim CS As clsStandShape = Nothing
                    If .cShape IsNot Nothing Then
                        CS = .cShape
                    Else
                        CS = .cStand.cShape
                    End If
                    If CS IsNot Nothing Then
                        Display.MinMax.AddRect(CS.MinMax)
                        CntAdd += 1
                    End If
                End If
            End With
        End If

        If CntAdd = 0 Then
            Display.MinMax.AddRect(cProject.MinMax)
        End If
    End Sub
    ''' <summary>
    ''' Unions the boxes of the selected, non-deleted resultants. A stand's shared shape counts only
    ''' through the stand's first resultant, which is the same rule DrawMap uses. With none found,
    ''' the project extent is used.
    ''' </summary>
    Friend Sub ZoomSelected()
        Display.MinMax.Clear()
        Dim CntAdd As Integer = 0
        For I1 As Integer = 0 To cResultant.GetUpperBound(0)
            If IsSelected(I1) AndAlso cResultant(I1).Deleted = eDelete.NotDeleted Then
                Dim CS As clsStandShape = Nothing
                If cResultant(I1).cShape IsNot Nothing Then
                    CS = cResultant(I1).cShape
                ElseIf cResultant(I1).cStand.cResultants(0) Is cResultant(I1) Then
                    CS = cResultant(I1).cStand.cShape
                Else
                    CS = Nothing
                End If
                If CS IsNot Nothing Then
                    Display.MinMax.AddRect(CS.MinMax)
                    CntAdd += 1
                End If
            End If
        Next
        If CntAdd = 0 Then
            Display.MinMax.AddRect(cProject.MinMax)
        End If
    End Sub

    ''' <summary>
    ''' Draws the visible resultants onto Display.g and their hit colours onto Display.gmap, then
    ''' overlays the selection, labels and legend. CreateMap must have run first, since without
    ''' bitmaps MinMaxOk is False and nothing is drawn. A ResultantID other than -1 limits drawing
    ''' to that one resultant.
    ''' </summary>
    Friend Sub DrawMap(curTheme As modTheme.clsTheme, LabelMode As Integer, UseLabelPos As Boolean, HideNonFMLB As Boolean, Optional ByVal ResultantID As Integer = -1)
        Call CalcVisible()

        If Display.MinMaxOk = False Then Exit Sub


        Dim LabelFnt As Font = Nothing
        Call modVersionZENLANIA.UpdateTheme(curTheme, -1)

        Dim startID As Integer = 0
        Dim stopID As Integer = cResultant.GetUpperBound(0)

        If ResultantID <> -1 Then
            startID = ResultantID
            stopID = ResultantID
        End If

        ' Records which resultants passed the extent test; the label pass reads it, indexed by I1
        ' - startID.
        Dim shpDrawn(stopID - startID) As Boolean
        Dim selPath(-1) As Drawing2D.GraphicsPath

        For I1 As Integer = startID To stopID
            shpDrawn(I1 - startID) = False
            If cResultant(I1).Deleted = eDelete.NotDeleted Then
                Dim CS As clsStandShape = Nothing
                If cResultant(I1).cShape IsNot Nothing Then
                    CS = cResultant(I1).cShape
                ElseIf cResultant(I1).cStand.cResultants(0) Is cResultant(I1) Then
                    CS = cResultant(I1).cStand.cShape
                Else
                    CS = Nothing
                End If

                If CS IsNot Nothing Then
                    ' Box overlap test: the shape is skipped only when its bounds lie wholly
                    ' outside the view.
                    If CS.MinMax.maxX >= Display.MinMax.minX AndAlso
                     CS.MinMax.maxY >= Display.MinMax.minY AndAlso
                     CS.MinMax.minX <= Display.MinMax.maxX AndAlso
                      CS.MinMax.minY <= Display.MinMax.maxY Then
                        shpDrawn(I1 - startID) = True

                        Dim mapPath As New Drawing2D.GraphicsPath
                        For I2 As Integer = 0 To CS.cSegment.GetUpperBound(0)
                            Dim pts(CS.cSegment(I2).X.GetUpperBound(0)) As Drawing.PointF
                            For I3 As Integer = 0 To pts.GetUpperBound(0)
                                ' Converts stored units to pixels, with y flipped because pixel
                                ' rows grow downward. For example, minX 1000, maxY 5000, Scl 0.5
                                ' and the point (1200,4800) give pixel (100,100).
                                pts(I3).X = CSng((CS.cSegment(I2).X(I3) - Display.MinMax.minX) * Display.Scl)
                                pts(I3).Y = CSng((Display.MinMax.maxY - CS.cSegment(I2).Y(I3)) * Display.Scl)
                            Next

                            ' Only segments of at least four points are added; all rings of a
                            ' shape share one path, whose default alternate fill mode lets inner
                            ' rings show as holes.
                            If pts.GetUpperBound(0) > 2 Then
                                mapPath.AddPolygon(pts)
                            End If
                        Next

                        ' With HideNonFMLB set, a resultant in a non-zero FMLB group is painted
                        ' only when it is the one passed in ResultantID. Others in that group
                        ' still get their hit-map fill.
                        If grpFMLB.ResultantItemID(I1) <> 0 Then
                            If HideNonFMLB Then
                                'If filtering on nonFLMB's then don't paint the background
                                If ResultantID = I1 Then
                                    Display.g.FillPath(Brushes.White, mapPath)
                                End If
                            Else
                                Display.g.FillPath(curTheme.cProp(curTheme.ResultantIDX(I1)).b, mapPath)
                            End If
                        Else
                            Display.g.FillPath(curTheme.cProp(curTheme.ResultantIDX(I1)).b, mapPath)
                        End If

                        ' IsSelected is grown to match cResultant before it is indexed by I1
                        ' below.
                        If (IsSelected.GetUpperBound(0) < cResultant.GetUpperBound(0)) Then
                            ReDim Preserve IsSelected(cResultant.GetUpperBound(0))
                        End If

                        If grpFMLB.ResultantItemID(I1) <> 0 Then
                            If HideNonFMLB Then
                                'If filtering on nonFLMB's then just paint the boundary
                                If ResultantID = I1 Then
                                    Display.g.DrawPath(Pens.Black, mapPath)
                                End If
                            Else
                                Display.g.DrawPath(curTheme.cProp(curTheme.ResultantIDX(I1)).p, mapPath)
                            End If
                        Else
                            Display.g.DrawPath(curTheme.cProp(curTheme.ResultantIDX(I1)).p, mapPath)
                        End If


                        ' The hit colour is I1 + 1 split into little-endian bytes used as red,
                        ' green and blue, so black (0) stays background. For example, I1 = 299
                        ' gives 300, which is red 44, green 1, blue 0.
                        Dim b As Byte()
                        b = BitConverter.GetBytes(I1 + 1)
                        Using hitBrush As New SolidBrush(Color.FromArgb(255, CInt(b(0)), CInt(b(1)), CInt(b(2))))
                            Display.gmap.FillPath(hitBrush, mapPath)
                        End Using

                        ' Selected paths are kept and drawn after the loop so the hatch sits over
                        ' neighbouring shapes; other paths are disposed at once.
                        If IsSelected(I1) Then
                            ReDim Preserve selPath(selPath.GetUpperBound(0) + 1)
                            selPath(selPath.GetUpperBound(0)) = mapPath
                        Else
                            mapPath.Dispose()
                        End If
                    End If
                End If
            End If
        Next

        For I1 As Integer = 0 To selPath.GetUpperBound(0)
            Display.g.FillPath(cPropSelected.b, selPath(I1))
            Display.g.DrawPath(cPropSelected.p, selPath(I1))
            selPath(I1).Dispose()
        Next



        ' LabelMode 0 or less draws no labels. The font size is 750 * Scl, so Scl 0.01 gives 7.5,
        ' and sizes under 0.3 or over 500 suppress labels.
        If LabelMode > 0 Then
            Dim FontSize As Single = CSng(750 * Display.Scl)
            If FontSize < 0.3 Then FontSize = 0
            If FontSize > 500 Then FontSize = 0

            If FontSize > 0 Then
                LabelFnt = New Font("Forestry", FontSize)

                Dim pntSize As SizeF
                Dim pntX, pntY As Single

                Dim txt As String = ""
                For I1 As Integer = startID To stopID
                    If shpDrawn(I1 - startID) Then
                        Dim CS As clsStandShape = Nothing
                        If cResultant(I1).cShape IsNot Nothing Then
                            CS = cResultant(I1).cShape
                        ElseIf cResultant(I1).cStand.cResultants(0) Is cResultant(I1) Then
                            CS = cResultant(I1).cStand.cShape
                        Else
                            CS = Nothing
                        End If

                        ' With HideNonFMLB set, resultants in a non-zero FMLB group get no label.
                        If CS IsNot Nothing AndAlso (grpFMLB.ResultantItemID(I1) = 0 Or (HideNonFMLB = False)) Then
                            Select Case LabelMode

                                ' Mode 1 uses the override text first, then the VRI full label,
                                ' and otherwise the polygon ID, the subpolygon and the generated
                                ' label; backslashes become line breaks.
                                Case 1

                                    If cResultant(I1).encMapLabelOverride = "" Then
                                        If cResultant(I1).cStand.cVRI Is Nothing Then
                                            txt = (cResultant(I1).cStand.Poly_ID & " " & cResultant(I1).SubPolygon).Trim
                                            txt &= vbCrLf & GetColumn(I1, eColumn.GeneratedLabel, False, False)
                                        Else
                                            txt = cResultant(I1).cStand.cVRI.encFullLabel.Replace("\", vbCrLf)
                                        End If

                                    Else
                                        txt = cResultant(I1).encMapLabelOverride.Replace("\", vbCrLf)
                                    End If


                                Case 2

                                    txt = (cResultant(I1).cStand.Poly_ID & " " & cResultant(I1).SubPolygon).Trim
                                    txt &= vbCrLf & GetColumn(I1, eColumn.GeneratedLabel, False, False)

                                ' Mode 3 names the treatment of the first reforest entry; a
                                ' cleared stand with an empty section column shows Stand Specific.
                                Case 3
                                    txt = (cResultant(I1).cStand.Poly_ID & " " & cResultant(I1).SubPolygon).Trim
                                    Select Case cResultant(I1).cStand.cReForest(0).Silvi
                                        Case eSilv.ClearcutNew
                                            Dim txtSec As String = GetColumn(I1, eColumn.SECTIONforest2, False, False)
                                            If txtSec = "" Then txtSec = "Stand Specific"
                                            txt &= vbCrLf & txtSec
                                        Case eSilv.ClearcutSame
                                            txt &= vbCrLf & "No Change"
                                        Case eSilv.PartialCut
                                            txt &= vbCrLf & "Partial Cut"
                                    End Select

                                Case 4
                                    If cResultant(I1).cStand.cVRI Is Nothing Then
                                        txt = "No VRI"
                                    Else
                                        txt = cResultant(I1).cStand.cVRI.encFullLabel.Replace("\", vbCrLf)
                                    End If

                                Case 5
                                    txt = cResultant(I1).encMapLabelOverride.Replace("\", vbCrLf)
                            End Select

                            If txt <> "" Then
                                Dim labX As Double = 0
                                Dim labY As Double = 0

                                ' Position order: VRI label coordinates (times 100 to stored
                                ' units) when UseLabelPos is set and VRI exists, then the saved
                                ' MapLabelX/MapLabelY, then the shape centroid.
                                If UseLabelPos And cResultant(I1).cStand.cVRI IsNot Nothing Then
                                    labX = CDbl(cResultant(I1).cStand.cVRI.LabelX) * 100
                                    labY = CDbl(cResultant(I1).cStand.cVRI.LabelY) * 100
                                Else
                                    If cResultant(I1).MapLabelX = 0 Then
                                        If CS IsNot Nothing Then
                                            labX = CS.tmpCentroidX
                                            labY = CS.tmpCentroidY
                                        End If
                                    Else
                                        labX = cResultant(I1).MapLabelX
                                        labY = cResultant(I1).MapLabelY
                                    End If
                                End If

                                ' An x of 0 means no position, so the label is skipped.
                                If labX <> 0 Then
                                    pntX = CSng((labX - Display.MinMax.minX) * Display.Scl)
                                    pntY = CSng((Display.MinMax.maxY - labY) * Display.Scl)
                                    pntSize = Display.g.MeasureString(txt, LabelFnt)

                                    ' The text is centred on the point by subtracting half of its
                                    ' measured size.
                                    Display.g.DrawString(txt, LabelFnt, curTheme.cProp(curTheme.ResultantIDX(I1)).fb, CSng(pntX - CSng(pntSize.Width / 2)), CSng(pntY - CSng(pntSize.Height / 2)))
                                End If
                            End If
                        End If
                    End If
                Next
            End If
        End If

        If LabelFnt IsNot Nothing Then LabelFnt.Dispose()

        ' The legend lists only theme entries whose count is above zero, followed by the selection
        ' entry.
        frmWoodlot.picMap.Refresh()
        frmWoodlot.lstLegend.Items.Clear()
        For I1 As Integer = 0 To curTheme.cProp.GetUpperBound(0)
            If curTheme.cProp(I1).count > 0 Then
                frmWoodlot.lstLegend.Items.Add(curTheme.cProp(I1))
            End If
        Next
        frmWoodlot.lstLegend.Items.Add(cPropSelected)
    End Sub

    ''' <summary>
    ''' Recreates both bitmaps at the window size and clears them: the image to MintCream and the
    ''' hit map to black, which is hit value 0. When the size is zero it exits with MinMaxOk False,
    ''' so DrawMap does nothing. The extent and scale are saved first, and restored if allocation
    ''' throws.
    ''' </summary>
    Friend Sub CreateMap()
        'Create a New Image

        If Display.MinMaxOk = True Then
            Display.MinMaxPrv = Display.MinMax
            Display.SclPrv = Display.Scl
        End If

        Try
            Display.MinMaxOk = False

            ' Each Graphics is disposed before the bitmap it draws on.
            If Display.g IsNot Nothing Then Display.g.Dispose()
            If Display.b IsNot Nothing Then Display.b.Dispose()

            If Display.wd = 0 Or Display.ht = 0 Then Exit Sub


            Display.b = New Bitmap(Display.wd, Display.ht)
            Display.g = Graphics.FromImage(Display.b)
            If Display.gmap IsNot Nothing Then Display.gmap.Dispose()
            If Display.bmap IsNot Nothing Then Display.bmap.Dispose()
            Display.bmap = New Bitmap(Display.wd, Display.ht)
            Display.gmap = Graphics.FromImage(Display.bmap)

            Display.MinMaxOk = True
        Catch ex As Exception
            Display.MinMax = Display.MinMaxPrv
            Display.Scl = Display.SclPrv
            Display.MinMaxOk = True
        End Try

        Display.g.Clear(Color.MintCream)
        Display.gmap.Clear(Color.Black)

        Display.g.SetClip(New Rectangle(0, 0, Display.wd, Display.ht))
        Display.gmap.SetClip(New Rectangle(0, 0, Display.wd, Display.ht))
    End Sub
    ''' <summary>
    ''' Multiplies the scale by Scale and centres an extent of the same pixel size on curLoc. For
    ''' example, wd 800 with Scl 0.5 and Scale 2 gives Scl 1 and a half-width of 400 units each side
    ''' of curLoc.x. A conversion overflow restores the saved extent and scale.
    ''' </summary>
    Friend Sub ZoomScale(ByVal Scale As Double)
        If Display.MinMaxOk = True Then
            'Save previous ZOOM extent and revert if error
            Display.MinMaxPrv = Display.MinMax
            Display.SclPrv = Display.Scl
        End If
        Try

            Display.Scl *= Scale
            Dim zdx As Double = Display.wd / Display.Scl / 2
            Dim zdy As Double = Display.ht / Display.Scl / 2
            'Set the MinMax values
            Display.MinMax.minX = Convert.ToInt32(curLoc.x - zdx)
            Display.MinMax.minY = Convert.ToInt32(curLoc.y - zdy)
            Display.MinMax.maxX = Convert.ToInt32(curLoc.x + zdx)
            Display.MinMax.maxY = Convert.ToInt32(curLoc.y + zdy)
        Catch ex As Exception
            Display.MinMax = Display.MinMaxPrv
            Display.Scl = Display.SclPrv
            Display.MinMaxOk = True
        End Try
    End Sub
    ''' <summary>
    ''' Zooms to a dragged box given in stored units. The corners are passed ByVal, so sorting them
    ''' does not change the caller's points.
    ''' </summary>
    Friend Sub ZoomWindow(ByVal pnt1 As typPoint, ByVal pnt2 As typPoint)

        Dim wdScl, htScl As Double

        If pnt1.x > pnt2.x Then
            Dim i As Integer
            i = pnt1.x
            pnt1.x = pnt2.x
            pnt2.x = i
        End If
        If pnt1.y > pnt2.y Then
            Dim i As Integer
            i = pnt1.y
            pnt1.y = pnt2.y
            pnt2.y = i
        End If
        ' A drag whose diagonal is under 4 pixels at the current scale counts as a click and zooms
        ' in 4x around curLoc.
        If Math.Sqrt((pnt2.x - pnt1.x) ^ 2 + (pnt2.y - pnt1.y) ^ 2) * Display.Scl < 4 Then
            Call ZoomScale(4)
            Exit Sub
        End If


        wdScl = Display.wd / (pnt2.x - pnt1.x)
        htScl = Display.ht / (pnt2.y - pnt1.y)

        'Max zoom in
        With Display
            ' The smaller scale is used so the whole box fits, and the other axis is padded
            ' evenly. For example, an 800x400 window on a 1000x1000 box uses 0.4, keeps y exact
            ' and widens x by 500 units each side.
            If wdScl > htScl Then
                Dim I1 As Integer
                .Scl = htScl
                .MinMax.minY = pnt1.y
                .MinMax.maxY = pnt2.y
                I1 = Convert.ToInt32(((.wd / .Scl) - (pnt2.x - pnt1.x)) / 2)
                .MinMax.minX = pnt1.x - I1
                .MinMax.maxX = pnt2.x + I1
            Else
                Dim I1 As Integer
                .Scl = wdScl
                .MinMax.minX = pnt1.x
                .MinMax.maxX = pnt2.x
                I1 = Convert.ToInt32(((.ht / .Scl) - (pnt2.y - pnt1.y)) / 2)
                .MinMax.minY = pnt1.y - I1
                .MinMax.maxY = pnt2.y + I1
            End If
        End With
    End Sub


    ''' <summary>
    ''' Sets tmpArea to the sum of the segments' signed areas and the centroid to their
    ''' area-weighted mean, so rings with negative area pull the centroid away. A zero total gives
    ''' the centroid (0,0), which DrawMap treats as no label position.
    ''' </summary>
    Friend Sub CalculateCentroid(ByVal cShape As clsStandShape)

        If cShape Is Nothing Then Exit Sub

        With cShape
            .tmpArea = 0

            Dim CentroidX As Double = 0
            Dim CentroidY As Double = 0

            For I2 As Integer = 0 To .cSegment.GetUpperBound(0)
                CalcSegmentAreaCentroid(cShape.cSegment(I2))
                .tmpArea += .cSegment(I2).Area
                CentroidX += .cSegment(I2).CentroidX * .cSegment(I2).Area
                CentroidY += .cSegment(I2).CentroidY * .cSegment(I2).Area
            Next
            ' tmpArea is in squared file units; ImportShape rounds it with CInt to decide whether
            ' the shape counts.
            If .tmpArea = 0 Then
                .tmpCentroidX = 0
                .tmpCentroidY = 0
            Else
                .tmpCentroidX = Convert.ToInt32(CentroidX / .tmpArea)
                .tmpCentroidY = Convert.ToInt32(CentroidY / .tmpArea)
            End If

        End With

    End Sub

    ''' <summary>
    ''' Recomputes area and centroid of each resultant's own shape; resultants without one are
    ''' skipped by CalculateCentroid.
    ''' </summary>
    Friend Sub CalculateCentroids()
        If cResultant.GetUpperBound(0) = -1 Then Exit Sub

        frmWoodlot.proPercent1.Maximum = cResultant.GetUpperBound(0)
        frmWoodlot.proPercent1.Minimum = 0
        frmWoodlot.proPercent1.Value = 0
        frmWoodlot.proPercent1.Visible = True

        Dim Msg As clsMsg = AddMsg("Calculating Polygon Areas and Centroids", eMsgTyp.PendingTask, True)
        For I1 As Integer = 0 To cResultant.GetUpperBound(0)
            frmWoodlot.proPercent1.Value = I1
            CalculateCentroid(cResultant(I1).cShape)
        Next
        frmWoodlot.proPercent1.Visible = False
        AddMsgComplete(Msg, "", True)
    End Sub

    ''' <summary>
    ''' Area uses the trapezoid sum (x2 - x1)(y2 + y1)/2, which is positive for clockwise rings in
    ''' y-up coordinates; it is divided by 100 twice to give squared file units. CurPta is the cross
    ''' product in file units. X(0) is read unconditionally, so the segment must hold at least one
    ''' point.
    ''' </summary>
    Private Sub CalcSegmentAreaCentroid(ByRef Segment As clsSegment)
        With Segment
            .Area = 0

            Dim CurPta As Double
            Dim CentroidX As Double = 0
            Dim CentroidY As Double = 0

            For I1 As Integer = 0 To .X.GetUpperBound(0) - 1
                .Area += CDbl(.X(I1 + 1) - .X(I1)) * CDbl(.Y(I1 + 1) + .Y(I1)) / 2
                CurPta = CDbl(.X(I1) / 100) * CDbl(.Y(I1 + 1) / 100) - CDbl(.X(I1 + 1) / 100) * CDbl(.Y(I1) / 100)
                CentroidX += (.X(I1) / 100 + .X(I1 + 1) / 100) * CurPta
                CentroidY += (.Y(I1) / 100 + .Y(I1 + 1) / 100) * CurPta
            Next
            .Area += CDbl(.X(0) - .X(.X.GetUpperBound(0))) * CDbl(.Y(0) + .Y(.X.GetUpperBound(0))) / 2
            CurPta = CDbl(.X(.X.GetUpperBound(0)) / 100) * CDbl(.Y(0) / 100) - CDbl(.X(0) / 100) * CDbl(.Y(.X.GetUpperBound(0)) / 100)
            CentroidX += (.X(.X.GetUpperBound(0)) / 100 + .X(0) / 100) * CurPta
            CentroidY += (.Y(.X.GetUpperBound(0)) / 100 + .Y(0) / 100) * CurPta

            ' For the square (0,0),(0,100),(100,100),(100,0) in stored units the sum is 10000,
            ' which becomes an area of 1.
            .Area = .Area / 100 / 100

            ' With zero area the centroid falls back to the first point.
            If .Area = 0 Then
                .CentroidX = .X(0)
                .CentroidY = .Y(0)
            Else
                ' The cross-product sums carry the opposite sign to Area, so the quotient comes
                ' out negated: the square above gives -50 for each coordinate, and the check below
                ' flips both back to 50.
                .CentroidX = Convert.ToInt32(CentroidX / (.Area * 6) * 100)
                .CentroidY = Convert.ToInt32(CentroidY / (.Area * 6) * 100)

            End If
            If .CentroidX < 0 Then
                .CentroidX = -.CentroidX
                .CentroidY = -.CentroidY
            End If

        End With
    End Sub

    ''' <summary>
    ''' Builds a stand shape holding one segment per map segment, with copied points and the
    ''' imported shape's box. With Append and an existing target, the segments are added to the
    ''' target and the boxes united; otherwise the ByRef target is replaced. tmpArea is left 0 in
    ''' both cases, so the caller must run CalculateCentroid.
    ''' </summary>
    Friend Sub CopyShapeToStand(ImportedShapeID As Integer, ByRef TargetShape As clsStandShape, Append As Boolean)
        Dim newShp As New clsStandShape
        With curMap.cShape(ImportedShapeID)

            If .PolygonIDs IsNot Nothing Then
                For I1 As Integer = 0 To .PolygonIDs.GetUpperBound(0)
                    For I2 As Integer = 0 To curMap.Poly(.PolygonIDs(I1)).SegmentIDs.GetUpperBound(0)
                        Dim segID As Integer = curMap.Poly(.PolygonIDs(I1)).SegmentIDs(I2)
                        Dim newSegment As New clsSegment

                        ReDim newSegment.X(curMap.Seg(segID).NumberPoint - 1)
                        ReDim newSegment.Y(curMap.Seg(segID).NumberPoint - 1)
                        For I3 As Integer = 0 To curMap.Seg(segID).NumberPoint - 1
                            newSegment.X(I3) = curMap.Pnt(I3 + curMap.Seg(segID).FirstPoint).x
                            newSegment.Y(I3) = curMap.Pnt(I3 + curMap.Seg(segID).FirstPoint).y
                        Next

                        ReDim Preserve newShp.cSegment(newShp.cSegment.GetUpperBound(0) + 1)
                        newShp.cSegment(newShp.cSegment.GetUpperBound(0)) = newSegment
                    Next
                Next
            End If
            newShp.MinMax = .MinMax
        End With

        newShp.tmpArea = 0
        If Append AndAlso TargetShape IsNot Nothing Then
            ' When the new shape has no segments, Add is -1, so the ReDim keeps the size and the
            ' loop does not run.
            Dim curSegID As Integer = TargetShape.cSegment.GetUpperBound(0) + 1
            Dim Add As Integer = newShp.cSegment.GetUpperBound(0)

            ReDim Preserve TargetShape.cSegment(curSegID + Add)
            For I3 As Integer = 0 To Add
                TargetShape.cSegment(curSegID + I3) = newShp.cSegment(I3)
            Next
            TargetShape.MinMax.AddRect(newShp.MinMax)
            TargetShape.tmpArea = 0
        Else
            TargetShape = newShp
        End If
    End Sub

    ''' <summary>
    ''' Returns the first utilization whose code matches without regard to case and whose
    ''' coast/interior value matches, or Nothing.
    ''' </summary>
    Friend Function FindUtiliz(code As String, CstInt As eCstInt) As clsUtilization
        For I1 As Integer = 0 To cUtilization.GetUpperBound(0)
            If String.Compare(cUtilization(I1).Code, code, True) = 0 And cUtilization(I1).CstInt = CstInt Then
                Return cUtilization(I1)
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Finds a classifier by name without regard to case, appending one when there is none, and
    ''' returns its column ID as SECTIONclassifiers plus its index.
    ''' </summary>
    Private Function AddGroup(GroupName As String) As eColumn
        Dim GroupID As Integer = -1
        For I1 As Integer = 0 To cClassifiers.GetUpperBound(0)
            If String.Compare(cClassifiers(I1).Name, GroupName, True) = 0 Then
                GroupID = I1
                Exit For
            End If
        Next
        If GroupID = -1 Then
            'Add New Group
            GroupID = cClassifiers.GetUpperBound(0) + 1
            ReDim Preserve cClassifiers(GroupID)
            cClassifiers(GroupID).Name = GroupName
        End If
        Return CType(eColumn.SECTIONclassifiers + GroupID, eColumn)
    End Function
    ''' <summary>
    ''' Matches each unclaimed field against each CSV column's name or description without regard to
    ''' case. The first match claims the field for the woodlot section and stores the field index in
    ''' CSVcolnum; when two fields match one column, the later field's index stays. Returns True
    ''' when any field matched.
    ''' </summary>
    Friend Function FieldsToColumns() As Boolean
        Dim ColumnFound As Boolean = False
        BuildCSVcolumnList()
        For I1 As Integer = 0 To cFields.GetUpperBound(0)
            For I2 As Integer = 0 To CSVcolName.GetUpperBound(0)
                If cFields(I1).eSection = enumSection.none Then

                    If String.Compare(cFields(I1).Name, CSVcolName(I2), True) = 0 Or
                     String.Compare(cFields(I1).Name, CSVcolDesc(I2), True) = 0 Then
                        ColumnFound = True
                        cFields(I1).eSection = enumSection.woodlot
                        cFields(I1).eColType = CSVeCol(I2)
                        CSVcolnum(I2) = I1
                        Exit For
                    End If
                End If
            Next
        Next
        Return ColumnFound
    End Function

    Friend Enum eVRIstatus
        none
        NoID
        ID
        Complete
    End Enum
    ''' <summary>
    ''' VRIColIDs needs a slot for each cVRIVar entry, since each is reset to -1. Short names are
    ''' matched for every field, even one already claimed, while converted names are tried only for
    ''' fields still unclaimed. A matched field gets column type 1000 plus the variable index, and a
    ''' later field matching the same variable replaces the earlier one.
    ''' </summary>
    Friend Function FieldsToVRI(ByRef VRIColIDs() As Integer) As eVRIstatus

        For I1 As Integer = 0 To cVRIVar.GetUpperBound(0)
            VRIColIDs(I1) = -1
        Next
        For I1 As Integer = 0 To cFields.GetUpperBound(0)
            For I2 As Integer = 0 To cVRIVar.GetUpperBound(0)
                If String.Compare(cFields(I1).Name, cVRIVar(I2).ShortName, True) = 0 Then
                    VRIColIDs(I2) = I1

                    cFields(I1).eSection = enumSection.vri
                    cFields(I1).eColType = CType(1000 + I2, eColumn)
                    Exit For
                End If
            Next
            If cFields(I1).eSection = enumSection.none Then
                For I2 As Integer = 0 To cVRIVar.GetUpperBound(0)
                    If String.Compare(cFields(I1).Name, cVRIVar(I2).ConvertedName, True) = 0 Then
                        VRIColIDs(I2) = I1
                        cFields(I1).eSection = enumSection.vri
                        cFields(I1).eColType = CType(1000 + I2, eColumn)
                        Exit For
                    End If
                Next

            End If
        Next

        Dim MissID, HasID As Integer
        MissID = 0
        HasID = 0
        For I2 As Integer = 0 To cVRIVar.GetUpperBound(0)
            If VRIColIDs(I2) = -1 Then
                MissID += 1
            Else
                HasID += 1
            End If
        Next

        ' Complete when every variable was found and none when no variable was found. Otherwise
        ' the result is ID when variables 1 and 2, which ImportVRI uses as mapsheet and polygon
        ' ID, are both present, and NoID when they are not.
        If MissID = 0 Then
            FieldsToVRI = eVRIstatus.Complete
        ElseIf HasID = 0 Then
            FieldsToVRI = eVRIstatus.none
        ElseIf Not VRIColIDs(1) = -1 And Not VRIColIDs(2) = -1 Then
            FieldsToVRI = eVRIstatus.ID
        Else
            FieldsToVRI = eVRIstatus.NoID
        End If


    End Function
    ''' <summary>
    ''' Each unclaimed field whose name starts with either prefix becomes a classifier named by the
    ''' rest of the name; for example, a field named prefix plus Zone feeds classifier Zone. An
    ''' existing classifier of that name is reused, and a new one is marked pending.
    ''' </summary>
    Friend Sub FieldsToClassifiers()
        For I1 As Integer = 0 To cFields.GetUpperBound(0)
            With cFields(I1)
                'Look for Classifier and create them on the fly if missing
                If .eSection = enumSection.none Then
                    If (.Name.StartsWith(ClassPrefix1, StringComparison.InvariantCultureIgnoreCase)) Or
                     (.Name.StartsWith(ClassPrefix2, StringComparison.InvariantCultureIgnoreCase)) Then

                        Dim Classifier As String
                        ' When both prefixes match, ClassPrefix1 decides how much of the name is
                        ' removed.
                        If .Name.StartsWith(ClassPrefix1, StringComparison.InvariantCultureIgnoreCase) Then
                            Classifier = .Name.Substring(ClassPrefix1.Length)
                        Else
                            Classifier = .Name.Substring(ClassPrefix2.Length)
                        End If

                        Dim C_Idx As Integer = -1
                        For I2 As Integer = 0 To cClassifiers.GetUpperBound(0)
                            If String.Compare(cClassifiers(I2).Name, Classifier, True) = 0 Then
                                C_Idx = I2
                                Exit For
                            End If
                        Next
                        'Create new Classifier
                        If C_Idx = -1 Then
                            C_Idx = cClassifiers.GetUpperBound(0) + 1
                            ReDim Preserve cClassifiers(C_Idx)
                            cClassifiers(C_Idx) = New clsClassifier(Classifier, eColumn.SECTIONclassifiers, C_Idx, 0, 0, 0, 0, Nothing, 0)
                            cClassifiers(C_Idx).bPending = True
                        End If

                        .eSection = enumSection.classifiers
                        .eColType = CType(eColumn.SECTIONclassifiers + C_Idx, eColumn)
                    End If
                End If
            End With
        Next

    End Sub
    ''' <summary>
    ''' Writes each classifier field's value for this shape to the classifier at index eColType -
    ''' SECTIONclassifiers. Numbers use the current culture's ToString, and so does the date
    ''' pattern's separator here.
    ''' </summary>
    Private Sub dbfToClassifier(shpID As Integer, resID As Integer)
        For I1 As Integer = 0 To cFields.GetUpperBound(0)
            If cFields(I1).eSection = enumSection.classifiers Then

                Select Case cFields(I1).eFieldType
                    Case eType.eString
                        cClassifiers(cFields(I1).eColType - eColumn.SECTIONclassifiers).SetClassifier(GetFieldString(I1, shpID), resID, True)

                    Case eType.eDouble
                        cClassifiers(cFields(I1).eColType - eColumn.SECTIONclassifiers).SetClassifier(GetFieldDouble(I1, shpID).ToString, resID, True)

                    Case eType.eDateTime
                        cClassifiers(cFields(I1).eColType - eColumn.SECTIONclassifiers).SetClassifier(GetFieldDate(I1, shpID).ToString("d/M/yyyy"), resID, True)

                End Select

            End If
        Next
    End Sub
    ''' <summary>
    ''' Writes each woodlot-section field to its column on the resultant. Dates use the invariant
    ''' culture, so the separator is always a slash.
    ''' </summary>
    Private Sub dbfToWoodlot(shpID As Integer, resID As Integer)
        For I1 As Integer = 0 To cFields.GetUpperBound(0)
            If cFields(I1).eSection = enumSection.woodlot Then

                Select Case cFields(I1).eFieldType
                    Case eType.eString
                        PutColumn(resID, cFields(I1).eColType, GetFieldString(I1, shpID))

                    Case eType.eDouble
                        PutColumn(resID, cFields(I1).eColType, GetFieldDouble(I1, shpID).ToString)

                    Case eType.eDateTime
                        PutColumn(resID, cFields(I1).eColType, GetFieldDate(I1, shpID).ToString("d/M/yyyy", System.Globalization.DateTimeFormatInfo.InvariantInfo))

                End Select

            End If
        Next
    End Sub

    ''' <summary>
    ''' Fills the stand's VRI record from the fields found by FieldsToVRI, creating it when missing.
    ''' A variable without a field reads as 0, an empty string or the fixed fallback date of
    ''' GetFieldDate.
    ''' </summary>
    Private Sub ImportVRI(shpID As Integer, resID As Integer)
        If cResultant(resID).cStand.cVRI Is Nothing Then
            cResultant(resID).cStand.cVRI = New clsVRI
        End If

        With cResultant(resID).cStand.cVRI

            If VRIColID(1) <> -1 Then
                .Mapsheet = GetFieldString(VRIColID(1), shpID)
                grpMapsheet.SetClassifier(.Mapsheet, resID, True)
            End If

            ' A NaN polygon ID becomes 0, and the stand's Poly_ID takes the same number as text.
            If VRIColID(2) <> -1 Then
                Dim txt As Double = GetFieldDouble(VRIColID(2), shpID)
                If Double.IsNaN(txt) Then
                    .PolyID = 0
                Else
                    .PolyID = CInt(txt)
                End If
                cResultant(resID).cStand.Poly_ID = .PolyID.ToString("0")

            End If
            ' Label coordinates are kept in file units; DrawMap multiplies them by 100.
            .LabelX = CInt(GetFieldDouble(VRIColID(78), shpID))
            .LabelY = CInt(GetFieldDouble(VRIColID(79), shpID))
            .encFullLabel = GetFieldString(VRIColID(77), shpID)


            .FeatureID = CInt(GetFieldDouble(VRIColID(0), shpID))

            .OpeningNumber = CInt(GetFieldDouble(VRIColID(47), shpID))

            ' Coded values are looked up in the code list that ColCodeIdx gives for the variable
            ' index.
            .BEC = cCode(ColCodeIdx(eCodes.BEC)).Find(GetFieldString(VRIColID(4), shpID))
            .BECsubzone = GetFieldString(VRIColID(5), shpID)
            .BECvariant = GetFieldString(VRIColID(6), shpID)


            ' The first BEC read becomes the project default, because ImportShape clears the
            ' default before importing.
            If cProject.DefaultBEC Is Nothing Then cProject.DefaultBEC = .BEC

            .ProjAge = CInt(GetFieldDouble(VRIColID(23), shpID))
            .dProjDate = GetFieldDate(VRIColID(22), shpID)


            .ProjHeight = GetFieldDouble(VRIColID(24), shpID)

            .BasalArea = GetFieldDouble(VRIColID(25), shpID)
            .LiveStems = CInt(GetFieldDouble(VRIColID(26), shpID))

            .Closure = CInt(GetFieldDouble(VRIColID(28), shpID))

            .DeadStems = CInt(GetFieldDouble(VRIColID(27), shpID))
            .DeadPercentx10 = CInt(GetFieldDouble(VRIColID(48), shpID) * 10)


            .nonfor = cCode(ColCodeIdx(15)).Find(GetFieldString(VRIColID(15), shpID))

            .np = cCode(ColCodeIdx(14)).Find(GetFieldString(VRIColID(14), shpID))

            ' Variables 9 to 13 fill BCLCS levels 0 to 4.
            For I1 As Integer = 9 To 13
                .BCLCS_LV(I1 - 9) = cCode(ColCodeIdx(I1)).Find(GetFieldString(VRIColID(I1), shpID))
            Next

            .nveg1 = cCode(ColCodeIdx(16)).Find(GetFieldString(VRIColID(16), shpID))
            .nveg2 = cCode(ColCodeIdx(18)).Find(GetFieldString(VRIColID(18), shpID))
            .nveg3 = cCode(ColCodeIdx(20)).Find(GetFieldString(VRIColID(20), shpID))

            .nvegperc1 = CInt(GetFieldDouble(VRIColID(17), shpID))
            .nvegperc2 = CInt(GetFieldDouble(VRIColID(19), shpID))
            .nvegperc3 = CInt(GetFieldDouble(VRIColID(21), shpID))
            ReDim .SpecComp(-1)
            ReDim .Species(-1)
            ' Species slot k reads its code from variable 33 + 2k and its percent from 34 + 2k,
            ' live volumes from 51/52 + 2k and dead volumes from 65/66 + 2k; for example, k = 2
            ' uses 37, 38, 55, 56, 69 and 70. Each slot with a percent above zero adds one entry,
            ' and a code missing from cSpecVRI leaves that entry at its default values.
            For I2 As Integer = 0 To 5
                Dim txt As String = GetFieldString(VRIColID(33 + I2 * 2), shpID).Replace(vbNullChar, "").Trim
                Dim perc As Integer = CInt(GetFieldDouble(VRIColID(34 + I2 * 2), shpID))
                .LiveVolSpecx10(I2, 0) = CInt(GetFieldDouble(VRIColID(51 + I2 * 2), shpID) * 10)
                .LiveVolSpecx10(I2, 1) = CInt(GetFieldDouble(VRIColID(52 + I2 * 2), shpID) * 10)

                .DeadVolSpecx10(I2, 0) = CInt(GetFieldDouble(VRIColID(65 + I2 * 2), shpID) * 10)
                .DeadVolSpecx10(I2, 1) = CInt(GetFieldDouble(VRIColID(66 + I2 * 2), shpID) * 10)

                If perc > 0 Then
                    ReDim Preserve .Species(.Species.GetUpperBound(0) + 1)
                    ReDim Preserve .SpecComp(.Species.GetUpperBound(0))
                    For I4 As Integer = 0 To cSpecVRI.GetUpperBound(0)
                        If String.Compare(cSpecVRI(I4).Code, txt, True) = 0 Then
                            .Species(.Species.GetUpperBound(0)) = cSpecVRI(I4)
                            .SpecComp(.Species.GetUpperBound(0)) = perc
                            Exit For
                        End If
                    Next
                End If
            Next


            Dim tmpDouble As Double = GetFieldDouble(VRIColID(3), shpID)
            ' The database area is multiplied by 10000 and rounded, so 2.5 becomes 25000.
            .DatabaseArea = CInt(tmpDouble * 10000)

            .SiteIndex = GetFieldDouble(VRIColID(29), shpID)

            .EstSiteIndex = GetFieldDouble(VRIColID(30), shpID)
            .EstSiteMethod = cCode(ColCodeIdx(32)).Find(GetFieldString(VRIColID(32), shpID))

            Dim tmpEstSiteIndexRefSpec As String = GetFieldString(VRIColID(31), shpID)
            For I1 As Integer = 0 To cSpecVRI.GetUpperBound(0)
                If String.Compare(cSpecVRI(I1).Code, tmpEstSiteIndexRefSpec, True) = 0 Then
                    .EstSiteIndexRefSpec = cSpecVRI(I1)
                    Exit For
                End If
            Next

            .ForestManagmentLandBase = cCode(ColCodeIdx(7)).Find(GetFieldString(VRIColID(7), shpID))
            .dReferenceDate = GetFieldDate(VRIColID(8), shpID)

            .CoastInteriorCode = cCode(ColCodeIdx(45)).Find(GetFieldString(VRIColID(45), shpID))

            If cProject.CoastInterior = eCstInt.none Then
                Select Case .CoastInteriorCode.code
                    Case "I"
                        cProject.CoastInterior = eCstInt.Interior
                    Case "C"
                        cProject.CoastInterior = eCstInt.Coast
                End Select
                Call SetUtilization("")
            End If

            .InventoryStandard = cCode(ColCodeIdx(46)).Find(GetFieldString(VRIColID(46), shpID))

            .LiveVolTotx10(0) = CInt(GetFieldDouble(VRIColID(49), shpID) * 10)
            .LiveVolTotx10(1) = CInt(GetFieldDouble(VRIColID(50), shpID) * 10)

            .DeadVolTotx10(0) = CInt(GetFieldDouble(VRIColID(63), shpID) * 10)
            .DeadVolTotx10(1) = CInt(GetFieldDouble(VRIColID(64), shpID) * 10)

            If shpID = 0 Then
                If cProject.DefaultBEC Is Nothing Then cProject.DefaultBEC = .BEC
            End If

        End With
    End Sub

    ''' <summary>
    ''' Imports each loaded shape into the stand and resultant named by its link objects. It builds
    ''' the geometry and then applies the chosen classifier, VRI and woodlot data. Area and count
    ''' totals are taken before and after for the summary. The project's coast/interior value and
    ''' default BEC are cleared so the records can set them, and restored when still unset.
    ''' </summary>
    Friend Sub ImportShape(ByVal ImpShape As Boolean, ByVal ImpClassifiers As Boolean, ByVal ImpVRI As Boolean, ByVal ConvertVRItoWoodlot As Boolean, ByVal ImpWoodlot As Boolean, ByVal CalcArea As Boolean)

        Dim PolyNoArea As Integer = 0
        Dim PolySuccessfull As Integer = 0
        Dim PolyDeleted As Integer = 0

        Dim keepCstInt As eCstInt = cProject.CoastInterior
        Dim keepDefaultBEC As clsItem = cProject.DefaultBEC
        cProject.CoastInterior = eCstInt.none
        cProject.DefaultBEC = Nothing

        'Get Original Area Data
        Dim OrigGrossArea As Double = 0
        Dim OrigNetArea As Double = 0
        Dim OrigCount As Integer = 0
        Dim OrigCountDeleted As Integer = 0
        For Each xStand As clsStand In cStand
            For Each xRes As clsResultant In xStand.cResultants
                If xRes.Deleted = eDelete.NotDeleted Then
                    OrigCount += 1
                    ' A resultant whose gross area is zero or less gets its net area recalculated
                    ' before the totals are taken.
                    If xRes.calcArea(eArea.Gross) <= 0 Then
                        CalcNetArea(xRes.tmpGlobalResID)
                    End If

                    OrigGrossArea += xRes.calcArea(eArea.Gross)
                    OrigNetArea += xRes.calcArea(eArea.Inc)
                Else
                    OrigCountDeleted += 1
                End If
            Next
        Next

        With frmWoodlot
            .proPercent1.Visible = True
            .proPercent1.Maximum = curMap.cShape.GetUpperBound(0)
            .proPercent1.Minimum = 0
            .proPercent1.Value = 0
        End With

        Dim Msg As clsMsg = AddMsg("Importing Shape File.", eMsgTyp.PendingTask, True)
        For shpID As Integer = 0 To curMap.cShape.GetUpperBound(0)
            frmWoodlot.proPercent1.Value = shpID
            If curMap.cShape(shpID) IsNot Nothing Then
                'Link Back to Original ID's

                Dim tmpStandID As Integer = curMap.cShape(shpID).cLinkStand.StandID
                Dim resID As Integer = curMap.cShape(shpID).cLinkRes.ResID

                Dim isNewResultant As Boolean = False
                ' cStand grows to reach the linked ID, and a missing stand is created with the
                ' link's polygon ID.
                If cStand.GetUpperBound(0) < tmpStandID Then ReDim Preserve cStand(tmpStandID)
                If cStand(tmpStandID) Is Nothing Then
                    cStand(tmpStandID) = New clsStand(tmpStandID)
                    cStand(tmpStandID).Poly_ID = curMap.cShape(shpID).cLinkStand.Poly_ID
                End If
                ' A resultant is attached to its stand only when cResultant had to grow for it.
                If cResultant.GetUpperBound(0) < resID Then
                    ReDim Preserve cResultant(resID)
                    isNewResultant = True
                    UpdateAllClassifiers()
                End If
                If cResultant(resID) Is Nothing Then
                    cResultant(resID) = New clsResultant(resID, -1)
                    With cResultant(resID)
                        .SubPolygon = curMap.cShape(shpID).cLinkRes.SubPolygon
                        .UniqueID = curMap.cShape(shpID).cLinkRes.UniqueID
                        grpMapsheet.SetClassifier(curMap.cShape(shpID).cLinkStand.Mapsheet, resID, True)
                    End With

                End If

                If isNewResultant Then
                    With cStand(tmpStandID)
                        Dim StandVeg_ID As Integer = .cResultants.GetUpperBound(0) + 1
                        ReDim Preserve .cResultants(StandVeg_ID)
                        .cResultants(StandVeg_ID) = cResultant(resID)
                        cResultant(resID).tmpPieceID = StandVeg_ID
                        cResultant(resID).cStand = cStand(tmpStandID)
                    End With
                End If
                Call dbfToClassifier(shpID, resID)
                If ImpShape = True Then
                    ' The first row linked to a resultant replaces its shape; later rows of it add
                    ' their pieces.
                    Call CopyShapeToStand(shpID, cResultant(resID).cShape, curMap.cShape(shpID).cLinkRes.iRowID(0) <> shpID)
                    CalculateCentroid(cResultant(resID).cShape)
                    ' GrossArea -1 marks the area as coming from the shape; ConvertVRItoStand
                    ' leaves -1 untouched.
                    If CalcArea = True Then cResultant(resID).GrossArea = -1

                    ' CInt rounds half to even, so an area of 0.5 or less counts as deleted while
                    ' 0.6 counts as imported.
                    If CInt(cResultant(resID).cShape.tmpArea) > 0 Then
                        PolySuccessfull += 1
                    Else
                        PolyDeleted += 1
                    End If
                End If

                ' Every imported resultant is put in the Crown ownership group.
                grpOwnership.SetClassifier("Crown", resID, True)

                If ImpVRI Then
                    ImportVRI(shpID, resID)
                    If ConvertVRItoWoodlot Then ConvertVRItoStand(resID)
                End If

                With cResultant(resID)
                    'AddStand
                    If .cStand.cExForest Is Nothing Then
                        AddForest(.cStand.cExForest, .cStand, 0)
                        .cStand.cExForest.YieldType = eYieldType.VDYP
                    End If
                    If .cStand.cReForest.GetUpperBound(0) = -1 Then
                        ReDim .cStand.cReForest(0)
                        .cStand.cReForest(0) = New clsReForest
                        .cStand.cReForest(0).cForest = Nothing
                        .cStand.cReForest(0).SiteIndexOverrideX10 = -1
                    End If
                    If ImpWoodlot Then
                        dbfToWoodlot(shpID, resID)
                    End If
                    ' Counts resultants still marked deleted, such as those ConvertVRItoStand
                    ' recycled for zero gross area.
                    If .Deleted <> eDelete.NotDeleted Then PolyNoArea += 1
                End With
            End If
        Next
        'Restore previous defaults
        If cProject.DefaultBEC Is Nothing Then cProject.DefaultBEC = keepDefaultBEC

        If cProject.CoastInterior = eCstInt.none Then
            cProject.CoastInterior = keepCstInt
            Call SetUtilization("")
        End If

        With frmWoodlot
            .proPercent1.Visible = False
        End With
        AddMsgComplete(Msg, "", True)

        'Get New Area Data
        Dim NewGrossArea As Double = 0
        Dim NewNetArea As Double = 0
        Dim NewCount As Integer = 0
        For Each xStand As clsStand In cStand
            For Each xRes As clsResultant In xStand.cResultants
                If xRes.Deleted = eDelete.NotDeleted Then
                    NewCount += 1
                    If xRes.calcArea(eArea.Gross) <= 0 Then
                        CalcNetArea(xRes.tmpGlobalResID)
                    End If

                    NewGrossArea += xRes.calcArea(eArea.Gross)
                    NewNetArea += xRes.calcArea(eArea.Inc)
                End If
            Next
        Next

        Dim sMsg As String = ""
        ' Areas are divided by 10000 for display, so 125000 shows as 12.5 ha.
        sMsg &= "Gross area went from " & (OrigGrossArea / 10000).ToString("#,0.0") & " ha ->" & (NewGrossArea / 10000).ToString("#,0.0") & " ha" & vbCrLf
        sMsg &= "Net area went from " & (OrigNetArea / 10000).ToString("#,0.0") & " ha ->" & (NewNetArea / 10000).ToString("#,0.0") & " ha" & vbCrLf
        sMsg &= "Number of resultants went from " & OrigCount.ToString("#,0") & " ->" & NewCount.ToString("#,0") & vbCrLf

        sMsg &= PolySuccessfull.ToString("0") & " shapes imported!" & vbCrLf
        If PolyDeleted > 0 Then
            sMsg &= PolyDeleted.ToString("0") & " shape(s) under 0.5 m² was deleted!"
        End If
        MessageBox.Show(sMsg, "Shapefile Imported", MessageBoxButtons.OK, MessageBoxIcon.Information)
        AddMsg(PolySuccessfull.ToString("0") & " polygons imported!", eMsgTyp.info, True)
        If PolyNoArea > 0 Then AddMsg(PolyNoArea.ToString("0") & " polygons with no area skipped!", eMsgTyp.info, True)
    End Sub

    ''' <summary>
    ''' Builds an exclusion reason and percent from the VRI non-vegetated covers, the non-productive
    ''' code and the first BCLCS level. It then sets the stand's BEC, age, site index, existing
    ''' forest, species and yield type. An empty VRI field leaves the matching part unchanged, since
    ''' only known codes act.
    ''' </summary>
    Friend Sub ConvertVRItoStand(resID As Integer)
        'OK - I will start with the non-veg stuff
        Dim ExcludeReasonA As Integer = 0
        Dim ExcludeReasonT As String = ""
        With cResultant(resID)

            ' Each non-vegetated cover adds its percent and description; for example, 10 and 5
            ' give 15.
            If .cStand.cVRI.nveg1.code <> "" Then
                ExcludeReasonA += .cStand.cVRI.nvegperc1
                If ExcludeReasonT <> "" Then ExcludeReasonT &= ", "
                ExcludeReasonT &= .cStand.cVRI.nveg1.desc
            End If
            If .cStand.cVRI.nveg2.code <> "" Then
                ExcludeReasonA += .cStand.cVRI.nvegperc2
                If ExcludeReasonT <> "" Then ExcludeReasonT &= ", "
                ExcludeReasonT &= .cStand.cVRI.nveg2.desc
            End If
            If .cStand.cVRI.nveg3.code <> "" Then
                ExcludeReasonA += .cStand.cVRI.nvegperc3
                If ExcludeReasonT <> "" Then ExcludeReasonT &= ", "
                ExcludeReasonT &= .cStand.cVRI.nveg3.desc
            End If

            ' A non-productive code excludes 100 percent. Otherwise, vegetated land outside the
            ' FMLB is replaced by the reason VRI at 100, and non-vegetated land not marked Y adds
            ' the level 5 description when level 2 is W, or the level 1 description otherwise.
            If .cStand.cVRI.np.code <> "" Then
                If ExcludeReasonT <> "" Then ExcludeReasonT &= ", "
                ExcludeReasonT &= .cStand.cVRI.np.desc
                ExcludeReasonA = 100
            Else
                Select Case .cStand.cVRI.BCLCS_LV(0).code
                    Case "V"
                        If cResultant(resID).cStand.cVRI.ForestManagmentLandBase.code = "N" Then
                            ExcludeReasonT = "VRI"
                            ExcludeReasonA = 100
                        End If
                    Case "N"
                        If cResultant(resID).cStand.cVRI.ForestManagmentLandBase.code <> "Y" Then
                            ExcludeReasonA = 100
                            If ExcludeReasonT <> "" Then ExcludeReasonT &= ", "
                            If .cStand.cVRI.BCLCS_LV(1).code = "W" Then
                                ExcludeReasonT &= .cStand.cVRI.BCLCS_LV(4).desc
                            Else
                                ExcludeReasonT &= .cStand.cVRI.BCLCS_LV(0).desc
                            End If

                        End If
                End Select
            End If
            .ExcludeReason = ExcludeReasonT
            ' The percent is stored times -10, so 15 becomes -150.
            .ExcluedArea = ExcludeReasonA * -10

            If .GrossArea <> -1 Then .GrossArea = .cStand.cVRI.DatabaseArea
            Call CalcNetArea(resID)

            ' Zero gross area recycles the resultant, and zero net area puts it in a Non FMLB
            ' group named by the reason.
            If .calcArea(eArea.Gross) = 0 Then
                .Deleted = eDelete.recycle
            ElseIf .calcArea(eArea.Inc) = 0 Then
                If ExcludeReasonT = "" Then
                    grpFMLB.SetClassifier("Non FMLB (0.0 ha)", resID, True)
                Else
                    grpFMLB.SetClassifier("Non FMLB (" & ExcludeReasonT & ")", resID, True)
                End If
            End If
        End With

        With cResultant(resID).cStand
            .BEC = .cVRI.BEC
            ' The subzone and variant are appended with underscores only when present.
            .BEC_subzone_variant = .cVRI.BEC.ToString()
            If .cVRI.BECsubzone <> "" Then .BEC_subzone_variant &= "_" & .cVRI.BECsubzone
            If .cVRI.BECvariant <> "" Then .BEC_subzone_variant &= "_" & .cVRI.BECvariant

            If .BEC Is Nothing Then .BEC = DefaultBEC

            ' The establishment year is the projection year minus the projected age; an age of 0
            ' leaves it 0.
            If .cVRI.ProjAge = 0 Then
                .YearEstablished = 0
            Else
                .YearEstablished = .cVRI.dProjDate.Year - .cVRI.ProjAge
            End If

            .SiteIndexX10 = Convert.ToInt32(.cVRI.SiteIndex * 10)

            ' An unset reference date (the default Date) becomes the current time.
            If .cVRI.dReferenceDate = Nothing Then .cVRI.dReferenceDate = Now
            AddForest(.cExForest, cResultant(resID).cStand, 0)
            .cExForest.YieldType = eYieldType.VDYP
            ' All existing reforest entries are replaced by one new entry with no forest and no
            ' site index override.
            ReDim .cReForest(0)
            .cReForest(0) = New clsReForest
            .cReForest(0).cForest = Nothing
            .cReForest(0).SiteIndexOverrideX10 = -1


            'last type stuff
            Select Case .cVRI.InventoryStandard.code
                Case "V"
                    .cExForest.FIPstart = False
                Case "F"
                    .cExForest.FIPstart = True
                Case "I"
                    .cExForest.FIPstart = True
            End Select


            ' A reference-date start keeps only crown closure from the VRI, sets height to -1 and
            ' basal area and stems to 0. A projection start copies height and basal area times 10,
            ' stems and closure.
            If .cExForest.FIPstart = True Then
                'Ignore default values for Crown Closure
                .cExForest.dRefDate = .cVRI.dReferenceDate
                .cExForest.RefAge = .cVRI.dReferenceDate.Year - .YearEstablished
                .cExForest.RefHeightx10 = -1
                .cExForest.RefBasalAreax10 = 0
                .cExForest.RefStemsHa = 0
                .cExForest.CrownClosure = .cVRI.Closure
            Else
                .cExForest.dRefDate = .cVRI.dProjDate
                .cExForest.RefAge = .cVRI.dProjDate.Year - .YearEstablished
                .cExForest.RefHeightx10 = Convert.ToInt32(.cVRI.ProjHeight * 10)
                .cExForest.RefBasalAreax10 = Convert.ToInt32(.cVRI.BasalArea * 10)
                .cExForest.RefStemsHa = .cVRI.LiveStems
                .cExForest.CrownClosure = .cVRI.Closure
            End If

            ' Ages above 121 use the OG code, so 121 itself still uses 2G.
            If .cExForest.RefAge > 121 Then
                .cExForest.UtilizCode = "OG"
            Else
                .cExForest.UtilizCode = "2G"
            End If
            .cExForest.Regen = eRegen.Natural
            ReDim Preserve .cExForest.Species(.cVRI.Species.GetUpperBound(0))
            For I1 As Integer = 0 To .cVRI.Species.GetUpperBound(0)
                .cExForest.Species(I1) = New clsSpecies(.cVRI.Species(I1).Code, .cVRI.SpecComp(I1), 0, True)
            Next

            ' Resultants in a non-zero FMLB group are not harvested and use NC yield. Otherwise NC
            ' and NCBR give NC yield and NSR gives NSR yield, each restating the exclusion; NP and
            ' NTA change nothing.
            If grpFMLB.ResultantItemID(resID) <> 0 Then
                'Dont harvest to assume not productive
                .cReForest(0).Silvi = eSilv.DontHarvest
                .cExForest.YieldType = eYieldType.NC
            Else
                Select Case .cVRI.nonfor.code
                    Case "NC"
                        .cExForest.YieldType = eYieldType.NC
                        cResultant(resID).ExcluedArea = ExcludeReasonA * -10
                    Case "NP"
                    Case "NCBR"
                        .cExForest.YieldType = eYieldType.NC
                        cResultant(resID).ExcluedArea = ExcludeReasonA * -10
                    Case "NTA"
                    Case "NSR"
                        .cExForest.YieldType = eYieldType.NSR
                        cResultant(resID).ExcluedArea = ExcludeReasonA * -10
                End Select
            End If
        End With
    End Sub

    ''' <summary>
    ''' Returns an empty string for field -1 or an index past cFields. Doubles are formatted with
    ''' ToString and dates decoded from their Int64 form. Strings are read byte by byte up to the
    ''' first zero or the field length, and trimmed.
    ''' </summary>
    Friend Function GetFieldString(f As Integer, cshp As Integer) As String
        GetFieldString = ""
        If f <> -1 And f <= cFields.GetUpperBound(0) Then

            If cFields(f).eFieldType = eType.eDouble Then
                GetFieldString = (GetFieldDouble(f, cshp).ToString)

            ElseIf cFields(f).eFieldType = eType.eDateTime Then
                GetFieldString = DateTime.FromBinary(System.BitConverter.ToInt64(curMap.cShape(cshp).Data, cFields(f).StartID)).ToString

            ElseIf cFields(f).eFieldType = eType.eString Then
                For I2 As Integer = 0 To cFields(f).Length - 1
                    If curMap.cShape(cshp).Data(I2 + cFields(f).StartID) = 0 Then Exit For
                    GetFieldString &= Chr(CInt(curMap.cShape(cshp).Data(I2 + cFields(f).StartID)))
                Next
                GetFieldString = GetFieldString.Replace(vbNullChar, " "c).Trim
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns 0 for field -1, for date fields and for fields of unknown type. String fields that
    ''' are blank, that start with an asterisk or that fail current-culture parsing also give 0.
    ''' </summary>
    Friend Function GetFieldDouble(f As Integer, cshp As Integer) As Double
        If f <> -1 Then
            If cFields(f).eFieldType = eType.eDouble Then
                Return (BitConverter.ToDouble(curMap.cShape(cshp).Data, cFields(f).StartID))
            ElseIf cFields(f).eFieldType = eType.eString Then
                Dim tmpShpAttr As String = ""
                For I2 As Integer = 0 To cFields(f).Length - 1
                    If curMap.cShape(cshp).Data(I2 + cFields(f).StartID) = 0 Then Exit For
                    tmpShpAttr &= Chr(CInt(curMap.cShape(cshp).Data(I2 + cFields(f).StartID)))
                Next
                tmpShpAttr = tmpShpAttr.Replace(vbNullChar, " "c).Trim
                If tmpShpAttr.Trim = "" Then Return 0
                If tmpShpAttr(0) = "*" Then Return 0

                Dim tmpDouble As Double = 0
                Double.TryParse(tmpShpAttr, tmpDouble)
                Return tmpDouble
            End If
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Date fields are decoded from their Int64 form. A string field of at least eight characters
    ''' has its first eight parsed as yyyyMMdd, and ParseExact throws when they do not fit. All
    ''' other cases return the fixed fallback date.
    ''' </summary>
    Friend Function GetFieldDate(f As Integer, cshp As Integer) As Date
        If f <> -1 Then
            If cFields(f).eFieldType = eType.eDateTime Then
                Return Date.FromBinary(System.BitConverter.ToInt64(curMap.cShape(cshp).Data, cFields(f).StartID))
            ElseIf cFields(f).eFieldType = eType.eString Then
                Dim tmpShpAttr As String = GetFieldString(f, cshp).Replace(vbNullChar, " "c).Trim

                If tmpShpAttr.Trim.Length >= 8 Then
                    Return Date.ParseExact(tmpShpAttr.Substring(0, 8), "yyyyMMdd", Globalization.DateTimeFormatInfo.InvariantInfo)
                End If
            End If
        End If
        Return #1/1/1900#
    End Function

End Module
