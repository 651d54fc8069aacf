''' <summary>
''' Reads, shows and writes the two-byte word at PMBus command &amp;H64 for the selected device
''' loop, shown in milliseconds in nudToffDelay. UpdateUC and btnRead decode the word the same way:
''' the top 5 bits are the exponent and the low 11 bits the mantissa, and the value shown is
''' mantissa times 2 to the exponent. btnWrite encodes the box value by device family, and
''' CustomizeUC sets the box range, step and help text for that same family. picRead and picWrite
''' show success or failure icons and are cleared on each action.
''' </summary>
Public Class C64UC
    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Public WriteOnly Property UpdateUC() As Byte()
        Set(ByVal value As Byte())
            Dim ExpFinder, TonFinder As String
            Dim lBin As String
            ' value(1) is the high byte, so it goes first to give a bit string read from the most
            ' significant bit down.
            lBin = Byte2Bin(value(1)) + Byte2Bin(value(0))
            ' Skipping 5 characters leaves the 11 mantissa bits, and the first 5 characters are
            ' the exponent field.
            TonFinder = lBin.Substring(5)
            ExpFinder = lBin.Substring(0, 5)
            SetValue(nudToffDelay, (Sbin2Sng(TonFinder) * (2 ^ Sbin2Sng(ExpFinder))))
            ' The value came from the caller, not from a read or a write here, so both status
            ' icons are cleared.
            picRead.Image = Nothing
            picWrite.Image = Nothing
        End Set
    End Property

    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click
        Dim lTmpData(1) As Byte
        ' The 7-bit PMBus address is doubled to form the address byte, and CType throws if the
        ' result exceeds 255.
        Dim lAddr As Byte = CType(Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2, Byte)
        Dim lBin, ExpFinder, TonFinder As String
        Dim lError As Integer

        picRead.Image = Nothing
        picWrite.Image = Nothing
        '//Lower Level Function Call
        lTmpData = pmbReadWord(lAddr, &H64)
        '//Error Handling
        If UsbError <> 0 Then
            picRead.Image = My.Resources.Resources.Close
        Else
            picRead.Image = My.Resources.Resources.Ok
            lBin = Byte2Bin(lTmpData(1)) + Byte2Bin(lTmpData(0))
            TonFinder = lBin.Substring(5)
            ExpFinder = lBin.Substring(0, 5)
            SetValue(nudToffDelay, (Sbin2Sng(TonFinder) * (2 ^ Sbin2Sng(ExpFinder))))
        End If
    End Sub

    Private Sub btnWrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWrite.Click
        Dim lAddr As Byte = CType(Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2, Byte)
        Dim lError, lExponent As Integer
        Dim lVal As Integer
        Dim lLowByte, lHiByte As Byte

        picRead.Image = Nothing
        picWrite.Image = Nothing

        Dim lonTime As Integer = nudToffDelay.Value

        Select Case Device(SelectedDeviceIndex).Family
            Case "Manhattan"
                lExponent = 0 '// -> 0
                ' With exponent 0, the rounded value is the raw mantissa. For example, 100 ms is
                ' written as low byte 100 and high byte 0.
                lonTime = CType(Math.Round(nudToffDelay.Value), Integer)
                lLowByte = lonTime Mod 256
                lHiByte = lonTime \ 256
            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                lExponent = -1
                ' With 0.5 ms steps, 2.5 ms becomes mantissa 5.
                lonTime = CType(nudToffDelay.Value / 0.5, Integer)
                lLowByte = lonTime Mod 256
                ' 11111 in the top five bits is -1 in five-bit two's complement. With the maximum
                ' of 63.5 ms (mantissa 127), lonTime \ 256 is 0, so the high byte stays &HF8.
                lHiByte = CType(Bin2Byte("11111000") + CType(lonTime \ 256, Byte), Byte)
            ' Other families leave both bytes at 0, so a zero word is written.
            Case Else

        End Select

        lError = pmbWriteWord(lAddr, &H64, lLowByte, lHiByte)
        '//Error Handling
        If lError <> 0 Then
            picWrite.Image = My.Resources.Resources.Close
        Else
            picWrite.Image = My.Resources.Resources.Ok
        End If
    End Sub

    Public Sub CustomizeUC()
        txtHelp.Clear()

        Select Case Device(SelectedDeviceIndex).Family
            Case "Manhattan"
                nudToffDelay.Maximum = 127
                nudToffDelay.Increment = 1
                nudToffDelay.DecimalPlaces = 0
                AppendRegularText(txtHelp, "The TOFF_DELAY sets the time, in milliseconds, from when a stop condition is received (if a soft off is allowed by the configuration of the ON_OFF_CONFIG command) until the unit stops transferring energy to the output." + vbCrLf)
                AppendRegularText(txtHelp, " It has 2 data bytes in Linear Format as shown below. Manhattan supports a resolution of 1 ms, implying an exponent of 0. The maximum supported value is 127 ms." + vbCrLf)
                AppendRegularText(txtHelp, "Any attempt to set an exponent other than 0 or to set the delay more than 127 ms or to a negative value will be rejected and result in an invalid data CML fault. ")
            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                ' 127 steps of 0.5 ms keep the mantissa within the low byte for the write
                ' encoding.
                nudToffDelay.Maximum = (0.5 * 127)
                nudToffDelay.Increment = 0.5
                nudToffDelay.DecimalPlaces = 1
                AppendRegularText(txtHelp, "The TOFF_DELAY sets the delay time, in milliseconds, for the VR to stop transferring energy to the output when commanded to stop with the ON_OFF_CONFIG programmed to soft off. It has 2 data bytes in Linear Format with only an exponent of -1 supported. The range is 0 to 63.5 mS, and the resolution is 0.5mS." + vbCrLf + vbCrLf)
                AppendRegularText(txtHelp, "Any attempt to set an exponent other than -1 or to set the delay more than 63.5 ms or to a negative value will be rejected and result in an invalid data CML fault.")
            Case Else

        End Select

        txtHelp.ReadOnly = True
    End Sub

    Private Sub nudVout_LostFocus1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudToffDelay.LostFocus
        ' An emptied edit field is forced back to 0 so the box never holds blank text.
        If nudToffDelay.Controls(1).Text = "" Then
            SetValue(nudToffDelay, 0)
        End If
    End Sub
End Class
