' Pushes the protection settings chosen on this form (temperature, input and output voltage,
' current, auxiliary supply and sensor enable) to the selected device, and keeps the form's labels
' and control limits consistent while the user edits. Apply and OK both run UpdateRegister, which
' turns each control value into a register value and passes it to UsbCommandModule, either as a
' word register or as a PMBus command for loop 0 or loop 1. The output over- and undervoltage
' limits are derived from the output voltage and VOUT_MODE read back from the device during the
' same run. Once all registers are updated, the write status shown in the status strip depends on
' the device's i2cOK state. The scroll and value-changed handlers only update labels, enable
' groups, and keep each loop's VR_HOT threshold at or below its OTP threshold.
Partial Public Class EvsanorProtection
    Inherits System.Windows.Forms.Form

#Region "Change Listener"

    Private Sub UpdateRegister()
        ' An orange status strip background marks an update in progress, so a second call while it
        ' is orange does nothing. The colour is set back to white only at the end of this block.
        If tssMessage.BackColor <> Color.Orange Then
            tssMessage.BackColor = Color.Orange

            'Temp alert
            Call UsbCommandModule.UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L0_CMD_OT_WARN_LIMIT, trkLoop1OvtpThresh.Value)
            ' Both loops' temperature sliders are written even when the loop 2 sliders are
            ' disabled by chkTsen2En.
            Call UsbCommandModule.UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L1_CMD_OT_WARN_LIMIT, trkLoop2OvtpThresh.Value)

            'Temp warn
            Call UsbCommandModule.UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L0_CMD_OT_FAULT_LIMIT, trkLoop1MaxTemp.Value)
            Call UsbCommandModule.UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L1_CMD_OT_FAULT_LIMIT, trkLoop2MaxTemp.Value)

            Dim lowbyte As Byte
            Dim highByte As Byte

            'OCP
            Call encodePmbValue(&H46, nudLoop1OCP.Value, lowbyte, highByte)
            ' PMBus page 0 is loop 1 and page 1 is loop 2, and the same lowbyte and highByte
            ' variables are reused for every command. Each encode must therefore run directly
            ' before its own update.
            Call UpdatePmbRegisterValue(SelectedDeviceIndex, 0, &H46, lowbyte, highByte)

            Call encodePmbValue(&H46, nudLoop2OCP.Value, lowbyte, highByte)
            Call UpdatePmbRegisterValue(SelectedDeviceIndex, 1, &H46, lowbyte, highByte)

            'Vin off/on setting
            '----------------------------
            Call encodePmbValue(&H36, trkVin1Off.Value / 4, lowbyte, highByte)
            ' The slider counts quarter volts, and the encoder's 2^-2 scale turns it back into the
            ' raw count. For example, trkVin1Off = 38 gives 9.5 V, and 9.5 / 0.25 = 38 becomes the
            ' low byte.
            Call UpdatePmbRegisterValue(SelectedDeviceIndex, 0, &H36, lowbyte, highByte)

            Call encodePmbValue(&H36, trkVin2Off.Value / 4, lowbyte, highByte)
            Call UpdatePmbRegisterValue(SelectedDeviceIndex, 1, &H36, lowbyte, highByte)

            Call encodePmbValue(&H35, trkVin1On.Value / 4, lowbyte, highByte)
            Call UpdatePmbRegisterValue(SelectedDeviceIndex, 0, &H35, lowbyte, highByte)

            Call encodePmbValue(&H35, trkVin2On.Value / 4, lowbyte, highByte)
            Call UpdatePmbRegisterValue(SelectedDeviceIndex, 1, &H35, lowbyte, highByte)

            'Vin OV fault respone
            If cboVin1OVResponse.SelectedIndex = 0 Then
                ' Index 0 writes 0x00 to command 0x56 and any other index writes 0x80. The high
                ' byte passed is always 0.
                lowbyte = 0
            Else
                lowbyte = &H80
            End If
            Call UpdatePmbRegisterValue(SelectedDeviceIndex, 0, &H56, lowbyte, 0)

            If cboVin2OVResponse.SelectedIndex = 0 Then
                lowbyte = 0
            Else
                lowbyte = &H80
            End If
            Call UpdatePmbRegisterValue(SelectedDeviceIndex, 1, &H56, lowbyte, 0)

            'Vin ov fault limit
            Call encodePmbValue(&H55, trkVin1OVFaultLimit.Value / 16, lowbyte, highByte)
            ' Sixteenth-volt steps: a slider value of 200 gives 12.5 V, and 12.5 / 2^-4 = 200
            ' becomes the low byte, with the high byte from the 11100000 pattern.
            Call UpdatePmbRegisterValue(SelectedDeviceIndex, 0, &H55, lowbyte, highByte)

            Call encodePmbValue(&H55, trkVin2OVFaultLimit.Value / 16, lowbyte, highByte)
            Call UpdatePmbRegisterValue(SelectedDeviceIndex, 1, &H55, lowbyte, highByte)

            '---------------
            'Loop1 OVP
            Dim loop1Vout As Single = UsbCommandModule.GetPmbRegisterValue(SelectedDeviceIndex, 0, &H8B, True)
            ' Each combo index adds one more 50 mV step above the measured output. Index 0 gives
            ' +0.05 V, so a 1.0 V output with index 1 gives 1.1 V.
            Dim loop1OvpThreshToSet As Single = loop1Vout + ((cboLoop1OvpThreshold.SelectedIndex + 1) * 0.05)

            Dim loop1VoutMode As Integer = UsbCommandModule.GetPmbRegisterValue(SelectedDeviceIndex, 0, &H20, False)
            ' The VOUT_MODE value goes to a 5-character binary string and back through Bin2Int
            ' with its True flag, and the result is used as a power-of-two exponent. With an
            ' exponent of -9, 1.1 V becomes 1.1 × 512 = 563.2.
            Dim loop1OvpThreshDirectFormat As Single = loop1OvpThreshToSet / (2 ^ Bin2Int(Int2Bin(loop1VoutMode, 5), True))
            Dim loop1OvpThreshlowBye As Integer = CInt(loop1OvpThreshDirectFormat Mod 256)
            ' Continuing the example, 563.2 Mod 256 = 51.2 rounds to a low byte of 51, and
            ' CInt(563.2) \ 256 gives a high byte of 2.
            Dim loop1OvpThreshhighBye As Integer = CInt(loop1OvpThreshDirectFormat) \ 256
            Call UpdatePmbRegisterValue(SelectedDeviceIndex, 0, &H40, loop1OvpThreshlowBye, loop1OvpThreshhighBye)

            'Loop2 OVP
            Dim loop2Vout As Single = UsbCommandModule.GetPmbRegisterValue(SelectedDeviceIndex, 1, &H8B, True)
            Dim loop2OvpThreshToSet As Single = loop2Vout + ((cboLoop2OvpThreshold.SelectedIndex + 1) * 0.05)

            Dim loop2VoutMode As Integer = UsbCommandModule.GetPmbRegisterValue(SelectedDeviceIndex, 1, &H20, False)
            Dim loop2OvpThreshDirectFormat As Single = loop2OvpThreshToSet / (2 ^ Bin2Int(Int2Bin(loop2VoutMode, 5), True))
            Dim loop2OvpThreshlowBye As Integer = CInt(loop2OvpThreshDirectFormat Mod 256)
            Dim loop2OvpThreshhighBye As Integer = CInt(loop2OvpThreshDirectFormat) \ 256
            Call UpdatePmbRegisterValue(SelectedDeviceIndex, 1, &H40, loop2OvpThreshlowBye, loop2OvpThreshhighBye)

            '----------------------------------------
            'Loop1 UVP
            Dim loop1UvpThreshToSet As Single = loop1Vout - ((cboLoop1UvpThreshold.SelectedIndex + 1) * 0.05)
            ' Large margins on a low output would go negative, so the threshold is clamped to 0 V
            ' before scaling.
            If loop1UvpThreshToSet < 0 Then
                loop1UvpThreshToSet = 0
            End If
            Dim loop1UvpThreshDirectFormat As Single = loop1UvpThreshToSet / (2 ^ Bin2Int(Int2Bin(loop1VoutMode, 5), True))
            Dim loop1UvpThreshlowBye As Integer = CInt(loop1UvpThreshDirectFormat Mod 256)
            Dim loop1UvpThreshhighBye As Integer = CInt(loop1UvpThreshDirectFormat) \ 256
            Call UpdatePmbRegisterValue(SelectedDeviceIndex, 0, &H44, loop1UvpThreshlowBye, loop1UvpThreshhighBye)


            'Loop2 UVP
            Dim loop2UvpThreshToSet As Single = loop2Vout - ((cboLoop2UvpThreshold.SelectedIndex + 1) * 0.05)
            If loop2UvpThreshToSet < 0 Then
                loop2UvpThreshToSet = 0
            End If
            Dim loop2UvpThreshDirectFormat As Single = loop2UvpThreshToSet / (2 ^ Bin2Int(Int2Bin(loop2VoutMode, 5), True))
            Dim loop2UvpThreshlowBye As Integer = CInt(loop2UvpThreshDirectFormat Mod 256)
            Dim loop2UvpThreshhighBye As Integer = CInt(loop2UvpThreshDirectFormat) \ 256
            Call UpdatePmbRegisterValue(SelectedDeviceIndex, 1, &H44, loop2UvpThreshlowBye, loop2UvpThreshhighBye)


            ' The combo's index, not its text, is what gets written.
            Call UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.FIXED_OVP_THRESH, cboFixedOVPThreshold.SelectedIndex)

            'Icc max
            Call UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L0_ICC_MAX, nudLoop1IccMax.Value)
            Call UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L1_ICC_MAX, nudLoop2IccMax.Value)

            'Phase current limit
            Call UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L0_PHASE_CURRENT_LIMIT, nudLoop1PhaseCurrentLimit.Value * 2)
            Call UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L1_PHASE_CURRENT_LIMIT, nudLoop2PhaseCurrentLimit.Value * 2)


            'Tsen2_en

            Dim hexString As String
            Dim strSetting As String
            Dim fieldBits As String
            Dim startIndex As Integer
            ' PACKAGE_CONFIG becomes a 10-character binary string, and only the character at index
            ' 3 (counted from the left of the string) is replaced. The rest is copied unchanged.
            hexString = Int2Bin(UsbCommandModule.GetWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.PACKAGE_CONFIG), 10)
            startIndex = 0
            ' With startIndex 0, the first two characters are taken and put back unchanged. The
            ' following substring of length 3 - 0 - 2 = 1 keeps the character at index 2.
            fieldBits = hexString.Substring(startIndex, 2)

            Dim str As String
            ' A checked sensor writes "0" and an unchecked one writes "1". For example,
            ' "0111000000" becomes "0110000000" when the box is checked.
            If chkTsen2En.Checked Then
                str = "0"
            Else
                str = "1"
            End If
            Dim tsen2Index As Integer = 3
            strSetting = hexString.Substring(0, startIndex) & fieldBits & hexString.Substring(startIndex + 2, tsen2Index - startIndex - 2) & str & hexString.Substring(tsen2Index + 1)
            Call UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.PACKAGE_CONFIG, Bin2Int(strSetting, False))

            'Vaux
            Call UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.VAUX_UV_LTH, nudVauxUVOffThr.Value)
            Call UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.VAUX_UV_HTH, nudVauxUVOnThr.Value)

            'VinUvp Vaux
            Call UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.VIN_UVP_EN, Bln2Int(chkVinEnableUVP.Checked))


            ' The write status is checked and reported only when the device's i2cOK field equals
            ' 2. Otherwise the status text is left unchanged.
            If (Device(SelectedDeviceIndex).i2cOK = 2) Then
                Dim writeStatus As Integer = UsbCommandModule.i2cWriteEvsanorDevice()
                ' A status of 0 means success and -1 points to the USB link. Any other value is
                ' reported as a device power or I2C address problem.
                If writeStatus = 0 Then
                    tssMessage.Text = "Ready"
                    tssMessage.ForeColor = Color.Black
                ElseIf writeStatus = -1 Then
                    tssMessage.Text = "Check USB cable connections"
                    tssMessage.ForeColor = Color.Red
                Else
                    tssMessage.Text = "Check device 3.3V and i2c connection/address"
                    tssMessage.ForeColor = Color.Red
                End If
            End If

            tssMessage.BackColor = Color.White ' restore backcolor to normal
        End If

    End Sub


    ''' <summary>
    ''' Converts a value for one of the PMBus command codes below into two bytes returned through
    ''' lowByte and highByte. For the other codes, the bytes keep whatever values the caller passed
    ''' in. The integer count is split as count Mod 256 and count \ 256.
    ''' </summary>
    Private Function encodePmbValue(ByVal pmbCommandNo As Byte, ByVal value As Single, ByRef lowByte As Byte, ByRef highbyte As Byte)
        Select Case pmbCommandNo
            Case &H35
                'UV threshold/faultlimit/warnlimit high
                Dim exp As Integer = -2
                ' Dividing by 2^-2 multiplies by 4, so 9.5 gives 38. The high byte adds the
                ' 11110000 pattern to the upper part of the count.
                Dim tempInt As Integer = value / (2 ^ exp)
                lowByte = tempInt Mod 256
                highbyte = Bin2Byte("11110000") + CByte(tempInt \ 256)

            Case &H36
                'UV threshold/faultlimit/warnlimit low,
                Dim exp As Integer = -2
                Dim tempInt As Integer = value / (2 ^ exp)
                lowByte = tempInt Mod 256
                highbyte = Bin2Byte("11110000") + CByte(tempInt \ 256)

            Case &H46
                'IOUT_OC_FAULT_LIMIT
                Dim exp As Integer = 2
                ' The divisor here is the plain number 2, not a power of two. For example, 30
                ' gives 15 in the low byte, with 00001000 added to the high byte.
                Dim tempInt As Integer = value / exp
                lowByte = tempInt Mod 256
                highbyte = Bin2Byte("00001000") + CByte(tempInt \ 256)

            Case &H4F
                'Temerperature limit
                Dim tempInt As Integer = value
                lowByte = tempInt Mod 256
                highbyte = tempInt \ 256

            Case &H51
                'Temerperature limit
                Dim tempInt As Integer = value
                lowByte = tempInt Mod 256
                highbyte = tempInt \ 256
            Case &H55
                'VIN_OV_FAULT_LIMIT 
                Dim exp As Integer = -4
                ' Multiplies by 16. The high byte carries the 11100000 pattern plus the upper part
                ' of the count.
                Dim tempInt As Integer = value / (2 ^ exp)
                lowByte = tempInt Mod 256
                highbyte = Bin2Byte("11100000") + CByte(tempInt \ 256)

        End Select
    End Function
#End Region

#Region "Action Button"


    Private Sub btnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApply.Click
        ' Applies the settings and leaves the form open.
        UpdateRegister()
    End Sub


    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Settings are applied before the form closes.
        UpdateRegister()
        Me.Close()
    End Sub


    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Closes without writing anything.
        Me.Close()
    End Sub

#End Region

#Region "Level 1 Move Handler "

    Private Sub nudLoop1PhaseCurrentLimit_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudLoop1PhaseCurrentLimit.ValueChanged
        ' The value 127.5 is the one the Disabled label is tied to, and it is written as 255 after
        ' the doubling in UpdateRegister.
        If Convert.ToDouble(nudLoop1PhaseCurrentLimit.Value) = 127.5 Then
            lblLoop1PhaseCurrentLimit.Text = "Disabled"
        Else
            lblLoop1PhaseCurrentLimit.Text = "A"
        End If
    End Sub

    Private Sub nudLoop2PhaseCurrentLimit_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudLoop2PhaseCurrentLimit.ValueChanged
        If Convert.ToDouble(nudLoop2PhaseCurrentLimit.Value) = 127.5 Then
            lblLoop2PhaseCurrentLimit.Text = "Disabled"
        Else
            lblLoop2PhaseCurrentLimit.Text = "A"
        End If
    End Sub

    Private Sub chkTsen2En_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTsen2En.CheckedChanged
        ' Unchecking the loop 2 sensor only disables its two temperature sliders. Their values are
        ' still written by UpdateRegister.
        If chkTsen2En.Checked Then
            trkLoop2MaxTemp.Enabled = True
            trkLoop2OvtpThresh.Enabled = True
        Else
            trkLoop2MaxTemp.Enabled = False
            trkLoop2OvtpThresh.Enabled = False
        End If
    End Sub

    Private Sub trkLoop1OVtpThresh_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trkLoop1OvtpThresh.Scroll
        ' Keeps VR_HOT at or below OTP. The clamp runs on Scroll only, so setting a Value in code
        ' bypasses it.
        If trkLoop1OvtpThresh.Value > trkLoop1MaxTemp.Value Then
            trkLoop1OvtpThresh.Value = trkLoop1MaxTemp.Value
        End If
        lblLoop1OvtpThresh.Text = "VR_HOT : " & trkLoop1OvtpThresh.Value.ToString & " °C"
    End Sub

    Private Sub trkLoop1MaxTemp_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trkLoop1MaxTemp.Scroll
        lblLoop1MaxTemp.Text = "OTP : " & trkLoop1MaxTemp.Value.ToString & " °C"
        ' Lowering OTP drags VR_HOT down with it and refreshes that slider's label, because the
        ' clamp handler only runs on Scroll.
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
        If trkLoop2OvtpThresh.Value > trkLoop2MaxTemp.Value Then
            trkLoop2OvtpThresh.Value = trkLoop2MaxTemp.Value
        End If

        lblLoop2OvtpThresh.Text = "VR_HOT : " & trkLoop2OvtpThresh.Value.ToString & " °C"
    End Sub


    Private Sub trkVin1On_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trkVin1On.ValueChanged
        ' The quarter-volt scale here matches the division by 4 in UpdateRegister.
        lblVin1On.Text = "UV High Threshold : " & Format(trkVin1On.Value / 4, "#0.000") & " V"
    End Sub

    Private Sub trkVin1Off_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trkVin1Off.ValueChanged
        lblVin1Off.Text = "UV Low Threshold : " & Format(trkVin1Off.Value / 4, "#0.000") & " V"
    End Sub

    Private Sub trkVin2On_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trkVin2On.ValueChanged
        lblVin2On.Text = "UV High Threshold : " & Format(trkVin2On.Value / 4, "#0.000") & " V"
    End Sub

    Private Sub trkVin2Off_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trkVin2Off.ValueChanged
        lblVin2Off.Text = "UV Low Threshold : " & Format(trkVin2Off.Value / 4, "#0.000") & " V"
    End Sub

    Private Sub trkVin1OVFaultLimit_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trkVin1OVFaultLimit.ValueChanged
        ' Sixteenth-volt scale, matching the division by 16 in UpdateRegister. For example, 200
        ' shows as 12.500 V.
        lblVin1OVFaultLimit.Text = "OV High Threshold : " & Format(trkVin1OVFaultLimit.Value / 16, "#0.000") & " V"
    End Sub


    Private Sub trkVin2OVFaultLimit_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trkVin2OVFaultLimit.ValueChanged
        lblVin2OVFaultLimit.Text = "OV High Threshold : " & Format(trkVin2OVFaultLimit.Value / 16, "#0.000") & " V"
    End Sub

    Private Sub chkVauxEn_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkVauxEn.CheckedChanged
        If chkVauxEn.Checked Then
            ' Only the group's Enabled state changes. UpdateRegister still writes the Vaux
            ' thresholds.
            grpVauxUVFault.Enabled = True
        Else
            grpVauxUVFault.Enabled = False
        End If
    End Sub

    Private Sub nudVauxUVFaultOn_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudVauxUVOnThr.ValueChanged
        ' Each count is 31.25 mV, so 96 shows as 3.000 V.
        lblVauxUVOnThr.Text = Format(Convert.ToDouble(nudVauxUVOnThr.Value) * 0.03125, "0.000") & " V"
    End Sub

    Private Sub nudVauxUVFaultOff_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudVauxUVOffThr.ValueChanged
        lblVauxUVOffThr.Text = Format(Convert.ToDouble(nudVauxUVOffThr.Value) * 0.03125, "0.000") & " V"
    End Sub

#End Region

#Region "Check box handler"

    Private Sub chkEnVauxUVFault_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEnVauxUVFault.CheckedChanged
        ' Enables or disables both Vaux threshold boxes together.
        If chkEnVauxUVFault.Checked Then
            nudVauxUVOffThr.Enabled = True
            nudVauxUVOnThr.Enabled = True
        Else
            nudVauxUVOffThr.Enabled = False
            nudVauxUVOnThr.Enabled = False

        End If
    End Sub


#End Region


End Class
