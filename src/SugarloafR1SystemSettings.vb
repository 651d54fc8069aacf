' Edits a two-loop device's system settings through a form: phase counts, I2C and PMBus addresses,
' switching frequency and boot voltage. Load reads register values with GetWordRegisterValue,
' decodes them into the controls and shows each boot voltage in volts. The ValueChanged handlers
' keep the labels and paired controls consistent while the user edits. Apply and OK run
' SaveSettings, which encodes the controls back into register values, then UpdateRegister, which
' writes the address registers and the device and updates the stored addresses. The field
' initializers read registers with SelectedDeviceIndex when the form is constructed, and every
' later read and write uses that index again, so it must name the same device until the form
' closes.
Imports BelbeTia.UtilityModule
Imports BelbeTia.GlobalVariables

Public Class SugarloafR1SystemSettings
    ''' <summary>
    ''' Field initializers run when the form object is constructed, before Load, so these exponents
    ''' hold the register values from that moment and are not read again. Each is read with width 5
    ''' and the True flag, like the Fsw exponent field below, and is the power of two that scales a
    ''' PMBus-mode Vboot code into volts.
    ''' </summary>
    Dim loop1VoutExponent As Integer = Bin2Int(Int2Bin(GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L0_CMD_VOUT_MODE), 5), True)
    Dim loop2VoutExponent As Integer = Bin2Int(Int2Bin(GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L1_CMD_VOUT_MODE), 5), True)
    ''' <summary>
    ''' Set in Load from the VID resolution register: 0 gives 5 mV per code and 1 gives 10 mV. Any
    ''' other register value leaves it at 0, so voltage labels in the last Vboot mode would then
    ''' read 0.000 V.
    ''' </summary>
    Dim nvidiaVIDResolution As Single

    Private Sub SystemSettings_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        UpdatePhaseCount(SelectedDeviceIndex) 'update phase count before loading

        'Load Phase count
        Dim loop1PhaseCount As Integer = Device(SelectedDeviceIndex).LoopNumber(0).NumberOfPhases
        Dim loop2PhaseCount As Integer = Device(SelectedDeviceIndex).LoopNumber(1).NumberOfPhases

        ' Loop 1 may load as 0, which shows "Disable". The Maximum clamp keeps the value inside
        ' the control's range.
        If loop1PhaseCount > nudLoop1Phase.Maximum Then
            SetValue(nudLoop1Phase, nudLoop1Phase.Maximum)
        Else
            SetValue(nudLoop1Phase, loop1PhaseCount)
        End If

        If loop2PhaseCount > nudLoop2Phase.Maximum Then
            SetValue(nudLoop2Phase, nudLoop2Phase.Maximum)
        Else
            SetValue(nudLoop2Phase, loop2PhaseCount)
        End If

        'Load i2c Address
        SetValue(nudI2cAddress, GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.I2C_DEVICE_ADDR))

        ' Both loop controls load from the single PMB_DEVICE_ADDR register, and their ValueChanged
        ' handlers keep them mirrored after that.
        SetValue(nudLoop1PMBus, GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.PMB_DEVICE_ADDR))
        SetValue(nudLoop2PMBus, GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.PMB_DEVICE_ADDR))

        ' The integer register value converts implicitly to Boolean, so any nonzero value checks
        ' the box.
        chkI2CResistorOffset.Checked = GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.I2C_USE_ADDR_OFFSET)

        'Load Fsw
        Dim l0Fsw As String = Int2Bin(GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L0_CMD_FREQUENCY_SWITCH), 16)
        Dim l1Fsw As String = Int2Bin(GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L1_CMD_FREQUENCY_SWITCH), 16)

        ' The 16-character binary string splits into a 5-bit exponent (characters 0–4) and an
        ' 11-bit mantissa (characters 5–15). Example: word 0x0AEE is 00001 then 01011101110, which
        ' is exponent 1 and mantissa 750, giving 750 × 2 = 1500 kHz.
        Dim l0FswMantissa As Integer = Bin2Int(l0Fsw.Substring(5), False)
        Dim l1FswMantissa As Integer = Bin2Int(l1Fsw.Substring(5), False)

        Dim l0FswExponent As Integer = Bin2Int(l0Fsw.Substring(0, 5), True)
        Dim l1FswExponent As Integer = Bin2Int(l1Fsw.Substring(0, 5), True)

        ' The ^ operator yields a Double, which is rounded when it is converted to Integer, so a
        ' negative exponent gives a rounded kHz value.
        Dim l0Fsw_khz As Integer = l0FswMantissa * 2 ^ l0FswExponent
        Dim l1Fsw_khz As Integer = l1FswMantissa * 2 ^ l1FswExponent

        ' Register values outside 200–2000 kHz are clamped before display, so a zero register
        ' shows 200 kHz.
        If l0Fsw_khz < 200 Then
            l0Fsw_khz = 200
        ElseIf l0Fsw_khz > 2000 Then
            l0Fsw_khz = 2000
        End If
        SetValue(nudLoop1Fsw, l0Fsw_khz)

        If l1Fsw_khz < 200 Then
            l1Fsw_khz = 200
        ElseIf l1Fsw_khz > 2000 Then
            l1Fsw_khz = 2000
        End If
        SetValue(nudLoop2Fsw, l1Fsw_khz)


        'Load Vboot
        Select Case Device(SelectedDeviceIndex).DeviceMode
            Case "PMBus/AVS"
                ' Only this mode picks the Vboot register by each loop's VoutControlMode. If that
                ' mode is neither string, the loop's control keeps its designer value.
                If Device(SelectedDeviceIndex).LoopNumber(0).VoutControlMode = "PMBus" Then
                    ' The designer Maximum of 255 is too small for these 16-bit registers, so it
                    ' is raised before the value is set. In LANLETRA and NVIDIA modes the limit stays
                    ' at 255.
                    nudLoop1Vboot.Maximum = 65535
                    SetValue(nudLoop1Vboot, GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L0_CMD_VOUT_COMMAND))
                ElseIf Device(SelectedDeviceIndex).LoopNumber(0).VoutControlMode = "AVS" Then
                    nudLoop1Vboot.Maximum = 65535
                    SetValue(nudLoop1Vboot, GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L0_AVS_VOUT_VOLTAGE))
                End If

                If Device(SelectedDeviceIndex).LoopNumber(1).VoutControlMode = "PMBus" Then
                    nudLoop2Vboot.Maximum = 65535
                    SetValue(nudLoop2Vboot, GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L1_CMD_VOUT_COMMAND))
                ElseIf Device(SelectedDeviceIndex).LoopNumber(1).VoutControlMode = "AVS" Then
                    nudLoop2Vboot.Maximum = 65535
                    SetValue(nudLoop2Vboot, GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L1_AVS_VOUT_VOLTAGE))
                End If
                grpLANLETRAVboot.Visible = False

            Case "LANLETRA"
                ' LANLETRA and the last mode both load the raw VBOOT codes. They differ only in
                ' whether the pin-table group is shown and in how the label decodes the code.
                SetValue(nudLoop1Vboot, GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L0_VBOOT))
                SetValue(nudLoop2Vboot, GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L1_VBOOT))
                grpLANLETRAVboot.Visible = True

            Case "NVIDIA"
                SetValue(nudLoop1Vboot, GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L0_VBOOT))
                SetValue(nudLoop2Vboot, GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L1_VBOOT))
                grpLANLETRAVboot.Visible = False

        End Select

        'Load Resolution
        Select Case GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.NVIDIA_VID_RESOLUTION)
            Case 0 ' 5mV
                nvidiaVIDResolution = 0.005
            Case 1 '10mV
                nvidiaVIDResolution = 0.01
        End Select

        'display loop1 vboot voltage
        Select Case Device(SelectedDeviceIndex).DeviceMode
            ' The labels are rebuilt here, after nvidiaVIDResolution is set, because any
            ' ValueChanged that fired while the Vboot values were set above ran before the
            ' resolution was known.
            Case "PMBus/AVS"
                Select Case Device(SelectedDeviceIndex).LoopNumber(0).VoutControlMode
                    Case "PMBus"
                        ' The raw code is scaled by 2 to the power of the loop's exponent. For
                        ' example, if the exponent reads as -9, code 461 shows 0.9004 V.
                        lblLoop1Vboot.Text = Format(Convert.ToDouble(nudLoop1Vboot.Value) * (2 ^ loop1VoutExponent), "0.0000") & " V"
                    Case "AVS"
                        ' AVS codes are millivolts, so 850 shows 0.850 V.
                        lblLoop1Vboot.Text = Format(nudLoop1Vboot.Value / 1000, "0.000") & " V"
                End Select
            Case "LANLETRA"
                Dim regval As Integer = Convert.ToInt32(nudLoop1Vboot.Value)
                ' Codes below 128 select the SVC/SVD pin table shown in grpLANLETRAVboot. For 128 and
                ' up, example 200: (200 - 128) * 2 = 144, then (248 - 144) * 6.25 mV = 0.650 V.
                If regval < 128 Then
                    lblLoop1Vboot.Text = "Use Table"
                Else
                    regval -= 128 'remove preceding 1
                    regval *= 2
                    If regval > 247 Then
                        ' The doubled offset exceeds 247 from code 252 up, since (252 − 128) × 2 =
                        ' 248. That makes 251 the lowest voltage, 0.0125 V, and codes 252–255 show
                        ' Off.
                        lblLoop1Vboot.Text = "Off"
                    Else
                        lblLoop1Vboot.Text = Format((248 - regval) * 0.00625, "0.000") & " V"
                    End If
                End If
            Case "NVIDIA"
                ' Code 0 means off. Any other code is multiplied by the resolution, so 80 at 10 mV
                ' shows 0.800 V.
                If nudLoop1Vboot.Value = 0 Then
                    lblLoop1Vboot.Text = "Off"
                Else
                    lblLoop1Vboot.Text = Format(Convert.ToSingle(nudLoop1Vboot.Value) * nvidiaVIDResolution, "0.000") & " V"
                End If
        End Select

        'display loop2 vboot voltage
        Select Case Device(SelectedDeviceIndex).DeviceMode
            Case "PMBus/AVS"
                Select Case Device(SelectedDeviceIndex).LoopNumber(1).VoutControlMode
                    Case "PMBus"
                        ' Same decode as loop 1, using loop2VoutExponent read from
                        ' L1_CMD_VOUT_MODE.
                        lblLoop2Vboot.Text = Format(Convert.ToDouble(nudLoop2Vboot.Value) * (2 ^ loop2VoutExponent), "0.0000") & " V"
                    Case "AVS"
                        lblLoop2Vboot.Text = Format(nudLoop2Vboot.Value / 1000, "0.000") & " V"
                End Select
            Case "LANLETRA"
                Dim regval As Integer = Convert.ToInt32(nudLoop2Vboot.Value)
                If regval < 128 Then
                    lblLoop2Vboot.Text = "Use Table"
                Else
                    regval -= 128
                    regval *= 2
                    If regval > 247 Then
                        lblLoop2Vboot.Text = "Off"
                    Else
                        lblLoop2Vboot.Text = Format((248 - regval) * 0.00625, "0.000") & " V"
                    End If
                End If
            Case "NVIDIA"
                If nudLoop2Vboot.Value = 0 Then
                    lblLoop2Vboot.Text = "Off"
                Else
                    lblLoop2Vboot.Text = Format(Convert.ToSingle(nudLoop2Vboot.Value) * nvidiaVIDResolution, "0.000") & " V"
                End If
        End Select

    End Sub

    Private Sub btnApply_Click(sender As Object, e As EventArgs) Handles btnApply.Click
        ' SaveSettings must run first so the register values hold the control values before
        ' UpdateRegister writes to the device.
        SaveSettings()
        UpdateRegister()
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        SaveSettings()
        UpdateRegister()
        ' Close runs only after both steps, so OK leaves the form once the write has finished and
        ' the status text is set.
        Close()
    End Sub

    ''' <summary>
    ''' Encodes the form's controls into Device(SelectedDeviceIndex) and the register values through
    ''' UpdateWordRegisterValue, in this order: phases, switching frequency, Vboot, then PMBus
    ''' address.
    ''' </summary>
    Private Sub SaveSettings()

        'save loop phase count
        Device(SelectedDeviceIndex).LoopNumber(0).NumberOfPhases = nudLoop1Phase.Value
        Device(SelectedDeviceIndex).LoopNumber(1).NumberOfPhases = nudLoop2Phase.Value

        ' DISABLE_OUTPUT gets 3 when both loops have 0 phases, 1 when only loop 1 does, 2 when
        ' only loop 2 does, and 0 otherwise. A loop with 0 phases keeps its old PHASE_ACTIVE_MAX
        ' value.
        If nudLoop1Phase.Value = 0 Or nudLoop2Phase.Value = 0 Then
            If nudLoop1Phase.Value = 0 And nudLoop2Phase.Value = 0 Then
                UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.DISABLE_OUTPUT, 3)
            ElseIf nudLoop1Phase.Value = 0 Then
                UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.DISABLE_OUTPUT, 1)
                UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.LOOP_2_PHASE_ACTIVE_MAX, nudLoop2Phase.Value)
            ElseIf nudLoop2Phase.Value = 0 Then
                UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.DISABLE_OUTPUT, 2)
                UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.LOOP_1_PHASE_ACTIVE_MAX, nudLoop1Phase.Value)
            End If
        Else
            UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.DISABLE_OUTPUT, 0)
            UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.LOOP_1_PHASE_ACTIVE_MAX, nudLoop1Phase.Value)
            UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.LOOP_2_PHASE_ACTIVE_MAX, nudLoop2Phase.Value)
        End If

        'Save Fsw loop 1
        Dim l0FswMantissaExponent As Byte()
        Dim l0FswExponent As Byte
        Dim l0FswMantissa As Byte
        ' Above 1023 kHz the word uses exponent 1 and mantissa value \ 2. The high byte is 8
        ' (exponent bits 00001) plus the mantissa's top bits, value \ 512. Example: 1500 gives
        ' high byte 10 and low byte 750 Mod 256 = 238, so the word is 0x0AEE, which decodes to 750
        ' × 2. An odd value such as 1501 is also stored as 750, so it reads back as 1500.
        If nudLoop1Fsw.Value > 1023 Then
            l0FswExponent = 8 + (nudLoop1Fsw.Value \ 512)
            l0FswMantissa = (nudLoop1Fsw.Value \ 2) Mod 256
        Else
            ' At or below 1023 kHz the word is the frequency itself with exponent 0. For example,
            ' 800 gives high byte 3 and low byte 32, so the word is 0x0320.
            l0FswExponent = (nudLoop1Fsw.Value \ 256)
            l0FswMantissa = nudLoop1Fsw.Value Mod 256
        End If
        l0FswMantissaExponent = {l0FswMantissa, l0FswExponent}

        ' The exponent byte becomes the high hex pair and the mantissa the low pair, so the stored
        ' word equals high byte × 256 + low byte.
        Dim l0FswBin As String = Hex2Bin(Hex(l0FswMantissaExponent(1)).PadLeft(2, "0"c) & Hex(l0FswMantissaExponent(0)).PadLeft(2, "0"c), -1)
        UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L0_CMD_FREQUENCY_SWITCH, Bin2Int(l0FswBin, False))

        'Save Fsw loop 2
        Dim l1FswMantissaExponent As Byte()
        Dim l1FswExponent As Byte
        Dim l1FswMantissa As Byte
        ' Same encoding as loop 1.
        If nudLoop2Fsw.Value > 1023 Then
            l1FswExponent = 8 + (nudLoop2Fsw.Value \ 512)
            l1FswMantissa = (nudLoop2Fsw.Value \ 2) Mod 256
        Else
            l1FswExponent = (nudLoop2Fsw.Value \ 256)
            l1FswMantissa = nudLoop2Fsw.Value Mod 256
        End If
        l1FswMantissaExponent = {l1FswMantissa, l1FswExponent}

        Dim l1FswBin As String = Hex2Bin(Hex(l1FswMantissaExponent(1)).PadLeft(2, "0"c) & Hex(l1FswMantissaExponent(0)).PadLeft(2, "0"c), -1)
        UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L1_CMD_FREQUENCY_SWITCH, Bin2Int(l1FswBin, False))

        'Save Vboot
        Select Case Device(SelectedDeviceIndex).DeviceMode
            Case "PMBus/AVS"
                ' Only the register that matches each loop's VoutControlMode is written, the same
                ' one Load read from.
                If Device(SelectedDeviceIndex).LoopNumber(0).VoutControlMode = "PMBus" Then
                    UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L0_CMD_VOUT_COMMAND, Convert.ToInt32(nudLoop1Vboot.Value))
                ElseIf Device(SelectedDeviceIndex).LoopNumber(0).VoutControlMode = "AVS" Then
                    UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L0_AVS_VOUT_VOLTAGE, Convert.ToInt32(nudLoop1Vboot.Value))
                End If
                If Device(SelectedDeviceIndex).LoopNumber(1).VoutControlMode = "PMBus" Then
                    UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L1_CMD_VOUT_COMMAND, Convert.ToInt32(nudLoop2Vboot.Value))
                ElseIf Device(SelectedDeviceIndex).LoopNumber(1).VoutControlMode = "AVS" Then
                    UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L1_AVS_VOUT_VOLTAGE, Convert.ToInt32(nudLoop2Vboot.Value))
                End If

            Case "LANLETRA"
                UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L0_VBOOT, Convert.ToInt32(nudLoop1Vboot.Value))
                UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L1_VBOOT, Convert.ToInt32(nudLoop2Vboot.Value))
            Case "NVIDIA"
                UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L0_VBOOT, Convert.ToInt32(nudLoop1Vboot.Value))
                UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L1_VBOOT, Convert.ToInt32(nudLoop2Vboot.Value))

        End Select
        ' Only loop 1's PMBus control is saved. The ValueChanged handlers keep loop 2's control
        ' equal to it, and both loops share PMB_DEVICE_ADDR.
        UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.PMB_DEVICE_ADDR, Convert.ToInt32(nudLoop1PMBus.Value))
    End Sub

    Private Sub UpdateRegister()
        Dim ret As Integer
        Dim isI2CAddressDifferent As Byte = 0

        ' The Orange back colour of this form's tssMessage acts as a busy flag. A click while it
        ' is Orange skips the whole write, and White is restored at the end.
        If tssMessage.BackColor <> Color.Orange Then
            tssMessage.BackColor = Color.Orange

            ' The lock register is cleared and written ahead of the offset and device-address
            ' registers that follow.
            UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.I2C_PMB_ADDR_LOCK, 0)
            ret = pmbWriteRegister(SugarloafR1RegisterList.SugarloafR1.I2C_PMB_ADDR_LOCK.Address)

            UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.I2C_USE_ADDR_OFFSET, Bln2Int(chkI2CResistorOffset.Checked))
            ret += pmbWriteRegister(SugarloafR1RegisterList.SugarloafR1.I2C_USE_ADDR_OFFSET.Address)

            ' This reads back the value just stored from the checkbox. LATCHED_PROG is added to
            ' the addresses only when the offset is enabled. For example, I2C address 64 with
            ' LATCHED_PROG 2 gives a stored i2cAddress of 66.
            If GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.I2C_USE_ADDR_OFFSET) = 1 Then
                isI2CAddressDifferent = GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.LATCHED_PROG)
            End If

            UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.I2C_DEVICE_ADDR, Convert.ToInt32(nudI2cAddress.Value))
            ret += pmbWriteRegister(SugarloafR1RegisterList.SugarloafR1.I2C_DEVICE_ADDR.Address)

            Device(SelectedDeviceIndex).i2cAddress = nudI2cAddress.Value + isI2CAddressDifferent

            Device(SelectedDeviceIndex).LoopNumber(0).PMBusAddress = nudLoop1PMBus.Value + isI2CAddressDifferent
            Device(SelectedDeviceIndex).LoopNumber(1).PMBusAddress = nudLoop2PMBus.Value + isI2CAddressDifferent

            ' The status shown on MainForm comes from this call's result: 0 means success, -1
            ' points to the USB link, and any other value points to the device or its address.
            ret = i2cWriteSugarloafR1Device()

            If ret = 0 Then
                MainForm.tssMessage.Text = "Ready"
                MainForm.tssMessage.ForeColor = Color.Black
            ElseIf ret = -1 Then
                MainForm.tssMessage.Text = "Check USB cable connections"
                MainForm.tssMessage.ForeColor = Color.Red
            Else
                MainForm.tssMessage.Text = "Check device 3.3V and i2c connection/address"
                MainForm.tssMessage.ForeColor = Color.Red
            End If

            tssMessage.BackColor = Color.White
        End If

        ' This runs after every Apply, even when the busy flag skipped the write. It is the same
        ' call Load makes before reading phase counts.
        UpdatePhaseCount(SelectedDeviceIndex)

    End Sub

    ''' <summary>
    ''' A zero address shows the loop's Off label. The value is then copied to loop 2's control,
    ''' whose handler copies it back. NumericUpDown raises ValueChanged only on a change, so the
    ''' exchange stops once both controls match.
    ''' </summary>
    Private Sub nudLoop1PMBus_ValueChanged(sender As Object, e As EventArgs) Handles nudLoop1PMBus.ValueChanged
        If nudLoop1PMBus.Value = 0 Then
            lblLoop1Off.Visible = True
        Else
            lblLoop1Off.Visible = False
        End If

        SetValue(nudLoop2PMBus, nudLoop1PMBus.Value)

    End Sub

    Private Sub nudLoop2PMBus_ValueChanged(sender As Object, e As EventArgs) Handles nudLoop2PMBus.ValueChanged
        If nudLoop2PMBus.Value = 0 Then
            lblLoop2Off.Visible = True
        Else
            lblLoop2Off.Visible = False
        End If

        SetValue(nudLoop1PMBus, nudLoop2PMBus.Value)

    End Sub

    ''' <summary>
    ''' Recomputes loop 1's label with the same decode Load uses, so the shown voltage follows each
    ''' edit.
    ''' </summary>
    Private Sub nudLoop1Vboot_ValueChanged(sender As Object, e As EventArgs) Handles nudLoop1Vboot.ValueChanged
        Select Case Device(SelectedDeviceIndex).DeviceMode
            Case "PMBus/AVS"
                Select Case Device(SelectedDeviceIndex).LoopNumber(0).VoutControlMode
                    Case "PMBus"
                        lblLoop1Vboot.Text = Format(Convert.ToDouble(nudLoop1Vboot.Value) * (2 ^ loop1VoutExponent), "0.0000") & " V"
                    Case "AVS"
                        lblLoop1Vboot.Text = Format(nudLoop1Vboot.Value / 1000, "0.000") & " V"
                End Select
            Case "LANLETRA"
                Dim regval As Integer = Convert.ToInt32(nudLoop1Vboot.Value)
                If regval < 128 Then
                    lblLoop1Vboot.Text = "Use Table"
                Else
                    regval -= 128
                    regval *= 2
                    If regval > 247 Then
                        lblLoop1Vboot.Text = "Off"
                    Else
                        lblLoop1Vboot.Text = Format((248 - regval) * 0.00625, "0.000") & " V"
                    End If
                End If
            Case "NVIDIA"
                If nudLoop1Vboot.Value = 0 Then
                    lblLoop1Vboot.Text = "Off"
                Else
                    lblLoop1Vboot.Text = Format(Convert.ToSingle(nudLoop1Vboot.Value) * nvidiaVIDResolution, "0.000") & " V"
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Loop 2 counterpart of the handler above.
    ''' </summary>
    Private Sub nudLoop2Vboot_ValueChanged(sender As Object, e As EventArgs) Handles nudLoop2Vboot.ValueChanged
        Select Case Device(SelectedDeviceIndex).DeviceMode
            Case "PMBus/AVS"
                Select Case Device(SelectedDeviceIndex).LoopNumber(1).VoutControlMode
                    Case "PMBus"
                        lblLoop2Vboot.Text = Format(Convert.ToDouble(nudLoop2Vboot.Value) * (2 ^ loop2VoutExponent), "0.0000") & " V"
                    Case "AVS"
                        lblLoop2Vboot.Text = Format(nudLoop2Vboot.Value / 1000, "0.000") & " V"
                End Select
            Case "LANLETRA"
                Dim regval As Integer = Convert.ToInt32(nudLoop2Vboot.Value)
                If regval < 128 Then
                    lblLoop2Vboot.Text = "Use Table"
                Else
                    regval -= 128
                    regval *= 2
                    If regval > 247 Then
                        lblLoop2Vboot.Text = "Off"
                    Else
                        lblLoop2Vboot.Text = Format((248 - regval) * 0.00625, "0.000") & " V"
                    End If
                End If
            Case "NVIDIA"
                If nudLoop2Vboot.Value = 0 Then
                    lblLoop2Vboot.Text = "Off"
                Else
                    lblLoop2Vboot.Text = Format(Convert.ToSingle(nudLoop2Vboot.Value) * nvidiaVIDResolution, "0.000") & " V"
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Closes without calling SaveSettings or UpdateRegister, so the edits are discarded.
    ''' </summary>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Close()
    End Sub

    Private Sub nudLoop1Phase_ValueChanged(sender As Object, e As EventArgs) Handles nudLoop1Phase.ValueChanged
        ' The two loops share at most 16 phases. For example, raising loop 1 to 10 while loop 2 is
        ' at 8 sets loop 2 to 6. Label3 is loop 1's unit label and shows Disable at 0.
        If nudLoop1Phase.Value + nudLoop2Phase.Value > 16 Then
            SetValue(nudLoop2Phase, 16 - nudLoop1Phase.Value)
        End If

        If nudLoop1Phase.Value = 0 Then
            Label3.Text = "Disable"
        Else
            Label3.Text = "Φ"
        End If

    End Sub

    Private Sub nudLoop2Phase_ValueChanged(sender As Object, e As EventArgs) Handles nudLoop2Phase.ValueChanged

        ' Mirror of the loop 1 rule. Label2 is loop 2's unit label.
        If nudLoop1Phase.Value + nudLoop2Phase.Value > 16 Then
            SetValue(nudLoop1Phase, 16 - nudLoop2Phase.Value)
        End If

        If nudLoop2Phase.Value = 0 Then
            Label2.Text = "Disable"
        Else
            Label2.Text = "Φ"
        End If
    End Sub

    Private Sub btnHelp_Click(sender As Object, e As EventArgs) Handles btnHelp.Click
        Try
            ' The path is relative to the process working directory. If opening it throws, as when
            ' the file is absent, a message box is shown instead.
            Process.Start(".\Help\Sugarloaf\DesignTools\HF_DT_SystemSettings.pdf")
        Catch ex As Exception
            MsgBox("Help file is missing")
        End Try
    End Sub
End Class
