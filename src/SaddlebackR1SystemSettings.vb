' Edits one device's system settings in a dialog: phase counts per loop, I2C and PMBus addresses,
' temperature-sensor source, switching frequency and boot voltage. Load reads stored register
' values and the device's loop records for SelectedDeviceIndex into the controls. Apply and OK
' call SaveSettings to write the controls back into those register values, then UpdateRegister to
' send the address-related registers and the device image to hardware. That order matters.
' Value-changed handlers keep both PMBus address fields equal, keep the two phase counts at a
' total of 10 or less, and refresh the voltage labels.
Imports System.Math

Public Class SaddlebackR1SystemSettings

    ''' <summary>
    ''' Evaluated once when the form instance is created, so a VOUT_MODE change made while the form
    ''' is open does not alter the scale. The Vboot handlers display the raw word times 2 raised to
    ''' this exponent; with an exponent of -9, a word of 512 shows 1.0000 V.
    ''' </summary>
    Dim loop1VoutExponent As Integer = Bin2Int(Int2Bin(GetWordRegisterValue(SelectedDeviceIndex, SaddlebackR1.L0_CMD_VOUT_MODE), 5), True)
    Dim loop2VoutExponent As Integer = Bin2Int(Int2Bin(GetWordRegisterValue(SelectedDeviceIndex, SaddlebackR1.L1_CMD_VOUT_MODE), 5), True)
    ''' <summary>
    ''' Runs UpdatePhaseCount first so that NumberOfPhases is current before it is copied into the
    ''' controls.
    ''' </summary>
    Private Sub SystemSettings_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        UpdatePhaseCount(SelectedDeviceIndex)
        Dim numberOfPhase1 As Integer = Device(SelectedDeviceIndex).LoopNumber(0).NumberOfPhases
        Dim numberOfPhase2 As Integer = Device(SelectedDeviceIndex).LoopNumber(1).NumberOfPhases
        Dim loop1Fsw As Integer, loop2Fsw As Integer

        ' Loop 1 never loads as zero: a stored 0 becomes 1. Loop 2 may load as 0, which
        ' SaveSettings treats as turning that output off.
        If numberOfPhase1 > nudLoop1Phase.Maximum Then
            SetValue(nudLoop1Phase, nudLoop1Phase.Maximum)
        ElseIf numberOfPhase1 = 0 Then
            SetValue(nudLoop1Phase, 1)
        Else
            SetValue(nudLoop1Phase, numberOfPhase1)
        End If

        If numberOfPhase2 > nudLoop2Phase.Maximum Then
            SetValue(nudLoop2Phase, nudLoop2Phase.Maximum)
        Else
            SetValue(nudLoop2Phase, numberOfPhase2)
        End If

        ' Both loop address fields come from the same PMB_DEVICE_ADDR register, matching
        ' SaveSettings, which writes back only one value.
        SetValue(nudI2cAddress, GetWordRegisterValue(SelectedDeviceIndex, SaddlebackR1.I2C_DEVICE_ADDR))
        SetValue(nudLoop1PMBus, GetWordRegisterValue(SelectedDeviceIndex, SaddlebackR1.PMB_DEVICE_ADDR))
        SetValue(nudLoop2PMBus, GetWordRegisterValue(SelectedDeviceIndex, SaddlebackR1.PMB_DEVICE_ADDR))

        ' Values 0 to 3 each select one radio button. Any other value leaves the designer's
        ' default selection in place.
        Select Case GetWordRegisterValue(SelectedDeviceIndex, SaddlebackR1.CNFG_TSEN_SEL_MODE_TSEN1)
            Case 0
                radLoop1NTC.Checked = True
            Case 1
                radLoop1TravelerInternal.Checked = True
            Case 2
                radLoop1TravelerEnternal.Checked = True
            Case 3
                radLoop1Disabled.Checked = True
        End Select

        Select Case GetWordRegisterValue(SelectedDeviceIndex, SaddlebackR1.CNFG_TSEN_SEL_MODE_TSEN2)
            Case 0
                radLoop2NTC.Checked = True
            Case 1
                radLoop2TravelerInternal.Checked = True
            Case 2
                radLoop2TravelerEnternal.Checked = True
            Case 3
                radLoop2Disabled.Checked = True
        End Select

        loop1Fsw = GetWordRegisterValue(SelectedDeviceIndex, SaddlebackR1.L0_CMD_FREQUENCY_SWITCH)
        loop2Fsw = GetWordRegisterValue(SelectedDeviceIndex, SaddlebackR1.L1_CMD_FREQUENCY_SWITCH)

        ' Clamps the displayed frequency to 200–2000. A stored 0 shows as 200 and 2500 shows as
        ' 2000, and that clamped value is what the next save writes.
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

        ' The maximum is raised to 65535 before loading, so any 16-bit raw word fits. In a mode
        ' other than PMBus or AVS the Vboot control is left as designed.
        If Device(SelectedDeviceIndex).LoopNumber(0).VoutControlMode = "PMBus" Then
            With nudLoop1Vboot
                .Maximum = 65535
                SetValue(nudLoop1Vboot, GetWordRegisterValue(SelectedDeviceIndex, SaddlebackR1.L0_CMD_VOUT_COMMAND))
            End With
        ElseIf Device(SelectedDeviceIndex).LoopNumber(0).VoutControlMode = "AVS" Then
            With nudLoop1Vboot
                .Maximum = 65535
                SetValue(nudLoop1Vboot, GetWordRegisterValue(SelectedDeviceIndex, SaddlebackR1.L0_AVS_VOUT_VOLTAGE))
            End With
        End If

        If Device(SelectedDeviceIndex).LoopNumber(1).VoutControlMode = "PMBus" Then
            With nudLoop2Vboot
                .Maximum = 65535
                SetValue(nudLoop2Vboot, GetWordRegisterValue(SelectedDeviceIndex, SaddlebackR1.L1_CMD_VOUT_COMMAND))
            End With
        ElseIf Device(SelectedDeviceIndex).LoopNumber(1).VoutControlMode = "AVS" Then
            With nudLoop2Vboot
                .Maximum = 65535
                SetValue(nudLoop2Vboot, GetWordRegisterValue(SelectedDeviceIndex, SaddlebackR1.L1_AVS_VOUT_VOLTAGE))
            End With
        End If

    End Sub

    ''' <summary>
    ''' SaveSettings must run first, because UpdateRegister sends the register values that
    ''' SaveSettings has just updated.
    ''' </summary>
    Private Sub btnApply_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnApply.Click
        SaveSettings()
        UpdateRegister()
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        SaveSettings()
        UpdateRegister()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Copies the controls into the device's loop records and register values without communicating
    ''' with the device; UpdateRegister does the sending.
    ''' </summary>
    Private Sub SaveSettings()
        Device(SelectedDeviceIndex).LoopNumber(0).NumberOfPhases = nudLoop1Phase.Value
        Device(SelectedDeviceIndex).LoopNumber(1).NumberOfPhases = nudLoop2Phase.Value

        ' The register stores the phase count minus one, so 4 phases is written as 3.
        UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackR1.LOOP_1_PHASE_ACTIVE_MAX, nudLoop1Phase.Value - 1)
        ' A loop 2 count of 0 writes 2 to DISABLE_OUTPUT and leaves LOOP_2_PHASE_ACTIVE_MAX
        ' unchanged. Any other count clears DISABLE_OUTPUT and stores the count minus one.
        If nudLoop2Phase.Value = 0 Then
            UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackR1.DISABLE_OUTPUT, 2)
        Else
            UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackR1.DISABLE_OUTPUT, 0)
            UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackR1.LOOP_2_PHASE_ACTIVE_MAX, nudLoop2Phase.Value - 1)
        End If

        UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackR1.L0_CMD_FREQUENCY_SWITCH, nudLoop1Fsw.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackR1.L1_CMD_FREQUENCY_SWITCH, nudLoop2Fsw.Value)

        If Device(SelectedDeviceIndex).LoopNumber(0).VoutControlMode = "PMBus" Then
            UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackR1.L0_CMD_VOUT_COMMAND, nudLoop1Vboot.Value)
        ElseIf Device(SelectedDeviceIndex).LoopNumber(0).VoutControlMode = "AVS" Then
            UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackR1.L0_AVS_VOUT_VOLTAGE, nudLoop1Vboot.Value)
        End If

        If Device(SelectedDeviceIndex).LoopNumber(1).VoutControlMode = "PMBus" Then
            UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackR1.L1_CMD_VOUT_COMMAND, nudLoop2Vboot.Value)
        ElseIf Device(SelectedDeviceIndex).LoopNumber(1).VoutControlMode = "AVS" Then
            UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackR1.L1_AVS_VOUT_VOLTAGE, nudLoop2Vboot.Value)
        End If

        ' The final Else covers both the Disabled button and the case where no loop 1 button is
        ' checked, so either one stores 3.
        If radLoop1NTC.Checked = True Then
            UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackR1.CNFG_TSEN_SEL_MODE_TSEN1, 0)
        ElseIf radLoop1TravelerInternal.Checked = True Then
            UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackR1.CNFG_TSEN_SEL_MODE_TSEN1, 1)
        ElseIf radLoop1TravelerEnternal.Checked = True Then
            UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackR1.CNFG_TSEN_SEL_MODE_TSEN1, 2)
        Else
            UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackR1.CNFG_TSEN_SEL_MODE_TSEN1, 3)
        End If

        If radLoop2NTC.Checked = True Then
            UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackR1.CNFG_TSEN_SEL_MODE_TSEN2, 0)
        ElseIf radLoop2TravelerInternal.Checked = True Then
            UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackR1.CNFG_TSEN_SEL_MODE_TSEN2, 1)
        ElseIf radLoop2TravelerEnternal.Checked = True Then
            UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackR1.CNFG_TSEN_SEL_MODE_TSEN2, 2)
        Else
            UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackR1.CNFG_TSEN_SEL_MODE_TSEN2, 3)
        End If

        ' Only the loop 1 field is saved; the ValueChanged handlers keep the loop 2 field
        ' identical to it.
        UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackR1.PMB_DEVICE_ADDR, nudLoop1PMBus.Value)
    End Sub

    ''' <summary>
    ''' Sends the lock, offset and I2C address registers one at a time, then the whole device. It
    ''' sums every returned status into one result shown on MainForm's status strip.
    ''' </summary>
    Private Sub UpdateRegister()
        Dim tempStatus As Integer
        Dim addressOffset As Byte = 0

        ' The orange background marks a write in progress, and a second call skips all the I2C
        ' work until it is reset to white at the end. UpdatePhaseCount still runs either way.
        If tssMessage.BackColor <> Color.Orange Then
            tssMessage.BackColor = Color.Orange
            ' The address lock is cleared and sent before the offset and address registers are
            ' written.
            UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackR1.I2C_PMB_ADDR_LOCK, 0)
            tempStatus = pmbWriteRegister(SaddlebackR1.I2C_PMB_ADDR_LOCK.Address)

            UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackR1.I2C_USE_ADDR_OFFSET, Bln2Int(chkI2CResistorOffset.Checked))
            tempStatus = tempStatus + pmbWriteRegister(SaddlebackR1.I2C_USE_ADDR_OFFSET.Address)

            ' When the resistor offset is enabled, PROG_PIN_VALUE is added to the addresses kept
            ' in the Device record. For example, a base of 64 with a pin value of 3 gives 67,
            ' while the register itself keeps 64.
            If GetWordRegisterValue(SelectedDeviceIndex, SaddlebackR1.I2C_USE_ADDR_OFFSET) = 1 Then
                addressOffset = GetWordRegisterValue(SelectedDeviceIndex, SaddlebackR1.PROG_PIN_VALUE)
            End If

            UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackR1.I2C_DEVICE_ADDR, nudI2cAddress.Value)
            tempStatus = tempStatus + pmbWriteRegister(SaddlebackR1.I2C_DEVICE_ADDR.Address)
            Device(SelectedDeviceIndex).i2cAddress = nudI2cAddress.Value + addressOffset

            Device(SelectedDeviceIndex).LoopNumber(0).PMBusAddress = nudLoop1PMBus.Value + addressOffset
            Device(SelectedDeviceIndex).LoopNumber(1).PMBusAddress = nudLoop2PMBus.Value + addressOffset

            ' Reapplies the Vboot words, so the device write below carries them even when this
            ' method is called without SaveSettings.
            If Device(SelectedDeviceIndex).LoopNumber(0).VoutControlMode = "PMBus" Then
                UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackR1.L0_CMD_VOUT_COMMAND, nudLoop1Vboot.Value)
            ElseIf Device(SelectedDeviceIndex).LoopNumber(0).VoutControlMode = "AVS" Then
                UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackR1.L0_AVS_VOUT_VOLTAGE, nudLoop1Vboot.Value)
            End If

            If Device(SelectedDeviceIndex).LoopNumber(1).VoutControlMode = "PMBus" Then
                UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackR1.L1_CMD_VOUT_COMMAND, nudLoop2Vboot.Value)
            ElseIf Device(SelectedDeviceIndex).LoopNumber(1).VoutControlMode = "AVS" Then
                UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackR1.L1_AVS_VOUT_VOLTAGE, nudLoop2Vboot.Value)
            End If

            tempStatus = tempStatus + i2cWriteSaddlebackDevice()
            ' Only a sum of exactly -1 reports a USB problem. Two failures of -1 each sum to -2
            ' and produce the I2C message instead.
            If tempStatus = 0 Then
                MainForm.tssMessage.Text = "Ready"
                MainForm.tssMessage.ForeColor = Color.Black
            ElseIf tempStatus = -1 Then
                MainForm.tssMessage.Text = "Check USB cable connections"
                MainForm.tssMessage.ForeColor = Color.Red
            Else
                MainForm.tssMessage.Text = "Check device 3.3V and i2c connection/address"
                MainForm.tssMessage.ForeColor = Color.Red
            End If

            tssMessage.BackColor = Color.White
        End If
        UpdatePhaseCount(SelectedDeviceIndex)
    End Sub

    ''' <summary>
    ''' A zero address shows the loop as off. Copying to the other field fires its handler, which
    ''' copies the same value back. Because NumericUpDown raises ValueChanged only on an actual
    ''' change, the two fields settle once they are equal.
    ''' </summary>
    Private Sub nudLoop1PMBus_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudLoop1PMBus.ValueChanged
        If nudLoop1PMBus.Value = 0 Then
            lblLoop1Off.Visible = True
        Else
            lblLoop1Off.Visible = False
        End If
        SetValue(nudLoop2PMBus, nudLoop1PMBus.Value)
    End Sub

    ''' <summary>
    ''' Mirror of the loop 1 handler, so editing either field updates both.
    ''' </summary>
    Private Sub nudLoop2PMBus_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudLoop2PMBus.ValueChanged
        If nudLoop2PMBus.Value = 0 Then
            lblLoop2Off.Visible = True
        Else
            lblLoop2Off.Visible = False
        End If
        SetValue(nudLoop1PMBus, nudLoop2PMBus.Value)
    End Sub

    ''' <summary>
    ''' PMBus mode shows the raw word scaled by 2 to the power of the exponent. AVS mode treats the
    ''' value as millivolts, so 850 shows 0.850 V. Other modes leave the label unchanged.
    ''' </summary>
    Private Sub nudLoop1Vboot_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudLoop1Vboot.ValueChanged
        Select Case Device(SelectedDeviceIndex).LoopNumber(0).VoutControlMode
            Case "PMBus"
                lblLoop1Vboot.Text = Format(nudLoop1Vboot.Value * (2.0 ^ loop1VoutExponent), "0.0000") & " V"
            Case "AVS"
                lblLoop1Vboot.Text = Format(nudLoop1Vboot.Value / 1000, "0.000") & " V"
        End Select
    End Sub

    ''' <summary>
    ''' Same conversion for loop 2, using the loop 2 exponent and control mode.
    ''' </summary>
    Private Sub nudLoop2Vboot_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudLoop2Vboot.ValueChanged
        Select Case Device(SelectedDeviceIndex).LoopNumber(1).VoutControlMode
            Case "PMBus"
                lblLoop2Vboot.Text = Format(nudLoop2Vboot.Value * (2.0 ^ loop2VoutExponent), "0.0000") & " V"
            Case "AVS"
                lblLoop2Vboot.Text = Format(nudLoop2Vboot.Value / 1000, "0.000") & " V"
        End Select
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Keeps the total at 10 phases or fewer by reducing loop 2. For example, raising loop 1 to 7
    ''' while loop 2 is 5 sets loop 2 to 3. The label shows Disable for 0.
    ''' </summary>
    Private Sub nudLoop1Phase_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudLoop1Phase.ValueChanged
        If nudLoop1Phase.Value + nudLoop2Phase.Value > 10 Then
            SetValue(nudLoop2Phase, 10 - nudLoop1Phase.Value)
        End If

        If nudLoop1Phase.Value = 0 Then
            Label3.Text = "Disable"
        Else
            Label3.Text = "Φ"
        End If
    End Sub

    ''' <summary>
    ''' Same rule in the other direction: raising loop 2 reduces loop 1 so the sum stays at 10 or
    ''' below.
    ''' </summary>
    Private Sub nudLoop2Phase_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudLoop2Phase.ValueChanged
        If nudLoop1Phase.Value + nudLoop2Phase.Value > 10 Then
            SetValue(nudLoop1Phase, 10 - nudLoop2Phase.Value)
        End If

        If nudLoop2Phase.Value = 0 Then
            Label2.Text = "Disable"
        Else
            Label2.Text = "Φ"
        End If
    End Sub

End Class
