''' <summary>
''' User control for a PMBus input under-voltage warning limit (command &amp;H58), held as a linear
''' word with a 5-bit exponent and an 11-bit mantissa. UpdateUC and btnRead_Click decode a two-byte
''' word into nudVinUVWarnLimit, and btnWrite_Click encodes the box value back using a fixed
''' exponent per device family. CustomizeUC sets the box's range and step for the selected family,
''' so it should run before values are shown or written. picRead and picWrite show the outcome of
''' the last action and are cleared at the start of each one.
''' </summary>
Public Class C58UC

    Public Sub New()
        MyBase.New()

        'The Me.InitializeComponent call is required for Windows Forms designer support.
        Me.InitializeComponent()

    End Sub

    Public WriteOnly Property UpdateUC() As Byte()
        Set(ByVal value As Byte())
            Dim Y, N As Single
            Dim VinUVWarn As String
            ' Puts the high byte first, so the string is the 16-bit word from MSB to LSB: the
            ' first 5 characters are the exponent and the last 11 are the mantissa.
            VinUVWarn = Byte2Bin(value(1)) & Byte2Bin(value(0))
            N = Bin2Int(VinUVWarn.Substring(5), False)
            Y = Bin2Int(VinUVWarn.Substring(0, 5), True)
            SetValue(nudVinUVWarnLimit, N * 2 ^ Y)
            picRead.Image = Nothing
            picWrite.Image = Nothing
        End Set
    End Property

    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click
        Dim DeviceData(1) As Byte

        ' Doubling the PMBus address shifts it left one bit to form the bus address byte.
        Dim Addr As Byte = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(GlobalVariables.SelectedLoopIndex).PMBusAddress() * &H2
        picRead.Image = Nothing
        picWrite.Image = Nothing

        DeviceData = pmbReadWord(Addr, &H58)
        If UsbError = 0 Then
            picRead.Image = My.Resources.Ok
            Dim N, YY As String
            Dim VinUVWarn As String
            VinUVWarn = Byte2Bin(DeviceData(1)) & Byte2Bin(DeviceData(0))
            ' Here YY takes the 11 mantissa bits and N takes the 5 exponent bits, the reverse of
            ' the letters used in UpdateUC.
            YY = VinUVWarn.Substring(5)
            N = VinUVWarn.Substring(0, 5)
            SetValue(nudVinUVWarnLimit, Sbin2Sng(YY) * (2 ^ Sbin2Sng(N)))
        Else
            picRead.Image = My.Resources.Close
        End If

    End Sub

    Private Sub btnWrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWrite.Click
        Dim DeviceData As Single
        Dim err As Integer
        Dim Addr As Byte = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(GlobalVariables.SelectedLoopIndex).PMBusAddress() * &H2
        picRead.Image = Nothing
        picWrite.Image = Nothing
        Dim DataRes As Single
        Dim N, YY As Byte

        Select Case GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family
            Case "Manhattan"
                ' Any family not listed leaves DataRes at 0, so the value is written unscaled.
                DataRes = -1
            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                DataRes = -4
        End Select


        ' Scales the volts to an integer mantissa, for example 12.5 V with exponent -4 gives 12.5
        ' × 16 = 200.
        DeviceData = Math.Round(nudVinUVWarnLimit.Value / 2 ^ DataRes)
        N = DeviceData Mod 256
        ' The high byte packs the exponent as a 5-bit two's complement value in its top 5 bits and
        ' mantissa bits 8 to 10 below them. For -4: (32 − 4) × 8 = 224, plus 200 \ 256 = 0, so the
        ' high byte is 224 and the low byte is 200.
        YY = (32 + DataRes) * 8 + CByte(DeviceData \ 256)
        err = pmbWriteWord(Addr, &H58, N, YY)
        If err = 0 Then
            picWrite.Image = My.Resources.Ok
        Else
            picWrite.Image = My.Resources.Close
        End If
    End Sub

    Public Sub CustomizeUC()
        txtHelp.Clear()
        Select Case GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family
            Case "Manhattan"
                AppendRegularText(txtHelp, "The VIN_UV_WARN_LIMIT command sets the value of the input voltage that causes an input voltage low warning." & vbCrLf & vbCrLf)
                AppendRegularText(txtHelp, "This alarm is masked until the input exceeds the value set by the VIN_ON command and the unit has been enabled. This command has two data bytes formatted in the Linear Data format. Manhattan supports a resolution of 0.5V for this command, implying that the data word must have an exponent of -1." & vbCrLf & vbCrLf)
                AppendRegularText(txtHelp, "Thresholds from 0 V to 33 V are supported with 0.5V resolution. Any attempt to set an exponent other than -1 or to set a negative threshold will be rejected and result in an invalid data CML fault as follows:" & vbCrLf & vbCrLf)
                nudVinUVWarnLimit.DecimalPlaces = 1
                nudVinUVWarnLimit.Maximum = 33
                nudVinUVWarnLimit.Increment = 0.5
            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                nudVinUVWarnLimit.DecimalPlaces = 4
                ' 63.9375 is 1023 × 0.0625, which keeps the top mantissa bits within what
                ' btnWrite_Click packs into the high byte.
                nudVinUVWarnLimit.Maximum = 63.9375
                nudVinUVWarnLimit.Increment = 0.0625
                AppendRegularText(txtHelp, "The VIN_UV_WARN_LIMIT command sets the threshold for the input voltage low warning. " & vbCrLf & vbCrLf)
                AppendRegularText(txtHelp, "This alarm is masked until the input exceeds the value set by the VIN_ON command and the unit has been enabled. This command has two data bytes formatted in the 11 Bit Linear Data format. Acadia supports only an exponent of -4." & vbCrLf & vbCrLf)
                AppendRegularText(txtHelp, "The range is 0 to 63.9375V and the resolution is 0.0625V.")
        End Select
        txtHelp.ReadOnly = True
    End Sub
    Private Sub nudVout_LostFocus1(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudVinUVWarnLimit.LostFocus
        ' When the edit text at child index 1 is left empty, the value is reset to 0 so the box
        ' does not stay blank.
        If nudVinUVWarnLimit.Controls(1).Text = "" Then
            SetValue(nudVinUVWarnLimit, 0)
        End If
    End Sub

End Class
