''' <summary>
''' Loadline and current sense settings of one EvsanorR1 loop (0 or 1), as EvsanorLoadlineNtcUC on
''' the EvsanorR1 registers.
''' </summary>
Public Class EvsanorR1LoadlineNtcUC
    Inherits EvsanorLoadlineNtcUC

    Public Sub New(ByVal loopNo As Integer)
        MyBase.New()
        If loopNo = 0 Then
            ShowLoop(0, EvsanorR1.L0_CMD_VOUT_DROOP, EvsanorR1.L0_LOADLINE_BW, EvsanorR1.L0_TC_OFFSET, EvsanorR1.L0_DCR_SENSE)
        Else
            ShowLoop(1, EvsanorR1.L1_CMD_VOUT_DROOP, EvsanorR1.L1_LOADLINE_BW, EvsanorR1.L1_TC_OFFSET, EvsanorR1.L1_DCR_SENSE)
        End If
    End Sub

End Class
