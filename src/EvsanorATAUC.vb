''' <summary>
''' ATA settings of one Evsanor loop (1 or 2): the fast control high threshold and slope threshold
''' take the entry rows of ATALoopUC; the exit rows are not used. Loop 1 shows the L0 registers and
''' LoopNumber(0), loop 2 the L1 registers and LoopNumber(1).
''' </summary>
Public Class EvsanorATAUC
    Inherits ATALoopUC

    ''' <summary>
    ''' The parameterless constructor only relabels the entry rows as the fast control high and
    ''' slope thresholds and hides the four exit-row controls. The public constructor chains to it
    ''' first, so the layout is fixed before any values are shown.
    ''' </summary>
    Protected Sub New()
        MyBase.New()
        lblFcEntryErrTh.Text = "Fast Control High Threshold (fc_hth)"
        lblFcEntrySlopeTh.Text = "Fast Control Slope Threshold (fc_slope_th)"
        For Each c As Control In New Control() {lblFcExitErrTh, nudFcExitErrTh, lblFcExitSlopeTh, nudFcExitSlopeTh}
            c.Visible = False
        Next
    End Sub

    ''' <summary>
    ''' Any loopNo other than 1 falls to the Else branch and shows loop 2, with the L1 registers and
    ''' LoopNumber(1).
    ''' </summary>
    Public Sub New(ByVal loopNo As Integer)
        Me.New()
        If loopNo = 1 Then
            ShowLoop(0, Evsanor.L0_DIODE_BRAKE, Evsanor.L0_ERR_LTH, Evsanor.L0_FC_P, Evsanor.L0_FC_D, Evsanor.L0_FC_SHAPE, Evsanor.L0_FC_HTH, Evsanor.L0_FC_SLOPE_TH, Evsanor.L0_V_LIFT, Evsanor.L0_DB_DURATION)
        Else
            ShowLoop(1, Evsanor.L1_DIODE_BRAKE, Evsanor.L1_ERR_LTH, Evsanor.L1_FC_P, Evsanor.L1_FC_D, Evsanor.L1_FC_SHAPE, Evsanor.L1_FC_HTH, Evsanor.L1_FC_SLOPE_TH, Evsanor.L1_V_LIFT, Evsanor.L1_DB_DURATION)
        End If
    End Sub

    ''' <summary>
    ''' These aliases give the entry-row controls their fast control names, so ShowLoop reads in
    ''' terms of fc_hth and fc_slope_th.
    ''' </summary>
    Friend ReadOnly Property nudFcHth As NumericUpDown
        Get
            Return nudFcEntryErrTh
        End Get
    End Property

    Friend ReadOnly Property nudFcSlopeTh As NumericUpDown
        Get
            Return nudFcEntrySlopeTh
        End Get
    End Property

    Protected Sub ShowLoop(ByVal loopIndex As Integer, ByVal diodeBrake As stRegisterList, ByVal errLth As stRegisterList, ByVal fcP As stRegisterList, ByVal fcD As stRegisterList, ByVal fcShape As stRegisterList, ByVal fcHth As stRegisterList, ByVal fcSlopeTh As stRegisterList, ByVal vLift As stRegisterList, ByVal dbDuration As stRegisterList)
        ' The diode brake is read as a word register of the selected device and turned into the
        ' checkbox state by Int2Bln.
        chkEnableDiodeBrake.Checked = Int2Bln(GetWordRegisterValue(SelectedDeviceIndex, diodeBrake))
        ShowField(nudErrLth, errLth)
        ShowField(nudFcP, fcP)
        ShowField(nudFcD, fcD)
        ShowField(nudFcShape, fcShape)
        ShowField(nudFcHth, fcHth)
        ShowField(nudFcSlopeTh, fcSlopeTh)
        ShowField(nudVLift, vLift)
        ShowField(nudDbDuration, dbDuration)
        ' Tuning-on comes from the stored loop design, not from a register, so loopIndex must be a
        ' valid index into LoopNumber.
        chkTuningOn.Checked = Device(SelectedDeviceIndex).LoopNumber(loopIndex).chkATATuningOn
    End Sub

End Class
