''' <summary>
''' Form for choosing, per loop, between two operation values (&amp;H80 shown as PMBus mode,
''' &amp;HB0 as AVS mode) on the selected device, then sending them to the hardware. On load it
''' reads each loop's operation register and checks the matching radio button, and disables the loop
''' 2 group when the device's second loop has no phases. Apply and OK both store the chosen values,
''' refresh the device mode and write over I2C. OK then closes the form, and Cancel closes it
''' without saving.
''' </summary>
Public Class SaddlebackDeviceMode

    Private Sub SaddlebackDeviceMode_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        'determine how many loops to enabled this device has
        If (GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(1).NumberOfPhases = 0) Then
            'disable loop 2 selection
            grpLoop2.Enabled = False
        Else
            grpLoop2.Enabled = True
        End If

        'get register data
        Dim RegisterData As Integer

        RegisterData = UsbCommandModule.GetWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L0_CMD_OPERATION)
        ' Only &H80 and &HB0 select a button; any other register value leaves both loop 1 buttons
        ' unchanged.
        If (RegisterData = &H80) Then
            radLoop1PMBusMode.Checked = True
        ElseIf (RegisterData = &HB0) Then
            radLoop1AVSMode.Checked = True
        End If
        RegisterData = UsbCommandModule.GetWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L1_CMD_OPERATION)
        If (RegisterData = &H80) Then
            radLoop2PMBusMode.Checked = True
        ElseIf (RegisterData = &HB0) Then
            radLoop2AVSMode.Checked = True
        End If
    End Sub

    Private Sub SaveSettings()

        ' Only a checked button writes its value; loop 2 is written only when its group is
        ' enabled.
        If radLoop1PMBusMode.Checked = True Then
            UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L0_CMD_OPERATION, &H80)
        ElseIf radLoop1AVSMode.Checked = True Then
            UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L0_CMD_OPERATION, &HB0)
        End If
        ' Testing Enabled means a one-loop device never has its L1 register written, even if a
        ' loop 2 button is checked.
        If grpLoop2.Enabled AndAlso radLoop2PMBusMode.Checked = True Then
            UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L1_CMD_OPERATION, &H80)
        ElseIf grpLoop2.Enabled AndAlso radLoop2AVSMode.Checked = True Then
            UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L1_CMD_OPERATION, &HB0)
        End If
        ' Called after both register updates, so it sees the values just stored.
        UtilityModule.UpdateDeviceMode(GlobalVariables.SelectedDeviceIndex)
    End Sub

    Private Sub WriteToDevice()
        ' The write goes ahead when the device's I2C flag is set, or when forced while online;
        ' otherwise nothing is sent and the status text is left as it was.
        If (GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).i2cOK) Or (UsbCommandModule.ForceI2cPMBusOk = True And GlobalVariables.OnlineMode = True) Then
            ' Orange marks a write in progress, so a call arriving while it is orange does
            ' nothing; the color goes back to white once the write ends.
            If (tssMessage.BackColor <> Color.Orange) Then
                tssMessage.BackColor = Color.Orange
                Dim I2cError As Integer
                I2cError = UsbCommandModule.i2cWriteSaddlebackDevice()
                ' A result of 0 means success and -1 points to USB; any other value points to
                ' device power or I2C wiring and address.
                If I2cError = 0 Then
                    MainForm.tssMessage.Text = "Ready"
                    MainForm.tssMessage.ForeColor = Color.Black
                ElseIf I2cError = -1 Then
                    MainForm.tssMessage.Text = "Check USB cable connections"
                    MainForm.tssMessage.ForeColor = Color.Red
                Else
                    MainForm.tssMessage.Text = "Check device 3.3V and i2c connection/address"
                    MainForm.tssMessage.ForeColor = Color.Red
                End If
                tssMessage.BackColor = Color.White
            End If
        End If
    End Sub

    Private Sub btnApply_Click(sender As System.Object, e As System.EventArgs) Handles btnApply.Click
        ' Settings are saved first, so the registers hold the new values before the device write.
        SaveSettings()
        WriteToDevice()
    End Sub

    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnOK_Click(sender As System.Object, e As System.EventArgs) Handles btnOK.Click
        SaveSettings()
        WriteToDevice()
        Me.Close()
    End Sub
End Class
