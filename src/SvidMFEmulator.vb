<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class SvidMFEmulator
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Stays Nothing until assigned; any container put here disposes the components it holds when
    ''' it is itself disposed.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend WithEvents exposes each control to the whole assembly and lets Handles clauses bind
    ''' to it; assigning a new object to such a field moves those handlers to the new object.
    ''' </summary>
    Friend WithEvents Label309 As System.Windows.Forms.Label
    ''' <summary>
    ''' NumericUpDown.Value is a Decimal, so code reading these boxes as integer types needs a
    ''' conversion, which throws OverflowException when the value does not fit the target type.
    ''' </summary>
    Friend WithEvents nudStStopVclk As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label303 As System.Windows.Forms.Label
    Friend WithEvents nudStEnd As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblStParity As System.Windows.Forms.Label
    Friend WithEvents Label305 As System.Windows.Forms.Label
    Friend WithEvents nudStStart As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label306 As System.Windows.Forms.Label
    Friend WithEvents nudStAddress As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblStCommand As System.Windows.Forms.Label
    Friend WithEvents nudStCommand As System.Windows.Forms.NumericUpDown
    ''' <summary>
    ''' Each button field only references its control; what a click does depends on the handlers
    ''' bound to it.
    ''' </summary>
    Friend WithEvents btnStMoveDone As System.Windows.Forms.Button
    Friend WithEvents btnStDeleteAll As System.Windows.Forms.Button
    Friend WithEvents btnStMoveUp As System.Windows.Forms.Button
    Friend WithEvents btnStMoveDown As System.Windows.Forms.Button
    Friend WithEvents btnStEdit As System.Windows.Forms.Button
    Friend WithEvents btnStAdd As System.Windows.Forms.Button
    Friend WithEvents btnStDelete As System.Windows.Forms.Button
    Friend WithEvents btnStRun As System.Windows.Forms.Button
    Friend WithEvents btnStSave As System.Windows.Forms.Button
    Friend WithEvents btnStLoad As System.Windows.Forms.Button
    ''' <summary>
    ''' A ListView shows its columns in the order of its Columns collection, not in the order these
    ''' header fields are declared.
    ''' </summary>
    Friend WithEvents lvwSvidTool As System.Windows.Forms.ListView
    ''' <summary>
    ''' Sixteen header fields follow; each is only a reference and shows nothing until it is added
    ''' to a ListView's Columns collection.
    ''' </summary>
    Friend WithEvents FrameNo As System.Windows.Forms.ColumnHeader
    Friend WithEvents Preamble As System.Windows.Forms.ColumnHeader
    Friend WithEvents FrameStart As System.Windows.Forms.ColumnHeader
    Friend WithEvents Address As System.Windows.Forms.ColumnHeader
    Friend WithEvents Command As System.Windows.Forms.ColumnHeader
    Friend WithEvents Data As System.Windows.Forms.ColumnHeader
    Friend WithEvents Parity As System.Windows.Forms.ColumnHeader
    Friend WithEvents FrameEnd As System.Windows.Forms.ColumnHeader
    Friend WithEvents StopVclk As System.Windows.Forms.ColumnHeader
    Friend WithEvents TriggerOn As System.Windows.Forms.ColumnHeader
    Friend WithEvents TriggerEdge As System.Windows.Forms.ColumnHeader
    Friend WithEvents Delay As System.Windows.Forms.ColumnHeader
    Friend WithEvents DvidTimer As System.Windows.Forms.ColumnHeader
    Friend WithEvents RxAck As System.Windows.Forms.ColumnHeader
    Friend WithEvents RxData As System.Windows.Forms.ColumnHeader
    Friend WithEvents RxAlert As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnTOOONEFIVE As System.Windows.Forms.Button
    ''' <summary>
    ''' A ComboBox's SelectedIndex is -1 while nothing is selected.
    ''' </summary>
    Friend WithEvents cboIntelMode As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' Until assigned, this Byte reads 0 and the Integer fields read 0.
    ''' </summary>
    Private FpgaAddress As Byte
    ''' <summary>
    ''' Private fields from here on are reachable from every part of this partial class but not from
    ''' other classes.
    ''' </summary>
    Private blnListViewAdd As Boolean
    Private NoSvidFrame As Integer
    ''' <summary>
    ''' Both arrays, and StQuickLoad, are Nothing until assigned, so indexing one before then throws
    ''' NullReferenceException.
    ''' </summary>
    Private txtSvidTool() As TextBox
    Private lblSvidTool() As Label
    Private StQuickLoad() As String
    Private SelectedQC As Integer
    ''' <summary>
    ''' The Boolean fields start False.
    ''' </summary>
    Private StRunGo As Boolean
    Private StRegWriteGo As Boolean
    Private StRegReadGo As Boolean
    Private delayStop As Boolean

End Class
