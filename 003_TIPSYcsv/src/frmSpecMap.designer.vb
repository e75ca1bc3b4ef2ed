<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSpecMap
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSpecMap))
        Me.lsvMapping = New System.Windows.Forms.ListView()
        Me.colInput = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colFiz = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colSite = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colVol = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colDecid = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colNC = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.butMappingAdd = New System.Windows.Forms.Button()
        Me.butMappingEdit = New System.Windows.Forms.Button()
        Me.butMappingDelete = New System.Windows.Forms.Button()
        Me.butDefaults = New System.Windows.Forms.Button()
        Me.butCopyTable = New System.Windows.Forms.Button()
        Me.colLatin = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.SuspendLayout()
        '
        'lsvMapping
        '
        Me.lsvMapping.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lsvMapping.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colInput, Me.colName, Me.colLatin, Me.colFiz, Me.colSite, Me.colVol, Me.colDecid, Me.colNC})
        Me.lsvMapping.FullRowSelect = True
        Me.lsvMapping.GridLines = True
        Me.lsvMapping.HideSelection = False
        Me.lsvMapping.Location = New System.Drawing.Point(12, 45)
        Me.lsvMapping.Name = "lsvMapping"
        Me.lsvMapping.Size = New System.Drawing.Size(567, 268)
        Me.lsvMapping.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.lsvMapping.TabIndex = 0
        Me.lsvMapping.UseCompatibleStateImageBehavior = False
        Me.lsvMapping.View = System.Windows.Forms.View.Details
        '
        'colInput
        '
        Me.colInput.Text = "Input Code"
        Me.colInput.Width = 80
        '
        'colName
        '
        Me.colName.Text = "Name"
        Me.colName.Width = 120
        '
        'colFiz
        '
        Me.colFiz.Text = "Coast / Interior"
        Me.colFiz.Width = 100
        '
        'colSite
        '
        Me.colSite.Text = "Site Index Curve"
        Me.colSite.Width = 180
        '
        'colVol
        '
        Me.colVol.Text = "Volume Curve"
        Me.colVol.Width = 180
        '
        'colDecid
        '
        Me.colDecid.Text = "Deciduous"
        '
        'colNC
        '
        Me.colNC.Text = "Non Commercial"
        '
        'butMappingAdd
        '
        Me.butMappingAdd.Image = CType(resources.GetObject("butMappingAdd.Image"), System.Drawing.Image)
        Me.butMappingAdd.Location = New System.Drawing.Point(12, 12)
        Me.butMappingAdd.Name = "butMappingAdd"
        Me.butMappingAdd.Size = New System.Drawing.Size(110, 27)
        Me.butMappingAdd.TabIndex = 1
        Me.butMappingAdd.Text = "Add Mapping"
        Me.butMappingAdd.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.butMappingAdd.UseVisualStyleBackColor = True
        '
        'butMappingEdit
        '
        Me.butMappingEdit.Enabled = False
        Me.butMappingEdit.Image = CType(resources.GetObject("butMappingEdit.Image"), System.Drawing.Image)
        Me.butMappingEdit.Location = New System.Drawing.Point(128, 12)
        Me.butMappingEdit.Name = "butMappingEdit"
        Me.butMappingEdit.Size = New System.Drawing.Size(110, 27)
        Me.butMappingEdit.TabIndex = 2
        Me.butMappingEdit.Text = "Edit Mapping"
        Me.butMappingEdit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.butMappingEdit.UseVisualStyleBackColor = True
        '
        'butMappingDelete
        '
        Me.butMappingDelete.Enabled = False
        Me.butMappingDelete.Image = CType(resources.GetObject("butMappingDelete.Image"), System.Drawing.Image)
        Me.butMappingDelete.Location = New System.Drawing.Point(244, 12)
        Me.butMappingDelete.Name = "butMappingDelete"
        Me.butMappingDelete.Size = New System.Drawing.Size(110, 27)
        Me.butMappingDelete.TabIndex = 3
        Me.butMappingDelete.Text = "Delete Mapping"
        Me.butMappingDelete.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.butMappingDelete.UseVisualStyleBackColor = True
        '
        'butDefaults
        '
        Me.butDefaults.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butDefaults.Image = CType(resources.GetObject("butDefaults.Image"), System.Drawing.Image)
        Me.butDefaults.Location = New System.Drawing.Point(459, 12)
        Me.butDefaults.Name = "butDefaults"
        Me.butDefaults.Size = New System.Drawing.Size(120, 27)
        Me.butDefaults.TabIndex = 4
        Me.butDefaults.Text = "Default Mappings"
        Me.butDefaults.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.butDefaults.UseVisualStyleBackColor = True
        '
        'butCopyTable
        '
        Me.butCopyTable.Image = CType(resources.GetObject("butCopyTable.Image"), System.Drawing.Image)
        Me.butCopyTable.Location = New System.Drawing.Point(360, 12)
        Me.butCopyTable.Name = "butCopyTable"
        Me.butCopyTable.Size = New System.Drawing.Size(93, 27)
        Me.butCopyTable.TabIndex = 5
        Me.butCopyTable.Text = "Copy Table"
        Me.butCopyTable.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.butCopyTable.UseVisualStyleBackColor = True
        '
        'colLatin
        '
        Me.colLatin.Text = "Latin"
        Me.colLatin.Width = 120
        '
        'frmSpecMap
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(591, 327)
        Me.Controls.Add(Me.butCopyTable)
        Me.Controls.Add(Me.butDefaults)
        Me.Controls.Add(Me.butMappingDelete)
        Me.Controls.Add(Me.butMappingEdit)
        Me.Controls.Add(Me.butMappingAdd)
        Me.Controls.Add(Me.lsvMapping)
        Me.MinimumSize = New System.Drawing.Size(510, 265)
        Me.Name = "frmSpecMap"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "Species Code Mapping"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lsvMapping As System.Windows.Forms.ListView
    Friend WithEvents colInput As System.Windows.Forms.ColumnHeader
    Friend WithEvents colFiz As System.Windows.Forms.ColumnHeader
    Friend WithEvents colSite As System.Windows.Forms.ColumnHeader
    Friend WithEvents colVol As System.Windows.Forms.ColumnHeader
    Friend WithEvents butMappingAdd As System.Windows.Forms.Button
    Friend WithEvents butMappingEdit As System.Windows.Forms.Button
    Friend WithEvents butMappingDelete As System.Windows.Forms.Button
    Friend WithEvents butDefaults As System.Windows.Forms.Button
    Friend WithEvents butCopyTable As System.Windows.Forms.Button
    Friend WithEvents colDecid As System.Windows.Forms.ColumnHeader
    Friend WithEvents colNC As System.Windows.Forms.ColumnHeader
    Friend WithEvents colName As System.Windows.Forms.ColumnHeader
    Friend WithEvents colLatin As System.Windows.Forms.ColumnHeader
End Class
