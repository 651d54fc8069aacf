''' <summary>Design Tools tab of SugarloafR0DeviceUC: the SugarloafR0 design forms.</summary>
Public Class SugarloafR0DesignToolsUC
    Inherits TileMenuUC

    Public Sub New()
        MyBase.New()
        AddTile("System Settings", "Phases, addresses, switching frequency and Vboot", My.Resources.System, Color.FromArgb(251, 176, 65), Function() New SugarloafR0SystemSettings)
        AddTile("PID", "Compensation, Bode plot and load model", My.Resources.Tuning, Color.FromArgb(23, 93, 116), Function() New SugarloafR0PID)
        AddTile("ATA", "Transient response settings", My.Resources.ATA, Color.FromArgb(0, 100, 50), Function() New SugarloafR0ATA)
        AddTile("Loadline/NTC", "Loadline, loadline bandwidth and current sensing", My.Resources.Loadline_NTC, Color.FromArgb(59, 123, 147), Function() New SugarloafR0LoadlineNTC)
        AddTile("Protection", "Vout, Vin, OTP, OCP and Vaux protection", My.Resources.Protection, Color.FromArgb(88, 23, 109), Function() New SugarloafR0Protection)
        AddTile("Power Saving", "Phase shedding and diode emulation", My.Resources.PowerSaving, Color.FromArgb(43, 56, 143), Function() New SugarloafR0PowerSaving)
        ' This tile takes a named method rather than a lambda, because its form must be seeded
        ' with the register value and given a close handler.
        AddTile("Package Config Settings", "Pin functions", My.Resources.Mode, Color.FromArgb(239, 177, 54), AddressOf NewPackageConfigSettings)
        AddTile("Data Logger", "Log Vin, Vout and Iout to a CSV file", My.Resources.DataLogger, Color.FromArgb(177, 35, 48), Function() New SugarloafR0DataLogger)
    End Sub

    ''' <summary>
    ''' Opens the pin-function settings on PACKAGE_CONFIG; Save Settings (DialogResult OK) puts the
    ''' new value in the register and writes the device.
    ''' </summary>
    Private Function NewPackageConfigSettings() As Form
        ' The selected device's PACKAGE_CONFIG word goes through Int2Bin with width 5 and becomes
        ' the form's starting value.
        Dim frm As New SugarloafR0PackageConfigSettings(Int2Bin(GetWordRegisterValue(SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.PACKAGE_CONFIG), 5))
        ' A handler is attached to each new form, so the settings are saved only when that form
        ' closes.
        AddHandler frm.FormClosed, AddressOf PackageConfigSettings_FormClosed
        Return frm
    End Function

    Private Sub PackageConfigSettings_FormClosed(sender As Object, e As FormClosedEventArgs)
        Dim frm As SugarloafR0PackageConfigSettings = CType(sender, SugarloafR0PackageConfigSettings)
        ' Any close other than OK, such as Cancel or the window's close button, leaves the
        ' register, the device and savedSuccess unchanged.
        If frm.DialogResult <> DialogResult.OK Then Exit Sub
        UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.PACKAGE_CONFIG, frm.SaveSettings())
        ' The register is updated before this line. savedSuccess starts True so that a save with
        ' no device write still counts as successful.
        frm.savedSuccess = True
        ' The device is written only when i2cOK is 2. Success then depends on
        ' i2cWriteSugarloafR0Device returning 0.
        If Device(SelectedDeviceIndex).i2cOK = 2 Then
            frm.savedSuccess = (i2cWriteSugarloafR0Device() = 0)
        End If
    End Sub

End Class
