' Holds the I2C debugger form's button handlers. Each handler packs a command frame into the
' shared UsbIOBuffer and sends it with UsbTxRequest; where a reply comes back, the handler reads
' it from that same buffer. Byte 0 holds a length that is two less than the number of bytes sent,
' and byte 2 holds a command code. The read handlers also compute an expected PEC with CRC8 over
' the address and data bytes so it can be compared with the PEC the device returned. Other
' handlers run register write/read sweeps, enforce a single form instance, and load or save the
' group command list as separated text.
Partial Public Class I2CBusDebugger
    Inherits System.Windows.Forms.Form

#Region "Transmit Only"
    Private Sub btnSendOnly_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSendOnly.Click
        Dim i As Integer
        Dim PECData(9) As Byte                                      'Data to calculate PEC
        Dim RetcodeTx As Integer                                    'Return code for read USB
        Dim txBox() As TextBox = {txtTxData1, txtTxData2, txtTxData3, txtTxData4, txtTxData5, txtTxData6, txtTxData7, txtTxData8}

        ' Clears every status icon and PEC label so that nothing shown afterwards is left over
        ' from an earlier command.
        picRead.Image = Nothing
        picWrite.Image = Nothing
        picReceive.Image = Nothing
        lblReceivedPEC.Text = ""
        lblExpectedPEC.Text = ""
        lblCorrectTxPEC.Text = ""

        ' The length excludes bytes 0 and 1, so the request below sends length + 2 bytes. For 2
        ' data bytes with PEC on, the length is 2+3+1=6 and 8 bytes go out (indices 0 to 7).
        UsbIOBuffer(0) = CByte(nudNoTxData.Value) + 3 + Bln2Byte(chkEnablePEC.Checked)          'TX Length
        UsbIOBuffer(1) = 0                                                          '0 = Raw Write
        UsbIOBuffer(2) = &H3                                                        'I2C Direct Command
        ' The address text is parsed as hex and shifted left one bit, which leaves bit 0 clear for
        ' a write. The value must be 7F or less so that the doubled result still fits in a byte.
        UsbIOBuffer(3) = CByte("&H" & txtSlaveAddress.Text) * 2                     'Slave Address + W
        UsbIOBuffer(4) = CByte(nudNoTxData.Value) + Bln2Byte(chkEnablePEC.Checked)  'Size to write

        'Calculate PEC <Begin>
        PECData(0) = UsbIOBuffer(3)                                                 'Slave Address + W
        For i = 0 To nudNoTxData.Value - 1                                          'Data to write
            UsbIOBuffer(i + 5) = CByte("&H" & txBox(i).Text)
            PECData(i + 1) = UsbIOBuffer(i + 5)
        Next
        ' After the loop, i equals the data count, so CRC8 covers i+1 bytes and the PEC slot sits
        ' at UsbIOBuffer(i+5), just after the last data byte.
        Dim TxPEC As Byte                                                           'Calculated PEC
        TxPEC = CRC8(PECData, i + 1)                                                'Calculate PEC
        ' The correct PEC is always displayed, even when an inverted PEC is sent or PEC is turned
        ' off.
        lblCorrectTxPEC.Text = Hex(TxPEC).PadLeft(2, "0")
        If chkEnablePEC.Checked Then
            If chkInsertPecError.Checked Then
                ' Sends the one's complement of the real PEC, so the byte is guaranteed to differ
                ' and the device should reject the frame.
                UsbIOBuffer(i + 5) = 255 - TxPEC
            Else
                UsbIOBuffer(i + 5) = TxPEC                                              'If enable, add pec to end of data
            End If
        End If

        'Calculate PEC <End>

        RetcodeTx = UsbTxRequest(UsbIOBuffer(0) + 2, 1, 10)
        If RetcodeTx = 0 Then
            picWrite.Image = My.Resources.Ok
        Else
            picWrite.Image = My.Resources.Close
        End If

    End Sub

