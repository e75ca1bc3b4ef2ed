<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMsg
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
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMsg))
		Me.cmdClear = New System.Windows.Forms.Button()
		Me.imgMessage = New System.Windows.Forms.ImageList(Me.components)
		Me.lstMsg = New System.Windows.Forms.ListBox()
		Me.SuspendLayout
		'
		'cmdClear
		'
		Me.cmdClear.Location = New System.Drawing.Point(3, 7)
		Me.cmdClear.Name = "cmdClear"
		Me.cmdClear.Size = New System.Drawing.Size(87, 22)
		Me.cmdClear.TabIndex = 1
		Me.cmdClear.Text = "Clear Log"
		Me.cmdClear.UseVisualStyleBackColor = true
		'
		'imgMessage
		'
		Me.imgMessage.ImageStream = CType(resources.GetObject("imgMessage.ImageStream"),System.Windows.Forms.ImageListStreamer)
		Me.imgMessage.TransparentColor = System.Drawing.Color.Empty
		Me.imgMessage.Images.SetKeyName(0, "Information.bmp")
		Me.imgMessage.Images.SetKeyName(1, "Warning.bmp")
		Me.imgMessage.Images.SetKeyName(2, "Critical.bmp")
		Me.imgMessage.Images.SetKeyName(3, "BreakpointHS.png")
		Me.imgMessage.Images.SetKeyName(4, "Flag_greenHS.png")
		Me.imgMessage.Images.SetKeyName(5, "Flag_redHS.png")
		'
		'lstMsg
		'
		Me.lstMsg.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom)  _
            Or System.Windows.Forms.AnchorStyles.Left)  _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
		Me.lstMsg.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
		Me.lstMsg.FormattingEnabled = true
		Me.lstMsg.ItemHeight = 18
		Me.lstMsg.Location = New System.Drawing.Point(3, 35)
		Me.lstMsg.Name = "lstMsg"
		Me.lstMsg.Size = New System.Drawing.Size(368, 310)
		Me.lstMsg.TabIndex = 0
		'
		'frmMsg
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(374, 346)
		Me.Controls.Add(Me.cmdClear)
		Me.Controls.Add(Me.lstMsg)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
		Me.MinimizeBox = false
		Me.Name = "frmMsg"
		Me.Text = "Message Log"
		Me.ResumeLayout(false)

End Sub
    Friend WithEvents cmdClear As System.Windows.Forms.Button
    Friend WithEvents imgMessage As System.Windows.Forms.ImageList
    Friend WithEvents lstMsg As System.Windows.Forms.ListBox
End Class
