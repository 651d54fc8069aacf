''' <summary>
''' Shows and edits the PMBus IOUT_CAL_OFFSET value (command &amp;H39) of the selected device loop
''' in a numeric control. Reading and UpdateUC both split the two bytes into the Linear format's
''' 5-bit exponent and 11-bit mantissa, and show mantissa times two to the exponent. Writing encodes
''' the control's value back with a fixed exponent chosen by device family. CustomizeUC sets the
''' control's range and step for that same family, so that entered values fit the 11-bit mantissa
''' that writing produces. Status icons report the result of the last read or write.
''' </summary>
Public Class C39UC

    Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ' Sub used to update usercontrol components when refreshing output data
    WriteOnly Property UpdateUC() As Byte()
        Set(ByVal value As Byte())
            Dim nudIoutCalOffsetExp, nudIoutCalOffsetVal As String
            ' Byte 1 is the high byte, so the string runs from bit 15 down to bit 0. Characters 0
            ' to 4 are the exponent and characters 5 to 15 are the mantissa.
            Dim binStr As String = Byte2Bin(value(1)) & Byte2Bin(value(0))

            nudIoutCalOffsetVal = (binStr.Substring(5))
            nudIoutCalOffsetExp = binStr.Substring(0, 5)
            ' In the Linear format, &HF7FB holds exponent -2 and mantissa -5, which gives -1.25 A.
            SetValue(nudIoutCalOffset, Sbin2Sng(nudIoutCalOffsetVal) * (2 ^ Sbin2Sng(nudIoutCalOffsetExp)))

            ' Clearing both icons keeps a refreshed value from showing an old read or write
            ' status.
            picRead.Image = Nothing
            picWrite.Image = Nothing

        End Set
    End Property

    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click
        Dim pmbAddress As Byte
        Dim serialByte(1) As Byte
        Dim nudIoutCalOffsetExp, nudIoutCalOffsetVal As String

        'Algorithm: 
        '(1) Obtain PMBus Address
        '(2) Get value from hardware
        '(3) Update Usercontrol

        pmbAddress = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2
        ' Old status icons are cleared before the bus access, so only this read's outcome is
        ' shown.
        picRead.Image = Nothing
        picWrite.Image = Nothing

        ' Success is judged afterwards by the global UsbError, not by the returned array.
        serialByte = pmbReadWord(pmbAddress, &H39)

        If UsbError = 0 Then
            picRead.Image = My.Resources.Ok
            ' This decodes the word the same way as UpdateUC.
            Dim binStr As String = Byte2Bin(serialByte(1)) & Byte2Bin(serialByte(0))

            nudIoutCalOffsetVal = (binStr.Substring(5))
            nudIoutCalOffsetExp = binStr.Substring(0, 5)
            SetValue(nudIoutCalOffset, Sbin2Sng(nudIoutCalOffsetVal) * (2 ^ Sbin2Sng(nudIoutCalOffsetExp)))
        Else
            picRead.Image = My.Resources.Close
        End If
    End Sub

    Private Sub btnWrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWrite.Click
        Dim pmbAddress As Byte
        Dim LowByte, HighByte As Byte
        Dim errCode As Integer
        Dim calculated As Single

        'Algorithm: 
        '(1) Obtain PMBus Address
        '(2) Get user selected value from Usercontrol 
        '(3) Send to Hardware & Check for errors

        pmbAddress = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2
        picRead.Image = Nothing
        picWrite.Image = Nothing

        Select Case Device(SelectedDeviceIndex).Family
            Case "Manhattan"
                ' Manhattan uses a 0.5 A step (exponent -1), so the value divided by the step and
                ' rounded becomes the integer mantissa.
                calculated = CSng(Math.Round(nudIoutCalOffset.Value / 0.5))
                ' Adding 2048 turns a negative mantissa into 11-bit two's complement. For example,
                ' -1.5 A gives -3, which becomes 2045.
                If calculated < 0 Then calculated = (2 ^ 11) + calculated
                LowByte = calculated Mod (2 ^ 8)
                ' &HF8 puts exponent -1 (11111) in the top five bits. The mantissa's upper three
                ' bits (calculated \ 256, 0 to 7) fill the rest of the high byte.
                HighByte = Bin2Byte("11111000") + CByte(CLng(calculated) \ (2 ^ 8))
            Case "SaddlebackR1", "Saddleback", "SugarloafR0", "SugarloafR1", "Rangeley", "EvsanorR1", "Evsanor"
                ' These families use a 0.25 A step with exponent -2. For example, -1.25 A gives
                ' -5, then 2043, so LowByte is 251 and HighByte is &HF0 + 7 = &HF7.
                calculated = CSng(Math.Round(nudIoutCalOffset.Value / 0.25))
                If calculated < 0 Then calculated = (2 ^ 11) + calculated
                LowByte = calculated Mod (2 ^ 8)
                HighByte = Bin2Byte("11110000") + CByte(CLng(calculated) \ (2 ^ 8))
        End Select

        ' The low byte is passed before the high byte. For a family not listed above, both bytes
        ' stay 0 and that word is written.
        errCode = pmbWriteWord(pmbAddress, &H39, LowByte, HighByte)
        If errCode = 0 Then
            picWrite.Image = My.Resources.Ok
        Else
            picWrite.Image = My.Resources.Close
        End If

    End Sub

    Private Sub C39UC_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub

    ' Sub used to customize Usercontrol based on product family 
    Sub CustomizeUC()

        txtHelp.Clear()

        Select Case Device(SelectedDeviceIndex).Family
            Case "Manhattan"

                ' From -128 to 127 in 0.5 steps gives mantissas from -256 to 254, which lie inside
                ' the 11-bit signed range used by the write.
                nudIoutCalOffset.Maximum = 127
                nudIoutCalOffset.Minimum = -128
                nudIoutCalOffset.Increment = 0.5
                nudIoutCalOffset.DecimalPlaces = 1
                AppendRegularText(txtHelp, "The IOUT_CAL_OFFSET command is used to null out any offsets in the output current measurement. For example, if READ_IOUT returns 10A, where the actual current is known to be 10.5A, this needs an IOUT_CAL_OFFSET of 0.5A to null out the -0.5A offset and make READ_IOUT return 10.5A. This command has two data bytes formatted in the Linear Data Format. Manhattan supports a resolution of 0.5A for this command, implying that the data word must have an exponent of -1.  Also, the value set by this command is subtracted from IOUT_OC_FAULT_LIMIT to set the effective overcurrent limit. Manhattan supports values from -128A to 127.5A; however, if IOUT_OC_FAULT_LIMIT-IOUT_CAL_OFFSET< 3, higher values of IOUT_CAL_OFFSET have no impact on the overcurrent threshold. Conversely, if IOUT_OC_FAULT_LIMIT-IOUT_CAL_OFFSET > current_max (37.5A for IR38063), more negative values of IOUT_CAL_OFFSET are rejected and an invalid data CML fault is flagged." & vbCrLf & vbCrLf)

            Case "SaddlebackR1", "Saddleback", "Rangeley", "EvsanorR1", "Evsanor"

                ' From -16 to 15.75 in 0.25 steps gives mantissas from -64 to 63, which match
                ' exponent -2.
                nudIoutCalOffset.Maximum = 15.75
                nudIoutCalOffset.Minimum = -16
                nudIoutCalOffset.Increment = 0.25
                nudIoutCalOffset.DecimalPlaces = 2

                AppendRegularText(txtHelp, "The IOUT_CAL_OFFSET command can be used to add a positive or negative value to the output of the output current sensing circuit  to calibrate and null out any offsets. The units of the IOUT_CAL_OFFSET are amperes. This command has two data bytes formatted in the 11 Bit Linear Data format. " & vbCrLf & vbCrLf)
                AppendBoldText(txtHelp, "Only an exponent of -2 is supported. The range is -16A to +15.75A and the resolution is 0.25 A." & vbCrLf & vbCrLf)

            Case "SugarloafR0", "SugarloafR1"

                nudIoutCalOffset.Maximum = 15.75
                nudIoutCalOffset.Minimum = -16
                nudIoutCalOffset.Increment = 0.25
                nudIoutCalOffset.DecimalPlaces = 2

                AppendRegularText(txtHelp, "The IOUT_CAL_OFFSET command can be used to add a positive or negative value to the output of the output current sensing circuit  to calibrate and null out any offsets. The units of the IOUT_CAL_OFFSET are amperes. This command has two data bytes formatted in the 11 Bit Linear Data format. " & vbCrLf & vbCrLf)
                AppendBoldText(txtHelp, "Only an exponent of -2 is supported. The range is -16A to +15.75A and the resolution is 0.25 A." & vbCrLf & vbCrLf)

        End Select
        ' The help box is made read-only once its text has been filled in.
        txtHelp.ReadOnly = True

    End Sub

    Private Sub nudVout_LostFocus1(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudIoutCalOffset.LostFocus
        ' If the user clears the edit text, the control is set back to 0 rather than left blank.
        If nudIoutCalOffset.Controls(1).Text = "" Then SetValue(nudIoutCalOffset, 0)
    End Sub
End Class
