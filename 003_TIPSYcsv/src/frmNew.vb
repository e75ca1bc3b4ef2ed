''' <summary>
''' Declares a public class that adds no members, fields or behavior.
''' </summary>
Public Class frmNew

End Class
