Imports Xunit
Imports Woodlot4
Imports Woodlot4.modFile
Imports Woodlot4.modWoodlot
Imports System.Windows.Forms

''' <summary>
''' Project jobs run from the main window's menus in a started program (see StartProbe): new project
''' and its defaults, save and open, CSV import and export, Woodlot 3 .lot and CSV import.
''' </summary>
Public Module ProjectProbe
    ''' <summary>
    ''' Answers the program's dialogs as a user would: a file dialog gets the next of
    ''' <paramref name="files"/> and Open/Save ("" cancels it), any other dialog its first button
    ''' (OK, Yes). Each is printed.
    ''' </summary>
    Private Sub Answer(ByVal ParamArray files() As String)
        ' The queue holds one answer per file dialog, in the order the later menu clicks open
        ' them. An empty string also takes a slot. The list must match that sequence exactly: a
        ' missing entry makes Dequeue throw inside the tick, and an extra one shifts every later
        ' answer onto the wrong dialog.
        Dim q As New Queue(Of String)(files)
        ' A Windows Forms timer ticks on the UI thread, so it keeps firing while a modal dialog
        ' runs its own message loop. The 200 ms poll answers each dialog soon after it shows. The
        ' timer is left running, so it answers every dialog for the rest of the run.
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               ' ToArray takes a snapshot, because clicking a button closes its
                               ' form and would otherwise change OpenForms during the loop.
                               For Each fo As Form In Application.OpenForms.Cast(Of Form).ToArray
                                   Dim btn = fo.Controls.OfType(Of Button)
                                   ' File dialogs are recognised by their type name alone. Every
                                   ' other form is handled by the ElseIf branch.
                                   If fo.GetType.Name = "DialogForm" Then
                                       Dim file As String = q.Dequeue
                                       Console.WriteLine("file=" & fo.Text & ":" & file)
                                       ' The one editable combo (DropDown style) is the file-name
                                       ' box, so setting its text is how the path gets typed.
                                       fo.Controls.OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = file
                                       ' An empty answer picks Cancel. Otherwise the code clicks
                                       ' whichever of Open or Save the dialog shows, so one queue
                                       ' serves both open and save dialogs.
                                       btn.First(Function(b) If(file = "", b.Text = "Cancel", b.Text = "Open" OrElse b.Text = "Save")).PerformClick()
                                   ElseIf fo.Modal AndAlso btn.Any Then
                                       ' The Modal test keeps the main window, which is shown
                                       ' modeless, from ever being clicked. Message boxes and
                                       ' prompts get their first button, which the summary takes
                                       ' to be OK or Yes.
                                       Console.WriteLine("dialog=" & fo.Text)
                                       btn.First.PerformClick()
                                   End If
                               Next
                           End Sub
        ' The timer starts only after the handler is attached. The caller then clicks menus that
        ' block until their dialogs are answered.
        t.Start()
    End Sub

    ''' <summary>
    ''' For example, a VDYP forest of FD 80 and HW 20 prints "VDYP FD80 HW20". A missing forest,
    ''' such as a stand with no future forest, prints "-".
    ''' </summary>
    Private Function Forest(ByVal x As clsForest) As String
        If x Is Nothing Then Return "-"
        Return x.YieldType.ToString & " " & String.Join(" ", x.Species.Select(Function(sp) sp.SpecVRI.Code & sp.Percent))
    End Function

    ''' <summary>
    ''' One line a polygon: name, gross m², year established, site index x10, existing forest,
    ''' silviculture, future forest, ownership.
    ''' </summary>
    Private Sub PrintStands()
        ' Fields are joined with ":" in the exact order the ProjectTests assertions expect.
        ' Reordering them breaks every stand= check.
        For Each r As clsResultant In cResultant
            With r.cStand
                ' GetColumn in the output section gives the polygon's printed name, and the
                ' ownership lookup uses the same tmpGlobalResID. Only the first future forest,
                ' cReForest(0), is printed. Gross area and site index print as stored: 12.5 ha
                ' shows as 125000 and site index 28 as 280.
                Console.WriteLine("stand=" & GetColumn(r.tmpGlobalResID, eColumn.SECTIONresultantoutput, False, False) & ":" & r.GrossArea & ":" & .YearEstablished & ":" & .SiteIndexX10 & ":" & Forest(.cExForest) & ":" & .cReForest(0).Silvi.ToString & ":" & Forest(.cReForest(0).cForest) & ":" & grpOwnership.LookupStr(r.tmpGlobalResID))
            End With
        Next
    End Sub

    ''' <summary>
    ''' Three stands in this program's own format, tab delimited below a title line, some columns
    ''' by their long names, a classifier column and a future forest that two stands share.
    ''' </summary>
    Private Sub WriteStands(ByVal file As String)
        ' The title line comes before the header. The last row has no polygon fields and carries
        ' only PLANT1 with TIPSY FD 100, so it is not a stand; the tests expect three stands, with
        ' PLANT1 as the future forest of the first two.
        IO.File.WriteAllLines(file, {"Stands for the 2026 plan",
            "Mapsheet	Polygon	SubPolygon	Gross Area (ha)	BEC	YearEstab	SiteIndex	Silvi	YieldName2	YieldMeth	SpCd1	SpPt1	SpCd2	SpPt2	c_Block",
            "092B001	1	A	12.5	CWH	1960	28	CC-Reforest	PLANT1	VDYP	FD	80	HW	20	North",
            "092B001	2		8	CWH	1990	24	CC-Reforest	PLANT1	VDYP	HW	100			South",
            "092B002	3		5	CWH	1940	30	CC-NoChange		VDYP	FD	100			North",
            "								PLANT1	TIPSY	FD	100"})
    End Sub

    ''' <summary>
    ''' Queue trace: stands.txt for the import, e1.csv for the export, discard.wlt for the Save As
    ''' that Yes on New's save prompt opens, e1.csv for the re-import, then e2.csv for the second
    ''' export.
    ''' </summary>
    Public Sub ImportExport(ByVal f As frmWoodlot, ByVal tmp As String)
        WriteStands(tmp & "stands.txt")
        Answer(tmp & "stands.txt", tmp & "e1.csv", tmp & "discard.wlt", tmp & "e1.csv", tmp & "e2.csv")
        ' Set before each import. Index 1 prints as Coast in EmptyProjectOpens.
        f.cmbCoastInterior.SelectedIndex = 1
        f.tsmImportData.PerformClick()
        PrintStands()
        ' The c_Block column becomes classifier 1, named Block. LookupStr(1) reads the second
        ' stand's value, South.
        Console.WriteLine("block=" & cClassifiers(1).Name & ":" & cClassifiers(1).LookupStr(1))
        ' This compares references, not values. Both stands name PLANT1, so the test expects them
        ' to hold one shared forest object.
        Console.WriteLine("shared=" & (cStand(0).cReForest(0).cForest Is cStand(1).cReForest(0).cForest))
        ' A reference date whose day is a possible month comes back the same.
        cStand(0).cExForest.dRefDate = New Date(2020, 3, 5)
        ' This export writes the changed reference date into e1.csv. The refdate line after the
        ' re-import shows what the import made of it.
        f.tsmExportData.PerformClick()
        ' The imported project has changes, so New prompts to save, and that save consumes
        ' discard.wlt from the queue.
        f.tsmNew.PerformClick()
        f.cmbCoastInterior.SelectedIndex = 1
        f.tsmImportData.PerformClick()
        f.tsmExportData.PerformClick()
        ' Byte-equal exports mean the import and export round trip loses nothing. The test expects
        ' 5 lines.
        Console.WriteLine("same=" & (IO.File.ReadAllText(tmp & "e1.csv") = IO.File.ReadAllText(tmp & "e2.csv")) & ":" & IO.File.ReadAllLines(tmp & "e1.csv").Length)
        Console.WriteLine("refdate=" & cStand(0).cExForest.dRefDate.ToString("yyyy-MM-dd"))
    End Sub

    ''' <summary>
    ''' A file keyed by unique ID alone, with a short row and a blank line, adds its stand; Cancel
    ''' at an unknown column puts the project's identifier mode back.
    ''' </summary>
    Public Sub ImportByUniqueID(ByVal f As frmWoodlot, ByVal tmp As String)
        ' The column name is taken from the program itself, so the header matches whatever it
        ' currently calls the unique ID.
        Dim id As String = GetColumnName(eColumn.SECTIONresultant, False)
        f.cmbCoastInterior.SelectedIndex = 1
        ' The lambda clicks the button labelled OK on the form it is handed. PolygonProbe.Answer
        ' decides which form that is.
        PolygonProbe.Answer(Sub(m) PolygonProbe.Find(Of Button)(m, Function(b) b.Text = "OK").PerformClick())
        ' The rows are a header, one stand with site index 21 and ID NEW1, a blank line, and a
        ' short row with no ID. The test expects exactly one stand, at SiteIndexX10 210, so the
        ' blank and short rows add nothing.
        TxtToColumnsNew({"SiteIndex" & vbTab & id, "21" & vbTab & "NEW1", "", "22"})
        Console.WriteLine("added=" & cResultant.Length & ":" & GetColumn(0, eColumn.SECTIONresultantoutput, False, False) & ":" & cStand(0).SiteIndexX10)
        ' The mode is captured before the second import so Cancel can be checked against it.
        Dim mode As eUnique = cProject.UsingUniqueID
        PolygonProbe.Answer(Sub(m) PolygonProbe.Find(Of Button)(m, Function(b) b.Text = "Cancel").PerformClick())
        ' "Colour" is not a known column, so the import asks about it and Cancel is clicked. The
        ' test expects the mode unchanged and the stand count still 1.
        TxtToColumnsNew({id & vbTab & "Colour", "NEW2" & vbTab & "red"})
        Console.WriteLine("cancel=" & (cProject.UsingUniqueID = mode) & ":" & cResultant.Length)
    End Sub

    ''' <summary>
    ''' Gives every yield a table (species volumes summing to the total, as a loaded yield's are)
    ''' from the program's current model versions, so opening finds nothing to recalculate.
    ''' </summary>
    Private Sub CompleteYields()
        ' Stamping every yield with the current model version and Complete status, in each group,
        ' stops Open from offering to recalculate. Without it, SaveOpen and MultiLineDescription
        ' would also meet that dialog.
        For Each g As clsYldGrp In cYldGrp
            For Each y As clsYield In g.cYield
                y.ModelVersion = If(g.YieldType = eYieldType.VDYP, VersionVDYP, VersionTIPSY)
                y.eStatus = modTIPSY.eStatus.Complete
                ' Three rows, for a = 0, 1, 2: ages 0, 10, 20; Heightx100 0, 500, 1000; DBHx10 0,
                ' 60, 120.
                y.cSpecData = Enumerable.Range(0, 3).Select(Function(a) New clsSpecData With {.Age = 10 * a, .Heightx100 = 500 * a, .DBHx10 = 60 * a}).ToArray
                For Each d As clsSpecData In y.cSpecData
                    For k As Integer = 0 To y.cSpecies.GetUpperBound(0)
                        ' Species k gets Age × (k + 2), and the total is their sum. At age 10 with
                        ' two species the volumes are 20 and 30, for a total of 50.
                        d.SpecVolx10(k) = d.Age * (k + 2)
                        d.VolumeTotx10 += d.SpecVolx10(k)
                    Next
                Next
            Next
        Next
    End Sub

    ''' <summary>
    ''' Queue trace: stands.txt for the import, plan.wlt for Save As, plan.wlt for Open, plan2.wlt
    ''' for the second Save As. The New right after saving raises no save prompt and so takes no
    ''' entry.
    ''' </summary>
    Public Sub SaveOpen(ByVal f As frmWoodlot, ByVal tmp As String)
        WriteStands(tmp & "stands.txt")
        Answer(tmp & "stands.txt", tmp & "plan.wlt", tmp & "plan.wlt", tmp & "plan2.wlt")
        f.cmbCoastInterior.SelectedIndex = 1
        f.txtTenure.Text = "W0042"
        f.txtDescription.Text = "North block" & vbCrLf & "2026 plan"
        f.txtBaseYear.Text = "2024"
        f.txtOAF1.Text = "0.80"
        ' SaveScreen runs before the import, so the typed tenure, description, base year and OAF
        ' are already in cProject. OAF1 typed as 0.80 comes back printed as 80.
        f.SaveScreen()
        f.tsmImportData.PerformClick()
        f.optReportAge.Checked = True
        f.chkVRI.Checked = True
        ' IsSelected gets three slots, with the first and third set. IsSelected(0) is printed
        ' after reopening.
        ReDim IsSelected(2) : IsSelected(0) = True : IsSelected(2) = True
        ' One net-down constraint and an extra priority in use add more sections for the save to
        ' write.
        cConstraints = {New clsConstraint With {.Name = "Riparian", .eType = eConstraint.NetDown, .percent = 10}}
        cPriority(2).InUse = True
        ' A VRI record whose estimated site index comes from Douglas-fir.
        Dim v() As String = Enumerable.Repeat("0", 81).ToArray
        v(2) = "092B001" : v(18) = "FD" : v(20) = "CWH" : v(26) = "FD" : v(27) = "100"
        v(22) = "1/1/2020 12:00:00 AM" : v(40) = v(22)
        cStand(0).cVRI = New modVRI.clsVRI
        ' LoadVRI fills the new cVRI from the 81 fields. Every field left at "0" goes in as that
        ' text.
        LoadVRI(v, cStand(0).cVRI, Nothing)
        CompleteYields()
        ' The messages are set after CompleteYields, so they are saved as given and must come back
        ' word for word.
        cYldGrp(0).cYield(0).Errors = {"Error: site index out of range"}
        cYldGrp(0).cYield(0).Warnings = {"Warning: age capped"}
        f.tsmSaveAs.PerformClick()
        f.tsmNew.PerformClick()
        f.tsmOpen.PerformClick()
        PrintStands()
        Console.WriteLine("project=" & cProject.Tenure & ":" & cProject.ProjectBaseYear & ":" & cProject.OAF1 & ":" & cProject.eReportMode.ToString & ":" & IsSelected(0) & ":" & cStand(0).cVRI.EstSiteIndexRefSpec.Code)
        Console.WriteLine("yield=" & String.Join("|", cYldGrp(0).cYield(0).Errors) & ":" & String.Join("|", cYldGrp(0).cYield(0).Warnings) & ":" & cYldGrp(0).cYield(0).cSpecData.Length)
        f.tsmSaveAs.PerformClick()
        ' The two saves are compared line by line over their common length, so the line counts are
        ' printed separately. LastModified lines are skipped because they carry the save time.
        Dim a() As String = IO.File.ReadAllLines(tmp & "plan.wlt"), b() As String = IO.File.ReadAllLines(tmp & "plan2.wlt")
        Console.WriteLine("lines=" & a.Length & ":" & b.Length)
        For i As Integer = 0 To Math.Min(a.Length, b.Length) - 1
            If a(i) <> b(i) AndAlso Not a(i).StartsWith("LastModified=") Then Console.WriteLine("diff=" & a(i) & " | " & b(i))
        Next
        ' Reopened from the recent files menu.
        f.tsmNew.PerformClick()
        ' The recent-files menu is opened first, as a user would, before one of its items is
        ' picked.
        f.tsmRecent.ShowDropDown()
        ' Matching on the ending tolerates any prefix in the item text. The test expects
        ' SavedFilename to be just "plan.wlt" and 3 stands reloaded.
        f.tsmRecent.DropDownItems.Cast(Of ToolStripItem).First(Function(m) m.Text.EndsWith("plan.wlt")).PerformClick()
        Console.WriteLine("recent=" & cProject.SavedFilename & ":" & cResultant.Length)
    End Sub

    ''' <summary>
    ''' Queue trace: stands.txt for the import, plan.wlt for Save As, plan.wlt for Open.
    ''' </summary>
    Public Sub MultiLineDescription(ByVal f As frmWoodlot, ByVal tmp As String)
        WriteStands(tmp & "stands.txt")
        Answer(tmp & "stands.txt", tmp & "plan.wlt", tmp & "plan.wlt")
        f.cmbCoastInterior.SelectedIndex = 1
        ' Typed in Mono's TextBox, the lines are separated by LF alone.
        f.txtDescription.Text = "North block" & vbLf & "2026 plan" & vbLf & "roads"
        f.SaveScreen()
        f.tsmImportData.PerformClick()
        CompleteYields()
        ' Captured after SaveScreen and the import, so the value compared is the description as
        ' the project stored it.
        Dim typed As String = cProject.Description
        f.tsmSaveAs.PerformClick()
        f.tsmNew.PerformClick()
        f.tsmOpen.PerformClick()
        ' SaveScreen after reopening lets the test see whether a description that merely
        ' round-tripped counts as a change. It expects tmpNumChanges 0.
        f.SaveScreen()
        ' LF is shown as "/" so the expected text fits on one output line.
        Console.WriteLine("description=" & (cProject.Description = typed) & ":" & cProject.tmpNumChanges & ":" & cProject.Description.Replace(vbLf, "/"))
    End Sub

    ''' <summary>
    ''' Queue trace: Save As empty.wlt, then Open empty.wlt. The New in between follows a save and
    ''' prompts nothing.
    ''' </summary>
    Public Sub EmptyProjectOpens(ByVal f As frmWoodlot, ByVal tmp As String)
        Answer(tmp & "empty.wlt", tmp & "empty.wlt")
        f.txtTenure.Text = "W0042"
        f.cmbCoastInterior.SelectedIndex = 1
        f.tsmSaveAs.PerformClick()
        f.tsmNew.PerformClick()
        f.tsmOpen.PerformClick()
        ' The test expects the window still visible, the tenure and region restored, no resultants
        ' and 24 VRI species.
        Console.WriteLine("empty=" & f.Visible & ":" & cProject.Tenure & ":" & cProject.CoastInterior.ToString & ":" & cResultant.Length & ":" & cSpecVRI.Length)
    End Sub

    ''' <summary>
    ''' The import leaves the yields uncalculated, so Open raises the recalculate dialog, which the
    ''' timer answers with its first button.
    ''' </summary>
    Public Sub OpenRecalculates(ByVal f As frmWoodlot, ByVal tmp As String)
        WriteStands(tmp & "stands.txt")
        Answer(tmp & "stands.txt", tmp & "plan.wlt", tmp & "plan.wlt")
        f.cmbCoastInterior.SelectedIndex = 1
        f.tsmImportData.PerformClick()
        f.tsmSaveAs.PerformClick()
        f.tsmNew.PerformClick()
        f.tsmOpen.PerformClick()
        ' Waits at most 40 s while either model timer runs. DoEvents lets their ticks fire on this
        ' thread, and Sleep keeps the loop from spinning.
        Dim till As Date = Now.AddSeconds(40)
        Do While (f.timVDYP.Enabled OrElse f.timTIPSY.Enabled) AndAlso Now < till
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        Loop
        For Each g As clsYldGrp In cYldGrp
            For Each y As clsYield In g.cYield
                ' Prints each yield's key, whether it is complete, whether its version matches the
                ' program's current one, and its row count.
                Console.WriteLine("yield=" & g.YieldType.ToString & ":" & y.BECSIAGE & ":" & (y.eStatus = modTIPSY.eStatus.Complete) & ":" & (y.ModelVersion = If(g.YieldType = eYieldType.VDYP, VersionVDYP, VersionTIPSY)) & ":" & y.cSpecData.Length)
            Next
        Next
        ' The toolbar button's text carries the count of yields still to do.
        Console.WriteLine("todo=" & f.tsbYields.Text)
    End Sub

    ''' <summary>
    ''' Only first.wlt is queued. New prompts to save the changed project, and the Save As dialog
    ''' takes it.
    ''' </summary>
    Public Sub NewProjectDefaults(ByVal f As frmWoodlot, ByVal tmp As String)
        Answer(tmp & "first.wlt")
        f.txtTenure.Text = "W0042"
        f.txtUser.Text = "Pat"
        f.cmbCoastInterior.SelectedIndex = 2
        f.txtBaseYear.Text = "2024"
        ' The combo item is the code object found for "IDF" in the BEC code list.
        f.cmbDefaultBEC.SelectedItem = cCode(ColCodeIdx(eCodes.BEC)).Find("IDF")
        f.txtMinAge.Text = "70"
        ' Only values set up to this point are saved as defaults. The later tenure, region,
        ' classifier and priority changes must not carry into the new project.
        f.tsmSaveProjectDefault.PerformClick()
        f.txtTenure.Text = "W0099"
        f.cmbCoastInterior.SelectedIndex = 1
        ' This adds a Block classifier that the new project must drop. The test expects only FMLB,
        ' Mapsheet and Ownership afterwards.
        LoadClassifier({"*Group", "0", "Block", "North"})
        cPriority(2).InUse = True
        f.tsmNew.PerformClick()
        With cProject
            Console.WriteLine("project=" & .Tenure & ":" & .UserName & ":" & .CoastInterior.ToString & ":" & .ProjectBaseYear & ":" & .DefaultBEC.code & ":" & .MinCutAge & ":" & .DefaultUtilizationFile.Code & ":" & f.txtTenure.Text & ":" & f.cmbUtilization.Items.Count)
        End With
        ' Each option rebuilds the species list view. Rows and columns are counted after each
        ' switch.
        For Each o As RadioButton In {f.optSpeciesVRI, f.optSpeciesVDYP, f.optSpeciesTIPSY}
            o.Checked = True
            Console.WriteLine("species=" & o.Text & ":" & f.lsvSpecies.Items.Count & ":" & f.lsvSpecies.Columns.Count)
        Next
        Console.WriteLine("classifiers=" & grpFMLB.Name & ":" & grpMapsheet.Name & ":" & String.Join(",", cClassifiers.Select(Function(c) c.Name)))
        Console.WriteLine("priorities=" & String.Join(",", cPriority.Select(Function(p) p.eType.ToString & If(p.InUse, "+", "-"))))
        Console.WriteLine("tree=" & f.tvwResultants.Nodes.Count & ":" & cResultant.Length)
        ' The window is restored to normal with a known left edge, so the value that Exit stores
        ' under ScreenLeft can be checked as 37.
        f.WindowState = FormWindowState.Normal
        f.Left = 37
        f.tsmExit.PerformClick()
        ' The test expects the form disposed, 37 read back, and first.wlt written by the save
        ' prompt.
        Console.WriteLine("closed=" & f.IsDisposed & ":" & rgkWoodlot.GetValue("ScreenLeft") & ":" & IO.File.Exists(tmp & "first.wlt"))
    End Sub

    ''' <summary>
    ''' Queue trace: stands.txt for the first import, first.wlt for the save that New prompts,
    ''' stands.txt for the second import, plan.wlt for Save As.
    ''' </summary>
    Public Sub SecondProjectClassifier(ByVal f As frmWoodlot, ByVal tmp As String)
        WriteStands(tmp & "stands.txt")
        Answer(tmp & "stands.txt", tmp & "first.wlt", tmp & "stands.txt", tmp & "plan.wlt")
        f.cmbCoastInterior.SelectedIndex = 1
        f.tsmImportData.PerformClick()
        f.tsmNew.PerformClick()
        f.cmbCoastInterior.SelectedIndex = 1
        f.tsmImportData.PerformClick()
        ' The Ownership combo the user sees, the front one on the classifier panel, picks Private.
        f.tabsWoodlot.SelectedIndex = frmWoodlot.eScreen.Resultant
        f.tvwResultants.SelectedNode = cResultant(0).node
        ' Picks Private for the first stand while its node is selected.
        f.pnlClass.Controls.OfType(Of ComboBox).First.SelectedItem = "Private"
        ' Selection moves to another stand before saving. The test expects the pick kept on stand
        ' 0 anyway.
        f.tvwResultants.SelectedNode = cResultant(1).node
        f.tsmSaveAs.PerformClick()
        ' Counts *Resultant lines in the saved file that hold Private as a whole tab-delimited
        ' field. The test expects exactly one.
        Console.WriteLine("owner=" & grpOwnership.LookupStr(0) & ":" & IO.File.ReadAllLines(tmp & "plan.wlt").Count(Function(l) l.StartsWith("*Resultant") AndAlso l.Contains(vbTab & "Private" & vbTab)))
    End Sub

    ''' <summary>
    ''' Writes each value in the binary layout LoadLOT reads: Short, Integer, Single and Double as
    ''' themselves, a string as its characters, one byte each.
    ''' </summary>
    Private Sub W(ByVal bw As IO.BinaryWriter, ByVal ParamArray v() As Object)
        For Each o As Object In v
            ' A string goes out as raw ASCII bytes, because BinaryWriter.Write(String) would add a
            ' length prefix. Any other value binds at run time to the Write overload for its boxed
            ' type: 0S writes 2 bytes, 0I and 0.0F 4, 0.0R 8.
            If TypeOf o Is String Then bw.Write(Text.Encoding.ASCII.GetBytes(CStr(o))) Else bw.Write(o)
        Next
    End Sub

    ''' <summary>
    ''' One polygon record of a version 290 .lot: site index, VDYP (six) and TIPSY (five) species,
    ''' silviculture, existing and future forest types (0 VDYP, 1 TIPSY, -1 none), hold and ownership.
    ''' </summary>
    Private Sub WritePolygon(ByVal bw As IO.BinaryWriter, ByVal name As String, ByVal ha As Single, ByVal age As Short, ByVal si As Single, ByVal vSp() As String, ByVal vPct() As Short, ByVal silvi As Short, ByVal exType As Short, ByVal futType As Short, ByVal tSp() As String, ByVal tPct() As Short, ByVal hold As Short, ByVal owner As Short)
        ' The name is padded to 12 one-byte characters. Every field here and below is fixed width,
        ' so each value's type sets its width.
        W(bw, name.PadRight(12), ha, age, 12.5F, "B", si, 50S, 25S, 60S, 0S, " ", 1.0F, " ")
        ' There are six VDYP species slots of two characters each. Unused slots are written as two
        ' spaces.
        For i As Integer = 0 To 5 : W(bw, If(i < vSp.Length, vSp(i), "  ")) : Next
        For i As Integer = 0 To 5 : W(bw, 0S) : Next
        For i As Integer = 0 To 5 : W(bw, If(i < vPct.Length, vPct(i), 0S)) : Next
        W(bw, si, si, "CW", "   ", " ", 1600I, 0I, 0S, 0S, 1S, 10S, 5S)
        ' The same layout, with five TIPSY slots.
        For i As Integer = 0 To 4 : W(bw, If(i < tSp.Length, tSp(i), "  ")) : Next
        For i As Integer = 0 To 4 : W(bw, If(i < tPct.Length, tPct(i), 0S)) : Next
        For i As Integer = 1 To 10 : W(bw, 0S) : Next
        W(bw, 99S, 0S, 0S, 0S, 0S)
        ' The caller's silviculture, existing and future types, hold and ownership sit at fixed
        ' offsets among the zeros.
        W(bw, silvi, 0S, 0S, 80S, 70S, exType, futType, 0S, 0S, 0S, 0S, hold, 0S, 0S, owner, 3S)
        For i As Integer = 0 To 5 : W(bw, 1S) : Next
        W(bw, 0.0F, 0S, 0S, 0.0F, 0.0F, 0.0F, 0.0F, 0S, 0S)
        W(bw, 0.0F, 12.5F, 0S, 0S, "".PadRight(32), 0.0F, 0S, 0S, 0S, 0S, 0S, 0S, 0S, 0S, 0S, 0.0F)
        For i As Integer = 1 To 8 : W(bw, 0S) : Next
        W(bw, 0S, 0.0F, 0S, 0S)
        For i As Integer = 0 To 1 : W(bw, 0S, 0S, 0S, 0S, 0S, 0.0F) : Next
    End Sub

    ''' <summary>
    ''' A version 290 Woodlot 3 .lot made in 2004: "092B001 7" (2.5 ha, age 40, VDYP FD 70 HW 30 at site
    ''' index 26 now, TIPSY FD planted after harvest, private) and "092B001 8" (4 ha, age 15, TIPSY PL
    ''' now, held from harvest); VDYP tables of ages 10, 20, 30 and TIPSY tables of ages 10, 20.
    ''' </summary>
    Private Sub WriteLOT(ByVal file As String)
        ' The Using block flushes and closes the file before any menu reads it.
        Using bw As New IO.BinaryWriter(IO.File.Create(file))
            ' Each header text is padded to its fixed width. The two dates are written as OLE
            ' Automation Doubles, 8 bytes each.
            W(bw, "Woodlot 3.2".PadRight(32), "W1234".PadRight(32), "DCK".PadRight(32), "Acme".PadRight(32), "Pat".PadRight(32), "3".PadRight(32), "VDYP 6.6".PadRight(16), "TIPSY 3.2".PadRight(16), New Date(2004, 5, 1).ToOADate, New Date(2005, 6, 2).ToOADate)
            ' The version number 290, followed by another Short.
            W(bw, 290S, 1S)
            ' regen delay, PCAF, horizon, min cut volume, DBH and age, OAF1 and 2 (% off), PC % and next
            W(bw, 2S, 0S, 200S, 150.0F, 17.5F, 60S, 15S, 5S, 25S, 30S, 0.75F)
            W(bw, 0S, 0S, 0.0F, 0S, 0S, 0S, 0S, 0S, 0S, 0S, 0S)
            ' table bounds, VDYP and TIPSY interleaved: max, min, step, last row; display age
            W(bw, 30S, 20S, 10S, 10S, 10S, 10S, 2S, 1S, 10S)
            For i As Integer = 1 To 10 : W(bw, 0.0R) : Next
            W(bw, 0S, 0S, 0S) : For i As Integer = 1 To 20 : W(bw, 0I) : Next : W(bw, 0S)
            ' ha 2.5 prints as 25000 and site index 26 as 260. Type 0 now and 1 later gives VDYP
            ' now and TIPSY later, and owner 1 comes back as Private.
            WritePolygon(bw, "092B001 7", 2.5F, 40S, 26.0F, {"FD", "HW"}, {70S, 30S}, 0S, 0S, 1S, {"FD"}, {100S}, 0S, 1S)
            ' The existing type 1 is TIPSY and future −1 means none, so Forest prints "-". Hold 1
            ' comes back as DontHarvest and owner 3 as Other.
            WritePolygon(bw, "092B001 8", 4.0F, 15S, 18.0F, {"PL"}, {100S}, 1S, 1S, -1S, {"PL"}, {100S}, 1S, 3S)
            ' constraints, AAC 1200 and its flag, sort order
            W(bw, 0S, 0S, 0S, 0S, 0S, 0S, 0S, 1200I, 0I, 0S, 1S, 0S, 0S, 0S, 0S, 0S, 0S, 0S, 0S, 0S, 0S)
            W(bw, 1S, 1S, 0S)
            ' VDYP tables (DBH, volume and height in tenths, BA), their species volumes, TIPSY tables
            For p As Integer = 0 To 1
                ' Two blocks of three VDYP rows, with a = 1 to 3 giving 50a, 500a, 60a. For a = 1
                ' the test expects a total volume of 500.
                For a As Short = 1 To 3 : W(bw, CShort(50 * a), CShort(500 * a), CShort(60 * a), 0.0F) : Next
            Next
            For p As Integer = 0 To 1
                ' Species volumes 350a and 150a. They sum to 500a, matching each row's total, as
                ' the test's "350,150" for a total of 500 shows.
                For a As Short = 1 To 3 : W(bw, CShort(350 * a), CShort(150 * a), 0S, 0S, 0S, 0S) : Next
            Next
            For p As Integer = 0 To 1
                ' TIPSY has two rows per block. For a = 1 the test expects a volume of 300, all of
                ' it FD.
                For a As Short = 1 To 2 : W(bw, CShort(40 * a), CShort(300 * a), CShort(50 * a), 0.0F) : Next
            Next
            W(bw, 0S, 0S, 0S, 0S, 0S, 0S, 0.0R, 0S, 0S, "".PadRight(122), "".PadRight(128), "".PadRight(128))
        End Using
    End Sub

    ''' <summary>
    ''' Prints the status, then each row as Age/VolumeTotx10/Heightx100/species volumes.
    ''' </summary>
    Private Function Table(ByVal y As clsYield) As String
        Return y.eStatus.ToString & " " & String.Join(" ", y.cSpecData.Select(Function(d) d.Age & "/" & d.VolumeTotx10 & "/" & d.Heightx100 & "/" & String.Join(",", d.SpecVolx10)))
    End Function

    Public Sub ImportLot(ByVal f As frmWoodlot, ByVal tmp As String)
        WriteStands(tmp & "stands.txt")
        WriteLOT(tmp & "old.lot")
        ' Queue trace: stands.txt for the import, "" to cancel the first .lot import, old.lot for
        ' the second, and stands.wlt for a save prompt.
        Answer(tmp & "stands.txt", "", tmp & "old.lot", tmp & "stands.wlt")
        f.cmbCoastInterior.SelectedIndex = 1
        f.tsmImportData.PerformClick()
        f.tsmImportLOT.PerformClick()
        ' After the Cancel the three imported stands must still be there.
        Console.WriteLine("cancelled=" & cResultant.Length)
        f.tsmImportLOT.PerformClick()
        PrintStands()
        With cProject
            Console.WriteLine("project=" & .Tenure & ":" & .ProjectBaseYear & ":" & .OAF1 & ":" & .OAF2 & ":" & .AAC & ":" & .CoastInterior.ToString & ":" & .UsingSort)
        End With
        Console.WriteLine("vdyp=" & Table(cStand(0).cExYield))
        Console.WriteLine("tipsy=" & Table(cStand(0).cReForest(0).cYield))
    End Sub

    ''' <summary>
    ''' The .lot's stands saved and opened again: each graph of the first polygon shows its yield,
    ''' the table the .lot gave.
    ''' </summary>
    Public Sub LotSavedAndOpened(ByVal f As frmWoodlot, ByVal tmp As String)
        WriteLOT(tmp & "old.lot")
        Answer(tmp & "old.lot", tmp & "lot.wlt", tmp & "lot.wlt")
        f.tsmImportLOT.PerformClick()
        f.tsmSaveAs.PerformClick()
        f.tsmNew.PerformClick()
        f.tsmOpen.PerformClick()
        ' Showing the first stand on the Resultant tab draws its graphs. An empty sErrMsg means
        ' each drew.
        f.tabsWoodlot.SelectedIndex = frmWoodlot.eScreen.Resultant
        f.tvwResultants.SelectedNode = cResultant(0).node
        Console.WriteLine("graphs=[" & cStand(0).cExForest.sErrMsg & "][" & cStand(0).cReForest(0).cForest.sErrMsg & "]")
        Console.WriteLine("vdyp=" & Table(cStand(0).cExYield))
    End Sub

    ''' <summary>
    ''' AGE 45 is read as an age and 1985 as a year, so the first stand's establishment year follows
    ''' the clock and the second's is fixed. SILVI C gives ClearcutNew and P gives PartialCut. Names
    ''' with spaces are quoted.
    ''' </summary>
    Public Sub ImportWoodlot3Csv(ByVal f As frmWoodlot, ByVal tmp As String)
        IO.File.WriteAllLines(tmp & "w3.csv", {"Woodlot 3 export", "NAME,AREA,AGE,SILVI,FIZ,EXISTINGMGNT,FUTUREMGNT,VSITEINDEX,VS1,VP1,VS2,VP2,TS1,TP1,HAR1",
            """092B001 1"",3.5,45,C,B,VDYP,TIPSY,24,FD,60,HW,40,FD,100,70", """092B001 2 A"",1.2,1985,P,B,VDYP,VDYP,20,PL,100,,,,,90"})
        ' Without the management columns.
        IO.File.WriteAllLines(tmp & "w3plain.csv", {"NAME,AREA,AGE,FIZ", "092B002 5,2,30,B"})
        ' Named by polygon alone, with no mapsheet.
        IO.File.WriteAllLines(tmp & "w3poly.csv", {"POLYGON,AREA,AGE,FIZ", "7,2,30,B"})
        ' One file dialog per click. The test expects stands from all three files, so each import
        ' adds to the stands already loaded.
        Answer(tmp & "w3.csv", tmp & "w3plain.csv", tmp & "w3poly.csv")
        f.tsmImportOldCSV.PerformClick()
        f.tsmImportOldCSV.PerformClick()
        f.tsmImportOldCSV.PerformClick()
        PrintStands()
        ' Prints the base year, region and the first stand's harvest age. The test expects the
        ' current year, Coast and 70.
        Console.WriteLine("project=" & cProject.ProjectBaseYear & ":" & cProject.CoastInterior.ToString & ":" & cStand(0).HarvestAge)
    End Sub

    ''' <summary>
    ''' Whether the folder kept for the next import dialog and the project's path are tmp, and the
    ''' project's import name.
    ''' </summary>
    Private Sub PrintFolder(ByVal tmp As String)
        ' Compares the remembered import folder and the project path with tmp, then prints the
        ' import file name.
        Console.WriteLine("folder=" & (pathImport = tmp) & ":" & (cProject.Path = tmp) & ":" & cProject.ImportFilename)
    End Sub

    Public Sub ImportFolders(ByVal f As frmWoodlot, ByVal tmp As String)
        IO.File.WriteAllLines(tmp & "w3.csv", {"NAME,AREA,AGE,FIZ", "092B002 5,2,30,B"})
        WriteLOT(tmp & "old.lot")
        WriteStands(tmp & "stands.txt")
        ' Queue trace: w3.csv, old.lot, a.wlt, b.wlt, stands.txt. The two .wlt entries answer save
        ' prompts: before the .lot import, and on New.
        Answer(tmp & "w3.csv", tmp & "old.lot", tmp & "a.wlt", tmp & "b.wlt", tmp & "stands.txt")
        f.tsmImportOldCSV.PerformClick()
        PrintFolder(tmp)
        f.tsmImportLOT.PerformClick()
        PrintFolder(tmp)
        f.tsmNew.PerformClick()
        f.cmbCoastInterior.SelectedIndex = 1
        f.tsmImportData.PerformClick()
        PrintFolder(tmp)
    End Sub
End Module

''' <summary>
''' Each fact starts the program through RunProbe, runs one ProjectProbe method, and checks its
''' printed lines.
''' </summary>
Public Class ProjectTests
    <Fact>
    Public Sub ImportedCsvExportsAndImportsBackTheSame()
        Dim out As String = RunProbe("ProjectProbe.ImportExport")
        ' The gross area of 12.5 ha shows as 125000 and site index 28 as 280. The trailing ":"
        ' leaves the ownership unchecked.
        Assert.Contains("stand=092B001 1 A:125000:1960:280:VDYP FD80 HW20:ClearcutNew:TIPSY FD100:", out)
        Assert.Contains("stand=092B001 2:80000:1990:240:VDYP HW100:ClearcutNew:TIPSY FD100:", out)
        Assert.Contains("stand=092B002 3:50000:1940:300:VDYP FD100:ClearcutSame:-:", out)
        Assert.Contains("block=Block:South", out)
        Assert.Contains("shared=True", out)
        Assert.Contains("same=True:5", out)
        Assert.Contains("refdate=2020-03-05", out)
    End Sub

    <Fact>
    Public Sub AFileKeyedByUniqueIDAloneImportsAndCancelKeepsTheMode()
        Dim out As String = RunProbe("ProjectProbe.ImportByUniqueID")
        Assert.Contains("added=1:NEW1:210", out)
        Assert.Contains("cancel=True:1", out)
    End Sub

    <Fact>
    Public Sub NewProjectTakesTheSavedProjectDefaultsAndExitKeepsThePlacement()
        Dim out As String = RunProbe("ProjectProbe.NewProjectDefaults")
        ' The changed project is saved first (Yes), then the new one shows the saved defaults and
        ' only the default classifiers and priorities.
        Assert.Contains("file=Save As:", out)
        ' Index 2 chose Interior. 2G is the default utilization, and the utilization combo holds 2
        ' items.
        Assert.Contains("project=W0042:Pat:Interior:2024:IDF:70:2G:W0042:2", out)
        Assert.Contains("species=VRI:24:7", out)
        Assert.Contains("species=VDYP:24:6", out)
        Assert.Contains("species=TIPSY:24:7", out)
        Assert.Contains("classifiers=FMLB:Mapsheet:Ownership", out)
        ' Only the default priorities remain, with the first two in use. The priority turned on
        ' before New is not carried over.
        Assert.Contains("priorities=PartialCut+,ClosestToHarvest+,Age-,SiteIndex-,MAI-", out)
        Assert.Contains("tree=1:0", out)
        Assert.Contains("closed=True:37:True", out)
    End Sub

    <Fact>
    Public Sub ClassifierPickOnASecondProjectReachesTheStandAndIsSaved()
        Dim out As String = RunProbe("ProjectProbe.SecondProjectClassifier")
        Assert.Contains("owner=Private:1", out)
    End Sub

    <Fact>
    Public Sub SavedProjectOpensAgainTheSame()
        Dim out As String = RunProbe("ProjectProbe.SaveOpen")
        Assert.Contains("stand=092B001 1 A:125000:1960:280:VDYP FD80 HW20:ClearcutNew:TIPSY FD100:", out)
        ' OAF1 typed as 0.80 comes back as 80. IsSelected(0) is True and the VRI reference species
        ' is FD.
        Assert.Contains("project=W0042:2024:80:Annual:True:FD", out)
        Assert.Contains("yield=Error: site index out of range:Warning: age capped:3", out)
        Assert.DoesNotContain("diff=", out)
        Assert.Contains("recent=plan.wlt:3", out)
    End Sub

    <Fact>
    Public Sub MultiLineDescriptionTypedUnderMonoOpensAgainTheSame()
        Dim out As String = RunProbe("ProjectProbe.MultiLineDescription")
        Assert.Contains("description=True:0:North block/2026 plan/roads", out)
    End Sub

    <Fact>
    Public Sub ProjectSavedWithNoStandsOpensAgain()
        Dim out As String = RunProbe("ProjectProbe.EmptyProjectOpens")
        Assert.Contains("empty=True:W0042:Coast:0:24", out)
    End Sub

    <Fact>
    Public Sub OpeningRecalculatesOutdatedYieldsThroughTheStandIns()
        ' The started program finds the stand-ins through these, as in the README's start command.
        Dim out As String = RunProbe("ProjectProbe.OpenRecalculates", Sub(tmp)
                                                                           ' Resolves the stubs folder five levels above the
                                                                           ' test output directory. The environment variables
                                                                           ' point the started program at its VDYP and TIPSY
                                                                           ' executables.
                                                                           Dim root As String = IO.Path.GetFullPath(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../../stubs")) & "/"
                                                                           Environment.SetEnvironmentVariable("WOODLOT_VDYP", root & "vdyp7console/bin/Debug/net48/")
                                                                           Environment.SetEnvironmentVariable("WOODLOT_TIPSY", root & "btipsy/bin/Debug/net48/")
                                                                       End Sub)
        Assert.Contains("dialog=Recalculate Outdated Yields", out)
        ' Five yields, each expected to be complete, at the current model version, with 301 rows.
        For Each y As String In {"VDYP:CWH  28.0050", "VDYP:CWH  24.0050", "VDYP:CWH  30.0050", "TIPSY:CWH  28.0050", "TIPSY:CWH  24.0050"}
            Assert.Contains("yield=" & y & ":True:True:301", out)
        Next
        Assert.Contains("todo=Calculate Yields (0 to do)", out)
    End Sub

    <Fact>
    Public Sub Woodlot3LotImportsItsStandsAndCancelKeepsTheProject()
        Dim out As String = RunProbe("ProjectProbe.ImportLot")
        Assert.Contains("cancelled=3", out)
        ' Ages count back from the file's year, 2004.
        Assert.Contains("stand=092B001 7:25000:1964:260:VDYP FD70 HW30:ClearcutNew:TIPSY FD100:Private", out)
        Assert.Contains("stand=092B001 8:40000:1989:180:TIPSY PL100:DontHarvest:-:Other", out)
        ' Tenure and the AAC of 1200 come from the file. OAF 85 and 95 are 100 minus the 15 and 5
        ' percent written, and UsingSort follows the sort flag.
        Assert.Contains("project=W1234:2004:85:95:1200:Coast:True", out)
        Assert.Contains("vdyp=DoNotUpdate 10/500/600/350,150,0,0,0,0 20/1000/1200/700,300,0,0,0,0 30/1500/1800/1050,450,0,0,0,0", out)
        Assert.Contains("tipsy=DoNotUpdate 10/300/500/300,0,0,0,0,0 20/600/1000/600,0,0,0,0,0", out)
    End Sub

    <Fact>
    Public Sub Woodlot3LotSavedAndOpenedKeepsItsYields()
        Dim out As String = RunProbe("ProjectProbe.LotSavedAndOpened")
        Assert.Contains("graphs=[][]", out)
        Assert.Contains("vdyp=DoNotUpdate 10/500/600/350,150", out)
    End Sub

    <Fact>
    Public Sub Woodlot3CsvImportsItsStandsWithOrWithoutManagementColumns()
        Dim out As String = RunProbe("ProjectProbe.ImportWoodlot3Csv")
        ' Expected years are taken from the clock, because ages in the file count back from the
        ' current year.
        Dim y As Integer = Now.Year
        Assert.Contains("stand=092B001 1:35000:" & (y - 45) & ":240:VDYP FD60 HW40:ClearcutNew:TIPSY FD100:", out)
        Assert.Contains("stand=092B001 2 A:12000:1985:200:VDYP PL100:PartialCut:-:", out)
        Assert.Contains("stand=092B002 5:20000:" & (y - 30) & ":", out)
        Assert.Contains("stand=7:20000:" & (y - 30) & ":", out)
        ' The base year follows the clock, and HAR1 70 becomes the first stand's harvest age.
        Assert.Contains("project=" & y & ":Coast:70", out)
    End Sub

    <Fact>
    Public Sub ImportsKeepTheFolderAndNameOfTheChosenFile()
        Dim out As String = RunProbe("ProjectProbe.ImportFolders")
        ' Old csv, Woodlot 3 .lot, then csv into a new project.
        Assert.Contains("folder=True:True:w3.csv", out)
        Assert.Contains("folder=True:True:old.lot", out)
        Assert.Contains("folder=True:True:stands.txt", out)
    End Sub
End Class
