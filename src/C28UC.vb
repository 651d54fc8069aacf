''' <summary>
''' Shows and edits the VOUT_DROOP setting (PMBus command code 40, 0x28) for the device and loop
''' chosen by SelectedDeviceIndex and SelectedLoopIndex. Reads and UpdateUC split the two-byte word
''' into a five-bit exponent and an eleven-bit mantissa, then scale the result by device family.
''' Writes go the other way and mark success or failure with the picRead and picWrite images.
''' CustomizeUC sets the help text and input range for the family, so it should run before the user
''' reads or writes.
''' </summary>
Public Class C28UC

    Public WriteOnly Property UpdateUC As Byte()
        Set(value As Byte())
            'Conversion from 2 byte input to Binary string
            Dim Help As String = Byte2Bin(value(1)) & Byte2Bin(value(0))
            ' The first five bit characters (from the high byte) are the exponent and the rest are
            ' the mantissa, as in the 11-bit linear format.
            Dim Mantissa As String = Help.Substring(5)
            Dim Exponent As String = Help.Substring(0, 5)

            Select Case Device(SelectedDeviceIndex).Family

                Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                    ' Here the exponent is read as signed and the mantissa as unsigned, then
                    ' scaled by 5/256 mΩ per bit; for example, mantissa 51 with exponent 0 gives
                    ' 0.99609375.
                    nudVoutDroop.SetValue(Bin2Int(Mantissa, False) * (2 ^ Sbin2Sng(Exponent)) * 0.01953125)

                Case "Manhattan"
                    nudVoutDroop.SetValue(Bin2Int(Mantissa, False) * (2 ^ Sbin2Sng(Exponent)))
            End Select

            'Clean Read Flag
            picRead.Image = Nothing
        End Set
    End Property

    Private Sub btnRead_Click(sender As Object, e As EventArgs) Handles btnRead.Click
        Dim ReadResponse(1) As Byte
        ' The 7-bit PMBus address is shifted left by one to form the 8-bit bus address.
        Dim DeviceAddress As Byte = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2

        'Clean Flags
        picRead.Image = Nothing
        picWrite.Image = Nothing

        ReadResponse = pmbReadWord(DeviceAddress, 40)

        ' The read counts as successful only when UsbError is zero after the call; otherwise the
        ' value is left unchanged.
        If UsbError = 0 Then
            picRead.Image = My.Resources.Ok
            'Conversion from 2 byte input to Binary string
            Dim Help As String = Byte2Bin(ReadResponse(1)) & Byte2Bin(ReadResponse(0))
            Dim Mantissa As String = Help.Substring(5)
            Dim Exponent As String = Help.Substring(0, 5)

            Select Case Device(SelectedDeviceIndex).Family

                Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                    nudVoutDroop.SetValue(Bin2Int(Mantissa, False) * (2 ^ Sbin2Sng(Exponent)) * 0.01953125)

                Case "Manhattan"
                    ' Unlike UpdateUC, this path decodes the mantissa as a signed value.
                    nudVoutDroop.SetValue(Sbin2Sng(Mantissa) * (2 ^ Sbin2Sng(Exponent)))

            End Select

        Else
            'Update Read Flag
            picRead.Image = My.Resources.Close
        End If
    End Sub

    Private Sub btnWrite_Click(sender As Object, e As EventArgs) Handles btnWrite.Click
        Dim Error_USB As Integer
        Dim DeviceAddress As Byte = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2


        'Clean Flags
        picRead.Image = Nothing
        picWrite.Image = Nothing

        Select Case Device(SelectedDeviceIndex).Family

            Case "Manhattan"
                ' -7, 1/128
                Dim Exponent As Single = -7
                Dim Trial As Single
                Dim MsByte As Byte
                Dim LsByte As Byte

                ' The value is stored in units of 1/128, so 1.2 becomes 153.6, which rounds to
                ' 154.
                Trial = Math.Round(nudVoutDroop.Value / (2 ^ Exponent))
                MsByte = CByte(Trial Mod 256)

                ' Binary 11001000 is 200; its top five bits 11001 are -7 in five-bit two's
                ' complement. The mantissa's upper bits are added on, so 1023 / 128 gives 200 + 3
                ' = 203.
                LsByte = Bin2Byte("11001000") + CByte(Trial \ 256)

                Error_USB = pmbWriteWord(DeviceAddress, 40, MsByte, LsByte)

            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                ' 5/256 = 0.01953125
                Dim Exponent As Single = 0.01953125
                Dim Trial As Single
                Dim MsByte As Byte
                Dim LsByte As Byte

                ' This gives whole 5/256 mΩ steps; for example, 1 mΩ gives 51.2, which rounds to
                ' 51, so the bytes are 51 and 0.
                Trial = Math.Round(nudVoutDroop.Value / Exponent)
                MsByte = CByte(Trial Mod 256)
                ' At the Evsanor maximum, 511 steps gives bytes 255 and 1; at the Saddleback
                ' maximum of 20 mΩ, 1024 steps gives 0 and 4.
                LsByte = Trial \ 256
                Error_USB = pmbWriteWord(DeviceAddress, 40, MsByte, LsByte)
        End Select

        'Update Write Flag
        If Error_USB = 0 Then
            picWrite.Image = My.Resources.Ok
        Else
            picWrite.Image = My.Resources.Close
        End If
    End Sub

    Private Sub C28UC_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Public Sub CustomizeUC()
        txtHelp.Clear()
        Select Case Device(SelectedDeviceIndex).Family
            Case "Manhattan"
                AppendRegularText(txtHelp, "The VOUT_DROOP sets the loadline, in mV/A (mΩ) at which the output voltage decreases with output current for use with Adaptive Voltage Positioning requirements. The default value is 0 mΩ. Droop is limited to 180% of the loadline value in NVM. In example, if the Loadline is set to 1.2 mOhms, VOUT_DROOP can be set up to 2.16 mOhms."& vbCrLf & vbCrLf)
                AppendRegularText(txtHelp, "This command has two data bytes formatted in the 11 Bit Linear Data format. Only a -7 exponent is supported.")
                ' 1023 is the largest value that fits in ten mantissa bits at exponent -7.
                nudVoutDroop.Maximum = 1023 / 128 '7.9921875
            Case "Evsanor", "EvsanorR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                AppendRegularText(txtHelp, "Sets the value for the Adaptive Voltage Positioning feature of Evsanor. Resolution is 5/256 mohms per bit. A value of 0x33 (51 decimal) sets the loadline to ~1 mohm." & vbCrLf & vbCrLf)
                nudVoutDroop.Maximum = (511 * 5) / 256 '9.98046875
                nudVoutDroop.Increment = 5 / 256
            Case "Saddleback", "SaddlebackR1"
                AppendRegularText(txtHelp, "Sets the value for the Adaptive Voltage Positioning feature of Evsanor. Resolution is 5/256 mohms per bit. A value of 0x33 (51 decimal) sets the loadline to ~1 mohm." & vbCrLf & vbCrLf)
                ' No Increment is set for this family, so the control keeps whatever step it
                ' already has.
                nudVoutDroop.Maximum = 20 'mOhm
        End Select
        txtHelp.ReadOnly = True
    End Sub

    Private Sub nudVout_LostFocus1(sender As Object, e As EventArgs) Handles nudVoutDroop.LostFocus
        ' If the edit child at index 1 is left empty when focus leaves, the value is reset to 0.
        If nudVoutDroop.Controls(1).Text = "" Then
            nudVoutDroop.SetValue(0)
        End If
    End Sub

End Class
