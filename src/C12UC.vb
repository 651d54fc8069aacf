''' <summary>
''' User control that sends one PMBus write command with code 18 to the selected device loop and
''' shows the outcome as an image. btnWrite_Click does the transfer. UpdateUC clears the status
''' image. CustomizeUC rebuilds the read-only help text according to the selected device's family.
''' </summary>
Public Class C12UC

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Sub UpdateUC()
        picWrite.Image = Nothing
    End Sub

    Private Sub btnWrite_Click(sender As System.Object, e As System.EventArgs) Handles btnWrite.Click
        ' The address is doubled into its 8-bit form, so 0x40 becomes 0x80; CByte throws if the
        ' stored address is above 127.
        Dim PMBus_Address As Byte = CByte(Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2)
        picWrite.Image = Nothing
        Dim Data As Integer
        Data = pmbWriteCommand(PMBus_Address, 18)
        ' Only a zero return from pmbWriteCommand counts as success; any other value shows the
        ' failure image.
        If Data = 0 Then
            picWrite.Image = My.Resources.Ok
        Else
            picWrite.Image = My.Resources.Close
        End If
    End Sub

    Public Sub CustomizeUC()
        txtHelp.Clear()
        Select Case Device(SelectedDeviceIndex).Family
            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                AppendRegularText(txtHelp, "Write-only command that entices device to restore the contents of the most recent USER image from NVM into the registers. Note that the function of this command is identical to RESTORE_USER_ALL. The restore operation takes approximately 40 usec." & vbCrLf & vbCrLf)
                AppendBoldText(txtHelp, "Do not use this command while VR is processing power.")
            Case Else
                AppendRegularText(txtHelp, "The RESTORE_DEFAULT_ALL command reloads the non-volatile memory settings into the Operating Memory. The values in the Operating Memory are overwritten by the values retrieved from NVM.")
        End Select
        txtHelp.ReadOnly = True
    End Sub

End Class
