''' <summary>
''' Reads and writes the 16-bit register at command 233 on the PMBus loop chosen by the shared
''' SelectedDeviceIndex and SelectedLoopIndex, and shows it in nudMfrIout1Max. UpdateUC refreshes
''' the value without any status icon. The Read and Write buttons set an Ok or Close icon from the
''' shared UsbError after the bus call. Every path clears both icons first, so an old result never
''' stays on screen.
''' </summary>
Public Class HE9UC

    Sub UpdateUC()

        Dim RegisterValue(1) As Byte
        ' Doubling shifts the stored address left one bit to give the address byte used on the
        ' bus.
        Dim PMBusAdd As Byte = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2

        picRead.Image = Nothing
        picWrite.Image = Nothing

        'Read Mfr_Iout1_Max
        RegisterValue = pmbReadWord(PMBusAdd, 233)
        ' If the read fails, the control keeps its previous value.
        If (UsbError = 0) Then
            ' The low byte comes first, so bytes 44 and 1 give 1*256+44 = 300.
            SetValue(Me.nudMfrIout1Max, ((RegisterValue(1) * 256) + RegisterValue(0)))
        End If

    End Sub

    Private Sub btnRead_Click(sender As System.Object, e As System.EventArgs) Handles btnRead.Click

        Dim RegisterValue(1) As Byte
        Dim PMBusAdd As Byte = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2

        picRead.Image = Nothing
        picWrite.Image = Nothing

        'Read Mfr_Iout1_Max
        RegisterValue = pmbReadWord(PMBusAdd, 233)
        If (UsbError = 0) Then
            SetValue(Me.nudMfrIout1Max, ((RegisterValue(1) * 256) + RegisterValue(0)))
            picRead.Image = My.Resources.Ok
        Else
            picRead.Image = My.Resources.Close

        End If

    End Sub

    Private Sub btnWrite_Click(sender As System.Object, e As System.EventArgs) Handles btnWrite.Click

        Dim PMBusAdd As Byte = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2

        picRead.Image = Nothing
        picWrite.Image = Nothing

        'Write Mfr_Iout1_Max
        pmbWriteWord(PMBusAdd, SelectedLoopIndex, 233, CByte(CInt(nudMfrIout1Max.Value) Mod 256), CByte(CInt(nudMfrIout1Max.Value) \ 256))

        If (UsbError = 0) Then
            picWrite.Image = My.Resources.Ok
        Else
            picWrite.Image = My.Resources.Close
        End If

    End Sub

    Sub CustomizeUC()

        With Me.txtHelp
            .Clear()
            AppendRegularText(txtHelp, "Sets or reads the IOUT1_MAX (peak current) capability of the VRD 1 or 2-phase configuration. ")
            .ReadOnly = True
        End With

    End Sub

End Class
