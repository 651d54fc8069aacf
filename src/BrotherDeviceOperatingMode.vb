Public Class BrotherDeviceOperatingMode

    ''' <summary>
    ''' Load the form by reading in the values from the device
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub BrotherDeviceOperatingMode_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

        ' A register value of 0 selects Saddleback, and any nonzero value (not just 1) selects
        ' Other, so one button is always checked.
        If UsbCommandModule.GetWordRegisterValue(GlobalVariables.SelectedDeviceIndex, BrotherRegisterList.Brother.ISENIN_FAULT_EN) = 0 Then
            radCoupledWithSaddleback.Checked = True
        Else
            radCoupledwithOther.Checked = True
        End If

    End Sub

    ''' <summary>
    ''' Save the settings to our local control register copy.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SaveSettings()

        If radCoupledWithSaddleback.Checked Then
            ' Writing 0 and 1 mirrors the Load mapping. If neither button is checked, the local
            ' copy stays unchanged.
            UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, BrotherRegisterList.Brother.ISENIN_FAULT_EN, 0)
        ElseIf radCoupledwithOther.Checked Then
            UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, BrotherRegisterList.Brother.ISENIN_FAULT_EN, 1)
        End If

    End Sub

    ''' <summary>
    ''' Only writes the settings to the device.  Doesn't save (calibrate)
    ''' do not save here.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub WriteToDevice()

        Dim intReturn As Integer = 0

        ' The write is skipped unless i2cOK is 2 or ForceI2cPMBusOk is set.
        If GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).i2cOK = 2 Or UsbCommandModule.ForceI2cPMBusOk Then
            intReturn = UsbCommandModule.i2cWriteWord(BrotherRegisterList.Brother.ISENIN_FAULT_EN.Address)
        End If

    End Sub


    Private Sub btnApply_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnApply.Click
        ' The write call passes only the register address, so the local copy is updated first.
        SaveSettings()
        WriteToDevice()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        ' Closes without saving or writing.
        Me.Close()
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        SaveSettings()
        WriteToDevice()
        Me.Close()
    End Sub


End Class
