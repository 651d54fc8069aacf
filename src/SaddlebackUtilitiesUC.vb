''' <summary>
''' Utilities tab of SaddlebackDeviceUC: tiles that open the Saddleback utility forms.
''' </summary>
Public Class SaddlebackUtilitiesUC
    Inherits TileMenuUC

    Public Sub New()
        MyBase.New()
        ' Each tile is given a lambda that builds its form rather than a form instance. The Data
        ' Logger and Security tiles pass an extra trailing True to AddTile that the other three
        ' tiles leave out.
        AddTile("Data Logger", "Log Vin, Iout and temperature to a CSV file", My.Resources.Resources.UTdatamonitor, Color.FromArgb(251, 176, 65), Function() New SaddlebackDataLogger, True)
        AddTile("Configuration Checker", "Check the start-up configuration and fix it", My.Resources.Resources.UTcheck, Color.FromArgb(23, 93, 116), Function() New SaddlebackConfigurationChecker_old)
        AddTile("Register Map Decoder", "Readable decode of the HEX values", My.Resources.Resources.RegisterMap, Color.FromArgb(0, 100, 50), Function() New SaddlebackRegMapDecoder)
        AddTile("Comparator", "Compare differences between two config files", My.Resources.Resources.UTcomparison, Color.FromArgb(59, 123, 147), Function() New SaddlebackComparator)
        ' Security builds SaddlebackSecurity, the same form that SaddlebackSecurityCommon fills
        ' and applies.
        AddTile("Security", "Read/write protection and password", My.Resources.Resources.UT_DTB, Color.FromArgb(88, 23, 109), Function() New SaddlebackSecurity, True)
    End Sub

End Class
