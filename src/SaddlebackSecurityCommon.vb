''' <summary>
''' The code of SaddlebackSecurity and SaddlebackR1Security, whose designers are the same (and the
''' same as the Evsanor ones, see EvsanorSecurityCommon, whose shape this follows): protection
''' mode (0 password, 1 lock forever) and section (0 none, 1 configuration, 2 all but telemetry,
''' 3 all) of reads and writes, the user password, and the password that unlocks the chip. The two
''' families keep these fields at the same addresses.
''' </summary>
Friend NotInheritable Class SaddlebackSecurityCommon

    ''' <summary>Shows the device's settings in the form's controls.</summary>
    Friend Shared Sub ShowSecurity(ByVal f As Form)
        Dim dev As Integer = SelectedDeviceIndex
        Ctl(f, "radWriteLockForever").Checked = GetWordRegisterValue(dev, Saddleback.WRITE_PROTECT_MODE) = 1
        Ctl(f, "radWritePasswordOnly").Checked = Not Ctl(f, "radWriteLockForever").Checked
        Ctl(f, "radReadLockForever").Checked = GetWordRegisterValue(dev, Saddleback.READ_PROTECT_MODE) = 1
        Ctl(f, "radReadPasswordOnly").Checked = Not Ctl(f, "radReadLockForever").Checked
        Select Case GetWordRegisterValue(dev, Saddleback.WRITE_PROTECT_SECTION)
            Case 0 : Ctl(f, "radWriteNoProtection").Checked = True
            Case 1 : Ctl(f, "radWriteConfiguration").Checked = True
            Case Else : Ctl(f, "radWriteAllRegisters").Checked = True
        End Select
        Select Case GetWordRegisterValue(dev, Saddleback.READ_PROTECT_SECTION)
            Case 0 : Ctl(f, "radReadNoProtection").Checked = True
            Case 1 : Ctl(f, "radReadConfiguration").Checked = True
            Case 2 : Ctl(f, "radReadAllButTelemetry").Checked = True
            Case Else : Ctl(f, "radReadAllRegisters").Checked = True
        End Select
        Dim password As Integer = GetWordRegisterValue(dev, Saddleback.USER_PASSWORD)
        Ctl(f, "txtPasswordMSB").Text = Hex(password >> 8).PadLeft(2, "0"c)
        Ctl(f, "txtPasswordLSB").Text = Hex(password And &HFF).PadLeft(2, "0"c)
        ShowLockForever(f)
    End Sub

    ''' <summary>The override note shows while a Lock Forever mode is chosen.</summary>
    Friend Shared Sub ShowLockForever(ByVal f As Form)
        Ctl(f, "lblLockForever").Visible = Ctl(f, "radWriteLockForever").Checked Or Ctl(f, "radReadLockForever").Checked
    End Sub

    ''' <summary>
    ''' Writes the chosen settings and password to the device. A Lock Forever mode is written only
    ''' with Lock Forever Override checked; False when nothing was written.
    ''' </summary>
    Friend Shared Function ApplySecurity(ByVal f As Form) As Boolean
        If (Ctl(f, "radWriteLockForever").Checked Or Ctl(f, "radReadLockForever").Checked) And Not Ctl(f, "chkOverwrite").Checked Then
            MsgBox("Check Lock Forever Override to write a Lock Forever mode.", MsgBoxStyle.Exclamation)
            Return False
        End If
        Dim dev As Integer = SelectedDeviceIndex
        UpdateWordRegisterValue(dev, Saddleback.WRITE_PROTECT_MODE, Bln2Int(Ctl(f, "radWriteLockForever").Checked))
        UpdateWordRegisterValue(dev, Saddleback.READ_PROTECT_MODE, Bln2Int(Ctl(f, "radReadLockForever").Checked))
        UpdateWordRegisterValue(dev, Saddleback.WRITE_PROTECT_SECTION, If(Ctl(f, "radWriteNoProtection").Checked, 0, If(Ctl(f, "radWriteConfiguration").Checked, 1, 3)))
        UpdateWordRegisterValue(dev, Saddleback.READ_PROTECT_SECTION, If(Ctl(f, "radReadNoProtection").Checked, 0, If(Ctl(f, "radReadConfiguration").Checked, 1, If(Ctl(f, "radReadAllButTelemetry").Checked, 2, 3))))
        UpdateWordRegisterValue(dev, Saddleback.USER_PASSWORD, Hex2Int(Ctl(f, "txtPasswordMSB").Text) * 256 + Hex2Int(Ctl(f, "txtPasswordLSB").Text))
        ShowResult(f, i2cWriteSaddlebackDevice())
        Return True
    End Function

    ''' <summary>Sends the typed password to the user password register, which unlocks a protected chip.</summary>
    Friend Shared Sub EnterPassword(ByVal f As Form)
        UpdateWordRegisterValue(SelectedDeviceIndex, Saddleback.USER_PASSWORD, Hex2Int(Ctl(f, "txtTryPasswordMSB").Text) * 256 + Hex2Int(Ctl(f, "txtTryPasswordLSB").Text))
        ShowResult(f, i2cWriteWord(Saddleback.USER_PASSWORD.Address))
    End Sub

    Private Shared Sub ShowResult(ByVal f As Form, ByVal result As Integer)
        Select Case result
            Case 0
                Message(f).Text = "Ready"
                Message(f).ForeColor = Color.Black
            Case -1
                Message(f).Text = "Check USB cable connections"
                Message(f).ForeColor = Color.Red
            Case Else
                Message(f).Text = "Check device 3.3V and i2c connection/address"
                Message(f).ForeColor = Color.Red
        End Select
    End Sub

    ''' <summary>The form's control of that name.</summary>
    Private Shared Function Ctl(ByVal f As Form, ByVal name As String) As Object
        Return f.Controls.Find(name, True)(0)
    End Function

    Private Shared Function Message(ByVal f As Form) As ToolStripItem
        Return CType(Ctl(f, "StatusStrip1"), StatusStrip).Items("tssMessage")
    End Function

End Class
