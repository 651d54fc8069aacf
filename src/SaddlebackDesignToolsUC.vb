''' <summary>
''' Design Tools tab of SaddlebackDeviceUC: tiles that open the Saddleback design forms.
''' </summary>
Public Class SaddlebackDesignToolsUC
    Inherits TileMenuUC

    Public Sub New()
        MyBase.New()
        AddTile("Power Saving", "Phase shedding and diode emulation", My.Resources.Resources.PowerSaving, Color.FromArgb(0, 100, 50), Function() New SaddlebackPowerSaving, True)
    End Sub

End Class
