<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PMBusWizardBasicUC
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PMBusWizardBasicUC))
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.grpAddrOffset = New System.Windows.Forms.TabPage()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.lblActualPMBusAddr = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.lblActualI2CAddr = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtAddrOffset = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtLoopName = New System.Windows.Forms.TextBox()
        Me.txtDeviceName = New System.Windows.Forms.TextBox()
        Me.lblLoopName = New System.Windows.Forms.Label()
        Me.lblDeviceName = New System.Windows.Forms.Label()
        Me.picInfo = New System.Windows.Forms.PictureBox()
        Me.lblVoutScaleLoop = New System.Windows.Forms.Label()
        Me.cboFsw = New System.Windows.Forms.ComboBox()
        Me.picPMBusAddrWarning = New System.Windows.Forms.PictureBox()
        Me.picI2CAddrWarning = New System.Windows.Forms.PictureBox()
        Me.picIoutWarning = New System.Windows.Forms.PictureBox()
        Me.picVoutWarning = New System.Windows.Forms.PictureBox()
        Me.picVinWarning = New System.Windows.Forms.PictureBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.nudVin = New System.Windows.Forms.NumericUpDown()
        Me.nudVout = New System.Windows.Forms.NumericUpDown()
        Me.nudIoutMax = New System.Windows.Forms.NumericUpDown()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblLoop1Fsw = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.nudPMbusAddress = New System.Windows.Forms.NumericUpDown()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.nudI2cAddress = New System.Windows.Forms.NumericUpDown()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.TabControl1.SuspendLayout()
        Me.grpAddrOffset.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.picInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picPMBusAddrWarning, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picI2CAddrWarning, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picIoutWarning, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picVoutWarning, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picVinWarning, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudVin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudVout, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudIoutMax, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudPMbusAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudI2cAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.grpAddrOffset)
        Me.TabControl1.Location = New System.Drawing.Point(1, 1)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(431, 320)
        Me.TabControl1.TabIndex = 0
        '
        'grpAddrOffset
        '
        Me.grpAddrOffset.Controls.Add(Me.Label18)
        Me.grpAddrOffset.Controls.Add(Me.Panel1)
        Me.grpAddrOffset.Controls.Add(Me.Label11)
        Me.grpAddrOffset.Controls.Add(Me.Label12)
        Me.grpAddrOffset.Controls.Add(Me.txtAddrOffset)
        Me.grpAddrOffset.Controls.Add(Me.Label17)
        Me.grpAddrOffset.Controls.Add(Me.Label14)
        Me.grpAddrOffset.Controls.Add(Me.Label13)
        Me.grpAddrOffset.Controls.Add(Me.txtLoopName)
        Me.grpAddrOffset.Controls.Add(Me.txtDeviceName)
        Me.grpAddrOffset.Controls.Add(Me.lblLoopName)
        Me.grpAddrOffset.Controls.Add(Me.lblDeviceName)
        Me.grpAddrOffset.Controls.Add(Me.picInfo)
        Me.grpAddrOffset.Controls.Add(Me.lblVoutScaleLoop)
        Me.grpAddrOffset.Controls.Add(Me.cboFsw)
        Me.grpAddrOffset.Controls.Add(Me.picPMBusAddrWarning)
        Me.grpAddrOffset.Controls.Add(Me.picI2CAddrWarning)
        Me.grpAddrOffset.Controls.Add(Me.picIoutWarning)
        Me.grpAddrOffset.Controls.Add(Me.picVoutWarning)
        Me.grpAddrOffset.Controls.Add(Me.picVinWarning)
        Me.grpAddrOffset.Controls.Add(Me.Label7)
        Me.grpAddrOffset.Controls.Add(Me.Label6)
        Me.grpAddrOffset.Controls.Add(Me.Label5)
        Me.grpAddrOffset.Controls.Add(Me.Label4)
        Me.grpAddrOffset.Controls.Add(Me.nudVin)
        Me.grpAddrOffset.Controls.Add(Me.nudVout)
        Me.grpAddrOffset.Controls.Add(Me.nudIoutMax)
        Me.grpAddrOffset.Controls.Add(Me.Label3)
        Me.grpAddrOffset.Controls.Add(Me.lblLoop1Fsw)
        Me.grpAddrOffset.Controls.Add(Me.Label9)
        Me.grpAddrOffset.Controls.Add(Me.nudPMbusAddress)
        Me.grpAddrOffset.Controls.Add(Me.Label2)
        Me.grpAddrOffset.Controls.Add(Me.Label1)
        Me.grpAddrOffset.Controls.Add(Me.nudI2cAddress)
        Me.grpAddrOffset.Controls.Add(Me.Label8)
        Me.grpAddrOffset.Controls.Add(Me.Label10)
        Me.grpAddrOffset.Location = New System.Drawing.Point(4, 22)
        Me.grpAddrOffset.Name = "grpAddrOffset"
        Me.grpAddrOffset.Padding = New System.Windows.Forms.Padding(3)
        Me.grpAddrOffset.Size = New System.Drawing.Size(423, 294)
        Me.grpAddrOffset.TabIndex = 0
        Me.grpAddrOffset.Text = "Basic Settings"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(210, 32)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(159, 15)
        Me.Label18.TabIndex = 1107
        Me.Label18.Text = "Addresses are 7-bit notation"
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Label16)
        Me.Panel1.Controls.Add(Me.lblActualPMBusAddr)
        Me.Panel1.Controls.Add(Me.Label15)
        Me.Panel1.Controls.Add(Me.lblActualI2CAddr)
        Me.Panel1.Location = New System.Drawing.Point(231, 197)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(161, 53)
        Me.Panel1.TabIndex = 1106
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label16.Location = New System.Drawing.Point(3, 30)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(114, 15)
        Me.Label16.TabIndex = 1106
        Me.Label16.Text = "Actual PMBus Addr:"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.Label16, "Reigster setting for PMBus address")
        '
        'lblActualPMBusAddr
        '
        Me.lblActualPMBusAddr.AutoSize = True
        Me.lblActualPMBusAddr.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblActualPMBusAddr.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblActualPMBusAddr.Location = New System.Drawing.Point(118, 30)
        Me.lblActualPMBusAddr.Name = "lblActualPMBusAddr"
        Me.lblActualPMBusAddr.Size = New System.Drawing.Size(34, 15)
        Me.lblActualPMBusAddr.TabIndex = 1105
        Me.lblActualPMBusAddr.Text = "0x00"
        Me.lblActualPMBusAddr.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblActualPMBusAddr, "Reigster setting for PMBus address")
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label15.Location = New System.Drawing.Point(27, 4)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(90, 15)
        Me.Label15.TabIndex = 1106
        Me.Label15.Text = "Actual i2c Addr:"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.Label15, "Reigster setting for PMBus address")
        '
        'lblActualI2CAddr
        '
        Me.lblActualI2CAddr.AutoSize = True
        Me.lblActualI2CAddr.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblActualI2CAddr.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblActualI2CAddr.Location = New System.Drawing.Point(118, 4)
        Me.lblActualI2CAddr.Name = "lblActualI2CAddr"
        Me.lblActualI2CAddr.Size = New System.Drawing.Size(34, 15)
        Me.lblActualI2CAddr.TabIndex = 1104
        Me.lblActualI2CAddr.Text = "0x00"
        Me.lblActualI2CAddr.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblActualI2CAddr, "Reigster setting for PMBus address")
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(24, 116)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(38, 12)
        Me.Label11.TabIndex = 1088
        Me.Label11.Text = "NOTE:"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(215, 113)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(85, 15)
        Me.Label12.TabIndex = 1103
        Me.Label12.Text = "Address Offset"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.Label12, "Reigster setting for PMBus address")
        '
        'txtAddrOffset
        '
        Me.txtAddrOffset.Location = New System.Drawing.Point(330, 111)
        Me.txtAddrOffset.MaxLength = 2
        Me.txtAddrOffset.Name = "txtAddrOffset"
        Me.txtAddrOffset.Size = New System.Drawing.Size(41, 20)
        Me.txtAddrOffset.TabIndex = 1093
        Me.txtAddrOffset.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label17.Location = New System.Drawing.Point(301, 113)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(23, 15)
        Me.Label17.TabIndex = 1097
        Me.Label17.Text = "0 x"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Location = New System.Drawing.Point(301, 83)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(23, 15)
        Me.Label14.TabIndex = 1096
        Me.Label14.Text = "0 x"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(301, 54)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(23, 15)
        Me.Label13.TabIndex = 1095
        Me.Label13.Text = "0 x"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtLoopName
        '
        Me.txtLoopName.Location = New System.Drawing.Point(109, 223)
        Me.txtLoopName.Name = "txtLoopName"
        Me.txtLoopName.Size = New System.Drawing.Size(108, 20)
        Me.txtLoopName.TabIndex = 1092
        '
        'txtDeviceName
        '
        Me.txtDeviceName.Location = New System.Drawing.Point(109, 197)
        Me.txtDeviceName.Name = "txtDeviceName"
        Me.txtDeviceName.Size = New System.Drawing.Size(108, 20)
        Me.txtDeviceName.TabIndex = 1091
        '
        'lblLoopName
        '
        Me.lblLoopName.AutoSize = True
        Me.lblLoopName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLoopName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLoopName.Location = New System.Drawing.Point(31, 224)
        Me.lblLoopName.Name = "lblLoopName"
        Me.lblLoopName.Size = New System.Drawing.Size(72, 15)
        Me.lblLoopName.TabIndex = 1090
        Me.lblLoopName.Text = "Loop Name"
        Me.lblLoopName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblDeviceName
        '
        Me.lblDeviceName.AutoSize = True
        Me.lblDeviceName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDeviceName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDeviceName.Location = New System.Drawing.Point(22, 198)
        Me.lblDeviceName.Name = "lblDeviceName"
        Me.lblDeviceName.Size = New System.Drawing.Size(81, 15)
        Me.lblDeviceName.TabIndex = 1089
        Me.lblDeviceName.Text = "Device Name"
        Me.lblDeviceName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'picInfo
        '
        Me.picInfo.Image = CType(resources.GetObject("picInfo.Image"), System.Drawing.Image)
        Me.picInfo.Location = New System.Drawing.Point(389, 259)
        Me.picInfo.Name = "picInfo"
        Me.picInfo.Size = New System.Drawing.Size(31, 32)
        Me.picInfo.TabIndex = 1086
        Me.picInfo.TabStop = False
        Me.ToolTip1.SetToolTip(Me.picInfo, "Other parameters will be calculated." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "E.g. - Vout fault limit (+/-20%)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        - Curr" & _
                "ent Limit (+40%)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        - Margin (+/-5%)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        - Powergood on/" & _
                "off (85%/80%)")
        '
        'lblVoutScaleLoop
        '
        Me.lblVoutScaleLoop.AutoSize = True
        Me.lblVoutScaleLoop.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVoutScaleLoop.Location = New System.Drawing.Point(56, 103)
        Me.lblVoutScaleLoop.Name = "lblVoutScaleLoop"
        Me.lblVoutScaleLoop.Size = New System.Drawing.Size(98, 13)
        Me.lblVoutScaleLoop.TabIndex = 1084
        Me.lblVoutScaleLoop.Text = "Vout Scale Loop = "
        '
        'cboFsw
        '
        Me.cboFsw.FormattingEnabled = True
        Me.cboFsw.Items.AddRange(New Object() {"166", "180", "196", "215", "239", "251", "268", "302", "306", "356", "387", "403", "414", "444", "462", "480", "505", "522", "545", "571", "607", "632", "667", "706", "762", "813", "857", "923", "978", "1021", "1091", "1171", "1333", "1454"})
        Me.cboFsw.Location = New System.Drawing.Point(313, 142)
        Me.cboFsw.Name = "cboFsw"
        Me.cboFsw.Size = New System.Drawing.Size(65, 21)
        Me.cboFsw.TabIndex = 6
        '
        'picPMBusAddrWarning
        '
        Me.picPMBusAddrWarning.Image = CType(resources.GetObject("picPMBusAddrWarning.Image"), System.Drawing.Image)
        Me.picPMBusAddrWarning.Location = New System.Drawing.Point(375, 83)
        Me.picPMBusAddrWarning.Name = "picPMBusAddrWarning"
        Me.picPMBusAddrWarning.Size = New System.Drawing.Size(17, 15)
        Me.picPMBusAddrWarning.TabIndex = 1081
        Me.picPMBusAddrWarning.TabStop = False
        Me.picPMBusAddrWarning.Visible = False
        '
        'picI2CAddrWarning
        '
        Me.picI2CAddrWarning.Image = CType(resources.GetObject("picI2CAddrWarning.Image"), System.Drawing.Image)
        Me.picI2CAddrWarning.Location = New System.Drawing.Point(375, 54)
        Me.picI2CAddrWarning.Name = "picI2CAddrWarning"
        Me.picI2CAddrWarning.Size = New System.Drawing.Size(17, 15)
        Me.picI2CAddrWarning.TabIndex = 1080
        Me.picI2CAddrWarning.TabStop = False
        Me.picI2CAddrWarning.Visible = False
        '
        'picIoutWarning
        '
        Me.picIoutWarning.Image = CType(resources.GetObject("picIoutWarning.Image"), System.Drawing.Image)
        Me.picIoutWarning.Location = New System.Drawing.Point(160, 145)
        Me.picIoutWarning.Name = "picIoutWarning"
        Me.picIoutWarning.Size = New System.Drawing.Size(17, 15)
        Me.picIoutWarning.TabIndex = 1079
        Me.picIoutWarning.TabStop = False
        Me.picIoutWarning.Visible = False
        '
        'picVoutWarning
        '
        Me.picVoutWarning.Image = CType(resources.GetObject("picVoutWarning.Image"), System.Drawing.Image)
        Me.picVoutWarning.Location = New System.Drawing.Point(160, 81)
        Me.picVoutWarning.Name = "picVoutWarning"
        Me.picVoutWarning.Size = New System.Drawing.Size(17, 15)
        Me.picVoutWarning.TabIndex = 1078
        Me.picVoutWarning.TabStop = False
        Me.picVoutWarning.Visible = False
        '
        'picVinWarning
        '
        Me.picVinWarning.Image = CType(resources.GetObject("picVinWarning.Image"), System.Drawing.Image)
        Me.picVinWarning.Location = New System.Drawing.Point(160, 54)
        Me.picVinWarning.Name = "picVinWarning"
        Me.picVinWarning.Size = New System.Drawing.Size(17, 15)
        Me.picVinWarning.TabIndex = 1077
        Me.picVinWarning.TabStop = False
        Me.picVinWarning.Visible = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(140, 81)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(14, 15)
        Me.Label7.TabIndex = 1073
        Me.Label7.Text = "V"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(140, 146)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(14, 15)
        Me.Label6.TabIndex = 1072
        Me.Label6.Text = "A"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(9, 146)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(54, 15)
        Me.Label5.TabIndex = 1071
        Me.Label5.Text = "Iout Max"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(32, 81)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(31, 15)
        Me.Label4.TabIndex = 1070
        Me.Label4.Text = "Vout"
        '
        'nudVin
        '
        Me.nudVin.DecimalPlaces = 1
        Me.nudVin.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudVin.Location = New System.Drawing.Point(69, 51)
        Me.nudVin.Maximum = New Decimal(New Integer() {30, 0, 0, 0})
        Me.nudVin.Name = "nudVin"
        Me.nudVin.Size = New System.Drawing.Size(65, 22)
        Me.nudVin.TabIndex = 1
        Me.nudVin.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudVin.Value = New Decimal(New Integer() {12, 0, 0, 65536})
        '
        'nudVout
        '
        Me.nudVout.DecimalPlaces = 3
        Me.nudVout.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudVout.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.nudVout.Location = New System.Drawing.Point(69, 78)
        Me.nudVout.Maximum = New Decimal(New Integer() {2044, 0, 0, 131072})
        Me.nudVout.Name = "nudVout"
        Me.nudVout.Size = New System.Drawing.Size(65, 22)
        Me.nudVout.TabIndex = 2
        Me.nudVout.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudVout.Value = New Decimal(New Integer() {45, 0, 0, 131072})
        '
        'nudIoutMax
        '
        Me.nudIoutMax.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudIoutMax.Location = New System.Drawing.Point(69, 143)
        Me.nudIoutMax.Maximum = New Decimal(New Integer() {127, 0, 0, 0})
        Me.nudIoutMax.Name = "nudIoutMax"
        Me.nudIoutMax.Size = New System.Drawing.Size(65, 22)
        Me.nudIoutMax.TabIndex = 3
        Me.nudIoutMax.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudIoutMax.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(39, 54)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(24, 15)
        Me.Label3.TabIndex = 1066
        Me.Label3.Text = "Vin"
        '
        'lblLoop1Fsw
        '
        Me.lblLoop1Fsw.AutoSize = True
        Me.lblLoop1Fsw.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLoop1Fsw.Location = New System.Drawing.Point(384, 144)
        Me.lblLoop1Fsw.Name = "lblLoop1Fsw"
        Me.lblLoop1Fsw.Size = New System.Drawing.Size(30, 15)
        Me.lblLoop1Fsw.TabIndex = 1065
        Me.lblLoop1Fsw.Text = "KHz"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(204, 143)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(103, 15)
        Me.Label9.TabIndex = 1063
        Me.Label9.Text = "Switch Frequency"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nudPMbusAddress
        '
        Me.nudPMbusAddress.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudPMbusAddress.Hexadecimal = True
        Me.nudPMbusAddress.Location = New System.Drawing.Point(328, 80)
        Me.nudPMbusAddress.Maximum = New Decimal(New Integer() {127, 0, 0, 0})
        Me.nudPMbusAddress.Name = "nudPMbusAddress"
        Me.nudPMbusAddress.Size = New System.Drawing.Size(41, 22)
        Me.nudPMbusAddress.TabIndex = 5
        Me.nudPMbusAddress.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudPMbusAddress.Value = New Decimal(New Integer() {64, 0, 0, 0})
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(204, 83)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(94, 15)
        Me.Label2.TabIndex = 1061
        Me.Label2.Text = "PMBus Address"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.Label2, "Reigster setting for PMBus address")
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(228, 55)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(70, 15)
        Me.Label1.TabIndex = 1060
        Me.Label1.Text = "i2c Address"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.Label1, "Register setting for I2C address")
        '
        'nudI2cAddress
        '
        Me.nudI2cAddress.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudI2cAddress.Hexadecimal = True
        Me.nudI2cAddress.Location = New System.Drawing.Point(328, 52)
        Me.nudI2cAddress.Maximum = New Decimal(New Integer() {127, 0, 0, 0})
        Me.nudI2cAddress.Name = "nudI2cAddress"
        Me.nudI2cAddress.Size = New System.Drawing.Size(41, 22)
        Me.nudI2cAddress.TabIndex = 4
        Me.nudI2cAddress.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudI2cAddress.Value = New Decimal(New Integer() {16, 0, 0, 0})
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(140, 54)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(14, 15)
        Me.Label8.TabIndex = 1058
        Me.Label8.Text = "V"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(33, 116)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(137, 24)
        Me.Label10.TabIndex = 1085
        Me.Label10.Text = "             Set feedback resistors" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "in schematic to match this value"
        '
        'ToolTip1
        '
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 1000
        '
        'PMBusWizardBasicUC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TabControl1)
        Me.Name = "PMBusWizardBasicUC"
        Me.Size = New System.Drawing.Size(431, 320)
        Me.TabControl1.ResumeLayout(False)
        Me.grpAddrOffset.ResumeLayout(False)
        Me.grpAddrOffset.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.picInfo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picPMBusAddrWarning, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picI2CAddrWarning, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picIoutWarning, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picVoutWarning, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picVinWarning, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudVin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudVout, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudIoutMax, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudPMbusAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudI2cAddress, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents grpAddrOffset As System.Windows.Forms.TabPage
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents nudVin As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudVout As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudIoutMax As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblLoop1Fsw As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents nudPMbusAddress As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents nudI2cAddress As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents picVinWarning As System.Windows.Forms.PictureBox
    Friend WithEvents picPMBusAddrWarning As System.Windows.Forms.PictureBox
    Friend WithEvents picI2CAddrWarning As System.Windows.Forms.PictureBox
    Friend WithEvents picIoutWarning As System.Windows.Forms.PictureBox
    Friend WithEvents picVoutWarning As System.Windows.Forms.PictureBox
    Friend WithEvents cboFsw As System.Windows.Forms.ComboBox
    Friend WithEvents lblVoutScaleLoop As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents picInfo As System.Windows.Forms.PictureBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents txtLoopName As System.Windows.Forms.TextBox
    Friend WithEvents txtDeviceName As System.Windows.Forms.TextBox
    Friend WithEvents lblLoopName As System.Windows.Forms.Label
    Friend WithEvents lblDeviceName As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtAddrOffset As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents lblActualPMBusAddr As System.Windows.Forms.Label
    Friend WithEvents lblActualI2CAddr As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label

End Class
