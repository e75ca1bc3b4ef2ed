<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmYieldView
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmYieldView))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.txtHeader = New System.Windows.Forms.TextBox()
        Me.lsvData = New System.Windows.Forms.ListView()
        Me.ToolStripContainer1 = New System.Windows.Forms.ToolStripContainer()
        Me.toolstrip = New System.Windows.Forms.ToolStrip()
        Me.tsbMode = New System.Windows.Forms.ToolStripButton()
        Me.tsbCopy = New System.Windows.Forms.ToolStripButton()
        Me.tsbPlotsy = New System.Windows.Forms.ToolStripButton()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.ToolStripContainer1.ContentPanel.SuspendLayout()
        Me.ToolStripContainer1.TopToolStripPanel.SuspendLayout()
        Me.ToolStripContainer1.SuspendLayout()
        Me.toolstrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.txtHeader)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.lsvData)
        Me.SplitContainer1.Size = New System.Drawing.Size(955, 568)
        Me.SplitContainer1.SplitterDistance = 218
        Me.SplitContainer1.TabIndex = 0
        '
        'txtHeader
        '
        Me.txtHeader.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtHeader.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHeader.Location = New System.Drawing.Point(0, 0)
        Me.txtHeader.Multiline = True
        Me.txtHeader.Name = "txtHeader"
        Me.txtHeader.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtHeader.Size = New System.Drawing.Size(955, 218)
        Me.txtHeader.TabIndex = 0
        Me.txtHeader.WordWrap = False
        '
        'lsvData
        '
        Me.lsvData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lsvData.GridLines = True
        Me.lsvData.Location = New System.Drawing.Point(0, 0)
        Me.lsvData.Name = "lsvData"
        Me.lsvData.Size = New System.Drawing.Size(955, 346)
        Me.lsvData.TabIndex = 0
        Me.lsvData.UseCompatibleStateImageBehavior = False
        Me.lsvData.View = System.Windows.Forms.View.Details
        '
        'ToolStripContainer1
        '
        '
        'ToolStripContainer1.ContentPanel
        '
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.SplitContainer1)
        Me.ToolStripContainer1.ContentPanel.Size = New System.Drawing.Size(955, 568)
        Me.ToolStripContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ToolStripContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripContainer1.Name = "ToolStripContainer1"
        Me.ToolStripContainer1.Size = New System.Drawing.Size(955, 593)
        Me.ToolStripContainer1.TabIndex = 1
        Me.ToolStripContainer1.Text = "ToolStripContainer1"
        '
        'ToolStripContainer1.TopToolStripPanel
        '
        Me.ToolStripContainer1.TopToolStripPanel.Controls.Add(Me.toolstrip)
        '
        'toolstrip
        '
        Me.toolstrip.Dock = System.Windows.Forms.DockStyle.None
        Me.toolstrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbMode, Me.tsbCopy, Me.tsbPlotsy})
        Me.toolstrip.Location = New System.Drawing.Point(3, 0)
        Me.toolstrip.Name = "toolstrip"
        Me.toolstrip.Size = New System.Drawing.Size(268, 25)
        Me.toolstrip.TabIndex = 0
        '
        'tsbMode
        '
        Me.tsbMode.Image = CType(resources.GetObject("tsbMode.Image"), System.Drawing.Image)
        Me.tsbMode.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbMode.Name = "tsbMode"
        Me.tsbMode.Size = New System.Drawing.Size(92, 22)
        Me.tsbMode.Text = "Output Data"
        '
        'tsbCopy
        '
        Me.tsbCopy.Image = CType(resources.GetObject("tsbCopy.Image"), System.Drawing.Image)
        Me.tsbCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbCopy.Name = "tsbCopy"
        Me.tsbCopy.Size = New System.Drawing.Size(87, 22)
        Me.tsbCopy.Text = "Copy Table"
        '
        'tsbPlotsy
        '
        Me.tsbPlotsy.Image = CType(resources.GetObject("tsbPlotsy.Image"), System.Drawing.Image)
        Me.tsbPlotsy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPlotsy.Name = "tsbPlotsy"
        Me.tsbPlotsy.Size = New System.Drawing.Size(77, 22)
        Me.tsbPlotsy.Text = "Plot Yield"
        '
        'frmYieldView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(955, 593)
        Me.Controls.Add(Me.ToolStripContainer1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmYieldView"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Yield Curve"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.ToolStripContainer1.ContentPanel.ResumeLayout(False)
        Me.ToolStripContainer1.TopToolStripPanel.ResumeLayout(False)
        Me.ToolStripContainer1.TopToolStripPanel.PerformLayout()
        Me.ToolStripContainer1.ResumeLayout(False)
        Me.ToolStripContainer1.PerformLayout()
        Me.toolstrip.ResumeLayout(False)
        Me.toolstrip.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents txtHeader As System.Windows.Forms.TextBox
    Friend WithEvents lsvData As System.Windows.Forms.ListView
    Friend WithEvents ToolStripContainer1 As System.Windows.Forms.ToolStripContainer
    Friend WithEvents toolstrip As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbPlotsy As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbMode As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbCopy As System.Windows.Forms.ToolStripButton

End Class
