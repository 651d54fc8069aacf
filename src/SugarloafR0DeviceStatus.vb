''' <summary>
''' Device Status window of the Utilities tab. The SugarloafR0 telemetry, phase current and fault
''' registers it shows sit where XDPE132G5C has them, so it is the Rangeley window; only PCI_SELECT
''' is two bits wide here (values 0 to 3), so the fifth phase-current choice is left out.
''' </summary>
Public Class SugarloafR0DeviceStatus
    Inherits RangeleyDeviceStatus

    Private Sub SugarloafR0DeviceStatus_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        While cboSelectPhaseInfo.Items.Count > 2 ^ SugarloafR0.PCI_SELECT.Length
            cboSelectPhaseInfo.Items.RemoveAt(cboSelectPhaseInfo.Items.Count - 1)
        End While
    End Sub

End Class
