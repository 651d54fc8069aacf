Public Class SugarloafR1ATA

    ' Declare new forms
    Dim f1 As SugarloafR1ATAUC
    ''' <summary>
    ''' f1 edits loop index 0 (L0_* registers) and f2 edits loop index 1 (L1_* registers); both
    ''' exist even when only Loop 1 is offered in the combo box.
    ''' </summary>
    Dim f2 As SugarloafR1ATAUC


    ' Declare Loop 1 default values
    Dim Loop1EnableDiodeBrake As Boolean
    ''' <summary>
    ''' Tuning-on is kept only in Device(...).LoopNumber(n).chkATATuningOn, never in a register, so
    ''' it is snapshotted beside the register values to let Restore Default reset it too.
    ''' </summary>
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

    ' Declare Loop 2 default values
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

    Private Sub AtaForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Add new form and add it to the ToL
        f1 = New SugarloafR1ATAUC(1)
        Me.Controls.Add(f1)
        f1.BackColor = Color.LemonChiffon
        f1.Visible = True

        ' Add new form and add it to the ToL
        f2 = New SugarloafR1ATAUC(2)
        Me.Controls.Add(f2)
        f2.BackColor = Color.LemonChiffon
        f2.Visible = False

        AddHandler cboLoop.SelectedIndexChanged, AddressOf cboLoop_SelectedIndexChanged
        cboLoop.Items.Clear()
        cboLoop.Items.Add("Loop 1")
        ' Phase counts are refreshed first so the NumberOfPhases check on the next line sees the
        ' device's current configuration.
        UpdatePhaseCount(SelectedDeviceIndex)
        ' Loop 2 is offered only when loop index 1 has at least one phase; with zero phases the
        ' combo holds just "Loop 1" and f2 is never shown, though UpdateRegister still writes its
        ' values.
        If Device(SelectedDeviceIndex).LoopNumber(1).NumberOfPhases > 0 Then cboLoop.Items.Add("Loop 2")
        cboLoop.SelectedIndex = 0
        ' The snapshot is read from the register values, not from the panels, so it reflects what
        ' the device held when the dialog opened.
        SaveDefaults()
    End Sub

    ''' <summary>
    ''' Index 0 shows the Loop 1 panel; any other index shows the Loop 2 panel.
    ''' </summary>
    Private Sub cboLoop_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboLoop.SelectedIndexChanged
        If cboLoop.SelectedIndex = 0 Then
            f1.Visible = True : f2.Visible = False
        Else
            f1.Visible = False : f2.Visible = True
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Every L0_* value comes from f1 and every L1_* value from f2; check boxes become integers via
    ''' Bln2Int before storing. All registers are updated first, then sent to the device in a single
    ''' i2cWriteAcadiaDevice call.
    ''' </summary>
    Private Sub UpdateRegister()
        UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR1.L0_DIODE_BRAKE, Bln2Int(f1.chkEnableDiodeBrake.Checked))
        UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR1.L0_ERR_LTH, f1.nudErrLth.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR1.L0_FC_ENTRY_ERR_TH, f1.nudFcEntryErrTh.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR1.L0_FC_SHAPE, f1.nudFcShape.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR1.L0_FC_ENTRY_SLOPE_TH, f1.nudFcEntrySlopeTh.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR1.L0_FC_EXIT_ERR_TH, f1.nudFcExitErrTh.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR1.L0_FC_EXIT_SLOPE_TH, f1.nudFcExitSlopeTh.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR1.L0_FC_P, f1.nudFcP.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR1.L0_FC_D, f1.nudFcD.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR1.L0_DB_DURATION, f1.nudDbDuration.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR1.L0_V_LIFT, f1.nudVLift.Value)

        UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR1.L1_DIODE_BRAKE, Bln2Int(f2.chkEnableDiodeBrake.Checked))
        UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR1.L1_ERR_LTH, f2.nudErrLth.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR1.L1_FC_ENTRY_ERR_TH, f2.nudFcEntryErrTh.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR1.L1_FC_SHAPE, f2.nudFcShape.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR1.L1_FC_ENTRY_SLOPE_TH, f2.nudFcEntrySlopeTh.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR1.L1_FC_EXIT_ERR_TH, f2.nudFcExitErrTh.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR1.L1_FC_EXIT_SLOPE_TH, f2.nudFcExitSlopeTh.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR1.L1_FC_P, f2.nudFcP.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR1.L1_FC_D, f2.nudFcD.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR1.L1_DB_DURATION, f2.nudDbDuration.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR1.L1_V_LIFT, f2.nudVLift.Value)

        ' An orange status strip marks a write in progress; if it is already orange, the register
        ' values are still updated above but no new device write is started.
        If tssMessage.BackColor <> Color.Orange Then
            tssMessage.BackColor = Color.Orange

            Dim errmsg As Integer              ' error message status
            ' Update the value
            errmsg = i2cWriteAcadiaDevice()
            ' Display the result
            If errmsg = 0 Then
                tssMessage.Text = "Ready"
                tssMessage.ForeColor = Color.Black
            ElseIf errmsg = -1 Then
                tssMessage.Text = "Check USB cable connections"
                tssMessage.ForeColor = Color.Red
            Else
                tssMessage.Text = "Check device 3.3V and i2c connection/address"
                tssMessage.ForeColor = Color.Red
            End If
            ' Clearing the orange background releases the busy marker so the next Apply or OK can
            ' write again.
            tssMessage.BackColor = Color.White
        End If
    End Sub

    Private Sub btnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApply.Click
        ' Registers are written before the tuning flags are stored, and a failed write does not
        ' stop the flags from being updated.
        UpdateRegister()
        Device(SelectedDeviceIndex).LoopNumber(0).chkATATuningOn = f1.chkTuningOn.Checked
        Device(SelectedDeviceIndex).LoopNumber(1).chkATATuningOn = f2.chkTuningOn.Checked
    End Sub

    ''' <summary>
    ''' Same steps as Apply, then the dialog closes; the status message from the write is only
    ''' briefly visible.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        UpdateRegister()
        Device(SelectedDeviceIndex).LoopNumber(0).chkATATuningOn = f1.chkTuningOn.Checked
        Device(SelectedDeviceIndex).LoopNumber(1).chkATATuningOn = f2.chkTuningOn.Checked
        Me.Close()
    End Sub

    ''' <summary>
    ''' Called once at load; later Apply clicks do not refresh the snapshot, so Restore Default
    ''' always returns to the values from when the dialog opened. The diode-brake register is turned
    ''' into a Boolean via Int2Bln to match its check box.
    ''' </summary>
    Private Sub SaveDefaults()
        Loop1EnableDiodeBrake = Int2Bln(GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1.L0_DIODE_BRAKE))
        Loop1ErrLth = GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1.L0_ERR_LTH)
        Loop1FcP = GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1.L0_FC_P)
        Loop1FcEntryErrTh = GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1.L0_FC_ENTRY_ERR_TH)
        Loop1FcShape = GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1.L0_FC_SHAPE)
        Loop1FcEntrySlopeTh = GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1.L0_FC_ENTRY_SLOPE_TH)
        Loop1FcExitErrTh = GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1.L0_FC_EXIT_ERR_TH)
        Loop1FcExitSlopeTh = GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1.L0_FC_EXIT_SLOPE_TH)
        Loop1FcD = GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1.L0_FC_D)
        Loop1VLift = GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1.L0_V_LIFT)
        Loop1DBDuration = GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1.L0_DB_DURATION)
        Loop1TuningOn = Device(SelectedDeviceIndex).LoopNumber(0).chkATATuningOn

        Loop2EnableDiodeBrake = Int2Bln(GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1.L1_DIODE_BRAKE))
        Loop2ErrLth = GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1.L1_ERR_LTH)
        Loop2FcP = GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1.L1_FC_P)
        Loop2FcEntryErrTh = GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1.L1_FC_ENTRY_ERR_TH)
        Loop2FcShape = GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1.L1_FC_SHAPE)
        Loop2FcEntrySlopeTh = GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1.L1_FC_ENTRY_SLOPE_TH)
        Loop2FcExitErrTh = GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1.L1_FC_EXIT_ERR_TH)
        Loop2FcExitSlopeTh = GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1.L1_FC_EXIT_SLOPE_TH)
        Loop2FcD = GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1.L1_FC_D)
        Loop2VLift = GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1.L1_V_LIFT)
        Loop2DBDuration = GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1.L1_DB_DURATION)
        Loop2TuningOn = Device(SelectedDeviceIndex).LoopNumber(1).chkATATuningOn
    End Sub

    ''' <summary>
    ''' Only the panel controls change here; nothing is written to the registers, the device or the
    ''' tuning flags until Apply or OK is pressed.
    ''' </summary>
    Private Sub btnRestoreDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRestoreDefault.Click
        f1.chkEnableDiodeBrake.Checked = Loop1EnableDiodeBrake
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

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        Try
            ' The relative path is resolved against the process's current directory, so the PDF is
            ' found only when that directory holds the Help folder; any failure to launch it shows
            ' the message below.
            Process.Start(".\Help\Sugarloaf\DesignTools\HF_DT_Transient.pdf")
        Catch ex As Exception
            MsgBox("Help file is missing")
        End Try
    End Sub
End Class
