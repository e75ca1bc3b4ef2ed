Public Class frmSpecMapItem
    ''' <summary>
    ''' Both buttons close; DialogResult, set on each button in the designer, tells OK from Cancel.
    ''' </summary>
    Private Sub cmd_Click(sender As Object, e As EventArgs) Handles cmdOK.Click, cmdCancel.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' lblCurveInfo names the chosen site index species' default curve and its source.
    ''' </summary>
    Private Sub cmbSiteCurve_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbSiteCurve.SelectedIndexChanged
        Dim cSpec As modSIndex.clsSiteSpecies = cmbSiteCurve.SelectedItem
        If cSpec Is Nothing OrElse cSpec.code = "" Then
            lblCurveInfo.Text = ""
        Else
            lblCurveInfo.Text = cCurves(cSpec.NatCurveID).ToString & " " & cCurves(cSpec.NatCurveID).Source
        End If
    End Sub
End Class
