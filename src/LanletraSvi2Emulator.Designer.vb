<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LanletraSvi2Emulator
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LanletraSvi2Emulator))
        Me.nudS2Vid = New System.Windows.Forms.NumericUpDown()
        Me.btnS2DeleteAll = New System.Windows.Forms.Button()
        Me.btnS2Edit = New System.Windows.Forms.Button()
        Me.btnS2Add = New System.Windows.Forms.Button()
        Me.tssMessage = New System.Windows.Forms.ToolStripStatusLabel()
        Me.btnS2Delete = New System.Windows.Forms.Button()
        Me.lblSvtReserved = New System.Windows.Forms.Label()
        Me.lblSvtVandI = New System.Windows.Forms.Label()
        Me.lblSvtVOnly = New System.Windows.Forms.Label()
        Me.lblSvtDisabled = New System.Windows.Forms.Label()
        Me.Label665 = New System.Windows.Forms.Label()
        Me.txtS2SOF = New System.Windows.Forms.TextBox()
        Me.Label662 = New System.Windows.Forms.Label()
        Me.Label663 = New System.Windows.Forms.Label()
        Me.lblS2TriggerEdge = New System.Windows.Forms.Label()
        Me.lblS2TriggerOn = New System.Windows.Forms.Label()
        Me.btnS2Run = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.S2Tss = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.S2Delay = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.S2Edge = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.S2Trigger = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.S2Offset = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.S2LLSlope = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.btnS2Save = New System.Windows.Forms.Button()
        Me.S2PSI1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.S2VID = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.S2VDDNB = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.S2VDD = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.S2TFN = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.S2SOF = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.S2FrameNo = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lvwLanletraSvi2 = New System.Windows.Forms.ListView()
        Me.S2PSI0 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.btnS2Load = New System.Windows.Forms.Button()
        Me.Label664 = New System.Windows.Forms.Label()
        Me.btnLanletraSVI = New System.Windows.Forms.Button()
        Me.Label623 = New System.Windows.Forms.Label()
        Me.nudSviVid = New System.Windows.Forms.NumericUpDown()
        Me.grpLANLETRA = New System.Windows.Forms.GroupBox()
        Me.chkSviLoop1 = New System.Windows.Forms.CheckBox()
        Me.chkSviPsi = New System.Windows.Forms.CheckBox()
        Me.lblLanletraVoltage = New System.Windows.Forms.Label()
        Me.chkSviLoop2 = New System.Windows.Forms.CheckBox()
        Me.lblLanletraVidHex = New System.Windows.Forms.Label()
        Me.chkS2QkVDDNB = New System.Windows.Forms.CheckBox()
        Me.chkS2QkVDD = New System.Windows.Forms.CheckBox()
        Me.txtS2QkVid = New System.Windows.Forms.TextBox()
        Me.Label475 = New System.Windows.Forms.Label()
        Me.lblS2No = New System.Windows.Forms.Label()
        Me.lblS2Vid = New System.Windows.Forms.Label()
        Me.chkS2Tfn = New System.Windows.Forms.CheckBox()
        Me.lblS2Offset = New System.Windows.Forms.Label()
        Me.lblS2LLSlope = New System.Windows.Forms.Label()
        Me.Label653 = New System.Windows.Forms.Label()
        Me.Label654 = New System.Windows.Forms.Label()
        Me.nudS2Offset = New System.Windows.Forms.NumericUpDown()
        Me.btnSetSvtClock = New System.Windows.Forms.Button()
        Me.Label245 = New System.Windows.Forms.Label()
        Me.nudSvtClock = New System.Windows.Forms.NumericUpDown()
        Me.chkS2Psi0 = New System.Windows.Forms.CheckBox()
        Me.chkS2Vdd = New System.Windows.Forms.CheckBox()
        Me.chkS2Psi1 = New System.Windows.Forms.CheckBox()
        Me.chkS2Vddnb = New System.Windows.Forms.CheckBox()
        Me.Label655 = New System.Windows.Forms.Label()
        Me.Label656 = New System.Windows.Forms.Label()
        Me.Label657 = New System.Windows.Forms.Label()
        Me.Label658 = New System.Windows.Forms.Label()
        Me.GroupBox29 = New System.Windows.Forms.GroupBox()
        Me.radLanletra3m4 = New System.Windows.Forms.RadioButton()
        Me.radLanletra20m = New System.Windows.Forms.RadioButton()
        Me.GroupBox26 = New System.Windows.Forms.GroupBox()
        Me.btnLanletraSVI2 = New System.Windows.Forms.Button()
        Me.btnLanletraGPU = New System.Windows.Forms.Button()
        Me.chkS2QkPSI1 = New System.Windows.Forms.CheckBox()
        Me.chkS2QkPSI0 = New System.Windows.Forms.CheckBox()
        Me.lblS2QkVid = New System.Windows.Forms.Label()
        Me.lblS2TssTimer = New System.Windows.Forms.Label()
        Me.Label659 = New System.Windows.Forms.Label()
        Me.lblS2Delay = New System.Windows.Forms.Label()
        Me.nudS2Delay = New System.Windows.Forms.NumericUpDown()
        Me.chkS2HwLoop = New System.Windows.Forms.CheckBox()
        Me.lblS2DvidTime = New System.Windows.Forms.Label()
        Me.Label652 = New System.Windows.Forms.Label()
        Me.grpS2Control = New System.Windows.Forms.GroupBox()
        Me.pnlS2Frame = New System.Windows.Forms.Panel()
        Me.Label660 = New System.Windows.Forms.Label()
        Me.Label661 = New System.Windows.Forms.Label()
        Me.nudS2LLSlope = New System.Windows.Forms.NumericUpDown()
        Me.lblS2VddnbI = New System.Windows.Forms.Label()
        Me.lblS2VddI = New System.Windows.Forms.Label()
        Me.lblS2VddV = New System.Windows.Forms.Label()
        Me.trkS2VddV = New System.Windows.Forms.TrackBar()
        Me.trkS2VddI = New System.Windows.Forms.TrackBar()
        Me.trkS2VddnbV = New System.Windows.Forms.TrackBar()
        Me.GroupBox27 = New System.Windows.Forms.GroupBox()
        Me.lblS2VddnbV = New System.Windows.Forms.Label()
        Me.GroupBox28 = New System.Windows.Forms.GroupBox()
        Me.trkS2VddnbI = New System.Windows.Forms.TrackBar()
        Me.btnS2MoveDone = New System.Windows.Forms.Button()
        Me.btnS2MoveUp = New System.Windows.Forms.Button()
        Me.btnS2MoveDown = New System.Windows.Forms.Button()
        CType(Me.nudS2Vid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        CType(Me.nudSviVid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpLANLETRA.SuspendLayout()
        CType(Me.nudS2Offset, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudSvtClock, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox29.SuspendLayout()
        Me.GroupBox26.SuspendLayout()
        CType(Me.nudS2Delay, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpS2Control.SuspendLayout()
        Me.pnlS2Frame.SuspendLayout()
        CType(Me.nudS2LLSlope, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trkS2VddV, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trkS2VddI, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trkS2VddnbV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox27.SuspendLayout()
        Me.GroupBox28.SuspendLayout()
        CType(Me.trkS2VddnbI, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'nudS2Vid
        '
        Me.nudS2Vid.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudS2Vid.Hexadecimal = True
        Me.nudS2Vid.Location = New System.Drawing.Point(240, 30)
        Me.nudS2Vid.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.nudS2Vid.Name = "nudS2Vid"
        Me.nudS2Vid.Size = New System.Drawing.Size(39, 22)
        Me.nudS2Vid.TabIndex = 823
        Me.nudS2Vid.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudS2Vid.Value = New Decimal(New Integer() {23, 0, 0, 0})
        '
        'btnS2DeleteAll
        '
        Me.btnS2DeleteAll.BackColor = System.Drawing.Color.LightPink
        Me.btnS2DeleteAll.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnS2DeleteAll.Location = New System.Drawing.Point(255, 104)
        Me.btnS2DeleteAll.Name = "btnS2DeleteAll"
        Me.btnS2DeleteAll.Size = New System.Drawing.Size(66, 30)
        Me.btnS2DeleteAll.TabIndex = 606
        Me.btnS2DeleteAll.Text = "Delete All"
        Me.btnS2DeleteAll.UseVisualStyleBackColor = False
        '
        'btnS2Edit
        '
        Me.btnS2Edit.BackColor = System.Drawing.Color.LightSteelBlue
        Me.btnS2Edit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnS2Edit.Location = New System.Drawing.Point(111, 104)
        Me.btnS2Edit.Name = "btnS2Edit"
        Me.btnS2Edit.Size = New System.Drawing.Size(66, 30)
        Me.btnS2Edit.TabIndex = 590
        Me.btnS2Edit.Text = "Edit"
        Me.btnS2Edit.UseVisualStyleBackColor = False
        '
        'btnS2Add
        '
        Me.btnS2Add.BackColor = System.Drawing.Color.LightSteelBlue
        Me.btnS2Add.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnS2Add.Location = New System.Drawing.Point(39, 104)
        Me.btnS2Add.Name = "btnS2Add"
        Me.btnS2Add.Size = New System.Drawing.Size(66, 30)
        Me.btnS2Add.TabIndex = 587
        Me.btnS2Add.Text = "Add"
        Me.btnS2Add.UseVisualStyleBackColor = False
        '
        'tssMessage
        '
        Me.tssMessage.AutoSize = False
        Me.tssMessage.Name = "tssMessage"
        Me.tssMessage.Size = New System.Drawing.Size(900, 17)
        Me.tssMessage.Text = "Ready"
        Me.tssMessage.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnS2Delete
        '
        Me.btnS2Delete.BackColor = System.Drawing.Color.LightSteelBlue
        Me.btnS2Delete.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnS2Delete.Location = New System.Drawing.Point(183, 104)
        Me.btnS2Delete.Name = "btnS2Delete"
        Me.btnS2Delete.Size = New System.Drawing.Size(66, 30)
        Me.btnS2Delete.TabIndex = 586
        Me.btnS2Delete.Text = "Delete"
        Me.btnS2Delete.UseVisualStyleBackColor = False
        '
        'lblSvtReserved
        '
        Me.lblSvtReserved.AutoSize = True
        Me.lblSvtReserved.Enabled = False
        Me.lblSvtReserved.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSvtReserved.ForeColor = System.Drawing.Color.Black
        Me.lblSvtReserved.Location = New System.Drawing.Point(173, 57)
        Me.lblSvtReserved.Name = "lblSvtReserved"
        Me.lblSvtReserved.Size = New System.Drawing.Size(53, 13)
        Me.lblSvtReserved.TabIndex = 797
        Me.lblSvtReserved.Text = "Reserved"
        '
        'lblSvtVandI
        '
        Me.lblSvtVandI.AutoSize = True
        Me.lblSvtVandI.Enabled = False
        Me.lblSvtVandI.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSvtVandI.ForeColor = System.Drawing.Color.Black
        Me.lblSvtVandI.Location = New System.Drawing.Point(173, 40)
        Me.lblSvtVandI.Name = "lblSvtVandI"
        Me.lblSvtVandI.Size = New System.Drawing.Size(41, 13)
        Me.lblSvtVandI.TabIndex = 796
        Me.lblSvtVandI.Text = "V and I"
        '
        'lblSvtVOnly
        '
        Me.lblSvtVOnly.AutoSize = True
        Me.lblSvtVOnly.Enabled = False
        Me.lblSvtVOnly.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSvtVOnly.ForeColor = System.Drawing.Color.Black
        Me.lblSvtVOnly.Location = New System.Drawing.Point(173, 23)
        Me.lblSvtVOnly.Name = "lblSvtVOnly"
        Me.lblSvtVOnly.Size = New System.Drawing.Size(38, 13)
        Me.lblSvtVOnly.TabIndex = 795
        Me.lblSvtVOnly.Text = "V Only"
        '
        'lblSvtDisabled
        '
        Me.lblSvtDisabled.AutoSize = True
        Me.lblSvtDisabled.Enabled = False
        Me.lblSvtDisabled.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSvtDisabled.ForeColor = System.Drawing.Color.Black
        Me.lblSvtDisabled.Location = New System.Drawing.Point(173, 6)
        Me.lblSvtDisabled.Name = "lblSvtDisabled"
        Me.lblSvtDisabled.Size = New System.Drawing.Size(48, 13)
        Me.lblSvtDisabled.TabIndex = 448
        Me.lblSvtDisabled.Text = "Disabled"
        '
        'Label665
        '
        Me.Label665.AutoSize = True
        Me.Label665.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label665.ForeColor = System.Drawing.Color.Black
        Me.Label665.Location = New System.Drawing.Point(51, 17)
        Me.Label665.Name = "Label665"
        Me.Label665.Size = New System.Drawing.Size(30, 15)
        Me.Label665.TabIndex = 793
        Me.Label665.Text = "SOF"
        '
        'txtS2SOF
        '
        Me.txtS2SOF.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtS2SOF.Location = New System.Drawing.Point(40, 34)
        Me.txtS2SOF.Name = "txtS2SOF"
        Me.txtS2SOF.Size = New System.Drawing.Size(55, 22)
        Me.txtS2SOF.TabIndex = 794
        Me.txtS2SOF.Text = "11000"
        Me.txtS2SOF.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label662
        '
        Me.Label662.AutoSize = True
        Me.Label662.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label662.ForeColor = System.Drawing.Color.Black
        Me.Label662.Location = New System.Drawing.Point(458, 27)
        Me.Label662.Name = "Label662"
        Me.Label662.Size = New System.Drawing.Size(77, 15)
        Me.Label662.TabIndex = 780
        Me.Label662.Text = "Triggered on"
        '
        'Label663
        '
        Me.Label663.AutoSize = True
        Me.Label663.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label663.ForeColor = System.Drawing.Color.Black
        Me.Label663.Location = New System.Drawing.Point(553, 27)
        Me.Label663.Name = "Label663"
        Me.Label663.Size = New System.Drawing.Size(35, 15)
        Me.Label663.TabIndex = 779
        Me.Label663.Text = "Edge"
        '
        'lblS2TriggerEdge
        '
        Me.lblS2TriggerEdge.BackColor = System.Drawing.Color.White
        Me.lblS2TriggerEdge.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblS2TriggerEdge.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblS2TriggerEdge.ForeColor = System.Drawing.Color.Blue
        Me.lblS2TriggerEdge.Location = New System.Drawing.Point(542, 44)
        Me.lblS2TriggerEdge.Name = "lblS2TriggerEdge"
        Me.lblS2TriggerEdge.Size = New System.Drawing.Size(58, 23)
        Me.lblS2TriggerEdge.TabIndex = 778
        Me.lblS2TriggerEdge.Text = "Rising"
        Me.lblS2TriggerEdge.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblS2TriggerOn
        '
        Me.lblS2TriggerOn.BackColor = System.Drawing.Color.White
        Me.lblS2TriggerOn.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblS2TriggerOn.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblS2TriggerOn.ForeColor = System.Drawing.Color.Blue
        Me.lblS2TriggerOn.Location = New System.Drawing.Point(461, 44)
        Me.lblS2TriggerOn.Name = "lblS2TriggerOn"
        Me.lblS2TriggerOn.Size = New System.Drawing.Size(72, 23)
        Me.lblS2TriggerOn.TabIndex = 777
        Me.lblS2TriggerOn.Text = "Delay"
        Me.lblS2TriggerOn.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnS2Run
        '
        Me.btnS2Run.BackColor = System.Drawing.Color.Gainsboro
        Me.btnS2Run.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnS2Run.Location = New System.Drawing.Point(448, 104)
        Me.btnS2Run.Name = "btnS2Run"
        Me.btnS2Run.Size = New System.Drawing.Size(66, 30)
        Me.btnS2Run.TabIndex = 606
        Me.btnS2Run.Text = "Run"
        Me.btnS2Run.UseVisualStyleBackColor = False
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 500
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tssMessage})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 547)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(974, 22)
        Me.StatusStrip1.TabIndex = 833
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'S2Tss
        '
        Me.S2Tss.Text = "Tss"
        Me.S2Tss.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.S2Tss.Width = 41
        '
        'S2Delay
        '
        Me.S2Delay.Text = "Delay"
        Me.S2Delay.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.S2Delay.Width = 107
        '
        'S2Edge
        '
        Me.S2Edge.Text = "Edge"
        Me.S2Edge.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.S2Edge.Width = 72
        '
        'S2Trigger
        '
        Me.S2Trigger.Text = "Trigger"
        Me.S2Trigger.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.S2Trigger.Width = 75
        '
        'S2Offset
        '
        Me.S2Offset.Text = "Offset"
        Me.S2Offset.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.S2Offset.Width = 48
        '
        'S2LLSlope
        '
        Me.S2LLSlope.Text = "LL Slope"
        Me.S2LLSlope.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.S2LLSlope.Width = 65
        '
        'btnS2Save
        '
        Me.btnS2Save.BackColor = System.Drawing.Color.Khaki
        Me.btnS2Save.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnS2Save.Location = New System.Drawing.Point(520, 104)
        Me.btnS2Save.Name = "btnS2Save"
        Me.btnS2Save.Size = New System.Drawing.Size(66, 30)
        Me.btnS2Save.TabIndex = 605
        Me.btnS2Save.Text = "Save"
        Me.btnS2Save.UseVisualStyleBackColor = False
        '
        'S2PSI1
        '
        Me.S2PSI1.Text = "PSI1"
        Me.S2PSI1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.S2PSI1.Width = 41
        '
        'S2VID
        '
        Me.S2VID.Text = "VID"
        Me.S2VID.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.S2VID.Width = 42
        '
        'S2VDDNB
        '
        Me.S2VDDNB.Text = "VDDNB"
        Me.S2VDDNB.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.S2VDDNB.Width = 58
        '
        'S2VDD
        '
        Me.S2VDD.Text = "VDD"
        Me.S2VDD.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.S2VDD.Width = 40
        '
        'S2TFN
        '
        Me.S2TFN.Text = "TFN"
        Me.S2TFN.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.S2TFN.Width = 40
        '
        'S2SOF
        '
        Me.S2SOF.Text = "SOF"
        Me.S2SOF.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.S2SOF.Width = 58
        '
        'S2FrameNo
        '
        Me.S2FrameNo.Text = "No."
        Me.S2FrameNo.Width = 34
        '
        'lvwLanletraSvi2
        '
        Me.lvwLanletraSvi2.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.S2FrameNo, Me.S2SOF, Me.S2TFN, Me.S2VDD, Me.S2VDDNB, Me.S2VID, Me.S2PSI0, Me.S2PSI1, Me.S2LLSlope, Me.S2Offset, Me.S2Trigger, Me.S2Edge, Me.S2Delay, Me.S2Tss})
        Me.lvwLanletraSvi2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lvwLanletraSvi2.FullRowSelect = True
        Me.lvwLanletraSvi2.GridLines = True
        Me.lvwLanletraSvi2.HideSelection = False
        Me.lvwLanletraSvi2.Location = New System.Drawing.Point(176, 1)
        Me.lvwLanletraSvi2.MultiSelect = False
        Me.lvwLanletraSvi2.Name = "lvwLanletraSvi2"
        Me.lvwLanletraSvi2.Size = New System.Drawing.Size(801, 392)
        Me.lvwLanletraSvi2.TabIndex = 823
        Me.lvwLanletraSvi2.UseCompatibleStateImageBehavior = False
        Me.lvwLanletraSvi2.View = System.Windows.Forms.View.Details
        '
        'S2PSI0
        '
        Me.S2PSI0.Text = "PSI0"
        Me.S2PSI0.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.S2PSI0.Width = 41
        '
        'btnS2Load
        '
        Me.btnS2Load.BackColor = System.Drawing.Color.Khaki
        Me.btnS2Load.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnS2Load.Location = New System.Drawing.Point(592, 104)
        Me.btnS2Load.Name = "btnS2Load"
        Me.btnS2Load.Size = New System.Drawing.Size(66, 30)
        Me.btnS2Load.TabIndex = 604
        Me.btnS2Load.Text = "Load"
        Me.btnS2Load.UseVisualStyleBackColor = False
        '
        'Label664
        '
        Me.Label664.AutoSize = True
        Me.Label664.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label664.ForeColor = System.Drawing.Color.Black
        Me.Label664.Location = New System.Drawing.Point(463, 13)
        Me.Label664.Name = "Label664"
        Me.Label664.Size = New System.Drawing.Size(70, 15)
        Me.Label664.TabIndex = 776
        Me.Label664.Text = "Next Frame"
        '
        'btnLanletraSVI
        '
        Me.btnLanletraSVI.BackColor = System.Drawing.Color.DarkKhaki
        Me.btnLanletraSVI.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLanletraSVI.Location = New System.Drawing.Point(92, 79)
        Me.btnLanletraSVI.Name = "btnLanletraSVI"
        Me.btnLanletraSVI.Size = New System.Drawing.Size(58, 30)
        Me.btnLanletraSVI.TabIndex = 440
        Me.btnLanletraSVI.Text = "SVI"
        Me.btnLanletraSVI.UseVisualStyleBackColor = False
        '
        'Label623
        '
        Me.Label623.AutoSize = True
        Me.Label623.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label623.ForeColor = System.Drawing.Color.Black
        Me.Label623.Location = New System.Drawing.Point(4, 71)
        Me.Label623.Name = "Label623"
        Me.Label623.Size = New System.Drawing.Size(25, 13)
        Me.Label623.TabIndex = 441
        Me.Label623.Text = "VID"
        '
        'nudSviVid
        '
        Me.nudSviVid.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudSviVid.Location = New System.Drawing.Point(12, 87)
        Me.nudSviVid.Maximum = New Decimal(New Integer() {127, 0, 0, 0})
        Me.nudSviVid.Name = "nudSviVid"
        Me.nudSviVid.Size = New System.Drawing.Size(42, 20)
        Me.nudSviVid.TabIndex = 442
        Me.nudSviVid.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudSviVid.Value = New Decimal(New Integer() {44, 0, 0, 0})
        '
        'grpLANLETRA
        '
        Me.grpLANLETRA.BackColor = System.Drawing.Color.LemonChiffon
        Me.grpLANLETRA.Controls.Add(Me.btnLanletraSVI)
        Me.grpLANLETRA.Controls.Add(Me.Label623)
        Me.grpLANLETRA.Controls.Add(Me.chkSviLoop1)
        Me.grpLANLETRA.Controls.Add(Me.nudSviVid)
        Me.grpLANLETRA.Controls.Add(Me.chkSviPsi)
        Me.grpLANLETRA.Controls.Add(Me.lblLanletraVoltage)
        Me.grpLANLETRA.Controls.Add(Me.chkSviLoop2)
        Me.grpLANLETRA.Controls.Add(Me.lblLanletraVidHex)
        Me.grpLANLETRA.Location = New System.Drawing.Point(10, 271)
        Me.grpLANLETRA.Name = "grpLANLETRA"
        Me.grpLANLETRA.Size = New System.Drawing.Size(160, 122)
        Me.grpLANLETRA.TabIndex = 827
        Me.grpLANLETRA.TabStop = False
        Me.grpLANLETRA.Text = "SVI"
        '
        'chkSviLoop1
        '
        Me.chkSviLoop1.AutoSize = True
        Me.chkSviLoop1.Location = New System.Drawing.Point(12, 21)
        Me.chkSviLoop1.Name = "chkSviLoop1"
        Me.chkSviLoop1.Size = New System.Drawing.Size(56, 17)
        Me.chkSviLoop1.TabIndex = 447
        Me.chkSviLoop1.Text = "Loop1"
        Me.chkSviLoop1.UseVisualStyleBackColor = True
        '
        'chkSviPsi
        '
        Me.chkSviPsi.AutoSize = True
        Me.chkSviPsi.Location = New System.Drawing.Point(101, 46)
        Me.chkSviPsi.Name = "chkSviPsi"
        Me.chkSviPsi.Size = New System.Drawing.Size(43, 17)
        Me.chkSviPsi.TabIndex = 446
        Me.chkSviPsi.Text = "PSI"
        Me.chkSviPsi.UseVisualStyleBackColor = True
        '
        'lblLanletraVoltage
        '
        Me.lblLanletraVoltage.AutoSize = True
        Me.lblLanletraVoltage.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLanletraVoltage.ForeColor = System.Drawing.Color.Black
        Me.lblLanletraVoltage.Location = New System.Drawing.Point(35, 71)
        Me.lblLanletraVoltage.Name = "lblLanletraVoltage"
        Me.lblLanletraVoltage.Size = New System.Drawing.Size(44, 13)
        Me.lblLanletraVoltage.TabIndex = 443
        Me.lblLanletraVoltage.Text = "1.000 V"
        '
        'chkSviLoop2
        '
        Me.chkSviLoop2.AutoSize = True
        Me.chkSviLoop2.Location = New System.Drawing.Point(12, 44)
        Me.chkSviLoop2.Name = "chkSviLoop2"
        Me.chkSviLoop2.Size = New System.Drawing.Size(56, 17)
        Me.chkSviLoop2.TabIndex = 445
        Me.chkSviLoop2.Text = "Loop2"
        Me.chkSviLoop2.UseVisualStyleBackColor = True
        '
        'lblLanletraVidHex
        '
        Me.lblLanletraVidHex.AutoSize = True
        Me.lblLanletraVidHex.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLanletraVidHex.ForeColor = System.Drawing.Color.Black
        Me.lblLanletraVidHex.Location = New System.Drawing.Point(56, 91)
        Me.lblLanletraVidHex.Name = "lblLanletraVidHex"
        Me.lblLanletraVidHex.Size = New System.Drawing.Size(30, 13)
        Me.lblLanletraVidHex.TabIndex = 444
        Me.lblLanletraVidHex.Text = "0x32"
        Me.lblLanletraVidHex.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkS2QkVDDNB
        '
        Me.chkS2QkVDDNB.AutoSize = True
        Me.chkS2QkVDDNB.Location = New System.Drawing.Point(13, 40)
        Me.chkS2QkVDDNB.Name = "chkS2QkVDDNB"
        Me.chkS2QkVDDNB.Size = New System.Drawing.Size(64, 17)
        Me.chkS2QkVDDNB.TabIndex = 788
        Me.chkS2QkVDDNB.Text = "VDDNB"
        Me.chkS2QkVDDNB.UseVisualStyleBackColor = True
        '
        'chkS2QkVDD
        '
        Me.chkS2QkVDD.AutoSize = True
        Me.chkS2QkVDD.Location = New System.Drawing.Point(13, 17)
        Me.chkS2QkVDD.Name = "chkS2QkVDD"
        Me.chkS2QkVDD.Size = New System.Drawing.Size(49, 17)
        Me.chkS2QkVDD.TabIndex = 789
        Me.chkS2QkVDD.Text = "VDD"
        Me.chkS2QkVDD.UseVisualStyleBackColor = True
        '
        'txtS2QkVid
        '
        Me.txtS2QkVid.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtS2QkVid.Location = New System.Drawing.Point(39, 68)
        Me.txtS2QkVid.MaxLength = 2
        Me.txtS2QkVid.Name = "txtS2QkVid"
        Me.txtS2QkVid.Size = New System.Drawing.Size(38, 22)
        Me.txtS2QkVid.TabIndex = 782
        Me.txtS2QkVid.Text = "58"
        Me.txtS2QkVid.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label475
        '
        Me.Label475.AutoSize = True
        Me.Label475.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label475.ForeColor = System.Drawing.Color.Black
        Me.Label475.Location = New System.Drawing.Point(16, 71)
        Me.Label475.Name = "Label475"
        Me.Label475.Size = New System.Drawing.Size(21, 16)
        Me.Label475.TabIndex = 783
        Me.Label475.Text = "0x"
        Me.Label475.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblS2No
        '
        Me.lblS2No.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblS2No.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblS2No.ForeColor = System.Drawing.Color.Blue
        Me.lblS2No.Location = New System.Drawing.Point(4, 34)
        Me.lblS2No.Name = "lblS2No"
        Me.lblS2No.Size = New System.Drawing.Size(30, 22)
        Me.lblS2No.TabIndex = 775
        Me.lblS2No.Text = "1"
        Me.lblS2No.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblS2Vid
        '
        Me.lblS2Vid.AutoSize = True
        Me.lblS2Vid.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblS2Vid.ForeColor = System.Drawing.Color.Blue
        Me.lblS2Vid.Location = New System.Drawing.Point(236, 54)
        Me.lblS2Vid.Name = "lblS2Vid"
        Me.lblS2Vid.Size = New System.Drawing.Size(49, 15)
        Me.lblS2Vid.TabIndex = 774
        Me.lblS2Vid.Text = "1.000 V"
        Me.lblS2Vid.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkS2Tfn
        '
        Me.chkS2Tfn.AutoSize = True
        Me.chkS2Tfn.Location = New System.Drawing.Point(102, 7)
        Me.chkS2Tfn.Name = "chkS2Tfn"
        Me.chkS2Tfn.Size = New System.Drawing.Size(47, 17)
        Me.chkS2Tfn.TabIndex = 706
        Me.chkS2Tfn.Text = "TFN"
        Me.chkS2Tfn.UseVisualStyleBackColor = True
        '
        'lblS2Offset
        '
        Me.lblS2Offset.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblS2Offset.ForeColor = System.Drawing.Color.Blue
        Me.lblS2Offset.Location = New System.Drawing.Point(408, 58)
        Me.lblS2Offset.Name = "lblS2Offset"
        Me.lblS2Offset.Size = New System.Drawing.Size(50, 15)
        Me.lblS2Offset.TabIndex = 710
        Me.lblS2Offset.Text = "0 mV"
        Me.lblS2Offset.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblS2LLSlope
        '
        Me.lblS2LLSlope.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblS2LLSlope.ForeColor = System.Drawing.Color.Blue
        Me.lblS2LLSlope.Location = New System.Drawing.Point(354, 58)
        Me.lblS2LLSlope.Name = "lblS2LLSlope"
        Me.lblS2LLSlope.Size = New System.Drawing.Size(50, 15)
        Me.lblS2LLSlope.TabIndex = 709
        Me.lblS2LLSlope.Text = "0%"
        Me.lblS2LLSlope.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label653
        '
        Me.Label653.AutoSize = True
        Me.Label653.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label653.ForeColor = System.Drawing.Color.Black
        Me.Label653.Location = New System.Drawing.Point(415, 18)
        Me.Label653.Name = "Label653"
        Me.Label653.Size = New System.Drawing.Size(32, 15)
        Me.Label653.TabIndex = 708
        Me.Label653.Text = "Trim"
        '
        'Label654
        '
        Me.Label654.AutoSize = True
        Me.Label654.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label654.ForeColor = System.Drawing.Color.Black
        Me.Label654.Location = New System.Drawing.Point(412, 2)
        Me.Label654.Name = "Label654"
        Me.Label654.Size = New System.Drawing.Size(39, 15)
        Me.Label654.TabIndex = 707
        Me.Label654.Text = "Offset"
        '
        'nudS2Offset
        '
        Me.nudS2Offset.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudS2Offset.Location = New System.Drawing.Point(411, 35)
        Me.nudS2Offset.Maximum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.nudS2Offset.Name = "nudS2Offset"
        Me.nudS2Offset.Size = New System.Drawing.Size(43, 22)
        Me.nudS2Offset.TabIndex = 706
        Me.nudS2Offset.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudS2Offset.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'btnSetSvtClock
        '
        Me.btnSetSvtClock.BackColor = System.Drawing.Color.Tan
        Me.btnSetSvtClock.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSetSvtClock.Location = New System.Drawing.Point(121, 177)
        Me.btnSetSvtClock.Name = "btnSetSvtClock"
        Me.btnSetSvtClock.Size = New System.Drawing.Size(43, 30)
        Me.btnSetSvtClock.TabIndex = 832
        Me.btnSetSvtClock.Text = "Set"
        Me.btnSetSvtClock.UseVisualStyleBackColor = False
        '
        'Label245
        '
        Me.Label245.AutoSize = True
        Me.Label245.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label245.ForeColor = System.Drawing.Color.Blue
        Me.Label245.Location = New System.Drawing.Point(8, 184)
        Me.Label245.Name = "Label245"
        Me.Label245.Size = New System.Drawing.Size(63, 15)
        Me.Label245.TabIndex = 831
        Me.Label245.Text = "SVT Clock"
        Me.Label245.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'nudSvtClock
        '
        Me.nudSvtClock.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudSvtClock.Location = New System.Drawing.Point(73, 182)
        Me.nudSvtClock.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.nudSvtClock.Name = "nudSvtClock"
        Me.nudSvtClock.Size = New System.Drawing.Size(42, 20)
        Me.nudSvtClock.TabIndex = 830
        Me.nudSvtClock.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudSvtClock.Value = New Decimal(New Integer() {20, 0, 0, 0})
        '
        'chkS2Psi0
        '
        Me.chkS2Psi0.AutoSize = True
        Me.chkS2Psi0.Location = New System.Drawing.Point(290, 24)
        Me.chkS2Psi0.Name = "chkS2Psi0"
        Me.chkS2Psi0.Size = New System.Drawing.Size(61, 17)
        Me.chkS2Psi0.TabIndex = 705
        Me.chkS2Psi0.Text = "PSI0_L"
        Me.chkS2Psi0.UseVisualStyleBackColor = True
        '
        'chkS2Vdd
        '
        Me.chkS2Vdd.AutoSize = True
        Me.chkS2Vdd.Location = New System.Drawing.Point(102, 30)
        Me.chkS2Vdd.Name = "chkS2Vdd"
        Me.chkS2Vdd.Size = New System.Drawing.Size(49, 17)
        Me.chkS2Vdd.TabIndex = 626
        Me.chkS2Vdd.Text = "VDD"
        Me.chkS2Vdd.UseVisualStyleBackColor = True
        '
        'chkS2Psi1
        '
        Me.chkS2Psi1.AutoSize = True
        Me.chkS2Psi1.Location = New System.Drawing.Point(290, 46)
        Me.chkS2Psi1.Name = "chkS2Psi1"
        Me.chkS2Psi1.Size = New System.Drawing.Size(61, 17)
        Me.chkS2Psi1.TabIndex = 704
        Me.chkS2Psi1.Text = "PSI1_L"
        Me.chkS2Psi1.UseVisualStyleBackColor = True
        '
        'chkS2Vddnb
        '
        Me.chkS2Vddnb.AutoSize = True
        Me.chkS2Vddnb.Location = New System.Drawing.Point(102, 53)
        Me.chkS2Vddnb.Name = "chkS2Vddnb"
        Me.chkS2Vddnb.Size = New System.Drawing.Size(64, 17)
        Me.chkS2Vddnb.TabIndex = 625
        Me.chkS2Vddnb.Text = "VDDNB"
        Me.chkS2Vddnb.UseVisualStyleBackColor = True
        '
        'Label655
        '
        Me.Label655.AutoSize = True
        Me.Label655.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label655.ForeColor = System.Drawing.Color.Black
        Me.Label655.Location = New System.Drawing.Point(361, 18)
        Me.Label655.Name = "Label655"
        Me.Label655.Size = New System.Drawing.Size(32, 15)
        Me.Label655.TabIndex = 623
        Me.Label655.Text = "Trim"
        '
        'Label656
        '
        Me.Label656.AutoSize = True
        Me.Label656.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label656.ForeColor = System.Drawing.Color.Black
        Me.Label656.Location = New System.Drawing.Point(349, 3)
        Me.Label656.Name = "Label656"
        Me.Label656.Size = New System.Drawing.Size(56, 15)
        Me.Label656.TabIndex = 622
        Me.Label656.Text = "LL Slope"
        '
        'Label657
        '
        Me.Label657.AutoSize = True
        Me.Label657.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label657.ForeColor = System.Drawing.Color.Black
        Me.Label657.Location = New System.Drawing.Point(696, 25)
        Me.Label657.Name = "Label657"
        Me.Label657.Size = New System.Drawing.Size(39, 15)
        Me.Label657.TabIndex = 621
        Me.Label657.Text = "Timer"
        '
        'Label658
        '
        Me.Label658.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label658.ForeColor = System.Drawing.Color.Black
        Me.Label658.Location = New System.Drawing.Point(697, 11)
        Me.Label658.Name = "Label658"
        Me.Label658.Size = New System.Drawing.Size(35, 15)
        Me.Label658.TabIndex = 620
        Me.Label658.Text = "Tss"
        Me.Label658.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox29
        '
        Me.GroupBox29.BackColor = System.Drawing.Color.Khaki
        Me.GroupBox29.Controls.Add(Me.radLanletra3m4)
        Me.GroupBox29.Controls.Add(Me.radLanletra20m)
        Me.GroupBox29.Location = New System.Drawing.Point(10, 216)
        Me.GroupBox29.Name = "GroupBox29"
        Me.GroupBox29.Size = New System.Drawing.Size(161, 49)
        Me.GroupBox29.TabIndex = 829
        Me.GroupBox29.TabStop = False
        Me.GroupBox29.Text = "SVC Frequency"
        '
        'radLanletra3m4
        '
        Me.radLanletra3m4.AutoSize = True
        Me.radLanletra3m4.BackColor = System.Drawing.Color.Transparent
        Me.radLanletra3m4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radLanletra3m4.Location = New System.Drawing.Point(85, 19)
        Me.radLanletra3m4.Name = "radLanletra3m4"
        Me.radLanletra3m4.Size = New System.Drawing.Size(62, 17)
        Me.radLanletra3m4.TabIndex = 775
        Me.radLanletra3m4.Text = "3.4MHz"
        Me.radLanletra3m4.UseVisualStyleBackColor = False
        '
        'radLanletra20m
        '
        Me.radLanletra20m.AutoSize = True
        Me.radLanletra20m.BackColor = System.Drawing.Color.Transparent
        Me.radLanletra20m.Checked = True
        Me.radLanletra20m.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radLanletra20m.Location = New System.Drawing.Point(19, 19)
        Me.radLanletra20m.Name = "radLanletra20m"
        Me.radLanletra20m.Size = New System.Drawing.Size(59, 17)
        Me.radLanletra20m.TabIndex = 774
        Me.radLanletra20m.TabStop = True
        Me.radLanletra20m.Text = "20MHz"
        Me.radLanletra20m.UseVisualStyleBackColor = False
        '
        'GroupBox26
        '
        Me.GroupBox26.BackColor = System.Drawing.Color.NavajoWhite
        Me.GroupBox26.Controls.Add(Me.btnLanletraSVI2)
        Me.GroupBox26.Controls.Add(Me.btnLanletraGPU)
        Me.GroupBox26.Controls.Add(Me.chkS2QkPSI1)
        Me.GroupBox26.Controls.Add(Me.chkS2QkPSI0)
        Me.GroupBox26.Controls.Add(Me.lblS2QkVid)
        Me.GroupBox26.Controls.Add(Me.chkS2QkVDDNB)
        Me.GroupBox26.Controls.Add(Me.chkS2QkVDD)
        Me.GroupBox26.Controls.Add(Me.txtS2QkVid)
        Me.GroupBox26.Controls.Add(Me.Label475)
        Me.GroupBox26.Location = New System.Drawing.Point(9, 402)
        Me.GroupBox26.Name = "GroupBox26"
        Me.GroupBox26.Size = New System.Drawing.Size(161, 140)
        Me.GroupBox26.TabIndex = 828
        Me.GroupBox26.TabStop = False
        '
        'btnLanletraSVI2
        '
        Me.btnLanletraSVI2.BackColor = System.Drawing.Color.Tan
        Me.btnLanletraSVI2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLanletraSVI2.Location = New System.Drawing.Point(85, 104)
        Me.btnLanletraSVI2.Name = "btnLanletraSVI2"
        Me.btnLanletraSVI2.Size = New System.Drawing.Size(60, 30)
        Me.btnLanletraSVI2.TabIndex = 781
        Me.btnLanletraSVI2.Text = "SVI2"
        Me.btnLanletraSVI2.UseVisualStyleBackColor = False
        '
        'btnLanletraGPU
        '
        Me.btnLanletraGPU.BackColor = System.Drawing.Color.Tan
        Me.btnLanletraGPU.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLanletraGPU.Location = New System.Drawing.Point(7, 104)
        Me.btnLanletraGPU.Name = "btnLanletraGPU"
        Me.btnLanletraGPU.Size = New System.Drawing.Size(60, 30)
        Me.btnLanletraGPU.TabIndex = 792
        Me.btnLanletraGPU.Text = "GPU"
        Me.btnLanletraGPU.UseVisualStyleBackColor = False
        '
        'chkS2QkPSI1
        '
        Me.chkS2QkPSI1.AutoSize = True
        Me.chkS2QkPSI1.Location = New System.Drawing.Point(90, 39)
        Me.chkS2QkPSI1.Name = "chkS2QkPSI1"
        Me.chkS2QkPSI1.Size = New System.Drawing.Size(61, 17)
        Me.chkS2QkPSI1.TabIndex = 786
        Me.chkS2QkPSI1.Text = "PSI1_L"
        Me.chkS2QkPSI1.UseVisualStyleBackColor = True
        '
        'chkS2QkPSI0
        '
        Me.chkS2QkPSI0.AutoSize = True
        Me.chkS2QkPSI0.Location = New System.Drawing.Point(90, 17)
        Me.chkS2QkPSI0.Name = "chkS2QkPSI0"
        Me.chkS2QkPSI0.Size = New System.Drawing.Size(61, 17)
        Me.chkS2QkPSI0.TabIndex = 787
        Me.chkS2QkPSI0.Text = "PSI0_L"
        Me.chkS2QkPSI0.UseVisualStyleBackColor = True
        '
        'lblS2QkVid
        '
        Me.lblS2QkVid.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblS2QkVid.ForeColor = System.Drawing.Color.Blue
        Me.lblS2QkVid.Location = New System.Drawing.Point(83, 73)
        Me.lblS2QkVid.Name = "lblS2QkVid"
        Me.lblS2QkVid.Size = New System.Drawing.Size(52, 15)
        Me.lblS2QkVid.TabIndex = 791
        Me.lblS2QkVid.Text = "1.000 V"
        Me.lblS2QkVid.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblS2TssTimer
        '
        Me.lblS2TssTimer.BackColor = System.Drawing.Color.White
        Me.lblS2TssTimer.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblS2TssTimer.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblS2TssTimer.ForeColor = System.Drawing.Color.Blue
        Me.lblS2TssTimer.Location = New System.Drawing.Point(700, 42)
        Me.lblS2TssTimer.Name = "lblS2TssTimer"
        Me.lblS2TssTimer.Size = New System.Drawing.Size(32, 23)
        Me.lblS2TssTimer.TabIndex = 618
        Me.lblS2TssTimer.Text = "Off"
        Me.lblS2TssTimer.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label659
        '
        Me.Label659.AutoSize = True
        Me.Label659.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label659.ForeColor = System.Drawing.Color.Black
        Me.Label659.Location = New System.Drawing.Point(8, 17)
        Me.Label659.Name = "Label659"
        Me.Label659.Size = New System.Drawing.Size(25, 15)
        Me.Label659.TabIndex = 604
        Me.Label659.Text = "No."
        '
        'lblS2Delay
        '
        Me.lblS2Delay.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblS2Delay.ForeColor = System.Drawing.Color.Blue
        Me.lblS2Delay.Location = New System.Drawing.Point(611, 13)
        Me.lblS2Delay.Name = "lblS2Delay"
        Me.lblS2Delay.Size = New System.Drawing.Size(80, 15)
        Me.lblS2Delay.TabIndex = 602
        Me.lblS2Delay.Text = "130ns"
        Me.lblS2Delay.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'nudS2Delay
        '
        Me.nudS2Delay.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudS2Delay.Location = New System.Drawing.Point(609, 45)
        Me.nudS2Delay.Maximum = New Decimal(New Integer() {16777215, 0, 0, 0})
        Me.nudS2Delay.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudS2Delay.Name = "nudS2Delay"
        Me.nudS2Delay.Size = New System.Drawing.Size(82, 22)
        Me.nudS2Delay.TabIndex = 597
        Me.nudS2Delay.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudS2Delay.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'chkS2HwLoop
        '
        Me.chkS2HwLoop.AutoSize = True
        Me.chkS2HwLoop.Location = New System.Drawing.Point(390, 111)
        Me.chkS2HwLoop.Name = "chkS2HwLoop"
        Me.chkS2HwLoop.Size = New System.Drawing.Size(50, 17)
        Me.chkS2HwLoop.TabIndex = 697
        Me.chkS2HwLoop.Text = "Loop"
        Me.chkS2HwLoop.UseVisualStyleBackColor = True
        '
        'lblS2DvidTime
        '
        Me.lblS2DvidTime.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblS2DvidTime.ForeColor = System.Drawing.Color.Blue
        Me.lblS2DvidTime.Location = New System.Drawing.Point(684, 119)
        Me.lblS2DvidTime.Name = "lblS2DvidTime"
        Me.lblS2DvidTime.Size = New System.Drawing.Size(58, 15)
        Me.lblS2DvidTime.TabIndex = 609
        Me.lblS2DvidTime.Text = "0.0ns"
        Me.lblS2DvidTime.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label652
        '
        Me.Label652.AutoSize = True
        Me.Label652.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label652.ForeColor = System.Drawing.Color.Black
        Me.Label652.Location = New System.Drawing.Point(680, 101)
        Me.Label652.Name = "Label652"
        Me.Label652.Size = New System.Drawing.Size(58, 15)
        Me.Label652.TabIndex = 608
        Me.Label652.Text = "Tss Time"
        '
        'grpS2Control
        '
        Me.grpS2Control.BackColor = System.Drawing.Color.NavajoWhite
        Me.grpS2Control.Controls.Add(Me.chkS2HwLoop)
        Me.grpS2Control.Controls.Add(Me.lblS2DvidTime)
        Me.grpS2Control.Controls.Add(Me.Label652)
        Me.grpS2Control.Controls.Add(Me.pnlS2Frame)
        Me.grpS2Control.Controls.Add(Me.btnS2MoveDone)
        Me.grpS2Control.Controls.Add(Me.btnS2DeleteAll)
        Me.grpS2Control.Controls.Add(Me.btnS2MoveUp)
        Me.grpS2Control.Controls.Add(Me.btnS2MoveDown)
        Me.grpS2Control.Controls.Add(Me.btnS2Edit)
        Me.grpS2Control.Controls.Add(Me.btnS2Add)
        Me.grpS2Control.Controls.Add(Me.btnS2Delete)
        Me.grpS2Control.Controls.Add(Me.btnS2Run)
        Me.grpS2Control.Controls.Add(Me.btnS2Save)
        Me.grpS2Control.Controls.Add(Me.btnS2Load)
        Me.grpS2Control.Location = New System.Drawing.Point(176, 402)
        Me.grpS2Control.Name = "grpS2Control"
        Me.grpS2Control.Size = New System.Drawing.Size(801, 140)
        Me.grpS2Control.TabIndex = 824
        Me.grpS2Control.TabStop = False
        '
        'pnlS2Frame
        '
        Me.pnlS2Frame.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlS2Frame.Controls.Add(Me.nudS2Vid)
        Me.pnlS2Frame.Controls.Add(Me.lblSvtReserved)
        Me.pnlS2Frame.Controls.Add(Me.lblSvtVandI)
        Me.pnlS2Frame.Controls.Add(Me.lblSvtVOnly)
        Me.pnlS2Frame.Controls.Add(Me.lblSvtDisabled)
        Me.pnlS2Frame.Controls.Add(Me.Label665)
        Me.pnlS2Frame.Controls.Add(Me.txtS2SOF)
        Me.pnlS2Frame.Controls.Add(Me.Label662)
        Me.pnlS2Frame.Controls.Add(Me.Label663)
        Me.pnlS2Frame.Controls.Add(Me.lblS2TriggerEdge)
        Me.pnlS2Frame.Controls.Add(Me.lblS2TriggerOn)
        Me.pnlS2Frame.Controls.Add(Me.Label664)
        Me.pnlS2Frame.Controls.Add(Me.lblS2No)
        Me.pnlS2Frame.Controls.Add(Me.lblS2Vid)
        Me.pnlS2Frame.Controls.Add(Me.chkS2Tfn)
        Me.pnlS2Frame.Controls.Add(Me.lblS2Offset)
        Me.pnlS2Frame.Controls.Add(Me.lblS2LLSlope)
        Me.pnlS2Frame.Controls.Add(Me.Label653)
        Me.pnlS2Frame.Controls.Add(Me.Label654)
        Me.pnlS2Frame.Controls.Add(Me.nudS2Offset)
        Me.pnlS2Frame.Controls.Add(Me.chkS2Psi0)
        Me.pnlS2Frame.Controls.Add(Me.chkS2Vdd)
        Me.pnlS2Frame.Controls.Add(Me.chkS2Psi1)
        Me.pnlS2Frame.Controls.Add(Me.chkS2Vddnb)
        Me.pnlS2Frame.Controls.Add(Me.Label655)
        Me.pnlS2Frame.Controls.Add(Me.Label656)
        Me.pnlS2Frame.Controls.Add(Me.Label657)
        Me.pnlS2Frame.Controls.Add(Me.Label658)
        Me.pnlS2Frame.Controls.Add(Me.lblS2TssTimer)
        Me.pnlS2Frame.Controls.Add(Me.Label659)
        Me.pnlS2Frame.Controls.Add(Me.lblS2Delay)
        Me.pnlS2Frame.Controls.Add(Me.nudS2Delay)
        Me.pnlS2Frame.Controls.Add(Me.Label660)
        Me.pnlS2Frame.Controls.Add(Me.Label661)
        Me.pnlS2Frame.Controls.Add(Me.nudS2LLSlope)
        Me.pnlS2Frame.Enabled = False
        Me.pnlS2Frame.Location = New System.Drawing.Point(8, 15)
        Me.pnlS2Frame.Name = "pnlS2Frame"
        Me.pnlS2Frame.Size = New System.Drawing.Size(746, 77)
        Me.pnlS2Frame.TabIndex = 605
        '
        'Label660
        '
        Me.Label660.AutoSize = True
        Me.Label660.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label660.ForeColor = System.Drawing.Color.Black
        Me.Label660.Location = New System.Drawing.Point(246, 13)
        Me.Label660.Name = "Label660"
        Me.Label660.Size = New System.Drawing.Size(26, 15)
        Me.Label660.TabIndex = 600
        Me.Label660.Text = "VID"
        '
        'Label661
        '
        Me.Label661.AutoSize = True
        Me.Label661.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label661.ForeColor = System.Drawing.Color.Black
        Me.Label661.Location = New System.Drawing.Point(630, 28)
        Me.Label661.Name = "Label661"
        Me.Label661.Size = New System.Drawing.Size(38, 15)
        Me.Label661.TabIndex = 598
        Me.Label661.Text = "Delay"
        '
        'nudS2LLSlope
        '
        Me.nudS2LLSlope.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudS2LLSlope.Location = New System.Drawing.Point(357, 35)
        Me.nudS2LLSlope.Maximum = New Decimal(New Integer() {7, 0, 0, 0})
        Me.nudS2LLSlope.Name = "nudS2LLSlope"
        Me.nudS2LLSlope.Size = New System.Drawing.Size(43, 22)
        Me.nudS2LLSlope.TabIndex = 593
        Me.nudS2LLSlope.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudS2LLSlope.Value = New Decimal(New Integer() {3, 0, 0, 0})
        '
        'lblS2VddnbI
        '
        Me.lblS2VddnbI.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblS2VddnbI.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblS2VddnbI.ForeColor = System.Drawing.Color.Blue
        Me.lblS2VddnbI.Location = New System.Drawing.Point(104, 55)
        Me.lblS2VddnbI.Name = "lblS2VddnbI"
        Me.lblS2VddnbI.Size = New System.Drawing.Size(50, 18)
        Me.lblS2VddnbI.TabIndex = 776
        Me.lblS2VddnbI.Text = "0.0 %"
        Me.lblS2VddnbI.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblS2VddI
        '
        Me.lblS2VddI.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblS2VddI.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblS2VddI.ForeColor = System.Drawing.Color.Blue
        Me.lblS2VddI.Location = New System.Drawing.Point(105, 55)
        Me.lblS2VddI.Name = "lblS2VddI"
        Me.lblS2VddI.Size = New System.Drawing.Size(50, 18)
        Me.lblS2VddI.TabIndex = 776
        Me.lblS2VddI.Text = "0.0 %"
        Me.lblS2VddI.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblS2VddV
        '
        Me.lblS2VddV.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblS2VddV.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblS2VddV.ForeColor = System.Drawing.Color.Blue
        Me.lblS2VddV.Location = New System.Drawing.Point(105, 22)
        Me.lblS2VddV.Name = "lblS2VddV"
        Me.lblS2VddV.Size = New System.Drawing.Size(50, 18)
        Me.lblS2VddV.TabIndex = 775
        Me.lblS2VddV.Text = "0.000 V"
        Me.lblS2VddV.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'trkS2VddV
        '
        Me.trkS2VddV.AutoSize = False
        Me.trkS2VddV.BackColor = System.Drawing.Color.Tan
        Me.trkS2VddV.Enabled = False
        Me.trkS2VddV.Location = New System.Drawing.Point(7, 21)
        Me.trkS2VddV.Maximum = 100
        Me.trkS2VddV.Name = "trkS2VddV"
        Me.trkS2VddV.Size = New System.Drawing.Size(94, 20)
        Me.trkS2VddV.TabIndex = 699
        Me.trkS2VddV.TickFrequency = 10
        '
        'trkS2VddI
        '
        Me.trkS2VddI.AutoSize = False
        Me.trkS2VddI.BackColor = System.Drawing.Color.Khaki
        Me.trkS2VddI.Enabled = False
        Me.trkS2VddI.Location = New System.Drawing.Point(7, 52)
        Me.trkS2VddI.Maximum = 100
        Me.trkS2VddI.Name = "trkS2VddI"
        Me.trkS2VddI.Size = New System.Drawing.Size(94, 20)
        Me.trkS2VddI.TabIndex = 698
        Me.trkS2VddI.TickFrequency = 10
        '
        'trkS2VddnbV
        '
        Me.trkS2VddnbV.AutoSize = False
        Me.trkS2VddnbV.BackColor = System.Drawing.Color.Tan
        Me.trkS2VddnbV.Enabled = False
        Me.trkS2VddnbV.Location = New System.Drawing.Point(6, 21)
        Me.trkS2VddnbV.Maximum = 100
        Me.trkS2VddnbV.Name = "trkS2VddnbV"
        Me.trkS2VddnbV.Size = New System.Drawing.Size(94, 20)
        Me.trkS2VddnbV.TabIndex = 699
        Me.trkS2VddnbV.TickFrequency = 10
        '
        'GroupBox27
        '
        Me.GroupBox27.BackColor = System.Drawing.Color.AliceBlue
        Me.GroupBox27.Controls.Add(Me.lblS2VddI)
        Me.GroupBox27.Controls.Add(Me.lblS2VddV)
        Me.GroupBox27.Controls.Add(Me.trkS2VddV)
        Me.GroupBox27.Controls.Add(Me.trkS2VddI)
        Me.GroupBox27.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox27.Location = New System.Drawing.Point(9, 1)
        Me.GroupBox27.Name = "GroupBox27"
        Me.GroupBox27.Size = New System.Drawing.Size(161, 82)
        Me.GroupBox27.TabIndex = 825
        Me.GroupBox27.TabStop = False
        Me.GroupBox27.Text = "VDD"
        '
        'lblS2VddnbV
        '
        Me.lblS2VddnbV.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblS2VddnbV.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblS2VddnbV.ForeColor = System.Drawing.Color.Blue
        Me.lblS2VddnbV.Location = New System.Drawing.Point(104, 23)
        Me.lblS2VddnbV.Name = "lblS2VddnbV"
        Me.lblS2VddnbV.Size = New System.Drawing.Size(50, 18)
        Me.lblS2VddnbV.TabIndex = 775
        Me.lblS2VddnbV.Text = "0.000 V"
        Me.lblS2VddnbV.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox28
        '
        Me.GroupBox28.BackColor = System.Drawing.Color.AliceBlue
        Me.GroupBox28.Controls.Add(Me.lblS2VddnbI)
        Me.GroupBox28.Controls.Add(Me.trkS2VddnbV)
        Me.GroupBox28.Controls.Add(Me.lblS2VddnbV)
        Me.GroupBox28.Controls.Add(Me.trkS2VddnbI)
        Me.GroupBox28.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox28.Location = New System.Drawing.Point(9, 89)
        Me.GroupBox28.Name = "GroupBox28"
        Me.GroupBox28.Size = New System.Drawing.Size(161, 82)
        Me.GroupBox28.TabIndex = 826
        Me.GroupBox28.TabStop = False
        Me.GroupBox28.Text = "VDDNB"
        '
        'trkS2VddnbI
        '
        Me.trkS2VddnbI.AutoSize = False
        Me.trkS2VddnbI.BackColor = System.Drawing.Color.Khaki
        Me.trkS2VddnbI.Enabled = False
        Me.trkS2VddnbI.Location = New System.Drawing.Point(6, 53)
        Me.trkS2VddnbI.Maximum = 100
        Me.trkS2VddnbI.Name = "trkS2VddnbI"
        Me.trkS2VddnbI.Size = New System.Drawing.Size(94, 20)
        Me.trkS2VddnbI.TabIndex = 698
        Me.trkS2VddnbI.TickFrequency = 10
        '
        'btnS2MoveDone
        '
        Me.btnS2MoveDone.BackColor = System.Drawing.Color.Transparent
        Me.btnS2MoveDone.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnS2MoveDone.Image = CType(resources.GetObject("btnS2MoveDone.Image"), System.Drawing.Image)
        Me.btnS2MoveDone.Location = New System.Drawing.Point(760, 98)
        Me.btnS2MoveDone.Name = "btnS2MoveDone"
        Me.btnS2MoveDone.Size = New System.Drawing.Size(33, 33)
        Me.btnS2MoveDone.TabIndex = 607
        Me.btnS2MoveDone.UseVisualStyleBackColor = False
        '
        'btnS2MoveUp
        '
        Me.btnS2MoveUp.BackColor = System.Drawing.Color.Transparent
        Me.btnS2MoveUp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnS2MoveUp.Image = CType(resources.GetObject("btnS2MoveUp.Image"), System.Drawing.Image)
        Me.btnS2MoveUp.Location = New System.Drawing.Point(760, 16)
        Me.btnS2MoveUp.Name = "btnS2MoveUp"
        Me.btnS2MoveUp.Size = New System.Drawing.Size(33, 33)
        Me.btnS2MoveUp.TabIndex = 604
        Me.btnS2MoveUp.UseVisualStyleBackColor = False
        '
        'btnS2MoveDown
        '
        Me.btnS2MoveDown.BackColor = System.Drawing.Color.Transparent
        Me.btnS2MoveDown.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnS2MoveDown.Image = CType(resources.GetObject("btnS2MoveDown.Image"), System.Drawing.Image)
        Me.btnS2MoveDown.Location = New System.Drawing.Point(760, 57)
        Me.btnS2MoveDown.Name = "btnS2MoveDown"
        Me.btnS2MoveDown.Size = New System.Drawing.Size(33, 33)
        Me.btnS2MoveDown.TabIndex = 603
        Me.btnS2MoveDown.UseVisualStyleBackColor = False
        '
        'LanletraSvi2Emulator
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(974, 569)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.lvwLanletraSvi2)
        Me.Controls.Add(Me.grpLANLETRA)
        Me.Controls.Add(Me.btnSetSvtClock)
        Me.Controls.Add(Me.Label245)
        Me.Controls.Add(Me.nudSvtClock)
        Me.Controls.Add(Me.GroupBox29)
        Me.Controls.Add(Me.GroupBox26)
        Me.Controls.Add(Me.grpS2Control)
        Me.Controls.Add(Me.GroupBox27)
        Me.Controls.Add(Me.GroupBox28)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "LanletraSvi2Emulator"
        Me.Text = "LANLETRA SVI2 Emulator"
        CType(Me.nudS2Vid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        CType(Me.nudSviVid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpLANLETRA.ResumeLayout(False)
        Me.grpLANLETRA.PerformLayout()
        CType(Me.nudS2Offset, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudSvtClock, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox29.ResumeLayout(False)
        Me.GroupBox29.PerformLayout()
        Me.GroupBox26.ResumeLayout(False)
        Me.GroupBox26.PerformLayout()
        CType(Me.nudS2Delay, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpS2Control.ResumeLayout(False)
        Me.grpS2Control.PerformLayout()
        Me.pnlS2Frame.ResumeLayout(False)
        Me.pnlS2Frame.PerformLayout()
        CType(Me.nudS2LLSlope, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trkS2VddV, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trkS2VddI, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trkS2VddnbV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox27.ResumeLayout(False)
        Me.GroupBox28.ResumeLayout(False)
        CType(Me.trkS2VddnbI, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents nudS2Vid As System.Windows.Forms.NumericUpDown
    Friend WithEvents btnS2MoveDone As System.Windows.Forms.Button
    Friend WithEvents btnS2DeleteAll As System.Windows.Forms.Button
    Friend WithEvents btnS2MoveUp As System.Windows.Forms.Button
    Friend WithEvents btnS2MoveDown As System.Windows.Forms.Button
    Friend WithEvents btnS2Edit As System.Windows.Forms.Button
    Friend WithEvents btnS2Add As System.Windows.Forms.Button
    Friend WithEvents tssMessage As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents btnS2Delete As System.Windows.Forms.Button
    Friend WithEvents lblSvtReserved As System.Windows.Forms.Label
    Friend WithEvents lblSvtVandI As System.Windows.Forms.Label
    Friend WithEvents lblSvtVOnly As System.Windows.Forms.Label
    Friend WithEvents lblSvtDisabled As System.Windows.Forms.Label
    Friend WithEvents Label665 As System.Windows.Forms.Label
    Friend WithEvents txtS2SOF As System.Windows.Forms.TextBox
    Friend WithEvents Label662 As System.Windows.Forms.Label
    Friend WithEvents Label663 As System.Windows.Forms.Label
    Friend WithEvents lblS2TriggerEdge As System.Windows.Forms.Label
    Friend WithEvents lblS2TriggerOn As System.Windows.Forms.Label
    Friend WithEvents btnS2Run As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents S2Tss As System.Windows.Forms.ColumnHeader
    Friend WithEvents S2Delay As System.Windows.Forms.ColumnHeader
    Friend WithEvents S2Edge As System.Windows.Forms.ColumnHeader
    Friend WithEvents S2Trigger As System.Windows.Forms.ColumnHeader
    Friend WithEvents S2Offset As System.Windows.Forms.ColumnHeader
    Friend WithEvents S2LLSlope As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnS2Save As System.Windows.Forms.Button
    Friend WithEvents S2PSI1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents S2VID As System.Windows.Forms.ColumnHeader
    Friend WithEvents S2VDDNB As System.Windows.Forms.ColumnHeader
    Friend WithEvents S2VDD As System.Windows.Forms.ColumnHeader
    Friend WithEvents S2TFN As System.Windows.Forms.ColumnHeader
    Friend WithEvents S2SOF As System.Windows.Forms.ColumnHeader
    Friend WithEvents S2FrameNo As System.Windows.Forms.ColumnHeader
    Friend WithEvents lvwLanletraSvi2 As System.Windows.Forms.ListView
    Friend WithEvents S2PSI0 As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnS2Load As System.Windows.Forms.Button
    Friend WithEvents Label664 As System.Windows.Forms.Label
    Friend WithEvents btnLanletraSVI As System.Windows.Forms.Button
    Friend WithEvents Label623 As System.Windows.Forms.Label
    Friend WithEvents nudSviVid As System.Windows.Forms.NumericUpDown
    Friend WithEvents grpLANLETRA As System.Windows.Forms.GroupBox
    Friend WithEvents chkSviLoop1 As System.Windows.Forms.CheckBox
    Friend WithEvents chkSviPsi As System.Windows.Forms.CheckBox
    Friend WithEvents lblLanletraVoltage As System.Windows.Forms.Label
    Friend WithEvents chkSviLoop2 As System.Windows.Forms.CheckBox
    Friend WithEvents lblLanletraVidHex As System.Windows.Forms.Label
    Friend WithEvents chkS2QkVDDNB As System.Windows.Forms.CheckBox
    Friend WithEvents chkS2QkVDD As System.Windows.Forms.CheckBox
    Friend WithEvents txtS2QkVid As System.Windows.Forms.TextBox
    Friend WithEvents Label475 As System.Windows.Forms.Label
    Friend WithEvents lblS2No As System.Windows.Forms.Label
    Friend WithEvents lblS2Vid As System.Windows.Forms.Label
    Friend WithEvents chkS2Tfn As System.Windows.Forms.CheckBox
    Friend WithEvents lblS2Offset As System.Windows.Forms.Label
    Friend WithEvents lblS2LLSlope As System.Windows.Forms.Label
    Friend WithEvents Label653 As System.Windows.Forms.Label
    Friend WithEvents Label654 As System.Windows.Forms.Label
    Friend WithEvents nudS2Offset As System.Windows.Forms.NumericUpDown
    Friend WithEvents btnSetSvtClock As System.Windows.Forms.Button
    Friend WithEvents Label245 As System.Windows.Forms.Label
    Friend WithEvents nudSvtClock As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkS2Psi0 As System.Windows.Forms.CheckBox
    Friend WithEvents chkS2Vdd As System.Windows.Forms.CheckBox
    Friend WithEvents chkS2Psi1 As System.Windows.Forms.CheckBox
    Friend WithEvents chkS2Vddnb As System.Windows.Forms.CheckBox
    Friend WithEvents Label655 As System.Windows.Forms.Label
    Friend WithEvents Label656 As System.Windows.Forms.Label
    Friend WithEvents Label657 As System.Windows.Forms.Label
    Friend WithEvents Label658 As System.Windows.Forms.Label
    Friend WithEvents GroupBox29 As System.Windows.Forms.GroupBox
    Friend WithEvents radLanletra3m4 As System.Windows.Forms.RadioButton
    Friend WithEvents radLanletra20m As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox26 As System.Windows.Forms.GroupBox
    Friend WithEvents btnLanletraSVI2 As System.Windows.Forms.Button
    Friend WithEvents btnLanletraGPU As System.Windows.Forms.Button
    Friend WithEvents chkS2QkPSI1 As System.Windows.Forms.CheckBox
    Friend WithEvents chkS2QkPSI0 As System.Windows.Forms.CheckBox
    Friend WithEvents lblS2QkVid As System.Windows.Forms.Label
    Friend WithEvents lblS2TssTimer As System.Windows.Forms.Label
    Friend WithEvents Label659 As System.Windows.Forms.Label
    Friend WithEvents lblS2Delay As System.Windows.Forms.Label
    Friend WithEvents nudS2Delay As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkS2HwLoop As System.Windows.Forms.CheckBox
    Friend WithEvents lblS2DvidTime As System.Windows.Forms.Label
    Friend WithEvents Label652 As System.Windows.Forms.Label
    Friend WithEvents grpS2Control As System.Windows.Forms.GroupBox
    Friend WithEvents pnlS2Frame As System.Windows.Forms.Panel
    Friend WithEvents Label660 As System.Windows.Forms.Label
    Friend WithEvents Label661 As System.Windows.Forms.Label
    Friend WithEvents nudS2LLSlope As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblS2VddnbI As System.Windows.Forms.Label
    Friend WithEvents lblS2VddI As System.Windows.Forms.Label
    Friend WithEvents lblS2VddV As System.Windows.Forms.Label
    Friend WithEvents trkS2VddV As System.Windows.Forms.TrackBar
    Friend WithEvents trkS2VddI As System.Windows.Forms.TrackBar
    Friend WithEvents trkS2VddnbV As System.Windows.Forms.TrackBar
    Friend WithEvents GroupBox27 As System.Windows.Forms.GroupBox
    Friend WithEvents lblS2VddnbV As System.Windows.Forms.Label
    Friend WithEvents GroupBox28 As System.Windows.Forms.GroupBox
    Friend WithEvents trkS2VddnbI As System.Windows.Forms.TrackBar
End Class
