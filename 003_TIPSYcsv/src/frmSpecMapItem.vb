Public Class frmSpecMapItem
    ''' <summary>
    ''' Both buttons close; DialogResult, set on each button in the designer, tells OK from Cancel.
    ''' </summary>
    Private Sub cmd_Click(sender As Object, e As EventArgs) Handles cmdOK.Click, cmdCancel.Click
        Me.Close()
    End Sub
End Class
