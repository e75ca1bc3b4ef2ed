Option Strict Off
Option Explicit On

Partial Public Class frmWoodlot
    Inherits System.Windows.Forms.Form
End Class
