' Reads the protection settings for two loops from the form's controls and sends them to the
' selected device through UsbCommandModule, turning each into a raw word value or a two-byte PMB
' value. UpdateRegister is the single write path, reached from the Apply and OK buttons, and it
' reports the outcome in the tssMessage status strip. The strip's orange back color doubles as a
' busy flag that blocks a second, overlapping run. encodePmbValue fills the lowByte/highByte pair
' that UpdateRegister passes on, so each encode must come right before its matching
' UpdatePmbRegisterValue call. The remaining handlers keep labels, error marks, enabled states and
' temperature limits consistent while the user edits.
Imports BelbeTia.SaddlebackRegisterList.Saddleback

Partial Public Class SaddlebackProtection
    Inherits System.Windows.Forms.Form

#Region "General Function"

    ''' <summary>
    ''' Writes every control's value in a fixed order: temperatures, OCP mode and limits, VIN
    ''' under/over voltage, relative or fixed OVP/UVP, ICC and phase limits, auxiliary VR, then VIN
    ''' UVP. The device write and status report come last.
    ''' </summary>
    Private Sub UpdateRegister()

        Dim returnVal As Integer
        ' Shared by every encodePmbValue call below; each encode overwrites both bytes before they
        ' are sent.
        Dim lowByte As Byte
        Dim highByte As Byte

        ' The orange strip means a run is already in progress, so a re-entrant call returns
        ' without touching any register.
        If tssMessage.BackColor = Color.Orange Then

            Exit Sub
        Else

            tssMessage.BackColor = Color.Orange

        End If

        ' The trackbar values go out unscaled, as whole degrees. The scroll handlers keep each
        ' warn limit at or below its loop's fault limit.
        UsbCommandModule.UpdateWordRegisterValue(SelectedDeviceIndex, L0_CMD_OT_WARN_LIMIT, trkLoop1OvtpThresh.Value)
        UsbCommandModule.UpdateWordRegisterValue(SelectedDeviceIndex, L1_CMD_OT_WARN_LIMIT, trkLoop2OvtpThresh.Value)

        UsbCommandModule.UpdateWordRegisterValue(SelectedDeviceIndex, L0_CMD_OT_FAULT_LIMIT, trkLoop1MaxTemp.Value)
        UsbCommandModule.UpdateWordRegisterValue(SelectedDeviceIndex, L1_CMD_OT_FAULT_LIMIT, trkLoop2MaxTemp.Value)

        '-----------------------------------------------------------------------------------------------------OCP mode
        Dim L0_OCP_MODE As Integer
        Dim L1_OCP_MODE As Integer

        ' Maps the list position to the register code. A SelectedIndex outside 0 to 3, such as -1
        ' with nothing selected, leaves the Integer at its default of 0, the same as position 0.
        Select Case cboLoop1OCPMode.SelectedIndex
            Case 0
                L0_OCP_MODE = 0
            Case 1
                L0_OCP_MODE = 192
            Case 2
                L0_OCP_MODE = 248
            Case 3
                L0_OCP_MODE = 240
        End Select

        Select Case cboLoop2OCPMode.SelectedIndex
            Case 0
                L1_OCP_MODE = 0
            Case 1
                L1_OCP_MODE = 192
            Case 2
                L1_OCP_MODE = 248
            Case 3
                L1_OCP_MODE = 240
        End Select

        ' The loop is chosen by the L0_/L1_ register constant, not by a loop argument.
        UsbCommandModule.UpdateWordRegisterValue(SelectedDeviceIndex, L0_CMD_IOUT_OC_FAULT_RESPONSE, L0_OCP_MODE) 'Loop 1 OCP Mode
        UsbCommandModule.UpdateWordRegisterValue(SelectedDeviceIndex, L1_CMD_IOUT_OC_FAULT_RESPONSE, L1_OCP_MODE) 'Loop 2 OCP Mode

        '-----------------------------------------------Over Current Protection
        encodePmbValue(70, CSng(nudLoop1OCP.Value), lowByte, highByte)
        ' Sends the bytes encodePmbValue just produced for command 70. The fourth argument selects
        ' the loop: 0 for Loop 1, 1 for Loop 2.
        UsbCommandModule.UpdatePmbRegisterValue(SelectedDeviceIndex, 0, 70, lowByte, highByte) 'Loop 1 OCP
        encodePmbValue(70, CSng(nudLoop2OCP.Value), lowByte, highByte)
        UsbCommandModule.UpdatePmbRegisterValue(SelectedDeviceIndex, 1, 70, lowByte, highByte) 'Loop 2 OCP
        ' ICC max goes out here as a PMB value and again further down as a plain word register.
        encodePmbValue(74, CSng(nudLoop1IccMax.Value), lowByte, highByte)
        UsbCommandModule.UpdatePmbRegisterValue(SelectedDeviceIndex, 0, 74, lowByte, highByte) 'Loop 1 ICC Max
        encodePmbValue(74, CSng(nudLoop2IccMax.Value), lowByte, highByte)
        UsbCommandModule.UpdatePmbRegisterValue(SelectedDeviceIndex, 1, 74, lowByte, highByte) 'Loop 2 ICC Max

        '--------------------------------------------------------------------------------Under Voltage Protection
        encodePmbValue(54, CSng(trkVin1Off.Value / 4), lowByte, highByte)
        ' The UV trackbars count quarter volts. A value of 18 becomes 4.5 V here, and
        ' encodePmbValue 53/54 multiplies by 4 again, so the mantissa is 18.
        UsbCommandModule.UpdatePmbRegisterValue(SelectedDeviceIndex, 0, 54, lowByte, highByte)
        encodePmbValue(54, CSng(trkVin2Off.Value / 4), lowByte, highByte)
        UsbCommandModule.UpdatePmbRegisterValue(SelectedDeviceIndex, 1, 54, lowByte, highByte)
        encodePmbValue(53, CSng(trkVin1On.Value / 4), lowByte, highByte)
        UsbCommandModule.UpdatePmbRegisterValue(SelectedDeviceIndex, 0, 53, lowByte, highByte)
        encodePmbValue(53, CSng(trkVin2On.Value / 4), lowByte, highByte)
        UsbCommandModule.UpdatePmbRegisterValue(SelectedDeviceIndex, 1, 53, lowByte, highByte) 'Vin UV

        ' Any choice other than the first sends 128; the first sends 0.
        If cboVin1OVResponse.SelectedIndex = 0 Then
            returnVal = 0
        Else
            returnVal = 128 'Vin OV Response
        End If

        UsbCommandModule.UpdateWordRegisterValue(SelectedDeviceIndex, L0_CMD_VIN_OV_FAULT_RESPONSE, returnVal)

        If cboVin2OVResponse.SelectedIndex = 0 Then
            returnVal = 0
        Else
            returnVal = 128 'Vin OV Response
        End If

        UsbCommandModule.UpdateWordRegisterValue(SelectedDeviceIndex, L1_CMD_VIN_OV_FAULT_RESPONSE, returnVal)

        ' These trackbars count sixteenths of a volt. For example, 224 becomes 14.0 V, and
        ' encodePmbValue 85 multiplies by 16 back to a mantissa of 224.
        encodePmbValue(85, CSng(trkVin1OVFaultLimit.Value / 16), lowByte, highByte)
        UsbCommandModule.UpdatePmbRegisterValue(SelectedDeviceIndex, 0, 85, lowByte, highByte) 'VIN_OV_FAULT_LIMIT
        encodePmbValue(85, CSng(trkVin2OVFaultLimit.Value / 16), lowByte, highByte)
        UsbCommandModule.UpdatePmbRegisterValue(SelectedDeviceIndex, 1, 85, lowByte, highByte) 'VIN_OV_FAULT_LIMIT

        '-----------------------------------------------------------
        'Loop 1
        Dim L0_VIN As Single
        ' The UVP blocks below reuse these OV-named locals for their own threshold.
        Dim L0_VIN_OV_MFR_FIXED As Single
        Dim L0_VIN_OV_MFR_FIXED_REG As Single
        Dim L0_VIN_OV_EXT_SCALE_MFR_REG As Integer

        'Loop 2
        Dim L1_VIN As Single
        Dim L1_VIN_OV_MFR_FIXED As Single
        Dim L1_VIN_OV_MFR_FIXED_REG As Single
        Dim L1_VIN_OV_EXT_SCALE_MFR_REG As Integer

        ' Sends the selected index as the enable value. Index 1 takes the relative path; any other
        ' index computes a fixed threshold in register 64.
        UsbCommandModule.UpdateWordRegisterValue(SelectedDeviceIndex, L0_RELATIVE_OVP_THRESH_EN, cboLoop1ReltiveOVPThrEn.SelectedIndex)
        If cboLoop1ReltiveOVPThrEn.SelectedIndex = 1 Then
            UsbCommandModule.UpdateWordRegisterValue(SelectedDeviceIndex, L0_RELATIVE_OVP_THRESH, cboLoop1OvpThreshold.SelectedIndex)
        Else
            ' Reads register 139 as a scaled value (True flag) to use as the base voltage.
            L0_VIN = UsbCommandModule.GetPmbRegisterValue(SelectedDeviceIndex, 0, 139, True)
            ' Adds 0.05 V per step. For example, a base of 1.0 with threshold index 2 gives 1.0 +
            ' 3 * 0.05 = 1.15.
            L0_VIN_OV_MFR_FIXED = CSng(L0_VIN + (cboLoop1OvpThreshold.SelectedIndex + 1) * 0.05)

            L0_VIN_OV_EXT_SCALE_MFR_REG = CInt(UsbCommandModule.GetPmbRegisterValue(SelectedDeviceIndex, 0, 32, False))
            ' Register 32 is read unscaled. Int2Bin to five digits and back through Bin2Int(...,
            ' True) yields a power of two, and dividing by 2 raised to it gives the register
            ' count. If that power were -8, 1.15 would become 294.4.
            L0_VIN_OV_MFR_FIXED_REG = CSng(L0_VIN_OV_MFR_FIXED / (2 ^ Bin2Int(Int2Bin(L0_VIN_OV_EXT_SCALE_MFR_REG, 5), True)))

            ' Splits the rounded count into low and high bytes. For example, 294 gives 294 Mod 256
            ' = 38 and 294 \ 256 = 1.
            UsbCommandModule.UpdatePmbRegisterValue(SelectedDeviceIndex, 0, 64, CByte(CInt(L0_VIN_OV_MFR_FIXED_REG) Mod 256), CByte(CInt(L0_VIN_OV_MFR_FIXED_REG) \ 256))
        End If

        ' Loop 2 follows the same rule with loop argument 1 and its own controls.
        UsbCommandModule.UpdateWordRegisterValue(SelectedDeviceIndex, L1_RELATIVE_OVP_THRESH_EN, cboLoop2ReltiveOVPThrEn.SelectedIndex)
        If cboLoop2ReltiveOVPThrEn.SelectedIndex = 1 Then
            UsbCommandModule.UpdateWordRegisterValue(SelectedDeviceIndex, L1_RELATIVE_OVP_THRESH, cboLoop2OvpThreshold.SelectedIndex)
        Else
            L1_VIN = UsbCommandModule.GetPmbRegisterValue(SelectedDeviceIndex, 1, 139, True)
            L1_VIN_OV_MFR_FIXED = CSng(L1_VIN + (cboLoop2OvpThreshold.SelectedIndex + 1) * 0.05)

            L1_VIN_OV_EXT_SCALE_MFR_REG = CInt(UsbCommandModule.GetPmbRegisterValue(SelectedDeviceIndex, 1, 32, False))
            L1_VIN_OV_MFR_FIXED_REG = CSng(L1_VIN_OV_MFR_FIXED / (2 ^ Bin2Int(Int2Bin(L1_VIN_OV_EXT_SCALE_MFR_REG, 5), True)))

            UsbCommandModule.UpdatePmbRegisterValue(SelectedDeviceIndex, 1, 64, CByte(CInt(L1_VIN_OV_MFR_FIXED_REG) Mod 256), CByte(CInt(L1_VIN_OV_MFR_FIXED_REG) \ 256))
        End If
        '-----------------------------------------------------------
        UsbCommandModule.UpdateWordRegisterValue(SelectedDeviceIndex, L0_RELATIVE_UVP_THRESH_EN, cboLoop1ReltiveUVPThrEn.SelectedIndex)
        ' Index 1 sends the relative UVP index. Any other index computes a fixed threshold below
        ' the base voltage and sends it to register 68.
        If cboLoop1ReltiveUVPThrEn.SelectedIndex = 1 Then
            UsbCommandModule.UpdateWordRegisterValue(SelectedDeviceIndex, L0_RELATIVE_UVP_THRESH, cboLoop1UvpThreshold.SelectedIndex)
        Else
            L0_VIN = UsbCommandModule.GetPmbRegisterValue(SelectedDeviceIndex, 0, 139, True)
            L0_VIN_OV_EXT_SCALE_MFR_REG = CInt(UsbCommandModule.GetPmbRegisterValue(SelectedDeviceIndex, 0, 32, False))
            L0_VIN_OV_MFR_FIXED = CSng(L0_VIN - (cboLoop1UvpThreshold.SelectedIndex + 1) * 0.05)
            ' Reads L0_VIN and L0_VIN_OV_EXT_SCALE_MFR_REG here, as the fixed-OVP branch above
            ' may not have run. The threshold sits (index + 1) *
            ' 0.05 V below L0_VIN.
            If L0_VIN_OV_MFR_FIXED < 0 Then
                L0_VIN_OV_MFR_FIXED = 0
            End If

            L0_VIN_OV_MFR_FIXED_REG = CSng(L0_VIN_OV_MFR_FIXED / (2 ^ Bin2Int(Int2Bin(L0_VIN_OV_EXT_SCALE_MFR_REG, 5), True)))

            ' Uses the same exponent scaling and byte split as the OVP path, but writes register
            ' 68.
            UsbCommandModule.UpdatePmbRegisterValue(SelectedDeviceIndex, 0, 68, CByte(CInt(L0_VIN_OV_MFR_FIXED_REG) Mod 256), CByte(CInt(L0_VIN_OV_MFR_FIXED_REG) \ 256))
        End If

        UsbCommandModule.UpdateWordRegisterValue(SelectedDeviceIndex, L1_RELATIVE_UVP_THRESH_EN, cboLoop2ReltiveUVPThrEn.SelectedIndex)
        If cboLoop2ReltiveUVPThrEn.SelectedIndex = 1 Then
            UsbCommandModule.UpdateWordRegisterValue(SelectedDeviceIndex, L1_RELATIVE_UVP_THRESH, cboLoop2UvpThreshold.SelectedIndex)
        Else
            L1_VIN = UsbCommandModule.GetPmbRegisterValue(SelectedDeviceIndex, 1, 139, True)
            L1_VIN_OV_EXT_SCALE_MFR_REG = CInt(UsbCommandModule.GetPmbRegisterValue(SelectedDeviceIndex, 1, 32, False))
            L1_VIN_OV_MFR_FIXED = CSng(L1_VIN - (cboLoop2UvpThreshold.SelectedIndex + 1) * 0.05)
            ' Same rule as Loop 1: reads L1_VIN and the exponent for Loop 2 here, and clamps at 0
            ' so CByte cannot overflow.
            If L1_VIN_OV_MFR_FIXED < 0 Then
                L1_VIN_OV_MFR_FIXED = 0
            End If

            L1_VIN_OV_MFR_FIXED_REG = CSng(L1_VIN_OV_MFR_FIXED / (2 ^ Bin2Int(Int2Bin(L1_VIN_OV_EXT_SCALE_MFR_REG, 5), True)))

            ' Register 68 for loop 1, matching the Loop 1 UVP write.
            UsbCommandModule.UpdatePmbRegisterValue(SelectedDeviceIndex, 1, 68, CByte(CInt(L1_VIN_OV_MFR_FIXED_REG) Mod 256), CByte(CInt(L1_VIN_OV_MFR_FIXED_REG) \ 256))
        End If

        ' The fixed threshold is sent whether or not forcing is checked. The check box only
        ' controls which group is shown and the FORCE_FIXED_OVP flag.
        UsbCommandModule.UpdateWordRegisterValue(SelectedDeviceIndex, FIXED_OVP_THRESH, cboFixedOVPThreshold.SelectedIndex) 'Fixed OVP Threshold
        UsbCommandModule.UpdateWordRegisterValue(SelectedDeviceIndex, FORCE_FIXED_OVP, Bln2Int(chkEnFocedFixedOVP.Checked)) 'Force Fixed OVP

        ' CInt rounds the NumericUpDown decimal to a whole number for the word register.
        UsbCommandModule.UpdateWordRegisterValue(SelectedDeviceIndex, L0_ICC_MAX, CInt(nudLoop1IccMax.Value))
        UsbCommandModule.UpdateWordRegisterValue(SelectedDeviceIndex, L1_ICC_MAX, CInt(nudLoop2IccMax.Value))

        ' The register counts half-amps, so the amps are doubled. For example, 127.5 A becomes
        ' 255, the value the phase-limit handlers label "Disabled".
        UsbCommandModule.UpdateWordRegisterValue(SelectedDeviceIndex, L0_PHASE_CURRENT_LIMIT, CInt(nudLoop1PhaseCurrentLimit.Value * 2))
        UsbCommandModule.UpdateWordRegisterValue(SelectedDeviceIndex, L1_PHASE_CURRENT_LIMIT, CInt(nudLoop2PhaseCurrentLimit.Value * 2))

        '-----------------------------------------------------------------Auxiliary VR
        UsbCommandModule.UpdateWordRegisterValue(SelectedDeviceIndex, CFG_VAUX_ENABLE, Bln2Int(chkVauxEn.Checked)) 'Enable Auxiliary Voltage Regulator
        ' The UV enable and both thresholds are sent even when the enable boxes are cleared; only
        ' the control states differ.
        UsbCommandModule.UpdateWordRegisterValue(SelectedDeviceIndex, VAUX_UV_EN, Bln2Int(chkEnVauxUVFault.Checked))
        ' Raw counts go out. The labels show them as count * 0.03125 V.
        UsbCommandModule.UpdateWordRegisterValue(SelectedDeviceIndex, VAUX_UV_LTH, CInt(nudVauxUVOffThr.Value))
        UsbCommandModule.UpdateWordRegisterValue(SelectedDeviceIndex, VAUX_UV_HTH, CInt(nudVauxUVOnThr.Value))

        '------------------------------------------------------------------Vin UVP
        UsbCommandModule.UpdateWordRegisterValue(SelectedDeviceIndex, VIN_UVP_EN, Bln2Int(chkVinEnableUVP.Checked)) 'Under Voltage Protection at VIN

        ' The device write runs only when the device's i2cOK equals 2. Otherwise the status text
        ' is left as it was.
        If device(SelectedDeviceIndex).i2cOK = 2 Then

            ' The return code picks the message: 0 means success, -1 points to the USB link, and
            ' any other value points to the device supply or I2C address.
            returnVal = UsbCommandModule.i2cWriteSaddlebackDevice()

            If returnVal = 0 Then

                tssMessage.Text = "Ready"
                tssMessage.ForeColor = Color.Black

            ElseIf returnVal = -1 Then

                tssMessage.Text = "Check USB cable connections"
                tssMessage.ForeColor = Color.Red

            Else

                tssMessage.Text = "Check device 3.3V and i2c connection/address"
                tssMessage.ForeColor = Color.Red

            End If
        End If

        ' Restoring white clears the busy flag that the check at the top of UpdateRegister tests.
        tssMessage.BackColor = Color.White

    End Sub

    ''' <summary>
    ''' Returns its result only through the ByRef lowByte and highbyte; the function value itself is
    ''' never set. For a command number outside the cases below, both bytes keep whatever the caller
    ''' passed in.
    ''' </summary>
    Private Function encodePmbValue(ByVal pmbCommandNo As Byte, ByVal value As Single, ByRef lowByte As Byte, ByRef highbyte As Byte)
        Dim pmbValue As Integer
        Dim exponent As Integer

        Select Case pmbCommandNo

            ' Multiplies by 4 (divides by 2^-2). The high byte is the 11110000 pattern plus the
            ' mantissa's upper part. For example, 4.5 gives 18, low byte 18, and only the pattern
            ' in the high byte.
            Case 53
                exponent = -2
                pmbValue = value / (2 ^ exponent)
                lowByte = CByte(pmbValue Mod 256)
                highbyte = CByte(Bin2Byte("11110000") + CByte(pmbValue \ 256))

            ' Encoded exactly like command 53.
            Case 54
                exponent = -2
                pmbValue = value / (2 ^ exponent)
                lowByte = CByte(pmbValue Mod 256)
                highbyte = CByte(Bin2Byte("11110000") + CByte(pmbValue \ 256))

            ' Divides by 2 (the variable is used as a divisor, not a power). For example, 30 gives
            ' a mantissa of 15, with the 00001000 pattern added to the high byte.
            Case 70, 74
                exponent = 2
                pmbValue = value / exponent
                lowByte = pmbValue Mod 256
                highbyte = Bin2Byte("00001000") + CByte(pmbValue \ 256)

            ' Sends the rounded value as a plain 16-bit split with no pattern bits. Command 81
            ' below works the same way.
            Case 79
                pmbValue = CInt(value)
                lowByte = pmbValue Mod 256
                highbyte = pmbValue \ 256

            Case 81
                pmbValue = CInt(value)
                lowByte = pmbValue Mod 256
                highbyte = pmbValue \ 256

            ' Multiplies by 16 (divides by 2^-4) and adds the 11100000 pattern to the high byte.
            ' For example, 14.0 gives 224, so the low byte is 224.
            Case 85
                exponent = -4
                pmbValue = value / (2 ^ exponent)
                lowByte = pmbValue Mod 256
                highbyte = Bin2Byte("11100000") + CByte(pmbValue \ 256)

        End Select


    End Function

