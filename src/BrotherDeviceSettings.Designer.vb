<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BrotherDeviceSettings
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
        Me.grpDesignInputs = New System.Windows.Forms.GroupBox()
        Me.nudIinOCMargin = New System.Windows.Forms.NumericUpDown()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.nudCgate = New System.Windows.Forms.NumericUpDown()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.nudCiss = New System.Windows.Forms.NumericUpDown()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.nudCrss = New System.Windows.Forms.NumericUpDown()
        Me.nudPhaseNum = New System.Windows.Forms.NumericUpDown()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.nudOringFETRdson = New System.Windows.Forms.NumericUpDown()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.nudEfficiency = New System.Windows.Forms.NumericUpDown()
        Me.nudIoutMax = New System.Windows.Forms.NumericUpDown()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.nudRsense = New System.Windows.Forms.NumericUpDown()
        Me.nudVinNom = New System.Windows.Forms.NumericUpDown()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.nudVinMin = New System.Windows.Forms.NumericUpDown()
        Me.nudVoutOVMargin = New System.Windows.Forms.NumericUpDown()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.nudVoutMax = New System.Windows.Forms.NumericUpDown()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cboRedundancy = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lvwRecRegValues = New System.Windows.Forms.ListView()
        Me.Register = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.RegisterAddress = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.RegisterValue = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.RegisterDecoded = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnApply = New System.Windows.Forms.Button()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.tssMessage = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.grpDesignInputs.SuspendLayout()
        CType(Me.nudIinOCMargin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudCgate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudCiss, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudCrss, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudPhaseNum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudOringFETRdson, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudEfficiency, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudIoutMax, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudRsense, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudVinNom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudVinMin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudVoutOVMargin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudVoutMax, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpDesignInputs
        '
        Me.grpDesignInputs.BackColor = System.Drawing.Color.PaleGoldenrod
        Me.grpDesignInputs.Controls.Add(Me.nudIinOCMargin)
        Me.grpDesignInputs.Controls.Add(Me.Label24)
        Me.grpDesignInputs.Controls.Add(Me.Label23)
        Me.grpDesignInputs.Controls.Add(Me.Label8)
        Me.grpDesignInputs.Controls.Add(Me.Label16)
        Me.grpDesignInputs.Controls.Add(Me.Label18)
        Me.grpDesignInputs.Controls.Add(Me.nudCgate)
        Me.grpDesignInputs.Controls.Add(Me.Label19)
        Me.grpDesignInputs.Controls.Add(Me.nudCiss)
        Me.grpDesignInputs.Controls.Add(Me.Label21)
        Me.grpDesignInputs.Controls.Add(Me.Label22)
        Me.grpDesignInputs.Controls.Add(Me.nudCrss)
        Me.grpDesignInputs.Controls.Add(Me.nudPhaseNum)
        Me.grpDesignInputs.Controls.Add(Me.Label9)
        Me.grpDesignInputs.Controls.Add(Me.Label5)
        Me.grpDesignInputs.Controls.Add(Me.Label13)
        Me.grpDesignInputs.Controls.Add(Me.Label6)
        Me.grpDesignInputs.Controls.Add(Me.nudOringFETRdson)
        Me.grpDesignInputs.Controls.Add(Me.Label7)
        Me.grpDesignInputs.Controls.Add(Me.Label1)
        Me.grpDesignInputs.Controls.Add(Me.Label17)
        Me.grpDesignInputs.Controls.Add(Me.Label20)
        Me.grpDesignInputs.Controls.Add(Me.nudEfficiency)
        Me.grpDesignInputs.Controls.Add(Me.nudIoutMax)
        Me.grpDesignInputs.Controls.Add(Me.Label15)
        Me.grpDesignInputs.Controls.Add(Me.nudRsense)
        Me.grpDesignInputs.Controls.Add(Me.nudVinNom)
        Me.grpDesignInputs.Controls.Add(Me.Label12)
        Me.grpDesignInputs.Controls.Add(Me.nudVinMin)
        Me.grpDesignInputs.Controls.Add(Me.nudVoutOVMargin)
        Me.grpDesignInputs.Controls.Add(Me.Label14)
        Me.grpDesignInputs.Controls.Add(Me.Label2)
        Me.grpDesignInputs.Controls.Add(Me.nudVoutMax)
        Me.grpDesignInputs.Controls.Add(Me.Label10)
        Me.grpDesignInputs.Controls.Add(Me.cboRedundancy)
        Me.grpDesignInputs.Controls.Add(Me.Label11)
        Me.grpDesignInputs.Controls.Add(Me.Label3)
        Me.grpDesignInputs.Controls.Add(Me.Label4)
        Me.grpDesignInputs.ForeColor = System.Drawing.Color.Blue
        Me.grpDesignInputs.Location = New System.Drawing.Point(8, 12)
        Me.grpDesignInputs.Name = "grpDesignInputs"
        Me.grpDesignInputs.Size = New System.Drawing.Size(549, 161)
        Me.grpDesignInputs.TabIndex = 35
        Me.grpDesignInputs.TabStop = False
        Me.grpDesignInputs.Text = "Design Inputs"
        '
        'nudIinOCMargin
        '
        Me.nudIinOCMargin.DecimalPlaces = 1
        Me.nudIinOCMargin.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudIinOCMargin.ForeColor = System.Drawing.Color.Black
        Me.nudIinOCMargin.Location = New System.Drawing.Point(449, 47)
        Me.nudIinOCMargin.Name = "nudIinOCMargin"
        Me.nudIinOCMargin.Size = New System.Drawing.Size(63, 21)
        Me.nudIinOCMargin.TabIndex = 44
        Me.nudIinOCMargin.Value = New Decimal(New Integer() {12, 0, 0, 65536})
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.Color.Black
        Me.Label24.Location = New System.Drawing.Point(362, 49)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(82, 15)
        Me.Label24.TabIndex = 43
        Me.Label24.Text = "IIn OC Margin"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.Color.Black
        Me.Label23.Location = New System.Drawing.Point(512, 103)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(27, 15)
        Me.Label23.TabIndex = 42
        Me.Label23.Text = "mΩ"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(206, 76)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(30, 15)
        Me.Label8.TabIndex = 35
        Me.Label8.Text = "Ciss"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Black
        Me.Label16.Location = New System.Drawing.Point(308, 130)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(14, 15)
        Me.Label16.TabIndex = 39
        Me.Label16.Text = "A"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.Black
        Me.Label18.Location = New System.Drawing.Point(200, 130)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(39, 15)
        Me.Label18.TabIndex = 33
        Me.Label18.Text = "Cgate"
        '
        'nudCgate
        '
        Me.nudCgate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudCgate.ForeColor = System.Drawing.Color.Black
        Me.nudCgate.Location = New System.Drawing.Point(242, 127)
        Me.nudCgate.Maximum = New Decimal(New Integer() {512, 0, 0, 0})
        Me.nudCgate.Name = "nudCgate"
        Me.nudCgate.Size = New System.Drawing.Size(63, 21)
        Me.nudCgate.TabIndex = 38
        Me.nudCgate.Value = New Decimal(New Integer() {300, 0, 0, 0})
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.Color.Black
        Me.Label19.Location = New System.Drawing.Point(308, 102)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(14, 15)
        Me.Label19.TabIndex = 37
        Me.Label19.Text = "V"
        '
        'nudCiss
        '
        Me.nudCiss.DecimalPlaces = 1
        Me.nudCiss.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudCiss.ForeColor = System.Drawing.Color.Black
        Me.nudCiss.Location = New System.Drawing.Point(242, 73)
        Me.nudCiss.Name = "nudCiss"
        Me.nudCiss.Size = New System.Drawing.Size(63, 21)
        Me.nudCiss.TabIndex = 40
        Me.nudCiss.Value = New Decimal(New Integer() {9, 0, 0, 0})
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.Black
        Me.Label21.Location = New System.Drawing.Point(308, 76)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(14, 15)
        Me.Label21.TabIndex = 41
        Me.Label21.Text = "V"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.Color.Black
        Me.Label22.Location = New System.Drawing.Point(206, 102)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(31, 15)
        Me.Label22.TabIndex = 34
        Me.Label22.Text = "Crss"
        '
        'nudCrss
        '
        Me.nudCrss.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudCrss.ForeColor = System.Drawing.Color.Black
        Me.nudCrss.Location = New System.Drawing.Point(242, 100)
        Me.nudCrss.Name = "nudCrss"
        Me.nudCrss.Size = New System.Drawing.Size(63, 21)
        Me.nudCrss.TabIndex = 36
        Me.nudCrss.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'nudPhaseNum
        '
        Me.nudPhaseNum.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudPhaseNum.ForeColor = System.Drawing.Color.Black
        Me.nudPhaseNum.Location = New System.Drawing.Point(242, 19)
        Me.nudPhaseNum.Name = "nudPhaseNum"
        Me.nudPhaseNum.Size = New System.Drawing.Size(63, 21)
        Me.nudPhaseNum.TabIndex = 19
        Me.nudPhaseNum.Value = New Decimal(New Integer() {8, 0, 0, 0})
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(30, 130)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(49, 15)
        Me.Label9.TabIndex = 8
        Me.Label9.Text = "Rsense"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(31, 21)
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
        Me.Label13.Location = New System.Drawing.Point(151, 104)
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
        Me.Label6.Location = New System.Drawing.Point(181, 48)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(58, 15)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "Efficiency"
        '
        'nudOringFETRdson
        '
        Me.nudOringFETRdson.DecimalPlaces = 1
        Me.nudOringFETRdson.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudOringFETRdson.ForeColor = System.Drawing.Color.Black
        Me.nudOringFETRdson.Location = New System.Drawing.Point(449, 101)
        Me.nudOringFETRdson.Name = "nudOringFETRdson"
        Me.nudOringFETRdson.Size = New System.Drawing.Size(63, 21)
        Me.nudOringFETRdson.TabIndex = 32
        Me.nudOringFETRdson.Value = New Decimal(New Integer() {5, 0, 0, 65536})
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(25, 49)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(54, 15)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "Vin Nom"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(21, 76)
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
        Me.Label17.Location = New System.Drawing.Point(305, 48)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(18, 15)
        Me.Label17.TabIndex = 24
        Me.Label17.Text = "%"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.Black
        Me.Label20.Location = New System.Drawing.Point(150, 131)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(27, 15)
        Me.Label20.TabIndex = 31
        Me.Label20.Text = "mΩ"
        '
        'nudEfficiency
        '
        Me.nudEfficiency.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudEfficiency.ForeColor = System.Drawing.Color.Black
        Me.nudEfficiency.Location = New System.Drawing.Point(242, 46)
        Me.nudEfficiency.Name = "nudEfficiency"
        Me.nudEfficiency.Size = New System.Drawing.Size(63, 21)
        Me.nudEfficiency.TabIndex = 23
        Me.nudEfficiency.Value = New Decimal(New Integer() {85, 0, 0, 0})
        '
        'nudIoutMax
        '
        Me.nudIoutMax.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudIoutMax.ForeColor = System.Drawing.Color.Black
        Me.nudIoutMax.Location = New System.Drawing.Point(85, 101)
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
        Me.Label15.Location = New System.Drawing.Point(151, 50)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(14, 15)
        Me.Label15.TabIndex = 18
        Me.Label15.Text = "V"
        '
        'nudRsense
        '
        Me.nudRsense.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudRsense.ForeColor = System.Drawing.Color.Black
        Me.nudRsense.Location = New System.Drawing.Point(85, 128)
        Me.nudRsense.Maximum = New Decimal(New Integer() {2000, 0, 0, 0})
        Me.nudRsense.Name = "nudRsense"
        Me.nudRsense.Size = New System.Drawing.Size(63, 21)
        Me.nudRsense.TabIndex = 30
        Me.nudRsense.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'nudVinNom
        '
        Me.nudVinNom.DecimalPlaces = 1
        Me.nudVinNom.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudVinNom.ForeColor = System.Drawing.Color.Black
        Me.nudVinNom.Location = New System.Drawing.Point(85, 47)
        Me.nudVinNom.Name = "nudVinNom"
        Me.nudVinNom.Size = New System.Drawing.Size(63, 21)
        Me.nudVinNom.TabIndex = 17
        Me.nudVinNom.Value = New Decimal(New Integer() {132, 0, 0, 65536})
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Black
        Me.Label12.Location = New System.Drawing.Point(151, 76)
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
        Me.nudVinMin.Location = New System.Drawing.Point(85, 20)
        Me.nudVinMin.Name = "nudVinMin"
        Me.nudVinMin.Size = New System.Drawing.Size(63, 21)
        Me.nudVinMin.TabIndex = 15
        Me.nudVinMin.Value = New Decimal(New Integer() {9, 0, 0, 0})
        '
        'nudVoutOVMargin
        '
        Me.nudVoutOVMargin.DecimalPlaces = 1
        Me.nudVoutOVMargin.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudVoutOVMargin.ForeColor = System.Drawing.Color.Black
        Me.nudVoutOVMargin.Location = New System.Drawing.Point(449, 74)
        Me.nudVoutOVMargin.Name = "nudVoutOVMargin"
        Me.nudVoutOVMargin.Size = New System.Drawing.Size(63, 21)
        Me.nudVoutOVMargin.TabIndex = 28
        Me.nudVoutOVMargin.Value = New Decimal(New Integer() {12, 0, 0, 65536})
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Black
        Me.Label14.Location = New System.Drawing.Point(151, 23)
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
        Me.Label2.Location = New System.Drawing.Point(25, 102)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(54, 15)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Iout Max"
        '
        'nudVoutMax
        '
        Me.nudVoutMax.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudVoutMax.ForeColor = System.Drawing.Color.Black
        Me.nudVoutMax.Location = New System.Drawing.Point(85, 74)
        Me.nudVoutMax.Name = "nudVoutMax"
        Me.nudVoutMax.Size = New System.Drawing.Size(63, 21)
        Me.nudVoutMax.TabIndex = 11
        Me.nudVoutMax.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(354, 76)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(92, 15)
        Me.Label10.TabIndex = 9
        Me.Label10.Text = "Vout OV Margin"
        '
        'cboRedundancy
        '
        Me.cboRedundancy.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboRedundancy.ForeColor = System.Drawing.Color.Black
        Me.cboRedundancy.FormattingEnabled = True
        Me.cboRedundancy.Items.AddRange(New Object() {"1", "2"})
        Me.cboRedundancy.Location = New System.Drawing.Point(449, 19)
        Me.cboRedundancy.Name = "cboRedundancy"
        Me.cboRedundancy.Size = New System.Drawing.Size(63, 23)
        Me.cboRedundancy.TabIndex = 27
        Me.cboRedundancy.Text = "1"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Black
        Me.Label11.Location = New System.Drawing.Point(342, 103)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(104, 15)
        Me.Label11.TabIndex = 10
        Me.Label11.Text = "Or'ing FET Rdson"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(194, 21)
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
        Me.Label4.Location = New System.Drawing.Point(370, 21)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(76, 15)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Redundancy"
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.LightBlue
        Me.GroupBox1.Controls.Add(Me.lvwRecRegValues)
        Me.GroupBox1.ForeColor = System.Drawing.Color.Blue
        Me.GroupBox1.Location = New System.Drawing.Point(8, 179)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(549, 225)
        Me.GroupBox1.TabIndex = 36
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Design Outputs"
        '
        'lvwRecRegValues
        '
        Me.lvwRecRegValues.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.Register, Me.RegisterAddress, Me.RegisterValue, Me.RegisterDecoded})
        Me.lvwRecRegValues.FullRowSelect = True
        Me.lvwRecRegValues.GridLines = True
        Me.lvwRecRegValues.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvwRecRegValues.Location = New System.Drawing.Point(8, 20)
        Me.lvwRecRegValues.Name = "lvwRecRegValues"
        Me.lvwRecRegValues.Size = New System.Drawing.Size(534, 198)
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
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(445, 410)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 25)
        Me.btnCancel.TabIndex = 41
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(31, 408)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 25)
        Me.btnSave.TabIndex = 39
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnApply
        '
        Me.btnApply.Location = New System.Drawing.Point(238, 410)
        Me.btnApply.Name = "btnApply"
        Me.btnApply.Size = New System.Drawing.Size(75, 25)
        Me.btnApply.TabIndex = 40
        Me.btnApply.Text = "Apply"
        Me.btnApply.UseVisualStyleBackColor = True
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tssMessage, Me.ToolStripStatusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 445)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(564, 22)
        Me.StatusStrip1.TabIndex = 923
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
        'BrotherDeviceSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(564, 467)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnApply)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.grpDesignInputs)
        Me.Name = "BrotherDeviceSettings"
        Me.Text = "Brother Device Settings"
        Me.grpDesignInputs.ResumeLayout(False)
        Me.grpDesignInputs.PerformLayout()
        CType(Me.nudIinOCMargin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudCgate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudCiss, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudCrss, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudPhaseNum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudOringFETRdson, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudEfficiency, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudIoutMax, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudRsense, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudVinNom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudVinMin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudVoutOVMargin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudVoutMax, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents grpDesignInputs As System.Windows.Forms.GroupBox
    Friend WithEvents nudPhaseNum As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents nudOringFETRdson As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents nudEfficiency As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudIoutMax As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents nudRsense As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudVinNom As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents nudVinMin As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudVoutOVMargin As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents nudVoutMax As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents cboRedundancy As System.Windows.Forms.ComboBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lvwRecRegValues As System.Windows.Forms.ListView
    Friend WithEvents Register As System.Windows.Forms.ColumnHeader
    Friend WithEvents RegisterAddress As System.Windows.Forms.ColumnHeader
    Friend WithEvents RegisterValue As System.Windows.Forms.ColumnHeader
    Friend WithEvents RegisterDecoded As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents nudCgate As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents nudCiss As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents nudCrss As System.Windows.Forms.NumericUpDown
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnApply As System.Windows.Forms.Button
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents tssMessage As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents nudIinOCMargin As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label24 As System.Windows.Forms.Label
End Class
