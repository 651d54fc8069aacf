' Shows one loadline panel per control loop and lets the user switch between them with a combo box
' that offers Loop 2 only when the second loop has phases. Apply and OK first copy each panel's
' values into the selected device's loop settings, then write the loadline and bandwidth word
' registers and push them to the device over I2C, reporting the result in a status label. Both
' panels are always created, so saving and register writes read both even when only Loop 1 is
' offered.
Imports System.Windows.Forms.VisualStyles.VisualStyleElement

Public Class RangeleyLoadlineNTC
    Dim f1 As RangeleyLoadlineNtcUC
    Dim f2 As RangeleyLoadlineNtcUC

    Private Sub LoadlineNTC_Load(sender As Object, e As EventArgs) Handles MyBase.Load


        Me.Text = Device(SelectedDeviceIndex).PartNumber.ToString + " Loadline"

        ' Panel 0 pairs with LoopNumber(0) and the L0 registers; panel 1 pairs with LoopNumber(1)
        ' and the L1 registers.
        f1 = New RangeleyLoadlineNtcUC(0)
        Me.Controls.Add(f1)

        f1.BackColor = Color.LemonChiffon
        f1.Visible = True


        f2 = New RangeleyLoadlineNtcUC(1)
        Me.Controls.Add(f2)
        f2.BackColor = Color.PaleGoldenrod
        f2.Visible = False
        AddHandler cboLoop.SelectedIndexChanged, AddressOf cboLoop_SelectedIndexChanged
        'Load Combobox
        With cboLoop
            .Items.Clear()
            .Items.Add("Loop 1")

            ' With no phases on the second loop the list holds only Loop 1, so f2 can never be
            ' shown.
            If Device(SelectedDeviceIndex).LoopNumber(1).NumberOfPhases > 0 Then
                .Items.Add("Loop 2")
            End If

            ' Setting the index raises SelectedIndexChanged, which makes f1 the visible panel.
            .SelectedIndex = 0
        End With


    End Sub

    Private Sub cboLoop_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboLoop.SelectedIndexChanged
        ' Index 0 shows Loop 1; any other index shows Loop 2.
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

        'L0
        Device(SelectedDeviceIndex).LoopNumber(0).cboCsen = f1.cboCsen.SelectedIndex
        Device(SelectedDeviceIndex).LoopNumber(0).nudInductor = f1.nudInductor.Value
        Device(SelectedDeviceIndex).LoopNumber(0).nudDCR = f1.nudDCR.Value
        Device(SelectedDeviceIndex).LoopNumber(0).radDcr = f1.radDcr.Checked
        ' A loadline entry of 0.5 is stored as 500.
        Device(SelectedDeviceIndex).LoopNumber(0).VoutDroop = f1.nudLoadline.Value * 1000 'convert to mV

        'L1
        Device(SelectedDeviceIndex).LoopNumber(1).cboCsen = f2.cboCsen.SelectedIndex
        Device(SelectedDeviceIndex).LoopNumber(1).nudInductor = f2.nudInductor.Value
        Device(SelectedDeviceIndex).LoopNumber(1).nudDCR = f2.nudDCR.Value
        Device(SelectedDeviceIndex).LoopNumber(1).radDcr = f2.radDcr.Checked
        Device(SelectedDeviceIndex).LoopNumber(1).VoutDroop = f2.nudLoadline.Value * 1000 'convert to mV

    End Sub

    Private Sub UpdateRegister()

        ' The register receives the unscaled control value, unlike VoutDroop, which is stored
        ' multiplied by 1000.
        UpdateWordRegisterValue(SelectedDeviceIndex, Rangeley.L0_CMD_VOUT_DROOP, f1.nudLoadline.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, Rangeley.L1_CMD_VOUT_DROOP, f2.nudLoadline.Value)

        UpdateWordRegisterValue(SelectedDeviceIndex, Rangeley.L0_LL_BPS_BW, f1.nudLoadBPStartBw.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, Rangeley.L1_LL_BPS_BW, f2.nudLoadBPStartBw.Value)

        UpdateWordRegisterValue(SelectedDeviceIndex, Rangeley.L0_LL_LS_BW, f1.nudLoadstepBw.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, Rangeley.L1_LL_LS_BW, f2.nudLoadstepBw.Value)

        UpdateWordRegisterValue(SelectedDeviceIndex, Rangeley.L0_LL_LR_BW, f1.nudLoadReleaseBw.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, Rangeley.L1_LL_LR_BW, f2.nudLoadReleaseBw.Value)

        ' Orange marks a write in progress; a call arriving while the label is orange skips the
        ' device write, and the label goes back to white once the result is shown.
        If tssMessage.BackColor <> Color.Orange Then
            tssMessage.BackColor = Color.Orange
            Dim read_device As Integer = i2cWriteRangeleyDevice()
            ' 0 means success, -1 a communication failure, and any other value a device-side
            ' failure.
            Select Case read_device
                Case 0
                    tssMessage.Text = "Ready"
                    tssMessage.ForeColor = Color.Black
                Case -1
                    'comm error
                    tssMessage.Text = "Check USB cable connections"
                    tssMessage.ForeColor = Color.Red
                Case Else
                    'device error
                    tssMessage.Text = "Check device 3.3V and i2c connection/address"
                    tssMessage.ForeColor = Color.Red
            End Select
            tssMessage.BackColor = Color.White
        End If

    End Sub

    Private Sub btnApply_Click(sender As Object, e As EventArgs) Handles btnApply.Click

        ' Settings are saved before the registers are written; Apply leaves the form open while OK
        ' closes it afterwards.
        SaveSettings()
        UpdateRegister()

    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click

        SaveSettings()
        UpdateRegister()

        Me.Close()
    End Sub

    Private Sub btnHelp_Click(sender As Object, e As EventArgs) Handles btnHelp.Click
        Try
            ' The relative path resolves against the current working directory, and any exception
            ' from starting it is reported as a missing help file.
            System.Diagnostics.Process.Start(".\Help\Sugarloaf\DesignTools\HF_DT_Loadline.pdf")
        Catch ex As Exception
            MsgBox("Help file is missing")
        End Try
    End Sub




End Class
