' Imports old-format CSV and shape files, fills the summary list view and the resultant tree, and
' handles mouse work on the map picture. Both import handlers follow one path: remember the import
' folder, name the project if it has no name yet, load the data, then run PrepYields,
' CheckAllYields, UpdateScreen, DefaultSort and AddNodesToTreeview in that order. The map mouse
' handlers share curTool, curLoc, pnt1, scr1 and MapSelectedResultantID. MouseMove reads the
' resultant under the cursor from a pixel colour in Display.bmap. Clicks flip entries in
' IsSelected, which is grown to match cResultant before it is indexed. With Option Compare Text,
' string comparisons ignore case, including the tree node name match used to restore a selection.
Option Compare Text
Option Strict On

Imports System.IO

Partial Public Class frmWoodlot
    Inherits System.Windows.Forms.Form
    ' the main form for the application
    '********* Command Line Functionality *********
    Public CmdLine(-1) As String
    '*****************************************************************************************************
    'Woodlot startup loading
    '*****************************************************************************************************

    Public Sub New()
        InitializeComponent()
    End Sub

#Region "Summary Tabs"

#Region "Harvest Order Report"
    ''' <summary>
    ''' Widths, titles and alignments are matched by index, so the three arrays must stay the same
    ''' length (five columns).
    ''' </summary>
    Dim HarvWd() As Integer = {30, 115, 35, 35, 35}
    Dim HarvTitle() As String = {"Pri.", "Name", "Av.", "Age", "Area"}

    Dim alignR As New StringFormat
    Dim alignL As New StringFormat
    Dim alignC As New StringFormat
    ''' <summary>
    ''' The array holds references to alignL, alignC and alignR, so any Alignment later set on those
    ''' objects also applies through HarvAlign.
    ''' </summary>
    Dim HarvAlign() As StringFormat = {alignL, alignL, alignC, alignR, alignR}

#End Region
#End Region

#Region "Resize Form"
#Region "Resize Harvest tab"
    ''' <summary>
    ''' -1 is the "none" value for these indexes, as it is for resultant IDs elsewhere in the form.
    ''' </summary>
    Private EditResID As Integer = -1
    Private EditCellRow As Integer = -1
    Private EditCellCol As Integer = -1
    Private EditingText As Boolean = False
    Private EditingList As Boolean = False


#End Region

#Region "Resize 'Results' tab"
    Dim resizeWoodlotGraph As Boolean = False
#End Region
#End Region

#Region "Settings"
    Private VDYPstart As Date = Date.MinValue
    Private VDYPtimePer As Integer = 150

#End Region

#Region "Main Form General"
    Public curScreen As eScreen = eScreen.isNothing
    Public curChanges As Integer = 0
    Public AllowCheck As Boolean = False
    Public AllowCheckPri As Boolean = False

    Dim fntSymbols As New System.Drawing.Font("Wingdings", 10)
    ''' <summary>
    ''' Meant to be drawn with fntSymbols; in an ordinary font it shows as the plain character.
    ''' </summary>
    Dim sCheckmark As String = "ü"

#End Region

