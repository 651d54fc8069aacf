''' <summary>
''' A dialog for editing two loops' settings for the selected device. On load it creates one
''' SaddlebackR1ATAUC panel per loop, stacks both on the form, and shows one at a time based on the
''' cboLoop selection. At load, SaveDefaults captures the current cached register values and tuning
''' flags into the LoopN fields, and Restore Default copies that snapshot back into the panels.
''' Apply and OK go through UpdateRegister, which loads every panel value into the device's word
''' registers and then starts one device write. They then store each panel's tuning checkbox on the
''' device's loop entries, and OK also closes the form.
''' </summary>
Public Class SaddlebackR1ATA
    ''' <summary>
    ''' Panel for loop 1, built with argument 1; it feeds the L0_ registers and LoopNumber(0).
    ''' </summary>
    Private f1 As SaddlebackR1ATAUC
    ''' <summary>
    ''' Panel for loop 2, built with argument 2; it feeds the L1_ registers and LoopNumber(1).
    ''' </summary>
    Private f2 As SaddlebackR1ATAUC
    ''' <summary>
    ''' The Loop1 fields are the snapshot taken by SaveDefaults from the L0_ registers and
    ''' LoopNumber(0). Only Restore Default reads them back.
    ''' </summary>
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


    ''' <summary>
    ''' The Loop2 snapshot comes from the L1_ registers and LoopNumber(1).
    ''' </summary>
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


    Private Sub AtaForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        f1 = New SaddlebackR1ATAUC(1)
        Me.Controls.Add(f1)
        f1.BackColor = Color.LemonChiffon
        f1.Visible = True

        ' Both panels sit in the same place, so loop 2 stays hidden until the user picks the
        ' second combo entry.
        f2 = New SaddlebackR1ATAUC(2)
        Me.Controls.Add(f2)
        f2.BackColor = Color.LemonChiffon
        f2.Visible = False


        AddHandler cboLoop.SelectedIndexChanged, AddressOf cboLoop_SelectedIndexChanged
        cboLoop.Items.Clear()
        cboLoop.Items.Add("Loop 1")
        ' The phase count is refreshed before it is tested. LoopNumber(1) is the second loop, so
        ' "Loop 2" is listed only when that loop reports at least one phase.
        UpdatePhaseCount(SelectedDeviceIndex)
        If Device(SelectedDeviceIndex).LoopNumber(1).NumberOfPhases > 0 Then
            cboLoop.Items.Add("Loop 2")
        End If
        ' The handler is already attached, so setting index 0 runs it and leaves f1 visible.
        cboLoop.SelectedIndex = 0
        ' Runs last in the load sequence, so the snapshot holds the register values as they were
        ' when the dialog opened.
        SaveDefaults()

    End Sub


    Private Sub cboLoop_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboLoop.SelectedIndexChanged
        ' Index 0 shows loop 1. Any other index can only be "Loop 2", the sole other entry.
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
    ''' All eighteen values are written, loop 1 to L0_ and loop 2 to L1_, even when "Loop 2" was
    ''' never offered in the combo. Checkboxes become integers through Bln2Int. nudFcP feeds P_BOOST
    ''' and nudFcD feeds D_BOOST.
    ''' </summary>
    Private Sub UpdateRegister()
        UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L0_DIODE_BRAKE, Bln2Int(f1.chkEnableDiodeBrake.Checked))
        UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L0_ERR_LTH, f1.nudErrLth.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L0_FC_HTH, f1.nudFcHth.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L0_FC_SHAPE, f1.nudFcShape.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L0_FC_SLOPE_TH, f1.nudFcSlopeTh.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L0_P_BOOST, f1.nudFcP.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L0_D_BOOST, f1.nudFcD.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L0_DB_DURATION, f1.nudDbDuration.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L0_V_LIFT, f1.nudVLift.Value)

        UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L1_DIODE_BRAKE, Bln2Int(f2.chkEnableDiodeBrake.Checked))
        UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L1_ERR_LTH, f2.nudErrLth.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L1_FC_HTH, f2.nudFcHth.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L1_FC_SHAPE, f2.nudFcShape.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L1_FC_SLOPE_TH, f2.nudFcSlopeTh.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L1_P_BOOST, f2.nudFcP.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L1_D_BOOST, f2.nudFcD.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L1_DB_DURATION, f2.nudDbDuration.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L1_V_LIFT, f2.nudVLift.Value)

        ' The orange background works as a busy marker. If it is already orange, the register
        ' values above are updated but no device write starts. Otherwise the marker is set before
        ' i2cWriteAcadiaDevice runs and cleared to white after its result is shown.
        If tssMessage.BackColor = Color.Orange Then
            Exit Sub
        Else
            tssMessage.BackColor = Color.Orange
            Dim AcadiaErrorState As Integer
            AcadiaErrorState = i2cWriteAcadiaDevice()

            ' A result of 0 means success and -1 is reported as a USB problem. Any other value,
            ' for example 1 or -2, falls through to the device power and i2c message.
            If AcadiaErrorState = 0 Then
                'Status bar indicating that write was scuessful
                tssMessage.Text = "Ready"
                tssMessage.ForeColor = Color.Black
            ElseIf AcadiaErrorState = -1 Then
                'status bar indicating that USB connection is broken
                tssMessage.Text = "Check USB cable connections"
                tssMessage.ForeColor = Color.Red
            Else
                'status bar indicating that i2c connection to the device is broken
                tssMessage.Text = "Check device 3.3V and i2c connection/address"
                tssMessage.ForeColor = Color.Red
            End If
            tssMessage.BackColor = Color.White
        End If
    End Sub


    ''' <summary>
    ''' The tuning checkboxes are not among the registers in UpdateRegister, so they are kept on the
    ''' device's loop entries instead. Index 0 goes with f1 and index 1 with f2.
    ''' </summary>
    Private Sub btnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApply.Click
        UpdateRegister()
        Device(SelectedDeviceIndex).LoopNumber(0).chkATATuningOn = f1.chkTuningOn.Checked
        Device(SelectedDeviceIndex).LoopNumber(1).chkATATuningOn = f2.chkTuningOn.Checked
    End Sub

    ''' <summary>
    ''' Does the same as Apply, then closes. If the write fails, the form still closes and the
    ''' status strip keeps the error text.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        UpdateRegister()
        Device(SelectedDeviceIndex).LoopNumber(0).chkATATuningOn = f1.chkTuningOn.Checked
        Device(SelectedDeviceIndex).LoopNumber(1).chkATATuningOn = f2.chkTuningOn.Checked
        Me.Close()
    End Sub


    ''' <summary>
    ''' The values come from GetWordRegisterValue, the same register store that UpdateRegister
    ''' writes to. Calling this after an Apply would therefore move the restore point to the applied
    ''' values. The diode brake word becomes a Boolean through Int2Bln.
    ''' </summary>
    Private Sub SaveDefaults()
        Loop1EnableDiodeBrake = Int2Bln(GetWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L0_DIODE_BRAKE))
        Loop1ErrLth = GetWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L0_ERR_LTH)
        Loop1FcP = GetWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L0_P_BOOST)
        Loop1FcHth = GetWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L0_FC_HTH)
        Loop1FcShape = GetWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L0_FC_SHAPE)
        Loop1FcSlopeTh = GetWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L0_FC_SLOPE_TH)
        Loop1FcD = GetWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L0_D_BOOST)
        Loop1VLift = GetWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L0_V_LIFT)
        Loop1DBDuration = GetWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L0_DB_DURATION)
        Loop1TuningOn = Device(SelectedDeviceIndex).LoopNumber(0).chkATATuningOn

        Loop2EnableDiodeBrake = Int2Bln(GetWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L1_DIODE_BRAKE))
        Loop2ErrLth = GetWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L1_ERR_LTH)
        Loop2FcP = GetWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L1_P_BOOST)
        Loop2FcHth = GetWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L1_FC_HTH)
        Loop2FcShape = GetWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L1_FC_SHAPE)
        Loop2FcSlopeTh = GetWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L1_FC_SLOPE_TH)
        Loop2FcD = GetWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L1_D_BOOST)
        Loop2VLift = GetWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L1_V_LIFT)
        Loop2DBDuration = GetWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L1_DB_DURATION)
        Loop2TuningOn = Device(SelectedDeviceIndex).LoopNumber(1).chkATATuningOn
    End Sub
    ''' <summary>
    ''' Only the panel controls change here. Nothing reaches the registers or the device until Apply
    ''' or OK runs UpdateRegister.
    ''' </summary>
    Private Sub btnRestoreDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRestoreDefault.Click

        'loop 1
        f1.chkEnableDiodeBrake.Checked = Loop1EnableDiodeBrake
        SetValue(f1.nudErrLth, Loop1ErrLth)
        SetValue(f1.nudFcP, Loop1FcP)
        SetValue(f1.nudFcHth, Loop1FcHth)
        SetValue(f1.nudFcShape, Loop1FcShape)
        SetValue(f1.nudFcSlopeTh, Loop1FcSlopeTh)
        SetValue(f1.nudFcD, Loop1FcD)
        SetValue(f1.nudVLift, Loop1VLift)
        ' The tuning flag is restored from the snapshot of LoopNumber(0).chkATATuningOn. The
        ' device entry itself keeps its value until Apply or OK.
        f1.chkTuningOn.Checked = Loop1TuningOn
        SetValue(f1.nudDbDuration, Loop1DBDuration)

        'loop 2
        f2.chkEnableDiodeBrake.Checked = Loop2EnableDiodeBrake
        SetValue(f2.nudErrLth, Loop2ErrLth)
        SetValue(f2.nudFcP, Loop2FcP)
        SetValue(f2.nudFcHth, Loop2FcHth)
        SetValue(f2.nudFcShape, Loop2FcShape)
        SetValue(f2.nudFcSlopeTh, Loop2FcSlopeTh)
        SetValue(f2.nudFcD, Loop2FcD)
        SetValue(f2.nudVLift, Loop2VLift)
        ' This mirrors the loop 1 block and restores the loop 2 panel even when that panel was
        ' never reachable through the combo.
        f2.chkTuningOn.Checked = Loop2TuningOn
        SetValue(f2.nudDbDuration, Loop2DBDuration)
    End Sub


End Class
