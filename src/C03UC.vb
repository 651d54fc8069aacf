''' <summary>
''' Sends one PMBus command code (03h) with no data byte to the currently selected device loop and
''' shows a success or failure icon beside the write button. The load handler fills a read-only help
''' box, and UpdateUC clears that icon so an old result is not left showing.
''' </summary>
Public Class C03UC

    Public Sub UpdateUC()
        picWrite.Image = Nothing
    End Sub

    Private Sub btnWrite_Click(sender As System.Object, e As System.EventArgs) Handles btnWrite.Click

        Dim DeviceAddress As Byte
        Dim ErrorCode As Integer

        ' The stored address is doubled, which shifts it left one bit so the low bit is free for
        ' the read/write flag of the bus address byte.
        DeviceAddress = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2

        ErrorCode = pmbWriteCommand(DeviceAddress, &H3)

        ' A zero return from the write counts as success, and any other code shows the failure
        ' icon.
        If ErrorCode = 0 Then
            picWrite.Image = My.Resources.Ok
        Else
            picWrite.Image = My.Resources.Close
        End If

    End Sub

    Private Sub C03UC_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Help file information
        AppendRegularText(txtHelp, "The CLEAR_FAULTS command is used to clear any fault bits that have been set. This command clears all bits in all status registers simultaneously. At the same time, the device de-asserts its SAlert signal output if asserted. " & vbCrLf & vbCrLf)
        AppendRegularText(txtHelp, "The CLEAR_FAULTS does not cause a device that has latched off for a fault condition to restart. To restart a device that has latched OFF because of a fault " & vbCrLf & vbCrLf)
        AppendRegularText(txtHelp, "   • The device must be commanded to turn off and on again by the action of the Enable Pin and/or the OPERATION command " & vbCrLf & vbCrLf)
        AppendRegularText(txtHelp, "   • Vcc is cycled." & vbCrLf & vbCrLf)
        AppendRegularText(txtHelp, "If the fault is still present when the bit is cleared, the fault bit will immediately be set again and the host notified by the usual means. " & vbCrLf & vbCrLf)

        txtHelp.ReadOnly = True


    End Sub

End Class
