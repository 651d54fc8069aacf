''' <summary>
''' I2C bus tools: scan of the slave addresses that answer and the bus speed of the adapter.
''' </summary>
Public Class i2cBusForm

    Private Sub i2cBusForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        chkSkipReserved.Checked = SkipReservedAddresses
        cboSpeed.Text = I2CSpeed
    End Sub

    Private Sub btnScan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnScan.Click
        If tssMessage.BackColor = Color.Orange Then Exit Sub
        tssMessage.BackColor = Color.Orange
        lstAddress.Items.Clear()

        ' ScanBuffer(a) = 1 for every 7-bit address a that acknowledged
        If I2cScanAddress(chkSkipReserved.Checked) = 0 Then
            For a As Integer = 0 To 127
                If ScanBuffer(a) = 1 Then
                    lstAddress.Items.Add("0x" & Hex(a).PadLeft(2, "0"))
                End If
            Next
            tssMessage.Text = lstAddress.Items.Count.ToString & " address(es) found"
        Else
            tssMessage.Text = "Error: check USB connections"
        End If
        tssMessage.BackColor = Color.White
    End Sub

    Private Sub btnSetSpeed_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetSpeed.Click
        ' "100 KHz" -> 100
        Dim speed As Integer = CInt(cboSpeed.Text.Substring(0, cboSpeed.Text.IndexOf(" ")))

        ' The speed byte is taken as a divider of 1.2 MHz, as the debugger's default 12 gives
        ' 100 kHz; 400 kHz would not fit a byte in kHz.
        UsbIOBuffer(0) = 2                                                  'Length
        UsbIOBuffer(1) = 0                                                  'Reserved
        UsbIOBuffer(2) = 0                                                  'Command: I2C Speed
        UsbIOBuffer(3) = 1200 \ speed                                       'Data: 12, 6 or 3
        If UsbTxRequest(4, 0, 5) = 0 Then
            I2CSpeed = cboSpeed.Text
            tssMessage.Text = "Bus speed set to " & I2CSpeed
        Else
            tssMessage.Text = "Error: check USB connections"
        End If
    End Sub

End Class
