''' <summary>
''' Utilities tab of EvsanorR1DeviceUC: tiles that open the EvsanorR1 utility forms.
''' </summary>
Public Class EvsanorR1UtilitiesUC
    Inherits TileMenuUC

    Public Sub New()
        MyBase.New()
        ' Each tile pairs a title, caption, icon and colour with a lambda that builds a new form.
        ' Only the logger and security tiles pass the trailing True.
        AddTile("Data Logger", "Log Vin, Vout and Iout to a CSV file", My.Resources.Resources.UTdatamonitor, Color.FromArgb(251, 176, 65), Function() New EvsanorR1DataLogger, True)
        AddTile("Configuration Checker", "Check the configuration against recommended values", My.Resources.Resources.UTcheck, Color.FromArgb(23, 93, 116), Function() New EvsanorR1ConfigurationChecker)
        ' Unlike the Evsanor menu, this family gets no Comparator tile.
        AddTile("Register Map Decoder", "Readable decode of the HEX values", My.Resources.Resources.RegisterMap, Color.FromArgb(0, 100, 50), Function() New EvsanorR1RegMapDecoder)
        AddTile("Security", "Read/write protection and password", My.Resources.Resources.UT_DTB, Color.FromArgb(88, 23, 109), Function() New EvsanorR1Security, True)
        ' The generator gets the same "EvsanorR1" family string that EvsanorR1RegisterMapUC uses
        ' to accept .mic files.
        AddTile("Multiple Config Files", "Generate Multiple Image Config Files", My.Resources.Resources.MicFile, Color.FromArgb(43, 56, 143), Function() New EvsanorMultipleConfigFileGenerator("EvsanorR1"))
    End Sub

End Class
