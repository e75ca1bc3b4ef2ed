''' <summary>
''' Edits one line style for frmStyle.EditLineStyle: cmbLineStyle lists the DashStyle values in
''' order, numThickness shows the thickness over 1000.
''' </summary>
Public Class frmLineStyle
End Class
