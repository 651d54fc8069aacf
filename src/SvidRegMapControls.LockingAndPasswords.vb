Imports Ivi.Visa.Interop

Partial Public Class SvidRegMapControls
    Inherits Form

    ''' <summary>
    ''' Restores every register to initialRegMap over I2C and then puts the six password registers
    ''' back to the values they held on entry, so the presented passwords end up as they were found.
    ''' </summary>
    Private Sub acadiaI2CWriteDataToInitial()
        Dim oldUserPwLSBVal As Integer
        Dim oldUserPwMSBVal As Integer
        Dim oldTrimPwLSBVal As Integer
        Dim oldTrimPwMSBVal As Integer
        Dim oldCnfgPwLSBVal As Integer
        Dim oldCnfgPwMSBVal As Integer

        'Unlock the Trim and Debug lock registers
        Call unlockRegister(trimLockRegister)
        Call unlockRegister(debugLockRegister)
        'Save the values of the user password, trim password, and config password registers
        oldUserPwLSBVal = Hex2Int(performRead(deviceAddress, userPwLSBRegister))
        oldUserPwMSBVal = Hex2Int(performRead(deviceAddress, userPwMSBRegister))
        oldTrimPwLSBVal = Hex2Int(performRead(deviceAddress, trimPwLSBRegister))
        oldTrimPwMSBVal = Hex2Int(performRead(deviceAddress, trimPwMSBRegister))
        oldCnfgPwLSBVal = Hex2Int(performRead(deviceAddress, cnfgPwLSBRegister))
        oldCnfgPwMSBVal = Hex2Int(performRead(deviceAddress, cnfgPwMSBRegister))


        'Put password values on 3V3 bus to correct password for trim, config, and user passwords
        Call correctTrimPassword()
        Call correctCnfgPassword()
        Call goodUserPassword()
        Call performReadAll()

        For count = 0 To EndRegister
            'Only set the buffer to the initial map value if is a register it is not writing to
            If count <> userPwLSBRegister And count <> userPwMSBRegister And count <> trimPwLSBRegister And count <> trimPwMSBRegister And count <> cnfgPwLSBRegister And count <> cnfgPwMSBRegister Then
                Device(SelectedDeviceIndex).Buffer(count) = Hex(initialRegMap(count))
            End If
        Next
        ' These follow the loop so the expected password values win over whatever initialRegMap
        ' holds for the stored password registers.
        Device(SelectedDeviceIndex).Buffer(storedPwLSBReg) = Hex(userPwLSB)
        Device(SelectedDeviceIndex).Buffer(storedPwMSBReg) = Hex(userPwMSB)
        Device(SelectedDeviceIndex).Buffer(storedTrimPwLSBReg) = Hex(trimPwLSB)
        Device(SelectedDeviceIndex).Buffer(storedTrimPwMSBReg) = Hex(trimPwMSB)
        Device(SelectedDeviceIndex).Buffer(storedCnfgPwLSBRegister) = Hex(cnfgPwLSB)
        Device(SelectedDeviceIndex).Buffer(storedCnfgPwMSBRegister) = Hex(cnfgPwMSB)
        Call performWriteAll()

        'Stick the original password values into the password registers
        Call performI2CWrite(deviceAddress, userPwLSBRegister, oldUserPwLSBVal)
        Call performI2CWrite(deviceAddress, userPwMSBRegister, oldUserPwMSBVal)
        Call performI2CWrite(deviceAddress, trimPwLSBRegister, oldTrimPwLSBVal)
        Call performI2CWrite(deviceAddress, trimPwMSBRegister, oldTrimPwMSBVal)
        Call performI2CWrite(deviceAddress, cnfgPwLSBRegister, oldCnfgPwLSBVal)
        Call performI2CWrite(deviceAddress, cnfgPwMSBRegister, oldCnfgPwMSBVal)
        Call performReadAll()
    End Sub

    ''' <summary>
    ''' Same restore as acadiaI2CWriteDataToInitial, but only the trim and user passwords are
    ''' handled, and the trim lock is closed again at the end.
    ''' </summary>
    Private Sub writeDataToInitial()
        Dim oldUserPwLSBVal As Integer
        Dim oldUserPwMSBVal As Integer

        Call unlockRegister(trimLockRegister)

        'Save password values
        Call correctTrimPassword()
        oldUserPwLSBVal = performSVIDRead(userPwLSBRegister)
        oldUserPwMSBVal = performSVIDRead(userPwMSBRegister)

        'Transfer user data to buffer registers
        Call goodUserPassword()
        Call performReadAll()
        For Each PRTP_Reg In ProtectionRegistersTrimPw
            Dim skipReg As Boolean = False
            For Each DNWT_Reg In DoNotWriteTrimRegisters
                If PRTP_Reg = DNWT_Reg Then skipReg = True
            Next
            If Not skipReg Then Device(SelectedDeviceIndex).Buffer(PRTP_Reg) = Hex(initialRegMap(PRTP_Reg))
        Next
        Device(SelectedDeviceIndex).Buffer(storedPwLSBReg) = Hex(userPwLSB)
        Device(SelectedDeviceIndex).Buffer(storedPwMSBReg) = Hex(userPwMSB)

        ' This starts at the count of ProtectionRegistersTrimPw, not at 0, so registers below that
        ' index are set only by the loop above.
        For reg = ProtectionRegistersTrimPw.Count To EndRegister
            ' The live and stored user password registers both get the expected user password, so
            ' the bulk write leaves the user password correct.
            If reg <> userPwLSBRegister And reg <> userPwMSBRegister And reg <> storedPwLSBReg And reg <> storedPwMSBReg Then
                Device(SelectedDeviceIndex).Buffer(reg) = Hex(initialRegMap(reg))
            ElseIf reg = userPwLSBRegister Then
                Device(SelectedDeviceIndex).Buffer(reg) = Hex(userPwLSB)
            ElseIf reg = userPwMSBRegister Then
                Device(SelectedDeviceIndex).Buffer(reg) = Hex(userPwMSB)
            ElseIf reg = storedPwLSBReg Then
                Device(SelectedDeviceIndex).Buffer(reg) = Hex(userPwLSB)
            ElseIf reg = storedPwMSBReg Then
                Device(SelectedDeviceIndex).Buffer(reg) = Hex(userPwMSB)
            End If
        Next
        Call performWriteAll()

        'Reconfigure password values
        Call performI2CWrite(deviceAddress, userPwLSBRegister, oldUserPwLSBVal)
        Call performI2CWrite(deviceAddress, userPwMSBRegister, oldUserPwMSBVal)

        'Relock trim lock register
        Call lockRegister(trimLockRegister)
        Call performReadAll()
    End Sub

    ''' <summary>
    ''' Sets one lock bit to 1 and keeps the other seven bits of the register as read.
    ''' </summary>
    Private Sub lockRegister(ByVal lockRegister As stRegisterList)
        'This sub is used to close registers which have been left unlocked
        Dim Offset As Integer 'offset of the bit is its position relative to the left-most bit of the Reg In question
        Dim bitString As String 'this string holds the bits of the Reg which is in question
        Dim bitString2 As String = ""
        Dim numBits As Integer = 8 'number of bits which is being manipulated

        bitString = Hex2Bin(performRead(deviceAddress, lockRegister.Address), 2)

        'determine the offset of the bit within this set
        Offset = lockRegister.Offset
        ' Offsets 8 to 15 are folded onto the same 8-bit string, e.g. Offset 10 becomes 2, the
        ' third character from the left.
        If Offset > 7 Then
            Offset -= 8
        End If

        'building a replacement String
        For idx = 0 To numBits - 1
            If idx <> Offset Then
                bitString2 = bitString2 & bitString.ElementAt(idx)
            Else
                bitString2 = bitString2 & "1" 'replaces bit with 1
            End If
        Next

        'writing the replacement String to the register address
        performSVIDWrite(lockRegister.Address, Bin2Hex(bitString2))
    End Sub

    ''' <summary>
    ''' Mirror of lockRegister: clears one lock bit to 0 and keeps the other seven bits.
    ''' </summary>
    Private Sub unlockRegister(ByVal lockRegister As stRegisterList)
        'This sub is used to unlock things
        Dim Offset As Integer 'offset of the bit is its position relative to the left-most bit of the Reg In question
        Dim bitString As String 'this string holds the bits of the Reg which is in question
        Dim bitString2 As String = ""
        Dim numBits As Integer = 8 'number of bits which is being manipulated

        bitString = Hex2Bin(performRead(deviceAddress, lockRegister.Address), 2)

        'determine the offset of the bit within this set
        Offset = lockRegister.Offset
        ' Offsets 8 to 15 map onto the same byte, e.g. Offset 12 becomes 4.
        If Offset > 7 Then
            Offset -= 8
        End If

        'building a replacement String
        For idx = 0 To numBits - 1
            If idx <> Offset Then
                bitString2 = bitString2 & bitString.ElementAt(idx)
            Else
                bitString2 = bitString2 & "0" 'replaces bit with 0
            End If
        Next

        'writing the replacement String to the register address
        performSVIDWrite(lockRegister.Address, Bin2Hex(bitString2))
    End Sub

    Private Sub correctTrimPassword()
        'This sub writes to the trim password registers to put the correct password on the titan 3V3 supply
        performI2CWrite(deviceAddress, trimPwLSBRegister, trimPwLSB)
        performI2CWrite(deviceAddress, trimPwMSBRegister, trimPwMSB)
    End Sub

    Private Sub i2cCorrectTrimPassword()
        'These subs use the acadia i2c bus to write to trim password registers to load correct password
        performI2CWrite(deviceAddress, trimPwLSBRegister, trimPwLSB)
        performI2CWrite(deviceAddress, trimPwMSBRegister, trimPwMSB)
    End Sub

    ''' <summary>
    ''' The MSB is always made wrong; the LSB is made wrong only when testPwLSB is True.
    ''' </summary>
    Private Sub incorrectTrimPassword()
        'This sub writes to password registers to scranble the on titan 3V3 
        'supply making password incorrect
        If testPwLSB = False Then
            Call correctTrimPassword()
        End If
        Dim tLSB As Integer = trimPwLSBRegister
        Dim tMSB As Integer = trimPwMSBRegister
        ' The value is moved by one and never below zero: 0x00 becomes 0x01 and 0x5A becomes 0x59.
        If trimPwMSB <> 0 Then
            performI2CWrite(deviceAddress, tMSB, trimPwMSB - 1)
        Else
            performI2CWrite(deviceAddress, tMSB, trimPwMSB + 1)
        End If
        If testPwLSB = True Then
            If trimPwLSB <> 0 Then 'fixes loop
                performWrite(deviceAddress, tLSB, Hex(trimPwLSB - 1))
            Else
                performWrite(deviceAddress, tLSB, Hex(trimPwLSB + 1))
            End If
        End If
    End Sub

    Private Sub correctCnfgPassword()
        'This sub writes to the Config password registers to put the correct password on the titan 3V3 supply
        performI2CWrite(deviceAddress, cnfgPwLSBRegister, cnfgPwLSB)
        performI2CWrite(deviceAddress, cnfgPwMSBRegister, cnfgPwMSB)
    End Sub

    ''' <summary>
    ''' Same scheme as incorrectTrimPassword, applied to the config password.
    ''' </summary>
    Private Sub incorrectCnfgPassword()
        'This sub writes to the Config password registers to incorrect password on the Titan 3V3 supply
        If testPwLSB = False Then
            Call correctCnfgPassword()
        End If
        Dim tLSB As Integer = cnfgPwLSBRegister
        Dim tMSB As Integer = cnfgPwMSBRegister
        ' 0x00 becomes 0x01; any other value is lowered by one, e.g. 0x10 becomes 0x0F.
        If cnfgPwMSB <> 0 Then
            performI2CWrite(deviceAddress, tMSB, cnfgPwMSB - 1)
        Else
            performI2CWrite(deviceAddress, tMSB, cnfgPwMSB + 1)
        End If
        If testPwLSB = True Then
            If cnfgPwLSB <> 0 Then 'fixes loop
                performWrite(deviceAddress, tLSB, Hex(cnfgPwLSB - 1))
            Else
                performWrite(deviceAddress, tLSB, Hex(cnfgPwLSB + 1))
            End If
        End If

    End Sub

    Private Function adjustLength(ByVal data As String) As String
        'This function pads a hex value to ensure it is two digits
        If data.Length = 1 Then
            data = "0" & data
        End If
        Return data
    End Function

    Private Function adjustSVIDAdressLength(ByVal data As String) As String
        'This function pads an SVID address with leading zeros to make it four digits
        Dim tempLen As Integer = data.Length
        ' The loop runs 4 minus the length times, e.g. "1F" becomes "001F"; four or more digits
        ' are left as they are.
        For add As Integer = tempLen To 3
            data = "0" & data
        Next
        Return data
    End Function

