''' <summary>
''' User control that shows and sets a power warning limit held at PMBus command 0x6B of the
''' selected device loop. Reads, whether from the Read button or from bytes pushed in through
''' UpdateUC, split the 16-bit word into a 5-bit high field and an 11-bit low field and show low
''' times two to the power of high. Writes encode the box value in a format chosen by device family.
''' CustomizeUC sets that family's range and help text. The Ok and Close images report each
''' transfer's result.
''' </summary>
Public Class C6BUC
    Public Sub New()
        InitializeComponent()
    End Sub
    Public WriteOnly Property UpdateUC() As Byte()
        Set(value As Byte())
            Dim lsbin, msbin As String
            ' The high byte goes first, so bits 15..11 fall in the first five characters and bits
            ' 10..0 in the rest.
            Dim lcurrentbinary As String = Byte2Bin(value(1)) & Byte2Bin(value(0))
            lsbin = lcurrentbinary.Substring(5)
            msbin = lcurrentbinary.Substring(0, 5)
            ' If Sbin2Sng gives 300 for the low part and 1 for the high part, the box shows
            ' 300*2^1 = 600.
            SetValue(nudPinOPWarnLimit, Sbin2Sng(lsbin) * 2 ^ Sbin2Sng(msbin))
            ' Values pushed in here did not come from the buttons, so any earlier read or write
            ' status is cleared.
            picRead.Image = Nothing
            picWrite.Image = Nothing
        End Set
    End Property
    Private Sub btnRead_Click(sender As System.Object, e As System.EventArgs) Handles btnRead.Click
        Dim lresult(1) As Byte
        ' Doubling shifts the device address left one bit, the form the PMBus calls take.
        Dim lPmbaddress As Byte = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2
        picRead.Image = Nothing
        picWrite.Image = Nothing
        lresult = pmbReadWord(lPmbaddress, &H6B)
        If UsbError = 0 Then
            picRead.Image = My.Resources.Ok
            Dim lsbin, msbin As String
            Dim lcurrentbinary As String = Byte2Bin(lresult(1)) & Byte2Bin(lresult(0))
            lsbin = lcurrentbinary.Substring(5)
            msbin = lcurrentbinary.Substring(0, 5)
            SetValue(nudPinOPWarnLimit, Sbin2Sng(lsbin) * 2 ^ Sbin2Sng(msbin))
        Else
            picRead.Image = My.Resources.Close
        End If
    End Sub

    Private Sub btnWrite_Click(sender As System.Object, e As System.EventArgs) Handles btnWrite.Click
        Dim lerror As Integer
        Dim lPmbaddress As Byte = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2
        Dim llsbyte, lmsbyte As Byte
        picRead.Image = Nothing
        picWrite.Image = Nothing
        Select Case Device(SelectedDeviceIndex).Family
            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1"
                Dim lTmp As Integer = Convert.ToInt32(nudPinOPWarnLimit.Value)
                ' 300 gives low byte 44 and high byte 1. A family outside both cases leaves both
                ' bytes 0, so zero is written.
                llsbyte = lTmp Mod 256
                lmsbyte = Bin2Byte("00000000") + (lTmp \ 256)
            Case "SugarloafR0", "SugarloafR1", "Rangeley"
                Dim lbitstring As String = Value2LinearDataFormat(CSng(nudPinOPWarnLimit.Value), 1)
                ' The 16-character bit string has the high byte first and the low byte second.
                llsbyte = Bin2Int(lbitstring.Substring(8, 8), False)
                lmsbyte = Bin2Int(lbitstring.Substring(0, 8), False)
        End Select
        lerror = pmbWriteWord(lPmbaddress, &H6B, llsbyte, lmsbyte)
        If lerror = 0 Then
            picWrite.Image = My.Resources.Ok
        Else
            picWrite.Image = My.Resources.Close
        End If
    End Sub

    Public Sub CustomizeUC()
        txtHelp.Clear()
        Select Case Device(SelectedDeviceIndex).Family
            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1"
                ' The maximum and step follow that family's write encoding: 511 in 1W steps, or
                ' 2046 in 2W steps.
                nudPinOPWarnLimit.Maximum = 2 ^ 9 - 1
                nudPinOPWarnLimit.Increment = 1
                nudPinOPWarnLimit.DecimalPlaces = 0
                AppendRegularText(txtHelp, "The PIN_OP_WARN_LIMIT command sets the value of the input power, in watts, that causes a warning that the input power is high." & vbNewLine)
                AppendRegularText(txtHelp, " The exponent is 1. The range is 0 to 511W with resolution 1W." & vbNewLine)
            Case "SugarloafR0", "SugarloafR1", "Rangeley"
                nudPinOPWarnLimit.Maximum = 2 ^ 10 - 2
                nudPinOPWarnLimit.Increment = 2
                nudPinOPWarnLimit.DecimalPlaces = 0
                AppendRegularText(txtHelp, "The PIN_OP_WARN_LIMIT command sets the value of the output power, in watts, that causes a warning that the input power is high." & vbNewLine & vbNewLine)
                AppendRegularText(txtHelp, "The exponent is 1.The range is 0 to 2046W with resolution 2W.")
        End Select
        txtHelp.ReadOnly = True
    End Sub

    Private Sub nudVout_LostFocus1(sender As Object, e As System.EventArgs) Handles nudPinOPWarnLimit.LostFocus
        ' An emptied text part of the box is reset to 0, so no blank entry is left.
        If nudPinOPWarnLimit.Controls(1).Text = "" Then
            SetValue(nudPinOPWarnLimit, 0)
        End If
    End Sub
End Class
