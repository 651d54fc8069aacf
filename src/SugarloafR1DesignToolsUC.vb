''' <summary>Design Tools tab of SugarloafR1DeviceUC: the SugarloafR1 design forms.</summary>
Public Class SugarloafR1DesignToolsUC
    Inherits TileMenuUC

    Public Sub New()
        MyBase.New()
        ' Each tile pairs a title, subtitle, icon and color with a factory that builds a new form
        ' when the tile is opened.
        AddTile("System Settings", "Phases, addresses, switching frequency and Vboot", My.Resources.System, Color.FromArgb(251, 176, 65), Function() New SugarloafR1SystemSettings)
        AddTile("PID", "Compensation, Bode plot and load model", My.Resources.Tuning, Color.FromArgb(23, 93, 116), Function() New SugarloafR1PID)
        AddTile("ATA", "Transient response settings", My.Resources.ATA, Color.FromArgb(0, 100, 50), Function() New SugarloafR1ATA)
        AddTile("Protection", "Vout, Vin, OTP, OCP and Vaux protection", My.Resources.Protection, Color.FromArgb(88, 23, 109), Function() New SugarloafR1Protection)
        AddTile("Power Saving", "Phase shedding and diode emulation", My.Resources.PowerSaving, Color.FromArgb(43, 56, 143), Function() New SugarloafR1PowerSaving)
        ' This tile uses a named method instead of an inline lambda so the new form can get a
        ' FormClosed handler.
        AddTile("Package Config Settings", "Pin functions", My.Resources.Mode, Color.FromArgb(239, 177, 54), AddressOf NewPackageConfigSettings)
        AddTile("Data Logger", "Log Vin, Vout and Iout to a CSV file", My.Resources.DataLogger, Color.FromArgb(177, 35, 48), Function() New SugarloafR1DataLogger)
    End Sub

    ''' <summary>
    ''' Opens the pin-function settings on PACKAGE_CONFIG; Save Settings (DialogResult OK) puts the
    ''' new value in the register and writes the device.
    ''' </summary>
    Private Function NewPackageConfigSettings() As Form
        ' The form starts from the current PACKAGE_CONFIG word, passed through Int2Bin with a
        ' width of 5.
        Dim frm As New SugarloafR1PackageConfigSettings(Int2Bin(GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.PACKAGE_CONFIG), 5))
        ' The handler is added to each new form, so its result is applied when that form closes.
        AddHandler frm.FormClosed, AddressOf PackageConfigSettings_FormClosed
        Return frm
    End Function

    Private Sub PackageConfigSettings_FormClosed(sender As Object, e As FormClosedEventArgs)
        Dim frm As SugarloafR1PackageConfigSettings = CType(sender, SugarloafR1PackageConfigSettings)
        ' Any other close result leaves the register and the device unchanged.
        If frm.DialogResult <> DialogResult.OK Then Exit Sub
        UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.PACKAGE_CONFIG, frm.SaveSettings())
        ' With no I2C link the save counts as successful once the register value is updated.
        frm.savedSuccess = True
        If Device(SelectedDeviceIndex).i2cOK = 2 Then
            ' The write happens only when i2cOK is 2, and a return of 0 marks success.
            frm.savedSuccess = (i2cWriteSugarloafR1Device() = 0)
        End If
    End Sub

End Class
