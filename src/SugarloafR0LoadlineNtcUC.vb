''' <summary>
''' Loadline settings of one SugarloafR0 loop (0 or 1): VOUT_DROOP and the loadline bandwidth code
''' from the registers, and the current sense inputs kept in LoopNumber(loop).
''' </summary>
Public Class SugarloafR0LoadlineNtcUC

    Public Sub New(ByVal loopNo As Integer)
        ' This call is required by the designer.
        InitializeComponent()

        Dim r As SugarloafR0RegisterClass = SugarloafR0RegisterList.SugarloafR0
        With Device(SelectedDeviceIndex)
            If loopNo = 0 Then
                ShowField(nudLoadline, r.L0_CMD_VOUT_DROOP)
                ShowField(nudLoadlineBW, r.L0_LOADLINE_BW)
            Else
                ShowField(nudLoadline, r.L1_CMD_VOUT_DROOP)
                ShowField(nudLoadlineBW, r.L1_LOADLINE_BW)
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
