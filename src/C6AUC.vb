''' <summary>
''' Reads and writes the POUT_OP_WARN_LIMIT word (PMBus command &amp;H6A) of the selected loop
''' through nudPoutOPWarnLimit. btnRead_Click and the UpdateUC setter decode a two-byte word the
''' same way; the setter takes bytes a caller already fetched. btnWrite_Click encodes the control's
''' value by device family, and CustomizeUC sets the matching range and step for that family, so it
''' should run whenever the selected device changes. picRead and picWrite are cleared at the start
''' of each operation, then show Ok or Close.
''' </summary>
Public Class C6AUC

#Region "Functions"
    Public WriteOnly Property UpdateUC As Byte()
        Set(value As Byte())

            Dim BinValue As String, BinExponent As String, BinMantissa As String

            BinValue = Byte2Bin(value(1)) & Byte2Bin(value(0))
            ' Bits 10 to 0 of the word go to BinExponent and bits 15 to 11 to BinMantissa, and the
            ' shown value is Sbin2Sng(BinExponent) times 2 raised to Sbin2Sng(BinMantissa). For
            ' bytes &H0A, &H08 the string is 0000100000001010, giving 00000001010 and 00001.
            BinExponent = BinValue.Substring(5)
            BinMantissa = BinValue.Substring(0, 5)

            SetValue(nudPoutOPWarnLimit, Sbin2Sng(BinExponent) * 2 ^ Sbin2Sng(BinMantissa))
            picRead.Image = Nothing
            picWrite.Image = Nothing

        End Set
    End Property
#End Region

#Region "Buttons"
    Private Sub btnRead_Click(sender As Object, e As EventArgs) Handles btnRead.Click
        Dim Value() As Byte = {0, 0}
        Dim Byte2Read As Byte
        Dim BinValue As String, BinExponent As String, BinMantissa As String

        Byte2Read = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2

        picRead.Image = Nothing
        picWrite.Image = Nothing

        Value = pmbReadWord(Byte2Read, &H6A)

        ' UsbError is checked after pmbReadWord to judge the read; on failure the control keeps
        ' its previous value.
        If UsbError = 0 Then

            picRead.Image = My.Resources.Ok

            BinValue = Byte2Bin(Value(1)) & Byte2Bin(Value(0))
            BinExponent = BinValue.Substring(5)
            BinMantissa = BinValue.Substring(0, 5)
            SetValue(nudPoutOPWarnLimit, Sbin2Sng(BinExponent) * 2 ^ Sbin2Sng(BinMantissa))

        Else

            picRead.Image = My.Resources.Close

        End If

    End Sub

    Private Sub btnWrite_Click(sender As Object, e As EventArgs) Handles btnWrite.Click
        Dim Value As Integer
        Dim Low, High As Byte
        Dim Byte2Write As Byte
        Dim BinString As String

        Byte2Write = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2

        picRead.Image = Nothing
        picWrite.Image = Nothing

        ' A family outside both lists leaves Low and High at 0, so 0 is written.
        Select Case Device(SelectedDeviceIndex).Family
            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1"
                Value = nudPoutOPWarnLimit.Value
                ' This is a plain integer split: 300 gives Low = 44 and adds 300 \ 256 = 1 to the
                ' high byte. The 511 maximum keeps that part at 0 or 1.
                Low = Value Mod 256
                High = Bin2Byte("00000000") + Value \ 256
            Case "SugarloafR0", "SugarloafR1", "Rangeley"
                ' The 1 passed here is the exponent stated in the help text. The returned bit
                ' string holds the high byte in characters 0 to 7 and the low byte in characters 8
                ' to 15.
                BinString = Value2LinearDataFormat(CType(nudPoutOPWarnLimit.Value, Single), 1)
                Low = Bin2Int(BinString.Substring(8, 8), False)
                High = Bin2Int(BinString.Substring(0, 8), False)
        End Select

        Value = pmbWriteWord(Byte2Write, &H6A, Low, High)

        If Value = 0 Then

            picWrite.Image = My.Resources.Ok

        Else

            picWrite.Image = My.Resources.Close

        End If
    End Sub
#End Region

#Region "Subs"
    ''' <summary>
    ''' The raw-integer families get 1 W steps up to 511, and the exponent-1 families get 2 W steps
    ''' up to 2046. This matches what btnWrite_Click encodes for each family.
    ''' </summary>
    Public Sub CustomizeUC()
        'This procedure customizes the user control depending on the family of the selected device
        txtHelp.Clear()

        Select Case Device(SelectedDeviceIndex).Family
            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1"
                nudPoutOPWarnLimit.Maximum = 511
                nudPoutOPWarnLimit.Increment = 1
                nudPoutOPWarnLimit.DecimalPlaces = 0
                AppendRegularText(txtHelp, "The POUT_OP_WARN_LIMIT command sets the value of the output power, in watts, that causes a warning that the ouput power is high." & vbCrLf & vbCrLf)
                AppendRegularText(txtHelp, "The exponent is 1.The range is 0 to 511W with resolution 1W.")
            Case "SugarloafR0", "SugarloafR1", "Rangeley"
                nudPoutOPWarnLimit.Maximum = 2046
                nudPoutOPWarnLimit.Increment = 2
                nudPoutOPWarnLimit.DecimalPlaces = 0
                AppendRegularText(txtHelp, "The POUT_OP_WARN_LIMIT command sets the value of the output power, in watts, that causes a warning that the ouput power is high." & vbCrLf & vbCrLf)
                AppendRegularText(txtHelp, "The exponent is 1.The range is 0 to 2046W with resolution 2W.")
        End Select

        txtHelp.ReadOnly = True
    End Sub

#End Region

#Region "NumericUpDowns"
    ''' <summary>
    ''' Controls(1) is the NumericUpDown's inner edit box. Its Text is tested because clearing the
    ''' box does not change Value.
    ''' </summary>
    Private Sub nudVout_LostFocus1(sender As Object, e As EventArgs) Handles nudPoutOPWarnLimit.LostFocus
        'If the nudVout is empty then set value to 0
        If nudPoutOPWarnLimit.Controls(1).Text = "" Then

            SetValue(nudPoutOPWarnLimit, 0)

        End If
    End Sub

#End Region

End Class
