''' <summary>
''' Lets the user view and set how the selected device loop responds to an output undervoltage
''' fault, through PMBus command 0x45. Only two response bytes are mapped: 0x00 to the Ignore option
''' and 0x80 to Shutdown. UpdateUC fills the options from a byte read elsewhere, while the Read and
''' Write buttons talk to the device directly and show a success or failure icon. CustomizeUC fills
''' the read-only help text.
''' </summary>
Public Class C45UC

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Public WriteOnly Property UpdateUC() As Byte()
        Set(ByVal value As Byte())
            ' Only the first byte is used, and any value other than 0x00 or 0x80 leaves both
            ' options as they were.
            Select Case value(0) 'ram 45
                Case &H0
                    radIgnore.Checked = True
                Case &H80
                    radShutdown.Checked = True
            End Select
            picRead.Image = Nothing
            picWrite.Image = Nothing
        End Set
    End Property

    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click
        Dim bytVoutUVFaultResponse As Byte
        Dim pmbAddress As Byte

        ' Doubling shifts the stored address left one bit, so 0x20 becomes 0x40, which is the form
        ' passed to the PMBus calls.
        pmbAddress = (Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2)
        picRead.Image = Nothing
        picWrite.Image = Nothing

        bytVoutUVFaultResponse = pmbReadByte(pmbAddress, &H45)
        ' Success is judged by the shared UsbError value. On failure the options keep their
        ' previous state.
        If UsbError = 0 Then
            picRead.Image = My.Resources.Ok
            Select Case bytVoutUVFaultResponse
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
        Dim bytVoutUVFaultResponse As Byte
        Dim pmbAddress As Byte

        pmbAddress = (Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2)
        picRead.Image = Nothing
        picWrite.Image = Nothing

        ' If neither option is checked, the byte keeps its default of 0, so Ignore is written.
        If radIgnore.Checked = True Then
            bytVoutUVFaultResponse = &H0
        ElseIf radShutdown.Checked = True Then
            bytVoutUVFaultResponse = &H80
        End If

        intReturned = pmbWriteByte(pmbAddress, &H45, bytVoutUVFaultResponse)
        ' Here success comes from the write call's own return value, with 0 treated as success.
        If intReturned = 0 Then
            picWrite.Image = My.Resources.Ok
        Else
            picWrite.Image = My.Resources.Close
        End If
    End Sub

    Public Sub CustomizeUC()
        AppendRegularText(txtHelp, "The VOUT_UV_FAULT_RESPONSE command determines the action taken in response to an output undervoltage fault. The data byte is in the format given in Section 10.5.1 of the PMBus spec." & vbCrLf & vbCrLf)
        AppendRegularText(txtHelp, "The device also:" & vbCrLf & vbCrLf)
        AppendRegularText(txtHelp, "   • Sets the NONE OF THE ABOVE bit in the STATUS_BYTE," & vbCrLf)
        AppendRegularText(txtHelp, "   • Sets the VOUT bit in the STATUS_WORD," & vbCrLf)
        AppendRegularText(txtHelp, "   • Sets the VOUT_UV_FAULT bit in the STATUS_VOUT register, and" & vbCrLf)
        AppendRegularText(txtHelp, "   • Notifies the host as described in Section 10.2.2 of the PMBus spec." & vbCrLf & vbCrLf)
        AppendBoldText(txtHelp, "This device only supports two responses, ignore and shutdown.")
        txtHelp.ReadOnly = True
    End Sub
End Class
