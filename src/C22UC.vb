''' <summary>
''' A user control that shows the signed 16-bit VOUT_TRIM value as a voltage and lets the user edit
''' it. The UpdateUC setter decodes raw bytes and picks the scaling exponent by device family,
''' taking it either from the cached VOUT_MODE byte or as a fixed -8. It stores that exponent in a
''' shared field and fills the numeric box. The read and write buttons reuse that exponent to
''' convert PMBus command 34 words to and from volts, so UpdateUC should run before either button is
''' used. CustomizeUC sets the help text and limits for each family.
''' </summary>
Public Class C22UC

    ''' <summary>
    ''' Starts at 0 and keeps its last value for any family not listed in the setter's Select Case.
    ''' </summary>
    Private exponent As Single
    'This property represents an input to the user control
    Public WriteOnly Property UpdateUC() As Byte()
        Set(ByVal lBYTE() As Byte)

            'This takes the two's complement trim setting and
            'puts it into the numericupdown that you see on the screen

            Dim CmdIndex As Integer
            Dim BinPart As String
            Dim DispTrim As Integer = 0
            Dim TrimVoltage As Double
            Dim J As Integer

            ' The bytes are little-endian, so byte J has weight 256^J. For example, {&H00, &HFF}
            ' gives 65280.
            For J = 0 To lBYTE.Length - 1
                DispTrim = CInt(DispTrim + lBYTE(J) * 256 ^ J)
            Next

            ' Reads the sum as 16-bit two's complement, so 65280 becomes -256. With an exponent of
            ' -8 that is -1.0 V.
            If (DispTrim >= 32768) Then
                DispTrim = DispTrim - 65536
            End If

            Select Case Device(SelectedDeviceIndex).Family
                Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "Rangeley"
                    CmdIndex = CommandName2Index(SelectedDeviceIndex, SelectedLoopIndex, "VOUT_MODE")
                    BinPart = Byte2Bin(Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusReadBuffer(CmdIndex, 1))
                    ' Drops the first three characters of the binary string, leaving the exponent
                    ' field of the cached VOUT_MODE byte.
                    BinPart = BinPart.Substring(3)
                    exponent = Sbin2Sng(BinPart)
                Case "SugarloafR0", "SugarloafR1"
                    CmdIndex = CommandName2Index(SelectedDeviceIndex, SelectedLoopIndex, "VOUT_MODE")
                    BinPart = Byte2Bin(Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusReadBuffer(CmdIndex, 1))
                    BinPart = BinPart.Substring(3)
                    exponent = Sbin2Sng(BinPart)

                    ' The Sugarloaf help text is built here instead of in CustomizeUC because it
                    ' quotes the actual resolution, which needs the exponent. For -8 the text
                    ' reads "3.9 mV".
                    txtHelp.Clear()
                    AppendRegularText(txtHelp, "The VOUT_TRIM command is a 2’s compliment number used to trim the commanded output voltage by adding an offset. It is most often used by the end user to trim the output voltage at the time of assembly. This might be done, for example, to adjust the voltage at the pins of a critical IC to optimize its performance. VOUT_TRIM is applied to VOUT_COMMAND, VOUT_MARGIN_HIGH and VOUT_MARGIN_LOW." & vbNewLine & vbNewLine)
                    AppendRegularText(txtHelp, "The resolution for VOUT_TRIM is determined by VOUT_MODE. VOUT_MODE = " & exponent & " (" & Format((2 ^ exponent) * 1000, "#.# mV") & ")" & vbNewLine & vbNewLine)
                    AppendRegularText(txtHelp, "The output voltage will slew the specified difference at the VOUT_TRANSITION_RATE rate.")

                Case "Manhattan"
                    exponent = -8
            End Select

            ' The volts are the mantissa times 2^exponent. For example, -256 * 2^-8 = -1.0.
            TrimVoltage = DispTrim * (2 ^ exponent)
            ' Recomputed on every update because it depends on the exponent. For -8 it is 32767 /
            ' 256 = 127.996.
            nudVoutTrim.Maximum = (32767 * (2 ^ exponent))

            ' The value is clamped only at the top, and Minimum is not set here.
            If TrimVoltage > nudVoutTrim.Maximum Then
                SetValue(nudVoutTrim, nudVoutTrim.Maximum)
            Else
                SetValue(nudVoutTrim, TrimVoltage)
            End If

            ' Clears both status icons, because the value shown came from the cached buffer rather
            ' than from a bus transaction.
            picRead.Image = Nothing
            picWrite.Image = Nothing

        End Set
    End Property

    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click
        Dim lRdBYTE(1) As Byte
        Dim ldata As Single
        Dim HexAddr As Byte

        ' Shifts the 7-bit PMBus address left by one to form the 8-bit bus address.
        HexAddr = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2

        picRead.Image = Nothing
        picWrite.Image = Nothing

        ' Command code 34 is 0x22, the PMBus VOUT_TRIM command.
        lRdBYTE = pmbReadWord(HexAddr, 34)

        ' Success is judged by UsbError being zero. On failure the displayed value is left
        ' unchanged.
        If UsbError = 0 Then
            picRead.Image = My.Resources.Ok
            ' Byte 1 is the high byte, so the word is assembled the same way as in the setter and
            ' then sign-extended.
            ldata = lRdBYTE(1) * 256 + lRdBYTE(0)
            If (ldata >= 32768) Then
                ldata = ldata - 65536
            End If
            SetValue(nudVoutTrim, ldata * (2 ^ exponent))
        Else
            picRead.Image = My.Resources.Close
        End If

    End Sub

    Private Sub btnWrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWrite.Click
        Dim HexAddr As Byte
        HexAddr = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2

        picRead.Image = Nothing
        picWrite.Image = Nothing

        Dim lintMantissa As Integer
        Dim MantissaString As String
        Dim MSByte, LSByte As String

        ' Divides by the resolution and rounds with CInt. For example, 1.0 V with an exponent of
        ' -8 gives 256.
        lintMantissa = CInt(nudVoutTrim.Value / (2 ^ exponent))
        MantissaString = Int2Bin(lintMantissa, 16)
        ' The first eight characters of the 16-character string are the high byte and the last
        ' eight are the low byte. The call sends the low byte first.
        LSByte = MantissaString.Substring(8, 8)
        MSByte = MantissaString.Substring(0, 8)

        Dim Result As Integer
        Result = pmbWriteWord(HexAddr, 34, Bin2Int(LSByte, False), Bin2Int(MSByte, False))

        ' A return of 0 from pmbWriteWord counts as success.
        If Result = 0 Then
            picWrite.Image = My.Resources.Ok
        Else
            picWrite.Image = My.Resources.Close
        End If

    End Sub

    ''' <summary>
    ''' Clears the help box and fills it for the selected family. For the Manhattan family it also
    ''' sets the lower limit of the numeric box.
    ''' </summary>
    Public Sub CustomizeUC()

        txtHelp.Clear()

        Select Case Device(SelectedDeviceIndex).Family
            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "Rangeley"
                AppendRegularText(txtHelp, "The VOUT_TRIM command is a 2’s compliment number used to trim the commanded output voltage by adding an offset. It is most often used by the end user to trim the output voltage at the time of assembly. This might be done, for example, to adjust the voltage at the pins of a critical IC to optimize its performance. VOUT_TRIM is applied to VOUT_COMMAND, VOUT_MARGIN_HIGH and VOUT_MARGIN_LOW." & vbNewLine & vbNewLine)
                AppendRegularText(txtHelp, "The resolution for VOUT_TRIM is determined by VOUT_MODE. With VOUT_MODE set to -8, the resolution is +/- 3.91mV / LSB. For VOUT_MODE = -9, the resolution is +/- 1.95mV / LSB. For a VOUT_MODE of -12 the resolution is +/- 0.24mV / LSB." & vbNewLine & vbNewLine)
                AppendRegularText(txtHelp, "The output voltage will slew the specified difference at the VOUT_TRANSITION_RATE rate.")
            ' Left empty here because the UpdateUC setter writes this help once the exponent is
            ' known.
            Case "SugarloafR0", "SugarloafR1"

            Case "Manhattan"
                ' -128 equals -32768 * 2^-8, the most negative trim at the implied exponent of -8.
                nudVoutTrim.Minimum = -128
                AppendRegularText(txtHelp, "The VOUT_TRIM command is used to apply a fixed offset voltage (positive or negative) to the output voltage command value. It is most typically used by the end user to trim the output voltage at the time the device is assembled into the end user’s system. This might be done, for example, to adjust the voltage at the pins of a critical IC to optimize its performance.  " & vbNewLine & vbNewLine)
                AppendRegularText(txtHelp, "The exponent is implied to be -8." & vbNewLine)
                AppendRegularText(txtHelp, "The VOUT_TRIM has two data bytes formatted as a two’s complement binary integer. " & vbNewLine)
                AppendRegularText(txtHelp, "The default value is 0000h. The range is -128 V to 127 V.")
        End Select
        'This property makes the txtHelp readonly and changes the color to be easier to read :)
        txtHelp.ReadOnly = True
    End Sub

End Class