#End Region

#Region "Button"

    ''' <summary>
    ''' Writes the settings and keeps the form open.
    ''' </summary>
    Private Sub btnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApply.Click

        UpdateRegister()

    End Sub

    ''' <summary>
    ''' Closes the form once UpdateRegister returns, even if the status strip shows a failure.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        UpdateRegister()
        Me.Close()

    End Sub

    ''' <summary>
    ''' Closes the form without sending anything.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        Me.Close()

    End Sub

#End Region

#Region "Graphic switch mode"

    ''' <summary>
    ''' A value of 127.5 (register value 255 once doubled) is shown as "Disabled" instead of the
    ''' ampere unit.
    ''' </summary>
    Private Sub nudLoop1PhaseCurrentLimit_ValueChanged(sender As System.Object, e As System.EventArgs) Handles nudLoop1PhaseCurrentLimit.ValueChanged
        If CDbl(nudLoop1PhaseCurrentLimit.Value) = 127.5 Then
            lblLoop1PhaseCurrentLimit.Text = "Disabled"
        Else
            lblLoop1PhaseCurrentLimit.Text = "A"
        End If
    End Sub

    Private Sub nudLoop2PhaseCurrentLimit_ValueChanged(sender As System.Object, e As System.EventArgs) Handles nudLoop2PhaseCurrentLimit.ValueChanged
        If CDbl(nudLoop2PhaseCurrentLimit.Value) = 127.5 Then
            lblLoop2PhaseCurrentLimit.Text = "Disabled"
        Else
            lblLoop2PhaseCurrentLimit.Text = "A"
        End If
    End Sub

    ''' <summary>
    ''' Keeps the VR_HOT limit at or below the OTP limit by pulling the dragged value back down.
    ''' </summary>
    Private Sub trkLoop1OVtpThresh_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trkLoop1OvtpThresh.Scroll

        If trkLoop1OvtpThresh.Value > trkLoop1MaxTemp.Value Then
            trkLoop1OvtpThresh.Value = trkLoop1MaxTemp.Value
        End If

        lblLoop1OvtpThresh.Text = "VR_HOT : " & trkLoop1OvtpThresh.Value.ToString & " °C"

    End Sub

    ''' <summary>
    ''' Lowering OTP below VR_HOT drags VR_HOT down with it.
    ''' </summary>
    Private Sub trkLoop1MaxTemp_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trkLoop1MaxTemp.Scroll

        lblLoop1MaxTemp.Text = "OTP : " & trkLoop1MaxTemp.Value.ToString & " °C"

        If trkLoop1MaxTemp.Value < trkLoop1OvtpThresh.Value Then
            trkLoop1OvtpThresh.Value = trkLoop1MaxTemp.Value
            ' Assigning Value in code does not raise Scroll, so the VR_HOT label is refreshed here
            ' by hand.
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

#End Region

#Region "Under Voltage Protection"

    ''' <summary>
    ''' Runs on every Value change, including ones made in code. It shows value / 4 volts, so 19
    ''' displays as 4.750 V.
    ''' </summary>
    Private Sub trkVin1On_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trkVin1On.ValueChanged

        lblVin1On.Text = "UV High Threshold : " & Format(trkVin1On.Value / 4, "#0.000") & " V"

        ' 18 quarter-volts is 4.5 V, the lowest value that leaves no error mark. Lower values are
        ' still sent by UpdateRegister.
        If trkVin1On.Value < 18 Then
            epProtection.SetError(lblVin1On, "Must not be set below 4.5V.")
            lblVin1On.ForeColor = Color.Red
        Else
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

#End Region

#Region "Over Voltage Protection"

    ''' <summary>
    ''' Shows the count in sixteenths of a volt, so 224 displays as 14.000 V.
    ''' </summary>
    Private Sub trkVin1OVFaultLimit_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trkVin1OVFaultLimit.ValueChanged

        lblVin1OVFaultLimit.Text = "OV High Threshold : " & Format(trkVin1OVFaultLimit.Value / 16, "#0.000") & " V"

    End Sub

    Private Sub trkVin2OVFaultLimit_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trkVin2OVFaultLimit.ValueChanged

        lblVin2OVFaultLimit.Text = "OV High Threshold : " & Format(trkVin2OVFaultLimit.Value / 16, "#0.000") & " V"

    End Sub

