' Shows a peak output current decoded from a two-byte word, which either arrives through UpdateUC
' or is read with command &HC7 from the selected device and loop when Read is clicked. Both paths
' split and scale the word the same way before setting nudIoutPeak, and CustomizeUC fills the help
' box according to the device family.
Imports BelbeTia.UtilityModule
Imports BelbeTia.UsbCommandModule
Imports BelbeTia.GlobalVariables
Imports BelbeTia.DeviceModule

Public Class CC7UC

    'Returns the maximum output current in Amperes. Value is cleared after reading.
    '
    'Loop1 Range: 0 to 255A or 511A, Resolution: 0.25A or 0.5A
    'Loop2 Range: 0 to 255A, Resolution: 0.25A

    Public Sub New()
        InitializeComponent()
    End Sub

    Public WriteOnly Property UpdateUC() As Byte()

        Set(ByVal value As Byte())
            Dim HighByte As String = Byte2Bin(value(1))
            Dim LowByte As String = Byte2Bin(value(0))

            ' value(1) is the high byte, so {&H14, &H08} gives 0000100000010100: the left 5 bits
            ' 00001 give 1 and the right 11 bits give 20, so 20 * 2 ^ 1 = 40.
            Dim data As String = HighByte & LowByte
            Dim Exponent As String = data.Substring(5) 'Right 11 bits.
            Dim Mantissa As String = data.Substring(0, 5) 'Left 5 bits.

            SetValue(nudIoutPeak, Bin2Int(Exponent, False) * 2 ^ Bin2Int(Mantissa, True))

            ' The status icon is cleared because this value did not come from a button read, so an
            ' earlier Ok or Close would be stale.
            picRead.Image = Nothing

        End Set

    End Property

    Private Sub btnRead_Click(sender As Object, e As EventArgs) Handles btnRead.Click

        Dim data(1) As Byte

        ' Doubling shifts the stored bus address left one bit for pmbReadWord.
        Dim address As Byte = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2

        picRead.Image = Nothing

        data = pmbReadWord(address, &HC7S)

        ' Success is judged from the shared UsbError code; on failure nudIoutPeak keeps its
        ' earlier value.
        If UsbError = ResultCode.SUCCESS Then

            picRead.Image = My.Resources.Ok

            Dim HighByte As String = Byte2Bin(data(1))
            Dim LowByte As String = Byte2Bin(data(0))

            Dim value As String = HighByte & LowByte
            Dim Exponent As String = value.Substring(5) 'Right 11 bits.
            Dim Mantissa As String = value.Substring(0, 5) 'Left 5 bits.

            SetValue(nudIoutPeak, Bin2Int(Exponent, False) * 2 ^ Bin2Int(Mantissa, True))

        Else

            picRead.Image = My.Resources.Close

        End If

    End Sub

    Public Sub CustomizeUC()

        txtHelp.Clear()

        'Customize UC depending on the type of device.
        Select Case Device(SelectedDeviceIndex).Family

            ' Any other family leaves the help box empty, though it is still made read-only.
            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "Rangeley"
                'Update help description.
                AppendRegularText(txtHelp, "Returns the maximum output current in Amperes. Value is cleared after reading." & vbNewLine & vbNewLine)
                AppendRegularText(txtHelp, "Loop1 Range: 0 to 255A or 511A, Resolution: 0.25A or 0.5A." & vbNewLine)
                AppendRegularText(txtHelp, "Loop2 Range: 0 to 255A, Resolution: 0.25A." & vbNewLine)

            Case "SugarloafR0", "SugarloafR1"
                'Update help description.
                AppendRegularText(txtHelp, "Returns the maximum output current in Amperes. Value is cleared after reading." & vbNewLine & vbNewLine)
                AppendRegularText(txtHelp, "Loop1 Range: 0 to 1023A, Resolution: 1A." & vbNewLine)
                AppendRegularText(txtHelp, "Loop2 Range: 0 to 511.5A, Resolution: 0.5A." & vbNewLine)

        End Select

        txtHelp.ReadOnly = True

    End Sub

End Class
