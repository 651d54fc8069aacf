''' <summary>
''' Shows how many writes remain in the CNFG, Trim and User NVM sections of the selected device, and
''' programs the next free image in each checked section. ReadBrotherFast fills
''' Device(SelectedDeviceIndex).Buffer with the device's registers as hex strings. UpdateMtpLeft
''' turns the used-slot bits in that buffer into counts and colored squares, and btnProgram_Click
''' uses those counts to pick the image index passed to ProgramCnfg, ProgramTrim and ProgramUser.
''' Each of these writes a command word into NVM_COMMAND and reads a status byte from the shared
''' UsbIOBuffer, which the Fast routines exchange with the USB adapter through UsbTxRxFast. A
''' successful check enables the Program button, and each programming run disables it again, so the
''' counts must be refreshed between runs.
''' </summary>
Public Class BrotherProgrammer

    ''' <summary>
    ''' Each square array is indexed by bit number of its section register, with User squares 16 to
    ''' 31 standing for the MSB word; AddMtpLeftSquare fills them and UpdateMtpLeft recolors them.
    ''' </summary>
    Private lblCnfgSquare(4) As Label
    Private lblTrimSquare(2) As Label
    Private lblUserSquare(31) As Label
    ''' <summary>
    ''' Counts of unused images per section, set by UpdateMtpLeft; btnProgram_Click takes section
    ''' size minus this count as the next image index.
    ''' </summary>
    Private CnfgLeft As Integer
    Private TrimLeft As Integer
    Private UserLeft As Integer

    Private Sub MultiDeviceProgrammer_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The Trim checkbox is enabled here only for these two user levels; for any other level
        ' its enabled state is left as it is.
        If Board.UserLevel = "ICDESIGN" Or Board.UserLevel = "POWERUSER" Then
            chkTrim.Enabled = True
        End If
        ' The squares must exist before UpdateMtpLeft recolors them; at load the counts reflect
        ' whatever the device buffer already holds, since no read has been made by this form yet.
        AddMtpLeftSquare()
        UpdateMtpLeft()
    End Sub

    ''' <summary>
    ''' Builds the bit squares at runtime. Squares are 14 wide but spaced 13 apart, so adjacent
    ''' borders overlap, and every coordinate is multiplied by Xscale or Yscale.
    ''' </summary>
    Private Sub AddMtpLeftSquare()
        'Add 5 squares for the CNFG section
        For index As Integer = 0 To 4
            Dim lblTmp As New Label
            lblTmp.AutoSize = False
            lblTmp.Anchor = AnchorStyles.None
            lblTmp.BackColor = Drawing.Color.LightGray
            lblTmp.Font = New Font("Arial", 5, FontStyle.Regular)
            lblTmp.BorderStyle = BorderStyle.FixedSingle
            ' The leftmost square (index 0) shows bit 4; both its text and its array slot use 4 -
            ' index, so lblCnfgSquare(b) always shows bit b.
            lblTmp.Location = New Point((89 + 13 * index) * Xscale, 66 * Yscale)
            lblTmp.Size = New Size(14 * Xscale, 14 * Yscale)
            lblTmp.Text = (4 - index).ToString
            lblTmp.TextAlign = ContentAlignment.MiddleCenter
            lblTmp.Name = "lblCnfgLeft" & index.ToString
            lblCnfgSquare(4 - index) = lblTmp
            Controls.Add(lblTmp)
        Next
        'Add 3 squares for the Trim section
        For index As Integer = 0 To 2
            Dim lblTmp As New Label
            lblTmp.AutoSize = False
            lblTmp.Anchor = AnchorStyles.None
            lblTmp.BackColor = Drawing.Color.LightGray
            lblTmp.Font = New Font("Arial", 5, FontStyle.Regular)
            lblTmp.BorderStyle = BorderStyle.FixedSingle
            lblTmp.Location = New Point((89 + 13 * index) * Xscale, 87 * Yscale)
            lblTmp.Size = New Size(14 * Xscale, 14 * Yscale)
            lblTmp.Text = (2 - index).ToString
            lblTmp.TextAlign = ContentAlignment.MiddleCenter
            lblTmp.Name = "lblTrimLeft" & index.ToString
            lblTrimSquare(2 - index) = lblTmp
            Controls.Add(lblTmp)
        Next
        'Add 32 squares for the User section
        For index As Integer = 0 To 31
            Dim lblTmp As New Label
            lblTmp.AutoSize = False
            lblTmp.Anchor = AnchorStyles.None
            lblTmp.BackColor = Drawing.Color.LightGray
            lblTmp.Font = New Font("Arial", 5, FontStyle.Regular)
            lblTmp.BorderStyle = BorderStyle.FixedSingle
            ' Bit 0 sits at the right, and each bit moves 13 further left plus 4 more per group of
            ' four; e.g. index 5 gives 520 - 65 - 4 = 451, leaving a gap between bits 3 and 4.
            lblTmp.Location = New Point((520 - 13 * index - (index \ 4) * 4) * Xscale, 108 * Yscale)
            lblTmp.Size = New Size(14 * Xscale, 14 * Yscale)
            lblTmp.Text = (index).ToString
            lblTmp.TextAlign = ContentAlignment.MiddleCenter
            lblTmp.Name = "lblUserLeft" & index.ToString
            lblUserSquare(index) = lblTmp
            Controls.Add(lblTmp)
        Next
    End Sub

    ''' <summary>
    ''' Counts unused images as the run of zero bits from the top bit of each section register
    ''' downward, stopping at the first set bit, so used images are expected to fill up from bit 0.
    ''' Values come from the device buffer, so a ReadBrotherFast must come first for current data.
    ''' </summary>
    Private Sub UpdateMtpLeft()
        Dim registerValue As Integer

        'Update CNFG squares
        CnfgLeft = 0
        registerValue = GetWordRegisterValue(SelectedDeviceIndex, Brother.NVM_PTR_CNFG)
        ' Every square is reset to gray first, so only the slots counted as free end up green.
        For bitIndex As Integer = 0 To 4
            lblCnfgSquare(bitIndex).BackColor = Drawing.Color.LightGray
        Next
        For bitIndex As Integer = 4 To 0 Step -1
            ' Lower bits are stripped only after each step, so the first test is zero only if bit
            ' 4 and every higher bit are clear. Example: value 3 (00011) passes for bits 4, 3 and
            ' 2 and stops at bit 1, giving CnfgLeft = 3 with squares 4 to 2 green.
            If registerValue \ (2 ^ bitIndex) = 0 Then
                lblCnfgSquare(bitIndex).BackColor = Drawing.Color.YellowGreen
                CnfgLeft += 1
            Else
                Exit For
            End If
            ' Removes the bit just tested, so the next division looks at a single bit.
            registerValue = registerValue Mod (2 ^ bitIndex)
        Next
        lblCnfgLeft.Text = CnfgLeft.ToString

        'Update Trim squares
        TrimLeft = 0
        registerValue = GetWordRegisterValue(SelectedDeviceIndex, Brother.NVM_PTR_TRIM)
        For bitIndex As Integer = 0 To 2
            lblTrimSquare(bitIndex).BackColor = Drawing.Color.LightGray
        Next
        ' Same top-down zero count over the three Trim bits; e.g. value 1 gives TrimLeft = 2.
        For bitIndex As Integer = 2 To 0 Step -1
            If registerValue \ (2 ^ bitIndex) = 0 Then
                lblTrimSquare(bitIndex).BackColor = Drawing.Color.YellowGreen
                TrimLeft += 1
            Else
                Exit For
            End If
            registerValue = registerValue Mod (2 ^ bitIndex)
        Next
        lblTrimLeft.Text = TrimLeft.ToString

        'Update User squares
        UserLeft = 0
        For bitIndex As Integer = 0 To 31
            lblUserSquare(bitIndex).BackColor = Drawing.Color.LightGray
        Next
        ' The User count spans two words: MSB bits 15 to 0 map to squares 31 to 16, and LSB bits
        ' 15 to 0 map to squares 15 to 0.
        registerValue = GetWordRegisterValue(SelectedDeviceIndex, Brother.NVM_PTR_USER_MSB)
        For bitIndex As Integer = 15 To 0 Step -1
            If registerValue \ (2 ^ bitIndex) = 0 Then
                lblUserSquare(bitIndex + 16).BackColor = Drawing.Color.YellowGreen
                UserLeft += 1
            Else
                ' Any set bit in the MSB word means no LSB slot can count as free, so the LSB word
                ' is not read at all; e.g. MSB 0 and LSB &HFF give 16 + 8 = 24 free slots.
                GoTo ShowUserLeft
            End If
            registerValue = registerValue Mod (2 ^ bitIndex)
        Next
        registerValue = GetWordRegisterValue(SelectedDeviceIndex, Brother.NVM_PTR_USER_LSB)
        For bitIndex As Integer = 15 To 0 Step -1
            If registerValue \ (2 ^ bitIndex) = 0 Then
                lblUserSquare(bitIndex).BackColor = Drawing.Color.YellowGreen
                UserLeft += 1
            Else
                Exit For
            End If
            registerValue = registerValue Mod (2 ^ bitIndex)
        Next
