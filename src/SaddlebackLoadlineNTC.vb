''' <summary>
''' Edits the loadline, droop and current-sense settings of up to two loops on the selected device.
''' On load it builds one user control per loop, and the loop combo box shows only one of them at a
''' time. Apply and OK copy the control values into the device's LoopNumber entries, load them into
''' word registers and write the device over I2C. OK then closes the form, while Cancel closes it
''' without saving.
''' </summary>
Public Class SaddlebackLoadlineNTC

    Private f1 As SaddlebackLoadlineNtcUC
    Private f2 As SaddlebackLoadlineNtcUC

    Private Sub LoadlineNTC_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        f1 = New SaddlebackLoadlineNtcUC(0)
        Me.Controls.Add(f1)
        f1.BackColor = Color.LemonChiffon
        f1.Visible = True

        f2 = New SaddlebackLoadlineNtcUC(1)
        Me.Controls.Add(f2)
        f2.BackColor = Color.PaleGoldenrod
        f2.Visible = False

        AddHandler cboLoop.SelectedIndexChanged, AddressOf cboLoop_SelectedIndexChanged
        cboLoop.Items.Clear()
        cboLoop.Items.Add("Loop 1")
        ' Loop 2 is listed only when loop index 1 has phases, but f2 is still built, saved and
        ' written.
        If Device(SelectedDeviceIndex).LoopNumber(1).NumberOfPhases > 0 Then cboLoop.Items.Add("Loop 2")
        ' Setting the index here raises SelectedIndexChanged, so f1 starts visible and f2 hidden.
        cboLoop.SelectedIndex = 0
    End Sub

    Private Sub cboLoop_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboLoop.SelectedIndexChanged
        ' Any index other than 0 shows the second loop's control.
        If cboLoop.SelectedIndex = 0 Then
            f1.Visible = True
            f2.Visible = False
        Else
            f1.Visible = False
            f2.Visible = True
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Both loops are saved every time, whether or not Loop 2 appears in the combo box.
    ''' </summary>
    Private Sub SaveSettings()
        With Device(SelectedDeviceIndex)
            .LoopNumber(0).cboCsen = f1.cboCsen.SelectedIndex
            .LoopNumber(0).nudInductor = f1.nudInductor.Value
            .LoopNumber(0).nudDCR = f1.nudDCR.Value
            .LoopNumber(0).AVPBW = f1.nudLoadlineBW.Value
            .LoopNumber(0).radDcr = f1.radDcr.Checked
            .LoopNumber(0).radRdsOn = f1.radRdsOn.Checked
            ' The stored droop is the control value times 1000, so 0.8 becomes 800; UpdateRegister
            ' writes the unscaled control value.
            .LoopNumber(0).VoutDroop = f1.nudLoadline.Value * 1000

            .LoopNumber(1).cboCsen = f2.cboCsen.SelectedIndex
            .LoopNumber(1).nudInductor = f2.nudInductor.Value
            .LoopNumber(1).nudDCR = f2.nudDCR.Value
            .LoopNumber(1).AVPBW = f2.nudLoadlineBW.Value
            .LoopNumber(1).radDcr = f2.radDcr.Checked
            .LoopNumber(1).radRdsOn = f2.radRdsOn.Checked
            .LoopNumber(1).VoutDroop = f2.nudLoadline.Value * 1000
        End With
    End Sub

    Private Sub UpdateRegister()
        UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L0_DCR_SENSE, Bln2Int(f1.radDcr.Checked))
        UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L1_DCR_SENSE, Bln2Int(f2.radDcr.Checked))

        ' Values are passed exactly as the controls hold them; nudTcOffset is written here but not
        ' saved in SaveSettings.
        UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L0_CMD_VOUT_DROOP, f1.nudLoadline.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L1_CMD_VOUT_DROOP, f2.nudLoadline.Value)

        UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L0_LOADLINE_BW, f1.nudLoadlineBW.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L1_LOADLINE_BW, f2.nudLoadlineBW.Value)

        UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L0_TC_OFFSET, f1.nudTcOffset.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L1_TC_OFFSET, f2.nudTcOffset.Value)

        ' An orange status strip marks a write in progress, so a second call while it is orange
        ' skips the I2C write. The strip turns white once the write has returned.
        If tssMessage.BackColor <> Color.Orange Then
            tssMessage.BackColor = Color.Orange
            Select Case i2cWriteSaddlebackDevice()
                Case BoardError.NoError
                    tssMessage.Text = "Ready"
                    tssMessage.ForeColor = Color.Black
                ' Only NotConnected gets the USB message; every other error code gets the 3.3V/I2C
                ' message.
                Case BoardError.NotConnected
                    tssMessage.Text = "Check USB cable connections"
                    tssMessage.ForeColor = Color.Red
                Case Else
                    tssMessage.Text = "Check device 3.3V and i2c connection/address"
                    tssMessage.ForeColor = Color.Red
            End Select
            tssMessage.BackColor = Color.White
        End If
    End Sub

    Private Sub btnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApply.Click
        SaveSettings()
        UpdateRegister()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        SaveSettings()
        UpdateRegister()
        Me.Close()
    End Sub

End Class
