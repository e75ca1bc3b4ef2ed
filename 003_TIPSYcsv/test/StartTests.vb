Imports TIPSYcsv
Imports Xunit

''' <summary>
''' The program reads its data files from its own folder (Application.StartupPath), so each test
''' starts it in a process of its own run from this build's output folder, where the shipped files
''' lie. A message box or an exception at start shows as a failed run.
''' </summary>
Public Module StartedProgram
    ''' <summary>
    ''' The child process: the start as the program makes it, then the job the test names, in the
    ''' test's folder args(1).
    ''' </summary>
    Function Main(ByVal args() As String) As Integer
        Dim started As frmTIPSY = Global.TIPSYcsv.My.MyProject.Forms.frmTIPSY
        started.Show()
        Select Case args(0)
            Case "links"
                For Each vri In modTIPSY.cSpeciesVRI
                    For Each b In vri.cSpeciesBTP
                        Console.WriteLine(String.Join(" ", vri.Code, b.eCstInt, b.cSpeciesCurve.sSpecies, b.HtCurve, b.VolCurve, b.cSpeciesTIPSY.code))
                    Next
                Next
            Case "btp"
                Dim saved As modBTP.clsBTP = Nothing
                modBTP.CreateBTP(saved)
                saved.batchFileName = args(1) & "/saved.btp"
                modBTP.SaveBTP(saved)
                Dim loaded As modBTP.clsBTP = Nothing
                modBTP.LoadBTP(loaded, saved.batchFileName)
                modBTP.SaveBTP(loaded, args(1) & "/loaded.btp")
                Console.WriteLine(IO.File.ReadAllBytes(saved.batchFileName).SequenceEqual(IO.File.ReadAllBytes(args(1) & "/loaded.btp")))
                For m As Integer = 0 To loaded.num_conversions - 1
                    Dim sm = loaded.cSpecMap(m)
                    Console.WriteLine(String.Join(" ", sm.Code, sm.FIZ, sm.cSiteSpecies.code, sm.cSpeciesTIPSY.code, sm.cSiteSpecies Is saved.cSpecMap(m).cSiteSpecies))
                Next
            Case "species"
                ' A species file with a blank line and a line of a code alone.
                Dim before As Integer = modTIPSY.cSpeciesVRI.Length
                IO.File.WriteAllLines(args(1) & "/species.txt", {"XA" & vbTab & "Extra alder", "", "XB"})
                modTIPSY.LoadSpeciesVRI(args(1) & "/species.txt")
                Console.WriteLine((modTIPSY.cSpeciesVRI.Length - before) & " " & modTIPSY.cSpeciesVRI.Last.Code)
            Case "newproject", "tipfiles", "columns", "fixed", "save", "specmap"
                Jobs.Drive(started, args(0), args(1))
            Case Else
                ReportJob.Drive(started, args(0), args(1))
        End Select
        Return 0
    End Function

    Private Declare Function XOpenDisplay Lib "libX11" (ByVal name As IntPtr) As IntPtr

    ''' <summary>
    ''' Runs the child in a temp folder of the test's own, which holds the batch program's folder
    ''' and the program's temp folder, and returns its output lines.
    ''' </summary>
    Friend Function Run(ByVal job As String) As String()
        ' Xvfb resets when its last client leaves, and a program started meanwhile cannot open the
        ' display: the test run holds a connection of its own from before the first program on.
        Static display As IntPtr = XOpenDisplay(IntPtr.Zero)
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "TIPSYcsvTests-" & Guid.NewGuid.ToString("N"))
        IO.Directory.CreateDirectory(folder & "/btipsy")
        IO.File.WriteAllText(folder & "/btipsy/btipsy.exe", "")
        Dim psi As New ProcessStartInfo("mono", """" & New Uri(GetType(StartedProgram).Assembly.CodeBase).LocalPath & """ " & job & " """ & folder & """")
        psi.UseShellExecute = False
        psi.RedirectStandardOutput = True
        psi.RedirectStandardError = True
        psi.EnvironmentVariables("pathTIPSY") = folder & "/btipsy/"
        psi.EnvironmentVariables("TMPDIR") = folder
        Using p As Process = Process.Start(psi)
            If Not p.WaitForExit(60000) Then p.Kill() : p.WaitForExit()
            IO.Directory.Delete(folder, True)
            Assert.True(p.ExitCode = 0, "the start failed or waited on a dialog: " & p.StandardError.ReadToEnd())
            Return p.StandardOutput.ReadToEnd().Split({vbLf}, StringSplitOptions.RemoveEmptyEntries)
        End Using
    End Function
End Module

Public Class StartTests
    <Fact>
    Public Sub StartLinksShippedVriSpeciesToTheirCurves()
        Dim links() As String = Run("links")
        Assert.Equal(23, links.Length)
        Assert.Contains("Fd Both FD FD FDC FDC", links)
        Assert.Contains("Lw Both LW LW FDI FDI", links)
    End Sub

    <Fact>
    Public Sub SpeciesFileLinesWithoutANameAreSkipped()
        Assert.Equal({"1 Xa"}, Run("species"))
    End Sub

    <Fact>
    Public Sub DefaultBatchSetUpSavedReadsBackTheSame()
        Dim lines() As String = Run("btp")
        Assert.Equal("True", lines(0))
        Assert.Equal(24, lines.Length)
        Assert.Contains("FD X FD FDC True", lines)
    End Sub
End Class
