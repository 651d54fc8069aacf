''' <summary>
''' Loadline and current sense settings of one SaddlebackR1 loop (0 or 1), as EvsanorLoadlineNtcUC on
''' the SaddlebackR1 registers.
''' </summary>
Public Class SaddlebackR1LoadlineNtcUC
    Inherits EvsanorLoadlineNtcUC

    Public Sub New(ByVal loopNo As Integer)
        MyBase.New()
        With SaddlebackR1
            If loopNo = 0 Then
                ShowLoop(0, .L0_CMD_VOUT_DROOP, .L0_LOADLINE_BW, .L0_TC_OFFSET, .L0_DCR_SENSE)
            Else
                ShowLoop(1, .L1_CMD_VOUT_DROOP, .L1_LOADLINE_BW, .L1_TC_OFFSET, .L1_DCR_SENSE)
            End If
        End With
    End Sub

End Class
