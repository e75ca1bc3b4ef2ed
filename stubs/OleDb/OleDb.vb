' Stand-in for the Jet OLE DB provider (Microsoft.Jet.OLEDB.4.0, Extended Properties=dBASE 5.0)
' that System.Data.OleDb reaches on Windows and Mono lacks. It holds only what
' 002_Woodlot4's modShape.OpenDatabase calls: Data Source names a folder, the table in
' "SELECT * FROM [name]" is name.dbf in it, and the reader returns its records that are not
' deleted. Character fields come back as strings trimmed of padding, numeric and float fields as
' doubles, date fields as dates, and empty values as DBNull.
Namespace OleDb

    Public Class OleDbConnection
        Implements IDisposable
        Friend ReadOnly Folder As String = ""

        Public Sub New(ByVal ConnectionString As String)
            For Each part As String In ConnectionString.Split(";"c)
                Dim i As Integer = part.IndexOf("="c)
                If i > 0 AndAlso part.Substring(0, i).Trim.ToLower = "data source" Then Folder = part.Substring(i + 1).Trim
            Next
        End Sub

        ''' <summary>
        ''' This stub opens nothing, while the real Open connects through the provider and fails
        ''' there on a bad Data Source; here a missing folder shows only when ExecuteReader reads
        ''' the file.
        ''' </summary>
        Public Sub Open()
        End Sub

        Public Sub Close()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class OleDbCommand
        Implements IDisposable
        Private ReadOnly Sql As String
        Private ReadOnly Connection As OleDbConnection

        Public Sub New(ByVal Sql As String, ByVal Connection As OleDbConnection)
            Me.Sql = Sql
            Me.Connection = Connection
        End Sub

        Public Function ExecuteReader() As OleDbDataReader
            ' Only the table name after FROM is used, and the rest of the statement is not run as
            ' the real provider would run it.
            Dim table As String = Text.RegularExpressions.Regex.Match(Sql, "FROM\s+\[?([^\]]+?)\]?\s*$", Text.RegularExpressions.RegexOptions.IgnoreCase).Groups(1).Value
            Return New OleDbDataReader(IO.File.ReadAllBytes(IO.Path.Combine(Connection.Folder, table & ".dbf")))
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    ''' <summary>Reads a dBASE file: a 32-byte header (record count at 4, header length at 8,
    ''' record length at 10), 32-byte field descriptors ended by 0x0D (name 0-10, type 11, length
    ''' 16, decimals 17), then records that each start with a deleted flag ("*" when deleted).</summary>
    Public Class OleDbDataReader
        Private ReadOnly Bytes() As Byte
        Private ReadOnly Names As New List(Of String)
        Private ReadOnly Types As New List(Of Char)
        Private ReadOnly Lengths As New List(Of Integer)
        Private ReadOnly Decimals As New List(Of Integer)
        Private ReadOnly RecordCount, HeaderLength, RecordLength As Integer
        Private RecID As Integer = -1
        Private Values() As Object
        Private Shared ReadOnly Latin1 As Text.Encoding = Text.Encoding.GetEncoding(28591)

        Friend Sub New(ByVal Bytes() As Byte)
            Me.Bytes = Bytes
            RecordCount = BitConverter.ToInt32(Bytes, 4)
            HeaderLength = BitConverter.ToInt16(Bytes, 8)
            RecordLength = BitConverter.ToInt16(Bytes, 10)
            Dim d As Integer = 32
            While Bytes(d) <> &HD
                Names.Add(Latin1.GetString(Bytes, d, 11).Split(ChrW(0))(0))
                Types.Add(Char.ToUpper(ChrW(Bytes(d + 11))))
                Lengths.Add(Bytes(d + 16))
                Decimals.Add(Bytes(d + 17))
                d += 32
            End While
        End Sub

        Public ReadOnly Property FieldCount As Integer
            Get
                Return Names.Count
            End Get
        End Property

        ''' <summary>
        ''' The real schema table has many more columns, such as AllowDBNull and IsKey; this one has
        ''' only these six.
        ''' </summary>
        Public Function GetSchemaTable() As DataTable
            Dim t As New DataTable("SchemaTable")
            t.Columns.Add("ColumnName", GetType(String))
            t.Columns.Add("ColumnOrdinal", GetType(Integer))
            t.Columns.Add("ColumnSize", GetType(Integer))
            t.Columns.Add("NumericPrecision", GetType(Integer))
            t.Columns.Add("NumericScale", GetType(Integer))
            t.Columns.Add("DataType", GetType(Type))
            For f As Integer = 0 To Names.Count - 1
                t.Rows.Add(Names(f), f, Lengths(f), Lengths(f), Decimals(f), FieldType(f))
            Next
            Return t
        End Function

        Private Function FieldType(ByVal f As Integer) As Type
            Select Case Types(f)
                Case "N"c, "F"c : Return GetType(Double)
                Case "D"c : Return GetType(DateTime)
                Case Else : Return GetType(String)
            End Select
        End Function

        Public Function Read() As Boolean
            Do
                RecID += 1
                If RecID >= RecordCount Then Return False
            Loop While Bytes(HeaderLength + RecID * RecordLength) = AscW("*"c)

            ReDim Values(Names.Count - 1)
            Dim start As Integer = HeaderLength + RecID * RecordLength + 1
            For f As Integer = 0 To Names.Count - 1
                Dim s As String = Latin1.GetString(Bytes, start, Lengths(f)).TrimEnd(" "c, ChrW(0))
                Dim n As Double, dt As DateTime
                Values(f) = DBNull.Value
                If FieldType(f) Is GetType(Double) Then
                    If Double.TryParse(s, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, n) Then Values(f) = n
                ElseIf FieldType(f) Is GetType(DateTime) Then
                    If DateTime.TryParseExact(s, "yyyyMMdd", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, dt) Then Values(f) = dt
                ElseIf s <> "" Then
                    Values(f) = s
                End If
                start += Lengths(f)
            Next
            Return True
        End Function

        Public Function IsDBNull(ByVal f As Integer) As Boolean
            Return Values(f) Is DBNull.Value
        End Function

        Public Function GetDouble(ByVal f As Integer) As Double
            ' CDbl converts a numeric string too, where the real GetDouble throws unless the
            ' column holds a double.
            Return CDbl(Values(f))
        End Function

        Public Function GetString(ByVal f As Integer) As String
            Return CStr(Values(f))
        End Function

        Public Function GetDateTime(ByVal f As Integer) As DateTime
            Return CDate(Values(f))
        End Function

        Public Sub Close()
        End Sub
    End Class

End Namespace
