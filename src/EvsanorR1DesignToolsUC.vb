''' <summary>
''' Design Tools tab of EvsanorR1DeviceUC: tiles that open the EvsanorR1 design forms.
''' </summary>
Public Class EvsanorR1DesignToolsUC
    Inherits TileMenuUC

    Public Sub New()
        MyBase.New()
        ' Each tile gets a lambda that builds a new form, not a form instance, so no form exists
        ' until AddTile's code invokes it, and each invocation yields a fresh object. The trailing
        ' True appears only on PID Tuning, System Settings and Phase Current Calibration; the
        ' other four calls leave it out.
        AddTile("PID Tuning", "Compensator design with Bode and Zout plots", My.Resources.Resources.Tuning, Color.FromArgb(251, 176, 65), Function() New EvsanorR1PID, True)
        AddTile("ATA", "Adaptive transient algorithm settings", My.Resources.Resources.ATA, Color.FromArgb(23, 93, 116), Function() New EvsanorR1ATA)
        AddTile("Loadline / NTC", "Loadline, current sense and thermal compensation", My.Resources.Resources.Loadline_NTC, Color.FromArgb(0, 100, 50), Function() New EvsanorR1LoadlineNTC)
        AddTile("Offset", "Current and temperature offsets", My.Resources.Resources.Offset, Color.FromArgb(59, 123, 147), Function() New EvsanorR1Offset)
        AddTile("Protection", "Fault thresholds and responses", My.Resources.Resources.Protection, Color.FromArgb(88, 23, 109), Function() New EvsanorR1Protection)
        AddTile("System Settings", "Phases, addresses, boot voltage and switching frequency", My.Resources.Resources.System, Color.FromArgb(196, 96, 1), Function() New EvsanorR1SystemSettings, True)
        AddTile("Phase Current Calibration", "Calibrate phase and loop current sense with a load tester", My.Resources.Resources.UTcheck, Color.FromArgb(43, 56, 143), Function() New EvsanorR1PhaseCurrentCalibration, True)
    End Sub

End Class
