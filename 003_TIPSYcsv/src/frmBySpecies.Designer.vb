<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBySpecies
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBySpecies))
        Me.cmbUtiliz = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblUtilizGroup = New System.Windows.Forms.Label()
        Me.txtResults = New System.Windows.Forms.TextBox()
        Me.cmdStart = New System.Windows.Forms.Button()
        Me.txtProcess = New System.Windows.Forms.TextBox()
        Me.lblProcess = New System.Windows.Forms.Label()
        Me.txtRows = New System.Windows.Forms.TextBox()
        Me.lblRows = New System.Windows.Forms.Label()
        Me.chkHeight = New System.Windows.Forms.CheckBox()
        Me.chkDBH = New System.Windows.Forms.CheckBox()
        Me.chkBasalArea = New System.Windows.Forms.CheckBox()
        Me.chkTPH = New System.Windows.Forms.CheckBox()
        Me.chkVol125 = New System.Windows.Forms.CheckBox()
        Me.chkVol175 = New System.Windows.Forms.CheckBox()
        Me.chkVolByUG = New System.Windows.Forms.CheckBox()
        Me.chkInput = New System.Windows.Forms.CheckBox()
        Me.grpOutput = New System.Windows.Forms.GroupBox()
        Me.txtFrom = New System.Windows.Forms.TextBox()
        Me.lblFrom = New System.Windows.Forms.Label()
        Me.txtTo = New System.Windows.Forms.TextBox()
        Me.lblTo = New System.Windows.Forms.Label()
        Me.txtStep = New System.Windows.Forms.TextBox()
        Me.lblStep = New System.Windows.Forms.Label()
        Me.grpRange = New System.Windows.Forms.GroupBox()
        Me.cmdMake = New System.Windows.Forms.Button()
        Me.optDelimTab = New System.Windows.Forms.RadioButton()
        Me.optDelimComma = New System.Windows.Forms.RadioButton()
        Me.grpOut = New System.Windows.Forms.GroupBox()
        Me.lblBTIPSY = New System.Windows.Forms.Label()
        Me.txtbTIPSYpath = New System.Windows.Forms.TextBox()
        Me.cmdbTIPSYpath = New System.Windows.Forms.Button()
        Me.diaFolder = New System.Windows.Forms.FolderBrowserDialog()
        Me.cmbNULL = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.grpOutput.SuspendLayout()
        Me.grpRange.SuspendLayout()
        Me.grpOut.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmbUtiliz
        '
        Me.cmbUtiliz.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbUtiliz.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbUtiliz.FormattingEnabled = True
        Me.cmbUtiliz.Location = New System.Drawing.Point(106, 198)
        Me.cmbUtiliz.Name = "cmbUtiliz"
        Me.cmbUtiliz.Size = New System.Drawing.Size(279, 21)
        Me.cmbUtiliz.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 231)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(132, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Species Summary / Issues"
        '
        'lblUtilizGroup
        '
        Me.lblUtilizGroup.AutoSize = True
        Me.lblUtilizGroup.Location = New System.Drawing.Point(8, 201)
        Me.lblUtilizGroup.Name = "lblUtilizGroup"
        Me.lblUtilizGroup.Size = New System.Drawing.Size(87, 13)
        Me.lblUtilizGroup.TabIndex = 2
        Me.lblUtilizGroup.Text = "Utilization Group:"
        '
        'txtResults
        '
        Me.txtResults.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtResults.Location = New System.Drawing.Point(11, 247)
        Me.txtResults.Multiline = True
        Me.txtResults.Name = "txtResults"
        Me.txtResults.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtResults.Size = New System.Drawing.Size(374, 106)
        Me.txtResults.TabIndex = 5
        '
        'cmdStart
        '
        Me.cmdStart.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdStart.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdStart.Enabled = False
        Me.cmdStart.Location = New System.Drawing.Point(281, 427)
        Me.cmdStart.Name = "cmdStart"
        Me.cmdStart.Size = New System.Drawing.Size(104, 35)
        Me.cmdStart.TabIndex = 10
        Me.cmdStart.Text = "Start Processing"
        Me.cmdStart.UseVisualStyleBackColor = True
        '
        'txtProcess
        '
        Me.txtProcess.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtProcess.Location = New System.Drawing.Point(126, 444)
        Me.txtProcess.Name = "txtProcess"
        Me.txtProcess.Size = New System.Drawing.Size(35, 20)
        Me.txtProcess.TabIndex = 7
        Me.txtProcess.Text = Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.txtProcess.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblProcess
        '
        Me.lblProcess.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblProcess.AutoSize = True
        Me.lblProcess.Location = New System.Drawing.Point(6, 447)
        Me.lblProcess.Name = "lblProcess"
        Me.lblProcess.Size = New System.Drawing.Size(114, 13)
        Me.lblProcess.TabIndex = 6
        Me.lblProcess.Text = "Concurrent Processes:"
        '
        'txtRows
        '
        Me.txtRows.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtRows.Location = New System.Drawing.Point(104, 418)
        Me.txtRows.Name = "txtRows"
        Me.txtRows.Size = New System.Drawing.Size(57, 20)
        Me.txtRows.TabIndex = 9
        Me.txtRows.Text = Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.txtRows.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblRows
        '
        Me.lblRows.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblRows.AutoSize = True
        Me.lblRows.Location = New System.Drawing.Point(6, 421)
        Me.lblRows.Name = "lblRows"
        Me.lblRows.Size = New System.Drawing.Size(96, 13)
        Me.lblRows.TabIndex = 8
        Me.lblRows.Text = "Rows per Process:"
        '
        'chkHeight
        '
        Me.chkHeight.AutoSize = True
        Me.chkHeight.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkHeight.Location = New System.Drawing.Point(9, 40)
        Me.chkHeight.Name = "chkHeight"
        Me.chkHeight.Size = New System.Drawing.Size(57, 17)
        Me.chkHeight.TabIndex = 1
        Me.chkHeight.Text = "Height"
        Me.chkHeight.UseVisualStyleBackColor = True
        '
        'chkDBH
        '
        Me.chkDBH.AutoSize = True
        Me.chkDBH.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDBH.Location = New System.Drawing.Point(9, 60)
        Me.chkDBH.Name = "chkDBH"
        Me.chkDBH.Size = New System.Drawing.Size(135, 17)
        Me.chkDBH.TabIndex = 2
        Me.chkDBH.Text = "Diameter Breast Height"
        Me.chkDBH.UseVisualStyleBackColor = True
        '
        'chkBasalArea
        '
        Me.chkBasalArea.AutoSize = True
        Me.chkBasalArea.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkBasalArea.Location = New System.Drawing.Point(9, 80)
        Me.chkBasalArea.Name = "chkBasalArea"
        Me.chkBasalArea.Size = New System.Drawing.Size(77, 17)
        Me.chkBasalArea.TabIndex = 3
        Me.chkBasalArea.Text = "Basal Area"
        Me.chkBasalArea.UseVisualStyleBackColor = True
        '
        'chkTPH
        '
        Me.chkTPH.AutoSize = True
        Me.chkTPH.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTPH.Location = New System.Drawing.Point(9, 100)
        Me.chkTPH.Name = "chkTPH"
        Me.chkTPH.Size = New System.Drawing.Size(113, 17)
        Me.chkTPH.TabIndex = 4
        Me.chkTPH.Text = "Trees Per Hectare"
        Me.chkTPH.UseVisualStyleBackColor = True
        '
        'chkVol125
        '
        Me.chkVol125.AutoSize = True
        Me.chkVol125.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkVol125.Location = New System.Drawing.Point(9, 120)
        Me.chkVol125.Name = "chkVol125"
        Me.chkVol125.Size = New System.Drawing.Size(133, 17)
        Me.chkVol125.TabIndex = 5
        Me.chkVol125.Text = "Volume Utilization 12.5"
        Me.chkVol125.UseVisualStyleBackColor = True
        '
        'chkVol175
        '
        Me.chkVol175.AutoSize = True
        Me.chkVol175.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkVol175.Location = New System.Drawing.Point(9, 140)
        Me.chkVol175.Name = "chkVol175"
        Me.chkVol175.Size = New System.Drawing.Size(133, 17)
        Me.chkVol175.TabIndex = 6
        Me.chkVol175.Text = "Volume Utilization 17.5"
        Me.chkVol175.UseVisualStyleBackColor = True
        '
        'chkVolByUG
        '
        Me.chkVolByUG.AutoSize = True
        Me.chkVolByUG.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkVolByUG.Location = New System.Drawing.Point(9, 160)
        Me.chkVolByUG.Name = "chkVolByUG"
        Me.chkVolByUG.Size = New System.Drawing.Size(189, 17)
        Me.chkVolByUG.TabIndex = 7
        Me.chkVolByUG.Text = "Volume Utilization Levels by Group"
        Me.chkVolByUG.UseVisualStyleBackColor = True
        '
        'chkInput
        '
        Me.chkInput.AutoSize = True
        Me.chkInput.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkInput.Location = New System.Drawing.Point(9, 21)
        Me.chkInput.Name = "chkInput"
        Me.chkInput.Size = New System.Drawing.Size(93, 17)
        Me.chkInput.TabIndex = 0
        Me.chkInput.Text = "Input Columns"
        Me.chkInput.UseVisualStyleBackColor = True
        '
        'grpOutput
        '
        Me.grpOutput.Controls.Add(Me.chkInput)
        Me.grpOutput.Controls.Add(Me.chkVolByUG)
        Me.grpOutput.Controls.Add(Me.chkVol175)
        Me.grpOutput.Controls.Add(Me.chkVol125)
        Me.grpOutput.Controls.Add(Me.chkTPH)
        Me.grpOutput.Controls.Add(Me.chkBasalArea)
        Me.grpOutput.Controls.Add(Me.chkDBH)
        Me.grpOutput.Controls.Add(Me.chkHeight)
        Me.grpOutput.ForeColor = System.Drawing.Color.Blue
        Me.grpOutput.Location = New System.Drawing.Point(156, 5)
        Me.grpOutput.Name = "grpOutput"
        Me.grpOutput.Size = New System.Drawing.Size(227, 182)
        Me.grpOutput.TabIndex = 1
        Me.grpOutput.TabStop = False
        Me.grpOutput.Text = "Output Columns"
        '
        'txtFrom
        '
        Me.txtFrom.ForeColor = System.Drawing.SystemColors.ControlText
        Me.txtFrom.Location = New System.Drawing.Point(51, 21)
        Me.txtFrom.Name = "txtFrom"
        Me.txtFrom.Size = New System.Drawing.Size(57, 20)
        Me.txtFrom.TabIndex = 1
        Me.txtFrom.Text = Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.txtFrom.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblFrom
        '
        Me.lblFrom.AutoSize = True
        Me.lblFrom.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFrom.Location = New System.Drawing.Point(12, 25)
        Me.lblFrom.Name = "lblFrom"
        Me.lblFrom.Size = New System.Drawing.Size(33, 13)
        Me.lblFrom.TabIndex = 0
        Me.lblFrom.Text = "From:"
        '
        'txtTo
        '
        Me.txtTo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.txtTo.Location = New System.Drawing.Point(51, 47)
        Me.txtTo.Name = "txtTo"
        Me.txtTo.Size = New System.Drawing.Size(57, 20)
        Me.txtTo.TabIndex = 3
        Me.txtTo.Text = Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.txtTo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblTo
        '
        Me.lblTo.AutoSize = True
        Me.lblTo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTo.Location = New System.Drawing.Point(12, 51)
        Me.lblTo.Name = "lblTo"
        Me.lblTo.Size = New System.Drawing.Size(23, 13)
        Me.lblTo.TabIndex = 2
        Me.lblTo.Text = "To:"
        '
        'txtStep
        '
        Me.txtStep.ForeColor = System.Drawing.SystemColors.ControlText
        Me.txtStep.Location = New System.Drawing.Point(51, 73)
        Me.txtStep.Name = "txtStep"
        Me.txtStep.Size = New System.Drawing.Size(57, 20)
        Me.txtStep.TabIndex = 5
        Me.txtStep.Text = Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.txtStep.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblStep
        '
        Me.lblStep.AutoSize = True
        Me.lblStep.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblStep.Location = New System.Drawing.Point(12, 77)
        Me.lblStep.Name = "lblStep"
        Me.lblStep.Size = New System.Drawing.Size(32, 13)
        Me.lblStep.TabIndex = 4
        Me.lblStep.Text = "Step:"
        '
        'grpRange
        '
        Me.grpRange.Controls.Add(Me.lblStep)
        Me.grpRange.Controls.Add(Me.txtStep)
        Me.grpRange.Controls.Add(Me.lblTo)
        Me.grpRange.Controls.Add(Me.txtTo)
        Me.grpRange.Controls.Add(Me.lblFrom)
        Me.grpRange.Controls.Add(Me.txtFrom)
        Me.grpRange.ForeColor = System.Drawing.Color.Blue
        Me.grpRange.Location = New System.Drawing.Point(11, 5)
        Me.grpRange.Name = "grpRange"
        Me.grpRange.Size = New System.Drawing.Size(139, 103)
        Me.grpRange.TabIndex = 0
        Me.grpRange.TabStop = False
        Me.grpRange.Text = "Table Range"
        '
        'cmdMake
        '
        Me.cmdMake.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdMake.Location = New System.Drawing.Point(171, 427)
        Me.cmdMake.Name = "cmdMake"
        Me.cmdMake.Size = New System.Drawing.Size(104, 35)
        Me.cmdMake.TabIndex = 11
        Me.cmdMake.Text = "Make Files"
        Me.cmdMake.UseVisualStyleBackColor = True
        '
        'optDelimTab
        '
        Me.optDelimTab.AutoSize = True
        Me.optDelimTab.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optDelimTab.Location = New System.Drawing.Point(15, 22)
        Me.optDelimTab.Name = "optDelimTab"
        Me.optDelimTab.Size = New System.Drawing.Size(114, 17)
        Me.optDelimTab.TabIndex = 12
        Me.optDelimTab.Text = "Text (tab delimited)"
        Me.optDelimTab.UseVisualStyleBackColor = True
        '
        'optDelimComma
        '
        Me.optDelimComma.AutoSize = True
        Me.optDelimComma.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optDelimComma.Location = New System.Drawing.Point(15, 42)
        Me.optDelimComma.Name = "optDelimComma"
        Me.optDelimComma.Size = New System.Drawing.Size(46, 17)
        Me.optDelimComma.TabIndex = 13
        Me.optDelimComma.Text = "CSV"
        Me.optDelimComma.UseVisualStyleBackColor = True
        '
        'grpOut
        '
        Me.grpOut.Controls.Add(Me.optDelimComma)
        Me.grpOut.Controls.Add(Me.optDelimTab)
        Me.grpOut.ForeColor = System.Drawing.Color.Blue
        Me.grpOut.Location = New System.Drawing.Point(11, 114)
        Me.grpOut.Name = "grpOut"
        Me.grpOut.Size = New System.Drawing.Size(138, 73)
        Me.grpOut.TabIndex = 14
        Me.grpOut.TabStop = False
        Me.grpOut.Text = "Output Format"
        '
        'lblBTIPSY
        '
        Me.lblBTIPSY.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblBTIPSY.AutoSize = True
        Me.lblBTIPSY.Location = New System.Drawing.Point(8, 368)
        Me.lblBTIPSY.Name = "lblBTIPSY"
        Me.lblBTIPSY.Size = New System.Drawing.Size(69, 13)
        Me.lblBTIPSY.TabIndex = 15
        Me.lblBTIPSY.Text = "BatchTIPSY:"
        '
        'txtbTIPSYpath
        '
        Me.txtbTIPSYpath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtbTIPSYpath.Location = New System.Drawing.Point(85, 365)
        Me.txtbTIPSYpath.Name = "txtbTIPSYpath"
        Me.txtbTIPSYpath.Size = New System.Drawing.Size(270, 20)
        Me.txtbTIPSYpath.TabIndex = 16
        Me.txtbTIPSYpath.Text = Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'cmdbTIPSYpath
        '
        Me.cmdbTIPSYpath.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdbTIPSYpath.Location = New System.Drawing.Point(355, 364)
        Me.cmdbTIPSYpath.Name = "cmdbTIPSYpath"
        Me.cmdbTIPSYpath.Size = New System.Drawing.Size(30, 22)
        Me.cmdbTIPSYpath.TabIndex = 17
        Me.cmdbTIPSYpath.Text = "..."
        Me.cmdbTIPSYpath.UseVisualStyleBackColor = True
        '
        'cmbNULL
        '
        Me.cmbNULL.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmbNULL.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbNULL.FormattingEnabled = True
        Me.cmbNULL.Items.AddRange(New Object() {"{use 0.0 before and fill last row down}", "{blank}", "#", "null", "--", "0.0"})
        Me.cmbNULL.Location = New System.Drawing.Point(85, 391)
        Me.cmbNULL.Name = "cmbNULL"
        Me.cmbNULL.Size = New System.Drawing.Size(215, 21)
        Me.cmbNULL.TabIndex = 18
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 394)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(65, 13)
        Me.Label1.TabIndex = 19
        Me.Label1.Text = "Nulll Values:"
        '
        'frmBySpecies
        '
        Me.AcceptButton = Me.cmdStart
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(398, 474)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmbNULL)
        Me.Controls.Add(Me.cmdbTIPSYpath)
        Me.Controls.Add(Me.lblBTIPSY)
        Me.Controls.Add(Me.txtbTIPSYpath)
        Me.Controls.Add(Me.grpOut)
        Me.Controls.Add(Me.cmdMake)
        Me.Controls.Add(Me.grpRange)
        Me.Controls.Add(Me.grpOutput)
        Me.Controls.Add(Me.lblRows)
        Me.Controls.Add(Me.txtRows)
        Me.Controls.Add(Me.lblProcess)
        Me.Controls.Add(Me.txtProcess)
        Me.Controls.Add(Me.cmdStart)
        Me.Controls.Add(Me.txtResults)
        Me.Controls.Add(Me.lblUtilizGroup)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cmbUtiliz)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(414, 435)
        Me.Name = "frmBySpecies"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Transposed Report"
        Me.grpOutput.ResumeLayout(False)
        Me.grpOutput.PerformLayout()
        Me.grpRange.ResumeLayout(False)
        Me.grpRange.PerformLayout()
        Me.grpOut.ResumeLayout(False)
        Me.grpOut.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmbUtiliz As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblUtilizGroup As System.Windows.Forms.Label
    Friend WithEvents txtResults As System.Windows.Forms.TextBox
    Friend WithEvents cmdStart As System.Windows.Forms.Button
    Friend WithEvents txtProcess As System.Windows.Forms.TextBox
    Friend WithEvents lblProcess As System.Windows.Forms.Label
    Friend WithEvents txtRows As System.Windows.Forms.TextBox
    Friend WithEvents lblRows As System.Windows.Forms.Label
    Friend WithEvents chkHeight As System.Windows.Forms.CheckBox
    Friend WithEvents chkDBH As System.Windows.Forms.CheckBox
    Friend WithEvents chkBasalArea As System.Windows.Forms.CheckBox
    Friend WithEvents chkTPH As System.Windows.Forms.CheckBox
    Friend WithEvents chkVol125 As System.Windows.Forms.CheckBox
    Friend WithEvents chkVol175 As System.Windows.Forms.CheckBox
    Friend WithEvents chkVolByUG As System.Windows.Forms.CheckBox
    Friend WithEvents chkInput As System.Windows.Forms.CheckBox
    Friend WithEvents grpOutput As System.Windows.Forms.GroupBox
    Friend WithEvents txtFrom As System.Windows.Forms.TextBox
    Friend WithEvents lblFrom As System.Windows.Forms.Label
    Friend WithEvents txtTo As System.Windows.Forms.TextBox
    Friend WithEvents lblTo As System.Windows.Forms.Label
    Friend WithEvents txtStep As System.Windows.Forms.TextBox
    Friend WithEvents lblStep As System.Windows.Forms.Label
    Friend WithEvents grpRange As System.Windows.Forms.GroupBox
    Friend WithEvents cmdMake As System.Windows.Forms.Button
    Friend WithEvents optDelimTab As System.Windows.Forms.RadioButton
    Friend WithEvents optDelimComma As System.Windows.Forms.RadioButton
    Friend WithEvents grpOut As System.Windows.Forms.GroupBox
    Friend WithEvents lblBTIPSY As System.Windows.Forms.Label
    Friend WithEvents txtbTIPSYpath As System.Windows.Forms.TextBox
    Friend WithEvents cmdbTIPSYpath As System.Windows.Forms.Button
    Friend WithEvents diaFolder As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents cmbNULL As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
