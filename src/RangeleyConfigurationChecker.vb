''' <summary>
''' Lists the Rangeley settings that break the rules the Rangeley design forms keep (phase count
''' against DISABLE_OUTPUT, VR_HOT not above OTP, Vin UV thresholds not below 4.5 V), with the
''' value to use, and writes the chosen ones back: Fix X writes the rows marked X, Fix All every row.
''' </summary>
Public Class RangeleyConfigurationChecker

    ''' <summary>4.5 V in LINEAR11 with exponent -2, as the Protection form encodes VIN_ON/VIN_OFF.</summary>
    Private Const VIN_UV_MIN_WORD As Integer = &HF012

    Private Sub RangeleyConfigurationChecker_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = Device(SelectedDeviceIndex).PartNumber & " Configuration Checker"
    End Sub

    Private Sub btnCheck_Click(sender As Object, e As EventArgs) Handles btnCheck.Click
        Dim myColor() As Color = {Color.White, Color.LightGray}

        ' CheckerList is shared, so the count is reset first and CheckRangeley fills it from row
        ' 0; older rows past the new count are ignored.
        GlobalVariables.TotalCheckerList = 0
        CheckRangeley()

        lvwChecker.Items.Clear()
        For index As Integer = 0 To GlobalVariables.TotalCheckerList - 1
            Dim item As GlobalVariables.stCheckerList = GlobalVariables.CheckerList(index)
            ' The first column is the 1-based row of CheckerList. FixItems turns it back into an
            ' index with CInt(item.Text) - 1, so it must stay a plain number.
            Dim lstItem As ListViewItem = lvwChecker.Items.Add((index + 1).ToString)
            lstItem.SubItems.Add(item.Register.Name)
            ' Offset counts from bit 15, so the field spans bits 15 - Offset down to 16 - Offset -
            ' Length: Offset 4 and Length 3 show [11:9].
            lstItem.SubItems.Add("x" & Hex(item.Register.Address) & "[" & (15 - item.Register.Offset).ToString & ":" & (16 - item.Register.Offset - item.Register.Length).ToString & "]")
            lstItem.SubItems.Add(item.Value.ToString)
            lstItem.SubItems.Add(item.NewValue.ToString)
            lstItem.SubItems.Add(item.Explained)
            lstItem.SubItems.Add(item.Warning)
            lstItem.SubItems(0).BackColor = myColor(index Mod 2)
        Next
        tssMessage.Text = GlobalVariables.TotalCheckerList.ToString & " item(s) found"
    End Sub

    Private Sub CheckRangeley()
        Dim r As RangeleyRegisterClass = RangeleyRegisterList.Rangeley

        ' System Settings: DISABLE_OUTPUT is 0 when both loops have phases.
        If GetWordRegisterValue(SelectedDeviceIndex, r.LOOP_1_PHASE_ACTIVE_MAX) > 0 And GetWordRegisterValue(SelectedDeviceIndex, r.LOOP_2_PHASE_ACTIVE_MAX) > 0 Then
            ' And evaluates both reads. The rule applies only when each loop's PHASE_ACTIVE_MAX is
            ' above zero, and any other DISABLE_OUTPUT value is listed with 0 as the value to use.
            CheckRegisterValue(r.DISABLE_OUTPUT, 0, "must be 0 when both loops have phases")
        End If

        ' Protection: VR_HOT is never above OTP.
        CheckNotAbove(r.L0_CMD_OT_WARN_LIMIT, r.L0_CMD_OT_FAULT_LIMIT, "Loop 1 VR_HOT must not be above OTP")
        ' Each check compares the raw warn and fault fields. If the warn value is larger, it
        ' offers the fault value itself: warn 130 with fault 125 gives a row with new value 125.
        CheckNotAbove(r.L1_CMD_OT_WARN_LIMIT, r.L1_CMD_OT_FAULT_LIMIT, "Loop 2 VR_HOT must not be above OTP")

        ' Protection: Vin UV thresholds must not be set below 4.5 V.
        For loopNo As Integer = 0 To 1
            ' &H35 and &H36 are the PMBus VIN_ON and VIN_OFF command codes. The test reads the
            ' loop's PMBus value in volts, while the row shows and fixes the register field.
            CheckVinUv(loopNo, &H35, If(loopNo = 0, r.L0_CMD_VIN_ON, r.L1_CMD_VIN_ON), "Loop " & (loopNo + 1).ToString & " VIN_ON must not be set below 4.5V")
            CheckVinUv(loopNo, &H36, If(loopNo = 0, r.L0_CMD_VIN_OFF, r.L1_CMD_VIN_OFF), "Loop " & (loopNo + 1).ToString & " VIN_OFF must not be set below 4.5V")
        Next
    End Sub

    Private Sub CheckRegisterValue(ByVal register As stRegisterList, ByVal correctValue As Integer, ByVal reason As String)
        Dim actual As Integer = GetWordRegisterValue(SelectedDeviceIndex, register)
        If actual <> correctValue Then AddItem(register, actual, correctValue, reason)
    End Sub

    Private Sub CheckNotAbove(ByVal register As stRegisterList, ByVal limit As stRegisterList, ByVal reason As String)
        Dim actual As Integer = GetWordRegisterValue(SelectedDeviceIndex, register)
        Dim limitValue As Integer = GetWordRegisterValue(SelectedDeviceIndex, limit)
        If actual > limitValue Then AddItem(register, actual, limitValue, reason)
    End Sub

    Private Sub CheckVinUv(ByVal loopNo As Integer, ByVal command As Integer, ByVal register As stRegisterList, ByVal reason As String)
        If GetPmbRegisterValue(SelectedDeviceIndex, loopNo, command) < 4.5 Then
            ' The current value listed is the raw register word. The fix is always
            ' VIN_UV_MIN_WORD, not a value scaled from the reading.
            AddItem(register, GetWordRegisterValue(SelectedDeviceIndex, register), VIN_UV_MIN_WORD, reason)
        End If
    End Sub

    Private Sub AddItem(ByVal register As stRegisterList, ByVal actual As Integer, ByVal newValue As Integer, ByVal reason As String)
        ' Appends at the current count, so rows keep the order the checks run in; the warning
        ' column is left empty.
        GlobalVariables.CheckerList(GlobalVariables.TotalCheckerList) = New GlobalVariables.stCheckerList(register, actual, newValue, reason, "")
        GlobalVariables.TotalCheckerList += 1
    End Sub

    Private Sub btnFixX_Click(sender As Object, e As EventArgs) Handles btnFixX.Click
        FixItems(True)
    End Sub

    Private Sub btnFixAll_Click(sender As Object, e As EventArgs) Handles btnFixAll.Click
        FixItems(False)
    End Sub

    ''' <summary>Writes the new values of the marked rows (or of every row) and then the device.</summary>
    Private Sub FixItems(ByVal markedOnly As Boolean)
        ' The orange back colour marks a fix in progress. A second click returns at once until the
        ' colour is set back to white at the end.
        If tssMessage.BackColor = Color.Orange Then Exit Sub
        tssMessage.BackColor = Color.Orange
        tssMessage.Text = "Wait..."

        For Each item As ListViewItem In lvwChecker.Items
            ' With markedOnly False, every row is written. Otherwise only rows whose mark column
            ' reads X are written, and that mark is toggled by clicking a row.
            If Not markedOnly Or item.SubItems(MarkX.Index).Text = "X" Then
                Dim index As Integer = CInt(item.Text) - 1
                UpdateWordRegisterValue(SelectedDeviceIndex, GlobalVariables.CheckerList(index).Register, GlobalVariables.CheckerList(index).NewValue)
            End If
        Next

        tssMessage.Text = "Ready"
        tssMessage.ForeColor = Color.Black
        ' The device is written, once and after every value is stored, only when i2cOK is 2. A
        ' return of -1 and any other nonzero return give different messages, while 0 leaves Ready.
        If Device(SelectedDeviceIndex).i2cOK = 2 Then
            Dim ret As Integer = i2cWriteRangeleyDevice()
            If ret = -1 Then
                tssMessage.Text = "Check USB cable connections"
                tssMessage.ForeColor = Color.Red
            ElseIf ret <> 0 Then
                tssMessage.Text = "Check device 3.3V and i2c connection/address"
                tssMessage.ForeColor = Color.Red
            End If
        End If
        tssMessage.BackColor = Color.White
    End Sub

    Private Sub lvwChecker_Click(sender As Object, e As EventArgs) Handles lvwChecker.Click
        If lvwChecker.SelectedItems.Count = 0 Then Exit Sub
        Dim cell As ListViewItem.ListViewSubItem = lvwChecker.SelectedItems(0).SubItems(MarkX.Index)
        ' Clicking a row toggles its mark, which is the cell FixItems checks for Fix X.
        cell.Text = If(cell.Text = "X", "", "X")
    End Sub

End Class
