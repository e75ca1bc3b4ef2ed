<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBTP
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
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.tabs = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.CheckBox4 = New System.Windows.Forms.CheckBox()
        Me.CheckBox3 = New System.Windows.Forms.CheckBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.chkOAF = New System.Windows.Forms.CheckBox()
        Me.txtFileOAF = New System.Windows.Forms.TextBox()
        Me.cmdFileOAF = New System.Windows.Forms.Button()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.tabSpecies = New System.Windows.Forms.TabPage()
        Me.lsvSpecies = New System.Windows.Forms.ListView()
        Me.tabOutput = New System.Windows.Forms.TabPage()
        Me.grpCustomDesc = New System.Windows.Forms.GroupBox()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.CheckBox9 = New System.Windows.Forms.CheckBox()
        Me.CheckBox10 = New System.Windows.Forms.CheckBox()
        Me.CheckBox11 = New System.Windows.Forms.CheckBox()
        Me.CheckBox12 = New System.Windows.Forms.CheckBox()
        Me.grpTableDesc = New System.Windows.Forms.GroupBox()
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.CheckBox7 = New System.Windows.Forms.CheckBox()
        Me.CheckBox8 = New System.Windows.Forms.CheckBox()
        Me.CheckedListBox1 = New System.Windows.Forms.CheckedListBox()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.CheckBox6 = New System.Windows.Forms.CheckBox()
        Me.CheckBox5 = New System.Windows.Forms.CheckBox()
        Me.lstStand = New System.Windows.Forms.CheckedListBox()
        Me.grpFormat = New System.Windows.Forms.GroupBox()
        Me.optOutputCustom = New System.Windows.Forms.RadioButton()
        Me.optOutputTS = New System.Windows.Forms.RadioButton()
        Me.optOutputBatch = New System.Windows.Forms.RadioButton()
        Me.grpInc = New System.Windows.Forms.GroupBox()
        Me.lblInc = New System.Windows.Forms.Label()
        Me.lblTo = New System.Windows.Forms.Label()
        Me.lblFrom = New System.Windows.Forms.Label()
        Me.NumericUpDown2 = New System.Windows.Forms.NumericUpDown()
        Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown()
        Me.numFrom = New System.Windows.Forms.NumericUpDown()
        Me.grpCustom = New System.Windows.Forms.GroupBox()
        Me.chkSort = New System.Windows.Forms.CheckBox()
        Me.cmdDown = New System.Windows.Forms.Button()
        Me.cmdUp = New System.Windows.Forms.Button()
        Me.cmdRemoveAll = New System.Windows.Forms.Button()
        Me.cmdRemove = New System.Windows.Forms.Button()
        Me.cmdAddAll = New System.Windows.Forms.Button()
        Me.cmdAdd = New System.Windows.Forms.Button()
        Me.lstSelected = New System.Windows.Forms.ListBox()
        Me.lblSelected = New System.Windows.Forms.Label()
        Me.lstColumns = New System.Windows.Forms.ListBox()
        Me.lblUnSelected = New System.Windows.Forms.Label()
        Me.lblGroup = New System.Windows.Forms.Label()
        Me.cmbGroup = New System.Windows.Forms.ComboBox()
        Me.cmdOk = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.tabs.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.tabSpecies.SuspendLayout()
        Me.tabOutput.SuspendLayout()
        Me.grpCustomDesc.SuspendLayout()
        Me.grpTableDesc.SuspendLayout()
        Me.grpFormat.SuspendLayout()
        Me.grpInc.SuspendLayout()
        CType(Me.NumericUpDown2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numFrom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpCustom.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(29, 34)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(50, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Input File"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(471, 31)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(38, 22)
        Me.Button1.TabIndex = 7
        Me.Button1.Text = "..."
        Me.Button1.UseVisualStyleBackColor = True
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(167, 32)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(304, 20)
        Me.TextBox2.TabIndex = 6
        '
        'TextBox7
        '
        Me.TextBox7.Location = New System.Drawing.Point(519, 32)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(56, 20)
        Me.TextBox7.TabIndex = 22
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(516, 16)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(54, 13)
        Me.Label7.TabIndex = 21
        Me.Label7.Text = "First Row:"
        '
        'tabs
        '
        Me.tabs.Controls.Add(Me.TabPage1)
        Me.tabs.Controls.Add(Me.tabSpecies)
        Me.tabs.Controls.Add(Me.tabOutput)
        Me.tabs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabs.Location = New System.Drawing.Point(0, 0)
        Me.tabs.Name = "tabs"
        Me.tabs.SelectedIndex = 0
        Me.tabs.Size = New System.Drawing.Size(788, 548)
        Me.tabs.TabIndex = 23
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.CheckBox4)
        Me.TabPage1.Controls.Add(Me.CheckBox3)
        Me.TabPage1.Controls.Add(Me.TextBox3)
        Me.TabPage1.Controls.Add(Me.Button2)
        Me.TabPage1.Controls.Add(Me.Label4)
        Me.TabPage1.Controls.Add(Me.TextBox4)
        Me.TabPage1.Controls.Add(Me.Button3)
        Me.TabPage1.Controls.Add(Me.CheckBox1)
        Me.TabPage1.Controls.Add(Me.CheckBox2)
        Me.TabPage1.Controls.Add(Me.TextBox5)
        Me.TabPage1.Controls.Add(Me.TextBox6)
        Me.TabPage1.Controls.Add(Me.Button4)
        Me.TabPage1.Controls.Add(Me.chkOAF)
        Me.TabPage1.Controls.Add(Me.txtFileOAF)
        Me.TabPage1.Controls.Add(Me.cmdFileOAF)
        Me.TabPage1.Controls.Add(Me.TextBox1)
        Me.TabPage1.Controls.Add(Me.Label8)
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Controls.Add(Me.TextBox7)
        Me.TabPage1.Controls.Add(Me.TextBox2)
        Me.TabPage1.Controls.Add(Me.Label7)
        Me.TabPage1.Controls.Add(Me.Button1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(780, 522)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Input"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'CheckBox4
        '
        Me.CheckBox4.AutoSize = True
        Me.CheckBox4.Location = New System.Drawing.Point(32, 343)
        Me.CheckBox4.Name = "CheckBox4"
        Me.CheckBox4.Size = New System.Drawing.Size(74, 17)
        Me.CheckBox4.TabIndex = 40
        Me.CheckBox4.Text = "WLT Files"
        Me.CheckBox4.UseVisualStyleBackColor = True
        '
        'CheckBox3
        '
        Me.CheckBox3.AutoSize = True
        Me.CheckBox3.Location = New System.Drawing.Point(32, 320)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Size = New System.Drawing.Size(75, 17)
        Me.CheckBox3.TabIndex = 39
        Me.CheckBox3.Text = "RGM Files"
        Me.CheckBox3.UseVisualStyleBackColor = True
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(167, 270)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(304, 20)
        Me.TextBox3.TabIndex = 36
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(471, 269)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(38, 22)
        Me.Button2.TabIndex = 37
        Me.Button2.Text = "..."
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(29, 272)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(61, 13)
        Me.Label4.TabIndex = 38
        Me.Label4.Text = "Output File:"
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(167, 296)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(304, 20)
        Me.TextBox4.TabIndex = 33
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(471, 295)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(38, 22)
        Me.Button3.TabIndex = 34
        Me.Button3.Text = "..."
        Me.Button3.UseVisualStyleBackColor = True
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(32, 297)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(70, 17)
        Me.CheckBox1.TabIndex = 35
        Me.CheckBox1.Text = "Error File:"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Location = New System.Drawing.Point(32, 87)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(129, 17)
        Me.CheckBox2.TabIndex = 29
        Me.CheckBox2.Text = "Fertilization Response"
        Me.CheckBox2.UseVisualStyleBackColor = True
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(519, 84)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(56, 20)
        Me.TextBox5.TabIndex = 32
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(167, 85)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(304, 20)
        Me.TextBox6.TabIndex = 30
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(471, 84)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(38, 22)
        Me.Button4.TabIndex = 31
        Me.Button4.Text = "..."
        Me.Button4.UseVisualStyleBackColor = True
        '
        'chkOAF
        '
        Me.chkOAF.AutoSize = True
        Me.chkOAF.Location = New System.Drawing.Point(32, 59)
        Me.chkOAF.Name = "chkOAF"
        Me.chkOAF.Size = New System.Drawing.Size(90, 17)
        Me.chkOAF.TabIndex = 24
        Me.chkOAF.Text = "Custom OAFs"
        Me.chkOAF.UseVisualStyleBackColor = True
        '
        'txtFileOAF
        '
        Me.txtFileOAF.Location = New System.Drawing.Point(167, 58)
        Me.txtFileOAF.Name = "txtFileOAF"
        Me.txtFileOAF.Size = New System.Drawing.Size(304, 20)
        Me.txtFileOAF.TabIndex = 25
        '
        'cmdFileOAF
        '
        Me.cmdFileOAF.Location = New System.Drawing.Point(471, 57)
        Me.cmdFileOAF.Name = "cmdFileOAF"
        Me.cmdFileOAF.Size = New System.Drawing.Size(38, 22)
        Me.cmdFileOAF.TabIndex = 26
        Me.cmdFileOAF.Text = "..."
        Me.cmdFileOAF.UseVisualStyleBackColor = True
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(519, 59)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(56, 20)
        Me.TextBox1.TabIndex = 28
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(164, 16)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(52, 13)
        Me.Label8.TabIndex = 23
        Me.Label8.Text = "Filename:"
        '
        'tabSpecies
        '
        Me.tabSpecies.Controls.Add(Me.lsvSpecies)
        Me.tabSpecies.Location = New System.Drawing.Point(4, 22)
        Me.tabSpecies.Name = "tabSpecies"
        Me.tabSpecies.Padding = New System.Windows.Forms.Padding(3)
        Me.tabSpecies.Size = New System.Drawing.Size(780, 522)
        Me.tabSpecies.TabIndex = 3
        Me.tabSpecies.Text = "Species"
        Me.tabSpecies.UseVisualStyleBackColor = True
        '
        'lsvSpecies
        '
        Me.lsvSpecies.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lsvSpecies.FullRowSelect = True
        Me.lsvSpecies.GridLines = True
        Me.lsvSpecies.Location = New System.Drawing.Point(8, 37)
        Me.lsvSpecies.MultiSelect = False
        Me.lsvSpecies.Name = "lsvSpecies"
        Me.lsvSpecies.Size = New System.Drawing.Size(764, 477)
        Me.lsvSpecies.TabIndex = 36
        Me.lsvSpecies.UseCompatibleStateImageBehavior = False
        Me.lsvSpecies.View = System.Windows.Forms.View.Details
        '
        'tabOutput
        '
        Me.tabOutput.Controls.Add(Me.grpCustomDesc)
        Me.tabOutput.Controls.Add(Me.grpTableDesc)
        Me.tabOutput.Controls.Add(Me.grpFormat)
        Me.tabOutput.Controls.Add(Me.grpInc)
        Me.tabOutput.Controls.Add(Me.grpCustom)
        Me.tabOutput.Controls.Add(Me.cmdOk)
        Me.tabOutput.Controls.Add(Me.cmdCancel)
        Me.tabOutput.Location = New System.Drawing.Point(4, 22)
        Me.tabOutput.Name = "tabOutput"
        Me.tabOutput.Padding = New System.Windows.Forms.Padding(3)
        Me.tabOutput.Size = New System.Drawing.Size(780, 522)
        Me.tabOutput.TabIndex = 4
        Me.tabOutput.Text = "Output "
        Me.tabOutput.UseVisualStyleBackColor = True
        '
        'grpCustomDesc
        '
        Me.grpCustomDesc.Controls.Add(Me.RadioButton2)
        Me.grpCustomDesc.Controls.Add(Me.RadioButton1)
        Me.grpCustomDesc.Controls.Add(Me.CheckBox9)
        Me.grpCustomDesc.Controls.Add(Me.CheckBox10)
        Me.grpCustomDesc.Controls.Add(Me.CheckBox11)
        Me.grpCustomDesc.Controls.Add(Me.CheckBox12)
        Me.grpCustomDesc.ForeColor = System.Drawing.Color.Blue
        Me.grpCustomDesc.Location = New System.Drawing.Point(193, 15)
        Me.grpCustomDesc.Name = "grpCustomDesc"
        Me.grpCustomDesc.Size = New System.Drawing.Size(200, 208)
        Me.grpCustomDesc.TabIndex = 48
        Me.grpCustomDesc.TabStop = False
        Me.grpCustomDesc.Text = "Custom Output Description"
        Me.grpCustomDesc.Visible = False
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RadioButton2.Location = New System.Drawing.Point(24, 160)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(126, 17)
        Me.RadioButton2.TabIndex = 12
        Me.RadioButton2.TabStop = True
        Me.RadioButton2.Text = "In (left-hand) columns"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RadioButton1.Location = New System.Drawing.Point(24, 137)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(100, 17)
        Me.RadioButton1.TabIndex = 11
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "Above the table"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'CheckBox9
        '
        Me.CheckBox9.AutoSize = True
        Me.CheckBox9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckBox9.Location = New System.Drawing.Point(6, 114)
        Me.CheckBox9.Name = "CheckBox9"
        Me.CheckBox9.Size = New System.Drawing.Size(141, 17)
        Me.CheckBox9.TabIndex = 10
        Me.CheckBox9.Text = "Include table description"
        Me.CheckBox9.UseVisualStyleBackColor = True
        '
        'CheckBox10
        '
        Me.CheckBox10.AutoSize = True
        Me.CheckBox10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckBox10.Location = New System.Drawing.Point(6, 58)
        Me.CheckBox10.Name = "CheckBox10"
        Me.CheckBox10.Size = New System.Drawing.Size(139, 17)
        Me.CheckBox10.TabIndex = 9
        Me.CheckBox10.Text = "Include column headers"
        Me.CheckBox10.UseVisualStyleBackColor = True
        '
        'CheckBox11
        '
        Me.CheckBox11.AutoSize = True
        Me.CheckBox11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckBox11.Location = New System.Drawing.Point(24, 81)
        Me.CheckBox11.Name = "CheckBox11"
        Me.CheckBox11.Size = New System.Drawing.Size(146, 17)
        Me.CheckBox11.TabIndex = 8
        Me.CheckBox11.Text = "Include spanned headers"
        Me.CheckBox11.UseVisualStyleBackColor = True
        '
        'CheckBox12
        '
        Me.CheckBox12.AutoSize = True
        Me.CheckBox12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckBox12.Location = New System.Drawing.Point(6, 25)
        Me.CheckBox12.Name = "CheckBox12"
        Me.CheckBox12.Size = New System.Drawing.Size(139, 17)
        Me.CheckBox12.TabIndex = 7
        Me.CheckBox12.Text = "Include table separators"
        Me.CheckBox12.UseVisualStyleBackColor = True
        '
        'grpTableDesc
        '
        Me.grpTableDesc.Controls.Add(Me.ComboBox2)
        Me.grpTableDesc.Controls.Add(Me.CheckBox7)
        Me.grpTableDesc.Controls.Add(Me.CheckBox8)
        Me.grpTableDesc.Controls.Add(Me.CheckedListBox1)
        Me.grpTableDesc.Controls.Add(Me.ComboBox1)
        Me.grpTableDesc.Controls.Add(Me.CheckBox6)
        Me.grpTableDesc.Controls.Add(Me.CheckBox5)
        Me.grpTableDesc.Controls.Add(Me.lstStand)
        Me.grpTableDesc.ForeColor = System.Drawing.Color.Blue
        Me.grpTableDesc.Location = New System.Drawing.Point(399, 15)
        Me.grpTableDesc.Name = "grpTableDesc"
        Me.grpTableDesc.Size = New System.Drawing.Size(369, 208)
        Me.grpTableDesc.TabIndex = 47
        Me.grpTableDesc.TabStop = False
        Me.grpTableDesc.Text = "Table Description Details"
        Me.grpTableDesc.Visible = False
        '
        'ComboBox2
        '
        Me.ComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Items.AddRange(New Object() {"Summary", "Details"})
        Me.ComboBox2.Location = New System.Drawing.Point(196, 74)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(160, 21)
        Me.ComboBox2.TabIndex = 7
        '
        'CheckBox7
        '
        Me.CheckBox7.AutoSize = True
        Me.CheckBox7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckBox7.Location = New System.Drawing.Point(196, 54)
        Me.CheckBox7.Name = "CheckBox7"
        Me.CheckBox7.Size = New System.Drawing.Size(122, 17)
        Me.CheckBox7.TabIndex = 6
        Me.CheckBox7.Text = "Species Information:"
        Me.CheckBox7.UseVisualStyleBackColor = True
        '
        'CheckBox8
        '
        Me.CheckBox8.AutoSize = True
        Me.CheckBox8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckBox8.Location = New System.Drawing.Point(196, 25)
        Me.CheckBox8.Name = "CheckBox8"
        Me.CheckBox8.Size = New System.Drawing.Size(91, 17)
        Me.CheckBox8.TabIndex = 5
        Me.CheckBox8.Text = "Table number"
        Me.CheckBox8.UseVisualStyleBackColor = True
        '
        'CheckedListBox1
        '
        Me.CheckedListBox1.FormattingEnabled = True
        Me.CheckedListBox1.Items.AddRange(New Object() {"Site curve (source)", "Top height @ bh age 50", "Planting stock height", "Genetic worth", "Fertilization"})
        Me.CheckedListBox1.Location = New System.Drawing.Point(196, 99)
        Me.CheckedListBox1.Name = "CheckedListBox1"
        Me.CheckedListBox1.Size = New System.Drawing.Size(160, 94)
        Me.CheckedListBox1.TabIndex = 4
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Items.AddRange(New Object() {"Summary", "Details"})
        Me.ComboBox1.Location = New System.Drawing.Point(11, 74)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(160, 21)
        Me.ComboBox1.TabIndex = 3
        '
        'CheckBox6
        '
        Me.CheckBox6.AutoSize = True
        Me.CheckBox6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckBox6.Location = New System.Drawing.Point(11, 54)
        Me.CheckBox6.Name = "CheckBox6"
        Me.CheckBox6.Size = New System.Drawing.Size(112, 17)
        Me.CheckBox6.TabIndex = 2
        Me.CheckBox6.Text = "Stand Information:"
        Me.CheckBox6.UseVisualStyleBackColor = True
        '
        'CheckBox5
        '
        Me.CheckBox5.AutoSize = True
        Me.CheckBox5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckBox5.Location = New System.Drawing.Point(11, 25)
        Me.CheckBox5.Name = "CheckBox5"
        Me.CheckBox5.Size = New System.Drawing.Size(71, 17)
        Me.CheckBox5.TabIndex = 1
        Me.CheckBox5.Text = "Record #"
        Me.CheckBox5.UseVisualStyleBackColor = True
        '
        'lstStand
        '
        Me.lstStand.FormattingEnabled = True
        Me.lstStand.Items.AddRange(New Object() {"Initial density", "Regen. type", "Regen. delay", "Treatments", "OAFs", "Area"})
        Me.lstStand.Location = New System.Drawing.Point(11, 99)
        Me.lstStand.Name = "lstStand"
        Me.lstStand.Size = New System.Drawing.Size(160, 94)
        Me.lstStand.TabIndex = 0
        '
        'grpFormat
        '
        Me.grpFormat.Controls.Add(Me.optOutputCustom)
        Me.grpFormat.Controls.Add(Me.optOutputTS)
        Me.grpFormat.Controls.Add(Me.optOutputBatch)
        Me.grpFormat.ForeColor = System.Drawing.Color.Blue
        Me.grpFormat.Location = New System.Drawing.Point(10, 130)
        Me.grpFormat.Name = "grpFormat"
        Me.grpFormat.Size = New System.Drawing.Size(176, 93)
        Me.grpFormat.TabIndex = 46
        Me.grpFormat.TabStop = False
        Me.grpFormat.Text = "Output Format"
        '
        'optOutputCustom
        '
        Me.optOutputCustom.AutoSize = True
        Me.optOutputCustom.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optOutputCustom.Location = New System.Drawing.Point(17, 69)
        Me.optOutputCustom.Name = "optOutputCustom"
        Me.optOutputCustom.Size = New System.Drawing.Size(60, 17)
        Me.optOutputCustom.TabIndex = 40
        Me.optOutputCustom.TabStop = True
        Me.optOutputCustom.Tag = "CUSTOM"
        Me.optOutputCustom.Text = "&Custom"
        Me.optOutputCustom.UseVisualStyleBackColor = True
        '
        'optOutputTS
        '
        Me.optOutputTS.AutoSize = True
        Me.optOutputTS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optOutputTS.Location = New System.Drawing.Point(16, 46)
        Me.optOutputTS.Name = "optOutputTS"
        Me.optOutputTS.Size = New System.Drawing.Size(92, 17)
        Me.optOutputTS.TabIndex = 39
        Me.optOutputTS.TabStop = True
        Me.optOutputTS.Tag = "TIMBERSUPPLY"
        Me.optOutputTS.Text = "&Timber Supply"
        Me.optOutputTS.UseVisualStyleBackColor = True
        '
        'optOutputBatch
        '
        Me.optOutputBatch.AutoSize = True
        Me.optOutputBatch.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optOutputBatch.Location = New System.Drawing.Point(16, 23)
        Me.optOutputBatch.Name = "optOutputBatch"
        Me.optOutputBatch.Size = New System.Drawing.Size(130, 17)
        Me.optOutputBatch.TabIndex = 38
        Me.optOutputBatch.TabStop = True
        Me.optOutputBatch.Tag = "BTIPSY"
        Me.optOutputBatch.Text = "Standard &BatchTIPSY"
        Me.optOutputBatch.UseVisualStyleBackColor = True
        '
        'grpInc
        '
        Me.grpInc.Controls.Add(Me.lblInc)
        Me.grpInc.Controls.Add(Me.lblTo)
        Me.grpInc.Controls.Add(Me.lblFrom)
        Me.grpInc.Controls.Add(Me.NumericUpDown2)
        Me.grpInc.Controls.Add(Me.NumericUpDown1)
        Me.grpInc.Controls.Add(Me.numFrom)
        Me.grpInc.ForeColor = System.Drawing.Color.Blue
        Me.grpInc.Location = New System.Drawing.Point(10, 16)
        Me.grpInc.Name = "grpInc"
        Me.grpInc.Size = New System.Drawing.Size(177, 108)
        Me.grpInc.TabIndex = 45
        Me.grpInc.TabStop = False
        Me.grpInc.Text = "Table Age Range"
        '
        'lblInc
        '
        Me.lblInc.AutoSize = True
        Me.lblInc.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblInc.Location = New System.Drawing.Point(13, 80)
        Me.lblInc.Name = "lblInc"
        Me.lblInc.Size = New System.Drawing.Size(59, 13)
        Me.lblInc.TabIndex = 47
        Me.lblInc.Text = "In steps of:"
        '
        'lblTo
        '
        Me.lblTo.AutoSize = True
        Me.lblTo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTo.Location = New System.Drawing.Point(13, 54)
        Me.lblTo.Name = "lblTo"
        Me.lblTo.Size = New System.Drawing.Size(23, 13)
        Me.lblTo.TabIndex = 46
        Me.lblTo.Text = "To:"
        '
        'lblFrom
        '
        Me.lblFrom.AutoSize = True
        Me.lblFrom.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFrom.Location = New System.Drawing.Point(13, 26)
        Me.lblFrom.Name = "lblFrom"
        Me.lblFrom.Size = New System.Drawing.Size(33, 13)
        Me.lblFrom.TabIndex = 45
        Me.lblFrom.Text = "From:"
        '
        'NumericUpDown2
        '
        Me.NumericUpDown2.DecimalPlaces = 1
        Me.NumericUpDown2.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.NumericUpDown2.Location = New System.Drawing.Point(82, 76)
        Me.NumericUpDown2.Maximum = New Decimal(New Integer() {350, 0, 0, 0})
        Me.NumericUpDown2.Name = "NumericUpDown2"
        Me.NumericUpDown2.Size = New System.Drawing.Size(59, 20)
        Me.NumericUpDown2.TabIndex = 44
        Me.NumericUpDown2.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'NumericUpDown1
        '
        Me.NumericUpDown1.Location = New System.Drawing.Point(82, 50)
        Me.NumericUpDown1.Maximum = New Decimal(New Integer() {350, 0, 0, 0})
        Me.NumericUpDown1.Name = "NumericUpDown1"
        Me.NumericUpDown1.Size = New System.Drawing.Size(59, 20)
        Me.NumericUpDown1.TabIndex = 43
        Me.NumericUpDown1.Value = New Decimal(New Integer() {350, 0, 0, 0})
        '
        'numFrom
        '
        Me.numFrom.Location = New System.Drawing.Point(82, 24)
        Me.numFrom.Maximum = New Decimal(New Integer() {350, 0, 0, 0})
        Me.numFrom.Name = "numFrom"
        Me.numFrom.Size = New System.Drawing.Size(59, 20)
        Me.numFrom.TabIndex = 42
        '
        'grpCustom
        '
        Me.grpCustom.Controls.Add(Me.chkSort)
        Me.grpCustom.Controls.Add(Me.cmdDown)
        Me.grpCustom.Controls.Add(Me.cmdUp)
        Me.grpCustom.Controls.Add(Me.cmdRemoveAll)
        Me.grpCustom.Controls.Add(Me.cmdRemove)
        Me.grpCustom.Controls.Add(Me.cmdAddAll)
        Me.grpCustom.Controls.Add(Me.cmdAdd)
        Me.grpCustom.Controls.Add(Me.lstSelected)
        Me.grpCustom.Controls.Add(Me.lblSelected)
        Me.grpCustom.Controls.Add(Me.lstColumns)
        Me.grpCustom.Controls.Add(Me.lblUnSelected)
        Me.grpCustom.Controls.Add(Me.lblGroup)
        Me.grpCustom.Controls.Add(Me.cmbGroup)
        Me.grpCustom.ForeColor = System.Drawing.Color.Blue
        Me.grpCustom.Location = New System.Drawing.Point(10, 229)
        Me.grpCustom.Name = "grpCustom"
        Me.grpCustom.Size = New System.Drawing.Size(760, 252)
        Me.grpCustom.TabIndex = 41
        Me.grpCustom.TabStop = False
        Me.grpCustom.Text = "Custom Output Values"
        Me.grpCustom.Visible = False
        '
        'chkSort
        '
        Me.chkSort.AutoSize = True
        Me.chkSort.Checked = True
        Me.chkSort.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSort.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSort.Location = New System.Drawing.Point(67, 63)
        Me.chkSort.Name = "chkSort"
        Me.chkSort.Size = New System.Drawing.Size(156, 17)
        Me.chkSort.TabIndex = 25
        Me.chkSort.Text = "Sort Columns Alphabetically"
        Me.chkSort.UseVisualStyleBackColor = True
        '
        'cmdDown
        '
        Me.cmdDown.Enabled = False
        Me.cmdDown.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdDown.Location = New System.Drawing.Point(710, 151)
        Me.cmdDown.Name = "cmdDown"
        Me.cmdDown.Size = New System.Drawing.Size(43, 23)
        Me.cmdDown.TabIndex = 35
        Me.cmdDown.Text = "Down"
        Me.cmdDown.UseVisualStyleBackColor = True
        '
        'cmdUp
        '
        Me.cmdUp.Enabled = False
        Me.cmdUp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdUp.Location = New System.Drawing.Point(710, 122)
        Me.cmdUp.Name = "cmdUp"
        Me.cmdUp.Size = New System.Drawing.Size(43, 23)
        Me.cmdUp.TabIndex = 34
        Me.cmdUp.Text = "Up"
        Me.cmdUp.UseVisualStyleBackColor = True
        '
        'cmdRemoveAll
        '
        Me.cmdRemoveAll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdRemoveAll.Location = New System.Drawing.Point(312, 206)
        Me.cmdRemoveAll.Name = "cmdRemoveAll"
        Me.cmdRemoveAll.Size = New System.Drawing.Size(86, 23)
        Me.cmdRemoveAll.TabIndex = 31
        Me.cmdRemoveAll.Text = "Remove All"
        Me.cmdRemoveAll.UseVisualStyleBackColor = True
        '
        'cmdRemove
        '
        Me.cmdRemove.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdRemove.Location = New System.Drawing.Point(312, 181)
        Me.cmdRemove.Name = "cmdRemove"
        Me.cmdRemove.Size = New System.Drawing.Size(86, 23)
        Me.cmdRemove.TabIndex = 30
        Me.cmdRemove.Text = "Remove"
        Me.cmdRemove.UseVisualStyleBackColor = True
        '
        'cmdAddAll
        '
        Me.cmdAddAll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAddAll.Location = New System.Drawing.Point(312, 122)
        Me.cmdAddAll.Name = "cmdAddAll"
        Me.cmdAddAll.Size = New System.Drawing.Size(86, 23)
        Me.cmdAddAll.TabIndex = 29
        Me.cmdAddAll.Text = "Add All"
        Me.cmdAddAll.UseVisualStyleBackColor = True
        '
        'cmdAdd
        '
        Me.cmdAdd.Enabled = False
        Me.cmdAdd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAdd.Location = New System.Drawing.Point(312, 97)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(86, 23)
        Me.cmdAdd.TabIndex = 28
        Me.cmdAdd.Text = "Add"
        Me.cmdAdd.UseVisualStyleBackColor = True
        '
        'lstSelected
        '
        Me.lstSelected.FormattingEnabled = True
        Me.lstSelected.Location = New System.Drawing.Point(404, 83)
        Me.lstSelected.Name = "lstSelected"
        Me.lstSelected.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstSelected.Size = New System.Drawing.Size(300, 160)
        Me.lstSelected.TabIndex = 33
        '
        'lblSelected
        '
        Me.lblSelected.AutoSize = True
        Me.lblSelected.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSelected.Location = New System.Drawing.Point(401, 67)
        Me.lblSelected.Name = "lblSelected"
        Me.lblSelected.Size = New System.Drawing.Size(95, 13)
        Me.lblSelected.TabIndex = 32
        Me.lblSelected.Text = "Selected Columns:"
        '
        'lstColumns
        '
        Me.lstColumns.FormattingEnabled = True
        Me.lstColumns.Location = New System.Drawing.Point(6, 83)
        Me.lstColumns.Name = "lstColumns"
        Me.lstColumns.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstColumns.Size = New System.Drawing.Size(300, 160)
        Me.lstColumns.TabIndex = 27
        '
        'lblUnSelected
        '
        Me.lblUnSelected.AutoSize = True
        Me.lblUnSelected.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblUnSelected.Location = New System.Drawing.Point(3, 67)
        Me.lblUnSelected.Name = "lblUnSelected"
        Me.lblUnSelected.Size = New System.Drawing.Size(50, 13)
        Me.lblUnSelected.TabIndex = 26
        Me.lblUnSelected.Text = "Columns:"
        '
        'lblGroup
        '
        Me.lblGroup.AutoSize = True
        Me.lblGroup.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblGroup.Location = New System.Drawing.Point(3, 18)
        Me.lblGroup.Name = "lblGroup"
        Me.lblGroup.Size = New System.Drawing.Size(77, 13)
        Me.lblGroup.TabIndex = 23
        Me.lblGroup.Text = "Column Group:"
        '
        'cmbGroup
        '
        Me.cmbGroup.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbGroup.FormattingEnabled = True
        Me.cmbGroup.Location = New System.Drawing.Point(6, 34)
        Me.cmbGroup.Name = "cmbGroup"
        Me.cmbGroup.Size = New System.Drawing.Size(217, 21)
        Me.cmbGroup.TabIndex = 24
        '
        'cmdOk
        '
        Me.cmdOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOk.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOk.Location = New System.Drawing.Point(597, 489)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(83, 27)
        Me.cmdOk.TabIndex = 36
        Me.cmdOk.Text = "OK"
        Me.cmdOk.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(686, 489)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(83, 27)
        Me.cmdCancel.TabIndex = 37
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'frmBTP
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(788, 548)
        Me.Controls.Add(Me.tabs)
        Me.Name = "frmBTP"
        Me.Text = "BTP Settings"
        Me.tabs.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.tabSpecies.ResumeLayout(False)
        Me.tabOutput.ResumeLayout(False)
        Me.grpCustomDesc.ResumeLayout(False)
        Me.grpCustomDesc.PerformLayout()
        Me.grpTableDesc.ResumeLayout(False)
        Me.grpTableDesc.PerformLayout()
        Me.grpFormat.ResumeLayout(False)
        Me.grpFormat.PerformLayout()
        Me.grpInc.ResumeLayout(False)
        Me.grpInc.PerformLayout()
        CType(Me.NumericUpDown2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numFrom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpCustom.ResumeLayout(False)
        Me.grpCustom.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents tabs As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents tabSpecies As System.Windows.Forms.TabPage
    Friend WithEvents tabOutput As System.Windows.Forms.TabPage
    Friend WithEvents chkSort As System.Windows.Forms.CheckBox
    Friend WithEvents cmdDown As System.Windows.Forms.Button
    Friend WithEvents cmdUp As System.Windows.Forms.Button
    Friend WithEvents cmdRemoveAll As System.Windows.Forms.Button
    Friend WithEvents cmdRemove As System.Windows.Forms.Button
    Friend WithEvents cmdAddAll As System.Windows.Forms.Button
    Friend WithEvents cmdAdd As System.Windows.Forms.Button
    Friend WithEvents lstSelected As System.Windows.Forms.ListBox
    Friend WithEvents lblSelected As System.Windows.Forms.Label
    Friend WithEvents lstColumns As System.Windows.Forms.ListBox
    Friend WithEvents lblUnSelected As System.Windows.Forms.Label
    Friend WithEvents lblGroup As System.Windows.Forms.Label
    Friend WithEvents cmbGroup As System.Windows.Forms.ComboBox
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOk As System.Windows.Forms.Button
    Friend WithEvents CheckBox4 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents chkOAF As System.Windows.Forms.CheckBox
    Friend WithEvents txtFileOAF As System.Windows.Forms.TextBox
    Friend WithEvents cmdFileOAF As System.Windows.Forms.Button
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents grpCustomDesc As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBox9 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox10 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox11 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox12 As System.Windows.Forms.CheckBox
    Friend WithEvents grpTableDesc As System.Windows.Forms.GroupBox
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents CheckBox7 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox8 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckedListBox1 As System.Windows.Forms.CheckedListBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents CheckBox6 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox5 As System.Windows.Forms.CheckBox
    Friend WithEvents lstStand As System.Windows.Forms.CheckedListBox
    Friend WithEvents grpFormat As System.Windows.Forms.GroupBox
    Friend WithEvents optOutputCustom As System.Windows.Forms.RadioButton
    Friend WithEvents optOutputTS As System.Windows.Forms.RadioButton
    Friend WithEvents optOutputBatch As System.Windows.Forms.RadioButton
    Friend WithEvents grpInc As System.Windows.Forms.GroupBox
    Friend WithEvents lblInc As System.Windows.Forms.Label
    Friend WithEvents lblTo As System.Windows.Forms.Label
    Friend WithEvents lblFrom As System.Windows.Forms.Label
    Friend WithEvents NumericUpDown2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents numFrom As System.Windows.Forms.NumericUpDown
    Friend WithEvents grpCustom As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents lsvSpecies As System.Windows.Forms.ListView
End Class
