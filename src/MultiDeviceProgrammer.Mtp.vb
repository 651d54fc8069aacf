Imports System.Threading.Thread

''' <summary>
''' MTP helpers of the Multi Device Programmer: register access by device index, MTP left,
''' programming of the checked sections and the read-back verification of each family.
''' The NVM families (Evsanor, Saddleback, Sugarloaf, Brother) take their commands through
''' NVM_COMMAND (low byte command, high byte image; bit 7 of the high byte = done, bit 6 = failed),
''' Manhattan through OTP_COMMAND (top three bits 000 = done), as the family programmers do.
''' </summary>
Partial Public Class MultiDeviceProgrammer
    Inherits System.Windows.Forms.Form

    Public Enum MTP_ERRORCODE
        NO_ERROR = 0
        USB_ERROR = -1
        I2C_ERROR = -2
        PROGRAM_FAILED = -3
    End Enum

    ' Images left per device: (device, 0) user, (device, 1) MFR/CNFG, (device, 2) trim
    Private MtpLeft(,) As Integer

    Private Const MTP_USER As Integer = 0
    Private Const MTP_MFR As Integer = 1
    Private Const MTP_TRIM As Integer = 2

#Region "REGISTER ACCESS BY DEVICE"
    ''' <summary>
    ''' Reads the whole register map of device index into Device(index).Buffer.
    ''' </summary>
    Private Function DeviceReadAllRegister(ByVal index As Integer) As Integer
        Select Case Device(index).Family
            Case "Evsanor", "EvsanorR1"
                Return ReadEvsanorDevice(index)
            Case "Saddleback", "SaddlebackR1"
                Return ReadSaddlebackDevice(index)
            Case "SugarloafR0", "SugarloafR1"
                Return ReadSugarloafDevice(index)
            Case "Brother"
                Return ReadBrotherDevice(index)
        End Select

        ' Manhattan: all 256 registers in one read, as i2cReadAllRegister
        UsbIOBuffer(0) = 3
        UsbIOBuffer(1) = 0
        UsbIOBuffer(2) = 2
        UsbIOBuffer(3) = 0
        UsbIOBuffer(4) = Device(index).i2cAddress * 2
        UsbTxRequest(5, 257, 50)
        If UsbError = 0 And UsbIOBuffer(0) = 0 Then
            For k As Integer = 0 To 255
                Device(index).Buffer(k) = Hex(UsbIOBuffer(1 + k)).PadLeft(2, "0")
            Next
        End If
        If UsbIOBuffer(0) >= 1 Then UsbError = -2
        Return UsbError
    End Function

    ''' <summary>
    ''' Writes one byte register (Manhattan) from Device(index).Buffer; bytes = 2 the word at address
    ''' (Brother), low byte first, as i2cWriteWord does.
    ''' </summary>
    Private Function DeviceWriteRegister(ByVal index As Integer, ByVal address As Integer, Optional ByVal bytes As Integer = 1) As Integer
        UsbIOBuffer(0) = 4 + bytes
        UsbIOBuffer(1) = 0
        UsbIOBuffer(2) = 3
        UsbIOBuffer(3) = Device(index).i2cAddress * 2
        UsbIOBuffer(4) = 1 + bytes
        UsbIOBuffer(5) = address
        For i As Integer = 0 To bytes - 1
            UsbIOBuffer(6 + i) = CByte("&H" & Device(index).Buffer(address + i))
        Next
        UsbTxRequest(6 + bytes, 1, 5)
        If UsbIOBuffer(0) >= 1 Then UsbError = -2
        Return UsbError
    End Function

    ''' <summary>
    ''' Reads one byte register (Manhattan) into Device(index).Buffer; bytes = 2 the word at address
    ''' (Brother), as i2cReadWord does.
    ''' </summary>
    Private Function DeviceReadRegister(ByVal index As Integer, ByVal address As Integer, Optional ByVal bytes As Integer = 1) As Integer
        UsbIOBuffer(0) = 5
        UsbIOBuffer(1) = 0
        UsbIOBuffer(2) = 5
        UsbIOBuffer(3) = Device(index).i2cAddress * 2
        UsbIOBuffer(4) = bytes
        UsbIOBuffer(5) = 1
        UsbIOBuffer(6) = address
        UsbTxRequest(7, bytes + 1, 5)
        If UsbError = 0 Then
            For i As Integer = 0 To bytes - 1
                Device(index).Buffer(address + i) = Hex(UsbIOBuffer(1 + i)).PadLeft(2, "0")
            Next
        End If
        If UsbIOBuffer(0) >= 1 Then UsbError = -2
        Return UsbError
    End Function

    ''' <summary>
    ''' Writes the register word at address (low byte first) through the PMBus address of loop 0,
    ''' as pmbWriteRegister does for the selected device; Brother, which has no PMBus address,
    ''' through its I2C address.
    ''' </summary>
    Private Function DevicePmbWriteWord(ByVal index As Integer, ByVal address As Integer) As Integer
        address = address - address Mod 2
        If Device(index).Family = "Brother" Then Return DeviceWriteRegister(index, address, 2)
        UsbIOBuffer(0) = 9
        UsbIOBuffer(1) = 0
        UsbIOBuffer(2) = 3
        UsbIOBuffer(3) = Device(index).LoopNumber(0).PMBusAddress * 2
        UsbIOBuffer(4) = 6
        UsbIOBuffer(5) = &HD0
        UsbIOBuffer(6) = 4
        UsbIOBuffer(7) = address Mod 256
        UsbIOBuffer(8) = address \ 256
        UsbIOBuffer(9) = CByte("&H" & Device(index).Buffer(address))
        UsbIOBuffer(10) = CByte("&H" & Device(index).Buffer(address + 1))
        UsbTxRequest(11, 1, 5)
        If UsbIOBuffer(0) >= 1 Then UsbError = -2
        Return UsbError
    End Function

    ''' <summary>
    ''' Reads the register word at address into Device(index).Buffer, as pmbReadRegister does;
    ''' Brother through its I2C address.
    ''' </summary>
    Private Function DevicePmbReadWord(ByVal index As Integer, ByVal address As Integer) As Integer
        address = address - address Mod 2
        If Device(index).Family = "Brother" Then Return DeviceReadRegister(index, address, 2)
        UsbIOBuffer(0) = 7
        UsbIOBuffer(1) = 0
        UsbIOBuffer(2) = 5
        UsbIOBuffer(3) = Device(index).LoopNumber(0).PMBusAddress * 2
        UsbIOBuffer(4) = 2
        UsbIOBuffer(5) = 3
        UsbIOBuffer(6) = &HD0
        UsbIOBuffer(7) = address Mod 256
        UsbIOBuffer(8) = address \ 256
        UsbTxRequest(9, 3, 5)
        If UsbIOBuffer(0) >= 1 Then UsbError = -2
        If UsbError = 0 Then
            Device(index).Buffer(address) = Hex(UsbIOBuffer(1)).PadLeft(2, "0")
            Device(index).Buffer(address + 1) = Hex(UsbIOBuffer(2)).PadLeft(2, "0")
        End If
        Return UsbError
    End Function

    ''' <summary>
    ''' Word field of Device(index).Buffer (high byte first, offset from the left), as
    ''' GetWordRegisterValue reads it; byte fields (Manhattan) through GetRegisterValue.
    ''' </summary>
    Private Function FieldValue(ByVal index As Integer, ByVal register As stRegisterList) As Integer
        If Device(index).Family = "Manhattan" Then
            Return GetRegisterValue(index, register)
        End If
        Return GetWordRegisterValue(index, register)
    End Function

    ''' <summary>
    ''' Sets a word field in Device(index).Buffer without touching the rest of the word.
    ''' </summary>
    Private Sub SetWordField(ByVal index As Integer, ByVal register As stRegisterList, ByVal value As Integer)
        Dim addr As Integer = register.Address - register.Address Mod 2
        Dim bits As String = Hex2Bin(Device(index).Buffer(addr + 1), -1) + Hex2Bin(Device(index).Buffer(addr), -1)
        bits = bits.Substring(0, register.Offset) + Int2Bin(value, register.Length) + bits.Substring(register.Offset + register.Length)
        Device(index).Buffer(addr + 1) = Bin2Hex(bits.Substring(0, 8))
        Device(index).Buffer(addr) = Bin2Hex(bits.Substring(8))
    End Sub
