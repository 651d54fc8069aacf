''' <summary>
''' Drives an SVI/SVI2 emulator board over USB from a Windows form. It builds frames in the shared
''' FpgaTxFrame buffer, writes them with WriteFpgaFrame and starts them through FPGA registers, and
''' it polls telemetry back into voltage and current displays. A sequence of SVI2 frames is edited
''' as rows of lvwLanletraSvi2, whose column order (0 row number to 13 TSS) is shared by the add,
''' edit, load, save and frame-building code; its row count must match NoS2Frame. Sending follows a
''' fixed order: fill the frame slots, write them, set register 14 to the last slot index, set the
''' mode in register 15, then set register 10 to 1, with a 5 ms sleep between USB commands. Register
''' 15 takes 0, 1, 2 or 4 for SVI2, looped SVI2, SVI and GPU sends, plus 8 when radLanletra20m is
''' not checked.
''' </summary>
Public Class LanletraSvi2Emulator
    Dim FpgaAddress As Byte = 42
    ''' <summary>
    ''' Tick counter for the SVT poll in Timer1_Tick; it is only read and reset there.
    ''' </summary>
    Dim svtCounter As Integer

    ''' <summary>
    ''' Polls SVT telemetry only when the board is connected and the TFN box of the frame editor is
    ''' checked. Loading or editing a row with TFN set therefore also starts polling. Register 10 is
    ''' written with 2 before the read, and the received bytes are decoded by UpdateSVT.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        'Get SVT
        If UsbDeviceType = "svidbl1" And UsbOk Then
            If chkS2Tfn.Checked Then
                svtCounter = svtCounter + 1
                ' Starting from 0, the read happens when the counter reaches 11, so once every
                ' eleven ticks whatever the timer interval is.
                If svtCounter > 10 Then
                    svtCounter = 0
                    WriteFpgaReg(10, 2)
                    ' Each USB command is followed by a 5 ms pause, as required by the comment in
                    ' btnLanletraSVI_Click.
                    System.Threading.Thread.Sleep(5)
                    ReadFpgaRxData()
                    System.Threading.Thread.Sleep(5)
                    UpdateSVT(FpgaRxData)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Decodes a six-byte telemetry reply: bytes 0 to 2 carry the VDD report and bytes 3 to 5 the
    ''' VDDNB report, each kind chosen by two characters of its top byte. The voltage is a 9-bit
    ''' code at 6.25 mV per step, and the current byte is shown as a share of 256. The trackbars are
    ''' scaled so that 3.15 V reads 100.
    ''' </summary>
    Private Sub UpdateSVT(ByVal TeleData() As Byte)
        Dim Value As Single
        Dim Bits As String
        Dim Code As Integer
        ' Characters 4 and 5 of the 8-character bit string of byte 2 select the VDD format: "00"
        ' carries voltage and current, "11" voltage only, and any other pattern leaves the VDD
        ' display as it was.
        Select Case Int2Bin(TeleData(2), 8).Substring(4, 2)
            Case "00"
                ' The 9-bit voltage code is the last two characters of byte 2 followed by the
                ' first seven of byte 1, run through Negate before conversion.
                Bits = Int2Bin(TeleData(2), 8).Substring(6, 2) & Int2Bin(TeleData(1), 8).Substring(0, 7)
                Bits = Negate(Bits)
                Code = Bin2Int(Bits, False)
                ' Codes 0 to 7 show 0 V; above that the code counts 6.25 mV steps from code 8, so
                ' code 168 gives (168 - 7) * 0.00625 = 1.00625 V, shown as 1.006 V.
                If Code < 8 Then
                    Value = 0
                Else
                    Value = (Code - 7) * 0.00625
                End If
                lblS2VddI.Visible = True
                trkS2VddI.Visible = True
                Dim tmp As Single = TeleData(0)
                lblS2VddV.Text = Format(Value, "0.000") & " V"
                ' A current byte of 128 shows 128 * 100 / 256 = 50.0 %.
                lblS2VddI.Text = Format(tmp * 100 / 256, "##0.0") & " %"
                ' 1.00625 V gives 1.00625 * 100 / 3.15 = 31.94 on the trackbar, set as the integer
                ' 32.
                trkS2VddV.Value = Value * 100 / 3.15
                trkS2VddI.Value = tmp * 100 / 256
            Case "11"
                Bits = Int2Bin(TeleData(2), 8).Substring(6, 2) & Int2Bin(TeleData(1), 8).Substring(0, 7)
                Bits = Negate(Bits)
                Code = Bin2Int(Bits, False)
                If Code < 8 Then
                    Value = 0
                Else
                    Value = (Code - 7) * 0.00625
                End If
                lblS2VddV.Text = Format(Value, "0.000") & " V"
                trkS2VddV.Value = Value * 100 / 3.15
                ' A voltage-only report hides the current controls until a "00" report shows them
                ' again.
                lblS2VddI.Visible = False
                trkS2VddI.Visible = False
        End Select

        ' VDDNB uses "01" for voltage with current and "11" for voltage only, read from characters
        ' 4 and 5 of byte 5.
        Select Case Int2Bin(TeleData(5), 8).Substring(4, 2)
            Case "01"
                Bits = Int2Bin(TeleData(5), 8).Substring(6, 2) & Int2Bin(TeleData(4), 8).Substring(0, 7)
                Bits = Negate(Bits)
                Code = Bin2Int(Bits, False)
                If Code < 8 Then
                    Value = 0
                Else
                    Value = (Code - 7) * 0.00625
                End If
                lblS2VddnbI.Visible = True
                trkS2VddnbI.Visible = True
                Dim tmp As Single = TeleData(3)
                lblS2VddnbV.Text = Format(Value, "0.000") & " V"
                lblS2VddnbI.Text = Format(tmp * 100 / 256, "##0.0") & " %"
                trkS2VddnbV.Value = Value * 100 / 3.15
                trkS2VddnbI.Value = tmp * 100 / 256
            Case "11"
                ' The voltage-only VDDNB code is built from the last character of byte 1 followed
                ' by all eight characters of byte 0.
                Bits = Int2Bin(TeleData(1), 8).Substring(7, 1) & Int2Bin(TeleData(0), 8)
                Bits = Negate(Bits)
                Code = Bin2Int(Bits, False)
                If Code < 8 Then
                    Value = 0
                Else
                    Value = (Code - 7) * 0.00625
                End If
                lblS2VddnbV.Text = Format(Value, "0.000") & " V"
                trkS2VddnbV.Value = Value * 100 / 3.15
                lblS2VddnbI.Visible = False
                trkS2VddnbI.Visible = False
        End Select
    End Sub

    ''' <summary>
    ''' Shared by both rate radio buttons. It writes the idle SVI2 mode to register 15 (0 with
    ''' radLanletra20m checked, 8 otherwise), so the rate reaches the board as soon as the choice
    ''' changes and not only on the next send. One switch raises CheckedChanged on both buttons, so
    ''' the same value is written twice.
    ''' </summary>
    Private Sub radLanletra3m4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radLanletra20m.CheckedChanged, radLanletra3m4.CheckedChanged
        Dim intRet As Integer
        If radLanletra20m.Checked = True Then
            intRet = WriteFpgaReg(15, 0)
        Else
            intRet = WriteFpgaReg(15, 8)
        End If
        ' Only a return of -1 is treated as a failed write here.
        If intRet = -1 Then
            tssMessage.Text = "Check USB cable connections"
            tssMessage.ForeColor = System.Drawing.Color.Red
        End If
    End Sub

    Private Sub btnSetSvtClock_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetSvtClock.Click
        ' Register 12 receives 104 minus five times the chosen value: 10 gives 54, 20 gives 4.
        Dim intRet As Integer = WriteFpgaReg(12, 104 - nudSvtClock.Value * 5)
        If intRet = -1 Then
            tssMessage.Text = "Check USB cable connections"
            tssMessage.ForeColor = System.Drawing.Color.Red
        End If
    End Sub


    ''' <summary>
    ''' SVI VID display: codes above 123 show OFF. Otherwise the voltage falls 12.5 mV per step from
    ''' code 124, so 44 gives (124 - 44) * 0.0125 = 1.0000 V; the hex label is built from the 8-bit
    ''' string.
    ''' </summary>
    Private Sub nudAMDVID_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudSviVid.ValueChanged
        If nudSviVid.Value > 123 Then
            lblLanletraVoltage.Text = "OFF"
            lblLanletraVidHex.Text = ""
        Else
            lblLanletraVoltage.Text = Format((124 - nudSviVid.Value) * 0.0125, "0.0000") & " V"
            lblLanletraVidHex.Text = "0x" & Bin2Hex(Int2Bin(nudSviVid.Value, 8))
        End If
    End Sub

    ''' <summary>
    ''' Sends one SVI frame built from the quick controls, placed in slot 0 of FpgaTxFrame and
    ''' loaded at once.
    ''' </summary>
    Private Sub btnLanletraSVI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLanletraSVI.Click
        Dim intRet As Integer

        Dim Loop1 As String = Bln2Str(chkSviLoop1.Checked)
        Dim Loop2 As String = Bln2Str(chkSviLoop2.Checked)
        Dim VID As String = Int2Bin(nudSviVid.Value, 7)
        ' PSI is sent inverted: a checked box puts 0 in the top bit of byte 0.
        Dim PSI As String = Bln2Str(Not chkSviPsi.Checked)
        If (UsbDeviceType = "svidbl1") And (UsbOk = True) Then
            tssMessage.BackColor = System.Drawing.Color.Orange
            intRet = SI_FlushBuffers(hUSBDevice, 0, 0)

            FpgaTxFrame(0, 2) = 0
            ' Byte 1 holds the fixed start bits 11000, the two loop selects and a trailing 0; byte
            ' 2 stays 0 for SVI.
            FpgaTxFrame(0, 1) = Bin2Int("11000" & Loop1 & Loop2 & "0", False)
            ' With PSI unchecked and VID 44, byte 0 is "1" & "0101100" = 172.
            FpgaTxFrame(0, 0) = Bin2Int(PSI & VID, False)
            ' Bytes 3-5 hold a delay of 10 and byte 6 holds no trigger flags, so a quick send uses
            ' the same slot layout as MakeLanletraFrame.
            FpgaTxFrame(0, 3) = 10
            FpgaTxFrame(0, 4) = 0
            FpgaTxFrame(0, 5) = 0
            FpgaTxFrame(0, 8) = 0
            FpgaTxFrame(0, 7) = 0
            FpgaTxFrame(0, 6) = 0

            'Write FPGA registers
            If radLanletra20m.Checked = True Then
                intRet = WriteFpgaReg(15, 2)
            Else
                intRet = WriteFpgaReg(15, 10)
            End If
            System.Threading.Thread.Sleep(5) 'MUST have a delay between USB commands
            ' Writes one slot; register 14 then gets 0, the index of the last slot to play.
            intRet = intRet + WriteFpgaFrame(1)
            System.Threading.Thread.Sleep(5)
            intRet = intRet + WriteFpgaReg(14, 0)
            System.Threading.Thread.Sleep(5)
            intRet = intRet + WriteFpgaReg(10, 1) 'Set Load=1
            If intRet < -1 Then
                tssMessage.Text = "Check USB cable connections"
                tssMessage.ForeColor = System.Drawing.Color.Red
            End If
            ' The orange status back colour marks the transfer and is cleared here whether or not
            ' a write failed.
            tssMessage.BackColor = System.Drawing.Color.White
        End If
    End Sub


    ''' <summary>
    ''' Sends one SVI2 frame from the quick controls, with the VID typed as hex in txtS2QkVid.
    ''' </summary>
    Private Sub btnLanletraSVI2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLanletraSVI2.Click
        Dim intRet As Integer

        Dim VDD As String = Bln2Str(chkS2QkVDD.Checked)
        Dim VDDNB As String = Bln2Str(chkS2QkVDDNB.Checked)
        ' The 8-bit VID is split as in MakeLanletraFrame. Its first seven characters go into byte
        ' 1 after PSI0L and the last one into the top of byte 0; "F8" gives "1111100" and "0".
        Dim VID = Int2Bin("&H" & txtS2QkVid.Text, 8).Substring(0, 7)
        Dim VID8 = Int2Bin("&H" & txtS2QkVid.Text, 8).Substring(7, 1)
        Dim Psi0L = Bln2Str(Not chkS2QkPSI0.Checked)
        Dim Psi1L = Bln2Str(Not chkS2QkPSI1.Checked)
        If (UsbDeviceType = "svidbl1") And (UsbOk = True) Then
            tssMessage.BackColor = System.Drawing.Color.Orange
            intRet = SI_FlushBuffers(hUSBDevice, 0, 0)

            ' 11000 fills the five-character SOF position that MakeLanletraFrame takes from the
            ' SOF column.
            FpgaTxFrame(0, 2) = Bin2Int("11000" & VDD & VDDNB & "0", False)
            FpgaTxFrame(0, 1) = Bin2Int(Psi0L & VID, False)
            ' The fixed tail "001110" follows the layout used in MakeLanletraFrame: TFN = 0, LL slope
            ' 011 (3, shown as 0%) and offset 10 (2, shown as 0 mV).
            FpgaTxFrame(0, 0) = Bin2Int(VID8 & Psi1L & "001110", False)
            FpgaTxFrame(0, 3) = 10
            FpgaTxFrame(0, 4) = 0
            FpgaTxFrame(0, 5) = 0
            FpgaTxFrame(0, 8) = 0
            FpgaTxFrame(0, 7) = 0
            FpgaTxFrame(0, 6) = 0

            'Write FPGA registers
            If radLanletra20m.Checked = True Then
                ' SVI2 mode without the hardware loop: 0, or 8 for the other rate.
                intRet = WriteFpgaReg(15, 0)
            Else
                intRet = WriteFpgaReg(15, 8)
            End If
            System.Threading.Thread.Sleep(5) 'MUST have a delay between USB commands
            intRet = intRet + WriteFpgaFrame(1)
            System.Threading.Thread.Sleep(5)
            intRet = intRet + WriteFpgaReg(14, 0)
            System.Threading.Thread.Sleep(5)
            intRet = intRet + WriteFpgaReg(10, 1) 'Set Load=1
            If intRet < -1 Then
                tssMessage.Text = "Check USB cable connections"
                tssMessage.ForeColor = System.Drawing.Color.Red
            End If
            tssMessage.BackColor = System.Drawing.Color.White
        End If
    End Sub

    ''' <summary>
    ''' Sends one GPU frame. Only byte 0 carries data, the typed hex value, and register 15 gets 4,
    ''' or 12 with the other rate.
    ''' </summary>
    Private Sub btnLanletraGPU_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLanletraGPU.Click
        Dim intRet As Integer
        If (UsbDeviceType = "svidbl1") And (UsbOk = True) Then
            tssMessage.BackColor = System.Drawing.Color.Orange
            intRet = SI_FlushBuffers(hUSBDevice, 0, 0)

            ' The "&H" prefix makes the text convert as a hex literal, so "48" stores 72.
            FpgaTxFrame(0, 0) = "&H" & txtS2QkVid.Text
            FpgaTxFrame(0, 1) = 0
            FpgaTxFrame(0, 2) = 0
            FpgaTxFrame(0, 3) = 10
            FpgaTxFrame(0, 4) = 0
            FpgaTxFrame(0, 5) = 0
            FpgaTxFrame(0, 8) = 0
            FpgaTxFrame(0, 7) = 0
            FpgaTxFrame(0, 6) = 0

            'Write FPGA registers
            If radLanletra20m.Checked = True Then
                intRet = WriteFpgaReg(15, 4)
            Else
                intRet = WriteFpgaReg(15, 12)
            End If
            System.Threading.Thread.Sleep(5) 'MUST have a delay between USB commands
            intRet = intRet + WriteFpgaFrame(1)
            System.Threading.Thread.Sleep(5)
            intRet = intRet + WriteFpgaReg(14, 0)
            System.Threading.Thread.Sleep(5)
            intRet = intRet + WriteFpgaReg(10, 1) 'Set Load=1

            If intRet < -1 Then
                tssMessage.Text = "Check USB cable connections"
                tssMessage.ForeColor = System.Drawing.Color.Red
            End If
            tssMessage.BackColor = System.Drawing.Color.White
        End If
    End Sub

    ''' <summary>
    ''' Fills the quick-load slots from a text file next to the executable. The first line is
    ''' skipped. Each later line "index,caption,path" marks lblS2QkLoad(index) green, puts the
    ''' caption in txtS2QkLoad(index) and keeps the path in S2Quickload(index) for
    ''' btnS2QkLoad_Click.
    ''' </summary>
    Private Sub InitQuickLoad()
        Dim line As String
        Dim intPos As Integer
        Dim exPath As String = Application.ExecutablePath
        ' Cuts the executable name off at the last backslash to get its folder.
        exPath = exPath.Substring(0, exPath.LastIndexOf("\"))
        exPath = exPath & "\Svid Tool Quick Load.txt"
        If IO.File.Exists(exPath) Then
            Dim inputFileID As System.IO.StreamReader
            inputFileID = New System.IO.StreamReader(exPath)
            ' Any exception, such as an index above 10 or a line with fewer than two commas, ends
            ' loading for the rest of the file without a message; the reader is still closed in
            ' Finally.
            Try
                line = inputFileID.ReadLine
                line = inputFileID.ReadLine
                ' Reading stops at the first empty line. At end of file ReadLine returns Nothing,
                ' which VB compares as equal to "", so that also ends the loop.
                While line <> ""
                    ' For "3,Boot,seq.csv" the index is 3, the caption "Boot" and the path
                    ' "seq.csv". Everything after the second comma is kept, so the path may itself
                    ' hold commas.
                    intPos = Int32.Parse(line.Substring(0, line.IndexOf(",")))
                    lblS2QkLoad(intPos).BackColor = System.Drawing.Color.Green
                    line = line.Substring(line.IndexOf(",") + 1)
                    txtS2QkLoad(intPos).Text = line.Substring(0, line.IndexOf(","))
                    line = line.Substring(line.IndexOf(",") + 1)
                    S2Quickload(intPos) = line
                    line = inputFileID.ReadLine
                End While
            Catch ex As Exception

            Finally
                inputFileID.Close()
            End Try
        End If

    End Sub
    ''' <summary>
    ''' Eleven quick-load slots, indexes 0 to 10: caption boxes, status labels and the file paths
    ''' read by InitQuickLoad.
    ''' </summary>
    Dim txtS2QkLoad(10) As TextBox
    Dim lblS2QkLoad(10) As Label
    Dim S2Quickload(10) As String
    ''' <summary>
    ''' Index of the slot whose caption box has the AntiqueWhite selection colour, set by
    ''' btnS2QkLoad_Click.
    ''' </summary>
    Dim S2QkSelected As Integer
    ''' <summary>
    ''' Replaces the SVI2 sequence with the CSV file stored for the selected quick-load slot, using
    ''' the same line format as btnS2Load_Click.
    ''' </summary>
    Private Sub btnS2QkLoad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim inputLine As String
        Dim i, j As Integer
        Dim newItem As ListViewItem
        Dim newSubItem As ListViewItem.ListViewSubItem

        'Check if anything is selected
        For i = 0 To 10
            ' A slot counts as selected by its AntiqueWhite back colour; the first such slot from
            ' 0 wins.
            If txtS2QkLoad(i).BackColor = System.Drawing.Color.AntiqueWhite Then 'Selected
                S2QkSelected = i
                Exit For
            End If
        Next
        ' A For loop that ends without Exit For leaves i one past its bound, so 11 means no slot
        ' is selected.
        If i = 11 Then
            MessageBox.Show("Please select a quick load command first")
            Exit Sub
        End If

        Try
            ' A missing file does nothing and leaves the current list as it is.
            If IO.File.Exists((S2Quickload(S2QkSelected))) Then
                If NoS2Frame > 0 Then
                    For i = 1 To NoS2Frame
                        lvwLanletraSvi2.Items(0).Remove()
                    Next
                    NoS2Frame = 0
                End If

                Using myStreamReader As New System.IO.StreamReader(S2Quickload(S2QkSelected))
                inputLine = myStreamReader.ReadLine()
                NoS2Frame = 0
                ' Each line is one frame; the loop ends at the first empty line or at end of file.
                Do While inputLine <> ""
                    NoS2Frame = NoS2Frame + 1
                    ' The first field becomes the row text, and twelve more are cut off one comma
                    ' at a time. Whatever follows the last comma is column 13, so a line needs at
                    ' least 13 commas, giving 14 columns in all.
                    newItem = lvwLanletraSvi2.Items.Add(inputLine.Substring(0, inputLine.IndexOf(",")))
                    For j = 1 To 12
                        inputLine = inputLine.Substring(inputLine.IndexOf(",") + 1)
                        newSubItem = newItem.SubItems.Add(inputLine.Substring(0, inputLine.IndexOf(",")))
                    Next
                    newSubItem = newItem.SubItems.Add(inputLine.Substring(inputLine.IndexOf(",") + 1))
                    inputLine = myStreamReader.ReadLine()
                Loop
                myStreamReader.Close()
                End Using

                ' Renumbers from 1 and restripes the rows, so row numbers stored in the file are
                ' replaced.
                SequenceS2ListView()
            End If
        Catch ex As Exception
            ' A failure part way through keeps the rows already added.
            MessageBox.Show(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' KeyPress fires before the typed character reaches the text, so this shows the value from
    ''' before the key; TextChanged below then shows the new one.
    ''' </summary>
    Private Sub txtS2QkVid_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtS2QkVid.KeyPress
        Dim tmpV As Integer
        If txtS2QkVid.Text = "" Then
            tmpV = 0
        Else
            ' Text that is not hex leaves the label as it was; an empty box counts as 0.
            If Not Integer.TryParse(txtS2QkVid.Text, System.Globalization.NumberStyles.HexNumber, Nothing, tmpV) Then Exit Sub
        End If
        ' Codes above 247 show Off. Otherwise the voltage falls 6.25 mV per step from 248, so "48"
        ' (72) gives 176 * 0.00625 = 1.100 V and 0 gives 1.550 V.
        If tmpV > 247 Then
            lblS2QkVid.Text = "Off"
        Else
            lblS2QkVid.Text = Format((248 - tmpV) * 0.00625, "0.000") & " V"
        End If
    End Sub

    ''' <summary>
    ''' Same decoding as the KeyPress handler, run after the text has changed, so pasted text is
    ''' covered too.
    ''' </summary>
    Private Sub txtS2QkVid_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtS2QkVid.TextChanged
        Dim tmpV As Integer
        If txtS2QkVid.Text = "" Then
            tmpV = 0
        Else
            If Not Integer.TryParse(txtS2QkVid.Text, System.Globalization.NumberStyles.HexNumber, Nothing, tmpV) Then Exit Sub
        End If
        If tmpV > 247 Then
            lblS2QkVid.Text = "Off"
        Else
            lblS2QkVid.Text = Format((248 - tmpV) * 0.00625, "0.000") & " V"
        End If
    End Sub
    ''' <summary>
    ''' This count must equal lvwLanletraSvi2.Items.Count. The clear loops remove item 0 this many times,
    ''' and SendLanletraFrame and SequenceS2ListView index items from 0 to NoS2Frame - 1.
    ''' </summary>
    Dim NoS2Frame As Integer = 0

    ''' <summary>
    ''' Add and Save share this button. Add opens the frame panel and locks the list and move
    ''' buttons. Save closes the panel and either appends a row or overwrites one, chosen by
    ''' blnS2LvwAdd.
    ''' </summary>
    Private Sub btnS2Add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnS2Add.Click
        If btnS2Add.Text = "Add" Then
            ' The sequence holds at most 256 frames; adding is refused once NoS2Frame reaches 256.
            If NoS2Frame > 255 Then
                MsgBox("SVID transmit buffer is full", MsgBoxStyle.OkOnly)
            Else
                lvwLanletraSvi2.Enabled = False
                btnS2MoveUp.Enabled = False
                btnS2MoveDown.Enabled = False
                btnS2MoveDone.Enabled = False
                pnlS2Frame.Enabled = True
                btnS2Add.Text = "Save"
                ' While the panel is open the Edit button becomes Cancel, handled in
                ' btnS2Edit_Click.
                btnS2Edit.Text = "Cancel"
                btnS2Delete.Enabled = False
                blnS2LvwAdd = True
            End If
        Else 'Button text is "Save"
            lvwLanletraSvi2.Enabled = True
            btnS2MoveUp.Enabled = True
            btnS2MoveDown.Enabled = True
            btnS2MoveDone.Enabled = True
            pnlS2Frame.Enabled = False
            btnS2Add.Text = "Add"
            btnS2Edit.Text = "Edit"
            btnS2Delete.Enabled = True
            ' EditItemS2ListView writes to the row that was selected when editing began, since the
            ' list was disabled meanwhile.
            If blnS2LvwAdd Then
                AddItemToS2ListView()
            Else
                EditItemS2ListView()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Edit needs a selected row and opens the panel in overwrite mode. As Cancel it restores the
    ''' buttons without touching the list, so edited panel values are dropped.
    ''' </summary>
    Private Sub btnS2Edit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnS2Edit.Click
        If btnS2Edit.Text = "Edit" Then
            If lvwLanletraSvi2.SelectedItems.Count > 0 Then
                lvwLanletraSvi2.Enabled = False
                btnS2MoveUp.Enabled = False
                btnS2MoveDown.Enabled = False
                btnS2MoveDone.Enabled = False
                pnlS2Frame.Enabled = True
                btnS2Add.Text = "Save"
                btnS2Edit.Text = "Cancel"
                btnS2Delete.Enabled = False
                ' Tells the Save branch of btnS2Add_Click to overwrite the selected row rather
                ' than append.
                blnS2LvwAdd = False
            Else
                MessageBox.Show("Please select an SVI2 Frame to edit")
            End If

        Else
            lvwLanletraSvi2.Enabled = True
            btnS2MoveUp.Enabled = True
            btnS2MoveDown.Enabled = True
            btnS2MoveDone.Enabled = True
            pnlS2Frame.Enabled = False
            btnS2Add.Text = "Add"
            btnS2Edit.Text = "Edit"
            btnS2Delete.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Removes the selected row after confirmation, keeps NoS2Frame in step with the list and
    ''' renumbers the rest.
    ''' </summary>
    Private Sub btnS2Delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnS2Delete.Click
        If lvwLanletraSvi2.SelectedItems.Count > 0 Then
            If MessageBox.Show("Do you want to delete this item?", "Confirm", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                lvwLanletraSvi2.SelectedItems(0).Remove()
                NoS2Frame = NoS2Frame - 1
                SequenceS2ListView()
            End If
        Else
            MessageBox.Show("Please select an SVI2 Frame to delete")
        End If
    End Sub

    ''' <summary>
    ''' Empties the list after confirmation; with no frames it asks nothing.
    ''' </summary>
    Private Sub btnS2DeleteAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnS2DeleteAll.Click
        Dim i As Integer
        If NoS2Frame > 0 Then
            If MessageBox.Show("Do you want to delete all items?", "Confirm", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                For i = 1 To NoS2Frame
                    lvwLanletraSvi2.Items(0).Remove()
                Next
                NoS2Frame = 0
            End If
        End If
    End Sub

    ''' <summary>
    ''' Moves the selected row one place up by removing and reinserting the same item, so index 3
    ''' goes to 2. Add, Edit, Delete and Delete All stay disabled until Move Done, because row
    ''' numbers and stripes are stale until SequenceS2ListView runs.
    ''' </summary>
    Private Sub btnS2MoveUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnS2MoveUp.Click
        Dim myLvwItem As New ListViewItem
        Dim index As Integer

        If lvwLanletraSvi2.SelectedItems.Count > 0 Then
            index = lvwLanletraSvi2.SelectedIndices(0)
            ' The top row cannot move up, and a single row never moves.
            If index > 0 And NoS2Frame > 1 Then
                btnS2Add.Enabled = False
                btnS2Edit.Enabled = False
                btnS2Delete.Enabled = False
                btnS2DeleteAll.Enabled = False
                myLvwItem = lvwLanletraSvi2.SelectedItems(0)
                lvwLanletraSvi2.SelectedItems(0).Remove()
                lvwLanletraSvi2.Items.Insert(index - 1, myLvwItem)
            End If
        Else
            MessageBox.Show("Please select an SVI2 Frame to move")
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the up move; the last row, index NoS2Frame - 1, cannot move down.
    ''' </summary>
    Private Sub btnS2MoveDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnS2MoveDown.Click
        Dim myLvwItem As New ListViewItem
        Dim index As Integer

        If lvwLanletraSvi2.SelectedItems.Count > 0 Then
            index = lvwLanletraSvi2.SelectedIndices(0)
            If index < NoS2Frame - 1 And NoS2Frame > 1 Then
                btnS2Add.Enabled = False
                btnS2Edit.Enabled = False
                btnS2Delete.Enabled = False
                btnS2DeleteAll.Enabled = False
                myLvwItem = lvwLanletraSvi2.SelectedItems(0)
                lvwLanletraSvi2.SelectedItems(0).Remove()
                lvwLanletraSvi2.Items.Insert(index + 1, myLvwItem)
            End If
        Else
            MessageBox.Show("Please select an SVI2 Frame to move")
        End If
    End Sub

    ''' <summary>
    ''' Ends a run of moves: renumbers the rows in their new order, which is also the send order,
    ''' and re-enables the editing buttons.
    ''' </summary>
    Private Sub btnS2MoveDone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnS2MoveDone.Click
        SequenceS2ListView()
        btnS2Add.Enabled = True
        btnS2Edit.Enabled = True
        btnS2Delete.Enabled = True
        btnS2DeleteAll.Enabled = True
    End Sub

    ''' <summary>
    ''' Replaces the sequence with a CSV file the user picks. Each line holds 14 comma-separated
    ''' columns in list order, as btnS2Save_Click writes them.
    ''' </summary>
    Private Sub btnS2Load_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnS2Load.Click
        Dim inputLine As String
        Dim i, j As Integer
        Dim newItem As ListViewItem
        Dim newSubItem As ListViewItem.ListViewSubItem

        Dim OpenFileDialog1 As New OpenFileDialog
        With OpenFileDialog1
            .DefaultExt = "csv"
            .Filter = "csv Files (*.csv)|*.csv|All files (*.*)|*.*"
            .FilterIndex = 1
            .Title = "Open File"
        End With

        If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            Try

                ' The old rows are cleared before the file is opened, so a failed open still
                ' leaves the list empty.
                If NoS2Frame > 0 Then
                    For i = 1 To NoS2Frame
                        lvwLanletraSvi2.Items(0).Remove()
                    Next
                    NoS2Frame = 0
                End If

                Using myStreamReader As New System.IO.StreamReader(OpenFileDialog1.FileName)
                inputLine = myStreamReader.ReadLine()
                NoS2Frame = 0
                Do While inputLine <> ""
                    NoS2Frame = NoS2Frame + 1
                    newItem = lvwLanletraSvi2.Items.Add(inputLine.Substring(0, inputLine.IndexOf(",")))
                    For j = 1 To 12
                        inputLine = inputLine.Substring(inputLine.IndexOf(",") + 1)
                        newSubItem = newItem.SubItems.Add(inputLine.Substring(0, inputLine.IndexOf(",")))
                    Next
                    newSubItem = newItem.SubItems.Add(inputLine.Substring(inputLine.IndexOf(",") + 1))
                    inputLine = myStreamReader.ReadLine()
                Loop
                myStreamReader.Close()
                End Using

                SequenceS2ListView()
            Catch ex As Exception
                MessageBox.Show(ex.ToString)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Writes each row as one CSV line of 14 columns, the format btnS2Load_Click reads back.
    ''' </summary>
    Private Sub btnS2Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnS2Save.Click
        Dim tmp As String
        Dim i As Integer
        Dim itm As ListViewItem
        Dim SaveFileDialog1 As New SaveFileDialog
        With SaveFileDialog1
            .DefaultExt = "csv"
            .Filter = "csv files (*.csv)|*.csv|All files (*.*)|*.*"
            .FilterIndex = 1
            .OverwritePrompt = True
            .Title = "SaveAs File"
        End With

        If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then

            Try
                Dim myStreamWriter As New System.IO.StreamWriter(SaveFileDialog1.FileName)
                For Each itm In lvwLanletraSvi2.Items
                    tmp = itm.Text & ","
                    For i = 1 To 12
                        tmp = tmp & itm.SubItems(i).Text & ","
                    Next
                    ' After the loop i is 13, so this writes the last column with no comma after
                    ' it.
                    tmp = tmp & itm.SubItems(i).Text
                    myStreamWriter.WriteLine(tmp)
                Next
                myStreamWriter.Close()
            Catch ex As Exception
                MessageBox.Show(ex.ToString)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Toggles between sending the sequence and stopping a hardware loop. Stop writes the non-loop
    ''' SVI2 mode to register 15. Run sends all frames, and the button turns into Stop only when the
    ''' hardware loop box is checked, since only then does SendLanletraFrame set the loop bit.
    ''' </summary>
    Private Sub btnS2Run_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnS2Run.Click
        Dim intRet As Integer
        If (UsbDeviceType = "svidbl1") And (UsbOk = True) Then
            If btnS2Run.Text = "Stop" Then
                If radLanletra20m.Checked = True Then
                    intRet = WriteFpgaReg(15, 0)
                Else
                    intRet = WriteFpgaReg(15, 8)
                End If
                btnS2Run.Text = "Run"
                btnS2Run.BackColor = System.Drawing.Color.Gainsboro
                tssMessage.BackColor = System.Drawing.Color.White
                tssMessage.Text = "Ready"
            Else
                tssMessage.BackColor = System.Drawing.Color.Orange
                tssMessage.Text = "Sending Commands..."
                If chkS2HwLoop.Checked Then
                    btnS2Run.BackColor = System.Drawing.Color.Tomato
                    btnS2Run.Text = "Stop"
                End If
                SendLanletraFrame()
                System.Threading.Thread.Sleep(5)

                '--------Get DVID Timer
                Dim RegValue As Single
                ' Registers 12 and 13 give the low and high bytes of a count read back after
                ' sending, shown as the DVID time.
                ReadFpgaReg(12)
                Dim tmpL As Byte = FpgaRxData(0)
                System.Threading.Thread.Sleep(5)
                ReadFpgaReg(13)
                Dim tmpH As Byte = FpgaRxData(0)
                System.Threading.Thread.Sleep(5)
                Const ClockPeriod = 10
                ' The time in ns is the 16-bit count times 10 minus 160. Low 100 and high 1 give
                ' 356 * 10 - 160 = 3400 ns, shown as 3.40 μs; low 50 and high 0 give 340.0 ns.
                RegValue = (tmpL + tmpH * 256) * ClockPeriod - 160
                If RegValue > 999 Then
                    RegValue = RegValue / 1000
                    lblS2DvidTime.Text = Format(RegValue, "###0.00") & " μs"
                Else
                    lblS2DvidTime.Text = Format(RegValue, "##0.0") & " ns"
                End If

                tssMessage.BackColor = System.Drawing.Color.White
                tssMessage.Text = "Ready"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds every list row into FpgaTxFrame slots 0 to NoS2Frame - 1 in list order and writes
    ''' them in one call. It then sets register 14 to the last slot index and register 15 to the
    ''' SVI2 mode with the loop bit from chkS2HwLoop, and sets Load last.
    ''' </summary>
    Private Sub SendLanletraFrame()
        Dim i As Integer

        For i = 0 To NoS2Frame - 1
            MakeLanletraFrame(i)
        Next
        WriteFpgaFrame(NoS2Frame)
        System.Threading.Thread.Sleep(5)
        WriteFpgaReg(14, NoS2Frame - 1)
        System.Threading.Thread.Sleep(5)
        ' Register 15 is 1 or 9 with the hardware loop and 0 or 8 without; the added 8 marks the
        ' rate chosen when radLanletra20m is not checked.
        If chkS2HwLoop.Checked Then
            If radLanletra20m.Checked = True Then
                WriteFpgaReg(15, 1)
                System.Threading.Thread.Sleep(5)
            Else
                WriteFpgaReg(15, 9)
                System.Threading.Thread.Sleep(5)
            End If
        Else
            If radLanletra20m.Checked = True Then
                WriteFpgaReg(15, 0)
                System.Threading.Thread.Sleep(5)
            Else
                WriteFpgaReg(15, 8)
                System.Threading.Thread.Sleep(5)
            End If
        End If
        WriteFpgaReg(10, 1) 'Set Load=1
        System.Threading.Thread.Sleep(5)

    End Sub

    ''' <summary>
    ''' Packs row frameNo into slot frameNo of FpgaTxFrame. Bytes 2, 1 and 0 hold the SVI2 frame
    ''' bits, bytes 5 to 3 the 24-bit delay, and byte 6 the trigger and TSS flags. Column indexes
    ''' follow the order in which AddItemToS2ListView writes them.
    ''' </summary>
    Private Sub MakeLanletraFrame(ByVal frameNo As Integer)
        Dim myLvwItem As ListViewItem
        Dim SOF, TFN, VDD, VDDNB, VID, VID8, PSI0L, PSI1L, LLSlope, OffSet, TriggerEdge, TriggerOn, Tss As String
        Dim Delay As Integer


        myLvwItem = lvwLanletraSvi2.Items(frameNo)
        SOF = myLvwItem.SubItems(1).Text
        TFN = myLvwItem.SubItems(2).Text
        VDD = myLvwItem.SubItems(3).Text
        VDDNB = myLvwItem.SubItems(4).Text
        ' The VID column is hex; its 8-bit string gives seven characters for byte 1 and one for
        ' byte 0, as in btnLanletraSVI2_Click.
        VID = Int2Bin("&H" & myLvwItem.SubItems(5).Text, 8).Substring(0, 7)
        VID8 = Int2Bin("&H" & myLvwItem.SubItems(5).Text, 8).Substring(7, 1)
        ' The PSI columns store "1" for a checked box and the frame carries the inverse, so "1"
        ' sends 0.
        PSI0L = (1 - CInt(myLvwItem.SubItems(6).Text)).ToString
        PSI1L = (1 - CInt(myLvwItem.SubItems(7).Text)).ToString
        LLSlope = Int2Bin(CInt(myLvwItem.SubItems(8).Text), 3)
        OffSet = Int2Bin(CInt(myLvwItem.SubItems(9).Text), 2)

        ' Each byte string must total eight characters: SOF needs five binary characters, TFN, VDD
        ' and VDDNB one each, slope three and offset two. Slope 3 and offset 2 give "011" and
        ' "10".
        FpgaTxFrame(frameNo, 2) = Bin2Int(SOF & VDD & VDDNB & "0", False)
        FpgaTxFrame(frameNo, 1) = Bin2Int(PSI0L & VID, False)
        FpgaTxFrame(frameNo, 0) = Bin2Int(VID8 & PSI1L & TFN & LLSlope & OffSet, False)


        Delay = CInt(myLvwItem.SubItems(12).Text)

        ' The delay is split into three bytes, high first. 70000 gives 1 in byte 5, which leaves
        ' 4464; that splits into 17 in byte 4 and 112 in byte 3.
        FpgaTxFrame(frameNo, 5) = Delay \ &H10000
        Delay = Delay Mod &H10000
        FpgaTxFrame(frameNo, 4) = Delay \ &H100
        FpgaTxFrame(frameNo, 3) = Delay Mod &H100

        ' Only the exact texts External, Rising and On set their bits; any other text gives 0.
        If myLvwItem.SubItems(10).Text = "External" Then
            TriggerOn = "1"
        Else
            TriggerOn = "0"
        End If
        If myLvwItem.SubItems(11).Text = "Rising" Then
            TriggerEdge = "1"
        Else
            TriggerEdge = "0"
        End If
        If myLvwItem.SubItems(13).Text = "On" Then
            Tss = "1"
        Else
            Tss = "0"
        End If
        ' Byte 6 carries TSS, trigger source and edge in its three lowest bits, and bytes 7 and 8
        ' are written as 0 for every frame.
        FpgaTxFrame(frameNo, 8) = 0
        FpgaTxFrame(frameNo, 7) = 0
        FpgaTxFrame(frameNo, 6) = Bin2Int("00000" & Tss & TriggerOn & TriggerEdge, False)


    End Sub

    ''' <summary>
    ''' Shows the delay as count * 10 + 30 ns. A count of 10 gives 130 ns, 1000 gives 10030 ns shown
    ''' as 10.03 us, and 100000 gives 1.00 ms.
    ''' </summary>
    Private Sub nudS2Delay_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudS2Delay.ValueChanged
        Dim dTime As Single = nudS2Delay.Value * 10 + 30
        If dTime >= 1000000 Then
            dTime = dTime / 1000000
            lblS2Delay.Text = Format(dTime, "##0.00") & " ms"
        ElseIf dTime >= 1000 Then
            dTime = dTime / 1000
            lblS2Delay.Text = Format(dTime, "##0.00") & " us"
        Else
            lblS2Delay.Text = Format(dTime, "##0.00") & " ns"
        End If
    End Sub

    ''' <summary>
    ''' Loads the selected row into the frame editor controls, in the column order of
    ''' AddItemToS2ListView. Changing the TFN, VDD or VDDNB box also runs chkS2Vdd_CheckedChanged,
    ''' and TFN gates SVT polling in Timer1_Tick.
    ''' </summary>
    Private Sub lvwLanletraSvi2_click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvwLanletraSvi2.Click
        If lvwLanletraSvi2.SelectedItems.Count > 0 Then
            Dim myLvwItem As ListViewItem
            Dim EnableText As String
            myLvwItem = lvwLanletraSvi2.SelectedItems(0)
            lblS2No.Text = myLvwItem.Text
            txtS2SOF.Text = myLvwItem.SubItems(1).Text
            chkS2Tfn.Checked = Str2Bln(myLvwItem.SubItems(2).Text)
            chkS2Vdd.Checked = Str2Bln(myLvwItem.SubItems(3).Text)
            chkS2Vddnb.Checked = Str2Bln(myLvwItem.SubItems(4).Text)
            If chkS2Tfn.Checked Then
                lblSvtDisabled.Enabled = False
                lblSvtVOnly.Enabled = False
                lblSvtVandI.Enabled = False
                lblSvtReserved.Enabled = False
                ' With TFN set, the VDD and VDDNB column texts enable one SVT label: "10"
                ' disabled, "00" voltage only, "01" voltage and current, "11" reserved.
                EnableText = myLvwItem.SubItems(3).Text & myLvwItem.SubItems(4).Text
                Select Case EnableText
                    Case "10"
                        lblSvtDisabled.Enabled = True
                    Case "00"
                        lblSvtVOnly.Enabled = True
                    Case "01"
                        lblSvtVandI.Enabled = True
                    Case "11"
                        lblSvtReserved.Enabled = True
                End Select
            Else
                lblSvtDisabled.Enabled = False
                lblSvtVOnly.Enabled = False
                lblSvtVandI.Enabled = False
                lblSvtReserved.Enabled = False
            End If
            ' The VID column is hex text, so "F8" sets 248 through the "&H" prefix.
            SetValue(nudS2Vid, CInt("&H" & myLvwItem.SubItems(5).Text))
            chkS2Psi0.Checked = Str2Bln(myLvwItem.SubItems(6).Text)
            chkS2Psi1.Checked = Str2Bln(myLvwItem.SubItems(7).Text)
            SetValue(nudS2LLSlope, Integer.Parse(myLvwItem.SubItems(8).Text))
            SetValue(nudS2Offset, Integer.Parse(myLvwItem.SubItems(9).Text))
            lblS2TriggerOn.Text = myLvwItem.SubItems(10).Text
            lblS2TriggerEdge.Text = myLvwItem.SubItems(11).Text
            SetValue(nudS2Delay, Integer.Parse(myLvwItem.SubItems(12).Text))
            lblS2TssTimer.Text = myLvwItem.SubItems(13).Text
        End If
    End Sub
    ''' <summary>
    ''' Loads the row as a single click does, then enters edit mode. The list is disabled while
    ''' editing, so the button still reads Edit here.
    ''' </summary>
    Private Sub lvwLanletraSvi2_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvwLanletraSvi2.DoubleClick
        If lvwLanletraSvi2.SelectedItems.Count > 0 Then
            Dim myLvwItem As ListViewItem
            Dim EnableText As String
            myLvwItem = lvwLanletraSvi2.SelectedItems(0)
            lblS2No.Text = myLvwItem.Text
            txtS2SOF.Text = myLvwItem.SubItems(1).Text
            chkS2Tfn.Checked = Str2Bln(myLvwItem.SubItems(2).Text)
            chkS2Vdd.Checked = Str2Bln(myLvwItem.SubItems(3).Text)
            chkS2Vddnb.Checked = Str2Bln(myLvwItem.SubItems(4).Text)
            lblSvtDisabled.Enabled = False
            lblSvtVOnly.Enabled = False
            lblSvtVandI.Enabled = False
            lblSvtReserved.Enabled = False
            If chkS2Tfn.Checked Then
                lblSvtDisabled.Enabled = False
                lblSvtVOnly.Enabled = False
                lblSvtVandI.Enabled = False
                lblSvtReserved.Enabled = False
                EnableText = myLvwItem.SubItems(3).Text & myLvwItem.SubItems(4).Text
                Select Case EnableText
                    Case "10"
                        lblSvtDisabled.Enabled = True
                    Case "00"
                        lblSvtVOnly.Enabled = True
                    Case "01"
                        lblSvtVandI.Enabled = True
                    Case "11"
                        lblSvtReserved.Enabled = True
                End Select
            Else
                lblSvtDisabled.Enabled = False
                lblSvtVOnly.Enabled = False
                lblSvtVandI.Enabled = False
                lblSvtReserved.Enabled = False
            End If
            SetValue(nudS2Vid, CInt("&H" & myLvwItem.SubItems(5).Text))
            chkS2Psi0.Checked = Str2Bln(myLvwItem.SubItems(6).Text)
            chkS2Psi1.Checked = Str2Bln(myLvwItem.SubItems(7).Text)
            SetValue(nudS2LLSlope, Integer.Parse(myLvwItem.SubItems(8).Text))
            SetValue(nudS2Offset, Integer.Parse(myLvwItem.SubItems(9).Text))
            lblS2TriggerOn.Text = myLvwItem.SubItems(10).Text
            lblS2TriggerEdge.Text = myLvwItem.SubItems(11).Text
            SetValue(nudS2Delay, Integer.Parse(myLvwItem.SubItems(12).Text))
            lblS2TssTimer.Text = myLvwItem.SubItems(13).Text
            ' PerformClick runs btnS2Edit_Click, which finds this row selected and opens the panel
            ' in overwrite mode.
            btnS2Edit.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Shared by the three boxes so the SVT label follows any change, whether made by the user or
    ''' by loading a row.
    ''' </summary>
    Private Sub chkS2Vdd_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkS2Tfn.CheckedChanged, chkS2Vdd.CheckedChanged, chkS2Vddnb.CheckedChanged
        If chkS2Tfn.Checked Then
            lblSvtDisabled.Enabled = False
            lblSvtVOnly.Enabled = False
            lblSvtVandI.Enabled = False
            lblSvtReserved.Enabled = False
            Dim ChkStatus As String = Bln2Str(chkS2Vdd.Checked) & Bln2Str(chkS2Vddnb.Checked)
            Select Case ChkStatus
                Case "10"
                    lblSvtDisabled.Enabled = True
                Case "00"
                    lblSvtVOnly.Enabled = True
                Case "01"
                    lblSvtVandI.Enabled = True
                Case "11"
                    lblSvtReserved.Enabled = True
            End Select

        Else
            lblSvtDisabled.Enabled = False
            lblSvtVOnly.Enabled = False
            lblSvtVandI.Enabled = False
            lblSvtReserved.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Same scale as txtS2QkVid: 6.25 mV per step down from 248, and 248 or more shows Off.
    ''' </summary>
    Private Sub nudS2Vid_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudS2Vid.ValueChanged
        If nudS2Vid.Value > 247 Then
            lblS2Vid.Text = "Off"
        Else
            lblS2Vid.Text = Format((248 - nudS2Vid.Value) * 0.00625, "0.000") & " V"
        End If
    End Sub

    ''' <summary>
    ''' Toggles the trigger source. Only External uses the edge and only Delay uses the delay count,
    ''' so the other control is disabled. Any text other than Delay switches to Delay.
    ''' </summary>
    Private Sub lblStTriggerOn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblS2TriggerOn.Click
        If lblS2TriggerOn.Text = "Delay" Then
            lblS2TriggerOn.Text = "External"
            lblS2TriggerEdge.Enabled = True
            nudS2Delay.Enabled = False
        Else
            lblS2TriggerOn.Text = "Delay"
            lblS2TriggerEdge.Enabled = False
            nudS2Delay.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Flips between Rising and Falling; MakeLanletraFrame sets the edge bit only for Rising.
    ''' </summary>
    Private Sub lblStTriggerEdge_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblS2TriggerEdge.Click
        If lblS2TriggerEdge.Text = "Rising" Then
            lblS2TriggerEdge.Text = "Falling"
        Else
            lblS2TriggerEdge.Text = "Rising"
        End If
    End Sub

    ''' <summary>
    ''' Toggles TSS; only "On" sets its bit in byte 6.
    ''' </summary>
    Private Sub lblS2TssTimer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblS2TssTimer.Click
        If lblS2TssTimer.Text = "Off" Then
            lblS2TssTimer.Text = "On"
        Else
            lblS2TssTimer.Text = "Off"
        End If
    End Sub

    ''' <summary>
    ''' True when the panel was opened by Add and False when it was opened by Edit; read by the Save
    ''' branch of btnS2Add_Click.
    ''' </summary>
    Private blnS2LvwAdd As Boolean = False
    ''' <summary>
    ''' Appends the panel values as a new row, numbered by the incremented NoS2Frame so that the
    ''' last row number equals the count.
    ''' </summary>
    Private Sub AddItemToS2ListView()
        Dim newItem As ListViewItem
        Dim i As Integer

        NoS2Frame = NoS2Frame + 1
        newItem = lvwLanletraSvi2.Items.Add(NoS2Frame.ToString)
        newItem.SubItems.Add(txtS2SOF.Text)
        newItem.SubItems.Add(Bln2Str(chkS2Tfn.Checked))
        newItem.SubItems.Add(Bln2Str(chkS2Vdd.Checked))
        newItem.SubItems.Add(Bln2Str(chkS2Vddnb.Checked))
        ' VID is stored as two-digit hex: 5 becomes "05".
        newItem.SubItems.Add(Hex(nudS2Vid.Value).PadLeft(2, "0"))
        newItem.SubItems.Add(Bln2Str(chkS2Psi0.Checked))
        newItem.SubItems.Add(Bln2Str(chkS2Psi1.Checked))
        newItem.SubItems.Add(nudS2LLSlope.Value.ToString)
        newItem.SubItems.Add(nudS2Offset.Value.ToString)
        newItem.SubItems.Add(lblS2TriggerOn.Text)
        newItem.SubItems.Add(lblS2TriggerEdge.Text)
        newItem.SubItems.Add(nudS2Delay.Value.ToString)
        newItem.SubItems.Add(lblS2TssTimer.Text)
        ' Sub-item colours only take effect with UseItemStyleForSubItems off.
        newItem.UseItemStyleForSubItems = False


        ' The unused column is hidden with a transparent fore colour: the edge on Delay rows, the
        ' delay count on External rows.
        If newItem.SubItems(10).Text = "Delay" Then
            newItem.SubItems(11).ForeColor = Color.Transparent
            newItem.SubItems(12).ForeColor = Color.Black
        Else
            newItem.SubItems(11).ForeColor = Color.Black
            newItem.SubItems(12).ForeColor = Color.Transparent
        End If

        ' Odd rows are white and even rows pale green, matching SequenceS2ListView.
        For i = 0 To 13
            If NoS2Frame Mod 2 = 1 Then
                newItem.SubItems(i).BackColor = Color.White
            Else
                newItem.SubItems(i).BackColor = Color.PaleGreen
            End If
        Next

    End Sub

    ''' <summary>
    ''' Overwrites the selected row with the panel values, keeping the number that lblS2No received
    ''' when the row was loaded.
    ''' </summary>
    Private Sub EditItemS2ListView()
        Dim myLvwItem As ListViewItem
        Dim i As Integer

        If lvwLanletraSvi2.SelectedItems.Count > 0 Then
            myLvwItem = lvwLanletraSvi2.SelectedItems(0)
            myLvwItem.Text = lblS2No.Text
            myLvwItem.SubItems(1).Text = txtS2SOF.Text
            myLvwItem.SubItems(2).Text = Bln2Str(chkS2Tfn.Checked)
            myLvwItem.SubItems(3).Text = Bln2Str(chkS2Vdd.Checked)
            myLvwItem.SubItems(4).Text = Bln2Str(chkS2Vddnb.Checked)
            myLvwItem.SubItems(5).Text = Hex(nudS2Vid.Value).PadLeft(2, "0")
            myLvwItem.SubItems(6).Text = Bln2Str(chkS2Psi0.Checked)
            myLvwItem.SubItems(7).Text = Bln2Str(chkS2Psi1.Checked)
            myLvwItem.SubItems(8).Text = nudS2LLSlope.Value.ToString
            myLvwItem.SubItems(9).Text = nudS2Offset.Value.ToString
            myLvwItem.SubItems(10).Text = lblS2TriggerOn.Text
            myLvwItem.SubItems(11).Text = lblS2TriggerEdge.Text
            myLvwItem.SubItems(12).Text = nudS2Delay.Value.ToString
            myLvwItem.SubItems(13).Text = lblS2TssTimer.Text
            myLvwItem.UseItemStyleForSubItems = False


            If myLvwItem.SubItems(10).Text = "Delay" Then
                myLvwItem.SubItems(11).ForeColor = Color.Transparent
                myLvwItem.SubItems(12).ForeColor = Color.Black
            Else
                myLvwItem.SubItems(11).ForeColor = Color.Black
                myLvwItem.SubItems(12).ForeColor = Color.Transparent
            End If

            For i = 0 To 13
                ' Stripe parity comes from that number, so the label must hold an integer for
                ' Parse.
                If Int32.Parse(lblS2No.Text) Mod 2 = 1 Then
                    myLvwItem.SubItems(i).BackColor = Color.White
                Else
                    myLvwItem.SubItems(i).BackColor = Color.PaleGreen
                End If
            Next

        End If
    End Sub

    Private Sub SequenceS2ListView()
        Dim i As Integer
        Dim j As Integer
        Dim myLvwItem As ListViewItem

        If NoS2Frame > 0 Then
            ' Renumbers rows 1 to NoS2Frame in their list order, which is the order SendLanletraFrame
            ' transmits them.
            For i = 1 To NoS2Frame
                myLvwItem = lvwLanletraSvi2.Items(i - 1)
                myLvwItem.Text = i.ToString
                ' Reapplies the hidden column and stripe colours, which need
                ' UseItemStyleForSubItems off, so moved and deleted rows match their new numbers.
                myLvwItem.UseItemStyleForSubItems = False

                If myLvwItem.SubItems(10).Text = "Delay" Then
                    myLvwItem.SubItems(11).ForeColor = Color.Transparent
                    myLvwItem.SubItems(12).ForeColor = Color.Black
                Else
                    myLvwItem.SubItems(11).ForeColor = Color.Black
                    myLvwItem.SubItems(12).ForeColor = Color.Transparent
                End If

                For j = 0 To 13
                    If i Mod 2 = 0 Then
                        myLvwItem.SubItems(j).BackColor = Color.PaleGreen
                    Else
                        myLvwItem.SubItems(j).BackColor = Color.White
                    End If
                Next
            Next
        End If
    End Sub

    ''' <summary>
    ''' Labels the 3-bit slope value 0 to 7: 0 disables, 3 is 0%, and each step is 20%.
    ''' MakeLanletraFrame sends the raw value, not the label.
    ''' </summary>
    Private Sub nudS2LLSlope_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudS2LLSlope.ValueChanged
        Select Case nudS2LLSlope.Value
            Case 0
                lblS2LLSlope.Text = "Disable"
            Case 1
                lblS2LLSlope.Text = "-40%"
            Case 2
                lblS2LLSlope.Text = "-20%"
            Case 3
                lblS2LLSlope.Text = "0%"
            Case 4
                lblS2LLSlope.Text = "+20%"
            Case 5
                lblS2LLSlope.Text = "+40%"
            Case 6
                lblS2LLSlope.Text = "+60%"
            Case 7
                lblS2LLSlope.Text = "+80%"
        End Select
    End Sub

    ''' <summary>
    ''' Labels the 2-bit offset value: 0 disables, 2 is 0 mV, and each step is 25 mV.
    ''' </summary>
    Private Sub nudS2Offset_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudS2Offset.ValueChanged
        Select Case nudS2Offset.Value
            Case 0
                lblS2Offset.Text = "Disable"
            Case 1
                lblS2Offset.Text = "-25 mV"
            Case 2
                lblS2Offset.Text = "0 mV"
            Case 3
                lblS2Offset.Text = "+25 mV"
        End Select
    End Sub

End Class
