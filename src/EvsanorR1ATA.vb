''' <summary>
''' Hosts one EvsanorR1ATAUC panel per loop. f1 maps to the L0_ registers and f2 to the L1_
''' registers, and the loop selector shows only one panel at a time.
''' </summary>
Public Class EvsanorR1ATA
    ''' <summary>
    ''' Each panel is built in the Load handler with its loop number, 1 for f1 and 2 for f2.
    ''' UpdateRegister writes f1 to the L0_ registers and f2 to the L1_ registers, and the restore
    ''' handler refills them from the matching Loop1 or Loop2 fields.
    ''' </summary>
    Dim f1 As EvsanorR1ATAUC
    Dim f2 As EvsanorR1ATAUC

    ''' <summary>
    ''' Snapshot of loop 1 settings taken by SaveDefaults when the form loads.
    ''' btnRestoreDefault_Click copies these back into f1; Apply and OK never refresh them.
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
    ''' Snapshot of loop 2 settings, filled and used the same way as the loop 1 fields but with the
    ''' L1_ registers and f2.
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

    Private Sub AtaForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        f1 = New EvsanorR1ATAUC(1)
        Me.Controls.Add(f1)
        f1.BackColor = Color.LemonChiffon
        f1.Visible = True

        f2 = New EvsanorR1ATAUC(2)
        Me.Controls.Add(f2)
        f2.BackColor = Color.LemonChiffon
        f2.Visible = False

        AddHandler cboLoop.SelectedIndexChanged, AddressOf cboLoop_SelectedIndexChanged

        ' The combo gets "Loop 2" only when loop index 1 of the selected device has phases after
        ' UpdatePhaseCount runs. With no second loop the list holds one item, so f2 can never be
        ' shown.
        Me.cboLoop.Items.Clear()
        Me.cboLoop.Items.Add("Loop 1")
        UpdatePhaseCount(SelectedDeviceIndex)
        If Device(SelectedDeviceIndex).LoopNumber(1).NumberOfPhases > 0 Then cboLoop.Items.Add("Loop 2")
        ' Selecting index 0 raises SelectedIndexChanged, which shows f1 and hides f2.
        cboLoop.SelectedIndex = 0
        ' Runs after both panels exist. It records the register values held when the form opens,
        ' which Restore Default later brings back.
        SaveDefaults()
    End Sub

    Private Sub cboLoop_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboLoop.SelectedIndexChanged
        ' Index 0 shows loop 1. Any other index shows loop 2, and with at most two items that can
        ' only be index 1.
        If cboLoop.SelectedIndex = 0 Then
            f1.Visible = True
            f2.Visible = False
        Else
            f1.Visible = False
            f2.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Closes without calling UpdateRegister, so no register or tuning flag is written.
    ''' </summary>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Stages all eighteen register values, nine per loop, from both panels. This happens whichever
    ''' panel is visible and even when the combo offers no loop 2. It then makes one device write
    ''' for the whole set.
    ''' </summary>
    Private Sub UpdateRegister()

        'L0_DIODE_BRAKE boolean 
        'L0_ERR_LTH int
        'L0_FC_HTH int   Fc Threshold
        'L0_FC_SHAPE int
        'L0_FC_SLOPE_TH int 
        'L0_FC_P int
        'L0_FC_D int 
        'L0_DB_DURATION int 
        'L0_V_LIFT int

        'Loop 1
        UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorR1RegisterList.EvsanorR1.L0_DIODE_BRAKE, Bln2Int(f1.chkEnableDiodeBrake.Checked))
        UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorR1RegisterList.EvsanorR1.L0_ERR_LTH, f1.nudErrLth.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorR1RegisterList.EvsanorR1.L0_FC_HTH, f1.nudFcHth.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorR1RegisterList.EvsanorR1.L0_FC_SHAPE, f1.nudFcShape.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorR1RegisterList.EvsanorR1.L0_FC_SLOPE_TH, f1.nudFcSlopeTh.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorR1RegisterList.EvsanorR1.L0_FC_P, f1.nudFcP.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorR1RegisterList.EvsanorR1.L0_FC_D, f1.nudFcD.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorR1RegisterList.EvsanorR1.L0_DB_DURATION, f1.nudDbDuration.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorR1RegisterList.EvsanorR1.L0_V_LIFT, f1.nudVLift.Value)

        'Loop 2
        'L1_DIODE_BRAKE boolean 
        'L1_ERR_LTH int
        'L1_FC_HTH int   Fc Threshold
        'L1_FC_SHAPE int
        'L1_FC_SLOPE_TH int 
        'L1_FC_P int
        'L1_FC_D int 
        'L1_DB_DURATION int 
        'L1_V_LIFT int
        UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorR1RegisterList.EvsanorR1.L1_DIODE_BRAKE, Bln2Int(f2.chkEnableDiodeBrake.Checked))
        UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorR1RegisterList.EvsanorR1.L1_ERR_LTH, f2.nudErrLth.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorR1RegisterList.EvsanorR1.L1_FC_HTH, f2.nudFcHth.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorR1RegisterList.EvsanorR1.L1_FC_SHAPE, f2.nudFcShape.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorR1RegisterList.EvsanorR1.L1_FC_SLOPE_TH, f2.nudFcSlopeTh.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorR1RegisterList.EvsanorR1.L1_FC_P, f2.nudFcP.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorR1RegisterList.EvsanorR1.L1_FC_D, f2.nudFcD.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorR1RegisterList.EvsanorR1.L1_DB_DURATION, f2.nudDbDuration.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorR1RegisterList.EvsanorR1.L1_V_LIFT, f2.nudVLift.Value)

        ' The orange background serves as a busy marker. If a write is already under way, the
        ' staged values are left unsent. Orange is set before the write and replaced by white
        ' afterwards, whatever the result.
        If tssMessage.BackColor <> Color.Orange Then
            tssMessage.BackColor = Color.Orange
            ' The result code picks the status text. 0 gives "Ready" and -1 gives the USB message.
            ' Any other value, for example 5, falls to the last branch and shows the 3.3V/i2c
            ' message in red.
            Dim errn As Integer = i2cWriteAcadiaDevice()
            If errn = 0 Then
                tssMessage.Text = "Ready"
                tssMessage.ForeColor = Color.Black
            ElseIf errn = -1 Then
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
    ''' Writes the registers, then stores each panel's tuning checkbox on the device's loop entry,
    ''' because tuning is not one of the written registers. The form stays open, and the saved
    ''' defaults are still those from load.
    ''' </summary>
    Private Sub btnApply_Click(sender As Object, e As EventArgs) Handles btnApply.Click
        UpdateRegister()

        ' Loop entries are indexed from 0, so panel f1 (loop 1) maps to LoopNumber(0) and f2 (loop
        ' 2) to LoopNumber(1).
        Device(SelectedDeviceIndex).LoopNumber(0).chkATATuningOn = f1.chkTuningOn.Checked
        Device(SelectedDeviceIndex).LoopNumber(1).chkATATuningOn = f2.chkTuningOn.Checked

    End Sub

    ''' <summary>
    ''' Does the same as Apply, then closes the form.
    ''' </summary>
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        UpdateRegister()

        Device(SelectedDeviceIndex).LoopNumber(0).chkATATuningOn = f1.chkTuningOn.Checked
        Device(SelectedDeviceIndex).LoopNumber(1).chkATATuningOn = f2.chkTuningOn.Checked
        Me.Close()
    End Sub


    ''' <summary>
    ''' Called once from the Load handler. It reads each L0_ and L1_ value through
    ''' GetWordRegisterValue, converting the diode-brake word with Int2Bln. Nothing here writes to
    ''' the panels.
    ''' </summary>
    Private Sub SaveDefaults()
        'Loop 1
        Loop1EnableDiodeBrake = Int2Bln(GetWordRegisterValue(SelectedDeviceIndex, EvsanorR1RegisterList.EvsanorR1.L0_DIODE_BRAKE))
        Loop1ErrLth = GetWordRegisterValue(SelectedDeviceIndex, EvsanorR1RegisterList.EvsanorR1.L0_ERR_LTH)
        Loop1FcP = GetWordRegisterValue(SelectedDeviceIndex, EvsanorR1RegisterList.EvsanorR1.L0_FC_P)
        Loop1FcHth = GetWordRegisterValue(SelectedDeviceIndex, EvsanorR1RegisterList.EvsanorR1.L0_FC_HTH)
        Loop1FcShape = GetWordRegisterValue(SelectedDeviceIndex, EvsanorR1RegisterList.EvsanorR1.L0_FC_SHAPE)
        Loop1FcSlopeTh = GetWordRegisterValue(SelectedDeviceIndex, EvsanorR1RegisterList.EvsanorR1.L0_FC_SLOPE_TH)
        Loop1FcD = GetWordRegisterValue(SelectedDeviceIndex, EvsanorR1RegisterList.EvsanorR1.L0_FC_D)
        Loop1VLift = GetWordRegisterValue(SelectedDeviceIndex, EvsanorR1RegisterList.EvsanorR1.L0_V_LIFT)
        Loop1DBDuration = GetWordRegisterValue(SelectedDeviceIndex, EvsanorR1RegisterList.EvsanorR1.L0_DB_DURATION)
        ' The tuning flag comes from the device's loop entry rather than from a register, matching
        ' where Apply and OK store it.
        Loop1TuningOn = Device(SelectedDeviceIndex).LoopNumber(0).chkATATuningOn


        'Loop 2
        'L1_DIODE_BRAKE boolean 
        'L1_ERR_LTH int
        'L1_FC_HTH int   Fc Threshold
        'L1_FC_SHAPE int
        'L1_FC_SLOPE_TH int 
        'L1_FC_P int
        'L1_FC_D int 
        'L1_DB_DURATION int 
        'L1_V_LIFT int

        Loop2EnableDiodeBrake = Int2Bln(GetWordRegisterValue(SelectedDeviceIndex, EvsanorR1RegisterList.EvsanorR1.L1_DIODE_BRAKE))
        Loop2ErrLth = GetWordRegisterValue(SelectedDeviceIndex, EvsanorR1RegisterList.EvsanorR1.L1_ERR_LTH)
        Loop2FcP = GetWordRegisterValue(SelectedDeviceIndex, EvsanorR1RegisterList.EvsanorR1.L1_FC_P)
        Loop2FcHth = GetWordRegisterValue(SelectedDeviceIndex, EvsanorR1RegisterList.EvsanorR1.L1_FC_HTH)
        Loop2FcShape = GetWordRegisterValue(SelectedDeviceIndex, EvsanorR1RegisterList.EvsanorR1.L1_FC_SHAPE)
        Loop2FcSlopeTh = GetWordRegisterValue(SelectedDeviceIndex, EvsanorR1RegisterList.EvsanorR1.L1_FC_SLOPE_TH)
        Loop2FcD = GetWordRegisterValue(SelectedDeviceIndex, EvsanorR1RegisterList.EvsanorR1.L1_FC_D)
        Loop2VLift = GetWordRegisterValue(SelectedDeviceIndex, EvsanorR1RegisterList.EvsanorR1.L1_V_LIFT)
        Loop2DBDuration = GetWordRegisterValue(SelectedDeviceIndex, EvsanorR1RegisterList.EvsanorR1.L1_DB_DURATION)
        Loop2TuningOn = Device(SelectedDeviceIndex).LoopNumber(1).chkATATuningOn
    End Sub

    ''' <summary>
    ''' Only refills the panel controls from the snapshot taken at load. Nothing reaches the device
    ''' until Apply or OK runs UpdateRegister. Numeric fields go through SetValue, and the
    ''' checkboxes are assigned directly.
    ''' </summary>
    Private Sub btnRestoreDefault_Click(sender As Object, e As EventArgs) Handles btnRestoreDefault.Click


        'Loop1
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


        'Loop 2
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
