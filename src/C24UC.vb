''' <summary>
''' User control for viewing and setting the output-voltage upper limit of the selected device loop,
''' shown in a numeric box with read and write status icons and a read-only help text. A raw 16-bit
''' word arrives either through UpdateUC or from a word read in btnRead_Click. It is scaled to volts
''' by 2 raised to an exponent, which is fixed at -8 for the Manhattan family or taken from the
''' loop's buffered VOUT_MODE byte for the other listed families. btnWrite_Click reverses that
''' scaling before writing the word back.
''' </summary>
Public Class C24UC
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    ''' <summary>
    ''' Takes the raw data bytes pushed in from outside the control and displays them as volts,
    ''' applying the same scaling as btnRead_Click but clamping to the control's range before
    ''' display.
    ''' </summary>
    Public WriteOnly Property UpdateUC() As Byte()
        Set(value As Byte())
            Dim expon As Single
            Dim monitorBin As String
            Dim monitorMan As Single
            Dim MONITOR As Integer = 0
            Dim j As Integer
            ' Bytes are combined little-endian: {&H00, &H03} gives 0 + 3 * 256 = 768.
            For j = 0 To value.Length - 1
                MONITOR += value(j) * (256 ^ j)
            Next

            Select Case GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family
                Case "Manhattan"
                    ' Manhattan uses a fixed exponent, so 768 * 2^-8 = 3.0 V; anything above 6 V,
                    ' e.g. 2000 * 2^-8 = 7.8125, is shown as 6.
                    expon = -8
                    monitorMan = MONITOR * (2 ^ expon)
                    If monitorMan > 6 Then
                        SetValue(nudVoutMax, 6)
                    Else
                        SetValue(nudVoutMax, monitorMan)
                    End If

                Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                    ' Only loop indexes below 4 read the exponent; for other loops this family
                    ' branch sets nothing.
                    If GlobalVariables.SelectedLoopIndex < 4 Then ' read vout_mode command 
                        Dim index As Integer = CommandName2Index(GlobalVariables.SelectedDeviceIndex, GlobalVariables.SelectedLoopIndex, "VOUT_MODE") ' convert the command name into your index  
                        ' Uses the VOUT_MODE byte already held in the loop's read buffer rather
                        ' than reading the device, so that buffer must be filled before this runs.
                        monitorBin = Byte2Bin(Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(GlobalVariables.SelectedLoopIndex).PMBusReadBuffer(index, 1))
                        ' Drops the first three binary characters; only the rest is passed to
                        ' Sbin2Sng as the exponent.
                        monitorBin = monitorBin.Substring(3)
                        expon = Sbin2Sng(monitorBin)

                        ' Largest 16-bit mantissa times the scale: with expon -9, 2^7 - 2^-9 =
                        ' 127.998046875, rounded to 127.998.
                        nudVoutMax.Maximum = Math.Round((2 ^ (16 + expon)) - (2 ^ expon), 4)
                        monitorMan = MONITOR * (2 ^ expon)
                        ' Clamping keeps SetValue within the numeric box's range after Maximum has
                        ' just been changed.
                        If monitorMan > nudVoutMax.Maximum Then
                            monitorMan = nudVoutMax.Maximum
                        ElseIf monitorMan < nudVoutMax.Minimum Then
                            monitorMan = nudVoutMax.Minimum
                        End If
                        SetValue(nudVoutMax, monitorMan)
                    End If
            End Select
            ' Clears both status icons so no earlier result stays on screen after external data
            ' arrives.
            picRead.Image = Nothing
            picWrite.Image = Nothing
        End Set
    End Property
    Private Sub btnRead_Click(sender As System.Object, e As System.EventArgs) Handles btnRead.Click
        ' The bus address is doubled to form the address byte passed to the read and write
        ' helpers.
        Dim commandByte As Byte = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2
        Dim commandCode As Byte = &H24
        Dim buffer(1) As Byte
        Dim i As Integer
        Dim expon As Single
        Dim monitorBin As String
        Dim monitorMan As Single
        Dim MONITOR As Integer = 0

        picRead.Image = Nothing
        picWrite.Image = Nothing

        buffer = pmbReadWord(commandByte, commandCode)

        ' UsbError is set by pmbReadWord; only a zero result leads to decoding and display.
        If UsbError = 0 Then
            picRead.Image = My.Resources.Ok
            For i = 0 To buffer.Length - 1
                MONITOR += buffer(i) * (256 ^ i)
            Next
            Select Case GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family
                Case "Manhattan"
                    expon = -8
                    monitorMan = MONITOR * (2 ^ expon)

                Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                    ' Same exponent lookup as UpdateUC, but the value is passed to SetValue
                    ' without clamping; for loop indexes 4 and above monitorMan stays 0.
                    If GlobalVariables.SelectedLoopIndex < 4 Then ' read vout_mode command 
                        Dim index As Integer = CommandName2Index(GlobalVariables.SelectedDeviceIndex, GlobalVariables.SelectedLoopIndex, "VOUT_MODE") ' convert the command name into your index  
                        monitorBin = Byte2Bin(Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(GlobalVariables.SelectedLoopIndex).PMBusReadBuffer(index, 1))
                        monitorBin = monitorBin.Substring(3)
                        expon = Sbin2Sng(monitorBin)

                        nudVoutMax.Maximum = Math.Round((2 ^ (16 + expon)) - (2 ^ expon), 4)
                        monitorMan = MONITOR * (2 ^ expon)
                    End If
            End Select
            SetValue(nudVoutMax, monitorMan)
            picRead.Image = My.Resources.Ok
        Else
            ' On a failed read the box keeps its previous value and only the icon changes.
            picRead.Image = My.Resources.Close
        End If
    End Sub

    Private Sub btnWrite_Click(sender As System.Object, e As System.EventArgs) Handles btnWrite.Click

        Dim commandByte As Byte = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2
        Dim commandCode As Byte = &H24
        Dim data As Single
        Dim expon As Single
        Dim index As Integer
        Dim monitorBin As String

        picRead.Image = Nothing
        picWrite.Image = Nothing

        ' Recomputes the exponent the same way as on read, so the written word uses the scale the
        ' device reports.
        Select Case GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family
            Case "Manhattan"
                expon = -8
            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                If GlobalVariables.SelectedLoopIndex < 4 Then ' read vout_mode command 
                    index = CommandName2Index(GlobalVariables.SelectedDeviceIndex, GlobalVariables.SelectedLoopIndex, "VOUT_MODE") ' convert the command name into your index  
                    monitorBin = Byte2Bin(Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(GlobalVariables.SelectedLoopIndex).PMBusReadBuffer(index, 1))
                    monitorBin = monitorBin.Substring(3)
                    expon = Sbin2Sng(monitorBin)
                End If
        End Select
        ' Converts volts to the raw word: 1.2 V with expon -9 gives 614.4.
        data = nudVoutMax.Value / (2 ^ expon)
        ' A negative word cannot be split into two unsigned bytes, so the write is refused and the
        ' failure icon is shown.
        If data < 0 Then
            picWrite.Image = My.Resources.Close
            Exit Sub
        End If

        ' Low byte from CLng(614.4) = 614, 614 Mod 256 = 102; high byte from 614.4 \ 256 = 2,
        ' which rebuilds 2 * 256 + 102 = 614.
        Dim result As Integer = pmbWriteWord(commandByte, commandCode, CLng(data) Mod 256, data \ 256)

        ' pmbWriteWord returns 0 on success; any other value shows the failure icon.
        If result = 0 Then

            picWrite.Image = My.Resources.Ok

        Else
            picWrite.Image = My.Resources.Close

        End If
    End Sub


    ''' <summary>
    ''' Fills the help pane once on load, then locks it so the user cannot edit it.
    ''' </summary>
    Private Sub C24UC_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        AppendRegularText(txtHelp, "This command is used to limit the maximum output voltage, irrespective of whatever voltage is commanded by a combination of VOUT_COMMAND (or VOUT_MARGIN_HIGH or VOUT_MARGIN_LOW) and VOUT_TRIM. The intent of this command is to provide a safeguard against a user accidentally setting the output voltage to a possibly destructive level rather than to be the primary output overprotection. The exponent is set by VOUT_MODE." + vbCrLf)

        AppendRegularText(txtHelp, "If an attempt is made to program the output voltage higher than the limit set by this command, this will flag a WARNING condition, but NOT a fault. The device will respond as follows:" + vbCrLf + vbCrLf)

        AppendRegularText(txtHelp, "   • The commanded output voltage will be set to VOUT_MAX" + vbCrLf)
        AppendRegularText(txtHelp, "   • The NONE OF THE ABOVE bit will be set in the STATUS_BYTE" + vbCrLf)
        AppendRegularText(txtHelp, "   • The VOUT bit will be set in the STATUS_WORD" + vbCrLf)
        AppendRegularText(txtHelp, "   • The VOUT_MAX Warning bit will be set in the STATUS_VOUT register" + vbCrLf)
        AppendRegularText(txtHelp, "   • The device notifies the host by pulling down SALERT" + vbCrLf + vbCrLf)

        AppendRegularText(txtHelp, "In the case that the VOUT_TRIM command is set so that it would cause Vout to exceed VOUT_MAX, the output voltage will clamp at VOUT_MAX, but a VOUT_MAX warning will not be issued as the intent of the VOUT_TRIM is to compensate for errors in the system, and not to attempt to set a specific voltage. A VOUT_MAX warning will only be issued upon a VOUT_COMMAND, VOUT_MARGIN_HIGH or VOUT_MARGIN_LOW that exceeds VOUT_MAX.")

        txtHelp.ReadOnly = True
    End Sub

    Private Sub nudVout_LostFocus1(sender As System.Object, e As System.EventArgs) Handles nudVoutMax.LostFocus
        ' A blank edit text would leave the box without a usable number, so it is reset to 0 when
        ' focus leaves.
        If nudVoutMax.Controls(1).Text = "" Then SetValue(nudVoutMax, 0)
    End Sub

End Class