#End Region

#Region "FAMILY REGISTERS"
    ''' <summary>
    ''' A field of the family's register list by name (a register or a block bound), or Nothing
    ''' where the list has no such field. The lists are built in two ways: a class of Shared
    ''' fields (Evsanor, EvsanorR1, Saddleback) and a module instance (the others).
    ''' </summary>
    Private Function FamilyField(ByVal family As String, ByVal name As String) As Object
        Dim target As Object = Nothing
        Dim listType As Type
        Select Case family
            Case "Evsanor" : listType = GetType(EvsanorRegisterList.Evsanor)
            Case "EvsanorR1" : listType = GetType(EvsanorR1RegisterList.EvsanorR1)
            Case "Saddleback" : listType = GetType(SaddlebackRegisterList.Saddleback)
            Case "SaddlebackR1" : target = SaddlebackR1RegisterList.SaddlebackR1
            Case "SugarloafR0" : target = SugarloafR0RegisterList.SugarloafR0
            Case "SugarloafR1" : target = SugarloafR1RegisterList.SugarloafR1
            Case "Brother" : target = BrotherRegisterList.Brother
            Case Else : Return Nothing
        End Select
        If target IsNot Nothing Then listType = target.GetType()
        Dim field As Reflection.FieldInfo = listType.GetField(name)
        If field Is Nothing Then Return Nothing
        Return field.GetValue(target)
    End Function

    ''' <summary>
    ''' NVM registers of a family: NVM_COMMAND, NVM_PTR_USER_MSB, NVM_PTR_USER_LSB,
    ''' CNFG_FIRST_USER_IMAGE, NVM_PTR_CNFG, NVM_PTR_TRIM; Nothing for a register the list lacks.
    ''' </summary>
    Private Function NvmRegisters(ByVal family As String) As Object()
        Dim names() As String = {"NVM_COMMAND", "NVM_PTR_USER_MSB", "NVM_PTR_USER_LSB", "CNFG_FIRST_USER_IMAGE", "NVM_PTR_CNFG", "NVM_PTR_TRIM"}
        Dim registers(names.Length - 1) As Object
        For k As Integer = 0 To names.Length - 1
            registers(k) = FamilyField(family, names(k))
        Next
        Return registers
    End Function

    ''' <summary>
    ''' Trim blocks (common, loop 0, loop 1) of a family as start/end pairs, those the list has.
    ''' </summary>
    Private Function TrimBlocks(ByVal family As String) As Integer()
        Dim blocks As New List(Of Integer)
        For Each block As String In {"ComTrim", "L0_Trim", "L1_Trim"}
            Dim first As Object = FamilyField(family, block & "Start")
            Dim last As Object = FamilyField(family, block & "End")
            If first IsNot Nothing And last IsNot Nothing Then
                blocks.Add(CInt(first))
                blocks.Add(CInt(last))
            End If
        Next
        Return blocks.ToArray()
    End Function

    ''' <summary>
    ''' Number of user images of a family (the limits btnVerify_Click tests against).
    ''' </summary>
    Private Function UserImages(ByVal family As String) As Integer
        Select Case family
            Case "Saddleback", "SaddlebackR1"
                Return 26 + 3
            Case "SugarloafR1"
                Return 22 + 3
            Case "Brother"
                Return 32
            Case Else
                Return 24 + 3
        End Select
    End Function
#End Region

#Region "MTP LEFT"
    ''' <summary>
    ''' Works out the images left of each section from the registers just read into
    ''' Device(index).Buffer and shows them in the device's row.
    ''' </summary>
    Private Sub CheckMTPLeft(ByVal index As Integer)
        Dim userLeft, mfrLeft, trimLeft, data As Integer

        If MtpLeft Is Nothing OrElse MtpLeft.GetLength(0) < TotalDevice Then
            ReDim MtpLeft(TotalDevice - 1, 2)
        End If

        Select Case Device(index).Family
            Case "Manhattan"
                ' Pointers hold the last slot used; all ones means every slot is free.
                data = FieldValue(index, ManhattanRegisterList.Manhattan.OTP_USR_PTR)
                userLeft = If(data = 15, 9, 8 - data)
                data = FieldValue(index, ManhattanRegisterList.Manhattan.OTP_MFR_PTR)
                mfrLeft = If(data = 7, 3, 2 - data)
                data = FieldValue(index, ManhattanRegisterList.Manhattan.OTP_TRIM_PTR)
                trimLeft = If(data = 7, 3, 2 - data)

            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1"
                Dim nvm() As Object = NvmRegisters(Device(index).Family)
                If nvm(1) Is Nothing Or nvm(2) Is Nothing Or nvm(3) Is Nothing Or nvm(4) Is Nothing Or nvm(5) Is Nothing Then
                    txtLog.AppendText("   error : the " & Device(index).Family & " register list has no MTP pointers" & vbCrLf)
                    Exit Select
                End If
                ' Each pointer bit marks a used image; free images are the clear bits counted
                ' from the top down to the first set one (as SugarloafR0Programmer.UpdateMtpLeft).
                mfrLeft = FreeTopBits(FieldValue(index, nvm(4)), 5)
                trimLeft = FreeTopBits(FieldValue(index, nvm(5)), 3)

                Dim first As Integer = FieldValue(index, nvm(3))
                Dim msbBits As Integer = UserImages(Device(index).Family) - 16
                data = FieldValue(index, nvm(1))
                If data <> 0 Then data = data + first
                userLeft = FreeTopBits(data, msbBits)
                If userLeft = msbBits Then
                    data = FieldValue(index, nvm(2))
                    If data <> &HF Then data = data + first
                    userLeft = userLeft + FreeTopBits(data, 16)
                End If

            Case "Brother"
                ' As BrotherProgrammer.UpdateMtpLeft: the MSB word holds user images 31..16, the
                ' LSB word 15..0; the LSB word counts only when the whole MSB word is free.
                mfrLeft = FreeTopBits(FieldValue(index, BrotherRegisterList.Brother.NVM_PTR_CNFG), 5)
                trimLeft = FreeTopBits(FieldValue(index, BrotherRegisterList.Brother.NVM_PTR_TRIM), 3)
                userLeft = FreeTopBits(FieldValue(index, BrotherRegisterList.Brother.NVM_PTR_USER_MSB), 16)
                If userLeft = 16 Then
                    userLeft = userLeft + FreeTopBits(FieldValue(index, BrotherRegisterList.Brother.NVM_PTR_USER_LSB), 16)
                End If

            Case Else
                userLeft = 0
                mfrLeft = 0
                trimLeft = 0
        End Select

        Device(index).UserMtpLeft = userLeft
        MtpLeft(index, MTP_USER) = userLeft
        MtpLeft(index, MTP_MFR) = mfrLeft
        MtpLeft(index, MTP_TRIM) = trimLeft

        ucProgrammingList(index).lblUserMtpLeft.Text = userLeft.ToString
        ucProgrammingList(index).lblMfrMtpLeft.Text = mfrLeft.ToString
        ucProgrammingList(index).lblTrimMtpLeft.Text = trimLeft.ToString

        txtLog.AppendText("   MTP left : user " & userLeft.ToString & ", mfr " & mfrLeft.ToString & ", trim " & trimLeft.ToString & vbCrLf)
    End Sub

    ''' <summary>
    ''' Clear bits of a bits-wide pointer from its top bit down to the first set one.
    ''' </summary>
    Private Function FreeTopBits(ByVal value As Integer, ByVal bits As Integer) As Integer
        Dim free As Integer = 0
        For b As Integer = bits - 1 To 0 Step -1
            If (value \ (2 ^ b)) <> 0 Then Exit For
            free = free + 1
            value = value Mod (2 ^ b)
        Next
        Return free
    End Function
