''' <summary>
''' ATA settings of one EvsanorR1 loop (1 or 2), as EvsanorATAUC on the EvsanorR1 registers.
''' </summary>
Public Class EvsanorR1ATAUC
    Inherits EvsanorATAUC

    Public Sub New(ByVal loopNo As Integer)
        MyBase.New()
        If loopNo = 1 Then
            ShowLoop(0, EvsanorR1.L0_DIODE_BRAKE, EvsanorR1.L0_ERR_LTH, EvsanorR1.L0_FC_P, EvsanorR1.L0_FC_D, EvsanorR1.L0_FC_SHAPE, EvsanorR1.L0_FC_HTH, EvsanorR1.L0_FC_SLOPE_TH, EvsanorR1.L0_V_LIFT, EvsanorR1.L0_DB_DURATION)
        Else
            ShowLoop(1, EvsanorR1.L1_DIODE_BRAKE, EvsanorR1.L1_ERR_LTH, EvsanorR1.L1_FC_P, EvsanorR1.L1_FC_D, EvsanorR1.L1_FC_SHAPE, EvsanorR1.L1_FC_HTH, EvsanorR1.L1_FC_SLOPE_TH, EvsanorR1.L1_V_LIFT, EvsanorR1.L1_DB_DURATION)
        End If
    End Sub

End Class
