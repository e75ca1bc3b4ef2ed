Imports System.Windows.Forms
Imports Xunit
Imports Woodlot4
Imports Woodlot4.modFile
Imports Woodlot4.modWoodlot
Imports Woodlot4.modCalculate

''' <summary>
''' The harvest jobs of the Calculations tab and the Reports and Help menus, run by RunProbe in
''' the started program on data/small.wlt: five coastal stands (12.5, 8, 5, 6 and 4 ha,
''' established 1940, 1960, 1980, 2000 and 1950) with VDYP yields, three reforested to a TIPSY
''' "FD plant", one clearcut to the same stand and the last (60% red alder) partly cut, in the
''' Block classifier's North (stands 1 and 3) and South. The program saved it after Calculate
''' Yields through the stand-ins.
''' </summary>
Public Module HarvestProbe
    ''' <summary>
    ''' Answers the program's modal dialogs: the next queued answer, else OK.
    ''' </summary>
    Private WithEvents Driver As New Timer With {.Interval = 100}
    Private ReadOnly Answers As New Queue(Of Action(Of Form))
    Private Sub Driver_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Driver.Tick
        For Each fm As Form In Application.OpenForms
            If Not fm.Modal Then Continue For
            Console.WriteLine("dialog=" & fm.GetType.Name & ":" & fm.Text)
            If Answers.Count > 0 Then Answers.Dequeue()(fm) Else fm.DialogResult = DialogResult.OK
            Exit For
        Next
    End Sub

    ''' <summary>
    ''' Opens the project as File > Open does, on the Calculations tab, and calculates the AAC.
    ''' Plotsy is looked for in the temp folder, so none is started.
    ''' </summary>
    Private Sub Open(ByVal f As frmWoodlot, ByVal tmp As String)
        Driver.Start()
        ' Its yields count as made by the models this start finds, so none is outdated.
        Dim wlt As String = IO.File.ReadAllText(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data", "small.wlt"))
        IO.File.WriteAllText(tmp & "small.wlt", wlt.Replace("vdyp7console.exe: Program not found!", VersionVDYP).Replace("btipsy.exe: Program not found!", VersionTIPSY))
        GetType(frmWoodlot).GetMethod("LoadWLTfile", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, {tmp & "small.wlt"})
        pathPlotsy = tmp
        f.tabsWoodlot.SelectedIndex = frmWoodlot.eScreen.Calculation
        f.cmdCalculate.PerformClick()
    End Sub

    ''' <summary>
    ''' Opens the project with its TIPSY group written twice, the header without its utilization
    ''' both times, as two groups that differ only in site age are: the second adds its yields to
    ''' the first.
    ''' </summary>
    Public Sub OpenRepeatedGroup(ByVal f As frmWoodlot, ByVal tmp As String)
        Driver.Start()
        Dim l = IO.File.ReadAllLines(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data", "small.wlt")).ToList
        Dim i As Integer = l.FindIndex(Function(x) x.StartsWith("*YieldGroup" & vbTab & "TIPSY"))
        Dim n As Integer = l.FindIndex(i + 1, Function(x) x.StartsWith("*YieldGroup") OrElse x.StartsWith("["))
        l(i) = l(i).Substring(0, l(i).LastIndexOf(vbTab))
        l.InsertRange(n, l.GetRange(i, n - i))
        IO.File.WriteAllLines(tmp & "small.wlt", l)
        GetType(frmWoodlot).GetMethod("LoadWLTfile", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, {tmp & "small.wlt"})
        Console.WriteLine("tipsy=" & String.Join(",", cYldGrp.Where(Function(g) g.YieldType = eYieldType.TIPSY).Select(Function(g) g.cYield.Length)))
    End Sub

    ''' <summary>
    ''' True when a document was handed to Process.Start: no error, or the one Mono gives where no
    ''' program opens documents.
    ''' </summary>
    Private Function Opened(ByVal ex As Exception) As Boolean
        Return ex Is Nothing OrElse (TypeOf ex Is System.ComponentModel.Win32Exception AndAlso ex.StackTrace.Contains("Process.Start"))
    End Function

    Private Function Click(ByVal item As ToolStripItem) As Exception
        Try
            item.PerformClick()
        Catch ex As Exception
            Return ex
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Raises a control's protected mouse or click event as the user's click does.
    ''' </summary>
    Private Sub Raise(ByVal c As Control, ByVal name As String, ByVal e As EventArgs)
        c.GetType.GetMethod(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, {e})
    End Sub

    Private Sub ClickCheckbox(ByVal lst As CheckedListBox, ByVal i As Integer)
        Raise(lst, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 5, lst.GetItemRectangle(i).Top + 2, 0))
    End Sub

    Private Function FirstCut() As String
        Return GetResultantName(cReportPoly(0).ResID) & ":" & sMethod(cReportPoly(0).Method)
    End Function

    Private Sub SelectOrder(ByVal f As frmWoodlot, ByVal ResID As Integer)
        For i As Integer = 0 To f.lstHarvOrder.Items.Count - 1
            If CType(f.lstHarvOrder.Items(i), clsHarvest).ResID = ResID Then f.lstHarvOrder.SelectedIndex = i
        Next
    End Sub

    Public Sub Calculate(ByVal f As frmWoodlot, ByVal tmp As String)
        Open(f, tmp)
        ' Each year's cut, by method, adds up to its natural and managed volume.
        Dim rows = Enumerable.Range(0, eVolHarv.Max + 1).Select(Function(r) Enumerable.Range(0, dHarvVolume.GetLength(1)).Sum(Function(y) dHarvVolume(r, y))).ToArray
        Console.WriteLine("volrows=" & Math.Round(rows(eVolHarv.Clearcut) + rows(eVolHarv.Partialcut) + rows(eVolHarv.CommericalThin) + rows(eVolHarv.Road) - rows(eVolHarv.HarvNatural) - rows(eVolHarv.HarvManaged)) & ":" & (rows(eVolHarv.Partialcut) > 0))
        Dim brute As Integer = 0
        For v As Integer = 1 To 2 * cProject.AAC
            If TestAAC(v, True, False) Then brute = v
        Next
        Console.WriteLine("aac=" & cProject.AAC & ":" & brute & ":" & f.txtVolToCut.Text)
        Dim lengths As Integer() = {cReportPoly.Length, cReportYear.Length, cReportInfo.Length, cReportArea.Length, cReportInput.Length, cReportPriority.Length,
                                    cReportOrder.Length, cReportConstraints.Length, cReportVolume.Length, cReportIssues.Length, cReportSkipped.Length}
        Dim opts As RadioButton() = {f.optReportPoly, f.optReportAge, f.optReportInfo, f.optReportArea, f.optReportInput, f.optReportPriority,
                                     f.optReportOrder, f.optReportConstraints, f.optReportVolume, f.optReportIssues, f.optReportSkipped}
        For i As Integer = 0 To opts.Length - 1
            opts(i).Checked = True
            Console.WriteLine("report=" & opts(i).Text & ":" & lengths(i) & ":" & f.lsvCalc.Items.Count)
        Next
        f.optReportPoly.Checked = True
        f.chkAdvanced.Checked = True
        Console.WriteLine("advanced=" & f.lsvCalc.Columns.Count)
        ' Selecting the second polygon row shades its years on the graph, and only those.
        f.lsvCalc.Items(1).Selected = True
        Do While f.timGraph.Enabled
            Application.DoEvents()
        Loop
        Dim img As Drawing.Bitmap = CType(f.picCalc.BackgroundImage, Drawing.Bitmap)
        Dim x = Function(yr As Integer) CInt(img.Width / cProject.PlanningHorizon * (yr - cProject.ProjectBaseYear + 0.5))
        Console.WriteLine("shaded=" & (img.GetPixel(x(cReportPoly(1).YearTo), 10) <> bV.GetPixel(x(cReportPoly(1).YearTo), 10)) & ":" & (img.GetPixel(x(cReportPoly(1).YearTo + 2), 10) <> bV.GetPixel(x(cReportPoly(1).YearTo + 2), 10)))
        ' Options: conifer volume only, no partial cuts, the LRSY as the volume to cut.
        f.chkConifer.Checked = True
        f.cmdCalculate.PerformClick()
        Console.WriteLine("conifer=" & cProject.AAC)
        f.chkConifer.Checked = False
        f.chkDisPC.Checked = True
        f.cmdCalculate.PerformClick()
        Console.WriteLine("nopc=" & cProject.AAC & ":" & cReportPoly.Count(Function(p) p.Method <> eMethod.Clearcut))
        Raise(f.lblLRSY, "OnClick", EventArgs.Empty)
        Console.WriteLine("lrsy=" & cProject.AAC & ":" & cProject.LRSY & ":" & f.chkCalcRate.Checked)
    End Sub

    Public Sub Priorities(ByVal f As frmWoodlot, ByVal tmp As String)
        Open(f, tmp)
        Console.WriteLine("first=" & FirstCut())
        ' Unticking P.C. takes its bonus off the partial cut.
        ClickCheckbox(f.lstPriority, 0)
        f.cmdCalculate.PerformClick()
        Console.WriteLine("nopc=" & cPriority(0).InUse & ":" & FirstCut())
        ' Stand 2 put first in the harvest order, then taken out again.
        SelectOrder(f, 1)
        f.cmdOrderFirst.PerformClick()
        f.cmdCalculate.PerformClick()
        f.optReportOrder.Checked = True
        Console.WriteLine("ordered=" & cResultant(1).tmpOrder & ":" & CType(f.lstHarvOrder.Items(0), clsHarvest).ResID & ":" & FirstCut() & ":" & f.lsvCalc.Items.Count)
        f.cmdOrderNone.PerformClick()
        f.cmdCalculate.PerformClick()
        Console.WriteLine("unordered=" & cResultant(1).tmpOrder & ":" & FirstCut())
    End Sub

    ''' <summary>
    ''' Fills the constraint dialog: keep <paramref name="percent"/>% of the Block's North older
    ''' than 80 years.
    ''' </summary>
    Private Sub AnswerConstraint(ByVal percent As Integer)
        Answers.Enqueue(Sub(fm)
                            Dim c As frmConstraints = CType(fm, frmConstraints)
                            c.cmbType.SelectedIndex = eConstraint.AgeGT
                            c.cmbClassifier.SelectedItem = cClassifiers(1)
                            c.cmbItems.SelectedItem = cClassifiers(1).Find("North")
                            c.numPercent.Value = percent
                            c.numAge.Value = 80
                            c.cmdOK.PerformClick()
                        End Sub)
    End Sub

    Public Sub Constraints(ByVal f As frmWoodlot, ByVal tmp As String)
        Open(f, tmp)
        Console.WriteLine("none=" & cProject.AAC)
        AnswerConstraint(30)
        f.cmdConstraintAdd.PerformClick()
        f.cmdCalculate.PerformClick()
        f.optReportConstraints.Checked = True
        Console.WriteLine("added=" & cConstraints(0).ToString & "|" & cProject.AAC & "|" & f.lsvCalc.Items(0).SubItems(1).Text)
        ClickCheckbox(f.lstConstraints, 0)
        f.cmdCalculate.PerformClick()
        Console.WriteLine("unticked=" & cConstraints(0).InUse & ":" & cProject.AAC)
        ClickCheckbox(f.lstConstraints, 0)
        AnswerConstraint(60)
        f.lstConstraints.SelectedIndex = 0
        Raise(f.lstConstraints, "OnMouseDoubleClick", New MouseEventArgs(MouseButtons.Left, 2, 30, 5, 0))
        f.cmdCalculate.PerformClick()
        Console.WriteLine("edited=" & cConstraints(0).ToString & "|" & cProject.AAC)
        f.cmdConstranintsDelete.PerformClick()
        Console.WriteLine("deleted=" & cConstraints.Length & ":" & f.lstConstraints.Items.Count)
    End Sub

    Public Sub Report(ByVal f As frmWoodlot, ByVal tmp As String)
        Open(f, tmp)
        cProject.Description = "North and South blocks" & vbCrLf & "2024 plan"
        cResultant(0).Comment = "Old growth"
        Dim ex As Exception = Click(f.tsmReportWoodlot)
        Dim rtf As String = IO.File.ReadAllText(pathSave & "Report.rtf")
        Console.WriteLine("opened=" & Opened(ex) & ":" & (pathSave = tmp))
        Console.WriteLine("rtf=" & rtf.StartsWith("{\rtf1") & ":" & rtf.TrimEnd.EndsWith("}") & ":" & (rtf.Count(Function(c) c = "{"c) = rtf.Count(Function(c) c = "}"c)))
        For Each s As String In {"Harvest Rate:" & vbTab & "279 m\u179  /year", "North and South blocks\par 2024 plan", "a) Area Summary", "b) Polygon Data", "92J001 5",
                                 "c) Priority", "d) Harvest Order", "e) Constraints", "f) Actual average Harvest", "g) Harvest Issues", "h) Polygons not harvested",
                                 "i) Polygons Comments", "Old growth", "3.0 Conclusions"}
            Console.WriteLine("section=" & s & ":" & rtf.Contains(s))
        Next
    End Sub

    Public Sub Graphs(ByVal f As frmWoodlot, ByVal tmp As String)
        Open(f, tmp)
        For Each m As ToolStripItem In {f.tsmGraphAgeDistribution, f.tsmGraphTimeVolume, f.tsmGraphVolHa, f.tsmGraphArea, f.tsmGraphAge, f.tsmGraphNaturalManaged, f.tsmGraphLRSY}
            m.PerformClick()
        Next
        ' Plotsy finds a .tcl beside the data or in its program folder.
        Plotsy.modPLOTSY.pathTemp = tmp
        Plotsy.modPLOTSY.pathUser = tmp
        Plotsy.modPLOTSY.pathProg = AppDomain.CurrentDomain.BaseDirectory
        For Each tdt As String In IO.Directory.GetFiles(pathPlotsyTemp, "*.tdt").OrderBy(Function(s) s)
            Dim ds As New Plotsy.modPLOTSY.clsDataSource With {.Path = pathPlotsyTemp, .Filename = IO.Path.GetFileName(tdt)}
            Plotsy.modPLOTSY.LoadDataSource(ds)
            Dim data() As String = IO.File.ReadAllLines(tdt).SkipWhile(Function(l) l <> "*Data").Skip(1).ToArray
            Dim app As Plotsy.modPLOTSY.typAppInfo = Plotsy.modPLOTSY.AppInfo(ds.AppTypeID)
            Console.WriteLine("plotsy=" & ds.AppType & ":" & (app.Path = pathPlotsyTemp) & ":" & (ds.ColAmt + 1 = data(0).Split(CChar(vbTab)).Length) & ":" & (ds.RowAmt + 1 = data.Length) &
                              ":" & String.Join(",", app.ColGroup.Last.ColID) & ":" & ds.Data(2, 30) & ":" & ds.ViewTitle)
        Next
    End Sub

    Public Sub CopyTable(ByVal f As frmWoodlot, ByVal tmp As String)
        Open(f, tmp)
        Dim copy = Function(screen As frmWoodlot.eScreen) As String()
                       f.tabsWoodlot.SelectedIndex = screen
                       f.tsmCopyTable.PerformClick()
                       Return Clipboard.GetText.Split({vbLf}, StringSplitOptions.RemoveEmptyEntries)
                   End Function
        Dim t() As String = copy(frmWoodlot.eScreen.Calculation)
        Console.WriteLine("calc=" & t(0).Trim & ":" & t.Length & ":" & f.lsvCalc.Items.Count)
        t = copy(frmWoodlot.eScreen.Tabular)
        Console.WriteLine("grid=" & t.Length & ":" & f.grd.Rows.Count & ":" & t.Any(Function(l) l.Contains("[")) & ":" & t(1).Split(CChar(vbTab)).Length & ":" & f.grd.Columns.Count)
        t = copy(frmWoodlot.eScreen.Project)
        Console.WriteLine("species=" & t.Length & ":" & f.lsvSpecies.Items.Count & ":" & t(1).Split(CChar(vbTab))(0))
        t = copy(frmWoodlot.eScreen.Resultant)
        Console.WriteLine("summary=" & t.Length & ":" & f.lsvSummary.Items.Count)
    End Sub

    Public Sub Help(ByVal f As frmWoodlot, ByVal tmp As String)
        Driver.Start()
        Dim stubs As String = IO.Path.GetFullPath(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../../stubs")) & "/"
        pathVDYP = stubs & "vdyp7console/bin/Debug/net48/"
        pathTIPSY = stubs & "btipsy/bin/Debug/net48/"
        GetType(frmWoodlot).GetMethod("GetVersionInfo", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, Nothing)
        ' The About box shown at start closes itself first.
        Do While f.timAbout.Enabled
            Application.DoEvents()
        Loop
        Answers.Enqueue(Sub(fm)
                            Dim a As frmAbout = CType(fm, frmAbout)
                            Console.WriteLine("about=" & a.Version.Text.Split(CChar(vbCr))(0) & "|" & a.lblVDYP.Text & "|" & a.lblTIPSY.Text & "|" & a.lblPlotsy.Text & "|" & a.lblSindex.Text)
                            a.cmdClose.PerformClick()
                        End Sub)
        f.tsmAbout.PerformClick()
        For Each m As ToolStripItem In {f.tsmWhatsNewV42, f.tsmWhatsNewV43, f.tsmWhatsNewV44, f.mnuDownloadingVRI, f.tsmHelpTIPSY, f.tsmHelpVDYP}
            Dim ex As Exception = Click(m)
            Console.WriteLine("help=" & m.Text & ":" & (ex IsNot Nothing AndAlso Opened(ex)))
        Next
        For Each p As String In {pathProg & fileWhatsnew42, pathProg & fileWhatsnew43, pathProg & fileWhatsnew44, pathProg & fileDownloadingVRI, pathTIPSY & "TIPSY43.chm", pathVDYP & "volume1_vdyp_overview_revised_april2010.pdf"}
            Console.WriteLine("file=" & IO.Path.GetFileName(p) & ":" & IO.File.ReadAllText(p).StartsWith(If(p.EndsWith(".pdf"), "%PDF", "ITSF")))
        Next
        ' The user guide is not there yet: OK to the offer downloads it from its address (here a
        ' file of the test's) to be opened; the next time it opens at once. The status bar is slow
        ' to show "Downloading", as on a busy machine: the download may end first.
        IO.File.WriteAllText(tmp & "guide.pdf", "%PDF-1.4 guide")
        URLUserGuide = "file://" & tmp & "guide.pdf"
        AddHandler f.lblStatus.TextChanged, Sub() If f.lblStatus.Text.StartsWith("Downloading") Then Threading.Thread.Sleep(1000)
        f.mnuUserGuide.PerformClick()
        Dim t0 As Date = Now
        Do Until (Now - t0).TotalSeconds > 20 OrElse (modWEB.cMsg IsNot Nothing AndAlso modWEB.cMsg.typ <> eMsgTyp.PendingTask)
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        Console.WriteLine("guide=" & modWEB.cMsg.typ.ToString & ":" & IO.File.ReadAllText(pathMyDocWL & fileUserGuide) & ":" & modWEB.bLaunch)
        Console.WriteLine("guide2=" & Opened(Click(f.mnuUserGuide)))
    End Sub
    Private Function Pri(ByVal t As ePriority) As clsPriority
        Return cPriority.First(Function(p) p.eType = t)
    End Function

    Public Sub PriorityRules(ByVal f As frmWoodlot, ByVal tmp As String)
        Open(f, tmp)
        Dim y As clsYield = cStand(0).cExYield
        Dim score = Function(res As Integer, m As eMethod, est As Integer, rotation As Integer) CalcPriority(New clsHarvest With {.ResID = res, .Method = m, .Established0 = est, .MinHarvestYear = 2014, .Rotation = rotation, .cYield = y}, 0, 2024)
        For Each p As clsPriority In cPriority
            p.InUse = False
        Next
        Console.WriteLine("fixed=" & String.Join(",", score(0, eMethod.Plant, 0, 1), score(0, eMethod.StandConversion, 0, 1), score(0, eMethod.Clearcut, 0, 1), score(0, eMethod.DoNotHarvest, 1950, 1), score(0, eMethod.Clearcut, 1950, 1)))
        cResultant(1).tmpOrder = 3
        Console.WriteLine("order=" & score(1, eMethod.Clearcut, 1960, 1) & "," & score(1, eMethod.Clearcut, 1960, 2))
        cResultant(1).tmpOrder = 0
        With Pri(ePriority.PartialCut)
            .InUse = True : .dBaseValue = 1000 : .dFactor = 1
            Dim pc As String = score(0, eMethod.ParitalCutFirst, 1950, 1) & "," & score(0, eMethod.ParitalCutSubsequent, 1950, 2) & "," & score(0, eMethod.ParitalCutMultiAge, 1950, 1) & "," & score(0, eMethod.Clearcut, 1950, 1)
            cProject.DisablePC = True
            Console.WriteLine("pc=" & pc & "," & score(0, eMethod.ParitalCutFirst, 1950, 1))
            cProject.DisablePC = False
            .InUse = False
        End With
        Dim one = Function(t As ePriority, b As Double, k As Double) As Double
                      Pri(t).InUse = True : Pri(t).dBaseValue = b : Pri(t).dFactor = k
                      Dim r As Double = score(0, eMethod.Clearcut, 1944, 1)
                      Pri(t).InUse = False
                      Return r
                  End Function
        Console.WriteLine("each=" & String.Join(",", one(ePriority.ClosestToHarvest, 5, 2), one(ePriority.Age, 0, 0.5), one(ePriority.SiteIndex, 1, 1), Math.Round(one(ePriority.MAI, 0, 10), 6), Math.Round(10 * y.GetMaxMAI, 6)))
        For Each t As ePriority In {ePriority.ClosestToHarvest, ePriority.Age, ePriority.SiteIndex}
            Pri(t).InUse = True : Pri(t).dBaseValue = 1 : Pri(t).dFactor = 1
        Next
        Console.WriteLine("sum=" & score(0, eMethod.Clearcut, 1944, 1))
    End Sub

    Private Function Constraint(ByVal t As eConstraint, ByVal percent As Integer, ByVal value As Integer, Optional ByVal item As String = "") As clsConstraint
        Dim c As New clsConstraint With {.eType = t, .percent = percent, .value = value}
        If item <> "" Then c.ClassifierID = 1 : c.Item = cClassifiers(1).Find(item)
        Return c
    End Function

    Public Sub ConstraintRules(ByVal f As frmWoodlot, ByVal tmp As String)
        Open(f, tmp)
        ' Excludes take their percents off each polygon they cover, to no less than nothing; net
        ' downs add up, to no more than all of it.
        cConstraints = {Constraint(eConstraint.Exclude, 30, 0), Constraint(eConstraint.Exclude, 20, 0, "North"), Constraint(eConstraint.NetDown, 10, 0, "South"), Constraint(eConstraint.NetDown, 95, 0, "South")}
        Console.WriteLine("include=" & String.Join(",", Enumerable.Range(0, 5).Select(Function(r) calcIncludeFactor(r))) & ":" & String.Join(",", Enumerable.Range(0, 5).Select(Function(r) calcNetdownFactor(r))))
        cConstraints(1).percent = 90
        Console.WriteLine("excluded=" & calcIncludeFactor(0))
        ' Keep 40% of the area older than 60 with a tenth of each polygon netted down: the net
        ' down part counts from the year its stand turns 60 (now for stands 1, 2 and 5, in 16
        ' years for stand 3 and 36 for stand 4), the rest while it stands.
        cConstraints = {Constraint(eConstraint.NetDown, 10, 0), Constraint(eConstraint.AgeGT, 40, 60)}
        SetupHarvest()
        calcConstraints(0, 2024)
        With cConstraints(1)
            Console.WriteLine("agegt=" & .AreaT & ":" & .AreaNetdownC(0) & "," & .AreaNetdownC(15) & "," & .AreaNetdownC(16) & "," & .AreaNetdownC(36) & ":" & .AreaC(0))
        End With
        ' A height constraint's net down part counts from the age its yield reaches the height.
        cConstraints = {Constraint(eConstraint.NetDown, 10, 0, "North"), Constraint(eConstraint.HeightGT, 40, 30, "North")}
        SetupHarvest()
        Dim ht As Integer = cStand(2).cExYield.GetAgeWhenHeight(3000) - 44
        Console.WriteLine("heightgt=" & cConstraints(1).AreaT & ":" & cConstraints(1).AreaNetdownC(ht - 1) & "," & cConstraints(1).AreaNetdownC(ht))
        ' A share already below its minimum keeps every polygon it covers uncut, and only those.
        cConstraints = {Constraint(eConstraint.AgeGT, 100, 80, "North")}
        TestAAC(200, False, True)
        Console.WriteLine("blocked=" & String.Join(",", cReportPoly.Select(Function(p) p.ResID).Distinct.OrderBy(Function(r) r)))
        cConstraints = {Constraint(eConstraint.AgeGT, 50, 200)}
        TestAAC(100, False, True)
        CreateReportIssues()
        Console.WriteLine("issues=" & cReportPoly(0).YearFrom & ":" & String.Join(",", cReportIssues.Select(Function(i) i.name & " " & i.text)) & ":" & TestAAC(1, True, False))
    End Sub

    Public Sub LrsyRule(ByVal f As frmWoodlot, ByVal tmp As String)
        Open(f, tmp)
        ' The LRSY adds up each included hectare times the culmination MAI of the stand that
        ' follows the cut: the new stand's after a clearcut to reforest, the same stand's after
        ' one with no change; partial cuts add none.
        Dim mai = Function(y As clsYield) Math.Round(y.cSpecData.Where(Function(d) d IsNot Nothing AndAlso d.Age > 0).Max(Function(d) d.VolumeTotx10 / 10 / d.Age), 2)
        Dim expected As Double = 0
        For Each r As clsResultant In cResultant
            Dim rf As clsReForest = r.cStand.cReForest(0)
            If rf.Silvi = eSilv.ClearcutNew Then expected += r.calcArea(eArea.Inc) / 10000 * mai(rf.cYield)
            If rf.Silvi = eSilv.ClearcutSame Then expected += r.calcArea(eArea.Inc) / 10000 * mai(r.cStand.cExYield)
        Next
        Console.WriteLine("lrsy=" & Math.Round(calcLRSY(), 6) & ":" & Math.Round(expected, 6) & ":" & cProject.LRSY)
        cConstraints = {Constraint(eConstraint.Exclude, 50, 0, "North")}
        Console.WriteLine("northhalf=" & Math.Round(calcLRSY(), 6) & ":" & Math.Round(expected - (12.5 * mai(cStand(0).cReForest(0).cYield) + 5 * mai(cStand(2).cExYield)) / 2, 6))
    End Sub
End Module

' Takes turns with the other tests that start the program.
<Collection("Started program")>
Public Class HarvestTests
    Private Shared Function Value(ByVal out As String, ByVal key As String) As String
        Return out.Split({vbLf}, StringSplitOptions.None).First(Function(l) l.StartsWith(key & "=")).Substring(key.Length + 1).Trim
    End Function

    ''' <summary>
    ''' Calculate searches the largest volume TestAAC passes; the eleven reports show what the
    ''' run recorded; a selected polygon row shades its years on the graph; conifer only, no
    ''' partial cut and the LRSY label change the volume.
    ''' </summary>
    <Fact>
    Public Sub CalculateFindsTheLargestVolumeTestAACPassesAndFillsTheReportsAndGraph()
        Dim out As String = RunProbe("HarvestProbe.Calculate")
        Assert.Equal("279:279:279", Value(out, "aac"))
        Assert.Equal("0:True", Value(out, "volrows"))
        For Each line As String In out.Split({vbLf}, StringSplitOptions.None).Where(Function(l) l.StartsWith("report="))
            Dim r() As String = line.Trim.Split(":"c)
            Assert.True(r(1) = r(2), line)
        Next
        Assert.Contains("report=Annual:250:250", out)
        Assert.Contains("report=Input:6:6", out)
        Assert.Equal("15", Value(out, "advanced"))
        Assert.Equal("True:False", Value(out, "shaded"))
        Assert.True(CInt(Value(out, "conifer")) < 279, out)
        Assert.Equal("288:0", Value(out, "nopc"))
        Assert.Equal("267:267:False", Value(out, "lrsy"))
        Assert.DoesNotContain("dialog=", out)
    End Sub

    ''' <summary>
    ''' The ticked priorities and the harvest order change which stand the next calculation cuts
    ''' first: the partial cut's bonus, then stand 2 put first and taken out again.
    ''' </summary>
    <Fact>
    Public Sub PrioritiesAndTheHarvestOrderChangeTheCuttingOrder()
        Dim out As String = RunProbe("HarvestProbe.Priorities")
        Assert.Equal("92J001 5:1st Partial Cut", Value(out, "first"))
        Assert.Equal("False:92J001 1:Clearcut", Value(out, "nopc"))
        Assert.Equal("1:1:92J001 2:Clearcut:1", Value(out, "ordered"))
        Assert.Equal("0:92J001 1:Clearcut", Value(out, "unordered"))
    End Sub

    <Fact>
    Public Sub AConstraintAddedFromItsDialogLowersTheAAC()
        Dim out As String = RunProbe("HarvestProbe.Constraints")
        Dim none As Integer = CInt(Value(out, "none"))
        Dim added() As String = Value(out, "added").Split("|"c)
        Assert.Equal("Age Greater Than 80yrs, 30% (Block: North)", added(0))
        Assert.True(CInt(added(1)) < none, out)
        Assert.Contains("% at year", added(2))
        Assert.Equal("False:" & none, Value(out, "unticked"))
        Dim edited() As String = Value(out, "edited").Split("|"c)
        Assert.Equal("Age Greater Than 80yrs, 60% (Block: North)", edited(0))
        Assert.True(CInt(edited(1)) < CInt(added(1)), out)
        Assert.Equal("0:0", Value(out, "deleted"))
    End Sub

    <Fact>
    Public Sub TheWoodlotReportHoldsEverySectionAndIsOpened()
        Dim out As String = RunProbe("HarvestProbe.Report")
        Assert.Equal("True:True", Value(out, "opened"))
        Assert.Equal("True:True:True", Value(out, "rtf"))
        For Each line As String In out.Split({vbLf}, StringSplitOptions.None).Where(Function(l) l.StartsWith("section="))
            Assert.EndsWith(":True", line.Trim)
        Next
        Assert.Equal(14, out.Split({vbLf}, StringSplitOptions.None).Count(Function(l) l.StartsWith("section=")))
    End Sub

    ''' <summary>
    ''' Each graph writes a .tdt that Plotsy's LoadDataSource reads whole, its columns from the
    ''' .tcl for its AppType: the age classes' one written beside it, the others shipped with
    ''' Plotsy.
    ''' </summary>
    <Fact>
    Public Sub EachGraphWritesADataFileAndColumnsThatPlotsyReads()
        Dim out As String = RunProbe("HarvestProbe.Graphs")
        Dim lines = out.Split({vbLf}, StringSplitOptions.None).Where(Function(l) l.StartsWith("plotsy=")).Select(Function(l) l.Trim.Split(":"c)).ToArray
        Assert.Equal({"Age", "AgeDist", "Area", "LRSY", "NatMan", "TimeVolume", "VolHa"}, lines.Select(Function(l) l(0).Substring(16)).OrderBy(Function(a) a).ToArray)
        For Each l In lines
            Assert.Equal(l(0) = "plotsy=Woodlot4-AgeDist", CBool(l(1)))
            Assert.Equal("True:True", l(2) & ":" & l(3))
            Assert.Contains("small.wlt   AAC=279", l(6))
        Next
        Dim byApp = lines.ToDictionary(Function(l) l(0).Substring(16))
        Assert.Equal("2,3,4,5,6,7,8,9,10,11", byApp("AgeDist")(4))
        Assert.Equal("267", byApp("LRSY")(5))
        Assert.DoesNotContain("dialog=", out)
    End Sub

    <Fact>
    Public Sub CopyTableCopiesTheTableOfTheScreenShown()
        Dim out As String = RunProbe("HarvestProbe.CopyTable")
        Dim calc() As String = Value(out, "calc").Split(":"c)
        Assert.StartsWith("Polygon" & vbTab & "Ownership", calc(0))
        Assert.Equal(CInt(calc(2)) + 1, CInt(calc(1)))
        Dim grid() As String = Value(out, "grid").Split(":"c)
        Assert.Equal(CInt(grid(1)) + 1, CInt(grid(0)))
        Assert.Equal("False", grid(2))
        Assert.Equal(CInt(grid(4)) + 1, CInt(grid(3)))
        Dim species() As String = Value(out, "species").Split(":"c)
        Assert.Equal(CInt(species(1)) + 1, CInt(species(0)))
        Dim summary() As String = Value(out, "summary").Split(":"c)
        Assert.Equal(CInt(summary(1)) + 1, CInt(summary(0)))
    End Sub

    ''' <summary>
    ''' About shows the versions of the program, the stand-ins, Plotsy and the site-index
    ''' library; the help documents ship under the names the menus open; the user guide downloads
    ''' when missing and opens.
    ''' </summary>
    <Fact>
    Public Sub AYieldGroupWrittenTwiceOpensAsOne()
        Assert.Equal("4,2", Value(RunProbe("HarvestProbe.OpenRepeatedGroup"), "tipsy"))
    End Sub

    <Fact>
    Public Sub HelpShowsVersionsAndOpensTheDocumentsTheMenusName()
        Dim out As String = RunProbe("HarvestProbe.Help")
        Dim about() As String = Value(out, "about").Split("|"c)
        Assert.StartsWith("Version ", about(0))
        Assert.StartsWith("vdyp7console: 1.0.0", about(1))
        Assert.StartsWith("btipsy: 1.0.0", about(2))
        Assert.StartsWith("Plotsy: ", about(3))
        Assert.Equal("Sindex: 1.00", about(4))
        Assert.Equal(6, out.Split({vbLf}, StringSplitOptions.None).Count(Function(l) l.StartsWith("help=") AndAlso l.Trim.EndsWith(":True")))
        Assert.Equal(6, out.Split({vbLf}, StringSplitOptions.None).Count(Function(l) l.StartsWith("file=") AndAlso l.Trim.EndsWith(":True")))
        Assert.Equal("CompleteTask:%PDF-1.4 guide:True", Value(out, "guide"))
        Assert.Equal("True", Value(out, "guide2"))
        Assert.Contains("dialog=MessageBoxForm:Download Woodlot4 User Guide.pdf?", out)
    End Sub
    ''' <summary>
    ''' CalcPriority: planting and conversion first, roads and stands not to cut never, a stand in
    ''' the harvest order by its place (first rotation only), else the sum of the ticked
    ''' priorities' base plus factor times their term.
    ''' </summary>
    <Fact>
    Public Sub CalcPriorityRanksByMethodOrderAndTickedPriorities()
        Dim out As String = RunProbe("HarvestProbe.PriorityRules")
        Assert.Equal("100000,100000,-100000,-100000,0", Value(out, "fixed"))
        Assert.Equal("99997,0", Value(out, "order"))
        Assert.Equal("1010,1010,0,0,0", Value(out, "pc"))
        Dim terms() As String = Value(out, "each").Split(","c)
        Assert.Equal({"25", "40", "29"}, terms.Take(3).ToArray)
        Assert.Equal(terms(4), terms(3))
        Assert.Equal("121", Value(out, "sum"))
    End Sub

    ''' <summary>
    ''' The constraint areas: include and net down factors, the area older or taller than a
    ''' constraint's value year by year, and the block on the polygons a share below its minimum
    ''' covers.
    ''' </summary>
    <Fact>
    Public Sub ConstraintAreasAndTheirBlocks()
        Dim out As String = RunProbe("HarvestProbe.ConstraintRules")
        Assert.Equal("0.5,0.7,0.5,0.7,0.7:0,1,0,1,1", Value(out, "include"))
        Assert.Equal("0", Value(out, "excluded"))
        Assert.Equal("355000:24500,24500,29500,35500:245000", Value(out, "agegt"))
        Assert.Equal("175000:12500,17500", Value(out, "heightgt"))
        Assert.Equal("1,3,4", Value(out, "blocked"))
        Assert.Equal("2161:2024 to 2161 ConstraintNotMet:False", Value(out, "issues"))
    End Sub

    <Fact>
    Public Sub LrsyIsTheIncludedAreaTimesTheCulminationMAIOfWhatFollowsTheCut()
        Dim out As String = RunProbe("HarvestProbe.LrsyRule")
        Dim l() As String = Value(out, "lrsy").Split(":"c)
        Assert.Equal(l(1), l(0))
        Assert.Equal(CStr(CInt(CDbl(l(0)))), l(2))
        Dim h() As String = Value(out, "northhalf").Split(":"c)
        Assert.Equal(h(1), h(0))
    End Sub
End Class
