Public Class DD5UC

    '********************************************************************************
    'Name: UpdateUC
    'Inputs: None
    'Returns: None
    'Side Effects: None
    '
    'Description: This function is called to update the User Control with the
    '             current contents of the register.
    '********************************************************************************
    Public Sub UpdateUC()
        Dim DataByte As Byte
        Dim TmpInteger As Single
        ' Doubles the bus address before use, e.g. 0x40 becomes 0x80. The same step is repeated in
        ' both click handlers.
        Dim Location As Byte = (Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2)

        'remove image
        picRead.Image = Nothing
        picWrite.Image = Nothing

        'read data
        DataByte = pmbReadByte(Location, &HD5)
        ' On a failed read, the control keeps its old value and no icon is shown.
        If UsbError <> 0 Then
            Exit Sub
        End If

        'get twos compliment
        TmpInteger = DataByte
        ' The register holds a signed byte, so values above 127 are negative. For example, 0xFE
        ' (254) becomes -2, which is -0.010 V. The full byte range, -128 to 127, gives -0.640 V to
        ' 0.635 V, which matches the up-down limits.
        If TmpInteger > 127 Then
            TmpInteger = TmpInteger - 256
        End If

        'convert to value and update nud
        SetValue(nudVout, TmpInteger * 0.005)
    End Sub

    '*****************************************************************************
    'Name: btnRead_Click
    'Inputs: None
    'Returns: None
    'Side Effects: None
    '
    'Description: This function is called when the read button is clicked.  It
    '             reads the value of the register from the program installed in
    '             the microcontroller.
    '*****************************************************************************
    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click
        Dim DataByte As Byte
        Dim TmpInteger As Single
        Dim Location As Byte = (Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2)

        'remove image
        picRead.Image = Nothing
        picWrite.Image = Nothing

        'read data
        DataByte = pmbReadByte(Location, &HD5)
        If UsbError <> 0 Then
            'show close picture
            picRead.Image = My.Resources.Resources.Close
            Exit Sub
        End If

        'show ok
        picRead.Image = My.Resources.Resources.Ok

        'get twos compliment
        TmpInteger = DataByte
        If TmpInteger > 127 Then
            TmpInteger = TmpInteger - 256
        End If

        'convert and update nud
        SetValue(nudVout, TmpInteger * 0.005)
    End Sub

    '*****************************************************************************
    'Name: btnWrite_Click
    'Inputs: None
    'Returns: None
    'Side Effects: None
    '
    'Description: This function is called when the write button is clicked.  It
    '             writes the current value to the microcontroller which writes
    '             the value to the ic.
    '*****************************************************************************
    Private Sub btnWrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWrite.Click
        Dim DataByte As Integer
        Dim TmpInteger As Integer
        Dim Location As Byte = (Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2)

        'remove image
        picRead.Image = Nothing
        picWrite.Image = Nothing

        'get twos compliment
        TmpInteger = nudVout.Value / 0.005
        ' The volts are turned back into steps and wrapped into an unsigned byte. For example,
        ' -0.010 / 0.005 = -2, which is sent as 254. Typed values that fall between steps are
        ' rounded when converted to Integer.
        If TmpInteger < 0 Then
            TmpInteger = 256 + TmpInteger
        End If

        'write data
        DataByte = pmbWriteByte(Location, &HD5, TmpInteger)
        ' A zero return is treated as success.
        If DataByte = 0 Then
            'show ok picture
            picWrite.Image = My.Resources.Resources.Ok
        Else
            'show close picture
            picWrite.Image = My.Resources.Resources.Close
        End If
    End Sub

    Private Sub DD5UC_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AppendRegularText(txtHelp, "Trims VR output voltage. Extends VR12 defined Vout range beyond 1.52V. " +
                                   "Format is signed 2's complement, Units are volts. LSB resolution is 5mV. Default is 0. VOUT_MODE needs to be set to -9 exponent." + vbNewLine)

        AppendRegularText(txtHelp, "This is an 8-bit register accessed using the SMBus protocols Write Byte or Read Byte.  " +
                                   "At chip Power-On-Reset, this register defaults to 0x00 – no Vout trim. This register should also reset such " +
                                   "that upon VR_EN going high, Vout always ramps to the configured Vboot voltage.")
        txtHelp.ReadOnly = True
    End Sub

    Private Sub nudVout_LostFocus1(sender As Object, e As EventArgs) Handles nudVout.LostFocus
        ' Controls(1) is the edit box of the up-down control. If the box is emptied, it is set
        ' back to zero, the register default.
        If nudVout.Controls(1).Text = "" Then
            SetValue(nudVout, 0)
        End If
    End Sub

End Class
