Imports TIPSYcsv
Imports Xunit

''' <summary>
''' Starts the main form once, as the program does, with its temp folder and the batch program's
''' folder under a temp folder of the tests' own.
''' </summary>
Public Class StartedProgram
    Implements IDisposable
    Friend ReadOnly Folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "TIPSYcsvTests-" & Guid.NewGuid.ToString("N"))
    Friend ReadOnly Main As frmTIPSY
    Public Sub New()
        IO.Directory.CreateDirectory(Folder & "/btipsy")
        IO.File.WriteAllText(Folder & "/btipsy/btipsy.exe", "")
        Environment.SetEnvironmentVariable("TMPDIR", Folder)
        modTIPSY.pathTIPSY = Folder & "/btipsy/"
        Main = New frmTIPSY
        Main.Show()
    End Sub
    Public Sub Dispose() Implements IDisposable.Dispose
        Main.Dispose()
        IO.Directory.Delete(Folder, True)
    End Sub
End Class

Public Class StartTests
    Implements IClassFixture(Of StartedProgram)
    Private ReadOnly started As StartedProgram
    Public Sub New(started As StartedProgram)
        Me.started = started
    End Sub

    <Fact>
    Public Sub StartLinksShippedVriSpeciesToTheirCurves()
        Assert.Equal(135, modBTPinput.cBTPinField.Count(Function(f) f IsNot Nothing) - 1)
        Dim fd = modTIPSY.cSpeciesVRI.Single(Function(s) s.Code = "Fd")
        Assert.Equal("FD", fd.cSpeciesBTP(0).cSpeciesCurve.sSpecies)
        Assert.Equal("FDC", fd.cSpeciesBTP(0).VolCurve)
        Assert.Equal("FDC", fd.cSpeciesBTP(0).cSpeciesTIPSY.code)
        Assert.All(modTIPSY.cSpeciesVRI, Sub(s) Assert.NotEqual("", s.cSpeciesBTP.Single().HtCurve))
    End Sub

    <Fact>
    Public Sub DefaultBatchSetUpSavedReadsBackTheSame()
        Dim saved As modBTP.clsBTP = Nothing
        modBTP.CreateBTP(saved)
        saved.batchFileName = started.Folder & "/run.btp"
        saved.TableStep = 5
        modBTP.SaveBTP(saved)
        Dim loaded As modBTP.clsBTP = Nothing
        modBTP.LoadBTP(loaded, saved.batchFileName)
        modBTP.SaveBTP(loaded, started.Folder & "/again.btp")
        Assert.Equal(IO.File.ReadAllBytes(saved.batchFileName), IO.File.ReadAllBytes(started.Folder & "/again.btp"))
        Assert.Equal("FD", loaded.cSpecMap(8).Code)
        Assert.Same(saved.cSpecMap(8).cSiteSpecies, loaded.cSpecMap(8).cSiteSpecies)
        Assert.Same(saved.cSpecMap(8).cSpeciesTIPSY, loaded.cSpecMap(8).cSpeciesTIPSY)
    End Sub
End Class
