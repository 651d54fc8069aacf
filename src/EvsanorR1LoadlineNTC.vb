' Shows two loadline settings panels, one per regulator loop, and swaps which is visible from the
' loop combo box. On Apply or OK, the values from both panels are first copied into the selected
' device's loop records and then staged into word registers. Those registers are then sent to the
' device in one I2C write, and the result code is reported in the status strip. Loop 2 appears in
' the combo only when loop 1 of the device has phases, but both panels are always saved and
' written.
Option Explicit On
Option Strict Off

Imports System.Windows.Forms


Public Class EvsanorR1LoadlineNTC

    Dim f1 As EvsanorR1LoadlineNtcUC

    Dim f2 As EvsanorR1LoadlineNtcUC


    Private Sub LoadlineNTC_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Each panel is built with its loop index (0 or 1) and added to the form, but only the
        ' loop 1 panel starts visible.
        f1 = New EvsanorR1LoadlineNtcUC(0)
        Me.Controls.Add(f1)
        f1.BackColor = Drawing.Color.LemonChiffon
        f1.Visible = True

        f2 = New EvsanorR1LoadlineNtcUC(1)
        Me.Controls.Add(f2)
        f2.BackColor = Drawing.Color.PaleGoldenrod
        f2.Visible = False

        AddHandler cboLoop.SelectedIndexChanged, AddressOf cboLoop_SelectedIndexChanged

        cboLoop.Items.Clear()
        cboLoop.Items.Add("Loop 1")
        ' Setting SelectedIndex to 0 below raises the change event, so the loop 1 panel is shown
        ' whichever items were added.
        If GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(1).NumberOfPhases > 0 Then
            cboLoop.Items.Add("Loop 2")
        End If
        cboLoop.SelectedIndex = 0
    End Sub

    Private Sub cboLoop_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboLoop.SelectedIndexChanged
        ' Any index other than 0 counts as loop 2.
        If cboLoop.SelectedIndex = 0 Then
            f1.Visible = True
            f2.Visible = False
        Else
            f1.Visible = False
            f2.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Closing here leaves the device records and registers untouched.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub SaveSettings()

        With GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(0)
            .cboCsen = f1.cboCsen.SelectedIndex
            .nudInductor = f1.nudInductor.Value
            .nudDCR = f1.nudDCR.Value
            .AVPBW = f1.nudLoadlineBW.Value
            .radDcr = f1.radDcr.Checked
            .radRdsOn = f1.radRdsOn.Checked

            ' The stored droop is the control value times 1000, so 0.5 is saved as 500, while
            ' UpdateRegister writes the unscaled value.
            .VoutDroop = f1.nudLoadline.Value * 1000

        End With

        With GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(1)
            .cboCsen = f2.cboCsen.SelectedIndex
            .nudInductor = f2.nudInductor.Value
            .nudDCR = f2.nudDCR.Value
            .AVPBW = f2.nudLoadlineBW.Value
            .radDcr = f2.radDcr.Checked
            .radRdsOn = f2.radRdsOn.Checked

            .VoutDroop = f2.nudLoadline.Value * 1000

        End With

    End Sub

    ''' <summary>
    ''' Each call only stages a register value; nothing reaches the device until the single write
    ''' further down.
    ''' </summary>
    Private Sub UpdateRegister()
        Dim rc As Integer

        ' DCR SENSE 
        UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, EvsanorR1RegisterList.EvsanorR1.L0_DCR_SENSE, UtilityModule.Bln2Int(f1.radDcr.Checked))
        UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, EvsanorR1RegisterList.EvsanorR1.L1_DCR_SENSE, UtilityModule.Bln2Int(f2.radDcr.Checked))


        UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, EvsanorR1RegisterList.EvsanorR1.L0_CMD_VOUT_DROOP, f1.nudLoadline.Value)
        UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, EvsanorR1RegisterList.EvsanorR1.L1_CMD_VOUT_DROOP, f2.nudLoadline.Value)
        UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, EvsanorR1RegisterList.EvsanorR1.L0_LOADLINE_BW, f1.nudLoadlineBW.Value)
        UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, EvsanorR1RegisterList.EvsanorR1.L1_LOADLINE_BW, f2.nudLoadlineBW.Value)
        ' Convert.ToInt32 on a Decimal rounds to the nearest even integer, so 2.5 becomes 2 and
        ' 3.5 becomes 4.
        UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, EvsanorR1RegisterList.EvsanorR1.L0_TC_OFFSET, System.Convert.ToInt32(f1.nudTcOffset.Value))
        UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, EvsanorR1RegisterList.EvsanorR1.L1_TC_OFFSET, System.Convert.ToInt32(f2.nudTcOffset.Value))


        ' An orange status background marks a write in progress, and a call that finds it orange
        ' skips the write. The colour goes back to white once the result is shown.
        If tssMessage.BackColor <> Color.Orange Then
            tssMessage.BackColor = Color.Orange

            rc = UsbCommandModule.i2cWriteEvsanorDevice()

            ' A result of 0 means success and -1 means a USB problem. Any other code is reported
            ' as a device power or I2C fault.
            If rc = 0 Then
                tssMessage.Text = "Ready"
                tssMessage.ForeColor = Color.Black
            ElseIf rc = -1 Then
                tssMessage.Text = "Check USB cable connections"
                tssMessage.ForeColor = Color.Red
            Else
                tssMessage.Text = "Check device 3.3V and i2c connection/address"
                tssMessage.ForeColor = Color.Red
            End If
            tssMessage.BackColor = Color.White

        End If


    End Sub

    Private Sub btnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApply.Click
        ' Settings must be saved before the registers are written, and OK repeats this then
        ' closes.
        SaveSettings()
        UpdateRegister()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        SaveSettings()
        UpdateRegister()
        Me.Close()
    End Sub



End Class
