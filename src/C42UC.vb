''' <summary>
''' Shows and edits the 16-bit output overvoltage warning limit (command code 0x42) of the selected
''' device loop. UpdateUC decodes cached raw bytes, picking a binary exponent by device family.
''' btnRead re-reads the word over the bus, and btnWrite scales the numeric box back into a word.
''' All three share the exponent field, which only UpdateUC sets, so reads and writes before any
''' UpdateUC call scale by 2^0. CustomizeUC fills the family-specific help text.
''' </summary>
Public Class C42UC
    ''' <summary>
    ''' Scale factor as a power of two: volts = raw × 2^exponent, e.g. exponent −8 turns raw 0x0090
    ''' (144) into 0.5625.
    ''' </summary>
    Private exponent As Single

    Public WriteOnly Property UpdateUC() As Byte()
        Set(ByVal value As Byte())
            'Get local variables
            Dim index As Integer
            Dim modeString As String
            Dim readback As Single
            Dim tmpString As String

            ' High byte first, so the string reads most significant bit first; value needs at
            ' least two bytes.
            tmpString = Byte2Bin(value(1)) & Byte2Bin(value(0))

            Select Case Device(SelectedDeviceIndex).Family
                Case "Manhattan"
                    exponent = -8
                Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                    index = CommandName2Index(SelectedDeviceIndex, SelectedLoopIndex, "VOUT_MODE")
                    modeString = Byte2Bin(Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusReadBuffer(index, 1))
                    ' Dropping the top three bits keeps the low five bits of the mode byte, which
                    ' Sbin2Sng converts into the exponent.
                    modeString = modeString.Substring(3)
                    exponent = Sbin2Sng(modeString)
            End Select

            ' Largest representable limit is 65535 × 2^exponent; for −8 that is 256 − 1/256 =
            ' 255.99609375.
            nudVoutOVWarnLimit.Maximum = 2 ^ (16 + exponent) - 2 ^ exponent

            readback = Bin2Int(tmpString, False) * Math.Pow(2, exponent)
            ' Clamped so SetValue is never given more than the box allows.
            If readback > nudVoutOVWarnLimit.Maximum Then
                readback = nudVoutOVWarnLimit.Maximum
            End If
            SetValue(nudVoutOVWarnLimit, readback)

            ' Icons are cleared because this value comes from the cached buffer, not a new bus
            ' transfer.
            picRead.Image = Nothing
            picWrite.Image = Nothing

        End Set
    End Property

    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click
        Dim data(1) As Byte
        ' Doubling the stored address shifts it left one bit to form the address byte; CByte
        ' overflows for addresses of 128 or more.
        Dim pmbAddress As Byte = CByte(Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * &H2)

        picRead.Image = Nothing
        picWrite.Image = Nothing
        data = pmbReadWord(pmbAddress, &H42)
        ' Success is judged by UsbError being zero after the read.
        If UsbError = 0 Then
            picRead.Image = My.Resources.Ok
            Dim data_temp1 As String = Byte2Bin(data(1)) & Byte2Bin(data(0))
            Dim readBack As Single = Bin2Int(data_temp1, False) * Math.Pow(2, Me.exponent)
            If readBack > nudVoutOVWarnLimit.Maximum Then
                readBack = nudVoutOVWarnLimit.Maximum
            End If
            SetValue(nudVoutOVWarnLimit, readBack)
        Else
            picRead.Image = My.Resources.Close
        End If
    End Sub
    Private Sub btnWrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWrite.Click
        Dim result As Integer
        Dim pmbAddress As Byte = CByte(Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * &H2)

        picRead.Image = Nothing
        picWrite.Image = Nothing

        If nudVoutOVWarnLimit.Value < 0 Then
            MsgBox("VOUT_OV_WARN_LIMIT must be greater than zero!")
        Else
            ' Inverse of the read scaling, rounded to the nearest integer: 0.56 V at exponent −8
            ' gives 143.36, so 143 is sent, low byte 143 and high byte 0.
            Dim data_temp As Single = Math.Round(nudVoutOVWarnLimit.Value / (2 ^ Me.exponent))
            result = pmbWriteWord(pmbAddress, &H42, CByte(data_temp Mod 256), CByte(data_temp \ 256))
            If result = 0 Then
                picWrite.Image = My.Resources.Ok
            Else
                picWrite.Image = My.Resources.Close
            End If
        End If
    End Sub

    Public Sub CustomizeUC()
        txtHelp.Clear()
        Select Case Device(SelectedDeviceIndex).Family
            Case "Manhattan"
                AppendRegularText(txtHelp, "The VOUT_OV_WARN_LIMIT command sets the value of the output voltage that causes an output overvoltage warning." & vbNewLine + vbNewLine)
                AppendRegularText(txtHelp, "It has 2 data bytes in unsigned binary format. Manhattan does not support VOUT_MODE, and an exponent of -8 is implied.  The default is 0090h, which is 0.56V. " & vbNewLine + vbNewLine)
                AppendRegularText(txtHelp, "In response to the VOUT_OV_WARN_LIMIT being exceeded, the device:" & vbNewLine)
                AppendRegularText(txtHelp, "   • Sets the NONE OF THE ABOVE bit in the STATUS_BYTE," & vbNewLine)
                AppendRegularText(txtHelp, "   • Sets the VOUT bit in the STATUS_WORD," & vbNewLine)
                AppendRegularText(txtHelp, "   • Sets the VOUT_OV_WARNING bit in the STATUS_VOUT register, and" & vbNewLine)
                AppendRegularText(txtHelp, "   • Notifies the host as described in Section 10.2.1 of the PMBus spec.")

            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                AppendRegularText(txtHelp, "The VOUT_OV_WARN_LIMIT command sets the threshold for the output voltage high warning." & vbNewLine + vbNewLine)
                AppendRegularText(txtHelp, "The VOUT_OV_WARN_LIMIT command sets an absolute voltage threshold above which a VOUT_OV_WARN condition will be triggered." & vbNewLine + vbNewLine)
        End Select
        ' Set after filling, so the user cannot edit the help text.
        txtHelp.ReadOnly = True
    End Sub

    Private Sub nudVout_LostFocus1(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudVoutOVWarnLimit.LostFocus
        ' An emptied edit field would otherwise leave the box blank, so it is reset to zero.
        If nudVoutOVWarnLimit.Controls(1).Text = "" Then
            SetValue(nudVoutOVWarnLimit, 0.0F)
        End If
    End Sub
End Class
