' Edits the shared style tables Colours, Fonts and LineStyle, each bound as the DataSource of an
' owner-drawn list box whose painting is handed to DrawItemColour, DrawItemFont and
' DrawItemLineStyle. Add buttons grow an array by one element, rebind its list and select the new
' row; edit and rename paths change the selected element in place and then Refresh the list. Every
' accepted change sets StylesDirty, and the OK button reads that flag to decide whether to offer
' writing txtStyles output to style.txt in pathProg.
Option Compare Text
Option Explicit On
Imports System.Drawing.Drawing2D
Public Class frmStyle

    Private Sub EditColor()

        Dim cDLG As New ColorDialog
        ' The dialog opens on the selected colour so that cancelling or accepting unchanged keeps
        ' the current value.
        cDLG.Color = Colours(lstColors.SelectedIndex).colour
        cDLG.FullOpen = True
        If cDLG.ShowDialog = Windows.Forms.DialogResult.OK Then
            Colours(lstColors.SelectedIndex).InputCode = "" 'if it came from a file, we are overriding this, so we no longer should write this value to the style file
            Colours(lstColors.SelectedIndex).colour = cDLG.Color
            StylesDirty = True
        End If
        ' The dialog is disposed only after its Color has been copied into the array.
        cDLG.Dispose()
        ' Changing an array element does not notify the bound list, so Refresh makes it repaint
        ' the edited row.
        lstColors.Refresh()

    End Sub

    Private Sub cmdColorAdd_Click(sender As Object, e As EventArgs) Handles cmdColorAdd.Click
        Dim name As String = ""
        Dim cancel As Boolean = False
        ' After gInputBox returns, cancel decides whether anything changes, and name holds the
        ' text to use.
        gInputBox("Enter a name for this colour:", "Colour name", name, cancel)
        If Not cancel Then
            ' ReDim Preserve replaces the array with one a slot longer; with an upper bound of 3
            ' the new element is index 4.
            ReDim Preserve Colours(Colours.GetUpperBound(0) + 1)
            With Colours(Colours.GetUpperBound(0))
                .name = name
                .InputCode = ""
                ' New colours start as opaque black (alpha 255, RGB 0,0,0) until the user edits
                ' them.
                .colour = System.Drawing.Color.FromArgb(255, 0, 0, 0)
            End With
            StylesDirty = True
            ' Assigning the array again is required because the list is still bound to the array
            ' object that ReDim replaced.
            lstColors.DataSource = Colours
            ' Selecting the new last row raises SelectedIndexChanged, which enables the edit and
            ' rename buttons.
            lstColors.SelectedIndex = Colours.GetUpperBound(0)
        End If
    End Sub
    ''' <summary>
    ''' Asks for a new name for the selected colour and changes only the name; the colour and
    ''' InputCode are kept.
    ''' </summary>
    Private Sub EditColorname()

        If lstColors.SelectedIndex = -1 Then
            MessageBox.Show("Please select a colour first.")
            Exit Sub
        End If
        Dim name As String
        name = Colours(lstColors.SelectedIndex).name
        Dim cancel As Boolean = False
        ' The prompt is pre-filled with the current name, so accepting it unchanged still marks
        ' the styles dirty.
        gInputBox("Enter a name for this colour:", "Colour name", name, cancel)
        If Not cancel Then
            Colours(lstColors.SelectedIndex).name = name
            StylesDirty = True
            lstColors.Refresh()
        End If

    End Sub
    Private Sub cmdColorEdit_Click(sender As Object, e As EventArgs) Handles cmdColorEdit.Click

        EditColor()

    End Sub

    Private Sub cmdColorRename_Click(sender As Object, e As EventArgs) Handles cmdColorRename.Click

        EditColorname()

    End Sub

    Private Sub EditFont()

        Dim cDLG As New FontDialog
        ' The font dialog opens on the selected entry's font, and on OK its Font replaces that
        ' entry.
        cDLG.Font = Fonts(lstFonts.SelectedIndex).fnt
        If cDLG.ShowDialog = Windows.Forms.DialogResult.OK Then
            Fonts(lstFonts.SelectedIndex).fnt = cDLG.Font
            StylesDirty = True
        End If
        cDLG.Dispose()
        lstFonts.Refresh()

    End Sub
    Private Sub EditFontname()

        Dim name As String
        ' The prompt is pre-filled with the existing font name.
        name = Fonts(lstFonts.SelectedIndex).name
        Dim cancel As Boolean = False
        gInputBox("Enter a name for this font:", "Font name", name, cancel)
        If Not cancel Then
            Fonts(lstFonts.SelectedIndex).name = name
            lstFonts.Refresh()
            StylesDirty = True
        End If

    End Sub

    Private Sub cmdFontAdd_Click(sender As Object, e As EventArgs) Handles cmdFontAdd.Click
        Dim name As String = ""
        Dim cancel As Boolean = False
        gInputBox("Enter a name for this font:", "Font name", name, cancel)
        If Not cancel Then
            ReDim Preserve Fonts(Fonts.GetUpperBound(0) + 1)
            With Fonts(Fonts.GetUpperBound(0))
                .name = name
                ' New fonts default to Arial at size 10 until edited.
                .fnt = New Font("Arial", 10)
            End With
            StylesDirty = True
            lstFonts.DataSource = Fonts
            lstFonts.SelectedIndex = Fonts.GetUpperBound(0)
        End If

    End Sub

    Private Sub cmdFontEdit_Click(sender As Object, e As EventArgs) Handles cmdFontEdit.Click

        EditFont()

    End Sub

    Private Sub cmdFontRename_Click(sender As Object, e As EventArgs) Handles cmdFontRename.Click

        EditFontname()

    End Sub

    Private Sub lstFonts_DoubleClick(sender As Object, e As EventArgs) Handles lstFonts.DoubleClick
        ' The double-click arrives as MouseEventArgs, and its X coordinate picks which editor to
        ' open.
        Dim evHit As MouseEventArgs = e
        If lstFonts.SelectedIndex = -1 Then
            MessageBox.Show("Please select a Font first.")
            Exit Sub
        End If
        ' Clicks in the left 50 pixels of a row edit the font itself and clicks further right
        ' rename it; for example X=30 opens EditFont and X=120 opens EditFontname.
        If evHit.X > 50 Then
            EditFontname()
        Else
            EditFont()

        End If
    End Sub
    Private Sub cmdLineStyleEdit_Click(sender As Object, e As EventArgs) Handles cmdLineStyleEdit.Click

        EditLineStyle()

    End Sub


    Private Sub lstColors_DoubleClick(sender As Object, e As EventArgs) Handles lstColors.DoubleClick
        Dim evHit As MouseEventArgs = e
        If lstColors.SelectedIndex = -1 Then
            MessageBox.Show("Please select a Colour first.")
            Exit Sub
        End If
        ' Uses the same 50-pixel split as the font list: X=20 opens the colour dialog and X=80
        ' asks for a new name.
        If evHit.X > 50 Then
            EditColorname()
        Else
            EditColor()
        End If

    End Sub

    Private Sub lstColors_DrawItem(sender As Object, e As DrawItemEventArgs) Handles lstColors.DrawItem

        DrawItemColour(e)

    End Sub

    Private Sub lstColors_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstColors.SelectedIndexChanged
        ' The edit and rename buttons are enabled only while a row is selected, which keeps the
        ' editors off index -1.
        cmdColorEdit.Enabled = Not (lstColors.SelectedIndex = -1)
        cmdColorRename.Enabled = Not (lstColors.SelectedIndex = -1)
    End Sub

    Private Sub lstLineStyles_DoubleClick(sender As Object, e As EventArgs) Handles lstLineStyles.DoubleClick
        Dim evHit As MouseEventArgs = e
        If lstLineStyles.SelectedIndex = -1 Then
            MessageBox.Show("Please select a Line Style first.")
            Exit Sub
        End If
        EditLineStyle()

    End Sub

    Private Sub lstLineStyles_DrawItem(sender As Object, e As DrawItemEventArgs) Handles lstLineStyles.DrawItem

        DrawItemLineStyle(e)

    End Sub

    Private Sub lstLineStyles_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstLineStyles.SelectedIndexChanged
        cmdLineStyleEdit.Enabled = Not (lstLineStyles.SelectedIndex = -1)
    End Sub

    Private Sub lstFonts_DrawItem(sender As Object, e As DrawItemEventArgs) Handles lstFonts.DrawItem

        DrawItemFont(e)

    End Sub

    Private Sub lstFonts_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstFonts.SelectedIndexChanged
        cmdFontEdit.Enabled = Not (lstFonts.SelectedIndex = -1)
        cmdFontRename.Enabled = Not (lstFonts.SelectedIndex = -1)
    End Sub


    Private Sub cmdLineStyleAdd_Click(sender As Object, e As EventArgs) Handles cmdLineStyleAdd.Click
        Dim name As String = ""
        Dim cancel As Boolean = False
        gInputBox("Enter a name for this Line:", "Line name", name, cancel)
        If Not cancel Then
            ReDim Preserve LineStyle(LineStyle.GetUpperBound(0) + 1)
            With LineStyle(LineStyle.GetUpperBound(0))
                .name = name
                ' A stored 10 appears in the line dialog as 0.01 because EditLineStyle divides by
                ' 1000.
                .Thickness = 10 ' thickness is in thousandths of a pixel
                .LineTypeID = DashStyle.Solid
            End With
            StylesDirty = True
            lstLineStyles.DataSource = LineStyle
            lstLineStyles.SelectedIndex = LineStyle.GetUpperBound(0)
        End If

    End Sub

    ''' <summary>
    ''' Fills frmLineStyle from the selected entry, and on OK copies type, type name, thickness and
    ''' name back.
    ''' </summary>
    Private Sub EditLineStyle()

        Dim dlg As New frmLineStyle
        Dim lst As DashStyle
        ' The combo is filled in DashStyle enum order, Solid=0 through Custom=5, so a combo index
        ' equals the DashStyle value.
        For Each lst In [Enum].GetValues(GetType(DashStyle))
            dlg.cmbLineStyle.Items.Add(lst)
        Next
        dlg.cmbLineStyle.SelectedIndex = LineStyle(lstLineStyles.SelectedIndex).LineTypeID
        ' Stored thousandths become display units: 1500 shows as 1.5.
        dlg.numThickness.Value = LineStyle(lstLineStyles.SelectedIndex).Thickness / 1000
        dlg.txtname.Text = LineStyle(lstLineStyles.SelectedIndex).name
        If dlg.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' Storing SelectedIndex relies on that index-to-enum match, and the combo Text is kept
            ' as the readable type name.
            LineStyle(lstLineStyles.SelectedIndex).LineTypeID = dlg.cmbLineStyle.SelectedIndex
            LineStyle(lstLineStyles.SelectedIndex).LineTypename = dlg.cmbLineStyle.Text
            ' Display units become thousandths again: 2.5 is stored as 2500.
            LineStyle(lstLineStyles.SelectedIndex).Thickness = dlg.numThickness.Value * 1000
            LineStyle(lstLineStyles.SelectedIndex).name = dlg.txtname.Text
            StylesDirty = True
        End If
        dlg.Dispose()
        lstLineStyles.Refresh()

    End Sub

    Private Sub frmStyle_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'put functions here that are to be called when the form shows
        lstColors.ItemHeight = lstColors.ItemHeight * scl
        lstFonts.ItemHeight = lstFonts.ItemHeight * scl
        lstLineStyles.ItemHeight = lstLineStyles.ItemHeight * scl
        ' fill lists as datasources
        lstColors.DataSource = Colours
        lstFonts.DataSource = Fonts
        lstLineStyles.DataSource = LineStyle
    End Sub

    Private Sub cmdOk_Click(sender As Object, e As EventArgs) Handles cmdOk.Click
        If StylesDirty Then
            If MessageBox.Show("Save changes to disk?", "Styles changed", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                ' The file is written only when something changed and the user answers Yes;
                ' answering No leaves StylesDirty set.
                Dim fstyle As String = pathProg & "style.txt"
                ' No graph is passed, so txtStyles is called with Nothing for its clsGraph
                ' argument.
                Dim gz As clsGraph = Nothing
                System.IO.File.WriteAllText(fstyle, txtStyles(gz))
                ' The flag is cleared only after WriteAllText returns, so a failed write leaves
                ' the styles marked as changed.
                StylesDirty = False
            End If
        End If
    End Sub

End Class
