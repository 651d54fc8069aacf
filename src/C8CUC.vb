''' <summary>
''' Shows a loop's output current from a two-byte PMBus Linear word, either passed to UpdateUC or
''' read live with command 140 (READ_IOUT) when btnRead is clicked. Both paths join the bytes high
''' byte first into a binary string and split it into a five-bit exponent and an eleven-bit
''' mantissa. Each field is converted with Sbin2Sng, and the control shows mantissa times 2 to the
''' exponent in amps. After a read the status image shows Ok or Close. CustomizeUC adds help text
''' for the current family.
''' </summary>
Public Class C8CUC

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Public WriteOnly Property UpdateUC() As Byte()
        Set(ByVal value() As Byte)
            ' High byte first, so the string reads most significant bit first. With eight digits
            ' per byte, the first five characters are the exponent and the other eleven are the
            ' mantissa. Example: value = {&H14, &HF8} gives 11111000 00010100, so the exponent is
            ' 11111 (-1 in two's complement) and the mantissa is 00000010100 (20). That yields 20
            ' * 2^-1 = 10.000 A.
            Dim VoutModeBin As String = UtilityModule.Byte2Bin(value(1)) + UtilityModule.Byte2Bin(value(0))
            Dim VoutModeBinMant As String = VoutModeBin.Substring(5)
            Dim VoutModeBinExp As String = VoutModeBin.Substring(0, 5)
            lblVout.Text = Format(Sbin2Sng(VoutModeBinMant) * (2 ^ Sbin2Sng(VoutModeBinExp)), "##0.000") + " A"
            picRead.Image = Nothing
        End Set
    End Property

    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click
        Dim ArrayBytes(0 To 1) As Byte
        Dim PMBusSlaveAddress As Byte = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(GlobalVariables.SelectedLoopIndex).PMBusAddress * 2

        picRead.Image = Nothing
        ' No family check is needed here, because the exponent travels inside the returned word
        ' itself.
        ArrayBytes = UsbCommandModule.pmbReadWord(PMBusSlaveAddress, 140)
        If UsbCommandModule.UsbError = 0 Then
            picRead.Image = My.Resources.Ok
            Dim VoutModeBin As String = UtilityModule.Byte2Bin(ArrayBytes(1)) + UtilityModule.Byte2Bin(ArrayBytes(0))
            Dim VoutModeBinMant As String = VoutModeBin.Substring(5)
            Dim VoutModeBinExp As String = VoutModeBin.Substring(0, 5)

            lblVout.Text = Format(Sbin2Sng(VoutModeBinMant) * (2 ^ Sbin2Sng(VoutModeBinExp)), "##0.000") + " A"
        Else
            ' On failure lblVout keeps its previous reading.
            picRead.Image = My.Resources.Close
        End If

    End Sub

    Private Sub C8CUC_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' txtHelp is not cleared here, so each call appends to any text already in it. Unlisted
    ''' families add nothing.
    ''' </summary>
    Public Sub CustomizeUC()
        Select Case GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family
            Case "Manhattan"
                UtilityModule.AppendRegularText(txtHelp, "The READ_IOUT command returns the output current in amps, with an effective resolution of 0.5A. The two data bytes are formatted in the Linear Data format." + vbNewLine + vbNewLine)
                UtilityModule.AppendRegularText(txtHelp, "This reported current is calculated in Manhattan by adding IOUT_CAL_OFFSET to the value of the sensed current." + vbNewLine + vbNewLine)
                UtilityModule.AppendRegularText(txtHelp, "This is also the value that is compared with IOUT_OC_WARN_LIMIT to generate Iout_OC_Warning alarm.")
            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "Rangeley"
                UtilityModule.AppendRegularText(txtHelp, "The READ_IOUT command returns the output current in amps. Loop 1 can be set to either report in a resolution of 0.5A or 0.25A depending on the setting of the loop_1_read_iout_scale bit in the NVM registers. The loop 2 resolution is always 0.25A.")
            Case "SugarloafR0", "SugarloafR1"
                UtilityModule.AppendRegularText(txtHelp, "The READ_IOUT command returns the output current in amps. Resolution is autoscaled as 0.25A, 0.5A, or 1A for loop 1, 0.25A or 0.5A for loop 2.")
            Case Else
        End Select

        txtHelp.ReadOnly = True
    End Sub
End Class
