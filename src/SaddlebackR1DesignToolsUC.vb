''' <summary>
''' Design Tools tab of SaddlebackR1DeviceUC: tiles that open the SaddlebackR1 design forms.
''' </summary>
Public Class SaddlebackR1DesignToolsUC
    Inherits TileMenuUC

    Public Sub New()
        MyBase.New()
        ' Each tile gets a lambda rather than a form, so no design form is built in this
        ' constructor; each New runs only when AddTile's code invokes the lambda.
        AddTile("PID Tuning", "Compensator design with Bode and Zout plots", My.Resources.Resources.Tuning, Color.FromArgb(251, 176, 65), Function() New SaddlebackR1PID, True)
        AddTile("ATA", "Adaptive transient algorithm settings", My.Resources.Resources.ATA, Color.FromArgb(23, 93, 116), Function() New SaddlebackR1ATA)
        AddTile("Loadline / NTC", "Loadline, current sense and thermal compensation", My.Resources.Resources.Loadline_NTC, Color.FromArgb(0, 100, 50), Function() New SaddlebackR1LoadlineNTC)
        ' PID Tuning, System Settings, Power Saving and Phase Current Calibration pass True as the
        ' last argument. ATA, Loadline / NTC and Protection leave it to AddTile's default.
        AddTile("System Settings", "Phases, addresses, Vboot and TSEN mode", My.Resources.Resources.System, Color.FromArgb(196, 96, 1), Function() New SaddlebackR1SystemSettings, True)
        AddTile("Protection", "Fault thresholds and responses", My.Resources.Resources.Protection, Color.FromArgb(88, 23, 109), Function() New SaddlebackR1Protection)
        AddTile("Power Saving", "Phase shedding and diode emulation", My.Resources.Resources.PowerSaving, Color.FromArgb(43, 56, 143), Function() New SaddlebackR1PowerSaving, True)
        ' This tile uses the same colour as Power Saving.
        AddTile("Phase Current Calibration", "Calibrate phase and loop current sense with a load tester", My.Resources.Resources.UTcheck, Color.FromArgb(43, 56, 143), Function() New SaddlebackR1PhaseCurrentCalibration, True)
    End Sub

End Class
