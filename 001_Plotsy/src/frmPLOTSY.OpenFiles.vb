' Opens graph, data source/regime and graph template files from the main form's menus and
' toolbars, and keeps the form's commands and layout list in step with what is selected. The open
' handler sends each chosen file to GetDataSource, LoadDataSource or LoadGraphTemplate according
' to the dialog filter, then redraws once through RefreshGraph. EnableButtons reads the selections
' in lstDataSource and lstGraphTemplate, plus the shared Graph array, to decide which commands can
' be used. RefreshLayout copies names from the shared Layouts array into cmbLayout.
Option Compare Text
Option Strict Off
Option Explicit On

Imports Plotsy.modPLOTSY
Imports System.Drawing
Imports Microsoft.VisualBasic
Imports System.IO

Partial Public Class frmPLOTSY
    Inherits System.Windows.Forms.Form
#Region " Open Screen "


    ''' <summary>
    ''' Every file picked in one dialog goes through the same branch, chosen by the dialog's final
    ''' filter. iItmID keeps only the last template id loaded, and the graph is refreshed once after
    ''' the loop rather than once per file.
    ''' </summary>
    Private Sub tsOpenGraph_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmOpenGraphTemplate.Click, tscOpenGraphTemplate.Click, tsmOpenDataSource.Click, tscOpenDataSource.Click, tsbOpenGraph.Click, tsmOpenGraph.Click

        Dim MyDialog As New System.Windows.Forms.OpenFileDialog
        Dim iShowAll As Boolean = False
        Dim oDataSource As clsDataSource = Nothing
        Dim iItmID As Integer = -1

        ' Graph Type applied only when none currently is selected.
        If lstGraphTemplate.SelectedIndex = -1 Then iShowAll = True

        MyDialog.Filter = "PLOTSY Graph (*.gph)|*.gph|PLOTSY Data Source / Regime (*.tdt;*.rgm)|*.tdt;*.rgm|PLOTSY Graph Template (*.grt)|*.grt"
        MyDialog.Multiselect = True
        ' Ensure no selection is passed between openings of file dialog, and set filter to relevant document type.
        Select Case sender.GetType.ToString
            Case "System.Windows.Forms.ToolStripMenuItem"
                ' The sender's Tag is a zero-based filter number: a Tag of 1 gives FilterIndex 2,
                ' the data source/regime filter, and a missing Tag converts to 0, giving the graph
                ' filter.
                MyDialog.FilterIndex = Convert.ToInt16(CType(sender, System.Windows.Forms.ToolStripMenuItem).Tag) + 1
            Case "System.Windows.Forms.ToolStripButton"
                MyDialog.FilterIndex = Convert.ToInt16(CType(sender, System.Windows.Forms.ToolStripButton).Tag) + 1
            Case Else
                MyDialog.FilterIndex = 1
        End Select

        Dim PathName As String

        MyDialog.InitialDirectory = pathUser
        If MyDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            For Each PathName In MyDialog.FileNames
                ' FilterIndex is read after the dialog closes, so it reflects the filter the user
                ' last chose, not the one preset from the Tag.
                Select Case MyDialog.FilterIndex
                    Case 1
                        ' A graph file is read first as a data source and then, from the same
                        ' path, as a graph template. A file that yields no data source loads no
                        ' template, so an earlier file's template id stays in iItmID.
                        oDataSource = GetDataSource(PathName, lstDataSource, Nothing)
                        LoadDataSource(oDataSource)
                        If oDataSource Is Nothing Then Continue For
                        iItmID = LoadGraphTemplate(PathName)
                        ' Selected after its template is loaded, as LoadFile does, so the graph
                        ' drawn is this file's.
                        lstDataSource.SelectedItem = oDataSource
                    Case 2
                        oDataSource = GetDataSource(PathName, lstDataSource, Nothing)
                        LoadDataSource(oDataSource)
                        If oDataSource IsNot Nothing Then lstDataSource.SelectedItem = oDataSource
                    Case 3
                        iItmID = LoadGraphTemplate(PathName)
                End Select
            Next PathName
        End If
        MyDialog.Dispose()
        ' -1 means no template was loaded, for example when the dialog was cancelled or only data
        ' sources were opened.
        If iItmID > -1 Then RefreshGraph(iItmID)

    End Sub

    Private Sub EnableButtons()

        ' A graph exists only when both lists have a selection and the template index lies within
        ' the Graph array. The upper-bound test keeps Graph from being indexed past its end below.
        Dim bIsGraph As Boolean = lstDataSource.SelectedIndex > -1 And lstGraphTemplate.SelectedIndex > -1 And lstGraphTemplate.SelectedIndex <= Graph.GetUpperBound(0)
        Dim bIsMultiSeries As Boolean = bIsGraph

        If bIsGraph Then
            ' A template with a theme column (defThemeColID other than -1) counts as multi-series
            ' and enables the Themes commands.
            bIsMultiSeries = (Graph(lstGraphTemplate.SelectedIndex).defThemeColID <> -1)
            bIsGraph = True
        End If

        ' Graph Edit
        tsmEditGraphType.Enabled = bIsGraph
        tsbEditGraphType.Enabled = bIsGraph
        butEditGraphType.Enabled = bIsGraph
        tscEditGraphType.Enabled = bIsGraph

        tsmSeries.Enabled = bIsGraph
        tscSeries.Enabled = bIsGraph
        butSeries.Enabled = bIsGraph
        tsbSeries.Enabled = bIsGraph

        tsmThemes.Enabled = bIsMultiSeries
        tscThemes.Enabled = bIsMultiSeries
        butThemes.Enabled = bIsMultiSeries
        tsbThemes.Enabled = bIsMultiSeries

        ' The same theme-column test shows exactly one of the Series and Themes buttons. With no
        ' valid template selected, their visibility is left unchanged.
        If lstGraphTemplate.SelectedIndex <> -1 AndAlso lstGraphTemplate.SelectedIndex <= Graph.GetUpperBound(0) Then
            butSeries.Visible = (Graph(lstGraphTemplate.SelectedIndex).defThemeColID = -1)
            butThemes.Visible = (Graph(lstGraphTemplate.SelectedIndex).defThemeColID <> -1)
        End If


        ' Graph Type
        tscDeleteGraphTemplate.Enabled = lstGraphTemplate.SelectedIndex > -1

        tscDeleteGraphTemplate.Enabled = lstGraphTemplate.SelectedIndex > -1
        tsmSaveGraphTemplate.Enabled = lstGraphTemplate.SelectedIndex > -1

        ' Data
        tscViewDataSource.Enabled = lstDataSource.SelectedIndex > -1
        tscDeleteDataSource.Enabled = lstDataSource.SelectedIndex > -1
        tscRenameDataSourceDescription.Enabled = lstDataSource.SelectedIndex > -1

        ' Print
        tsmPrintGraph.Enabled = bIsGraph
        tsmPrintPreview.Enabled = bIsGraph
        tsbPrint.Enabled = bIsGraph
        tsbPrintPreview.Enabled = bIsGraph
        ' Copy
        tsmSaveGraph.Enabled = bIsGraph
        tsbSaveGraph.Enabled = bIsGraph
        tsmExportGraph.Enabled = bIsGraph
        ' Data export and copy need only a data source, not a template.
        tsmExportData.Enabled = lstDataSource.SelectedIndex > -1
        tsmCopy.Enabled = lstDataSource.SelectedIndex > -1
        tsbCopy.Enabled = lstDataSource.SelectedIndex > -1

        ' Graph Type
        butNewGraphType.Enabled = (lstDataSource.SelectedIndex > -1)
        tsbNewGraphType.Enabled = (lstDataSource.SelectedIndex > -1)
        tsmNewGraphType.Enabled = (lstDataSource.SelectedIndex > -1)

        ' Data
        tsbViewDataSource.Enabled = (lstDataSource.SelectedIndex > -1)
        tsmViewDataSource.Enabled = (lstDataSource.SelectedIndex > -1)

        ' Graph Template
        tscNewGraphTemplate.Enabled = (lstDataSource.SelectedIndex > -1)


    End Sub

    Private Sub RefreshLayout()
        Dim iLayout As Integer

        ' Existing combo entries are renamed in place and new ones are appended, but entries
        ' beyond the Layouts count are not removed. With 3 layouts and 2 combo items, items 0 and
        ' 1 are overwritten and item 2 is added.
        For iLayout = 0 To Layouts.GetUpperBound(0)
            If iLayout >= cmbLayout.Items.Count Then
                cmbLayout.Items.Add(Layouts(iLayout).name)
            Else

                cmbLayout.Items(iLayout) = Layouts(iLayout).name
            End If
        Next
        ' The first layout is selected only when nothing is selected, so the user's choice
        ' survives a refresh.
        If cmbLayout.SelectedIndex = -1 And cmbLayout.Items.Count > 0 Then cmbLayout.SelectedIndex = 0

    End Sub

#End Region

End Class
