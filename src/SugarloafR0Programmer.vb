' Drives a form that shows how many image slots remain free in the CNFG, TRIM and USER sections of
' a device, and programs the next free slot in each checked section. The device's registers are
' mirrored in Device(SelectedDeviceIndex).Buffer as two-character hex strings. ReadSugarloafR0Fast
' refreshes that mirror over USB. UpdateMtpLeft turns the pointer registers into green squares and
' into the CnfgLeft, TrimLeft and UserLeft counts, which btnProgram_Click uses to pick image
' indexes. Each Program routine writes an index and a command byte to NVM_COMMAND, then reads that
' register back for the outcome, with every request and reply passing through the shared
' UsbIOBuffer. btnCheckMtpLeft enables btnProgram after a successful read, and a finished
' programming run disables it again.
Option Strict Off
Option Explicit On

Imports System.Threading

Public Class SugarloafR0Programmer
    Dim NoID As Integer = 0
    Dim PowerStageID(3) As CheckBox
    ''' <summary>
    ''' Five CNFG squares indexed by bit number: element 0 is the rightmost square and element 4 the
    ''' leftmost, because AddMtpLeftSquare stores each new square at 4 - Index.
    ''' </summary>
    Dim lblCnfgSquare(4) As Label
    ''' <summary>
    ''' Three TRIM squares, stored reversed in the same way as the CNFG squares, so the element
    ''' index equals the bit tested by UpdateMtpLeft.
    ''' </summary>
    Dim lblTrimSquare(2) As Label
    ''' <summary>
    ''' Twenty-seven USER squares: element n shows bit n of the LSB pointer for n below 16, and bit
    ''' n - 16 of the MSB pointer for n from 16 to 26.
    ''' </summary>
    Dim lblUserSquare(26) As Label
    ''' <summary>
    ''' Counts of green squares set by UpdateMtpLeft; btnProgram_Click derives the next image index
    ''' from them, so they only reflect the device after UpdateMtpLeft has run on freshly read
    ''' Buffer data.
    ''' </summary>
    Dim CnfgLeft, TrimLeft, UserLeft, NoImages As Integer

    Private Sub MultiDeviceProgrammer_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Only these two user levels enable the CNFG and TRIM boxes; for any other level their
        ' Enabled state is left as it was.
        If Board.UserLevel = "ICDESIGN" Or Board.UserLevel = "POWERUSER" Then
            chkTrim.Enabled = True
            chkCnfg.Enabled = True
        End If
        ' Removing before adding leaves a single set of squares on the form if the load runs
        ' again; on the first load the arrays are empty and nothing is removed. UpdateMtpLeft then
        ' colours the squares from whatever Buffer already holds.
        RemoveMtpLeftSquare()

        AddMtpLeftSquare()
        UpdateMtpLeft()
    End Sub

    'add mtp squares
    Private Sub AddMtpLeftSquare()
        ' Creates 5 CNFG, 3 TRIM and 27 USER labels at fixed positions multiplied by Xscale and
        ' Yscale, all light gray until UpdateMtpLeft recolours them. Squares are 14 units wide but
        ' placed 13 apart, so neighbouring borders overlap by one unit.
        Dim Index As Integer
        Dim NewSquare As Label
        '** Cnfg Images
        For Index = 0 To 4
            NewSquare = New Label
            With NewSquare
                .AutoSize = False
                .Anchor = AnchorStyles.None
                .BackColor = Color.LightGray
                .Font = New Font("Arial", 5, FontStyle.Regular)
                .BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
                ' CNFG squares run left to right from x = 89, labelled 4 down to 0, so the highest
                ' bit is on the left.
                .Location = New Point((89 + 13 * Index) * Xscale, 6 * Yscale)
                .Size = New Size(14 * Xscale, 14 * Yscale)
                .Text = (4 - Index).ToString
                .TextAlign = ContentAlignment.MiddleCenter
                .Name = "lblCnfgLeft" & Index.ToString
            End With
            ' Index 0 (text "4", leftmost) lands in element 4, so the array index matches the bit
            ' number.
            lblCnfgSquare(4 - Index) = NewSquare
            Me.Controls.Add(NewSquare)
        Next Index

        '** Trim Images
        For Index = 0 To 2
            NewSquare = New Label
            With NewSquare
                .AutoSize = False
                .Anchor = AnchorStyles.None
                .BackColor = Color.LightGray
                .Font = New Font("Arial", 5, FontStyle.Regular)
                .BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
                .Location = New Point((89 + 13 * Index) * Xscale, 27 * Yscale)
                .Size = New Size(14 * Xscale, 14 * Yscale)
                .Text = (2 - Index).ToString
                .TextAlign = ContentAlignment.MiddleCenter
                .Name = "lblTrimLeft" & Index.ToString
            End With
            lblTrimSquare(2 - Index) = NewSquare
            Me.Controls.Add(NewSquare)
        Next Index

        '** User Images
        For Index = 0 To 26
            NewSquare = New Label
            With NewSquare
                .AutoSize = False
                .Anchor = AnchorStyles.None
                .BackColor = Color.LightGray
                .Font = New Font("Arial", 5, FontStyle.Regular)
                .BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
                ' USER squares run right to left from x = 451, with an extra 4-unit gap after
                ' every fourth square: Index 3 sits at 412 and Index 4 at 451 - 52 - 4 = 395, a
                ' 17-unit step instead of 13.
                .Location = New Point((451 - 13 * Index - (Index \ 4) * 4) * Xscale, 48 * Yscale)
                .Size = New Size(14 * Xscale, 14 * Yscale)
                .Text = Index.ToString
                .TextAlign = ContentAlignment.MiddleCenter
                .Name = "lblUserLeft" & Index.ToString
            End With
            ' Stored in order, so element Index shows the text Index.
            lblUserSquare(Index) = NewSquare
            Me.Controls.Add(NewSquare)
        Next Index
    End Sub

    'remove mtp squares
    Private Sub RemoveMtpLeftSquare()
        Dim ThisSquare As Label
        ' AddMtpLeftSquare fills every element of a group in one loop, so a set element 0 is taken
        ' to mean the whole group exists and can be removed.
        If Not IsNothing(lblTrimSquare(0)) Then
            For Each ThisSquare In lblTrimSquare
                Me.Controls.Remove(ThisSquare)
            Next ThisSquare
        End If

        If Not IsNothing(lblCnfgSquare(0)) Then
            For Each ThisSquare In lblCnfgSquare
                Me.Controls.Remove(ThisSquare)
            Next ThisSquare
        End If

        If Not IsNothing(lblUserSquare(0)) Then
            For Each ThisSquare In lblUserSquare
                Me.Controls.Remove(ThisSquare)
            Next ThisSquare
        End If
    End Sub

    Private Sub UpdateMtpLeft()
        ' For each section, reads a pointer word through GetWordRegisterValue and greens squares
        ' from the highest bit downward while the bits are 0, stopping at the first 1. The number
        ' greened becomes CnfgLeft, TrimLeft or UserLeft and is shown in the matching count label.
        Dim regVal As Int32 = 0
        Dim Index As Integer = 0
        CnfgLeft = 0

        '**CNFG
        regVal = GetWordRegisterValue(SelectedDeviceIndex, SugarloafR0.NVM_PTR_CNFG)
        ' All squares are reset first, so a square is green only if the current value makes it so.
        For Index = 0 To 4
            lblCnfgSquare(Index).BackColor = Color.LightGray
        Next

        For Index = 4 To 0 Step -1
            ' With Option Strict Off, 2 ^ Index is a Double and both operands of \ are converted
            ' to Long. Example: regVal = 3 (binary 00011) greens bits 4, 3 and 2, stops at bit 1
            ' and gives CnfgLeft = 3. A value of 32 or more stops at bit 4 with CnfgLeft = 0.
            If (regVal \ (2 ^ Index) = 0) Then
                lblCnfgSquare(Index).BackColor = Color.YellowGreen
                CnfgLeft = CnfgLeft + 1
            Else
                Exit For
            End If
            ' Removing bit Index and everything above it keeps regVal below 2 ^ Index, so the next
            ' test looks at just the next lower bit.
            regVal = regVal Mod (2 ^ Index)
        Next
        lblCnfgLeft.Text = CnfgLeft.ToString

        '**TRIM
        TrimLeft = 0
        regVal = GetWordRegisterValue(SelectedDeviceIndex, SugarloafR0.NVM_PTR_TRIM)
        For Index = 0 To 2
            lblTrimSquare(Index).BackColor = Color.LightGray
        Next

        For Index = 2 To 0 Step -1
            ' Same scan over three bits: regVal = 1 greens bits 2 and 1 and gives TrimLeft = 2;
            ' any value of 4 or more gives 0.
            If (regVal \ (2 ^ Index) = 0) Then
                lblTrimSquare(Index).BackColor = Color.YellowGreen
                TrimLeft = TrimLeft + 1
            Else
                Exit For
            End If
            regVal = regVal Mod (2 ^ Index)
        Next
        lblTrimLeft.Text = TrimLeft.ToString

        '**USER
        UserLeft = 0
        For Index = 0 To 26
            lblUserSquare(Index).BackColor = Color.LightGray
        Next

        Dim MsbAddr As Integer
        Dim LsbAddr As Integer
        Dim FirstImageAddr As Integer
        '** Update the Mtp by using GetWordRegisterValue as it's using buffer so we will be using fast read

        regVal = GetWordRegisterValue(SelectedDeviceIndex, SugarloafR0.NVM_PTR_USER_MSB)
        FirstImageAddr = GetWordRegisterValue(SelectedDeviceIndex, SugarloafR0.CNFG_FIRST_USER_IMAGE)

        ' The first-user-image address is added only to a nonzero MSB pointer. This offset can
        ' move the first set bit, and with it the count.
        If regVal <> 0 Then regVal = regVal + FirstImageAddr
        ' MSB bits 10 to 0 map to squares 26 to 16. A set bit jumps to SkipLeft, so the LSB
        ' squares stay gray and the three section boxes keep their current colours. Only when all
        ' 11 bits are 0 (UserLeft = 11) does the LSB scan run.
        For MsbAddr = 10 To 0 Step -1
            If (regVal \ (2 ^ MsbAddr) = 0) Then
                lblUserSquare(MsbAddr + 16).BackColor = Color.YellowGreen
                UserLeft = UserLeft + 1
            Else
                GoTo SkipLeft
            End If

            regVal = regVal Mod (2 ^ MsbAddr)
        Next MsbAddr

        regVal = GetWordRegisterValue(SelectedDeviceIndex, SugarloafR0.NVM_PTR_USER_LSB)

        ' An LSB pointer of &HF is scanned without the offset. Example: MSB pointer 0 and LSB
        ' pointer &HF (binary 1111) green bits 15 to 4, stop at bit 3 and give UserLeft = 11 + 12
        ' = 23.
        If regVal <> &HF Then regVal = regVal + FirstImageAddr
        For LsbAddr = 15 To 0 Step -1
            If (regVal \ 2 ^ LsbAddr = 0) Then
                lblUserSquare(LsbAddr).BackColor = Color.YellowGreen
                UserLeft = UserLeft + 1
            Else
                Exit For
            End If
            regVal = regVal Mod (2 ^ LsbAddr)
        Next LsbAddr
        ' Reached only on the path that scans the LSB pointer, so the section boxes are reset to
        ' white only then.
        chkCnfg.BackColor = Color.White
        chkTrim.BackColor = Color.White
        chkUser.BackColor = Color.White

SkipLeft:
        lblUserLeft.Text = UserLeft.ToString

    End Sub

    Private Sub btnCheckMtpLeft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCheckMtpLeft.Click
        ' Orange marks the button as busy; a click while it is orange does nothing, and white is
        ' restored whether or not the read succeeded.
        If btnCheckMtpLeft.BackColor <> Color.Orange Then
            btnCheckMtpLeft.BackColor = Color.Orange
            Dim error_ As Integer = 0
            ' A zero result means both page groups were copied into Buffer, so the counts are
            ' rebuilt from fresh data and Program becomes available. On error, the squares, counts
            ' and btnProgram keep their previous state, although the first page group may already
            ' have been copied into Buffer.
            error_ = ReadSugarloafR0Fast(SelectedDeviceIndex)
            If error_ = 0 Then
                txtLog.Text = "    MTP left updated correctly. Ready for programming."
                UpdateMtpLeft()
                btnProgram.Enabled = True
            Else
                txtLog.Text = "    Error : Check i2c/USB connections and the device Vcc"
            End If
            btnCheckMtpLeft.BackColor = Color.White
        End If
    End Sub

    Private Sub btnProgram_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProgram.Click

        ' Orange doubles as a busy flag here too, and is cleared on every exit from the block.
        If btnProgram.BackColor <> Color.Orange Then
            btnProgram.BackColor = Color.Orange
            txtLog.Text = "Programming ..." & vbCrLf
            chkCnfg.BackColor = Color.White
            chkTrim.BackColor = Color.White
            chkUser.BackColor = Color.White

            ' With nothing checked, the run stops before any device write and btnProgram stays
            ' enabled.
            If chkCnfg.Checked = False And chkUser.Checked = False And chkTrim.Checked = False Then
                txtLog.AppendText("    Please check User and/or CNFG section first." & vbCrLf)
                txtLog.AppendText("Programming aborted" & vbCrLf)
                btnProgram.BackColor = Color.White
                Exit Sub
            End If

            If chkCnfg.Checked = True Then
                ' The next CNFG image is 5 - CnfgLeft: with CnfgLeft = 3, image 2 is written. With
                ' CnfgLeft = 0 the section is skipped with no log line, and its box stays white.
                If CnfgLeft > 0 Then
                    txtLog.AppendText("Program CNFG section image " & (5 - CnfgLeft).ToString & vbCrLf)
                    If ProgramCnfg(5 - CnfgLeft) Then
                        chkCnfg.BackColor = Color.YellowGreen
                    Else
                        chkCnfg.BackColor = Color.Tomato
                    End If
                End If
            End If

            If chkTrim.Checked = True Then
                ' Same rule over three slots: TrimLeft = 2 programs image 1.
                If TrimLeft > 0 Then
                    txtLog.AppendText("Program trim section image " & (3 - TrimLeft).ToString & vbCrLf)
                    If ProgramTrim(3 - TrimLeft) Then
                        chkTrim.BackColor = Color.YellowGreen
                    Else
                        chkTrim.BackColor = Color.Tomato
                    End If
                End If
            End If

            ' UserLeft = 23 gives ImageIndex 4; UserLeft = 0 gives 27, so the loop body never
            ' runs.
            Dim ImageIndex As Integer = 27 - UserLeft
            Dim error_ As Integer = -1

            ' Each image gets two ProgramUser attempts, and success ends the loop. After a second
            ' failure, the user may move on to the next image, which first re-reads the device and
            ' recounts.
            Do While (chkUser.Checked = True And ImageIndex < 27)
                txtLog.AppendText("Program User section image " & ImageIndex.ToString & vbCrLf)
                If ProgramUser(0, ImageIndex) Then
                    chkUser.BackColor = Color.YellowGreen
                    Exit Do
                Else
                    txtLog.AppendText("Program User section image " & ImageIndex.ToString & " - Attempt #2" & vbCrLf)
                    If ProgramUser(0, ImageIndex) Then
                        chkUser.BackColor = Color.YellowGreen
                        Exit Do
                    Else
                        chkUser.BackColor = Color.Red
                        txtLog.AppendText("Error: Program User section image " & ImageIndex.ToString & " Failed" & vbCrLf)
                        ' Image 26 is the last slot, so no further image is offered after it
                        ' fails.
                        If ImageIndex < 26 Then
                            Dim dialog As MsgBoxResult = MsgBox("Programming for the User Section Image " & ImageIndex.ToString & " failed. Would you like to attempt to program the next section?", MsgBoxStyle.YesNo, "Programming Failed")
                            If dialog = MsgBoxResult.Yes Then
                                ' A failed re-read ends the loop, leaving the counts from before
                                ' the run.
                                error_ = ReadSugarloafR0Fast(SelectedDeviceIndex)
                                If error_ = 0 Then
                                    txtLog.AppendText("    MTP left updated correctly. Ready for programming." & vbCrLf)
                                    UpdateMtpLeft()
                                    btnProgram.Enabled = True
                                Else
                                    txtLog.AppendText("    Error : Check i2c/USB connections and the device Vcc" & vbCrLf)
                                    btnCheckMtpLeft.BackColor = Color.White
                                    Exit Do
                                End If
                                ' The next attempt uses the failed index plus one; it is not
                                ' recomputed from the new UserLeft.
                                ImageIndex = ImageIndex + 1
                            ElseIf dialog = MsgBoxResult.No Then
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
            ' This depends only on ImageIndex, so the message also appears when UserLeft was 0
            ' even if chkUser is unchecked.
            If ImageIndex >= 27 Then
                txtLog.AppendText("    The User section has no more write locations available." & vbCrLf)
                txtLog.AppendText("    You will need a new device to program a new configuration file." & vbCrLf)
            End If

            '** Don't leave me with /OE left Low 
            LoadOtpUser((63))
            ' Neither LoadOtpUser's result nor this read's result is checked; UpdateMtpLeft
            ' recounts from whatever Buffer now holds. Disabling btnProgram means another
            ' successful btnCheckMtpLeft click is needed before the next run.
            ReadSugarloafR0Fast(SelectedDeviceIndex)
            UpdateMtpLeft()
            txtLog.AppendText("Programming done")
            btnProgram.BackColor = Color.White
            btnProgram.Enabled = False
        End If
    End Sub

    Private Function GetWordRegisterData(ByVal deviceIndex As Integer, ByVal address As Integer) As String
        ' Buffer holds one hex string per byte. The address is rounded down to even and the odd
        ' byte is placed first: Buffer(10) = "12" and Buffer(11) = "03" give "0312" for address 10
        ' or 11.
        address = address - address Mod 2
        Dim registerData As String = Device(deviceIndex).Buffer(address + 1) & Device(deviceIndex).Buffer(address)
        Return registerData
    End Function

    Private Function ProgramCnfg(ByVal imageIndex As Integer) As Boolean
        ' Builds the command word in Buffer, with the image index as the high byte and "12" as the
        ' low byte; image 2 gives "02" and "12", sent as "0212". Buffer keeps these values even if
        ' the write fails.
        Device(SelectedDeviceIndex).Buffer(SugarloafR0.NVM_COMMAND.Address + 1) = Hex(imageIndex).PadLeft(2, "0")
        Device(SelectedDeviceIndex).Buffer(SugarloafR0.NVM_COMMAND.Address) = "12"
        Dim registerData As String = GetWordRegisterData(SelectedDeviceIndex, SugarloafR0.NVM_COMMAND.Address)

        Dim status As Integer = pmbWriteRegisterFast(Device(SelectedDeviceIndex).Family, Device(SelectedDeviceIndex).LoopNumber(0).PMBusAddress, SugarloafR0.NVM_COMMAND.Address, registerData)
        If status <> 0 Then
            txtLog.AppendText("    Error : check USB/i2c cconnection" & vbCrLf)
            Return False
        End If
        ' After 10 ms the register is polled up to 31 times. Each poll costs at least 15 ms inside
        ' UsbTxRxFast (5 ms before the read, 10 ms after), so a timeout takes roughly half a
        ' second or more.
        Thread.Sleep(10)
        Dim Waitindex As Integer = 0
        Dim biCnfgData As String
        For Waitindex = 0 To 30
            status = pmbReadRegisterFast(Device(SelectedDeviceIndex).Family, Device(SelectedDeviceIndex).LoopNumber(0).PMBusAddress, SugarloafR0.NVM_COMMAND.Address)
            If status = 0 Then
                ' UsbIOBuffer(2) is the high byte of the returned word. A first Byte2Bin character
                ' of "1" means the command finished, and a second character of "0" then means
                ' success. While the first character is "0", polling continues; any failed read
                ' ends at once.
                biCnfgData = Byte2Bin(UsbIOBuffer(2))
                If biCnfgData.Substring(0, 1) = "1" Then
                    If biCnfgData.Substring(1, 1) = "0" Then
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
        Next Waitindex
        txtLog.AppendText("   Error : programming failed due to timeout" & vbCrLf)
        Return False
    End Function
    Private Function ProgramTrim(ByVal imageIndex As Integer) As Boolean
        ' Same sequence as ProgramCnfg, with low byte "22" and a 100 ms first pause.
        Device(SelectedDeviceIndex).Buffer(SugarloafR0.NVM_COMMAND.Address + 1) = Hex(imageIndex).PadLeft(2, "0")
        Device(SelectedDeviceIndex).Buffer(SugarloafR0.NVM_COMMAND.Address) = "22"
        Dim registerData As String = GetWordRegisterData(SelectedDeviceIndex, SugarloafR0.NVM_COMMAND.Address)

        Dim status As Integer = pmbWriteRegisterFast(Device(SelectedDeviceIndex).Family, Device(SelectedDeviceIndex).LoopNumber(0).PMBusAddress, SugarloafR0.NVM_COMMAND.Address, registerData)
        If status <> 0 Then
            txtLog.AppendText("Error : check USB/i2c cconnection" & vbCrLf)
            Return False
        End If
        Thread.Sleep(100)
        Dim Waitindex As Integer = 0
        Dim biCnfgData As String
        For Waitindex = 0 To 30
            status = pmbReadRegisterFast(Device(SelectedDeviceIndex).Family, Device(SelectedDeviceIndex).LoopNumber(0).PMBusAddress, SugarloafR0.NVM_COMMAND.Address)
            If status = 0 Then
                biCnfgData = Byte2Bin(UsbIOBuffer(2))
                If biCnfgData.Substring(0, 1) = "1" Then
                    If biCnfgData.Substring(1, 1) = "0" Then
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
        Next Waitindex
        txtLog.AppendText("   Error : programming failed due to timeout" & vbCrLf)
        Return False
    End Function
    Private Function ProgramUser(ByVal listIndex As Integer, ByVal imageIndex As Integer) As Boolean
        ' Clears both lock fields through UpdateWordRegisterValue, then sends only the word that
        ' holds TRIM_LOCK to the device.
        UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR0.TRIM_LOCK, 0)
        UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR0.I2C_PMB_ADDR_LOCK, 0)
        Dim status As Integer = pmbWriteRegisterFast(Device(SelectedDeviceIndex).Family, Device(SelectedDeviceIndex).LoopNumber(0).PMBusAddress, SugarloafR0.TRIM_LOCK.Address, GetWordRegisterData(SelectedDeviceIndex, SugarloafR0.TRIM_LOCK.Address))
        ' The password-status word is read and copied into Buffer, with the low byte from
        ' UsbIOBuffer(1) at the even address and the high byte from UsbIOBuffer(2) at the odd one,
        ' so the GetWordRegisterValue call below sees the device's current value.
        status = pmbReadRegisterFast(Device(SelectedDeviceIndex).Family, Device(SelectedDeviceIndex).LoopNumber(0).PMBusAddress, SugarloafR0.TRIM_PASSWORD_CORRECT.Address)
        If status = 0 Then
            Device(SelectedDeviceIndex).Buffer(SugarloafR0.TRIM_PASSWORD_CORRECT.Address - SugarloafR0.TRIM_PASSWORD_CORRECT.Address Mod 2) = Hex(UsbIOBuffer(1)).PadLeft(2, "0")
            Device(SelectedDeviceIndex).Buffer(SugarloafR0.TRIM_PASSWORD_CORRECT.Address - SugarloafR0.TRIM_PASSWORD_CORRECT.Address Mod 2 + 1) = Hex(UsbIOBuffer(2)).PadLeft(2, "0")
        End If

        ' The fixed "A55A" word is written only when that read failed or the field is 0. Its write
        ' status is replaced by the command write that follows.
        If status <> 0 OrElse GetWordRegisterValue(SelectedDeviceIndex, SugarloafR0.TRIM_PASSWORD_CORRECT) = 0 Then
            status = pmbWriteRegisterFast(Device(SelectedDeviceIndex).Family, Device(SelectedDeviceIndex).LoopNumber(0).PMBusAddress, SugarloafR0.TRIM_TRY_PASSWORD.Address, "A55A")
        End If

        ' Command word built as in ProgramCnfg, with "42" as the low byte and the image index as
        ' the high byte.
        Device(SelectedDeviceIndex).Buffer(SugarloafR0.NVM_COMMAND.Address + 1) = Hex(imageIndex).PadLeft(2, "0")
        Device(SelectedDeviceIndex).Buffer(SugarloafR0.NVM_COMMAND.Address) = "42"
        Dim registerData As String = GetWordRegisterData(SelectedDeviceIndex, SugarloafR0.NVM_COMMAND.Address)

        status = pmbWriteRegisterFast(Device(SelectedDeviceIndex).Family, Device(SelectedDeviceIndex).LoopNumber(0).PMBusAddress, SugarloafR0.NVM_COMMAND.Address, registerData)
        ' Only one status read is made, after 500 ms. If the first status character is still 0,
        ' the function falls through to the timeout path. A failed command write skips the read
        ' and takes the connection-error path.
        Thread.Sleep(500)


        ' read starts as the write status, so a failed command write reaches the connection-error
        ' branch without a read.
        Dim read As Integer = status
        If status = 0 Then read = pmbReadRegisterFast(Device(SelectedDeviceIndex).Family, Device(SelectedDeviceIndex).LoopNumber(0).PMBusAddress, SugarloafR0.NVM_COMMAND.Address)
        Dim result As String
        If read = 0 Then
            result = Byte2Bin(UsbIOBuffer(2))
            If result.Substring(0, 1) = "1" Then
                If result.Substring(1, 1) = "0" Then
                    ' The box is coloured here and again by btnProgram_Click.
                    chkUser.BackColor = Color.YellowGreen
                    txtLog.AppendText("    programming succeeded" & vbCrLf)
                    ' On every exit path, TRIM_LOCK is set back to 1 and "0000" is written to
                    ' TRIM_TRY_PASSWORD; the status of these writes does not affect the return
                    ' value.
                    UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR0.TRIM_LOCK, 1)
                    registerData = GetWordRegisterData(SelectedDeviceIndex, SugarloafR0.TRIM_LOCK.Address)
                    status = pmbWriteRegisterFast(Device(SelectedDeviceIndex).Family, Device(SelectedDeviceIndex).LoopNumber(0).PMBusAddress, SugarloafR0.TRIM_LOCK.Address, registerData)
                    UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR0.TRIM_TRY_PASSWORD, 0)
                    status = pmbWriteRegisterFast(Device(SelectedDeviceIndex).Family, Device(SelectedDeviceIndex).LoopNumber(0).PMBusAddress, SugarloafR0.TRIM_TRY_PASSWORD.Address, "0000")
                    Return True
                Else
                    txtLog.AppendText("   Error : programming command failed " & vbCrLf)
                    UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR0.TRIM_LOCK, 1)
                    registerData = GetWordRegisterData(SelectedDeviceIndex, SugarloafR0.TRIM_LOCK.Address)
                    status = pmbWriteRegisterFast(Device(SelectedDeviceIndex).Family, Device(SelectedDeviceIndex).LoopNumber(0).PMBusAddress, SugarloafR0.TRIM_LOCK.Address, registerData)
                    UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR0.TRIM_TRY_PASSWORD, 0)
                    status = pmbWriteRegisterFast(Device(SelectedDeviceIndex).Family, Device(SelectedDeviceIndex).LoopNumber(0).PMBusAddress, SugarloafR0.TRIM_TRY_PASSWORD.Address, "0000")
                    Return False
                End If
            End If
        Else
            txtLog.AppendText("Error : check USB/i2c cconnection" & vbCrLf)
            UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR0.TRIM_LOCK, 1)
            registerData = GetWordRegisterData(SelectedDeviceIndex, SugarloafR0.TRIM_LOCK.Address)
            status = pmbWriteRegisterFast(Device(SelectedDeviceIndex).Family, Device(SelectedDeviceIndex).LoopNumber(0).PMBusAddress, SugarloafR0.TRIM_LOCK.Address, registerData)
            UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR0.TRIM_TRY_PASSWORD, 0)
            status = pmbWriteRegisterFast(Device(SelectedDeviceIndex).Family, Device(SelectedDeviceIndex).LoopNumber(0).PMBusAddress, SugarloafR0.TRIM_TRY_PASSWORD.Address, "0000")
            Return False
        End If
        txtLog.AppendText("   Error : programming failed due to timeout" & vbCrLf)
        UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR0.TRIM_LOCK, 1)
        registerData = GetWordRegisterData(SelectedDeviceIndex, SugarloafR0.TRIM_LOCK.Address)
        status = pmbWriteRegisterFast(Device(SelectedDeviceIndex).Family, Device(SelectedDeviceIndex).LoopNumber(0).PMBusAddress, SugarloafR0.TRIM_LOCK.Address, registerData)
        UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR0.TRIM_TRY_PASSWORD, 0)
        status = pmbWriteRegisterFast(Device(SelectedDeviceIndex).Family, Device(SelectedDeviceIndex).LoopNumber(0).PMBusAddress, SugarloafR0.TRIM_TRY_PASSWORD.Address, "0000")
        Return False
    End Function

    Private Function LoadOtpUser(ByVal imageIndex As Integer) As Boolean
        ' Clears TRIM_LOCK, then sends "41" with imageIndex as the high byte (63 becomes "3F") and
        ' polls up to 21 times after 10 ms. Unlike ProgramUser, it does not set TRIM_LOCK back to
        ' 1, and the status of its two writes is not checked before polling.
        UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR0.TRIM_LOCK, 0)

        Dim registerData As String = GetWordRegisterData(SelectedDeviceIndex, SugarloafR0.TRIM_LOCK.Address)

        Dim status As Integer = pmbWriteRegisterFast(Device(SelectedDeviceIndex).Family, Device(SelectedDeviceIndex).LoopNumber(0).PMBusAddress, SugarloafR0.TRIM_LOCK.Address, registerData)
        Device(SelectedDeviceIndex).Buffer(SugarloafR0.NVM_COMMAND.Address + 1) = Hex(imageIndex).PadLeft(2, "0")

        Device(SelectedDeviceIndex).Buffer(SugarloafR0.NVM_COMMAND.Address) = "41"
        registerData = GetWordRegisterData(SelectedDeviceIndex, SugarloafR0.NVM_COMMAND.Address)

        status = pmbWriteRegisterFast(Device(SelectedDeviceIndex).Family, Device(SelectedDeviceIndex).LoopNumber(0).PMBusAddress, SugarloafR0.NVM_COMMAND.Address, registerData)
        Thread.Sleep(10)
        Dim Waitindex As Integer = 0
        Dim biCnfgData As String
        For Waitindex = 0 To 20
            status = pmbReadRegisterFast(Device(SelectedDeviceIndex).Family, Device(SelectedDeviceIndex).LoopNumber(0).PMBusAddress, SugarloafR0.NVM_COMMAND.Address)
            If status = 0 Then
                ' Status decoded as in ProgramCnfg: the first character means finished, and the
                ' second means failed.
                biCnfgData = Byte2Bin(UsbIOBuffer(2))
                If biCnfgData.Substring(0, 1) = "1" Then
                    If biCnfgData.Substring(1, 1) = "0" Then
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
        Next Waitindex
        txtLog.AppendText("    Error : Read User command failed due to timeout" & vbCrLf)
        Return False
    End Function
    Private Function UsbTxRxFast(ByVal noWriteRequest As Integer, ByVal noReadRequest As Integer, ByVal writeDelay As Integer) As Integer
        ' Sends the first noWriteRequest bytes of UsbIOBuffer and, when noReadRequest > 0, reads
        ' that many bytes back into the same buffer from index 0, so the reply replaces the
        ' request. Returns 0, -1 for a short or failed transfer or an exception, or -2 for a
        ' nonzero first byte. The result is also left in the shared UsbError, which
        ' ReadSugarloafR0Fast reads directly.
        Dim retVal As Integer
        Dim byteXferCount As Integer
        Dim tmp0 As UInt32 = 0
        Dim tmp1 As UInt32 = 0

        Try
            'Clear Buffers
            SI_FlushBuffers(hUSBDevice, 64, 64)


            '*** Write the request

            byteXferCount = 0
            retVal = SI_Write(hUSBDevice, UsbIOBuffer(0), noWriteRequest, byteXferCount, 0)

            ' A failed write returns -1 at once, skipping the -2 test and the 10 ms trailing
            ' pause.
            If byteXferCount <> noWriteRequest Or retVal <> 0 Then
                UsbError = -1
                Thread.Sleep(5)
                Return (UsbError)
            End If

            UsbError = 0

            '*** If we expect a response, wait for the device to process the request
            '    and then get the response from the device

            If noReadRequest > 0 Then
                ' Gives the device writeDelay milliseconds to process the request before the read.
                Thread.Sleep(writeDelay)
                byteXferCount = 0
                retVal = SI_Read(hUSBDevice, UsbIOBuffer(0), noReadRequest, byteXferCount, 0)

                If byteXferCount <> noReadRequest Or retVal <> 0 Then
                    UsbError = -1
                Else
                    UsbError = 0
                End If
            End If

        Catch ex As Exception
            'Used to catch an Access Violation Exception

            UsbError = -1
        End Try

        ' The first byte left in the buffer is treated as a reply status, and any value of 1 or
        ' more turns a clean transfer into -2. With noReadRequest = 0 nothing is read, so this
        ' tests the request's own first byte.
        If UsbIOBuffer(0) >= 1 Then UsbError = -2

        ' Every call that gets this far waits another 10 ms, which sets a floor on how fast the
        ' Program functions can poll.
        Thread.Sleep(10)
        Return (UsbError)
    End Function

    Private Function pmbReadRegisterFast(ByVal deviceFamily As String, ByVal pmbusAddress As Byte, ByVal registerAddress As Integer) As Integer
        ' Registers are handled as whole words, so an odd address is rounded down. The address
        ' goes out low byte first (&H1A3 becomes &HA3, then &H01), and the bus address is doubled
        ' (&H40 becomes &H80).
        If registerAddress Mod 2 = 1 Then registerAddress = registerAddress - 1

        UsbIOBuffer(0) = &H7
        UsbIOBuffer(1) = 0
        UsbIOBuffer(2) = &H5
        UsbIOBuffer(3) = pmbusAddress * 2
        UsbIOBuffer(4) = &H2
        UsbIOBuffer(5) = &H3
        UsbIOBuffer(6) = &HD0
        UsbIOBuffer(7) = registerAddress Mod 256
        UsbIOBuffer(8) = registerAddress \ 256

        ' Three reply bytes are read after 5 ms: the status byte, then the word's low byte in
        ' UsbIOBuffer(1) and its high byte in UsbIOBuffer(2).
        Return (UsbTxRxFast(9, 3, 5))
    End Function
    Private Function pmbWriteRegisterFast(ByVal deviceFamily As String, ByVal pmbusAddress As Byte, ByVal registerAddress As Integer, ByVal registerData As String) As Integer
        ' Pads to four hex digits, so "12" becomes "0012". The last two digits are sent first:
        ' "0212" sends &H12, then &H02, matching the high-then-low string built by
        ' GetWordRegisterData. If the string is longer, only its first four characters are used.
        registerData = registerData.PadLeft(4, "0")

        If registerAddress Mod 2 = 1 Then registerAddress = registerAddress - 1

        UsbIOBuffer(0) = &H9
        UsbIOBuffer(1) = 0
        UsbIOBuffer(2) = &H3
        UsbIOBuffer(3) = pmbusAddress * 2
        UsbIOBuffer(4) = &H6
        UsbIOBuffer(5) = &HD0
        UsbIOBuffer(6) = &H4
        UsbIOBuffer(7) = registerAddress Mod 256
        UsbIOBuffer(8) = registerAddress \ 256
        UsbIOBuffer(9) = CByte("&H" + registerData.Substring(2, 2))  'Value1
        UsbIOBuffer(10) = CByte("&H" + registerData.Substring(0, 2)) 'Value2

        ' One status byte is read after 5 ms; UsbTxRxFast reports -2 if it is 1 or more.
        Return (UsbTxRxFast(11, 1, 5))
    End Function

    Private Function WriteSugarloafR0Fast(ByVal deviceIndex As Integer) As Integer
        Dim groupIndex, addressIndex, retVal As Integer

        '*** Send the Trim/Image Data

        Dim listIndex() As Integer = {0, 4, 6}
        Dim userListIndex() As Integer = {7, 8, 10, 11}

        ' Packs pages 0, 4 and 6 into one request: a five-byte header, then for each page a
        ' page-number byte followed by bytes 0 to 254 of that page from Buffer. Each page uses 256
        ' slots, so the request is 5 + 3 * 256 = 773 bytes, and page 4's number lands at
        ' UsbIOBuffer(261).
        UsbIOBuffer(0) = 3
        UsbIOBuffer(1) = 3
        UsbIOBuffer(2) = &HD
        UsbIOBuffer(3) = Device(deviceIndex).i2cAddress * 2
        UsbIOBuffer(4) = 3
        For groupIndex = 0 To 2
            UsbIOBuffer(5 + groupIndex * 256) = listIndex(groupIndex)
            For addressIndex = 0 To 254
                ' Each Buffer string is parsed back as hex, so "3F" becomes 63.
                UsbIOBuffer(6 + groupIndex * 256 + addressIndex) = CByte("&H" & Device(deviceIndex).Buffer((listIndex(groupIndex) * 256) + addressIndex))

            Next addressIndex
        Next groupIndex
        ' Allows 300 ms before the one-byte reply; any error returns before the user pages are
        ' sent.
        retVal = UsbTxRxFast(773, 1, 300)
        If retVal <> 0 Then
            Return (retVal)
        End If

        If UsbIOBuffer(0) >= 1 Then
            retVal = -2
            Return (retVal)
        End If

        '*** Send the User Data

        UsbIOBuffer(0) = 3
        UsbIOBuffer(1) = 4
        UsbIOBuffer(2) = &HD
        UsbIOBuffer(3) = Device(deviceIndex).i2cAddress * 2
        UsbIOBuffer(4) = 4

        ' Pages 7, 8, 10 and 11 use the same layout: 5 + 4 * 256 = 1029 bytes, with 400 ms before
        ' the reply.
        For groupIndex = 0 To 3
            UsbIOBuffer(5 + groupIndex * 256) = userListIndex(groupIndex)
            For addressIndex = 0 To 254
                UsbIOBuffer(6 + groupIndex * 256 + addressIndex) = CByte("&H" & Device(deviceIndex).Buffer((userListIndex(groupIndex) * 256) + addressIndex))
            Next addressIndex
        Next groupIndex
        retVal = UsbTxRxFast(1029, 1, 400)
        If retVal <> 0 Then
            Return (retVal)
        End If

        If UsbIOBuffer(0) >= 1 Then
            retVal = -2
            Return (retVal)
        End If

        '*** Exit Normally

        Return (0)
    End Function

    ''' <summary>
    ''' Refreshes Device(deviceIndex).Buffer pages 0, 4 and 6, then pages 7, 8, 10 and 11, using two
    ''' requests. Each copy runs only when UsbError from its own request is 0. A failed first
    ''' request returns its error at once; otherwise the returned value reflects the last request.
    ''' </summary>
    Private Function ReadSugarloafR0Fast(ByVal deviceIndex As Integer) As Integer
        '*** Request and Read the NVM, Group 0, 1 and 2 Data (Cnfg, Trim and User)

        Dim groupIndex, addressIndex, retVal As Integer
        Dim listIndex() As Integer = {0, 4, 6}
        Dim userListIndex() As Integer = {7, 8, 10, 11}

        UsbIOBuffer(0) = &H6
        UsbIOBuffer(1) = 0
        UsbIOBuffer(2) = &HC
        UsbIOBuffer(3) = Device(deviceIndex).i2cAddress * 2
        UsbIOBuffer(4) = 3
        UsbIOBuffer(5) = listIndex(0)
        UsbIOBuffer(6) = listIndex(1)
        UsbIOBuffer(7) = listIndex(2)
        ' The reply is a status byte followed by the three pages back to back, 769 bytes in all.
        ' Byte a of the page in position g is at UsbIOBuffer(1 + 256 * g + a): page 4 (g = 1) byte
        ' &H10 comes from UsbIOBuffer(273) and is stored at Buffer(1040).
        retVal = UsbTxRxFast(8, ((3 * 256) + 1), 300)

        '*** Return with an Error if we did not receive a response
        If UsbIOBuffer(0) >= 1 Then
            ' This test runs before UsbError is examined. A failed write leaves the request's
            ' first byte (6) in UsbIOBuffer(0), so that case is also returned as -2 rather than
            ' -1.
            UsbError = -2
            Return (UsbError)
        End If

        '*** Get Cnfg, Trim and User
        If UsbError = 0 Then
            For groupIndex = 0 To 2
                For addressIndex = 0 To 255
                    ' Hex yields uppercase digits, padded to two characters, in the same form that
                    ' CByte("&H" & ...) parses when Buffer is sent back.
                    Device(deviceIndex).Buffer(listIndex(groupIndex) * 256 + addressIndex) = Hex(UsbIOBuffer((groupIndex * 256) + addressIndex + 1)).PadLeft(2, "0")

                Next addressIndex
            Next groupIndex
        End If
        If UsbError <> 0 Then Return (UsbError)
        '*** Request and Read the User Image Data
        UsbIOBuffer(0) = &H7
        UsbIOBuffer(1) = 0
        UsbIOBuffer(2) = &HC
        UsbIOBuffer(3) = Device(deviceIndex).i2cAddress * 2
        UsbIOBuffer(4) = 4
        UsbIOBuffer(5) = userListIndex(0)
        UsbIOBuffer(6) = userListIndex(1)
        UsbIOBuffer(7) = userListIndex(2)
        UsbIOBuffer(8) = userListIndex(3)
        ' Second request, for the four user pages, expecting 1025 reply bytes after 400 ms. Its
        ' first request byte is 7, so a failed write here also returns -2.
        retVal = UsbTxRxFast(9, ((4 * 256) + 1), 400)

        '*** Return with an Error if we did not receive a response
        If UsbIOBuffer(0) >= 1 Then
            UsbError = -2
            Return (UsbError)
        End If

        If UsbError = 0 Then
            '*** Get User Image Data
            For groupIndex = 0 To 3
                For addressIndex = 0 To 255
                    Device(deviceIndex).Buffer(userListIndex(groupIndex) * 256 + addressIndex) = Hex(UsbIOBuffer((groupIndex * 256) + addressIndex + 1)).PadLeft(2, "0")
                Next addressIndex
            Next groupIndex

        End If

        '*** Exit Normally

        Return (UsbError)
    End Function

