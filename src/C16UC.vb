''' <summary>
''' Panel that sends RESTORE_USER_ALL to the selected loop and shows whether the write succeeded.
''' </summary>
Public Class C16UC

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
        ' PMBus command code for RESTORE_USER_ALL; it is sent with no data bytes.
        WriteCommand = &H16
        'Prepare Image
        picWrite.Image = Nothing

        ' Zero means success; any other return value shows the failure icon.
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
        Select Case Device(SelectedDeviceIndex).Family
            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                AppendRegularText(txtHelp, "Write-only command that causes device to restore the contents of the most recent USER image from NVM into the registers. Note that the function of this command is identical to RESTORE_DEFAULT_ALL. The restore operation takes approximately 50 usec." & vbCrLf & vbCrLf)
                AppendBoldText(txtHelp, "Do not use this command while VR is processing power.")
            ' Other families leave the help box empty.
            Case Else
                'Do not show custom text at this time
        End Select

        txtHelp.ReadOnly = True

    End Sub

End Class
