''' <summary>
''' Shows the minimum temperature from PMBus command &amp;HCC in nudTempValley, decoding the 16-bit
''' word the same way whether UpdateUC receives it or btnRead fetches it. picRead reports the last
''' read, and CustomizeUC fills and locks the help text for each device family.
''' </summary>
Public Class CCCUC
    Dim exponent As Single
    Public WriteOnly Property UpdateUC() As Byte()
        Set(ByVal value As Byte())
            Dim word As String
            word = Byte2Bin(value(1)) & Byte2Bin(value(0))
            Dim exp As String = word.Substring(5)
            Dim mant As String = word.Substring(0, 5)
            ' The five leading bit characters, which come from the high byte, give the power of
            ' two and the remaining characters give the multiplier, as in the PMBus linear format.
            SetValue(Me.nudTempValley, Bin2Int(exp, True) * 2 ^ Bin2Int(mant, True))
            picRead.Image = Nothing
        End Set
    End Property

    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click
        Dim data(1) As Byte
        ' Doubling shifts the stored address one bit left before it is used.
        Dim PMBusAddress As Byte = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2
        Dim word As String

        picRead.Image = Nothing
        data = pmbReadWord(PMBusAddress, &HCC)
        If UsbError = 0 Then
            word = Byte2Bin(data(1)) & Byte2Bin(data(0))
            Dim exp As String = word.Substring(5)
            Dim mant As String = word.Substring(0, 5)
            SetValue(Me.nudTempValley, Bin2Int(exp, True) * 2 ^ Bin2Int(mant, True))
            picRead.Image = My.Resources.Ok
        Else
            picRead.Image = My.Resources.Close
            Return
        End If


    End Sub

    Public Sub CustomizeUC()
        'This is to show quick notes about commands and more details about how to use them
        txtHelp.Clear()
        Select Case Device(SelectedDeviceIndex).Family
            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                AppendRegularText(txtHelp, "Returns the minimum temperature in Celsius. Value is cleared after reading.")
        End Select

        'Lock text
        txtHelp.ReadOnly = True
    End Sub
End Class
