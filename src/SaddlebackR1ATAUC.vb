''' <summary>
''' ATA settings of one SaddlebackR1 loop (1 or 2), as SaddlebackATAUC on the SaddlebackR1 registers.
''' </summary>
Public Class SaddlebackR1ATAUC
    Inherits EvsanorATAUC

    Public Sub New(ByVal loopNo As Integer)
        MyBase.New()
        With SaddlebackR1
            If loopNo = 1 Then
                ShowLoop(0, .L0_DIODE_BRAKE, .L0_ERR_LTH, .L0_P_BOOST, .L0_D_BOOST, .L0_FC_SHAPE, .L0_FC_HTH, .L0_FC_SLOPE_TH, .L0_V_LIFT, .L0_DB_DURATION)
            Else
                ShowLoop(1, .L1_DIODE_BRAKE, .L1_ERR_LTH, .L1_P_BOOST, .L1_D_BOOST, .L1_FC_SHAPE, .L1_FC_HTH, .L1_FC_SLOPE_TH, .L1_V_LIFT, .L1_DB_DURATION)
            End If
        End With
    End Sub

End Class
