Partial Class SaddlebackR1DesignWizard
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SaddlebackR1DesignWizard))
        Me.btnNext = New System.Windows.Forms.Button()
        Me.btnPrevious = New System.Windows.Forms.Button()
        Me.tabDesignWizard = New System.Windows.Forms.TabControl()
        Me.tabGetStarted = New System.Windows.Forms.TabPage()
        Me.Label71 = New System.Windows.Forms.Label()
        Me.btnStartFromExistingDesign = New System.Windows.Forms.Button()
        Me.btnLoadStandardDesign = New System.Windows.Forms.Button()
        Me.btnStartNewDesign = New System.Windows.Forms.Button()
        Me.tabDesignInputs = New System.Windows.Forms.TabPage()
        Me.Label76 = New System.Windows.Forms.Label()
        Me.cboRedundancyType = New System.Windows.Forms.ComboBox()
        Me.Label74 = New System.Windows.Forms.Label()
        Me.cboRedundancyLevel = New System.Windows.Forms.ComboBox()
        Me.Label72 = New System.Windows.Forms.Label()
        Me.Label69 = New System.Windows.Forms.Label()
        Me.tabDesignInputsLoops = New System.Windows.Forms.TabControl()
        Me.tabDesignInputsLoop1 = New System.Windows.Forms.TabPage()
        Me.cboLoop1IoutOCFaultResponse = New System.Windows.Forms.ComboBox()
        Me.Label73 = New System.Windows.Forms.Label()
        Me.Label66 = New System.Windows.Forms.Label()
        Me.radLoop1VoutScale0p5 = New System.Windows.Forms.RadioButton()
        Me.radLoop1VoutScale1 = New System.Windows.Forms.RadioButton()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.nudLoop1VoutDroop = New System.Windows.Forms.NumericUpDown()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.nudLoop1Rpcb1 = New System.Windows.Forms.NumericUpDown()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.nudLoop1IoutMax = New System.Windows.Forms.NumericUpDown()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.nudLoop1Vout = New System.Windows.Forms.NumericUpDown()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.nudLoop1Phases = New System.Windows.Forms.NumericUpDown()
        Me.grpLoop1Cout4 = New System.Windows.Forms.GroupBox()
        Me.Label99 = New System.Windows.Forms.Label()
        Me.nudL1Bank4ESR = New System.Windows.Forms.NumericUpDown()
        Me.Label102 = New System.Windows.Forms.Label()
        Me.nudL1Bank4Cap = New System.Windows.Forms.NumericUpDown()
        Me.Label103 = New System.Windows.Forms.Label()
        Me.Label104 = New System.Windows.Forms.Label()
        Me.Label105 = New System.Windows.Forms.Label()
        Me.nudL1Bank4Quantity = New System.Windows.Forms.NumericUpDown()
        Me.grpLoop1Cout3 = New System.Windows.Forms.GroupBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.nudl1Bank3ESR = New System.Windows.Forms.NumericUpDown()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.nudL1Bank3Cap = New System.Windows.Forms.NumericUpDown()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.nudL1Bank3Quantity = New System.Windows.Forms.NumericUpDown()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.grpLoop1Cout2 = New System.Windows.Forms.GroupBox()
        Me.Label113 = New System.Windows.Forms.Label()
        Me.nudL1Bank2ESR = New System.Windows.Forms.NumericUpDown()
        Me.Label145 = New System.Windows.Forms.Label()
        Me.nudL1Bank2Cap = New System.Windows.Forms.NumericUpDown()
        Me.Label159 = New System.Windows.Forms.Label()
        Me.Label185 = New System.Windows.Forms.Label()
        Me.Label186 = New System.Windows.Forms.Label()
        Me.nudl1Bank2Quantity = New System.Windows.Forms.NumericUpDown()
        Me.grpLoop1Cout1 = New System.Windows.Forms.GroupBox()
        Me.Label110 = New System.Windows.Forms.Label()
        Me.Label97 = New System.Windows.Forms.Label()
        Me.nudL1Bank1ESR = New System.Windows.Forms.NumericUpDown()
        Me.Label108 = New System.Windows.Forms.Label()
        Me.nudL1Bank1Cap = New System.Windows.Forms.NumericUpDown()
        Me.Label109 = New System.Windows.Forms.Label()
        Me.Label111 = New System.Windows.Forms.Label()
        Me.nudL1Bank1Quantity = New System.Windows.Forms.NumericUpDown()
        Me.nudLoop1Fsw = New System.Windows.Forms.NumericUpDown()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.nudLoop1LoutInd = New System.Windows.Forms.NumericUpDown()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.nudLoop1LoutDCR = New System.Windows.Forms.NumericUpDown()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.nudLoop1LoutIsat = New System.Windows.Forms.NumericUpDown()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.tabDesignInputsLoop2 = New System.Windows.Forms.TabPage()
        Me.cboLoop2IoutOCFaultResponse = New System.Windows.Forms.ComboBox()
        Me.Label75 = New System.Windows.Forms.Label()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.radLoop2VoutScale0p5 = New System.Windows.Forms.RadioButton()
        Me.radLoop2VoutScale1 = New System.Windows.Forms.RadioButton()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.nudLoop2VoutDroop = New System.Windows.Forms.NumericUpDown()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.nudLoop2Rpcb1 = New System.Windows.Forms.NumericUpDown()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.nudLoop2IoutMax = New System.Windows.Forms.NumericUpDown()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.nudLoop2Vout = New System.Windows.Forms.NumericUpDown()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.nudLoop2Phases = New System.Windows.Forms.NumericUpDown()
        Me.grpLoop2Cout4 = New System.Windows.Forms.GroupBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.nudL2Bank4ESR = New System.Windows.Forms.NumericUpDown()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.nudL2Bank4Cap = New System.Windows.Forms.NumericUpDown()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.nudL2Bank4Quantity = New System.Windows.Forms.NumericUpDown()
        Me.grpLoop2Cout3 = New System.Windows.Forms.GroupBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.nudL2Bank3ESR = New System.Windows.Forms.NumericUpDown()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.nudL2Bank3Cap = New System.Windows.Forms.NumericUpDown()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.nudL2Bank3Quantity = New System.Windows.Forms.NumericUpDown()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.grpLoop2Cout2 = New System.Windows.Forms.GroupBox()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.nudL2Bank2ESR = New System.Windows.Forms.NumericUpDown()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.nudL2Bank2Cap = New System.Windows.Forms.NumericUpDown()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.nudL2Bank2Quantity = New System.Windows.Forms.NumericUpDown()
        Me.grpLoop2Cout1 = New System.Windows.Forms.GroupBox()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.nudL2Bank1ESR = New System.Windows.Forms.NumericUpDown()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.nudL2Bank1Cap = New System.Windows.Forms.NumericUpDown()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.nudL2Bank1Quantity = New System.Windows.Forms.NumericUpDown()
        Me.nudLoop2Fsw = New System.Windows.Forms.NumericUpDown()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.nudLoop2LoutInd = New System.Windows.Forms.NumericUpDown()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.nudLoop2LoutDCR = New System.Windows.Forms.NumericUpDown()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.nudLoop2LoutIsat = New System.Windows.Forms.NumericUpDown()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.Label65 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.nudVinMin = New System.Windows.Forms.NumericUpDown()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.nudVinMax = New System.Windows.Forms.NumericUpDown()
        Me.picDesignSchematics = New System.Windows.Forms.PictureBox()
        Me.tabConfigChecker = New System.Windows.Forms.TabPage()
        Me.Label68 = New System.Windows.Forms.Label()
        Me.grpConfigCheckerWarning = New System.Windows.Forms.GroupBox()
        Me.chkWarningItemCheckAll = New System.Windows.Forms.CheckBox()
        Me.lvwWarningItems = New System.Windows.Forms.ListView()
        Me.Check = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Register = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CurrentValue = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.SuggestedValue = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Explanation = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.grpConfigCheckerError = New System.Windows.Forms.GroupBox()
        Me.lvwErrorItems = New System.Windows.Forms.ListView()
        Me.clnRegsiter = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.clnCurrentValue = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.clnCorrectedValue = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.clnExplanation = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.tabDesignSummary = New System.Windows.Forms.TabPage()
        Me.Label70 = New System.Windows.Forms.Label()
        Me.tabRegList = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.lvwCommonRegDecode = New System.Windows.Forms.ListView()
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.RegisterValue = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.RegisterDecoded = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.lvwLoop1RegDecode = New System.Windows.Forms.ListView()
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader7 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader8 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.lblDesignSummaryLoop2Note = New System.Windows.Forms.Label()
        Me.lvwLoop2RegDecode = New System.Windows.Forms.ListView()
        Me.ColumnHeader9 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader10 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader11 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.btnWriteToGUI = New System.Windows.Forms.Button()
        Me.picWriteToGUIorDevice = New System.Windows.Forms.PictureBox()
        Me.picSaveToFiles = New System.Windows.Forms.PictureBox()
        Me.btnQuit = New System.Windows.Forms.Button()
        Me.tmrQuitButtonVisibility = New System.Windows.Forms.Timer(Me.components)
        Me.ttDesignWizard = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnPinoutDiagram = New System.Windows.Forms.Button()
        Me.tabDesignWizard.SuspendLayout()
        Me.tabGetStarted.SuspendLayout()
        Me.tabDesignInputs.SuspendLayout()
        Me.tabDesignInputsLoops.SuspendLayout()
        Me.tabDesignInputsLoop1.SuspendLayout()
        CType(Me.nudLoop1VoutDroop, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudLoop1Rpcb1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudLoop1IoutMax, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudLoop1Vout, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudLoop1Phases, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpLoop1Cout4.SuspendLayout()
        CType(Me.nudL1Bank4ESR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudL1Bank4Cap, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudL1Bank4Quantity, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpLoop1Cout3.SuspendLayout()
        CType(Me.nudl1Bank3ESR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudL1Bank3Cap, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudL1Bank3Quantity, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpLoop1Cout2.SuspendLayout()
        CType(Me.nudL1Bank2ESR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudL1Bank2Cap, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudl1Bank2Quantity, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpLoop1Cout1.SuspendLayout()
        CType(Me.nudL1Bank1ESR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudL1Bank1Cap, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudL1Bank1Quantity, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudLoop1Fsw, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudLoop1LoutInd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudLoop1LoutDCR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudLoop1LoutIsat, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabDesignInputsLoop2.SuspendLayout()
        CType(Me.nudLoop2VoutDroop, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudLoop2Rpcb1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudLoop2IoutMax, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudLoop2Vout, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudLoop2Phases, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpLoop2Cout4.SuspendLayout()
        CType(Me.nudL2Bank4ESR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudL2Bank4Cap, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudL2Bank4Quantity, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpLoop2Cout3.SuspendLayout()
        CType(Me.nudL2Bank3ESR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudL2Bank3Cap, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudL2Bank3Quantity, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpLoop2Cout2.SuspendLayout()
        CType(Me.nudL2Bank2ESR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudL2Bank2Cap, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudL2Bank2Quantity, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpLoop2Cout1.SuspendLayout()
        CType(Me.nudL2Bank1ESR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudL2Bank1Cap, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudL2Bank1Quantity, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudLoop2Fsw, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudLoop2LoutInd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudLoop2LoutDCR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudLoop2LoutIsat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudVinMin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudVinMax, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picDesignSchematics, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabConfigChecker.SuspendLayout()
        Me.grpConfigCheckerWarning.SuspendLayout()
        Me.grpConfigCheckerError.SuspendLayout()
        Me.tabDesignSummary.SuspendLayout()
        Me.tabRegList.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        CType(Me.picWriteToGUIorDevice, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picSaveToFiles, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnNext
        '
        Me.btnNext.Location = New System.Drawing.Point(472, 632)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(110, 34)
        Me.btnNext.TabIndex = 6
        Me.btnNext.Text = "Next"
        Me.btnNext.UseVisualStyleBackColor = True
        Me.btnNext.Visible = False
        '
        'btnPrevious
        '
        Me.btnPrevious.Location = New System.Drawing.Point(122, 632)
        Me.btnPrevious.Name = "btnPrevious"
        Me.btnPrevious.Size = New System.Drawing.Size(110, 34)
        Me.btnPrevious.TabIndex = 5
        Me.btnPrevious.Text = "Previous"
        Me.btnPrevious.UseVisualStyleBackColor = True
        Me.btnPrevious.Visible = False
        '
        'tabDesignWizard
        '
        Me.tabDesignWizard.Controls.Add(Me.tabGetStarted)
        Me.tabDesignWizard.Controls.Add(Me.tabDesignInputs)
        Me.tabDesignWizard.Controls.Add(Me.tabConfigChecker)
        Me.tabDesignWizard.Controls.Add(Me.tabDesignSummary)
        Me.tabDesignWizard.Location = New System.Drawing.Point(2, 2)
        Me.tabDesignWizard.Name = "tabDesignWizard"
        Me.tabDesignWizard.SelectedIndex = 0
        Me.tabDesignWizard.Size = New System.Drawing.Size(704, 628)
        Me.tabDesignWizard.TabIndex = 4
        '
        'tabGetStarted
        '
        Me.tabGetStarted.Controls.Add(Me.Label71)
        Me.tabGetStarted.Controls.Add(Me.btnStartFromExistingDesign)
        Me.tabGetStarted.Controls.Add(Me.btnLoadStandardDesign)
        Me.tabGetStarted.Controls.Add(Me.btnStartNewDesign)
        Me.tabGetStarted.Location = New System.Drawing.Point(4, 22)
        Me.tabGetStarted.Name = "tabGetStarted"
        Me.tabGetStarted.Padding = New System.Windows.Forms.Padding(3)
        Me.tabGetStarted.Size = New System.Drawing.Size(696, 602)
        Me.tabGetStarted.TabIndex = 0
        Me.tabGetStarted.Text = "Get Started"
        Me.tabGetStarted.UseVisualStyleBackColor = True
        '
        'Label71
        '
        Me.Label71.AutoSize = True
        Me.Label71.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label71.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label71.Location = New System.Drawing.Point(307, 84)
        Me.Label71.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(100, 22)
        Me.Label71.TabIndex = 912
        Me.Label71.Text = "Start Design"
        '
        'btnStartFromExistingDesign
        '
        Me.btnStartFromExistingDesign.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnStartFromExistingDesign.Location = New System.Drawing.Point(235, 336)
        Me.btnStartFromExistingDesign.Name = "btnStartFromExistingDesign"
        Me.btnStartFromExistingDesign.Size = New System.Drawing.Size(227, 56)
        Me.btnStartFromExistingDesign.TabIndex = 2
        Me.btnStartFromExistingDesign.Text = "Load Existing File"
        Me.btnStartFromExistingDesign.UseVisualStyleBackColor = True
        '
        'btnLoadStandardDesign
        '
        Me.btnLoadStandardDesign.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLoadStandardDesign.Location = New System.Drawing.Point(235, 242)
        Me.btnLoadStandardDesign.Name = "btnLoadStandardDesign"
        Me.btnLoadStandardDesign.Size = New System.Drawing.Size(227, 56)
        Me.btnLoadStandardDesign.TabIndex = 1
        Me.btnLoadStandardDesign.Text = "Load Standard File"
        Me.btnLoadStandardDesign.UseVisualStyleBackColor = True
        '
        'btnStartNewDesign
        '
        Me.btnStartNewDesign.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnStartNewDesign.Location = New System.Drawing.Point(235, 150)
        Me.btnStartNewDesign.Name = "btnStartNewDesign"
        Me.btnStartNewDesign.Size = New System.Drawing.Size(227, 56)
        Me.btnStartNewDesign.TabIndex = 0
        Me.btnStartNewDesign.Text = "Start New Design"
        Me.btnStartNewDesign.UseVisualStyleBackColor = True
        '
        'tabDesignInputs
        '
        Me.tabDesignInputs.BackColor = System.Drawing.Color.White
        Me.tabDesignInputs.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.tabDesignInputs.Controls.Add(Me.Label76)
        Me.tabDesignInputs.Controls.Add(Me.cboRedundancyType)
        Me.tabDesignInputs.Controls.Add(Me.Label74)
        Me.tabDesignInputs.Controls.Add(Me.cboRedundancyLevel)
        Me.tabDesignInputs.Controls.Add(Me.Label72)
        Me.tabDesignInputs.Controls.Add(Me.Label69)
        Me.tabDesignInputs.Controls.Add(Me.tabDesignInputsLoops)
        Me.tabDesignInputs.Controls.Add(Me.Label4)
        Me.tabDesignInputs.Controls.Add(Me.Label3)
        Me.tabDesignInputs.Controls.Add(Me.Label2)
        Me.tabDesignInputs.Controls.Add(Me.nudVinMin)
        Me.tabDesignInputs.Controls.Add(Me.Label1)
        Me.tabDesignInputs.Controls.Add(Me.nudVinMax)
        Me.tabDesignInputs.Controls.Add(Me.picDesignSchematics)
        Me.tabDesignInputs.Location = New System.Drawing.Point(4, 22)
        Me.tabDesignInputs.Name = "tabDesignInputs"
        Me.tabDesignInputs.Padding = New System.Windows.Forms.Padding(3)
        Me.tabDesignInputs.Size = New System.Drawing.Size(696, 602)
        Me.tabDesignInputs.TabIndex = 1
        Me.tabDesignInputs.Text = "Design Inputs"
        '
        'Label76
        '
        Me.Label76.AutoSize = True
        Me.Label76.Location = New System.Drawing.Point(402, 25)
        Me.Label76.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(290, 13)
        Me.Label76.TabIndex = 916
        Me.Label76.Text = "Note: If there are additional questions, please contact FAEs."
        '
        'cboRedundancyType
        '
        Me.cboRedundancyType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboRedundancyType.FormattingEnabled = True
        Me.cboRedundancyType.Items.AddRange(New Object() {"Single Controller", "Multi Controller"})
        Me.cboRedundancyType.Location = New System.Drawing.Point(575, 322)
        Me.cboRedundancyType.Margin = New System.Windows.Forms.Padding(2)
        Me.cboRedundancyType.Name = "cboRedundancyType"
        Me.cboRedundancyType.Size = New System.Drawing.Size(115, 23)
        Me.cboRedundancyType.TabIndex = 915
        Me.cboRedundancyType.Text = "Single Controller"
        '
        'Label74
        '
        Me.Label74.AutoSize = True
        Me.Label74.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label74.Location = New System.Drawing.Point(465, 325)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(105, 15)
        Me.Label74.TabIndex = 914
        Me.Label74.Text = "Redundancy Type"
        '
        'cboRedundancyLevel
        '
        Me.cboRedundancyLevel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboRedundancyLevel.FormattingEnabled = True
        Me.cboRedundancyLevel.Items.AddRange(New Object() {"0", "1", "2"})
        Me.cboRedundancyLevel.Location = New System.Drawing.Point(405, 322)
        Me.cboRedundancyLevel.Margin = New System.Windows.Forms.Padding(2)
        Me.cboRedundancyLevel.Name = "cboRedundancyLevel"
        Me.cboRedundancyLevel.Size = New System.Drawing.Size(36, 23)
        Me.cboRedundancyLevel.TabIndex = 913
        Me.cboRedundancyLevel.Text = "2"
        '
        'Label72
        '
        Me.Label72.AutoSize = True
        Me.Label72.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label72.Location = New System.Drawing.Point(276, 325)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(127, 15)
        Me.Label72.TabIndex = 912
        Me.Label72.Text = "Redundancy Level - R"
        '
        'Label69
        '
        Me.Label69.AutoSize = True
        Me.Label69.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label69.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label69.Location = New System.Drawing.Point(288, 10)
        Me.Label69.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(110, 22)
        Me.Label69.TabIndex = 911
        Me.Label69.Text = "Design Inputs"
        '
        'tabDesignInputsLoops
        '
        Me.tabDesignInputsLoops.Controls.Add(Me.tabDesignInputsLoop1)
        Me.tabDesignInputsLoops.Controls.Add(Me.tabDesignInputsLoop2)
        Me.tabDesignInputsLoops.Location = New System.Drawing.Point(6, 344)
        Me.tabDesignInputsLoops.Name = "tabDesignInputsLoops"
        Me.tabDesignInputsLoops.SelectedIndex = 0
        Me.tabDesignInputsLoops.Size = New System.Drawing.Size(684, 255)
        Me.tabDesignInputsLoops.TabIndex = 568
        '
        'tabDesignInputsLoop1
        '
        Me.tabDesignInputsLoop1.Controls.Add(Me.cboLoop1IoutOCFaultResponse)
        Me.tabDesignInputsLoop1.Controls.Add(Me.Label73)
        Me.tabDesignInputsLoop1.Controls.Add(Me.Label66)
        Me.tabDesignInputsLoop1.Controls.Add(Me.radLoop1VoutScale0p5)
        Me.tabDesignInputsLoop1.Controls.Add(Me.radLoop1VoutScale1)
        Me.tabDesignInputsLoop1.Controls.Add(Me.Label36)
        Me.tabDesignInputsLoop1.Controls.Add(Me.Label37)
        Me.tabDesignInputsLoop1.Controls.Add(Me.nudLoop1VoutDroop)
        Me.tabDesignInputsLoop1.Controls.Add(Me.Label34)
        Me.tabDesignInputsLoop1.Controls.Add(Me.Label35)
        Me.tabDesignInputsLoop1.Controls.Add(Me.nudLoop1Rpcb1)
        Me.tabDesignInputsLoop1.Controls.Add(Me.Label6)
        Me.tabDesignInputsLoop1.Controls.Add(Me.nudLoop1IoutMax)
        Me.tabDesignInputsLoop1.Controls.Add(Me.Label32)
        Me.tabDesignInputsLoop1.Controls.Add(Me.Label33)
        Me.tabDesignInputsLoop1.Controls.Add(Me.nudLoop1Vout)
        Me.tabDesignInputsLoop1.Controls.Add(Me.Label25)
        Me.tabDesignInputsLoop1.Controls.Add(Me.Label27)
        Me.tabDesignInputsLoop1.Controls.Add(Me.nudLoop1Phases)
        Me.tabDesignInputsLoop1.Controls.Add(Me.grpLoop1Cout4)
        Me.tabDesignInputsLoop1.Controls.Add(Me.grpLoop1Cout3)
        Me.tabDesignInputsLoop1.Controls.Add(Me.Label8)
        Me.tabDesignInputsLoop1.Controls.Add(Me.grpLoop1Cout2)
        Me.tabDesignInputsLoop1.Controls.Add(Me.grpLoop1Cout1)
        Me.tabDesignInputsLoop1.Controls.Add(Me.nudLoop1Fsw)
        Me.tabDesignInputsLoop1.Controls.Add(Me.Label7)
        Me.tabDesignInputsLoop1.Controls.Add(Me.Label5)
        Me.tabDesignInputsLoop1.Controls.Add(Me.nudLoop1LoutInd)
        Me.tabDesignInputsLoop1.Controls.Add(Me.Label16)
        Me.tabDesignInputsLoop1.Controls.Add(Me.nudLoop1LoutDCR)
        Me.tabDesignInputsLoop1.Controls.Add(Me.Label15)
        Me.tabDesignInputsLoop1.Controls.Add(Me.Label14)
        Me.tabDesignInputsLoop1.Controls.Add(Me.Label13)
        Me.tabDesignInputsLoop1.Controls.Add(Me.nudLoop1LoutIsat)
        Me.tabDesignInputsLoop1.Controls.Add(Me.Label17)
        Me.tabDesignInputsLoop1.Controls.Add(Me.Label18)
        Me.tabDesignInputsLoop1.Location = New System.Drawing.Point(4, 22)
        Me.tabDesignInputsLoop1.Name = "tabDesignInputsLoop1"
        Me.tabDesignInputsLoop1.Padding = New System.Windows.Forms.Padding(3)
        Me.tabDesignInputsLoop1.Size = New System.Drawing.Size(676, 229)
        Me.tabDesignInputsLoop1.TabIndex = 0
        Me.tabDesignInputsLoop1.Text = "Loop 1"
        Me.tabDesignInputsLoop1.UseVisualStyleBackColor = True
        '
        'cboLoop1IoutOCFaultResponse
        '
        Me.cboLoop1IoutOCFaultResponse.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboLoop1IoutOCFaultResponse.FormattingEnabled = True
        Me.cboLoop1IoutOCFaultResponse.Items.AddRange(New Object() {"Shutdown, no retry", "Retry 6 times then latch off", "Retry indefinitely"})
        Me.cboLoop1IoutOCFaultResponse.Location = New System.Drawing.Point(146, 164)
        Me.cboLoop1IoutOCFaultResponse.Margin = New System.Windows.Forms.Padding(2)
        Me.cboLoop1IoutOCFaultResponse.Name = "cboLoop1IoutOCFaultResponse"
        Me.cboLoop1IoutOCFaultResponse.Size = New System.Drawing.Size(179, 23)
        Me.cboLoop1IoutOCFaultResponse.TabIndex = 915
        Me.cboLoop1IoutOCFaultResponse.Text = "Shutdown, no retry"
        '
        'Label73
        '
        Me.Label73.AutoSize = True
        Me.Label73.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label73.Location = New System.Drawing.Point(27, 167)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(114, 15)
        Me.Label73.TabIndex = 914
        Me.Label73.Text = "IOUT OC Response"
        '
        'Label66
        '
        Me.Label66.AutoSize = True
        Me.Label66.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label66.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label66.Location = New System.Drawing.Point(326, 65)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(28, 15)
        Me.Label66.TabIndex = 585
        Me.Label66.Text = "mΩ"
        Me.Label66.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'radLoop1VoutScale0p5
        '
        Me.radLoop1VoutScale0p5.AutoSize = True
        Me.radLoop1VoutScale0p5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radLoop1VoutScale0p5.Location = New System.Drawing.Point(307, 141)
        Me.radLoop1VoutScale0p5.Name = "radLoop1VoutScale0p5"
        Me.radLoop1VoutScale0p5.Size = New System.Drawing.Size(42, 19)
        Me.radLoop1VoutScale0p5.TabIndex = 584
        Me.radLoop1VoutScale0p5.Text = "0.5"
        Me.radLoop1VoutScale0p5.UseVisualStyleBackColor = True
        '
        'radLoop1VoutScale1
        '
        Me.radLoop1VoutScale1.AutoSize = True
        Me.radLoop1VoutScale1.Checked = True
        Me.radLoop1VoutScale1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radLoop1VoutScale1.Location = New System.Drawing.Point(270, 141)
        Me.radLoop1VoutScale1.Name = "radLoop1VoutScale1"
        Me.radLoop1VoutScale1.Size = New System.Drawing.Size(32, 19)
        Me.radLoop1VoutScale1.TabIndex = 583
        Me.radLoop1VoutScale1.TabStop = True
        Me.radLoop1VoutScale1.Text = "1"
        Me.radLoop1VoutScale1.UseVisualStyleBackColor = True
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.Location = New System.Drawing.Point(198, 140)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(65, 15)
        Me.Label36.TabIndex = 582
        Me.Label36.Text = "Vout Scale"
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label37.Location = New System.Drawing.Point(137, 84)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(28, 15)
        Me.Label37.TabIndex = 581
        Me.Label37.Text = "mΩ"
        Me.Label37.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nudLoop1VoutDroop
        '
        Me.nudLoop1VoutDroop.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudLoop1VoutDroop.Location = New System.Drawing.Point(83, 84)
        Me.nudLoop1VoutDroop.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.nudLoop1VoutDroop.Name = "nudLoop1VoutDroop"
        Me.nudLoop1VoutDroop.Size = New System.Drawing.Size(55, 21)
        Me.nudLoop1VoutDroop.TabIndex = 578
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.Location = New System.Drawing.Point(16, 84)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(68, 15)
        Me.Label34.TabIndex = 579
        Me.Label34.Text = "Vout Droop"
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label35.Location = New System.Drawing.Point(326, 115)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(28, 15)
        Me.Label35.TabIndex = 577
        Me.Label35.Text = "mΩ"
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nudLoop1Rpcb1
        '
        Me.nudLoop1Rpcb1.DecimalPlaces = 2
        Me.nudLoop1Rpcb1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudLoop1Rpcb1.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudLoop1Rpcb1.Location = New System.Drawing.Point(270, 113)
        Me.nudLoop1Rpcb1.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.nudLoop1Rpcb1.Name = "nudLoop1Rpcb1"
        Me.nudLoop1Rpcb1.Size = New System.Drawing.Size(55, 21)
        Me.nudLoop1Rpcb1.TabIndex = 574
        Me.nudLoop1Rpcb1.Value = New Decimal(New Integer() {3, 0, 0, 65536})
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(219, 115)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(43, 15)
        Me.Label6.TabIndex = 575
        Me.Label6.Text = "Rpcb1"
        '
        'nudLoop1IoutMax
        '
        Me.nudLoop1IoutMax.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudLoop1IoutMax.Location = New System.Drawing.Point(83, 110)
        Me.nudLoop1IoutMax.Maximum = New Decimal(New Integer() {511, 0, 0, 0})
        Me.nudLoop1IoutMax.Name = "nudLoop1IoutMax"
        Me.nudLoop1IoutMax.Size = New System.Drawing.Size(55, 21)
        Me.nudLoop1IoutMax.TabIndex = 571
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.Location = New System.Drawing.Point(25, 111)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(61, 15)
        Me.Label32.TabIndex = 572
        Me.Label32.Text = "Iout1 Max"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.Location = New System.Drawing.Point(137, 112)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(14, 15)
        Me.Label33.TabIndex = 573
        Me.Label33.Text = "A"
        '
        'nudLoop1Vout
        '
        Me.nudLoop1Vout.DecimalPlaces = 1
        Me.nudLoop1Vout.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudLoop1Vout.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudLoop1Vout.Location = New System.Drawing.Point(83, 136)
        Me.nudLoop1Vout.Name = "nudLoop1Vout"
        Me.nudLoop1Vout.Size = New System.Drawing.Size(55, 21)
        Me.nudLoop1Vout.TabIndex = 568
        Me.nudLoop1Vout.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(44, 138)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(38, 15)
        Me.Label25.TabIndex = 569
        Me.Label25.Text = "Vout1"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(137, 138)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(14, 15)
        Me.Label27.TabIndex = 570
        Me.Label27.Text = "V"
        '
        'nudLoop1Phases
        '
        Me.nudLoop1Phases.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudLoop1Phases.Location = New System.Drawing.Point(83, 35)
        Me.nudLoop1Phases.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudLoop1Phases.Name = "nudLoop1Phases"
        Me.nudLoop1Phases.Size = New System.Drawing.Size(55, 21)
        Me.nudLoop1Phases.TabIndex = 8
        Me.nudLoop1Phases.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'grpLoop1Cout4
        '
        Me.grpLoop1Cout4.Controls.Add(Me.Label99)
        Me.grpLoop1Cout4.Controls.Add(Me.nudL1Bank4ESR)
        Me.grpLoop1Cout4.Controls.Add(Me.Label102)
        Me.grpLoop1Cout4.Controls.Add(Me.nudL1Bank4Cap)
        Me.grpLoop1Cout4.Controls.Add(Me.Label103)
        Me.grpLoop1Cout4.Controls.Add(Me.Label104)
        Me.grpLoop1Cout4.Controls.Add(Me.Label105)
        Me.grpLoop1Cout4.Controls.Add(Me.nudL1Bank4Quantity)
        Me.grpLoop1Cout4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpLoop1Cout4.Location = New System.Drawing.Point(517, 118)
        Me.grpLoop1Cout4.Name = "grpLoop1Cout4"
        Me.grpLoop1Cout4.Size = New System.Drawing.Size(145, 102)
        Me.grpLoop1Cout4.TabIndex = 564
        Me.grpLoop1Cout4.TabStop = False
        Me.grpLoop1Cout4.Text = "Co4_1"
        '
        'Label99
        '
        Me.Label99.AutoSize = True
        Me.Label99.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label99.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label99.Location = New System.Drawing.Point(115, 50)
        Me.Label99.Name = "Label99"
        Me.Label99.Size = New System.Drawing.Size(28, 15)
        Me.Label99.TabIndex = 287
        Me.Label99.Text = "mΩ"
        Me.Label99.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nudL1Bank4ESR
        '
        Me.nudL1Bank4ESR.AllowDrop = True
        Me.nudL1Bank4ESR.DecimalPlaces = 1
        Me.nudL1Bank4ESR.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudL1Bank4ESR.Location = New System.Drawing.Point(58, 48)
        Me.nudL1Bank4ESR.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.nudL1Bank4ESR.Minimum = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudL1Bank4ESR.Name = "nudL1Bank4ESR"
        Me.nudL1Bank4ESR.Size = New System.Drawing.Size(55, 21)
        Me.nudL1Bank4ESR.TabIndex = 286
        Me.nudL1Bank4ESR.Tag = ""
        Me.nudL1Bank4ESR.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudL1Bank4ESR.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'Label102
        '
        Me.Label102.AutoSize = True
        Me.Label102.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label102.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label102.Location = New System.Drawing.Point(24, 50)
        Me.Label102.Name = "Label102"
        Me.Label102.Size = New System.Drawing.Size(32, 15)
        Me.Label102.TabIndex = 284
        Me.Label102.Text = "ESR"
        Me.Label102.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nudL1Bank4Cap
        '
        Me.nudL1Bank4Cap.AllowDrop = True
        Me.nudL1Bank4Cap.BackColor = System.Drawing.Color.White
        Me.nudL1Bank4Cap.Location = New System.Drawing.Point(58, 22)
        Me.nudL1Bank4Cap.Maximum = New Decimal(New Integer() {3300, 0, 0, 0})
        Me.nudL1Bank4Cap.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudL1Bank4Cap.Name = "nudL1Bank4Cap"
        Me.nudL1Bank4Cap.Size = New System.Drawing.Size(55, 21)
        Me.nudL1Bank4Cap.TabIndex = 283
        Me.nudL1Bank4Cap.Tag = ""
        Me.nudL1Bank4Cap.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudL1Bank4Cap.Value = New Decimal(New Integer() {22, 0, 0, 0})
        '
        'Label103
        '
        Me.Label103.AutoSize = True
        Me.Label103.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label103.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label103.Location = New System.Drawing.Point(5, 76)
        Me.Label103.Name = "Label103"
        Me.Label103.Size = New System.Drawing.Size(51, 15)
        Me.Label103.TabIndex = 282
        Me.Label103.Text = "Quantity"
        Me.Label103.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label104
        '
        Me.Label104.AutoSize = True
        Me.Label104.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label104.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label104.Location = New System.Drawing.Point(115, 24)
        Me.Label104.Name = "Label104"
        Me.Label104.Size = New System.Drawing.Size(21, 15)
        Me.Label104.TabIndex = 281
        Me.Label104.Text = "µF"
        Me.Label104.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label105
        '
        Me.Label105.AutoSize = True
        Me.Label105.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label105.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label105.Location = New System.Drawing.Point(18, 24)
        Me.Label105.Name = "Label105"
        Me.Label105.Size = New System.Drawing.Size(38, 15)
        Me.Label105.TabIndex = 280
        Me.Label105.Text = "Value"
        Me.Label105.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nudL1Bank4Quantity
        '
        Me.nudL1Bank4Quantity.AllowDrop = True
        Me.nudL1Bank4Quantity.Location = New System.Drawing.Point(58, 74)
        Me.nudL1Bank4Quantity.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.nudL1Bank4Quantity.Name = "nudL1Bank4Quantity"
        Me.nudL1Bank4Quantity.Size = New System.Drawing.Size(55, 21)
        Me.nudL1Bank4Quantity.TabIndex = 279
        Me.nudL1Bank4Quantity.Tag = ""
        Me.nudL1Bank4Quantity.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'grpLoop1Cout3
        '
        Me.grpLoop1Cout3.Controls.Add(Me.Label26)
        Me.grpLoop1Cout3.Controls.Add(Me.nudl1Bank3ESR)
        Me.grpLoop1Cout3.Controls.Add(Me.Label28)
        Me.grpLoop1Cout3.Controls.Add(Me.nudL1Bank3Cap)
        Me.grpLoop1Cout3.Controls.Add(Me.Label29)
        Me.grpLoop1Cout3.Controls.Add(Me.Label30)
        Me.grpLoop1Cout3.Controls.Add(Me.Label31)
        Me.grpLoop1Cout3.Controls.Add(Me.nudL1Bank3Quantity)
        Me.grpLoop1Cout3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpLoop1Cout3.Location = New System.Drawing.Point(368, 118)
        Me.grpLoop1Cout3.Name = "grpLoop1Cout3"
        Me.grpLoop1Cout3.Size = New System.Drawing.Size(145, 102)
        Me.grpLoop1Cout3.TabIndex = 567
        Me.grpLoop1Cout3.TabStop = False
        Me.grpLoop1Cout3.Text = "Co3_1"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label26.Location = New System.Drawing.Point(115, 50)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(28, 15)
        Me.Label26.TabIndex = 287
        Me.Label26.Text = "mΩ"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nudl1Bank3ESR
        '
        Me.nudl1Bank3ESR.AllowDrop = True
        Me.nudl1Bank3ESR.DecimalPlaces = 1
        Me.nudl1Bank3ESR.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudl1Bank3ESR.Location = New System.Drawing.Point(58, 48)
        Me.nudl1Bank3ESR.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.nudl1Bank3ESR.Minimum = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudl1Bank3ESR.Name = "nudl1Bank3ESR"
        Me.nudl1Bank3ESR.Size = New System.Drawing.Size(55, 21)
        Me.nudl1Bank3ESR.TabIndex = 286
        Me.nudl1Bank3ESR.Tag = ""
        Me.nudl1Bank3ESR.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudl1Bank3ESR.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label28.Location = New System.Drawing.Point(24, 50)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(32, 15)
        Me.Label28.TabIndex = 284
        Me.Label28.Text = "ESR"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nudL1Bank3Cap
        '
        Me.nudL1Bank3Cap.AllowDrop = True
        Me.nudL1Bank3Cap.BackColor = System.Drawing.Color.White
        Me.nudL1Bank3Cap.Location = New System.Drawing.Point(58, 22)
        Me.nudL1Bank3Cap.Maximum = New Decimal(New Integer() {3300, 0, 0, 0})
        Me.nudL1Bank3Cap.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudL1Bank3Cap.Name = "nudL1Bank3Cap"
        Me.nudL1Bank3Cap.Size = New System.Drawing.Size(55, 21)
        Me.nudL1Bank3Cap.TabIndex = 283
        Me.nudL1Bank3Cap.Tag = ""
        Me.nudL1Bank3Cap.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudL1Bank3Cap.Value = New Decimal(New Integer() {22, 0, 0, 0})
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label29.Location = New System.Drawing.Point(5, 75)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(51, 15)
        Me.Label29.TabIndex = 282
        Me.Label29.Text = "Quantity"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label30.Location = New System.Drawing.Point(115, 24)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(21, 15)
        Me.Label30.TabIndex = 281
        Me.Label30.Text = "µF"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label31.Location = New System.Drawing.Point(18, 24)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(38, 15)
        Me.Label31.TabIndex = 280
        Me.Label31.Text = "Value"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nudL1Bank3Quantity
        '
        Me.nudL1Bank3Quantity.AllowDrop = True
        Me.nudL1Bank3Quantity.Location = New System.Drawing.Point(58, 73)
        Me.nudL1Bank3Quantity.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.nudL1Bank3Quantity.Name = "nudL1Bank3Quantity"
        Me.nudL1Bank3Quantity.Size = New System.Drawing.Size(55, 21)
        Me.nudL1Bank3Quantity.TabIndex = 279
        Me.nudL1Bank3Quantity.Tag = ""
        Me.nudL1Bank3Quantity.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(35, 37)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(48, 15)
        Me.Label8.TabIndex = 9
        Me.Label8.Text = "Phases"
        '
        'grpLoop1Cout2
        '
        Me.grpLoop1Cout2.Controls.Add(Me.Label113)
        Me.grpLoop1Cout2.Controls.Add(Me.nudL1Bank2ESR)
        Me.grpLoop1Cout2.Controls.Add(Me.Label145)
        Me.grpLoop1Cout2.Controls.Add(Me.nudL1Bank2Cap)
        Me.grpLoop1Cout2.Controls.Add(Me.Label159)
        Me.grpLoop1Cout2.Controls.Add(Me.Label185)
        Me.grpLoop1Cout2.Controls.Add(Me.Label186)
        Me.grpLoop1Cout2.Controls.Add(Me.nudl1Bank2Quantity)
        Me.grpLoop1Cout2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpLoop1Cout2.Location = New System.Drawing.Point(517, 8)
        Me.grpLoop1Cout2.Name = "grpLoop1Cout2"
        Me.grpLoop1Cout2.Size = New System.Drawing.Size(145, 104)
        Me.grpLoop1Cout2.TabIndex = 566
        Me.grpLoop1Cout2.TabStop = False
        Me.grpLoop1Cout2.Text = "Co2_1"
        '
        'Label113
        '
        Me.Label113.AutoSize = True
        Me.Label113.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label113.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label113.Location = New System.Drawing.Point(115, 50)
        Me.Label113.Name = "Label113"
        Me.Label113.Size = New System.Drawing.Size(28, 15)
        Me.Label113.TabIndex = 287
        Me.Label113.Text = "mΩ"
        Me.Label113.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nudL1Bank2ESR
        '
        Me.nudL1Bank2ESR.AllowDrop = True
        Me.nudL1Bank2ESR.DecimalPlaces = 1
        Me.nudL1Bank2ESR.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudL1Bank2ESR.Location = New System.Drawing.Point(58, 48)
        Me.nudL1Bank2ESR.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.nudL1Bank2ESR.Minimum = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudL1Bank2ESR.Name = "nudL1Bank2ESR"
        Me.nudL1Bank2ESR.Size = New System.Drawing.Size(55, 21)
        Me.nudL1Bank2ESR.TabIndex = 286
        Me.nudL1Bank2ESR.Tag = ""
        Me.nudL1Bank2ESR.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudL1Bank2ESR.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'Label145
        '
        Me.Label145.AutoSize = True
        Me.Label145.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label145.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label145.Location = New System.Drawing.Point(24, 50)
        Me.Label145.Name = "Label145"
        Me.Label145.Size = New System.Drawing.Size(32, 15)
        Me.Label145.TabIndex = 284
        Me.Label145.Text = "ESR"
        Me.Label145.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nudL1Bank2Cap
        '
        Me.nudL1Bank2Cap.AllowDrop = True
        Me.nudL1Bank2Cap.BackColor = System.Drawing.Color.White
        Me.nudL1Bank2Cap.Location = New System.Drawing.Point(58, 22)
        Me.nudL1Bank2Cap.Maximum = New Decimal(New Integer() {3300, 0, 0, 0})
        Me.nudL1Bank2Cap.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudL1Bank2Cap.Name = "nudL1Bank2Cap"
        Me.nudL1Bank2Cap.Size = New System.Drawing.Size(55, 21)
        Me.nudL1Bank2Cap.TabIndex = 283
        Me.nudL1Bank2Cap.Tag = ""
        Me.nudL1Bank2Cap.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudL1Bank2Cap.Value = New Decimal(New Integer() {22, 0, 0, 0})
        '
        'Label159
        '
        Me.Label159.AutoSize = True
        Me.Label159.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label159.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label159.Location = New System.Drawing.Point(5, 76)
        Me.Label159.Name = "Label159"
        Me.Label159.Size = New System.Drawing.Size(51, 15)
        Me.Label159.TabIndex = 282
        Me.Label159.Text = "Quantity"
        Me.Label159.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label185
        '
        Me.Label185.AutoSize = True
        Me.Label185.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label185.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label185.Location = New System.Drawing.Point(115, 24)
        Me.Label185.Name = "Label185"
        Me.Label185.Size = New System.Drawing.Size(21, 15)
        Me.Label185.TabIndex = 281
        Me.Label185.Text = "µF"
        Me.Label185.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label186
        '
        Me.Label186.AutoSize = True
        Me.Label186.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label186.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label186.Location = New System.Drawing.Point(18, 24)
        Me.Label186.Name = "Label186"
        Me.Label186.Size = New System.Drawing.Size(38, 15)
        Me.Label186.TabIndex = 280
        Me.Label186.Text = "Value"
        Me.Label186.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nudl1Bank2Quantity
        '
        Me.nudl1Bank2Quantity.AllowDrop = True
        Me.nudl1Bank2Quantity.Location = New System.Drawing.Point(58, 74)
        Me.nudl1Bank2Quantity.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.nudl1Bank2Quantity.Name = "nudl1Bank2Quantity"
        Me.nudl1Bank2Quantity.Size = New System.Drawing.Size(55, 21)
        Me.nudl1Bank2Quantity.TabIndex = 279
        Me.nudl1Bank2Quantity.Tag = ""
        Me.nudl1Bank2Quantity.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudl1Bank2Quantity.Value = New Decimal(New Integer() {24, 0, 0, 0})
        '
        'grpLoop1Cout1
        '
        Me.grpLoop1Cout1.Controls.Add(Me.Label110)
        Me.grpLoop1Cout1.Controls.Add(Me.Label97)
        Me.grpLoop1Cout1.Controls.Add(Me.nudL1Bank1ESR)
        Me.grpLoop1Cout1.Controls.Add(Me.Label108)
        Me.grpLoop1Cout1.Controls.Add(Me.nudL1Bank1Cap)
        Me.grpLoop1Cout1.Controls.Add(Me.Label109)
        Me.grpLoop1Cout1.Controls.Add(Me.Label111)
        Me.grpLoop1Cout1.Controls.Add(Me.nudL1Bank1Quantity)
        Me.grpLoop1Cout1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpLoop1Cout1.Location = New System.Drawing.Point(368, 9)
        Me.grpLoop1Cout1.Name = "grpLoop1Cout1"
        Me.grpLoop1Cout1.Size = New System.Drawing.Size(145, 104)
        Me.grpLoop1Cout1.TabIndex = 565
        Me.grpLoop1Cout1.TabStop = False
        Me.grpLoop1Cout1.Text = "Co1_1"
        '
        'Label110
        '
        Me.Label110.AutoSize = True
        Me.Label110.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label110.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label110.Location = New System.Drawing.Point(113, 24)
        Me.Label110.Name = "Label110"
        Me.Label110.Size = New System.Drawing.Size(21, 15)
        Me.Label110.TabIndex = 289
        Me.Label110.Text = "µF"
        Me.Label110.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label97
        '
        Me.Label97.AutoSize = True
        Me.Label97.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label97.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label97.Location = New System.Drawing.Point(113, 50)
        Me.Label97.Name = "Label97"
        Me.Label97.Size = New System.Drawing.Size(28, 15)
        Me.Label97.TabIndex = 288
        Me.Label97.Text = "mΩ"
        Me.Label97.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nudL1Bank1ESR
        '
        Me.nudL1Bank1ESR.AllowDrop = True
        Me.nudL1Bank1ESR.DecimalPlaces = 1
        Me.nudL1Bank1ESR.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudL1Bank1ESR.Location = New System.Drawing.Point(56, 48)
        Me.nudL1Bank1ESR.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.nudL1Bank1ESR.Name = "nudL1Bank1ESR"
        Me.nudL1Bank1ESR.Size = New System.Drawing.Size(55, 21)
        Me.nudL1Bank1ESR.TabIndex = 275
        Me.nudL1Bank1ESR.Tag = ""
        Me.nudL1Bank1ESR.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudL1Bank1ESR.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'Label108
        '
        Me.Label108.AutoSize = True
        Me.Label108.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label108.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label108.Location = New System.Drawing.Point(22, 50)
        Me.Label108.Name = "Label108"
        Me.Label108.Size = New System.Drawing.Size(32, 15)
        Me.Label108.TabIndex = 273
        Me.Label108.Text = "ESR"
        Me.Label108.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nudL1Bank1Cap
        '
        Me.nudL1Bank1Cap.AllowDrop = True
        Me.nudL1Bank1Cap.BackColor = System.Drawing.Color.White
        Me.nudL1Bank1Cap.Location = New System.Drawing.Point(56, 22)
        Me.nudL1Bank1Cap.Maximum = New Decimal(New Integer() {3300, 0, 0, 0})
        Me.nudL1Bank1Cap.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudL1Bank1Cap.Name = "nudL1Bank1Cap"
        Me.nudL1Bank1Cap.Size = New System.Drawing.Size(55, 21)
        Me.nudL1Bank1Cap.TabIndex = 272
        Me.nudL1Bank1Cap.Tag = ""
        Me.nudL1Bank1Cap.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudL1Bank1Cap.Value = New Decimal(New Integer() {22, 0, 0, 0})
        '
        'Label109
        '
        Me.Label109.AutoSize = True
        Me.Label109.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label109.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label109.Location = New System.Drawing.Point(3, 78)
        Me.Label109.Name = "Label109"
        Me.Label109.Size = New System.Drawing.Size(51, 15)
        Me.Label109.TabIndex = 271
        Me.Label109.Text = "Quantity"
        Me.Label109.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label111
        '
        Me.Label111.AutoSize = True
        Me.Label111.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label111.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label111.Location = New System.Drawing.Point(16, 24)
        Me.Label111.Name = "Label111"
        Me.Label111.Size = New System.Drawing.Size(38, 15)
        Me.Label111.TabIndex = 268
        Me.Label111.Text = "Value"
        Me.Label111.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nudL1Bank1Quantity
        '
        Me.nudL1Bank1Quantity.AllowDrop = True
        Me.nudL1Bank1Quantity.Location = New System.Drawing.Point(56, 76)
        Me.nudL1Bank1Quantity.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.nudL1Bank1Quantity.Name = "nudL1Bank1Quantity"
        Me.nudL1Bank1Quantity.Size = New System.Drawing.Size(55, 21)
        Me.nudL1Bank1Quantity.TabIndex = 267
        Me.nudL1Bank1Quantity.Tag = ""
        Me.nudL1Bank1Quantity.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'nudLoop1Fsw
        '
        Me.nudLoop1Fsw.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudLoop1Fsw.Location = New System.Drawing.Point(83, 58)
        Me.nudLoop1Fsw.Maximum = New Decimal(New Integer() {2000, 0, 0, 0})
        Me.nudLoop1Fsw.Minimum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.nudLoop1Fsw.Name = "nudLoop1Fsw"
        Me.nudLoop1Fsw.Size = New System.Drawing.Size(55, 21)
        Me.nudLoop1Fsw.TabIndex = 10
        Me.nudLoop1Fsw.Value = New Decimal(New Integer() {200, 0, 0, 0})
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(52, 61)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(29, 15)
        Me.Label7.TabIndex = 11
        Me.Label7.Text = "Fsw"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(137, 61)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(28, 15)
        Me.Label5.TabIndex = 13
        Me.Label5.Text = "kHz"
        '
        'nudLoop1LoutInd
        '
        Me.nudLoop1LoutInd.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudLoop1LoutInd.Location = New System.Drawing.Point(270, 39)
        Me.nudLoop1LoutInd.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.nudLoop1LoutInd.Name = "nudLoop1LoutInd"
        Me.nudLoop1LoutInd.Size = New System.Drawing.Size(55, 21)
        Me.nudLoop1LoutInd.TabIndex = 20
        Me.nudLoop1LoutInd.Value = New Decimal(New Integer() {120, 0, 0, 0})
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(206, 41)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(58, 15)
        Me.Label16.TabIndex = 21
        Me.Label16.Text = "Lout1 Ind"
        '
        'nudLoop1LoutDCR
        '
        Me.nudLoop1LoutDCR.DecimalPlaces = 2
        Me.nudLoop1LoutDCR.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudLoop1LoutDCR.Location = New System.Drawing.Point(270, 63)
        Me.nudLoop1LoutDCR.Maximum = New Decimal(New Integer() {5000, 0, 0, 0})
        Me.nudLoop1LoutDCR.Name = "nudLoop1LoutDCR"
        Me.nudLoop1LoutDCR.Size = New System.Drawing.Size(55, 21)
        Me.nudLoop1LoutDCR.TabIndex = 22
        Me.nudLoop1LoutDCR.Value = New Decimal(New Integer() {86, 0, 0, 131072})
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(198, 65)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(67, 15)
        Me.Label15.TabIndex = 23
        Me.Label15.Text = "Lout1 DCR"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(326, 41)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(23, 15)
        Me.Label14.TabIndex = 24
        Me.Label14.Text = "nH"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(314, 65)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(0, 15)
        Me.Label13.TabIndex = 25
        '
        'nudLoop1LoutIsat
        '
        Me.nudLoop1LoutIsat.DecimalPlaces = 1
        Me.nudLoop1LoutIsat.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudLoop1LoutIsat.Location = New System.Drawing.Point(270, 89)
        Me.nudLoop1LoutIsat.Maximum = New Decimal(New Integer() {500, 0, 0, 0})
        Me.nudLoop1LoutIsat.Name = "nudLoop1LoutIsat"
        Me.nudLoop1LoutIsat.Size = New System.Drawing.Size(55, 21)
        Me.nudLoop1LoutIsat.TabIndex = 26
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(204, 91)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(60, 15)
        Me.Label17.TabIndex = 27
        Me.Label17.Text = "Lout1 Isat"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(326, 91)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(14, 15)
        Me.Label18.TabIndex = 28
        Me.Label18.Text = "A"
        '
        'tabDesignInputsLoop2
        '
        Me.tabDesignInputsLoop2.Controls.Add(Me.cboLoop2IoutOCFaultResponse)
        Me.tabDesignInputsLoop2.Controls.Add(Me.Label75)
        Me.tabDesignInputsLoop2.Controls.Add(Me.Label67)
        Me.tabDesignInputsLoop2.Controls.Add(Me.radLoop2VoutScale0p5)
        Me.tabDesignInputsLoop2.Controls.Add(Me.radLoop2VoutScale1)
        Me.tabDesignInputsLoop2.Controls.Add(Me.Label9)
        Me.tabDesignInputsLoop2.Controls.Add(Me.Label10)
        Me.tabDesignInputsLoop2.Controls.Add(Me.nudLoop2VoutDroop)
        Me.tabDesignInputsLoop2.Controls.Add(Me.Label11)
        Me.tabDesignInputsLoop2.Controls.Add(Me.Label12)
        Me.tabDesignInputsLoop2.Controls.Add(Me.nudLoop2Rpcb1)
        Me.tabDesignInputsLoop2.Controls.Add(Me.Label19)
        Me.tabDesignInputsLoop2.Controls.Add(Me.nudLoop2IoutMax)
        Me.tabDesignInputsLoop2.Controls.Add(Me.Label20)
        Me.tabDesignInputsLoop2.Controls.Add(Me.Label21)
        Me.tabDesignInputsLoop2.Controls.Add(Me.nudLoop2Vout)
        Me.tabDesignInputsLoop2.Controls.Add(Me.Label22)
        Me.tabDesignInputsLoop2.Controls.Add(Me.Label23)
        Me.tabDesignInputsLoop2.Controls.Add(Me.nudLoop2Phases)
        Me.tabDesignInputsLoop2.Controls.Add(Me.grpLoop2Cout4)
        Me.tabDesignInputsLoop2.Controls.Add(Me.grpLoop2Cout3)
        Me.tabDesignInputsLoop2.Controls.Add(Me.Label47)
        Me.tabDesignInputsLoop2.Controls.Add(Me.grpLoop2Cout2)
        Me.tabDesignInputsLoop2.Controls.Add(Me.grpLoop2Cout1)
        Me.tabDesignInputsLoop2.Controls.Add(Me.nudLoop2Fsw)
        Me.tabDesignInputsLoop2.Controls.Add(Me.Label58)
        Me.tabDesignInputsLoop2.Controls.Add(Me.Label59)
        Me.tabDesignInputsLoop2.Controls.Add(Me.nudLoop2LoutInd)
        Me.tabDesignInputsLoop2.Controls.Add(Me.Label60)
        Me.tabDesignInputsLoop2.Controls.Add(Me.nudLoop2LoutDCR)
        Me.tabDesignInputsLoop2.Controls.Add(Me.Label61)
        Me.tabDesignInputsLoop2.Controls.Add(Me.Label62)
        Me.tabDesignInputsLoop2.Controls.Add(Me.Label63)
        Me.tabDesignInputsLoop2.Controls.Add(Me.nudLoop2LoutIsat)
        Me.tabDesignInputsLoop2.Controls.Add(Me.Label64)
        Me.tabDesignInputsLoop2.Controls.Add(Me.Label65)
        Me.tabDesignInputsLoop2.Location = New System.Drawing.Point(4, 22)
        Me.tabDesignInputsLoop2.Name = "tabDesignInputsLoop2"
        Me.tabDesignInputsLoop2.Padding = New System.Windows.Forms.Padding(3)
        Me.tabDesignInputsLoop2.Size = New System.Drawing.Size(676, 229)
        Me.tabDesignInputsLoop2.TabIndex = 1
        Me.tabDesignInputsLoop2.Text = "Loop 2"
        Me.tabDesignInputsLoop2.UseVisualStyleBackColor = True
        '
        'cboLoop2IoutOCFaultResponse
        '
        Me.cboLoop2IoutOCFaultResponse.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboLoop2IoutOCFaultResponse.FormattingEnabled = True
        Me.cboLoop2IoutOCFaultResponse.Items.AddRange(New Object() {"Shutdown, no retry", "Retry 6 times then latch off", "Retry indefinitely"})
        Me.cboLoop2IoutOCFaultResponse.Location = New System.Drawing.Point(139, 165)
        Me.cboLoop2IoutOCFaultResponse.Margin = New System.Windows.Forms.Padding(2)
        Me.cboLoop2IoutOCFaultResponse.Name = "cboLoop2IoutOCFaultResponse"
        Me.cboLoop2IoutOCFaultResponse.Size = New System.Drawing.Size(186, 23)
        Me.cboLoop2IoutOCFaultResponse.TabIndex = 917
        Me.cboLoop2IoutOCFaultResponse.Text = "Shutdown, no retry"
        '
        'Label75
        '
        Me.Label75.AutoSize = True
        Me.Label75.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label75.Location = New System.Drawing.Point(27, 167)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(114, 15)
        Me.Label75.TabIndex = 916
        Me.Label75.Text = "IOUT OC Response"
        '
        'Label67
        '
        Me.Label67.AutoSize = True
        Me.Label67.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label67.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label67.Location = New System.Drawing.Point(326, 65)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(28, 15)
        Me.Label67.TabIndex = 651
        Me.Label67.Text = "mΩ"
        Me.Label67.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'radLoop2VoutScale0p5
        '
        Me.radLoop2VoutScale0p5.AutoSize = True
        Me.radLoop2VoutScale0p5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radLoop2VoutScale0p5.Location = New System.Drawing.Point(307, 141)
        Me.radLoop2VoutScale0p5.Name = "radLoop2VoutScale0p5"
        Me.radLoop2VoutScale0p5.Size = New System.Drawing.Size(42, 19)
        Me.radLoop2VoutScale0p5.TabIndex = 650
        Me.radLoop2VoutScale0p5.Text = "0.5"
        Me.radLoop2VoutScale0p5.UseVisualStyleBackColor = True
        '
        'radLoop2VoutScale1
        '
        Me.radLoop2VoutScale1.AutoSize = True
        Me.radLoop2VoutScale1.Checked = True
        Me.radLoop2VoutScale1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radLoop2VoutScale1.Location = New System.Drawing.Point(270, 141)
        Me.radLoop2VoutScale1.Name = "radLoop2VoutScale1"
        Me.radLoop2VoutScale1.Size = New System.Drawing.Size(32, 19)
        Me.radLoop2VoutScale1.TabIndex = 649
        Me.radLoop2VoutScale1.TabStop = True
        Me.radLoop2VoutScale1.Text = "1"
        Me.radLoop2VoutScale1.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(198, 140)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(65, 15)
        Me.Label9.TabIndex = 648
        Me.Label9.Text = "Vout Scale"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(137, 84)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(28, 15)
        Me.Label10.TabIndex = 647
        Me.Label10.Text = "mΩ"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nudLoop2VoutDroop
        '
        Me.nudLoop2VoutDroop.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudLoop2VoutDroop.Location = New System.Drawing.Point(83, 84)
        Me.nudLoop2VoutDroop.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.nudLoop2VoutDroop.Name = "nudLoop2VoutDroop"
        Me.nudLoop2VoutDroop.Size = New System.Drawing.Size(55, 21)
        Me.nudLoop2VoutDroop.TabIndex = 645
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(16, 84)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(68, 15)
        Me.Label11.TabIndex = 646
        Me.Label11.Text = "Vout Droop"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(326, 115)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(28, 15)
        Me.Label12.TabIndex = 644
        Me.Label12.Text = "mΩ"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nudLoop2Rpcb1
        '
        Me.nudLoop2Rpcb1.DecimalPlaces = 2
        Me.nudLoop2Rpcb1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudLoop2Rpcb1.Location = New System.Drawing.Point(270, 113)
        Me.nudLoop2Rpcb1.Name = "nudLoop2Rpcb1"
        Me.nudLoop2Rpcb1.Size = New System.Drawing.Size(55, 21)
        Me.nudLoop2Rpcb1.TabIndex = 642
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(219, 115)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(43, 15)
        Me.Label19.TabIndex = 643
        Me.Label19.Text = "Rpcb1"
        '
        'nudLoop2IoutMax
        '
        Me.nudLoop2IoutMax.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudLoop2IoutMax.Location = New System.Drawing.Point(83, 110)
        Me.nudLoop2IoutMax.Maximum = New Decimal(New Integer() {511, 0, 0, 0})
        Me.nudLoop2IoutMax.Name = "nudLoop2IoutMax"
        Me.nudLoop2IoutMax.Size = New System.Drawing.Size(55, 21)
        Me.nudLoop2IoutMax.TabIndex = 639
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(25, 111)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(61, 15)
        Me.Label20.TabIndex = 640
        Me.Label20.Text = "Iout2 Max"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(137, 112)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(14, 15)
        Me.Label21.TabIndex = 641
        Me.Label21.Text = "A"
        '
        'nudLoop2Vout
        '
        Me.nudLoop2Vout.DecimalPlaces = 1
        Me.nudLoop2Vout.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudLoop2Vout.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudLoop2Vout.Location = New System.Drawing.Point(83, 136)
        Me.nudLoop2Vout.Name = "nudLoop2Vout"
        Me.nudLoop2Vout.Size = New System.Drawing.Size(55, 21)
        Me.nudLoop2Vout.TabIndex = 636
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(44, 138)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(38, 15)
        Me.Label22.TabIndex = 637
        Me.Label22.Text = "Vout2"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(137, 138)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(14, 15)
        Me.Label23.TabIndex = 638
        Me.Label23.Text = "V"
        '
        'nudLoop2Phases
        '
        Me.nudLoop2Phases.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudLoop2Phases.Location = New System.Drawing.Point(83, 35)
        Me.nudLoop2Phases.Maximum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.nudLoop2Phases.Name = "nudLoop2Phases"
        Me.nudLoop2Phases.Size = New System.Drawing.Size(55, 21)
        Me.nudLoop2Phases.TabIndex = 618
        '
        'grpLoop2Cout4
        '
        Me.grpLoop2Cout4.Controls.Add(Me.Label24)
        Me.grpLoop2Cout4.Controls.Add(Me.nudL2Bank4ESR)
        Me.grpLoop2Cout4.Controls.Add(Me.Label38)
        Me.grpLoop2Cout4.Controls.Add(Me.nudL2Bank4Cap)
        Me.grpLoop2Cout4.Controls.Add(Me.Label39)
        Me.grpLoop2Cout4.Controls.Add(Me.Label40)
        Me.grpLoop2Cout4.Controls.Add(Me.Label41)
        Me.grpLoop2Cout4.Controls.Add(Me.nudL2Bank4Quantity)
        Me.grpLoop2Cout4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpLoop2Cout4.Location = New System.Drawing.Point(517, 118)
        Me.grpLoop2Cout4.Name = "grpLoop2Cout4"
        Me.grpLoop2Cout4.Size = New System.Drawing.Size(145, 102)
        Me.grpLoop2Cout4.TabIndex = 632
        Me.grpLoop2Cout4.TabStop = False
        Me.grpLoop2Cout4.Text = "Co4_1"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label24.Location = New System.Drawing.Point(115, 50)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(28, 15)
        Me.Label24.TabIndex = 287
        Me.Label24.Text = "mΩ"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nudL2Bank4ESR
        '
        Me.nudL2Bank4ESR.AllowDrop = True
        Me.nudL2Bank4ESR.DecimalPlaces = 1
        Me.nudL2Bank4ESR.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudL2Bank4ESR.Location = New System.Drawing.Point(58, 48)
        Me.nudL2Bank4ESR.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.nudL2Bank4ESR.Minimum = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudL2Bank4ESR.Name = "nudL2Bank4ESR"
        Me.nudL2Bank4ESR.Size = New System.Drawing.Size(55, 21)
        Me.nudL2Bank4ESR.TabIndex = 286
        Me.nudL2Bank4ESR.Tag = ""
        Me.nudL2Bank4ESR.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudL2Bank4ESR.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label38.Location = New System.Drawing.Point(24, 50)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(32, 15)
        Me.Label38.TabIndex = 284
        Me.Label38.Text = "ESR"
        Me.Label38.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nudL2Bank4Cap
        '
        Me.nudL2Bank4Cap.AllowDrop = True
        Me.nudL2Bank4Cap.BackColor = System.Drawing.Color.White
        Me.nudL2Bank4Cap.Location = New System.Drawing.Point(58, 22)
        Me.nudL2Bank4Cap.Maximum = New Decimal(New Integer() {3300, 0, 0, 0})
        Me.nudL2Bank4Cap.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudL2Bank4Cap.Name = "nudL2Bank4Cap"
        Me.nudL2Bank4Cap.Size = New System.Drawing.Size(55, 21)
        Me.nudL2Bank4Cap.TabIndex = 283
        Me.nudL2Bank4Cap.Tag = ""
        Me.nudL2Bank4Cap.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudL2Bank4Cap.Value = New Decimal(New Integer() {22, 0, 0, 0})
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label39.Location = New System.Drawing.Point(5, 76)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(51, 15)
        Me.Label39.TabIndex = 282
        Me.Label39.Text = "Quantity"
        Me.Label39.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label40.Location = New System.Drawing.Point(115, 24)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(21, 15)
        Me.Label40.TabIndex = 281
        Me.Label40.Text = "µF"
        Me.Label40.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label41.Location = New System.Drawing.Point(18, 24)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(38, 15)
        Me.Label41.TabIndex = 280
        Me.Label41.Text = "Value"
        Me.Label41.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nudL2Bank4Quantity
        '
        Me.nudL2Bank4Quantity.AllowDrop = True
        Me.nudL2Bank4Quantity.Location = New System.Drawing.Point(58, 74)
        Me.nudL2Bank4Quantity.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.nudL2Bank4Quantity.Name = "nudL2Bank4Quantity"
        Me.nudL2Bank4Quantity.Size = New System.Drawing.Size(55, 21)
        Me.nudL2Bank4Quantity.TabIndex = 279
        Me.nudL2Bank4Quantity.Tag = ""
        Me.nudL2Bank4Quantity.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'grpLoop2Cout3
        '
        Me.grpLoop2Cout3.Controls.Add(Me.Label42)
        Me.grpLoop2Cout3.Controls.Add(Me.nudL2Bank3ESR)
        Me.grpLoop2Cout3.Controls.Add(Me.Label43)
        Me.grpLoop2Cout3.Controls.Add(Me.nudL2Bank3Cap)
        Me.grpLoop2Cout3.Controls.Add(Me.Label44)
        Me.grpLoop2Cout3.Controls.Add(Me.Label45)
        Me.grpLoop2Cout3.Controls.Add(Me.Label46)
        Me.grpLoop2Cout3.Controls.Add(Me.nudL2Bank3Quantity)
        Me.grpLoop2Cout3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpLoop2Cout3.Location = New System.Drawing.Point(368, 118)
        Me.grpLoop2Cout3.Name = "grpLoop2Cout3"
        Me.grpLoop2Cout3.Size = New System.Drawing.Size(145, 102)
        Me.grpLoop2Cout3.TabIndex = 635
        Me.grpLoop2Cout3.TabStop = False
        Me.grpLoop2Cout3.Text = "Co3_1"
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label42.Location = New System.Drawing.Point(115, 50)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(28, 15)
        Me.Label42.TabIndex = 287
        Me.Label42.Text = "mΩ"
        Me.Label42.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nudL2Bank3ESR
        '
        Me.nudL2Bank3ESR.AllowDrop = True
        Me.nudL2Bank3ESR.DecimalPlaces = 1
        Me.nudL2Bank3ESR.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudL2Bank3ESR.Location = New System.Drawing.Point(58, 48)
        Me.nudL2Bank3ESR.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.nudL2Bank3ESR.Minimum = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudL2Bank3ESR.Name = "nudL2Bank3ESR"
        Me.nudL2Bank3ESR.Size = New System.Drawing.Size(55, 21)
        Me.nudL2Bank3ESR.TabIndex = 286
        Me.nudL2Bank3ESR.Tag = ""
        Me.nudL2Bank3ESR.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudL2Bank3ESR.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label43.Location = New System.Drawing.Point(24, 50)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(32, 15)
        Me.Label43.TabIndex = 284
        Me.Label43.Text = "ESR"
        Me.Label43.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nudL2Bank3Cap
        '
        Me.nudL2Bank3Cap.AllowDrop = True
        Me.nudL2Bank3Cap.BackColor = System.Drawing.Color.White
        Me.nudL2Bank3Cap.Location = New System.Drawing.Point(58, 22)
        Me.nudL2Bank3Cap.Maximum = New Decimal(New Integer() {3300, 0, 0, 0})
        Me.nudL2Bank3Cap.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudL2Bank3Cap.Name = "nudL2Bank3Cap"
        Me.nudL2Bank3Cap.Size = New System.Drawing.Size(55, 21)
        Me.nudL2Bank3Cap.TabIndex = 283
        Me.nudL2Bank3Cap.Tag = ""
        Me.nudL2Bank3Cap.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudL2Bank3Cap.Value = New Decimal(New Integer() {22, 0, 0, 0})
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label44.Location = New System.Drawing.Point(5, 75)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(51, 15)
        Me.Label44.TabIndex = 282
        Me.Label44.Text = "Quantity"
        Me.Label44.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label45.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label45.Location = New System.Drawing.Point(115, 24)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(21, 15)
        Me.Label45.TabIndex = 281
        Me.Label45.Text = "µF"
        Me.Label45.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label46.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label46.Location = New System.Drawing.Point(18, 24)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(38, 15)
        Me.Label46.TabIndex = 280
        Me.Label46.Text = "Value"
        Me.Label46.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nudL2Bank3Quantity
        '
        Me.nudL2Bank3Quantity.AllowDrop = True
        Me.nudL2Bank3Quantity.Location = New System.Drawing.Point(58, 73)
        Me.nudL2Bank3Quantity.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.nudL2Bank3Quantity.Name = "nudL2Bank3Quantity"
        Me.nudL2Bank3Quantity.Size = New System.Drawing.Size(55, 21)
        Me.nudL2Bank3Quantity.TabIndex = 279
        Me.nudL2Bank3Quantity.Tag = ""
        Me.nudL2Bank3Quantity.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label47.Location = New System.Drawing.Point(35, 37)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(48, 15)
        Me.Label47.TabIndex = 619
        Me.Label47.Text = "Phases"
        '
        'grpLoop2Cout2
        '
        Me.grpLoop2Cout2.Controls.Add(Me.Label48)
        Me.grpLoop2Cout2.Controls.Add(Me.nudL2Bank2ESR)
        Me.grpLoop2Cout2.Controls.Add(Me.Label49)
        Me.grpLoop2Cout2.Controls.Add(Me.nudL2Bank2Cap)
        Me.grpLoop2Cout2.Controls.Add(Me.Label50)
        Me.grpLoop2Cout2.Controls.Add(Me.Label51)
        Me.grpLoop2Cout2.Controls.Add(Me.Label52)
        Me.grpLoop2Cout2.Controls.Add(Me.nudL2Bank2Quantity)
        Me.grpLoop2Cout2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpLoop2Cout2.Location = New System.Drawing.Point(517, 8)
        Me.grpLoop2Cout2.Name = "grpLoop2Cout2"
        Me.grpLoop2Cout2.Size = New System.Drawing.Size(145, 104)
        Me.grpLoop2Cout2.TabIndex = 634
        Me.grpLoop2Cout2.TabStop = False
        Me.grpLoop2Cout2.Text = "Co2_1"
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label48.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label48.Location = New System.Drawing.Point(115, 50)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(28, 15)
        Me.Label48.TabIndex = 287
        Me.Label48.Text = "mΩ"
        Me.Label48.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nudL2Bank2ESR
        '
        Me.nudL2Bank2ESR.AllowDrop = True
        Me.nudL2Bank2ESR.DecimalPlaces = 1
        Me.nudL2Bank2ESR.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudL2Bank2ESR.Location = New System.Drawing.Point(58, 48)
        Me.nudL2Bank2ESR.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.nudL2Bank2ESR.Minimum = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudL2Bank2ESR.Name = "nudL2Bank2ESR"
        Me.nudL2Bank2ESR.Size = New System.Drawing.Size(55, 21)
        Me.nudL2Bank2ESR.TabIndex = 286
        Me.nudL2Bank2ESR.Tag = ""
        Me.nudL2Bank2ESR.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudL2Bank2ESR.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label49.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label49.Location = New System.Drawing.Point(24, 50)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(32, 15)
        Me.Label49.TabIndex = 284
        Me.Label49.Text = "ESR"
        Me.Label49.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nudL2Bank2Cap
        '
        Me.nudL2Bank2Cap.AllowDrop = True
        Me.nudL2Bank2Cap.BackColor = System.Drawing.Color.White
        Me.nudL2Bank2Cap.Location = New System.Drawing.Point(58, 22)
        Me.nudL2Bank2Cap.Maximum = New Decimal(New Integer() {3300, 0, 0, 0})
        Me.nudL2Bank2Cap.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudL2Bank2Cap.Name = "nudL2Bank2Cap"
        Me.nudL2Bank2Cap.Size = New System.Drawing.Size(55, 21)
        Me.nudL2Bank2Cap.TabIndex = 283
        Me.nudL2Bank2Cap.Tag = ""
        Me.nudL2Bank2Cap.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudL2Bank2Cap.Value = New Decimal(New Integer() {22, 0, 0, 0})
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label50.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label50.Location = New System.Drawing.Point(5, 76)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(51, 15)
        Me.Label50.TabIndex = 282
        Me.Label50.Text = "Quantity"
        Me.Label50.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label51.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label51.Location = New System.Drawing.Point(115, 24)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(21, 15)
        Me.Label51.TabIndex = 281
        Me.Label51.Text = "µF"
        Me.Label51.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label52.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label52.Location = New System.Drawing.Point(18, 24)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(38, 15)
        Me.Label52.TabIndex = 280
        Me.Label52.Text = "Value"
        Me.Label52.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nudL2Bank2Quantity
        '
        Me.nudL2Bank2Quantity.AllowDrop = True
        Me.nudL2Bank2Quantity.Location = New System.Drawing.Point(58, 74)
        Me.nudL2Bank2Quantity.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.nudL2Bank2Quantity.Name = "nudL2Bank2Quantity"
        Me.nudL2Bank2Quantity.Size = New System.Drawing.Size(55, 21)
        Me.nudL2Bank2Quantity.TabIndex = 279
        Me.nudL2Bank2Quantity.Tag = ""
        Me.nudL2Bank2Quantity.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudL2Bank2Quantity.Value = New Decimal(New Integer() {24, 0, 0, 0})
        '
        'grpLoop2Cout1
        '
        Me.grpLoop2Cout1.Controls.Add(Me.Label53)
        Me.grpLoop2Cout1.Controls.Add(Me.Label54)
        Me.grpLoop2Cout1.Controls.Add(Me.nudL2Bank1ESR)
        Me.grpLoop2Cout1.Controls.Add(Me.Label55)
        Me.grpLoop2Cout1.Controls.Add(Me.nudL2Bank1Cap)
        Me.grpLoop2Cout1.Controls.Add(Me.Label56)
        Me.grpLoop2Cout1.Controls.Add(Me.Label57)
        Me.grpLoop2Cout1.Controls.Add(Me.nudL2Bank1Quantity)
        Me.grpLoop2Cout1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpLoop2Cout1.Location = New System.Drawing.Point(368, 9)
        Me.grpLoop2Cout1.Name = "grpLoop2Cout1"
        Me.grpLoop2Cout1.Size = New System.Drawing.Size(145, 104)
        Me.grpLoop2Cout1.TabIndex = 633
        Me.grpLoop2Cout1.TabStop = False
        Me.grpLoop2Cout1.Text = "Co1_1"
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label53.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label53.Location = New System.Drawing.Point(113, 24)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(21, 15)
        Me.Label53.TabIndex = 289
        Me.Label53.Text = "µF"
        Me.Label53.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label54.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label54.Location = New System.Drawing.Point(113, 50)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(28, 15)
        Me.Label54.TabIndex = 288
        Me.Label54.Text = "mΩ"
        Me.Label54.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nudL2Bank1ESR
        '
        Me.nudL2Bank1ESR.AllowDrop = True
        Me.nudL2Bank1ESR.DecimalPlaces = 1
        Me.nudL2Bank1ESR.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudL2Bank1ESR.Location = New System.Drawing.Point(56, 48)
        Me.nudL2Bank1ESR.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.nudL2Bank1ESR.Name = "nudL2Bank1ESR"
        Me.nudL2Bank1ESR.Size = New System.Drawing.Size(55, 21)
        Me.nudL2Bank1ESR.TabIndex = 275
        Me.nudL2Bank1ESR.Tag = ""
        Me.nudL2Bank1ESR.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudL2Bank1ESR.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label55.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label55.Location = New System.Drawing.Point(22, 50)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(32, 15)
        Me.Label55.TabIndex = 273
        Me.Label55.Text = "ESR"
        Me.Label55.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nudL2Bank1Cap
        '
        Me.nudL2Bank1Cap.AllowDrop = True
        Me.nudL2Bank1Cap.BackColor = System.Drawing.Color.White
        Me.nudL2Bank1Cap.Location = New System.Drawing.Point(56, 22)
        Me.nudL2Bank1Cap.Maximum = New Decimal(New Integer() {3300, 0, 0, 0})
        Me.nudL2Bank1Cap.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudL2Bank1Cap.Name = "nudL2Bank1Cap"
        Me.nudL2Bank1Cap.Size = New System.Drawing.Size(55, 21)
        Me.nudL2Bank1Cap.TabIndex = 272
        Me.nudL2Bank1Cap.Tag = ""
        Me.nudL2Bank1Cap.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudL2Bank1Cap.Value = New Decimal(New Integer() {22, 0, 0, 0})
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label56.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label56.Location = New System.Drawing.Point(3, 78)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(51, 15)
        Me.Label56.TabIndex = 271
        Me.Label56.Text = "Quantity"
        Me.Label56.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label57.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label57.Location = New System.Drawing.Point(16, 24)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(38, 15)
        Me.Label57.TabIndex = 268
        Me.Label57.Text = "Value"
        Me.Label57.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nudL2Bank1Quantity
        '
        Me.nudL2Bank1Quantity.AllowDrop = True
        Me.nudL2Bank1Quantity.Location = New System.Drawing.Point(56, 76)
        Me.nudL2Bank1Quantity.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.nudL2Bank1Quantity.Name = "nudL2Bank1Quantity"
        Me.nudL2Bank1Quantity.Size = New System.Drawing.Size(55, 21)
        Me.nudL2Bank1Quantity.TabIndex = 267
        Me.nudL2Bank1Quantity.Tag = ""
        Me.nudL2Bank1Quantity.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'nudLoop2Fsw
        '
        Me.nudLoop2Fsw.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudLoop2Fsw.Location = New System.Drawing.Point(83, 58)
        Me.nudLoop2Fsw.Maximum = New Decimal(New Integer() {2000, 0, 0, 0})
        Me.nudLoop2Fsw.Minimum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.nudLoop2Fsw.Name = "nudLoop2Fsw"
        Me.nudLoop2Fsw.Size = New System.Drawing.Size(55, 21)
        Me.nudLoop2Fsw.TabIndex = 620
        Me.nudLoop2Fsw.Value = New Decimal(New Integer() {200, 0, 0, 0})
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label58.Location = New System.Drawing.Point(52, 61)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(29, 15)
        Me.Label58.TabIndex = 621
        Me.Label58.Text = "Fsw"
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label59.Location = New System.Drawing.Point(137, 61)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(28, 15)
        Me.Label59.TabIndex = 622
        Me.Label59.Text = "kHz"
        '
        'nudLoop2LoutInd
        '
        Me.nudLoop2LoutInd.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudLoop2LoutInd.Location = New System.Drawing.Point(270, 39)
        Me.nudLoop2LoutInd.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.nudLoop2LoutInd.Name = "nudLoop2LoutInd"
        Me.nudLoop2LoutInd.Size = New System.Drawing.Size(55, 21)
        Me.nudLoop2LoutInd.TabIndex = 623
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label60.Location = New System.Drawing.Point(206, 41)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(58, 15)
        Me.Label60.TabIndex = 624
        Me.Label60.Text = "Lout1 Ind"
        '
        'nudLoop2LoutDCR
        '
        Me.nudLoop2LoutDCR.DecimalPlaces = 2
        Me.nudLoop2LoutDCR.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudLoop2LoutDCR.Location = New System.Drawing.Point(270, 63)
        Me.nudLoop2LoutDCR.Name = "nudLoop2LoutDCR"
        Me.nudLoop2LoutDCR.Size = New System.Drawing.Size(55, 21)
        Me.nudLoop2LoutDCR.TabIndex = 625
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label61.Location = New System.Drawing.Point(198, 65)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(67, 15)
        Me.Label61.TabIndex = 626
        Me.Label61.Text = "Lout1 DCR"
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label62.Location = New System.Drawing.Point(326, 41)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(23, 15)
        Me.Label62.TabIndex = 627
        Me.Label62.Text = "nH"
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label63.Location = New System.Drawing.Point(314, 65)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(0, 15)
        Me.Label63.TabIndex = 628
        '
        'nudLoop2LoutIsat
        '
        Me.nudLoop2LoutIsat.DecimalPlaces = 1
        Me.nudLoop2LoutIsat.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudLoop2LoutIsat.Location = New System.Drawing.Point(270, 89)
        Me.nudLoop2LoutIsat.Maximum = New Decimal(New Integer() {500, 0, 0, 0})
        Me.nudLoop2LoutIsat.Name = "nudLoop2LoutIsat"
        Me.nudLoop2LoutIsat.Size = New System.Drawing.Size(55, 21)
        Me.nudLoop2LoutIsat.TabIndex = 629
        '
        'Label64
        '
        Me.Label64.AutoSize = True
        Me.Label64.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label64.Location = New System.Drawing.Point(204, 91)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(60, 15)
        Me.Label64.TabIndex = 630
        Me.Label64.Text = "Lout1 Isat"
        '
        'Label65
        '
        Me.Label65.AutoSize = True
        Me.Label65.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label65.Location = New System.Drawing.Point(326, 91)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(14, 15)
        Me.Label65.TabIndex = 631
        Me.Label65.Text = "A"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(243, 323)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(14, 15)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "V"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(112, 323)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(14, 15)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "V"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(145, 323)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(48, 15)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Vin Min"
        '
        'nudVinMin
        '
        Me.nudVinMin.DecimalPlaces = 1
        Me.nudVinMin.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudVinMin.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudVinMin.Location = New System.Drawing.Point(193, 320)
        Me.nudVinMin.Maximum = New Decimal(New Integer() {132, 0, 0, 65536})
        Me.nudVinMin.Minimum = New Decimal(New Integer() {45, 0, 0, 65536})
        Me.nudVinMin.Name = "nudVinMin"
        Me.nudVinMin.Size = New System.Drawing.Size(50, 21)
        Me.nudVinMin.TabIndex = 4
        Me.nudVinMin.Value = New Decimal(New Integer() {108, 0, 0, 65536})
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(10, 323)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(51, 15)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Vin Max"
        '
        'nudVinMax
        '
        Me.nudVinMax.DecimalPlaces = 1
        Me.nudVinMax.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudVinMax.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudVinMax.Location = New System.Drawing.Point(63, 320)
        Me.nudVinMax.Maximum = New Decimal(New Integer() {132, 0, 0, 65536})
        Me.nudVinMax.Minimum = New Decimal(New Integer() {45, 0, 0, 65536})
        Me.nudVinMax.Name = "nudVinMax"
        Me.nudVinMax.Size = New System.Drawing.Size(50, 21)
        Me.nudVinMax.TabIndex = 2
        Me.nudVinMax.Value = New Decimal(New Integer() {132, 0, 0, 65536})
        '
        'picDesignSchematics
        '
        Me.picDesignSchematics.BackColor = System.Drawing.Color.White
        Me.picDesignSchematics.BackgroundImage = CType(resources.GetObject("picDesignSchematics.BackgroundImage"), System.Drawing.Image)
        Me.picDesignSchematics.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.picDesignSchematics.Location = New System.Drawing.Point(9, 41)
        Me.picDesignSchematics.Name = "picDesignSchematics"
        Me.picDesignSchematics.Size = New System.Drawing.Size(678, 276)
        Me.picDesignSchematics.TabIndex = 0
        Me.picDesignSchematics.TabStop = False
        '
        'tabConfigChecker
        '
        Me.tabConfigChecker.Controls.Add(Me.Label68)
        Me.tabConfigChecker.Controls.Add(Me.grpConfigCheckerWarning)
        Me.tabConfigChecker.Controls.Add(Me.grpConfigCheckerError)
        Me.tabConfigChecker.Location = New System.Drawing.Point(4, 22)
        Me.tabConfigChecker.Name = "tabConfigChecker"
        Me.tabConfigChecker.Size = New System.Drawing.Size(696, 602)
        Me.tabConfigChecker.TabIndex = 2
        Me.tabConfigChecker.Text = "ConfigChecker"
        Me.tabConfigChecker.UseVisualStyleBackColor = True
        '
        'Label68
        '
        Me.Label68.AutoSize = True
        Me.Label68.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label68.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label68.Location = New System.Drawing.Point(274, 10)
        Me.Label68.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(169, 22)
        Me.Label68.TabIndex = 910
        Me.Label68.Text = "Configuration Checker"
        '
        'grpConfigCheckerWarning
        '
        Me.grpConfigCheckerWarning.Controls.Add(Me.chkWarningItemCheckAll)
        Me.grpConfigCheckerWarning.Controls.Add(Me.lvwWarningItems)
        Me.grpConfigCheckerWarning.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpConfigCheckerWarning.ForeColor = System.Drawing.Color.DarkOrange
        Me.grpConfigCheckerWarning.Location = New System.Drawing.Point(2, 320)
        Me.grpConfigCheckerWarning.Margin = New System.Windows.Forms.Padding(2)
        Me.grpConfigCheckerWarning.Name = "grpConfigCheckerWarning"
        Me.grpConfigCheckerWarning.Padding = New System.Windows.Forms.Padding(2)
        Me.grpConfigCheckerWarning.Size = New System.Drawing.Size(692, 270)
        Me.grpConfigCheckerWarning.TabIndex = 909
        Me.grpConfigCheckerWarning.TabStop = False
        Me.grpConfigCheckerWarning.Text = "Warning - Check the items below to correct to suggested values"
        '
        'chkWarningItemCheckAll
        '
        Me.chkWarningItemCheckAll.AutoSize = True
        Me.chkWarningItemCheckAll.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkWarningItemCheckAll.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.chkWarningItemCheckAll.Location = New System.Drawing.Point(10, 16)
        Me.chkWarningItemCheckAll.Margin = New System.Windows.Forms.Padding(2)
        Me.chkWarningItemCheckAll.Name = "chkWarningItemCheckAll"
        Me.chkWarningItemCheckAll.Size = New System.Drawing.Size(71, 17)
        Me.chkWarningItemCheckAll.TabIndex = 908
        Me.chkWarningItemCheckAll.Text = "Check All"
        Me.chkWarningItemCheckAll.UseVisualStyleBackColor = True
        '
        'lvwWarningItems
        '
        Me.lvwWarningItems.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.Check, Me.Register, Me.CurrentValue, Me.SuggestedValue, Me.Explanation})
        Me.lvwWarningItems.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lvwWarningItems.FullRowSelect = True
        Me.lvwWarningItems.GridLines = True
        Me.lvwWarningItems.Location = New System.Drawing.Point(4, 35)
        Me.lvwWarningItems.Name = "lvwWarningItems"
        Me.lvwWarningItems.Size = New System.Drawing.Size(686, 227)
        Me.lvwWarningItems.TabIndex = 907
        Me.lvwWarningItems.UseCompatibleStateImageBehavior = False
        Me.lvwWarningItems.View = System.Windows.Forms.View.Details
        '
        'Check
        '
        Me.Check.Text = ""
        Me.Check.Width = 30
        '
        'Register
        '
        Me.Register.Text = "Register"
        Me.Register.Width = 120
        '
        'CurrentValue
        '
        Me.CurrentValue.Text = "Current Value"
        Me.CurrentValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.CurrentValue.Width = 80
        '
        'SuggestedValue
        '
        Me.SuggestedValue.Text = "Suggested Value"
        Me.SuggestedValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.SuggestedValue.Width = 100
        '
        'Explanation
        '
        Me.Explanation.Text = "Explanation"
        Me.Explanation.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Explanation.Width = 350
        '
        'grpConfigCheckerError
        '
        Me.grpConfigCheckerError.Controls.Add(Me.lvwErrorItems)
        Me.grpConfigCheckerError.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpConfigCheckerError.ForeColor = System.Drawing.Color.Red
        Me.grpConfigCheckerError.Location = New System.Drawing.Point(2, 46)
        Me.grpConfigCheckerError.Margin = New System.Windows.Forms.Padding(2)
        Me.grpConfigCheckerError.Name = "grpConfigCheckerError"
        Me.grpConfigCheckerError.Padding = New System.Windows.Forms.Padding(2)
        Me.grpConfigCheckerError.Size = New System.Drawing.Size(692, 256)
        Me.grpConfigCheckerError.TabIndex = 908
        Me.grpConfigCheckerError.TabStop = False
        Me.grpConfigCheckerError.Text = "Error - All items listed below will be changed to corrected values"
        '
        'lvwErrorItems
        '
        Me.lvwErrorItems.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.clnRegsiter, Me.clnCurrentValue, Me.clnCorrectedValue, Me.clnExplanation})
        Me.lvwErrorItems.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lvwErrorItems.FullRowSelect = True
        Me.lvwErrorItems.GridLines = True
        Me.lvwErrorItems.Location = New System.Drawing.Point(4, 23)
        Me.lvwErrorItems.Name = "lvwErrorItems"
        Me.lvwErrorItems.Size = New System.Drawing.Size(686, 227)
        Me.lvwErrorItems.TabIndex = 907
        Me.lvwErrorItems.UseCompatibleStateImageBehavior = False
        Me.lvwErrorItems.View = System.Windows.Forms.View.Details
        '
        'clnRegsiter
        '
        Me.clnRegsiter.Text = "Register"
        Me.clnRegsiter.Width = 150
        '
        'clnCurrentValue
        '
        Me.clnCurrentValue.Text = "Current Value"
        Me.clnCurrentValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.clnCurrentValue.Width = 80
        '
        'clnCorrectedValue
        '
        Me.clnCorrectedValue.Text = "Corrected Value"
        Me.clnCorrectedValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.clnCorrectedValue.Width = 100
        '
        'clnExplanation
        '
        Me.clnExplanation.Text = "Explanation"
        Me.clnExplanation.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.clnExplanation.Width = 350
        '
        'tabDesignSummary
        '
        Me.tabDesignSummary.Controls.Add(Me.Label70)
        Me.tabDesignSummary.Controls.Add(Me.tabRegList)
        Me.tabDesignSummary.Location = New System.Drawing.Point(4, 22)
        Me.tabDesignSummary.Margin = New System.Windows.Forms.Padding(2)
        Me.tabDesignSummary.Name = "tabDesignSummary"
        Me.tabDesignSummary.Size = New System.Drawing.Size(696, 602)
        Me.tabDesignSummary.TabIndex = 3
        Me.tabDesignSummary.Text = "Design Summary"
        Me.tabDesignSummary.UseVisualStyleBackColor = True
        '
        'Label70
        '
        Me.Label70.AutoSize = True
        Me.Label70.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label70.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label70.Location = New System.Drawing.Point(287, 10)
        Me.Label70.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(132, 22)
        Me.Label70.TabIndex = 911
        Me.Label70.Text = "Design Summary"
        '
        'tabRegList
        '
        Me.tabRegList.Controls.Add(Me.TabPage1)
        Me.tabRegList.Controls.Add(Me.TabPage2)
        Me.tabRegList.Controls.Add(Me.TabPage3)
        Me.tabRegList.Location = New System.Drawing.Point(35, 47)
        Me.tabRegList.Name = "tabRegList"
        Me.tabRegList.SelectedIndex = 0
        Me.tabRegList.Size = New System.Drawing.Size(627, 541)
        Me.tabRegList.TabIndex = 740
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.lvwCommonRegDecode)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(619, 515)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Common"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'lvwCommonRegDecode
        '
        Me.lvwCommonRegDecode.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader2, Me.RegisterValue, Me.RegisterDecoded})
        Me.lvwCommonRegDecode.FullRowSelect = True
        Me.lvwCommonRegDecode.GridLines = True
        Me.lvwCommonRegDecode.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvwCommonRegDecode.Location = New System.Drawing.Point(-3, -2)
        Me.lvwCommonRegDecode.Name = "lvwCommonRegDecode"
        Me.lvwCommonRegDecode.ShowItemToolTips = True
        Me.lvwCommonRegDecode.Size = New System.Drawing.Size(624, 521)
        Me.lvwCommonRegDecode.TabIndex = 738
        Me.lvwCommonRegDecode.UseCompatibleStateImageBehavior = False
        Me.lvwCommonRegDecode.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Register"
        Me.ColumnHeader2.Width = 200
        '
        'RegisterValue
        '
        Me.RegisterValue.Text = "Register Value"
        Me.RegisterValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.RegisterValue.Width = 100
        '
        'RegisterDecoded
        '
        Me.RegisterDecoded.Text = "Meaning"
        Me.RegisterDecoded.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.RegisterDecoded.Width = 300
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.lvwLoop1RegDecode)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(619, 515)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Loop 1"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'lvwLoop1RegDecode
        '
        Me.lvwLoop1RegDecode.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader6, Me.ColumnHeader7, Me.ColumnHeader8})
        Me.lvwLoop1RegDecode.FullRowSelect = True
        Me.lvwLoop1RegDecode.GridLines = True
        Me.lvwLoop1RegDecode.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvwLoop1RegDecode.Location = New System.Drawing.Point(-3, -2)
        Me.lvwLoop1RegDecode.Name = "lvwLoop1RegDecode"
        Me.lvwLoop1RegDecode.ShowItemToolTips = True
        Me.lvwLoop1RegDecode.Size = New System.Drawing.Size(624, 521)
        Me.lvwLoop1RegDecode.TabIndex = 739
        Me.lvwLoop1RegDecode.UseCompatibleStateImageBehavior = False
        Me.lvwLoop1RegDecode.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "Register"
        Me.ColumnHeader6.Width = 200
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "Register Value"
        Me.ColumnHeader7.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader7.Width = 100
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "Meaning"
        Me.ColumnHeader8.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader8.Width = 300
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.lblDesignSummaryLoop2Note)
        Me.TabPage3.Controls.Add(Me.lvwLoop2RegDecode)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(619, 515)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Loop 2"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'lblDesignSummaryLoop2Note
        '
        Me.lblDesignSummaryLoop2Note.AutoSize = True
        Me.lblDesignSummaryLoop2Note.Font = New System.Drawing.Font("Microsoft Sans Serif", 28.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDesignSummaryLoop2Note.Location = New System.Drawing.Point(32, 214)
        Me.lblDesignSummaryLoop2Note.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblDesignSummaryLoop2Note.Name = "lblDesignSummaryLoop2Note"
        Me.lblDesignSummaryLoop2Note.Size = New System.Drawing.Size(544, 88)
        Me.lblDesignSummaryLoop2Note.TabIndex = 742
        Me.lblDesignSummaryLoop2Note.Text = "        Single Loop Design" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Loop 2 Summary Not Available"
        Me.lblDesignSummaryLoop2Note.Visible = False
        '
        'lvwLoop2RegDecode
        '
        Me.lvwLoop2RegDecode.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader9, Me.ColumnHeader10, Me.ColumnHeader11})
        Me.lvwLoop2RegDecode.FullRowSelect = True
        Me.lvwLoop2RegDecode.GridLines = True
        Me.lvwLoop2RegDecode.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvwLoop2RegDecode.Location = New System.Drawing.Point(-3, -2)
        Me.lvwLoop2RegDecode.Name = "lvwLoop2RegDecode"
        Me.lvwLoop2RegDecode.ShowItemToolTips = True
        Me.lvwLoop2RegDecode.Size = New System.Drawing.Size(624, 521)
        Me.lvwLoop2RegDecode.TabIndex = 740
        Me.lvwLoop2RegDecode.UseCompatibleStateImageBehavior = False
        Me.lvwLoop2RegDecode.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader9
        '
        Me.ColumnHeader9.Text = "Register"
        Me.ColumnHeader9.Width = 200
        '
        'ColumnHeader10
        '
        Me.ColumnHeader10.Text = "Register Value"
        Me.ColumnHeader10.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader10.Width = 100
        '
        'ColumnHeader11
        '
        Me.ColumnHeader11.Text = "Meaning"
        Me.ColumnHeader11.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader11.Width = 300
        '
        'btnWriteToGUI
        '
        Me.btnWriteToGUI.Location = New System.Drawing.Point(292, 632)
        Me.btnWriteToGUI.Name = "btnWriteToGUI"
        Me.btnWriteToGUI.Size = New System.Drawing.Size(110, 34)
        Me.btnWriteToGUI.TabIndex = 8
        Me.btnWriteToGUI.Text = "Write to GUI"
        Me.btnWriteToGUI.UseVisualStyleBackColor = True
        Me.btnWriteToGUI.Visible = False
        '
        'picWriteToGUIorDevice
        '
        Me.picWriteToGUIorDevice.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.picWriteToGUIorDevice.Location = New System.Drawing.Point(408, 636)
        Me.picWriteToGUIorDevice.Name = "picWriteToGUIorDevice"
        Me.picWriteToGUIorDevice.Size = New System.Drawing.Size(28, 28)
        Me.picWriteToGUIorDevice.TabIndex = 348
        Me.picWriteToGUIorDevice.TabStop = False
        '
        'picSaveToFiles
        '
        Me.picSaveToFiles.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.picSaveToFiles.Location = New System.Drawing.Point(587, 635)
        Me.picSaveToFiles.Name = "picSaveToFiles"
        Me.picSaveToFiles.Size = New System.Drawing.Size(28, 28)
        Me.picSaveToFiles.TabIndex = 347
        Me.picSaveToFiles.TabStop = False
        '
        'btnQuit
        '
        Me.btnQuit.Location = New System.Drawing.Point(631, 632)
        Me.btnQuit.Name = "btnQuit"
        Me.btnQuit.Size = New System.Drawing.Size(75, 34)
        Me.btnQuit.TabIndex = 349
        Me.btnQuit.Text = "Quit"
        Me.btnQuit.UseVisualStyleBackColor = True
        Me.btnQuit.Visible = False
        '
        'btnPinoutDiagram
        '
        Me.btnPinoutDiagram.Location = New System.Drawing.Point(6, 642)
        Me.btnPinoutDiagram.Name = "btnPinoutDiagram"
        Me.btnPinoutDiagram.Size = New System.Drawing.Size(89, 24)
        Me.btnPinoutDiagram.TabIndex = 350
        Me.btnPinoutDiagram.Text = "Pinout Diagram"
        Me.btnPinoutDiagram.UseVisualStyleBackColor = True
        Me.btnPinoutDiagram.Visible = False
        '
        'SaddlebackR1DesignWizard
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(710, 671)
        Me.Controls.Add(Me.btnPinoutDiagram)
        Me.Controls.Add(Me.btnQuit)
        Me.Controls.Add(Me.picWriteToGUIorDevice)
        Me.Controls.Add(Me.picSaveToFiles)
        Me.Controls.Add(Me.btnWriteToGUI)
        Me.Controls.Add(Me.btnNext)
        Me.Controls.Add(Me.btnPrevious)
        Me.Controls.Add(Me.tabDesignWizard)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = "SaddlebackR1DesignWizard"
        Me.Text = "IR35219 Design Window"
        Me.tabDesignWizard.ResumeLayout(False)
        Me.tabGetStarted.ResumeLayout(False)
        Me.tabGetStarted.PerformLayout()
        Me.tabDesignInputs.ResumeLayout(False)
        Me.tabDesignInputs.PerformLayout()
        Me.tabDesignInputsLoops.ResumeLayout(False)
        Me.tabDesignInputsLoop1.ResumeLayout(False)
        Me.tabDesignInputsLoop1.PerformLayout()
        CType(Me.nudLoop1VoutDroop, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudLoop1Rpcb1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudLoop1IoutMax, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudLoop1Vout, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudLoop1Phases, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpLoop1Cout4.ResumeLayout(False)
        Me.grpLoop1Cout4.PerformLayout()
        CType(Me.nudL1Bank4ESR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudL1Bank4Cap, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudL1Bank4Quantity, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpLoop1Cout3.ResumeLayout(False)
        Me.grpLoop1Cout3.PerformLayout()
        CType(Me.nudl1Bank3ESR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudL1Bank3Cap, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudL1Bank3Quantity, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpLoop1Cout2.ResumeLayout(False)
        Me.grpLoop1Cout2.PerformLayout()
        CType(Me.nudL1Bank2ESR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudL1Bank2Cap, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudl1Bank2Quantity, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpLoop1Cout1.ResumeLayout(False)
        Me.grpLoop1Cout1.PerformLayout()
        CType(Me.nudL1Bank1ESR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudL1Bank1Cap, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudL1Bank1Quantity, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudLoop1Fsw, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudLoop1LoutInd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudLoop1LoutDCR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudLoop1LoutIsat, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabDesignInputsLoop2.ResumeLayout(False)
        Me.tabDesignInputsLoop2.PerformLayout()
        CType(Me.nudLoop2VoutDroop, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudLoop2Rpcb1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudLoop2IoutMax, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudLoop2Vout, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudLoop2Phases, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpLoop2Cout4.ResumeLayout(False)
        Me.grpLoop2Cout4.PerformLayout()
        CType(Me.nudL2Bank4ESR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudL2Bank4Cap, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudL2Bank4Quantity, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpLoop2Cout3.ResumeLayout(False)
        Me.grpLoop2Cout3.PerformLayout()
        CType(Me.nudL2Bank3ESR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudL2Bank3Cap, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudL2Bank3Quantity, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpLoop2Cout2.ResumeLayout(False)
        Me.grpLoop2Cout2.PerformLayout()
        CType(Me.nudL2Bank2ESR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudL2Bank2Cap, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudL2Bank2Quantity, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpLoop2Cout1.ResumeLayout(False)
        Me.grpLoop2Cout1.PerformLayout()
        CType(Me.nudL2Bank1ESR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudL2Bank1Cap, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudL2Bank1Quantity, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudLoop2Fsw, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudLoop2LoutInd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudLoop2LoutDCR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudLoop2LoutIsat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudVinMin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudVinMax, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picDesignSchematics, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabConfigChecker.ResumeLayout(False)
        Me.tabConfigChecker.PerformLayout()
        Me.grpConfigCheckerWarning.ResumeLayout(False)
        Me.grpConfigCheckerWarning.PerformLayout()
        Me.grpConfigCheckerError.ResumeLayout(False)
        Me.tabDesignSummary.ResumeLayout(False)
        Me.tabDesignSummary.PerformLayout()
        Me.tabRegList.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        CType(Me.picWriteToGUIorDevice, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picSaveToFiles, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
