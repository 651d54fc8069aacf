' Keeps a list view of SVID frames and turns each row into a 9-byte buffer whose columns hold the
' frame fields, trigger settings and delay. Rows are added, edited and renumbered from the editor
' controls, and clicking a row loads it back into them. A semi-random test fills the list with
' pairs of fixed-form commands, runs them through the run button and writes every resulting row to
' a CSV on the desktop. NoSvidFrame is shared by every routine as the row count and next frame
' number, and nudStLpFrame's maximum is kept equal to it. An orange tssMessage background serves
' as the busy flag: the TA-delay handler sets it, and the test loop waits for it to clear.
Imports System.IO
Imports BelbeTia.UtilityModule

Partial Public Class SvidMFEmulator
    Inherits System.Windows.Forms.Form

#Region "SVID Tool"
    ''' <summary>
    ''' FrameNo is 1-based and picks row FrameNo-1. The result has nine bytes (indices 0 to 8).
    ''' Bytes 2, 1 and 0 pack the frame bits with byte 2 most significant. Bytes 5, 4 and 3 hold the
    ''' delay plus one, most significant first. Byte 6 holds the counter, type and edge bits, byte 7
    ''' the DVID bits, and byte 8 column 1 plus one.
    ''' </summary>
    Private Function MakeSvidFrameBuffer(ByVal FrameNo As Integer) As Byte()
        'create empty Frame
        Dim EmptyFrame(8) As Byte
        Dim Parity As String


        ' Column 2, which the editor shows in nudStStart, supplies the 3-bit field the code calls
        ' the preamble. Address and command are parsed as hex.
        Dim lvwSvidToolItem As ListViewItem = lvwSvidTool.Items(FrameNo - 1)

        'create a frame
        Dim sPreamble As String = Int2Bin(CInt(lvwSvidToolItem.SubItems(2).Text), 3)
        Dim sAddress As String = Int2Bin(CInt("&H" & lvwSvidToolItem.SubItems(3).Text), 4)
        Dim sCommand As String = Int2Bin(CInt("&H" & lvwSvidToolItem.SubItems(4).Text), 5)

        ' The data text is padded to two hex digits, and the code below takes two 4-character
        ' slices of its binary form, so it must produce at least eight characters.
        Dim DataBuff As String = Hex2Bin(lvwSvidToolItem.SubItems(5).Text.PadLeft(2, "0"c), -1)
        ' Parity covers address, command and data only, not preamble or end. It is "1" when the
        ' count of ones is odd.
        Parity = CalcParity(sAddress & sCommand & DataBuff)

        ' "O" inverts the computed parity, and any other marker, such as the "E" that
        ' AddSVIDCommand writes, keeps it.
        If lvwSvidToolItem.SubItems(6).Text = "O" Then
            If Parity = "1" Then
                Parity = "0"
            Else
                Parity = "1"
            End If


        End If

        Dim sEndFrame As String = Int2Bin(CInt(lvwSvidToolItem.SubItems(7).Text), 3)

        ' The 3+4+5+8+1+3 = 24 bits are split into three 8-bit groups. The command's top bit ends
        ' byte 2, and the data byte straddles bytes 1 and 0.
        EmptyFrame(2) = Bin2Int(sPreamble & sAddress & sCommand.Substring(0, 1), False)
        EmptyFrame(1) = Bin2Int(sCommand.Substring(1, 4) & DataBuff.Substring(0, 4), False)
        EmptyFrame(0) = Bin2Int(DataBuff.Substring(4, 4) & Parity & sEndFrame, False)

        ' For delay 99999, vclk is 100000, so byte 5 = 1 and the remainder is 34464. That gives
        ' byte 4 = 134 and byte 3 = 160. A delay whose value plus one reaches 16777216 makes byte
        ' 5 larger than a Byte holds.
        Dim vclk As Integer = CInt(lvwSvidToolItem.SubItems(11).Text) + 1
        EmptyFrame(5) = vclk \ 65536
        vclk = vclk Mod 65536
        EmptyFrame(4) = vclk \ 256
        EmptyFrame(3) = vclk Mod 256

        ' Column 8 (Send on VCLK #) is a 6-bit field, so values run from 0 to 63. AddSVIDCommand's
        ' 39 fits.
        Dim do_counter As String = Int2Bin(CInt(lvwSvidToolItem.SubItems(8).Text), 6)
        Dim dvid As String
        ' Both dvid and do_type read column 9. A "Delay" row gives dvid "1" and do_type "0".
        If lvwSvidToolItem.SubItems(9).Text = "External" Then
            dvid = "0"
        Else
            dvid = "1" 'Internal is... only wondering when we will run into a situation it isnt external?
        End If

        Dim do_type As String
        If lvwSvidToolItem.SubItems(9).Text = "Delay" Then
            do_type = "0"
        Else
            do_type = "1"
        End If

        Dim trig_edge As String
        ' Any edge text other than "Rising", including the empty text AddSVIDCommand writes, gives
        ' "0".
        If lvwSvidToolItem.SubItems(10).Text = "Rising" Then
            trig_edge = "1"
        Else
            trig_edge = "0"
        End If

        Dim dvid_counter As String
        If lvwSvidToolItem.SubItems(12).Text = "On" Then
            dvid_counter = "1"
        Else
            dvid_counter = "0"
        End If

        ' Column 1 (nudStPreamble) is stored plus one, so it must stay at 254 or below to fit a
        ' byte.
        EmptyFrame(8) = CByte(lvwSvidToolItem.SubItems(1).Text) + 1
        EmptyFrame(7) = Bin2Int("000000" & dvid_counter & dvid, False)
        EmptyFrame(6) = Bin2Int(do_counter & do_type & trig_edge, False)

        Return EmptyFrame
    End Function
    ''' <summary>
    ''' Copies the selected row's 13 leading columns back into the editor controls. Address and
    ''' command columns are hex text, and the rest are decimal or literal label text.
    ''' </summary>
    Private Sub lvwSvidTool_click(ByVal sender As Object, ByVal e As EventArgs) Handles lvwSvidTool.Click
        If lvwSvidTool.SelectedItems.Count > 0 Then
            Dim lvtItem As ListViewItem = lvwSvidTool.SelectedItems(0)

            lblStNo.Text = lvtItem.Text
            SetValue(nudStPreamble, CInt(lvtItem.SubItems(1).Text))
            SetValue(nudStStart, Integer.Parse(lvtItem.SubItems(2).Text))
            SetValue(nudStAddress, CInt("&H" & lvtItem.SubItems(3).Text))
            SetValue(nudStCommand, CInt("&H" & lvtItem.SubItems(4).Text))
            txtStData.Text = lvtItem.SubItems(5).Text
            lblStParity.Text = lvtItem.SubItems(6).Text
            SetValue(nudStEnd, Integer.Parse(lvtItem.SubItems(7).Text))
            SetValue(nudStStopVclk, Integer.Parse(lvtItem.SubItems(8).Text))
            lblStTriggerOn.Text = lvtItem.SubItems(9).Text
            lblStTriggerEdge.Text = lvtItem.SubItems(10).Text
            SetValue(nudStDelay, Integer.Parse(lvtItem.SubItems(11).Text))
            lblStDvidCounter.Text = lvtItem.SubItems(12).Text

        End If

    End Sub
    ''' <summary>
    ''' Loads the row exactly as a single click does, then presses the edit button so the loaded
    ''' values are applied through its handler.
    ''' </summary>
    Private Sub lvwSvidTool_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles lvwSvidTool.DoubleClick
        If lvwSvidTool.SelectedItems.Count > 0 Then
            Dim lvtItem As ListViewItem = lvwSvidTool.SelectedItems(0)

            lblStNo.Text = lvtItem.Text
            SetValue(nudStPreamble, CInt(lvtItem.SubItems(1).Text))
            SetValue(nudStStart, Integer.Parse(lvtItem.SubItems(2).Text))
            SetValue(nudStAddress, CInt("&H" & lvtItem.SubItems(3).Text))
            SetValue(nudStCommand, CInt("&H" & lvtItem.SubItems(4).Text))
            txtStData.Text = lvtItem.SubItems(5).Text
            lblStParity.Text = lvtItem.SubItems(6).Text
            SetValue(nudStEnd, Integer.Parse(lvtItem.SubItems(7).Text))
            SetValue(nudStStopVclk, Integer.Parse(lvtItem.SubItems(8).Text))
            lblStTriggerOn.Text = lvtItem.SubItems(9).Text
            lblStTriggerEdge.Text = lvtItem.SubItems(10).Text
            SetValue(nudStDelay, Integer.Parse(lvtItem.SubItems(11).Text))
            lblStDvidCounter.Text = lvtItem.SubItems(12).Text


            btnStEdit.PerformClick()
        End If
    End Sub
    ''' <summary>
    ''' Appends a new row numbered from the incremented NoSvidFrame, with 16 columns in all: the
    ''' number plus 15 sub-items. Address is written as unpadded hex, while command and data are
    ''' padded to two characters.
    ''' </summary>
    Private Sub AddItemToListView()
        NoSvidFrame += 1

        Dim lvItem As ListViewItem = lvwSvidTool.Items.Add(NoSvidFrame.ToString)
        lvItem.UseItemStyleForSubItems = False
        lvItem.SubItems.Add(nudStPreamble.Value.ToString)
        lvItem.SubItems.Add(nudStStart.Value.ToString)
        lvItem.SubItems.Add(Hex(nudStAddress.Value))
        lvItem.SubItems.Add(Hex(nudStCommand.Value).PadLeft(2, "0"c))
        lvItem.SubItems.Add(txtStData.Text.PadLeft(2, "0"c))
        lvItem.SubItems.Add(lblStParity.Text)
        lvItem.SubItems.Add(nudStEnd.Value.ToString)
        lvItem.SubItems.Add(nudStStopVclk.Value.ToString)
        lvItem.SubItems.Add(lblStTriggerOn.Text)
        lvItem.SubItems.Add(lblStTriggerEdge.Text)
        lvItem.SubItems.Add(nudStDelay.Value.ToString)
        lvItem.SubItems.Add(lblStDvidCounter.Text)
        ' Columns 13 to 15 start blank and are included in the CSV dump.
        lvItem.SubItems.Add(" ")
        lvItem.SubItems.Add(" ")
        lvItem.SubItems.Add(" ")

        ' A transparent foreground hides whichever column does not apply: the edge column for
        ' "Delay" rows, otherwise the delay column.
        If lvItem.SubItems(9).Text = "Delay" Then
            lvItem.SubItems(10).ForeColor = Color.Transparent
            lvItem.SubItems(11).ForeColor = Color.Black
        Else
            lvItem.SubItems(10).ForeColor = Color.Black
            lvItem.SubItems(11).ForeColor = Color.Transparent
        End If

        ' Odd frame numbers get a white background and even ones pale green, which alternates the
        ' row colours.
        For i = 0 To 15
            If NoSvidFrame Mod 2 = 1 Then
                lvItem.SubItems(i).BackColor = Color.White
            Else
                lvItem.SubItems(i).BackColor = Color.PaleGreen
            End If

        Next i


        ' Keeps the loop-frame selector from pointing past the last row.
        nudStLpFrame.Maximum = NoSvidFrame

    End Sub
    ''' <summary>
    ''' Overwrites every column of the selected row, which must already have all 16 sub-items. The
    ''' row number comes from lblStNo, so the background parity follows that label rather than the
    ''' row's position.
    ''' </summary>
    Private Sub EditItemInListView()
        If lvwSvidTool.SelectedItems.Count > 0 Then
            Dim lvItem As ListViewItem = lvwSvidTool.SelectedItems(0)
            lvItem.Text = lblStNo.Text
            lvItem.SubItems(1).Text = nudStPreamble.Value.ToString
            lvItem.SubItems(2).Text = nudStStart.Value.ToString
            lvItem.SubItems(3).Text = Hex(nudStAddress.Value)
            lvItem.SubItems(4).Text = Hex(nudStCommand.Value).PadLeft(2, "0"c)
            lvItem.SubItems(5).Text = txtStData.Text.PadLeft(2, "0"c)
            lvItem.SubItems(6).Text = lblStParity.Text
            lvItem.SubItems(7).Text = nudStEnd.Value.ToString
            lvItem.SubItems(8).Text = nudStStopVclk.Value.ToString
            lvItem.SubItems(9).Text = lblStTriggerOn.Text
            lvItem.SubItems(10).Text = lblStTriggerEdge.Text
            lvItem.SubItems(11).Text = nudStDelay.Value.ToString
            lvItem.SubItems(12).Text = lblStDvidCounter.Text
            lvItem.SubItems(13).Text = " "
            lvItem.SubItems(14).Text = " "
            lvItem.SubItems(15).Text = " "

            lvItem.UseItemStyleForSubItems = False
            If lvItem.SubItems(9).Text = "Delay" Then
                lvItem.SubItems(10).ForeColor = Color.Transparent
                lvItem.SubItems(11).ForeColor = Color.Black
            Else
                lvItem.SubItems(10).ForeColor = Color.Black
                lvItem.SubItems(11).ForeColor = Color.Transparent
            End If

            For i = 0 To 15
                If Integer.Parse(lblStNo.Text) Mod 2 = 1 Then
                    lvItem.SubItems(i).BackColor = Color.White
                Else
                    lvItem.SubItems(i).BackColor = Color.PaleGreen
                End If

            Next i

            nudStLpFrame.Maximum = NoSvidFrame
        End If

    End Sub
    ''' <summary>
    ''' Renumbers rows 1 to NoSvidFrame by position and reapplies the column hiding and alternating
    ''' colours. The list must hold at least NoSvidFrame items.
    ''' </summary>
    Private Sub SequenceSvidTool()
        If NoSvidFrame > 0 Then
            Dim i, j As Integer
            'resequence lvw
            For i = 1 To NoSvidFrame
                Dim lvItem As ListViewItem = lvwSvidTool.Items(i - 1)

                lvItem.Text = i.ToString
                lvItem.UseItemStyleForSubItems = False

                If lvItem.SubItems(9).Text = "Delay" Then
                    lvItem.SubItems(10).ForeColor = Color.Transparent
                    lvItem.SubItems(11).ForeColor = Color.Black
                Else
                    lvItem.SubItems(10).ForeColor = Color.Black
                    lvItem.SubItems(11).ForeColor = Color.Transparent
                End If
                For j = 0 To 15
                    If i Mod 2 = 0 Then
                        lvItem.SubItems(j).BackColor = Color.PaleGreen
                    Else
                        lvItem.SubItems(j).BackColor = Color.White
                    End If

                Next j
            Next i

        End If
    End Sub


    ''' <summary>
    ''' Counts only "1" characters, and anything else counts as zero. For example, "1011" has three
    ''' ones and returns "1", while "101" has two and returns "0".
    ''' </summary>
    Private Function CalcParity(ByVal binString As String) As String
        Dim length As Integer = binString.Length
        Dim cntOneBit As Integer = 0


        For i = 0 To length - 1
            If binString.Substring(i, 1) = "1" Then
                cntOneBit = cntOneBit + 1
            End If
        Next i

        If cntOneBit Mod 2 = 1 Then
            Return "1"
        Else
            Return "0"
        End If

    End Function
    ''' <summary>
    ''' With no frames, the checkbox is forced back off. That raises this handler once more, and the
    ''' second pass only repeats the zero setting.
    ''' </summary>
    Private Sub chkDelayTrigger_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkDelayTrigger.CheckedChanged
        If NoSvidFrame > 0 Then
            SetValue(nudStLpFrame, 1)
        Else
            SetValue(nudStLpFrame, 0)
            chkDelayTrigger.Checked = False
        End If

    End Sub
    Private Sub btnSetTaDelay_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSetTaDelay.Click
        ' An orange status background means an operation is in progress, so a second press while
        ' busy is ignored.
        If UsbCommandModule.UsbOk = True Then
            If tssMessage.BackColor = Color.Orange Then Exit Sub

            tssMessage.BackColor = Color.Orange

            ' Only 0 and -1 update the status text. Any other return leaves the old text but still
            ' clears the busy colour.
            Dim ret As Integer = SetTADelay(nudTaDelay.Value)
            If ret = 0 Then
                tssMessage.Text = "Ready"
                tssMessage.ForeColor = Color.Black
            ElseIf ret = -1 Then
                tssMessage.Text = "Check USB cable connections"
                tssMessage.ForeColor = Color.Red
            End If
            tssMessage.BackColor = Color.White

        End If
    End Sub
    Private Sub nudTaDelay_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles nudTaDelay.ValueChanged
        ' The displayed time is value × 8.3 + 7.3, so a value of 10 shows about 90.3 μS.
        lblTaDelay.Text = (Convert.ToDouble(nudTaDelay.Value) * 8.3 + 7.3).ToString & " " & "μS"
    End Sub
