' Lets a user view and change six offset trim registers of the selected Brother device through
' numeric controls. On load, each control is filled from the stored word value of its register.
' Each control's change handler turns its raw value into a reading with a unit, shown on the label
' beside it. Apply and Save copy every control value back into the stored registers with
' UpdateWordRegisterValue, then call i2cWriteBrotherDevice and report the result in the status
' strip; Save also closes the form. All reads and writes use the shared SelectedDeviceIndex.
Imports BelbeTia.UsbCommandModule
Imports BelbeTia.UtilityModule

Public Class BrotherOffsetAdjustment

    ''' <summary>
    ''' The register-to-control pairs here must match those in SaveSettings, or a value would be
    ''' read from one register and saved to another.
    ''' </summary>
    Private Sub BrotherOffsetAdjustment_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Set Iin Report Offset.
        SetValue(nudIinReportOffset, GetWordRegisterValue(SelectedDeviceIndex, BrotherRegisterList.Brother.CNFG_IIN_REPORT_OFFSET_TRIM))
        ' Set Orfet Neg Current Offset.
        SetValue(nudOrfetNegCurrentOffset, GetWordRegisterValue(SelectedDeviceIndex, BrotherRegisterList.Brother.CNFG_ORFET_NEG_CURR_TRIM))
        ' Set Iout Buffer Offset.
        SetValue(nudIoutBufferOffset, GetWordRegisterValue(SelectedDeviceIndex, BrotherRegisterList.Brother.CNFG_IOB_IOUT_TRIM))
        ' Set Tout Buffer Offset.
        SetValue(nudToutBufferOffset, GetWordRegisterValue(SelectedDeviceIndex, BrotherRegisterList.Brother.CNFG_IOB_TOUT_TRIM))
        ' Set Vref Buffer Offset.
        SetValue(nudVrefBufferOffset, GetWordRegisterValue(SelectedDeviceIndex, BrotherRegisterList.Brother.CNFG_IOB_VREF_TRIM))
        ' Set OVP Offset.
        SetValue(nudOVPOffset, GetWordRegisterValue(SelectedDeviceIndex, BrotherRegisterList.Brother.CNFG_OVP_OFFSET_TRIM))
    End Sub
    ' Iin Report Offset.
    Private Sub nudIinReportOffset_ValueChanged(sender As Object, e As EventArgs) Handles nudIinReportOffset.ValueChanged
        ' The raw control value goes through Int2Bin with a width of 4 and back through Bin2Int
        ' with True, and the result is shown unscaled; every handler below uses the same round
        ' trip.
        Dim mIinReportOffset As Single = Bin2Int(Int2Bin(nudIinReportOffset.Value, 4), True)
        lblIinReportOffset.Text = Format(mIinReportOffset, "0.00") & " A"
    End Sub

    Private Sub nudOrfetNegCurrentOffset_ValueChanged(sender As Object, e As EventArgs) Handles nudOrfetNegCurrentOffset.ValueChanged
        ' Unlike the plain offsets, this one is scaled: if the round trip yields 3, the label
        ' shows 3 * 2.5 - 20 = -12.50 A, and 8 gives 0.00 A.
        Dim mOrfetNegCurrentOffset As Single = Bin2Int(Int2Bin(nudOrfetNegCurrentOffset.Value, 4), True) * 2.5 - 20
        lblOrfetNegCurrentOffset.Text = Format(mOrfetNegCurrentOffset, "0.00") & " A"
    End Sub
    ' Iout  Buffer Offset.
    Private Sub nudIoutBuferOffset_ValueChanged(sender As Object, e As EventArgs) Handles nudIoutBufferOffset.ValueChanged
        Dim mIoutBufferOffset As Single = Bin2Int(Int2Bin(nudIoutBufferOffset.Value, 4), True)
        lblIoutBufferOffset.Text = Format(mIoutBufferOffset, "0.00") & " A"
    End Sub
    ' Tout  Buffer Offset.
    Private Sub nudToutBufferOffset_ValueChanged(sender As Object, e As EventArgs) Handles nudToutBufferOffset.ValueChanged
        ' Same unscaled conversion as the current offsets, only labelled in degrees C.
        Dim mToutBufferOffset As Single = Bin2Int(Int2Bin(nudToutBufferOffset.Value, 4), True)
        lblToutBufferOffset.Text = Format(mToutBufferOffset, "0.00") & " C"
    End Sub
    ' Vref  Buffer Offset.
    Private Sub nudVrefBufferOffset_ValueChanged(sender As Object, e As EventArgs) Handles nudVrefBufferOffset.ValueChanged
        Dim mVrefBufferOffset As Single = Bin2Int(Int2Bin(nudVrefBufferOffset.Value, 4), True)
        lblVrefBufferOffset.Text = Format(mVrefBufferOffset, "0.00") & " V"
    End Sub

    Private Sub nudOVPOffset_ValueChanged(sender As Object, e As EventArgs) Handles nudOVPOffset.ValueChanged
        ' Uses the same 2.5 step and -20 base as the ORFET offset, so a round-trip value of 10
        ' shows 5.00 V.
        Dim mOVPOffset As Single = Bin2Int(Int2Bin(nudOVPOffset.Value, 4), True) * 2.5 - 20
        lblOVPOffset.Text = Format(mOVPOffset, "0.00") & " V"
    End Sub
    ' Save button.
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        ' The stored registers are updated from the controls before the device write is attempted.
        SaveSettings()
        WriteToDevice()
        ' The form closes whatever status the write reported.
        Me.Close()
    End Sub
    ' Apply button.
    Private Sub btnApply_Click(sender As Object, e As EventArgs) Handles btnApply.Click
        ' Same store-then-write order as Save, but the form stays open for further edits.
        SaveSettings()
        WriteToDevice()
    End Sub
    ' Cancel button.
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' Closes without calling SaveSettings, so control changes made since loading are not
        ' stored.
        Me.Close()
    End Sub
    ' Save settings.
    Private Sub SaveSettings()
        ' Iin Report Offset.
        UpdateWordRegisterValue(SelectedDeviceIndex, BrotherRegisterList.Brother.CNFG_IIN_REPORT_OFFSET_TRIM, nudIinReportOffset.Value)
        ' Orfet Neg Current Offset.
        UpdateWordRegisterValue(SelectedDeviceIndex, BrotherRegisterList.Brother.CNFG_ORFET_NEG_CURR_TRIM, nudOrfetNegCurrentOffset.Value)
        ' Iout Buffer Offset.
        UpdateWordRegisterValue(SelectedDeviceIndex, BrotherRegisterList.Brother.CNFG_IOB_IOUT_TRIM, nudIoutBufferOffset.Value)
        ' Tout Buffer Offset.
        UpdateWordRegisterValue(SelectedDeviceIndex, BrotherRegisterList.Brother.CNFG_IOB_TOUT_TRIM, nudToutBufferOffset.Value)
        ' Vref Buffer Offset.
        UpdateWordRegisterValue(SelectedDeviceIndex, BrotherRegisterList.Brother.CNFG_IOB_VREF_TRIM, nudVrefBufferOffset.Value)
        ' Each control's raw value is stored as is, not the scaled value shown on its label.
        UpdateWordRegisterValue(SelectedDeviceIndex, BrotherRegisterList.Brother.CNFG_OVP_OFFSET_TRIM, nudOVPOffset.Value)
    End Sub
    ' Write to device.
    Private Sub WriteToDevice()
        ' Status codes from i2cWriteBrotherDevice: 0 means success, -1 is reported as a USB
        ' problem, and any other value as a device power or I2C problem.
        Dim mStatus As Integer = 0
        ' An orange status strip background blocks the whole write step, so nothing is written or
        ' reported while it stays orange.
        If tssMessage.BackColor <> Color.Orange Then
            ' If online mode and i2cOK Or ForceI2CPMBusOK then
            If (Device(SelectedDeviceIndex).i2cOK Or ForceI2cPMBusOk = True) And OnlineMode = True Then
                ' Write register.
                mStatus = i2cWriteBrotherDevice()
                ' Update status.
                If mStatus = 0 Then
                    tssMessage.Text = "Ready"
                    tssMessage.ForeColor = Color.Black
                ElseIf mStatus = -1 Then
                    tssMessage.Text = "Check USB cable connections"
                    tssMessage.ForeColor = Color.Red
                Else
                    tssMessage.Text = "Check device 3.3V and i2c connection/address"
                    tssMessage.ForeColor = Color.Red
                End If
            Else
                ' Update status.
                If mStatus = -1 Then
                    tssMessage.Text = "Check USB cable connections"
                    tssMessage.ForeColor = Color.Red
                Else
                    tssMessage.Text = "Check device 3.3V and i2c connection/address"
                    tssMessage.ForeColor = Color.Red
                End If
            End If

            ' After any write attempt the background is set to white, so the orange check no
            ' longer blocks a later Apply or Save.
            tssMessage.BackColor = Color.White
        End If
    End Sub

End Class
