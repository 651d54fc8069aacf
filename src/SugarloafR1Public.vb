' Shared constants and the config image array, holding 16 slots of 3072 two-character hex strings
' that the programmer list control fills from config files.
Imports System.Windows.Forms
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Numerics
Imports Microsoft.VisualBasic

Module SugarloafR1Public

    'SugarloafR1 specific constants
    '' SugarloafR1:  Config
    Public Const SugarloafR1_OTP_CNFG_MAX As Integer = 5
    Public Const SugarloafR1_OTP_TRIM_MAX As Integer = 3
    Public Const SugarloafR1_OTP_USER_MAX As Integer = 25

    ' SugarloafR1:  Config image array. 
    Public SugarloafR1ConfigData(15, 3071) As String
    Public SugarloafR1MultipleImages As Boolean = False

End Module
