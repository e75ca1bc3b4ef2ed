' Stand-in for the yield projection console vdyp7console.exe, which can't be had here. It is not
' that program: it does only what Woodlot4 (frmWoodlot.YieldRuns.vb CalculateVDYP, modVDYP.vb) uses. It
' reads "-p params.txt", the params' -i input CSV (columns by header name), -o, -e and
' -agestart/-ageend/-inc (other flags are ignored), and projects each row with a simple growth
' model of its own, driven by the row's site index and species percents: dominant height, basal
' area, diameter and volume rise with age up to a plateau, and volume is split by species percent.
' It writes the .out yield table (one row per age, a yield's rows consecutive) and the fixed-width
' .err log (id at characters 4-10, severity at 30, message from 32); a row with no usable site
' index or species gets an E line and no table.
Imports System.Globalization

Module modVDYP7
    Private ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture

    Function Main(ByVal args() As String) As Integer
        If args.Length < 2 OrElse args(0).ToLower <> "-p" Then
            Console.Error.WriteLine("usage: vdyp7console -p params.txt")
            Return 1
        End If
        ' Each parameter line is a flag, a space and its value, which may hold spaces.
        Dim prm As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        For Each ln As String In IO.File.ReadAllLines(args(1))
            Dim t As String = ln.Trim
            If t.IndexOf(" "c) > 0 Then prm(t.Substring(0, t.IndexOf(" "c))) = t.Substring(t.IndexOf(" "c) + 1).Trim
        Next
        Dim ageStart As Integer = CInt(prm("-agestart")), ageEnd As Integer = CInt(prm("-ageend")), ageInc As Integer = CInt(prm("-inc"))

        Dim lines() As String = IO.File.ReadAllLines(prm("-i"))
        Dim header() As String = lines(0).Split(","c)
        Dim outp As New Text.StringBuilder("TABLE_NUM,MAP_ID,POLYGON_ID,PRJ_TOTAL_AGE,PRJ_DOM_HT,PRJ_DIAMETER,PRJ_TPH,PRJ_BA,PRJ_VOL_DWB")
        For k As Integer = 1 To 6
            outp.Append(",PRJ_SP" & k & "_VOL_DWB")
        Next
        outp.AppendLine()
        Dim errs As New Text.StringBuilder
        Dim tableNum As Integer = 0
        For r As Integer = 1 To lines.GetUpperBound(0)
            If lines(r).Trim = "" Then Continue For
            Dim cl() As String = lines(r).Split(","c)
            Dim field = Function(name As String) As String
                            Dim c As Integer = Array.IndexOf(header, name)
                            If c < 0 OrElse c > cl.GetUpperBound(0) Then Return ""
                            Return cl(c).Trim
                        End Function
            Dim id As String = field("FEATURE_ID")
            Dim si As Double
            If Not Double.TryParse(field("R1_EST_SITE_INDEX"), NumberStyles.Float, Inv, si) OrElse si <= 0 Then
                errs.AppendLine(ErrLine(id, "E", "No usable site index: '" & field("R1_EST_SITE_INDEX") & "'"))
                Continue For
            End If
            ' Only species with a code and a positive percent get a share of the volume.
            Dim pct(5) As Double, pctSum As Double = 0
            For k As Integer = 0 To 5
                Double.TryParse(field("R1_SPECIES_PCT_" & (k + 1)), NumberStyles.Float, Inv, pct(k))
                If field("R1_SPECIES_CD_" & (k + 1)) = "" OrElse pct(k) < 0 Then pct(k) = 0
                pctSum += pct(k)
            Next
            If pctSum <= 0 Then
                errs.AppendLine(ErrLine(id, "E", "No species with a code and a percent"))
                Continue For
            End If

            tableNum += 1
            For age As Integer = ageStart To ageEnd Step ageInc
                ' Height reaches the site index at age 50 and levels off; stems thin out with age.
                Dim ht As Double = si * ((1 - Math.Exp(-0.03 * age)) / (1 - Math.Exp(-1.5))) ^ 1.2
                Dim ba As Double = (si + 20) * (1 - Math.Exp(-0.04 * age)) ^ 2
                Dim tph As Double = 250 + 2750 * Math.Exp(-0.025 * age)
                Dim dbh As Double = Math.Sqrt(ba / tph * 40000 / Math.PI)
                Dim vol As Double = 0.4 * ba * ht
                outp.Append(String.Join(",", tableNum, field("MAP_ID"), id, age, ht.ToString("0.00", Inv),
                    dbh.ToString("0.0", Inv), tph.ToString("0.0", Inv), ba.ToString("0.0000", Inv), vol.ToString("0.0", Inv)))
                For k As Integer = 0 To 5
                    outp.Append(",")
                    If pct(k) > 0 Then outp.Append((vol * pct(k) / pctSum).ToString("0.0", Inv))
                Next
                outp.AppendLine()
            Next
        Next
        IO.File.WriteAllText(prm("-o"), outp.ToString)
        IO.File.WriteAllText(prm("-e"), errs.ToString)
        Return 0
    End Function

    ''' <summary>
    ''' One fixed-width log line: the yield id at characters 4-10, the severity at 30 and the
    ''' message from 32.
    ''' </summary>
    Private Function ErrLine(ByVal id As String, ByVal severity As String, ByVal msg As String) As String
        Return ("    " & id).PadRight(30) & severity & " " & msg
    End Function
End Module
