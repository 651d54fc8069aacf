''' <summary>
''' Reads and writes the PMBus TON_DELAY word for the selected device and loop, and shows it in
''' nudTonDelay in milliseconds. UpdateUC decodes a word passed in from outside, and btnRead decodes
''' a word read from the device. Both compute the low 11 bits times 2 to the power of the top 5
''' bits. btnWrite encodes the control's value according to the device family. CustomizeUC sets the
''' range and step for each family, so it limits which values btnWrite has to encode. picRead and
''' picWrite show the result of the last transfer and are cleared at the start of each action.
''' </summary>
Public Class C60UC


    Public WriteOnly Property UpdateUC() As Byte()
        Set(value As Byte())
            Dim sBin, sExp, sVal As String
            ' The word is stored low byte first, so value(1) is put first to get the most
            ' significant bit on the left.
            sBin = Byte2Bin(value(1)) & Byte2Bin(value(0))
            ' Despite the names, sExp holds the low 11 bits and sVal holds the top 5 bits, and
            ' both are converted by Sbin2Sng.
            sExp = sBin.Substring(5)
            sVal = sBin.Substring(0, 5)
            SetValue(nudTonDelay, Sbin2Sng(sExp) * (2 ^ Sbin2Sng(sVal)))
            ' The value was pushed in rather than read by a button, so the old status icons are
            ' cleared.
            picRead.Image = Nothing
            picWrite.Image = Nothing
        End Set
    End Property

    Private Sub btnRead_Click(sender As Object, e As EventArgs) Handles btnRead.Click

        'definisco la dimensione del buffer dati in ricezione e in trasmissione
        Dim inBuffer(1), cmd As Byte
        cmd = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2 'porto l'indirizzo a 8 bit right aligned

        picRead.Image = Nothing
        picWrite.Image = Nothing

        inBuffer = pmbReadWord(cmd, DIRECT_COMMANDS.TON_DELAY)
        ' UsbError is the status left by pmbReadWord, and zero means the word was received.
        If UsbError = 0 Then
            picRead.Image = My.Resources.Ok
            Dim xSign As String, xVal As String
            Dim xBin As String
            xBin = Byte2Bin(inBuffer(1)) & Byte2Bin(inBuffer(0))
            xSign = xBin.Substring(5)
            xVal = xBin.Substring(0, 5)
            SetValue(nudTonDelay, Sbin2Sng(xSign) * (2 ^ Sbin2Sng(xVal)))
        Else
            picRead.Image = My.Resources.Close
        End If
    End Sub

    Private Sub btnWrite_Click(sender As Object, e As EventArgs) Handles btnWrite.Click

        'definisco la dimensione del buffer dati in trasmissione
        Dim cmd, outBufferLsb, outBufferMsb As Byte
        Dim tonDelayBits As Integer
        Dim tonDelaybyte As Integer
        ' The 7-bit PMBus address is shifted left one bit to make the 8-bit address byte.
        cmd = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2

        picRead.Image = Nothing
        picWrite.Image = Nothing


        'exponent
        Dim exp As Integer
        tonDelayBits = Convert.ToInt32(nudTonDelay.Value)
        ' For families not listed here both bytes keep their default of zero, so a zero word is
        ' written.
        Select Case Device(SelectedDeviceIndex).Family

            Case "Manhattan"
                exp = 0
                ' The value is in whole milliseconds with the top bits left at zero; for example,
                ' 100 gives LSB 100 and MSB 0.
                tonDelayBits = Convert.ToInt32(Math.Round(nudTonDelay.Value))
                outBufferLsb = tonDelayBits Mod 256
                outBufferMsb = tonDelayBits \ 256

            Case "Evsanor", "EvsanorR1", "SugarloafR0", "SugarloafR1", "Saddleback", "SaddlebackR1", "Rangeley"
                exp = -1
                ' The value is counted in half-millisecond steps, and assigning the Double to an
                ' Integer rounds it; for example, 63.5 ms gives 127, so LSB is 127 and MSB is 248.
                tonDelaybyte = Convert.ToDouble(nudTonDelay.Value) / 0.5
                outBufferLsb = tonDelaybyte Mod 256
                ' Setting the top five bits to 11111 encodes the exponent -1 in two's complement.
                ' The count's high bits go into the three low bits; for example, 127.5 ms gives
                ' 255, so LSB is 255 and MSB is 248.
                outBufferMsb = Bin2Byte("11111000") + CByte(tonDelaybyte \ 256)


        End Select
        ' pmbWriteWord returns zero on success.
        If pmbWriteWord(cmd, DIRECT_COMMANDS.TON_DELAY, outBufferLsb, outBufferMsb) = 0 Then
            picWrite.Image = My.Resources.Ok
        Else
            picWrite.Image = My.Resources.Close
        End If

    End Sub


    Public Sub CustomizeUC()
        txtHelp.Clear()
        ' These maximums keep the counts within btnWrite's encoding: up to 127 ms for exponent 0,
        ' and up to 127 or 255 half-millisecond steps for exponent -1. Unlisted families keep
        ' their earlier settings and get empty help.
        Select Case Device(SelectedDeviceIndex).Family
            Case "Manhattan"

                nudTonDelay.Maximum = 127
                nudTonDelay.Increment = 1
                nudTonDelay.DecimalPlaces = 0

                AppendRegularText(txtHelp, "The TON_DELAY sets the time, in milliseconds, from when a start condition is received(as programmed by the ON_OFF_CONFIG command) until the output voltage starts to rise." & vbCrLf)
                AppendRegularText(txtHelp, "It has 2 data bytes in Linear Format as shown below. Manhattan supports a resolution of 1 ms, implying an exponent of 0. The maximum supported value is 127 ms." & vbCrLf)
                AppendRegularText(txtHelp, "Any attempt to set an exponent other than 0 or to set the delay more than 127 ms or to a negative value will be rejected and result in an invalid data CML fault.")


            Case "Evsanor", "EvsanorR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                nudTonDelay.Maximum = 63.5
                nudTonDelay.Increment = 0.5
                nudTonDelay.DecimalPlaces = 1

                AppendRegularText(txtHelp, "The TON_DELAY sets the delay, in milliseconds, from when a startup condition is received until the output voltage starts to rise. " &
                                  "It has 2 data bytes in Linear Format with only an exponent of -1 supported. " &
                                  "The range is 0 to 63.5 mS, and the resolution is 0.5mS." & vbCrLf & vbCrLf)
                AppendRegularText(txtHelp, "Any attempt to set an exponent other than -1 or to set the delay more than 63.5 ms or to a negative value will be rejected and result in an invalid data CML fault.")

            Case "Saddleback", "SaddlebackR1"
                nudTonDelay.Maximum = 127.5
                nudTonDelay.Increment = 0.5
                nudTonDelay.DecimalPlaces = 1
                AppendRegularText(txtHelp, "The TON_DELAY sets the delay, in milliseconds, from when a startup condition is received until the output voltage starts to rise. " &
                                  "It has 2 data bytes in Linear Format with only an exponent of -1 supported. " &
                                  "The range is 0 to 127.5 mS, and the resolution is 0.5mS." & vbCrLf & vbCrLf)
                AppendRegularText(txtHelp, "Any attempt to set an exponent other than -1 or to set the delay more than 127.5 ms or to a negative value will be rejected and result in an invalid data CML fault.")

        End Select
        txtHelp.ReadOnly = True
    End Sub


    Private Sub nudVout_LostFocus1(sender As Object, e As EventArgs) Handles nudTonDelay.LostFocus
        ' If the user has cleared the typed text, the control is set back to 0 when it loses
        ' focus.
        If nudTonDelay.Controls(1).Text = "" Then SetValue(nudTonDelay, 0)
    End Sub

End Class
