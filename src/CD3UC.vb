Public Class CD3UC

    ''' <summary>
    ''' Only UpdateUC sets this, and only for the listed families. Read and Write reuse it, and it
    ''' stays 0 (scale 1) until UpdateUC runs.
    ''' </summary>
    Dim exponent As Single

    WriteOnly Property UpdateUC As Byte()
        Set(value As Byte())

            'Value of register converted into binary
            Dim str As String

            'index of the command in the device structure
            Dim index As Integer = CommandName2Index(SelectedDeviceIndex, SelectedLoopIndex, "VOUT_MODE")

            'value of the register, initialize to zero, to be filled with VOUT_COMMAND value
            Dim val As Integer = 0

            'data in SNG (floating point)
            Dim Data As Single

            Dim i As Integer

            For i = 0 To value.Length - 1
                ' Bytes are little-endian and byte i weighs 256^i, so {&H00, &H02} gives 512.
                val = val + value(i) * (256 ^ i)
            Next

            Data = 0

            'Filter the devices supporting VOUT_COMMAND
            Select Case Device(SelectedDeviceIndex).Family

                ' Other families leave both the exponent and the shown value unchanged.
                Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"

                    'Convert the Register 20h into a binary string
                    str = Byte2Bin(Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusReadBuffer(index, 1))

                    'Remove the mode of VOUT_MODE
                    str = str.Substring(3)

                    'Convert the exponent bin to sng using the sbin2sng function
                    exponent = Sbin2Sng(str)
                    ' Linear format: volts = mantissa * 2^exponent, so 512 * 2^-9 = 1 V and 512 *
                    ' 2^-8 = 2 V.
                    Data = val * 2 ^ exponent

                    'If the value is bigger than the max limit (Default to 5V) then set it to 5 V
                    If Data > 5 Then
                        SetValue(nudVOUT, 5)
                    Else
                        SetValue(nudVOUT, Data)
                    End If
            End Select

            ' The status icons are cleared so an earlier result is not shown against new data.
            picRead.Image = Nothing
            picWrite.Image = Nothing
        End Set
    End Property

    Private Sub btnRead_Click(sender As Object, e As EventArgs) Handles btnRead.Click

        Dim val(1) As Byte
        Dim index As Byte
        Dim Data As Single

        ' The bus address is doubled, which shifts it one bit left, before it is passed to the
        ' adapter.
        index = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2

        picRead.Image = Nothing
        picWrite.Image = Nothing

        'Send USB Command
        val = pmbReadWord(index, &H21)


        ' UsbError is nonzero when the read failed, and val is used only when it is zero.
        If UsbError = 0 Then
            'Show Read OK
            picRead.Image = My.Resources.Ok

            Data = val(1) * 256 + val(0)
            ' This uses the cached exponent instead of reading VOUT_MODE again, and shows the
            ' value without the 5 V cap.
            SetValue(nudVOUT, Data * 2 ^ exponent)

        Else
            'Show the Error Icon
            picRead.Image = My.Resources.Close
        End If

    End Sub

    Private Sub btnWrite_Click(sender As Object, e As EventArgs) Handles btnWrite.Click

        Dim index As Byte
        Dim val As Single
        Dim result As Integer

        index = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2

        picRead.Image = Nothing
        picWrite.Image = Nothing

        ' This is the inverse of the read scaling: 1.000 V / 2^-9 = 512. Math.Round rounds halves
        ' to even.
        val = Math.Round(nudVOUT.Value / 2 ^ exponent)

        ' The low byte goes first, then the high byte, so 512 is sent as 0 and 2.
        result = pmbWriteWord(index, &H21, val Mod 256, val \ 256)

        If result = 0 Then
            'Show Write OK
            picWrite.Image = My.Resources.Ok
        Else
            'Show the Error Icon
            picWrite.Image = My.Resources.Close
        End If
    End Sub


    Private Sub C21UC_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AppendRegularText(txtHelp, "")
    End Sub

    Public Sub CustomizeUC()

        txtHelp.Clear()

        Select Case Device(SelectedDeviceIndex).Family

            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"

                AppendRegularText(txtHelp, "This is a command that is used to set the output voltage when the Operation command is set to ON without margining. It has 2 data bytes in 16-bit linear format, the exponent determined by VOUT_MODE. Only supports VOUT_MODE with an exponent of -8 or -9. The resolution with -8 is 3.906mV per LSB. With a -9 exponent the resolution is 1.953mV per LSB." + vbCrLf + vbCrLf)
                AppendRegularText(txtHelp, "During startup and shutdown the output voltage ramps up and ramps down to and from the voltage defined by VOUT_COMMAND in a time defined by TON_RISE and TOFF_FALL respectively. However, if this command is issued when the output is up and in steady state, the time to transition to the new commanded voltage is dictated by VOUT_TRANSITION_RATE." + vbCrLf + vbCrLf)

            Case Else

        End Select




        'Do not allow user to modify the text of the Help window
        txtHelp.ReadOnly = True

    End Sub

    Private Sub nudVout_LostFocus1(sender As Object, e As EventArgs) Handles nudVout.LostFocus
        ' Controls(1) is the inner text box, and an emptied entry is set back to 0 when focus
        ' leaves.
        If nudVOUT.Controls(1).Text = "" Then
            SetValue(nudVOUT, 0)
        End If
    End Sub

    Public Function LinearDataFormat2Value(ByVal DataByteLow As Byte, ByVal DataByteHigh As Byte, ByVal DeviceFamily As String) As Single

        LinearDataFormat2Value = 0

        Dim Result As Integer

        Result = DataByteHigh * 256 + DataByteLow

        'Value of register converted into binary
        Dim str As String
        'index of the command in the device structure
        Dim index As Integer = CommandName2Index(SelectedDeviceIndex, SelectedLoopIndex, "VOUT_MODE")
        'value of VOUT_MODE register mode
        Dim mode As Integer = 0

        Select Case DeviceFamily

            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"

                'Convert the Register 20h into a binary string
                str = Byte2Bin(Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusReadBuffer(index, 1))

                'Remove the mode of VOUT_MODE
                str = str.Substring(3)

                'Convert the exponent bin to sng using the sbin2sng function
                mode = Sbin2Sng(str)
                LinearDataFormat2Value = Result * 2 ^ mode

                ' Only the shown value is capped, and the function still returns the uncapped
                ' voltage.
                If LinearDataFormat2Value > 5 Then SetValue(nudVOUT, 5)

        End Select

    End Function

    Public Function Value2LinearDataFormat(ByVal Voltage As Single, ByVal DeviceFamily As String) As Byte()
        'Value of register converted into binary
        Dim ByteBuffer(1) As Byte
        Dim str As String
        Dim Value As Integer
        'index of the command in the device structure
        Dim index As Integer = CommandName2Index(SelectedDeviceIndex, SelectedLoopIndex, "VOUT_MODE")


        'value of VOUT_MODE register mode
        Dim mode As Integer = 0
        'string to represent the hex value of the register to write
        Dim strHex As String

        Select Case DeviceFamily

            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                'Convert the Register 20h into a binary string
                str = Byte2Bin(Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusReadBuffer(index, 1))
                'Remove the mode of VOUT_MODE
                str = str.Substring(3)
                'Convert the exponent bin to sng using the sbin2sng function
                mode = Sbin2Sng(str)
                ' Assigning to Integer rounds the quotient, so 1.5 V / 2^-9 = 768. Families not
                ' listed leave Value at 0.
                Value = Voltage / 2 ^ mode
        End Select

        'Convert the value obtained into a 2 bytes hex
        strHex = Bin2Hex(Int2Bin(Value, 16))
        ByteBuffer(0) = Convert.ToByte(strHex.Substring(0, 2), 16)
        ByteBuffer(1) = Convert.ToByte(strHex.Substring(2, 2), 16)

        Value2LinearDataFormat = ByteBuffer
    End Function

End Class
