' Checks the design's register buffer against values worked out from the wizard's inputs, ticks or
' clears every warning item, builds the design summary, and copies the form's inputs into the
' device-in-design model. CheckCommon reads current register values with GetBufferValue and passes
' each register, an expected value or range, a message and a flag to the CheckRegister helpers.
' The loop 2 checks in CheckCommon and the loop 2 copy in SaveSettings run only when the loop 2
' phase count is nonzero. SaveSettings returns 0 when every copy succeeds and -1 when any
' assignment throws.
Partial Public Class SaddlebackDesignWizard
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Bank 1 ESR and capacitance inputs for each loop, declared WithEvents so handlers can attach;
    ''' SaveSettings reads them into the matching LoopNumber fields.
    ''' </summary>
    Public WithEvents nudL1Bank1ESR As System.Windows.Forms.NumericUpDown
    Public WithEvents nudL1Bank1Cap As System.Windows.Forms.NumericUpDown
    Public WithEvents nudL2Bank1ESR As System.Windows.Forms.NumericUpDown
    Public WithEvents nudL2Bank1Cap As System.Windows.Forms.NumericUpDown

    ''' <summary>
    ''' Runs each rule in turn: reserved addresses, the fixed OVP threshold, the phase current
    ''' limit, then the loop 1 registers and, if loop 2 has phases, the matching L1_ registers.
    ''' </summary>
    Private Sub CheckCommon()
        Dim nSADDR As Integer

        ' The address checks fire only when the current buffer value is in this list; a value
        ' outside it gets no check at all.
        Dim reservedDeviceAddresses() As Integer = {0, 1, 2, 3, 4, 5, 6, 7, 8, 12, 40, 55, 97, 120, 121, 122, 123, 124, 125, 126, 127}
        nSADDR = GetBufferValue(SaddlebackRegisterList.Saddleback.I2C_DEVICE_ADDR)
        If Array.Exists(Of Integer)(reservedDeviceAddresses, Function(i As Integer) i = nSADDR) Then
            ' A reserved I2C address makes 16 the expected value passed to the helper.
            CheckRegisterValue(SaddlebackRegisterList.Saddleback.I2C_DEVICE_ADDR, 16, "Don’t set to the reserved addresses", True)
        End If

        nSADDR = GetBufferValue(SaddlebackRegisterList.Saddleback.PMB_DEVICE_ADDR)
        If Array.Exists(Of Integer)(reservedDeviceAddresses, Function(i As Integer) i = nSADDR) Then
            ' The PMBus address uses 64 as its expected value instead.
            CheckRegisterValue(SaddlebackRegisterList.Saddleback.PMB_DEVICE_ADDR, 64, "Don’t set to the reserved addresses", True)
        End If

        Dim nFixedOVPThreshValue As Single
        Dim nVoutScale As Single
        ' If neither scale option is checked, nVoutScale keeps its default of 0, so loop 1 adds
        ' nothing to nVoutMax.
        If radLoop1VoutScale1.Checked = True Then
            nVoutScale = 1
        ElseIf radLoop1VoutScale0p5.Checked = True Then
            nVoutScale = 0.5
        End If

        Dim nVoutScale2 As Single
        If radLoop2VoutScale1.Checked = True Then
            nVoutScale2 = 1
        ElseIf radLoop2VoutScale0p5.Checked = True Then
            nVoutScale2 = 0.5
        End If

        ' nVoutMax ends up as the larger of the two scaled output voltages, with loop 2 counted
        ' only when it has phases.
        Dim nVoutMax As Single = nVoutScale * CType(nudLoop1Vout.Value, Single)


        If nudLoop2Phases.Value > 0 Then
            If (nVoutScale2 * CType(nudLoop2Vout.Value, Single)) > nVoutMax Then
                nVoutMax = nVoutScale2 * CType(nudLoop2Vout.Value, Single)
            End If
        End If

        ' The threshold code is chosen from 120% of nVoutMax, for example a scale of 1 and Vout
        ' 1.05 gives 1.26, which falls in the second band and selects 2. Above 2.45 no branch
        ' matches and the value stays at its default of 0, the same as the last band.
        If (nVoutMax * 1.2) <= 1.2 Then
            nFixedOVPThreshValue = 1
        ElseIf (nVoutMax * 1.2) <= 1.275 Then
            nFixedOVPThreshValue = 2
        ElseIf (nVoutMax * 1.2) <= 1.35 Then
            nFixedOVPThreshValue = 3
        ElseIf (nVoutMax * 1.2) <= 2.45 Then
            nFixedOVPThreshValue = 0
        End If

        CheckRegisterValue(SaddlebackRegisterList.Saddleback.FIXED_OVP_THRESH, CInt(nFixedOVPThreshValue), "Set greater than 120% of Vout", False)

        ' The minimum is 2 × (14 + decoded value / phases); for example, a decoded value of 60 on
        ' 4 phases gives 2 × (14 + 15) = 58. The result is converted to Integer on assignment, and
        ' the phase count comes from Device(SelectedDeviceIndex), not from DeviceInDesign.
        Dim nMinPhaseCurLimit As Integer = (2 * (14 + DecodeLinear11Value(LOOP_1, 70) / Device(SelectedDeviceIndex).LoopNumber(LOOP_1).NumberOfPhases))
        If (nMinPhaseCurLimit <= 255) Then
            ' The check is skipped when the minimum exceeds 255; otherwise the range passed runs
            ' from the minimum to two above it.
            CheckRegisterRangeGreater(SaddlebackRegisterList.Saddleback.L0_PHASE_CURRENT_LIMIT, nMinPhaseCurLimit, nMinPhaseCurLimit + 2, "Set a minimum of 15A above OC fault per phase", False)
        End If

        Dim nDutyCycle As Single
        Dim nMinOffTime As Double
        Dim nMinOffTimeValue As Integer

        'L0_MIN_OFF_TIME
        nDutyCycle = Convert.ToSingle(nudLoop1Vout.Value / nudVinMax.Value)
        ' Off time = round((667 − (10^6 / Fsw) × duty) / 41.67), with duty computed as Vout /
        ' VinMax. For example, Vout 1 and VinMax 12 give a duty of 0.0833, and Fsw 500 then gives
        ' (667 − 166.7) / 41.67 ≈ 12.0, so 12 is expected. Math.Round rounds an exact half to the
        ' even neighbour.
        nMinOffTime = Math.Round((667 - ((10 ^ 6) / Convert.ToDouble(nudLoop1Fsw.Value)) * nDutyCycle) / 41.67)
        nMinOffTimeValue = CInt(nMinOffTime)
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_MIN_OFF_TIME, nMinOffTimeValue, "Set to this Off Time to limit Fsw to 1.5Mhz", True)

        'L0_AVS_TRANSITION_RATE
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L0_AVS_TRANSITION_RATE, 1, 6682, "Never set to 0 or greater than 25mv/usec", False)

        'L0_P_BOOST, L0_D_BOOST
        If nudLoop1VoutDroop.Value = 0 Then                         'VOUT_DROOP = 0
            ' Droop values above 0 but below 0.25390625 match neither branch, so P_BOOST and
            ' D_BOOST go unchecked.
            CheckRegisterRange(SaddlebackRegisterList.Saddleback.L0_P_BOOST, 0, 20, "Typical Range for VOUT_DROOP = 0", False)
            CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_D_BOOST, 0, "Typical value for VOUT_DROOP = 0", False)
        ElseIf Convert.ToDouble(nudLoop1VoutDroop.Value) >= 0.25390625 Then  'VOUT_DROOP >= 0.254m
            CheckRegisterRange(SaddlebackRegisterList.Saddleback.L0_P_BOOST, 2, 7, "Typical Range for VOUT_DROOP => 0.254m", False)
            CheckRegisterRange(SaddlebackRegisterList.Saddleback.L0_D_BOOST, 1, 5, "Typical Range for VOUT_DROOP => 0.254m", False)
        End If

        'L0_CMD_VOUT_SCALE_LOOP
        If nudLoop1Vout.Value < 2 Then
            ' The expected scale code depends only on the 2.0 V boundary: 0xE808 below it and
            ' 0xE804 at or above it.
            CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_CMD_VOUT_SCALE_LOOP, &HE808, "Vout Scale = 1:1 (0xE808) if VOUT_COMMAND < 2.0V", False)
        Else
            CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_CMD_VOUT_SCALE_LOOP, &HE804, "Vout Scale = 1:1 (0xE808) if VOUT_COMMAND >= 2.0V", False)
        End If

        'L0_CMD_RESET_TRANSITION_RATE
        Dim nResetTransitionRate As Integer
        ' A nonzero rate is checked against the span between 0xE8C9 and 0xE830, while a zero rate
        ' is checked against 0xE830 alone.
        nResetTransitionRate = GetBufferValue(SaddlebackRegisterList.Saddleback.L0_CMD_RESET_TRANSITION_RATE)
        If nResetTransitionRate <> 0 Then
            CheckRegisterRangeSmaller(SaddlebackRegisterList.Saddleback.L0_CMD_RESET_TRANSITION_RATE, &HE8C9, &HE830, "Never set to 0 or greater than 25mv/usec", True)
        Else
            CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_CMD_RESET_TRANSITION_RATE, &HE830, "Never set to 0 or greater than 25mv/usec", True)
        End If

        ' The loop 2 checks repeat the loop 1 rules on the L1_ registers, using loop 2's Vout, Fsw
        ' and droop inputs. VinMax is shared by both loops.
        If nudLoop2Phases.Value <> 0 Then
            ' Uses the same formula as loop 1, but with LOOP_2's decoded value and phase count.
            nMinPhaseCurLimit = (2 * (14 + DecodeLinear11Value(LOOP_2, 70) / Device(SelectedDeviceIndex).LoopNumber(LOOP_2).NumberOfPhases))
            If (nMinPhaseCurLimit <= 255) Then
                CheckRegisterRangeGreater(SaddlebackRegisterList.Saddleback.L1_PHASE_CURRENT_LIMIT, nMinPhaseCurLimit, nMinPhaseCurLimit + 2, "Set a minimum of 15A above OC fault per phase", False)
            End If

            'L1_MIN_OFF_TIME
            nDutyCycle = Convert.ToSingle(nudLoop2Vout.Value / nudVinMax.Value)
            nMinOffTime = Math.Round((667 - ((10 ^ 6) / Convert.ToDouble(nudLoop2Fsw.Value)) * nDutyCycle) / 41.67)
            nMinOffTimeValue = CInt(nMinOffTime)
            CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_MIN_OFF_TIME, nMinOffTimeValue, "Set to this Off Time to limit Fsw to 1.5Mhz", True)

            'L1_AVS_TRANSITION_RATE
            CheckRegisterRange(SaddlebackRegisterList.Saddleback.L1_AVS_TRANSITION_RATE, 1, 6682, "Never set to 0 or greater than 25mv/usec", False)

            'L1_P_BOOST, L1_D_BOOST
            If nudLoop2VoutDroop.Value = 0 Then                         'VOUT_DROOP = 0
                CheckRegisterRange(SaddlebackRegisterList.Saddleback.L1_P_BOOST, 0, 20, "Typical Range for VOUT_DROOP = 0", False)
                CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_D_BOOST, 0, "Typical value for VOUT_DROOP = 0", False)
            ElseIf Convert.ToDouble(nudLoop2VoutDroop.Value) >= 0.25390625 Then  'VOUT_DROOP >= 0.254m
                CheckRegisterRange(SaddlebackRegisterList.Saddleback.L1_P_BOOST, 2, 7, "Typical Range for VOUT_DROOP => 0.254m", False)
                CheckRegisterRange(SaddlebackRegisterList.Saddleback.L1_D_BOOST, 1, 5, "Typical Range for VOUT_DROOP => 0.254m", False)
            End If

            'L1_CMD_VOUT_SCALE_LOOP
            If nudLoop2Vout.Value < 2 Then
                CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_CMD_VOUT_SCALE_LOOP, &HE808, "Vout Scale = 1:1 (0xE808) if VOUT_COMMAND < 2.0V", False)
            Else
                CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_CMD_VOUT_SCALE_LOOP, &HE804, "Vout Scale = 1:1 (0xE808) if VOUT_COMMAND >= 2.0V", False)
            End If

            'L1_CMD_RESET_TRANSITION_RATE
            Dim nResetTransitionRate2 As Integer
            ' This block keeps its own variable, so the loop 1 reading above is left as it was.
            nResetTransitionRate2 = GetBufferValue(SaddlebackRegisterList.Saddleback.L1_CMD_RESET_TRANSITION_RATE)
            If nResetTransitionRate2 <> 0 Then
                CheckRegisterRangeSmaller(SaddlebackRegisterList.Saddleback.L1_CMD_RESET_TRANSITION_RATE, &HE8C9, &HE830, "Never set to 0 or greater than 25mv/usec", True)
            Else
                CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_CMD_RESET_TRANSITION_RATE, &HE830, "Never set to 0 or greater than 25mv/usec", True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sets the Checked state of the first noWarningItem entries to match the master box.
    ''' noWarningItem must not exceed the list's item count, or indexing Items throws.
    ''' </summary>
    Private Sub chkWarningItemCheckAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkWarningItemCheckAll.CheckedChanged
        Dim i As Integer

        If chkWarningItemCheckAll.Checked = True Then
            For i = 0 To noWarningItem - 1
                lvwWarningItems.Items(i).Checked = True
            Next i
        Else
            For i = 0 To noWarningItem - 1
                lvwWarningItems.Items(i).Checked = False
            Next i
        End If
    End Sub



    ''' <summary>
    ''' Passes the buffer accessor and the two decoders as delegates, along with the target list
    ''' views, tab control, loop 2 phase input and note label, so the shared routine can fill the
    ''' summary lists from this form's state.
    ''' </summary>
    Private Sub GenerateDesignSummaryList()
        SaddlebackDesignWizardShared.GenerateDesignSummaryList(SaddlebackRegDesigner, AddressOf GetBufferValue, AddressOf DecodeDeviceInDesignRegister, AddressOf DecodePMBusValue, PMBusCommandListForConfigChecker,
                                                             lvwCommonRegDecode, lvwLoop1RegDecode, lvwLoop2RegDecode, nudLoop2Phases, tabRegList, lblDesignSummaryLoop2Note)
    End Sub

    ''' <summary>
    ''' Copies the form inputs into DeviceInDesign.LoopNumber, without reading or validating the
    ''' register buffer.
    ''' </summary>
    Private Function SaveSettings() As Integer

        Dim retVal As Integer = 0

        Try
            ' VinMax and VinMin come from single shared controls and are written to both loops.
            DeviceInDesign.LoopNumber(LOOP_1).nudVinMax = CType(nudVinMax.Value, Single)
            DeviceInDesign.LoopNumber(LOOP_1).nudVinMin = CType(nudVinMin.Value, Single)
            ' The phase count and several bank fields take the Decimal control values directly,
            ' relying on implicit conversion to each field's type.
            DeviceInDesign.LoopNumber(LOOP_1).NumberOfPhases = nudLoop1Phases.Value
            DeviceInDesign.LoopNumber(LOOP_1).nudVout = CType(nudLoop1Vout.Value, Single)
            DeviceInDesign.LoopNumber(LOOP_1).nudRpcb = CType(nudLoop1Rpcb1.Value, Single)
            DeviceInDesign.LoopNumber(LOOP_1).nudInductor = nudLoop1LoutInd.Value
            DeviceInDesign.LoopNumber(LOOP_1).nudDCR = CType(nudLoop1LoutDCR.Value, Single)
            DeviceInDesign.LoopNumber(LOOP_1).nudIsat = CType(nudLoop1LoutIsat.Value, Single)
            DeviceInDesign.LoopNumber(LOOP_1).nudBank1Cap = nudL1Bank1Cap.Value
            DeviceInDesign.LoopNumber(LOOP_1).nudBank1ESR = nudL1Bank1ESR.Value
            DeviceInDesign.LoopNumber(LOOP_1).nudBank1Quantity = nudL1Bank1Quantity.Value
            DeviceInDesign.LoopNumber(LOOP_1).nudBank2Cap = nudL1Bank2Cap.Value
            DeviceInDesign.LoopNumber(LOOP_1).nudBank2ESR = nudL1Bank2ESR.Value
            DeviceInDesign.LoopNumber(LOOP_1).nudBank2Quantity = nudl1Bank2Quantity.Value
            DeviceInDesign.LoopNumber(LOOP_1).nudBank3Cap = nudL1Bank3Cap.Value
            DeviceInDesign.LoopNumber(LOOP_1).nudBank3ESR = nudl1Bank3ESR.Value
            DeviceInDesign.LoopNumber(LOOP_1).nudBank3Quantity = nudL1Bank3Quantity.Value
            DeviceInDesign.LoopNumber(LOOP_1).nudBank4Cap = nudL1Bank4Cap.Value
            DeviceInDesign.LoopNumber(LOOP_1).nudBank4ESR = nudL1Bank4ESR.Value
            DeviceInDesign.LoopNumber(LOOP_1).nudBank4Quantity = nudL1Bank4Quantity.Value
            ' With zero loop 2 phases, the LOOP_2 entry is left untouched and keeps whatever
            ' values it already held.
            If nudLoop2Phases.Value <> 0 Then
                DeviceInDesign.LoopNumber(LOOP_2).nudVinMax = CType(nudVinMax.Value, Single)
                DeviceInDesign.LoopNumber(LOOP_2).nudVinMin = CType(nudVinMin.Value, Single)
                DeviceInDesign.LoopNumber(LOOP_2).NumberOfPhases = nudLoop2Phases.Value
                DeviceInDesign.LoopNumber(LOOP_2).nudVout = CType(nudLoop2Vout.Value, Single)
                DeviceInDesign.LoopNumber(LOOP_2).nudRpcb = CType(nudLoop2Rpcb1.Value, Single)
                DeviceInDesign.LoopNumber(LOOP_2).nudInductor = nudLoop2LoutInd.Value
                DeviceInDesign.LoopNumber(LOOP_2).nudDCR = CType(nudLoop2LoutDCR.Value, Single)
                DeviceInDesign.LoopNumber(LOOP_2).nudIsat = CType(nudLoop2LoutIsat.Value, Single)
                DeviceInDesign.LoopNumber(LOOP_2).nudBank1Cap = nudL2Bank1Cap.Value
                DeviceInDesign.LoopNumber(LOOP_2).nudBank1ESR = nudL2Bank1ESR.Value
                DeviceInDesign.LoopNumber(LOOP_2).nudBank1Quantity = nudL2Bank1Quantity.Value
                DeviceInDesign.LoopNumber(LOOP_2).nudBank2Cap = nudL2Bank2Cap.Value
                DeviceInDesign.LoopNumber(LOOP_2).nudBank2ESR = nudL2Bank2ESR.Value
                DeviceInDesign.LoopNumber(LOOP_2).nudBank2Quantity = nudL2Bank2Quantity.Value
                DeviceInDesign.LoopNumber(LOOP_2).nudBank3Cap = nudL2Bank3Cap.Value
                DeviceInDesign.LoopNumber(LOOP_2).nudBank3ESR = nudL2Bank3ESR.Value
                DeviceInDesign.LoopNumber(LOOP_2).nudBank3Quantity = nudL2Bank3Quantity.Value
                DeviceInDesign.LoopNumber(LOOP_2).nudBank4Cap = nudL2Bank4Cap.Value
                DeviceInDesign.LoopNumber(LOOP_2).nudBank4ESR = nudL2Bank4ESR.Value
                DeviceInDesign.LoopNumber(LOOP_2).nudBank4Quantity = nudL2Bank4Quantity.Value
            End If

            retVal = 0
        Catch ex As Exception
            ' Any exception during the copy is caught here, but fields assigned before the failure
            ' keep their new values.
            retVal = -1
        End Try 'Save Setting

        Return retVal

    End Function

End Class