#End Region

#Region "Auxiliary VR"

    ''' <summary>
    ''' Turning off the auxiliary regulator disables its whole UV fault group.
    ''' </summary>
    Private Sub chkVauxEn_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkVauxEn.CheckedChanged

        If chkVauxEn.Checked = True Then
            grpVauxUVFault.Enabled = True
        Else
            grpVauxUVFault.Enabled = False
        End If

    End Sub

    Private Sub nudVauxUVFaultOn_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudVauxUVOnThr.ValueChanged

        ' Each count is 0.03125 V, so 128 displays as 4.000 V.
        lblVauxUVOnThr.Text = Format(CDbl(nudVauxUVOnThr.Value) * 0.03125, "0.000") & " V"

    End Sub


    Private Sub nudVauxUVFaultOff_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudVauxUVOffThr.ValueChanged

        lblVauxUVOffThr.Text = Format(CDbl(nudVauxUVOffThr.Value) * 0.03125, "0.000") & " V"

    End Sub


    ''' <summary>
    ''' Clearing the UV enable locks both thresholds, but their values are still written on Apply.
    ''' </summary>
    Private Sub chkEnVauxUVFault_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEnVauxUVFault.CheckedChanged

        If chkEnVauxUVFault.Checked = True Then
            nudVauxUVOffThr.Enabled = True
            nudVauxUVOnThr.Enabled = True
        Else
            nudVauxUVOffThr.Enabled = False
            nudVauxUVOnThr.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Forced fixed OVP shows only the fixed-threshold group and hides both VBOOT-dependent groups;
    ''' clearing it does the reverse.
    ''' </summary>
    Private Sub chkEnFocedFixedOVP_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkEnFocedFixedOVP.CheckedChanged

        If chkEnFocedFixedOVP.Checked = True Then
            grpOVPForceFixedThreshold.Visible = True
            grpOVPVbootGreaterThan1V.Visible = False
            grpOVPVbootLessThan1V.Visible = False
        Else
            grpOVPForceFixedThreshold.Visible = False
            grpOVPVbootGreaterThan1V.Visible = True
            grpOVPVbootLessThan1V.Visible = True
        End If

    End Sub

#End Region

End Class
