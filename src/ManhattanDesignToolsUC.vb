''' <summary>Design Tools tab of ManhattanDeviceUC.</summary>
Public Class ManhattanDesignToolsUC
    Inherits TileMenuUC

    Public Sub New()
        MyBase.New()
        ' Each tile gets a factory function rather than a form instance, so this constructor
        ' builds no wizard form itself.
        AddTile("Design Wizard", "Vin, Vout, Iout, Fsw, addresses and startup", My.Resources.NewDesign, Color.FromArgb(251, 176, 65), Function() New ManhattanDesignWizardOld)
        AddTile("PMBus Wizard", "Basic settings and their summary", My.Resources.PMBus, Color.FromArgb(23, 93, 116), Function() New ManhattanPMBusWizard)
    End Sub

End Class
