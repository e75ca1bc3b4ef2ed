Option Strict Off
Option Explicit On

Partial Public Class frmPLOTSY
    Inherits System.Windows.Forms.Form
End Class
