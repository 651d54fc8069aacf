''' <summary>
''' A user control that shows, reads and writes the transition rate (PMBus command &amp;H27) of the
''' selected device loop as a two-byte linear value, where the top five bits of the word hold the
''' exponent and the lower eleven bits hold the mantissa. A value arrives through UpdateUC or
''' btnRead, is decoded, clamped to the box maximum and placed in nudTransitionRate; btnWrite
''' encodes the box value back into two bytes. For Manhattan, the radio buttons pick the exponent,
''' which sets the step, decimal places and maximum of the box; CustomizeUC sets the help text and
''' resolution controls per family. formLoaded keeps the snapping handler idle until Load.
''' </summary>
Public Class C27UC
    ''' <summary>
    ''' Stays False until the Load event, so nudVout_ValueChanged ignores values set while the
    ''' control is built or first set up.
    ''' </summary>
    Dim formLoaded As Boolean = False
    Public Sub New()
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' Takes a raw word with the low byte in value(0) and the high byte in value(1), so it needs at
    ''' least two elements; it decodes like btnRead but with no bus read.
    ''' </summary>
    Public WriteOnly Property UpdateUC As Byte()
        Set(ByVal value As Byte())
            Dim Exp, Mant, BinaryString As String
            Dim result As Single
            ' High byte first, so the string runs from most to least significant bit; the split at
            ' five needs a 16-character string. If Byte2Bin gives eight digits, bytes {&H10, &HF8}
            ' give exponent "11111" and mantissa "00000010000", which the Case table pairs with
            ' 0.5 steps, so 16 * 0.5 = 8.
            BinaryString = Byte2Bin(value(1)) & Byte2Bin(value(0))
            Mant = BinaryString.Substring(5)
            Exp = BinaryString.Substring(0, 5)
            'Convert the linear format
            result = Sbin2Sng(Mant) * 2 ^ Sbin2Sng(Exp)
            ' Only Manhattan changes resolution; other families keep the step and maximum
            ' CustomizeUC set. An exponent pattern not in the table leaves the box settings as
            ' they were.
            If Device(SelectedDeviceIndex).Family = "Manhattan" Then
                Select Case Exp
                    Case "00000"
                        ' Checking a radio button runs rad1_CheckedChanged, which sets Maximum to
                        ' 128, 127.875 or 63.9375. The assignments below must follow it to put back the device
                        ' limit.
                        rad1.Checked = True
                        nudTransitionRate.Increment = 1
                        nudTransitionRate.DecimalPlaces = 0
                        nudTransitionRate.Maximum = 127
                    Case "11111"
                        rad0p5.Checked = True
                        nudTransitionRate.Increment = 0.5
                        nudTransitionRate.DecimalPlaces = 1
                        nudTransitionRate.Maximum = 127.5
                    Case "11110"
                        rad0p25.Checked = True
                        nudTransitionRate.Increment = 0.25
                        nudTransitionRate.DecimalPlaces = 2
                        nudTransitionRate.Maximum = 127.75
                    Case "11101"
                        rad0p125.Checked = True
                        nudTransitionRate.Increment = 0.125
                        nudTransitionRate.DecimalPlaces = 3
                        nudTransitionRate.Maximum = 127.875
                    Case "11100"
                        rad0p0625.Checked = True
                        nudTransitionRate.Increment = 0.0625
                        nudTransitionRate.DecimalPlaces = 4
                        nudTransitionRate.Maximum = 63.9375
                End Select
            End If
            ' Only the upper bound is clamped here; nothing limits a negative result.
            If result > nudTransitionRate.Maximum Then result = nudTransitionRate.Maximum
            SetValue(nudTransitionRate, result)
            ' The shown value no longer matches the last bus exchange, so both status marks are
            ' cleared.
            picRead.Image = Nothing
            picWrite.Image = Nothing
        End Set
    End Property
    Private Sub btnRead_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRead.Click
        Dim ByteDatas(1) As Byte
        Dim Address As Byte
        Dim Exp, Mant, BinaryString As String
        Dim result As Single
        ' Doubling shifts the 7-bit PMBus address left by one into the 8-bit address form, for
        ' example &H40 becomes &H80.
        Address = 2 * Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress
        picRead.Image = Nothing
        picWrite.Image = Nothing
        ' Success of the read is judged by the shared UsbError flag, not by the returned bytes.
        ByteDatas = pmbReadWord(Address, &H27)
        If UsbError = 0 Then
            picRead.Image = My.Resources.Ok
            BinaryString = Byte2Bin(ByteDatas(1)) & Byte2Bin(ByteDatas(0))
            Mant = BinaryString.Substring(5)
            Exp = BinaryString.Substring(0, 5)
            'Update Exp and resolutions
            If Device(SelectedDeviceIndex).Family = "Manhattan" Then
                ' Same exponent table as UpdateUC; the resolution is set before the value is
                ' clamped, so the clamp below uses the maximum for the exponent just read.
                Select Case Exp
                    Case "00000"
                        rad1.Checked = True
                        nudTransitionRate.Increment = 1
                        nudTransitionRate.DecimalPlaces = 0
                        nudTransitionRate.Maximum = 127
                    Case "11111"
                        rad0p5.Checked = True
                        nudTransitionRate.Increment = 0.5
                        nudTransitionRate.DecimalPlaces = 1
                        nudTransitionRate.Maximum = 127.5
                    Case "11110"
                        rad0p25.Checked = True
                        nudTransitionRate.Increment = 0.25
                        nudTransitionRate.DecimalPlaces = 2
                        nudTransitionRate.Maximum = 127.75
                    Case "11101"
                        rad0p125.Checked = True
                        nudTransitionRate.Increment = 0.125
                        nudTransitionRate.DecimalPlaces = 3
                        nudTransitionRate.Maximum = 127.875
                    Case "11100"
                        rad0p0625.Checked = True
                        nudTransitionRate.Increment = 0.0625
                        nudTransitionRate.DecimalPlaces = 4
                        nudTransitionRate.Maximum = 63.9375
                End Select
            End If
            'Convert the linear format
            result = Sbin2Sng(Mant) * 2 ^ Sbin2Sng(Exp)
            If result > nudTransitionRate.Maximum Then result = nudTransitionRate.Maximum
            SetValue(nudTransitionRate, result)
        Else
            ' A failed read leaves the box value unchanged and only shows the error mark.
            picRead.Image = My.Resources.Close
        End If
    End Sub

    ''' <summary>
    ''' Encodes the box value using the exponent chosen by family or radio button, then writes both
    ''' bytes with command &amp;H27.
    ''' </summary>
    Private Sub btnWrite_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnWrite.Click
        Dim Address As Byte
        Dim Exp, Mant As Single
        Dim LowByte, HighByte As Byte
        Dim result As Integer
        Address = 2 * Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress
        picRead.Image = Nothing
        picWrite.Image = Nothing
        'Set Exponent as per default or table
        Select Case Device(SelectedDeviceIndex).Family
            ' These families always use exponent -3, which matches the 0.125 step CustomizeUC
            ' gives them.
            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                Exp = -3
            ' Manhattan and any family not listed above take the exponent from the radio buttons;
            ' if none is checked the chain ends at -4.
            Case Else
                If rad1.Checked Then Exp = 0 _
                Else If rad0p5.Checked Then Exp = -1 _
                Else If rad0p25.Checked Then Exp = -2 _
                Else If rad0p125.Checked Then Exp = -3 _
                Else Exp = -4
        End Select
        'Find the value of the Mantissa
        Mant = Math.Round(nudTransitionRate.Value / (2 ^ (Exp)))
        'Convert individually for output
        LowByte = Mant Mod 256
        ' The mantissa is the value divided by 2^Exp and rounded, e.g. 12.3 at exponent -3 gives
        ' 98.4, so Mant 98 and LowByte 98. The five exponent bits plus three zero bits fill the
        ' top of the high byte, and Mant \ 256 adds mantissa bits 8 to 10. The box maxima keep
        ' Mant at or below 1023, so these bits never reach the exponent field.
        HighByte = Bin2Byte(Sng2Bin(Exp, 5) & "000") + CByte(Mant \ 256)
        'Write to device
        result = pmbWriteWord(Address, &H27, LowByte, HighByte)
        ' Unlike the read, the write reports success through its return value, with 0 meaning
        ' success.
        If result = 0 Then
            picWrite.Image = My.Resources.Ok
        Else
            picWrite.Image = My.Resources.Close
        End If
    End Sub

    ''' <summary>
    ''' One handler serves all five radio buttons, so it runs for both the button being cleared and
    ''' the one being set. Each branch first rounds the value to the new step, then changes decimal
    ''' places, step and maximum. Example: 10.3 at 0.25 gives 41.2, rounded to 41, so 10.25;
    ''' Math.Round rounds halves to even, so 10.125 gives 40.5, then 40, so 10.0.
    ''' </summary>
    Private Sub rad1_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rad1.CheckedChanged, rad0p5.CheckedChanged, rad0p25.CheckedChanged, rad0p125.CheckedChanged, rad0p0625.CheckedChanged
        Dim tempmant As Single
        If rad1.Checked = True Then
            SetValue(nudTransitionRate, CSng(Math.Round(nudTransitionRate.Value)))
            nudTransitionRate.DecimalPlaces = 0
            nudTransitionRate.Increment = 1
            ' The maxima of 128 here differ from the per-exponent limits that UpdateUC and
            ' btnRead set.
            nudTransitionRate.Maximum = 128
        ElseIf rad0p5.Checked = True Then
            tempmant = Math.Round((nudTransitionRate.Value) / 0.5)
            SetValue(nudTransitionRate, 0.5 * tempmant)
            nudTransitionRate.DecimalPlaces = 1
            nudTransitionRate.Increment = 0.5
            nudTransitionRate.Maximum = 128
        ElseIf rad0p25.Checked = True Then
            tempmant = Math.Round((nudTransitionRate.Value) / 0.25)
            SetValue(nudTransitionRate, 0.25 * tempmant)
            nudTransitionRate.DecimalPlaces = 2
            nudTransitionRate.Increment = 0.25
            nudTransitionRate.Maximum = 128
        ElseIf rad0p125.Checked = True Then
            tempmant = Math.Round((nudTransitionRate.Value) / 0.125)
            SetValue(nudTransitionRate, 0.125 * tempmant)
            nudTransitionRate.DecimalPlaces = 3
            nudTransitionRate.Increment = 0.125
            nudTransitionRate.Maximum = 127.875
        Else
            tempmant = Math.Round((nudTransitionRate.Value) / 0.0625)
            SetValue(nudTransitionRate, 0.0625 * tempmant)
            nudTransitionRate.DecimalPlaces = 4
            nudTransitionRate.Increment = 0.0625
            nudTransitionRate.Maximum = 63.9375
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds the help text for the current family. Manhattan shows the resolution panel and
    ''' calls rad1_CheckedChanged directly to apply whichever button is checked. The other listed
    ''' families hide the panel and fix a 0.125 step, while any family not listed gets empty help
    ''' and unchanged controls.
    ''' </summary>
    Public Sub CustomizeUC()
        txtHelp.Clear()
        Select Case Device(SelectedDeviceIndex).Family
            Case "Manhattan"
                AppendRegularText(txtHelp, "When the device receives either a VOUT_COMMAND or OPERATION (Margin High, Margin Low, Margin Off) that causes the output voltage to change, this command sets the rate in mV/μs at which the output should change voltage. This commanded rate of change does not apply when the unit is commanded to turn on or to turn off." & vbNewLine & vbNewLine)
                AppendRegularText(txtHelp, "This command has two data bytes formatted in the Linear Data format. The range of values supported by Manhattan is shown in the table below:" & vbNewLine & vbNewLine)
                AppendBoldText(txtHelp, "Exponent  Range       Resolution" & vbNewLine)
                AppendRegularText(txtHelp, "0           0-127          1 mV/us" & vbNewLine)
                AppendRegularText(txtHelp, "-1        0-127.5          0.5 mV/us" & vbNewLine)
                AppendRegularText(txtHelp, "-2       0-127.75         0.25 mV/us" & vbNewLine)
                AppendRegularText(txtHelp, "-3     0-127.875         0.125 mV/us" & vbNewLine)
                AppendRegularText(txtHelp, "-4     0-63.9375          0.0625 mV/us" & vbNewLine & vbNewLine)
                AppendRegularText(txtHelp, "A transition rate of 0 tells the device to complete the transition as fast as possible." & vbNewLine & vbNewLine)
                AppendRegularText(txtHelp, "Any attempt to set an exponent other than listed above or to set the transition to a negative value will be rejected and result in an invalid data CML fault as follows:" & vbNewLine & vbNewLine)
                AppendRegularText(txtHelp, "   • NACK the unsupported/invalid data bytes received before the next STOP condition," & vbNewLine)
                AppendRegularText(txtHelp, "   • Flush or ignore the received command code and any received data, " & vbNewLine)
                AppendRegularText(txtHelp, "   • Set the CML bit in the STATUS_BYTE, " & vbNewLine)
                AppendRegularText(txtHelp, "   • Set the Invalid Or Unsupported Data Received bit in the STATUS_CML register " & vbNewLine)
                AppendRegularText(txtHelp, "   • Notify the host by pulling down SAlert")
                pnlResolution.Visible = True
                rad1_CheckedChanged(Me, EventArgs.Empty)
            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                AppendRegularText(txtHelp, "This command specifies the output slew rate during regulation. It does not apply to the initial voltage ramp from 0 volts (turning on, controlled by TON_RISE) or the ramp to 0 volts (turning off, controlled by TOFF_FALL).")
                pnlResolution.Visible = False
                nudTransitionRate.Increment = 0.125
                nudTransitionRate.Maximum = 127.875
        End Select
        ' The help box is made read-only after filling, so the Append calls run first.
        txtHelp.ReadOnly = True
    End Sub
    ''' <summary>
    ''' When the user leaves the box with its text cleared, the value is reset to 0 so the box is
    ''' not left blank.
    ''' </summary>
    Private Sub nudVout_LostFocus1(ByVal sender As Object, ByVal e As EventArgs) Handles nudTransitionRate.LostFocus
        If nudTransitionRate.Controls(1).Text = "" Then
            SetValue(nudTransitionRate, 0)
        End If
    End Sub
    Private Sub nudVout_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudTransitionRate.ValueChanged
        If formLoaded = False Then Exit Sub
        ' A nonzero remainder counts as True, so any value off the current step is snapped to the
        ' nearest multiple, e.g. 10.3 with step 0.25 gives remainder 0.05 and becomes 10.25. A
        ' value already on the step gives remainder 0, so a repeat event changes nothing.
        If nudTransitionRate.Value Mod nudTransitionRate.Increment Then
            SetValue(nudTransitionRate, Math.Round(nudTransitionRate.Value / nudTransitionRate.Increment) * nudTransitionRate.Increment)
        End If
    End Sub
    Private Sub C27UC_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' From here on, value changes are snapped to the step.
        formLoaded = True
    End Sub
End Class
