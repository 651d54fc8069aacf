''' <summary>
''' Shows a temperature decoded from a two-byte linear-format word, either pushed in through
''' UpdateUC or fetched from the selected device loop when btnRead is clicked. Both paths split the
''' word into a 5-bit exponent and the remaining mantissa bits, then show mantissa times two to the
''' exponent in lblVout. picRead shows the outcome of the read.
''' </summary>
Public Class C8DUC

    Public WriteOnly Property UpdateUC() As Byte()
        Set(ByVal value As Byte())
            Dim wordMSB, wordLSB, tword, expString, mantString As String
            Dim exponent, mantissa As Single

            ' The high byte comes first, so the bit string reads most significant bit first and
            ' the exponent takes its leading five characters.
            tword = Byte2Bin(value(1)) & Byte2Bin(value(0))
            wordLSB = tword.Substring(5)                'retrieve mantissa.
            wordMSB = tword.Substring(0, 5)                'retrieve exponent.
            mantString = wordLSB
            expString = wordMSB

            mantissa = Sbin2Sng(mantString)         'convert mantissa to single
            exponent = Sbin2Sng(expString)          'convert exponent to single

            ' For example, a mantissa of 50 and an exponent of -1 give 25, shown as "25°C"; the
            ' "##0" format drops any fraction.
            lblVout.Text = Format((mantissa * (2 ^ exponent)), "##0") & "°C"
            picRead.Image = Nothing

        End Set
    End Property


    Private Sub btnRead_Click(sender As Object, e As EventArgs) Handles btnRead.Click
        Dim returnedData(1) As Byte
        Dim address As Byte

        Dim wordMSB, wordLSB, tword, expString, mantString As String
        Dim exponent, mantissa As Single

        ' The PMBus address is doubled into the byte sent on the bus; CByte throws
        ' OverflowException if the doubled value exceeds 255.
        address = CByte(Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2)
        picRead.Image = Nothing
        returnedData = pmbReadWord(address, &H8D)
        If UsbError = 0 Then
            picRead.Image = My.Resources.Ok
            picRead.Image = My.Resources.Ok

            tword = Byte2Bin(returnedData(1)) & Byte2Bin(returnedData(0))
            wordLSB = tword.Substring(5)                'retrieve mantissa.
            wordMSB = tword.Substring(0, 5)                'retrieve exponent.
            mantString = wordLSB
            expString = wordMSB

            mantissa = Sbin2Sng(mantString)         'convert mantissa to single
            exponent = Sbin2Sng(expString)          'convert exponent to single

            lblVout.Text = Format((mantissa * (2 ^ exponent)), "##0") & "°C"
        Else                                            'error
            picRead.Image = My.Resources.Close
        End If

    End Sub

    Private Sub C8DUC_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        txtHelp.Clear()
        AppendRegularText(txtHelp, "The READ_TEMPERATURE_1 command returns the measured " & " temperature, in degrees C, with a resolution of 1 C. The two data bytes are formatted in the 11 Bit Linear Data format.")
        txtHelp.ReadOnly = True

    End Sub
End Class
