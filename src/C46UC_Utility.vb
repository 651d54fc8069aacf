Module C46UC_Utility
    ''' <summary>
    ''' The Exponent argument is ignored. Listed families accept only exponent +1, so the mantissa
    ''' is Value / 2 rounded, e.g. 42 gives 21 (word 0815h). Other families return "".
    ''' </summary>
    Public Function cmdIOUT_OC_FAULT_LIMIT_CalculateLinearDataFormat(ByVal deviceString As String, ByVal Value As Single, Optional ByVal Exponent As Integer = 0) As String
        Dim ExponentBinary As String
        Dim MantisaBinary As String
        Dim MantisaDecimal As Integer
        Dim LinearDataFormat As String = ""

        Select Case deviceString
            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "Rangeley"
                Exponent = 1
                ExponentBinary = Int2Bin(Exponent, 5)
                MantisaDecimal = CInt(Value / (2 ^ Exponent))
                MantisaBinary = Int2Bin(MantisaDecimal, 11)
                LinearDataFormat = Bin2Hex(ExponentBinary & MantisaBinary)
        End Select
        Return LinearDataFormat
    End Function
End Module
