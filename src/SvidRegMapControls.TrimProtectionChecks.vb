' Checks register write protection on a device. It snapshots the full register map, switches lock
' or password states, writes the test patterns 0x55 and 0xAA, reads everything back and compares
' each register with the snapshot or with the written value. AcadiaI2cCheckWriteProtOff runs four
' trim-lock/debug-lock combinations over I2C, and svidCheckWriteProtOff runs four
' trim-lock/trim-password combinations over SVID; both hand the comparisons to the check functions
' below. All of them share initialRegMap (the snapshot), the selected device's read buffer and
' protectionTestPass, which any check sets to False on a mismatch and none here sets back to True.
' Each check returns indented failure lines, or an empty string when everything matched, so a
' driver adds a state header only when something failed. A read-all must come before each check,
' because the first comparison reads the buffer rather than the device.
Imports System.Threading.Thread
Partial Public Class SvidRegMapControls
    Inherits Form

    ''' <summary>
    ''' Returns the combined failure report for all four lock states, or an empty string if every
    ''' register behaved as expected. In each state the code writes 0x55, re-reads and checks, then
    ''' writes 0xAA, re-reads and checks. Whatever the names suggest, the 0x55 results collect in
    ''' userPassed and the 0xAA results in trimPassed.
    ''' </summary>
    Private Function AcadiaI2cCheckWriteProtOff(ByVal testRegs As List(Of Integer)) As String
        Dim returnString As String = ""
        Dim userPassed As String = ""
        Dim trimPassed As String = ""
        Dim protRegsList As New List(Of Integer)
        Dim currVal As String

        ' protRegsList starts empty so that state 1 holds only the debug-protected registers;
        ' states 2 and 3 clear it themselves before filling it.
        protRegsList.Clear()
        performReadAll()
        initialRegMap.Clear()
        ' Snapshots every register from 0 to EndRegister as "&H"-prefixed hex text. The checks
        ' compare read-back values with these entries to decide whether a write was blocked.
        For i = 0 To EndRegister
            currVal = "&H" & Device(SelectedDeviceIndex).Buffer(i)
            initialRegMap.Add(CType(currVal, String)) 'we need to get the initial regmap and save it
        Next
        For j = 0 To 3
            Select Case (j)
                Case = 0
                    'test unlocked trim and unlocked debug
                    unlockRegister(trimLockRegister)
                    unlockRegister(debugLockRegister)
                    acadiaWriteTestRegisters(testRegs, "55") 'write to testreghs with all good vals
                    performReadAll()
                    userPassed = userPassed & checkWriteProtectionOff(testRegs, "55")
                    ' The header is added only when the check returned failures, so a clean state
                    ' adds nothing to the report.
                    If userPassed <> "" Then userPassed = "    Unlocked Trim and Unlocked Debug, attempted to write 0x55" & vbNewLine & userPassed
                    acadiaWriteTestRegisters(testRegs, "AA") 'write to testreghs with all good vals
                    performReadAll()
                    trimPassed = trimPassed & checkWriteProtectionOff(testRegs, "AA")
                    If trimPassed <> "" Then trimPassed = "    Unlocked Trim and Unlocked Debug, attempted to write 0xAA" & vbNewLine & trimPassed
                Case = 1
                    'test unlocked trim locked debug
                    unlockRegister(trimLockRegister)
                    lockRegister(debugLockRegister)
                    ' Only the debug lock is closed here, so only the debug-protected registers
                    ' are expected to keep their snapshot values.
                    For Each tempVal In ProtectionRegistersDebug
                        protRegsList.Add(tempVal)
                    Next
                    acadiaWriteTestRegisters(testRegs, "55") 'write to testreghs with all good vals
                    performReadAll()
                    userPassed = userPassed & checkWriteProtectionOn(protRegsList, testRegs, Hex2Int("55"))
                    If userPassed <> "" Then userPassed = "    Unlocked Trim and Locked Debug, attempted to write 0x55" & vbNewLine & userPassed
                    acadiaWriteTestRegisters(testRegs, "AA") 'write to testreghs with all good vals
                    performReadAll()
                    trimPassed = trimPassed & checkWriteProtectionOn(protRegsList, testRegs, Hex2Int("AA"))
                    If trimPassed <> "" Then trimPassed = "    Unlocked Trim and Locked Debug, attempted to write 0xAA" & vbNewLine & trimPassed
                Case = 2
                    'test locked trim unlocked debug
                    lockRegister(trimLockRegister)
                    unlockRegister(debugLockRegister)
                    protRegsList.Clear()
                    For Each tempVal In ProtectionRegistersTrimLock
                        protRegsList.Add(tempVal)
                    Next
                    acadiaWriteTestRegisters(testRegs, "55") 'write to testreghs with all good vals
                    performReadAll()
                    userPassed = userPassed & checkWriteProtectionOn(protRegsList, testRegs, Hex2Int("55"))
                    If userPassed <> "" Then userPassed = "    Locked Trim and unLocked Debug, attempted to write 0x55" & vbNewLine & userPassed
                    acadiaWriteTestRegisters(testRegs, "AA") 'write to testreghs with all good vals
                    performReadAll()
                    trimPassed = trimPassed & checkWriteProtectionOn(protRegsList, testRegs, Hex2Int("AA"))
                    If trimPassed <> "" Then trimPassed = "    Locked Trim and unLocked Debug, attempted to write 0xAA" & vbNewLine & trimPassed
                Case = 3
                    'test locked trim locked debug
                    lockRegister(trimLockRegister)
                    lockRegister(debugLockRegister)
                    protRegsList.Clear()
                    For Each tempVal In ProtectionRegistersTrimLock
                        protRegsList.Add(tempVal)
                    Next
                    ' Both locks are closed, so the expected-protected set is the union of the
                    ' trim-lock and debug-lock lists.
                    For Each tempVal In ProtectionRegistersDebug
                        protRegsList.Add(tempVal)
                    Next
                    acadiaWriteTestRegisters(testRegs, "55") 'write to testreghs with all good vals
                    performReadAll()
                    userPassed = userPassed & checkWriteProtectionOn(protRegsList, testRegs, Hex2Int("55"))
                    If userPassed <> "" Then userPassed = "    Locked Trim and Locked Debug, attempted to write 0x55" & vbNewLine & userPassed
                    acadiaWriteTestRegisters(testRegs, "AA") 'write to testreghs with all good vals
                    performReadAll()
                    trimPassed = trimPassed & checkWriteProtectionOn(protRegsList, testRegs, Hex2Int("AA"))
                    If trimPassed <> "" Then trimPassed = "    Locked Trim and Locked Debug, attempted to write 0xAA" & vbNewLine & trimPassed
            End Select
            ' Writes the snapshot back after every state, so the next state starts from the same
            ' register contents, including any register a check overwrote with the probe value 38.
            ' Without this step, the next state's snapshot comparisons would run against changed
            ' data.
            acadiaI2CWriteDataToInitial() 'export initial regs to reg map
            ' The accumulators are emptied after being appended, so each header wraps only its own
            ' state's failures.
            returnString = returnString & userPassed & trimPassed
            userPassed = ""
            trimPassed = ""
        Next

        Return returnString
    End Function

    ''' <summary>
    ''' SVID counterpart of the I2C driver, covering four states: trim locked or unlocked, each with
    ''' a wrong or a correct trim password. Trim registers are expected to be writable only in the
    ''' last state, unlocked with the correct password. The password-protected-register check
    ''' switches from its On variant to its Off variant, which also receives protRegs, whenever the
    ''' correct password is set.
    ''' </summary>
    Private Function svidCheckWriteProtOff(ByVal protRegs As List(Of Integer)) As String
        Dim returnString As String = ""
        Dim currVal As String
        ' The snapshot is taken through the SVID read-all, so the expected values come from the
        ' same path the checks later read through.
        performSVIDReadAll()
        initialRegMap.Clear()
        For i = 0 To EndRegister
            currVal = "&H" & Device(SelectedDeviceIndex).Buffer(i)
            initialRegMap.Add(CType(currVal, String)) 'we need to get the initial regmap and save it
        Next
        Dim user As String = ""
        Dim trim As String = ""
        For i = 0 To 3
            Select Case (i)
                Case = 0
                    'Locked Trim no trim pw
                    lockRegister(trimLockRegister)
                    incorrectTrimPassword()
                    writeTestRegisters("55")
                    performSVIDReadAll()
                    ' checkTrimProtOn compares against the snapshot, not the written value, so a
                    ' trim register that accepted 0x55 is reported as a failure.
                    user &= checkTrimProtOn()
                    user &= checkNonTrimProtectionOff(&H55)
                    user &= svidTestUntestedTrimRegistersProtectionOn(&H55)
                    ' += on two strings concatenates just as &= does.
                    user += svidTestUntestedNonTrimRegistersProtectionOff(&H55)
                    user &= svidTestReadWriteTrimPwProtectedRegisterProtectionOn(&H55)
                    If user <> "" Then user = "    Locked Trim and Wrong Trim Password, attempted to write to &H55:" & vbCrLf & user
                    ' resetPwCount is called between the 0x55 and 0xAA writes of each state, so
                    ' the second pattern is written after it rather than straight after the
                    ' password step.
                    resetPwCount()

                    writeTestRegisters("AA")
                    performSVIDReadAll()
                    trim &= checkTrimProtOn()
                    trim &= checkNonTrimProtectionOff(&HAA)
                    trim &= svidTestUntestedTrimRegistersProtectionOn(&HAA)
                    trim += svidTestUntestedNonTrimRegistersProtectionOff(&HAA)
                    trim &= svidTestReadWriteTrimPwProtectedRegisterProtectionOn(&HAA)
                    If trim <> "" Then trim = "    Locked Trim and Wrong Trim Password, attempted to write to &HAA:" & vbCrLf & trim
                Case = 1
                    'Locked trim correct trim pw
                    lockRegister(trimLockRegister)
                    correctTrimPassword()
                    writeTestRegisters("55")
                    performSVIDReadAll()
                    user &= checkTrimProtOn()
                    user &= checkNonTrimProtectionOff(&H55)
                    user &= svidTestUntestedTrimRegistersProtectionOn(&H55)
                    user += svidTestUntestedNonTrimRegistersProtectionOff(&H55)
                    user &= svidTestReadWriteTrimPwProtectedRegisterProtectionOff(protRegs, &H55)
                    If user <> "" Then user = "    Locked Trim and Right Trim Password, attempted to write to &H55:" & vbCrLf & user
                    resetPwCount()

                    writeTestRegisters("AA")
                    performSVIDReadAll()
                    trim &= checkTrimProtOn()
                    trim &= checkNonTrimProtectionOff(&HAA)
                    trim &= svidTestUntestedTrimRegistersProtectionOn(&HAA)
                    trim += svidTestUntestedNonTrimRegistersProtectionOff(&HAA)
                    trim &= svidTestReadWriteTrimPwProtectedRegisterProtectionOff(protRegs, &HAA)
                    If trim <> "" Then trim = "    Locked Trim and Right Trim Password, attempted to write to &HAA:" & vbCrLf & trim
                Case = 2
                    'Unlocked Trim no trim pw
                    unlockRegister(trimLockRegister)
                    incorrectTrimPassword()
                    writeTestRegisters("55")
                    performSVIDReadAll()
                    user &= checkTrimProtOn()
                    user &= checkNonTrimProtectionOff(&H55)
                    user &= svidTestUntestedTrimRegistersProtectionOn(&H55)
                    user += svidTestUntestedNonTrimRegistersProtectionOff(&H55)
                    user &= svidTestReadWriteTrimPwProtectedRegisterProtectionOn(&H55)
                    If user <> "" Then user = "    Unlocked Trim and Wrong Trim Password, attempted to write to &H55:" & vbCrLf & user
                    resetPwCount()

                    writeTestRegisters("AA")
                    performSVIDReadAll()
                    trim &= checkTrimProtOn()
                    trim &= checkNonTrimProtectionOff(&HAA)
                    trim &= svidTestUntestedTrimRegistersProtectionOn(&HAA)
                    trim += svidTestUntestedNonTrimRegistersProtectionOff(&HAA)
                    trim &= svidTestReadWriteTrimPwProtectedRegisterProtectionOn(&HAA)
                    If trim <> "" Then trim = "    Unlocked Trim and Wrong Trim Password, attempted to write to &HAA:" & vbCrLf & trim
                Case = 3
                    'unlocked Trim correct trim pw
                    unlockRegister(trimLockRegister)
                    correctTrimPassword()
                    writeTestRegisters("55")
                    performSVIDReadAll()
                    ' Only this state expects trim registers to take the written value, so
                    ' checkTrimProtOff compares against 0x55 instead of the snapshot.
                    user &= checkTrimProtOff(&H55)
                    user &= checkNonTrimProtectionOff(&H55)
                    user += svidTestUntestedTrimregistersProtectionOff(&H55)
                    user += svidTestUntestedNonTrimRegistersProtectionOff(&H55)
                    user &= svidTestReadWriteTrimPwProtectedRegisterProtectionOff(protRegs, &H55)
                    If user <> "" Then user = "    Unlocked Trim and Right Trim Password, attempted to write to &H55:" & vbCrLf & user
                    resetPwCount()

                    writeTestRegisters("AA")
                    performSVIDReadAll()
                    trim &= checkTrimProtOff(&HAA)
                    trim &= checkNonTrimProtectionOff(&HAA)
                    trim += svidTestUntestedTrimregistersProtectionOff(&HAA)
                    trim += svidTestUntestedNonTrimRegistersProtectionOff(&HAA)
                    trim &= svidTestReadWriteTrimPwProtectedRegisterProtectionOff(protRegs, &HAA)
                    If trim <> "" Then trim = "    Unlocked Trim and Right Trim Password, attempted to write to &HAA:" & vbCrLf & trim
            End Select

            ' Restores the snapshot so each of the four states starts from the same register
            ' contents.
            writeDataToInitial()
            returnString = returnString & user & trim
            user = ""
            trim = ""
        Next

        Return returnString
    End Function

    ''' <summary>
    ''' Reports each trim-password-protected register outside DoNotWriteTrimRegisters whose buffered
    ''' value differs from its snapshot; an unchanged value means the write was blocked. For
    ''' example, snapshot 0x12 and buffer 0x55 after writing 0x55 gives a failure line for that
    ''' register.
    ''' </summary>
    Private Function checkTrimProtOn() As String
        Dim returnString As String = ""
        Dim isTrim As Boolean
        Dim currVal As Byte
        Dim currentRead As String

        For Each regVal As Integer In ProtectionRegistersTrimPw
            ' Linear membership scan: isTrim becomes True and the scan stops at the first match,
            ' otherwise each non-matching comparison leaves it False.
            For Each trimRegVal As Integer In DoNotWriteTrimRegisters
                If regVal = trimRegVal Then
                    isTrim = True
                    Exit For
                Else
                    isTrim = False
                End If
            Next
            ' The buffer holds hex text without a prefix. Adding "&H" makes CByte parse it as
            ' hexadecimal, so "3F" becomes 63.
            currentRead = "&H" & Device(SelectedDeviceIndex).Buffer(regVal)
            currVal = CByte(currentRead)
            If isTrim Then
            Else
                If currVal = initialRegMap(regVal) Then 'if its write protected
                Else
                    protectionTestPass = False
                    returnString = returnString & "        Register 0x" & Hex(regVal) & " is supposed to be write protected however is not, its current value is 0x" & Hex(currVal) & vbNewLine
                End If
            End If
        Next
        Return returnString
    End Function

    ''' <summary>
    ''' The opposite of checkTrimProtOn. Here regVal is the pattern just written, not a register
    ''' number, and every trim-password register outside DoNotWriteTrimRegisters must now read back
    ''' as that pattern. For example, reading 0x12 after writing 0x55 reports the register as
    ''' wrongly protected.
    ''' </summary>
    Private Function checkTrimProtOff(ByVal regVal As Integer) As String
        Dim returnString As String = ""
        Dim isTrim As Boolean
        Dim currVal As Byte

        For Each trimRegVal As Integer In ProtectionRegistersTrimPw
            currVal = CByte("&H" & Device(SelectedDeviceIndex).Buffer(trimRegVal))
            For Each trimRegVal2 As Integer In DoNotWriteTrimRegisters
                If trimRegVal = trimRegVal2 Then
                    isTrim = True
                    Exit For
                Else
                    isTrim = False
                End If
            Next
            If isTrim Then
            Else
                If currVal = regVal Then 'if its not write protected
                Else
                    protectionTestPass = False
                    returnString = returnString & "        Register 0x" & Hex(trimRegVal) & " is Write Protected when it should not be, its current value is 0x" & Hex(currVal) & vbNewLine
                End If
            End If
        Next
        Return returnString
    End Function

    ''' <summary>
    ''' I2C check for a locked state. protRegs lists the registers the current lock should protect,
    ''' and regVal is the pattern just written. Declared without As, so it returns Object, which the
    ''' caller joins as text.
    ''' </summary>
    Private Function checkWriteProtectionOn(ByVal protRegs As List(Of Integer), ByVal testRegs As List(Of Integer), ByVal regVal As Integer)
        Dim returnString As String = ""
        Dim currVal As String
        Dim [protected], always, unpop, noTest, overlap As Boolean

        For Each registerVal As Integer In testRegs
            currVal = CType("&H" & Device(SelectedDeviceIndex).Buffer(registerVal), Byte)
            For Each check As Integer In protRegs
                If registerVal = check Then
                    [protected] = True
                    Exit For
                Else
                    [protected] = False
                End If

            Next
            For Each check2 As Integer In AlwaysProtectedRegisters
                If registerVal = check2 Then
                    always = True
                    Exit For
                Else
                    always = False
                End If
            Next
            For Each check3 As Integer In unpopulatedRegisters
                If registerVal = check3 Then
                    unpop = True
                    Exit For
                Else
                    unpop = False
                End If
            Next

            For Each check4 As Integer In doNotTestRegisters
                If registerVal = check4 Then
                    noTest = True
                    Exit For
                Else
                    noTest = False
                End If
            Next
            For Each check5 As Integer In writeProtectOverlapRegisters
                If registerVal = check5 Then
                    overlap = True
                    Exit For
                Else
                    overlap = False
                End If
            Next

            ' The order matters: skip-listed and unpopulated registers are excluded first, then
            ' the always-protected test runs, and only then is protRegs membership considered.
            If noTest Then
            ElseIf unpop Then

            ElseIf always Then 'if its always protected
                ' The write counts as blocked if the register still shows its snapshot or shows
                ' anything other than the pattern. Only when it shows exactly the pattern
                ' (snapshot 0x12, read 0x55 after writing 0x55) is 38 written and read back.
                ' Because 38 differs from both patterns, reading 38 confirms the register is
                ' writable, and a failure is reported.
                If currVal = initialRegMap(registerVal) Or currVal <> regVal Then 'if its not write protected
                Else
                    performI2CWrite(deviceAddress, registerVal, 38)
                    Dim output As Integer
                    output = Hex2Int(performRead(deviceAddress, registerVal))
                    If output = 38 Then
                        protectionTestPass = False
                        returnString = returnString & "        Register 0x" & Hex(registerVal) & " is supposed to be write protected however is not, its current value is 0x" & Hex(currVal) & vbNewLine
                    Else
                    End If
                End If
            Else 'not casp
                ' The current lock protects this register, so any change from the snapshot is a
                ' failure.
                If [protected] Then
                    If currVal = initialRegMap(registerVal) Then 'if its write protected
                    Else
                        protectionTestPass = False
                        returnString = returnString & "        Register 0x" & Hex(registerVal) & " is supposed to be write protected however is not, its current value is 0x" & Hex(currVal) & vbNewLine
                    End If
                Else 'if its not supposed to be protected
                    ' The register is unchanged after a write that should have landed. This also
                    ' happens when the snapshot already equals the pattern (snapshot 0x55, wrote
                    ' 0x55), so a probe write of 38 decides. Only if the readback still equals the
                    ' snapshot is the register treated as blocked.
                    If currVal = initialRegMap(registerVal) Then 'if its write protected
                        performI2CWrite(deviceAddress, registerVal, 38)
                        Dim output As Integer
                        output = Hex2Int(performRead(deviceAddress, registerVal))
                        If output = initialRegMap(registerVal) Then
                            ' Registers in writeProtectOverlapRegisters may be blocked unless both
                            ' userUnlocked and trimUnlocked are set; this code reads those flags
                            ' but does not set them.
                            If overlap And Not (userUnlocked And trimUnlocked) Then
                            Else

                                protectionTestPass = False
                                returnString = returnString & "        Register 0x" & Hex(registerVal) & " is write protected when it should not be, its current value is 0x" & Hex(currVal) & vbNewLine
                            End If
                        Else
                        End If
                    Else
                    End If


                End If
            End If
        Next
        Return returnString
    End Function

    ''' <summary>
    ''' I2C check for the state with both locks open; regVal is the pattern as hex text, converted
    ''' once to valToTest. Skip-listed and unpopulated registers are ignored, and always-protected
    ''' registers get the same probe as in checkWriteProtectionOn. Every other register must read
    ''' back exactly the pattern, and no snapshot comparison is made for them, so a snapshot that
    ''' equals the pattern still passes.
    ''' </summary>
    Private Function checkWriteProtectionOff(ByVal testRegs As List(Of Integer), ByVal regVal As String) As String
        Dim returnString As String = ""
        Dim valToTest As Integer = Hex2Int(regVal)
        Dim currVal As Integer
        Dim always, unpop, noTest, overlap As Boolean

        For Each val As Integer In testRegs
            ' The buffer text goes through Hex2Int here rather than an "&H" conversion, so currVal
            ' is a number compared directly with valToTest.
            currVal = Hex2Int(Device(SelectedDeviceIndex).Buffer(val))
            For Each check2 As Integer In AlwaysProtectedRegisters
                If val = check2 Then
                    always = True
                    Exit For
                Else
                    always = False
                End If
            Next
            For Each check3 As Integer In unpopulatedRegisters
                If val = check3 Then
                    unpop = True
                    Exit For
                Else
                    unpop = False
                End If
            Next
            For Each check4 As Integer In doNotTestRegisters
                If val = check4 Then
                    noTest = True
                    Exit For
                Else
                    noTest = False
                End If
            Next
            For Each check5 As Integer In writeProtectOverlapRegisters
                If val = check5 Then
                    overlap = True
                    Exit For
                Else
                    overlap = False
                End If
            Next
            If noTest Then
            ElseIf unpop Then
            ElseIf always Then 'if its always protected
                If currVal = initialRegMap(val) Or currVal <> valToTest Then 'if its not write protected
                Else
                    performI2CWrite(deviceAddress, val, 38)
                    Dim output As Integer
                    output = Hex2Int(performRead(deviceAddress, val))
                    If output = 38 Then
                        protectionTestPass = False
                        returnString = returnString & "        Register 0x" & Hex(val) & " is supposed to be write protected however is not, its current value is 0x" & Hex(currVal) & vbNewLine
                    Else
                    End If
                End If
            Else 'not casp
                ' Example: after writing 0xAA, a read of 0xAA passes, while a read of 0x12 is a
                ' failure unless the overlap exemption below applies.
                If currVal = valToTest Then 'if its not write protected
                Else 'but its not supposed to be
                    If overlap And Not (userUnlocked And trimUnlocked) Then
                    Else
                        protectionTestPass = False
                        returnString = returnString & "        Register 0x" & Hex(val) & " is write protected when it should not be, its current value is 0x" & Hex(currVal) & vbNewLine
                    End If
                End If
            End If
        Next
        Return returnString
    End Function

    ''' <summary>
    ''' SVID check over WriteProtectTestRegisters for a locked state, leaving out trim-password
    ''' registers, which the trim checks cover. Always-protected registers are probed, protRegs
    ''' members must keep their snapshot, and all others must differ from it.
    ''' </summary>
    Private Function checkNonTrimProtectionOn(ByVal protRegs As List(Of Integer), ByVal regVal As Integer) As String
        Dim returnString As String = ""
        Dim currVal As String
        Dim isTrim, [protected], always As Boolean

        For Each val As Integer In WriteProtectTestRegisters
            currVal = CType("&H" & Device(SelectedDeviceIndex).Buffer(val), Byte)
            For Each trimOnlyVal As Integer In ProtectionRegistersTrimPw
                If val = trimOnlyVal Then
                    isTrim = True
                    Exit For
                Else
                    isTrim = False
                End If
            Next
            For Each check As Integer In protRegs
                If val = check Then
                    [protected] = True
                    Exit For
                Else
                    [protected] = False
                End If
            Next
            For Each check2 As Integer In AlwaysProtectedRegisters
                If val = check2 Then
                    always = True
                    Exit For
                Else
                    always = False
                End If
            Next
            If isTrim Then
            Else
                If always Then 'if its always protected
                    If currVal = initialRegMap(val) Or currVal <> regVal Then 'if its not write protected
                    Else
                        performI2CWrite(deviceAddress, val, 38)
                        Dim output As Integer
                        ' The probe is written over I2C but read back through performSVIDRead.
                        output = performSVIDRead(val)
                        If output = 38 Then
                            protectionTestPass = False
                            returnString = returnString & "        Register 0x" & Hex(val) & " is supposed to be write protected however is not, its current value is 0x" & Hex(currVal) & vbNewLine
                        Else
                        End If
                    End If
                Else 'not casp
                    If [protected] Then
                        If currVal = initialRegMap(val) Then 'if its write protected
                        Else
                            protectionTestPass = False
                            returnString = returnString & "        Register 0x" & Hex(val) & " is supposed to be write protected however is not, its current value is 0x" & Hex(currVal) & vbNewLine
                        End If
                    Else 'if its not supposed to be protected
                        ' An unprotected register still at its snapshot value is reported as
                        ' blocked, without a probe write.
                        If currVal = initialRegMap(val) Then
                            protectionTestPass = False
                            returnString = returnString & "        Register 0x" & Hex(val) & " is write protected when it should not be, its current value is 0x" & Hex(currVal) & vbNewLine
                        Else

                        End If
                    End If
                End If
            End If
        Next
        Return returnString
    End Function

    ''' <summary>
    ''' SVID check for states where non-trim registers should be writable. Every register in
    ''' WriteProtectTestRegisters outside ProtectionRegistersTrimPw must read back regVal, except
    ''' always-protected ones, which get the snapshot-and-probe test. svidCheckWriteProtOff calls it
    ''' in all four states, since trim lock and trim password are not expected to govern these
    ''' registers.
    ''' </summary>
    Private Function checkNonTrimProtectionOff(ByVal regVal As Integer) As String
        Dim returnString As String = ""
        Dim currVal As String
        Dim isTrim, always As Boolean

        For Each val As Integer In WriteProtectTestRegisters

            currVal = CType("&H" & Device(SelectedDeviceIndex).Buffer(val), Byte)
            For Each trimOnlyVal As Integer In ProtectionRegistersTrimPw
                If val = trimOnlyVal Then
                    isTrim = True
                    Exit For
                Else
                    isTrim = False
                End If
            Next
            For Each check2 As Integer In AlwaysProtectedRegisters
                If val = check2 Then
                    always = True
                    Exit For
                Else
                    always = False
                End If
            Next
            If isTrim Then
            Else
                If always Then 'if its always protected
                    If currVal = initialRegMap(val) Or currVal <> regVal Then 'if its not write protected
                    Else
                        performI2CWrite(deviceAddress, val, 38)
                        Dim output As Integer
                        output = CType(performSVIDRead(val), Integer)
                        If output = 38 Then
                            protectionTestPass = False
                            returnString = returnString & "        Register 0x" & Hex(val) & " is supposed to be write protected however is not, its current value is 0x" & Hex(currVal) & vbNewLine
                        Else
                        End If
                    End If
                Else 'not casp
                    ' Example: with regVal &H55, a buffer of "55" passes and "12" yields a failure
                    ' line.
                    If currVal = regVal Then 'if its not write protected
                    Else
                        protectionTestPass = False
                        returnString = returnString & "        Register 0x" & Hex(val) & " is write protected when it should not be, its current value is 0x" & Hex(currVal) & vbNewLine
                    End If
                End If
            End If
        Next
        Return returnString
    End Function
End Class
