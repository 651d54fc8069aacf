''' <summary>
''' User control that shows the peak output voltage from command C6h, scaled by the exponent held in
''' the device's buffered VOUT_MODE reply. UpdateUC combines the pushed bytes into counts and, for
''' the listed families, stores that exponent in the class field. btnRead_Click reuses the field for
''' live reads, so until UpdateUC has run for a listed family the exponent stays 0 and raw counts
''' are shown.
''' </summary>
Public Class CC6UC
    Dim exponent As Single

    Sub New()
        InitializeComponent()
    End Sub

    WriteOnly Property UpdateUC() As Byte()
        Set(ByVal value As Byte())
            Dim Str As String

            Dim Loopindex As Integer = CommandName2Index(SelectedDeviceIndex, SelectedLoopIndex, "VOUT_MODE")
            Dim Register As Integer = 0
            For i = 0 To value.Length - 1
                ' Bytes are combined low byte first: {&H34, &H12} gives 52 + 18 × 256 = 4660.
                Register += value(i) * 256 ^ i
            Next

            ' Other families leave both the displayed value and the stored exponent unchanged.
            Select Case Device(SelectedDeviceIndex).Family
                Case "Saddleback", "SaddlebackR1", "Evsanor", "EvsanorR1", "Rangeley", "SugarloafR0", "SugarloafR1"
                    ' Byte 1 of the buffered VOUT_MODE entry is used; dropping its first three bit
                    ' characters leaves the exponent field, which Sbin2Sng converts.
                    Str = Byte2Bin(Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusReadBuffer(Loopindex, 1))
                    Str = Str.Substring(3)
                    exponent = Sbin2Sng(Str)
                    nudVoutPeak.SetValue(Register * 2 ^ exponent)
            End Select

            picRead.Image = Nothing

        End Set
    End Property

    Private Sub btnRead_Click(sender As System.Object, e As System.EventArgs) Handles btnRead.Click
        Dim PMbusReply(1) As Byte
        Dim DeviceAddress As Byte

        DeviceAddress = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2
        picRead.Image = Nothing
        PMbusReply = pmbReadWord(DeviceAddress, &HC6)
        If UsbError = 0 Then
            picRead.Image = My.Resources.Ok
            ' Same low-byte-first order as UpdateUC; scaling uses whatever exponent UpdateUC last
            ' stored.
            Dim Counts As Single = PMbusReply(1) * 256 + PMbusReply(0)
            nudVoutPeak.SetValue(Counts * 2 ^ exponent)
        Else
            picRead.Image = My.Resources.Close
        End If
    End Sub

    Sub CustomizeUC()
        txtHelp.Clear()

        Select Case Device(SelectedDeviceIndex).Family
            Case "Saddleback", "SaddlebackR1", "Evsanor", "EvsanorR1", "Rangeley", "SugarloafR0", "SugarloafR1"
                AppendRegularText(txtHelp, "Returns the maximum output voltage in the format set by VOUT_MODE. Value is cleared after reading. ")
            Case Else
        End Select

        txtHelp.ReadOnly = True
    End Sub
End Class
