''' <summary>
''' Reads and writes the 16-bit register at command 234 on the selected PMBus loop, and shows it in
''' nudMfrIout2Max. UpdateUC fills the control silently. The Read and Write handlers report success
''' or failure through the shared UsbError with an Ok or Close icon. Both icons are cleared before
''' each action, so only the latest outcome is shown.
''' </summary>
Public Class HEAUC

    Sub UpdateUC()

        Dim RegisterValue(1) As Byte
        ' The address is doubled the same way as in the other register controls.
        Dim PMBusAdd As Byte = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2

        picRead.Image = Nothing
        picWrite.Image = Nothing

        'Read Mfr_Iout2_Max
        RegisterValue = pmbReadWord(PMBusAdd, 234)
        ' The result is judged only by the shared UsbError, so it must be tested right after the
        ' read.
        If (UsbError = 0) Then
            SetValue(Me.nudMfrIout2Max, ((RegisterValue(1) * 256) + RegisterValue(0)))
        End If

    End Sub

    Private Sub btnRead_Click(sender As System.Object, e As System.EventArgs) Handles btnRead.Click

        Dim RegisterValue(1) As Byte
        Dim PMBusAdd As Byte = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2

        picRead.Image = Nothing
        picWrite.Image = Nothing

        'Read Mfr_Iout2_Max
        RegisterValue = pmbReadWord(PMBusAdd, 234)
        If (UsbError = 0) Then
            ' RegisterValue(0) is the low byte, so bytes 10 and 2 give 2*256+10 = 522.
            SetValue(Me.nudMfrIout2Max, ((RegisterValue(1) * 256) + RegisterValue(0)))
            picRead.Image = My.Resources.Ok
        Else
            picRead.Image = My.Resources.Close

        End If

    End Sub

    Private Sub btnWrite_Click(sender As System.Object, e As System.EventArgs) Handles btnWrite.Click

        Dim PMBusAdd As Byte = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2

        picRead.Image = Nothing
        picWrite.Image = Nothing

        'Write Mfr_Iout2_Max
        pmbWriteWord(PMBusAdd, SelectedLoopIndex, 234, (CByte(nudMfrIout2Max.Value) Mod 256), (CByte(nudMfrIout2Max.Value) \ 256))

        ' The write's outcome is likewise taken from UsbError.
        If (UsbError = 0) Then
            picWrite.Image = My.Resources.Ok
        Else
            picWrite.Image = My.Resources.Close
        End If

    End Sub

    Sub CustomizeUC()

        With Me.txtHelp
            .Clear()
            AppendRegularText(txtHelp, "Sets or reads the IOUT2_MAX (peak current) capability of the VRD 2-phase configuration. ")
            .ReadOnly = True
        End With

    End Sub

End Class
