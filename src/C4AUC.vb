' A user control for reading and writing a device's IOUT_OC_WARN_LIMIT word over PMBus and showing
' it in one numeric box. CustomizeUC sets that box's maximum, step and help text from the selected
' device family and loop. The read button and the UpdateUC property decode the 16-bit word into
' amperes. The write button encodes the box value with the exponent that family expects. The
' picRead and picWrite icons are cleared at each start and then show Ok or Close for the last read
' or write.
Imports System.Math

Public Class C4AUC

    Private Resolution As Single

#Region "Public functionality"

    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Takes a word already read elsewhere as two bytes, low byte first. It decodes it the same way
    ''' btnRead_Click does and clears both status icons.
    ''' </summary>
    Public WriteOnly Property UpdateUC() As Byte()
        Set(ByVal Value As Byte())
            Dim upper As String
            Dim lower As String

            ' The high byte comes first so the string reads as the 16-bit word, most significant
            ' bit first.
            Dim result As String = Byte2Bin(Value(1)) + Byte2Bin(Value(0))
            ' In the PMBus Linear format the top 5 bits are the exponent and the low 11 bits are
            ' the mantissa, giving amperes = mantissa * 2 ^ exponent.
            lower = result.Substring(5)
            upper = result.Substring(0, 5)

            SetValue(Me.nudIoutOCWarnLimit, Sbin2Sng(lower) * 2 ^ Sbin2Sng(upper))

            Me.picRead.Image = Nothing
            Me.picWrite.Image = Nothing

        End Set
    End Property

#End Region

#Region "Read/Write Control"
    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click
        Dim Data(1) As Byte
        ' The device's PMBus address is doubled to place it in the upper 7 bits of the bus address
        ' byte.
        Dim Address As Byte = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2
        Me.picRead.Image = Nothing
        Me.picWrite.Image = Nothing
        Data = pmbReadWord(Address, Command.IOUT_OC_WARN_LIMIT_4A)
        ' UsbError is checked instead of Data, so a failed read leaves the box unchanged and only
        ' shows the Close icon.
        If UsbError = 0 Then
            Me.picRead.Image = My.Resources.Ok
            Dim upper As String
            Dim lower As String

            ' The exponent is taken from the word itself, so this decoding works for both the -1
            ' and +1 exponent families.
            Dim result As String = Byte2Bin(Data(1)) + Byte2Bin(Data(0))
            lower = result.Substring(5)
            upper = result.Substring(0, 5)

            SetValue(Me.nudIoutOCWarnLimit, Sbin2Sng(lower) * 2 ^ Sbin2Sng(upper))
        Else
            Me.picRead.Image = My.Resources.Close
        End If

    End Sub

    Private Sub btnWrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWrite.Click
        Dim lowByte As Byte
        Dim highByte As Byte
        Dim Address As Byte = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2
        Dim Written As Integer
        Me.picRead.Image = Nothing
        Me.picWrite.Image = Nothing

        ' Create Data bytes according to data format representation
        Dim Filtered As Single
        Select Case Device(SelectedDeviceIndex).Family
            Case "Manhattan"
                ' With exponent -1 the mantissa is amps / 0.5. For example, 100.5 A becomes 201,
                ' giving a low byte of 201 and a high byte of 0xF8.
                Filtered = Math.Round(Convert.ToDouble(Me.nudIoutOCWarnLimit.Value) / 0.5)
                lowByte = CType(Filtered Mod 256, Byte)
                ' Bin2Byte("11111000") puts exponent -1 (11111) in the top 5 bits. Adding Filtered
                ' \ 256 carries the mantissa's upper bits into the low 3 bits. At the 118 A
                ' maximum the mantissa is 236, so that addition is 0.
                highByte = Bin2Byte("11111000") + CType(Filtered, Long) \ 256

            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "Rangeley", "SugarloafR0", "SugarloafR1"
                ' With exponent +1 the mantissa is amps / 2. Math.Round on a Decimal rounds halves
                ' to even, but ValueChanged normally keeps the value even already.
                Filtered = Math.Round(Decimal.Divide(Me.nudIoutOCWarnLimit.Value, 2))
                lowByte = CType(Filtered Mod 256, Byte)
                ' "00001000" holds exponent +1 in the top 5 bits. For example, 1022 A gives
                ' mantissa 511, so the low byte is 255 and the high byte is 0x08 + 1 = 0x09.
                highByte = Bin2Byte("00001000") + CType(Filtered, Long) \ 256
        End Select

        ' For a family not listed above both bytes stay 0, and that word is still written.
        Written = pmbWriteWord(Address, Command.IOUT_OC_WARN_LIMIT_4A, lowByte, highByte)

            If Written = 0 Then
                Me.picWrite.Image = My.Resources.Ok
            Else
                Me.picWrite.Image = My.Resources.Close
            End If

    End Sub
#End Region

