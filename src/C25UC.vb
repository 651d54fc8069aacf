' Shows and edits a PMBus margin-high output voltage for the selected device loop, held in linear
' form as a 16-bit mantissa times 2 to the power of an exponent. The UpdateUC setter decodes the
' bytes handed to it, takes the exponent from the device family (fixed at -8, or from the loop's
' buffered VOUT_MODE byte), stores it in the exponent field, and fills the numeric box and a label
' comparing the margin with the VOUT_COMMAND voltage. The Read and Write buttons talk to the
' device directly and scale by that stored exponent, so UpdateUC must have run first for them to
' be correct. CustomizeUC fills the help box and attaches the ValueChanged handler that keeps the
' percentage label current while the user edits.
Imports System
Imports System.Drawing
Imports System.Drawing.Color
Imports System.ComponentModel
Imports System.ComponentModel.ByteConverter
Imports System.Windows.Forms
Imports System.Windows.Forms.DataVisualization.Charting
Imports BelbeTia.UsbCommandModule

Public Class C25UC

    ''' <summary>
    ''' Exponent shared by UpdateUC, btnRead and btnWrite; only UpdateUC assigns it, and only for
    ''' the listed families. It starts at 0, so before UpdateUC runs the raw mantissa is used
    ''' unscaled.
    ''' </summary>
    Dim exponent As Single

    Sub New()
        InitializeComponent()
    End Sub

    '  Update the tuning controls.
    Public WriteOnly Property UpdateUC() As Byte()
        Set(ByVal value() As Byte)
            Dim i As Integer
            Dim vMag As Integer
            Dim index As Integer

            ' Get the data.
            Dim value_length = value.Length - 1
            ' Bytes arrive low byte first, so {&H66, &H02} gives 102 + 2*256 = 614; CInt throws on
            ' overflow if four or more bytes produce a value above Integer range.
            For i = 0 To value_length
                vMag = CInt(vMag + value(i) * 256 ^ i)
            Next i

            ' For a family not listed here the exponent keeps whatever value it had from an
            ' earlier call.
            Select Case GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family
                Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "Manhattan", "Rangeley", "SugarloafR0", "SugarloafR1"
                    ' In PMBus 1.2, the exponent is only derived from VOUT_MODE. This is the exponent mode.
                    Select Case GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family
                        Case "Manhattan"
                            exponent = -8 'Manhattan is fixed at -8. Rangeley seems to need to read it from Vout_Mode.
                        Case Else
                            ' This is the exponent mode.
                            index = CommandName2Index(GlobalVariables.SelectedDeviceIndex, GlobalVariables.SelectedLoopIndex, "VOUT_MODE")
                            ' Only byte 1 of the VOUT_MODE buffer entry is used; in PMBus its top
                            ' three bits are the mode and its low five bits a two's-complement
                            ' exponent.
                            Dim TempVoutMode As String = Byte2Bin(GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(GlobalVariables.SelectedLoopIndex).PMBusReadBuffer(index, 1))
                            ' Dropping the first three characters of the binary string leaves the
                            ' five exponent bits, e.g. "00010111" becomes "10111", which in two's
                            ' complement is -9.
                            Dim ExponentMode As String = TempVoutMode.Substring(3)
                            exponent = Sbin2Sng(ExponentMode)
                    End Select
            End Select

            ' Get the margin high voltage from the chosen register.
            Dim mvout As Single = vMag * (2 ^ exponent)
            ' The value shown in the box is capped at 5 here, while btnRead caps it at 128.
            If mvout > 5 Then
                SetValue(nudVoutMarginHigh, 5)
            Else
                SetValue(nudVoutMarginHigh, mvout)
            End If

            ' Get the margin high voltage percent above Vout:  (Margin high - Vout) / Vout * 100
            Dim vout As Single, margin_percent As Single
            Select Case GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family
                Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "Manhattan", "Rangeley", "SugarloafR0", "SugarloafR1"
                    ' VOUT_COMMAND is read from the buffer entry's bytes 1 (low) and 2 (high), not
                    ' from the device, so the label reflects the last buffered read.
                    index = CommandName2Index(GlobalVariables.SelectedDeviceIndex, GlobalVariables.SelectedLoopIndex, "VOUT_COMMAND")
                    Dim buffer_index1 As Single = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(GlobalVariables.SelectedLoopIndex).PMBusReadBuffer(index, 1)
                    Dim buffer_index2 As Single = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(GlobalVariables.SelectedLoopIndex).PMBusReadBuffer(index, 2)
                    Dim vout_magnitude As Single = buffer_index2 * 256 + buffer_index1
                    ' With exponent -9 and a mantissa of 614, vout = 614 / 512, about 1.199 V.
                    vout = vout_magnitude * (2 ^ exponent)
            End Select

            ' For an unlisted family vout is never assigned and stays 0, so the label always shows
            ' "Vout = 0 V".
            If vout > 0 Then
                ' The ratio is relative to vout, e.g. margin 1.05 V over vout 1.0 V gives 0.05,
                ' which the "%" format multiplies by 100 and shows as "5.0% above Vout".
                margin_percent = (Convert.ToSingle(nudVoutMarginHigh.Value) - vout) / vout
                If margin_percent = 0 Then
                    lblPercent.Text = "Margin High = Vout"
                ElseIf margin_percent > 0 Then
                    lblPercent.Text = Format(margin_percent, "#0.0%") + " above Vout"
                Else
                    lblPercent.Text = Format(-margin_percent, "#0.0%") + " below Vout"
                End If
            Else
                lblPercent.Text = "Vout = 0 V"
            End If


            ' Hide the status images.
            picRead.Image = Nothing
            picWrite.Image = Nothing
        End Set
    End Property


    Private Sub btnRead_Click(sender As Object, e As EventArgs) Handles btnRead.Click

        ' Process clicks of the Read button. Read the value and display it.
        '  Show errors if they occur.
        Dim vout As Single
        Dim data(1) As Byte
        ' Shifting the stored address left by one turns a 7-bit address into the 8-bit form the
        ' read expects; an address above 127 makes CByte throw.
        Dim address As Byte = CByte(GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(GlobalVariables.SelectedLoopIndex).PMBusAddress * 2)

        ' Hide the status images.
        picRead.Image = Nothing
        picWrite.Image = Nothing

        ' Command code 37 (hex 25) is VOUT_MARGIN_HIGH in PMBus; success is judged afterwards from
        ' the module's UsbError value.
        data = pmbReadWord(address, 37)
        If UsbError = 0 Then
            picRead.Image = My.Resources.Ok
            Dim vout_magnitude As Single
            Dim index As Integer
            ' The returned word is low byte first, matching the byte order that UpdateUC decodes.
            Dim mvout As Single = data(1) * 256 + data(0)
            Dim margin_percent As Single

            Select Case GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family
                Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "Manhattan", "Rangeley", "SugarloafR0", "SugarloafR1"
                    index = CommandName2Index(GlobalVariables.SelectedDeviceIndex, GlobalVariables.SelectedLoopIndex, "VOUT_COMMAND")
                    vout_magnitude = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(GlobalVariables.SelectedLoopIndex).PMBusReadBuffer(index, 2) * 256 + GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(GlobalVariables.SelectedLoopIndex).PMBusReadBuffer(index, 1)
                    ' This uses the exponent field as left by UpdateUC; the button does not read
                    ' VOUT_MODE itself.
                    vout = vout_magnitude * (2 ^ exponent)
            End Select

            ' Get the margin high voltage from the register.
            mvout = mvout * (2 ^ exponent)
            ' Values above 128 are clamped to 128 before going into the box.
            If mvout > 128 Then
                SetValue(nudVoutMarginHigh, 128)
            Else
                SetValue(nudVoutMarginHigh, mvout)
            End If

            ' Get the margin high voltage percent above Vout.
            If vout > 0 Then
                margin_percent = (Convert.ToSingle(nudVoutMarginHigh.Value) - vout) / vout
                If margin_percent = 0 Then
                    lblPercent.Text = "Margin High = Vout"
                ElseIf margin_percent > 0 Then
                    lblPercent.Text = Format(margin_percent, "#0.0%") + " above Vout"
                Else
                    lblPercent.Text = Format(-margin_percent, "#0.0%") + " below Vout"
                End If
            Else
                lblPercent.Text = "Vout = 0 V"
            End If
            ' The Ok image is set again at the end, after the label update has succeeded.
            picRead.Image = My.Resources.Ok
        Else
            ' On a USB error the box and label are left unchanged and only the Close image is
            ' shown.
            picRead.Image = My.Resources.Close
        End If
    End Sub

    Private Sub btnWrite_Click(sender As Object, e As EventArgs) Handles btnWrite.Click

        '  Respond to clicks of the Write button.  Write the displayed value
        '  and show errors if they occur.
        Dim result As Integer
        Dim address As Byte = CByte(GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(GlobalVariables.SelectedLoopIndex).PMBusAddress * 2)

        ' Hide the status images.
        picRead.Image = Nothing
        picWrite.Image = Nothing

        ' Converts volts back to a mantissa, e.g. 1.2 V with exponent -9 gives 614.4, rounded to
        ' 614; Math.Round sends exact halves to the nearest even number.
        Dim vMag As Single = Math.Round(Convert.ToDouble(nudVoutMarginHigh.Value) / (2 ^ exponent))
        ' Splits the mantissa low byte first: 614 becomes 102 and 2. A mantissa of 65536 or more
        ' makes CByte on the high byte throw.
        result = pmbWriteWord(address, 37, CByte(vMag Mod 256), CByte(vMag \ 256))
        ' A zero result from pmbWriteWord counts as success; any other value shows the Close
        ' image.
        If result = 0 Then
            picWrite.Image = My.Resources.Ok
        Else
            picWrite.Image = My.Resources.Close
        End If
    End Sub

    Public Sub CustomizeUC()
        ' Add help text for the selected command.
        AppendRegularText(txtHelp, "This is a command that is used to set the output voltage when the Operation command is set to Margin High. The exponent is set by VOUT_MODE." + vbCrLf)
        AppendRegularText(txtHelp, "During startup and shutdown the output voltage ramps up and ramps down to and from the voltage defined by VOUT_MARGIN_HIGH in a time defined by (VOUT_MARGIN_HIGH*TON_RISE)/VOUT_COMMAND and (VOUT_MARGIN_HIGH*TON_FALL)/VOUT_COMMAND respectively. However, if this command is issued when the output is up and in steady state, the time to transition to the new commanded voltage (provided the OPERATION command is set to Margin High) is dictated by VOUT_TRANSITION_RATE." + vbCrLf)
        AppendRegularText(txtHelp, "VOUT_MARGIN_HIGH is inactivated upon the negative going edge of the ENABLE pin. Upon an ensuing positive going edge on ENABLE the output will ramp to the OTP VBOOT value, and await a new VOUT_COMMAND or MARGIN command." + vbCrLf)

        ' Add a handler for value changes of the margin high voltage.
        AddHandlers()

        ' Don't allow users to type in the RichTextBoxes.
        txtHelp.ReadOnly = True
    End Sub

    Public Sub AddHandlers()
        ' Each call adds one more subscription, so calling CustomizeUC or AddHandlers again makes
        ' the handler run that many times per change.
        AddHandler nudVoutMarginHigh.ValueChanged, AddressOf nudVout_ValueChanged
    End Sub

    'This changes the percentage difference between the Margin High and VOUT_COMMAND
    Private Sub nudVout_ValueChanged(sender As Object, ByVal e As System.EventArgs)

        ' This local exponent shadows the class field, so recomputing it here never changes the
        ' value btnRead and btnWrite use.
        Dim vout As Single, exponent As Single, margin_percent As Single
        ' The label is only recalculated when the loop's PMBusOK equals 2; otherwise it keeps its
        ' previous text.
        If GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(GlobalVariables.SelectedLoopIndex).PMBusOK = 2 Then

            Select Case GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family
                Case "Manhattan"
                    ' Unlike UpdateUC, the exponent is chosen here in a single Select, with the
                    ' same -8 for that family and VOUT_MODE decoding for the rest.
                    exponent = -8 'Manhattan is fixed at -8.
                Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "Rangeley", "SugarloafR0", "SugarloafR1"
                    ' In PMBus 1.2, the exponent is only derived from VOUT_MODE. This is the exponent mode.
                    Dim index As Integer = CommandName2Index(GlobalVariables.SelectedDeviceIndex, GlobalVariables.SelectedLoopIndex, "VOUT_MODE")
                    Dim TempVoutMode As String = Byte2Bin(GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(GlobalVariables.SelectedLoopIndex).PMBusReadBuffer(index, 1))
                    Dim ExponentMode As String = TempVoutMode.Substring(3)
                    exponent = Sbin2Sng(ExponentMode)
            End Select

            ' Get the margin high voltage percent above Vout.
            Select Case GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family
                Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "Manhattan", "Rangeley", "SugarloafR0", "SugarloafR1"
                    Dim index As Integer = CommandName2Index(GlobalVariables.SelectedDeviceIndex, GlobalVariables.SelectedLoopIndex, "VOUT_COMMAND")
                    Dim buffer_index1 As Single = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(GlobalVariables.SelectedLoopIndex).PMBusReadBuffer(index, 1)
                    Dim buffer_index2 As Single = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(GlobalVariables.SelectedLoopIndex).PMBusReadBuffer(index, 2)
                    Dim vout_magnitude As Single = buffer_index2 * 256 + buffer_index1
                    vout = vout_magnitude * (2 ^ exponent)
            End Select

            ' Same percentage rule as in UpdateUC and btnRead, based on the new value in the box.
            If vout > 0 Then
                margin_percent = (Convert.ToSingle(nudVoutMarginHigh.Value) - vout) / vout
                If margin_percent = 0 Then
                    lblPercent.Text = "Margin High = Vout"
                ElseIf margin_percent > 0 Then
                    lblPercent.Text = Format(margin_percent, "#0.0%") + " above Vout"
                Else
                    lblPercent.Text = Format(-margin_percent, "#0.0%") + " below Vout"
                End If
            Else
                lblPercent.Text = "Vout = 0 V"
            End If
        End If

    End Sub

    Private Sub nudVout_LostFocus1(sender As Object, e As EventArgs) Handles nudVoutMarginHigh.LostFocus
        ' The child control at index 1 is the NumericUpDown's text entry box; if the user has
        ' cleared it, the value is reset to 0 so the box is not left blank.
        If nudVoutMarginHigh.Controls.Item(1).Text = "" Then
            SetValue(nudVoutMarginHigh, 0)
        End If
    End Sub

End Class
