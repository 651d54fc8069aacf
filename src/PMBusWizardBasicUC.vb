''' <summary>
''' A settings panel for one power device: it shows input voltage, output voltage, maximum current,
''' two bus addresses, an address offset and a switching-frequency choice, filled from the selected
''' Device entry, and checks them against limits. The constructor runs RestoreSettings to decode
''' register text from LocalBuffer into the controls, then CheckWarnings to set the warning icons,
''' and then wires the handlers. After that, pressing Enter, leaving a box or changing Vout runs
''' CheckWarnings again. Address or offset edits only refresh the two computed-address labels. Each
''' warning ToolTip's Active property doubles as an error flag, and CheckWarnings combines these
''' flags into Device(SelectedDeviceIndex).WizardError.
''' </summary>
Public Class PMBusWizardBasicUC

#Region "Variables"
    '-----Variables-----
    Private voutVinRatio As Single = 0.875
    ''' <summary>
    ''' One tooltip per warning icon; CheckWarnings sets Active to True exactly when that icon is
    ''' shown, and reads it back at the end to decide WizardError.
    ''' </summary>
    Private vinWarningMsg As New ToolTip
    Private voutWarningMsg As New ToolTip
    Private ioutWarningMsg As New ToolTip
    Private i2cAddrWarningMsg As New ToolTip
    Private pmbusAddrWarningMsg As New ToolTip
    ''' <summary>
    ''' Set by CheckWarnings from the current Vout and shown in lblVoutScaleLoop.
    ''' </summary>
    Private voutScaleLoop As Single
#End Region


#Region "Initialisation"

    '-----<Initialisation>-----
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        RestoreSettings()
        ' Validates the restored values once so the icons and WizardError are correct before the
        ' user edits anything.
        CheckWarnings()

        ' Enter re-validates without leaving the box.
        AddHandler nudI2cAddress.KeyPress, New KeyPressEventHandler(AddressOf EnterKeyPress)
        AddHandler nudPMbusAddress.KeyPress, New KeyPressEventHandler(AddressOf EnterKeyPress)
        AddHandler nudVin.KeyPress, New KeyPressEventHandler(AddressOf EnterKeyPress)
        AddHandler nudVout.KeyPress, New KeyPressEventHandler(AddressOf EnterKeyPress)
        AddHandler nudIoutMax.KeyPress, New KeyPressEventHandler(AddressOf EnterKeyPress)

        ' Leaving any numeric box re-validates.
        AddHandler nudI2cAddress.Leave, New EventHandler(AddressOf LeaveInputBox)
        AddHandler nudPMbusAddress.Leave, New EventHandler(AddressOf LeaveInputBox)
        AddHandler nudVin.Leave, New EventHandler(AddressOf LeaveInputBox)
        AddHandler nudVout.Leave, New EventHandler(AddressOf LeaveInputBox)
        AddHandler nudIoutMax.Leave, New EventHandler(AddressOf LeaveInputBox)

        ' These are wired only after RestoreSettings has filled the boxes, so the restore does not
        ' trigger them; RestoreSettings sets the address labels itself instead.
        AddHandler nudI2cAddress.ValueChanged, New EventHandler(AddressOf UpdateActualAddress)
        AddHandler nudPMbusAddress.ValueChanged, New EventHandler(AddressOf UpdateActualAddress)
        AddHandler txtAddrOffset.TextChanged, New EventHandler(AddressOf UpdateActualAddress)


    End Sub

    Public Sub RestoreSettings()
        ' Registers are re-read only when online and either i2cOK is 2 or the force flag is set.
        ' Otherwise LocalBuffer keeps whatever it last held.
        If (Device(SelectedDeviceIndex).i2cOK = 2 Or ForceI2cPMBusOk) And OnlineMode Then
            Call i2cReadAllRegister()

            ' Copies all 256 entries, so Buffer and LocalBuffer must each hold at least 256.
            For i As Integer = 0 To 255
                Device(SelectedDeviceIndex).LocalBuffer(i) = Device(SelectedDeviceIndex).Buffer(i) 'last good read
            Next
        End If

        SetValue(nudVin, Device(SelectedDeviceIndex).UserInputVin)
        ' Command 33 is decoded with a fixed exponent of -8. The result is clamped only against
        ' the control's Maximum; values below Minimum pass through.
        Dim vout As Single = DecodeLinear16Value(33)
        If vout > nudVout.Maximum Then
            SetValue(nudVout, nudVout.Maximum)
        Else
            SetValue(nudVout, vout)
        End If


        ' Command 70 is decoded as linear11, divided by 1.4 and rounded to a whole number; a
        ' decoded 14 shows as 10.
        SetValue(nudIoutMax, Math.Round(DecodeLinear11Value(70) / 1.4))
        SetValue(nudI2cAddress, GetBufferValue(Manhattan.I2C_ADDRESS))
        SetValue(nudPMbusAddress, GetBufferValue(Manhattan.PMBUS_ADDRESS))
        txtAddrOffset.Text = Hex(Device(SelectedDeviceIndex).UserInputAddrOffset)

        ' Picks the item whose text equals the decoded command 51 value. Each non-matching item
        ' before the match sets "607", but a later match overwrites it and exits, so "607" remains
        ' only when nothing matches.
        For i As Integer = 0 To cboFsw.Items.Count - 1
            If cboFsw.Items.Item(i) = DecodeLinear11Value(51).ToString Then
                cboFsw.SelectedIndex = i
                Exit For
            Else
                cboFsw.SelectedItem = "607"
            End If
        Next

        txtDeviceName.Text = Device(SelectedDeviceIndex).DeviceText
        txtLoopName.Text = Device(SelectedDeviceIndex).LoopNumber(0).LoopText
        ' Shows register value plus offset as at least two hex digits, e.g. 0x40 + 0x10 gives
        ' "0x50".
        lblActualI2CAddr.Text = "0x" & Hex(nudI2cAddress.Value + Device(SelectedDeviceIndex).UserInputAddrOffset).PadLeft(2, "0")
        lblActualPMBusAddr.Text = "0x" & Hex(nudPMbusAddress.Value + Device(SelectedDeviceIndex).UserInputAddrOffset).PadLeft(2, "0")
    End Sub

#End Region

#Region "Feedback"

    ''' <summary>
    ''' Offset is a bit position across two consecutive buffer entries. Offsets 0 to 7 cut the
    ''' binary text of Address, and 8 to 15 cut Address+1 starting at Offset-8. For example, Offset
    ''' 10 with Length 3 takes characters 2 to 4 of entry Address+1.
    ''' </summary>
    Private Function GetBufferValue(ByVal register As stRegisterList) As Integer
        If register.Offset > 7 Then
            Return Bin2Int(Hex2Bin(Device(SelectedDeviceIndex).LocalBuffer(register.Address + 1)).Substring(register.Offset - 8, register.Length))
        Else
            Return Bin2Int(Hex2Bin(Device(SelectedDeviceIndex).LocalBuffer(register.Address)).Substring(register.Offset, register.Length))
        End If
    End Function


    ''' <summary>
    ''' The low byte's binary text is placed before the high byte's. The first 5 characters become
    ''' the exponent and the remaining 11 the mantissa, each converted by Sbin2Sng, and the result
    ''' is mantissa times 2^exponent. For example, a mantissa of 100 with an exponent of -2 gives
    ''' 25.
    ''' </summary>
    Private Function DecodeLinear11Value(ByVal pmbusCommand As Integer) As Single
        Dim value As Single

        Dim targetHigh As Byte
        Dim targetLow As Byte

        ' If the command has no address in the dictionary, both bytes stay 0 and the decoded value
        ' is 0.
        If ManhattanAddressDict.ContainsKey(CByte(pmbusCommand)) Then
            Dim addr As Integer = ManhattanAddressDict.Item(CByte(pmbusCommand))
            targetHigh = CByte("&H" & Device(SelectedDeviceIndex).LocalBuffer(addr + 1))
            targetLow = CByte("&H" & Device(SelectedDeviceIndex).LocalBuffer(addr))
        End If

        Dim linear11str As String = Byte2Bin(targetLow) & Byte2Bin(targetHigh)

        Dim mantissa As String = linear11str.Substring(5)
        Dim exponent As String = linear11str.Substring(0, 5)

        Dim mantissa_value As Single = Sbin2Sng(mantissa)
        Dim exponent_value As Single = Sbin2Sng(exponent)

        value = mantissa_value * ((Math.Pow(2, (exponent_value))))

        Return value
    End Function

    ''' <summary>
    ''' All 16 bits are converted as the mantissa with a fixed exponent of -8, so the result is the
    ''' mantissa divided by 256; 307 gives 1.19921875.
    ''' </summary>
    Private Function DecodeLinear16Value(ByVal pmbusCommand As Integer) As Single
        Dim value As Single

        Dim targetHigh As Byte
        Dim targetLow As Byte
        ' Unknown commands leave both bytes 0, giving 0.
        If ManhattanAddressDict.ContainsKey(CByte(pmbusCommand)) Then
            Dim addr As Integer = ManhattanAddressDict.Item(CByte(pmbusCommand))
            targetHigh = CByte("&H" & Device(SelectedDeviceIndex).LocalBuffer(addr + 1))
            targetLow = CByte("&H" & Device(SelectedDeviceIndex).LocalBuffer(addr))
        End If

        Dim linear16Str As String = Byte2Bin(targetLow) & Byte2Bin(targetHigh)
        Dim mantissa_value As Single = Sbin2Sng(linear16Str)
        Dim exponent_value As Single = -8 'VID mode

        value = mantissa_value * ((Math.Pow(2, (exponent_value))))

        Return value
    End Function

