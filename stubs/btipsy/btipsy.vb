' Stand-in for the batch stand-yield program btipsy.exe, which can't be had here. It is not that
' program's model: it reads the batch file with modBTP's LoadBTP and the fixed-width .dat that the
' batch file names, works out a yield table per row with a simple growth model of its own, and
' writes what the callers read back:
'   btipsy.exe "<part>.btp" /NO_UI        the .out and .err named in the batch file (003_TIPSYcsv)
'   btipsy.exe "TIPSY.btp" /NO_UI /WGM    <.out name without extension>-<id>.wgm per row, then the
'                                         .err last, even when empty (002_Woodlot4)
' A row with an unknown species or a site index outside 3 to 60 m gets an error line and no table.
Module modStandIn

    Sub Main(ByVal args() As String)
        LoadBTP(args(0))
        Dim wgm As Boolean = args.Contains("/WGM", StringComparer.OrdinalIgnoreCase)
        Dim lines() As String = IO.File.ReadAllLines(BTP.inputFileName)
        Dim out As New System.Text.StringBuilder
        Dim err As New System.Text.StringBuilder
        out.AppendLine("' btipsy stand-in yields")
        For ln As Integer = BTP.SkipLines To lines.GetUpperBound(0)
            If lines(ln).Trim = "" Then Continue For
            Dim id As String = Field(lines(ln), eBTP.TableNum)
            Dim msg As String = ""
            Dim tbl As String = YieldTable(lines(ln), msg)
            If msg <> "" Then
                err.AppendLine(ErrLine(ln + 1, id, msg))
            ElseIf wgm Then
                Save(IO.Path.ChangeExtension(BTP.outputFileName, Nothing) & "-" & id & ".wgm",
                     "*AppType" & vbCrLf & "btipsy stand-in" & vbCrLf & "*Header" & vbCrLf & "Table Num " & id & vbCrLf &
                     "*WoodlotData" & vbCrLf & tbl & "*EOF" & vbCrLf)
            Else
                out.Append("*" & vbTab & id & vbCrLf & tbl)
            End If
        Next
        If Not wgm Then Save(BTP.outputFileName, out.ToString)
        ' Woodlot stops waiting once the .err is there, so it comes last.
        Save(BTP.errorFileName, err.ToString)
    End Sub

    ''' <summary>
    ''' Writes under a temporary name first, so a caller polling for the file never reads it half
    ''' written.
    ''' </summary>
    Private Sub Save(ByVal filename As String, ByVal text As String)
        IO.File.WriteAllText(filename & "~", text)
        If IO.File.Exists(filename) Then IO.File.Delete(filename)
        IO.File.Move(filename & "~", filename)
    End Sub

    ''' <summary>
    ''' The trimmed text of an active column (1-based start and end), or "" if it is inactive or past
    ''' the end of the line.
    ''' </summary>
    Private Function Field(ByVal ln As String, ByVal col As eBTP) As String
        With BTP.cBTPCols(col)
            If .active = 0 OrElse .start_col > ln.Length Then Return ""
            Return ln.Substring(.start_col - 1, Math.Min(.end_col, ln.Length) - .start_col + 1).Trim
        End With
    End Function

    Private Function Num(ByVal ln As String, ByVal col As eBTP, ByVal dflt As Double) As Double
        Dim v As Double
        If Double.TryParse(Field(ln, col), v) Then Return v
        Return dflt
    End Function

    ''' <summary>
    ''' "Line n", padded so the dash before the message sits at character 40 (003 reads it there),
    ''' then three words ending in the row's id (002 reads the id as the third).
    ''' </summary>
    Private Function ErrLine(ByVal lineNo As Integer, ByVal id As String, ByVal msg As String) As String
        Dim tail As String = " - " & BTP.cBTPCols(eBTP.TableNum).Name & " " & id & " "
        Return ("Line " & lineNo.ToString).PadRight(40 - tail.Length) & tail & "- " & msg
    End Function

    ''' <summary>
    ''' Maps a species code through the batch file's species map (same code, and the row's FIZ or
    ''' one valid for both), else takes the code as it is; returns its row in TIPSYspecies or -1.
    ''' </summary>
    Private Function FindSpecies(ByVal code As String, ByVal fiz As String) As Integer
        For Each m As clsBtpSpecMap In BTP.cSpecMap
            If String.Compare(m.Code, code, True) = 0 AndAlso (fiz = "" OrElse m.FIZ = fiz OrElse m.FIZ = "X" OrElse m.FIZ = "~") Then
                code = m.VolCurve
                Exit For
            End If
        Next
        For t As Integer = 0 To TIPSYspecies.GetUpperBound(0)
            If String.Compare(TIPSYspecies(t, 0), code, True) = 0 Then Return t
        Next
        Return -1
    End Function

    ''' <summary>
    ''' A "#" header line, then per table age: age, height, DBHg, basal area, stems/ha, volume at
    ''' 12.5 and 17.5 cm, and each of the eight species slots' share of both volumes by percent.
    ''' Height reaches the site index at 50 years (coastal species grow a little faster); stems die
    ''' off as height rises, more so in dense stands; planted stands get two years' start and the
    ''' regeneration delay holds growth back.
    ''' </summary>
    Private Function YieldTable(ByVal ln As String, ByRef msg As String) As String
        Dim fiz As String = Field(ln, eBTP.FIZ)
        Dim code(7) As String
        Dim pct(7) As Double
        Dim tot As Double = 0
        Dim lead As Integer = -1
        For s As Integer = 0 To 7
            code(s) = Field(ln, eBTP.Species_1 + s)
            If code(s) = "" AndAlso s > 0 Then Continue For
            Dim t As Integer = FindSpecies(code(s), fiz)
            If t = -1 Then
                msg = "Error: unknown species '" & code(s) & "'"
                Return ""
            End If
            If s = 0 Then lead = t
            pct(s) = Num(ln, eBTP.SComp_1 + s, 0)
            tot += pct(s)
        Next
        If tot = 0 Then pct(0) = 100 : tot = 100
        Dim si As Double = Num(ln, eBTP.SIndex_1, 0)
        If si < 3 OrElse si > 60 Then
            msg = "Error: site index " & si.ToString & " out of range 3 to 60"
            Return ""
        End If
        Dim dens As Double = Num(ln, eBTP.InitDensity, 1600)
        Dim start As Double = -Num(ln, eBTP.RegenDelay, 0)
        If Field(ln, eBTP.PN).StartsWith("P", StringComparison.OrdinalIgnoreCase) Then start += 2
        Dim k As Double = If(TIPSYspecies(lead, 1) = "C", 0.032, 0.027)

        Dim sb As New System.Text.StringBuilder("#Age" & vbTab & "Ht" & vbTab & "DBHg" & vbTab & "BA" & vbTab & "TPH" & vbTab & "Vol125" & vbTab & "Vol175")
        For s As Integer = 0 To 7
            sb.Append(vbTab & code(s) & "125" & vbTab & code(s) & "175")
        Next
        sb.AppendLine()
        For age As Single = BTP.TableFrom To BTP.TableTo Step BTP.TableStep
            Dim t As Double = Math.Max(age + start, 0)
            Dim ht As Double = si * ((1 - Math.Exp(-k * t)) / (1 - Math.Exp(-k * 50))) ^ 1.4
            Dim tph As Double = dens / (1 + dens * 0.000001 * ht * ht)
            Dim dbh As Double = If(ht > 1.3, 0.9 * (ht - 1.3) * (1000 / tph) ^ 0.3, 0)
            Dim ba As Double = tph * Math.PI * (dbh / 200) ^ 2
            Dim vol As Double = ba * ht * 0.42
            Dim v125 As Double = If(dbh > 12.5, vol * (1 - (12.5 / dbh) ^ 3), 0)
            Dim v175 As Double = If(dbh > 17.5, vol * (1 - (17.5 / dbh) ^ 3), 0)
            sb.Append(age.ToString & vbTab & ht.ToString("0.0") & vbTab & dbh.ToString("0.0") & vbTab & ba.ToString("0.0") & vbTab &
                      tph.ToString("0") & vbTab & v125.ToString("0.0") & vbTab & v175.ToString("0.0"))
            For s As Integer = 0 To 7
                sb.Append(vbTab & (v125 * pct(s) / tot).ToString("0.0") & vbTab & (v175 * pct(s) / tot).ToString("0.0"))
            Next
            sb.AppendLine()
        Next
        Return sb.ToString
    End Function

End Module