#Disable Warning

    Private Function ReadSugarloafR0Device(ByVal index As Integer) As Integer
        '*** Request and Read the NVM, Group 0, 1 and 2 Data (Cnfg, Trim and User)

        Dim lidx, groupIndex, addressIndex, retVal As Integer

        Dim listIndex(,) As Integer = {{0, 4, 6, 7, 8}, {10, 11, 12, 14, 15}}

        ' Reads ten pages in two requests of five, one row of listIndex per request, through
        ' UsbTxRequest with 400 ms delays. Each reply holds 5 * 256 + 1 bytes in the same layout
        ' as in ReadSugarloafR0Fast.
        For lidx = 0 To 1
            UsbIOBuffer(0) = 8
            UsbIOBuffer(1) = 0
            UsbIOBuffer(2) = &HC
            UsbIOBuffer(3) = Device(index).i2cAddress * 2
            UsbIOBuffer(4) = 5
            UsbIOBuffer(5) = listIndex(lidx, 0)
            UsbIOBuffer(6) = listIndex(lidx, 1)
            UsbIOBuffer(7) = listIndex(lidx, 2)
            UsbIOBuffer(8) = listIndex(lidx, 3)
            UsbIOBuffer(9) = listIndex(lidx, 4)
            retVal = UsbTxRequest(10, ((5 * 256) + 1), 400)

            '*** Return with an Error if we did not receive a response

            If UsbIOBuffer(0) >= 1 Then
                UsbError = -2
                Return (UsbError)
            End If

            '*** Get Cnfg, Trim and User

            If UsbError = 0 Then

                For groupIndex = 0 To 4
                    For addressIndex = 0 To 255
                        ' Pages are copied only when UsbError is 0. A nonzero UsbError alone does
                        ' not stop the loop; only a status byte of 1 or more ends it early.
                        Device(index).Buffer(listIndex(lidx, groupIndex) * 256 + addressIndex) = Hex(UsbIOBuffer(groupIndex * 256 + addressIndex + 1)).PadLeft(2, "0")
                    Next addressIndex

                Next groupIndex

            End If


            '*** Return with an Error if we did not receive a response

            If UsbIOBuffer(0) >= 1 Then
                UsbError = -2
                Return (UsbError)
            End If
        Next lidx

        '*** Exit Normally

        Return (UsbError)
    End Function

