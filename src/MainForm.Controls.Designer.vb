Partial Class MainForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents tsmDeleteDevice As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmAddDevice As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsDevice As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuDesign As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmOpenDesign As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmSaveDesign As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOptions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmForceI2cPMBusOk As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmMoveDeviceUp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmMoveDeviceDown As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents tsbReadRegister As System.Windows.Forms.ToolStrip

    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer

    Friend WithEvents trvDeviceMgr As System.Windows.Forms.TreeView
    Friend WithEvents tssUSB As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tssMessage As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tsbLinearFormat As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbIRLogo As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbVout As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbSequencing As System.Windows.Forms.ToolStripButton
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents tsbOpenDesign As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbSaveDesign As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsmEditTextAddress As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbEditTextAddress As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbFirmwareUpgrade As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbNewDesign As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbExpand As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbClearFault As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsmEnableTelemetryUpdate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btnProgrammer As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuI2C As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents tssHardware As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents tssFirmware As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tssLicenseDay As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tsbI2CBus As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbI2cDebugger As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents tssI2CSpeed As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tsbPopulateDevice As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbReadBoard As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuPowerUser As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmMivolinDebug As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmShowFloatingStatus As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuIntelSVID As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLANLETRA As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmSvidMFEmulator As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmSvidDFEmulator As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
End Class
