<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFilterRows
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
        Me.components = New System.ComponentModel.Container
        Me.Label3 = New System.Windows.Forms.Label
        Me.lblFilters = New System.Windows.Forms.Label
        Me.cmdRenameFilter = New System.Windows.Forms.Button
        Me.cmdNewFilter = New System.Windows.Forms.Button
        Me.cmbRowFilter = New System.Windows.Forms.ComboBox
        Me.lstFilter = New System.Windows.Forms.CheckedListBox
        Me.cmdFilterDelete = New System.Windows.Forms.Button
        Me.cmdFilterEdit = New System.Windows.Forms.Button
        Me.cmdFilterAdd = New System.Windows.Forms.Button
        Me.cmdOK = New System.Windows.Forms.Button
        Me.cmdDeleteFilter = New System.Windows.Forms.Button
        Me.cmdExport = New System.Windows.Forms.Button
        Me.cmdImport = New System.Windows.Forms.Button
        Me.tips = New System.Windows.Forms.ToolTip(Me.components)
        Me.SuspendLayout()
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(9, 9)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(57, 13)
        Me.Label3.TabIndex = 17
        Me.Label3.Text = "Row Filter:"
        '
        'lblFilters
        '
        Me.lblFilters.AutoSize = True
        Me.lblFilters.Location = New System.Drawing.Point(9, 56)
        Me.lblFilters.Name = "lblFilters"
        Me.lblFilters.Size = New System.Drawing.Size(32, 13)
        Me.lblFilters.TabIndex = 16
        Me.lblFilters.Text = "Filter:"
        '
        'cmdRenameFilter
        '
        Me.cmdRenameFilter.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdRenameFilter.Location = New System.Drawing.Point(289, 24)
        Me.cmdRenameFilter.Name = "cmdRenameFilter"
        Me.cmdRenameFilter.Size = New System.Drawing.Size(57, 23)
        Me.cmdRenameFilter.TabIndex = 15
        Me.cmdRenameFilter.Text = "Rename"
        Me.tips.SetToolTip(Me.cmdRenameFilter, "Rename the current row filter")
        Me.cmdRenameFilter.UseVisualStyleBackColor = True
        '
        'cmdNewFilter
        '
        Me.cmdNewFilter.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdNewFilter.Location = New System.Drawing.Point(231, 24)
        Me.cmdNewFilter.Name = "cmdNewFilter"
        Me.cmdNewFilter.Size = New System.Drawing.Size(57, 23)
        Me.cmdNewFilter.TabIndex = 14
        Me.cmdNewFilter.Text = "Create"
        Me.tips.SetToolTip(Me.cmdNewFilter, "Create a new row filter")
        Me.cmdNewFilter.UseVisualStyleBackColor = True
        '
        'cmbRowFilter
        '
        Me.cmbRowFilter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbRowFilter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRowFilter.FormattingEnabled = True
        Me.cmbRowFilter.Location = New System.Drawing.Point(12, 25)
        Me.cmbRowFilter.Name = "cmbRowFilter"
        Me.cmbRowFilter.Size = New System.Drawing.Size(217, 21)
        Me.cmbRowFilter.TabIndex = 12
        '
        'lstFilter
        '
        Me.lstFilter.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstFilter.FormattingEnabled = True
        Me.lstFilter.Location = New System.Drawing.Point(12, 72)
        Me.lstFilter.Name = "lstFilter"
        Me.lstFilter.Size = New System.Drawing.Size(523, 124)
        Me.lstFilter.TabIndex = 18
        '
        'cmdFilterDelete
        '
        Me.cmdFilterDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdFilterDelete.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdFilterDelete.Location = New System.Drawing.Point(541, 128)
        Me.cmdFilterDelete.Name = "cmdFilterDelete"
        Me.cmdFilterDelete.Size = New System.Drawing.Size(67, 25)
        Me.cmdFilterDelete.TabIndex = 21
        Me.cmdFilterDelete.Text = "Delete"
        Me.cmdFilterDelete.UseVisualStyleBackColor = True
        '
        'cmdFilterEdit
        '
        Me.cmdFilterEdit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdFilterEdit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdFilterEdit.Location = New System.Drawing.Point(541, 100)
        Me.cmdFilterEdit.Name = "cmdFilterEdit"
        Me.cmdFilterEdit.Size = New System.Drawing.Size(67, 25)
        Me.cmdFilterEdit.TabIndex = 20
        Me.cmdFilterEdit.Text = "Edit"
        Me.cmdFilterEdit.UseVisualStyleBackColor = True
        '
        'cmdFilterAdd
        '
        Me.cmdFilterAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdFilterAdd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdFilterAdd.Location = New System.Drawing.Point(541, 72)
        Me.cmdFilterAdd.Name = "cmdFilterAdd"
        Me.cmdFilterAdd.Size = New System.Drawing.Size(67, 25)
        Me.cmdFilterAdd.TabIndex = 19
        Me.cmdFilterAdd.Text = "Add"
        Me.cmdFilterAdd.UseVisualStyleBackColor = True
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOK.Location = New System.Drawing.Point(475, 228)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(133, 28)
        Me.cmdOK.TabIndex = 25
        Me.cmdOK.Text = "Done"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'cmdDeleteFilter
        '
        Me.cmdDeleteFilter.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdDeleteFilter.Location = New System.Drawing.Point(347, 24)
        Me.cmdDeleteFilter.Name = "cmdDeleteFilter"
        Me.cmdDeleteFilter.Size = New System.Drawing.Size(62, 23)
        Me.cmdDeleteFilter.TabIndex = 26
        Me.cmdDeleteFilter.Text = "Remove"
        Me.tips.SetToolTip(Me.cmdDeleteFilter, "Remove the current row filter from this project.")
        Me.cmdDeleteFilter.UseVisualStyleBackColor = True
        '
        'cmdExport
        '
        Me.cmdExport.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdExport.Location = New System.Drawing.Point(409, 24)
        Me.cmdExport.Name = "cmdExport"
        Me.cmdExport.Size = New System.Drawing.Size(62, 23)
        Me.cmdExport.TabIndex = 27
        Me.cmdExport.Text = "Export"
        Me.tips.SetToolTip(Me.cmdExport, "Export row filter for use in other projects.")
        Me.cmdExport.UseVisualStyleBackColor = True
        '
        'cmdImport
        '
        Me.cmdImport.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdImport.Location = New System.Drawing.Point(471, 24)
        Me.cmdImport.Name = "cmdImport"
        Me.cmdImport.Size = New System.Drawing.Size(62, 23)
        Me.cmdImport.TabIndex = 28
        Me.cmdImport.Text = "Import"
        Me.tips.SetToolTip(Me.cmdImport, "Import additional row filters")
        Me.cmdImport.UseVisualStyleBackColor = True
        '
        'frmFilterRows
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdOK
        Me.ClientSize = New System.Drawing.Size(620, 268)
        Me.Controls.Add(Me.cmdImport)
        Me.Controls.Add(Me.cmdExport)
        Me.Controls.Add(Me.cmdDeleteFilter)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdFilterDelete)
        Me.Controls.Add(Me.cmdFilterEdit)
        Me.Controls.Add(Me.cmdFilterAdd)
        Me.Controls.Add(Me.lstFilter)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lblFilters)
        Me.Controls.Add(Me.cmdRenameFilter)
        Me.Controls.Add(Me.cmdNewFilter)
        Me.Controls.Add(Me.cmbRowFilter)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(581, 270)
        Me.Name = "frmFilterRows"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "Row Filters"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblFilters As System.Windows.Forms.Label
    Friend WithEvents cmdRenameFilter As System.Windows.Forms.Button
    Friend WithEvents cmdNewFilter As System.Windows.Forms.Button
    Friend WithEvents cmbRowFilter As System.Windows.Forms.ComboBox
    Friend WithEvents lstFilter As System.Windows.Forms.CheckedListBox
    Friend WithEvents cmdFilterDelete As System.Windows.Forms.Button
    Friend WithEvents cmdFilterEdit As System.Windows.Forms.Button
    Friend WithEvents cmdFilterAdd As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdDeleteFilter As System.Windows.Forms.Button
    Friend WithEvents tips As System.Windows.Forms.ToolTip
    Friend WithEvents cmdExport As System.Windows.Forms.Button
    Friend WithEvents cmdImport As System.Windows.Forms.Button
End Class
