''' <summary>
''' Computes a site index from a chosen species, an age (breast height or total) and a height, and
''' recomputes it whenever any of these inputs changes. ShowSpecies fills the species list from
''' cSpecVRI and can preselect one. Each change handler then calls CalcSI, which checks the inputs
''' in order and stops at the first problem. ShowMsg owns the result display: a pink "--" with OK
''' disabled, or a green value with OK enabled.
''' </summary>
Public Class frmSI

    Friend Sub ShowSpecies(ByVal SpecCode As String)

        cmbSpecies.Items.Clear()
        cmbSpecies.Items.AddRange(cSpecVRI)

        ' An empty code, or one with no match, leaves nothing selected. The match ignores case, so
        ' "fd" selects "FD". Setting SelectedItem raises SelectedIndexChanged, which runs CalcSI.
        If SpecCode <> "" Then
            For i As Integer = 0 To cSpecVRI.GetUpperBound(0)
                If String.Compare(cSpecVRI(i).Code, SpecCode, True) = 0 Then
                    cmbSpecies.SelectedItem = cSpecVRI(i)
                    Exit Sub
                End If
            Next
        End If
    End Sub

    Private Sub txtHeight_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtHeight.TextChanged
        CalcSI()
    End Sub

    ''' <summary>
    ''' -1 is the marker for "no value", so a computed SI of exactly -1 would be shown as the
    ''' message rather than as a number.
    ''' </summary>
    Private Sub ShowMsg(ByVal msg As String, Optional ByVal SI As Double = -1)
        'if SI=-1 then msg is reason to not show SI (shown on pink background in place of SI). Else msg can be empty.
        If SI = -1 Then
            Me.lblSI.Text = ("--")
            Me.lblSI.BackColor = Color.LightPink
            cmdOK.Enabled = False
            lblInfo.Text = msg
        Else
            ' Rounds to one decimal, so 18.27 shows as "18.3".
            Me.lblSI.Text = SI.ToString("0.0")
            Me.lblSI.BackColor = Color.LightGreen
            cmdOK.Enabled = True
            lblInfo.Text = ""
        End If
    End Sub

    Private Sub CalcSI()
        'peform the calculation of Site Index 
        Dim sp As clsSpeciesVRI

        'find the species
        If cmbSpecies.SelectedItem Is Nothing Then
            'no selected species, so we're done here
            ShowMsg("Please select a species.")
            Exit Sub
        End If

        sp = cmbSpecies.SelectedItem
        ' A species with no linked curve cannot be computed, so the form stops here with a
        ' message.
        If sp.cSpecVDYP Is Nothing Then
            'need to check here to prevent the cursor from never changing back when species doesn't exist to edit
            ShowMsg("No Curve for this species.")
            Exit Sub
        End If

        'get the age
        Dim age As Integer
        Dim ageType As eAgeType
        If Me.optAgeBH.Checked Then
            ageType = eAgeType.Breast
            If gIsNumeric(txtAgeBH.Text) Then
                ' age is an Integer, so a decimal entry is rounded on assignment: 15.6 becomes 16.
                age = CDbl(txtAgeBH.Text)
            Else
                ShowMsg("Invalid Breast Height Age")
                Exit Sub
            End If
        ElseIf Me.optAgeT.Checked Then
            ageType = eAgeType.Total
            If gIsNumeric(txtAgeT.Text) Then
                age = CDbl(txtAgeT.Text)
            Else
                ShowMsg("Invalid Total Age")
                Exit Sub
            End If
        Else 'none checked
            ShowMsg("Select Total Age or Breast Height Age")
            Exit Sub
        End If

        'get teh height
        Dim hgt As Double = 0
        If gIsNumeric(Me.txtHeight.Text) Then
            hgt = CDbl(txtHeight.Text)
        Else
            ShowMsg("Invalid Height")
            Exit Sub
        End If

        'tshow the site index
        Dim SI As Double = 0
        ' The curve is picked by the project's coast or interior setting. A negative result is
        ' treated as a failed calculation.
        SI = calcSite(sp.cSpecVDYP.SIndex(cProject.CoastInterior).NatCurveID, hgt, age, ageType)
        If SI < 0 Then
            ShowMsg("error calculating SI")
            Exit Sub
        End If

        ShowMsg("", SI)
        cmdOK.Enabled = True
    End Sub

    Private Sub txtAge_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtAgeT.TextChanged, txtAgeBH.TextChanged
        CalcSI()
    End Sub

    Private Sub cmbSpecies_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbSpecies.SelectedIndexChanged
        CalcSI()
    End Sub

    Private Sub optAgeBH_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles optAgeBH.CheckedChanged
        ' Only the checked option's box is shown, matching the single box that CalcSI reads.
        Me.txtAgeBH.Visible = Me.optAgeBH.Checked
        CalcSI()
    End Sub

    Private Sub optAgeT_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles optAgeT.CheckedChanged
        Me.txtAgeT.Visible = Me.optAgeT.Checked
        CalcSI()
    End Sub
End Class
