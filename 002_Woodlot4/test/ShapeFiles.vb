Option Strict On
' Writes the small shapefile pair a test imports: a .shp of single-ring polygons and a .dbf.
Friend Module ShapeFiles

    ''' <summary>Writes a dBASE III table. Each field is "NAME TYPE LENGTH DECIMALS" (e.g.
    ''' "AREA N 10 2"); each row holds the deleted flag (" " or "*") then one text per field.
    ''' Numeric texts are right-aligned, the others left-aligned, in their field's width.</summary>
    Friend Sub WriteDbf(file As String, fields() As String, rows()() As String)
        Dim recLen As Integer = 1
        For Each f As String In fields
            recLen += CInt(f.Split(" "c)(2))
        Next
        Using bw As New IO.BinaryWriter(IO.File.Create(file))
            bw.Write(New Byte() {3, 120, 1, 1})
            bw.Write(rows.Length)
            bw.Write(CShort(33 + 32 * fields.Length))
            bw.Write(CShort(recLen))
            bw.Write(New Byte(19) {})
            For Each f As String In fields
                Dim p() As String = f.Split(" "c)
                bw.Write(Text.Encoding.ASCII.GetBytes(p(0).PadRight(11, ChrW(0))))
                bw.Write(CByte(AscW(p(1))))
                bw.Write(New Byte(3) {})
                bw.Write(CByte(p(2)))
                bw.Write(CByte(p(3)))
                bw.Write(New Byte(13) {})
            Next
            bw.Write(CByte(&HD))
            For Each r As String() In rows
                bw.Write(Text.Encoding.ASCII.GetBytes(r(0)))
                For i As Integer = 0 To fields.Length - 1
                    Dim p() As String = fields(i).Split(" "c)
                    Dim w As Integer = CInt(p(2))
                    bw.Write(Text.Encoding.ASCII.GetBytes(If(p(1) = "N", r(i + 1).PadLeft(w), r(i + 1).PadRight(w))))
                Next
            Next
            bw.Write(CByte(&H1A))
        End Using
    End Sub

    ''' <summary>Writes a polygon shapefile (type 5). Each polygon is one ring given as x, y pairs
    ''' (closed: the last point repeats the first).</summary>
    Friend Sub WriteShp(file As String, polygons()() As Double)
        Dim words As Integer = 50
        For Each p As Double() In polygons
            words += 4 + (44 + 4 + 8 * p.Length) \ 2
        Next
        Using bw As New IO.BinaryWriter(IO.File.Create(file))
            WriteBig(bw, 9994)
            bw.Write(New Byte(19) {})
            WriteBig(bw, words)
            bw.Write(1000)
            bw.Write(5)
            WriteBox(bw, polygons)
            bw.Write(New Byte(31) {})
            For i As Integer = 0 To polygons.Length - 1
                Dim p() As Double = polygons(i)
                WriteBig(bw, i + 1)
                WriteBig(bw, (44 + 4 + 8 * p.Length) \ 2)
                bw.Write(5)
                WriteBox(bw, {p})
                bw.Write(1)
                bw.Write(p.Length \ 2)
                bw.Write(0)
                For Each v As Double In p
                    bw.Write(v)
                Next
            Next
        End Using
    End Sub

    Private Sub WriteBig(bw As IO.BinaryWriter, v As Integer)
        Dim b() As Byte = BitConverter.GetBytes(v)
        Array.Reverse(b)
        bw.Write(b)
    End Sub

    Private Sub WriteBox(bw As IO.BinaryWriter, polygons()() As Double)
        Dim xs = polygons.SelectMany(Function(p) p.Where(Function(v, i) i Mod 2 = 0))
        Dim ys = polygons.SelectMany(Function(p) p.Where(Function(v, i) i Mod 2 = 1))
        bw.Write(xs.Min) : bw.Write(ys.Min) : bw.Write(xs.Max) : bw.Write(ys.Max)
    End Sub

End Module