ShowUserLeft:
        lblUserLeft.Text = UserLeft.ToString
    End Sub

    Private Sub btnCheckMtpLeft_Click(sender As Object, e As EventArgs) Handles btnCheckMtpLeft.Click
        ' The orange back color doubles as a busy flag, so a second click during the read is
        ' ignored; it is set back to white at the end.
        If btnCheckMtpLeft.BackColor = Drawing.Color.Orange Then
            Exit Sub
        End If

        Dim flag As Integer

        btnCheckMtpLeft.BackColor = Drawing.Color.Orange

        ' Reads the whole register map into the device buffer; 0 means both the transfer and the
        ' adapter's status byte were good.
        flag = ReadBrotherFast(SelectedDeviceIndex)

        If flag = 0 Then
            txtLog.Text = "    MTP left updated correctly. Ready for programming."
            UpdateMtpLeft()
            ' Programming is allowed only after a successful read, because the image indexes it
            ' uses come from the counts of that read.
            btnProgram.Enabled = True
        Else
            txtLog.Text = "    Error : Check i2c/USB connections and the device Vcc"
        End If

        btnCheckMtpLeft.BackColor = Drawing.Color.White
    End Sub

    ''' <summary>
    ''' Programs each checked section at its next free image, then rereads the device and disables
    ''' itself, so counts must be rechecked before another run.
    ''' </summary>
    Private Sub btnProgram_Click(sender As Object, e As EventArgs) Handles btnProgram.Click
        If btnProgram.BackColor = Drawing.Color.Orange Then
            'Check if programming is under way
            Exit Sub
        End If

        btnProgram.BackColor = Drawing.Color.Orange
        txtLog.Text = "Programming ..." & vbNewLine

        chkCnfg.BackColor = Drawing.Color.White
        chkTrim.BackColor = Drawing.Color.White
        chkUser.BackColor = Drawing.Color.White

        If chkCnfg.Checked = False And chkUser.Checked = False And chkTrim.Checked = False Then
            'Nothing to program
            txtLog.AppendText("    Please check User and/or CNFG section first." & vbNewLine)
            txtLog.AppendText("Programming aborted" & vbNewLine)
            btnProgram.BackColor = Drawing.Color.White
            Exit Sub
        End If

        ' The next image is section size minus free count; e.g. CnfgLeft = 3 selects image 2. With
        ' no free images the section is skipped with no log line.
        If chkCnfg.Checked = True AndAlso CnfgLeft > 0 Then
            'Program CNFG
            txtLog.AppendText("Program CNFG section image " & (5 - CnfgLeft).ToString & vbNewLine)
            If ProgramCnfg(5 - CnfgLeft) Then
                chkCnfg.BackColor = Drawing.Color.YellowGreen
            Else
                chkCnfg.BackColor = Drawing.Color.Tomato
            End If
        End If
        ' Same scheme for Trim with three images; e.g. TrimLeft = 1 selects image 2.
        If chkTrim.Checked = True AndAlso TrimLeft > 0 Then
            'Program Trim
            txtLog.AppendText("Program trim section image " & (3 - TrimLeft).ToString & vbNewLine)
            If ProgramTrim(3 - TrimLeft) Then
                chkTrim.BackColor = Drawing.Color.YellowGreen
            Else
                chkTrim.BackColor = Drawing.Color.Tomato
            End If
        End If
        ' First unused User image; UserLeft = 0 gives 32, so the loop never runs and only the
        ' no-locations message below appears.
        Dim userIndex As Integer = 32 - UserLeft
        Do While chkUser.Checked And userIndex < 32
            'Program User
            Dim programAttempt As Boolean
            Dim errorMsg As String
            txtLog.AppendText("Program User section image " & userIndex.ToString & vbNewLine)
            programAttempt = True
            errorMsg = ""
            ' ProgramUser clears programAttempt only when it refuses to issue the command, so a
            ' flag still True after a failure means the command was sent and may be retried.
            If ProgramUser(0, userIndex, programAttempt, errorMsg) Then
                chkUser.BackColor = Drawing.Color.YellowGreen
                Exit Do
            Else
                If programAttempt Then
                    txtLog.AppendText("Program User section image " & userIndex.ToString & " - Attempt #2" & vbNewLine)
                    ' The retry uses the same image index and passes no by-reference arguments, so
                    ' any refusal reason from it is not shown.
                    If ProgramUser(0, userIndex) Then
                        chkUser.BackColor = Drawing.Color.YellowGreen
                        Exit Do
                    Else
                        chkUser.BackColor = Drawing.Color.Red
                        txtLog.AppendText("Error: Program User section image " & userIndex.ToString & " Failed" & vbNewLine)
                        Dim retry As Integer = -1
                        ' Only images below 31 have a following image to move to.
                        If userIndex < 31 Then
                            Dim progRetry As MsgBoxResult = MsgBox("Programming for the User Section Image " & userIndex.ToString & " failed. Would you like to attempt to program the next section?", MsgBoxStyle.YesNo, "Programming Failed")
                            If progRetry = MsgBoxResult.Yes Then
                                ' Rereads the device and refreshes the squares; on success the
                                ' loop goes on with userIndex + 1, whatever the refreshed UserLeft
                                ' is.
                                retry = ReadBrotherFast(SelectedDeviceIndex)
                                If retry = 0 Then
                                    txtLog.AppendText("    MTP left updated correctly. Ready for programming." & vbNewLine)
                                    UpdateMtpLeft()
                                    btnProgram.Enabled = True
                                Else
                                    txtLog.AppendText("    Error : Check i2c/USB connections and the device Vcc" & vbNewLine)
                                    btnCheckMtpLeft.BackColor = Drawing.Color.White
                                    Exit Do
                                End If
                            Else
                                txtLog.AppendText("User aborted programming attempt." & vbNewLine)
                                Exit Do
                            End If
                        Else
                            'There are no more available locations
                            txtLog.AppendText("    The User section has no more write locations available." & vbNewLine)
                            txtLog.AppendText("    You will need a new device to program a new configuration file." & vbNewLine)
                            Exit Do
                        End If
                    End If
                ElseIf Not programAttempt Then
                    chkUser.BackColor = Drawing.Color.Red
                    txtLog.AppendText("Error: Program User section image " & userIndex.ToString & " Failed" & vbNewLine)
                    txtLog.AppendText(errorMsg)
                    Exit Do
                End If
            End If
            ' Reached only after the user agrees to move on, so the next pass targets the
            ' following image.
            userIndex += 1
        Loop

        ' userIndex reaches 32 only when UserLeft was 0 at the start, because moving on is offered
        ' only below 31 and a failure at 31 exits with its own message.
        If chkUser.Checked = True And userIndex = 32 Then
            'There are no more available locations
            txtLog.AppendText("    The User section has no more write locations available." & vbNewLine)
            txtLog.AppendText("    You will need a new device to program a new configuration file." & vbNewLine)
        End If
        LoadOtpUser(63)     'Force Read the last blank section so that MTP left calculation works.
        ' Rereads the register map and recounts, so the squares show the images just written.
        ReadBrotherFast(SelectedDeviceIndex)
        UpdateMtpLeft()
        txtLog.AppendText("Programming done")
        btnProgram.BackColor = Drawing.Color.White
        ' Stays disabled until btnCheckMtpLeft succeeds again.
        btnProgram.Enabled = False
    End Sub

    ''' <summary>
    ''' Returns the 16-bit word that contains address as four hex digits, high byte first, taken
    ''' from the in-memory buffer. Odd addresses are aligned down; e.g. &amp;H23 returns
    ''' Buffer(&amp;H23) &amp; Buffer(&amp;H22).
    ''' </summary>
    Private Function GetWordRegisterData(deviceIndex As Integer, address As Integer) As String
        'return the register word data of register address 
        'argument: deviceIndex : device index where the register is defined 
        'argument: address: register address

        Dim byte0, byte1 As String

        address = address - (address Mod 2)
        byte1 = Device(deviceIndex).Buffer(address + 1)
        byte0 = Device(deviceIndex).Buffer(address)
        Return byte1 & byte0
    End Function

    ''' <summary>
    ''' Issues a CNFG program command for imageIndex and polls its status. The NVM_COMMAND word is
    ''' built in the buffer with the image index as two hex digits in the high byte and command code
    ''' 12 in the low byte; e.g. image 2 gives word 0212 before i2cWriteWord sends it.
    ''' </summary>
    Private Function ProgramCnfg(imageIndex As Integer) As Boolean
        'Program the CNFG section.

        'Set register NVM_COMMAND
        Device(SelectedDeviceIndex).Buffer(Brother.NVM_COMMAND.Address + 1) = Hex(imageIndex).PadLeft(2, "0")
        Device(SelectedDeviceIndex).Buffer(Brother.NVM_COMMAND.Address) = "12"
        Dim byte1 As String = GetWordRegisterData(SelectedDeviceIndex, Brother.NVM_COMMAND.Address)
        Dim flagW As Integer = i2cWriteWord(Brother.NVM_COMMAND.Address)

        'Loop until programming is done
        Dim retry As Integer
        Dim data1, data0 As String
        Dim flagR As Integer


        'Check NVM status
        Threading.Thread.Sleep(10)
        ' Up to 32 reads with no pause between them. The first character of the binary string of
        ' UsbIOBuffer(2) is treated as done and the second as failed, and polling continues while
        ' done is not set.
        For retry = 0 To 31
            flagR = i2cReadWord(Brother.NVM_COMMAND.Address)
            If flagR = 0 Then
                data1 = Byte2Bin((UsbIOBuffer(2)))
                If data1.Substring(0, 1) = "1" Then
                    If data1.Substring(1, 1) = "0" Then
                        txtLog.AppendText("    programming succeeded" & vbNewLine)
                        Return True
                    Else
                        txtLog.AppendText("   Error : programming command failed " & vbNewLine)
                        Return False
                    End If
                End If
            Else
                ' A failed transfer ends polling at once instead of counting as one more try.
                txtLog.AppendText("    Error : check USB/i2c cconnection" & vbNewLine)
                Return False
            End If
        Next
        txtLog.AppendText("   Error : programming failed due to timeout" & vbNewLine)
        Return False

    End Function

    ''' <summary>
    ''' Same sequence as ProgramCnfg, with command code 22 and a 100 ms wait before polling.
    ''' </summary>
    Private Function ProgramTrim(imageIndex As Integer) As Boolean
        'Program the trim section.

        'Set register NVM_COMMAND
        Device(SelectedDeviceIndex).Buffer(Brother.NVM_COMMAND.Address + 1) = Hex(imageIndex).PadLeft(2, "0")
        Device(SelectedDeviceIndex).Buffer(Brother.NVM_COMMAND.Address) = "22"
        Dim byte1 As String = GetWordRegisterData(SelectedDeviceIndex, Brother.NVM_COMMAND.Address)
        Dim flagW As Integer = i2cWriteWord(Brother.NVM_COMMAND.Address)

        'Loop until programming is done
        Dim retry As Integer
        Dim data1, data0 As String
        Dim flagR As Integer


        'Check NVM status
        Threading.Thread.Sleep(100)
        For retry = 0 To 31
            flagR = i2cReadWord(Brother.NVM_COMMAND.Address)
            If flagR = 0 Then
                data1 = Byte2Bin((UsbIOBuffer(2)))
                If data1.Substring(0, 1) = "1" Then
                    If data1.Substring(1, 1) = "0" Then
                        txtLog.AppendText("    programming succeeded" & vbNewLine)
                        Return True
                    Else
                        txtLog.AppendText("   Error : programming command failed " & vbNewLine)
                        Return False
                    End If
                End If
            Else
                txtLog.AppendText("Error : check USB/i2c cconnection" & vbNewLine)
                Return False
            End If
        Next
        txtLog.AppendText("   Error : programming failed due to timeout" & vbNewLine)
        Return False
    End Function

    ''' <summary>
    ''' Issues a User program command for imageIndex. When the device readings fall in the window
    ''' checked below, it first sets the device up and undoes that setup after the command.
    ''' continueProgramming is cleared only when the Trim section is not loaded, which tells the
    ''' caller not to retry. Unlike the other commands, status is read once after a fixed 500 ms
    ''' wait instead of being polled.
    ''' </summary>
    Private Function ProgramUser(listIndex As Integer, imageIndex As Integer, Optional ByRef continueProgramming As Boolean = True, Optional ByRef errorMessage As String = "") As Boolean
        'Program the user section.

        Dim flagW, flagR As Integer
        Dim generatePwmEnable As Boolean

        'set VDRV 
        ReadRegister(SelectedDeviceIndex, Brother.VDRV_VALUE)
        ' Raw readings are scaled by 1/32 and 1/16; e.g. a VIN reading of 192 gives 12.0, which is
        ' inside the window below.
        Dim vdrv As Single = (GetWordRegisterValue(SelectedDeviceIndex, Brother.VDRV_VALUE)) / 32
        'Set VIN
        ReadRegister(SelectedDeviceIndex, Brother.VIN_VALUE)
        Dim vin As Single = (GetWordRegisterValue(SelectedDeviceIndex, Brother.VIN_VALUE)) / 16
        'Check power stage number
        ReadRegister(SelectedDeviceIndex, Brother.OPS_STATE)
        Dim powerStageWasInASleepState As Integer = GetWordRegisterValue(SelectedDeviceIndex, Brother.OPS_STATE)
        generatePwmEnable = False

        ' Setup runs only when OPS_STATE is not 5, VIN is strictly between 10.8 and 13.2, and VDRV
        ' is below 4.5; otherwise the command is sent with no setup or cleanup.
        If powerStageWasInASleepState <> 5 And (vin < 13.2) And (vin > 10.8) And (vdrv < 4.5) Then

            'Set DEBUG_LOCK
            flagW = WriteWordRegister(SelectedDeviceIndex, Brother.DEBUG_LOCK, 0)

            'Check the NVM TRIM LOADED flag
            flagR = ReadRegister(SelectedDeviceIndex, Brother.NVM_TRIM_LOADED)
            Dim flagTrimLoaded As Integer = GetWordRegisterValue(SelectedDeviceIndex, Brother.NVM_TRIM_LOADED)
            If (flagTrimLoaded <> 1) Then
                ' No command is issued after this; the caller reads continueProgramming and
                ' errorMessage only when the function returns False.
                continueProgramming = False
                errorMessage = "The Trim section has not been programmed. The programming process has been aborted."
                Return False
            End If

            'Check the NVM USER LOADED flag
            flagR = ReadRegister(SelectedDeviceIndex, Brother.NVM_USER_LOADED)
            Dim flagUserLoaded As Integer = GetWordRegisterValue(SelectedDeviceIndex, Brother.NVM_USER_LOADED)

            ' If User is not marked loaded, the force flag is set; the cleanup below clears it
            ' again.
            If (flagUserLoaded <> 1) Then
                flagW = WriteWordRegister(SelectedDeviceIndex, Brother.FORCE_NVM_USER_LOADED, 1)
            End If

            'Turn ON current source and gate on
            UpdateWordRegisterValue(SelectedDeviceIndex, Brother.FORCE_INFET_ISRC_ON, 1)
            UpdateWordRegisterValue(SelectedDeviceIndex, Brother.FORCE_INFET_GATE_ON, 1)
            'Keep it on, but turn infet fast off
            flagW = WriteWordRegister(SelectedDeviceIndex, Brother.FORCE_INFET_FAST_OFF, 0)
            ' Records that the setup ran, so the cleanup after the command happens only in that
            ' case.
            generatePwmEnable = True
        End If

        'Wait for 500ms
        Threading.Thread.Sleep(500)

        'Set register NVM_COMMAND
        Device(SelectedDeviceIndex).Buffer(Brother.NVM_COMMAND.Address + 1) = Hex(imageIndex).PadLeft(2, "0")
        Device(SelectedDeviceIndex).Buffer(Brother.NVM_COMMAND.Address) = "42"
        Dim byte1 As String = GetWordRegisterData(SelectedDeviceIndex, Brother.NVM_COMMAND.Address)
        ' Uses the same layout as ProgramCnfg, with the index in the high byte and code 42 in the
        ' low byte.
        flagW = i2cWriteWord(Brother.NVM_COMMAND.Address)


        'Wait for 500ms
        Threading.Thread.Sleep(500)
        flagR = i2cReadWord(Brother.NVM_COMMAND.Address)

        ' Cleanup runs before the read result is checked, so the setup is undone even when the
        ' status read failed.
        If generatePwmEnable Then

            UpdateWordRegisterValue(SelectedDeviceIndex, Brother.FORCE_INFET_ISRC_ON, 0)
            flagW = WriteWordRegister(SelectedDeviceIndex, Brother.FORCE_INFET_GATE_ON, 0)

            flagW = WriteWordRegister(SelectedDeviceIndex, Brother.FORCE_NVM_TRIM_LOADED, 0)
            flagW = WriteWordRegister(SelectedDeviceIndex, Brother.FORCE_NVM_USER_LOADED, 0)
            flagW = WriteWordRegister(SelectedDeviceIndex, Brother.DEBUG_LOCK, 0)

        End If

        If flagR <> 0 Then
            txtLog.AppendText("Error : check USB/i2c cconnection" & vbNewLine)
            Return False
        End If

        'Check NVM status

        Dim data As String = Byte2Bin((UsbIOBuffer(2)))
        ' This is the only status check: if the done bit is still clear after the fixed wait, the
        ' failure is reported as a timeout.
        If data.Substring(0, 1) = "1" Then
            If data.Substring(1, 1) = "0" Then
                ' The caller also sets this color on success.
                chkUser.BackColor = Drawing.Color.YellowGreen
                txtLog.AppendText("    programming succeeded" & vbNewLine)
                Return True
            Else
                txtLog.AppendText("   Error : programming command failed " & vbNewLine)
                Return False
            End If
        End If
        txtLog.AppendText("   Error : programming failed due to timeout" & vbNewLine)
        Return False

    End Function

    ''' <summary>
    ''' Writes TRIM_LOCK as 0, then issues command 41 for imageIndex and polls status up to 21
    ''' times, as ProgramCnfg does. btnProgram_Click calls it with 63 before rereading the device.
    ''' </summary>
    Private Function LoadOtpUser(imageIndex As Integer) As Boolean
        'Load the given user section image.

        Dim flagW, flagR As Integer

        'Set register data
        UpdateWordRegisterValue(SelectedDeviceIndex, Brother.TRIM_LOCK, 0)
        'write register
        Dim byte1 As String = GetWordRegisterData(SelectedDeviceIndex, Brother.TRIM_LOCK.Address)
        flagW = i2cWriteWord(Brother.TRIM_LOCK.Address)

        'Set register data
        Device(SelectedDeviceIndex).Buffer(Brother.NVM_COMMAND.Address + 1) = Hex(imageIndex).PadLeft(2, "0")
        Device(SelectedDeviceIndex).Buffer(Brother.NVM_COMMAND.Address) = "41"
        'write register
        byte1 = GetWordRegisterData(SelectedDeviceIndex, Brother.NVM_COMMAND.Address)
        flagW = i2cWriteWord(Brother.NVM_COMMAND.Address)

        'Loop until the command is done
        Dim retry As Integer
        Dim data1, data0 As String
        Dim flag As Integer

        'Check NVM status
        Threading.Thread.Sleep(10)
        For retry = 0 To 20
            flagR = i2cReadWord(Brother.NVM_COMMAND.Address)
            If flagR = 0 Then
                data1 = Byte2Bin((UsbIOBuffer(2)))
                If data1.Substring(0, 1) = "1" Then
                    If data1.Substring(1, 1) = "0" Then
                        txtLog.AppendText("    Read the latest User section succeeded" & vbNewLine)
                        Return True
                    Else
                        txtLog.AppendText("    Error : Read User command failed" & vbNewLine)
                        Return False
                    End If
                End If
            Else
                txtLog.AppendText("Error : check USB/i2c cconnection" & vbNewLine)
                Return False
            End If
        Next
        txtLog.AppendText("    Error : Read User command failed due to timeout" & vbNewLine)
        Return False
    End Function

    ''' <summary>
    ''' Exchanges UsbIOBuffer with the adapter. It sends the first noWriteRequest bytes, waits
    ''' writeDelay ms, then reads noReadRequest bytes back into the buffer from index 0. It returns,
    ''' and stores in UsbError, 0 on success, -1 for a short or failed transfer or an exception, and
    ''' -2 when the first byte in the buffer is nonzero.
    ''' </summary>
    Private Function UsbTxRxFast(noWriteRequest As Integer, noReadRequest As Integer, writeDelay As Integer) As Integer
        'Description: This function tx and rx data.
        'Parameters:
        '        noWriteRequest: no byte to be writen, address should start with 0x
        '        noReadRequest: no byte to be read
        '        writeDelay in mS between tx and rx

        Dim flagUsb, noByteTransfered As Integer
        Dim noBytesAtRxBuffer, noBytesAtTxBuffer As UInt32

        noBytesAtTxBuffer = 0
        noBytesAtRxBuffer = 0

        Try
            'flush I/O buffers before every read write
            flagUsb = SI_FlushBuffers(hUSBDevice, 64, 64)

            'Set up command buffer
            'Call SI_Write to send info to the CY7C63001A
            noByteTransfered = 0
            flagUsb = SI_Write(hUSBDevice, UsbIOBuffer(0), noWriteRequest, noByteTransfered, 0)
            ' A failed write returns at once, skipping the status-byte check and the final 10 ms
            ' pause.
            If (noByteTransfered <> noWriteRequest) Or (flagUsb <> 0) Then
                UsbError = -1
                'disable dirve
                Threading.Thread.Sleep(5)
                Return UsbError
            End If
            UsbError = 0 'successful

            'need to delay sometimes
            If (noReadRequest > 0) Then
                Threading.Thread.Sleep(writeDelay)
                'Call SI_Read to store flash information
                noByteTransfered = 0
                flagUsb = SI_Read(hUSBDevice, UsbIOBuffer(0), noReadRequest, noByteTransfered, 0)
                If (noByteTransfered <> noReadRequest) Or (flagUsb <> 0) Then
                    UsbError = -1
                    'disable dirve
                Else
                    UsbError = 0 'successful
                End If
            End If
        Catch ex As Exception
            UsbError = -1
            Exit Try
        End Try

        ' After a read, byte 0 of the reply is a status byte; any value of 1 or more turns an
        ' otherwise good transfer into -2.
        If Not UsbIOBuffer(0) < 1 Then
            UsbError = -2
        End If

        ' Pauses after each completed exchange before the next command can start.
        Threading.Thread.Sleep(10)
        Return UsbError
    End Function

    ''' <summary>
    ''' Builds a nine-byte request to read the register word at registerAddress from bus device
    ''' pmbusAddress, and asks for three bytes back after 5 ms. Odd addresses are aligned down to
    ''' the word start.
    ''' </summary>
    Private Function pmbReadRegisterFast(deviceFamily As String, pmbusAddress As Byte, registerAddress As Integer) As Integer
        If registerAddress Mod 2 = 1 Then
            registerAddress = registerAddress - 1
        End If

        'Read two bytes
        UsbIOBuffer(0) = &H7
        UsbIOBuffer(1) = &H0
        UsbIOBuffer(2) = &H5
        ' The 7-bit bus address is shifted left one bit, the form it takes in the address byte of
        ' a bus transfer.
        UsbIOBuffer(3) = pmbusAddress * &H2 'slave address
        UsbIOBuffer(4) = &H2
        UsbIOBuffer(5) = &H3
        UsbIOBuffer(6) = &HD0
        ' The register address goes low byte first; e.g. &H123 aligns to &H122 and sends &H22 then
        ' &H01.
        UsbIOBuffer(7) = registerAddress Mod &H100 'slave LSB
        UsbIOBuffer(8) = registerAddress \ &H100 'slave MSB

        'write noWriteRequest bytes back to CY7C63001A and read noReadReques bytes back
        Return UsbTxRxFast(9, 3, 5)
    End Function

    ''' <summary>
    ''' Builds an eleven-byte word-write request and expects a one-byte status reply. registerData
    ''' must hold at least four hex digits, high byte first; e.g. 1A2B sends &amp;H2B then &amp;H1A,
    ''' while a shorter or non-hex string throws in Substring or CByte.
    ''' </summary>
    Private Function pmbWriteRegisterFast(deviceFamily As String, pmbusAddress As Byte, registerAddress As Integer, registerData As String) As Integer
        If registerAddress Mod 2 = 1 Then
            registerAddress = registerAddress - 1
        End If

        'Write two bytes
        UsbIOBuffer(0) = &H9
        UsbIOBuffer(1) = &H0
        UsbIOBuffer(2) = &H3
        UsbIOBuffer(3) = pmbusAddress * &H2 'slave address
        UsbIOBuffer(4) = &H6
        UsbIOBuffer(5) = &HD0
        UsbIOBuffer(6) = &H4
        UsbIOBuffer(7) = registerAddress Mod &H100 'slave LSB
        UsbIOBuffer(8) = registerAddress \ &H100 'slave MSB
        UsbIOBuffer(9) = CByte("&H" & registerData.Substring(2, 2)) 'slave data[0]
        UsbIOBuffer(10) = CByte("&H" & registerData.Substring(0, 2)) 'slave data[1]

        'write noWriteRequest bytes back to CY7C63001A and read noReadReques bytes back
        Return UsbTxRxFast(11, 1, 5)

    End Function

    ''' <summary>
    ''' Sends buffer entries 0 through 254 after a six-byte header, 261 bytes in all, then waits 300
    ''' ms for a one-byte status reply. Each entry must be a hex string that fits in a byte, or
    ''' CByte throws. Returns 0, the UsbTxRxFast code, or -2 for a nonzero status byte.
    ''' </summary>
    Private Function WriteBrotherFast(deviceIndex As Integer) As Integer
        Dim registerData As String

        registerData = "00 "

        Dim flag, i, listIndex As Integer
        flag = 0

        'set up command buffer,: block write 256 bytes
        UsbIOBuffer(0) = &H3
        UsbIOBuffer(1) = &H1
        UsbIOBuffer(2) = &HD
        UsbIOBuffer(3) = Device(deviceIndex).i2cAddress * 2 'slave address
        UsbIOBuffer(4) = &H1
        UsbIOBuffer(5) = flag  'i2c command

        'Add register data
        For i = 0 To 254
            UsbIOBuffer(6 + i) = CByte("&H" & (Device(deviceIndex).Buffer(i)))
        Next

        'Write 256 bytes to CY7C63001A 
        'Need to have 300 milliseconds delay between write and read
        flag = UsbTxRxFast(261, 1, 300)
        If flag <> 0 Then
            Return flag
        Else
            If Not UsbIOBuffer(0) < 1 Then
                flag = -2
                Return flag
            End If
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Reads the whole register map. The reply is a status byte followed by 256 data bytes, each
    ''' stored in Buffer(i) as two uppercase hex digits; e.g. reply byte &amp;HA at position 1
    ''' becomes 0A in Buffer(0). The result is taken from UsbError.
    ''' </summary>
    Private Function ReadBrotherFast(deviceIndex As Integer) As Integer
        Dim flag, i, listIndex As Integer
        flag = 0

        'set up command buffer,: block read 256 bytes
        UsbIOBuffer(0) = &H4
        UsbIOBuffer(1) = &H0
        UsbIOBuffer(2) = &HC
        UsbIOBuffer(3) = Device(deviceIndex).i2cAddress * 2 'slave address
        UsbIOBuffer(4) = &H1
        UsbIOBuffer(5) = flag  'i2c command

        flag = UsbTxRxFast(6, 257, 300)
        If Not UsbIOBuffer(0) < 1 Then
            UsbError = -2
            Return UsbError
        End If

        ' Copying only on success means a failed read leaves the last buffer contents in place.
        If UsbError = 0 Then
            For i = 0 To 255
                Device(deviceIndex).Buffer(i) = Hex(UsbIOBuffer(i + 1)).PadLeft(2, "0")
            Next
        End If

        Return UsbError

    End Function
End Class
