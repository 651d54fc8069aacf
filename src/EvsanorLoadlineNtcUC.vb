''' <summary>
''' Loadline and current sense settings of one Evsanor loop (0 or 1): VOUT_DROOP, loadline_bw,
''' tc_offset and dcr_sense from the registers, the inductor model from LoopNumber(loop).
''' </summary>
Public Class EvsanorLoadlineNtcUC

    Protected Sub New()
        ' This call is required by the designer.
        InitializeComponent()
    End Sub

    Public Sub New(ByVal loopNo As Integer)
        Me.New()
        If loopNo = 0 Then
            ShowLoop(0, Evsanor.L0_CMD_VOUT_DROOP, Evsanor.L0_LOADLINE_BW, Evsanor.L0_TC_OFFSET, Evsanor.L0_DCR_SENSE)
        Else
            ShowLoop(1, Evsanor.L1_CMD_VOUT_DROOP, Evsanor.L1_LOADLINE_BW, Evsanor.L1_TC_OFFSET, Evsanor.L1_DCR_SENSE)
        End If
    End Sub

    Protected Sub ShowLoop(ByVal loopNo As Integer, ByVal droop As stRegisterList, ByVal loadlineBw As stRegisterList, ByVal tcOffset As stRegisterList, ByVal dcrSense As stRegisterList)
        ShowField(nudLoadline, droop)
        ShowField(nudLoadlineBW, loadlineBw)
        ShowField(nudTcOffset, tcOffset)
        radDcr.Checked = Int2Bln(GetWordRegisterValue(SelectedDeviceIndex, dcrSense))
        radRdsOn.Checked = Not radDcr.Checked
        With Device(SelectedDeviceIndex).LoopNumber(loopNo)
            If .cboCsen < cboCsen.Items.Count Then cboCsen.SelectedIndex = .cboCsen
            SetValue(nudInductor, .nudInductor)
            SetValue(nudDCR, .nudDCR)
        End With
    End Sub

    Private Sub ShowField(ByVal nud As NumericUpDown, ByVal register As stRegisterList)
        nud.Maximum = 2 ^ register.Length - 1
        SetValue(nud, GetWordRegisterValue(SelectedDeviceIndex, register))
    End Sub

End Class
