Partial Class I2CBusDebugger
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(I2CBusDebugger))
        Me.txtTxData1 = New System.Windows.Forms.TextBox()
        Me.btnSendOnly = New System.Windows.Forms.Button()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.btnReceiveOnly = New System.Windows.Forms.Button()
        Me.txtSlaveAddress = New System.Windows.Forms.TextBox()
        Me.txtTxData2 = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.nudNoRxData = New System.Windows.Forms.NumericUpDown()
        Me.txtRxData2 = New System.Windows.Forms.TextBox()
        Me.txtRxData1 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnRead = New System.Windows.Forms.Button()
        Me.txtTxData3 = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.nudI2CSpeed = New System.Windows.Forms.NumericUpDown()
        Me.btnSetI2CSpeed = New System.Windows.Forms.Button()
        Me.txtTimeoutAddr = New System.Windows.Forms.TextBox()
        Me.Label89 = New System.Windows.Forms.Label()
        Me.txtTimeoutReg = New System.Windows.Forms.TextBox()
        Me.Label82 = New System.Windows.Forms.Label()
        Me.btnTimeoutTest = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnStopStartTest = New System.Windows.Forms.Button()
        Me.txtTimeoutData = New System.Windows.Forms.TextBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.btnMsRead = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.nudFixedData = New System.Windows.Forms.NumericUpDown()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.radAddressData = New System.Windows.Forms.RadioButton()
        Me.radFixedData = New System.Windows.Forms.RadioButton()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.nudToRegisterAddress = New System.Windows.Forms.NumericUpDown()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.nudFromRegisterAddress = New System.Windows.Forms.NumericUpDown()
        Me.btnDebug = New System.Windows.Forms.Button()
        Me.btnWritePattern = New System.Windows.Forms.Button()
        Me.btnReadEEPROM = New System.Windows.Forms.Button()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.nudToSlaveAddress = New System.Windows.Forms.NumericUpDown()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.nudFromSlaveAddress = New System.Windows.Forms.NumericUpDown()
        Me.picRead = New System.Windows.Forms.PictureBox()
        Me.picReceive = New System.Windows.Forms.PictureBox()
        Me.picWrite = New System.Windows.Forms.PictureBox()
        Me.lblReceivedPEC = New System.Windows.Forms.TextBox()
        Me.Label626 = New System.Windows.Forms.Label()
        Me.lblExpectedPEC = New System.Windows.Forms.TextBox()
        Me.Label625 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.lblCorrectTxPEC = New System.Windows.Forms.TextBox()
        Me.chkEnablePEC = New System.Windows.Forms.CheckBox()
        Me.chkInsertPecError = New System.Windows.Forms.CheckBox()
        Me.txtRxData8 = New System.Windows.Forms.TextBox()
        Me.txtRxData7 = New System.Windows.Forms.TextBox()
        Me.txtRxData6 = New System.Windows.Forms.TextBox()
        Me.txtRxData5 = New System.Windows.Forms.TextBox()
        Me.txtTxData8 = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txtTxData7 = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txtRxData4 = New System.Windows.Forms.TextBox()
        Me.txtRxData3 = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtTxData6 = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.nudNoTxData = New System.Windows.Forms.NumericUpDown()
        Me.txtTxData5 = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtTxData4 = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.tssMessage = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.txtReadBlock = New System.Windows.Forms.TextBox()
        Me.lblAraAddress = New System.Windows.Forms.Label()
        Me.btnSendARA = New System.Windows.Forms.Button()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.txtFlagValue = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btnSetFlag = New System.Windows.Forms.Button()
        Me.cboFlagList = New System.Windows.Forms.ComboBox()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.btnUnsupportedData_Test = New System.Windows.Forms.Button()
        Me.btnOPERATION_Test = New System.Windows.Forms.Button()
        Me.btnWRITE_PROTECT_Test = New System.Windows.Forms.Button()
        Me.btnPAGE_PLUS_WRITE_Test = New System.Windows.Forms.Button()
        Me.btnPAGE_PLUS_READ_Test = New System.Windows.Forms.Button()
        Me.tabGroupCommand = New System.Windows.Forms.TabPage()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.radGroup = New System.Windows.Forms.RadioButton()
        Me.radSeparate = New System.Windows.Forms.RadioButton()
        Me.pnlGroupCmd = New System.Windows.Forms.Panel()
        Me.nudGroupCmdNoByte = New System.Windows.Forms.NumericUpDown()
        Me.txtGroupCmdCommand = New System.Windows.Forms.TextBox()
        Me.txtGroupCmdHighByte = New System.Windows.Forms.TextBox()
        Me.txtGroupCmdLowByte = New System.Windows.Forms.TextBox()
        Me.txtGroupCmdAddress = New System.Windows.Forms.TextBox()
        Me.lblGroupCmdNo = New System.Windows.Forms.Label()
        Me.chkGroupCmdPEC = New System.Windows.Forms.CheckBox()
        Me.btnGroupCmdMoveUp = New System.Windows.Forms.Button()
        Me.btnGroupCmdMoveDown = New System.Windows.Forms.Button()
        Me.btnGroupCmdSend = New System.Windows.Forms.Button()
        Me.btnGroupCmdSave = New System.Windows.Forms.Button()
        Me.btnGroupCmdLoad = New System.Windows.Forms.Button()
        Me.btnGroupCmdDeleteAll = New System.Windows.Forms.Button()
        Me.btnGroupCmdEdit = New System.Windows.Forms.Button()
        Me.btnGroupCmdAdd = New System.Windows.Forms.Button()
        Me.btnGroupCmdDelete = New System.Windows.Forms.Button()
        Me.lvwGroupCmd = New System.Windows.Forms.ListView()
        Me.No = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.AddressW = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Command = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.LowByte = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.HighByte = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.NoDataByte = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.txtDebug = New System.Windows.Forms.TextBox()
        Me.btnWriteProtection = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.lblWrtReadData = New System.Windows.Forms.Label()
        Me.lblCounter = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.nudSecond = New System.Windows.Forms.NumericUpDown()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.nudMinute = New System.Windows.Forms.NumericUpDown()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.nudHour = New System.Windows.Forms.NumericUpDown()
        Me.btnStart = New System.Windows.Forms.Button()
        Me.Label649 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.txtWrtWriteData = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txtWRTregister = New System.Windows.Forms.TextBox()
        Me.txtWRTaddress = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.tmrLogger = New System.Windows.Forms.Timer(Me.components)
        Me.Label32 = New System.Windows.Forms.Label()
        CType(Me.nudNoRxData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.nudI2CSpeed, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.nudFixedData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudToRegisterAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudFromRegisterAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudToSlaveAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudFromSlaveAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picRead, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picReceive, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picWrite, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudNoTxData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.tabGroupCommand.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.pnlGroupCmd.SuspendLayout()
        CType(Me.nudGroupCmdNoByte, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        CType(Me.nudSecond, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudMinute, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudHour, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtTxData1
        '
        resources.ApplyResources(Me.txtTxData1, "txtTxData1")
        Me.txtTxData1.Name = "txtTxData1"
        '
        'btnSendOnly
        '
        resources.ApplyResources(Me.btnSendOnly, "btnSendOnly")
        Me.btnSendOnly.Name = "btnSendOnly"
        Me.btnSendOnly.UseVisualStyleBackColor = True
        '
        'Label34
        '
        resources.ApplyResources(Me.Label34, "Label34")
        Me.Label34.ForeColor = System.Drawing.Color.Black
        Me.Label34.Name = "Label34"
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Name = "Label9"
        '
        'btnReceiveOnly
        '
        resources.ApplyResources(Me.btnReceiveOnly, "btnReceiveOnly")
        Me.btnReceiveOnly.Name = "btnReceiveOnly"
        Me.btnReceiveOnly.UseVisualStyleBackColor = True
        '
        'txtSlaveAddress
        '
        Me.txtSlaveAddress.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.txtSlaveAddress, "txtSlaveAddress")
        Me.txtSlaveAddress.Name = "txtSlaveAddress"
        '
        'txtTxData2
        '
        resources.ApplyResources(Me.txtTxData2, "txtTxData2")
        Me.txtTxData2.Name = "txtTxData2"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Name = "Label1"
        '
        'nudNoRxData
        '
        resources.ApplyResources(Me.nudNoRxData, "nudNoRxData")
        Me.nudNoRxData.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.nudNoRxData.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudNoRxData.Name = "nudNoRxData"
        Me.nudNoRxData.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'txtRxData2
        '
        Me.txtRxData2.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.txtRxData2, "txtRxData2")
        Me.txtRxData2.Name = "txtRxData2"
        '
        'txtRxData1
        '
        Me.txtRxData1.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.txtRxData1, "txtRxData1")
        Me.txtRxData1.Name = "txtRxData1"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Name = "Label2"
        '
        'btnRead
        '
        resources.ApplyResources(Me.btnRead, "btnRead")
        Me.btnRead.Name = "btnRead"
        Me.btnRead.UseVisualStyleBackColor = True
        '
        'txtTxData3
        '
        resources.ApplyResources(Me.txtTxData3, "txtTxData3")
        Me.txtTxData3.Name = "txtTxData3"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Name = "Label4"
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox1.Controls.Add(Me.Label14)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.nudI2CSpeed)
        Me.GroupBox1.Controls.Add(Me.btnSetI2CSpeed)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'Label14
        '
        resources.ApplyResources(Me.Label14, "Label14")
        Me.Label14.ForeColor = System.Drawing.Color.Black
        Me.Label14.Name = "Label14"
        '
        'Label13
        '
        resources.ApplyResources(Me.Label13, "Label13")
        Me.Label13.ForeColor = System.Drawing.Color.Black
        Me.Label13.Name = "Label13"
        '
        'Label12
        '
        resources.ApplyResources(Me.Label12, "Label12")
        Me.Label12.ForeColor = System.Drawing.Color.Black
        Me.Label12.Name = "Label12"
        '
        'nudI2CSpeed
        '
        resources.ApplyResources(Me.nudI2CSpeed, "nudI2CSpeed")
        Me.nudI2CSpeed.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.nudI2CSpeed.Name = "nudI2CSpeed"
        Me.nudI2CSpeed.Value = New Decimal(New Integer() {12, 0, 0, 0})
        '
        'btnSetI2CSpeed
        '
        resources.ApplyResources(Me.btnSetI2CSpeed, "btnSetI2CSpeed")
        Me.btnSetI2CSpeed.Name = "btnSetI2CSpeed"
        Me.btnSetI2CSpeed.UseVisualStyleBackColor = True
        '
        'txtTimeoutAddr
        '
        resources.ApplyResources(Me.txtTimeoutAddr, "txtTimeoutAddr")
        Me.txtTimeoutAddr.Name = "txtTimeoutAddr"
        '
        'Label89
        '
        resources.ApplyResources(Me.Label89, "Label89")
        Me.Label89.ForeColor = System.Drawing.Color.Black
        Me.Label89.Name = "Label89"
        '
        'txtTimeoutReg
        '
        resources.ApplyResources(Me.txtTimeoutReg, "txtTimeoutReg")
        Me.txtTimeoutReg.Name = "txtTimeoutReg"
        '
        'Label82
        '
        resources.ApplyResources(Me.Label82, "Label82")
        Me.Label82.ForeColor = System.Drawing.Color.Black
        Me.Label82.Name = "Label82"
        '
        'btnTimeoutTest
        '
        resources.ApplyResources(Me.btnTimeoutTest, "btnTimeoutTest")
        Me.btnTimeoutTest.Name = "btnTimeoutTest"
        Me.btnTimeoutTest.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.btnStopStartTest)
        Me.GroupBox2.Controls.Add(Me.btnTimeoutTest)
        Me.GroupBox2.Controls.Add(Me.txtTimeoutData)
        Me.GroupBox2.Controls.Add(Me.Label89)
        Me.GroupBox2.Controls.Add(Me.txtTimeoutReg)
        Me.GroupBox2.Controls.Add(Me.txtTimeoutAddr)
        Me.GroupBox2.Controls.Add(Me.Label82)
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Name = "Label3"
        '
        'btnStopStartTest
        '
        resources.ApplyResources(Me.btnStopStartTest, "btnStopStartTest")
        Me.btnStopStartTest.Name = "btnStopStartTest"
        Me.btnStopStartTest.UseVisualStyleBackColor = True
        '
        'txtTimeoutData
        '
        resources.ApplyResources(Me.txtTimeoutData, "txtTimeoutData")
        Me.txtTimeoutData.Name = "txtTimeoutData"
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox3.Controls.Add(Me.btnMsRead)
        Me.GroupBox3.Controls.Add(Me.Panel1)
        Me.GroupBox3.Controls.Add(Me.picRead)
        Me.GroupBox3.Controls.Add(Me.picReceive)
        Me.GroupBox3.Controls.Add(Me.picWrite)
        Me.GroupBox3.Controls.Add(Me.lblReceivedPEC)
        Me.GroupBox3.Controls.Add(Me.Label626)
        Me.GroupBox3.Controls.Add(Me.lblExpectedPEC)
        Me.GroupBox3.Controls.Add(Me.Label625)
        Me.GroupBox3.Controls.Add(Me.Label17)
        Me.GroupBox3.Controls.Add(Me.lblCorrectTxPEC)
        Me.GroupBox3.Controls.Add(Me.chkEnablePEC)
        Me.GroupBox3.Controls.Add(Me.chkInsertPecError)
        Me.GroupBox3.Controls.Add(Me.txtRxData8)
        Me.GroupBox3.Controls.Add(Me.txtRxData7)
        Me.GroupBox3.Controls.Add(Me.txtRxData6)
        Me.GroupBox3.Controls.Add(Me.txtRxData5)
        Me.GroupBox3.Controls.Add(Me.txtTxData8)
        Me.GroupBox3.Controls.Add(Me.Label18)
        Me.GroupBox3.Controls.Add(Me.txtTxData7)
        Me.GroupBox3.Controls.Add(Me.Label19)
        Me.GroupBox3.Controls.Add(Me.txtRxData4)
        Me.GroupBox3.Controls.Add(Me.txtRxData3)
        Me.GroupBox3.Controls.Add(Me.Label11)
        Me.GroupBox3.Controls.Add(Me.txtTxData6)
        Me.GroupBox3.Controls.Add(Me.Label10)
        Me.GroupBox3.Controls.Add(Me.Label8)
        Me.GroupBox3.Controls.Add(Me.nudNoTxData)
        Me.GroupBox3.Controls.Add(Me.txtTxData5)
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.GroupBox3.Controls.Add(Me.txtTxData4)
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Controls.Add(Me.txtSlaveAddress)
        Me.GroupBox3.Controls.Add(Me.btnReceiveOnly)
        Me.GroupBox3.Controls.Add(Me.txtTxData3)
        Me.GroupBox3.Controls.Add(Me.Label9)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.Label34)
        Me.GroupBox3.Controls.Add(Me.btnRead)
        Me.GroupBox3.Controls.Add(Me.btnSendOnly)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Controls.Add(Me.txtTxData1)
        Me.GroupBox3.Controls.Add(Me.txtRxData2)
        Me.GroupBox3.Controls.Add(Me.txtTxData2)
        Me.GroupBox3.Controls.Add(Me.txtRxData1)
        Me.GroupBox3.Controls.Add(Me.nudNoRxData)
        resources.ApplyResources(Me.GroupBox3, "GroupBox3")
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.TabStop = False
        '
        'btnMsRead
        '
        resources.ApplyResources(Me.btnMsRead, "btnMsRead")
        Me.btnMsRead.Name = "btnMsRead"
        Me.btnMsRead.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.nudFixedData)
        Me.Panel1.Controls.Add(Me.Label31)
        Me.Panel1.Controls.Add(Me.radAddressData)
        Me.Panel1.Controls.Add(Me.radFixedData)
        Me.Panel1.Controls.Add(Me.Label30)
        Me.Panel1.Controls.Add(Me.Label28)
        Me.Panel1.Controls.Add(Me.nudToRegisterAddress)
        Me.Panel1.Controls.Add(Me.Label29)
        Me.Panel1.Controls.Add(Me.nudFromRegisterAddress)
        Me.Panel1.Controls.Add(Me.btnDebug)
        Me.Panel1.Controls.Add(Me.btnWritePattern)
        Me.Panel1.Controls.Add(Me.btnReadEEPROM)
        Me.Panel1.Controls.Add(Me.Label16)
        Me.Panel1.Controls.Add(Me.nudToSlaveAddress)
        Me.Panel1.Controls.Add(Me.Label15)
        Me.Panel1.Controls.Add(Me.nudFromSlaveAddress)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'nudFixedData
        '
        resources.ApplyResources(Me.nudFixedData, "nudFixedData")
        Me.nudFixedData.Hexadecimal = True
        Me.nudFixedData.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.nudFixedData.Name = "nudFixedData"
        '
        'Label31
        '
        resources.ApplyResources(Me.Label31, "Label31")
        Me.Label31.ForeColor = System.Drawing.Color.Black
        Me.Label31.Name = "Label31"
        '
        'radAddressData
        '
        resources.ApplyResources(Me.radAddressData, "radAddressData")
        Me.radAddressData.BackColor = System.Drawing.SystemColors.Control
        Me.radAddressData.Name = "radAddressData"
        Me.radAddressData.UseVisualStyleBackColor = False
        '
        'radFixedData
        '
        resources.ApplyResources(Me.radFixedData, "radFixedData")
        Me.radFixedData.BackColor = System.Drawing.SystemColors.Control
        Me.radFixedData.Checked = True
        Me.radFixedData.Name = "radFixedData"
        Me.radFixedData.TabStop = True
        Me.radFixedData.UseVisualStyleBackColor = False
        '
        'Label30
        '
        resources.ApplyResources(Me.Label30, "Label30")
        Me.Label30.ForeColor = System.Drawing.Color.Black
        Me.Label30.Name = "Label30"
        '
        'Label28
        '
        resources.ApplyResources(Me.Label28, "Label28")
        Me.Label28.ForeColor = System.Drawing.Color.Black
        Me.Label28.Name = "Label28"
        '
        'nudToRegisterAddress
        '
        resources.ApplyResources(Me.nudToRegisterAddress, "nudToRegisterAddress")
        Me.nudToRegisterAddress.Hexadecimal = True
        Me.nudToRegisterAddress.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.nudToRegisterAddress.Name = "nudToRegisterAddress"
        Me.nudToRegisterAddress.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'Label29
        '
        resources.ApplyResources(Me.Label29, "Label29")
        Me.Label29.ForeColor = System.Drawing.Color.Black
        Me.Label29.Name = "Label29"
        '
        'nudFromRegisterAddress
        '
        resources.ApplyResources(Me.nudFromRegisterAddress, "nudFromRegisterAddress")
        Me.nudFromRegisterAddress.Hexadecimal = True
        Me.nudFromRegisterAddress.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.nudFromRegisterAddress.Name = "nudFromRegisterAddress"
        '
        'btnDebug
        '
        resources.ApplyResources(Me.btnDebug, "btnDebug")
        Me.btnDebug.Name = "btnDebug"
        Me.btnDebug.UseVisualStyleBackColor = True
        '
        'btnWritePattern
        '
        resources.ApplyResources(Me.btnWritePattern, "btnWritePattern")
        Me.btnWritePattern.Name = "btnWritePattern"
        Me.btnWritePattern.UseVisualStyleBackColor = True
        '
        'btnReadEEPROM
        '
        resources.ApplyResources(Me.btnReadEEPROM, "btnReadEEPROM")
        Me.btnReadEEPROM.Name = "btnReadEEPROM"
        Me.btnReadEEPROM.UseVisualStyleBackColor = True
        '
        'Label16
        '
        resources.ApplyResources(Me.Label16, "Label16")
        Me.Label16.ForeColor = System.Drawing.Color.Black
        Me.Label16.Name = "Label16"
        '
        'nudToSlaveAddress
        '
        resources.ApplyResources(Me.nudToSlaveAddress, "nudToSlaveAddress")
        Me.nudToSlaveAddress.Hexadecimal = True
        Me.nudToSlaveAddress.Maximum = New Decimal(New Integer() {127, 0, 0, 0})
        Me.nudToSlaveAddress.Name = "nudToSlaveAddress"
        Me.nudToSlaveAddress.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'Label15
        '
        resources.ApplyResources(Me.Label15, "Label15")
        Me.Label15.ForeColor = System.Drawing.Color.Black
        Me.Label15.Name = "Label15"
        '
        'nudFromSlaveAddress
        '
        resources.ApplyResources(Me.nudFromSlaveAddress, "nudFromSlaveAddress")
        Me.nudFromSlaveAddress.Hexadecimal = True
        Me.nudFromSlaveAddress.Maximum = New Decimal(New Integer() {127, 0, 0, 0})
        Me.nudFromSlaveAddress.Name = "nudFromSlaveAddress"
        '
        'picRead
        '
        resources.ApplyResources(Me.picRead, "picRead")
        Me.picRead.Name = "picRead"
        Me.picRead.TabStop = False
        '
        'picReceive
        '
        resources.ApplyResources(Me.picReceive, "picReceive")
        Me.picReceive.Name = "picReceive"
        Me.picReceive.TabStop = False
        '
        'picWrite
        '
        resources.ApplyResources(Me.picWrite, "picWrite")
        Me.picWrite.Name = "picWrite"
        Me.picWrite.TabStop = False
        '
        'lblReceivedPEC
        '
        Me.lblReceivedPEC.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.lblReceivedPEC, "lblReceivedPEC")
        Me.lblReceivedPEC.Name = "lblReceivedPEC"
        Me.lblReceivedPEC.ReadOnly = True
        '
        'Label626
        '
        resources.ApplyResources(Me.Label626, "Label626")
        Me.Label626.Name = "Label626"
        '
        'lblExpectedPEC
        '
        Me.lblExpectedPEC.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.lblExpectedPEC, "lblExpectedPEC")
        Me.lblExpectedPEC.Name = "lblExpectedPEC"
        Me.lblExpectedPEC.ReadOnly = True
        '
        'Label625
        '
        resources.ApplyResources(Me.Label625, "Label625")
        Me.Label625.Name = "Label625"
        '
        'Label17
        '
        resources.ApplyResources(Me.Label17, "Label17")
        Me.Label17.Name = "Label17"
        '
        'lblCorrectTxPEC
        '
        Me.lblCorrectTxPEC.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.lblCorrectTxPEC, "lblCorrectTxPEC")
        Me.lblCorrectTxPEC.Name = "lblCorrectTxPEC"
        Me.lblCorrectTxPEC.ReadOnly = True
        '
        'chkEnablePEC
        '
        resources.ApplyResources(Me.chkEnablePEC, "chkEnablePEC")
        Me.chkEnablePEC.Name = "chkEnablePEC"
        Me.chkEnablePEC.UseVisualStyleBackColor = True
        '
        'chkInsertPecError
        '
        resources.ApplyResources(Me.chkInsertPecError, "chkInsertPecError")
        Me.chkInsertPecError.Name = "chkInsertPecError"
        Me.chkInsertPecError.UseVisualStyleBackColor = True
        '
        'txtRxData8
        '
        Me.txtRxData8.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.txtRxData8, "txtRxData8")
        Me.txtRxData8.Name = "txtRxData8"
        '
        'txtRxData7
        '
        Me.txtRxData7.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.txtRxData7, "txtRxData7")
        Me.txtRxData7.Name = "txtRxData7"
        '
        'txtRxData6
        '
        Me.txtRxData6.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.txtRxData6, "txtRxData6")
        Me.txtRxData6.Name = "txtRxData6"
        '
        'txtRxData5
        '
        Me.txtRxData5.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.txtRxData5, "txtRxData5")
        Me.txtRxData5.Name = "txtRxData5"
        '
        'txtTxData8
        '
        resources.ApplyResources(Me.txtTxData8, "txtTxData8")
        Me.txtTxData8.Name = "txtTxData8"
        '
        'Label18
        '
        resources.ApplyResources(Me.Label18, "Label18")
        Me.Label18.ForeColor = System.Drawing.Color.Black
        Me.Label18.Name = "Label18"
        '
        'txtTxData7
        '
        resources.ApplyResources(Me.txtTxData7, "txtTxData7")
        Me.txtTxData7.Name = "txtTxData7"
        '
        'Label19
        '
        resources.ApplyResources(Me.Label19, "Label19")
        Me.Label19.ForeColor = System.Drawing.Color.Black
        Me.Label19.Name = "Label19"
        '
        'txtRxData4
        '
        Me.txtRxData4.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.txtRxData4, "txtRxData4")
        Me.txtRxData4.Name = "txtRxData4"
        '
        'txtRxData3
        '
        Me.txtRxData3.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.txtRxData3, "txtRxData3")
        Me.txtRxData3.Name = "txtRxData3"
        '
        'Label11
        '
        resources.ApplyResources(Me.Label11, "Label11")
        Me.Label11.ForeColor = System.Drawing.Color.Black
        Me.Label11.Name = "Label11"
        '
        'txtTxData6
        '
        resources.ApplyResources(Me.txtTxData6, "txtTxData6")
        Me.txtTxData6.Name = "txtTxData6"
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Name = "Label10"
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Name = "Label8"
        '
        'nudNoTxData
        '
        resources.ApplyResources(Me.nudNoTxData, "nudNoTxData")
        Me.nudNoTxData.Maximum = New Decimal(New Integer() {9, 0, 0, 0})
        Me.nudNoTxData.Name = "nudNoTxData"
        Me.nudNoTxData.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'txtTxData5
        '
        resources.ApplyResources(Me.txtTxData5, "txtTxData5")
        Me.txtTxData5.Name = "txtTxData5"
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Name = "Label7"
        '
        'txtTxData4
        '
        resources.ApplyResources(Me.txtTxData4, "txtTxData4")
        Me.txtTxData4.Name = "txtTxData4"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Name = "Label6"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tssMessage})
        resources.ApplyResources(Me.StatusStrip1, "StatusStrip1")
        Me.StatusStrip1.Name = "StatusStrip1"
        '
        'tssMessage
        '
        resources.ApplyResources(Me.tssMessage, "tssMessage")
        Me.tssMessage.Name = "tssMessage"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.tabGroupCommand)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        resources.ApplyResources(Me.TabControl1, "TabControl1")
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.txtReadBlock)
        Me.TabPage1.Controls.Add(Me.lblAraAddress)
        Me.TabPage1.Controls.Add(Me.btnSendARA)
        Me.TabPage1.Controls.Add(Me.GroupBox4)
        Me.TabPage1.Controls.Add(Me.GroupBox3)
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        resources.ApplyResources(Me.TabPage1, "TabPage1")
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'txtReadBlock
        '
        resources.ApplyResources(Me.txtReadBlock, "txtReadBlock")
        Me.txtReadBlock.Name = "txtReadBlock"
        '
        'lblAraAddress
        '
        resources.ApplyResources(Me.lblAraAddress, "lblAraAddress")
        Me.lblAraAddress.Name = "lblAraAddress"
        '
        'btnSendARA
        '
        Me.btnSendARA.BackColor = System.Drawing.Color.Khaki
        resources.ApplyResources(Me.btnSendARA, "btnSendARA")
        Me.btnSendARA.Name = "btnSendARA"
        Me.btnSendARA.UseVisualStyleBackColor = False
        '
        'GroupBox4
        '
        Me.GroupBox4.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox4.Controls.Add(Me.txtFlagValue)
        Me.GroupBox4.Controls.Add(Me.Label5)
        Me.GroupBox4.Controls.Add(Me.btnSetFlag)
        Me.GroupBox4.Controls.Add(Me.cboFlagList)
        resources.ApplyResources(Me.GroupBox4, "GroupBox4")
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.TabStop = False
        '
        'txtFlagValue
        '
        resources.ApplyResources(Me.txtFlagValue, "txtFlagValue")
        Me.txtFlagValue.Name = "txtFlagValue"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Name = "Label5"
        '
        'btnSetFlag
        '
        resources.ApplyResources(Me.btnSetFlag, "btnSetFlag")
        Me.btnSetFlag.Name = "btnSetFlag"
        Me.btnSetFlag.UseVisualStyleBackColor = True
        '
        'cboFlagList
        '
        Me.cboFlagList.BackColor = System.Drawing.Color.White
        Me.cboFlagList.FormattingEnabled = True
        Me.cboFlagList.Items.AddRange(New Object() {resources.GetString("cboFlagList.Items")})
        resources.ApplyResources(Me.cboFlagList, "cboFlagList")
        Me.cboFlagList.Name = "cboFlagList"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.btnUnsupportedData_Test)
        Me.TabPage2.Controls.Add(Me.btnOPERATION_Test)
        Me.TabPage2.Controls.Add(Me.btnWRITE_PROTECT_Test)
        Me.TabPage2.Controls.Add(Me.btnPAGE_PLUS_WRITE_Test)
        Me.TabPage2.Controls.Add(Me.btnPAGE_PLUS_READ_Test)
        Me.TabPage2.Controls.Add(Me.GroupBox2)
        resources.ApplyResources(Me.TabPage2, "TabPage2")
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'btnUnsupportedData_Test
        '
        resources.ApplyResources(Me.btnUnsupportedData_Test, "btnUnsupportedData_Test")
        Me.btnUnsupportedData_Test.Name = "btnUnsupportedData_Test"
        Me.btnUnsupportedData_Test.UseVisualStyleBackColor = True
        '
        'btnOPERATION_Test
        '
        resources.ApplyResources(Me.btnOPERATION_Test, "btnOPERATION_Test")
        Me.btnOPERATION_Test.Name = "btnOPERATION_Test"
        Me.btnOPERATION_Test.UseVisualStyleBackColor = True
        '
        'btnWRITE_PROTECT_Test
        '
        resources.ApplyResources(Me.btnWRITE_PROTECT_Test, "btnWRITE_PROTECT_Test")
        Me.btnWRITE_PROTECT_Test.Name = "btnWRITE_PROTECT_Test"
        Me.btnWRITE_PROTECT_Test.UseVisualStyleBackColor = True
        '
        'btnPAGE_PLUS_WRITE_Test
        '
        resources.ApplyResources(Me.btnPAGE_PLUS_WRITE_Test, "btnPAGE_PLUS_WRITE_Test")
        Me.btnPAGE_PLUS_WRITE_Test.Name = "btnPAGE_PLUS_WRITE_Test"
        Me.btnPAGE_PLUS_WRITE_Test.UseVisualStyleBackColor = True
        '
        'btnPAGE_PLUS_READ_Test
        '
        resources.ApplyResources(Me.btnPAGE_PLUS_READ_Test, "btnPAGE_PLUS_READ_Test")
        Me.btnPAGE_PLUS_READ_Test.Name = "btnPAGE_PLUS_READ_Test"
        Me.btnPAGE_PLUS_READ_Test.UseVisualStyleBackColor = True
        '
        'tabGroupCommand
        '
        Me.tabGroupCommand.Controls.Add(Me.GroupBox5)
        resources.ApplyResources(Me.tabGroupCommand, "tabGroupCommand")
        Me.tabGroupCommand.Name = "tabGroupCommand"
        Me.tabGroupCommand.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.BackColor = System.Drawing.Color.LightGray
        Me.GroupBox5.Controls.Add(Me.radGroup)
        Me.GroupBox5.Controls.Add(Me.radSeparate)
        Me.GroupBox5.Controls.Add(Me.pnlGroupCmd)
        Me.GroupBox5.Controls.Add(Me.chkGroupCmdPEC)
        Me.GroupBox5.Controls.Add(Me.btnGroupCmdMoveUp)
        Me.GroupBox5.Controls.Add(Me.btnGroupCmdMoveDown)
        Me.GroupBox5.Controls.Add(Me.btnGroupCmdSend)
        Me.GroupBox5.Controls.Add(Me.btnGroupCmdSave)
        Me.GroupBox5.Controls.Add(Me.btnGroupCmdLoad)
        Me.GroupBox5.Controls.Add(Me.btnGroupCmdDeleteAll)
        Me.GroupBox5.Controls.Add(Me.btnGroupCmdEdit)
        Me.GroupBox5.Controls.Add(Me.btnGroupCmdAdd)
        Me.GroupBox5.Controls.Add(Me.btnGroupCmdDelete)
        Me.GroupBox5.Controls.Add(Me.lvwGroupCmd)
        resources.ApplyResources(Me.GroupBox5, "GroupBox5")
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.TabStop = False
        '
        'radGroup
        '
        resources.ApplyResources(Me.radGroup, "radGroup")
        Me.radGroup.BackColor = System.Drawing.Color.LightGray
        Me.radGroup.Checked = True
        Me.radGroup.Name = "radGroup"
        Me.radGroup.TabStop = True
        Me.radGroup.UseVisualStyleBackColor = False
        '
        'radSeparate
        '
        resources.ApplyResources(Me.radSeparate, "radSeparate")
        Me.radSeparate.BackColor = System.Drawing.Color.LightGray
        Me.radSeparate.Name = "radSeparate"
        Me.radSeparate.UseVisualStyleBackColor = False
        '
        'pnlGroupCmd
        '
        Me.pnlGroupCmd.BackColor = System.Drawing.Color.PaleGoldenrod
        Me.pnlGroupCmd.Controls.Add(Me.nudGroupCmdNoByte)
        Me.pnlGroupCmd.Controls.Add(Me.txtGroupCmdCommand)
        Me.pnlGroupCmd.Controls.Add(Me.txtGroupCmdHighByte)
        Me.pnlGroupCmd.Controls.Add(Me.txtGroupCmdLowByte)
        Me.pnlGroupCmd.Controls.Add(Me.txtGroupCmdAddress)
        Me.pnlGroupCmd.Controls.Add(Me.lblGroupCmdNo)
        resources.ApplyResources(Me.pnlGroupCmd, "pnlGroupCmd")
        Me.pnlGroupCmd.Name = "pnlGroupCmd"
        '
        'nudGroupCmdNoByte
        '
        resources.ApplyResources(Me.nudGroupCmdNoByte, "nudGroupCmdNoByte")
        Me.nudGroupCmdNoByte.Maximum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.nudGroupCmdNoByte.Name = "nudGroupCmdNoByte"
        Me.nudGroupCmdNoByte.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'txtGroupCmdCommand
        '
        resources.ApplyResources(Me.txtGroupCmdCommand, "txtGroupCmdCommand")
        Me.txtGroupCmdCommand.Name = "txtGroupCmdCommand"
        '
        'txtGroupCmdHighByte
        '
        resources.ApplyResources(Me.txtGroupCmdHighByte, "txtGroupCmdHighByte")
        Me.txtGroupCmdHighByte.Name = "txtGroupCmdHighByte"
        '
        'txtGroupCmdLowByte
        '
        resources.ApplyResources(Me.txtGroupCmdLowByte, "txtGroupCmdLowByte")
        Me.txtGroupCmdLowByte.Name = "txtGroupCmdLowByte"
        '
        'txtGroupCmdAddress
        '
        resources.ApplyResources(Me.txtGroupCmdAddress, "txtGroupCmdAddress")
        Me.txtGroupCmdAddress.Name = "txtGroupCmdAddress"
        '
        'lblGroupCmdNo
        '
        Me.lblGroupCmdNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblGroupCmdNo, "lblGroupCmdNo")
        Me.lblGroupCmdNo.ForeColor = System.Drawing.Color.Blue
        Me.lblGroupCmdNo.Name = "lblGroupCmdNo"
        '
        'chkGroupCmdPEC
        '
        resources.ApplyResources(Me.chkGroupCmdPEC, "chkGroupCmdPEC")
        Me.chkGroupCmdPEC.BackColor = System.Drawing.Color.Orange
        Me.chkGroupCmdPEC.Name = "chkGroupCmdPEC"
        Me.chkGroupCmdPEC.UseVisualStyleBackColor = False
        '
        'btnGroupCmdMoveUp
        '
        Me.btnGroupCmdMoveUp.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.btnGroupCmdMoveUp, "btnGroupCmdMoveUp")
        Me.btnGroupCmdMoveUp.Name = "btnGroupCmdMoveUp"
        Me.btnGroupCmdMoveUp.UseVisualStyleBackColor = False
        '
        'btnGroupCmdMoveDown
        '
        Me.btnGroupCmdMoveDown.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.btnGroupCmdMoveDown, "btnGroupCmdMoveDown")
        Me.btnGroupCmdMoveDown.Name = "btnGroupCmdMoveDown"
        Me.btnGroupCmdMoveDown.UseVisualStyleBackColor = False
        '
        'btnGroupCmdSend
        '
        Me.btnGroupCmdSend.BackColor = System.Drawing.Color.Khaki
        resources.ApplyResources(Me.btnGroupCmdSend, "btnGroupCmdSend")
        Me.btnGroupCmdSend.Name = "btnGroupCmdSend"
        Me.btnGroupCmdSend.UseVisualStyleBackColor = False
        '
        'btnGroupCmdSave
        '
        Me.btnGroupCmdSave.BackColor = System.Drawing.Color.YellowGreen
        resources.ApplyResources(Me.btnGroupCmdSave, "btnGroupCmdSave")
        Me.btnGroupCmdSave.Name = "btnGroupCmdSave"
        Me.btnGroupCmdSave.UseVisualStyleBackColor = False
        '
        'btnGroupCmdLoad
        '
        Me.btnGroupCmdLoad.BackColor = System.Drawing.Color.YellowGreen
        resources.ApplyResources(Me.btnGroupCmdLoad, "btnGroupCmdLoad")
        Me.btnGroupCmdLoad.Name = "btnGroupCmdLoad"
        Me.btnGroupCmdLoad.UseVisualStyleBackColor = False
        '
        'btnGroupCmdDeleteAll
        '
        Me.btnGroupCmdDeleteAll.BackColor = System.Drawing.Color.LightSteelBlue
        resources.ApplyResources(Me.btnGroupCmdDeleteAll, "btnGroupCmdDeleteAll")
        Me.btnGroupCmdDeleteAll.Name = "btnGroupCmdDeleteAll"
        Me.btnGroupCmdDeleteAll.UseVisualStyleBackColor = False
        '
        'btnGroupCmdEdit
        '
        Me.btnGroupCmdEdit.BackColor = System.Drawing.Color.LightSteelBlue
        resources.ApplyResources(Me.btnGroupCmdEdit, "btnGroupCmdEdit")
        Me.btnGroupCmdEdit.Name = "btnGroupCmdEdit"
        Me.btnGroupCmdEdit.UseVisualStyleBackColor = False
        '
        'btnGroupCmdAdd
        '
        Me.btnGroupCmdAdd.BackColor = System.Drawing.Color.LightSteelBlue
        resources.ApplyResources(Me.btnGroupCmdAdd, "btnGroupCmdAdd")
        Me.btnGroupCmdAdd.Name = "btnGroupCmdAdd"
        Me.btnGroupCmdAdd.UseVisualStyleBackColor = False
        '
        'btnGroupCmdDelete
        '
        Me.btnGroupCmdDelete.BackColor = System.Drawing.Color.LightSteelBlue
        resources.ApplyResources(Me.btnGroupCmdDelete, "btnGroupCmdDelete")
        Me.btnGroupCmdDelete.Name = "btnGroupCmdDelete"
        Me.btnGroupCmdDelete.UseVisualStyleBackColor = False
        '
        'lvwGroupCmd
        '
        Me.lvwGroupCmd.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.No, Me.AddressW, Me.Command, Me.LowByte, Me.HighByte, Me.NoDataByte})
        Me.lvwGroupCmd.FullRowSelect = True
        Me.lvwGroupCmd.GridLines = True
        resources.ApplyResources(Me.lvwGroupCmd, "lvwGroupCmd")
        Me.lvwGroupCmd.Name = "lvwGroupCmd"
        Me.lvwGroupCmd.UseCompatibleStateImageBehavior = False
        Me.lvwGroupCmd.View = System.Windows.Forms.View.Details
        '
        'No
        '
        resources.ApplyResources(Me.No, "No")
        '
        'AddressW
        '
        resources.ApplyResources(Me.AddressW, "AddressW")
        '
        'Command
        '
        resources.ApplyResources(Me.Command, "Command")
        '
        'LowByte
        '
        resources.ApplyResources(Me.LowByte, "LowByte")
        '
        'HighByte
        '
        resources.ApplyResources(Me.HighByte, "HighByte")
        '
        'NoDataByte
        '
        resources.ApplyResources(Me.NoDataByte, "NoDataByte")
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.Label32)
        Me.TabPage3.Controls.Add(Me.txtDebug)
        Me.TabPage3.Controls.Add(Me.btnWriteProtection)
        Me.TabPage3.Controls.Add(Me.Button4)
        Me.TabPage3.Controls.Add(Me.Button3)
        Me.TabPage3.Controls.Add(Me.Button2)
        Me.TabPage3.Controls.Add(Me.TextBox3)
        Me.TabPage3.Controls.Add(Me.TextBox2)
        Me.TabPage3.Controls.Add(Me.TextBox1)
        Me.TabPage3.Controls.Add(Me.Button1)
        Me.TabPage3.Controls.Add(Me.GroupBox6)
        resources.ApplyResources(Me.TabPage3, "TabPage3")
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'txtDebug
        '
        Me.txtDebug.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.txtDebug, "txtDebug")
        Me.txtDebug.Name = "txtDebug"
        '
        'btnWriteProtection
        '
        resources.ApplyResources(Me.btnWriteProtection, "btnWriteProtection")
        Me.btnWriteProtection.Name = "btnWriteProtection"
        Me.btnWriteProtection.UseVisualStyleBackColor = True
        '
        'Button4
        '
        resources.ApplyResources(Me.Button4, "Button4")
        Me.Button4.Name = "Button4"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button3
        '
        resources.ApplyResources(Me.Button3, "Button3")
        Me.Button3.Name = "Button3"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button2
        '
        resources.ApplyResources(Me.Button2, "Button2")
        Me.Button2.Name = "Button2"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'TextBox3
        '
        resources.ApplyResources(Me.TextBox3, "TextBox3")
        Me.TextBox3.Name = "TextBox3"
        '
        'TextBox2
        '
        resources.ApplyResources(Me.TextBox2, "TextBox2")
        Me.TextBox2.Name = "TextBox2"
        '
        'TextBox1
        '
        resources.ApplyResources(Me.TextBox1, "TextBox1")
        Me.TextBox1.Name = "TextBox1"
        '
        'Button1
        '
        resources.ApplyResources(Me.Button1, "Button1")
        Me.Button1.Name = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox6.Controls.Add(Me.lblWrtReadData)
        Me.GroupBox6.Controls.Add(Me.lblCounter)
        Me.GroupBox6.Controls.Add(Me.Label24)
        Me.GroupBox6.Controls.Add(Me.nudSecond)
        Me.GroupBox6.Controls.Add(Me.Label25)
        Me.GroupBox6.Controls.Add(Me.nudMinute)
        Me.GroupBox6.Controls.Add(Me.Label26)
        Me.GroupBox6.Controls.Add(Me.nudHour)
        Me.GroupBox6.Controls.Add(Me.btnStart)
        Me.GroupBox6.Controls.Add(Me.Label649)
        Me.GroupBox6.Controls.Add(Me.Label27)
        Me.GroupBox6.Controls.Add(Me.Label20)
        Me.GroupBox6.Controls.Add(Me.Label21)
        Me.GroupBox6.Controls.Add(Me.txtWrtWriteData)
        Me.GroupBox6.Controls.Add(Me.Label22)
        Me.GroupBox6.Controls.Add(Me.txtWRTregister)
        Me.GroupBox6.Controls.Add(Me.txtWRTaddress)
        Me.GroupBox6.Controls.Add(Me.Label23)
        resources.ApplyResources(Me.GroupBox6, "GroupBox6")
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.TabStop = False
        '
        'lblWrtReadData
        '
        Me.lblWrtReadData.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblWrtReadData, "lblWrtReadData")
        Me.lblWrtReadData.ForeColor = System.Drawing.Color.Black
        Me.lblWrtReadData.Name = "lblWrtReadData"
        '
        'lblCounter
        '
        resources.ApplyResources(Me.lblCounter, "lblCounter")
        Me.lblCounter.ForeColor = System.Drawing.Color.MediumBlue
        Me.lblCounter.Name = "lblCounter"
        '
        'Label24
        '
        resources.ApplyResources(Me.Label24, "Label24")
        Me.Label24.ForeColor = System.Drawing.Color.Black
        Me.Label24.Name = "Label24"
        '
        'nudSecond
        '
        resources.ApplyResources(Me.nudSecond, "nudSecond")
        Me.nudSecond.Maximum = New Decimal(New Integer() {59, 0, 0, 0})
        Me.nudSecond.Name = "nudSecond"
        '
        'Label25
        '
        resources.ApplyResources(Me.Label25, "Label25")
        Me.Label25.ForeColor = System.Drawing.Color.Black
        Me.Label25.Name = "Label25"
        '
        'nudMinute
        '
        resources.ApplyResources(Me.nudMinute, "nudMinute")
        Me.nudMinute.Maximum = New Decimal(New Integer() {59, 0, 0, 0})
        Me.nudMinute.Name = "nudMinute"
        '
        'Label26
        '
        resources.ApplyResources(Me.Label26, "Label26")
        Me.Label26.ForeColor = System.Drawing.Color.Black
        Me.Label26.Name = "Label26"
        '
        'nudHour
        '
        resources.ApplyResources(Me.nudHour, "nudHour")
        Me.nudHour.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.nudHour.Name = "nudHour"
        Me.nudHour.Value = New Decimal(New Integer() {24, 0, 0, 0})
        '
        'btnStart
        '
        Me.btnStart.BackColor = System.Drawing.Color.LightGray
        resources.ApplyResources(Me.btnStart, "btnStart")
        Me.btnStart.Name = "btnStart"
        Me.btnStart.UseVisualStyleBackColor = False
        '
        'Label649
        '
        resources.ApplyResources(Me.Label649, "Label649")
        Me.Label649.ForeColor = System.Drawing.Color.Black
        Me.Label649.Name = "Label649"
        '
        'Label27
        '
        resources.ApplyResources(Me.Label27, "Label27")
        Me.Label27.ForeColor = System.Drawing.Color.Black
        Me.Label27.Name = "Label27"
        '
        'Label20
        '
        resources.ApplyResources(Me.Label20, "Label20")
        Me.Label20.ForeColor = System.Drawing.Color.Black
        Me.Label20.Name = "Label20"
        '
        'Label21
        '
        resources.ApplyResources(Me.Label21, "Label21")
        Me.Label21.ForeColor = System.Drawing.Color.Black
        Me.Label21.Name = "Label21"
        '
        'txtWrtWriteData
        '
        resources.ApplyResources(Me.txtWrtWriteData, "txtWrtWriteData")
        Me.txtWrtWriteData.Name = "txtWrtWriteData"
        '
        'Label22
        '
        resources.ApplyResources(Me.Label22, "Label22")
        Me.Label22.ForeColor = System.Drawing.Color.Black
        Me.Label22.Name = "Label22"
        '
        'txtWRTregister
        '
        resources.ApplyResources(Me.txtWRTregister, "txtWRTregister")
        Me.txtWRTregister.Name = "txtWRTregister"
        '
        'txtWRTaddress
        '
        resources.ApplyResources(Me.txtWRTaddress, "txtWRTaddress")
        Me.txtWRTaddress.Name = "txtWRTaddress"
        '
        'Label23
        '
        resources.ApplyResources(Me.Label23, "Label23")
        Me.Label23.ForeColor = System.Drawing.Color.Black
        Me.Label23.Name = "Label23"
        '
        'tmrLogger
        '
        Me.tmrLogger.Interval = 1000
        '
        'Label32
        '
        resources.ApplyResources(Me.Label32, "Label32")
        Me.Label32.ForeColor = System.Drawing.Color.Blue
        Me.Label32.Name = "Label32"
        '
        'I2CBusDebugger
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Name = "I2CBusDebugger"
        CType(Me.nudNoRxData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.nudI2CSpeed, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.nudFixedData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudToRegisterAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudFromRegisterAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudToSlaveAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudFromSlaveAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picRead, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picReceive, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picWrite, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudNoTxData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.tabGroupCommand.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.pnlGroupCmd.ResumeLayout(False)
        Me.pnlGroupCmd.PerformLayout()
        CType(Me.nudGroupCmdNoByte, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        CType(Me.nudSecond, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudMinute, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudHour, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
