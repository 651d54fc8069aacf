''' <summary>
''' Shows and edits a device's two-loop system settings: phases per loop, I2C and PMBus addresses,
''' switching frequency and boot voltage. The Load handler reads word register values into the
''' controls and converts the raw codes to volts for display. The Apply and OK buttons call
''' SaveSettings, which stores the control values back into the register words, and then
''' UpdateRegister, which writes the address registers and the device and reports the result on the
''' main form's status text. The ValueChanged handlers keep the two PMBus address boxes equal, keep
''' the two phase counts summing to at most 16, and refresh the voltage labels.
''' </summary>
Public Class RangeleySystemSettings

    ''' <summary>
    ''' Field initializers run when the form is built, before Load, so these signed exponents come
    ''' from the VOUT_MODE words as they stood then. A PMBus Vboot is shown as its raw value times 2
    ''' to this power: with an exponent of -9, a raw 512 shows 1.0000 V.
    ''' </summary>
    Dim loop1VoutExponent As Integer = Bin2Int(Int2Bin(GetWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L0_CMD_VOUT_MODE), 5), True)
    Dim loop2VoutExponent As Integer = Bin2Int(Int2Bin(GetWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L1_CMD_VOUT_MODE), 5), True)
    ''' <summary>
    ''' Volts per NVIDIA VID step. Load sets it from NVIDIA_VID_RESOLUTION, and register values
    ''' other than 0 or 1 leave it at its default of 0.
    ''' </summary>
    Dim nvidiaVIDResolution As Single
    ''' <summary>
    ''' Set to True by SaveSettings when either loop's new phase count is above the count stored on
    ''' the device. Nothing in this form resets it.
    ''' </summary>
    Dim bIsNumofPhasesChanged As Boolean = False
    Dim powSavingForm As RangeleyPowerSaving

    ''' <summary>
    ''' Control values are set in a fixed order: phases, addresses, frequency, then Vboot. The
    ''' voltage labels are built only after nvidiaVIDResolution is known.
    ''' </summary>
    Private Sub SystemSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Set form title
        Me.Text = Device(SelectedDeviceIndex).PartNumber.ToString & " System Settings"
        'Update phase value
        UpdatePhaseCount(SelectedDeviceIndex)

        Dim tempLoop1Fsw, tempLoop2Fsw As Integer
        Dim temploop1Phase As Integer = Device(SelectedDeviceIndex).LoopNumber(0).NumberOfPhases
        Dim temploop2Phase As Integer = Device(SelectedDeviceIndex).LoopNumber(1).NumberOfPhases

        ' Either loop may load as 0, which its handler displays as "Disable".
        If temploop1Phase > nudLoop1Phase.Maximum Then
            ' A stored count above the control's Maximum is clamped to that maximum. The phase
            ' ValueChanged handlers then keep the sum of both loops at 16 or below.
            SetValue(nudLoop1Phase, nudLoop1Phase.Maximum)
        Else
            SetValue(nudLoop1Phase, temploop1Phase)
        End If

        If temploop2Phase > nudLoop2Phase.Maximum Then
            SetValue(nudLoop2Phase, nudLoop2Phase.Maximum)
        Else
            SetValue(nudLoop2Phase, temploop2Phase)
        End If

        'Address
        SetValue(nudI2cAddress, GetWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.I2C_DEVICE_ADDR))
        ' Both loops share one PMB_DEVICE_ADDR register, so both boxes show the same address.
        SetValue(nudLoop1PMBus, GetWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.PMB_DEVICE_ADDR))
        SetValue(nudLoop2PMBus, GetWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.PMB_DEVICE_ADDR))
        ' CBool makes any nonzero register value check the box.
        chkI2CResistorOffset.Checked = CBool(GetWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.I2C_USE_ADDR_OFFSET))

        'Switching Freq
        Dim tempHex As String = Int2Bin(GetWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L0_CMD_FREQUENCY_SWITCH), 16)
        Dim tempHex2 As String = Int2Bin(GetWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L1_CMD_FREQUENCY_SWITCH), 16)

        ' The frequency word is read as a 16-character bit string. The top 5 bits are a signed
        ' exponent and the low 11 bits an unsigned mantissa. For example, 0x0AEE splits into
        ' exponent 1 and mantissa 750, giving 1500.
        Dim LSbyte1 As Integer = Bin2Int(tempHex.Substring(5), False)
        Dim LSbyte2 As Integer = Bin2Int(tempHex2.Substring(5), False)
        Dim Nexp1 As Integer = Bin2Int(tempHex.Substring(0, 5), True)
        Dim Nexp2 As Integer = Bin2Int(tempHex2.Substring(0, 5), True)
        ' The power of two yields a Double, and storing it in an Integer rounds it. A negative
        ' exponent can therefore produce a fractional value that is rounded.
        tempLoop1Fsw = LSbyte1 * 2 ^ Nexp1
        tempLoop2Fsw = LSbyte2 * 2 ^ Nexp2

        'Lower limit is 200KHz, Upper limit is 2000KHz
        If tempLoop1Fsw < 200 Then
            tempLoop1Fsw = 200
        ElseIf tempLoop1Fsw > 2000 Then
            tempLoop1Fsw = 2000
        End If
        SetValue(nudLoop1Fsw, tempLoop1Fsw)

        If tempLoop2Fsw < 200 Then
            tempLoop2Fsw = 200
        ElseIf tempLoop2Fsw > 2000 Then
            tempLoop2Fsw = 2000
        End If
        SetValue(nudLoop2Fsw, tempLoop2Fsw)

        'Vboot
        Select Case Device(SelectedDeviceIndex).DeviceMode

            Case "PMBus/AVS"
                If Device(SelectedDeviceIndex).LoopNumber(0).VoutControlMode = "PMBus" Then
                    ' The designer limit of 255 is raised to the full 16-bit word before the value
                    ' is set. LANLETRA and NVIDIA codes keep the 255 limit.
                    nudLoop1Vboot.Maximum = 65535
                    SetValue(nudLoop1Vboot, GetWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L0_CMD_VOUT_COMMAND))
                ElseIf Device(SelectedDeviceIndex).LoopNumber(0).VoutControlMode = "AVS" Then
                    nudLoop1Vboot.Maximum = 65535
                    SetValue(nudLoop1Vboot, GetWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L0_AVS_VOUT_VOLTAGE))
                End If

                If Device(SelectedDeviceIndex).LoopNumber(1).VoutControlMode = "PMBus" Then
                    nudLoop2Vboot.Maximum = 65535
                    SetValue(nudLoop2Vboot, GetWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L1_CMD_VOUT_COMMAND))
                ElseIf Device(SelectedDeviceIndex).LoopNumber(1).VoutControlMode = "AVS" Then
                    nudLoop2Vboot.Maximum = 65535
                    SetValue(nudLoop2Vboot, GetWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L1_AVS_VOUT_VOLTAGE))
                End If

                ' The SVC/SVD pin table is only shown in LANLETRA mode.
                grpLANLETRAVboot.Visible = False

            Case "LANLETRA"
                ' In LANLETRA and NVIDIA modes the raw VBOOT code is used, and the designer
                ' Maximum still applies.
                SetValue(nudLoop1Vboot, GetWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L0_VBOOT))
                SetValue(nudLoop2Vboot, GetWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L1_VBOOT))
                grpLANLETRAVboot.Visible = True

            Case "NVIDIA"
                SetValue(nudLoop1Vboot, GetWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L0_VBOOT))
                SetValue(nudLoop2Vboot, GetWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L1_VBOOT))
                grpLANLETRAVboot.Visible = False

        End Select

        ' Maps the resolution register to volts per VID step: 0 gives 5 mV and 1 gives 10 mV.
        Select Case GetWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.NVIDIA_VID_RESOLUTION)
            Case 0 : nvidiaVIDResolution = 0.005
            Case 1 : nvidiaVIDResolution = 0.01
        End Select

        ' The Vboot values were set above while nvidiaVIDResolution was still 0, so the labels are
        ' rebuilt here with the final resolution. This uses the same formulas as the Vboot
        ' ValueChanged handlers.
        Select Case Device(SelectedDeviceIndex).DeviceMode
            Case "PMBus/AVS"
                Select Case Device(SelectedDeviceIndex).LoopNumber(0).VoutControlMode
                    Case "PMBus"
                        lblLoop1Vboot.Text = Format((nudLoop1Vboot.Value * (2 ^ loop1VoutExponent)), "0.0000") & " V"
                    Case "AVS"
                        ' AVS values are divided by 1000, so a raw 850 shows 0.850 V.
                        lblLoop1Vboot.Text = Format(CDec(nudLoop1Vboot.Value / 1000), "0.000") & " V"
                End Select
            Case "LANLETRA"
                Dim tempvoltage As Integer = CInt(nudLoop1Vboot.Value)
                ' Codes below 128 defer to the pin table. Higher codes give (248 - 2 × (code -
                ' 128)) × 6.25 mV, so 128 shows 1.550 V and 200 shows 0.650 V.
                If tempvoltage < 128 Then
                    lblLoop1Vboot.Text = "Use Table"
                Else
                    tempvoltage -= 128
                    tempvoltage *= 2

                    ' Raw codes 252 to 255 show "Off".
                    If tempvoltage > 247 Then
                        lblLoop1Vboot.Text = "Off"
                    Else
                        lblLoop1Vboot.Text = Format(((248 - tempvoltage) * 0.00625), "0.000") & " V"
                    End If
                End If
            Case "NVIDIA"
                If nudLoop1Vboot.Value = 0 Then
                    lblLoop1Vboot.Text = "Off"
                Else
                    ' With a resolution of 0.01, a raw 100 shows 1.000 V.
                    lblLoop1Vboot.Text = Format(CSng(nudLoop1Vboot.Value) * nvidiaVIDResolution, "0.000") & " V"
                End If
        End Select

        ' Applies the same decoding to loop 2, using its own control mode and exponent.
        Select Case Device(SelectedDeviceIndex).DeviceMode
            Case "PMBus/AVS"
                Select Case Device(SelectedDeviceIndex).LoopNumber(1).VoutControlMode
                    Case "PMBus"
                        lblLoop2Vboot.Text = Format((nudLoop2Vboot.Value * (2 ^ loop2VoutExponent)), "0.0000") & " V"
                    Case "AVS"
                        lblLoop2Vboot.Text = Format(CDec(nudLoop2Vboot.Value / 1000), "0.000") & " V"
                End Select
            Case "LANLETRA"
                Dim tempvoltage As Integer = CInt(nudLoop2Vboot.Value)
                If tempvoltage < 128 Then
                    lblLoop2Vboot.Text = "Use Table"
                Else
                    tempvoltage -= 128
                    tempvoltage *= 2

                    If tempvoltage > 247 Then
                        lblLoop2Vboot.Text = "Off"
                    Else
                        lblLoop2Vboot.Text = Format(((248 - tempvoltage) * 0.00625), "0.000") & " V"
                    End If
                End If
            Case "NVIDIA"
                If nudLoop2Vboot.Value = 0 Then
                    lblLoop2Vboot.Text = "Off"
                Else
                    lblLoop2Vboot.Text = Format(CSng(nudLoop2Vboot.Value) * nvidiaVIDResolution, "0.000") & " V"
                End If
        End Select

    End Sub

    ''' <summary>
    ''' SaveSettings must run before UpdateRegister so that the register values written to the
    ''' device match the form.
    ''' </summary>
    Private Sub btnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApply.Click

        SaveSettings()
        'Save all settings to Register

        UpdateRegister()
    End Sub

    ''' <summary>
    ''' Applies in the same order as Apply and then closes, whatever status UpdateRegister reported.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        SaveSettings()
        'Save all settings to Register

        UpdateRegister()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Stores the form values into the device object and the register words. It does no bus
    ''' transfer itself; UpdateRegister sends them.
    ''' </summary>
    Private Sub SaveSettings()

        ' Only an increase counts. Reducing a count, or leaving it the same, does not set the
        ' flag.
        If Device(SelectedDeviceIndex).LoopNumber(0).NumberOfPhases < nudLoop1Phase.Value Or _
           Device(SelectedDeviceIndex).LoopNumber(1).NumberOfPhases < nudLoop2Phase.Value Then

            bIsNumofPhasesChanged = True
        End If

        'Check Phase setting
        Device(SelectedDeviceIndex).LoopNumber(0).NumberOfPhases = nudLoop1Phase.Value
        Device(SelectedDeviceIndex).LoopNumber(1).NumberOfPhases = nudLoop2Phase.Value

        ' DISABLE_OUTPUT uses bit 0 for loop 1 and bit 1 for loop 2, so 3 disables both loops. A
        ' disabled loop's PHASE_ACTIVE_MAX register is left as it was.
        Select Case True

            Case nudLoop1Phase.Value = 0 Or nudLoop2Phase.Value = 0
                If nudLoop1Phase.Value = 0 And nudLoop2Phase.Value = 0 Then
                    UpdateWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.DISABLE_OUTPUT, 3)
                ElseIf nudLoop1Phase.Value = 0 Then
                    UpdateWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.DISABLE_OUTPUT, 1)
                    UpdateWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.LOOP_2_PHASE_ACTIVE_MAX, nudLoop2Phase.Value)
                ElseIf nudLoop2Phase.Value = 0 Then
                    UpdateWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.DISABLE_OUTPUT, 2)
                    UpdateWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.LOOP_1_PHASE_ACTIVE_MAX, nudLoop1Phase.Value)
                End If
            Case Else
                UpdateWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.DISABLE_OUTPUT, 0)
                UpdateWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.LOOP_1_PHASE_ACTIVE_MAX, nudLoop1Phase.Value)
                UpdateWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.LOOP_2_PHASE_ACTIVE_MAX, nudLoop2Phase.Value)

        End Select

        'Loop 1 Fsw
        'Temp 2 bytes for calculation
        Dim temp2bytes(1) As Byte
        Dim LSbyte1, Nexp1 As Byte

        ' Re-encodes the frequency into the word layout that Load decodes. Above 1023, the
        ' exponent is 1 (the 8 in the high byte) and the mantissa is half the frequency. For 1500:
        ' high byte 8 + 2 = 10 and low byte 750 Mod 256 = 238, giving 0x0AEE. An odd value loses
        ' its low bit, so 1501 stores as 1500.
        If nudLoop1Fsw.Value > 1023 Then
            Nexp1 = CByte((8 + CLng(nudLoop1Fsw.Value) \ 512))
            LSbyte1 = CByte(Fix(nudLoop1Fsw.Value / 2) Mod 256)
        Else
            ' At 1023 and below, the exponent is 0 and the whole value is the mantissa. For 400:
            ' high byte 1 and low byte 144, giving 0x0190.
            Nexp1 = CByte(CLng(nudLoop1Fsw.Value) \ 256)
            LSbyte1 = CByte(nudLoop1Fsw.Value Mod 256)
        End If

        temp2bytes(0) = LSbyte1
        temp2bytes(1) = Nexp1

        ' The high byte is placed first, and each byte is padded to two hex digits so that the bit
        ' string keeps its full 16-bit layout.
        Dim tempResultBin As String = Hex2Bin(Hex(temp2bytes(1)).PadLeft(2, CChar("0")) & Hex(temp2bytes(0)).PadLeft(2, CChar("0")), -1)
        UpdateWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L0_CMD_FREQUENCY_SWITCH, Bin2Int(tempResultBin, False))

        'Loop 2 Fsw

        If nudLoop2Fsw.Value > 1023 Then
            ' Loop 2 reuses the loop 1 byte variables but builds its own array.
            Nexp1 = CByte((8 + CLng(nudLoop2Fsw.Value) \ 512))
            LSbyte1 = CByte(Fix(nudLoop2Fsw.Value / 2) Mod 256)
        Else
            Nexp1 = CByte(CLng(nudLoop2Fsw.Value) \ 256)
            LSbyte1 = CByte(nudLoop2Fsw.Value Mod 256)
        End If

        Dim temp2bytesR2(1) As Byte

        temp2bytesR2(0) = LSbyte1
        temp2bytesR2(1) = Nexp1

        Dim tempResultBinR2 As String = Hex2Bin(Hex(temp2bytesR2(1)).PadLeft(2, CChar("0")) & Hex(temp2bytesR2(0)).PadLeft(2, CChar("0")), -1)
        UpdateWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L1_CMD_FREQUENCY_SWITCH, Bin2Int(tempResultBinR2, False))

        'Vboot

        Select Case Device(SelectedDeviceIndex).DeviceMode
            ' Each mode writes the register that Load read for that mode, so a reopened form shows
            ' the saved value.
            Case "PMBus/AVS"
                If Device(SelectedDeviceIndex).LoopNumber(0).VoutControlMode = "PMBus" Then
                    UpdateWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L0_CMD_VOUT_COMMAND, CInt(nudLoop1Vboot.Value))
                ElseIf Device(SelectedDeviceIndex).LoopNumber(0).VoutControlMode = "AVS" Then
                    UpdateWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L0_AVS_VOUT_VOLTAGE, CInt(nudLoop1Vboot.Value))
                End If

                If Device(SelectedDeviceIndex).LoopNumber(1).VoutControlMode = "PMBus" Then
                    UpdateWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L1_CMD_VOUT_COMMAND, CInt(nudLoop2Vboot.Value))
                ElseIf Device(SelectedDeviceIndex).LoopNumber(1).VoutControlMode = "AVS" Then
                    UpdateWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L1_AVS_VOUT_VOLTAGE, CInt(nudLoop2Vboot.Value))
                End If
            Case "LANLETRA"
                UpdateWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L0_VBOOT, CInt(nudLoop1Vboot.Value))
                UpdateWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L1_VBOOT, CInt(nudLoop2Vboot.Value))
            Case "NVIDIA"
                UpdateWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L0_VBOOT, CInt(nudLoop1Vboot.Value))
                UpdateWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L1_VBOOT, CInt(nudLoop2Vboot.Value))
        End Select

        ' Only the loop 1 box is saved, which is enough because the ValueChanged handlers keep
        ' both boxes equal.
        UpdateWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.PMB_DEVICE_ADDR, nudLoop1PMBus.Value)
    End Sub

    ''' <summary>
    ''' Clears the address lock, writes the address-offset and I2C address registers, and updates
    ''' the device object's cached addresses. It then writes the device and reports the summed
    ''' return codes on the main form.
    ''' </summary>
    Private Sub UpdateRegister()

        Dim ret As Integer
        Dim offset As Byte = 0

        ' An orange status background marks a write in progress, so a second call made before it
        ' turns white skips the whole transfer.
        If tssMessage.BackColor <> Color.Orange Then

            tssMessage.BackColor = Color.Orange

            ' The lock register is cleared and written first, before the address registers are
            ' written.
            UpdateWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.I2C_PMB_ADDR_LOCK, 0)
            ret = pmbWriteRegister(RangeleyRegisterList.Rangeley.I2C_PMB_ADDR_LOCK.Address)

            UpdateWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.I2C_USE_ADDR_OFFSET, Bln2Int(chkI2CResistorOffset.Checked))
            ret += pmbWriteRegister(RangeleyRegisterList.Rangeley.I2C_USE_ADDR_OFFSET.Address)

            ' The offset flag is read back after being set from the checkbox, so it follows the
            ' checkbox's current state.
            If GetWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.I2C_USE_ADDR_OFFSET) = 1 Then
                'Offset is used
                offset = CByte(GetWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.LATCHED_PROG))
            End If

            UpdateWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.I2C_DEVICE_ADDR, nudI2cAddress.Value)
            ret += pmbWriteRegister(RangeleyRegisterList.Rangeley.I2C_DEVICE_ADDR.Address)

            ' The offset is added to each stored address: an address of 0x60 with an offset of 2
            ' gives 0x62 for the I2C and both PMBus addresses.
            Device(SelectedDeviceIndex).i2cAddress = nudI2cAddress.Value + offset
            Device(SelectedDeviceIndex).LoopNumber(0).PMBusAddress = nudLoop1PMBus.Value + offset
            Device(SelectedDeviceIndex).LoopNumber(1).PMBusAddress = nudLoop2PMBus.Value + offset

            ' The summed result decides the status text: 0 means ready, -1 means USB, and anything
            ' else means a device or address problem.
            ret += i2cWriteRangeleyDevice()
            Select Case ret
                Case 0
                    MainForm.tssMessage.Text = "Ready"
                    MainForm.tssMessage.ForeColor = Color.Black
                Case -1
                    MainForm.tssMessage.Text = "Check USB cable connections"
                    MainForm.tssMessage.ForeColor = Color.Red
                Case Else
                    MainForm.tssMessage.Text = "Check device 3.3V and i2c connection/address"
                    MainForm.tssMessage.ForeColor = Color.Red
            End Select
            ' Clears the in-progress marker so that the next Apply or OK performs the write again.
            tssMessage.BackColor = Color.White
        End If

        ' Runs even when the write was skipped.
        UpdatePhaseCount(SelectedDeviceIndex)

    End Sub

    ''' <summary>
    ''' Setting the other box to an equal value triggers its handler once, which sets this box back
    ''' to the same value, so the mirroring stops. An address of 0 shows the Off label.
    ''' </summary>
    Private Sub nudLoop1PMBus_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudLoop1PMBus.ValueChanged
        If nudLoop1PMBus.Value = 0 Then
            lblLoop1Off.Visible = True
        Else
            lblLoop1Off.Visible = False
        End If
        SetValue(nudLoop2PMBus, nudLoop1PMBus.Value)
    End Sub

    Private Sub nudLoop2PMBus_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudLoop2PMBus.ValueChanged
        If nudLoop2PMBus.Value = 0 Then
            lblLoop2Off.Visible = True
        Else
            lblLoop2Off.Visible = False
        End If
        SetValue(nudLoop1PMBus, nudLoop2PMBus.Value)
    End Sub

    ''' <summary>
    ''' Rebuilds the loop 1 label with the same mode-dependent formulas that Load uses.
    ''' </summary>
    Private Sub nudLoop1Vboot_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudLoop1Vboot.ValueChanged
        Select Case Device(SelectedDeviceIndex).DeviceMode
            Case "PMBus/AVS"
                Select Case Device(SelectedDeviceIndex).LoopNumber(0).VoutControlMode
                    Case "PMBus"
                        lblLoop1Vboot.Text = Format((nudLoop1Vboot.Value * (2 ^ loop1VoutExponent)), "0.0000") & " V"
                    Case "AVS"
                        lblLoop1Vboot.Text = Format(CDec(nudLoop1Vboot.Value / 1000), "0.000") & " V"
                End Select
            Case "LANLETRA"
                Dim tempvoltage As Integer = CInt(nudLoop1Vboot.Value)
                If tempvoltage < 128 Then
                    lblLoop1Vboot.Text = "Use Table"
                Else
                    tempvoltage -= 128
                    tempvoltage *= 2

                    If tempvoltage > 247 Then
                        lblLoop1Vboot.Text = "Off"
                    Else
                        lblLoop1Vboot.Text = Format(((248 - tempvoltage) * 0.00625), "0.000") & " V"
                    End If
                End If
            Case "NVIDIA"
                If nudLoop1Vboot.Value = 0 Then
                    lblLoop1Vboot.Text = "Off"
                Else
                    lblLoop1Vboot.Text = Format(CSng(nudLoop1Vboot.Value) * nvidiaVIDResolution, "0.000") & " V"
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Loop 2 counterpart of the loop 1 handler, using loop 2's control mode and exponent.
    ''' </summary>
    Private Sub nudLoop2Vboot_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudLoop2Vboot.ValueChanged
        Select Case Device(SelectedDeviceIndex).DeviceMode
            Case "PMBus/AVS"
                Select Case Device(SelectedDeviceIndex).LoopNumber(1).VoutControlMode
                    Case "PMBus"
                        lblLoop2Vboot.Text = Format((nudLoop2Vboot.Value * (2 ^ loop2VoutExponent)), "0.0000") & " V"
                    Case "AVS"
                        lblLoop2Vboot.Text = Format(CDec(nudLoop2Vboot.Value / 1000), "0.000") & " V"
                End Select
            Case "LANLETRA"
                Dim tempvoltage As Integer = CInt(nudLoop2Vboot.Value)
                If tempvoltage < 128 Then
                    lblLoop2Vboot.Text = "Use Table"
                Else
                    tempvoltage -= 128
                    tempvoltage *= 2

                    If tempvoltage > 247 Then
                        lblLoop2Vboot.Text = "Off"
                    Else
                        lblLoop2Vboot.Text = Format(((248 - tempvoltage) * 0.00625), "0.000") & " V"
                    End If
                End If
            Case "NVIDIA"
                If nudLoop2Vboot.Value = 0 Then
                    lblLoop2Vboot.Text = "Off"
                Else
                    lblLoop2Vboot.Text = Format(CSng(nudLoop2Vboot.Value) * nvidiaVIDResolution, "0.000") & " V"
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Closes without calling SaveSettings or UpdateRegister, so neither the device object nor the
    ''' registers are changed.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Keeps the combined phase count at 16 or below by lowering the other loop. With loop 2 at 10,
    ''' setting loop 1 to 8 drops loop 2 to 8.
    ''' </summary>
    Private Sub nudLoop1Phase_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudLoop1Phase.ValueChanged
        If nudLoop1Phase.Value + nudLoop2Phase.Value > 16 Then
            SetValue(nudLoop2Phase, 16 - nudLoop1Phase.Value)
        End If

        ' A count of 0 disables the loop, so its Vboot entry is disabled too.
        If nudLoop1Phase.Value = 0 Then
            Me.Label3.Text = "Disable"
            pnlLoop1Vboot.Enabled = False
        Else
            Me.Label3.Text = "Φ"
            If pnlLoop1Vboot.Enabled = False Then
                pnlLoop1Vboot.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirror of the loop 1 handler: lowers loop 1 when the sum exceeds 16 and disables the loop 2
    ''' Vboot panel at 0.
    ''' </summary>
    Private Sub nudLoop2Phase_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudLoop2Phase.ValueChanged
        If nudLoop1Phase.Value + nudLoop2Phase.Value > 16 Then
            SetValue(nudLoop1Phase, 16 - nudLoop2Phase.Value)
        End If

        If nudLoop2Phase.Value = 0 Then
            Me.Label2.Text = "Disable"
            pnlLoop2Vboot.Enabled = False
        Else
            Me.Label2.Text = "Φ"
            If pnlLoop2Vboot.Enabled = False Then
                pnlLoop2Vboot.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' The path is relative to the process's working directory. Any exception from starting the
    ''' viewer is reported as a missing help file.
    ''' </summary>
    Private Sub btnHelp_Click(sender As System.Object, e As System.EventArgs) Handles btnHelp.Click
        Try
            'Look for PDF help file
            System.Diagnostics.Process.Start(".\Help\Sugarloaf\DesignTools\HF_DT_SystemSettings.pdf")
        Catch ex As Exception
            MsgBox("Help file is missing", MsgBoxStyle.OkOnly)
        End Try
    End Sub
End Class
