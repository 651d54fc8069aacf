' A form for editing loadline and current-sense settings for up to two control loops of the
' selected device. It holds one settings control per loop and shows one at a time through a loop
' selector. Apply and OK both copy the controls' values into the device's loop records, then into
' word registers, and write the device over i2c; OK then closes the form. The second loop's
' control is always created and saved, even when the selector lists only one loop.
Imports BelbeTia.EvsanorRegisterList.Evsanor
Imports BelbeTia.GlobalVariables

Public Class EvsanorLoadlineNTC
    ''' <summary>
    ''' f1 edits loop 0 and f2 edits loop 1; both stay for the form's lifetime and are read by
    ''' SaveSettings and UpdateRegister.
    ''' </summary>
    Dim f1, f2 As EvsanorLoadlineNtcUC
    Private Sub LoadlineNTC_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

        f1 = New EvsanorLoadlineNtcUC(0)
        Me.Controls.Add(f1)
        f1.BackColor = System.Drawing.Color.LemonChiffon
        f1.Visible = True

        f2 = New EvsanorLoadlineNtcUC(1)
        Me.Controls.Add(f2)
        f2.BackColor = System.Drawing.Color.PaleGoldenrod
        f2.Visible = False


        AddHandler cboLoop.SelectedIndexChanged, AddressOf cboLoop_SelectedIndexChanged
        cboLoop.Items.Clear()
        cboLoop.Items.Add("Loop 1")
        ' Loop 2 is offered only when the device's second loop reports phases, so selector index 1
        ' maps to f2.
        If Device(SelectedDeviceIndex).LoopNumber(1).NumberOfPhases > 0 Then
            cboLoop.Items.Add("Loop 2")
        End If
        ' Setting index 0 raises SelectedIndexChanged, so f1 shows and f2 stays hidden at first.
        cboLoop.SelectedIndex = 0
    End Sub
    Private Sub cboLoop_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboLoop.SelectedIndexChanged
        ' Any index other than 0 shows the second loop's control.
        If cboLoop.SelectedIndex = 0 Then
            f1.Visible = True
            f2.Visible = False
        Else
            f1.Visible = False
            f2.Visible = True
        End If

    End Sub
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
    Private Sub SaveSettings()
        Device(SelectedDeviceIndex).LoopNumber(0).cboCsen = f1.cboCsen.SelectedIndex
        Device(SelectedDeviceIndex).LoopNumber(0).nudInductor = f1.nudInductor.Value
        Device(SelectedDeviceIndex).LoopNumber(0).nudDCR = f1.nudDCR.Value
        Device(SelectedDeviceIndex).LoopNumber(0).AVPBW = f1.nudLoadlineBW.Value
        Device(SelectedDeviceIndex).LoopNumber(0).radDcr = f1.radDcr.Checked
        Device(SelectedDeviceIndex).LoopNumber(0).radRdsOn = f1.radRdsOn.Checked
        ' VoutDroop keeps the loadline value times 1000, while UpdateRegister writes the unscaled
        ' value; for example 0.5 is stored as 500.
        Device(SelectedDeviceIndex).LoopNumber(0).VoutDroop = f1.nudLoadline.Value * 1000
        Device(SelectedDeviceIndex).LoopNumber(1).cboCsen = f2.cboCsen.SelectedIndex
        Device(SelectedDeviceIndex).LoopNumber(1).nudInductor = f2.nudInductor.Value
        Device(SelectedDeviceIndex).LoopNumber(1).nudDCR = f2.nudDCR.Value
        Device(SelectedDeviceIndex).LoopNumber(1).AVPBW = f2.nudLoadlineBW.Value
        Device(SelectedDeviceIndex).LoopNumber(1).radDcr = f2.radDcr.Checked
        Device(SelectedDeviceIndex).LoopNumber(1).radRdsOn = f2.radRdsOn.Checked
        Device(SelectedDeviceIndex).LoopNumber(1).VoutDroop = f2.nudLoadline.Value * 1000

    End Sub
    Private Sub UpdateRegister()
        ' Bln2Int turns each loop's DCR option into the sense-mode register value.
        UpdateWordRegisterValue(SelectedDeviceIndex, L0_DCR_SENSE, Bln2Int(f1.radDcr.Checked))
        UpdateWordRegisterValue(SelectedDeviceIndex, L1_DCR_SENSE, Bln2Int(f2.radDcr.Checked))
        UpdateWordRegisterValue(SelectedDeviceIndex, L0_CMD_VOUT_DROOP, f1.nudLoadline.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, L1_CMD_VOUT_DROOP, f2.nudLoadline.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, L0_LOADLINE_BW, f1.nudLoadlineBW.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, L1_LOADLINE_BW, f2.nudLoadlineBW.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, L0_TC_OFFSET, f1.nudTcOffset.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, L1_TC_OFFSET, f2.nudTcOffset.Value)


        ' An orange background serves as a busy mark: if a write is already running, the device
        ' write is skipped, and white marks it idle again afterwards.
        If tssMessage.BackColor <> Color.Orange Then
            tssMessage.BackColor = Color.Orange
            ' Return code 0 means success, -1 a USB failure, and anything else an i2c failure.
            Select Case i2cWriteEvsanorDevice()
                Case 0 'Success
                    tssMessage.Text = "Ready"
                    tssMessage.ForeColor = Color.Black
                Case -1 'USB failure
                    tssMessage.Text = "Check USB cable connections"
                    tssMessage.ForeColor = Color.Red
                Case Else 'i2c failure
                    tssMessage.Text = "Check device 3.3V and i2c connection/address"
                    tssMessage.ForeColor = Color.Red
            End Select
            tssMessage.BackColor = Color.White
        End If
    End Sub
    Private Sub btnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApply.Click
        ' The loop records are saved before the registers are written; both steps read the same
        ' control values.
        SaveSettings()
        UpdateRegister()


    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        SaveSettings()
        UpdateRegister()
        Me.Close()
    End Sub


End Class
