Public Class HE8UC

    ''' <summary>
    ''' If the read fails, the radio buttons stay as they were and no status icon is set.
    ''' </summary>
    Public Sub UpdateUC() ' This code is run each time the time is changed to this tab

        'Declarations
        Dim PMBusAddress As Byte = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(GlobalVariables.SelectedLoopIndex).PMBusAddress * 2
        Dim ReadByte As Byte

        'Clear the read/write status icons
        picRead.Image = Nothing
        picWrite.Image = Nothing

        'Read the E8h register
        ReadByte = pmbReadByte(PMBusAddress, &HE8)

        'Set the svi/pmbus radio buttons
        If UsbError = 0 Then
            ' The character at index 7 of the binary string is taken as bit 0, as in the help
            ' text. A 0 selects SVI, and any other value selects PMBus.
            If Int2Bin(ReadByte, 8).Substring(7, 1) = 0 Then
                radSVI.Checked = True
            Else
                radPMBus.Checked = True
            End If
        End If

    End Sub

    Private Sub btnRead_Click(sender As System.Object, e As System.EventArgs) Handles btnRead.Click

        'Declarations
        Dim PMBusAddress As Byte = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(GlobalVariables.SelectedLoopIndex).PMBusAddress * 2
        Dim ReadByte As Byte

        'Clear the read/write status icons
        picRead.Image = Nothing
        picWrite.Image = Nothing

        'Read the E8h register
        ReadByte = pmbReadByte(PMBusAddress, &HE8)

        'Set the svi/pmbus radio buttons
        If UsbError = 0 Then
            If Int2Bin(ReadByte, 8).Substring(7, 1) = 0 Then
                radSVI.Checked = True
            Else
                radPMBus.Checked = True
            End If
            picRead.Image = My.Resources.Ok
        Else
            picRead.Image = My.Resources.Close
        End If

    End Sub

    ''' <summary>
    ''' The whole register is written, and only bit 0 carries the choice, so the other bits are sent
    ''' as 0. If neither button is checked, as before any successful read, the Else branch sends 1
    ''' (PMBus).
    ''' </summary>
    Private Sub btnWrite_Click(sender As System.Object, e As System.EventArgs) Handles btnWrite.Click

        'Declarations
        Dim PMBusAddress As Byte = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(GlobalVariables.SelectedLoopIndex).PMBusAddress * 2
        Dim WriteByte As Byte

        'Clear the read/write status icons
        picRead.Image = Nothing
        picWrite.Image = Nothing

        'Set the byte
        If radSVI.Checked Then
            WriteByte = &H0
        Else : WriteByte = &H1
        End If

        'Write the UI values to the subject device (if successful)
        pmbWriteByte(PMBusAddress, &HE8, WriteByte)
        If UsbError = 0 Then
            picWrite.Image = My.Resources.Ok
        Else
            picWrite.Image = My.Resources.Close
        End If

    End Sub

    Public Sub CustomizeUC() ' This code runs whenever the subject device tab change, or the UI loops change
        txtHelp.Clear()

        ' Content for the Help Section
        AppendRegularText(txtHelp, "Selects which serial bus controls VOUT: SVI or PMBUS. ● Use Bit<0> to set SVI (0) or PMBUS (1).")

    End Sub

End Class
