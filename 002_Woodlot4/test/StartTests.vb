Imports Xunit
Imports Woodlot4

''' <summary>
''' Run by StartTests in a process of its own, with HOME and TMPDIR in the test's temp folder:
''' starts the main form as the program does and prints what it loaded, one key=value a line.
''' </summary>
Public Module StartProbe
    Public Sub Main()
        Dim f As frmWoodlot = Woodlot4.My.MyProject.Forms.frmWoodlot
        f.Show()
        System.Windows.Forms.Application.DoEvents()
        Console.WriteLine("screen=" & f.curScreen.ToString)
        Console.WriteLine("bec=" & f.cmbDefaultBEC.Items.Count & ":" & f.cmbDefaultBEC.Items(2).ToString)
        Console.WriteLine("species=" & modFile.cSpecVRI.Length & ":" & modFile.cSpecVRI(9).cSpecVDYP.SIndex(0).code)
        Console.WriteLine("util=" & modFile.cUtilization.Length)
        Console.WriteLine("classifiers=" & (modFile.cClassifiers(0) Is modFile.grpOwnership) & ":" & (modFile.grpFMLB IsNot Nothing) & ":" & (modFile.grpMapsheet IsNot Nothing))
        Console.WriteLine("priorities=" & String.Join(",", modWoodlot.cPriority.Select(Function(p) p.eType.ToString & If(p.InUse, "+", "-"))))
        f.cmbCoastInterior.SelectedIndex = 1
        Console.WriteLine("coastutil=" & f.cmbUtilization.Items.Count & ":" & modFile.cProject.DefaultUtilizationFile.Code)
        Console.Out.Flush()
        Environment.Exit(0)
    End Sub
End Module

Public Class StartTests
    <Fact>
    Public Sub MainFormLoadsCodesSpeciesUtilizationAndANewProject()
        Dim tmp As String = IO.Path.Combine(IO.Path.GetTempPath(), "Woodlot4Tests-" & Guid.NewGuid.ToString("N"))
        IO.Directory.CreateDirectory(tmp)
        Dim psi As New ProcessStartInfo("mono", """" & IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Woodlot4Tests.exe") & """")
        psi.UseShellExecute = False
        psi.RedirectStandardOutput = True
        psi.RedirectStandardError = True
        psi.EnvironmentVariables("HOME") = tmp
        psi.EnvironmentVariables("TMPDIR") = tmp
        psi.EnvironmentVariables("MONO_IOMAP") = "all"
        Dim p As Process = Process.Start(psi)
        Dim outTask = p.StandardOutput.ReadToEndAsync
        Dim errTask = p.StandardError.ReadToEndAsync
        ' A start that waits on a dialog is ended instead of holding the test run.
        Dim exited As Boolean = p.WaitForExit(60000)
        If Not exited Then p.Kill()
        Dim out As String = outTask.Result & errTask.Result
        Assert.True(exited, out)
        IO.Directory.Delete(tmp, True)
        Assert.Contains("screen=Project", out)
        Assert.Contains("bec=18:BAFA - Boreal Altai Fescue Alpine", out)
        Assert.Contains("species=24:FDC", out)
        Assert.Contains("util=4", out)
        Assert.Contains("classifiers=True:True:True", out)
        Assert.Contains("priorities=PartialCut+,ClosestToHarvest+,Age-,SiteIndex-,MAI-", out)
        Assert.Contains("coastutil=2:2G", out)
    End Sub
End Class
