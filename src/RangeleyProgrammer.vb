''' <summary>
''' A form that shows how many programming slots are still free in the CNFG, trim and user sections
''' of the selected device, and writes new images into the next free slot of each checked section.
''' The free counts are decoded from pointer registers held as hex strings in the shared Device
''' buffer. ReadRangeleyFast must refresh that buffer before UpdateMtpLeft paints the squares and
''' sets CnfgLeft, TrimLeft and UserLeft. btnProgram_Click turns those counts into image indexes for
''' ProgramCnfg, ProgramTrim and ProgramUser. Each of these writes an NVM command word with
''' pmbWriteRegisterFast and polls the same register with pmbReadRegisterFast. Every request built
''' here goes through the shared UsbIOBuffer, whose first two bytes give the length of the rest, low
''' byte first.
''' </summary>
Public Class RangeleyProgrammer
    Dim NoID As Integer = 0
    Dim PowerStageID(3) As CheckBox
    ''' <summary>
    ''' Five CNFG squares indexed by bit number; index 4 is the leftmost square and the first bit
    ''' UpdateMtpLeft tests.
    ''' </summary>
    Dim lblCnfgSquare(4) As Label
    ''' <summary>
    ''' Three trim squares indexed by bit number, with index 2 leftmost.
    ''' </summary>
    Dim lblTrimSquare(2) As Label
    ''' <summary>
    ''' 25 user squares; indexes 0 to 15 follow bits 15 down to 0 of NVM_PTR_USER_LSB and indexes 16
    ''' to 24 follow bits 0 to 8 of NVM_PTR_USER_MSB.
    ''' </summary>
    Dim lblUserSquare(24) As Label
    ''' <summary>
    ''' Free CNFG slots counted by UpdateMtpLeft; btnProgram_Click programs image 5 - CnfgLeft, so 5
    ''' free slots means image 0.
    ''' </summary>
    Dim CnfgLeft As Integer
    ''' <summary>
    ''' Free trim slots; the next trim image is 3 - TrimLeft.
    ''' </summary>
    Dim TrimLeft As Integer
    ''' <summary>
    ''' Free user slots; the next user image is 25 - UserLeft.
    ''' </summary>
    Dim UserLeft As Integer
    Dim NoImages As Integer
    ''' <summary>
    ''' Builds the squares from whatever the device buffer already holds; the device itself is read
    ''' only when btnCheckMtpLeft is pressed.
    ''' </summary>
    Private Sub MultiDeviceProgrammer_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = Device(SelectedDeviceIndex).PartNumber.ToString + " Programmer"
        ' The CNFG and trim boxes are switched on only for these two user levels; for any other
        ' level they keep their designer state.
        If Board.UserLevel = "ICDESIGN" Or Board.UserLevel = "POWERUSER" Then
            chkTrim.Enabled = True
            chkCnfg.Enabled = True
        End If
        ' Removing before adding stops a repeated load from stacking a second set of labels on the
        ' form; on the first load the arrays are empty and nothing is removed.
        RemoveMtpLeftSquare()
        AddMtpLeftSquare()
        UpdateMtpLeft()
    End Sub
    Private Sub AddMtpLeftSquare()
        Dim i As Integer
        ' Squares are 14 wide on a 13 step, so neighbours share a border line. The loop places
        ' them left to right but stores each one at 4 - i, so the label text and the array index
        ' are both the bit number.
        For i = 0 To 4
            ' Add square on UI
            Dim myLabel As New Label
            myLabel.AutoSize = False
            myLabel.Anchor = AnchorStyles.None
            myLabel.BackColor = Color.LightGray
            myLabel.Font = New Font("Arial", 5, FontStyle.Regular)
            myLabel.BorderStyle = BorderStyle.FixedSingle
            myLabel.Location = New Point(CInt((89 + 13 * i) * Xscale), CInt(6 * Yscale))
            myLabel.Size = New Size(CInt(14 * Xscale), CInt(14 * Yscale))
            myLabel.Text = (4 - i).ToString
            myLabel.TextAlign = ContentAlignment.MiddleCenter
            myLabel.Name = "lblCnfgLeft" & i.ToString
            lblCnfgSquare(4 - i) = myLabel
            Me.Controls.Add(myLabel)

        Next
        For i = 0 To 2
            ' Add square on UI
            Dim myLabel As New Label
            myLabel.AutoSize = False
            myLabel.Anchor = AnchorStyles.None
            myLabel.BackColor = Color.LightGray
            myLabel.Font = New Font("Arial", 5, FontStyle.Regular)
            myLabel.BorderStyle = BorderStyle.FixedSingle
            myLabel.Location = New Point(CInt((89 + 13 * i) * Xscale), CInt(27 * Yscale))
            myLabel.Size = New Size(CInt(14 * Xscale), CInt(14 * Yscale))
            myLabel.Text = (2 - i).ToString
            myLabel.TextAlign = ContentAlignment.MiddleCenter
            myLabel.Name = "lblTrimLeft" & i.ToString
            lblTrimSquare(2 - i) = myLabel
            Me.Controls.Add(myLabel)

        Next

        For i = 0 To 24
            Dim myLabel As New Label
            myLabel.AutoSize = False
            myLabel.Anchor = AnchorStyles.None
            myLabel.BackColor = Color.LightGray
            myLabel.Font = New Font("Arial", 5, FontStyle.Regular)
            myLabel.BorderStyle = BorderStyle.FixedSingle
            ' User squares run right to left with an extra 4-unit gap after every fourth one: i =
            ' 0 sits at 425, i = 4 at 425 - 52 - 4 = 369, and i = 24 at 425 - 312 - 24 = 89, level
            ' with the leftmost CNFG and trim squares.
            myLabel.Location = New Point(CInt((425 - 13 * i - (i \ 4) * 4) * Xscale), CInt(48 * Yscale))
            myLabel.Size = New Size(CInt(14 * Xscale), CInt(14 * Yscale))
            myLabel.Text = (i).ToString
            myLabel.TextAlign = ContentAlignment.MiddleCenter
            myLabel.Name = "lblUserLeft" & i.ToString
            lblUserSquare(i) = myLabel
            Me.Controls.Add(myLabel)

        Next

    End Sub
    ''' <summary>
    ''' Element 0 being Nothing means AddMtpLeftSquare has not run yet, so there is nothing to take
    ''' off the form.
    ''' </summary>
    Private Sub RemoveMtpLeftSquare()
        Dim myControl As Control
        If Not IsNothing(lblTrimSquare(0)) Then
            For Each myControl In lblTrimSquare
                Me.Controls.Remove(myControl)
            Next
        End If
        If Not IsNothing(lblCnfgSquare(0)) Then
            For Each myControl In lblCnfgSquare
                Me.Controls.Remove(myControl)
            Next
        End If
        If Not IsNothing(lblUserSquare(0)) Then
            For Each myControl In lblUserSquare
                Me.Controls.Remove(myControl)
            Next
        End If
    End Sub
    ''' <summary>
    ''' Decodes the three pointer words from the cached buffer into free slot counts. Each pointer
    ''' is scanned from its top bit down and the scan stops at the first set bit, so a count is the
    ''' number of clear bits above the highest set bit.
    ''' </summary>
    Private Sub UpdateMtpLeft()
        Dim MtpPtrValue As Integer
        Dim i As Integer
        CnfgLeft = 0
        ' Example: NVM_PTR_CNFG = 3 (binary 00011). Bits 4, 3 and 2 test as zero and turn green,
        ' and bit 1 stops the scan, so CnfgLeft = 3 and the next CNFG image is 5 - 3 = 2. A value
        ' of 0 gives 5 free slots; any value of 16 or more gives 0.
        MtpPtrValue = GetWordRegisterValue(SelectedDeviceIndex, Rangeley.NVM_PTR_CNFG)
        ' Everything is greyed first so that slots used since the last refresh lose their green.
        For i = 0 To 4
            lblCnfgSquare(i).BackColor = Color.LightGray
        Next
        For i = 4 To 0 Step -1
            If MtpPtrValue \ CLng(2 ^ i) = 0 Then
                lblCnfgSquare(i).BackColor = Color.YellowGreen
                CnfgLeft += 1
            Else
                Exit For
            End If
            ' Dropping bit i makes the next division by 2^(i-1) test only bit i - 1.
            MtpPtrValue = CInt(MtpPtrValue Mod 2 ^ i)

        Next
        lblCnfgLeft.Text = CnfgLeft.ToString
        TrimLeft = 0
        MtpPtrValue = GetWordRegisterValue(SelectedDeviceIndex, Rangeley.NVM_PTR_TRIM)
        For i = 0 To 2
            lblTrimSquare(i).BackColor = Color.LightGray
        Next
        ' The trim scan works the same way over three bits. A pointer of 1 leaves bits 2 and 1
        ' clear, giving TrimLeft = 2 and trim image 1.
        For i = 2 To 0 Step -1
            If MtpPtrValue \ CLng(2 ^ i) = 0 Then
                lblTrimSquare(i).BackColor = Color.YellowGreen
                TrimLeft += 1
            Else
                Exit For
            End If
            MtpPtrValue = CInt(MtpPtrValue Mod 2 ^ i)

        Next
        lblTrimLeft.Text = TrimLeft.ToString
        UserLeft = 0
        For i = 0 To 24
            lblUserSquare(i).BackColor = Color.LightGray

        Next
        MtpPtrValue = GetWordRegisterValue(SelectedDeviceIndex, Rangeley.NVM_PTR_USER_MSB)
        ' The user pointers are read relative to CNFG_FIRST_USER_IMAGE. A nonzero MSB pointer is
        ' shifted by that offset before decoding; a zero MSB pointer stays zero, so all nine MSB
        ' squares show as free.
        Dim Conf_start As Integer = GetWordRegisterValue(SelectedDeviceIndex, Rangeley.CNFG_FIRST_USER_IMAGE)
        Dim UserMsbUsed As Boolean = False
        If MtpPtrValue <> 0 Then
            MtpPtrValue += Conf_start
        End If
        ' The nine MSB squares are decoded first. If any of their bits is set, only the free MSB
        ' squares above it are counted and the LSB pointer is not examined.
        For i = 8 To 0 Step -1
            If MtpPtrValue \ CLng(2 ^ i) = 0 Then
                lblUserSquare(i + 16).BackColor = Color.YellowGreen
                UserLeft += 1
            Else
                UserMsbUsed = True
                Exit For
            End If
            MtpPtrValue = CInt(MtpPtrValue Mod 2 ^ i)

        Next
        If Not UserMsbUsed Then
            MtpPtrValue = GetWordRegisterValue(SelectedDeviceIndex, Rangeley.NVM_PTR_USER_LSB)
            ' An LSB pointer equal to &HF is decoded as it stands; any other value has the
            ' CNFG_FIRST_USER_IMAGE offset added.
            If CInt(MtpPtrValue) <> &HF Then
                MtpPtrValue = CInt(MtpPtrValue + Conf_start)
            End If
            ' Example: an MSB pointer of 0 gives 9 free squares. An LSB value of &H00FF after the
            ' offset has bits 15 to 8 clear, which adds 8 more. UserLeft is then 17, and
            ' btnProgram_Click would program user image 25 - 17 = 8.
            For i = 15 To 0 Step -1
                If MtpPtrValue \ CLng(2 ^ i) = 0 Then
                    lblUserSquare(i).BackColor = Color.YellowGreen
                    UserLeft += 1
                Else
                    Exit For
                End If
                MtpPtrValue = CInt(MtpPtrValue Mod 2 ^ i)

            Next
            ' The section boxes are reset to white only on this path, where the MSB pointer had no
            ' set bit.
            chkCnfg.BackColor = Color.White
            chkTrim.BackColor = Color.White
            chkUser.BackColor = Color.White
        End If

        lblUserLeft.Text = UserLeft.ToString

    End Sub

    ''' <summary>
    ''' The orange back colour works as a busy flag, so a click made while a transfer is running is
    ''' ignored. Program is enabled only after a successful read, so the counts it uses come from
    ''' data that was just read.
    ''' </summary>
    Private Sub btnCheckMtpLeft_Click(sender As Object, e As EventArgs) Handles btnCheckMtpLeft.Click
        If btnCheckMtpLeft.BackColor <> Color.Orange Then
            btnCheckMtpLeft.BackColor = Color.Orange
            Dim ErrorCode As Integer = ReadRangeleyFast(SelectedDeviceIndex)
            If ErrorCode = 0 Then
                txtLog.Text = "    MTP left updated correctly. Ready for programming."
                UpdateMtpLeft()
                btnProgram.Enabled = True
            Else
                txtLog.Text = "    Error : Check i2c/USB connections and the device Vcc"
            End If
            btnCheckMtpLeft.BackColor = Color.White
        End If
    End Sub

    ''' <summary>
    ''' Programs the checked sections in the order CNFG, trim, user, each into the next free image
    ''' as counted by the last UpdateMtpLeft. Orange on the button is the same busy flag used by
    ''' btnCheckMtpLeft_Click.
    ''' </summary>
    Private Sub btnProgram_Click(sender As Object, e As EventArgs) Handles btnProgram.Click

        If btnProgram.BackColor <> Color.Orange Then
            btnProgram.BackColor = Color.Orange
            Dim UserImage As Integer
            Dim ErrorCode As Integer
            Dim Response As MsgBoxResult
            txtLog.Text = "Programming ..." & vbCrLf
            chkCnfg.BackColor = Color.White
            chkTrim.BackColor = Color.White
            chkUser.BackColor = Color.White
            ' The button colour is restored before leaving, so the busy check lets a later click
            ' through.
            If chkCnfg.Checked = False And chkUser.Checked = False And chkTrim.Checked = False Then
                txtLog.AppendText("    Please check User and/or CNFG section first." & vbCrLf)
                txtLog.AppendText("Programming aborted" & vbCrLf)
                btnProgram.BackColor = Color.White

                Exit Sub
            End If

            ' A checked section with no free slot is skipped without any log line.
            If chkCnfg.Checked = True And CnfgLeft > 0 Then
                txtLog.AppendText("Program CNFG section image " & (5 - CnfgLeft).ToString & vbCrLf)

                If ProgramCnfg(5 - CnfgLeft) = True Then
                    chkCnfg.BackColor = Color.YellowGreen
                Else
                    chkCnfg.BackColor = Color.Tomato
                End If

            End If

            If chkTrim.Checked = True And TrimLeft > 0 Then
                txtLog.AppendText("Program trim section image " & (3 - TrimLeft).ToString & vbCrLf)

                If ProgramTrim(3 - TrimLeft) = True Then
                    chkTrim.BackColor = Color.YellowGreen
                Else
                    chkTrim.BackColor = Color.Tomato
                End If

            End If

            ' Each user image is tried twice. After a second failure, the user may move on: the
            ' device is read again, the squares are redrawn and the loop tries UserImage + 1.
            ' Image 24 is the last one, so a failure there ends the loop without asking.
            UserImage = 25 - UserLeft
            Do While chkUser.Checked = True And UserImage < 25
                txtLog.AppendText("Program User section image " & UserImage.ToString & vbCrLf)
                If ProgramUser(0, UserImage) = True Then
                    chkUser.BackColor = Color.YellowGreen
                    Exit Do
                Else
                    txtLog.AppendText("Program User section image " & UserImage.ToString & " - Attempt #2" & vbCrLf)
                    If ProgramUser(0, UserImage) = True Then
                        chkUser.BackColor = Color.YellowGreen
                        Exit Do
                    Else
                        chkUser.BackColor = Color.Red
                        txtLog.AppendText("Error: Program User section image " & UserImage.ToString & " Failed" & vbCrLf)
                        ErrorCode = -1
                        If UserImage < 24 Then
                            Response = MsgBox("Programming for the User Section Image " & UserImage.ToString & " failed. Would you like to attempt to program the next section?", MsgBoxStyle.YesNo, "Programming Failed")
                            If Response = MsgBoxResult.Yes Then
                                ' The reread also changes UserLeft, but the loop goes on from its
                                ' own incremented UserImage and does not recompute 25 - UserLeft.
                                ErrorCode = ReadRangeleyFast(SelectedDeviceIndex)
                                If ErrorCode = 0 Then
                                    txtLog.AppendText("    MTP left updated correctly. Ready for programming." & vbCrLf)
                                    UpdateMtpLeft()
                                    btnProgram.Enabled = True
                                    UserImage += 1
                                Else
                                    txtLog.AppendText("    Error : Check i2c/USB connections and the device Vcc" & vbCrLf)
                                    btnCheckMtpLeft.BackColor = Color.White

                                    Exit Do
                                End If
                            Else
                                txtLog.AppendText("User aborted programming attempt." & vbCrLf)
                                Exit Do
                            End If
                        Else
                            txtLog.AppendText("    The User section has no more write locations available." & vbCrLf)
                            txtLog.AppendText("    You will need a new device to program a new configuration file." & vbCrLf)
                            Exit Do
                        End If
                    End If
                End If

            Loop

            ' UserImage is already 25 here when no user slot was free at the start, even if User
            ' was unchecked, because the loop is skipped and the value is left unchanged.
            If UserImage >= 25 Then
                txtLog.AppendText("    The User section has no more write locations available." & vbCrLf)
                txtLog.AppendText("    You will need a new device to program a new configuration file." & vbCrLf)
            End If

            ' After programming, image &H3F is loaded with LoadOtpUser, the device is read back
            ' and the squares are redrawn. Program is then disabled, so another run first needs a
            ' fresh check of the remaining slots.
            LoadOtpUser(&H3F)
            ReadRangeleyFast(SelectedDeviceIndex)
            UpdateMtpLeft()
            txtLog.AppendText("Programming done")
            btnProgram.BackColor = Color.White
            btnProgram.Enabled = False

        End If
    End Sub
    ''' <summary>
    ''' Return the word$ attached to the designated address in the register map
    ''' </summary>
    ''' <param name="deviceIndex"></param>
    ''' <param name="address"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetWordRegisterData(deviceIndex As Integer, address As Integer) As String
        ' Rounds an odd address down to its word start, then returns the high byte before the low
        ' byte. Example: address &H21 becomes &H20; with Buffer(&H20) = "12" and Buffer(&H21) =
        ' "03" the result is "0312", the form pmbWriteRegisterFast takes.
        address = address - address Mod 2
        Return Device(deviceIndex).Buffer(address + 1) & Device(deviceIndex).Buffer(address)
    End Function
    ''' <summary>
    ''' program one of the Cnfg images
    ''' </summary>
    ''' <param name="imageIndex"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ProgramCnfg(imageIndex As Integer) As Boolean
        ' Puts the image index in the high byte of NVM_COMMAND and command code "12" in the low
        ' byte, sends the word, then polls the same register. In the reply's high byte, as turned
        ' into text by Byte2Bin, a first character of "1" ends the wait and the second character
        ' gives success ("0") or failure.
        Dim seconds As Integer
        Dim ackBits As String
        Dim registerData As String
        Dim ErrorCode As Integer
        ' load command data
        Device(SelectedDeviceIndex).Buffer(Rangeley.NVM_COMMAND.Address + 1) = Hex(imageIndex).PadLeft(2, "0")
        ' With image 2 the buffer holds "02" over "12", so GetWordRegisterData gives "0212".
        Device(SelectedDeviceIndex).Buffer(Rangeley.NVM_COMMAND.Address) = "12"
        registerData = GetWordRegisterData(SelectedDeviceIndex, Rangeley.NVM_COMMAND.Address)
        ErrorCode = pmbWriteRegisterFast(Device(SelectedDeviceIndex).Family, Device(SelectedDeviceIndex).LoopNumber(0).PMBusAddress, Rangeley.NVM_COMMAND.Address, registerData)
        ' verification to confirm command completed
        Threading.Thread.Sleep(10)
        ' There is no wait of its own between the 31 reads; the pace comes from the delays inside
        ' UsbTxRxFast, not from seconds. Any read error ends the wait at once.
        For seconds = 0 To 30
            ErrorCode = pmbReadRegisterFast(Device(SelectedDeviceIndex).Family, Device(SelectedDeviceIndex).LoopNumber(0).PMBusAddress, Rangeley.NVM_COMMAND.Address)
            If ErrorCode = 0 Then
                ' UsbIOBuffer(2) is the register's high byte: ProgramUser stores reply index 1 at
                ' the even address and index 2 at the odd one, which GetWordRegisterData treats as
                ' the high byte.
                ackBits = Byte2Bin(UsbIOBuffer(2))
                If ackBits.Substring(0, 1) = "1" Then
                    If ackBits.Substring(1, 1) = "0" Then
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
        Next
        txtLog.AppendText("   Error : programming failed due to timeout" & vbCrLf)
        Return False
    End Function
    ''' <summary>
    ''' Program one of the Trim image
    ''' </summary>
    ''' <param name="imageIndex"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ProgramTrim(imageIndex As Integer) As Boolean
        ' Uses the same handshake as ProgramCnfg, with command code "22" and a 100 ms pause before
        ' polling.
        Dim seconds As Integer
        Dim ackBits As String
        Dim registerData As String
        Dim ErrorCode As Integer
        ' load command data
        Device(SelectedDeviceIndex).Buffer(Rangeley.NVM_COMMAND.Address + 1) = Hex(imageIndex).PadLeft(2, "0")
        ' Image 1 from btnProgram_Click gives the word "0122".
        Device(SelectedDeviceIndex).Buffer(Rangeley.NVM_COMMAND.Address) = "22"
        registerData = GetWordRegisterData(SelectedDeviceIndex, Rangeley.NVM_COMMAND.Address)
        ErrorCode = pmbWriteRegisterFast(Device(SelectedDeviceIndex).Family, Device(SelectedDeviceIndex).LoopNumber(0).PMBusAddress, Rangeley.NVM_COMMAND.Address, registerData)
        ' verification to confirm command completed
        Threading.Thread.Sleep(100)
        For seconds = 0 To 30
            ErrorCode = pmbReadRegisterFast(Device(SelectedDeviceIndex).Family, Device(SelectedDeviceIndex).LoopNumber(0).PMBusAddress, Rangeley.NVM_COMMAND.Address)
            If ErrorCode = 0 Then
                ackBits = Byte2Bin(UsbIOBuffer(2))
                If ackBits.Substring(0, 1) = "1" Then
                    If ackBits.Substring(1, 1) = "0" Then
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
        Next
        txtLog.AppendText("   Error : programming failed due to timeout" & vbCrLf)
        Return False
    End Function
    ''' <summary>
    ''' Program a User image
    ''' </summary>
    ''' <param name="listIndex"> Zero dedicated to the previous generation code. Here, the index is always zero and is not used</param>
    ''' <param name="imageIndex">Id of user image to program</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ProgramUser(listIndex As Integer, imageIndex As Integer) As Boolean
        ' Sets TRIM_LOCK and I2C_PMB_ADDR_LOCK to 0 in the buffer and writes them to the device.
        ' It then offers the try-password word if needed, writes command code "42" with the image
        ' index in the high byte, and checks the result once after 500 ms.
        Dim seconds As Integer
        Dim ackBits As String
        Dim registerData As String
        Dim ErrorCode As Integer


        UpdateWordRegisterValue(SelectedDeviceIndex, Rangeley.TRIM_LOCK, 0)
        registerData = GetWordRegisterData(SelectedDeviceIndex, Rangeley.TRIM_LOCK.Address)
        ErrorCode = pmbWriteRegisterFast(Device(SelectedDeviceIndex).Family, Device(SelectedDeviceIndex).LoopNumber(0).PMBusAddress, Rangeley.TRIM_LOCK.Address, registerData)
        UpdateWordRegisterValue(SelectedDeviceIndex, Rangeley.I2C_PMB_ADDR_LOCK, 0)
        registerData = GetWordRegisterData(SelectedDeviceIndex, Rangeley.I2C_PMB_ADDR_LOCK.Address)
        ErrorCode = pmbWriteRegisterFast(Device(SelectedDeviceIndex).Family, Device(SelectedDeviceIndex).LoopNumber(0).PMBusAddress, Rangeley.I2C_PMB_ADDR_LOCK.Address, registerData)
        'Check if the password has already been entered
        ErrorCode = pmbReadRegisterFast(Device(SelectedDeviceIndex).Family, Device(SelectedDeviceIndex).LoopNumber(0).PMBusAddress, Rangeley.TRIM_PASSWORD_CORRECT.Address)
        If ErrorCode = 0 Then
            ' The word read back is stored at the even address, so GetWordRegisterValue below sees
            ' the value just read rather than the cached one.
            Dim passwordAddress As Integer = Rangeley.TRIM_PASSWORD_CORRECT.Address - Rangeley.TRIM_PASSWORD_CORRECT.Address Mod 2
            Device(SelectedDeviceIndex).Buffer(passwordAddress) = Hex(UsbIOBuffer(1)).PadLeft(2, "0")
            Device(SelectedDeviceIndex).Buffer(passwordAddress + 1) = Hex(UsbIOBuffer(2)).PadLeft(2, "0")
        End If

        ' A failed read is treated like a zero, so the try-password word is written whenever the
        ' password state is unknown.
        If ErrorCode <> 0 OrElse GetWordRegisterValue(SelectedDeviceIndex, Rangeley.TRIM_PASSWORD_CORRECT) = 0 Then

            ErrorCode = pmbWriteRegisterFast(Device(SelectedDeviceIndex).Family, Device(SelectedDeviceIndex).LoopNumber(0).PMBusAddress, Rangeley.TRIM_TRY_PASSWORD.Address, "A55A")

        End If
        ' load command data
        Device(SelectedDeviceIndex).Buffer(Rangeley.NVM_COMMAND.Address + 1) = Hex(imageIndex).PadLeft(2, "0")
        Device(SelectedDeviceIndex).Buffer(Rangeley.NVM_COMMAND.Address) = "42"
        registerData = GetWordRegisterData(SelectedDeviceIndex, Rangeley.NVM_COMMAND.Address)
        ErrorCode = pmbWriteRegisterFast(Device(SelectedDeviceIndex).Family, Device(SelectedDeviceIndex).LoopNumber(0).PMBusAddress, Rangeley.NVM_COMMAND.Address, registerData)
        ' verification to confirm command completed
        Threading.Thread.Sleep(500)

        ' Unlike ProgramCnfg, there is a single status read. If its first flag character is not
        ' "1", the code falls through to the timeout branch at the end.
        ErrorCode = pmbReadRegisterFast(Device(SelectedDeviceIndex).Family, Device(SelectedDeviceIndex).LoopNumber(0).PMBusAddress, Rangeley.NVM_COMMAND.Address)
        If ErrorCode = 0 Then
            ackBits = Byte2Bin(UsbIOBuffer(2))
            If ackBits.Substring(0, 1) = "1" Then
                If ackBits.Substring(1, 1) = "0" Then
                    chkUser.BackColor = Color.YellowGreen
                    txtLog.AppendText("    programming succeeded" & vbCrLf)
                    ' Every exit path sets TRIM_LOCK back to 1 and writes "0000" to
                    ' TRIM_TRY_PASSWORD; I2C_PMB_ADDR_LOCK keeps the 0 written on entry.
                    UpdateWordRegisterValue(SelectedDeviceIndex, Rangeley.TRIM_LOCK, 1)
                    registerData = GetWordRegisterData(SelectedDeviceIndex, Rangeley.TRIM_LOCK.Address)
                    ErrorCode = pmbWriteRegisterFast(Device(SelectedDeviceIndex).Family, Device(SelectedDeviceIndex).LoopNumber(0).PMBusAddress, Rangeley.TRIM_LOCK.Address, registerData)

                    UpdateWordRegisterValue(SelectedDeviceIndex, Rangeley.TRIM_TRY_PASSWORD, 0)
                    ErrorCode = pmbWriteRegisterFast(Device(SelectedDeviceIndex).Family, Device(SelectedDeviceIndex).LoopNumber(0).PMBusAddress, Rangeley.TRIM_TRY_PASSWORD.Address, "0000")


                    Return True
                Else
                    txtLog.AppendText("   Error : programming command failed " & vbCrLf)
                    UpdateWordRegisterValue(SelectedDeviceIndex, Rangeley.TRIM_LOCK, 1)
                    registerData = GetWordRegisterData(SelectedDeviceIndex, Rangeley.TRIM_LOCK.Address)
                    ErrorCode = pmbWriteRegisterFast(Device(SelectedDeviceIndex).Family, Device(SelectedDeviceIndex).LoopNumber(0).PMBusAddress, Rangeley.TRIM_LOCK.Address, registerData)

                    UpdateWordRegisterValue(SelectedDeviceIndex, Rangeley.TRIM_TRY_PASSWORD, 0)
                    ErrorCode = pmbWriteRegisterFast(Device(SelectedDeviceIndex).Family, Device(SelectedDeviceIndex).LoopNumber(0).PMBusAddress, Rangeley.TRIM_TRY_PASSWORD.Address, "0000")

                    Return False
                End If
            End If
        Else
            txtLog.AppendText("Error : check USB/i2c cconnection" & vbCrLf)
            UpdateWordRegisterValue(SelectedDeviceIndex, Rangeley.TRIM_LOCK, 1)
            registerData = GetWordRegisterData(SelectedDeviceIndex, Rangeley.TRIM_LOCK.Address)
            ErrorCode = pmbWriteRegisterFast(Device(SelectedDeviceIndex).Family, Device(SelectedDeviceIndex).LoopNumber(0).PMBusAddress, Rangeley.TRIM_LOCK.Address, registerData)

            UpdateWordRegisterValue(SelectedDeviceIndex, Rangeley.TRIM_TRY_PASSWORD, 0)
            ErrorCode = pmbWriteRegisterFast(Device(SelectedDeviceIndex).Family, Device(SelectedDeviceIndex).LoopNumber(0).PMBusAddress, Rangeley.TRIM_TRY_PASSWORD.Address, "0000")
            Return False
        End If
        txtLog.AppendText("   Error : programming failed due to timeout" & vbCrLf)
        UpdateWordRegisterValue(SelectedDeviceIndex, Rangeley.TRIM_LOCK, 1)
        registerData = GetWordRegisterData(SelectedDeviceIndex, Rangeley.TRIM_LOCK.Address)
        ErrorCode = pmbWriteRegisterFast(Device(SelectedDeviceIndex).Family, Device(SelectedDeviceIndex).LoopNumber(0).PMBusAddress, Rangeley.TRIM_LOCK.Address, registerData)

        UpdateWordRegisterValue(SelectedDeviceIndex, Rangeley.TRIM_TRY_PASSWORD, 0)
        ErrorCode = pmbWriteRegisterFast(Device(SelectedDeviceIndex).Family, Device(SelectedDeviceIndex).LoopNumber(0).PMBusAddress, Rangeley.TRIM_TRY_PASSWORD.Address, "0000")
        Return False
    End Function
    ''' <summary>
    ''' Copy the image defined by the imageIndex to the USER active buffer in RAM.
    ''' </summary>
    ''' <param name="imageIndex"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function LoadOtpUser(imageIndex As Integer) As Boolean
        ' Clears TRIM_LOCK, sends command code "41" with the image index in the high byte, and
        ' polls up to 21 times with the same flag test as ProgramCnfg. btnProgram_Click calls it
        ' with &H3F after programming; TRIM_LOCK is not set back to 1 here.
        Dim seconds As Integer
        Dim ackBits As String
        Dim registerData As String
        Dim ErrorCode As Integer
        UpdateWordRegisterValue(SelectedDeviceIndex, Rangeley.TRIM_LOCK, 0)
        registerData = GetWordRegisterData(SelectedDeviceIndex, Rangeley.TRIM_LOCK.Address)
        ErrorCode = pmbWriteRegisterFast(Device(SelectedDeviceIndex).Family, Device(SelectedDeviceIndex).LoopNumber(0).PMBusAddress, Rangeley.TRIM_LOCK.Address, registerData)
        ' load command data
        Device(SelectedDeviceIndex).Buffer(Rangeley.NVM_COMMAND.Address + 1) = Hex(imageIndex).PadLeft(2, "0")
        Device(SelectedDeviceIndex).Buffer(Rangeley.NVM_COMMAND.Address) = "41"
        registerData = GetWordRegisterData(SelectedDeviceIndex, Rangeley.NVM_COMMAND.Address)
        ErrorCode = pmbWriteRegisterFast(Device(SelectedDeviceIndex).Family, Device(SelectedDeviceIndex).LoopNumber(0).PMBusAddress, Rangeley.NVM_COMMAND.Address, registerData)
        ' verification to confirm command completed
        Threading.Thread.Sleep(10)
        For seconds = 0 To 20
            ErrorCode = pmbReadRegisterFast(Device(SelectedDeviceIndex).Family, Device(SelectedDeviceIndex).LoopNumber(0).PMBusAddress, Rangeley.NVM_COMMAND.Address)
            If ErrorCode = 0 Then
                ackBits = Byte2Bin(UsbIOBuffer(2))
                If ackBits.Substring(0, 1) = "1" Then
                    If ackBits.Substring(1, 1) = "0" Then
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
        Next
        txtLog.AppendText("    Error : Read User command failed due to timeout" & vbCrLf)
        Return False
    End Function
    ''' <summary>
    ''' Perform a Tx/Rx between the USBXpressHost DLL and the Subsystem
    ''' </summary>
    ''' <param name="noWriteRequest">Number of bytes to be written</param>
    ''' <param name="noReadRequest">Number of bytes to be read</param>
    ''' <param name="writeDelay">Waiting time between Tx and Rx in mS</param>
    ''' <returns>Zero when no error has been detected during the transaction, unless a non-zero error code</returns>
    ''' <remarks></remarks>
    Private Function UsbTxRxFast(noWriteRequest As Integer, noReadRequest As Integer, writeDelay As Integer) As Integer
        ' Sends the first noWriteRequest bytes of UsbIOBuffer, waits writeDelay ms, then reads
        ' noReadRequest bytes into the start of the same buffer, so the reply replaces the
        ' request. The result is also left in the shared UsbError: -1 for a short or failed
        ' transfer or an exception, -2 for a nonzero byte 0, 0 otherwise.
        Dim usbStatus As Integer
        Dim numBytesWritten As Integer
        Dim numBytesToRead As UInt32 = 0
        Dim numBytesRead As UInt32 = 0
        Try
            ' Clear Input and Output buffers
            SI_FlushBuffers(hUSBDevice, 64, 64)
            'get a fresh start on the previous transaction
            numBytesWritten = 0
            ' Write the command to the USB Data Card
            usbStatus = SI_Write(hUSBDevice, UsbIOBuffer(0), noWriteRequest, numBytesWritten, 0)
            ' A failed write returns at once, which skips both the status byte test and the
            ' trailing 10 ms pause.
            If (numBytesWritten <> noWriteRequest) Or usbStatus <> 0 Then
                UsbError = -1
                Threading.Thread.Sleep(5)
                Return UsbError
            Else
                UsbError = 0
            End If
            If noReadRequest > 0 Then
                'wait before retrieving the response
                Threading.Thread.Sleep(writeDelay)
                ' get a fresh start on the transaction
                numBytesWritten = 0
                usbStatus = SI_Read(hUSBDevice, UsbIOBuffer(0), noReadRequest, numBytesWritten, 0)
                If numBytesWritten <> noReadRequest Or usbStatus <> 0 Then
                    UsbError = -1
                Else
                    UsbError = 0
                End If
            End If
        Catch ex As Exception
            UsbError = -1
        End Try
        ' After a read, byte 0 is the subsystem's status byte. Every caller in this class asks for
        ' at least one reply byte, so on success this test sees the reply and not the request
        ' length.
        If UsbIOBuffer(0) >= 1 Then
            UsbError = -2
        End If
        ' This pause follows every transaction that got past the write. Together with the 5 ms
        ' read delay, each poll in ProgramCnfg, ProgramTrim and LoadOtpUser takes at least about
        ' 15 ms.
        Threading.Thread.Sleep(10)
        Return UsbError
    End Function
    ''' <summary>
    ''' Read the designated register in the PWM subsystem
    ''' </summary>
    ''' <param name="deviceFamily"></param>
    ''' <param name="pmbusAddress"></param>
    ''' <param name="registerAddress">Register address. If the request length is more than 1 byte, the MSB is assumed to be at "registerAddress + 1</param>
    ''' <returns></returns>
    ''' <remarks>In the current release, all the register address are even. The Odd address are used when a byte needs to be accessed in the context of a word process only. It is not expected that a register is identified by an odd address</remarks>
    Private Function pmbReadRegisterFast(deviceFamily As String, pmbusAddress As Byte, registerAddress As Integer) As Integer

        ' Registers are word aligned, so an odd address is moved down to its even partner.
        If (registerAddress Mod 2 = 1) Then
            registerAddress -= 1
        End If
        ' Code to write all registers 
        UsbIOBuffer(0) = 7
        ' Bytes 0 and 1 give the length of the rest of the request, low byte first: 9 bytes are
        ' sent, so 7.
        UsbIOBuffer(1) = 0 '0x00
        UsbIOBuffer(2) = 5 '0x05  ' PMB_READ
        ' The 7-bit bus address is doubled into its 8-bit form.
        UsbIOBuffer(3) = pmbusAddress * 2 '( deviceId on 8 bits)
        UsbIOBuffer(4) = 2 '0x02  ' Device Address Length = 2
        UsbIOBuffer(5) = 3 '0x03  ' Register Address Length = 3
        UsbIOBuffer(6) = &HD0  ' Command Type for PMBus device
        ' The register address is split into a low byte and a middle byte; for example, &H1A4
        ' gives &HA4 and then &H01.
        UsbIOBuffer(7) = registerAddress Mod 256 ' Device Address low
        UsbIOBuffer(8) = registerAddress \ 256 ' Device Address middle
        ' Three reply bytes are read after 5 ms: the status byte, then the two data bytes that
        ' ProgramUser stores as the register's low and high bytes.
        Return UsbTxRxFast(9, 3, 5)
    End Function
    ''' <summary>
    ''' Write a word value to the designated register of the Subsystem
    ''' </summary>
    ''' <param name="deviceFamily"></param>
    ''' <param name="pmbusAddress"></param>
    ''' <param name="registerAddress">Address of the register</param>
    ''' <param name="registerData">Word value written to this register</param>
    ''' <returns></returns>
    ''' <remarks>In the current release, all the register address are even. The Odd address are used when a byte needs to be accessed in the context of a word process only. It is not expected that a register is identified by an odd address</remarks>
    Private Function pmbWriteRegisterFast(deviceFamily As String, pmbusAddress As Byte, registerAddress As Integer, registerData As String) As Integer

        ' Padding turns a short hex string into a full word: "312" becomes "0312" and is sent as
        ' low byte &H12, then high byte &H03.
        registerData = registerData.PadLeft(4, "0")
        If (registerAddress Mod 2 = 1) Then
            registerAddress -= 1
        End If
        ' Code to write all registers
        UsbIOBuffer(0) = 9
        ' Bytes 0 and 1 give 9, the length of the 11-byte request after them.
        UsbIOBuffer(1) = 0                     '0x00
        UsbIOBuffer(2) = 3                     '0x03  ' PMB_WRITE
        UsbIOBuffer(3) = pmbusAddress * 2      '( deviceId on 8 bits)
        UsbIOBuffer(4) = 6                     '0x06  ' Write data length = 6
        UsbIOBuffer(5) = &HD0                  '0xD0  ' Command Type for PMBus device
        UsbIOBuffer(6) = 4                     '0x04
        UsbIOBuffer(7) = registerAddress Mod 256          ' Device Address low
        UsbIOBuffer(8) = registerAddress \ 256                  ' Device Address middle
        UsbIOBuffer(9) = CByte("&H" & registerData.Substring(2, 2))
        UsbIOBuffer(10) = CByte("&H" & registerData.Substring(0, 2))
        ' One status byte is read back after 5 ms; UsbTxRxFast turns a nonzero status into -2.
        Return UsbTxRxFast(11, 1, 5)


    End Function
    ''' <summary>
    ''' Write all the registers in the PWM subsystem
    ''' </summary>
    ''' <param name="deviceIndex">index of the Subsystem in the device vector</param>
    ''' <returns></returns>
    ''' <remarks>The registers are written by group of 256 consecutive bytes</remarks>
    Private Function WriteRangeleyFast(deviceIndex As Integer) As Integer
        ' Sends seven buffer pages in two requests, pages 0, 4 and 6 and then 7, 8, 10 and 11.
        ' Each slot is the page number followed by offsets 0 to 254 of that page, so every slot is
        ' exactly 256 bytes.
        Dim i As Integer
        Dim j As Integer
        Dim ok As Integer
        Dim imageW() As Integer = {0, 4, 6}
        Dim imageP() As Integer = {7, 8, 10, 11}
        ' Length bytes 3 and 3 give &H0303 = 771, the size after them of a 773-byte request: 5
        ' header bytes plus 3 slots of 256.
        UsbIOBuffer(0) = 3
        UsbIOBuffer(1) = 3
        UsbIOBuffer(2) = 13
        UsbIOBuffer(3) = CInt(Device(deviceIndex).i2cAddress * 2)
        UsbIOBuffer(4) = 3

        For i = 0 To 2
            UsbIOBuffer(5 + i * 256) = imageW(i)
            For j = 0 To 254
                ' Page p offset j is held at Buffer(p * 256 + j); for slot i = 1 (page 4), offset
                ' 0 goes to UsbIOBuffer(262).
                UsbIOBuffer(6 + i * 256 + j) = CByte("&H" & Device(deviceIndex).Buffer(imageW(i) * 256 + j))
            Next
        Next
        ' A nonzero result from the first group stops the second group from being sent.
        ok = UsbTxRxFast(773, 1, 300)
        If ok <> 0 Then
            Return ok
        End If
        If UsbIOBuffer(0) >= 1 Then
            ok = -2
            Return ok
        End If

        ' &H0403 = 1027 follows the same rule for 5 + 4 × 256 = 1029 bytes.
        UsbIOBuffer(0) = 3
        UsbIOBuffer(1) = 4
        UsbIOBuffer(2) = 13
        UsbIOBuffer(3) = CInt(Device(deviceIndex).i2cAddress * 2)
        UsbIOBuffer(4) = 4

        For i = 0 To 3
            UsbIOBuffer(5 + i * 256) = imageP(i)
            For j = 0 To 254
                UsbIOBuffer(6 + i * 256 + j) = CByte("&H" & Device(deviceIndex).Buffer(imageP(i) * 256 + j))
            Next
        Next
        ok = UsbTxRxFast(1029, 1, 400)
        If ok <> 0 Then
            Return ok
        End If
        If UsbIOBuffer(0) >= 1 Then
            ok = -2
            Return ok
        End If
        Return 0

    End Function
    ''' <summary>
    ''' Read the Powerstage related array of registers using the new protocol
    ''' </summary>
    ''' <param name="deviceIndex"></param>
    ''' <returns>Zero if no error has been detected, unless the non-zero error code</returns>
    ''' <remarks></remarks>
    Private Function ReadRangeleyFast(deviceIndex As Integer) As Integer
        ' Reads pages 0, 4 and 6, then 7, 8, 10 and 11, into the shared buffer as two-character
        ' hex strings. These are the same pages WriteRangeleyFast sends.
        Dim i As Integer
        Dim j As Integer
        Dim imageR() As Integer = {0, 4, 6}
        Dim imageP() As Integer = {7, 8, 10, 11}


        UsbIOBuffer(0) = 6
        UsbIOBuffer(1) = 0
        UsbIOBuffer(2) = 12
        UsbIOBuffer(3) = CInt(Device(deviceIndex).i2cAddress * 2)
        UsbIOBuffer(4) = 3
        UsbIOBuffer(5) = CInt(imageR(0))
        UsbIOBuffer(6) = CInt(imageR(1))
        UsbIOBuffer(7) = CInt(imageR(2))
        ' The reply is one status byte plus 3 × 256 = 769 data bytes.
        UsbError = UsbTxRxFast(8, 769, 300)
        If UsbIOBuffer(0) >= 1 Then
            UsbError = -2
            Return UsbError
        End If
        If UsbError = 0 Then
            For i = 0 To 2
                For j = 0 To 255
                    ' Adding 1 skips the status byte: page 4 (i = 1) offset &H10 comes from
                    ' UsbIOBuffer(273) and lands in Buffer(1040).
                    Device(deviceIndex).Buffer(imageR(i) * 256 + j) = Hex(UsbIOBuffer(i * 256 + j + 1)).PadLeft(2, "0")
                Next
            Next
        End If

        ' The second request is sent even if the first ended with -1, so the returned code
        ' reflects the second transfer only; -2 from either one returns at once.
        UsbIOBuffer(0) = 7
        UsbIOBuffer(1) = 0
        UsbIOBuffer(2) = 12
        UsbIOBuffer(3) = CInt(Device(deviceIndex).i2cAddress * 2)
        UsbIOBuffer(4) = 4
        UsbIOBuffer(5) = CInt(imageP(0))
        UsbIOBuffer(6) = CInt(imageP(1))
        UsbIOBuffer(7) = CInt(imageP(2))
        UsbIOBuffer(8) = CInt(imageP(3))

        ' 1025 = 1 status byte + 4 × 256.
        UsbError = UsbTxRxFast(9, 1025, 400)
        If UsbIOBuffer(0) >= 1 Then
            UsbError = -2
            Return UsbError
        End If
        If UsbError = 0 Then
            For i = 0 To 3
                For j = 0 To 255
                    Device(deviceIndex).Buffer(imageP(i) * 256 + j) = Hex(UsbIOBuffer(i * 256 + j + 1)).PadLeft(2, "0")
                Next
            Next
        End If

        Return UsbError
    End Function
    Private Function ReadRangeleyDevice(index As Integer) As Integer
        ' Ten pages in two groups of five; each request asks for 1 status byte plus 5 × 256 = 1281
        ' bytes.
        Dim imageNo(,) As Integer = {{00, 04, 06, 07, 08}, {10, 11, 12, 14, 15}}
        Dim i, j, k, result As Integer
        For i = 0 To 1
            UsbIOBuffer(0) = 8
            UsbIOBuffer(1) = 0
            UsbIOBuffer(2) = 12
            UsbIOBuffer(3) = CInt(Device(index).i2cAddress * 2)
            UsbIOBuffer(4) = 5
            UsbIOBuffer(5) = imageNo(i, 0)
            UsbIOBuffer(6) = imageNo(i, 1)
            UsbIOBuffer(7) = imageNo(i, 2)
            UsbIOBuffer(8) = imageNo(i, 3)
            UsbIOBuffer(9) = imageNo(i, 4)
            ' The copy below tests the shared UsbError rather than result.
            result = UsbTxRequest(10, 1281, 400)
            If UsbIOBuffer(0) >= 1 Then
                UsbError = -2
                Return UsbError
            End If
            If UsbError = 0 Then
                For k = 0 To 4
                    For j = 0 To 255
                        ' Same mapping as ReadRangeleyFast: k = 3 in group 1 is page 14, so its
                        ' offset 0 comes from UsbIOBuffer(769).
                        Device(index).Buffer(imageNo(i, k) * 256 + j) = Hex(UsbIOBuffer(k * 256 + j + 1)).PadLeft(2, "0")
                    Next
                Next
            End If
            If UsbIOBuffer(0) >= 1 Then
                UsbError = -2
                Return UsbError
            End If
        Next
        Return UsbError
    End Function
    ''' <summary>
    ''' Write a specified field in the register mapping
    ''' </summary>
    ''' <param name="index">Index of the Subsystem in the device vector</param>
    ''' <param name="startAddress">Start address in the register mapping</param>
    ''' <param name="blockLength">Total number of bytes to be written</param>
    ''' <returns> Zero when the block of registers have been written without any error, unless the non-zero error code</returns>
    ''' <remarks></remarks>
    Public Function DeviceWriteBlockRegister(ByVal index As Integer, _
                                             ByVal startAddress As Integer, _
                                             ByVal blockLength As Integer) As Integer
        ' Writes blockLength cached bytes from startAddress in one request of blockLength + 7
        ' bytes. Example: a 4-byte block gives length bytes 9 and 0 (the data plus 5 header bytes
        ' after them) and block length bytes 4 and 0.
        Dim noByte As Integer
        Dim lsb, msb As Byte
        lsb = blockLength Mod 256
        msb = blockLength \ 256
        UsbIOBuffer(0) = ((blockLength + 5) Mod 256)
        UsbIOBuffer(1) = ((blockLength + 5) \ 256)
        UsbIOBuffer(2) = &H6
        UsbIOBuffer(3) = Device(index).i2cAddress * 2
        UsbIOBuffer(4) = lsb
        UsbIOBuffer(5) = msb
        UsbIOBuffer(6) = startAddress
        For noByte = 0 To blockLength - 1
            UsbIOBuffer(7 + noByte) = CByte("&H" & Device(index).Buffer(startAddress + noByte))
        Next
        Dim response As Integer = UsbTxRequest(blockLength + 7, 1, 200)
        ' A -1 in the shared UsbError is checked first; only after that does a nonzero status byte
        ' give -2.
        If UsbError = -1 Then ' the subsystem is not accessible. No response received
            Return UsbError
        ElseIf UsbIOBuffer(0) >= 1 Then 'The GPIO returned an error condition
            Return -2
        Else
            Return UsbError
        End If
    End Function
    Private Sub btnHelp_Click(sender As Object, e As EventArgs) Handles btnHelp.Click
        ' The path is relative to the working directory, and any failure to start it, not only a
        ' missing file, shows the same message.
        Try
            Process.Start(".\Help\Sugarloaf\Utilities\HF_UT_DeviceProgrammer.pdf")
        Catch ex As Exception
            MsgBox("Help file is missing")
        End Try

    End Sub
End Class
