''' <summary>
''' Decodes a two-byte reading into the minimum output current shown in nudIoutValley. The word is
''' either pushed in through UpdateUC or fetched by btnRead_Click with command 203. Both paths split
''' it into a five-bit exponent and an eleven-bit mantissa, then display mantissa times two to the
''' exponent. CustomizeUC sets the read-only help text according to the selected device's family.
''' </summary>
Public Class CCBUC
    Private exponent As Single

    Public WriteOnly Property UpdateUC() As Byte()
        Set(ByVal value() As Byte)
            Dim msg As String
            Dim binaryExponent As String
            Dim binaryMantissa As String
            Dim intExponent As Integer
            Dim intMantissa As Integer

            ' Byte 1 is the high byte, so it goes first; with eight characters per byte this gives
            ' sixteen bits, most significant first.
            msg = Byte2Bin(value(1)) & Byte2Bin(value(0))
            ' The low eleven bits are the mantissa and the top five are the exponent; bytes 08h
            ' and 05h give 0000100000000101, which is exponent 1 and mantissa 5, so 10 is
            ' displayed.
            binaryMantissa = msg.Substring(5)
            binaryExponent = msg.Substring(0, 5)

            intMantissa = Bin2Int(binaryMantissa, False)
            intExponent = Bin2Int(binaryExponent, True)

            SetValue(nudIoutValley, intMantissa * 2 ^ intExponent)
            picRead.Image = Nothing
        End Set
    End Property

    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click
        Dim value(1) As Byte
        Dim PMBAddress As Byte

        ' Doubling shifts the seven-bit PMBus address left one bit; CByte throws OverflowException
        ' for addresses above 127.
        PMBAddress = CByte(Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2)
        picRead.Image = Nothing

        value = pmbReadWord(PMBAddress, 203)
        ' A nonzero UsbError leaves the displayed value unchanged and shows the Close image.
        If UsbError = 0 Then
            Dim msg As String
            Dim binaryExponent As String
            Dim binaryMantissa As String
            Dim intExponent As Integer
            Dim intMantissa As Integer

            msg = Byte2Bin(value(1)) & Byte2Bin(value(0))
            binaryMantissa = msg.Substring(5)
            binaryExponent = msg.Substring(0, 5)

            intMantissa = Bin2Int(binaryMantissa, False)
            intExponent = Bin2Int(binaryExponent, True)

            SetValue(nudIoutValley, intMantissa * 2 ^ intExponent)
            picRead.Image = My.Resources.Ok
        Else
            picRead.Image = My.Resources.Close
        End If

    End Sub

    Public Sub CustomizeUC()
        txtHelp.Clear()
        ' Families not listed here get an empty help box.
        If (Device(SelectedDeviceIndex).Family = "Evsanor" Or Device(SelectedDeviceIndex).Family = "EvsanorR1" Or Device(SelectedDeviceIndex).Family = "Saddleback" Or Device(SelectedDeviceIndex).Family = "SaddlebackR1" Or Device(SelectedDeviceIndex).Family = "Rangeley") Then
            AppendRegularText(txtHelp, "Returns the minimum output current in Amperes. Value is cleared after reading." & vbCrLf & vbCrLf)
        ElseIf (Device(SelectedDeviceIndex).Family = "SugarloafR0" Or Device(SelectedDeviceIndex).Family = "SugarloafR1") Then
            AppendRegularText(txtHelp, "Returns the minimum output current in Amperes. Value is cleared after reading." & vbCrLf & vbCrLf)
            AppendRegularText(txtHelp, "Loop1 Range: 0 to 1023A, Resolution: 1A." & vbCrLf)
            AppendRegularText(txtHelp, "Loop2 Range: 0 to 511.5A, Resolution: 0.5A." & vbCrLf)
        End If
        txtHelp.ReadOnly = True
    End Sub


End Class