#Region "Draw Resultants"
    Dim hdrht As Integer = 14
    Dim rowht As Integer = 16
    Private PenVol As New Pen(Brushes.DarkGreen, 4)
    Private PenMAI As New Pen(Brushes.DarkCyan, 2)
    Private PenDia As New Pen(Brushes.DarkBlue, 2)
    Private PenHt As New Pen(Brushes.DarkRed, 2)
    Private fmtC As New System.Drawing.StringFormat()
    Private fmtCM As New System.Drawing.StringFormat()
    Private fmtL As New System.Drawing.StringFormat()
    Private fmtR As New System.Drawing.StringFormat()
    Private fmtLM As New System.Drawing.StringFormat()
    Private graphHt As Integer = 0
    Private graphWd As Integer = 0
    ''' <summary>
    ''' The scale factors start at 0 and hold nothing useful until the graph code computes them.
    ''' </summary>
    Private GraphSclFactX As Double = 0
    Private GraphSclFactHt As Double = 0
    Private GraphSclFactVol As Double = 0
    Private GraphSclFactMAI As Double = 0
    Private GraphSclFactDBH As Double = 0
    Private GraphSclHt As Double = 1000 '10m 
    ''' <summary>
    ''' Evaluated once, when the form is constructed, so a later change to cProject.PlanningHorizon
    ''' does not alter this value unless it is assigned again.
    ''' </summary>
    Private GraphSclVol As Double = cProject.PlanningHorizon * 10
    Private GraphSclMAI As Double = 10
    Private GraphSclDBH As Double = 50
    Private GraphMaxAge As Integer = 300
    'maximum values reached by the graphs
    Private GraphMaxHt As Double = 0
    Private GraphMaxVol As Double = 0
    Private GraphMaxMAI As Double = 0
    Private GraphMaxDBH As Double = 0
#End Region

#Region "DisplayMap"
    ''' <summary>
    ''' Set by pnlMap_MouseMove to the resultant under the cursor, or -1 when there is none, and
    ''' read by pnlMap_MouseClick.
    ''' </summary>
    Friend MapSelectedResultantID As Integer = -1

#End Region

#Region "Import"
    Private Sub tsmImportOldCSV_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmImportOldCSV.Click
        ' Button2 (Cancel) is the default, so pressing Enter backs out without importing anything.
        If MessageBox.Show("This feature is specifically for importing the old Woodlot 3.2 (and prior) .csv format.  It is recommend that you use the new .csv format for this version of Woodlot.  The new importer can be accessed from 'Import (csv, txt)' on the 'File' menu" & vbCrLf & vbCrLf & "Continue with the OLD importer?", "Import OLD csv", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Cancel Then Exit Sub
        ' Runs before any dialog or loading, so the current screen is saved whether or not the
        ' import goes ahead.
        SaveScreen()
        Dim d As New Windows.Forms.OpenFileDialog
        d.Filter = "WOODLOT3 - Comma Seperated Values (*.csv)|*.csv|WOODLOT3 - Tab Delimited Text (*.txt)|*.txt"
        d.Multiselect = False
        d.InitialDirectory = pathImport

        If d.ShowDialog() = Windows.Forms.DialogResult.OK Then

            ' The path keeps its trailing separator, and the file name is everything after it.
            Dim sep As Integer = d.FileName.LastIndexOfAny("\/".ToCharArray)
            ' For example, "C:\data\old.csv" gives sep = 7, ImportFilename "old.csv" and Path
            ' "C:\data\".
            Dim ImportFilename As String = d.FileName.Substring(sep + 1)
            Dim Path As String = d.FileName.Substring(0, sep + 1)
            SaveImportPath(Path)
            ' Only the first import names the project; later imports keep the existing file name
            ' and path.
            If cProject.ImportFilename = "" Then
                cProject.ImportFilename = ImportFilename
                cProject.Path = Path
                SetMainTitle()
            End If
            If Not File.Exists(d.FileName) Then
                AddMsg("File not found: " & d.FileName, eMsgTyp.warn, True)
                Exit Sub
            End If
            ' The base year is asked for before parsing, so the parsed data can use it.
            PromptForBaseYear()
            Try
                ' The whole file is read into memory as lines. Any exception from parsing or the
                ' steps after it is reported as an error, and the remaining steps are skipped.
                TxtToColumnsOld(System.IO.File.ReadAllLines(d.FileName))

                ' Yields are prepared and checked before the screen, sort and tree are rebuilt,
                ' because those steps show the newly loaded data.
                PrepYields()
                CheckAllYields()

                UpdateScreen(False)
                DefaultSort()
                AddNodesToTreeview()
            Catch ex As Exception
                AddMsg("Import CSV: " & ex.Message, eMsgTyp.err, True)
            End Try
        End If
        d.Dispose()
    End Sub
    Private Sub tsmImportShape_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmImportShape.Click
        Dim d As New Windows.Forms.OpenFileDialog
        d.Filter = "Shape Files (*.shp)|*.shp"
        d.Multiselect = False
        d.InitialDirectory = pathImport
        If d.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' The dialog gives "/" on Mono where Windows gives "\".
            Dim Path As String = d.FileName.Substring(0, d.FileName.LastIndexOfAny("\/".ToCharArray) + 1)
            Dim ImportFilename As String = d.FileName.Substring(d.FileName.LastIndexOfAny("\/".ToCharArray) + 1)
            SaveImportPath(Path)
            If cProject.ImportFilename = "" Then
                cProject.ImportFilename = ImportFilename
                cProject.Path = Path
                SetMainTitle()
            End If
            ' Switches to the first tab before loading begins.
            tabsWoodlot.SelectedIndex = 0
            ' ImportFile returns a Boolean; the screen, tree, themes and classifier combo are
            ' refreshed only when it reports success.
            If ImportFile(Path, ImportFilename) Then

                PrepYields()
                CheckAllYields()

                UpdateScreen(False)
                DefaultSort()
                AddNodesToTreeview()
                ShowThemes(tslMapTheme)
                ' Starts at 1, so every classifier except index 0 has its cached theme cleared
                ' after a new import.
                For c As Integer = 1 To cClassifiers.GetUpperBound(0)
                    cClassifiers(c).cTheme = Nothing
                Next
                UpdateClassifierCombo()
            End If
        End If
        d.Dispose()

    End Sub

#End Region

#Region "Update Screen"
    ''' <summary>
    ''' Lists one row per active resultant of the given stand, then a Total row. Deleted resultants
    ''' are skipped in both passes.
    ''' </summary>
    Private Sub UpdateSummaryStand(ByVal cstand As clsStand)
        lsvSummary.View = View.Details
        lsvSummary.GridLines = True

        lsvSummary.FullRowSelect = True

        lsvSummary.Columns.Clear()
        lsvSummary.Columns.Add("Sub Polygon", 175)
        lsvSummary.Columns.Add("Gross Area (ha)", 100, HorizontalAlignment.Right)
        lsvSummary.Columns.Add("Excluded Area (ha)", 100, HorizontalAlignment.Right)
        lsvSummary.Columns.Add("Excluded Reason", 100, HorizontalAlignment.Right)
        lsvSummary.Columns.Add("Net Area (ha)", 100, HorizontalAlignment.Right)
        ' chg(ci) becomes True when classifier ci has more than one value among the stand's active
        ' resultants.
        Dim chg(cClassifiers.GetUpperBound(0)) As Boolean
        Dim RID As Integer = -1
        For ci As Integer = 0 To cClassifiers.GetUpperBound(0)
            chg(ci) = False
        Next
        ' Each active resultant is compared with the first active one (RID). For example, species
        ' values A, A, B set chg for species, while a classifier that is the same everywhere stays
        ' False.
        For ri As Integer = 0 To cstand.cResultants.GetUpperBound(0)
            If cstand.cResultants(ri).Deleted = eDeleted.Active Then
                Dim rid2 As Integer = cstand.cResultants(ri).tmpGlobalResID
                If RID = -1 Then
                    RID = rid2
                Else
                    For ci As Integer = 0 To cClassifiers.GetUpperBound(0)
                        If Not chg(ci) Then
                            If cClassifiers(ci).ResultantItemID(RID) <> cClassifiers(ci).ResultantItemID(rid2) Then
                                chg(ci) = True
                            End If
                        End If
                    Next
                End If
            End If
        Next
        For ci As Integer = 0 To cClassifiers.GetUpperBound(0)
            lsvSummary.Columns.Add(cClassifiers(ci).Name, 120, HorizontalAlignment.Right)
        Next
        ' Index 0 sums gross area and index 1 sums net area, matching clmArea.
        Dim totAreas(1) As Double
        lsvSummary.Items.Clear()
        For ri As Integer = 0 To cstand.cResultants.GetUpperBound(0)
            If cstand.cResultants(ri).Deleted = eDeleted.Active Then
                Dim resID As Integer = cstand.cResultants(ri).tmpGlobalResID
                Dim ln As String = cstand.cResultants(ri).SubPolygon
                ' When the sub-polygon has no name, a label is built from the names of only the
                ' classifier values that differ within the stand. Item IDs 0 and 1 are left out by
                ' the > 1 test.
                If ln = "" Then
                    For ci As Integer = 0 To cClassifiers.GetUpperBound(0)
                        If chg(ci) Then
                            If cClassifiers(ci).ResultantItemID(resID) > 1 Then
                                ln &= cClassifiers(ci).ResultantItem(resID).Name & " "
                            End If
                        End If
                    Next
                    ln = ln.Trim
                End If

                Dim ls As ListViewItem = lsvSummary.Items.Add(ln)
                Dim clmArea(1) As String
                clmArea(0) = GetColumn(resID, eColumn.AreaGross, False, False)
                clmArea(1) = GetColumn(resID, eColumn.AreaNet, False, False)
                ls.SubItems.Add(clmArea(0))
                ls.SubItems.Add(GetColumn(resID, eColumn.AreaExclude, False, False))
                ls.SubItems.Add(GetColumn(resID, eColumn.AreaExcludeReason, False, False))
                ls.SubItems.Add(clmArea(1))
                For ai As Integer = 0 To totAreas.GetUpperBound(0)
                    totAreas(ai) += Convert.ToDouble(clmArea(ai).Replace("[", "").Replace("]", ""))
                Next
                For ci As Integer = 0 To cClassifiers.GetUpperBound(0)
                    ls.SubItems.Add(cClassifiers(ci).ResultantItem(resID).ToString)
                Next

            End If
        Next
        Dim lsTot As ListViewItem = lsvSummary.Items.Add("Total")
        lsTot.BackColor = Color.LightGray
        ' "#,0.0###" keeps one to four decimals, so 1234.5 shows as "1,234.5" and 2 shows as
        ' "2.0".
        lsTot.SubItems.Add(totAreas(0).ToString("#,0.0###"))
        lsTot.SubItems.Add("")
        lsTot.SubItems.Add("")
        lsTot.SubItems.Add(totAreas(1).ToString("#,0.0###"))

    End Sub

    ''' <summary>
    ''' Groups every active resultant by its item in the classifier chosen in cmbClassifier. It
    ''' expects a selection: with none, cTyp is Nothing and reading its Name fails.
    ''' </summary>
    Private Sub UpdateSummary()
        lsvSummary.View = View.Details
        lsvSummary.GridLines = True

        lsvSummary.FullRowSelect = True
        lsvSummary.Columns.Clear()

        lsvSummary.Columns.Add("Classifier", 175)
        lsvSummary.Columns.Add("Count", 60, HorizontalAlignment.Right)
        lsvSummary.Columns.Add("Gross Area (ha)", 100, HorizontalAlignment.Right)
        lsvSummary.Columns.Add("Non FMLB (ha)", 100, HorizontalAlignment.Right)
        lsvSummary.Columns.Add("Net Area (ha)", 100, HorizontalAlignment.Right)
        lsvSummary.Columns.Add("Standing Volume (m³)", 120, HorizontalAlignment.Right)
        lsvSummary.Items.Clear()
        ' Added to display Standing Volumes with VDYP2/3 Yield Information.
        Dim currentDate As Date = Now
        Dim year As Integer = currentDate.Year
        ' Ages are measured to the project base year when one is set (not -1), and to the current
        ' calendar year otherwise.
        If cProject.ProjectBaseYear <> -1 Then year = cProject.ProjectBaseYear

        Dim tvol As Double

        Dim cTyp As clsClassifier = DirectCast(cmbClassifier.SelectedItem, clsClassifier)

        lsvSummary.Columns.Item(0).Text = cTyp.Name
        Dim totAreas(5) As Double
        ' Rows of classTotals are 0 count, 1 gross area, 2 non-FMLB gross area, 3 net (Inc) area
        ' and 4 standing volume. The second index is the classifier item ID.
        Dim classTotals(5, cTyp.cItems.GetUpperBound(0)) As Double
        For ri As Integer = 0 To cResultant.GetUpperBound(0)
            If cResultant(ri).Deleted = eDeleted.Active Then
                classTotals(0, cTyp.ResultantItemID(ri)) += 1
                classTotals(1, cTyp.ResultantItemID(ri)) += cResultant(ri).calcArea(eArea.Gross)

                ' A resultant whose FMLB item ID is 0 adds its Inc area and volume. Any other ID
                ' adds its gross area to the Non FMLB column.
                If grpFMLB.ResultantItemID(ri) = 0 Then
                    classTotals(3, cTyp.ResultantItemID(ri)) += cResultant(ri).calcArea(eArea.Inc)
                    'Standing Volume Calculations
                    If (cResultant(ri).cStand.cExForest IsNot Nothing) AndAlso (cResultant(ri).cStand.cExYield IsNot Nothing) Then
                        Dim age As Integer = 0
                        ' A YearEstablished of 0 is treated as unknown and leaves age at 0. A
                        ' stand established 40 years before the reference year gets age 40.
                        If cResultant(ri).cStand.YearEstablished <> 0 Then age = year - cResultant(ri).cStand.YearEstablished
                        ' Volume is Inc area times the yield at that age. A stand with both an
                        ' existing forest and an existing yield contributes; any other stand adds
                        ' no volume.
                        tvol = cResultant(ri).calcArea(eArea.Inc) * cResultant(ri).cStand.cExYield.GetVolume(age)
                        classTotals(4, cTyp.ResultantItemID(ri)) += tvol
                        totAreas(4) += tvol
                    End If
                Else
                    classTotals(2, cTyp.ResultantItemID(ri)) += cResultant(ri).calcArea(eArea.Gross)
                End If

                totAreas(0) += 1
                totAreas(1) += cResultant(ri).calcArea(eArea.Gross)
                If grpFMLB.ResultantItemID(ri) = 0 Then
                    totAreas(3) += cResultant(ri).calcArea(eArea.Inc)
                Else
                    totAreas(2) += cResultant(ri).calcArea(eArea.Gross)
                End If
            End If
        Next
        ' Walks the classifier's item chain from firstID through nextID until -1, so rows follow
        ' that chain's order. Items outside the chain are not listed, although the Total row still
        ' counts them.
        Dim j As Integer = cTyp.firstID
        While j <> -1
            Dim lvItm As ListViewItem = lsvSummary.Items.Add(cTyp.cItems(j).Name)
            lvItm.SubItems.Add(classTotals(0, j).ToString)
            ' Areas are divided by 10000 to give hectares. The same divisor applies to volume:
            ' 25000 m² of Inc area with a yield of 200 gives 5,000,000, shown as "500".
            lvItm.SubItems.Add((classTotals(1, j) / 10000).ToString("#,0.0"))
            lvItm.SubItems.Add((classTotals(2, j) / 10000).ToString("#,0.0"))
            lvItm.SubItems.Add((classTotals(3, j) / 10000).ToString("#,0.0"))
            lvItm.SubItems.Add((classTotals(4, j) / 10000).ToString("#,0"))
            j = cTyp.cItems(j).nextID
        End While

        Dim lsTot As ListViewItem = lsvSummary.Items.Add("Total")
        lsTot.BackColor = Color.LightGray
        lsTot.SubItems.Add(totAreas(0).ToString)
        lsTot.SubItems.Add((totAreas(1) / 10000).ToString("#,0.0"))
        lsTot.SubItems.Add((totAreas(2) / 10000).ToString("#,0.0"))
        lsTot.SubItems.Add((totAreas(3) / 10000).ToString("#,0.0"))
        lsTot.SubItems.Add((totAreas(4) / 10000).ToString("#,0"))
        cTyp = Nothing
    End Sub

#Region "Tree View"
    ''' <summary>
    ''' Rebuilds the whole tree: one top-level node per item of the chosen classifier, plus "- Not
    ''' FMLB -" unless the tree is grouped by FMLB. UpdateNode then places each resultant under
    ''' these nodes.
    ''' </summary>
    Friend Sub AddNodesToTreeview(Optional ByVal SelectResID As Integer = -1)
        ' The pending message returned here is passed to AddMsgComplete once the tree is built.
        Dim mP As clsMsg = AddMsg("Populating Tree", eMsgTyp.PendingTask, True)
        Dim selRID As String = ""
        ' IsSelected is grown to cover every resultant before UpdateNode or a click indexes it.
        If IsSelected.GetUpperBound(0) < cResultant.GetUpperBound(0) Then
            ReDim Preserve IsSelected(cResultant.GetUpperBound(0))
        End If

        ' The selected node's key is kept so the same node can be reselected after the tree is
        ' cleared and rebuilt.
        If tvwResultants.SelectedNode IsNot Nothing Then selRID = tvwResultants.SelectedNode.Name
        tvwResultants.Nodes.Clear()
        If cmbClassifier.SelectedIndex <> -1 Then
            SortClassifier = DirectCast(cmbClassifier.SelectedItem, clsClassifier)
            ReDim nod(SortClassifier.cItems.GetUpperBound(0))

            For i As Integer = 0 To SortClassifier.cItems.GetUpperBound(0)
                ' Keys are "I" plus the item index padded to five digits, so item 7 gets the key
                ' "I00007".
                nod(i) = tvwResultants.Nodes.Add("I" & i.ToString("00000"), SortClassifier.cItems(i).Name)
            Next
            If SortClassifier IsNot grpFMLB Then
                nodEx = tvwResultants.Nodes.Add("FMLB", "- Not FMLB -")
            End If

            Dim selNode As TreeNode = Nothing
            For i As Integer = 0 To cResultant.GetUpperBound(0)
                ' Each node reference is cleared first, so a node from the cleared tree is never
                ' reused.
                cResultant(i).node = Nothing
                UpdateNode(i)
                If cResultant(i).node IsNot Nothing Then
                    If cResultant(i).node.Name = selRID Then selNode = cResultant(i).node
                End If
            Next
            tvwResultants.Sort()
            tvwResultants.ExpandAll()
            ExpandNodes()
            ' A SelectResID passed in wins. Otherwise the previous node is reselected by key, and
            ' failing that the first item node is selected and shown.
            If SelectResID = -1 Then
                If selNode Is Nothing Then
                    tvwResultants.SelectedNode = nod(0)
                    ShowResultant()
                Else
                    tvwResultants.SelectedNode = selNode
                End If
            Else
                tvwResultants.SelectedNode = cResultant(SelectResID).node
            End If
            AddMsgComplete(mP, "", True)
        End If
    End Sub

    ''' <summary>
    ''' Adds the tree node or nodes for stand s. An s of -1, or a stand with no active resultants,
    ''' adds nothing.
    ''' </summary>
    Private Sub UpdateNodeStand(ByVal s As Integer)
        If s <> -1 Then
            Dim totResultant As Integer = 0
            Dim rid As Integer = -1
            For r As Integer = 0 To cStand(s).cResultants.GetUpperBound(0)
                If cStand(s).cResultants(r).Deleted = eDeleted.Active Then
                    If rid = -1 Then rid = cStand(s).cResultants(r).tmpGlobalResID
                    totResultant += 1
                End If
            Next
            If totResultant > 0 Then
                Dim pfx As String = ""
                ' A mapsheet name prefix is added unless the tree is already grouped by mapsheet,
                ' and only when the mapsheet item ID is above 0.
                If SortClassifier IsNot grpMapsheet Then
                    If grpMapsheet.ResultantItemID(rid) > 0 Then pfx = grpMapsheet.cItems(grpMapsheet.ResultantItemID(rid)).Name & " "
                End If
                ' A stand with a single active resultant gets an "R" key and no stand node; its
                ' one node carries the stand label.
                If totResultant > 1 Then
                    ' Stand keys are "S" plus the stand index padded to five digits, so stand 12
                    ' gets "S00012".
                    Dim strNode As String = "S" & s.ToString("00000")
                    Dim strStd As String = pfx & cStand(s).Poly_ID
                    Dim nodStand As TreeNode = NodeGroup(rid).Nodes.Add(strNode, strStd)
                    SetNodeIcon(rid)

                    For ri As Integer = 0 To cStand(s).cResultants.GetUpperBound(0)
                        If cStand(s).cResultants(ri).Deleted = eDeleted.Active Then
                            Dim rid2 As Integer = cStand(s).cResultants(ri).tmpGlobalResID
                            Dim strRes As String = "R" & rid2.ToString("00000")
                            ' The child's text is the resultant's position in the stand's own
                            ' array, counting deleted entries, so the labels can skip numbers (for
                            ' example "0", "2").
                            Dim strRes2 As String = ri.ToString("0")
                            ' Every sub-polygon of a multi-resultant stand goes under one stand
                            ' node, in the classifier node of the stand's first active resultant.
                            ' This keeps a stand's pieces together even when their classifier
                            ' values differ.
                            cResultant(rid2).node = nodStand.Nodes.Add(strRes, strRes2)
                            cResultant(rid2).node.Tag = cResultant(rid2)

                            SetNodeIcon(rid2)
                            SortPolygon(rid2)
                        End If
                    Next
                Else
                    Dim strNode As String = "R" & rid.ToString("00000")
                    Dim strStd As String = pfx & cStand(s).Poly_ID
                    cResultant(rid).node = NodeGroup(rid).Nodes.Add(strNode, strStd)
                    cResultant(rid).node.Tag = cResultant(rid)

                    SetNodeIcon(rid)
                    SortPolygon(rid)
                End If
            End If
        End If
    End Sub
