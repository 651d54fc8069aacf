''' <summary>
''' Design Tools tab of EvsanorDeviceUC: tiles that open the Evsanor design forms.
''' </summary>
Public Class EvsanorDesignToolsUC
    Inherits TileMenuUC

    ''' <summary>
    ''' Each tile gets a title, a description, an image, a colour and a factory lambda. Because it
    ''' is a lambda, the design form is not created here but only when AddTile's code calls the
    ''' factory.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        ' Only this tile and the Phase Current Calibration tile pass the extra True argument.
        AddTile("PID Tuning", "Compensator design with Bode and Zout plots", My.Resources.Resources.Tuning, Color.FromArgb(251, 176, 65), Function() New EvsanorPid, True)
        AddTile("ATA", "Adaptive transient algorithm settings", My.Resources.Resources.ATA, Color.FromArgb(23, 93, 116), Function() New EvsanorATA)
        AddTile("Loadline / NTC", "Loadline, current sense and thermal compensation", My.Resources.Resources.Loadline_NTC, Color.FromArgb(0, 100, 50), Function() New EvsanorLoadlineNTC)
        AddTile("Offset", "Current and temperature offsets", My.Resources.Resources.Offset, Color.FromArgb(59, 123, 147), Function() New EvsanorOffset)
        AddTile("Protection", "Fault thresholds and responses", My.Resources.Resources.Protection, Color.FromArgb(88, 23, 109), Function() New EvsanorProtection)
        AddTile("Phase Current Calibration", "Calibrate phase and loop current sense with a load tester", My.Resources.Resources.UTcheck, Color.FromArgb(43, 56, 143), Function() New EvsanorPhaseCurrentCalibration, True)
    End Sub

End Class
