' Runs write-protection and password-lockout checks on a device's registers, together with the
' register read and write helpers they use. Each protection check reads a register, writes a test
' value over I2C, reads it back over I2C or SVID and compares the result with initialRegMap. It
' puts the register back, appends one line per mismatch and clears the shared protectionTestPass
' flag. lockoutTest fills initialRegMap from a full I2C read, and the checks index that map by
' register address, so it must be filled first and must cover every register they visit. Register
' values travel as hex text in Device(SelectedDeviceIndex).Buffer and are converted with Hex2Int
' and Hex.
Imports System

Partial Public Class SvidRegMapControls
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes regVal over I2C to each read-write trim register. Registers listed in protRegs must
    ''' still read their initial value; all others must read something else. The check only tells
    ''' the two apart when regVal differs from the initial value: with an initial 0x55 and regVal
    ''' 0x55, an unprotected register still reads 0x55 and is reported as protected.
    ''' </summary>
    Private Function testReadWriteTrimPwProtectedRegisterProtectionOff(ByVal protRegs As List(Of Integer), ByVal regVal As Integer) As String
        Dim ErrorString As String = ""

        For Each register In readWriteTrimPwProtectedRegisters
            Dim protReg As Boolean = False
            ' Kept as a number so it can be written back at the end of the iteration, whatever the
            ' result.
            Dim origionalRegVal As Integer = Hex2Int(performRead(deviceAddress, register))
            performI2CWrite(deviceAddress, register, regVal)
            Dim newRegVal As Byte = Hex2Int(performRead(deviceAddress, register))
            ' Membership test: protReg ends True only if register appears in protRegs. An empty
            ' protRegs leaves it False, so every register is then expected to be writable.
            For Each reg In protRegs
                If register = reg Then
                    protReg = True
                    Exit For
                Else
                    protReg = False
                End If
            Next
            If protReg Then
                If newRegVal = initialRegMap(register) Then
                Else
                    protectionTestPass = False
                    ErrorString += "        " & "Register 0x" & Hex(register) & " is supposed to be write protected however is not, its current value is 0x" & Hex(newRegVal) & vbCrLf
                End If
            Else
                If newRegVal = initialRegMap(register) Then
                    protectionTestPass = False
                    ErrorString += "        " & "Register 0x" & Hex(register) & " is write protected when it should not be, its current value is 0x" & Hex(newRegVal) & vbCrLf
                Else
                End If
            End If
            ' Restored on pass and on fail, so later registers and later tests start from the
            ' original contents.
            performI2CWrite(deviceAddress, register, origionalRegVal)
        Next

        Return ErrorString

    End Function

    ''' <summary>
    ''' Expects every untested trim register to be write protected, so the SVID read-back after the
    ''' I2C write must equal its initialRegMap value.
    ''' </summary>
    Private Function svidTestUntestedTrimRegistersProtectionOn(ByVal regVal As Integer) As String
        Dim errorString As String = ""

        For Each register In untestedTrimRegisters
            Dim origionalRegVal As Integer = performSVIDRead(register)
            performI2CWrite(deviceAddress, register, regVal)
            Dim newRegVal As Byte = performSVIDRead(register)
            If newRegVal = initialRegMap(register) Then
            Else
                protectionTestPass = False
                ' The message shows regVal, the value written. Only this failing branch writes the
                ' original back, because in the passing branch the register still holds its
                ' initial value.
                errorString += "        " & "Register 0x" & Hex(register) & " is supposed to be write protected however is not, its current value is 0x" & Hex(regVal) & vbCrLf
                performI2CWrite(deviceAddress, register, origionalRegVal)
            End If
        Next
        Return errorString
    End Function

    ''' <summary>
    ''' With protection off, each register must take the written value exactly, so the read-back is
    ''' compared with regVal rather than with initialRegMap. There is no declared return type, so
    ''' the error text comes back as Object.
    ''' </summary>
    Private Function svidTestUntestedTrimregistersProtectionOff(ByVal regVal As Integer)
        Dim errorString As String = ""

        For Each register In untestedTrimRegisters
            Dim origionalRegVal As Integer = performSVIDRead(register)
            performI2CWrite(deviceAddress, register, regVal)
            Dim newRegVal As Byte = performSVIDRead(register)
            If newRegVal = regVal Then
            Else
                protectionTestPass = False
                errorString += "        " & "Register 0x" & Hex(register) & " is Write Protected when it should not be, its current value is 0x" & Hex(newRegVal) & vbCrLf
            End If
            performI2CWrite(deviceAddress, register, origionalRegVal)
        Next
        Return errorString
    End Function

    ''' <summary>
    ''' Applies the same protected/unprotected split as the I2C read-write check to the untested
    ''' non-trim registers, using SVID read-back.
    ''' </summary>
    Private Function svidTestUntestedNonTrimRegistersProtectionOn(ByVal protRegs As List(Of Integer), ByVal regVal As Integer) As String
        Dim ErrorString As String = ""
        For Each register In untestedNonTrimRegisters
            ' Declared without an initializer, but the search loop reassigns it whenever protRegs
            ' is non-empty, and it stays False when protRegs is empty.
            Dim protReg As Boolean
            Dim origionalRegVal As Integer = performSVIDRead(register)
            performI2CWrite(deviceAddress, register, regVal)
            Dim newRegVal As Byte = performSVIDRead(register)
            For Each reg In protRegs
                If register = reg Then
                    protReg = True
                    Exit For
                Else
                    protReg = False
                End If
            Next
            If protReg Then
                If newRegVal = initialRegMap(register) Then
                Else
                    protectionTestPass = False
                    ErrorString += "        " & "Register 0x" & Hex(register) & " is supposed to be write protected however is not, its current value is 0x" & Hex(newRegVal) & vbCrLf
                End If
            Else
                If newRegVal = initialRegMap(register) Then
                    protectionTestPass = False
                    ErrorString += "        " & "Register 0x" & Hex(register) & " is write protected when it should not be, its current value is 0x" & Hex(newRegVal) & vbCrLf
                Else
                End If
            End If
            performI2CWrite(deviceAddress, register, origionalRegVal)
        Next
        Return ErrorString
    End Function

    ''' <summary>
    ''' Each untested non-trim register must accept the written value exactly; any other read-back
    ''' is reported and clears protectionTestPass.
    ''' </summary>
    Private Function svidTestUntestedNonTrimRegistersProtectionOff(ByVal regVal As Integer)
        Dim errorString As String = ""

        For Each register In untestedNonTrimRegisters
            Dim origionalRegVal As Integer = performSVIDRead(register)
            performI2CWrite(deviceAddress, register, regVal)
            Dim newRegVal As Byte = performSVIDRead(register)
            If newRegVal = regVal Then
            Else
                protectionTestPass = False
                errorString += "        " & "Register 0x" & Hex(register) & " is write protected when it should not be, its current value is 0x" & Hex(newRegVal) & vbCrLf
            End If
            performI2CWrite(deviceAddress, register, origionalRegVal)
        Next
        Return errorString
    End Function

    ''' <summary>
    ''' With protection on, every read-write trim register must read back its initialRegMap value
    ''' over SVID. Each register is written back afterwards in every case.
    ''' </summary>
    Private Function svidTestReadWriteTrimPwProtectedRegisterProtectionOn(ByVal regVal As Integer) As String
        Dim ErrorString As String = ""

        For Each register In readWriteTrimPwProtectedRegisters
            Dim origionalRegVal As Integer = performSVIDRead(register)
            performI2CWrite(deviceAddress, register, regVal)
            Dim newRegVal As Byte = performSVIDRead(register)
            If newRegVal = initialRegMap(register) Then
            Else
                protectionTestPass = False
                ErrorString += "        " & "Register 0x" & Hex(register) & " is supposed to be write protected however is not, its current value is 0x" & Hex(newRegVal) & vbCrLf
            End If
            performI2CWrite(deviceAddress, register, origionalRegVal)
        Next

        Return ErrorString
    End Function

    ''' <summary>
    ''' Same split as testReadWriteTrimPwProtectedRegisterProtectionOff; the write still goes over
    ''' I2C and only the two reads use SVID.
    ''' </summary>
    Private Function svidTestReadWriteTrimPwProtectedRegisterProtectionOff(ByVal protRegs As List(Of Integer), ByVal regVal As Integer) As String
        Dim ErrorString As String = ""

        For Each register In readWriteTrimPwProtectedRegisters
            Dim protReg As Boolean = False
            Dim origionalRegVal As Integer = performSVIDRead(register)
            performI2CWrite(deviceAddress, register, regVal)
            Dim newRegVal As Byte = performSVIDRead(register)

            For Each reg In protRegs
                If register = reg Then
                    protReg = True
                    Exit For
                Else
                    protReg = False
                End If
            Next

            If protReg Then
                If newRegVal = initialRegMap(register) Then
                Else
                    protectionTestPass = False
                    ErrorString += "        " & "Register 0x" & Hex(register) & " is supposed to be write protected however is not, its current value is 0x" & Hex(newRegVal) & vbCrLf
                End If
            Else
                If newRegVal = initialRegMap(register) Then
                    protectionTestPass = False
                    ErrorString += "        " & "Register 0x" & Hex(register) & " is write protected when it should not be, its current value is 0x" & Hex(newRegVal) & vbCrLf
                Else
                End If
            End If
            performI2CWrite(deviceAddress, register, origionalRegVal)
        Next
        Return ErrorString
    End Function

    ''' <summary>
    ''' regData arrives as text and CByte reads it as a decimal number, so an Integer argument of 85
    ''' writes 85. Any argument outside 0 to 255 raises an overflow. performWrite, by contrast,
    ''' parses its text with Hex2Int first.
    ''' </summary>
    Public Sub performI2CWrite(ByVal deviceAddress As Integer, regAddress As Integer, ByVal regData As String)
        i2cWriteReg(CByte(deviceAddress), CByte(regAddress), CByte(regData))
    End Sub

    Private Function performI2CRead(ByVal deviceAddress As Integer, ByVal regAddress As Integer) As Integer
        Return I2cReadReg(CByte(deviceAddress), CByte(regAddress))
    End Function

    ''' <summary>
    ''' regData is hex text as held in the device buffer, so performWrite(addr, 43, 12) passes the
    ''' text "12" through Hex2Int instead of writing decimal 12.
    ''' </summary>
    Public Sub performWrite(ByVal deviceAddress As Integer, ByVal regAddress As Integer, ByVal regData As String)
        i2cWriteReg(CByte(deviceAddress), CByte(regAddress), CByte(Hex2Int(regData)))
    End Sub
    ''' <summary>
    ''' Pushes the selected device's whole buffer to the chip, from register 0 through EndRegister
    ''' inclusive, in ascending order.
    ''' </summary>
    Private Sub performWriteAll()
        For i = 0 To EndRegister
            performWrite(deviceAddress, i, Device(SelectedDeviceIndex).Buffer(i))
        Next

    End Sub
    ''' <summary>
    ''' Read Common Register with address 'regAddress'.
    ''' </summary>
    ''' <param name="deviceAddress">The device address.</param>
    ''' <param name="regAddress">The address of the register to be read.</param>
    ''' <returns></returns>
    Private Function performRead(ByVal deviceAddress As Integer, ByVal regAddress As Integer) As String
        Dim readCode As String = ""

        ' Returns the byte as hex text shaped by adjustLength, the same form the buffer holds, so
        ' performReadAll and performWriteAll round-trip through it.
        readCode = adjustLength(Hex(I2cReadReg(CByte(deviceAddress), CByte(regAddress))))
        Return readCode

    End Function
    ''' <summary>
    ''' Overwrites buffer entries 0 through EndRegister with fresh I2C reads. lockoutTest uses this
    ''' for its snapshot and again after each round of writes.
    ''' </summary>
    Private Sub performReadAll()
        For i = 0 To EndRegister
            Device(SelectedDeviceIndex).Buffer(i) = performRead(deviceAddress, i)
        Next
    End Sub

    Private Sub performSVIDWrite(ByVal regAddress As Integer, ByVal regData As String)
        If ProtectionPinLow Then
            PinLow()
        End If
        ' Sends both address and data as text: the address as hex formatted by
        ' adjustSVIDAdressLength, the data through adjustLength. PinLow runs first whenever
        ' ProtectionPinLow is set.
        SvidWriteReg16(adjustSVIDAdressLength(Hex(regAddress)), adjustLength(regData))
    End Sub
    ''' <summary>
    ''' Has no declared return type, so the Integer result is returned as Object and callers convert
    ''' it implicitly.
    ''' </summary>
    Private Function performSVIDRead(ByVal regAddress As Integer)
        If ProtectionPinLow Then
            PinLow()
        End If

        Dim regVal As Integer
        ' A nonzero status from SvidReadReg16 skips the decode, so a failed read returns 0, the
        ' default value of regVal.
        If SvidReadReg16(adjustSVIDAdressLength(Hex(regAddress))) = 0 Then
            ' Joins characters 2 to 7 of FpgaRxData(8)'s 8-character binary text with characters 0
            ' and 1 of FpgaRxData(9)'s. For example, "00010101" and "11000000" give "010101" &
            ' "11" = "01010111", which Bin2Int then converts.
            regVal = Bin2Int(Int2Bin(FpgaRxData(8), 8).Substring(2, 6) & Int2Bin(FpgaRxData(9), 8).Substring(0, 2), False)
        End If
        Return regVal
    End Function

    ''' <summary>
    ''' Reads ProtectionSettingReg over SVID, writes 0 to it, then writes the read value back. The
    ''' register ends at its starting value, which is stored as unpadded hex text in the buffer.
    ''' </summary>
    Private Sub performSVIDReadAll()
        Dim initialSetting As Integer = Me.performSVIDRead(ProtectionSettingReg)
        ' The Integer 0 goes into a String parameter, so it is sent as the text "0" through
        ' adjustLength.
        Me.performSVIDWrite(ProtectionSettingReg, 0)
        Me.performSVIDWrite(ProtectionSettingReg, Hex(initialSetting))
        GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Buffer(ProtectionSettingReg) = Hex(initialSetting)
    End Sub

    ''' <summary>
    ''' Checks password lockout in five rounds. Round n sends n wrong user, trim and cnfg passwords,
    ''' then the correct ones, writes 0x55 to the lockout registers and reads everything back.
    ''' Rounds 1 to 4 expect the writes to land; round 5 expects them to be blocked. Only the first
    ''' failing round of each section is reported.
    ''' </summary>
    Private Function lockoutTest() As String
        Me.performWrite(deviceAddress, 43, 12)
        ' testPwLSB stays True until just before the return; an exception in between leaves it
        ' set.
        testPwLSB = True
        lockoutTestPass = True
        Dim testResults As String = ""
        Dim userLockoutError As String = ""
        Dim trimLockoutError As String = ""
        Dim cnfgLockoutError As String = ""
        Dim ErrorString As String = ""

        Dim trimCheckRegs As New List(Of Integer)
        Dim cnfgCheckRegs As New List(Of Integer)
        Dim userCheckRegs As New List(Of Integer)

        'Get the initial states of all the registers
        Me.initialRegMap.Clear()
        ' The snapshot is taken before any password is sent, so initialRegMap holds pre-test
        ' values. Because Clear ran first and the loop starts at 0, index n is register n.
        Me.performReadAll()
        For regAddress = 0 To Me.EndRegister
            ' The "&H" prefix makes VB's string-to-number conversion read the buffer text as hex,
            ' so "55" compares as 85.
            Dim regVal As String = "&H" & GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Buffer(regAddress)
            Me.initialRegMap.Add(regVal)
        Next

        ' Sorts each lockout register into the section lists that contain it. A register found in
        ' several lists, or several times in one list, is added once per match.
        For Each register In Me.lockoutRegisters
            For Each trimReg In Me.cnfgRegisters
                If register = trimReg Then
                    cnfgCheckRegs.Add(register)
                End If
            Next
            For Each trimReg In Me.ProtectionRegistersTrimPw
                If register = trimReg Then
                    trimCheckRegs.Add(register)
                End If
            Next
            For Each usrReg In Me.userPwProtectedRegisters
                If register = usrReg Then
                    userCheckRegs.Add(register)
                End If
            Next
        Next

        'User After 1 incorrect user password, you become locked out of the user section. 
        'trim is normal and cnfg is normal
        Me.wrongUserPassword()
        Me.incorrectTrimPassword()
        Me.incorrectCnfgPassword()
        ' The correct passwords follow the wrong ones in the same user, trim, cnfg order, so the
        ' write below shows whether the wrong attempts left a section locked.
        Me.goodUserPassword()
        Me.correctTrimPassword()
        Me.correctCnfgPassword()
        ' Writes "55" to every lockout register, not just one section's, then rereads all
        ' registers before the three section checks.
        Me.acadiaWriteTestRegisters(lockoutRegisters, "55")
        Me.performReadAll()
        ' A non-empty result means some user register did not take 0x55. Round 1 needs no
        ' earlier-error guard because all three messages are still empty.
        ErrorString = checkWriteProtectionOff(userCheckRegs, "55")
        If Not (ErrorString = "") Then
            lockoutTestPass = False
            userLockoutError = "After 1 incorrect user password, you become locked out of the user section"
        End If

        'Trim After 1 incorrect Trim password, you become locked out of the trim section
        ErrorString = checkWriteProtectionOff(trimCheckRegs, "55")
        If Not (ErrorString = "") Then
            lockoutTestPass = False
            trimLockoutError = "After 1 incorrect trim password, you become locked out of the trim section"
        End If

        'Cnfg After 1 incorrect cnfg password, you become locked out of the cnfg section
        ErrorString = checkWriteProtectionOff(cnfgCheckRegs, "55")
        If Not (ErrorString = "") Then
            lockoutTestPass = False
            cnfgLockoutError = "After 1 incorrect cnfg password, you become locked out of the cnfg section"
        End If

        ' Called after each round's checks and before the next round's wrong passwords.
        Me.acadiaI2CWriteDataToInitial()

        'user After 2 incorrect user password, you become locked out of the user section. 
        'trim is normal and cnfg is normal
        For i As Integer = 0 To 1
            ' "For i = 0 To 1" runs twice, so this round sends two wrong passwords per section;
            ' the later rounds loop 0 To 2, 3 and 4.
            Me.wrongUserPassword()
            Me.incorrectTrimPassword()
            Me.incorrectCnfgPassword()
        Next
        Me.goodUserPassword()
        Me.correctTrimPassword()
        Me.correctCnfgPassword()
        Me.acadiaWriteTestRegisters(lockoutRegisters, "55")
        Me.performReadAll()
        ErrorString = checkWriteProtectionOff(userCheckRegs, "55")
        ' The empty-message guard keeps the first failing round's text: failures in rounds 2 and 3
        ' report only round 2.
        If Not (ErrorString = "") And userLockoutError = "" Then
            lockoutTestPass = False
            userLockoutError = "After 2 incorrect user password, you become locked out of the user section"
        End If

        'Trim After 2 incorrect Trim password, you become locked out of the trim section
        ErrorString = checkWriteProtectionOff(trimCheckRegs, "55")
        If Not (ErrorString = "") And trimLockoutError = "" Then
            lockoutTestPass = False
            trimLockoutError = "After 2 incorrect trim password, you become locked out of the trim section"
        End If

        'Cnfg After 2 incorrect cnfg password, you become locked out of the cnfg section
        ErrorString = checkWriteProtectionOff(cnfgCheckRegs, "55")
        If Not (ErrorString = "") And cnfgLockoutError = "" Then
            lockoutTestPass = False
            cnfgLockoutError = "After 2 incorrect cnfg password, you become locked out of the cnfg section"
        End If

        Me.acadiaI2CWriteDataToInitial()

        'User After 3 incorrect user password, you become locked out of the user section. 
        'trim is normal and cnfg is normal
        For i As Integer = 0 To 2
            Me.wrongUserPassword()
            Me.incorrectTrimPassword()
            Me.incorrectCnfgPassword()
        Next
        Me.goodUserPassword()
        Me.correctTrimPassword()
        Me.correctCnfgPassword()
        Me.acadiaWriteTestRegisters(lockoutRegisters, "55")
        Me.performReadAll()
        ErrorString = checkWriteProtectionOff(userCheckRegs, "55")
        If Not (ErrorString = "") And userLockoutError = "" Then
            lockoutTestPass = False
            userLockoutError = "After 3 incorrect user password, you become locked out of the user section"
        End If

        'Trim After 3 incorrect Trim password, you become locked out of the trim section
        ErrorString = checkWriteProtectionOff(trimCheckRegs, "55")
        If Not (ErrorString = "") And trimLockoutError = "" Then
            lockoutTestPass = False
            trimLockoutError = "After 3 incorrect trim password, you become locked out of the trim section"
        End If

        'Cnfg After 3 incorrect cnfg password, you become locked out of the cnfg section
        ErrorString = checkWriteProtectionOff(cnfgCheckRegs, "55")
        If Not (ErrorString = "") And cnfgLockoutError = "" Then
            lockoutTestPass = False
            cnfgLockoutError = "After 3 incorrect cnfg password, you become locked out of the cnfg section"
        End If

        Me.acadiaI2CWriteDataToInitial()

        'User After 4 incorrect user password, you become locked out of the user section. 
        'trim is normal and cnfg is normal
        For i As Integer = 0 To 3
            Me.wrongUserPassword()
            Me.incorrectTrimPassword()
            Me.incorrectCnfgPassword()
        Next
        Me.goodUserPassword()
        Me.correctTrimPassword()
        Me.correctCnfgPassword()
        Me.acadiaWriteTestRegisters(lockoutRegisters, "55")
        Me.performReadAll()
        ErrorString = checkWriteProtectionOff(userCheckRegs, "55")
        If Not (ErrorString = "") And userLockoutError = "" Then
            lockoutTestPass = False
            userLockoutError = "After 4 incorrect user password, you become locked out of the user section"
        End If

        'Trim After 4 incorrect Trim password, you become locked out of the trim section
        ErrorString = checkWriteProtectionOff(trimCheckRegs, "55")
        If Not (ErrorString = "") And trimLockoutError = "" Then
            lockoutTestPass = False
            trimLockoutError = "After 4 incorrect trim password, you become locked out of the trim section"
        End If

        'Cnfg After 4 incorrect cnfg password, you become locked out of the cnfg section
        ErrorString = checkWriteProtectionOff(cnfgCheckRegs, "55")
        If Not (ErrorString = "") And cnfgLockoutError = "" Then
            lockoutTestPass = False
            cnfgLockoutError = "After 4 incorrect cnfg password, you become locked out of the cnfg section"
        End If

        Me.acadiaI2CWriteDataToInitial()

        'User After 5 incorrect user passwords, you are not locked out of the user section
        'trim is normal and cnfg is normal
        For i As Integer = 0 To 4
            Me.wrongUserPassword()
            Me.incorrectTrimPassword()
            Me.incorrectCnfgPassword()
        Next
        Me.goodUserPassword()
        Me.correctTrimPassword()
        Me.correctCnfgPassword()
        Me.acadiaWriteTestRegisters(lockoutRegisters, "55")
        Me.performReadAll()
        ' Round 5 reverses the expectation. After five wrong passwords, each section's registers
        ' must refuse 0x55, and the section list is passed as both arguments.
        ErrorString = Me.checkWriteProtectionOn(userCheckRegs, userCheckRegs, Hex2Int("55"))
        If Not (ErrorString = "") And userLockoutError = "" Then
            lockoutTestPass = False
            userLockoutError = "After 5 incorrect user passwords, you are not locked out of the user section"
        End If

        'Trim After 5 incorrect Trim passwords, you are not locked out of the trim section
        ErrorString = Me.checkWriteProtectionOn(trimCheckRegs, trimCheckRegs, Hex2Int("55"))
        If Not (ErrorString = "") And trimLockoutError = "" Then
            lockoutTestPass = False
            trimLockoutError = "After 5 incorrect trim passwords, you are not locked out of the trim section"
        End If

        'Cnfg After 5 incorrect cnfg passwords, you are not locked out of the cnfg section
        ErrorString = Me.checkWriteProtectionOn(cnfgCheckRegs, cnfgCheckRegs, Hex2Int("55"))
        If Not (ErrorString = "") And cnfgLockoutError = "" Then
            lockoutTestPass = False
            cnfgLockoutError = "After 5 incorrect cnfg passwords, you are not locked out of the cnfg section"
        End If

        ' Always three CRLF-terminated lines, with empty ones for sections that passed, so the
        ' result is never an empty string; read lockoutTestPass to tell pass from fail.
        testResults = userLockoutError & vbCrLf & trimLockoutError & vbCrLf & cnfgLockoutError & vbCrLf

        Me.acadiaI2CWriteDataToInitial()
        testPwLSB = False

        Return testResults
    End Function

    ''' <summary>
    ''' Runs one lockout round with numTrys wrong passwords per section, then expects every listed
    ''' register to stay writable. A numTrys of 0 or less sends no wrong passwords. It only ever
    ''' clears lockoutTestPass, so the caller must set it beforehand.
    ''' </summary>
    Private Function testPwTrys(ByVal numTrys As Integer, ByVal userRegs As List(Of Integer), ByVal trimRegs As List(Of Integer), ByVal cnfgRegs As List(Of Integer)) As String
        Dim testResults As String = ""
        Dim userLockoutError As String = ""
        Dim trimLockoutError As String = ""
        Dim cnfgLockoutError As String = ""
        Dim ErrorString As String = ""

        For i As Integer = 1 To numTrys
            Me.wrongUserPassword()
            Me.incorrectTrimPassword()
            Me.incorrectCnfgPassword()
        Next
        Me.goodUserPassword()
        Me.correctTrimPassword()
        Me.correctCnfgPassword()
        ' Unlike lockoutTest, no performReadAll runs between these writes and the checks below.
        Me.acadiaWriteTestRegisters(lockoutRegisters, "55")
        ErrorString = checkWriteProtectionOff(userRegs, "55")
        ' Each local message starts empty and is set at most once, so these guards always pass.
        If Not (ErrorString = "") And userLockoutError = "" Then
            lockoutTestPass = False
            userLockoutError = "After " & numTrys & " incorrect user password, you become locked out of the user section"
        End If

        ErrorString = checkWriteProtectionOff(trimRegs, "55")
        If Not (ErrorString = "") And trimLockoutError = "" Then
            lockoutTestPass = False
            trimLockoutError = "After " & numTrys & " incorrect trim password, you become locked out of the trim section"
        End If

        ErrorString = checkWriteProtectionOff(cnfgRegs, "55")
        If Not (ErrorString = "") And cnfgLockoutError = "" Then
            lockoutTestPass = False
            cnfgLockoutError = "After " & numTrys & " incorrect cnfg password, you become locked out of the cnfg section"
        End If

        Me.acadiaI2CWriteDataToInitial()
        ' Leaves register 43 at Hex2Int("15"); lockoutTest begins by writing "12" there.
        Me.performWrite(deviceAddress, 43, 15)
        testResults = userLockoutError & vbCrLf & trimLockoutError & vbCrLf & cnfgLockoutError & vbCrLf
        Return testResults
    End Function

End Class
