''' <summary>
''' Shows and edits the TON_MAX_FAULT_LIMIT value (PMBus command 0x62) of the selected device loop.
''' CustomizeUC sets the input range, step and help text for the device family, and those limits
''' keep the mantissa that the write path encodes within range. Read and UpdateUC both decode an
''' 11-bit linear word into the numeric box. Write encodes the box value with a family-specific
''' exponent. Both status pictures are cleared before each transfer and then show its result.
''' </summary>
Public Class C62UC

    Private Sub C60UC_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Public WriteOnly Property UpdateUC As Byte()
        Set(value As Byte())
            Dim Mantissa, Exponent As String
            ' The word arrives low byte first, so the high byte's bits go first to form one 16-bit
            ' string with the exponent in its top five bits.
            Dim temp As String = Byte2Bin(value(1)) & Byte2Bin(value(0))
            Mantissa = temp.Substring(5)            'LSBs
            Exponent = temp.Substring(0, 5)         'MSBs
            ' The value is the mantissa times two to the exponent; for example, mantissa 127 with
            ' exponent -2 gives 31.75 ms.
            SetValue(nudTonMaxFaultLimit, Sbin2Sng(Mantissa) * 2 ^ Sbin2Sng(Exponent))
            ' Both status pictures are cleared so that no earlier read or write result stays shown
            ' against the new value.
            picRead.Image = Nothing
            picWrite.Image = Nothing
        End Set
    End Property

    Public Sub CustomizeUC()

        txtHelp.Clear()
        Select Case Device(SelectedDeviceIndex).Family
            Case "Manhattan"
                ' Exponent 0 means the mantissa is whole milliseconds, so the box takes only
                ' integer steps up to 127.
                Me.nudTonMaxFaultLimit.Maximum = 127
                Me.nudTonMaxFaultLimit.Increment = 1
                Me.nudTonMaxFaultLimit.DecimalPlaces = 0
                AppendRegularText(txtHelp, "The TON_MAX_FAULT_LIMIT sets the delay, in milliseconds, from when an ON_OFF_CONFIG command or hardware enable is received until the output voltage starts to rise. It has 2 data bytes in Linear Format with only an exponent of 0 supported. The range is 0 to 127 mS, and the resolution is 1mS. This command will take effect with either PMBus control OR SVI control of Vout." & vbCrLf & vbCrLf)
                AppendRegularText(txtHelp, "Any attempt to set an exponent other than 0 or to set the delay more than 127 ms or to a negative value will be rejected and result in an invalid data CML fault." & vbCrLf & vbCrLf)
                AppendRegularText(txtHelp, "The TON_MAX_FAULT_LIMIT must be set to a value greater than the sum of TON_RISE and TON_DELAY.")

            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                ' With exponent -2, each mantissa step is 0.25 ms, and 127 steps give the 31.75 ms
                ' maximum.
                Me.nudTonMaxFaultLimit.Maximum = 31.75D
                Me.nudTonMaxFaultLimit.Increment = 0.25D
                Me.nudTonMaxFaultLimit.DecimalPlaces = 2
                AppendRegularText(txtHelp, "The TON_MAX_FAULT_LIMIT command sets a maximum time, in milliseconds, for the output to cross the undervoltage fault limit threshold upon startup. It has 2 data bytes in 11 Bit Linear Format with only an exponent of -2 supported. The range is 0 to 31.75 mS, and the resolution is 0.25mS." & vbCrLf & vbCrLf)
                AppendRegularText(txtHelp, "Any attempt to set an exponent other than -2 or to set the rise time to more than 31.75 ms or to a negative value will be rejected and result in an invalid data CML fault.")

        End Select

        txtHelp.ReadOnly = True

    End Sub


    Private Sub btnRead_Click(sender As System.Object, e As System.EventArgs) Handles btnRead.Click
        Dim PMBusAddress As Byte
        Dim Mantissa, Exponent As String
        Dim temp As String
        Dim Ack() As Byte = New Byte(1) {}

        ' The stored address is doubled, which shifts it into the upper seven bits of the bus
        ' address byte.
        PMBusAddress = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2

        picRead.Image = Nothing
        picWrite.Image = Nothing

        Ack = pmbReadWord(PMBusAddress, &H62)

        ' Success is judged from the shared UsbError flag set by the read, not from the returned
        ' bytes.
        If UsbError = 0 Then
            picRead.Image = My.Resources.Ok
            temp = Byte2Bin(Ack(1)) & Byte2Bin(Ack(0))
            Mantissa = temp.Substring(5)            'LSBs
            Exponent = temp.Substring(0, 5)         'MSBs
            SetValue(nudTonMaxFaultLimit, Sbin2Sng(Mantissa) * 2 ^ Sbin2Sng(Exponent))

        Else
            picRead.Image = My.Resources.Close
        End If
    End Sub

    Private Sub btnWrite_Click(sender As System.Object, e As System.EventArgs) Handles btnWrite.Click
        Dim PMBusAddress As Byte
        Dim HighByte, LowByte As Byte
        Dim Exp As Integer
        Dim ValueToWrite As Integer

        PMBusAddress = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2

        picRead.Image = Nothing
        picWrite.Image = Nothing

        ' Each family branch replaces this conversion; for any other family both bytes stay zero
        ' and a zero word is written.
        ValueToWrite = CInt(Me.nudTonMaxFaultLimit.Value)
        Select Case Device(SelectedDeviceIndex).Family
            Case "Manhattan"
                Exp = 0
                ValueToWrite = Me.nudTonMaxFaultLimit.Value
                LowByte = ValueToWrite Mod 256
                HighByte = ValueToWrite \ 256

            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                Exp = -2
                ' Dividing by the 0.25 ms step gives the mantissa; for example, 12.5 ms becomes
                ' 50.
                ValueToWrite = Nudtonmaxfaultlimit.Value / 0.25
                LowByte = ValueToWrite Mod 256
                HighByte = ValueToWrite \ 256
                ' Adding 0xF0 sets the top five bits to 11110, which is -2 in two's complement;
                ' the mantissa stays below 128, so it never reaches these bits.
                HighByte = Bin2Byte("11110000") + HighByte

        End Select


        ' A zero return from the write is treated as success.
        If pmbWriteWord(PMBusAddress, &H62, LowByte, HighByte) = 0 Then
            picWrite.Image = My.Resources.Ok
        Else
            picWrite.Image = My.Resources.Close
        End If

    End Sub

    Private Sub nudVout_LostFocus1(sender As Object, e As System.EventArgs) Handles nudTonMaxFaultLimit.LostFocus
        ' If the user clears the typed text, losing focus resets the box to zero.
        If nudTonMaxFaultLimit.Controls.Item(1).Text = "" Then
            SetValue(nudTonMaxFaultLimit, 0)
        End If


    End Sub
End Class
