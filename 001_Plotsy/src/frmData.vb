' Shows one data source's contents in a grid, with its header text and run information beside it.
' The caller sets curDataSource and then calls ShowRunData, which fills the grid with only the
' imported columns, the header box and the run-info list. The copy handlers turn the grid back
' into delimited text and put it on the clipboard below the header. Export is handed to the module
' routine for the same source, and the run-info list draws each item itself in two columns.
Option Compare Text

Public Class frmData

    ''' <summary>
    ''' Set by the caller before ShowRunData or the export menu runs; both read it without a Nothing
    ''' check.
    ''' </summary>
    Friend curDataSource As clsDataSource

    Private Sub frmData_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Disposing on close releases the form, so each viewing needs a new instance.
        Dispose()
    End Sub

    Private Sub tsCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmCopy.Click, tsbCopy.Click
        Dim txt As String = ""
        ' TableToText appends to txt, so it starts empty to hold only the column header line and
        ' the grid rows.
        TableToText(txt, tab, True)
        Clipboard.Clear()
        Clipboard.SetText(txtHeader.Text & nl & txt)
    End Sub

    ''' <summary>
    ''' Each row becomes one line with its cells joined by delim. An empty cell adds nothing between
    ''' delimiters, so cells A, Nothing, C give "A", delim, delim, "C".
    ''' </summary>
    Private Sub TableToText(ByRef txt As String, ByVal delim As String, ByVal ColumnHeaders As Boolean)

        Dim s As String = ""
        Dim i As Int32
        Dim j As Int32
        Dim n As Int32

        If ColumnHeaders Then
            s = grdData.Columns(0).HeaderText
            For i = 1 To grdData.Columns.Count - 1
                s = s & delim & grdData.Columns(i).HeaderText
            Next
            txt = txt & s & nl
        End If

        For j = 0 To grdData.Rows.Count - 1
            s = ""
            If Not grdData.Rows(j).Cells(0).Value Is Nothing Then
                s = grdData.Rows(j).Cells(0).Value.ToString
            End If
            For n = 1 To grdData.Rows(j).Cells.Count - 1
                s = s & delim
                If Not grdData.Rows(j).Cells(n).Value Is Nothing Then
                    s = s & grdData.Rows(j).Cells(n).Value.ToString
                End If
            Next
            txt = txt & s & nl
        Next

    End Sub


    Private Sub tsmClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmClose.Click
        Me.Close()
    End Sub

    Private Sub tsmExportAscii_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmExportAscii.Click
        modPLOTSY.ExportASCII(curDataSource)
    End Sub

    Private Sub frmData_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        lstRunInfo.ItemHeight = Convert.ToInt32(lstRunInfo.ItemHeight * scl)  ' ADJUST MAGIC NUMBER FOR FONT SIZE
        hlp.HelpNamespace = frmPLOTSY.hlp.HelpNamespace
    End Sub


    Private Sub lstRunInfo_DrawItem(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles lstRunInfo.DrawItem
        ' An index of -1 comes with an empty list, and there is no item to draw.
        If e.Index = -1 Then Exit Sub
        e.DrawBackground()
        Dim br As Brush
        Dim s() As String
        ' Width of the first column in pixels. For an item 300 wide, the second part gets a
        ' rectangle 160 wide.
        Dim tabPos As Integer = 140

        ' Selected items get white text over the highlight that DrawBackground painted.
        If CBool(e.State And DrawItemState.Selected) Then
            br = Brushes.White
        Else
            br = Brushes.Black
        End If
        ' LoadDataSource stores a run line's parts joined by "|", so "Site index|20" draws in two
        ' columns. The tab appended before Split guarantees at least two parts, so s(1) exists
        ' even for items without one: "Date" gives {"Date", ""}. A third part is never drawn.
        s = (Me.lstRunInfo.Items(e.Index).ToString & tab).Split(New Char() {CChar(vbTab), "|"c})
        e.Graphics.DrawString(s(0), Me.Font, br, New RectangleF(e.Bounds.X, e.Bounds.Y, tabPos, e.Bounds.Height))
        e.Graphics.DrawString(s(1), Me.Font, br, New RectangleF(e.Bounds.X + tabPos, e.Bounds.Y, e.Bounds.Width - tabPos, e.Bounds.Height))
        e.DrawFocusRectangle()
    End Sub


    Friend Sub ShowRunData()

        Text = "View Data Source - " & curDataSource.AppType & " - " & curDataSource.ToString

        Dim iCol As Integer
        Dim s As String
        With grdData
            .Columns.Clear()
            .Rows.Clear()
            .RowHeadersWidth = 80
            .TopLeftHeaderCell.Value = "Row"
            ' Data is indexed by column first and row second. Each header reads "name (units)", or
            ' just the name when units is empty.
            For iCol = 0 To curDataSource.Data.GetUpperBound(0)
                If curDataSource.ColImported(iCol) Then
                    s = ""
                    If AppInfo(curDataSource.AppTypeID).Col(iCol).units <> "" Then s = " (" & AppInfo(curDataSource.AppTypeID).Col(iCol).units & ")"
                    .Columns.Add(AppInfo(curDataSource.AppTypeID).Col(iCol).name, AppInfo(curDataSource.AppTypeID).Col(iCol).name & s)
                End If
            Next

            Dim iRow As Integer
            Dim j As Integer
            For iRow = 0 To curDataSource.Data.GetUpperBound(1)
                .Rows.Add()
                ' j counts only imported columns, so cell j matches the grid column added for
                ' iCol. The tests here and in the header loop must pick the same columns.
                j = -1
                For iCol = 0 To curDataSource.Data.GetUpperBound(0)
                    If curDataSource.ColImported(iCol) > 0 Then
                        j += 1
                        ' The BADVAL marker is tested before the lookup branch, so it shows
                        ' as "--" and is never used as a Words index.
                        If curDataSource.Data(iCol, iRow) = BADVAL Then
                            .Rows(iRow).Cells(j).Value = "--"
                        ElseIf AppInfo(curDataSource.AppTypeID).Lookup(iCol).FieldType = eFieldType.lookup Then
                            ' The stored numeric code is an index into Words. Convert.ToInt32
                            ' rounds a fractional code to the nearest whole number, with ties
                            ' going to the even one.
                            .Rows(iRow).Cells(j).Value = AppInfo(curDataSource.AppTypeID).Lookup(iCol).Words(Convert.ToInt32(curDataSource.Data(iCol, iRow)))
                        Else
                            .Rows(iRow).Cells(j).Value = curDataSource.Data(iCol, iRow)
                        End If
                    End If
                Next
                ' Row headers show the zero-based row index.
                .Rows(iRow).HeaderCell.Value = iRow.ToString("0")
            Next

        End With

        txtHeader.Text = curDataSource.Header
        ' Binding the list fills it with RunInfo's items, which lstRunInfo_DrawItem then draws.
        lstRunInfo.DataSource = curDataSource.RunInfo
        ' This leaves the header text unselected, with the caret at its start.
        txtHeader.SelectionLength = 0
        txtHeader.SelectionStart = 0

    End Sub

End Class
