' Edits, reorders and sends a numbered list of I2C group commands, runs a timed register
' write/read-back soak test, performs bus QC actions, and compares normal PMBus reads with
' PAGE_PLUS_READ reads in a CSV file. Group commands live only as rows in lvwGroupCmd, and
' noGroupCommand is their count. Add and Edit switch the form into an editing mode that is tracked
' by the button captions. Save then calls AddItemToListView or EditItemInListView according to
' blnListViewAdd, and SequenceGroupCommand renumbers and stripes the rows. Every USB action fills
' the shared UsbIOBuffer or MrwCmdBuffer first and reads results back from the same buffers after
' the transfer call.
Imports System.IO

Partial Public Class I2CBusDebugger
    Inherits System.Windows.Forms.Form

#Region "Group Command"

    ''' <summary>
    ''' The caption of btnGroupCmdAdd holds the mode: "Add" means idle and any other caption means
    ''' Save. Entering edit mode locks the list, the reorder buttons and Delete, and enables the
    ''' editor panel. Saving restores those controls, dispatches on blnListViewAdd, and then
    ''' renumbers so the row text and stripes match positions.
    ''' </summary>
    Private Sub btnGroupCmdAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGroupCmdAdd.Click
        If btnGroupCmdAdd.Text = "Add" Then
            ' Rejects a new row once the count exceeds 9, so the list holds at most ten commands,
            ' numbered 1 to 10.
            If noGroupCommand > 9 Then
                MsgBox("Group command buffer is full")
            Else
                lvwGroupCmd.Enabled = False
                btnGroupCmdMoveUp.Enabled = False
                btnGroupCmdMoveDown.Enabled = False
                pnlGroupCmd.Enabled = True
                btnGroupCmdAdd.Text = "Save"
                btnGroupCmdEdit.Text = "Cancel"
                btnGroupCmdDelete.Enabled = False
                blnListViewAdd = True
            End If
        Else
            lvwGroupCmd.Enabled = True
            btnGroupCmdMoveUp.Enabled = True
            btnGroupCmdMoveDown.Enabled = True
            pnlGroupCmd.Enabled = False
            btnGroupCmdAdd.Text = "Add"
            btnGroupCmdEdit.Text = "Edit"
            btnGroupCmdDelete.Enabled = True
            ' blnListViewAdd is True when Add opened the panel and False when Edit did, so Save
            ' knows whether to append or overwrite.
            If blnListViewAdd Then
                AddItemToListView()
            Else
                EditItemInListView()
            End If
            SequenceGroupCommand()
        End If
    End Sub

    ''' <summary>
    ''' Increments the count before adding, so the new row's text equals its 1-based position.
    ''' Subitems 1 to 5 hold address, command, low byte, high byte and byte count, and the send and
    ''' edit code index them by that order. Colours are left to SequenceGroupCommand.
    ''' </summary>
    Private Sub AddItemToListView()
        noGroupCommand += 1
        Dim lviCurrent As ListViewItem
        lviCurrent = lvwGroupCmd.Items.Add(noGroupCommand.ToString)
        lviCurrent.UseItemStyleForSubItems = False
        ' PadLeft only pads short text, so "5" becomes "05" while "123" stays unchanged.
        lviCurrent.SubItems.Add(txtGroupCmdAddress.Text.PadLeft(2, "0"))
        lviCurrent.SubItems.Add(txtGroupCmdCommand.Text.PadLeft(2, "0"))
        lviCurrent.SubItems.Add(txtGroupCmdLowByte.Text.PadLeft(2, "0"))
        lviCurrent.SubItems.Add(txtGroupCmdHighByte.Text.PadLeft(2, "0"))
        lviCurrent.SubItems.Add(nudGroupCmdNoByte.Value)
    End Sub

    ''' <summary>
    ''' Overwrites the first selected row using the same subitem layout as AddItemToListView. The
    ''' row number comes from lblGroupCmdNo, which the row click handlers fill. If nothing is
    ''' selected, no row changes.
    ''' </summary>
    Private Sub EditItemInListView()
        Dim lviCurrent As ListViewItem
        If lvwGroupCmd.SelectedItems.Count > 0 Then
            lviCurrent = lvwGroupCmd.SelectedItems(0)
            lviCurrent.Text = lblGroupCmdNo.Text
            lviCurrent.SubItems.Item(1).Text = txtGroupCmdAddress.Text.PadLeft(2, "0")
            lviCurrent.SubItems.Item(2).Text = txtGroupCmdCommand.Text.PadLeft(2, "0")
            lviCurrent.SubItems.Item(3).Text = txtGroupCmdLowByte.Text.PadLeft(2, "0")
            lviCurrent.SubItems.Item(4).Text = txtGroupCmdHighByte.Text.PadLeft(2, "0")
            lviCurrent.SubItems.Item(5).Text = nudGroupCmdNoByte.Value.ToString
            lviCurrent.UseItemStyleForSubItems = False
            ' Uses the same parity rule as SequenceGroupCommand: odd numbers are white and even
            ' numbers are pale green. Integer.Parse throws if the label is not a number.
            For intColorIndex As Integer = 0 To 5
                If Integer.Parse(lblGroupCmdNo.Text) Mod 2 = 1 Then
                    lviCurrent.SubItems(intColorIndex).BackColor = Color.White
                Else
                    lviCurrent.SubItems(intColorIndex).BackColor = Color.PaleGreen
                End If
            Next intColorIndex
        End If
    End Sub

    ''' <summary>
    ''' Edit requires a selected row and sets blnListViewAdd to False so that Save overwrites that
    ''' row. The caption "Cancel" routes the next click to the restore branch.
    ''' </summary>
    Private Sub btnGroupCmdEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGroupCmdEdit.Click
        If btnGroupCmdEdit.Text = "Edit" Then
            If lvwGroupCmd.SelectedItems.Count > 0 Then
                lvwGroupCmd.Enabled = False
                btnGroupCmdMoveUp.Enabled = False
                btnGroupCmdMoveDown.Enabled = False
                pnlGroupCmd.Enabled = True
                btnGroupCmdAdd.Text = "Save"
                btnGroupCmdEdit.Text = "Cancel"
                btnGroupCmdDelete.Enabled = False
                blnListViewAdd = False
            Else
                MessageBox.Show("Please select an SVID Frame to edit")
            End If
        Else
            ' Cancel only restores the controls. The list is untouched, and the editor fields keep
            ' whatever was typed.
            lvwGroupCmd.Enabled = True
            btnGroupCmdMoveUp.Enabled = True
            btnGroupCmdMoveDown.Enabled = True
            pnlGroupCmd.Enabled = False
            btnGroupCmdAdd.Text = "Add"
            btnGroupCmdEdit.Text = "Edit"
            btnGroupCmdDelete.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' After the user confirms, removes only the first selected row and decrements the count so it
    ''' stays equal to the row count that SequenceGroupCommand walks.
    ''' </summary>
    Private Sub btnGroupCmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGroupCmdDelete.Click
        If lvwGroupCmd.SelectedItems.Count > 0 Then
            If MessageBox.Show("Do you want to delete this item?", "Confirm", MessageBoxButtons.YesNo) = DialogResult.Yes Then
                lvwGroupCmd.SelectedItems(0).Remove()
                noGroupCommand -= 1
                SequenceGroupCommand()
            End If
            SequenceGroupCommand()
        Else
            MessageBox.Show("Please select a command to delete")
        End If
    End Sub

    ''' <summary>
    ''' Removes Items(0) once per counted command, so this relies on noGroupCommand matching the
    ''' actual number of rows. A count of zero skips the prompt.
    ''' </summary>
    Private Sub btnGroupCmdDeleteAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGroupCmdDeleteAll.Click
        If noGroupCommand > 0 Then
            If MessageBox.Show("Do you want to delete all items?", "Confirm", MessageBoxButtons.YesNo) = DialogResult.Yes Then
                For intCount As Integer = 1 To noGroupCommand
                    lvwGroupCmd.Items.Item(0).Remove()
                Next
                noGroupCommand = 0
            End If
        End If
    End Sub

    ''' <summary>
    ''' Moves the row by removing it and reinserting the same item one index earlier. For example,
    ''' index 3 goes to index 2, and index 0 is left in place. Renumbering afterwards makes the row
    ''' texts follow the new order.
    ''' </summary>
    Private Sub btnGroupCmdMoveUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGroupCmdMoveUp.Click
        Dim lviCurrent As New ListViewItem
        If lvwGroupCmd.SelectedItems.Count > 0 Then
            Dim intSequence As Integer = lvwGroupCmd.SelectedIndices(0)
            If intSequence > 0 And noGroupCommand > 1 Then
                lviCurrent = lvwGroupCmd.SelectedItems(0)
                lvwGroupCmd.SelectedItems(0).Remove()
                lvwGroupCmd.Items.Insert(intSequence - 1, lviCurrent)
            End If
            SequenceGroupCommand()
        Else
            MessageBox.Show("Please select a command to move")
        End If
    End Sub

    Private Sub btnGroupCmdMoveDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGroupCmdMoveDown.Click
        Dim lviCurrent As New ListViewItem
        If lvwGroupCmd.SelectedItems.Count > 0 Then
            Dim intSequence As Integer = lvwGroupCmd.SelectedIndices(0)
            ' The last row, at index noGroupCommand - 1, cannot move down. With 5 rows, the row at
            ' index 4 stays where it is.
            If intSequence < noGroupCommand - 1 And noGroupCommand > 1 Then
                lviCurrent = lvwGroupCmd.SelectedItems(0)
                lvwGroupCmd.SelectedItems(0).Remove()
                lvwGroupCmd.Items.Insert(intSequence + 1, lviCurrent)
            End If
            SequenceGroupCommand()
        Else
            MessageBox.Show("Please select a commande to move")
        End If
    End Sub

    ''' <summary>
    ''' Packs every row into MrwCmdBuffer. Entry 0 is the command count. Each row then adds the
    ''' address shifted left one bit, a count of the data bytes plus one, the command, the low byte
    ''' if there is at least one data byte, the high byte if there is more than one, and an optional
    ''' PEC byte. For example, address 50, command 20, low AB, high CD and 2 bytes with PEC off give
    ''' A0 03 20 AB CD.
    ''' </summary>
    Private Sub btnGroupCmdSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGroupCmdSend.Click
        Dim bytGroupCmdBuffer(59) As Byte
        Dim bytAddress(3) As Byte
        Dim bytNoByte As Integer
        Dim status As Integer
        Dim lviCurrent As ListViewItem

        tssMessage.BackColor = Color.Orange
        tssMessage.Text = "Wait..."
        ' Starts at 1 because entry 0 is reserved for the command count, which is written after
        ' the loop.
        MrwBufferIndex = 1
        For i As Integer = 0 To noGroupCommand - 1
            lviCurrent = lvwGroupCmd.Items(i)
            'Address
            MrwCmdBuffer(MrwBufferIndex) = CByte("&H" & lviCurrent.SubItems(1).Text) * 2
            bytAddress(0) = MrwCmdBuffer(MrwBufferIndex)
            MrwBufferIndex += 1
            'No Byte
            MrwCmdBuffer(MrwBufferIndex) = CInt(lviCurrent.SubItems(5).Text) + 1
            ' Recovers the data byte count from the stored value, which counts the command byte
            ' too. A stored 3 gives 2.
            bytNoByte = MrwCmdBuffer(MrwBufferIndex) - 1
            MrwBufferIndex += 1
            'Command
            MrwCmdBuffer(MrwBufferIndex) = CByte("&H" & lviCurrent.SubItems(2).Text)
            bytAddress(1) = MrwCmdBuffer(MrwBufferIndex)
            MrwBufferIndex += 1
            ' A byte count of 0 sends only the address, count and command. A count of 1 adds the
            ' low byte, and a count of 2 or more adds both the low and high bytes.
            If bytNoByte >= 1 Then
                'Low byte
                MrwCmdBuffer(MrwBufferIndex) = CByte("&H" & lviCurrent.SubItems(3).Text)
                bytAddress(2) = MrwCmdBuffer(MrwBufferIndex)
                MrwBufferIndex += 1
            End If
            If bytNoByte > 1 Then
                'High byte
                MrwCmdBuffer(MrwBufferIndex) = CByte("&H" & lviCurrent.SubItems(4).Text)
                bytAddress(3) = MrwCmdBuffer(MrwBufferIndex)
                MrwBufferIndex += 1
            End If
            If chkGroupCmdPEC.Checked Then
                ' The CRC runs over the first bytNoByte + 2 entries of bytAddress, which holds the
                ' address, command, low and high bytes in that order.
                MrwCmdBuffer(MrwBufferIndex) = CRC8(bytAddress, bytNoByte + 2)
                ' Index - bytNoByte - 2 is the count byte, so adding one makes the count
                ' cover the PEC byte as well.
                MrwCmdBuffer(MrwBufferIndex - bytNoByte - 2) += 1
                MrwBufferIndex += 1
            End If
        Next

        ' Written after the loop so the row bytes occupy entries from 1 onward. With PEC on, the
        ' example row becomes A0 04 20 AB CD followed by the CRC of A0 20 AB CD.
        MrwCmdBuffer(0) = noGroupCommand
        ' Passes 1 to ExeMultipleReadWrite when radGroup is checked, and 0 otherwise.
        If radGroup.Checked Then
            status = ExeMultipleReadWrite(1)
        Else
            status = ExeMultipleReadWrite(0)
        End If
        ' This status mapping is repeated across the file: 0 means ready, -1 points to the USB
        ' cable, and any other value points to device power or the I2C address.
        If status = 0 Then
            tssMessage.Text = "Ready"
            tssMessage.ForeColor = Color.Black
        ElseIf status = -1 Then
            tssMessage.Text = "Check USB cable connections"
            tssMessage.ForeColor = Color.Red
        Else
            tssMessage.Text = "Check device 3.3V and i2c connection/address"
            tssMessage.ForeColor = Color.Red
        End If
        tssMessage.BackColor = Color.White

    End Sub

    ''' <summary>
    ''' Loads the clicked row into the editor and then clicks Edit programmatically, so a
    ''' double-click opens that row in overwrite mode.
    ''' </summary>
    Private Sub lvwGroupCmd_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvwGroupCmd.DoubleClick
        If lvwGroupCmd.SelectedItems.Count > 0 Then
            Dim lviCurrent As ListViewItem
            lviCurrent = lvwGroupCmd.SelectedItems(0)
            lblGroupCmdNo.Text = lviCurrent.Text
            txtGroupCmdAddress.Text = lviCurrent.SubItems.Item(1).Text
            txtGroupCmdCommand.Text = lviCurrent.SubItems.Item(2).Text
            txtGroupCmdLowByte.Text = lviCurrent.SubItems.Item(3).Text
            txtGroupCmdHighByte.Text = lviCurrent.SubItems.Item(4).Text
            SetValue(nudGroupCmdNoByte, CInt(lviCurrent.SubItems.Item(5).Text))
            btnGroupCmdEdit.PerformClick()
        End If

    End Sub

    ''' <summary>
    ''' A single click only copies the row into the editor. The panel stays disabled until Edit is
    ''' pressed.
    ''' </summary>
    Private Sub lvwGroupCmd_click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvwGroupCmd.Click
        If lvwGroupCmd.SelectedItems.Count > 0 Then
            Dim lviCurrent As ListViewItem
            lviCurrent = lvwGroupCmd.SelectedItems(0)
            lblGroupCmdNo.Text = lviCurrent.Text
            txtGroupCmdAddress.Text = lviCurrent.SubItems.Item(1).Text
            txtGroupCmdCommand.Text = lviCurrent.SubItems.Item(2).Text
            txtGroupCmdLowByte.Text = lviCurrent.SubItems.Item(3).Text
            txtGroupCmdHighByte.Text = lviCurrent.SubItems.Item(4).Text
            SetValue(nudGroupCmdNoByte, CInt(lviCurrent.SubItems.Item(5).Text))
        End If
    End Sub

    ''' <summary>
    ''' Walks the first noGroupCommand rows by position, setting each row's text to its 1-based
    ''' index and striping all six cells. Odd rows are white and even rows are pale green. This
    ''' assumes the list has at least that many rows. A count of zero leaves everything unchanged.
    ''' </summary>
    Private Sub SequenceGroupCommand()
        If noGroupCommand > 0 Then
            Dim lviCurrent As ListViewItem
            For intCount As Integer = 1 To noGroupCommand
                lviCurrent = lvwGroupCmd.Items.Item(intCount - 1)
                lviCurrent.Text = intCount.ToString
                lviCurrent.UseItemStyleForSubItems = False
                For intColorIndex As Integer = 0 To 5
                    If intCount Mod 2 = 0 Then
                        lviCurrent.SubItems(intColorIndex).BackColor = Color.PaleGreen
                    Else
                        lviCurrent.SubItems(intColorIndex).BackColor = Color.White
                    End If
                Next intColorIndex
            Next intCount
        End If
    End Sub

#End Region

#Region "Write/Read Register Test"

    ''' <summary>
    ''' btnStart's back colour holds the run state, with LightGray meaning stopped. Starting resets
    ''' the counter and writes the register once. The logger timer starts only if that write
    ''' returned 0. Stopping halts the timer and calls StartUsbTimer.
    ''' </summary>
    Private Sub btnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStart.Click

        If btnStart.BackColor = Color.LightGray Then
            btnStart.BackColor = Color.Orange
            btnStart.Text = "Stop"
            LogCounter = 0
            lblCounter.Text = "0"
            lblWrtReadData.ForeColor = Color.Black
            Dim status As Integer = WrtWriteRegister()
            If status <> 0 Then
                btnStart.BackColor = Color.LightGray
                btnStart.Text = "Start"
            Else
                tmrLogger.Start()
            End If
        Else
            btnStart.BackColor = Color.LightGray
            btnStart.Text = "Start"
            tmrLogger.Stop()
            StartUsbTimer()
        End If

    End Sub

    ''' <summary>
    ''' The timer is stopped on entry so a slow read cannot overlap the next tick. Each path that
    ''' continues restarts it explicitly. A failed read or a read-back byte that differs from
    ''' txtWrtWriteData leaves the timer stopped and resets the button. Otherwise the hour, minute
    ''' and second spinners count down one step per tick.
    ''' </summary>
    Private Sub tmrLogger_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrLogger.Tick


        Dim status As Integer
        tmrLogger.Stop()
        LogCounter += 1
        lblCounter.Text = LogCounter.ToString

        status = WrtReadRegister()
        lblWrtReadData.Text = Hex(UsbIOBuffer(1)).PadLeft(2, "0")
        If status <> 0 Or UsbIOBuffer(1) <> CByte("&H" & txtWrtWriteData.Text) Then
            btnStart.BackColor = Color.LightGray
            btnStart.Text = "Start"
            ' The red colour depends on WrtReadData, not on the UsbIOBuffer(1) byte compared
            ' above.
            If WrtReadData <> CByte("&H" & txtWrtWriteData.Text) Then
                lblWrtReadData.ForeColor = Color.Red
            End If
        Else
            ' Borrows across units like a clock. For example, 1 h 0 m 0 s becomes 0 h 59 m 59 s.
            ' When all three spinners are zero, the run ends and the USB timer is restarted.
            If nudSecond.Value = 0 Then
                If nudMinute.Value = 0 Then
                    If nudHour.Value = 0 Then
                        btnStart.BackColor = Color.LightGray
                        btnStart.Text = "Start"
                        tmrLogger.Stop()
                        StartUsbTimer()
                    Else
                        SetValue(nudHour, nudHour.Value - 1)
                        SetValue(nudMinute, 59)
                        SetValue(nudSecond, 59)
                        tmrLogger.Start()
                    End If
                Else
                    SetValue(nudMinute, nudMinute.Value - 1)
                    SetValue(nudSecond, 59)
                    tmrLogger.Start()
                End If
            Else
                SetValue(nudSecond, nudSecond.Value - 1)
                tmrLogger.Start()
            End If
        End If

    End Sub
    ''' <summary>
    ''' Builds a seven-byte request. Entry 0 is the number of bytes after the first two, so
    ''' UsbTxRequest is given 5 + 2 = 7. The device address is shifted left one bit, and the
    ''' register and data values are parsed from hex text boxes.
    ''' </summary>
    Private Function WrtWriteRegister() As Integer

        UsbIOBuffer(0) = 5
        UsbIOBuffer(1) = 0
        UsbIOBuffer(2) = 3
        UsbIOBuffer(3) = CByte("&H" & txtWRTaddress.Text) * 2
        UsbIOBuffer(4) = 2
        UsbIOBuffer(5) = CByte("&H" & txtWRTregister.Text)
        UsbIOBuffer(6) = CByte("&H" & txtWrtWriteData.Text)

        Dim Status As Integer = UsbTxRequest(7, 1, 5)
        If Status = 0 Then
            tssMessage.Text = "Ready"
            tssMessage.ForeColor = Color.Black
        ElseIf Status = -1 Then
            tssMessage.Text = "Check USB cable connections"
            tssMessage.ForeColor = Color.Red
        Else
            tssMessage.Text = "Check device 3.3V and i2c connection/address"
            tssMessage.ForeColor = Color.Red
        End If

        Return Status

    End Function

    ''' <summary>
    ''' Uses the same seven-byte frame as the write, but with 5 in entry 2, 1 and 1 in entries 4 and
    ''' 5, and the register in entry 6. The tick handler takes the returned data byte from
    ''' UsbIOBuffer(1).
    ''' </summary>
    Private Function WrtReadRegister() As Integer
        UsbIOBuffer(0) = 5
        UsbIOBuffer(1) = 0
        UsbIOBuffer(2) = 5
        UsbIOBuffer(3) = CByte("&H" & txtWRTaddress.Text) * 2
        UsbIOBuffer(4) = 1
        UsbIOBuffer(5) = 1
        UsbIOBuffer(6) = CByte("&H" & txtWRTregister.Text)
        Dim Status As Integer = UsbTxRequest(7, 2, 5)
        If Status = 0 Then
            tssMessage.Text = "Ready"
            tssMessage.ForeColor = Color.Black
        ElseIf Status = -1 Then
            tssMessage.Text = "Check USB cable connections"
            tssMessage.ForeColor = Color.Red
        Else
            tssMessage.Text = "Check device 3.3V and i2c connection/address"
            tssMessage.ForeColor = Color.Red
        End If
        Return Status
    End Function

