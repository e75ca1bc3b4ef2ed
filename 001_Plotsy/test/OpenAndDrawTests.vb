Imports System.Drawing
Imports System.IO
Imports Plotsy
Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' The jobs on the main form: data sources and graphs are opened, viewed, templated,
''' displayed, put out and styled. The data (test/data) is a Stand.tcl, two plots and a hand-over
''' .tdt written from LoadDataSource's and LoadColumns' formats, and a Stand.grt in
''' txtGraphTemplate's.
''' </summary>
Public Class OpenAndDrawTests

    ''' <summary>
    ''' A template and a data source dropped together load through LoadFile, as the command
    ''' line does; the source finds the template and its graph is drawn.
    ''' </summary>
    <Fact>
    Public Sub DroppedTemplateAndDataSourceDrawTheGraph()
        Dim folder = NewFolder("Stand.tcl", "Stand-plot1.tdt", "Stand-plot2.tdt", "Stand.grt")
        Dim f = ShowPlots(folder, "Stand-plot1.tdt")
        Try

            Dim g = Graph(glbGraphID)
            Assert.Equal("Volume and height", g.Name)
            Assert.Equal({"Volume", "Height"}, g.SerThm.Select(Function(s) s.YColName))
            Assert.Equal({-1, -1}, g.SerThm.Select(Function(s) s.ThemeColID))
            Assert.Equal({"m³/ha", "m"}, g.Axes.Skip(1).Select(Function(a) a.calcUnits))
            Assert.Equal(0.0, g.Axes(0).calcMin)
            Assert.Equal(50.0, g.Axes(0).calcMax)
            Assert.Equal("plot1.tdt - Plotsy", f.Text)
            Assert.True(CountPixels(pc(0).bt, Color.Blue) > 50 AndAlso CountPixels(pc(0).bt, Color.Red) > 50)

            ' File > Open Data Source selects what it opens, so its graph is drawn too.
            Answer(FileDialogAnswer(Path.Combine(folder, "Stand-plot2.tdt")))
            f.tsmOpenDataSource.PerformClick()
            Assert.Equal("plot2.tdt", f.lstDataSource.SelectedItems.Cast(Of Object).Last.ToString)
        Finally
            ClosePlotsy(f)
        End Try
    End Sub

    ''' <summary>
    ''' The hand-over from 002: a .tcl and a .tdt written into Plotsy's watched temp folder
    ''' are loaded, selected and drawn. A source opened from a file is already listed, which the
    ''' monitor column count must pass over.
    ''' </summary>
    <Fact>
    Public Sub GraphWrittenIntoTheWatchedTempFolderIsDrawn()
        Dim folder = NewFolder("Stand.tcl", "Stand-plot1.tdt", "Stand.grt", "Stand-handover.tdt")
        Dim f = ShowPlots(folder, "Stand-plot1.tdt")
        Try
            AddTempMonitor()
            Call_(f, "UpdateMonitoring")

            Dim temp = cMonitor(0).Folder
            File.Copy(Path.Combine(folder, "Stand.tcl"), Path.Combine(temp, "Stand.tcl"), True)
            File.Copy(Path.Combine(folder, "Stand-handover.tdt"), Path.Combine(temp, "handover.tdt"), True)
            Dim until = Now.AddSeconds(10)
            Do While Now < until AndAlso Not (curDataSource.Length = 1 AndAlso curDataSource(0).Filename = "handover.tdt")
                Application.DoEvents()
            Loop

            Assert.Equal("Handed-over plot - Plotsy", f.Text)
            Assert.Equal(2, f.lstDataSource.Items.Count)
            Assert.Equal(170.0, curDataSource(0).Data(1, 3))
            Assert.True(CountPixels(pc(0).bt, Color.Blue) > 50)
        Finally
            ClosePlotsy(f)
        End Try
    End Sub

    ''' <summary>
    ''' View Data Source shows the grid, header and run information; the source is renamed
    ''' through gInputBox and deleted from the list.
    ''' </summary>
    <Fact>
    Public Sub DataSourceIsViewedRenamedAndDeleted()
        Dim folder = NewFolder("Stand.tcl", "Stand-plot1.tdt", "Stand.grt")
        Dim f = ShowPlots(folder, "Stand-plot1.tdt")
        Try

            f.tsmViewDataSource.PerformClick()
            Dim view = Application.OpenForms.OfType(Of frmData).Single
            Assert.True(view.MenuStrip1.Visible AndAlso view.MenuStrip1.Bottom <= view.ToolStripContainer1.Top)
            Assert.Equal({"Age (yr)", "Volume (m³/ha)", "Height (m)", "Species"}, view.grdData.Columns.Cast(Of DataGridViewColumn).Select(Function(c) c.HeaderText))
            Assert.Equal(6, view.grdData.Rows.Count)
            Assert.Equal("--", view.grdData.Rows(4).Cells(1).Value)
            Assert.Equal("Hw", view.grdData.Rows(2).Cells(3).Value)
            Assert.StartsWith("Plot one, made for the tests", view.txtHeader.Text)
            Assert.Equal({"Site index|20", "Region|Coast"}, view.lstRunInfo.Items.Cast(Of String))
            view.Close()

            Answer(Sub(dlg)
                       CType(dlg, frmInput).txtText.Text = "Renamed plot"
                       Press("OK")(dlg)
                   End Sub)
            f.tscRenameDataSourceDescription.PerformClick()
            Assert.Equal("Renamed plot", f.lstDataSource.Items(0).ToString)
            Assert.Equal("Renamed plot - Plotsy", f.Text)

            f.tscDeleteDataSource.PerformClick()
            Assert.Equal(0, f.lstDataSource.Items.Count)
            Assert.Equal("{No Data Source} - Plotsy", f.Text)
        Finally
            ClosePlotsy(f)
        End Try
    End Sub

    ''' <summary>
    ''' A source with no template starts a new graph through the series picker; the
    ''' template editor's changes stay on OK and are undone on Cancel; Save Graph Template writes
    ''' them to Documents\Plotsy\Stand\, from where the template loads again; then it is deleted.
    ''' </summary>
    <Fact>
    Public Sub NewGraphIsEditedSavedAsTemplateAndDeleted()
        Dim folder = NewFolder("Stand.tcl", "Stand-plot1.tdt")
        Dim saved = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "Plotsy", "Stand")
        If Directory.Exists(saved) Then Directory.Delete(saved, True)
        Dim f = StartPlotsy()
        Try
            Answer(Sub(dlg)
                       Dim picker = CType(dlg, frmColumns)
                       picker.lstColumns.SelectedItem = picker.lstColumns.Items.Cast(Of Object).First(Function(c) c.ToString = "Height")
                       picker.cmdAdd.PerformClick()
                       Press("OK")(dlg)
                   End Sub)
            DropFiles(f, Path.Combine(folder, "Stand-plot1.tdt"))
            Assert.Equal({"Height"}, Graph(glbGraphID).SerThm.Select(Function(s) s.YColName))

            Answer(Sub(dlg)
                       Dim editor = CType(dlg, frmEditTemplate)
                       editor.lstSeries.SelectedIndex = 0
                       editor.cmbYPos.SelectedIndex = editor.cmbYPos.FindStringExact("Volume")
                       Named(dlg, "txtGraphTitle").Text = "Edited title"
                       Press("OK")(dlg)
                   End Sub)
            f.tsmEditGraphType.PerformClick()
            Answer(Sub(dlg)
                       Named(dlg, "txtGraphTitle").Text = "Not kept"
                       Press("Cancel")(dlg)
                   End Sub)
            f.tsmEditGraphType.PerformClick()
            Assert.Equal("Edited title", Graph(glbGraphID).TitleText)

            Answer(FileDialogAnswer("Mine"))
            f.tsmSaveGraphTemplate.PerformClick()
            Assert.Equal({"frmColumns", "frmEditTemplate", "frmEditTemplate", "DialogForm"}, Answered)
            Assert.Equal(saved & Path.DirectorySeparatorChar, Graph(glbGraphID).Path)
            Assert.Equal("Mine", Graph(glbGraphID).Name)
            Dim id = LoadGraphTemplate(Path.Combine(saved, "Mine.grt"))
            Dim reloaded = Graph(id)
            Assert.Equal("Mine", reloaded.Name)
            Assert.Equal("Edited title", reloaded.TitleText)
            Assert.Equal({"Volume"}, reloaded.SerThm.Select(Function(s) s.YColName))

            Call_(f, "RefreshGraph", 1)
            f.tscDeleteGraphTemplate.PerformClick()
            Assert.Equal(1, Graph.Length)
            Assert.DoesNotContain(reloaded, Graph)
        Finally
            ClosePlotsy(f)
        End Try
    End Sub

    ''' <summary>
    ''' Save Graph writes a .gph; in a new session it opens
    ''' from File > Recent Files with its own template, no series dialog, and draws the same plot.
    ''' </summary>
    <Fact>
    Public Sub SavedGraphOpensFromRecentFilesAndDrawsTheSame()
        Dim folder = NewFolder("Stand.tcl", "Stand-plot1.tdt", "Stand.grt")
        Dim saved = Path.Combine(folder, "saved.gph")
        Dim f = ShowPlots(folder, "Stand-plot1.tdt")
        Dim before As Bitmap
        Try
            before = PlotArea()
            Answer(FileDialogAnswer(saved))
            f.tsmSaveGraph.PerformClick()
        Finally
            ClosePlotsy(f)
        End Try

        f = StartPlotsy()
        Try
            Call_(f, "tsRecentFiles_DropDownOpening", f.tsmRecentFiles, EventArgs.Empty)
            Assert.Equal("1 " & saved, f.tsmRecentFiles.DropDownItems(0).Text)
            f.tsmRecentFiles.DropDownItems(0).PerformClick()

            Assert.Empty(Answered)
            Assert.Equal("saved.gph - Plotsy", f.Text)
            Assert.Equal("Volume and height", Graph(glbGraphID).Name)
            Dim after = PlotArea()
            Assert.Equal(before.Size, after.Size)
            For x = 0 To before.Width - 1
                For y = 0 To before.Height - 1
                    Assert.Equal(before.GetPixel(x, y), after.GetPixel(x, y))
                Next
            Next
        Finally
            ClosePlotsy(f)
        End Try
    End Sub

    ''' <summary>
    ''' Saving the data source writes a lookup column's missing value as "--", also where the
    ''' column's first value was missing.
    ''' </summary>
    <Fact>
    Public Sub SavedDataSourceWritesMissingLookupValues()
        Dim folder = NewFolder("Stand.tcl", "Stand-plot1.tdt", "Stand.grt")
        Dim plot = Path.Combine(folder, "Stand-plot1.tdt")
        File.WriteAllText(plot, File.ReadAllText(plot).Replace("0" & vbTab & "0" & vbTab & "0" & vbTab & "Fd", "0" & vbTab & "0" & vbTab & "0" & vbTab & "--"))
        Dim saved = Path.Combine(folder, "saved.tdt")
        Dim f = ShowPlots(folder, "Stand-plot1.tdt")
        Try
            Answer(FileDialogAnswer(saved, "Data Source"))
            f.tsmSaveGraph.PerformClick()
            Dim rows = File.ReadAllLines(saved).SkipWhile(Function(l) l <> "*Data").ToArray
            Assert.Equal("0" & vbTab & "0" & vbTab & "0" & vbTab & "--", rows(1))
            Assert.Equal("10" & vbTab & "20.5" & vbTab & "5.1" & vbTab & "Fd", rows(2))
        Finally
            ClosePlotsy(f)
        End Try
    End Sub

    ''' <summary>
    ''' With two sources the single view pages with the scroll bar; the split views draw a
    ''' pane each, overlay one; graph only sizes the pane to the graph; same scale gives both pages
    ''' the axes of all sources; the toolbar hides; the screen layout defaults come back at the next
    ''' start.
    ''' </summary>
    <Fact>
    Public Sub DisplayModesPagesAndSavedScreenLayout()
        Dim folder = NewFolder("Stand.tcl", "Stand-plot1.tdt", "Stand-plot2.tdt", "Stand.grt")
        Dim f = ShowPlots(folder, "Stand-plot1.tdt", "Stand-plot2.tdt")
        Try
            Assert.Equal("{Multiple Data Sources} - Plotsy", f.Text)
            Assert.True(f.sclPage.Enabled)
            Dim page1 = PlotArea()
            f.sclPage.Value = 1
            Assert.NotEqual(CountPixels(page1, Color.Blue), CountPixels(PlotArea(), Color.Blue))

            f.sclPage.Value = 0
            f.optVert.Checked = True
            Assert.True(CountPixels(pc(0).bt, Color.Blue) > 50 AndAlso CountPixels(pc(1).bt, Color.Blue) > 50)
            Assert.Equal(30.0, Graph(glbGraphID).Axes(0).calcMax)
            f.chkScale.Checked = True
            Assert.Equal(50.0, Graph(glbGraphID).Axes(0).calcMax)

            f.optFour.Checked = True
            Assert.True(pc(3).Visible AndAlso pc(0).Width < f.picMain.Width \ 2)
            f.optOverlay.Checked = True
            Assert.False(pc(1).Visible Or f.sclPage.Enabled)
            Assert.Equal("Line Types", f.cmbOverlayMode.Text)
            f.optSingle.Checked = True
            f.chkGraphOnly.Checked = True
            Assert.Equal(7800 / 7500, pc(0).Width / pc(0).Height, 1)

            f.mnuViewToolbar.PerformClick()
            Assert.False(f.mnuToolStrip.Visible)

            f.optVert.Checked = True
            f.tsmSaveScreenLayoutDefaults.PerformClick()
        Finally
            ClosePlotsy(f)
        End Try

        f = StartPlotsy()
        Try
            Assert.True(f.optVert.Checked AndAlso f.chkScale.Checked AndAlso f.chkGraphOnly.Checked)
            Assert.Equal("Landscape", f.cmbLayout.Text)
        Finally
            ClosePlotsy(f)
            For Each v In {"DisplayMode", "Layout", "OverlayMode", "GraphOnly", "Scale"}
                rgkPlotsy.DeleteValue(v, False)
            Next
        End Try
    End Sub

    ''' <summary>
    ''' Printing gives one page for each selected source (the pages go through the
    ''' document's PrintPage handler onto bitmaps, as no printer is installed here); the graph is
    ''' copied as an image and exported as PNG.
    ''' </summary>
    <Fact>
    Public Sub PrintGivesAPagePerSourceAndGraphIsCopiedAndExported()
        Dim folder = NewFolder("Stand.tcl", "Stand-plot1.tdt", "Stand-plot2.tdt", "Stand.grt")
        Dim f = ShowPlots(folder, "Stand-plot1.tdt", "Stand-plot2.tdt")
        Try

            Clipboard.Clear()
            f.tsmCopy.PerformClick()
            Assert.True(Clipboard.ContainsImage())

            Dim png = Path.Combine(folder, "graph.png")
            Answer(FileDialogAnswer(png, "PNG"))
            f.tsmExportGraph.PerformClick()
            Using img = Image.FromFile(png)
                Assert.Equal(Imaging.ImageFormat.Png, img.RawFormat)
                Assert.Equal(pc(0).bt.Size, img.Size)
            End Using

            ' IsPreview, so PrintPage reads no printer margins. libgdiplus drops the page scale
            ' when the drawing resets its transform, so a page is drawn one pixel to a thousandth
            ' of an inch, and its legend (x 8500 to 10500, y 500 to 1400) is read.
            f.docPrint.PrintController = New Printing.PreviewPrintController
            Field(f, "glbCurPage").SetValue(f, -1)
            Dim legends As New List(Of Bitmap)
            Dim more = True
            Do While more
                Using page As New Bitmap(10600, 1400), gr = Graphics.FromImage(page)
                    Dim ev As New Printing.PrintPageEventArgs(gr, New Rectangle(0, 0, 1100, 850), New Rectangle(0, 0, 1100, 850), New Printing.PageSettings)
                    Call_(f, "pd_PrintPage", f.docPrint, ev)
                    more = ev.HasMorePages
                    legends.Add(page.Clone(New Rectangle(8500, 500, 2000, 900), page.PixelFormat))
                End Using
            Loop
            Assert.Equal(2, legends.Count)
            Assert.All(legends, Sub(p) Assert.True(CountPixels(p, Color.Blue) > 50))
        Finally
            ClosePlotsy(f)
        End Try
    End Sub

    ''' <summary>
    ''' In Edit Styles a colour is added and a line style edited through frmLineStyle; OK
    ''' saves them to the program folder's style.txt, which loads them back. About shows the
    ''' version; Help asks for Plotsy.chm in the program folder.
    ''' </summary>
    <Fact>
    Public Sub StylesAreEditedAndSavedToStyleTxt()
        Dim folder = NewFolder()
        Dim f = StartPlotsy()
        Try
            Assert.Equal(pathProg & "Plotsy.chm", f.hlp.HelpNamespace)
            f.tsmHelpContents.PerformClick()
            Answer(Press("OK"))
            f.tsmAbout.PerformClick()

            pathProg = folder & Path.DirectorySeparatorChar
            Answer(Sub(dlg)
                       Dim styles = CType(dlg, frmStyle)
                       styles.cmdColorAdd.PerformClick()
                       CType(Named(dlg, "lstLineStyles"), ListBox).SelectedIndex = LookupLineStyleID("Line2")
                       styles.cmdLineStyleEdit.PerformClick()
                       Press("OK")(dlg)
                   End Sub)
            Answer(Sub(dlg)
                       CType(dlg, frmInput).txtText.Text = "Highlight"
                       Press("OK")(dlg)
                   End Sub)
            Answer(Sub(dlg)
                       Dim lineStyle = CType(dlg, frmLineStyle)
                       lineStyle.cmbLineStyle.SelectedIndex = Drawing2D.DashStyle.DashDot
                       lineStyle.numThickness.Value = 0.05D
                       Press("OK")(dlg)
                   End Sub)
            Answer(Press("Yes"))
            f.tsmEditStyles.PerformClick()
            Assert.Equal({"frmAbout", "frmStyle", "frmInput", "frmLineStyle", "MessageBoxForm"}, Answered)

            Colours = {} : Fonts = {} : LineStyle = {}
            LoadStyles(pathProg, "style.txt")
            Assert.Contains("Highlight", Colours.Select(Function(c) c.name))
            Dim line2 = LineStyle(LookupLineStyleID("Line2"))
            Assert.Equal("Line2", line2.name)
            Assert.Equal(Drawing2D.DashStyle.DashDot, CType(line2.LineTypeID, Drawing2D.DashStyle))
            Assert.Equal(50, line2.Thickness)
        Finally
            ClosePlotsy(f)
        End Try
    End Sub

    ''' <summary>The drawn plot area (CL.drw) of the first pane.</summary>
    Private Function PlotArea() As Bitmap
        Return pc(0).bt.Clone(New Rectangle(CInt(CL.drw.x / CL.scale), CInt(CL.drw.y / CL.scale), CInt(CL.drw.wd / CL.scale), CInt(CL.drw.ht / CL.scale)), pc(0).bt.PixelFormat)
    End Function

End Class
