<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmClassifier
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmClassifier))
        Me.lstItems = New System.Windows.Forms.ListBox()
        Me.lblName = New System.Windows.Forms.Label()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.cmdClassifierDelete = New System.Windows.Forms.Button()
        Me.cmdClassifierEdit = New System.Windows.Forms.Button()
        Me.cmdClassifierAdd = New System.Windows.Forms.Button()
        Me.lblItems = New System.Windows.Forms.Label()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.chkDelete = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'lstItems
        '
        Me.lstItems.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstItems.FormattingEnabled = True
        Me.lstItems.Location = New System.Drawing.Point(12, 77)
        Me.lstItems.Name = "lstItems"
        Me.lstItems.Size = New System.Drawing.Size(245, 186)
        Me.lstItems.TabIndex = 3
        '
        'lblName
        '
        Me.lblName.AutoSize = True
        Me.lblName.Location = New System.Drawing.Point(12, 9)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(38, 13)
        Me.lblName.TabIndex = 0
        Me.lblName.Text = "Name:"
        '
        'txtName
        '
        Me.txtName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtName.Location = New System.Drawing.Point(12, 25)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(245, 20)
        Me.txtName.TabIndex = 1
        '
        'cmdClassifierDelete
        '
        Me.cmdClassifierDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdClassifierDelete.Enabled = False
        Me.cmdClassifierDelete.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdClassifierDelete.Location = New System.Drawing.Point(262, 133)
        Me.cmdClassifierDelete.Name = "cmdClassifierDelete"
        Me.cmdClassifierDelete.Size = New System.Drawing.Size(56, 25)
        Me.cmdClassifierDelete.TabIndex = 6
        Me.cmdClassifierDelete.Text = "Delete"
        Me.cmdClassifierDelete.UseVisualStyleBackColor = True
        '
        'cmdClassifierEdit
        '
        Me.cmdClassifierEdit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdClassifierEdit.Enabled = False
        Me.cmdClassifierEdit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdClassifierEdit.Location = New System.Drawing.Point(262, 105)
        Me.cmdClassifierEdit.Name = "cmdClassifierEdit"
        Me.cmdClassifierEdit.Size = New System.Drawing.Size(56, 25)
        Me.cmdClassifierEdit.TabIndex = 5
        Me.cmdClassifierEdit.Text = "Edit"
        Me.cmdClassifierEdit.UseVisualStyleBackColor = True
        '
        'cmdClassifierAdd
        '
        Me.cmdClassifierAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdClassifierAdd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdClassifierAdd.Location = New System.Drawing.Point(262, 77)
        Me.cmdClassifierAdd.Name = "cmdClassifierAdd"
        Me.cmdClassifierAdd.Size = New System.Drawing.Size(56, 25)
        Me.cmdClassifierAdd.TabIndex = 4
        Me.cmdClassifierAdd.Text = "Add"
        Me.cmdClassifierAdd.UseVisualStyleBackColor = True
        '
        'lblItems
        '
        Me.lblItems.AutoSize = True
        Me.lblItems.Location = New System.Drawing.Point(12, 61)
        Me.lblItems.Name = "lblItems"
        Me.lblItems.Size = New System.Drawing.Size(35, 13)
        Me.lblItems.TabIndex = 2
        Me.lblItems.Text = "Items:"
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOK.Location = New System.Drawing.Point(222, 282)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(97, 28)
        Me.cmdOK.TabIndex = 7
        Me.cmdOK.Text = "Done"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'chkDelete
        '
        Me.chkDelete.Location = New System.Drawing.Point(12, 272)
        Me.chkDelete.Name = "chkDelete"
        Me.chkDelete.Size = New System.Drawing.Size(204, 44)
        Me.chkDelete.TabIndex = 8
        Me.chkDelete.Text = "Delete Classifier (will be permanently removed from WLT file)"
        Me.chkDelete.UseVisualStyleBackColor = True
        '
        'frmClassifier
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdOK
        Me.ClientSize = New System.Drawing.Size(330, 322)
        Me.Controls.Add(Me.chkDelete)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.lblItems)
        Me.Controls.Add(Me.cmdClassifierDelete)
        Me.Controls.Add(Me.cmdClassifierEdit)
        Me.Controls.Add(Me.cmdClassifierAdd)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.lblName)
        Me.Controls.Add(Me.lstItems)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmClassifier"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Edit Classifier"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lstItems As System.Windows.Forms.ListBox
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents cmdClassifierDelete As System.Windows.Forms.Button
    Friend WithEvents cmdClassifierEdit As System.Windows.Forms.Button
    Friend WithEvents cmdClassifierAdd As System.Windows.Forms.Button
    Friend WithEvents lblItems As System.Windows.Forms.Label
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents chkDelete As System.Windows.Forms.CheckBox
End Class
