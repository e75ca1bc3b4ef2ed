Imports Xunit
Imports Woodlot4

''' <summary>
''' Run by the tests in a process of its own, with HOME and TMPDIR in the test's temp folder:
''' starts the main form as the program does, then runs the job the test names (args(0) is a
''' public Sub of this assembly written "Module.Sub", given the main form and the temp folder) and
''' prints what it finds, one key=value a line.
''' </summary>
Public Module StartProbe
    Public Sub Main(ByVal args() As String)
        Dim f As frmWoodlot = Woodlot4.My.MyProject.Forms.frmWoodlot
        f.Show()
        System.Windows.Forms.Application.DoEvents()
        Dim job() As String = args(0).Split("."c)
        GetType(StartProbe).Assembly.GetType("Woodlot4Tests." & job(0)).GetMethod(job(1)).Invoke(Nothing, New Object() {f, args(1)})
        Console.Out.Flush()
        Environment.Exit(0)
    End Sub

    Public Sub Start(ByVal f As frmWoodlot, ByVal tmp As String)
        Console.WriteLine("screen=" & f.curScreen.ToString)
        Console.WriteLine("bec=" & f.cmbDefaultBEC.Items.Count & ":" & f.cmbDefaultBEC.Items(2).ToString)
        Console.WriteLine("species=" & modFile.cSpecVRI.Length & ":" & modFile.cSpecVRI(9).cSpecVDYP.SIndex(0).code)
        Console.WriteLine("util=" & modFile.cUtilization.Length)
        Console.WriteLine("classifiers=" & (modFile.cClassifiers(0) Is modFile.grpOwnership) & ":" & (modFile.grpFMLB IsNot Nothing) & ":" & (modFile.grpMapsheet IsNot Nothing))
        Console.WriteLine("priorities=" & String.Join(",", modWoodlot.cPriority.Select(Function(p) p.eType.ToString & If(p.InUse, "+", "-"))))
        f.cmbCoastInterior.SelectedIndex = 1
        Console.WriteLine("coastutil=" & f.cmbUtilization.Items.Count & ":" & modFile.cProject.DefaultUtilizationFile.Code)
    End Sub

    Private Declare Function XOpenDisplay Lib "libX11" (ByVal name As IntPtr) As IntPtr

    ''' <summary>
    ''' Starts this assembly as the program with the job "Module.Sub" in a temp folder of its own
    ''' (HOME and TMPDIR), which <paramref name="prepare"/> may fill first, and returns what it
    ''' printed. A run that waits on a dialog is ended instead of holding the test run.
    ''' </summary>
    Friend Function RunProbe(ByVal job As String, Optional ByVal prepare As Action(Of String) = Nothing) As String
        ' Xvfb resets when its last client leaves, and a program started meanwhile cannot open the
        ' display: the test run holds a connection of its own from before the first program on.
        Static display As IntPtr = XOpenDisplay(IntPtr.Zero)
        Dim tmp As String = IO.Path.Combine(IO.Path.GetTempPath(), "Woodlot4Tests-" & Guid.NewGuid.ToString("N")) & IO.Path.DirectorySeparatorChar
        IO.Directory.CreateDirectory(tmp)
        If prepare IsNot Nothing Then prepare(tmp)
        Dim psi As New ProcessStartInfo("mono", """" & IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Woodlot4Tests.exe") & """ " & job & " """ & tmp & """")
        psi.UseShellExecute = False
        psi.RedirectStandardOutput = True
        psi.RedirectStandardError = True
        psi.EnvironmentVariables("HOME") = tmp
        psi.EnvironmentVariables("TMPDIR") = tmp
        psi.EnvironmentVariables("MONO_IOMAP") = "all"
        Dim p As Process = Process.Start(psi)
        Dim outTask = p.StandardOutput.ReadToEndAsync
        Dim errTask = p.StandardError.ReadToEndAsync
        Dim exited As Boolean = p.WaitForExit(60000)
        If Not exited Then p.Kill()
        Dim out As String = outTask.Result & errTask.Result
        Assert.True(exited, out)
        IO.Directory.Delete(tmp, True)
        Return out
    End Function
End Module

Public Class StartTests
    <Fact>
    Public Sub MainFormLoadsCodesSpeciesUtilizationAndANewProject()
        Dim out As String = RunProbe("StartProbe.Start")
        Assert.Contains("screen=Project", out)
        Assert.Contains("bec=18:BAFA - Boreal Altai Fescue Alpine", out)
        Assert.Contains("species=24:FDC", out)
        Assert.Contains("util=4", out)
        Assert.Contains("classifiers=True:True:True", out)
        Assert.Contains("priorities=PartialCut+,ClosestToHarvest+,Age-,SiteIndex-,MAI-", out)
        Assert.Contains("coastutil=2:2G", out)
    End Sub
End Class
