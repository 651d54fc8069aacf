''' <summary>
''' Converts between a 16-bit PMBus word at command 44h for the selected device loop and a voltage
''' shown in a numeric up-down control, using a fixed exponent of -8, so one count is 1/256 V.
''' UpdateUC decodes bytes supplied by the caller, while the Read and Write buttons go to the device
''' through pmbReadWord and pmbWriteWord. Both decode paths pin out-of-range values to the control's
''' limits and clear the success and fail images.
''' </summary>
Public Class C44MUC

    ''' <summary>
    ''' Set on each UpdateUC call to the VOUT_SCALE_LOOP read-buffer byte at column 1 divided by 8.
    ''' </summary>
    Dim voutScale As Single

    WriteOnly Property UpdateUC() As Byte()
        Set(ByVal value() As Byte)
            Dim ModeExp As Single = -8
            Dim i As Integer
            Dim datain As String
            Dim vout As Single

            ' VOUT_MOde = 0x18 = 00011000 >> lower 5bits = 11000 = -8

            datain = Byte2Bin(value(1)) & Byte2Bin(value(0))

            ' Finds the VOUT_SCALE_LOOP command's row in the selected loop's read buffer, which is
            ' used to fill voutScale.
            i = CommandName2Index(SelectedDeviceIndex, SelectedLoopIndex, "VOUT_SCALE_LOOP")
            voutScale = (Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusReadBuffer(i, 1)) / 8

            ' With value(1) placed first in the bit string, word 0065h gives 101 × 2^-8 ≈ 0.395 V,
            ' the default named in the help text.
            vout = (Bin2Int(datain)) * (2 ^ ModeExp)

            ' Out-of-range readings are replaced by the nearest control limit rather than passed
            ' to SetValue unchanged.
            If vout > Convert.ToSingle(nudVout.Maximum) Then
                SetValue(nudVout, Convert.ToSingle(nudVout.Maximum))
            ElseIf vout < Convert.ToSingle(nudVout.Minimum) Then
                SetValue(nudVout, Convert.ToSingle(nudVout.Minimum))
            Else
                SetValue(nudVout, vout)
            End If

            ' Reset success/fail logo
            picRead.Image = Nothing
            picWrite.Image = Nothing

        End Set
    End Property

    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click
        Dim Buffer(1) As Byte
        Dim datahex As String
        ' Shifts the stored 7-bit address left one bit to form the 8-bit bus address; a stored
        ' value above 127 overflows the Byte.
        Dim PMBusAddress As Byte = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2

        ' Reset success/fail logo
        picRead.Image = Nothing
        picWrite.Image = Nothing

        ' Success is judged afterwards from the shared UsbError value, not from the returned
        ' buffer.
        Buffer = pmbReadWord(PMBusAddress, &H44)

        ' Only a zero UsbError counts as a good read; the decoding and clamping that follow match
        ' UpdateUC.
        If UsbError = 0 Then
            picRead.Image = My.Resources.Ok

            Dim vout As Single
            Dim ModeExp As Single = -8
            Dim datain As String

            datahex = Byte2Bin(Buffer(1)) & Byte2Bin(Buffer(0))

            datain = datahex

            vout = (Bin2Int(datain)) * (2 ^ ModeExp)

            If vout > Convert.ToSingle(nudVout.Maximum) Then
                SetValue(nudVout, Convert.ToSingle(nudVout.Maximum))
            ElseIf vout < Convert.ToSingle(nudVout.Minimum) Then
                SetValue(nudVout, Convert.ToSingle(nudVout.Minimum))
            Else
                SetValue(nudVout, vout)
            End If
        Else
            picRead.Image = My.Resources.Close
        End If
    End Sub

    Private Sub btnWrite_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnWrite.Click
        Dim vout As Double
        Dim ModeExp As Single = -8
        Dim voutSf As Single
        Dim msb As Byte, lsb As Byte
        Dim Message As Integer
        Dim PMBusAddress As Byte = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2

        ' Reset success/fail logo
        picRead.Image = Nothing
        picWrite.Image = Nothing

        vout = nudVout.Value

        ' Inverse of the read conversion: dividing by 2^-8 multiplies by 256, so 0.395 V becomes
        ' 101.12 and rounds to 101 counts.
        voutSf = Math.Round(vout / 2 ^ ModeExp)

        ' Despite the names, msb gets the low byte and lsb the high byte; 300 counts gives msb =
        ' 44 and lsb = 1, passed to pmbWriteWord in that order.
        msb = voutSf Mod 256
        lsb = voutSf \ 256

        Message = pmbWriteWord(PMBusAddress, &H44, msb, lsb)

        ' A zero return code from pmbWriteWord is treated as a successful write.
        If Message = 0 Then
            picWrite.Image = My.Resources.Ok
        Else
            picWrite.Image = My.Resources.Close
        End If
    End Sub

    ''' <summary>
    ''' Fills the help pane describing the limit and its fault behaviour, then makes it read-only.
    ''' </summary>
    Private Sub C44MUC_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        AppendRegularText(txtHelp, "The VOUT_UV_FAULT_LIMIT command sets the value of the output voltage that causes an output undervoltage fault." & vbCrLf & vbCrLf)
        AppendRegularText(txtHelp, "It has 2 data bytes in unsigned binary format. Manhattan does not support VOUT_MODE, and an exponent of -8 is implied.  The default is 0065h, which is 0.395V." & vbCrLf & vbCrLf)
        AppendRegularText(txtHelp, "This fault is masked until the device reaches the programmed output voltage and until the Ton_Max_Fault_limit expires. This fault is also masked when the device is disabled. If a Ton_Max_fault occurs, it will not allow a Vout_UV_Fault to be asserted until Vout rises above max(Vout_UV_Fault_limit, Vout_UV_WARN_LIMIT) at least once before dipping below VOUT_UV_FAULT_LIMIT again." & vbCrLf & vbCrLf)
        AppendRegularText(txtHelp, "In response to the VOUT_UV_FAULT_LIMIT being exceeded, the device:" & vbCrLf)
        AppendRegularText(txtHelp, "   • Sets the NONE OF THE ABOVE bit in the STATUS_BYTE," & vbCrLf)
        AppendRegularText(txtHelp, "   • Sets the VOUT bit in the STATUS_WORD," & vbCrLf)
        AppendRegularText(txtHelp, "   • Sets the VOUT_UV_FAULT bit in the STATUS_VOUT register, and" & vbCrLf)
        AppendRegularText(txtHelp, "   • Notifies the host by issuing SALERT#" & vbCrLf & vbCrLf)
        AppendRegularText(txtHelp, "These bits can be cleared only if one or more of the following occur, irrespective of whether the fault condition persists:" & vbCrLf)
        AppendRegularText(txtHelp, "CLEAR_FAULTS command is issued" & vbCrLf)
        AppendRegularText(txtHelp, "Vcc, ENABLE or Operation is cycled")

        txtHelp.ReadOnly = True
    End Sub

    Private Sub nudVout_LostFocus1(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudVout.LostFocus
        ' If the user empties the control's text box, the value is reset to 0 on leaving so the
        ' field is not left blank.
        If nudVout.Controls.Item(1).Text = "" Then
            SetValue(nudVout, 0)
        End If
    End Sub
End Class
