' Shows and edits the VOUT_OV_FAULT_LIMIT PMBus command (code 40h) for the selected device and
' loop. Raw words are two bytes, low byte first, holding an unsigned count scaled by a fixed
' exponent of -8, so volts = count / 256. UpdateUC and btnRead_Click decode a word into the
' nudVout box, and btnWrite_Click encodes the box back into two bytes. Both event handlers clear
' the status icons first and then set Ok or Close from the bus result.
Imports System.Math

Public Class C40MUC ' VOUT_OV_FAULT_LIMIT
    Public WriteOnly Property UpdateUC() As Byte()
        Set(ByVal value As Byte())
            Dim voutExponent As Single
            Dim voutMantissa As Single
            Dim voutBinary As String    ' ieee011 data = 2 byte wide
            Dim voutScaleIndex As Integer

            voutExponent = -8 ' hard programmed to read and write -8 for vout mode
            ' The high byte is placed first so the string reads most significant bit first. For
            ' example, bytes 9Bh, 00h give a count of 155, and 155 * 2^-8 is about 0.605 V.
            voutBinary = Byte2Bin(value(1)) & Byte2Bin(value(0)) ' 2 byte wide
            voutScaleIndex = CommandName2Index(SelectedDeviceIndex, SelectedLoopIndex, "VOUT_SCALE_LOOP")
            voutScale = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusReadBuffer(voutScaleIndex, 1) / 8
            voutMantissa = Bin2Int(voutBinary, False) * Pow(2, voutExponent)
            ' A decoded value outside the box's Minimum or Maximum is clamped to that limit
            ' instead of being passed on as it is.
            If voutMantissa > nudVout.Maximum Then
                SetValue(nudVout, nudVout.Maximum)
            ElseIf voutMantissa < nudVout.Minimum Then
                SetValue(nudVout, nudVout.Minimum)
            Else
                SetValue(nudVout, voutMantissa)
            End If
            ' Clears both status icons so results from an earlier read or write are not shown with
            ' the new value.
            picRead.Image = Nothing
            picWrite.Image = Nothing
        End Set
    End Property
    Private voutScale As Single

    Private Sub btnRead_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRead.Click

        Dim usbBuffer As Byte()
        Dim voutExponent As Single = -8
        Dim voutMantissa As Single
        Dim voutBinary As String    ' ieee011 data = 2 byte wide
        Dim pmbAddress As Byte
        usbBuffer = New Byte(1) {}
        ' Doubling shifts the stored address left by one bit, which is the form passed to the read
        ' and write helpers.
        pmbAddress = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2
        picRead.Image = Nothing
        picWrite.Image = Nothing
        usbBuffer = pmbReadWord(pmbAddress, &H40)
        ' A UsbError of zero is treated as a good read. Any other value leaves the box unchanged
        ' and shows the Close icon.
        If UsbError = 0 Then
            picRead.Image = My.Resources.Ok
            voutBinary = Byte2Bin(usbBuffer(1)) & Byte2Bin(usbBuffer(0)) ' 2 byte wide
            voutMantissa = Bin2Int(voutBinary, False) * Pow(2, voutExponent)
            If voutMantissa > nudVout.Maximum Then
                SetValue(nudVout, nudVout.Maximum)
            ElseIf voutMantissa < nudVout.Minimum Then
                SetValue(nudVout, nudVout.Minimum)
            Else
                SetValue(nudVout, voutMantissa)
            End If
        Else
            picRead.Image = My.Resources.Close
        End If
    End Sub

    Private Sub btnWrite_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnWrite.Click
        Dim nBytes As Integer
        Dim pmbAddress As Byte
        Dim voutMantissa As Single
        Dim voutLowByte, voutHighByte As Byte

        pmbAddress = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2
        picRead.Image = Nothing
        picWrite.Image = Nothing
        Dim voutExponent As Single = -8
        ' Dividing by 2^-8 multiplies by 256 and then rounds to a whole count. For example, 0.605
        ' V gives 154.88, which rounds to 155 (009Bh).
        voutMantissa = Round(CType(nudVout.Value, Double) / Pow(2, voutExponent))
        ' Splits the count into the two data bytes, low byte first. For example, 155 gives a low
        ' byte of 155 and a high byte of 0.
        voutLowByte = voutMantissa Mod 256
        voutHighByte = Round(voutMantissa) \ 256
        nBytes = pmbWriteWord(pmbAddress, &H40, voutLowByte, voutHighByte)
        ' A return of zero from pmbWriteWord counts as success here.
        If nBytes = 0 Then
            picWrite.Image = My.Resources.Ok
        Else
            picWrite.Image = My.Resources.Close
        End If
    End Sub

    Private Sub C40UC_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Fills the read-only help pane with the command's format, default value and range table.
        AppendRegularText(txtHelp, _
                   "The VOUT_OV_FAULT_LIMIT command sets the value of the output voltage that causes an output overvoltage fault." _
                   & vbNewLine & vbNewLine)

        AppendRegularText(txtHelp, "It has 2 data bytes in unsigned binary format. " & _
                            "Manhattan does not support VOUT_MODE, and an exponent of -8 is implied. " & _
                            "The default is 009Bh, which is 0.605V. The range and resolution depend on VOUT_COMMAND (or VOUT_MARGIN_HIGH or VOUT_MARGIN_LOW) and VOUT_SCALE_LOOP as follows:" _
                            & vbNewLine & vbNewLine)

        AppendRegularText(txtHelp, "VOUT_LOOP_SCALE Resolution Min   Max" & vbNewLine)
        AppendRegularText(txtHelp, "1  10mV  25mV   655mV" & vbNewLine)
        AppendRegularText(txtHelp, "0.5  20mV  25mV   1.31V" & vbNewLine)
        AppendRegularText(txtHelp, "0.25  40mV  25mV   2.62V" & vbNewLine)
        AppendRegularText(txtHelp, "0.125  80mV  25mV   5.24V" & vbNewLine & vbNewLine)

        AppendRegularText(txtHelp, "For a given VOUT_SCALE_LOOP and VOUT_COMMAND, any VOUT_OV_FAULT_LIMIT command that would cause VOUT_OV_FAULT_LIMIT-VOUT_COMMAND < 25 mV causes VOUT_OV_FAULT_LIMIT-VOUT_COMMAND to be saturated to 25 mV. Similarly any VOUT_OV_FAULT_LIMIT command that would cause VOUT_OV_FAULT_LIMIT-VOUT_COMMAND > 655 mV/(VOUT_SCALE_LOOP) causes VOUT_OV_FAULT_LIMIT-VOUT_COMMAND to be saturated to 655 mV/(VOUT_SCALE_LOOP). The offset is truncated to the nearest lower 10 mV.")

        txtHelp.ReadOnly = True
    End Sub

    Private Sub nudVout_LostFocus1(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudVout.LostFocus
        ' If the user leaves the box with its text cleared, the value is set back to 0.
        If nudVout.Controls(1).Text = "" Then SetValue(nudVout, 0)
    End Sub

End Class