#End Region

#Region "PROGRAM"
    ''' <summary>
    ''' Writes the device's configuration file into its registers, programs each checked section
    ''' into the next free image and verifies the result.
    ''' </summary>
    Private Sub ProgramMTP(ByVal index As Integer)
        Dim row As ProgrammingListUC = ucProgrammingList(index)
        Dim family As String = Device(index).Family
        Dim errorCode As Integer

        If Not (row.chkUser.Checked Or row.chkMfr.Checked Or row.chkTrim.Checked) Then
            txtLog.AppendText("   no section checked" & vbCrLf)
            Return
        End If

        ' The configuration becomes the register contents; trim stays as read unless trim is
        ' programmed.
        Dim trim() As Integer = TrimBlocks(family)
        For k As Integer = 0 To Device(index).Buffer.Length - 1
            If row.chkTrim.Checked OrElse Not InBlocks(k, trim) Then
                Device(index).Buffer(k) = ConfigFile(index).Buffer(k)
            End If
        Next

        Select Case family
            Case "Evsanor", "EvsanorR1"
                errorCode = WriteEvsanorDevice(index)
            Case "Saddleback", "SaddlebackR1"
                errorCode = WriteSaddlebackDevice(index)
            Case "SugarloafR0", "SugarloafR1"
                errorCode = WriteSugarloafDevice(index)
            Case "Brother"
                errorCode = WriteBrotherDevice(index)
            Case "Manhattan"
                With ManhattanRegisterList.Manhattan
                    errorCode = DeviceWriteBlockRegister(index, .MtpTrimStart, .MtpReadOnlyStart - .MtpTrimStart)
                End With
            Case Else
                txtLog.AppendText("   error : " & family & " is not programmed here" & vbCrLf)
                Return
        End Select

        If errorCode <> MTP_ERRORCODE.NO_ERROR Then
            txtLog.AppendText("   error : writing registers failed" & vbCrLf)
            row.lblUserProgram.BackColor = Color.Tomato
            Return
        End If
        txtLog.AppendText("   registers written" & vbCrLf)

        If row.chkTrim.Checked Then ProgramSection(index, MTP_TRIM, row.lblTrimProgram)
        If row.chkUser.Checked Then ProgramSection(index, MTP_USER, row.lblUserProgram)
        If row.chkMfr.Checked Then ProgramSection(index, MTP_MFR, row.lblMfrProgram)

        ' Read the pointers again, then read the programmed images back
        If DeviceReadAllRegister(index) = MTP_ERRORCODE.NO_ERROR Then
            CheckMTPLeft(index)
        End If
        VerifyDevice(index)
    End Sub

    Private Function InBlocks(ByVal address As Integer, ByVal blocks() As Integer) As Boolean
        For b As Integer = 0 To blocks.Length - 2 Step 2
            If address >= blocks(b) And address <= blocks(b + 1) Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Programs one section into its next free image and colours its label.
    ''' </summary>
    Private Sub ProgramSection(ByVal index As Integer, ByVal section As Integer, ByVal lblResult As Label)
        Dim names() As String = {"User", "MFR", "Trim"}
        Dim ok As Boolean

        If MtpLeft(index, section) <= 0 Then
            txtLog.AppendText("   No " & names(section) & " MTP left. " & names(section) & " is not programmed" & vbCrLf)
            lblResult.BackColor = Color.Tomato
            Return
        End If

        If Device(index).Family = "Manhattan" Then
            ok = ProgramManhattanSection(index, section)
        Else
            ok = ProgramNvmSection(index, section)
        End If

        If ok Then
            txtLog.AppendText("   " & names(section) & " programming succeeded" & vbCrLf)
            lblResult.BackColor = Color.LightGreen
        Else
            lblResult.BackColor = Color.Tomato
        End If
    End Sub

    Private Function ProgramManhattanSection(ByVal index As Integer, ByVal section As Integer) As Boolean
        Dim command As String
        Dim errorCode As Integer
        Dim otpCommand As Integer = ManhattanRegisterList.Manhattan.OTP_COMMAND.Address
        Dim clockEn As Integer = ManhattanRegisterList.Manhattan.OTP_CLOCK_EN.Address

        ' The pointers only move while the OTP clock is enabled
        Device(index).Buffer(clockEn) = "05"
        errorCode = DeviceWriteRegister(index, clockEn)

        Select Case section
            Case MTP_USER
                command = "0100" + Int2Bin(9 - MtpLeft(index, section), 4)
            Case MTP_MFR
                command = "01011" + Int2Bin(3 - MtpLeft(index, section), 3)
            Case Else
                command = "01010" + Int2Bin(3 - MtpLeft(index, section), 3)
        End Select
        Device(index).Buffer(otpCommand) = Bin2Hex(command)
        errorCode = DeviceWriteRegister(index, otpCommand)
        Sleep(If(section = MTP_USER, 200, 50))

        errorCode = DeviceReadRegister(index, otpCommand)
        If errorCode = 0 And Hex2Bin(Device(index).Buffer(otpCommand), -1).Substring(0, 3) = "000" Then
            Return True
        End If
        txtLog.AppendText("   Error : programming failed due to timeout" & vbCrLf)
        Return False
    End Function

    Private Function ProgramNvmSection(ByVal index As Integer, ByVal section As Integer) As Boolean
        Dim command As stRegisterList = NvmRegisters(Device(index).Family)(0)
        Dim address As Integer = command.Address - command.Address Mod 2
        Dim image As Integer
        Dim code As String
        Dim status As String
        Dim result As Boolean = False

        Select Case section
            Case MTP_USER
                image = UserImages(Device(index).Family) - MtpLeft(index, section)
                code = "42"
            Case MTP_MFR
                image = 5 - MtpLeft(index, section)
                code = "12"
            Case Else
                image = 3 - MtpLeft(index, section)
                code = "22"
        End Select

        Dim sugarloaf As Boolean = Device(index).Family.StartsWith("Sugarloaf")
        If sugarloaf Then UnlockTrim(index, True)

        Device(index).Buffer(address + 1) = Hex(image).PadLeft(2, "0")
        Device(index).Buffer(address) = code
        If DevicePmbWriteWord(index, address) = MTP_ERRORCODE.NO_ERROR Then
            Sleep(10)
            ' Bit 7 of the high byte tells the command is done, bit 6 that it failed
            For wait As Integer = 0 To 30
                If DevicePmbReadWord(index, address) <> MTP_ERRORCODE.NO_ERROR Then
                    txtLog.AppendText("   Error : check USB/i2c connection" & vbCrLf)
                    Exit For
                End If
                status = Byte2Bin(CByte("&H" & Device(index).Buffer(address + 1)))
                If status.Substring(0, 1) = "1" Then
                    result = (status.Substring(1, 1) = "0")
                    If Not result Then txtLog.AppendText("   Error : programming command failed" & vbCrLf)
                    Exit For
                End If
                If wait = 30 Then txtLog.AppendText("   Error : programming failed due to timeout" & vbCrLf)
                Sleep(10)
            Next
        Else
            txtLog.AppendText("   Error : check USB/i2c connection" & vbCrLf)
        End If

        If sugarloaf Then UnlockTrim(index, False)
        Return result
    End Function

    ''' <summary>
    ''' Trim unlock (TRIM_LOCK 0, password &amp;HA55A) before a Sugarloaf program command and the
    ''' lock afterwards, as SugarloafR0Programmer.ProgramUser does.
    ''' </summary>
    Private Sub UnlockTrim(ByVal index As Integer, ByVal unlock As Boolean)
        Dim trimLock, password As stRegisterList
        If Device(index).Family = "SugarloafR0" Then
            trimLock = SugarloafR0RegisterList.SugarloafR0.TRIM_LOCK
            password = SugarloafR0RegisterList.SugarloafR0.TRIM_TRY_PASSWORD
        Else
            trimLock = SugarloafR1RegisterList.SugarloafR1.TRIM_LOCK
            password = SugarloafR1RegisterList.SugarloafR1.TRIM_TRY_PASSWORD
        End If
        SetWordField(index, trimLock, If(unlock, 0, 1))
        DevicePmbWriteWord(index, trimLock.Address)
        SetWordField(index, password, If(unlock, &HA55A, 0))
        DevicePmbWriteWord(index, password.Address)
    End Sub
#End Region

#Region "VERIFY"
    ''' <summary>
    ''' Loads the latest images of one device back into its registers and compares them with its
    ''' configuration file (the per-device form of btnVerify_Click).
    ''' </summary>
    Private Sub VerifyDevice(ByVal index As Integer)
        Select Case Device(index).Family
            Case "Manhattan"
                Device(index).Buffer(ManhattanRegisterList.Manhattan.OTP_CLOCK_EN.Address) = "05"
                DeviceWriteRegister(index, ManhattanRegisterList.Manhattan.OTP_CLOCK_EN.Address)
                Device(index).Buffer(ManhattanRegisterList.Manhattan.OTP_COMMAND.Address) = "3E"
                DeviceWriteRegister(index, ManhattanRegisterList.Manhattan.OTP_COMMAND.Address)
            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Brother"
                Dim address As Integer = NvmRegisters(Device(index).Family)(0).Address
                address = address - address Mod 2
                Device(index).Buffer(address + 1) = "3F"
                Device(index).Buffer(address) = "41"
                DevicePmbWriteWord(index, address)
            Case Else
                Return
        End Select
        Sleep(50)

        If DeviceReadAllRegister(index) <> MTP_ERRORCODE.NO_ERROR Then
            txtLog.AppendText("error : " + "Device " + (index + 1).ToString + " " + "Read all register failed" + vbCrLf)
            Return
        End If

        Select Case Device(index).Family
            Case "Manhattan" : VerifyManhattan(index)
            Case "Evsanor" : VerifyEvsanor(index)
            Case "EvsanorR1" : VerifyEvsanorR1(index)
            Case "Saddleback" : VerifySaddleback(index)
            Case "SaddlebackR1" : VerifySaddlebackR1(index)
            Case "SugarloafR0" : VerifySugarloafR0(index)
            Case "SugarloafR1" : VerifySugarloafR1(index)
            Case "Brother" : VerifyBrother(index)
        End Select
    End Sub

    Private Sub VerifyManhattan(ByVal index As Integer)
        With ManhattanRegisterList.Manhattan
            ShowVerify(index, ucProgrammingList(index).lblUserVerify, "User", CompareRange(index, .MtpUserStart, .MtpUserEnd, Nothing))
            ' Bits 0-2 of the first MFR register are the OTP clock and low power controls the
            ' programmer itself sets.
            Dim mfrOk As Boolean = CompareRange(index, .MtpMfrStart + 1, .MtpMfrEnd, Nothing) And _
                ((CInt("&H" & Device(index).Buffer(.MtpMfrStart)) And &HF8) = (CInt("&H" & ConfigFile(index).Buffer(.MtpMfrStart)) And &HF8))
            ShowVerify(index, ucProgrammingList(index).lblMfrVerify, "MFR", mfrOk)
        End With
    End Sub

    Private Sub VerifyEvsanor(ByVal index As Integer)
        VerifyNvm(index)
    End Sub

    Private Sub VerifyEvsanorR1(ByVal index As Integer)
        VerifyNvm(index)
    End Sub

    Private Sub VerifySaddleback(ByVal index As Integer)
        VerifyNvm(index)
    End Sub

    Private Sub VerifySaddlebackR1(ByVal index As Integer)
        VerifyNvm(index)
    End Sub

    Private Sub VerifySugarloafR0(ByVal index As Integer)
        VerifyNvm(index)
    End Sub

    Private Sub VerifySugarloafR1(ByVal index As Integer)
        VerifyNvm(index)
    End Sub

    ''' <summary>
    ''' Brother's one page: its CNFG and User blocks; the rest is trim, status and the NVM
    ''' pointers that programming itself moves.
    ''' </summary>
    Private Sub VerifyBrother(ByVal index As Integer)
        With BrotherRegisterList.Brother
            ShowVerify(index, ucProgrammingList(index).lblUserVerify, "User", CompareRange(index, .ComUserStart, .ComUserEnd, Nothing))
            ShowVerify(index, ucProgrammingList(index).lblMfrVerify, "MFR", CompareRange(index, .ComCnfgStart, .ComCnfgEnd, Nothing))
        End With
    End Sub

    ''' <summary>
    ''' Compares the pages the NVM families read (0, 4, 6, 7, 8, 10, 11) outside their trim
    ''' blocks, the page select byte and NVM_COMMAND.
    ''' </summary>
    Private Sub VerifyNvm(ByVal index As Integer)
        Dim pages() As Integer = {0, 4, 6, 7, 8, 10, 11}
        Dim skip As New List(Of Integer)
        Dim command As Integer = NvmRegisters(Device(index).Family)(0).Address
        command = command - command Mod 2
        skip.Add(command)
        skip.Add(command + 1)
        ' The trim lock and password the programmer itself sets around a Sugarloaf command
        For Each control As String In {"TRIM_LOCK", "TRIM_TRY_PASSWORD"}
            Dim register As Object = FamilyField(Device(index).Family, control)
            If register IsNot Nothing And Device(index).Family.StartsWith("Sugarloaf") Then
                skip.Add(register.Address - register.Address Mod 2)
                skip.Add(register.Address - register.Address Mod 2 + 1)
            End If
        Next
        Dim trim() As Integer = TrimBlocks(Device(index).Family)
        Dim ok As Boolean = True

        For Each p As Integer In pages
            ok = CompareRange(index, p * 256, p * 256 + 254, skip, trim) And ok
        Next
        ShowVerify(index, ucProgrammingList(index).lblUserVerify, "User", ok)
        If ucProgrammingList(index).chkMfr.Checked Then
            ucProgrammingList(index).lblMfrVerify.BackColor = ucProgrammingList(index).lblUserVerify.BackColor
        End If
    End Sub

    ''' <summary>
    ''' True when Device(index).Buffer equals ConfigFile(index).Buffer from first to last, except
    ''' the skipped addresses and blocks; the first differences go to the log.
    ''' </summary>
    Private Function CompareRange(ByVal index As Integer, ByVal first As Integer, ByVal last As Integer, ByVal skip As List(Of Integer), Optional ByVal skipBlocks() As Integer = Nothing) As Boolean
        Dim differences As Integer = 0
        For k As Integer = first To last
            If skip IsNot Nothing AndAlso skip.Contains(k) Then Continue For
            If skipBlocks IsNot Nothing AndAlso InBlocks(k, skipBlocks) Then Continue For
            If Device(index).Buffer(k) <> ConfigFile(index).Buffer(k) Then
                If differences < 5 Then
                    txtLog.AppendText("   0x" & Hex(k).PadLeft(4, "0") & " : read " & Device(index).Buffer(k) & ", file " & ConfigFile(index).Buffer(k) & vbCrLf)
                End If
                differences = differences + 1
            End If
        Next
        Return differences = 0
    End Function

    Private Sub ShowVerify(ByVal index As Integer, ByVal lblResult As Label, ByVal section As String, ByVal ok As Boolean)
        If ok Then
            lblResult.BackColor = Color.LightGreen
            txtLog.AppendText("   " & section & " verify passed" & vbCrLf)
        Else
            lblResult.BackColor = Color.Tomato
            txtLog.AppendText("   error : " & section & " verify failed" & vbCrLf)
        End If
    End Sub
#End Region

End Class
