<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BrotherISENINSettings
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lvwRecRegValues = New System.Windows.Forms.ListView()
        Me.Register = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.RegisterAddress = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.RegisterValue = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.RegisterDecoded = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.grpDesignInputs = New System.Windows.Forms.GroupBox()
        Me.nudPhaseNum = New System.Windows.Forms.NumericUpDown()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.nudEfficiency = New System.Windows.Forms.NumericUpDown()
        Me.nudIoutMax = New System.Windows.Forms.NumericUpDown()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.nudVinMax = New System.Windows.Forms.NumericUpDown()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.nudVinMin = New System.Windows.Forms.NumericUpDown()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.nudVoutMax = New System.Windows.Forms.NumericUpDown()
        Me.cboRedundancy = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnApply = New System.Windows.Forms.Button()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.tssMessage = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.nudOutputInductance = New System.Windows.Forms.NumericUpDown()
        Me.nudIPhaseHighMargin = New System.Windows.Forms.NumericUpDown()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.nudFsw = New System.Windows.Forms.NumericUpDown()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.grpDesignInputs.SuspendLayout()
        CType(Me.nudPhaseNum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudEfficiency, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudIoutMax, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudVinMax, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudVinMin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudVoutMax, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        CType(Me.nudOutputInductance, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudIPhaseHighMargin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudFsw, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.LightBlue
        Me.GroupBox1.Controls.Add(Me.lvwRecRegValues)
        Me.GroupBox1.ForeColor = System.Drawing.Color.Blue
        Me.GroupBox1.Location = New System.Drawing.Point(12, 179)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(549, 225)
        Me.GroupBox1.TabIndex = 38
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Design Outputs"
        '
        'lvwRecRegValues
        '
        Me.lvwRecRegValues.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.Register, Me.RegisterAddress, Me.RegisterValue, Me.RegisterDecoded})
        Me.lvwRecRegValues.FullRowSelect = True
        Me.lvwRecRegValues.GridLines = True
        Me.lvwRecRegValues.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvwRecRegValues.Location = New System.Drawing.Point(8, 19)
        Me.lvwRecRegValues.Name = "lvwRecRegValues"
        Me.lvwRecRegValues.Size = New System.Drawing.Size(534, 199)
        Me.lvwRecRegValues.TabIndex = 740
        Me.lvwRecRegValues.UseCompatibleStateImageBehavior = False
        Me.lvwRecRegValues.View = System.Windows.Forms.View.Details
        '
        'Register
        '
        Me.Register.Text = "Register"
        Me.Register.Width = 134
        '
        'RegisterAddress
        '
        Me.RegisterAddress.Text = "Register Address"
        Me.RegisterAddress.Width = 113
        '
        'RegisterValue
        '
        Me.RegisterValue.Text = "Register Value"
        Me.RegisterValue.Width = 132
        '
        'RegisterDecoded
        '
        Me.RegisterDecoded.Text = "Register Decoded"
        Me.RegisterDecoded.Width = 146
        '
        'grpDesignInputs
        '
        Me.grpDesignInputs.BackColor = System.Drawing.Color.PaleGoldenrod
        Me.grpDesignInputs.Controls.Add(Me.nudIPhaseHighMargin)
        Me.grpDesignInputs.Controls.Add(Me.Label16)
        Me.grpDesignInputs.Controls.Add(Me.Label8)
        Me.grpDesignInputs.Controls.Add(Me.nudFsw)
        Me.grpDesignInputs.Controls.Add(Me.Label10)
        Me.grpDesignInputs.Controls.Add(Me.Label9)
        Me.grpDesignInputs.Controls.Add(Me.Label20)
        Me.grpDesignInputs.Controls.Add(Me.nudOutputInductance)
        Me.grpDesignInputs.Controls.Add(Me.nudPhaseNum)
        Me.grpDesignInputs.Controls.Add(Me.Label5)
        Me.grpDesignInputs.Controls.Add(Me.Label13)
        Me.grpDesignInputs.Controls.Add(Me.Label6)
        Me.grpDesignInputs.Controls.Add(Me.Label7)
        Me.grpDesignInputs.Controls.Add(Me.Label1)
        Me.grpDesignInputs.Controls.Add(Me.Label17)
        Me.grpDesignInputs.Controls.Add(Me.nudEfficiency)
        Me.grpDesignInputs.Controls.Add(Me.nudIoutMax)
        Me.grpDesignInputs.Controls.Add(Me.Label15)
        Me.grpDesignInputs.Controls.Add(Me.nudVinMax)
        Me.grpDesignInputs.Controls.Add(Me.Label12)
        Me.grpDesignInputs.Controls.Add(Me.nudVinMin)
        Me.grpDesignInputs.Controls.Add(Me.Label14)
        Me.grpDesignInputs.Controls.Add(Me.Label2)
        Me.grpDesignInputs.Controls.Add(Me.nudVoutMax)
        Me.grpDesignInputs.Controls.Add(Me.cboRedundancy)
        Me.grpDesignInputs.Controls.Add(Me.Label3)
        Me.grpDesignInputs.Controls.Add(Me.Label4)
        Me.grpDesignInputs.ForeColor = System.Drawing.Color.Blue
        Me.grpDesignInputs.Location = New System.Drawing.Point(12, 12)
        Me.grpDesignInputs.Name = "grpDesignInputs"
        Me.grpDesignInputs.Size = New System.Drawing.Size(549, 161)
        Me.grpDesignInputs.TabIndex = 37
        Me.grpDesignInputs.TabStop = False
        Me.grpDesignInputs.Text = "Design Inputs"
        '
        'nudPhaseNum
        '
        Me.nudPhaseNum.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudPhaseNum.ForeColor = System.Drawing.Color.Black
        Me.nudPhaseNum.Location = New System.Drawing.Point(126, 101)
        Me.nudPhaseNum.Name = "nudPhaseNum"
        Me.nudPhaseNum.Size = New System.Drawing.Size(63, 21)
        Me.nudPhaseNum.TabIndex = 19
        Me.nudPhaseNum.Value = New Decimal(New Integer() {8, 0, 0, 0})
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(75, 22)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(48, 15)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Vin Min"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Black
        Me.Label13.Location = New System.Drawing.Point(473, 50)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(14, 15)
        Me.Label13.TabIndex = 14
        Me.Label13.Text = "A"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(65, 76)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(58, 15)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "Efficiency"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(72, 49)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(51, 15)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "Vin Max"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(346, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(58, 15)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Vout Max"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.Black
        Me.Label17.Location = New System.Drawing.Point(189, 76)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(18, 15)
        Me.Label17.TabIndex = 24
        Me.Label17.Text = "%"
        '
        'nudEfficiency
        '
        Me.nudEfficiency.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudEfficiency.ForeColor = System.Drawing.Color.Black
        Me.nudEfficiency.Location = New System.Drawing.Point(126, 74)
        Me.nudEfficiency.Name = "nudEfficiency"
        Me.nudEfficiency.Size = New System.Drawing.Size(63, 21)
        Me.nudEfficiency.TabIndex = 23
        Me.nudEfficiency.Value = New Decimal(New Integer() {85, 0, 0, 0})
        '
        'nudIoutMax
        '
        Me.nudIoutMax.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudIoutMax.ForeColor = System.Drawing.Color.Black
        Me.nudIoutMax.Location = New System.Drawing.Point(407, 47)
        Me.nudIoutMax.Maximum = New Decimal(New Integer() {512, 0, 0, 0})
        Me.nudIoutMax.Name = "nudIoutMax"
        Me.nudIoutMax.Size = New System.Drawing.Size(63, 21)
        Me.nudIoutMax.TabIndex = 13
        Me.nudIoutMax.Value = New Decimal(New Integer() {331, 0, 0, 0})
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.Black
        Me.Label15.Location = New System.Drawing.Point(192, 50)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(14, 15)
        Me.Label15.TabIndex = 18
        Me.Label15.Text = "V"
        '
        'nudVinMax
        '
        Me.nudVinMax.DecimalPlaces = 1
        Me.nudVinMax.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudVinMax.ForeColor = System.Drawing.Color.Black
        Me.nudVinMax.Location = New System.Drawing.Point(126, 47)
        Me.nudVinMax.Name = "nudVinMax"
        Me.nudVinMax.Size = New System.Drawing.Size(63, 21)
        Me.nudVinMax.TabIndex = 17
        Me.nudVinMax.Value = New Decimal(New Integer() {132, 0, 0, 65536})
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Black
        Me.Label12.Location = New System.Drawing.Point(473, 22)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(14, 15)
        Me.Label12.TabIndex = 12
        Me.Label12.Text = "V"
        '
        'nudVinMin
        '
        Me.nudVinMin.DecimalPlaces = 1
        Me.nudVinMin.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudVinMin.ForeColor = System.Drawing.Color.Black
        Me.nudVinMin.Location = New System.Drawing.Point(126, 20)
        Me.nudVinMin.Name = "nudVinMin"
        Me.nudVinMin.Size = New System.Drawing.Size(63, 21)
        Me.nudVinMin.TabIndex = 15
        Me.nudVinMin.Value = New Decimal(New Integer() {9, 0, 0, 0})
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Black
        Me.Label14.Location = New System.Drawing.Point(192, 23)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(14, 15)
        Me.Label14.TabIndex = 16
        Me.Label14.Text = "V"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(350, 49)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(54, 15)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Iout Max"
        '
        'nudVoutMax
        '
        Me.nudVoutMax.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudVoutMax.ForeColor = System.Drawing.Color.Black
        Me.nudVoutMax.Location = New System.Drawing.Point(407, 20)
        Me.nudVoutMax.Name = "nudVoutMax"
        Me.nudVoutMax.Size = New System.Drawing.Size(63, 21)
        Me.nudVoutMax.TabIndex = 11
        Me.nudVoutMax.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'cboRedundancy
        '
        Me.cboRedundancy.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboRedundancy.ForeColor = System.Drawing.Color.Black
        Me.cboRedundancy.FormattingEnabled = True
        Me.cboRedundancy.Items.AddRange(New Object() {"1", "2"})
        Me.cboRedundancy.Location = New System.Drawing.Point(126, 128)
        Me.cboRedundancy.Name = "cboRedundancy"
        Me.cboRedundancy.Size = New System.Drawing.Size(63, 23)
        Me.cboRedundancy.TabIndex = 27
        Me.cboRedundancy.Text = "1"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(81, 103)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(42, 15)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Phase"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(47, 130)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(76, 15)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Redundancy"
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(449, 408)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 25)
        Me.btnCancel.TabIndex = 44
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(35, 406)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 25)
        Me.btnSave.TabIndex = 42
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnApply
        '
        Me.btnApply.Location = New System.Drawing.Point(242, 408)
        Me.btnApply.Name = "btnApply"
        Me.btnApply.Size = New System.Drawing.Size(75, 25)
        Me.btnApply.TabIndex = 43
        Me.btnApply.Text = "Apply"
        Me.btnApply.UseVisualStyleBackColor = True
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tssMessage, Me.ToolStripStatusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 437)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(571, 22)
        Me.StatusStrip1.TabIndex = 924
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'tssMessage
        '
        Me.tssMessage.AutoSize = False
        Me.tssMessage.Name = "tssMessage"
        Me.tssMessage.Size = New System.Drawing.Size(565, 17)
        Me.tssMessage.Text = "Ready"
        Me.tssMessage.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.AutoSize = False
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(565, 17)
        Me.ToolStripStatusLabel1.Text = "Ready"
        Me.ToolStripStatusLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(298, 103)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(106, 15)
        Me.Label9.TabIndex = 32
        Me.Label9.Text = "Output Inductance"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.Black
        Me.Label20.Location = New System.Drawing.Point(471, 104)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(23, 15)
        Me.Label20.TabIndex = 34
        Me.Label20.Text = "nH"
        '
        'nudOutputInductance
        '
        Me.nudOutputInductance.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudOutputInductance.ForeColor = System.Drawing.Color.Black
        Me.nudOutputInductance.Location = New System.Drawing.Point(407, 101)
        Me.nudOutputInductance.Maximum = New Decimal(New Integer() {2000, 0, 0, 0})
        Me.nudOutputInductance.Name = "nudOutputInductance"
        Me.nudOutputInductance.Size = New System.Drawing.Size(63, 21)
        Me.nudOutputInductance.TabIndex = 33
        Me.nudOutputInductance.Value = New Decimal(New Integer() {150, 0, 0, 0})
        '
        'nudIPhaseHighMargin
        '
        Me.nudIPhaseHighMargin.DecimalPlaces = 1
        Me.nudIPhaseHighMargin.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudIPhaseHighMargin.ForeColor = System.Drawing.Color.Black
        Me.nudIPhaseHighMargin.Location = New System.Drawing.Point(407, 128)
        Me.nudIPhaseHighMargin.Name = "nudIPhaseHighMargin"
        Me.nudIPhaseHighMargin.Size = New System.Drawing.Size(63, 21)
        Me.nudIPhaseHighMargin.TabIndex = 39
        Me.nudIPhaseHighMargin.Value = New Decimal(New Integer() {12, 0, 0, 65536})
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Black
        Me.Label16.Location = New System.Drawing.Point(471, 77)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(30, 15)
        Me.Label16.TabIndex = 38
        Me.Label16.Text = "KHz"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(284, 76)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(120, 15)
        Me.Label8.TabIndex = 35
        Me.Label8.Text = "Switching Frequency"
        '
        'nudFsw
        '
        Me.nudFsw.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudFsw.ForeColor = System.Drawing.Color.Black
        Me.nudFsw.Location = New System.Drawing.Point(407, 74)
        Me.nudFsw.Maximum = New Decimal(New Integer() {2000, 0, 0, 0})
        Me.nudFsw.Name = "nudFsw"
        Me.nudFsw.Size = New System.Drawing.Size(63, 21)
        Me.nudFsw.TabIndex = 37
        Me.nudFsw.Value = New Decimal(New Integer() {500, 0, 0, 0})
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(248, 130)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(156, 15)
        Me.Label10.TabIndex = 36
        Me.Label10.Text = "High Phase Current Margin"
        '
        'BrotherISENINSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(571, 459)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnApply)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.grpDesignInputs)
        Me.Name = "BrotherISENINSettings"
        Me.Text = "BrotherISENINSettings"
        Me.GroupBox1.ResumeLayout(False)
        Me.grpDesignInputs.ResumeLayout(False)
        Me.grpDesignInputs.PerformLayout()
        CType(Me.nudPhaseNum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudEfficiency, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudIoutMax, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudVinMax, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudVinMin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudVoutMax, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        CType(Me.nudOutputInductance, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudIPhaseHighMargin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudFsw, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lvwRecRegValues As System.Windows.Forms.ListView
    Friend WithEvents Register As System.Windows.Forms.ColumnHeader
    Friend WithEvents RegisterAddress As System.Windows.Forms.ColumnHeader
    Friend WithEvents RegisterValue As System.Windows.Forms.ColumnHeader
    Friend WithEvents RegisterDecoded As System.Windows.Forms.ColumnHeader
    Friend WithEvents grpDesignInputs As System.Windows.Forms.GroupBox
    Friend WithEvents nudPhaseNum As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents nudEfficiency As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudIoutMax As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents nudVinMax As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents nudVinMin As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents nudVoutMax As System.Windows.Forms.NumericUpDown
    Friend WithEvents cboRedundancy As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnApply As System.Windows.Forms.Button
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents tssMessage As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents nudOutputInductance As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudIPhaseHighMargin As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents nudFsw As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label10 As System.Windows.Forms.Label
End Class
