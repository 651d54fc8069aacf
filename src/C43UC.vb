' A user control that reads and writes PMBus command 43h, the output undervoltage warning limit,
' as a 16-bit unsigned code scaled by 2 to the power of a shared exponent. UpdateUC sets that
' exponent from the device family, fixed for Manhattan or taken from the cached VOUT_MODE byte for
' the other listed families. It also sets the up-down control's maximum and shows the decoded
' value. The read and write buttons reuse the exponent and maximum, so UpdateUC must run first;
' until then the exponent is 0. CustomizeUC fills the help box for the selected family.
Imports System.Math
Imports System.Convert

Public Class C43UC
    Private exponent As Single

    Public WriteOnly Property UpdateUC() As Byte()
        Set(ByVal value As Byte())
            Dim UCBuffer0 As Integer
            Dim begString As String, valueString As String
            Dim VoutUVWarn As Single

            ' The high byte value(1) goes first, so the string reads most significant bit first,
            ' as ToInt32 with base 2 expects.
            valueString = Byte2Bin(value(1)) & Byte2Bin(value(0))

            Select Case Device(SelectedDeviceIndex).Family
                Case "Manhattan"
                    ' VB applies ^ before unary minus, so this evaluates to -8, the implied
                    ' exponent given in the Manhattan help text.
                    exponent = -2 ^ 3
                Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                    UCBuffer0 = CommandName2Index(SelectedDeviceIndex, SelectedLoopIndex, "VOUT_MODE")
                    begString = Byte2Bin(Device(SelectedDeviceIndex).LoopNumber.Item(SelectedLoopIndex).PMBusReadBuffer(UCBuffer0, 1))
                    ' Drops the first three characters of VOUT_MODE's binary string, so only the
                    ' remaining exponent bits reach Sbin2Sng.
                    begString = begString.Substring(3)
                    exponent = Sbin2Sng(begString)
            End Select

            'Get Vout value range
            VoutUVWarn = ToInt32(valueString, 2) * 2 ^ exponent
            ' This is the largest 16-bit code, 65535, times 2^exponent. With exponent -8 it is 256
            ' - 0.00390625 = 255.99609375.
            nudVoutUVWarnLimit.Maximum = 2 ^ (16 + exponent) - 2 ^ exponent
            ' Decoded values above the maximum are shown as 128, and negative ones as 0, before
            ' they are written to the control.
            If VoutUVWarn > nudVoutUVWarnLimit.Maximum Then
                VoutUVWarn = 128
            ElseIf VoutUVWarn < 0 Then
                VoutUVWarn = 0
            End If
            SetValue(nudVoutUVWarnLimit, VoutUVWarn)

            'reset picture to not show anything
            picRead.Image = Nothing
            picWrite.Image = Nothing
        End Set
    End Property

    Private Sub C43UC_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    End Sub

    Private Sub btnRead_Click(sender As Object, e As EventArgs) Handles btnRead.Click
        Dim UCBuffer1(1) As Byte, UCBuffer0 As Byte, VoutUVWarn As Single, readback As String

        ' The device's PMBus address is doubled to form the byte address passed to pmbReadWord and
        ' pmbWriteWord.
        UCBuffer0 = Device(SelectedDeviceIndex).LoopNumber.Item(SelectedLoopIndex).PMBusAddress * 2

        'Reset picture to not show anything
        picRead.Image = Nothing
        picWrite.Image = Nothing

        'Read data
        UCBuffer1 = pmbReadWord(UCBuffer0, &H43)

        ' A UsbError of 0 after the read counts as success. Otherwise the value shown is left
        ' unchanged.
        If UsbError = 0 Then
            picRead.Image = My.Resources.Resources.Ok
            readback = Byte2Bin(UCBuffer1(1)) & Byte2Bin(UCBuffer1(0))

            'Get Vout value range
            VoutUVWarn = ToInt32(readback, 2) * 2 ^ exponent
            ' Range checks use the maximum set by the last UpdateUC call.
            If VoutUVWarn > nudVoutUVWarnLimit.Maximum Then
                VoutUVWarn = 128
            ElseIf VoutUVWarn < 0 Then
                VoutUVWarn = 0
            End If
            SetValue(nudVoutUVWarnLimit, VoutUVWarn)
        Else
            picRead.Image = My.Resources.Resources.Close
        End If
    End Sub

    Private Sub btnWrite_Click(sender As Object, e As EventArgs) Handles btnWrite.Click
        Dim UCBuffer0 As Byte, VoutUVWarn As Single, pausei As Integer

        UCBuffer0 = Device(SelectedDeviceIndex).LoopNumber.Item(SelectedLoopIndex).PMBusAddress * 2

        'Reset picture to not show anything
        picRead.Image = Nothing
        picWrite.Image = Nothing
        ' The volts value is converted back to a code. With exponent -8, 0.44 V gives 0.44 × 256 =
        ' 112.64, which rounds to 113 (0071h). It is then sent as low byte 113 Mod 256 = 113 and
        ' high byte 113 \ 256 = 0.
        VoutUVWarn = Round(nudVoutUVWarnLimit.Value / 2 ^ exponent)
        If VoutUVWarn < 0 Then VoutUVWarn = 0

        'Write data
        pausei = pmbWriteWord(UCBuffer0, &H43, VoutUVWarn Mod 256, VoutUVWarn \ 256)
        ' A return value of 0 from pmbWriteWord counts as success.
        If pausei = 0 Then
            picWrite.Image = My.Resources.Resources.Ok
        Else
            picWrite.Image = My.Resources.Resources.Close
        End If
    End Sub

    ''' <summary>
    ''' Families other than those listed get an empty help box, which is still made read-only.
    ''' </summary>
    Public Sub CustomizeUC()
        txtHelp.Clear()
        Select Case Device(SelectedDeviceIndex).Family
            Case "Manhattan"
                AppendRegularText(txtHelp, "The VOUT_UV_WARN_LIMIT command sets the value of the output voltage that causes an output undervoltage warning." & vbCrLf & vbCrLf)
                AppendRegularText(txtHelp, "It has 2 data bytes in unsigned binary format. Manhattan does not support VOUT_MODE, and an exponent of -8 is implied.  The default is 0071h, which is 0.44V." & vbCrLf & vbCrLf)
                AppendRegularText(txtHelp, "This warning is masked until the device reaches the programmed output voltage and until the Ton_Max_Fault_limit expires. This fault is also masked when the device is disabled. If a Ton_Max_fault occurs, it will not allow a Vout_UV_Warning to be asserted until Vout rises above max(Vout_UV_FAULT_LIMIT, Vout_UV_Warn_limit) at least once before dipping below Vout_UV_WARN_LIMIT again." & vbCrLf & vbCrLf)
                AppendRegularText(txtHelp, "In response to the VOUT_UV_WARN_LIMIT being exceeded, the device:" & vbCrLf)
                AppendRegularText(txtHelp, "   • Sets the NONE OF THE ABOVE bit in the STATUS_BYTE," & vbCrLf)
                AppendRegularText(txtHelp, "   • Sets the VOUT bit in the STATUS_WORD," & vbCrLf)
                AppendRegularText(txtHelp, "   • Sets the VOUT_OV_WARNING bit in the STATUS_VOUT register, and" & vbCrLf)
                AppendRegularText(txtHelp, "   • Notifies the host as described in Section 10.2.1 of the PMBus spec.")
            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                AppendRegularText(txtHelp, "The VOUT_UV_WARN_LIMIT command sets threshold for the output voltage low warning. This warning is masked until the unit reaches the programmed output voltage. The data bytes are two bytes formatted according to the setting of the VOUT_MODE command." & vbCrLf & vbCrLf)
                AppendRegularText(txtHelp, "The VOUT_UV_WARN_LIMIT command sets an absolute voltage threshold below which a VOUT_UV_WARN condition will be triggered." & vbCrLf & vbCrLf)
        End Select
        txtHelp.ReadOnly = True
    End Sub

    Private Sub nudVout_LostFocus1(sender As Object, e As EventArgs) Handles nudVoutUVWarnLimit.LostFocus
        ' If the user clears the control's edit text, it resets to 0 so that the display and Value
        ' stay in step.
        If nudVoutUVWarnLimit.Controls(1).Text = "" Then SetValue(nudVoutUVWarnLimit, 0)
    End Sub
End Class
