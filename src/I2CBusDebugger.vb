' Designer-generated part of a Windows Forms window for an I2C bus, holding WithEvents references
' to its buttons, radio buttons, numeric inputs, labels and text boxes, plus a few private state
' fields. WithEvents lets Handles clauses elsewhere in the class bind to these controls' events.
' The flags and counters start at their defaults (False or zero) until other members set them, and
' one Shared reference is kept for the whole class.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class I2CBusDebugger
    Inherits System.Windows.Forms.Form

#Region "Enum"

#End Region
#Region "Controls"
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents radSeparate As System.Windows.Forms.RadioButton
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents btnUnsupportedData_Test As System.Windows.Forms.Button
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents nudToRegisterAddress As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents nudFromRegisterAddress As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents radAddressData As System.Windows.Forms.RadioButton
    Friend WithEvents radFixedData As System.Windows.Forms.RadioButton
    Friend WithEvents nudFixedData As System.Windows.Forms.NumericUpDown
    Friend WithEvents txtReadBlock As System.Windows.Forms.TextBox
    Friend WithEvents btnWriteProtection As System.Windows.Forms.Button
    Friend WithEvents txtDebug As System.Windows.Forms.TextBox
    Friend WithEvents Label32 As System.Windows.Forms.Label

#End Region
#Region "Variable"
    Private PecEnabled As Boolean
    Private InsertPecError As Boolean
    Private noGroupCommand As Integer
    Private blnListViewAdd As Boolean

#End Region
#Region "Object"

    ''' <summary>
    ''' Because it is Shared, this single reference is common to every I2CBusDebugger object rather
    ''' than held per form.
    ''' </summary>
    Private Shared anInstance As I2CBusDebugger

#End Region
    Private LogCounter As Long
    ''' <summary>
    ''' A Byte holds only values from 0 through 255.
    ''' </summary>
    Private WrtReadData As Byte
End Class
