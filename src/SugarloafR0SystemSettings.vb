''' <summary>
''' Loads one device's system settings from its register map into the dialog's controls, shows the
''' decoded voltages, and writes the edits back. On load, phase counts, addresses, switching
''' frequencies and boot voltages are read through GetWordRegisterValue for the device at
''' SelectedDeviceIndex. Each loop's boot voltage is decoded according to DeviceMode and, in
''' PMBus/AVS mode, the loop's VoutControlMode. Apply and OK both run SaveSettings to store control
''' values, then UpdateRegister to write through pmbWriteRegister and i2cWriteSugarloafR0Device and
''' report status on MainForm; OK also closes. The ValueChanged handlers keep the Vboot labels
''' current, keep the two PMBus address boxes equal and cap the combined phase count at 16.
''' </summary>
Public Class SugarloafR0SystemSettings
    ''' <summary>
    ''' Instance field initializers run when the form is constructed, so this exponent reflects
    ''' L0_CMD_VOUT_MODE at that moment, not at Load; it is a five-bit field converted with the
    ''' signed flag set and scales PMBus-mode Vboot values.
    ''' </summary>
    Dim loop1VoutExponent As Integer = Bin2Int(Int2Bin(GetWordRegisterValue(SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.L0_CMD_VOUT_MODE), 5), True)
    ''' <summary>
    ''' Same for loop 2, taken from L1_CMD_VOUT_MODE.
    ''' </summary>
    Dim loop2VoutExponent As Integer = Bin2Int(Int2Bin(GetWordRegisterValue(SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.L1_CMD_VOUT_MODE), 5), True)
    ''' <summary>
    ''' Volts per VID step in NVIDIA mode, set during Load; it stays 0 before Load and whenever
    ''' NVIDIA_VID_RESOLUTION holds anything other than 0 or 1.
    ''' </summary>
    Dim nvidiaVIDResolution As Single

    Private Sub SystemSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Runs before NumberOfPhases is read below, so the phase boxes start from whatever this
        ' call leaves in the Device entry.
        UpdatePhaseCount(SelectedDeviceIndex)

        Dim loop1Fsw As Integer, loop2Fsw As Integer
        Dim numberOfPhaseOnLoop1 As Integer = Device(SelectedDeviceIndex).LoopNumber(0).NumberOfPhases
        Dim numberOfPhaseOnLoop2 As Integer = Device(SelectedDeviceIndex).LoopNumber(1).NumberOfPhases

        'System Settings Tab
        If numberOfPhaseOnLoop1 > nudLoop1Phase.Maximum Then
            ' Counts above the box's Maximum are clamped to it instead of being handed to the
            ' control.
            SetValue(nudLoop1Phase, nudLoop1Phase.Maximum)
        Else
            SetValue(nudLoop1Phase, numberOfPhaseOnLoop1)
        End If

        If numberOfPhaseOnLoop2 > nudLoop2Phase.Maximum Then
            SetValue(nudLoop2Phase, nudLoop2Phase.Maximum)
        Else
            SetValue(nudLoop2Phase, numberOfPhaseOnLoop2)
        End If

        SetValue(nudI2cAddress, GetWordRegisterValue(SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.I2C_DEVICE_ADDR))
        ' Both loops read the single PMB_DEVICE_ADDR register, so both boxes start equal, and
        ' their ValueChanged handlers keep them that way.
        SetValue(nudLoop1PMBus, GetWordRegisterValue(SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.PMB_DEVICE_ADDR))
        SetValue(nudLoop2PMBus, GetWordRegisterValue(SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.PMB_DEVICE_ADDR))
        ' The register word converts implicitly to Boolean, so any nonzero value checks the box.
        chkI2CResistorOffset.Checked = GetWordRegisterValue(SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.I2C_USE_ADDR_OFFSET)

        ' Each frequency word becomes a 16-character bit string: the first five characters are a
        ' signed exponent and the remaining eleven an unsigned mantissa.
        Dim sLoop1Fsw As String = Int2Bin(GetWordRegisterValue(SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.L0_CMD_FREQUENCY_SWITCH), 16)
        Dim sLoop2Fsw As String = Int2Bin(GetWordRegisterValue(SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.L1_CMD_FREQUENCY_SWITCH), 16)
        Dim nLoop1Fsw = Bin2Int(sLoop1Fsw.Substring(5), False)
        Dim nLoop2Fsw = Bin2Int(sLoop2Fsw.Substring(5), False)
        Dim e1 As Integer = Bin2Int(sLoop1Fsw.Substring(0, 5), True)
        Dim e2 As Integer = Bin2Int(sLoop2Fsw.Substring(0, 5), True)

        ' Frequency is mantissa times 2^exponent. For example, exponent bits 00001 with mantissa
        ' 750 give 1500, and exponent 0 with mantissa 400 gives 400. The Double result is rounded
        ' when it is stored in the Integer.
        loop1Fsw = nLoop1Fsw * 2 ^ e1
        loop2Fsw = nLoop2Fsw * 2 ^ e2

        ' Only the displayed value is kept within 200 to 2000: a register holding 0 shows 200, and
        ' the register itself changes only when settings are saved.
        If loop1Fsw < 200 Then
            loop1Fsw = 200
        ElseIf loop1Fsw > 2000 Then
            loop1Fsw = 2000
        End If
        SetValue(nudLoop1Fsw, loop1Fsw)

        If loop2Fsw < 200 Then
            loop2Fsw = 200
        ElseIf loop2Fsw > 2000 Then
            loop2Fsw = 2000
        End If
        SetValue(nudLoop2Fsw, loop2Fsw)

        ' Chooses which register supplies each loop's Vboot. In PMBus/AVS mode, a loop whose
        ' VoutControlMode is neither "PMBus" nor "AVS" leaves its box untouched.
        Select Case Device(SelectedDeviceIndex).DeviceMode
            Case "PMBus/AVS"
                If Device(SelectedDeviceIndex).LoopNumber(0).VoutControlMode = "PMBus" Then
                    ' The designer maximum is 255, so it is raised to 65535 here to hold a full
                    ' 16-bit word. In LANLETRA and NVIDIA modes the maximum stays at 255.
                    nudLoop1Vboot.Maximum = 65535
                    SetValue(nudLoop1Vboot, GetWordRegisterValue(SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.L0_CMD_VOUT_COMMAND))
                ElseIf Device(SelectedDeviceIndex).LoopNumber(0).VoutControlMode = "AVS" Then
                    nudLoop1Vboot.Maximum = 65535
                    SetValue(nudLoop1Vboot, GetWordRegisterValue(SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.L0_AVS_VOUT_VOLTAGE))
                End If

                If Device(SelectedDeviceIndex).LoopNumber(1).VoutControlMode = "PMBus" Then
                    nudLoop2Vboot.Maximum = 65535
                    SetValue(nudLoop2Vboot, GetWordRegisterValue(SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.L1_CMD_VOUT_COMMAND))
                ElseIf Device(SelectedDeviceIndex).LoopNumber(1).VoutControlMode = "AVS" Then
                    nudLoop2Vboot.Maximum = 65535
                    SetValue(nudLoop2Vboot, GetWordRegisterValue(SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.L1_AVS_VOUT_VOLTAGE))
                End If
                grpLANLETRAVboot.Visible = False
            Case "LANLETRA"
                SetValue(nudLoop1Vboot, GetWordRegisterValue(SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.L0_VBOOT))
                SetValue(nudLoop2Vboot, GetWordRegisterValue(SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.L1_VBOOT))
                grpLANLETRAVboot.Visible = True
            Case "NVIDIA"
                SetValue(nudLoop1Vboot, GetWordRegisterValue(SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.L0_VBOOT))
                SetValue(nudLoop2Vboot, GetWordRegisterValue(SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.L1_VBOOT))
                grpLANLETRAVboot.Visible = False
        End Select


        ' Register value 0 selects 5 mV steps and 1 selects 10 mV steps; any other value keeps the
        ' previous resolution.
        Select Case GetWordRegisterValue(SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.NVIDIA_VID_RESOLUTION)
            Case 0 : nvidiaVIDResolution = 0.005
            Case 1 : nvidiaVIDResolution = 0.01
        End Select

        'Vboot
        'Loop 1 Vboot
        Select Case Device(SelectedDeviceIndex).DeviceMode
            ' The labels are computed explicitly here because nvidiaVIDResolution is only known
            ' after the Vboot SetValue calls above. NumericUpDown also raises ValueChanged only
            ' when the value actually changes, so the handlers alone may leave a label empty.
            Case "PMBus/AVS"
                Select Case Device(SelectedDeviceIndex).LoopNumber(0).VoutControlMode
                    Case "PMBus"
                        ' The raw value is multiplied by 2^exponent; with an exponent of -9, raw
                        ' 512 shows 1.0000 V.
                        lblLoop1Vboot.Text = Format(nudLoop1Vboot.Value * 2 ^ loop1VoutExponent, "0.0000") & " V"
                    Case "AVS"
                        ' The AVS raw value is treated as millivolts, so 1000 shows 1.000 V.
                        lblLoop1Vboot.Text = Format(nudLoop1Vboot.Value / 1000, "0.000") & " V"
                End Select
            Case "LANLETRA"
                Dim calVboot As Integer = nudLoop1Vboot.Value
                ' Raw values below 128 show "Use Table", meaning the SVC/SVD pin table in
                ' grpLANLETRAVboot.
                If calVboot < 128 Then
                    lblLoop1Vboot.Text = "Use Table"
                Else
                    ' Codes from 128 upward count 6.25 mV steps down from 248. For example, raw
                    ' 200 gives (200-128)*2 = 144, then (248-144)*0.00625 = 0.650 V.
                    calVboot -= 128
                    calVboot *= 2
                    ' Loop 1 tests the doubled value here, so only raw 252 to 255 show "Off".
                    If calVboot > 247 Then
                        lblLoop1Vboot.Text = "Off"
                    Else
                        lblLoop1Vboot.Text = Format((248 - calVboot) * 0.00625, "0.000") & " V"
                    End If
                End If
            Case "NVIDIA"
                ' Raw 0 means off; otherwise the value is raw times the resolution, so 100 at 5 mV
                ' steps shows 0.500 V.
                If nudLoop1Vboot.Value = 0 Then
                    lblLoop1Vboot.Text = "Off"
                Else
                    lblLoop1Vboot.Text = Format(nudLoop1Vboot.Value * nvidiaVIDResolution, "0.000") & " V"
                End If
        End Select

        'Loop 2 Vboot
        Select Case Device(SelectedDeviceIndex).DeviceMode
            Case "PMBus/AVS"
                Select Case Device(SelectedDeviceIndex).LoopNumber(1).VoutControlMode
                    Case "PMBus"
                        ' Loop 2 repeats the loop 1 decoding with loop2VoutExponent and the loop 2
                        ' controls. Change both blocks and both ValueChanged handlers together, or
                        ' the label shown after load will differ from the one shown after an edit.
                        lblLoop2Vboot.Text = Format(nudLoop2Vboot.Value * 2 ^ loop2VoutExponent, "0.0000") & " V"
                    Case "AVS"
                        lblLoop2Vboot.Text = Format(nudLoop2Vboot.Value / 1000, "0.000") & " V"
                End Select
            Case "LANLETRA"
                Dim calVboot As Integer = nudLoop2Vboot.Value
                If calVboot < 128 Then
                    lblLoop2Vboot.Text = "Use Table"
                Else
                    calVboot -= 128
                    calVboot *= 2
                    If calVboot > 247 Then
                        lblLoop2Vboot.Text = "Off"
                    Else
                        lblLoop2Vboot.Text = Format((248 - calVboot) * 0.00625, "0.000") & " V"
                    End If
                End If
            Case "NVIDIA"
                If nudLoop2Vboot.Value = 0 Then
                    lblLoop2Vboot.Text = "Off"
                Else
                    lblLoop2Vboot.Text = Format(nudLoop2Vboot.Value * nvidiaVIDResolution, "0.000") & " V"
                End If
        End Select
    End Sub

    Private Sub btnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApply.Click
        ' SaveSettings must run first, so that UpdateRegister works from the values just taken
        ' from the controls.
        SaveSettings()
        UpdateRegister()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        SaveSettings()
        UpdateRegister()
        ' The dialog closes even when UpdateRegister skipped its writes because an earlier update
        ' was still marked busy.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Copies control values into the register map through UpdateWordRegisterValue and into the
    ''' Device entry. Nothing in this method calls pmbWriteRegister.
    ''' </summary>
    Private Sub SaveSettings()
        Device(SelectedDeviceIndex).LoopNumber(0).NumberOfPhases = nudLoop1Phase.Value
        Device(SelectedDeviceIndex).LoopNumber(1).NumberOfPhases = nudLoop2Phase.Value

        ' DISABLE_OUTPUT records which loops have zero phases: 1 for loop 1, 2 for loop 2, 3 for
        ' both and 0 for neither. A loop's PHASE_ACTIVE_MAX is written only when that loop has
        ' phases, so a disabled loop keeps its old maximum.
        If nudLoop1Phase.Value = 0 Or nudLoop2Phase.Value = 0 Then
            If nudLoop1Phase.Value = 0 And nudLoop2Phase.Value = 0 Then
                UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.DISABLE_OUTPUT, 3)
            ElseIf nudLoop1Phase.Value = 0 Then
                UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.DISABLE_OUTPUT, 1)
                UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.LOOP_2_PHASE_ACTIVE_MAX, nudLoop2Phase.Value)
            ElseIf nudLoop2Phase.Value = 0 Then
                UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.DISABLE_OUTPUT, 2)
                UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.LOOP_1_PHASE_ACTIVE_MAX, nudLoop1Phase.Value)
            End If
        Else
            UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.DISABLE_OUTPUT, 0)
            UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.LOOP_1_PHASE_ACTIVE_MAX, nudLoop1Phase.Value)
            UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.LOOP_2_PHASE_ACTIVE_MAX, nudLoop2Phase.Value)
        End If

        'Switching Frequency
        Dim binS1, binS2 As String

        ' Values above 1023 are stored as value/2 with exponent bits 00001, so the lowest bit is
        ' lost.
        If nudLoop1Fsw.Value > 1023 Then
            ' For example, 1500 is stored as exponent 1 with mantissa 750, and 1501 also becomes
            ' 750, reading back as 1500. Values up to 1023 use exponent 0 and fit the 11-bit
            ' mantissa directly.
            binS1 = "00001" & Int2Bin(nudLoop1Fsw.Value \ 2, 11)
        Else
            binS1 = "00000" & Int2Bin(nudLoop1Fsw.Value, 11)
        End If

        If nudLoop2Fsw.Value > 1023 Then
            binS2 = "00001" & Int2Bin(nudLoop2Fsw.Value \ 2, 11)
        Else
            binS2 = "00000" & Int2Bin(nudLoop2Fsw.Value, 11)
        End If

        ' Bin2Int with the unsigned flag turns the 16-character string back into the register
        ' word, reversing the split done in Load.
        UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.L0_CMD_FREQUENCY_SWITCH, Bin2Int(binS1, False))
        UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.L1_CMD_FREQUENCY_SWITCH, Bin2Int(binS2, False))

        ' Vboot is stored in the same register it was read from in Load for the current mode.
        Select Case Device(SelectedDeviceIndex).DeviceMode
            Case "PMBus/AVS"
                If Device(SelectedDeviceIndex).LoopNumber(0).VoutControlMode = "PMBus" Then
                    UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.L0_CMD_VOUT_COMMAND, nudLoop1Vboot.Value)
                ElseIf Device(SelectedDeviceIndex).LoopNumber(0).VoutControlMode = "AVS" Then
                    UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.L0_AVS_VOUT_VOLTAGE, nudLoop1Vboot.Value)
                End If

                If Device(SelectedDeviceIndex).LoopNumber(1).VoutControlMode = "PMBus" Then
                    UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.L1_CMD_VOUT_COMMAND, nudLoop2Vboot.Value)
                ElseIf Device(SelectedDeviceIndex).LoopNumber(1).VoutControlMode = "AVS" Then
                    UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.L1_AVS_VOUT_VOLTAGE, nudLoop2Vboot.Value)
                End If
            Case "LANLETRA"
                UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.L0_VBOOT, nudLoop1Vboot.Value)
                UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.L1_VBOOT, nudLoop2Vboot.Value)
            Case "NVIDIA"
                UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.L0_VBOOT, nudLoop1Vboot.Value)
                UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.L1_VBOOT, nudLoop2Vboot.Value)
        End Select

        ' Only the loop 1 box is stored, because both loops share PMB_DEVICE_ADDR and the boxes
        ' are kept equal.
        UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.PMB_DEVICE_ADDR, nudLoop1PMBus.Value)
    End Sub

    Private Sub UpdateRegister()
        ' An orange tssMessage background marks an update in progress. A call that arrives while
        ' it is orange skips all writes, and the colour returns to white once the status is shown.
        If tssMessage.BackColor <> Color.Orange Then
            tssMessage.BackColor = Color.Orange

            Dim status As Integer
            Dim useAddressOffset As Byte = 0

            ' I2C_PMB_ADDR_LOCK is set to 0 and written first, ahead of the offset and address
            ' registers that follow.
            UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.I2C_PMB_ADDR_LOCK, 0)
            status = pmbWriteRegister(SugarloafR0RegisterList.SugarloafR0.I2C_PMB_ADDR_LOCK.Address)

            UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.I2C_USE_ADDR_OFFSET, Bln2Int(chkI2CResistorOffset.Checked))
            status += pmbWriteRegister(SugarloafR0RegisterList.SugarloafR0.I2C_USE_ADDR_OFFSET.Address)
            ' The offset flag is read back from the register map right after being stored. When it
            ' is 1, LATCHED_PROG is added to every address kept in Device; for example, I2C
            ' address 64 with LATCHED_PROG 2 is recorded as 66.
            If GetWordRegisterValue(SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.I2C_USE_ADDR_OFFSET) = 1 Then useAddressOffset = GetWordRegisterValue(SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.LATCHED_PROG)

            UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.I2C_DEVICE_ADDR, nudI2cAddress.Value)
            status += pmbWriteRegister(SugarloafR0RegisterList.SugarloafR0.I2C_DEVICE_ADDR.Address)

            Device(SelectedDeviceIndex).i2cAddress = nudI2cAddress.Value + useAddressOffset
            Device(SelectedDeviceIndex).LoopNumber(0).PMBusAddress = nudLoop1PMBus.Value + useAddressOffset
            Device(SelectedDeviceIndex).LoopNumber(1).PMBusAddress = nudLoop2PMBus.Value + useAddressOffset

            ' This result is added to the summed pmbWriteRegister results, so any failed write
            ' picks the message. 0 means ready, -1 means a USB problem, and any other value means
            ' a device or i2c problem.
            status += i2cWriteSugarloafR0Device()
            If status = 0 Then
                MainForm.tssMessage.Text = "Ready"
                MainForm.tssMessage.ForeColor = Color.Black
            ElseIf status = -1 Then
                MainForm.tssMessage.Text = "Check USB cable connections"
                MainForm.tssMessage.ForeColor = Color.Red
            Else
                MainForm.tssMessage.Text = "Check device 3.3V and i2c connection/address"
                MainForm.tssMessage.ForeColor = Color.Red
            End If

            tssMessage.BackColor = Color.White
        End If
        ' Runs whether or not the writes above were skipped.
        UpdatePhaseCount(SelectedDeviceIndex)
    End Sub

    Private Sub nudLoop1PMBus_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudLoop1PMBus.ValueChanged
        ' An address of 0 shows the loop's Off label.
        If nudLoop1PMBus.Value = 0 Then
            lblLoop1Off.Visible = True
        Else
            lblLoop1Off.Visible = False
        End If

        ' Mirrors the value into the loop 2 box. The loop 2 handler mirrors it back, and this
        ' stops because the value no longer changes, so no further ValueChanged event is raised.
        SetValue(nudLoop2PMBus, nudLoop1PMBus.Value)
    End Sub

    Private Sub nudLoop2PMBus_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudLoop2PMBus.ValueChanged
        If nudLoop2PMBus.Value = 0 Then
            lblLoop2Off.Visible = True
        Else
            lblLoop2Off.Visible = False
        End If

        ' Counterpart of the loop 1 handler, keeping both boxes equal.
        SetValue(nudLoop1PMBus, nudLoop2PMBus.Value)
    End Sub

    ''' <summary>
    ''' Keeps the loop 1 Vboot label in step with edits, using the same decoding as Load. NVIDIA
    ''' mode uses the resolution read during Load.
    ''' </summary>
    Private Sub nudLoop1Vboot_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudLoop1Vboot.ValueChanged
        'Loop 1 Vboot
        Select Case Device(SelectedDeviceIndex).DeviceMode
            Case "PMBus/AVS"
                Select Case Device(SelectedDeviceIndex).LoopNumber(0).VoutControlMode
                    Case "PMBus"
                        lblLoop1Vboot.Text = Format(nudLoop1Vboot.Value * 2 ^ loop1VoutExponent, "0.0000") & " V"
                    Case "AVS"
                        lblLoop1Vboot.Text = Format(nudLoop1Vboot.Value / 1000, "0.000") & " V"
                End Select
            Case "LANLETRA"
                Dim calVboot As Integer = nudLoop1Vboot.Value
                If calVboot < 128 Then
                    lblLoop1Vboot.Text = "Use Table"
                Else
                    calVboot -= 128
                    calVboot *= 2
                    If calVboot > 247 Then
                        lblLoop1Vboot.Text = "Off"
                    Else
                        lblLoop1Vboot.Text = Format((248 - calVboot) * 0.00625, "0.000") & " V"
                    End If
                End If
            Case "NVIDIA"
                If nudLoop1Vboot.Value = 0 Then
                    lblLoop1Vboot.Text = "Off"
                Else
                    lblLoop1Vboot.Text = Format(nudLoop1Vboot.Value * nvidiaVIDResolution, "0.000") & " V"
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Loop 2 counterpart, using loop2VoutExponent and the loop 2 controls.
    ''' </summary>
    Private Sub nudLoop2Vboot_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudLoop2Vboot.ValueChanged
        'Loop 2 Vboot
        Select Case Device(SelectedDeviceIndex).DeviceMode
            Case "PMBus/AVS"
                Select Case Device(SelectedDeviceIndex).LoopNumber(1).VoutControlMode
                    Case "PMBus"
                        lblLoop2Vboot.Text = Format(nudLoop2Vboot.Value * 2 ^ loop2VoutExponent, "0.0000") & " V"
                    Case "AVS"
                        lblLoop2Vboot.Text = Format(nudLoop2Vboot.Value / 1000, "0.000") & " V"
                End Select
            Case "LANLETRA"
                Dim calVboot As Integer = nudLoop2Vboot.Value
                If calVboot < 128 Then
                    lblLoop2Vboot.Text = "Use Table"
                Else
                    calVboot -= 128
                    calVboot *= 2
                    If calVboot > 247 Then
                        lblLoop2Vboot.Text = "Off"
                    Else
                        lblLoop2Vboot.Text = Format((248 - calVboot) * 0.00625, "0.000") & " V"
                    End If
                End If
            Case "NVIDIA"
                If nudLoop2Vboot.Value = 0 Then
                    lblLoop2Vboot.Text = "Off"
                Else
                    lblLoop2Vboot.Text = Format(nudLoop2Vboot.Value * nvidiaVIDResolution, "0.000") & " V"
                End If
        End Select
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Closes without calling SaveSettings, so edits made in the controls are discarded.
        Me.Close()
    End Sub

    Private Sub nudLoop1Phase_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudLoop1Phase.ValueChanged
        ' Both loops together hold at most 16 phases: setting loop 1 to 10 while loop 2 holds 8
        ' lowers loop 2 to 6. That change fires the loop 2 handler, whose own check then passes.
        If nudLoop1Phase.Value + nudLoop2Phase.Value > 16 Then
            SetValue(nudLoop2Phase, 16 - nudLoop1Phase.Value)
        End If

        If nudLoop1Phase.Value = 0 Then
            ' Zero phases shows "Disable", matching the DISABLE_OUTPUT encoding written by
            ' SaveSettings.
            Label3.Text = "Disable"
        Else
            Label3.Text = "Φ"
        End If
    End Sub

    Private Sub nudLoop2Phase_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudLoop2Phase.ValueChanged
        ' Same 16-phase cap, adjusting loop 1 instead.
        If nudLoop1Phase.Value + nudLoop2Phase.Value > 16 Then
            SetValue(nudLoop1Phase, 16 - nudLoop2Phase.Value)
        End If

        If nudLoop2Phase.Value = 0 Then
            Label2.Text = "Disable"
        Else
            Label2.Text = "Φ"
        End If
    End Sub
End Class
