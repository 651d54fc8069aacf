''' <summary>
''' Shows an input voltage read over PMBus, either by reading the device when the button is clicked
''' or by decoding bytes handed to UpdateUC. Both paths join the two bytes high byte first into a
''' bit string. They take its top five characters as the exponent and the rest as the mantissa, then
''' show mantissa times two to the exponent.
''' </summary>
Public Class C88UC

    Public WriteOnly Property UpdateUC() As Byte()
        Set(ByVal Value As Byte())

            Dim Ymant, Yexp As String
            Dim Y As String
            Dim Vin As Double

            ' Value(1) is the high byte and goes first, so Value needs at least two elements.
            Y = Byte2Bin(Value(1)) + Byte2Bin(Value(0))

            Ymant = Y.Substring(5)
            Yexp = Y.Substring(0, 5)

            ' If Sbin2Sng gives 64 for the mantissa and -5 for the exponent, Vin is 64 * 2^-5 =
            ' 2.000.
            Vin = Sbin2Sng(Ymant) * (2 ^ (Sbin2Sng(Yexp)))
            lblVout.Text = Format(Vin, "#0.000") + " V"
            picRead.Image = Nothing

        End Set
    End Property

    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click
        Dim tempValue(1) As Byte
        Dim address As Byte = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(GlobalVariables.SelectedLoopIndex).PMBusAddress * 2

        Dim Ymant, Yexp As String
        Dim Y As String
        Dim Vin As Double

        picRead.Image = Nothing


        ' 136 (0x88) is the READ_VIN code named in the help text.
        tempValue = pmbReadWord(address, 136)

        ' On a failed read, the label keeps its previous reading.
        If UsbError = 0 Then
            picRead.Image = My.Resources.Ok


            Y = Byte2Bin(tempValue(1)) + Byte2Bin(tempValue(0))

            Ymant = Y.Substring(5)
            Yexp = Y.Substring(0, 5)

            Vin = Sbin2Sng(Ymant) * (2 ^ (Sbin2Sng(Yexp)))
            lblVout.Text = Format(Vin, "#0.000") + " V"
        Else
            picRead.Image = My.Resources.Close
        End If

    End Sub

    Private Sub C88UC_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        txtHelp.Clear()

        AppendRegularText(txtHelp, "The READ_VIN command returns the input voltage in volts, with a resolution of 1/32V. The two data bytes are formatted in the 11 Bit Linear Data format. ")

        txtHelp.ReadOnly = True

    End Sub
End Class
