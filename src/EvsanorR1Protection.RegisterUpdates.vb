' Lets the user edit the over-temperature, over-current, input-voltage, output OV/UV,
' current-limit and Vaux protection settings of the selected device, then writes them to it. The
' Apply and OK handlers run UpdateRegister, which pushes each control's value into the register
' set through UpdateWordRegisterValue and UpdatePmbRegisterValue. PMBus values go through
' encodePmbValue first, as an 11-bit mantissa and a 5-bit exponent packed into a low and high
' byte. The output OV/UV limits are derived from the Vout and exponent registers read back from
' the device. The other handlers keep labels in step with slider values, keep VR_HOT at or below
' OTP, and enable or disable dependent controls.
Partial Public Class EvsanorR1Protection
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Page 0 is loop 1 and page 1 is loop 2 in every PMBus write below.
    ''' </summary>
    Private Sub UpdateRegister()

        Dim intResult As Integer
        Dim bytLowByte, bytHighByte As Byte
        Dim sngLoop1VinOn, sngNavgVinLoop1, sngCalOVVin1, sngLoop1VinOFF As Single
        Dim sngLoop2VinOn, sngNavgVinLoop2, sngCalOVVin2, sngLoop2VinOFF As Single
        Dim intNavgVinLoop1, intNavgVinLoop2 As Integer
        Dim leading_bits As String
        Dim start_index As Integer

        ' The status strip's orange back colour works as a busy flag: a call made while one is
        ' already running returns at once, and the colour is set back to white at the end.
        If tssMessage.BackColor = Color.Orange Then Exit Sub

        tssMessage.BackColor = Color.Orange

        UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorR1.L0_CMD_OT_WARN_LIMIT, trkLoop1OvtpThresh.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorR1.L1_CMD_OT_WARN_LIMIT, trkLoop2OvtpThresh.Value)

        UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorR1.L0_CMD_OT_FAULT_LIMIT, trkLoop1MaxTemp.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorR1.L1_CMD_OT_FAULT_LIMIT, trkLoop2MaxTemp.Value)


        ' Command 70 uses exponent +1, so the mantissa is half the amps: 60 A encodes as low 30,
        ' high 0x08.
        encodePmbValue(70, CSng(nudLoop1OCP.Value), bytLowByte, bytHighByte)
        UpdatePmbRegisterValue(SelectedDeviceIndex, 0, 70, bytLowByte, bytHighByte)

        encodePmbValue(70, CSng(nudLoop2OCP.Value), bytLowByte, bytHighByte)
        UpdatePmbRegisterValue(SelectedDeviceIndex, 1, 70, bytLowByte, bytHighByte)

        ' The UV sliders count quarter-volt steps, the same scale their labels use; exponent -2
        ' turns the volts back into the slider count, so 40 gives 10.0 V, low 40, high 0xF0.
        encodePmbValue(&H36, CSng((trkVin1Off.Value / 4)), bytLowByte, bytHighByte)
        UpdatePmbRegisterValue(SelectedDeviceIndex, 0, &H36, bytLowByte, bytHighByte)

        encodePmbValue(&H36, CSng((trkVin2Off.Value / 4)), bytLowByte, bytHighByte)
        UpdatePmbRegisterValue(SelectedDeviceIndex, 1, &H36, bytLowByte, bytHighByte)

        encodePmbValue(&H35, CSng((trkVin1On.Value / 4)), bytLowByte, bytHighByte)
        UpdatePmbRegisterValue(SelectedDeviceIndex, 0, &H35, bytLowByte, bytHighByte)

        encodePmbValue(&H35, CSng((trkVin2On.Value / 4)), bytLowByte, bytHighByte)
        UpdatePmbRegisterValue(SelectedDeviceIndex, 1, &H35, bytLowByte, bytHighByte)

        ' The response byte is 0 for the first combo entry and 0x80 for any other; its high byte
        ' is always 0.
        If cboVin1OVResponse.SelectedIndex = 0 Then bytLowByte = 0 Else bytLowByte = &H80
        UpdatePmbRegisterValue(SelectedDeviceIndex, 0, &H56, bytLowByte, 0)

        If cboVin2OVResponse.SelectedIndex = 0 Then bytLowByte = 0 Else bytLowByte = &H80
        UpdatePmbRegisterValue(SelectedDeviceIndex, 1, &H56, bytLowByte, 0)

        ' The OV sliders count sixteenth-volt steps, and exponent -4 restores the slider count as
        ' the mantissa: 200 gives 12.5 V, low 200, high 0xE0.
        encodePmbValue(&H55, CSng((trkVin1OVFaultLimit.Value / 16)), bytLowByte, bytHighByte)
        UpdatePmbRegisterValue(SelectedDeviceIndex, 0, &H55, bytLowByte, bytHighByte)

        encodePmbValue(&H55, CSng((trkVin2OVFaultLimit.Value / 16)), bytLowByte, bytHighByte)
        UpdatePmbRegisterValue(SelectedDeviceIndex, 1, &H55, bytLowByte, bytHighByte)

        'OV FAULT LIMIT-(Vout + 50mV to Vout+450mV)
        sngLoop1VinOn = CSng(GetPmbRegisterValue(SelectedDeviceIndex, 0, &H8B, True)) 'Vout
        ' Combo index 0 adds 0.05 V and each later index adds another 0.05 V, so index 8 gives
        ' Vout + 0.45 V.
        sngNavgVinLoop1 = CSng(sngLoop1VinOn + (cboLoop1OvpThreshold.SelectedIndex + 1) * 0.05)
        ' Only the last five binary digits of this raw value are used, as the exponent for the
        ' limits below.
        intNavgVinLoop1 = GetPmbRegisterValue(SelectedDeviceIndex, 0, &H20, False)
        ' The target voltage is divided by 2 to that exponent to get the mantissa; if the exponent
        ' is -9, 1.05 V becomes 537.6.
        sngCalOVVin1 = CSng(sngNavgVinLoop1 / (2 ^ (Bin2Int(Int2Bin(intNavgVinLoop1, 5), True))))
        ' CInt rounds the mantissa to the nearest integer before the byte split, so 537.6 becomes
        ' 538 and is written as low 26, high 2.
        UpdatePmbRegisterValue(SelectedDeviceIndex, 0, &H40, (CInt(sngCalOVVin1) Mod 256), (CInt(sngCalOVVin1) \ 256))

        sngLoop2VinOn = CSng(GetPmbRegisterValue(SelectedDeviceIndex, 1, &H8B, True)) 'Vout
        sngNavgVinLoop2 = CSng(sngLoop2VinOn + (cboLoop2OvpThreshold.SelectedIndex + 1) * 0.05)
        intNavgVinLoop2 = GetPmbRegisterValue(SelectedDeviceIndex, 1, &H20, False)
        sngCalOVVin2 = CSng(sngNavgVinLoop2 / (2 ^ (Bin2Int(Int2Bin(intNavgVinLoop2, 5), True))))
        UpdatePmbRegisterValue(SelectedDeviceIndex, 1, &H40, (CInt(sngCalOVVin2) Mod 256), (CInt(sngCalOVVin2) \ 256))

        'UV FAULT LIMIT-(Vout - 50mV to Vout-450mV)
        sngLoop1VinOFF = CSng(sngLoop1VinOn - (cboLoop1UvpThreshold.SelectedIndex + 1) * 0.05)
        ' A UV limit that would fall below zero volts is clamped to zero before encoding.
        If sngLoop1VinOFF < 0 Then sngLoop1VinOFF = 0
        ' Reuses the exponent read for the OV limit, so the OV block must run before this one.
        sngCalOVVin1 = CSng((sngLoop1VinOFF) / (2 ^ (Bin2Int(Int2Bin(intNavgVinLoop1, 5), True))))
        UpdatePmbRegisterValue(SelectedDeviceIndex, 0, &H44, (CInt(sngCalOVVin1) Mod 256), (CInt(sngCalOVVin1) \ 256))

        sngLoop2VinOFF = CSng(sngLoop2VinOn - (cboLoop2UvpThreshold.SelectedIndex + 1) * 0.05)
        If sngLoop2VinOFF < 0 Then sngLoop2VinOFF = 0
        sngCalOVVin2 = CSng((sngLoop2VinOFF) / (2 ^ (Bin2Int(Int2Bin(intNavgVinLoop2, 5), True))))
        UpdatePmbRegisterValue(SelectedDeviceIndex, 1, &H44, (CInt(sngCalOVVin2) Mod 256), (CInt(sngCalOVVin2) \ 256))

        UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorR1.FIXED_OVP_THRESH, cboFixedOVPThreshold.SelectedIndex)

        UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorR1.L0_ICC_MAX, nudLoop1IccMax.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorR1.L1_ICC_MAX, nudLoop2IccMax.Value)

        ' The spin box is in amps while the register counts half-amps, so 127.5 A (shown as
        ' Disabled) is written as 255.
        UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorR1.L0_PHASE_CURRENT_LIMIT, nudLoop1PhaseCurrentLimit.Value * 2)
        UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorR1.L1_PHASE_CURRENT_LIMIT, nudLoop2PhaseCurrentLimit.Value * 2)


        ' Read-modify-write: the current PACKAGE_CONFIG value is read as a 10-character binary
        ' string, so only one character changes.
        Dim bit_mapping As String = Int2Bin(GetWordRegisterValue(SelectedDeviceIndex, EvsanorR1.PACKAGE_CONFIG), 10)
        Dim replacement As String
        ' Checking the box writes 0 and clearing it writes 1.
        If chkTsen2En.Checked = True Then replacement = "0" Else replacement = "1"

        Dim bit_index As Integer = 3
        leading_bits = bit_mapping.Substring(start_index, 2)
        ' start_index is still 0 here, so the first three characters are kept, the character at
        ' index 3 is replaced, and the rest follows unchanged.
        Dim new_value As String = bit_mapping.Substring(0, start_index) + leading_bits + bit_mapping.Substring(start_index + 2, bit_index - start_index - 2) + replacement + bit_mapping.Substring(bit_index + 1)

        UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorR1.PACKAGE_CONFIG, Bin2Int(new_value, False))

        UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorR1.VAUX_UV_LTH, nudVauxUVOffThr.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorR1.VAUX_UV_HTH, nudVauxUVOnThr.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorR1.VIN_UVP_EN, Bln2Int(chkVinEnableUVP.Checked))

        ' The device write happens only when i2cOK is 2; otherwise the status text is left
        ' unchanged.
        If Device(SelectedDeviceIndex).i2cOK = 2 Then
            ' A result of 0 means success, -1 points to the USB link, and any other value points
            ' to device power or the i2c address.
            intResult = i2cWriteEvsanorDevice()
            If intResult = 0 Then
                tssMessage.Text = "Ready" : tssMessage.ForeColor = Color.Black
            ElseIf intResult = -1 Then
                tssMessage.Text = "Check USB cable connections" : tssMessage.ForeColor = Color.Red
            Else
                tssMessage.Text = "Check device 3.3V and i2c connection/address" : tssMessage.ForeColor = Color.Red
            End If
        End If

        tssMessage.BackColor = Color.White

    End Sub

    'Encode PMBus value
    Private Function encodePmbValue(ByVal pmbCommandNo As Byte, ByVal value As Single, ByRef lowByte As Byte, ByRef highbyte As Byte)

        Dim intValue, intExp As Integer
        Select Case pmbCommandNo
            Case 53
                intExp = -2
                intValue = value / (2 ^ intExp)
                lowByte = (intValue Mod 256) : highbyte = (Bin2Byte("11110000") + CByte(intValue \ 256))
            Case 54
                intExp = -2
                intValue = value / (2 ^ intExp)
                lowByte = (intValue Mod 256) : highbyte = (Bin2Byte("11110000") + CByte(intValue \ 256))
            Case 70
                intExp = 2
                ' Assigning to an Integer rounds the quotient to the nearest integer, with ties
                ' going to even.
                intValue = (value / intExp)
                lowByte = intValue Mod 256 : highbyte = Bin2Byte("00001000") + CByte(intValue \ 256)
            Case 79
                ' Commands 79 and 81 carry a plain 16-bit integer with no exponent bits.
                intValue = (value)
                lowByte = intValue Mod 256 : highbyte = (intValue \ 256)
            Case 81
                intValue = CInt(value)
                lowByte = CByte(intValue Mod 256) : highbyte = (intValue \ 256)
            Case 85
                intExp = -4
                intValue = CInt(value / (2 ^ intExp))
                lowByte = (intValue Mod 256) : highbyte = Bin2Byte("11100000") + CByte(intValue \ 256)
        End Select

    End Function

    Private Sub btnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApply.Click
        UpdateRegister()
    End Sub

    Private Sub btnOK_Click(sender As System.Object, e As System.EventArgs) Handles btnOK.Click
        ' The form closes after the write even if the status strip then shows an error.
        UpdateRegister()
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub nudLoop1PhaseCurrentLimit_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudLoop1PhaseCurrentLimit.ValueChanged
        ' 127.5 A is the value that means the limit is off.
        If nudLoop1PhaseCurrentLimit.Value = 127.5 Then lblLoop1PhaseCurrentLimit.Text = "Disabled" Else lblLoop1PhaseCurrentLimit.Text = "A"
    End Sub

    Private Sub nudLoop2PhaseCurrentLimit_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudLoop2PhaseCurrentLimit.ValueChanged
        If nudLoop2PhaseCurrentLimit.Value = 127.5 Then lblLoop2PhaseCurrentLimit.Text = "Disabled" Else lblLoop2PhaseCurrentLimit.Text = "A"
    End Sub


    ''' <summary>
    ''' The loop 2 temperature sliders are usable only while this box is checked.
    ''' </summary>
    Private Sub chkTsen2En_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTsen2En.CheckedChanged
        If chkTsen2En.Checked Then
            trkLoop2MaxTemp.Enabled = True
            trkLoop2OvtpThresh.Enabled = True
        Else
            trkLoop2MaxTemp.Enabled = False
            trkLoop2OvtpThresh.Enabled = False
        End If
    End Sub

    Private Sub trkLoop1OVtpThresh_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trkLoop1OvtpThresh.Scroll
        ' Keeps the VR_HOT warning at or below the OTP fault limit by snapping the slider back.
        If trkLoop1OvtpThresh.Value > trkLoop1MaxTemp.Value Then trkLoop1OvtpThresh.Value = trkLoop1MaxTemp.Value
        lblLoop1OvtpThresh.Text = "VR_HOT : " & trkLoop1OvtpThresh.Value.ToString & " °C"
    End Sub

    Private Sub trkLoop1MaxTemp_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trkLoop1MaxTemp.Scroll
        lblLoop1MaxTemp.Text = "OTP : " & trkLoop1MaxTemp.Value.ToString & " °C"
        ' Lowering OTP below VR_HOT pulls VR_HOT down with it; the label is refreshed here because
        ' setting the value in code does not raise Scroll.
        If trkLoop1MaxTemp.Value < trkLoop1OvtpThresh.Value Then
            trkLoop1OvtpThresh.Value = trkLoop1MaxTemp.Value
            lblLoop1OvtpThresh.Text = "VR_HOT : " & trkLoop1OvtpThresh.Value.ToString & " °C"
        End If
    End Sub

    Private Sub trkLoop2MaxTemp_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trkLoop2MaxTemp.Scroll
        lblLoop2MaxTemp.Text = "OTP : " & trkLoop2MaxTemp.Value.ToString & " °C"
        If trkLoop2MaxTemp.Value < trkLoop2OvtpThresh.Value Then
            trkLoop2OvtpThresh.Value = trkLoop2MaxTemp.Value
            lblLoop2OvtpThresh.Text = "VR_HOT : " & trkLoop2OvtpThresh.Value.ToString & " °C"
        End If
    End Sub

    Private Sub trkLoop2OvtpThresh_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trkLoop2OvtpThresh.Scroll
        If trkLoop2OvtpThresh.Value > trkLoop2MaxTemp.Value Then trkLoop2OvtpThresh.Value = trkLoop2MaxTemp.Value
        lblLoop2OvtpThresh.Text = "VR_HOT : " & trkLoop2OvtpThresh.Value.ToString & " °C"
    End Sub

    Private Sub trkVin1On_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trkVin1On.ValueChanged
        ' Divides by 4 as UpdateRegister does, so the label shows the voltage actually encoded.
        lblVin1On.Text = "UV High Threshold : " & Format((trkVin1On.Value / 4), "#0.000") & " V"
    End Sub

    Private Sub trkVin1Off_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trkVin1Off.ValueChanged
        lblVin1Off.Text = "UV Low Threshold : " & Format((trkVin1Off.Value / 4), "#0.000") & " V"
    End Sub

    Private Sub trkVin2On_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trkVin2On.ValueChanged
        lblVin2On.Text = "UV High Threshold : " & Format((trkVin2On.Value / 4), "#0.000") & " V"
    End Sub

    Private Sub trkVin2Off_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trkVin2Off.ValueChanged
        lblVin2Off.Text = "UV Low Threshold : " & Format((trkVin2Off.Value / 4), "#0.000") & " V"
    End Sub

    Private Sub trkVin1OVFaultLimit_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trkVin1OVFaultLimit.ValueChanged
        ' Divides by 16 to match the sixteenth-volt scale used when this slider is encoded.
        lblVin1OVFaultLimit.Text = "OV High Threshold : " & Format((trkVin1OVFaultLimit.Value / 16), "#0.000") & " V"
    End Sub

    Private Sub trkVin2OVFaultLimit_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trkVin2OVFaultLimit.ValueChanged
        lblVin2OVFaultLimit.Text = "OV High Threshold : " & Format((trkVin2OVFaultLimit.Value / 16), "#0.000") & " V"
    End Sub

    Private Sub chkVauxEn_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkVauxEn.CheckedChanged
        If chkVauxEn.Checked Then
            grpVauxUVFault.Enabled = True
        Else
            grpVauxUVFault.Enabled = False
        End If
    End Sub

    Private Sub nudVauxUVFaultOn_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudVauxUVOnThr.ValueChanged
        ' Each step is 0.03125 V (1/32 V), so 160 reads as 5.000 V.
        lblVauxUVOnThr.Text = Format(CDbl(nudVauxUVOnThr.Value) * 0.03125, "0.000") & " V"
    End Sub

    Private Sub nudVauxUVFaultOff_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudVauxUVOffThr.ValueChanged
        lblVauxUVOffThr.Text = Format(CDbl(nudVauxUVOffThr.Value) * 0.03125, "0.000") & " V"
    End Sub

    Private Sub chkEnVauxUVFault_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEnVauxUVFault.CheckedChanged
        If chkEnVauxUVFault.Checked Then
            nudVauxUVOffThr.Enabled = True
            nudVauxUVOnThr.Enabled = True
        Else
            nudVauxUVOffThr.Enabled = False
            nudVauxUVOnThr.Enabled = False
        End If
    End Sub

End Class
