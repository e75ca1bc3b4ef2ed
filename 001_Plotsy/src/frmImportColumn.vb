''' <summary>
''' Edits one import column for frmImport.EditColumn, which fills the controls, shows From/Width
''' for fixed-width files and Column otherwise, and reads them back after OK.
''' </summary>
Public Class frmImportColumn
End Class
