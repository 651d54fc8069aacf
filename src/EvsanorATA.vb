''' <summary>
''' Dialog that edits per-loop tuning settings for the selected device, with one EvsanorATAUC panel
''' per loop and a combo box that shows one panel at a time. On load it builds both panels, lists
''' Loop 2 only when the device's second loop has phases, and snapshots the current register words
''' and tuning flags into the Loop1/Loop2 fields. Apply and OK copy every panel control into the
''' L0_/L1_ registers, send them to the device with i2cWriteAcadiaDevice, and store each panel's
''' tuning checkbox on the device's loop record; OK then also closes. Restore Default copies the
''' snapshot back into the controls only, so nothing reaches the device until Apply or OK is
''' pressed.
''' </summary>
Public Class EvsanorATA
    Private f1 As EvsanorATAUC
    Private f2 As EvsanorATAUC

    Private Loop1EnableDiodeBrake As Boolean
    Private Loop1TuningOn As Boolean
    Private Loop1ErrLth As Integer
    Private Loop1FcP As Integer
    Private Loop1FcHth As Integer
    Private Loop1FcShape As Integer
    Private Loop1FcSlopeTh As Integer
    Private Loop1FcD As Integer
    Private Loop1VLift As Integer
    Private Loop1DBDuration As Integer


    Private Loop2EnableDiodeBrake As Boolean
    Private Loop2TuningOn As Boolean
    Private Loop2ErrLth As Integer
    Private Loop2FcP As Integer
    Private Loop2FcHth As Integer
    Private Loop2FcShape As Integer
    Private Loop2FcSlopeTh As Integer
    Private Loop2FcD As Integer
    Private Loop2VLift As Integer
    Private Loop2DBDuration As Integer



    Private Sub AtaForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        f1 = New EvsanorATAUC(1)
        Me.Controls.Add(f1)
        f1.BackColor = Color.LemonChiffon
        f1.Visible = True

        f2 = New EvsanorATAUC(2)
        Me.Controls.Add(f2)
        f2.BackColor = Color.LemonChiffon
        f2.Visible = False

        AddHandler cboLoop.SelectedIndexChanged, AddressOf cboLoop_SelectedIndexChanged

        'overwrite with loop for every user control
        cboLoop.Items.Clear()
        cboLoop.Items.Add("Loop 1")
        UpdatePhaseCount(SelectedDeviceIndex)

        If Device(SelectedDeviceIndex).LoopNumber(1).NumberOfPhases > 0 Then cboLoop.Items.Add("Loop 2")

        cboLoop.SelectedIndex = 0

        SaveDefaults()
    End Sub

    Private Sub cboLoop_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboLoop.SelectedIndexChanged
        If cboLoop.SelectedIndex = 0 Then
            f1.Visible = True
            f2.Visible = False
        Else
            f1.Visible = False
            f2.Visible = True
        End If
    End Sub


    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Close()
    End Sub

    Private Sub UpdateRegister()
        UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L0_DIODE_BRAKE, Bln2Int(f1.chkEnableDiodeBrake.Checked))
        UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L0_ERR_LTH, CInt(f1.nudErrLth.Value))
        UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L0_FC_HTH, CInt(f1.nudFcHth.Value))
        UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L0_FC_SHAPE, CInt(f1.nudFcShape.Value))
        UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L0_FC_SLOPE_TH, CInt(f1.nudFcSlopeTh.Value))
        UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L0_FC_P, CInt(f1.nudFcP.Value))
        UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L0_FC_D, CInt(f1.nudFcD.Value))
        UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L0_DB_DURATION, CInt(f1.nudDbDuration.Value))
        UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L0_V_LIFT, CInt(f1.nudVLift.Value))
        UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L1_DIODE_BRAKE, Bln2Int(f2.chkEnableDiodeBrake.Checked))
        UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L1_ERR_LTH, CInt(f2.nudErrLth.Value))
        UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L1_FC_HTH, CInt(f2.nudFcHth.Value))
        UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L1_FC_SHAPE, CInt(f2.nudFcShape.Value))
        UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L1_FC_SLOPE_TH, CInt(f2.nudFcSlopeTh.Value))
        UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L1_FC_P, CInt(f2.nudFcP.Value))
        UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L1_FC_D, CInt(f2.nudFcD.Value))
        UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L1_DB_DURATION, CInt(f2.nudDbDuration.Value))
        UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L1_V_LIFT, CInt(f2.nudVLift.Value))

        If tssMessage.BackColor <> Color.Orange Then
            tssMessage.BackColor = Color.Orange
            Dim result As Integer = i2cWriteAcadiaDevice()
            If result = 0 Then
                tssMessage.Text = "Ready"
                tssMessage.ForeColor = Color.Black
            ElseIf result = -1 Then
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
        UpdateRegister()
        Device(SelectedDeviceIndex).LoopNumber(0).chkATATuningOn = f1.chkTuningOn.Checked
        Device(SelectedDeviceIndex).LoopNumber(1).chkATATuningOn = f2.chkTuningOn.Checked
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        UpdateRegister()
        Device(SelectedDeviceIndex).LoopNumber(0).chkATATuningOn = f1.chkTuningOn.Checked
        Device(SelectedDeviceIndex).LoopNumber(1).chkATATuningOn = f2.chkTuningOn.Checked
        Close()
    End Sub
    Private Sub SaveDefaults()
        Loop1EnableDiodeBrake = Int2Bln(GetWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L0_DIODE_BRAKE))
        Loop1ErrLth = (GetWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L0_ERR_LTH))
        Loop1FcP = (GetWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L0_FC_P))
        Loop1FcHth = (GetWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L0_FC_HTH))
        Loop1FcShape = (GetWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L0_FC_SHAPE))
        Loop1FcSlopeTh = (GetWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L0_FC_SLOPE_TH))
        Loop1FcD = (GetWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L0_FC_D))
        Loop1VLift = (GetWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L0_V_LIFT))
        Loop1DBDuration = (GetWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L0_DB_DURATION))
        Loop1TuningOn = Device(SelectedDeviceIndex).LoopNumber(0).chkATATuningOn

        Loop2EnableDiodeBrake = Int2Bln(GetWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L1_DIODE_BRAKE))
        Loop2ErrLth = (GetWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L1_ERR_LTH))
        Loop2FcP = (GetWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L1_FC_P))
        Loop2FcHth = (GetWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L1_FC_HTH))
        Loop2FcShape = (GetWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L1_FC_SHAPE))
        Loop2FcSlopeTh = (GetWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L1_FC_SLOPE_TH))
        Loop2FcD = (GetWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L1_FC_D))
        Loop2VLift = (GetWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L1_V_LIFT))
        Loop2DBDuration = (GetWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L1_DB_DURATION))
        Loop2TuningOn = Device(SelectedDeviceIndex).LoopNumber(1).chkATATuningOn

    End Sub

    Private Sub btnRestoreDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRestoreDefault.Click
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
