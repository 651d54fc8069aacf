''' <summary>
''' A user control that shows, reads and writes the two-byte POWER_GOOD_OFF word (PMBus command
''' &amp;H5F) for the selected device and loop, displaying it in volts. UpdateUC turns raw bytes
''' from the caller into volts and picks the family's power-of-two exponent. The Read and Write
''' buttons reuse that stored exponent, so UpdateUC must run first or they scale with an exponent of
''' 0. CustomizeUC fills the help box with text for the device family.
''' </summary>
Public Class C5FUC
    ''' <summary>
    ''' Power of two applied to the raw count; set only in UpdateUC, and kept unchanged for families
    ''' that no Case lists.
    ''' </summary>
    Dim exponent As Single
    Dim voutScale As Single

    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Public WriteOnly Property UpdateUC() As Byte()
        Set(ByVal value() As Byte)

            ' Assembles the bytes little-endian: {&H6C, &H00} gives 108 + 0*256 = 108.
            Dim regValue As Integer = 0
            For i = 0 To value.Length - 1
                regValue = regValue + value(i) * 256 ^ i
            Next

            Dim index As Integer

            Select Case GlobalVariables.Device(SelectedDeviceIndex).Family
                Case "Manhattan"
                    ' Fixed exponent for this family: the default 108 * 2^-8 = 0.421875, the 0.42V
                    ' quoted in the help text.
                    exponent = -8
                    index = CommandName2Index(SelectedDeviceIndex, SelectedLoopIndex, "VOUT_SCALE_LOOP")
                    voutScale = GlobalVariables.Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusReadBuffer(index, 1) / 8
                Case "Evsanor", "EvsanorR1", "Rangeley", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1"
                    index = CommandName2Index(SelectedDeviceIndex, SelectedLoopIndex, "VOUT_MODE")
                    ' VOUT_MODE holds the exponent in its low five bits; dropping the first three
                    ' characters of the binary string leaves those bits for Sbin2Sng to convert.
                    Dim voutModeBin As String = Byte2Bin(GlobalVariables.Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusReadBuffer(index, 1))
                    voutModeBin = voutModeBin.Substring(3)
                    exponent = Sbin2Sng(voutModeBin)
                    voutScale = 1
            End Select

            Dim temp As Single = regValue * 2 ^ exponent
            ' Clamps to 0..128 before display: at exponent -8, &HFFFF gives about 256 and shows
            ' 128.
            If temp > 128.0F Then nudPowerGoodOff.SetValue(128.0F) Else If temp < 0 Then nudPowerGoodOff.SetValue(0) Else nudPowerGoodOff.SetValue(temp)

            ' Clears both status icons, since this value came from the caller's bytes rather than
            ' a button action.
            picRead.Image = Nothing
            picWrite.Image = Nothing

        End Set
    End Property

    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click

        Dim regData(1) As Byte
        ' Shifts the 7-bit PMBus address left one place to form the 8-bit bus address.
        Dim address As Byte = GlobalVariables.Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2

        picRead.Image = Nothing
        picWrite.Image = Nothing

        regData = pmbReadWord(address, &H5F)

        ' UsbError is set by the read; if it is nonzero, the box keeps its previous value.
        If UsbError = 0 Then
            'evaluate registers 
            picRead.Image = My.Resources.Ok

            ' Byte 0 is the low byte and byte 1 the high byte.
            Dim regValue As Single = regData(1) * 256 + regData(0)
            'computing real value based on the exponent 
            Dim temp As Single = regValue * 2 ^ exponent
            If temp > 128.0F Then nudPowerGoodOff.SetValue(128.0F) Else If temp < 0 Then nudPowerGoodOff.SetValue(0) Else nudPowerGoodOff.SetValue(temp)
        Else
            picRead.Image = My.Resources.Close
        End If

    End Sub


    Private Sub btnWrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWrite.Click

        Dim address As Byte = GlobalVariables.Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2
        Dim regValue As Single
        Dim returnValue As Integer

        picRead.Image = Nothing
        picWrite.Image = Nothing

        'remove the Vout exponent 
        regValue = Math.Round(nudPowerGoodOff.Value / (2 ^ exponent))

        ' Sends the count as low byte (Mod 256) then high byte (\ 256): 300 becomes 44 and 1.
        returnValue = pmbWriteWord(address, &H5F, CByte(Math.Round(regValue Mod 256)), CByte(regValue \ 256))

        ' A zero return from the write means success.
        If returnValue = 0 Then
            picWrite.Image = My.Resources.Ok
        Else
            picWrite.Image = My.Resources.Close
        End If

    End Sub

    Public Sub CustomizeUC()

        ' Clearing first keeps repeated calls from stacking help text.
        txtHelp.Clear()

        Select Case GlobalVariables.Device(SelectedDeviceIndex).Family
            Case "Manhattan"
                AppendRegularText(txtHelp, "The POWER_GOOD_OFF command sets the value of the output voltage " +
                            "at which the PGood signal is de-asserted." + vbCrLf + vbCrLf)
                AppendRegularText(txtHelp, "It has 2 data bytes in unsigned binary format. " +
                            "Manhattan does not support VOUT_MODE, and an exponent of -8 is implied. " +
                            "The default is 006Ch, which is 0.42V. The range and resolution depend " +
                            "on VOUT_COMMAND (or VOUT_MARGIN_HIGH or VOUT_MARGIN_LOW) and VOUT_SCALE_LOOP " +
                            "as follows:" + vbCrLf + vbCrLf)
                AppendRegularText(txtHelp, "VOUT_LOOP_SCALE Resolution Min   Max" + vbCrLf)
                AppendRegularText(txtHelp, "1  10mV  0mV   630mV" + vbCrLf)
                AppendRegularText(txtHelp, "0.5  20mV  0mV   1.26V" + vbCrLf)
                AppendRegularText(txtHelp, "0.25  40mV  0mV   2.52V" + vbCrLf)
                AppendRegularText(txtHelp, "0.125  80mV  0mV   5.04V" + vbCrLf + vbCrLf)
                AppendRegularText(txtHelp, "For a given VOUT_SCALE_LOOP and VOUT_COMMAND, any " +
                            "POWER_GOOD_OFF command that would cause the offset VOUT_COMMAND-POWER_GOOD_OFF " +
                            "< 0 mV causes VOUT_COMMAND-POWER_GOOD_OFF to be saturated to 0 mV. " +
                            "Similarly any POWER_GOOD_OFF command that would cause VOUT_COMMAND-POWER_GOOD_OFF " +
                            "> 630 mV/(VOUT_SCALE_LOOP) causes VOUT_COMMAND-POWER_GOOD_OFF to be " +
                            "saturated to 630 mV/(VOUT_SCALE_LOOP). The offset is truncated to the " +
                            "nearest lower 10 mV/VOUT_SCALE_LOOP.")
            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                AppendRegularText(txtHelp, "The POWER_GOOD_OFF command sets the output voltage at " +
                            "which the POWER_GOOD signal is deasserted. The data bytes are two " +
                            "bytes formatted according the setting of the VOUT_MODE." + vbCrLf + vbCrLf)
                AppendRegularText(txtHelp, "The difference between the POWER_GOOD_ON and " +
                            "POWER_GOOD_OFF setting is the hysteresis.")
        End Select
        txtHelp.ReadOnly = True

    End Sub

    Private Sub nudVout_LostFocus1(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudPowerGoodOff.LostFocus
        ' Controls(1) is the box's text-entry child; if the user empties it, the value is reset to
        ' 0 so the box is never left blank.
        If nudPowerGoodOff.Controls(1).Text = "" Then
            nudPowerGoodOff.SetValue(0)
        End If
    End Sub

End Class
