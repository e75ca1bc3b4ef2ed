''' <summary>
''' Enables the custom delimiter text box only while the Other option is selected.
''' </summary>
Public Class frmExport

    ''' <summary>
    ''' All four delimiter options share this handler, so any selection change re-syncs the box.
    ''' </summary>
    Private Sub optDel_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optDelComma.CheckedChanged, optDelOther.CheckedChanged, optDelSpace.CheckedChanged, optDelTab.CheckedChanged
        txtDelOther.Enabled = optDelOther.Checked
    End Sub
End Class