#End Region

#Region "Receive Only"
    Private Sub btnReceiveOnly_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReceiveOnly.Click
        Dim i As Integer
        Dim PECData(9) As Byte                                          'Data to calculate PEC
        Dim RetcodeRx As Integer                                        'Return code for read USB
        Dim RxTextBox() As TextBox = {txtRxData1, txtRxData2, txtRxData3, txtRxData4, txtRxData5, txtRxData6, txtRxData7, txtRxData8}

        ' Clears all eight receive boxes, not only the ones this read will fill, so no stale
        ' values remain.
        For i = 0 To 7
            RxTextBox(i).Text = ""
        Next

        picRead.Image = Nothing
        picWrite.Image = Nothing
        picReceive.Image = Nothing
        lblReceivedPEC.Text = ""
        lblExpectedPEC.Text = ""
        lblCorrectTxPEC.Text = ""

        UsbIOBuffer(0) = CByte(nudNoRxData.Value) + 3 + Bln2Byte(chkEnablePEC.Checked)  'Total Size to be read.
        UsbIOBuffer(1) = 0                                                              '0 = Raw Write
        UsbIOBuffer(2) = &H4                                                            'I2C Receive only Command
        ' Doubling the address and adding 1 sets the read bit.
        UsbIOBuffer(3) = CByte("&H" & txtSlaveAddress.Text) * 2 + 1                     'Slave Address + R
        UsbIOBuffer(4) = CByte(nudNoRxData.Value) + Bln2Byte(chkEnablePEC.Checked)      'Size to be read

        ' The second argument is the reply size, which is the data count plus the PEC byte plus
        ' one. Received bytes come back in UsbIOBuffer starting at index 1.
        RetcodeRx = UsbTxRequest(UsbIOBuffer(0) + 2, UsbIOBuffer(4) + 1, 10)

        PECData(0) = UsbIOBuffer(3)

        ' Only a successful return fills the boxes. The byte after the data is shown as the
        ' received PEC even when PEC is disabled.
        If RetcodeRx = 0 Then
            picReceive.Image = My.Resources.Ok
            For i = 0 To nudNoRxData.Value - 1
                RxTextBox(i).Text = Hex(UsbIOBuffer(i + 1)).PadLeft(2, "0")
                PECData(i + 1) = UsbIOBuffer(i + 1)
            Next
            lblReceivedPEC.Text = Hex(UsbIOBuffer(i + 1)).PadLeft(2, "0")
            ' The expected PEC is computed over the read address plus the received data bytes,
            ' which is nudNoRxData+1 bytes.
            lblExpectedPEC.Text = Hex(CRC8(PECData, nudNoRxData.Value + 1)).PadLeft(2, "0")
        Else
            picReceive.Image = My.Resources.Close
        End If

    End Sub

#End Region