#End Region


#End Region

#Region "Menu Control"
    ''' <summary>
    ''' Each zoom button changes the view extent and then redraws the whole map.
    ''' </summary>
    Private Sub cmdZoomAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbZoomAll.Click
        ZoomAll()
        ReDrawMap()
    End Sub

    Private Sub cmdZoomSelected_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbZoomSelected.Click
        ZoomSelected()
        ReDrawMap()
    End Sub


    Private Sub cmdZoomCurrent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbZoomCurrent.Click
        ZoomCurrent()
        ReDrawMap()
    End Sub

#Region "Theme Control"

    ''' <summary>
    ''' With the default -1 the map is rebuilt through CreateMap before drawing. With a PolyID,
    ''' CreateMap is skipped and the ID is passed to DrawMap. Nothing is drawn when no theme is
    ''' selected.
    ''' </summary>
    Friend Sub ReDrawMap(Optional ByVal PolyID As Integer = -1)
        If PolyID = -1 Then CreateMap()
        If tslMapTheme.SelectedItem IsNot Nothing Then
            DrawMap(DirectCast(tslMapTheme.SelectedItem, clsTheme), tslMapLabel.SelectedIndex, tsbLblPos.Checked, tsmHideNonFMLB.Checked, PolyID)
        End If

    End Sub

    ''' <summary>
    ''' Flips the selection of one resultant and refreshes its tree node. An ID of -1 is ignored,
    ''' and IsSelected is grown first so a resultant added after the last tree build can be indexed.
    ''' </summary>
    Friend Sub ToggleSelect(ByVal ResID As Integer)
        If ResID <> -1 Then
            If IsSelected.GetUpperBound(0) < cResultant.GetUpperBound(0) Then
                ReDim Preserve IsSelected(cResultant.GetUpperBound(0))
            End If
            IsSelected(ResID) = Not IsSelected(ResID)
            UpdateNode(ResID)
        End If
    End Sub




