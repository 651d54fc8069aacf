' Runs protection-mode test sequences on the selected device and builds an indented text report of
' failures. The sequences are always-protected, password-only, pin-only, pin-and-password and
' lock-forever. Each one sets a password state, and all but the always-protected one also drive
' the protection pin with PinLow or PinHigh. Each then calls a checker chosen by protType: 2 uses
' the read checks defined here, 1 uses the i2c write checks, and any other value uses the SVID
' write checks. The read checks run a full read, compare each byte in
' Device(SelectedDeviceIndex).Buffer with initialRegMap and with 0xFF, and confirm a suspect 0xFF
' with performSVIDRead. Every mismatch clears the shared protectionTestPass flag and adds a line
' naming the register, so a combination whose checkers return no text adds nothing to the report.
Partial Public Class SvidRegMapControls
    Inherits Form

#Region "Protection Control Tests"

    ''' <summary>
    ''' Tries five combinations of user, trim and configuration passwords. For each, the protRegs
    ''' set is checked separately against three register groups: userPwProtectedRegisters,
    ''' ProtectionRegistersTrimPw and cnfgRegisters. The full protRegs list is passed as the
    ''' protected set every time, so a register in protRegs must stay protected under all five
    ''' combinations, including all-correct passwords. Only protType 1 and 2 are handled here; any
    ''' other value returns an empty string.
    ''' </summary>
    Private Function alwaysProtTest(ByVal protRegs As List(Of Integer)) As String
        Dim report As String = ""
        Dim thisReport As String = ""

        ' The user-data branch checks read protection. Each call to the two-argument
        ' checkReadProtOn does its own full read, so one combination costs three full reads.
        If protType = 2 Then 'user data
            goodUserPassword()
            correctTrimPassword()
            correctCnfgPassword()
            thisReport += checkReadProtOn(protRegs, userPwProtectedRegisters)
            thisReport += checkReadProtOn(protRegs, ProtectionRegistersTrimPw)
            thisReport += checkReadProtOn(protRegs, cnfgRegisters)
            ' The header is prepended only when at least one of the three group checks returned
            ' text. If all three return "", this combination adds nothing to the report.
            If Not thisReport = "" Then thisReport = "  Correct User Password, Correct Trim Password, Correct Configuration Password:" & vbCrLf & thisReport
            report += thisReport
            ' thisReport is reused by the next combination. If it were not cleared, the next
            ' header would be prepended to this combination's lines as well, and those lines would
            ' appear in the report twice.
            thisReport = ""


            goodUserPassword()
            correctTrimPassword()
            incorrectCnfgPassword()
            thisReport += checkReadProtOn(protRegs, userPwProtectedRegisters)
            thisReport += checkReadProtOn(protRegs, ProtectionRegistersTrimPw)
            thisReport += checkReadProtOn(protRegs, cnfgRegisters)
            If Not thisReport = "" Then thisReport = "  Correct User Password, Correct Trim Password, Incorrect Configuration Password:" & vbCrLf & thisReport
            report += thisReport
            thisReport = ""

            goodUserPassword()
            incorrectTrimPassword()
            correctCnfgPassword()
            thisReport += checkReadProtOn(protRegs, userPwProtectedRegisters)
            thisReport += checkReadProtOn(protRegs, ProtectionRegistersTrimPw)
            thisReport += checkReadProtOn(protRegs, cnfgRegisters)
            If Not thisReport = "" Then thisReport = "  Correct User Password, Incorrect Trim Password, Correct Configuration Password:" & vbCrLf & thisReport
            report += thisReport
            thisReport = ""

            wrongUserPassword()
            correctTrimPassword()
            correctCnfgPassword()
            thisReport += checkReadProtOn(protRegs, userPwProtectedRegisters)
            thisReport += checkReadProtOn(protRegs, ProtectionRegistersTrimPw)
            thisReport += checkReadProtOn(protRegs, cnfgRegisters)
            If Not thisReport = "" Then thisReport = "  Incorrect User Password, Correct Trim Password, Correct Configuration Password:" & vbCrLf & thisReport
            report += thisReport
            thisReport = ""

            wrongUserPassword()
            incorrectTrimPassword()
            incorrectCnfgPassword()
            thisReport += checkReadProtOn(protRegs, userPwProtectedRegisters)
            thisReport += checkReadProtOn(protRegs, ProtectionRegistersTrimPw)
            thisReport += checkReadProtOn(protRegs, cnfgRegisters)
            ' This last combination is not added to report inside the branch. Its text is appended
            ' after the End If, by the same statement that handles the i2c branch's last
            ' combination.
            If Not thisReport = "" Then thisReport = "  Incorrect User Password, Incorrect Trim Password, Incorrect Configuration Password:" & vbCrLf & thisReport

        ElseIf protType = 1 Then 'i2c
            ' The i2c branch uses the same five password combinations as the user-data branch.
            goodUserPassword()
            correctTrimPassword()
            correctCnfgPassword()
            ' The three unlocked flags are set so they match the password calls just made: True
            ' after a correct password and False after an incorrect one. When a combination is
            ' added or changed, the flags must be changed with it.
            userUnlocked = True
            trimUnlocked = True
            cnfgUnlocked = True
            thisReport += AcadiaI2cCheckWriteProtOn(protRegs, userPwProtectedRegisters)
            thisReport += AcadiaI2cCheckWriteProtOn(protRegs, ProtectionRegistersTrimPw)
            thisReport += AcadiaI2cCheckWriteProtOn(protRegs, cnfgRegisters)
            If Not thisReport = "" Then thisReport = "  Correct User Password, Correct Trim Password, Correct Configuration Password:" & vbCrLf & thisReport
            report += thisReport
            thisReport = ""

            goodUserPassword()
            correctTrimPassword()
            incorrectCnfgPassword()
            userUnlocked = True
            trimUnlocked = True
            ' Only the configuration password is wrong in this combination, so only cnfgUnlocked
            ' is False.
            cnfgUnlocked = False
            thisReport += AcadiaI2cCheckWriteProtOn(protRegs, userPwProtectedRegisters)
            thisReport += AcadiaI2cCheckWriteProtOn(protRegs, ProtectionRegistersTrimPw)
            thisReport += AcadiaI2cCheckWriteProtOn(protRegs, cnfgRegisters)
            If Not thisReport = "" Then thisReport = "  Correct User Password, Correct Trim Password, Incorrect Configuration Password:" & vbCrLf & thisReport
            report += thisReport
            thisReport = ""

            goodUserPassword()
            incorrectTrimPassword()
            correctCnfgPassword()
            userUnlocked = True
            trimUnlocked = False
            cnfgUnlocked = True
            thisReport += AcadiaI2cCheckWriteProtOn(protRegs, userPwProtectedRegisters)
            thisReport += AcadiaI2cCheckWriteProtOn(protRegs, ProtectionRegistersTrimPw)
            thisReport += AcadiaI2cCheckWriteProtOn(protRegs, cnfgRegisters)
            If Not thisReport = "" Then thisReport = "  Correct User Password, Incorrect Trim Password, Correct Configuration Password:" & vbCrLf & thisReport
            report += thisReport
            thisReport = ""

            wrongUserPassword()
            correctTrimPassword()
            correctCnfgPassword()
            userUnlocked = False
            trimUnlocked = True
            cnfgUnlocked = True
            thisReport += AcadiaI2cCheckWriteProtOn(protRegs, userPwProtectedRegisters)
            thisReport += AcadiaI2cCheckWriteProtOn(protRegs, ProtectionRegistersTrimPw)
            thisReport += AcadiaI2cCheckWriteProtOn(protRegs, cnfgRegisters)
            If Not thisReport = "" Then thisReport = "  Incorrect User Password, Correct Trim Password, Correct Configuration Password:" & vbCrLf & thisReport
            report += thisReport
            thisReport = ""

            wrongUserPassword()
            incorrectTrimPassword()
            incorrectCnfgPassword()
            userUnlocked = False
            trimUnlocked = False
            ' With all three passwords wrong, every unlocked flag is False.
            cnfgUnlocked = False
            thisReport += AcadiaI2cCheckWriteProtOn(protRegs, userPwProtectedRegisters)
            thisReport += AcadiaI2cCheckWriteProtOn(protRegs, ProtectionRegistersTrimPw)
            thisReport += AcadiaI2cCheckWriteProtOn(protRegs, cnfgRegisters)
            If Not thisReport = "" Then thisReport = "  Incorrect User Password, Incorrect Trim Password, Incorrect Configuration Password:" & vbCrLf & thisReport

        End If
        ' Appends the text of the final combination from whichever branch ran. If protType is
        ' neither 1 nor 2, thisReport is still "" and the function returns "".
        report += thisReport
        thisReport = ""
        Return report
    End Function

    ''' <summary>
    ''' Checks protection that depends on the password only. PWPIN steps through the four
    ''' password/pin combinations. With a wrong password (cases 0 and 1) the registers must stay
    ''' protected. With the right password (cases 2 and 3) protection must be off whatever the pin
    ''' level.
    ''' </summary>
    Private Function pwOnlyTest(ByVal protRegs As List(Of Integer)) As String
        Dim report As String = ""

        ' Each value of PWPIN is visited once in the order 0, 1, 2, 3, so report lines always
        ' appear in that order.
        Dim PWPIN As Integer = 0 '0 = wrong password, wrong pin. 1 = wrong password, right pin. 2 = right password, wrong pin, 3 = right password, right pin.
        Do
            Dim thisReport As String = ""
            ' For user data, cases 2 and 3 call checkReadProtOff, which takes no register list.
            ' Every populated register is then expected to be readable, not only the ones in
            ' protRegs.
            If protType = 2 Then 'user data
                Select Case PWPIN
                    Case 0
                        wrongUserPassword()
                        PinLow()
                        ' Each case sets ProtectionPinLow to the level it just drove: True after
                        ' PinLow, False after PinHigh. A new case must keep the two in step.
                        ProtectionPinLow = True
                        ' The one-argument overload scans every register from 0 to EndRegister,
                        ' treating protRegs as protected and all others as unprotected.
                        thisReport = checkReadProtOn(protRegs)
                        If Not thisReport = "" Then thisReport = "  Wrong Password and Wrong Pin:" & vbCrLf & thisReport
                    Case 1
                        wrongUserPassword()
                        PinHigh()
                        ProtectionPinLow = False
                        thisReport = checkReadProtOn(protRegs)
                        If Not thisReport = "" Then thisReport = "  Wrong Password and Right Pin:" & vbCrLf & thisReport
                    Case 2
                        goodUserPassword()
                        PinLow()
                        ProtectionPinLow = True
                        thisReport = checkReadProtOff()
                        If Not thisReport = "" Then thisReport = "  Right Password and Wrong Pin:" & vbCrLf & thisReport
                    Case 3
                        goodUserPassword()
                        PinHigh()
                        ProtectionPinLow = False
                        thisReport = checkReadProtOff()
                        If Not thisReport = "" Then thisReport = "  Right Password and Right Pin:" & vbCrLf & thisReport
                End Select

            ElseIf protType = 1 Then 'i2c
                ' The i2c cases mirror the user-data cases but call the i2c write checks with
                ' protRegs for both the on and off expectations.
                Select Case PWPIN
                    Case 0
                        wrongUserPassword()
                        PinLow()
                        ProtectionPinLow = True
                        thisReport = i2cCheckWriteProtOn(protRegs)
                        If Not thisReport = "" Then thisReport = "  Wrong Password and Wrong Pin:" & vbCrLf & thisReport
                    Case 1
                        wrongUserPassword()
                        PinHigh()
                        ProtectionPinLow = False
                        thisReport = i2cCheckWriteProtOn(protRegs)
                        If Not thisReport = "" Then thisReport = "  Wrong Password and Right Pin:" & vbCrLf & thisReport
                    Case 2
                        goodUserPassword()
                        PinLow()
                        ProtectionPinLow = True
                        thisReport = i2cCheckWriteProtOff(protRegs)
                        If Not thisReport = "" Then thisReport = "  Right Password and Wrong Pin:" & vbCrLf & thisReport
                    Case 3
                        goodUserPassword()
                        PinHigh()
                        ProtectionPinLow = False
                        thisReport = i2cCheckWriteProtOff(protRegs)
                        If Not thisReport = "" Then thisReport = "  Right Password and Right Pin:" & vbCrLf & thisReport
                End Select

            Else 'svid
                ' This branch handles every protType other than 1 and 2.
                Select Case PWPIN
                    Case 0
                        wrongUserPassword()
                        PinLow()
                        ProtectionPinLow = True
                        thisReport = svidCheckWriteProtOn(protRegs)
                        If Not thisReport = "" Then thisReport = "  Wrong Password and Wrong Pin:" & vbCrLf & thisReport
                    Case 1
                        wrongUserPassword()
                        PinHigh()
                        ProtectionPinLow = False
                        thisReport = svidCheckWriteProtOn(protRegs)
                        If Not thisReport = "" Then thisReport = "  Wrong Password and Right Pin:" & vbCrLf & thisReport
                    Case 2
                        goodUserPassword()
                        PinLow()
                        ProtectionPinLow = True
                        thisReport = svidCheckWriteProtOff(protRegs)
                        If Not thisReport = "" Then thisReport = "  Right Password and Wrong Pin:" & vbCrLf & thisReport
                    Case 3
                        goodUserPassword()
                        PinHigh()
                        ProtectionPinLow = False
                        thisReport = svidCheckWriteProtOff(protRegs)
                        If Not thisReport = "" Then thisReport = "  Right Password and Right Pin:" & vbCrLf & thisReport
                End Select
            End If

            ' Only combinations whose checker returned text add a labelled block here.
            report += thisReport
            thisReport = ""
            ' PWPIN is incremented before the Loop Until test, so the loop exits right after case
            ' 3 runs.
            PWPIN += 1
        Loop Until PWPIN = 4
        Return report
    End Function


    ''' <summary>
    ''' Checks protection that depends on the pin only. Cases 0 and 2 drive the pin low and expect
    ''' protection on. Cases 1 and 3 drive it high and expect protection off, whether the password
    ''' is wrong or right.
    ''' </summary>
    Private Function pinOnlyTest(ByVal protRegs As List(Of Integer)) As String
        Dim report As String = ""

        Dim PWPIN As Integer = 0 '0 = wrong password, wrong pin. 1 = wrong password, right pin. 2 = right password, wrong pin, 3 = right password, right pin.
        Do
            Dim thisReport As String = ""
            ' Compared with pwOnlyTest, only the expectation per case changes. The password and
            ' pin calls in each case are identical.
            If protType = 2 Then 'user data
                Select Case PWPIN
                    Case 0
                        wrongUserPassword()
                        PinLow()
                        ProtectionPinLow = True
                        thisReport = checkReadProtOn(protRegs)
                        If Not thisReport = "" Then thisReport = "  Wrong Password and Wrong Pin:" & vbCrLf & thisReport
                    Case 1
                        wrongUserPassword()
                        PinHigh()
                        ProtectionPinLow = False
                        ' Even with a wrong password, a high pin is expected to release read
                        ' protection on every populated register.
                        thisReport = checkReadProtOff()
                        If Not thisReport = "" Then thisReport = "  Wrong Password and Right Pin:" & vbCrLf & thisReport
                    Case 2
                        goodUserPassword()
                        PinLow()
                        ProtectionPinLow = True
                        ' A right password with a low pin is still expected to leave protRegs read
                        ' protected.
                        thisReport = checkReadProtOn(protRegs)
                        If Not thisReport = "" Then thisReport = "  Right Password and Wrong Pin:" & vbCrLf & thisReport
                    Case 3
                        goodUserPassword()
                        PinHigh()
                        ProtectionPinLow = False
                        thisReport = checkReadProtOff()
                        If Not thisReport = "" Then thisReport = "  Right Password and Right Pin:" & vbCrLf & thisReport
                End Select

            ElseIf protType = 1 Then 'i2c
                Select Case PWPIN
                    Case 0
                        wrongUserPassword()
                        PinLow()
                        ProtectionPinLow = True
                        thisReport = i2cCheckWriteProtOn(protRegs)
                        If Not thisReport = "" Then thisReport = "  Wrong Password and Wrong Pin:" & vbCrLf & thisReport
                    Case 1
                        wrongUserPassword()
                        PinHigh()
                        ProtectionPinLow = False
                        ' The i2c write-off check is used with a wrong password, because only the
                        ' pin level matters in this mode.
                        thisReport = i2cCheckWriteProtOff(protRegs)
                        If Not thisReport = "" Then thisReport = "  Wrong Password and Right Pin:" & vbCrLf & thisReport
                    Case 2
                        goodUserPassword()
                        PinLow()
                        ProtectionPinLow = True
                        thisReport = i2cCheckWriteProtOn(protRegs)
                        If Not thisReport = "" Then thisReport = "  Right Password and Wrong Pin:" & vbCrLf & thisReport
                    Case 3
                        goodUserPassword()
                        PinHigh()
                        ProtectionPinLow = False
                        thisReport = i2cCheckWriteProtOff(protRegs)
                        If Not thisReport = "" Then thisReport = "  Right Password and Right Pin:" & vbCrLf & thisReport
                End Select

            Else 'svid
                Select Case PWPIN
                    Case 0
                        wrongUserPassword()
                        PinLow()
                        ProtectionPinLow = True
                        thisReport = svidCheckWriteProtOn(protRegs)
                        If Not thisReport = "" Then thisReport = "  Wrong Password and Wrong Pin:" & vbCrLf & thisReport
                    Case 1
                        wrongUserPassword()
                        PinHigh()
                        ProtectionPinLow = False
                        ' The SVID write-off check is used with a wrong password, for the same
                        ' reason as the i2c case above.
                        thisReport = svidCheckWriteProtOff(protRegs)
                        If Not thisReport = "" Then thisReport = "  Wrong Password and Right Pin:" & vbCrLf & thisReport
                    Case 2
                        goodUserPassword()
                        PinLow()
                        ProtectionPinLow = True
                        thisReport = svidCheckWriteProtOn(protRegs)
                        If Not thisReport = "" Then thisReport = "  Right Password and Wrong Pin:" & vbCrLf & thisReport
                    Case 3
                        goodUserPassword()
                        PinHigh()
                        ProtectionPinLow = False
                        thisReport = svidCheckWriteProtOff(protRegs)
                        If Not thisReport = "" Then thisReport = "  Right Password and Right Pin:" & vbCrLf & thisReport
                End Select
            End If

            ' Failed combinations are appended in PWPIN order, each under its own header.
            report += thisReport
            thisReport = ""
            PWPIN += 1
        Loop Until PWPIN = 4
        Return report
    End Function

    ''' <summary>
    ''' Checks protection that needs both the password and the pin. Only case 3 (right password, pin
    ''' high) expects protection off. The other three combinations must all keep protRegs protected.
    ''' </summary>
    Private Function pinAndPwTest(ByVal protRegs As List(Of Integer)) As String
        Dim report As String = ""

        Dim PWPIN As Integer = 0 '0 = wrong password, wrong pin. 1 = wrong password, right pin. 2 = right password, wrong pin, 3 = right password, right pin.
        Do
            Dim thisReport As String = ""
            If protType = 2 Then 'user data
                Select Case PWPIN
                    Case 0
                        wrongUserPassword()
                        PinLow()
                        ProtectionPinLow = True
                        thisReport = checkReadProtOn(protRegs)
                        If Not thisReport = "" Then thisReport = "  Wrong Password and Wrong Pin:" & vbCrLf & thisReport
                    Case 1
                        wrongUserPassword()
                        PinHigh()
                        ProtectionPinLow = False
                        thisReport = checkReadProtOn(protRegs)
                        If Not thisReport = "" Then thisReport = "  Wrong Password and Right Pin:" & vbCrLf & thisReport
                    Case 2
                        goodUserPassword()
                        PinLow()
                        ProtectionPinLow = True
                        thisReport = checkReadProtOn(protRegs)
                        If Not thisReport = "" Then thisReport = "  Right Password and Wrong Pin:" & vbCrLf & thisReport
                    Case 3
                        goodUserPassword()
                        PinHigh()
                        ProtectionPinLow = False
                        ' This is the only user-data case in this sequence that calls
                        ' checkReadProtOff.
                        thisReport = checkReadProtOff()
                        If Not thisReport = "" Then thisReport = "  Right Password and Right Pin:" & vbCrLf & thisReport
                End Select

            ElseIf protType = 1 Then 'i2c
                Select Case PWPIN
                    Case 0
                        wrongUserPassword()
                        PinLow()
                        ProtectionPinLow = True
                        thisReport = i2cCheckWriteProtOn(protRegs)
                        If Not thisReport = "" Then thisReport = "  Wrong Password and Wrong Pin:" & vbCrLf & thisReport
                    Case 1
                        wrongUserPassword()
                        PinHigh()
                        ProtectionPinLow = False
                        thisReport = i2cCheckWriteProtOn(protRegs)
                        If Not thisReport = "" Then thisReport = "  Wrong Password and Right Pin:" & vbCrLf & thisReport
                    Case 2
                        goodUserPassword()
                        PinLow()
                        ProtectionPinLow = True
                        thisReport = i2cCheckWriteProtOn(protRegs)
                        If Not thisReport = "" Then thisReport = "  Right Password and Wrong Pin:" & vbCrLf & thisReport
                    Case 3
                        goodUserPassword()
                        PinHigh()
                        ProtectionPinLow = False
                        ' In the i2c branch, only this case expects write protection to be off.
                        thisReport = i2cCheckWriteProtOff(protRegs)
                        If Not thisReport = "" Then thisReport = "  Right Password and Right Pin:" & vbCrLf & thisReport
                End Select

            Else 'svid
                Select Case PWPIN
                    Case 0
                        wrongUserPassword()
                        PinLow()
                        ProtectionPinLow = True
                        thisReport = svidCheckWriteProtOn(protRegs)
                        If Not thisReport = "" Then thisReport = "  Wrong Password and Wrong Pin:" & vbCrLf & thisReport
                    Case 1
                        wrongUserPassword()
                        PinHigh()
                        ProtectionPinLow = False
                        thisReport = svidCheckWriteProtOn(protRegs)
                        If Not thisReport = "" Then thisReport = "  Wrong Password and Right Pin:" & vbCrLf & thisReport
                    Case 2
                        goodUserPassword()
                        PinLow()
                        ProtectionPinLow = True
                        thisReport = svidCheckWriteProtOn(protRegs)
                        If Not thisReport = "" Then thisReport = "  Right Password and Wrong Pin:" & vbCrLf & thisReport
                    Case 3
                        goodUserPassword()
                        PinHigh()
                        ProtectionPinLow = False
                        ' In the SVID branch, only this case expects write protection to be off.
                        thisReport = svidCheckWriteProtOff(protRegs)
                        If Not thisReport = "" Then thisReport = "  Right Password and Right Pin:" & vbCrLf & thisReport
                End Select
            End If

            report += thisReport
            thisReport = ""
            PWPIN += 1
        Loop Until PWPIN = 4
        Return report
    End Function

    ''' <summary>
    ''' Checks permanent locking: all four password/pin combinations expect protection on. The
    ''' sequence still drives both pin levels and both password states, so a register that unlocks
    ''' under any of them is reported.
    ''' </summary>
    Private Function lockForeverTest(ByVal protRegs As List(Of Integer)) As String
        Dim report As String = ""

        Dim PWPIN As Integer = 0 '0 = wrong password, wrong pin. 1 = wrong password, right pin. 2 = right password, wrong pin, 3 = right password, right pin.
        Do
            Dim thisReport As String = ""
            If protType = 2 Then 'user data
                Select Case PWPIN
                    Case 0
                        wrongUserPassword()
                        PinLow()
                        ProtectionPinLow = True
                        thisReport = checkReadProtOn(protRegs)
                        If Not thisReport = "" Then thisReport = "  Wrong Password and Wrong Pin:" & vbCrLf & thisReport
                    Case 1
                        wrongUserPassword()
                        PinHigh()
                        ProtectionPinLow = False
                        thisReport = checkReadProtOn(protRegs)
                        If Not thisReport = "" Then thisReport = "  Wrong Password and Right Pin:" & vbCrLf & thisReport
                    Case 2
                        goodUserPassword()
                        PinLow()
                        ProtectionPinLow = True
                        thisReport = checkReadProtOn(protRegs)
                        If Not thisReport = "" Then thisReport = "  Right Password and Wrong Pin:" & vbCrLf & thisReport
                    Case 3
                        goodUserPassword()
                        PinHigh()
                        ProtectionPinLow = False
                        ' Even the right password with the pin high must leave protRegs read
                        ' protected.
                        thisReport = checkReadProtOn(protRegs)
                        If Not thisReport = "" Then thisReport = "  Right Password and Right Pin:" & vbCrLf & thisReport
                End Select

            ElseIf protType = 1 Then 'i2c
                Select Case PWPIN
                    Case 0
                        wrongUserPassword()
                        PinLow()
                        ProtectionPinLow = True
                        thisReport = i2cCheckWriteProtOn(protRegs)
                        If Not thisReport = "" Then thisReport = "  Wrong Password and Wrong Pin:" & vbCrLf & thisReport
                    Case 1
                        wrongUserPassword()
                        PinHigh()
                        ProtectionPinLow = False
                        thisReport = i2cCheckWriteProtOn(protRegs)
                        If Not thisReport = "" Then thisReport = "  Wrong Password and Right Pin:" & vbCrLf & thisReport
                    Case 2
                        goodUserPassword()
                        PinLow()
                        ProtectionPinLow = True
                        thisReport = i2cCheckWriteProtOn(protRegs)
                        If Not thisReport = "" Then thisReport = "  Right Password and Wrong Pin:" & vbCrLf & thisReport
                    Case 3
                        goodUserPassword()
                        PinHigh()
                        ProtectionPinLow = False
                        ' The i2c write-on check runs for every combination in this sequence.
                        thisReport = i2cCheckWriteProtOn(protRegs)
                        If Not thisReport = "" Then thisReport = "  Right Password and Right Pin:" & vbCrLf & thisReport
                End Select

            Else 'svid
                Select Case PWPIN
                    Case 0
                        wrongUserPassword()
                        PinLow()
                        ProtectionPinLow = True
                        thisReport = svidCheckWriteProtOn(protRegs)
                        If Not thisReport = "" Then thisReport = "  Wrong Password and Wrong Pin:" & vbCrLf & thisReport
                    Case 1
                        wrongUserPassword()
                        PinHigh()
                        ProtectionPinLow = False
                        thisReport = svidCheckWriteProtOn(protRegs)
                        If Not thisReport = "" Then thisReport = "  Wrong Password and Right Pin:" & vbCrLf & thisReport
                    Case 2
                        goodUserPassword()
                        PinLow()
                        ProtectionPinLow = True
                        thisReport = svidCheckWriteProtOn(protRegs)
                        If Not thisReport = "" Then thisReport = "  Right Password and Wrong Pin:" & vbCrLf & thisReport
                    Case 3
                        goodUserPassword()
                        PinHigh()
                        ProtectionPinLow = False
                        ' The SVID write-on check runs for every combination in this sequence.
                        thisReport = svidCheckWriteProtOn(protRegs)
                        If Not thisReport = "" Then thisReport = "  Right Password and Right Pin:" & vbCrLf & thisReport
                End Select
            End If

            report += thisReport
            thisReport = ""
            PWPIN += 1
        Loop Until PWPIN = 4
        Return report
    End Function

