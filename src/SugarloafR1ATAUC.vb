''' <summary>
''' ATA settings of one SugarloafR1 loop: loop 1 shows the L0 registers and LoopNumber(0), loop 2 the
''' L1 registers and LoopNumber(1).
''' </summary>
Public Class SugarloafR1ATAUC
    Inherits ATALoopUC

    ''' <summary>
    ''' Loads the controls once, at construction, from the register values already held for the
    ''' selected device. Any loopNo other than 1, even 0 or 3, takes the L1 branch.
    ''' </summary>
    Public Sub New(ByVal loopNo As Integer)
        MyBase.New()
        Dim r As SugarloafR1RegisterClass = SugarloafR1RegisterList.SugarloafR1
        If loopNo = 1 Then
            ' The diode brake is a tick box, so its word goes through Int2Bln instead of ShowField
            ' like the numeric fields.
            chkEnableDiodeBrake.Checked = Int2Bln(GetWordRegisterValue(SelectedDeviceIndex, r.L0_DIODE_BRAKE))
            ShowField(nudErrLth, r.L0_ERR_LTH)
            ShowField(nudFcP, r.L0_FC_P)
            ShowField(nudFcD, r.L0_FC_D)
            ShowField(nudFcShape, r.L0_FC_SHAPE)
            ShowField(nudFcEntryErrTh, r.L0_FC_ENTRY_ERR_TH)
            ShowField(nudFcEntrySlopeTh, r.L0_FC_ENTRY_SLOPE_TH)
            ShowField(nudFcExitErrTh, r.L0_FC_EXIT_ERR_TH)
            ShowField(nudFcExitSlopeTh, r.L0_FC_EXIT_SLOPE_TH)
            ShowField(nudVLift, r.L0_V_LIFT)
            ShowField(nudDbDuration, r.L0_DB_DURATION)
            ' The tuning state comes from per-loop data held in Device, not from a register, so
            ' index 0 must stay paired with the L0 registers.
            chkTuningOn.Checked = Device(SelectedDeviceIndex).LoopNumber(0).chkATATuningOn
        Else
            ' This branch sets the same controls as the L0 branch, so a field added to one needs
            ' its counterpart here.
            chkEnableDiodeBrake.Checked = Int2Bln(GetWordRegisterValue(SelectedDeviceIndex, r.L1_DIODE_BRAKE))
            ShowField(nudErrLth, r.L1_ERR_LTH)
            ShowField(nudFcP, r.L1_FC_P)
            ShowField(nudFcD, r.L1_FC_D)
            ShowField(nudFcShape, r.L1_FC_SHAPE)
            ShowField(nudFcEntryErrTh, r.L1_FC_ENTRY_ERR_TH)
            ShowField(nudFcEntrySlopeTh, r.L1_FC_ENTRY_SLOPE_TH)
            ShowField(nudFcExitErrTh, r.L1_FC_EXIT_ERR_TH)
            ShowField(nudFcExitSlopeTh, r.L1_FC_EXIT_SLOPE_TH)
            ShowField(nudVLift, r.L1_V_LIFT)
            ShowField(nudDbDuration, r.L1_DB_DURATION)
            chkTuningOn.Checked = Device(SelectedDeviceIndex).LoopNumber(1).chkATATuningOn
        End If
    End Sub

End Class
