Partial Public Class SaddlebackDesignWizard
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The design inputs into the register image: phase count (loop 2 without phases is held off through
    ''' DISABLE_OUTPUT, as the X+0 check wants), VOUT_COMMAND, VOUT_SCALE_LOOP, VOUT_DROOP, FREQUENCY_SWITCH,
    ''' IOUT_OC_FAULT_LIMIT (Iout max), the inductance reciprocal and the DVID load capacitance (Cout) of each
    ''' loop in use. DCR, Isat, Rpcb and Vin have no register of their own.
    ''' </summary>
    Private Sub CalculateRegisterValues()
        UpdateBufferValue(SaddlebackRegisterList.Saddleback.LOOP_1_PHASE_ACTIVE_MAX, CInt(nudLoop1Phases.Value) - 1)
        CalculateLoopRegisters(LOOP_1, nudLoop1Vout.Value, nudLoop1VoutDroop.Value, nudLoop1Fsw.Value, nudLoop1IoutMax.Value, nudLoop1LoutInd.Value,
                               nudL1Bank1Cap.Value * nudL1Bank1Quantity.Value + nudL1Bank2Cap.Value * nudl1Bank2Quantity.Value + nudL1Bank3Cap.Value * nudL1Bank3Quantity.Value + nudL1Bank4Cap.Value * nudL1Bank4Quantity.Value)
        UpdateBufferValue(SaddlebackRegisterList.Saddleback.DISABLE_OUTPUT, If(nudLoop2Phases.Value = 0, 2, 0))
        If nudLoop2Phases.Value <> 0 Then
            UpdateBufferValue(SaddlebackRegisterList.Saddleback.LOOP_2_PHASE_ACTIVE_MAX, CInt(nudLoop2Phases.Value) - 1)
            CalculateLoopRegisters(LOOP_2, nudLoop2Vout.Value, nudLoop2VoutDroop.Value, nudLoop2Fsw.Value, nudLoop2IoutMax.Value, nudLoop2LoutInd.Value,
                                   nudL2Bank1Cap.Value * nudL2Bank1Quantity.Value + nudL2Bank2Cap.Value * nudL2Bank2Quantity.Value + nudL2Bank3Cap.Value * nudL2Bank3Quantity.Value + nudL2Bank4Cap.Value * nudL2Bank4Quantity.Value)
        End If
    End Sub

    ''' <summary>L (nH) and Cout (uF) go in as the register designer's help gives: 1024 * 20.833 / L in 8 bits, Cout in 50 uF units.</summary>
    Private Sub CalculateLoopRegisters(loopIndex As Integer, vout As Single, droop As Single, fsw As Single, ioutMax As Single, inductance As Single, cout As Single)
        EncodeLinear16Value(loopIndex, cmdVOUT_COMMAND, vout)
        EncodeLinear11Value(loopIndex, cmdVOUT_SCALE_LOOP)
        EncodeLinear11Value(loopIndex, cmdVOUT_DROOP, droop)
        EncodeLinear11Value(loopIndex, cmdFREQUENCY_SWITCH, fsw)
        EncodeLinear11Value(loopIndex, cmdIOUT_OC_FAULT_LIMIT, ioutMax)
        UpdateBufferValue(If(loopIndex = LOOP_1, Saddleback.L0_INDUCTANCE_RECIPROCAL, Saddleback.L1_INDUCTANCE_RECIPROCAL), Math.Min(255, Math.Round(1024 * 20.833 / inductance)))
        UpdateBufferValue(If(loopIndex = LOOP_1, Saddleback.L0_DVID_CAP_UP, Saddleback.L1_DVID_CAP_UP), Math.Round(cout / 50))
        UpdateBufferValue(If(loopIndex = LOOP_1, Saddleback.L0_DVID_CAP_DOWN, Saddleback.L1_DVID_CAP_DOWN), Math.Round(cout / 50))
    End Sub

    ''' <summary>Runs the checks of the design's loop configuration and lists the errors and warnings.</summary>
    Private Sub GenerateConfigCheckerReport()
        BeginChecks(AddressOf GetBufferValue)
        CheckCommon()
        If nudLoop2Phases.Value = 0 Then
            CheckXPlus0LoopConfigurationWithVDRVMonitoring()
        Else
            CheckXPlusYLoopConfigurationWithVDRVMonitoring()
        End If
        noErrorItem = CheckErrors.Count : noWarningItem = CheckWarnings.Count
        ReDim ErrorItemCheckList(Math.Max(200, noErrorItem)) : CheckErrors.CopyTo(ErrorItemCheckList)
        ReDim WarningItemCheckList(Math.Max(200, noWarningItem)) : CheckWarnings.CopyTo(WarningItemCheckList)
        ShowCheckerReport(CheckErrors, CheckWarnings, lvwErrorItems, lvwWarningItems, chkWarningItemCheckAll)
    End Sub

    Private Sub RunConfigCorrection()
        SaddlebackDesignWizardShared.RunConfigCorrection(ErrorItemCheckList.Take(noErrorItem).ToList, WarningItemCheckList.Take(noWarningItem).ToList, lvwWarningItems, AddressOf UpdateBufferValue)
    End Sub

    Private Sub radVoutScale_CheckedChanged(sender As Object, e As EventArgs) Handles radLoop1VoutScale1.CheckedChanged, radLoop1VoutScale0p5.CheckedChanged, radLoop2VoutScale1.CheckedChanged, radLoop2VoutScale0p5.CheckedChanged
        ChangeDesignInputWindowSchematics()
    End Sub

    ''' <summary>A new design starts from the selected device's register image and the default inputs.</summary>
    Private Sub btnStartNewDesign_Click(sender As Object, e As EventArgs) Handles btnStartNewDesign.Click
        If SelectedDeviceIndex < Device.Count Then DeviceInDesign.Buffer = CType(Device(SelectedDeviceIndex).Buffer.Clone, String())
        tabDesignWizard.SelectedIndex = TabIndex_DesignInput
    End Sub

    ''' <summary>An existing design is a saved .txt/.mic file: its image, and the inputs read back from it.</summary>
    Private Sub btnStartFromExistingDesign_Click(sender As Object, e As EventArgs) Handles btnStartFromExistingDesign.Click
        Dim dlg As New OpenFileDialog With {.Filter = "Design Files (*.txt;*.mic)|*.txt;*.mic"}
        If dlg.ShowDialog() <> DialogResult.OK Then Exit Sub
        Dim image As String() = LoadSaddlebackRegisterMap(SelectedDeviceIndex, dlg)
        If image Is Nothing Then Exit Sub
        DeviceInDesign.Buffer = image
        SetValue(nudLoop1Phases, GetBufferValue(SaddlebackRegisterList.Saddleback.LOOP_1_PHASE_ACTIVE_MAX) + 1)
        SetValue(nudLoop2Phases, If((GetBufferValue(SaddlebackRegisterList.Saddleback.DISABLE_OUTPUT) And 2) = 2, 0, GetBufferValue(SaddlebackRegisterList.Saddleback.LOOP_2_PHASE_ACTIVE_MAX) + 1))
        LoadLoopInputs(LOOP_1, nudLoop1Vout, radLoop1VoutScale1, radLoop1VoutScale0p5, nudLoop1VoutDroop, nudLoop1Fsw, nudLoop1IoutMax, nudLoop1LoutInd)
        If nudLoop2Phases.Value <> 0 Then LoadLoopInputs(LOOP_2, nudLoop2Vout, radLoop2VoutScale1, radLoop2VoutScale0p5, nudLoop2VoutDroop, nudLoop2Fsw, nudLoop2IoutMax, nudLoop2LoutInd)
        tabDesignWizard.SelectedIndex = TabIndex_DesignInput
    End Sub

    ''' <summary>A loop's inputs back from the registers CalculateLoopRegisters fills; Cout (the banks' sum) comes back in the first bank, in 50 uF units.</summary>
    Private Sub LoadLoopInputs(loopIndex As Integer, vout As NumericUpDown, scale1 As RadioButton, scale0p5 As RadioButton, droop As NumericUpDown, fsw As NumericUpDown, ioutMax As NumericUpDown, inductance As NumericUpDown)
        SetValue(vout, DecodeLinear16Value(loopIndex, cmdVOUT_COMMAND))
        If DecodeLinear11Value(loopIndex, cmdVOUT_SCALE_LOOP) = 0.5 Then scale0p5.Checked = True Else scale1.Checked = True
        SetValue(droop, DecodeLinear11Value(loopIndex, cmdVOUT_DROOP))
        SetValue(fsw, DecodeLinear11Value(loopIndex, cmdFREQUENCY_SWITCH))
        SetValue(ioutMax, DecodeLinear11Value(loopIndex, cmdIOUT_OC_FAULT_LIMIT))
        Dim reciprocal As Integer = GetBufferValue(If(loopIndex = LOOP_1, Saddleback.L0_INDUCTANCE_RECIPROCAL, Saddleback.L1_INDUCTANCE_RECIPROCAL))
        If reciprocal <> 0 Then SetValue(inductance, 1024 * 20.833 / reciprocal)
        SetValue(If(loopIndex = LOOP_1, nudL1Bank1Cap, nudL2Bank1Cap), 50)
        SetValue(If(loopIndex = LOOP_1, nudL1Bank1Quantity, nudL2Bank1Quantity), GetBufferValue(If(loopIndex = LOOP_1, Saddleback.L0_DVID_CAP_UP, Saddleback.L1_DVID_CAP_UP)))
        For Each quantity In If(loopIndex = LOOP_1, {nudl1Bank2Quantity, nudL1Bank3Quantity, nudL1Bank4Quantity}, {nudL2Bank2Quantity, nudL2Bank3Quantity, nudL2Bank4Quantity}) : quantity.Value = 0 : Next
    End Sub

End Class
