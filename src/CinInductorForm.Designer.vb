<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CinInductorForm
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
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Label559 = New System.Windows.Forms.Label()
        Me.Label560 = New System.Windows.Forms.Label()
        Me.nudIout = New System.Windows.Forms.NumericUpDown()
        Me.Label545 = New System.Windows.Forms.Label()
        Me.Label551 = New System.Windows.Forms.Label()
        Me.nudFsw = New System.Windows.Forms.NumericUpDown()
        Me.nudVin = New System.Windows.Forms.NumericUpDown()
        Me.Label535 = New System.Windows.Forms.Label()
        Me.Label536 = New System.Windows.Forms.Label()
        Me.Label532 = New System.Windows.Forms.Label()
        Me.Label534 = New System.Windows.Forms.Label()
        Me.nudLoadStep = New System.Windows.Forms.NumericUpDown()
        Me.nudVout = New System.Windows.Forms.NumericUpDown()
        Me.nudLoadLine = New System.Windows.Forms.NumericUpDown()
        Me.Label114 = New System.Windows.Forms.Label()
        Me.Label518 = New System.Windows.Forms.Label()
        Me.Label523 = New System.Windows.Forms.Label()
        Me.Label526 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.nudPerPhase = New System.Windows.Forms.NumericUpDown()
        Me.lblRsense1 = New System.Windows.Forms.Label()
        Me.cboIsense = New System.Windows.Forms.ComboBox()
        Me.nudShuntResistor = New System.Windows.Forms.NumericUpDown()
        Me.lblSensingR2 = New System.Windows.Forms.Label()
        Me.lblSensingR1 = New System.Windows.Forms.Label()
        Me.Label292 = New System.Windows.Forms.Label()
        Me.Label309 = New System.Windows.Forms.Label()
        Me.nudVinTOB = New System.Windows.Forms.NumericUpDown()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.nudFswTol = New System.Windows.Forms.NumericUpDown()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.nudInductorTol = New System.Windows.Forms.NumericUpDown()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.nudDcrTol = New System.Windows.Forms.NumericUpDown()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.nudEfficiency = New System.Windows.Forms.NumericUpDown()
        Me.lblInductor = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cboVinTopology = New System.Windows.Forms.ComboBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.dgvInductor = New System.Windows.Forms.DataGridView()
        Me.dgvCapacitor = New System.Windows.Forms.DataGridView()
        Me.lblCapacitor = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.nudInputInductance = New System.Windows.Forms.NumericUpDown()
        Me.nudVinDroop = New System.Windows.Forms.NumericUpDown()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.lblRecommendedPhases = New System.Windows.Forms.Label()
        CType(Me.nudIout, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudFsw, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudVin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudLoadStep, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudVout, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudLoadLine, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudPerPhase, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudShuntResistor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudVinTOB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudFswTol, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudInductorTol, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudDcrTol, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudEfficiency, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvInductor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvCapacitor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudInputInductance, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudVinDroop, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label559
        '
        Me.Label559.AutoSize = True
        Me.Label559.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label559.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label559.Location = New System.Drawing.Point(240, 25)
        Me.Label559.Name = "Label559"
        Me.Label559.Size = New System.Drawing.Size(54, 15)
        Me.Label559.TabIndex = 613
        Me.Label559.Text = "Iout Max"
        Me.Label559.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label560
        '
        Me.Label560.AutoSize = True
        Me.Label560.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label560.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label560.Location = New System.Drawing.Point(361, 25)
        Me.Label560.Name = "Label560"
        Me.Label560.Size = New System.Drawing.Size(14, 15)
        Me.Label560.TabIndex = 612
        Me.Label560.Text = "A"
        Me.Label560.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'nudIout
        '
        Me.nudIout.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudIout.Location = New System.Drawing.Point(296, 23)
        Me.nudIout.Maximum = New Decimal(New Integer() {500, 0, 0, 0})
        Me.nudIout.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudIout.Name = "nudIout"
        Me.nudIout.Size = New System.Drawing.Size(63, 20)
        Me.nudIout.TabIndex = 614
        Me.nudIout.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudIout.Value = New Decimal(New Integer() {136, 0, 0, 0})
        '
        'Label545
        '
        Me.Label545.AutoSize = True
        Me.Label545.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label545.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label545.Location = New System.Drawing.Point(63, 127)
        Me.Label545.Name = "Label545"
        Me.Label545.Size = New System.Drawing.Size(28, 15)
        Me.Label545.TabIndex = 607
        Me.Label545.Text = "Fsw"
        Me.Label545.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label551
        '
        Me.Label551.AutoSize = True
        Me.Label551.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label551.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label551.Location = New System.Drawing.Point(158, 127)
        Me.Label551.Name = "Label551"
        Me.Label551.Size = New System.Drawing.Size(30, 15)
        Me.Label551.TabIndex = 606
        Me.Label551.Text = "KHz"
        Me.Label551.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'nudFsw
        '
        Me.nudFsw.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudFsw.Location = New System.Drawing.Point(93, 125)
        Me.nudFsw.Maximum = New Decimal(New Integer() {3000, 0, 0, 0})
        Me.nudFsw.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudFsw.Name = "nudFsw"
        Me.nudFsw.Size = New System.Drawing.Size(63, 20)
        Me.nudFsw.TabIndex = 608
        Me.nudFsw.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudFsw.Value = New Decimal(New Integer() {533, 0, 0, 0})
        '
        'nudVin
        '
        Me.nudVin.DecimalPlaces = 1
        Me.nudVin.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudVin.Location = New System.Drawing.Point(94, 21)
        Me.nudVin.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.nudVin.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudVin.Name = "nudVin"
        Me.nudVin.Size = New System.Drawing.Size(63, 20)
        Me.nudVin.TabIndex = 600
        Me.nudVin.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudVin.Value = New Decimal(New Integer() {12, 0, 0, 0})
        '
        'Label535
        '
        Me.Label535.AutoSize = True
        Me.Label535.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label535.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label535.Location = New System.Drawing.Point(159, 23)
        Me.Label535.Name = "Label535"
        Me.Label535.Size = New System.Drawing.Size(14, 15)
        Me.Label535.TabIndex = 599
        Me.Label535.Text = "V"
        Me.Label535.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label536
        '
        Me.Label536.AutoSize = True
        Me.Label536.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label536.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label536.Location = New System.Drawing.Point(65, 23)
        Me.Label536.Name = "Label536"
        Me.Label536.Size = New System.Drawing.Size(27, 15)
        Me.Label536.TabIndex = 598
        Me.Label536.Text = "Vin"
        Me.Label536.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label532
        '
        Me.Label532.AutoSize = True
        Me.Label532.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label532.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label532.Location = New System.Drawing.Point(234, 50)
        Me.Label532.Name = "Label532"
        Me.Label532.Size = New System.Drawing.Size(60, 15)
        Me.Label532.TabIndex = 596
        Me.Label532.Text = "Load Step"
        Me.Label532.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label534
        '
        Me.Label534.AutoSize = True
        Me.Label534.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label534.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label534.Location = New System.Drawing.Point(361, 50)
        Me.Label534.Name = "Label534"
        Me.Label534.Size = New System.Drawing.Size(14, 15)
        Me.Label534.TabIndex = 595
        Me.Label534.Text = "A"
        Me.Label534.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'nudLoadStep
        '
        Me.nudLoadStep.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudLoadStep.Location = New System.Drawing.Point(296, 48)
        Me.nudLoadStep.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.nudLoadStep.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudLoadStep.Name = "nudLoadStep"
        Me.nudLoadStep.Size = New System.Drawing.Size(63, 20)
        Me.nudLoadStep.TabIndex = 597
        Me.nudLoadStep.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudLoadStep.Value = New Decimal(New Integer() {70, 0, 0, 0})
        '
        'nudVout
        '
        Me.nudVout.DecimalPlaces = 3
        Me.nudVout.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudVout.Location = New System.Drawing.Point(94, 73)
        Me.nudVout.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudVout.Minimum = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.nudVout.Name = "nudVout"
        Me.nudVout.Size = New System.Drawing.Size(63, 20)
        Me.nudVout.TabIndex = 594
        Me.nudVout.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudVout.Value = New Decimal(New Integer() {1200, 0, 0, 196608})
        '
        'nudLoadLine
        '
        Me.nudLoadLine.DecimalPlaces = 1
        Me.nudLoadLine.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudLoadLine.Location = New System.Drawing.Point(94, 99)
        Me.nudLoadLine.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.nudLoadLine.Name = "nudLoadLine"
        Me.nudLoadLine.Size = New System.Drawing.Size(63, 20)
        Me.nudLoadLine.TabIndex = 593
        Me.nudLoadLine.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudLoadLine.Value = New Decimal(New Integer() {15, 0, 0, 65536})
        '
        'Label114
        '
        Me.Label114.AutoSize = True
        Me.Label114.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label114.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label114.Location = New System.Drawing.Point(159, 101)
        Me.Label114.Name = "Label114"
        Me.Label114.Size = New System.Drawing.Size(28, 15)
        Me.Label114.TabIndex = 592
        Me.Label114.Text = "mΩ"
        Me.Label114.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label518
        '
        Me.Label518.AutoSize = True
        Me.Label518.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label518.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label518.Location = New System.Drawing.Point(31, 101)
        Me.Label518.Name = "Label518"
        Me.Label518.Size = New System.Drawing.Size(61, 15)
        Me.Label518.TabIndex = 591
        Me.Label518.Text = "Load Line"
        Me.Label518.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label523
        '
        Me.Label523.AutoSize = True
        Me.Label523.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label523.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label523.Location = New System.Drawing.Point(159, 75)
        Me.Label523.Name = "Label523"
        Me.Label523.Size = New System.Drawing.Size(14, 15)
        Me.Label523.TabIndex = 590
        Me.Label523.Text = "V"
        Me.Label523.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label526
        '
        Me.Label526.AutoSize = True
        Me.Label526.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label526.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label526.Location = New System.Drawing.Point(60, 75)
        Me.Label526.Name = "Label526"
        Me.Label526.Size = New System.Drawing.Size(32, 15)
        Me.Label526.TabIndex = 589
        Me.Label526.Text = "Vout"
        Me.Label526.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(204, 75)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(89, 15)
        Me.Label3.TabIndex = 635
        Me.Label3.Text = "Current/Phase"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(361, 75)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(14, 15)
        Me.Label4.TabIndex = 634
        Me.Label4.Text = "A"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'nudPerPhase
        '
        Me.nudPerPhase.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudPerPhase.Location = New System.Drawing.Point(296, 73)
        Me.nudPerPhase.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.nudPerPhase.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudPerPhase.Name = "nudPerPhase"
        Me.nudPerPhase.Size = New System.Drawing.Size(63, 20)
        Me.nudPerPhase.TabIndex = 636
        Me.nudPerPhase.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudPerPhase.Value = New Decimal(New Integer() {30, 0, 0, 0})
        '
        'lblRsense1
        '
        Me.lblRsense1.AutoSize = True
        Me.lblRsense1.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRsense1.ForeColor = System.Drawing.Color.Black
        Me.lblRsense1.Location = New System.Drawing.Point(496, 201)
        Me.lblRsense1.Name = "lblRsense1"
        Me.lblRsense1.Size = New System.Drawing.Size(76, 15)
        Me.lblRsense1.TabIndex = 931
        Me.lblRsense1.Text = "Iout Sensing"
        Me.lblRsense1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblRsense1.Visible = False
        '
        'cboIsense
        '
        Me.cboIsense.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboIsense.FormattingEnabled = True
        Me.cboIsense.Items.AddRange(New Object() {"DCR", "RDSON", "SHUNT"})
        Me.cboIsense.Location = New System.Drawing.Point(574, 198)
        Me.cboIsense.Name = "cboIsense"
        Me.cboIsense.Size = New System.Drawing.Size(63, 21)
        Me.cboIsense.TabIndex = 932
        Me.cboIsense.Tag = ""
        Me.cboIsense.Visible = False
        '
        'nudShuntResistor
        '
        Me.nudShuntResistor.DecimalPlaces = 1
        Me.nudShuntResistor.Location = New System.Drawing.Point(296, 124)
        Me.nudShuntResistor.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.nudShuntResistor.Minimum = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudShuntResistor.Name = "nudShuntResistor"
        Me.nudShuntResistor.Size = New System.Drawing.Size(63, 20)
        Me.nudShuntResistor.TabIndex = 935
        Me.nudShuntResistor.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudShuntResistor.Value = New Decimal(New Integer() {10, 0, 0, 65536})
        Me.nudShuntResistor.Visible = False
        '
        'lblSensingR2
        '
        Me.lblSensingR2.AutoSize = True
        Me.lblSensingR2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSensingR2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSensingR2.Location = New System.Drawing.Point(361, 126)
        Me.lblSensingR2.Name = "lblSensingR2"
        Me.lblSensingR2.Size = New System.Drawing.Size(28, 15)
        Me.lblSensingR2.TabIndex = 934
        Me.lblSensingR2.Text = "mΩ"
        Me.lblSensingR2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblSensingR2.Visible = False
        '
        'lblSensingR1
        '
        Me.lblSensingR1.AutoSize = True
        Me.lblSensingR1.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSensingR1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSensingR1.Location = New System.Drawing.Point(218, 127)
        Me.lblSensingR1.Name = "lblSensingR1"
        Me.lblSensingR1.Size = New System.Drawing.Size(76, 15)
        Me.lblSensingR1.TabIndex = 933
        Me.lblSensingR1.Text = "Sensing Res"
        Me.lblSensingR1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblSensingR1.Visible = False
        '
        'Label292
        '
        Me.Label292.AutoSize = True
        Me.Label292.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label292.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label292.Location = New System.Drawing.Point(158, 49)
        Me.Label292.Name = "Label292"
        Me.Label292.Size = New System.Drawing.Size(18, 15)
        Me.Label292.TabIndex = 944
        Me.Label292.Text = "%"
        Me.Label292.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label309
        '
        Me.Label309.AutoSize = True
        Me.Label309.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label309.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label309.Location = New System.Drawing.Point(34, 49)
        Me.Label309.Name = "Label309"
        Me.Label309.Size = New System.Drawing.Size(57, 15)
        Me.Label309.TabIndex = 942
        Me.Label309.Text = "Vin TOB"
        Me.Label309.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nudVinTOB
        '
        Me.nudVinTOB.DecimalPlaces = 1
        Me.nudVinTOB.Location = New System.Drawing.Point(93, 47)
        Me.nudVinTOB.Maximum = New Decimal(New Integer() {300, 0, 0, 0})
        Me.nudVinTOB.Name = "nudVinTOB"
        Me.nudVinTOB.Size = New System.Drawing.Size(63, 20)
        Me.nudVinTOB.TabIndex = 943
        Me.nudVinTOB.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudVinTOB.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(158, 153)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(18, 15)
        Me.Label9.TabIndex = 947
        Me.Label9.Text = "%"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(40, 153)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(51, 15)
        Me.Label10.TabIndex = 945
        Me.Label10.Text = "Fsw Tol."
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nudFswTol
        '
        Me.nudFswTol.DecimalPlaces = 1
        Me.nudFswTol.ForeColor = System.Drawing.Color.Black
        Me.nudFswTol.Location = New System.Drawing.Point(93, 151)
        Me.nudFswTol.Name = "nudFswTol"
        Me.nudFswTol.Size = New System.Drawing.Size(63, 20)
        Me.nudFswTol.TabIndex = 946
        Me.nudFswTol.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudFswTol.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(361, 150)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(18, 15)
        Me.Label13.TabIndex = 950
        Me.Label13.Text = "%"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Location = New System.Drawing.Point(218, 153)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(76, 15)
        Me.Label14.TabIndex = 948
        Me.Label14.Text = "Inductor Tol."
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nudInductorTol
        '
        Me.nudInductorTol.DecimalPlaces = 1
        Me.nudInductorTol.ForeColor = System.Drawing.Color.Black
        Me.nudInductorTol.Location = New System.Drawing.Point(296, 149)
        Me.nudInductorTol.Name = "nudInductorTol"
        Me.nudInductorTol.Size = New System.Drawing.Size(63, 20)
        Me.nudInductorTol.TabIndex = 949
        Me.nudInductorTol.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudInductorTol.Value = New Decimal(New Integer() {20, 0, 0, 0})
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label15.Location = New System.Drawing.Point(361, 176)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(18, 15)
        Me.Label15.TabIndex = 953
        Me.Label15.Text = "%"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label16.Location = New System.Drawing.Point(214, 177)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(80, 15)
        Me.Label16.TabIndex = 951
        Me.Label16.Text = "Ind. DCR Tol."
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nudDcrTol
        '
        Me.nudDcrTol.DecimalPlaces = 1
        Me.nudDcrTol.ForeColor = System.Drawing.Color.Black
        Me.nudDcrTol.Location = New System.Drawing.Point(296, 174)
        Me.nudDcrTol.Name = "nudDcrTol"
        Me.nudDcrTol.Size = New System.Drawing.Size(63, 20)
        Me.nudDcrTol.TabIndex = 952
        Me.nudDcrTol.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudDcrTol.Value = New Decimal(New Integer() {7, 0, 0, 0})
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label17.Location = New System.Drawing.Point(158, 179)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(18, 15)
        Me.Label17.TabIndex = 956
        Me.Label17.Text = "%"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label18.Location = New System.Drawing.Point(12, 179)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(79, 15)
        Me.Label18.TabIndex = 954
        Me.Label18.Text = "Full Load Eff."
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nudEfficiency
        '
        Me.nudEfficiency.DecimalPlaces = 1
        Me.nudEfficiency.ForeColor = System.Drawing.Color.Black
        Me.nudEfficiency.Location = New System.Drawing.Point(93, 177)
        Me.nudEfficiency.Name = "nudEfficiency"
        Me.nudEfficiency.Size = New System.Drawing.Size(63, 20)
        Me.nudEfficiency.TabIndex = 955
        Me.nudEfficiency.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudEfficiency.Value = New Decimal(New Integer() {90, 0, 0, 0})
        '
        'lblInductor
        '
        Me.lblInductor.AutoSize = True
        Me.lblInductor.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInductor.ForeColor = System.Drawing.Color.Blue
        Me.lblInductor.Location = New System.Drawing.Point(12, 218)
        Me.lblInductor.Name = "lblInductor"
        Me.lblInductor.Size = New System.Drawing.Size(168, 19)
        Me.lblInductor.TabIndex = 957
        Me.lblInductor.Text = "Recommended Inductor"
        Me.lblInductor.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.YellowGreen
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.ForeColor = System.Drawing.Color.Black
        Me.Button1.Location = New System.Drawing.Point(270, 207)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(110, 27)
        Me.Button1.TabIndex = 958
        Me.Button1.Text = "Calculate"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(425, 27)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(78, 15)
        Me.Label5.TabIndex = 959
        Me.Label5.Text = "Vin Topology"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cboVinTopology
        '
        Me.cboVinTopology.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboVinTopology.FormattingEnabled = True
        Me.cboVinTopology.Items.AddRange(New Object() {"Single Vin", "Dual Vin A", "Dual Vin B"})
        Me.cboVinTopology.Location = New System.Drawing.Point(505, 24)
        Me.cboVinTopology.Name = "cboVinTopology"
        Me.cboVinTopology.Size = New System.Drawing.Size(63, 21)
        Me.cboVinTopology.TabIndex = 960
        Me.cboVinTopology.Tag = ""
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.SingleVin
        Me.PictureBox1.Location = New System.Drawing.Point(404, 62)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(233, 132)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox1.TabIndex = 961
        Me.PictureBox1.TabStop = False
        '
        'dgvInductor
        '
        Me.dgvInductor.AllowUserToResizeColumns = False
        Me.dgvInductor.AllowUserToResizeRows = False
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.Navy
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.Color.White
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.GradientActiveCaption
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvInductor.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.dgvInductor.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvInductor.DefaultCellStyle = DataGridViewCellStyle5
        Me.dgvInductor.Location = New System.Drawing.Point(12, 240)
        Me.dgvInductor.Name = "dgvInductor"
        Me.dgvInductor.ReadOnly = True
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvInductor.RowHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvInductor.RowHeadersVisible = False
        Me.dgvInductor.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgvInductor.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvInductor.Size = New System.Drawing.Size(625, 143)
        Me.dgvInductor.TabIndex = 962
        '
        'dgvCapacitor
        '
        Me.dgvCapacitor.AllowUserToResizeColumns = False
        Me.dgvCapacitor.AllowUserToResizeRows = False
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.Navy
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.White
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.GradientActiveCaption
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvCapacitor.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgvCapacitor.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvCapacitor.DefaultCellStyle = DataGridViewCellStyle3
        Me.dgvCapacitor.Location = New System.Drawing.Point(12, 440)
        Me.dgvCapacitor.Name = "dgvCapacitor"
        Me.dgvCapacitor.ReadOnly = True
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvCapacitor.RowHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.dgvCapacitor.RowHeadersVisible = False
        Me.dgvCapacitor.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgvCapacitor.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvCapacitor.Size = New System.Drawing.Size(625, 150)
        Me.dgvCapacitor.TabIndex = 964
        '
        'lblCapacitor
        '
        Me.lblCapacitor.AutoSize = True
        Me.lblCapacitor.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCapacitor.ForeColor = System.Drawing.Color.Blue
        Me.lblCapacitor.Location = New System.Drawing.Point(12, 418)
        Me.lblCapacitor.Name = "lblCapacitor"
        Me.lblCapacitor.Size = New System.Drawing.Size(203, 19)
        Me.lblCapacitor.TabIndex = 963
        Me.lblCapacitor.Text = "Recommended Vin Capacitor"
        Me.lblCapacitor.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(26, 395)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(97, 15)
        Me.Label6.TabIndex = 966
        Me.Label6.Text = "Input Inductance"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(190, 395)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(23, 15)
        Me.Label7.TabIndex = 965
        Me.Label7.Text = "nH"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'nudInputInductance
        '
        Me.nudInputInductance.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudInputInductance.Location = New System.Drawing.Point(125, 393)
        Me.nudInputInductance.Maximum = New Decimal(New Integer() {3000, 0, 0, 0})
        Me.nudInputInductance.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudInputInductance.Name = "nudInputInductance"
        Me.nudInputInductance.Size = New System.Drawing.Size(63, 20)
        Me.nudInputInductance.TabIndex = 967
        Me.nudInputInductance.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudInputInductance.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'nudVinDroop
        '
        Me.nudVinDroop.DecimalPlaces = 1
        Me.nudVinDroop.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudVinDroop.Location = New System.Drawing.Point(333, 393)
        Me.nudVinDroop.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.nudVinDroop.Minimum = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudVinDroop.Name = "nudVinDroop"
        Me.nudVinDroop.Size = New System.Drawing.Size(63, 20)
        Me.nudVinDroop.TabIndex = 970
        Me.nudVinDroop.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudVinDroop.Value = New Decimal(New Integer() {4, 0, 0, 65536})
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(352, 392)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(14, 15)
        Me.Label8.TabIndex = 969
        Me.Label8.Text = "V"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(268, 395)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(63, 15)
        Me.Label11.TabIndex = 968
        Me.Label11.Text = "Vin Droop"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label20.Location = New System.Drawing.Point(398, 395)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(14, 15)
        Me.Label20.TabIndex = 973
        Me.Label20.Text = "V"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblRecommendedPhases
        '
        Me.lblRecommendedPhases.AutoSize = True
        Me.lblRecommendedPhases.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRecommendedPhases.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRecommendedPhases.Location = New System.Drawing.Point(204, 101)
        Me.lblRecommendedPhases.Name = "lblRecommendedPhases"
        Me.lblRecommendedPhases.Size = New System.Drawing.Size(144, 15)
        Me.lblRecommendedPhases.TabIndex = 975
        Me.lblRecommendedPhases.Text = "Recommended Phases : 4"
        Me.lblRecommendedPhases.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CinInductorForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(650, 597)
        Me.Controls.Add(Me.lblRecommendedPhases)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.nudVinDroop)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.nudInputInductance)
        Me.Controls.Add(Me.dgvCapacitor)
        Me.Controls.Add(Me.lblCapacitor)
        Me.Controls.Add(Me.dgvInductor)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.cboVinTopology)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.lblInductor)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.nudEfficiency)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.nudDcrTol)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.nudInductorTol)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.nudFswTol)
        Me.Controls.Add(Me.Label292)
        Me.Controls.Add(Me.Label309)
        Me.Controls.Add(Me.nudVinTOB)
        Me.Controls.Add(Me.nudShuntResistor)
        Me.Controls.Add(Me.lblSensingR2)
        Me.Controls.Add(Me.lblSensingR1)
        Me.Controls.Add(Me.lblRsense1)
        Me.Controls.Add(Me.cboIsense)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.nudPerPhase)
        Me.Controls.Add(Me.Label559)
        Me.Controls.Add(Me.Label560)
        Me.Controls.Add(Me.nudIout)
        Me.Controls.Add(Me.Label545)
        Me.Controls.Add(Me.Label551)
        Me.Controls.Add(Me.nudFsw)
        Me.Controls.Add(Me.nudVin)
        Me.Controls.Add(Me.Label535)
        Me.Controls.Add(Me.Label536)
        Me.Controls.Add(Me.Label532)
        Me.Controls.Add(Me.Label534)
        Me.Controls.Add(Me.nudLoadStep)
        Me.Controls.Add(Me.nudVout)
        Me.Controls.Add(Me.nudLoadLine)
        Me.Controls.Add(Me.Label114)
        Me.Controls.Add(Me.Label518)
        Me.Controls.Add(Me.Label523)
        Me.Controls.Add(Me.Label526)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CinInductorForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Inductor and Cin"
        CType(Me.nudIout, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudFsw, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudVin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudLoadStep, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudVout, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudLoadLine, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudPerPhase, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudShuntResistor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudVinTOB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudFswTol, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudInductorTol, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudDcrTol, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudEfficiency, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvInductor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvCapacitor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudInputInductance, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudVinDroop, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label559 As System.Windows.Forms.Label
    Friend WithEvents Label560 As System.Windows.Forms.Label
    Friend WithEvents nudIout As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label545 As System.Windows.Forms.Label
    Friend WithEvents Label551 As System.Windows.Forms.Label
    Friend WithEvents nudFsw As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudVin As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label535 As System.Windows.Forms.Label
    Friend WithEvents Label536 As System.Windows.Forms.Label
    Friend WithEvents Label532 As System.Windows.Forms.Label
    Friend WithEvents Label534 As System.Windows.Forms.Label
    Friend WithEvents nudLoadStep As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudVout As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudLoadLine As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label114 As System.Windows.Forms.Label
    Friend WithEvents Label518 As System.Windows.Forms.Label
    Friend WithEvents Label523 As System.Windows.Forms.Label
    Friend WithEvents Label526 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents nudPerPhase As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblRsense1 As System.Windows.Forms.Label
    Friend WithEvents cboIsense As System.Windows.Forms.ComboBox
    Friend WithEvents nudShuntResistor As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblSensingR2 As System.Windows.Forms.Label
    Friend WithEvents lblSensingR1 As System.Windows.Forms.Label
    Friend WithEvents Label292 As System.Windows.Forms.Label
    Friend WithEvents Label309 As System.Windows.Forms.Label
    Friend WithEvents nudVinTOB As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents nudFswTol As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents nudInductorTol As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents nudDcrTol As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents nudEfficiency As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblInductor As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cboVinTopology As System.Windows.Forms.ComboBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents dgvInductor As System.Windows.Forms.DataGridView
    Friend WithEvents dgvCapacitor As System.Windows.Forms.DataGridView
    Friend WithEvents lblCapacitor As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents nudInputInductance As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudVinDroop As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents lblRecommendedPhases As System.Windows.Forms.Label
End Class
