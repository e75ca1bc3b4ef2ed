''' <summary>
''' Lets the user edit a monitor object, cMon, through the form's controls. SetupMonitor fills the
''' template list from cTextTemplates, ShowMonitor copies cMon's settings into the controls, and
''' SaveMonitor copies them back. cMon must be assigned, and SetupMonitor called, before ShowMonitor
''' runs.
''' </summary>
Public Class frmMonitorFolder

    Friend cMon As clsMonitor = Nothing

#Region "Setup monitor components"
    Friend Sub SetupMonitor()
        cmbInputTemplate.Items.Clear()
        cmbInputTemplate.Items.AddRange(cTextTemplates)
    End Sub

    Friend Sub ShowMonitor()
        ' A monitor on the built-in temp folder cannot be confirmed with OK.
        cmdOK.Enabled = (Not (cMon.BuiltInTempFolder))

        txtName.Text = cMon.Name
        txtFolder.Text = cMon.Folder
        txtPattern.Text = cMon.Filter
        chkExisting.Checked = cMon.LoadExisting
        chkOnCreate.Checked = cMon.OnCreate
        chkOnModified.Checked = cMon.OnModify
        chkOnRename.Checked = cMon.OnRename
        chkOnDelete.Checked = cMon.OnDelete
        chkToFront.Checked = cMon.BringToFront
        ' The stored value is used directly as the list index, so the order of the combo's items
        ' must match its numbering.
        cmbSyncSelect.SelectedIndex = cMon.eAutoSelected
        cmbInputTemplate.SelectedItem = cMon.cInputTemplate
    End Sub

    Friend Sub SaveMonitor()
        cMon.Name = txtName.Text
        cMon.Folder = txtFolder.Text
        cMon.Filter = txtPattern.Text
        cMon.LoadExisting = chkExisting.Checked
        cMon.OnCreate = chkOnCreate.Checked
        cMon.OnModify = chkOnModified.Checked
        cMon.OnRename = chkOnRename.Checked
        cMon.OnDelete = chkOnDelete.Checked
        cMon.BringToFront = chkToFront.Checked
        cMon.eAutoSelected = cmbSyncSelect.SelectedIndex
        ' The stored template is the selected list object, which SetupMonitor loaded from
        ' cTextTemplates.
        cMon.cInputTemplate = cmbInputTemplate.SelectedItem
    End Sub
#End Region

    Private Sub cmdFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFolder.Click
        Dim foldBrowse As New FolderBrowserDialog
        ' The dialog opens at the current folder, and Cancel leaves the text unchanged.
        foldBrowse.SelectedPath = txtFolder.Text
        If foldBrowse.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtFolder.Text = foldBrowse.SelectedPath
        End If
    End Sub
End Class