#Region " Write Protection Testing "

    ''' <summary>
    ''' Puts regValue into the buffer for every register in WriteProtectTestRegisters and writes the
    ''' whole map in one pass.
    ''' </summary>
    Private Sub writeTestRegisters(ByVal regValue As String) 'this is called when each register writes enabled is tested
        Dim tempLSB As Integer
        Dim tempMSB As Integer

        Call performReadAll()

        'write to test registers
        For idx = 0 To EndRegister
            For Each cnt In WriteProtectTestRegisters
                If idx = cnt Then
                    Device(SelectedDeviceIndex).Buffer(idx) = regValue
                    Exit For
                End If
            Next
        Next

        tempLSB = performI2CRead(deviceAddress, trimPwLSBRegister)
        tempMSB = performI2CRead(deviceAddress, trimPwMSBRegister)

        ' The stored trim and user password slots take what the password registers hold now, so
        ' the bulk write keeps them matching the presented passwords.
        Device(SelectedDeviceIndex).Buffer(storedTrimPwLSBReg) = Hex(tempLSB)
        Device(SelectedDeviceIndex).Buffer(storedTrimPwMSBReg) = Hex(tempMSB)

        tempLSB = performI2CRead(deviceAddress, userPwLSBRegister)
        tempMSB = performI2CRead(deviceAddress, userPwMSBRegister)

        Device(SelectedDeviceIndex).Buffer(storedPwLSBReg) = Hex(tempLSB)
        Device(SelectedDeviceIndex).Buffer(storedPwMSBReg) = Hex(tempMSB)

        Call performWriteAll()
    End Sub

    ''' <summary>
    ''' Only registers found in both regList and WriteProtectTestRegisters get regValue.
    ''' </summary>
    Private Sub acadiaWriteTestRegisters(ByVal regList As List(Of Integer), ByVal regValue As String) 'this is called when each register writes enabled is tested
        Dim tempLSB As Integer
        Dim tempMSB As Integer

        Call performReadAll()
        'write to test registers
        For Each reg In regList
            For Each cnt In WriteProtectTestRegisters
                If reg = cnt Then
                    Device(SelectedDeviceIndex).Buffer(reg) = regValue
                    Exit For
                End If
            Next
        Next

        tempLSB = performI2CRead(deviceAddress, trimPwLSBRegister)
        tempMSB = performI2CRead(deviceAddress, trimPwMSBRegister)

        ' Here the stored password slots get the configured passwords, not the values read back
        ' from the chip.
        Device(SelectedDeviceIndex).Buffer(storedTrimPwLSBReg) = Hex(trimPwLSB)
        Device(SelectedDeviceIndex).Buffer(storedTrimPwMSBReg) = Hex(trimPwMSB)


        Device(SelectedDeviceIndex).Buffer(storedPwLSBReg) = Hex(userPwLSB)
        Device(SelectedDeviceIndex).Buffer(storedPwMSBReg) = Hex(userPwMSB)
        Device(SelectedDeviceIndex).Buffer(storedCnfgPwLSBRegister) = Hex(cnfgPwLSB)
        Device(SelectedDeviceIndex).Buffer(storedCnfgPwMSBRegister) = Hex(cnfgPwMSB)


        Call performWriteAll()
    End Sub

    ''' <summary>
    ''' Saves the password registers over SVID, presents the correct trim and user passwords over
    ''' I2C, then writes the saved values back over SVID.
    ''' </summary>
    Private Sub resetPwCount()
        'This sub is used to set the pw count to 0 by restoring the correct passswords
        Dim oldUserPwLSBVal As Integer
        Dim oldUserPwMSBVal As Integer
        Dim oldTrimPwLSBVal As Integer
        Dim oldTrimPwMSBVal As Integer

        'Save password values
        oldUserPwLSBVal = performSVIDRead(userPwLSBRegister)
        oldUserPwMSBVal = performSVIDRead(userPwMSBRegister)
        oldTrimPwLSBVal = performSVIDRead(trimPwLSBRegister)
        oldTrimPwMSBVal = performSVIDRead(trimPwMSBRegister)

        'Put correct Password voltages on the 3V3 lines to set count to 0
        Call i2cGoodUserPassword()
        Call i2cCorrectTrimPassword()

        'Configure password values
        Call performSVIDWrite(trimPwMSBRegister, Hex(oldTrimPwMSBVal))
        Call performSVIDWrite(trimPwLSBRegister, Hex(oldTrimPwLSBVal))
        Call performSVIDWrite(userPwMSBRegister, Hex(oldUserPwMSBVal))
        Call performSVIDWrite(userPwLSBRegister, Hex(oldUserPwLSBVal))

    End Sub

#End Region

    Public Sub SetChipVoltage()
        Dim ResourceMan As New Ivi.Visa.Interop.ResourceManager
        Dim GPIBBus As New Ivi.Visa.Interop.FormattedIO488

        ' Opens GPIB board 0, address 9, with a 2000 ms timeout. SetXantrex opens its own session
        ' on the same address.
        GPIBBus.IO = ResourceMan.Open("GPIB0::9::INSTR", AccessMode.NO_LOCK, 2000, "")

        GPIBBus.WriteString("ID?")
        GPIBBus.WriteString("OUT ON")
        GPIBBus.IO.Close()

        ' Sets 3.3 V with a 3.5 V over-voltage limit and a 0.5 A current limit.
        SetXantrex(3.3, 3.5, 0.5)

    End Sub
    ''' <summary>
    ''' Power-cycles the chip: it drops to 0 V, switches the output off for 100 ms, then switches it
    ''' back on at 3.3 V.
    ''' </summary>
    Public Sub ResetChip()
        Dim ResourceMan As New Ivi.Visa.Interop.ResourceManager
        Dim GPIBBus As New Ivi.Visa.Interop.FormattedIO488

        GPIBBus.IO = ResourceMan.Open("GPIB0::9::INSTR", AccessMode.NO_LOCK, 2000, "")

        GPIBBus.WriteString("ID?")
        GPIBBus.WriteString("OUT ON")

        SetXantrex(0, 3.5, 0.5)
        GPIBBus.WriteString("OUT OFF")
        Threading.Thread.Sleep(100)
        GPIBBus.WriteString("OUT ON")

        SetXantrex(3.3, 3.5, 0.5)
        GPIBBus.IO.Close()
    End Sub

    ''' <summary>
    ''' Any exception is shown in a message box and then dropped, so callers carry on even if the
    ''' supply was not set.
    ''' </summary>
    Public Sub SetXantrex(ByVal voltage As String, ByVal OVP As String, ByVal OCP As String)
        Try
            Dim ResourceMan As New Ivi.Visa.Interop.ResourceManager
            Dim GPIBBus As New Ivi.Visa.Interop.FormattedIO488

            GPIBBus.IO = ResourceMan.Open("GPIB0::9", AccessMode.NO_LOCK, 2000, "")
            Try
                ' The over-voltage limit is sent before the voltage, so the new setpoint is never
                ' applied under an older limit; each command is followed by a 100 ms pause.
                GPIBBus.WriteString("OVSET " & OVP)
                Threading.Thread.Sleep(100)
                GPIBBus.WriteString("VSET " & voltage)
                Threading.Thread.Sleep(100)
                GPIBBus.WriteString("ISET " & OCP)
                Threading.Thread.Sleep(100)

            Finally
                GPIBBus.IO.Close()
            End Try
        Catch ex As DataException
            MessageBox.Show("XantrexInit()" & vbNewLine & ex.Message)
        Catch ex As System.Exception
            MessageBox.Show("XantrexInit()" & vbNewLine & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' A register counts as user-password protected if it is in neither the trim list nor the
    ''' config list, or if it is in writeProtectOverlapRegisters.
    ''' </summary>
    Private Sub determineUserPwProtectedRegisters()
        Dim cnfgBool As Boolean
        Dim trimBool As Boolean
        Dim ovrlapBool As Boolean
        ' Cleared first so that repeated calls do not add duplicates.
        userPwProtectedRegisters.Clear()
        'This function determines which registers should be protected by the implementation of the user password
        For cnt = 0 To EndRegister
            cnfgBool = False
            trimBool = False
            ovrlapBool = False
            For Each ovrlp In writeProtectOverlapRegisters
                If cnt = ovrlp Then
                    ovrlapBool = True
                    Exit For
                Else
                    ovrlapBool = False
                End If
            Next
            For Each trimReg In ProtectionRegistersTrimPw
                If cnt = trimReg Then
                    trimBool = True
                    Exit For
                Else
                    trimBool = False
                End If
            Next
            For Each cnfg In cnfgRegisters
                If cnt = cnfg Then
                    cnfgBool = True
                    Exit For
                Else
                    cnfgBool = False
                End If
            Next
            'Create list of registers protected by user password
            If Not trimBool And Not cnfgBool Then
                userPwProtectedRegisters.Add(cnt)
            ElseIf ovrlapBool = True Then
                userPwProtectedRegisters.Add(cnt)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Picks the registers not covered by WriteProtectTestRegisters for the per-register tests.
    ''' Unpopulated, do-not-test and the user and trim password registers are left out.
    ''' </summary>
    Private Sub determineUntestedRegs()
        Dim wpTestRegs As Boolean
        Dim unpopRegs As Boolean
        Dim ProtectionRegistersTrimPwTests As Boolean
        Dim rwTrimPwProtected As Boolean
        Dim nonWriteableReg As Boolean
        untestedNonTrimRegisters.Clear()
        untestedTrimRegisters.Clear()
        For cnt = 0 To EndRegister
            wpTestRegs = False
            unpopRegs = False
            ProtectionRegistersTrimPwTests = False
            rwTrimPwProtected = False
            nonWriteableReg = False
            For Each regAdd In WriteProtectTestRegisters
                If cnt = regAdd Then
                    wpTestRegs = True
                    Exit For
                End If
            Next
            If wpTestRegs = True Then
                Continue For
            End If
            For Each regAdd In unpopulatedRegisters
                If cnt = regAdd Then
                    unpopRegs = True
                    Exit For
                End If
            Next
            For Each regAdd In doNotTestRegisters
                If cnt = regAdd Then
                    nonWriteableReg = True
                    Exit For
                End If
            Next
            If unpopRegs = False And nonWriteableReg =
                    False And cnt <> userPwLSBRegister And cnt <> userPwMSBRegister And cnt <> trimPwLSBRegister And cnt <> trimPwMSBRegister Then
                For Each trimReg In ProtectionRegistersTrimPw
                    If cnt = trimReg Then
                        ProtectionRegistersTrimPwTests = True
                        Exit For
                    End If
                Next
                For Each twPR In readWriteTrimPwProtectedRegisters
                    If cnt = twPR Then
                        rwTrimPwProtected = True
                        Exit For
                    End If
                Next
                'Sort the register into the untested trim or non-trim list
                If ProtectionRegistersTrimPwTests = True Then
                    untestedTrimRegisters.Add(cnt)
                ElseIf ProtectionRegistersTrimPwTests = False And rwTrimPwProtected = False Then
                    untestedNonTrimRegisters.Add(cnt)
                End If

            End If
        Next
    End Sub

    ''' <summary>
    ''' Passes a register only if its read-back still equals initialRegMap after the write, so the
    ''' chip must hold the initial map before this runs.
    ''' </summary>
    Private Function testUntestedTrimRegistersProtectionOn(ByVal regVal As Integer) As String
        Dim defaultRegValue As Integer
        Dim tempVal As Byte
        Dim errMsg As String = ""
        For Each reg In untestedTrimRegisters
            defaultRegValue = Hex2Int(performRead(deviceAddress, reg))
            performI2CWrite(deviceAddress, reg, regVal)
            tempVal = Hex2Int(performRead(deviceAddress, reg))
            If tempVal = initialRegMap(reg) Then
            Else
                ' The test functions only ever clear protectionTestPass; the caller has to set it
                ' True before a run.
                protectionTestPass = False
                errMsg = errMsg & "        Register 0x" & Hex(reg) & " is supposed to be write protected however is not, its current value is 0x" & Hex(regVal) & vbNewLine
                ' The prior value is written back only when the write got through; a register that
                ' held is left untouched.
                performI2CWrite(deviceAddress, reg, defaultRegValue)
            End If
        Next
        Return errMsg
    End Function

    ''' <summary>
    ''' Passes a register only if it reads back exactly regVal. The prior value is always written
    ''' back.
    ''' </summary>
    Private Function testUntestedTrimregistersProtectionOff(ByVal regVal As Integer)
        Dim defaultRegValue As Integer
        Dim errMsg As String = ""
        Dim tempVal As Byte
        For Each reg In untestedTrimRegisters
            defaultRegValue = Hex2Int(performRead(deviceAddress, reg))
            performI2CWrite(deviceAddress, reg, regVal)
            tempVal = Hex2Int(performRead(deviceAddress, reg))
            If tempVal <> regVal Then
                protectionTestPass = False
                errMsg = errMsg & "        Register 0x" & Hex(reg) & " is Write Protected when it should not be, its current value is 0x" & Hex(tempVal) & vbNewLine
            End If
            performI2CWrite(deviceAddress, reg, defaultRegValue)
        Next
        Return errMsg
    End Function

    ''' <summary>
    ''' Registers in protRegs must keep their initialRegMap value, and all others must change.
    ''' regVal must therefore differ from each register's initial value, or a writable register that
    ''' reads back its initial value is reported as protected. With an empty protRegs, every
    ''' register is expected to be writable.
    ''' </summary>
    Private Function testUntestedNonTrimRegistersProtectionOn(ByVal protRegs As List(Of Integer), ByVal regVal As Integer) As String
        Dim defaultRegVal As Integer
        Dim tempVal As Byte
        Dim bool As Boolean
        Dim errMsg As String = ""
        For Each reg In untestedNonTrimRegisters
            defaultRegVal = Hex2Int(performRead(deviceAddress, reg))
            performI2CWrite(deviceAddress, reg, regVal)
            tempVal = Hex2Int(performRead(deviceAddress, reg))
            For Each ProtReg In protRegs
                If reg = ProtReg Then
                    bool = True
                    Exit For
                Else
                    bool = False
                End If
            Next
            If bool = True Then
                If (tempVal = initialRegMap(reg)) Then
                Else
                    protectionTestPass = False 'add to regs not protected properly
                    errMsg = errMsg & "        Register 0x" & Hex(reg) & " is supposed to be write protected however is not, its current value is 0x" & Hex(tempVal) & vbNewLine
                End If
            Else
                If (tempVal = initialRegMap(reg)) Then
                    protectionTestPass = False 'add to regs not protected properly
                    errMsg = errMsg & "        Register 0x" & Hex(reg) & " is write protected when it should not be, its current value is 0x" & Hex(tempVal) & vbNewLine
                End If
            End If
            performI2CWrite(deviceAddress, reg, defaultRegVal)
        Next
        Return errMsg
    End Function

    ''' <summary>
    ''' Every register in untestedNonTrimRegisters must accept regVal; the prior value is always
    ''' written back.
    ''' </summary>
    Private Function testUntestedNonTrimRegistersProtectionOff(ByVal regVal As Integer)
        Dim defaultRegValue As Integer
        Dim errMsg As String = ""
        Dim tempVal As Byte
        For Each reg In untestedNonTrimRegisters
            defaultRegValue = Hex2Int(performRead(deviceAddress, reg))
            performI2CWrite(deviceAddress, reg, regVal)
            tempVal = Hex2Int(performRead(deviceAddress, reg))
            If tempVal <> regVal Then
                protectionTestPass = False
                errMsg = errMsg & "        Register 0x" & Hex(reg) & " is write protected when it should not be, its current value is 0x" & Hex(tempVal) & vbNewLine
            End If
            performI2CWrite(deviceAddress, reg, defaultRegValue)
        Next
        Return errMsg
    End Function


#Region " 3V3 Testing "

    ''' <summary>
    ''' Passes a register only if it still holds its initialRegMap value after the write; the prior
    ''' value is always written back.
    ''' </summary>
    Private Function testReadWriteTrimPwProtectedRegisterProtectionOn(ByVal regVal As Integer) As String
        'This function tests if r/w with trim pw registers are pw protected
        Dim defaultRegVal As Integer
        Dim tempVal As Byte
        Dim errMsg As String = ""
        For Each reg In readWriteTrimPwProtectedRegisters
            defaultRegVal = Hex2Int(performRead(deviceAddress, reg))
            performI2CWrite(deviceAddress, reg, regVal)
            tempVal = Hex2Int(performRead(deviceAddress, reg))
            If tempVal = initialRegMap(reg) Then

            Else
                protectionTestPass = False
                errMsg = errMsg & "        Register 0x" & Hex(reg) & " is supposed to be write protected however is not, its current value is 0x" & Hex(tempVal) & vbNewLine
            End If
            performI2CWrite(deviceAddress, reg, defaultRegVal)
        Next
        Return errMsg
    End Function

#End Region


End Class
