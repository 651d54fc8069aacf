''' <summary>
''' Holds OTP size limits and the config table that the programmer list control fills: 16 rows by
''' 3072 addresses (0..&amp;HBFF), each a two-character uppercase string, plus a multiple-images
''' flag.
''' </summary>
Public Module SugarloafR0Public
    '-----------------------------------
    ' Define OTP constant data
    '-----------------------------------
    Public Const SugarloafR0_OTP_TRIM_MAX = 3
    Public Const SugarloafR0_OTP_USER_MAX = 27
    Public Const SugarloafR0_OTP_CNFG_MAX = 5


    '---------------------------------------------------
    ' SugarloafR0ConfigData[0..15][0..0xBFF]
    '----------------------------------------------------
    Public SugarloafR0ConfigData(15, 3071) As String
    Public SugarloafR0MultipleImages As Boolean = False

End Module
