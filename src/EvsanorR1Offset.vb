' Loads the offset and duty-cycle adjustment settings of two loops from the selected device into
' numeric controls, shows each setting in engineering units beside its control, and writes them
' back on Apply or OK. Form load reads register &H39 through GetPmbRegisterValue on pages 0 and 1,
' and the named word registers through GetWordRegisterValue. UpdateRegister passes every value to
' the Update calls first and only afterwards calls i2cWriteEvsanorDevice once, reporting the
' outcome on MainForm's status strip.
Imports BelbeTia.EvsanorR1RegisterList.EvsanorR1

Public Class EvsanorR1Offset

    Private PMBusRegisterAddress As Integer

    ''' <summary>
    ''' Loop 1 uses page 0 and the L0_ registers, and loop 2 uses page 1 and the L1_ registers;
    ''' UpdateRegister writes back to the same pairs.
    ''' </summary>
    Private Sub OffsetForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        SetValue(nudLoop1IoutOffset, GetPmbRegisterValue(SelectedDeviceIndex, 0, &H39, False))
        SetValue(nudLoop1IinOffset, GetWordRegisterValue(SelectedDeviceIndex, L0_IIN_FIXED_OFFSET))
        SetValue(nudLoop1IinPerPhaseOffset, GetWordRegisterValue(SelectedDeviceIndex, L0_IIN_PER_PHASE_OFFSET))
        SetValue(nudLoop1TemperatureOffset, GetWordRegisterValue(SelectedDeviceIndex, L0_TEMPERATURE_OFFSET))
        SetValue(nudLoop1DutyCycleOffset, GetWordRegisterValue(SelectedDeviceIndex, L0_DUTYC_ADJ))

        SetValue(nudLoop2IoutOffset, GetPmbRegisterValue(SelectedDeviceIndex, 1, &H39, False))
        SetValue(nudLoop2IinOffset, GetWordRegisterValue(SelectedDeviceIndex, L1_IIN_FIXED_OFFSET))
        SetValue(nudLoop2IinPerPhaseOffset, GetWordRegisterValue(SelectedDeviceIndex, L1_IIN_PER_PHASE_OFFSET))
        SetValue(nudLoop2TemperatureOffset, GetWordRegisterValue(SelectedDeviceIndex, L1_TEMPERATURE_OFFSET))
        SetValue(nudLoop2DutyCycleOffset, GetWordRegisterValue(SelectedDeviceIndex, L1_DUTYC_ADJ))
    End Sub

    Private Sub UpdateRegister()
        ' The orange back color of the form's own status label doubles as a busy flag. A second
        ' call while one is in progress does nothing, and the color goes back to white only after
        ' the device write.
        If tssMessage.BackColor <> Color.Orange Then
            tssMessage.BackColor = Color.Orange

            Dim i As Integer
            Dim DataLByte As Byte
            Dim DataHByte As Byte

            'Loop 1 Iout offset
            i = nudLoop1IoutOffset.Value / 0.25

            ' Negative steps are folded into 11-bit two's complement, so -1.5 A gives -6 and then
            ' 2042. For step counts from -1024 to 2047, this keeps i within 0 to 2047.
            If i < 0 Then i = 2048 + i

            ' i Mod 256 is the low byte, and i \ 256 (0 to 7 for i in 0..2047) is added to the
            ' "11110000" pattern for the high byte. For example, 2042 gives a low byte of 250 and
            ' the pattern plus 7, while 8 (2.0 A) gives 8 and the bare pattern.
            DataLByte = i Mod 256
            DataHByte = Bin2Byte("11110000") + CByte(i \ 256)

            ' The bytes are passed low byte first, to page 0.
            UpdatePmbRegisterValue(SelectedDeviceIndex, 0, &H39, DataLByte, DataHByte)

            'Loop1 Iin Fixed offset            
            UpdateWordRegisterValue(SelectedDeviceIndex, L0_IIN_FIXED_OFFSET, Convert.ToInt32(nudLoop1IinOffset.Value))

            'Loop1 Iin Per phase offset
            UpdateWordRegisterValue(SelectedDeviceIndex, L0_IIN_PER_PHASE_OFFSET, Convert.ToInt32(nudLoop1IinPerPhaseOffset.Value))

            'Loop1 Temperature offset
            UpdateWordRegisterValue(SelectedDeviceIndex, L0_TEMPERATURE_OFFSET, Convert.ToInt32(nudLoop1TemperatureOffset.Value))

            'Loop1 Duty Cycle Adjustment
            UpdateWordRegisterValue(SelectedDeviceIndex, L0_DUTYC_ADJ, Convert.ToInt32(nudLoop1DutyCycleOffset.Value))

            'Loop 2 Iout offset
            i = nudLoop2IoutOffset.Value / 0.25

            ' Loop 2 uses the same encoding as loop 1 and reuses i and both byte variables.
            If i < 0 Then i = 2048 + i

            DataLByte = i Mod 256
            DataHByte = Bin2Byte("11110000") + CByte(i \ 256)

            ' Loop 2's Iout offset goes to page 1.
            UpdatePmbRegisterValue(SelectedDeviceIndex, 1, &H39, DataLByte, DataHByte)

            'Loop 2 Iin Fixed offset
            UpdateWordRegisterValue(SelectedDeviceIndex, L1_IIN_FIXED_OFFSET, Convert.ToInt32(nudLoop2IinOffset.Value))

            'Loop 2 Iin Per phase offset
            UpdateWordRegisterValue(SelectedDeviceIndex, L1_IIN_PER_PHASE_OFFSET, Convert.ToInt32(nudLoop2IinPerPhaseOffset.Value))

            'Loop 2 Temperature offset
            UpdateWordRegisterValue(SelectedDeviceIndex, L1_TEMPERATURE_OFFSET, Convert.ToInt32(nudLoop2TemperatureOffset.Value))

            'Loop 2 Duty Cycle Adjustment            
            UpdateWordRegisterValue(SelectedDeviceIndex, L1_DUTYC_ADJ, Convert.ToInt32(nudLoop2DutyCycleOffset.Value))

            ' The device write runs only when i2cOK is 2; otherwise the Update calls above are the
            ' only effect.
            If Device(SelectedDeviceIndex).i2cOK = 2 Then
                ' The write result picks the message: 0 means success, -1 points at the USB cable,
                ' and any other value points at the device supply or i2c address.
                Select Case i2cWriteEvsanorDevice()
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

            ' This runs whether or not the write happened, and it releases the busy flag.
            tssMessage.BackColor = Color.White
        End If
    End Sub

    Private Sub btnApply_Click(sender As Object, e As EventArgs) Handles btnApply.Click
        UpdateRegister()
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' OK writes before closing, while Cancel closes without writing anything.
        UpdateRegister()
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub nudLoop1IoutOffset_ValueChanged(sender As Object, e As EventArgs) Handles nudLoop1IoutOffset.ValueChanged
        ' The Iout offset is shown in amps as entered; the 0.25 A quantization happens only when
        ' the value is written.
        lblLoop1IoutOffset.Text = nudLoop1IoutOffset.Value & " A"
    End Sub

    Private Sub nudLoop1IinOffset_ValueChanged(sender As Object, e As EventArgs) Handles nudLoop1IinOffset.ValueChanged
        ' The raw value goes through Int2Bin with width 5 and Bin2Int with True, then is scaled by
        ' 1/32 A, so a converted 16 reads 0.500 A.
        lblLoop1IinOffset.Text = Format(Bin2Int(Int2Bin(Convert.ToInt32(nudLoop1IinOffset.Value), 5), True) / 32, "0.000") & " A"
    End Sub

    Private Sub nudLoop1IinPerPhaseOffset_ValueChanged(sender As Object, e As EventArgs) Handles nudLoop1IinPerPhaseOffset.ValueChanged
        ' This uses the same conversion scaled by 1/128 A, so a converted 16 reads 0.125 A.
        lblLoop1IinPerPhaseOffset.Text = Format(Bin2Int(Int2Bin(Convert.ToInt32(nudLoop1IinPerPhaseOffset.Value), 5), True) / 128, "0.000") & " A"
    End Sub

    Private Sub nudLoop1TemperatureOffset_ValueChanged(sender As Object, e As EventArgs) Handles nudLoop1TemperatureOffset.ValueChanged
        ' This uses the same conversion, shown as whole degrees with no scaling.
        lblLoop1TemperatureOffset.Text = Format(Bin2Int(Int2Bin(Convert.ToInt32(nudLoop1TemperatureOffset.Value), 5), True), "0") & " C"
    End Sub

    Private Sub nudLoop1DutyCycleOffset_ValueChanged(sender As Object, e As EventArgs) Handles nudLoop1DutyCycleOffset.ValueChanged
        ' The value is scaled by 1/256 and shown as a percentage, so a converted 16 reads 6.25 %.
        lblLoop1DutyCycleOffset.Text = Format(Bin2Int(Int2Bin(Convert.ToInt32(nudLoop1DutyCycleOffset.Value), 5), True) / &H100 * 100, "0.00") & " %"
    End Sub

    Private Sub nudLoop2IoutOffset_ValueChanged(sender As Object, e As EventArgs) Handles nudLoop2IoutOffset.ValueChanged
        ' The loop 2 labels use the same conversions and scales as loop 1.
        lblLoop2IoutOffset.Text = nudLoop2IoutOffset.Value & " A"
    End Sub

    Private Sub nudLoop2IinOffset_ValueChanged(sender As Object, e As EventArgs) Handles nudLoop2IinOffset.ValueChanged
        lblLoop2IinOffset.Text = Format(Bin2Int(Int2Bin(Convert.ToInt32(nudLoop2IinOffset.Value), 5), True) / 32, "0.000") & " A"
    End Sub

    Private Sub nudLoop2IinPerPhaseOffset_ValueChanged(sender As Object, e As EventArgs) Handles nudLoop2IinPerPhaseOffset.ValueChanged
        lblLoop2IinPerPhaseOffset.Text = Format(Bin2Int(Int2Bin(Convert.ToInt32(nudLoop2IinPerPhaseOffset.Value), 5), True) / 128, "0.000") & " A"
    End Sub

    Private Sub nudLoop2TemperatureOffset_ValueChanged(sender As Object, e As EventArgs) Handles nudLoop2TemperatureOffset.ValueChanged
        lblLoop2TemperatureOffset.Text = Format(Bin2Int(Int2Bin(Convert.ToInt32(nudLoop2TemperatureOffset.Value), 5), True), "0") & " C"
    End Sub

    Private Sub nudLoop2DutyCycleOffset_ValueChanged(sender As Object, e As EventArgs) Handles nudLoop2DutyCycleOffset.ValueChanged
        lblLoop2DutyCycleOffset.Text = Format(Bin2Int(Int2Bin(Convert.ToInt32(nudLoop2DutyCycleOffset.Value), 5), True) / &H100 * 100, "0.00") & " %"
    End Sub
End Class
