''' <summary>
''' Loadline settings of one Rangeley loop (0 or 1): VOUT_DROOP and the loadline bandwidth codes
''' from the registers, and the current sense inputs kept in LoopNumber(loop).
''' </summary>
Public Class RangeleyLoadlineNtcUC

    Public Sub New(ByVal loopNo As Integer)
        ' This call is required by the designer.
        InitializeComponent()

        Dim r As RangeleyRegisterClass = RangeleyRegisterList.Rangeley
        With Device(SelectedDeviceIndex)
            If loopNo = 0 Then
                ShowField(nudLoadline, r.L0_CMD_VOUT_DROOP)
                ShowField(nudLoadstepBw, r.L0_LL_LS_BW)
                ShowField(nudLoadReleaseBw, r.L0_LL_LR_BW)
                ShowField(nudLoadBPStartBw, r.L0_LL_BPS_BW)
            Else
                ShowField(nudLoadline, r.L1_CMD_VOUT_DROOP)
                ShowField(nudLoadstepBw, r.L1_LL_LS_BW)
                ShowField(nudLoadReleaseBw, r.L1_LL_LR_BW)
                ShowField(nudLoadBPStartBw, r.L1_LL_BPS_BW)
            End If
            If .LoopNumber(loopNo).cboCsen < cboCsen.Items.Count Then cboCsen.SelectedIndex = .LoopNumber(loopNo).cboCsen
            SetValue(nudInductor, .LoopNumber(loopNo).nudInductor)
            SetValue(nudDCR, .LoopNumber(loopNo).nudDCR)
            radDcr.Checked = .LoopNumber(loopNo).radDcr
            radRdsOn.Checked = Not .LoopNumber(loopNo).radDcr
        End With
    End Sub

    Private Sub ShowField(ByVal nud As NumericUpDown, ByVal register As stRegisterList)
        nud.Maximum = 2 ^ register.Length - 1
        SetValue(nud, GetWordRegisterValue(SelectedDeviceIndex, register))
    End Sub

End Class
