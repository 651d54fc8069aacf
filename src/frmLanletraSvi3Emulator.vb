<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmLanletraSvi3Emulator
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these controls; assigning a new object to a field
    ''' moves those handlers to it and detaches them from the old one.
    ''' </summary>
    Friend WithEvents btnDeleteAll As System.Windows.Forms.Button
    Friend WithEvents btnEdit As System.Windows.Forms.Button
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents btnMoveUp As System.Windows.Forms.Button
    Friend WithEvents btnMoveDown As System.Windows.Forms.Button
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnSend As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    ''' <summary>
    ''' NumericUpDown exposes Value as a Decimal kept between Minimum and Maximum; setting Value in
    ''' code to a number outside that range throws ArgumentOutOfRangeException, while typed input is
    ''' clamped.
    ''' </summary>
    Friend WithEvents nudDelay As System.Windows.Forms.NumericUpDown
    ''' <summary>
    ''' Radio buttons are mutually exclusive only with siblings in the same parent container, so the
    ''' parent each one is placed in decides which buttons uncheck one another.
    ''' </summary>
    Friend WithEvents radBadCRC As System.Windows.Forms.RadioButton
    Friend WithEvents radGoodCRC As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' A ColumnHeader's position in its ListView's Columns collection matches a SubItems index in
    ''' each ListViewItem, so reordering these columns shifts which value appears under which
    ''' header.
    ''' </summary>
    Friend WithEvents RxValue As System.Windows.Forms.ColumnHeader
    Friend WithEvents RxType As System.Windows.Forms.ColumnHeader
    ''' <summary>
    ''' ListView shows column headers and subitems only in Details view; in other views, only each
    ''' item's first text is drawn.
    ''' </summary>
    Friend WithEvents lvwReceive As System.Windows.Forms.ListView
    Friend WithEvents RxData As System.Windows.Forms.ColumnHeader
    Friend WithEvents Delay As System.Windows.Forms.ColumnHeader
    Friend WithEvents CRC As System.Windows.Forms.ColumnHeader
    Friend WithEvents Register As System.Windows.Forms.ColumnHeader
    Friend WithEvents PowerState As System.Windows.Forms.ColumnHeader
    Friend WithEvents Address As System.Windows.Forms.ColumnHeader
    Friend WithEvents Command As System.Windows.Forms.ColumnHeader
    Friend WithEvents TxNumber As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents lvwTransmit As System.Windows.Forms.ListView
    Friend WithEvents VID As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents lblTxFrameNumber As System.Windows.Forms.Label
    Friend WithEvents Label304 As System.Windows.Forms.Label
    ''' <summary>
    ''' ComboBox.SelectedIndex is -1 while nothing is chosen, so code that reads SelectedItem or
    ''' indexes with SelectedIndex must handle that case.
    ''' </summary>
    Friend WithEvents cboGlobalCmd As System.Windows.Forms.ComboBox
    Friend WithEvents btnGlobalCmd As System.Windows.Forms.Button
    Friend WithEvents lblCrcStatus As System.Windows.Forms.Label
    ''' <summary>
    ''' These command radio buttons switch among themselves under the same parent-container rule,
    ''' which lets exactly one command choice be checked within a shared parent.
    ''' </summary>
    Friend WithEvents radCmdVID As System.Windows.Forms.RadioButton
    Friend WithEvents radCmdAddress As System.Windows.Forms.RadioButton
    Friend WithEvents radCmdPS As System.Windows.Forms.RadioButton
    Friend WithEvents radCmdRead As System.Windows.Forms.RadioButton
    Friend WithEvents radCmdWrite As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rad50MHz As System.Windows.Forms.RadioButton
    Friend WithEvents rad25MHz As System.Windows.Forms.RadioButton
    Friend WithEvents rad12MHz As System.Windows.Forms.RadioButton
    Friend WithEvents rad5MHz As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Setting Visible to False on a Panel also hides every control it contains, so each pnl field
    ''' can show or hide its label and NumericUpDown as one unit.
    ''' </summary>
    Friend WithEvents pnlSvi3Mfg As System.Windows.Forms.Panel
    Friend WithEvents pnlData As System.Windows.Forms.Panel
    Friend WithEvents nudData As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents pnlRegister As System.Windows.Forms.Panel
    Friend WithEvents nudRegister As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents pnlPS As System.Windows.Forms.Panel
    Friend WithEvents nudPS As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents pnlVID As System.Windows.Forms.Panel
    Friend WithEvents nudVID As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents pnlAddress As System.Windows.Forms.Panel
    Friend WithEvents nudAddress As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents WriteData As System.Windows.Forms.ColumnHeader
    Friend WithEvents RxNumber As System.Windows.Forms.ColumnHeader
    Friend WithEvents pnl1 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents btnCustomSend As System.Windows.Forms.Button
    Friend WithEvents Svi3Mfg As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnCustomSave As System.Windows.Forms.Button
    Friend WithEvents btnCustomLoad As System.Windows.Forms.Button
    Friend WithEvents btnSkipInitialization As System.Windows.Forms.Button
    Friend WithEvents lblInitState As System.Windows.Forms.Label
    Friend WithEvents lblRxDiAddress As System.Windows.Forms.Label
    Friend WithEvents lblRxDoAddress As System.Windows.Forms.Label
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    Friend WithEvents lblSvtState As System.Windows.Forms.Label
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnLoad As System.Windows.Forms.Button
    Friend WithEvents radCmdReset As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' TextBox.Text returns an empty string rather than Nothing when the box is blank.
    ''' </summary>
    Friend WithEvents txtCustomCommand As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents RxCRC As System.Windows.Forms.ColumnHeader
    ''' <summary>
    ''' A StatusStrip holds ToolStripItems in its Items collection, and ToolStripStatusLabel is a
    ''' component rather than a Control, so it has no Controls parent of its own.
    ''' </summary>
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents tssMessage As System.Windows.Forms.ToolStripStatusLabel
    ''' <summary>
    ''' All three timers are Windows Forms timers, so their Tick handlers run on the UI thread and
    ''' can update controls directly.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents cboIoutScale As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cboIinScale As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' CheckBox.Checked is independent for each box, unlike radio buttons, so any combination of
    ''' these loop and mode boxes can be set at once.
    ''' </summary>
    Friend WithEvents chkSvdLoop As System.Windows.Forms.CheckBox
    Friend WithEvents chkCustomLoop As System.Windows.Forms.CheckBox
    Friend WithEvents btnStatus As System.Windows.Forms.Button
    Friend WithEvents cboRegularGlobal As System.Windows.Forms.ComboBox
    Friend WithEvents radCmdGlobal As System.Windows.Forms.RadioButton
    Friend WithEvents chkVidPsi As System.Windows.Forms.CheckBox
    Friend WithEvents chkSvi3 As System.Windows.Forms.CheckBox
    Friend WithEvents chkMfg As System.Windows.Forms.CheckBox
    Friend WithEvents radMfg As System.Windows.Forms.RadioButton
    Friend WithEvents radSvi3 As System.Windows.Forms.RadioButton
    Friend WithEvents btnReadSVT As System.Windows.Forms.Button
    Friend WithEvents lblDelay As System.Windows.Forms.Label
    Friend WithEvents tssLicenseTime As System.Windows.Forms.ToolStripStatusLabel
    ''' <summary>
    ''' A Windows Forms Timer raises Tick only while Enabled is True, using an Interval in
    ''' milliseconds that must be greater than zero; a handler that runs longer than the Interval
    ''' delays later ticks instead of overlapping them.
    ''' </summary>
    Friend WithEvents tmrAlert As System.Windows.Forms.Timer
    ''' <summary>
    ''' Because Tick runs on the UI thread, this timer's handler and the other timers' handlers
    ''' never run at the same time, so they can share form fields without locking.
    ''' </summary>
    Friend WithEvents tmrLicense As System.Windows.Forms.Timer
    ''' <summary>
    ''' Controls placed inside this Panel move with it, and their Location values are relative to
    ''' the Panel's client area rather than the form.
    ''' </summary>
    Friend WithEvents pnl2 As System.Windows.Forms.Panel

#Region "Variables"
    ''' <summary>
    ''' Reference fields here start as Nothing and value fields start at zero or False.
    ''' </summary>
    Dim InitializationState As String
    ''' <summary>
    ''' Both strings are private to the form by default, since Dim at class level declares Private
    ''' fields, so only this partial class and its other parts can read or change them.
    ''' </summary>
    Dim recentlyLoadedRegMap As String

#End Region

End Class
