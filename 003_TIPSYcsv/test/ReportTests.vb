Imports TIPSYcsv
Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' The transposed report in the started program: two stands go in as a CSV project and Find
''' Columns reads them; the Calculate tab's button then opens frmBySpecies, which a timer fills in
''' (ages 0 to 100 by 10, CSV, Vol175 and volume by the old-growth 17.5 group) and starts as a user
''' would, and closes each message box. The batch program is the stand-in copied beside the tests.
''' </summary>
Public Module ReportJob
    Private WithEvents driver As New Timer With {.Interval = 100}
    Private boxes As Integer = 0
    Private rowsPerPart As String = ""
    Private ReadOnly standIn As String = AppDomain.CurrentDomain.BaseDirectory & "btipsy/"
    Private rows() As String = {"feature_id,fiz,s1,p1,s2,p2,lead_sp_si,density,regeneration_method", "101,C,FD,70,HW,30,28,1200,P", "102,I,PL,100,,,18,1600,N"}

    ''' <summary>
    ''' Writes the summary boxes seen, the errors counted and the first output file's lines.
    ''' </summary>
    Sub Drive(ByVal main As frmTIPSY, ByVal job As String, ByVal folder As String)
        pathTIPSY = standIn
        Dim input As String = folder & "/stands.csv"
        Select Case job
            Case "tip" 'a binary file, whose table TIPtoCSV leaves in the preview lines
                input = folder & "/stands.tip"
                IO.File.WriteAllBytes(input, {17, 0, 3, 0, 60, 0, 0, 10, 255, 13})
            Case "odd" 'a short line, a species whose height curve has no TIPSY species, and no whole number of rows per part
                rows = rows.Concat({"103,I,PL"}).ToArray
                rowsPerPart = " "
                cSpeciesVRI.First(Function(v) v.Code = "Fd").cSpeciesBTP(0).cSpeciesTIPSY = Nothing
            Case "mapping" 'a code only the project's edited species mapping knows
                rows(2) = rows(2).Replace("PL", "XX")
                modBTP.CreateBTP(main.tmpBTP)
                With main.tmpBTP.cSpecMap(main.tmpBTP.num_conversions)
                    .Code = "XX" : .FIZ = "X" : .VolCurve = "PLI"
                End With
                main.tmpBTP.num_conversions += 1
            Case "batch" 'a batch project's fixed-width rows, one part each, cut at its own columns
                input = folder & "/stands.dat"
                IO.File.WriteAllLines(input, {"101   FD    28.0  C  P  1200  100", "102   PLI   18.0  I  N  1600  100"})
                modBTP.CreateBTP(main.tmpBTP)
                For Each col As Integer() In {({modBTP.eBTP.TableNum, 1, 3}), ({modBTP.eBTP.Species_1, 7, 9}), ({modBTP.eBTP.SIndex_1, 13, 16}), ({modBTP.eBTP.FIZ, 19, 19}), ({modBTP.eBTP.PN, 22, 22}), ({modBTP.eBTP.InitDensity, 25, 28}), ({modBTP.eBTP.SComp_1, 31, 33})}
                    With main.tmpBTP.cBTPCols(col(0))
                        .active = 1 : .start_col = col(1) : .end_col = col(2)
                    End With
                Next
                HeaderRow = -1 : DataFirstRow = 0 : rowsPerPart = "1"
            Case "missing" 'the batch program is not in the chosen folder
                pathTIPSY = folder & "/"
        End Select
        IO.File.WriteAllLines(folder & "/stands.csv", rows)
        eMode = If(job = "tip", enumMode.TIP, If(job = "batch", enumMode.BTP, enumMode.DELIMITED))
        cFiles = {New clsFile(input)}
        If job = "tip" Then cFiles(0).sLines = rows : cFiles(0).bPreview = True Else main.LoadPreview()
        Click(main, "cmdAuto_Click")
        driver.Start()
        Report(main)
        If job = "again" Then Report(main)
        If job = "missing" Then
            Console.WriteLine(cPart(0).ToString)
            pathTIPSY = standIn
            NextPart(0)
            WaitForBox()
        End If
        Console.WriteLine(boxes & " boxes, " & cPart.Sum(Function(p) p.NumError) & " errors")
        For Each l In IO.File.ReadAllLines(cPart(0).OutFilename)
            Console.WriteLine(l)
        Next
        ' Painted controls are let go while the display is there; Mono's finalizers fail without it.
        main.Dispose()
    End Sub

    Private Sub Report(ByVal main As frmTIPSY)
        Click(main, "cmdTransposedReport_Click")
        WaitForBox()
    End Sub

    Private Sub WaitForBox()
        Dim seen As Integer = boxes
        Dim until As Date = Now.AddSeconds(30)
        While boxes = seen AndAlso Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
    End Sub

    Private Sub Click(ByVal form As Form, ByVal handler As String)
        form.GetType.GetMethod(handler, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(form, {form, EventArgs.Empty})
    End Sub

    Private Sub driver_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles driver.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray
            If TypeOf f Is frmBySpecies Then
                Dim dlg As frmBySpecies = f
                dlg.txtTo.Text = "100"
                If rowsPerPart <> "" Then dlg.txtRows.Text = rowsPerPart
                dlg.optDelimComma.Checked = True
                dlg.chkVol175.Checked = True
                dlg.cmbUtiliz.SelectedIndex = 1
                dlg.cmdMake.PerformClick()
                dlg.cmdStart.PerformClick()
            ElseIf f.GetType.Name = "MessageBoxForm" Then
                boxes += 1
                f.Close()
            End If
        Next
    End Sub
End Module

Public Class ReportTests
    ''' <summary>
    ''' The header, then per stand its id, Vol175 and the group's volume at each age.
    ''' </summary>
    Private Shared Function Lines(ByVal job As String) As String()()
        Return Run(job).Select(Function(l) l.Split(","c)).ToArray
    End Function

    <Fact>
    Public Sub TransposedReportGivesOneLinePerStandAtTheRequestedAges()
        Dim out()() As String = Lines("report")
        Assert.Equal("1 boxes, 0 errors", String.Join(",", out(0)))
        Assert.Equal(4, out.Length)
        Assert.Equal(23, out(1).Length)
        Assert.Equal("""Vol175@0.0""", out(1)(1))
        Assert.Equal("""VolUtil@100.0""", out(1)(22))
        Assert.Equal({"101", "102"}, {out(2)(0), out(3)(0)})
        For Each stand In out.Skip(2)
            ' Old growth takes 17.5 cm for every species, so the group's volume is the Vol175 column.
            Assert.InRange(CDbl(stand(22)), CDbl(stand(11)) - 0.2, CDbl(stand(11)) + 0.2)
            Assert.True(CDbl(stand(22)) > CDbl(stand(19)) AndAlso CDbl(stand(19)) > 0)
        Next
    End Sub

    <Fact>
    Public Sub ASecondRunImportsItsResultsToo()
        Dim out()() As String = Lines("again")
        Assert.Equal("2 boxes, 0 errors", String.Join(",", out(0)))
        Assert.Equal(4, out.Length)
    End Sub

    <Fact>
    Public Sub TipProjectReportsTheTableMadeFromItsFiles()
        Dim out()() As String = Lines("tip")
        Assert.Equal(4, out.Length)
        Assert.Equal("102", out(3)(0))
    End Sub

    <Fact>
    Public Sub PartFilesUseTheProjectsSpeciesMapping()
        Dim out()() As String = Lines("mapping")
        Assert.Equal("1 boxes, 0 errors", String.Join(",", out(0)))
        Assert.Equal("102", out(3)(0))
    End Sub

    <Fact>
    Public Sub EachPartOfABatchProjectIsCutAtTheProjectsColumns()
        Dim out()() As String = Lines("batch")
        Assert.Equal("1 boxes, 0 errors", String.Join(",", out(0)))
        Assert.Equal({"101", "102"}, out.Skip(2).Select(Function(l) l(0)))
    End Sub

    <Fact>
    Public Sub APartWaitsWhileTheBatchProgramIsMissing()
        Dim out()() As String = Lines("missing")
        Assert.Equal("stands-0000 - created", out(0)(0))
        Assert.Equal(5, out.Length)
    End Sub

    <Fact>
    Public Sub ShortLinesAndSpeciesWithoutLimitsStillRun()
        Dim out()() As String = Lines("odd")
        Assert.Equal("1 boxes, 1 errors", String.Join(",", out(0)))
        Assert.Equal({"101", "102"}, out.Skip(2).Select(Function(l) l(0)))
    End Sub
End Class
