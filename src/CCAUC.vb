''' <summary>
''' User control for PMBus command CAh, which reads the minimum output voltage, shown in
''' nudVoutValley. The value is scaled by two raised to an exponent taken from the loop's cached
''' VOUT_MODE byte. UpdateUC decodes that exponent and keeps it in a field. btnRead reuses that
''' field when it reads the word from the device. Until UpdateUC has run for a listed family, the
''' field is still zero, so a read shows the raw word unscaled. CustomizeUC fills the help text only
''' for those same families.
''' </summary>
Public Class CCAUC
    ''' <summary>
    ''' VOUT_MODE exponent shared between UpdateUC and btnRead_Click.
    ''' </summary>
    Private exponent As Single

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    Public WriteOnly Property UpdateUC() As Byte()
        Set(ByVal value As Byte())
            Dim iVoutMode As Integer = CommandName2Index(SelectedDeviceIndex, SelectedLoopIndex, "VOUT_MODE")

            Dim iVoutValue As Integer = 0
            ' Bytes are combined little-endian, so {&H00, &H02} gives 512. If the exponent is -9,
            ' the control then shows 1.0.
            For i As Integer = 0 To value.Length - 1
                iVoutValue += value(i) * (&H100 ^ i)
            Next

            Select Case Device(SelectedDeviceIndex).Family
                Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                    Dim sTemp As String
                    ' Reads byte 1 of the VOUT_MODE entry in the loop's read buffer. Dropping the
                    ' first three characters keeps the low five bits, which hold the exponent.
                    sTemp = byte2bin(Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusReadBuffer(iVoutMode, 1))
                    sTemp = sTemp.Substring(3)
                    exponent = sbin2sng(sTemp)

                    ' For other families neither the exponent nor the displayed value changes.
                    SetValue(nudVoutValley, iVoutValue * (2 ^ exponent))

            End Select

            picRead.Image = Nothing
        End Set
    End Property

    Private Sub btnRead_Click(sender As Object, e As EventArgs) Handles btnRead.Click
        Dim Data(1) As Byte
        Dim RegisterAddress As Byte = CByte(Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2)

        picRead.Image = Nothing

        Data = pmbReadWord(RegisterAddress, &HCAS)
        If UsbError = 0 Then
            picRead.Image = My.Resources.Ok

            Dim iVoutValue As Single = (Data(1) * &H100) + Data(0)

            ' Uses the exponent from the last UpdateUC. This handler does not read VOUT_MODE from
            ' the device itself.
            SetValue(nudVoutValley, iVoutValue * (2 ^ exponent))

            picRead.Image = My.Resources.Ok
        Else
            picRead.Image = My.Resources.Close
        End If
    End Sub

    Public Sub CustomizeUC()
        txtHelp.Clear()

        Select Case Device(SelectedDeviceIndex).Family
            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                AppendRegularText(txtHelp, "Returns the minimum output voltage in the format set by VOUT_MODE." + ControlChars.CrLf + ControlChars.CrLf)
                AppendRegularText(txtHelp, "Value is cleared after reading." + ControlChars.CrLf + ControlChars.CrLf)

        End Select

        txtHelp.ReadOnly = True
    End Sub
End Class
