''' <summary>
''' A user control that sends one PMBus command, code &amp;H15, with no data bytes to the currently
''' selected device loop, then shows a pass or fail image. The target address comes from the shared
''' Device table indexed by SelectedDeviceIndex and SelectedLoopIndex. CustomizeUC fills the help
''' box with text chosen by device family, and UpdateUC clears the last result image.
''' </summary>
Public Class C15UC

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
    End Sub 'New


    Public Sub UpdateUC()
        picWrite.Image = Nothing
    End Sub

    Private Sub btnWrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWrite.Click

        Dim Value As Integer
        Dim WriteCommand As Byte
        Dim PMBusAddress As Byte

        'assign selected PMBus address from Device structure
        PMBusAddress = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2
        WriteCommand = &H15
        'Prepare Image
        picWrite.Image = Nothing

        Value = USBCommandModule.pmbWriteCommand(PMBusAddress, WriteCommand)

        'Check the return value
        If Value = 0 Then
            picWrite.Image = My.Resources.Ok
        Else
            picWrite.Image = My.Resources.Close
        End If

    End Sub

    Public Sub CustomizeUC()

        txtHelp.Clear()
        ' The listed families get the NVM programming text, and every other family gets the
        ' STORE_USER_ALL text.
        Select Case Device(SelectedDeviceIndex).Family
            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                AppendRegularText(txtHelp, "Write-only command that incites device to program the contents of the NVM-backed USER registers into the NVM array. The duration of the program operation varies based on the number of '1' bits in the registsers (approx. 51 usec per '1' bit). When the programming is complete, nvm_command[15] will be set to 1 by the hardware." & vbCrLf & vbCrLf)
            Case Else
                AppendRegularText(txtHelp, "The STORE_USER_ALL command allows the user to copy the entire contents of the user section of the Operating Memory registers to the matching locations in the non-volatile multi-time programmable memory (MTP).  Any items in Operating Memory that do not have matching locations in the MTP User Store are ignored." & vbCrLf & vbCrLf)
                AppendRegularText(txtHelp, "It is permitted to use the STORE_USER_ALL command while the device is operating. However, the device may be unresponsive during the copy operation; in such an event, the BUSY bit in STATUS_BYTE will be set, and it is strongly recommended that the user should pause reading from or writing to the device until the BUSY bit is reset, indicating completion of the copy operation." & vbCrLf & vbCrLf)
                AppendRegularText(txtHelp, "This command is Write only and has no command bytes.")
        End Select

        txtHelp.ReadOnly = True

    End Sub

End Class
