''' <summary>
''' Design Tools tab of SaddlebackDeviceUC: tiles that open the Saddleback design forms.
''' </summary>
Public Class SaddlebackDesignToolsUC
    Inherits TileMenuUC

    ''' <summary>
    ''' Tiles are added in call order, and the Design Wizard tile is added only when Board.UserLevel
    ''' is exactly "ICDESIGN", so other levels see one tile fewer.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        ' Each tile gets a lambda that builds a new form on each call rather than holding one
        ' instance; this tile, Power Saving and Phase Current Calibration pass a trailing True
        ' that the others leave out.
        AddTile("PID Tuning", "Compensator design with Bode and Zout plots", My.Resources.Resources.Tuning, Color.FromArgb(251, 176, 65), Function() New SaddlebackPID, True)
        ' The design wizard is for the ICDESIGN level only, as SaddlebackR1DeviceUC keeps its Design Window tab.
        If Board.UserLevel = "ICDESIGN" Then AddTile("Design Wizard", "New, existing or checked designs", My.Resources.Resources.NewDesign, Color.FromArgb(43, 56, 143), Function() New SaddlebackDesignWizard)
        ' Colors are RGB triples; Design Wizard, Power Saving and Phase Current Calibration share
        ' 43, 56, 143.
        AddTile("ATA", "Adaptive transient algorithm settings", My.Resources.Resources.ATA, Color.FromArgb(23, 93, 116), Function() New SaddlebackATA)
        AddTile("Loadline / NTC", "Loadline, current sense and thermal compensation", My.Resources.Resources.Loadline_NTC, Color.FromArgb(0, 100, 50), Function() New SaddlebackLoadlineNTC)
        AddTile("Offset", "Vout, current and temperature offsets", My.Resources.Resources.Offset, Color.FromArgb(59, 123, 147), Function() New SaddlebackOffset)
        AddTile("Device Mode", "PMBus or AVS control per loop", My.Resources.Resources.Mode, Color.FromArgb(177, 35, 48), Function() New SaddlebackDeviceMode)
        AddTile("Protection", "Fault thresholds and responses", My.Resources.Resources.Protection, Color.FromArgb(88, 23, 109), Function() New SaddlebackProtection)
        AddTile("Power Saving", "Phase shedding and diode emulation", My.Resources.Resources.PowerSaving, Color.FromArgb(43, 56, 143), Function() New SaddlebackPowerSaving, True)
        AddTile("Phase Current Calibration", "Calibrate phase and loop current sense with a load tester", My.Resources.Resources.UTcheck, Color.FromArgb(43, 56, 143), Function() New SaddlebackPhaseCurrentCalibration, True)
    End Sub

End Class
