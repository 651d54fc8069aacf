' Shows, reads and writes the PMBus POWER_GOOD_ON word (command code &H5E) in a numeric box. The
' UpdateUC setter turns the raw bytes into volts and stores the exponent for the selected device
' family. btnRead and btnWrite reuse that stored exponent. UpdateUC must therefore run first;
' otherwise exponent keeps its default of 0 and values are not scaled.
Imports System.Math
Public Class C5EUC
    Dim exponent As Single
    Dim voutScale As Single

    Public WriteOnly Property UpdateUC As Byte()
        Set(ByVal value As Byte())
            Dim myWord As Integer = 0
            Dim index As Integer
            Dim exponentString As String
            Dim powerGoodOnSingle As Single

            ' Builds the word little-endian: byte 0 is the low byte and byte 1 the high byte. For
            ' example, {&H74, &H00} gives 116.
            For index = 0 To value.Length - 1
                myWord = CInt(myWord + value(index) * 256 ^ index)
            Next


            Select Case GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family
                Case "Manhattan"
                    ' This family has no VOUT_MODE, so the exponent is fixed. For example, 116 *
                    ' 2^-8 = 0.453125 V.
                    exponent = -8
                    index = CommandName2Index(GlobalVariables.SelectedDeviceIndex, GlobalVariables.SelectedLoopIndex, "VOUT_SCALE_LOOP")
                    voutScale = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(GlobalVariables.SelectedLoopIndex).PMBusReadBuffer(index, 1) / (2 ^ 3)

                Case "Evsanor", "Saddleback", "EvsanorR1", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                    ' The exponent comes from the VOUT_MODE value already held in the read buffer,
                    ' not from a new bus read, so that buffer must be current.
                    index = CommandName2Index(GlobalVariables.SelectedDeviceIndex, GlobalVariables.SelectedLoopIndex, "VOUT_MODE")
                    exponentString = Byte2Bin(GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(GlobalVariables.SelectedLoopIndex).PMBusReadBuffer(index, 1))
                    ' Drops the first three characters of the binary string and converts the rest
                    ' with Sbin2Sng; the result becomes the exponent.
                    exponentString = exponentString.Substring(3)
                    exponent = Sbin2Sng(exponentString)
                    voutScale = 1
            End Select

            powerGoodOnSingle = myWord * (2 ^ exponent)

            ' Clamps the displayed value to 0–128 so SetValue never gets a number outside that
            ' range.
            If powerGoodOnSingle > 128 Then
                SetValue(nudPowerGoodOn, 128)
            ElseIf powerGoodOnSingle < 0 Then
                SetValue(nudPowerGoodOn, 0)
            Else
                SetValue(nudPowerGoodOn, powerGoodOnSingle)
            End If

            ' Clears both status icons, since the value now shown did not come from a button
            ' press.
            picRead.Image = Nothing
            picWrite.Image = Nothing

        End Set
    End Property

    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click
        Dim myWord(1) As Byte
        ' PMBusAddress is doubled into its 8-bit bus form, so it must be 127 or less for CByte to
        ' succeed.
        Dim address As Byte = CByte(GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(GlobalVariables.SelectedLoopIndex).PMBusAddress * 2)
        Dim fa As Single
        Dim buffer As String
        Dim wordOut As Single

        picRead.Image = Nothing
        picWrite.Image = Nothing

        ' Reads the live register rather than using the buffered copy that UpdateUC decoded.
        myWord = pmbReadWord(address, &H5E)

        If UsbError = 0 Then
            picRead.Image = My.Resources.Ok
            ' The high byte is put before the low byte so the binary string reads most significant
            ' bit first for Bin2Int.
            buffer = Byte2Bin(myWord(1))
            buffer = buffer & Byte2Bin(myWord(0))
            fa = Bin2Int(buffer, False)
            ' Uses the exponent saved by the last UpdateUC call.
            wordOut = fa * (2 ^ exponent)


            If wordOut > 128 Then
                SetValue(nudPowerGoodOn, 128)
            ElseIf wordOut < 0 Then
                SetValue(nudPowerGoodOn, 0)
            Else
                SetValue(nudPowerGoodOn, wordOut)
            End If

        Else
            picRead.Image = My.Resources.Close
        End If

    End Sub

    Private Sub btnWrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWrite.Click
        Dim myByte As Integer
        Dim address As Byte = CByte(GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(GlobalVariables.SelectedLoopIndex).PMBusAddress * 2)

        picRead.Image = Nothing
        picWrite.Image = Nothing
        ' Inverts the display scaling and rounds to a whole count. For example, 0.45 V with
        ' exponent -8 gives 0.45 * 256 = 115.2, rounded to 115.
        Dim dblPGOn As Single = CSng(Round(CDbl(nudPowerGoodOn.Value) / 2 ^ exponent))

        ' Splits the count into a low byte (Mod 256) and a high byte (\ 256). For example, 115
        ' becomes 115 and 0.
        myByte = pmbWriteWord(address, &H5E, CByte(dblPGOn Mod 256), CByte(dblPGOn \ 256))


        ' A return value of 0 is treated as a successful write.
        If myByte = 0 Then
            picWrite.Image = My.Resources.Ok
        Else
            picWrite.Image = My.Resources.Close
        End If

    End Sub

    Public Sub CustomizeUC()
        txtHelp.Clear()
        ' The help text differs by family, matching the two decoding paths in UpdateUC.
        Select Case GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family
            Case "Manhattan"
                AppendRegularText(txtHelp, "The POWER_GOOD_ON command sets the value of the output voltage at which the PGood signal is asserted." & Chr(13) & Chr(10) & Chr(13) & Chr(10))
                AppendRegularText(txtHelp, "It has 2 data bytes in unsigned binary format. Manhattan does not support VOUT_MODE, and an exponent of -8 is implied. The default is 0074h, which is 0.45V. The range and resolution depend on VOUT_COMMAND (or VOUT_MARGIN_HIGH or VOUT_MARGIN_LOW) and VOUT_SCALE_LOOP as follows" & Chr(13) & Chr(10) & Chr(13) & Chr(10))
                AppendRegularText(txtHelp, "VOUT_LOOP_SCALE Resolution Min   Max" & Chr(13) & Chr(10))
                AppendRegularText(txtHelp, "1  10mV  0mV   630mV" & Chr(13) & Chr(10))
                AppendRegularText(txtHelp, "0.5  20mV  0mV   1.26V" & Chr(13) & Chr(10))
                AppendRegularText(txtHelp, "0.25  40mV  0mV   2.52V" & Chr(13) & Chr(10))
                AppendRegularText(txtHelp, "0.125  80mV  0mV   5.04V" & Chr(13) & Chr(10) & Chr(13) & Chr(10))
                AppendRegularText(txtHelp, "For a given VOUT_SCALE_LOOP and VOUT_COMMAND, any POWER_GOOD_ON command that would cause the offset VOUT_COMMAND-POWER_GOOD_ON < 0 mV causes VOUT_COMMAND-POWER_GOOD_ON to be saturated to 0 mV, also causes the PGood signal to be de-asserted. Similarly any POWER_GOOD_ON command that would cause VOUT_COMMAND-POWER_GOOD_ON > 630 mV/(VOUT_SCALE_LOOP) causes VOUT_COMMAND-POWER_GOOD_ON to be saturated to 630 mV/(VOUT_SCALE_LOOP). The offset is truncated to the nearest lower 10 mV/VOUT_SCALE_LOOP.")
            Case "Evsanor", "Saddleback", "EvsanorR1", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                AppendRegularText(txtHelp, "The POWER_GOOD_ON command sets the output voltage at which the POWER_GOOD signal is asserted. The data bytes are two bytes formatted according the setting of VOUT_MODE.")
                AppendRegularText(txtHelp, "The difference between the POWER_GOOD_ON and POWER_GOOD_OFF setting is the hysteresis.")
        End Select

        txtHelp.ReadOnly = True
    End Sub

    Private Sub nudVout_LostFocus1(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudPowerGoodOn.LostFocus
        ' Controls(1) is the NumericUpDown's own text box. If it was left blank, the value is
        ' reset to 0 so the box never stays empty.
        If nudPowerGoodOn.Controls(1).Text = "" Then
            SetValue(nudPowerGoodOn, 0)
        End If

    End Sub
End Class
