' Shows and edits the VOUT_MIN word (command 2Bh) of the selected device loop in the numeric
' control nudVoutMin. Incoming bytes, device reads and writes all use one conversion. The cached
' VOUT_MODE byte, with its first three binary characters dropped, is turned by Sbin2Sng into an
' exponent, and the 16-bit word times two to that exponent is the value shown. Reads and the
' UpdateUC setter clamp that value into the control's range, whose maximum is recomputed from the
' exponent each time. Writes divide by the same factor and send low and high bytes, and status
' pictures report each outcome.
Partial Public Class C2BUC
    ''' <summary>
    '''                  PMBus Command   Page          UC value                  PMBus Value       UVLO
    '''                  ------------------------------------------------------------------------------
    '''                    VOUT_MODE      81h/Read      81h[7:6] = 11             Read only         N/A
    '''                    VOUT_MIN       2Bh           2Bh[15:00]= VOUT_MIN[15:00]  Read/Write     N/A
    ''' </summary>
    Public WriteOnly Property UpdateUC() As Byte()
        Set(ByVal value() As Byte)
            ' Bytes are assembled little-endian, value(0) + value(1)*256, so bytes {0, 12} give
            ' 3072.
            Dim DataNumeric As Integer = 0
            For Ind As Integer = 0 To value.Length - 1
                DataNumeric += value(Ind) * 256 ^ Ind
            Next

            Dim vmodeVal As Integer
            Dim vmodeStr As String
            Dim vmodeSgn As Single

            ' Only the listed families are converted; for any other family the control keeps its
            ' old value, but the status pictures are still cleared.
            Select Case GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family
                Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                    vmodeVal = CommandName2Index(GlobalVariables.SelectedDeviceIndex, GlobalVariables.SelectedLoopIndex, "VOUT_MODE")
                    vmodeStr = Byte2Bin(GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(GlobalVariables.SelectedLoopIndex).PMBusReadBuffer(vmodeVal, 1))
                    ' Only the characters after the first three, the exponent field, are kept for
                    ' the signed conversion.
                    vmodeStr = vmodeStr.Substring(3)
                    vmodeSgn = Sbin2Sng(vmodeStr)

                    ' The top of the range is the largest 16-bit word, 65535, times the scale
                    ' factor: with exponent -9, 2^7 - 2^-9 = 127.998046875, which rounds to
                    ' 127.998.
                    nudVoutMin.Maximum = Math.Round((2 ^ (16 + vmodeSgn)) - (2 ^ vmodeSgn), 4)

                    Dim ControlInNumeric As Single
                    ' With exponent -9, word 3072 becomes 3072 / 512 = 6.0.
                    ControlInNumeric = DataNumeric * 2 ^ vmodeSgn
                    ' Clamping keeps the value within the control's Minimum and Maximum before
                    ' SetValue applies it.
                    If ControlInNumeric > nudVoutMin.Maximum Then
                        ControlInNumeric = Decimal.ToSingle(nudVoutMin.Maximum)
                    ElseIf ControlInNumeric < nudVoutMin.Minimum Then
                        ControlInNumeric = Decimal.ToSingle(nudVoutMin.Minimum)
                    End If
                    SetValue(nudVoutMin, ControlInNumeric)
            End Select

            ' Both status pictures are cleared because this value came from outside a button
            ' action.
            picRead.Image = Nothing
            picWrite.Image = Nothing
        End Set

    End Property
    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click
        Dim ControlInNumeric As Single
        Dim byteData(1) As Byte
        ' The stored address is doubled to shift it left one bit for the bus transfer.
        Dim pmbAddr As Byte = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(GlobalVariables.SelectedLoopIndex).PMBusAddress * 2
        Dim DataNumeric As Integer = 0

        picRead.Image = Nothing
        picWrite.Image = Nothing

        ' Success is judged afterwards from UsbError, not from the returned bytes.
        byteData = pmbReadWord(pmbAddr, &H2B)

        If UsbError = 0 Then
            picRead.Image = My.Resources.Ok

            For Ind As Integer = 0 To byteData.Length - 1
                DataNumeric += byteData(Ind) * 256 ^ Ind
            Next

            Dim vmodeVal As Integer
            Dim vmodeStr As String
            Dim vmodeSgn As Single
            Select Case GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family
                Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                    vmodeVal = CommandName2Index(GlobalVariables.SelectedDeviceIndex, GlobalVariables.SelectedLoopIndex, "VOUT_MODE")
                    vmodeStr = Byte2Bin(GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(GlobalVariables.SelectedLoopIndex).PMBusReadBuffer(vmodeVal, 1))
                    vmodeStr = vmodeStr.Substring(3)
                    vmodeSgn = Sbin2Sng(vmodeStr)

                    nudVoutMin.Maximum = Math.Round((2 ^ (16 + vmodeSgn)) - (2 ^ vmodeSgn), 4)

                    ControlInNumeric = DataNumeric * 2 ^ vmodeSgn
                    If ControlInNumeric > nudVoutMin.Maximum Then
                        ControlInNumeric = Decimal.ToSingle(nudVoutMin.Maximum)
                    ElseIf ControlInNumeric < nudVoutMin.Minimum Then
                        ControlInNumeric = Decimal.ToSingle(nudVoutMin.Minimum)
                    End If
                    SetValue(nudVoutMin, ControlInNumeric)
            End Select

            picRead.Image = My.Resources.Ok
        Else
            ' On a failed read the control keeps its previous value.
            picRead.Image = My.Resources.Close
        End If

    End Sub
    Private Sub btnWrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWrite.Click
        Dim ControlOutNumeric As Single
        Dim pmbAddr As Byte = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(GlobalVariables.SelectedLoopIndex).PMBusAddress * 2
        Dim ErrorCode As Integer
        picRead.Image = Nothing
        picWrite.Image = Nothing

        Dim vmodeVal As Integer
        Dim vmodeStr As String
        Dim vmodeSgn As Single
        ' For families not listed, vmodeSgn stays 0, so the control value is written unscaled.
        Select Case GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family
            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                vmodeVal = CommandName2Index(GlobalVariables.SelectedDeviceIndex, GlobalVariables.SelectedLoopIndex, "VOUT_MODE")
                vmodeStr = Byte2Bin(GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(GlobalVariables.SelectedLoopIndex).PMBusReadBuffer(vmodeVal, 1))
                vmodeStr = vmodeStr.Substring(3)
                vmodeSgn = Sbin2Sng(vmodeStr)
        End Select

        ' This reverses the read conversion: 6.0 with exponent -9 gives 6.0 * 512 = 3072.
        ControlOutNumeric = Decimal.ToDouble(nudVoutMin.Value) / 2 ^ vmodeSgn

        ' Mod 256 gives the low byte and \ 256 the high byte, so 3072 is sent as 0 then 12; a
        ' return of 0 counts as success.
        ErrorCode = pmbWriteWord(pmbAddr, &H2B, ControlOutNumeric Mod 256, ControlOutNumeric \ 256)
        If ErrorCode = 0 Then
            picWrite.Image = My.Resources.Ok
        Else
            picWrite.Image = My.Resources.Close
        End If

    End Sub

    ''' <summary>
    ''' Fills the help box with a description of VOUT_MIN and then locks it against editing.
    ''' </summary>
    Public Sub CustomizeUC()
        ''' Customize the control's help text

        AppendRegularText(txtHelp, "The VOUT_MIN command sets a lower limit on the output voltage the unit can command regardless of any other commands or combinations." & vbNewLine)
        AppendRegularText(txtHelp, "The intent of this command is to provide a safeguard against a user accidentally setting the output voltage to a possibly destructive level rather than to be the primary output undervoltage protection." & vbNewLine & vbNewLine)
        AppendRegularText(txtHelp, "The data bytes are two bytes formated according to the setting of VOUT_MODE command.")

        txtHelp.ReadOnly = True
    End Sub

    Private Sub nudVout_LostFocus1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudVoutMin.LostFocus
        ' Controls(1) is the control's edit box. If the user has emptied it, the value is set back
        ' to 0 so the box is not left blank.
        If nudVoutMin.Controls(1).Text = "" Then
            SetValue(nudVoutMin, 0)
        End If

    End Sub
End Class
