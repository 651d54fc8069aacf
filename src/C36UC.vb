''' <summary>
''' Reads and writes the two-byte PMBus word at command code 0x36 for the selected device and loop,
''' and shows it as volts in nudVinOff. A read, whether from btnRead or pushed in through UpdateUC,
''' decodes the word in linear form as an eleven-bit part times two to a five-bit power. btnWrite
''' encodes the control's value using a fixed exponent chosen by device family. CustomizeUC sets the
''' control's limits and step to match that exponent and fills the help text, so it should run
''' before the user edits a value. The Ok or Close images show the outcome of the last transfer, and
''' every action clears them first.
''' </summary>
Public Class C36UC

    Public WriteOnly Property UpdateUC() As Byte()
        Set(ByVal value As Byte())
            ' The word arrives low byte first, so the upper byte's bits lead the string; the first
            ' five characters go to MantissaBin and the last eleven to ExponentBin.
            Dim Binary As String = Byte2Bin(value(1)) + Byte2Bin(value(0))
            Dim ExponentBin As String = Binary.Substring(5)
            Dim MantissaBin As String = Binary.Substring(0, 5)
            ' For example, an upper byte of 0xF8 and a lower byte of 0x19 give 25 × 2^-1 = 12.5 V,
            ' provided Sbin2Sng reads 11111 as -1, as btnWrite's exponent bytes assume.
            SetValue(Me.nudVinOff, Sbin2Sng(ExponentBin) * 2 ^ Sbin2Sng(MantissaBin))
            ' Both status images are cleared because this value was pushed in rather than fetched
            ' by a button.
            picRead.Image = Nothing
            picWrite.Image = Nothing
        End Set
    End Property
    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click
        Dim Data(1) As Byte
        ' The device's PMBusAddress is doubled into the byte form passed to pmbReadWord and
        ' pmbWriteWord.
        Dim SA As Byte = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2
        picRead.Image = Nothing
        picWrite.Image = Nothing
        Data = pmbReadWord(SA, &H36)
        ' A UsbError of 0 counts as a good read; on failure the control keeps its previous value.
        If UsbError = 0 Then
            picRead.Image = My.Resources.Ok
            Dim Binary As String = Byte2Bin(Data(1)) + Byte2Bin(Data(0))
            Dim ExponentBin As String = Binary.Substring(5)
            Dim MantissaBin As String = Binary.Substring(0, 5)
            SetValue(Me.nudVinOff, Sbin2Sng(ExponentBin) * 2 ^ Sbin2Sng(MantissaBin))
        Else
            picRead.Image = My.Resources.Close
        End If
    End Sub
    Private Sub btnWrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWrite.Click
        Dim SA As Byte
        Dim Exponent As Single
        Dim Mantissa As Single
        Dim LowerByte As Byte
        Dim UpperByte As Byte
        Dim WriteSuccess As Integer
        SA = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2
        picRead.Image = Nothing
        picWrite.Image = Nothing
        Select Case Device(SelectedDeviceIndex).Family
            Case "Manhattan"
                Exponent = -1
                ' Dividing by 2^-1 doubles the volts, so 12.5 V gives 25; Math.Round snaps entries
                ' that fall off the 0.5 V grid.
                Mantissa = Math.Round(nudVinOff.Value / (2 ^ Exponent))
                ' A negative mantissa is sent as an 11-bit two's complement value.
                If Mantissa < 0 Then Mantissa += 2048
                LowerByte = Mantissa Mod 256
                ' 11111000 (248) puts exponent -1 in the top five bits, and the mantissa's upper
                ' three bits are added below it; 25 gives bytes 25 and 248.
                UpperByte = Bin2Byte("11111000") + CByte(Mantissa \ 2 ^ 8)
            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                Exponent = -2
                Mantissa = Math.Round(nudVinOff.Value / (2 ^ Exponent))
                If Mantissa < 0 Then Mantissa += 2048
                LowerByte = Mantissa Mod 256
                ' 11110000 (240) carries exponent -2; 15.75 V gives a mantissa of 63, so the bytes
                ' are 63 and 240.
                UpperByte = Bin2Byte("11110000") + CByte(Mantissa \ 2 ^ 8)
        End Select
        ' The low byte is passed first; a return of 0 counts as a good write.
        WriteSuccess = pmbWriteWord(SA, &H36, LowerByte, UpperByte)
        If WriteSuccess = 0 Then
            picWrite.Image = My.Resources.Ok
        Else
            picWrite.Image = My.Resources.Close
        End If
    End Sub
    Public Sub CustomizeUC()
        ' The help box is cleared first so repeated calls do not stack text.
        txtHelp.Clear()
        Select Case Device(SelectedDeviceIndex).Family
            Case "Manhattan"
                ' The step matches btnWrite's exponent of -1, so every stepped value maps exactly
                ' to a mantissa; 33 V is mantissa 66.
                nudVinOff.Maximum = 33.0
                nudVinOff.Increment = 0.5
                nudVinOff.DecimalPlaces = 1
                AppendRegularText(Me.txtHelp, "The VIN_OFF command sets the value of the input voltage PVin, in volts, " _
                    + "at which the device is enabled to start power conversion. This command has two data bytes " _
                    + "formatted in the Linear Data format. Manhattan supports a resolution of 0.5V for this command, implying that the " _
                    + "data word must have an exponent of -1." + vbCrLf + vbCrLf)
                AppendRegularText(Me.txtHelp, "Thresholds from 0 V to 33 V are supported with 0.5V resolution. " _
                                    + "Any values higher than 33V will be rejected and result in an invalid data CML fault. " _
                                    + "Any attempt to set an exponent other than -1 or to set a negative threshold will be " _
                                    + "rejected and result in an invalid data CML fault.")
            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                ' At a 0.25 V step, the 15.75 V limit is mantissa 63.
                nudVinOff.Maximum = 15.75
                nudVinOff.Increment = 0.25
                AppendRegularText(Me.txtHelp, "The VIN_ON command sets the value of the input voltage Vin, in volts, " _
                    + "at which the device is enabled to start power conversion. This command has two data bytes " _
                    + "formatted in the 11 Bit Linear Data format." + vbCrLf + vbCrLf)
                AppendRegularText(Me.txtHelp, "Thresholds from 0V to 15.75V are supported with 0.25V resolution (a -2 exponent). Any " _
                    + "values higher than 31.75V will be rejected and result in an Invalid Data CML fault." + vbCrLf + vbCrLf)
        End Select
        txtHelp.ReadOnly = True
    End Sub

    Private Sub nudVout_LostFocus1(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudVinOff.LostFocus
        ' Controls(1) is the NumericUpDown's text-entry child; an emptied entry is reset to 0 so
        ' the shown text and the held value agree.
        If nudVinOff.Controls(1).Text = "" Then
            SetValue(Me.nudVinOff, 0)
        End If
    End Sub

End Class