#Region "Functions to read UC"
    ''' <summary>
    ''' Reads SelectedDeviceIndex and SelectedLoopIndex at the time of the call. It sets the box
    ''' limits that the write encoding relies on: 118 A in 0.5 A steps for exponent -1, and 510 or
    ''' 1022 A in 2 A steps for exponent +1. For an unlisted family the box settings are left as
    ''' they were and the help stays empty.
    ''' </summary>
    Public Sub CustomizeUC()

        Me.txtHelp.Clear()

        Select Case Device(SelectedDeviceIndex).Family
            Case "Manhattan"
                AppendRegularText(Me.txtHelp, "The IOUT_OC_FAULT_LIMIT command sets the value of the output current, in amperes, that causes an overcurrent warning. This command has two data bytes  formatted in the Linear Data format. Manhattan supports a resolution of 0.5A for this command, implying that the data word must have an exponent of -1. " & vbCrLf & vbCrLf)
                Me.nudIoutOCWarnLimit.Maximum = 118
                Me.nudIoutOCWarnLimit.Increment = 0.5
                Me.nudIoutOCWarnLimit.DecimalPlaces = 1
                Me.nudIoutOCWarnLimit.ReadOnly = False
                Me.btnWrite.Visible = True

            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "Rangeley"
                AppendRegularText(Me.txtHelp, "The IOUT_OC_WARN_LIMIT command sets the threshold, in amperes, for the output overcurrent warning. " & vbCrLf & vbCrLf)
                AppendRegularText(Me.txtHelp, "The range is 0 to 510A with a resolution of 2A. Only an exponent of +1 is accepted." & vbCrLf & vbCrLf)
                AppendRegularText(Me.txtHelp, "Any attempt to set an exponent other than 1, or to set a negative threshold will be rejected and result in an Invalid Data CML fault as follows:" & vbCrLf & vbCrLf)
                AppendRegularText(Me.txtHelp, "•" & vbTab & "NACK the unsupported/invalid data bytes received before the next STOP condition, " & vbCrLf & vbCrLf)
                AppendRegularText(Me.txtHelp, "•" & vbTab & "Flush or ignore the received command code and any received data,  " & vbCrLf & vbCrLf)
                AppendRegularText(Me.txtHelp, "•" & vbTab & "Set the CML bit in the STATUS_BYTE,  " & vbCrLf & vbCrLf)
                AppendRegularText(Me.txtHelp, "•" & vbTab & "Set the Invalid Or Unsupported Data Received bit in the STATUS_CML register   " & vbCrLf & vbCrLf)
                AppendRegularText(Me.txtHelp, "•" & vbTab & "Notify the host by pulling down SALERT " & vbCrLf & vbCrLf)
                Me.btnWrite.Visible = True
                Me.nudIoutOCWarnLimit.Maximum = 510
                Me.nudIoutOCWarnLimit.Increment = 2
                Me.nudIoutOCWarnLimit.DecimalPlaces = 0
                Me.nudIoutOCWarnLimit.ReadOnly = False
                Me.btnWrite.Visible = True

            Case "SugarloafR0", "SugarloafR1"

                AppendRegularText(Me.txtHelp, "The IOUT_OC_WARN_LIMIT command sets the threshold, in amperes, for the output overcurrent warning. " & vbCrLf & vbCrLf)
                AppendRegularText(Me.txtHelp, "The range is 0 to 1022A with a resolution of 2A. Only an exponent of +1 is accepted." & vbCrLf & vbCrLf)
                AppendRegularText(Me.txtHelp, "Any attempt to set an exponent other than 1, or to set a negative threshold will be rejected and result in an Invalid Data CML fault as follows:" & vbCrLf & vbCrLf)
                AppendRegularText(Me.txtHelp, "•" & vbTab & "NACK the unsupported/invalid data bytes received before the next STOP condition, " & vbCrLf & vbCrLf)
                AppendRegularText(Me.txtHelp, "•" & vbTab & "Flush or ignore the received command code and any received data,  " & vbCrLf & vbCrLf)
                AppendRegularText(Me.txtHelp, "•" & vbTab & "Set the CML bit in the STATUS_BYTE,  " & vbCrLf & vbCrLf)
                AppendRegularText(Me.txtHelp, "•" & vbTab & "Set the Invalid Or Unsupported Data Received bit in the STATUS_CML register   " & vbCrLf & vbCrLf)
                AppendRegularText(Me.txtHelp, "•" & vbTab & "Notify the host by pulling down SALERT " & vbCrLf & vbCrLf)
                Me.btnWrite.Visible = True

                ' The text appended just above is cleared here. For these families the help and
                ' maximum are rebuilt according to the loop.
                Me.txtHelp.Clear()
                ' Loop 0 gets the wider 0–1022 A range, whose mantissa needs more than 8 bits.
                ' Every other loop gets 0–510 A, whose mantissa fits in the low byte.
                If SelectedLoopIndex = 0 Then
                    AppendRegularText(Me.txtHelp, "The IOUT_OC_WARN_LIMIT command sets the threshold, in amperes, for the output overcurrent warning. " & vbCrLf & vbCrLf)
                    AppendRegularText(Me.txtHelp, "The range is 0 to 1022A with a resolution of 2A. Only an exponent of +1 is accepted." & vbCrLf & vbCrLf)
                    AppendRegularText(Me.txtHelp, "Any attempt to set an exponent other than 1, or to set a negative threshold will be rejected and result in an Invalid Data CML fault as follows:" & vbCrLf & vbCrLf)
                    AppendRegularText(Me.txtHelp, "•" & vbTab & "NACK the unsupported/invalid data bytes received before the next STOP condition, " & vbCrLf & vbCrLf)
                    AppendRegularText(Me.txtHelp, "•" & vbTab & "Flush or ignore the received command code and any received data,  " & vbCrLf & vbCrLf)
                    AppendRegularText(Me.txtHelp, "•" & vbTab & "Set the CML bit in the STATUS_BYTE,  " & vbCrLf & vbCrLf)
                    AppendRegularText(Me.txtHelp, "•" & vbTab & "Set the Invalid Or Unsupported Data Received bit in the STATUS_CML register   " & vbCrLf & vbCrLf)
                    AppendRegularText(Me.txtHelp, "•" & vbTab & "Notify the host by pulling down SALERT " & vbCrLf & vbCrLf)

                    Me.nudIoutOCWarnLimit.Maximum = 1022

                Else
                    AppendRegularText(Me.txtHelp, "The IOUT_OC_WARN_LIMIT command sets the threshold, in amperes, for the output overcurrent warning. " & vbCrLf & vbCrLf)
                    AppendRegularText(Me.txtHelp, "The range is 0 to 510A with a resolution of 2A. Only an exponent of +1 is accepted." & vbCrLf & vbCrLf)
                    AppendRegularText(Me.txtHelp, "Any attempt to set an exponent other than 1, or to set a negative threshold will be rejected and result in an Invalid Data CML fault as follows:" & vbCrLf & vbCrLf)
                    AppendRegularText(Me.txtHelp, "•" & vbTab & "NACK the unsupported/invalid data bytes received before the next STOP condition, " & vbCrLf & vbCrLf)
                    AppendRegularText(Me.txtHelp, "•" & vbTab & "Flush or ignore the received command code and any received data,  " & vbCrLf & vbCrLf)
                    AppendRegularText(Me.txtHelp, "•" & vbTab & "Set the CML bit in the STATUS_BYTE,  " & vbCrLf & vbCrLf)
                    AppendRegularText(Me.txtHelp, "•" & vbTab & "Set the Invalid Or Unsupported Data Received bit in the STATUS_CML register   " & vbCrLf & vbCrLf)
                    AppendRegularText(Me.txtHelp, "•" & vbTab & "Notify the host by pulling down SALERT " & vbCrLf & vbCrLf)

                    Me.nudIoutOCWarnLimit.Maximum = 510
                End If

                ' An increment of exactly 2 is what nudIoutOCWarnLimit_ValueChanged uses to know
                ' that even values are required.
                Me.nudIoutOCWarnLimit.Increment = 2
                Me.nudIoutOCWarnLimit.DecimalPlaces = 0
                Me.nudIoutOCWarnLimit.ReadOnly = False
                Me.btnWrite.Visible = True

        End Select

        Me.txtHelp.ReadOnly = True
    End Sub

    ''' <summary>
    ''' Controls(1) is the NumericUpDown's edit text. If the user empties it and leaves, the value
    ''' is set to 0 so a later write does not use a stale number.
    ''' </summary>
    Private Sub nudVout_LostFocus1(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudIoutOCWarnLimit.LostFocus
        If Me.nudIoutOCWarnLimit.Controls(1).Text = "" Then
            SetValue(Me.nudIoutOCWarnLimit, 0)
        End If
    End Sub

    Private Sub nudIoutOCWarnLimit_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudIoutOCWarnLimit.ValueChanged
        ' This applies only in 2 A mode, because the encoded mantissa is value / 2 and an odd
        ' value cannot be represented.
        If Me.nudIoutOCWarnLimit.Increment = 2 AndAlso Me.nudIoutOCWarnLimit.Value Mod 2 <> 0 Then
            ' Convert.ToInt32 rounds halves to even. So 7 gives 3.5, which becomes 4 and then 8,
            ' while 5 gives 2.5, which becomes 2 and then 4. The result is always even, so a
            ' second ValueChanged changes nothing.
            SetValue(Me.nudIoutOCWarnLimit, Convert.ToInt32(Decimal.Divide(Me.nudIoutOCWarnLimit.Value, 2)) * 2)
        End If
    End Sub

#End Region

End Class
