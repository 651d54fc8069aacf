' Copies the protection settings on this form into the selected device's registers, and keeps the
' form's controls consistent while the user edits them. Apply and OK both call UpdateRegister. It
' writes word registers through UpdateWordRegisterValue and PMB commands as low/high byte pairs
' from encodePmbValue through UpdatePmbRegisterValue, then writes the device over i2c and reports
' the result in tssMessage. For absolute OVP/UVP limits it first reads live values back from the
' device, so those reads happen in the middle of the write sequence. The event handlers refresh
' the unit labels, clamp VR_HOT to OTP, flag Vin thresholds below 4.5 V, and keep the Vaux and
' TSEN2 checkboxes mutually exclusive.
Imports System.Windows.Forms.DataVisualization.Charting

Imports System.IO
Imports System.Diagnostics

Partial Public Class RangeleyProtection
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes every protection setting in a fixed order: temperatures, OCP mode and limits, Vin
    ''' UV/OV, relative or absolute OVP/UVP, fixed OVP, ICCmax, phase current limit, package config
    ''' and the Vaux/Vin UV enables. The i2c device write comes last, after all register values are
    ''' set.
    ''' </summary>
    Private Sub UpdateRegister()
        Dim result As Integer
        Dim lowByte, highByte As Byte
        Dim tempVal1, tempVal2 As Integer
        ' Locals start at 0, so a combo box with no selection (index -1) hits Case Else below and
        ' writes 0, the same value as index 0.
        Dim ocpVal1, ocpVal2 As Integer
        ' The vrhot/tempVal/newVrHotBin triples belong to the absolute-threshold path of loop 1
        ' and loop 2. Both OVP and UVP reuse them, which is why the UVP branches read their own
        ' copies again.
        Dim vrhotVal1, vrhotVal2 As Single
        Dim vrhotNewVal1, vrhotNewVal2 As Single
        Dim newVrHotBin1, newVrHotBin2 As Single

        ' The orange back colour doubles as a busy flag, so a second Apply or OK while a write is
        ' running returns at once. It is set back to white when this method ends, on any path.
        If Me.tssMessage.BackColor = Color.Orange Then Exit Sub
        Me.tssMessage.BackColor = Color.Orange
        Try

        ' temperature threshold, WORD, Page 0
        UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L0_CMD_OT_WARN_LIMIT, Me.trkLoop1OvtpThresh.Value)
        ' The trackbar values are written as raw integers with no scaling; the same trackbars hold
        ' the °C figures shown in the VR_HOT and OTP labels.
        UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L1_CMD_OT_WARN_LIMIT, Me.trkLoop2OvtpThresh.Value)

        ' OTP, WORD, Page 0
        UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L0_CMD_OT_FAULT_LIMIT, Me.trkLoop1MaxTemp.Value)
        UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L1_CMD_OT_FAULT_LIMIT, Me.trkLoop2MaxTemp.Value)

        ' OCP operation mode, WORD, Page 0
        Select Case Me.cboLoop1OCPMode.SelectedIndex
            Case 0 : ocpVal1 = 0 ' disable - always latch-off
            Case 1 : ocpVal1 = 192 ' always limit
            Case 2 : ocpVal1 = 248 ' limit 1st >delay 100> latch off >delay 5000> retry indefinitely
            Case 3 : ocpVal1 = 240 ' limit 1st >delay 100> latch off >delay 5000> retry 3 times then latch off
            Case Else
        End Select

        Select Case Me.cboLoop2OCPMode.SelectedIndex
            Case 0 : ocpVal2 = 0 ' disable - always latch-off
            Case 1 : ocpVal2 = 192 ' always limit
            Case 2 : ocpVal2 = 248 ' limit 1st >delay 100> latch off >delay 5000> retry indefinitely
            Case 3 : ocpVal2 = 240 ' limit 1st >delay 100> latch off >delay 5000> retry 3 times then latch off
            Case Else
        End Select
        ' Each loop gets its own response word; ocpVal1 goes to the L0 register and ocpVal2 to the
        ' L1 register.
        UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L0_CMD_IOUT_OC_FAULT_RESPONSE, ocpVal1)
        UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L1_CMD_IOUT_OC_FAULT_RESPONSE, ocpVal2)

        ' OCP threshold, PMB 
        encodePmbValue(70, Me.nudLoop1OCP.Value, lowByte, highByte)
        ' The second argument to UpdatePmbRegisterValue selects loop 0 or loop 1. The decimal
        ' command numbers 70, 74, 54, 53 and 85 equal &H46, &H4A, &H36, &H35 and &H55, the hex
        ' Case labels in encodePmbValue. In encodePmbValue, 70 divides the value by 2: a setting
        ' of 100 gives mantissa 50, so low byte 50 and high byte pattern + 0.
        UpdatePmbRegisterValue(GlobalVariables.SelectedDeviceIndex, 0, 70, lowByte, highByte)
        encodePmbValue(70, Me.nudLoop2OCP.Value, lowByte, highByte)
        UpdatePmbRegisterValue(GlobalVariables.SelectedDeviceIndex, 1, 70, lowByte, highByte)

        ' chip thermal protection limit, PMB      
        encodePmbValue(74, Me.nudLoop1IccMax.Value, lowByte, highByte)
        UpdatePmbRegisterValue(GlobalVariables.SelectedDeviceIndex, 0, 74, lowByte, highByte)
        encodePmbValue(74, Me.nudLoop2IccMax.Value, lowByte, highByte)
        UpdatePmbRegisterValue(GlobalVariables.SelectedDeviceIndex, 1, 74, lowByte, highByte)

        ' Input under voltage fault limit, PMB
        encodePmbValue(54, Me.trkVin1Off.Value / 4, lowByte, highByte)
        ' The Vin trackbars count in quarter volts. Value/4 is the voltage, and encodePmbValue
        ' divides that by 2^-2, which gives the trackbar count back as the mantissa. Example:
        ' trackbar 18 → 4.5 V → intVal 18 → low byte 18, high byte pattern + 0.
        UpdatePmbRegisterValue(GlobalVariables.SelectedDeviceIndex, 0, 54, lowByte, highByte)
        encodePmbValue(54, Me.trkVin2Off.Value / 4, lowByte, highByte)
        UpdatePmbRegisterValue(GlobalVariables.SelectedDeviceIndex, 1, 54, lowByte, highByte)
        encodePmbValue(53, Me.trkVin1On.Value / 4, lowByte, highByte)
        UpdatePmbRegisterValue(GlobalVariables.SelectedDeviceIndex, 0, 53, lowByte, highByte)
        encodePmbValue(53, Me.trkVin2On.Value / 4, lowByte, highByte)
        UpdatePmbRegisterValue(GlobalVariables.SelectedDeviceIndex, 1, 53, lowByte, highByte)

        ' Input over voltage fault response 
        If Me.cboVin1OVResponse.SelectedIndex = 0 Then
            lowByte = 0 ' latch off
        Else
            lowByte = 128    ' Vin OV autorestart: enable
        End If
        ' Only the low byte matters here; the Byte variable is reused and widened to the register
        ' word (0 or 128).
        UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L0_CMD_VIN_OV_FAULT_RESPONSE, lowByte)
        If Me.cboVin2OVResponse.SelectedIndex = 0 Then
            lowByte = 0 ' latch off
        Else
            lowByte = 128    ' Vin OV autorestart: enable
        End If
        UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L1_CMD_VIN_OV_FAULT_RESPONSE, lowByte)
        ' Input over voltage fault limit, PMB
        encodePmbValue(85, Me.trkVin1OVFaultLimit.Value / 16, lowByte, highByte)
        ' As with Vin UV, the trackbar counts in sixteenths of a volt, and dividing by 16 then by
        ' 2^-4 gives the raw count back. Example: trackbar 192 → 12.000 V label → mantissa 192.
        UpdatePmbRegisterValue(GlobalVariables.SelectedDeviceIndex, 0, 85, lowByte, highByte)
        encodePmbValue(85, Me.trkVin2OVFaultLimit.Value / 16, lowByte, highByte)
        UpdatePmbRegisterValue(GlobalVariables.SelectedDeviceIndex, 1, 85, lowByte, highByte)


        ' update relative thresholds
        UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L0_RELATIVE_OVP_THRESH_EN, Me.cboLoop1ReltiveOVPThrEn.SelectedIndex)
        ' The enable register gets the raw SelectedIndex first. Only index 1 uses the relative
        ' threshold index; any other index, including -1 for no selection, takes the absolute
        ' path, which computes a limit from live device readings.
        If Me.cboLoop1ReltiveOVPThrEn.SelectedIndex = 1 Then
            UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L0_RELATIVE_OVP_THRESH, Me.cboLoop1OvpThreshold.SelectedIndex)
        Else
            ' Absolute OVP is the value read from PMB &H8B (read with the True flag) plus 0.05 for
            ' each step of the threshold combo box: index 0 adds 0.05, index 3 adds 0.20.
            vrhotVal1 = UsbCommandModule.GetPmbRegisterValue(GlobalVariables.SelectedDeviceIndex, 0, &H8B, True)
            vrhotNewVal1 = vrhotVal1 + (cboLoop1OvpThreshold.SelectedIndex + 1) * 0.05
            tempVal1 = UsbCommandModule.GetPmbRegisterValue(GlobalVariables.SelectedDeviceIndex, 0, &H20, False)
            ' The raw &H20 value, passed through Int2Bin with width 5 and Bin2Int with True, gives
            ' the exponent. Dividing by 2^exponent turns the target value into the mantissa to
            ' send. Example: target 1.10 with exponent -9 gives 1.10 × 512 = 563.2.
            newVrHotBin1 = vrhotNewVal1 / 2 ^ UtilityModule.Bin2Int(UtilityModule.Int2Bin(tempVal1, 5), True)
            ' CInt rounds the Single mantissa before it is split into bytes. Continuing the
            ' example: 563.2 → 563, low byte 563 Mod 256 = 51, high byte 563 \ 256 = 2, written to
            ' &H40.
            UpdatePmbRegisterValue(GlobalVariables.SelectedDeviceIndex, 0, &H40, CInt(newVrHotBin1) Mod 256, CInt(newVrHotBin1) \ 256)
        End If
        UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L1_RELATIVE_OVP_THRESH_EN, Me.cboLoop2ReltiveOVPThrEn.SelectedIndex)
        If Me.cboLoop2ReltiveOVPThrEn.SelectedIndex = 1 Then
            UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L1_RELATIVE_OVP_THRESH, Me.cboLoop2OvpThreshold.SelectedIndex)
        Else
            vrhotVal2 = UsbCommandModule.GetPmbRegisterValue(GlobalVariables.SelectedDeviceIndex, 1, &H8B, True)
            vrhotNewVal2 = vrhotVal2 + (cboLoop2OvpThreshold.SelectedIndex + 1) * 0.05
            tempVal2 = UsbCommandModule.GetPmbRegisterValue(GlobalVariables.SelectedDeviceIndex, 1, &H20, False)
            newVrHotBin2 = vrhotNewVal2 / 2 ^ UtilityModule.Bin2Int(UtilityModule.Int2Bin(tempVal2, 5), True)
            UpdatePmbRegisterValue(GlobalVariables.SelectedDeviceIndex, 1, &H40, CInt(newVrHotBin2) Mod 256, CInt(newVrHotBin2) \ 256)
        End If
        UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L0_RELATIVE_UVP_THRESH_EN, Me.cboLoop1ReltiveUVPThrEn.SelectedIndex)
        If Me.cboLoop1ReltiveUVPThrEn.SelectedIndex = 1 Then
            UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L0_RELATIVE_UVP_THRESH, Me.cboLoop1UvpThreshold.SelectedIndex)
        Else
            ' vrhotVal1 and tempVal1 are read here as well, because the OVP branch above may not
            ' have run.
            vrhotVal1 = UsbCommandModule.GetPmbRegisterValue(GlobalVariables.SelectedDeviceIndex, 0, &H8B, True)
            tempVal1 = UsbCommandModule.GetPmbRegisterValue(GlobalVariables.SelectedDeviceIndex, 0, &H20, False)
            ' UVP mirrors OVP but subtracts the steps, and the result goes to &H44 instead of
            ' &H40. Example: a reading of 0.10 with index 2 gives 0.10 − 0.15 = −0.05, which the
            ' next line clamps to 0.
            vrhotNewVal1 = vrhotVal1 - (cboLoop1UvpThreshold.SelectedIndex + 1) * 0.05
            ' The clamp keeps the mantissa from going negative, so the Mod/\ split below always
            ' yields non-negative bytes.
            If vrhotNewVal1 < 0 Then vrhotNewVal1 = 0
            newVrHotBin1 = vrhotNewVal1 / 2 ^ UtilityModule.Bin2Int(UtilityModule.Int2Bin(tempVal1, 5), True)
            UpdatePmbRegisterValue(GlobalVariables.SelectedDeviceIndex, 0, &H44, CInt(newVrHotBin1) Mod 256, CInt(newVrHotBin1) \ 256)
        End If
        UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L1_RELATIVE_UVP_THRESH_EN, Me.cboLoop2ReltiveUVPThrEn.SelectedIndex)
        If Me.cboLoop2ReltiveUVPThrEn.SelectedIndex = 1 Then
            UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L1_RELATIVE_UVP_THRESH, Me.cboLoop2UvpThreshold.SelectedIndex)
        Else
            ' vrhotVal2 and tempVal2 are read here as well, because the loop 2 OVP branch may not have run.
            vrhotVal2 = UsbCommandModule.GetPmbRegisterValue(GlobalVariables.SelectedDeviceIndex, 1, &H8B, True)
            tempVal2 = UsbCommandModule.GetPmbRegisterValue(GlobalVariables.SelectedDeviceIndex, 1, &H20, False)
            vrhotNewVal2 = vrhotVal2 - (cboLoop2UvpThreshold.SelectedIndex + 1) * 0.05
            If vrhotNewVal2 < 0 Then vrhotNewVal2 = 0
            newVrHotBin2 = vrhotNewVal2 / 2 ^ UtilityModule.Bin2Int(UtilityModule.Int2Bin(tempVal2, 5), True)
            UpdatePmbRegisterValue(GlobalVariables.SelectedDeviceIndex, 1, &H44, CInt(newVrHotBin2) Mod 256, CInt(newVrHotBin2) \ 256)
        End If

        ' update fixed OVP threshold 
        UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, RangeleyRegisterList.Rangeley.FIXED_OVP_THRESH, Me.cboFixedOVPThreshold.SelectedIndex)

        ' update ICCmax words
        UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L0_ICC_MAX, Me.nudLoop1IccMax.Value)
        ' The same ICCmax values were already PMB-encoded under command 74 above; here they are
        ' also written unscaled to the ICC_MAX word registers.
        UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L1_ICC_MAX, Me.nudLoop2IccMax.Value)

        ' update phase current limit
        UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L0_PHASE_CURRENT_LIMIT, Me.nudLoop1PhaseCurrentLimit.Value * 2)
        ' The numeric box steps in amps and the register counts half amps, so the value is
        ' doubled. The top value 127.5 (shown as "Disabled") becomes 255.
        UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L1_PHASE_CURRENT_LIMIT, Me.nudLoop2PhaseCurrentLimit.Value * 2)

        ' update package config register PACKAGE_CONFIG(23:20)
        Dim packageConfigUpdate As String
        ' Two bits are chosen by precedence: "01" when Vaux is enabled, otherwise "00" when TSEN2
        ' is enabled, otherwise "10" when neither is checked. The checkbox handlers stop both
        ' being checked at once.
        packageConfigUpdate = "10"
        If Me.chkVauxEn.Checked = True Then
            packageConfigUpdate = "01"
        ElseIf Me.chkTsen2En.Checked = True Then
            packageConfigUpdate = "00"
        End If
        ' The first three characters of the packageConfig field are kept and the two new bits are
        ' appended, so packageConfig must already hold at least three characters or Substring
        ' throws. The result is stored back in the field before it is converted with Bin2Int.
        packageConfig = (packageConfig.Substring(0, 3) & packageConfigUpdate)
        UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, RangeleyRegisterList.Rangeley.PACKAGE_CONFIG, Bin2Int(packageConfig, False))

        ' update Vaux UV protection
        UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, RangeleyRegisterList.Rangeley.VAUX_UV_EN, Bln2Int(Me.chkEnVauxUVFault.Checked))
        ' The Vaux UV thresholds are raw counts. The labels show them at 0.03125 V per count, so
        ' 160 is written as 160 and shown as 5.000 V.
        UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, RangeleyRegisterList.Rangeley.VAUX_UV_LTH, Me.nudVauxUVOffThr.Value)
        UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, RangeleyRegisterList.Rangeley.VAUX_UV_HTH, Me.nudVauxUVOnThr.Value)

        ' update Vin UV protection
        UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, RangeleyRegisterList.Rangeley.VIN_UVP_EN, Bln2Int(Me.chkVinEnableUVP.Checked))

        ' update i2c device
        If Device(GlobalVariables.SelectedDeviceIndex).i2cOK = 2 Then
            ' The i2c write and the status text depend on i2cOK being 2. Otherwise tssMessage
            ' keeps its text and only the Finally block touches it. A result of 0 means success,
            ' −1 points to the USB link, and any other value points to device power or the i2c
            ' address.
            result = i2cWriteRangeleyDevice()
            If result = 0 Then  ' write success
                Me.tssMessage.Text = "Ready"
                Me.tssMessage.ForeColor = Color.Black
            ElseIf result = -1 Then ' write failed
                Me.tssMessage.Text = "Check USB cable connections"
                Me.tssMessage.ForeColor = Color.Red
            Else
                Me.tssMessage.Text = "Check device 3.3V and i2c connection/address"
                Me.tssMessage.ForeColor = Color.Red
            End If
        End If

        Finally
            Me.tssMessage.BackColor = Color.White
        End Try
    End Sub

    ''' <summary>
    ''' Converts a value into a PMB low/high byte pair for the given command. The mantissa is value
    ''' scaled by the command's exponent and rounded by CInt. The low byte is the mantissa Mod 256,
    ''' and the high byte is a fixed bit pattern from Bin2Byte plus the mantissa \ 256. Both bytes
    ''' are returned ByRef, so the caller's variables are overwritten. For any command not listed,
    ''' they keep whatever they held before.
    ''' </summary>
    Private Function encodePmbValue(pmbCommandNo As Byte, value As Single, _
                                    ByRef lowByte As Byte, ByRef highbyte As Byte)    ' set encode value
        Dim intVal As Integer       ' integer value
        Dim vOrder As Integer       ' exponent
        Select Case pmbCommandNo
            Case &H35
                ' With vOrder −2 the value is multiplied by 4: 4.5 becomes 18, and 300.25 becomes
                ' 1201, which splits into low byte 177 and high 4 + pattern.
                vOrder = -2 : intVal = CInt(value / (2 ^ vOrder))
                lowByte = intVal Mod 256 : highbyte = Bin2Byte("11110000") + intVal \ 256
            Case &H36
                vOrder = -2 : intVal = CInt(value / (2 ^ vOrder))
                lowByte = intVal Mod 256 : highbyte = Bin2Byte("11110000") + intVal \ 256
            Case &H46, &H4A
                ' Unlike the other cases, this divides by vOrder itself and not by 2^vOrder, so
                ' the value is halved: 75 becomes 38 after CInt's round-half-to-even.
                vOrder = 2 : intVal = CInt(value / vOrder)
                lowByte = intVal Mod 256 : highbyte = Bin2Byte("00001000") + intVal \ 256
            Case &H4F
                intVal = CInt(value) : lowByte = intVal Mod 256 : highbyte = intVal \ 256
            Case &H51
                intVal = CInt(value) : lowByte = intVal Mod 256 : highbyte = intVal \ 256
            Case &H55   ' OV fault limit
                ' vOrder −4 multiplies by 16, so 12.5 becomes 200.
                vOrder = -4 : intVal = CInt(value / (2 ^ vOrder))
                lowByte = intVal Mod 256 : highbyte = Bin2Byte("11100000") + intVal \ 256
            Case Else
        End Select

    End Function

    Private Sub btnApply_Click(sender As System.Object, e As System.EventArgs) Handles btnApply.Click
        ' Apply leaves the form open, so several writes can be made in a row. UpdateRegister's
        ' busy check ignores a click that arrives while a write is still running.
        UpdateRegister()        ' update register and COMMAND table
    End Sub

    Private Sub btnOK_Click(sender As System.Object, e As System.EventArgs) Handles btnOK.Click
        ' Close runs after UpdateRegister returns, whatever status it reported, including an
        ' immediate return when a write was already running.
        UpdateRegister()        ' update register and COMMAND table
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        ' Closing discards the control values without writing anything to the device.
        Me.Close()              ' close
    End Sub

    ''' <summary>
    ''' Only the top value 127.5 is labelled "Disabled"; UpdateRegister writes it as 255. Every
    ''' other value shows the amp unit.
    ''' </summary>
    Private Sub nudLoop1PhaseCurrentLimit_ValueChanged(sender As System.Object, e As System.EventArgs) Handles nudLoop1PhaseCurrentLimit.ValueChanged
        If Me.nudLoop1PhaseCurrentLimit.Value = 127.5 Then
            Me.lblLoop1PhaseCurrentLimit.Text = "Disabled"
        Else
            Me.lblLoop1PhaseCurrentLimit.Text = "A"
        End If
    End Sub

    Private Sub nudLoop2PhaseCurrentLimit_ValueChanged(sender As System.Object, e As System.EventArgs) Handles nudLoop2PhaseCurrentLimit.ValueChanged
        If Me.nudLoop2PhaseCurrentLimit.Value = 127.5 Then
            Me.lblLoop2PhaseCurrentLimit.Text = "Disabled"
        Else
            Me.lblLoop2PhaseCurrentLimit.Text = "A"
        End If
    End Sub

    ''' <summary>
    ''' Scroll fires only when the user drags, so the clamp keeps VR_HOT at or below OTP while the
    ''' user moves it. The label is rebuilt after any clamp so it shows the final value.
    ''' </summary>
    Private Sub trkLoop1OVtpThresh_Scroll(sender As System.Object, e As System.EventArgs) Handles trkLoop1OvtpThresh.Scroll
        If Me.trkLoop1OvtpThresh.Value > Me.trkLoop1MaxTemp.Value Then Me.trkLoop1OvtpThresh.Value = Me.trkLoop1MaxTemp.Value
        Me.lblLoop1OvtpThresh.Text = "VR_HOT : " & Me.trkLoop1OvtpThresh.Value.ToString & " °C"
    End Sub

    ''' <summary>
    ''' Lowering OTP drags VR_HOT down with it. Setting the value in code does not raise Scroll, so
    ''' the VR_HOT label has to be updated here by hand.
    ''' </summary>
    Private Sub trkLoop1MaxTemp_Scroll(sender As System.Object, e As System.EventArgs) Handles trkLoop1MaxTemp.Scroll
        Me.lblLoop1MaxTemp.Text = "OTP : " & Me.trkLoop1MaxTemp.Value.ToString & " °C"
        If Me.trkLoop1MaxTemp.Value < Me.trkLoop1OvtpThresh.Value Then
            Me.trkLoop1OvtpThresh.Value = Me.trkLoop1MaxTemp.Value
            Me.lblLoop1OvtpThresh.Text = "VR_HOT : " & Me.trkLoop1OvtpThresh.Value.ToString & " °C"
        End If
    End Sub

    Private Sub trkLoop2MaxTemp_Scroll(sender As System.Object, e As System.EventArgs) Handles trkLoop2MaxTemp.Scroll
        Me.lblLoop2MaxTemp.Text = "OTP : " & Me.trkLoop2MaxTemp.Value.ToString & " °C"
        If Me.trkLoop2MaxTemp.Value < Me.trkLoop2OvtpThresh.Value Then
            Me.trkLoop2OvtpThresh.Value = Me.trkLoop2MaxTemp.Value
            Me.lblLoop2OvtpThresh.Text = "VR_HOT : " & Me.trkLoop2OvtpThresh.Value.ToString & " °C"
        End If
    End Sub

    Private Sub trkLoop2OvtpThresh_Scroll(sender As System.Object, e As System.EventArgs) Handles trkLoop2OvtpThresh.Scroll
        If Me.trkLoop2OvtpThresh.Value > Me.trkLoop2MaxTemp.Value Then Me.trkLoop2OvtpThresh.Value = Me.trkLoop2MaxTemp.Value
        Me.lblLoop2OvtpThresh.Text = "VR_HOT : " & Me.trkLoop2OvtpThresh.Value.ToString & " °C"
    End Sub

    ''' <summary>
    ''' ValueChanged also fires when the value is set in code, so the label and the error mark stay
    ''' correct when the form is loaded. The limit 18 is 4.5 V in quarter-volt steps. Passing "" to
    ''' SetError removes the error icon.
    ''' </summary>
    Private Sub trkVin1On_ValueChanged(sender As System.Object, e As System.EventArgs) Handles trkVin1On.ValueChanged
        Me.lblVin1On.Text = "UV High Threshold : " & Format(Me.trkVin1On.Value / 4, "#0.000") & " V"
        If Me.trkVin1On.Value < 18 Then
            Me.epProtection.SetError(Me.lblVin1On, "Must not be set below 4.5V.")
            Me.lblVin1On.ForeColor = Color.Red
        Else
            Me.epProtection.SetError(Me.lblVin1On, "")
            Me.lblVin1On.ForeColor = Color.Black
        End If
    End Sub

    Private Sub trkVin1Off_ValueChanged(sender As System.Object, e As System.EventArgs) Handles trkVin1Off.ValueChanged
        Me.lblVin1Off.Text = "UV Low Threshold : " & Format(Me.trkVin1Off.Value / 4, "#0.000") & " V"
        If Me.trkVin1Off.Value < 18 Then
            Me.epProtection.SetError(Me.lblVin1Off, "Must not be set below 4.5V.")
            Me.lblVin1Off.ForeColor = Color.Red
        Else
            Me.epProtection.SetError(Me.lblVin1Off, "")
            Me.lblVin1Off.ForeColor = Color.Black
        End If
    End Sub

    Private Sub trkVin2On_ValueChanged(sender As System.Object, e As System.EventArgs) Handles trkVin2On.ValueChanged
        Me.lblVin2On.Text = "UV High Threshold : " & Format(Me.trkVin2On.Value / 4, "#0.000") & " V"
        If Me.trkVin2On.Value < 18 Then
            Me.epProtection.SetError(Me.lblVin2On, "Must not be set below 4.5V.")
            Me.lblVin2On.ForeColor = Color.Red
        Else
            Me.epProtection.SetError(Me.lblVin2On, "")
            Me.lblVin2On.ForeColor = Color.Black
        End If
    End Sub

    Private Sub trkVin2Off_ValueChanged(sender As System.Object, e As System.EventArgs) Handles trkVin2Off.ValueChanged
        Me.lblVin2Off.Text = "UV Low Threshold : " & Format(Me.trkVin2Off.Value / 4, "#0.000") & " V"
        If Me.trkVin2Off.Value < 18 Then
            Me.epProtection.SetError(Me.lblVin2Off, "Must not be set below 4.5V.")
            Me.lblVin2Off.ForeColor = Color.Red
        Else
            Me.epProtection.SetError(Me.lblVin2Off, "")
            Me.lblVin2Off.ForeColor = Color.Black
        End If
    End Sub

    ''' <summary>
    ''' The label shows the trackbar count divided by 16, the same scaling UpdateRegister uses
    ''' before encoding command 85.
    ''' </summary>
    Private Sub trkVin1OVFaultLimit_ValueChanged(sender As System.Object, e As System.EventArgs) Handles trkVin1OVFaultLimit.ValueChanged
        Me.lblVin1OVFaultLimit.Text = "OV High Threshold : " & Format(Me.trkVin1OVFaultLimit.Value / 16, "#0.000") & " V"
    End Sub

    Private Sub trkVin2OVFaultLimit_ValueChanged(sender As System.Object, e As System.EventArgs) Handles trkVin2OVFaultLimit.ValueChanged
        Me.lblVin2OVFaultLimit.Text = "OV High Threshold : " & Format(Me.trkVin2OVFaultLimit.Value / 16, "#0.000") & " V"
    End Sub

    ''' <summary>
    ''' Checking Vaux unchecks TSEN2, which raises chkTsen2En_CheckedChanged and disables the loop 2
    ''' temperature trackbars. Unchecking Vaux leaves TSEN2 as it was, so both can be off at once.
    ''' </summary>
    Private Sub chkVauxEn_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkVauxEn.CheckedChanged
        If Me.chkVauxEn.Checked = True Then
            Me.chkTsen2En.Checked = False
            Me.grpVauxUVFault.Enabled = True
        Else
            Me.grpVauxUVFault.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Counts are shown at 0.03125 V each. Example: 100 → "3.125 V".
    ''' </summary>
    Private Sub nudVauxUVFaultOn_ValueChanged(sender As System.Object, e As System.EventArgs) Handles nudVauxUVOnThr.ValueChanged
        Me.lblVauxUVOnThr.Text = Format(Me.nudVauxUVOnThr.Value * 0.03125, "0.000") & " V"
    End Sub

    Private Sub nudVauxUVFaultOff_ValueChanged(sender As System.Object, e As System.EventArgs) Handles nudVauxUVOffThr.ValueChanged
        Me.lblVauxUVOffThr.Text = Format(Me.nudVauxUVOffThr.Value * 0.03125, "0.000") & " V"
    End Sub

    ''' <summary>
    ''' The threshold boxes follow the enable checkbox. Their values are written by UpdateRegister
    ''' even while they are disabled.
    ''' </summary>
    Private Sub chkEnVauxUVFault_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkEnVauxUVFault.CheckedChanged
        If Me.chkEnVauxUVFault.Checked = True Then
            Me.nudVauxUVOffThr.Enabled = True
            Me.nudVauxUVOnThr.Enabled = True
        Else
            Me.nudVauxUVOffThr.Enabled = False
            Me.nudVauxUVOnThr.Enabled = False
        End If
    End Sub

    ' when Tsen2 is enabled vr_hot threshold must be changed
    Private Sub chkTsen2En_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkTsen2En.CheckedChanged
        ' The loop 2 OTP and VR_HOT trackbars only work when TSEN2 is on. Checking TSEN2 unchecks
        ' Vaux, whose own handler then disables the Vaux UV group. While TSEN2 is off,
        ' UpdateRegister still writes the last trackbar values.
        If Me.chkTsen2En.Checked = True Then
            Me.chkVauxEn.Checked = False
            ' enable VR-hot threshold
            Me.trkLoop2MaxTemp.Enabled = True : Me.trkLoop2OvtpThresh.Enabled = True
            Me.lblLoop2OvtpThresh.Text = "VR_HOT : " & Me.trkLoop2OvtpThresh.Value.ToString & " °C"
            Me.lblLoop2MaxTemp.Text = "OTP : " & Me.trkLoop2MaxTemp.Value.ToString & " °C"
        Else
            Me.trkLoop2MaxTemp.Enabled = False : Me.trkLoop2OvtpThresh.Enabled = False
            Me.lblLoop2OvtpThresh.Text = "TSEN2 Disabled"
            Me.lblLoop2MaxTemp.Text = "TSEN2 Disabled"
        End If
    End Sub

    ' show help file (1 page)
    Private Sub btnHelp_Click(sender As System.Object, e As System.EventArgs) Handles btnHelp.Click
        ' The relative path is resolved against the process's current directory. Any exception,
        ' such as a missing file or no registered PDF viewer, ends in the same "missing" message.
        Try
            Process.Start(".\Help\Sugarloaf\DesignTools\HF_DT_Protections.pdf")
        Catch ex As Exception
            MsgBox("Help file is missing")
        End Try
    End Sub


End Class