#End Region


#Region "Intel SVID 2.1.5 Semi-Random:"

    Private Sub btnTOOONEFIVE_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnTOOONEFIVE.Click

        Dim Command_Codes As String(), Command_Datas As String(), Data_Lengths As String(), Length_Datas As String()

        ' The two tables are walked as a cross product. VR12.5 uses 7 entries each and the other
        ' mode 8, so with 20 repeats a run is 7×7×20 = 980 or 8×8×20 = 1280 tests.
        If cboIntelMode.Text = "VR12.5" Then 'VR12.5 Mode

            Command_Codes = {"01", "02", "03", "04", "07", "05", "06"}
            Command_Datas = {"AB", "65", "47", "01", "10", "34", "FD"}
            Data_Lengths = {"01", "02", "03", "04", "07", "05", "06"} ' VR12.5 mode
            Length_Datas = {"AB", "65", "47", "01", "10", "34", "01"}

        Else 'VR12.5+ Mode

            Command_Codes = {"01", "02", "03", "04", "07", "05", "06", "09"}
            Command_Datas = {"AB", "65", "47", "01", "10", "34", "01", "00"}
            Data_Lengths = {"01", "02", "03", "04", "07", "05", "06", "09"} 'VR12.5+ Mode
            Length_Datas = {"AB", "65", "47", "01", "10", "34", "01", "00"}
        End If


        Dim RandomDataLength As Integer
        Dim rd As New Random

        Dim Val = MsgBox("Have you tested the following? " & Environment.NewLine &
                             "• Set the load to 10A and make sure the device can stay in PS2." & Environment.NewLine &
                             Environment.NewLine & _
                             "If so, click 'Yes'. Otherwise, click 'No'", MsgBoxStyle.YesNo, "Initialization Check")

        If Val = vbNo Then
            Exit Sub
        End If

        'Create output.csv file on desktop and overwrite if it already exists
        Dim writer As StreamWriter
        Dim outputFileName As String = System.Environment.GetFolderPath(Environment.SpecialFolder.Desktop) & "\2.1.5output.csv"

        Try
            writer = New StreamWriter(outputFileName)
        Catch ex As Exception
            If TypeOf ex Is IOException Then
                MsgBox("File is open. Close it, then click OK.")
                ' After the prompt the file is opened once more, on the assumption that the user
                ' closed it.
                writer = New StreamWriter(outputFileName)
            Else
                MsgBox(ex.Message)
                Exit Sub
            End If
        End Try


        writer.WriteLine("TestStart: " & Date.Now.ToString)
        writer.WriteLine("No, Preamble, Start, Addr, Cmd, Data, O/E, End, #Clock, NextFrm, Edge, Delay, Talert, ACK, RxData, Alert")
        writer.WriteLine()

        Dim testNum As Integer = 0

        For i = 1 To Command_Codes.Count()
            If (Me.cboIntelMode.Text = "VR12.5") And (i = 8) Then
                Continue For
            End If

            For j = 1 To Data_Lengths.Count()
                If (Me.cboIntelMode.Text = "VR12.5") And (j = 8) Then
                    Continue For
                End If

                For k = 1 To 20

                    testNum += 1

                    ' Random.Next excludes its upper bound, so the first command's delay runs from
                    ' 100 to 499999.
                    RandomDataLength = rd.Next(100, 500000)

                    ' Called before each test's two commands are appended, so each dump covers
                    ' that test's rows.
                    Initialize_251_Test()

                    AddSVIDCommand(Command_Codes(i - 1), Command_Datas(i - 1), RandomDataLength)
                    ' The second command always uses a delay of 2.
                    AddSVIDCommand(Data_Lengths(j - 1), Length_Datas(j - 1), 2)


                    'Execute SVID Command
                    btnStRun.PerformClick()

                    'Wait until SVID Command is finished
                    Do Until tssMessage.BackColor <> Color.Orange
                        ' Pumps window messages while the run button's work keeps the status
                        ' background orange. Without it the UI would freeze and the flag could
                        ' never clear.
                        Application.DoEvents()
                    Loop


                    writer.WriteLine("Test #" & testNum)

                    ' Each row is written as 16 comma-separated fields: the number followed by
                    ' sub-items 1 to 15.
                    For Each Line As ListViewItem In Me.lvwSvidTool.Items
                        Dim output As String = Line.Text & ","
                        For columnIndex As Integer = 1 To 14
                            output = output & Line.SubItems(columnIndex).Text & ","
                        Next
                        output = output & Line.SubItems(15).Text
                        writer.WriteLine(output)
                    Next

                    writer.WriteLine()
                    writer.WriteLine(TOOONEFIVE_PassFail(Command_Codes(i - 1), Command_Datas(i - 1), Data_Lengths(j - 1), Length_Datas(j - 1)))
                    writer.WriteLine()

                Next k


            Next j

        Next i


        writer.WriteLine("TestEnd: " & Date.Now.ToString)
        writer.Close()

        ' Called again after the last test, once the file is closed.
        Initialize_251_Test()

    End Sub
    ''' <summary>
    ''' Appends a row with fixed settings: address 00, even parity marker, end 3, VCLK 39, trigger
    ''' "Delay" and DVID counter off. Only the command code, data and delay vary.
    ''' </summary>
    Private Sub AddSVIDCommand(ByVal Command_Code As String, ByVal Command_Data As String, ByVal Delay As String)

        NoSvidFrame += 1

        Dim lvItem As ListViewItem = lvwSvidTool.Items.Add(NoSvidFrame.ToString)
        lvItem.UseItemStyleForSubItems = False

        lvItem.SubItems.Add("1")            'Preamble
        lvItem.SubItems.Add("2")            'Start
        lvItem.SubItems.Add("00")           'Address
        lvItem.SubItems.Add(Command_Code)   'Command Code
        lvItem.SubItems.Add(Command_Data)   'Data
        lvItem.SubItems.Add("E")            'Parity
        lvItem.SubItems.Add("3")            'End
        lvItem.SubItems.Add("39")           'Send on VCLK #
        lvItem.SubItems.Add("Delay")        'Trigger on
        lvItem.SubItems.Add("")             'Trigger on edge 
        lvItem.SubItems.Add(Delay)          'Delay
        lvItem.SubItems.Add("Off")          'DVID Counter
        lvItem.SubItems.Add(" ")            'RxData1
        lvItem.SubItems.Add(" ")            'RxData2
        lvItem.SubItems.Add(" ")            'RxData3

        If lvItem.SubItems(9).Text = "Delay" Then
            lvItem.SubItems(10).ForeColor = Color.Transparent
            lvItem.SubItems(11).ForeColor = Color.Black
        Else
            lvItem.SubItems(10).ForeColor = Color.Black
            lvItem.SubItems(11).ForeColor = Color.Transparent
        End If

        nudStLpFrame.Maximum = NoSvidFrame


    End Sub


#End Region

End Class
