''' <summary>
''' Shared limits and a 16 by 256 table of config strings.
''' </summary>
Public Module BrotherPublic
    Public Const Brother_OTP_CNFG_MAX = 5
    Public Const Brother_OTP_TRIM_MAX = 3
    Public Const Brother_OTP_USER_MAX = 32
    Public BrotherConfigData(15, 255) As String
End Module
