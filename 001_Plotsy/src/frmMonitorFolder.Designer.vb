<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMonitorFolder
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txtPattern = New System.Windows.Forms.TextBox()
        Me.cmbInputTemplate = New System.Windows.Forms.ComboBox()
        Me.chkOnCreate = New System.Windows.Forms.CheckBox()
        Me.chkOnModified = New System.Windows.Forms.CheckBox()
        Me.lblPattern = New System.Windows.Forms.Label()
        Me.lblInputTemplate = New System.Windows.Forms.Label()
        Me.lblMonitor = New System.Windows.Forms.Label()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.lblFolder = New System.Windows.Forms.Label()
        Me.txtFolder = New System.Windows.Forms.TextBox()
        Me.cmdFolder = New System.Windows.Forms.Button()
        Me.chkExisting = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.chkOnDelete = New System.Windows.Forms.CheckBox()
        Me.chkOnRename = New System.Windows.Forms.CheckBox()
        Me.chkToFront = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmbSyncSelect = New System.Windows.Forms.ComboBox()
        Me.SuspendLayout()
        '
        'txtPattern
        '
        Me.txtPattern.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPattern.Location = New System.Drawing.Point(116, 73)
        Me.txtPattern.Name = "txtPattern"
        Me.txtPattern.Size = New System.Drawing.Size(77, 20)
        Me.txtPattern.TabIndex = 2
        Me.txtPattern.Text = "*.CST"
        '
        'cmbInputTemplate
        '
        Me.cmbInputTemplate.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbInputTemplate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbInputTemplate.FormattingEnabled = True
        Me.cmbInputTemplate.Location = New System.Drawing.Point(116, 215)
        Me.cmbInputTemplate.Name = "cmbInputTemplate"
        Me.cmbInputTemplate.Size = New System.Drawing.Size(242, 21)
        Me.cmbInputTemplate.TabIndex = 3
        '
        'chkOnCreate
        '
        Me.chkOnCreate.AutoSize = True
        Me.chkOnCreate.Location = New System.Drawing.Point(116, 123)
        Me.chkOnCreate.Name = "chkOnCreate"
        Me.chkOnCreate.Size = New System.Drawing.Size(94, 17)
        Me.chkOnCreate.TabIndex = 4
        Me.chkOnCreate.Text = "Load new files"
        Me.chkOnCreate.UseVisualStyleBackColor = True
        '
        'chkOnModified
        '
        Me.chkOnModified.AutoSize = True
        Me.chkOnModified.Checked = True
        Me.chkOnModified.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkOnModified.Location = New System.Drawing.Point(116, 144)
        Me.chkOnModified.Name = "chkOnModified"
        Me.chkOnModified.Size = New System.Drawing.Size(205, 17)
        Me.chkOnModified.TabIndex = 5
        Me.chkOnModified.Text = "Reload datasource when file changes"
        Me.chkOnModified.UseVisualStyleBackColor = True
        '
        'lblPattern
        '
        Me.lblPattern.AutoSize = True
        Me.lblPattern.Location = New System.Drawing.Point(11, 76)
        Me.lblPattern.Name = "lblPattern"
        Me.lblPattern.Size = New System.Drawing.Size(32, 13)
        Me.lblPattern.TabIndex = 6
        Me.lblPattern.Text = "Filter:"
        '
        'lblInputTemplate
        '
        Me.lblInputTemplate.AutoSize = True
        Me.lblInputTemplate.Location = New System.Drawing.Point(11, 218)
        Me.lblInputTemplate.Name = "lblInputTemplate"
        Me.lblInputTemplate.Size = New System.Drawing.Size(81, 13)
        Me.lblInputTemplate.TabIndex = 7
        Me.lblInputTemplate.Text = "Input Template:"
        '
        'lblMonitor
        '
        Me.lblMonitor.AutoSize = True
        Me.lblMonitor.Location = New System.Drawing.Point(11, 106)
        Me.lblMonitor.Name = "lblMonitor"
        Me.lblMonitor.Size = New System.Drawing.Size(34, 13)
        Me.lblMonitor.TabIndex = 8
        Me.lblMonitor.Text = "Sync:"
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(310, 329)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(91, 29)
        Me.cmdCancel.TabIndex = 14
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOK.Location = New System.Drawing.Point(213, 329)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(91, 29)
        Me.cmdOK.TabIndex = 13
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'lblFolder
        '
        Me.lblFolder.AutoSize = True
        Me.lblFolder.Location = New System.Drawing.Point(11, 51)
        Me.lblFolder.Name = "lblFolder"
        Me.lblFolder.Size = New System.Drawing.Size(39, 13)
        Me.lblFolder.TabIndex = 16
        Me.lblFolder.Text = "Folder:"
        '
        'txtFolder
        '
        Me.txtFolder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFolder.Location = New System.Drawing.Point(116, 47)
        Me.txtFolder.Name = "txtFolder"
        Me.txtFolder.Size = New System.Drawing.Size(242, 20)
        Me.txtFolder.TabIndex = 15
        Me.txtFolder.Text = "c:\cst\"
        '
        'cmdFolder
        '
        Me.cmdFolder.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdFolder.Location = New System.Drawing.Point(361, 46)
        Me.cmdFolder.Name = "cmdFolder"
        Me.cmdFolder.Size = New System.Drawing.Size(40, 22)
        Me.cmdFolder.TabIndex = 17
        Me.cmdFolder.Text = "..."
        Me.cmdFolder.UseVisualStyleBackColor = True
        '
        'chkExisting
        '
        Me.chkExisting.AutoSize = True
        Me.chkExisting.Checked = True
        Me.chkExisting.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkExisting.Location = New System.Drawing.Point(116, 102)
        Me.chkExisting.Name = "chkExisting"
        Me.chkExisting.Size = New System.Drawing.Size(109, 17)
        Me.chkExisting.TabIndex = 18
        Me.chkExisting.Text = "Load existing files"
        Me.chkExisting.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(11, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(38, 13)
        Me.Label1.TabIndex = 20
        Me.Label1.Text = "Name:"
        '
        'txtName
        '
        Me.txtName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtName.Location = New System.Drawing.Point(116, 21)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(77, 20)
        Me.txtName.TabIndex = 19
        Me.txtName.Text = "TEMP"
        '
        'chkOnDelete
        '
        Me.chkOnDelete.AutoSize = True
        Me.chkOnDelete.Location = New System.Drawing.Point(116, 186)
        Me.chkOnDelete.Name = "chkOnDelete"
        Me.chkOnDelete.Size = New System.Drawing.Size(205, 17)
        Me.chkOnDelete.TabIndex = 21
        Me.chkOnDelete.Text = "Remove datasource when file deleted"
        Me.chkOnDelete.UseVisualStyleBackColor = True
        '
        'chkOnRename
        '
        Me.chkOnRename.AutoSize = True
        Me.chkOnRename.Location = New System.Drawing.Point(116, 165)
        Me.chkOnRename.Name = "chkOnRename"
        Me.chkOnRename.Size = New System.Drawing.Size(211, 17)
        Me.chkOnRename.TabIndex = 22
        Me.chkOnRename.Text = "Rename datasource when file renamed"
        Me.chkOnRename.UseVisualStyleBackColor = True
        '
        'chkToFront
        '
        Me.chkToFront.AutoSize = True
        Me.chkToFront.Checked = True
        Me.chkToFront.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkToFront.Location = New System.Drawing.Point(116, 272)
        Me.chkToFront.Name = "chkToFront"
        Me.chkToFront.Size = New System.Drawing.Size(131, 17)
        Me.chkToFront.TabIndex = 23
        Me.chkToFront.Text = "Bring PLOTSY to front"
        Me.chkToFront.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(11, 248)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(73, 13)
        Me.Label2.TabIndex = 24
        Me.Label2.Text = "After Syncing:"
        '
        'cmbSyncSelect
        '
        Me.cmbSyncSelect.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSyncSelect.FormattingEnabled = True
        Me.cmbSyncSelect.Items.AddRange(New Object() {"don't change current selection", "add new file to current selection", "select new file only"})
        Me.cmbSyncSelect.Location = New System.Drawing.Point(116, 245)
        Me.cmbSyncSelect.Name = "cmbSyncSelect"
        Me.cmbSyncSelect.Size = New System.Drawing.Size(242, 21)
        Me.cmbSyncSelect.TabIndex = 25
        '
        'frmMonitorFolder
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(413, 370)
        Me.Controls.Add(Me.cmbSyncSelect)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.chkToFront)
        Me.Controls.Add(Me.chkOnRename)
        Me.Controls.Add(Me.chkOnDelete)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.chkExisting)
        Me.Controls.Add(Me.cmdFolder)
        Me.Controls.Add(Me.lblFolder)
        Me.Controls.Add(Me.txtFolder)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.lblMonitor)
        Me.Controls.Add(Me.lblInputTemplate)
        Me.Controls.Add(Me.lblPattern)
        Me.Controls.Add(Me.chkOnModified)
        Me.Controls.Add(Me.chkOnCreate)
        Me.Controls.Add(Me.cmbInputTemplate)
        Me.Controls.Add(Me.txtPattern)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMonitorFolder"
        Me.ShowInTaskbar = False
        Me.Text = "Monitor Folder"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtPattern As System.Windows.Forms.TextBox
    Friend WithEvents cmbInputTemplate As System.Windows.Forms.ComboBox
    Friend WithEvents chkOnCreate As System.Windows.Forms.CheckBox
    Friend WithEvents chkOnModified As System.Windows.Forms.CheckBox
    Friend WithEvents lblPattern As System.Windows.Forms.Label
    Friend WithEvents lblInputTemplate As System.Windows.Forms.Label
    Friend WithEvents lblMonitor As System.Windows.Forms.Label
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents lblFolder As System.Windows.Forms.Label
    Friend WithEvents txtFolder As System.Windows.Forms.TextBox
    Friend WithEvents cmdFolder As System.Windows.Forms.Button
    Friend WithEvents chkExisting As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents chkOnDelete As System.Windows.Forms.CheckBox
    Friend WithEvents chkOnRename As System.Windows.Forms.CheckBox
    Friend WithEvents chkToFront As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmbSyncSelect As System.Windows.Forms.ComboBox

End Class
