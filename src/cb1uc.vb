''' <summary>
''' Reads and writes a 16-bit value through PMBus command B1h on the selected device and loop,
''' showing it as four hex digits with byte 1 first. Both buttons find the address from the shared
''' Device table using SelectedDeviceIndex and SelectedLoopIndex, clear both status icons, then show
''' Ok or Close for the result. UpdateUC lets a caller push a two-byte value into the box.
''' </summary>
Public Class CB1UC
    Dim exponent As Single

    Public WriteOnly Property UpdateUC() As Byte()
        Set(ByVal DataValue() As Byte)
            Dim binref As String
            ' The bit string holds byte 1 then byte 0, so {&H34, &H12} becomes "1234".
            binref = Byte2Bin(DataValue(1)) + Byte2Bin(DataValue(0))
            txtData.Text = Hex(Bin2Byte(binref.Substring(0, 8))).PadLeft(2, "0"c) + Hex(Bin2Byte(binref.Substring(8, 8))).PadLeft(2, "0"c)
            picWrite.Image = Nothing
            picRead.Image = Nothing
        End Set
    End Property


    Private Sub btnRead_Click(sender As Object, e As EventArgs) Handles btnRead.Click
        Dim RetVal(1) As Byte
        Dim Address As Byte
        ' The 7-bit PMBus address is doubled, shifting it left one bit to form the address byte.
        Address = CByte(Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2)

        picRead.Image = Nothing
        picWrite.Image = Nothing

        RetVal = pmbReadBlock2(Address, &HB1)
        ' Read success is taken from the global UsbError, not from RetVal.
        If UsbError = (0) Then
            picRead.Image = My.Resources.Ok
            txtData.Text = Hex(RetVal(1)).PadLeft(2, "0"c) + Hex(RetVal(0)).PadLeft(2, "0"c)
        Else
            picRead.Image = My.Resources.Close
        End If
    End Sub

    Private Sub btnWrite_Click(sender As Object, e As EventArgs) Handles btnWrite.Click
        Dim RetVal As Integer
        Dim Address As Byte
        Address = CByte(Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2)

        picRead.Image = Nothing
        picWrite.Image = Nothing

        ' Text is up to four hex digits, padded with leading zeros. The box shows byte 1 first,
        ' so digits 3-4 (byte 0) go in the third argument.
        Dim HighByte As Byte = Bin2Byte(Hex2Bin(txtData.Text.PadLeft(4, "0").Substring(2, 2), -1))
        Dim LowByte As Byte = Bin2Byte(Hex2Bin(txtData.Text.PadLeft(4, "0").Substring(0, 2), -1))

        RetVal = pmbWriteBlock2(Address, &HB1, HighByte, LowByte)
        ' A zero result code from the write means success.
        If RetVal = (0) Then
            picWrite.Image = My.Resources.Ok
        Else
            picWrite.Image = My.Resources.Close
        End If
    End Sub

    Public Sub CustomizeUC()
        txtHelp.Clear()
        AppendRegularText(txtHelp, " 16-bit scratch pad register. The value for this command is stored in regmap_common and is shared by both loop 0 and 1 (the command accesses the same physical register)." & vbCrLf & vbCrLf)
        txtHelp.ReadOnly = True
    End Sub
End Class
