''' <summary>
''' Utilities tab of SaddlebackR1DeviceUC: tiles that open the SaddlebackR1 utility forms.
''' </summary>
Public Class SaddlebackR1UtilitiesUC
    Inherits TileMenuUC

    Public Sub New()
        MyBase.New()
        ' Each tile gets a title, a caption, an icon, a colour and a lambda that makes a new form
        ' on every call; Data Logger and Security pass a further True that the other three tiles
        ' omit.
        AddTile("Data Logger", "Log Vin, Vout and Iout to a CSV file", My.Resources.Resources.UTdatamonitor, Color.FromArgb(251, 176, 65), Function() New SaddlebackR1DataLogger, True)
        AddTile("Register Map", "Registers of the device", My.Resources.Resources.RegisterMap, Color.FromArgb(177, 35, 48), Function() New Saddlebackr1RegMap)
        AddTile("Register Map Decoder", "Readable decode of the HEX values", My.Resources.Resources.RegisterMap, Color.FromArgb(0, 100, 50), Function() New SaddlebackR1RegMapDecoder)
        AddTile("Comparator", "Compare differences between two config files", My.Resources.Resources.UTcomparison, Color.FromArgb(59, 123, 147), Function() New SaddlebackR1Comparator)
        ' Security builds SaddlebackR1Security, the form whose handlers pass themselves to
        ' SaddlebackSecurityCommon.
        AddTile("Security", "Read/write protection and password", My.Resources.Resources.UT_DTB, Color.FromArgb(88, 23, 109), Function() New SaddlebackR1Security, True)
    End Sub

End Class
