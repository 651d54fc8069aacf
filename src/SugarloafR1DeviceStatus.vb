''' <summary>
''' Device Status window of the Utilities tab. The SugarloafR1 telemetry, phase current and fault
''' registers it shows sit where XDPE132G5C has them, so it is the Rangeley window.
''' </summary>
Public Class SugarloafR1DeviceStatus
    Inherits RangeleyDeviceStatus

End Class
