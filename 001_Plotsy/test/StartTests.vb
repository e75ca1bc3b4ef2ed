Imports Plotsy
Imports Xunit

' The forms and modPLOTSY share one program state, so the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class StartTests

    ''' <summary>
    ''' Load reads style.txt and *.lay from the program folder, which in a test run is the test
    ''' host's. The build copies the shipped files beside this test, so StartPlotsy reads the
    ''' styles from here as Load reads them, and puts the layout in the user folder that Load also
    ''' searches ($HOME/Plotsy, under this run's own HOME).
    ''' </summary>
    <Fact>
    Public Sub MainFormStartsWithShippedStylesAndLayout()
        Dim f = StartPlotsy()
        Try
            Assert.Equal("Landscape", f.cmbLayout.Text)
            ' The layout's border takes its colour from the shipped styles.
            Assert.Equal("Axis", Colours(Layouts(f.cmbLayout.SelectedIndex).item(0).ColourID).name)
            Assert.True(f.mnuMain.Visible AndAlso f.mnuMain.Bottom <= f.ToolStripContainer1.Top)
            Assert.True(f.mnuToolStrip.Bottom <= f.ToolStripContainer1.ContentPanel.Top)
        Finally
            ClosePlotsy(f)
        End Try
    End Sub

End Class