#Enable Warning

    Public Function DeviceWriteBlockRegister(ByVal index As Integer, ByVal startAddress As Integer, ByVal blockLength As Integer) As Integer
        Dim writeIndex, retVal As Integer
        ' Bytes 0 and 1 carry blockLength + 5, low byte first: blockLength 300 gives 305, sent as
        ' 49 and 1. Bytes 4 and 5 carry blockLength itself (44 and 1), and byte 6 carries the
        ' start address.
        Dim byteLengthLSB As Byte = blockLength Mod 256
        Dim byteLengthMSB As Byte = blockLength \ 256

        UsbIOBuffer(0) = (blockLength + 5) Mod 256
        UsbIOBuffer(1) = (blockLength + 5) \ 256
        UsbIOBuffer(2) = &H6
        UsbIOBuffer(3) = Device(index).i2cAddress * 2
        UsbIOBuffer(4) = byteLengthLSB
        UsbIOBuffer(5) = byteLengthMSB
        UsbIOBuffer(6) = startAddress
        For writeIndex = 0 To (blockLength - 1)
            ' Data comes from Buffer starting at startAddress and is placed from byte 7 on, so
            ' blockLength + 7 bytes are sent.
            UsbIOBuffer(7 + writeIndex) = CByte("&H" & Device(index).Buffer(startAddress + writeIndex))
        Next

        retVal = UsbTxRequest(blockLength + 7, 1, 200)

        '*** Return with an Error if we did not receive a response

        If UsbError = -1 Then Return (UsbError)
        ' A UsbError of -1 has already been returned above. Otherwise, a reply status of 1 or more
        ' gives -2, and anything else returns UsbError as UsbTxRequest left it.
        If UsbIOBuffer(0) >= 1 Then Return (-2)

        '*** Exit Normally

        Return (UsbError)
    End Function

End Class
