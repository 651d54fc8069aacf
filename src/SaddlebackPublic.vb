''' <summary>
''' Holds shared limit constants, a multiple-images flag, and a 16 by 3072 table of config strings.
''' </summary>
Public Module SaddlebackPublic
    Public Const Saddleback_OTP_CNFG_MAX As Integer = 5
    Public Const Saddleback_OTP_TRIM_MAX As Integer = 3
    Public Const Saddleback_OTP_USER_MAX As Integer = 29

    Public SaddlebackConfigData(15, 3071) As String
    Public SaddlebackMultipleImages As Boolean = False
End Module
