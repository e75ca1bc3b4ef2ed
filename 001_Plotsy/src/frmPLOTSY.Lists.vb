' Handles the main form's list boxes, display options, export, recent-file and help commands, and
' sends each change through recalculation and redraw. Selecting data sources fills the form's
' curDataSource array and gives each source a graph template. Selecting a template marks it as
' most recently used and binds the matching selected sources to it. Layout changes call
' CalcPageLayout, then CalcGraphLayout, then RefreshPagesVisible, which draws up to NumGraphs
' pages from the scroll position into one bitmap. Option Compare Text makes the = and <> string
' tests here, such as the ViewColStr matches and the control-name Select Case, case-insensitive.
Option Compare Text

Partial Public Class frmPLOTSY
  Inherits System.Windows.Forms.Form

  ''' <summary>
  ''' Owner-draws a template row, greying templates whose AppTypeID differs from the first selected
  ''' data source, or every row when no source is selected; otherwise the row is white when selected
  ''' and black when not.
  ''' </summary>
  Private Sub lstGraphTemplate_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles lstGraphTemplate.DrawItem

    Dim FGcolBrush As Brush
    Dim FGcolPen As Pen
    Dim AppTypeName As String
    Dim AppTypeW As Integer
    Dim tmpGraph As clsGraph

    ' The background is painted before the index test, so an empty list still clears its area.
    e.DrawBackground()

    If e.Index = -1 Then Exit Sub

    tmpGraph = Graph(e.Index)

    If curDataSource.GetUpperBound(0) = -1 Then
      FGcolPen = Pens.LightGray
      FGcolBrush = Brushes.LightGray
    ElseIf Graph(e.Index).AppTypeID <> curDataSource(0).AppTypeID Then
      FGcolPen = Pens.LightGray
      FGcolBrush = Brushes.LightGray
    ElseIf CBool(e.State And DrawItemState.Selected) Then
      FGcolPen = Pens.White
      FGcolBrush = Brushes.White
    Else
      FGcolPen = Pens.Black
      FGcolBrush = Brushes.Black
    End If

    AppTypeW = 0
    AppTypeName = "???"
    If tmpGraph.AppTypeID <> -1 Then
      AppTypeName = AppInfo(tmpGraph.AppTypeID).AppType
    End If

    e.Graphics.DrawString(tmpGraph.ToString, e.Font, FGcolBrush, New RectangleF(e.Bounds.X + AppTypeW, e.Bounds.Y, e.Bounds.Width - AppTypeW, e.Bounds.Height))

    e.DrawFocusRectangle()

    tmpGraph = Nothing

  End Sub

  Private Sub lstGraphTemplate_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstGraphTemplate.SelectedIndexChanged
    ' A non-empty Tag suppresses the handler, so code that sets the Tag can change the selection
    ' without selecting a template.
    If lstGraphTemplate.Tag.ToString <> "" Then Exit Sub
    SelectGraphTemplate(lstGraphTemplate.SelectedIndex)
  End Sub

  Private Sub cmbLayout_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLayout.SelectedIndexChanged
    ' Page layout must be computed before graph layout, and both before the redraw that reads the
    ' pc page slots.
    curLayoutID = cmbLayout.SelectedIndex
    CalcPageLayout(curLayoutID, 0, 0)
    CalcGraphLayout(curLayoutID, glbGraphID, chkGraphOnly.Checked, eMode.screen)
    RefreshPagesVisible()
  End Sub

  Private Sub DeleteGraph()

    Dim tmpGrpID As Integer
    Dim i As Integer
    Dim tmpDS As clsDataSource

    tmpGrpID = lstGraphTemplate.SelectedIndex
    If tmpGrpID = -1 Then Exit Sub

    ' Shifts later templates down one slot over the deleted one; for example, deleting index 1 of
    ' 4 copies 2 into 1 and 3 into 2, and the ReDim then drops the now-duplicate last slot.
    For i = lstGraphTemplate.SelectedIndex To lstGraphTemplate.Items.Count - 2
      Graph(i) = Graph(i + 1)
    Next i

    ReDim Preserve Graph(UBound(Graph) - 1)

    ' Data sources pointing at the deleted template lose it (-1), and those pointing past it move
    ' down one so they still name the same template, e.g. 3 becomes 2 after deleting 1.
    For i = 0 To lstDataSource.Items.Count - 1
      tmpDS = DirectCast(lstDataSource.Items(i), clsDataSource)
      If tmpDS.curGraphTemplateID = lstGraphTemplate.SelectedIndex Then
        tmpDS.curGraphTemplateID = -1
      ElseIf tmpDS.curGraphTemplateID > lstGraphTemplate.SelectedIndex Then
        tmpDS.curGraphTemplateID -= 1
      End If
      tmpDS = Nothing
    Next i

    ' Clamps the selection so deleting the last template selects the new last one, or -1 when none
    ' remain.
    If Graph.GetUpperBound(0) < tmpGrpID Then tmpGrpID = Graph.GetUpperBound(0)

    RefreshGraph(tmpGrpID)

    UpdateScroll()

    RefreshPagesVisible()

  End Sub

  Private Sub DeleteRun()

    lstDataSource.Items.Remove(lstDataSource.SelectedItem)
    UpdateScroll()
    RefreshPagesVisible()
  End Sub

  Private Sub RenameDataSource()

    Dim sresult As String
    Dim bCancel As Boolean
    Dim tmpDataSourceID As Integer

    If lstDataSource.SelectedIndex = -1 Then Exit Sub
    tmpDataSourceID = lstDataSource.SelectedIndex

    ' sresult is seeded with the current name and read back after gInputBox; the name changes only
    ' while bCancel stays False.
    With DirectCast(lstDataSource.Items(lstDataSource.SelectedIndex), clsDataSource)
      sresult = .ToString
      bCancel = False
      gInputBox("Rename Data Source", "Enter a new name for this Data Source:", sresult, bCancel)
      If bCancel = False Then .Name = sresult
      ' The rows are owner-drawn from ToString, so the list is redrawn to show the new name, and
      ' the pages are redrawn so the window title updates too.
      lstDataSource.Refresh()
      RefreshPagesVisible()
    End With

  End Sub

  Private Sub lstDataSource_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstDataSource.DoubleClick
    RenameDataSource()
  End Sub

  Private Sub lstDataSource_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles lstDataSource.DrawItem

    Dim FGcolBrush As Brush
    Dim FGcolPen As Pen
    Dim R As clsDataSource
    Dim CntColW As Integer
    Dim CntColName As String

    e.DrawBackground()

    If e.Index = -1 Then Exit Sub

    R = DirectCast(lstDataSource.Items(e.Index), clsDataSource)

    If CBool(e.State And DrawItemState.Selected) Then
      FGcolPen = Pens.White
      FGcolBrush = Brushes.White
    Else
      FGcolPen = Pens.Black
      FGcolBrush = Brushes.Black
    End If

    CntColW = 0
    CntColName = ""
    ' The optional monitor column is 75 pixels times scl wide (112 at a scl of 1.5); its text gets
    ' 5 pixels less to leave a gap, and the source name is shifted right by the full width.
    If ShowMonitorColumn Then
      CntColW = CInt(75 * scl)
      If Not (R.cMonitor Is Nothing) Then
        CntColName = R.cMonitor.Name
      End If

      e.Graphics.DrawString(CntColName, e.Font, FGcolBrush, New RectangleF(e.Bounds.X + 1, e.Bounds.Y, CntColW - 5, e.Bounds.Height))
    End If

    e.Graphics.DrawString(R.ToString, e.Font, FGcolBrush, New RectangleF(e.Bounds.X + CntColW, e.Bounds.Y, e.Bounds.Width - CntColW, e.Bounds.Height))

    e.DrawFocusRectangle()

    R = Nothing

  End Sub

  Private Sub SetDataSourceCurGraphTemplate(ByVal curDataSource As clsDataSource)

    Dim i As Integer
    Dim tmpRunDT As Long

    ' Chooses the matching template with the highest OrderUsed, the most recently selected one;
    ' for example, matches with OrderUsed 5 at index 0 and 9 at index 2 give 2. Starting at -1
    ' lets any used template win, ties keep the lower index, and with no match the source's
    ' current ID is left unchanged.
    tmpRunDT = -1
    For i = 0 To Graph.GetUpperBound(0)
      If Graph(i).AppTypeID = curDataSource.AppTypeID And Graph(i).ViewColStr = curDataSource.ViewColStr And Graph(i).OrderUsed > tmpRunDT Then
        tmpRunDT = Graph(i).OrderUsed
        curDataSource.curGraphTemplateID = i
      End If
    Next i

  End Sub

  Private Function HasMultipleDatasources() As Boolean

    Dim tmpCount As Integer
    Dim R As clsDataSource
    Dim i As Integer

    ' tmpCount on each monitor is a scratch counter, so it is reset before the data sources are
    ' tallied against their monitors.
    For i = 0 To cMonitor.GetUpperBound(0)
      cMonitor(i).tmpCount = 0
    Next i

    For Each R In lstDataSource.Items
      If R.cMonitor IsNot Nothing Then R.cMonitor.tmpCount += 1
    Next R

    tmpCount = 0
    ' Counts monitors that own a data source or are monitoring; for example, one monitor with
    ' three sources plus another monitoring with none gives 2, so the result is True.
    For i = 0 To cMonitor.GetUpperBound(0)
      If cMonitor(i).tmpCount > 0 Or cMonitor(i).IsMonitoring Then
        tmpCount += 1
      End If
    Next i

    Return (tmpCount > 1)

  End Function

  Private Sub SelectDataSource()

    Dim tmpDataID As Integer
    Dim i As Integer

    ' The array is rebuilt in selection order; no selection gives an empty array with upper bound
    ' -1, which the rest of the form reads as "no data source".
    ReDim curDataSource(lstDataSource.SelectedItems.Count - 1)
    For tmpDataID = 0 To curDataSource.GetUpperBound(0)
      curDataSource(tmpDataID) = DirectCast(lstDataSource.SelectedItems(tmpDataID), clsDataSource)
    Next tmpDataID

    If curDataSource.GetUpperBound(0) = -1 Then
      RefreshPagesVisible()
      Exit Sub
    End If

    ' A first source with no app type stops here, before templates are bound or buttons are
    ' re-enabled.
    If curDataSource(0).AppTypeID = -1 Then Exit Sub

    lstGraphTemplate.DataSource = Graph
    lstGraphTemplate.Refresh()

    ' Only sources with no template get one picked, so an existing choice is kept.
    For tmpDataID = 0 To curDataSource.GetUpperBound(0)
      If curDataSource(tmpDataID).curGraphTemplateID = -1 Then
        SetDataSourceCurGraphTemplate(curDataSource(tmpDataID))
      End If
    Next tmpDataID

    If curDataSource(0).curGraphTemplateID = -1 Then
      CreateNewCustomGraph()
    Else
      glbGraphID = curDataSource(0).curGraphTemplateID

      ' When the template has a default theme column but no series themes yet, one series theme is
      ' built per lookup word of that column (three words give SerThm(0) to SerThm(2)), then Y
      ' axes are set and pruned.
      If Graph(glbGraphID).defThemeColID <> -1 Then
        If Graph(glbGraphID).SerThm.GetUpperBound(0) = -1 Then
          ReDim Graph(glbGraphID).SerThm(AppInfo(Graph(glbGraphID).AppTypeID).Lookup(Graph(glbGraphID).defThemeColID).Words.GetUpperBound(0))
          For i = 0 To AppInfo(Graph(glbGraphID).AppTypeID).Lookup(Graph(glbGraphID).defThemeColID).Words.GetUpperBound(0)
            Graph(glbGraphID).SerThm(i) = New clsSerThm
            AddTheme(Graph(glbGraphID).SerThm(i), Graph(glbGraphID).GraphType, Graph(glbGraphID).AppTypeID, Graph(glbGraphID).defThemeColID, Graph(glbGraphID).defYAxisColID, i)
            Graph(glbGraphID).SerThm(i).ThemeString = AppInfo(Graph(glbGraphID).AppTypeID).Lookup(Graph(glbGraphID).defThemeColID).Words(i)
          Next i
          SetYAxis(Graph(glbGraphID))
          RemoveUnusedYAxis(Graph(glbGraphID))
          Graph(glbGraphID).NewThemeWordsAdded = False
        ElseIf Graph(glbGraphID).NewThemeWordsAdded = True Then
          SelectThemeRow(Graph(glbGraphID))
        End If
      End If

      UpdateScroll()

      ' Setting SelectedIndex to the value it already has raises no SelectedIndexChanged, so the
      ' pages are redrawn directly; otherwise the event runs SelectGraphTemplate, which redraws.
      If lstGraphTemplate.SelectedIndex = curDataSource(0).curGraphTemplateID Then
        RefreshPagesVisible()
      Else
        lstGraphTemplate.SelectedIndex = curDataSource(0).curGraphTemplateID
      End If

    End If

    EnableButtons()

  End Sub

  Private Sub SelectGraphTemplate(ByVal tmpGraphID As Integer)

    ' This local curDataSource hides the form's array of the same name and holds the last selected
    ' source that matches the template.
    Dim curDataSource As clsDataSource
    Dim R As clsDataSource
    Dim tmpDataID As Integer
    Dim BarSeriesUsed As Boolean
    Dim SerID As Integer

    curDataSource = Nothing
    ' glbGraphID is cleared before the guards, so an empty selection or a template with no app
    ' type leaves no current graph.
    glbGraphID = -1
    If tmpGraphID = -1 Then Exit Sub
    If Graph(tmpGraphID).AppTypeID = -1 Then Exit Sub

    glbGraphID = tmpGraphID
    ' Each selection gets a higher OrderUsed, which SetDataSourceCurGraphTemplate uses to prefer
    ' the most recent template.
    GraphTemplateUseCount += 1
    Graph(glbGraphID).OrderUsed = GraphTemplateUseCount

    ' Every selected source with the same app type and view columns is bound to this template; the
    ' others keep theirs.
    For tmpDataID = 0 To lstDataSource.SelectedItems.Count - 1
      R = DirectCast(lstDataSource.SelectedItems(tmpDataID), clsDataSource)
      If R.AppTypeID = Graph(glbGraphID).AppTypeID And R.ViewColStr = Graph(glbGraphID).ViewColStr Then
        R.curGraphTemplateID = glbGraphID
        curDataSource = R
      End If
    Next tmpDataID

    ' With no matching source, no layout or redraw is done and only the buttons are updated.
    If Not (curDataSource Is Nothing) Then

      With Graph(glbGraphID)

        If .PromptForFields = True Then SelectSeries(Graph(glbGraphID))

        If .GraphType = eGraphType.BarSeries Then
          ' A bar-series template with no theme column takes the matched source's GraphThemeColID
          ' and, when that is set, its column name.
          If .defThemeColID = -1 Then
            .defThemeColID = curDataSource.GraphThemeColID
            If .defThemeColID <> -1 Then
              .defThemeColname = AppInfo(.AppTypeID).Col(.defThemeColID).name
            End If
          End If

          BarSeriesUsed = False
          For SerID = 0 To .SerThm.GetUpperBound(0)
            If .SerThm(SerID).SeriesKind = eSeriesKind.Bar Then
              BarSeriesUsed = True
              Exit For
            End If
          Next SerID

          If BarSeriesUsed = False Then
            SelectThemeRow(Graph(glbGraphID))
          End If
        End If

      End With

      CalcGraphLayout(curLayoutID, glbGraphID, chkGraphOnly.Checked, eMode.screen)
      RefreshPagesVisible()
    End If

    EnableButtons()

  End Sub

  Private Sub lstDataSource_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstDataSource.SelectedIndexChanged
    SelectDataSource()
  End Sub

  Private Sub UpdateScroll()

    ' Overlay draws all sources on one page, so it needs no scrolling. Otherwise Maximum is the
    ' last source index, and WinForms stops Value at Maximum - LargeChange + 1; with 5 sources
    ' shown four at a time that is 1, so the second position shows sources 1 to 4.
    If optOverlay.Checked Then
      sclPage.Maximum = 0
    Else
      sclPage.Maximum = Math.Max(0, curDataSource.GetUpperBound(0))
    End If
    sclPage.LargeChange = NumGraphs

    sclPage.Enabled = (sclPage.Maximum <> 0)

  End Sub

  Friend Sub RefreshPagesVisible(Optional ByVal Editing As Boolean = False, Optional ByVal redraw As eRedraw = eRedraw.dt_gr_axes_keytext_data)

    Dim tmpDataID As Integer
    Dim tmpID As Integer
    Dim tmpEndID As Integer

    ' The title is set before the visibility test, so it stays current even while the form is
    ' hidden.
    Select Case curDataSource.GetUpperBound(0)
      Case -1
        Me.Text = "{No Data Source} - " & glbTitle
      Case 0
        Me.Text = curDataSource(0).ToString & " - " & glbTitle
      Case Else
        Me.Text = "{Multiple Data Sources} - " & glbTitle
    End Select

    If Me.Visible = False Then Exit Sub

    ' The previous off-screen bitmap and its Graphics are disposed before new ones are made at the
    ' picture box's current size.
    If Not (g Is Nothing) Then g.Dispose()
    If Not (b Is Nothing) Then b.Dispose()
    b = New Bitmap(picMain.Width, picMain.Height)
    g = Graphics.FromImage(b)
    g.Clear(Color.FromKnownColor(KnownColor.ControlDark))

    ' Shows sources from the scroll value through value + NumGraphs - 1, clipped to the last
    ' source; for example, value 2 with NumGraphs 4 and 5 sources draws 2 to 4 into pc(0) to
    ' pc(2).
    tmpID = sclPage.Value
    tmpEndID = tmpID + NumGraphs - 1
    If tmpEndID > curDataSource.GetUpperBound(0) Then tmpEndID = curDataSource.GetUpperBound(0)

    For tmpDataID = tmpID To tmpEndID
      ' A page slot with zero width has no layout yet, so the layout is computed from the combo's
      ' current choice first.
      If pc(tmpDataID - tmpID).Width = 0 Then
        'graph position & size
        curLayoutID = cmbLayout.SelectedIndex
        CalcPageLayout(curLayoutID, 0, 0)
        CalcGraphLayout(curLayoutID, glbGraphID, chkGraphOnly.Checked, eMode.screen)
      End If
      If pc(tmpDataID - tmpID).Width > 0 And pc(tmpDataID - tmpID).Height > 0 Then
        ' A page is copied into the composite only when RefreshCurrentPage reports it drew
        ' something.
        If RefreshCurrentPage(pc(tmpDataID - tmpID).gr, tmpDataID, redraw) = True Then
          g.DrawImage(pc(tmpDataID - tmpID).bt, pc(tmpDataID - tmpID).Left, pc(tmpDataID - tmpID).Top)
        End If
      End If
    Next tmpDataID

    picMain.Image = b
    picMain.Refresh()

  End Sub

  Private Sub tsmExportData_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmExportData.Click
    ExportASCII(DirectCast(lstDataSource.SelectedItem, clsDataSource))
  End Sub

  Private Sub cmdViewData_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmViewDataSource.Click, tsbViewDataSource.Click, tscViewDataSource.Click
    ' Each click opens a new data viewer, so several can be open at once.
    If lstDataSource.SelectedItem Is Nothing Then Exit Sub
    Dim tmpData As New frmData
    tmpData.curDataSource = DirectCast(lstDataSource.SelectedItem, clsDataSource)
    tmpData.ShowRunData()
    tmpData.Show()
  End Sub

  Private Sub tsCopy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbCopy.Click, tsmCopy.Click
    ' Copies the composite of all visible pages, not a single page.
    If picMain.Visible = False Then Exit Sub
    Clipboard.Clear()
    Clipboard.SetImage(picMain.Image)
  End Sub

  Private Sub tsExportGraph_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmExportGraph.Click
    Dim sfd As New SaveFileDialog
    With sfd
      ' FilterIndex is 1-based in the order the filters are appended here, and the Select Case
      ' below relies on that order; 4 makes GIF the default.
      .Filter &= "Bitmap (BMP)|*.bmp"
      .Filter &= "|Enhanced Metafile (EMF)|*.emf"
      .Filter &= "|W3C Portable Network Graphics (PNG)|*.png"
      .Filter &= "|Graphics Interchange Format (GIF)|*.gif"
      .Filter &= "|Joint Photographic Experts Group (JPG)|*.jpg"
      .Filter &= "|Tagged Image File Format (TIF)|*.tif"
      .FilterIndex = 4
      .FileName = pathUser
      ' With no template name, the file name comes from the first title line with "[DataSource]"
      ' removed; for example, "Sales [DataSource]" then a line break and "Q1" gives "Sales", whose
      ' fields are then filled in and made file-safe.
      If Graph(glbGraphID).Name = "" Then
        .FileName &= FixFilename(UpdateGraphFields(Graph(glbGraphID).TitleText.Split(CChar(vbCr))(0).Trim.Replace("[DataSource]", "").Trim, Graph(glbGraphID)))
      Else
        .FileName &= FixFilename(Graph(glbGraphID).Name)
      End If
      .Title = "Export Graph"
    End With
    If sfd.ShowDialog = Windows.Forms.DialogResult.OK Then
      Select Case sfd.FilterIndex
        Case 1 'BMP
          ' Raster formats save the page bitmap already drawn on screen.
          pc(grpID).bt.Save(sfd.FileName, Imaging.ImageFormat.Bmp)
        Case 2 'EMF
          ' EMF renders the page again into a vector metafile based on the form's device context,
          ' laid out in emf mode without the graph-only option.
          Dim mg As Graphics = CreateGraphics()
          Dim mf As New Imaging.Metafile(sfd.FileName, mg.GetHdc, gEmfType)
          Dim mgg As Graphics = Graphics.FromImage(mf)

          CalcPageLayout(curLayoutID, 0, 0)
          CalcGraphLayout(curLayoutID, glbGraphID, False, eMode.emf)
          RefreshCurrentPage(mgg, grpID)

          ' The metafile's Graphics is disposed before the metafile, and the HDC is released
          ' before its Graphics is disposed, as GDI+ requires.
          mgg.Dispose()
          mf.Dispose()
          mg.ReleaseHdc()
          mg.Dispose()

          ' The screen layout is then restored and redrawn, since the export replaced it.
          CalcPageLayout(curLayoutID, 0, 0)
          CalcGraphLayout(curLayoutID, glbGraphID, chkGraphOnly.Checked, eMode.screen)
          RefreshPagesVisible()
        Case 3 'PNG
          pc(grpID).bt.Save(sfd.FileName, Imaging.ImageFormat.Png)
        Case 4 'GIF
          pc(grpID).bt.Save(sfd.FileName, Imaging.ImageFormat.Gif)
        Case 5 'JPG
          pc(grpID).bt.Save(sfd.FileName, Imaging.ImageFormat.Jpeg)
        Case 6 'TIF
          pc(grpID).bt.Save(sfd.FileName, Imaging.ImageFormat.Tiff)
      End Select
    End If
    sfd.Dispose()
  End Sub

  Private Sub RecentFile(ByVal sender As Object, ByVal e As System.EventArgs)
    Dim tmpFile As String
    ' Item text is "n path" with a single digit from 1 to 9, so Substring(2) removes the number
    ' and space. EndsWith is a .NET method and stays case-sensitive under Option Compare Text.
    If sender.ToString.EndsWith(".gph") = True Then
      tmpFile = sender.ToString.Substring(2).Trim
      If IO.File.Exists(tmpFile) = False Then
        MessageBox.Show("File not found: " & tmpFile)
      Else
        ' Opened as a dropped .gph is, so its source is selected and its graph drawn.
        LoadFile(tmpFile)
      End If
    End If
  End Sub

  Private Sub tsRecentFiles_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmRecentFiles.DropDownOpening
    Dim i As Integer
    Dim tmpFile As String
    ' CreateSubKey opens the key, creating it if needed; values "1" to "9" are read, and missing
    ' ones default to "" and are skipped. The menu is rebuilt each time it opens.
    With My.Computer.Registry.CurrentUser.CreateSubKey(PlotsyCurUserKey & "\Recent Graph Templates")
      Me.tsmRecentFiles.DropDownItems.Clear()
      For i = 1 To 9
        tmpFile = .GetValue(i.ToString, "").ToString
        If tmpFile <> "" Then
          Me.tsmRecentFiles.DropDownItems.Add(i.ToString & " " & tmpFile, Nothing, AddressOf RecentFile)
        End If
      Next
      .Close()
    End With
  End Sub

  Private Sub optDisplay_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optSingle.CheckedChanged, optHorz.CheckedChanged, optVert.CheckedChanged, optFour.CheckedChanged, optOverlay.CheckedChanged
    Dim opt As RadioButton
    opt = DirectCast(sender, RadioButton)
    ' CheckedChanged fires on both the button being cleared and the one being set; only the
    ' checked one changes the mode, but both events redo the layout and redraw.
    If opt.Checked = True Then
      Select Case opt.Name
        Case "optSingle"
          NumGraphs = 1
          curDisplayMode = eDisplayMode.Full
        Case "optHorz"
          NumGraphs = 2
          curDisplayMode = eDisplayMode.Horizontal
        Case "optVert"
          NumGraphs = 2
          curDisplayMode = eDisplayMode.Vertical
        Case "optFour"
          NumGraphs = 4
          curDisplayMode = eDisplayMode.Four
        Case "optOverlay"
          NumGraphs = 1
          curDisplayMode = eDisplayMode.Overlay
        Case ""
          'do nothing
        Case Else
          MessageBox.Show(opt.Name & " not found")
      End Select
    End If
    cmbOverlayMode.Enabled = (curDisplayMode = eDisplayMode.Overlay)
    ' Entering overlay mode with no overlay style chosen selects the third entry.
    If cmbOverlayMode.Enabled AndAlso cmbOverlayMode.SelectedIndex = -1 Then cmbOverlayMode.SelectedIndex = 2
    CalcPageLayout(curLayoutID, 0, 0)
    CalcGraphLayout(curLayoutID, glbGraphID, chkGraphOnly.Checked, eMode.screen)
    UpdateScroll()
    RefreshPagesVisible()
  End Sub

  Private Sub tsPageSetup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmPageSetup.Click, tsbPageSetup.Click
    If diaPageSetup.ShowDialog = Windows.Forms.DialogResult.OK Then
      ' PaperSize is in hundredths of an inch, so times 10 gives thousandths; landscape swaps the
      ' sides, e.g. 850 by 1100 becomes 11000 wide by 8500 high.
      If diaPageSetup.PageSettings.Landscape Then
        'landscape
        gPageHeight = diaPageSetup.PageSettings.PaperSize.Width * 10
        gPageWidth = diaPageSetup.PageSettings.PaperSize.Height * 10
      Else
        'portrait
        gPageWidth = diaPageSetup.PageSettings.PaperSize.Width * 10
        gPageHeight = diaPageSetup.PageSettings.PaperSize.Height * 10
      End If
      CalcPageLayout(curLayoutID, 0, 0)
      CalcGraphLayout(curLayoutID, glbGraphID, chkGraphOnly.Checked, eMode.screen)
      RefreshPagesVisible()
    End If
  End Sub

  Private Sub chkGraphOnly_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkGraphOnly.CheckedChanged
    CalcPageLayout(curLayoutID, 0, 0)
    CalcGraphLayout(curLayoutID, glbGraphID, chkGraphOnly.Checked, eMode.screen)
    RefreshPagesVisible()
  End Sub

  Private Sub picGraph_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles picMain.SizeChanged
    CalcPageLayout(curLayoutID, 0, 0)
    CalcGraphLayout(curLayoutID, glbGraphID, chkGraphOnly.Checked, eMode.screen)
    RefreshPagesVisible()
  End Sub

  Private Sub mnuViewToolbar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuViewToolbar.Click
    ' The check mark is toggled by hand, and the toolbar's visibility follows it.
    mnuViewToolbar.Checked = Not mnuViewToolbar.Checked
    mnuToolStrip.Visible = mnuViewToolbar.Checked
  End Sub

  Private Sub sclPage_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles sclPage.ValueChanged
    RefreshPagesVisible()
  End Sub

  Private Sub cmbOverlayMode_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbOverlayMode.SelectedIndexChanged
    ' The overlay style affects only overlay mode, so other modes skip the redraw.
    If optOverlay.Checked Then
      RefreshPagesVisible()
    End If
  End Sub

  Private Sub tsHelpContents_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmHelpContents.Click, tsbHelp.Click
    Help.ShowHelp(Me, hlp.HelpNamespace, HelpNavigator.TableOfContents)
  End Sub

  Private Sub tsHelpIndex_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmHelpIndex.Click
    Help.ShowHelp(Me, hlp.HelpNamespace, HelpNavigator.Index)
  End Sub

  Private Sub tsHelpSearch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmHelpSearch.Click
    ' Opens the help search page with an empty search term.
    Help.ShowHelp(Me, hlp.HelpNamespace, HelpNavigator.Find, "")
  End Sub

End Class