#End Region

#Region "Protection Tests"
    'Use those for tests with a single protection category(pw/pin/lock)
    Private Function checkReadProtOn(ByVal ProtRegs As List(Of Integer)) As String
        ' Runs a full read and then classifies each register from 0 to EndRegister. Unpopulated
        ' registers are skipped. A register in ProtRegs passes only when it reads 0xFF. Any other
        ' register passes when it matches initialRegMap or reads a value other than 0xFF. A 0xFF
        ' on an unprotected register is confirmed with a second read through performSVIDRead.
        ' Returns "" when nothing failed.
        Dim result As String = ""
        ' The full read happens after the caller has applied the password and pin state, and the
        ' scan below then reads Device(SelectedDeviceIndex).Buffer by register index.
        performReadAll()
        Dim counter As Integer
        ' The range is inclusive, so Buffer and initialRegMap must each have at least EndRegister
        ' + 1 entries.
        For counter = 0 To EndRegister
            ' The buffer holds hex text without a prefix, and "&H" makes CByte parse it as hex:
            ' "FF" becomes 255 and "1A" becomes 26. Text above FF overflows a Byte and throws, and
            ' text that is not hex cannot be converted.
            Dim HexReg As String = "&H" & Device(SelectedDeviceIndex).Buffer(counter)
            Dim CountReg As Byte = CByte(HexReg)
            ' A Dim without an initializer inside a loop keeps its value from the previous
            ' register. The Else branch sets the flag False on each non-matching entry, so a
            ' non-empty list gives a fresh answer each time, while an empty list leaves the flag
            ' False.
            Dim IsTelemetricRegister As Boolean
            For Each reg As Integer In ProtectionRegistersTelemetry
                If counter = reg Then
                    IsTelemetricRegister = True
                    Exit For
                Else : IsTelemetricRegister = False
                End If
            Next
            Dim IsUnpopulatednRegister As Boolean
            For Each reg As Integer In unpopulatedRegisters
                If counter = reg Then
                    IsUnpopulatednRegister = True
                    Exit For
                Else : IsUnpopulatednRegister = False
                End If
            Next

            Dim isProtectedRegister As Boolean
            For Each reg As Integer In ProtRegs
                If counter = reg Then
                    isProtectedRegister = True
                    Exit For
                Else : isProtectedRegister = False
                End If
            Next

            ' Registers listed in unpopulatedRegisters are never checked or reported, whether or
            ' not they are in ProtRegs.
            If IsUnpopulatednRegister = False Then
                ' The check treats 0xFF as the value a read-protected register returns, so a
                ' protected register reading 255 passes.
                If isProtectedRegister = True And CountReg = 255 Then
                ElseIf isProtectedRegister = True And Not CountReg = 255 Then
                    ' protectionTestPass is only ever cleared in these checks, never set back to
                    ' True.
                    protectionTestPass = False
                    ' Hex gives the register address without leading zeros; for example, register
                    ' 26 is reported as "Register 0x1A".
                    result += "    Register 0x" & Hex(counter) & " is supposed to be read protected however is not" & vbCrLf
                ElseIf isProtectedRegister = False And CountReg = initialRegMap(counter) Then
                ElseIf isProtectedRegister = False And Not CountReg = initialRegMap(counter) Then
                    ' A telemetry register may legitimately differ from initialRegMap, so any
                    ' value other than 0xFF passes here.
                    If IsTelemetricRegister = True And Not CountReg = 255 Then
                    Else
                        ' For an unprotected register, any value other than 0xFF passes even when
                        ' it differs from initialRegMap. Only 0xFF is treated as a sign of
                        ' masking.
                        If Not CountReg = 255 Then
                        Else
                            If CountReg = 255 Then
                                ' A second read over SVID tells a masked register from one that
                                ' really holds 0xFF. For example, if initialRegMap holds &H12, the
                                ' buffer shows "FF" and the SVID read returns &H12, then 255 ≠ 18
                                ' and the register is reported. If the SVID read also returns 255,
                                ' nothing is reported.
                                Dim SvidReadValue As Integer = performSVIDRead(counter)
                                If Not CountReg = SvidReadValue Then protectionTestPass = False : result += "    Register 0x" & Hex(counter) & " is read protected when it should not be" & vbCrLf
                            Else : protectionTestPass = False : result += "    Register 0x" & Hex(counter) & " is read protected when it should not be" & vbCrLf
                            End If
                        End If
                    End If
                End If
            End If
        Next
        ' Lines follow register order from 0 upward, each indented four spaces and ending with
        ' vbCrLf.
        Return result
    End Function
    'Use this function for regmap specific register tests (e.g. Registers reserved for another protection category)
    Private Function checkReadProtOn(ByVal ProtRegs As List(Of Integer), ByVal testRegisters As List(Of Integer)) As String
        ' Applies the same rules as the one-argument overload but only to the registers in
        ' testRegisters, in list order. A register in ProtRegs but not in testRegisters is not
        ' checked, and a register listed twice is checked and reported twice. Each entry is used
        ' as an index into Buffer and initialRegMap, so it must be a valid register index.
        Dim result As String = ""
        ' Each call runs its own full read, even when alwaysProtTest calls this overload three
        ' times in a row under the same password state.
        performReadAll()
        For Each counter As Integer In testRegisters
            ' The same hex parsing applies: "&H" plus the buffer text goes to CByte, so any value
            ' above FF throws.
            Dim HexReg As String = "&H" & Device(SelectedDeviceIndex).Buffer(counter)
            Dim CountReg As Byte = CByte(HexReg)
            ' As in the other overload, the flag keeps its value across iterations and is reset by
            ' the Else on each non-matching entry.
            Dim IsTelemetricRegister As Boolean
            For Each reg As Integer In ProtectionRegistersTelemetry
                If counter = reg Then
                    IsTelemetricRegister = True
                    Exit For
                Else : IsTelemetricRegister = False
                End If
            Next
            Dim IsUnpopulatednRegister As Boolean
            For Each reg As Integer In unpopulatedRegisters
                If counter = reg Then
                    IsUnpopulatednRegister = True
                    Exit For
                Else : IsUnpopulatednRegister = False
                End If
            Next

            Dim isProtectedRegister As Boolean
            For Each reg As Integer In ProtRegs
                If counter = reg Then
                    isProtectedRegister = True
                    Exit For
                Else : isProtectedRegister = False
                End If
            Next

            ' Unpopulated registers named in testRegisters are silently skipped.
            If IsUnpopulatednRegister = False Then
                ' A register in ProtRegs must read 0xFF here, whichever group testRegisters
                ' represents.
                If isProtectedRegister = True And CountReg = 255 Then
                ElseIf isProtectedRegister = True And Not CountReg = 255 Then
                    protectionTestPass = False
                    result += "    Register 0x" & Hex(counter) & " is supposed to be read protected however is not" & vbCrLf
                ElseIf isProtectedRegister = False And CountReg = initialRegMap(counter) Then
                ElseIf isProtectedRegister = False And Not CountReg = initialRegMap(counter) Then
                    ' Telemetry registers that read anything other than 0xFF pass even when they
                    ' differ from initialRegMap.
                    If IsTelemetricRegister = True And Not CountReg = 255 Then
                    Else
                        If Not CountReg = 255 Then
                        Else
                            If CountReg = 255 Then
                                ' As in the other overload, 0xFF from the full read is reported
                                ' only when the SVID read returns something else. For example, an
                                ' SVID value of &H40 against 255 gives a failure line.
                                Dim SvidReadValue As Integer = performSVIDRead(counter)
                                If Not CountReg = SvidReadValue Then protectionTestPass = False : result += "    Register 0x" & Hex(counter) & " is read protected when it should not be" & vbCrLf
                            Else : protectionTestPass = False : result += "    Register 0x" & Hex(counter) & " is read protected when it should not be" & vbCrLf
                            End If
                        End If
                    End If
                End If
            End If
        Next
        ' Returns "" when every checked register passed.
        Return result
    End Function
    'Use this function the determine is the register protection is properly enabled after passing the preferred password/pin
    Private Function checkReadProtOff() As String
        ' Scans 0 to EndRegister with no protected set, so every populated register is expected to
        ' be readable. A register passes when it matches initialRegMap or reads any value other
        ' than 0xFF. A 0xFF is reported only when performSVIDRead returns a different value.
        Dim result As String = ""
        ' The full read runs first so the buffer scan follows the password and pin state the
        ' caller has just applied.
        performReadAll()
        Dim counter As Integer
        For counter = 0 To EndRegister
            ' Both membership flags follow the same rule as in checkReadProtOn: they are reset on
            ' each non-matching entry and stay False when their list is empty.
            Dim IsTelemetricRegister As Boolean
            For Each reg As Integer In ProtectionRegistersTelemetry
                If counter = reg Then
                    IsTelemetricRegister = True
                    Exit For
                Else : IsTelemetricRegister = False
                End If
            Next

            Dim IsUnpopulatednRegister As Boolean
            For Each reg As Integer In unpopulatedRegisters
                If counter = reg Then
                    IsUnpopulatednRegister = True
                    Exit For
                Else : IsUnpopulatednRegister = False
                End If
            Next

            ' Here the buffer text is parsed after the membership checks. The same "&H" prefix and
            ' Byte range apply.
            Dim HexReg As String = "&H" & Device(SelectedDeviceIndex).Buffer(counter)
            Dim CountReg As Byte = CByte(HexReg)

            If IsUnpopulatednRegister = False Then
                ' A value equal to initialRegMap passes at once, including a register whose
                ' expected value is 0xFF.
                If CountReg = initialRegMap(counter) Then
                ElseIf IsTelemetricRegister = True And Not CountReg = 255 Then
                ElseIf Not CountReg = 255 Then
                ElseIf CountReg = 255 Then
                    ' Only a 0xFF that differs from initialRegMap reaches this second read. For
                    ' example, with initialRegMap at &H05, a buffer of "FF" and an SVID result of
                    ' &H05, the register is reported as read protected.
                    Dim SvidReadValue As Integer = performSVIDRead(counter)
                    If Not CountReg = SvidReadValue Then protectionTestPass = False : result += "    Register 0x" & Hex(counter) & " is read protected when it should not be" & vbCrLf
                Else : protectionTestPass = False : result += "    Register 0x" & Hex(counter) & " is read protected when it should not be" & vbCrLf
                End If
            End If
        Next
        ' An empty result means every populated register read back as readable under the current
        ' password and pin state.
        Return result
    End Function

#End Region

End Class
