''' <summary>
''' User control for PMBus command C9h, which reads the minimum input voltage. It shows the value in
''' nudVinValley and the read result as an icon in picRead. The 16-bit reply is decoded as an 11-bit
''' mantissa times two raised to a 5-bit exponent. The decode runs both when a caller pushes bytes
''' through UpdateUC and when btnRead fetches the word from the device. CustomizeUC fills the help
''' text only for the listed device families.
''' </summary>
Public Class CC9UC

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    Public WriteOnly Property UpdateUC() As Byte()
        Set(ByVal value As Byte())
            ' The high byte comes first, so the 16-character string holds bits 15 to 0. For
            ' example, high 11111000 and low 00100000 give exponent 11111 and mantissa
            ' 00000100000.
            Dim sTemp As String = byte2bin(value(1)) + byte2bin(value(0))
            Dim sMantissa As String = sTemp.Substring(5)
            Dim sExponent As String = sTemp.Substring(0, 5)

            SetValue(nudVinValley, bin2int(sMantissa, False) * (2 ^ bin2int(sExponent, True)))

            picRead.Image = Nothing
        End Set
    End Property

    Private Sub btnRead_Click(sender As Object, e As EventArgs) Handles btnRead.Click
        Dim Data(1) As Byte
        ' The loop's PMBus address is doubled to form the address byte. CByte throws
        ' OverflowException if the address is above 127.
        Dim RegisterAddress As Byte = CByte(Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2)

        picRead.Image = Nothing

        Data = pmbReadWord(RegisterAddress, &HC9S)
        ' UsbError is checked only after pmbReadWord returns. The Data bytes are decoded only when
        ' it is zero.
        If UsbError = 0 Then
            picRead.Image = My.Resources.Ok

            Dim sTemp As String = byte2bin(Data(1)) + byte2bin(Data(0))
            Dim sMantissa As String = sTemp.Substring(5)
            Dim sExponent As String = sTemp.Substring(0, 5)

            SetValue(nudVinValley, bin2int(sMantissa, False) * (2 ^ bin2int(sExponent, True)))

            picRead.Image = My.Resources.Ok
        Else
            picRead.Image = My.Resources.Close
        End If
    End Sub

    Public Sub CustomizeUC()
        txtHelp.Clear()

        ' Families outside this list get an empty help box that is still set read-only.
        Select Case Device(SelectedDeviceIndex).Family
            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                AppendRegularText(txtHelp, "Returns the minimum input voltage in Volts. Value is cleared after reading." + ControlChars.CrLf + ControlChars.CrLf)
                AppendRegularText(txtHelp, "Range: 0 to 31V. Resolution: 31.25mV" + ControlChars.CrLf)
        End Select

        txtHelp.ReadOnly = True
    End Sub
End Class
