''' <summary>
''' Lets the user view and edit tuning settings for up to two loops of the selected device, then
''' send them to the hardware. On load it creates one RangeleyATAUC per loop, shows only the loop
''' picked in cboLoop, and copies the current register values into the Loop1 and Loop2 fields
''' through SaveDefaults. Apply and OK pass every control value of both loops to
''' UpdateWordRegisterValue, call i2cWriteAcadiaDevice once, and report the outcome in tssMessage.
''' The tuning-on checkbox is stored in GlobalVariables rather than in a register. Restore Default
''' only reloads the load-time copy into the controls, so nothing reaches the device until Apply or
''' OK.
''' </summary>
Public Class RangeleyATA

    ''' <summary>
    ''' Loop 1 values are read from f1 and loop 2 values from f2; both are created in the Load
    ''' handler, so they are Nothing before it runs.
    ''' </summary>
    Dim f1, f2 As RangeleyATAUC

    Private Sub AtaForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Both panels are added to the form; later, visibility alone decides which loop the user
        ' sees.
        f1 = New RangeleyATAUC(1)
        Me.Controls.Add(f1)
        f1.BackColor = Color.LemonChiffon
        f1.Visible = True
        f2 = New RangeleyATAUC(2)
        Me.Controls.Add(f2)
        f2.BackColor = Color.LemonChiffon
        ' f2 starts hidden so that only loop 1 shows until the selector changes.
        f2.Visible = False

        ' The window title is the selected device's part number followed by " ATA".
        Me.Text = GlobalVariables.Device(SelectedDeviceIndex).PartNumber.ToString + " ATA"

        'Add loop selector combobox event handler
        AddHandler cboLoop.SelectedIndexChanged, AddressOf cboLoop_SelectedIndexChanged
        'populate the loop selector
        cboLoop.Items.Clear()
        cboLoop.Items.Add("Loop 1")
        UpdatePhaseCount(SelectedDeviceIndex)
        ' Loop 2 is listed only when the second loop reports more than zero phases; with zero
        ' phases the selector holds only Loop 1, and f2 can never be shown.
        If GlobalVariables.Device(SelectedDeviceIndex).LoopNumber(1).NumberOfPhases > 0 Then cboLoop.Items.Add("Loop 2")
        ' Selecting index 0 raises SelectedIndexChanged, which leaves f1 visible and f2 hidden.
        cboLoop.SelectedIndex = 0

        ' Runs after the panels exist, and captures the register values as they are when the form
        ' opens; Restore Default later returns to these, not to fixed factory values.
        SaveDefaults()

    End Sub
    Private Sub cboLoop_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboLoop.SelectedIndexChanged
        ' Index 0 is Loop 1; any other index shows f2, and that index exists only when Loop 2 was
        ' added at load.
        If cboLoop.SelectedIndex = 0 Then
            f1.Visible = True
            f2.Visible = False
        Else
            f1.Visible = False
            f2.Visible = True
        End If
    End Sub
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' Closes without calling UpdateRegister, so edits made in the panels are never passed to
        ' UpdateWordRegisterValue.
        Me.Close()
    End Sub
    ''' <summary>
    ''' Sets all eleven register values for each loop from the panel controls, whether or not loop 2
    ''' is listed, then performs a single device write.
    ''' </summary>
    Private Sub UpdateRegister()
        'Update Loop1 register values
        UpdateWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L0_DIODE_BRAKE, Bln2Int(f1.chkEnableDiodeBrake.Checked))
        ' Numeric controls pass their Decimal Value directly; the checkbox above goes through
        ' Bln2Int instead.
        UpdateWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L0_ERR_LTH, f1.nudErrLth.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L0_FC_ENTRY_ERR_TH, f1.nudFcEntryErrTh.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L0_FC_SHAPE, f1.nudFcShape.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L0_FC_ENTRY_SLOPE_TH, f1.nudFcEntrySlopeTh.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L0_FC_EXIT_ERR_TH, f1.nudFcExitErrTh.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L0_FC_EXIT_SLOPE_TH, f1.nudFcExitSlopeTh.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L0_FC_P, f1.nudFcP.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L0_FC_D, f1.nudFcD.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L0_DB_DURATION, f1.nudDbDuration.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L0_V_LIFT, f1.nudVLift.Value)

        'Update Loop2 register values
        UpdateWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L1_DIODE_BRAKE, Bln2Int(f2.chkEnableDiodeBrake.Checked))
        ' Loop 2 registers use the L1_ names, so the loop index is offset by one from the label
        ' shown to the user.
        UpdateWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L1_ERR_LTH, f2.nudErrLth.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L1_FC_ENTRY_ERR_TH, f2.nudFcEntryErrTh.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L1_FC_SHAPE, f2.nudFcShape.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L1_FC_ENTRY_SLOPE_TH, f2.nudFcEntrySlopeTh.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L1_FC_EXIT_ERR_TH, f2.nudFcExitErrTh.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L1_FC_EXIT_SLOPE_TH, f2.nudFcExitSlopeTh.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L1_FC_P, f2.nudFcP.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L1_FC_D, f2.nudFcD.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L1_DB_DURATION, f2.nudDbDuration.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L1_V_LIFT, f2.nudVLift.Value)

        ' An orange status background marks a write in progress; if it is already orange, this
        ' call records the values but skips the device write.
        If tssMessage.BackColor <> Color.Orange Then
            tssMessage.BackColor = Color.Orange
            ' A return of 0 means success, -1 is reported as a USB problem, and any other value as
            ' a supply or I2C address problem.
            Dim returnCode As Integer = i2cWriteAcadiaDevice()
            If returnCode = 0 Then
                tssMessage.Text = "Ready"
                tssMessage.ForeColor = Color.Black
            ElseIf returnCode = -1 Then
                tssMessage.Text = "Check USB cable connections"
                tssMessage.ForeColor = Color.Red
            Else
                tssMessage.Text = "Check device 3.3V and i2c connection/address"
                tssMessage.ForeColor = Color.Red
            End If
            ' Resetting to white ends the in-progress marking, so the next Apply or OK can write
            ' again.
            tssMessage.BackColor = Color.White
        End If
    End Sub
    Private Sub btnApply_Click(sender As Object, e As EventArgs) Handles btnApply.Click
        ' Registers are written first. The tuning flags are then stored with LoopNumber(0) for
        ' loop 1 and LoopNumber(1) for loop 2, and they are not part of the I2C write.
        UpdateRegister()
        'Save the ATA Tuning on option
        GlobalVariables.Device(SelectedDeviceIndex).LoopNumber(0).chkATATuningOn = f1.chkTuningOn.Checked
        GlobalVariables.Device(SelectedDeviceIndex).LoopNumber(1).chkATATuningOn = f2.chkTuningOn.Checked
    End Sub
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' Same steps as Apply, followed by closing the form.
        UpdateRegister()
        'Save the ATA Tuning on option
        GlobalVariables.Device(SelectedDeviceIndex).LoopNumber(0).chkATATuningOn = f1.chkTuningOn.Checked
        GlobalVariables.Device(SelectedDeviceIndex).LoopNumber(1).chkATATuningOn = f2.chkTuningOn.Checked
        Me.Close()
    End Sub
    'Save Defaults to these variables
    Dim _
        Loop1EnableDiodeBrake As Boolean,
        Loop1TuningOn As Boolean,
        Loop1ErrLth As Integer,
        Loop1FcP As Integer,
        Loop1FcEntryErrTh As Integer,
        Loop1FcShape As Integer,
        Loop1FcEntrySlopeTh As Integer,
        Loop1FcExitErrTh As Integer,
        Loop1FcExitSlopeTh As Integer,
        Loop1FcD As Integer,
        Loop1VLift As Integer,
        Loop1DBDuration As Integer,
        Loop2EnableDiodeBrake As Boolean,
        Loop2TuningOn As Boolean,
        Loop2ErrLth As Integer,
        Loop2FcP As Integer,
        Loop2FcEntryErrTh As Integer,
        Loop2FcShape As Integer,
        Loop2FcEntrySlopeTh As Integer,
        Loop2FcExitErrTh As Integer,
        Loop2FcExitSlopeTh As Integer,
        Loop2FcSlopeTh As Integer,
        Loop2FcD As Integer,
        Loop2VLift As Integer,
        Loop2DBDuration As Integer

    ''' <summary>
    ''' Reads each register once through GetWordRegisterValue into the matching field. The diode
    ''' brake word becomes a Boolean through Int2Bln so that it can later set a checkbox directly.
    ''' </summary>
    Private Sub SaveDefaults()
        Loop1EnableDiodeBrake = Int2Bln(GetWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L0_DIODE_BRAKE))
        Loop1ErrLth = GetWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L0_ERR_LTH)
        Loop1FcP = GetWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L0_FC_P)
        Loop1FcEntryErrTh = GetWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L0_FC_ENTRY_ERR_TH)
        Loop1FcShape = GetWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L0_FC_SHAPE)
        Loop1FcEntrySlopeTh = GetWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L0_FC_ENTRY_SLOPE_TH)
        Loop1FcExitErrTh = GetWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L0_FC_EXIT_ERR_TH)
        Loop1FcExitSlopeTh = GetWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L0_FC_EXIT_SLOPE_TH)
        Loop1FcD = GetWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L0_FC_D)
        Loop1VLift = GetWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L0_V_LIFT)
        Loop1DBDuration = GetWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L0_DB_DURATION)
        ' The tuning flag has no register, so its snapshot comes from the same GlobalVariables
        ' entry that Apply and OK write.
        Loop1TuningOn = GlobalVariables.Device(SelectedDeviceIndex).LoopNumber(0).chkATATuningOn

        Loop2EnableDiodeBrake = Int2Bln(GetWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L1_DIODE_BRAKE))
        Loop2ErrLth = GetWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L1_ERR_LTH)
        Loop2FcP = GetWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L1_FC_P)
        Loop2FcEntryErrTh = GetWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L1_FC_ENTRY_ERR_TH)
        Loop2FcShape = GetWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L1_FC_SHAPE)
        Loop2FcEntrySlopeTh = GetWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L1_FC_ENTRY_SLOPE_TH)
        Loop2FcExitErrTh = GetWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L1_FC_EXIT_ERR_TH)
        Loop2FcExitSlopeTh = GetWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L1_FC_EXIT_SLOPE_TH)
        Loop2FcD = GetWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L1_FC_D)
        Loop2VLift = GetWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L1_V_LIFT)
        Loop2DBDuration = GetWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L1_DB_DURATION)
        Loop2TuningOn = GlobalVariables.Device(SelectedDeviceIndex).LoopNumber(1).chkATATuningOn

    End Sub

    ''' <summary>
    ''' Puts the load-time snapshot back into both panels' controls only. The device keeps its
    ''' current settings until Apply or OK calls UpdateRegister.
    ''' </summary>
    Private Sub btnRestoreDefault_Click(sender As Object, e As EventArgs) Handles btnRestoreDefault.Click

        ' Checkboxes are assigned directly, while numeric controls go through SetValue.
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

    Private Sub btnHelp_Click(sender As Object, e As EventArgs) Handles btnHelp.Click
        Try
            ' The relative path is resolved against the process's current directory, not against
            ' the executable's folder.
            Process.Start(".\Help\Sugarloaf\DesignTools\HF_DT_Transient.pdf")
        Catch ex As Exception
            ' Any exception from Process.Start shows this same message, whatever the cause.
            MsgBox("Help file is missing")
        End Try
    End Sub
End Class
