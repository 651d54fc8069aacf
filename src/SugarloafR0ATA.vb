''' <summary>
''' Lets the user edit the tuning settings of two control loops on the selected device, using one
''' SugarloafR0ATAUC panel per loop, and sends them to the hardware. On load it builds both panels
''' and offers the second loop only when that loop has phases. It also takes a snapshot of the
''' current register values so they can be put back later. Apply and OK copy every panel field into
''' the word registers of both loops, send them in a single write, and store each loop's tuning
''' checkbox on the device record. Restore refills the panels from the snapshot without writing
''' anything.
''' </summary>
Public Class SugarloafR0ATA

    ''' <summary>
    ''' f1 edits loop index 0 (the L0_ registers, shown as "Loop 1"), and f2 edits loop index 1 (the
    ''' L1_ registers, "Loop 2"). Both stay on the form the whole time, and only their Visible flags
    ''' change.
    ''' </summary>
    Dim f1 As SugarloafR0ATAUC
    Dim f2 As SugarloafR0ATAUC

    Private Sub AtaForm_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        'load forms
        f1 = New SugarloafR0ATAUC(1)
        Me.Controls.Add(f1)
        f1.BackColor = Color.LemonChiffon
        f1.Visible = True

        ' The second panel is built and hidden even when loop 2 is never offered, because
        ' UpdateRegister and the restore code read its controls unconditionally.
        f2 = New SugarloafR0ATAUC(2)
        Me.Controls.Add(f2)
        f2.BackColor = Color.LemonChiffon
        f2.Visible = False

        AddHandler cboLoop.SelectedIndexChanged, AddressOf cboLoop_SelectedIndexChanged

        cboLoop.Items.Clear()
        cboLoop.Items.Add("Loop 1")

        ' The phase count is refreshed before it is read on the next line. Without this step, the
        ' "Loop 2" choice could depend on an out-of-date count.
        UpdatePhaseCount(SelectedDeviceIndex)
        ' The second loop is offered only when LoopNumber(1) reports at least one phase. Otherwise
        ' the combo holds just "Loop 1" and f2 can never become visible.
        If Device(SelectedDeviceIndex).LoopNumber(1).NumberOfPhases > 0 Then
            cboLoop.Items.Add("Loop 2")
        End If
        ' Setting the index raises SelectedIndexChanged, which shows f1 and hides f2.
        cboLoop.SelectedIndex = 0
        ' The snapshot is taken once, at load time, so Restore always returns to the values the
        ' form opened with, not to the last values applied.
        SaveDefaults()
    End Sub


    ''' <summary>
    ''' Index 0 shows the loop 1 panel. Any other index shows the loop 2 panel, which can only be
    ''' index 1 because at most two items are added.
    ''' </summary>
    Private Sub cboLoop_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboLoop.SelectedIndexChanged
        If cboLoop.SelectedIndex = 0 Then
            f1.Visible = True
            f2.Visible = False
        Else
            f1.Visible = False
            f2.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Closing writes nothing. Values sent earlier with Apply stay in the registers and on the
    ''' device.
    ''' </summary>
    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Both loops are written every time, whatever panel is visible and whether or not loop 2 was
    ''' offered. Checkbox states go through Bln2Int, and numeric fields pass the control's Value.
    ''' </summary>
    Private Sub UpdateRegister()
        UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR0.L0_DIODE_BRAKE, Bln2Int(f1.chkEnableDiodeBrake.Checked))
        UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR0.L0_ERR_LTH, f1.nudErrLth.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR0.L0_FC_ENTRY_ERR_TH, f1.nudFcEntryErrTh.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR0.L0_FC_SHAPE, f1.nudFcShape.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR0.L0_FC_ENTRY_SLOPE_TH, f1.nudFcEntrySlopeTh.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR0.L0_FC_EXIT_ERR_TH, f1.nudFcExitErrTh.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR0.L0_FC_EXIT_SLOPE_TH, f1.nudFcExitSlopeTh.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR0.L0_FC_P, f1.nudFcP.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR0.L0_FC_D, f1.nudFcD.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR0.L0_DB_DURATION, f1.nudDbDuration.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR0.L0_V_LIFT, f1.nudVLift.Value)

        UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR0.L1_DIODE_BRAKE, Bln2Int(f2.chkEnableDiodeBrake.Checked))
        UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR0.L1_ERR_LTH, f2.nudErrLth.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR0.L1_FC_ENTRY_ERR_TH, f2.nudFcEntryErrTh.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR0.L1_FC_SHAPE, f2.nudFcShape.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR0.L1_FC_ENTRY_SLOPE_TH, f2.nudFcEntrySlopeTh.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR0.L1_FC_EXIT_ERR_TH, f2.nudFcExitErrTh.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR0.L1_FC_EXIT_SLOPE_TH, f2.nudFcExitSlopeTh.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR0.L1_FC_P, f2.nudFcP.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR0.L1_FC_D, f2.nudFcD.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR0.L1_DB_DURATION, f2.nudDbDuration.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR0.L1_V_LIFT, f2.nudVLift.Value)

        'write i2c
        If tssMessage.BackColor <> Color.Orange Then
            tssMessage.BackColor = Color.Orange
            ' Status 0 means success, -1 is reported as a USB connection problem, and every other
            ' value is reported as a device supply or i2c address problem.
            Dim status As Integer = i2cWriteAcadiaDevice()
            If status = 0 Then
                tssMessage.Text = "Ready"
                tssMessage.ForeColor = Color.Black
            ElseIf status = -1 Then
                tssMessage.Text = "Check USB cable connections"
                tssMessage.ForeColor = Color.Red
            Else
                tssMessage.Text = "Check device 3.3V and i2c connection/address"
                tssMessage.ForeColor = Color.Red
            End If

            ' White clears the in-progress marker so the next Apply or OK can write again.
            tssMessage.BackColor = Color.White
        End If
    End Sub

    Private Sub btnApply_Click(sender As System.Object, e As System.EventArgs) Handles btnApply.Click
        Call UpdateRegister()
        ' The tuning flag is kept on the device record rather than in a register, so it is saved
        ' separately after the register write.
        Device(SelectedDeviceIndex).LoopNumber(0).chkATATuningOn = f1.chkTuningOn.Checked
        Device(SelectedDeviceIndex).LoopNumber(1).chkATATuningOn = f2.chkTuningOn.Checked
    End Sub

    ''' <summary>
    ''' Performs the same steps as Apply, then closes the form.
    ''' </summary>
    Private Sub btnOK_Click(sender As System.Object, e As System.EventArgs) Handles btnOK.Click
        Call UpdateRegister()
        Device(SelectedDeviceIndex).LoopNumber(0).chkATATuningOn = f1.chkTuningOn.Checked
        Device(SelectedDeviceIndex).LoopNumber(1).chkATATuningOn = f2.chkTuningOn.Checked
        Me.Close()
    End Sub

    ''' <summary>
    ''' These fields hold the loop 1 snapshot taken by SaveDefaults. They are read only by
    ''' btnRestoreDefault_Click.
    ''' </summary>
    Dim Loop1EnableDiodeBrake As Boolean
    Dim Loop1TuningOn As Boolean
    Dim Loop1ErrLth As Integer
    Dim Loop1FcP As Integer
    Dim Loop1FcEntryErrTh As Integer
    Dim Loop1FcShape As Integer
    Dim Loop1FcEntrySlopeTh As Integer
    Dim Loop1FcExitErrTh As Integer
    Dim Loop1FcExitSlopeTh As Integer
    Dim Loop1FcD As Integer
    Dim Loop1VLift As Integer
    Dim Loop1DBDuration As Integer

    ''' <summary>
    ''' These fields hold the loop 2 snapshot, filled from the L1_ registers and LoopNumber(1).
    ''' </summary>
    Dim Loop2EnableDiodeBrake As Boolean
    Dim Loop2TuningOn As Boolean
    Dim Loop2ErrLth As Integer
    Dim Loop2FcP As Integer
    Dim Loop2FcEntryErrTh As Integer
    Dim Loop2FcShape As Integer
    Dim Loop2FcEntrySlopeTh As Integer
    Dim Loop2FcExitErrTh As Integer
    Dim Loop2FcExitSlopeTh As Integer
    Dim Loop2FcSlopeTh As Integer
    Dim Loop2FcD As Integer
    Dim Loop2VLift As Integer
    Dim Loop2DBDuration As Integer

    ''' <summary>
    ''' Reads the current word register values for both loops, plus each loop's tuning flag from the
    ''' device record. The diode brake word is turned into a Boolean through Int2Bln.
    ''' </summary>
    Private Sub SaveDefaults()
        'save defaults
        Loop1EnableDiodeBrake = Int2Bln(GetWordRegisterValue(SelectedDeviceIndex, SugarloafR0.L0_DIODE_BRAKE))
        Loop1ErrLth = GetWordRegisterValue(SelectedDeviceIndex, SugarloafR0.L0_ERR_LTH)
        Loop1FcP = GetWordRegisterValue(SelectedDeviceIndex, SugarloafR0.L0_FC_P)
        Loop1FcEntryErrTh = GetWordRegisterValue(SelectedDeviceIndex, SugarloafR0.L0_FC_ENTRY_ERR_TH)
        Loop1FcShape = GetWordRegisterValue(SelectedDeviceIndex, SugarloafR0.L0_FC_SHAPE)
        Loop1FcEntrySlopeTh = GetWordRegisterValue(SelectedDeviceIndex, SugarloafR0.L0_FC_ENTRY_SLOPE_TH)
        Loop1FcExitErrTh = GetWordRegisterValue(SelectedDeviceIndex, SugarloafR0.L0_FC_EXIT_ERR_TH)
        Loop1FcExitSlopeTh = GetWordRegisterValue(SelectedDeviceIndex, SugarloafR0.L0_FC_EXIT_SLOPE_TH)
        Loop1FcD = GetWordRegisterValue(SelectedDeviceIndex, SugarloafR0.L0_FC_D)
        Loop1VLift = GetWordRegisterValue(SelectedDeviceIndex, SugarloafR0.L0_V_LIFT)
        Loop1DBDuration = GetWordRegisterValue(SelectedDeviceIndex, SugarloafR0.L0_DB_DURATION)
        Loop1TuningOn = Device(SelectedDeviceIndex).LoopNumber(0).chkATATuningOn

        Loop2EnableDiodeBrake = Int2Bln(GetWordRegisterValue(SelectedDeviceIndex, SugarloafR0.L1_DIODE_BRAKE))
        Loop2ErrLth = GetWordRegisterValue(SelectedDeviceIndex, SugarloafR0.L1_ERR_LTH)
        Loop2FcP = GetWordRegisterValue(SelectedDeviceIndex, SugarloafR0.L1_FC_P)
        Loop2FcEntryErrTh = GetWordRegisterValue(SelectedDeviceIndex, SugarloafR0.L1_FC_ENTRY_ERR_TH)
        Loop2FcShape = GetWordRegisterValue(SelectedDeviceIndex, SugarloafR0.L1_FC_SHAPE)
        Loop2FcEntrySlopeTh = GetWordRegisterValue(SelectedDeviceIndex, SugarloafR0.L1_FC_ENTRY_SLOPE_TH)
        Loop2FcExitErrTh = GetWordRegisterValue(SelectedDeviceIndex, SugarloafR0.L1_FC_EXIT_ERR_TH)
        Loop2FcExitSlopeTh = GetWordRegisterValue(SelectedDeviceIndex, SugarloafR0.L1_FC_EXIT_SLOPE_TH)
        Loop2FcD = GetWordRegisterValue(SelectedDeviceIndex, SugarloafR0.L1_FC_D)
        Loop2VLift = GetWordRegisterValue(SelectedDeviceIndex, SugarloafR0.L1_V_LIFT)
        Loop2DBDuration = GetWordRegisterValue(SelectedDeviceIndex, SugarloafR0.L1_DB_DURATION)
        Loop2TuningOn = Device(SelectedDeviceIndex).LoopNumber(1).chkATATuningOn
    End Sub

    ''' <summary>
    ''' Only the panel controls are changed here. Nothing reaches the registers or the device until
    ''' Apply or OK runs UpdateRegister.
    ''' </summary>
    Private Sub btnRestoreDefault_Click(sender As System.Object, e As System.EventArgs) Handles btnRestoreDefault.Click
        'restore defaults
        f1.chkEnableDiodeBrake.Checked = Loop1EnableDiodeBrake
        ' Numeric fields are set through SetValue, while the two checkboxes are assigned directly.
        SetValue(f1.nudErrLth, Loop1ErrLth)
        SetValue(f1.nudFcP, Loop1FcP)
        SetValue(f1.nudFcEntryErrTh, Loop1FcEntryErrTh)
        SetValue(f1.nudFcShape, Loop1FcShape)
        SetValue(f1.nudFcEntrySlopeTh, Loop1FcEntrySlopeTh)
        SetValue(f1.nudFcExitErrTh, Loop1FcExitErrTh)
        SetValue(f1.nudFcExitSlopeTh, Loop1FcExitSlopeTh)
        SetValue(f1.nudFcD, Loop1FcD)
        SetValue(f1.nudVLift, Loop1VLift)
        f1.chkTuningOn.Checked = Loop1TuningOn
        SetValue(f1.nudDbDuration, Loop1DBDuration)

        f2.chkEnableDiodeBrake.Checked = Loop2EnableDiodeBrake
        SetValue(f2.nudErrLth, Loop2ErrLth)
        SetValue(f2.nudFcP, Loop2FcP)
        SetValue(f2.nudFcEntryErrTh, Loop2FcEntryErrTh)
        SetValue(f2.nudFcShape, Loop2FcShape)
        SetValue(f2.nudFcEntrySlopeTh, Loop2FcEntrySlopeTh)
        SetValue(f2.nudFcExitErrTh, Loop2FcExitErrTh)
        SetValue(f2.nudFcExitSlopeTh, Loop2FcExitSlopeTh)
        SetValue(f2.nudFcD, Loop2FcD)
        SetValue(f2.nudVLift, Loop2VLift)
        f2.chkTuningOn.Checked = Loop2TuningOn
        SetValue(f2.nudDbDuration, Loop2DBDuration)

    End Sub

End Class
