''' <summary>
''' User control that shows the peak input voltage from PMBus command C5h, taken either from a word
''' pushed in through UpdateUC or from a live read on the Read button. Both paths split the 16-bit
''' word into an exponent field and a mantissa and display mantissa × 2^exponent. CustomizeUC fills
''' the help text for the listed device families, and the status picture shows whether the last read
''' succeeded.
''' </summary>
Public Class CC5UC
    Dim exponent As Single

    Sub New()
        InitializeComponent()
    End Sub

    WriteOnly Property UpdateUC() As Byte()
        Set(ByVal value As Byte())
            ' The high byte's bits come first, so the leading five characters form the exponent
            ' field and the rest the mantissa; for example, an exponent decoding to 2 with
            ' mantissa 3 displays 12.
            Dim Str1 As String = Byte2Bin(value(1)) & Byte2Bin(value(0))
            Dim mantissa As String = Str1.Substring(5)
            Dim exponent As String = Str1.Substring(0, 5)
            nudVinPeak.SetValue(Bin2Int(mantissa, False) * (2 ^ Bin2Int(exponent, True)))
            ' The read status icon is cleared, since this value did not come from the button's
            ' read.
            picRead.Image = Nothing
        End Set
    End Property

    Private Sub btnRead_Click(sender As System.Object, e As System.EventArgs) Handles btnRead.Click
        Dim PMbusReply(1) As Byte
        Dim DeviceAddress As Byte

        ' Doubling the stored address shifts it into the upper seven bits of the bus address byte.
        DeviceAddress = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2
        picRead.Image = Nothing
        PMbusReply = pmbReadWord(DeviceAddress, &HC5)
        If UsbError = 0 Then
            picRead.Image = My.Resources.Ok
            Dim Str1 As String = Byte2Bin(PMbusReply(1)) & Byte2Bin(PMbusReply(0))
            Dim mantissa As String = Str1.Substring(5)
            Dim exponent As String = Str1.Substring(0, 5)
            nudVinPeak.SetValue(Bin2Int(mantissa, False) * (2 ^ Bin2Int(exponent, True)))
        Else
            picRead.Image = My.Resources.Close
        End If
    End Sub

    Sub CustomizeUC()
        txtHelp.Clear()

        Select Case Device(SelectedDeviceIndex).Family
            Case "Saddleback", "SaddlebackR1", "Evsanor", "EvsanorR1", "Rangeley", "SugarloafR0", "SugarloafR1"
                AppendRegularText(txtHelp, "Returns the maximum input voltage in volts. Value is cleared after reading. The range is 0 to 31.96875V. Resolution is 31.25mV.")
            Case Else
        End Select

        txtHelp.ReadOnly = True
    End Sub

    Private Sub nudVout_LostFocus1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudVinPeak.LostFocus
        ' Item(1) is taken as the control's text part; a blank entry is replaced by 0 when focus
        ' leaves.
        If nudVinPeak.Controls.Item(1).Text = "" Then
            nudVinPeak.SetValue(0.0!)
        End If
    End Sub
End Class
