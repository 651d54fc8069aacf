Option Explicit On
Public Class SugarloafR0LoadlineNTC
    ''' <summary>
    ''' One editor per loop: f1 is read into LoopNumber(0) and f2 into LoopNumber(1) when settings
    ''' are saved.
    ''' </summary>
    Private f1, f2 As BelbeTia.SugarloafR0LoadlineNtcUC

    Private Sub LoadlineNTC_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        '  Create two instances of UserControl SugarloafR0LoadlineNtcUC and add them to the form
        f1 = New SugarloafR0LoadlineNtcUC(0)
        Me.Controls.Add(f1)
        f1.BackColor = System.Drawing.Color.LemonChiffon
        f1.Visible = True

        f2 = New SugarloafR0LoadlineNtcUC(1)
        Me.Controls.Add(f2)
        f2.BackColor = System.Drawing.Color.PaleGoldenrod
        f2.Visible = False

        '   populate loop combo box
        AddHandler cboLoop.SelectedIndexChanged, AddressOf cboLoop_SelectedIndexChanged
        cboLoop.Items.Clear()
        cboLoop.Items.Add("Loop 1")
        ' Loop 2 is offered only when loop 1 has phases, so otherwise f2 can never be shown.
        If Device(SelectedDeviceIndex).LoopNumber(1).NumberOfPhases > 0 Then
            cboLoop.Items.Add("Loop 2")
        End If
        ' Setting the index raises SelectedIndexChanged, which makes f1 the visible editor.
        cboLoop.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Both editors stay on the form and only their visibility swaps, so values typed into the
    ''' hidden one are kept.
    ''' </summary>
    Private Sub cboLoop_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboLoop.SelectedIndexChanged
        If cboLoop.SelectedIndex = 0 Then
            f1.Visible = True
            f2.Visible = False
        Else
            f1.Visible = False
            f2.Visible = True
        End If

    End Sub

    ''' <summary>
    ''' Closes without calling SaveSettings, so the device fields are left unchanged.
    ''' </summary>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Close()
    End Sub
    ''' <summary>
    ''' Copies both editors every time, even when Loop 2 is not offered.
    ''' </summary>
    Private Sub SaveSettings()
        With Device(SelectedDeviceIndex).LoopNumber(0)
            .cboCsen = f1.cboCsen.SelectedIndex
            .nudInductor = f1.nudInductor.Value
            .nudDCR = f1.nudDCR.Value
            .AVPBW = f1.nudLoadlineBW.Value
            .radDcr = f1.radDcr.Checked
            .radRdsOn = f1.radRdsOn.Checked
            ' Stored scaled by 1000, so a loadline of 0.5 is saved as 500.
            .VoutDroop = f1.nudLoadline.Value * 1000
        End With

        With Device(SelectedDeviceIndex).LoopNumber(1)
            .cboCsen = f2.cboCsen.SelectedIndex
            .nudInductor = f2.nudInductor.Value
            .nudDCR = f2.nudDCR.Value
            .AVPBW = f2.nudLoadlineBW.Value
            .radDcr = f2.radDcr.Checked
            .radRdsOn = f2.radRdsOn.Checked
            .VoutDroop = f2.nudLoadline.Value * 1000
        End With
    End Sub

    Private Sub UpdateRegister()
        ' The registers get the unscaled control values, unlike the stored VoutDroop.
        UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR0.L0_CMD_VOUT_DROOP, f1.nudLoadline.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR0.L1_CMD_VOUT_DROOP, f2.nudLoadline.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR0.L0_LOADLINE_BW, f1.nudLoadlineBW.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR0.L1_LOADLINE_BW, f2.nudLoadlineBW.Value)

        ' An orange status strip marks a write in progress, so a second request arriving meanwhile
        ' skips the device write.
        If tssMessage.BackColor <> Color.Orange Then
            tssMessage.BackColor = Color.Orange
            ' A result of 0 means success, -1 selects the USB message, and any other value selects
            ' the device message.
            Dim r As Integer = i2cWriteSugarloafR0Device()
            If r = 0 Then
                tssMessage.Text = "Ready"
                tssMessage.ForeColor = Color.Black
            ElseIf r = -1 Then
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
    ''' Saves before writing, leaving the form open.
    ''' </summary>
    Private Sub btnApply_Click(sender As Object, e As EventArgs) Handles btnApply.Click
        SaveSettings()
        UpdateRegister()
    End Sub

    ''' <summary>
    ''' Same steps as Apply, then the form closes.
    ''' </summary>
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        SaveSettings()
        UpdateRegister()
        Close()
    End Sub


End Class