#End Region

#Region "Errors & Warnings"
    Public Sub CheckWarnings()
        Dim vinMax As Single = 21
        Dim vinMin As Single = 1.2
        Dim voutMin As Single = 0.45
        ' The Vout ceiling follows the current Vin, e.g. Vin 12 allows up to 10.5.
        Dim voutMax As Single = nudVin.Value * voutVinRatio

        '----<Vin Warning>-----
        If nudVin.Value < vinMin Then
            vinWarningMsg.SetToolTip(picVinWarning, "Min = 1.2 V")
            picVinWarning.Visible = True
            vinWarningMsg.Active = True
        ElseIf nudVin.Value > vinMax Then
            vinWarningMsg.SetToolTip(picVinWarning, "Max = 21 V")
            picVinWarning.Visible = True
            vinWarningMsg.Active = True
        Else
            picVinWarning.Visible = False
            vinWarningMsg.Active = False
        End If

        '-----<Vout Warning>-----

        If nudVout.Value < voutMin Then
            voutWarningMsg.SetToolTip(picVoutWarning, "Min = 0.45V")
            picVoutWarning.Visible = True
            voutWarningMsg.Active = True
        ElseIf nudVout.Value > voutMax Then
            ' The text uses the literal 0.875 rather than voutVinRatio, so changing the ratio also
            ' means changing this message.
            voutWarningMsg.SetToolTip(picVoutWarning, "Max = 87.5% * Vin = " & (nudVin.Value * 0.875).ToString & " V")
            picVoutWarning.Visible = True
            voutWarningMsg.Active = True
        Else
            picVoutWarning.Visible = False
            voutWarningMsg.Active = False
        End If

        '-----<Vout Scale Loop>----
        Dim voutScaleLimit As Single = nudVout.Value * 1.05
        ' Vout plus 5% headroom selects the scale; each threshold doubles while the scale halves.
        ' For example, Vout 3.3 gives 3.465, which selects 0.5. Anything above 20.44 keeps 0.125
        ' and prints a debug message.
        If voutScaleLimit <= 2.555 Then
            voutScaleLoop = 1.0
        ElseIf voutScaleLimit <= 5.11 Then
            voutScaleLoop = 0.5
        ElseIf voutScaleLimit <= 10.22 Then
            voutScaleLoop = 0.25
        ElseIf voutScaleLimit <= 20.44 Then
            voutScaleLoop = 0.125
        Else
            voutScaleLoop = 0.125
            Diagnostics.Debug.Print("BelbeTia.PMBusWizardBasicUC.CheckWarnings() - Vout scale loop error")
        End If

        lblVoutScaleLoop.Text = "Vout Scale Loop = " & voutScaleLoop.ToString

        '-----<Iout Warning>-----
        Dim iout025MaxLimit As Integer = 2
        Dim iout06MaxLimit As Integer = 6
        Dim iout150MaxLimit As Integer = 6
        Dim iout200MaxLimit As Integer = 15
        Dim iout300MaxLimit As Integer = 10
        Dim iout400MaxLimit As Integer = 25
        Dim iout500MaxLimit As Integer = 14
        Dim iout600MaxLimit As Integer = 35

        ' Min/max current per part number. Any other part number leaves the Iout icon and tooltip
        ' Active exactly as they were before this call.
        Select Case Device(SelectedDeviceIndex).PartNumber
            Case "IR38060"
                If nudIoutMax.Value < iout025MaxLimit Then
                    ioutWarningMsg.SetToolTip(picIoutWarning, "Min = 2 A")
                    picIoutWarning.Visible = True
                    ioutWarningMsg.Active = True
                ElseIf nudIoutMax.Value > iout06MaxLimit Then
                    ioutWarningMsg.SetToolTip(picIoutWarning, "Max = 6 A")
                    picIoutWarning.Visible = True
                    ioutWarningMsg.Active = True
                Else
                    picIoutWarning.Visible = False
                    ioutWarningMsg.Active = False
                End If
            Case "IR38062"
                If nudIoutMax.Value < iout150MaxLimit Then
                    ioutWarningMsg.SetToolTip(picIoutWarning, "Min = 6 A")
                    picIoutWarning.Visible = True
                    ioutWarningMsg.Active = True
                ElseIf nudIoutMax.Value > iout200MaxLimit Then
                    ioutWarningMsg.SetToolTip(picIoutWarning, "Max = 15 A")
                    picIoutWarning.Visible = True
                    ioutWarningMsg.Active = True
                Else
                    picIoutWarning.Visible = False
                    ioutWarningMsg.Active = False
                End If
            Case "IR38063"
                If nudIoutMax.Value < iout300MaxLimit Then
                    ioutWarningMsg.SetToolTip(picIoutWarning, "Min = 10 A")
                    picIoutWarning.Visible = True
                    ioutWarningMsg.Active = True
                ElseIf nudIoutMax.Value > iout400MaxLimit Then
                    ioutWarningMsg.SetToolTip(picIoutWarning, "Max = 25 A")
                    picIoutWarning.Visible = True
                    ioutWarningMsg.Active = True
                Else
                    picIoutWarning.Visible = False
                    ioutWarningMsg.Active = False
                End If
            Case "IR38064"
                If nudIoutMax.Value < iout500MaxLimit Then
                    ioutWarningMsg.SetToolTip(picIoutWarning, "Min = 14 A")
                    picIoutWarning.Visible = True
                    ioutWarningMsg.Active = True
                ElseIf nudIoutMax.Value > iout600MaxLimit Then
                    ioutWarningMsg.SetToolTip(picIoutWarning, "Max = 35 A")
                    picIoutWarning.Visible = True
                    ioutWarningMsg.Active = True
                Else
                    picIoutWarning.Visible = False
                    ioutWarningMsg.Active = False
                End If

        End Select

        '-----<Actual i2c Address>-----
        Dim exceptionArray() As Integer = New Integer() {&H28, &H37, &H61}
        ' Each address must lie between 0x0E and 0x77 and must not be 0x28, 0x37 or 0x61. For
        ' example, 0x37 is flagged. The check is on the entered value, not the value plus offset.
        ' A range error takes precedence over the equal-address message.
        Dim minAddr As Integer = &HE
        Dim maxAddr As Integer = &H77
        Dim errorActive As Boolean = False

        If nudI2cAddress.Value < minAddr Then
            errorActive = True
        ElseIf nudI2cAddress.Value > maxAddr Then
            errorActive = True
        Else
            errorActive = False
        End If
        If exceptionArray.Contains(CInt(nudI2cAddress.Value)) Then errorActive = True

        If errorActive = True Then
            i2cAddrWarningMsg.SetToolTip(picI2CAddrWarning, "Valid range for I2C address is 0E->77 except 28,37,61")
            picI2CAddrWarning.Visible = True
            i2cAddrWarningMsg.Active = True
        Else
            If nudI2cAddress.Value = nudPMbusAddress.Value Then
                i2cAddrWarningMsg.SetToolTip(picI2CAddrWarning, "I2C address cannot equal to PMBus Address")
                picI2CAddrWarning.Visible = True
                i2cAddrWarningMsg.Active = True
            Else
                picI2CAddrWarning.Visible = False
                i2cAddrWarningMsg.Active = False
            End If
        End If

        '-----<Actual Pmbus Address>-----
        Dim exceptionArray2() As Integer = New Integer() {&H28, &H37, &H61}
        ' Same rules for the PMBus address. When both addresses are equal and both are in range,
        ' both icons show the same message.
        Dim minAddr2 As Integer = &HE
        Dim maxAddr2 As Integer = &H77
        Dim errorActive2 As Boolean = False

        If nudPMbusAddress.Value < minAddr2 Then
            errorActive2 = True
        ElseIf nudPMbusAddress.Value > maxAddr2 Then
            errorActive2 = True
        Else
            errorActive2 = False
        End If
        If exceptionArray2.Contains(CInt(nudPMbusAddress.Value)) Then errorActive2 = True

        If errorActive2 = True Then
            pmbusAddrWarningMsg.SetToolTip(picPMBusAddrWarning, "Valid range for pmbus address is 0E->77 except 28,37,61")
            picPMBusAddrWarning.Visible = True
            pmbusAddrWarningMsg.Active = True
        Else
            If nudI2cAddress.Value = nudPMbusAddress.Value Then
                pmbusAddrWarningMsg.SetToolTip(picPMBusAddrWarning, "I2C address cannot equal to PMBus Address")
                picPMBusAddrWarning.Visible = True
                pmbusAddrWarningMsg.Active = True
            Else
                picPMBusAddrWarning.Visible = False
                pmbusAddrWarningMsg.Active = False
            End If
        End If

        '-----<Error Checking>-----
        If vinWarningMsg.Active = True Or voutWarningMsg.Active = True Or ioutWarningMsg.Active = True Or i2cAddrWarningMsg.Active = True Or pmbusAddrWarningMsg.Active = True Then
