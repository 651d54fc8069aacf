Partial Public Class SaddlebackR1DesignWizard
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The design inputs into the register image: phase count (loop 2 without phases is held off through
    ''' DISABLE_OUTPUT, as System Settings does), VOUT_COMMAND, VOUT_SCALE_LOOP, VOUT_DROOP, FREQUENCY_SWITCH,
    ''' IOUT_OC_FAULT_LIMIT (Iout max), IOUT_OC_FAULT_RESPONSE, the inductance reciprocal and the DVID load
    ''' capacitance (Cout) of each loop in use. DCR, Isat, Rpcb and Vin have no register of their own.
    ''' </summary>
    Private Sub CalculateRegisterValues()
        ' The register holds the phase count minus one, so 4 phases store 3;
        ' btnStartFromExistingDesign_Click adds the 1 back when it reads a design.
        UpdateBufferValue(SaddlebackR1RegisterList.SaddlebackR1.LOOP_1_PHASE_ACTIVE_MAX, CInt(nudLoop1Phases.Value) - 1)
        ' Cout is the sum of capacitance times quantity over the four banks; for example 100 uF x
        ' 4 plus 22 uF x 10 gives 620 uF, which CalculateLoopRegisters turns into DVID units.
        CalculateLoopRegisters(LOOP_1, nudLoop1Vout.Value, nudLoop1VoutDroop.Value, nudLoop1Fsw.Value, nudLoop1IoutMax.Value, cboLoop1IoutOCFaultResponse.SelectedIndex, nudLoop1LoutInd.Value,
                               nudL1Bank1Cap.Value * nudL1Bank1Quantity.Value + nudL1Bank2Cap.Value * nudl1Bank2Quantity.Value + nudL1Bank3Cap.Value * nudL1Bank3Quantity.Value + nudL1Bank4Cap.Value * nudL1Bank4Quantity.Value)
        ' DISABLE_OUTPUT is written on every run, 2 for a loop 2 with no phases and 0 otherwise,
        ' so a two-loop design clears an earlier off state; loading tests the same 2 bit.
        UpdateBufferValue(SaddlebackR1RegisterList.SaddlebackR1.DISABLE_OUTPUT, If(nudLoop2Phases.Value = 0, 2, 0))
        ' With loop 2 off, its registers keep whatever the image already held.
        If nudLoop2Phases.Value <> 0 Then
            UpdateBufferValue(SaddlebackR1RegisterList.SaddlebackR1.LOOP_2_PHASE_ACTIVE_MAX, CInt(nudLoop2Phases.Value) - 1)
            CalculateLoopRegisters(LOOP_2, nudLoop2Vout.Value, nudLoop2VoutDroop.Value, nudLoop2Fsw.Value, nudLoop2IoutMax.Value, cboLoop2IoutOCFaultResponse.SelectedIndex, nudLoop2LoutInd.Value,
                                   nudL2Bank1Cap.Value * nudL2Bank1Quantity.Value + nudL2Bank2Cap.Value * nudL2Bank2Quantity.Value + nudL2Bank3Cap.Value * nudL2Bank3Quantity.Value + nudL2Bank4Cap.Value * nudL2Bank4Quantity.Value)
        End If
    End Sub

    ''' <summary>L (nH) and Cout (uF) go in as the register designer's help gives: 1024 * 20.833 / L in 8 bits, Cout in 50 uF units.</summary>
    Private Sub CalculateLoopRegisters(loopIndex As Integer, vout As Single, droop As Single, fsw As Single, ioutMax As Single, ocResponse As Integer, inductance As Single, cout As Single)
        ' VOUT_COMMAND goes through the Linear16 encoder and the other commands through the
        ' Linear11 one; LoadLoopInputs decodes each with the matching decoder.
        EncodeLinear16Value(loopIndex, cmdVOUT_COMMAND, vout)
        EncodeLinear11Value(loopIndex, cmdVOUT_SCALE_LOOP)
        EncodeLinear11Value(loopIndex, cmdVOUT_DROOP, droop)
        EncodeLinear11Value(loopIndex, cmdFREQUENCY_SWITCH, fsw)
        EncodeLinear11Value(loopIndex, cmdIOUT_OC_FAULT_LIMIT, ioutMax)
        ' A ComboBox reports SelectedIndex -1 when nothing is selected, and then the OC response
        ' register keeps its image value.
        If ocResponse >= 0 Then EncodeLinear11Value(loopIndex, cmdIOUT_OC_FAULT_RESPONSE, ocResponse)
        With SaddlebackR1RegisterList.SaddlebackR1
            ' 1024 * 20.833 is 21332.992, so 150 nH gives 142.2, stored as 142; anything under
            ' about 83.66 nH, including 0 (the division gives infinity), is held at 255.
            UpdateBufferValue(If(loopIndex = LOOP_1, .L0_INDUCTANCE_RECIPROCAL, .L1_INDUCTANCE_RECIPROCAL), Math.Min(255, Math.Round(1024 * 20.833 / inductance)))
            ' Math.Round rounds halves to even: 620 uF gives 12.4, stored as 12, and 625 uF gives
            ' 12.5, also stored as 12. Up and down get the same count.
            UpdateBufferValue(If(loopIndex = LOOP_1, .L0_DVID_CAP_UP, .L1_DVID_CAP_UP), Math.Round(cout / 50))
            UpdateBufferValue(If(loopIndex = LOOP_1, .L0_DVID_CAP_DOWN, .L1_DVID_CAP_DOWN), Math.Round(cout / 50))
        End With
    End Sub

    ''' <summary>Runs the checks of the design's loop configuration and lists the errors and warnings.</summary>
    Private Sub GenerateConfigCheckerReport()
        ' The checks read registers through GetBufferValue, so CalculateRegisterValues must run
        ' first for them to see the current inputs.
        BeginChecks(AddressOf GetBufferValue)
        ' A loop 2 with zero phases selects the single-loop check set.
        If nudLoop2Phases.Value = 0 Then
            CheckXPlus0LoopConfigurationWithVDRVMonitoring()
        Else
            CheckXPlusYLoopConfigurationWithVDRVMonitoring()
        End If
        ' The counts are kept because the arrays below are larger than the lists they hold.
        noErrorItem = CheckErrors.Count : noWarningItem = CheckWarnings.Count
        ' A VB upper bound is inclusive, so each array has at least 201 slots and the copy fits;
        ' the slots past the count stay Nothing, which is why RunConfigCorrection takes only the
        ' counted entries.
        ReDim ErrorItemCheckList(Math.Max(200, noErrorItem)) : CheckErrors.CopyTo(ErrorItemCheckList)
        ReDim WarningItemCheckList(Math.Max(200, noWarningItem)) : CheckWarnings.CopyTo(WarningItemCheckList)
        ShowCheckerReport(CheckErrors, CheckWarnings, lvwErrorItems, lvwWarningItems, chkWarningItemCheckAll)
    End Sub

    Private Sub RunConfigCorrection()
        ' Only the counted entries are passed, and corrections are written back into the register
        ' image through UpdateBufferValue.
        SaddlebackDesignWizardShared.RunConfigCorrection(ErrorItemCheckList.Take(noErrorItem).ToList, WarningItemCheckList.Take(noWarningItem).ToList, lvwWarningItems, AddressOf UpdateBufferValue)
    End Sub

    Private Sub chkWarningItemCheckAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkWarningItemCheckAll.CheckedChanged
        ' Every warning row present at the time follows the box; rows added later are not touched
        ' here.
        For Each item As ListViewItem In lvwWarningItems.Items
            item.Checked = chkWarningItemCheckAll.Checked
        Next
    End Sub

    Private Sub GenerateDesignSummaryList()
        ' The summary decodes the current register image; the loop 2 phase control and the note
        ' label are handed over with the list views.
        SaddlebackDesignWizardShared.GenerateDesignSummaryList(SaddlebackR1RegDesigner, AddressOf GetBufferValue, AddressOf DecodeDeviceInDesignRegister, AddressOf DecodePMBusValue, PMBusCommandListForConfigChecker,
                                                             lvwCommonRegDecode, lvwLoop1RegDecode, lvwLoop2RegDecode, nudLoop2Phases, tabRegList, lblDesignSummaryLoop2Note)
    End Sub

    ''' <summary>Stores the design inputs with the loops of the design (loop 2 only when it has phases). 0 on success, -1 on failure.</summary>
    Private Function SaveSettings() As Integer
        ' Any exception becomes -1, which btnWriteToGUI_Click shows as a failed write; loop 1's
        ' inputs may already be stored when loop 2 throws.
        Try
            ' The bank array runs capacitance, ESR, quantity for each bank in turn, the order
            ' StoreLoopInputs indexes.
            StoreLoopInputs(DeviceInDesign.LoopNumber(LOOP_1), nudLoop1Phases, nudLoop1Vout, nudLoop1Rpcb1, nudLoop1LoutInd, nudLoop1LoutDCR, nudLoop1LoutIsat,
                            {nudL1Bank1Cap, nudL1Bank1ESR, nudL1Bank1Quantity, nudL1Bank2Cap, nudL1Bank2ESR, nudl1Bank2Quantity, nudL1Bank3Cap, nudl1Bank3ESR, nudL1Bank3Quantity, nudL1Bank4Cap, nudL1Bank4ESR, nudL1Bank4Quantity})
            ' With loop 2 off, its stored inputs keep their earlier values.
            If nudLoop2Phases.Value <> 0 Then
                StoreLoopInputs(DeviceInDesign.LoopNumber(LOOP_2), nudLoop2Phases, nudLoop2Vout, nudLoop2Rpcb1, nudLoop2LoutInd, nudLoop2LoutDCR, nudLoop2LoutIsat,
                                {nudL2Bank1Cap, nudL2Bank1ESR, nudL2Bank1Quantity, nudL2Bank2Cap, nudL2Bank2ESR, nudL2Bank2Quantity, nudL2Bank3Cap, nudL2Bank3ESR, nudL2Bank3Quantity, nudL2Bank4Cap, nudL2Bank4ESR, nudL2Bank4Quantity})
            End If
            Return 0
        Catch ex As Exception
            Return -1
        End Try
    End Function

    Private Sub StoreLoopInputs(lp As DeviceClass.LoopClass, phases As NumericUpDown, vout As NumericUpDown, rpcb As NumericUpDown, ind As NumericUpDown, dcr As NumericUpDown, isat As NumericUpDown, banks() As NumericUpDown)
        ' Vin limits come from the shared controls, so each stored loop gets the same pair.
        lp.nudVinMax = nudVinMax.Value : lp.nudVinMin = nudVinMin.Value
        lp.NumberOfPhases = phases.Value : lp.nudVout = vout.Value : lp.nudRpcb = rpcb.Value
        lp.nudInductor = ind.Value : lp.nudDCR = dcr.Value : lp.nudIsat = isat.Value
        ' Bank n sits at indexes 3(n-1) to 3(n-1)+2; bank 3's ESR, for example, is banks(7).
        lp.nudBank1Cap = banks(0).Value : lp.nudBank1ESR = banks(1).Value : lp.nudBank1Quantity = banks(2).Value
        lp.nudBank2Cap = banks(3).Value : lp.nudBank2ESR = banks(4).Value : lp.nudBank2Quantity = banks(5).Value
        lp.nudBank3Cap = banks(6).Value : lp.nudBank3ESR = banks(7).Value : lp.nudBank3Quantity = banks(8).Value
        lp.nudBank4Cap = banks(9).Value : lp.nudBank4ESR = banks(10).Value : lp.nudBank4Quantity = banks(11).Value
    End Sub

    ''' <summary>
    ''' CheckedChanged fires for the button being cleared as well as the one being set, so one click
    ''' can redraw the schematic twice.
    ''' </summary>
    Private Sub radVoutScale_CheckedChanged(sender As Object, e As EventArgs) Handles radLoop1VoutScale1.CheckedChanged, radLoop1VoutScale0p5.CheckedChanged, radLoop2VoutScale1.CheckedChanged, radLoop2VoutScale0p5.CheckedChanged
        ChangeDesignInputWindowSchematics()
    End Sub

    ''' <summary>A new design starts from the selected device's register image and the default inputs.</summary>
    Private Sub btnStartNewDesign_Click(sender As Object, e As EventArgs) Handles btnStartNewDesign.Click
        ' Clone gives DeviceInDesign its own array, so edits leave the selected device untouched
        ' until a write puts DeviceInDesign in its place; past the end of the list the current
        ' buffer stays.
        If SelectedDeviceIndex < Device.Count Then DeviceInDesign.Buffer = CType(Device(SelectedDeviceIndex).Buffer.Clone, String())
        tabDesignWizard.SelectedIndex = TabIndex_DesignInput
    End Sub

    ''' <summary>An existing design is a saved .txt/.mic file: its image, and the inputs read back from it.</summary>
    Private Sub btnStartFromExistingDesign_Click(sender As Object, e As EventArgs) Handles btnStartFromExistingDesign.Click
        Dim dlg As New OpenFileDialog With {.Filter = "Design Files (*.txt;*.mic)|*.txt;*.mic"}
        ' A cancelled dialog leaves the design and the tab as they were.
        If dlg.ShowDialog() <> DialogResult.OK Then Exit Sub
        Dim image As String() = LoadSaddlebackR1RegisterMap(SelectedDeviceIndex, dlg)
        ' When no image comes back the current design stays unchanged.
        If image Is Nothing Then Exit Sub
        DeviceInDesign.Buffer = image
        SetValue(nudLoop1Phases, GetBufferValue(SaddlebackR1RegisterList.SaddlebackR1.LOOP_1_PHASE_ACTIVE_MAX) + 1)
        ' For example, DISABLE_OUTPUT 3 has the 2 bit set and gives 0 phases, while 1 lacks it and
        ' gives LOOP_2_PHASE_ACTIVE_MAX + 1.
        SetValue(nudLoop2Phases, If((GetBufferValue(SaddlebackR1RegisterList.SaddlebackR1.DISABLE_OUTPUT) And 2) = 2, 0, GetBufferValue(SaddlebackR1RegisterList.SaddlebackR1.LOOP_2_PHASE_ACTIVE_MAX) + 1))
        LoadLoopInputs(LOOP_1, nudLoop1Vout, radLoop1VoutScale1, radLoop1VoutScale0p5, nudLoop1VoutDroop, nudLoop1Fsw, nudLoop1IoutMax, cboLoop1IoutOCFaultResponse, nudLoop1LoutInd)
        ' When loop 2 is off its input controls keep their previous values.
        If nudLoop2Phases.Value <> 0 Then LoadLoopInputs(LOOP_2, nudLoop2Vout, radLoop2VoutScale1, radLoop2VoutScale0p5, nudLoop2VoutDroop, nudLoop2Fsw, nudLoop2IoutMax, cboLoop2IoutOCFaultResponse, nudLoop2LoutInd)
        tabDesignWizard.SelectedIndex = TabIndex_DesignInput
    End Sub

    ''' <summary>A loop's inputs back from the registers CalculateLoopRegisters fills; Cout (the banks' sum) comes back in the first bank, in 50 uF units.</summary>
    Private Sub LoadLoopInputs(loopIndex As Integer, vout As NumericUpDown, scale1 As RadioButton, scale0p5 As RadioButton, droop As NumericUpDown, fsw As NumericUpDown, ioutMax As NumericUpDown, ocResponse As ComboBox, inductance As NumericUpDown)
        SetValue(vout, DecodeLinear16Value(loopIndex, cmdVOUT_COMMAND))
        ' Only an exact 0.5 selects the half scale; any other decoded value selects scale 1.
        If DecodeLinear11Value(loopIndex, cmdVOUT_SCALE_LOOP) = 0.5 Then scale0p5.Checked = True Else scale1.Checked = True
        ' The decoded droop is scaled by 5/256, so a decoded 51.2 shows as 1.0.
        SetValue(droop, DecodeLinear11Value(loopIndex, cmdVOUT_DROOP) * 5 / 256)
        SetValue(fsw, DecodeLinear11Value(loopIndex, cmdFREQUENCY_SWITCH))
        SetValue(ioutMax, DecodeLinear11Value(loopIndex, cmdIOUT_OC_FAULT_LIMIT))
        With SaddlebackR1RegisterList.SaddlebackR1
            ' Bytes &HC0, &HF0 and &HF8 select items 0, 1 and 2; any other byte gives -1, clearing
            ' the selection, and CalculateLoopRegisters then leaves the register alone.
            ocResponse.SelectedIndex = Array.IndexOf({&HC0, &HF0, &HF8}, GetBufferValue(If(loopIndex = LOOP_1, .L0_CMD_IOUT_OC_FAULT_RESPONSE, .L1_CMD_IOUT_OC_FAULT_RESPONSE)))
            Dim reciprocal As Integer = GetBufferValue(If(loopIndex = LOOP_1, .L0_INDUCTANCE_RECIPROCAL, .L1_INDUCTANCE_RECIPROCAL))
            ' A zero register leaves the inductance control as it was; 142 reads back as 150.23
            ' nH, not the 150 that was entered.
            If reciprocal <> 0 Then SetValue(inductance, 1024 * 20.833 / reciprocal)
            ' The bank split is not kept: a register count of 12 reloads as 12 x 50 uF = 600 uF in
            ' bank 1, not the 620 uF entered, and the bank ESR values are not touched.
            SetValue(If(loopIndex = LOOP_1, nudL1Bank1Cap, nudL2Bank1Cap), 50)
            SetValue(If(loopIndex = LOOP_1, nudL1Bank1Quantity, nudL2Bank1Quantity), GetBufferValue(If(loopIndex = LOOP_1, .L0_DVID_CAP_UP, .L1_DVID_CAP_UP)))
            For Each quantity In If(loopIndex = LOOP_1, {nudl1Bank2Quantity, nudL1Bank3Quantity, nudL1Bank4Quantity}, {nudL2Bank2Quantity, nudL2Bank3Quantity, nudL2Bank4Quantity}) : quantity.Value = 0 : Next
        End With
    End Sub

    ''' <summary>
    ''' The image of standard design index (0 = 3+0, 1 = 8+2, 2 = 10+0): the design's inputs through this
    ''' wizard's calculation, with every checker error and warning corrected, on an IR35219 image.
    ''' </summary>
    Friend Shared Function StandardDesignImage(index As Integer) As String()
        ' The wizard form is created hidden and disposed when the block ends.
        Using w As New SaddlebackR1DesignWizard
            ' An index outside 0 to 2 loads no design, so the steps below work on the new form's
            ' initial inputs.
            Select Case index
                Case 0 : w.LoadSaddlebackR1IR352193Plus0Design()
                Case 1 : w.LoadSaddlebackR1IR352198Plus2Design()
                Case 2 : w.LoadSaddlebackR1IR3521910Plus0Design()
            End Select
            ' Each step reads the image left by the one before, so the order calculate, check,
            ' correct must hold.
            w.CalculateRegisterValues()
            w.chkWarningItemCheckAll.Checked = True
            w.GenerateConfigCheckerReport()
            w.RunConfigCorrection()
            ' The buffer array is returned and outlives the disposed form.
            Return w.DeviceInDesign.Buffer
        End Using
    End Function

