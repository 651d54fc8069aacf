Partial Class frmLanletraSvi3Emulator
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.pnl1 = New System.Windows.Forms.Panel()
        Me.radCmdVID = New System.Windows.Forms.RadioButton()
        Me.radCmdAddress = New System.Windows.Forms.RadioButton()
        Me.radCmdPS = New System.Windows.Forms.RadioButton()
        Me.radCmdRead = New System.Windows.Forms.RadioButton()
        Me.radCmdWrite = New System.Windows.Forms.RadioButton()
        Me.radCmdReset = New System.Windows.Forms.RadioButton()
        Me.radCmdGlobal = New System.Windows.Forms.RadioButton()
        Me.cboRegularGlobal = New System.Windows.Forms.ComboBox()
        Me.pnlAddress = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.nudAddress = New System.Windows.Forms.NumericUpDown()
        Me.pnlVID = New System.Windows.Forms.Panel()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.nudVID = New System.Windows.Forms.NumericUpDown()
        Me.pnlPS = New System.Windows.Forms.Panel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.nudPS = New System.Windows.Forms.NumericUpDown()
        Me.pnlRegister = New System.Windows.Forms.Panel()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.nudRegister = New System.Windows.Forms.NumericUpDown()
        Me.pnlData = New System.Windows.Forms.Panel()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.nudData = New System.Windows.Forms.NumericUpDown()
        Me.chkVidPsi = New System.Windows.Forms.CheckBox()
        Me.pnlSvi3Mfg = New System.Windows.Forms.Panel()
        Me.radSvi3 = New System.Windows.Forms.RadioButton()
        Me.radMfg = New System.Windows.Forms.RadioButton()
        Me.pnl2 = New System.Windows.Forms.Panel()
        Me.radGoodCRC = New System.Windows.Forms.RadioButton()
        Me.radBadCRC = New System.Windows.Forms.RadioButton()
        Me.lblCrcStatus = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.nudDelay = New System.Windows.Forms.NumericUpDown()
        Me.lblDelay = New System.Windows.Forms.Label()
        Me.Label304 = New System.Windows.Forms.Label()
        Me.lblTxFrameNumber = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.rad50MHz = New System.Windows.Forms.RadioButton()
        Me.rad25MHz = New System.Windows.Forms.RadioButton()
        Me.rad12MHz = New System.Windows.Forms.RadioButton()
        Me.rad5MHz = New System.Windows.Forms.RadioButton()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.cboGlobalCmd = New System.Windows.Forms.ComboBox()
        Me.btnGlobalCmd = New System.Windows.Forms.Button()
        Me.btnStatus = New System.Windows.Forms.Button()
        Me.btnReadSVT = New System.Windows.Forms.Button()
        Me.lblSvtState = New System.Windows.Forms.Label()
        Me.btnSkipInitialization = New System.Windows.Forms.Button()
        Me.lblInitState = New System.Windows.Forms.Label()
        Me.lblRxDiAddress = New System.Windows.Forms.Label()
        Me.lblRxDoAddress = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cboIoutScale = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cboIinScale = New System.Windows.Forms.ComboBox()
        Me.chkSvi3 = New System.Windows.Forms.CheckBox()
        Me.chkMfg = New System.Windows.Forms.CheckBox()
        Me.btnHelp = New System.Windows.Forms.Button()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtCustomCommand = New System.Windows.Forms.TextBox()
        Me.btnCustomSend = New System.Windows.Forms.Button()
        Me.chkCustomLoop = New System.Windows.Forms.CheckBox()
        Me.btnCustomSave = New System.Windows.Forms.Button()
        Me.btnCustomLoad = New System.Windows.Forms.Button()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.lvwTransmit = New System.Windows.Forms.ListView()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.btnEdit = New System.Windows.Forms.Button()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.btnDeleteAll = New System.Windows.Forms.Button()
        Me.btnMoveUp = New System.Windows.Forms.Button()
        Me.btnMoveDown = New System.Windows.Forms.Button()
        Me.btnSend = New System.Windows.Forms.Button()
        Me.chkSvdLoop = New System.Windows.Forms.CheckBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.lvwReceive = New System.Windows.Forms.ListView()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnLoad = New System.Windows.Forms.Button()
        Me.TxNumber = New System.Windows.Forms.ColumnHeader()
        Me.Command = New System.Windows.Forms.ColumnHeader()
        Me.Address = New System.Windows.Forms.ColumnHeader()
        Me.PowerState = New System.Windows.Forms.ColumnHeader()
        Me.Register = New System.Windows.Forms.ColumnHeader()
        Me.WriteData = New System.Windows.Forms.ColumnHeader()
        Me.VID = New System.Windows.Forms.ColumnHeader()
        Me.CRC = New System.Windows.Forms.ColumnHeader()
        Me.Delay = New System.Windows.Forms.ColumnHeader()
        Me.Svi3Mfg = New System.Windows.Forms.ColumnHeader()
        Me.RxNumber = New System.Windows.Forms.ColumnHeader()
        Me.RxType = New System.Windows.Forms.ColumnHeader()
        Me.RxValue = New System.Windows.Forms.ColumnHeader()
        Me.RxData = New System.Windows.Forms.ColumnHeader()
        Me.RxCRC = New System.Windows.Forms.ColumnHeader()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.tssMessage = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tssLicenseTime = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.tmrAlert = New System.Windows.Forms.Timer(Me.components)
        Me.tmrLicense = New System.Windows.Forms.Timer(Me.components)
        CType(Me.nudAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudVID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudPS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudRegister, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudDelay, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.pnlAddress.SuspendLayout()
        Me.pnlVID.SuspendLayout()
        Me.pnlPS.SuspendLayout()
        Me.pnlRegister.SuspendLayout()
        Me.pnlData.SuspendLayout()
        Me.pnlSvi3Mfg.SuspendLayout()
        Me.pnl2.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblTxFrameNumber)
        Me.GroupBox1.Controls.Add(Me.Label304)
        Me.GroupBox1.Controls.Add(Me.lblDelay)
        Me.GroupBox1.Controls.Add(Me.nudDelay)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.pnl2)
        Me.GroupBox1.Controls.Add(Me.pnlSvi3Mfg)
        Me.GroupBox1.Controls.Add(Me.pnlData)
        Me.GroupBox1.Controls.Add(Me.pnlRegister)
        Me.GroupBox1.Controls.Add(Me.pnlPS)
        Me.GroupBox1.Controls.Add(Me.pnlVID)
        Me.GroupBox1.Controls.Add(Me.pnlAddress)
        Me.GroupBox1.Controls.Add(Me.cboRegularGlobal)
        Me.GroupBox1.Controls.Add(Me.pnl1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(430, 290)
        Me.GroupBox1.Text = "Frame"
        '
        'pnl1
        '
        Me.pnl1.Controls.Add(Me.radCmdGlobal)
        Me.pnl1.Controls.Add(Me.radCmdReset)
        Me.pnl1.Controls.Add(Me.radCmdWrite)
        Me.pnl1.Controls.Add(Me.radCmdRead)
        Me.pnl1.Controls.Add(Me.radCmdPS)
        Me.pnl1.Controls.Add(Me.radCmdAddress)
        Me.pnl1.Controls.Add(Me.radCmdVID)
        Me.pnl1.Location = New System.Drawing.Point(8, 18)
        Me.pnl1.Name = "pnl1"
        Me.pnl1.Size = New System.Drawing.Size(130, 200)
        '
        'radCmdVID
        '
        Me.radCmdVID.Checked = True
        Me.radCmdVID.AutoSize = True
        Me.radCmdVID.Location = New System.Drawing.Point(3, 3)
        Me.radCmdVID.Name = "radCmdVID"
        Me.radCmdVID.Size = New System.Drawing.Size(110, 20)
        Me.radCmdVID.Text = "VID"
        '
        'radCmdAddress
        '
        Me.radCmdAddress.AutoSize = True
        Me.radCmdAddress.Location = New System.Drawing.Point(3, 29)
        Me.radCmdAddress.Name = "radCmdAddress"
        Me.radCmdAddress.Size = New System.Drawing.Size(110, 20)
        Me.radCmdAddress.Text = "Address"
        '
        'radCmdPS
        '
        Me.radCmdPS.AutoSize = True
        Me.radCmdPS.Location = New System.Drawing.Point(3, 55)
        Me.radCmdPS.Name = "radCmdPS"
        Me.radCmdPS.Size = New System.Drawing.Size(110, 20)
        Me.radCmdPS.Text = "Power State"
        '
        'radCmdRead
        '
        Me.radCmdRead.AutoSize = True
        Me.radCmdRead.Location = New System.Drawing.Point(3, 81)
        Me.radCmdRead.Name = "radCmdRead"
        Me.radCmdRead.Size = New System.Drawing.Size(110, 20)
        Me.radCmdRead.Text = "Read"
        '
        'radCmdWrite
        '
        Me.radCmdWrite.AutoSize = True
        Me.radCmdWrite.Location = New System.Drawing.Point(3, 107)
        Me.radCmdWrite.Name = "radCmdWrite"
        Me.radCmdWrite.Size = New System.Drawing.Size(110, 20)
        Me.radCmdWrite.Text = "Write"
        '
        'radCmdReset
        '
        Me.radCmdReset.AutoSize = True
        Me.radCmdReset.Location = New System.Drawing.Point(3, 133)
        Me.radCmdReset.Name = "radCmdReset"
        Me.radCmdReset.Size = New System.Drawing.Size(110, 20)
        Me.radCmdReset.Text = "Reset"
        '
        'radCmdGlobal
        '
        Me.radCmdGlobal.AutoSize = True
        Me.radCmdGlobal.Location = New System.Drawing.Point(3, 159)
        Me.radCmdGlobal.Name = "radCmdGlobal"
        Me.radCmdGlobal.Size = New System.Drawing.Size(110, 20)
        Me.radCmdGlobal.Text = "Global"
        '
        'cboRegularGlobal
        '
        Me.cboRegularGlobal.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRegularGlobal.Location = New System.Drawing.Point(30, 222)
        Me.cboRegularGlobal.Name = "cboRegularGlobal"
        Me.cboRegularGlobal.Size = New System.Drawing.Size(100, 21)
        '
        'pnlAddress
        '
        Me.pnlAddress.Controls.Add(Me.nudAddress)
        Me.pnlAddress.Controls.Add(Me.Label3)
        Me.pnlAddress.Location = New System.Drawing.Point(150, 18)
        Me.pnlAddress.Name = "pnlAddress"
        Me.pnlAddress.Size = New System.Drawing.Size(270, 28)
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(3, 6)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(90, 16)
        Me.Label3.Text = "Address"
        '
        'nudAddress
        '
        Me.nudAddress.Maximum = New Decimal(New Integer() {15, 0, 0, 0})
        Me.nudAddress.Location = New System.Drawing.Point(100, 3)
        Me.nudAddress.Name = "nudAddress"
        Me.nudAddress.Size = New System.Drawing.Size(60, 20)
        '
        'pnlVID
        '
        Me.pnlVID.Controls.Add(Me.chkVidPsi)
        Me.pnlVID.Controls.Add(Me.nudVID)
        Me.pnlVID.Controls.Add(Me.Label5)
        Me.pnlVID.Location = New System.Drawing.Point(150, 48)
        Me.pnlVID.Name = "pnlVID"
        Me.pnlVID.Size = New System.Drawing.Size(270, 28)
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(3, 6)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(90, 16)
        Me.Label5.Text = "VID (hex)"
        '
        'nudVID
        '
        Me.nudVID.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.nudVID.Hexadecimal = True
        Me.nudVID.Location = New System.Drawing.Point(100, 3)
        Me.nudVID.Name = "nudVID"
        Me.nudVID.Size = New System.Drawing.Size(60, 20)
        '
        'pnlPS
        '
        Me.pnlPS.Controls.Add(Me.nudPS)
        Me.pnlPS.Controls.Add(Me.Label6)
        Me.pnlPS.Location = New System.Drawing.Point(150, 78)
        Me.pnlPS.Name = "pnlPS"
        Me.pnlPS.Size = New System.Drawing.Size(270, 28)
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(3, 6)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(90, 16)
        Me.Label6.Text = "Power State"
        '
        'nudPS
        '
        Me.nudPS.Maximum = New Decimal(New Integer() {7, 0, 0, 0})
        Me.nudPS.Location = New System.Drawing.Point(100, 3)
        Me.nudPS.Name = "nudPS"
        Me.nudPS.Size = New System.Drawing.Size(60, 20)
        '
        'pnlRegister
        '
        Me.pnlRegister.Controls.Add(Me.nudRegister)
        Me.pnlRegister.Controls.Add(Me.Label9)
        Me.pnlRegister.Location = New System.Drawing.Point(150, 108)
        Me.pnlRegister.Name = "pnlRegister"
        Me.pnlRegister.Size = New System.Drawing.Size(270, 28)
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(3, 6)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(90, 16)
        Me.Label9.Text = "Register (hex)"
        '
        'nudRegister
        '
        Me.nudRegister.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.nudRegister.Hexadecimal = True
        Me.nudRegister.Location = New System.Drawing.Point(100, 3)
        Me.nudRegister.Name = "nudRegister"
        Me.nudRegister.Size = New System.Drawing.Size(60, 20)
        '
        'pnlData
        '
        Me.pnlData.Controls.Add(Me.nudData)
        Me.pnlData.Controls.Add(Me.Label10)
        Me.pnlData.Location = New System.Drawing.Point(150, 138)
        Me.pnlData.Name = "pnlData"
        Me.pnlData.Size = New System.Drawing.Size(270, 28)
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(3, 6)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(90, 16)
        Me.Label10.Text = "Data (hex)"
        '
        'nudData
        '
        Me.nudData.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.nudData.Hexadecimal = True
        Me.nudData.Location = New System.Drawing.Point(100, 3)
        Me.nudData.Name = "nudData"
        Me.nudData.Size = New System.Drawing.Size(60, 20)
        '
        'chkVidPsi
        '
        Me.chkVidPsi.AutoSize = True
        Me.chkVidPsi.Location = New System.Drawing.Point(170, 4)
        Me.chkVidPsi.Name = "chkVidPsi"
        Me.chkVidPsi.Size = New System.Drawing.Size(80, 20)
        Me.chkVidPsi.Text = "PSI"
        '
        'pnlSvi3Mfg
        '
        Me.pnlSvi3Mfg.Controls.Add(Me.radMfg)
        Me.pnlSvi3Mfg.Controls.Add(Me.radSvi3)
        Me.pnlSvi3Mfg.Location = New System.Drawing.Point(150, 168)
        Me.pnlSvi3Mfg.Name = "pnlSvi3Mfg"
        Me.pnlSvi3Mfg.Size = New System.Drawing.Size(270, 28)
        '
        'radSvi3
        '
        Me.radSvi3.Checked = True
        Me.radSvi3.AutoSize = True
        Me.radSvi3.Location = New System.Drawing.Point(3, 4)
        Me.radSvi3.Name = "radSvi3"
        Me.radSvi3.Size = New System.Drawing.Size(70, 20)
        Me.radSvi3.Text = "SVI3"
        '
        'radMfg
        '
        Me.radMfg.AutoSize = True
        Me.radMfg.Location = New System.Drawing.Point(100, 4)
        Me.radMfg.Name = "radMfg"
        Me.radMfg.Size = New System.Drawing.Size(70, 20)
        Me.radMfg.Text = "MFG"
        '
        'pnl2
        '
        Me.pnl2.Controls.Add(Me.lblCrcStatus)
        Me.pnl2.Controls.Add(Me.radBadCRC)
        Me.pnl2.Controls.Add(Me.radGoodCRC)
        Me.pnl2.Location = New System.Drawing.Point(150, 198)
        Me.pnl2.Name = "pnl2"
        Me.pnl2.Size = New System.Drawing.Size(270, 28)
        '
        'radGoodCRC
        '
        Me.radGoodCRC.Checked = True
        Me.radGoodCRC.AutoSize = True
        Me.radGoodCRC.Location = New System.Drawing.Point(3, 4)
        Me.radGoodCRC.Name = "radGoodCRC"
        Me.radGoodCRC.Size = New System.Drawing.Size(90, 20)
        Me.radGoodCRC.Text = "Good CRC"
        '
        'radBadCRC
        '
        Me.radBadCRC.AutoSize = True
        Me.radBadCRC.Location = New System.Drawing.Point(100, 4)
        Me.radBadCRC.Name = "radBadCRC"
        Me.radBadCRC.Size = New System.Drawing.Size(90, 20)
        Me.radBadCRC.Text = "Bad CRC"
        '
        'lblCrcStatus
        '
        Me.lblCrcStatus.Location = New System.Drawing.Point(200, 6)
        Me.lblCrcStatus.Name = "lblCrcStatus"
        Me.lblCrcStatus.Size = New System.Drawing.Size(60, 16)
        Me.lblCrcStatus.Text = ""
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(153, 232)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(90, 16)
        Me.Label1.Text = "Delay"
        '
        'nudDelay
        '
        Me.nudDelay.Maximum = New Decimal(New Integer() {16777215, 0, 0, 0})
        Me.nudDelay.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudDelay.Location = New System.Drawing.Point(250, 228)
        Me.nudDelay.Name = "nudDelay"
        Me.nudDelay.Size = New System.Drawing.Size(70, 20)
        '
        'lblDelay
        '
        Me.lblDelay.Location = New System.Drawing.Point(330, 232)
        Me.lblDelay.Name = "lblDelay"
        Me.lblDelay.Size = New System.Drawing.Size(90, 16)
        Me.lblDelay.Text = "200 ns"
        '
        'Label304
        '
        Me.Label304.Location = New System.Drawing.Point(8, 258)
        Me.Label304.Name = "Label304"
        Me.Label304.Size = New System.Drawing.Size(60, 16)
        Me.Label304.Text = "Frame No"
        '
        'lblTxFrameNumber
        '
        Me.lblTxFrameNumber.Location = New System.Drawing.Point(70, 258)
        Me.lblTxFrameNumber.Name = "lblTxFrameNumber"
        Me.lblTxFrameNumber.Size = New System.Drawing.Size(60, 16)
        Me.lblTxFrameNumber.Text = "0"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.rad5MHz)
        Me.GroupBox2.Controls.Add(Me.rad12MHz)
        Me.GroupBox2.Controls.Add(Me.rad25MHz)
        Me.GroupBox2.Controls.Add(Me.rad50MHz)
        Me.GroupBox2.Location = New System.Drawing.Point(452, 12)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(130, 130)
        Me.GroupBox2.Text = "Clock"
        '
        'rad50MHz
        '
        Me.rad50MHz.Checked = True
        Me.rad50MHz.AutoSize = True
        Me.rad50MHz.Location = New System.Drawing.Point(10, 20)
        Me.rad50MHz.Name = "rad50MHz"
        Me.rad50MHz.Size = New System.Drawing.Size(100, 20)
        Me.rad50MHz.Text = "50 MHz"
        '
        'rad25MHz
        '
        Me.rad25MHz.AutoSize = True
        Me.rad25MHz.Location = New System.Drawing.Point(10, 46)
        Me.rad25MHz.Name = "rad25MHz"
        Me.rad25MHz.Size = New System.Drawing.Size(100, 20)
        Me.rad25MHz.Text = "25 MHz"
        '
        'rad12MHz
        '
        Me.rad12MHz.AutoSize = True
        Me.rad12MHz.Location = New System.Drawing.Point(10, 72)
        Me.rad12MHz.Name = "rad12MHz"
        Me.rad12MHz.Size = New System.Drawing.Size(100, 20)
        Me.rad12MHz.Text = "12.5 MHz"
        '
        'rad5MHz
        '
        Me.rad5MHz.AutoSize = True
        Me.rad5MHz.Location = New System.Drawing.Point(10, 98)
        Me.rad5MHz.Name = "rad5MHz"
        Me.rad5MHz.Size = New System.Drawing.Size(100, 20)
        Me.rad5MHz.Text = "5 MHz"
        '
        'Label33
        '
        Me.Label33.Location = New System.Drawing.Point(592, 20)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(60, 16)
        Me.Label33.Text = "Global"
        '
        'cboGlobalCmd
        '
        Me.cboGlobalCmd.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboGlobalCmd.Location = New System.Drawing.Point(652, 17)
        Me.cboGlobalCmd.Name = "cboGlobalCmd"
        Me.cboGlobalCmd.Size = New System.Drawing.Size(90, 21)
        '
        'btnGlobalCmd
        '
        Me.btnGlobalCmd.Location = New System.Drawing.Point(752, 15)
        Me.btnGlobalCmd.Name = "btnGlobalCmd"
        Me.btnGlobalCmd.Size = New System.Drawing.Size(75, 25)
        Me.btnGlobalCmd.Text = "Send"
        Me.btnGlobalCmd.UseVisualStyleBackColor = True
        '
        'btnStatus
        '
        Me.btnStatus.Location = New System.Drawing.Point(592, 50)
        Me.btnStatus.Name = "btnStatus"
        Me.btnStatus.Size = New System.Drawing.Size(75, 25)
        Me.btnStatus.Text = "Status"
        Me.btnStatus.UseVisualStyleBackColor = True
        '
        'btnReadSVT
        '
        Me.btnReadSVT.Location = New System.Drawing.Point(672, 50)
        Me.btnReadSVT.Name = "btnReadSVT"
        Me.btnReadSVT.Size = New System.Drawing.Size(75, 25)
        Me.btnReadSVT.Text = "Read SVT"
        Me.btnReadSVT.UseVisualStyleBackColor = True
        '
        'lblSvtState
        '
        Me.lblSvtState.Location = New System.Drawing.Point(752, 55)
        Me.lblSvtState.Name = "lblSvtState"
        Me.lblSvtState.Size = New System.Drawing.Size(120, 16)
        Me.lblSvtState.Text = ""
        '
        'btnSkipInitialization
        '
        Me.btnSkipInitialization.Location = New System.Drawing.Point(592, 82)
        Me.btnSkipInitialization.Name = "btnSkipInitialization"
        Me.btnSkipInitialization.Size = New System.Drawing.Size(120, 25)
        Me.btnSkipInitialization.Text = "Skip Initialization"
        Me.btnSkipInitialization.UseVisualStyleBackColor = True
        '
        'lblInitState
        '
        Me.lblInitState.Location = New System.Drawing.Point(720, 87)
        Me.lblInitState.Name = "lblInitState"
        Me.lblInitState.Size = New System.Drawing.Size(150, 16)
        Me.lblInitState.Text = ""
        '
        'lblRxDiAddress
        '
        Me.lblRxDiAddress.Location = New System.Drawing.Point(592, 114)
        Me.lblRxDiAddress.Name = "lblRxDiAddress"
        Me.lblRxDiAddress.Size = New System.Drawing.Size(140, 16)
        Me.lblRxDiAddress.Text = "Rx DI Address:"
        '
        'lblRxDoAddress
        '
        Me.lblRxDoAddress.Location = New System.Drawing.Point(740, 114)
        Me.lblRxDoAddress.Name = "lblRxDoAddress"
        Me.lblRxDoAddress.Size = New System.Drawing.Size(140, 16)
        Me.lblRxDoAddress.Text = "Rx DO Address:"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(592, 140)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(70, 16)
        Me.Label4.Text = "Iout Scale"
        '
        'cboIoutScale
        '
        Me.cboIoutScale.Location = New System.Drawing.Point(665, 137)
        Me.cboIoutScale.Name = "cboIoutScale"
        Me.cboIoutScale.Size = New System.Drawing.Size(70, 21)
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(740, 140)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(60, 16)
        Me.Label7.Text = "Iin Scale"
        '
        'cboIinScale
        '
        Me.cboIinScale.Location = New System.Drawing.Point(805, 137)
        Me.cboIinScale.Name = "cboIinScale"
        Me.cboIinScale.Size = New System.Drawing.Size(70, 21)
        '
        'chkSvi3
        '
        Me.chkSvi3.AutoSize = True
        Me.chkSvi3.Location = New System.Drawing.Point(592, 165)
        Me.chkSvi3.Name = "chkSvi3"
        Me.chkSvi3.Size = New System.Drawing.Size(70, 20)
        Me.chkSvi3.Text = "SVI3"
        '
        'chkMfg
        '
        Me.chkMfg.AutoSize = True
        Me.chkMfg.Location = New System.Drawing.Point(665, 165)
        Me.chkMfg.Name = "chkMfg"
        Me.chkMfg.Size = New System.Drawing.Size(70, 20)
        Me.chkMfg.Text = "MFG"
        '
        'btnHelp
        '
        Me.btnHelp.Location = New System.Drawing.Point(800, 165)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(75, 25)
        Me.btnHelp.Text = "Help"
        Me.btnHelp.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.btnCustomLoad)
        Me.GroupBox5.Controls.Add(Me.btnCustomSave)
        Me.GroupBox5.Controls.Add(Me.chkCustomLoop)
        Me.GroupBox5.Controls.Add(Me.btnCustomSend)
        Me.GroupBox5.Controls.Add(Me.txtCustomCommand)
        Me.GroupBox5.Controls.Add(Me.Label2)
        Me.GroupBox5.Location = New System.Drawing.Point(452, 195)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(430, 107)
        Me.GroupBox5.Text = "Custom Command"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 20)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(200, 16)
        Me.Label2.Text = "Frames (hex, one per line)"
        '
        'txtCustomCommand
        '
        Me.txtCustomCommand.Multiline = True
        Me.txtCustomCommand.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtCustomCommand.Location = New System.Drawing.Point(8, 38)
        Me.txtCustomCommand.Name = "txtCustomCommand"
        Me.txtCustomCommand.Size = New System.Drawing.Size(250, 60)
        '
        'btnCustomSend
        '
        Me.btnCustomSend.Location = New System.Drawing.Point(270, 18)
        Me.btnCustomSend.Name = "btnCustomSend"
        Me.btnCustomSend.Size = New System.Drawing.Size(75, 25)
        Me.btnCustomSend.Text = "Send"
        Me.btnCustomSend.UseVisualStyleBackColor = True
        '
        'chkCustomLoop
        '
        Me.chkCustomLoop.AutoSize = True
        Me.chkCustomLoop.Location = New System.Drawing.Point(350, 21)
        Me.chkCustomLoop.Name = "chkCustomLoop"
        Me.chkCustomLoop.Size = New System.Drawing.Size(70, 20)
        Me.chkCustomLoop.Text = "Loop"
        '
        'btnCustomSave
        '
        Me.btnCustomSave.Location = New System.Drawing.Point(270, 46)
        Me.btnCustomSave.Name = "btnCustomSave"
        Me.btnCustomSave.Size = New System.Drawing.Size(75, 25)
        Me.btnCustomSave.Text = "Save"
        Me.btnCustomSave.UseVisualStyleBackColor = True
        '
        'btnCustomLoad
        '
        Me.btnCustomLoad.Location = New System.Drawing.Point(270, 74)
        Me.btnCustomLoad.Name = "btnCustomLoad"
        Me.btnCustomLoad.Size = New System.Drawing.Size(75, 25)
        Me.btnCustomLoad.Text = "Load"
        Me.btnCustomLoad.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.chkSvdLoop)
        Me.GroupBox4.Controls.Add(Me.btnSend)
        Me.GroupBox4.Controls.Add(Me.btnMoveDown)
        Me.GroupBox4.Controls.Add(Me.btnMoveUp)
        Me.GroupBox4.Controls.Add(Me.btnDeleteAll)
        Me.GroupBox4.Controls.Add(Me.btnDelete)
        Me.GroupBox4.Controls.Add(Me.btnEdit)
        Me.GroupBox4.Controls.Add(Me.btnAdd)
        Me.GroupBox4.Controls.Add(Me.lvwTransmit)
        Me.GroupBox4.Location = New System.Drawing.Point(12, 308)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(870, 220)
        Me.GroupBox4.Text = "Transmit"
        '
        'lvwTransmit
        '
        Me.lvwTransmit.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.TxNumber, Me.Command, Me.Address, Me.PowerState, Me.Register, Me.WriteData, Me.VID, Me.CRC, Me.Delay, Me.Svi3Mfg})
        Me.lvwTransmit.FullRowSelect = True
        Me.lvwTransmit.GridLines = True
        Me.lvwTransmit.HideSelection = False
        Me.lvwTransmit.MultiSelect = False
        Me.lvwTransmit.UseCompatibleStateImageBehavior = False
        Me.lvwTransmit.View = System.Windows.Forms.View.Details
        Me.lvwTransmit.Location = New System.Drawing.Point(8, 18)
        Me.lvwTransmit.Name = "lvwTransmit"
        Me.lvwTransmit.Size = New System.Drawing.Size(760, 195)
        '
        'btnAdd
        '
        Me.btnAdd.Location = New System.Drawing.Point(776, 18)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(86, 23)
        Me.btnAdd.Text = "Add"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'btnEdit
        '
        Me.btnEdit.Location = New System.Drawing.Point(776, 43)
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.Size = New System.Drawing.Size(86, 23)
        Me.btnEdit.Text = "Edit"
        Me.btnEdit.UseVisualStyleBackColor = True
        '
        'btnDelete
        '
        Me.btnDelete.Location = New System.Drawing.Point(776, 68)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(86, 23)
        Me.btnDelete.Text = "Delete"
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'btnDeleteAll
        '
        Me.btnDeleteAll.Location = New System.Drawing.Point(776, 93)
        Me.btnDeleteAll.Name = "btnDeleteAll"
        Me.btnDeleteAll.Size = New System.Drawing.Size(86, 23)
        Me.btnDeleteAll.Text = "Delete All"
        Me.btnDeleteAll.UseVisualStyleBackColor = True
        '
        'btnMoveUp
        '
        Me.btnMoveUp.Location = New System.Drawing.Point(776, 118)
        Me.btnMoveUp.Name = "btnMoveUp"
        Me.btnMoveUp.Size = New System.Drawing.Size(86, 23)
        Me.btnMoveUp.Text = "Move Up"
        Me.btnMoveUp.UseVisualStyleBackColor = True
        '
        'btnMoveDown
        '
        Me.btnMoveDown.Location = New System.Drawing.Point(776, 143)
        Me.btnMoveDown.Name = "btnMoveDown"
        Me.btnMoveDown.Size = New System.Drawing.Size(86, 23)
        Me.btnMoveDown.Text = "Move Down"
        Me.btnMoveDown.UseVisualStyleBackColor = True
        '
        'btnSend
        '
        Me.btnSend.Location = New System.Drawing.Point(776, 168)
        Me.btnSend.Name = "btnSend"
        Me.btnSend.Size = New System.Drawing.Size(86, 23)
        Me.btnSend.Text = "Send"
        Me.btnSend.UseVisualStyleBackColor = True
        '
        'chkSvdLoop
        '
        Me.chkSvdLoop.AutoSize = True
        Me.chkSvdLoop.Location = New System.Drawing.Point(776, 195)
        Me.chkSvdLoop.Name = "chkSvdLoop"
        Me.chkSvdLoop.Size = New System.Drawing.Size(86, 20)
        Me.chkSvdLoop.Text = "Loop"
        '
        'Label32
        '
        Me.Label32.Location = New System.Drawing.Point(12, 534)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(60, 16)
        Me.Label32.Text = "Receive"
        '
        'lvwReceive
        '
        Me.lvwReceive.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.RxNumber, Me.RxType, Me.RxValue, Me.RxData, Me.RxCRC})
        Me.lvwReceive.FullRowSelect = True
        Me.lvwReceive.GridLines = True
        Me.lvwReceive.UseCompatibleStateImageBehavior = False
        Me.lvwReceive.View = System.Windows.Forms.View.Details
        Me.lvwReceive.Location = New System.Drawing.Point(12, 552)
        Me.lvwReceive.Name = "lvwReceive"
        Me.lvwReceive.Size = New System.Drawing.Size(500, 140)
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(530, 552)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 25)
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnLoad
        '
        Me.btnLoad.Location = New System.Drawing.Point(610, 552)
        Me.btnLoad.Name = "btnLoad"
        Me.btnLoad.Size = New System.Drawing.Size(75, 25)
        Me.btnLoad.Text = "Load"
        Me.btnLoad.UseVisualStyleBackColor = True
        '
        'TxNumber
        '
        Me.TxNumber.Text = "No"
        Me.TxNumber.Width = 40
        '
        'Command
        '
        Me.Command.Text = "Command"
        Me.Command.Width = 80
        '
        'Address
        '
        Me.Address.Text = "Address"
        Me.Address.Width = 60
        '
        'PowerState
        '
        Me.PowerState.Text = "Power State"
        Me.PowerState.Width = 75
        '
        'Register
        '
        Me.Register.Text = "Register"
        Me.Register.Width = 60
        '
        'WriteData
        '
        Me.WriteData.Text = "Write Data"
        Me.WriteData.Width = 70
        '
        'VID
        '
        Me.VID.Text = "VID"
        Me.VID.Width = 50
        '
        'CRC
        '
        Me.CRC.Text = "CRC"
        Me.CRC.Width = 50
        '
        'Delay
        '
        Me.Delay.Text = "Delay"
        Me.Delay.Width = 70
        '
        'Svi3Mfg
        '
        Me.Svi3Mfg.Text = "SVI3/MFG"
        Me.Svi3Mfg.Width = 70
        '
        'RxNumber
        '
        Me.RxNumber.Text = "No"
        Me.RxNumber.Width = 40
        '
        'RxType
        '
        Me.RxType.Text = "Type"
        Me.RxType.Width = 80
        '
        'RxValue
        '
        Me.RxValue.Text = "Value"
        Me.RxValue.Width = 80
        '
        'RxData
        '
        Me.RxData.Text = "Data"
        Me.RxData.Width = 80
        '
        'RxCRC
        '
        Me.RxCRC.Text = "CRC"
        Me.RxCRC.Width = 80
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tssMessage, Me.tssLicenseTime})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 700)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(894, 22)
        '
        'tssMessage
        '
        Me.tssMessage.Name = "tssMessage"
        Me.tssMessage.Spring = True
        Me.tssMessage.Text = "Ready"
        Me.tssMessage.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tssLicenseTime
        '
        Me.tssLicenseTime.Name = "tssLicenseTime"
        '
        'frmLanletraSvi3Emulator
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(894, 722)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.btnLoad)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.lvwReceive)
        Me.Controls.Add(Me.Label32)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.chkMfg)
        Me.Controls.Add(Me.chkSvi3)
        Me.Controls.Add(Me.cboIinScale)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.cboIoutScale)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lblRxDoAddress)
        Me.Controls.Add(Me.lblRxDiAddress)
        Me.Controls.Add(Me.lblInitState)
        Me.Controls.Add(Me.btnSkipInitialization)
        Me.Controls.Add(Me.lblSvtState)
        Me.Controls.Add(Me.btnReadSVT)
        Me.Controls.Add(Me.btnStatus)
        Me.Controls.Add(Me.btnGlobalCmd)
        Me.Controls.Add(Me.cboGlobalCmd)
        Me.Controls.Add(Me.Label33)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "frmLanletraSvi3Emulator"
        Me.Text = "LANLETRA SVI3 Emulator"
        CType(Me.nudAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudVID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudPS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudRegister, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudDelay, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        Me.pnl1.PerformLayout()
        Me.pnlAddress.ResumeLayout(False)
        Me.pnlAddress.PerformLayout()
        Me.pnlVID.ResumeLayout(False)
        Me.pnlVID.PerformLayout()
        Me.pnlPS.ResumeLayout(False)
        Me.pnlPS.PerformLayout()
        Me.pnlRegister.ResumeLayout(False)
        Me.pnlRegister.PerformLayout()
        Me.pnlData.ResumeLayout(False)
        Me.pnlData.PerformLayout()
        Me.pnlSvi3Mfg.ResumeLayout(False)
        Me.pnlSvi3Mfg.PerformLayout()
        Me.pnl2.ResumeLayout(False)
        Me.pnl2.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
