Imports System.Drawing
Imports System.IO
Imports System.Reflection
Imports Plotsy
Imports System.Windows.Forms

''' <summary>
''' Starts Plotsy's main form as the program does, opens files the way a drop does, and answers
''' the modal dialogs a job opens, so a test never waits on one.
''' </summary>
Friend Module PlotsyTestKit

    Friend ReadOnly Shipped As String = AppDomain.CurrentDomain.BaseDirectory & Path.DirectorySeparatorChar
    Friend ReadOnly Data As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data")

    ''' <summary>
    ''' A folder of the test's own, under the run's temp folder, holding copies of the named data
    ''' files. Every test starts here, so from here on a dialog with no answer queued is cancelled
    ''' after ten seconds, and the test fails instead of waiting.
    ''' </summary>
    Friend Function NewFolder(ParamArray files() As String) As String
        answers.Clear()
        answerStart = Now
        If answerTimer IsNot Nothing Then answerTimer.Dispose()
        answerTimer = New Timer With {.Interval = 100}
        answerTimer.Start()
        Dim folder = Path.Combine(Path.GetTempPath(), "plotsy-" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(folder)
        For Each f In files
            File.Copy(Path.Combine(Data, f), Path.Combine(folder, f))
        Next
        Return folder
    End Function

    ''' <summary>
    ''' Clears the program state modPLOTSY keeps between forms, then shows the main form with the
    ''' shipped styles, and the shipped layout in the user folder that Load searches.
    ''' </summary>
    Friend Function StartPlotsy() As frmPLOTSY
        ResetState()
        Answered.Clear()
        LoadStyles(Shipped, "style.txt")
        Dim userFolder = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "Plotsy")
        Directory.CreateDirectory(userFolder)
        File.Copy(Path.Combine(Shipped, "Landscape.lay"), Path.Combine(userFolder, "Landscape.lay"), True)
        Dim f = Global.Plotsy.My.MyProject.Forms.frmPLOTSY
        f.Show()
        ' Startup would load the test host's own arguments as files, so its timer is stopped.
        f.timStart.Enabled = False
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>Starts the main form and drops the folder's Stand.grt and these plots on it, all selected.</summary>
    Friend Function ShowPlots(folder As String, ParamArray plots() As String) As frmPLOTSY
        Dim f = StartPlotsy()
        DropFiles(f, {"Stand.grt"}.Concat(plots).Select(Function(p) Path.Combine(folder, p)).ToArray)
        For i = 0 To f.lstDataSource.Items.Count - 1
            f.lstDataSource.SetSelected(i, True)
        Next
        Return f
    End Function

    Friend Sub ClosePlotsy(f As frmPLOTSY)
        For Each m In cMonitor
            If m.fsw IsNot Nothing Then m.fsw.EnableRaisingEvents = False
        Next
        f.Close()
        ResetState()
    End Sub

    Private Sub ResetState()
        Graph = {} : AppInfo = {} : Layouts = {} : curDataSource = {} : cMonitor = {}
        Colours = {} : Fonts = {} : LineStyle = {}
        glbGraphID = -1 : curLayoutID = -1 : curDisplayMode = eDisplayMode.Full
        ReDim pc(3)
    End Sub

    ''' <summary>Drops the files on the main form, which loads each through LoadFile.</summary>
    Friend Sub DropFiles(f As frmPLOTSY, ParamArray paths() As String)
        Dim e As New DragEventArgs(New DataObject(DataFormats.FileDrop, paths), 0, 0, 0, DragDropEffects.All, DragDropEffects.Move)
        Call_(f, "OnDragDrop", e)
    End Sub

    ''' <summary>Calls one of the form's own non-public members.</summary>
    Friend Function Call_(target As Object, name As String, ParamArray args() As Object) As Object
        Return target.GetType.GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Invoke(target, args)
    End Function

    Friend Function Field(target As Object, name As String) As FieldInfo
        Return target.GetType.GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic)
    End Function

    ''' <summary>Counts the pixels near colour c, as thin smoothed lines draw it.</summary>
    Friend Function CountPixels(bmp As Bitmap, c As Color) As Integer
        Dim n As Integer
        For x = 0 To bmp.Width - 1
            For y = 0 To bmp.Height - 1
                Dim p = bmp.GetPixel(x, y)
                If Math.Abs(CInt(p.R) - c.R) + Math.Abs(CInt(p.G) - c.G) + Math.Abs(CInt(p.B) - c.B) < 200 Then n += 1
            Next
        Next
        Return n
    End Function

    Private ReadOnly answers As New List(Of Action(Of Form))
    Private WithEvents answerTimer As Timer
    Private answerStart As Date
    ''' <summary>The type names of the dialogs answered, in order.</summary>
    Friend ReadOnly Answered As New List(Of String)

    ''' <summary>
    ''' Queues an answer for the next modal dialog the job opens; an answer may open a dialog of
    ''' its own, which the next answer takes.
    ''' </summary>
    Friend Sub Answer(action As Action(Of Form))
        answers.Add(action)
        answerStart = Now
    End Sub

    Private Sub answerTimer_Tick(sender As Object, e As EventArgs) Handles answerTimer.Tick
        Dim dlg = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(x) x.Modal)
        If dlg Is Nothing Then Exit Sub
        If answers.Count > 0 Then
            Dim action = answers(0)
            answers.RemoveAt(0)
            Answered.Add(dlg.GetType.Name)
            answerStart = Now
            ' Run after this tick, so a dialog the answer opens gets ticks of its own.
            dlg.BeginInvoke(action, dlg)
        ElseIf Now > answerStart.AddSeconds(10) Then
            Answered.Add("cancelled " & dlg.GetType.Name)
            dlg.DialogResult = DialogResult.Cancel
        End If
    End Sub

    ''' <summary>All controls under c, depth first.</summary>
    Friend Function Controls(c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control).SelectMany(Function(x) {x}.Concat(Controls(x)))
    End Function

    ''' <summary>The control under c with this name.</summary>
    Friend Function Named(c As Control, name As String) As Control
        Return Controls(c).First(Function(x) x.Name = name)
    End Function

    ''' <summary>Answers the file dialog Mono shows: types the name and presses Save or Open.</summary>
    Friend Function FileDialogAnswer(fileName As String, Optional filterText As String = Nothing) As Action(Of Form)
        Return Sub(dlg)
                   Dim boxes = Controls(dlg).OfType(Of ComboBox).ToList
                   If filterText IsNot Nothing Then
                       Dim types = boxes.First(Function(b) b.Items.Cast(Of Object).Any(Function(i) i.ToString.Contains(filterText)))
                       types.SelectedIndex = types.Items.Cast(Of Object).ToList.FindIndex(Function(i) i.ToString.Contains(filterText))
                   End If
                   boxes.First(Function(b) b.DropDownStyle = ComboBoxStyle.DropDown).Text = fileName
                   Controls(dlg).OfType(Of Button).First(Function(b) b.Text = "Save" OrElse b.Text = "Open").PerformClick()
               End Sub
    End Function

    ''' <summary>Presses the dialog's button with this text.</summary>
    Friend Function Press(buttonText As String) As Action(Of Form)
        Return Sub(dlg)
                   Controls(dlg).OfType(Of Button).First(Function(b) b.Text.Replace("&", "") = buttonText).PerformClick()
               End Sub
    End Function

End Module
