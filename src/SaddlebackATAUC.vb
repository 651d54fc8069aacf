''' <summary>
''' ATA settings of one Saddleback loop (1 or 2), as EvsanorATAUC on the Saddleback registers
''' (P/D boost in the fast control P/D rows).
''' </summary>
Public Class SaddlebackATAUC
    Inherits EvsanorATAUC

    Public Sub New(ByVal loopNo As Integer)
        MyBase.New()
        If loopNo = 1 Then
            ShowLoop(0, Saddleback.L0_DIODE_BRAKE, Saddleback.L0_ERR_LTH, Saddleback.L0_P_BOOST, Saddleback.L0_D_BOOST, Saddleback.L0_FC_SHAPE, Saddleback.L0_FC_HTH, Saddleback.L0_FC_SLOPE_TH, Saddleback.L0_V_LIFT, Saddleback.L0_DB_DURATION)
        Else
            ShowLoop(1, Saddleback.L1_DIODE_BRAKE, Saddleback.L1_ERR_LTH, Saddleback.L1_P_BOOST, Saddleback.L1_D_BOOST, Saddleback.L1_FC_SHAPE, Saddleback.L1_FC_HTH, Saddleback.L1_FC_SLOPE_TH, Saddleback.L1_V_LIFT, Saddleback.L1_DB_DURATION)
        End If
    End Sub

End Class
