''' <summary>
''' Reads and writes the byte at PMBus command code 0xD1 of the selected device loop, shown as a
''' 0–15 step that scales the current reported to the CPU. UpdateUC and the Read button read the
''' byte and pass it to nudScale through SetValue, and the Write button sends nudScale's value back.
''' The bus address comes from the shared Device, SelectedDeviceIndex and SelectedLoopIndex state,
''' so a device and loop must be selected first. CustomizeUC sets the help text and the 0–15 range,
''' and the ValueChanged handler turns the step into a percentage.
''' </summary>
Public Class HD1UC

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

    End Sub

    Sub UpdateUC()
        Dim address As Byte
        Dim offset1 As Byte
        Dim VidOffset As Byte


        ' The stored address is doubled to form the byte sent on the bus, so 0x40 becomes 0x80.
        address = (Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2)
        picRead.Image = Nothing
        picWrite.Image = Nothing

        offset1 = &HD1

        VidOffset = pmbReadByte(address, offset1)

        ' A read counts as good only when UsbError is 0 afterwards; on failure this method leaves
        ' the read indicator cleared, while btnRead_Click shows the Close image.
        If UsbError = 0 Then
            picRead.Image = My.Resources.Ok
            SetValue(nudScale, VidOffset)
        End If
    End Sub

    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click
        Dim offset1 As Byte
        Dim VidOffset As Byte
        Dim address As Byte

        address = (Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2)
        picRead.Image = Nothing
        picWrite.Image = Nothing

        offset1 = &HD1

        VidOffset = pmbReadByte(address, offset1)

        If UsbError = 0 Then
            picRead.Image = My.Resources.Ok
            SetValue(nudScale, VidOffset)
        Else
            picRead.Image = My.Resources.Close
        End If
    End Sub

    Private Sub btnWrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWrite.Click
        Dim Error1 As Integer
        Dim offset1 As Byte
        Dim Data As Byte
        Dim address As Byte

        address = (Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2)
        picRead.Image = Nothing
        picWrite.Image = Nothing

        offset1 = &HD1
        ' The 0–15 limits set in CustomizeUC keep this Decimal within Byte range.
        Data = nudScale.Value

        Error1 = pmbWriteByte(address, offset1, Data)

        If Error1 = 0 Then
            picWrite.Image = My.Resources.Ok
        Else
            picWrite.Image = My.Resources.Close
        End If
    End Sub
    Private Sub nudScale_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudScale.ValueChanged

        ' Step 0 shows "100 %" and step 15 shows "85 %".
        lblScale.Text = (100 - nudScale.Value).ToString + " %"
    End Sub
    Sub CustomizeUC()

        txtHelp.Clear()
        AppendRegularText(txtHelp, "This value scales the current value reported to the CPU." & _
        " Resolution is approximately 2%, range is from 0% (0x0) to -15% (0xF), default is 0%." & _
        " Examples: 0000 = 0 = 100% (no change to actual). 1111 = -15% = 85% of actual. " & vbCrLf & vbCrLf)

        txtHelp.ReadOnly = True
        nudScale.Minimum = 0
        nudScale.Maximum = 15
    End Sub
End Class
