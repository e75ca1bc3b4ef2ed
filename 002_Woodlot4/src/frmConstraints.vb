''' <summary>
''' A form for choosing a constraint type and, optionally, one item of a classifier. PrepareForm
''' fills both lists from sConstraint and cClassifiers, and its index assignments raise the change
''' handlers, which show or hide the matching inputs, unit label and description.
''' </summary>
Public Class frmConstraints

    Public Sub PrepareForm()

        ' numAge sits exactly over numHt; the type handler shows at most one of them.
        numAge.Location = numHt.Location
        cmbType.Items.Clear()
        cmbType.Items.AddRange(sConstraint)
        cmbType.SelectedIndex = 0

        cmbClassifier.Items.Clear()
        cmbClassifier.Items.Add("All")
        cmbClassifier.Items.AddRange(cClassifiers)
        cmbClassifier.SelectedIndex = 0

    End Sub

    Private Sub cmbClassifier_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbClassifier.SelectedIndexChanged

        cmbItems.Items.Clear()
        Dim iCounter As Integer
        ' "All" occupies position 0, so selecting position 2 picks cClassifiers(1), and "All"
        ' gives -1, which hides the item list.
        iCounter = cmbClassifier.SelectedIndex - 1
        If iCounter >= 0 And iCounter <= cClassifiers.GetUpperBound(0) Then
            cClassifiers(iCounter).UpdateArea()
            cmbItems.Items.AddRange(cClassifiers(iCounter).cItems)
            cmbItems.SelectedIndex = 0
            cmbItems.Visible = True
            lblIs.Visible = True
        Else
            cmbItems.Visible = False
            lblIs.Visible = False
        End If

    End Sub

    Private Sub cmbType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbType.SelectedIndexChanged

        ' Type 2 takes a height in metres and type 3 an age in years.
        numHt.Visible = cmbType.SelectedIndex = 2
        numAge.Visible = cmbType.SelectedIndex = 3
        lblUnit.Visible = cmbType.SelectedIndex > 1
        Select Case cmbType.SelectedIndex
            Case 2 : lblUnit.Text = "m"
            Case 3 : lblUnit.Text = "yrs"
        End Select
        ' An index of -1 means no type is selected; otherwise sConstraintDesc is read at the same
        ' index as sConstraint.
        If cmbType.SelectedIndex = -1 Then : lblDesc.Text = ""
        Else : lblDesc.Text = sConstraintDesc(cmbType.SelectedIndex)
        End If

    End Sub

End Class
