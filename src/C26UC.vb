''' <summary>
''' Edits the margin-low output voltage word (PMBus command 26h) of the selected loop and shows how
''' far it sits from the output voltage set by the cached VOUT_COMMAND. UpdateUC decodes raw bytes
''' into volts and stores the exponent in a field. btnRead_Click and btnWrite_Click reuse that field
''' to scale the words they read from or write to the device, so UpdateUC should run first. Device,
''' SelectedDeviceIndex and SelectedLoopIndex select the cached loop data that the value methods
''' read. CustomizeUC fills the help text and hooks the ValueChanged handler that refreshes the
''' percentage label when the number changes.
''' </summary>
Public Class C26UC
    ''' <summary>
    ''' Exponent from the last UpdateUC call, also used by both buttons; for families not listed in
    ''' UpdateUC it keeps its previous value, starting at 0.
    ''' </summary>
    Private exponent As Single
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Decodes a little-endian byte array into the margin-low voltage, displays it and refreshes
    ''' the percentage label. Example: bytes 00h,01h give 0 + 1*256 = 256; with the Manhattan
    ''' exponent -8 that is 256 * 2^-8 = 1.0 V.
    ''' </summary>
    Public WriteOnly Property UpdateUC() As Byte()
        Set(ByVal bytes As Byte())

            Dim vout As Single
            Dim decimalValue As Integer = 0

            For i As Integer = 0 To bytes.Length - 1
                decimalValue += bytes(i) * Math.Pow(256, i)
            Next

            ' Manhattan uses a fixed exponent of -8. The listed families take it from the cached
            ' VOUT_MODE byte by dropping the first three characters of its binary text and
            ' converting the rest with Sbin2Sng.
            Select Case Device(SelectedDeviceIndex).Family
                Case "Manhattan"
                    exponent = -8
                Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                    Dim voutModeIndex As Integer = CommandName2Index(SelectedDeviceIndex, SelectedLoopIndex, "VOUT_MODE")
                    Dim bin As String = Byte2Bin(Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusReadBuffer(voutModeIndex, 1))
                    bin = bin.Substring(3)
                    exponent = Sbin2Sng(bin)
            End Select
            Dim dblValue As Single = decimalValue * Math.Pow(2, exponent)
            ' Values above 128 are shown as 128.
            If dblValue > 128 Then
                SetValue(nudVoutMarginLow, 128)
            Else
                SetValue(nudVoutMarginLow, dblValue)
            End If

            ' Nominal Vout comes from the cached VOUT_COMMAND bytes, with element 2 as the high
            ' byte and element 1 as the low byte, scaled by the same exponent. Manhattan is not
            ' listed, so vout stays 0 for it.
            Select Case Device(SelectedDeviceIndex).Family
                Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                    Dim index As Integer = CommandName2Index(SelectedDeviceIndex, SelectedLoopIndex, "VOUT_COMMAND")
                    Dim voutValue As Integer = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusReadBuffer(index, 2) * 256 + Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusReadBuffer(index, 1)
                    vout = voutValue * Math.Pow(2, exponent)
            End Select

            ' Percent is the relative distance from Vout; a zero Vout is reported in the label
            ' instead of being divided by.
            If vout > 0 Then
                Dim percent As Single = (Convert.ToSingle(nudVoutMarginLow.Value) - vout) / vout
                If percent = 0 Then
                    lblPercent.Text = "Margin Low = Vout"
                ElseIf percent > 0 Then
                    lblPercent.Text = CStr(Format(percent, "#0.0%")) & " above Vout"
                Else
                    lblPercent.Text = CStr(Format(-percent, "#0.0%")) & " below Vout"
                End If
            Else
                lblPercent.Text = "Vout = 0 V"
            End If

            ' Clears both status icons so no earlier read or write result stays on show.
            With picRead
                .Image = Nothing
            End With

            With picWrite
                .Image = Nothing
            End With

        End Set
    End Property
    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click

        Dim arrReadBuffer(1) As Byte
        ' The stored address is doubled, shifting it one bit left into the byte form passed to the
        ' PMBus calls.
        Dim PMBusAddress As Byte = CByte(Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2)

        With picRead
            .Image = Nothing
        End With

        With picWrite
            .Image = Nothing
        End With

        ' Reads the word for command 26h from the device; UsbError then tells whether the transfer
        ' worked.
        arrReadBuffer = pmbReadWord(PMBusAddress, &H26)

        If UsbError = 0 Then
            Dim vout As Single
            ' Low byte first: element 0 is the low byte, element 1 the high byte.
            Dim voutValue As Single = arrReadBuffer(1) * 256 + arrReadBuffer(0)
            ' Unlike UpdateUC, Manhattan is included here, so its nominal Vout is computed with
            ' the exponent field.
            Select Case Device(SelectedDeviceIndex).Family
                Case "Evsanor", "EvsanorR1", "Manhattan", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                    Dim voutCommandIndex As Integer = CommandName2Index(SelectedDeviceIndex, SelectedLoopIndex, "VOUT_COMMAND")
                    Dim voutCommandValue As Integer = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusReadBuffer(voutCommandIndex, 2) * 256 + Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusReadBuffer(voutCommandIndex, 1)
                    vout = voutCommandValue * Math.Pow(2, exponent)
            End Select

            ' Scales with the exponent left by the last UpdateUC call; values above 5 are shown as
            ' 5.
            voutValue = voutValue * Math.Pow(2, exponent)
            If voutValue > 5 Then
                SetValue(nudVoutMarginLow, 5)
            Else
                SetValue(nudVoutMarginLow, voutValue)
            End If

            Dim percent As Single
            ' Example: margin low 0.9 V against Vout 1.0 V gives (0.9 - 1.0) / 1.0 = -0.1, shown
            ' as 10.0% below Vout.
            If vout > 0 Then
                percent = (Convert.ToSingle(nudVoutMarginLow.Value) - vout) / vout
                If percent = 0 Then
                    lblPercent.Text = "Margin Low = Vout"
                ElseIf percent > 0 Then
                    lblPercent.Text = CStr(Format(percent, "#0.0%")) & " above Vout"
                Else
                    lblPercent.Text = CStr(Format(-percent, "#0.0%")) & " below Vout"
                End If
                With picRead
                    .Image = My.Resources.Ok
                End With
            Else
                lblPercent.Text = "Vout = 0 V"
            End If

            ' The read icon shows success whenever the transfer worked, even when Vout is 0.
            With picRead
                .Image = My.Resources.Ok
            End With
        Else
            ' A failed transfer leaves the number and label unchanged and shows the failure icon.
            With picRead
                .Image = My.Resources.Close
            End With
        End If

    End Sub

    Private Sub btnWrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWrite.Click

        Dim PMBusAddress As Byte = CByte(Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2)
        Dim error_Renamed As Integer

        With picRead
            .Image = Nothing
        End With

        With picWrite
            .Image = Nothing
        End With

        ' Converts volts to the raw mantissa by dividing by 2^exponent and rounding; Math.Round
        ' rounds halves to the nearest even number. Example: 1.0 V with exponent -8 gives 256.
        Dim blValue As Single = Math.Round(Convert.ToDouble(nudVoutMarginLow.Value) / (Math.Pow(2, exponent)))

        ' The low byte is blValue Mod 256 and the high byte blValue \ 256, so 256 is sent as 0
        ' then 1; the returned code picks the icon.
        error_Renamed = pmbWriteWord(PMBusAddress, &H26, CByte(blValue Mod 256), blValue \ 256)
        If error_Renamed = 0 Then
            With picWrite
                .Image = My.Resources.Ok
            End With
        Else
            With picWrite
                .Image = My.Resources.Close
            End With
        End If

    End Sub

    ''' <summary>
    ''' Fills the read-only help box and attaches the ValueChanged handler in code rather than with
    ''' Handles, so the label only follows the number once this has run.
    ''' </summary>
    Public Sub CustomizeUC()
        AppendRegularText(txtHelp, "This is a command that is used to set the output voltage when the Operation command is set to Margin Low. The exponent is set by VOUT_MODE." & vbCrLf)
        AppendRegularText(txtHelp, "During startup and shutdown the output voltage ramps up and ramps down to and from the voltage defined by VOUT_MARGIN_Low in a time defined by (VOUT_MARGIN_Low*TON_RISE)/VOUT_COMMAND and (VOUT_MARGIN_Low*TON_FALL)/VOUT_COMMAND respectively. However, if this command is issued when the output is up and in steady state, the time to transition to the new commanded voltage (provided the OPERATION command is set to Margin Low) is dictated by VOUT_TRANSITION_RATE." & vbCrLf)
        AppendRegularText(txtHelp, "VOUT_MARGIN_Low is inactivated upon the negative going edge of the ENABLE pin. Upon an ensuing positive going edge on ENABLE the output will ramp to the OTP VBOOT value, and await a new VOUT_COMMAND or MARGIN command." & vbCrLf)
        AddHandlers()
        txtHelp.ReadOnly = True
    End Sub
    Public Sub AddHandlers()
        ' Each call adds one more subscription, so the handler runs once per call made.
        AddHandler nudVoutMarginLow.ValueChanged, AddressOf nudVout_ValueChanged
    End Sub
    Private Sub nudVout_LostFocus1(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudVoutMarginLow.LostFocus
        ' Controls(1) is the control's edit box; if the user left it empty, the value is set back
        ' to 0 on leaving.
        If nudVoutMarginLow.Controls(1).Text = "" Then
            SetValue(nudVoutMarginLow, 0)
        End If
    End Sub
    Private Sub nudVout_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' Recomputes the label only when PMBusOK is 2; otherwise the label is left as it was.
        If Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusOK = 2 Then

            ' This local hides the exponent field. For Manhattan neither Select matches, so vout
            ' stays 0 and the label shows "Vout = 0 V".
            Dim exponent As Single
            Dim vout As Single

            Select Case Device(SelectedDeviceIndex).Family
                Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"

                    Dim voutModeIndex As Integer = CommandName2Index(SelectedDeviceIndex, SelectedLoopIndex, "VOUT_MODE")
                    Dim bin As String = Byte2Bin(Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusReadBuffer(voutModeIndex, 1))
                    bin = bin.Substring(3)
                    exponent = Sbin2Sng(bin)  'get Exponent from PMBus
            End Select

            Select Case Device(SelectedDeviceIndex).Family
                Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"

                    Dim index As Integer = CommandName2Index(SelectedDeviceIndex, SelectedLoopIndex, "VOUT_COMMAND")
                    Dim voutValue As Integer = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusReadBuffer(index, 2) * 256 + Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusReadBuffer(index, 1)
                    vout = voutValue * Math.Pow(2, exponent)
            End Select

            ' Same percentage rule as UpdateUC, but using the exponent read just above rather than
            ' the field.
            If vout > 0 Then
                Dim percent As Single = (Convert.ToSingle(nudVoutMarginLow.Value) - vout) / vout
                If percent = 0 Then
                    lblPercent.Text = "Margin Low = Vout"
                ElseIf percent > 0 Then
                    lblPercent.Text = CStr(Format(percent, "#0.0%")) & " above Vout"
                Else
                    lblPercent.Text = CStr(Format(-percent, "#0.0%")) & " below Vout"
                End If
            Else
                lblPercent.Text = "Vout = 0 V"
            End If
        End If

    End Sub

End Class
