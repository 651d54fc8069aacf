''' <summary>
''' Reads and writes the byte at PMBus command code 0xD5 of the selected device loop, a VID offset
''' code shown in nudVout. UpdateUC and the Read button read it and pass it to the spin box through
''' SetValue, judging success by UsbError. The Write button sends the spin value back and judges
''' success by the result pmbWriteByte returns. The bus address comes from the shared device and
''' loop selection. The ValueChanged handler converts the code to volts with vidStep, and
''' CustomizeUC appends the help text and sets the 0–255 range.
''' </summary>
Public Class HD5UC
    ' 5 mV per VID step, as the PMBUS_SVID_OFFSET panel (DD5UC) scales the same code.
    Private vidStep As Single = 0.005

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

    End Sub

    Sub UpdateUC()
        Dim address As Byte
        Dim offset1 As Byte
        Dim VidOffset As Byte

        ' The stored address is doubled before use, as in HD1UC.
        address = (Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2)
        picRead.Image = Nothing
        picWrite.Image = Nothing

        offset1 = &HD5

        VidOffset = pmbReadByte(address, offset1)

        If UsbError = 0 Then
            picRead.Image = My.Resources.Ok
            SetValue(nudVout, VidOffset)
        Else
            picRead.Image = My.Resources.Close
        End If
    End Sub

    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click
        Dim offset1 As Byte
        Dim VidOffset As Byte
        Dim address As Byte

        address = (Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2)
        picRead.Image = Nothing
        picWrite.Image = Nothing

        offset1 = &HD5

        VidOffset = pmbReadByte(address, offset1)

        If UsbError = 0 Then
            picRead.Image = My.Resources.Ok
            SetValue(nudVout, VidOffset)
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

        offset1 = &HD5
        ' The 0–255 range set in CustomizeUC matches Byte exactly, so every spin value converts
        ' without loss.
        Data = nudVout.Value

        Error1 = pmbWriteByte(address, offset1, Data)

        If Error1 = 0 Then
            picWrite.Image = My.Resources.Ok
        Else
            picWrite.Image = My.Resources.Close
        End If
    End Sub
    Private value As Single
    Private Sub nudScale_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudVout.ValueChanged

        ' Code 0 gives 49 × 0.005 = 0.245 V, code 1 gives 0.25 V, and code 255 gives 304 × 0.005 =
        ' 1.52 V.
        lblVout.Text = ((49 + nudVout.Value) * vidStep).ToString + " V"
    End Sub
    Sub CustomizeUC()
        ' Text is appended without clearing txtHelp first, so each further call adds another copy.
        AppendRegularText(txtHelp, "Specifies a VID offset, similar to SVID register 33h (reference: Intel SVID specification, 456098_SVID_Protocol_rev1.7. section 6.2.27)." & _
                          " This value is independent of the SVID register. Both offsets are added to the VID setting." & vbTab & vbCrLf & vbCrLf)
        txtHelp.ReadOnly = True
        nudVout.Minimum = 0
        nudVout.Maximum = 255
    End Sub
End Class
