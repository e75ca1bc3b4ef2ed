Imports TIPSYcsv
Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' Answers the dialogs a job opens: each time another modal form comes to the top, the next step
''' acts on it, after the timer's tick, so a step may open the next dialog. A dialog no step was
''' written for ends the run with its texts.
''' </summary>
Friend Class Answers
    ''' <summary>
    ''' Steps waiting for the dialogs still to come, taken first in, first out: the order of
    ''' Expect's arguments must match the order in which the dialogs reach the top.
    ''' </summary>
    Private Shared ReadOnly steps As New Queue(Of Action(Of Form))
    ''' <summary>
    ''' A Windows Forms timer, so its ticks run on the UI thread, even inside a modal dialog's own
    ''' message loop. It is made and started by the first Expect and then left running for the rest
    ''' of the process.
    ''' </summary>
    Private Shared WithEvents timer As Timer = Nothing
    ''' <summary>
    ''' The modal form the last tick saw on top. It lets each dialog take one step only. When a
    ''' dialog closes and the one beneath it is on top again, that counts as a change, so that
    ''' dialog takes the next step.
    ''' </summary>
    Private Shared top As Form = Nothing

    ''' <summary>Adds steps for the dialogs the next action opens.</summary>
    Friend Shared Sub Expect(ParamArray s() As Action(Of Form))
        ' Steps only join the queue here; nothing runs until a tick sees a new dialog.
        For Each one In s
            steps.Enqueue(one)
        Next
        If timer Is Nothing Then
            timer = New Timer With {.Interval = 50}
            timer.Start()
        End If
    End Sub

    ''' <summary>
    ''' Runs every 50 ms. It acts only when the topmost visible modal form differs from the last one
    ''' seen. Closing every dialog sets top to Nothing, so the next dialog, even one of the same
    ''' type, is seen as new.
    ''' </summary>
    Private Shared Sub timer_Tick(sender As Object, e As EventArgs) Handles timer.Tick
        ' OpenForms lists forms in the order they were opened, so the last modal, visible one is
        ' the dialog now in front.
        Dim now As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Modal AndAlso f.Visible)
        If now Is top Then Return
        top = now
        If now Is Nothing Then Return
        ' A dialog with no step would block the job for good. Instead, the texts of all its
        ' controls are printed and the process ends with code 3.
        If steps.Count = 0 Then
            Console.Error.WriteLine("unexpected dialog: " & String.Join(" | ", All(now).Select(Function(c) c.Text)))
            Environment.Exit(3)
        End If
        Dim st = steps.Dequeue()
        ' BeginInvoke posts the step to the dialog's message loop, so it runs after this tick
        ' handler returns. A step that opens another modal dialog therefore does not hold up the
        ' tick that must answer that dialog.
        now.BeginInvoke(New Action(Sub()
                                       Try
                                           st(now)
                                       Catch ex As Exception
                                           ' Any failure inside a step is printed and ends the
                                           ' process with code 4. This includes a First that finds
                                           ' no matching control.
                                           Console.Error.WriteLine(ex.ToString)
                                           Environment.Exit(4)
                                       End Try
                                   End Sub))
    End Sub

    ''' <summary>
    ''' Depth-first and lazy: each child comes just before its own descendants. The form passed in
    ''' is not itself part of the result.
    ''' </summary>
    Friend Shared Function All(c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control).SelectMany(Function(k) {k}.Concat(All(k)))
    End Function

    ''' <summary>Clicks the button of that text.</summary>
    Friend Shared Function Click(text As String) As Action(Of Form)
        ' Matches the whole button text exactly; First throws when no button has that text.
        Return Sub(f) All(f).OfType(Of Button).First(Function(b) b.Text = text).PerformClick()
    End Function

    ''' <summary>Types a name into a file dialog (or the text of an input box) and accepts it.</summary>
    Friend Shared Function Choose(name As String) As Action(Of Form)
        Return Sub(f)
                   ' A drop-down-list combo box only takes the text of one of its items, so only
                   ' editable boxes get the name. Every such box gets it, not just the first.
                   For Each box In All(f).Where(Function(c) TypeOf c Is TextBox OrElse (TypeOf c Is ComboBox AndAlso CType(c, ComboBox).DropDownStyle <> ComboBoxStyle.DropDownList))
                       box.Text = name
                   Next
                   ' The first button whose text is Open, Save or OK accepts the dialog. This
                   ' covers open and save dialogs and input boxes alike.
                   All(f).OfType(Of Button).First(Function(b) b.Text = "Open" OrElse b.Text = "Save" OrElse b.Text = "OK").PerformClick()
               End Sub
    End Function

    ''' <summary>Picks a project type in frmNew.</summary>
    Friend Shared Function NewProject(opt As Func(Of frmNew, RadioButton)) As Action(Of Form)
        Return Sub(f)
                   ' The caller picks which radio button to check, so one step serves every
                   ' project type.
                   opt(CType(f, frmNew)).Checked = True
                   CType(f, frmNew).cmdOK.PerformClick()
               End Sub
    End Function
