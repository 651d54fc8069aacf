Option Strict On
Option Explicit On

Imports System.Runtime.InteropServices
Imports System.IO
Imports System.Threading

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    Dim TotalStatusUC As Integer
    Dim DoNotUpdate As Boolean  'Flag to prevent update. True when project is loaded or saved
    Dim BoardPopulate As Boolean  'Flag to prevent update because of populate board
    Dim ReadAfterPopulate As Boolean  'Flag to update after populate board is completed because status is too large for the tooltip
    Dim FloatingStatus As FloatingStatusForm   'Form for the floating status
    Dim PMBusLoop As PMBusLoopUC   'User control for PMBus loop
    Dim SVI3Loop As SVI3LoopXUC    'User control for SVID loop
    Dim DeviceChange As Boolean  'Flag to enable the pages to update when the device is changed
    ''' <summary>
    ''' This is a cached copy. It goes stale if the active register map changes on the device
    ''' without this field being updated too.
    ''' </summary>
    Dim CurrentRegMap As String  'String for the register map so it doesn't have to read the device to find which register map is active

    Dim pnlBoardStatus As Panel   'Panel for board status on radio page
    Dim pnlDevice As Panel        'Panel that contains all the devices
    Dim pnlPMBus As Panel         'Panel for PMBus loop status
    Dim pnlSVI3 As Panel          'Panel for SVID loop status
    Dim CurrentPanel As Panel     'Panel that's currently loaded on the form

    'Now make a user control for each of the possible devices
    Dim EvsanorDevice As EvsanorDeviceUC
    ''' <summary>
    ''' Each field holds one reference, so the form keeps at most one control of each device type
    ''' through these fields.
    ''' </summary>
    Dim EvsanorR1Device As EvsanorR1DeviceUC
    Dim SugarloafR0Device As SugarloafR0DeviceUC
    Dim SugarloafR1Device As SugarloafR1DeviceUC
    Dim RangeleyDevice As RangeleyDeviceUC
    Dim BrotherDevice As BrotherDeviceUC
    Dim ManhattanDevice As ManhattanDeviceUC
    Dim SaddlebackDevice As SaddlebackDeviceUC
    Dim SaddlebackR1Device As SaddlebackR1DeviceUC

    ''' <summary>
    ''' A String field starts as Nothing, not as an empty string. String.IsNullOrEmpty covers both
    ''' cases.
    ''' </summary>
    Dim DongleHexFile As String   'String for keeping track of the dongle HEX file

    Dim TotalOutputPower As Single
    Dim BetaVersion As Boolean
    Dim offlineWarning As Boolean
    Dim TreeViewExpand As Boolean


    Dim devNameforSVI3 As String

    ' Forms
    Dim frmLinearCalculator As LinearCalculatorForm
    ''' <summary>
    ''' Each of these tool-form fields starts as Nothing. A form opened with Show is disposed once
    ''' it is closed and cannot be shown again, so a kept reference needs an IsDisposed check before
    ''' reuse.
    ''' </summary>
    Dim frmVout As VoutForm
    Dim frmSequencing As SequencingForm
    Dim frmInductorCin As CinInductorForm
    Dim frmMDP As MultiDeviceProgrammer
    Dim frmI2CBus As i2cBusForm
    Dim recentlyLoadedRegMap As String
    Dim recentlyLoadedHexFile As String

    ''' <summary>
    ''' The emulator form fields follow the same rule: they start as Nothing and are disposed once
    ''' their form is closed.
    ''' </summary>
    Dim frmLanletraSvi2 As LanletraSvi2Emulator
    Dim frmLanletraSvi3 As frmLanletraSvi3Emulator

    Dim frmAVSBus As AVSEmulator

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents tsmSvidSniffer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SVIDReadRegisterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmLanletraSvi2Emulator As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmAutomaticallyWriteConfigFileAfterLoading As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmLoadPreviousDesignWhenGUIStarts As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmShowRegisterMapFirst As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmSaveRegisterMapInCsv As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tssMode As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tsbLCRipple As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmSvpPMBus As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmSvpProtection As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAVSBus As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmAVSEmulator As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmEvsanor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmBrother As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmIR35220 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmManhattan As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmIR38060 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmIR38062 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmIR38063 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmIR38064 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmSaddleback As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmIR35219 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmEvsanorR0 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmIR35221 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmEvsanorR1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmIR35221R1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmIR35223 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmSugarloaf As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmSugarloafR0 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmXDPE132G5A As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbCRC8Calculator As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmSugarloafR1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmXDPE132G5B As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmXDPE132G5C As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmScanBusSkipReservedAddress As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmActivateLicense As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmGenerateDefaultArray As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmRangeley As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmXDPE162C5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmXDPE162G5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmLanletraSvi3Emulator As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmXDPE132G5DorH As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' nIndex is marshalled as a 32-bit int to match the native signature. The return value is the
    ''' previous value at that index, or 0 if the call fails. No SetLastError is set here, so
    ''' Marshal.GetLastWin32Error does not reflect this call.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="SetWindowLong")>
    Private Shared Function SetWindowLong(ByVal hWnd As IntPtr, <MarshalAs(UnmanagedType.I4)> ByVal nIndex As Integer, ByVal dwNewLong As IntPtr) As Integer
    End Function

    ''' <summary>
    ''' GetWindowLong returns 0 both on failure and when the stored value really is 0. SetLastError
    ''' lets the caller read Marshal.GetLastWin32Error afterwards to tell the two apart.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="GetWindowLong", SetLastError:=True)>
    Private Shared Function GetWindowLong(ByVal hWnd As IntPtr, <MarshalAs(UnmanagedType.I4)> ByVal nIndex As Integer) As Int32
    End Function


End Class
