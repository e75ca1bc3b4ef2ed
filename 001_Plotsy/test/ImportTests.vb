Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Plotsy
Imports Xunit

''' <summary>
''' Import, import templates, paste, export and folder monitors, each run from the main form as
''' the user runs it. The test answers each modal dialog as it opens, so no test waits on one.
''' </summary>
Public Class ImportTests
    Implements IDisposable

    Private ReadOnly f As frmPLOTSY
    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), "import-" & Guid.NewGuid.ToString("N"))
    Private ReadOnly queued As New Queue(Of Action(Of Form))
    Private ReadOnly unanswered As New List(Of String)
    Private ReadOnly answering As New Timer With {.Interval = 50}
    Private ReadOnly answered As New HashSet(Of Form)

    Private Const Stand As String = "Age,Height,Volume" & vbLf & "10,2.5,0" & vbLf & "20,6.1,--" & vbLf &
        "30,11.0,60" & vbLf & "40,15.2,120" & vbLf & "50,18.9,190" & vbLf & "60,21.7,250" & vbLf &
        "70,24.0,300" & vbLf & "80,25.8,340"
    Private Shared ReadOnly Ages As Double() = {10, 20, 30, 40, 50, 60, 70, 80}
    Private Shared ReadOnly Heights As Double() = {2.5, 6.1, 11, 15.2, 18.9, 21.7, 24, 25.8}

    Public Sub New()
        Directory.CreateDirectory(dir)
        LoadStyles(AppDomain.CurrentDomain.BaseDirectory & Path.DirectorySeparatorChar, "style.txt")
        f = Global.Plotsy.My.MyProject.Forms.frmPLOTSY
        f.Show()
        ' Startup would open the test host's own arguments as files.
        f.timStart.Enabled = False
        AddHandler answering.Tick, AddressOf Answer
        answering.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        answering.Dispose()
        f.Close()
        Directory.Delete(dir, True)
        File.Delete(pathUser & "monitor.dat")
        AppInfo = {}
        Graph = {}
        glbGraphID = -1
        cMonitor = {}
        For Each t In Directory.GetFiles(pathTemplates, "*.int")
            File.Delete(t)
        Next
        LoadTemplates()
    End Sub

    ''' <summary>
    ''' Each modal form gets the next answer when it opens; an answer may open a nested dialog,
    ''' which gets the answer after it. A dialog with no answer left is cancelled and noted.
    ''' </summary>
    Private Sub Answer(sender As Object, e As EventArgs)
        Dim dlg = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(x) x.Modal AndAlso x.Visible)
        If dlg Is Nothing OrElse Not answered.Add(dlg) Then Return
        If queued.Count = 0 Then
            unanswered.Add(dlg.GetType.Name & ": " & dlg.Text)
            dlg.DialogResult = DialogResult.Cancel
        Else
            Dim answerIt = queued.Dequeue()
            ' Run from the dialog's message loop, so an answer may open a nested dialog.
            dlg.BeginInvoke(Sub() answerIt(dlg))
        End If
    End Sub

    Private Sub Answers(ParamArray steps() As Action(Of Form))
        For Each s In steps
            queued.Enqueue(s)
        Next
    End Sub

    ''' <summary>Calls a form's private handler or field as its event or the form itself would.</summary>
    Private Shared Function Run(target As Object, member As String, ParamArray args() As Object) As Object
        Const Hidden = BindingFlags.Instance Or BindingFlags.NonPublic
        If args.Length = 0 Then Return target.GetType.GetField(member, Hidden).GetValue(target)
        Return target.GetType.GetMethod(member, Hidden).Invoke(target, args)
    End Function

    Private Function Write(name As String, text As String) As String
        Dim p = Path.Combine(dir, name)
        File.WriteAllText(p, text)
        Return p
    End Function

    ''' <summary>Header on line 1, data from line 2, Find Columns, every column processed.</summary>
    Private Shared Sub HeaderAndAllColumns(dlg As Form)
        HeaderAndFirstRow(dlg)
        With DirectCast(dlg, frmImport)
            .cmdAuto.PerformClick()
            For Each c In cTextFile.cTemplate.cColumns
                c.Process = True
            Next
            .cmdOK.PerformClick()
        End With
    End Sub

    Private Shared Sub HeaderAndFirstRow(dlg As Form)
        DirectCast(dlg, frmImport).chkHeaderRow.Checked = True
        DirectCast(dlg, frmImport).numStart.Value = 2
    End Sub

    ''' <summary>Types a name into an input box and presses its OK button.</summary>
    Private Shared Function Typed(text As String) As Action(Of Form)
        Return Sub(dlg)
                   dlg.Controls.OfType(Of TextBox).Single.Text = text
                   dlg.Controls.OfType(Of Button).Single(Function(b) b.Text = "OK").PerformClick()
               End Sub
    End Function

    Private Shared Sub Accept(dlg As Form)
        dlg.AcceptButton.PerformClick()
    End Sub

    Private Shared Sub Cancel(dlg As Form)
        dlg.DialogResult = DialogResult.Cancel
    End Sub

    Private Shared Sub OK(dlg As Form)
        dlg.DialogResult = DialogResult.OK
    End Sub

    Private Function Source(name As String) As clsDataSource
        Return f.lstDataSource.Items.Cast(Of clsDataSource).Single(Function(d) d.Filename = name)
    End Function

    Private Shared Function Column(ds As clsDataSource, id As Integer) As Double()
        Return Enumerable.Range(0, ds.RowAmt + 1).Select(Function(r) ds.Data(id, r)).ToArray
    End Function

    ''' <summary>
    ''' A comma file dropped on the window goes through the import dialog; each column gets its
    ''' field's values and names, the header row is no data, and "--" is missing.
    ''' </summary>
    <Fact>
    Public Sub CommaFileImportsEachFieldToItsColumn()
        Answers(AddressOf HeaderAndAllColumns, AddressOf Cancel)
        Run(f, "LoadFile", Write("stand.csv", Stand))

        Dim ds = Source("stand.csv")
        Assert.Equal({"Age", "Height", "Volume"}, AppInfo(ds.AppTypeID).Col.Select(Function(c) c.name))
        Assert.Equal(Ages, Column(ds, 0))
        Assert.Equal(Heights, Column(ds, 1))
        Assert.Equal(BADVAL, ds.Data(2, 1))
        Assert.Equal(340.0, ds.Data(2, 7))
        ' A line of more than 101 fields keeps them all.
        Assert.Equal("119", frmImport.SplitCSV(String.Join(",", Enumerable.Range(0, 120)), ","c)(119))
        Assert.Empty(unanswered)
    End Sub

    ''' <summary>
    ''' A fixed-width file from the Import menu: Find Columns finds each column from the data
    ''' rows, and each takes its characters.
    ''' </summary>
    <Fact>
    Public Sub FixedWidthFileImportsEachColumnsCharacters()
        Dim rows = {"Age  Height Volume"}.Concat(Enumerable.Range(1, 8).Select(
            Function(i) String.Format("{0,4}{1,6:0.0}{2,7}", i * 10, i * 3.5, i * 45)))
        Answers(Sub(dlg)
                    With DirectCast(dlg, frmImport)
                        Assert.Equal(eDelim.Fixed, CType(.cmbDelim.SelectedIndex, eDelim))
                        .numStart.Value = 2
                        .cmdAuto.PerformClick()
                        .cmdOK.PerformClick()
                    End With
                End Sub)
        Dim ds = DirectCast(Run(f, "ImportFiles", New Object() {New String() {Write("stand.txt", String.Join(vbLf, rows))}}), clsDataSource()).Single

        Assert.Equal(Ages, Column(ds, 0))
        Assert.Equal({3.5, 7, 10.5, 14, 17.5, 21, 24.5, 28}, Column(ds, 1))
        Assert.Equal({45.0, 90, 135, 180, 225, 270, 315, 360}, Column(ds, 2))
        Assert.Empty(unanswered)
    End Sub

    ''' <summary>
    ''' A TASS file's header is the text above its "---" line, even with no blank line between;
    ''' the rows below that line are data.
    ''' </summary>
    <Fact>
    Public Sub TassHeaderEndsAboveTheDashedLine()
        Answers(Sub(dlg)
                    With DirectCast(dlg, frmImport)
                        .cmbDelim.SelectedIndex = eDelim.TASS
                        .cmdOK.PerformClick()
                    End With
                End Sub)
        Dim ds = DirectCast(Run(f, "ImportFiles", New Object() {New String() {Write("stand.tas", "Stand table" & vbLf & "---------" & vbLf & "  10   2.5" & vbLf & "  20   6.1")}}), clsDataSource()).Single
        Assert.Equal("Stand table" & vbCrLf, ds.Header)
        Assert.Equal(1, ds.RowAmt)
        Assert.Empty(unanswered)
    End Sub

    ''' <summary>
    ''' Save Template writes templates\<name>.int with the file's extension; after the templates
    ''' load again, as at start, the next .csv file opens with that template and imports alike
    ''' with no edits.
    ''' </summary>
    <Fact>
    Public Sub SavedTemplateReloadsAndImportsTheNextFileAlike()
        Answers(Sub(dlg)
                    ' Save Template is pressed before OK.
                    AddHandler DirectCast(dlg, frmImport).cmdOK.Click, Sub() DirectCast(dlg, frmImport).cmdTemplateSave.PerformClick()
                    HeaderAndAllColumns(dlg)
                End Sub, Typed("stand"), AddressOf Cancel)
        Run(f, "LoadFile", Write("plot1.csv", Stand))
        Assert.Contains("Extention=csv", File.ReadAllText(pathTemplates & "stand.int"))

        LoadTemplates()
        Dim chosen As String = Nothing
        Answers(Sub(dlg)
                    chosen = DirectCast(dlg, frmImport).cmbTemplate.Text
                    OK(dlg)
                End Sub, AddressOf Cancel)
        Run(f, "LoadFile", Write("plot2.csv", Stand))

        Assert.Equal("stand", chosen)
        Dim first = Source("plot1.csv"), second = Source("plot2.csv")
        Assert.Equal("stand", second.AppType)
        For c = 0 To 2
            Assert.Equal(Column(first, c), Column(second, c))
        Next
    End Sub

    ''' <summary>Edit > Paste as new Data Source imports the clipboard's text as a file's.</summary>
    <Fact>
    Public Sub PastedTextImportsAsANewDataSource()
        Clipboard.SetText(Stand)
        Answers(AddressOf HeaderAndAllColumns, AddressOf Cancel)
        f.GraphFromClipboardToolStripMenuItem.PerformClick()

        Dim ds = Source("Clipboard 1")
        Assert.Equal(8, ds.RowAmt + 1)
        Assert.Equal(Heights, Column(ds, 1))
        Assert.Empty(unanswered)
    End Sub

    ''' <summary>
    ''' File > Export ASCII writes the column headers and rows with the chosen delimiter, and a
    ''' missing value as "--".
    ''' </summary>
    <Fact>
    Public Sub ExportWritesTheChosenDelimiterAndMissingValues()
        Answers(AddressOf HeaderAndAllColumns, AddressOf Cancel)
        Run(f, "LoadFile", Write("stand.csv", Stand))
        Dim exported = pathUser & "stand.csv"
        File.Delete(exported)

        Answers(Sub(dlg)
                    With DirectCast(dlg, frmExport)
                        .optDelOther.Checked = True
                        .txtDelOther.Text = "|"
                        .chkHeader.Checked = False
                        .cmdOk.PerformClick()
                    End With
                End Sub, AddressOf Accept)
        f.tsmExportData.PerformClick()

        Dim lines = File.ReadAllLines(exported)
        File.Delete(exported)
        Assert.Equal("Age|Height|Volume", lines(0))
        Assert.Equal("20|6.1|--", lines(2))
        Assert.Empty(unanswered)
    End Sub

    ''' <summary>
    ''' File > Monitor Folder adds a monitor for a folder, which is saved in monitor.dat; once it
    ''' is ticked, a .tdt written into the folder is loaded.
    ''' </summary>
    <Fact>
    Public Sub TdtWrittenIntoAMonitoredFolderIsLoaded()
        File.WriteAllText(pathUser & "MonitorStand.tcl", "*COLUMNS" & vbLf & "0" & vbTab & "Age" & vbLf & "1" & vbTab & "Height" & vbLf & "*GROUPS" & vbLf & "All" & vbTab & "0-1")
        Answers(Sub(dlg)
                    With DirectCast(dlg, frmMonitor)
                        .cmdAdd.PerformClick()
                        .lsvMonitor.Items(0).Checked = True
                        .cmdOK.PerformClick()
                    End With
                End Sub,
                Sub(dlg)
                    With DirectCast(dlg, frmMonitorFolder)
                        .txtName.Text = "stands"
                        .txtFolder.Text = dir
                        .txtPattern.Text = "*.tdt"
                        .chkOnCreate.Checked = True
                        .cmdOK.PerformClick()
                    End With
                End Sub, AddressOf Cancel)
        f.tsmMonitorFolder.PerformClick()
        Assert.Contains("Folder=" & dir, File.ReadAllLines(pathUser & "monitor.dat"))

        Write("stand.tdt", "*AppType" & vbLf & "MonitorStand" & vbLf & "*Data" & vbLf & "10" & vbTab & "2.5" & vbLf & "20" & vbTab & "6.1")
        Dim until = Now.AddSeconds(20)
        Do While Now < until AndAlso Not f.lstDataSource.Items.Cast(Of clsDataSource).Any(Function(d) d.Filename.EndsWith("stand.tdt"))
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop

        Dim ds = f.lstDataSource.Items.Cast(Of clsDataSource).Single(Function(d) d.Filename.EndsWith("stand.tdt"))
        Assert.Same(cMonitor(0), ds.cMonitor)
        Assert.Equal({2.5, 6.1}, Column(ds, 1))
        File.Delete(pathUser & "MonitorStand.tcl")
    End Sub

    ''' <summary>Other splits at the delimiter typed into its box, in Find Columns and the import.</summary>
    <Fact>
    Public Sub OtherSplitsAtTheTypedDelimiter()
        Answers(Sub(dlg)
                    With DirectCast(dlg, frmImport)
                        .cmbDelim.SelectedIndex = eDelim.Other
                        .txtDelimOther.Text = "|"
                    End With
                    HeaderAndAllColumns(dlg)
                End Sub, AddressOf Cancel)
        Run(f, "LoadFile", Write("stand.dat", Stand.Replace(",", "|")))

        Dim ds = Source("stand.dat")
        Assert.Equal({"Age", "Height", "Volume"}, AppInfo(ds.AppTypeID).Col.Select(Function(c) c.name))
        Assert.Equal(Heights, Column(ds, 1))
    End Sub

    ''' <summary>
    ''' Create Column over a field of the grid adds a column for the field it is drawn over and
    ''' opens it in the column editor, whose scaler the import applies.
    ''' </summary>
    <Fact>
    Public Sub CreateColumnTakesTheFieldItIsDrawnOverWithTheEditorsScaler()
        Answers(Sub(dlg)
                    HeaderAndFirstRow(dlg)
                    With DirectCast(dlg, frmImport)
                        Dim fieldEnds = DirectCast(Run(dlg, "cols"), Integer())
                        Dim hdrwd = CInt(Run(dlg, "hdrwd")), cwd = CInt(Run(dlg, "cwd"))
                        For Each x In {hdrwd + cwd \ 2, hdrwd + fieldEnds(0) * cwd + cwd \ 2}
                            Run(dlg, "picReport_MouseMove", .picReport, New MouseEventArgs(MouseButtons.None, 0, x, 1, 0))
                            .CreateColumnToolStripMenuItem.PerformClick()
                        Next
                        .cmdOK.PerformClick()
                    End With
                End Sub,
                AddressOf OK,
                Sub(dlg)
                    DirectCast(dlg, frmImportColumn).numScaler.Value = 0.5D
                    OK(dlg)
                End Sub, AddressOf Cancel)
        Run(f, "LoadFile", Write("stand.csv", Stand))

        Dim ds = Source("stand.csv")
        Assert.Equal(Ages, Column(ds, 0))
        Assert.Equal({1.25, 3.05, 5.5, 7.6, 9.45, 10.85, 12, 12.9}, Column(ds, 1))
        Assert.Empty(unanswered)
    End Sub

    ''' <summary>
    ''' An imported AppType is keyed by template name, so the unsaved template's imports of other
    ''' columns must each get their own, under a name of its own, as graphs find an AppType by
    ''' name; the same columns share one.
    ''' </summary>
    <Fact>
    Public Sub UnsavedImportsOfOtherColumnsGetAppTypesOfTheirOwn()
        Dim template = Function(names As String()) New clsTextTemplate With {.cColumns = names.Select(Function(n) New clsColumn With {.Name = n}).ToArray}

        Dim agesID = GetAppType(template({"Age"})), treesID = GetAppType(template({"Dbh", "Height"}))
        Assert.Equal({"Dbh", "Height"}, AppInfo(treesID).Col.Select(Function(c) c.name))
        Assert.Equal(treesID, LookupAppTypeID(AppInfo(treesID).AppType))
        Assert.Equal(agesID, LookupAppTypeID(AppInfo(agesID).AppType))
        Assert.Equal(treesID, GetAppType(template({"Dbh", "Height"})))
    End Sub

    ''' <summary>An import warning, such as a missing template file, reaches the user.</summary>
    <Fact>
    Public Sub ImportWarningsAreShown()
        Dim shown As String = Nothing
        Answers(Sub(dlg)
                    shown = dlg.Text
                    OK(dlg)
                End Sub)
        LoadTemplate(Path.Combine(dir, "none.int"), Nothing)

        Assert.Equal(Appname, shown)
    End Sub

End Class
