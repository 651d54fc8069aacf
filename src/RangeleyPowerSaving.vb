Imports BelbeTia.Hardware
Imports BelbeTia.SharedValue
Imports BelbeTia.StandardDialog
Imports BelbeTia.Utilities

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class RangeleyPowerSaving
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Single is a value type, so these readings are 0 until they are assigned, never Nothing.
    ''' </summary>
    Private loop1Vin As Single
    Private loop1Vout As Single
    Private loop2Vin As Single
    Private loop2Vout As Single
End Class