#End Region

#End Region

#Region "Picture control"
    Dim Importing As Boolean = False
    ''' <summary>
    ''' Right-click on a resultant flips its selection. If it is now selected it becomes current; if
    ''' not, the lowest-numbered resultant still selected becomes current, and curResID stays as it
    ''' was when none are selected. Right-click on empty map zooms to 0.75, and middle-click zooms
    ''' to the full extent.
    ''' </summary>
    Private Sub pnlMap_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picMap.MouseClick
        If e.Button = Windows.Forms.MouseButtons.Right Then
            If MapSelectedResultantID <> -1 Then
                ToggleSelect(MapSelectedResultantID)
                If IsSelected(MapSelectedResultantID) Then
                    ' HideResultant runs before curResID changes, so the outgoing resultant is
                    ' hidden before the new one is shown.
                    HideResultant()
                    curResID = MapSelectedResultantID
                    curStandID = cResultant(curResID).cStand.tmpGlobalStandID
                Else
                    For ri As Integer = 0 To IsSelected.GetUpperBound(0)
                        If IsSelected(ri) Then
                            HideResultant()
                            curResID = ri
                            curStandID = cResultant(curResID).cStand.tmpGlobalStandID
                            Exit For
                        End If
                    Next
                End If
                If curResID <> -1 Then tvwResultants.SelectedNode = cResultant(curResID).node
                ShowResultant()
                ' Only the clicked polygon is redrawn; passing its ID skips the full CreateMap
                ' rebuild.
                ReDrawMap(MapSelectedResultantID)
            Else
                ZoomScale(0.75)
                ReDrawMap()
            End If
        ElseIf e.Button = Windows.Forms.MouseButtons.Middle Then
            ZoomAll()
            ReDrawMap()
        End If
    End Sub

    ''' <summary>
    ''' Starts a zoom box: stores the map point from the last MouseMove (curLoc) and the screen
    ''' point, then waits for the release.
    ''' </summary>
    Private Sub pnlMap_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picMap.MouseDown
        If e.Button <> Windows.Forms.MouseButtons.Left Then Exit Sub
        Select Case curTool
            Case eTool.ZoomInPress
                pnt1 = curLoc
                curTool = eTool.ZoomInRelease
                scr1.x = e.X
                scr1.y = e.Y
        End Select
    End Sub
    Private Sub pnlMap_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picMap.MouseMove
        ' Static, so it keeps its value between calls.
        Static z As clsVRI = Nothing
        If Display.Scl = 0 Then
            lblCoordinates.Text = ""
        Else
            ' Screen to map coordinates, with Y flipped because screen Y grows downward. With Scl
            ' 0.5, minX 1000 and pixel X 200, the map X is 200 / 0.5 + 1000 = 1400.
            curLoc.x = Convert.ToInt32((Convert.ToDouble(e.Location.X) / Display.Scl) + Display.MinMax.minX)
            curLoc.y = Convert.ToInt32(Display.MinMax.maxY - (Convert.ToDouble(e.Location.Y) / Display.Scl))
            ' Coordinates are shown divided by 100 with one decimal.
            lblCoordinates.Text = (curLoc.x / 100).ToString("#,#.0") & "  " & (curLoc.y / 100).ToString("#,#.0")
            MapSelectedResultantID = -1
            If Display.bmap Is Nothing Then
                Exit Sub
            End If
            If e.Location.X >= 0 And e.Location.X < Display.bmap.Width Then
                If e.Location.Y >= 0 And e.Location.Y < Display.bmap.Height Then
                    Dim c(3) As Byte
                    Dim c2 As Color = Display.bmap.GetPixel(e.Location.X, e.Location.Y)
                    c(0) = c2.R
                    c(1) = c2.G
                    c(2) = c2.B
                    c(3) = 0
                    c2 = Nothing
                    ' Red, green and blue are packed into an integer with red as the low byte on
                    ' little-endian machines, then 1 is subtracted. Black gives -1 (no resultant),
                    ' and R = 5, G = 0, B = 0 gives resultant 4.
                    MapSelectedResultantID = BitConverter.ToInt32(c, 0) - 1
                End If
            End If
            ' The range check drops colours that do not match any resultant index.
            If MapSelectedResultantID >= 0 And MapSelectedResultantID <= cResultant.GetUpperBound(0) Then
                lblResultant.Text = GetResultantName(MapSelectedResultantID)
                If z IsNot cResultant(MapSelectedResultantID).cStand.cVRI Then
                    z = cResultant(MapSelectedResultantID).cStand.cVRI
                End If
            Else
                lblResultant.Text = ""
            End If
            If MapSelectedResultantID <> -1 Then
                picMap.Cursor = Cursors.Hand
            Else
                picMap.Cursor = Cursors.Cross
            End If
        End If
        Select Case curTool
            Case eTool.ZoomInRelease
                If e.Button = Windows.Forms.MouseButtons.Left Then
                    ' Redrawing the cached image erases the previous box before the new one is
                    ' drawn. Min and Abs let the drag go up or left of the anchor.
                    Dim g As Graphics = picMap.CreateGraphics()
                    g.DrawImageUnscaled(Display.b, 0, 0)
                    g.DrawRectangle(Pens.Gray, Math.Min(scr1.x, e.X), Math.Min(scr1.y, e.Y), Math.Abs(e.X - scr1.x), Math.Abs(e.Y - scr1.y))
                End If
        End Select
        ' Gives the picture focus so it keeps receiving mouse wheel events.
        picMap.Select()
    End Sub
    Private Sub pnlMap_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picMap.MouseUp
        If e.Button <> Windows.Forms.MouseButtons.Left Then Exit Sub
        Select Case curTool
            Case eTool.ZoomInRelease
                curTool = eTool.ZoomInPress
                ' Both corners are map coordinates: pnt1 from the press and curLoc from the latest
                ' move.
                ZoomWindow(pnt1, curLoc)
                ReDrawMap()
        End Select
    End Sub
    Private Sub pnlMap_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picMap.MouseWheel
        ' Forward scrolling doubles the scale and backward scrolling halves it.
        If e.Delta > 0 Then
            ZoomScale(2)
        Else
            ZoomScale(0.5)
        End If
        Try
            ' Re-centres on the middle of the new extent using integer division. Any exception
            ' during the redraw is taken as going past the maximum zoom, and the user is offered
            ' Zoom All.
            curLoc.x = (Display.MinMax.maxX + Display.MinMax.minX) \ 2
            curLoc.y = (Display.MinMax.maxY + Display.MinMax.minY) \ 2
            ReDrawMap()
        Catch ex As Exception
            If MessageBox.Show("Exceeded maximum zoom, zoom all?", "Max Zoom", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.OK Then
                ZoomAll()
                ReDrawMap()
            End If
        End Try
    End Sub

    Private Sub pnlMap_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles picMap.Paint
        If Display.b IsNot Nothing Then
            ' Paints the cached map image unscaled, without rebuilding it.
            e.Graphics.DrawImageUnscaled(Display.b, 0, 0)
        End If
    End Sub

    Private Sub pnlMap_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles picMap.Resize
        ' The new size is stored before the full redraw so the map is rebuilt at the new
        ' dimensions.
        Display.wd = picMap.Width
        Display.ht = picMap.Height
        ReDrawMap()
    End Sub

    Private Sub frmWoodlot_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Whenever the main form is activated, the About window (if open) is brought back in
        ' front.
        If fAbout IsNot Nothing Then fAbout.Activate()
    End Sub



#End Region

#Region "File Control"
    '*****************************************************************************************************
    'This section deals with file handling
    '*****************************************************************************************************

#End Region

#Region "Compilation"

    Private lsvBoldFont As Font = Nothing
    Private fb As New System.Drawing.Font("Arial", 10, System.Drawing.FontStyle.Bold)

#Region "Misc"
    Private dashpen As System.Drawing.Pen = Nothing
    Private mapLabelFont As Font = Nothing

#End Region

#End Region


End Class
