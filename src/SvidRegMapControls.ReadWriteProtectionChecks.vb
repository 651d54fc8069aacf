' Runs register-protection tests against the selected device and returns human-readable failure
' text, with an empty string meaning the test passed. checkReadProtOff compares a fresh read of
' each register with the snapshot in initialRegMap. The write-protection routines first copy the
' register map into initialRegMap. They then run four rounds over the lock register and trim
' password combinations, writing the 0x55 pattern and then the 0xAA pattern. Each round re-reads
' the device and hands the buffer to checker functions whose returned messages are concatenated.
' State shared with the rest of the form includes Device(SelectedDeviceIndex).Buffer,
' initialRegMap, protectionTestPass and protSection.
Imports System.Numerics
Imports System.Windows.Forms.DataVisualization.Charting

Partial Public Class SvidRegMapControls
    Inherits Form

#Region "Control Protection Tests"
    ''' <summary>
    ''' Checks that each register in testRegisters can still be read, accumulating one failure line
    ''' per register that appears read protected. It also clears the shared protectionTestPass flag
    ''' on any failure. A register passes if it is unpopulated, unchanged from initialRegMap, a
    ''' telemetry register reading 0xFF, or any register reading something other than 0xFF.
    ''' </summary>
    Private Function checkReadProtOff(testRegisters As List(Of Integer)) As String
        Dim failureMessage As String = ""
        Dim isTelemetry As Boolean
        Dim isUnpopulated As Boolean
        Dim read As String
        Dim readValue As Byte

        ' Refreshes Device(SelectedDeviceIndex).Buffer so the per-register reads below see the
        ' device's current contents rather than whatever an earlier test left there.
        performReadAll()

        For Each register As Integer In testRegisters
            ' Linear search of ProtectionRegistersTelemetry: Exit For on the first match keeps
            ' isTelemetry True, and a miss leaves the flag False from the last comparison.
            For Each telemetryReg As Integer In ProtectionRegistersTelemetry
                If register = telemetryReg Then
                    isTelemetry = True
                    Exit For
                Else
                    isTelemetry = False
                End If
            Next
            ' Same search pattern for unpopulatedRegisters; a register in this list is skipped
            ' entirely by the first branch below.
            For Each unpopulatedReg As Integer In unpopulatedRegisters
                If register = unpopulatedReg Then
                    isUnpopulated = True
                    Exit For
                Else
                    isUnpopulated = False
                End If
            Next

            ' Buffer entries are hex text, so prefixing "&H" makes a VB hex literal string; for
            ' example a buffer entry of "3C" becomes "&H3C".
            read = "&H" & Device(SelectedDeviceIndex).Buffer(register)
            ' Implicit string-to-Byte conversion parses the "&H" form, so "&H3C" becomes 60. The
            ' ElseIf chain below is tried in order, and only a register that is populated, changed
            ' from its snapshot and reads 0xFF (and is not a 0xFF telemetry register) reaches the
            ' SVID re-read.
            readValue = read

            'Check if register was read protected; register should not be read protected unless it is in the ProtectionRegistersTelemetry list
            If isUnpopulated = True Then
            ElseIf readValue = initialRegMap.Item(register) Then
            ElseIf isTelemetry = True And readValue = &HFF Then
            ElseIf readValue <> &HFF Then
            ElseIf readValue = &HFF Then
                ' A 0xFF in the buffer is confirmed with a direct SVID read of the same register;
                ' if that read also returns 0xFF the value is taken as genuine and the register
                ' passes.
                If readValue = CInt(performSVIDRead(register)) Then
                    'pass
                Else
                    ' protectionTestPass is form-level state; this function only ever sets it
                    ' False, so it is up to the caller to reset it before a test run.
                    protectionTestPass = False
                    ' Each failure adds an indented line such as "    Register 0x1A is read
                    ' protected when it should not be", where Hex(26) gives "1A".
                    failureMessage = failureMessage & "    Register 0x" & Hex(register) & " is read protected when it should not be" & vbNewLine
                End If
            Else
                protectionTestPass = False
                failureMessage = failureMessage & "    Register 0x" & Hex(register) & " is read protected when it should not be" & vbNewLine
            End If
        Next
        ' Returns the concatenated failure lines, or an empty string when every register passed.
        Return failureMessage
    End Function

    ''' <summary>
    ''' Runs the I2C write-protection test for the case where the registers in protRegs are expected
    ''' to stay protected. There are four rounds: trim locked with the wrong password, locked with
    ''' the right one, unlocked with the wrong one, and unlocked with the right one. Each round
    ''' writes 0x55 and then 0xAA and checks trim, non-trim and trim-password registers against what
    ''' that state should allow.
    ''' </summary>
    Private Function i2cCheckWriteProtOn(protRegs As List(Of Integer)) As String
        Dim mainFailureMessage As String = ""
        Dim failureMessage As String = ""
        Dim failureMessage2 As String = ""

        ' The buffer must be current before it is copied, because initialRegMap is the reference
        ' the checkers and checkReadProtOff compare against.
        performReadAll()
        Dim read As String
        ' Cleared first so repeated test runs do not append a second snapshot after the first;
        ' index i in the list then matches register i.
        initialRegMap.Clear()
        'Read device to variable initialRegMap
        For i = 0 To EndRegister
            ' Stored as "&Hxx" strings, in the same form used by the read checks, covering
            ' registers 0 through EndRegister inclusive.
            read = "&H" & Device(SelectedDeviceIndex).Buffer(i)
            initialRegMap.Add(read)
        Next

        ' The Select Case on i fixes the round order: locked/wrong, locked/right, unlocked/wrong,
        ' unlocked/right.
        For i = 0 To 3

            Select Case i
                Case 0
                    ' resetPwCount is called before every pattern write in this function,
                    ' including the 0xAA half, so each write attempt starts from a reset password
                    ' count.
                    resetPwCount()
                    ' Lock and password state are set before any test write, because the writes
                    ' below are what the protection logic is judged on.
                    lockRegister(trimLockRegister)
                    incorrectTrimPassword()
                    ' 0x55 is binary 01010101 and 0xAA is 10101010, so writing both patterns
                    ' drives every bit of each register to 0 and to 1 once.
                    writeTestRegisters("55")
                    performReadAll()
                    ' With the trim register locked and a wrong password, every group is expected
                    ' protected. The checkers receive the attempted value (&H55) so they can tell
                    ' a blocked write from one that took effect.
                    failureMessage = failureMessage & checkTrimProtOn() 'Confirms trim and non trim regs are protected
                    failureMessage = failureMessage & checkNonTrimProtectionOn(protRegs, &H55) 'Confirms Non trim protection is on
                    failureMessage = failureMessage & testUntestedTrimRegistersProtectionOn(&H55) 'Confirms trim registers not named AA, 55, 65, ED, D9 are protected
                    failureMessage = failureMessage & testUntestedNonTrimRegistersProtectionOn(protRegs, &H55) 'Confirms non trim registers not named are protected
                    failureMessage = failureMessage & testReadWriteTrimPwProtectedRegisterProtectionOn(&H55) 'Confirms trim registers AA, 55, 65, ED, D9 are protected
                    ' The round header is prepended only when some checker reported a failure, so
                    ' a passing half-round adds nothing to the final text.
                    If failureMessage <> "" Then failureMessage = "    Locked Trim and Wrong Trim Password, attempted to write to &H55:" & vbNewLine & failureMessage

                    resetPwCount()
                    ' The 0xAA half reuses the lock and password state set up for the 0x55 half;
                    ' only the password count is reset.
                    writeTestRegisters("AA")
                    performReadAll()
                    failureMessage2 = failureMessage2 & checkTrimProtOn()
                    failureMessage2 = failureMessage2 & checkNonTrimProtectionOn(protRegs, &HAA)
                    failureMessage2 = failureMessage2 & testUntestedTrimRegistersProtectionOn(&HAA)
                    failureMessage2 = failureMessage2 & testUntestedNonTrimRegistersProtectionOn(protRegs, &HAA)
                    failureMessage2 = failureMessage2 & testReadWriteTrimPwProtectedRegisterProtectionOn(&HAA)
                    If failureMessage2 <> "" Then failureMessage2 = "    Locked Trim and Wrong Trim Password, attempted to write to &HAA:" & vbNewLine & failureMessage2
                ' Trim is still locked but the correct password is entered, so the ordinary trim
                ' and non-trim groups are still expected protected.
                Case 1
                    resetPwCount()
                    lockRegister(trimLockRegister)
                    correctTrimPassword()
                    writeTestRegisters("55")
                    performReadAll()
                    failureMessage = failureMessage & checkTrimProtOn()
                    failureMessage = failureMessage & checkNonTrimProtectionOn(protRegs, &H55)
                    failureMessage = failureMessage & testUntestedTrimRegistersProtectionOn(&H55)
                    failureMessage = failureMessage & testUntestedNonTrimRegistersProtectionOn(protRegs, &H55)
                    ' With the right password, the registers covered by the password-protected
                    ' check are expected writable here, unlike in cases 0 and 2.
                    failureMessage = failureMessage & testReadWriteTrimPwProtectedRegisterProtectionOff(protRegs, &H55)
                    performReadAll()
                    If failureMessage <> "" Then failureMessage = "     Locked Trim and Right Trim Password, attempted to write to &H55:" & vbNewLine & failureMessage

                    resetPwCount()
                    ' An extra read is taken before the 0xAA write in this round only; the checks
                    ' still use the read taken after the write.
                    performReadAll()
                    writeTestRegisters("AA")
                    performReadAll()
                    failureMessage2 = failureMessage2 & checkTrimProtOn()
                    failureMessage2 = failureMessage2 & checkNonTrimProtectionOn(protRegs, &HAA)
                    failureMessage2 = failureMessage2 & testUntestedTrimRegistersProtectionOn(&HAA)
                    failureMessage2 = failureMessage2 & testUntestedNonTrimRegistersProtectionOn(protRegs, &HAA)
                    failureMessage2 = failureMessage2 & testReadWriteTrimPwProtectedRegisterProtectionOff(protRegs, &HAA)
                    If failureMessage2 <> "" Then failureMessage2 = "     Locked Trim and Right Trim Password, attempted to write to &HAA:" & vbNewLine & failureMessage2
                ' Unlocking trim without the right password is expected to change nothing, so
                ' every check matches case 0.
                Case 2
                    resetPwCount()
                    unlockRegister(trimLockRegister)
                    incorrectTrimPassword()
                    writeTestRegisters("55")
                    performReadAll()
                    failureMessage = failureMessage & checkTrimProtOn()
                    failureMessage = failureMessage & checkNonTrimProtectionOn(protRegs, &H55)
                    failureMessage = failureMessage & testUntestedTrimRegistersProtectionOn(&H55)
                    failureMessage = failureMessage & testUntestedNonTrimRegistersProtectionOn(protRegs, &H55)
                    failureMessage = failureMessage & testReadWriteTrimPwProtectedRegisterProtectionOn(&H55)
                    If failureMessage <> "" Then failureMessage = "    Unlocked Trim and Wrong Trim Password, attempted to write to &H55:" & vbNewLine & failureMessage

                    resetPwCount()
                    writeTestRegisters("AA")
                    performReadAll()
                    failureMessage2 = failureMessage2 & checkTrimProtOn()
                    failureMessage2 = failureMessage2 & checkNonTrimProtectionOn(protRegs, &HAA)
                    failureMessage2 = failureMessage2 & testUntestedTrimRegistersProtectionOn(&HAA)
                    failureMessage2 = failureMessage2 & testUntestedNonTrimRegistersProtectionOn(protRegs, &HAA)
                    failureMessage2 = failureMessage2 & testReadWriteTrimPwProtectedRegisterProtectionOn(&HAA)
                    If failureMessage2 <> "" Then failureMessage2 = "    Unlocked Trim and Wrong Trim Password, attempted to write to &HAA:" & vbNewLine & failureMessage2
                ' Unlocked trim with the right password is the only round where trim registers may
                ' become writable.
                Case 3
                    resetPwCount()
                    unlockRegister(trimLockRegister)
                    correctTrimPassword()
                    writeTestRegisters("55")
                    performReadAll()
                    ' protSection decides the trim expectation: at 0 trim registers must accept
                    ' the write, and at any other value they must still be protected. Non-trim
                    ' registers in protRegs stay protected either way.
                    If protSection = 0 Then
                        failureMessage += checkTrimProtOff(&H55)
                        failureMessage += testUntestedTrimregistersProtectionOff(&H55)
                    Else
                        failureMessage += checkTrimProtOn()
                        failureMessage += testUntestedTrimRegistersProtectionOn(&H55)
                    End If
                    failureMessage = failureMessage & checkNonTrimProtectionOn(protRegs, &H55)
                    failureMessage = failureMessage & testUntestedNonTrimRegistersProtectionOn(protRegs, &H55)
                    failureMessage = failureMessage & testReadWriteTrimPwProtectedRegisterProtectionOff(protRegs, &H55)
                    If failureMessage <> "" Then failureMessage = "     Unlocked Trim and Right Trim Password, attempted to write to &H55:" & vbNewLine & failureMessage

                    resetPwCount()
                    writeTestRegisters("AA")
                    performReadAll()
                    If protSection = 0 Then
                        failureMessage2 += checkTrimProtOff(&HAA)
                        failureMessage2 += testUntestedTrimregistersProtectionOff(&HAA)
                    Else
                        failureMessage2 += checkTrimProtOn()
                        failureMessage2 += testUntestedTrimRegistersProtectionOn(&HAA)
                    End If
                    failureMessage2 = failureMessage2 & checkNonTrimProtectionOn(protRegs, &HAA)
                    failureMessage2 = failureMessage2 & testUntestedNonTrimRegistersProtectionOn(protRegs, &HAA)
                    failureMessage2 = failureMessage2 & testReadWriteTrimPwProtectedRegisterProtectionOff(protRegs, &HAA)
                    If failureMessage2 <> "" Then failureMessage2 = "     Unlocked Trim and Right Trim Password, attempted to write to &HAA:" & vbNewLine & failureMessage2
            End Select
            ' writeDataToInitial runs after every round, between the end of one round's checks and
            ' the next round's lock and password setup.
            writeDataToInitial()
            ' Both halves of the round are appended in 0x55-then-0xAA order, and the per-round
            ' buffers are then emptied so the next round's header logic sees only its own
            ' failures.
            mainFailureMessage &= failureMessage & failureMessage2
            failureMessage = ""
            failureMessage2 = ""
        Next
        Return mainFailureMessage
    End Function
    ''' <summary>
    ''' Runs the write-protection test for a device with separate trim and debug lock registers. The
    ''' same four rounds cover both unlocked, debug locked, trim locked and both locked. In each
    ''' round the expected-protected list (protectedRegister) is rebuilt from protRegs plus
    ''' ProtectionRegistersDebug and/or ProtectionRegistersTrimLock. One checker,
    ''' checkWriteProtectionOn, then compares the testRegs writes against that list.
    ''' </summary>
    Private Function AcadiaI2cCheckWriteProtOn(protRegs As List(Of Integer), testRegs As List(Of Integer)) As String
        Dim mainFailureMessage As String = ""
        Dim failureMessage As String = ""
        Dim failureMessage2 As String = ""
        ' protectedRegister is the working list that each round grows or rebuilds. SavedRegMap
        ' keeps an untouched copy of protRegs so rounds 2 and 3 can start again from the base
        ' list.
        Dim protectedRegister As New List(Of Integer)
        Dim SavedRegMap As New List(Of Integer)
        For Each regs In protRegs 'Save existing protection registers 
            SavedRegMap.Add(regs)
            protectedRegister.Add(regs)
        Next

        ' Same snapshot step as the other write tests, taken before any lock state is changed.
        performReadAll()
        Dim read As String
        initialRegMap.Clear()
        'Read device to variable initialRegMap
        For i = 0 To EndRegister
            read = "&H" & Device(SelectedDeviceIndex).Buffer(i)
            initialRegMap.Add(read)
        Next

        For i = 0 To 3 'Loop through 4 rounds of tests, with trim and debug locked, unlocked, trim locked and unlocked, trim and debug locked independantly 
            Select Case i
                Case 0
                    ' Round 0 relies on protectedRegister still being the plain copy of protRegs
                    ' made above, which is why it neither clears nor rebuilds the list.
                    unlockRegister(trimLockRegister)
                    unlockRegister(debugLockRegister)
                    ' Only the registers in testRegs are written, unlike writeTestRegisters in the
                    ' other routines, so the check is limited to that set.
                    acadiaWriteTestRegisters(testRegs, "55")
                    performReadAll()
                    ' Hex2Int converts the pattern text into the integer value compared against
                    ' each register read back.
                    failureMessage = failureMessage & checkWriteProtectionOn(protectedRegister, testRegs, Hex2Int("55"))
                    If failureMessage <> "" Then failureMessage = "    Unlocked Trim and Unlocked Debug, attempted to write 0x55" & vbNewLine & failureMessage

                    acadiaWriteTestRegisters(testRegs, "AA")
                    performReadAll()
                    failureMessage2 = failureMessage2 & checkWriteProtectionOn(protectedRegister, testRegs, Hex2Int("AA"))
                    If failureMessage2 <> "" Then failureMessage2 = "    Unlocked Trim and Unlocked Debug, attempted to write 0xAA" & vbNewLine & failureMessage2

                Case 1
                    unlockRegister(trimLockRegister)
                    ' Round 1 appends the debug registers to the round-0 list without clearing it,
                    ' so the rounds must run in this order for the expected list to be right.
                    lockRegister(debugLockRegister)
                    For Each regs In ProtectionRegistersDebug
                        protectedRegister.Add(regs) 'When debug is locked, this register count against VF (with debug register purposely listed last at beginning of list)
                    Next

                    acadiaWriteTestRegisters(testRegs, "55")
                    performReadAll()
                    failureMessage = failureMessage & checkWriteProtectionOn(protectedRegister, testRegs, Hex2Int("55"))
                    If failureMessage <> "" Then failureMessage = "    Unlocked Trim and Locked Debug, attempted to write 0x55" & vbNewLine & failureMessage

                    acadiaWriteTestRegisters(testRegs, "AA")
                    performReadAll()
                    failureMessage2 = failureMessage2 & checkWriteProtectionOn(protectedRegister, testRegs, Hex2Int("AA"))
                    If failureMessage2 <> "" Then failureMessage2 = "    Unlocked Trim and Locked Debug, attempted to write 0xAA" & vbNewLine & failureMessage2

                Case 2
                    lockRegister(trimLockRegister)
                    unlockRegister(debugLockRegister)
                    ' Clearing and refilling from SavedRegMap discards the debug registers added
                    ' in round 1. List.Add does not check for duplicates, so a register present in
                    ' both lists appears twice.
                    protectedRegister.Clear() 'Reset protected Register counter for non trim and unlocked debug registers
                    For Each regs In SavedRegMap
                        protectedRegister.Add(regs)
                    Next
                    For Each regs In ProtectionRegistersTrimLock 'When debug is unlocked, this register counts against VF (with debug register purposely not listed at beginning of list)
                        protectedRegister.Add(regs)
                    Next

                    acadiaWriteTestRegisters(testRegs, "55")
                    performReadAll()
                    failureMessage = failureMessage & checkWriteProtectionOn(protectedRegister, testRegs, Hex2Int("55"))
                    If failureMessage <> "" Then failureMessage = "    Locked Trim and unLocked Debug, attempted to write 0x55" & vbNewLine & failureMessage

                    acadiaWriteTestRegisters(testRegs, "AA")
                    performReadAll()
                    failureMessage2 = failureMessage2 & checkWriteProtectionOn(protectedRegister, testRegs, Hex2Int("AA"))
                    If failureMessage2 <> "" Then failureMessage2 = "    Locked Trim and unLocked Debug, attempted to write 0xAA" & vbNewLine & failureMessage2

                ' Round 3 expects the union of the base list, the trim-lock list and the debug
                ' list to be protected.
                Case 3
                    lockRegister(trimLockRegister)
                    lockRegister(debugLockRegister)
                    protectedRegister.Clear() 'Reset protected Register counter for non trim and unlocked debug registers
                    For Each regs In SavedRegMap
                        protectedRegister.Add(regs)
                    Next
                    For Each regs In ProtectionRegistersTrimLock 'When debug is locked, this register count against VF (with no unlocked register due to both trim and debug locks)
                        protectedRegister.Add(regs)
                    Next
                    For Each regs In ProtectionRegistersDebug 'When debug is locked, this register count against VF (no unlocked register due to both trim and debug locks)
                        protectedRegister.Add(regs)
                    Next

                    acadiaWriteTestRegisters(testRegs, "55")
                    performReadAll()
                    failureMessage = failureMessage & checkWriteProtectionOn(protectedRegister, testRegs, Hex2Int("55"))
                    If failureMessage <> "" Then failureMessage = "    Locked Trim and Locked Debug, attempted to write 0x55" & vbNewLine & failureMessage

                    acadiaWriteTestRegisters(testRegs, "AA")
                    performReadAll()
                    failureMessage2 = failureMessage2 & checkWriteProtectionOn(protectedRegister, testRegs, Hex2Int("AA"))
                    If failureMessage2 <> "" Then failureMessage2 = "    Locked Trim and Locked Debug, attempted to write 0xAA" & vbNewLine & failureMessage2

            End Select
            ' The variant restore step for this routine runs after every round, just like
            ' writeDataToInitial in the other tests.
            acadiaI2CWriteDataToInitial()
            ' Failure text is merged and cleared per round exactly as in i2cCheckWriteProtOn.
            mainFailureMessage &= failureMessage & failureMessage2
            failureMessage = ""
            failureMessage2 = ""
        Next
        Return mainFailureMessage
    End Function
    ''' <summary>
    ''' SVID counterpart of i2cCheckWriteProtOn, running the same four rounds with the same
    ''' expectations. Reads go through performSVIDReadAll, and the untested-register and
    ''' password-protected checks use their svid-prefixed versions. checkTrimProtOn,
    ''' checkTrimProtOff and checkNonTrimProtectionOn are shared with the I2C path.
    ''' </summary>
    Private Function svidCheckWriteProtOn(protRegs As List(Of Integer)) As String
        Dim mainFailureMessage As String = ""
        Dim failureMessage As String = ""
        Dim failureMessage2 As String = ""

        ' The snapshot is taken through the SVID read path, so initialRegMap reflects what SVID
        ' reads return for this test.
        performSVIDReadAll()
        Dim read As String
        initialRegMap.Clear()
        'Read device to variable initialRegMap
        For i = 0 To EndRegister
            read = "&H" & Device(SelectedDeviceIndex).Buffer(i)
            initialRegMap.Add(read)
        Next

        For i = 0 To 3

            Select Case i
                Case 0
                    resetPwCount()
                    lockRegister(trimLockRegister)
                    incorrectTrimPassword()
                    writeTestRegisters("55")
                    ' Each post-write read uses SVID as well, keeping snapshot and results on the
                    ' same path.
                    performSVIDReadAll()
                    failureMessage = failureMessage & checkTrimProtOn() 'Confirms trim and non trim regs are protected
                    failureMessage = failureMessage & checkNonTrimProtectionOn(protRegs, &H55) 'Confirms Non trim protection is on
                    ' The svid-prefixed checkers are passed the attempted value just as the I2C
                    ' versions are.
                    failureMessage = failureMessage & svidTestUntestedTrimRegistersProtectionOn(&H55) 'Confirms trim registers not named AA, 55, 65, ED, D9 are protected
                    failureMessage = failureMessage & svidTestUntestedNonTrimRegistersProtectionOn(protRegs, &H55) 'Confirms non trim registers not named are protected
                    failureMessage = failureMessage & svidTestReadWriteTrimPwProtectedRegisterProtectionOn(&H55) 'Confirms trim registers AA, 55, 65, ED, D9 are protected
                    If failureMessage <> "" Then failureMessage = "    Locked Trim and Wrong Trim Password, attempted to write to &H55:" & vbNewLine & failureMessage

                    resetPwCount()
                    writeTestRegisters("AA")
                    performSVIDReadAll()
                    failureMessage2 = failureMessage2 & checkTrimProtOn()
                    failureMessage2 = failureMessage2 & checkNonTrimProtectionOn(protRegs, &HAA)
                    failureMessage2 = failureMessage2 & svidTestUntestedTrimRegistersProtectionOn(&HAA)
                    failureMessage2 = failureMessage2 & svidTestUntestedNonTrimRegistersProtectionOn(protRegs, &HAA)
                    failureMessage2 = failureMessage2 & svidTestReadWriteTrimPwProtectedRegisterProtectionOn(&HAA)
                    If failureMessage2 <> "" Then failureMessage2 = "    Locked Trim and Wrong Trim Password, attempted to write to &HAA:" & vbNewLine & failureMessage2
                Case 1
                    resetPwCount()
                    lockRegister(trimLockRegister)
                    correctTrimPassword()
                    writeTestRegisters("55")
                    performSVIDReadAll()
                    failureMessage = failureMessage & checkTrimProtOn()
                    failureMessage = failureMessage & checkNonTrimProtectionOn(protRegs, &H55)
                    failureMessage = failureMessage & svidTestUntestedTrimRegistersProtectionOn(&H55)
                    failureMessage = failureMessage & svidTestUntestedNonTrimRegistersProtectionOn(protRegs, &H55)
                    failureMessage = failureMessage & svidTestReadWriteTrimPwProtectedRegisterProtectionOff(protRegs, &H55)
                    If failureMessage <> "" Then failureMessage = "    Locked Trim and Right Trim Password, attempted to write to &H55:" & vbNewLine & failureMessage

                    resetPwCount()
                    writeTestRegisters("AA")
                    performSVIDReadAll()
                    failureMessage2 = failureMessage2 & checkTrimProtOn()
                    failureMessage2 = failureMessage2 & checkNonTrimProtectionOn(protRegs, &HAA)
                    failureMessage2 = failureMessage2 & svidTestUntestedTrimRegistersProtectionOn(&HAA)
                    failureMessage2 = failureMessage2 & svidTestUntestedNonTrimRegistersProtectionOn(protRegs, &HAA)
                    failureMessage2 = failureMessage2 & svidTestReadWriteTrimPwProtectedRegisterProtectionOff(protRegs, &HAA)
                    If failureMessage2 <> "" Then failureMessage2 = "    Locked Trim and Right Trim Password, attempted to write to &HAA:" & vbNewLine & failureMessage2
                Case 2
                    resetPwCount()
                    unlockRegister(trimLockRegister)
                    incorrectTrimPassword()
                    writeTestRegisters("55")
                    performSVIDReadAll()
                    failureMessage = failureMessage & checkTrimProtOn()
                    failureMessage = failureMessage & checkNonTrimProtectionOn(protRegs, &H55)
                    failureMessage = failureMessage & svidTestUntestedTrimRegistersProtectionOn(&H55)
                    failureMessage = failureMessage & svidTestUntestedNonTrimRegistersProtectionOn(protRegs, &H55)
                    failureMessage = failureMessage & svidTestReadWriteTrimPwProtectedRegisterProtectionOn(&H55)
                    If failureMessage <> "" Then failureMessage = "    Unlocked Trim and Wrong Trim Password, attempted to write to &H55:" & vbNewLine & failureMessage

                    resetPwCount()
                    writeTestRegisters("AA")
                    performSVIDReadAll()
                    failureMessage2 = failureMessage2 & checkTrimProtOn()
                    failureMessage2 = failureMessage2 & checkNonTrimProtectionOn(protRegs, &HAA)
                    failureMessage2 = failureMessage2 & svidTestUntestedTrimRegistersProtectionOn(&HAA)
                    failureMessage2 = failureMessage2 & svidTestUntestedNonTrimRegistersProtectionOn(protRegs, &HAA)
                    failureMessage2 = failureMessage2 & svidTestReadWriteTrimPwProtectedRegisterProtectionOn(&HAA)
                    If failureMessage2 <> "" Then failureMessage2 = "    Unlocked Trim and Wrong Trim Password, attempted to write to &HAA:" & vbNewLine & failureMessage2
                Case 3
                    resetPwCount()
                    unlockRegister(trimLockRegister)
                    correctTrimPassword()
                    writeTestRegisters("55")
                    performSVIDReadAll()
                    ' As in the I2C test, protSection 0 means trim registers must accept the write
                    ' in this unlocked, right-password round; otherwise they must still be
                    ' protected.
                    If protSection = 0 Then
                        failureMessage += checkTrimProtOff(&H55)
                        failureMessage += svidTestUntestedTrimregistersProtectionOff(&H55)
                    Else
                        failureMessage += checkTrimProtOn()
                        failureMessage += svidTestUntestedTrimRegistersProtectionOn(&H55)
                    End If
                    failureMessage = failureMessage & checkNonTrimProtectionOn(protRegs, &H55)
                    failureMessage = failureMessage & svidTestUntestedNonTrimRegistersProtectionOn(protRegs, &H55)
                    failureMessage = failureMessage & svidTestReadWriteTrimPwProtectedRegisterProtectionOff(protRegs, &H55)
                    If failureMessage <> "" Then failureMessage = "    Unlocked Trim and Right Trim Password, attempted to write to &H55:" & vbNewLine & failureMessage

                    resetPwCount()
                    writeTestRegisters("AA")
                    performSVIDReadAll()
                    If protSection = 0 Then
                        failureMessage2 = failureMessage2 & checkTrimProtOff(&HAA)
                        failureMessage2 += svidTestUntestedTrimregistersProtectionOff(&HAA)
                    Else
                        failureMessage2 += checkTrimProtOn()
                        failureMessage2 += svidTestUntestedTrimRegistersProtectionOn(&HAA)
                    End If
                    failureMessage2 = failureMessage2 & checkNonTrimProtectionOn(protRegs, &HAA)
                    failureMessage2 = failureMessage2 & svidTestUntestedNonTrimRegistersProtectionOn(protRegs, &HAA)
                    failureMessage2 = failureMessage2 & svidTestReadWriteTrimPwProtectedRegisterProtectionOff(protRegs, &HAA)
                    If failureMessage2 <> "" Then failureMessage2 = "    Unlocked Trim and Right Trim Password, attempted to write to &HAA:" & vbNewLine & failureMessage2
            End Select
            ' Restore and message merging follow the same per-round pattern as the I2C routine.
            writeDataToInitial()
            mainFailureMessage &= failureMessage & failureMessage2
            failureMessage = ""
            failureMessage2 = ""
        Next
        Return mainFailureMessage
    End Function
    ''' <summary>
    ''' Variant of the I2C write test for a device state where non-trim protection is expected to be
    ''' off. checkNonTrimProtectionOff and testUntestedNonTrimRegistersProtectionOff replace the
    ''' protected checks in every round. Trim and password-protected expectations follow the same
    ''' four rounds as i2cCheckWriteProtOn.
    ''' </summary>
    Private Function i2cCheckWriteProtOff(protRegs As List(Of Integer)) As String
        Dim mainFailureMessage As String = ""
        Dim failureMessage As String = ""
        Dim failureMessage2 As String = ""

        performReadAll()
        Dim read As String
        initialRegMap.Clear()
        'Read device to variable initialRegMap
        For i = 0 To EndRegister
            read = "&H" & Device(SelectedDeviceIndex).Buffer(i)
            initialRegMap.Add(read)
        Next

        For i = 0 To 3
            Select Case i
                Case 0
                    ' Unlike the protection-on routines, no resetPwCount call precedes the 0x55
                    ' write in any round; the count is reset only before the 0xAA write.
                    lockRegister(trimLockRegister)
                    incorrectTrimPassword()
                    writeTestRegisters("55")
                    performReadAll()
                    failureMessage = failureMessage & checkTrimProtOn() 'Confirms trim and non trim regs are protected
                    ' The non-trim checks here take no register list, only the attempted value,
                    ' since non-trim registers are expected to accept the write in every round.
                    failureMessage = failureMessage & checkNonTrimProtectionOff(&H55)
                    failureMessage = failureMessage & testUntestedTrimRegistersProtectionOn(&H55) 'Confirms trim registers not named AA, 55, 65, ED, D9 are protected
                    ' Untested non-trim registers are likewise expected writable in each round.
                    failureMessage += testUntestedNonTrimRegistersProtectionOff(&H55)
                    failureMessage = failureMessage & testReadWriteTrimPwProtectedRegisterProtectionOn(&H55) 'Confirms trim registers AA, 55, 65, ED, D9 are protected
                    If failureMessage <> "" Then failureMessage = "    Locked Trim and Wrong Trim Password, attempted to write to &H55:" & vbNewLine & failureMessage

                    resetPwCount()
                    writeTestRegisters("AA")
                    performReadAll()
                    failureMessage2 = failureMessage2 & checkTrimProtOn()
                    failureMessage2 = failureMessage2 & checkNonTrimProtectionOff(&HAA)
                    failureMessage2 = failureMessage2 & testUntestedTrimRegistersProtectionOn(&HAA)
                    failureMessage2 += testUntestedNonTrimRegistersProtectionOff(&HAA)
                    failureMessage2 = failureMessage2 & testReadWriteTrimPwProtectedRegisterProtectionOn(&HAA)
                    If failureMessage2 <> "" Then failureMessage2 = "    Locked Trim and Wrong Trim Password, attempted to write to &HAA:" & vbNewLine & failureMessage2
                Case 1
                    lockRegister(trimLockRegister)
                    correctTrimPassword()
                    writeTestRegisters("55")
                    performReadAll()
                    failureMessage = failureMessage & checkTrimProtOn()
                    failureMessage = failureMessage & checkNonTrimProtectionOff(&H55)
                    failureMessage = failureMessage & testUntestedTrimRegistersProtectionOn(&H55)
                    failureMessage += testUntestedNonTrimRegistersProtectionOff(&H55)
                    ' With the right password the password-protected registers are expected
                    ' writable. Even in this round they are still checked against protRegs.
                    failureMessage = failureMessage & testReadWriteTrimPwProtectedRegisterProtectionOff(protRegs, &H55)
                    If failureMessage <> "" Then failureMessage = "    Locked Trim and Right Trim Password, attempted to write to &H55:" & vbNewLine & failureMessage

                    resetPwCount()
                    writeTestRegisters("AA")
                    performReadAll()
                    failureMessage2 = failureMessage2 & checkTrimProtOn()
                    failureMessage2 = failureMessage2 & checkNonTrimProtectionOff(&HAA)
                    failureMessage2 = failureMessage2 & testUntestedTrimRegistersProtectionOn(&HAA)
                    failureMessage2 += testUntestedNonTrimRegistersProtectionOff(&HAA)
                    failureMessage2 = failureMessage2 & testReadWriteTrimPwProtectedRegisterProtectionOff(protRegs, &HAA)
                    If failureMessage2 <> "" Then failureMessage2 = "    Locked Trim and Right Trim Password, attempted to write to &HAA:" & vbNewLine & failureMessage2
                Case 2
                    unlockRegister(trimLockRegister)
                    incorrectTrimPassword()
                    writeTestRegisters("55")
                    performReadAll()
                    failureMessage = failureMessage & checkTrimProtOn()
                    failureMessage = failureMessage & checkNonTrimProtectionOff(&H55)
                    failureMessage = failureMessage & testUntestedTrimRegistersProtectionOn(&H55)
                    failureMessage += testUntestedNonTrimRegistersProtectionOff(&H55)
                    failureMessage = failureMessage & testReadWriteTrimPwProtectedRegisterProtectionOn(&H55)
                    If failureMessage <> "" Then failureMessage = "    Unlocked Trim and Wrong Trim Password, attempted to write to &H55:" & vbNewLine & failureMessage

                    resetPwCount()
                    writeTestRegisters("AA")
                    performReadAll()
                    failureMessage2 = failureMessage2 & checkTrimProtOn()
                    failureMessage2 = failureMessage2 & checkNonTrimProtectionOff(&HAA)
                    failureMessage2 = failureMessage2 & testUntestedTrimRegistersProtectionOn(&HAA)
                    failureMessage2 += testUntestedNonTrimRegistersProtectionOff(&HAA)
                    failureMessage2 = failureMessage2 & testReadWriteTrimPwProtectedRegisterProtectionOn(&HAA)
                    If failureMessage2 <> "" Then failureMessage2 = "    Unlocked Trim and Wrong Trim Password, attempted to write to &HAA:" & vbNewLine & failureMessage2
                ' Both trim and non-trim are expected writable here with no protSection branch,
                ' unlike the protection-on routines.
                Case 3
                    unlockRegister(trimLockRegister)
                    correctTrimPassword()
                    writeTestRegisters("55")
                    performReadAll()
                    ' checkTrimProtOff takes the attempted value so it can confirm the write
                    ' actually landed.
                    failureMessage = failureMessage & checkTrimProtOff(&H55)
                    failureMessage = failureMessage & checkNonTrimProtectionOff(&H55)
                    failureMessage += testUntestedTrimregistersProtectionOff(&H55)
                    failureMessage += testUntestedNonTrimRegistersProtectionOff(&H55)
                    failureMessage = failureMessage & testReadWriteTrimPwProtectedRegisterProtectionOff(protRegs, &H55)
                    If failureMessage <> "" Then failureMessage = "    Unlocked Trim and Right Trim Password, attempted to write to &H55:" & vbNewLine & failureMessage

                    resetPwCount()
                    writeTestRegisters("AA")
                    performReadAll()
                    failureMessage2 = failureMessage2 & checkTrimProtOff(&HAA) 'Writing AA to confirm AA, 55, 65, D9, ED are unprotected
                    failureMessage2 = failureMessage2 & checkNonTrimProtectionOff(&HAA)
                    failureMessage2 += testUntestedTrimregistersProtectionOff(&HAA) 'Writing to untested registers to confirm they can be written to unless named AA, 55, 65, ED, D9
                    failureMessage2 += testUntestedNonTrimRegistersProtectionOff(&HAA)
                    failureMessage2 = failureMessage2 & testReadWriteTrimPwProtectedRegisterProtectionOff(protRegs, &HAA)
                    If failureMessage2 <> "" Then failureMessage2 = "    Unlocked Trim and Right Trim Password, attempted to write to &HAA:" & vbNewLine & failureMessage2
            End Select
            ' Restore and message merging are the same per-round steps used by the other write
            ' tests.
            writeDataToInitial()
            mainFailureMessage &= failureMessage & failureMessage2
            failureMessage = ""
            failureMessage2 = ""
        Next
        Return mainFailureMessage
    End Function
#End Region

End Class
