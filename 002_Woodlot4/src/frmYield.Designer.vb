<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmYield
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmYield))
        Me.txtTPH = New System.Windows.Forms.TextBox()
        Me.lblBasalArea = New System.Windows.Forms.Label()
        Me.txtBasalArea = New System.Windows.Forms.TextBox()
        Me.lblStemsHa = New System.Windows.Forms.Label()
        Me.txtCC = New System.Windows.Forms.TextBox()
        Me.lblCC = New System.Windows.Forms.Label()
        Me.txtCTdens = New System.Windows.Forms.TextBox()
        Me.cmbCTHt = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtDensity = New System.Windows.Forms.TextBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.chkGW = New System.Windows.Forms.CheckBox()
        Me.chkFert = New System.Windows.Forms.CheckBox()
        Me.txtPCT = New System.Windows.Forms.TextBox()
        Me.chkCT = New System.Windows.Forms.CheckBox()
        Me.chkPCT = New System.Windows.Forms.CheckBox()
        Me.cmbPNC = New System.Windows.Forms.ComboBox()
        Me.lblYieldType = New System.Windows.Forms.Label()
        Me.cmbYieldType = New System.Windows.Forms.ComboBox()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.pnlVDYP = New System.Windows.Forms.Panel()
        Me.lblCalcDens = New System.Windows.Forms.Label()
        Me.lblRefHt = New System.Windows.Forms.Label()
        Me.txtRefHeight = New System.Windows.Forms.TextBox()
        Me.txtRefAge = New System.Windows.Forms.TextBox()
        Me.lblRefAge = New System.Windows.Forms.Label()
        Me.optFIP = New System.Windows.Forms.RadioButton()
        Me.optVRI = New System.Windows.Forms.RadioButton()
        Me.cmbUtilization = New System.Windows.Forms.ComboBox()
        Me.lblUtilization = New System.Windows.Forms.Label()
        Me.txtVAF = New System.Windows.Forms.TextBox()
        Me.lblVAF = New System.Windows.Forms.Label()
        Me.pnlTIPSY = New System.Windows.Forms.Panel()
        Me.txtOAF2 = New System.Windows.Forms.TextBox()
        Me.lblOAF2 = New System.Windows.Forms.Label()
        Me.txtOAF1 = New System.Windows.Forms.TextBox()
        Me.lblOAF1 = New System.Windows.Forms.Label()
        Me.lblCTDens = New System.Windows.Forms.Label()
        Me.lblFert = New System.Windows.Forms.Label()
        Me.lblCTHt = New System.Windows.Forms.Label()
        Me.lblPCT = New System.Windows.Forms.Label()
        Me.txtFert = New System.Windows.Forms.TextBox()
        Me.lblSpec = New System.Windows.Forms.Label()
        Me.lblPerc = New System.Windows.Forms.Label()
        Me.lblGW = New System.Windows.Forms.Label()
        Me.lblinclude = New System.Windows.Forms.Label()
        Me.chkImported = New System.Windows.Forms.CheckBox()
        Me.pnlNC = New System.Windows.Forms.Panel()
        Me.txtNCdesc = New System.Windows.Forms.TextBox()
        Me.lblNCdesc = New System.Windows.Forms.Label()
        Me.txtNCht = New System.Windows.Forms.TextBox()
        Me.lblNCht = New System.Windows.Forms.Label()
        Me.txtNCdecid = New System.Windows.Forms.TextBox()
        Me.lblNCdecid = New System.Windows.Forms.Label()
        Me.txtNCvol = New System.Windows.Forms.TextBox()
        Me.lblNCvol = New System.Windows.Forms.Label()
        Me.txtNCharvin = New System.Windows.Forms.TextBox()
        Me.lblNCharvin = New System.Windows.Forms.Label()
        Me.pnlNSR = New System.Windows.Forms.Panel()
        Me.lblNSR = New System.Windows.Forms.Label()
        Me.txtNSRrestock = New System.Windows.Forms.TextBox()
        Me.lblNSRrestock = New System.Windows.Forms.Label()
        Me.txtYieldName = New System.Windows.Forms.TextBox()
        Me.lblYieldName = New System.Windows.Forms.Label()
        Me.lblUtil = New System.Windows.Forms.Label()
        Me.pnlCustom = New System.Windows.Forms.Panel()
        Me.lblFilename = New System.Windows.Forms.Label()
        Me.cmdCustom = New System.Windows.Forms.Button()
        Me.lsvCustom = New System.Windows.Forms.ListView()
        Me.pnlTASS = New System.Windows.Forms.Panel()
        Me.lblTASS = New System.Windows.Forms.Label()
        Me.lblCurrentStand = New System.Windows.Forms.Label()
        Me.chkStandSpecific = New System.Windows.Forms.CheckBox()
        Me.lblStandSpecific = New System.Windows.Forms.Label()
        Me.pnlVDYP.SuspendLayout()
        Me.pnlTIPSY.SuspendLayout()
        Me.pnlNC.SuspendLayout()
        Me.pnlNSR.SuspendLayout()
        Me.pnlCustom.SuspendLayout()
        Me.pnlTASS.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtTPH
        '
        Me.txtTPH.Location = New System.Drawing.Point(195, 116)
        Me.txtTPH.Name = "txtTPH"
        Me.txtTPH.Size = New System.Drawing.Size(60, 20)
        Me.txtTPH.TabIndex = 15
        Me.txtTPH.Text = "300"
        Me.txtTPH.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblBasalArea
        '
        Me.lblBasalArea.AutoSize = True
        Me.lblBasalArea.Location = New System.Drawing.Point(58, 93)
        Me.lblBasalArea.Name = "lblBasalArea"
        Me.lblBasalArea.Size = New System.Drawing.Size(98, 13)
        Me.lblBasalArea.TabIndex = 11
        Me.lblBasalArea.Text = "Basal Area (m²/ha):"
        '
        'txtBasalArea
        '
        Me.txtBasalArea.Location = New System.Drawing.Point(195, 90)
        Me.txtBasalArea.Name = "txtBasalArea"
        Me.txtBasalArea.Size = New System.Drawing.Size(60, 20)
        Me.txtBasalArea.TabIndex = 12
        Me.txtBasalArea.Text = "1600"
        Me.txtBasalArea.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblStemsHa
        '
        Me.lblStemsHa.AutoSize = True
        Me.lblStemsHa.Location = New System.Drawing.Point(58, 119)
        Me.lblStemsHa.Name = "lblStemsHa"
        Me.lblStemsHa.Size = New System.Drawing.Size(130, 13)
        Me.lblStemsHa.TabIndex = 14
        Me.lblStemsHa.Text = "Trees Per Hectare (#/ha):"
        '
        'txtCC
        '
        Me.txtCC.Location = New System.Drawing.Point(195, 90)
        Me.txtCC.Name = "txtCC"
        Me.txtCC.Size = New System.Drawing.Size(60, 20)
        Me.txtCC.TabIndex = 18
        Me.txtCC.Text = "70"
        Me.txtCC.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblCC
        '
        Me.lblCC.AutoSize = True
        Me.lblCC.Location = New System.Drawing.Point(58, 93)
        Me.lblCC.Name = "lblCC"
        Me.lblCC.Size = New System.Drawing.Size(95, 13)
        Me.lblCC.TabIndex = 17
        Me.lblCC.Text = "Crown Closure (%):"
        '
        'txtCTdens
        '
        Me.txtCTdens.Location = New System.Drawing.Point(136, 164)
        Me.txtCTdens.Name = "txtCTdens"
        Me.txtCTdens.Size = New System.Drawing.Size(60, 20)
        Me.txtCTdens.TabIndex = 18
        Me.txtCTdens.Text = "500"
        Me.txtCTdens.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtCTdens.Visible = False
        '
        'cmbCTHt
        '
        Me.cmbCTHt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCTHt.FormattingEnabled = True
        Me.cmbCTHt.Location = New System.Drawing.Point(136, 139)
        Me.cmbCTHt.Name = "cmbCTHt"
        Me.cmbCTHt.Size = New System.Drawing.Size(60, 21)
        Me.cmbCTHt.TabIndex = 15
        Me.cmbCTHt.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(9, 12)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(81, 13)
        Me.Label5.TabIndex = 21
        Me.Label5.Text = "Regen Method:"
        '
        'txtDensity
        '
        Me.txtDensity.Location = New System.Drawing.Point(136, 38)
        Me.txtDensity.Name = "txtDensity"
        Me.txtDensity.Size = New System.Drawing.Size(60, 20)
        Me.txtDensity.TabIndex = 24
        Me.txtDensity.Text = "1600"
        Me.txtDensity.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(9, 41)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(105, 13)
        Me.Label36.TabIndex = 23
        Me.Label36.Text = "Initial Density (#/ha):"
        '
        'chkGW
        '
        Me.chkGW.AutoSize = True
        Me.chkGW.Location = New System.Drawing.Point(259, 122)
        Me.chkGW.Name = "chkGW"
        Me.chkGW.Size = New System.Drawing.Size(95, 17)
        Me.chkGW.TabIndex = 20
        Me.chkGW.Text = "Genetic Worth"
        Me.chkGW.UseVisualStyleBackColor = True
        '
        'chkFert
        '
        Me.chkFert.AutoSize = True
        Me.chkFert.Location = New System.Drawing.Point(259, 70)
        Me.chkFert.Name = "chkFert"
        Me.chkFert.Size = New System.Drawing.Size(61, 17)
        Me.chkFert.TabIndex = 9
        Me.chkFert.Text = "Fertilize"
        Me.chkFert.UseVisualStyleBackColor = True
        '
        'txtPCT
        '
        Me.txtPCT.Location = New System.Drawing.Point(136, 87)
        Me.txtPCT.Name = "txtPCT"
        Me.txtPCT.Size = New System.Drawing.Size(60, 20)
        Me.txtPCT.TabIndex = 7
        Me.txtPCT.Text = "1200"
        Me.txtPCT.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPCT.Visible = False
        '
        'chkCT
        '
        Me.chkCT.AutoSize = True
        Me.chkCT.Location = New System.Drawing.Point(12, 122)
        Me.chkCT.Name = "chkCT"
        Me.chkCT.Size = New System.Drawing.Size(104, 17)
        Me.chkCT.TabIndex = 13
        Me.chkCT.Text = "Commercial Thin"
        Me.chkCT.UseVisualStyleBackColor = True
        '
        'chkPCT
        '
        Me.chkPCT.AutoSize = True
        Me.chkPCT.Location = New System.Drawing.Point(12, 70)
        Me.chkPCT.Name = "chkPCT"
        Me.chkPCT.Size = New System.Drawing.Size(123, 17)
        Me.chkPCT.TabIndex = 5
        Me.chkPCT.Text = "Pre Commercial Thin"
        Me.chkPCT.UseVisualStyleBackColor = True
        '
        'cmbPNC
        '
        Me.cmbPNC.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPNC.FormattingEnabled = True
        Me.cmbPNC.Location = New System.Drawing.Point(136, 11)
        Me.cmbPNC.Name = "cmbPNC"
        Me.cmbPNC.Size = New System.Drawing.Size(103, 21)
        Me.cmbPNC.TabIndex = 22
        '
        'lblYieldType
        '
        Me.lblYieldType.AutoSize = True
        Me.lblYieldType.Location = New System.Drawing.Point(10, 40)
        Me.lblYieldType.Name = "lblYieldType"
        Me.lblYieldType.Size = New System.Drawing.Size(60, 13)
        Me.lblYieldType.TabIndex = 2
        Me.lblYieldType.Text = "Yield Type:"
        '
        'cmbYieldType
        '
        Me.cmbYieldType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbYieldType.FormattingEnabled = True
        Me.cmbYieldType.Location = New System.Drawing.Point(113, 36)
        Me.cmbYieldType.Name = "cmbYieldType"
        Me.cmbYieldType.Size = New System.Drawing.Size(164, 21)
        Me.cmbYieldType.TabIndex = 3
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.Yes
        Me.cmdOK.Location = New System.Drawing.Point(235, 450)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(133, 28)
        Me.cmdOK.TabIndex = 11
        Me.cmdOK.Text = "Save Changes"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.No
        Me.cmdCancel.Location = New System.Drawing.Point(374, 450)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(76, 28)
        Me.cmdCancel.TabIndex = 12
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'pnlVDYP
        '
        Me.pnlVDYP.Controls.Add(Me.lblCalcDens)
        Me.pnlVDYP.Controls.Add(Me.lblRefHt)
        Me.pnlVDYP.Controls.Add(Me.txtRefHeight)
        Me.pnlVDYP.Controls.Add(Me.txtRefAge)
        Me.pnlVDYP.Controls.Add(Me.lblRefAge)
        Me.pnlVDYP.Controls.Add(Me.optFIP)
        Me.pnlVDYP.Controls.Add(Me.optVRI)
        Me.pnlVDYP.Controls.Add(Me.cmbUtilization)
        Me.pnlVDYP.Controls.Add(Me.lblUtilization)
        Me.pnlVDYP.Controls.Add(Me.txtVAF)
        Me.pnlVDYP.Controls.Add(Me.lblVAF)
        Me.pnlVDYP.Controls.Add(Me.txtCC)
        Me.pnlVDYP.Controls.Add(Me.lblCC)
        Me.pnlVDYP.Controls.Add(Me.txtTPH)
        Me.pnlVDYP.Controls.Add(Me.lblStemsHa)
        Me.pnlVDYP.Controls.Add(Me.txtBasalArea)
        Me.pnlVDYP.Controls.Add(Me.lblBasalArea)
        Me.pnlVDYP.Location = New System.Drawing.Point(1, 88)
        Me.pnlVDYP.Name = "pnlVDYP"
        Me.pnlVDYP.Size = New System.Drawing.Size(458, 185)
        Me.pnlVDYP.TabIndex = 9
        Me.pnlVDYP.Visible = False
        '
        'lblCalcDens
        '
        Me.lblCalcDens.AutoSize = True
        Me.lblCalcDens.Location = New System.Drawing.Point(9, 67)
        Me.lblCalcDens.Name = "lblCalcDens"
        Me.lblCalcDens.Size = New System.Drawing.Size(102, 13)
        Me.lblCalcDens.TabIndex = 22
        Me.lblCalcDens.Text = "Estimate yield using:"
        '
        'lblRefHt
        '
        Me.lblRefHt.AutoSize = True
        Me.lblRefHt.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRefHt.Location = New System.Drawing.Point(10, 38)
        Me.lblRefHt.Name = "lblRefHt"
        Me.lblRefHt.Size = New System.Drawing.Size(111, 13)
        Me.lblRefHt.TabIndex = 3
        Me.lblRefHt.Text = "Reference Height (m):"
        '
        'txtRefHeight
        '
        Me.txtRefHeight.Location = New System.Drawing.Point(146, 35)
        Me.txtRefHeight.Name = "txtRefHeight"
        Me.txtRefHeight.Size = New System.Drawing.Size(61, 20)
        Me.txtRefHeight.TabIndex = 4
        Me.txtRefHeight.Text = "[18]"
        Me.txtRefHeight.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtRefAge
        '
        Me.txtRefAge.Location = New System.Drawing.Point(146, 9)
        Me.txtRefAge.Name = "txtRefAge"
        Me.txtRefAge.Size = New System.Drawing.Size(60, 20)
        Me.txtRefAge.TabIndex = 1
        Me.txtRefAge.Text = "[50]"
        Me.txtRefAge.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblRefAge
        '
        Me.lblRefAge.AutoSize = True
        Me.lblRefAge.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRefAge.Location = New System.Drawing.Point(9, 12)
        Me.lblRefAge.Name = "lblRefAge"
        Me.lblRefAge.Size = New System.Drawing.Size(131, 13)
        Me.lblRefAge.TabIndex = 0
        Me.lblRefAge.Text = "Reference Total Age (yrs):"
        '
        'optFIP
        '
        Me.optFIP.AutoSize = True
        Me.optFIP.Location = New System.Drawing.Point(267, 65)
        Me.optFIP.Name = "optFIP"
        Me.optFIP.Size = New System.Drawing.Size(154, 17)
        Me.optFIP.TabIndex = 10
        Me.optFIP.TabStop = True
        Me.optFIP.Text = "Crown Closure (FIPSTART)"
        Me.optFIP.UseVisualStyleBackColor = True
        '
        'optVRI
        '
        Me.optVRI.AutoSize = True
        Me.optVRI.Location = New System.Drawing.Point(145, 65)
        Me.optVRI.Name = "optVRI"
        Me.optVRI.Size = New System.Drawing.Size(110, 17)
        Me.optVRI.TabIndex = 9
        Me.optVRI.TabStop = True
        Me.optVRI.Text = "Basal Area && TPH"
        Me.optVRI.UseVisualStyleBackColor = True
        '
        'cmbUtilization
        '
        Me.cmbUtilization.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbUtilization.FormattingEnabled = True
        Me.cmbUtilization.Items.AddRange(New Object() {"Coast", "Interior"})
        Me.cmbUtilization.Location = New System.Drawing.Point(146, 149)
        Me.cmbUtilization.Name = "cmbUtilization"
        Me.cmbUtilization.Size = New System.Drawing.Size(159, 21)
        Me.cmbUtilization.TabIndex = 21
        '
        'lblUtilization
        '
        Me.lblUtilization.AutoSize = True
        Me.lblUtilization.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblUtilization.Location = New System.Drawing.Point(9, 152)
        Me.lblUtilization.Name = "lblUtilization"
        Me.lblUtilization.Size = New System.Drawing.Size(87, 13)
        Me.lblUtilization.TabIndex = 20
        Me.lblUtilization.Text = "VDYP Utilization:"
        '
        'txtVAF
        '
        Me.txtVAF.Location = New System.Drawing.Point(373, 10)
        Me.txtVAF.Name = "txtVAF"
        Me.txtVAF.Size = New System.Drawing.Size(60, 20)
        Me.txtVAF.TabIndex = 7
        Me.txtVAF.Text = "0.70"
        Me.txtVAF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblVAF
        '
        Me.lblVAF.AutoSize = True
        Me.lblVAF.Location = New System.Drawing.Point(256, 13)
        Me.lblVAF.Name = "lblVAF"
        Me.lblVAF.Size = New System.Drawing.Size(30, 13)
        Me.lblVAF.TabIndex = 6
        Me.lblVAF.Text = "VAF:"
        '
        'pnlTIPSY
        '
        Me.pnlTIPSY.Controls.Add(Me.txtOAF2)
        Me.pnlTIPSY.Controls.Add(Me.lblOAF2)
        Me.pnlTIPSY.Controls.Add(Me.txtOAF1)
        Me.pnlTIPSY.Controls.Add(Me.lblOAF1)
        Me.pnlTIPSY.Controls.Add(Me.lblCTDens)
        Me.pnlTIPSY.Controls.Add(Me.lblFert)
        Me.pnlTIPSY.Controls.Add(Me.lblCTHt)
        Me.pnlTIPSY.Controls.Add(Me.lblPCT)
        Me.pnlTIPSY.Controls.Add(Me.txtFert)
        Me.pnlTIPSY.Controls.Add(Me.txtCTdens)
        Me.pnlTIPSY.Controls.Add(Me.txtDensity)
        Me.pnlTIPSY.Controls.Add(Me.chkGW)
        Me.pnlTIPSY.Controls.Add(Me.cmbPNC)
        Me.pnlTIPSY.Controls.Add(Me.chkFert)
        Me.pnlTIPSY.Controls.Add(Me.cmbCTHt)
        Me.pnlTIPSY.Controls.Add(Me.Label36)
        Me.pnlTIPSY.Controls.Add(Me.chkPCT)
        Me.pnlTIPSY.Controls.Add(Me.txtPCT)
        Me.pnlTIPSY.Controls.Add(Me.Label5)
        Me.pnlTIPSY.Controls.Add(Me.chkCT)
        Me.pnlTIPSY.Location = New System.Drawing.Point(465, 367)
        Me.pnlTIPSY.Name = "pnlTIPSY"
        Me.pnlTIPSY.Size = New System.Drawing.Size(458, 196)
        Me.pnlTIPSY.TabIndex = 10
        Me.pnlTIPSY.Visible = False
        '
        'txtOAF2
        '
        Me.txtOAF2.Location = New System.Drawing.Point(377, 35)
        Me.txtOAF2.Name = "txtOAF2"
        Me.txtOAF2.Size = New System.Drawing.Size(60, 20)
        Me.txtOAF2.TabIndex = 4
        Me.txtOAF2.Text = "[0.95]"
        Me.txtOAF2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblOAF2
        '
        Me.lblOAF2.AutoSize = True
        Me.lblOAF2.Location = New System.Drawing.Point(256, 38)
        Me.lblOAF2.Name = "lblOAF2"
        Me.lblOAF2.Size = New System.Drawing.Size(37, 13)
        Me.lblOAF2.TabIndex = 3
        Me.lblOAF2.Text = "OAF2:"
        '
        'txtOAF1
        '
        Me.txtOAF1.Location = New System.Drawing.Point(377, 9)
        Me.txtOAF1.Name = "txtOAF1"
        Me.txtOAF1.Size = New System.Drawing.Size(60, 20)
        Me.txtOAF1.TabIndex = 2
        Me.txtOAF1.Text = "[0.85]"
        Me.txtOAF1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblOAF1
        '
        Me.lblOAF1.AutoSize = True
        Me.lblOAF1.Location = New System.Drawing.Point(256, 12)
        Me.lblOAF1.Name = "lblOAF1"
        Me.lblOAF1.Size = New System.Drawing.Size(37, 13)
        Me.lblOAF1.TabIndex = 1
        Me.lblOAF1.Text = "OAF1:"
        '
        'lblCTDens
        '
        Me.lblCTDens.AutoSize = True
        Me.lblCTDens.Location = New System.Drawing.Point(49, 167)
        Me.lblCTDens.Name = "lblCTDens"
        Me.lblCTDens.Size = New System.Drawing.Size(84, 13)
        Me.lblCTDens.TabIndex = 17
        Me.lblCTDens.Text = "- Density (#/ha):"
        Me.lblCTDens.Visible = False
        '
        'lblFert
        '
        Me.lblFert.AutoSize = True
        Me.lblFert.Location = New System.Drawing.Point(299, 90)
        Me.lblFert.Name = "lblFert"
        Me.lblFert.Size = New System.Drawing.Size(57, 13)
        Me.lblFert.TabIndex = 10
        Me.lblFert.Text = "- Age (yrs):"
        Me.lblFert.Visible = False
        '
        'lblCTHt
        '
        Me.lblCTHt.AutoSize = True
        Me.lblCTHt.Location = New System.Drawing.Point(49, 142)
        Me.lblCTHt.Name = "lblCTHt"
        Me.lblCTHt.Size = New System.Drawing.Size(64, 13)
        Me.lblCTHt.TabIndex = 14
        Me.lblCTHt.Text = "- Height (m):"
        Me.lblCTHt.Visible = False
        '
        'lblPCT
        '
        Me.lblPCT.AutoSize = True
        Me.lblPCT.Location = New System.Drawing.Point(49, 90)
        Me.lblPCT.Name = "lblPCT"
        Me.lblPCT.Size = New System.Drawing.Size(84, 13)
        Me.lblPCT.TabIndex = 6
        Me.lblPCT.Text = "- Density (#/ha):"
        Me.lblPCT.Visible = False
        '
        'txtFert
        '
        Me.txtFert.Location = New System.Drawing.Point(377, 87)
        Me.txtFert.Name = "txtFert"
        Me.txtFert.Size = New System.Drawing.Size(60, 20)
        Me.txtFert.TabIndex = 11
        Me.txtFert.Text = "40"
        Me.txtFert.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtFert.Visible = False
        '
        'lblSpec
        '
        Me.lblSpec.AutoSize = True
        Me.lblSpec.Location = New System.Drawing.Point(10, 72)
        Me.lblSpec.Name = "lblSpec"
        Me.lblSpec.Size = New System.Drawing.Size(76, 13)
        Me.lblSpec.TabIndex = 4
        Me.lblSpec.Text = "Species Name"
        '
        'lblPerc
        '
        Me.lblPerc.AutoSize = True
        Me.lblPerc.Location = New System.Drawing.Point(194, 72)
        Me.lblPerc.Name = "lblPerc"
        Me.lblPerc.Size = New System.Drawing.Size(51, 13)
        Me.lblPerc.TabIndex = 5
        Me.lblPerc.Text = "Comp (%)"
        '
        'lblGW
        '
        Me.lblGW.AutoSize = True
        Me.lblGW.Location = New System.Drawing.Point(281, 72)
        Me.lblGW.Name = "lblGW"
        Me.lblGW.Size = New System.Drawing.Size(43, 13)
        Me.lblGW.TabIndex = 6
        Me.lblGW.Text = "GW (%)"
        '
        'lblinclude
        '
        Me.lblinclude.AutoSize = True
        Me.lblinclude.Location = New System.Drawing.Point(338, 72)
        Me.lblinclude.Name = "lblinclude"
        Me.lblinclude.Size = New System.Drawing.Size(42, 13)
        Me.lblinclude.TabIndex = 7
        Me.lblinclude.Text = "Include"
        '
        'chkImported
        '
        Me.chkImported.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkImported.AutoSize = True
        Me.chkImported.Location = New System.Drawing.Point(13, 457)
        Me.chkImported.Name = "chkImported"
        Me.chkImported.Size = New System.Drawing.Size(136, 17)
        Me.chkImported.TabIndex = 13
        Me.chkImported.Text = "Imported from .LOT file."
        Me.chkImported.UseVisualStyleBackColor = True
        '
        'pnlNC
        '
        Me.pnlNC.Controls.Add(Me.txtNCdesc)
        Me.pnlNC.Controls.Add(Me.lblNCdesc)
        Me.pnlNC.Controls.Add(Me.txtNCht)
        Me.pnlNC.Controls.Add(Me.lblNCht)
        Me.pnlNC.Controls.Add(Me.txtNCdecid)
        Me.pnlNC.Controls.Add(Me.lblNCdecid)
        Me.pnlNC.Controls.Add(Me.txtNCvol)
        Me.pnlNC.Controls.Add(Me.lblNCvol)
        Me.pnlNC.Controls.Add(Me.txtNCharvin)
        Me.pnlNC.Controls.Add(Me.lblNCharvin)
        Me.pnlNC.Location = New System.Drawing.Point(465, 88)
        Me.pnlNC.Name = "pnlNC"
        Me.pnlNC.Size = New System.Drawing.Size(458, 168)
        Me.pnlNC.TabIndex = 12
        Me.pnlNC.Visible = False
        '
        'txtNCdesc
        '
        Me.txtNCdesc.Location = New System.Drawing.Point(136, 114)
        Me.txtNCdesc.Name = "txtNCdesc"
        Me.txtNCdesc.Size = New System.Drawing.Size(313, 20)
        Me.txtNCdesc.TabIndex = 13
        '
        'lblNCdesc
        '
        Me.lblNCdesc.AutoSize = True
        Me.lblNCdesc.Location = New System.Drawing.Point(9, 117)
        Me.lblNCdesc.Name = "lblNCdesc"
        Me.lblNCdesc.Size = New System.Drawing.Size(63, 13)
        Me.lblNCdesc.TabIndex = 12
        Me.lblNCdesc.Text = "Description:"
        '
        'txtNCht
        '
        Me.txtNCht.Location = New System.Drawing.Point(136, 88)
        Me.txtNCht.Name = "txtNCht"
        Me.txtNCht.Size = New System.Drawing.Size(60, 20)
        Me.txtNCht.TabIndex = 10
        Me.txtNCht.Text = "12.1"
        Me.txtNCht.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblNCht
        '
        Me.lblNCht.AutoSize = True
        Me.lblNCht.Location = New System.Drawing.Point(9, 91)
        Me.lblNCht.Name = "lblNCht"
        Me.lblNCht.Size = New System.Drawing.Size(58, 13)
        Me.lblNCht.TabIndex = 9
        Me.lblNCht.Text = "Height (m):"
        '
        'txtNCdecid
        '
        Me.txtNCdecid.Location = New System.Drawing.Point(136, 62)
        Me.txtNCdecid.Name = "txtNCdecid"
        Me.txtNCdecid.Size = New System.Drawing.Size(60, 20)
        Me.txtNCdecid.TabIndex = 7
        Me.txtNCdecid.Text = "20"
        Me.txtNCdecid.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblNCdecid
        '
        Me.lblNCdecid.AutoSize = True
        Me.lblNCdecid.Location = New System.Drawing.Point(9, 65)
        Me.lblNCdecid.Name = "lblNCdecid"
        Me.lblNCdecid.Size = New System.Drawing.Size(118, 13)
        Me.lblNCdecid.TabIndex = 6
        Me.lblNCdecid.Text = "Deciduous Percent (%):"
        '
        'txtNCvol
        '
        Me.txtNCvol.Location = New System.Drawing.Point(136, 36)
        Me.txtNCvol.Name = "txtNCvol"
        Me.txtNCvol.Size = New System.Drawing.Size(60, 20)
        Me.txtNCvol.TabIndex = 4
        Me.txtNCvol.Text = "195.6"
        Me.txtNCvol.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblNCvol
        '
        Me.lblNCvol.AutoSize = True
        Me.lblNCvol.Location = New System.Drawing.Point(9, 39)
        Me.lblNCvol.Name = "lblNCvol"
        Me.lblNCvol.Size = New System.Drawing.Size(131, 13)
        Me.lblNCvol.TabIndex = 3
        Me.lblNCvol.Text = "Net Harv. Volume (m³/ha):"
        '
        'txtNCharvin
        '
        Me.txtNCharvin.Location = New System.Drawing.Point(136, 9)
        Me.txtNCharvin.Name = "txtNCharvin"
        Me.txtNCharvin.Size = New System.Drawing.Size(60, 20)
        Me.txtNCharvin.TabIndex = 1
        Me.txtNCharvin.Text = "10"
        Me.txtNCharvin.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblNCharvin
        '
        Me.lblNCharvin.AutoSize = True
        Me.lblNCharvin.Location = New System.Drawing.Point(9, 12)
        Me.lblNCharvin.Name = "lblNCharvin"
        Me.lblNCharvin.Size = New System.Drawing.Size(81, 13)
        Me.lblNCharvin.TabIndex = 0
        Me.lblNCharvin.Text = "Harvest In (yrs):"
        '
        'pnlNSR
        '
        Me.pnlNSR.Controls.Add(Me.lblNSR)
        Me.pnlNSR.Controls.Add(Me.txtNSRrestock)
        Me.pnlNSR.Controls.Add(Me.lblNSRrestock)
        Me.pnlNSR.Location = New System.Drawing.Point(465, 261)
        Me.pnlNSR.Name = "pnlNSR"
        Me.pnlNSR.Size = New System.Drawing.Size(458, 100)
        Me.pnlNSR.TabIndex = 13
        Me.pnlNSR.Visible = False
        '
        'lblNSR
        '
        Me.lblNSR.Location = New System.Drawing.Point(109, 49)
        Me.lblNSR.Name = "lblNSR"
        Me.lblNSR.Size = New System.Drawing.Size(335, 50)
        Me.lblNSR.TabIndex = 3
        Me.lblNSR.Text = "This block will be restocked in the number of years specified.  And will ignore th" & _
    "e sort order specifed on the calculation screen."
        '
        'txtNSRrestock
        '
        Me.txtNSRrestock.Location = New System.Drawing.Point(136, 9)
        Me.txtNSRrestock.Name = "txtNSRrestock"
        Me.txtNSRrestock.Size = New System.Drawing.Size(60, 20)
        Me.txtNSRrestock.TabIndex = 1
        Me.txtNSRrestock.Text = "5"
        Me.txtNSRrestock.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblNSRrestock
        '
        Me.lblNSRrestock.AutoSize = True
        Me.lblNSRrestock.Location = New System.Drawing.Point(9, 12)
        Me.lblNSRrestock.Name = "lblNSRrestock"
        Me.lblNSRrestock.Size = New System.Drawing.Size(84, 13)
        Me.lblNSRrestock.TabIndex = 0
        Me.lblNSRrestock.Text = "Restock In (yrs):"
        '
        'txtYieldName
        '
        Me.txtYieldName.Location = New System.Drawing.Point(113, 10)
        Me.txtYieldName.Name = "txtYieldName"
        Me.txtYieldName.Size = New System.Drawing.Size(236, 20)
        Me.txtYieldName.TabIndex = 1
        '
        'lblYieldName
        '
        Me.lblYieldName.AutoSize = True
        Me.lblYieldName.Location = New System.Drawing.Point(10, 13)
        Me.lblYieldName.Name = "lblYieldName"
        Me.lblYieldName.Size = New System.Drawing.Size(64, 13)
        Me.lblYieldName.TabIndex = 0
        Me.lblYieldName.Text = "Yield Name:"
        '
        'lblUtil
        '
        Me.lblUtil.AutoSize = True
        Me.lblUtil.Location = New System.Drawing.Point(403, 72)
        Me.lblUtil.Name = "lblUtil"
        Me.lblUtil.Size = New System.Drawing.Size(55, 13)
        Me.lblUtil.TabIndex = 8
        Me.lblUtil.Text = "Utiliz. (cm)"
        '
        'pnlCustom
        '
        Me.pnlCustom.Controls.Add(Me.lblFilename)
        Me.pnlCustom.Controls.Add(Me.cmdCustom)
        Me.pnlCustom.Controls.Add(Me.lsvCustom)
        Me.pnlCustom.Location = New System.Drawing.Point(929, 88)
        Me.pnlCustom.Name = "pnlCustom"
        Me.pnlCustom.Size = New System.Drawing.Size(458, 297)
        Me.pnlCustom.TabIndex = 14
        Me.pnlCustom.Visible = False
        '
        'lblFilename
        '
        Me.lblFilename.AutoSize = True
        Me.lblFilename.Location = New System.Drawing.Point(93, 12)
        Me.lblFilename.Name = "lblFilename"
        Me.lblFilename.Size = New System.Drawing.Size(54, 13)
        Me.lblFilename.TabIndex = 2
        Me.lblFilename.Text = "{filename}"
        '
        'cmdCustom
        '
        Me.cmdCustom.Location = New System.Drawing.Point(9, 7)
        Me.cmdCustom.Name = "cmdCustom"
        Me.cmdCustom.Size = New System.Drawing.Size(78, 23)
        Me.cmdCustom.TabIndex = 1
        Me.cmdCustom.Text = "Import"
        Me.cmdCustom.UseVisualStyleBackColor = True
        '
        'lsvCustom
        '
        Me.lsvCustom.FullRowSelect = True
        Me.lsvCustom.GridLines = True
        Me.lsvCustom.Location = New System.Drawing.Point(9, 35)
        Me.lsvCustom.Name = "lsvCustom"
        Me.lsvCustom.Size = New System.Drawing.Size(440, 253)
        Me.lsvCustom.TabIndex = 0
        Me.lsvCustom.UseCompatibleStateImageBehavior = False
        Me.lsvCustom.View = System.Windows.Forms.View.Details
        '
        'pnlTASS
        '
        Me.pnlTASS.Controls.Add(Me.lblTASS)
        Me.pnlTASS.Location = New System.Drawing.Point(1, 279)
        Me.pnlTASS.Name = "pnlTASS"
        Me.pnlTASS.Size = New System.Drawing.Size(458, 100)
        Me.pnlTASS.TabIndex = 15
        Me.pnlTASS.Visible = False
        '
        'lblTASS
        '
        Me.lblTASS.AutoSize = True
        Me.lblTASS.Location = New System.Drawing.Point(9, 12)
        Me.lblTASS.Name = "lblTASS"
        Me.lblTASS.Size = New System.Drawing.Size(113, 13)
        Me.lblTASS.TabIndex = 0
        Me.lblTASS.Text = "TASS (Future Feature)"
        '
        'lblCurrentStand
        '
        Me.lblCurrentStand.AutoSize = True
        Me.lblCurrentStand.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCurrentStand.Location = New System.Drawing.Point(10, 419)
        Me.lblCurrentStand.Name = "lblCurrentStand"
        Me.lblCurrentStand.Size = New System.Drawing.Size(123, 13)
        Me.lblCurrentStand.TabIndex = 16
        Me.lblCurrentStand.Text = "Current forest Site Index:"
        '
        'chkStandSpecific
        '
        Me.chkStandSpecific.AutoSize = True
        Me.chkStandSpecific.Location = New System.Drawing.Point(355, 12)
        Me.chkStandSpecific.Name = "chkStandSpecific"
        Me.chkStandSpecific.Size = New System.Drawing.Size(95, 17)
        Me.chkStandSpecific.TabIndex = 17
        Me.chkStandSpecific.Text = "Stand Specific"
        Me.chkStandSpecific.UseVisualStyleBackColor = True
        '
        'lblStandSpecific
        '
        Me.lblStandSpecific.AutoSize = True
        Me.lblStandSpecific.Location = New System.Drawing.Point(110, 12)
        Me.lblStandSpecific.Name = "lblStandSpecific"
        Me.lblStandSpecific.Size = New System.Drawing.Size(110, 13)
        Me.lblStandSpecific.TabIndex = 18
        Me.lblStandSpecific.Text = "092E012 102 (Future)"
        '
        'frmYield
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(462, 490)
        Me.Controls.Add(Me.lblStandSpecific)
        Me.Controls.Add(Me.chkStandSpecific)
        Me.Controls.Add(Me.lblCurrentStand)
        Me.Controls.Add(Me.pnlTASS)
        Me.Controls.Add(Me.pnlCustom)
        Me.Controls.Add(Me.lblUtil)
        Me.Controls.Add(Me.txtYieldName)
        Me.Controls.Add(Me.lblYieldName)
        Me.Controls.Add(Me.pnlNSR)
        Me.Controls.Add(Me.pnlNC)
        Me.Controls.Add(Me.chkImported)
        Me.Controls.Add(Me.lblinclude)
        Me.Controls.Add(Me.lblGW)
        Me.Controls.Add(Me.lblPerc)
        Me.Controls.Add(Me.lblSpec)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.lblYieldType)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmbYieldType)
        Me.Controls.Add(Me.pnlTIPSY)
        Me.Controls.Add(Me.pnlVDYP)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmYield"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmYield"
        Me.pnlVDYP.ResumeLayout(False)
        Me.pnlVDYP.PerformLayout()
        Me.pnlTIPSY.ResumeLayout(False)
        Me.pnlTIPSY.PerformLayout()
        Me.pnlNC.ResumeLayout(False)
        Me.pnlNC.PerformLayout()
        Me.pnlNSR.ResumeLayout(False)
        Me.pnlNSR.PerformLayout()
        Me.pnlCustom.ResumeLayout(False)
        Me.pnlCustom.PerformLayout()
        Me.pnlTASS.ResumeLayout(False)
        Me.pnlTASS.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtTPH As System.Windows.Forms.TextBox
    Friend WithEvents lblBasalArea As System.Windows.Forms.Label
    Friend WithEvents txtBasalArea As System.Windows.Forms.TextBox
    Friend WithEvents lblStemsHa As System.Windows.Forms.Label
    Friend WithEvents txtCC As System.Windows.Forms.TextBox
    Friend WithEvents lblCC As System.Windows.Forms.Label
    Friend WithEvents txtCTdens As System.Windows.Forms.TextBox
    Friend WithEvents cmbCTHt As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtDensity As System.Windows.Forms.TextBox
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents chkGW As System.Windows.Forms.CheckBox
    Friend WithEvents chkFert As System.Windows.Forms.CheckBox
    Friend WithEvents txtPCT As System.Windows.Forms.TextBox
    Friend WithEvents chkCT As System.Windows.Forms.CheckBox
    Friend WithEvents chkPCT As System.Windows.Forms.CheckBox
    Friend WithEvents cmbPNC As System.Windows.Forms.ComboBox
    Friend WithEvents lblYieldType As System.Windows.Forms.Label
    Friend WithEvents cmbYieldType As System.Windows.Forms.ComboBox
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents pnlVDYP As System.Windows.Forms.Panel
    Friend WithEvents pnlTIPSY As System.Windows.Forms.Panel
    Friend WithEvents txtFert As System.Windows.Forms.TextBox
    Friend WithEvents lblCTDens As System.Windows.Forms.Label
    Friend WithEvents lblFert As System.Windows.Forms.Label
    Friend WithEvents lblCTHt As System.Windows.Forms.Label
    Friend WithEvents lblPCT As System.Windows.Forms.Label
    Friend WithEvents lblSpec As System.Windows.Forms.Label
    Friend WithEvents lblPerc As System.Windows.Forms.Label
    Friend WithEvents lblGW As System.Windows.Forms.Label
    Friend WithEvents lblinclude As System.Windows.Forms.Label
    Friend WithEvents txtOAF2 As System.Windows.Forms.TextBox
    Friend WithEvents lblOAF2 As System.Windows.Forms.Label
    Friend WithEvents txtOAF1 As System.Windows.Forms.TextBox
    Friend WithEvents lblOAF1 As System.Windows.Forms.Label
    Friend WithEvents chkImported As System.Windows.Forms.CheckBox
    Friend WithEvents pnlNC As System.Windows.Forms.Panel
    Friend WithEvents txtNCharvin As System.Windows.Forms.TextBox
    Friend WithEvents lblNCharvin As System.Windows.Forms.Label
    Friend WithEvents pnlNSR As System.Windows.Forms.Panel
    Friend WithEvents lblNSR As System.Windows.Forms.Label
    Friend WithEvents txtNSRrestock As System.Windows.Forms.TextBox
    Friend WithEvents lblNSRrestock As System.Windows.Forms.Label
    Friend WithEvents txtNCdesc As System.Windows.Forms.TextBox
    Friend WithEvents lblNCdesc As System.Windows.Forms.Label
    Friend WithEvents txtNCht As System.Windows.Forms.TextBox
    Friend WithEvents lblNCht As System.Windows.Forms.Label
    Friend WithEvents txtNCdecid As System.Windows.Forms.TextBox
    Friend WithEvents lblNCdecid As System.Windows.Forms.Label
    Friend WithEvents txtNCvol As System.Windows.Forms.TextBox
    Friend WithEvents lblNCvol As System.Windows.Forms.Label
    Friend WithEvents txtYieldName As System.Windows.Forms.TextBox
    Friend WithEvents lblYieldName As System.Windows.Forms.Label
    Friend WithEvents txtVAF As System.Windows.Forms.TextBox
    Friend WithEvents lblVAF As System.Windows.Forms.Label
    Friend WithEvents cmbUtilization As System.Windows.Forms.ComboBox
    Friend WithEvents lblUtilization As System.Windows.Forms.Label
    Friend WithEvents lblUtil As System.Windows.Forms.Label
    Friend WithEvents optFIP As System.Windows.Forms.RadioButton
    Friend WithEvents optVRI As System.Windows.Forms.RadioButton
    Friend WithEvents lblRefHt As System.Windows.Forms.Label
    Friend WithEvents txtRefHeight As System.Windows.Forms.TextBox
    Friend WithEvents txtRefAge As System.Windows.Forms.TextBox
    Friend WithEvents lblRefAge As System.Windows.Forms.Label
    Friend WithEvents pnlCustom As System.Windows.Forms.Panel
    Friend WithEvents lsvCustom As System.Windows.Forms.ListView
    Friend WithEvents pnlTASS As System.Windows.Forms.Panel
    Friend WithEvents lblTASS As System.Windows.Forms.Label
    Friend WithEvents cmdCustom As System.Windows.Forms.Button
    Friend WithEvents lblFilename As System.Windows.Forms.Label
    Friend WithEvents lblCalcDens As System.Windows.Forms.Label
    Friend WithEvents lblCurrentStand As System.Windows.Forms.Label
    Friend WithEvents chkStandSpecific As System.Windows.Forms.CheckBox
    Friend WithEvents lblStandSpecific As System.Windows.Forms.Label
End Class
