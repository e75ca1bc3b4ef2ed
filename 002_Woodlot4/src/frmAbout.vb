' Fills the about dialog on load with version strings for the program and its components, shows an
' expiry notice in red when one is set, and closes on the close button.
Option Strict On

Public NotInheritable Class frmAbout

    Private Sub frmAbout_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblPlotsy.text = VersionPLOTSY
        lblTIPSY.text = VersionTIPSY
        lblVDYP.Text = VersionVDYP
        If VersionExpires <> "" Then
            Version.ForeColor = Color.Red
            Version.Text = VersionWoodlot & " (Expires: " & VersionExpires & ")" & VBCrLf & My.Application.Info.Copyright
        Else
            Version.Text = VersionWoodlot & VBCrLf & My.Application.Info.Copyright
        End If
        lblSindex.text = VersionSINDEX
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

End Class
