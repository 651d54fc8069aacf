''' <summary>
''' Mirrors the command-235 page for PMBus command 236: it moves one 16-bit word between the
''' selected device loop and nudMfrIout4Max. UpdateUC reads without status feedback. The button
''' handlers report success or failure through icons chosen by the UsbError value that pmbReadWord
''' or pmbWriteWord leaves behind. CustomizeUC sets the fixed help text and locks it against
''' editing.
''' </summary>
Public Class HECUC
    Sub UpdateUC()
        Dim data(1) As Byte

        ' Multiplying by 2 shifts the PMBus address into the upper seven bits of the address byte.
        Dim DeviceAddress As Byte = Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(GlobalVariables.SelectedLoopIndex).PMBusAddress * 2

        picRead.Image = Nothing
        picWrite.Image = Nothing

        data = pmbReadWord(DeviceAddress, 236)

        If UsbError = 0 Then
            ' Low byte first: bytes {200, 0} give 0*256+200 = 200. If UsbError is nonzero, the
            ' displayed value is left unchanged.
            SetValue(nudMfrIout4Max, ((data(1) * 256) + data(0)))
        End If
    End Sub

    Private Sub btnRead_Click(sender As System.Object, e As System.EventArgs) Handles btnRead.Click
        Dim data(1) As Byte

        Dim DeviceAddress As Byte = Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(GlobalVariables.SelectedLoopIndex).PMBusAddress * 2

        picRead.Image = Nothing
        picWrite.Image = Nothing

        data = pmbReadWord(DeviceAddress, 236)

        If UsbError = 0 Then
            SetValue(nudMfrIout4Max, ((data(1) * 256) + data(0)))
            picRead.Image = My.Resources.Ok
        Else
            picRead.Image = My.Resources.Close
        End If
    End Sub

    Private Sub btnWrite_Click(sender As System.Object, e As System.EventArgs) Handles btnWrite.Click
        Dim DeviceAddress As Byte = Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(GlobalVariables.SelectedLoopIndex).PMBusAddress * 2

        picRead.Image = Nothing
        picWrite.Image = Nothing

        pmbWriteWord(DeviceAddress, GlobalVariables.SelectedLoopIndex, 236, CByte(nudMfrIout4Max.Value) Mod 256, CByte(nudMfrIout4Max.Value) \ 256)

        ' UsbError is read straight after the write, so it reflects this transaction only.
        If UsbError = 0 Then
            picWrite.Image = My.Resources.Ok
        Else
            picWrite.Image = My.Resources.Close
        End If
    End Sub

    Sub CustomizeUC()
        txtHelp.Clear()
        AppendRegularText(txtHelp, "Sets or reads the IOUT4_MAX (peak current) capability of the VRD 4-phase configuration. ")
        txtHelp.ReadOnly = True
    End Sub
End Class
