Imports System.Threading

Partial Public Class SvidMFEmulator
    Inherits System.Windows.Forms.Form

    ' On loading the SVID communicator tab
    Private Sub SVIDEmulator_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' No frames exist yet, so the loop-frame selector starts with a maximum of 0.
        nudStLpFrame.Maximum = 0
    End Sub

    Private Sub btnScanSvidBus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnScanSvidBus.Click
        Dim i As Integer
        Dim strQkAddress As String
        Dim strQkData As String
        Dim strQkParity As String

        tssMessage.BackColor = Color.Orange
        txtScanSvidBus.Text = ""
        ' Prepare 16 SVID command frames
        For i = 0 To 15
            strQkAddress = Int2Bin(i, 4)
            strQkData = "00111" & "00000000"
            strQkParity = CalcSvidParity(strQkAddress & strQkData)
            ' The 24-bit frame goes out from index 2 down to 0, as "010" start, 4-bit address,
            ' 5-bit command, 8-bit data, parity and "011" end. For example, i = 5 gives "010" &
            ' "0101" & "0" = &H4A.
            FpgaTxFrame(i, 2) = Bin2Byte("010" & strQkAddress & "0")
            ' The last four command bits "0111" followed by the high data nibble "0000". Together
            ' with the trailing "0" of byte 2 this sends command "00111" with data 00h.
            FpgaTxFrame(i, 1) = Bin2Byte("01110000")
            FpgaTxFrame(i, 0) = Bin2Byte("0000" & strQkParity & "011")
            FpgaTxFrame(i, 3) = 4   ' Data byte counter = 4 / 1 byte
            FpgaTxFrame(i, 4) = 0   ' Start Vclk byte counter for the first byte = 0
            FpgaTxFrame(i, 5) = 0   ' End Vclk byte counter for the last byte = 0
            FpgaTxFrame(i, 8) = 1   ' Parity bit
            FpgaTxFrame(i, 7) = 0   ' Alert on / off for the last byte = OFF
            FpgaTxFrame(i, 6) = &H9C    ' enforced the internal clock to 156 MHz
        Next
        WriteFpgaFrame(16)
        Thread.Sleep(5)
        ' Register 14 gets 16 here, matching the 16 frames just written. The single-frame handlers
        ' write 0 to it.
        WriteFpgaReg(14, 16)
        Thread.Sleep(5)
        ' Register 10 is written last in every handler here, after the frame data and register 14.
        WriteFpgaReg(10, 1)
        Thread.Sleep(5)
        ' Fills FpgaRxData, which is read below as two bytes per frame, so frame i's first byte is
        ' at index i * 2.
        ReadFpgaRxData()

        ' Now read SVID bus response from period counter registers
        ' These registers would contain the value at the start of idle period / start of read SVID ack
        For i = 0 To 15
            ' A device counts as present when the top two bits of the first of its two receive
            ' bytes are "10". For example, &H80 ("10000000") is listed and &HC0 ("11000000") is
            ' not.
            If Int2Bin(FpgaRxData(i * 2), 8).Substring(0, 2) = "10" Then
                ' Hex(i) does not pad, so address 10 is shown as "0xA".
                txtScanSvidBus.Text = txtScanSvidBus.Text & "0x" & Hex(i) & vbCrLf
            End If
        Next

        tssMessage.BackColor = Color.White
    End Sub

    ' SVID frame generator - Sets command frames
    ' This tool is used by SVID and DVID communication buses
    Private Sub btnStSetCmd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStSetCmd.Click
        ' Prepare the command frame array
        Dim strQkAddress As String
        Dim strQkCommand As String
        Dim strQkData As String
        Dim strQkParity As String
        Dim intResult As Integer

        tssMessage.BackColor = Color.Orange

        strQkAddress = Int2Bin(CInt(nudStQkAddress.Value), 4)
        strQkCommand = Int2Bin(CInt(nudStQkCmd.Value), 5)
        ' PadLeft makes a single digit such as "5" into "05", so it yields the 8 data bits used
        ' below. Empty text becomes "00".
        strQkData = Hex2Bin(txtStQkData.Text.PadLeft(2, "0"c), -1)
        strQkParity = CalcParity(strQkAddress & strQkCommand & strQkData)

        ' Prepare one command frame
        FpgaTxFrame(0, 2) = Bin2Int("010" & strQkAddress & strQkCommand.Substring(0, 1), False)
        FpgaTxFrame(0, 1) = Bin2Int(strQkCommand.Substring(1, 4) & strQkData.Substring(0, 4), False)
        ' The low data nibble, the parity bit over address, command and data, then the "011" end
        ' bits.
        FpgaTxFrame(0, 0) = Bin2Int(strQkData.Substring(4, 4) & strQkParity & "011", False)
        FpgaTxFrame(0, 3) = 4   ' Data byte counter = 4 / 1 byte
        FpgaTxFrame(0, 4) = 0   ' Start Vclk byte counter for the first byte = 0
        FpgaTxFrame(0, 5) = 0   ' End Vclk byte counter for the last byte = 0
        FpgaTxFrame(0, 8) = 1   ' Parity bit
        FpgaTxFrame(0, 7) = 0   ' Alert on / off for the last byte = OFF
        FpgaTxFrame(0, 6) = &H9C    ' enforced the internal clock to 156 MHz

        intResult = intResult + WriteFpgaFrame(1)
        Thread.Sleep(5)
        intResult = intResult + WriteFpgaReg(14, 0)
        Thread.Sleep(5)
        ' Register 15 is 0 when 25 MHz is chosen and &H10 otherwise. Its result is not added to
        ' intResult.
        If rad25MHz.Checked Then
            WriteFpgaReg(15, &H0)
        Else
            WriteFpgaReg(15, &H10)
        End If
        intResult = intResult + WriteFpgaReg(10, 1)
        Thread.Sleep(5)
        intResult = intResult + ReadFpgaRxData()

        ' intResult sums the call results, so a total of exactly -1 does not show the cable
        ' message.
        If intResult < -1 Then
            tssMessage.Text = "Check USB cable connections"
            tssMessage.ForeColor = Color.Red
        End If

        tssMessage.BackColor = Color.White
    End Sub

    Private Sub btnStClearAlert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStClearAlert.Click
        ' Prepare the command frame array
        Dim strQkAddress As String
        Dim strQkCommand As String
        Dim strQkData As String
        Dim strQkParity As String
        Dim intResult As Integer

        ' Sent as the data byte with command "00111", in the same frame layout as Set Command.
        Const CLEAR_ALERT_COMMAND As String = "00010000"

        tssMessage.BackColor = Color.Orange

        strQkAddress = Int2Bin(CInt(nudStQkAddress.Value), 4)
        strQkCommand = "00111"
        strQkData = CLEAR_ALERT_COMMAND
        strQkParity = CalcParity(strQkAddress & strQkCommand & strQkData)

        ' Prepare one command frame
        FpgaTxFrame(0, 2) = Bin2Int("010" & strQkAddress & strQkCommand.Substring(0, 1), False)
        FpgaTxFrame(0, 1) = Bin2Int(strQkCommand.Substring(1, 4) & strQkData.Substring(0, 4), False)
        FpgaTxFrame(0, 0) = Bin2Int(strQkData.Substring(4, 4) & strQkParity & "011", False)
        FpgaTxFrame(0, 3) = 4   ' Data byte counter = 4 / 1 byte
        FpgaTxFrame(0, 4) = 0   ' Start Vclk byte counter for the first byte = 0
        FpgaTxFrame(0, 5) = 0   ' End Vclk byte counter for the last byte = 0
        FpgaTxFrame(0, 8) = 1   ' Parity bit
        FpgaTxFrame(0, 7) = 0   ' Alert on / off for the last byte = OFF
        FpgaTxFrame(0, 6) = &H9C    ' enforced the internal clock to 156 MHz

        intResult = intResult + WriteFpgaFrame(1)
        Thread.Sleep(5)
        intResult = intResult + WriteFpgaReg(14, 0)
        Thread.Sleep(5)
        If rad25MHz.Checked Then
            WriteFpgaReg(15, &H0)
        Else
            WriteFpgaReg(15, &H10)
        End If
        intResult = intResult + WriteFpgaReg(10, 1)
        Thread.Sleep(5)
        intResult = intResult + ReadFpgaRxData()

        If intResult < -1 Then
            tssMessage.Text = "Check USB cable connections"
            tssMessage.ForeColor = Color.Red
        End If

        tssMessage.BackColor = Color.White
    End Sub

    Private Sub btnStGetReg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStGetReg.Click
        ' Prepare the command frame array
        Dim strQkAddress As String
        Dim strQkCommand As String
        Dim strQkReg As String
        Dim strQkParity As String
        Dim intResult As Integer

        strQkAddress = Int2Bin(CInt(nudStQkAddress.Value), 4)
        strQkCommand = "00111"
        ' The register number travels in the data byte of the frame, so it must give at least 8
        ' bits for the Substring calls below.
        strQkReg = Hex2Bin(txtStQkReg.Text.PadLeft(2, "0"c), -1)
        strQkParity = CalcParity(strQkAddress & strQkCommand & strQkReg)

        ' Write one command frame
        FpgaTxFrame(0, 2) = Bin2Int("010" & strQkAddress & strQkCommand.Substring(0, 1), False)
        FpgaTxFrame(0, 1) = Bin2Int(strQkCommand.Substring(1, 4) & strQkReg.Substring(0, 4), False)
        FpgaTxFrame(0, 0) = Bin2Int(strQkReg.Substring(4, 4) & strQkParity & "011", False)
        FpgaTxFrame(0, 3) = 4   ' Data byte counter = 4 / 1 byte
        FpgaTxFrame(0, 4) = 0   ' Start Vclk byte counter for the first byte = 0
        FpgaTxFrame(0, 5) = 0   ' End Vclk byte counter for the last byte = 0
        FpgaTxFrame(0, 8) = 1   ' Parity bit
        FpgaTxFrame(0, 7) = 0   ' Alert on / off for the last byte = OFF
        FpgaTxFrame(0, 6) = &H9C    ' enforced the internal clock to 156 MHz

        ' After which, read the SVID slave's response (Read command) automatically (if there's any)
        ' These registers would contain the value at the start of idle period / start of read SVID ack
        intResult = intResult + WriteFpgaFrame(1)
        Thread.Sleep(5)
        intResult = intResult + WriteFpgaReg(14, 0)
        Thread.Sleep(5)
        If rad25MHz.Checked Then
            WriteFpgaReg(15, &H0)
        Else
            WriteFpgaReg(15, &H10)
        End If
        intResult = intResult + WriteFpgaReg(10, 1)
        Thread.Sleep(5)
        intResult = intResult + ReadFpgaRxData()

        If intResult < -1 Then
            tssMessage.Text = "Check USB cable connections"
            tssMessage.ForeColor = Color.Red
        End If

        ' Compute and display SVID bus response
        Dim strRegBin As String
        ' The 8-bit reply spans two receive bytes: bits 2-7 of byte 0, then bits 0-1 of byte 1.
        ' For example, &H85 and &H40 give "000101" & "01" = 15h.
        strRegBin = Int2Bin(FpgaRxData(0), 8).Substring(2, 6)
        txtStQkRxData.Text = Bin2Hex(strRegBin & Int2Bin(FpgaRxData(1), 8).Substring(0, 2))

        tssMessage.BackColor = Color.White
    End Sub

    Private Sub btnStAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStAdd.Click
        ' The button caption doubles as the mode flag, so the "Add"/"Save" texts must match the
        ' strings tested here and in btnStEdit_Click.
        If btnStAdd.Text = "Add" Then
            ' The list holds at most 256 frames, counted by NoSvidFrame.
            If NoSvidFrame > 255 Then
                MsgBox("SVID transmit buffer is full")
            Else
                ' User wants to add one SVID frame
                lvwSvidTool.Enabled = False
                btnStMoveUp.Enabled = False
                btnStMoveDown.Enabled = False
                btnStMoveDone.Enabled = False
                pnlStFrame.Enabled = True
                btnStAdd.Text = "Save"
                btnStEdit.Text = "Cancel"
                btnStDelete.Enabled = False

                ' Tells the Save branch below whether to append a new frame or overwrite the
                ' selected one.
                blnListViewAdd = True

            End If
        Else
            lvwSvidTool.Enabled = True
            btnStMoveUp.Enabled = True
            btnStMoveDown.Enabled = True
            btnStMoveDone.Enabled = True
            pnlStFrame.Enabled = False
            btnStAdd.Text = "Add"
            btnStEdit.Text = "Edit"
            btnStDelete.Enabled = True

            If blnListViewAdd Then
                AddItemToListView()
            Else
                EditItemInListView()
            End If
        End If
    End Sub

    ''' <summary>
    ''' While adding or editing, this button acts as Cancel. It restores the controls without
    ''' calling AddItemToListView or EditItemInListView, so the panel values are dropped.
    ''' </summary>
    Private Sub btnStEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStEdit.Click
        If btnStEdit.Text = "Edit" Then
            If lvwSvidTool.SelectedItems.Count > 0 Then
                lvwSvidTool.Enabled = False
                btnStMoveUp.Enabled = False
                btnStMoveDown.Enabled = False
                btnStMoveDone.Enabled = False
                pnlStFrame.Enabled = True
                btnStAdd.Text = "Save"
                btnStEdit.Text = "Cancel"
                btnStDelete.Enabled = False

                blnListViewAdd = False
            Else
                MessageBox.Show("Please select an SVID Frame to edit")
            End If
        Else
            lvwSvidTool.Enabled = True
            btnStMoveUp.Enabled = True
            btnStMoveDown.Enabled = True
            btnStMoveDone.Enabled = True
            pnlStFrame.Enabled = False
            btnStAdd.Text = "Add"
            btnStEdit.Text = "Edit"
            btnStDelete.Enabled = True
        End If
    End Sub

    Private Sub btnStDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStDelete.Click
        If lvwSvidTool.SelectedItems.Count > 0 Then
            lvwSvidTool.SelectedItems(0).Remove()
            ' NoSvidFrame must stay equal to the list's item count. Delete All relies on it to
            ' know how many items to remove.
            NoSvidFrame = NoSvidFrame - 1
            SequenceSvidTool()
            ' The loop-frame selector's upper limit follows the frame count.
            nudStLpFrame.Maximum = NoSvidFrame
        Else
            MessageBox.Show("Please select an SVID Frame to delete")
        End If
    End Sub

    Private Sub btnStDeleteAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStDeleteAll.Click
        Dim i As Integer
        ' With no frames, nothing is asked or removed.
        If NoSvidFrame > 0 Then
            If MessageBox.Show("Do you want to delete all items?", "Confirm", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                ' Always removes the first item, NoSvidFrame times, which empties the list only
                ' while the count matches the items.
                For i = 1 To NoSvidFrame
                    lvwSvidTool.Items(0).Remove()
                Next
                NoSvidFrame = 0
                nudStLpFrame.Maximum = 0
            End If
        End If
    End Sub

End Class
