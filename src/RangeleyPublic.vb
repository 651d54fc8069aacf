''' <summary>
''' Publicly shares three integer limits, a 16 by 3072 string table and a flag defaulting to False.
''' </summary>
Module RangeleyPublic
    ' Declarations
    Public Const Rangeley_OTP_CNFG_MAX As Integer = 5
    Public Const Rangeley_OTP_TRIM_MAX As Integer = 3
    Public Const Rangeley_OTP_USER_MAX As Integer = 25
    ''' <summary>
    ''' Count-minus-one bounds give rows 0 to 15 and columns 0 to 3071.
    ''' </summary>
    Public RangeleyConfigData(0 To 16 - 1, 0 To 3072 - 1) As String
    Public RangeleyMultipleImages As Boolean = False
End Module
