''' <summary>
''' Edits loadline settings for two loops of the selected device, using two instances of the same
''' user control built with arguments 0 and 1, with only one shown at a time through the loop combo
''' box. Apply and OK first copy both controls' values into the global device entry for loop 0 and
''' loop 1. They then stage register values and push them to the device over I2C, and the result is
''' reported in the status strip. OK also closes the form, while Cancel closes it without saving or
''' writing anything.
''' </summary>
Public Class SaddlebackR1LoadlineNTC

    'Loadline discrete time NTC
    Dim f1 As SaddlebackR1LoadlineNtcUC
    Dim f2 As SaddlebackR1LoadlineNtcUC

    Private Sub LoadlineNTC_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        f1 = New SaddlebackR1LoadlineNtcUC(0)
        Me.Controls.Add(f1)
        f1.BackColor = Color.LemonChiffon
        f1.Visible = True


        f2 = New SaddlebackR1LoadlineNtcUC(1)
        Me.Controls.Add(f2)
        f2.BackColor = Color.PaleGoldenrod
        ' f2 starts hidden so only the loop 1 panel shows until the combo box selects index 1.
        f2.Visible = False

        'Initialize combo box
        AddHandler cboLoop.SelectedIndexChanged, AddressOf Me.cboLoop_SelectedIndexChanged
        cboLoop.Items.Clear()
        cboLoop.Items.Add("Loop 1")
        ' Loop 2 is offered only when loop index 1 has at least one phase, yet f2 is still saved
        ' and written in every case.
        If GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(1).NumberOfPhases > 0 Then
            cboLoop.Items.Add("Loop 2")
        End If
        ' Setting the index raises SelectedIndexChanged, which makes f1 the visible panel.
        cboLoop.SelectedIndex = 0

    End Sub

    Private Sub cboLoop_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboLoop.SelectedIndexChanged

        ' Index 0 shows f1, and any other index shows f2.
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
    ''' Copies both panels regardless of which one is visible.
    ''' </summary>
    Private Sub SaveSettings()
        GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(0).cboCsen = f1.cboCsen.SelectedIndex
        GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(0).nudInductor = f1.nudInductor.Value
        GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(0).nudDCR = f1.nudDCR.Value
        GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(0).AVPBW = f1.nudLoadlineBW.Value
        GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(0).radDcr = f1.radDcr.Checked
        GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(0).radRdsOn = f1.radRdsOn.Checked
        ' Stored scaled by 1000, so 0.5 becomes 500, while UpdateRegister passes the unscaled
        ' value to the droop register.
        GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(0).VoutDroop = f1.nudLoadline.Value * 1000
        GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(1).cboCsen = f2.cboCsen.SelectedIndex
        GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(1).nudInductor = f2.nudInductor.Value
        GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(1).nudDCR = f2.nudDCR.Value
        GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(1).AVPBW = f2.nudLoadlineBW.Value
        GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(1).radDcr = f2.radDcr.Checked
        GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(1).radRdsOn = f2.radRdsOn.Checked
        GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(1).VoutDroop = f2.nudLoadline.Value * 1000
    End Sub
    Private Sub UpdateRegister()

        ' The DCR radio state is converted through Bln2Int into the word value for the DCR sense
        ' register.
        Call UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L0_DCR_SENSE, Bln2Int(f1.radDcr.Checked))
        Call UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L1_DCR_SENSE, Bln2Int(f2.radDcr.Checked))

        Call UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L0_CMD_VOUT_DROOP, f1.nudLoadline.Value)
        Call UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L1_CMD_VOUT_DROOP, f2.nudLoadline.Value)

        Call UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L0_LOADLINE_BW, f1.nudLoadlineBW.Value)
        Call UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L1_LOADLINE_BW, f2.nudLoadlineBW.Value)

        ' The TC offset goes only to the registers, because SaveSettings does not store it.
        Call UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L0_TC_OFFSET, f1.nudTcOffset.Value)
        Call UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L1_TC_OFFSET, f2.nudTcOffset.Value)

        ' An orange background marks a device write in progress, so a call arriving during one
        ' skips the write, and white is restored afterwards.
        If tssMessage.BackColor <> Color.Orange Then
            tssMessage.BackColor = Color.Orange
            Dim ReturnStatus As Integer = i2cWriteSaddlebackDevice()
            ' A return of 0 means success and -1 points to USB, while any other value points to
            ' device power or the I2C link.
            If ReturnStatus = 0 Then
                tssMessage.Text = "Ready"
                tssMessage.ForeColor = Color.Black
            ElseIf ReturnStatus = -1 Then
                tssMessage.Text = "Check USB cable connections"
                tssMessage.ForeColor = Color.Red
            Else
                tssMessage.Text = "Check device 3.3V and i2c connection/address"
                tssMessage.ForeColor = Color.Red
            End If
            tssMessage.BackColor = Color.White
        End If

    End Sub
    ''' <summary>
    ''' Settings are saved before the registers are updated, and the form stays open.
    ''' </summary>
    Private Sub btnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApply.Click
        Call SaveSettings()
        Call UpdateRegister()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Call SaveSettings()
        Call UpdateRegister()
        Me.Close()
    End Sub

End Class
