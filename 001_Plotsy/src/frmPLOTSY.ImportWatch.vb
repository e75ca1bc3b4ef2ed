' Handles the main form's commands for saving graphs, data sources and graph templates, for
' editing templates, styles, themes and series, for importing data from files or the clipboard,
' and for watching folders. Every import path fills the form-level cTextFile first: it creates it,
' picks a text template, loads the lines, and then lets frmImport and ImportFile read it.
' UpdateMonitoring rebuilds each clsMonitor's FileSystemWatcher through WatchDisable and
' WatchEnable. Watcher events find their monitor by matching the sender against each monitor's
' fsw. Screen layout defaults go into rgkPlotsy under the same value names that
' LoadScreenLayoutDefaults reads back.
Option Compare Text

Partial Public Class frmPLOTSY
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' FilterIndex is 1-based. Indexes 1 and 2 both write a .gph file holding the template text, a
    ''' newline, and the data source text; the last argument is True only for index 1. Index 3
    ''' writes only the data source. Each option saves only the first current data source.
    ''' </summary>
    Private Sub tsSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSaveGraph.Click, tsmSaveGraph.Click
        Dim strInitialDirectory As String

        ' pathUser is joined to the file name with no separator, so it must already end with one.
        strInitialDirectory = pathUser

        If Not System.IO.Directory.Exists(strInitialDirectory) Then System.IO.Directory.CreateDirectory(strInitialDirectory)

        Dim dlgSave As New SaveFileDialog

        dlgSave.Filter = "PLOTSY Graph (*.gph)|*.gph|PLOTSY Graph with all data (*.gph)|*.gph|" & _
                            "PLOTSY Data Source (*.tdt)|*.tdt"
        dlgSave.FilterIndex = 1
        dlgSave.Title = "Save Graph"
        dlgSave.FileName = strInitialDirectory & FixFilename(curDataSource(0).ToString)

        If dlgSave.ShowDialog = Windows.Forms.DialogResult.OK Then
            Select Case dlgSave.FilterIndex
                Case 1, 2
                    If Not dlgSave.FileName.EndsWith(".gph") Then dlgSave.FileName &= ".gph"

                    System.IO.File.WriteAllText( _
                        dlgSave.FileName, _
                        txtGraphTemplate(Graph(glbGraphID)) & nl & _
                        txtSaveDataSource(curDataSource(0), Graph(glbGraphID), dlgSave.FilterIndex = 1))

                    ' Only .gph saves are added to the recent list; .tdt saves are not.
                    AddFileToRecent(dlgSave.FileName)

                Case 3
                    If Not dlgSave.FileName.EndsWith(".tdt") Then dlgSave.FileName &= ".tdt"

                    System.IO.File.WriteAllText( _
                        dlgSave.FileName, _
                        txtSaveDataSource(curDataSource(0), Graph(glbGraphID), False))
            End Select
        End If

        dlgSave.Dispose()

    End Sub

    Private Sub EditGraphTemplate(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles tsbEditGraphType.Click, tsmEditGraphType.Click, lstGraphTemplate.DoubleClick, _
                    butEditGraphType.Click, tscEditGraphType.Click

        Dim g As clsGraph

        ' -1 means no graph is selected, so there is nothing to edit.
        If glbGraphID = -1 Then Exit Sub

        Dim frm As New frmEditTemplate

        frm.Setup()

        frm.Text = "Edit Graph Template - " & Graph(glbGraphID).ToString

        g = New clsGraph
        ' The clone is the undo copy. The editor gets the live graph object and changes it in
        ' place, so on anything but OK the clone replaces it in the Graph array.
        g = Graph(glbGraphID).Clone

        frm.edtGraph = Graph(glbGraphID)
        frm.edtGraphID = glbGraphID

        frm.EditGraph()

        If frm.ShowDialog() <> Windows.Forms.DialogResult.OK Then
            Graph(glbGraphID) = g
        End If
        g = Nothing

        frm.Dispose()

        ' The layout is recalculated whether the edit was kept or undone, because either the graph
        ' changed or the array slot now holds a different object.
        CalcGraphLayout(curLayoutID, glbGraphID, chkGraphOnly.Checked, eMode.screen)

        RefreshGraph(glbGraphID)

        RefreshPagesVisible(False, eRedraw.all)

    End Sub


    Private Sub tsmAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmAbout.Click
        Dim frmSplash As New frmAbout

        ' The splash form is reused as a modal About box by showing its close button and control
        ' box.
        frmSplash.cmdClose.Visible = True
        frmSplash.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog
        frmSplash.ControlBox = True
        frmSplash.Text = "About - " & My.Application.Info.Title
        frmSplash.ShowDialog()
        frmSplash.Dispose()

    End Sub

    Private Sub tsmEditStyles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles tsmEditStyles.Click, tsbEditStyles.Click

        Dim frm As New frmStyle

        frm.ShowDialog()

        frm.Dispose()

        RefreshPagesVisible(True, eRedraw.all)

    End Sub

    Private Sub chkScale_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkScale.CheckedChanged

        ' While the check box is hidden, changing its state does not redraw the pages.
        If chkScale.Visible Then
            RefreshPagesVisible(False, eRedraw.all)
        End If

    End Sub

    Private Sub SplitContainer1_SplitterMoved(ByVal sender As System.Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles SplitContainer1.SplitterMoved

        ' Both group boxes are stretched so their right edges follow the resized left panel.
        grpGraph.Width = SplitContainer1.Panel1.Width - grpGraph.Left

        grpRun.Width = SplitContainer1.Panel1.Width - grpRun.Left

    End Sub

    Private Sub tsmExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmExit.Click
        Me.Close()
    End Sub
    Private Sub tscRenameRunDescription_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tscRenameDataSourceDescription.Click

        RenameDataSource()

    End Sub

    Private Sub tscDeleteRunData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tscDeleteDataSource.Click
        DeleteRun()
    End Sub

    Private Sub tsmGraphTempDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tscDeleteGraphTemplate.Click

        DeleteGraph()

    End Sub

    Private Sub tsmSaveGraphTemplate_Click(ByVal sender As System.Object, _
                                            ByVal e As System.EventArgs) _
                                            Handles tsmSaveGraphTemplate.Click, tscSaveGraphTemplate.Click

        Dim dlgSave As SaveFileDialog
        Dim strInitialDirectory As String
        Dim pathParts() As String
        Dim u As Integer
        Dim strFilename, strFilepath As String

        ' Each level of the path is created in turn, so pathUser and pathUser plus the graph's app
        ' type folder both exist before the dialog opens; the method stops if either is missing
        ' afterwards.
        ReDim pathParts(1)
        pathParts(0) = pathUser
        pathParts(1) = AppInfo(Graph(glbGraphID).AppTypeID).AppType & "\"

        strInitialDirectory = ""
        For u = 0 To pathParts.GetUpperBound(0)
            strInitialDirectory &= pathParts(u)
            If Not System.IO.Directory.Exists(strInitialDirectory) Then _
                System.IO.Directory.CreateDirectory(strInitialDirectory)

            If Not System.IO.Directory.Exists(strInitialDirectory) Then
                MessageBox.Show("Path could not be created!" & nl & _
                                strInitialDirectory)
                Exit Sub
            End If
        Next u

        dlgSave = New SaveFileDialog
        dlgSave.Filter = "PLOTSY Graph Template (*.grt)|*.grt"
        dlgSave.FilterIndex = 0
        dlgSave.Title = "Save Graph Template"

        ' The "UnNamed" default is stored on the graph even if the dialog is cancelled afterwards.
        If Graph(glbGraphID).Name = "" Then Graph(glbGraphID).Name = "UnNamed"

        dlgSave.FileName = strInitialDirectory & FixFilename(Graph(glbGraphID).Name)

        If dlgSave.ShowDialog = Windows.Forms.DialogResult.OK Then
            If Not dlgSave.FileName.EndsWith(".grt") Then dlgSave.FileName &= ".grt"

            strFilename = System.IO.Path.GetFileName(dlgSave.FileName)
            strFilepath = System.IO.Path.GetFullPath(dlgSave.FileName)
            ' The full path minus the file name keeps the trailing separator: "C:\t\a.grt" gives
            ' the file name "a.grt" and the path "C:\t\".
            strFilepath = strFilepath.Substring(0, strFilepath.Length - strFilename.Length)

            ' The graph takes the chosen file's name without its extension, as SaveAsGraphTemplate
            ' does, so the saved Name line matches the file.
            Graph(glbGraphID).Name = strFilename.Substring(0, strFilename.Length - 4)
            Graph(glbGraphID).FileName = strFilename
            Graph(glbGraphID).Path = strFilepath

            ' Unlike tsSave_Click, only the template text is written here, with no data source.
            System.IO.File.WriteAllText( _
                dlgSave.FileName, _
                txtGraphTemplate(Graph(glbGraphID)))

        End If

        dlgSave.Dispose()

    End Sub

    Private Sub tscThemes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tscThemes.Click, tsmThemes.Click, butThemes.Click, tsbThemes.Click

        SelectThemeRow(Graph(glbGraphID))

        RefreshPagesVisible(False, eRedraw.all)

    End Sub

    Private Sub tscSeries_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tscSeries.Click, tsmSeries.Click, butSeries.Click, tsbSeries.Click

        ' A series change alters the graph layout, so the layout is recalculated here, which the
        ' theme handler above does not do.
        SelectSeries(Graph(glbGraphID))

        CalcGraphLayout(curLayoutID, glbGraphID, chkGraphOnly.Checked, eMode.screen)

        RefreshPagesVisible(False, eRedraw.all)

    End Sub

    Private Sub lstGraphTemplate_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstGraphTemplate.MouseDown

        If e.Button = Windows.Forms.MouseButtons.Right Then

            ' A right-click selects the item under the cursor so that the context menu acts on it.
            ' Off any item, IndexFromPoint gives -1 and the selection is cleared.
            lstGraphTemplate.SelectedIndex = lstGraphTemplate.IndexFromPoint(e.Location)

        End If

    End Sub


    Private Sub lstDataSource_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstDataSource.MouseDown

        Dim curIndex As Integer
        Dim mvCancel As Boolean
        Dim i As Integer


        If e.Button = Windows.Forms.MouseButtons.Right Then

            curIndex = lstDataSource.IndexFromPoint(e.Location)

            mvCancel = False

            ' In this multi-select list, right-clicking an item that is already selected keeps the
            ' whole selection. Right-clicking any other item replaces the selection with that
            ' item.
            For i = 0 To lstDataSource.SelectedIndices.Count - 1
                If lstDataSource.SelectedIndices(i) = curIndex Then mvCancel = True : Exit For
            Next i

            If mvCancel = False Then
                lstDataSource.SelectedIndices.Clear()
                lstDataSource.SelectedIndex = lstDataSource.IndexFromPoint(e.Location)
            End If

        End If

    End Sub


    ''' <summary>
    ''' Imports every file with one text template. The template is chosen from the first file's
    ''' extension, shown in frmImport where the user can change it, and then applied to every file.
    ''' The local curDataSource hides the form-level field of the same name.
    ''' </summary>
    Private Function ImportFiles(ByVal Filenames() As String) As clsDataSource()

        Dim curDataSource() As clsDataSource
        Dim idx As Integer
        Dim extArray() As String
        Dim ext As String
        Dim cTemplate As clsTextTemplate
        Dim Filename As String
        Dim frm As frmImport

        cTextFile = New clsTextFile
        cTextFile.cTemplate = Nothing

        idx = -1

        'Incase multiple datasources are imported find and load template to use
        ReDim curDataSource(Filenames.GetUpperBound(0))

        ' When the name has no dot, LastIndexOf returns -1 and the whole name becomes the
        ' extension.
        ext = Filenames(0).Substring(Filenames(0).LastIndexOf(".") + 1)

        For u = 0 To cTextTemplates.GetUpperBound(0)
            If cTextTemplates(u).Extention <> "" Then
                ' Extention holds a comma-separated list compared without case, so "run.CSV"
                ' matches a template listing "txt,csv". The first template that matches, in array
                ' order, is used.
                extArray = cTextTemplates(u).Extention.Split(",")
                For Each e In extArray
                    If String.Compare(ext, e, True) = 0 Then
                        cTextFile.cTemplate = cTextTemplates(u)
                        Exit For
                    End If
                Next e
                If cTextFile.cTemplate IsNot Nothing Then Exit For
            End If
        Next u

        ' When no extension matches, the first template is the fallback.
        If cTextFile.cTemplate Is Nothing Then cTextFile.cTemplate = cTextTemplates(0)

        frm = New frmImport

        ' Only the first file is loaded before the dialog, so the import preview shows that file's
        ' lines.
        LoadTxtFile(Filenames(0), False)

        If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
            cTemplate = cTextFile.cTemplate

            For Each Filename In Filenames
                LoadTxtFile(Filename, False)
                ' The template chosen in the dialog is applied again after each load, so every
                ' file is read with it.
                cTextFile.cTemplate = cTemplate
                idx += 1
                curDataSource(idx) = ImportFile(Nothing, lstDataSource)
                If curDataSource(idx) Is Nothing Then
                    ' A failed import gives up its slot. With three files where the second fails,
                    ' slots 0 and 1 end up filled and idx is 1.
                    idx -= 1
                End If
            Next Filename
        End If

        frm.Dispose()

        ' The array is trimmed to the successful imports. After a cancel, idx stays -1 and the
        ' result is an empty array, which the caller's For Each simply skips.
        ReDim Preserve curDataSource(idx)

        Return curDataSource

    End Function

    Private Sub tsmImportData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmImportData.Click, tscImportData.Click, tsbImportData.Click

        Dim dlgOpen As OpenFileDialog
        Dim curDataSource() As clsDataSource
        Dim dSource As clsDataSource

        dlgOpen = New OpenFileDialog

        dlgOpen.Filter = "Text Files|*.txt;*.csv;*.cst;*.sum;*.dat|All Files|*.*"
        dlgOpen.Multiselect = True
        dlgOpen.InitialDirectory = pathImport

        If dlgOpen.ShowDialog() = Windows.Forms.DialogResult.OK Then
            curDataSource = ImportFiles(dlgOpen.FileNames)

            ' In the multi-select list, setting SelectedItem adds each imported source to the
            ' selection.
            For Each dSource In curDataSource
                lstDataSource.SelectedItem = dSource
            Next dSource

        End If

        dlgOpen.Dispose()

    End Sub

    Private Sub GraphFromClipboardToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GraphFromClipboardToolStripMenuItem.Click

        ' The clipboard's lines go through the import dialog and ImportFile as a file's lines do,
        ' with the fallback template of ImportFiles; each paste gets a name of its own.
        cTextFile = New clsTextFile
        cTextFile.cTemplate = cTextTemplates(0)
        cTextFile.FromClipboard = True
        cTextFile.File = "Clipboard " & (lstDataSource.Items.Count + 1).ToString
        ' Trailing line breaks are trimmed so there is no empty last row. The text is then split
        ' on either CRLF or LF: "a" CRLF "b" LF gives the rows "a" and "b". With three items
        ' already in the list, the paste is named "Clipboard 4".
        cTextFile.DataRows = Clipboard.GetText.TrimEnd(ControlChars.Cr, ControlChars.Lf).Split({vbCrLf, vbLf}, StringSplitOptions.None)

        Dim frm As New frmImport
        If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then lstDataSource.SelectedItem = ImportFile(Nothing, lstDataSource)
        frm.Dispose()

    End Sub

    Private Sub UpdateMonitoring()

        Dim idx As Integer

        ' An active monitor is always torn down and rebuilt, so changes to its folder, filter or
        ' event flags take effect. An inactive monitor is only torn down.
        For idx = 0 To cMonitor.GetUpperBound(0)

            With cMonitor(idx)
                If .IsMonitoring Then
                    If .fsw IsNot Nothing Then WatchDisable(cMonitor(idx))
                    WatchEnable(cMonitor(idx))
                Else
                    WatchDisable(cMonitor(idx))
                End If
            End With

        Next idx

        ShowMonitorColumn = HasMultipleDatasources()

    End Sub

    ''' <summary>
    ''' Optionally loads the files already in the folder that match the filter, then starts a
    ''' watcher for new changes. Files are read through GetDataSource and LoadDataSource when the
    ''' monitor has no input template, and through the template import otherwise.
    ''' </summary>
    Private Sub WatchEnable(ByRef cMon As clsMonitor)

        Dim file As String
        Dim dSource As clsDataSource

        With cMon
            If .LoadExisting Then
                For Each file In System.IO.Directory.GetFiles(cMon.Folder, cMon.Filter)
                    If .cInputTemplate Is Nothing Then
                        dSource = GetDataSource(file, lstDataSource, cMon)

                        LoadDataSource(dSource)
                    Else
                        ImportWatch(file, cMon)
                    End If
                Next file
            End If

            .fsw = New System.IO.FileSystemWatcher(cMon.Folder, cMon.Filter)
            ' With SynchronizingObject set to the form, watcher events run on the UI thread, so
            ' the handlers can change lstDataSource directly.
            .fsw.SynchronizingObject = Me
            .fsw.NotifyFilter = IO.NotifyFilters.LastWrite Or IO.NotifyFilters.FileName

            ' Handlers are attached only for the events the monitor asks for. The error handler is
            ' always attached.
            If .OnCreate Then AddHandler .fsw.Created, AddressOf watch_Created
            If .OnDelete Then AddHandler .fsw.Deleted, AddressOf watch_delete
            If .OnRename Then AddHandler .fsw.Renamed, AddressOf watch_Rename
            If .OnModify Then AddHandler .fsw.Changed, AddressOf watch_Changed

            AddHandler .fsw.Error, AddressOf watch_error

            .fsw.EnableRaisingEvents = True
        End With

    End Sub

    Private Sub WatchDisable(ByRef cMon As clsMonitor)

        Dim i As Integer

        With cMon
            If .fsw IsNot Nothing Then
                ' Events are stopped before the handlers are removed, so no event arrives halfway
                ' through teardown.
                .fsw.EnableRaisingEvents = False

                If .OnCreate Then RemoveHandler .fsw.Created, AddressOf watch_Created
                If .OnDelete Then RemoveHandler .fsw.Deleted, AddressOf watch_delete
                If .OnRename Then RemoveHandler .fsw.Renamed, AddressOf watch_Rename
                If .OnModify Then RemoveHandler .fsw.Changed, AddressOf watch_Changed

                RemoveHandler .fsw.Error, AddressOf watch_error

                ' The loop runs backwards so that RemoveAt does not shift items it has not checked
                ' yet. Only the sources this monitor owns are removed.
                For i = lstDataSource.Items.Count - 1 To 0 Step -1
                    With DirectCast(lstDataSource.Items(i), clsDataSource)
                        If .cMonitor Is cMon Then lstDataSource.Items.RemoveAt(i)
                    End With
                Next i

                .fsw.Dispose()
                ' Clearing fsw marks the monitor as disabled for UpdateMonitoring, and GetMonitor
                ' no longer matches the old watcher.
                .fsw = Nothing

            End If
        End With
    End Sub

    Private Function GetMonitor(ByVal fsw As System.IO.FileSystemWatcher) As clsMonitor

        Dim idx As Integer

        For idx = 0 To cMonitor.GetUpperBound(0)
            ' Watchers are matched by reference. The result is Nothing once the monitor's watcher
            ' has been disabled.
            If cMonitor(idx).fsw Is fsw Then Return cMonitor(idx)
        Next

        Return Nothing

    End Function

    Private Sub watch_error(ByVal sender As Object, ByVal e As System.IO.ErrorEventArgs)

        Dim ex As Exception = e.GetException
        Dim cMon As clsMonitor = GetMonitor(DirectCast(sender, System.IO.FileSystemWatcher))

        If cMon Is Nothing Then
            MessageBox.Show("Error Monitoring folder: unknown " & vbNewLine & vbNewLine & ex.Message, "Error Monitoring Folder", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)

        Else
            MessageBox.Show("Error Monitoring folder: " & cMon.Name & vbNewLine & vbNewLine & cMon.Folder & vbNewLine & vbNewLine & ex.Message, "Error Monitoring " & cMon.Name, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)

            ' After an error the monitor is disabled and its sources leave the list. IsMonitoring
            ' is not changed, so the next UpdateMonitoring starts the monitor again.
            WatchDisable(cMon)
        End If

    End Sub


    Private Sub tsmMonitorFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmMonitorFolder.Click, tsbMonitorFolder.Click

        Dim frm As frmMonitor

        frm = New frmMonitor

        ' Any dialog result other than Cancel applies the monitor settings. The settings are
        ' written to monitor.dat whichever button closed the dialog.
        If frm.ShowDialog() <> Windows.Forms.DialogResult.Cancel Then
            UpdateMonitoring()
        End If

        frm.Dispose()

        SaveMonitor(pathUser, "monitor.dat")

    End Sub
    Private Sub watch_delete(ByVal sender As Object, ByVal e As System.IO.FileSystemEventArgs)

        Dim dSource As clsDataSource
        Dim cMon As clsMonitor

        cMon = GetMonitor(DirectCast(sender, System.IO.FileSystemWatcher))
        ' Only a source already in the list for this path and monitor is removed; a file the list
        ' does not know is ignored.
        dSource = GetDataSource(e.FullPath, lstDataSource, cMon)

        If dSource IsNot Nothing Then
            lstDataSource.Items.Remove(dSource)
            UpdateScroll()

            RefreshPagesVisible(False, eRedraw.all)
        End If

    End Sub

    Private Sub watch_Rename(ByVal sender As Object, ByVal e As System.IO.RenamedEventArgs)

        Dim dSource As clsDataSource
        Dim cMon As clsMonitor
        Dim idx As Integer

        cMon = GetMonitor(DirectCast(sender, System.IO.FileSystemWatcher))
        dSource = GetDataSource(e.OldFullPath, lstDataSource, cMon)

        If dSource IsNot Nothing Then
            ' Split at the last separator so Path keeps its trailing separator. "C:\data\a.txt"
            ' gives "C:\data\" and "a.txt".
            idx = e.FullPath.LastIndexOfAny({"\"c, "/"c})
            dSource.Path = e.FullPath.Substring(0, idx + 1)
            dSource.Filename = e.FullPath.Substring(idx + 1)

            ' The list is refreshed so it redraws the renamed source's text.
            lstDataSource.Refresh()

            RefreshPagesVisible(False, eRedraw.all)
        End If

    End Sub


    Private Sub watch_Changed(ByVal sender As Object, ByVal e As System.IO.FileSystemEventArgs)

        ' Both a changed file and a new file are imported again through the watcher overload of
        ' ImportWatch.
        ImportWatch(e.FullPath, DirectCast(sender, System.IO.FileSystemWatcher))

    End Sub

    Private Sub watch_Created(ByVal sender As Object, ByVal e As System.IO.FileSystemEventArgs)

        ImportWatch(e.FullPath, DirectCast(sender, System.IO.FileSystemWatcher))

    End Sub

    ''' <summary>
    ''' Finds the monitor that owns the watcher, optionally restores and raises the window, then
    ''' reloads the file as a known data source or imports it with the monitor's input template. The
    ''' selection is updated according to the monitor's mode. The result is Nothing if no monitor
    ''' owns the watcher or if the load gives nothing.
    ''' </summary>
    Private Function ImportWatch(ByVal fullPath As String, ByVal fsw As IO.FileSystemWatcher) As clsDataSource

        For idx As Integer = 0 To cMonitor.GetUpperBound(0)
            If cMonitor(idx).fsw Is fsw Then

                If cMonitor(idx).BringToFront Then
                    ' A minimized window is restored first, because bringing it to the front alone
                    ' would leave it minimized.
                    If Me.WindowState = FormWindowState.Minimized Then Me.WindowState = FormWindowState.Normal
                    Me.BringToFront()
                End If

                Dim dSource As clsDataSource = Nothing
                If cMonitor(idx).cInputTemplate Is Nothing Then
                    dSource = GetDataSource(fullPath, lstDataSource, cMonitor(idx))

                    LoadDataSource(dSource)
                Else
                    dSource = ImportWatch(fullPath, cMonitor(idx))
                End If

                If dSource IsNot Nothing Then
                    Select Case cMonitor(idx).eAutoSelected
                        Case eSelectionMode.none
                        Case eSelectionMode.addToSelection
                            lstDataSource.SelectedItem = dSource
                        Case eSelectionMode.replaceSelection
                            ' Replace mode clears the selection first; add mode relies on
                            ' SelectedItem adding to the selection.
                            lstDataSource.SelectedItems.Clear()
                            lstDataSource.SelectedItem = dSource
                    End Select
                    SelectDataSource()
                End If

                Return dSource

            End If
        Next idx

        Return Nothing

    End Function

    ''' <summary>
    ''' Imports one file with the monitor's input template through the shared cTextFile. It returns
    ''' Nothing when the monitor is Nothing or LoadTxtFile reports failure.
    ''' </summary>
    Private Function ImportWatch(ByVal filename As String, ByVal curmonitor As clsMonitor) As clsDataSource

        If curmonitor IsNot Nothing Then

            'Only considers single file not multiple data sources

            cTextFile = New clsTextFile
            cTextFile.cTemplate = Nothing

            ' The template is set only after a successful load, so ImportFile reads the monitor's
            ' template and not one left from an earlier import.
            If LoadTxtFile(filename, True) Then
                cTextFile.cTemplate = curmonitor.cInputTemplate

                Return ImportFile(curmonitor, lstDataSource)
            End If

        End If

        Return Nothing

    End Function
    Private Sub LoadScreenLayoutDefaults()

        Dim rgkValue As String

        ' Missing values read as "", which leaves each control unchanged. DisplayMode is stored as
        ' the integer of the enum, hence CInt.
        rgkValue = rgkPlotsy.GetValue("DisplayMode", "").ToString
        If rgkValue <> "" Then
            Select Case CInt(rgkValue)
                Case eDisplayMode.Full : optSingle.Checked = True
                Case eDisplayMode.Horizontal : optHorz.Checked = True
                Case eDisplayMode.Vertical : optVert.Checked = True
                Case eDisplayMode.Four : optFour.Checked = True
                Case eDisplayMode.Overlay : optOverlay.Checked = True
            End Select
        End If

        rgkValue = rgkPlotsy.GetValue("Layout", "").ToString
        ' The combos are restored by exact text; text that is not found gives -1 and no selection.
        If rgkValue <> "" Then cmbLayout.SelectedIndex = cmbLayout.FindStringExact(rgkValue)

        rgkValue = rgkPlotsy.GetValue("OverlayMode", "").ToString
        If rgkValue <> "" Then cmbOverlayMode.SelectedIndex = cmbOverlayMode.FindStringExact(rgkValue)

        ' Booleans are stored as strings and compared with "True". Option Compare Text makes that
        ' comparison ignore case.
        chkGraphOnly.Checked = (rgkPlotsy.GetValue("GraphOnly", Boolean.FalseString).ToString = Boolean.TrueString)

        chkScale.Checked = (rgkPlotsy.GetValue("Scale", Boolean.FalseString).ToString = Boolean.TrueString)

    End Sub

    Private Sub tsmSaveScreenLayoutDefaults_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmSaveScreenLayoutDefaults.Click

        ' These value names and formats match what LoadScreenLayoutDefaults reads back.
        rgkPlotsy.SetValue("DisplayMode", CInt(curDisplayMode))
        rgkPlotsy.SetValue("Layout", cmbLayout.Text)
        rgkPlotsy.SetValue("OverlayMode", cmbOverlayMode.Text)
        rgkPlotsy.SetValue("GraphOnly", chkGraphOnly.Checked)
        rgkPlotsy.SetValue("Scale", chkScale.Checked)

    End Sub

    Private Sub timStart_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timStart.Tick
        ' The timer is switched off first so that Startup runs only once. It fires only after the
        ' form's message loop is running.
        timStart.Enabled = False

        Startup()

    End Sub


End Class
