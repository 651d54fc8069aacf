Partial Public Class SaddlebackDesignWizard
    Inherits System.Windows.Forms.Form

    Public WithEvents nudL1Bank1ESR As System.Windows.Forms.NumericUpDown
    Public WithEvents nudL1Bank1Cap As System.Windows.Forms.NumericUpDown
    Public WithEvents nudL2Bank1ESR As System.Windows.Forms.NumericUpDown
    Public WithEvents nudL2Bank1Cap As System.Windows.Forms.NumericUpDown

    ''' <summary>
    ''' The same reserved list applies to the I2C and PMBus addresses. Each hit is an error with its
    ''' own suggested address (16 or 64). Neither suggestion is in the list, so a reserved address
    ''' always produces a mismatch.
    ''' </summary>
    Private Sub CheckCommon()
        Dim nSADDR As Integer

        Dim reservedDeviceAddresses() As Integer = {0, 1, 2, 3, 4, 5, 6, 7, 8, 12, 40, 55, 97, 120, 121, 122, 123, 124, 125, 126, 127}
        nSADDR = GetBufferValue(SaddlebackRegisterList.Saddleback.I2C_DEVICE_ADDR)
        If Array.Exists(Of Integer)(reservedDeviceAddresses, Function(i As Integer) i = nSADDR) Then
            CheckRegisterValue(SaddlebackRegisterList.Saddleback.I2C_DEVICE_ADDR, 16, "Don’t set to the reserved addresses", True)
        End If

        nSADDR = GetBufferValue(SaddlebackRegisterList.Saddleback.PMB_DEVICE_ADDR)
        If Array.Exists(Of Integer)(reservedDeviceAddresses, Function(i As Integer) i = nSADDR) Then
            CheckRegisterValue(SaddlebackRegisterList.Saddleback.PMB_DEVICE_ADDR, 64, "Don’t set to the reserved addresses", True)
        End If

        Dim nFixedOVPThreshValue As Single
        Dim nVoutScale As Single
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

        ' Loop 2 only raises the maximum when it has phases. If neither scale radio button is
        ' checked the scale stays 0, which counts that loop's Vout as 0.
        Dim nVoutMax As Single = nVoutScale * CType(nudLoop1Vout.Value, Single)


        If nudLoop2Phases.Value > 0 Then
            If (nVoutScale2 * CType(nudLoop2Vout.Value, Single)) > nVoutMax Then
                nVoutMax = nVoutScale2 * CType(nudLoop2Vout.Value, Single)
            End If
        End If

        ' Thresholds compare 120% of the larger scaled Vout. For example, 1.0 V gives 1.2 and
        ' selects 1, while 1.1 V gives 1.32 and selects 3. Above 2.45 no branch runs and the value
        ' stays at its default of 0, the same as the 1.35 to 2.45 band.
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

        ' The lower bound is 2 * (14 + decoded value / phase count), with the phase count taken
        ' from the selected device rather than the form field. For example, decoded 40 with 4
        ' phases gives 2 * (14 + 10) = 48, so the register must exceed 48 and 50 is suggested. The
        ' phase count must be nonzero.
        Dim nMinPhaseCurLimit As Integer = (2 * (14 + DecodeLinear11Value(LOOP_1, 70) / Device(SelectedDeviceIndex).LoopNumber(LOOP_1).NumberOfPhases))
        ' The check is skipped entirely when the bound is above 255.
        If (nMinPhaseCurLimit <= 255) Then
            CheckRegisterRangeGreater(SaddlebackRegisterList.Saddleback.L0_PHASE_CURRENT_LIMIT, nMinPhaseCurLimit, nMinPhaseCurLimit + 2, "Set a minimum of 15A above OC fault per phase", False)
        End If

        Dim nDutyCycle As Single
        Dim nMinOffTime As Double
        Dim nMinOffTimeValue As Integer

        'L0_MIN_OFF_TIME
        nDutyCycle = Convert.ToSingle(nudLoop1Vout.Value / nudVinMax.Value)
        ' For Vout 1.0, VinMax 12 and Fsw 500: 667 - 2000 * 0.0833 = 500.3, and 500.3 / 41.67
        ' rounds to 12. Math.Round sends halves to the even number. A high duty cycle or low Fsw
        ' makes the result negative, and that negative number becomes the expected value. VinMax
        ' must be nonzero because the Decimal division throws on zero.
        nMinOffTime = Math.Round((667 - ((10 ^ 6) / Convert.ToDouble(nudLoop1Fsw.Value)) * nDutyCycle) / 41.67)
        nMinOffTimeValue = CInt(nMinOffTime)
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_MIN_OFF_TIME, nMinOffTimeValue, "Set to this Off Time to limit Fsw to 1.5Mhz", True)

        'L0_AVS_TRANSITION_RATE
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L0_AVS_TRANSITION_RATE, 1, 6682, "Never set to 0 or greater than 25mv/usec", False)

        'L0_P_BOOST, L0_D_BOOST
        If nudLoop1VoutDroop.Value = 0 Then                         'VOUT_DROOP = 0
            ' Droop above 0 but below 0.25390625 gets no boost check at all.
            CheckRegisterRange(SaddlebackRegisterList.Saddleback.L0_P_BOOST, 0, 20, "Typical Range for VOUT_DROOP = 0", False)
            CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_D_BOOST, 0, "Typical value for VOUT_DROOP = 0", False)
        ElseIf Convert.ToDouble(nudLoop1VoutDroop.Value) >= 0.25390625 Then  'VOUT_DROOP >= 0.254m
            CheckRegisterRange(SaddlebackRegisterList.Saddleback.L0_P_BOOST, 2, 7, "Typical Range for VOUT_DROOP => 0.254m", False)
            CheckRegisterRange(SaddlebackRegisterList.Saddleback.L0_D_BOOST, 1, 5, "Typical Range for VOUT_DROOP => 0.254m", False)
        End If

        'L0_CMD_VOUT_SCALE_LOOP
        If nudLoop1Vout.Value < 2 Then
            ' The 2 V threshold uses the unscaled Vout field, not the scaled value used for OVP.
            CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_CMD_VOUT_SCALE_LOOP, &HE808, "Vout Scale = 1:1 (0xE808) if VOUT_COMMAND < 2.0V", False)
        Else
            CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_CMD_VOUT_SCALE_LOOP, &HE804, "Vout Scale = 1:1 (0xE808) if VOUT_COMMAND >= 2.0V", False)
        End If

        'L0_CMD_RESET_TRANSITION_RATE
        Dim nResetTransitionRate As Integer
        ' A zero rate goes to an exact-value check against the suggested word. Any nonzero rate is
        ' compared in Linear11 against the upper limit. Both paths report errors.
        nResetTransitionRate = GetBufferValue(SaddlebackRegisterList.Saddleback.L0_CMD_RESET_TRANSITION_RATE)
        If nResetTransitionRate <> 0 Then
            CheckRegisterRangeSmaller(SaddlebackRegisterList.Saddleback.L0_CMD_RESET_TRANSITION_RATE, &HE8C9, &HE830, "Never set to 0 or greater than 25mv/usec", True)
        Else
            CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_CMD_RESET_TRANSITION_RATE, &HE830, "Never set to 0 or greater than 25mv/usec", True)
        End If

        ' Every loop 2 check runs only when loop 2 has phases. With zero phases its registers are
        ' not checked.
        If nudLoop2Phases.Value <> 0 Then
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
            nResetTransitionRate2 = GetBufferValue(SaddlebackRegisterList.Saddleback.L1_CMD_RESET_TRANSITION_RATE)
            If nResetTransitionRate2 <> 0 Then
                CheckRegisterRangeSmaller(SaddlebackRegisterList.Saddleback.L1_CMD_RESET_TRANSITION_RATE, &HE8C9, &HE830, "Never set to 0 or greater than 25mv/usec", True)
            Else
                CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_CMD_RESET_TRANSITION_RATE, &HE830, "Never set to 0 or greater than 25mv/usec", True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Ticks or unticks only the first noWarningItem rows, so the list must hold at least that many
    ''' items. Rows past the count keep their state.
    ''' </summary>
    Private Sub chkWarningItemCheckAll_CheckedChanged(sender As Object, e As EventArgs)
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
    ''' Passes only when the register is strictly greater than the lower limit. A value equal to the
    ''' limit is reported, and the suggestion is the given value, not the limit.
    ''' </summary>
    Private Sub CheckRegisterRangeGreater(register As stRegisterList, regLowerLimit As Integer, suggestedValue As Integer, reason As String, isError As Boolean)
        'Get Register Value
        Dim registerValue As Integer
        registerValue = GetBufferValue(register)

        If registerValue > regLowerLimit Then
        Else
            Dim tmpSuggestedValue As Integer = suggestedValue

            Dim stItem As stCheckerList
            stItem = New stCheckerList
            stItem.Register = register
            stItem.Value = registerValue.ToString
            stItem.NewValue = tmpSuggestedValue.ToString
            stItem.Explained = reason
            stItem.Warning = ""

            If isError = True Then
                ErrorItemCheckList(noErrorItem) = stItem
                noErrorItem += 1
            Else                'isError=False --> warning
                WarningItemCheckList(noWarningItem) = stItem
                noWarningItem += 1
            End If
        End If 'Register's Value within range?
    End Sub

    ''' <summary>
    ''' Passes when the register matches either value. On a mismatch the first value is always the
    ''' suggestion.
    ''' </summary>
    Private Sub CheckRegisterValues(register As stRegisterList, correctValue1 As Integer, correctValue2 As Integer, reason As String, isError As Boolean)
        'Check if register value is the one of the correct values if it is different from the correct value 
        Dim registerValue As Integer = &H0
        registerValue = GetBufferValue(register)
        If (registerValue <> correctValue1) And (registerValue <> correctValue2) Then
            Dim stItem As stCheckerList
            stItem = New stCheckerList
            stItem.Register = register
            stItem.Value = registerValue.ToString
            stItem.NewValue = correctValue1.ToString
            stItem.Explained = reason
            stItem.Warning = ""

            If isError = True Then
                ErrorItemCheckList(noErrorItem) = stItem
                noErrorItem += 1
            Else                'isError=False --> warning
                WarningItemCheckList(noWarningItem) = stItem
                noWarningItem += 1
            End If
        End If
    End Sub

    Private Sub CheckRegisterValue(register As stRegisterList, correctValue As Integer, reason As String, isError As Boolean)
        Dim registerValue As Integer = &H0
        registerValue = GetBufferValue(register)
        'Check if register value is equal to correctValue
        If registerValue <> correctValue Then
            Dim stItem As stCheckerList
            stItem = New stCheckerList
            stItem.Register = register
            stItem.Value = registerValue.ToString
            stItem.NewValue = correctValue.ToString
            stItem.Explained = reason
            stItem.Warning = ""

            If isError = True Then
                ErrorItemCheckList(noErrorItem) = stItem
                noErrorItem += 1
            Else                'isError=False --> warning
                WarningItemCheckList(noWarningItem) = stItem
                noWarningItem += 1
            End If
        End If
    End Sub

    ''' <summary>
    ''' The range is inclusive. The suggestion is the bound that was crossed: min for a low value,
    ''' max for a high one. The final Else cannot run because the outer test already places the
    ''' value outside the range.
    ''' </summary>
    Private Sub CheckRegisterRange(register As stRegisterList, min As Integer, max As Integer, reason As String, isError As Boolean)
        'Check if the register value is within min and max
        Dim registerValue As Integer = &H0
        registerValue = GetBufferValue(register)
        If registerValue < min Or registerValue > max Then
            Dim stItem As stCheckerList
            stItem = New stCheckerList
            stItem.Register = register
            stItem.Value = registerValue.ToString


            If registerValue < min Then
                stItem.NewValue = min.ToString
            ElseIf registerValue > max Then
                stItem.NewValue = max.ToString
            Else
                'do nothing
            End If

            stItem.Explained = reason
            stItem.Warning = ""
            If isError = True Then
                ErrorItemCheckList(noErrorItem) = stItem
                noErrorItem += 1
            Else                'isError=False --> warning
                WarningItemCheckList(noWarningItem) = stItem
                noWarningItem += 1
            End If
        End If
    End Sub

    ''' <summary>
    ''' Passes if the register equals value or lies in min..max. Any reported item is outside the
    ''' range, so the suggestion is always min or max, never value.
    ''' </summary>
    Private Sub CheckValueOrRange(register As stRegisterList, value As Integer, min As Integer, max As Integer, reason As String, isError As Boolean)
        Dim registerValue As Integer = &H0
        registerValue = GetBufferValue(register)
        If (registerValue <> value) And (registerValue < min Or registerValue > max) Then
            Dim stItem As stCheckerList
            stItem = New stCheckerList
            stItem.Register = register
            stItem.Value = registerValue.ToString

            If registerValue < min Then
                stItem.NewValue = min.ToString
            ElseIf registerValue > max Then
                stItem.NewValue = max.ToString
            Else
                'do nothing
            End If

            stItem.Explained = reason
            stItem.Warning = ""
            If isError = True Then
                ErrorItemCheckList(noErrorItem) = stItem
                noErrorItem += 1
            Else                'isError=False --> warning
                WarningItemCheckList(noWarningItem) = stItem
                noWarningItem += 1
            End If
        End If
    End Sub

    ''' <summary>
    ''' Upper-limit check for Linear11 words, where the raw integer order does not match the numeric
    ''' value.
    ''' </summary>
    Private Sub CheckRegisterRangeSmaller(register As stRegisterList, regUpperLimit As Integer, suggestedValue As Integer, reason As String, isError As Boolean)
        Dim buffStr As String
        Dim xponent As Integer
        Dim mantissa As Integer
        Dim buffDec As Single

        Dim regUpperLimitStr As String
        Dim xponent2 As Integer
        Dim mantissa2 As Integer
        Dim regUpperLimitDec As Single

        'Get Register Value
        Dim registerValue As Integer
        registerValue = GetBufferValue(register)

        '--------------------------------------------------------------
        'Convert register to Linear11 floating point numeric value
        '--------------------------------------------------------------
        buffStr = Int2Bin(registerValue, -1)
        ' The word is split as Linear11: the first five bits are a signed exponent and the rest an
        ' unsigned mantissa, giving mantissa * 2^exponent. For exponent -2 and mantissa 10 that is
        ' 2.5.
        xponent = Bin2Int(buffStr.Substring(0, 5), True)
        mantissa = Bin2Int(buffStr.Substring(5), False)
        buffDec = CType(mantissa * (2 ^ xponent), Single)

        '--------------------------------------------------------------
        'Convert regUpperLimit to Linear11 floating point numeric value
        '--------------------------------------------------------------
        regUpperLimitStr = Int2Bin(regUpperLimit, -1)
        ' The limit is decoded the same way as the register so both sides are compared in the same
        ' units.
        xponent2 = Bin2Int(regUpperLimitStr.Substring(0, 5), True)
        mantissa2 = Bin2Int(regUpperLimitStr.Substring(5), False)
        regUpperLimitDec = CType(mantissa2 * (2 ^ xponent2), Single)

        ' The comparison uses decoded values because raw Linear11 words with different exponents
        ' do not sort by magnitude. Only a value strictly below the limit passes; a value equal to
        ' the limit is reported.
        If buffDec < regUpperLimitDec Then
        Else
            Dim tmpSuggestedValue As Integer = suggestedValue

            Dim stItem As stCheckerList
            stItem = New stCheckerList
            stItem.Register = register
            stItem.Value = registerValue.ToString
            stItem.NewValue = tmpSuggestedValue.ToString
            stItem.Explained = reason
            stItem.Warning = ""

            If isError = True Then
                ErrorItemCheckList(noErrorItem) = stItem
                noErrorItem += 1
            Else                'isError=False --> warning
                WarningItemCheckList(noWarningItem) = stItem
                noWarningItem += 1
            End If
        End If 'Register's Value within range?
    End Sub


    ''' <summary>
    ''' Builds the three register lists from the designer table. A header row is inserted each time
    ''' the register type in column 1 changes, so rows of one type must be contiguous in the table.
    ''' </summary>
    Private Sub GenerateDesignSummaryList()

        Dim regDecodeList(1000, 3) As String
        Dim regDecodeListBuffer(500, 7) As String
        Dim tmpRegister As stRegisterList
        Dim regName1 As String = ""
        Dim regName2 As String = ""
        Dim i As Integer
        Dim j As Integer
        Dim lsRegDecodeList As ListViewItem

        Array.Clear(regDecodeList, 0, regDecodeList.Length)
        i = 0
        j = 0

        Dim noRegInDesign As Integer = 0

        regDecodeListBuffer = SaddlebackRegDesigner
        ' The designer table has 8 columns, so total length / 8 is its row count.
        noRegInDesign = regDecodeListBuffer.Length / 8

        Try
            While i < noRegInDesign
                regName1 = regDecodeListBuffer(i, 1)
                If regName1 <> "PMBus" Then   ' The register is not PMBus type (e.g. OnChip, LUT, ...)
                    If regName1 <> regName2 Then
                        regDecodeList(j, 0) = regDecodeListBuffer(i, 1)                     'Reg Type
                        regDecodeList(j, 1) = ""                                            'Reg Value HEX (to be filled later)
                        regDecodeList(j, 2) = ""                                            'Reg Description (to be filled later)
                        regDecodeList(j, 3) = regDecodeListBuffer(i, 0)                     'Rail Type
                        j = j + 1
                    End If
                    tmpRegister = SetRegister(regDecodeListBuffer(i, 3), regDecodeListBuffer(i, 4), regDecodeListBuffer(i, 5), regDecodeListBuffer(i, 6))
                    regDecodeList(j, 0) = regDecodeListBuffer(i, 2)                         'Reg Full Name
                    ' Non-PMBus values are stored as decimal strings. PMBus values below are
                    ' formatted as 0x plus at least four hex digits.
                    regDecodeList(j, 1) = GetBufferValue(tmpRegister)                       'Reg Value HEX 
                    regDecodeList(j, 2) = DecodeDeviceInDesignRegister(tmpRegister)         'Reg Description DEC 
                    regDecodeList(j, 3) = regDecodeListBuffer(i, 0)                         'Rail Type
                    regName2 = regName1
                    j = j + 1
                Else    'The register is PMBus type
                    ' A PMBus group header is added even when none of its commands pass the filter
                    ' below.
                    If regName1 <> regName2 Then
                        regDecodeList(j, 0) = regDecodeListBuffer(i, 1)                     'Reg Type
                        regDecodeList(j, 1) = ""                                            'Reg Value HEX (to be filled later)
                        regDecodeList(j, 2) = ""                                            'Reg Description (to be filled later)
                        regDecodeList(j, 3) = regDecodeListBuffer(i, 0)                     'Rail Type
                        j = j + 1
                    End If
                    ' Only PMBus commands listed in PMBusCommandListForConfigChecker appear in the
                    ' summary.
                    If PMBusCommandListForConfigChecker.Contains(regDecodeListBuffer(i, 3)) Then
                        tmpRegister = SetRegister(regDecodeListBuffer(i, 3), regDecodeListBuffer(i, 4), regDecodeListBuffer(i, 5), regDecodeListBuffer(i, 6))
                        regDecodeList(j, 0) = regDecodeListBuffer(i, 2)                         'Reg Full Name
                        regDecodeList(j, 1) = "0x" & Hex(GetBufferValue(tmpRegister)).PadLeft(4, "0"c)    'Reg Value HEX               
                        regDecodeList(j, 2) = DecodePMBusValue(tmpRegister)                 'Reg Description DEC
                        regDecodeList(j, 3) = regDecodeListBuffer(i, 0)                     'Rail Type
                        j = j + 1
                    End If
                    regName2 = regName1
                End If

                i = i + 1
            End While
        Catch ex As Exception

        End Try

        ' Any exception, including running past the 1001 rows of regDecodeList, ends the scan
        ' silently and keeps the rows built so far. After the decrement, j is the last filled
        ' index, and it is -1 when nothing was built.
        j = j - 1

        lvwCommonRegDecode.Items.Clear()
        lvwLoop1RegDecode.Items.Clear()
        lvwLoop2RegDecode.Items.Clear()

        Dim alternatingColors() As Color = {Color.White, Color.LightGray}

        For i = 0 To j
            Select Case regDecodeList(i, 3)
                Case "Common"
                    lsRegDecodeList = lvwCommonRegDecode.Items.Add(regDecodeList(i, 0))
                Case "Loop0"
                    lsRegDecodeList = lvwLoop1RegDecode.Items.Add(regDecodeList(i, 0))
                Case "Loop1"
                    If nudLoop2Phases.Value <> 0 Then
                        lsRegDecodeList = lvwLoop2RegDecode.Items.Add(regDecodeList(i, 0))
                    End If
            End Select

            lsRegDecodeList.SubItems.Add(regDecodeList(i, 1))
            lsRegDecodeList.SubItems.Add(regDecodeList(i, 2))

            ' Header rows are the only rows with an empty value column, so they are the ones
            ' highlighted.
            If regDecodeList(i, 1) = "" Then
                lsRegDecodeList.SubItems.Item(0).BackColor = Color.YellowGreen
                lsRegDecodeList.SubItems.Item(1).BackColor = Color.YellowGreen
                lsRegDecodeList.SubItems.Item(2).BackColor = Color.YellowGreen
            Else
                ' Shading follows the overall index i, not the row's position within its own list.
                lsRegDecodeList.SubItems.Item(0).BackColor = alternatingColors(i Mod 2)
                lsRegDecodeList.SubItems.Item(1).BackColor = alternatingColors(i Mod 2)
                lsRegDecodeList.SubItems.Item(2).BackColor = alternatingColors(i Mod 2)
            End If


        Next

        ' Tab page index 2 holds the loop 2 list.
        If nudLoop2Phases.Value = 0 Then
            tabRegList.TabPages.Item(2).Text = "N/A"
            lblDesignSummaryLoop2Note.Visible = True
        Else
            tabRegList.TabPages.Item(2).Text = "Loop 2"
            lblDesignSummaryLoop2Note.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Returns 0 on success and -1 on any exception. Fields assigned before the exception keep
    ''' their new values.
    ''' </summary>
    Private Function SaveSettings() As Integer

        Dim retVal As Integer = 0

        Try
            ' VinMax and VinMin come from one shared pair of fields and are written to both loops.
            DeviceInDesign.LoopNumber(LOOP_1).nudVinMax = CType(nudVinMax.Value, Single)
            DeviceInDesign.LoopNumber(LOOP_1).nudVinMin = CType(nudVinMin.Value, Single)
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
            ' Loop 2 is written only when it has phases. Otherwise its stored settings are left
            ' unchanged.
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
            retVal = -1
        End Try 'Save Setting

        Return retVal

    End Function

End Class
