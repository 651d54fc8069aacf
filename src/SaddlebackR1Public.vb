''' <summary>
''' Shares the Saddleback R1 OTP limits and the config table, which has 16 rows of 3072 byte
''' strings.
''' </summary>
Public Module SaddlebackR1Public
    Public Const SaddlebackR1_OTP_CNFG_MAX As Integer = 5
    Public Const SaddlebackR1_OTP_TRIM_MAX As Integer = 3
    Public Const SaddlebackR1_OTP_USER_MAX As Integer = 29
    Public SaddlebackR1ConfigData(15, 3072 - 1) As String
    Public SaddlebackR1MultipleImages As Boolean = False

End Module
