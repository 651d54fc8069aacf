''' <summary>
''' Captures the SVID frames the dongle's FPGA saw on the bus and saves them as the "SVID Sniffer"
''' CSV that the Multi-Frame Emulator loads (SvidMFEmulator btnStLoad). The capture memory holds one
''' 9-byte row per frame, laid out as the transmit rows: bytes 2, 1, 0 are the 24 frame bits in the
''' order sent, bytes 5, 4, 3 the delay count before the next frame. A row whose first byte sent is 0
''' ends the capture (every SVID frame starts with "010").
''' </summary>
Partial Public Class SVIDSniffer

    Private Const ROW_LENGTH As Integer = 9
    Private Const MAX_FRAMES As Integer = 255

    Private Sub btnCapture_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCapture.Click
        If UsbDeviceType = "sniffer" And UsbOk = True Then
            If btnCapture.Text = "Start" Then
                ' Register 10 = 1 arms the capture, 0 stops it.
                WriteFpgaReg(10, 1)
                System.Threading.Thread.Sleep(5)
                btnCapture.Text = "Stop"
                btnCapture.BackColor = Color.Tomato
                tssMessage.Text = "Capturing..."
            Else
                WriteFpgaReg(10, 0)
                System.Threading.Thread.Sleep(5)
                btnCapture.Text = "Start"
                btnCapture.BackColor = Color.Gainsboro
                ReadCapture()
                tssMessage.Text = lvwSniffer.Items.Count & " frames captured"
            End If
        Else
            MsgBox("You need an SVID sniffer dongle to use this feature.")
        End If
    End Sub

    ''' <summary>
    ''' Reads the capture row by row: row r starts at byte r * 9 of the capture memory, reached as
    ''' 64-byte block (r * 9) \ 64 from byte (r * 9) Mod 64.
    ''' </summary>
    Private Sub ReadCapture()
        Dim row(ROW_LENGTH - 1) As Byte
        Dim frameBits, address, command, data, parity As String
        Dim delay As Integer
        Dim time As Long = 0

        lvwSniffer.Items.Clear()
        For r As Integer = 0 To MAX_FRAMES - 1
            If ReadSnifferData(CByte((r * ROW_LENGTH) \ 64), CByte((r * ROW_LENGTH) Mod 64)) <> 0 Then
                tssMessage.Text = "Check USB cable connections"
                Exit For
            End If
            Array.Copy(FpgaRxData, 0, row, 0, ROW_LENGTH)
            If row(2) = 0 Then Exit For

            frameBits = Int2Bin(row(2), 8) & Int2Bin(row(1), 8) & Int2Bin(row(0), 8)
            address = frameBits.Substring(3, 4)
            command = frameBits.Substring(7, 5)
            data = frameBits.Substring(12, 8)
            ' "E" when the parity bit is the one the address, command and data give, "O" when it
            ' is inverted: the emulator's parity column.
            If frameBits.Substring(20, 1) = CalcSvidParity(address & command & data) Then
                parity = "E"
            Else
                parity = "O"
            End If
            ' The FPGA counts a delay of n as n + 1 (MakeSvidFrame sends the list's delay plus one).
            delay = row(5) * 65536 + row(4) * 256 + row(3) - 1
            If delay < 0 Then delay = 0

            Dim item As ListViewItem = lvwSniffer.Items.Add((r + 1).ToString)
            item.SubItems.Add(Hex(Bin2Int(address, False)))
            item.SubItems.Add(SvidCommandName(Bin2Int(command, False)))
            item.SubItems.Add("x" & Bin2Hex(data))
            item.SubItems.Add(parity)
            item.SubItems.Add(frameBits.Substring(21, 3))
            item.SubItems.Add(Hex(row(6)).PadLeft(2, "0"c))
            item.SubItems.Add(Hex(row(7)).PadLeft(2, "0"c))
            item.SubItems.Add(Hex(row(8)).PadLeft(2, "0"c))
            item.SubItems.Add(time.ToString)
            item.SubItems.Add(delay.ToString)
            time = time + delay + 1
        Next
    End Sub

    ''' <summary>
    ''' The names the emulator's loader turns back into command numbers (SvidCommandNo).
    ''' </summary>
    Private Function SvidCommandName(ByVal command As Integer) As String
        Select Case command
            Case 0
                Return "Extended"
            Case 1
                Return "SetVID Fast"
            Case 2
                Return "SetVID Slow"
            Case 3
                Return "SetVID Decay"
            Case 4
                Return "SetPS"
            Case 5
                Return "SetRegADR"
            Case 6
                Return "SetRegDAT"
            Case 7
                Return "GetReg"
            Case 8
                Return "Test Mode"
            Case Else
                Return "Reserved"
        End Select
    End Function

    ''' <summary>
    ''' Line 1 names the file, lines 2 and 3 (the capture time and the column names) are skipped by
    ''' the loader, then one line per frame, each ending in a comma.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim SaveFileDialog As New SaveFileDialog()
        Dim rowOfText As String

        SaveFileDialog.DefaultExt = "csv"
        SaveFileDialog.Filter = "csv files (*.csv)|*.csv|All files (*.*)|*.*"
        SaveFileDialog.FilterIndex = 1
        SaveFileDialog.OverwritePrompt = True
        SaveFileDialog.Title = "SaveAs File"

        If SaveFileDialog.ShowDialog() = DialogResult.OK Then
            Try
                Dim objWriter As New System.IO.StreamWriter(SaveFileDialog.FileName)
                objWriter.WriteLine("SVID Sniffer capture")
                objWriter.WriteLine("Captured," & Now.ToString)
                rowOfText = ""
                For Each column As ColumnHeader In lvwSniffer.Columns
                    rowOfText = rowOfText & column.Text & ","
                Next
                objWriter.WriteLine(rowOfText)
                For Each item As ListViewItem In lvwSniffer.Items
                    rowOfText = ""
                    For i As Integer = 0 To item.SubItems.Count - 1
                        rowOfText = rowOfText & item.SubItems(i).Text & ","
                    Next
                    objWriter.WriteLine(rowOfText)
                Next
                objWriter.Close()
            Catch Ex As Exception
                MessageBox.Show(Ex.ToString)
            End Try
        End If
    End Sub

End Class
