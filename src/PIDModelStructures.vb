''' <summary>
''' The MOSFET and Bode-point records of the Evsanor, EvsanorR1 and SaddlebackR1 PID models.
''' </summary>
Public Module PIDModelStructures

    Public Structure stMosfet
        Dim PartNo As String
        Dim Rds As Single
        Dim Rds10v As Single
        Dim Rg As Single
        Dim Vsp As Single
        Dim Vth As Single
        Dim Ciss As Single
        Dim Coss As Single
        Dim Qg As Single
        Dim Qgs As Single
        Dim Qrr As Single
    End Structure

    Public Structure stBode
        Dim Phase As Single
        Dim Gain As Single
    End Structure

End Module
