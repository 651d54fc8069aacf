''' <summary>
''' The transmit list and its frames, as the SVI2 emulator does for its twins. One list row is one
''' 9-byte FPGA transmit row: bytes 2, 1, 0 carry the 24 frame bits in the order sent (SVI3/MFG
''' bit, 4-bit address, 3-bit command = index in radRegularCommand, 8-bit field, 8-bit data),
''' byte 8 their CRC-8 (inverted for a Bad CRC row), bytes 5, 4, 3 the delay count (DelayUnit ns
''' each). The field is the VID, power state, register or global command; the data is the PSI bit
''' of a VID frame, or the write data of a Write or Address frame. The receive list shows two
''' bytes per frame read back: the data byte and its CRC-8.
''' </summary>
Partial Public Class frmLanletraSvi3Emulator

    ''' <summary>
    ''' Load binds each command button to its slot in radRegularCommand, and that slot number
    ''' becomes the 3-bit command code. FillTransmitItem and MakeSvi3Frame both select on these
    ''' indices, so changing the order changes how frames are encoded. Reset (5) has no case in
    ''' either method, so its field and data stay 0.
    ''' </summary>
    Private Sub frmLanletraSvi3Emulator_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        radRegularCommand(0) = radCmdVID
        radRegularCommand(1) = radCmdAddress
        radRegularCommand(2) = radCmdPS
        radRegularCommand(3) = radCmdRead
        radRegularCommand(4) = radCmdWrite
        radRegularCommand(5) = radCmdReset
        radRegularCommand(6) = radCmdGlobal
        ' Global command numbers 0 to 15 are listed as decimal text, and MakeSvi3Frame reads them
        ' back with CInt rather than as hex.
        For i As Integer = 0 To 15
            cboGlobalCmd.Items.Add(i.ToString)
            cboRegularGlobal.Items.Add(i.ToString)
        Next
        cboGlobalCmd.SelectedIndex = 0
        cboRegularGlobal.SelectedIndex = 0
        ' The frame editor stays locked until SetEditMode(True) is called from Add or Edit.
        GroupBox1.Enabled = False
        ' The handlers are called directly to bring the panels and the CRC label in line with the
        ' initial radio states before any CheckedChanged event has fired.
        radCommand_CheckedChanged(Nothing, Nothing)
        radCRC_CheckedChanged(Nothing, Nothing)
    End Sub

#Region "Frame panel"

    ''' <summary>
    ''' Only the panels the chosen command carries are enabled.
    ''' </summary>
    Private Sub radCommand_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles radCmdVID.CheckedChanged, radCmdAddress.CheckedChanged, radCmdPS.CheckedChanged, radCmdRead.CheckedChanged, _
                radCmdWrite.CheckedChanged, radCmdReset.CheckedChanged, radCmdGlobal.CheckedChanged
        ' Only Global frames lose the address; FillTransmitItem then blanks that column, and
        ' MakeSvi3Frame sends address 0 for a blank.
        pnlAddress.Enabled = Not radCmdGlobal.Checked
        pnlVID.Enabled = radCmdVID.Checked
        pnlPS.Enabled = radCmdPS.Checked
        pnlRegister.Enabled = radCmdRead.Checked Or radCmdWrite.Checked
        ' Address frames carry a data byte as well as Write frames, which matches the columns
        ' FillTransmitItem fills for commands 1 and 4.
        pnlData.Enabled = radCmdWrite.Checked Or radCmdAddress.Checked
        cboRegularGlobal.Enabled = radCmdGlobal.Checked
    End Sub

    ''' <summary>
    ''' The label text is copied into the CRC column of each row, and MakeSvi3Frame compares that
    ''' column with "Bad" to decide whether to invert the CRC, so these two strings are part of the
    ''' row format.
    ''' </summary>
    Private Sub radCRC_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radGoodCRC.CheckedChanged, radBadCRC.CheckedChanged
        If radGoodCRC.Checked Then
            lblCrcStatus.Text = "Good"
            lblCrcStatus.ForeColor = Color.Green
        Else
            lblCrcStatus.Text = "Bad"
            lblCrcStatus.ForeColor = Color.Red
        End If
    End Sub

    ''' <summary>
    ''' Picks the display unit from the size of the delay. For example, 2500 ns shows as "2.50 us"
    ''' and 1500000 ns shows as "1.50 ms".
    ''' </summary>
    Private Sub nudDelay_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudDelay.ValueChanged
        Dim dTime As Single = nudDelay.Value * DelayUnit
        If dTime >= 1000000 Then
            lblDelay.Text = Format(dTime / 1000000, "##0.00") & " ms"
        ElseIf dTime >= 1000 Then
            lblDelay.Text = Format(dTime / 1000, "##0.00") & " us"
        Else
            lblDelay.Text = Format(dTime, "##0") & " ns"
        End If
    End Sub

#End Region

#Region "Transmit list"

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        ' One button serves as both Add and Save. Adding is refused once 256 rows exist, the same
        ' cap btnLoad applies.
        If btnAdd.Text = "Add" Then
            If NumberOfTxFrame > 255 Then
                MsgBox("SVI3 transmit buffer is full", MsgBoxStyle.OkOnly)
            Else
                SetEditMode(True)
                ' The flag tells the Save branch whether to append a new row or overwrite the one
                ' selected when Edit was pressed.
                blnListViewAdd = True
            End If
        Else 'Button text is "Save"
            SetEditMode(False)
            If blnListViewAdd Then
                NumberOfTxFrame = NumberOfTxFrame + 1
                FillTransmitItem(lvwTransmit.Items.Add(NumberOfTxFrame.ToString))
            Else
                ' The list is disabled while editing, so the selection is still the row chosen
                ' when Edit was pressed.
                FillTransmitItem(lvwTransmit.SelectedItems(0))
            End If
            ' Renumbers and restripes the rows after any save and refreshes the frame count label.
            SequenceTransmitList()
        End If
    End Sub

    Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.Click
        If btnEdit.Text = "Edit" Then
            If lvwTransmit.SelectedItems.Count > 0 Then
                SetEditMode(True)
                blnListViewAdd = False
            Else
                MessageBox.Show("Please select an SVI3 Frame to edit")
            End If
        Else
            ' In its Cancel state the panel values are dropped.
            SetEditMode(False)
        End If
    End Sub

    ''' <summary>
    ''' Locking the list and the move, delete and send buttons keeps SelectedItems(0) and
    ''' NumberOfTxFrame unchanged until Save or Cancel.
    ''' </summary>
    Private Sub SetEditMode(ByVal editing As Boolean)
        lvwTransmit.Enabled = Not editing
        btnMoveUp.Enabled = Not editing
        btnMoveDown.Enabled = Not editing
        btnDelete.Enabled = Not editing
        btnDeleteAll.Enabled = Not editing
        btnSend.Enabled = Not editing
        GroupBox1.Enabled = editing
        If editing Then
            btnAdd.Text = "Save"
            btnEdit.Text = "Cancel"
        Else
            btnAdd.Text = "Add"
            btnEdit.Text = "Edit"
        End If
    End Sub

    ''' <summary>
    ''' Columns: No, Command, Address, Power State, Register, Write Data, VID, CRC, Delay, SVI3/MFG.
    ''' </summary>
    Private Sub FillTransmitItem(ByVal item As ListViewItem)
        ' The index of the checked command button is the command code used by the Select below.
        Dim cmd As Integer = Array.FindIndex(radRegularCommand, Function(r) r.Checked)
        ' Every optional column starts blank, and the Select fills only the ones this command
        ' uses. Positions must match what MakeSvi3Frame reads: 2 address, 3 power state or PSI, 4
        ' register or global command, 5 data, 6 VID, 7 CRC, 8 delay, 9 SVI3/MFG.
        Dim values() As String = {item.Text, radRegularCommand(cmd).Text, nudAddress.Value.ToString, "", "", "", "", _
                                  lblCrcStatus.Text, nudDelay.Value.ToString, If(radMfg.Checked, "MFG", "SVI3")}
        Select Case cmd
            Case 0
                ' The VID is stored as two hex digits, so 10 becomes "0A", and MakeSvi3Frame
                ' parses it back with an "&H" prefix.
                values(6) = Hex(nudVID.Value).PadLeft(2, "0"c)
                ' A VID frame stores its PSI bit in the Power State column, and MakeSvi3Frame
                ' turns that text into the data byte with CInt.
                values(3) = Bln2Str(chkVidPsi.Checked)
            Case 1
                values(5) = Hex(nudData.Value).PadLeft(2, "0"c)
            Case 2
                ' Power state is stored as decimal text, unlike the hex register and data columns.
                values(3) = nudPS.Value.ToString
            Case 3
                values(4) = Hex(nudRegister.Value).PadLeft(2, "0"c)
            Case 4
                values(4) = Hex(nudRegister.Value).PadLeft(2, "0"c)
                values(5) = Hex(nudData.Value).PadLeft(2, "0"c)
            Case 6
                values(2) = ""
                values(4) = cboRegularGlobal.Text
        End Select
        ' The subitems are rebuilt in column order, so saving over an existing row replaces every
        ' column. Text is set again so the first column keeps the row number.
        item.SubItems.Clear()
        item.Text = values(0)
        For i As Integer = 1 To values.Length - 1
            item.SubItems.Add(values(i))
        Next
    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        If lvwTransmit.SelectedItems.Count > 0 Then
            If MessageBox.Show("Do you want to delete this item?", "Confirm", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                lvwTransmit.SelectedItems(0).Remove()
                ' The counter is decremented by hand, because SequenceTransmitList shows
                ' NumberOfTxFrame rather than Items.Count.
                NumberOfTxFrame = NumberOfTxFrame - 1
                SequenceTransmitList()
            End If
        Else
            MessageBox.Show("Please select an SVI3 Frame to delete")
        End If
    End Sub

    Private Sub btnDeleteAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteAll.Click
        If NumberOfTxFrame > 0 Then
            If MessageBox.Show("Do you want to delete all items?", "Confirm", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                lvwTransmit.Items.Clear()
                NumberOfTxFrame = 0
                SequenceTransmitList()
            End If
        End If
    End Sub

    Private Sub btnMoveUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMoveUp.Click
        MoveSelected(-1)
    End Sub

    Private Sub btnMoveDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMoveDown.Click
        MoveSelected(1)
    End Sub

    ''' <summary>
    ''' Steps is -1 or +1. The bounds check stops the top row from moving up and the bottom row from
    ''' moving down. For example, moving the row at index 2 up removes it and reinserts it at 1, so
    ''' it swaps places with its neighbour.
    ''' </summary>
    Private Sub MoveSelected(ByVal steps As Integer)
        If lvwTransmit.SelectedItems.Count > 0 Then
            Dim index As Integer = lvwTransmit.SelectedIndices(0)
            If index + steps >= 0 And index + steps < NumberOfTxFrame Then
                Dim item As ListViewItem = lvwTransmit.SelectedItems(0)
                item.Remove()
                lvwTransmit.Items.Insert(index + steps, item)
                ' The moved row is selected again so repeated clicks keep moving the same row.
                item.Selected = True
                SequenceTransmitList()
            End If
        Else
            MessageBox.Show("Please select an SVI3 Frame to move")
        End If
    End Sub

    ''' <summary>
    ''' Row numbers always follow list position, so the No column matches the order frames are sent
    ''' in. The label stays correct only because each add, delete and load path updates
    ''' NumberOfTxFrame.
    ''' </summary>
    Private Sub SequenceTransmitList()
        For i As Integer = 0 To lvwTransmit.Items.Count - 1
            lvwTransmit.Items(i).Text = (i + 1).ToString
            If i Mod 2 = 0 Then
                lvwTransmit.Items(i).BackColor = Color.White
            Else
                lvwTransmit.Items(i).BackColor = Color.PaleGreen
            End If
        Next
        lblTxFrameNumber.Text = NumberOfTxFrame.ToString
    End Sub

    ''' <summary>
    ''' Each row is written as one comma-joined line of all its columns, row number included, which
    ''' is the layout btnLoad splits back into a ListViewItem.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim SaveFileDialog1 As New SaveFileDialog
        SaveFileDialog1.DefaultExt = "csv"
        SaveFileDialog1.Filter = "csv files (*.csv)|*.csv|All files (*.*)|*.*"
        SaveFileDialog1.OverwritePrompt = True
        If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
            Try
                Dim objWriter As New System.IO.StreamWriter(SaveFileDialog1.FileName)
                For Each item As ListViewItem In lvwTransmit.Items
                    Dim cells As New List(Of String)
                    For Each cell As ListViewItem.ListViewSubItem In item.SubItems
                        cells.Add(cell.Text)
                    Next
                    objWriter.WriteLine(String.Join(",", cells))
                Next
                objWriter.Close()
            Catch ex As Exception
                MessageBox.Show(ex.ToString)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Loading replaces the whole list. Blank lines are skipped, lines past the 256th are ignored,
    ''' and cells are not checked here, so their values are first parsed when Send encodes them.
    ''' </summary>
    Private Sub btnLoad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoad.Click
        Dim OpenFileDialog1 As New OpenFileDialog
        OpenFileDialog1.DefaultExt = "csv"
        OpenFileDialog1.Filter = "csv files (*.csv)|*.csv|All files (*.*)|*.*"
        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            Try
                lvwTransmit.Items.Clear()
                NumberOfTxFrame = 0
                For Each line As String In System.IO.File.ReadAllLines(OpenFileDialog1.FileName)
                    If line <> "" And NumberOfTxFrame < 256 Then
                        lvwTransmit.Items.Add(New ListViewItem(line.Split(","c)))
                        NumberOfTxFrame = NumberOfTxFrame + 1
                    End If
                Next
            Catch ex As Exception
                MessageBox.Show(ex.ToString)
            End Try
            ' Renumbering runs even after a read error, so the count label matches whichever rows
            ' were added before the failure.
            SequenceTransmitList()
        End If
    End Sub

#End Region

#Region "Send and receive"

    ''' <summary>
    ''' Each row is encoded into FpgaTxFrame in list order before the transfer. Passing fromList
    ''' lets the receive list show each frame's command name.
    ''' </summary>
    Private Sub btnSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSend.Click
        If NumberOfTxFrame > 0 Then
            For i As Integer = 0 To NumberOfTxFrame - 1
                MakeSvi3Frame(i, lvwTransmit.Items(i))
            Next
            SendAndReceive(NumberOfTxFrame, chkSvdLoop.Checked, True)
        End If
    End Sub

    Private Sub btnGlobalCmd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGlobalCmd.Click
        ' A one-frame row in the transmit-list column layout: blank address (sent as 0), delay of
        ' one step, SVI3 bit, and the CRC choice from lblCrcStatus. It overwrites only FpgaTxFrame
        ' row 0, which Send rebuilds from the list anyway.
        Dim item As New ListViewItem(New String() {"1", radCmdGlobal.Text, "", "", cboGlobalCmd.Text, "", "", lblCrcStatus.Text, "1", "SVI3"})
        MakeSvi3Frame(0, item)
        SendAndReceive(1, False, False)
    End Sub

    ''' <summary>
    ''' Each line of the custom command box is one frame of six hex digits (bytes 2, 1, 0, in the
    ''' order sent); its CRC and a delay of one step are added as for a list row.
    ''' </summary>
    Private Sub btnCustomSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCustomSend.Click
        CustomCommands.Clear()
        For Each line As String In txtCustomCommand.Lines
            ' Blank lines are skipped and short lines get leading zeros, so "1A" becomes "00001A".
            ' For longer lines, the Substring below keeps only the last six digits, so "1234567"
            ' becomes "234567".
            If line.Trim <> "" Then CustomCommands.Add(line.Trim.PadLeft(6, "0"c))
        Next
        If CustomCommands.Count > 0 Then
            Try
                For i As Integer = 0 To CustomCommands.Count - 1
                    Dim bits As String = Hex2Bin(CustomCommands(i).Substring(CustomCommands(i).Length - 6), -1)
                    ' There are no list rows here, so the CRC choice comes straight from the Bad
                    ' CRC radio button.
                    SetFrameRow(i, bits, radBadCRC.Checked, 1)
                Next
            Catch ex As Exception
                ' A bad line stops before any transfer. Rows already written to FpgaTxFrame stay
                ' there but are not sent.
                MessageBox.Show("Custom commands must be hex, six digits per line")
                Exit Sub
            End Try
            SendAndReceive(CustomCommands.Count, chkCustomLoop.Checked, False)
        End If
    End Sub

    Private Sub btnCustomSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCustomSave.Click
        Dim SaveFileDialog1 As New SaveFileDialog
        SaveFileDialog1.DefaultExt = "txt"
        SaveFileDialog1.Filter = "txt files (*.txt)|*.txt|All files (*.*)|*.*"
        If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
            System.IO.File.WriteAllLines(SaveFileDialog1.FileName, txtCustomCommand.Lines)
        End If
    End Sub

    Private Sub btnCustomLoad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCustomLoad.Click
        Dim OpenFileDialog1 As New OpenFileDialog
        OpenFileDialog1.DefaultExt = "txt"
        OpenFileDialog1.Filter = "txt files (*.txt)|*.txt|All files (*.*)|*.*"
        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            txtCustomCommand.Lines = System.IO.File.ReadAllLines(OpenFileDialog1.FileName)
        End If
    End Sub

    Private Sub MakeSvi3Frame(ByVal frameNo As Integer, ByVal item As ListViewItem)
        ' The command is found by matching the row's command text to a button caption, so a loaded
        ' file must use the same captions.
        Dim cmd As Integer = Array.FindIndex(radRegularCommand, Function(r) r.Text = item.SubItems(1).Text)
        Dim field As Integer = 0
        Dim data As Integer = 0
        Select Case cmd
            Case 0
                field = CInt("&H" & item.SubItems(6).Text)
                data = CInt(item.SubItems(3).Text)
            Case 1
                data = CInt("&H" & item.SubItems(5).Text)
            Case 2
                field = CInt(item.SubItems(3).Text)
            Case 3
                field = CInt("&H" & item.SubItems(4).Text)
            Case 4
                field = CInt("&H" & item.SubItems(4).Text)
                data = CInt("&H" & item.SubItems(5).Text)
            Case 6
                field = CInt(item.SubItems(4).Text)
        End Select
        Dim address As Integer = 0
        If item.SubItems(2).Text <> "" Then address = CInt(item.SubItems(2).Text)
        ' The 24 bits are 1 + 4 + 3 + 8 + 8. Example: an SVI3 VID row with address 2, VID "0A" and
        ' PSI 1, taking a 0 first bit for SVI3, gives 00010000 00001010 00000001, which is bytes
        ' &H10, &H0A, &H01.
        Dim bits As String = Bln2Str(item.SubItems(9).Text = "MFG") & Int2Bin(address, 4) & Int2Bin(cmd, 3) & _
                             Int2Bin(field, 8) & Int2Bin(data, 8)
        ' A CRC column of exactly "Bad" inverts the CRC, and the Delay column is parsed as a count
        ' of DelayUnit steps.
        SetFrameRow(frameNo, bits, item.SubItems(7).Text = "Bad", CInt(item.SubItems(8).Text))
    End Sub

    Private Sub SetFrameRow(ByVal frameNo As Integer, ByVal bits As String, ByVal badCrc As Boolean, ByVal delay As Integer)
        ' The first eight bits go to byte 2, the first byte sent, and the CRC is computed over the
        ' three bytes in that same order.
        FpgaTxFrame(frameNo, 2) = CByte(Bin2Int(bits.Substring(0, 8), False))
        FpgaTxFrame(frameNo, 1) = CByte(Bin2Int(bits.Substring(8, 8), False))
        FpgaTxFrame(frameNo, 0) = CByte(Bin2Int(bits.Substring(16, 8), False))
        Dim crc As Byte = CRC8(New Byte() {FpgaTxFrame(frameNo, 2), FpgaTxFrame(frameNo, 1), FpgaTxFrame(frameNo, 0)}, 3)
        ' Flipping all eight bits means a Bad CRC row can never carry the correct CRC.
        If badCrc Then crc = CByte(crc Xor &HFF)
        FpgaTxFrame(frameNo, 8) = crc
        ' The delay is split across bytes 5, 4, 3, high byte first. Example: 70000 = &H11170 gives
        ' &H01, &H11, &H70. A delay of &H1000000 or more makes CByte throw.
        FpgaTxFrame(frameNo, 5) = CByte(delay \ &H10000)
        FpgaTxFrame(frameNo, 4) = CByte((delay Mod &H10000) \ &H100)
        FpgaTxFrame(frameNo, 3) = CByte(delay Mod &H100)
        ' Bytes 6 and 7 are cleared so values from an earlier send don't remain in the row.
        FpgaTxFrame(frameNo, 6) = 0
        FpgaTxFrame(frameNo, 7) = 0
    End Sub

    ''' <summary>
    ''' Register 15 holds the clock (&amp;H10 50 MHz, 0 25 MHz, &amp;H20 12.5 MHz, &amp;H30 5 MHz, as the
    ''' SVID emulator codes 50 and 25 MHz) plus 1 for the hardware loop; register 14 the last frame
    ''' index; register 10 = 1 loads. The replies are read 32 frames (64 bytes) at a time.
    ''' </summary>
    Private Sub SendAndReceive(ByVal frames As Integer, ByVal hwLoop As Boolean, ByVal fromList As Boolean)
        Dim intRet As Integer
        Dim clock As Integer = 0
        ' The transfer runs only for the svidbl1 device with USB ready; otherwise the receive list
        ' and status are left as they were.
        If (UsbDeviceType = "svidbl1") And (UsbOk = True) Then
            tssMessage.BackColor = Color.Orange
            tssMessage.Text = "Sending Commands..."
            ' If no listed speed is checked, clock stays 0, which is the 25 MHz code.
            If rad50MHz.Checked Then
                clock = &H10
            ElseIf rad12MHz.Checked Then
                clock = &H20
            ElseIf rad5MHz.Checked Then
                clock = &H30
            End If
            ' Frames, last index and clock are written before Load is set, with 5 ms pauses
            ' between the writes.
            intRet = WriteFpgaFrame(frames)
            System.Threading.Thread.Sleep(5)
            ' Register 14 takes the last index, so 256 frames writes 255. Callers never pass 0
            ' frames.
            intRet = intRet + WriteFpgaReg(14, CByte(frames - 1))
            System.Threading.Thread.Sleep(5)
            ' The hardware loop adds 1 to the clock code, so 12.5 MHz with looping writes &H21.
            intRet = intRet + WriteFpgaReg(15, CByte(clock + Bln2Byte(hwLoop)))
            System.Threading.Thread.Sleep(5)
            intRet = intRet + WriteFpgaReg(10, 1) 'Set Load=1
            System.Threading.Thread.Sleep(5)

            ' 512 bytes hold two reply bytes for each of up to 256 frames. Reads come in 64-byte
            ' blocks, so 40 frames (80 bytes) take two reads, and only the first 80 bytes are
            ' used.
            Dim rxData(511) As Byte
            For ptr As Integer = 0 To frames * 2 - 1 Step 64
                intRet = intRet + ReadFpgaRxData()
                Array.Copy(FpgaRxData, 0, rxData, ptr, 64)
            Next

            lvwReceive.Items.Clear()
            For i As Integer = 0 To frames - 1
                Dim item As ListViewItem = lvwReceive.Items.Add((i + 1).ToString)
                If fromList Then
                    item.SubItems.Add(lvwTransmit.Items(i).SubItems(1).Text)
                Else
                    item.SubItems.Add("")
                End If
                ' Frame i's reply byte is at 2i and its CRC at 2i+1. The CRC is checked over the
                ' single data byte.
                item.SubItems.Add(rxData(i * 2).ToString)
                item.SubItems.Add("0x" & Hex(rxData(i * 2)).PadLeft(2, "0"c))
                If CRC8(New Byte() {rxData(i * 2)}, 1) = rxData(i * 2 + 1) Then
                    item.SubItems.Add("Good")
                Else
                    item.SubItems.Add("Bad")
                End If
            Next

            ' The return codes are summed, so a failure shows only when the total comes out
            ' negative.
            If intRet < 0 Then
                tssMessage.Text = "Check USB cable connections"
                tssMessage.ForeColor = Color.Red
            Else
                tssMessage.Text = "Ready"
                tssMessage.ForeColor = Color.Black
            End If
            tssMessage.BackColor = Color.White
        End If
    End Sub

#End Region

End Class
