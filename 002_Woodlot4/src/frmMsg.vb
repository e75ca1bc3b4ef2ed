''' <summary>
''' Shows the global message log cMessages in an owner-drawn list whose row indices must match the
''' array's indices. Loading copies every message in, Clear empties both the array and the list, and
''' each row is painted with a type icon beside its text.
''' </summary>
Public Class frmMsg
	Private Sub frmMsg_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
		Me.lstMsg.Items.AddRange(cMessages)
	End Sub
	Private Sub cmdClear_Click(sender As System.Object, e As System.EventArgs) Handles cmdClear.Click
		AddMsg("Clear Log", eMsgTyp.info, True)
		cMessages = New clsMsg() {}
		lstMsg.Items.Clear()
	End Sub

	Private Sub lstMsg_DrawItem(sender As Object, e As System.Windows.Forms.DrawItemEventArgs) Handles lstMsg.DrawItem
		' An index of -1 comes with no item to draw, and there is nothing to paint.
		If e.Index = -1 Then Exit Sub
		Dim cMsg As clsMsg = cMessages(e.Index)
		Dim fontColor As Brush
		If (e.State And DrawItemState.Selected) = DrawItemState.Selected Then
			fontColor = Brushes.White
		Else
			fontColor = Brushes.Black
		End If
		e.DrawBackground()
		' The icon is picked by the integer value of typ, so the enum's order must follow the
		' image list's order; the text starts 18 pixels right to clear the icon.
		e.Graphics.DrawImageUnscaled(imgMessage.Images(CType(cMsg.typ, Integer)), e.Bounds.X, e.Bounds.Y + 1)
		e.Graphics.DrawString(cMsg.msg, e.Font, fontColor, e.Bounds.X + 18, e.Bounds.Y + 3)
		e.DrawFocusRectangle()
		cMsg = Nothing
	End Sub
End Class
