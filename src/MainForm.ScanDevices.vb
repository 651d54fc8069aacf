' Extends the main form with a private per-device data holder and two status-strip labels whose
' events can be handled.
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Has no logic; unassigned Byte fields stay 0 and PartNumber stays Nothing.
    ''' </summary>
    Private Class ScanDevices
        Public PartNumber As String
        Public i2cAddress As Byte
        Public pmbAddress1 As Byte
        Public pmbAddress2 As Byte
        Public siliconVersion As Byte
    End Class

    Public WithEvents tssBusVoltage As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents tssEnable As System.Windows.Forms.ToolStripStatusLabel
End Class
