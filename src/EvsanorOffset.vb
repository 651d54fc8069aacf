''' <summary>
''' A settings form that reads per-loop offset values from the selected device into numeric
''' controls, shows each one converted to physical units in a label, and writes them back when Apply
''' or OK is pressed. The two loops are handled the same way: the first uses the L0 registers and
''' loop argument 0, and the second uses the L1 registers and loop argument 1. The Iout offset is
''' stored in PMBus register 57 as two hand-built bytes, while the other four values go to word
''' registers unchanged. After the registers are updated, one device write is triggered, and its
''' result is reported on the main form's status strip.
''' </summary>
Public Class EvsanorOffset

    ' ***** LOCAL VARIABLE *****
    Dim PMBusRegisterAddress As Integer

    ''' <summary>
    ''' The Iout offsets come from PMBus register 57 with the loop argument, and every other control
    ''' is loaded from its loop's word register.
    ''' </summary>
    Private Sub OffsetForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        UtilityModule.SetValue(nudLoop1IoutOffset, UsbCommandModule.GetPmbRegisterValue(GlobalVariables.SelectedDeviceIndex, 0, 57, False))
        UtilityModule.SetValue(nudLoop1IinOffset, UsbCommandModule.GetWordRegisterValue(GlobalVariables.SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L0_IIN_FIXED_OFFSET))
        UtilityModule.SetValue(nudLoop1IinPerPhaseOffset, UsbCommandModule.GetWordRegisterValue(GlobalVariables.SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L0_IIN_PER_PHASE_OFFSET))
        UtilityModule.SetValue(nudLoop1TemperatureOffset, UsbCommandModule.GetWordRegisterValue(GlobalVariables.SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L0_TEMPERATURE_OFFSET))
        UtilityModule.SetValue(nudLoop1DutyCycleOffset, UsbCommandModule.GetWordRegisterValue(GlobalVariables.SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L0_DUTYC_ADJ))

        UtilityModule.SetValue(nudLoop2IoutOffset, UsbCommandModule.GetPmbRegisterValue(GlobalVariables.SelectedDeviceIndex, 1, 57, False))
        UtilityModule.SetValue(nudLoop2IinOffset, UsbCommandModule.GetWordRegisterValue(GlobalVariables.SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L1_IIN_FIXED_OFFSET))
        UtilityModule.SetValue(nudLoop2IinPerPhaseOffset, UsbCommandModule.GetWordRegisterValue(GlobalVariables.SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L1_IIN_PER_PHASE_OFFSET))
        UtilityModule.SetValue(nudLoop2TemperatureOffset, UsbCommandModule.GetWordRegisterValue(GlobalVariables.SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L1_TEMPERATURE_OFFSET))
        UtilityModule.SetValue(nudLoop2DutyCycleOffset, UsbCommandModule.GetWordRegisterValue(GlobalVariables.SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L1_DUTYC_ADJ))

    End Sub

    Private Sub UpdateRegister()
        ' The orange back colour works as a busy flag, so a second call made while one is still
        ' running does nothing until the colour is reset to white at the end.
        If tssMessage.BackColor <> Color.Orange Then
            tssMessage.BackColor = Color.Orange

            Dim Value As Integer
            Dim LSB, MSB As Byte
            ' Iout is sent in steps of 0.25 A, and assigning the Decimal quotient to an Integer
            ' rounds it. For example, -1.5 A gives -6, which becomes 2048 - 6 = 2042, an 11-bit
            ' two's complement value.
            Value = nudLoop1IoutOffset.Value / 0.25
            If Value < 0 Then
                Value = 2048 + Value
            End If
            ' With 2042, LSB = 250 and MSB = 240 + 7. The high bits 11110 follow the PMBus
            ' Linear11 layout with exponent -2, matching the 0.25 scale. The mantissa must stay
            ' within -1024..1023 so that Value \ 256 fits in three bits.
            LSB = Value Mod 256
            MSB = UtilityModule.Bin2Byte("11110000") + CByte(Value \ 256)
            UsbCommandModule.UpdatePmbRegisterValue(GlobalVariables.SelectedDeviceIndex, 0, 57, LSB, MSB)
            ' Word registers take the raw control value, and the labels show its scaled meaning.
            UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L0_IIN_FIXED_OFFSET, nudLoop1IinOffset.Value)
            UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L0_IIN_PER_PHASE_OFFSET, nudLoop1IinPerPhaseOffset.Value)
            UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L0_TEMPERATURE_OFFSET, nudLoop1TemperatureOffset.Value)
            UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L0_DUTYC_ADJ, nudLoop1DutyCycleOffset.Value)

            Value = nudLoop2IoutOffset.Value / 0.25
            If Value < 0 Then
                Value = 2048 + Value
            End If
            LSB = Value Mod 256
            MSB = UtilityModule.Bin2Byte("11110000") + CByte(Value \ 256)
            UsbCommandModule.UpdatePmbRegisterValue(GlobalVariables.SelectedDeviceIndex, 1, 57, LSB, MSB)
            UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L1_IIN_FIXED_OFFSET, nudLoop2IinOffset.Value)
            UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L1_IIN_PER_PHASE_OFFSET, nudLoop2IinPerPhaseOffset.Value)
            UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L1_TEMPERATURE_OFFSET, nudLoop2TemperatureOffset.Value)
            UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L1_DUTYC_ADJ, nudLoop2DutyCycleOffset.Value)

            ' The device write runs only when i2cOK is 2, so in any other state the register
            ' updates above are not followed by a write and the status text is left unchanged.
            If GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).i2cOK = 2 Then
                ' A return of 0 means success, -1 points to the USB link, and any other value
                ' points to device power or i2c.
                Select Case UsbCommandModule.i2cWriteEvsanorDevice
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
            End If
            ' Clearing the flag lets the next Apply or OK write again.
            tssMessage.BackColor = Color.White

        End If
    End Sub

    Private Sub btnApply_Click(sender As Object, e As EventArgs) Handles btnApply.Click
        UpdateRegister()
    End Sub

    ''' <summary>
    ''' OK applies the values before closing, while Cancel closes without writing anything.
    ''' </summary>
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        UpdateRegister()
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub nudLoop1IoutOffset_ValueChanged(sender As Object, e As EventArgs) Handles nudLoop1IoutOffset.ValueChanged
        ' The control already holds amps, so the label shows the value directly.
        lblLoop1IoutOffset.Text = nudLoop1IoutOffset.Value & " A"
    End Sub

    Private Sub nudLoop1IinOffset_ValueChanged(sender As Object, e As EventArgs) Handles nudLoop1IinOffset.ValueChanged
        ' The raw value passes through Int2Bin and Bin2Int with the signed flag, and the result is
        ' divided by 32. For example, 16 shows 0.500 A.
        lblLoop1IinOffset.Text = Format(UtilityModule.Bin2Int(UtilityModule.Int2Bin(nudLoop1IinOffset.Value, 5), True) / 2 ^ 5, "0.000") & " A"
    End Sub

    Private Sub nudLoop1IinPerPhaseOffset_ValueChanged(sender As Object, e As EventArgs) Handles nudLoop1IinPerPhaseOffset.ValueChanged
        ' The per-phase offset is divided by 128, so 64 shows 0.500 A.
        lblLoop1IinPerPhaseOffset.Text = Format(UtilityModule.Bin2Int(UtilityModule.Int2Bin(nudLoop1IinPerPhaseOffset.Value, 5), True) / 2 ^ 7, "0.000") & " A"
    End Sub

    Private Sub nudLoop1TemperatureOffset_ValueChanged(sender As Object, e As EventArgs) Handles nudLoop1TemperatureOffset.ValueChanged
        ' Temperature is not scaled, so each step is one degree.
        lblLoop1TemperatureOffset.Text = Format(UtilityModule.Bin2Int(UtilityModule.Int2Bin(nudLoop1TemperatureOffset.Value, 5), True), "0") & " C"
    End Sub

    Private Sub nudLoop1DutyCycleOffset_ValueChanged(sender As Object, e As EventArgs) Handles nudLoop1DutyCycleOffset.ValueChanged
        ' Duty cycle is divided by 256 and shown as a percentage, so 1 shows 0.39 %.
        lblLoop1DutyCycleOffset.Text = Format(UtilityModule.Bin2Int(UtilityModule.Int2Bin(nudLoop1DutyCycleOffset.Value, 5), True) / 2 ^ 8 * 100, "0.00") & " %"
    End Sub

    Private Sub nudLoop2IoutOffset_ValueChanged(sender As Object, e As EventArgs) Handles nudLoop2IoutOffset.ValueChanged
        lblLoop2IoutOffset.Text = nudLoop2IoutOffset.Value & " A"
    End Sub

    ''' <summary>
    ''' Loop 2 uses the same 1/32 A step as loop 1.
    ''' </summary>
    Private Sub nudLoop2IinOffset_ValueChanged(sender As Object, e As EventArgs) Handles nudLoop2IinOffset.ValueChanged
        lblLoop2IinOffset.Text = Format(UtilityModule.Bin2Int(UtilityModule.Int2Bin(nudLoop2IinOffset.Value, 5), True) / 2 ^ 5, "0.000") & " A"
    End Sub

    ''' <summary>
    ''' This label uses the same 1/128 A step as loop 1's per-phase label.
    ''' </summary>
    Private Sub nudLoop2IinPerPhaseOffset_ValueChanged(sender As Object, e As EventArgs) Handles nudLoop2IinPerPhaseOffset.ValueChanged
        lblLoop2IinPerPhaseOffset.Text = Format(UtilityModule.Bin2Int(UtilityModule.Int2Bin(nudLoop2IinPerPhaseOffset.Value, 5), True) / 2 ^ 7, "0.000") & " A"
    End Sub

    Private Sub nudLoop2TemperatureOffset_ValueChanged(sender As Object, e As EventArgs) Handles nudLoop2TemperatureOffset.ValueChanged
        lblLoop2TemperatureOffset.Text = Format(UtilityModule.Bin2Int(UtilityModule.Int2Bin(nudLoop2TemperatureOffset.Value, 5), True), "0") & " C"
    End Sub

    ''' <summary>
    ''' This label uses the same duty-cycle scale as loop 1, so 128 shows 50.00 %.
    ''' </summary>
    Private Sub nudLoop2DutyCycleOffset_ValueChanged(sender As Object, e As EventArgs) Handles nudLoop2DutyCycleOffset.ValueChanged
        lblLoop2DutyCycleOffset.Text = Format(UtilityModule.Bin2Int(UtilityModule.Int2Bin(nudLoop2DutyCycleOffset.Value, 5), True) / 2 ^ 8 * 100, "0.00") & " %"
    End Sub

End Class
