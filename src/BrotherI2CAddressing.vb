Imports BelbeTia.UsbCommandModule
Imports BelbeTia.UtilityModule


Public Class BrotherI2CAddressing

#Region " Window I2C Addressing Form Control "

    ''' <summary>
    ''' Shows base plus pin value only when the offset register reads 1; PadLeft keeps two hex
    ''' digits, so 5 shows as "05".
    ''' </summary>
    Private Sub SystemSettings_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim ResistorValue As Integer
        ResistorValue = 0

        'Initialize Data
        SetValue(nudI2CAddress, GetWordRegisterValue(SelectedDeviceIndex, BrotherRegisterList.Brother.I2C_Device_Address))

        'To consider the effect of external resistor, I2C_USE_ADDR_OFFSET need to be set
        If GetWordRegisterValue(SelectedDeviceIndex, BrotherRegisterList.Brother.I2C_Use_Addr_Offset) = 1 Then
            ' Changing Checked also raises CheckedChanged, which recomputes the same text.
            chkUseExternalAddrOffset.Checked = True
            ResistorValue = GetWordRegisterValue(SelectedDeviceIndex, BrotherRegisterList.Brother.Addr_Pin_Value)   'Fatch value from ADDR_PIN_VALUE register
        Else
            chkUseExternalAddrOffset.Checked = False
        End If
        ' Display Actual I2C Address
        txtActualI2CAddress.Text = Hex(nudI2CAddress.Value + ResistorValue).PadLeft(2, "0")
    End Sub

    Private Sub btnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApply.Click
        UpdateRegister()                            'Update register
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        UpdateRegister()                            'Update register
        ' Closes whatever the write results were.
        Me.Close()
    End Sub

    ' Do the Writing part of the I?C operation
    Private Sub UpdateRegister()
        Dim ResultCode As Integer
        Dim OldResistorValue As Byte = 0

        ' When i2cOK is false nothing is written and no status is changed.
        If Device(SelectedDeviceIndex).i2cOK Then
            ' The orange status back colour marks a write in progress; a call made while it is
            ' orange writes nothing and leaves the main status untouched.
            If tssMessage.BackColor <> Color.Orange Then 'this check for writing in NUD ValueChanged first time
                tssMessage.BackColor = Color.Orange
                If chkUseExternalAddrOffset.Checked Then
                    ' Read before any write, so the new host address uses the pin offset the
                    ' device reported earlier; it stays 0 when the offset box is unchecked.
                    OldResistorValue = GetWordRegisterValue(SelectedDeviceIndex, BrotherRegisterList.Brother.Addr_Pin_Value)
                End If

                'To make OpenPower compatible with other new Brother board they have been introduce a lock system (I2C_ADDR_LOCK) before changing any I2C address parameter(I2C_DEVICE_ADDRESS,I2C_USE_ADDR_OFFSET)
                'so before changing the above parameter the value of I2C_ADDR_LOCK should be set to "0"
                UpdateWordRegisterValue(SelectedDeviceIndex, BrotherRegisterList.Brother.I2C_Addr_Lock, 0)
                ResultCode = i2cWriteWord(BrotherRegisterList.Brother.I2C_Addr_Lock.Address)

                'For writing  No Need ResultCode != 0 check because in previous case autoDetect() function will handle.
                UpdateWordRegisterValue(SelectedDeviceIndex, BrotherRegisterList.Brother.I2C_Use_Addr_Offset, Bln2Int(chkUseExternalAddrOffset.Checked))
                ' Result codes are combined, so any nonzero write result gives an error message;
                ' a -1 from any write shows the USB message.
                ResultCode = CombineResult(ResultCode, i2cWriteWord(BrotherRegisterList.Brother.I2C_Use_Addr_Offset.Address))

                UpdateWordRegisterValue(SelectedDeviceIndex, BrotherRegisterList.Brother.I2C_Device_Address, nudI2CAddress.Value)
                ResultCode = CombineResult(ResultCode, i2cWriteWord(BrotherRegisterList.Brother.I2C_Device_Address.Address))

                If Device(SelectedDeviceIndex).i2cAddress <> 10 Then
                    ' Example: base 0x20 with pin value 3 gives 0x23.
                    Device(SelectedDeviceIndex).i2cAddress = nudI2CAddress.Value + OldResistorValue
                End If

                If ResultCode = 0 Then
                    MainForm.tssMessage.Text = "Ready"
                    MainForm.tssMessage.ForeColor = Color.Black
                ElseIf ResultCode = (-1) Then
                    MainForm.tssMessage.Text = "Check USB cable connections"
                    MainForm.tssMessage.ForeColor = Color.Red
                Else
                    MainForm.tssMessage.Text = "Check device 3.3V and i2c connection/address"
                    MainForm.tssMessage.ForeColor = Color.Red
                End If
                tssMessage.BackColor = Color.White
            End If
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

#End Region

#Region " Private Control Helper Function(s) "

    Private Function CombineResult(ByVal Current As Integer, ByVal NewCode As Integer) As Integer
        If NewCode = (-1) OrElse Current = 0 Then
            Return NewCode
        End If
        Return Current
    End Function

    Private Sub chkUseExternalAddrOffset_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUseExternalAddrOffset.CheckedChanged
        Dim ResistorValue As Integer
        ResistorValue = 0

        If chkUseExternalAddrOffset.Checked Then
            ResistorValue = GetWordRegisterValue(SelectedDeviceIndex, BrotherRegisterList.Brother.Addr_Pin_Value)
            txtActualI2CAddress.Text = Hex(nudI2CAddress.Value + ResistorValue).PadLeft(2, "0")
        Else
            txtActualI2CAddress.Text = Hex(nudI2CAddress.Value).PadLeft(2, "0")
        End If
    End Sub

#End Region

End Class
