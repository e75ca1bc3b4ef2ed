Imports System.Windows.Forms
Imports Xunit
Imports Woodlot4
Imports Woodlot4.modFile
Imports Woodlot4.modWoodlot

''' <summary>
''' The yield jobs, run by RunProbe in the started program on a project imported from a CSV in
''' the program's own format: five coastal stands with existing VDYP yields and three future
''' TIPSY forests (stands 1 and 2 share "FD plant"; stand 2 is utilized as 3G, the others as the
''' project's 2G; stand 4 repeats stand 1's existing forest; "BL plant" has a species the batch
''' program lacks; stand 5 has no site index). The stand-ins for VDYP and TIPSY compute the yields.
''' </summary>
Public Module YieldProbe
    Private ReadOnly Project() As String = {
        "Mapsheet,Polygon,AreaGross,BEC,YearEstab,SiteIndex,YieldMeth,SpCd1,SpPt1,SpCd2,SpPt2,Closure,RefAge,Silvi,YieldName2,UtilizFile",
        "92J001,1,12.5,CWH,1960,28,VDYP,FD,80,HW,20,60,50,REFOREST,FD plant",
        "92J001,2,8,CWH,1940,24,VDYP,HW,70,CW,30,70,50,REFOREST,FD plant,3G",
        "92J001,3,5,CWH,1980,20,VDYP,CW,100,,,50,30,REFOREST,HW natural",
        "92J001,4,6,CWH,1960,28,VDYP,FD,80,HW,20,60,50,REFOREST,BL plant",
        "92J001,5,3,CWH,1990,0,VDYP,PL,100,,,40,50,CC-NoChange,",
        ",,,,,,TIPSY,FD,100,,,,,,FD plant",
        ",,,,,,TIPSY,HW,60,CW,40,,,,HW natural",
        ",,,,,,TIPSY,BL,100,,,,,,BL plant"}

    ''' <summary>
    ''' Answers the program's modal dialogs: the handler named for the dialog's type, else OK.
    ''' </summary>
    Private WithEvents Driver As New Timer With {.Interval = 100}
    Private ReadOnly Answers As New Dictionary(Of String, Action(Of Form))
    Private Sub Driver_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Driver.Tick
        For Each fm As Form In Application.OpenForms
            If Not fm.Modal Then Continue For
            ' Mono's message box keeps its text in a field of its own.
            Dim msg = fm.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            Console.WriteLine("dialog=" & fm.GetType.Name & ":" & fm.Text & ":" & If(msg Is Nothing, "", msg.GetValue(fm)).ToString.Replace(vbCr, "").Replace(vbLf, " "))
            Dim answer As Action(Of Form) = Nothing
            If Answers.TryGetValue(fm.GetType.Name, answer) Then answer(fm) Else fm.DialogResult = DialogResult.OK
            Exit For
        Next
    End Sub

    Private Sub WaitFor(ByVal done As Func(Of Boolean))
        Dim t0 As Date = Now
        Do Until done() OrElse (Now - t0).TotalSeconds > 40
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
    End Sub

    ''' <summary>
    ''' Coast, the project imported as Import (csv, txt) does, and the stand-ins' folders.
    ''' </summary>
    Private Sub ImportProject(ByVal f As frmWoodlot, ByVal tmp As String)
        Driver.Start()
        Dim stubs As String = IO.Path.GetFullPath(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../../stubs")) & "/"
        pathVDYP = stubs & "vdyp7console/bin/Debug/net48/"
        pathTIPSY = stubs & "btipsy/bin/Debug/net48/"
        f.cmbCoastInterior.SelectedIndex = 1
        f.HideProject()
        TxtToColumnsNew(Project)
        PrepYields()
        f.CheckAllYields()
        f.AddNodesToTreeview(-1)
    End Sub

    Private Sub CalculateYields(ByVal f As frmWoodlot)
        Console.WriteLine("before=" & f.tsbYields.Text)
        f.tsbYields.PerformClick()
        WaitFor(Function() Not f.timVDYP.Enabled AndAlso Not f.timTIPSY.Enabled)
        Console.WriteLine("after=" & f.tsbYields.Text)
    End Sub

    ''' <summary>
    ''' One line per yield: type, BEC/SI/age, status, rows, volume and height at 50 and 100, errors.
    ''' </summary>
    Private Sub PrintYields()
        For Each g As clsYldGrp In cYldGrp
            For Each y As clsYield In g.cYield
                Dim d = Function(age As Integer) If(y.cSpecData.Length > age, y.cSpecData(age), New clsSpecData)
                Console.WriteLine("yield=" & String.Join("|", g.YieldType, y.BECSIAGE, CInt(y.eStatus), y.cSpecData.Length,
                    d(50).VolumeTotx10, d(100).VolumeTotx10, d(50).Heightx100, d(100).Heightx100, String.Join(";", y.Errors)))
            Next
        Next
    End Sub

    Public Sub Calculate(ByVal f As frmWoodlot, ByVal tmp As String)
        ImportProject(f, tmp)
        CalculateYields(f)
        PrintYields()
        Console.WriteLine("runs=" & String.Join(",", modVDYP.cVDYP.Select(Function(v) v.cUtil.Code & ":" & v.count)))
        ' Which stands share a yield group and a yield.
        Console.WriteLine("groups=" & cYldGrp.Length)
        Console.WriteLine("ex1is4=" & (cStand(0).cExYield Is cStand(3).cExYield))
        Dim fd As clsYield() = {cStand(0).cReForest(0).cYield, cStand(1).cReForest(0).cYield}
        Console.WriteLine("fdplant=" & (fd(0).cYldGrp Is fd(1).cYldGrp) & ":" & (fd(0) Is fd(1)) & ":" & fd(0).cYldGrp.cYield.Length)
        ' A TIPSY table with a thinning, its age repeated, loads without a dialog.
        Console.WriteLine("thinning")
        Dim thinned As New clsYield
        modTIPSY.LoadWGMFile(thinned, {"*WoodlotData", "#Age", "10" & vbTab & "1" & vbTab & "1" & vbTab & "1" & vbTab & "1",
                                       "20" & vbTab & "2" & vbTab & "2" & vbTab & "2" & vbTab & "2", "20" & vbTab & "2" & vbTab & "2" & vbTab & "1" & vbTab & "1",
                                       "30" & vbTab & "3" & vbTab & "3" & vbTab & "3" & vbTab & "3"})
        Console.WriteLine("thinned=" & String.Join(",", thinned.CTid))
    End Sub

    Public Sub EditYield(ByVal f As frmWoodlot, ByVal tmp As String)
        ImportProject(f, tmp)
        CalculateYields(f)
        Dim old As clsYield = cStand(0).cExYield
        Answers("frmYield") = Sub(fm)
                                  Dim frm As frmYield = CType(fm, frmYield)
                                  If frm.Text.Contains("92J001 3") Then
                                      frm.cmbYieldType.SelectedIndex = eYieldType.Custom
                                  ElseIf frm.Text.Contains("Existing") Then
                                      Dim boxes = frm.Controls.OfType(Of TextBox).Where(Function(t) t.Name = "txtPerc").ToArray
                                      boxes(0).Text = "70" : boxes(1).Text = "30"
                                      frm.txtRefAge.Text = "60"
                                  Else
                                      frm.cmbYieldType.SelectedIndex = eYieldType.VDYP
                                      frm.cmbYieldType.SelectedIndex = eYieldType.TIPSY
                                      frm.txtDensity.Text = "1200"
                                      frm.txtOAF2.Text = "0.90"
                                  End If
                                  frm.cmdOK.PerformClick()
                              End Sub
        f.tabsWoodlot.SelectedIndex = 1
        f.tvwResultants.SelectedNode = cResultant(0).node
        For Each panel As String In {"pnlYieldE_Click", "pnlYieldF_Click"}
            GetType(frmWoodlot).GetMethod(panel, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, {f.pnlForestE, EventArgs.Empty})
        Next
        Dim y As clsYield = cStand(0).cExYield
        Console.WriteLine("edited=" & (y IsNot old) & ":" & CInt(y.eStatus) & ":" & y.BECSIAGE & ":" & (y.cYldGrp.Row <> old.cYldGrp.Row) & ":" & (cStand(3).cExYield Is old))
        Console.WriteLine("percent=" & cStand(0).cExForest.Species(0).Percent & ":" & cStand(0).cExForest.Species(1).Percent)
        Dim fy As clsYield = cStand(0).cReForest(0).cYield
        Console.WriteLine("future=" & fy.cYldGrp.Row & ":" & CInt(fy.eStatus) & ":" & (cStand(1).cReForest(0).cYield.cYldGrp Is fy.cYldGrp) & ":" &
            String.Join(",", cStand(0).cReForest(0).cForest.Species.Select(Function(sp) If(sp.SpecVRI Is Nothing, "none", sp.SpecVRI.Code))))
        Console.WriteLine("todo=" & f.tsbYields.Text)
        ' Stand 3's existing forest made Custom, with no table imported yet, has no yield.
        f.tvwResultants.SelectedNode = cResultant(2).node
        GetType(frmWoodlot).GetMethod("pnlYieldE_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, {f.pnlForestE, EventArgs.Empty})
        Console.WriteLine("custom=" & cStand(2).cExForest.YieldType.ToString & ":" & (cStand(2).cExYield Is Nothing))
    End Sub

    ''' <summary>
    ''' The editor with row 0's species made blank: no closure typed shows none by default, a
    ''' change of utilization under TIPSY passes the blank row, and a custom table skips its blank
    ''' line.
    ''' </summary>
    Public Sub BlankEntries(ByVal f As frmWoodlot, ByVal tmp As String)
        ImportProject(f, tmp)
        IO.File.WriteAllLines(tmp & "custom.txt", {"Age	x	Height	DBH	x	BA	TPH	FD", "10	0	5	6	0	10	1000	2", "", "20	0	9	12	0	20	900	4"})
        Answers("frmYield") = Sub(fm)
                                  Dim frm As frmYield = CType(fm, frmYield)
                                  Dim spec0 As ComboBox = frm.Controls.OfType(Of ComboBox).First(Function(c) c.Name = "cmbSpecies")
                                  frm.txtCC.Text = ""
                                  spec0.SelectedIndex = 0
                                  Console.WriteLine("closure=" & frm.txtCC.Text)
                                  frm.cmbYieldType.SelectedIndex = eYieldType.TIPSY
                                  spec0.SelectedIndex = 0
                                  frm.cmbUtilization.SelectedIndex = 1
                                  Console.WriteLine("util=" & frm.cmbUtilization.Text)
                                  frm.cmbYieldType.SelectedIndex = eYieldType.Custom
                                  GetType(frmYield).GetMethod("ImportYield", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm, {tmp, "custom.txt", ControlChars.Tab})
                                  frm.cmdOK.PerformClick()
                              End Sub
        f.tabsWoodlot.SelectedIndex = 1
        f.tvwResultants.SelectedNode = cResultant(0).node
        GetType(frmWoodlot).GetMethod("pnlYieldE_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, {f.pnlForestE, EventArgs.Empty})
        Console.WriteLine("custom=" & String.Join(",", cYldGrp.First(Function(g) g.Row = "custom.txt").cYield(0).cSpecData.Select(Function(d) d.Age)))
    End Sub

    Public Sub SiteIndex(ByVal f As frmWoodlot, ByVal tmp As String)
        ImportProject(f, tmp)
        f.tabsWoodlot.SelectedIndex = 1
        f.tvwResultants.SelectedNode = cResultant(0).node
        Dim fd As clsSpeciesVRI = cSpecVRI.First(Function(s) s.Code = "FD")
        Answers("frmSI") = Sub(fm)
                               Dim si As frmSI = CType(fm, frmSI)
                               si.cmbSpecies.SelectedItem = fd
                               si.optAgeT.Checked = True
                               si.txtAgeT.Text = "60"
                               si.txtHeight.Text = "25"
                               Console.WriteLine("si=" & si.lblSI.Text)
                               si.cmdOK.PerformClick()
                           End Sub
        f.cmdCalcSIE.PerformClick()
        Console.WriteLine("stand=" & String.Join("|", GetColumn(0, eColumn.SISpecies, False, False), GetColumn(0, eColumn.SIAgeT, False, False),
            GetColumn(0, eColumn.SIAgeBH, False, False), GetColumn(0, eColumn.SIHeight, False, False), cStand(0).SiteIndexX10, f.txtSiteIndexE.Text))
        Console.WriteLine("height=" & modSIndex.calcHeight(fd.cSpecVDYP.SIndex(0).NatCurveID, cStand(0).SiteIndexX10, 60).ToString("0.0"))
        ' With coast or interior unset the tool says so and does not open.
        cProject.CoastInterior = eCstInt.none
        f.cmdCalcSIE.PerformClick()
        Console.WriteLine("unset=done")
    End Sub

    Public Sub RemoveYields(ByVal f As frmWoodlot, ByVal tmp As String)
        ImportProject(f, tmp)
        CalculateYields(f)
        ' Stand 3 regrows as "BL plant", whose yields now take the names the first run's "HW
        ' natural" files have.
        cStand(2).cReForest(0).cForest = cStand(3).cReForest(0).cForest
        f.tsmRemoveAllYields.PerformClick()
        Console.WriteLine("removed=" & f.tsbYields.Text & ":" & cYldGrp.Length & ":" & CInt(cStand(0).cExYield.eStatus))
        CalculateYields(f)
        Console.WriteLine("again=" & String.Join(":", cStand(2).cReForest(0).cYield.Filename, cStand(2).cReForest(0).cYield.cSpecData.Length, cStand(2).cReForest(0).cYield.Errors(0)))
        ' A yield imported from a .lot file, as LoadLOT leaves it.
        Dim lot As New clsYldGrp With {.YieldType = eYieldType.VDYP, .Row = "LOT"}
        lot.cYield = {New clsYield With {.cYldGrp = lot, .eStatus = modTIPSY.eStatus.DoNotUpdate}}
        cYldGrp = cYldGrp.Concat({lot}).ToArray
        cStand(2).cExForest.Imported = True
        cStand(2).cExForest.cYldGrp = lot
        PrepYields()
        Console.WriteLine("lot=" & (cStand(2).cExYield Is lot.cYield(0)))
        f.tsmRemoveLotYields.PerformClick()
        Console.WriteLine("unlot=" & (cStand(2).cExYield.cYldGrp IsNot lot) & ":" & cStand(2).cExForest.Imported)
        ' Stand 1 has VRI with 60% dead; the others have none.
        cStand(0).cVRI = New modVRI.clsVRI With {.DeadPercentx10 = 600}
        cStand(0).cVRI.DeadVolTotx10(0) = 1200 : cStand(0).cVRI.LiveVolTotx10(0) = 800
        For Each pct As String In {"50", "0"}
            Answers("Form") = Sub(fm)
                                  fm.Controls.OfType(Of TextBox).First.Text = pct
                                  fm.DialogResult = DialogResult.OK
                              End Sub
            f.mnuConvertDeadStandsToNC.PerformClick()
            Console.WriteLine("nc" & pct & "=" & String.Join(",", cStand.Select(Function(s) s.cExForest.YieldType.ToString)) & ":" & cStand(0).cExForest.NCDesc & ":" &
                cStand(0).cExForest.NCVolHaX10 & ":" & cStand(0).cReForest(0).Silvi.ToString)
        Next
    End Sub

    Public Sub ViewYield(ByVal f As frmWoodlot, ByVal tmp As String)
        ImportProject(f, tmp)
        CalculateYields(f)
        pathPlotsy = tmp
        f.tabsWoodlot.SelectedIndex = 1
        f.tvwResultants.SelectedNode = cResultant(0).node
        Answers("frmYieldView") = Sub(fm)
                                      Dim v As frmYieldView = CType(fm, frmYieldView)
                                      Console.WriteLine("output=" & v.lsvData.Columns.Count & ":" & v.lsvData.Items.Count & ":" & v.lsvData.SelectedItems(0).Text)
                                      v.tsbMode.PerformClick()
                                      Console.WriteLine("input=" & v.lsvData.Columns.Count & ":" & v.lsvData.Items.Count & ":" & v.lsvData.SelectedItems(0).Text)
                                      v.tsbCopy.PerformClick()
                                      Console.WriteLine("copied=" & Clipboard.GetText.Split({vbCrLf, vbLf}, StringSplitOptions.None)(57))
                                      v.tsbPlotsy.PerformClick()
                                      fm.DialogResult = DialogResult.Cancel
                                  End Sub
        GetType(frmWoodlot).GetMethod("pnlGraphE_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, {f.pnlGraphE, EventArgs.Empty})
        f.cmdPlotsyF.PerformClick()
        ' Plotsy reads what it is handed.
        For Each tdt As String In IO.Directory.GetFiles(pathPlotsyTemp, "*.tdt")
            Dim ds As New Plotsy.modPLOTSY.clsDataSource With {.Path = pathPlotsyTemp, .Filename = IO.Path.GetFileName(tdt)}
            Plotsy.modPLOTSY.LoadDataSource(ds)
            Console.WriteLine("plotsy=" & String.Join("|", ds.Filename, ds.AppType, ds.ViewTitle, ds.GraphXAxisColID, ds.ColAmt, ds.RowAmt, ds.Data(0, 100), ds.Data(1, 100), ds.Data(2, 100)))
        Next
        Console.WriteLine("message=" & cMessages.Last.msg)
    End Sub
End Module

' The tests that start the program take turns, so fewer programs open the display at once.
<Collection("Started program")>
Public Class YieldCalculation
    Private Shared ReadOnly Out As New Lazy(Of String)(Function() RunProbe("YieldProbe.Calculate"))

    ''' <summary>
    ''' Calculate Yields runs VDYP once per utilization (CreateVDYPcsv, the stand-in, ReadVDYPcsv and
    ''' ReadVDYPerr) and TIPSY (CreateInputDat, the stand-in, LoadWGMFile and LoadTIPSYerr): each
    ''' computed yield comes back with ages 0 to 300 and volume and height rising with age, and the
    ''' two that can't be computed keep their error and stay to do.
    ''' </summary>
    <Fact>
    Public Sub VdypAndTipsyYieldsComeBackCompleteThroughTheStandIns()
        Dim o As String = Out.Value
        Assert.Contains("before=Calculate Yields (9 to do)", o)
        Assert.Contains("after=Calculate Yields (2 to do)", o)
        Assert.Contains("runs=3G:1,2G:3", o)
        Dim ylds = o.Split({vbLf}, StringSplitOptions.None).Where(Function(l) l.StartsWith("yield=")).Select(Function(l) l.Substring(6).Trim.Split("|"c)).ToArray
        Assert.Equal(4, ylds.Where(Function(y) y(0) = "VDYP").Count)
        Assert.Equal(4, ylds.Where(Function(y) y(0) = "TIPSY").Count)
        Dim done = ylds.Where(Function(y) y(2) = CInt(modTIPSY.eStatus.Complete).ToString).ToArray
        Assert.Equal(6, done.Length)
        For Each y In done
            Assert.Equal("301", y(3))
            Assert.True(CInt(y(5)) > CInt(y(4)) AndAlso CInt(y(4)) > 0, String.Join("|", y))
            Assert.True(CInt(y(7)) > CInt(y(6)), String.Join("|", y))
        Next
        Assert.Contains("yield=TIPSY|CWH  28.0050|1|0|0|0|0|0|Error: unknown species 'BL'", o)
        Assert.Contains("yield=VDYP|CWH   0.0050|1|0|0|0|0|0|No usable site index: '0.0'", o)
        Assert.Contains("thinning" & vbLf & "thinned=2", o.Replace(vbCr, ""))
    End Sub

    ''' <summary>
    ''' PrepYields shares a group between forests with the same inputs and a yield between stands
    ''' with the same BEC and site index: stand 4's existing forest repeats stand 1's, and "FD
    ''' plant" grows on stands of two site indexes.
    ''' </summary>
    <Fact>
    Public Sub PrepYieldsGroupsSameInputsAndSharesSameSiteIndex()
        Dim o As String = Out.Value
        Assert.Contains("groups=7", o)
        Assert.Contains("ex1is4=True", o)
        Assert.Contains("fdplant=True:False:2", o)
    End Sub
