Public Class HE7UC

    ''' <summary>
    ''' Refreshes the box without setting any status icon. If the read fails, the box keeps its
    ''' previous value and both icons stay blank.
    ''' </summary>
    Public Sub UpdateUC() ' This code is run each time the time is changed to this tab

        'Declarations
        Dim PMBusAddress As Byte = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(GlobalVariables.SelectedLoopIndex).PMBusAddress * 2
        Dim rpData(1) As Byte
        Dim VModeByte As Byte
        Dim VModeDec As Integer

        'Clear the read/write status icons
        picRead.Image = Nothing
        picWrite.Image = Nothing

        'Read the VOUT_MODE register
        VModeByte = pmbReadByte(PMBusAddress, &H20)

        'Extract the exponent from VOUT_MODE and convert to decimal (2s complement)
        VModeDec = Bin2Int(Int2Bin(VModeByte, 5), True)

        'Retrieve the connected loop's VBOOT value (if successful) and display it in the UI
        nudVboot.Maximum = (2 ^ 16 - 1) * (2 ^ VModeDec)
        ' Step and range follow the exponent. They are set before the value so that the value read
        ' falls inside the new range. With exponent -9 the step is 2^-9 (about 0.00195 V) and the
        ' maximum is just under 128 V.
        nudVboot.Increment = 2 ^ VModeDec
        rpData = pmbReadWord(PMBusAddress, &HE7)
        If UsbError = 0 Then
            ' The word arrives low byte first. Bytes 00h, 02h give 512 counts, and 512 times 2^-9
            ' is 1.000 V.
            SetValue(nudVboot, ((rpData(1) * (2 ^ 8)) + rpData(0)) * (2 ^ VModeDec))
        End If

    End Sub

    Public Sub CustomizeUC() ' This code runs whenever the subject device tab change, or the UI loops change
        txtHelp.Clear()

        ' Content for the Help Section
        AppendRegularText(txtHelp, "Sets VBOOT value. Range and resolution depends on VOUT_MODE.")

    End Sub

    ''' <summary>
    ''' Same steps as UpdateUC, plus an Ok or Close icon that depends on UsbError after the VBOOT
    ''' read.
    ''' </summary>
    Private Sub btnRead_Click(sender As System.Object, e As System.EventArgs) Handles btnRead.Click

        'Declarations
        Dim PMBusAddress As Byte = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(GlobalVariables.SelectedLoopIndex).PMBusAddress * 2
        Dim rpData(1) As Byte
        Dim VModeByte As Byte
        Dim VModeDec As Integer

        'Clear the read/write status icons
        picRead.Image = Nothing
        picWrite.Image = Nothing

        'Read the VOUT_MODE register
        VModeByte = pmbReadByte(PMBusAddress, &H20)

        'Extract the exponent from VOUT_MODE and convert to decimal (2s complement)
        VModeDec = Bin2Int(Int2Bin(VModeByte, 5), True)

        'Retrieve the connected loop's VBOOT value (if successful) and display it in the UI
        nudVboot.Maximum = (2 ^ 16 - 1) * (2 ^ VModeDec)
        nudVboot.Increment = 2 ^ VModeDec
        rpData = pmbReadWord(PMBusAddress, &HE7)
        If UsbError = 0 Then
            SetValue(nudVboot, ((rpData(1) * (2 ^ 8)) + rpData(0)) * (2 ^ VModeDec))
            picRead.Image = My.Resources.Ok
        Else
            picRead.Image = My.Resources.Close
        End If

    End Sub

    ''' <summary>
    ''' VOUT_MODE is read again here, so the count is scaled by the device's current exponent rather
    ''' than the one used when the value was shown.
    ''' </summary>
    Private Sub btnWrite_Click(sender As System.Object, e As System.EventArgs) Handles btnWrite.Click

        'Declarations
        Dim PMBusAddress As Byte = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(GlobalVariables.SelectedLoopIndex).PMBusAddress * 2
        Dim rpData As Single
        Dim VModeByte As Byte
        Dim VModeDec As Integer
        Dim WriteByte0 As Byte
        Dim WriteByte1 As Byte

        'Clear the read/write status icons
        picRead.Image = Nothing
        picWrite.Image = Nothing

        'Read the VOUT_MODE register
        VModeByte = pmbReadByte(PMBusAddress, &H20)

        'Extract the exponent from VOUT_MODE and convert to decimal (2s complement)
        VModeDec = Bin2Int(Int2Bin(VModeByte, 5), True)

        'Convert NUD value to Low and High bytes
        rpData = Math.Round(nudVboot.Value / 2 ^ VModeDec)
        ' Midpoints round to even, and a Single holds every 16-bit count exactly. At exponent -9,
        ' 1.000 V gives 512, sent as low byte 00h and then high byte 02h.
        WriteByte0 = rpData Mod 256
        WriteByte1 = rpData \ 256

        'Write the UI values to the subject device (if successful)
        pmbWriteWord(PMBusAddress, &HE7, WriteByte0, WriteByte1)
        If UsbError = 0 Then
            picWrite.Image = My.Resources.Ok
        Else
            picWrite.Image = My.Resources.Close
        End If

    End Sub

End Class