End Class

''' <summary>The three standard IR35219 designs the wizard's Load Standard Design offers (see StandardDesignImage), made once.</summary>
Public Module SaddlebackR1DesignWindowConfigFiles
    ''' <summary>
    ''' Three slots, one per standard design, each Nothing until first requested.
    ''' </summary>
    Private images As String()() = New String(2)() {}

    Private Function Image(index As Integer) As String()
        ' Each image is built once on first access and kept for the rest of the run; an index
        ' outside 0 to 2 throws from the array.
        If images(index) Is Nothing Then images(index) = SaddlebackR1DesignWizard.StandardDesignImage(index)
        ' Every call returns the same array, so a caller that changes it changes the cached image
        ' for all later callers.
        Return images(index)
    End Function

    ''' <summary>
    ''' Indexes 0, 1 and 2 match the cases in StandardDesignImage.
    ''' </summary>
    Public ReadOnly Property SaddlebackIR352193Plus0 As String()
        Get
            Return Image(0)
        End Get
    End Property
    Public ReadOnly Property SaddlebackIR352198Plus2 As String()
        Get
            Return Image(1)
        End Get
    End Property
    Public ReadOnly Property SaddlebackIR3521910Plus0 As String()
        Get
            Return Image(2)
        End Get
    End Property
End Module
