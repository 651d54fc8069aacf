Partial Class MainForm
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Me.cmsDevice = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmAddDevice = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmBrother = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmIR35220 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmManhattan = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmIR38060 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmIR38062 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmIR38063 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmIR38064 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmEvsanor = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmEvsanorR0 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmIR35221 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmEvsanorR1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmIR35221R1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmSaddleback = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmIR35219 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmIR35223 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmSugarloaf = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmSugarloafR0 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmXDPE132G5A = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmXDPE132G5C = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmSugarloafR1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmXDPE132G5B = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmRangeley = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmXDPE162C5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmXDPE162G5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmDeleteDevice = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmMoveDeviceUp = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmMoveDeviceDown = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsbEditTextAddress = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmEditTextAddress = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.mnuDesign = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmOpenDesign = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmSaveDesign = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOptions = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmForceI2cPMBusOk = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmEnableTelemetryUpdate = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmShowFloatingStatus = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmAutomaticallyWriteConfigFileAfterLoading = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmLoadPreviousDesignWhenGUIStarts = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmShowRegisterMapFirst = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmScanBusSkipReservedAddress = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmActivateLicense = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuI2C = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsbI2cDebugger = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsbCRC8Calculator = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuIntelSVID = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmSvidMFEmulator = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmSvidDFEmulator = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmSvidSniffer = New System.Windows.Forms.ToolStripMenuItem()
        Me.SVIDReadRegisterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuLANLETRA = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmLanletraSvi2Emulator = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmLanletraSvi3Emulator = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPowerUser = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmMivolinDebug = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmSaveRegisterMapInCsv = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmSvpPMBus = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmSvpProtection = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmGenerateDefaultArray = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAVSBus = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmAVSEmulator = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsbReadRegister = New System.Windows.Forms.ToolStrip()
        Me.tsbPopulateDevice = New System.Windows.Forms.ToolStripButton()
        Me.tsbReadBoard = New System.Windows.Forms.ToolStripButton()
        Me.tsbExpand = New System.Windows.Forms.ToolStripButton()
        Me.tsbNewDesign = New System.Windows.Forms.ToolStripButton()
        Me.tsbOpenDesign = New System.Windows.Forms.ToolStripButton()
        Me.tsbSaveDesign = New System.Windows.Forms.ToolStripButton()
        Me.tsbLinearFormat = New System.Windows.Forms.ToolStripButton()
        Me.tsbSequencing = New System.Windows.Forms.ToolStripButton()
        Me.tsbVout = New System.Windows.Forms.ToolStripButton()
        Me.tsbClearFault = New System.Windows.Forms.ToolStripButton()
        Me.btnProgrammer = New System.Windows.Forms.ToolStripButton()
        Me.tsbI2CBus = New System.Windows.Forms.ToolStripButton()
        Me.tsbLCRipple = New System.Windows.Forms.ToolStripButton()
        Me.tsbIRLogo = New System.Windows.Forms.ToolStripButton()
        Me.tsbFirmwareUpgrade = New System.Windows.Forms.ToolStripButton()
        Me.tssHardware = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.tssUSB = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tssFirmware = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tssBusVoltage = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tssEnable = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tssI2CSpeed = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tssLicenseDay = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tssMode = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tssMessage = New System.Windows.Forms.ToolStripStatusLabel()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.trvDeviceMgr = New System.Windows.Forms.TreeView()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnHelp = New System.Windows.Forms.Button()
        Me.tsmXDPE132G5DorH = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsDevice.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.tsbReadRegister.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmsDevice
        '
        Me.cmsDevice.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.cmsDevice.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmAddDevice, Me.tsmDeleteDevice, Me.tsmMoveDeviceUp, Me.tsmMoveDeviceDown, Me.tsbEditTextAddress, Me.tsmEditTextAddress})
        Me.cmsDevice.Name = "ContextMenuStrip1"
        Me.cmsDevice.Size = New System.Drawing.Size(185, 162)
        '
        'tsmAddDevice
        '
        Me.tsmAddDevice.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmBrother, Me.tsmManhattan, Me.tsmEvsanor, Me.tsmSaddleback, Me.tsmSugarloaf, Me.tsmRangeley})
        Me.tsmAddDevice.Image = My.Resources.Resources.Add
        Me.tsmAddDevice.Name = "tsmAddDevice"
        Me.tsmAddDevice.Size = New System.Drawing.Size(184, 26)
        Me.tsmAddDevice.Text = "Add Device"
        '
        'tsmBrother
        '
        Me.tsmBrother.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmIR35220})
        Me.tsmBrother.Image = My.Resources.Resources.Family
        Me.tsmBrother.Name = "tsmBrother"
        Me.tsmBrother.Size = New System.Drawing.Size(221, 22)
        Me.tsmBrother.Text = "Brother"
        Me.tsmBrother.Visible = False
        '
        'tsmIR35220
        '
        Me.tsmIR35220.Image = My.Resources.Resources.Device
        Me.tsmIR35220.Name = "tsmIR35220"
        Me.tsmIR35220.Size = New System.Drawing.Size(114, 22)
        Me.tsmIR35220.Text = "IR35220"
        '
        'tsmManhattan
        '
        Me.tsmManhattan.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmIR38060, Me.tsmIR38062, Me.tsmIR38063, Me.tsmIR38064})
        Me.tsmManhattan.Image = My.Resources.Resources.Family
        Me.tsmManhattan.Name = "tsmManhattan"
        Me.tsmManhattan.Size = New System.Drawing.Size(221, 22)
        Me.tsmManhattan.Text = "Manhattan - POL (6A - 35A)"
        '
        'tsmIR38060
        '
        Me.tsmIR38060.Image = CType(resources.GetObject("tsmIR38060.Image"), System.Drawing.Image)
        Me.tsmIR38060.Name = "tsmIR38060"
        Me.tsmIR38060.Size = New System.Drawing.Size(114, 22)
        Me.tsmIR38060.Text = "IR38060"
        '
        'tsmIR38062
        '
        Me.tsmIR38062.Image = CType(resources.GetObject("tsmIR38062.Image"), System.Drawing.Image)
        Me.tsmIR38062.Name = "tsmIR38062"
        Me.tsmIR38062.Size = New System.Drawing.Size(114, 22)
        Me.tsmIR38062.Text = "IR38062"
        '
        'tsmIR38063
        '
        Me.tsmIR38063.Image = CType(resources.GetObject("tsmIR38063.Image"), System.Drawing.Image)
        Me.tsmIR38063.Name = "tsmIR38063"
        Me.tsmIR38063.Size = New System.Drawing.Size(114, 22)
        Me.tsmIR38063.Text = "IR38063"
        '
        'tsmIR38064
        '
        Me.tsmIR38064.Image = CType(resources.GetObject("tsmIR38064.Image"), System.Drawing.Image)
        Me.tsmIR38064.Name = "tsmIR38064"
        Me.tsmIR38064.Size = New System.Drawing.Size(114, 22)
        Me.tsmIR38064.Text = "IR38064"
        '
        'tsmEvsanor
        '
        Me.tsmEvsanor.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmEvsanorR0, Me.tsmEvsanorR1})
        Me.tsmEvsanor.Image = My.Resources.Resources.Family
        Me.tsmEvsanor.Name = "tsmEvsanor"
        Me.tsmEvsanor.Size = New System.Drawing.Size(221, 22)
        Me.tsmEvsanor.Text = "Evsanor"
        Me.tsmEvsanor.Visible = False
        '
        'tsmEvsanorR0
        '
        Me.tsmEvsanorR0.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmIR35221})
        Me.tsmEvsanorR0.Image = My.Resources.Resources.Family
        Me.tsmEvsanorR0.Name = "tsmEvsanorR0"
        Me.tsmEvsanorR0.Size = New System.Drawing.Size(87, 22)
        Me.tsmEvsanorR0.Text = "R0"
        '
        'tsmIR35221
        '
        Me.tsmIR35221.Image = My.Resources.Resources.Device
        Me.tsmIR35221.Name = "tsmIR35221"
        Me.tsmIR35221.Size = New System.Drawing.Size(114, 22)
        Me.tsmIR35221.Text = "IR35221"
        '
        'tsmEvsanorR1
        '
        Me.tsmEvsanorR1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmIR35221R1})
        Me.tsmEvsanorR1.Image = My.Resources.Resources.Family
        Me.tsmEvsanorR1.Name = "tsmEvsanorR1"
        Me.tsmEvsanorR1.Size = New System.Drawing.Size(87, 22)
        Me.tsmEvsanorR1.Text = "R1"
        '
        'tsmIR35221R1
        '
        Me.tsmIR35221R1.Image = My.Resources.Resources.Device
        Me.tsmIR35221R1.Name = "tsmIR35221R1"
        Me.tsmIR35221R1.Size = New System.Drawing.Size(114, 22)
        Me.tsmIR35221R1.Text = "IR35221"
        '
        'tsmSaddleback
        '
        Me.tsmSaddleback.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmIR35219, Me.tsmIR35223})
        Me.tsmSaddleback.Image = My.Resources.Resources.Family
        Me.tsmSaddleback.Name = "tsmSaddleback"
        Me.tsmSaddleback.Size = New System.Drawing.Size(221, 22)
        Me.tsmSaddleback.Text = "Saddleback"
        Me.tsmSaddleback.Visible = False
        '
        'tsmIR35219
        '
        Me.tsmIR35219.Image = My.Resources.Resources.Device
        Me.tsmIR35219.Name = "tsmIR35219"
        Me.tsmIR35219.Size = New System.Drawing.Size(114, 22)
        Me.tsmIR35219.Text = "IR35219"
        '
        'tsmIR35223
        '
        Me.tsmIR35223.Image = My.Resources.Resources.Device
        Me.tsmIR35223.Name = "tsmIR35223"
        Me.tsmIR35223.Size = New System.Drawing.Size(114, 22)
        Me.tsmIR35223.Text = "IR35223"
        '
        'tsmSugarloaf
        '
        Me.tsmSugarloaf.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmSugarloafR0, Me.tsmXDPE132G5C, Me.tsmSugarloafR1, Me.tsmXDPE132G5DorH})
        Me.tsmSugarloaf.Image = My.Resources.Resources.Family
        Me.tsmSugarloaf.Name = "tsmSugarloaf"
        Me.tsmSugarloaf.Size = New System.Drawing.Size(221, 22)
        Me.tsmSugarloaf.Text = "Sugarloaf"
        Me.tsmSugarloaf.Visible = False
        '
        'tsmSugarloafR0
        '
        Me.tsmSugarloafR0.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmXDPE132G5A})
        Me.tsmSugarloafR0.Image = My.Resources.Resources.Family
        Me.tsmSugarloafR0.Name = "tsmSugarloafR0"
        Me.tsmSugarloafR0.Size = New System.Drawing.Size(160, 26)
        Me.tsmSugarloafR0.Text = "R0"
        Me.tsmSugarloafR0.Visible = False
        '
        'tsmXDPE132G5A
        '
        Me.tsmXDPE132G5A.Image = My.Resources.Resources.Device
        Me.tsmXDPE132G5A.Name = "tsmXDPE132G5A"
        Me.tsmXDPE132G5A.Size = New System.Drawing.Size(142, 22)
        Me.tsmXDPE132G5A.Text = "XDPE132G5A"
        '
        'tsmXDPE132G5C
        '
        Me.tsmXDPE132G5C.Image = My.Resources.Resources.Device
        Me.tsmXDPE132G5C.Name = "tsmXDPE132G5C"
        Me.tsmXDPE132G5C.Size = New System.Drawing.Size(160, 26)
        Me.tsmXDPE132G5C.Text = "XDPE132G5C"
        '
        'tsmSugarloafR1
        '
        Me.tsmSugarloafR1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmXDPE132G5B})
        Me.tsmSugarloafR1.Image = My.Resources.Resources.Family
        Me.tsmSugarloafR1.Name = "tsmSugarloafR1"
        Me.tsmSugarloafR1.Size = New System.Drawing.Size(160, 26)
        Me.tsmSugarloafR1.Text = "R1"
        Me.tsmSugarloafR1.Visible = False
        '
        'tsmXDPE132G5B
        '
        Me.tsmXDPE132G5B.Image = My.Resources.Resources.Device
        Me.tsmXDPE132G5B.Name = "tsmXDPE132G5B"
        Me.tsmXDPE132G5B.Size = New System.Drawing.Size(141, 22)
        Me.tsmXDPE132G5B.Text = "XDPE132G5B"
        '
        'tsmRangeley
        '
        Me.tsmRangeley.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmXDPE162C5, Me.tsmXDPE162G5})
        Me.tsmRangeley.Image = My.Resources.Resources.Family
        Me.tsmRangeley.Name = "tsmRangeley"
        Me.tsmRangeley.Size = New System.Drawing.Size(221, 22)
        Me.tsmRangeley.Text = "Rangeley"
        Me.tsmRangeley.Visible = False
        '
        'tsmXDPE162C5
        '
        Me.tsmXDPE162C5.Image = My.Resources.Resources.Device
        Me.tsmXDPE162C5.Name = "tsmXDPE162C5"
        Me.tsmXDPE162C5.Size = New System.Drawing.Size(134, 22)
        Me.tsmXDPE162C5.Text = "XDPE162C5"
        '
        'tsmXDPE162G5
        '
        Me.tsmXDPE162G5.Image = My.Resources.Resources.Device
        Me.tsmXDPE162G5.Name = "tsmXDPE162G5"
        Me.tsmXDPE162G5.Size = New System.Drawing.Size(134, 22)
        Me.tsmXDPE162G5.Text = "XDPE162G5"
        '
        'tsmDeleteDevice
        '
        Me.tsmDeleteDevice.Image = My.Resources.Resources.Delete
        Me.tsmDeleteDevice.Name = "tsmDeleteDevice"
        Me.tsmDeleteDevice.Size = New System.Drawing.Size(184, 26)
        Me.tsmDeleteDevice.Text = "Delete Device"
        '
        'tsmMoveDeviceUp
        '
        Me.tsmMoveDeviceUp.Image = My.Resources.Resources.MoveUp
        Me.tsmMoveDeviceUp.Name = "tsmMoveDeviceUp"
        Me.tsmMoveDeviceUp.Size = New System.Drawing.Size(184, 26)
        Me.tsmMoveDeviceUp.Text = "Move Device Up"
        '
        'tsmMoveDeviceDown
        '
        Me.tsmMoveDeviceDown.Image = My.Resources.Resources.MoveDwon
        Me.tsmMoveDeviceDown.Name = "tsmMoveDeviceDown"
        Me.tsmMoveDeviceDown.Size = New System.Drawing.Size(184, 26)
        Me.tsmMoveDeviceDown.Text = "Move Device Down"
        '
        'tsbEditTextAddress
        '
        Me.tsbEditTextAddress.Name = "tsbEditTextAddress"
        Me.tsbEditTextAddress.Size = New System.Drawing.Size(181, 6)
        '
        'tsmEditTextAddress
        '
        Me.tsmEditTextAddress.Image = My.Resources.Resources.Edit
        Me.tsmEditTextAddress.Name = "tsmEditTextAddress"
        Me.tsmEditTextAddress.Size = New System.Drawing.Size(184, 26)
        Me.tsmEditTextAddress.Text = "Edit Text/Address"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(202, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.MenuStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuDesign, Me.mnuOptions, Me.HelpToolStripMenuItem, Me.mnuI2C, Me.mnuIntelSVID, Me.mnuLANLETRA, Me.mnuPowerUser, Me.mnuAVSBus})
        Me.MenuStrip1.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(939, 24)
        Me.MenuStrip1.TabIndex = 3
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'mnuDesign
        '
        Me.mnuDesign.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.mnuDesign.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmOpenDesign, Me.tsmSaveDesign})
        Me.mnuDesign.ForeColor = System.Drawing.Color.Black
        Me.mnuDesign.ImageTransparentColor = System.Drawing.Color.DimGray
        Me.mnuDesign.Name = "mnuDesign"
        Me.mnuDesign.Size = New System.Drawing.Size(37, 20)
        Me.mnuDesign.Text = "File"
        '
        'tsmOpenDesign
        '
        Me.tsmOpenDesign.Name = "tsmOpenDesign"
        Me.tsmOpenDesign.Size = New System.Drawing.Size(195, 22)
        Me.tsmOpenDesign.Text = "Open Board Design..."
        '
        'tsmSaveDesign
        '
        Me.tsmSaveDesign.Name = "tsmSaveDesign"
        Me.tsmSaveDesign.Size = New System.Drawing.Size(195, 22)
        Me.tsmSaveDesign.Text = "Save Board Design..."
        '
        'mnuOptions
        '
        Me.mnuOptions.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmForceI2cPMBusOk, Me.ToolStripSeparator2, Me.tsmEnableTelemetryUpdate, Me.ToolStripSeparator3, Me.tsmShowFloatingStatus, Me.ToolStripSeparator5, Me.tsmAutomaticallyWriteConfigFileAfterLoading, Me.tsmLoadPreviousDesignWhenGUIStarts, Me.tsmShowRegisterMapFirst, Me.tsmScanBusSkipReservedAddress})
        Me.mnuOptions.Name = "mnuOptions"
        Me.mnuOptions.Size = New System.Drawing.Size(61, 20)
        Me.mnuOptions.Text = "Options"
        '
        'tsmForceI2cPMBusOk
        '
        Me.tsmForceI2cPMBusOk.CheckOnClick = True
        Me.tsmForceI2cPMBusOk.Name = "tsmForceI2cPMBusOk"
        Me.tsmForceI2cPMBusOk.Size = New System.Drawing.Size(314, 22)
        Me.tsmForceI2cPMBusOk.Text = "Force i2c/PMBus OK"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(311, 6)
        '
        'tsmEnableTelemetryUpdate
        '
        Me.tsmEnableTelemetryUpdate.Checked = True
        Me.tsmEnableTelemetryUpdate.CheckOnClick = True
        Me.tsmEnableTelemetryUpdate.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tsmEnableTelemetryUpdate.Name = "tsmEnableTelemetryUpdate"
        Me.tsmEnableTelemetryUpdate.Size = New System.Drawing.Size(314, 22)
        Me.tsmEnableTelemetryUpdate.Text = "Enable Telemetry Update"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(311, 6)
        '
        'tsmShowFloatingStatus
        '
        Me.tsmShowFloatingStatus.CheckOnClick = True
        Me.tsmShowFloatingStatus.Name = "tsmShowFloatingStatus"
        Me.tsmShowFloatingStatus.Size = New System.Drawing.Size(314, 22)
        Me.tsmShowFloatingStatus.Text = "Show Floating Status"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(311, 6)
        '
        'tsmAutomaticallyWriteConfigFileAfterLoading
        '
        Me.tsmAutomaticallyWriteConfigFileAfterLoading.CheckOnClick = True
        Me.tsmAutomaticallyWriteConfigFileAfterLoading.Name = "tsmAutomaticallyWriteConfigFileAfterLoading"
        Me.tsmAutomaticallyWriteConfigFileAfterLoading.Size = New System.Drawing.Size(314, 22)
        Me.tsmAutomaticallyWriteConfigFileAfterLoading.Text = "Automatically Write Config File After Loading"
        '
        'tsmLoadPreviousDesignWhenGUIStarts
        '
        Me.tsmLoadPreviousDesignWhenGUIStarts.CheckOnClick = True
        Me.tsmLoadPreviousDesignWhenGUIStarts.Name = "tsmLoadPreviousDesignWhenGUIStarts"
        Me.tsmLoadPreviousDesignWhenGUIStarts.Size = New System.Drawing.Size(314, 22)
        Me.tsmLoadPreviousDesignWhenGUIStarts.Text = "Load Previous Design When GUI Starts"
        '
        'tsmShowRegisterMapFirst
        '
        Me.tsmShowRegisterMapFirst.CheckOnClick = True
        Me.tsmShowRegisterMapFirst.Name = "tsmShowRegisterMapFirst"
        Me.tsmShowRegisterMapFirst.Size = New System.Drawing.Size(314, 22)
        Me.tsmShowRegisterMapFirst.Text = "Show Register Map First When Click a Device"
        '
        'tsmScanBusSkipReservedAddress
        '
        Me.tsmScanBusSkipReservedAddress.Checked = True
        Me.tsmScanBusSkipReservedAddress.CheckOnClick = True
        Me.tsmScanBusSkipReservedAddress.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tsmScanBusSkipReservedAddress.Name = "tsmScanBusSkipReservedAddress"
        Me.tsmScanBusSkipReservedAddress.Size = New System.Drawing.Size(314, 22)
        Me.tsmScanBusSkipReservedAddress.Text = "Scan Bus With Reserved Address Skipped"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmActivateLicense})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.HelpToolStripMenuItem.Text = "Help"
        '
        'tsmActivateLicense
        '
        Me.tsmActivateLicense.Name = "tsmActivateLicense"
        Me.tsmActivateLicense.Size = New System.Drawing.Size(159, 22)
        Me.tsmActivateLicense.Text = "Activate License"
        '
        'mnuI2C
        '
        Me.mnuI2C.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbI2cDebugger, Me.tsbCRC8Calculator})
        Me.mnuI2C.Name = "mnuI2C"
        Me.mnuI2C.Size = New System.Drawing.Size(34, 20)
        Me.mnuI2C.Text = "i2c"
        Me.mnuI2C.Visible = False
        '
        'tsbI2cDebugger
        '
        Me.tsbI2cDebugger.Name = "tsbI2cDebugger"
        Me.tsbI2cDebugger.Size = New System.Drawing.Size(160, 22)
        Me.tsbI2cDebugger.Text = "i2c Debugger"
        '
        'tsbCRC8Calculator
        '
        Me.tsbCRC8Calculator.Name = "tsbCRC8Calculator"
        Me.tsbCRC8Calculator.Size = New System.Drawing.Size(160, 22)
        Me.tsbCRC8Calculator.Text = "CRC8 Calculator"
        '
        'mnuIntelSVID
        '
        Me.mnuIntelSVID.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmSvidMFEmulator, Me.tsmSvidDFEmulator, Me.ToolStripSeparator4, Me.tsmSvidSniffer, Me.ToolStripMenuItem1, Me.SVIDReadRegisterToolStripMenuItem})
        Me.mnuIntelSVID.Name = "mnuIntelSVID"
        Me.mnuIntelSVID.Size = New System.Drawing.Size(69, 20)
        Me.mnuIntelSVID.Text = "Intel SVID"
        Me.mnuIntelSVID.Visible = False
        '
        'tsmSvidMFEmulator
        '
        Me.tsmSvidMFEmulator.Name = "tsmSvidMFEmulator"
        Me.tsmSvidMFEmulator.Size = New System.Drawing.Size(226, 22)
        Me.tsmSvidMFEmulator.Text = "SVID Multi Frame Emulator"
        '
        'tsmSvidDFEmulator
        '
        Me.tsmSvidDFEmulator.Name = "tsmSvidDFEmulator"
        Me.tsmSvidDFEmulator.Size = New System.Drawing.Size(226, 22)
        Me.tsmSvidDFEmulator.Text = "SVID Double Frame Emulator"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(223, 6)
        '
        'tsmSvidSniffer
        '
        Me.tsmSvidSniffer.Name = "tsmSvidSniffer"
        Me.tsmSvidSniffer.Size = New System.Drawing.Size(226, 22)
        Me.tsmSvidSniffer.Text = "Intel SVID Sniffer"
        Me.tsmSvidSniffer.Visible = False
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(223, 6)
        '
        'SVIDReadRegisterToolStripMenuItem
        '
        Me.SVIDReadRegisterToolStripMenuItem.Name = "SVIDReadRegisterToolStripMenuItem"
        Me.SVIDReadRegisterToolStripMenuItem.Size = New System.Drawing.Size(226, 22)
        Me.SVIDReadRegisterToolStripMenuItem.Text = "SVID Read Register"
        '
        'mnuLANLETRA
        '
        Me.mnuLANLETRA.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmLanletraSvi2Emulator, Me.tsmLanletraSvi3Emulator})
        Me.mnuLANLETRA.Name = "mnuLANLETRA"
        Me.mnuLANLETRA.Size = New System.Drawing.Size(46, 20)
        Me.mnuLANLETRA.Text = "LANLETRA"
        Me.mnuLANLETRA.Visible = False
        '
        'tsmLanletraSvi2Emulator
        '
        Me.tsmLanletraSvi2Emulator.Name = "tsmLanletraSvi2Emulator"
        Me.tsmLanletraSvi2Emulator.Size = New System.Drawing.Size(177, 22)
        Me.tsmLanletraSvi2Emulator.Text = "LANLETRA SVI2 Emulator"
        '
        'tsmLanletraSvi3Emulator
        '
        Me.tsmLanletraSvi3Emulator.Name = "tsmLanletraSvi3Emulator"
        Me.tsmLanletraSvi3Emulator.Size = New System.Drawing.Size(177, 22)
        Me.tsmLanletraSvi3Emulator.Text = "LANLETRA SVI3 Emulator"
        '
        'mnuPowerUser
        '
        Me.mnuPowerUser.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmMivolinDebug, Me.tsmSaveRegisterMapInCsv, Me.ToolStripSeparator1, Me.tsmSvpPMBus, Me.tsmSvpProtection, Me.tsmGenerateDefaultArray})
        Me.mnuPowerUser.Name = "mnuPowerUser"
        Me.mnuPowerUser.Size = New System.Drawing.Size(78, 20)
        Me.mnuPowerUser.Text = "Power User"
        Me.mnuPowerUser.Visible = False
        '
        'tsmMivolinDebug
        '
        Me.tsmMivolinDebug.Name = "tsmMivolinDebug"
        Me.tsmMivolinDebug.Size = New System.Drawing.Size(203, 22)
        Me.tsmMivolinDebug.Text = "Mivolin Debug"
        '
        'tsmSaveRegisterMapInCsv
        '
        Me.tsmSaveRegisterMapInCsv.Name = "tsmSaveRegisterMapInCsv"
        Me.tsmSaveRegisterMapInCsv.Size = New System.Drawing.Size(203, 22)
        Me.tsmSaveRegisterMapInCsv.Text = "Save Register Map in csv"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(200, 6)
        '
        'tsmSvpPMBus
        '
        Me.tsmSvpPMBus.Name = "tsmSvpPMBus"
        Me.tsmSvpPMBus.Size = New System.Drawing.Size(203, 22)
        Me.tsmSvpPMBus.Text = "SVP - PMBus"
        '
        'tsmSvpProtection
        '
        Me.tsmSvpProtection.Name = "tsmSvpProtection"
        Me.tsmSvpProtection.Size = New System.Drawing.Size(203, 22)
        Me.tsmSvpProtection.Text = "SVP - Protection"
        '
        'tsmGenerateDefaultArray
        '
        Me.tsmGenerateDefaultArray.Name = "tsmGenerateDefaultArray"
        Me.tsmGenerateDefaultArray.Size = New System.Drawing.Size(203, 22)
        Me.tsmGenerateDefaultArray.Text = "Generate Default Array"
        '
        'mnuAVSBus
        '
        Me.mnuAVSBus.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmAVSEmulator})
        Me.mnuAVSBus.Name = "mnuAVSBus"
        Me.mnuAVSBus.Size = New System.Drawing.Size(61, 20)
        Me.mnuAVSBus.Text = "AVS Bus"
        Me.mnuAVSBus.Visible = False
        '
        'tsmAVSEmulator
        '
        Me.tsmAVSEmulator.Name = "tsmAVSEmulator"
        Me.tsmAVSEmulator.Size = New System.Drawing.Size(145, 22)
        Me.tsmAVSEmulator.Text = "AVS Emulator"
        '
        'tsbReadRegister
        '
        Me.tsbReadRegister.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.tsbReadRegister.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbPopulateDevice, Me.tsbReadBoard, Me.tsbExpand, Me.tsbNewDesign, Me.tsbOpenDesign, Me.tsbSaveDesign, Me.tsbLinearFormat, Me.tsbSequencing, Me.tsbVout, Me.tsbClearFault, Me.btnProgrammer, Me.tsbI2CBus, Me.tsbLCRipple, Me.tsbIRLogo, Me.tsbFirmwareUpgrade})
        Me.tsbReadRegister.Location = New System.Drawing.Point(0, 24)
        Me.tsbReadRegister.Name = "tsbReadRegister"
        Me.tsbReadRegister.Size = New System.Drawing.Size(939, 40)
        Me.tsbReadRegister.TabIndex = 5
        Me.tsbReadRegister.Text = "ToolStrip1"
        '
        'tsbPopulateDevice
        '
        Me.tsbPopulateDevice.AutoSize = False
        Me.tsbPopulateDevice.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbPopulateDevice.Image = My.Resources.Resources.AutoPopulate
        Me.tsbPopulateDevice.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbPopulateDevice.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPopulateDevice.Name = "tsbPopulateDevice"
        Me.tsbPopulateDevice.Size = New System.Drawing.Size(37, 37)
        Me.tsbPopulateDevice.Text = "ToolStripButton1"
        Me.tsbPopulateDevice.ToolTipText = "Auto Populate Devices"
        '
        'tsbReadBoard
        '
        Me.tsbReadBoard.AutoSize = False
        Me.tsbReadBoard.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbReadBoard.Image = My.Resources.Resources.ReadAllRegisters
        Me.tsbReadBoard.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbReadBoard.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbReadBoard.Name = "tsbReadBoard"
        Me.tsbReadBoard.Size = New System.Drawing.Size(37, 37)
        Me.tsbReadBoard.Text = "ToolStripButton1"
        Me.tsbReadBoard.ToolTipText = "Read registers from all devices on the board."
        '
        'tsbExpand
        '
        Me.tsbExpand.AutoSize = False
        Me.tsbExpand.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbExpand.Image = My.Resources.Resources.ExpandCollapse
        Me.tsbExpand.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbExpand.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbExpand.Name = "tsbExpand"
        Me.tsbExpand.Size = New System.Drawing.Size(37, 37)
        Me.tsbExpand.Text = "ToolStripButton1"
        Me.tsbExpand.ToolTipText = "Collapse tree view"
        '
        'tsbNewDesign
        '
        Me.tsbNewDesign.AutoSize = False
        Me.tsbNewDesign.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbNewDesign.Image = My.Resources.Resources.NewDesign
        Me.tsbNewDesign.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbNewDesign.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbNewDesign.Name = "tsbNewDesign"
        Me.tsbNewDesign.Size = New System.Drawing.Size(37, 37)
        Me.tsbNewDesign.Text = "ToolStripButton1"
        Me.tsbNewDesign.ToolTipText = "Create a new board design"
        '
        'tsbOpenDesign
        '
        Me.tsbOpenDesign.AutoSize = False
        Me.tsbOpenDesign.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbOpenDesign.Image = My.Resources.Resources.OpenFile
        Me.tsbOpenDesign.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbOpenDesign.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbOpenDesign.Name = "tsbOpenDesign"
        Me.tsbOpenDesign.Size = New System.Drawing.Size(37, 37)
        Me.tsbOpenDesign.Text = "ToolStripButton1"
        Me.tsbOpenDesign.ToolTipText = "Open board design"
        '
        'tsbSaveDesign
        '
        Me.tsbSaveDesign.AutoSize = False
        Me.tsbSaveDesign.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbSaveDesign.Image = My.Resources.Resources.SaveAs
        Me.tsbSaveDesign.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbSaveDesign.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSaveDesign.Name = "tsbSaveDesign"
        Me.tsbSaveDesign.Size = New System.Drawing.Size(37, 37)
        Me.tsbSaveDesign.Text = "ToolStripButton1"
        Me.tsbSaveDesign.ToolTipText = "Save board design"
        '
        'tsbLinearFormat
        '
        Me.tsbLinearFormat.AutoSize = False
        Me.tsbLinearFormat.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbLinearFormat.Image = My.Resources.Resources.LinearFormat
        Me.tsbLinearFormat.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbLinearFormat.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbLinearFormat.Name = "tsbLinearFormat"
        Me.tsbLinearFormat.Size = New System.Drawing.Size(37, 37)
        Me.tsbLinearFormat.Text = "ToolStripButton1"
        Me.tsbLinearFormat.ToolTipText = "Linear format calculator"
        '
        'tsbSequencing
        '
        Me.tsbSequencing.AutoSize = False
        Me.tsbSequencing.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbSequencing.Image = My.Resources.Resources.Sequencing
        Me.tsbSequencing.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbSequencing.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSequencing.Name = "tsbSequencing"
        Me.tsbSequencing.Size = New System.Drawing.Size(37, 37)
        Me.tsbSequencing.Text = "ToolStripButton1"
        Me.tsbSequencing.ToolTipText = "Group Sequencing"
        Me.tsbSequencing.Visible = False
        '
        'tsbVout
        '
        Me.tsbVout.AutoSize = False
        Me.tsbVout.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbVout.Image = My.Resources.Resources.Vout
        Me.tsbVout.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbVout.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbVout.Name = "tsbVout"
        Me.tsbVout.Size = New System.Drawing.Size(37, 37)
        Me.tsbVout.Text = "ToolStripButton1"
        Me.tsbVout.ToolTipText = "Group Vout commands"
        Me.tsbVout.Visible = False
        '
        'tsbClearFault
        '
        Me.tsbClearFault.AutoSize = False
        Me.tsbClearFault.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbClearFault.Image = My.Resources.Resources.ClearAlarm
        Me.tsbClearFault.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbClearFault.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbClearFault.Name = "tsbClearFault"
        Me.tsbClearFault.Size = New System.Drawing.Size(37, 37)
        Me.tsbClearFault.Text = "ToolStripButton1"
        Me.tsbClearFault.ToolTipText = "Clear i2c and PMBus faults"
        '
        'btnProgrammer
        '
        Me.btnProgrammer.AutoSize = False
        Me.btnProgrammer.BackColor = System.Drawing.Color.White
        Me.btnProgrammer.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnProgrammer.Font = New System.Drawing.Font("Arial Narrow", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnProgrammer.Image = My.Resources.Resources.ProgramDevice
        Me.btnProgrammer.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnProgrammer.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnProgrammer.Name = "btnProgrammer"
        Me.btnProgrammer.Size = New System.Drawing.Size(37, 37)
        Me.btnProgrammer.ToolTipText = "Multi Device Programmer"
        '
        'tsbI2CBus
        '
        Me.tsbI2CBus.AutoSize = False
        Me.tsbI2CBus.BackColor = System.Drawing.Color.Transparent
        Me.tsbI2CBus.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbI2CBus.Font = New System.Drawing.Font("Arial Narrow", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsbI2CBus.Image = My.Resources.Resources.i2cBus
        Me.tsbI2CBus.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbI2CBus.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbI2CBus.Name = "tsbI2CBus"
        Me.tsbI2CBus.Size = New System.Drawing.Size(37, 37)
        Me.tsbI2CBus.Text = "D"
        Me.tsbI2CBus.ToolTipText = "i2c scan address and bus speed"
        '
        'tsbLCRipple
        '
        Me.tsbLCRipple.AutoSize = False
        Me.tsbLCRipple.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbLCRipple.Image = My.Resources.Resources.LC
        Me.tsbLCRipple.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbLCRipple.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbLCRipple.Name = "tsbLCRipple"
        Me.tsbLCRipple.Size = New System.Drawing.Size(37, 37)
        Me.tsbLCRipple.Text = "ToolStripButton1"
        Me.tsbLCRipple.ToolTipText = "Inductor and capacitor ripple simulator"
        '
        'tsbIRLogo
        '
        Me.tsbIRLogo.AutoSize = False
        Me.tsbIRLogo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbIRLogo.Image = My.Resources.Resources.IR_DPDC
        Me.tsbIRLogo.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbIRLogo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbIRLogo.Name = "tsbIRLogo"
        Me.tsbIRLogo.Size = New System.Drawing.Size(37, 37)
        Me.tsbIRLogo.Text = "ToolStripButton1"
        Me.tsbIRLogo.ToolTipText = "IC Designer Login"
        '
        'tsbFirmwareUpgrade
        '
        Me.tsbFirmwareUpgrade.AutoSize = False
        Me.tsbFirmwareUpgrade.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbFirmwareUpgrade.Image = My.Resources.Resources.Upgrade
        Me.tsbFirmwareUpgrade.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbFirmwareUpgrade.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbFirmwareUpgrade.Name = "tsbFirmwareUpgrade"
        Me.tsbFirmwareUpgrade.Size = New System.Drawing.Size(37, 37)
        Me.tsbFirmwareUpgrade.ToolTipText = "Update firmware"
        '
        'tssHardware
        '
        Me.tssHardware.AutoSize = False
        Me.tssHardware.BackColor = System.Drawing.Color.White
        Me.tssHardware.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.tssHardware.Margin = New System.Windows.Forms.Padding(0)
        Me.tssHardware.Name = "tssHardware"
        Me.tssHardware.Size = New System.Drawing.Size(90, 25)
        Me.tssHardware.Text = "HW : USBxxx"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.BackColor = System.Drawing.Color.White
        Me.StatusStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tssUSB, Me.tssHardware, Me.tssFirmware, Me.tssBusVoltage, Me.tssEnable, Me.tssI2CSpeed, Me.tssLicenseDay, Me.tssMode, Me.tssMessage})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 629)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(939, 25)
        Me.StatusStrip1.SizingGrip = False
        Me.StatusStrip1.TabIndex = 6
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'tssUSB
        '
        Me.tssUSB.AutoSize = False
        Me.tssUSB.BackColor = System.Drawing.Color.Transparent
        Me.tssUSB.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.tssUSB.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tssUSB.Image = My.Resources.Resources.USB_Red
        Me.tssUSB.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tssUSB.Margin = New System.Windows.Forms.Padding(0)
        Me.tssUSB.Name = "tssUSB"
        Me.tssUSB.Size = New System.Drawing.Size(35, 25)
        '
        'tssFirmware
        '
        Me.tssFirmware.AutoSize = False
        Me.tssFirmware.BackColor = System.Drawing.Color.White
        Me.tssFirmware.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.tssFirmware.Margin = New System.Windows.Forms.Padding(0)
        Me.tssFirmware.Name = "tssFirmware"
        Me.tssFirmware.Size = New System.Drawing.Size(70, 25)
        Me.tssFirmware.Text = "FW : ver x"
        '
        'tssBusVoltage
        '
        Me.tssBusVoltage.AutoSize = False
        Me.tssBusVoltage.BackColor = System.Drawing.SystemColors.Control
        Me.tssBusVoltage.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.tssBusVoltage.Margin = New System.Windows.Forms.Padding(0)
        Me.tssBusVoltage.Name = "tssBusVoltage"
        Me.tssBusVoltage.Size = New System.Drawing.Size(30, 25)
        Me.tssBusVoltage.Text = "0.0V"
        '
        'tssEnable
        '
        Me.tssEnable.AutoSize = False
        Me.tssEnable.BackColor = System.Drawing.SystemColors.Control
        Me.tssEnable.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.tssEnable.Margin = New System.Windows.Forms.Padding(0)
        Me.tssEnable.Name = "tssEnable"
        Me.tssEnable.Size = New System.Drawing.Size(35, 25)
        '
        'tssI2CSpeed
        '
        Me.tssI2CSpeed.AutoSize = False
        Me.tssI2CSpeed.BackColor = System.Drawing.Color.White
        Me.tssI2CSpeed.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.tssI2CSpeed.Margin = New System.Windows.Forms.Padding(0)
        Me.tssI2CSpeed.Name = "tssI2CSpeed"
        Me.tssI2CSpeed.Size = New System.Drawing.Size(60, 25)
        Me.tssI2CSpeed.Text = "100 KHz"
        '
        'tssLicenseDay
        '
        Me.tssLicenseDay.AutoSize = False
        Me.tssLicenseDay.BackColor = System.Drawing.Color.White
        Me.tssLicenseDay.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.tssLicenseDay.Margin = New System.Windows.Forms.Padding(0)
        Me.tssLicenseDay.Name = "tssLicenseDay"
        Me.tssLicenseDay.Size = New System.Drawing.Size(66, 25)
        Me.tssLicenseDay.Text = "0 Day"
        '
        'tssMode
        '
        Me.tssMode.AutoSize = False
        Me.tssMode.BackColor = System.Drawing.Color.White
        Me.tssMode.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.tssMode.Margin = New System.Windows.Forms.Padding(0)
        Me.tssMode.Name = "tssMode"
        Me.tssMode.Size = New System.Drawing.Size(80, 25)
        Me.tssMode.Text = "Online Mode"
        '
        'tssMessage
        '
        Me.tssMessage.AutoSize = False
        Me.tssMessage.BackColor = System.Drawing.SystemColors.Control
        Me.tssMessage.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.tssMessage.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tssMessage.Margin = New System.Windows.Forms.Padding(0)
        Me.tssMessage.Name = "tssMessage"
        Me.tssMessage.Size = New System.Drawing.Size(458, 25)
        Me.tssMessage.Spring = True
        Me.tssMessage.Text = "Ready"
        Me.tssMessage.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 64)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.trvDeviceMgr)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.BackColor = System.Drawing.Color.White
        Me.SplitContainer1.Size = New System.Drawing.Size(938, 562)
        Me.SplitContainer1.SplitterDistance = 215
        Me.SplitContainer1.TabIndex = 7
        '
        'trvDeviceMgr
        '
        Me.trvDeviceMgr.AllowDrop = True
        Me.trvDeviceMgr.BackColor = System.Drawing.Color.White
        Me.trvDeviceMgr.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.trvDeviceMgr.ContextMenuStrip = Me.cmsDevice
        Me.trvDeviceMgr.Dock = System.Windows.Forms.DockStyle.Fill
        Me.trvDeviceMgr.DrawMode = System.Windows.Forms.TreeViewDrawMode.OwnerDrawText
        Me.trvDeviceMgr.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trvDeviceMgr.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(143, Byte), Integer), CType(CType(213, Byte), Integer))
        Me.trvDeviceMgr.HideSelection = False
        Me.trvDeviceMgr.ItemHeight = 20
        Me.trvDeviceMgr.Location = New System.Drawing.Point(0, 0)
        Me.trvDeviceMgr.Name = "trvDeviceMgr"
        Me.trvDeviceMgr.ShowNodeToolTips = True
        Me.trvDeviceMgr.ShowRootLines = False
        Me.trvDeviceMgr.Size = New System.Drawing.Size(215, 562)
        Me.trvDeviceMgr.TabIndex = 456
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 500
        '
        'btnHelp
        '
        Me.btnHelp.BackColor = System.Drawing.Color.Transparent
        Me.btnHelp.BackgroundImage = My.Resources.Resources.HelpFileIcon
        Me.btnHelp.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnHelp.FlatAppearance.BorderSize = 0
        Me.btnHelp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnHelp.Location = New System.Drawing.Point(907, 27)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(31, 31)
        Me.btnHelp.TabIndex = 895
        Me.btnHelp.UseVisualStyleBackColor = False
        '
        'tsmXDPE132G5DorH
        '
        Me.tsmXDPE132G5DorH.Image = My.Resources.Resources.Device
        Me.tsmXDPE132G5DorH.Name = "tsmXDPE132G5DorH"
        Me.tsmXDPE132G5DorH.Size = New System.Drawing.Size(160, 26)
        Me.tsmXDPE132G5DorH.Text = "XDPE132G5D/H"
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(939, 654)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.tsbReadRegister)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "MainForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "OpenPower GUI "
        Me.cmsDevice.ResumeLayout(False)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.tsbReadRegister.ResumeLayout(False)
        Me.tsbReadRegister.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
