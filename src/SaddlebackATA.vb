''' <summary>
''' Dialog that edits the per-loop tuning registers of the selected device through two
''' SaddlebackATAUC panels, one per loop, with the combo box showing one panel at a time. On load it
''' builds both panels and offers a second loop only when LoopNumber(1) reports phases. It then
''' records the register values and tuning flags from that moment into fields. Apply and OK copy
''' every panel control into the word registers, write the device over i2c and report the result in
''' the status strip. Restore Default only puts the recorded values back into the controls.
''' </summary>
Public Class SaddlebackATA
    ''' <summary>
    ''' Panel built with argument 1; its controls feed the L0_ registers and the LoopNumber(0)
    ''' tuning flag.
    ''' </summary>
    Dim f1 As SaddlebackATAUC
    ''' <summary>
    ''' Panel built with argument 2; its controls feed the L1_ registers and the LoopNumber(1)
    ''' tuning flag.
    ''' </summary>
    Dim f2 As SaddlebackATAUC

    ''' <summary>
    ''' Loop 1 values recorded by SaveDefaults and read back only by btnRestoreDefault_Click.
    ''' </summary>
    Dim Loop1EnableDiodeBrake As Boolean
    Dim Loop1TuningOn As Boolean
    Dim Loop1ErrLth As Integer
    Dim Loop1FcP As Integer
    Dim Loop1FcHth As Integer
    Dim Loop1FcShape As Integer
    Dim Loop1FcSlopeTh As Integer
    Dim Loop1FcD As Integer
    Dim Loop1VLift As Integer
    Dim Loop1DBDuration As Integer

    ''' <summary>
    ''' Loop 2 values, recorded and restored the same way as the loop 1 fields.
    ''' </summary>
    Dim Loop2EnableDiodeBrake As Boolean
    Dim Loop2TuningOn As Boolean
    Dim Loop2ErrLth As Integer
    Dim Loop2FcP As Integer
    Dim Loop2FcHth As Integer
    Dim Loop2FcShape As Integer
    Dim Loop2FcSlopeTh As Integer
    Dim Loop2FcD As Integer
    Dim Loop2VLift As Integer
    Dim Loop2DBDuration As Integer

    Private Sub AtaForm_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        ' Initalize form1 and form2
        f1 = New SaddlebackATAUC(1)
        Me.Controls.Add(f1)
        f1.BackColor = Color.LemonChiffon
        f1.Visible = True
        f2 = New SaddlebackATAUC(2)
        Me.Controls.Add(f2)
        f2.BackColor = Color.LemonChiffon
        f2.Visible = False

        AddHandler cboLoop.SelectedIndexChanged, AddressOf cboLoop_SelectedIndexChanged
        cboLoop.Items.Clear()
        cboLoop.Items.Add("Loop 1")
        ' The phase count is refreshed before NumberOfPhases is tested. If loop index 1 reports 0
        ' phases, the combo lists only "Loop 1", so f2 is never shown, but it is still created and
        ' still written by UpdateRegister.
        UpdatePhaseCount(SelectedDeviceIndex)
        If (Device(SelectedDeviceIndex).LoopNumber(1).NumberOfPhases > 0) Then
            cboLoop.Items.Add("Loop 2")
        End If
        ' Choosing index 0 fires the change handler, which leaves f1 shown and f2 hidden.
        cboLoop.SelectedIndex = 0

        ' Called once per load, after the panels exist, so Restore Default returns to the state
        ' the device was in when the dialog opened.
        SaveDefaults()
    End Sub

    Private Sub cboLoop_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cboLoop.SelectedIndexChanged
        ' Any index other than 0 shows f2; the combo holds at most two items.
        If (cboLoop.SelectedIndex = 0) Then
            f1.Visible = True
            f2.Visible = False
        Else
            f1.Visible = False
            f2.Visible = True
        End If
    End Sub

    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        ' Closes without calling UpdateRegister, so neither the registers nor the stored tuning
        ' flags change.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Copies both panels into the register values even when only one loop is offered. Checkboxes
    ''' become integers through Bln2Int, and numeric controls pass their Value unchanged. Then it
    ''' sends everything with a single i2cWriteAcadiaDevice call.
    ''' </summary>
    Private Sub UpdateRegister()
        'LOOP 1
        UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L0_DIODE_BRAKE, Bln2Int(f1.chkEnableDiodeBrake.Checked))
        UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L0_ERR_LTH, f1.nudErrLth.Value)

        UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L0_FC_HTH, f1.nudFcHth.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L0_FC_SHAPE, f1.nudFcShape.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L0_FC_SLOPE_TH, f1.nudFcSlopeTh.Value)

        UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L0_P_BOOST, f1.nudFcP.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L0_D_BOOST, f1.nudFcD.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L0_DB_DURATION, f1.nudDbDuration.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L0_V_LIFT, f1.nudVLift.Value)

        'LOOP 2
        UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L1_DIODE_BRAKE, Bln2Int(f2.chkEnableDiodeBrake.Checked))
        UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L1_ERR_LTH, f2.nudErrLth.Value)

        UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L1_FC_HTH, f2.nudFcHth.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L1_FC_SHAPE, f2.nudFcShape.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L1_FC_SLOPE_TH, f2.nudFcSlopeTh.Value)
        
        UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L1_P_BOOST, f2.nudFcP.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L1_D_BOOST, f2.nudFcD.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L1_DB_DURATION, f2.nudDbDuration.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L1_V_LIFT, f2.nudVLift.Value)

        ' The Message Box should be updated before communicating with the USB device.
        If (tssMessage.BackColor <> Color.Orange) Then
            tssMessage.BackColor = Color.Orange
            Dim ErrCode As Integer
            ' 0 means success, -1 is reported as a USB cable problem, and any other code is
            ' reported as a device power or i2c address problem.
            ErrCode = i2cWriteAcadiaDevice()
            If (ErrCode = 0) Then
                tssMessage.Text = "Ready"
                tssMessage.ForeColor = Color.Black

            ElseIf (ErrCode = -1) Then
                tssMessage.Text = "Check USB cable connections"
                tssMessage.ForeColor = Color.Red

            Else
                tssMessage.Text = "Check device 3.3V and i2c connection/address"
                tssMessage.ForeColor = Color.Red
            End If
            ' Clearing the orange marker lets the next Apply or OK write again.
            tssMessage.BackColor = Color.White

        End If
    End Sub

    ''' <summary>
    ''' Writes the registers first, then stores the tuning flags. Those flags go only to the Device
    ''' loop objects and are not sent as registers.
    ''' </summary>
    Private Sub btnApply_Click(sender As System.Object, e As System.EventArgs) Handles btnApply.Click
        Call UpdateRegister()
        Device(SelectedDeviceIndex).LoopNumber(0).chkATATuningOn = f1.chkTuningOn.Checked
        Device(SelectedDeviceIndex).LoopNumber(1).chkATATuningOn = f2.chkTuningOn.Checked
    End Sub

    Private Sub btnOK_Click(sender As System.Object, e As System.EventArgs) Handles btnOK.Click
        ' Same steps as Apply, followed by closing the dialog.
        Call UpdateRegister()
        Device(SelectedDeviceIndex).LoopNumber(0).chkATATuningOn = f1.chkTuningOn.Checked
        Device(SelectedDeviceIndex).LoopNumber(1).chkATATuningOn = f2.chkTuningOn.Checked
        Me.Close()
    End Sub

    ' Save all default value from microcontroller. These will be used if RestoreDefault is clicked
    Private Sub SaveDefaults()
        Loop1EnableDiodeBrake = Int2Bln(GetWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L0_DIODE_BRAKE))
        Loop1ErrLth = GetWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L0_ERR_LTH)

        Loop1FcP = GetWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L0_P_BOOST)
        Loop1FcHth = GetWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L0_FC_HTH)
        Loop1FcShape = GetWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L0_FC_SHAPE)
        Loop1FcSlopeTh = GetWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L0_FC_SLOPE_TH)

        Loop1FcD = GetWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L0_D_BOOST)
        Loop1VLift = GetWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L0_V_LIFT)
        Loop1DBDuration = GetWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L0_DB_DURATION)
        Loop1TuningOn = Device(SelectedDeviceIndex).LoopNumber(0).chkATATuningOn

        Loop2EnableDiodeBrake = Int2Bln(GetWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L1_DIODE_BRAKE))
        Loop2ErrLth = GetWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L1_ERR_LTH)

        Loop2FcP = GetWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L1_P_BOOST)
        Loop2FcHth = GetWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L1_FC_HTH)
        Loop2FcShape = GetWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L1_FC_SHAPE)
        Loop2FcSlopeTh = GetWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L1_FC_SLOPE_TH)

        Loop2FcD = GetWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L1_D_BOOST)
        Loop2VLift = GetWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L1_V_LIFT)
        Loop2DBDuration = GetWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L1_DB_DURATION)
        Loop2TuningOn = Device(SelectedDeviceIndex).LoopNumber(1).chkATATuningOn

    End Sub

    Private Sub btnRestoreDefault_Click(sender As System.Object, e As System.EventArgs) Handles btnRestoreDefault.Click
        ' Only the controls change here; nothing reaches the registers or the device until Apply
        ' or OK runs UpdateRegister. Numeric controls go through SetValue, and checkboxes are
        ' assigned directly.
        f1.chkEnableDiodeBrake.Checked = Loop1EnableDiodeBrake

        SetValue(f1.nudErrLth, Loop1ErrLth)
        SetValue(f1.nudFcP, Loop1FcP)
        SetValue(f1.nudFcHth, Loop1FcHth)
        SetValue(f1.nudFcShape, Loop1FcShape)
        SetValue(f1.nudFcSlopeTh, Loop1FcSlopeTh)
        SetValue(f1.nudFcD, Loop1FcD)
        SetValue(f1.nudVLift, Loop1VLift)

        f1.chkTuningOn.Checked = Loop1TuningOn
        SetValue(f1.nudDbDuration, Loop1DBDuration)

        ' Loop 2 is restored even when its panel is not offered in the combo, mirroring
        ' UpdateRegister writing both loops.
        f2.chkEnableDiodeBrake.Checked = Loop2EnableDiodeBrake

        SetValue(f2.nudErrLth, Loop2ErrLth)
        SetValue(f2.nudFcP, Loop2FcP)
        SetValue(f2.nudFcHth, Loop2FcHth)
        SetValue(f2.nudFcShape, Loop2FcShape)
        SetValue(f2.nudFcSlopeTh, Loop2FcSlopeTh)
        SetValue(f2.nudFcD, Loop2FcD)
        SetValue(f2.nudVLift, Loop2VLift)

        f2.chkTuningOn.Checked = Loop2TuningOn
        SetValue(f2.nudDbDuration, Loop2DBDuration)
    End Sub
End Class
