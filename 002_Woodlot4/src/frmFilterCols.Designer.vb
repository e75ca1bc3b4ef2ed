<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFilterCols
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFilterCols))
        Me.cmbGroups = New System.Windows.Forms.ComboBox()
        Me.cmbColFilter = New System.Windows.Forms.ComboBox()
        Me.cmdAdd = New System.Windows.Forms.Button()
        Me.cmdRemove = New System.Windows.Forms.Button()
        Me.lblColumns = New System.Windows.Forms.Label()
        Me.lblGroup = New System.Windows.Forms.Label()
        Me.lblCols = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lstAllColumns = New System.Windows.Forms.ListBox()
        Me.lstCols = New System.Windows.Forms.ListBox()
        Me.layMain = New System.Windows.Forms.TableLayoutPanel()
        Me.pnlMiddle = New System.Windows.Forms.Panel()
        Me.pnlLeft = New System.Windows.Forms.Panel()
        Me.txtFilter = New System.Windows.Forms.TextBox()
        Me.lblFilter = New System.Windows.Forms.Label()
        Me.chkShowEmpty = New System.Windows.Forms.CheckBox()
        Me.pnlRight = New System.Windows.Forms.Panel()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdImport = New System.Windows.Forms.Button()
        Me.cmdExport = New System.Windows.Forms.Button()
        Me.cmdDeleteFilter = New System.Windows.Forms.Button()
        Me.tips = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdRenameFilter = New System.Windows.Forms.Button()
        Me.cmdNewFilter = New System.Windows.Forms.Button()
        Me.layMain.SuspendLayout()
        Me.pnlMiddle.SuspendLayout()
        Me.pnlLeft.SuspendLayout()
        Me.pnlRight.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmbGroups
        '
        Me.cmbGroups.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbGroups.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbGroups.FormattingEnabled = True
        Me.cmbGroups.Location = New System.Drawing.Point(6, 16)
        Me.cmbGroups.Name = "cmbGroups"
        Me.cmbGroups.Size = New System.Drawing.Size(235, 21)
        Me.cmbGroups.TabIndex = 0
        '
        'cmbColFilter
        '
        Me.cmbColFilter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbColFilter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbColFilter.FormattingEnabled = True
        Me.cmbColFilter.Location = New System.Drawing.Point(15, 28)
        Me.cmbColFilter.Name = "cmbColFilter"
        Me.cmbColFilter.Size = New System.Drawing.Size(319, 21)
        Me.cmbColFilter.TabIndex = 2
        '
        'cmdAdd
        '
        Me.cmdAdd.Enabled = False
        Me.cmdAdd.Location = New System.Drawing.Point(12, 119)
        Me.cmdAdd.Margin = New System.Windows.Forms.Padding(15)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(100, 28)
        Me.cmdAdd.TabIndex = 6
        Me.cmdAdd.Text = "Add >>"
        Me.cmdAdd.UseVisualStyleBackColor = True
        '
        'cmdRemove
        '
        Me.cmdRemove.Enabled = False
        Me.cmdRemove.Location = New System.Drawing.Point(12, 153)
        Me.cmdRemove.Margin = New System.Windows.Forms.Padding(15)
        Me.cmdRemove.Name = "cmdRemove"
        Me.cmdRemove.Size = New System.Drawing.Size(100, 28)
        Me.cmdRemove.TabIndex = 7
        Me.cmdRemove.Text = "<< Remove"
        Me.cmdRemove.UseVisualStyleBackColor = True
        '
        'lblColumns
        '
        Me.lblColumns.AutoSize = True
        Me.lblColumns.Location = New System.Drawing.Point(3, 107)
        Me.lblColumns.Name = "lblColumns"
        Me.lblColumns.Size = New System.Drawing.Size(50, 13)
        Me.lblColumns.TabIndex = 8
        Me.lblColumns.Text = "Columns:"
        '
        'lblGroup
        '
        Me.lblGroup.AutoSize = True
        Me.lblGroup.Location = New System.Drawing.Point(0, 0)
        Me.lblGroup.Name = "lblGroup"
        Me.lblGroup.Size = New System.Drawing.Size(72, 13)
        Me.lblGroup.TabIndex = 9
        Me.lblGroup.Text = "Column Type:"
        '
        'lblCols
        '
        Me.lblCols.AutoSize = True
        Me.lblCols.Location = New System.Drawing.Point(0, 8)
        Me.lblCols.Name = "lblCols"
        Me.lblCols.Size = New System.Drawing.Size(50, 13)
        Me.lblCols.TabIndex = 10
        Me.lblCols.Text = "Columns:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 12)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(70, 13)
        Me.Label3.TabIndex = 11
        Me.Label3.Text = "Column Filter:"
        '
        'lstAllColumns
        '
        Me.lstAllColumns.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstAllColumns.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.lstAllColumns.FormattingEnabled = True
        Me.lstAllColumns.IntegralHeight = False
        Me.lstAllColumns.Location = New System.Drawing.Point(0, 123)
        Me.lstAllColumns.Name = "lstAllColumns"
        Me.lstAllColumns.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstAllColumns.Size = New System.Drawing.Size(243, 266)
        Me.lstAllColumns.TabIndex = 1
        '
        'lstCols
        '
        Me.lstCols.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstCols.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.lstCols.FormattingEnabled = True
        Me.lstCols.IntegralHeight = False
        Me.lstCols.Location = New System.Drawing.Point(0, 24)
        Me.lstCols.Name = "lstCols"
        Me.lstCols.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstCols.Size = New System.Drawing.Size(244, 357)
        Me.lstCols.TabIndex = 3
        '
        'layMain
        '
        Me.layMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.layMain.ColumnCount = 3
        Me.layMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.layMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 130.0!))
        Me.layMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.layMain.Controls.Add(Me.pnlMiddle, 1, 0)
        Me.layMain.Controls.Add(Me.pnlLeft, 0, 0)
        Me.layMain.Controls.Add(Me.pnlRight, 2, 0)
        Me.layMain.Location = New System.Drawing.Point(12, 73)
        Me.layMain.Name = "layMain"
        Me.layMain.RowCount = 1
        Me.layMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.layMain.Size = New System.Drawing.Size(629, 420)
        Me.layMain.TabIndex = 12
        '
        'pnlMiddle
        '
        Me.pnlMiddle.Controls.Add(Me.cmdRemove)
        Me.pnlMiddle.Controls.Add(Me.cmdAdd)
        Me.pnlMiddle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMiddle.Location = New System.Drawing.Point(252, 3)
        Me.pnlMiddle.Name = "pnlMiddle"
        Me.pnlMiddle.Size = New System.Drawing.Size(124, 414)
        Me.pnlMiddle.TabIndex = 13
        '
        'pnlLeft
        '
        Me.pnlLeft.Controls.Add(Me.txtFilter)
        Me.pnlLeft.Controls.Add(Me.lblFilter)
        Me.pnlLeft.Controls.Add(Me.chkShowEmpty)
        Me.pnlLeft.Controls.Add(Me.lstAllColumns)
        Me.pnlLeft.Controls.Add(Me.lblColumns)
        Me.pnlLeft.Controls.Add(Me.cmbGroups)
        Me.pnlLeft.Controls.Add(Me.lblGroup)
        Me.pnlLeft.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlLeft.Location = New System.Drawing.Point(3, 3)
        Me.pnlLeft.Name = "pnlLeft"
        Me.pnlLeft.Size = New System.Drawing.Size(243, 414)
        Me.pnlLeft.TabIndex = 14
        '
        'txtFilter
        '
        Me.txtFilter.Location = New System.Drawing.Point(59, 64)
        Me.txtFilter.Margin = New System.Windows.Forms.Padding(2)
        Me.txtFilter.Name = "txtFilter"
        Me.txtFilter.Size = New System.Drawing.Size(155, 20)
        Me.txtFilter.TabIndex = 8
        '
        'lblFilter
        '
        Me.lblFilter.AutoSize = True
        Me.lblFilter.Location = New System.Drawing.Point(3, 66)
        Me.lblFilter.Name = "lblFilter"
        Me.lblFilter.Size = New System.Drawing.Size(51, 13)
        Me.lblFilter.TabIndex = 35
        Me.lblFilter.Text = "Contains:"
        Me.tips.SetToolTip(Me.lblFilter, "Filter the columns displayed below by entering a text, that the column name must " & _
        "contain.")
        '
        'chkShowEmpty
        '
        Me.chkShowEmpty.AutoSize = True
        Me.chkShowEmpty.Location = New System.Drawing.Point(101, 102)
        Me.chkShowEmpty.Name = "chkShowEmpty"
        Me.chkShowEmpty.Size = New System.Drawing.Size(128, 17)
        Me.chkShowEmpty.TabIndex = 34
        Me.chkShowEmpty.Text = "Show Empty Columns"
        Me.chkShowEmpty.UseVisualStyleBackColor = True
        '
        'pnlRight
        '
        Me.pnlRight.Controls.Add(Me.lstCols)
        Me.pnlRight.Controls.Add(Me.lblCols)
        Me.pnlRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlRight.Location = New System.Drawing.Point(382, 3)
        Me.pnlRight.Name = "pnlRight"
        Me.pnlRight.Size = New System.Drawing.Size(244, 414)
        Me.pnlRight.TabIndex = 15
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOK.Location = New System.Drawing.Point(508, 465)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(133, 28)
        Me.cmdOK.TabIndex = 19
        Me.cmdOK.Text = "Done"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'cmdImport
        '
        Me.cmdImport.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdImport.Location = New System.Drawing.Point(576, 27)
        Me.cmdImport.Name = "cmdImport"
        Me.cmdImport.Size = New System.Drawing.Size(62, 23)
        Me.cmdImport.TabIndex = 33
        Me.cmdImport.Text = "Import"
        Me.tips.SetToolTip(Me.cmdImport, "Import additional column filters")
        Me.cmdImport.UseVisualStyleBackColor = True
        '
        'cmdExport
        '
        Me.cmdExport.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdExport.Location = New System.Drawing.Point(514, 27)
        Me.cmdExport.Name = "cmdExport"
        Me.cmdExport.Size = New System.Drawing.Size(62, 23)
        Me.cmdExport.TabIndex = 32
        Me.cmdExport.Text = "Export"
        Me.tips.SetToolTip(Me.cmdExport, "Export column filter for use in other projects.")
        Me.cmdExport.UseVisualStyleBackColor = True
        '
        'cmdDeleteFilter
        '
        Me.cmdDeleteFilter.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdDeleteFilter.Location = New System.Drawing.Point(452, 27)
        Me.cmdDeleteFilter.Name = "cmdDeleteFilter"
        Me.cmdDeleteFilter.Size = New System.Drawing.Size(62, 23)
        Me.cmdDeleteFilter.TabIndex = 31
        Me.cmdDeleteFilter.Text = "Remove"
        Me.tips.SetToolTip(Me.cmdDeleteFilter, "Remove the current column filter from this project.")
        Me.cmdDeleteFilter.UseVisualStyleBackColor = True
        '
        'cmdRenameFilter
        '
        Me.cmdRenameFilter.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdRenameFilter.Location = New System.Drawing.Point(394, 27)
        Me.cmdRenameFilter.Name = "cmdRenameFilter"
        Me.cmdRenameFilter.Size = New System.Drawing.Size(57, 23)
        Me.cmdRenameFilter.TabIndex = 30
        Me.cmdRenameFilter.Text = "Rename"
        Me.tips.SetToolTip(Me.cmdRenameFilter, "Rename the current column filter")
        Me.cmdRenameFilter.UseVisualStyleBackColor = True
        '
        'cmdNewFilter
        '
        Me.cmdNewFilter.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdNewFilter.Location = New System.Drawing.Point(336, 27)
        Me.cmdNewFilter.Name = "cmdNewFilter"
        Me.cmdNewFilter.Size = New System.Drawing.Size(57, 23)
        Me.cmdNewFilter.TabIndex = 29
        Me.cmdNewFilter.Text = "Create"
        Me.tips.SetToolTip(Me.cmdNewFilter, "Create a new column filter")
        Me.cmdNewFilter.UseVisualStyleBackColor = True
        '
        'frmFilterCols
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdOK
        Me.ClientSize = New System.Drawing.Size(652, 505)
        Me.Controls.Add(Me.cmdImport)
        Me.Controls.Add(Me.cmdExport)
        Me.Controls.Add(Me.cmdDeleteFilter)
        Me.Controls.Add(Me.cmdRenameFilter)
        Me.Controls.Add(Me.cmdNewFilter)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.layMain)
        Me.Controls.Add(Me.cmbColFilter)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(635, 465)
        Me.Name = "frmFilterCols"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Column Filters"
        Me.layMain.ResumeLayout(False)
        Me.pnlMiddle.ResumeLayout(False)
        Me.pnlLeft.ResumeLayout(False)
        Me.pnlLeft.PerformLayout()
        Me.pnlRight.ResumeLayout(False)
        Me.pnlRight.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmbGroups As System.Windows.Forms.ComboBox
    Friend WithEvents cmbColFilter As System.Windows.Forms.ComboBox
    Friend WithEvents cmdAdd As System.Windows.Forms.Button
    Friend WithEvents cmdRemove As System.Windows.Forms.Button
    Friend WithEvents lblColumns As System.Windows.Forms.Label
    Friend WithEvents lblGroup As System.Windows.Forms.Label
    Friend WithEvents lblCols As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lstAllColumns As System.Windows.Forms.ListBox
    Friend WithEvents lstCols As System.Windows.Forms.ListBox
    Friend WithEvents layMain As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents pnlMiddle As System.Windows.Forms.Panel
    Friend WithEvents pnlLeft As System.Windows.Forms.Panel
    Friend WithEvents pnlRight As System.Windows.Forms.Panel
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdImport As System.Windows.Forms.Button
    Friend WithEvents tips As System.Windows.Forms.ToolTip
    Friend WithEvents cmdExport As System.Windows.Forms.Button
    Friend WithEvents cmdDeleteFilter As System.Windows.Forms.Button
    Friend WithEvents cmdRenameFilter As System.Windows.Forms.Button
    Friend WithEvents cmdNewFilter As System.Windows.Forms.Button
    Friend WithEvents chkShowEmpty As System.Windows.Forms.CheckBox
    Friend WithEvents txtFilter As System.Windows.Forms.TextBox
    Friend WithEvents lblFilter As System.Windows.Forms.Label
End Class
