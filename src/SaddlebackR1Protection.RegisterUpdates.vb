' Lets the user edit the protection settings of a two-loop SaddlebackR1 device and pushes them to
' it. Event handlers keep labels, error marks and enabled or visible groups in step with the track
' bars, numeric boxes, combo boxes and check boxes, and clamp each loop's VR_HOT threshold to its
' OTP limit. Apply and OK both call UpdateRegister, which reads the controls and stores them
' through UsbCommandModule: word registers by name, and numbered Pmb commands per loop after
' encodePmbValue has split each value into two bytes. It then calls i2cWriteSaddlebackDevice once
' when the device's i2cOK flag is 2. The status strip's orange background marks an update in
' progress and blocks a second one until it turns white again.
Partial Public Class SaddlebackR1Protection
    Inherits System.Windows.Forms.Form

    Private Sub UpdateRegister()
        ' The status strip's orange background works as a busy flag, so a call made while one is
        ' already running returns at once; the flag is cleared at the end of the method.
        If tssMessage.BackColor = Color.Orange Then Exit Sub
        tssMessage.BackColor = Color.Orange
        Dim tmpReg As Byte
        Dim tmpWordReg As Byte
        Dim retVal As Integer
        Dim tmpVoutFR As Single
        Dim tmpVoutModeFR As Integer
        Dim tmpVoutFR2 As Single
        Dim tmpVoutModeFR2 As Integer
        'Get register value and write to device...
        UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L0_CMD_OT_WARN_LIMIT, trkLoop1OvtpThresh.Value)
        UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L1_CMD_OT_WARN_LIMIT, trkLoop2OvtpThresh.Value)
        UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L0_CMD_OT_FAULT_LIMIT, trkLoop1MaxTemp.Value)
        UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L1_CMD_OT_FAULT_LIMIT, trkLoop2MaxTemp.Value)
        Dim loop1OCPFR As Integer
        Dim loop2OCPFR As Integer
        'OCP mode
        Select Case cboLoop1OCPMode.SelectedIndex
            Case 0
                loop1OCPFR = 0 '"00000000"
            Case 1
                loop1OCPFR = &HC0 '"11000000"
            Case 2
                loop1OCPFR = &HF8 '"11111000"
            Case 3
                loop1OCPFR = &HF0 '"11110000"
        End Select
        Select Case cboLoop2OCPMode.SelectedIndex
            Case 0
                loop2OCPFR = 0 '"00000000"
            Case 1
                loop2OCPFR = &HC0 '"11000000"
            Case 2
                loop2OCPFR = &HF8 '"11111000"
            Case 3
                loop2OCPFR = &HF0 '"11110000"
        End Select
        ' The loop is chosen by the L0 or L1 register name here, while the Pmb calls below pass
        ' the loop as 0 or 1 in their second argument.
        UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L0_CMD_IOUT_OC_FAULT_RESPONSE, loop1OCPFR)
        UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L1_CMD_IOUT_OC_FAULT_RESPONSE, loop2OCPFR)
        'OCP
        encodePmbValue(70, nudLoop1OCP.Value, tmpReg, tmpWordReg)
        UsbCommandModule.UpdatePmbRegisterValue(GlobalVariables.SelectedDeviceIndex, 0, 70, tmpReg, tmpWordReg)
        encodePmbValue(70, nudLoop2OCP.Value, tmpReg, tmpWordReg)
        UsbCommandModule.UpdatePmbRegisterValue(GlobalVariables.SelectedDeviceIndex, 1, 70, tmpReg, tmpWordReg)
        'IccMax
        encodePmbValue(74, nudLoop1IccMax.Value, tmpReg, tmpWordReg)
        ' IccMax goes through the same halving as OCP, because commands 70 and 74 share the same
        ' encoding steps.
        UsbCommandModule.UpdatePmbRegisterValue(GlobalVariables.SelectedDeviceIndex, 0, 74, tmpReg, tmpWordReg)
        encodePmbValue(74, nudLoop2IccMax.Value, tmpReg, tmpWordReg)
        UsbCommandModule.UpdatePmbRegisterValue(GlobalVariables.SelectedDeviceIndex, 1, 74, tmpReg, tmpWordReg)
        'UVP Off Thresholds
        encodePmbValue(54, trkVin1Off.Value / 4, tmpReg, tmpWordReg)
        UsbCommandModule.UpdatePmbRegisterValue(GlobalVariables.SelectedDeviceIndex, 0, 54, tmpReg, tmpWordReg)
        encodePmbValue(54, trkVin2Off.Value / 4, tmpReg, tmpWordReg)
        UsbCommandModule.UpdatePmbRegisterValue(GlobalVariables.SelectedDeviceIndex, 1, 54, tmpReg, tmpWordReg)
        'UVP On Thresholds
        encodePmbValue(53, trkVin1On.Value / 4, tmpReg, tmpWordReg)
        UsbCommandModule.UpdatePmbRegisterValue(GlobalVariables.SelectedDeviceIndex, 0, 53, tmpReg, tmpWordReg)
        encodePmbValue(53, trkVin2On.Value / 4, tmpReg, tmpWordReg)
        UsbCommandModule.UpdatePmbRegisterValue(GlobalVariables.SelectedDeviceIndex, 1, 53, tmpReg, tmpWordReg)
        'OVP Fault response
        If cboVin1OVResponse.SelectedIndex = 0 Then
            tmpReg = 0
        Else
            tmpReg = 128
        End If
        UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L0_CMD_VIN_OV_FAULT_RESPONSE, tmpReg)
        If cboVin2OVResponse.SelectedIndex = 0 Then
            tmpReg = 0
        Else
            tmpReg = 128
        End If
        UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L1_CMD_VIN_OV_FAULT_RESPONSE, tmpReg)
        ' The OV limit track bars count in sixteenths of a volt. Track 200 gives 12.5 V, which
        ' command 85's encoding turns back into 200.
        encodePmbValue(85, trkVin1OVFaultLimit.Value / 16, tmpReg, tmpWordReg)
        UsbCommandModule.UpdatePmbRegisterValue(GlobalVariables.SelectedDeviceIndex, 0, 85, tmpReg, tmpWordReg)
        encodePmbValue(85, trkVin2OVFaultLimit.Value / 16, tmpReg, tmpWordReg)
        UsbCommandModule.UpdatePmbRegisterValue(GlobalVariables.SelectedDeviceIndex, 1, 85, tmpReg, tmpWordReg)
        '------------------ Re-programmable OVP and UVP Thresholds ------------------
        'OVP-------
        UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L0_RELATIVE_OVP_THRESH_EN, cboLoop1ReltiveOVPThrEn.SelectedIndex)
        If cboLoop1ReltiveOVPThrEn.SelectedIndex = 1 Then 'Use Relative Threshold 
            UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L0_RELATIVE_OVP_THRESH, cboLoop1OvpThreshold.SelectedIndex)
        Else 'Use Fixed programmable Threshold 
            ' On the fixed path, 50 mV is added to loop 1's output voltage for each step, with
            ' index 0 already giving +50 mV. For example, 1.00 V with index 1 gives 1.10 V.
            tmpVoutFR = UsbCommandModule.GetPmbRegisterValue(GlobalVariables.SelectedDeviceIndex, 0, 139, True) '08B
            Dim tmpTargetVoltage As Single = (tmpVoutFR + (cboLoop1OvpThreshold.SelectedIndex + 1) * 0.05)
            tmpVoutModeFR = UsbCommandModule.GetPmbRegisterValue(GlobalVariables.SelectedDeviceIndex, 0, 32, False) '020
            ' Converts volts to the device's integer form by dividing by 2 raised to the exponent
            ' that UtilityModule derives from the mode value. If that exponent were -9, 1.10 V
            ' would give 563.2.
            Dim tmpTargetVoltageFR As Single = tmpTargetVoltage / (2 ^ UtilityModule.Bin2Int(UtilityModule.Int2Bin(tmpVoutModeFR, 5), True))
            ' CInt rounds before both the Mod and the integer division, so the two bytes describe
            ' the same rounded value. For example, 563 is sent as low byte 51 and high byte 2 to
            ' command 64 of loop 0.
            UsbCommandModule.UpdatePmbRegisterValue(GlobalVariables.SelectedDeviceIndex, 0, 64, (CInt(tmpTargetVoltageFR) Mod 256), CInt(tmpTargetVoltageFR) \ 256)
        End If
        UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L1_RELATIVE_OVP_THRESH_EN, cboLoop2ReltiveOVPThrEn.SelectedIndex)
        If cboLoop2ReltiveOVPThrEn.SelectedIndex = 1 Then 'Use Relative Threshold 
            UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L1_RELATIVE_OVP_THRESH, cboLoop2OvpThreshold.SelectedIndex)
        Else 'Use Fixed programmable Threshold 
            ' Loop 2 repeats the same calculation, using loop index 1 for both reads and for the
            ' write.
            tmpVoutFR2 = UsbCommandModule.GetPmbRegisterValue(GlobalVariables.SelectedDeviceIndex, 1, 139, True) '08B
            Dim tmpTargetVoltage As Single = (tmpVoutFR2 + (cboLoop2OvpThreshold.SelectedIndex + 1) * 0.05)
            tmpVoutModeFR2 = UsbCommandModule.GetPmbRegisterValue(GlobalVariables.SelectedDeviceIndex, 1, 32, False) '020
            Dim tmpTargetVoltageFR As Single = tmpTargetVoltage / (2 ^ UtilityModule.Bin2Int(UtilityModule.Int2Bin(tmpVoutModeFR2, 5), True))
            UsbCommandModule.UpdatePmbRegisterValue(GlobalVariables.SelectedDeviceIndex, 1, 64, (CInt(tmpTargetVoltageFR) Mod 256), CInt(tmpTargetVoltageFR) \ 256)
        End If

        'UVP-----
        UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L0_RELATIVE_UVP_THRESH_EN, cboLoop1ReltiveUVPThrEn.SelectedIndex)
        If cboLoop1ReltiveUVPThrEn.SelectedIndex = 1 Then 'Use Relative Threshold 
            UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L0_RELATIVE_UVP_THRESH, cboLoop1UvpThreshold.SelectedIndex)
        Else 'Use Fixed programmable Threshold 
            ' Reads the loop 1 output voltage and mode again, as the OVP block above may not have
            ' run. Each step subtracts 50 mV: 1.00 V with index 1 gives 0.90 V.
            tmpVoutFR = UsbCommandModule.GetPmbRegisterValue(GlobalVariables.SelectedDeviceIndex, 0, 139, True) '08B
            tmpVoutModeFR = UsbCommandModule.GetPmbRegisterValue(GlobalVariables.SelectedDeviceIndex, 0, 32, False) '020
            Dim tmpTargetVoltage1 As Single
            tmpTargetVoltage1 = (tmpVoutFR - (cboLoop1UvpThreshold.SelectedIndex + 1) * 0.05)

            If tmpTargetVoltage1 < 0.0 Then
                tmpTargetVoltage1 = 0.0 'Above calculation can give Negative Voltage
            End If
            ' Scales with the same exponent as the OVP path, but the result goes to command 68
            ' instead of 64.
            Dim tmpTargetVoltageFR As Single = tmpTargetVoltage1 / (2 ^ UtilityModule.Bin2Int(UtilityModule.Int2Bin(tmpVoutModeFR, 5), True))
            UsbCommandModule.UpdatePmbRegisterValue(GlobalVariables.SelectedDeviceIndex, 0, 68, (CInt(tmpTargetVoltageFR) Mod 256), CInt(tmpTargetVoltageFR) \ 256)

        End If

        UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L1_RELATIVE_UVP_THRESH_EN, cboLoop2ReltiveUVPThrEn.SelectedIndex)
        If cboLoop2ReltiveUVPThrEn.SelectedIndex = 1 Then 'Use Relative Threshold 
            UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L1_RELATIVE_UVP_THRESH, cboLoop2UvpThreshold.SelectedIndex)
        Else 'Use Fixed programmable Threshold 

            ' Reads the loop 2 output voltage and mode again, as the OVP block above may not have
            ' run.
            tmpVoutFR2 = UsbCommandModule.GetPmbRegisterValue(GlobalVariables.SelectedDeviceIndex, 1, 139, True) '08B
            tmpVoutModeFR2 = UsbCommandModule.GetPmbRegisterValue(GlobalVariables.SelectedDeviceIndex, 1, 32, False) '020
            Dim tmpTargetVoltage1 As Single
            ' For loop 2, 0.10 V with index 2 would give -0.05 V, and the check below turns that
            ' into 0, so a negative value is never encoded.
            tmpTargetVoltage1 = (tmpVoutFR2 - (cboLoop2UvpThreshold.SelectedIndex + 1) * 0.05)
            If tmpTargetVoltage1 < 0.0 Then
                tmpTargetVoltage1 = 0.0 'Above calculation can give Negative Voltage
            End If
            Dim tmpTargetVoltageFR As Single = tmpTargetVoltage1 / (2 ^ UtilityModule.Bin2Int(UtilityModule.Int2Bin(tmpVoutModeFR2, 5), True))
            ' Loop 2's fixed UVP value goes to command 68 with loop index 1.
            UsbCommandModule.UpdatePmbRegisterValue(GlobalVariables.SelectedDeviceIndex, 1, 68, (CInt(tmpTargetVoltageFR) Mod 256), CInt(tmpTargetVoltageFR) \ 256)
        End If

        'UVP -----------OVP
        'FIXED_OVP_THRESH
        UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.FIXED_OVP_THRESH, cboFixedOVPThreshold.SelectedIndex)
        'FORCE_FIXED_OVP
        UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.FORCE_FIXED_OVP, UtilityModule.Bln2Int(chkEnFocedFixedOVP.Checked))

        ' IccMax is also stored as a whole number in the ICC_MAX word registers. Convert.ToInt32
        ' on the Decimal rounds halves to even, so 100.5 becomes 100.
        UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L0_ICC_MAX, Convert.ToInt32(nudLoop1IccMax.Value))
        UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L1_ICC_MAX, Convert.ToInt32(nudLoop2IccMax.Value))
        ' Phase current limits are stored in half-amp steps: 40.5 A becomes 81, and 127.5 A
        ' becomes 255, the value the ValueChanged handlers label "Disabled".
        UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L0_PHASE_CURRENT_LIMIT, Convert.ToInt32(nudLoop1PhaseCurrentLimit.Value * 2))
        UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L1_PHASE_CURRENT_LIMIT, Convert.ToInt32(nudLoop2PhaseCurrentLimit.Value * 2))

        'CFG_VAUX_ENABLE
        UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.CFG_VAUX_ENABLE, UtilityModule.Bln2Int(chkVauxEn.Checked))
        'Vauxilary UV-----------------------------
        UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.VAUX_UV_EN, UtilityModule.Bln2Int(chkEnVauxUVFault.Checked))
        ' VAUX thresholds are written as raw steps, each shown in the labels as 31.25 mV. They are
        ' written even when their boxes are disabled.
        UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.VAUX_UV_LTH, Convert.ToInt32(nudVauxUVOffThr.Value))
        UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.VAUX_UV_HTH, Convert.ToInt32(nudVauxUVOnThr.Value))
        'VIN_UVP_EN
        UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.VIN_UVP_EN, UtilityModule.Bln2Int(chkVinEnableUVP.Checked))
        ' i2cWriteSaddlebackDevice is called only when i2cOK equals 2. Otherwise the call is
        ' skipped and the status text stays as it was.
        If GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).i2cOK = 2 Then
            retVal = UsbCommandModule.i2cWriteSaddlebackDevice()
            ' A result of 0 means success and -1 selects the USB cable message. Any other value
            ' selects the 3.3V and I2C message.
            If retVal = 0 Then
                tssMessage.Text = "Ready"
                tssMessage.ForeColor = Color.Black
            ElseIf retVal = -1 Then
                tssMessage.Text = "Check USB cable connections"
                tssMessage.ForeColor = Color.Red
            Else
                tssMessage.Text = "Check device 3.3V and i2c connection/address"
                tssMessage.ForeColor = Color.Red
            End If
        End If
        ' Clears the busy flag set at the top, so the next Apply or OK can run.
        tssMessage.BackColor = Color.White
    End Sub
    ''' <summary>
    ''' Results come back only through lowByte and highbyte. Each case scales the value by its
    ''' exponent, rounds it to an Integer, keeps the low eight bits in lowByte and adds the
    ''' remaining bits to a fixed high-byte pattern. A command not listed leaves both bytes as they
    ''' were.
    ''' </summary>
    Private Function encodePmbValue(ByVal pmbCommandNo As Byte, ByVal value As Single, ByRef lowByte As Byte, ByRef highbyte As Byte)
        Dim intValue, exp As Integer
        Select Case pmbCommandNo
            Case 53
                exp = -2
                ' Dividing by 2^-2 multiplies by 4, so 4.5 V gives 18, low byte 18, and 0 added to
                ' the pattern. Assigning the Double to an Integer rounds to the nearest value,
                ' with halves going to even.
                intValue = value / 2 ^ exp
                lowByte = (intValue Mod 256)
                highbyte = Bin2Byte("11110000") + CByte(intValue \ 256)
            Case 54
                exp = -2
                intValue = value / 2 ^ exp
                lowByte = (intValue Mod 256)
                highbyte = Bin2Byte("11110000") + CByte(intValue \ 256)
            Case 70
                exp = 2
                ' Here exp is a plain divisor, so the value is halved: 60 gives 30, and 600 gives
                ' 300, which is low byte 44 plus 1 added to the pattern.
                intValue = value / exp
                lowByte = (intValue Mod 256)
                highbyte = Bin2Byte("00001000") + CByte(intValue \ 256)
            Case 74
                exp = 2
                intValue = value / exp
                lowByte = (intValue Mod 256)
                highbyte = Bin2Byte("00001000") + CByte(intValue \ 256)
            Case 79
                ' Takes the value unscaled, with no pattern added to the high byte.
                intValue = value 'exp = 0
                lowByte = (intValue Mod 256)
                highbyte = (intValue \ 256)  'Changing to Integer General Function
            Case 81
                intValue = value 'exp = 0
                lowByte = (intValue Mod 256)
                highbyte = (intValue \ 256)  'Changing to Integer General Function
            Case 85
                exp = -4
                ' Dividing by 2^-4 multiplies by 16, so 12.5 V gives 200, which fits entirely in
                ' the low byte.
                intValue = value / 2 ^ exp
                lowByte = (intValue Mod 256)
                highbyte = Bin2Byte("11100000") + CByte(intValue \ 256)
        End Select
    End Function
    Private Sub btnApply_Click(sender As System.Object, e As System.EventArgs) Handles btnApply.Click
        ' Apply writes the settings and keeps the form open. OK writes and then closes, and Cancel
        ' closes without writing.
        UpdateRegister()
    End Sub
    Private Sub btnOK_Click(sender As System.Object, e As System.EventArgs) Handles btnOK.Click
        UpdateRegister()
        Me.Close()
    End Sub
    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
    Private Sub nudLoop1PhaseCurrentLimit_ValueChanged(sender As System.Object, e As System.EventArgs) Handles nudLoop1PhaseCurrentLimit.ValueChanged
        ' 127.5 doubles to 255 in UpdateRegister, and at exactly that value the unit label reads
        ' "Disabled" instead of "A".
        If Convert.ToDouble(nudLoop1PhaseCurrentLimit.Value) = (255 / 2) Then
            lblLoop1PhaseCurrentLimit.Text = "Disabled"
        Else
            lblLoop1PhaseCurrentLimit.Text = "A"
        End If
    End Sub
    Private Sub nudLoop2PhaseCurrentLimit_ValueChanged(sender As System.Object, e As System.EventArgs) Handles nudLoop2PhaseCurrentLimit.ValueChanged
        If Convert.ToDouble(nudLoop2PhaseCurrentLimit.Value) = (255 / 2) Then
            lblLoop2PhaseCurrentLimit.Text = "Disabled"
        Else
            lblLoop2PhaseCurrentLimit.Text = "A"
        End If
    End Sub

    Private Sub trkLoop1OVtpThresh_Scroll(sender As System.Object, e As System.EventArgs) Handles trkLoop1OvtpThresh.Scroll
        ' Snaps VR_HOT back to the OTP limit when it is dragged above it, then relabels, so VR_HOT
        ' never ends above OTP.
        If trkLoop1OvtpThresh.Value > trkLoop1MaxTemp.Value Then
            trkLoop1OvtpThresh.Value = trkLoop1MaxTemp.Value
        End If
        lblLoop1OvtpThresh.Text = "VR_HOT : " + trkLoop1OvtpThresh.Value.ToString + " °C"
    End Sub

    Private Sub trkLoop1MaxTemp_Scroll(sender As System.Object, e As System.EventArgs) Handles trkLoop1MaxTemp.Scroll
        lblLoop1MaxTemp.Text = "OTP : " + trkLoop1MaxTemp.Value.ToString + " °C"
        ' Lowering OTP below VR_HOT pulls VR_HOT down with it. Scroll fires only on user moves, so
        ' values set in code are not checked here.
        If trkLoop1MaxTemp.Value < trkLoop1OvtpThresh.Value Then
            trkLoop1OvtpThresh.Value = trkLoop1MaxTemp.Value
            lblLoop1OvtpThresh.Text = "VR_HOT : " + trkLoop1OvtpThresh.Value.ToString + " °C"
        End If
    End Sub

    Private Sub trkLoop2MaxTemp_Scroll(sender As System.Object, e As System.EventArgs) Handles trkLoop2MaxTemp.Scroll
        lblLoop2MaxTemp.Text = "OTP : " + trkLoop2MaxTemp.Value.ToString + " °C"
        ' Loop 2 keeps the same rule as loop 1, that VR_HOT stays at or below OTP.
        If trkLoop2MaxTemp.Value < trkLoop2OvtpThresh.Value Then
            trkLoop2OvtpThresh.Value = trkLoop2MaxTemp.Value
            lblLoop2OvtpThresh.Text = "VR_HOT : " + trkLoop2OvtpThresh.Value.ToString + " °C"
        End If
    End Sub


    Private Sub trkLoop2OvtpThresh_Scroll(sender As System.Object, e As System.EventArgs) Handles trkLoop2OvtpThresh.Scroll
        If trkLoop2OvtpThresh.Value > trkLoop2MaxTemp.Value Then
            trkLoop2OvtpThresh.Value = trkLoop2MaxTemp.Value
        End If
        lblLoop2OvtpThresh.Text = "VR_HOT : " + trkLoop2OvtpThresh.Value.ToString + " °C"
    End Sub

    Private Sub trkVin1On_ValueChanged(sender As System.Object, e As System.EventArgs) Handles trkVin1On.ValueChanged
        lblVin1On.Text = "UV High Threshold : " + Format(trkVin1On.Value / 4, "#0.000") + " V"
        ' Track 18 is 4.5 V in quarter-volt steps, and anything below it is marked by the
        ' ErrorProvider and turned red. UpdateRegister does not check this, so a flagged value is
        ' still written.
        If trkVin1On.Value < 18 Then
            epProtection.SetError(lblVin1On, "Must not be set below 4.5V.")
            lblVin1On.ForeColor = Color.Red
        Else
            epProtection.SetError(lblVin1On, "")
            lblVin1On.ForeColor = Color.Black
        End If
    End Sub

    Private Sub trkVin1Off_ValueChanged(sender As System.Object, e As System.EventArgs) Handles trkVin1Off.ValueChanged
        lblVin1Off.Text = "UV Low Threshold : " + Format(trkVin1Off.Value / 4, "#0.000") + " V"
        If trkVin1Off.Value < 18 Then
            epProtection.SetError(lblVin1Off, "Must not be set below 4.5V.")
            lblVin1Off.ForeColor = Color.Red
        Else
            epProtection.SetError(lblVin1Off, "")
            lblVin1Off.ForeColor = Color.Black
        End If
    End Sub

    Private Sub trkVin2On_ValueChanged(sender As System.Object, e As System.EventArgs) Handles trkVin2On.ValueChanged
        lblVin2On.Text = "UV High Threshold : " + Format(trkVin2On.Value / 4, "#0.000") + " V"
        ' Loop 2 uses the same 4.5 V floor, checked as track 18.
        If trkVin2On.Value < 18 Then
            epProtection.SetError(lblVin2On, "Must not be set below 4.5V.")
            lblVin2On.ForeColor = Color.Red
        Else
            epProtection.SetError(lblVin2On, "")
            lblVin2On.ForeColor = Color.Black
        End If
    End Sub

    Private Sub trkVin2Off_ValueChanged(sender As System.Object, e As System.EventArgs) Handles trkVin2Off.ValueChanged
        lblVin2Off.Text = "UV Low Threshold : " + Format(trkVin2Off.Value / 4, "#0.000") + " V"
        If trkVin2Off.Value < 18 Then
            epProtection.SetError(lblVin2Off, "Must not be set below 4.5V.")
            lblVin2Off.ForeColor = Color.Red
        Else
            epProtection.SetError(lblVin2Off, "")
            lblVin2Off.ForeColor = Color.Black
        End If
    End Sub

    Private Sub trkVin1OVFaultLimit_ValueChanged(sender As System.Object, e As System.EventArgs) Handles trkVin1OVFaultLimit.ValueChanged
        ' Shows the track value in sixteenths of a volt, matching the division by 16 in
        ' UpdateRegister, so track 200 reads "12.500 V".
        lblVin1OVFaultLimit.Text = "OV High Threshold : " + Format(trkVin1OVFaultLimit.Value / 16, "#0.000") + " V"
    End Sub

    Private Sub trkVin2OVFaultLimit_ValueChanged(sender As System.Object, e As System.EventArgs) Handles trkVin2OVFaultLimit.ValueChanged
        lblVin2OVFaultLimit.Text = "OV High Threshold : " + Format(trkVin2OVFaultLimit.Value / 16, "#0.000") + " V"
    End Sub
    Private Sub chkVauxEn_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkVauxEn.CheckedChanged
        ' Disabling the group disables every control inside it, but UpdateRegister still writes
        ' their values.
        If chkVauxEn.Checked Then
            grpVauxUVFault.Enabled = True
        Else
            grpVauxUVFault.Enabled = False
        End If
    End Sub

    Private Sub nudVauxUVFaultOn_ValueChanged(sender As System.Object, e As System.EventArgs) Handles nudVauxUVOnThr.ValueChanged
        ' Each step is 1/32 V, so 96 shows "3.000 V".
        lblVauxUVOnThr.Text = Format(Convert.ToDouble(nudVauxUVOnThr.Value) * 0.03125, "0.000") + " V"
    End Sub

    Private Sub nudVauxUVFaultOff_ValueChanged(sender As System.Object, e As System.EventArgs) Handles nudVauxUVOffThr.ValueChanged
        lblVauxUVOffThr.Text = Format(Convert.ToDouble(nudVauxUVOffThr.Value) * 0.03125, "0.000") + " V"
    End Sub

    Private Sub chkEnVauxUVFault_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkEnVauxUVFault.CheckedChanged
        ' Only the two threshold boxes are toggled here, and the enable check box itself stays
        ' usable.
        If chkEnVauxUVFault.Checked Then
            nudVauxUVOffThr.Enabled = True
            nudVauxUVOnThr.Enabled = True
        Else
            nudVauxUVOffThr.Enabled = False
            nudVauxUVOnThr.Enabled = False
        End If
    End Sub

    Private Sub chkEnFocedFixedOVP_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkEnFocedFixedOVP.CheckedChanged
        ' Forcing fixed OVP shows only the fixed-threshold group, and clearing it shows both Vboot
        ' groups instead. This changes visibility only, so UpdateRegister writes the fixed
        ' threshold and the per-loop settings either way.
        If chkEnFocedFixedOVP.Checked Then
            grpOVPForceFixedThreshold.Visible = True
            grpOVPVbootGreaterThan1V.Visible = False
            grpOVPVbootLessThan1V.Visible = False
        Else
            grpOVPForceFixedThreshold.Visible = False
            grpOVPVbootGreaterThan1V.Visible = True
            grpOVPVbootLessThan1V.Visible = True
        End If
    End Sub

End Class
