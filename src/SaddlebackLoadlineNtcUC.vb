''' <summary>
''' Loadline and current sense settings of one Saddleback loop (0 or 1), as EvsanorLoadlineNtcUC on
''' the Saddleback registers.
''' </summary>
Public Class SaddlebackLoadlineNtcUC
    Inherits EvsanorLoadlineNtcUC

    Public Sub New(ByVal loopNo As Integer)
        MyBase.New()
        If loopNo = 0 Then
            ShowLoop(0, Saddleback.L0_CMD_VOUT_DROOP, Saddleback.L0_LOADLINE_BW, Saddleback.L0_TC_OFFSET, Saddleback.L0_DCR_SENSE)
        Else
            ShowLoop(1, Saddleback.L1_CMD_VOUT_DROOP, Saddleback.L1_LOADLINE_BW, Saddleback.L1_TC_OFFSET, Saddleback.L1_DCR_SENSE)
        End If
    End Sub

End Class
