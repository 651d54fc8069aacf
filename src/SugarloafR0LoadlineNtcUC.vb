''' <summary>
''' Loadline settings of one SugarloafR0 loop (0 or 1), on EvsanorLoadlineNtcUC's controls:
''' VOUT_DROOP and loadline_bw from the registers, the current sense inputs kept in LoopNumber(loop).
''' SugarloafR0LoadlineNTC writes no temperature offset, so that box is hidden.
''' </summary>
Public Class SugarloafR0LoadlineNtcUC
    Inherits EvsanorLoadlineNtcUC

    Public Sub New(ByVal loopNo As Integer)
        MyBase.New()
        lblTcOffset.Visible = False
        nudTcOffset.Visible = False
        If loopNo = 0 Then
            ShowField(nudLoadline, SugarloafR0.L0_CMD_VOUT_DROOP)
            ShowField(nudLoadlineBW, SugarloafR0.L0_LOADLINE_BW)
        Else
            ShowField(nudLoadline, SugarloafR0.L1_CMD_VOUT_DROOP)
            ShowField(nudLoadlineBW, SugarloafR0.L1_LOADLINE_BW)
        End If
        With Device(SelectedDeviceIndex).LoopNumber(loopNo)
            If .cboCsen < cboCsen.Items.Count Then cboCsen.SelectedIndex = .cboCsen
            SetValue(nudInductor, .nudInductor)
            SetValue(nudDCR, .nudDCR)
            radDcr.Checked = .radDcr
            radRdsOn.Checked = Not .radDcr
        End With
    End Sub

    Private Sub ShowField(ByVal nud As NumericUpDown, ByVal register As stRegisterList)
        nud.Maximum = 2 ^ register.Length - 1
        SetValue(nud, GetWordRegisterValue(SelectedDeviceIndex, register))
    End Sub

End Class
