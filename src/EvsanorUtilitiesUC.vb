''' <summary>
''' Utilities tab of EvsanorDeviceUC: tiles that open the Evsanor utility forms.
''' </summary>
Public Class EvsanorUtilitiesUC
    Inherits TileMenuUC

    Public Sub New()
        MyBase.New()
        ' Each lambda builds a fresh form, so the tile holds no form instance until it is needed.
        ' Only the logger and security tiles pass the trailing True.
        AddTile("Data Logger", "Log Vin, Vout and Iout to a CSV file", My.Resources.Resources.UTdatamonitor, Color.FromArgb(251, 176, 65), Function() New EvsanorDataLogger, True)
        AddTile("Configuration Checker", "Check the configuration against recommended values", My.Resources.Resources.UTcheck, Color.FromArgb(23, 93, 116), Function() New EvsanorConfigurationChecker)
        AddTile("Register Map Decoder", "Readable decode of the HEX values", My.Resources.Resources.RegisterMap, Color.FromArgb(0, 100, 50), Function() New EvsanorRegMapDecoder)
        ' This family alone has a Comparator tile, for comparing two config files.
        AddTile("Comparator", "Compare differences between two config files", My.Resources.Resources.UTcomparison, Color.FromArgb(59, 123, 147), Function() New EvsanorComparator)
        AddTile("Security", "Read/write protection and password", My.Resources.Resources.UT_DTB, Color.FromArgb(88, 23, 109), Function() New EvsanorSecurity, True)
        ' The "Evsanor" string must match the family that LoadEvsanorFamilyMap checks in a .mic
        ' header.
        AddTile("Multiple Config Files", "Generate Multiple Image Config Files", My.Resources.Resources.MicFile, Color.FromArgb(43, 56, 143), Function() New EvsanorMultipleConfigFileGenerator("Evsanor"))
    End Sub

End Class
