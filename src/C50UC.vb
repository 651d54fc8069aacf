''' <summary>
''' OT_FAULT_RESPONSE (50h): one byte, ignore (00h) or shutdown (80h), as the other fault
''' responses (C41UC, C45UC).
''' </summary>
Public Class C50UC

    Public WriteOnly Property UpdateUC() As Byte()
        Set(ByVal value As Byte())
            ' Only 00h and 80h select a button. Any other byte leaves both radio buttons as they
            ' were.
            Select Case value(0)
                Case &H0
                    radIgnore.Checked = True
                Case &H80
                    radShutdown.Checked = True
            End Select
            ' The icons are cleared because this value was supplied by the caller, not by a read
            ' or write from this control.
            picRead.Image = Nothing
            picWrite.Image = Nothing
        End Set
    End Property

    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click
        Dim bytOTFaultResponse As Byte
        Dim pmbAddress As Byte

        ' The stored PMBus address is doubled into the 8-bit bus address used by the pmb calls.
        pmbAddress = (Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2)
        picRead.Image = Nothing
        picWrite.Image = Nothing

        ' Success is judged by the UsbError global set during the read, not by the byte returned.
        ' On failure the buttons keep their state.
        bytOTFaultResponse = pmbReadByte(pmbAddress, cmdOT_FAULT_RESPONSE)
        If UsbError = 0 Then
            picRead.Image = My.Resources.Ok
            Select Case bytOTFaultResponse
                Case &H0
                    radIgnore.Checked = True
                Case &H80
                    radShutdown.Checked = True
            End Select
        Else
            picRead.Image = My.Resources.Close
        End If
    End Sub

    Private Sub btnWrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWrite.Click
        Dim intReturned As Integer
        Dim bytOTFaultResponse As Byte
        Dim pmbAddress As Byte

        pmbAddress = (Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2)
        picRead.Image = Nothing
        picWrite.Image = Nothing

        ' If neither button is checked, the byte keeps its default of 0, so ignore is sent.
        If radIgnore.Checked = True Then
            bytOTFaultResponse = &H0
        ElseIf radShutdown.Checked = True Then
            bytOTFaultResponse = &H80
        End If

        ' Unlike the read, the write reports success by its return value: 0 marks the write as
        ' done.
        intReturned = pmbWriteByte(pmbAddress, cmdOT_FAULT_RESPONSE, bytOTFaultResponse)
        If intReturned = 0 Then
            picWrite.Image = My.Resources.Ok
        Else
            picWrite.Image = My.Resources.Close
        End If
    End Sub

    Public Sub CustomizeUC()
        ' The help box is cleared first, so calling CustomizeUC again replaces the text instead of
        ' adding a second copy.
        txtHelp.Clear()
        AppendRegularText(txtHelp, "The OT_FAULT_RESPONSE command determines the action taken in response to an overtemperature fault. The data byte is in the format given in Section 10.5.1 of the PMBus spec." & vbCrLf & vbCrLf)
        AppendRegularText(txtHelp, "The device also:" & vbCrLf & vbCrLf)
        AppendRegularText(txtHelp, "   • Sets the TEMPERATURE bit in the STATUS_BYTE," & vbCrLf)
        AppendRegularText(txtHelp, "   • Sets the OT_FAULT bit in the STATUS_TEMPERATURE register, and" & vbCrLf)
        AppendRegularText(txtHelp, "   • Notifies the host as described in Section 10.2.2 of the PMBus spec.")
        ' This bold line is appended straight after the last bullet with no line break, so it
        ' follows on the same line.
        AppendBoldText(txtHelp, "This device only supports two responses, ignore and shutdown.")
        txtHelp.ReadOnly = True
    End Sub
End Class
