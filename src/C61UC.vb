''' <summary>
''' User control that reads and writes PMBus command 0x61 (TON_RISE) for the loop picked by the
''' shared Device, SelectedDeviceIndex and SelectedLoopIndex values. Reads split the 16-bit word
''' into a 5-bit exponent and an 11-bit mantissa, then show mantissa times 2 to the exponent in
''' nudTonRise. Writes encode that value with a fixed exponent chosen by device family. CustomizeUC
''' sets that family's range, step and help text. The picRead and picWrite icons report each
''' operation's result.
''' </summary>
Public Class C61UC

    ''' <summary>
    ''' Loads a word read elsewhere into the control. ByteArray needs at least two elements: element
    ''' 0 is the low byte and element 1 is the high byte.
    ''' </summary>
    Public WriteOnly Property UpdateUC() As Byte()
        Set(ByVal ByteArray As Byte())
            Dim SngMantissa As String
            Dim SngExponent As String
            Dim Word As String

            ' Convert a 2 byte binary number into a 5 bit exponent + 11 bit mantissa
            ' First convert to 16 bit string
            Word = Byte2Bin(ByteArray(1)) & Byte2Bin(ByteArray(0))
            ' The low 11 bits are the mantissa. For example, bytes 0x0A and 0xF0 give Word
            ' "1111000000001010", so the mantissa is "00000001010" and the exponent is "11110".
            SngMantissa = Word.Substring(5)
            SngExponent = Word.Substring(0, 5)

            SetValue(nudTonRise, Sbin2Sng(SngMantissa) * (2 ^ Sbin2Sng(SngExponent)))

            ' Clears the image in the picturebox
            picRead.Image = Nothing
            picWrite.Image = Nothing
        End Set
    End Property

    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click


        Dim SngMantissa As String
        Dim SngExponent As String
        Dim Word As String
        Dim IOBytes(1) As Byte
        ' Doubling the stored address shifts it left one bit, which is the 8-bit form passed to
        ' the PMBus calls.
        Dim PMBusSlaveAddress As Byte = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2

        ' Clears the image in the picturebox
        picRead.Image = Nothing
        picWrite.Image = Nothing

        IOBytes = pmbReadWord(PMBusSlaveAddress, &H61)

        ' Success is judged by the shared UsbError value after the call, not by the returned
        ' bytes.
        If UsbError = 0 Then
            ' The read succeeded
            picRead.Image = My.Resources.Ok

            ' Convert a 2 byte binary number into a 5 bit exponent + 11 bit mantissa
            ' First convert to 16 bit string
            Word = Byte2Bin(IOBytes(1)) & Byte2Bin(IOBytes(0))

            SngMantissa = Word.Substring(5)
            SngExponent = Word.Substring(0, 5)

            SetValue(nudTonRise, Sbin2Sng(SngMantissa) * (2 ^ Sbin2Sng(SngExponent)))

        Else
            ' There was a problem with the read
            picRead.Image = My.Resources.Close
        End If


    End Sub

    Private Sub btnWrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWrite.Click

        Dim Data As Integer
        Dim IOByte1 As Byte
        Dim IOByte2 As Byte
        Dim Flag As Integer
        Dim PMBusSlaveAddress As Byte = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2

        ' Clears the image in the picturebox
        picRead.Image = Nothing
        picWrite.Image = Nothing

        ' A family that is not listed matches no Case, so both bytes stay 0 and a zero word is
        ' written.
        Select Case Device(SelectedDeviceIndex).Family
            Case "Manhattan"
                ' Max 127 gives IOByte1 = 127 and IOByte2 = 0. Data \ 256 puts any mantissa bits
                ' above 8 into the high byte's low three bits.
                Data = CInt(nudTonRise.Value) ' NOTE: Manhattan uses 11-bit linear format where the exponent is always 0
                IOByte1 = CByte(Data Mod 256)
                IOByte2 = CByte(Bin2Byte("00000000") + CByte(Data \ 256))

            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                ' The value is stored in 0.25 ms steps. For example, 31.75 / 0.25 = 127, so
                ' IOByte1 = 127 and IOByte2 = 240 + 0 = 0xF0. That high byte holds exponent bits
                ' 11110. CInt rounds any off-step value, so 0.3 becomes 1.
                Data = CInt(CDbl(nudTonRise.Value) / 0.25)
                IOByte1 = CByte(Data Mod 256)
                IOByte2 = CByte(Bin2Byte("11110000") + CByte(Data \ 256)) ' NOTE: has -2 as the exponent
        End Select

        ' A return of 0 is treated as success.
        Flag = pmbWriteWord(PMBusSlaveAddress, &H61, IOByte1, IOByte2)

        If Flag = 0 Then
            picWrite.Image = My.Resources.Ok
        Else
            ' There was a problem with the write
            picWrite.Image = My.Resources.Close
        End If

    End Sub

    Private Sub C61UC_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    ''' <summary>
    ''' Clears and rebuilds the help text and spin-box limits for the selected family. A family that
    ''' is not listed keeps the previous limits and gets empty help text.
    ''' </summary>
    Public Sub CustomizeUC()

        txtHelp.Clear()

        Select Case Device(SelectedDeviceIndex).Family
            Case "Manhattan"
                ' These limits mirror the device's accepted range, so the control cannot offer
                ' values the device would reject.
                nudTonRise.Maximum = 127
                nudTonRise.Increment = 1
                nudTonRise.DecimalPlaces = 0
                AppendRegularText(txtHelp, _
                    "The TON_RISE sets the time, in milliseconds, from when the output starts to rise until" & _
                    "the voltage has entered the regulation band. Strictly speaking, for Manhattan, it sets " & _
                    "the time in which the reference voltage ramps from 0 to the value set by VOUT_COMMAND." _
                    & vbCrLf)
                AppendRegularText(txtHelp, _
                    "It has 2 data bytes in Linear Format as shown below. Manhattan supports a resolution " & _
                    "of 1 ms, implying an exponent of 0. The maximum supported value is 127 ms." & vbCrLf)
                AppendRegularText(txtHelp, _
                    "Any attempt to set an exponent other than 0 or to set the rise time to more than 127 ms " & _
                    "or to a negative value will be rejected and result in an invalid data CML fault. " & vbCrLf)

            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                ' 31.75 is 127 steps of 0.25 ms, the largest mantissa that fits the write path's
                ' low byte.
                nudTonRise.Maximum = 31.75D
                nudTonRise.Increment = 0.25D
                nudTonRise.DecimalPlaces = 2
                AppendRegularText(txtHelp, "The TON_RISE sets the rise time, in milliseconds, for the output voltage to" & _
                    " enter the regulation band. It has 2 data bytes in 11 Bit Linear Format with only an exponent of" & _
                    " -2 supported. The range is 0 to 31.75 mS, and the resolution is 0.25mS." & vbCrLf & vbCrLf)
                AppendRegularText(txtHelp, "Any attempt to set an exponent other than -2 or to set the rise time to more than 31.75 mS or to a negative value will be" & _
                    " rejected and result in an invalid data CML fault as follows:" & vbCrLf & vbCrLf)
                AppendRegularText(txtHelp, "•" & vbTab & "NACK the unsupported/invalid data bytes received before the next STOP condition, " & vbCrLf & vbCrLf)
                AppendRegularText(txtHelp, "•" & vbTab & "Flush or ignore the received command code and any received data,  " & vbCrLf & vbCrLf)
                AppendRegularText(txtHelp, "•" & vbTab & "Set the CML bit in the STATUS_BYTE,  " & vbCrLf & vbCrLf)
                AppendRegularText(txtHelp, "•" & vbTab & "Set the Invalid Or Unsupported Data Received bit in the STATUS_CML register   " & vbCrLf & vbCrLf)
                AppendRegularText(txtHelp, "•" & vbTab & "Notify the host by pulling down SALERT " & vbCrLf & vbCrLf)
        End Select
        txtHelp.ReadOnly = True
    End Sub

    ''' <summary>
    ''' Reads the control's inner text box because Value keeps its last number when the user clears
    ''' the text. An empty entry is reset to 0 on focus loss.
    ''' </summary>
    Private Sub nudVout_LostFocus1(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudTonRise.LostFocus
        ' Ensures a value is entered in the UpDown box. If not, sets the value to zero
        If nudTonRise.Controls(1).Text = "" Then
            SetValue(nudTonRise, 0)
        End If
    End Sub
End Class
