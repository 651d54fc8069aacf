''' <summary>
''' Shows and edits the one-byte PMBus setting at command code 0x41 for the selected device and
''' loop, mapping 0x00 to the Ignore radio button and 0x80 to the Shutdown one. UpdateUC lets other
''' code push a byte in. btnRead fetches the value with pmbReadByte, and btnWrite sends the checked
''' choice with pmbWriteByte. Each button shows an Ok or Close image to mark success or failure.
''' Both buttons find the address through the shared GlobalVariables selection indices, so those
''' must point at a valid device and loop before a click. CustomizeUC fills a read-only help box
''' according to the device family.
''' </summary>
Public Class C41UC

    Public WriteOnly Property UpdateUC() As Byte()
        Set(ByVal value() As Byte)
            ' Hex gives no leading zero, so padding turns 0 into "00" for the match; any byte
            ' other than 0x00 or 0x80 leaves both radios as they were.
            Select Case Hex(value(0)).PadLeft(2, "0"c)
                Case "00"
                    radIgnore.Checked = True
                Case "80"
                    radShutdown.Checked = True
            End Select
            ' Clears both status images so an earlier read or write result is not shown beside a
            ' pushed value.
            picRead.Image = Nothing
            picWrite.Image = Nothing
        End Set
    End Property

    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click
        ' Doubling the stored PMBus address shifts it left one bit, so 0x40 becomes 0x80; a stored
        ' address of 128 or more overflows CByte and throws.
        Dim Address As Byte = CByte(GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(GlobalVariables.SelectedLoopIndex).PMBusAddress * 2)
        Dim Data As Byte
        picRead.Image = Nothing
        picWrite.Image = Nothing
        ' Success is judged from the shared UsbError value after the call, not from the byte
        ' returned.
        Data = pmbReadByte(Address, &H41)
        If UsbError = 0 Then
            picRead.Image = My.Resources.Ok
            ' Same mapping as UpdateUC; an unexpected value still shows the Ok image but leaves
            ' the radios unchanged.
            Select Case Hex(Data).PadLeft(2, "0"c)
                Case "00"
                    radIgnore.Checked = True
                Case "80"
                    radShutdown.Checked = True
            End Select
        Else
            picRead.Image = My.Resources.Close
        End If
    End Sub

    Private Sub btnWrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWrite.Click
        Dim Address As Byte = CByte(GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(GlobalVariables.SelectedLoopIndex).PMBusAddress * 2)
        Dim Data As Byte
        Dim ReturnByte As Integer
        picRead.Image = Nothing
        picWrite.Image = Nothing
        ' If neither radio is checked, Data keeps its default of 0, so the Ignore value is
        ' written.
        If radIgnore.Checked = True Then
            Data = &H0
        ElseIf radShutdown.Checked = True Then
            Data = &H80
        End If
        ReturnByte = pmbWriteByte(Address, &H41, Data)
        ' Here the return value of pmbWriteByte decides success, with 0 taken as a completed
        ' write.
        If ReturnByte = 0 Then
            picWrite.Image = My.Resources.Ok
        Else
            picWrite.Image = My.Resources.Close
        End If
    End Sub

    Public Sub CustomizeUC()
        Me.txtHelp.Clear()
        ' Families not listed get an empty help box, since it was cleared just above.
        Select Case GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family
            Case "Manhattan"
                AppendRegularText(txtHelp, "The VOUT_OV_FAULT_RESPONSE command determines the action taken in response to an output overvoltage fault. The data byte is in the format given in Section 10.5.1 of the PMBUs Spec." & vbCrLf & vbCrLf)
                AppendRegularText(txtHelp, "Mivolin only supports two responses, ignore and shutdown.In response to VOUT_OV_FAULT the device also:" & vbCrLf & vbCrLf)
                AppendRegularText(txtHelp, "   • Sets the VOUT_OV_FAULT bit in the STATUS_BYTE," & vbCrLf)
                AppendRegularText(txtHelp, "   • Sets the VOUT bit in the STATUS_WORD," & vbCrLf)
                AppendRegularText(txtHelp, "   • Sets the VOUT_OV_FAULT bit in the STATUS_VOUT register, and" & vbCrLf)
                AppendRegularText(txtHelp, "   • Notifies the host as described in Section 10.2.2 of the PMBus spec." & vbCrLf)
                AppendRegularText(txtHelp, "   • Pulls PGood low" & vbCrLf & vbCrLf)
                AppendRegularText(txtHelp, "These bits can be cleared only if one or more of the following occur, irrespective of whether the fault condition persists:" & vbCrLf)
                AppendRegularText(txtHelp, "   a) CLEAR_FAULTS command is issued" & vbCrLf)
                AppendRegularText(txtHelp, "   b) Vcc, ENABLE or Operation is cycled" & vbCrLf & vbCrLf)
                AppendRegularText(txtHelp, "In the Ignore mode, the converter keeps running without interruption. In the shutdown mode, the converter is disabled. If the overvoltage was caused because Vout exceeded VOUT_OV_FAULT_LIMIT, the sync FET, is kept on until Vout drops below VOUT_OV_FAULT_LIMIT, following which the sync FET is turned off as well.  However, if the overvoltage condition was flagged because VOUT_COMMAND  is more than VOUT_OV_FAULT_LIMIT, the converter is disabled without turning on the sync FET." & vbCrLf & vbCrLf)
                AppendRegularText(txtHelp, "In the shutdown mode, the converter can be enabled only by cycling Vcc, Enable or the OPERATION command." & vbCrLf & vbCrLf)
            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                AppendRegularText(txtHelp, "The VOUT_OV_FAULT_RESPONSE command determines the action taken in response to an output overvoltage fault. The data byte is in the format given in Section 10.5.1 of the PMBUs Spec.")
        End Select
        ' Set after filling so the user cannot edit the help text.
        Me.txtHelp.ReadOnly = True
    End Sub

End Class