#If DEBUG Then
            Diagnostics.Debug.Print("BelbeTia.PMBusWizardBasicUC.CheckWarnings() - Error: Warning in basic settings!!")
#End If
            Device(SelectedDeviceIndex).WizardError = True
        Else
            Device(SelectedDeviceIndex).WizardError = False
        End If

    End Sub



#End Region

#Region "GUI Input Checks"
    Private Sub EnterKeyPress(sender As Object, e As EventArgs)

        ' The handler takes EventArgs, so the KeyPressEventArgs is recovered by cast; it is
        ' attached only to KeyPress events.
        Dim keyEvent As KeyPressEventArgs = DirectCast(e, KeyPressEventArgs)

        If keyEvent.KeyChar = ChrW(Keys.Enter) Then
            CheckWarnings()
        End If

    End Sub

    ''' <summary>
    ''' Attached to Leave with no parameters, which VB's relaxed delegate conversion allows.
    ''' </summary>
    Private Sub LeaveInputBox()
        CheckWarnings()
    End Sub

    Private Sub UpdateActualAddress()
        ' Reads the offset text live instead of the stored UserInputAddrOffset. CByte throws if
        ' the converted offset is above 255.
        lblActualI2CAddr.Text = "0x" & Hex(nudI2cAddress.Value + CByte(Hex2Int(txtAddrOffset.Text))).PadLeft(2, "0")
        lblActualPMBusAddr.Text = "0x" & Hex(nudPMbusAddress.Value + CByte(Hex2Int(txtAddrOffset.Text))).PadLeft(2, "0")
    End Sub

    ''' <summary>
    ''' Lets only Backspace and characters isHex accepts reach the box; other keystrokes are
    ''' swallowed by marking them handled. Pasted text does not raise KeyPress, so it is not
    ''' filtered here.
    ''' </summary>
    Private Sub txtAddrOffset_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtAddrOffset.KeyPress
        If e.KeyChar = Chr(Keys.Back) Then Exit Sub
        If isHex(e.KeyChar) = True Then Exit Sub
        e.Handled = True
    End Sub

    Private Sub nudVout_ValueChanged(sender As Object, e As EventArgs) Handles nudVout.ValueChanged
        Dim vout As Decimal = nudVout.Value

        ' The boundaries are the scale-loop thresholds divided by 1.05 (2.555/1.05 = 2.4333…,
        ' 5.11/1.05, 10.22/1.05, 20.44/1.05), so the step doubles whenever voutScaleLoop halves.
        ' Above 19.4667 the previous Increment and DecimalPlaces stay.
        If vout <= 2.43333333333333D Then
            nudVout.Increment = 0.005D
            nudVout.DecimalPlaces = 3
        ElseIf vout <= 4.86666666666667D Then
            nudVout.Increment = 0.01D
            nudVout.DecimalPlaces = 2
        ElseIf vout <= 9.73333333333334D Then
            nudVout.Increment = 0.02D
            nudVout.DecimalPlaces = 2
        ElseIf vout <= 19.4666666666667D Then
            nudVout.Increment = 0.04D
            nudVout.DecimalPlaces = 2
        End If

        ' Snaps an off-step value to the nearest multiple of the step: 1.2031 at 0.005 gives
        ' 240.62, which rounds to 241 and yields 1.205.
        If nudVout.Value Mod nudVout.Increment <> 0 Then
            SetValue(nudVout, (Math.Round(nudVout.Value / nudVout.Increment) * nudVout.Increment))
        End If

        ' Runs validation on every Vout change, which also refreshes the scale-loop label.
        CheckWarnings()

    End Sub


#End Region


End Class
