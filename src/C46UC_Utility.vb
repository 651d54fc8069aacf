Module C46UC_Utility
    ''' <summary>
    ''' The Exponent argument is ignored. Listed families use exponent 0, so the mantissa equals
    ''' Value rounded, e.g. 40 gives 40. Other families return "".
    ''' </summary>
    Public Function cmdIOUT_OC_FAULT_LIMIT_CalculateLinearDataFormat(ByVal deviceString As String, ByVal Value As Single, Optional ByVal Exponent As Integer = 0) As String
        Dim ExponentBinary As String
        Dim MantisaBinary As String
        Dim MantisaDecimal As Integer
        Dim LinearDataFormat As String = ""

        Select Case deviceString
            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "Rangeley"
                Exponent = 0
                ExponentBinary = Int2Bin(Exponent, 5)
                MantisaDecimal = CInt(Value / (2 ^ Exponent))
                MantisaBinary = Int2Bin(MantisaDecimal, 11)
                LinearDataFormat = Bin2Hex(ExponentBinary & MantisaBinary)
        End Select
        Return LinearDataFormat
    End Function
End Module