End Class

''' <summary>
''' The child's side of the job tests: each writes its files in the test's folder, drives frmTIPSY as
''' a user would, answering its dialogs, and prints what the test checks.
''' </summary>
Public Module Jobs
    Friend Sub Drive(started As frmTIPSY, job As String, folder As String)
        Select Case job
            Case "newproject"
                ' One new project of each of the four types in turn. Each line prints the mode,
                ' cmdNew's text, whether grpTemplate shows, and the delimiter choices. The test
                ' compares these with the first four expected lines.
                For Each opt As Func(Of frmNew, RadioButton) In {Function(d As frmNew) d.optEmpty, Function(d As frmNew) d.optTIP, Function(d As frmNew) d.optDAT, Function(d As frmNew) d.optCSV}
                    Answers.Expect(Answers.NewProject(opt))
                    started.cmdNew.PerformClick()
                    Console.WriteLine(String.Join("|", eMode, started.cmdNew.Text, started.grpTemplate.Visible, String.Join(",", started.cmbDelim.Items.Cast(Of Object))))
                Next
                ' A batch file whose input was moved from the folder it names: the .dat of that name
                ' beside it is previewed, and Find Columns cuts it at the batch columns.
                Dim btp As modBTP.clsBTP = Nothing
                CreateBTP(btp)
                ' The folder named here does not exist, so the preview must come from the .dat of
                ' the same name beside the batch file.
                btp.inputFileName = "/old place/stands.dat"
                btp.SkipLines = 1
                ' Each triple is field, first column, last column, counted from 1. For example, in
                ' " 12 FD  25.5" columns 1 to 3 give " 12", 5 to 7 give "FD " and 9 to 12 give
                ' "25.5".
                For Each col As Integer() In {({modBTP.eBTP.TableNum, 1, 3}), ({modBTP.eBTP.Species_1, 5, 7}), ({modBTP.eBTP.SIndex_1, 9, 12})}
                    btp.cBTPCols(col(0)).active = 1
                    btp.cBTPCols(col(0)).start_col = col(1)
                    btp.cBTPCols(col(0)).end_col = col(2)
                Next
                modBTP.SaveBTP(btp, folder & "/stands.btp")
                ' The first line is the one SkipLines = 1 leaves out, so txtInputData.Lines(1) is
                ' the first data row.
                IO.File.WriteAllLines(folder & "/stands.dat", {"header line", " 12 FD  25.5", "  7 PLI 18.0"})
                Answers.Expect(Answers.NewProject(Function(d) d.optBTP), Answers.Choose(folder & "/stands.btp"))
                started.cmdNew.PerformClick()
                Console.WriteLine(String.Join("|", eMode, started.cmdNew.Text, started.lblBTP.Text = folder & "/stands.btp", started.txtInputData.Lines(1)))
                started.cmdAuto.PerformClick()
                Console.WriteLine(String.Join("|", started.txtDataConvert.Lines))
            Case "tipfiles"
                Tip(folder & "/a.tip", 7, "FD", 25)
                Tip(folder & "/b.tip", 8, "PL", 18)
                ' The three steps answer, in order, frmNew and then the two file dialogs that the
                ' clicks below open.
                Answers.Expect(Answers.NewProject(Function(d) d.optTIP), Answers.Choose(folder & "/a.tip"), Answers.Choose(folder & "/b.tip"))
                started.cmdNew.PerformClick()
                started.cmdFilesAdd.PerformClick()
                started.tabs.SelectedIndex = 0
                started.cmdFilesAdd.PerformClick()
                ' Fields 1 and 5 of each preview line are the file name and the first species. The
                ' test expects one header line and one line per .tip.
                Console.WriteLine(String.Join("|", started.txtInputData.Lines.Select(Function(l) l.Split(","c)(1) & "," & l.Split(","c)(5))))
                Console.WriteLine(String.Join("|", started.txtDataConvert.Lines))
                started.tabs.SelectedIndex = 0
                started.lstFiles.SelectedIndex = 0
                started.cmdFilesRemove.PerformClick()
                ' With the first file removed, only b.tip should stay in cFiles.
                Console.WriteLine(String.Join("|", cFiles.Select(Function(f) f.sFilenameOnly)))
                Console.WriteLine(String.Join("|", started.txtInputData.Lines.Select(Function(l) l.Split(","c)(1) & "," & l.Split(","c)(5))))
            Case "columns"
                ' A title line comes first, then a tab-delimited header whose first name is
                ' quoted. The second data row has an empty first field and an empty p1.
                IO.File.WriteAllLines(folder & "/stands.txt", {"stands exported", """row""" & vbTab & "s1" & vbTab & "p1" & vbTab & "SI" & vbTab & "fiz" & vbTab & "density",
                                                               "1" & vbTab & "FD" & vbTab & "100" & vbTab & "25" & vbTab & "C" & vbTab & "1600",
                                                               vbTab & "PL" & vbTab & vbTab & "18" & vbTab & "I" & vbTab & "1200"})
                Answers.Expect(Answers.NewProject(Function(d) d.optCSV), Answers.Choose(folder & "/stands.txt"))
                started.cmdNew.PerformClick()
                ' In a delimited project, item 0 of cmbDelim is Tab Delimited, as the newproject
                ' job's output shows.
                started.cmbDelim.SelectedIndex = 0
                ' Header and first data row are counted from 1 here: the header is the second line
                ' of the file and the data starts on the third.
                started.numHeader.Value = 2
                started.numStart.Value = 3
                started.cmdFilesAdd.PerformClick()
                started.cmdAuto.PerformClick()
                Console.WriteLine(String.Join("|", cCols.Select(Function(c) c.sName & "=" & If(c.cField Is Nothing, "", CType(c.cField.eBTP, modBTP.eBTP).ToString))))
                Console.WriteLine(String.Join("|", started.txtDataConvert.Lines))
                ' Index 3 is the SI column, which Find Columns left unmapped. Making it SIndex_1
                ' adds 25 and 18 to the converted rows.
                started.lstInput.SelectedIndex = 3
                started.cmdColInEdit.PerformClick()
                started.chkProcess.Checked = True
                started.cmbType.SelectedItem = modBTP.eBTP.SIndex_1
                Console.WriteLine(String.Join("|", started.txtDataConvert.Lines))
                ' Index 2 is p1. Removing it takes the 100 out of the first converted row.
                started.lstInput.SelectedIndex = 2
                started.cmdColInRemove.PerformClick()
                Console.WriteLine(String.Join("|", started.txtDataConvert.Lines))
            Case "fixed"
                IO.File.WriteAllLines(folder & "/stands.dat", {"FD 25.5", "PLI18.0"})
                Answers.Expect(Answers.NewProject(Function(d) d.optDAT), Answers.Choose(folder & "/stands.dat"))
                started.cmdNew.PerformClick()
                started.numStart.Value = 1
                started.cmdFilesAdd.PerformClick()
                started.tabs.SelectedTab = started.tabInputColumns
                ' Each triple is field, first column, width. Species_1 takes columns 1 to 3 and
                ' SIndex_1 columns 4 to 7. So "PLI18.0" splits into "PLI" and "18.0", and "FD
                ' 25.5" into "FD " and "25.5".
                For Each col As Integer() In {({modBTP.eBTP.Species_1, 1, 3}), ({modBTP.eBTP.SIndex_1, 4, 4})}
                    started.cmdColInAdd.PerformClick()
                    started.chkProcess.Checked = True
                    started.cmbType.SelectedItem = CType(col(0), modBTP.eBTP)
                    started.numFrom.Value = col(1)
                    started.numWidth.Value = col(2)
                Next
                Console.WriteLine(String.Join("|", started.txtDataConvert.Lines))
            Case "save", "specmap"
                IO.File.WriteAllLines(folder & "/stands.csv", {"row,s1,p1,lead_sp_si,fiz,density", "1,FD,100,25,C,1600", "2,PL,100,18,I,1200", "3,HW,100,21.5,C,900", "4,SW,100,16,I,1400"})
                ' Only two rows are previewed. The saved .dat must still hold all four, which the
                ' save test checks with its last row.
                MaxPreviewRows = 2
                Answers.Expect(Answers.NewProject(Function(d) d.optCSV), Answers.Choose(folder & "/stands.csv"))
                started.cmdNew.PerformClick()
                started.cmdFilesAdd.PerformClick()
                started.cmdAuto.PerformClick()
                If job = "specmap" Then
                    ' Fd's curves become lodgepole pine's; a new code ZZ gets white spruce's.
                    Dim pick = Function(c As ComboBox, code As String) c.Items.Cast(Of Object).First(Function(i) i.ToString.StartsWith(code & " - "))
                    ' Five steps for five dialogs in turn. The FD item is edited in frmSpecMap,
                    ' then frmSpecMap is on top again for Add Mapping, an input box takes the code
                    ' ZZ, its item is filled in, and frmSpecMap is closed.
                    Answers.Expect(Sub(f)
                                              Dim lsv = CType(f, frmSpecMap).lsvMapping
                                              lsv.Items.Cast(Of ListViewItem).First(Function(i) i.Text = "FD").Selected = True
                                              CType(f, frmSpecMap).butMappingEdit.PerformClick()
                                          End Sub,
                                          Sub(f)
                                              Dim item = CType(f, frmSpecMapItem)
                                              item.cmbSiteCurve.SelectedItem = pick(item.cmbSiteCurve, "PLI")
                                              item.cmbVolumeCurve.SelectedItem = pick(item.cmbVolumeCurve, "PLI")
                                              ' The curve information is printed before OK closes
                                              ' the item. It becomes the first output line, which
                                              ' the test expects to start with the species name.
                                              Console.WriteLine(item.lblCurveInfo.Text)
                                              item.cmdOK.PerformClick()
                                          End Sub,
                                          Answers.Click("Add Mapping"), Answers.Choose("ZZ"),
                                          Sub(f)
                                              Dim item = CType(f, frmSpecMapItem)
                                              ' The test expects ZZ saved with FIZ C once this box
                                              ' is checked.
                                              item.chkCoast.Checked = True
                                              item.cmbSiteCurve.SelectedItem = pick(item.cmbSiteCurve, "SW")
                                              item.cmbVolumeCurve.SelectedItem = pick(item.cmbVolumeCurve, "SW")
                                              item.cmdOK.PerformClick()
                                          End Sub,
                                          Sub(f) f.Close())
                    started.tsmSpeciesMapping.PerformClick()
                End If
                Answers.Expect(Answers.Choose(folder & "/run.btp"))
                started.tsmSaveBTP.PerformClick()
                Dim saved As modBTP.clsBTP = Nothing
                ' The saved file is read back, so what is checked is what reached the disk, not
                ' what the form holds.
                modBTP.LoadBTP(saved, folder & "/run.btp")
                If job = "specmap" Then
                    For Each sm In saved.cSpecMap.Where(Function(m) m.Code = "FD" Or m.Code = "ZZ")
                        Console.WriteLine(String.Join(" ", sm.Code, sm.FIZ, sm.SiteCurve, sm.VolCurve))
                    Next
                Else
                    Console.WriteLine(IO.File.ReadAllText(folder & "/run.out"))
                    ' Each .dat row cut at the saved batch columns.
                    For Each ln In IO.File.ReadAllLines(folder & "/run.dat")
                        ' Mid counts from 1 and takes end_col - start_col + 1 characters. For
                        ' example, columns 9 to 12 give four characters, which are then trimmed.
                        Console.WriteLine(String.Join(" ", saved.cBTPCols.Where(Function(c) c.active = 1).Select(Function(c) c.Name & "=" & Mid(ln, c.start_col, c.end_col - c.start_col + 1).Trim)))
                    Next
                End If
        End Select
        ' Painted controls are let go while the display is there; Mono's finalizers fail without it.
        started.Dispose()
    End Sub

    ''' <summary>
    ''' A .tip file of one species, zero everywhere else: table number, feature "f", planted
    ''' regeneration, species code, 100 % composition and site index at their places in LoadTIP's
    ''' layout (a header of 51 bytes, then sixteen species records of 3653 bytes, then the count).
    ''' </summary>
    Private Sub Tip(filename As String, table As Short, species As String, si As Single)
        Using w As New IO.BinaryWriter(IO.File.Create(filename))
            ' The file starts as 80000 zero bytes. That covers the last write at 51 + 16 * 3653 =
            ' 58499, so each later Seek only overwrites bytes in place.
            w.Write(New Byte(79999) {})
            ' Positions are byte offsets from the file's start. A string is written as its
            ' characters, one byte each for these ASCII codes. Any other value goes to the
            ' BinaryWriter.Write overload its run-time type picks: the Short table takes 2 bytes
            ' and each Single takes 4.
            Dim at = Sub(pos As Integer, value As Object)
                         w.Seek(pos, IO.SeekOrigin.Begin)
                         If TypeOf value Is String Then w.Write(CStr(value).ToCharArray) Else w.Write(value)
                     End Sub
            at(6, table)
            at(19, "f")
            at(50, "P")
            at(51, species)
            at(51 + 14, 100.0F)
            at(51 + 18, si)
            at(51 + 3648, "P")
            at(51 + 16 * 3653, 1S)
        End Using
    End Sub
End Module

Public Class JobTests
    <Fact>
    Public Sub NewProjectOfEachTypeAndABatchFileWithItsDat()
        ' The lines Run returns for this job: five from the project types, then the converted
        ' batch rows.
        Dim lines() As String = Run("newproject")
        Assert.Equal({"empty|empty|False|", "TIP|Interactive TIPSY project|False|",
                      "FIXED|Fixed Format Text Files(s)|True|Fixed Width",
                      "DELIMITED|Delimited Text File(s)|True|Tab Delimited,Comma Delimited,Space Delimited,Other Delimited",
                      "BTP|BatchTIPSY project|True| 12 FD  25.5"}, lines.Take(5))
        ' ConvertToRows cuts the fixed-width rows at the loaded batch file's columns.
        Assert.Equal("12 FD  25.5|7  PLI 18.0", lines(5))
    End Sub

    <Fact>
    Public Sub TipFilesAddedAndRemovedRemakeTheTable()
        Dim lines() As String = Run("tipfiles")
        Assert.Equal({" filename, s1", " a.tip, FD", " b.tip, PL"}, lines(0).Split("|"c))
        ' Runs of spaces in the first converted row are collapsed, so only its values and their
        ' order are compared.
        Assert.Equal("1 a.tip P FD 100 25.00 0.00 I 0 0.00 0.00 RSI DCH AT 0.0", String.Join(" ", lines(1).Split("|"c)(0).Split({" "c}, StringSplitOptions.RemoveEmptyEntries)))
        Assert.Equal("b.tip", lines(2))
        Assert.Equal({" filename, s1", " b.tip, PL"}, lines(3).Split("|"c))
    End Sub

    <Fact>
    Public Sub ColumnsFoundByTheFileSettingsThenEditedAndRemoved()
        Dim lines() As String = Run("columns")
        ' Tab delimited, header on line 2 with a quoted first name, data from line 3; an empty first
        ' field is an empty word.
        Assert.Equal("row=TableNum|s1=Species_1|p1=SComp_1|SI=|fiz=FIZ|density=InitDensity", lines(0))
        ' The empty first field and the empty p1 each stay as an empty word, which leaves the
        ' doubled spaces.
        Assert.Equal("1 FD 100 C 1600|  PL     I 1200", lines(1))
        Assert.Equal("1 FD 100 25 C 1600|  PL     18 I 1200", lines(2))
        Assert.Equal("1 FD 25 C 1600|  PL 18 I 1200", lines(3))
    End Sub

    <Fact>
    Public Sub FixedWidthColumnsAddedByHand()
        Assert.Equal({"FD  25.5", "PLI 18.0"}, Run("fixed")(0).Split("|"c))
    End Sub

    <Fact>
    Public Sub SaveWritesEveryRowAndTheColumnsItsDatHas()
        Dim lines() As String = Run("save")
        Assert.Equal("Press run to start!", lines(0))
        Assert.Equal({"Table Num=1 Species 1=FD SIndex 1=25 SComp 1=100 FIZ=C Init Density=1600",
                      "Table Num=4 Species 1=SW SIndex 1=16 SComp 1=100 FIZ=I Init Density=1400"}, {lines(1), lines(4)})
        ' A title line plus four rows. This shows that every row was saved even though only two
        ' were previewed.
        Assert.Equal(5, lines.Length)
    End Sub

    <Fact>
    Public Sub EditedSpeciesMappingReachesTheSavedBatchFile()
        Dim lines() As String = Run("specmap")
        Assert.StartsWith("interior lodgepole pine", lines(0))
        ' FD keeps its FIZ X and now has PLI for both curves.
        Assert.Contains("FD X PLI PLI", lines)
        Assert.Contains("ZZ C SW SW", lines)
    End Sub
End Class
