' Holds the form's shared fields, builds the form through InitializeComponent, and on dispose
' releases the components container before the base form's disposal.
Imports System.Numerics
Imports BelbeTia.clsHardwareMonitor

Partial Public Class frmLanletraSvi3Emulator
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared with upper bound 6, so the array holds seven slots, indices 0 through 6.
    ''' </summary>
    Dim radRegularCommand(6) As RadioButton
    Dim NumberOfTxFrame As Integer = 0
    Dim blnListViewAdd As Boolean = False
    Dim CustomCommands As New List(Of String)
    Dim DelayUnit As Single = 200, LicenseHour As Integer = 0, LicenseMin As Integer = 0, LicenseSec As Integer = 0

    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Inside Finally, base disposal still runs if components.Dispose throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