#Region "Read"
    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click
        Dim i As Integer
        Dim k As Integer
        Dim RetcodeTx As Integer                                                            'Return code for read USB
        Dim PECData(20) As Byte                                                             'Data to calculate PEC
        Dim TxTextBox() As TextBox = _
            {txtTxData1, txtTxData2, txtTxData3, txtTxData4, txtTxData5, txtTxData6, txtTxData7, txtTxData8}
        Dim RxTextBox() As TextBox = _
        {txtRxData1, txtRxData2, txtRxData3, txtRxData4, txtRxData5, txtRxData6, txtRxData7, txtRxData8}
        For i = 0 To 7
            RxTextBox(i).Text = ""
        Next

        picRead.Image = Nothing
        picWrite.Image = Nothing
        picReceive.Image = Nothing
        lblReceivedPEC.Text = ""
        lblExpectedPEC.Text = ""
        lblCorrectTxPEC.Text = ""

        ' The header is one byte longer than in Send Only because byte 5 carries the write count,
        ' so the written data starts at index 6.
        UsbIOBuffer(0) = CByte(nudNoTxData.Value) + 4 + Bln2Byte(chkEnablePEC.Checked)          'TX BULK LENGTH
        UsbIOBuffer(1) = 0                                                          '0 = Raw Write
        UsbIOBuffer(2) = &H5                                                        'I2C Direct Command
        UsbIOBuffer(3) = CByte("&H" & txtSlaveAddress.Text) * 2                     'Slave Address + W
        ' Byte 4 holds the read count, including the PEC byte when PEC is enabled.
        UsbIOBuffer(4) = CByte(nudNoRxData.Value) + Bln2Byte(chkEnablePEC.Checked)   'Size to read
        UsbIOBuffer(5) = nudNoTxData.Value                                          'Size to write
        PECData(0) = UsbIOBuffer(3)                                                  'Form PEC Data

        For i = 0 To nudNoTxData.Value - 1
            UsbIOBuffer(i + 6) = CByte("&H" & TxTextBox(i).Text)
            PECData(i + 1) = UsbIOBuffer(i + 6)                                      'Form PEC Data
        Next
        ' The write and the read go out in one request. The reply, starting at index 1, then
        ' replaces the frame in UsbIOBuffer.
        RetcodeTx = UsbTxRequest(UsbIOBuffer(0) + 2, UsbIOBuffer(4) + 1, 10)
        ' With i now equal to the write count n, the repeated-start read address is stored at
        ' PECData(n+1). The received bytes then follow it from index n+2.
        PECData(i + 1) = CByte("&H" & txtSlaveAddress.Text) * 2 + 1                  'Form PEC Data

        If RetcodeTx = 0 Then
            picRead.Image = My.Resources.Ok
            For k = 0 To nudNoRxData.Value - 1
                RxTextBox(k).Text = Hex(UsbIOBuffer(k + 1)).PadLeft(2, "0")
                PECData(i + k + 2) = UsbIOBuffer(k + 1)                             'Form PEC Data
            Next

            lblReceivedPEC.Text = Hex(UsbIOBuffer(k + 1)).PadLeft(2, "0")
            ' Here k equals the read count m, so the CRC covers n+m+2 bytes. For n=1 and m=2, that
            ' is the write address, 1 data byte, the read address and 2 data bytes, 5 in total.
            lblExpectedPEC.Text = Hex(CRC8(PECData, k + i + 2)).PadLeft(2, "0")
        Else
            picRead.Image = My.Resources.Close
        End If
    End Sub
#End Region

#Region "Multi-Socket Read"
    Private Sub btnMsRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMsRead.Click
        Dim i As Integer
        Dim PECData(20) As Byte                                                             'Data to calculate PEC
        Dim TxTextBox() As TextBox = _
        {txtTxData1, txtTxData2, txtTxData3, txtTxData4, txtTxData5, txtTxData6, txtTxData7, txtTxData8}
        Dim RxTextBox() As TextBox = _
        {txtRxData1, txtRxData2, txtRxData3, txtRxData4, txtRxData5, txtRxData6, txtRxData7, txtRxData8}
        Dim RetCode As Integer

        picRead.Image = Nothing
        picWrite.Image = Nothing
        picReceive.Image = Nothing
        lblReceivedPEC.Text = ""
        lblExpectedPEC.Text = ""
        lblCorrectTxPEC.Text = ""

        ' The layout is: header, write count at 4, write data, read count at 5+n, then the receive
        ' box values at 6+n onward. For n=2 and m=1, the length is 7 and 9 bytes are sent.
        UsbIOBuffer(0) = CByte(nudNoTxData.Value) + 4 + CByte(nudNoRxData.Value)  'TX BULK LENGTH
        UsbIOBuffer(1) = 0                                                      '0 = Raw Write
        UsbIOBuffer(2) = &H18                                                   'I2C Direct Command
        UsbIOBuffer(3) = CByte("&H" & txtSlaveAddress.Text) * 2                 'Slave Address + W
        UsbIOBuffer(4) = nudNoTxData.Value                                      'Size to write
        For i = 0 To nudNoTxData.Value - 1
            UsbIOBuffer(i + 5) = CByte("&H" & TxTextBox(i).Text)
        Next
        UsbIOBuffer(nudNoTxData.Value + 5) = nudNoRxData.Value
        For i = 0 To nudNoRxData.Value - 1
            ' Here the receive boxes are parsed as hex input and sent to the device. They are not
            ' cleared first, unlike in the other handlers.
            UsbIOBuffer(nudNoTxData.Value + 6 + i) = CByte("&H" & RxTextBox(i).Text)
        Next
        ' No reply is requested, and the return code is not shown on any status icon.
        RetCode = UsbTxRequest(UsbIOBuffer(0) + 2, 0, 10)

    End Sub

