''' <summary>Design Tools tab of RangeleyDeviceUC: the Rangeley design forms.</summary>
Public Class RangeleyDesignToolsUC
    Inherits TileMenuUC

    Public Sub New()
        MyBase.New()
        AddTile("System Settings", "Phases, addresses, Fsw and Vboot", My.Resources.System, Color.FromArgb(251, 176, 65), Function() New RangeleySystemSettings)
        AddTile("PID", "Compensation and Bode plot", My.Resources.Tuning, Color.FromArgb(23, 93, 116), Function() New RangeleyPID)
        AddTile("ATA", "Transient response settings", My.Resources.ATA, Color.FromArgb(0, 100, 50), Function() New RangeleyATA)
        AddTile("Loadline", "Loadline and loadline bandwidths", My.Resources.Loadline_NTC, Color.FromArgb(59, 123, 147), Function() New RangeleyLoadlineNTC)
        AddTile("Protection", "Vout, Vin, OTP, OCP and Vaux", My.Resources.Protection, Color.FromArgb(88, 23, 109), Function() New RangeleyProtection)
        AddTile("Power Saving", "Phase shedding and diode emulation", My.Resources.PowerSaving, Color.FromArgb(43, 56, 143), Function() New RangeleyPowerSaving)
        AddTile("DVID Advanced", "VID DAC and decay settings", My.Resources.DVID, Color.FromArgb(196, 96, 1), AddressOf NewDvidAdvanced)
        AddTile("Package Config Settings", "Pin functions", My.Resources.Mode, Color.FromArgb(239, 177, 54), AddressOf NewPackageConfigSettings)
        AddTile("Data Logger", "Log Vin, Vout and Iout to a CSV file", My.Resources.DataLogger, Color.FromArgb(177, 35, 48), Function() New RangeleyDataLogger)
    End Sub

    ''' <summary>
    ''' RangeleyDVIDAdvanced shows itself, modeless, when it is built. The tile's own dialog is an
    ''' empty window that closes as soon as it is shown.
    ''' </summary>
    Private Function NewDvidAdvanced() As Form
        Dim dvid As New RangeleyDVIDAdvanced
        Dim opened As New Form With {.ShowInTaskbar = False, .Opacity = 0, .Size = New Size(1, 1)}
        AddHandler opened.Shown, Sub() opened.Close()
        Return opened
    End Function

    ''' <summary>
    ''' Opens the pin-function settings on PACKAGE_CONFIG; Save Settings (DialogResult OK) puts the
    ''' new value in the register and writes the device.
    ''' </summary>
    Private Function NewPackageConfigSettings() As Form
        Dim frm As New RangeleyPackageConfigSettings(Int2Bin(GetWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.PACKAGE_CONFIG), 5))
        AddHandler frm.FormClosed, AddressOf PackageConfigSettings_FormClosed
        Return frm
    End Function

    Private Sub PackageConfigSettings_FormClosed(sender As Object, e As FormClosedEventArgs)
        Dim frm As RangeleyPackageConfigSettings = CType(sender, RangeleyPackageConfigSettings)
        If frm.DialogResult <> DialogResult.OK Then Exit Sub
        UpdateWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.PACKAGE_CONFIG, frm.SaveSettings())
        frm.savedSuccess = True
        If Device(SelectedDeviceIndex).i2cOK = 2 Then
            frm.savedSuccess = (i2cWriteRangeleyDevice() = 0)
        End If
    End Sub

End Class
