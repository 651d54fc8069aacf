''' <summary>
''' Edits the PMBus IOUT_OC_FAULT_LIMIT word (command 70, 46h) of the selected device loop through a
''' numeric box. It decodes and encodes the two-byte Linear format, a 5-bit exponent over an 11-bit
''' mantissa. Values arrive either from btnRead, which queries the device, or from a caller pushing
''' raw bytes into UpdateUC; both turn the word into amperes and clear the status icons. btnWrite
''' encodes the box value with a fixed exponent chosen by device family and shows the outcome in
''' picWrite. CustomizeUC must run after the selected device or loop changes, because it sets the
''' help text, maximum, step and whether writing is offered, and ValueChanged uses the same family
''' to snap values to the 2 A grid.
''' </summary>
Public Class C46UC
    Public WriteOnly Property UpdateUC() As Byte()
        Set(ByVal DataBytes As Byte())
            Dim DataBinary As String
            Dim ExponentBinary As String
            Dim MantisaBinary As String
            ' Builds the word high byte first, so the first five characters are the exponent and
            ' the remaining eleven the mantissa. For example, bytes 15h, 08h give 00001 and
            ' 00000010101, so 21 × 2^1 = 42 A is shown in the box.
            DataBinary = Byte2Bin(DataBytes(1)) & Byte2Bin(DataBytes(0))
            MantisaBinary = DataBinary.Substring(5)
            ExponentBinary = DataBinary.Substring(0, 5)
            SetValue(nudIoutOCFaultLimit, Bin2Int(MantisaBinary, False) * (2 ^ Sbin2Sng(ExponentBinary)))
            ' Both icons are cleared because this value did not come from a read or write made by
            ' this control.
            picRead.Image = Nothing
            picWrite.Image = Nothing
        End Set
    End Property

    Private Sub btnRead_Click(sender As Object, e As EventArgs) Handles btnRead.Click
        ' PMBus addresses are 7-bit; doubling shifts the address into the 8-bit form passed to the
        ' bus calls.
        Dim IoutAddress As Byte = CInt(Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2)
        Dim DataBytes(1) As Byte
        Dim DataBinary As String
        Dim ExponentBinary As String
        Dim MantisaBinary As String

        ' Clearing the icons first keeps a stale Ok or Close from an earlier action from sitting
        ' beside the new result.
        picRead.Image = Nothing
        picWrite.Image = Nothing

        ' 70 is command code 46h, read as a two-byte word with the low byte at index 0.
        DataBytes = pmbReadWord(IoutAddress, 70)

        ' Success is judged by the shared UsbError left by pmbReadWord, not by the returned bytes,
        ' which are decoded only when it is 0.
        If UsbError = 0 Then
            picRead.Image = My.Resources.Ok
            DataBinary = Byte2Bin(DataBytes(1)) & Byte2Bin(DataBytes(0))
            MantisaBinary = DataBinary.Substring(5)
            ExponentBinary = DataBinary.Substring(0, 5)
            ' The decoding matches UpdateUC, so any change to the format must be made in both
            ' places.
            SetValue(nudIoutOCFaultLimit, Bin2Int(MantisaBinary, False) * (2 ^ Sbin2Sng(ExponentBinary)))
        Else
            picRead.Image = My.Resources.Close
        End If

    End Sub
    Private Sub btnWrite_Click(sender As Object, e As EventArgs) Handles btnWrite.Click
        Dim Result As Integer
        Dim IoutAddress As Byte = CInt(Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2)
        Dim MantisaDecimal As Single
        Dim ByteDataLow As Byte
        Dim ByteDataHigh As Byte

        picRead.Image = Nothing
        picWrite.Image = Nothing


        ' The high byte holds the exponent in its top five bits plus mantissa bits 8 to 10. A
        ' family in neither case leaves both bytes at 0, so the word 0000h is written.
        Select Case Device(SelectedDeviceIndex).Family
            Case "Manhattan"
                ' Exponent −1 (11111, high byte F8h) gives a 0.5 A step. For 118 A the mantissa is
                ' 236, so the low byte is ECh and the high byte stays F8h. Math.Round rounds
                ' halves to even.
                MantisaDecimal = Math.Round(nudIoutOCFaultLimit.Value / 0.5)
                ByteDataLow = MantisaDecimal Mod 256
                ByteDataHigh = Bin2Byte("11111000") + CByte(MantisaDecimal \ 256)
            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "Rangeley", "SugarloafR0", "SugarloafR1"
                ' Exponent +1 (00001, high byte 08h) gives a 2 A step. 510 A gives mantissa 255
                ' and word 08FFh; 1022 A gives 511, which adds 1 to the high byte for word 09FFh.
                MantisaDecimal = Math.Round(nudIoutOCFaultLimit.Value / 2)
                ByteDataLow = MantisaDecimal Mod 256
                ByteDataHigh = Bin2Byte("00001000") + CByte(MantisaDecimal \ 256)
        End Select

        ' pmbWriteWord returns its own status, and 0 is treated as success.
        Result = pmbWriteWord(IoutAddress, 70, ByteDataLow, ByteDataHigh)
        If Result = 0 Then
            picWrite.Image = My.Resources.Ok
        Else
            picWrite.Image = My.Resources.Close
        End If

    End Sub
    Private Sub C46UC_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
    Public Sub CustomizeUC()
        txtHelp.Clear()

        ' Each case sets the help text and limits for its family. An unlisted family gets an empty
        ' help box and keeps whatever limits were set before.
        Select Case Device(SelectedDeviceIndex).Family
            Case "Manhattan"
                AppendRegularText(txtHelp, "The IOUT_OC_FAULT_LIMIT command sets the value of the output current, in amperes, that causes the overcurrent detector to indicate an overcurrent fault condition. ")
                AppendRegularText(txtHelp, "This command has two data bytes  formatted in the Linear Data format. Manhattan supports a resolution of 0.5A for this command, implying that the data word must have an exponent of -1. ")
                ' 118 A at 0.5 A steps is mantissa 236, which fits in the low byte, so btnWrite
                ' never adds to F8h.
                nudIoutOCFaultLimit.Maximum = 118
                nudIoutOCFaultLimit.ReadOnly = False
                nudIoutOCFaultLimit.Increment = 0.5
                nudIoutOCFaultLimit.DecimalPlaces = 1
                btnWrite.Visible = True
            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "Rangeley"
                AppendRegularText(txtHelp, "The IOUT_OC_FAULT_LIMIT command sets the threshold, in amperes, for the overcurrent fault condition. " & vbNewLine & vbNewLine)
                AppendRegularText(txtHelp, "The range is 0 to 510A with a resolution of 2A. Only an exponent of +1 is accepted." & vbNewLine & vbNewLine)
                AppendRegularText(txtHelp, "Any attempt to set an exponent other than 1, or to set a negative threshold will be rejected and result in an Invalid Data CML fault as follows:" & vbNewLine & vbNewLine)
                AppendRegularText(txtHelp, "•" & vbTab & "NACK the unsupported/invalid data bytes received before the next STOP condition, " & vbNewLine & vbNewLine)
                AppendRegularText(txtHelp, "•" & vbTab & "Flush or ignore the received command code and any received data,  " & vbNewLine & vbNewLine)
                AppendRegularText(txtHelp, "•" & vbTab & "Set the CML bit in the STATUS_BYTE,  " & vbNewLine & vbNewLine)
                AppendRegularText(txtHelp, "•" & vbTab & "Set the Invalid Or Unsupported Data Received bit in the STATUS_CML register   " & vbNewLine & vbNewLine)
                AppendRegularText(txtHelp, "•" & vbTab & "Notify the host by pulling down SALERT " & vbNewLine & vbNewLine)


                ' Loop index 2 of these families is offered read-only here. The write button is
                ' hidden, but the box stays editable.
                If SelectedLoopIndex = 2 Then
                    btnWrite.Visible = False
                Else
                    btnWrite.Visible = True
                End If


                nudIoutOCFaultLimit.Maximum = 510
                nudIoutOCFaultLimit.ReadOnly = False
                nudIoutOCFaultLimit.Increment = 2
            Case "SugarloafR0", "SugarloafR1"
                btnWrite.Visible = True
                ' Only loop 0 gets the wider 1022 A range, whose mantissa 511 spans both bytes.
                ' Other loops stop at 510 A.
                If SelectedLoopIndex = 0 Then
                    AppendRegularText(txtHelp, "The IOUT_OC_FAULT_LIMIT command sets the threshold, in amperes, for the overcurrent fault condition. " & vbNewLine & vbNewLine)
                    AppendRegularText(txtHelp, "The range is 0 to 1022A with a resolution of 2A. Only an exponent of +1 is accepted." & vbNewLine & vbNewLine)
                    AppendRegularText(txtHelp, "Any attempt to set an exponent other than 1, or to set a negative threshold will be rejected and result in an Invalid Data CML fault as follows:" & vbNewLine & vbNewLine)
                    AppendRegularText(txtHelp, "•" & vbTab & "NACK the unsupported/invalid data bytes received before the next STOP condition, " & vbNewLine & vbNewLine)
                    AppendRegularText(txtHelp, "•" & vbTab & "Flush or ignore the received command code and any received data,  " & vbNewLine & vbNewLine)
                    AppendRegularText(txtHelp, "•" & vbTab & "Set the CML bit in the STATUS_BYTE,  " & vbNewLine & vbNewLine)
                    AppendRegularText(txtHelp, "•" & vbTab & "Set the Invalid Or Unsupported Data Received bit in the STATUS_CML register   " & vbNewLine & vbNewLine)
                    AppendRegularText(txtHelp, "•" & vbTab & "Notify the host by pulling down SALERT " & vbNewLine & vbNewLine)
                    nudIoutOCFaultLimit.Maximum = 1022
                Else
                    AppendRegularText(txtHelp, "The IOUT_OC_FAULT_LIMIT command sets the threshold, in amperes, for the overcurrent fault condition. " & vbNewLine & vbNewLine)
                    AppendRegularText(txtHelp, "The range is 0 to 510A with a resolution of 2A. Only an exponent of +1 is accepted." & vbNewLine & vbNewLine)
                    AppendRegularText(txtHelp, "Any attempt to set an exponent other than 1, or to set a negative threshold will be rejected and result in an Invalid Data CML fault as follows:" & vbNewLine & vbNewLine)
                    AppendRegularText(txtHelp, "•" & vbTab & "NACK the unsupported/invalid data bytes received before the next STOP condition, " & vbNewLine & vbNewLine)
                    AppendRegularText(txtHelp, "•" & vbTab & "Flush or ignore the received command code and any received data,  " & vbNewLine & vbNewLine)
                    AppendRegularText(txtHelp, "•" & vbTab & "Set the CML bit in the STATUS_BYTE,  " & vbNewLine & vbNewLine)
                    AppendRegularText(txtHelp, "•" & vbTab & "Set the Invalid Or Unsupported Data Received bit in the STATUS_CML register   " & vbNewLine & vbNewLine)
                    AppendRegularText(txtHelp, "•" & vbTab & "Notify the host by pulling down SALERT " & vbNewLine & vbNewLine)
                    nudIoutOCFaultLimit.Maximum = 510
                End If


                nudIoutOCFaultLimit.ReadOnly = False
                nudIoutOCFaultLimit.Increment = 2
        End Select

        ' The help text is locked after it is rebuilt, so the user can select it but not edit it.
        txtHelp.ReadOnly = True

    End Sub
    Private Sub nudVout_LostFocus1(sender As Object, e As EventArgs) Handles nudIoutOCFaultLimit.LostFocus
        ' Controls(1) holds the box's edit text. When the user has emptied it, forcing 0 gives the
        ' box a definite value instead of leaving it blank.
        If nudIoutOCFaultLimit.Controls(1).Text = "" Then
            SetValue(nudIoutOCFaultLimit, 0)
        End If
    End Sub

    Private Sub nudIoutOCFaultLimit_ValueChanged(sender As Object, e As EventArgs) Handles nudIoutOCFaultLimit.ValueChanged
        ' Snaps odd values to even to match the 2 A step; Manhattan keeps its 0.5 A step. CInt
        ' rounds halves to even, so 3 becomes 4, 5 becomes 4 and 7 becomes 8. The new value is
        ' even, so the nested ValueChanged does nothing.
        If nudIoutOCFaultLimit.Value Mod 2 <> 0 AndAlso Device(SelectedDeviceIndex).Family <> "Manhattan" Then
            SetValue(nudIoutOCFaultLimit, CInt(nudIoutOCFaultLimit.Value / 2) * 2)
        End If
    End Sub
End Class
