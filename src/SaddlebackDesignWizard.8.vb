Partial Public Class SaddlebackDesignWizard
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The design inputs into the register image: phase count, VOUT_COMMAND, VOUT_SCALE_LOOP, VOUT_DROOP,
    ''' FREQUENCY_SWITCH and IOUT_OC_FAULT_LIMIT (Iout max) of each loop in use.
    ''' </summary>
    Private Sub CalculateRegisterValues()
        UpdateBufferValue(SaddlebackRegisterList.Saddleback.LOOP_1_PHASE_ACTIVE_MAX, CInt(nudLoop1Phases.Value) - 1)
        CalculateLoopRegisters(LOOP_1, nudLoop1Vout.Value, nudLoop1VoutDroop.Value, nudLoop1Fsw.Value, nudLoop1IoutMax.Value)
        If nudLoop2Phases.Value <> 0 Then
            UpdateBufferValue(SaddlebackRegisterList.Saddleback.LOOP_2_PHASE_ACTIVE_MAX, CInt(nudLoop2Phases.Value) - 1)
            CalculateLoopRegisters(LOOP_2, nudLoop2Vout.Value, nudLoop2VoutDroop.Value, nudLoop2Fsw.Value, nudLoop2IoutMax.Value)
        End If
    End Sub

    Private Sub CalculateLoopRegisters(loopIndex As Integer, vout As Single, droop As Single, fsw As Single, ioutMax As Single)
        EncodeLinear16Value(loopIndex, &H21, vout)
        EncodeLinear11Value(loopIndex, &H29)
        EncodeLinear11Value(loopIndex, &H28, droop)
        EncodeLinear11Value(loopIndex, &H33, fsw)
        EncodeLinear11Value(loopIndex, &H46, ioutMax)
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
        SetValue(nudLoop1Vout, DecodeLinear16Value(LOOP_1, &H21))
        SetValue(nudLoop1Fsw, DecodeLinear11Value(LOOP_1, &H33))
        SetValue(nudLoop1IoutMax, DecodeLinear11Value(LOOP_1, &H46))
        tabDesignWizard.SelectedIndex = TabIndex_DesignInput
    End Sub

End Class