#End Region

#Region "Bus QC"

    ''' <summary>
    ''' Nothing is sent here. The handler only copies the hex slave address and the spinner range
    ''' into shared fields and sets DebugGo.
    ''' </summary>
    Private Sub btnWriteSlow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDebug.Click
        DebugAddress = CByte("&H" & txtSlaveAddress.Text)
        DebugFrom = nudFromSlaveAddress.Value
        DebugTo = nudToSlaveAddress.Value
        DebugGo = True
    End Sub

    ''' <summary>
    ''' Entry 0 of bytSmbBuffer is set to &amp;H19 so the CRC runs over that byte followed by the
    ''' received data byte. Two bytes are read when PEC is enabled and one otherwise. The received
    ''' and computed PEC values are shown side by side for comparison.
    ''' </summary>
    Private Sub btnSendARA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSendARA.Click
        Dim intStatus As Integer
        Dim bytSmbBuffer(5) As Byte
        Dim bytLen As Integer
        Dim bytStr As String
        lblCorrectTxPEC.Text = ""
        lblExpectedPEC.Text = ""
        lblReceivedPEC.Text = ""
        bytSmbBuffer(0) = &H19
        'Send Command
        If PecEnabled Then
            bytLen = 2
            intStatus = SmbReceive(bytSmbBuffer, bytLen)
        Else
            bytLen = 1
            intStatus = SmbReceive(bytSmbBuffer, bytLen)
        End If
        ' Copied before the status check so that the CRC and the binary display both use the
        ' received byte.
        bytSmbBuffer(1) = SmbReadData(0)

        If intStatus = 0 Then
            If PecEnabled Then
                lblReceivedPEC.Text = Hex(SmbReadData(1)).PadLeft(2, "0")
                lblExpectedPEC.Text = Hex(CRC8(bytSmbBuffer, 2)).PadLeft(2, "0")
            End If
            ' The address is shown as the first and last four characters of the eight-character
            ' binary string, joined by a space.
            bytStr = Int2Bin(bytSmbBuffer(1), 8)
            lblAraAddress.Text = "Slave Address : " & bytStr.Substring(0, 4) & " " & bytStr.Substring(4, 4)
            tssMessage.Text = "Ready"
            tssMessage.ForeColor = Color.Black

        ElseIf intStatus = -1 Then
            lblAraAddress.Text = "Slave Address : ---- ----"
            tssMessage.Text = "Check USB cable connections"
            tssMessage.ForeColor = Color.Red
        Else
            ' Unlike the USB-error branch, this branch leaves tssMessage as it was.
            lblAraAddress.Text = "Slave Address : ---- ----"
        End If
    End Sub

#End Region

#Region "Debug"

    ''' <summary>
    ''' Entry 0 is &amp;H33, which is the &amp;H30 filler bytes plus the three header bytes in
    ''' entries 2 to 4. The loop fills entries 5 to 52 with &amp;H20, and UsbTxRequest sends
    ''' &amp;H33 + 2 = 53 bytes.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        UsbIOBuffer(0) = &H33
        UsbIOBuffer(1) = 0
        UsbIOBuffer(2) = 3
        UsbIOBuffer(3) = CByte("&H62") * 2
        UsbIOBuffer(4) = &H30
        For i As Integer = 0 To &H2F
            UsbIOBuffer(i + 5) = CByte("&H20")
        Next
        UsbTxRequest(UsbIOBuffer(0) + 2, 1, 10)
    End Sub

#End Region

    ''' <summary>
    ''' For each command and each loop, reads the value normally and again through a block
    ''' write/block read process call with bytes {2, page, code}. Both results are written to a
    ''' desktop CSV as hex strings marked Pass when they match. Two hand-built requests then check
    ''' that the page given in the request overrides the device's current PAGE setting.
    ''' </summary>
    Private Sub btnPAGE_PLUS_READ_Test_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPAGE_PLUS_READ_Test.Click
        Dim PMBusCmdList() As stPMBusCommand = Nothing

        ' This runs only with exactly one device and only for the "Evsanor" family.
        If Device.Count = 1 Then
            If Device(SelectedDeviceIndex).Family = "Evsanor" Then
                Using SW As New StreamWriter(My.Computer.FileSystem.SpecialDirectories.Desktop & "\PAGE_PLUS_READ_Results.csv")

                SW.WriteLine("CommandCode, LoopNumber, NormalData, PPRData, Pass/Fail")

                Select Case Device(SelectedDeviceIndex).Family
                    Case "Evsanor"
                        PMBusCmdList = PMBusCommandList.EvsanorPMBusCommandSwitcher
                End Select

                'read all commands in PMBus except PPR
                For Each PMBusCmd As stPMBusCommand In PMBusCmdList

                    ' The loop index i serves both as the LoopNumber index and as the page byte in
                    ' CmdBytes.
                    For i As Integer = 0 To Device(SelectedDeviceIndex).NumberOfLoops - 1

                        Select Case PMBusCmd.Type
                            Case "R", "RW" 'read word command

                                Dim WordRead As String = ""
                                Dim PPRWordRead As String = ""

                                'read
                                Dim DataArray() As Byte = pmbRead(SelectedDeviceIndex, i, PMBusCmd.Code, PMBusCmd.NumberOfBytes)

                                'read using page plus read
                                Dim CmdBytes() As Byte = {2, CByte(i), PMBusCmd.Code}
                                Dim DataArrayPPR() As Byte = pmbBlockWriteBlockReadProcessCall(CByte(Device(SelectedDeviceIndex).LoopNumber(i).PMBusAddress * 2), 6, CmdBytes, PMBusCmd.NumberOfBytes + 1)


                                ' Each byte is prepended, so the last byte prints first. For
                                ' example, bytes 34 12 give "1234". The process-call result is
                                ' read from index k, skipping entry 0, because one extra byte was
                                ' requested.
                                For k As Integer = 1 To PMBusCmd.NumberOfBytes
                                    WordRead = Hex(DataArray(k - 1)).PadLeft(2, "0") & WordRead
                                    PPRWordRead = Hex(DataArrayPPR(k)).PadLeft(2, "0") & PPRWordRead
                                Next
                                SW.Write("0x" & Hex(PMBusCmd.Code).PadLeft(2, "0") & "," & i & ",0x" & WordRead & ",0x" & PPRWordRead & ",")
                                If WordRead = PPRWordRead Then
                                    SW.WriteLine("Pass")
                                Else
                                    SW.WriteLine("Fail")
                                End If

                            Case "B" 'read block command

                                Dim ByteRead As String = ""
                                Dim PPRByteRead As String = ""

                                Dim DataArray() As Byte
                                ' Block reads compare one byte fewer than NumberOfBytes, and the
                                ' process call asks for that many plus one.
                                Dim No_Bytes As Integer = PMBusCmd.NumberOfBytes - 1
                                'read block
                                DataArray = pmbReadBlock(CByte(Device(SelectedDeviceIndex).LoopNumber(i).PMBusAddress * 2), i, PMBusCmd.Code, No_Bytes)

                                'read block using page plus read

                                Dim CmdBytes() As Byte = {2, CByte(i), PMBusCmd.Code}
                                Dim DataArrayPPR() As Byte = pmbBlockWriteBlockReadProcessCall(CByte(Device(SelectedDeviceIndex).LoopNumber(i).PMBusAddress * 2), 6, CmdBytes, No_Bytes + 1)

                                For k As Integer = 1 To No_Bytes
                                    ByteRead = Hex(DataArray(k - 1)).PadLeft(2, "0") & ByteRead
                                    PPRByteRead = Hex(DataArrayPPR(k)).PadLeft(2, "0") & PPRByteRead
                                Next
                                SW.Write("0x" & Hex(PMBusCmd.Code).PadLeft(2, "0") & "," & i & ",0x" & ByteRead & ",0x" & PPRByteRead & ",")
                                If ByteRead = PPRByteRead Then
                                    SW.WriteLine("Pass")
                                Else
                                    SW.WriteLine("Fail")
                                End If

                        End Select
                    Next
                Next

                'Do tests for writing to PPR
                'write the value 0x00 to the register 0x00
                pmbWriteByte(CByte(Device(SelectedDeviceIndex).LoopNumber(0).PMBusAddress * 2), 0, 0)
                ' Entry 0 is 8, so 10 bytes (entries 0 to 9) are sent, and UsbIOBuffer(4) + 1 = 3
                ' is passed as the second argument. The request asks for page 1 while PAGE was
                ' just set to 0.
                UsbIOBuffer(0) = 8
                UsbIOBuffer(1) = 0
                UsbIOBuffer(2) = 5
                UsbIOBuffer(3) = Device(SelectedDeviceIndex).LoopNumber(0).PMBusAddress * 2
                UsbIOBuffer(4) = 2
                UsbIOBuffer(5) = 4
                UsbIOBuffer(6) = 6
                UsbIOBuffer(7) = 2 'verify cmd length
                UsbIOBuffer(8) = 1 'Page #1
                UsbIOBuffer(9) = 0 'PMBus Read Command Code: 0x00

                UsbTxRequest(UsbIOBuffer(0) + 2, UsbIOBuffer(4) + 1, 10)

                ' The pass check reads UsbIOBuffer(2) after the call and expects 1. This relies on
                ' the response overwriting the request byte 5 in that entry.
                SW.Write("Test #1: Read PAGE 1 while PAGE = 0x00,0,0x01," & Hex(UsbIOBuffer(2)).PadLeft(2, "0") & ",")
                If UsbIOBuffer(2) = 1 Then
                    SW.WriteLine("Pass")
                Else
                    SW.WriteLine("Fail")
                End If

                'write the value 0x01 to the register 0x00
                pmbWriteByte(CByte(Device(SelectedDeviceIndex).LoopNumber(0).PMBusAddress * 2), 0, 1)
                UsbIOBuffer(0) = 8
                UsbIOBuffer(1) = 0
                UsbIOBuffer(2) = 5
                UsbIOBuffer(3) = Device(SelectedDeviceIndex).LoopNumber(0).PMBusAddress * 2
                UsbIOBuffer(4) = 2
                UsbIOBuffer(5) = 4
                UsbIOBuffer(6) = 6
                UsbIOBuffer(7) = 2 'verify cmd length
                UsbIOBuffer(8) = 0 'Page #0
                UsbIOBuffer(9) = 0 'PMBus Read Command Code: 0x00

                UsbTxRequest(UsbIOBuffer(0) + 2, UsbIOBuffer(4) + 1, 10)

                SW.Write("Test #2: Read PAGE 0 while PAGE = 0x01,1,0x00," & Hex(UsbIOBuffer(2)).PadLeft(2, "0") & ",")
                If UsbIOBuffer(2) = 0 Then
                    SW.WriteLine("Pass")
                Else
                    SW.WriteLine("Fail")
                End If

                SW.Close()
                End Using

                MsgBox("Finished Testing")
            Else
                MsgBox("The selected device must be AcadiaR1.")
            End If
        Else
            MsgBox("The selected device must be AcadiaR1.")
        End If

    End Sub
End Class
