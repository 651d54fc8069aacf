''' <summary>
''' Shows and sets a voltage for PMBus command &amp;HCE in nudVout, converting between the raw word
''' and the displayed value by the power of two held in the exponent field. UpdateUC is the only
''' place that sets exponent, taking it from the VOUT_MODE entry in the loop's read buffer. btnRead
''' and btnWrite therefore scale by whatever UpdateUC last stored, which is 0 until it has run.
''' picRead and picWrite report the last read and write.
''' </summary>
Public Class CCEUC
    Dim exponent As Single
    Public WriteOnly Property UpdateUC() As Byte()
        Set(ByVal value As Byte())
            Dim Lword As Integer
            Dim Mword As Single
            Dim Nword As String

            'find all commands indexes
            Dim VoutModeIndex As Integer
            VoutModeIndex = CommandName2Index(SelectedDeviceIndex, SelectedLoopIndex, "VOUT_MODE")

            'Raw value
            For i As Integer = 0 To value.Length - 1
                ' Adds the bytes little-endian, so {&H34, &H12} gives &H34 + &H12 * 256 = 4660.
                Lword = Lword + CInt(CInt((value(i) * 256 ^ i)))
            Next

            'Reset 
            Mword = 0

            'Actual value
            Select Case Device(SelectedDeviceIndex).Family
                ' Other families leave nudVout and exponent unchanged.
                Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                    Nword = Byte2Bin(Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusReadBuffer(VoutModeIndex, 1))
                    ' Keeps everything after the first three bit characters, and Sbin2Sng turns
                    ' those VOUT_MODE bits into the exponent.
                    Nword = Nword.Substring(3)
                    exponent = Sbin2Sng(Nword)
                    ' With an exponent of -9, a raw 512 gives 1.
                    Mword = Lword * 2 ^ exponent

                    If Mword > nudVout.Maximum Then
                        SetValue(Me.nudVout, nudVout.Maximum)
                    Else
                        SetValue(Me.nudVout, Mword)
                    End If
            End Select

            picRead.Image = Nothing
            picWrite.Image = Nothing
        End Set
    End Property

    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click
        Dim data(1) As Byte
        Dim PMBusAddress As Byte = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2
        Dim Lword As Integer
        Dim Mword As Single

        picRead.Image = Nothing
        picWrite.Image = Nothing
        data = pmbReadWord(PMBusAddress, &HCE)
        If UsbError = 0 Then
            picRead.Image = My.Resources.Ok
            ' Reads the low byte first and scales by the exponent from the last UpdateUC.
            Lword = data(1) * 256 + data(0)
            Mword = Lword * 2 ^ exponent
            SetValue(Me.nudVout, Mword)
            picRead.Image = My.Resources.Ok
        Else
            picRead.Image = My.Resources.Close
            Return
        End If

    End Sub

    Private Sub btnWrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWrite.Click
        Dim PMBusAddress As Byte = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2
        Dim Lword As Integer

        picRead.Image = Nothing
        picWrite.Image = Nothing

        Dim Mword As Single
        ' Reverses the read scaling, so 1 with an exponent of -9 gives 512, sent as low byte 0
        ' then high byte 2; a zero return from pmbWriteWord counts as success.
        Mword = Math.Round(nudVout.Value / 2 ^ exponent)
        Lword = pmbWriteWord(PMBusAddress, &HCE, Mword Mod 256, Mword \ 256)
        If Lword = 0 Then
            picWrite.Image = My.Resources.Ok
        Else
            picWrite.Image = My.Resources.Close
            Return
        End If

    End Sub

    Public Sub CustomizeUC()
        'This is to show quick notes about commands and more details about how to use them
        txtHelp.Clear()
        Select Case Device(SelectedDeviceIndex).Family
            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                AppendRegularText(txtHelp, "Returns or sets the Reset Voltage for the AVS command ""Voltage Reset"". This is the voltage the VR goes to when it receives the ""Voltage Reset"" command. Format is set by VOUT_MODE.")
        End Select

        'Lock text
        txtHelp.ReadOnly = True
    End Sub
End Class
