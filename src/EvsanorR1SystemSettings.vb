''' <summary>
''' Settings dialog that loads phase counts, addresses, temperature-sensor modes, switching
''' frequencies and boot voltages for the selected device from its cached register values into
''' controls, then writes them back. The Load handler fills the controls from the register cache and
''' the Device loop records. Apply and OK call SaveSettings, which copies the control values into
''' the cache, and then UpdateRegister, which pushes the values to the device and shows the result
''' on the main form. Value-changed handlers keep the two address boxes equal, keep the total phase
''' count at eight or less, and show each boot value as volts.
''' </summary>
Public Class EvsanorR1SystemSettings

    ''' <summary>
    ''' Read once, when the form instance is constructed, from the cached VOUT_MODE word. It is the
    ''' power-of-two exponent used by the boot-voltage labels, so a later change to VOUT_MODE shows
    ''' up only in a new instance of the form.
    ''' </summary>
    Dim loop1VoutExponent As Integer = Bin2Int(Int2Bin(GetWordRegisterValue(SelectedDeviceIndex, EvsanorR1RegisterList.EvsanorR1.L0_CMD_VOUT_MODE), 5), True)
    Dim loop2VoutExponent As Integer = Bin2Int(Int2Bin(GetWordRegisterValue(SelectedDeviceIndex, EvsanorR1RegisterList.EvsanorR1.L1_CMD_VOUT_MODE), 5), True)


    Private Sub SystemSettings_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Dim lp1Fsw As Integer
        Dim lp2Fsw As Integer

        ' The maximums are set before any phase value is assigned, so the clamping below compares
        ' against eight and four.
        nudLoop1Phase.Maximum = 8
        nudLoop2Phase.Maximum = 4

        ' Called before NumberOfPhases is read so that the loop records are current when the
        ' controls are filled.
        Call UpdatePhaseCount(SelectedDeviceIndex)

        Dim loop1Phase As Integer = Device(SelectedDeviceIndex).LoopNumber(0).NumberOfPhases
        Dim loop2Phase As Integer = Device(SelectedDeviceIndex).LoopNumber(1).NumberOfPhases
        If loop1Phase > nudLoop1Phase.Maximum Then
            SetValue(nudLoop1Phase, nudLoop1Phase.Maximum)
        ElseIf loop1Phase = 0 Then
            SetValue(nudLoop1Phase, 1)
        Else
            SetValue(nudLoop1Phase, loop1Phase)
        End If

        If loop2Phase > nudLoop2Phase.Maximum Then
            SetValue(nudLoop2Phase, nudLoop2Phase.Maximum)
        Else
            SetValue(nudLoop2Phase, loop2Phase)
        End If

        SetValue(nudI2cAddress, GetWordRegisterValue(SelectedDeviceIndex, EvsanorR1RegisterList.EvsanorR1.I2C_DEVICE_ADDR))
        SetValue(nudLoop1PMBus, GetWordRegisterValue(SelectedDeviceIndex, EvsanorR1RegisterList.EvsanorR1.PMB_DEVICE_ADDR))
        ' Both loop boxes load the single PMB_DEVICE_ADDR register, so they always start with the
        ' same value.
        SetValue(nudLoop2PMBus, GetWordRegisterValue(SelectedDeviceIndex, EvsanorR1RegisterList.EvsanorR1.PMB_DEVICE_ADDR))

        Dim tSensLoop1Config As Integer = GetWordRegisterValue(SelectedDeviceIndex, EvsanorR1RegisterList.EvsanorR1.CNFG_TSEN_SEL_MODE_TSEN1)
        Select Case tSensLoop1Config
            Case 0
                radLoop1NTC.Checked = True
            Case 1
                radLoop1TravelerInternal.Checked = True
            Case 2
                radLoop1TravelerEnternal.Checked = True
            Case 3
                radLoop1Disabled.Checked = True
            ' A code outside 0 to 3 leaves every radio button for this loop as the designer set
            ' it.
            Case Else

        End Select

        Dim tSensLoop2Config As Integer = GetWordRegisterValue(SelectedDeviceIndex, EvsanorR1RegisterList.EvsanorR1.CNFG_TSEN_SEL_MODE_TSEN2)
        Select Case tSensLoop2Config
            Case 0
                radLoop2NTC.Checked = True
            Case 1
                radLoop2TravelerInternal.Checked = True
            Case 2
                radLoop2TravelerEnternal.Checked = True
            Case 3
                radLoop2Disabled.Checked = True
            ' Same as loop 1: an unknown code changes no radio button.
            Case Else

        End Select


        lp1Fsw = GetWordRegisterValue(SelectedDeviceIndex, EvsanorR1RegisterList.EvsanorR1.L0_CMD_FREQUENCY_SWITCH)
        lp2Fsw = GetWordRegisterValue(SelectedDeviceIndex, EvsanorR1RegisterList.EvsanorR1.L1_CMD_FREQUENCY_SWITCH)


        ' The value is clamped to 200..2000 before it reaches the control. For example, a cached 0
        ' shows as 200 and a cached 2500 shows as 2000.
        If lp1Fsw < 200 Then
            lp1Fsw = 200
        ElseIf lp1Fsw > 2000 Then
            lp1Fsw = 2000
        End If
        SetValue(nudLoop1Fsw, lp1Fsw)

        If lp2Fsw < 200 Then
            lp2Fsw = 200
        ElseIf lp2Fsw > 2000 Then
            lp2Fsw = 2000
        End If
        SetValue(nudLoop2Fsw, lp2Fsw)


        'Load loop 1 vout command
        If Device(SelectedDeviceIndex).LoopNumber(0).VoutControlMode = "PMBus" Then
            ' The maximum is raised before the value is set so that any raw 16-bit word fits. If
            ' the mode is neither PMBus nor AVS, the control keeps its designer value.
            nudLoop1Vboot.Maximum = 65535
            SetValue(nudLoop1Vboot, GetWordRegisterValue(SelectedDeviceIndex, EvsanorR1RegisterList.EvsanorR1.L0_CMD_VOUT_COMMAND))
        ElseIf Device(SelectedDeviceIndex).LoopNumber(0).VoutControlMode = "AVS" Then
            nudLoop1Vboot.Maximum = 65535
            SetValue(nudLoop1Vboot, GetWordRegisterValue(SelectedDeviceIndex, EvsanorR1RegisterList.EvsanorR1.L0_AVS_VOUT_VOLTAGE))
        End If

        'Load loop 2 vout command
        If Device(SelectedDeviceIndex).LoopNumber(1).VoutControlMode = "PMBus" Then
            nudLoop2Vboot.Maximum = 65535
            SetValue(nudLoop2Vboot, GetWordRegisterValue(SelectedDeviceIndex, EvsanorR1RegisterList.EvsanorR1.L1_CMD_VOUT_COMMAND))
        ElseIf Device(SelectedDeviceIndex).LoopNumber(1).VoutControlMode = "AVS" Then
            nudLoop2Vboot.Maximum = 65535
            SetValue(nudLoop2Vboot, GetWordRegisterValue(SelectedDeviceIndex, EvsanorR1RegisterList.EvsanorR1.L1_AVS_VOUT_VOLTAGE))
        End If


    End Sub

    Private Sub btnApply_Click(sender As System.Object, e As System.EventArgs) Handles btnApply.Click
        ' SaveSettings must run first, because UpdateRegister sends values from the register cache
        ' that it has just filled.
        SaveSettings()
        UpdateRegister()
    End Sub

    Private Sub btnOK_Click(sender As System.Object, e As System.EventArgs) Handles btnOK.Click
        SaveSettings()
        UpdateRegister()
        Me.Close()
    End Sub

    Private Sub SaveSettings()
        ' Only the control and register-cache state changes here. Nothing reaches the device until
        ' UpdateRegister runs.
        Device(SelectedDeviceIndex).LoopNumber(0).NumberOfPhases = nudLoop1Phase.Value
        Device(SelectedDeviceIndex).LoopNumber(1).NumberOfPhases = nudLoop2Phase.Value
        ' The register holds the phase count minus one, so four phases are stored as 3.
        UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorR1RegisterList.EvsanorR1.LOOP_1_PHASE_ACTIVE_MAX, nudLoop1Phase.Value - 1)
        If nudLoop2Phase.Value = 0 Then
            ' When loop 2 has zero phases, the code writes 2 to DISABLE_OUTPUT and leaves
            ' LOOP_2_PHASE_ACTIVE_MAX unchanged. Otherwise DISABLE_OUTPUT is cleared and the loop
            ' 2 maximum is written.
            UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorR1RegisterList.EvsanorR1.DISABLE_OUTPUT, 2)
        Else
            UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorR1RegisterList.EvsanorR1.DISABLE_OUTPUT, 0)
            UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorR1RegisterList.EvsanorR1.LOOP_2_PHASE_ACTIVE_MAX, nudLoop2Phase.Value - 1)
        End If


        UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorR1RegisterList.EvsanorR1.L0_CMD_FREQUENCY_SWITCH, nudLoop1Fsw.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorR1RegisterList.EvsanorR1.L1_CMD_FREQUENCY_SWITCH, nudLoop2Fsw.Value)

        ' The same mode test as in Load picks the register, so each box is saved back to the
        ' register it was loaded from.
        If Device(SelectedDeviceIndex).LoopNumber(0).VoutControlMode = "PMBus" Then
            UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorR1RegisterList.EvsanorR1.L0_CMD_VOUT_COMMAND, nudLoop1Vboot.Value)
        ElseIf Device(SelectedDeviceIndex).LoopNumber(0).VoutControlMode = "AVS" Then
            UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorR1RegisterList.EvsanorR1.L0_AVS_VOUT_VOLTAGE, nudLoop1Vboot.Value)
        End If


        If Device(SelectedDeviceIndex).LoopNumber(1).VoutControlMode = "PMBus" Then
            UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorR1RegisterList.EvsanorR1.L1_CMD_VOUT_COMMAND, nudLoop2Vboot.Value)
        ElseIf Device(SelectedDeviceIndex).LoopNumber(1).VoutControlMode = "AVS" Then
            UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorR1RegisterList.EvsanorR1.L1_AVS_VOUT_VOLTAGE, nudLoop2Vboot.Value)
        End If


        If radLoop1NTC.Checked Then
            UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorR1RegisterList.EvsanorR1.CNFG_TSEN_SEL_MODE_TSEN1, 0)
        ElseIf radLoop1TravelerInternal.Checked Then
            UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorR1RegisterList.EvsanorR1.CNFG_TSEN_SEL_MODE_TSEN1, 1)
        ElseIf radLoop1TravelerEnternal.Checked Then
            UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorR1RegisterList.EvsanorR1.CNFG_TSEN_SEL_MODE_TSEN1, 2)
        Else
            UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorR1RegisterList.EvsanorR1.CNFG_TSEN_SEL_MODE_TSEN1, 3)
        End If


        If radLoop2NTC.Checked Then
            UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorR1RegisterList.EvsanorR1.CNFG_TSEN_SEL_MODE_TSEN2, 0)
        ElseIf radLoop2TravelerInternal.Checked Then
            UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorR1RegisterList.EvsanorR1.CNFG_TSEN_SEL_MODE_TSEN2, 1)
        ElseIf radLoop2TravelerEnternal.Checked Then
            UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorR1RegisterList.EvsanorR1.CNFG_TSEN_SEL_MODE_TSEN2, 2)
        Else
            UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorR1RegisterList.EvsanorR1.CNFG_TSEN_SEL_MODE_TSEN2, 3)
        End If


        ' Both writes go to the same register, so the loop 2 value is the one kept. The mirroring
        ' value-changed handlers normally make the two values equal.
        UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorR1RegisterList.EvsanorR1.PMB_DEVICE_ADDR, nudLoop1PMBus.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorR1RegisterList.EvsanorR1.PMB_DEVICE_ADDR, nudLoop2PMBus.Value)
    End Sub

    Private Sub UpdateRegister()
        Dim isSuccess As Integer
        Dim latchedPROG As Byte = 0

        ' Nothing is sent when the device has no I2C connection. The orange status background acts
        ' as a busy flag, so a call made during a write in progress also does nothing.
        If Device(SelectedDeviceIndex).i2cOK = 0 Then
        ElseIf tssMessage.BackColor = Color.Orange Then
        Else
            tssMessage.BackColor = Color.Orange

            'i2c/PMBus Address Lock
            UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorR1RegisterList.EvsanorR1.I2C_PMB_ADDR_LOCK, 0)
            ' Each pmbWriteRegister result is added to isSuccess, so one non-zero result makes the
            ' total non-zero.
            isSuccess = pmbWriteRegister(EvsanorR1RegisterList.EvsanorR1.I2C_PMB_ADDR_LOCK.Address)

            'Enable resistor address offset
            UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorR1RegisterList.EvsanorR1.I2C_USE_ADDR_OFFSET, Bln2Int(chkI2CResistorOffset.Checked))
            isSuccess += pmbWriteRegister(EvsanorR1RegisterList.EvsanorR1.I2C_USE_ADDR_OFFSET.Address)
            ' The LATCHED_PROG offset is used only when the resistor-offset option was just stored
            ' as 1. Otherwise it stays 0.
            If GetWordRegisterValue(SelectedDeviceIndex, EvsanorR1RegisterList.EvsanorR1.I2C_USE_ADDR_OFFSET) = 1 Then
                latchedPROG = GetWordRegisterValue(SelectedDeviceIndex, EvsanorR1RegisterList.EvsanorR1.LATCHED_PROG)
            End If

            UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorR1RegisterList.EvsanorR1.I2C_DEVICE_ADDR, nudI2cAddress.Value)
            isSuccess += pmbWriteRegister(EvsanorR1RegisterList.EvsanorR1.I2C_DEVICE_ADDR.Address)

            ' The stored addresses include the offset. For example, a box value of 64 with a
            ' latched value of 2 gives 66. The register itself receives the value without the
            ' offset.
            Device(SelectedDeviceIndex).i2cAddress = nudI2cAddress.Value + latchedPROG
            Device(SelectedDeviceIndex).LoopNumber(0).PMBusAddress = nudLoop1PMBus.Value + latchedPROG
            Device(SelectedDeviceIndex).LoopNumber(1).PMBusAddress = nudLoop2PMBus.Value + latchedPROG

            ' The VOUT values are stored again here as integers, so the cache holds whole numbers
            ' before the bulk device write that follows.
            If Device(SelectedDeviceIndex).LoopNumber(0).VoutControlMode = "PMBus" Then
                UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorR1RegisterList.EvsanorR1.L0_CMD_VOUT_COMMAND, CInt(nudLoop1Vboot.Value))
            ElseIf Device(SelectedDeviceIndex).LoopNumber(0).VoutControlMode = "AVS" Then
                UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorR1RegisterList.EvsanorR1.L0_AVS_VOUT_VOLTAGE, CInt(nudLoop1Vboot.Value))
            End If

            If Device(SelectedDeviceIndex).LoopNumber(1).VoutControlMode = "PMBus" Then
                UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorR1RegisterList.EvsanorR1.L1_CMD_VOUT_COMMAND, CInt(nudLoop2Vboot.Value))
            ElseIf Device(SelectedDeviceIndex).LoopNumber(1).VoutControlMode = "AVS" Then
                UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorR1RegisterList.EvsanorR1.L1_AVS_VOUT_VOLTAGE, CInt(nudLoop2Vboot.Value))
            End If


            ' This result is added to the summed pmbWriteRegister results, so any failed write
            ' decides the status message below.
            isSuccess += i2cWriteEvsanorDevice()


            ' Only a total of exactly -1 selects the USB message. Any other non-zero total selects
            ' the device-connection message. The text goes to the main form's status strip.
            If isSuccess = 0 Then
                MainForm.tssMessage.Text = "Ready"
                MainForm.tssMessage.ForeColor = Color.Black
            ElseIf isSuccess = -1 Then
                MainForm.tssMessage.Text = "Check USB cable connections"
                MainForm.tssMessage.ForeColor = Color.Red
            Else
                MainForm.tssMessage.Text = "Check device 3.3V and i2c connection/address"
                MainForm.tssMessage.ForeColor = Color.Red
            End If


            ' Clearing the orange background releases the busy flag checked at the top of this
            ' method.
            tssMessage.BackColor = Color.White
        End If
    End Sub

    Private Sub nudLoop1PMBus_ValueChanged(sender As System.Object, e As System.EventArgs) Handles nudLoop1PMBus.ValueChanged
        ' An address of 0 shows the loop's off label.
        If nudLoop1PMBus.Value = 0 Then
            lblLoop1Off.Visible = True
        Else
            lblLoop1Off.Visible = False
        End If
        ' Copying the value keeps both loop boxes equal, since both are saved to one register.
        SetValue(nudLoop2PMBus, nudLoop1PMBus.Value)
    End Sub

    Private Sub nudLoop2PMBus_ValueChanged(sender As System.Object, e As System.EventArgs) Handles nudLoop2PMBus.ValueChanged
        If nudLoop2PMBus.Value = 0 Then
            lblLoop2Off.Visible = True
        Else
            lblLoop2Off.Visible = False
        End If
        SetValue(nudLoop1PMBus, nudLoop2PMBus.Value)
    End Sub

    Private Sub nudLoop1Vboot_ValueChanged(sender As System.Object, e As System.EventArgs) Handles nudLoop1Vboot.ValueChanged
        Select Case Device(SelectedDeviceIndex).LoopNumber(0).VoutControlMode
            Case "PMBus"
                ' In PMBus mode the label shows the raw value times 2 to the power of the
                ' exponent. For example, 512 with an exponent of -9 shows "1.000 V".
                lblLoop1Vboot.Text = Format(CDbl(nudLoop1Vboot.Value) * (2 ^ loop1VoutExponent), "0.000") & " V"
            Case "AVS"
                ' In AVS mode the raw value is divided by 1000, so 850 shows "0.850 V". In any
                ' other mode the label is left unchanged.
                lblLoop1Vboot.Text = Format(nudLoop1Vboot.Value / 1000, "0.000") & " V"
        End Select
    End Sub

    Private Sub nudLoop2Vboot_ValueChanged(sender As System.Object, e As System.EventArgs) Handles nudLoop2Vboot.ValueChanged
        Select Case Device(SelectedDeviceIndex).LoopNumber(1).VoutControlMode
            Case "PMBus"
                ' This uses the loop 2 exponent, which is read from L1_CMD_VOUT_MODE.
                lblLoop2Vboot.Text = Format(CDbl(nudLoop2Vboot.Value) * (2 ^ loop2VoutExponent), "0.000") & " V"
            Case "AVS"
                lblLoop2Vboot.Text = Format(nudLoop2Vboot.Value / 1000, "0.000") & " V"
        End Select
    End Sub

    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        ' Closes without calling SaveSettings, so edits stay only in the controls and the register
        ' cache is not changed.
        Me.Close()
    End Sub

    Private Sub nudLoop1Phase_ValueChanged(sender As System.Object, e As System.EventArgs) Handles nudLoop1Phase.ValueChanged
        ' The phase total is capped at eight by lowering the other loop. For example, with loop 2
        ' at 3, raising loop 1 to 7 sets loop 2 to 1.
        If nudLoop1Phase.Value + nudLoop2Phase.Value > 8 Then
            SetValue(nudLoop2Phase, 8 - nudLoop1Phase.Value)
        End If
    End Sub

    Private Sub nudLoop2Phase_ValueChanged(sender As System.Object, e As System.EventArgs) Handles nudLoop2Phase.ValueChanged
        If nudLoop1Phase.Value + nudLoop2Phase.Value > 8 Then
            ' This is the mirror rule: raising loop 2 so the total would pass eight lowers loop 1
            ' to eight minus loop 2.
            SetValue(nudLoop1Phase, 8 - nudLoop2Phase.Value)
        End If
    End Sub
End Class
