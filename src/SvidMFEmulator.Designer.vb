Partial Class SvidMFEmulator
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SvidMFEmulator))
        Me.rad25MHz = New System.Windows.Forms.RadioButton()
        Me.rad50MHz = New System.Windows.Forms.RadioButton()
        Me.btnScanSvidBus = New System.Windows.Forms.Button()
        Me.txtScanSvidBus = New System.Windows.Forms.TextBox()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.tssMessage = New System.Windows.Forms.ToolStripStatusLabel()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.nudTaDelay = New System.Windows.Forms.NumericUpDown()
        Me.btnSetTaDelay = New System.Windows.Forms.Button()
        Me.lblTaDelay = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.btnStClearAlert = New System.Windows.Forms.Button()
        Me.btnStSetCmd = New System.Windows.Forms.Button()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label314 = New System.Windows.Forms.Label()
        Me.nudStQkCmd = New System.Windows.Forms.NumericUpDown()
        Me.txtStQkData = New System.Windows.Forms.TextBox()
        Me.Label344 = New System.Windows.Forms.Label()
        Me.nudStQkAddress = New System.Windows.Forms.NumericUpDown()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnDelayStop = New System.Windows.Forms.Button()
        Me.btnDelayRun = New System.Windows.Forms.Button()
        Me.lblAlertPin = New System.Windows.Forms.Label()
        Me.lblStLpAlert = New System.Windows.Forms.Label()
        Me.chkAlertPin = New System.Windows.Forms.CheckBox()
        Me.chkStLpAlert = New System.Windows.Forms.CheckBox()
        Me.Label83 = New System.Windows.Forms.Label()
        Me.txtStLpAck = New System.Windows.Forms.TextBox()
        Me.nudDelayCycle = New System.Windows.Forms.NumericUpDown()
        Me.chkChangeDelay = New System.Windows.Forms.CheckBox()
        Me.chkStLpAck = New System.Windows.Forms.CheckBox()
        Me.nudDelayFrame = New System.Windows.Forms.NumericUpDown()
        Me.txtStLpRxData = New System.Windows.Forms.TextBox()
        Me.chkStLpRxData = New System.Windows.Forms.CheckBox()
        Me.nudStLpFrame = New System.Windows.Forms.NumericUpDown()
        Me.chkDelayTrigger = New System.Windows.Forms.CheckBox()
        Me.Label366 = New System.Windows.Forms.Label()
        Me.txtStQkReg = New System.Windows.Forms.TextBox()
        Me.txtStQkRxData = New System.Windows.Forms.TextBox()
        Me.Label398 = New System.Windows.Forms.Label()
        Me.btnStGetReg = New System.Windows.Forms.Button()
        Me.grpSvidTool = New System.Windows.Forms.GroupBox()
        Me.chkStHwLoop = New System.Windows.Forms.CheckBox()
        Me.lblStDvidTime = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.pnlStFrame = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.nudStPreamble = New System.Windows.Forms.NumericUpDown()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.lblStDvidCounter = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lblStTriggerEdge = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblStTriggerOn = New System.Windows.Forms.Label()
        Me.txtStData = New System.Windows.Forms.TextBox()
        Me.lblStNo = New System.Windows.Forms.Label()
        Me.Label304 = New System.Windows.Forms.Label()
        Me.lblStDelay = New System.Windows.Forms.Label()
        Me.nudStDelay = New System.Windows.Forms.NumericUpDown()
        Me.Label313 = New System.Windows.Forms.Label()
        Me.Label312 = New System.Windows.Forms.Label()
        Me.Label311 = New System.Windows.Forms.Label()
        Me.Label310 = New System.Windows.Forms.Label()
        Me.Label309 = New System.Windows.Forms.Label()
        Me.nudStStopVclk = New System.Windows.Forms.NumericUpDown()
        Me.Label303 = New System.Windows.Forms.Label()
        Me.nudStEnd = New System.Windows.Forms.NumericUpDown()
        Me.lblStParity = New System.Windows.Forms.Label()
        Me.Label305 = New System.Windows.Forms.Label()
        Me.nudStStart = New System.Windows.Forms.NumericUpDown()
        Me.Label306 = New System.Windows.Forms.Label()
        Me.nudStAddress = New System.Windows.Forms.NumericUpDown()
        Me.lblStCommand = New System.Windows.Forms.Label()
        Me.nudStCommand = New System.Windows.Forms.NumericUpDown()
        Me.btnStMoveDone = New System.Windows.Forms.Button()
        Me.btnStDeleteAll = New System.Windows.Forms.Button()
        Me.btnStMoveUp = New System.Windows.Forms.Button()
        Me.btnStMoveDown = New System.Windows.Forms.Button()
        Me.btnStEdit = New System.Windows.Forms.Button()
        Me.btnStAdd = New System.Windows.Forms.Button()
        Me.btnStDelete = New System.Windows.Forms.Button()
        Me.btnStRun = New System.Windows.Forms.Button()
        Me.btnStSave = New System.Windows.Forms.Button()
        Me.btnStLoad = New System.Windows.Forms.Button()
        Me.lvwSvidTool = New System.Windows.Forms.ListView()
        Me.FrameNo = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Preamble = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.FrameStart = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Address = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Command = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Data = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Parity = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.FrameEnd = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.StopVclk = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.TriggerOn = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.TriggerEdge = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Delay = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.DvidTimer = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.RxAck = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.RxData = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.RxAlert = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.btnTOOONEFIVE = New System.Windows.Forms.Button()
        Me.cboIntelMode = New System.Windows.Forms.ComboBox()
        Me.StatusStrip1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.nudTaDelay, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudStQkCmd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudStQkAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel6.SuspendLayout()
        CType(Me.nudDelayCycle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudDelayFrame, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudStLpFrame, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSvidTool.SuspendLayout()
        Me.pnlStFrame.SuspendLayout()
        CType(Me.nudStPreamble, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudStDelay, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudStStopVclk, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudStEnd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudStStart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudStAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudStCommand, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'rad25MHz
        '
        Me.rad25MHz.AutoSize = True
        Me.rad25MHz.BackColor = System.Drawing.Color.LightSteelBlue
        Me.rad25MHz.Checked = True
        Me.rad25MHz.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rad25MHz.Location = New System.Drawing.Point(43, 405)
        Me.rad25MHz.Name = "rad25MHz"
        Me.rad25MHz.Size = New System.Drawing.Size(68, 19)
        Me.rad25MHz.TabIndex = 796
        Me.rad25MHz.TabStop = True
        Me.rad25MHz.Text = "25 MHz"
        Me.rad25MHz.UseVisualStyleBackColor = False
        '
        'rad50MHz
        '
        Me.rad50MHz.AutoSize = True
        Me.rad50MHz.BackColor = System.Drawing.Color.LightSteelBlue
        Me.rad50MHz.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rad50MHz.Location = New System.Drawing.Point(116, 404)
        Me.rad50MHz.Name = "rad50MHz"
        Me.rad50MHz.Size = New System.Drawing.Size(68, 19)
        Me.rad50MHz.TabIndex = 797
        Me.rad50MHz.Text = "50 MHz"
        Me.rad50MHz.UseVisualStyleBackColor = False
        '
        'btnScanSvidBus
        '
        Me.btnScanSvidBus.BackColor = System.Drawing.SystemColors.Control
        Me.btnScanSvidBus.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnScanSvidBus.Location = New System.Drawing.Point(130, 310)
        Me.btnScanSvidBus.Name = "btnScanSvidBus"
        Me.btnScanSvidBus.Size = New System.Drawing.Size(83, 25)
        Me.btnScanSvidBus.TabIndex = 795
        Me.btnScanSvidBus.Text = "Scan SVID"
        Me.btnScanSvidBus.UseVisualStyleBackColor = False
        '
        'txtScanSvidBus
        '
        Me.txtScanSvidBus.BackColor = System.Drawing.Color.White
        Me.txtScanSvidBus.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtScanSvidBus.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtScanSvidBus.Location = New System.Drawing.Point(12, 252)
        Me.txtScanSvidBus.Multiline = True
        Me.txtScanSvidBus.Name = "txtScanSvidBus"
        Me.txtScanSvidBus.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtScanSvidBus.Size = New System.Drawing.Size(98, 83)
        Me.txtScanSvidBus.TabIndex = 794
        Me.txtScanSvidBus.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tssMessage})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 561)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(996, 22)
        Me.StatusStrip1.TabIndex = 793
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'tssMessage
        '
        Me.tssMessage.AutoSize = False
        Me.tssMessage.Name = "tssMessage"
        Me.tssMessage.Size = New System.Drawing.Size(975, 17)
        Me.tssMessage.Text = "Ready"
        Me.tssMessage.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.PaleGoldenrod
        Me.GroupBox3.Controls.Add(Me.nudTaDelay)
        Me.GroupBox3.Controls.Add(Me.btnSetTaDelay)
        Me.GroupBox3.Controls.Add(Me.lblTaDelay)
        Me.GroupBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(12, 341)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(203, 57)
        Me.GroupBox3.TabIndex = 792
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "1st SVID to EN delay"
        '
        'nudTaDelay
        '
        Me.nudTaDelay.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudTaDelay.Location = New System.Drawing.Point(104, 23)
        Me.nudTaDelay.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.nudTaDelay.Name = "nudTaDelay"
        Me.nudTaDelay.Size = New System.Drawing.Size(45, 20)
        Me.nudTaDelay.TabIndex = 513
        Me.nudTaDelay.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnSetTaDelay
        '
        Me.btnSetTaDelay.BackColor = System.Drawing.Color.White
        Me.btnSetTaDelay.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSetTaDelay.Location = New System.Drawing.Point(13, 20)
        Me.btnSetTaDelay.Name = "btnSetTaDelay"
        Me.btnSetTaDelay.Size = New System.Drawing.Size(85, 26)
        Me.btnSetTaDelay.TabIndex = 514
        Me.btnSetTaDelay.Text = "Set TA Delay"
        Me.btnSetTaDelay.UseVisualStyleBackColor = False
        '
        'lblTaDelay
        '
        Me.lblTaDelay.AutoSize = True
        Me.lblTaDelay.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTaDelay.ForeColor = System.Drawing.Color.Black
        Me.lblTaDelay.Location = New System.Drawing.Point(151, 27)
        Me.lblTaDelay.Name = "lblTaDelay"
        Me.lblTaDelay.Size = New System.Drawing.Size(36, 13)
        Me.lblTaDelay.TabIndex = 512
        Me.lblTaDelay.Text = "7.3 μs"
        Me.lblTaDelay.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label33
        '
        Me.Label33.BackColor = System.Drawing.Color.DarkKhaki
        Me.Label33.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label33.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.ForeColor = System.Drawing.Color.Blue
        Me.Label33.Location = New System.Drawing.Point(826, 5)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(157, 23)
        Me.Label33.TabIndex = 791
        Me.Label33.Text = "Receive Data"
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label32
        '
        Me.Label32.BackColor = System.Drawing.Color.DarkKhaki
        Me.Label32.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label32.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.ForeColor = System.Drawing.Color.Blue
        Me.Label32.Location = New System.Drawing.Point(221, 5)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(605, 23)
        Me.Label32.TabIndex = 790
        Me.Label32.Text = "SVID Transmit Data"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnStClearAlert
        '
        Me.btnStClearAlert.BackColor = System.Drawing.Color.Tan
        Me.btnStClearAlert.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnStClearAlert.Location = New System.Drawing.Point(22, 484)
        Me.btnStClearAlert.Name = "btnStClearAlert"
        Me.btnStClearAlert.Size = New System.Drawing.Size(80, 25)
        Me.btnStClearAlert.TabIndex = 789
        Me.btnStClearAlert.Text = "Clr Alert"
        Me.btnStClearAlert.UseVisualStyleBackColor = False
        '
        'btnStSetCmd
        '
        Me.btnStSetCmd.BackColor = System.Drawing.Color.Tan
        Me.btnStSetCmd.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnStSetCmd.Location = New System.Drawing.Point(121, 484)
        Me.btnStSetCmd.Name = "btnStSetCmd"
        Me.btnStSetCmd.Size = New System.Drawing.Size(80, 25)
        Me.btnStSetCmd.TabIndex = 788
        Me.btnStSetCmd.Text = "Set Cmd"
        Me.btnStSetCmd.UseVisualStyleBackColor = False
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.Black
        Me.Label21.Location = New System.Drawing.Point(94, 438)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(36, 16)
        Me.Label21.TabIndex = 787
        Me.Label21.Text = "Cmd"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label314
        '
        Me.Label314.AutoSize = True
        Me.Label314.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label314.ForeColor = System.Drawing.Color.Black
        Me.Label314.Location = New System.Drawing.Point(149, 438)
        Me.Label314.Name = "Label314"
        Me.Label314.Size = New System.Drawing.Size(37, 16)
        Me.Label314.TabIndex = 786
        Me.Label314.Text = "Data"
        Me.Label314.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nudStQkCmd
        '
        Me.nudStQkCmd.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudStQkCmd.Location = New System.Drawing.Point(93, 456)
        Me.nudStQkCmd.Maximum = New Decimal(New Integer() {31, 0, 0, 0})
        Me.nudStQkCmd.Name = "nudStQkCmd"
        Me.nudStQkCmd.Size = New System.Drawing.Size(39, 22)
        Me.nudStQkCmd.TabIndex = 785
        Me.nudStQkCmd.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudStQkCmd.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'txtStQkData
        '
        Me.txtStQkData.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtStQkData.Location = New System.Drawing.Point(148, 456)
        Me.txtStQkData.Name = "txtStQkData"
        Me.txtStQkData.Size = New System.Drawing.Size(38, 22)
        Me.txtStQkData.TabIndex = 784
        Me.txtStQkData.Text = "97"
        Me.txtStQkData.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label344
        '
        Me.Label344.AutoSize = True
        Me.Label344.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label344.ForeColor = System.Drawing.Color.Black
        Me.Label344.Location = New System.Drawing.Point(41, 438)
        Me.Label344.Name = "Label344"
        Me.Label344.Size = New System.Drawing.Size(37, 16)
        Me.Label344.TabIndex = 783
        Me.Label344.Text = "Addr"
        '
        'nudStQkAddress
        '
        Me.nudStQkAddress.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudStQkAddress.Location = New System.Drawing.Point(40, 456)
        Me.nudStQkAddress.Maximum = New Decimal(New Integer() {15, 0, 0, 0})
        Me.nudStQkAddress.Name = "nudStQkAddress"
        Me.nudStQkAddress.Size = New System.Drawing.Size(39, 22)
        Me.nudStQkAddress.TabIndex = 782
        Me.nudStQkAddress.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.Color.Gainsboro
        Me.Panel6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel6.Controls.Add(Me.Label2)
        Me.Panel6.Controls.Add(Me.Label1)
        Me.Panel6.Controls.Add(Me.btnDelayStop)
        Me.Panel6.Controls.Add(Me.btnDelayRun)
        Me.Panel6.Controls.Add(Me.lblAlertPin)
        Me.Panel6.Controls.Add(Me.lblStLpAlert)
        Me.Panel6.Controls.Add(Me.chkAlertPin)
        Me.Panel6.Controls.Add(Me.chkStLpAlert)
        Me.Panel6.Controls.Add(Me.Label83)
        Me.Panel6.Controls.Add(Me.txtStLpAck)
        Me.Panel6.Controls.Add(Me.nudDelayCycle)
        Me.Panel6.Controls.Add(Me.chkChangeDelay)
        Me.Panel6.Controls.Add(Me.chkStLpAck)
        Me.Panel6.Controls.Add(Me.nudDelayFrame)
        Me.Panel6.Controls.Add(Me.txtStLpRxData)
        Me.Panel6.Controls.Add(Me.chkStLpRxData)
        Me.Panel6.Controls.Add(Me.nudStLpFrame)
        Me.Panel6.Controls.Add(Me.chkDelayTrigger)
        Me.Panel6.Location = New System.Drawing.Point(12, 7)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(203, 228)
        Me.Panel6.TabIndex = 781
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(155, 41)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(0, 16)
        Me.Label2.TabIndex = 705
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(154, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(44, 16)
        Me.Label1.TabIndex = 704
        Me.Label1.Text = "Delay"
        '
        'btnDelayStop
        '
        Me.btnDelayStop.BackColor = System.Drawing.Color.Gainsboro
        Me.btnDelayStop.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDelayStop.Location = New System.Drawing.Point(16, 179)
        Me.btnDelayStop.Name = "btnDelayStop"
        Me.btnDelayStop.Size = New System.Drawing.Size(66, 30)
        Me.btnDelayStop.TabIndex = 703
        Me.btnDelayStop.Text = "Stop"
        Me.btnDelayStop.UseVisualStyleBackColor = False
        '
        'btnDelayRun
        '
        Me.btnDelayRun.BackColor = System.Drawing.Color.Gainsboro
        Me.btnDelayRun.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDelayRun.Location = New System.Drawing.Point(117, 179)
        Me.btnDelayRun.Name = "btnDelayRun"
        Me.btnDelayRun.Size = New System.Drawing.Size(66, 30)
        Me.btnDelayRun.TabIndex = 702
        Me.btnDelayRun.Text = "Run"
        Me.btnDelayRun.UseVisualStyleBackColor = False
        '
        'lblAlertPin
        '
        Me.lblAlertPin.BackColor = System.Drawing.Color.White
        Me.lblAlertPin.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblAlertPin.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAlertPin.ForeColor = System.Drawing.Color.Blue
        Me.lblAlertPin.Location = New System.Drawing.Point(73, 141)
        Me.lblAlertPin.Name = "lblAlertPin"
        Me.lblAlertPin.Size = New System.Drawing.Size(23, 23)
        Me.lblAlertPin.TabIndex = 671
        Me.lblAlertPin.Text = "L"
        Me.lblAlertPin.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblStLpAlert
        '
        Me.lblStLpAlert.BackColor = System.Drawing.Color.White
        Me.lblStLpAlert.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblStLpAlert.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStLpAlert.ForeColor = System.Drawing.Color.Blue
        Me.lblStLpAlert.Location = New System.Drawing.Point(162, 141)
        Me.lblStLpAlert.Name = "lblStLpAlert"
        Me.lblStLpAlert.Size = New System.Drawing.Size(23, 23)
        Me.lblStLpAlert.TabIndex = 671
        Me.lblStLpAlert.Text = "H"
        Me.lblStLpAlert.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkAlertPin
        '
        Me.chkAlertPin.AutoSize = True
        Me.chkAlertPin.Location = New System.Drawing.Point(8, 143)
        Me.chkAlertPin.Name = "chkAlertPin"
        Me.chkAlertPin.Size = New System.Drawing.Size(65, 17)
        Me.chkAlertPin.TabIndex = 670
        Me.chkAlertPin.Text = "Alert Pin"
        Me.chkAlertPin.UseVisualStyleBackColor = True
        '
        'chkStLpAlert
        '
        Me.chkStLpAlert.AutoSize = True
        Me.chkStLpAlert.Location = New System.Drawing.Point(117, 143)
        Me.chkStLpAlert.Name = "chkStLpAlert"
        Me.chkStLpAlert.Size = New System.Drawing.Size(47, 17)
        Me.chkStLpAlert.TabIndex = 670
        Me.chkStLpAlert.Text = "Alert"
        Me.chkStLpAlert.UseVisualStyleBackColor = True
        '
        'Label83
        '
        Me.Label83.AutoSize = True
        Me.Label83.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label83.ForeColor = System.Drawing.Color.Black
        Me.Label83.Location = New System.Drawing.Point(43, 41)
        Me.Label83.Name = "Label83"
        Me.Label83.Size = New System.Drawing.Size(58, 16)
        Me.Label83.TabIndex = 701
        Me.Label83.Text = "from 0 to"
        '
        'txtStLpAck
        '
        Me.txtStLpAck.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtStLpAck.Location = New System.Drawing.Point(162, 113)
        Me.txtStLpAck.Name = "txtStLpAck"
        Me.txtStLpAck.Size = New System.Drawing.Size(33, 22)
        Me.txtStLpAck.TabIndex = 669
        Me.txtStLpAck.Text = "10"
        Me.txtStLpAck.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'nudDelayCycle
        '
        Me.nudDelayCycle.BackColor = System.Drawing.Color.White
        Me.nudDelayCycle.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudDelayCycle.ForeColor = System.Drawing.Color.Black
        Me.nudDelayCycle.Location = New System.Drawing.Point(103, 38)
        Me.nudDelayCycle.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.nudDelayCycle.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudDelayCycle.Name = "nudDelayCycle"
        Me.nudDelayCycle.Size = New System.Drawing.Size(49, 22)
        Me.nudDelayCycle.TabIndex = 700
        Me.nudDelayCycle.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudDelayCycle.Value = New Decimal(New Integer() {3, 0, 0, 0})
        '
        'chkChangeDelay
        '
        Me.chkChangeDelay.AutoSize = True
        Me.chkChangeDelay.Checked = True
        Me.chkChangeDelay.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkChangeDelay.Location = New System.Drawing.Point(4, 13)
        Me.chkChangeDelay.Name = "chkChangeDelay"
        Me.chkChangeDelay.Size = New System.Drawing.Size(99, 17)
        Me.chkChangeDelay.TabIndex = 699
        Me.chkChangeDelay.Text = "Increase Frame"
        Me.chkChangeDelay.UseVisualStyleBackColor = True
        '
        'chkStLpAck
        '
        Me.chkStLpAck.AutoSize = True
        Me.chkStLpAck.Location = New System.Drawing.Point(117, 116)
        Me.chkStLpAck.Name = "chkStLpAck"
        Me.chkStLpAck.Size = New System.Drawing.Size(47, 17)
        Me.chkStLpAck.TabIndex = 668
        Me.chkStLpAck.Text = "ACK"
        Me.chkStLpAck.UseVisualStyleBackColor = True
        '
        'nudDelayFrame
        '
        Me.nudDelayFrame.BackColor = System.Drawing.Color.White
        Me.nudDelayFrame.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudDelayFrame.ForeColor = System.Drawing.Color.Black
        Me.nudDelayFrame.Location = New System.Drawing.Point(103, 11)
        Me.nudDelayFrame.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.nudDelayFrame.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudDelayFrame.Name = "nudDelayFrame"
        Me.nudDelayFrame.Size = New System.Drawing.Size(49, 22)
        Me.nudDelayFrame.TabIndex = 698
        Me.nudDelayFrame.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudDelayFrame.Value = New Decimal(New Integer() {3, 0, 0, 0})
        '
        'txtStLpRxData
        '
        Me.txtStLpRxData.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtStLpRxData.Location = New System.Drawing.Point(71, 113)
        Me.txtStLpRxData.Name = "txtStLpRxData"
        Me.txtStLpRxData.Size = New System.Drawing.Size(33, 22)
        Me.txtStLpRxData.TabIndex = 664
        Me.txtStLpRxData.Text = "00"
        Me.txtStLpRxData.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'chkStLpRxData
        '
        Me.chkStLpRxData.AutoSize = True
        Me.chkStLpRxData.Location = New System.Drawing.Point(8, 116)
        Me.chkStLpRxData.Name = "chkStLpRxData"
        Me.chkStLpRxData.Size = New System.Drawing.Size(65, 17)
        Me.chkStLpRxData.TabIndex = 669
        Me.chkStLpRxData.Text = "Rx Data"
        Me.chkStLpRxData.UseVisualStyleBackColor = True
        '
        'nudStLpFrame
        '
        Me.nudStLpFrame.BackColor = System.Drawing.Color.White
        Me.nudStLpFrame.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudStLpFrame.ForeColor = System.Drawing.Color.Black
        Me.nudStLpFrame.Location = New System.Drawing.Point(121, 86)
        Me.nudStLpFrame.Maximum = New Decimal(New Integer() {256, 0, 0, 0})
        Me.nudStLpFrame.Name = "nudStLpFrame"
        Me.nudStLpFrame.Size = New System.Drawing.Size(54, 22)
        Me.nudStLpFrame.TabIndex = 676
        Me.nudStLpFrame.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudStLpFrame.Value = New Decimal(New Integer() {255, 0, 0, 0})
        '
        'chkDelayTrigger
        '
        Me.chkDelayTrigger.AutoSize = True
        Me.chkDelayTrigger.Location = New System.Drawing.Point(6, 89)
        Me.chkDelayTrigger.Name = "chkDelayTrigger"
        Me.chkDelayTrigger.Size = New System.Drawing.Size(113, 17)
        Me.chkDelayTrigger.TabIndex = 645
        Me.chkDelayTrigger.Text = "Trigger on frame #"
        Me.chkDelayTrigger.UseVisualStyleBackColor = True
        '
        'Label366
        '
        Me.Label366.AutoSize = True
        Me.Label366.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label366.ForeColor = System.Drawing.Color.Black
        Me.Label366.Location = New System.Drawing.Point(20, 526)
        Me.Label366.Name = "Label366"
        Me.Label366.Size = New System.Drawing.Size(21, 16)
        Me.Label366.TabIndex = 780
        Me.Label366.Text = "0x"
        Me.Label366.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtStQkReg
        '
        Me.txtStQkReg.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtStQkReg.Location = New System.Drawing.Point(43, 523)
        Me.txtStQkReg.Name = "txtStQkReg"
        Me.txtStQkReg.Size = New System.Drawing.Size(38, 22)
        Me.txtStQkReg.TabIndex = 779
        Me.txtStQkReg.Text = "10"
        Me.txtStQkReg.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtStQkRxData
        '
        Me.txtStQkRxData.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtStQkRxData.Location = New System.Drawing.Point(171, 523)
        Me.txtStQkRxData.Name = "txtStQkRxData"
        Me.txtStQkRxData.ReadOnly = True
        Me.txtStQkRxData.Size = New System.Drawing.Size(29, 22)
        Me.txtStQkRxData.TabIndex = 778
        Me.txtStQkRxData.Text = "10"
        Me.txtStQkRxData.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label398
        '
        Me.Label398.AutoSize = True
        Me.Label398.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label398.ForeColor = System.Drawing.Color.Black
        Me.Label398.Location = New System.Drawing.Point(148, 526)
        Me.Label398.Name = "Label398"
        Me.Label398.Size = New System.Drawing.Size(21, 16)
        Me.Label398.TabIndex = 777
        Me.Label398.Text = "0x"
        Me.Label398.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnStGetReg
        '
        Me.btnStGetReg.BackColor = System.Drawing.Color.Tan
        Me.btnStGetReg.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnStGetReg.Location = New System.Drawing.Point(87, 522)
        Me.btnStGetReg.Name = "btnStGetReg"
        Me.btnStGetReg.Size = New System.Drawing.Size(60, 25)
        Me.btnStGetReg.TabIndex = 776
        Me.btnStGetReg.Text = "Get Reg"
        Me.btnStGetReg.UseVisualStyleBackColor = False
        '
        'grpSvidTool
        '
        Me.grpSvidTool.BackColor = System.Drawing.Color.LemonChiffon
        Me.grpSvidTool.Controls.Add(Me.chkStHwLoop)
        Me.grpSvidTool.Controls.Add(Me.lblStDvidTime)
        Me.grpSvidTool.Controls.Add(Me.Label26)
        Me.grpSvidTool.Controls.Add(Me.pnlStFrame)
        Me.grpSvidTool.Controls.Add(Me.btnStMoveDone)
        Me.grpSvidTool.Controls.Add(Me.btnStDeleteAll)
        Me.grpSvidTool.Controls.Add(Me.btnStMoveUp)
        Me.grpSvidTool.Controls.Add(Me.btnStMoveDown)
        Me.grpSvidTool.Controls.Add(Me.btnStEdit)
        Me.grpSvidTool.Controls.Add(Me.btnStAdd)
        Me.grpSvidTool.Controls.Add(Me.btnStDelete)
        Me.grpSvidTool.Controls.Add(Me.btnStRun)
        Me.grpSvidTool.Controls.Add(Me.btnStSave)
        Me.grpSvidTool.Controls.Add(Me.btnStLoad)
        Me.grpSvidTool.Location = New System.Drawing.Point(221, 408)
        Me.grpSvidTool.Name = "grpSvidTool"
        Me.grpSvidTool.Size = New System.Drawing.Size(763, 140)
        Me.grpSvidTool.TabIndex = 775
        Me.grpSvidTool.TabStop = False
        '
        'chkStHwLoop
        '
        Me.chkStHwLoop.AutoSize = True
        Me.chkStHwLoop.Location = New System.Drawing.Point(322, 108)
        Me.chkStHwLoop.Name = "chkStHwLoop"
        Me.chkStHwLoop.Size = New System.Drawing.Size(74, 17)
        Me.chkStHwLoop.TabIndex = 696
        Me.chkStHwLoop.Text = "Loop Cmd"
        Me.chkStHwLoop.UseVisualStyleBackColor = True
        '
        'lblStDvidTime
        '
        Me.lblStDvidTime.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStDvidTime.ForeColor = System.Drawing.Color.Blue
        Me.lblStDvidTime.Location = New System.Drawing.Point(635, 114)
        Me.lblStDvidTime.Name = "lblStDvidTime"
        Me.lblStDvidTime.Size = New System.Drawing.Size(72, 19)
        Me.lblStDvidTime.TabIndex = 609
        Me.lblStDvidTime.Text = "0.0ns"
        Me.lblStDvidTime.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.Color.Black
        Me.Label26.Location = New System.Drawing.Point(648, 96)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(44, 15)
        Me.Label26.TabIndex = 608
        Me.Label26.Text = "T-Alert"
        '
        'pnlStFrame
        '
        Me.pnlStFrame.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlStFrame.Controls.Add(Me.Label3)
        Me.pnlStFrame.Controls.Add(Me.nudStPreamble)
        Me.pnlStFrame.Controls.Add(Me.Label8)
        Me.pnlStFrame.Controls.Add(Me.Label14)
        Me.pnlStFrame.Controls.Add(Me.Label19)
        Me.pnlStFrame.Controls.Add(Me.Label24)
        Me.pnlStFrame.Controls.Add(Me.lblStDvidCounter)
        Me.pnlStFrame.Controls.Add(Me.Label18)
        Me.pnlStFrame.Controls.Add(Me.Label10)
        Me.pnlStFrame.Controls.Add(Me.lblStTriggerEdge)
        Me.pnlStFrame.Controls.Add(Me.Label7)
        Me.pnlStFrame.Controls.Add(Me.lblStTriggerOn)
        Me.pnlStFrame.Controls.Add(Me.txtStData)
        Me.pnlStFrame.Controls.Add(Me.lblStNo)
        Me.pnlStFrame.Controls.Add(Me.Label304)
        Me.pnlStFrame.Controls.Add(Me.lblStDelay)
        Me.pnlStFrame.Controls.Add(Me.nudStDelay)
        Me.pnlStFrame.Controls.Add(Me.Label313)
        Me.pnlStFrame.Controls.Add(Me.Label312)
        Me.pnlStFrame.Controls.Add(Me.Label311)
        Me.pnlStFrame.Controls.Add(Me.Label310)
        Me.pnlStFrame.Controls.Add(Me.Label309)
        Me.pnlStFrame.Controls.Add(Me.nudStStopVclk)
        Me.pnlStFrame.Controls.Add(Me.Label303)
        Me.pnlStFrame.Controls.Add(Me.nudStEnd)
        Me.pnlStFrame.Controls.Add(Me.lblStParity)
        Me.pnlStFrame.Controls.Add(Me.Label305)
        Me.pnlStFrame.Controls.Add(Me.nudStStart)
        Me.pnlStFrame.Controls.Add(Me.Label306)
        Me.pnlStFrame.Controls.Add(Me.nudStAddress)
        Me.pnlStFrame.Controls.Add(Me.lblStCommand)
        Me.pnlStFrame.Controls.Add(Me.nudStCommand)
        Me.pnlStFrame.Enabled = False
        Me.pnlStFrame.Location = New System.Drawing.Point(6, 12)
        Me.pnlStFrame.Name = "pnlStFrame"
        Me.pnlStFrame.Size = New System.Drawing.Size(712, 77)
        Me.pnlStFrame.TabIndex = 605
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(44, 48)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(38, 15)
        Me.Label3.TabIndex = 625
        Me.Label3.Text = "Clock"
        '
        'nudStPreamble
        '
        Me.nudStPreamble.BackColor = System.Drawing.Color.White
        Me.nudStPreamble.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudStPreamble.ForeColor = System.Drawing.Color.Black
        Me.nudStPreamble.Location = New System.Drawing.Point(40, 24)
        Me.nudStPreamble.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.nudStPreamble.Name = "nudStPreamble"
        Me.nudStPreamble.Size = New System.Drawing.Size(48, 22)
        Me.nudStPreamble.TabIndex = 624
        Me.nudStPreamble.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudStPreamble.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(357, 24)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(51, 15)
        Me.Label8.TabIndex = 623
        Me.Label8.Text = "of Clock"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Black
        Me.Label14.Location = New System.Drawing.Point(357, 9)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(52, 15)
        Me.Label14.TabIndex = 622
        Me.Label14.Text = "Number"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.Color.Black
        Me.Label19.Location = New System.Drawing.Point(651, 23)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(39, 15)
        Me.Label19.TabIndex = 621
        Me.Label19.Text = "Timer"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.Color.Black
        Me.Label24.Location = New System.Drawing.Point(653, 9)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(35, 15)
        Me.Label24.TabIndex = 620
        Me.Label24.Text = "DVID"
        '
        'lblStDvidCounter
        '
        Me.lblStDvidCounter.BackColor = System.Drawing.Color.White
        Me.lblStDvidCounter.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblStDvidCounter.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStDvidCounter.ForeColor = System.Drawing.Color.Blue
        Me.lblStDvidCounter.Location = New System.Drawing.Point(656, 40)
        Me.lblStDvidCounter.Name = "lblStDvidCounter"
        Me.lblStDvidCounter.Size = New System.Drawing.Size(32, 23)
        Me.lblStDvidCounter.TabIndex = 618
        Me.lblStDvidCounter.Text = "Off"
        Me.lblStDvidCounter.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.Black
        Me.Label18.Location = New System.Drawing.Point(416, 23)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(66, 15)
        Me.Label18.TabIndex = 617
        Me.Label18.Text = "Starts after"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(505, 23)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(35, 15)
        Me.Label10.TabIndex = 614
        Me.Label10.Text = "Edge"
        '
        'lblStTriggerEdge
        '
        Me.lblStTriggerEdge.BackColor = System.Drawing.Color.White
        Me.lblStTriggerEdge.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblStTriggerEdge.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStTriggerEdge.ForeColor = System.Drawing.Color.Blue
        Me.lblStTriggerEdge.Location = New System.Drawing.Point(494, 40)
        Me.lblStTriggerEdge.Name = "lblStTriggerEdge"
        Me.lblStTriggerEdge.Size = New System.Drawing.Size(58, 23)
        Me.lblStTriggerEdge.TabIndex = 613
        Me.lblStTriggerEdge.Text = "Rising"
        Me.lblStTriggerEdge.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(32, 7)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(62, 15)
        Me.Label7.TabIndex = 612
        Me.Label7.Text = "Preamble"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblStTriggerOn
        '
        Me.lblStTriggerOn.BackColor = System.Drawing.Color.White
        Me.lblStTriggerOn.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblStTriggerOn.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStTriggerOn.ForeColor = System.Drawing.Color.Blue
        Me.lblStTriggerOn.Location = New System.Drawing.Point(413, 40)
        Me.lblStTriggerOn.Name = "lblStTriggerOn"
        Me.lblStTriggerOn.Size = New System.Drawing.Size(72, 23)
        Me.lblStTriggerOn.TabIndex = 610
        Me.lblStTriggerOn.Text = "Delay"
        Me.lblStTriggerOn.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtStData
        '
        Me.txtStData.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtStData.Location = New System.Drawing.Point(237, 24)
        Me.txtStData.Name = "txtStData"
        Me.txtStData.Size = New System.Drawing.Size(33, 22)
        Me.txtStData.TabIndex = 608
        Me.txtStData.Text = "97"
        Me.txtStData.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblStNo
        '
        Me.lblStNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblStNo.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStNo.ForeColor = System.Drawing.Color.Blue
        Me.lblStNo.Location = New System.Drawing.Point(4, 24)
        Me.lblStNo.Name = "lblStNo"
        Me.lblStNo.Size = New System.Drawing.Size(30, 22)
        Me.lblStNo.TabIndex = 605
        Me.lblStNo.Text = "1"
        Me.lblStNo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label304
        '
        Me.Label304.AutoSize = True
        Me.Label304.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label304.ForeColor = System.Drawing.Color.Black
        Me.Label304.Location = New System.Drawing.Point(6, 8)
        Me.Label304.Name = "Label304"
        Me.Label304.Size = New System.Drawing.Size(25, 15)
        Me.Label304.TabIndex = 604
        Me.Label304.Text = "No."
        '
        'lblStDelay
        '
        Me.lblStDelay.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStDelay.ForeColor = System.Drawing.Color.Blue
        Me.lblStDelay.Location = New System.Drawing.Point(563, 8)
        Me.lblStDelay.Name = "lblStDelay"
        Me.lblStDelay.Size = New System.Drawing.Size(82, 15)
        Me.lblStDelay.TabIndex = 602
        Me.lblStDelay.Text = "65ns"
        Me.lblStDelay.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'nudStDelay
        '
        Me.nudStDelay.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudStDelay.Location = New System.Drawing.Point(563, 41)
        Me.nudStDelay.Maximum = New Decimal(New Integer() {16777212, 0, 0, 0})
        Me.nudStDelay.Minimum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.nudStDelay.Name = "nudStDelay"
        Me.nudStDelay.Size = New System.Drawing.Size(82, 22)
        Me.nudStDelay.TabIndex = 597
        Me.nudStDelay.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudStDelay.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'Label313
        '
        Me.Label313.AutoSize = True
        Me.Label313.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label313.ForeColor = System.Drawing.Color.Black
        Me.Label313.Location = New System.Drawing.Point(273, 6)
        Me.Label313.Name = "Label313"
        Me.Label313.Size = New System.Drawing.Size(40, 15)
        Me.Label313.TabIndex = 601
        Me.Label313.Text = "Parity"
        '
        'Label312
        '
        Me.Label312.AutoSize = True
        Me.Label312.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label312.ForeColor = System.Drawing.Color.Black
        Me.Label312.Location = New System.Drawing.Point(236, 7)
        Me.Label312.Name = "Label312"
        Me.Label312.Size = New System.Drawing.Size(33, 15)
        Me.Label312.TabIndex = 600
        Me.Label312.Text = "Data"
        '
        'Label311
        '
        Me.Label311.AutoSize = True
        Me.Label311.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label311.ForeColor = System.Drawing.Color.Black
        Me.Label311.Location = New System.Drawing.Point(190, 7)
        Me.Label311.Name = "Label311"
        Me.Label311.Size = New System.Drawing.Size(33, 15)
        Me.Label311.TabIndex = 599
        Me.Label311.Text = "Cmd"
        '
        'Label310
        '
        Me.Label310.AutoSize = True
        Me.Label310.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label310.ForeColor = System.Drawing.Color.Black
        Me.Label310.Location = New System.Drawing.Point(572, 24)
        Me.Label310.Name = "Label310"
        Me.Label310.Size = New System.Drawing.Size(62, 15)
        Me.Label310.TabIndex = 598
        Me.Label310.Text = "End Delay"
        '
        'Label309
        '
        Me.Label309.AutoSize = True
        Me.Label309.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label309.ForeColor = System.Drawing.Color.Black
        Me.Label309.Location = New System.Drawing.Point(415, 9)
        Me.Label309.Name = "Label309"
        Me.Label309.Size = New System.Drawing.Size(70, 15)
        Me.Label309.TabIndex = 596
        Me.Label309.Text = "Next Frame"
        '
        'nudStStopVclk
        '
        Me.nudStStopVclk.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudStStopVclk.Location = New System.Drawing.Point(362, 41)
        Me.nudStStopVclk.Maximum = New Decimal(New Integer() {39, 0, 0, 0})
        Me.nudStStopVclk.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudStStopVclk.Name = "nudStStopVclk"
        Me.nudStStopVclk.Size = New System.Drawing.Size(43, 22)
        Me.nudStStopVclk.TabIndex = 593
        Me.nudStStopVclk.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudStStopVclk.Value = New Decimal(New Integer() {39, 0, 0, 0})
        '
        'Label303
        '
        Me.Label303.AutoSize = True
        Me.Label303.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label303.ForeColor = System.Drawing.Color.Black
        Me.Label303.Location = New System.Drawing.Point(317, 6)
        Me.Label303.Name = "Label303"
        Me.Label303.Size = New System.Drawing.Size(28, 15)
        Me.Label303.TabIndex = 481
        Me.Label303.Text = "End"
        '
        'nudStEnd
        '
        Me.nudStEnd.BackColor = System.Drawing.Color.White
        Me.nudStEnd.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudStEnd.ForeColor = System.Drawing.Color.Green
        Me.nudStEnd.Location = New System.Drawing.Point(313, 23)
        Me.nudStEnd.Maximum = New Decimal(New Integer() {7, 0, 0, 0})
        Me.nudStEnd.Name = "nudStEnd"
        Me.nudStEnd.Size = New System.Drawing.Size(39, 22)
        Me.nudStEnd.TabIndex = 482
        Me.nudStEnd.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudStEnd.Value = New Decimal(New Integer() {3, 0, 0, 0})
        '
        'lblStParity
        '
        Me.lblStParity.BackColor = System.Drawing.Color.White
        Me.lblStParity.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblStParity.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStParity.ForeColor = System.Drawing.Color.Green
        Me.lblStParity.Location = New System.Drawing.Point(282, 23)
        Me.lblStParity.Name = "lblStParity"
        Me.lblStParity.Size = New System.Drawing.Size(22, 23)
        Me.lblStParity.TabIndex = 480
        Me.lblStParity.Text = "E"
        Me.lblStParity.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label305
        '
        Me.Label305.AutoSize = True
        Me.Label305.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label305.ForeColor = System.Drawing.Color.Black
        Me.Label305.Location = New System.Drawing.Point(96, 7)
        Me.Label305.Name = "Label305"
        Me.Label305.Size = New System.Drawing.Size(35, 15)
        Me.Label305.TabIndex = 478
        Me.Label305.Text = "Start"
        '
        'nudStStart
        '
        Me.nudStStart.BackColor = System.Drawing.Color.White
        Me.nudStStart.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudStStart.ForeColor = System.Drawing.Color.Green
        Me.nudStStart.Location = New System.Drawing.Point(95, 24)
        Me.nudStStart.Maximum = New Decimal(New Integer() {7, 0, 0, 0})
        Me.nudStStart.Name = "nudStStart"
        Me.nudStStart.Size = New System.Drawing.Size(39, 22)
        Me.nudStStart.TabIndex = 479
        Me.nudStStart.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudStStart.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'Label306
        '
        Me.Label306.AutoSize = True
        Me.Label306.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label306.ForeColor = System.Drawing.Color.Black
        Me.Label306.Location = New System.Drawing.Point(144, 7)
        Me.Label306.Name = "Label306"
        Me.Label306.Size = New System.Drawing.Size(34, 15)
        Me.Label306.TabIndex = 476
        Me.Label306.Text = "Addr"
        '
        'nudStAddress
        '
        Me.nudStAddress.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudStAddress.Location = New System.Drawing.Point(142, 24)
        Me.nudStAddress.Maximum = New Decimal(New Integer() {15, 0, 0, 0})
        Me.nudStAddress.Name = "nudStAddress"
        Me.nudStAddress.Size = New System.Drawing.Size(39, 22)
        Me.nudStAddress.TabIndex = 477
        Me.nudStAddress.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblStCommand
        '
        Me.lblStCommand.AutoSize = True
        Me.lblStCommand.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStCommand.ForeColor = System.Drawing.Color.Blue
        Me.lblStCommand.Location = New System.Drawing.Point(175, 51)
        Me.lblStCommand.Name = "lblStCommand"
        Me.lblStCommand.Size = New System.Drawing.Size(72, 15)
        Me.lblStCommand.TabIndex = 475
        Me.lblStCommand.Text = "SetVID Fast"
        Me.lblStCommand.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'nudStCommand
        '
        Me.nudStCommand.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudStCommand.Location = New System.Drawing.Point(188, 24)
        Me.nudStCommand.Maximum = New Decimal(New Integer() {31, 0, 0, 0})
        Me.nudStCommand.Name = "nudStCommand"
        Me.nudStCommand.Size = New System.Drawing.Size(43, 22)
        Me.nudStCommand.TabIndex = 474
        Me.nudStCommand.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudStCommand.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'btnStMoveDone
        '
        Me.btnStMoveDone.BackColor = System.Drawing.Color.Transparent
        Me.btnStMoveDone.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnStMoveDone.Image = CType(resources.GetObject("btnStMoveDone.Image"), System.Drawing.Image)
        Me.btnStMoveDone.Location = New System.Drawing.Point(724, 97)
        Me.btnStMoveDone.Name = "btnStMoveDone"
        Me.btnStMoveDone.Size = New System.Drawing.Size(33, 33)
        Me.btnStMoveDone.TabIndex = 607
        Me.btnStMoveDone.UseVisualStyleBackColor = False
        '
        'btnStDeleteAll
        '
        Me.btnStDeleteAll.BackColor = System.Drawing.Color.LightPink
        Me.btnStDeleteAll.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnStDeleteAll.Location = New System.Drawing.Point(236, 101)
        Me.btnStDeleteAll.Name = "btnStDeleteAll"
        Me.btnStDeleteAll.Size = New System.Drawing.Size(66, 30)
        Me.btnStDeleteAll.TabIndex = 606
        Me.btnStDeleteAll.Text = "Delete All"
        Me.btnStDeleteAll.UseVisualStyleBackColor = False
        '
        'btnStMoveUp
        '
        Me.btnStMoveUp.BackColor = System.Drawing.Color.Transparent
        Me.btnStMoveUp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnStMoveUp.Image = CType(resources.GetObject("btnStMoveUp.Image"), System.Drawing.Image)
        Me.btnStMoveUp.Location = New System.Drawing.Point(724, 15)
        Me.btnStMoveUp.Name = "btnStMoveUp"
        Me.btnStMoveUp.Size = New System.Drawing.Size(33, 33)
        Me.btnStMoveUp.TabIndex = 604
        Me.btnStMoveUp.UseVisualStyleBackColor = False
        '
        'btnStMoveDown
        '
        Me.btnStMoveDown.BackColor = System.Drawing.Color.Transparent
        Me.btnStMoveDown.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnStMoveDown.Image = CType(resources.GetObject("btnStMoveDown.Image"), System.Drawing.Image)
        Me.btnStMoveDown.Location = New System.Drawing.Point(724, 56)
        Me.btnStMoveDown.Name = "btnStMoveDown"
        Me.btnStMoveDown.Size = New System.Drawing.Size(33, 33)
        Me.btnStMoveDown.TabIndex = 603
        Me.btnStMoveDown.UseVisualStyleBackColor = False
        '
        'btnStEdit
        '
        Me.btnStEdit.BackColor = System.Drawing.Color.LightSteelBlue
        Me.btnStEdit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnStEdit.Location = New System.Drawing.Point(92, 101)
        Me.btnStEdit.Name = "btnStEdit"
        Me.btnStEdit.Size = New System.Drawing.Size(66, 30)
        Me.btnStEdit.TabIndex = 590
        Me.btnStEdit.Text = "Edit"
        Me.btnStEdit.UseVisualStyleBackColor = False
        '
        'btnStAdd
        '
        Me.btnStAdd.BackColor = System.Drawing.Color.LightSteelBlue
        Me.btnStAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnStAdd.Location = New System.Drawing.Point(20, 101)
        Me.btnStAdd.Name = "btnStAdd"
        Me.btnStAdd.Size = New System.Drawing.Size(66, 30)
        Me.btnStAdd.TabIndex = 587
        Me.btnStAdd.Text = "Add"
        Me.btnStAdd.UseVisualStyleBackColor = False
        '
        'btnStDelete
        '
        Me.btnStDelete.BackColor = System.Drawing.Color.LightSteelBlue
        Me.btnStDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnStDelete.Location = New System.Drawing.Point(164, 101)
        Me.btnStDelete.Name = "btnStDelete"
        Me.btnStDelete.Size = New System.Drawing.Size(66, 30)
        Me.btnStDelete.TabIndex = 586
        Me.btnStDelete.Text = "Delete"
        Me.btnStDelete.UseVisualStyleBackColor = False
        '
        'btnStRun
        '
        Me.btnStRun.BackColor = System.Drawing.Color.Gainsboro
        Me.btnStRun.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnStRun.Location = New System.Drawing.Point(397, 101)
        Me.btnStRun.Name = "btnStRun"
        Me.btnStRun.Size = New System.Drawing.Size(66, 30)
        Me.btnStRun.TabIndex = 606
        Me.btnStRun.Text = "Run"
        Me.btnStRun.UseVisualStyleBackColor = False
        '
        'btnStSave
        '
        Me.btnStSave.BackColor = System.Drawing.Color.YellowGreen
        Me.btnStSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnStSave.Location = New System.Drawing.Point(487, 101)
        Me.btnStSave.Name = "btnStSave"
        Me.btnStSave.Size = New System.Drawing.Size(66, 30)
        Me.btnStSave.TabIndex = 605
        Me.btnStSave.Text = "Save File"
        Me.btnStSave.UseVisualStyleBackColor = False
        '
        'btnStLoad
        '
        Me.btnStLoad.BackColor = System.Drawing.Color.YellowGreen
        Me.btnStLoad.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnStLoad.Location = New System.Drawing.Point(559, 101)
        Me.btnStLoad.Name = "btnStLoad"
        Me.btnStLoad.Size = New System.Drawing.Size(66, 30)
        Me.btnStLoad.TabIndex = 604
        Me.btnStLoad.Text = "Load File"
        Me.btnStLoad.UseVisualStyleBackColor = False
        '
        'lvwSvidTool
        '
        Me.lvwSvidTool.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.FrameNo, Me.Preamble, Me.FrameStart, Me.Address, Me.Command, Me.Data, Me.Parity, Me.FrameEnd, Me.StopVclk, Me.TriggerOn, Me.TriggerEdge, Me.Delay, Me.DvidTimer, Me.RxAck, Me.RxData, Me.RxAlert})
        Me.lvwSvidTool.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lvwSvidTool.FullRowSelect = True
        Me.lvwSvidTool.GridLines = True
        Me.lvwSvidTool.HideSelection = False
        Me.lvwSvidTool.Location = New System.Drawing.Point(221, 31)
        Me.lvwSvidTool.MultiSelect = False
        Me.lvwSvidTool.Name = "lvwSvidTool"
        Me.lvwSvidTool.Size = New System.Drawing.Size(763, 371)
        Me.lvwSvidTool.TabIndex = 774
        Me.lvwSvidTool.UseCompatibleStateImageBehavior = False
        Me.lvwSvidTool.View = System.Windows.Forms.View.Details
        '
        'FrameNo
        '
        Me.FrameNo.Text = "No."
        Me.FrameNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.FrameNo.Width = 34
        '
        'Preamble
        '
        Me.Preamble.Text = "Preamble"
        Me.Preamble.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Preamble.Width = 52
        '
        'FrameStart
        '
        Me.FrameStart.Text = "Start"
        Me.FrameStart.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.FrameStart.Width = 40
        '
        'Address
        '
        Me.Address.Text = "Addr"
        Me.Address.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Address.Width = 40
        '
        'Command
        '
        Me.Command.Text = "Cmd"
        Me.Command.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Command.Width = 42
        '
        'Data
        '
        Me.Data.Text = "Data"
        Me.Data.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Data.Width = 41
        '
        'Parity
        '
        Me.Parity.Text = "O/E"
        Me.Parity.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Parity.Width = 35
        '
        'FrameEnd
        '
        Me.FrameEnd.Text = "End"
        Me.FrameEnd.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.FrameEnd.Width = 37
        '
        'StopVclk
        '
        Me.StopVclk.Text = "#Clock"
        Me.StopVclk.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.StopVclk.Width = 55
        '
        'TriggerOn
        '
        Me.TriggerOn.Text = "NextFrm"
        Me.TriggerOn.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TriggerOn.Width = 61
        '
        'TriggerEdge
        '
        Me.TriggerEdge.Text = "Edge"
        Me.TriggerEdge.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TriggerEdge.Width = 50
        '
        'Delay
        '
        Me.Delay.Text = "Delay"
        Me.Delay.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Delay.Width = 71
        '
        'DvidTimer
        '
        Me.DvidTimer.Text = "Talert"
        Me.DvidTimer.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.DvidTimer.Width = 47
        '
        'RxAck
        '
        Me.RxAck.Text = "ACK"
        Me.RxAck.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.RxAck.Width = 39
        '
        'RxData
        '
        Me.RxData.Text = "RxData"
        Me.RxData.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.RxData.Width = 55
        '
        'RxAlert
        '
        Me.RxAlert.Text = "Alert"
        Me.RxAlert.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.RxAlert.Width = 39
        '
        'btnTOOONEFIVE
        '
        Me.btnTOOONEFIVE.Location = New System.Drawing.Point(130, 252)
        Me.btnTOOONEFIVE.Name = "btnTOOONEFIVE"
        Me.btnTOOONEFIVE.Size = New System.Drawing.Size(83, 23)
        Me.btnTOOONEFIVE.TabIndex = 798
        Me.btnTOOONEFIVE.Text = "Test 2.1.5"
        Me.btnTOOONEFIVE.UseVisualStyleBackColor = True
        '
        'cboIntelMode
        '
        Me.cboIntelMode.FormattingEnabled = True
        Me.cboIntelMode.Items.AddRange(New Object() {"VR13", "IMVP8", "VR12.5"})
        Me.cboIntelMode.Location = New System.Drawing.Point(130, 283)
        Me.cboIntelMode.Name = "cboIntelMode"
        Me.cboIntelMode.Size = New System.Drawing.Size(81, 21)
        Me.cboIntelMode.TabIndex = 799
        Me.cboIntelMode.Text = "VR13"
        '
        'SvidMFEmulator
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(996, 583)
        Me.Controls.Add(Me.cboIntelMode)
        Me.Controls.Add(Me.btnTOOONEFIVE)
        Me.Controls.Add(Me.rad25MHz)
        Me.Controls.Add(Me.rad50MHz)
        Me.Controls.Add(Me.btnScanSvidBus)
        Me.Controls.Add(Me.txtScanSvidBus)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.Label33)
        Me.Controls.Add(Me.Label32)
        Me.Controls.Add(Me.btnStClearAlert)
        Me.Controls.Add(Me.btnStSetCmd)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.Label314)
        Me.Controls.Add(Me.nudStQkCmd)
        Me.Controls.Add(Me.txtStQkData)
        Me.Controls.Add(Me.Label344)
        Me.Controls.Add(Me.nudStQkAddress)
        Me.Controls.Add(Me.Panel6)
        Me.Controls.Add(Me.Label366)
        Me.Controls.Add(Me.txtStQkReg)
        Me.Controls.Add(Me.txtStQkRxData)
        Me.Controls.Add(Me.Label398)
        Me.Controls.Add(Me.btnStGetReg)
        Me.Controls.Add(Me.grpSvidTool)
        Me.Controls.Add(Me.lvwSvidTool)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SvidMFEmulator"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Multi-Frame Emulator"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.nudTaDelay, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudStQkCmd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudStQkAddress, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        CType(Me.nudDelayCycle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudDelayFrame, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudStLpFrame, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSvidTool.ResumeLayout(False)
        Me.grpSvidTool.PerformLayout()
        Me.pnlStFrame.ResumeLayout(False)
        Me.pnlStFrame.PerformLayout()
        CType(Me.nudStPreamble, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudStDelay, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudStStopVclk, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudStEnd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudStStart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudStAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudStCommand, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
