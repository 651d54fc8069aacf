''' <summary>
''' Reads and writes a 16-bit register at command &amp;HB0 on the selected device and loop, shown in
''' txtData as four hex digits, high byte first. Both button handlers derive the bus address from
''' the global selection, clear both status images, then show Ok or Close; UpdateUC fills the text
''' from a two-byte array whose index 0 is the low byte.
''' </summary>
Public Class CB0UC

    Dim exponent As Single

    Public WriteOnly Property UpdateUC() As Byte()
        Set(ByVal value As Byte())
            Dim tempStr As String

            ' Index 1 goes first, so the first eight bits taken below become the leading two hex
            ' digits.
            tempStr = Byte2Bin(value(1)) & Byte2Bin(value(0))


            txtData.Text = Hex(Convert.ToByte(tempStr.Substring(0, 8), 2)).PadLeft(2, "0") & _
                           Hex(Convert.ToByte(tempStr.Substring(8, 8), 2)).PadLeft(2, "0")

            picWrite.Image = Nothing
            picRead.Image = Nothing
        End Set
    End Property

    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click

        Dim RegInfo As Byte()
        Dim RegAddr As Byte
        Dim UsbErr As Integer


        ReDim RegInfo(1)
        ' Doubling shifts the PMBus address left one bit, the address form both read and write
        ' helpers receive.
        RegAddr = GlobalVariables.Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2

        picRead.Image = Nothing
        picWrite.Image = Nothing

        RegInfo = pmbReadBlock2(RegAddr, &HB0)


        ' Zero means the block read succeeded; only then is RegInfo used.
        UsbErr = UsbError

        If UsbErr = 0 Then
            picRead.Image = My.Resources.Ok

            ' RegInfo(1) is the high byte, matching the write order where byte 0 is sent first.
            txtData.Text = Hex(RegInfo(1)).PadLeft(2, "0") & Hex(RegInfo(0)).PadLeft(2, "0")

        Else
            picRead.Image = My.Resources.Close

        End If
    End Sub

    Public Sub CustomizeUC()
        txtHelp.Clear()
        AppendRegularText(txtHelp, " 16-bit scratch pad register. The value for this command is stored in regmap_common and is shared by both loop 0 and 1 (the command accesses the same physical register)." & vbCrLf & vbCrLf)

        'Read only
        txtHelp.ReadOnly = True

    End Sub

    Private Sub btnWrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWrite.Click

        Dim UsbErr As Integer
        Dim RegAddr As Byte
        Dim WriteData As Byte()

        ReDim WriteData(1)
        RegAddr = GlobalVariables.Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2

        picRead.Image = Nothing
        picWrite.Image = Nothing

        ' Text is up to four hex digits; MaxLength allows fewer, so a shorter value is padded
        ' with leading zeros. The last two digits become the low byte, sent first.
        WriteData(0) = Bin2Byte(Hex2Bin(txtData.Text.PadLeft(4, "0").Substring(2, 2), -1))
        WriteData(1) = Bin2Byte(Hex2Bin(txtData.Text.PadLeft(4, "0").Substring(0, 2), -1))


        UsbErr = pmbWriteBlock(RegAddr, SelectedLoopIndex, &HB0, WriteData)

        If UsbErr = 0 Then
            picWrite.Image = My.Resources.Ok
        Else
            picWrite.Image = My.Resources.Close

        End If
    End Sub
End Class
