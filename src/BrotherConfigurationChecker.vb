''' <summary>
''' A Windows form that reads fields of the selected device's registers, compares each with an
''' expected value, lists the mismatches and writes chosen corrections back. The Check button resets
''' the shared GlobalVariables.TotalCheckerList count, then CheckBrother runs a series of checks
''' that append each mismatch to GlobalVariables.CheckerList, and the list view is rebuilt from
''' those entries. Each row's first column holds its 1-based position, which the fix buttons turn
''' back into a CheckerList index, so the list view must come from the latest check. The fix buttons
''' update the stored register values through UpdateWordRegisterValue and write them to the device
''' in one i2cWriteBrotherDevice call. An orange status background marks a write in progress.
''' </summary>
Public Class BrotherConfigurationChecker

    Private Mode As String

    Private L0_voutCommand As Single
    Private L1_voutCommand As Single
    Private L0_voutMode As Integer
    Private L1_voutMode As Integer

    Private Sub btnCheck_Click(sender As Object, e As EventArgs) Handles btnCheck.Click
        Dim index As Integer
        Dim lstItem As ListViewItem
        Dim strAddress As String, strStart As String, strEnd As String
        Dim myColor(1) As Color
        myColor(0) = Color.White
        myColor(1) = Color.LightGray

        ' The count must be reset before checking because each check writes its entry at index
        ' TotalCheckerList, and without the reset new entries would land after stale ones.
        GlobalVariables.TotalCheckerList = 0
        CheckBrother()

        lvwChecker.Items.Clear()

        ' With no mismatches the count is 0, so the loop runs from 0 to -1 zero times and the list
        ' stays empty.
        For index = 0 To GlobalVariables.TotalCheckerList - 1
            ' The 1-based row number is what the fix handlers subtract 1 from to find the matching
            ' CheckerList entry.
            lstItem = lvwChecker.Items.Add((index + 1).ToString)
            lstItem.SubItems.Add(GlobalVariables.CheckerList(index).Register.Name)

            strAddress = Hex(GlobalVariables.CheckerList(index).Register.Address)
            ' Bit positions count down from 15, so Offset 4 with Length 2 gives start 11 and end
            ' 16-4-2 = 10, shown as [11:10].
            strStart = (15 - GlobalVariables.CheckerList(index).Register.Offset).ToString
            strEnd = (16 - GlobalVariables.CheckerList(index).Register.Offset - GlobalVariables.CheckerList(index).Register.Length).ToString

            lstItem.SubItems.Add("x" & strAddress & "[" & strStart & ":" & strEnd & "]")
            lstItem.SubItems.Add(GlobalVariables.CheckerList(index).Value.ToString)
            lstItem.SubItems.Add(GlobalVariables.CheckerList(index).NewValue.ToString)
            lstItem.SubItems.Add(GlobalVariables.CheckerList(index).Explained)
            lstItem.SubItems.Add(GlobalVariables.CheckerList(index).Warning)

            ' index Mod 2 alternates white and light gray rows.
            lstItem.SubItems(0).BackColor = myColor(index Mod 2)
        Next
    End Sub

    Private Sub CheckBrother()
        ' Each call adds an entry only when the field's current value differs from the expected
        ' value, and the text becomes the row's explanation.
        CheckRegisterValue(BrotherRegisterList.Brother.NVM_PROGRAM_NEEDS_VDRV, 1, "Always 1")
        CheckRegisterValue(BrotherRegisterList.Brother.I2C_REDUCE_INPUT_DELAY, 0, "Always 0")
        CheckRegisterValue(BrotherRegisterList.Brother.I2C_SCL_DEGLITCH_EN, 1, "Typically 1")
        CheckRegisterValue(BrotherRegisterList.Brother.I2C_SDA_DEGLITCH_EN, 1, "Typically 1")
        CheckRegisterValue(BrotherRegisterList.Brother.I2C_ADD_DIN_HOLD, 1, "Typically 1")
        CheckRegisterValue(BrotherRegisterList.Brother.I2C_ADD_DOUT_HOLD, 0, "Always 0")
        CheckRegisterValue(BrotherRegisterList.Brother.ISENIN_FAULT_EN, 0, "Always 0")
        CheckRegisterValue(BrotherRegisterList.Brother.IIN_OC_FAULT_DEGLITCH, 3, "Typically 200nsec")
        CheckRegisterValue(BrotherRegisterList.Brother.IOUTFLT_COMM_EN, 1, "Typically 1")
        CheckRegisterValue(BrotherRegisterList.Brother.AUTO_LOW_POWER_EN, 0, "Always 0")
        CheckRegisterValue(BrotherRegisterList.Brother.PWM_OV_MODE_WHEN_ACTIVE, 1, "Typically 1")
        CheckRegisterValue(BrotherRegisterList.Brother.PWM_OV_MODE_WHEN_INACTIVE, 1, "Typically 1")
        CheckRegisterValue(BrotherRegisterList.Brother.ORFET_CHECK_THRESH, 4, "Typically 250mV")
        CheckRegisterValue(BrotherRegisterList.Brother.ORFET_CHK_SAMPLE_DELAY, 1, "Typically 500usec")
        CheckRegisterValue(BrotherRegisterList.Brother.VDRV_RAMP_TIMEOUT, 2, "Typically 8msec")
        CheckRegisterValue(BrotherRegisterList.Brother.ORFET_CHK_TIMEOUT, 1, "Typically 10msec")
        CheckRegisterValue(BrotherRegisterList.Brother.RESTART_TIMEOUT_SEL, 1, "Typically 100msec")
        CheckRegisterValue(BrotherRegisterList.Brother.FAULTS_MASK, 32, "Workaround for R1 silicon")
        CheckRegisterValue(BrotherRegisterList.Brother.D2P_EN_TTLIN_DISABLE, 0, "Always TTL Level")
        CheckRegisterValue(BrotherRegisterList.Brother.D2P_I2C_TTLIN_DISABLE, 0, "Always 0")
        CheckRegisterValue(BrotherRegisterList.Brother.D2P_PWM_TTLIN_EN, 0, "Always 0")
        CheckRegisterValue(BrotherRegisterList.Brother.D2P_TOUT_TTLIN_EN, 0, "Always 0")
        CheckRegisterValue(BrotherRegisterList.Brother.D2P_FAULTB_TTLIN_EN, 0, "Always 0")
        CheckRegisterValue(BrotherRegisterList.Brother.D2P_IOUTFLT_TTLIN_EN, 0, "Always 0")

        ' The address is checked only when its current value is in reservedAddresses, in which
        ' case &H10 is offered instead; CByte raises an exception for a value above 255.
        If reservedAddresses.Contains(CByte(GetWordRegisterValue(GlobalVariables.SelectedDeviceIndex, BrotherRegisterList.Brother.I2C_DEVICE_ADDRESS))) Then
            CheckRegisterValue(BrotherRegisterList.Brother.I2C_DEVICE_ADDRESS, &H10, "Don't set to the reserved address")
        End If
    End Sub

    Private Sub btnFixX_Click(sender As Object, e As EventArgs) Handles btnFixX.Click
        Dim index As Integer, ret As Integer

        ' The orange background works as a busy flag, so a click during a write is ignored until
        ' it turns white again at the end.
        If tssMessage.BackColor = Color.Orange Then Exit Sub

        tssMessage.BackColor = Color.Orange
        tssMessage.Text = "Wait..."

        'Do Something in IC
        For Each item As ListViewItem In lvwChecker.Items
            ' Only rows the user has marked "X" by clicking them are applied.
            If item.SubItems(MarkX.Index).Text = "X" Then
                ' The row text is the 1-based number from btnCheck_Click, converted back to a
                ' 0-based index.
                index = CInt(item.Text - 1)
                ' This changes only the stored value; the device itself is written once after the
                ' loop.
                UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, GlobalVariables.CheckerList(index).Register, GlobalVariables.CheckerList(index).NewValue)
            End If
        Next

        ' Only when i2cOK is 2 is the device written; otherwise the stored values change and the
        ' status simply shows Ready.
        If GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).i2cOK = 2 Then
            ' A return of 0 means success, -1 gives the USB message and any other value gives the
            ' power and I2C message.
            ret = i2cWriteBrotherDevice()
            If ret = 0 Then
                tssMessage.Text = "Ready"
                tssMessage.ForeColor = Color.Black
            ElseIf ret = -1 Then
                tssMessage.Text = "Check USB cable connections"
                tssMessage.ForeColor = Color.Red
            Else
                tssMessage.Text = "Check device 3.3V and i2c connection/address"
                tssMessage.ForeColor = Color.Red
            End If
        Else
            tssMessage.Text = "Ready"
        End If

        tssMessage.BackColor = Color.White
    End Sub

    Private Sub btnFixAll_Click(sender As Object, e As EventArgs) Handles btnFixAll.Click
        Dim index As Integer, ret As Integer

        If tssMessage.BackColor = Color.Orange Then Exit Sub

        tssMessage.BackColor = Color.Orange
        tssMessage.Text = "Wait..."

        'Do Something in IC
        For Each item As ListViewItem In lvwChecker.Items
            ' Every row is applied except those whose MarkX text is "W", so both marked and
            ' unmarked rows are written.
            If item.SubItems(MarkX.Index).Text <> "W" Then
                index = CInt(item.Text - 1)
                UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, GlobalVariables.CheckerList(index).Register, GlobalVariables.CheckerList(index).NewValue)
            End If
        Next

        If (GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).i2cOK = 2) Then
            ret = i2cWriteBrotherDevice()
            If ret = 0 Then
                tssMessage.Text = "Ready"
                tssMessage.ForeColor = Color.Black
            ElseIf ret = -1 Then
                tssMessage.Text = "Check USB cable connections"
                tssMessage.ForeColor = Color.Red
            Else
                tssMessage.Text = "Check device 3.3V and i2c connection/address"
                tssMessage.ForeColor = Color.Red
            End If
        Else
            tssMessage.Text = "Ready"
        End If

        tssMessage.BackColor = Color.White
    End Sub

    Private Sub btnExit_Click(sender As Object, e As EventArgs)
        Me.Dispose()
        Me.Close()
    End Sub

    Private Sub lvwChecker_click(ByVal sender As Object, ByVal e As EventArgs) Handles lvwChecker.Click
        Dim myitem As ListViewItem

        If lvwChecker.SelectedItems.Count > 0 Then
            myitem = lvwChecker.SelectedItems.Item(0)

            ' Clicking toggles between "X" and empty; any other text, such as "W", is left as it
            ' is and cannot be toggled.
            If myitem.SubItems(MarkX.Index).Text = "X" Then
                myitem.SubItems(MarkX.Index).Text = ""
            ElseIf myitem.SubItems(MarkX.Index).Text = "" Then
                myitem.SubItems(MarkX.Index).Text = "X"
            End If
        End If
    End Sub

    Private Sub CheckRegisterValue(ByVal register As stRegisterList, ByVal correctValue As Integer, ByVal reason As String)
        Dim temp As Integer = 0, checkerdata As GlobalVariables.stCheckerList

        ' The value is compared as an integer, while Value and NewValue are stored as text for
        ' display.
        temp = GetWordRegisterValue(GlobalVariables.SelectedDeviceIndex, register)
        If temp <> correctValue Then
            checkerdata = New GlobalVariables.stCheckerList
            checkerdata.Register = register
            checkerdata.Value = temp.ToString
            checkerdata.NewValue = correctValue.ToString
            checkerdata.Explained = reason
            checkerdata.Warning = ""
            ' The entry goes into the slot at the current count, and the count then advances so
            ' the next mismatch takes the following slot.
            GlobalVariables.CheckerList(GlobalVariables.TotalCheckerList) = checkerdata
            GlobalVariables.TotalCheckerList += 1
        End If
    End Sub

    Private Sub CheckRegisterRange(ByVal register As stRegisterList, ByVal min As Integer, ByVal max As Integer, ByVal reason As String)
        Dim temp As Integer = 0, checkerdata As GlobalVariables.stCheckerList

        temp = GetWordRegisterValue(GlobalVariables.SelectedDeviceIndex, register)
        If temp < min Or temp > max Then
            checkerdata = New GlobalVariables.stCheckerList
            checkerdata.Register = register
            checkerdata.Value = temp.ToString
            ' The suggested value is the integer midpoint of the range, for example min 2 and max
            ' 7 give (2+7)\2 = 4.
            checkerdata.NewValue = ((min + max) \ 2).ToString
            checkerdata.Explained = reason
            checkerdata.Warning = ""
            GlobalVariables.CheckerList(GlobalVariables.TotalCheckerList) = checkerdata
            GlobalVariables.TotalCheckerList += 1
        End If
    End Sub

    Private Sub CheckValueOrRange(ByVal register As stRegisterList, ByVal value As Integer, ByVal min As Integer, ByVal max As Integer, ByVal reason As String)
        Dim temp As Integer = 0, checkerdata As GlobalVariables.stCheckerList

        temp = GetWordRegisterValue(GlobalVariables.SelectedDeviceIndex, register)
        ' A field is flagged only when it differs from the exact value and also lies outside the
        ' range. For example, with value 0 and range 5 to 10, a reading of 0 or 6 passes, while 3
        ' is flagged with 7 suggested.
        If temp <> value And (temp < min Or temp > max) Then
            checkerdata = New GlobalVariables.stCheckerList
            checkerdata.Register = register
            checkerdata.Value = temp.ToString
            checkerdata.NewValue = ((min + max) \ 2).ToString
            checkerdata.Explained = reason
            checkerdata.Warning = ""
            GlobalVariables.CheckerList(GlobalVariables.TotalCheckerList) = checkerdata
            GlobalVariables.TotalCheckerList += 1
        End If
    End Sub

    Private Sub EvsanorConfigurationChecker_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

End Class
