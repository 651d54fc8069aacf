''' <summary>
''' AVSBus emulator: builds one 32-bit AVSBus master frame, sends it through the dongle's FPGA
''' (WriteAvsFrame) and shows the slave's 32-bit response read back (ReadAvsRxData, AvsRxData).
''' Master frame, bit 31 first: start code "01", command (2), command group (1), data type (4),
''' select (4), data (16), CRC (3). Response: ack (2), "0", status (5), data (16), reserved (5),
''' CRC (3). A frame row holds the 32 bits in bytes 3 (first sent) down to 0.
''' </summary>
Public Class AVSEmulator

    Private Sub AVSEmulator_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        cboAvsCmd.SelectedIndex = 0
        cboDataType.SelectedIndex = 0
    End Sub

    Private Sub btnSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSend.Click
        Dim intRet As Integer
        Dim frameBits As String

        If UsbOk = True Then
            tssMessage.BackColor = Color.Orange
            txtData.Text = txtData.Text.ToUpper.PadLeft(4, "0"c)

            ' Command: 00 write and commit, 01 write and hold, 11 read.
            Dim cmd As String = New String() {"00", "01", "11"}(cboAvsCmd.SelectedIndex)
            Dim dataType As String = Int2Bin(CInt(cboDataType.Text.Substring(0, cboDataType.Text.IndexOf(" "))), 4)
            frameBits = "01" & cmd & Bln2Str(chkCmdGroup.Checked) & dataType & Int2Bin(CInt(nudSelect.Value), 4) & _
                        Hex2Bin(txtData.Text, -1)
            frameBits = frameBits & AvsCrc(frameBits)
            txtTxFrame.Text = Bin2Hex(frameBits).PadLeft(8, "0"c)

            For i As Integer = 0 To 3
                FpgaTxFrame(0, 3 - i) = CByte(Bin2Int(frameBits.Substring(i * 8, 8), False))
            Next
            For i As Integer = 4 To 7
                FpgaTxFrame(0, i) = 0
            Next

            intRet = WriteAvsFrame(1)
            System.Threading.Thread.Sleep(5)
            intRet = intRet + WriteFpgaReg(14, 0)
            System.Threading.Thread.Sleep(5)
            intRet = intRet + WriteFpgaReg(10, 1) 'Set Load=1
            System.Threading.Thread.Sleep(5)
            intRet = intRet + ReadAvsRxData(1)

            If intRet < 0 Then
                tssMessage.Text = "Check USB cable connections"
                tssMessage.ForeColor = Color.Red
            Else
                ShowResponse()
                tssMessage.Text = "Ready"
                tssMessage.ForeColor = Color.Black
            End If
            tssMessage.BackColor = Color.White
        Else
            MsgBox("You need an SVID002 dongle to use this feature.")
        End If
    End Sub

    Private Sub ShowResponse()
        Dim rxBits As String = Int2Bin(AvsRxData(3), 8) & Int2Bin(AvsRxData(2), 8) & Int2Bin(AvsRxData(1), 8) & Int2Bin(AvsRxData(0), 8)
        txtRxFrame.Text = Bin2Hex(rxBits).PadLeft(8, "0"c)
        lblAck.Text = rxBits.Substring(0, 2)
        lblStatus.Text = rxBits.Substring(3, 5)
        lblRxData.Text = "0x" & Bin2Hex(rxBits.Substring(8, 16)).PadLeft(4, "0"c)
        If AvsCrc(rxBits.Substring(0, 29)) = rxBits.Substring(29, 3) Then
            lblRxCrc.Text = "Good"
        Else
            lblRxCrc.Text = "Bad"
        End If
    End Sub

    ''' <summary>
    ''' AVSBus CRC-3 over the first 29 bits: polynomial x^3 + x + 1, starting from 000.
    ''' </summary>
    Private Function AvsCrc(ByVal bits As String) As String
        Dim crc As Integer = 0
        For i As Integer = 0 To bits.Length - 1
            Dim msb As Integer = ((crc >> 2) And 1) Xor CInt(bits.Substring(i, 1))
            crc = (crc << 1) And 7
            If msb = 1 Then crc = crc Xor 3
        Next
        Return Int2Bin(crc, 3)
    End Function

End Class
