Imports System.Math

''' <summary>
''' VOUT_UV_FAULT_LIMIT (44h) for the families that report VOUT_MODE; Manhattan has C44MUC. The
''' word is unsigned and scaled by the exponent of VOUT_MODE, as in C42UC.
''' </summary>
Public Class C44UC
    ''' <summary>
    ''' This is set only in UpdateUC, and btnRead_Click and btnWrite_Click reuse it. It is 0 until
    ''' UpdateUC first runs, and then reads and writes are unscaled.
    ''' </summary>
    Private exponent As Single

    Public WriteOnly Property UpdateUC() As Byte()
        Set(ByVal value As Byte())
            Dim index As Integer
            Dim modeString As String
            Dim readback As Single
            Dim tmpString As String

            ' The bytes arrive low byte first, so value(1) is put first to make the 16-bit word
            ' MSB first. {&H00, &H06} gives 0x0600 = 1536.
            tmpString = Byte2Bin(value(1)) & Byte2Bin(value(0))

            ' Manhattan uses a fixed exponent of -8. For a family not listed here, exponent keeps
            ' whatever value it had before.
            Select Case Device(SelectedDeviceIndex).Family
                Case "Manhattan"
                    exponent = -8
                Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                    index = CommandName2Index(SelectedDeviceIndex, SelectedLoopIndex, "VOUT_MODE")
                    modeString = Byte2Bin(Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusReadBuffer(index, 1))
                    modeString = modeString.Substring(3)
                    exponent = Sbin2Sng(modeString)
            End Select

            ' The maximum is the largest unsigned mantissa times 2^N. With N = -9 that is 128 -
            ' 0.001953125 = 127.998046875.
            nudVout.Maximum = 2 ^ (16 + exponent) - 2 ^ exponent

            ' The word is taken as unsigned and scaled: 1536 × 2^-9 = 3.0 V. Only the upper bound
            ' is clamped.
            readback = Bin2Int(tmpString, False) * Pow(2, exponent)
            If readback > nudVout.Maximum Then
                readback = nudVout.Maximum
            End If
            SetValue(nudVout, readback)

            picRead.Image = Nothing
            picWrite.Image = Nothing
        End Set
    End Property

    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click
        Dim data(1) As Byte
        ' The stored PMBus address is doubled into the 8-bit bus address. CByte throws an
        ' OverflowException if the doubled value exceeds 255.
        Dim pmbAddress As Byte = CByte(Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * &H2)

        picRead.Image = Nothing
        picWrite.Image = Nothing
        data = pmbReadWord(pmbAddress, cmdVOUT_UV_FAULT_LIMIT)
        If UsbError = 0 Then
            picRead.Image = My.Resources.Ok
            ' This uses the same decode as UpdateUC with the stored exponent. VOUT_MODE is not
            ' read again here, so the scale is whatever UpdateUC last set.
            Dim readBack As Single = Bin2Int(Byte2Bin(data(1)) & Byte2Bin(data(0)), False) * Pow(2, Me.exponent)
            If readBack > nudVout.Maximum Then
                readBack = nudVout.Maximum
            End If
            SetValue(nudVout, readBack)
        Else
            picRead.Image = My.Resources.Close
        End If
    End Sub

    Private Sub btnWrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWrite.Click
        Dim result As Integer
        Dim pmbAddress As Byte = CByte(Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * &H2)

        picRead.Image = Nothing
        picWrite.Image = Nothing

        ' A negative value is refused before any bus traffic, so nothing is written and both icons
        ' stay cleared.
        If nudVout.Value < 0 Then
            MsgBox("VOUT_UV_FAULT_LIMIT must be greater than zero!")
        Else
            ' This inverts the decode and rounds to a whole mantissa. For example, 3.0 V with N =
            ' -9 gives 1536, sent as low byte 0 and then high byte 6.
            Dim data_temp As Single = Round(nudVout.Value / (2 ^ Me.exponent))
            result = pmbWriteWord(pmbAddress, cmdVOUT_UV_FAULT_LIMIT, CByte(data_temp Mod 256), CByte(data_temp \ 256))
            If result = 0 Then
                picWrite.Image = My.Resources.Ok
            Else
                picWrite.Image = My.Resources.Close
            End If
        End If
    End Sub

    Public Sub CustomizeUC()
        txtHelp.Clear()
        AppendRegularText(txtHelp, "The VOUT_UV_FAULT_LIMIT command sets the value of the output voltage that causes an output undervoltage fault." & vbNewLine + vbNewLine)
        AppendRegularText(txtHelp, "The data bytes are two bytes formatted according to the setting of the VOUT_MODE command." & vbNewLine + vbNewLine)
        AppendRegularText(txtHelp, "The device responds to the fault as VOUT_UV_FAULT_RESPONSE sets.")
        txtHelp.ReadOnly = True
    End Sub

    ''' <summary>
    ''' Controls(1) is the text part of the box. Leaving it empty sets the value to 0 instead of
    ''' leaving it blank.
    ''' </summary>
    Private Sub nudVout_LostFocus1(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudVout.LostFocus
        If nudVout.Controls(1).Text = "" Then SetValue(nudVout, 0)
    End Sub
End Class