#End Region

    Private Sub btnTimeoutTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTimeoutTest.Click
        ' The frame is fixed at six bytes: the header, then the doubled address, the register and
        ' the data taken from the timeout fields.
        UsbIOBuffer(0) = 4
        UsbIOBuffer(1) = 0                                                      '0 = Raw Write
        UsbIOBuffer(2) = &H16                                                   'I2C Direct Command
        UsbIOBuffer(3) = CByte("&H" & txtTimeoutAddr.Text) * 2
        UsbIOBuffer(4) = CByte("&H" & txtTimeoutReg.Text)
        UsbIOBuffer(5) = CByte("&H" & txtTimeoutData.Text)
        UsbTxRequest(6, 0, 5)
    End Sub

    Private Sub btnStopStartTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStopStartTest.Click
        UsbIOBuffer(0) = 4
        UsbIOBuffer(1) = 0                                                      '0 = Raw Write
        ' Differs from the timeout test only by the command code, and uses the same three input
        ' fields.
        UsbIOBuffer(2) = &H17                                                   'I2C Direct Command
        UsbIOBuffer(3) = CByte("&H" & txtTimeoutAddr.Text) * 2
        UsbIOBuffer(4) = CByte("&H" & txtTimeoutReg.Text)
        UsbIOBuffer(5) = CByte("&H" & txtTimeoutData.Text)
        UsbTxRequest(6, 0, 5)
    End Sub

    Private Sub btnSetI2CSpeed_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetI2CSpeed.Click
        UsbIOBuffer(0) = 2                                                  'Length
        UsbIOBuffer(1) = 0                                                  'Reserved
        UsbIOBuffer(2) = 0                                                  'Command: I2C Speed
        ' The numeric control value is stored in a single byte, so it must stay within 0 to 255.
        UsbIOBuffer(3) = nudI2CSpeed.Value                                  'Data: Speed in kHz
        UsbTxRequest(4, 0, 5)                                               'Send request to USB
    End Sub

    Private Sub I2CTimoutForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub btnSetFlag_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetFlag.Click
        ' This frame has no reserved byte and no command byte: only three bytes are sent, namely
        ' 17, the selected list index and the hex flag value.
        UsbIOBuffer(0) = 17                                                ' Length
        UsbIOBuffer(1) = cboFlagList.SelectedIndex                          'Flag Index
        UsbIOBuffer(2) = CByte("&H" & txtFlagValue.Text)                    'Flag Value
        UsbTxRequest(3, 0, 5)                                               'Send request to USB
    End Sub

    Private Sub btnWritePattern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWritePattern.Click
        Dim slvAddr As Byte
        Dim regAddr As Integer

        ' The orange status strip marks a sweep in progress. While it is orange, a second click
        ' does nothing. It turns white again only when the loops finish.
        If tssMessage.BackColor <> Color.Orange Then
            tssMessage.BackColor = Color.Orange
            ' Fixed mode writes one value to every register in the range. The other mode writes
            ' each register's own address as its data.
            If radFixedData.Checked Then
                For slvAddr = Convert.ToByte(nudFromSlaveAddress.Value) To Convert.ToByte(nudToSlaveAddress.Value)
                    For regAddr = Convert.ToByte(nudFromRegisterAddress.Value) To Convert.ToByte(nudToRegisterAddress.Value)
                        i2cWriteReg(slvAddr, regAddr, Convert.ToByte(nudFixedData.Value))
                        ' The 5 ms pause between register writes runs on the UI thread, so the
                        ' form stays unresponsive for the whole sweep.
                        Threading.Thread.Sleep(5)
                    Next
                Next
            Else
                For slvAddr = Convert.ToByte(nudFromSlaveAddress.Value) To Convert.ToByte(nudToSlaveAddress.Value)
                    For regAddr = Convert.ToByte(nudFromRegisterAddress.Value) To Convert.ToByte(nudToRegisterAddress.Value)
                        i2cWriteReg(slvAddr, regAddr, regAddr)
                        Threading.Thread.Sleep(5)
                    Next
                Next
            End If
            tssMessage.BackColor = Color.White
        End If
    End Sub

    Private Sub btnReadEEPROM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReadEEPROM.Click
        Dim slvAddr As Byte
        Dim regAddr As Integer
        Dim rdData As Byte

        If tssMessage.BackColor <> Color.Orange Then
            tssMessage.BackColor = Color.Orange
            txtReadBlock.Clear()

            For slvAddr = Convert.ToByte(nudFromSlaveAddress.Value) To Convert.ToByte(nudToSlaveAddress.Value)
                ' Writes a header block per slave, followed by one "reg:data" hex line per
                ' register. The text box is rebuilt by concatenation after each read.
                txtReadBlock.Text = txtReadBlock.Text & "Slave 0x" & Hex(slvAddr).PadLeft(2, "0") & vbCrLf
                txtReadBlock.Text = txtReadBlock.Text & "Reg : Data" & vbCrLf
                For regAddr = Convert.ToByte(nudFromRegisterAddress.Value) To Convert.ToByte(nudToRegisterAddress.Value)
                    rdData = i2cReadReg(slvAddr, regAddr)
                    txtReadBlock.Text = txtReadBlock.Text & Hex(regAddr).PadLeft(2, "0") & ":" & Hex(rdData).PadLeft(2, "0") & vbCrLf
                    Threading.Thread.Sleep(5)
                Next
            Next
            tssMessage.BackColor = Color.White
        End If
    End Sub

    Private Sub nudFromAddress_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudFromSlaveAddress.Click
        ' Clamps the lower bound down to the upper one so that the sweep loops never start above
        ' their end.
        If nudFromSlaveAddress.Value > nudToSlaveAddress.Value Then
            SetValue(nudFromSlaveAddress, nudToSlaveAddress.Value)
        End If

    End Sub

    Private Sub nudToAddress_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudToSlaveAddress.Click
        If nudToSlaveAddress.Value < nudFromSlaveAddress.Value Then
            SetValue(nudToSlaveAddress, nudFromSlaveAddress.Value)
        End If
    End Sub

