' Keeps a ListView table of SVID frames, one row per frame, and turns it into hardware traffic for
' a USB-attached FPGA. Rows come from a CSV file, either a sniffer capture or this form's own
' saved layout, and can be reordered in the list. SendSvidFrame encodes every row into nine
' FpgaTxFrame bytes, writes them and sets the control registers. ReceiveSvidFrame then reads
' replies back into columns 13–15 of each row, and the two Run handlers always call them in that
' order, with short sleeps between steps. The shared NoSvidFrame count must match the number of
' list rows, because every loop over frames uses it instead of Items.Count.
Partial Public Class SvidMFEmulator
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Moves the first selected frame one row up, only when it is not already at the top and there
    ''' is more than one frame.
    ''' </summary>
    Private Sub btnStMoveUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStMoveUp.Click
        Dim newItem As New ListViewItem
        If lvwSvidTool.SelectedItems.Count > 0 Then
            Dim i As Integer = lvwSvidTool.SelectedIndices.Item(0)
            ' NoSvidFrame stands in for the row count here, so it must be kept equal to
            ' lvwSvidTool.Items.Count.
            If i > 0 And NoSvidFrame > 1 Then
                newItem = lvwSvidTool.SelectedItems.Item(0)
                ' The row is removed before it is inserted again, because a ListViewItem that
                ' still belongs to a ListView cannot be inserted a second time. The item text is
                ' left unchanged, so the frame numbers are out of order until Done calls
                ' SequenceSvidTool.
                lvwSvidTool.SelectedItems.Item(0).Remove()
                lvwSvidTool.Items.Insert(i - 1, newItem)
            End If
        Else
            MessageBox.Show("Please select an SVID Frame to move")
        End If
    End Sub

    Private Sub btnStMoveDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStMoveDown.Click
        Dim newItem As New ListViewItem
        If lvwSvidTool.SelectedItems.Count > 0 Then
            Dim i As Integer = lvwSvidTool.SelectedIndices.Item(0)
            ' The last valid index is NoSvidFrame - 1, so the bottom row stays in place.
            If i < NoSvidFrame - 1 And NoSvidFrame > 1 Then
                newItem = lvwSvidTool.SelectedItems.Item(0)
                lvwSvidTool.SelectedItems.Item(0).Remove()
                lvwSvidTool.Items.Insert(i + 1, newItem)
            End If
        Else
            MessageBox.Show("Please select an SVID Frame to move")
        End If
    End Sub

    Private Sub btnStMoveDone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStMoveDone.Click
        SequenceSvidTool()
    End Sub

    Private Sub nudStCommand_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles nudStCommand.ValueChanged
        ' Codes 0–8 get their names here and every higher value shows "Reserved". SvidCommandNo
        ' maps the same names back to "0"–"9" when a sniffer file is loaded.
        Select Case nudStCommand.Value
            Case 0
                lblStCommand.Text = "Extended"
            Case 1
                lblStCommand.Text = "SetVID_Fast"
            Case 2
                lblStCommand.Text = "SetVID_Slow"
            Case 3
                lblStCommand.Text = "SetVID_Decay"
            Case 4
                lblStCommand.Text = "SetPS"
            Case 5
                lblStCommand.Text = "SetRegADR"
            Case 6
                lblStCommand.Text = "SetRegDAT"
            Case 7
                lblStCommand.Text = "GetReg"
            Case 8
                lblStCommand.Text = "Test Mode"
            Case Else
                lblStCommand.Text = "Reserved"
        End Select
    End Sub

    ''' <summary>
    ''' Shows the delay setting as a time. Each step adds 10, with a fixed offset of 40 when the 25
    ''' MHz option is selected and 20 otherwise, and the total is treated as nanoseconds.
    ''' </summary>
    Private Sub nudStDelay_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles nudStDelay.ValueChanged
        Dim delayTime As Single
        If rad25MHz.Checked Then
            ' For example, a value of 5 at 25 MHz gives 90 ns, and 100000 gives 1000040, which is
            ' displayed as 1.00 ms.
            delayTime = CSng(nudStDelay.Value * 10D + 40D)
        Else
            delayTime = CSng(nudStDelay.Value * 10D + 20D)
        End If
        If delayTime >= 1000000.0F Then
            delayTime = delayTime / 1000000.0F
            lblStDelay.Text = Format(delayTime, "##0.00") & " ms"
        ElseIf delayTime >= 1000 Then
            delayTime = delayTime / 1000.0F
            lblStDelay.Text = Format(delayTime, "##0.00") & " us"
        ElseIf delayTime > 0 Then
            lblStDelay.Text = Format(delayTime, "##0") & " ns"
        Else
            ' This text appears only when the computed delay is zero or negative.
            lblStDelay.Text = "Alert Low"
        End If

    End Sub

    ''' <summary>
    ''' Toggles parity between even (green) and odd (red). MakeSvidFrame inverts the computed parity
    ''' bit only when the row's parity column holds exactly "O".
    ''' </summary>
    Private Sub lblStParity_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblStParity.Click
        If lblStParity.Text = "E" Then
            lblStParity.Text = "O"
            lblStParity.ForeColor = Color.Red
        Else
            lblStParity.Text = "E"
            lblStParity.ForeColor = Color.Green
        End If
    End Sub

    ''' <summary>
    ''' Cycles Delay → External → Alert → Delay, and any other text goes back to Delay. The edge
    ''' choice is enabled only for External and Alert, and the delay setting only for Delay.
    ''' </summary>
    Private Sub lblStTriggerOn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles lblStTriggerOn.Click
        If lblStTriggerOn.Text = "Delay" Then
            lblStTriggerOn.Text = "External"
            lblStTriggerEdge.Enabled = True
            nudStDelay.Enabled = False
        ElseIf lblStTriggerOn.Text = "External" Then
            lblStTriggerOn.Text = "Alert"
            lblStTriggerEdge.Enabled = True
            nudStDelay.Enabled = False
        Else
            lblStTriggerOn.Text = "Delay"
            lblStTriggerEdge.Enabled = False
            nudStDelay.Enabled = True
        End If
    End Sub

    Private Sub lblStTriggerEdge_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles lblStTriggerEdge.Click
        If lblStTriggerEdge.Text = "Rising" Then
            lblStTriggerEdge.Text = "Falling"
        Else
            lblStTriggerEdge.Text = "Rising"
        End If
    End Sub

    ''' <summary>
    ''' Toggles the DVID counter text between Off and On. MakeSvidFrame sets the counter bit only
    ''' for a column that holds "On".
    ''' </summary>
    Private Sub lblStTimerOn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles lblStDvidCounter.Click
        If lblStDvidCounter.Text = "Off" Then
            lblStDvidCounter.Text = "On"
        Else
            lblStDvidCounter.Text = "Off"
        End If

    End Sub

    ''' <summary>
    ''' The L/H value here is compared with column 15 of the trigger frame during a delay run.
    ''' </summary>
    Private Sub lblStlAlert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles lblStLpAlert.Click
        If lblStLpAlert.Text = "L" Then
            lblStLpAlert.Text = "H"
        Else
            lblStLpAlert.Text = "L"
        End If
    End Sub

    ''' <summary>
    ''' The L/H value here is compared with the alert pin level read from register 10 during a delay
    ''' run.
    ''' </summary>
    Private Sub lblAlertPin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblAlertPin.Click
        If lblAlertPin.Text = "L" Then
            lblAlertPin.Text = "H"
        Else
            lblAlertPin.Text = "L"
        End If
    End Sub

    ''' <summary>
    ''' Replaces the whole frame list with the contents of a CSV file, then renumbers the rows
    ''' through SequenceSvidTool. Fields are taken by cutting the text at each comma, so a row with
    ''' fewer commas than expected raises an exception, which is shown in a message box.
    ''' </summary>
    Private Sub btnStLoad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStLoad.Click
        Dim OpenFileDialog As New OpenFileDialog()

        Dim rowOfText As String
        Dim Field As ListViewItem.ListViewSubItem

        OpenFileDialog.DefaultExt = "csv"
        OpenFileDialog.Filter = _
            "csv Files (*.csv)|*.csv|All files (*.*)|*.*"
        OpenFileDialog.FilterIndex = 1
        OpenFileDialog.Title = "Open File"

        If OpenFileDialog.ShowDialog() = _
            DialogResult.OK Then
            Dim objReader As System.IO.StreamReader = Nothing
            Try

                ' The list and the count are reset before reading, so a failed load leaves only
                ' the rows added before the failure.
                lvwSvidTool.Items.Clear()
                NoSvidFrame = 0
                objReader = New System.IO.StreamReader(OpenFileDialog.FileName)
                NoSvidFrame = 0
                rowOfText = objReader.ReadLine
                ' A first line starting with "SVID Sniffer" marks a capture file. Any other file
                ' is read as this form's own saved layout, with its first line already used as
                ' data.
                If rowOfText.Substring(0, 12) = "SVID Sniffer" Then
                    rowOfText = objReader.ReadLine
                    rowOfText = objReader.ReadLine
                    rowOfText = objReader.ReadLine

                    ' Reading stops at an empty line or at end of file, because ReadLine then
                    ' returns Nothing, and VB compares Nothing as equal to "".
                    Do While rowOfText <> ""
                        NoSvidFrame = NoSvidFrame + 1
                        Dim Command As String
                        ' At most 255 frames are kept. On the 256th frame the counter is set back
                        ' to 255 before leaving the loop, so it still matches the row count.
                        If NoSvidFrame > 255 Then
                            NoSvidFrame = 255
                            MsgBox("Transmit buffer is full. Frames above 255 are not loaded")
                            Exit Do
                        End If
                        Dim item As ListViewItem = lvwSvidTool.Items.Add(NoSvidFrame.ToString)
                        item.SubItems.Add("1")
                        item.SubItems.Add("2")

                        ' Capture column 1 is dropped. Column 2 goes to column 3, and the command
                        ' name in column 3 is converted to its number for column 4.
                        rowOfText = rowOfText.Substring(rowOfText.IndexOf(",") + 1)
                        Field = item.SubItems.Add(rowOfText.Substring(0, rowOfText.IndexOf(",")))
                        rowOfText = rowOfText.Substring(rowOfText.IndexOf(",") + 1)
                        Command = rowOfText.Substring(0, rowOfText.IndexOf(","))
                        Field = item.SubItems.Add(SvidCommandNo(Command))
                        rowOfText = rowOfText.Substring(rowOfText.IndexOf(",") + 1)
                        ' Capture column 4 is stored without its first character.
                        Field = item.SubItems.Add(rowOfText.Substring(1, rowOfText.IndexOf(",") - 1))
                        rowOfText = rowOfText.Substring(rowOfText.IndexOf(",") + 1)
                        Field = item.SubItems.Add(rowOfText.Substring(0, rowOfText.IndexOf(",")))
                        rowOfText = rowOfText.Substring(rowOfText.IndexOf(",") + 1)
                        ' Capture column 6 is converted from a binary string to an integer for
                        ' column 7.
                        Dim delayem As Integer = CInt(Bin2Int(rowOfText.Substring(0, rowOfText.IndexOf(",")), False).ToString)
                        Field = item.SubItems.Add(CStr(delayem))
                        ' Columns 8–10 get fixed defaults: 39, Delay trigger and Rising edge.
                        item.SubItems.Add("39")
                        item.SubItems.Add("Delay")
                        item.SubItems.Add("Rising")
                        ' Skips five fields, so the frame delay is taken from capture column 11.
                        For i As Integer = 1 To 5
                            rowOfText = rowOfText.Substring(rowOfText.IndexOf(",") + 1)
                        Next
                        Dim frameDelay As Integer = CInt(rowOfText.Substring(0, rowOfText.IndexOf(",")))
                        ' 16777212 + 1, which MakeSvidFrame sends, is 16777213, and that still
                        ' fits in the three delay bytes (below 16777216).
                        If frameDelay > 16777212 Then frameDelay = 16777212
                        Field = item.SubItems.Add(frameDelay.ToString)
                        ' Counter Off, and blank columns 13–15 for the reply data filled in later
                        ' by ReceiveSvidFrame.
                        item.SubItems.Add("Off")
                        item.SubItems.Add(" ")
                        item.SubItems.Add(" ")
                        item.SubItems.Add(" ")

                        rowOfText = objReader.ReadLine
                    Loop
                Else
                    ' Own layout: field 1, the old frame number, is replaced by the new count,
                    ' fields 2–12 fill columns 1–11, and everything after field 12 goes into
                    ' column 12.
                    Do While rowOfText <> ""
                        NoSvidFrame = NoSvidFrame + 1
                        If NoSvidFrame > 255 Then
                            NoSvidFrame = 255
                            MsgBox("Transmit buffer is full. Frames above 255 are not loaded")
                            Exit Do
                        End If
                        Dim item As ListViewItem = lvwSvidTool.Items.Add(NoSvidFrame.ToString)
                        For i As Integer = 1 To 11
                            rowOfText = rowOfText.Substring(rowOfText.IndexOf(",") + 1)
                            Field = item.SubItems.Add(rowOfText.Substring(0, rowOfText.IndexOf(",")))
                        Next
                        Field = item.SubItems.Add(rowOfText.Substring(rowOfText.IndexOf(",") + 1))
                        item.SubItems.Add(" ")
                        item.SubItems.Add(" ")
                        item.SubItems.Add(" ")

                        rowOfText = objReader.ReadLine
                    Loop
                End If

                ' The trigger frame selector cannot point past the loaded rows.
                nudStLpFrame.Maximum = NoSvidFrame

                objReader.Close()
            Catch Ex As Exception
                MessageBox.Show(Ex.ToString)
            Finally
                If objReader IsNot Nothing Then objReader.Close()
            End Try
            SequenceSvidTool()
        End If
    End Sub

    ''' <summary>
    ''' Converts a sniffer command name to its number as a string. Names use spaces, for example
    ''' "SetVID Fast". An unknown name leaves the result unassigned, so the function returns
    ''' Nothing.
    ''' </summary>
    Private Function SvidCommandNo(ByVal Command As String) As String

        Select Case Command
            Case "Extended"
                SvidCommandNo = "0"
            Case "SetVID Fast"
                SvidCommandNo = "1"
            Case "SetVID Slow"
                SvidCommandNo = "2"
            Case "SetVID Decay"
                SvidCommandNo = "3"
            Case "SetPS"
                SvidCommandNo = "4"
            Case "SetRegADR"
                SvidCommandNo = "5"
            Case "SetRegDAT"
                SvidCommandNo = "6"
            Case "GetReg"
                SvidCommandNo = "7"
            Case "Test Mode"
                SvidCommandNo = "8"
            Case "Reserved"
                SvidCommandNo = "9"
        End Select
    End Function

    ''' <summary>
    ''' Writes one CSV line per row: the item text and columns 1–12, the same layout that the
    ''' non-sniffer branch of the loader reads back. Reply columns 13–15 are not saved.
    ''' </summary>
    Private Sub btnStSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStSave.Click
        Dim SaveFileDialog As New SaveFileDialog()

        Dim rowOfText As String
        Dim i As Integer

        SaveFileDialog.DefaultExt = "csv"
        SaveFileDialog.Filter = _
            "csv files (*.csv)|*.csv|All files (*.*)|*.*"
        SaveFileDialog.FilterIndex = 1
        SaveFileDialog.OverwritePrompt = True
        SaveFileDialog.Title = "SaveAs File"

        If SaveFileDialog.ShowDialog() = DialogResult.OK Then
            Try
                Dim objWriter As New System.IO.StreamWriter(SaveFileDialog.FileName)
                For Each item As ListViewItem In lvwSvidTool.Items
                    rowOfText = item.Text & ","
                    For i = 1 To 11
                        rowOfText = rowOfText & item.SubItems.Item(i).Text & ","
                    Next
                    ' After the For loop ends, i is 12, so this appends column 12 without a
                    ' trailing comma.
                    rowOfText = rowOfText & item.SubItems.Item(i).Text

                    objWriter.WriteLine(rowOfText)
                Next
                objWriter.Close()
            Catch Ex As Exception
                MessageBox.Show(Ex.ToString)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Sets the flag that btnDelayRun_Click checks on each pass, which it can see because that loop
    ''' calls DoEvents.
    ''' </summary>
    Private Sub btnDelayStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelayStop.Click
        delayStop = True
    End Sub

    ''' <summary>
    ''' Sends the frame list over and over until Stop is pressed or a trigger condition matches. It
    ''' can also step one frame's delay up by one on each pass and reset it periodically.
    ''' </summary>
    Private Sub btnDelayRun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelayRun.Click
        Dim tempTime As Single
        Dim timeOut As Boolean
        Dim lpRxAlert As String
        Dim LpDelay As Integer

        timeOut = True

        ' The orange status colour marks a run in progress. Because the loop runs inside this
        ' handler and calls DoEvents, this check stops a second click from starting a nested run.
        If UsbDeviceType = "sniffer" And UsbOk = True And tssMessage.BackColor <> Color.Orange Then
            tssMessage.BackColor = Color.Orange
            delayStop = False
            If NoSvidFrame > 0 Then
                tssMessage.BackColor = Color.Orange
                tssMessage.Text = "Sending Commands..."
                SendSvidFrame()
                System.Threading.Thread.Sleep(5)
                ReceiveSvidFrame()
                System.Threading.Thread.Sleep(5)
                ' Frame selectors are 1-based, so 1 is subtracted to get the row index. LpDelay
                ' keeps the starting delay so that the sweep can return to it.
                Dim item As ListViewItem = lvwSvidTool.Items(CInt(nudDelayFrame.Value) - 1)
                LpDelay = item.SubItems.Item(11).Text
                Dim cycle As Integer = 0
                While Not delayStop
                    If chkChangeDelay.Checked = True Then
                        item = lvwSvidTool.Items(CInt(nudDelayFrame.Value) - 1)
                        item.SubItems.Item(11).Text = CInt(item.SubItems.Item(11).Text) + 1
                    End If
                    SendSvidFrame()
                    System.Threading.Thread.Sleep(5)
                    ReceiveSvidFrame()
                    System.Threading.Thread.Sleep(5)
                    ReadFpgaReg(10)
                    ' The third character of the binary form of register 10's first byte gives the
                    ' alert pin level, with "0" read as L.
                    If Hex2Bin(Hex(FpgaRxData(0)).PadLeft(2, "0"c), -1).Substring(2, 1) = "0" Then
                        lpRxAlert = "L"
                    Else
                        lpRxAlert = "H"
                    End If
                    System.Threading.Thread.Sleep(5)
                    ' A condition whose checkbox is clear always passes. Every checked condition
                    ' must equal the reply columns of the chosen frame, or the pin level, for the
                    ' loop to stop.
                    If chkDelayTrigger.Checked = True And nudStLpFrame.Value > 0 Then
                        item = lvwSvidTool.Items(CInt(nudStLpFrame.Value) - 1)
                        If (chkStLpAck.Checked = False Or item.SubItems.Item(13).Text = txtStLpAck.Text) And _
                            (chkStLpRxData.Checked = False Or item.SubItems.Item(14).Text = "0x" & txtStLpRxData.Text) And _
                            (chkStLpAlert.Checked = False Or item.SubItems.Item(15).Text = lblStLpAlert.Text) And _
                            (chkAlertPin.Checked = False Or lblAlertPin.Text = lpRxAlert) Then
                            MsgBox("Trigger Matched.")
                            Exit While
                        End If
                    End If
                    cycle = cycle + 1
                    ' For example, with a start delay of 100, stepping on, and a cycle count of 3,
                    ' the frame sends 101, 102 and 103, then resets to 100, so 101–103 repeat.
                    If cycle = nudDelayCycle.Value Then
                        cycle = 0
                        item = lvwSvidTool.Items(CInt(nudDelayFrame.Value) - 1)
                        item.SubItems.Item(11).Text = LpDelay.ToString
                    End If
                    ' Lets the Stop button and the rest of the UI respond while this handler keeps
                    ' running.
                    Application.DoEvents()
                End While

                ReadFpgaReg(12)
                Dim timeLowByte As Byte = FpgaRxData(0)
                ReadFpgaReg(13)
                ' Registers 12 and 13 form a 16-bit count, low byte first, and each count is
                ' weighted by 41.67 ns. For example, 16 + 1×256 = 272 gives 11334 ns, which is
                ' shown as 11.33 μs.
                tempTime = (timeLowByte + FpgaRxData(0) * 256) * 41.67
                If tempTime > 999.0F Then
                    tempTime = tempTime * 0.001
                    lblStDvidTime.Text = Format(tempTime, "###0.00") & " μs"
                Else
                    lblStDvidTime.Text = Format(tempTime, "##0.0") & " ns"
                End If
            End If
            ' Clears registers 10 and 15, the last two registers that SendSvidFrame sets.
            WriteFpgaReg(10, 0)
            System.Threading.Thread.Sleep(5)
            WriteFpgaReg(15, 0)
            System.Threading.Thread.Sleep(5)
            tssMessage.BackColor = Color.White
            tssMessage.Text = "Ready"
        End If
    End Sub

    ''' <summary>
    ''' Sends the frame list once. When the hardware loop option is on, the button turns into Stop,
    ''' and the next click clears registers 10 and 15 instead of sending.
    ''' </summary>
    Private Sub btnStRun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStRun.Click
        Dim tempTime As Single
        Dim timeOut As Boolean = True

        If UsbDeviceType = "svidbl1" And UsbOk = True Then
            If btnStRun.Text = "Stop" Then
                WriteFpgaReg(10, 0)
                System.Threading.Thread.Sleep(5)
                WriteFpgaReg(15, 0)
                System.Threading.Thread.Sleep(5)
                btnStRun.Text = "Run"
                btnStRun.BackColor = Color.Gainsboro
                tssMessage.BackColor = Color.White
                tssMessage.Text = "Ready"
            Else
                If NoSvidFrame > 0 Then
                    tssMessage.BackColor = Color.Orange
                    tssMessage.Text = "Sending Commands..."
                    If chkStHwLoop.Checked = True Then
                        btnStRun.BackColor = Color.Tomato
                        btnStRun.Text = "Stop"
                    End If
                    SendSvidFrame()
                    System.Threading.Thread.Sleep(5)
                    ReceiveSvidFrame()
                    System.Threading.Thread.Sleep(5)
                    ReadFpgaReg(12)
                    Dim timeLowByte As Byte = FpgaRxData(0)
                    ReadFpgaReg(13)
                    tempTime = (timeLowByte + FpgaRxData(0) * 256) * 41.67
                    If tempTime > 999.0F Then
                        tempTime = tempTime * 0.001
                        lblStDvidTime.Text = Format(tempTime, "###0.00") & " μs"
                    Else
                        lblStDvidTime.Text = Format(tempTime, "##0.0") & " ns"
                    End If
                End If
            End If
            tssMessage.BackColor = Color.Gainsboro
            tssMessage.Text = "Ready"
        End If
    End Sub

    ''' <summary>
    ''' Encodes every row and writes all frames, then sets register 14 and register 15, and finally
    ''' writes 1 to register 10.
    ''' </summary>
    Private Sub SendSvidFrame()

        For i As Integer = 0 To NoSvidFrame - 1
            MakeSvidFrame(i)
        Next
        WriteFpgaFrame(NoSvidFrame)
        ' Register 14 gets the index of the last frame. Both callers check NoSvidFrame > 0 first,
        ' because CByte(-1) would overflow.
        WriteFpgaReg(14, CByte(NoSvidFrame - 1))
        System.Threading.Thread.Sleep(5)
        If chkStHwLoop.Checked = True Then
            ' Bit 0 turns on the hardware loop, and the 50 MHz option is added scaled by &H10.
            WriteFpgaReg(15, CByte(1 + Bln2Byte(rad50MHz.Checked) * &H10))
        Else
            WriteFpgaReg(15, CByte(Bln2Byte(rad50MHz.Checked) * &H10))
        End If
        WriteFpgaReg(10, 1)
        System.Threading.Thread.Sleep(5)
    End Sub

    ''' <summary>
    ''' Builds the nine bytes for one row in FpgaTxFrame. Bytes 0–2 hold the frame fields, 3–5 the
    ''' delay, 6–7 trigger and counter bits, and 8 column 1 plus one.
    ''' </summary>
    Private Sub MakeSvidFrame(ByVal frameNo As Integer)
        Dim Parity As String
        Dim item As ListViewItem = lvwSvidTool.Items(frameNo)
        ' Columns 3 and 4 are read as hex, and column 2 and column 7 as decimal. The field strings
        ' are then cut by character position below.
        Dim SvidAdr As String = Int2Bin(CInt(item.SubItems.Item(2).Text), 3)
        Dim SvidCmd As String = Int2Bin(CInt("&H" & item.SubItems.Item(3).Text), 4)
        Dim SvidData As String = Int2Bin(CInt("&H" & item.SubItems.Item(4).Text), 5)
        Dim SvidLev3 As String = Hex2Bin(item.SubItems.Item(5).Text.PadLeft(2, "0"c), -1)
        ' Parity is computed over the command, data and payload strings, and inverted when the
        ' row's parity column is "O".
        Parity = CalcParity(SvidCmd & SvidData & SvidLev3)
        If item.SubItems.Item(6).Text = "O" Then
            If Parity = "1" Then
                Parity = "0"
            Else
                Parity = "1"
            End If
        End If
        Dim SvidSuffix As String = Int2Bin(CInt(item.SubItems.Item(7).Text), 3)

        ' The field strings, requested with widths 3, 4, 5, 8 (after padding), 1 and 3, join into
        ' 24 characters. These are cut into three bytes, with byte 2 sent as the most significant.
        FpgaTxFrame(frameNo, 2) = CByte(Bin2Int(SvidAdr & SvidCmd & SvidData.Substring(0, 1), False))
        FpgaTxFrame(frameNo, 1) = CByte(Bin2Int(SvidData.Substring(1, 4) & SvidLev3.Substring(0, 4), False))
        FpgaTxFrame(frameNo, 0) = CByte(Bin2Int(SvidLev3.Substring(4, 4) & Parity & SvidSuffix, False))
        ' The delay is sent as value + 1 in three bytes. For example, 300 becomes 301, which gives
        ' byte 5 = 0, byte 4 = 1 and byte 3 = 45.
        Dim LpDelay As Integer = CInt(item.SubItems.Item(11).Text) + 1
        FpgaTxFrame(frameNo, 5) = CByte(LpDelay \ 65536)
        LpDelay = LpDelay Mod 65536
        FpgaTxFrame(frameNo, 4) = CByte(LpDelay \ 256)
        FpgaTxFrame(frameNo, 3) = CByte(LpDelay Mod 256)
        Dim DvidInt As String = Int2Bin(CInt(item.SubItems.Item(8).Text), 6)
        Dim TriggerOn As String
        ' Delay sets on = 1 and source = 0, External sets on = 0 and source = 1, and Alert sets
        ' both to 1.
        If item.SubItems.Item(9).Text = "External" Then
            TriggerOn = "0"
        Else
            TriggerOn = "1"
        End If
        Dim TriggerSource As String
        If item.SubItems.Item(9).Text = "Delay" Then
            TriggerSource = "0"
        Else
            TriggerSource = "1"
        End If
        Dim TriggerEdge As String
        If item.SubItems.Item(10).Text = "Rising" Then
            TriggerEdge = "1"
        Else
            TriggerEdge = "0"
        End If
        Dim DvidCounter As String
        If item.SubItems.Item(12).Text = "On" Then
            DvidCounter = "1"
        Else
            DvidCounter = "0"
        End If
        ' CByte of column 1 plus one, so column 1 must be a number from 0 to 254.
        FpgaTxFrame(frameNo, 8) = CByte(CByte(item.SubItems.Item(1).Text) + 1)
        FpgaTxFrame(frameNo, 7) = CByte(Bin2Int("000000" & DvidCounter & TriggerOn, False))
        FpgaTxFrame(frameNo, 6) = CByte(Bin2Int(DvidInt & TriggerSource & TriggerEdge, False))
    End Sub

    ''' <summary>
    ''' Reads the reply memory in 64-byte blocks, one block for each 32 frames, and unpacks two
    ''' bytes per frame into columns 13–15.
    ''' </summary>
    Private Sub ReceiveSvidFrame()

        Dim rxData(511) As Byte
        Dim rxAdr As Integer = NoSvidFrame
        Dim ptr As Integer = 0
        Dim received(63) As Byte

        ' For example, with 40 frames, blocks are read at 40 and at 8, and then the count falls to
        ' -24, giving 128 bytes for the 80 bytes needed. The 512-byte buffer holds up to 256
        ' frames.
        While rxAdr > 0
            ReadFpgaRxData()
            received = FpgaRxData
            Array.Copy(received, 0, rxData, ptr, 64)
            ptr = ptr + 64
            rxAdr = rxAdr - 32
        End While

        For i As Integer = 1 To NoSvidFrame
            Dim item As ListViewItem = lvwSvidTool.Items(i - 1)
            ' The first two bits of byte 2k are the acknowledge. Its last six bits, plus the first
            ' two bits of byte 2k+1, form the 8-bit data shown as hex.
            item.SubItems.Item(13).Text = Int2Bin(rxData((i - 1) * 2), 8).Substring(0, 2)
            Dim SvidCmd As String = Int2Bin(rxData((i - 1) * 2), 8).Substring(2, 6)
            item.SubItems.Item(14).Text = "0x" & Bin2Hex(SvidCmd & Int2Bin(rxData((i - 1) * 2 + 1), 8).Substring(0, 2))
            ' The last bit of byte 2k+1 gives the alert value, H or L.
            If Int2Bin(rxData((i - 1) * 2 + 1), 8).Substring(7, 1) = "1" Then
                item.SubItems.Item(15).Text = "H"
            Else
                item.SubItems.Item(15).Text = "L"
            End If
        Next

    End Sub

    ''' <summary>
    ''' Unchecking the option clears register 15, which holds the loop bit, and returns the Run
    ''' button to its idle text.
    ''' </summary>
    Private Sub chkStHwLoop_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles chkStHwLoop.CheckedChanged
        If chkStHwLoop.Checked = False Then
            SvidTxLoopEn = False
            WriteFpgaReg(15, 0)
            btnStRun.BackColor = Color.DarkOrange
            btnStRun.Text = "Run"
        Else : SvidTxLoopEn = True
        End If
    End Sub

    Private Function SvidLoopTest() As Boolean
        Dim match As Boolean = True
        Dim NoF As Integer = CInt(nudStLpFrame.Value)
        ' The frame selector is 1-based. When acknowledge checking is on, a column 13 that differs
        ' from the expected text clears match.
        Dim item As ListViewItem = lvwSvidTool.Items(NoF - 1)
        If chkStLpAck.Checked = True Then
            If item.SubItems.Item(13).Text <> txtStLpAck.Text Then match = False
        End If

        If chkStLpRxData.Checked = True Then
        End If

        If chkStLpAlert.Checked = True Then
        End If
    End Function


End Class
