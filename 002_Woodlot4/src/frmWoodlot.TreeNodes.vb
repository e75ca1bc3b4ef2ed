Option Compare Text

Partial Public Class frmWoodlot
    Inherits System.Windows.Forms.Form

#Region "Tree View"
    ''' <summary>
    ''' The classifier the tree is grouped by; nod holds one node per item of it, and nodEx the
    ''' "- Not FMLB -" group.
    ''' </summary>
    Friend SortClassifier As clsClassifier = Nothing
    Friend nod() As TreeNode = {}
    Friend nodEx As TreeNode = Nothing
    ''' <summary>
    ''' The sort order the tree keys were last built for: 0 none, 1 mapsheet/polygon, 2 age,
    ''' 3 area.
    ''' </summary>
    Friend globalSortMode As Integer = -1

    ''' <summary>
    ''' Brings a resultant's node up to date: places its stand's nodes when it has none, moves
    ''' them when the grouping item changed, drops it when deleted, and refreshes its icon.
    ''' </summary>
    Friend Sub UpdateNode(ByVal ResID As Integer)
        If ResID < 0 OrElse ResID > cResultant.GetUpperBound(0) OrElse SortClassifier Is Nothing Then Exit Sub
        If nod.GetUpperBound(0) = -1 Then Exit Sub
        ' An item added since the tree was built has no group node yet, so the tree is built again.
        If SortClassifier.ResultantItemID(ResID) > nod.GetUpperBound(0) Then AddNodesToTreeview() : Exit Sub
        SetTempLand(ResID)
        Dim r As clsResultant = cResultant(ResID)
        If r.Deleted <> eDelete.none Then
            If r.node IsNot Nothing Then r.node.Remove() : r.node = Nothing
            Exit Sub
        End If
        If r.node IsNot Nothing AndAlso r.node.Parent IsNot NodeGroup(ResID) _
            AndAlso r.cStand.cResultants.GetUpperBound(0) = 0 Then
            r.node.Remove() : r.node = Nothing
        End If
        If r.node Is Nothing Then
            ' The stand's other pieces are placed again with it, so their old nodes go first.
            RemoveStandNodes(r.cStand)
            UpdateNodeStand(r.cStand.tmpGlobalStandID)
        End If
        SetNodeIcon(ResID)
    End Sub

    ''' <summary>
    ''' Takes a stand's nodes out of the tree, with the stand node that holds its pieces.
    ''' </summary>
    Private Sub RemoveStandNodes(ByVal s As clsStand)
        For Each x As clsResultant In s.cResultants
            If x.node IsNot Nothing Then If x.node.Parent IsNot Nothing AndAlso x.node.Parent.Name.StartsWith("S") Then x.node.Parent.Remove() Else x.node.Remove()
            x.node = Nothing
        Next
    End Sub

    ''' <summary>
    ''' The node a resultant's stand goes under: its item of the grouping classifier, or the
    ''' "- Not FMLB -" group for a non-FMLB resultant when the tree is grouped by another classifier.
    ''' </summary>
    Friend Function NodeGroup(ByVal ResID As Integer) As TreeNode
        If SortClassifier IsNot grpFMLB AndAlso grpFMLB.ResultantItemID(ResID) <> 0 Then Return nodEx
        Return nod(Math.Max(SortClassifier.ResultantItemID(ResID), 0))
    End Function

    ''' <summary>
    ''' The node's image is selected.ico for a selected resultant, else its land type's icon.
    ''' </summary>
    Friend Sub SetNodeIcon(ByVal ResID As Integer)
        Dim n As TreeNode = cResultant(ResID).node
        If n Is Nothing Then Exit Sub
        Dim key As String = iconLandType(cResultant(ResID).tmpLandType)
        If ResID <= IsSelected.GetUpperBound(0) AndAlso IsSelected(ResID) Then key = "selected.ico"
        n.ImageKey = key
        n.SelectedImageKey = key
        If cResultant(ResID).tmpError > 1 Then n.ForeColor = Color.DarkRed Else n.ForeColor = Color.Empty
    End Sub

    ''' <summary>
    ''' Sets the resultant's tree sort keys for globalSortMode; icomparerSortResultants compares
    ''' them.
    ''' </summary>
    Friend Sub SortPolygon(ByVal ResID As Integer)
        With cResultant(ResID)
            For i As Integer = 0 To 2
                .tmpTreeSort(i) = 0
                .tmpTreeSortText(i) = ""
            Next
            Select Case globalSortMode
                Case 1
                    ' Mapsheet, then polygon and sub-polygon: numbers first in numeric order, then
                    ' text.
                    .tmpTreeSort(0) = grpMapsheet.SortID(ResID)
                    .tmpTreeSortText(1) = .cStand.Poly_ID
                    .tmpTreeSortText(2) = .SubPolygon
                    .tmpTreeSort(1) = NumKey(.cStand.Poly_ID)
                    .tmpTreeSort(2) = NumKey(.SubPolygon)
                Case 2
                    .tmpTreeSort(0) = .cStand.YearEstablished
                Case 3
                    .tmpTreeSort(0) = -.calcArea(modCalculate.eArea.Gross)
                Case Else
                    .tmpTreeSort(0) = ResID
            End Select
        End With
    End Sub
    Private Function NumKey(ByVal s As String) As Integer
        If gIsNumeric(s) AndAlso Math.Abs(CDbl(s)) < 1000000000 Then Return CInt(CDbl(s))
        Return Integer.MaxValue
    End Function

    ''' <summary>
    ''' Works out the resultant's land type (tmpLandType) and issue level (tmpError) for its icon
    ''' and theme.
    ''' </summary>
    Friend Sub SetTempLand(ByVal ResID As Integer)
        With cResultant(ResID)
            .tmpError = 0
            If grpFMLB IsNot Nothing AndAlso grpFMLB.ResultantItemID.GetUpperBound(0) >= ResID AndAlso grpFMLB.ResultantItemID(ResID) <> 0 Then
                .tmpLandType = eLandType.Excluded
            ElseIf .cStand.cReForest.GetUpperBound(0) > -1 AndAlso .cStand.cReForest(0).Silvi = eSilv.DontHarvest Then
                .tmpLandType = eLandType.DontHarvest
            ElseIf .cStand.cExForest Is Nothing Then
                .tmpLandType = eLandType.Issue : .tmpError = 2
            ElseIf .cStand.cExForest.YieldType = eYieldType.NSR Then
                .tmpLandType = eLandType.NSR
            ElseIf .cStand.cExForest.YieldType = eYieldType.NC Then
                .tmpLandType = eLandType.NC
            ElseIf .cStand.cExYield Is Nothing OrElse CalcHarvAgeNum(.cStand, .cStand.cExForest, .cStand.cExYield, Nothing) >= 999 Then
                .tmpLandType = eLandType.Issue : .tmpError = 2
            Else
                .tmpLandType = eLandType.Forest
            End If
        End With
    End Sub

    ''' <summary>
    ''' Moves a resultant out of a stand of several pieces into a stand of its own, with copies of
    ''' the stand's values.
    ''' </summary>
    Friend Sub UnlinkPolygon(ByVal ResID As Integer)
        Dim r As clsResultant = cResultant(ResID)
        Dim Old As clsStand = r.cStand
        If Old.cResultants.GetUpperBound(0) < 1 Then
            AddMsg("This polygon has only one piece.", eMsgTyp.info, True)
            Exit Sub
        End If
        HideResultant()
        ' The stand's node goes with all its pieces; UpdateNode places them again below.
        RemoveStandNodes(Old)
        Dim sid As Integer = cStand.GetUpperBound(0) + 1
        ReDim Preserve cStand(sid)
        Dim S As New clsStand(sid)
        cStand(sid) = S
        S.Poly_ID = Old.Poly_ID : S.FriendlyName = Old.FriendlyName
        S.cVRI = Old.cVRI : S.cShape = r.cShape
        S.BEC = Old.BEC : S.BEC_subzone_variant = Old.BEC_subzone_variant
        S.YearEstablished = Old.YearEstablished : S.HarvestAge = Old.HarvestAge
        S.SiteIndexX10 = Old.SiteIndexX10 : S.SiteIndexSpeciesCode = Old.SiteIndexSpeciesCode
        S.SiteIndexHeightX10 = Old.SiteIndexHeightX10 : S.SiteIndexAgeBHX10 = Old.SiteIndexAgeBHX10 : S.SiteIndexAgeTX10 = Old.SiteIndexAgeTX10
        S.cExForest = Old.cExForest
        If S.cExForest IsNot Nothing AndAlso S.cExForest.Owner Is Old Then
            S.cExForest = Old.cExForest.DeepCopy
            S.cExForest.Owner = S
            ReDim Preserve cGlobalForest(cGlobalForest.GetUpperBound(0) + 1)
            cGlobalForest(cGlobalForest.GetUpperBound(0)) = S.cExForest
        End If
        ReDim S.cReForest(Old.cReForest.GetUpperBound(0))
        For i As Integer = 0 To Old.cReForest.GetUpperBound(0)
            Dim o As clsReForest = Old.cReForest(i)
            S.cReForest(i) = New clsReForest With {.Silvi = o.Silvi, .PCPerc = o.PCPerc, .PCNext = o.PCNext, .PCMeth = o.PCMeth,
                .NoHarvReason = o.NoHarvReason, .SiteIndexOverrideX10 = o.SiteIndexOverrideX10, .RegenDelay = o.RegenDelay,
                .HarvestAge = o.HarvestAge, .cForest = o.cForest, .cYield = o.cYield}
        Next
        Dim rest As New List(Of clsResultant)(Old.cResultants)
        rest.Remove(r)
        Old.cResultants = rest.ToArray
        For i As Integer = 0 To Old.cResultants.GetUpperBound(0)
            Old.cResultants(i).tmpPieceID = i
        Next
        S.cResultants = New clsResultant() {r}
        r.cStand = S
        r.tmpPieceID = 0
        PrepYield(S)
        cProject.tmpNumChanges += 1
        UpdateNode(ResID)
        If Old.cResultants.GetUpperBound(0) > -1 Then UpdateNode(Old.cResultants(0).tmpGlobalResID)
    End Sub
