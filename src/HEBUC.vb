''' <summary>
''' Reads and writes the 16-bit word at PMBus command 235 of the selected device's selected loop,
''' and shows it in nudMfrIout3Max. UpdateUC refreshes the value silently, while the Read and Write
''' buttons also show an Ok or Close icon. That icon depends on the shared UsbError flag left by
''' each bus call. CustomizeUC fills the read-only help box.
''' </summary>
Public Class HEBUC
    Sub UpdateUC()
        Dim data(1) As Byte

        ' Doubling puts the PMBus address in the upper seven bits of the 8-bit bus address byte
        ' that the read and write calls expect.
        Dim DeviceAddress As Byte = Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(GlobalVariables.SelectedLoopIndex).PMBusAddress * 2

        picRead.Image = Nothing
        picWrite.Image = Nothing

        data = pmbReadWord(DeviceAddress, 235)

        If UsbError = 0 Then
            ' The word arrives low byte first, so bytes {44, 1} become 1*256+44 = 300. On an error
            ' the control keeps its previous value.
            SetValue(nudMfrIout3Max, ((data(1) * 256) + data(0)))
        End If
    End Sub

    Private Sub btnRead_Click(sender As System.Object, e As System.EventArgs) Handles btnRead.Click
        Dim data(1) As Byte

        Dim DeviceAddress As Byte = Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(GlobalVariables.SelectedLoopIndex).PMBusAddress * 2

        ' Clearing both icons first means a stale result never sits beside a new transaction.
        picRead.Image = Nothing
        picWrite.Image = Nothing

        data = pmbReadWord(DeviceAddress, 235)

        If UsbError = 0 Then
            SetValue(nudMfrIout3Max, ((data(1) * 256) + data(0)))
            picRead.Image = My.Resources.Ok
        Else
            picRead.Image = My.Resources.Close
        End If
    End Sub

    Private Sub btnWrite_Click(sender As System.Object, e As System.EventArgs) Handles btnWrite.Click
        Dim DeviceAddress As Byte = Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(GlobalVariables.SelectedLoopIndex).PMBusAddress * 2

        picRead.Image = Nothing
        picWrite.Image = Nothing

        pmbWriteWord(DeviceAddress, GlobalVariables.SelectedLoopIndex, 235, CByte(nudMfrIout3Max.Value) Mod 256, CByte(nudMfrIout3Max.Value) \ 256)

        If UsbError = 0 Then
            picWrite.Image = My.Resources.Ok
        Else
            picWrite.Image = My.Resources.Close
        End If
    End Sub

    Sub CustomizeUC()
        txtHelp.Clear()
        AppendRegularText(txtHelp, "Sets or reads the IOUT3_MAX (peak current) capability of the VRD 3-phase configuration.")
        txtHelp.ReadOnly = True
    End Sub
End Class
