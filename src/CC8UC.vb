' Shows a peak temperature decoded from a two-byte word, which either arrives through UpdateUC or
' is read with command &HC8 when Read is clicked. It uses the same bit split and scaling as CC7UC,
' except that the right 11 bits go through Bin2Int with True rather than False.
Imports BelbeTia.UtilityModule
Imports BelbeTia.UsbCommandModule
Imports BelbeTia.GlobalVariables
Imports BelbeTia.DeviceModule

Public Class CC8UC

    'Returns the maximum temperature in Celsius. Value is cleared after reading.
    '
    'Range: -256C to 255C, Resolution: 1C

    Public Sub New()
        InitializeComponent()
    End Sub

    Public WriteOnly Property UpdateUC() As Byte()

        Set(ByVal value As Byte())
            Dim HighByte As String = Byte2Bin(value(1))
            Dim LowByte As String = Byte2Bin(value(0))

            Dim data As String = HighByte & LowByte
            Dim Exponent As String = data.Substring(5) 'Right 11 bits.
            Dim Mantissa As String = data.Substring(0, 5) 'Left 5 bits.

            ' With {&H14, &H08}, the left 5 bits 00001 give 1 and the right 11 bits give 20, so 20
            ' * 2 ^ 1 = 40 degrees.
            SetValue(nudTempPeak, Bin2Int(Exponent, True) * 2 ^ Bin2Int(Mantissa, True))

            picRead.Image = Nothing

        End Set

    End Property

    Private Sub btnRead_Click(sender As Object, e As EventArgs) Handles btnRead.Click

        Dim data(1) As Byte

        ' Doubling shifts the stored bus address left one bit for pmbReadWord.
        Dim address As Byte = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2

        picRead.Image = Nothing

        data = pmbReadWord(address, &HC8S)

        ' On failure only the Close icon changes, and nudTempPeak keeps its earlier value.
        If UsbError = ResultCode.SUCCESS Then

            Dim HighByte As String = Byte2Bin(data(1))
            Dim LowByte As String = Byte2Bin(data(0))

            Dim value As String = HighByte & LowByte
            Dim Exponent As String = value.Substring(5) 'Right 11 bits.
            Dim Mantissa As String = value.Substring(0, 5) 'Left 5 bits.

            SetValue(nudTempPeak, Bin2Int(Exponent, True) * 2 ^ Bin2Int(Mantissa, True))

            ' Ok is shown only after the decoded value has been written.
            picRead.Image = My.Resources.Ok

        Else

            picRead.Image = My.Resources.Close

        End If

    End Sub

    Public Sub CustomizeUC()

        txtHelp.Clear()

        'Customize UC depending on the type of device.
        Select Case Device(SelectedDeviceIndex).Family

            ' All seven families share one help text; any other family leaves the box empty.
            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "Rangeley", "SugarloafR0", "SugarloafR1"
                'Update help description.
                AppendRegularText(txtHelp, "Returns the maximum temperature in Celsius. Value is cleared after reading." & vbNewLine & vbNewLine)
                AppendRegularText(txtHelp, "Range: -256C to 255C, Resolution: 1C" & vbNewLine)

        End Select

        txtHelp.ReadOnly = True

    End Sub

End Class
