''' <summary>
''' Shows and sets a device's PMBus VIN_ON threshold in a numeric box, decoding and encoding the
''' two-byte Linear word (five-bit exponent, eleven-bit mantissa). A value arrives either through
''' UpdateUC or through btnRead, which reads it from the selected device and loop. btnWrite encodes
''' the box value with a family-specific exponent and writes it back. CustomizeUC sets the box's
''' range and step for the selected family, which bound what btnWrite can encode. Ok and Close icons
''' report each transfer, and every operation clears them first.
''' </summary>
Public Class C35UC

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Expects at least two bytes, low byte first. The high byte is placed first so the string
    ''' reads as one 16-bit word: its first five bits are the exponent, its last eleven the
    ''' mantissa, and the shown value is the mantissa times two to the exponent.
    ''' </summary>
    Public WriteOnly Property UpdateUC() As Byte()
        Set(ByVal value As Byte())
            Dim bp As String, Sp As String  ' the low order byte contains the mantissa
            Dim bBin As String  ' the high order byte contains the exponent

            bBin = Byte2Bin(value(1)) & Byte2Bin(value(0))
            Sp = bBin.Substring(5)
            bp = bBin.Substring(0, 5)

            SetValue(nudVinOn, Sbin2Sng(Sp) * (2 ^ Sbin2Sng(bp)))
            picRead.Image = Nothing
            picWrite.Image = Nothing
        End Set
    End Property

    Private Sub btnRead_Click(sender As Object, e As EventArgs) Handles btnRead.Click

        Dim RetData(1) As Byte
        ' The PMBus address is shifted left one bit to form the bus address used by both the read
        ' and the write calls.
        Dim vAdd As Byte = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2

        picRead.Image = Nothing
        picWrite.Image = Nothing
        RetData = pmbReadWord(vAdd, CMD.VIN_ON)
        ' The word is decoded only when the read reported no USB error; otherwise the box keeps
        ' its previous value.
        If UsbError = 0 Then
            picRead.Image = My.Resources.Ok
            Dim bp As String, Sp As String
            Dim bBin As String = Byte2Bin(RetData(1)) & Byte2Bin(RetData(0))
            Sp = bBin.Substring(5)
            bp = bBin.Substring(0, 5)
            SetValue(nudVinOn, Sbin2Sng(Sp) * (2 ^ Sbin2Sng(bp)))
        Else
            picRead.Image = My.Resources.Close
        End If

    End Sub

    Private Sub btnWrite_Click(sender As Object, e As EventArgs) Handles btnWrite.Click

        Dim vAdd As Byte = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2
        Dim retVal As Integer
        Dim bp As Byte, bm As Byte
        Dim p As Single, m As Single

        picRead.Image = Nothing
        picWrite.Image = Nothing

        Select Case Device(SelectedDeviceIndex).Family
            Case "Manhattan"
                p = -1
                ' With exponent -1 the mantissa counts half volts, so 12.5 V gives m = 25, bm = 25
                ' and nothing added to the exponent bits in bp.
                m = Math.Round(nudVinOn.Value / 2 ^ p)
                ' Adding 2048 wraps a negative mantissa into its 11-bit two's-complement form.
                If m < 0 Then m += 2048
                bm = m Mod 256              ' get the low-order byte of Vin
                ' The binary string supplies the exponent in the top five bits, and the mantissa's
                ' upper three bits are added below them.
                bp = Bin2Byte("11111000") + Math.Round(m) \ 256 'add the exponent (p) and the high order byte of Vin
            Case "SaddlebackR1", "Evsanor", "Saddleback", "EvsanorR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                p = -2
                ' Exponent -2 gives quarter-volt steps, so 15.75 V yields m = 63, bm = 63 and
                ' again only the exponent bits in bp.
                m = Math.Round(nudVinOn.Value / 2 ^ p)
                If m < 0 Then m += 2048
                bm = m Mod 256              ' get the low-order byte of Vin
                bp = Bin2Byte("11110000") + Math.Round(m) \ 256 'add the exponent (p) and the high order byte of Vin
        End Select

        ' bm carries the mantissa's low byte, and bp carries the exponent together with the
        ' mantissa's high bits.
        retVal = pmbWriteWord(vAdd, CMD.VIN_ON, bm, bp)

        If retVal = 0 Then
            picWrite.Image = My.Resources.Ok
        Else
            picWrite.Image = My.Resources.Close
        End If

    End Sub

    Public Sub CustomizeUC()

        txtHelp.Clear()
        Select Case Device(SelectedDeviceIndex).Family

            Case "Manhattan"
                ' The maximum and increment keep the box to values that the fixed exponent used by
                ' btnWrite can represent exactly.
                nudVinOn.Maximum = 33
                nudVinOn.Increment = 0.5
                nudVinOn.DecimalPlaces = 1
                AppendRegularText(txtHelp, "The VIN_ON command sets the value of the input voltage PVin, in volts, at which the device is enabled to start power conversion. This command has two data bytes formatted in the Linear Data format. Manhattan supports a resolution of 0.5V for this command, implying that the data word must have an exponent of -1." & vbNewLine & vbNewLine)
                AppendRegularText(txtHelp, "Thresholds from 0 V to 33 V are supported with 0.5V resolution. Any values higher than 33V will be rejected and result in an invalid data CML fault. Any attempt to set an exponent other than -1 or to set a negative threshold will be rejected and result in an invalid data CML fault.")
            Case "SaddlebackR1", "Evsanor", "Saddleback", "EvsanorR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                nudVinOn.Maximum = 15.75
                nudVinOn.Increment = 0.25
                AppendRegularText(txtHelp, "The VIN_ON command sets the value of the input voltage Vin, in volts, at which the device is enabled to start power conversion. This command has two data bytes formatted in the 11 Bit Linear Data format." & vbNewLine & vbNewLine)
                AppendRegularText(txtHelp, "Thresholds from 0V to 15.75V are supported with 0.25V resolution (a -2 exponent). Any values higher than 16V will be rejected and result in an Invalid Data CML fault." & vbNewLine & vbNewLine)
        End Select
        txtHelp.ReadOnly = True

    End Sub

    ''' <summary>
    ''' If the entry text is left empty, the value is reset to 0 so the box shows a number again.
    ''' </summary>
    Private Sub nudVout_LostFocus1(sender As Object, e As EventArgs) Handles nudVinOn.LostFocus

        If nudVinOn.Controls(1).Text = "" Then
            SetValue(nudVinOn, 0)
        End If

    End Sub
End Class
