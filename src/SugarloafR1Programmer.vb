' Drives a form that shows how many programmable images remain in the CNFG (5 slots), trim (3
' slots) and user (25 slots) sections of a device reached through a USB-to-I2C adapter, and
' programs the next free image in each checked section. Register values are taken from and written
' to the cached hex-string buffer Device(...).Buffer, which ReadSugarloafR1Fast fills page by
' page. UpdateMtpLeft turns the pointer registers in that cache into colored squares and the
' CnfgLeft, TrimLeft and UserLeft counts, and btnProgram_Click uses those counts to choose image
' indexes. Each programming function writes a command word to NVM_COMMAND with
' pmbWriteRegisterFast and reads status bits back with pmbReadRegisterFast; both build adapter
' frames in the shared UsbIOBuffer and send them through UsbTxRxFast. The Check button enables
' programming after a successful read, and a programming run disables it again.
Partial Public Class SugarloafR1Programmer
    Dim NoID As Integer = 0
    Dim PowerStageID(3) As CheckBox

    ''' <summary>
    ''' Labels for the five CNFG slots, indexed by bit number of NVM_PTR_CNFG, so index 4 is the
    ''' leftmost square.
    ''' </summary>
    Dim lblCnfgSquare(4) As Label
    ''' <summary>
    ''' Labels for the three trim slots, indexed by bit number of NVM_PTR_TRIM, so index 2 is the
    ''' leftmost square.
    ''' </summary>
    Dim lblTrimSquare(2) As Label
    ''' <summary>
    ''' 25 user slots: indexes 0 to 15 follow the bits of NVM_PTR_USER_LSB and indexes 16 to 24
    ''' follow bits 0 to 8 of NVM_PTR_USER_MSB.
    ''' </summary>
    Dim lblUserSquare(24) As Label

    ''' <summary>
    ''' Free-image counts set by UpdateMtpLeft; btnProgram_Click derives the next image index from
    ''' them, e.g. CnfgLeft 3 gives image 5 - 3 = 2.
    ''' </summary>
    Dim CnfgLeft As Integer
    Dim TrimLeft As Integer
    Dim UserLeft As Integer


    Dim NoImages As Integer

    Private Sub MultiDeviceProgrammer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Only these two user levels get the CNFG and trim check boxes enabled here; for any other
        ' level their enabled state stays as set elsewhere.
        If Board.UserLevel = "ICDESIGN" Or Board.UserLevel = "POWERUSER" Then
            chkTrim.Enabled = True
            chkCnfg.Enabled = True
        End If

        ' Removing first keeps a repeated load from stacking a second set of squares on the form;
        ' on the first load the arrays are still empty and nothing is removed.
        RemoveMtpLeftSquare()
        AddMtpLeftSquare()

        ' Draws from the cached buffer as it stands, without reading the device first.
        UpdateMtpLeft()
    End Sub

    ''' <summary>
    ''' Builds the slot squares in three rows at sizes scaled by Xscale and Yscale. The squares are
    ''' 14 wide on a 13 step, so neighboring borders overlap by one pixel.
    ''' </summary>
    Private Sub AddMtpLeftSquare()
        Dim X As Integer
        Dim lblSquare As Label

        For X = 0 To 4
            lblSquare = New Label
            lblSquare.AutoSize = False
            lblSquare.Anchor = AnchorStyles.None
            lblSquare.BackColor = Color.LightGray
            lblSquare.Font = New Font("Arial", 5, FontStyle.Regular)
            lblSquare.BorderStyle = BorderStyle.FixedSingle
            ' The label text and array index are 4 - X, so X = 0 is placed leftmost at x 89 but
            ' stored as bit 4.
            lblSquare.Location = New Point((89 + 13 * X) * Xscale, 6 * Yscale)
            lblSquare.Size = New Size(14 * Xscale, 14 * Yscale)
            lblSquare.Text = (4 - X).ToString
            lblSquare.TextAlign = ContentAlignment.MiddleCenter
            lblSquare.Name = "lblCnfgLeft" & X.ToString
            lblCnfgSquare(4 - X) = lblSquare
            Me.Controls.Add(lblSquare)
        Next

        For X = 0 To 2
            lblSquare = New Label
            lblSquare.AutoSize = False
            lblSquare.Anchor = AnchorStyles.None
            lblSquare.BackColor = Color.LightGray
            lblSquare.Font = New Font("Arial", 5, FontStyle.Regular)
            lblSquare.BorderStyle = BorderStyle.FixedSingle
            ' Same scheme as the CNFG row, one row lower: X = 0 is leftmost and is stored as bit
            ' 2.
            lblSquare.Location = New Point((89 + 13 * X) * Xscale, 27 * Yscale)
            lblSquare.Size = New Size(14 * Xscale, 14 * Yscale)
            lblSquare.Text = (2 - X).ToString
            lblSquare.TextAlign = ContentAlignment.MiddleCenter
            lblSquare.Name = "lblTrimLeft" & X.ToString
            lblTrimSquare(2 - X) = lblSquare
            Me.Controls.Add(lblSquare)
        Next

        For X = 0 To 24
            lblSquare = New Label
            lblSquare.AutoSize = False
            lblSquare.Anchor = AnchorStyles.None
            lblSquare.BackColor = Color.LightGray
            lblSquare.Font = New Font("Arial", 5, FontStyle.Regular)
            lblSquare.BorderStyle = BorderStyle.FixedSingle

            ' User squares run right to left from x 425, with 4 extra pixels after each group of
            ' four: X = 3 sits at 386, while X = 4 sits at 425 - 52 - 4 = 369.
            Dim startingLoc As Double = (425 - 13 * X - (X \ 4) * 4) * Xscale 'only for modify XDPE
            lblSquare.Location = New Point(startingLoc, 48 * Yscale)
            lblSquare.Size = New Size(14 * Xscale, 14 * Yscale)
            lblSquare.Text = X.ToString
            lblSquare.TextAlign = ContentAlignment.MiddleCenter
            lblSquare.Name = "lblUserLeft" & X.ToString
            lblUserSquare(X) = lblSquare
            Me.Controls.Add(lblSquare)
        Next

    End Sub

    ''' <summary>
    ''' The first element serves as a marker that an array has been filled; AddMtpLeftSquare fills
    ''' each array completely, so either all of an array's labels are removed or none are.
    ''' </summary>
    Private Sub RemoveMtpLeftSquare()
        Dim X As Control

        If Not (IsNothing(lblTrimSquare(0))) Then
            For Each X In lblTrimSquare
                Me.Controls.Remove(X)
            Next X
        End If

        If Not (IsNothing(lblCnfgSquare(0))) Then
            For Each X In lblCnfgSquare
                Me.Controls.Remove(X)
            Next X
        End If

        If Not (IsNothing(lblUserSquare(0))) Then
            For Each X In lblUserSquare
                Me.Controls.Remove(X)
            Next X
        End If
    End Sub

    ''' <summary>
    ''' Counts free slots from the cached pointer registers. Scanning from the top bit down, every
    ''' clear bit before the first set bit marks a free slot and turns its square green; all squares
    ''' are first reset to gray.
    ''' </summary>
    Private Sub UpdateMtpLeft()
        Dim X As Integer
        Dim Y As Integer

        CnfgLeft = 0
        Y = GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.NVM_PTR_CNFG)
        For X = 0 To 4
            lblCnfgSquare(X).BackColor = Color.LightGray
        Next X
        ' Example: Y = 3 (00011). Bits 4, 3 and 2 test zero and turn green; bit 1 gives 3 \ 2 = 1
        ' and stops the scan, so CnfgLeft is 3.
        For X = 4 To 0 Step -1
            ' Y \ 2 ^ X is zero only when bit X and every higher bit are clear, and the Mod below
            ' drops bit X before the next test. A value with a bit above bit 4, such as 32, stops
            ' at once with no free CNFG slot.
            If Y \ 2 ^ X = 0 Then
                lblCnfgSquare(X).BackColor = Color.YellowGreen
                CnfgLeft += 1
            Else
                Exit For
            End If
            Y = Y Mod 2 ^ X
        Next X
        lblCnfgLeft.Text = CnfgLeft.ToString

        TrimLeft = 0
        Y = GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.NVM_PTR_TRIM)
        For X = 0 To 2
            lblTrimSquare(X).BackColor = Color.LightGray
        Next X
        ' Same scan over three bits: a pointer of 0 gives TrimLeft 3, and a pointer of 4 gives 0.
        For X = 2 To 0 Step -1
            If Y \ 2 ^ X = 0 Then
                lblTrimSquare(X).BackColor = Color.YellowGreen
                TrimLeft += 1
            Else
                Exit For
            End If
            Y = Y Mod 2 ^ X
        Next X
        lblTrimLeft.Text = TrimLeft.ToString

        UserLeft = 0
        For X = 0 To 24
            lblUserSquare(X).BackColor = Color.LightGray
        Next X

        'first need to get the MSB register,
        Y = GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.NVM_PTR_USER_MSB)

        'then the first USER IMAGE INDEX LSB Register
        Dim USER_IMAGE_INDEX As Integer = GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.CNFG_FIRST_USER_IMAGE)
        ' A zero MSB is scanned as it is; any other value has the first user image index added
        ' before the scan.
        If Y = 0 Then
            'do nothing
        Else
            'then DATA_MSB + USER_IMAGE_INDEX
            Y += USER_IMAGE_INDEX

        End If

        ' Bits 8 down to 0 of the adjusted MSB map to squares 24 down to 16; an MSB of 0 turns all
        ' nine green and gives UserLeft 9 before the LSB scan.
        For X = 8 To 0 Step -1
            If Y \ (2 ^ X) = 0 Then

                lblUserSquare(X + 16).BackColor = Color.YellowGreen
                UserLeft += 1
            Else
                ' A set bit here ends the count, so the jump skips the LSB scan and the check-box
                ' color reset and only publishes UserLeft.
                GoTo label
            End If

            'at every step, some mathematics are done
            Y = Y Mod (2 ^ X)
        Next

        Y = GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.NVM_PTR_USER_LSB)
        ' Here the value left unadjusted is &HF rather than zero; any other LSB gets the first
        ' user image index added.
        If Y = &HF Then
            'no need to do anything
        Else
            Y += USER_IMAGE_INDEX

        End If

        ' This scan is reached only when all nine MSB bits were clear, so it starts with UserLeft
        ' at 9 and ends between 9 and 25. Squares 0 to 15 follow the 16 LSB bits.
        For X = 15 To 0 Step -1
            If Y \ (2 ^ X) = 0 Then

                lblUserSquare(X).BackColor = Color.YellowGreen
                UserLeft += 1
            Else
                Exit For
            End If

            'at every step, some mathematics are done
            Y = Y Mod (2 ^ X)
        Next

        'reset the backcolor
        chkCnfg.BackColor = Color.White
        chkTrim.BackColor = Color.White
        chkUser.BackColor = Color.White

        'reset & update the ProgrammingLimit
label:
        ' Both the normal path and the early jump publish the user count here.
        lblUserLeft.Text = UserLeft.ToString
    End Sub

    Private Sub btnCheckMtpLeft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCheckMtpLeft.Click
        ' The orange color doubles as a busy flag, so a click that arrives while the button is
        ' orange exits at once.
        If btnCheckMtpLeft.BackColor = Color.Orange Then
            Exit Sub
        Else
            btnCheckMtpLeft.BackColor = Color.Orange
        End If

        Dim PassFail As Integer
        ' Refreshes the cached pages first so UpdateMtpLeft works on current device values; only a
        ' successful read enables Program.
        PassFail = ReadSugarloafR1Fast(SelectedDeviceIndex)
        If PassFail = 0 Then
            txtLog.Text = "    MTP left updated correctly. Ready for programming."
            UpdateMtpLeft()
            btnProgram.Enabled = True
        Else
            txtLog.Text = "    Error : Check i2c/USB connections and the device Vcc"
        End If

        ' Clears the busy color whether the read passed or failed.
        btnCheckMtpLeft.BackColor = Color.White
    End Sub

    Private Sub btnProgram_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProgram.Click
        If btnProgram.BackColor = Color.Orange Then
            Exit Sub
        Else
            btnProgram.BackColor = Color.Orange
        End If

        txtLog.Text = "Programming ..." & vbCrLf
        chkCnfg.BackColor = Color.White
        chkTrim.BackColor = Color.White
        chkUser.BackColor = Color.White

        ' With no section checked nothing is sent to the device, and the Program button stays
        ' enabled.
        If Not chkCnfg.Checked And Not chkUser.Checked And Not chkTrim.Checked Then
            txtLog.AppendText("    Please check User and/or CNFG section first." & vbCrLf)
            txtLog.AppendText("Programming aborted" & vbCrLf)
            btnProgram.BackColor = Color.White
            Exit Sub
        End If

        'CNFG SECTION programming
        If chkCnfg.Checked = True Then
            ' With no free CNFG slot the section is skipped without a log line. The image index is
            ' the count already used: CnfgLeft 5 programs image 0 and CnfgLeft 1 programs image 4.
            If CnfgLeft > 0 Then
                txtLog.AppendText("Program CNFG section image " & (5 - CnfgLeft).ToString & vbCrLf)
                If ProgramCnfg(5 - CnfgLeft) Then
                    chkCnfg.BackColor = Color.YellowGreen
                Else
                    chkCnfg.BackColor = Color.Tomato
                End If
            End If

        End If

        'Trim SECTION programming
        If chkTrim.Checked = True Then
            ' Same rule over three trim slots: TrimLeft 3 programs image 0 and TrimLeft 1 programs
            ' image 2.
            If TrimLeft > 0 Then
                txtLog.AppendText("Program trim section image " & (3 - TrimLeft).ToString & vbCrLf)
                If ProgramTrim(3 - TrimLeft) Then
                    chkTrim.BackColor = Color.YellowGreen
                Else
                    chkTrim.BackColor = Color.Tomato
                End If
            End If

        End If

        Dim X As Integer

        'USER SECTION programming
        'reset this guy
        X = 25 - UserLeft

        ' X starts at the first unused user image, 25 - UserLeft: UserLeft 25 gives 0, and
        ' UserLeft 0 gives 25, so the loop never runs. A success on either attempt jumps out, so
        ' one click programs at most one user image successfully.
        While chkUser.Checked And X < 25
            txtLog.AppendText("Program User section image " & X.ToString & vbCrLf)

            If ProgramUser(0, X) Then
                chkUser.BackColor = Color.YellowGreen
                GoTo label
            Else
                'first retry
                txtLog.AppendText("Program User section image " & X.ToString & " - Attempt #2" & vbCrLf)
                ' One immediate retry of the same image before it is treated as failed.
                If ProgramUser(0, X) Then
                    chkUser.BackColor = Color.YellowGreen
                    GoTo label
                Else
                    chkUser.BackColor = Color.Red
                    txtLog.AppendText("Error: Program User section image " & X.ToString & " Failed" & vbCrLf)
                    Dim PassFail As Integer = -1
                    ' Image 24 is the last slot, so there is no next slot to offer.
                    If X >= 24 Then
                        txtLog.AppendText("    The User section has no more write locations available." & vbCrLf)
                        txtLog.AppendText("    You will need a new device to program a new configuration file." & vbCrLf)
                        GoTo label
                    End If

                    Dim answer As MsgBoxResult
                    answer = MsgBox("Programming for the User Section Image " & X.ToString() & " failed. Would you like to attempt to program the next section?", MsgBoxStyle.YesNo, "Programming Failed")
                    If answer <> vbYes Then
                        txtLog.AppendText("User aborted programming attempt." & vbCrLf)
                        GoTo label
                    Else

                        ' On Yes the device is re-read and the display redrawn, but X then
                        ' advances by one rather than being recomputed from the new UserLeft.
                        PassFail = ReadSugarloafR1Fast(SelectedDeviceIndex)
                        If PassFail = 0 Then
                            txtLog.AppendText("    MTP left updated correctly. Ready for programming." & vbCrLf)
                            UpdateMtpLeft()
                            btnProgram.Enabled = True
                        Else
                            txtLog.AppendText("    Error : Check i2c/USB connections and the device Vcc" & vbCrLf)
                            btnCheckMtpLeft.BackColor = Color.White
                            GoTo label
                        End If

                    End If
                End If
            End If
            ' Moves on to the next slot only after a failure that the user chose to skip.
            X += 1


        End While
        ' Reached only when the loop ends without a jump, that is when User is unchecked or X has
        ' reached 25; the message is for the second case only.
        If chkUser.Checked Then
            txtLog.AppendText("    The User section has no more write locations available." & vbCrLf)
            txtLog.AppendText("    You will need a new device to program a new configuration file." & vbCrLf)
        End If

label:
        ' Apart from the early exits above, every path ends here. It sends the user read command
        ' with image index 63, re-reads the pages, redraws the counts and disables Program, so a
        ' new Check is needed before the next run.
        LoadOtpUser(63)
        ReadSugarloafR1Fast(SelectedDeviceIndex)
        UpdateMtpLeft()
        txtLog.AppendText("Programming done")
        btnProgram.BackColor = Color.White
        btnProgram.Enabled = False
    End Sub

    ''' <summary>
    ''' Returns the 16-bit word that holds the given byte address as a four-digit hex string, high
    ''' byte first. For address 0x41 it joins Buffer(0x41) and Buffer(0x40). The cache holds
    ''' two-character hex strings per byte, as ReadSugarloafR1Fast stores them.
    ''' </summary>
    Private Function GetWordRegisterData(ByVal deviceIndex As Integer, ByVal address As Integer) As String

        Dim X As Integer

        X = address - address Mod 2
        Return Device(deviceIndex).Buffer(X + 1) & Device(deviceIndex).Buffer(X)

    End Function

    ''' <summary>
    ''' Puts the command word into the cache with the image index as the high byte and CNFG command
    ''' byte 12 as the low byte, then sends it. It then polls the high byte of NVM_COMMAND: a first
    ''' bit of 1 and a second bit of 0 means success, a first and second bit of 1 means the command
    ''' failed, and a first bit of 0 keeps the poll going.
    ''' </summary>
    Private Function ProgramCnfg(ByVal imageIndex As Integer) As Boolean
        'Image start from 0000... to 1111 ... so address not important
        Device(SelectedDeviceIndex).Buffer(SugarloafR1RegisterList.SugarloafR1.NVM_COMMAND.Address + 1) = Hex(imageIndex).PadLeft(2, "0")
        'fix the address = programming the next imageIndex
        Device(SelectedDeviceIndex).Buffer(SugarloafR1RegisterList.SugarloafR1.NVM_COMMAND.Address) = "12"

        'code not clear but OK
        Dim registerData As String = ""
        ' Example: image 2 leaves 02 and 12 in the cache, so the word sent is 0212.
        registerData = GetWordRegisterData(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.NVM_COMMAND.Address)
        Dim X As Integer

        Dim PassFail As Integer

        PassFail = pmbWriteRegisterFast(Device(SelectedDeviceIndex).Family, Device(SelectedDeviceIndex).LoopNumber(0).PMBusAddress, SugarloafR1RegisterList.SugarloafR1.NVM_COMMAND.Address, registerData)
        If PassFail <> 0 Then
            txtLog.AppendText("    Error : check USB/i2c cconnection" & vbCrLf)
            Return False
        End If
        ' A connection failure on the command write returns before this wait, and the status is
        ' never polled.
        System.Threading.Thread.Sleep(10)

        Dim registerValue As String
        ' Up to 31 reads. Each pmbReadRegisterFast spends at least 15 ms in UsbTxRxFast sleeps (5
        ' before the read and 10 after), so the poll lasts roughly half a second before the
        ' timeout message.
        For X = 0 To 30
            PassFail = pmbReadRegisterFast(Device(SelectedDeviceIndex).Family, Device(SelectedDeviceIndex).LoopNumber(0).PMBusAddress, SugarloafR1RegisterList.SugarloafR1.NVM_COMMAND.Address)
            If PassFail = 0 Then
                ' UsbIOBuffer(2) is the second data byte of the reply, the high byte of the word,
                ' as the buffer update in ProgramUser also shows.
                registerValue = Byte2Bin(UsbIOBuffer(2))
                If registerValue.Substring(0, 1) = "1" Then
                    If registerValue.Substring(1, 1) = "0" Then
                        txtLog.AppendText("    programming succeeded" & vbCrLf)
                        Return True
                    Else
                        txtLog.AppendText("   Error : programming command failed " & vbCrLf)
                        Return False
                    End If
                End If
            Else
                txtLog.AppendText("    Error : check USB/i2c cconnection" & vbCrLf)
                Return False
            End If
        Next X
        txtLog.AppendText("   Error : programming failed due to timeout" & vbCrLf)
        Return False

    End Function

    ''' <summary>
    ''' Same sequence as ProgramCnfg, with command byte 22 and a 100 ms wait before polling instead
    ''' of 10 ms.
    ''' </summary>
    Private Function ProgramTrim(ByVal imageIndex As Integer) As Boolean
        'Image start from 0000... to 1111 ... so address not important
        Device(SelectedDeviceIndex).Buffer(SugarloafR1RegisterList.SugarloafR1.NVM_COMMAND.Address + 1) = Hex(imageIndex).PadLeft(2, "0")
        'fix the address = programming the next imageIndex
        Device(SelectedDeviceIndex).Buffer(SugarloafR1RegisterList.SugarloafR1.NVM_COMMAND.Address) = "22"

        'code not clear but OK
        Dim registerData As String = ""
        registerData = GetWordRegisterData(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.NVM_COMMAND.Address)
        Dim X As Integer

        Dim PassFail As Integer

        PassFail = pmbWriteRegisterFast(Device(SelectedDeviceIndex).Family, Device(SelectedDeviceIndex).LoopNumber(0).PMBusAddress, SugarloafR1RegisterList.SugarloafR1.NVM_COMMAND.Address, registerData)
        If PassFail <> 0 Then
            txtLog.AppendText("Error : check USB/i2c cconnection" & vbCrLf)
            Return False
        End If
        System.Threading.Thread.Sleep(100)

        Dim registerValue As String
        For X = 0 To 30
            PassFail = pmbReadRegisterFast(Device(SelectedDeviceIndex).Family, Device(SelectedDeviceIndex).LoopNumber(0).PMBusAddress, SugarloafR1RegisterList.SugarloafR1.NVM_COMMAND.Address)
            If PassFail = 0 Then
                registerValue = Byte2Bin(UsbIOBuffer(2))
                If registerValue.Substring(0, 1) = "1" Then
                    If registerValue.Substring(1, 1) = "0" Then
                        txtLog.AppendText("    programming succeeded" & vbCrLf)
                        Return True
                    Else
                        txtLog.AppendText("   Error : programming command failed " & vbCrLf)
                        Return False
                    End If
                End If
            Else
                txtLog.AppendText("Error : check USB/i2c cconnection" & vbCrLf)
                Return False
            End If
        Next X
        txtLog.AppendText("   Error : programming failed due to timeout" & vbCrLf)
        Return False
    End Function

    ''' <summary>
    ''' Unlocks the device, checks the password status, sends user command byte 42 with the image
    ''' index, waits once and reads the status. Every return path writes TRIM_LOCK back as 1 and
    ''' TRIM_TRY_PASSWORD as 0000 on the device, and returns True only on the success bits.
    ''' </summary>
    Private Function ProgramUser(ByVal listIndex As Integer, ByVal imageIndex As Integer) As Boolean
        'make sure the write protection is disabled.
        UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.TRIM_LOCK, 0)
        ' Only TRIM_LOCK is written to the device below; this call changes the cached buffer.
        UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.I2C_PMB_ADDR_LOCK, 0)

        Dim PassFail As Integer
        Dim registerValue As String
        PassFail = pmbWriteRegisterFast(Device(SelectedDeviceIndex).Family, Device(SelectedDeviceIndex).LoopNumber(0).PMBusAddress, SugarloafR1RegisterList.SugarloafR1.TRIM_LOCK.Address, GetWordRegisterData(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.TRIM_LOCK.Address))
        PassFail = pmbReadRegisterFast(Device(SelectedDeviceIndex).Family, Device(SelectedDeviceIndex).LoopNumber(0).PMBusAddress, SugarloafR1RegisterList.SugarloafR1.TRIM_PASSWORD_CORRECT.Address)
        If PassFail = 0 Then
            ' Stores the fresh word in the cache, low byte at the even address and high byte after
            ' it, so the GetWordRegisterValue test below sees the device value.
            Device(SelectedDeviceIndex).Buffer(SugarloafR1RegisterList.SugarloafR1.TRIM_PASSWORD_CORRECT.Address - SugarloafR1RegisterList.SugarloafR1.TRIM_PASSWORD_CORRECT.Address Mod 2) = Hex(UsbIOBuffer(1)).PadLeft(2, "0")
            Device(SelectedDeviceIndex).Buffer(SugarloafR1RegisterList.SugarloafR1.TRIM_PASSWORD_CORRECT.Address - SugarloafR1RegisterList.SugarloafR1.TRIM_PASSWORD_CORRECT.Address Mod 2 + 1) = Hex(UsbIOBuffer(2)).PadLeft(2, "0")
        End If
        ' A failed read or a zero value leads to writing the fixed word A55A to TRIM_TRY_PASSWORD;
        ' a non-zero value skips that write.
        If PassFail <> 0 OrElse GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.TRIM_PASSWORD_CORRECT) = 0 Then
            PassFail = pmbWriteRegisterFast(Device(SelectedDeviceIndex).Family, Device(SelectedDeviceIndex).LoopNumber(0).PMBusAddress, SugarloafR1RegisterList.SugarloafR1.TRIM_TRY_PASSWORD.Address, "A55A")
        End If

        ' Command word as in ProgramCnfg, with 42 as the low byte.
        Device(SelectedDeviceIndex).Buffer(SugarloafR1RegisterList.SugarloafR1.NVM_COMMAND.Address + 1) = Hex(imageIndex).PadLeft(2, "0")
        Device(SelectedDeviceIndex).Buffer(SugarloafR1RegisterList.SugarloafR1.NVM_COMMAND.Address) = "42"

        Dim registerData As String = ""
        registerData = GetWordRegisterData(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.NVM_COMMAND.Address)
        PassFail = pmbWriteRegisterFast(Device(SelectedDeviceIndex).Family, Device(SelectedDeviceIndex).LoopNumber(0).PMBusAddress, SugarloafR1RegisterList.SugarloafR1.NVM_COMMAND.Address, registerData)

        ' A single status read follows this wait, with no polling loop, so the 500 ms has to cover
        ' the whole write. A failed command write skips the read and takes the connection-error path.
        System.Threading.Thread.Sleep(500)

        ' A failed command write skips the read, so PassFail stays non-zero and the
        ' connection-error branch runs.
        If PassFail = 0 Then PassFail = pmbReadRegisterFast(Device(SelectedDeviceIndex).Family, Device(SelectedDeviceIndex).LoopNumber(0).PMBusAddress, SugarloafR1RegisterList.SugarloafR1.NVM_COMMAND.Address)

        If PassFail = 0 Then
            registerValue = Byte2Bin(UsbIOBuffer(2))
            ' A first bit of 0 gives no verdict, so control falls through to the timeout block at
            ' the end.
            If registerValue.Substring(0, 1) = "1" Then
                If registerValue.Substring(1, 1) = "0" Then
                    chkUser.BackColor = Color.YellowGreen
                    txtLog.AppendText("    programming succeeded" & vbCrLf)
                    ' Relocking happens in the cache first, and the word built from the cache is
                    ' then written to the device.
                    UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.TRIM_LOCK, 1)
                    registerData = GetWordRegisterData(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.TRIM_LOCK.Address)
                    PassFail = pmbWriteRegisterFast(Device(SelectedDeviceIndex).Family, Device(SelectedDeviceIndex).LoopNumber(0).PMBusAddress, SugarloafR1RegisterList.SugarloafR1.TRIM_LOCK.Address, registerData)
                    UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.TRIM_TRY_PASSWORD, 0)
                    PassFail = pmbWriteRegisterFast(Device(SelectedDeviceIndex).Family, Device(SelectedDeviceIndex).LoopNumber(0).PMBusAddress, SugarloafR1RegisterList.SugarloafR1.TRIM_TRY_PASSWORD.Address, "0000")
                    Return True
                Else
                    txtLog.AppendText("   Error : programming command failed " & vbCrLf)
                    UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.TRIM_LOCK, 1)
                    registerData = GetWordRegisterData(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.TRIM_LOCK.Address)
                    PassFail = pmbWriteRegisterFast(Device(SelectedDeviceIndex).Family, Device(SelectedDeviceIndex).LoopNumber(0).PMBusAddress, SugarloafR1RegisterList.SugarloafR1.TRIM_LOCK.Address, registerData)
                    UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.TRIM_TRY_PASSWORD, 0)
                    PassFail = pmbWriteRegisterFast(Device(SelectedDeviceIndex).Family, Device(SelectedDeviceIndex).LoopNumber(0).PMBusAddress, SugarloafR1RegisterList.SugarloafR1.TRIM_TRY_PASSWORD.Address, "0000")
                    Return False
                End If
            End If
        Else
            txtLog.AppendText("Error : check USB/i2c cconnection" & vbCrLf)
            UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.TRIM_LOCK, 1)
            registerData = GetWordRegisterData(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.TRIM_LOCK.Address)
            PassFail = pmbWriteRegisterFast(Device(SelectedDeviceIndex).Family, Device(SelectedDeviceIndex).LoopNumber(0).PMBusAddress, SugarloafR1RegisterList.SugarloafR1.TRIM_LOCK.Address, registerData)
            UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.TRIM_TRY_PASSWORD, 0)
            PassFail = pmbWriteRegisterFast(Device(SelectedDeviceIndex).Family, Device(SelectedDeviceIndex).LoopNumber(0).PMBusAddress, SugarloafR1RegisterList.SugarloafR1.TRIM_TRY_PASSWORD.Address, "0000")
            Return False
        End If

        ' Reached only when the single status read succeeded but its first bit was still 0.
        txtLog.AppendText("   Error : programming failed due to timeout" & vbCrLf)
        UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.TRIM_LOCK, 1)
        registerData = GetWordRegisterData(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.TRIM_LOCK.Address)
        PassFail = pmbWriteRegisterFast(Device(SelectedDeviceIndex).Family, Device(SelectedDeviceIndex).LoopNumber(0).PMBusAddress, SugarloafR1RegisterList.SugarloafR1.TRIM_LOCK.Address, registerData)
        UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.TRIM_TRY_PASSWORD, 0)
        PassFail = pmbWriteRegisterFast(Device(SelectedDeviceIndex).Family, Device(SelectedDeviceIndex).LoopNumber(0).PMBusAddress, SugarloafR1RegisterList.SugarloafR1.TRIM_TRY_PASSWORD.Address, "0000")
        Return False

    End Function

    ''' <summary>
    ''' Clears TRIM_LOCK on the device, sends command byte 41 with the given image index, and polls
    ''' up to 21 times, reading the status bits as ProgramCnfg does. The only caller passes 63 and
    ''' ignores the result.
    ''' </summary>
    Private Function LoadOtpUser(ByVal imageIndex As Integer) As Boolean
        'make sure the write protection is disabled.
        UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.TRIM_LOCK, 0)

        Dim registerData As String = ""
        registerData = GetWordRegisterData(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.TRIM_LOCK.Address)
        Dim PassFail As Integer


        PassFail = pmbWriteRegisterFast(Device(SelectedDeviceIndex).Family, Device(SelectedDeviceIndex).LoopNumber(0).PMBusAddress, SugarloafR1RegisterList.SugarloafR1.TRIM_LOCK.Address, registerData)


        Device(SelectedDeviceIndex).Buffer(SugarloafR1RegisterList.SugarloafR1.NVM_COMMAND.Address + 1) = Hex(imageIndex).PadLeft(2, "0")
        ' Command word as in ProgramCnfg, with 41 as the low byte.
        Device(SelectedDeviceIndex).Buffer(SugarloafR1RegisterList.SugarloafR1.NVM_COMMAND.Address) = "41"

        'code not clear but OK
        registerData = GetWordRegisterData(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.NVM_COMMAND.Address)

        PassFail = pmbWriteRegisterFast(Device(SelectedDeviceIndex).Family, Device(SelectedDeviceIndex).LoopNumber(0).PMBusAddress, SugarloafR1RegisterList.SugarloafR1.NVM_COMMAND.Address, registerData)

        System.Threading.Thread.Sleep(10)

        Dim registerValue As String
        Dim X As Integer

        For X = 0 To 20
            PassFail = pmbReadRegisterFast(Device(SelectedDeviceIndex).Family, Device(SelectedDeviceIndex).LoopNumber(0).PMBusAddress, SugarloafR1RegisterList.SugarloafR1.NVM_COMMAND.Address)
            If PassFail = 0 Then
                registerValue = Byte2Bin(UsbIOBuffer(2))
                If registerValue.Substring(0, 1) = "1" Then
                    If registerValue.Substring(1, 1) = "0" Then
                        txtLog.AppendText("    Read the latest User section succeeded" & vbCrLf)

                        Return True
                    Else
                        txtLog.AppendText("    Error : Read User command failed" & vbCrLf)
                        Return False
                    End If
                End If
            Else
                txtLog.AppendText("Error : check USB/i2c cconnection" & vbCrLf)
                Return False
            End If
        Next X
        txtLog.AppendText("    Error : Read User command failed due to timeout" & vbCrLf)
        Return False
    End Function

    ''' <summary>
    ''' Sends the first noWriteRequest bytes of UsbIOBuffer. When noReadRequest is above zero, it
    ''' waits writeDelay ms and reads that many bytes back over UsbIOBuffer starting at index 0. The
    ''' outcome is also left in the shared UsbError, which several callers read instead of the
    ''' return value.
    ''' </summary>
    Private Function UsbTxRxFast(ByVal noWriteRequest As Integer, ByVal noReadRequest As Integer, ByVal writeDelay As Integer) As Integer
        Dim writtenRequest As Integer
        Dim lngStatus As Integer
        Dim readTickCount As UInteger = 0
        Dim readInterval As UInteger = 0

        Try
            ' Discards anything pending in the adapter before the new request so that a stale
            ' reply is not read as this one.
            SI_FlushBuffers(hUSBDevice, 64, 64)
            'Write the command
            writtenRequest = 0
            lngStatus = SI_Write(hUSBDevice, UsbIOBuffer(0), noWriteRequest, writtenRequest, 0)
            ' A short write returns -1 straight away, skipping the status-byte check and the final
            ' 10 ms wait.
            If writtenRequest <> noWriteRequest Or lngStatus <> SI_SUCCESS Then
                UsbError = -1
                System.Threading.Thread.Sleep(5)
                Return UsbError
            End If
            UsbError = 0

            'Read if required
            If noReadRequest > 0 Then
                System.Threading.Thread.Sleep(writeDelay) 'normally a value of 200 will make sure that everything is good.
                writtenRequest = 0
                lngStatus = SI_Read(hUSBDevice, UsbIOBuffer(0), noReadRequest, writtenRequest, 0)
                If writtenRequest <> noReadRequest Or lngStatus <> SI_SUCCESS Then
                    UsbError = -1
                Else
                    UsbError = 0
                End If
            End If
        Catch ex As Exception
            ' Any exception in the transfer is reported as -1.
            UsbError = -1
        End Try
        ' After a read, the first returned byte is treated as a status; any non-zero value becomes
        ' -2 even when the transfer counts matched.
        If UsbIOBuffer(0) >= 1 Then UsbError = -2
        System.Threading.Thread.Sleep(10)
        Return UsbError
    End Function

    ''' <summary>
    ''' Frame layout: bytes 0 and 1 hold the little-endian count of the bytes after them (7 here,
    ''' bytes 2 to 8), and byte 3 holds the device address shifted left one bit. Bytes 7 and 8 hold
    ''' the register address, low byte first. The 3-byte reply is a status byte followed by the low
    ''' and high data bytes in UsbIOBuffer(1) and UsbIOBuffer(2).
    ''' </summary>
    Private Function pmbReadRegisterFast(ByVal deviceFamily As String, ByVal pmbusAddress As Byte, ByVal registerAddress As Integer) As Integer
        ' Words are addressed at even addresses, so an odd address such as 0x41 is sent as 0x40.
        If (registerAddress Mod 2) = 1 Then registerAddress = registerAddress - 1

        UsbIOBuffer(0) = 7
        UsbIOBuffer(1) = 0

        UsbIOBuffer(2) = &H5
        'device address is same with 2-byte loop address
        UsbIOBuffer(3) = pmbusAddress * 2
        UsbIOBuffer(4) = &H2
        UsbIOBuffer(5) = &H3
        UsbIOBuffer(6) = &HD0 'command byte
        UsbIOBuffer(7) = registerAddress Mod 256
        UsbIOBuffer(8) = registerAddress \ 256

        Return UsbTxRxFast(9, 3, 5)
    End Function

    ''' <summary>
    ''' registerData is a hex word, high byte first, as GetWordRegisterData builds it, and it is
    ''' padded to four digits, so "5" becomes 0005. The header count 9 covers bytes 2 to 10.
    ''' </summary>
    Private Function pmbWriteRegisterFast(ByVal deviceFamily As String, ByVal pmbusAddress As Byte, ByVal registerAddress As Integer, ByVal registerData As String) As Integer
        registerData = registerData.PadLeft(4, "0")

        If (registerAddress Mod 2) = 1 Then registerAddress = registerAddress - 1
        UsbIOBuffer(0) = 9
        UsbIOBuffer(1) = 0
        UsbIOBuffer(2) = 3
        'deviceFamily & pmbusAddress
        UsbIOBuffer(3) = pmbusAddress * 2
        UsbIOBuffer(4) = &H6
        UsbIOBuffer(5) = &HD0
        UsbIOBuffer(6) = &H4

        UsbIOBuffer(7) = registerAddress Mod 256
        UsbIOBuffer(8) = registerAddress \ 256

        ' The data goes out low byte first: 12AB is sent as AB then 12.
        UsbIOBuffer(9) = CByte("&H" & registerData.Substring(2, 2))
        UsbIOBuffer(10) = CByte("&H" & registerData.Substring(0, 2))

        ' One status byte is read back; a non-zero value makes UsbTxRxFast return -2.
        Return UsbTxRxFast(11, 1, 5)
    End Function

    ''' <summary>
    ''' Writes seven cached pages to the device in two packets: pages 0, 4 and 6, then pages 7, 8,
    ''' 10 and 11. Each page takes a 256-byte block in the packet: its page number at 5 + 256·i,
    ''' followed by offsets 0 to 254 of that page, so offset 255 is not sent. The first packet is 5
    ''' + 3·256 = 773 bytes, and its header count 3 + 3·256 = 771 covers bytes 2 to 772. The second
    ''' packet is 5 + 4·256 = 1029 bytes.
    ''' </summary>
    Private Function WriteSugarloafR1Fast(ByVal deviceIndex As Integer) As Integer
        Dim busIndex As Integer
        Dim pageIndex As Integer
        Dim lngStatus As Integer

        Dim busList() As Integer = {0, 4, 6}
        Dim pageList() As Integer = {7, 8, 10, 11}

        UsbIOBuffer(0) = 3
        UsbIOBuffer(1) = 3
        UsbIOBuffer(2) = &HD
        UsbIOBuffer(3) = Device(deviceIndex).i2cAddress * 2
        UsbIOBuffer(4) = 3
        For busIndex = 0 To 2
            UsbIOBuffer(5 + busIndex * 256) = busList(busIndex)
            For pageIndex = 0 To 254
                ' Each cached hex string is converted through an &H literal, e.g. "3F" becomes
                ' &H3F.
                UsbIOBuffer(6 + busIndex * 256 + pageIndex) = "&H" & Device(deviceIndex).Buffer(busList(busIndex) * 256 + pageIndex)          'data
            Next pageIndex
        Next busIndex

        lngStatus = UsbTxRxFast(773, 1, 300)
        ' A failure in the first packet returns before the second packet is built or sent.
        If lngStatus <> SI_SUCCESS Then Return lngStatus
        If UsbIOBuffer(0) >= 1 Then
            lngStatus = -2
            Return lngStatus
        End If

        UsbIOBuffer(0) = 3
        UsbIOBuffer(1) = 4
        UsbIOBuffer(2) = &HD
        UsbIOBuffer(3) = Device(deviceIndex).i2cAddress * 2
        UsbIOBuffer(4) = 4
        For busIndex = 0 To 3
            UsbIOBuffer(5 + busIndex * 256) = pageList(busIndex)
            For pageIndex = 0 To 254
                UsbIOBuffer(6 + busIndex * 256 + pageIndex) = "&H" & Device(deviceIndex).Buffer(pageList(busIndex) * 256 + pageIndex)          'data
            Next pageIndex
        Next busIndex

        lngStatus = UsbTxRxFast(1029, 1, 400)
        If lngStatus <> SI_SUCCESS Then Return lngStatus
        If UsbIOBuffer(0) >= 1 Then
            lngStatus = -2
            Return lngStatus
        End If

        Return 0

    End Function

    ''' <summary>
    ''' Fills the cache with the same seven pages, storing every byte as a two-character hex string
    ''' at page·256 + offset. Each reply is one status byte followed by 256 bytes per page, which
    ''' gives read lengths of 3·256 + 1 and 4·256 + 1. Errors are taken from the shared UsbError
    ''' rather than from lngStatus.
    ''' </summary>
    Private Function ReadSugarloafR1Fast(ByVal deviceIndex As Integer) As Integer
        Dim busIndex As Integer
        Dim pageIndex As Integer
        Dim lngStatus As Integer

        Dim busList() As Integer = {0, 4, 6}
        Dim pageList() As Integer = {7, 8, 10, 11}

        UsbIOBuffer(0) = 6
        UsbIOBuffer(1) = 0
        UsbIOBuffer(2) = 12
        UsbIOBuffer(3) = Device(deviceIndex).i2cAddress * 2
        UsbIOBuffer(4) = 3
        UsbIOBuffer(5) = busList(0)
        UsbIOBuffer(6) = busList(1)
        UsbIOBuffer(7) = busList(2)
        lngStatus = UsbTxRxFast(8, 3 * 256 + 1, 300)

        ' A failed request write returns before any read and leaves the request's first byte (6)
        ' in UsbIOBuffer(0), so that case also reports -2.
        If UsbIOBuffer(0) >= 1 Then
            UsbError = -2
            Return UsbError
        End If

        If UsbError = 0 Then
            For busIndex = 0 To 2
                For pageIndex = 0 To 255
                    ' Example: busIndex 1 is page 4; its offset 16 is taken from UsbIOBuffer(256 +
                    ' 16 + 1) = 273 and stored at Buffer(1040).
                    Device(deviceIndex).Buffer(busList(busIndex) * 256 + pageIndex) = Hex(UsbIOBuffer(busIndex * 256 + pageIndex + 1)).PadLeft(2, "0")
                Next pageIndex
            Next busIndex
        End If
        ' The second request is sent only when the first one has filled the cache.
        If UsbError <> 0 Then Return UsbError
        UsbIOBuffer(0) = 7
        UsbIOBuffer(1) = 0
        UsbIOBuffer(2) = 12
        UsbIOBuffer(3) = Device(deviceIndex).i2cAddress * 2
        UsbIOBuffer(4) = 4
        UsbIOBuffer(5) = pageList(0)
        UsbIOBuffer(6) = pageList(1)
        UsbIOBuffer(7) = pageList(2)
        UsbIOBuffer(8) = pageList(3)
        lngStatus = UsbTxRxFast(9, 4 * 256 + 1, 400)
        If UsbIOBuffer(0) >= 1 Then
            UsbError = -2
            Return UsbError
        End If

        If UsbError = 0 Then
            For busIndex = 0 To 3
                For pageIndex = 0 To 255
                    Device(deviceIndex).Buffer(pageList(busIndex) * 256 + pageIndex) = Hex(UsbIOBuffer(busIndex * 256 + pageIndex + 1)).PadLeft(2, "0")
                Next pageIndex
            Next busIndex
        End If

        Return (UsbError)

    End Function

    ''' <summary>
    ''' Reads ten pages in two requests of five, pages 0, 4, 6, 7 and 8 and then pages 10, 11, 12,
    ''' 14 and 15, through UsbTxRequest. Each reply is a status byte plus 5·256 bytes. Success is
    ''' judged from UsbError and UsbIOBuffer(0) as that call leaves them.
    ''' </summary>
    Private Function ReadSugarloafR1Device(ByVal index As Integer) As Integer
        Dim loopIndex As Integer
        Dim pageIndex As Integer
        Dim busIndex As Integer
        Dim lngStatus As Integer

        Dim busPage(,) As Integer = {{0, 4, 6, 7, 8}, {10, 11, 12, 14, 15}}
        For loopIndex = 0 To 1

            UsbIOBuffer(0) = 8
            UsbIOBuffer(1) = 0
            UsbIOBuffer(2) = 12
            UsbIOBuffer(3) = Device(index).i2cAddress * 2
            UsbIOBuffer(4) = 5
            UsbIOBuffer(5) = busPage(loopIndex, 0)
            UsbIOBuffer(6) = busPage(loopIndex, 1)
            UsbIOBuffer(7) = busPage(loopIndex, 2)
            UsbIOBuffer(8) = busPage(loopIndex, 3)
            UsbIOBuffer(9) = busPage(loopIndex, 4)

            lngStatus = UsbTxRequest(10, 5 * 256 + 1, 400)
            If UsbIOBuffer(0) >= 1 Then
                UsbError = -2
                Return UsbError
            End If

            If UsbError = 0 Then
                For busIndex = 0 To 4
                    For pageIndex = 0 To 255
                        ' Row loopIndex of busPage gives the page, and each byte is placed at
                        ' page·256 + offset, as in ReadSugarloafR1Fast.
                        Device(index).Buffer(busPage(loopIndex, busIndex) * 256 + pageIndex) = Hex(UsbIOBuffer(busIndex * 256 + pageIndex + 1)).PadLeft(2, "0")
                    Next pageIndex
                Next busIndex
            End If
            If UsbIOBuffer(0) >= 1 Then
                UsbError = -2
                Return UsbError
            End If

        Next loopIndex
        Return (UsbError)

    End Function

    ''' <summary>
    ''' Writes blockLength cached bytes, starting at startAddress, as one block. The header count
    ''' blockLength + 5 is split over bytes 0 and 1, the length goes low then high in bytes 4 and 5,
    ''' the start address sits in the single byte 6, and the data starts at byte 7. For blockLength
    ''' 10 the header is 15, 0 and 17 bytes are sent.
    ''' </summary>
    Public Function DeviceWriteBlockRegister(ByVal index As Integer, ByVal startAddress As Integer, ByVal blockLength As Integer) As Integer
        Dim blockLenLSB As Byte
        Dim blockLenMSB As Byte
        Dim lngStatus As Integer
        Dim X As Integer

        blockLenLSB = blockLength Mod 256
        blockLenMSB = blockLength \ 256

        UsbIOBuffer(0) = (blockLength + 5) Mod 256
        UsbIOBuffer(1) = (blockLength + 5) \ 256 '2 phase devices
        UsbIOBuffer(2) = &H6
        UsbIOBuffer(3) = Device(index).i2cAddress * 2
        UsbIOBuffer(4) = blockLenLSB
        UsbIOBuffer(5) = blockLenMSB
        UsbIOBuffer(6) = startAddress

        For X = 0 To blockLength - 1
            UsbIOBuffer(7 + X) = "&H" & Device(index).Buffer(startAddress + X)
        Next X


        lngStatus = UsbTxRequest(blockLength + 7, 1, 200) 'one byte read has the same delay as write 200
        ' A transfer error of -1 is returned as is; otherwise a non-zero status byte gives -2.
        If UsbError = -1 Then
            Return UsbError
        Else
            If UsbIOBuffer(0) >= 1 Then Return -2
        End If


        Return UsbError
    End Function

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles btnHelp.Click
        Try
            ' The path is relative to the current working directory; any failure to start it, not
            ' only a missing file, shows the same message.
            System.Diagnostics.Process.Start(".\Help\Sugarloaf\Utilities\HF_UT_DeviceProgrammer.pdf")
        Catch ex As Exception
            MsgBox("Help file is missing")
        End Try
    End Sub
End Class
