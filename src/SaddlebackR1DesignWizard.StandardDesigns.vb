' Loads one of three built-in standard designs into the wizard. The load-button handler shows a
' picker dialog and copies the chosen design's 3072-entry register table into
' DeviceInDesign.Buffer, skipping the three trim ranges. It then calls the matching loader, which
' fills the wizard's input controls through SetValue and combo and radio selections, and switches
' to the design-input tab. The register copy always runs before the loader. The single-loop
' loaders zero loop 2 phases and call DisableInactiveLoopControls, while the two-loop loader fills
' every loop 2 field instead.
Option Strict On

Partial Public Class SaddlebackR1DesignWizard
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Bank 1 capacitance and ESR inputs for both loops, declared here so the loaders below can set
    ''' them alongside the other bank controls.
    ''' </summary>
    Public WithEvents nudL1Bank1ESR As System.Windows.Forms.NumericUpDown
    Public WithEvents nudL1Bank1Cap As System.Windows.Forms.NumericUpDown
    Public WithEvents nudL2Bank1ESR As System.Windows.Forms.NumericUpDown
    Public WithEvents nudL2Bank1Cap As System.Windows.Forms.NumericUpDown

#Region "Standard Designs"
    Private Sub btnLoadStandardDesign_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoadStandardDesign.Click
        Dim wndSaddlebackR1StandardDesignFiles As SaddlebackR1StandardDesignFiles
        ' Starts at -1, which matches no Case below, so an index outside 0 to 2 changes neither
        ' the buffer nor the controls.
        Dim StdFileIndex As Integer = -1
        ' The dialog variable is local, so a fresh picker is built and shown modally on each
        ' click, and its selection is read only after it closes.
        If wndSaddlebackR1StandardDesignFiles Is Nothing OrElse wndSaddlebackR1StandardDesignFiles.IsDisposed Then
            wndSaddlebackR1StandardDesignFiles = New SaddlebackR1StandardDesignFiles
            wndSaddlebackR1StandardDesignFiles.ShowDialog()
            StdFileIndex = wndSaddlebackR1StandardDesignFiles.selectedStdFileIndex
        End If
        ' A form shown with ShowDialog is not disposed when it closes, so it is released here,
        ' after its selected index has already been copied out.
        wndSaddlebackR1StandardDesignFiles.Dispose()

        ' Picker index 0 maps to the IR352193Plus0 design, 1 to IR352198Plus2 and 2 to
        ' IR3521910Plus0, which is not the order the loader methods are declared in.
        Select Case StdFileIndex
            Case 0
                ' Walks buffer indices 0 through 3071 inclusive, 3072 in all. Any index inside one
                ' of the three inclusive trim ranges keeps its current value, so an index equal to
                ' ComTrimStart or L1_TrimEnd is not overwritten by the table.
                For i As Integer = 0 To 3071
                    If Not ((i >= SaddlebackR1RegisterList.SaddlebackR1.ComTrimStart And i <= SaddlebackR1RegisterList.SaddlebackR1.ComTrimEnd) Or (i >= SaddlebackR1RegisterList.SaddlebackR1.L0_TrimStart And i <= SaddlebackR1RegisterList.SaddlebackR1.L0_TrimEnd) Or (i >= SaddlebackR1RegisterList.SaddlebackR1.L1_TrimStart And i <= SaddlebackR1RegisterList.SaddlebackR1.L1_TrimEnd)) Then DeviceInDesign.Buffer(i) = SaddlebackR1DesignWindowConfigFiles.SaddlebackIR352193Plus0(i)
                Next
                ' Fills the input controls only after the register image has been copied.
                LoadSaddlebackR1IR352193Plus0Design()
                tabDesignWizard.SelectedIndex = TabIndex_DesignInput

            Case 1
                For i As Integer = 0 To 3071
                    If Not ((i >= SaddlebackR1RegisterList.SaddlebackR1.ComTrimStart And i <= SaddlebackR1RegisterList.SaddlebackR1.ComTrimEnd) Or (i >= SaddlebackR1RegisterList.SaddlebackR1.L0_TrimStart And i <= SaddlebackR1RegisterList.SaddlebackR1.L0_TrimEnd) Or (i >= SaddlebackR1RegisterList.SaddlebackR1.L1_TrimStart And i <= SaddlebackR1RegisterList.SaddlebackR1.L1_TrimEnd)) Then DeviceInDesign.Buffer(i) = SaddlebackR1DesignWindowConfigFiles.SaddlebackIR352198Plus2(i)
                Next
                LoadSaddlebackR1IR352198Plus2Design()
                tabDesignWizard.SelectedIndex = TabIndex_DesignInput

            Case 2
                For i As Integer = 0 To 3071
                    If Not ((i >= SaddlebackR1RegisterList.SaddlebackR1.ComTrimStart And i <= SaddlebackR1RegisterList.SaddlebackR1.ComTrimEnd) Or (i >= SaddlebackR1RegisterList.SaddlebackR1.L0_TrimStart And i <= SaddlebackR1RegisterList.SaddlebackR1.L0_TrimEnd) Or (i >= SaddlebackR1RegisterList.SaddlebackR1.L1_TrimStart And i <= SaddlebackR1RegisterList.SaddlebackR1.L1_TrimEnd)) Then DeviceInDesign.Buffer(i) = SaddlebackR1DesignWindowConfigFiles.SaddlebackIR3521910Plus0(i)
                Next
                LoadSaddlebackR1IR3521910Plus0Design()
                tabDesignWizard.SelectedIndex = TabIndex_DesignInput
        End Select
    End Sub


    ''' <summary>
    ''' Single-loop design: 3 phases at 3.3 V with the 0.5 output scale, 40 A maximum current and
    ''' three loop 1 capacitor banks.
    ''' </summary>
    Private Sub LoadSaddlebackR1IR352193Plus0Design()
        'Max/Min Input Voltages
        SetValue(Me.nudVinMax, 13.2F)
        SetValue(Me.nudVinMin, 10.8F)
        ' Redundancy is chosen by list position, so these indices depend on the order of the combo
        ' box items.
        Me.cboRedundancyLevel.SelectedIndex = 1
        Me.cboRedundancyType.SelectedIndex = 0

        SetValue(Me.nudLoop1Phases, 3.0F)
        SetValue(Me.nudLoop1Vout, 3.3F)
        Me.radLoop1VoutScale0p5.Checked = True
        SetValue(Me.nudLoop1IoutMax, 40.0F)

        SetValue(Me.nudLoop1VoutDroop, 0.0F)


        SetValue(Me.nudLoop1Fsw, 500.0F)
        SetValue(Me.nudLoop1Rpcb1, 0.8F)
        Me.cboLoop1IoutOCFaultResponse.SelectedIndex = 0

        'Load Filter
        SetValue(Me.nudLoop1LoutInd, 470.0F)
        SetValue(Me.nudLoop1LoutDCR, 1.1F)
        SetValue(Me.nudLoop1LoutIsat, 65.0F)

        'Bank 1
        SetValue(Me.nudL1Bank1Cap, 330.0F)
        SetValue(Me.nudL1Bank1ESR, 9.0F)
        ' Each bank is described by a capacitance, an ESR and a part count, here three parts of
        ' 330.
        SetValue(Me.nudL1Bank1Quantity, 3.0F)

        'Bank 2
        SetValue(Me.nudL1Bank2Cap, 22.0F)
        SetValue(Me.nudL1Bank2ESR, 2.0F)
        SetValue(Me.nudl1Bank2Quantity, 6.0F)

        'Bank 3
        SetValue(Me.nudL1Bank3Cap, 22.0F)
        SetValue(Me.nudl1Bank3ESR, 2.0F)
        SetValue(Me.nudL1Bank3Quantity, 30.0F)


        ' Setting loop 2 to zero phases marks it unused, so none of the loop 2 fields are filled.
        ' DisableInactiveLoopControls then runs with that phase count already in place.
        SetValue(Me.nudLoop2Phases, 0.0F)

        DisableInactiveLoopControls()
    End Sub

    ''' <summary>
    ''' Single-loop design: 10 phases at 1.0 V with the 1.0 output scale and 380 A maximum current,
    ''' using redundancy index 2 rather than 1.
    ''' </summary>
    Private Sub LoadSaddlebackR1IR3521910Plus0Design()
        'Max/Min Input Voltages
        SetValue(Me.nudVinMax, 13.2F)
        SetValue(Me.nudVinMin, 10.8F)
        Me.cboRedundancyLevel.SelectedIndex = 2
        Me.cboRedundancyType.SelectedIndex = 0

        SetValue(Me.nudLoop1Phases, 10.0F)
        SetValue(Me.nudLoop1Vout, 1.0F)
        Me.radLoop1VoutScale1.Checked = True
        SetValue(Me.nudLoop1IoutMax, 380.0F)
        SetValue(Me.nudLoop1VoutDroop, 0.0F)

        SetValue(Me.nudLoop1Fsw, 500.0F)
        SetValue(Me.nudLoop1Rpcb1, 0.8F)
        Me.cboLoop1IoutOCFaultResponse.SelectedIndex = 0

        'Load Filter
        SetValue(Me.nudLoop1LoutInd, 120.0F)
        SetValue(Me.nudLoop1LoutDCR, 0.18F)
        SetValue(Me.nudLoop1LoutIsat, 86.0F)

        'Bank 1
        SetValue(Me.nudL1Bank1Cap, 470.0F)
        SetValue(Me.nudL1Bank1ESR, 4.5F)
        SetValue(Me.nudL1Bank1Quantity, 20.0F)

        'Bank 2
        SetValue(Me.nudL1Bank2Cap, 22.0F)
        SetValue(Me.nudL1Bank2ESR, 2.0F)
        SetValue(Me.nudl1Bank2Quantity, 20.0F)

        'Bank 3
        SetValue(Me.nudL1Bank3Cap, 22.0F)
        SetValue(Me.nudl1Bank3ESR, 2.0F)
        SetValue(Me.nudL1Bank3Quantity, 100.0F)


        SetValue(Me.nudLoop2Phases, 0.0F)

        DisableInactiveLoopControls()
    End Sub

    ''' <summary>
    ''' Two-loop design: loop 1 has 8 phases at 1.0 V and 350 A, and loop 2 has 2 phases at 1.2 V
    ''' and 20 A. DisableInactiveLoopControls is not called here because both loops are active.
    ''' </summary>
    Private Sub LoadSaddlebackR1IR352198Plus2Design()
        'Max/Min Input Voltages
        SetValue(Me.nudVinMax, 13.2F)
        SetValue(Me.nudVinMin, 10.8F)
        Me.cboRedundancyLevel.SelectedIndex = 1
        Me.cboRedundancyType.SelectedIndex = 0

        SetValue(Me.nudLoop1Phases, 8.0F)
        SetValue(Me.nudLoop1Vout, 1.0F)
        Me.radLoop1VoutScale1.Checked = True
        SetValue(Me.nudLoop1IoutMax, 350.0F)
        SetValue(Me.nudLoop1VoutDroop, 0.0F)


        SetValue(Me.nudLoop1Fsw, 500.0F)
        SetValue(Me.nudLoop1Rpcb1, 0.8F)
        Me.cboLoop1IoutOCFaultResponse.SelectedIndex = 0

        'Load Filter
        SetValue(Me.nudLoop1LoutInd, 120.0F)
        SetValue(Me.nudLoop1LoutDCR, 0.18F)
        SetValue(Me.nudLoop1LoutIsat, 86.0F)

        'Bank 1
        SetValue(Me.nudL1Bank1Cap, 470.0F)
        SetValue(Me.nudL1Bank1ESR, 4.5F)
        SetValue(Me.nudL1Bank1Quantity, 16.0F)

        'Bank 2
        SetValue(Me.nudL1Bank2Cap, 22.0F)
        SetValue(Me.nudL1Bank2ESR, 2.0F)
        SetValue(Me.nudl1Bank2Quantity, 16.0F)

        'Bank 3
        SetValue(Me.nudL1Bank3Cap, 22.0F)
        SetValue(Me.nudl1Bank3ESR, 2.0F)
        SetValue(Me.nudL1Bank3Quantity, 100.0F)


        ' Loop 2 gets its own output, switching, load filter and three capacitor banks, set
        ' through the nudLoop2 and nudL2 controls rather than the loop 1 ones.
        SetValue(Me.nudLoop2Phases, 2.0F)
        SetValue(Me.nudLoop2Vout, 1.2F)
        Me.radLoop2VoutScale1.Checked = True
        SetValue(Me.nudLoop2IoutMax, 20.0F)
        SetValue(Me.nudLoop2VoutDroop, 0.0F)

        SetValue(Me.nudLoop2Fsw, 500.0F)
        SetValue(Me.nudLoop2Rpcb1, 0.3F)
        Me.cboLoop2IoutOCFaultResponse.SelectedIndex = 0

        'Load Filter
        SetValue(Me.nudLoop2LoutInd, 150.0F)
        SetValue(Me.nudLoop2LoutDCR, 0.86F)
        SetValue(Me.nudLoop2LoutIsat, 70.0F)


        'Bank 1
        SetValue(Me.nudL2Bank1Cap, 470.0F)
        SetValue(Me.nudL2Bank1ESR, 4.5F)
        SetValue(Me.nudL2Bank1Quantity, 2.0F)

        'Bank 2
        SetValue(Me.nudL2Bank2Cap, 22.0F)
        SetValue(Me.nudL2Bank2ESR, 2.0F)
        SetValue(Me.nudL2Bank2Quantity, 4.0F)

        'Bank 3
        SetValue(Me.nudL2Bank3Cap, 22.0F)
        SetValue(Me.nudL2Bank3ESR, 2.0F)
        SetValue(Me.nudL2Bank3Quantity, 20.0F)

    End Sub
#End Region
End Class