End Class

<Collection("Started program")>
Public Class YieldEditing
    ''' <summary>
    ''' Saving the existing forest in frmYield with new species percents and reference age gives
    ''' the stand a new yield to calculate, while stand 4 keeps the yield it shared; saving the shared
    ''' future forest with a new density and OAF2 (and its species kept through a change of type and
    ''' back) gives both its stands new yields from that row.
    ''' </summary>
    <Fact>
    Public Sub AYieldSavedInTheEditorIsPreparedAgain()
        Dim o As String = RunProbe("YieldProbe.EditYield")
        Assert.Contains("dialog=frmYield", o)
        Assert.Contains("edited=True:0:CWH  28.0060:True:True", o)
        Assert.Contains("percent=70:30", o)
        Assert.Contains("future=CP12.50.850.90     1200       0FD 100:0:True:FD", o)
        Assert.Contains("todo=Calculate Yields (5 to do)", o)
        Assert.Contains("custom=Custom:True", o)
    End Sub

    <Fact>
    Public Sub BlankSpeciesRowsAndBlankTableLinesAreSkipped()
        Dim o As String = RunProbe("YieldProbe.BlankEntries")
        Assert.Contains("closure=[n/a]", o)
        Assert.Contains("util=", o)
        Assert.Contains("custom=10,20", o)
    End Sub
End Class

Public Class YieldRules
    <Fact>
    Public Sub BecSiteIndexAgeIsFixedWidth()
        Assert.Equal("CWH  28.5080", makeBECSIAGE("CWH", 285, 80, eYieldType.VDYP))
        ' Only VDYP keeps its reference age; an age out of 1 to 999 is 50.
        Assert.Equal("CWHm 32.0050", makeBECSIAGE("CWHmm", 320, 80, eYieldType.TIPSY))
        Assert.Equal("IDF  18.5050", makeBECSIAGE("IDF", 185, 0, eYieldType.VDYP))
    End Sub

    <Fact>
    Public Sub CheckYieldsCountsCalculatedModelYieldsOnly()
        Dim grp = Function(t As eYieldType) New clsYldGrp With {.YieldType = t}
        Dim s As New clsStand(0)
        s.cExYield = New clsYield With {.cYldGrp = grp(eYieldType.VDYP), .eStatus = modTIPSY.eStatus.Complete}
        s.cReForest = {New clsReForest With {.cYield = New clsYield With {.cYldGrp = grp(eYieldType.TIPSY), .eStatus = modTIPSY.eStatus.imported}},
                       New clsReForest With {.cYield = New clsYield With {.cYldGrp = grp(eYieldType.Custom), .eStatus = modTIPSY.eStatus.DoNotUpdate}},
                       New clsReForest}
        Dim todo As Integer = 1, done As Integer = 1
        CheckYields(s, todo, done)
        Assert.Equal({3, 2}, {todo, done})
    End Sub
End Class

<Collection("Started program")>
Public Class SiteIndexTool
    ''' <summary>
    ''' The site-index tool's result for Douglas-fir 25 m tall at total age 60 is written to the
    ''' stand with the species, age and height, and the height-age curve gives the 25 m back at
    ''' that site index (GetSpecies, calcSite and calcHeight through the site-index stand-in). With
    ''' coast or interior unset the program says so instead of opening the tool.
    ''' </summary>
    <Fact>
    Public Sub SiteIndexFromHeightAndAgeInvertsToTheHeight()
        Dim o As String = RunProbe("YieldProbe.SiteIndex")
        Assert.Contains("si=24.7", o)
        Assert.Contains("stand=FD|60.0||25.0|247|24.7", o)
        Assert.Contains("height=25.0", o)
        Assert.Contains("dialog=MessageBoxForm::You must select Coast or Interior from the project screen before calculating a site index!", o)
        Assert.Equal(1, o.Split({"dialog=frmSI"}, StringSplitOptions.None).Length - 1)
        Assert.Contains("unset=done", o)
    End Sub
End Class

<Collection("Started program")>
Public Class YieldRemoval
    ''' <summary>
    ''' Remove all yields leaves every yield to calculate again, and the next run reads no file of the
    ''' run before; Remove Lot yields gives a stand with a .lot yield its calculated yield; Convert
    ''' dead stands to NC turns the stand with 60% dead into a non-commercial stand at 50% (its live
    ''' VRI volume kept), leaves the stands without VRI alone, and turns it back at 0.
    ''' </summary>
    <Fact>
    Public Sub YieldsAreRemovedAndDeadStandsConvertedToNC()
        Dim o As String = RunProbe("YieldProbe.RemoveYields")
        Assert.Contains("removed=Calculate Yields (9 to do):6:0", o)
        Assert.Contains("again=TIPSY-0004000.wgm:0:Error: unknown species 'BL'", o)
        Assert.Contains("lot=True", o)
        Assert.Contains("unlot=True:False", o)
        Assert.Contains("nc50=NC,VDYP,VDYP,VDYP,VDYP:Greater than 50% dead! (120.0 m³/ha dead):800:DontHarvest", o)
        Assert.Contains("nc0=VDYP,VDYP,VDYP,VDYP,VDYP::0:ClearcutSame", o)
    End Sub
End Class

<Collection("Started program")>
Public Class YieldView
    ''' <summary>
    ''' A click on the existing yield graph opens the yield table at its culmination age (56) with
    ''' the table's own rows, and the toggle shows ages 0 to 300; Copy Table puts the rows on the
    ''' clipboard; Plot Yield and the future panel's Plotsy button write graph files that Plotsy's
    ''' LoadDataSource reads (age, volume and height at 100), and start Plotsy, here not found.
    ''' </summary>
    <Fact>
    Public Sub TheYieldTableIsShownCopiedAndHandedToPlotsy()
        Dim o As String = RunProbe("YieldProbe.ViewYield")
        Assert.Contains("output=9:301:56", o)
        Assert.Contains("input=6:301:56", o)
        Assert.Contains("copied=56" & vbTab & "453.7" & vbTab, o)
        Assert.Contains("plotsy=92J001 1 (Existing Forest).tdt|Woodlot4-Yield|92J001 1 (Existing Forest)|0|4|300|100|659.7|35.66", o)
        Assert.Contains("plotsy=92J001 1 (Future Forest).tdt|Woodlot4-Yield|92J001 1 (Future Forest)|0|4|300|100|883.3|36.4", o)
        Assert.Contains("message=Plotsy not found: ", o)
    End Sub
End Class
