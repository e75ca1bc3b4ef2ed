<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImport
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
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.lstColumns = New System.Windows.Forms.ListBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.optUniqueID = New System.Windows.Forms.RadioButton()
        Me.optUniqueRow = New System.Windows.Forms.RadioButton()
        Me.grpVRI = New System.Windows.Forms.GroupBox()
        Me.chkVRItoWoodlot = New System.Windows.Forms.CheckBox()
        Me.chkVRI = New System.Windows.Forms.CheckBox()
        Me.lblVRI = New System.Windows.Forms.Label()
        Me.grpClassifiers = New System.Windows.Forms.GroupBox()
        Me.chkClassifiers = New System.Windows.Forms.CheckBox()
        Me.lblClassifiers = New System.Windows.Forms.Label()
        Me.grpWoodlot = New System.Windows.Forms.GroupBox()
        Me.chkWoodlot = New System.Windows.Forms.CheckBox()
        Me.lblWoodlot = New System.Windows.Forms.Label()
        Me.grpDuplicate = New System.Windows.Forms.GroupBox()
        Me.chkLinkClass = New System.Windows.Forms.CheckBox()
        Me.chkOverwrite = New System.Windows.Forms.CheckBox()
        Me.chkUniqueName = New System.Windows.Forms.CheckBox()
        Me.optUniqueName = New System.Windows.Forms.RadioButton()
        Me.grpShape = New System.Windows.Forms.GroupBox()
        Me.chkShapeArea = New System.Windows.Forms.CheckBox()
        Me.chkShapes = New System.Windows.Forms.CheckBox()
        Me.lblShape = New System.Windows.Forms.Label()
        Me.cmbColumns = New System.Windows.Forms.ComboBox()
        Me.grpColumns = New System.Windows.Forms.GroupBox()
        Me.grpRows = New System.Windows.Forms.GroupBox()
        Me.lblRows = New System.Windows.Forms.Label()
        Me.lstRows = New System.Windows.Forms.ListBox()
        Me.chkCombineStands = New System.Windows.Forms.CheckBox()
        Me.chkCombineResultants = New System.Windows.Forms.CheckBox()
        Me.sptColsRows = New System.Windows.Forms.SplitContainer()
        Me.tabs = New System.Windows.Forms.TabControl()
        Me.tabBasic = New System.Windows.Forms.TabPage()
        Me.optOverwrite = New System.Windows.Forms.RadioButton()
        Me.optAppend = New System.Windows.Forms.RadioButton()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblOverwrite = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblVRIb = New System.Windows.Forms.Label()
        Me.lblClassifiersB = New System.Windows.Forms.Label()
        Me.lblWoodlotB = New System.Windows.Forms.Label()
        Me.lblRowsB = New System.Windows.Forms.Label()
        Me.lblShapeB = New System.Windows.Forms.Label()
        Me.tabAdvanced = New System.Windows.Forms.TabPage()
        Me.grpVRI.SuspendLayout()
        Me.grpClassifiers.SuspendLayout()
        Me.grpWoodlot.SuspendLayout()
        Me.grpDuplicate.SuspendLayout()
        Me.grpShape.SuspendLayout()
        Me.grpColumns.SuspendLayout()
        Me.grpRows.SuspendLayout()
        CType(Me.sptColsRows, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.sptColsRows.Panel1.SuspendLayout()
        Me.sptColsRows.Panel2.SuspendLayout()
        Me.sptColsRows.SuspendLayout()
        Me.tabs.SuspendLayout()
        Me.tabBasic.SuspendLayout()
        Me.tabAdvanced.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(637, 481)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(76, 28)
        Me.cmdCancel.TabIndex = 29
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.Yes
        Me.cmdOK.Location = New System.Drawing.Point(498, 481)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(133, 28)
        Me.cmdOK.TabIndex = 28
        Me.cmdOK.Text = "Import"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'lstColumns
        '
        Me.lstColumns.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstColumns.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.lstColumns.FormattingEnabled = True
        Me.lstColumns.Location = New System.Drawing.Point(10, 46)
        Me.lstColumns.Name = "lstColumns"
        Me.lstColumns.Size = New System.Drawing.Size(317, 147)
        Me.lstColumns.TabIndex = 49
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(11, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(50, 13)
        Me.Label1.TabIndex = 50
        Me.Label1.Text = "Columns:"
        '
        'optUniqueID
        '
        Me.optUniqueID.AutoSize = True
        Me.optUniqueID.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optUniqueID.Location = New System.Drawing.Point(9, 45)
        Me.optUniqueID.Name = "optUniqueID"
        Me.optUniqueID.Size = New System.Drawing.Size(73, 17)
        Me.optUniqueID.TabIndex = 27
        Me.optUniqueID.Text = "Unique ID"
        Me.optUniqueID.UseVisualStyleBackColor = True
        '
        'optUniqueRow
        '
        Me.optUniqueRow.AutoSize = True
        Me.optUniqueRow.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optUniqueRow.Location = New System.Drawing.Point(9, 68)
        Me.optUniqueRow.Name = "optUniqueRow"
        Me.optUniqueRow.Size = New System.Drawing.Size(87, 17)
        Me.optUniqueRow.TabIndex = 26
        Me.optUniqueRow.Text = "Row Number"
        Me.optUniqueRow.UseVisualStyleBackColor = True
        '
        'grpVRI
        '
        Me.grpVRI.Controls.Add(Me.chkVRItoWoodlot)
        Me.grpVRI.Controls.Add(Me.chkVRI)
        Me.grpVRI.Controls.Add(Me.lblVRI)
        Me.grpVRI.ForeColor = System.Drawing.Color.Blue
        Me.grpVRI.Location = New System.Drawing.Point(6, 189)
        Me.grpVRI.Name = "grpVRI"
        Me.grpVRI.Size = New System.Drawing.Size(343, 76)
        Me.grpVRI.TabIndex = 55
        Me.grpVRI.TabStop = False
        Me.grpVRI.Text = "VRI Columns"
        '
        'chkVRItoWoodlot
        '
        Me.chkVRItoWoodlot.AutoSize = True
        Me.chkVRItoWoodlot.Checked = True
        Me.chkVRItoWoodlot.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkVRItoWoodlot.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkVRItoWoodlot.Location = New System.Drawing.Point(156, 19)
        Me.chkVRItoWoodlot.Name = "chkVRItoWoodlot"
        Me.chkVRItoWoodlot.Size = New System.Drawing.Size(139, 17)
        Me.chkVRItoWoodlot.TabIndex = 3
        Me.chkVRItoWoodlot.Text = "Convert VRI to Woodlot"
        Me.chkVRItoWoodlot.UseVisualStyleBackColor = True
        '
        'chkVRI
        '
        Me.chkVRI.AutoSize = True
        Me.chkVRI.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkVRI.Location = New System.Drawing.Point(9, 19)
        Me.chkVRI.Name = "chkVRI"
        Me.chkVRI.Size = New System.Drawing.Size(119, 17)
        Me.chkVRI.TabIndex = 2
        Me.chkVRI.Text = "Import VRI Columns"
        Me.chkVRI.UseVisualStyleBackColor = True
        '
        'lblVRI
        '
        Me.lblVRI.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.lblVRI.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblVRI.Location = New System.Drawing.Point(9, 39)
        Me.lblVRI.Name = "lblVRI"
        Me.lblVRI.Size = New System.Drawing.Size(328, 31)
        Me.lblVRI.TabIndex = 1
        Me.lblVRI.Text = "lblVRI"
        '
        'grpClassifiers
        '
        Me.grpClassifiers.Controls.Add(Me.chkClassifiers)
        Me.grpClassifiers.Controls.Add(Me.lblClassifiers)
        Me.grpClassifiers.ForeColor = System.Drawing.Color.Blue
        Me.grpClassifiers.Location = New System.Drawing.Point(6, 353)
        Me.grpClassifiers.Name = "grpClassifiers"
        Me.grpClassifiers.Size = New System.Drawing.Size(343, 80)
        Me.grpClassifiers.TabIndex = 56
        Me.grpClassifiers.TabStop = False
        Me.grpClassifiers.Text = "Classifiers"
        '
        'chkClassifiers
        '
        Me.chkClassifiers.AutoSize = True
        Me.chkClassifiers.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkClassifiers.Location = New System.Drawing.Point(9, 19)
        Me.chkClassifiers.Name = "chkClassifiers"
        Me.chkClassifiers.Size = New System.Drawing.Size(104, 17)
        Me.chkClassifiers.TabIndex = 3
        Me.chkClassifiers.Text = "Import Classifiers"
        Me.chkClassifiers.UseVisualStyleBackColor = True
        '
        'lblClassifiers
        '
        Me.lblClassifiers.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.lblClassifiers.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblClassifiers.Location = New System.Drawing.Point(9, 39)
        Me.lblClassifiers.Name = "lblClassifiers"
        Me.lblClassifiers.Size = New System.Drawing.Size(328, 31)
        Me.lblClassifiers.TabIndex = 2
        Me.lblClassifiers.Text = "Column headers with a prefix of 'c_' or 'class_' will be automatically imported a" & _
            "s a classifier.  Classifiers to import:"
        '
        'grpWoodlot
        '
        Me.grpWoodlot.Controls.Add(Me.chkWoodlot)
        Me.grpWoodlot.Controls.Add(Me.lblWoodlot)
        Me.grpWoodlot.ForeColor = System.Drawing.Color.Blue
        Me.grpWoodlot.Location = New System.Drawing.Point(6, 271)
        Me.grpWoodlot.Name = "grpWoodlot"
        Me.grpWoodlot.Size = New System.Drawing.Size(343, 76)
        Me.grpWoodlot.TabIndex = 57
        Me.grpWoodlot.TabStop = False
        Me.grpWoodlot.Text = "Woodlot Columns"
        '
        'chkWoodlot
        '
        Me.chkWoodlot.AutoSize = True
        Me.chkWoodlot.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkWoodlot.Location = New System.Drawing.Point(9, 16)
        Me.chkWoodlot.Name = "chkWoodlot"
        Me.chkWoodlot.Size = New System.Drawing.Size(141, 17)
        Me.chkWoodlot.TabIndex = 4
        Me.chkWoodlot.Text = "Import Woodlot Columns"
        Me.chkWoodlot.UseVisualStyleBackColor = True
        '
        'lblWoodlot
        '
        Me.lblWoodlot.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.lblWoodlot.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblWoodlot.Location = New System.Drawing.Point(9, 36)
        Me.lblWoodlot.Name = "lblWoodlot"
        Me.lblWoodlot.Size = New System.Drawing.Size(328, 31)
        Me.lblWoodlot.TabIndex = 2
        Me.lblWoodlot.Text = "Some woodlot columns were found"
        '
        'grpDuplicate
        '
        Me.grpDuplicate.Controls.Add(Me.chkLinkClass)
        Me.grpDuplicate.Controls.Add(Me.chkOverwrite)
        Me.grpDuplicate.Controls.Add(Me.chkUniqueName)
        Me.grpDuplicate.Controls.Add(Me.optUniqueName)
        Me.grpDuplicate.Controls.Add(Me.optUniqueID)
        Me.grpDuplicate.Controls.Add(Me.optUniqueRow)
        Me.grpDuplicate.ForeColor = System.Drawing.Color.Blue
        Me.grpDuplicate.Location = New System.Drawing.Point(6, 6)
        Me.grpDuplicate.Name = "grpDuplicate"
        Me.grpDuplicate.Size = New System.Drawing.Size(343, 95)
        Me.grpDuplicate.TabIndex = 58
        Me.grpDuplicate.TabStop = False
        Me.grpDuplicate.Text = "Linkage to existing Resultants (polygons) via"
        '
        'chkLinkClass
        '
        Me.chkLinkClass.AutoSize = True
        Me.chkLinkClass.Checked = True
        Me.chkLinkClass.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkLinkClass.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkLinkClass.Location = New System.Drawing.Point(202, 45)
        Me.chkLinkClass.Name = "chkLinkClass"
        Me.chkLinkClass.Size = New System.Drawing.Size(94, 17)
        Me.chkLinkClass.TabIndex = 32
        Me.chkLinkClass.Text = "Use Classifiers"
        '
        'chkOverwrite
        '
        Me.chkOverwrite.AutoSize = True
        Me.chkOverwrite.Checked = True
        Me.chkOverwrite.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkOverwrite.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkOverwrite.Location = New System.Drawing.Point(202, 68)
        Me.chkOverwrite.Name = "chkOverwrite"
        Me.chkOverwrite.Size = New System.Drawing.Size(71, 17)
        Me.chkOverwrite.TabIndex = 31
        Me.chkOverwrite.Text = "Overwrite"
        Me.chkOverwrite.UseVisualStyleBackColor = True
        '
        'chkUniqueName
        '
        Me.chkUniqueName.AutoSize = True
        Me.chkUniqueName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkUniqueName.Location = New System.Drawing.Point(202, 23)
        Me.chkUniqueName.Name = "chkUniqueName"
        Me.chkUniqueName.Size = New System.Drawing.Size(113, 17)
        Me.chkUniqueName.TabIndex = 30
        Me.chkUniqueName.Text = "Extract from Name"
        Me.chkUniqueName.UseVisualStyleBackColor = True
        '
        'optUniqueName
        '
        Me.optUniqueName.AutoSize = True
        Me.optUniqueName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optUniqueName.Location = New System.Drawing.Point(9, 22)
        Me.optUniqueName.Name = "optUniqueName"
        Me.optUniqueName.Size = New System.Drawing.Size(187, 17)
        Me.optUniqueName.TabIndex = 25
        Me.optUniqueName.Text = "Mapheet / Polygon / Sub Polygon"
        Me.optUniqueName.UseVisualStyleBackColor = True
        '
        'grpShape
        '
        Me.grpShape.Controls.Add(Me.chkShapeArea)
        Me.grpShape.Controls.Add(Me.chkShapes)
        Me.grpShape.Controls.Add(Me.lblShape)
        Me.grpShape.ForeColor = System.Drawing.Color.Blue
        Me.grpShape.Location = New System.Drawing.Point(6, 107)
        Me.grpShape.Name = "grpShape"
        Me.grpShape.Size = New System.Drawing.Size(343, 76)
        Me.grpShape.TabIndex = 59
        Me.grpShape.TabStop = False
        Me.grpShape.Text = "Shape File"
        '
        'chkShapeArea
        '
        Me.chkShapeArea.AutoSize = True
        Me.chkShapeArea.Checked = True
        Me.chkShapeArea.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkShapeArea.Enabled = False
        Me.chkShapeArea.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkShapeArea.Location = New System.Drawing.Point(156, 16)
        Me.chkShapeArea.Name = "chkShapeArea"
        Me.chkShapeArea.Size = New System.Drawing.Size(152, 17)
        Me.chkShapeArea.TabIndex = 5
        Me.chkShapeArea.Text = "Calculate Area from Shape"
        Me.chkShapeArea.UseVisualStyleBackColor = True
        '
        'chkShapes
        '
        Me.chkShapes.AutoSize = True
        Me.chkShapes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkShapes.Location = New System.Drawing.Point(9, 16)
        Me.chkShapes.Name = "chkShapes"
        Me.chkShapes.Size = New System.Drawing.Size(94, 17)
        Me.chkShapes.TabIndex = 4
        Me.chkShapes.Text = "Import Shapes"
        Me.chkShapes.UseVisualStyleBackColor = True
        '
        'lblShape
        '
        Me.lblShape.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.lblShape.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblShape.Location = New System.Drawing.Point(9, 36)
        Me.lblShape.Name = "lblShape"
        Me.lblShape.Size = New System.Drawing.Size(328, 31)
        Me.lblShape.TabIndex = 2
        Me.lblShape.Text = "Some woodlot columns were found"
        '
        'cmbColumns
        '
        Me.cmbColumns.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbColumns.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbColumns.FormattingEnabled = True
        Me.cmbColumns.Items.AddRange(New Object() {"File Headers to Columns", "File Headers not Imported", "VRI Columns to File Headers", "Woodlot Columns to File Headers", "Classifiers to File Headers"})
        Me.cmbColumns.Location = New System.Drawing.Point(74, 19)
        Me.cmbColumns.Name = "cmbColumns"
        Me.cmbColumns.Size = New System.Drawing.Size(253, 21)
        Me.cmbColumns.TabIndex = 60
        '
        'grpColumns
        '
        Me.grpColumns.Controls.Add(Me.cmbColumns)
        Me.grpColumns.Controls.Add(Me.Label1)
        Me.grpColumns.Controls.Add(Me.lstColumns)
        Me.grpColumns.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpColumns.ForeColor = System.Drawing.Color.Blue
        Me.grpColumns.Location = New System.Drawing.Point(0, 0)
        Me.grpColumns.Name = "grpColumns"
        Me.grpColumns.Size = New System.Drawing.Size(339, 218)
        Me.grpColumns.TabIndex = 61
        Me.grpColumns.TabStop = False
        Me.grpColumns.Text = "Columns / Fields"
        '
        'grpRows
        '
        Me.grpRows.Controls.Add(Me.lblRows)
        Me.grpRows.Controls.Add(Me.lstRows)
        Me.grpRows.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpRows.ForeColor = System.Drawing.Color.Blue
        Me.grpRows.Location = New System.Drawing.Point(0, 0)
        Me.grpRows.Name = "grpRows"
        Me.grpRows.Size = New System.Drawing.Size(339, 206)
        Me.grpRows.TabIndex = 62
        Me.grpRows.TabStop = False
        Me.grpRows.Text = "Rows / Resultants (polygons)"
        '
        'lblRows
        '
        Me.lblRows.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblRows.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.lblRows.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRows.Location = New System.Drawing.Point(10, 18)
        Me.lblRows.Name = "lblRows"
        Me.lblRows.Size = New System.Drawing.Size(317, 36)
        Me.lblRows.TabIndex = 50
        Me.lblRows.Text = "Some woodlot columns were found"
        '
        'lstRows
        '
        Me.lstRows.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstRows.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.lstRows.FormattingEnabled = True
        Me.lstRows.Location = New System.Drawing.Point(10, 59)
        Me.lstRows.Name = "lstRows"
        Me.lstRows.Size = New System.Drawing.Size(317, 134)
        Me.lstRows.TabIndex = 49
        '
        'chkCombineStands
        '
        Me.chkCombineStands.AutoSize = True
        Me.chkCombineStands.ForeColor = System.Drawing.Color.DarkRed
        Me.chkCombineStands.Location = New System.Drawing.Point(15, 444)
        Me.chkCombineStands.Name = "chkCombineStands"
        Me.chkCombineStands.Size = New System.Drawing.Size(254, 17)
        Me.chkCombineStands.TabIndex = 63
        Me.chkCombineStands.Text = "Combine Stands with Same Mapsheet / Polygon"
        Me.chkCombineStands.UseVisualStyleBackColor = True
        Me.chkCombineStands.Visible = False
        '
        'chkCombineResultants
        '
        Me.chkCombineResultants.AutoSize = True
        Me.chkCombineResultants.ForeColor = System.Drawing.Color.DarkRed
        Me.chkCombineResultants.Location = New System.Drawing.Point(15, 464)
        Me.chkCombineResultants.Name = "chkCombineResultants"
        Me.chkCombineResultants.Size = New System.Drawing.Size(221, 17)
        Me.chkCombineResultants.TabIndex = 64
        Me.chkCombineResultants.Text = "Combine Resultants with Same Classifiers"
        Me.chkCombineResultants.UseVisualStyleBackColor = True
        Me.chkCombineResultants.Visible = False
        '
        'sptColsRows
        '
        Me.sptColsRows.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.sptColsRows.Location = New System.Drawing.Point(355, 6)
        Me.sptColsRows.Name = "sptColsRows"
        Me.sptColsRows.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'sptColsRows.Panel1
        '
        Me.sptColsRows.Panel1.Controls.Add(Me.grpColumns)
        Me.sptColsRows.Panel1MinSize = 100
        '
        'sptColsRows.Panel2
        '
        Me.sptColsRows.Panel2.Controls.Add(Me.grpRows)
        Me.sptColsRows.Panel2MinSize = 100
        Me.sptColsRows.Size = New System.Drawing.Size(339, 428)
        Me.sptColsRows.SplitterDistance = 218
        Me.sptColsRows.TabIndex = 65
        '
        'tabs
        '
        Me.tabs.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabs.Controls.Add(Me.tabBasic)
        Me.tabs.Controls.Add(Me.tabAdvanced)
        Me.tabs.Location = New System.Drawing.Point(12, 12)
        Me.tabs.Name = "tabs"
        Me.tabs.SelectedIndex = 0
        Me.tabs.Size = New System.Drawing.Size(705, 463)
        Me.tabs.TabIndex = 66
        '
        'tabBasic
        '
        Me.tabBasic.Controls.Add(Me.optOverwrite)
        Me.tabBasic.Controls.Add(Me.optAppend)
        Me.tabBasic.Controls.Add(Me.Label7)
        Me.tabBasic.Controls.Add(Me.lblOverwrite)
        Me.tabBasic.Controls.Add(Me.Label2)
        Me.tabBasic.Controls.Add(Me.Label3)
        Me.tabBasic.Controls.Add(Me.Label4)
        Me.tabBasic.Controls.Add(Me.Label5)
        Me.tabBasic.Controls.Add(Me.Label6)
        Me.tabBasic.Controls.Add(Me.lblVRIb)
        Me.tabBasic.Controls.Add(Me.lblClassifiersB)
        Me.tabBasic.Controls.Add(Me.lblWoodlotB)
        Me.tabBasic.Controls.Add(Me.lblRowsB)
        Me.tabBasic.Controls.Add(Me.lblShapeB)
        Me.tabBasic.Location = New System.Drawing.Point(4, 22)
        Me.tabBasic.Name = "tabBasic"
        Me.tabBasic.Padding = New System.Windows.Forms.Padding(3)
        Me.tabBasic.Size = New System.Drawing.Size(697, 437)
        Me.tabBasic.TabIndex = 0
        Me.tabBasic.Text = "Basic"
        Me.tabBasic.UseVisualStyleBackColor = True
        '
        'optOverwrite
        '
        Me.optOverwrite.AutoSize = True
        Me.optOverwrite.Location = New System.Drawing.Point(231, 344)
        Me.optOverwrite.Name = "optOverwrite"
        Me.optOverwrite.Size = New System.Drawing.Size(380, 17)
        Me.optOverwrite.TabIndex = 65
        Me.optOverwrite.TabStop = True
        Me.optOverwrite.Text = "Overwrite (import new polygons, replacing existing ones with same identifier)"
        Me.optOverwrite.UseVisualStyleBackColor = True
        '
        'optAppend
        '
        Me.optAppend.AutoSize = True
        Me.optAppend.Location = New System.Drawing.Point(231, 321)
        Me.optAppend.Name = "optAppend"
        Me.optAppend.Size = New System.Drawing.Size(294, 17)
        Me.optAppend.TabIndex = 64
        Me.optAppend.TabStop = True
        Me.optAppend.Text = "Append (import new polygons in addition to existing ones)"
        Me.optAppend.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(52, 288)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(75, 18)
        Me.Label7.TabIndex = 63
        Me.Label7.Text = "Overwrite:"
        '
        'lblOverwrite
        '
        Me.lblOverwrite.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.lblOverwrite.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblOverwrite.Location = New System.Drawing.Point(228, 282)
        Me.lblOverwrite.Name = "lblOverwrite"
        Me.lblOverwrite.Size = New System.Drawing.Size(328, 31)
        Me.lblOverwrite.TabIndex = 62
        Me.lblOverwrite.Text = "Woodlot already contains polygons.  "
        Me.lblOverwrite.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(52, 121)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(99, 18)
        Me.Label2.TabIndex = 61
        Me.Label2.Text = "VRI Columns:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(52, 203)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(145, 18)
        Me.Label3.TabIndex = 57
        Me.Label3.Text = "Classifiers Columns:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(52, 162)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(133, 18)
        Me.Label4.TabIndex = 59
        Me.Label4.Text = "Woodlot Columns:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(52, 244)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(127, 18)
        Me.Label5.TabIndex = 58
        Me.Label5.Text = "Rows (Polygons):"
        '
        'Label6
        '
        Me.Label6.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(52, 80)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(54, 18)
        Me.Label6.TabIndex = 60
        Me.Label6.Text = "Shape:"
        '
        'lblVRIb
        '
        Me.lblVRIb.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.lblVRIb.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblVRIb.Location = New System.Drawing.Point(228, 115)
        Me.lblVRIb.Name = "lblVRIb"
        Me.lblVRIb.Size = New System.Drawing.Size(328, 31)
        Me.lblVRIb.TabIndex = 56
        Me.lblVRIb.Text = "VRI"
        Me.lblVRIb.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblClassifiersB
        '
        Me.lblClassifiersB.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.lblClassifiersB.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblClassifiersB.Location = New System.Drawing.Point(228, 197)
        Me.lblClassifiersB.Name = "lblClassifiersB"
        Me.lblClassifiersB.Size = New System.Drawing.Size(328, 31)
        Me.lblClassifiersB.TabIndex = 52
        Me.lblClassifiersB.Text = "Classifiers"
        Me.lblClassifiersB.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblWoodlotB
        '
        Me.lblWoodlotB.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.lblWoodlotB.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblWoodlotB.Location = New System.Drawing.Point(228, 156)
        Me.lblWoodlotB.Name = "lblWoodlotB"
        Me.lblWoodlotB.Size = New System.Drawing.Size(328, 31)
        Me.lblWoodlotB.TabIndex = 54
        Me.lblWoodlotB.Text = "Woodlot"
        Me.lblWoodlotB.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblRowsB
        '
        Me.lblRowsB.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.lblRowsB.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRowsB.Location = New System.Drawing.Point(228, 238)
        Me.lblRowsB.Name = "lblRowsB"
        Me.lblRowsB.Size = New System.Drawing.Size(328, 31)
        Me.lblRowsB.TabIndex = 53
        Me.lblRowsB.Text = "Rows"
        Me.lblRowsB.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblShapeB
        '
        Me.lblShapeB.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblShapeB.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.lblShapeB.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblShapeB.Location = New System.Drawing.Point(228, 74)
        Me.lblShapeB.Name = "lblShapeB"
        Me.lblShapeB.Size = New System.Drawing.Size(328, 31)
        Me.lblShapeB.TabIndex = 55
        Me.lblShapeB.Text = "Shape"
        Me.lblShapeB.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tabAdvanced
        '
        Me.tabAdvanced.Controls.Add(Me.grpDuplicate)
        Me.tabAdvanced.Controls.Add(Me.sptColsRows)
        Me.tabAdvanced.Controls.Add(Me.chkCombineResultants)
        Me.tabAdvanced.Controls.Add(Me.grpVRI)
        Me.tabAdvanced.Controls.Add(Me.chkCombineStands)
        Me.tabAdvanced.Controls.Add(Me.grpClassifiers)
        Me.tabAdvanced.Controls.Add(Me.grpShape)
        Me.tabAdvanced.Controls.Add(Me.grpWoodlot)
        Me.tabAdvanced.Location = New System.Drawing.Point(4, 22)
        Me.tabAdvanced.Name = "tabAdvanced"
        Me.tabAdvanced.Padding = New System.Windows.Forms.Padding(3)
        Me.tabAdvanced.Size = New System.Drawing.Size(697, 437)
        Me.tabAdvanced.TabIndex = 1
        Me.tabAdvanced.Text = "Advanced"
        Me.tabAdvanced.UseVisualStyleBackColor = True
        '
        'frmImport
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(729, 521)
        Me.Controls.Add(Me.tabs)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(745, 560)
        Me.Name = "frmImport"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "Import"
        Me.grpVRI.ResumeLayout(False)
        Me.grpVRI.PerformLayout()
        Me.grpClassifiers.ResumeLayout(False)
        Me.grpClassifiers.PerformLayout()
        Me.grpWoodlot.ResumeLayout(False)
        Me.grpWoodlot.PerformLayout()
        Me.grpDuplicate.ResumeLayout(False)
        Me.grpDuplicate.PerformLayout()
        Me.grpShape.ResumeLayout(False)
        Me.grpShape.PerformLayout()
        Me.grpColumns.ResumeLayout(False)
        Me.grpColumns.PerformLayout()
        Me.grpRows.ResumeLayout(False)
        Me.sptColsRows.Panel1.ResumeLayout(False)
        Me.sptColsRows.Panel2.ResumeLayout(False)
        CType(Me.sptColsRows, System.ComponentModel.ISupportInitialize).EndInit()
        Me.sptColsRows.ResumeLayout(False)
        Me.tabs.ResumeLayout(False)
        Me.tabBasic.ResumeLayout(False)
        Me.tabBasic.PerformLayout()
        Me.tabAdvanced.ResumeLayout(False)
        Me.tabAdvanced.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents lstColumns As System.Windows.Forms.ListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents optUniqueID As System.Windows.Forms.RadioButton
    Friend WithEvents optUniqueRow As System.Windows.Forms.RadioButton
    Friend WithEvents grpVRI As System.Windows.Forms.GroupBox
    Friend WithEvents grpClassifiers As System.Windows.Forms.GroupBox
    Friend WithEvents grpWoodlot As System.Windows.Forms.GroupBox
    Friend WithEvents lblVRI As System.Windows.Forms.Label
    Friend WithEvents lblClassifiers As System.Windows.Forms.Label
    Friend WithEvents grpDuplicate As System.Windows.Forms.GroupBox
    Friend WithEvents lblWoodlot As System.Windows.Forms.Label
    Friend WithEvents chkVRI As System.Windows.Forms.CheckBox
    Friend WithEvents chkVRItoWoodlot As System.Windows.Forms.CheckBox
    Friend WithEvents chkClassifiers As System.Windows.Forms.CheckBox
    Friend WithEvents chkWoodlot As System.Windows.Forms.CheckBox
    Friend WithEvents grpShape As System.Windows.Forms.GroupBox
    Friend WithEvents chkShapeArea As System.Windows.Forms.CheckBox
    Friend WithEvents chkShapes As System.Windows.Forms.CheckBox
    Friend WithEvents lblShape As System.Windows.Forms.Label
    Friend WithEvents cmbColumns As System.Windows.Forms.ComboBox
    Friend WithEvents grpColumns As System.Windows.Forms.GroupBox
    Friend WithEvents grpRows As System.Windows.Forms.GroupBox
    Friend WithEvents lstRows As System.Windows.Forms.ListBox
    Friend WithEvents chkCombineStands As System.Windows.Forms.CheckBox
    Friend WithEvents chkCombineResultants As System.Windows.Forms.CheckBox
    Friend WithEvents chkUniqueName As System.Windows.Forms.CheckBox
    Friend WithEvents optUniqueName As System.Windows.Forms.RadioButton
    Friend WithEvents lblRows As System.Windows.Forms.Label
    Friend WithEvents sptColsRows As System.Windows.Forms.SplitContainer
    Friend WithEvents chkOverwrite As System.Windows.Forms.CheckBox
    Friend WithEvents tabs As System.Windows.Forms.TabControl
    Friend WithEvents tabBasic As System.Windows.Forms.TabPage
    Friend WithEvents tabAdvanced As System.Windows.Forms.TabPage
    Friend WithEvents lblVRIb As System.Windows.Forms.Label
    Friend WithEvents lblClassifiersB As System.Windows.Forms.Label
    Friend WithEvents lblWoodlotB As System.Windows.Forms.Label
    Friend WithEvents lblRowsB As System.Windows.Forms.Label
    Friend WithEvents lblShapeB As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents chkLinkClass As System.Windows.Forms.CheckBox
    Friend WithEvents optOverwrite As System.Windows.Forms.RadioButton
    Friend WithEvents optAppend As System.Windows.Forms.RadioButton
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lblOverwrite As System.Windows.Forms.Label
End Class
