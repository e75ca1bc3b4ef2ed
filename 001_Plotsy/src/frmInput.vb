''' <summary>
''' The input box of gInputBox: the caller sets the caption, lblTitle and txtText and reads
''' txtText back after OK.
''' </summary>
Public Class frmInput
End Class
