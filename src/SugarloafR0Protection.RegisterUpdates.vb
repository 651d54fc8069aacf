' Copies the protection settings on this form to the selected device and keeps the form's controls
' consistent with one another. UpdateRegister reads each trackbar, numeric box, combo and checkbox
' and converts it to a register value. It passes each value to UsbCommandModule, either by
' word-register name or by numeric command and loop index, then calls i2cWriteSugarloafR0Device
' when the device's i2cOK is 2. Apply calls UpdateRegister, OK calls it and closes, and Cancel
' only closes. encodePmbValue turns a Single into two bytes using a scale and a fixed upper bit
' pattern chosen per command. The other handlers refresh labels, keep each warning temperature at
' or below its fault temperature, and uncheck Vaux or TSEN2 when the other is checked; the status
' strip's back colour and the packageConfig string are state shared across calls.
Partial Public Class SugarloafR0Protection
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes run in a fixed order against GlobalVariables.SelectedDeviceIndex. The fixed OVP and
    ''' UVP branches first read values back through GetPmbRegisterValue and then compute what to
    ''' write.
    ''' </summary>
    Private Sub UpdateRegister()

        'Sent I2c data to device
        Dim returnValue As Integer
        ' Scratch bytes filled by encodePmbValue. regHigh receives its third argument, the Mod 256
        ' part, and is passed first to UpdatePmbRegisterValue, which is the same low-part-first
        ' order as the fixed OVP and UVP writes. regHigh is reused below as the VIN OV response
        ' word.
        Dim regLow, regHigh As Byte
        Dim loop1RegValue, loop2RegValue As Integer
        ' Scratch voltage shared by the four fixed-threshold branches; each branch recomputes it
        ' before use, so no value carries over between them.
        Dim i As Single
        Dim udsLoop1ThresholdVoltage, udsLoop2ThresholdVoltage As Single
        Dim i1Loop1ThrVoltPhase, i2Loop1ThrVoltPhase As Single
        Dim i1Loop2ThrVoltPhase, i2Loop2ThrVoltPhase As Single

        ' The orange status back color acts as a busy flag against re-entry. It is cleared in the
        ' Finally at the end of this method, so a failed update does not leave it set.
        If tssMessage.BackColor = Color.Orange Then
            Exit Sub 'Do not update when in progress of Communication
        End If
        tssMessage.BackColor = Color.Orange
        ' There is no Catch, so an exception from any call below skips every write after it and
        ' propagates to the click handler.
        Try

        ' Temperatures go out unscaled in °C. The scroll handlers keep each warning value at or
        ' below its loop's fault value.
        UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.L0_CMD_OT_WARN_LIMIT, trkLoop1OvtpThresh.Value)
        UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.L1_CMD_OT_WARN_LIMIT, trkLoop2OvtpThresh.Value)
        UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.L0_CMD_OT_FAULT_LIMIT, trkLoop1MaxTemp.Value)
        UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.L1_CMD_OT_FAULT_LIMIT, trkLoop2MaxTemp.Value)

        ' Maps the four OCP mode entries to fixed response words. An index outside 0 to 3, such as
        ' -1 when nothing is selected, matches no Case and leaves the Integer at its default of 0,
        ' the same word as entry 0.
        Dim loop1IoutOcFaultResponseValue As Integer
        Select Case cboLoop1OCPMode.SelectedIndex
            Case 0 '000b: Do not make any changes to the device when any OCP is detected
                loop1IoutOcFaultResponseValue = 0
            Case 1
                loop1IoutOcFaultResponseValue = 192 '11000000b
            Case 2
                loop1IoutOcFaultResponseValue = 248 '11111000b
            Case 3
                loop1IoutOcFaultResponseValue = 240 '11110000b
        End Select

        ' Same mapping for loop 2; both blocks need the same change if a mode is added.
        Dim loop2IoutOcFaultResponseValue As Integer
        Select Case cboLoop2OCPMode.SelectedIndex
            Case 0
                loop2IoutOcFaultResponseValue = 0
            Case 1
                loop2IoutOcFaultResponseValue = 192
            Case 2
                loop2IoutOcFaultResponseValue = 248
            Case 3
                loop2IoutOcFaultResponseValue = 240
        End Select

        UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.L0_CMD_IOUT_OC_FAULT_RESPONSE, loop1IoutOcFaultResponseValue)
        UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.L1_CMD_IOUT_OC_FAULT_RESPONSE, loop2IoutOcFaultResponseValue)

        ' Command 70 takes amps, and encodePmbValue halves them: 100 A gives 50 in the low part
        ' and 0 added to the pattern. The 0 or 1 after the device index matches the loop of the
        ' control read.
        encodePmbValue(70, nudLoop1OCP.Value, regHigh, regLow)
        UsbCommandModule.UpdatePmbRegisterValue(GlobalVariables.SelectedDeviceIndex, 0, 70, regHigh, regLow)

        encodePmbValue(70, nudLoop2OCP.Value, regHigh, regLow)
        UsbCommandModule.UpdatePmbRegisterValue(GlobalVariables.SelectedDeviceIndex, 1, 70, regHigh, regLow)

        ' ICC max is sent here as command 74 and again further down, unscaled, into the L0_ICC_MAX
        ' and L1_ICC_MAX words.
        encodePmbValue(74, nudLoop1IccMax.Value, regHigh, regLow)
        UsbCommandModule.UpdatePmbRegisterValue(GlobalVariables.SelectedDeviceIndex, 0, 74, regHigh, regLow)

        encodePmbValue(74, nudLoop2IccMax.Value, regHigh, regLow)
        UsbCommandModule.UpdatePmbRegisterValue(GlobalVariables.SelectedDeviceIndex, 1, 74, regHigh, regLow)

        ' Trackbar counts are quarter volts. Dividing by 4 here and multiplying by 4 in
        ' encodePmbValue means the count itself becomes the encoded number: count 20 is 5.0 V and
        ' puts 20 in the low part.
        encodePmbValue(54, trkVin1Off.Value / 4, regHigh, regLow)
        UsbCommandModule.UpdatePmbRegisterValue(GlobalVariables.SelectedDeviceIndex, 0, 54, regHigh, regLow)

        encodePmbValue(54, trkVin2Off.Value / 4, regHigh, regLow)
        UsbCommandModule.UpdatePmbRegisterValue(GlobalVariables.SelectedDeviceIndex, 1, 54, regHigh, regLow)

        encodePmbValue(53, trkVin1On.Value / 4, regHigh, regLow)
        UsbCommandModule.UpdatePmbRegisterValue(GlobalVariables.SelectedDeviceIndex, 0, 53, regHigh, regLow)

        encodePmbValue(53, trkVin2On.Value / 4, regHigh, regLow)
        UsbCommandModule.UpdatePmbRegisterValue(GlobalVariables.SelectedDeviceIndex, 1, 53, regHigh, regLow)

        ' Entry 0 writes 0 and any other entry writes 128, a word with only bit 7 set.
        If cboVin1OVResponse.SelectedIndex = 0 Then
            regHigh = 0
        Else
            regHigh = 128
        End If
        UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.L0_CMD_VIN_OV_FAULT_RESPONSE, regHigh)

        If cboVin2OVResponse.SelectedIndex = 0 Then
            regHigh = 0
        Else
            regHigh = 128
        End If
        UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.L1_CMD_VIN_OV_FAULT_RESPONSE, regHigh)

        ' OV limits are in sixteenths of a volt, and the /16 here cancels the 2^-4 scale in
        ' encodePmbValue. For example, count 224 shows 14.000 V and encodes as 224, giving a low
        ' part of 224 and an upper part of 0.
        encodePmbValue(85, trkVin1OVFaultLimit.Value / 16, regHigh, regLow)
        UsbCommandModule.UpdatePmbRegisterValue(GlobalVariables.SelectedDeviceIndex, 0, 85, regHigh, regLow)

        encodePmbValue(85, trkVin2OVFaultLimit.Value / 16, regHigh, regLow)
        UsbCommandModule.UpdatePmbRegisterValue(GlobalVariables.SelectedDeviceIndex, 1, 85, regHigh, regLow)

        'Loop 1 OV and UV Threshold
        '======================================
        UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.L0_RELATIVE_OVP_THRESH_EN, cboLoop1ReltiveOVPThrEn.SelectedIndex)

        ' The enable entry's index is written as the flag itself. Entry 1 selects relative mode;
        ' any other index, including 0, falls to the fixed branch, which turns the chosen step
        ' into an absolute count for command 64.
        If cboLoop1ReltiveOVPThrEn.SelectedIndex = 1 Then
            ' OVP Based on relative threshold
            UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.L0_RELATIVE_OVP_THRESH, cboLoop1OvpThreshold.SelectedIndex)

        Else
            ' OVP Based on fixed threshold
            udsLoop1ThresholdVoltage = UsbCommandModule.GetPmbRegisterValue(GlobalVariables.SelectedDeviceIndex, 0, 139, True)
            ' Entry n adds (n+1)×50 mV to the command 139 reading, so 1.000 V read with entry 1
            ' gives i = 1.100 V.
            i = udsLoop1ThresholdVoltage + (cboLoop1OvpThreshold.SelectedIndex + 1) * 0.05 'increase by 50mV per step

            'Coverting to Managed Value
            '-------------------------------------------
            loop1RegValue = UsbCommandModule.GetPmbRegisterValue(GlobalVariables.SelectedDeviceIndex, 0, 32, False)
            ' Dividing by 2 raised to the exponent that UtilityModule derives from the command 32
            ' reading gives the count. If that exponent were -9, 1.100 V would become 1.100×512 =
            ' 563.2.
            i1Loop1ThrVoltPhase = i / 2 ^ UtilityModule.Bin2Int(UtilityModule.Int2Bin(loop1RegValue, 5), True)
            ' Low byte first. For 588.8, CInt rounds to 589 before both the Mod and the \, giving
            ' 77 and 2, so the register receives 2*256+77 = 589.
            UsbCommandModule.UpdatePmbRegisterValue(GlobalVariables.SelectedDeviceIndex, 0, 64, CByte(CInt(i1Loop1ThrVoltPhase) Mod 256), CByte(CInt(i1Loop1ThrVoltPhase) \ 256))

        End If

        'Loop 2 OV and UV Threshold
        '======================================
        UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.L1_RELATIVE_OVP_THRESH_EN, cboLoop2ReltiveOVPThrEn.SelectedIndex)

        If cboLoop2ReltiveOVPThrEn.SelectedIndex = 1 Then
            'OVP Based on relative threshold
            UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.L1_RELATIVE_OVP_THRESH, cboLoop2OvpThreshold.SelectedIndex)

        Else
            ' OVP Based on fixed threshold
            udsLoop2ThresholdVoltage = UsbCommandModule.GetPmbRegisterValue(GlobalVariables.SelectedDeviceIndex, 1, 139, True)
            ' Loop 2 repeats the loop 1 arithmetic, using loop index 1 for every read and write.
            i = udsLoop2ThresholdVoltage + (cboLoop2OvpThreshold.SelectedIndex + 1) * 0.05 'increase by 50mV per step

            'Coverting to Managed Value
            '-------------------------------------------
            loop2RegValue = UsbCommandModule.GetPmbRegisterValue(GlobalVariables.SelectedDeviceIndex, 1, 32, False)
            i1Loop2ThrVoltPhase = i / 2 ^ UtilityModule.Bin2Int(UtilityModule.Int2Bin(loop2RegValue, 5), True)
            UsbCommandModule.UpdatePmbRegisterValue(GlobalVariables.SelectedDeviceIndex, 1, 64, CByte(CInt(i1Loop2ThrVoltPhase) Mod 256), CByte(CInt(i1Loop2ThrVoltPhase) \ 256))

        End If

        '******************************************************

        'Loop 1 Relative UVP Threshold
        '======================================================
        UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.L0_RELATIVE_UVP_THRESH_EN, cboLoop1ReltiveUVPThrEn.SelectedIndex)

        ' The fixed-UVP path reads the voltage and exponent again, as the fixed-OVP branch above
        ' may not have run.
        If cboLoop1ReltiveUVPThrEn.SelectedIndex = 1 Then
            ' UVP Based on relative threshold
            UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.L0_RELATIVE_UVP_THRESH, cboLoop1UvpThreshold.SelectedIndex)

        Else
            ' UVP Based on fixed threshold
            udsLoop1ThresholdVoltage = UsbCommandModule.GetPmbRegisterValue(GlobalVariables.SelectedDeviceIndex, 0, 139, True)
            loop1RegValue = UsbCommandModule.GetPmbRegisterValue(GlobalVariables.SelectedDeviceIndex, 0, 32, False)
            ' Steps subtract here instead of adding: 1.000 V with entry 2 gives 1.000 - 3×0.05 =
            ' 0.850 V.
            i = udsLoop1ThresholdVoltage - (cboLoop1UvpThreshold.SelectedIndex + 1) * 0.05 'decrease by 50mV per step
            ' The clamp keeps the count non-negative. A negative CInt would give a negative Mod
            ' result, and CByte throws OverflowException for values below 0.
            If i < 0 Then i = 0

            'Coverting to Managed Value
            '-------------------------------------------
            i2Loop1ThrVoltPhase = i / 2 ^ UtilityModule.Bin2Int(UtilityModule.Int2Bin(loop1RegValue, 5), True)
            ' Command 68 receives the UVP count, split low part first as for command 64.
            UsbCommandModule.UpdatePmbRegisterValue(GlobalVariables.SelectedDeviceIndex, 0, 68, CByte(CInt(i2Loop1ThrVoltPhase) Mod 256), CByte(CInt(i2Loop1ThrVoltPhase) \ 256))

        End If

        'Loop 2 Relative UVP Threshold
        '======================================================
        UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.L1_RELATIVE_UVP_THRESH_EN, cboLoop2ReltiveUVPThrEn.SelectedIndex)

        If cboLoop2ReltiveUVPThrEn.SelectedIndex = 1 Then
            ' UVP Based on relative threshold
            UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.L1_RELATIVE_UVP_THRESH, cboLoop2UvpThreshold.SelectedIndex)

        Else
            ' UVP Based on fixed threshold
            udsLoop2ThresholdVoltage = UsbCommandModule.GetPmbRegisterValue(GlobalVariables.SelectedDeviceIndex, 1, 139, True)
            loop2RegValue = UsbCommandModule.GetPmbRegisterValue(GlobalVariables.SelectedDeviceIndex, 1, 32, False)
            i = udsLoop2ThresholdVoltage - (cboLoop2UvpThreshold.SelectedIndex + 1) * 0.05 'decrease by 50mV per step
            ' Same clamp as in loop 1, for the same reason.
            If i < 0 Then i = 0

            'Coverting to Managed Value
            '-------------------------------------------
            i2Loop2ThrVoltPhase = i / 2 ^ UtilityModule.Bin2Int(UtilityModule.Int2Bin(loop2RegValue, 5), True)
            UsbCommandModule.UpdatePmbRegisterValue(GlobalVariables.SelectedDeviceIndex, 1, 68, CByte(CInt(i2Loop2ThrVoltPhase) Mod 256), CByte(CInt(i2Loop2ThrVoltPhase) \ 256))

        End If

        ' Fixed OVP Threshold
        UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.FIXED_OVP_THRESH, cboFixedOVPThreshold.SelectedIndex)

        'Icc Max for Both Loops
        UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.L0_ICC_MAX, nudLoop1IccMax.Value)
        UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.L1_ICC_MAX, nudLoop2IccMax.Value)

        'Phase Current Limit
        UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.L0_PHASE_CURRENT_LIMIT, nudLoop1PhaseCurrentLimit.Value * 2)
        ' Phase limits are doubled into half-amp counts: 40 A gives 80, and 127.5 A gives 255, the
        ' value the ValueChanged handlers label Disabled.
        UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.L1_PHASE_CURRENT_LIMIT, nudLoop2PhaseCurrentLimit.Value * 2)

        ' These are the two low bits of PACKAGE_CONFIG: "10" when neither box is checked, "01" for
        ' Vaux and "00" for TSEN2. Vaux is tested first, so it wins if both were ever checked.
        Dim sPackageConfig As String = "10"

        If chkVauxEn.Checked = True Then 'VauxEn - External 5V supply connected to Vaux pin
            sPackageConfig = "01"
        ElseIf chkTsen2En.Checked = True Then 'TSEN2 - Loop2 Temperature Sense
            sPackageConfig = "00"
        End If

        ' Keeps the first three characters of the shared packageConfig string and appends the new
        ' bits, so the string needs at least three characters; with Vaux, "10110" becomes "10101".
        ' The result is stored back, so the next call starts from it.
        packageConfig = packageConfig.Substring(0, 3) + sPackageConfig

        'Package Config
        UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.PACKAGE_CONFIG, UtilityModule.Bin2Int(packageConfig, False))

        'VAUX_UV_EN
        'VAUX_UV_HTH
        'VAUX_UV_LTH
        UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.VAUX_UV_EN, UtilityModule.Bln2Int(chkEnVauxUVFault.Checked))
        ' Thresholds are sent as raw counts; the labels show count × 0.03125 V, so 160 is 5.000 V.
        UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.VAUX_UV_LTH, nudVauxUVOffThr.Value)
        UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.VAUX_UV_HTH, nudVauxUVOnThr.Value)

        UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.VIN_UVP_EN, UtilityModule.Bln2Int(chkVinEnableUVP.Checked))

        ' Every update above runs whatever i2cOK holds. Only this final write and the status text
        ' depend on it being 2; otherwise the text stays as it was and only the back colour is
        ' reset.
        If GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).i2cOK = 2 Then
            ' The messages shown treat 0 as success, -1 as a USB link problem, and any other value
            ' as a device supply or I2C address problem.
            returnValue = UsbCommandModule.i2cWriteSugarloafR0Device()
            If returnValue = 0 Then
                tssMessage.Text = "Ready"
                tssMessage.ForeColor = Color.Black
            ElseIf returnValue = -1 Then
                tssMessage.Text = "Check USB cable connections"
                tssMessage.ForeColor = Color.Red
            Else
                tssMessage.Text = "Check device 3.3V and i2c connection/address"
                tssMessage.ForeColor = Color.Red
            End If
        End If
        Finally
            tssMessage.BackColor = Color.White
        End Try

    End Sub


    ''' <summary>
    ''' Divides value by the command's scale and rounds with CInt, which rounds halves to even. The
    ''' Mod 256 part goes to lowByte, and the \ 256 part is added to a fixed pattern in highbyte. A
    ''' command with no Case leaves both ByRef bytes as they were.
    ''' </summary>
    Private Function encodePmbValue(pmbCommandNo As Byte, value As Single, ByRef lowByte As Byte, ByRef highbyte As Byte)

        Dim intConvert As Integer
        Dim exponent As Integer
        Select Case pmbCommandNo
            Case 53   'vin_on
                exponent = -2
                ' A scale of 2^-2 multiplies by 4, so 4.5 V gives 18: lowByte is 18 and the \ 256
                ' part is 0.
                intConvert = CInt(value / 2 ^ exponent)
                lowByte = intConvert Mod 256
                highbyte = UtilityModule.Bin2Byte("11110000") + CByte(intConvert \ 256)

            Case 54  'vin_off
                exponent = -2
                intConvert = CInt(value / 2 ^ exponent)
                lowByte = intConvert Mod 256
                highbyte = UtilityModule.Bin2Byte("11110000") + CByte(intConvert \ 256)

            Case 70, 74  'Ioc_fault_limit, Icc_max
                exponent = 2
                ' The value is divided by exponent itself, which halves it: 75 A gives 37.5, which
                ' CInt rounds to the even neighbour, 38.
                intConvert = CInt(value / exponent)
                lowByte = intConvert Mod 256
                highbyte = UtilityModule.Bin2Byte("00001000") + CByte(intConvert \ 256)

            ' Commands 79 and 81 take the rounded value with no scale and no pattern bits, so 300
            ' gives a low byte of 44 and a high byte of 1.
            Case 79
                intConvert = CInt(value)
                lowByte = intConvert Mod 256
                highbyte = intConvert \ 256

            Case 81
                intConvert = CInt(value)
                lowByte = intConvert Mod 256
                highbyte = intConvert \ 256

            ' A scale of 2^-4 multiplies by 16, so 12.5 V gives 200.
            Case 85
                exponent = -4
                intConvert = CInt(value / 2 ^ exponent)
                lowByte = intConvert Mod 256
                highbyte = UtilityModule.Bin2Byte("11100000") + CByte(intConvert \ 256)

        End Select

    End Function

    ''' <summary>
    ''' Apply writes and leaves the form open. A click while the orange busy colour is set returns
    ''' at once without writing.
    ''' </summary>
    Private Sub btnApply_Click(sender As Object, e As EventArgs) Handles btnApply.Click
        UpdateRegister()
    End Sub

    ''' <summary>
    ''' OK still closes when UpdateRegister returned early because of the busy colour. If
    ''' UpdateRegister throws, the exception propagates before Close runs and the form stays open.
    ''' </summary>
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        UpdateRegister()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Cancel closes without writing, so changes made since the last Apply are not sent.
    ''' </summary>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub nudLoop1PhaseCurrentLimit_ValueChanged(sender As Object, e As EventArgs) Handles nudLoop1PhaseCurrentLimit.ValueChanged
        ' 127.5 is doubled to 255 in UpdateRegister, and this label shows that value as Disabled;
        ' any other value shows the unit A.
        If CDbl(nudLoop1PhaseCurrentLimit.Value) = 127.5 Then
            lblLoop1PhaseCurrentLimit.Text = "Disabled"
        Else
            lblLoop1PhaseCurrentLimit.Text = "A"
        End If
    End Sub

    Private Sub nudLoop2PhaseCurrentLimit_ValueChanged(sender As Object, e As EventArgs) Handles nudLoop2PhaseCurrentLimit.ValueChanged
        If CDbl(nudLoop2PhaseCurrentLimit.Value) = 127.5 Then
            lblLoop2PhaseCurrentLimit.Text = "Disabled"
        Else
            lblLoop2PhaseCurrentLimit.Text = "A"
        End If
    End Sub

    ''' <summary>
    ''' Scroll is raised by user moves but not when Value is set in code, so the fault handlers
    ''' refresh this label themselves after clamping.
    ''' </summary>
    Private Sub trkLoop1OVtpThresh_Scroll(sender As Object, e As EventArgs) Handles trkLoop1OvtpThresh.Scroll
        ' With the fault value at 110, moving the warning value to 115 snaps it back to 110 before
        ' the label is drawn.
        If trkLoop1OvtpThresh.Value > trkLoop1MaxTemp.Value Then 'This is to make sure MaxTemp >= TempWarn
            trkLoop1OvtpThresh.Value = trkLoop1MaxTemp.Value
        End If

        lblLoop1OvtpThresh.Text = "VR_HOT : " & trkLoop1OvtpThresh.Value.ToString & " °C"
    End Sub

    ''' <summary>
    ''' Lowering the fault temperature pulls the warning value down with it instead of refusing the
    ''' move: fault 100 with warning 105 sets warning to 100.
    ''' </summary>
    Private Sub trkLoop1MaxTemp_Scroll(sender As Object, e As EventArgs) Handles trkLoop1MaxTemp.Scroll
        lblLoop1MaxTemp.Text = "OTP : " & trkLoop1MaxTemp.Value.ToString & " °C"

        If trkLoop1MaxTemp.Value < trkLoop1OvtpThresh.Value Then 'This is to make sure MaxTemp >= TempWarn
            trkLoop1OvtpThresh.Value = trkLoop1MaxTemp.Value
            ' Setting Value in code raises no Scroll, so the warning label is refreshed here.
            lblLoop1OvtpThresh.Text = "VR_HOT : " & trkLoop1OvtpThresh.Value.ToString & " °C"
        End If
    End Sub

    ''' <summary>
    ''' Loop 2 copy of the loop 1 fault handler.
    ''' </summary>
    Private Sub trkLoop2MaxTemp_Scroll(sender As Object, e As EventArgs) Handles trkLoop2MaxTemp.Scroll

        lblLoop2MaxTemp.Text = "OTP : " & trkLoop2MaxTemp.Value.ToString & " °C"

        If trkLoop2MaxTemp.Value < trkLoop2OvtpThresh.Value Then 'This is to make sure MaxTemp >= TempWarn
            trkLoop2OvtpThresh.Value = trkLoop2MaxTemp.Value
            lblLoop2OvtpThresh.Text = "VR_HOT : " & trkLoop2OvtpThresh.Value.ToString & " °C"
        End If

    End Sub

    ''' <summary>
    ''' Loop 2 copy of the loop 1 warning clamp.
    ''' </summary>
    Private Sub trkLoop2OvtpThresh_Scroll(sender As Object, e As EventArgs) Handles trkLoop2OvtpThresh.Scroll
        If trkLoop2OvtpThresh.Value > trkLoop2MaxTemp.Value Then 'This is to make sure MaxTemp >= TempWarn
            trkLoop2OvtpThresh.Value = trkLoop2MaxTemp.Value
        End If

        lblLoop2OvtpThresh.Text = "VR_HOT : " & trkLoop2OvtpThresh.Value.ToString & " °C"
    End Sub

    ''' <summary>
    ''' Counts are quarter volts, so 18 shows 4.500 V. A count under 18 turns the label red and sets
    ''' an ErrorProvider message, but it does not stop UpdateRegister from writing the value.
    ''' </summary>
    Private Sub trkVin1On_ValueChanged(sender As Object, e As EventArgs) Handles trkVin1On.ValueChanged
        lblVin1On.Text = "UV High Threshold : " & Format(trkVin1On.Value / 4, "#0.000") & " V"
        If trkVin1On.Value < 18.0 Then
            epProtection.SetError(lblVin1On, "Must not be set below 4.5V.")
            lblVin1On.ForeColor = Color.Red
        Else
            ' Passing an empty string to SetError clears the ErrorProvider icon for this label.
            epProtection.SetError(lblVin1On, "")
            lblVin1On.ForeColor = Color.Black
        End If

    End Sub

    ''' <summary>
    ''' Same 18-count (4.5 V) floor check as the on threshold.
    ''' </summary>
    Private Sub trkVin1Off_ValueChanged(sender As Object, e As EventArgs) Handles trkVin1Off.ValueChanged
        lblVin1Off.Text = "UV Low Threshold : " & Format(trkVin1Off.Value / 4, "#0.000") & " V"
        If trkVin1Off.Value < 18.0 Then
            epProtection.SetError(lblVin1Off, "Must not be set below 4.5V.")
            lblVin1Off.ForeColor = Color.Red
        Else
            epProtection.SetError(lblVin1Off, "")
            lblVin1Off.ForeColor = Color.Black
        End If
    End Sub

    ''' <summary>
    ''' Loop 2 copy of the same check.
    ''' </summary>
    Private Sub trkVin2On_ValueChanged(sender As Object, e As EventArgs) Handles trkVin2On.ValueChanged
        lblVin2On.Text = "UV High Threshold : " & Format(trkVin2On.Value / 4, "#0.000") & " V"
        If trkVin2On.Value < 18.0 Then
            epProtection.SetError(lblVin2On, "Must not be set below 4.5V.")
            lblVin2On.ForeColor = Color.Red
        Else
            epProtection.SetError(lblVin2On, "")
            lblVin2On.ForeColor = Color.Black
        End If
    End Sub

    ''' <summary>
    ''' Loop 2 copy of the same check.
    ''' </summary>
    Private Sub trkVin2Off_ValueChanged(sender As Object, e As EventArgs) Handles trkVin2Off.ValueChanged
        lblVin2Off.Text = "UV Low Threshold : " & Format(trkVin2Off.Value / 4, "#0.000") & " V"
        If trkVin2Off.Value < 18.0 Then
            epProtection.SetError(lblVin2Off, "Must not be set below 4.5V.")
            lblVin2Off.ForeColor = Color.Red
        Else
            epProtection.SetError(lblVin2Off, "")
            lblVin2Off.ForeColor = Color.Black
        End If
    End Sub

    ''' <summary>
    ''' Counts are sixteenths of a volt, matching the /16 in UpdateRegister, so 200 shows 12.500 V.
    ''' </summary>
    Private Sub trkVin1OVFaultLimit_ValueChanged(sender As Object, e As EventArgs) Handles trkVin1OVFaultLimit.ValueChanged
        lblVin1OVFaultLimit.Text = "OV High Threshold : " & Format(trkVin1OVFaultLimit.Value / 16, "#0.000") & " V"
    End Sub

    Private Sub trkVin2OVFaultLimit_ValueChanged(sender As Object, e As EventArgs) Handles trkVin2OVFaultLimit.ValueChanged
        lblVin2OVFaultLimit.Text = "OV High Threshold : " & Format(trkVin2OVFaultLimit.Value / 16, "#0.000") & " V"
    End Sub

    ''' <summary>
    ''' Checking Vaux unchecks TSEN2, which raises that box's CheckedChanged and disables the loop 2
    ''' temperature trackbars. Unchecking Vaux only disables the Vaux UV group.
    ''' </summary>
    Private Sub chkVauxEn_CheckedChanged(sender As Object, e As EventArgs) Handles chkVauxEn.CheckedChanged
        If chkVauxEn.Checked = True Then
            chkTsen2En.Checked = False
            grpVauxUVFault.Enabled = True
        Else
            grpVauxUVFault.Enabled = False
        End If
    End Sub

    Private Sub nudVauxUVFaultOn_ValueChanged(sender As Object, e As EventArgs) Handles nudVauxUVOnThr.ValueChanged
        ' Each count is 0.03125 V (1/32), so 144 shows 4.500 V.
        lblVauxUVOnThr.Text = Format(Convert.ToDouble(nudVauxUVOnThr.Value) * 0.03125, "0.000") & " V"
    End Sub

    Private Sub nudVauxUVFaultOff_ValueChanged(sender As Object, e As EventArgs) Handles nudVauxUVOffThr.ValueChanged
        lblVauxUVOffThr.Text = Format(Convert.ToDouble(nudVauxUVOffThr.Value) * 0.03125, "0.000") & " V"
    End Sub

    ''' <summary>
    ''' Only the threshold boxes are toggled here; UpdateRegister reads the enable state directly
    ''' from the checkbox.
    ''' </summary>
    Private Sub chkEnVauxUVFault_CheckedChanged(sender As Object, e As EventArgs) Handles chkEnVauxUVFault.CheckedChanged
        If chkEnVauxUVFault.Checked = True Then
            nudVauxUVOffThr.Enabled = True
            nudVauxUVOnThr.Enabled = True
        Else
            nudVauxUVOffThr.Enabled = False
            nudVauxUVOnThr.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the Vaux handler: checking TSEN2 unchecks Vaux, whose handler then disables the Vaux
    ''' UV group. Setting a box to False never re-checks the other, so the two handlers cannot call
    ''' each other in a loop.
    ''' </summary>
    Private Sub chkTsen2En_CheckedChanged(sender As Object, e As EventArgs) Handles chkTsen2En.CheckedChanged
        If chkTsen2En.Checked = True Then
            chkVauxEn.Checked = False
            trkLoop2MaxTemp.Enabled = True
            trkLoop2OvtpThresh.Enabled = True
            lblLoop2OvtpThresh.Text = "VR_HOT : " & trkLoop2OvtpThresh.Value.ToString & " °C"
            lblLoop2MaxTemp.Text = "OTP : " & trkLoop2MaxTemp.Value.ToString & " °C"
        Else
            ' Disabled trackbars keep their values, and UpdateRegister still writes the loop 2
            ' temperature words from them.
            trkLoop2MaxTemp.Enabled = False
            trkLoop2OvtpThresh.Enabled = False
            lblLoop2OvtpThresh.Text = "TSEN2 Disabled"
            lblLoop2MaxTemp.Text = "TSEN2 Disabled"
        End If

    End Sub

End Class
