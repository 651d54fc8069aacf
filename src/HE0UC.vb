''' <summary>
''' Reads four bytes from PMBus register E0 and shows the fifth and sixth stored SVID command/data
''' pairs as two-digit hex, with an icon giving the read status. UpdateUC and the Read button
''' handler run the same read-and-decode steps against the device and loop picked by
''' SelectedDeviceIndex and SelectedLoopIndex, while CustomizeUC only fills the help box with the
''' register's bit layout.
''' </summary>
Public Class HE0UC

    Sub UpdateUC()
        Dim values(3) As Byte
        Dim pmbusAddr As Byte

        ' Doubling shifts the stored address left one bit before it is passed to pmbReadBlock.
        pmbusAddr = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2

        ' Both icons are cleared first so a failed read never leaves an earlier Ok showing.
        picRead.Image = Nothing
        picWrite.Image = Nothing

        values = pmbReadBlock(pmbusAddr, SelectedLoopIndex, &HE0, 4)
        If UsbError = 0 Then
            picRead.Image = My.Resources.Ok
            Dim word As String
            ' The high byte comes first, making a 16-character bit string; characters 3–7 are bits
            ' 12:8 and 8–15 are bits 7:0, e.g. values(1)=&H0A, values(0)=&H34 gives command 0A and
            ' data 34.
            word = Byte2Bin(values(1)) + Byte2Bin(values(0))
            Dim SVIDCommand As Byte = Bin2Byte(word.Substring(3, 5))
            Dim SVIDData As Byte = Bin2Byte(word.Substring(8, 8))

            ' Hex drops leading zeros, so padding turns &HA into "0A".
            txtLast5thSVIDCommand.Text = Hex(SVIDCommand).ToString.PadLeft(2, "0")
            txtLast5thSVIDData.Text = Hex(SVIDData).ToString.PadLeft(2, "0")

            ' Bytes 2 and 3 hold the second word in the same layout, giving the sixth pair.
            word = Byte2Bin(values(3)) + Byte2Bin(values(2))
            SVIDCommand = Bin2Byte(word.Substring(3, 5))
            SVIDData = Bin2Byte(word.Substring(8, 8))

            txtLast6thSVIDCommand.Text = Hex(SVIDCommand).ToString.PadLeft(2, "0")
            txtLast6thSVIDData.Text = Hex(SVIDData).ToString.PadLeft(2, "0")
        Else
            picRead.Image = My.Resources.Close
        End If
    End Sub



    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click
        Dim values(3) As Byte
        Dim pmbusAddr As Byte

        pmbusAddr = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2

        picRead.Image = Nothing
        picWrite.Image = Nothing

        ' Same read and decode as UpdateUC, triggered by the button.
        values = pmbReadBlock(pmbusAddr, SelectedLoopIndex, &HE0, 4)
        If UsbError = 0 Then
            picRead.Image = My.Resources.Ok
            Dim word As String
            word = Byte2Bin(values(1)) + Byte2Bin(values(0))
            Dim SVIDCommand As Byte = Bin2Byte(word.Substring(3, 5))
            Dim SVIDData As Byte = Bin2Byte(word.Substring(8, 8))

            txtLast5thSVIDCommand.Text = Hex(SVIDCommand).ToString.PadLeft(2, "0")
            txtLast5thSVIDData.Text = Hex(SVIDData).ToString.PadLeft(2, "0")

            word = Byte2Bin(values(3)) + Byte2Bin(values(2))
            SVIDCommand = Bin2Byte(word.Substring(3, 5))
            SVIDData = Bin2Byte(word.Substring(8, 8))

            txtLast6thSVIDCommand.Text = Hex(SVIDCommand).ToString.PadLeft(2, "0")
            txtLast6thSVIDData.Text = Hex(SVIDData).ToString.PadLeft(2, "0")
        Else
            picRead.Image = My.Resources.Close
        End If
    End Sub

    Sub CustomizeUC()
        txtHelp.Clear()
        AppendRegularText(txtHelp, "The 5th/6th SVID command and associated DATA will be stored in this register as a 2 Byte word per SVID Command. Per each word <2 words total>" + vbTab + vbNewLine + vbNewLine)
        AppendRegularText(txtHelp, "● Bits <15:13> Reserved: always 000" + vbNewLine + vbNewLine)
        AppendRegularText(txtHelp, "● Bits <12:8> Stores last SVID CMD: Last executed and acknowledged SVID command" + vbNewLine + vbNewLine)
        AppendRegularText(txtHelp, "● Bits <7:0> Stores last SVID DATA: Data associated with last SVID command" + vbNewLine + vbNewLine)
        txtHelp.ReadOnly = True
    End Sub

End Class
