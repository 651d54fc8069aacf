''' <summary>
''' Runs a three-page wizard inside one table layout. The Load handler sizes the form and shows the
''' UserInputs page. btnNext_Click copies each page's values into form fields once that page reports
''' no errors, then swaps in the next page; btnPrevious_Click steps back one page. currentPage, a
''' value from 0 to 2, selects what each button does. The setup step fills the UserValidation page
''' with derived limits, and a final Next sets the new PMBus and I2C addresses, writes the
''' configuration registers over PMBus, updates the global device record and the main form's tree,
''' and closes.
''' </summary>
Public Class ManhattanDesignWizardOld
    Dim newUserInputs As UserInputs
    Dim newUserSetup As UserSetup
    Dim newUserValidation As UserValidation

    ''' <summary>
    ''' Every page goes into the same cell of tlpDesignWizardLayout, column 0 and row 0, spanning 7
    ''' columns and 11 rows, so the page on show fills the layout.
    ''' </summary>
    Dim CONST_COLUMN_SPAN As Integer = 7
    Dim CONST_ROW_SPAN As Integer = 11
    Dim CONST_START_COLUMN As Integer = 0
    Dim CONST_START_ROW As Integer = 0
    ''' <summary>
    ''' Index of the page on screen, 0 to 2, matching the three page constants below. Both button
    ''' handlers branch on it and step it by one.
    ''' </summary>
    Dim currentPage As Integer = 0
    Const CONST_PAGE_USER_INPUTS As Integer = 0
    Const CONST_PAGE_USER_SETUP As Integer = 1
    Const CONST_PAGE_USER_VALIDATION As Integer = 2
    Const CONST_MANHATTAN_VOUT_EXPONENT As Integer = -8

    ''' <summary>
    ''' Values copied off the input and setup pages when Next is pressed. The validation preview and
    ''' the final register writes both read them, and they keep the last accepted values after going
    ''' back.
    ''' </summary>
    Dim inputVoltage As Single
    Dim outputVoltage As Single
    Dim outputCurrent As Integer
    Dim scaleLoopDenominator As Integer
    Dim switchingFrequency As Integer

    ''' <summary>
    ''' Addresses are held as 7-bit values; the bus address used for the writes is this value times
    ''' two.
    ''' </summary>
    Dim newPMBusAddress As Byte
    Dim newI2CAddress As Byte
    Dim startupCondition As Integer
    Dim enablePolarity As Integer

    Private Sub ManhattanDesignWizard_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Fills the primary screen's working area from its top-left corner.
        Me.Width = Screen.PrimaryScreen.WorkingArea.Width
        Me.Height = Screen.PrimaryScreen.WorkingArea.Height
        Me.Location = New Point(0, 0)

        ' Only direct children of the first control are rescaled; controls nested deeper keep
        ' their designed font.
        For Each objectName In Me.Controls(0).Controls
            Select Case objectName.GetType().Name
                Case "Label", "Button", "TextBox"
                    objectName.Font = BelbeTia.FontSizeCalculator.CalculateFontSize(objectName.Font)
                Case Else
            End Select
        Next

        ' All three pages are created once here and reused, so hidden pages keep what the user
        ' typed when moving back and forth. Only the first page is added to the layout now.
        newUserInputs = New UserInputs() With {.BackColor = Color.White}
        newUserSetup = New UserSetup() With {.BackColor = Color.White}
        newUserValidation = New UserValidation() With {.BackColor = Color.White}
        tlpDesignWizardLayout.Controls.Add(newUserInputs, CONST_START_COLUMN, CONST_START_ROW)
        tlpDesignWizardLayout.SetColumnSpan(newUserInputs, CONST_COLUMN_SPAN)
        tlpDesignWizardLayout.SetRowSpan(newUserInputs, CONST_ROW_SPAN)

        currentPage = CONST_PAGE_USER_INPUTS
    End Sub

    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
        ' Each Next either advances one page after that page reports no errors, or asks the page
        ' to mark its errors and stays put. On the last page it programs the device instead.
        Select Case currentPage
            Case CONST_PAGE_USER_INPUTS
                If newUserInputs.ErrorStatusForm = False Then
                    ' Text is converted implicitly to Single and Integer, and a non-numeric string
                    ' would throw InvalidCastException here, so the page's ErrorStatusForm check
                    ' comes first.
                    inputVoltage = newUserInputs.txtVin.Text
                    outputVoltage = newUserInputs.txtVout.Text
                    outputCurrent = newUserInputs.txtIout.Text
                    ' The combo index picks a power of two: index 0 gives 1, 1 gives 2, 2 gives 4
                    ' and 3 gives 8. The scale-loop display and the VOUT_SCALE_LOOP write below
                    ' both branch on these values.
                    scaleLoopDenominator = 2 ^ newUserInputs.cboVoutScaleLoop.SelectedIndex
                    newUserInputs.Hide()
                    tlpDesignWizardLayout.Controls.Add(newUserSetup, CONST_START_COLUMN, CONST_START_ROW)
                    tlpDesignWizardLayout.SetColumnSpan(newUserSetup, CONST_COLUMN_SPAN)
                    tlpDesignWizardLayout.SetRowSpan(newUserSetup, CONST_ROW_SPAN)
                    newUserSetup.Show()
                    ' Previous is enabled once there is a page to go back to; the setup branch of
                    ' btnPrevious_Click disables it again.
                    btnPrevious.Enabled = True
                    currentPage += 1
                Else
                    newUserInputs.MarkUserErrors()
                End If
            Case CONST_PAGE_USER_SETUP
                If newUserSetup.ErrorStatusForm = False Then
                    switchingFrequency = newUserSetup.txtFsw.Text
                    ' Both addresses are typed in hex, parsed by Hex2Int and stored as Byte, so a
                    ' parsed value above 255 fails at assignment.
                    newPMBusAddress = UtilityModule.Hex2Int(newUserSetup.txtPMBusAddress.Text)
                    newI2CAddress = UtilityModule.Hex2Int(newUserSetup.txtI2CAddress.Text)
                    startupCondition = newUserSetup.cboStartupCondition.SelectedIndex
                    ' Polarity is fixed at 0. The preview shows it as High, and it sets bit 1 of
                    ' ON_OFF_CONFIG in the write step.
                    enablePolarity = 0

                    newUserSetup.Hide()
                    tlpDesignWizardLayout.Controls.Add(newUserValidation, CONST_START_COLUMN, CONST_START_ROW)
                    tlpDesignWizardLayout.SetColumnSpan(newUserValidation, CONST_COLUMN_SPAN)
                    tlpDesignWizardLayout.SetRowSpan(newUserValidation, CONST_ROW_SPAN)
                    newUserValidation.Show()

                    ' Hex addresses are shown zero-padded to two digits, e.g. 0x5 becomes 0x05.
                    newUserValidation.lblPMBusAddress.Text = "0x" & Hex(newPMBusAddress).PadLeft(2, "0")
                    newUserValidation.lblI2CAddress.Text = "0x" & Hex(newI2CAddress).PadLeft(2, "0")
                    newUserValidation.lblFCCM.Text = "Yes"
                    newUserValidation.lblVinSupply.Text = Format(inputVoltage, "0.0")
                    newUserValidation.lblIoutPeak.Text = Format(outputCurrent, "0")
                    ' Startup indexes 0 to 3 match the four cases used to build the ON_OFF_CONFIG
                    ' value written on the next click.
                    Select Case startupCondition
                        Case 0
                            newUserValidation.lblStartupConditions.Text = "Vin is Valid"
                        Case 1
                            newUserValidation.lblStartupConditions.Text = "OPERATION = On"
                        Case 2
                            newUserValidation.lblStartupConditions.Text = "Enable Pin = On"
                        Case 3
                            newUserValidation.lblStartupConditions.Text = "OPERATION && Enable Pin"
                    End Select
                    Select Case enablePolarity
                        Case 0
                            newUserValidation.lblEnablePinPolarity.Text = "High"
                        Case 1
                            newUserValidation.lblEnablePinPolarity.Text = "Low"
                    End Select

                    'These values are constants due to the configuration of the resitor divider
                    'circuit, TON, TOFF values
                    newUserValidation.lblTON_DELAY.Text = "0"
                    newUserValidation.lblTON_RISE.Text = "1"
                    newUserValidation.lblTOFF_DELAY.Text = "0"
                    newUserValidation.lblTOFF_FALL.Text = "1"
                    newUserValidation.lblEnablePinBehavior.Text = "Follow Shutdown Time"

                    ' Output voltage limits are fixed percentages of Vout: 120% and 110% above,
                    ' 90% and 80% below. With Vout = 1.2 the preview shows 1.440, 1.320, 1.080 and
                    ' 0.960. The register writes use the same factors.
                    newUserValidation.lblVOUT_OV_FAULT_LIMIT.Text = Format(outputVoltage * 1.2, "0.000")
                    newUserValidation.lblVOUT_OV_FAULT_RESPONSE.Text = "Shutdown"
                    newUserValidation.lblVOUT_OV_WARN_LIMIT.Text = Format(outputVoltage * 1.1, "0.000")

                    newUserValidation.lblVOUT_UV_WARN_LIMIT.Text = Format(outputVoltage * 0.9, "0.000")
                    newUserValidation.lblVOUT_UV_FAULT_LIMIT.Text = Format(outputVoltage * 0.8, "0.000")
                    newUserValidation.lblVOUT_UV_FAULT_RESPONSE.Text = "Shutdown"

                    ' Current limits are 120% and 110% of Iout, formatted to whole units, e.g. 20
                    ' gives 24 and 22.
                    newUserValidation.lblIOUT_OC_FAULT_LIMIT.Text = Format(outputCurrent * 1.2, "0")
                    newUserValidation.lblIOUT_OC_FAULT_RESPONSE.Text = "Shutdown"
                    newUserValidation.lblIOUT_OC_WARN_LIMIT.Text = Format(outputCurrent * 1.1, "0")

                    'These are all constants, due to configuration of sensor, zero drift amplifier
                    newUserValidation.lblOT_FAULT_LIMIT.Text = "100"
                    newUserValidation.lblOT_FAULT_RESPONSE.Text = "Shutdown"
                    newUserValidation.lblOT_WARN_LIMIT.Text = "90"

                    ' Vin limits are 120% for overvoltage, then 90% and 80% for turn-on and
                    ' turn-off, e.g. 12.0 gives 14.4, 10.8 and 9.6.
                    newUserValidation.lblVIN_OV_FAULT_LIMIT.Text = Format(inputVoltage * 1.2, "0.0")
                    newUserValidation.lblVIN_OV_FAULT_RESPONSE.Text = "Shutdown"
                    newUserValidation.lblVIN_ON.Text = Format(inputVoltage * 0.9, "0.0")
                    newUserValidation.lblVIN_OFF.Text = Format(inputVoltage * 0.8, "0.0")

                    newUserValidation.lblVOUT_COMMAND.Text = Format(outputVoltage, "0.000")
                    ' A denominator of 1 shows as plain 1; any other shows as a fraction, e.g. 4
                    ' shows as 1/4.
                    If scaleLoopDenominator = 1 Then
                        newUserValidation.lblVOUT_SCALE_LOOP.Text = scaleLoopDenominator
                    Else
                        newUserValidation.lblVOUT_SCALE_LOOP.Text = "1/" & scaleLoopDenominator
                    End If

                    ' Margins are plus and minus 5% of Vout, e.g. 1.2 gives 1.260 and 1.140.
                    newUserValidation.lblVOUT_MARGIN_HIGH.Text = Format(outputVoltage * 1.05, "0.000")
                    newUserValidation.lblVOUT_MARGIN_LOW.Text = Format(outputVoltage * 0.95, "0.000")
                    newUserValidation.lblVOUT_TRANSITION_RATE.Text = "1"

                    newUserValidation.lblFREQUENCY_SWITCH.Text = Format(switchingFrequency, "0")

                    'Done with wizard so change the button to "CLOSE"
                    btnNext.Text = "Close"

                    ' Moves to page 2, where the next click writes to the device instead of
                    ' navigating.
                    currentPage += 1
                Else
                    newUserSetup.MarkUserErrors()
                End If
            ' Programs the device from the stored fields. The address change comes first, because
            ' every later write goes to the new PMBus address.
            Case CONST_PAGE_USER_VALIDATION
                'write PMBUS address
                'write I2C address
                'Set the startup conditions

                PleaseWait.Show()
                ' Centers the progress dialog over this form's client area in screen coordinates.
                ' For example, a 1000-pixel-wide area at left 0 with a 300-pixel dialog gives x =
                ' 350. Each PerformStep below advances its bar after a write.
                Dim rect As System.Drawing.Rectangle = Me.RectangleToScreen(Me.ClientRectangle)
                Dim x As Integer = rect.Left + (rect.Width - PleaseWait.Width) \ 2
                Dim y As Integer = rect.Top + (rect.Height - PleaseWait.Height) \ 2
                PleaseWait.Location = New Point(x, y)

                'Write all relevant registers
                Dim currentPMBusLoopAddress As Byte = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(0).PMBusAddress * 2

                Dim newPMBusAddressBINARY As String

                'Set the address
                UsbCommandModule.pmbReadRegister(ManhattanRegisterList.Manhattan.PMBUS_ADDRESS.Address)
                ' Reads the current PMBUS_ADDRESS register, keeps its top bit and replaces the low
                ' 7 bits with the new address. For example, a read of 0x80 with new address 0x20
                ' gives "1" & "0100000", which is 0xA0.
                newPMBusAddressBINARY = Int2Bin(UsbCommandModule.GetRegisterValue(SelectedDeviceIndex, ManhattanRegisterList.Manhattan.PMBUS_ADDRESS), 8)
                newPMBusAddressBINARY = newPMBusAddressBINARY.Substring(0, 1) + Int2Bin(newPMBusAddress, 7)

                Dim newPMBusAddressINT As Byte
                newPMBusAddressINT = Bin2Int(newPMBusAddressBINARY, False)
                ' The merged value is stored in the register cache and then written by register
                ' address.
                UsbCommandModule.UpdateRegisterValue(ManhattanRegisterList.Manhattan.PMBUS_ADDRESS, newPMBusAddressINT)

                UsbCommandModule.pmbWriteRegister(ManhattanRegisterList.Manhattan.PMBUS_ADDRESS.Address)
                ' After this write the device answers at the new address. The loop address is
                ' recomputed as newPMBusAddress * 2 (0x20 becomes 0x40), and the global record is
                ' updated before the I2C and register writes. An address of 0x80 or more would
                ' overflow the Byte.
                PleaseWait.pgbWriteRegisters.PerformStep()

                'Set the Address Variable
                'For every PMBUS function, we need to use this value
                currentPMBusLoopAddress = (newPMBusAddress * 2)
                'update the global config variable
                GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(0).PMBusAddress = newPMBusAddress

                'Change the I2C address (0xD6)
                UsbCommandModule.pmbWriteByte(currentPMBusLoopAddress, &HD6, newI2CAddress)
                PleaseWait.pgbWriteRegisters.PerformStep()
                'Since it works, immediately change the config variable so the GUI remembers it
                GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).i2cAddress = newI2CAddress

                'Enable the reset condition bit (0xD9)
                UsbCommandModule.pmbWriteByte(currentPMBusLoopAddress, &HD9, 1)
                PleaseWait.pgbWriteRegisters.PerformStep()

                'Update tree-menu with new I2C address 
                MainForm.trvDeviceMgr.Nodes(0).Nodes(SelectedDeviceIndex).Text = Device(SelectedDeviceIndex).DeviceText & "::i2c x" & Hex(newI2CAddress).ToString.PadLeft(2, "0")
                ' Relabels every loop node under the device with the one new PMBus address.
                For loopCounter As Integer = 0 To Device(SelectedDeviceIndex).NumberOfLoops - 1
                    MainForm.trvDeviceMgr.Nodes(0).Nodes(SelectedDeviceIndex).Nodes(loopCounter).Text = Device(SelectedDeviceIndex).LoopNumber(loopCounter).LoopText & "::pmb x" & Hex(newPMBusAddress).ToString.PadLeft(2, "0")
                Next

                'ON_OFF_CONFIG Register (0x02)
                Dim registerValue As Byte
                ' Builds ON_OFF_CONFIG from the startup condition: 0 gives 0, 1 gives 24 (0x18,
                ' bits 3 and 4), 2 gives 20 (0x14, bits 2 and 4) and 3 gives 28 (0x1C, bits 2 to
                ' 4). An index outside 0 to 3 leaves it at 0.
                Select Case startupCondition
                    Case 0 'whenever VIN is in the valid range
                        registerValue = 0
                    Case 1 ' Bit 2 (has no effect)= Whenever OPERATION = ON          08
                        registerValue = 8 * 3 'or 0x ___ 11 ___
                    Case 2 'When the enable pin is activated                           04
                        registerValue = 4 * 5 'or 0x ___ 1 _1 ___
                    Case 3 'When OPERATION = ON and the enable pin is ACTIVATED
                        registerValue = 4 * 7 'or 0x ___ 1 11 ___
                End Select
                ' Polarity 0 ORs in bit 1, so condition 3 with polarity 0 writes 0x1E; polarity 1
                ' leaves the value as built.
                Select Case enablePolarity
                    Case 0 'Enable Pin Polarity active-high                            02
                        registerValue = registerValue Or 2 'or 0x ____ _1 _
                    Case 1 'Enable Pin Polarity active-low
                        'OR With 0
                End Select
                UsbCommandModule.pmbWriteByte(currentPMBusLoopAddress, &H2, registerValue)
                PleaseWait.pgbWriteRegisters.PerformStep()

                'TON_DELAY Register (0x60) = 0
                Dim registerValueINT, registerValueINT2, registerValueINT3 As Integer
                ' registerValueINT2 supplies the second byte of the four TON/TOFF word writes,
                ' whose first byte is the literal 0 or 1 shown in the preview.
                registerValueINT3 = 0
                registerValueINT2 = Hex2Int(Int2Bin(registerValueINT3, 8))
                UsbCommandModule.pmbWriteWord(currentPMBusLoopAddress, &H60, 0, CType(registerValueINT2, Byte))
                PleaseWait.pgbWriteRegisters.PerformStep()

                'TON_RISE Register (0x61) = 1
                UsbCommandModule.pmbWriteWord(currentPMBusLoopAddress, &H61, 1, CType(registerValueINT2, Byte))
                PleaseWait.pgbWriteRegisters.PerformStep()

                'TOFF_DELAY Register (0x64) = 0 
                UsbCommandModule.pmbWriteWord(currentPMBusLoopAddress, &H64, 0, CType(registerValueINT2, Byte))
                PleaseWait.pgbWriteRegisters.PerformStep()

                'TOFF_FALL Register (0x65) = 1
                UsbCommandModule.pmbWriteWord(currentPMBusLoopAddress, &H65, 1, CType(registerValueINT2, Byte))
                PleaseWait.pgbWriteRegisters.PerformStep()

                'Register 0x41 = 0x80
                UsbCommandModule.pmbWriteByte(currentPMBusLoopAddress, &H41, &H80)
                PleaseWait.pgbWriteRegisters.PerformStep()

                'VOUT_OV_FAULT_LIMIT Register (0x40)  120% of Vout command (max)
                registerValueINT3 = -8
                ' VOUT values use a fixed exponent of -8, so the register holds floor(volts * 256)
                ' as a 16-bit word. For example, Vout 1.2 at 120% gives floor(368.64) = 368, which
                ' is 0x0170.
                registerValueINT = Math.Floor(outputVoltage * 1.2 / (2 ^ registerValueINT3))
                Dim newBin, newHex As String
                newBin = Int2Bin(registerValueINT, 16)
                newHex = Bin2Hex(newBin)
                ' The Substring calls expect four hex digits. Characters 2-3 go out as the first
                ' byte and 0-1 as the second, so 0x0170 is sent as 0x70 then 0x01, low byte first.
                UsbCommandModule.pmbWriteWord(currentPMBusLoopAddress, &H40, CType(Hex2Int(newHex.Substring(2, 2)), Byte), CType(Hex2Int(newHex.Substring(0, 2)), Byte))
                PleaseWait.pgbWriteRegisters.PerformStep()

                'VOUT_OV_WARN_LIMIT Register (0x42)
                registerValueINT = Math.Floor(outputVoltage * 1.1 / (2 ^ registerValueINT3))
                newBin = Int2Bin(registerValueINT, 16)
                newHex = Bin2Hex(newBin)
                UsbCommandModule.pmbWriteWord(currentPMBusLoopAddress, &H42, CType(Hex2Int(newHex.Substring(2, 2)), Byte), CType(Hex2Int(newHex.Substring(0, 2)), Byte))
                PleaseWait.pgbWriteRegisters.PerformStep()

                'VOUT_MARGIN_HIGH Register (0x25)
                registerValueINT = Math.Floor(outputVoltage * 1.05 / (2 ^ registerValueINT3))
                newBin = Int2Bin(registerValueINT, 16)
                newHex = Bin2Hex(newBin)
                UsbCommandModule.pmbWriteWord(currentPMBusLoopAddress, &H25, CType(Hex2Int(newHex.Substring(2, 2)), Byte), CType(Hex2Int(newHex.Substring(0, 2)), Byte))
                PleaseWait.pgbWriteRegisters.PerformStep()

                'VOUT_COMMAND Register (0x21)
                registerValueINT = Math.Floor(outputVoltage / (2 ^ registerValueINT3))
                newBin = Int2Bin(registerValueINT, 16)
                newHex = Bin2Hex(newBin)
                ' VOUT_COMMAND is Vout times 256, floored; 1.2 gives 307, which is 0x0133.
                UsbCommandModule.pmbWriteWord(currentPMBusLoopAddress, &H21, CType(Hex2Int(newHex.Substring(2, 2)), Byte), CType(Hex2Int(newHex.Substring(0, 2)), Byte))
                PleaseWait.pgbWriteRegisters.PerformStep()

                'VOUT_SCALE_LOOP (0x29)
                ' 8,4,2,1 (start at 8 and go down)
                Dim DefaultScaleLoop As Byte
                ' Maps the denominator to the byte written: 1 to 0x08, 2 to 0x04, 4 to 0x02 and 8
                ' to 0x01, so a larger denominator writes a smaller value. Any other denominator
                ' leaves DefaultScaleLoop at 0.
                Select Case scaleLoopDenominator
                    Case 1 '1/8 
                        DefaultScaleLoop = &H8
                    Case 2 ' 1/4
                        DefaultScaleLoop = &H4
                    Case 4 '1/2
                        DefaultScaleLoop = &H2
                    Case 8 '1 
                        DefaultScaleLoop = &H1
                    Case 3
                        'Should never happen
                End Select
                UsbCommandModule.pmbWriteWord(currentPMBusLoopAddress, &H29, DefaultScaleLoop, 232)
                PleaseWait.pgbWriteRegisters.PerformStep()

                'VOUT_MARGIN_LOW Register (0x26)
                registerValueINT = Math.Floor(outputVoltage * 0.95 / (2 ^ registerValueINT3))
                ' VOUT_MARGIN_LOW uses 95% of Vout with the same exponent, e.g. 1.2 gives
                ' floor(291.84) = 291.
                newBin = Int2Bin(registerValueINT, 16)
                newHex = Bin2Hex(newBin)
                UsbCommandModule.pmbWriteWord(currentPMBusLoopAddress, &H26, CType(Hex2Int(newHex.Substring(2, 2)), Byte), CType(Hex2Int(newHex.Substring(0, 2)), Byte))
                PleaseWait.pgbWriteRegisters.PerformStep()

                'Register 0x45 = 0x80
                UsbCommandModule.pmbWriteByte(currentPMBusLoopAddress, &H45, &H80)

                'VOUT_UV_WARN_LIMIT Register (0x43)  90% of Vout command (min)
                registerValueINT = Math.Floor(outputVoltage * 0.9 / (2 ^ registerValueINT3))
                ' The undervoltage limits use 90% and 80% of Vout with exponent -8, e.g. 1.2 gives
                ' 276 here and 245 for the fault limit below.
                newBin = Int2Bin(registerValueINT, 16)
                newHex = Bin2Hex(newBin)
                UsbCommandModule.pmbWriteWord(currentPMBusLoopAddress, &H43, CType(Hex2Int(newHex.Substring(2, 2)), Byte), CType(Hex2Int(newHex.Substring(0, 2)), Byte))
                PleaseWait.pgbWriteRegisters.PerformStep()

                'VOUT_UV_FAULT_LIMIT Register (0x44) 
                registerValueINT = Math.Floor(outputVoltage * 0.8 / (2 ^ registerValueINT3))
                newBin = Int2Bin(registerValueINT, 16)
                newHex = Bin2Hex(newBin)
                UsbCommandModule.pmbWriteWord(currentPMBusLoopAddress, &H44, CType(Hex2Int(newHex.Substring(2, 2)), Byte), CType(Hex2Int(newHex.Substring(0, 2)), Byte))
                PleaseWait.pgbWriteRegisters.PerformStep()
                'Register 0x27 = 1
                UsbCommandModule.pmbWriteWord(currentPMBusLoopAddress, &H27, 1, 0)
                PleaseWait.pgbWriteRegisters.PerformStep()

                'FREQUENCY_SWITCH Register (0x33)
                registerValueINT3 = 1
                ' FREQUENCY_SWITCH packs a 5-bit exponent above an 11-bit mantissa. With exponent
                ' 1 the mantissa is the frequency halved and floored, e.g. 500 gives 250.
                registerValueINT = Math.Floor(switchingFrequency / (2 ^ registerValueINT3))
                ' Concatenating "00001" and "00011111010" gives 0x08FA. The 11-bit field holds
                ' mantissas up to 2047.
                newBin = Int2Bin(registerValueINT3, 5) & Int2Bin(registerValueINT, 11)
                newHex = Bin2Hex(newBin)
                UsbCommandModule.pmbWriteWord(currentPMBusLoopAddress, &H33, CType(Hex2Int(newHex.Substring(2, 2)), Byte), CType(Hex2Int(newHex.Substring(0, 2)), Byte))
                PleaseWait.pgbWriteRegisters.PerformStep()

                'Register 0x47 = 0x80
                UsbCommandModule.pmbWriteByte(currentPMBusLoopAddress, &H47, &H80)
                PleaseWait.pgbWriteRegisters.PerformStep()

                '                               format bits 4-0                 11           defaultmode 11 bit unsigned
                'IOUT_OC_FAULT_LIMIT Register (0x46)
                registerValueINT3 = -1
                ' Current limits use exponent -1, so the mantissa is twice the limit. For example,
                ' Iout 20 gives 48 at 120% and 44 at 110% below.
                registerValueINT = Math.Floor(outputCurrent * 1.2 / (2 ^ registerValueINT3))
                '                       format bits 4-0              11
                newBin = Int2Bin(registerValueINT3, 5) & Int2Bin(registerValueINT, 11)
                newHex = Bin2Hex(newBin)
                UsbCommandModule.pmbWriteWord(currentPMBusLoopAddress, &H46, CType(Hex2Int(newHex.Substring(2, 2)), Byte), CType(Hex2Int(newHex.Substring(0, 2)), Byte))
                PleaseWait.pgbWriteRegisters.PerformStep()

                'IOUT_OC_WARN_LIMIT Register (0x4A)
                '                                                    format bits 4-0                11
                registerValueINT = Math.Floor(outputCurrent * 1.1 / (2 ^ registerValueINT3))  '                       format bits 4-0              11
                newBin = Int2Bin(registerValueINT3, 5) & Int2Bin(registerValueINT, 11) 'defaultmode 11 bit unsinged
                newHex = Bin2Hex(newBin)
                UsbCommandModule.pmbWriteWord(currentPMBusLoopAddress, &H4A, CType(Hex2Int(newHex.Substring(2, 2)), Byte), CType(Hex2Int(newHex.Substring(0, 2)), Byte))
                PleaseWait.pgbWriteRegisters.PerformStep()

                'Register 0x50 = 0x80
                UsbCommandModule.pmbWriteByte(currentPMBusLoopAddress, &H50, &H80)
                PleaseWait.pgbWriteRegisters.PerformStep()

                'OT_FAULT_LIMIT Register (0x4F)
                registerValueINT3 = 0
                'default mode bit11 unsigned
                registerValueINT = 100
                'format bits 4-0              11
                newBin = Int2Bin(registerValueINT3, 5) & Int2Bin(registerValueINT, 11)
                ' Temperature limits use exponent 0, so the fixed 100 here and 90 below go into
                ' the mantissa unchanged, matching the preview.
                newHex = Bin2Hex(newBin)
                UsbCommandModule.pmbWriteWord(currentPMBusLoopAddress, &H4F, CType(Hex2Int(newHex.Substring(2, 2)), Byte), CType(Hex2Int(newHex.Substring(0, 2)), Byte))
                PleaseWait.pgbWriteRegisters.PerformStep()

                'OT_WARN_LIMIT Register (0x51)
                registerValueINT = 90
                'default mode, bis 4-0                                         as above
                newBin = Int2Bin(registerValueINT3, 5) & Int2Bin(registerValueINT, 11)
                newHex = Bin2Hex(newBin)
                UsbCommandModule.pmbWriteWord(currentPMBusLoopAddress, &H51, CType(Hex2Int(newHex.Substring(2, 2)), Byte), CType(Hex2Int(newHex.Substring(0, 2)), Byte))
                PleaseWait.pgbWriteRegisters.PerformStep()

                'Register 0x56 = 0x80
                UsbCommandModule.pmbWriteByte(currentPMBusLoopAddress, &H56, &H80)
                PleaseWait.pgbWriteRegisters.PerformStep()

                'VIN_OV_FAULT_LIMIT Register (0x55)
                registerValueINT3 = -2
                '                                           format bits 4-0             11
                registerValueINT = Math.Floor(inputVoltage * 1.2 / (2 ^ registerValueINT3))  '                      ffrmat bits 4-0              11
                ' VIN_OV_FAULT_LIMIT uses exponent -2, so the mantissa is four times the limit,
                ' e.g. Vin 12 gives floor(57.6) = 57.
                newBin = Int2Bin(registerValueINT3, 5) & Int2Bin(registerValueINT, 11)
                newHex = Bin2Hex(newBin)
                UsbCommandModule.pmbWriteWord(currentPMBusLoopAddress, &H55, CType(Hex2Int(newHex.Substring(2, 2)), Byte), CType(Hex2Int(newHex.Substring(0, 2)), Byte))
                PleaseWait.pgbWriteRegisters.PerformStep()

                'VIN_ON Register (0x35)
                registerValueINT3 = -1
                '                              format bits 4-0             11
                registerValueINT = Math.Floor(inputVoltage * 0.9 / (2 ^ registerValueINT3))  'format bits 4-0                 11
                ' VIN_ON and VIN_OFF share exponent -1, so the mantissa is twice the threshold,
                ' e.g. Vin 12 gives 21 here and 19 below.
                newBin = Int2Bin(registerValueINT3, 5) & Int2Bin(registerValueINT, 11)
                newHex = Bin2Hex(newBin)
                UsbCommandModule.pmbWriteWord(currentPMBusLoopAddress, &H35, CType(Hex2Int(newHex.Substring(2, 2)), Byte), CType(Hex2Int(newHex.Substring(0, 2)), Byte))
                PleaseWait.pgbWriteRegisters.PerformStep()

                'VIN_OFF Register (0x36)
                registerValueINT = Math.Floor(inputVoltage * 0.8 / (2 ^ registerValueINT3)) '                format bits 4-0                 11
                newBin = Int2Bin(registerValueINT3, 5) & Int2Bin(registerValueINT, 11)
                newHex = Bin2Hex(newBin)
                UsbCommandModule.pmbWriteWord(currentPMBusLoopAddress, &H36, CType(Hex2Int(newHex.Substring(2, 2)), Byte), CType(Hex2Int(newHex.Substring(0, 2)), Byte))
                PleaseWait.pgbWriteRegisters.PerformStep()

                ' Closing the form ends the wizard without changing currentPage, so the device is
                ' programmed only from this last page.
                PleaseWait.Close()
                Me.Close()
        End Select

    End Sub

    ''' <summary>
    ''' Steps back one page by hiding the current page and re-adding the previous one at the shared
    ''' cell. Values already captured stay in the fields until the next Next overwrites them. On
    ''' page 0 it does nothing.
    ''' </summary>
    Private Sub btnPrevious_Click(sender As System.Object, e As System.EventArgs) Handles btnPrevious.Click
        Select Case currentPage
            Case CONST_PAGE_USER_INPUTS
                'do nothing
            Case CONST_PAGE_USER_SETUP
                newUserSetup.Hide()
                newUserInputs.Show()
                tlpDesignWizardLayout.Controls.Add(newUserInputs, CONST_START_COLUMN, CONST_START_ROW)
                tlpDesignWizardLayout.SetColumnSpan(newUserInputs, CONST_COLUMN_SPAN)
                tlpDesignWizardLayout.SetRowSpan(newUserInputs, CONST_ROW_SPAN)
                currentPage -= 1
                ' Back on the first page there is no earlier page, so Previous is disabled.
                btnPrevious.Enabled = False
            Case CONST_PAGE_USER_VALIDATION
                newUserValidation.Hide()
                newUserSetup.Show()
                tlpDesignWizardLayout.Controls.Add(newUserSetup, CONST_START_COLUMN, CONST_START_ROW)
                tlpDesignWizardLayout.SetColumnSpan(newUserSetup, CONST_COLUMN_SPAN)
                tlpDesignWizardLayout.SetRowSpan(newUserSetup, CONST_ROW_SPAN)
                ' Leaving the last page goes with restoring the Next caption that the setup step
                ' changed to Close.
                currentPage -= 1
                btnNext.Text = "Next"
        End Select
    End Sub
End Class