#Region "Singleton Code"
    Public Shared ReadOnly Property Instance() As I2CBusDebugger    'Single-ton code added here
        Get
            ' Creates the form lazily on first access. Later calls return the same object until
            ' the form closes.
            If (anInstance Is Nothing) Then                             'Must be Singleton
                anInstance = New I2CBusDebugger
            End If
            Return anInstance
        End Get
    End Property
    Private Sub RentalsForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Clearing the shared reference on close means the next Instance call builds a fresh form
        ' instead of returning a disposed one.
        anInstance = Nothing                                            'Singleton code forces recreate when opened again
    End Sub
#End Region

#Region "WP Load Save"
    Private Sub btnGroupCmdLoad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGroupCmdLoad.Click
        Dim filereader As System.IO.StreamReader = Nothing
        Dim AllItem As ListViewItem
        Dim Subitem As ListViewItem.ListViewSubItem
        Dim iLine As String
        Dim i As Int32
        Dim OpenDialog As New OpenFileDialog

        With OpenDialog
            ' The file extension and filter follow the separator: csv for a comma, ssv for
            ' anything else.
            If CsvSeparator = "," Then
                .DefaultExt = "csv"
                .Filter = "csv files (*.csv)|*.csv|All files (*.*)|*.*"
            Else
                .DefaultExt = "ssv"
                .Filter = "ssv files (*.ssv)|*.ssv|All files (*.*)|*.*"

            End If
            .FilterIndex = 1
            .Title = "Open File"
        End With

        If OpenDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            Try
                lvwGroupCmd.Items.Clear()
                noGroupCommand = 0
                filereader = New System.IO.StreamReader(OpenDialog.FileName())
                noGroupCommand = 0
                iLine = filereader.ReadLine()
                ' Skips leading lines that are exactly "//". Reading stops at the first empty line
                ' or at end of file.
                While iLine = "//"
                    iLine = filereader.ReadLine()
                End While
                While iLine <> ""
                    noGroupCommand += 1
                    ' At most 10 commands are loaded. On the 11th line the count is set back to 10
                    ' and loading stops.
                    If noGroupCommand > 10 Then
                        noGroupCommand = 10
                        MsgBox("Transmit buffer is full. Commands above 10 are not loaded")
                        Exit While
                    End If
                    ' The first field in the file is discarded and replaced by a running number.
                    AllItem = lvwGroupCmd.Items.Add(noGroupCommand.ToString)
                    For i = 1 To 4
                        iLine = iLine.Substring(iLine.IndexOf(CsvSeparator) + 1)
                        Subitem = AllItem.SubItems.Add(iLine.Substring(0, iLine.IndexOf(CsvSeparator)))
                    Next
                    Subitem = AllItem.SubItems.Add(iLine.Substring(iLine.IndexOf(CsvSeparator) + 1))
                    iLine = filereader.ReadLine()

                End While

                filereader.Close()
            Catch ex As Exception
                MessageBox.Show(ex.ToString)
                If filereader IsNot Nothing Then filereader.Close()
            End Try
            ' Runs after the Try block, so it executes even when loading failed part way through.
            SequenceGroupCommand()

        End If
    End Sub                         'Loads Parameters

    Private Sub btnGroupCmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGroupCmdSave.Click
        Dim filewriter As System.IO.StreamWriter = Nothing
        Dim iData As ListViewItem            'Datarow to extract data from datatable
        Dim myNewLine As String
        Dim i As Int32
        Dim saveDialog As New SaveFileDialog

        With saveDialog
            If CsvSeparator = "," Then
                .DefaultExt = "csv"
                .Filter = "csv files (*.csv)|*.csv|All files (*.*)|*.*"
            Else
                .DefaultExt = "ssv"
                .Filter = "ssv files (*.ssv)|*.ssv|All files (*.*)|*.*"

            End If
            .FilterIndex = 1
            .OverwritePrompt = True
            .Title = "SaveAs File"
        End With

        If saveDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            Try
                filewriter = New System.IO.StreamWriter(saveDialog.FileName())
                For Each iData In lvwGroupCmd.Items
                    myNewLine = iData.Text & CsvSeparator
                    ' After the loop, i is 5, so the sixth column is written without a trailing
                    ' separator. This matches the six-field lines the loader expects.
                    For i = 1 To 4
                        myNewLine &= iData.SubItems.Item(i).Text & CsvSeparator
                    Next i
                    myNewLine &= iData.SubItems.Item(i).Text
                    filewriter.WriteLine(myNewLine)
                Next
                filewriter.Close()
            Catch ex As Exception
                MessageBox.Show(ex.ToString)
                If filewriter IsNot Nothing Then filewriter.Close()
            End Try
        End If
    End Sub                         'Saves Parameters

#End Region

End Class
