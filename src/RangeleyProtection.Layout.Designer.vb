Partial Class RangeleyProtection
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RangeleyProtection))
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.tssMessage = New System.Windows.Forms.ToolStripStatusLabel()
        Me.btnApply = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.tbcProtection = New System.Windows.Forms.TabControl()
        Me.tabSummary = New System.Windows.Forms.TabPage()
        Me.grpVaux = New System.Windows.Forms.GroupBox()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.lblEnVauxUVFault = New System.Windows.Forms.Label()
        Me.lblEnVaux = New System.Windows.Forms.Label()
        Me.lblVauxUVOffThreshold = New System.Windows.Forms.Label()
        Me.lblVauxUVOnThreshold = New System.Windows.Forms.Label()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.lblL2OcpPhaseCurrentLimit = New System.Windows.Forms.Label()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.lblL1PhaseCurrentLimit = New System.Windows.Forms.Label()
        Me.lblL2PhaseCurrentLimit = New System.Windows.Forms.Label()
        Me.lblL2OcpOCPMode = New System.Windows.Forms.Label()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.lblL1OCPMode = New System.Windows.Forms.Label()
        Me.lblL2OCPMode = New System.Windows.Forms.Label()
        Me.lblL2OcpOCP = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.lblL1OCP = New System.Windows.Forms.Label()
        Me.lblL2OCP = New System.Windows.Forms.Label()
        Me.lblL2OcpICCMax = New System.Windows.Forms.Label()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.lblL1ICCMax = New System.Windows.Forms.Label()
        Me.lblL2ICCMax = New System.Windows.Forms.Label()
        Me.grpVinOVP = New System.Windows.Forms.GroupBox()
        Me.lblL2VinOvpResp = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.lblL1VinOVResp = New System.Windows.Forms.Label()
        Me.lblL2VinOVResp = New System.Windows.Forms.Label()
        Me.lblL2VinOvpThresh = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.lblL1VinOVThr = New System.Windows.Forms.Label()
        Me.lblL2VinOVThr = New System.Windows.Forms.Label()
        Me.grpVinUVP = New System.Windows.Forms.GroupBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.lblL2UVLOThresh = New System.Windows.Forms.Label()
        Me.lblL1UVHighThr = New System.Windows.Forms.Label()
        Me.lblL2UVLowThr = New System.Windows.Forms.Label()
        Me.lblEnVinUVP = New System.Windows.Forms.Label()
        Me.lblL2StartThresh = New System.Windows.Forms.Label()
        Me.lblL1UVLowThr = New System.Windows.Forms.Label()
        Me.lblL2UVHighThr = New System.Windows.Forms.Label()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.grpOTP = New System.Windows.Forms.GroupBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.lblL2OtpOTP = New System.Windows.Forms.Label()
        Me.lblL1OTP = New System.Windows.Forms.Label()
        Me.lblL2VRHOT = New System.Windows.Forms.Label()
        Me.lblL2VRHotHOT = New System.Windows.Forms.Label()
        Me.lblL1VRHOT = New System.Windows.Forms.Label()
        Me.lblL2OTP = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.grpVoutOVP = New System.Windows.Forms.GroupBox()
        Me.lblForceFixedOVP = New System.Windows.Forms.Label()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.lblL2EnRelativeOVP = New System.Windows.Forms.Label()
        Me.lblL2RelativeOVPThresh = New System.Windows.Forms.Label()
        Me.lblL1EnRelativeOVP = New System.Windows.Forms.Label()
        Me.lblL1RelativeOVPThresh = New System.Windows.Forms.Label()
        Me.lblL2OVPThresh = New System.Windows.Forms.Label()
        Me.lblL1OVPThresh = New System.Windows.Forms.Label()
        Me.lblFixedOVPThr = New System.Windows.Forms.Label()
        Me.lblL1OVPThr = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.lblL2OVPThr = New System.Windows.Forms.Label()
        Me.grpVoutUVP = New System.Windows.Forms.GroupBox()
        Me.lblL2EnRelativeUVP = New System.Windows.Forms.Label()
        Me.lblL2RelativeUVPThresh = New System.Windows.Forms.Label()
        Me.lblL1EnRelativeUVP = New System.Windows.Forms.Label()
        Me.lblL1RelativeUVPThresh = New System.Windows.Forms.Label()
        Me.lblL2UVPThresh = New System.Windows.Forms.Label()
        Me.lblL1UVPThresh = New System.Windows.Forms.Label()
        Me.lblL1UVPThr = New System.Windows.Forms.Label()
        Me.lblL2UVPThr = New System.Windows.Forms.Label()
        Me.tabVoutUVPOVP = New System.Windows.Forms.TabPage()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.PanelcboLoop1UvpThreshold = New System.Windows.Forms.Panel()
        Me.cboLoop1UvpThreshold = New System.Windows.Forms.ComboBox()
        Me.PanelcboLoop1ReltiveUVPThrEn = New System.Windows.Forms.Panel()
        Me.cboLoop1ReltiveUVPThrEn = New System.Windows.Forms.ComboBox()
        Me.PanelcboLoop2UvpThreshold = New System.Windows.Forms.Panel()
        Me.cboLoop2UvpThreshold = New System.Windows.Forms.ComboBox()
        Me.PanelcboLoop2ReltiveUVPThrEn = New System.Windows.Forms.Panel()
        Me.cboLoop2ReltiveUVPThrEn = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.lblL2UnderVoltProt = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.grpUvpAcLoad = New System.Windows.Forms.GroupBox()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.PanelcboFixedOVPThreshold = New System.Windows.Forms.Panel()
        Me.cboFixedOVPThreshold = New System.Windows.Forms.ComboBox()
        Me.PanelcboLoop2OvpThreshold = New System.Windows.Forms.Panel()
        Me.cboLoop2OvpThreshold = New System.Windows.Forms.ComboBox()
        Me.PanelcboLoop1OvpThreshold = New System.Windows.Forms.Panel()
        Me.cboLoop1OvpThreshold = New System.Windows.Forms.ComboBox()
        Me.PanelcboLoop2ReltiveOVPThrEn = New System.Windows.Forms.Panel()
        Me.cboLoop2ReltiveOVPThrEn = New System.Windows.Forms.ComboBox()
        Me.lblHsMosfet = New System.Windows.Forms.Label()
        Me.PanelcboLoop1ReltiveOVPThrEn = New System.Windows.Forms.Panel()
        Me.cboLoop1ReltiveOVPThrEn = New System.Windows.Forms.ComboBox()
        Me.chkEnFocedFixedOVP = New System.Windows.Forms.CheckBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblL2OverVoltProt = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.grpOVPForceFixedThreshold = New System.Windows.Forms.GroupBox()
        Me.grpOVPVbootGreaterThan1V = New System.Windows.Forms.GroupBox()
        Me.grpOVPVbootLessThan1V = New System.Windows.Forms.GroupBox()
        Me.tabVinOVPUVP = New System.Windows.Forms.TabPage()
        Me.grpLoop2Vin = New System.Windows.Forms.GroupBox()
        Me.PanelcboVin2OVResponse = New System.Windows.Forms.Panel()
        Me.cboVin2OVResponse = New System.Windows.Forms.ComboBox()
        Me.lblVin2OVFaultResponse = New System.Windows.Forms.Label()
        Me.lblVin2OVFaultLimit = New System.Windows.Forms.Label()
        Me.trkVin2OVFaultLimit = New System.Windows.Forms.TrackBar()
        Me.lblVin2On = New System.Windows.Forms.Label()
        Me.lblVin2Off = New System.Windows.Forms.Label()
        Me.trkVin2On = New System.Windows.Forms.TrackBar()
        Me.trkVin2Off = New System.Windows.Forms.TrackBar()
        Me.grpLoop1Vin = New System.Windows.Forms.GroupBox()
        Me.PanelcboVin1OVResponse = New System.Windows.Forms.Panel()
        Me.cboVin1OVResponse = New System.Windows.Forms.ComboBox()
        Me.lblVin1OVFaultResponse = New System.Windows.Forms.Label()
        Me.lblVin1OVFaultLimit = New System.Windows.Forms.Label()
        Me.trkVin1OVFaultLimit = New System.Windows.Forms.TrackBar()
        Me.lblVin1Off = New System.Windows.Forms.Label()
        Me.lblVin1On = New System.Windows.Forms.Label()
        Me.trkVin1On = New System.Windows.Forms.TrackBar()
        Me.trkVin1Off = New System.Windows.Forms.TrackBar()
        Me.chkVinEnableUVP = New System.Windows.Forms.CheckBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.tabOTP = New System.Windows.Forms.TabPage()
        Me.chkTsen2En = New System.Windows.Forms.CheckBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblLoop2MaxTemp = New System.Windows.Forms.Label()
        Me.lblLoop2OvtpThresh = New System.Windows.Forms.Label()
        Me.trkLoop2MaxTemp = New System.Windows.Forms.TrackBar()
        Me.trkLoop2OvtpThresh = New System.Windows.Forms.TrackBar()
        Me.lblLoop1MaxTemp = New System.Windows.Forms.Label()
        Me.lblLoop1OvtpThresh = New System.Windows.Forms.Label()
        Me.trkLoop1MaxTemp = New System.Windows.Forms.TrackBar()
        Me.trkLoop1OvtpThresh = New System.Windows.Forms.TrackBar()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.tabOCP = New System.Windows.Forms.TabPage()
        Me.grpLoop2OCP = New System.Windows.Forms.GroupBox()
        Me.PanelcboLoop2OCPMode = New System.Windows.Forms.Panel()
        Me.cboLoop2OCPMode = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.lblLoop2PhaseCurrentLimit = New System.Windows.Forms.Label()
        Me.nudLoop2PhaseCurrentLimit = New System.Windows.Forms.NumericUpDown()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblLoop2FastOCP = New System.Windows.Forms.Label()
        Me.nudLoop2OCP = New System.Windows.Forms.NumericUpDown()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.nudLoop2IccMax = New System.Windows.Forms.NumericUpDown()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.grpLoop1OCP = New System.Windows.Forms.GroupBox()
        Me.PanelcboLoop1OCPMode = New System.Windows.Forms.Panel()
        Me.cboLoop1OCPMode = New System.Windows.Forms.ComboBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.lblLoop1PhaseCurrentLimit = New System.Windows.Forms.Label()
        Me.nudLoop1PhaseCurrentLimit = New System.Windows.Forms.NumericUpDown()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.lblLoop1FastOCP = New System.Windows.Forms.Label()
        Me.nudLoop1OCP = New System.Windows.Forms.NumericUpDown()
        Me.Label545 = New System.Windows.Forms.Label()
        Me.nudLoop1IccMax = New System.Windows.Forms.NumericUpDown()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.tabVaux = New System.Windows.Forms.TabPage()
        Me.grpVauxUVFault = New System.Windows.Forms.GroupBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.chkEnVauxUVFault = New System.Windows.Forms.CheckBox()
        Me.nudVauxUVOnThr = New System.Windows.Forms.NumericUpDown()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.lblVauxUVOnThr = New System.Windows.Forms.Label()
        Me.lblVauxUVOffThr = New System.Windows.Forms.Label()
        Me.nudVauxUVOffThr = New System.Windows.Forms.NumericUpDown()
        Me.chkVauxEn = New System.Windows.Forms.CheckBox()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.epProtection = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.btnHelp = New System.Windows.Forms.Button()
        Me.StatusStrip1.SuspendLayout()
        Me.tbcProtection.SuspendLayout()
        Me.tabSummary.SuspendLayout()
        Me.grpVaux.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.grpVinOVP.SuspendLayout()
        Me.grpVinUVP.SuspendLayout()
        Me.grpOTP.SuspendLayout()
        Me.grpVoutOVP.SuspendLayout()
        Me.grpVoutUVP.SuspendLayout()
        Me.tabVoutUVPOVP.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.PanelcboLoop1UvpThreshold.SuspendLayout()
        Me.PanelcboLoop1ReltiveUVPThrEn.SuspendLayout()
        Me.PanelcboLoop2UvpThreshold.SuspendLayout()
        Me.PanelcboLoop2ReltiveUVPThrEn.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.PanelcboFixedOVPThreshold.SuspendLayout()
        Me.PanelcboLoop2OvpThreshold.SuspendLayout()
        Me.PanelcboLoop1OvpThreshold.SuspendLayout()
        Me.PanelcboLoop2ReltiveOVPThrEn.SuspendLayout()
        Me.PanelcboLoop1ReltiveOVPThrEn.SuspendLayout()
        Me.tabVinOVPUVP.SuspendLayout()
        Me.grpLoop2Vin.SuspendLayout()
        Me.PanelcboVin2OVResponse.SuspendLayout()
        CType(Me.trkVin2OVFaultLimit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trkVin2On, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trkVin2Off, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpLoop1Vin.SuspendLayout()
        Me.PanelcboVin1OVResponse.SuspendLayout()
        CType(Me.trkVin1OVFaultLimit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trkVin1On, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trkVin1Off, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabOTP.SuspendLayout()
        CType(Me.trkLoop2MaxTemp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trkLoop2OvtpThresh, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trkLoop1MaxTemp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trkLoop1OvtpThresh, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabOCP.SuspendLayout()
        Me.grpLoop2OCP.SuspendLayout()
        Me.PanelcboLoop2OCPMode.SuspendLayout()
        CType(Me.nudLoop2PhaseCurrentLimit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudLoop2OCP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudLoop2IccMax, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpLoop1OCP.SuspendLayout()
        Me.PanelcboLoop1OCPMode.SuspendLayout()
        CType(Me.nudLoop1PhaseCurrentLimit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudLoop1OCP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudLoop1IccMax, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabVaux.SuspendLayout()
        Me.grpVauxUVFault.SuspendLayout()
        CType(Me.nudVauxUVOnThr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudVauxUVOffThr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.epProtection, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tssMessage})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 556)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(589, 22)
        Me.StatusStrip1.TabIndex = 884
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'tssMessage
        '
        Me.tssMessage.AutoSize = False
        Me.tssMessage.Name = "tssMessage"
        Me.tssMessage.Size = New System.Drawing.Size(560, 17)
        Me.tssMessage.Text = "Ready"
        Me.tssMessage.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnApply
        '
        Me.btnApply.Location = New System.Drawing.Point(368, 522)
        Me.btnApply.Name = "btnApply"
        Me.btnApply.Size = New System.Drawing.Size(75, 23)
        Me.btnApply.TabIndex = 883
        Me.btnApply.Text = "Apply"
        Me.btnApply.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(257, 522)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 882
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(139, 522)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 881
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'tbcProtection
        '
        Me.tbcProtection.Controls.Add(Me.tabSummary)
        Me.tbcProtection.Controls.Add(Me.tabVoutUVPOVP)
        Me.tbcProtection.Controls.Add(Me.tabVinOVPUVP)
        Me.tbcProtection.Controls.Add(Me.tabOTP)
        Me.tbcProtection.Controls.Add(Me.tabOCP)
        Me.tbcProtection.Controls.Add(Me.tabVaux)
        Me.tbcProtection.Location = New System.Drawing.Point(6, 3)
        Me.tbcProtection.Name = "tbcProtection"
        Me.tbcProtection.SelectedIndex = 0
        Me.tbcProtection.Size = New System.Drawing.Size(580, 506)
        Me.tbcProtection.TabIndex = 885
        '
        'tabSummary
        '
        Me.tabSummary.Controls.Add(Me.grpVaux)
        Me.tabSummary.Controls.Add(Me.GroupBox2)
        Me.tabSummary.Controls.Add(Me.grpVinOVP)
        Me.tabSummary.Controls.Add(Me.grpVinUVP)
        Me.tabSummary.Controls.Add(Me.grpOTP)
        Me.tabSummary.Controls.Add(Me.grpVoutOVP)
        Me.tabSummary.Controls.Add(Me.grpVoutUVP)
        Me.tabSummary.Location = New System.Drawing.Point(4, 22)
        Me.tabSummary.Name = "tabSummary"
        Me.tabSummary.Size = New System.Drawing.Size(572, 480)
        Me.tabSummary.TabIndex = 5
        Me.tabSummary.Text = "Summary"
        Me.tabSummary.UseVisualStyleBackColor = True
        '
        'grpVaux
        '
        Me.grpVaux.Controls.Add(Me.Label48)
        Me.grpVaux.Controls.Add(Me.Label49)
        Me.grpVaux.Controls.Add(Me.lblEnVauxUVFault)
        Me.grpVaux.Controls.Add(Me.lblEnVaux)
        Me.grpVaux.Controls.Add(Me.lblVauxUVOffThreshold)
        Me.grpVaux.Controls.Add(Me.lblVauxUVOnThreshold)
        Me.grpVaux.Controls.Add(Me.Label58)
        Me.grpVaux.Controls.Add(Me.Label59)
        Me.grpVaux.Location = New System.Drawing.Point(284, 231)
        Me.grpVaux.Name = "grpVaux"
        Me.grpVaux.Size = New System.Drawing.Size(220, 110)
        Me.grpVaux.TabIndex = 781
        Me.grpVaux.TabStop = False
        Me.grpVaux.Text = "Vaux"
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label48.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label48.Location = New System.Drawing.Point(8, 78)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(135, 15)
        Me.Label48.TabIndex = 767
        Me.Label48.Text = "Vaux UV Off Threshold :"
        Me.Label48.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label49.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label49.Location = New System.Drawing.Point(8, 56)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(136, 15)
        Me.Label49.TabIndex = 769
        Me.Label49.Text = "Vaux UV On Threshold :"
        Me.Label49.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblEnVauxUVFault
        '
        Me.lblEnVauxUVFault.AutoSize = True
        Me.lblEnVauxUVFault.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEnVauxUVFault.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblEnVauxUVFault.Location = New System.Drawing.Point(150, 35)
        Me.lblEnVauxUVFault.Name = "lblEnVauxUVFault"
        Me.lblEnVauxUVFault.Size = New System.Drawing.Size(53, 15)
        Me.lblEnVauxUVFault.TabIndex = 766
        Me.lblEnVauxUVFault.Text = "Enabled"
        Me.lblEnVauxUVFault.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblEnVaux
        '
        Me.lblEnVaux.AutoSize = True
        Me.lblEnVaux.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEnVaux.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblEnVaux.Location = New System.Drawing.Point(48, 16)
        Me.lblEnVaux.Name = "lblEnVaux"
        Me.lblEnVaux.Size = New System.Drawing.Size(53, 15)
        Me.lblEnVaux.TabIndex = 764
        Me.lblEnVaux.Text = "Enabled"
        Me.lblEnVaux.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblVauxUVOffThreshold
        '
        Me.lblVauxUVOffThreshold.AutoSize = True
        Me.lblVauxUVOffThreshold.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVauxUVOffThreshold.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblVauxUVOffThreshold.Location = New System.Drawing.Point(142, 78)
        Me.lblVauxUVOffThreshold.Name = "lblVauxUVOffThreshold"
        Me.lblVauxUVOffThreshold.Size = New System.Drawing.Size(31, 15)
        Me.lblVauxUVOffThreshold.TabIndex = 768
        Me.lblVauxUVOffThreshold.Text = "12 V"
        Me.lblVauxUVOffThreshold.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblVauxUVOnThreshold
        '
        Me.lblVauxUVOnThreshold.AutoSize = True
        Me.lblVauxUVOnThreshold.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVauxUVOnThreshold.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblVauxUVOnThreshold.Location = New System.Drawing.Point(142, 56)
        Me.lblVauxUVOnThreshold.Name = "lblVauxUVOnThreshold"
        Me.lblVauxUVOnThreshold.Size = New System.Drawing.Size(31, 15)
        Me.lblVauxUVOnThreshold.TabIndex = 770
        Me.lblVauxUVOnThreshold.Text = "12 V"
        Me.lblVauxUVOnThreshold.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label58.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label58.Location = New System.Drawing.Point(8, 16)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(40, 15)
        Me.Label58.TabIndex = 763
        Me.Label58.Text = "Vaux: "
        Me.Label58.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label59.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label59.Location = New System.Drawing.Point(8, 35)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(147, 15)
        Me.Label59.TabIndex = 765
        Me.Label59.Text = "Vaux UV Fault Protection: "
        Me.Label59.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lblL2OcpPhaseCurrentLimit)
        Me.GroupBox2.Controls.Add(Me.Label43)
        Me.GroupBox2.Controls.Add(Me.lblL1PhaseCurrentLimit)
        Me.GroupBox2.Controls.Add(Me.lblL2PhaseCurrentLimit)
        Me.GroupBox2.Controls.Add(Me.lblL2OcpOCPMode)
        Me.GroupBox2.Controls.Add(Me.Label51)
        Me.GroupBox2.Controls.Add(Me.lblL1OCPMode)
        Me.GroupBox2.Controls.Add(Me.lblL2OCPMode)
        Me.GroupBox2.Controls.Add(Me.lblL2OcpOCP)
        Me.GroupBox2.Controls.Add(Me.Label22)
        Me.GroupBox2.Controls.Add(Me.lblL1OCP)
        Me.GroupBox2.Controls.Add(Me.lblL2OCP)
        Me.GroupBox2.Controls.Add(Me.lblL2OcpICCMax)
        Me.GroupBox2.Controls.Add(Me.Label47)
        Me.GroupBox2.Controls.Add(Me.lblL1ICCMax)
        Me.GroupBox2.Controls.Add(Me.lblL2ICCMax)
        Me.GroupBox2.Location = New System.Drawing.Point(284, 80)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(268, 145)
        Me.GroupBox2.TabIndex = 783
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "OCP"
        '
        'lblL2OcpPhaseCurrentLimit
        '
        Me.lblL2OcpPhaseCurrentLimit.AutoSize = True
        Me.lblL2OcpPhaseCurrentLimit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblL2OcpPhaseCurrentLimit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblL2OcpPhaseCurrentLimit.Location = New System.Drawing.Point(7, 119)
        Me.lblL2OcpPhaseCurrentLimit.Name = "lblL2OcpPhaseCurrentLimit"
        Me.lblL2OcpPhaseCurrentLimit.Size = New System.Drawing.Size(138, 15)
        Me.lblL2OcpPhaseCurrentLimit.TabIndex = 765
        Me.lblL2OcpPhaseCurrentLimit.Text = "L2 Phase Current Limit :"
        Me.lblL2OcpPhaseCurrentLimit.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label43.Location = New System.Drawing.Point(7, 99)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(138, 15)
        Me.Label43.TabIndex = 763
        Me.Label43.Text = "L1 Phase Current Limit :"
        Me.Label43.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblL1PhaseCurrentLimit
        '
        Me.lblL1PhaseCurrentLimit.AutoSize = True
        Me.lblL1PhaseCurrentLimit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblL1PhaseCurrentLimit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblL1PhaseCurrentLimit.Location = New System.Drawing.Point(151, 99)
        Me.lblL1PhaseCurrentLimit.Name = "lblL1PhaseCurrentLimit"
        Me.lblL1PhaseCurrentLimit.Size = New System.Drawing.Size(38, 15)
        Me.lblL1PhaseCurrentLimit.TabIndex = 764
        Me.lblL1PhaseCurrentLimit.Text = "100 A"
        Me.lblL1PhaseCurrentLimit.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblL2PhaseCurrentLimit
        '
        Me.lblL2PhaseCurrentLimit.AutoSize = True
        Me.lblL2PhaseCurrentLimit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblL2PhaseCurrentLimit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblL2PhaseCurrentLimit.Location = New System.Drawing.Point(151, 119)
        Me.lblL2PhaseCurrentLimit.Name = "lblL2PhaseCurrentLimit"
        Me.lblL2PhaseCurrentLimit.Size = New System.Drawing.Size(38, 15)
        Me.lblL2PhaseCurrentLimit.TabIndex = 766
        Me.lblL2PhaseCurrentLimit.Text = "100 A"
        Me.lblL2PhaseCurrentLimit.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblL2OcpOCPMode
        '
        Me.lblL2OcpOCPMode.AutoSize = True
        Me.lblL2OcpOCPMode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblL2OcpOCPMode.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblL2OcpOCPMode.Location = New System.Drawing.Point(7, 79)
        Me.lblL2OcpOCPMode.Name = "lblL2OcpOCPMode"
        Me.lblL2OcpOCPMode.Size = New System.Drawing.Size(90, 15)
        Me.lblL2OcpOCPMode.TabIndex = 761
        Me.lblL2OcpOCPMode.Text = "L2 OCP Mode :"
        Me.lblL2OcpOCPMode.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label51.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label51.Location = New System.Drawing.Point(7, 58)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(90, 15)
        Me.Label51.TabIndex = 759
        Me.Label51.Text = "L1 OCP Mode :"
        Me.Label51.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblL1OCPMode
        '
        Me.lblL1OCPMode.AutoSize = True
        Me.lblL1OCPMode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblL1OCPMode.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblL1OCPMode.Location = New System.Drawing.Point(94, 58)
        Me.lblL1OCPMode.Name = "lblL1OCPMode"
        Me.lblL1OCPMode.Size = New System.Drawing.Size(62, 15)
        Me.lblL1OCPMode.TabIndex = 760
        Me.lblL1OCPMode.Text = "Shutdown"
        Me.lblL1OCPMode.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblL2OCPMode
        '
        Me.lblL2OCPMode.AutoSize = True
        Me.lblL2OCPMode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblL2OCPMode.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblL2OCPMode.Location = New System.Drawing.Point(94, 79)
        Me.lblL2OCPMode.Name = "lblL2OCPMode"
        Me.lblL2OCPMode.Size = New System.Drawing.Size(62, 15)
        Me.lblL2OCPMode.TabIndex = 762
        Me.lblL2OCPMode.Text = "Shutdown"
        Me.lblL2OCPMode.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblL2OcpOCP
        '
        Me.lblL2OcpOCP.AutoSize = True
        Me.lblL2OcpOCP.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblL2OcpOCP.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblL2OcpOCP.Location = New System.Drawing.Point(152, 39)
        Me.lblL2OcpOCP.Name = "lblL2OcpOCP"
        Me.lblL2OcpOCP.Size = New System.Drawing.Size(55, 15)
        Me.lblL2OcpOCP.TabIndex = 757
        Me.lblL2OcpOCP.Text = "L2 OCP :"
        Me.lblL2OcpOCP.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label22.Location = New System.Drawing.Point(151, 19)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(55, 15)
        Me.Label22.TabIndex = 755
        Me.Label22.Text = "L1 OCP :"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblL1OCP
        '
        Me.lblL1OCP.AutoSize = True
        Me.lblL1OCP.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblL1OCP.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblL1OCP.Location = New System.Drawing.Point(203, 19)
        Me.lblL1OCP.Name = "lblL1OCP"
        Me.lblL1OCP.Size = New System.Drawing.Size(38, 15)
        Me.lblL1OCP.TabIndex = 756
        Me.lblL1OCP.Text = "100 A"
        Me.lblL1OCP.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblL2OCP
        '
        Me.lblL2OCP.AutoSize = True
        Me.lblL2OCP.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblL2OCP.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblL2OCP.Location = New System.Drawing.Point(204, 39)
        Me.lblL2OCP.Name = "lblL2OCP"
        Me.lblL2OCP.Size = New System.Drawing.Size(38, 15)
        Me.lblL2OCP.TabIndex = 758
        Me.lblL2OCP.Text = "100 A"
        Me.lblL2OCP.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblL2OcpICCMax
        '
        Me.lblL2OcpICCMax.AutoSize = True
        Me.lblL2OcpICCMax.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblL2OcpICCMax.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblL2OcpICCMax.Location = New System.Drawing.Point(7, 36)
        Me.lblL2OcpICCMax.Name = "lblL2OcpICCMax"
        Me.lblL2OcpICCMax.Size = New System.Drawing.Size(78, 15)
        Me.lblL2OcpICCMax.TabIndex = 753
        Me.lblL2OcpICCMax.Text = "L2 ICC MAX :"
        Me.lblL2OcpICCMax.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label47.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label47.Location = New System.Drawing.Point(7, 15)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(78, 15)
        Me.Label47.TabIndex = 751
        Me.Label47.Text = "L1 ICC MAX :"
        Me.Label47.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblL1ICCMax
        '
        Me.lblL1ICCMax.AutoSize = True
        Me.lblL1ICCMax.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblL1ICCMax.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblL1ICCMax.Location = New System.Drawing.Point(82, 15)
        Me.lblL1ICCMax.Name = "lblL1ICCMax"
        Me.lblL1ICCMax.Size = New System.Drawing.Size(38, 15)
        Me.lblL1ICCMax.TabIndex = 752
        Me.lblL1ICCMax.Text = "100 A"
        Me.lblL1ICCMax.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblL2ICCMax
        '
        Me.lblL2ICCMax.AutoSize = True
        Me.lblL2ICCMax.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblL2ICCMax.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblL2ICCMax.Location = New System.Drawing.Point(83, 38)
        Me.lblL2ICCMax.Name = "lblL2ICCMax"
        Me.lblL2ICCMax.Size = New System.Drawing.Size(38, 15)
        Me.lblL2ICCMax.TabIndex = 754
        Me.lblL2ICCMax.Text = "100 A"
        Me.lblL2ICCMax.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'grpVinOVP
        '
        Me.grpVinOVP.Controls.Add(Me.lblL2VinOvpResp)
        Me.grpVinOVP.Controls.Add(Me.Label42)
        Me.grpVinOVP.Controls.Add(Me.lblL1VinOVResp)
        Me.grpVinOVP.Controls.Add(Me.lblL2VinOVResp)
        Me.grpVinOVP.Controls.Add(Me.lblL2VinOvpThresh)
        Me.grpVinOVP.Controls.Add(Me.Label38)
        Me.grpVinOVP.Controls.Add(Me.lblL1VinOVThr)
        Me.grpVinOVP.Controls.Add(Me.lblL2VinOVThr)
        Me.grpVinOVP.Location = New System.Drawing.Point(22, 347)
        Me.grpVinOVP.Name = "grpVinOVP"
        Me.grpVinOVP.Size = New System.Drawing.Size(199, 100)
        Me.grpVinOVP.TabIndex = 782
        Me.grpVinOVP.TabStop = False
        Me.grpVinOVP.Text = "Vin OVP"
        '
        'lblL2VinOvpResp
        '
        Me.lblL2VinOvpResp.AutoSize = True
        Me.lblL2VinOvpResp.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblL2VinOvpResp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblL2VinOvpResp.Location = New System.Drawing.Point(8, 79)
        Me.lblL2VinOvpResp.Name = "lblL2VinOvpResp"
        Me.lblL2VinOvpResp.Size = New System.Drawing.Size(113, 15)
        Me.lblL2VinOvpResp.TabIndex = 757
        Me.lblL2VinOvpResp.Text = "L2 OVP Response :"
        Me.lblL2VinOvpResp.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label42.Location = New System.Drawing.Point(8, 61)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(113, 15)
        Me.Label42.TabIndex = 755
        Me.Label42.Text = "L1 OVP Response :"
        Me.Label42.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblL1VinOVResp
        '
        Me.lblL1VinOVResp.AutoSize = True
        Me.lblL1VinOVResp.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblL1VinOVResp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblL1VinOVResp.Location = New System.Drawing.Point(118, 61)
        Me.lblL1VinOVResp.Name = "lblL1VinOVResp"
        Me.lblL1VinOVResp.Size = New System.Drawing.Size(62, 15)
        Me.lblL1VinOVResp.TabIndex = 756
        Me.lblL1VinOVResp.Text = "Shutdown"
        Me.lblL1VinOVResp.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblL2VinOVResp
        '
        Me.lblL2VinOVResp.AutoSize = True
        Me.lblL2VinOVResp.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblL2VinOVResp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblL2VinOVResp.Location = New System.Drawing.Point(118, 79)
        Me.lblL2VinOVResp.Name = "lblL2VinOVResp"
        Me.lblL2VinOVResp.Size = New System.Drawing.Size(62, 15)
        Me.lblL2VinOVResp.TabIndex = 758
        Me.lblL2VinOVResp.Text = "Shutdown"
        Me.lblL2VinOVResp.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblL2VinOvpThresh
        '
        Me.lblL2VinOvpThresh.AutoSize = True
        Me.lblL2VinOvpThresh.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblL2VinOvpThresh.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblL2VinOvpThresh.Location = New System.Drawing.Point(8, 41)
        Me.lblL2VinOvpThresh.Name = "lblL2VinOvpThresh"
        Me.lblL2VinOvpThresh.Size = New System.Drawing.Size(112, 15)
        Me.lblL2VinOvpThresh.TabIndex = 753
        Me.lblL2VinOvpThresh.Text = "L2 OVP Threshold :"
        Me.lblL2VinOvpThresh.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label38.Location = New System.Drawing.Point(8, 21)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(112, 15)
        Me.Label38.TabIndex = 751
        Me.Label38.Text = "L1 OVP Threshold :"
        Me.Label38.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblL1VinOVThr
        '
        Me.lblL1VinOVThr.AutoSize = True
        Me.lblL1VinOVThr.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblL1VinOVThr.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblL1VinOVThr.Location = New System.Drawing.Point(117, 22)
        Me.lblL1VinOVThr.Name = "lblL1VinOVThr"
        Me.lblL1VinOVThr.Size = New System.Drawing.Size(42, 15)
        Me.lblL1VinOVThr.TabIndex = 752
        Me.lblL1VinOVThr.Text = "50 mV"
        Me.lblL1VinOVThr.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblL2VinOVThr
        '
        Me.lblL2VinOVThr.AutoSize = True
        Me.lblL2VinOVThr.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblL2VinOVThr.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblL2VinOVThr.Location = New System.Drawing.Point(117, 42)
        Me.lblL2VinOVThr.Name = "lblL2VinOVThr"
        Me.lblL2VinOVThr.Size = New System.Drawing.Size(42, 15)
        Me.lblL2VinOVThr.TabIndex = 754
        Me.lblL2VinOVThr.Text = "50 mV"
        Me.lblL2VinOVThr.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'grpVinUVP
        '
        Me.grpVinUVP.Controls.Add(Me.Label31)
        Me.grpVinUVP.Controls.Add(Me.lblL2UVLOThresh)
        Me.grpVinUVP.Controls.Add(Me.lblL1UVHighThr)
        Me.grpVinUVP.Controls.Add(Me.lblL2UVLowThr)
        Me.grpVinUVP.Controls.Add(Me.lblEnVinUVP)
        Me.grpVinUVP.Controls.Add(Me.lblL2StartThresh)
        Me.grpVinUVP.Controls.Add(Me.lblL1UVLowThr)
        Me.grpVinUVP.Controls.Add(Me.lblL2UVHighThr)
        Me.grpVinUVP.Controls.Add(Me.Label44)
        Me.grpVinUVP.Controls.Add(Me.Label45)
        Me.grpVinUVP.Location = New System.Drawing.Point(22, 231)
        Me.grpVinUVP.Name = "grpVinUVP"
        Me.grpVinUVP.Size = New System.Drawing.Size(199, 110)
        Me.grpVinUVP.TabIndex = 780
        Me.grpVinUVP.TabStop = False
        Me.grpVinUVP.Text = "Vin UVP"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label31.Location = New System.Drawing.Point(15, 70)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(113, 15)
        Me.Label31.TabIndex = 767
        Me.Label31.Text = "L1 Start Threshold :"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblL2UVLOThresh
        '
        Me.lblL2UVLOThresh.AutoSize = True
        Me.lblL2UVLOThresh.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblL2UVLOThresh.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblL2UVLOThresh.Location = New System.Drawing.Point(8, 50)
        Me.lblL2UVLOThresh.Name = "lblL2UVLOThresh"
        Me.lblL2UVLOThresh.Size = New System.Drawing.Size(120, 15)
        Me.lblL2UVLOThresh.TabIndex = 769
        Me.lblL2UVLOThresh.Text = "L2 UVLO Threshold :"
        Me.lblL2UVLOThresh.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblL1UVHighThr
        '
        Me.lblL1UVHighThr.AutoSize = True
        Me.lblL1UVHighThr.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblL1UVHighThr.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblL1UVHighThr.Location = New System.Drawing.Point(128, 32)
        Me.lblL1UVHighThr.Name = "lblL1UVHighThr"
        Me.lblL1UVHighThr.Size = New System.Drawing.Size(31, 15)
        Me.lblL1UVHighThr.TabIndex = 766
        Me.lblL1UVHighThr.Text = "12 V"
        Me.lblL1UVHighThr.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblL2UVLowThr
        '
        Me.lblL2UVLowThr.AutoSize = True
        Me.lblL2UVLowThr.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblL2UVLowThr.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblL2UVLowThr.Location = New System.Drawing.Point(128, 89)
        Me.lblL2UVLowThr.Name = "lblL2UVLowThr"
        Me.lblL2UVLowThr.Size = New System.Drawing.Size(31, 15)
        Me.lblL2UVLowThr.TabIndex = 772
        Me.lblL2UVLowThr.Text = "12 V"
        Me.lblL2UVLowThr.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblEnVinUVP
        '
        Me.lblEnVinUVP.AutoSize = True
        Me.lblEnVinUVP.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEnVinUVP.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblEnVinUVP.Location = New System.Drawing.Point(74, 16)
        Me.lblEnVinUVP.Name = "lblEnVinUVP"
        Me.lblEnVinUVP.Size = New System.Drawing.Size(53, 15)
        Me.lblEnVinUVP.TabIndex = 764
        Me.lblEnVinUVP.Text = "Enabled"
        Me.lblEnVinUVP.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblL2StartThresh
        '
        Me.lblL2StartThresh.AutoSize = True
        Me.lblL2StartThresh.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblL2StartThresh.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblL2StartThresh.Location = New System.Drawing.Point(15, 89)
        Me.lblL2StartThresh.Name = "lblL2StartThresh"
        Me.lblL2StartThresh.Size = New System.Drawing.Size(113, 15)
        Me.lblL2StartThresh.TabIndex = 771
        Me.lblL2StartThresh.Text = "L2 Start Threshold :"
        Me.lblL2StartThresh.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblL1UVLowThr
        '
        Me.lblL1UVLowThr.AutoSize = True
        Me.lblL1UVLowThr.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblL1UVLowThr.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblL1UVLowThr.Location = New System.Drawing.Point(128, 70)
        Me.lblL1UVLowThr.Name = "lblL1UVLowThr"
        Me.lblL1UVLowThr.Size = New System.Drawing.Size(31, 15)
        Me.lblL1UVLowThr.TabIndex = 768
        Me.lblL1UVLowThr.Text = "12 V"
        Me.lblL1UVLowThr.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblL2UVHighThr
        '
        Me.lblL2UVHighThr.AutoSize = True
        Me.lblL2UVHighThr.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblL2UVHighThr.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblL2UVHighThr.Location = New System.Drawing.Point(128, 50)
        Me.lblL2UVHighThr.Name = "lblL2UVHighThr"
        Me.lblL2UVHighThr.Size = New System.Drawing.Size(31, 15)
        Me.lblL2UVHighThr.TabIndex = 770
        Me.lblL2UVHighThr.Text = "12 V"
        Me.lblL2UVHighThr.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label44.Location = New System.Drawing.Point(11, 16)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(57, 15)
        Me.Label44.TabIndex = 763
        Me.Label44.Text = "Vin UVP :"
        Me.Label44.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label45.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label45.Location = New System.Drawing.Point(8, 32)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(120, 15)
        Me.Label45.TabIndex = 765
        Me.Label45.Text = "L1 UVLO Threshold :"
        Me.Label45.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'grpOTP
        '
        Me.grpOTP.Controls.Add(Me.Label35)
        Me.grpOTP.Controls.Add(Me.lblL2OtpOTP)
        Me.grpOTP.Controls.Add(Me.lblL1OTP)
        Me.grpOTP.Controls.Add(Me.lblL2VRHOT)
        Me.grpOTP.Controls.Add(Me.lblL2VRHotHOT)
        Me.grpOTP.Controls.Add(Me.lblL1VRHOT)
        Me.grpOTP.Controls.Add(Me.lblL2OTP)
        Me.grpOTP.Controls.Add(Me.Label27)
        Me.grpOTP.Location = New System.Drawing.Point(284, 13)
        Me.grpOTP.Name = "grpOTP"
        Me.grpOTP.Size = New System.Drawing.Size(268, 61)
        Me.grpOTP.TabIndex = 779
        Me.grpOTP.TabStop = False
        Me.grpOTP.Text = "OTP"
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label35.Location = New System.Drawing.Point(151, 18)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(71, 15)
        Me.Label35.TabIndex = 767
        Me.Label35.Text = "L1 VRHOT :"
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblL2OtpOTP
        '
        Me.lblL2OtpOTP.AutoSize = True
        Me.lblL2OtpOTP.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblL2OtpOTP.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblL2OtpOTP.Location = New System.Drawing.Point(6, 38)
        Me.lblL2OtpOTP.Name = "lblL2OtpOTP"
        Me.lblL2OtpOTP.Size = New System.Drawing.Size(54, 15)
        Me.lblL2OtpOTP.TabIndex = 769
        Me.lblL2OtpOTP.Text = "L2 OTP :"
        Me.lblL2OtpOTP.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblL1OTP
        '
        Me.lblL1OTP.AutoSize = True
        Me.lblL1OTP.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblL1OTP.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblL1OTP.Location = New System.Drawing.Point(62, 19)
        Me.lblL1OTP.Name = "lblL1OTP"
        Me.lblL1OTP.Size = New System.Drawing.Size(32, 15)
        Me.lblL1OTP.TabIndex = 766
        Me.lblL1OTP.Text = "64 C"
        Me.lblL1OTP.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblL2VRHOT
        '
        Me.lblL2VRHOT.AutoSize = True
        Me.lblL2VRHOT.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblL2VRHOT.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblL2VRHOT.Location = New System.Drawing.Point(222, 38)
        Me.lblL2VRHOT.Name = "lblL2VRHOT"
        Me.lblL2VRHOT.Size = New System.Drawing.Size(32, 15)
        Me.lblL2VRHOT.TabIndex = 772
        Me.lblL2VRHOT.Text = "64 C"
        Me.lblL2VRHOT.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblL2VRHotHOT
        '
        Me.lblL2VRHotHOT.AutoSize = True
        Me.lblL2VRHotHOT.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblL2VRHotHOT.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblL2VRHotHOT.Location = New System.Drawing.Point(151, 38)
        Me.lblL2VRHotHOT.Name = "lblL2VRHotHOT"
        Me.lblL2VRHotHOT.Size = New System.Drawing.Size(71, 15)
        Me.lblL2VRHotHOT.TabIndex = 771
        Me.lblL2VRHotHOT.Text = "L2 VRHOT :"
        Me.lblL2VRHotHOT.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblL1VRHOT
        '
        Me.lblL1VRHOT.AutoSize = True
        Me.lblL1VRHOT.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblL1VRHOT.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblL1VRHOT.Location = New System.Drawing.Point(222, 18)
        Me.lblL1VRHOT.Name = "lblL1VRHOT"
        Me.lblL1VRHOT.Size = New System.Drawing.Size(32, 15)
        Me.lblL1VRHOT.TabIndex = 768
        Me.lblL1VRHOT.Text = "64 C"
        Me.lblL1VRHOT.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblL2OTP
        '
        Me.lblL2OTP.AutoSize = True
        Me.lblL2OTP.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblL2OTP.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblL2OTP.Location = New System.Drawing.Point(61, 38)
        Me.lblL2OTP.Name = "lblL2OTP"
        Me.lblL2OTP.Size = New System.Drawing.Size(32, 15)
        Me.lblL2OTP.TabIndex = 770
        Me.lblL2OTP.Text = "64 C"
        Me.lblL2OTP.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label27.Location = New System.Drawing.Point(7, 18)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(54, 15)
        Me.Label27.TabIndex = 765
        Me.Label27.Text = "L1 OTP :"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'grpVoutOVP
        '
        Me.grpVoutOVP.Controls.Add(Me.lblForceFixedOVP)
        Me.grpVoutOVP.Controls.Add(Me.Label56)
        Me.grpVoutOVP.Controls.Add(Me.lblL2EnRelativeOVP)
        Me.grpVoutOVP.Controls.Add(Me.lblL2RelativeOVPThresh)
        Me.grpVoutOVP.Controls.Add(Me.lblL1EnRelativeOVP)
        Me.grpVoutOVP.Controls.Add(Me.lblL1RelativeOVPThresh)
        Me.grpVoutOVP.Controls.Add(Me.lblL2OVPThresh)
        Me.grpVoutOVP.Controls.Add(Me.lblL1OVPThresh)
        Me.grpVoutOVP.Controls.Add(Me.lblFixedOVPThr)
        Me.grpVoutOVP.Controls.Add(Me.lblL1OVPThr)
        Me.grpVoutOVP.Controls.Add(Me.Label33)
        Me.grpVoutOVP.Controls.Add(Me.lblL2OVPThr)
        Me.grpVoutOVP.Location = New System.Drawing.Point(17, 116)
        Me.grpVoutOVP.Name = "grpVoutOVP"
        Me.grpVoutOVP.Size = New System.Drawing.Size(232, 109)
        Me.grpVoutOVP.TabIndex = 778
        Me.grpVoutOVP.TabStop = False
        Me.grpVoutOVP.Text = "Vout OVP"
        '
        'lblForceFixedOVP
        '
        Me.lblForceFixedOVP.AutoSize = True
        Me.lblForceFixedOVP.BackColor = System.Drawing.Color.YellowGreen
        Me.lblForceFixedOVP.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblForceFixedOVP.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblForceFixedOVP.Location = New System.Drawing.Point(128, 85)
        Me.lblForceFixedOVP.Name = "lblForceFixedOVP"
        Me.lblForceFixedOVP.Size = New System.Drawing.Size(53, 15)
        Me.lblForceFixedOVP.TabIndex = 766
        Me.lblForceFixedOVP.Text = "Enabled"
        Me.lblForceFixedOVP.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblForceFixedOVP.Visible = False
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label56.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label56.Location = New System.Drawing.Point(33, 85)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(97, 15)
        Me.Label56.TabIndex = 765
        Me.Label56.Text = "Force fixed OVP:"
        Me.Label56.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label56.Visible = False
        '
        'lblL2EnRelativeOVP
        '
        Me.lblL2EnRelativeOVP.AutoSize = True
        Me.lblL2EnRelativeOVP.BackColor = System.Drawing.Color.YellowGreen
        Me.lblL2EnRelativeOVP.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblL2EnRelativeOVP.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblL2EnRelativeOVP.Location = New System.Drawing.Point(173, 32)
        Me.lblL2EnRelativeOVP.Name = "lblL2EnRelativeOVP"
        Me.lblL2EnRelativeOVP.Size = New System.Drawing.Size(53, 15)
        Me.lblL2EnRelativeOVP.TabIndex = 764
        Me.lblL2EnRelativeOVP.Text = "Enabled"
        Me.lblL2EnRelativeOVP.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblL2RelativeOVPThresh
        '
        Me.lblL2RelativeOVPThresh.AutoSize = True
        Me.lblL2RelativeOVPThresh.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblL2RelativeOVPThresh.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblL2RelativeOVPThresh.Location = New System.Drawing.Point(18, 31)
        Me.lblL2RelativeOVPThresh.Name = "lblL2RelativeOVPThresh"
        Me.lblL2RelativeOVPThresh.Size = New System.Drawing.Size(156, 15)
        Me.lblL2RelativeOVPThresh.TabIndex = 763
        Me.lblL2RelativeOVPThresh.Text = "L2 Relative OVP Threshold:"
        Me.lblL2RelativeOVPThresh.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblL1EnRelativeOVP
        '
        Me.lblL1EnRelativeOVP.AutoSize = True
        Me.lblL1EnRelativeOVP.BackColor = System.Drawing.Color.YellowGreen
        Me.lblL1EnRelativeOVP.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblL1EnRelativeOVP.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblL1EnRelativeOVP.Location = New System.Drawing.Point(173, 14)
        Me.lblL1EnRelativeOVP.Name = "lblL1EnRelativeOVP"
        Me.lblL1EnRelativeOVP.Size = New System.Drawing.Size(53, 15)
        Me.lblL1EnRelativeOVP.TabIndex = 762
        Me.lblL1EnRelativeOVP.Text = "Enabled"
        Me.lblL1EnRelativeOVP.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblL1RelativeOVPThresh
        '
        Me.lblL1RelativeOVPThresh.AutoSize = True
        Me.lblL1RelativeOVPThresh.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblL1RelativeOVPThresh.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblL1RelativeOVPThresh.Location = New System.Drawing.Point(18, 15)
        Me.lblL1RelativeOVPThresh.Name = "lblL1RelativeOVPThresh"
        Me.lblL1RelativeOVPThresh.Size = New System.Drawing.Size(156, 15)
        Me.lblL1RelativeOVPThresh.TabIndex = 761
        Me.lblL1RelativeOVPThresh.Text = "L1 Relative OVP Threshold:"
        Me.lblL1RelativeOVPThresh.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblL2OVPThresh
        '
        Me.lblL2OVPThresh.AutoSize = True
        Me.lblL2OVPThresh.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblL2OVPThresh.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblL2OVPThresh.Location = New System.Drawing.Point(18, 67)
        Me.lblL2OVPThresh.Name = "lblL2OVPThresh"
        Me.lblL2OVPThresh.Size = New System.Drawing.Size(112, 15)
        Me.lblL2OVPThresh.TabIndex = 757
        Me.lblL2OVPThresh.Text = "L2 OVP Threshold :"
        Me.lblL2OVPThresh.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblL1OVPThresh
        '
        Me.lblL1OVPThresh.AutoSize = True
        Me.lblL1OVPThresh.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblL1OVPThresh.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblL1OVPThresh.Location = New System.Drawing.Point(18, 48)
        Me.lblL1OVPThresh.Name = "lblL1OVPThresh"
        Me.lblL1OVPThresh.Size = New System.Drawing.Size(112, 15)
        Me.lblL1OVPThresh.TabIndex = 755
        Me.lblL1OVPThresh.Text = "L1 OVP Threshold :"
        Me.lblL1OVPThresh.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblFixedOVPThr
        '
        Me.lblFixedOVPThr.AutoSize = True
        Me.lblFixedOVPThr.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFixedOVPThr.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFixedOVPThr.Location = New System.Drawing.Point(128, 85)
        Me.lblFixedOVPThr.Name = "lblFixedOVPThr"
        Me.lblFixedOVPThr.Size = New System.Drawing.Size(42, 15)
        Me.lblFixedOVPThr.TabIndex = 760
        Me.lblFixedOVPThr.Text = "50 mV"
        Me.lblFixedOVPThr.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblL1OVPThr
        '
        Me.lblL1OVPThr.AutoSize = True
        Me.lblL1OVPThr.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblL1OVPThr.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblL1OVPThr.Location = New System.Drawing.Point(127, 48)
        Me.lblL1OVPThr.Name = "lblL1OVPThr"
        Me.lblL1OVPThr.Size = New System.Drawing.Size(42, 15)
        Me.lblL1OVPThr.TabIndex = 756
        Me.lblL1OVPThr.Text = "50 mV"
        Me.lblL1OVPThr.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label33.Location = New System.Drawing.Point(2, 85)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(128, 15)
        Me.Label33.TabIndex = 759
        Me.Label33.Text = "Fixed OVP Threshold :"
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblL2OVPThr
        '
        Me.lblL2OVPThr.AutoSize = True
        Me.lblL2OVPThr.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblL2OVPThr.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblL2OVPThr.Location = New System.Drawing.Point(127, 67)
        Me.lblL2OVPThr.Name = "lblL2OVPThr"
        Me.lblL2OVPThr.Size = New System.Drawing.Size(42, 15)
        Me.lblL2OVPThr.TabIndex = 758
        Me.lblL2OVPThr.Text = "50 mV"
        Me.lblL2OVPThr.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'grpVoutUVP
        '
        Me.grpVoutUVP.Controls.Add(Me.lblL2EnRelativeUVP)
        Me.grpVoutUVP.Controls.Add(Me.lblL2RelativeUVPThresh)
        Me.grpVoutUVP.Controls.Add(Me.lblL1EnRelativeUVP)
        Me.grpVoutUVP.Controls.Add(Me.lblL1RelativeUVPThresh)
        Me.grpVoutUVP.Controls.Add(Me.lblL2UVPThresh)
        Me.grpVoutUVP.Controls.Add(Me.lblL1UVPThresh)
        Me.grpVoutUVP.Controls.Add(Me.lblL1UVPThr)
        Me.grpVoutUVP.Controls.Add(Me.lblL2UVPThr)
        Me.grpVoutUVP.Location = New System.Drawing.Point(18, 13)
        Me.grpVoutUVP.Name = "grpVoutUVP"
        Me.grpVoutUVP.Size = New System.Drawing.Size(231, 97)
        Me.grpVoutUVP.TabIndex = 777
        Me.grpVoutUVP.TabStop = False
        Me.grpVoutUVP.Text = "Vout UVP"
        '
        'lblL2EnRelativeUVP
        '
        Me.lblL2EnRelativeUVP.AutoSize = True
        Me.lblL2EnRelativeUVP.BackColor = System.Drawing.Color.YellowGreen
        Me.lblL2EnRelativeUVP.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblL2EnRelativeUVP.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblL2EnRelativeUVP.Location = New System.Drawing.Point(172, 38)
        Me.lblL2EnRelativeUVP.Name = "lblL2EnRelativeUVP"
        Me.lblL2EnRelativeUVP.Size = New System.Drawing.Size(53, 15)
        Me.lblL2EnRelativeUVP.TabIndex = 758
        Me.lblL2EnRelativeUVP.Text = "Enabled"
        Me.lblL2EnRelativeUVP.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblL2RelativeUVPThresh
        '
        Me.lblL2RelativeUVPThresh.AutoSize = True
        Me.lblL2RelativeUVPThresh.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblL2RelativeUVPThresh.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblL2RelativeUVPThresh.Location = New System.Drawing.Point(17, 37)
        Me.lblL2RelativeUVPThresh.Name = "lblL2RelativeUVPThresh"
        Me.lblL2RelativeUVPThresh.Size = New System.Drawing.Size(156, 15)
        Me.lblL2RelativeUVPThresh.TabIndex = 757
        Me.lblL2RelativeUVPThresh.Text = "L2 Relative UVP Threshold:"
        Me.lblL2RelativeUVPThresh.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblL1EnRelativeUVP
        '
        Me.lblL1EnRelativeUVP.AutoSize = True
        Me.lblL1EnRelativeUVP.BackColor = System.Drawing.Color.YellowGreen
        Me.lblL1EnRelativeUVP.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblL1EnRelativeUVP.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblL1EnRelativeUVP.Location = New System.Drawing.Point(172, 17)
        Me.lblL1EnRelativeUVP.Name = "lblL1EnRelativeUVP"
        Me.lblL1EnRelativeUVP.Size = New System.Drawing.Size(53, 15)
        Me.lblL1EnRelativeUVP.TabIndex = 756
        Me.lblL1EnRelativeUVP.Text = "Enabled"
        Me.lblL1EnRelativeUVP.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblL1RelativeUVPThresh
        '
        Me.lblL1RelativeUVPThresh.AutoSize = True
        Me.lblL1RelativeUVPThresh.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblL1RelativeUVPThresh.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblL1RelativeUVPThresh.Location = New System.Drawing.Point(17, 18)
        Me.lblL1RelativeUVPThresh.Name = "lblL1RelativeUVPThresh"
        Me.lblL1RelativeUVPThresh.Size = New System.Drawing.Size(156, 15)
        Me.lblL1RelativeUVPThresh.TabIndex = 755
        Me.lblL1RelativeUVPThresh.Text = "L1 Relative UVP Threshold:"
        Me.lblL1RelativeUVPThresh.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblL2UVPThresh
        '
        Me.lblL2UVPThresh.AutoSize = True
        Me.lblL2UVPThresh.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblL2UVPThresh.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblL2UVPThresh.Location = New System.Drawing.Point(17, 74)
        Me.lblL2UVPThresh.Name = "lblL2UVPThresh"
        Me.lblL2UVPThresh.Size = New System.Drawing.Size(112, 15)
        Me.lblL2UVPThresh.TabIndex = 753
        Me.lblL2UVPThresh.Text = "L2 UVP Threshold :"
        Me.lblL2UVPThresh.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblL1UVPThresh
        '
        Me.lblL1UVPThresh.AutoSize = True
        Me.lblL1UVPThresh.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblL1UVPThresh.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblL1UVPThresh.Location = New System.Drawing.Point(17, 56)
        Me.lblL1UVPThresh.Name = "lblL1UVPThresh"
        Me.lblL1UVPThresh.Size = New System.Drawing.Size(112, 15)
        Me.lblL1UVPThresh.TabIndex = 751
        Me.lblL1UVPThresh.Text = "L1 UVP Threshold :"
        Me.lblL1UVPThresh.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblL1UVPThr
        '
        Me.lblL1UVPThr.AutoSize = True
        Me.lblL1UVPThr.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblL1UVPThr.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblL1UVPThr.Location = New System.Drawing.Point(126, 57)
        Me.lblL1UVPThr.Name = "lblL1UVPThr"
        Me.lblL1UVPThr.Size = New System.Drawing.Size(42, 15)
        Me.lblL1UVPThr.TabIndex = 752
        Me.lblL1UVPThr.Text = "50 mV"
        Me.lblL1UVPThr.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblL2UVPThr
        '
        Me.lblL2UVPThr.AutoSize = True
        Me.lblL2UVPThr.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblL2UVPThr.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblL2UVPThr.Location = New System.Drawing.Point(126, 75)
        Me.lblL2UVPThr.Name = "lblL2UVPThr"
        Me.lblL2UVPThr.Size = New System.Drawing.Size(42, 15)
        Me.lblL2UVPThr.TabIndex = 754
        Me.lblL2UVPThr.Text = "50 mV"
        Me.lblL2UVPThr.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tabVoutUVPOVP
        '
        Me.tabVoutUVPOVP.Controls.Add(Me.GroupBox8)
        Me.tabVoutUVPOVP.Controls.Add(Me.GroupBox1)
        Me.tabVoutUVPOVP.Location = New System.Drawing.Point(4, 22)
        Me.tabVoutUVPOVP.Name = "tabVoutUVPOVP"
        Me.tabVoutUVPOVP.Padding = New System.Windows.Forms.Padding(3)
        Me.tabVoutUVPOVP.Size = New System.Drawing.Size(572, 480)
        Me.tabVoutUVPOVP.TabIndex = 0
        Me.tabVoutUVPOVP.Text = "Vout UVP/OVP"
        Me.tabVoutUVPOVP.UseVisualStyleBackColor = True
        '
        'GroupBox8
        '
        Me.GroupBox8.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox8.Controls.Add(Me.PanelcboLoop1UvpThreshold)
        Me.GroupBox8.Controls.Add(Me.PanelcboLoop1ReltiveUVPThrEn)
        Me.GroupBox8.Controls.Add(Me.PanelcboLoop2UvpThreshold)
        Me.GroupBox8.Controls.Add(Me.PanelcboLoop2ReltiveUVPThrEn)
        Me.GroupBox8.Controls.Add(Me.Label11)
        Me.GroupBox8.Controls.Add(Me.lblL2UnderVoltProt)
        Me.GroupBox8.Controls.Add(Me.Label17)
        Me.GroupBox8.Controls.Add(Me.Label53)
        Me.GroupBox8.Controls.Add(Me.grpUvpAcLoad)
        Me.GroupBox8.Controls.Add(Me.GroupBox10)
        Me.GroupBox8.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(277, 458)
        Me.GroupBox8.TabIndex = 804
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Under Voltage Protection"
        '
        'PanelcboLoop1UvpThreshold
        '
        Me.PanelcboLoop1UvpThreshold.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelcboLoop1UvpThreshold.Controls.Add(Me.cboLoop1UvpThreshold)
        Me.PanelcboLoop1UvpThreshold.Location = New System.Drawing.Point(111, 60)
        Me.PanelcboLoop1UvpThreshold.Name = "PanelcboLoop1UvpThreshold"
        Me.PanelcboLoop1UvpThreshold.Size = New System.Drawing.Size(75, 23)
        Me.PanelcboLoop1UvpThreshold.TabIndex = 805
        '
        'cboLoop1UvpThreshold
        '
        Me.cboLoop1UvpThreshold.BackColor = System.Drawing.Color.White
        Me.cboLoop1UvpThreshold.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cboLoop1UvpThreshold.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLoop1UvpThreshold.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cboLoop1UvpThreshold.FormattingEnabled = True
        Me.cboLoop1UvpThreshold.Items.AddRange(New Object() {"50 mV", "100 mV", "150 mV", "200 mV", "250 mV", "300 mV", "350 mV", "400 mV"})
        Me.cboLoop1UvpThreshold.Location = New System.Drawing.Point(0, 0)
        Me.cboLoop1UvpThreshold.Name = "cboLoop1UvpThreshold"
        Me.cboLoop1UvpThreshold.Size = New System.Drawing.Size(73, 21)
        Me.cboLoop1UvpThreshold.TabIndex = 797
        '
        'PanelcboLoop1ReltiveUVPThrEn
        '
        Me.PanelcboLoop1ReltiveUVPThrEn.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelcboLoop1ReltiveUVPThrEn.Controls.Add(Me.cboLoop1ReltiveUVPThrEn)
        Me.PanelcboLoop1ReltiveUVPThrEn.Location = New System.Drawing.Point(111, 31)
        Me.PanelcboLoop1ReltiveUVPThrEn.Name = "PanelcboLoop1ReltiveUVPThrEn"
        Me.PanelcboLoop1ReltiveUVPThrEn.Size = New System.Drawing.Size(75, 23)
        Me.PanelcboLoop1ReltiveUVPThrEn.TabIndex = 804
        '
        'cboLoop1ReltiveUVPThrEn
        '
        Me.cboLoop1ReltiveUVPThrEn.BackColor = System.Drawing.Color.White
        Me.cboLoop1ReltiveUVPThrEn.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cboLoop1ReltiveUVPThrEn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLoop1ReltiveUVPThrEn.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cboLoop1ReltiveUVPThrEn.FormattingEnabled = True
        Me.cboLoop1ReltiveUVPThrEn.Items.AddRange(New Object() {"Disable", "Enable"})
        Me.cboLoop1ReltiveUVPThrEn.Location = New System.Drawing.Point(0, 0)
        Me.cboLoop1ReltiveUVPThrEn.Name = "cboLoop1ReltiveUVPThrEn"
        Me.cboLoop1ReltiveUVPThrEn.Size = New System.Drawing.Size(73, 21)
        Me.cboLoop1ReltiveUVPThrEn.TabIndex = 800
        '
        'PanelcboLoop2UvpThreshold
        '
        Me.PanelcboLoop2UvpThreshold.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelcboLoop2UvpThreshold.Controls.Add(Me.cboLoop2UvpThreshold)
        Me.PanelcboLoop2UvpThreshold.Location = New System.Drawing.Point(191, 60)
        Me.PanelcboLoop2UvpThreshold.Name = "PanelcboLoop2UvpThreshold"
        Me.PanelcboLoop2UvpThreshold.Size = New System.Drawing.Size(75, 23)
        Me.PanelcboLoop2UvpThreshold.TabIndex = 803
        '
        'cboLoop2UvpThreshold
        '
        Me.cboLoop2UvpThreshold.BackColor = System.Drawing.Color.White
        Me.cboLoop2UvpThreshold.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cboLoop2UvpThreshold.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLoop2UvpThreshold.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cboLoop2UvpThreshold.FormattingEnabled = True
        Me.cboLoop2UvpThreshold.Items.AddRange(New Object() {"50 mV", "100 mV", "150 mV", "200 mV", "250 mV", "300 mV", "350 mV", "400 mV"})
        Me.cboLoop2UvpThreshold.Location = New System.Drawing.Point(0, 0)
        Me.cboLoop2UvpThreshold.Name = "cboLoop2UvpThreshold"
        Me.cboLoop2UvpThreshold.Size = New System.Drawing.Size(73, 21)
        Me.cboLoop2UvpThreshold.TabIndex = 795
        '
        'PanelcboLoop2ReltiveUVPThrEn
        '
        Me.PanelcboLoop2ReltiveUVPThrEn.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelcboLoop2ReltiveUVPThrEn.Controls.Add(Me.cboLoop2ReltiveUVPThrEn)
        Me.PanelcboLoop2ReltiveUVPThrEn.Location = New System.Drawing.Point(191, 31)
        Me.PanelcboLoop2ReltiveUVPThrEn.Name = "PanelcboLoop2ReltiveUVPThrEn"
        Me.PanelcboLoop2ReltiveUVPThrEn.Size = New System.Drawing.Size(75, 23)
        Me.PanelcboLoop2ReltiveUVPThrEn.TabIndex = 802
        '
        'cboLoop2ReltiveUVPThrEn
        '
        Me.cboLoop2ReltiveUVPThrEn.BackColor = System.Drawing.Color.White
        Me.cboLoop2ReltiveUVPThrEn.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cboLoop2ReltiveUVPThrEn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLoop2ReltiveUVPThrEn.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cboLoop2ReltiveUVPThrEn.FormattingEnabled = True
        Me.cboLoop2ReltiveUVPThrEn.Items.AddRange(New Object() {"Disable", "Enable"})
        Me.cboLoop2ReltiveUVPThrEn.Location = New System.Drawing.Point(0, 0)
        Me.cboLoop2ReltiveUVPThrEn.Name = "cboLoop2ReltiveUVPThrEn"
        Me.cboLoop2ReltiveUVPThrEn.Size = New System.Drawing.Size(73, 21)
        Me.cboLoop2ReltiveUVPThrEn.TabIndex = 801
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(6, 35)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(99, 15)
        Me.Label11.TabIndex = 799
        Me.Label11.Text = "Relative UVP Thr" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblL2UnderVoltProt
        '
        Me.lblL2UnderVoltProt.AutoSize = True
        Me.lblL2UnderVoltProt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblL2UnderVoltProt.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblL2UnderVoltProt.Location = New System.Drawing.Point(200, 16)
        Me.lblL2UnderVoltProt.Name = "lblL2UnderVoltProt"
        Me.lblL2UnderVoltProt.Size = New System.Drawing.Size(45, 15)
        Me.lblL2UnderVoltProt.TabIndex = 796
        Me.lblL2UnderVoltProt.Text = "Loop 2"
        Me.lblL2UnderVoltProt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label17.Location = New System.Drawing.Point(124, 16)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(45, 15)
        Me.Label17.TabIndex = 794
        Me.Label17.Text = "Loop 1"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label53.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label53.Location = New System.Drawing.Point(16, 60)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(89, 15)
        Me.Label53.TabIndex = 798
        Me.Label53.Text = "UVP Threshold"
        Me.Label53.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'grpUvpAcLoad
        '
        Me.grpUvpAcLoad.BackColor = System.Drawing.Color.White
        Me.grpUvpAcLoad.BackgroundImage = CType(resources.GetObject("grpUvpAcLoad.BackgroundImage"), System.Drawing.Image)
        Me.grpUvpAcLoad.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.grpUvpAcLoad.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpUvpAcLoad.ForeColor = System.Drawing.Color.Blue
        Me.grpUvpAcLoad.Location = New System.Drawing.Point(12, 308)
        Me.grpUvpAcLoad.Name = "grpUvpAcLoad"
        Me.grpUvpAcLoad.Size = New System.Drawing.Size(252, 163)
        Me.grpUvpAcLoad.TabIndex = 780
        Me.grpUvpAcLoad.TabStop = False
        Me.grpUvpAcLoad.Text = "AC Load"
        '
        'GroupBox10
        '
        Me.GroupBox10.BackColor = System.Drawing.Color.White
        Me.GroupBox10.BackgroundImage = My.Resources.Resources.UVP_DVID
        Me.GroupBox10.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.GroupBox10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox10.ForeColor = System.Drawing.Color.Blue
        Me.GroupBox10.Location = New System.Drawing.Point(12, 130)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(252, 160)
        Me.GroupBox10.TabIndex = 779
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "Startup && DVID"
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox1.Controls.Add(Me.PanelcboFixedOVPThreshold)
        Me.GroupBox1.Controls.Add(Me.PanelcboLoop2OvpThreshold)
        Me.GroupBox1.Controls.Add(Me.PanelcboLoop1OvpThreshold)
        Me.GroupBox1.Controls.Add(Me.PanelcboLoop2ReltiveOVPThrEn)
        Me.GroupBox1.Controls.Add(Me.lblHsMosfet)
        Me.GroupBox1.Controls.Add(Me.PanelcboLoop1ReltiveOVPThrEn)
        Me.GroupBox1.Controls.Add(Me.chkEnFocedFixedOVP)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.lblL2OverVoltProt)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label60)
        Me.GroupBox1.Controls.Add(Me.grpOVPForceFixedThreshold)
        Me.GroupBox1.Controls.Add(Me.grpOVPVbootGreaterThan1V)
        Me.GroupBox1.Controls.Add(Me.grpOVPVbootLessThan1V)
        Me.GroupBox1.Location = New System.Drawing.Point(289, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(277, 458)
        Me.GroupBox1.TabIndex = 803
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Over Voltage Protection"
        '
        'PanelcboFixedOVPThreshold
        '
        Me.PanelcboFixedOVPThreshold.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelcboFixedOVPThreshold.Controls.Add(Me.cboFixedOVPThreshold)
        Me.PanelcboFixedOVPThreshold.Location = New System.Drawing.Point(142, 101)
        Me.PanelcboFixedOVPThreshold.Name = "PanelcboFixedOVPThreshold"
        Me.PanelcboFixedOVPThreshold.Size = New System.Drawing.Size(90, 23)
        Me.PanelcboFixedOVPThreshold.TabIndex = 806
        '
        'cboFixedOVPThreshold
        '
        Me.cboFixedOVPThreshold.BackColor = System.Drawing.Color.White
        Me.cboFixedOVPThreshold.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cboFixedOVPThreshold.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFixedOVPThreshold.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cboFixedOVPThreshold.FormattingEnabled = True
        Me.cboFixedOVPThreshold.Items.AddRange(New Object() {"2.600 V", "1.200 V", "1.275 V", "1.350 V"})
        Me.cboFixedOVPThreshold.Location = New System.Drawing.Point(0, 0)
        Me.cboFixedOVPThreshold.Name = "cboFixedOVPThreshold"
        Me.cboFixedOVPThreshold.Size = New System.Drawing.Size(88, 21)
        Me.cboFixedOVPThreshold.TabIndex = 749
        '
        'PanelcboLoop2OvpThreshold
        '
        Me.PanelcboLoop2OvpThreshold.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelcboLoop2OvpThreshold.Controls.Add(Me.cboLoop2OvpThreshold)
        Me.PanelcboLoop2OvpThreshold.Location = New System.Drawing.Point(200, 60)
        Me.PanelcboLoop2OvpThreshold.Name = "PanelcboLoop2OvpThreshold"
        Me.PanelcboLoop2OvpThreshold.Size = New System.Drawing.Size(75, 23)
        Me.PanelcboLoop2OvpThreshold.TabIndex = 806
        '
        'cboLoop2OvpThreshold
        '
        Me.cboLoop2OvpThreshold.BackColor = System.Drawing.Color.White
        Me.cboLoop2OvpThreshold.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cboLoop2OvpThreshold.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLoop2OvpThreshold.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cboLoop2OvpThreshold.FormattingEnabled = True
        Me.cboLoop2OvpThreshold.Items.AddRange(New Object() {"50 mV", "100 mV", "150 mV", "200 mV", "250 mV", "300 mV", "350 mV", "400 mV"})
        Me.cboLoop2OvpThreshold.Location = New System.Drawing.Point(0, 0)
        Me.cboLoop2OvpThreshold.Name = "cboLoop2OvpThreshold"
        Me.cboLoop2OvpThreshold.Size = New System.Drawing.Size(73, 21)
        Me.cboLoop2OvpThreshold.TabIndex = 800
        '
        'PanelcboLoop1OvpThreshold
        '
        Me.PanelcboLoop1OvpThreshold.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelcboLoop1OvpThreshold.Controls.Add(Me.cboLoop1OvpThreshold)
        Me.PanelcboLoop1OvpThreshold.Location = New System.Drawing.Point(118, 59)
        Me.PanelcboLoop1OvpThreshold.Name = "PanelcboLoop1OvpThreshold"
        Me.PanelcboLoop1OvpThreshold.Size = New System.Drawing.Size(75, 23)
        Me.PanelcboLoop1OvpThreshold.TabIndex = 806
        '
        'cboLoop1OvpThreshold
        '
        Me.cboLoop1OvpThreshold.BackColor = System.Drawing.Color.White
        Me.cboLoop1OvpThreshold.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cboLoop1OvpThreshold.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLoop1OvpThreshold.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cboLoop1OvpThreshold.FormattingEnabled = True
        Me.cboLoop1OvpThreshold.Items.AddRange(New Object() {"50 mV", "100 mV", "150 mV", "200 mV", "250 mV", "300 mV", "350 mV", "400 mV"})
        Me.cboLoop1OvpThreshold.Location = New System.Drawing.Point(0, 0)
        Me.cboLoop1OvpThreshold.Name = "cboLoop1OvpThreshold"
        Me.cboLoop1OvpThreshold.Size = New System.Drawing.Size(73, 21)
        Me.cboLoop1OvpThreshold.TabIndex = 797
        '
        'PanelcboLoop2ReltiveOVPThrEn
        '
        Me.PanelcboLoop2ReltiveOVPThrEn.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelcboLoop2ReltiveOVPThrEn.Controls.Add(Me.cboLoop2ReltiveOVPThrEn)
        Me.PanelcboLoop2ReltiveOVPThrEn.Location = New System.Drawing.Point(200, 31)
        Me.PanelcboLoop2ReltiveOVPThrEn.Name = "PanelcboLoop2ReltiveOVPThrEn"
        Me.PanelcboLoop2ReltiveOVPThrEn.Size = New System.Drawing.Size(75, 23)
        Me.PanelcboLoop2ReltiveOVPThrEn.TabIndex = 807
        '
        'cboLoop2ReltiveOVPThrEn
        '
        Me.cboLoop2ReltiveOVPThrEn.BackColor = System.Drawing.Color.White
        Me.cboLoop2ReltiveOVPThrEn.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cboLoop2ReltiveOVPThrEn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLoop2ReltiveOVPThrEn.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cboLoop2ReltiveOVPThrEn.FormattingEnabled = True
        Me.cboLoop2ReltiveOVPThrEn.Items.AddRange(New Object() {"Disable", "Enable"})
        Me.cboLoop2ReltiveOVPThrEn.Location = New System.Drawing.Point(0, 0)
        Me.cboLoop2ReltiveOVPThrEn.Name = "cboLoop2ReltiveOVPThrEn"
        Me.cboLoop2ReltiveOVPThrEn.Size = New System.Drawing.Size(73, 21)
        Me.cboLoop2ReltiveOVPThrEn.TabIndex = 804
        '
        'lblHsMosfet
        '
        Me.lblHsMosfet.AutoSize = True
        Me.lblHsMosfet.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHsMosfet.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblHsMosfet.Location = New System.Drawing.Point(17, 105)
        Me.lblHsMosfet.Name = "lblHsMosfet"
        Me.lblHsMosfet.Size = New System.Drawing.Size(122, 15)
        Me.lblHsMosfet.TabIndex = 750
        Me.lblHsMosfet.Text = "Fixed OVP Threshold"
        Me.lblHsMosfet.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PanelcboLoop1ReltiveOVPThrEn
        '
        Me.PanelcboLoop1ReltiveOVPThrEn.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelcboLoop1ReltiveOVPThrEn.Controls.Add(Me.cboLoop1ReltiveOVPThrEn)
        Me.PanelcboLoop1ReltiveOVPThrEn.Location = New System.Drawing.Point(118, 32)
        Me.PanelcboLoop1ReltiveOVPThrEn.Name = "PanelcboLoop1ReltiveOVPThrEn"
        Me.PanelcboLoop1ReltiveOVPThrEn.Size = New System.Drawing.Size(75, 23)
        Me.PanelcboLoop1ReltiveOVPThrEn.TabIndex = 806
        '
        'cboLoop1ReltiveOVPThrEn
        '
        Me.cboLoop1ReltiveOVPThrEn.BackColor = System.Drawing.Color.White
        Me.cboLoop1ReltiveOVPThrEn.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cboLoop1ReltiveOVPThrEn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLoop1ReltiveOVPThrEn.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cboLoop1ReltiveOVPThrEn.FormattingEnabled = True
        Me.cboLoop1ReltiveOVPThrEn.Items.AddRange(New Object() {"Disable", "Enable"})
        Me.cboLoop1ReltiveOVPThrEn.Location = New System.Drawing.Point(0, 0)
        Me.cboLoop1ReltiveOVPThrEn.Name = "cboLoop1ReltiveOVPThrEn"
        Me.cboLoop1ReltiveOVPThrEn.Size = New System.Drawing.Size(73, 21)
        Me.cboLoop1ReltiveOVPThrEn.TabIndex = 803
        '
        'chkEnFocedFixedOVP
        '
        Me.chkEnFocedFixedOVP.AutoSize = True
        Me.chkEnFocedFixedOVP.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkEnFocedFixedOVP.Location = New System.Drawing.Point(19, 81)
        Me.chkEnFocedFixedOVP.Name = "chkEnFocedFixedOVP"
        Me.chkEnFocedFixedOVP.Size = New System.Drawing.Size(158, 19)
        Me.chkEnFocedFixedOVP.TabIndex = 784
        Me.chkEnFocedFixedOVP.Text = "Enable forced fixed OVP"
        Me.chkEnFocedFixedOVP.UseVisualStyleBackColor = True
        Me.chkEnFocedFixedOVP.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(16, 35)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(99, 15)
        Me.Label5.TabIndex = 802
        Me.Label5.Text = "Relative OVP Thr" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblL2OverVoltProt
        '
        Me.lblL2OverVoltProt.AutoSize = True
        Me.lblL2OverVoltProt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblL2OverVoltProt.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblL2OverVoltProt.Location = New System.Drawing.Point(209, 16)
        Me.lblL2OverVoltProt.Name = "lblL2OverVoltProt"
        Me.lblL2OverVoltProt.Size = New System.Drawing.Size(45, 15)
        Me.lblL2OverVoltProt.TabIndex = 801
        Me.lblL2OverVoltProt.Text = "Loop 2"
        Me.lblL2OverVoltProt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(128, 16)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(45, 15)
        Me.Label7.TabIndex = 799
        Me.Label7.Text = "Loop 1"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label60.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label60.Location = New System.Drawing.Point(26, 59)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(89, 15)
        Me.Label60.TabIndex = 798
        Me.Label60.Text = "OVP Threshold"
        Me.Label60.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'grpOVPForceFixedThreshold
        '
        Me.grpOVPForceFixedThreshold.BackColor = System.Drawing.Color.White
        Me.grpOVPForceFixedThreshold.BackgroundImage = My.Resources.Resources.FixedOVPThr
        Me.grpOVPForceFixedThreshold.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.grpOVPForceFixedThreshold.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpOVPForceFixedThreshold.ForeColor = System.Drawing.Color.Blue
        Me.grpOVPForceFixedThreshold.Location = New System.Drawing.Point(7, 170)
        Me.grpOVPForceFixedThreshold.Name = "grpOVPForceFixedThreshold"
        Me.grpOVPForceFixedThreshold.Size = New System.Drawing.Size(268, 174)
        Me.grpOVPForceFixedThreshold.TabIndex = 785
        Me.grpOVPForceFixedThreshold.TabStop = False
        Me.grpOVPForceFixedThreshold.Visible = False
        '
        'grpOVPVbootGreaterThan1V
        '
        Me.grpOVPVbootGreaterThan1V.BackColor = System.Drawing.Color.White
        Me.grpOVPVbootGreaterThan1V.BackgroundImage = My.Resources.Resources.OVP_GT_1V
        Me.grpOVPVbootGreaterThan1V.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.grpOVPVbootGreaterThan1V.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpOVPVbootGreaterThan1V.ForeColor = System.Drawing.Color.Blue
        Me.grpOVPVbootGreaterThan1V.Location = New System.Drawing.Point(12, 308)
        Me.grpOVPVbootGreaterThan1V.Name = "grpOVPVbootGreaterThan1V"
        Me.grpOVPVbootGreaterThan1V.Size = New System.Drawing.Size(252, 163)
        Me.grpOVPVbootGreaterThan1V.TabIndex = 780
        Me.grpOVPVbootGreaterThan1V.TabStop = False
        Me.grpOVPVbootGreaterThan1V.Text = "Vboot > 1V"
        '
        'grpOVPVbootLessThan1V
        '
        Me.grpOVPVbootLessThan1V.BackColor = System.Drawing.Color.White
        Me.grpOVPVbootLessThan1V.BackgroundImage = My.Resources.Resources.OVP_LT_1V
        Me.grpOVPVbootLessThan1V.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.grpOVPVbootLessThan1V.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpOVPVbootLessThan1V.ForeColor = System.Drawing.Color.Blue
        Me.grpOVPVbootLessThan1V.Location = New System.Drawing.Point(12, 130)
        Me.grpOVPVbootLessThan1V.Name = "grpOVPVbootLessThan1V"
        Me.grpOVPVbootLessThan1V.Size = New System.Drawing.Size(252, 160)
        Me.grpOVPVbootLessThan1V.TabIndex = 779
        Me.grpOVPVbootLessThan1V.TabStop = False
        Me.grpOVPVbootLessThan1V.Text = "Vboot < 1V"
        '
        'tabVinOVPUVP
        '
        Me.tabVinOVPUVP.BackColor = System.Drawing.SystemColors.Control
        Me.tabVinOVPUVP.Controls.Add(Me.grpLoop2Vin)
        Me.tabVinOVPUVP.Controls.Add(Me.grpLoop1Vin)
        Me.tabVinOVPUVP.Controls.Add(Me.chkVinEnableUVP)
        Me.tabVinOVPUVP.Controls.Add(Me.PictureBox2)
        Me.tabVinOVPUVP.Location = New System.Drawing.Point(4, 22)
        Me.tabVinOVPUVP.Name = "tabVinOVPUVP"
        Me.tabVinOVPUVP.Padding = New System.Windows.Forms.Padding(3)
        Me.tabVinOVPUVP.Size = New System.Drawing.Size(572, 480)
        Me.tabVinOVPUVP.TabIndex = 3
        Me.tabVinOVPUVP.Text = "Vin OVP/UVP"
        '
        'grpLoop2Vin
        '
        Me.grpLoop2Vin.BackColor = System.Drawing.Color.White
        Me.grpLoop2Vin.Controls.Add(Me.PanelcboVin2OVResponse)
        Me.grpLoop2Vin.Controls.Add(Me.lblVin2OVFaultResponse)
        Me.grpLoop2Vin.Controls.Add(Me.lblVin2OVFaultLimit)
        Me.grpLoop2Vin.Controls.Add(Me.trkVin2OVFaultLimit)
        Me.grpLoop2Vin.Controls.Add(Me.lblVin2On)
        Me.grpLoop2Vin.Controls.Add(Me.lblVin2Off)
        Me.grpLoop2Vin.Controls.Add(Me.trkVin2On)
        Me.grpLoop2Vin.Controls.Add(Me.trkVin2Off)
        Me.grpLoop2Vin.Location = New System.Drawing.Point(296, 247)
        Me.grpLoop2Vin.Name = "grpLoop2Vin"
        Me.grpLoop2Vin.Size = New System.Drawing.Size(270, 209)
        Me.grpLoop2Vin.TabIndex = 814
        Me.grpLoop2Vin.TabStop = False
        Me.grpLoop2Vin.Text = "Loop 2"
        '
        'PanelcboVin2OVResponse
        '
        Me.PanelcboVin2OVResponse.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelcboVin2OVResponse.Controls.Add(Me.cboVin2OVResponse)
        Me.PanelcboVin2OVResponse.Location = New System.Drawing.Point(154, 24)
        Me.PanelcboVin2OVResponse.Name = "PanelcboVin2OVResponse"
        Me.PanelcboVin2OVResponse.Size = New System.Drawing.Size(90, 23)
        Me.PanelcboVin2OVResponse.TabIndex = 815
        '
        'cboVin2OVResponse
        '
        Me.cboVin2OVResponse.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cboVin2OVResponse.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboVin2OVResponse.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cboVin2OVResponse.FormattingEnabled = True
        Me.cboVin2OVResponse.Items.AddRange(New Object() {"Ignore", "Shutdown"})
        Me.cboVin2OVResponse.Location = New System.Drawing.Point(0, 0)
        Me.cboVin2OVResponse.Name = "cboVin2OVResponse"
        Me.cboVin2OVResponse.Size = New System.Drawing.Size(88, 21)
        Me.cboVin2OVResponse.TabIndex = 817
        '
        'lblVin2OVFaultResponse
        '
        Me.lblVin2OVFaultResponse.AutoSize = True
        Me.lblVin2OVFaultResponse.BackColor = System.Drawing.Color.Transparent
        Me.lblVin2OVFaultResponse.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVin2OVFaultResponse.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblVin2OVFaultResponse.Location = New System.Drawing.Point(48, 26)
        Me.lblVin2OVFaultResponse.Name = "lblVin2OVFaultResponse"
        Me.lblVin2OVFaultResponse.Size = New System.Drawing.Size(106, 15)
        Me.lblVin2OVFaultResponse.TabIndex = 816
        Me.lblVin2OVFaultResponse.Text = "OV Fault Reponse"
        Me.lblVin2OVFaultResponse.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblVin2OVFaultLimit
        '
        Me.lblVin2OVFaultLimit.AutoSize = True
        Me.lblVin2OVFaultLimit.BackColor = System.Drawing.Color.Transparent
        Me.lblVin2OVFaultLimit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVin2OVFaultLimit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblVin2OVFaultLimit.Location = New System.Drawing.Point(50, 75)
        Me.lblVin2OVFaultLimit.Name = "lblVin2OVFaultLimit"
        Me.lblVin2OVFaultLimit.Size = New System.Drawing.Size(167, 15)
        Me.lblVin2OVFaultLimit.TabIndex = 814
        Me.lblVin2OVFaultLimit.Text = "OV High Threshold : 12.000 V"
        Me.lblVin2OVFaultLimit.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'trkVin2OVFaultLimit
        '
        Me.trkVin2OVFaultLimit.AutoSize = False
        Me.trkVin2OVFaultLimit.BackColor = System.Drawing.Color.DarkGoldenrod
        Me.trkVin2OVFaultLimit.Location = New System.Drawing.Point(12, 54)
        Me.trkVin2OVFaultLimit.Maximum = 269
        Me.trkVin2OVFaultLimit.Name = "trkVin2OVFaultLimit"
        Me.trkVin2OVFaultLimit.Size = New System.Drawing.Size(242, 40)
        Me.trkVin2OVFaultLimit.TabIndex = 813
        Me.trkVin2OVFaultLimit.TickStyle = System.Windows.Forms.TickStyle.None
        Me.trkVin2OVFaultLimit.Value = 64
        '
        'lblVin2On
        '
        Me.lblVin2On.AutoSize = True
        Me.lblVin2On.BackColor = System.Drawing.Color.Transparent
        Me.lblVin2On.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVin2On.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblVin2On.Location = New System.Drawing.Point(59, 124)
        Me.lblVin2On.Name = "lblVin2On"
        Me.lblVin2On.Size = New System.Drawing.Size(154, 15)
        Me.lblVin2On.TabIndex = 811
        Me.lblVin2On.Text = "UVLO Threshold : 12.000 V"
        Me.lblVin2On.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblVin2Off
        '
        Me.lblVin2Off.AutoSize = True
        Me.lblVin2Off.BackColor = System.Drawing.Color.Transparent
        Me.lblVin2Off.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVin2Off.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblVin2Off.Location = New System.Drawing.Point(59, 174)
        Me.lblVin2Off.Name = "lblVin2Off"
        Me.lblVin2Off.Size = New System.Drawing.Size(147, 15)
        Me.lblVin2Off.TabIndex = 812
        Me.lblVin2Off.Text = "Start Threshold : 12.000 V"
        Me.lblVin2Off.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'trkVin2On
        '
        Me.trkVin2On.AutoSize = False
        Me.trkVin2On.BackColor = System.Drawing.Color.Goldenrod
        Me.trkVin2On.Location = New System.Drawing.Point(12, 103)
        Me.trkVin2On.Maximum = 63
        Me.trkVin2On.Name = "trkVin2On"
        Me.trkVin2On.Size = New System.Drawing.Size(242, 40)
        Me.trkVin2On.TabIndex = 808
        Me.trkVin2On.TickStyle = System.Windows.Forms.TickStyle.None
        Me.trkVin2On.Value = 53
        '
        'trkVin2Off
        '
        Me.trkVin2Off.AutoSize = False
        Me.trkVin2Off.BackColor = System.Drawing.Color.PaleGoldenrod
        Me.trkVin2Off.Location = New System.Drawing.Point(12, 154)
        Me.trkVin2Off.Maximum = 63
        Me.trkVin2Off.Name = "trkVin2Off"
        Me.trkVin2Off.Size = New System.Drawing.Size(242, 40)
        Me.trkVin2Off.TabIndex = 809
        Me.trkVin2Off.TickStyle = System.Windows.Forms.TickStyle.None
        Me.trkVin2Off.Value = 53
        '
        'grpLoop1Vin
        '
        Me.grpLoop1Vin.BackColor = System.Drawing.Color.White
        Me.grpLoop1Vin.Controls.Add(Me.PanelcboVin1OVResponse)
        Me.grpLoop1Vin.Controls.Add(Me.lblVin1OVFaultResponse)
        Me.grpLoop1Vin.Controls.Add(Me.lblVin1OVFaultLimit)
        Me.grpLoop1Vin.Controls.Add(Me.trkVin1OVFaultLimit)
        Me.grpLoop1Vin.Controls.Add(Me.lblVin1Off)
        Me.grpLoop1Vin.Controls.Add(Me.lblVin1On)
        Me.grpLoop1Vin.Controls.Add(Me.trkVin1On)
        Me.grpLoop1Vin.Controls.Add(Me.trkVin1Off)
        Me.grpLoop1Vin.Location = New System.Drawing.Point(6, 247)
        Me.grpLoop1Vin.Name = "grpLoop1Vin"
        Me.grpLoop1Vin.Size = New System.Drawing.Size(270, 209)
        Me.grpLoop1Vin.TabIndex = 813
        Me.grpLoop1Vin.TabStop = False
        Me.grpLoop1Vin.Text = "Loop 1"
        '
        'PanelcboVin1OVResponse
        '
        Me.PanelcboVin1OVResponse.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelcboVin1OVResponse.Controls.Add(Me.cboVin1OVResponse)
        Me.PanelcboVin1OVResponse.Location = New System.Drawing.Point(156, 24)
        Me.PanelcboVin1OVResponse.Name = "PanelcboVin1OVResponse"
        Me.PanelcboVin1OVResponse.Size = New System.Drawing.Size(90, 23)
        Me.PanelcboVin1OVResponse.TabIndex = 815
        '
        'cboVin1OVResponse
        '
        Me.cboVin1OVResponse.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cboVin1OVResponse.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboVin1OVResponse.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cboVin1OVResponse.FormattingEnabled = True
        Me.cboVin1OVResponse.Items.AddRange(New Object() {"Ignore", "Shutdown"})
        Me.cboVin1OVResponse.Location = New System.Drawing.Point(0, 0)
        Me.cboVin1OVResponse.Name = "cboVin1OVResponse"
        Me.cboVin1OVResponse.Size = New System.Drawing.Size(88, 21)
        Me.cboVin1OVResponse.TabIndex = 816
        '
        'lblVin1OVFaultResponse
        '
        Me.lblVin1OVFaultResponse.AutoSize = True
        Me.lblVin1OVFaultResponse.BackColor = System.Drawing.Color.Transparent
        Me.lblVin1OVFaultResponse.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVin1OVFaultResponse.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblVin1OVFaultResponse.Location = New System.Drawing.Point(45, 26)
        Me.lblVin1OVFaultResponse.Name = "lblVin1OVFaultResponse"
        Me.lblVin1OVFaultResponse.Size = New System.Drawing.Size(112, 15)
        Me.lblVin1OVFaultResponse.TabIndex = 815
        Me.lblVin1OVFaultResponse.Text = "OV Fault Response"
        Me.lblVin1OVFaultResponse.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblVin1OVFaultLimit
        '
        Me.lblVin1OVFaultLimit.AutoSize = True
        Me.lblVin1OVFaultLimit.BackColor = System.Drawing.Color.Transparent
        Me.lblVin1OVFaultLimit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVin1OVFaultLimit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblVin1OVFaultLimit.Location = New System.Drawing.Point(44, 75)
        Me.lblVin1OVFaultLimit.Name = "lblVin1OVFaultLimit"
        Me.lblVin1OVFaultLimit.Size = New System.Drawing.Size(167, 15)
        Me.lblVin1OVFaultLimit.TabIndex = 814
        Me.lblVin1OVFaultLimit.Text = "OV High Threshold : 12.000 V"
        Me.lblVin1OVFaultLimit.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'trkVin1OVFaultLimit
        '
        Me.trkVin1OVFaultLimit.AutoSize = False
        Me.trkVin1OVFaultLimit.BackColor = System.Drawing.Color.DarkGoldenrod
        Me.trkVin1OVFaultLimit.Location = New System.Drawing.Point(14, 54)
        Me.trkVin1OVFaultLimit.Maximum = 269
        Me.trkVin1OVFaultLimit.Name = "trkVin1OVFaultLimit"
        Me.trkVin1OVFaultLimit.Size = New System.Drawing.Size(242, 40)
        Me.trkVin1OVFaultLimit.TabIndex = 813
        Me.trkVin1OVFaultLimit.TickStyle = System.Windows.Forms.TickStyle.None
        Me.trkVin1OVFaultLimit.Value = 64
        '
        'lblVin1Off
        '
        Me.lblVin1Off.AutoSize = True
        Me.lblVin1Off.BackColor = System.Drawing.Color.Transparent
        Me.lblVin1Off.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVin1Off.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblVin1Off.Location = New System.Drawing.Point(55, 174)
        Me.lblVin1Off.Name = "lblVin1Off"
        Me.lblVin1Off.Size = New System.Drawing.Size(147, 15)
        Me.lblVin1Off.TabIndex = 812
        Me.lblVin1Off.Text = "Start Threshold : 12.000 V"
        Me.lblVin1Off.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblVin1On
        '
        Me.lblVin1On.AutoSize = True
        Me.lblVin1On.BackColor = System.Drawing.Color.Transparent
        Me.lblVin1On.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVin1On.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblVin1On.Location = New System.Drawing.Point(55, 124)
        Me.lblVin1On.Name = "lblVin1On"
        Me.lblVin1On.Size = New System.Drawing.Size(154, 15)
        Me.lblVin1On.TabIndex = 811
        Me.lblVin1On.Text = "UVLO Threshold : 12.000 V"
        Me.lblVin1On.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'trkVin1On
        '
        Me.trkVin1On.AutoSize = False
        Me.trkVin1On.BackColor = System.Drawing.Color.Goldenrod
        Me.trkVin1On.Location = New System.Drawing.Point(14, 103)
        Me.trkVin1On.Maximum = 63
        Me.trkVin1On.Name = "trkVin1On"
        Me.trkVin1On.Size = New System.Drawing.Size(242, 40)
        Me.trkVin1On.TabIndex = 808
        Me.trkVin1On.TickStyle = System.Windows.Forms.TickStyle.None
        Me.trkVin1On.Value = 53
        '
        'trkVin1Off
        '
        Me.trkVin1Off.AutoSize = False
        Me.trkVin1Off.BackColor = System.Drawing.Color.PaleGoldenrod
        Me.trkVin1Off.Location = New System.Drawing.Point(14, 154)
        Me.trkVin1Off.Maximum = 63
        Me.trkVin1Off.Name = "trkVin1Off"
        Me.trkVin1Off.Size = New System.Drawing.Size(242, 40)
        Me.trkVin1Off.TabIndex = 809
        Me.trkVin1Off.TickStyle = System.Windows.Forms.TickStyle.None
        Me.trkVin1Off.Value = 53
        '
        'chkVinEnableUVP
        '
        Me.chkVinEnableUVP.AutoSize = True
        Me.chkVinEnableUVP.Checked = True
        Me.chkVinEnableUVP.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkVinEnableUVP.Location = New System.Drawing.Point(249, 14)
        Me.chkVinEnableUVP.Name = "chkVinEnableUVP"
        Me.chkVinEnableUVP.Size = New System.Drawing.Size(102, 17)
        Me.chkVinEnableUVP.TabIndex = 780
        Me.chkVinEnableUVP.Text = "Enable Vin UVP"
        Me.chkVinEnableUVP.UseVisualStyleBackColor = True
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.White
        Me.PictureBox2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.PictureBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox2.Image = My.Resources.Resources._12V_OVP
        Me.PictureBox2.Location = New System.Drawing.Point(90, 37)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(402, 204)
        Me.PictureBox2.TabIndex = 810
        Me.PictureBox2.TabStop = False
        '
        'tabOTP
        '
        Me.tabOTP.BackColor = System.Drawing.SystemColors.Control
        Me.tabOTP.Controls.Add(Me.chkTsen2En)
        Me.tabOTP.Controls.Add(Me.Label14)
        Me.tabOTP.Controls.Add(Me.Label3)
        Me.tabOTP.Controls.Add(Me.lblLoop2MaxTemp)
        Me.tabOTP.Controls.Add(Me.lblLoop2OvtpThresh)
        Me.tabOTP.Controls.Add(Me.trkLoop2MaxTemp)
        Me.tabOTP.Controls.Add(Me.trkLoop2OvtpThresh)
        Me.tabOTP.Controls.Add(Me.lblLoop1MaxTemp)
        Me.tabOTP.Controls.Add(Me.lblLoop1OvtpThresh)
        Me.tabOTP.Controls.Add(Me.trkLoop1MaxTemp)
        Me.tabOTP.Controls.Add(Me.trkLoop1OvtpThresh)
        Me.tabOTP.Controls.Add(Me.PictureBox1)
        Me.tabOTP.Location = New System.Drawing.Point(4, 22)
        Me.tabOTP.Name = "tabOTP"
        Me.tabOTP.Padding = New System.Windows.Forms.Padding(3)
        Me.tabOTP.Size = New System.Drawing.Size(572, 480)
        Me.tabOTP.TabIndex = 1
        Me.tabOTP.Text = "OTP"
        '
        'chkTsen2En
        '
        Me.chkTsen2En.AutoSize = True
        Me.chkTsen2En.Checked = True
        Me.chkTsen2En.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkTsen2En.Location = New System.Drawing.Point(184, 15)
        Me.chkTsen2En.Name = "chkTsen2En"
        Me.chkTsen2En.Size = New System.Drawing.Size(195, 17)
        Me.chkTsen2En.TabIndex = 818
        Me.chkTsen2En.Text = "Enable Second Temperature Sense"
        Me.chkTsen2En.UseVisualStyleBackColor = True
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(375, 46)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(101, 13)
        Me.Label14.TabIndex = 817
        Me.Label14.Text = "Loop 2 OTP Control"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(104, 46)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(101, 13)
        Me.Label3.TabIndex = 816
        Me.Label3.Text = "Loop 1 OTP Control"
        '
        'lblLoop2MaxTemp
        '
        Me.lblLoop2MaxTemp.AutoSize = True
        Me.lblLoop2MaxTemp.BackColor = System.Drawing.Color.LemonChiffon
        Me.lblLoop2MaxTemp.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLoop2MaxTemp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLoop2MaxTemp.Location = New System.Drawing.Point(387, 83)
        Me.lblLoop2MaxTemp.Name = "lblLoop2MaxTemp"
        Me.lblLoop2MaxTemp.Size = New System.Drawing.Size(65, 15)
        Me.lblLoop2MaxTemp.TabIndex = 813
        Me.lblLoop2MaxTemp.Text = "OTP : 64 C"
        Me.lblLoop2MaxTemp.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblLoop2OvtpThresh
        '
        Me.lblLoop2OvtpThresh.AutoSize = True
        Me.lblLoop2OvtpThresh.BackColor = System.Drawing.Color.LemonChiffon
        Me.lblLoop2OvtpThresh.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLoop2OvtpThresh.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLoop2OvtpThresh.Location = New System.Drawing.Point(375, 138)
        Me.lblLoop2OvtpThresh.Name = "lblLoop2OvtpThresh"
        Me.lblLoop2OvtpThresh.Size = New System.Drawing.Size(89, 15)
        Me.lblLoop2OvtpThresh.TabIndex = 815
        Me.lblLoop2OvtpThresh.Text = "VR_HOT : 64 C"
        Me.lblLoop2OvtpThresh.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'trkLoop2MaxTemp
        '
        Me.trkLoop2MaxTemp.AutoSize = False
        Me.trkLoop2MaxTemp.BackColor = System.Drawing.Color.Goldenrod
        Me.trkLoop2MaxTemp.Location = New System.Drawing.Point(297, 62)
        Me.trkLoop2MaxTemp.Maximum = 255
        Me.trkLoop2MaxTemp.Name = "trkLoop2MaxTemp"
        Me.trkLoop2MaxTemp.Size = New System.Drawing.Size(242, 40)
        Me.trkLoop2MaxTemp.TabIndex = 812
        Me.trkLoop2MaxTemp.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'trkLoop2OvtpThresh
        '
        Me.trkLoop2OvtpThresh.AutoSize = False
        Me.trkLoop2OvtpThresh.BackColor = System.Drawing.Color.PaleGoldenrod
        Me.trkLoop2OvtpThresh.Location = New System.Drawing.Point(297, 118)
        Me.trkLoop2OvtpThresh.Maximum = 255
        Me.trkLoop2OvtpThresh.Name = "trkLoop2OvtpThresh"
        Me.trkLoop2OvtpThresh.Size = New System.Drawing.Size(242, 40)
        Me.trkLoop2OvtpThresh.TabIndex = 814
        Me.trkLoop2OvtpThresh.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'lblLoop1MaxTemp
        '
        Me.lblLoop1MaxTemp.AutoSize = True
        Me.lblLoop1MaxTemp.BackColor = System.Drawing.Color.LemonChiffon
        Me.lblLoop1MaxTemp.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLoop1MaxTemp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLoop1MaxTemp.Location = New System.Drawing.Point(116, 83)
        Me.lblLoop1MaxTemp.Name = "lblLoop1MaxTemp"
        Me.lblLoop1MaxTemp.Size = New System.Drawing.Size(65, 15)
        Me.lblLoop1MaxTemp.TabIndex = 806
        Me.lblLoop1MaxTemp.Text = "OTP : 64 C"
        Me.lblLoop1MaxTemp.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblLoop1OvtpThresh
        '
        Me.lblLoop1OvtpThresh.AutoSize = True
        Me.lblLoop1OvtpThresh.BackColor = System.Drawing.Color.LemonChiffon
        Me.lblLoop1OvtpThresh.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLoop1OvtpThresh.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLoop1OvtpThresh.Location = New System.Drawing.Point(104, 138)
        Me.lblLoop1OvtpThresh.Name = "lblLoop1OvtpThresh"
        Me.lblLoop1OvtpThresh.Size = New System.Drawing.Size(89, 15)
        Me.lblLoop1OvtpThresh.TabIndex = 808
        Me.lblLoop1OvtpThresh.Text = "VR_HOT : 64 C"
        Me.lblLoop1OvtpThresh.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'trkLoop1MaxTemp
        '
        Me.trkLoop1MaxTemp.AutoSize = False
        Me.trkLoop1MaxTemp.BackColor = System.Drawing.Color.Goldenrod
        Me.trkLoop1MaxTemp.Location = New System.Drawing.Point(26, 62)
        Me.trkLoop1MaxTemp.Maximum = 255
        Me.trkLoop1MaxTemp.Name = "trkLoop1MaxTemp"
        Me.trkLoop1MaxTemp.Size = New System.Drawing.Size(242, 40)
        Me.trkLoop1MaxTemp.TabIndex = 805
        Me.trkLoop1MaxTemp.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'trkLoop1OvtpThresh
        '
        Me.trkLoop1OvtpThresh.AutoSize = False
        Me.trkLoop1OvtpThresh.BackColor = System.Drawing.Color.PaleGoldenrod
        Me.trkLoop1OvtpThresh.Location = New System.Drawing.Point(26, 118)
        Me.trkLoop1OvtpThresh.Maximum = 255
        Me.trkLoop1OvtpThresh.Name = "trkLoop1OvtpThresh"
        Me.trkLoop1OvtpThresh.Size = New System.Drawing.Size(242, 40)
        Me.trkLoop1OvtpThresh.TabIndex = 807
        Me.trkLoop1OvtpThresh.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.White
        Me.PictureBox1.BackgroundImage = CType(resources.GetObject("PictureBox1.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox1.Location = New System.Drawing.Point(108, 211)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(356, 228)
        Me.PictureBox1.TabIndex = 809
        Me.PictureBox1.TabStop = False
        '
        'tabOCP
        '
        Me.tabOCP.BackColor = System.Drawing.SystemColors.Control
        Me.tabOCP.Controls.Add(Me.grpLoop2OCP)
        Me.tabOCP.Controls.Add(Me.grpLoop1OCP)
        Me.tabOCP.Controls.Add(Me.PictureBox3)
        Me.tabOCP.Location = New System.Drawing.Point(4, 22)
        Me.tabOCP.Name = "tabOCP"
        Me.tabOCP.Padding = New System.Windows.Forms.Padding(3)
        Me.tabOCP.Size = New System.Drawing.Size(572, 480)
        Me.tabOCP.TabIndex = 2
        Me.tabOCP.Text = "OCP"
        '
        'grpLoop2OCP
        '
        Me.grpLoop2OCP.BackColor = System.Drawing.Color.White
        Me.grpLoop2OCP.Controls.Add(Me.PanelcboLoop2OCPMode)
        Me.grpLoop2OCP.Controls.Add(Me.Label12)
        Me.grpLoop2OCP.Controls.Add(Me.Label24)
        Me.grpLoop2OCP.Controls.Add(Me.lblLoop2PhaseCurrentLimit)
        Me.grpLoop2OCP.Controls.Add(Me.nudLoop2PhaseCurrentLimit)
        Me.grpLoop2OCP.Controls.Add(Me.Label23)
        Me.grpLoop2OCP.Controls.Add(Me.Label4)
        Me.grpLoop2OCP.Controls.Add(Me.Label6)
        Me.grpLoop2OCP.Controls.Add(Me.lblLoop2FastOCP)
        Me.grpLoop2OCP.Controls.Add(Me.nudLoop2OCP)
        Me.grpLoop2OCP.Controls.Add(Me.Label9)
        Me.grpLoop2OCP.Controls.Add(Me.nudLoop2IccMax)
        Me.grpLoop2OCP.Controls.Add(Me.Label10)
        Me.grpLoop2OCP.Location = New System.Drawing.Point(295, 255)
        Me.grpLoop2OCP.Name = "grpLoop2OCP"
        Me.grpLoop2OCP.Size = New System.Drawing.Size(271, 174)
        Me.grpLoop2OCP.TabIndex = 800
        Me.grpLoop2OCP.TabStop = False
        Me.grpLoop2OCP.Text = "Loop 2"
        '
        'PanelcboLoop2OCPMode
        '
        Me.PanelcboLoop2OCPMode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelcboLoop2OCPMode.Controls.Add(Me.cboLoop2OCPMode)
        Me.PanelcboLoop2OCPMode.Location = New System.Drawing.Point(83, 110)
        Me.PanelcboLoop2OCPMode.Name = "PanelcboLoop2OCPMode"
        Me.PanelcboLoop2OCPMode.Size = New System.Drawing.Size(182, 23)
        Me.PanelcboLoop2OCPMode.TabIndex = 801
        '
        'cboLoop2OCPMode
        '
        Me.cboLoop2OCPMode.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cboLoop2OCPMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLoop2OCPMode.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cboLoop2OCPMode.FormattingEnabled = True
        Me.cboLoop2OCPMode.Items.AddRange(New Object() {"Constant Current Limit", "Shutdown", "Hiccup forever", "Hiccup 6 times, then shutdown"})
        Me.cboLoop2OCPMode.Location = New System.Drawing.Point(0, 0)
        Me.cboLoop2OCPMode.Name = "cboLoop2OCPMode"
        Me.cboLoop2OCPMode.Size = New System.Drawing.Size(180, 21)
        Me.cboLoop2OCPMode.TabIndex = 838
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(18, 40)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(124, 15)
        Me.Label12.TabIndex = 839
        Me.Label12.Text = "Over Current Warning"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label24.Location = New System.Drawing.Point(18, 112)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(67, 15)
        Me.Label24.TabIndex = 837
        Me.Label24.Text = "OCP Mode"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblLoop2PhaseCurrentLimit
        '
        Me.lblLoop2PhaseCurrentLimit.AutoSize = True
        Me.lblLoop2PhaseCurrentLimit.BackColor = System.Drawing.SystemColors.Control
        Me.lblLoop2PhaseCurrentLimit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLoop2PhaseCurrentLimit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLoop2PhaseCurrentLimit.Location = New System.Drawing.Point(197, 137)
        Me.lblLoop2PhaseCurrentLimit.Name = "lblLoop2PhaseCurrentLimit"
        Me.lblLoop2PhaseCurrentLimit.Size = New System.Drawing.Size(14, 15)
        Me.lblLoop2PhaseCurrentLimit.TabIndex = 834
        Me.lblLoop2PhaseCurrentLimit.Text = "A"
        Me.lblLoop2PhaseCurrentLimit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'nudLoop2PhaseCurrentLimit
        '
        Me.nudLoop2PhaseCurrentLimit.DecimalPlaces = 1
        Me.nudLoop2PhaseCurrentLimit.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.nudLoop2PhaseCurrentLimit.Location = New System.Drawing.Point(138, 135)
        Me.nudLoop2PhaseCurrentLimit.Maximum = New Decimal(New Integer() {1275, 0, 0, 65536})
        Me.nudLoop2PhaseCurrentLimit.Name = "nudLoop2PhaseCurrentLimit"
        Me.nudLoop2PhaseCurrentLimit.Size = New System.Drawing.Size(59, 20)
        Me.nudLoop2PhaseCurrentLimit.TabIndex = 836
        Me.nudLoop2PhaseCurrentLimit.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudLoop2PhaseCurrentLimit.Value = New Decimal(New Integer() {15, 0, 0, 0})
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label23.Location = New System.Drawing.Point(20, 137)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(115, 15)
        Me.Label23.TabIndex = 835
        Me.Label23.Text = "Phase Current Limit"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(138, 64)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(92, 18)
        Me.Label4.TabIndex = 833
        Me.Label4.Text = "Trigger Level"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(129, 19)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(101, 18)
        Me.Label6.TabIndex = 832
        Me.Label6.Text = "Warning Level"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblLoop2FastOCP
        '
        Me.lblLoop2FastOCP.AutoSize = True
        Me.lblLoop2FastOCP.BackColor = System.Drawing.SystemColors.Control
        Me.lblLoop2FastOCP.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLoop2FastOCP.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLoop2FastOCP.Location = New System.Drawing.Point(216, 89)
        Me.lblLoop2FastOCP.Name = "lblLoop2FastOCP"
        Me.lblLoop2FastOCP.Size = New System.Drawing.Size(14, 15)
        Me.lblLoop2FastOCP.TabIndex = 826
        Me.lblLoop2FastOCP.Text = "A"
        Me.lblLoop2FastOCP.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'nudLoop2OCP
        '
        Me.nudLoop2OCP.Increment = New Decimal(New Integer() {2, 0, 0, 0})
        Me.nudLoop2OCP.Location = New System.Drawing.Point(157, 87)
        Me.nudLoop2OCP.Maximum = New Decimal(New Integer() {510, 0, 0, 0})
        Me.nudLoop2OCP.Name = "nudLoop2OCP"
        Me.nudLoop2OCP.Size = New System.Drawing.Size(59, 20)
        Me.nudLoop2OCP.TabIndex = 828
        Me.nudLoop2OCP.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudLoop2OCP.Value = New Decimal(New Integer() {15, 0, 0, 0})
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(18, 89)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(133, 15)
        Me.Label9.TabIndex = 827
        Me.Label9.Text = "Over Current Protection"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nudLoop2IccMax
        '
        Me.nudLoop2IccMax.Increment = New Decimal(New Integer() {2, 0, 0, 0})
        Me.nudLoop2IccMax.Location = New System.Drawing.Point(146, 40)
        Me.nudLoop2IccMax.Maximum = New Decimal(New Integer() {510, 0, 0, 0})
        Me.nudLoop2IccMax.Name = "nudLoop2IccMax"
        Me.nudLoop2IccMax.Size = New System.Drawing.Size(58, 20)
        Me.nudLoop2IccMax.TabIndex = 831
        Me.nudLoop2IccMax.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudLoop2IccMax.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(205, 42)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(14, 15)
        Me.Label10.TabIndex = 829
        Me.Label10.Text = "A"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grpLoop1OCP
        '
        Me.grpLoop1OCP.BackColor = System.Drawing.Color.White
        Me.grpLoop1OCP.Controls.Add(Me.PanelcboLoop1OCPMode)
        Me.grpLoop1OCP.Controls.Add(Me.Label25)
        Me.grpLoop1OCP.Controls.Add(Me.lblLoop1PhaseCurrentLimit)
        Me.grpLoop1OCP.Controls.Add(Me.nudLoop1PhaseCurrentLimit)
        Me.grpLoop1OCP.Controls.Add(Me.Label20)
        Me.grpLoop1OCP.Controls.Add(Me.Label15)
        Me.grpLoop1OCP.Controls.Add(Me.Label13)
        Me.grpLoop1OCP.Controls.Add(Me.lblLoop1FastOCP)
        Me.grpLoop1OCP.Controls.Add(Me.nudLoop1OCP)
        Me.grpLoop1OCP.Controls.Add(Me.Label545)
        Me.grpLoop1OCP.Controls.Add(Me.nudLoop1IccMax)
        Me.grpLoop1OCP.Controls.Add(Me.Label2)
        Me.grpLoop1OCP.Controls.Add(Me.Label1)
        Me.grpLoop1OCP.Location = New System.Drawing.Point(6, 255)
        Me.grpLoop1OCP.Name = "grpLoop1OCP"
        Me.grpLoop1OCP.Size = New System.Drawing.Size(283, 174)
        Me.grpLoop1OCP.TabIndex = 799
        Me.grpLoop1OCP.TabStop = False
        Me.grpLoop1OCP.Text = "Loop 1"
        '
        'PanelcboLoop1OCPMode
        '
        Me.PanelcboLoop1OCPMode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelcboLoop1OCPMode.Controls.Add(Me.cboLoop1OCPMode)
        Me.PanelcboLoop1OCPMode.Location = New System.Drawing.Point(95, 109)
        Me.PanelcboLoop1OCPMode.Name = "PanelcboLoop1OCPMode"
        Me.PanelcboLoop1OCPMode.Size = New System.Drawing.Size(182, 23)
        Me.PanelcboLoop1OCPMode.TabIndex = 801
        '
        'cboLoop1OCPMode
        '
        Me.cboLoop1OCPMode.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cboLoop1OCPMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLoop1OCPMode.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cboLoop1OCPMode.FormattingEnabled = True
        Me.cboLoop1OCPMode.Items.AddRange(New Object() {"Constant Current Limit", "Shutdown", "Hiccup forever", "Hiccup 6 times, then shutdown"})
        Me.cboLoop1OCPMode.Location = New System.Drawing.Point(0, 0)
        Me.cboLoop1OCPMode.Name = "cboLoop1OCPMode"
        Me.cboLoop1OCPMode.Size = New System.Drawing.Size(180, 21)
        Me.cboLoop1OCPMode.TabIndex = 840
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label25.Location = New System.Drawing.Point(24, 112)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(67, 15)
        Me.Label25.TabIndex = 839
        Me.Label25.Text = "OCP Mode"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblLoop1PhaseCurrentLimit
        '
        Me.lblLoop1PhaseCurrentLimit.AutoSize = True
        Me.lblLoop1PhaseCurrentLimit.BackColor = System.Drawing.SystemColors.Control
        Me.lblLoop1PhaseCurrentLimit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLoop1PhaseCurrentLimit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLoop1PhaseCurrentLimit.Location = New System.Drawing.Point(205, 138)
        Me.lblLoop1PhaseCurrentLimit.Name = "lblLoop1PhaseCurrentLimit"
        Me.lblLoop1PhaseCurrentLimit.Size = New System.Drawing.Size(14, 15)
        Me.lblLoop1PhaseCurrentLimit.TabIndex = 836
        Me.lblLoop1PhaseCurrentLimit.Text = "A"
        Me.lblLoop1PhaseCurrentLimit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'nudLoop1PhaseCurrentLimit
        '
        Me.nudLoop1PhaseCurrentLimit.DecimalPlaces = 1
        Me.nudLoop1PhaseCurrentLimit.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.nudLoop1PhaseCurrentLimit.Location = New System.Drawing.Point(146, 136)
        Me.nudLoop1PhaseCurrentLimit.Maximum = New Decimal(New Integer() {1275, 0, 0, 65536})
        Me.nudLoop1PhaseCurrentLimit.Name = "nudLoop1PhaseCurrentLimit"
        Me.nudLoop1PhaseCurrentLimit.Size = New System.Drawing.Size(58, 20)
        Me.nudLoop1PhaseCurrentLimit.TabIndex = 838
        Me.nudLoop1PhaseCurrentLimit.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudLoop1PhaseCurrentLimit.Value = New Decimal(New Integer() {15, 0, 0, 0})
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label20.Location = New System.Drawing.Point(25, 138)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(115, 15)
        Me.Label20.TabIndex = 837
        Me.Label20.Text = "Phase Current Limit"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.Blue
        Me.Label15.Location = New System.Drawing.Point(144, 65)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(92, 18)
        Me.Label15.TabIndex = 835
        Me.Label15.Text = "Trigger Level"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Blue
        Me.Label13.Location = New System.Drawing.Point(135, 19)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(101, 18)
        Me.Label13.TabIndex = 834
        Me.Label13.Text = "Warning Level"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblLoop1FastOCP
        '
        Me.lblLoop1FastOCP.AutoSize = True
        Me.lblLoop1FastOCP.BackColor = System.Drawing.SystemColors.Control
        Me.lblLoop1FastOCP.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLoop1FastOCP.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLoop1FastOCP.Location = New System.Drawing.Point(222, 86)
        Me.lblLoop1FastOCP.Name = "lblLoop1FastOCP"
        Me.lblLoop1FastOCP.Size = New System.Drawing.Size(14, 15)
        Me.lblLoop1FastOCP.TabIndex = 828
        Me.lblLoop1FastOCP.Text = "A"
        Me.lblLoop1FastOCP.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'nudLoop1OCP
        '
        Me.nudLoop1OCP.Increment = New Decimal(New Integer() {2, 0, 0, 0})
        Me.nudLoop1OCP.Location = New System.Drawing.Point(163, 86)
        Me.nudLoop1OCP.Maximum = New Decimal(New Integer() {1022, 0, 0, 0})
        Me.nudLoop1OCP.Name = "nudLoop1OCP"
        Me.nudLoop1OCP.Size = New System.Drawing.Size(58, 20)
        Me.nudLoop1OCP.TabIndex = 830
        Me.nudLoop1OCP.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudLoop1OCP.Value = New Decimal(New Integer() {15, 0, 0, 0})
        '
        'Label545
        '
        Me.Label545.AutoSize = True
        Me.Label545.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label545.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label545.Location = New System.Drawing.Point(24, 88)
        Me.Label545.Name = "Label545"
        Me.Label545.Size = New System.Drawing.Size(133, 15)
        Me.Label545.TabIndex = 829
        Me.Label545.Text = "Over Current Protection"
        Me.Label545.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nudLoop1IccMax
        '
        Me.nudLoop1IccMax.Increment = New Decimal(New Integer() {2, 0, 0, 0})
        Me.nudLoop1IccMax.Location = New System.Drawing.Point(155, 39)
        Me.nudLoop1IccMax.Maximum = New Decimal(New Integer() {1022, 0, 0, 0})
        Me.nudLoop1IccMax.Name = "nudLoop1IccMax"
        Me.nudLoop1IccMax.Size = New System.Drawing.Size(58, 20)
        Me.nudLoop1IccMax.TabIndex = 833
        Me.nudLoop1IccMax.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudLoop1IccMax.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(215, 41)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(14, 15)
        Me.Label2.TabIndex = 831
        Me.Label2.Text = "A"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(24, 41)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(124, 15)
        Me.Label1.TabIndex = 832
        Me.Label1.Text = "Over Current Warning"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PictureBox3
        '
        Me.PictureBox3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox3.Image = My.Resources.Resources.OCPAcadia
        Me.PictureBox3.Location = New System.Drawing.Point(128, 18)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(317, 202)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox3.TabIndex = 762
        Me.PictureBox3.TabStop = False
        '
        'tabVaux
        '
        Me.tabVaux.BackColor = System.Drawing.SystemColors.Control
        Me.tabVaux.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.tabVaux.Controls.Add(Me.grpVauxUVFault)
        Me.tabVaux.Controls.Add(Me.chkVauxEn)
        Me.tabVaux.Controls.Add(Me.PictureBox4)
        Me.tabVaux.Location = New System.Drawing.Point(4, 22)
        Me.tabVaux.Name = "tabVaux"
        Me.tabVaux.Padding = New System.Windows.Forms.Padding(3)
        Me.tabVaux.Size = New System.Drawing.Size(572, 480)
        Me.tabVaux.TabIndex = 4
        Me.tabVaux.Text = "Vaux"
        '
        'grpVauxUVFault
        '
        Me.grpVauxUVFault.Controls.Add(Me.Label21)
        Me.grpVauxUVFault.Controls.Add(Me.chkEnVauxUVFault)
        Me.grpVauxUVFault.Controls.Add(Me.nudVauxUVOnThr)
        Me.grpVauxUVFault.Controls.Add(Me.Label19)
        Me.grpVauxUVFault.Controls.Add(Me.lblVauxUVOnThr)
        Me.grpVauxUVFault.Controls.Add(Me.lblVauxUVOffThr)
        Me.grpVauxUVFault.Controls.Add(Me.nudVauxUVOffThr)
        Me.grpVauxUVFault.Location = New System.Drawing.Point(146, 18)
        Me.grpVauxUVFault.Name = "grpVauxUVFault"
        Me.grpVauxUVFault.Size = New System.Drawing.Size(284, 88)
        Me.grpVauxUVFault.TabIndex = 821
        Me.grpVauxUVFault.TabStop = False
        Me.grpVauxUVFault.Text = "Vaux UV Fault"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label21.Location = New System.Drawing.Point(16, 40)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(130, 15)
        Me.Label21.TabIndex = 818
        Me.Label21.Text = "Vaux UV On Threshold"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkEnVauxUVFault
        '
        Me.chkEnVauxUVFault.AutoSize = True
        Me.chkEnVauxUVFault.Checked = True
        Me.chkEnVauxUVFault.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkEnVauxUVFault.Location = New System.Drawing.Point(20, 15)
        Me.chkEnVauxUVFault.Name = "chkEnVauxUVFault"
        Me.chkEnVauxUVFault.Size = New System.Drawing.Size(224, 17)
        Me.chkEnVauxUVFault.TabIndex = 813
        Me.chkEnVauxUVFault.Text = "Enable Vaux undervoltage fault protection"
        Me.chkEnVauxUVFault.UseVisualStyleBackColor = True
        '
        'nudVauxUVOnThr
        '
        Me.nudVauxUVOnThr.Location = New System.Drawing.Point(152, 38)
        Me.nudVauxUVOnThr.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.nudVauxUVOnThr.Name = "nudVauxUVOnThr"
        Me.nudVauxUVOnThr.Size = New System.Drawing.Size(53, 20)
        Me.nudVauxUVOnThr.TabIndex = 819
        Me.nudVauxUVOnThr.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label19.Location = New System.Drawing.Point(17, 68)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(129, 15)
        Me.Label19.TabIndex = 815
        Me.Label19.Text = "Vaux UV Off Threshold"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblVauxUVOnThr
        '
        Me.lblVauxUVOnThr.AutoSize = True
        Me.lblVauxUVOnThr.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVauxUVOnThr.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblVauxUVOnThr.Location = New System.Drawing.Point(211, 40)
        Me.lblVauxUVOnThr.Name = "lblVauxUVOnThr"
        Me.lblVauxUVOnThr.Size = New System.Drawing.Size(48, 15)
        Me.lblVauxUVOnThr.TabIndex = 817
        Me.lblVauxUVOnThr.Text = "0.031 V"
        Me.lblVauxUVOnThr.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblVauxUVOffThr
        '
        Me.lblVauxUVOffThr.AutoSize = True
        Me.lblVauxUVOffThr.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVauxUVOffThr.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblVauxUVOffThr.Location = New System.Drawing.Point(211, 66)
        Me.lblVauxUVOffThr.Name = "lblVauxUVOffThr"
        Me.lblVauxUVOffThr.Size = New System.Drawing.Size(48, 15)
        Me.lblVauxUVOffThr.TabIndex = 814
        Me.lblVauxUVOffThr.Text = "0.031 V"
        Me.lblVauxUVOffThr.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'nudVauxUVOffThr
        '
        Me.nudVauxUVOffThr.Location = New System.Drawing.Point(152, 64)
        Me.nudVauxUVOffThr.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.nudVauxUVOffThr.Name = "nudVauxUVOffThr"
        Me.nudVauxUVOffThr.Size = New System.Drawing.Size(53, 20)
        Me.nudVauxUVOffThr.TabIndex = 816
        Me.nudVauxUVOffThr.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'chkVauxEn
        '
        Me.chkVauxEn.AutoSize = True
        Me.chkVauxEn.Checked = True
        Me.chkVauxEn.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkVauxEn.Location = New System.Drawing.Point(208, 3)
        Me.chkVauxEn.Name = "chkVauxEn"
        Me.chkVauxEn.Size = New System.Drawing.Size(159, 17)
        Me.chkVauxEn.TabIndex = 812
        Me.chkVauxEn.Text = "Enable observation of Vaux "
        Me.chkVauxEn.UseVisualStyleBackColor = True
        '
        'PictureBox4
        '
        Me.PictureBox4.BackColor = System.Drawing.Color.White
        Me.PictureBox4.Image = My.Resources.Resources.VauxAcadiaR2
        Me.PictureBox4.Location = New System.Drawing.Point(56, 112)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(461, 352)
        Me.PictureBox4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox4.TabIndex = 0
        Me.PictureBox4.TabStop = False
        '
        'epProtection
        '
        Me.epProtection.ContainerControl = Me
        Me.epProtection.Icon = CType(resources.GetObject("epProtection.Icon"), System.Drawing.Icon)
        '
        'btnHelp
        '
        Me.btnHelp.BackColor = System.Drawing.Color.Transparent
        Me.btnHelp.BackgroundImage = My.Resources.Resources.HelpFileIcon
        Me.btnHelp.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnHelp.FlatAppearance.BorderSize = 0
        Me.btnHelp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnHelp.Location = New System.Drawing.Point(551, 518)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(31, 31)
        Me.btnHelp.TabIndex = 894
        Me.btnHelp.UseVisualStyleBackColor = False
        '
        'RangeleyProtection
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(589, 578)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.tbcProtection)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.btnApply)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "RangeleyProtection"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "XDPE132G5C Protection"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.tbcProtection.ResumeLayout(False)
        Me.tabSummary.ResumeLayout(False)
        Me.grpVaux.ResumeLayout(False)
        Me.grpVaux.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.grpVinOVP.ResumeLayout(False)
        Me.grpVinOVP.PerformLayout()
        Me.grpVinUVP.ResumeLayout(False)
        Me.grpVinUVP.PerformLayout()
        Me.grpOTP.ResumeLayout(False)
        Me.grpOTP.PerformLayout()
        Me.grpVoutOVP.ResumeLayout(False)
        Me.grpVoutOVP.PerformLayout()
        Me.grpVoutUVP.ResumeLayout(False)
        Me.grpVoutUVP.PerformLayout()
        Me.tabVoutUVPOVP.ResumeLayout(False)
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.PanelcboLoop1UvpThreshold.ResumeLayout(False)
        Me.PanelcboLoop1ReltiveUVPThrEn.ResumeLayout(False)
        Me.PanelcboLoop2UvpThreshold.ResumeLayout(False)
        Me.PanelcboLoop2ReltiveUVPThrEn.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.PanelcboFixedOVPThreshold.ResumeLayout(False)
        Me.PanelcboLoop2OvpThreshold.ResumeLayout(False)
        Me.PanelcboLoop1OvpThreshold.ResumeLayout(False)
        Me.PanelcboLoop2ReltiveOVPThrEn.ResumeLayout(False)
        Me.PanelcboLoop1ReltiveOVPThrEn.ResumeLayout(False)
        Me.tabVinOVPUVP.ResumeLayout(False)
        Me.tabVinOVPUVP.PerformLayout()
        Me.grpLoop2Vin.ResumeLayout(False)
        Me.grpLoop2Vin.PerformLayout()
        Me.PanelcboVin2OVResponse.ResumeLayout(False)
        CType(Me.trkVin2OVFaultLimit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trkVin2On, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trkVin2Off, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpLoop1Vin.ResumeLayout(False)
        Me.grpLoop1Vin.PerformLayout()
        Me.PanelcboVin1OVResponse.ResumeLayout(False)
        CType(Me.trkVin1OVFaultLimit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trkVin1On, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trkVin1Off, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabOTP.ResumeLayout(False)
        Me.tabOTP.PerformLayout()
        CType(Me.trkLoop2MaxTemp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trkLoop2OvtpThresh, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trkLoop1MaxTemp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trkLoop1OvtpThresh, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabOCP.ResumeLayout(False)
        Me.grpLoop2OCP.ResumeLayout(False)
        Me.grpLoop2OCP.PerformLayout()
        Me.PanelcboLoop2OCPMode.ResumeLayout(False)
        CType(Me.nudLoop2PhaseCurrentLimit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudLoop2OCP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudLoop2IccMax, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpLoop1OCP.ResumeLayout(False)
        Me.grpLoop1OCP.PerformLayout()
        Me.PanelcboLoop1OCPMode.ResumeLayout(False)
        CType(Me.nudLoop1PhaseCurrentLimit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudLoop1OCP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudLoop1IccMax, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabVaux.ResumeLayout(False)
        Me.tabVaux.PerformLayout()
        Me.grpVauxUVFault.ResumeLayout(False)
        Me.grpVauxUVFault.PerformLayout()
        CType(Me.nudVauxUVOnThr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudVauxUVOffThr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.epProtection, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