#End Region

#Region "Tabular"
    ''' <summary>
    ''' Fills the grid: the current column filter's columns (Tag = clsAllColumns) and one row per
    ''' resultant that passes the row filter and the check boxes (row Tag = resultant ID).
    ''' </summary>
    Friend Sub ShowData(ByVal grd As DataGridView, ByVal FriendlyHeaders As Boolean, ByVal HideNonFMLB As Boolean, ByVal SelectedOnly As Boolean, ByVal Desc As Boolean)
        grd.SuspendLayout()
        grd.Rows.Clear()
        grd.Columns.Clear()
        If curColFilter Is Nothing OrElse curColFilter Is NewColFilter Then grd.ResumeLayout() : Exit Sub
        grd.RowHeadersWidth = Math.Max(HeaderRowsWidth, 20)
        For Each col As clsAllColumns In curColFilter.cColumns
            Dim c As New DataGridViewTextBoxColumn
            If FriendlyHeaders Then c.HeaderText = col.ToString Else c.HeaderText = GetColumnName(col.eColType, False)
            c.Tag = col
            c.SortMode = DataGridViewColumnSortMode.NotSortable
            If col.iWidth < 1 Then col.iWidth = CInt(rgkColumnWidths.GetValue(GetColumnName(col.eColType, False), 100))
            c.Width = col.iWidth
            grd.Columns.Add(c)
        Next
        For r As Integer = 0 To cResultant.GetUpperBound(0)
            If cResultant(r).Deleted <> eDelete.none Then Continue For
            If HideNonFMLB AndAlso grpFMLB.ResultantItemID(r) <> 0 Then Continue For
            If SelectedOnly AndAlso Not (r <= IsSelected.GetUpperBound(0) AndAlso IsSelected(r)) Then Continue For
            If Not RowFilterPasses(curRowFilter, r) Then Continue For
            Dim i As Integer = grd.Rows.Add()
            grd.Rows(i).Tag = r
            UpdateRow(grd, i, Desc)
        Next
        grd.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Refills one grid row from its resultant and shows whether it is selected; the
    ''' resultant's tree node follows.
    ''' </summary>
    Friend Sub UpdateRow(ByVal grd As DataGridView, ByVal RowID As Integer, ByVal Desc As Boolean)
        If RowID < 0 OrElse RowID >= grd.Rows.Count Then Exit Sub
        Dim row As DataGridViewRow = grd.Rows(RowID)
        Dim r As Integer = Convert.ToInt32(row.Tag)
        row.HeaderCell.Value = GetColumn(r, eColumn.SECTIONresultantoutput, False, False)
        For c As Integer = 0 To grd.Columns.Count - 1
            row.Cells(c).Value = GetColumn(r, CType(grd.Columns(c).Tag, clsAllColumns).eColType, Desc, False)
        Next
        If r <= IsSelected.GetUpperBound(0) AndAlso IsSelected(r) Then
            row.DefaultCellStyle.BackColor = colorHighlight
        Else
            row.DefaultCellStyle.BackColor = Color.Empty
        End If
        UpdateNode(r)
    End Sub

    ''' <summary>
    ''' Keeps the grid's column order and widths in the current column filter.
    ''' </summary>
    Friend Sub SaveColFilter(ByVal grd As DataGridView)
        If curColFilter Is Nothing OrElse grd.Columns.Count <> curColFilter.cColumns.Length Then Exit Sub
        Dim cols(grd.Columns.Count - 1) As clsAllColumns
        For Each c As DataGridViewColumn In grd.Columns
            Dim a As clsAllColumns = CType(c.Tag, clsAllColumns)
            a.iWidth = c.Width
            cols(c.DisplayIndex) = a
        Next
        curColFilter.cColumns = cols
    End Sub

    ''' <summary>
    ''' Keeps the shown columns' widths in the registry, by column name.
    ''' </summary>
    Friend Sub SaveColumnWidths()
        For Each c As DataGridViewColumn In grd.Columns
            rgkColumnWidths.SetValue(GetColumnName(CType(c.Tag, clsAllColumns).eColType, False), c.Width)
        Next
    End Sub
#End Region

End Class
