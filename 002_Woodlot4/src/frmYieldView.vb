' Shows one yield curve in a form: a header text box with version, run date, errors, warnings and
' descriptive text, plus a list view table of per-age values. LoadData stores the curve and its
' name in two fields that every toolbar handler reads, then builds the table. The mode button
' rebuilds the table in input mode, with values computed for each age from the curve, or output
' mode, with stored per-age records and per-species volume columns. The copy button serialises
' whatever the table currently shows, and the plot button passes the stored curve to the plotting
' routine.
Imports System.Text

Public Class frmYieldView

    ''' <summary>
    ''' Stays Nothing until LoadData is called, and UpdateTable draws nothing while it is Nothing.
    ''' </summary>
    Private yldYield As clsYield = Nothing
    Private yldName As String = ""

    ''' <summary>
    ''' Load a yield curve to view.
    ''' </summary>
    Friend Sub LoadData(ByVal Name As String, ByVal cYield As clsYield)
        yldYield = cYield
        yldName = Name
        ' The first display is always output mode, whatever the mode button's caption says.
        UpdateTable(True)
    End Sub

    ''' <summary>
    ''' Update the table.
    ''' </summary>
    Private Sub UpdateTable(outputmode As Boolean)
        If yldYield IsNot Nothing Then
            With yldYield
                Me.Text = yldName & " - Yield Curve"
                txtHeader.Text = ""
                txtHeader.Text &= "Version: " & .ModelVersion & vbNewLine
                txtHeader.Text &= "Rundate: " & .RunDate.ToString("MMM d, yyyy") & vbNewLine
                For Each strErr As String In .Errors
                    txtHeader.Text &= strErr & vbNewLine
                Next
                For Each strWarn As String In .Warnings
                    txtHeader.Text &= strWarn & vbNewLine
                Next
                ' The version and run date lines are always present here, so a blank line always
                ' separates them from the information text.
                If txtHeader.Text <> "" Then
                    txtHeader.Text &= vbNewLine
                End If
                txtHeader.Text &= .Information & .Header.Trim
                If .cYldGrp IsNot Nothing Then txtHeader.Text &= vbNewLine & vbNewLine & .cYldGrp.Row
                ' Setup the data grid.
                lsvData.Items.Clear()
                lsvData.Columns.Clear()
                lsvData.FullRowSelect = True
                lsvData.Columns.Add("Age (yrs)", 90, HorizontalAlignment.Right)
                lsvData.Columns.Add("Volume (m³/ha)", 90, HorizontalAlignment.Right)
                lsvData.Columns.Add("Height (m)", 90, HorizontalAlignment.Right)
                lsvData.Columns.Add("DBH (cm)", 90, HorizontalAlignment.Right)
                lsvData.Columns.Add("MAI (m³/ha/yr)", 90, HorizontalAlignment.Right)
                ' The culmination age is looked up once; in both modes the row whose age equals it
                ' is highlighted and selected.
                Dim intCulm As Integer = .GetCulmination()
                If outputmode = False Then
                    lsvData.Columns.Add("Deciduous (%)", 90, HorizontalAlignment.Right)
                ' Input mode has 301 rows, ages 0 through 300 inclusive, all computed from the
                ' curve.
                For lngRun As Integer = 0 To 300
                    Dim itmX As ListViewItem = New ListViewItem(lngRun.ToString("0"))
                    If lngRun = intCulm Then
                        itmX.BackColor = colorHighlight
                        itmX.Selected = True
                    End If
                    itmX.SubItems.Add(.GetVolume(lngRun).ToString("0.0"))  ' Volume
                    itmX.SubItems.Add(.GetHeight(lngRun).ToString("0.00"))  ' Height
                    itmX.SubItems.Add(.GetDBH(lngRun).ToString("0.0"))  ' DBH
                    ' MAI is volume divided by age, e.g. 250.0 m³/ha at age 50 gives 5.000; age 0
                    ' is written as 0.000 to avoid dividing by zero.
                    If lngRun > 0 Then itmX.SubItems.Add((.GetVolume(lngRun) / lngRun).ToString("0.000")) Else itmX.SubItems.Add("0.000")  ' MAI
                    itmX.SubItems.Add(.GetDecidPortion(lngRun).ToString("0.000"))  ' Deciduous %
                    lsvData.Items.Add(itmX)
                Next
                Else ' Output mode.
                    ' Output mode.
                    lsvData.Columns.Add("Basal Area (cm²)", 90, HorizontalAlignment.Right)
                    lsvData.Columns.Add("TPH (#)", 90, HorizontalAlignment.Right)
                    For lngSpec As Integer = 0 To .cSpecies.GetUpperBound(0)
                        ' A species gets a column only if it and its SpecVRI are present; the row
                        ' loop applies the same test so each row's subitems line up with these
                        ' columns.
                        If .cSpecies(lngSpec) IsNot Nothing AndAlso .cSpecies(lngSpec).SpecVRI IsNot Nothing Then lsvData.Columns.Add(.cSpecies(lngSpec).SpecVRI.Code.Trim & " (m³/ha)", 90, HorizontalAlignment.Right)
                    Next
                    For lngRun As Integer = 0 To .cSpecData.GetUpperBound(0)
                        If .cSpecData(lngRun) IsNot Nothing Then
                            With .cSpecData(lngRun)
                                Dim itmX As ListViewItem = New ListViewItem(.Age.ToString("0"))
                                If .Age = intCulm Then
                                    itmX.BackColor = colorHighlight
                                    itmX.Selected = True
                                End If
                                ' Record values are stored as scaled integers and divided back for
                                ' display, e.g. Heightx100 of 2345 shows as 23.45.
                                itmX.SubItems.Add((.VolumeTotx10 / 10).ToString("0.0"))
                                itmX.SubItems.Add((.Heightx100 / 100).ToString("0.00"))
                                itmX.SubItems.Add((.DBHx10 / 10).ToString("0.0"))
                                If .Age > 0 Then itmX.SubItems.Add((.VolumeTotx10 / 10 / .Age).ToString("0.000")) Else itmX.SubItems.Add("0.000")
                                itmX.SubItems.Add((.BasalAreax100 / 100).ToString("0.00"))
                                itmX.SubItems.Add((.TPHx10 / 10).ToString("0.0"))
                                For lngSpec As Integer = 0 To yldYield.cSpecies.GetUpperBound(0)
                                    If yldYield.cSpecies(lngSpec) IsNot Nothing AndAlso yldYield.cSpecies(lngSpec).SpecVRI IsNot Nothing Then
                                        itmX.SubItems.Add((.SpecVolx10(lngSpec) / 10).ToString("0.0"))
                                    End If
                                Next
                                lsvData.Items.Add(itmX)
                            End With
                        End If
                    Next
                End If
                lsvData.Select()
                ' If no row's age matched the culmination, nothing is selected and nothing is
                ' scrolled.
                If lsvData.SelectedItems.Count > 0 Then lsvData.SelectedItems(0).EnsureVisible()
            End With
        End If
    End Sub


    Private Sub tsbPlotsy_Click(sender As Object, e As EventArgs) Handles tsbPlotsy.Click
        PlotYieldTable(yldName, yldYield)
    End Sub

    Private Sub tsbCopy_Click(sender As Object, e As EventArgs) Handles tsbCopy.Click
        ' Dump the data to the clipboard.
        Dim strOut As New StringBuilder
        ' Don't forget to clear the clipboard!
        Clipboard.Clear()
        ' The text comes from the list view as displayed, so the copy follows the current mode.
        ListviewToText(strOut, Me.lsvData)  ' Create the output text.
        Clipboard.SetText(strOut.ToString)
    End Sub

    Private Sub tsbMode_Click(sender As Object, e As EventArgs) Handles tsbMode.Click
        Dim blnOutput As Boolean
        ' The mode comes from the button caption, not a stored flag: Output Data switches to input
        ' mode and relabels the button Input Data, and any other caption switches to output mode.
        If tsbMode.Text = "Output Data" Then
            tsbMode.Text = "Input Data"
            blnOutput = False
        Else
            tsbMode.Text = "Output Data"
            blnOutput = True
        End If
        UpdateTable(blnOutput)
    End Sub
End Class
