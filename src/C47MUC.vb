''' <summary>
''' A user-control panel for reading and writing one byte at PMBus command &amp;H47 on the device
''' loop currently selected by the shared Device, SelectedDeviceIndex and SelectedLoopIndex state.
''' Two radio buttons stand for the byte values 128 and 184. Read and Write clear both status icons,
''' then show Ok or Close. UpdateUC lets other code push a value into the radios without touching
''' the bus.
''' </summary>
Public Class C47MUC

    Public WriteOnly Property UpdateUC() As Byte()
        Set(ByVal value As Byte())
            ' Only 128 and 184 select a radio; any other first byte leaves the previous selection
            ' in place.
            Select Case (value(0))
                Case 128
                    rad8latchOff.Checked = True

                Case 184
                    rad8Hiccup.Checked = True
            End Select

            ' The icons are cleared so a stale Ok or Close from an earlier bus access does not
            ' describe the pushed value.
            picRead.Image = Nothing
            picWrite.Image = Nothing
        End Set
    End Property

    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click
        ' Doubling shifts the stored address left one bit, e.g. 0x40 becomes 0x80, before it is
        ' passed to the bus call.
        Dim PMBusAddress As Byte = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2
        Dim ReadVal As Byte

        picRead.Image = Nothing
        picWrite.Image = Nothing

        ReadVal = pmbReadByte(PMBusAddress, &H47)

        ' Success is judged by the shared UsbError set during the read, not by ReadVal.
        If (UsbError = 0) Then
            picRead.Image = My.Resources.Ok

            Select Case (ReadVal)
                Case 128
                    rad8latchOff.Checked = True

                Case 184
                    rad8Hiccup.Checked = True
            End Select

        Else
            picRead.Image = My.Resources.Close
        End If
    End Sub

    Private Sub btnWrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWrite.Click
        Dim PMBusAddress As Byte = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2
        Dim ReturnValue As Integer
        Dim WriteVal As Byte

        picRead.Image = Nothing
        picWrite.Image = Nothing

        ' If neither radio is checked, nothing is sent and the write icon shows failure.
        If (rad8latchOff.Checked = True) Then
            WriteVal = 128

        ElseIf (rad8Hiccup.Checked = True) Then
            WriteVal = 184

        Else
            picWrite.Image = My.Resources.Close
            Exit Sub
        End If

        ReturnValue = pmbWriteByte(PMBusAddress, &H47, WriteVal)

        ' pmbWriteByte reports success as a zero return.
        If (ReturnValue = 0) Then
            picWrite.Image = My.Resources.Ok
        Else
            picWrite.Image = My.Resources.Close
        End If
    End Sub

    Private Sub C47UC_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AppendRegularText(txtHelp, "This command controls how the device responds to an overcurrent fault.  " & vbCrLf & vbCrLf)
        AppendRegularText(txtHelp, " Manhattan supports the following types of responses:" & vbCrLf)
        AppendRegularText(txtHelp, "8n - 8n: Pulse by pulse for 8 cycles, followed by latched off." & vbCrLf)
        AppendRegularText(txtHelp, "Bn - Bn: Pulse by pulse for 8 cycles, followed by retry after 20 ms blanking. " & vbCrLf)
        AppendRegularText(txtHelp, "*Infinite means until Enable, Operation or Vcc are cycled or until another fault shuts down the device" & vbCrLf)
        ' The help text is built first, then locked so the user cannot edit it.
        txtHelp.ReadOnly = True
    End Sub

End Class
