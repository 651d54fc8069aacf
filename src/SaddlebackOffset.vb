''' <summary>
''' Dialog for editing the calibration offsets of the selected device's two loops. On load it reads
''' each offset register into a numeric control, and each control's ValueChanged handler shows the
''' raw value converted to amps, degrees, percent or millivolts in a matching label. Apply and OK
''' both go through UpdateRegister, which encodes the Iout offsets for the PMBus command, writes the
''' other offsets as word registers, then triggers one device write and reports the outcome on the
''' main form's status strip. Cancel closes without writing. All reads and writes use the shared
''' SelectedDeviceIndex.
''' </summary>
Public Class SaddlebackOffset

    Private PMBusRegisterAddress As Integer

    Private Sub OffsetForm_Load(sender As Object, e As EventArgs) Handles Me.Load

        ' Loop 1 uses the L0 registers and PMBus page 0, and loop 2 below uses L1 and page 1. Iout
        ' offset is the only value read through the PMBus path rather than as a word register.
        SetValue(nudLoop1FineVoutOffset, GetWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L0_FINE_VOUT_ADJUST))
        SetValue(nudLoop1IoutOffset, GetPmbRegisterValue(SelectedDeviceIndex, 0, SaddlebackRegisterList.PMBusCommands.fixed_offset_adjust, False))
        SetValue(nudLoop1IinOffset, GetWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L0_IIN_FIXED_OFFSET))
        SetValue(nudLoop1IinPerPhaseOffset, GetWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L0_IIN_PER_PHASE_OFFSET))
        SetValue(nudLoop1TemperatureOffset, GetWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L0_TEMPERATURE_OFFSET))
        SetValue(nudLoop1DutyCycleOffset, GetWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L0_DUTYC_ADJ))

        SetValue(nudLoop2FineVoutOffset, GetWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L1_FINE_VOUT_ADJUST))
        SetValue(nudLoop2IoutOffset, GetPmbRegisterValue(SelectedDeviceIndex, 1, SaddlebackRegisterList.PMBusCommands.fixed_offset_adjust, False))
        SetValue(nudLoop2IinOffset, GetWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L1_IIN_FIXED_OFFSET))
        SetValue(nudLoop2IinPerPhaseOffset, GetWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L1_IIN_PER_PHASE_OFFSET))
        SetValue(nudLoop2TemperatureOffset, GetWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L1_TEMPERATURE_OFFSET))
        SetValue(nudLoop2DutyCycleOffset, GetWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L1_DUTYC_ADJ))

    End Sub

    Private Sub UpdateRegister()
        Dim i2cWriteResult As Integer
        Dim LowByte As Byte
        Dim HighByte As Byte
        Dim OutValue As Integer

        ' The orange back color of this form's status item acts as a busy flag. A second call
        ' while an update is running returns at once, and the color is set back to white only at
        ' the end.
        If tssMessage.BackColor = Color.Orange Then Exit Sub

        tssMessage.BackColor = Color.Orange

        ' The Iout offset is counted in 0.25 A steps and stored as an 11-bit two's complement
        ' field. Example: -0.5 A gives -2, then 2048 - 2 = 2046, so LowByte = 254 and OutValue \
        ' 256 = 7, which is added to the fixed 11110000 pattern filling the high byte's top bits.
        OutValue = nudLoop1IoutOffset.Value / 0.25
        If OutValue < 0 Then OutValue = 2048 + OutValue '11 bits; 2^11 = 2048
        LowByte = OutValue Mod 256
        HighByte = Bin2Byte("11110000") + CByte(OutValue \ 256)
        UpdatePmbRegisterValue(SelectedDeviceIndex, 0, SaddlebackRegisterList.PMBusCommands.fixed_offset_adjust, LowByte, HighByte)

        ' The remaining loop 1 offsets are written as raw control values with no scaling; only the
        ' labels show converted units.
        UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L0_FINE_VOUT_ADJUST, nudLoop1FineVoutOffset.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L0_IIN_FIXED_OFFSET, nudLoop1IinOffset.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L0_IIN_PER_PHASE_OFFSET, nudLoop1IinPerPhaseOffset.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L0_TEMPERATURE_OFFSET, nudLoop1TemperatureOffset.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L0_DUTYC_ADJ, nudLoop1DutyCycleOffset.Value)

        ' Same encoding as loop 1, sent to PMBus page 1.
        OutValue = nudLoop2IoutOffset.Value / 0.25
        If OutValue < 0 Then OutValue = 2048 + OutValue '11 bits; 2^11 = 2048
        LowByte = OutValue Mod 256
        HighByte = Bin2Byte("11110000") + CByte(OutValue \ 256)
        UpdatePmbRegisterValue(SelectedDeviceIndex, 1, SaddlebackRegisterList.PMBusCommands.fixed_offset_adjust, LowByte, HighByte)

        UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L1_FINE_VOUT_ADJUST, nudLoop2FineVoutOffset.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L1_IIN_FIXED_OFFSET, nudLoop2IinOffset.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L1_IIN_PER_PHASE_OFFSET, nudLoop2IinPerPhaseOffset.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L1_TEMPERATURE_OFFSET, nudLoop2TemperatureOffset.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L1_DUTYC_ADJ, nudLoop2DutyCycleOffset.Value)

        ' i2cWriteSaddlebackDevice takes no arguments and is called only after all register
        ' updates above. When i2cOK does not match the Saddleback address type it is not called,
        ' and the main form's status text is left unchanged.
        If Device(SelectedDeviceIndex).i2cOK = AddressType.Saddleback Then
            ' 0 means success, -1 points to the USB link, and any other code points to device
            ' power or the i2c connection/address.
            i2cWriteResult = i2cWriteSaddlebackDevice()
            If i2cWriteResult = 0 Then
                MainForm.tssMessage.Text = "Ready"
                MainForm.tssMessage.ForeColor = Color.Black
            ElseIf i2cWriteResult = -1 Then
                MainForm.tssMessage.Text = "Check USB cable connections"
                MainForm.tssMessage.ForeColor = Color.Red
            Else
                MainForm.tssMessage.Text = "Check device 3.3V and i2c connection/address"
                MainForm.tssMessage.ForeColor = Color.Red
            End If
        End If

        ' Clears the busy flag set above so later Apply or OK clicks can write again.
        tssMessage.BackColor = Color.White 'Restore alert color

    End Sub

    Private Sub btnApply_Click(sender As Object, e As EventArgs) Handles btnApply.Click
        Call UpdateRegister()
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' UpdateRegister returns no result, so OK closes the form even when the write reported an
        ' error.
        Call UpdateRegister()
        Call Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Call Me.Close()
    End Sub

    Private Sub nudLoop1IoutOffset_ValueChanged(sender As Object, e As EventArgs) Handles nudLoop1IoutOffset.ValueChanged
        ' Iout labels show the control value directly in amps; the 0.25 A scaling is applied only
        ' when writing.
        lblLoop1IoutOffset.Text = nudLoop1IoutOffset.Value & " A"
    End Sub

    Private Sub nudLoop1IinOffset_ValueChanged(sender As Object, e As EventArgs) Handles nudLoop1IinOffset.ValueChanged
        ' The value passes through Int2Bin at width 5 and back through Bin2Int with its True flag,
        ' then is divided by 32. For example, a result of 4 reads 0.125 A.
        lblLoop1IinOffset.Text = Format(Bin2Int(Int2Bin(nudLoop1IinOffset.Value, 5), True) / 32, "0.000") & " A"
    End Sub

    Private Sub nudLoop1IinPerPhaseOffset_ValueChanged(sender As Object, e As EventArgs) Handles nudLoop1IinPerPhaseOffset.ValueChanged
        ' Same conversion as the Iin offset but divided by 128, so a result of 4 reads 0.031 A.
        lblLoop1IinPerPhaseOffset.Text = Format(Bin2Int(Int2Bin(nudLoop1IinPerPhaseOffset.Value, 5), True) / 128, "0.000") & " A"
    End Sub

    Private Sub nudLoop1TemperatureOffset_ValueChanged(sender As Object, e As EventArgs) Handles nudLoop1TemperatureOffset.ValueChanged
        ' No scaling: the converted result is shown as whole degrees.
        lblLoop1TemperatureOffset.Text = Format(Bin2Int(Int2Bin(nudLoop1TemperatureOffset.Value, 5), True), "0") & " C"
    End Sub

    Private Sub nudLoop1DutyCycleOffset_ValueChanged(sender As Object, e As EventArgs) Handles nudLoop1DutyCycleOffset.ValueChanged
        ' The converted result is treated as a fraction of 256 and shown as a percent; a result of
        ' 16 reads 6.25 %.
        lblLoop1DutyCycleOffset.Text = Format(Bin2Int(Int2Bin(nudLoop1DutyCycleOffset.Value, 5), True) / 256 * 100, "0.00") & " %"
    End Sub

    Private Sub nudLoop2IoutOffset_ValueChanged(sender As Object, e As EventArgs) Handles nudLoop2IoutOffset.ValueChanged
        ' The loop 2 label handlers repeat the loop 1 handlers with the same widths and scales.
        lblLoop2IoutOffset.Text = nudLoop2IoutOffset.Value & " A"
    End Sub

    Private Sub nudLoop2IinOffset_ValueChanged(sender As Object, e As EventArgs) Handles nudLoop2IinOffset.ValueChanged
        lblLoop2IinOffset.Text = Format(Bin2Int(Int2Bin(nudLoop2IinOffset.Value, 5), True) / 32, "0.000") & " A"
    End Sub

    Private Sub nudLoop2IinPerPhaseOffset_ValueChanged(sender As Object, e As EventArgs) Handles nudLoop2IinPerPhaseOffset.ValueChanged
        lblLoop2IinPerPhaseOffset.Text = Format(Bin2Int(Int2Bin(nudLoop2IinPerPhaseOffset.Value, 5), True) / 128, "0.000") & " A"
    End Sub

    Private Sub nudLoop2TemperatureOffset_ValueChanged(sender As Object, e As EventArgs) Handles nudLoop2TemperatureOffset.ValueChanged
        lblLoop2TemperatureOffset.Text = Format(Bin2Int(Int2Bin(nudLoop2TemperatureOffset.Value, 5), True), "0") & " C"
    End Sub

    Private Sub nudLoop2DutyCycleOffset_ValueChanged(sender As Object, e As EventArgs) Handles nudLoop2DutyCycleOffset.ValueChanged
        lblLoop2DutyCycleOffset.Text = Format(Bin2Int(Int2Bin(nudLoop2DutyCycleOffset.Value, 5), True) / 256 * 100, "0.00") & " %"
    End Sub

    Private Sub nudLoop1FineVoutOffset_ValueChanged(sender As Object, e As EventArgs) Handles nudLoop1FineVoutOffset.ValueChanged
        ' Fine Vout uses width 7 and a 5/8 mV step, so a converted result of 8 reads 5.000 mV.
        lblLoop1FineVoutOffset.Text = Format((Bin2Int(Int2Bin(nudLoop1FineVoutOffset.Value, 7), True) * 5) / 8, "0.000") & " mV"
    End Sub

    Private Sub nudLoop2FineVoutOffset_ValueChanged(sender As Object, e As EventArgs) Handles nudLoop2FineVoutOffset.ValueChanged
        ' Same conversion as loop 1 fine Vout.
        lblLoop2FineVoutOffset.Text = Format((Bin2Int(Int2Bin(nudLoop2FineVoutOffset.Value, 7), True) * 5) / 8, "0.000") & " mV"
    End Sub
End Class
