' Lets the user define how the lines of a loaded text file are cut into import columns, working
' directly on the shared cTextFile.cTemplate and its cColumns array. The delimiter, header-row and
' first-row controls write into that template and then call DrawInput, which paints a
' spreadsheet-like bitmap of the lines with a band over it for each defined column. Mouse handlers
' on that picture turn clicks and drags in its header strip into new columns, edits or context
' menus, and ShowInput mirrors cColumns into the checked list box. On load, SelectDelim and
' FindColumns guess the format and columns when the template has none, and templates can be picked
' from or saved to disk. The Loading flag keeps control events from writing back or redrawing
' while controls are being filled.
Option Compare Text
Option Strict On
Imports System.Drawing.Drawing2D

Public Class frmImport

    Dim reptB As Bitmap = Nothing ' temp bitmap for preparing the image
    Dim reptG As Graphics = Nothing ' graphics handle for the printing
    ''' <summary>
    ''' Base cell height, cell width, row-number column width and header height; DrawInput scales
    ''' them into cht, cwd, hdrwd and hdrht.
    ''' </summary>
    Dim Scht As Integer = 20
    Dim Scwd As Integer = 15
    Dim Shdrwd As Integer = 50
    Dim Shdrht As Integer = 50
    ''' <summary>
    ''' Scaled sizes computed by DrawInput and reused by GetCharIdx, GetColIdx and the mouse
    ''' handlers, so hit-testing matches the last drawing.
    ''' </summary>
    Dim cht As Integer = 20
    Dim cwd As Integer = 15
    Dim hdrwd As Integer = 50
    Dim hdrht As Integer = 50
    ''' <summary>
    ''' For delimited formats, the cumulative right edge of each field in character cells, padding
    ''' included; empty for fixed and TASS formats.
    ''' </summary>
    Dim cols(-1) As Integer
    ''' <summary>
    ''' Character cell and column band under the pointer in the header strip, set by
    ''' picReport_MouseMove; -1 when the pointer is elsewhere.
    ''' </summary>
    Dim curChar As Integer = -1
    Dim curCol As Integer = -1
    Dim EdgeBgn As Integer = -1
    Dim EdgeEnd As Integer = -1
    ''' <summary>
    ''' Character index where a drag started in the header strip; -1 when no drag is in progress.
    ''' </summary>
    Dim firstChar As Integer = -1
    ''' <summary>
    ''' Starts True so events raised while the form fills its controls do not redraw;
    ''' cmbTemplate_SelectedIndexChanged clears it after loading a template.
    ''' </summary>
    Dim Loading As Boolean = True
    ''' <summary>
    ''' Length of the longest line for fixed and TASS formats, -1 for delimited ones; EditColumn
    ''' uses it to cap the start position.
    ''' </summary>
    Friend MaxRowWidth As Integer = -1

Private Sub SetupStyles()
    ' setup styles for report
    
    If HAlign Is Nothing Then
        HAlign = New StringFormat
        HAlign.LineAlignment = StringAlignment.Center
        HAlign.Alignment = StringAlignment.Center
        HeaderPen = New Pen(colBorderHeader)
    End If
    
End Sub

Friend Sub SaveImportPath(path As String)
    ' save the import path to the Windows Registry
    
    pathImport = path
    ' Keeps the path both in the shared variable and under the "ImportPath" value of the rgkPlotsy
    ' registry key.
    rgkPlotsy.SetValue("ImportPath", pathImport)
    
End Sub

Private Sub chkHeaderRow_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkHeaderRow.CheckedChanged
    ' specify whether to use header row
    
    numHeader.Visible = chkHeaderRow.Checked
    If Loading Then Exit Sub
    
    With cTextFile.cTemplate
        If chkHeaderRow.Checked Then
            ' numHeader is 1-based for the user while RowHeader is a 0-based index into DataRows;
            ' -1 means no header row. For example, a numHeader of 3 gives RowHeader 2.
            .RowHeader = CInt(numHeader.Value) - 1
        Else
            .RowHeader = -1
        End If
    End With
    
    DrawInput
    
End Sub

Private Sub cmbDelim_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbDelim.SelectedIndexChanged
    ' change delimeter
    
    If Loading Then Exit Sub
    
    With cTextFile.cTemplate
        ' The combo box index is cast straight to eDelim, and the template handler sets it back
        ' with CInt(.eDel), so the items in sDelim must follow the enum order.
        .eDel = CType(cmbDelim.SelectedIndex,eDelim)
        ChangeDelim(.eDel)
    End With
    
    DrawInput
    
End Sub

Private Sub txtDelimOther_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtDelimOther.TextChanged
    ' change the other delimiter; the template keeps its first character
    
    If Loading Or txtDelimOther.Text = "" Then Exit Sub
    
    ' Only the first character is kept; empty text is ignored so the previous delimiter remains.
    cTextFile.cTemplate.OtherDelim = txtDelimOther.Text(0)
    
    DrawInput
    
End Sub

Private Sub ChangeDelim(eDel As eDelim)
    ' change the deliminator enable / disable components
    
    txtDelimOther.Visible = eDel = eDelim.Other
    ' For TASS the first data row is found by ProcessTASS, so the first-row and header-row
    ' controls are hidden.
    lblBegin.Visible = eDel <> eDelim.TASS
    numStart.Visible = eDel <> eDelim.TASS
    chkHeaderRow.Visible = eDel <> eDelim.TASS
    numHeader.Visible = eDel <> eDelim.TASS
    
End Sub

Private Sub numHeader_ValueChanged(sender As System.Object, e As System.EventArgs) Handles numHeader.ValueChanged
    ' change the header row
    
    If Loading Then Exit Sub
    
    With cTextFile.cTemplate
       If chkHeaderRow.Checked Then
            .RowHeader = CInt(numHeader.Value) - 1
        Else
            .RowHeader = -1
        End If
    End With

    DrawInput
    
End Sub

Private Sub numStart_ValueChanged(sender As System.Object, e As System.EventArgs) Handles numStart.ValueChanged
    ' change the first data row
    
    If Loading Then Exit Sub
    
    With cTextFile.cTemplate
        ' numStart is 1-based for the user; RowFirst is the 0-based index of the first data line.
        .RowFirst = CInt(numStart.Value) - 1
    End With

    DrawInput
    
End Sub

Private Sub DrawInput()
    ' draw the input - like a report / excel
    
    If Loading Then Exit Sub
    
    Dim RowMax As Integer = 1000
    Dim ch1 As Char, dScale As Double
    Dim i2 As Integer, j2 As Integer
    Dim maxRow As Integer, maxCol As Integer
    Dim strings() As String, frnt As Font, frncol As Brush
    Dim rect As Rectangle, idxcol As Integer
    Dim tchars() As Char
    Dim ichar As Integer, j As Integer, usecol As Integer
    
    With cTextFile.cTemplate
        ' Nothing is drawn while the template has no format selected.
        If .eDel = -1 Then Exit Sub
        ' Sizes scale inversely with the group box width. For a width of 538, dScale is 0.5, cwd
        ' becomes CInt(7.5) = 8, cht 10 and both header sizes 25.
        dScale = 269 / grpTemplate.Width
        cht = CInt(Scht * dScale)
        cwd = CInt(Scwd * dScale)
        hdrwd = CInt(Shdrwd * dScale)
        hdrht = CInt(Shdrht * dScale)

        If .eDel = eDelim.Other Then
            ch1 = .OtherDelim
        Else
            ch1 = cDelim(.eDel)
        End If

        i2 = 0
        ReDim cols(-1)
        ' Fixed and TASS: i2 becomes the length of the longest line, counting every line including
        ' those before RowFirst.
        If .eDel = eDelim.Fixed Or .eDel = eDelim.TASS Then
            ' if fixed column - also check for data wider than than the file
            For idxcol = 0 to cTextFile.DataRows.GetUpperBound(0)
                If cTextFile.DataRows(idxcol).Length > i2 Then i2 = cTextFile.DataRows(idxcol).Length
            Next
            MaxRowWidth = i2 
        Else
            ' Delimited: only the header row and the data rows count toward the field widths; a
            ' plain Split is used here, so quoted delimiters are not honoured, unlike in SplitCSV.
            For idxcol = 0 to cTextFile.DataRows.GetUpperBound(0)
                If idxcol = .RowHeader or idxcol >= .RowFirst Then
                    strings = cTextFile.DataRows(idxcol).Split(ch1)
                    If strings.GetUpperBound(0) > cols.GetUpperBound(0) Then ReDim Preserve cols(strings.GetUpperBound(0))
                    For j2 = 0 to strings.GetUpperBound(0)
                        If strings(j2).Length > cols(j2) Then cols(j2) = strings(j2).Length
                    Next
                End If
            Next
    
            ' Turns field widths into cumulative right edges, adding two cells of padding after
            ' every field but the last. Widths {3, 5} become {5, 10}.
            For j2 = 1 To cols.GetUpperBound(0)
                cols(j2 - 1) += 2
                cols(j2) += cols(j2 - 1)
            Next
            
            ' The last cumulative edge is the total number of character cells across all fields.
            If cols.GetUpperBound(0) > -1 Then i2 = cols(cols.GetUpperBound(0))
            
            MaxRowWidth = -1
        End If

        ' The bitmap holds at most RowMax rows plus the header strip, and is as wide as the
        ' row-number column plus every character cell.
        maxRow = System.Math.Min(RowMax, cTextFile.DataRows.GetUpperBound(0) + 1) * cht + hdrht
        maxCol = hdrwd + i2 * cwd

        picReport.Height = maxRow + 1
        picReport.Width = maxCol + 1

        ' The previous bitmap and its graphics are released before replacements are created;
        ' picReport.Image is pointed at the new bitmap at the end.
        If reptB IsNot Nothing Then reptB.Dispose()
        If reptG IsNot Nothing Then reptG.Dispose()
        reptB = New Bitmap(picReport.Width, picReport.Height)
        reptG = Graphics.FromImage(reptB)

        reptG.Clear(Color.LightGray)

        ' With no lines, or no width, only the grey background is shown.
        If cTextFile.DataRows.GetUpperBound(0) > -1 And i2 > 0 Then
            rect = New Rectangle(0, 0, cwd, cht)
            frncol = Brushes.Black
            frnt = fnt

            ' Top-left corner cell above the row numbers.
            rect.Y = 0
            rect.Height = hdrht
            rect.X = 0
            rect.Width = hdrwd
            If HeaderBrush IsNot Nothing Then HeaderBrush.Dispose()
            HeaderBrush = New LinearGradientBrush(rect, colButtonLight, colButtonDark, LinearGradientMode.Vertical)
            reptG.FillRectangle(HeaderBrush, rect)
            reptG.DrawRectangle(HeaderPen, rect)

            rect.X = hdrwd
            If .eDel = eDelim.Fixed Or .eDel = eDelim.TASS Then
                ' if this is a fixed field column
                rect.Width = cwd

    
                ' Fixed formats get one header cell per character position, numbered from 1; the
                ' loop runs to i2 inclusive, so there is one extra cell past the longest line.
                For j2 = 0 to i2
                    reptG.FillRectangle(HeaderBrush, rect)
                    reptG.DrawRectangle(HeaderPen, rect)
                    reptG.DrawString((j2 + 1).ToString, fnt, Brushes.Blue, rect, HAlign)
                    rect.X += cwd
                    reptG.DrawLine(Pens.DarkGray, rect.X, hdrht, rect.X, reptB.Height)
                Next
            Else
                ' Delimited formats get one header cell per field, lettered from "A" with Chr(j2 +
                ' 65); each width is the difference between neighbouring cumulative edges.
                For j2 = 0 To cols.getupperbound(0)
                    rect.Width = cols(j2) * cwd
                    If j2 > 0 Then rect.Width -= cols(j2 - 1) * cwd
                    reptG.FillRectangle(HeaderBrush, rect)
                    reptG.DrawRectangle(HeaderPen, rect)
                    reptG.DrawString(Chr(j2 + 65), fnt, Brushes.Blue, rect, HAlign)
                    
                    reptG.DrawLine(Pens.DarkGray, rect.X, hdrht, rect.X, reptB.Height)
                    rect.X += rect.Width
                Next
            End If
            
            ' Each defined column is overlaid on the header strip: light green if Process is set,
            ' grey otherwise. Fixed formats place it by firstChar and numbChar; delimited formats
            ' place it by its position in cColumns, and columns beyond the detected fields are
            ' skipped.
            For j2 = 0 to .cColumns.GetUpperBound(0)
                With .cColumns(j2)
                
                    If cTextFile.cTemplate.eDel = eDelim.Fixed Or cTextFile.cTemplate.eDel = eDelim.TASS Then
                        rect.X = (hdrwd) + .firstChar * cwd
                        rect.Width = .numbChar * cwd
                     Else
                        If j2 > cols.GetUpperBound(0) Then
                            Continue For
                        Else
                            rect.X = hdrwd
                            rect.Width = cols(j2) * cwd
                            If j2 > 0 Then
                                rect.Width -= cols(j2 - 1) * cwd
                                rect.X += cols(j2 - 1) * cwd
                            End If
                        End If
                   End If
                   
                    If .Process Then
                        reptG.FillRectangle(Brushes.LightGreen, rect)
                    Else           
                        reptG.FillRectangle(Brushes.LightGray, rect)
                    End If
                        
                    reptG.DrawRectangle(Pens.DarkGreen, rect)
                    reptG.DrawString(.Name, fntB, Brushes.DarkGreen, rect, HAlign)
                    
                    ' Only the rows from RowFirst down are painted white under the column, so
                    ' lines before the data stay grey; the outline then runs from the header strip
                    ' to the bottom.
                    rect.Y = hdrht + cTextFile.cTemplate.RowFirst * cht
                    rect.Height = reptB.Height - rect.Y
                    reptG.FillRectangle(Brushes.White, rect)
                    
                    rect.Y = hdrht
                    rect.Height = reptB.Height - rect.Y
                    reptG.DrawRectangle(Pens.DarkGreen, rect)
                    
                    ' Restores rect to the header strip before the next column.
                    rect.Y = 0
                    rect.Height = hdrht

                End With
            Next
            
            ' The row-number brush is rebuilt for the height of one row; the width check avoids
            ' building a gradient brush on an empty rectangle, which the constructor rejects.
            rect.Height = cht
            rect.Y = hdrht
            If rect.Width > 0 Then
                HeaderBrush.Dispose()
                HeaderBrush = New LinearGradientBrush(rect, colButtonLight, colButtonDark, LinearGradientMode.Vertical)
            End If
            ' The header row is drawn bold, lines before RowFirst in dark grey, and data lines in
            ' black.
            For j2 = 0 To System.Math.Min(RowMax, cTextFile.DataRows.GetUpperBound(0))
                If j2 = .RowHeader Then
                    frnt = fntB
                    frncol = Brushes.Black
                Else
                    frnt = fnt
                    If j2 >= .RowFirst Then
                        frncol = Brushes.Black
                    Else
                        frncol = Brushes.DarkGray
                    End If
                End If

                rect.X = 0
                rect.Width = hdrwd
                reptG.FillRectangle(HeaderBrush, rect)
                reptG.DrawRectangle(HeaderPen, rect)
                reptG.DrawString((j2 + 1).ToString, fnt, Brushes.Blue, rect, HAlign)
                
                If .eDel = eDelim.Fixed Or .eDel = eDelim.TASS Then
                Else
                    rect.X = hdrwd
                    For j = 0 to cols.Getupperbound(0)

                        rect.Width = cols(j) * cwd
                        If j > 0 Then rect.Width -= cols(j - 1) * cwd
                        rect.X += rect.Width
                    Next
                End If

                ' Each character gets its own cell. For delimited formats a delimiter jumps to the
                ' start of the next field. With cols {5, 10}, "ab,c" puts a in cell 0, b in cell 1
                ' and c in cell 5; past the known fields the jump is a single cell.
                tchars = cTextFile.DataRows(j2).ToCharArray
                rect.X = hdrwd
                rect.Width = cwd
                usecol = 0
                For ichar = 0 to tchars.GetUpperBound(0)
                    If tchars(ichar) = ch1 Then
                        If usecol <= cols.GetUpperBound(0) Then
                            rect.X = (hdrwd) + cols(usecol) * cwd
                        Else
                            rect.X += cwd
                        End If
                        usecol += 1
                    Else
                        reptG.DrawString(tchars(ichar), frnt, frncol, rect, HAlign)
                        rect.X += cwd
                    End If
                    
                Next
                ' Horizontal grid line under each row.
                reptG.DrawLine(Pens.DarkGray, hdrwd, rect.Bottom, reptB.Width, rect.Bottom)
                rect.Y += cht
            Next
        End If
    End With
    picReport.Image = reptB
    
End Sub

Private Sub frmImport_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

    ' Styles must exist before any drawing, because DrawInput uses HAlign and HeaderPen.
    SetupStyles
    cmbDelim.Items.AddRange(sDelim)
    ' if delimeter hasn't yet been specified, try to autodetect it here
    If cTextFile.cTemplate.cColumns.GetUpperBound(0) = -1 Then
        SelectDelim
        If cTextFile.cTemplate.RowHeader > -1 Then FindColumns()
    End If
    ' Selecting the template in the combo box raises its SelectedIndexChanged handler, which fills
    ' the controls, clears Loading and draws.
    ShowTemplates
    
End Sub

Private Sub ShowTemplates
    ' show the templates in the combobox and select the current import template
    
    cmbTemplate.Items.Clear 
    cmbTemplate.Items.AddRange(cTextTemplates)
    
    ' Items are matched by reference, so the file's template must be the same object held in
    ' cTextTemplates; if none matches, nothing is selected.
    For j as Integer = 0 To cmbTemplate.Items.Count - 1
        If cmbTemplate.Items(j) Is cTextFile.cTemplate Then
            cmbTemplate.SelectedIndex = j
            Exit For
        End If
    Next
    
End Sub

Private Sub SelectDelim()
    ' try to select the delimeter
    
    Dim cDel() As Char = {ChrW(9), ","c}
    Dim ch As Char = ChrW(0)
    Dim cnt1 As Integer = 5
    Dim cnt2 As Integer = 10
    Dim Num1 As Integer
    Dim strg() As String, j2 As Integer
    Dim tBuf As String
    
    With cTextFile.cTemplate
        For j As Integer = 0 To cDel.GetUpperBound(0)
            Num1 = 0
            For j2 = cnt1 To System.Math.Min(cnt2, cTextFile.DataRows.GetUpperBound(0))
                tBuf = cTextFile.DataRows(j2)
                strg = tBuf.Split(cDel(j))
                If j2 = cnt1 Then
                    Num1 = strg.GetUpperBound(0)
                ElseIf System.Math.Abs(Num1 - strg.GetUpperBound(0)) > 2 Then
                    Num1 = 0
                End If
                If Num1 = 0 Then Exit For
            Next j2
            If Num1 > 0 Then
                .eDel = CType(j,eDelim)
                Exit Sub
            End If
        Next
        .eDel = eDelim.Fixed
              
    End With
    
End Sub

Private Sub picReport_MouseDown(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles picReport.MouseDown
    ' delimeter drag connections
    
    If curCol <> -1 Then
        Cursor = Cursors.Hand()
        firstChar = -1
    
    ElseIf curChar <> -1 Then
        Cursor = Cursors.SizeWE
        firstChar = curChar
    End If

End Sub

Private Sub CreateColumnToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles CreateColumnToolStripMenuItem.Click
    ' create a one-character column at the clicked character and open it in the column editor
    
    AddColumn(curChar, curChar, True)
    
End Sub

Private Sub mnuEdit_Click(sender As System.Object, e As System.EventArgs) Handles mnuEdit.Click
    ' show the import column properties
    
    EditColumn(curCol)
    
End Sub

Private Sub cmdColInAdd_Click(sender As System.Object, e As System.EventArgs) Handles cmdColInAdd.Click
    ' open the import column properties for adding a new  column
    
    EditColumn(-1)
    
End Sub

Private Sub cmdColInEdit_Click(sender As System.Object, e As System.EventArgs) Handles cmdColInEdit.Click
    ' edit a column
    
    Dim curItemID As Integer = lstInput.SelectedIndex
    
    If curItemID = -1 Then
        AddMsg("Please select an item to edit.", eMsgTyp.info)
    Else
        EditColumn(curItemID)
    End If
    
End Sub

Private Function GetCharIdx(x As Integer) As Integer
    ' convert the x value to the character index #
    
    Return (x - hdrwd) \ cwd
    
End Function

Private Sub GetColIdx(x As Integer)
    ' convert the x value to the column number
    
    Dim winbgn As Integer = 0, winEnd As Integer = hdrwd, i As Integer
    
    EdgeBgn = -1
    EdgeEnd = -1
    curCol = -1
    
    With cTextFile.cTemplate
        ' Every column is tested and the last one containing x wins. Edges are excluded because
        ' the comparisons are strict.
        For i = 0 To .cColumns.GetUpperBound(0)
            With .cColumns(i)
                If cTextFile.cTemplate.eDel = eDelim.Fixed Or cTextFile.cTemplate.eDel = eDelim.TASS Then
                    winbgn = (hdrwd) + .firstChar * cwd
                    winEnd = winbgn + .numbChar * cwd
                Else
                    If i > cols.GetUpperBound(0) Then
                        Continue For
                    Else
                        winbgn = hdrwd
                        winEnd = hdrwd + cols(i) * cwd
                        If i > 0 Then winbgn += cols(i - 1) * cwd
                    End If
                End If
                If x > winbgn And x < winEnd Then curCol = i
            End With
        Next
    End With
    
End Sub

Private Sub picReport_MouseEnter(sender As Object, e As System.EventArgs) Handles picReport.MouseEnter
    
    ' Gives the panel holding the picture the focus whenever the pointer enters it.
    pnlReport.Select()
    
End Sub

Private Sub picReport_MouseMove(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles picReport.MouseMove
    ' track mouse move
    
    curChar = -1
    curCol = -1
    If e.Y < hdrht AndAlso e.X > hdrwd Then
        GetColIdx(e.X)
        curChar = GetCharIdx(e.X)
        ' The cursor is changed only while no drag is in progress, so the resize cursor set by
        ' MouseDown stays during a drag.
        If firstChar = -1 Then
            If EdgeBgn <> -1 Or EdgeEnd <> -1 Then
                Cursor = Cursors.VSplit
            ElseIf curCol <> -1 Then
                Cursor = Cursors.Hand()
            ElseIf curChar <> -1 Then
                Cursor = Cursors.Arrow
            End If
        End If
    End If
    
End Sub

Private Sub picReport_MouseUp(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles picReport.MouseUp
    ' edit import column by popup or delimeter drag connections
    
    Dim lastCol As Integer
    
    ' A left click on a column band edits it, and a right click opens the column menu. On an empty
    ' cell a right click opens the character menu, and a left release completes the drag.
    Cursor = Cursors.Default
    
    With cTextFile.cTemplate
        If curCol <> -1 Then
            If e.Button = System.Windows.Forms.MouseButtons.Right Then
                mncColumn.Show(picReport, e.Location)
            Else
                EditColumn(curCol)
            End If
        ElseIf curChar <> -1 Then
            If e.Button = System.Windows.Forms.MouseButtons.Right Then
                mncChar.Show(picReport, e.Location)
            Else
                If firstChar <> -1 Then
                    ' Endpoints are ordered so a drag from right to left works: from 7 to 3 gives
                    ' a column starting at 3 with 5 characters. A click without movement gives a
                    ' one-character column.
                    If firstChar > curChar Then
                        lastCol = firstChar
                        firstChar = curChar
                    Else
                        lastCol = curChar
                    End If
                    AddColumn(firstChar, lastCol, False)
                End If
            End If
        End If
        firstChar = -1

    End With
    
    ShowInput
    DrawInput
    
End Sub

Private Sub AddColumn(firstCol As Integer, LastCol As Integer, Edit As Boolean)
    ' add a new column definition
    
    Dim iCol As Integer
    
    With cTextFile.cTemplate
        ' New columns are appended; ColumnNumber is set to the array index, the name is numbered
        ' from 1, and the column is marked for processing.
        iCol = .cColumns.GetUpperBound(0) + 1
        ReDim Preserve .cColumns(iCol)
        .cColumns(iCol) = New clsColumn
        With .cColumns(iCol)
            .firstChar = firstCol
            .numbChar = LastCol - .firstChar + 1
            .ColumnNumber = iCol
            .Name = "Auto " & (iCol + 1).ToString
            .Process = True
        End With
        If Edit Then EditColumn(.cColumns.GetUpperBound(0))
    End With
    
End Sub

Private Sub ShowInput()
    ' show import columns in the list box
    
    Dim i As Integer, curItemID As Integer
    
    With cTextFile.cTemplate
    
        curItemID = lstInput.SelectedIndex
        lstInput.Items.Clear
        ' AllowCheck is raised while items are added, so their initial check states, taken from
        ' Process, are not reverted by lstInput_ItemCheck.
        AllowCheck = True
        For i = 0 To .cColumns.GetUpperBound(0)
            
            lstInput.Items.Add(.cColumns(i), .cColumns(i).Process)
        Next
        AllowCheck = False
    
        ' The previous selection is restored, clamped to the last item, so after a removal the
        ' neighbour is selected, and an empty list gives -1.
        If curItemID > lstInput.Items.Count - 1 Then curItemID = lstInput.Items.Count - 1
        lstInput.SelectedIndex = curItemID
        cmdColInEdit.Enabled = (lstInput.SelectedIndex <> -1)
        cmdColInRemove.Enabled = (lstInput.SelectedIndex <> -1)
    
    End With
    
End Sub

Private Sub lstInput_MouseDoubleClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles lstInput.MouseDoubleClick
    
    Dim curItemID As Integer = lstInput.SelectedIndex
    
    If curItemID = -1 Then
        AddMsg("Please select an item to edit.", eMsgTyp.info)
    Else
        EditColumn(curItemID)
    End If
    
End Sub

Private AllowCheck As Boolean

Private Sub lstInput_ItemCheck(sender As System.Object, e As System.Windows.Forms.ItemCheckEventArgs) Handles lstInput.ItemCheck
    ' check mark clicked
    
    With CType(sender,CheckedListBox)
        ' Check changes are accepted only while AllowCheck is set and are written into Process;
        ' otherwise the list's own toggling is undone and lstInput_MouseClick handles clicks
        ' instead.
        If AllowCheck Then
            with CType(.Items(e.Index),clsColumn)
                .Process = e.NewValue = CheckState.Checked
            End With
        Else
            e.NewValue = e.CurrentValue
        End If
    End With

End Sub

Private Sub lstInput_MouseClick(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles lstInput.MouseClick
    ' check box clicked
    
    With CType(sender,CheckedListBox)
        ' Clicks within 15 pixels of the left edge count as checkbox clicks; the row under the
        ' pointer is toggled with AllowCheck raised, and the picture is redrawn to match.
        If e.X < 15 Then
            ' Checkbox clicked...
            For j As Integer = 0 To .Items.Count - 1
                If e.Y >= .GetItemRectangle(j).Top Then
                    If e.Y <= .GetItemRectangle(j).Bottom Then
                        ' check box clicked
                        AllowCheck = True
                        If .GetItemChecked(j) Then
                            .SetItemCheckState(j, CheckState.Unchecked)
                        Else
                            .SetItemCheckState(j, CheckState.Checked)
                        End If
                        AllowCheck = False
                        DrawInput
                        Exit For
                    End If
                End If
            Next
        End If
    End With

End Sub

Private Sub RemoveColIn(curItemID As Integer)
    ' remove the selected column
    
    Dim i As Integer
    
    ' -1 means nothing is selected. Later columns shift down one place and the array shrinks by
    ' one.
    If curItemID = -1 Then Exit Sub
    
    With cTextFile.cTemplate
        For i = curItemID + 1 To .cColumns.GetUpperBound(0)
            .cColumns(i - 1) = .cColumns(i)
        Next
        ReDim Preserve .cColumns(.cColumns.GetUpperBound(0) - 1)
    
    End With
    
    ShowInput
    DrawInput
    
End Sub

Private Sub EditColumn(curItemID As Integer)
    ' edit an import column
    ' if curitemid = -1 then Add
    
    Dim curDes As clsColumn
    Dim f As New frmImportColumn
    
    With cTextFile.cTemplate
        If curItemID = -1 Then
            curDes = New clsColumn
        Else
            curDes = .cColumns(curItemID)
        End If
       
        f.txtName.Text = curDes.Name
        f.txtUnits.Text = curDes.Units
        ' For fixed and TASS formats the start position cannot go past the longest line.
        If MaxRowWidth <> -1 Then f.numFrom.Maximum = MaxRowWidth
        ' The dialog shows 1-based start positions; firstChar is 0-based.
        f.numFrom.Value = curDes.firstChar + 1
        f.numWidth.Value = curDes.numbChar
        f.numScaler.Value = CDec(curDes.dScaler)

        f.numFrom.Visible = .eDel = eDelim.Fixed Or .eDel = eDelim.TASS
        f.lblFrom.Visible = .eDel = eDelim.Fixed Or .eDel = eDelim.TASS
        f.numWidth.Visible = .eDel = eDelim.Fixed Or .eDel = eDelim.TASS
        f.lblWidth.Visible = .eDel = eDelim.Fixed Or .eDel = eDelim.TASS
        f.numColumn.Visible = (Not(.eDel = eDelim.Fixed) And Not(.eDel = eDelim.TASS))
        f.lblColumn.Visible = (Not(.eDel = eDelim.Fixed) And Not(.eDel = eDelim.TASS))
        ' Visible reads False until the dialog is shown, so the format decides.
        If Not (.eDel = eDelim.Fixed Or .eDel = eDelim.TASS) Then
            f.numColumn.Value = curDes.ColumnNumber
        End If
        f.txtHdrRows.Lines = curDes.HdrRw

        If f.ShowDialog = DialogResult.OK Then
            ' Some changes have been made...
            curDes.Name = f.txtName.Text
            curDes.Units = f.txtUnits.Text
            ' On OK every field is copied back, including those hidden for the current format.
            curDes.ColumnNumber = CInt(f.numColumn.Value)
            curDes.firstChar = CInt(f.numFrom.Value) - 1
            curDes.numbChar = CInt(f.numWidth.Value)
            curDes.dScaler = CDbl(f.numScaler.Value)
            curDes.HdrRw = f.txtHdrRows.Lines
            If curItemID = -1 Then
                ReDim Preserve .cColumns(.cColumns.GetUpperBound(0) + 1)
                .cColumns(.cColumns.GetUpperBound(0)) = curDes
            End If
        End If
    End With
    ' The modal dialog is released once its values have been read.
    f.Dispose()
    
    ShowInput
    
    DrawInput
    
End Sub

Private Sub cmdAuto_Click(sender As System.Object, e As System.EventArgs) Handles cmdAuto.Click
    ' find columns automatically
    
    FindColumns()
    
End Sub

Private Sub FindColumns()
    ' find the columns automatically
    
    With cTextFile.cTemplate
        ' Delimited column names come from RowHeader, or the first file line when there is no
        ' header row or it lies past the end of the file, so DataRows must hold at least one line.
        Dim hdr As Integer = If(.RowHeader > cTextFile.DataRows.GetUpperBound(0), 0, System.Math.Max(.RowHeader, 0))
        ' Fixed formats look for columns from RowFirst. For TASS, ProcessTASS sets RowFirst first,
        ' and ProcessFixed runs only if a data start was found. Delimited formats take their names
        ' from the header line.
        If .eDel = eDelim.Fixed Then
            ProcessFixed()     ' fixed
        ElseIf .eDel = eDelim.TASS Then
            ProcessTASS()
            If .RowFirst > -1 Then ProcessFixed()
        ElseIf .eDel = eDelim.Other Then
            ProcessColumns(cTextFile.DataRows(hdr),.OtherDelim)   ' other
        Else
            ProcessColumns(cTextFile.DataRows(hdr),cDelim(.eDel))
        End If
    End With
    
    ShowInput
    DrawInput
    
End Sub

Friend Sub ProcessTASS()

    Dim j As Integer, rowFirst As Integer, rowLast As Integer
    Dim nScr As Integer, ebgn As Integer, eend As Integer, hln As Integer
    
    rowFirst = -1
    rowLast = -1
    hln = -1
    eend = -1
    ebgn = -1
    With cTextFile
        nScr = 0

        ' Four-state scan: skip leading blank lines; pass the first block of text until a blank
        ' line; skip blanks to the next text; then look for a line starting with "---". For title,
        ' blank, header, "-----", RowFirst becomes 4.
        For j = 0 to .DataRows.GetUpperBound(0)
            Select Case nScr
            Case 0
                If .DataRows(j).Trim <> "" Then
                    rowFirst = j
                    nScr += 1
                End If
            Case 1
                If .DataRows(j).Trim = "" Then
                    rowLast = j - 1
                    nScr += 1
                End If
            Case 2
                If .DataRows(j).Trim <> "" Then
                    hln = j
                    nScr += 1
                End If
            Case 3
                If .DataRows(j).StartsWith("---") Then
                    eend = j - 1
                    ebgn = j + 1
                    Exit For
                End If
            End Select
        Next

        ' Only the line after the dashes is used, becoming RowFirst; it stays -1 when no dashed
        ' line follows.
        .cTemplate.RowFirst = ebgn

    End With

    
End Sub

Friend Sub ProcessFixed()

    Dim maxw As Integer, j As Integer, cnt As Integer
    Dim j2 As Integer, thold As Integer
    Dim wrd() As Integer = {}, lin() As Char
    
    With cTextFile.cTemplate
        ' Counts, for each character position, how many data lines from RowFirst have a non-blank
        ' there; this needs RowFirst to be 0 or more.
        For j = .RowFirst to cTextFile.DataRows.GetUpperBound(0)
            ' loop through all rows and build wrd() array containing the max # of
            ' times a non-blank character is encountered in any row for this character
            lin = cTextFile.DataRows(j).ToCharArray
            If wrd.GetUpperBound(0) < lin.GetUpperBound(0) Then ReDim Preserve wrd(lin.GetUpperBound(0))

            ' Phase 2: Examine each character of each line...
            For j2 = 0 To lin.GetUpperBound(0) ' for each char
                If lin(j2) <> " "c Then ' If not a blank
                    wrd(j2) += 1
                End If
            Next
        Next
        
        ' Phase 3 : Look at the byte frequencies and find the field (column) begin and end
        ReDim .cColumns(-1)
        maxw = 0
        cnt = 0
        thold = 1
        ' cnt holds the start of the open run, or -1. Counts {5,5,0,3,3,3,1} give columns 0-1 and
        ' 3-5. A run closed inside the line needs at least two positions, while a run reaching the
        ' last position is always added.
        For j2 = 0 To wrd.GetUpperBound(0)
            If cnt = -1 Then
                If wrd(j2) > thold Then
                    cnt = j2
                End If
            Else
                If wrd(j2) <= thold Then
                    If cnt < j2 - 1 Then
                        AddColumn(cnt, j2-1, False)
                    End If
                    cnt = -1
                End If
            End If
        Next
        If cnt <> - 1 Then
            AddColumn(cnt, wrd.Getupperbound(0), False)
        End If
    End With

End Sub


Friend Shared Function SplitCSV(lin As String, delim As Char) As String()
    ' utility to to extract CSV values
    
    Dim mark As Boolean = False
    ' Starts with room for 101 fields and grows when a line has more.
    Dim strngs() As String = New String(100) {}, i As Integer

    Dim strng As Integer = -1 ' String index
    Dim fieldStart As Integer = 0
    Dim llen As Integer = 0
    ' llen counts characters since the field start including the delimiter, so Substring(fieldStart,
    ' llen - 1) drops the delimiter. "a,b" yields "a" then "b"; an empty line yields one empty
    ' field.
    For i = 0 To lin.Length - 1
        llen += 1
        ' A double quote toggles mark, so delimiters between quotes stay inside the field; quotes
        ' are later stripped and fields trimmed. The input "a,b",c gives a,b and c.
        If lin.Chars(i) = Chr(34) Then
            mark = Not mark
        ElseIf lin.Chars(i) = delim Then
            If mark Then Continue For
            strng += 1
            ' The array grows one slot at a time once a line has more than 101 fields.
            If strng > strngs.GetUpperBound(0) Then ReDim Preserve strngs(strng)
            strngs(strng) =  lin.Substring(fieldStart, llen-1).Trim().Replace("""","")
            llen = 0
            fieldStart = i+1
        End If
    Next
    strng += 1
    llen += 1
    If strng > strngs.GetUpperBound(0) Then ReDim Preserve strngs(strng)
    strngs(strng) =  lin.Substring(fieldStart, llen-1).Trim().Replace("""","")   ' last


    ' Shrinks the array to the number of fields actually found.
    Redim Preserve strngs(strng)
    Return strngs

End Function

Friend Sub ProcessColumns(headerrow As String, delim As Char)
    ' process CSV column header row
    
    Dim j As Integer, strs() As String
    ' The header line is split with quote handling, and its fields become the new column set,
    ' replacing any existing columns.
    strs = SplitCSV(headerrow, delim)
    
    With cTextFile.cTemplate
        ReDim .cColumns(strs.GetUpperBound(0))
        For j = 0 To strs.GetUpperBound(0)
            ' Empty header fields get a numbered placeholder name such as {col3}.
            If strs(j) = "" Then strs(j) = "{col" & (j + 1).ToString & "}"
            .cColumns(j) = New clsColumn
            With .cColumns(j)
                .Name = strs(j)
                ' ColumnNumber is the 0-based field index that ImportFile reads, as in AddColumn.
                .ColumnNumber = j
                ' New delimited columns start unchecked, so nothing is imported until the user
                ' marks them.
                .Process = False
            End With
        Next
    End With
    
    ShowInput
    DrawInput
    
End Sub

Private Sub lstInput_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles lstInput.SelectedIndexChanged
    ' edit and remove enable / disable
    
    cmdColInEdit.Enabled = (lstInput.SelectedIndex <> -1)
    cmdColInRemove.Enabled = (lstInput.SelectedIndex <> -1)
    
End Sub

Private Sub mnuRemove_Click(sender As System.Object, e As System.EventArgs) Handles mnuRemove.Click
    ' remove selected column
    
    RemoveColIn(curCol)
    
End Sub

Private Sub cmdColInRemove_Click(sender As System.Object, e As System.EventArgs) Handles cmdColInRemove.Click
    ' remove selected column
    
    Dim curItemID As Integer = lstInput.SelectedIndex
    
    If curItemID = -1 Then
        AddMsg("Please select an item to remove.", eMsgTyp.info)
    Else
        RemoveColIn(curItemID)
    End If
    
End Sub

Private Sub mnuProcess_Click(sender As Object, e As EventArgs) Handles mnuProcess.Click
    ' change process status
    
    cTextFile.cTemplate.cColumns(curCol).Process = mnuProcess.Checked
    
    ShowInput
    DrawInput
    
End Sub

Private Sub mncColumn_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles mncColumn.Opening
    ' show check box
    
    mnuProcess.Checked = cTextFile.cTemplate.cColumns(curCol).Process
    
End Sub

Private Sub cmdTemplateSave_Click(sender As Object, e As EventArgs) Handles cmdTemplateSave.Click
    ' save a template
    
    Dim curIdx As Integer = cmbTemplate.SelectedIndex 
    If curIdx = -1 Then Exit Sub
    
    Dim tempName As String = ""
    
    ' Index 0 is handled as the working template: no name is suggested for it, and on saving it is
    ' moved to the end of the list and slot 0 gets a fresh template. Other templates are saved in
    ' place.
    If curIdx <> 0 Then tempName = cTextTemplates(curIdx).TemplateName
    
    tempName = InputBox ("Enter a name for this template.", "Save Template", tempName)
    If tempName = "" Then Exit Sub
    
    If curIdx = 0  Then
        curIdx = cTextTemplates.GetUpperBound(0) + 1
        ReDim Preserve cTextTemplates(curIdx)
        cTextTemplates(curIdx) = cTextTemplates(0)
        cTextTemplates(0) = New clsTextTemplate
    End If
    cTextTemplates(curIdx).TemplateName = tempName
    ' ImportFiles picks the template by extension, so the next file of this kind uses it.
    If cTextTemplates(curIdx).Extention = "" Then cTextTemplates(curIdx).Extention = IO.Path.GetExtension(cTextFile.File).TrimStart("."c)
    ' The template is written to pathTemplates under its name with the ".int" extension.
    SaveTemplate( pathTemplates & tempName & ".int", cTextTemplates(curIdx))
    ' The file now uses the saved object, so ShowTemplates can find it by reference and select it.
    cTextFile.cTemplate = cTextTemplates(curIdx)
    
    ShowTemplates
    
End Sub

Private Sub cmbTemplate_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbTemplate.SelectedIndexChanged
    ' change input template
    
    If cmbTemplate.SelectedIndex = -1 Then Exit Sub
    
    cTextFile.cTemplate = CType(cmbTemplate.SelectedItem,clsTextTemplate)
    ' Loading is raised so the control assignments below do not write back into the template or
    ' redraw halfway through.
    Loading = True
    
    With cTextFile.cTemplate
        numStart.Value = CDec(.RowFirst + 1)
        If .RowHeader = -1 Then
            chkHeaderRow.Checked = False
        Else
            numHeader.Value = CDec(.RowHeader + 1)
            chkHeaderRow.Checked = True
        End If
        ' The format index maps straight to the combo box position.
        cmbDelim.SelectedIndex = CInt(.eDel)
        txtDelimOther.Text = .OtherDelim
        
        If .eDel = eDelim.Fixed Then
            ' process fixed field file
        Else
            ' For TASS, the first data row is recomputed from the file instead of being taken from
            ' the template.
            If .eDel = eDelim.TASS Then
                ProcessTASS
            End If
        End If
        
        ChangeDelim(.eDel)
    End With
    
    ' Loading is cleared only after every control holds the template's values; the list and
    ' picture are then rebuilt.
    Loading = False
    ShowInput
    DrawInput
    
End Sub
End Class
