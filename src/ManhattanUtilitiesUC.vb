''' <summary>Utilities tab of ManhattanDeviceUC.</summary>
Public Class ManhattanUtilitiesUC
    Inherits TileMenuUC

    Public Sub New()
        MyBase.New()
        ' Only this tile passes the two extra True arguments to AddTile, and the other tiles leave
        ' them at their defaults.
        AddTile("Device Programmer", "Program registers to MTP", My.Resources.UTProgrammer, Color.FromArgb(251, 176, 65), Function() New ManhattanProgrammer, True, True)
        AddTile("Configuration Comparator", "Compare Register Values", My.Resources.UTcomparison, Color.FromArgb(0, 100, 50), Function() New ListViewConfigComparator)
        AddTile("Configuration Checker", "Auto correct of configuration data", My.Resources.UTcheck, Color.FromArgb(59, 123, 147), Function() New ManhattanChecker)
        ' Each utility window is created through a factory function, never inside this
        ' constructor.
        AddTile("Data Logger", "Telemetry data", My.Resources.UTdatamonitor, Color.FromArgb(88, 23, 109), Function() New manhattanDataLogger)
    End Sub

End Class
