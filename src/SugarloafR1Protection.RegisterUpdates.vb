' Partial form class that collects the protection settings from its controls and writes them to
' the selected device's register map. UpdateRegister runs from the Apply and OK buttons. It turns
' each control value into a register count, uses encodePmbValue to pack PMBus-style values into a
' low and a high byte, and for the relative OVP and UVP thresholds reads two device registers to
' compute an absolute count. The status label's orange back color is a busy flag that each run
' sets and clears. The other event handlers only refresh labels, keep the warning temperature at
' or below the fault temperature, flag input thresholds under 4.5 V, and clear one of the Vaux or
' TSEN2 boxes whenever the other is checked.
Partial Public Class SugarloafR1Protection
    Inherits System.Windows.Forms.Form

#Region "Protection Update"
    ''' <summary>
    ''' Writes every protection setting in one pass, then commits them with
    ''' i2cWriteSugarloafR1Device when the device reports i2cOK = 2. Each value goes either through
    ''' UpdateWordRegisterValue by register name or through UpdatePmbRegisterValue with a loop index
    ''' (0 or 1), a PMBus command code and the two bytes from encodePmbValue.
    ''' </summary>
    Private Sub UpdateRegister()
        Dim result As Integer = 0
        Dim lowbyte As Byte
        Dim highByte As Byte

        ' Locals start at zero, so a mode combo with no selection (SelectedIndex -1) matches no
        ' Case and writes 0, the same as Ignore.
        Dim loop1OCPMode, loop2OCPMode As Integer   'Loop OCP response
        Dim uvpOnThrPct As Single                   'UVP response 
        Dim vin1UvThrPct, vin2UvThrPct As Integer
        Dim ovpThrPct As Single                     'OVP response
        Dim vin1OvThrPct, vin2OvThrPct As Single
        Dim tmpV As Single

        'Update register if the system is not busy
        If tssMessage.BackColor = Color.Orange Then
            Exit Sub
        Else
            tssMessage.BackColor = Color.Orange
        End If
        ' The Finally sets the color back to white even if a register call throws, so the form is
        ' not left marked busy; the exception itself still reaches the caller.
        Try

        ' Temperature track bar values go out unscaled, as the whole degrees shown on the °C
        ' labels.
        UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L0_CMD_OT_WARN_LIMIT, trkLoop1OvtpThresh.Value)
        UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L1_CMD_OT_WARN_LIMIT, trkLoop2OvtpThresh.Value)
        UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L0_CMD_OT_FAULT_LIMIT, trkLoop1MaxTemp.Value)
        UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L1_CMD_OT_FAULT_LIMIT, trkLoop2MaxTemp.Value)

        'OCP Response
        Select Case cboLoop1OCPMode.SelectedIndex
            Case 0 'Ignore
                loop1OCPMode = 0
            Case 1 'Hiccup
                loop1OCPMode = &HC0
            Case 2 'Latch Off
                loop1OCPMode = &HF8
            Case 3 'Count Timer Latchoff
                loop1OCPMode = &HF0
        End Select

        Select Case cboLoop2OCPMode.SelectedIndex
            Case 0 'Ignore
                loop2OCPMode = 0
            Case 1 'Hiccup
                loop2OCPMode = &HC0
            Case 2 'Latch Off
                loop2OCPMode = &HF8
            Case 3 'Count Timer Latchoff
                loop2OCPMode = &HF0
        End Select

        UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L0_CMD_IOUT_OC_FAULT_RESPONSE, loop1OCPMode)
        UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L1_CMD_IOUT_OC_FAULT_RESPONSE, loop2OCPMode)

        ' lowbyte and highByte are reused for every encoded value, so each encode must come
        ' directly before its own write.
        encodePmbValue(&H46, nudLoop1OCP.Value, lowbyte, highByte)
        UsbCommandModule.UpdatePmbRegisterValue(GlobalVariables.SelectedDeviceIndex, 0, &H46, lowbyte, highByte)

        encodePmbValue(&H46, nudLoop2OCP.Value, lowbyte, highByte)
        UsbCommandModule.UpdatePmbRegisterValue(GlobalVariables.SelectedDeviceIndex, 1, &H46, lowbyte, highByte)

        encodePmbValue(&H4A, nudLoop1IccMax.Value, lowbyte, highByte)
        UsbCommandModule.UpdatePmbRegisterValue(GlobalVariables.SelectedDeviceIndex, 0, &H4A, lowbyte, highByte)

        encodePmbValue(&H4A, nudLoop2IccMax.Value, lowbyte, highByte)
        UsbCommandModule.UpdatePmbRegisterValue(GlobalVariables.SelectedDeviceIndex, 1, &H4A, lowbyte, highByte)

        'UVP
        encodePmbValue(&H36, trkVin1Off.Value / 4, lowbyte, highByte)
        UsbCommandModule.UpdatePmbRegisterValue(GlobalVariables.SelectedDeviceIndex, 0, &H36, lowbyte, highByte)

        encodePmbValue(&H36, trkVin2Off.Value / 4, lowbyte, highByte)
        UsbCommandModule.UpdatePmbRegisterValue(GlobalVariables.SelectedDeviceIndex, 1, &H36, lowbyte, highByte)

        encodePmbValue(&H35, trkVin1On.Value / 4, lowbyte, highByte)
        UsbCommandModule.UpdatePmbRegisterValue(GlobalVariables.SelectedDeviceIndex, 0, &H35, lowbyte, highByte)

        encodePmbValue(&H35, trkVin2On.Value / 4, lowbyte, highByte)
        UsbCommandModule.UpdatePmbRegisterValue(GlobalVariables.SelectedDeviceIndex, 1, &H35, lowbyte, highByte)

        ' Only index 0 maps to 0; any other selection, including none, writes &H80 through the
        ' reused lowbyte.
        If cboVin1OVResponse.SelectedIndex = 0 Then
            lowbyte = 0
        Else
            lowbyte = &H80
        End If
        UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L0_CMD_VIN_OV_FAULT_RESPONSE, lowbyte)
        If cboVin2OVResponse.SelectedIndex = 0 Then
            lowbyte = 0
        Else
            lowbyte = &H80

        End If
        UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L1_CMD_VIN_OV_FAULT_RESPONSE, lowbyte)

        'OVP
        encodePmbValue(&H55, trkVin1OVFaultLimit.Value / 16, lowbyte, highByte)
        UsbCommandModule.UpdatePmbRegisterValue(GlobalVariables.SelectedDeviceIndex, 0, &H55, lowbyte, highByte)

        encodePmbValue(&H55, trkVin2OVFaultLimit.Value / 16, lowbyte, highByte)
        UsbCommandModule.UpdatePmbRegisterValue(GlobalVariables.SelectedDeviceIndex, 1, &H55, lowbyte, highByte)

        'Loop 1 OV Relative En
        UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L0_RELATIVE_OVP_THRESH_EN, cboLoop1ReltiveOVPThrEn.SelectedIndex)
        If cboLoop1ReltiveOVPThrEn.SelectedIndex = 1 Then
            UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L0_RELATIVE_OVP_THRESH, cboLoop1OvpThreshold.SelectedIndex)
        Else
            'L0_STAT_LOADSTEP_BOTTOM_THRESH = L0_LOADSTEP_BOTTOM_THRESH + (self.L0_RELATIVE_OVP_THRESH+1)*0.05,L0_STAT_LOADSTEP_BOTTOM_THRESH REG 8B. Get the register byte.First get th bin, then base on OVP_DAC_SCALE(Reg 0x20)to calcuate byte value
            vin1OvThrPct = UsbCommandModule.GetPmbRegisterValue(GlobalVariables.SelectedDeviceIndex, 0, &H8B, True)
            ' Worked example: a &H8B reading of 1.0 and threshold index 2 give 1.0 + 3 * 0.05 =
            ' 1.15. With a scale exponent of -8 from the &H20 reading, tmpV = 1.15 * 256 = 294.4,
            ' which is sent as count 294 (low 38, high 1).
            ovpThrPct = vin1OvThrPct + (cboLoop1OvpThreshold.SelectedIndex + 1) * 0.05
            vin1UvThrPct = UsbCommandModule.GetPmbRegisterValue(GlobalVariables.SelectedDeviceIndex, 0, &H20, False)
            ' The exponent comes from the &H20 reading passed through Int2Bin with width 5 and
            ' Bin2Int with the True flag; dividing by 2 to that power turns the threshold into
            ' counts.
            tmpV = ovpThrPct / (2 ^ UtilityModule.Bin2Int(UtilityModule.Int2Bin(vin1UvThrPct, 5), True))
            ' CInt rounds to nearest with halves to even, so 294.5 would also send 294.
            UsbCommandModule.UpdatePmbRegisterValue(GlobalVariables.SelectedDeviceIndex, 0, &H40, CInt(tmpV) Mod 256, CInt(tmpV) \ 256)
        End If

        'Loop 2 OV Relative En
        UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L1_RELATIVE_OVP_THRESH_EN, cboLoop2ReltiveOVPThrEn.SelectedIndex)
        If cboLoop2ReltiveOVPThrEn.SelectedIndex = 1 Then
            UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L1_RELATIVE_OVP_THRESH, cboLoop2OvpThreshold.SelectedIndex)
        Else
            ' Loop 2 repeats the loop 1 calculation with loop index 1, reading its own &H8B and
            ' &H20 values.
            vin2OvThrPct = UsbCommandModule.GetPmbRegisterValue(GlobalVariables.SelectedDeviceIndex, 1, &H8B, True)
            ovpThrPct = vin2OvThrPct + (cboLoop2OvpThreshold.SelectedIndex + 1) * 0.05
            vin2UvThrPct = UsbCommandModule.GetPmbRegisterValue(GlobalVariables.SelectedDeviceIndex, 1, &H20, False)
            tmpV = ovpThrPct / (2 ^ UtilityModule.Bin2Int(UtilityModule.Int2Bin(vin2UvThrPct, 5), True))
            UsbCommandModule.UpdatePmbRegisterValue(GlobalVariables.SelectedDeviceIndex, 1, &H40, CInt(tmpV) Mod 256, CInt(tmpV) \ 256)
        End If

        'Loop 1 UV Relative En
        'L0_STAT_LOADSTEP_TOP_THRESH = 0X8B_0 - (L0_RELATIVE_UVP_THRESH+1)*0.05
        UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L0_RELATIVE_UVP_THRESH_EN, cboLoop1ReltiveUVPThrEn.SelectedIndex)
        If cboLoop1ReltiveUVPThrEn.SelectedIndex = 1 Then
            UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L0_RELATIVE_UVP_THRESH, cboLoop1UvpThreshold.SelectedIndex)
        Else
            ' The UV threshold sits below the 0x8B reading by (index + 1) * 0.05 and uses the
            ' scale read from 0x20. Both are read here, as the OVP block above may not have run.
            vin1OvThrPct = UsbCommandModule.GetPmbRegisterValue(GlobalVariables.SelectedDeviceIndex, 0, &H8B, True)
            vin1UvThrPct = UsbCommandModule.GetPmbRegisterValue(GlobalVariables.SelectedDeviceIndex, 0, &H20, False)
            uvpOnThrPct = vin1OvThrPct - (cboLoop1UvpThreshold.SelectedIndex + 1) * 0.05
            ' A large index can push the UV point below zero: a reading of 0.1 with index 3 gives
            ' 0.1 - 0.2 = -0.1, which is clamped so count 0 is written.
            If uvpOnThrPct < 0 Then uvpOnThrPct = 0
            tmpV = uvpOnThrPct / (2 ^ UtilityModule.Bin2Int(UtilityModule.Int2Bin(vin1UvThrPct, 5), True))
            ' The result goes out with PMBus command &H44 instead of &H40, using the same scaling
            ' and byte split as the OVP path.
            UsbCommandModule.UpdatePmbRegisterValue(GlobalVariables.SelectedDeviceIndex, 0, &H44, CInt(tmpV) Mod 256, CInt(tmpV) \ 256)
        End If

        'Loop 2 UV Relative En
        'L1_STAT_LOADSTEP_TOP_THRESH = 0X8B_1 - (L1_RELATIVE_UVP_THRESH+1)*0.05
        UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L1_RELATIVE_UVP_THRESH_EN, cboLoop2ReltiveUVPThrEn.SelectedIndex)
        If cboLoop2ReltiveUVPThrEn.SelectedIndex = 1 Then
            UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L1_RELATIVE_UVP_THRESH, cboLoop2UvpThreshold.SelectedIndex)
        Else
            ' Loop 2 mirrors loop 1 with loop index 1.
            vin2OvThrPct = UsbCommandModule.GetPmbRegisterValue(GlobalVariables.SelectedDeviceIndex, 1, &H8B, True)
            vin2UvThrPct = UsbCommandModule.GetPmbRegisterValue(GlobalVariables.SelectedDeviceIndex, 1, &H20, False)
            uvpOnThrPct = vin2OvThrPct - (cboLoop2UvpThreshold.SelectedIndex + 1) * 0.05
            If uvpOnThrPct < 0 Then uvpOnThrPct = 0
            tmpV = uvpOnThrPct / (2 ^ UtilityModule.Bin2Int(UtilityModule.Int2Bin(vin2UvThrPct, 5), True))
            UsbCommandModule.UpdatePmbRegisterValue(GlobalVariables.SelectedDeviceIndex, 1, &H44, CInt(tmpV) Mod 256, CInt(tmpV) \ 256)
        End If

        ' Fixed OVP thresh
        UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.FIXED_OVP_THRESH, cboFixedOVPThreshold.SelectedIndex)

        ' ICC max is written twice: once above as an encoded PMBus value with command &H4A, and
        ' here as a raw word register holding the control value.
        UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L0_ICC_MAX, nudLoop1IccMax.Value)
        UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L1_ICC_MAX, nudLoop2IccMax.Value)
        ' Phase current limit is held in half amps. The control value is doubled, so 127.5 A
        ' becomes 255, the value the ValueChanged handlers label as Disabled.
        UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L0_PHASE_CURRENT_LIMIT, nudLoop1PhaseCurrentLimit.Value * 2)
        UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L1_PHASE_CURRENT_LIMIT, nudLoop2PhaseCurrentLimit.Value * 2)

        ' Two-bit aux mode: Vaux wins if both boxes are checked, TSEN2 alone gives 00, and neither
        ' gives the default 10.
        Dim auxMode As String = "10"
        If chkVauxEn.Checked Then
            auxMode = "01"
        ElseIf chkTsen2En.Checked Then
            auxMode = "00"
        End If
        ' Keeps the first three characters of the packageConfig field and replaces the rest with
        ' the two mode bits. The field must hold at least three characters or Substring throws,
        ' and the rebuilt string is stored back, so later runs start from it.
        packageConfig = packageConfig.Substring(0, 3) & auxMode
        UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.PACKAGE_CONFIG, UtilityModule.Bin2Int(packageConfig, False))

        UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.VAUX_UV_EN, UtilityModule.Bln2Int(chkEnVauxUVFault.Checked))
        ' VAUX UV thresholds are sent as raw counts; the labels show them at 0.03125 V per count.
        UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.VAUX_UV_LTH, nudVauxUVOffThr.Value)
        UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.VAUX_UV_HTH, nudVauxUVOnThr.Value)

        UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.VIN_UVP_EN, UtilityModule.Bln2Int(chkVinEnableUVP.Checked))
        ' Only when i2cOK equals 2 is i2cWriteSugarloafR1Device called and the status text set;
        ' otherwise the text stays as it was.
        If GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).i2cOK = 2 Then
            result = UsbCommandModule.i2cWriteSugarloafR1Device()
            ' Result 0 means success, -1 is reported as a USB problem, and any other value as a
            ' supply or I2C address problem.
            If result = 0 Then
                tssMessage.Text = "Ready"
                tssMessage.ForeColor = Color.Black
            ElseIf result = -1 Then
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
    ''' Conver the value for the parameters related to PMBus into two bytes so that can be sent to the register values
    ''' </summary>
    ''' <param name="pmbCommandNo"></param>
    ''' <param name="value"></param>
    ''' <param name="lowByte"></param>
    ''' <param name="highbyte"></param>
    ''' <remarks></remarks>

    Private Function encodePmbValue(ByVal pmbCommandNo As Byte, ByVal value As Single, ByRef lowByte As Byte, ByRef highbyte As Byte)
        Dim i As Integer
        Dim degree As Integer

        Select Case pmbCommandNo
            Case &H35
                '//L0_VIN_UV_HTH[11:0];	//!0x144[11:0]
                '//L0_VIN_UV_HTH[7:0]   = Vin_uv_low;	//LSB
                '//L0_VIN_UV_HTH[11:8]  = Vin_uv_high;	//0x1
                degree = -2
                ' The Double quotient is rounded on assignment to Integer: 12 V gives 12 / 0.25 =
                ' 48, so the low byte is 48 and a high part of 0 is added to the
                ' Bin2Byte("11110000") pattern.
                i = value / (2 ^ degree)
                lowByte = i Mod 256
                ' The sum is Byte arithmetic, so i \ 256 must keep it within 255 or it throws an
                ' OverflowException; values under 1024 V (i below 4096) stay in range.
                highbyte = UtilityModule.Bin2Byte("11110000") + CByte(i \ 256)
            Case &H36
                'L0_VIN_UV_LTH[11:0] };	//!0x146[11:0]
                '//L0_VIN_UV_LTH[7:0]   = Vin_uv_low;	//LSB
                '//L0_VIN_UV_LTH[10:8]  = Vin_uv_high;	//0x1
                degree = -2
                ' Same exponent, pattern and math as &H35.
                i = value / (2 ^ degree)
                lowByte = i Mod 256
                highbyte = UtilityModule.Bin2Byte("11110000") + CByte(i \ 256)
            Case &H46, &H4A
                degree = 2
                ' Here degree is a plain divisor, not an exponent: 60 becomes 30, with the
                ' 00001000 pattern in the high byte.
                i = value / degree
                lowByte = i Mod 256
                highbyte = UtilityModule.Bin2Byte("00001000") + CByte(i \ 256)
            Case &H4F
                ' &H4F and &H51 take the value as a plain integer count with no pattern;
                ' UpdateRegister does not use either code.
                i = CInt(value)
                lowByte = i Mod 256
                highbyte = i \ 256
            Case &H51
                i = CInt(value)
                lowByte = i Mod 256
                highbyte = i \ 256
            Case &H55
                degree = -4
                ' Exponent -4 means sixteenths: 12.5 V becomes 200, with low byte 200 and a high
                ' part of 0 added to the 11100000 pattern.
                i = value / (2 ^ degree)
                lowByte = i Mod 256
                highbyte = UtilityModule.Bin2Byte("11100000") + CByte(i \ 256)
        End Select
    End Function
#End Region

#Region "Event"
    ''' <summary>
    ''' Apply writes the settings and keeps the form open.
    ''' </summary>
    Private Sub btnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApply.Click
        UpdateRegister()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' The form closes even when UpdateRegister returned early because a run was already in
        ' progress. If UpdateRegister throws, the exception leaves this handler and the form stays
        ' open.
        UpdateRegister()
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub nudLoop1PhaseCurrentLimit_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudLoop1PhaseCurrentLimit.ValueChanged
        ' 127.5 is the half-amp value that doubles to 255; it is shown as Disabled rather than
        ' amps.
        If nudLoop1PhaseCurrentLimit.Value = 127.5 Then
            lblLoop1PhaseCurrentLimit.Text = "Disabled"
        Else
            lblLoop1PhaseCurrentLimit.Text = "A"
        End If

    End Sub
    Private Sub nudLoop2PhaseCurrentLimit_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudLoop2PhaseCurrentLimit.ValueChanged
        If nudLoop2PhaseCurrentLimit.Value = 127.5 Then
            lblLoop2PhaseCurrentLimit.Text = "Disabled"
        Else
            lblLoop2PhaseCurrentLimit.Text = "A"
        End If

    End Sub

    Private Sub trkLoop1OVtpThresh_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trkLoop1OvtpThresh.Scroll
        ' If the ThermalWarnLimit is more than MaxThermalFaultLimit, set the trkLoop1OvtpThresh value to trkLoop1MaxTemp balue
        If trkLoop1OvtpThresh.Value > trkLoop1MaxTemp.Value Then
            ' UpdateRegister writes both temperatures as given, so these Scroll handlers are what
            ' keep VR_HOT at or below OTP.
            trkLoop1OvtpThresh.Value = trkLoop1MaxTemp.Value
        End If
        lblLoop1OvtpThresh.Text = "VR_HOT : " & trkLoop1OvtpThresh.Value.ToString & " °C"
    End Sub

    Private Sub trkLoop1MaxTemp_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trkLoop1MaxTemp.Scroll
        ' If the MaxThermalFaultLimit less than ThermalWarnLimit, set the trkLoop1OvtpThresh value to trkLoop1MaxTemp balue
        lblLoop1MaxTemp.Text = "OTP : " & trkLoop1MaxTemp.Value.ToString & " °C"
        If trkLoop1MaxTemp.Value < trkLoop1OvtpThresh.Value Then
            ' Setting Value in code does not raise Scroll, so the VR_HOT label is refreshed here
            ' by hand.
            trkLoop1OvtpThresh.Value = trkLoop1MaxTemp.Value
            lblLoop1OvtpThresh.Text = "VR_HOT : " & trkLoop1OvtpThresh.Value.ToString & " °C"
        End If
    End Sub

    Private Sub trkLoop2MaxTemp_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trkLoop2MaxTemp.Scroll
        ' If the MaxThermalFaultLimit less than ThermalWarnLimit, set the trkLoop2OvtpThresh value to trkLoop2MaxTemp balue
        lblLoop2MaxTemp.Text = "OTP : " & trkLoop2MaxTemp.Value.ToString & " °C"
        If trkLoop2MaxTemp.Value < trkLoop2OvtpThresh.Value Then
            ' Loop 2 mirrors loop 1; the label refresh is again manual because Scroll does not
            ' fire.
            trkLoop2OvtpThresh.Value = trkLoop2MaxTemp.Value
            lblLoop2OvtpThresh.Text = "VR_HOT : " & trkLoop2OvtpThresh.Value.ToString & " °C"
        End If
    End Sub

    Private Sub trkLoop2OvtpThresh_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trkLoop2OvtpThresh.Scroll
        ' If the ThermalWarnLimit is more than MaxThermalFaultLimit, set the trkLoop2OvtpThresh value to trkLoop2MaxTemp balue
        If trkLoop2OvtpThresh.Value > trkLoop2MaxTemp.Value Then
            trkLoop2OvtpThresh.Value = trkLoop2MaxTemp.Value
        End If
        lblLoop2OvtpThresh.Text = "VR_HOT : " & trkLoop2OvtpThresh.Value.ToString & " °C"
    End Sub

    Private Sub trkVin1On_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trkVin1On.ValueChanged
        lblVin1On.Text = "UV High Threshold : " & Format(trkVin1On.Value / 4, "#0.000") & " V"
        ' The track bar counts quarter volts, so 18 is 4.5 V. Lower values are flagged here, but
        ' UpdateRegister still writes them.
        If trkVin1On.Value < 18 Then
            epProtection.SetError(lblVin1On, "Must not be set below 4.5V.")
            lblVin1On.ForeColor = Color.Red
        Else
            ' An empty message clears the ErrorProvider icon for the label.
            epProtection.SetError(lblVin1On, "")
            lblVin1On.ForeColor = Color.Black
        End If
    End Sub

    Private Sub trkVin1Off_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trkVin1Off.ValueChanged
        lblVin1Off.Text = "UV Low Threshold : " & Format(trkVin1Off.Value / 4, "#0.000") & " V"
        If trkVin1Off.Value < 18 Then
            epProtection.SetError(lblVin1Off, "Must not be set below 4.5V.")
            lblVin1Off.ForeColor = Color.Red
        Else
            epProtection.SetError(lblVin1Off, "")
            lblVin1Off.ForeColor = Color.Black
        End If
    End Sub

    Private Sub trkVin2On_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trkVin2On.ValueChanged
        lblVin2On.Text = "UV High Threshold : " & Format(trkVin2On.Value / 4, "#0.000") & " V"
        If trkVin2On.Value < 18 Then
            epProtection.SetError(lblVin2On, "Must not be set below 4.5V.")
            lblVin2On.ForeColor = Color.Red
        Else
            epProtection.SetError(lblVin2On, "")
            lblVin2On.ForeColor = Color.Black
        End If
    End Sub

    Private Sub trkVin2Off_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trkVin2Off.ValueChanged
        lblVin2Off.Text = "UV Low Threshold : " & Format(trkVin2Off.Value / 4, "#0.000") & " V"
        If trkVin2Off.Value < 18 Then
            epProtection.SetError(lblVin2Off, "Must not be set below 4.5V.")
            lblVin2Off.ForeColor = Color.Red
        Else
            epProtection.SetError(lblVin2Off, "")
            lblVin2Off.ForeColor = Color.Black
        End If
    End Sub

    Private Sub trkVin1OVFaultLimit_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trkVin1OVFaultLimit.ValueChanged
        ' Sixteenth-volt counts, matching the /16 applied before encoding in UpdateRegister.
        lblVin1OVFaultLimit.Text = "OV High Threshold : " & Format(trkVin1OVFaultLimit.Value / 16, "#0.000") & " V"
    End Sub

    Private Sub trkVin2OVFaultLimit_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trkVin2OVFaultLimit.ValueChanged
        lblVin2OVFaultLimit.Text = "OV High Threshold : " & Format(trkVin2OVFaultLimit.Value / 16, "#0.000") & " V"
    End Sub

    Private Sub chkVauxEn_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkVauxEn.CheckedChanged
        If chkVauxEn.Checked Then
            ' Unchecking TSEN2 raises its CheckedChanged handler, which disables the loop 2
            ' thermal controls. That handler clears this box in turn, so checking either one
            ' unchecks the other.
            chkTsen2En.Checked = False
            grpVauxUVFault.Enabled = True
        Else
            grpVauxUVFault.Enabled = False
        End If
    End Sub

    Private Sub nudVauxUVFaultOn_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudVauxUVOnThr.ValueChanged
        ' Each count is 1/32 V: 100 shows as 3.125 V.
        lblVauxUVOnThr.Text = Format(nudVauxUVOnThr.Value * 0.03125, "0.000") & " V"
    End Sub


    Private Sub nudVauxUVFaultOff_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudVauxUVOffThr.ValueChanged
        lblVauxUVOffThr.Text = Format(nudVauxUVOffThr.Value * 0.03125, "0.000") & " V"
    End Sub

    Private Sub chkEnVauxUVFault_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEnVauxUVFault.CheckedChanged
        If chkEnVauxUVFault.Checked Then
            ' The thresholds can be edited only while the fault is enabled, but UpdateRegister
            ' writes their values either way.
            nudVauxUVOffThr.Enabled = True
            nudVauxUVOnThr.Enabled = True
        Else
            nudVauxUVOffThr.Enabled = False
            nudVauxUVOnThr.Enabled = False
        End If
    End Sub


    Private Sub chkTsen2En_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTsen2En.CheckedChanged
        If chkTsen2En.Checked Then
            chkVauxEn.Checked = False
            trkLoop2MaxTemp.Enabled = True
            trkLoop2OvtpThresh.Enabled = True
            lblLoop2OvtpThresh.Text = "VR_HOT : " & trkLoop2OvtpThresh.Value.ToString & " °C"
            lblLoop2MaxTemp.Text = "OTP : " & trkLoop2MaxTemp.Value.ToString & " °C"
        Else
            ' The loop 2 thermal track bars are only disabled, so UpdateRegister still writes
            ' their current values.
            trkLoop2MaxTemp.Enabled = False
            trkLoop2OvtpThresh.Enabled = False
            lblLoop2OvtpThresh.Text = "TSEN2 Disabled"
            lblLoop2MaxTemp.Text = "TSEN2 Disabled"
        End If
    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        Try
            ' The relative path resolves against the process's current directory, so the help
            ' opens only when that directory holds the Help folder; any exception is reported as a
            ' missing file.
            System.Diagnostics.Process.Start(".\Help\Sugarloaf\DesignTools\HF_DT_Protections.pdf")
        Catch ex As Exception
            MsgBox("Help file is missing")
        End Try
    End Sub
#End Region


End Class
