' Reads PMBus command D7h from the selected device and loop, splits the word into a 5-bit exponent
' and an 11-bit mantissa, and shows mantissa times two to the exponent in lblVout. UpdateUC
' decodes a word supplied by other code the same way, while btnRead fetches the word itself and
' shows a pass or fail icon.
Option Explicit On
Option Strict On

Public Class CD7UC

    Public WriteOnly Property UpdateUC() As Byte()
        Set(ByVal value As Byte())
            ' Low Byte is sent out first then High Byte
            Dim BinString As String = Byte2Bin(value(1)) & Byte2Bin(value(0))

            '(Mantissa - Eleven Bit) - Lower 11
            Dim Mantissa As String = BinString.Substring(5)
            '(Exponent - Five Bit) - Upper 5
            Dim Exponent As String = BinString.Substring(0, 5)

            Dim Text = (Sbin2Sng(Mantissa) * Math.Pow(2, Sbin2Sng(Exponent)))
            lblVout.Text = Format(Text, "#0.000")

            ' Clears any icon left by an earlier button read, since pushed data carries no read
            ' status.
            picRead.Image = Nothing


        End Set
    End Property

    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click
        Dim pmBusAddress_7bit As Byte
        Dim data_buffA(1) As Byte

        ' The stored PMBusAddress is doubled before it is passed as the address byte.
        pmBusAddress_7bit = CByte(Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2)

        picRead.Image = Nothing

        data_buffA = pmbReadWord(pmBusAddress_7bit, &HD7)

        ' On a nonzero UsbError the label keeps its previous value.
        If UsbError = 0 Then
            picRead.Image = My.Resources.Ok
            ' Low Byte is sent out first then High Byte
            Dim BinString As String = Byte2Bin(data_buffA(1)) & Byte2Bin(data_buffA(0))

            '(Mantissa - Eleven Bit) - Lower 11
            Dim Mantissa As String = BinString.Substring(5)
            '(Exponent - Five Bit) - Upper 5
            Dim Exponent As String = BinString.Substring(0, 5)

            Dim Text = (Sbin2Sng(Mantissa) * Math.Pow(2, Sbin2Sng(Exponent)))
            lblVout.Text = Format(Text, "#0.000")

        Else
            picRead.Image = My.Resources.Close
        End If
    End Sub

    Private Sub CD7UC_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtHelp.Clear()

        AppendRegularText(Me.txtHelp, "This Read Word command returns the efficiency as a whole number (0.000 – 1.000). " & _
                       "This value is calculated using the input voltage, input current, output voltage, and output current. " & _
                       "As a result, the value may not be accurate if the telemetry readings are not tuned correctly.")
        AppendRegularText(Me.txtHelp, "The data is 11-bit Linear with and exponent of -9.")

        txtHelp.ReadOnly = True

    End Sub


End Class
