' Partial form class holding the click handlers that verify and program every connected device.
' Both handlers use the status strip's orange back colour as a busy flag: it is set on entry,
' checked to refuse a second run, and reset to white at the end. Verify resets each device's
' result labels, then dispatches on Device(i).Family to a family-specific sequence. That sequence
' places command bytes in Device(i).Buffer, writes them, waits, reads the registers back and calls
' the matching Verify routine. Program requires at least one section checkbox on some device, then
' reads each device's registers before calling CheckMTPLeft and ProgramMTP.
Partial Public Class MultiDeviceProgrammer
    Inherits System.Windows.Forms.Form

    Private Sub btnVerify_Click(sender As Object, e As EventArgs) Handles btnVerify.Click

        Dim i As Integer

        Dim g_test As Boolean = True

        ' Orange means a run is already in progress. MsgBox pumps window messages, so a click
        ' while a blank-device dialog is open would re-enter this handler without this check.
        If tssMessage.BackColor <> Color.Orange Then

            tssMessage.BackColor = Color.Orange
            tssMessage.ForeColor = Color.Black

            ' Clears every device's program and verify indicators to white so that colours left by
            ' an earlier run are not mistaken for this run's result.
            For i = 0 To TotalDevice - 1
                ucProgrammingList(i).lblUserProgram.BackColor = Color.White
                ucProgrammingList(i).lblMfrProgram.BackColor = Color.White
                ucProgrammingList(i).lblUserVerify.BackColor = Color.White
                ucProgrammingList(i).lblMfrVerify.BackColor = Color.White
            Next

            txtLog.AppendText("=== Verification starts " + Date.Now.ToString() + " ===" + vbCrLf)


            For i = 0 To TotalDevice - 1

                ' Family is compared as an exact string, and there is no Case Else, so a device
                ' whose family matches none of these cases is skipped with nothing logged.
                Select Case Device(i).Family

                    Case "Manhattan"

                        'enable OTP Clock
                        Device(i).Buffer(ManhattanRegisterList.Manhattan.OTP_CLOCK_EN.Address) = "05"
                        ' The value travels through Device(i).Buffer: the slot is filled with a
                        ' hex byte string, then the write call receives only the device index and
                        ' register address.
                        Dim error1 As Integer = DeviceWriteRegister(i, ManhattanRegisterList.Manhattan.OTP_CLOCK_EN.Address)

                        ' OTP Read Command
                        Device(i).Buffer(ManhattanRegisterList.Manhattan.OTP_COMMAND.Address) = "3E"
                        Dim error2 As Integer = DeviceWriteRegister(i, ManhattanRegisterList.Manhattan.OTP_COMMAND.Address)

                        ' The 50 ms pause happens even when a write failed, before any error is
                        ' checked. On success it separates the read command from the register
                        ' read-back.
                        Threading.Thread.Sleep(50)
                        ' Or evaluates both codes. A failure of either write logs one message and
                        ' skips both the read-back and verification for this device.
                        If error1 <> MTP_ERRORCODE.NO_ERROR Or error2 <> MTP_ERRORCODE.NO_ERROR Then
                            txtLog.AppendText("error : " + "Device " + (i + 1).ToString + " " + "OTP command write failed" + vbCrLf)
                        ElseIf DeviceReadAllRegister(i) <> MTP_ERRORCODE.NO_ERROR Then
                            txtLog.AppendText("error : " + "Device " + (i + 1).ToString + " " + "Read all register failed" + vbCrLf)
                        Else
                            VerifyManhattan(i)
                        End If

                    Case "Evsanor"
                        ' UserMtpLeft below the family threshold is taken to mean the device has
                        ' been programmed. For Evsanor the threshold is 27, so a value of 26 leads
                        ' to read and verify, while 27 or more shows the blank-device message.
                        If Device(i).UserMtpLeft < 24 + 3 Then

                            'Read MTP
                            Device(i).Buffer(EvsanorRegisterList.Evsanor.NVM_COMMAND.Address + 1) = "3F"
                            Device(i).Buffer(EvsanorRegisterList.Evsanor.NVM_COMMAND.Address) = "41"
                            Dim error1 As Integer = DevicePmbWriteWord(i, EvsanorRegisterList.Evsanor.NVM_COMMAND.Address)

                            ' The returned code from the word write is not checked. Only the read
                            ' result below decides between logging an error and verifying.
                            Threading.Thread.Sleep(50)
                            ' Evsanor and EvsanorR1 share this read routine but use their own
                            ' verify step.
                            If ReadEvsanorDevice(i) <> MTP_ERRORCODE.NO_ERROR Then
                                txtLog.AppendText("error : " + "Device " + (i + 1).ToString + " " + "Read all register failed" + vbCrLf)
                            Else
                                VerifyEvsanor(i)
                            End If
                        Else
                            ' A modal message per blank device. After it is dismissed, the loop
                            ' continues with the next device, so several blank devices mean
                            ' several dialogs.
                            MsgBox("The device is blank and cannot be verified", vbInformation)
                        End If

                    Case "EvsanorR1"
                        If Device(i).UserMtpLeft < 24 + 3 Then

                            'Read MTP
                            Device(i).Buffer(EvsanorR1RegisterList.EvsanorR1.NVM_COMMAND.Address + 1) = "3F"
                            Device(i).Buffer(EvsanorR1RegisterList.EvsanorR1.NVM_COMMAND.Address) = "41"
                            Dim error1 As Integer = DevicePmbWriteWord(i, EvsanorR1RegisterList.EvsanorR1.NVM_COMMAND.Address)

                            Threading.Thread.Sleep(50)
                            If ReadEvsanorDevice(i) <> MTP_ERRORCODE.NO_ERROR Then
                                txtLog.AppendText("error : " + "Device " + (i + 1).ToString + " " + "Read all register failed" + vbCrLf)
                            Else
                                VerifyEvsanorR1(i)
                            End If
                        Else
                            MsgBox("The device is blank and cannot be verified", vbInformation)
                        End If

                    Case "Saddleback"
                        ' Saddleback families use a threshold of 29 instead of 27; the command
                        ' bytes are the same as for Evsanor.
                        If Device(i).UserMtpLeft < 26 + 3 Then

                            'Read MTP
                            Device(i).Buffer(SaddlebackRegisterList.Saddleback.NVM_COMMAND.Address + 1) = "3F"
                            Device(i).Buffer(SaddlebackRegisterList.Saddleback.NVM_COMMAND.Address) = "41"
                            Dim error1 As Integer = DevicePmbWriteWord(i, SaddlebackRegisterList.Saddleback.NVM_COMMAND.Address)

                            Threading.Thread.Sleep(50)
                            ' SaddlebackR1 shares this read routine but calls its own verify step.
                            If ReadSaddlebackDevice(i) <> MTP_ERRORCODE.NO_ERROR Then
                                txtLog.AppendText("error : " + "Device " + (i + 1).ToString + " " + "Read all register failed" + vbCrLf)
                            Else
                                VerifySaddleback(i)
                            End If
                        Else
                            MsgBox("The device is blank and cannot be verified", vbInformation)
                        End If

                    Case "SaddlebackR1"
                        If Device(i).UserMtpLeft < 26 + 3 Then

                            'Read MTP
                            Device(i).Buffer(SaddlebackR1RegisterList.SaddlebackR1.NVM_COMMAND.Address + 1) = "3F"
                            Device(i).Buffer(SaddlebackR1RegisterList.SaddlebackR1.NVM_COMMAND.Address) = "41"
                            Dim error1 As Integer = DevicePmbWriteWord(i, SaddlebackR1RegisterList.SaddlebackR1.NVM_COMMAND.Address)

                            Threading.Thread.Sleep(50)
                            If ReadSaddlebackDevice(i) <> MTP_ERRORCODE.NO_ERROR Then
                                txtLog.AppendText("error : " + "Device " + (i + 1).ToString + " " + "Read all register failed" + vbCrLf)
                            Else
                                VerifySaddlebackR1(i)
                            End If
                        Else
                            MsgBox("The device is blank and cannot be verified", vbInformation)
                        End If

                    Case "SugarloafR0"
                        If Device(i).UserMtpLeft < 24 + 3 Then

                            'Read MTP
                            Device(i).Buffer(SugarloafR0RegisterList.SugarloafR0.NVM_COMMAND.Address + 1) = "3F"
                            Device(i).Buffer(SugarloafR0RegisterList.SugarloafR0.NVM_COMMAND.Address) = "41"
                            Dim error1 As Integer = DevicePmbWriteWord(i, SugarloafR0RegisterList.SugarloafR0.NVM_COMMAND.Address)

                            Threading.Thread.Sleep(50)
                            ' SugarloafR0 and SugarloafR1 share ReadSugarloafDevice; the
                            ' thresholds differ, 27 here and 25 for R1.
                            If ReadSugarloafDevice(i) <> MTP_ERRORCODE.NO_ERROR Then
                                txtLog.AppendText("error : " + "Device " + (i + 1).ToString + " " + "Read all register failed" + vbCrLf)
                            Else
                                VerifySugarloafR0(i)
                            End If
                        Else
                            MsgBox("The device is blank and cannot be verified", vbInformation)
                        End If

                    Case "SugarloafR1"
                        If Device(i).UserMtpLeft < 22 + 3 Then

                            'Read MTP
                            Device(i).Buffer(SugarloafR1RegisterList.SugarloafR1.NVM_COMMAND.Address + 1) = "3F"
                            Device(i).Buffer(SugarloafR1RegisterList.SugarloafR1.NVM_COMMAND.Address) = "41"
                            Dim error1 As Integer = DevicePmbWriteWord(i, SugarloafR1RegisterList.SugarloafR1.NVM_COMMAND.Address)

                            Threading.Thread.Sleep(50)
                            If ReadSugarloafDevice(i) <> MTP_ERRORCODE.NO_ERROR Then
                                txtLog.AppendText("error : " + "Device " + (i + 1).ToString + " " + "Read all register failed" + vbCrLf)
                            Else
                                VerifySugarloafR1(i)
                            End If
                        Else
                            MsgBox("The device is blank and cannot be verified", vbInformation)
                        End If

                End Select


            Next

            ' Returning the strip to white clears the busy flag, so another verify or program run
            ' can start.
            txtLog.AppendText("   Done." + vbCrLf)
            txtLog.AppendText(vbCrLf)
            tssMessage.BackColor = Color.White

        End If
    End Sub

    Private Sub btnProgram_Click(sender As Object, e As EventArgs) Handles btnProgram.Click

        Dim i As Integer
        Dim j As Integer
        Dim success As Boolean = True

        ' Same busy-flag check as in verify, so programming and verification cannot overlap.
        If tssMessage.BackColor <> Color.Orange Then
            tssMessage.BackColor = Color.Orange
            tssMessage.ForeColor = Color.Black

            For i = 0 To TotalDevice - 1
                ucProgrammingList(i).lblUserProgram.BackColor = Color.White
                ucProgrammingList(i).lblMfrProgram.BackColor = Color.White
                ucProgrammingList(i).lblUserVerify.BackColor = Color.White
                ucProgrammingList(i).lblMfrVerify.BackColor = Color.White

                ' The name success is inverted here: it stays True only while no device has Trim,
                ' User or Mfr checked, and any single checked box on any device sets it to False.
                If ucProgrammingList(i).chkTrim.Checked Or ucProgrammingList(i).chkUser.Checked Or ucProgrammingList(i).chkMfr.Checked Then
                    success = False
                End If
            Next

            ' True means nothing is selected on any device. The run is abandoned and the busy flag
            ' is cleared before exiting.
            If success Then
                MsgBox("Please check device User or MFR sections first.", MsgBoxStyle.Information)
                txtLog.AppendText(vbCrLf)
                tssMessage.BackColor = Color.White
                Exit Sub
            Else
                txtLog.AppendText("=== Programming starts " + DateTime.Now.ToString + " ===" + vbCrLf)

                For i = 0 To TotalDevice - 1
                    txtLog.AppendText("Device " + (i + 1).ToString + vbCrLf)
                    ' Every device is processed, including ones with no boxes checked. A failed
                    ' register read logs an error and skips only that device, leaving the loop to
                    ' continue.
                    j = DeviceReadAllRegister(i)
                    If j <> MTP_ERRORCODE.NO_ERROR Then
                        txtLog.AppendText("error : " + "Device " + (i + 1).ToString + " " + "Read all register failed" + vbCrLf)
                    Else
                        ' CheckMTPLeft and ProgramMTP run only after a successful register read,
                        ' and always in this order.
                        CheckMTPLeft(i)
                        ProgramMTP(i)
                    End If
                    txtLog.AppendText(vbCrLf)
                Next
                txtLog.AppendText("=== Programming ends " + DateTime.Now.ToString + " ===" + vbCrLf)
                txtLog.AppendText(vbCrLf)
                ' Clears the busy flag once every device has been attempted, whatever the outcome
                ' of each.
                tssMessage.BackColor = Color.White
            End If
        End If
    End Sub

End Class
