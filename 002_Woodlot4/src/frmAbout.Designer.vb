<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAbout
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAbout))
        Me.lblFederation = New System.Windows.Forms.Label
        Me.lblDranenor = New System.Windows.Forms.Label
        Me.cmdClose = New System.Windows.Forms.Button
        Me.Version = New System.Windows.Forms.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.lblVDYP = New System.Windows.Forms.Label
        Me.lblTIPSY = New System.Windows.Forms.Label
        Me.lblPlotsy = New System.Windows.Forms.Label
        Me.lblSindex = New System.Windows.Forms.Label
        Me.lblDependants = New System.Windows.Forms.Label
        Me.picFed = New System.Windows.Forms.PictureBox
        Me.lblFunded = New System.Windows.Forms.Label
        Me.lblZENLANIA = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.picBC = New System.Windows.Forms.PictureBox
        Me.Label2 = New System.Windows.Forms.Label
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picFed, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picBC, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblFederation
        '
        Me.lblFederation.AutoSize = True
        Me.lblFederation.BackColor = System.Drawing.Color.Transparent
        Me.lblFederation.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFederation.Location = New System.Drawing.Point(115, 322)
        Me.lblFederation.Name = "lblFederation"
        Me.lblFederation.Size = New System.Drawing.Size(318, 15)
        Me.lblFederation.TabIndex = 13
        Me.lblFederation.Text = "The Northern Timber Growers Society."
        '
        'lblDranenor
        '
        Me.lblDranenor.AutoSize = True
        Me.lblDranenor.BackColor = System.Drawing.Color.Transparent
        Me.lblDranenor.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDranenor.Location = New System.Drawing.Point(24, 356)
        Me.lblDranenor.Name = "lblDranenor"
        Me.lblDranenor.Size = New System.Drawing.Size(84, 15)
        Me.lblDranenor.TabIndex = 12
        Me.lblDranenor.Text = "Developed by:"
        '
        'cmdClose
        '
        Me.cmdClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdClose.Location = New System.Drawing.Point(402, 428)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(108, 30)
        Me.cmdClose.TabIndex = 11
        Me.cmdClose.Text = "OK"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'Version
        '
        Me.Version.AutoSize = True
        Me.Version.BackColor = System.Drawing.Color.Transparent
        Me.Version.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Version.Location = New System.Drawing.Point(115, 241)
        Me.Version.Name = "Version"
        Me.Version.Size = New System.Drawing.Size(58, 30)
        Me.Version.TabIndex = 8
        Me.Version.Text = "0.0.0.0" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Copyright"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(30, 12)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(150, 168)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 14
        Me.PictureBox1.TabStop = False
        '
        'lblVDYP
        '
        Me.lblVDYP.AutoSize = True
        Me.lblVDYP.BackColor = System.Drawing.Color.Transparent
        Me.lblVDYP.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVDYP.Location = New System.Drawing.Point(115, 394)
        Me.lblVDYP.Name = "lblVDYP"
        Me.lblVDYP.Size = New System.Drawing.Size(127, 15)
        Me.lblVDYP.TabIndex = 15
        Me.lblVDYP.Text = "Included Dependants:"
        '
        'lblTIPSY
        '
        Me.lblTIPSY.AutoSize = True
        Me.lblTIPSY.BackColor = System.Drawing.Color.Transparent
        Me.lblTIPSY.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTIPSY.Location = New System.Drawing.Point(115, 411)
        Me.lblTIPSY.Name = "lblTIPSY"
        Me.lblTIPSY.Size = New System.Drawing.Size(127, 15)
        Me.lblTIPSY.TabIndex = 16
        Me.lblTIPSY.Text = "Included Dependants:"
        '
        'lblPlotsy
        '
        Me.lblPlotsy.AutoSize = True
        Me.lblPlotsy.BackColor = System.Drawing.Color.Transparent
        Me.lblPlotsy.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPlotsy.Location = New System.Drawing.Point(115, 428)
        Me.lblPlotsy.Name = "lblPlotsy"
        Me.lblPlotsy.Size = New System.Drawing.Size(127, 15)
        Me.lblPlotsy.TabIndex = 17
        Me.lblPlotsy.Text = "Included Dependants:"
        '
        'lblSindex
        '
        Me.lblSindex.AutoSize = True
        Me.lblSindex.BackColor = System.Drawing.Color.Transparent
        Me.lblSindex.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSindex.Location = New System.Drawing.Point(115, 445)
        Me.lblSindex.Name = "lblSindex"
        Me.lblSindex.Size = New System.Drawing.Size(127, 15)
        Me.lblSindex.TabIndex = 18
        Me.lblSindex.Text = "Included Dependants:"
        '
        'lblDependants
        '
        Me.lblDependants.BackColor = System.Drawing.Color.Transparent
        Me.lblDependants.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDependants.Location = New System.Drawing.Point(24, 393)
        Me.lblDependants.Name = "lblDependants"
        Me.lblDependants.Size = New System.Drawing.Size(82, 50)
        Me.lblDependants.TabIndex = 19
        Me.lblDependants.Text = "Included Software Dependants:"
        '
        'picFed
        '
        Me.picFed.Image = CType(resources.GetObject("picFed.Image"), System.Drawing.Image)
        Me.picFed.Location = New System.Drawing.Point(331, 132)
        Me.picFed.Name = "picFed"
        Me.picFed.Size = New System.Drawing.Size(110, 111)
        Me.picFed.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picFed.TabIndex = 20
        Me.picFed.TabStop = False
        '
        'lblFunded
        '
        Me.lblFunded.BackColor = System.Drawing.Color.Transparent
        Me.lblFunded.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFunded.Location = New System.Drawing.Point(24, 287)
        Me.lblFunded.Name = "lblFunded"
        Me.lblFunded.Size = New System.Drawing.Size(82, 36)
        Me.lblFunded.TabIndex = 21
        Me.lblFunded.Text = "Jointly Funded by:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'lblZENLANIA
        '
        Me.lblZENLANIA.BackColor = System.Drawing.Color.Transparent
        Me.lblZENLANIA.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblZENLANIA.Location = New System.Drawing.Point(115, 287)
        Me.lblZENLANIA.Name = "lblZENLANIA"
        Me.lblZENLANIA.Size = New System.Drawing.Size(395, 32)
        Me.lblZENLANIA.TabIndex = 22
        Me.lblZENLANIA.Text = "Provincial Department of Land Stewardship, Tenure Office, and"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(115, 356)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(250, 15)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "Northwind Analytics Ltd., Springfield"
        '
        'picBC
        '
        Me.picBC.Image = CType(resources.GetObject("picBC.Image"), System.Drawing.Image)
        Me.picBC.Location = New System.Drawing.Point(256, 8)
        Me.picBC.Name = "picBC"
        Me.picBC.Size = New System.Drawing.Size(254, 130)
        Me.picBC.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picBC.TabIndex = 23
        Me.picBC.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(24, 241)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(51, 15)
        Me.Label2.TabIndex = 24
        Me.Label2.Text = "Version:"
        '
        'frmAbout
        '
        Me.AcceptButton = Me.cmdClose
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.cmdClose
        Me.ClientSize = New System.Drawing.Size(522, 470)
        Me.Controls.Add(Me.picFed)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.picBC)
        Me.Controls.Add(Me.lblZENLANIA)
        Me.Controls.Add(Me.lblFunded)
        Me.Controls.Add(Me.lblDependants)
        Me.Controls.Add(Me.lblSindex)
        Me.Controls.Add(Me.lblPlotsy)
        Me.Controls.Add(Me.lblTIPSY)
        Me.Controls.Add(Me.lblVDYP)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.lblFederation)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblDranenor)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.Version)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAbout"
        Me.Padding = New System.Windows.Forms.Padding(9)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "About "
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picFed, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picBC, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblFederation As System.Windows.Forms.Label
    Friend WithEvents lblDranenor As System.Windows.Forms.Label
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents Version As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblVDYP As System.Windows.Forms.Label
    Friend WithEvents lblTIPSY As System.Windows.Forms.Label
    Friend WithEvents lblPlotsy As System.Windows.Forms.Label
    Friend WithEvents lblSindex As System.Windows.Forms.Label
    Friend WithEvents lblDependants As System.Windows.Forms.Label
    Friend WithEvents picFed As System.Windows.Forms.PictureBox
    Friend WithEvents lblFunded As System.Windows.Forms.Label
    Friend WithEvents lblZENLANIA As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents picBC As System.Windows.Forms.PictureBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class
