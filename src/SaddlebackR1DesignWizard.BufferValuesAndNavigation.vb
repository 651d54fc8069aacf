' Runs a multi-page design wizard for a device whose register image is kept as two-character hex
' byte strings in DeviceInDesign.Buffer. The bit-field helpers read and write a register field by
' splicing a 16-bit string built from an even/odd byte pair. The Linear11/Linear16 helpers pack or
' unpack engineering values in per-loop command slots, and DecodePMBusValue turns slot values into
' display text. The Next and Previous handlers do each page's work before moving the tab, and the
' SelectedIndexChanged handler then sets button visibility and the Next label. The savedToFiles
' and writtenToGUIOrDevice flags feed CheckSaveOrWriteBeforeCloseForm, whose action decides
' whether FormClosing cancels the close.
Imports BelbeTia.UsbCommandModule
Imports BelbeTia.UtilityModule
Imports Microsoft.VisualBasic
Partial Public Class SaddlebackR1DesignWizard
    Inherits System.Windows.Forms.Form

    ''---------------------------------------------
    ''These codes are for controlling UI and logic flow 
    ''---------------------------------------------
    Private DeviceInDesign As New DeviceClass("IR35219")

    ''' <summary>
    ''' Page indices of tabDesignWizard in wizard order; btnNext and btnPrevious compare
    ''' SelectedIndex with these and step it by one, so the tab pages must stay in this order.
    ''' </summary>
    Dim TabIndex_GetStart As Integer = 0
    Dim TabIndex_DesignInput As Integer = 1
    Dim TabIndex_ConfigChecker As Integer = 2
    Dim TabIndex_DeviceSummary As Integer = 3

    ''' <summary>
    ''' These match the loopIndex values (0 and 1) that the Linear encode/decode helpers and
    ''' DecodePMBusValue use.
    ''' </summary>
    Dim LOOP_1 As Integer = 0
    Dim LOOP_2 As Integer = 1

    ''' <summary>
    ''' Each name here has a matching Case in DecodePMBusValue; a name added without a Case decodes
    ''' to Nothing.
    ''' </summary>
    Private PMBusCommandListForConfigChecker() As String = {"VOUT_COMMAND", "VOUT_MAX", "VOUT_DROOP", "VOUT_SCALE_LOOP", "FREQUENCY_SWITCH", "IOUT_OC_FAULT_LIMIT", "IOUT_OC_WARN_LIMIT", "VIN_ON", "VIN_OFF", "VIN_OV_FAULT_LIMIT", "IIN_OC_WARN_LIMIT", "POWER_GOOD_ON", "POWER_GOOD_OFF", "TON_RISE", "TON_MAX_FAULT_LIMIT", "POUT_OP_WARN_LIMIT", "PIN_OP_WARN_LIMIT", "VOUT_RESET"}
    ''' <summary>
    ''' Both flags are read by CheckSaveOrWriteBeforeCloseForm to pick which close prompt to show;
    ''' savedToFiles is set by the Save Design step in btnNext_Click.
    ''' </summary>
    Private writtenToGUIOrDevice As Boolean = False
    Private savedToFiles As Boolean = False
    Private L0_voutCommand As Single = 0
    Private L1_voutCommand As Single = 0
    Private L0_tonRise As Single = 0
    Private L1_tonRise As Single = 0
    ''' <summary>
    ''' Arrays declared with upper bound 200 hold 201 entries, indices 0 to 200.
    ''' </summary>
    Private warningItemChecktoCheckBox(200) As System.Windows.Forms.CheckBox
    Private noErrorItem As Integer = 0
    Private noWarningItem As Integer = 0
    Private ErrorItemCheckList(200) As GlobalVariables.stCheckerList
    Private WarningItemCheckList(200) As GlobalVariables.stCheckerList
    ''' <summary>
    ''' Decides in FormClosing whether the close goes ahead (CloseFormAction) or is cancelled.
    ''' </summary>
    Private action As Integer = DoNotCloseFormAction
    Private CloseFormAction As Integer = 0
    Private DoNotCloseFormAction As Integer = 1
    ''' <summary>
    ''' Placeholder instances; the Load handler replaces both with tooltips built from the button
    ''' texts.
    ''' </summary>
    Private tooltipSaveDesignButton As New InformationToolTip("")
    Private tooltipWriteToGUIButton As New InformationToolTip("")

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Formats one register for display: it reads the register's field from the buffer, works out
    ''' which loop the address belongs to, and then either scales by that loop's VOUT_MODE exponent
    ''' or passes the raw value as a low/high byte pair to PMBusDecode with a per-name command
    ''' number.
    ''' </summary>
    Private Function DecodePMBusValue(ByVal currentRegister As stRegisterList) As String
        Dim decodedText As String = Nothing
        Dim registerValue As Integer = GetBufferValue(currentRegister)
        Dim loopIndex As Integer = 0

        ' Addresses 1536-2047 are loop 0 and 2560-3071 are loop 1, which are the slot ranges given
        ' by (loop+1)*1024+512+2*command. Any other address keeps loopIndex 0.
        If currentRegister.Address >= 1536 And currentRegister.Address <= 2047 Then
            loopIndex = 0
        ElseIf currentRegister.Address >= 2560 And currentRegister.Address <= 3071 Then
            loopIndex = 1
        End If

        ' The default -8 is always overwritten below. The exponent is the low 5 bits of that
        ' loop's VOUT_MODE value, read with Bin2Int's signed flag. Bits 11000 give -8, so a value
        ' of 384 shows as 384*2^-8 = 1.500 V.
        Dim voutModeExponent As Single = -8
        If loopIndex = 0 Then
            voutModeExponent = Bin2Int(Int2Bin(GetBufferValue(SaddlebackR1RegisterList.SaddlebackR1.L0_CMD_VOUT_MODE), 5), True)
        Else
            voutModeExponent = Bin2Int(Int2Bin(GetBufferValue(SaddlebackR1RegisterList.SaddlebackR1.L1_CMD_VOUT_MODE), 5), True)
        End If

        Select Case currentRegister.Name
            Case "VOUT_COMMAND"
                decodedText = Format(registerValue * Math.Pow(2, voutModeExponent), "#0.000") & " V"
            Case "VOUT_MAX"
                decodedText = Format(registerValue * Math.Pow(2, voutModeExponent), "#0.000") & " V"
            Case "VOUT_DROOP"
                ' Droop uses a fixed 5/256 Ohm step; for example, 256 decodes to 5.000 Ohm.
                decodedText = Format(registerValue * 5 / 256, "#0.000 Ohm")
            Case "VOUT_SCALE_LOOP"
                ' GetBufferValue returns at most 16 bits, so both CByte calls stay in range. For
                ' example, 4660 (0x1234) splits into low byte 52 (0x34) and high byte 18 (0x12).
                Dim value As Integer = registerValue
                Dim lowByte As Byte = CByte(value Mod 256)
                Dim highByte As Byte = CByte(value \ 256)
                Dim bytes(1) As Byte
                bytes(0) = lowByte
                bytes(1) = highByte
                decodedText = PMBusDecode(41, bytes)
            Case "FREQUENCY_SWITCH"
                ' The switching frequency is shown unscaled.
                decodedText = registerValue.ToString() & " KHz"
            Case "IOUT_OC_FAULT_LIMIT"
                Dim value As Integer = registerValue
                Dim lowByte As Byte = CByte(value Mod 256)
                Dim highByte As Byte = CByte(value \ 256)
                Dim bytes(1) As Byte
                bytes(0) = lowByte
                bytes(1) = highByte
                decodedText = PMBusDecode(70, bytes)
            Case "IOUT_OC_WARN_LIMIT"
                Dim value As Integer = registerValue
                Dim lowByte As Byte = CByte(value Mod 256)
                Dim highByte As Byte = CByte(value \ 256)
                Dim bytes(1) As Byte
                bytes(0) = lowByte
                bytes(1) = highByte
                decodedText = PMBusDecode(74, bytes)
            Case "VIN_ON"
                Dim value As Integer = registerValue
                Dim lowByte As Byte = CByte(value Mod 256)
                Dim highByte As Byte = CByte(value \ 256)
                Dim bytes(1) As Byte
                bytes(0) = lowByte
                bytes(1) = highByte
                decodedText = PMBusDecode(53, bytes)
            Case "VIN_OFF"
                Dim value As Integer = registerValue
                Dim lowByte As Byte = CByte(value Mod 256)
                Dim highByte As Byte = CByte(value \ 256)
                Dim bytes(1) As Byte
                bytes(0) = lowByte
                bytes(1) = highByte
                decodedText = PMBusDecode(54, bytes)
            Case "VIN_OV_FAULT_LIMIT"
                Dim value As Integer = registerValue
                Dim lowByte As Byte = CByte(value Mod 256)
                Dim highByte As Byte = CByte(value \ 256)
                Dim bytes(1) As Byte
                bytes(0) = lowByte
                bytes(1) = highByte
                decodedText = PMBusDecode(85, bytes)
            Case "IIN_OC_WARN_LIMIT"
                Dim value As Integer = registerValue
                Dim lowByte As Byte = CByte(value Mod 256)
                Dim highByte As Byte = CByte(value \ 256)
                Dim bytes(1) As Byte
                bytes(0) = lowByte
                bytes(1) = highByte
                decodedText = PMBusDecode(93, bytes)
            Case "POWER_GOOD_ON"
                decodedText = Format(registerValue * Math.Pow(2, voutModeExponent), "#0.000") & " V"
            Case "POWER_GOOD_OFF"
                decodedText = Format(registerValue * Math.Pow(2, voutModeExponent), "#0.000") & " V"
            Case "TON_RISE"
                Dim value As Integer = registerValue
                Dim lowByte As Byte = CByte(value Mod 256)
                Dim highByte As Byte = CByte(value \ 256)
                Dim bytes(1) As Byte
                bytes(0) = lowByte
                bytes(1) = highByte
                decodedText = PMBusDecode(97, bytes)
            Case "TON_MAX_FAULT_LIMIT"
                Dim value As Integer = registerValue
                Dim lowByte As Byte = CByte(value Mod 256)
                Dim highByte As Byte = CByte(value \ 256)
                Dim bytes(1) As Byte
                bytes(0) = lowByte
                bytes(1) = highByte
                decodedText = PMBusDecode(98, bytes)
            Case "POUT_OP_WARN_LIMIT"
                Dim value As Integer = registerValue
                Dim lowByte As Byte = CByte(value Mod 256)
                Dim highByte As Byte = CByte(value \ 256)
                Dim bytes(1) As Byte
                bytes(0) = lowByte
                bytes(1) = highByte
                decodedText = PMBusDecode(106, bytes)
            Case "PIN_OP_WARN_LIMIT"
                Dim value As Integer = registerValue
                Dim lowByte As Byte = CByte(value Mod 256)
                Dim highByte As Byte = CByte(value \ 256)
                Dim bytes(1) As Byte
                bytes(0) = lowByte
                bytes(1) = highByte
                decodedText = PMBusDecode(107, bytes)
            Case "VOUT_RESET"
                decodedText = Format(registerValue * Math.Pow(2, voutModeExponent), "#0.000") & " V"
        End Select

        ' Returns Nothing when currentRegister.Name matches no Case.
        Return decodedText
    End Function

    Private Function DecodeDeviceInDesignRegister(ByVal register As stRegisterList) As String
        ' Hands the field value and the whole buffer to DecodeRegisterValue, so the decoder can
        ' read other registers if it needs them.
        Dim registerValue As Integer = GetBufferValue(register)
        Return DecodeRegisterValue("SaddlebackR1", register.Name, registerValue, DeviceInDesign.Buffer)
    End Function

    ''' <summary>
    ''' Reads a bit field from the 16-bit word at the even address at or below register.Address.
    ''' Offset counts from the most significant bit of that word.
    ''' </summary>
    Private Function GetBufferValue(ByVal register As stRegisterList) As Integer
        Dim value As Integer
        ' Rounds an odd address down to even, so both bytes of a word share one base. For example,
        ' 1603 gives 1602.
        Dim baseAddress As Integer = register.Address - register.Address Mod 2
        ' Builds the string high byte first, so string index 0 is bit 15. With Offset 3 and Length
        ' 5, for example, the field is bits 12 down to 8.
        value = Bin2Int((Hex2Bin(DeviceInDesign.Buffer(baseAddress + 1), -1) & Hex2Bin(DeviceInDesign.Buffer(baseAddress), -1)).Substring(register.Offset, register.Length), False)
        Return value
    End Function

    ''' <summary>
    ''' Writes a value into a bit field using the same word and bit ordering as GetBufferValue. Bits
    ''' outside the field are kept.
    ''' </summary>
    Private Sub UpdateBufferValue(ByVal register As stRegisterList, ByVal registerValue As Integer)
        Dim bits As String
        Dim baseAddress As Integer = register.Address - register.Address Mod 2
        bits = Hex2Bin(DeviceInDesign.Buffer(baseAddress + 1), -1) & Hex2Bin(DeviceInDesign.Buffer(baseAddress), -1)
        ' A value too wide for the field is clamped to all ones. For example, 40 in a 5-bit field
        ' is stored as 31.
        If registerValue >= Math.Pow(2, register.Length) Then
            registerValue = CInt(Math.Pow(2, register.Length)) - 1
        End If
        ' Splices the new bits between the untouched prefix and suffix, so the string stays 16
        ' characters long.
        bits = bits.Substring(0, register.Offset) & Int2Bin(registerValue, register.Length) & bits.Substring(register.Offset + register.Length)
        ' Characters 8-15 are the low byte and go back to the even address; characters 0-7 are the
        ' high byte and go to address+1.
        DeviceInDesign.Buffer(baseAddress) = Bin2Hex(bits.Substring(8, 8))
        DeviceInDesign.Buffer(baseAddress + 1) = Bin2Hex(bits.Substring(0, 8))
    End Sub

    ''' <summary>
    ''' Reads a command slot as Linear11: the top 5 bits are the exponent (converted by Sbin2Sng),
    ''' and the low 11 bits are the mantissa, read with Bin2Int's unsigned flag.
    ''' </summary>
    Private Function DecodeLinear11Value(ByVal loopIndex As Integer, ByVal pmbusCommand As Integer) As Single
        Dim lowByte, highByte As Byte
        Dim exponentBits, mantissaBits As String
        Dim exponent, mantissa, value As Single
        Dim bits As String
        ' Slot address is (loop+1)*1024+512+2*command. For example, loop 1 with command 70 gives
        ' 2048+512+140 = 2700.
        Dim address As Integer = (loopIndex + 1) * 1024 + 512 + pmbusCommand * 2

        lowByte = CByte("&H" & DeviceInDesign.Buffer(address))
        highByte = CByte("&H" & DeviceInDesign.Buffer(address + 1))
        ' The high byte comes first, so Substring(0, 5) is the exponent field.
        bits = Byte2Bin(highByte) & Byte2Bin(lowByte)
        mantissaBits = bits.Substring(5)
        exponentBits = bits.Substring(0, 5)
        mantissa = Bin2Int(mantissaBits, False)
        exponent = Sbin2Sng(exponentBits)
        ' Example: bytes F0 28 give exponent bits 11110 and mantissa 40, so 40*2^-2 = 10.
        value = CSng(mantissa * Math.Pow(2, exponent))
        Return value
    End Function

    ''' <summary>
    ''' Encodes a value into a loop's command slot. Each command has its own fixed exponent, placed
    ''' in the top 5 bits of the high byte. A command with no Case writes 00 00. CByte raises an
    ''' overflow when a mantissa is too large for its bytes.
    ''' </summary>
    Private Sub EncodeLinear11Value(ByVal loopIndex As Integer, ByVal pmbusCommand As Integer, Optional ByVal value As Single = 0)
        Dim address As Integer = (loopIndex + 1) * 1024 + 512 + pmbusCommand * 2
        Dim lowByte, highByte As Byte
        Dim exponent, mantissa As Single

        Select Case pmbusCommand
            ' Up to 1023 the value is stored with exponent 0. Above that, the high byte gets 8
            ' (exponent 1) and the mantissa is value/2. For example, 1500 gives high 8+2 = 10 and
            ' low 750 Mod 256 = 238, so mantissa 750*2 = 1500.
            Case 51
                If value > 1023 Then
                    highByte = CByte(8 + CLng(value) \ 512)
                    lowByte = CByte(value \ 2 Mod 256)
                Else
                    highByte = CByte(CLng(value) \ 256)
                    lowByte = CByte(value Mod 256)
                End If
            ' 11111 is exponent -1, so the mantissa is value*2. For example, 10 is stored as F8
            ' 14.
            Case 96, 100
                mantissa = CSng(value / 0.5)
                highByte = CByte(Bin2Byte("11111000") + CByte(CLng(mantissa) \ 256))
                lowByte = CByte(mantissa Mod 256)
            ' 11110 is exponent -2, so the mantissa is value*4; 5 is stored as mantissa 20. No
            ' rounding is done here, so CByte rounds any fractional low byte.
            Case 97, 98, 101
                mantissa = CSng(value / 0.25)
                highByte = CByte(Bin2Byte("11110000") + CByte(CLng(mantissa) \ 256))
                lowByte = CByte(mantissa Mod 256)
            ' If neither radio button for the loop is checked, lowByte stays 0.
            Case 41
                Select Case loopIndex
                    Case 0
                        If radLoop1VoutScale1.Checked Then
                            lowByte = 8
                        ElseIf radLoop1VoutScale0p5.Checked Then
                            lowByte = 4
                        End If
                    Case 1
                        If radLoop2VoutScale1.Checked Then
                            lowByte = 8
                        ElseIf radLoop2VoutScale0p5.Checked Then
                            lowByte = 4
                        End If
                End Select
                ' 232 is 11101000, which gives exponent -3. Mantissa 8 then encodes 1.0 and
                ' mantissa 4 encodes 0.5, matching the two radio choices.
                highByte = 232
            ' Rounds to a quarter step. For example, 7.3 becomes Round(29.2) = 29, which reads
            ' back as 7.25.
            Case 53, 54
                exponent = -2
                mantissa = CSng(Math.Round(value / Math.Pow(2, exponent)))
                lowByte = CByte(mantissa Mod 256)
                highByte = CByte(Bin2Byte("11110000") + CByte(CLng(mantissa) \ 256))
            ' Exponent -4 (11100). For example, 13.2 becomes mantissa 211, stored as E0 D3.
            Case 85
                exponent = -4
                mantissa = CSng(Math.Round(value / Math.Pow(2, exponent)))
                lowByte = CByte(mantissa Mod 256)
                highByte = CByte(Bin2Byte("11100000") + CByte(CLng(mantissa) \ 256))
            Case 88
                exponent = -4
                mantissa = CSng(Math.Round(value / Math.Pow(2, exponent)))
                lowByte = CByte(mantissa Mod 256)
                highByte = CByte(Bin2Byte("11100000") + CByte(CLng(mantissa) \ 256))
            ' Only the values 0, 1 and 2 pick a low byte; any other value leaves it 0.
            Case 71
                highByte = 0
                Select Case value
                    Case 0
                        lowByte = 192
                    Case 1
                        lowByte = 240
                    Case 2
                        lowByte = 248
                End Select
            ' Exponent 1 (00001) with mantissa value/2. Math.Round rounds halves to even, so 45
            ' gives 22, which reads back as 44.
            Case 70
                mantissa = CSng(Math.Round(value / 2))
                lowByte = CByte(mantissa Mod 256)
                highByte = CByte(Bin2Byte("00001000") + CByte(CLng(mantissa) \ 256))
            Case 74
                mantissa = CSng(Math.Round(value / 2))
                lowByte = CByte(mantissa Mod 256)
                highByte = CByte(Bin2Byte("00001000") + CByte(CLng(mantissa) \ 256))
            ' Stored as a raw 16-bit integer with no exponent field.
            Case 79, 81
                lowByte = CByte(value Mod 256)
                highByte = CByte(CLng(value) \ 256)
            Case 80
                highByte = 0
                Select Case value
                    Case 0
                        lowByte = 0
                    Case 1
                        lowByte = 128
                    Case 2
                        lowByte = 192
                End Select
            ' Divides by the fixed step 0.01953125 (5/256) and writes a plain 16-bit integer.
            Case 40
                mantissa = CSng(Math.Round(value / 0.01953125))
                lowByte = CByte(mantissa Mod 256)
                highByte = CByte(CLng(mantissa) \ 256)
            ' Builds the high byte from a 5-bit exponent field plus the top 3 mantissa bits.
            Case 93
                exponent = -1
                mantissa = CSng(Math.Round(value / Math.Pow(2, exponent)))
                lowByte = CByte(mantissa Mod 256)
                highByte = CByte(Bin2Int(Int2Bin(CInt(exponent), 5) & Int2Bin(CInt(CLng(mantissa) \ 256), 3), False))
            ' Exponent 0: the value itself is the mantissa.
            Case 106, 107
                mantissa = value
                lowByte = CByte(mantissa Mod 256)
                highByte = CByte(Bin2Byte("00000000") + CByte(CLng(mantissa) \ 256))
        End Select

        ' Bytes are written back as two-digit uppercase hex, low byte at the even slot address.
        DeviceInDesign.Buffer(address + 1) = Hex(highByte).PadLeft(2, "0"c)
        DeviceInDesign.Buffer(address) = Hex(lowByte).PadLeft(2, "0"c)
    End Sub

    ''' <summary>
    ''' Reads the whole 16-bit slot unsigned and scales it by a fixed 2^-8. This ignores VOUT_MODE.
    ''' </summary>
    Private Function DecodeLinear16Value(ByVal loopIndex As Integer, ByVal pmbusCommand As Integer) As Single
        Dim lowByte, highByte As Byte
        Dim bits As String
        Dim mantissa, value As Single
        Dim address As Integer = (loopIndex + 1) * 1024 + 512 + pmbusCommand * 2

        lowByte = CByte("&H" & DeviceInDesign.Buffer(address))
        highByte = CByte("&H" & DeviceInDesign.Buffer(address + 1))
        bits = Byte2Bin(highByte) & Byte2Bin(lowByte)
        mantissa = Bin2Int(bits, False)
        ' 0.00390625 is 2^-8. For example, 0x0180 (384) decodes to 1.5.
        value = CSng(mantissa * 0.00390625)
        Return value
    End Function

    ''' <summary>
    ''' Inverse of DecodeLinear16 with the same fixed 2^-8 step.
    ''' </summary>
    Private Sub EncodeLinear16Value(ByVal loopIndex As Integer, ByVal pmbusCommand As Integer, ByVal value As Single)
        Dim address As Integer = (loopIndex + 1) * 1024 + 512 + pmbusCommand * 2
        Dim lowByte, highByte As Byte
        Dim exponent As Single = -8
        ' For example, 1.2 gives 307.2. The high byte is then 1 and the low byte is CByte(51.2) =
        ' 51, so the stored 307 reads back as 1.19921875.
        Dim mantissa As Single = CSng(value / Math.Pow(2, exponent))

        highByte = CByte(CLng(mantissa) \ 256)
        lowByte = CByte(mantissa Mod 256)
        DeviceInDesign.Buffer(address + 1) = Hex(highByte).PadLeft(2, "0"c)
        DeviceInDesign.Buffer(address) = Hex(lowByte).PadLeft(2, "0"c)
    End Sub

    ''' <summary>
    ''' Runs the current page's work first, then always advances one tab. The Get Start page only
    ''' advances.
    ''' </summary>
    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
        Dim saveResult As Integer

        Select Case tabDesignWizard.SelectedIndex
            Case TabIndex_GetStart
                '''---------------
                '''Get Start page
                '''---------------

            Case TabIndex_DesignInput
                '''-----------------
                '''Design Inputs page
                '''----------------
                CalculateRegisterValues()
                ' The checker report is built only after CalculateRegisterValues has filled in the
                ' values.
                GenerateConfigCheckerReport()

            Case TabIndex_ConfigChecker
                '''---------------
                '''Config checker page
                '''---------------

                'Perform configuration check and correction for warning items after user checks all the check boxes and click next buttom.
                RunConfigCorrection()
                ' Correction runs before the summary is generated.
                GenerateDesignSummaryList()
                btnWriteToGUI.Visible = True
                ' The label changes only when USB is up, the selected device's i2cOK is 2 and the
                ' GUI is in online mode; otherwise the button keeps its existing text.
                If UsbOk And Device(SelectedDeviceIndex).i2cOK = 2 And OnlineMode Then
                    btnWriteToGUI.Text = "Write to Device"
                End If

            Case TabIndex_DeviceSummary
                '''------------------------------
                '''Show register value and Save to files 
                '''-------------------------------
                saveResult = -2
                ' SaveSettings and SaveFiles results are added, and success is shown only when the
                ' sum is 0.
                saveResult = SaveSettings()
                saveResult += SaveFiles()
                If saveResult = 0 Then
                    picSaveToFiles.BackgroundImage = My.Resources.Ok
                    ttDesignWizard.SetToolTip(picSaveToFiles, "Successfully saved to files in both formats(.txt and .pcd)!")
                    savedToFiles = True
                Else
                    picSaveToFiles.BackgroundImage = My.Resources.Close
                    ttDesignWizard.SetToolTip(picSaveToFiles, "Failed to save files!")
                    savedToFiles = False
                End If
        End Select

        ' Changing SelectedIndex raises SelectedIndexChanged, which resets the button visibility
        ' and label for the new page.
        tabDesignWizard.SelectedIndex += 1

    End Sub

    ''' <summary>
    ''' Moves back one page. Leaving Design Input needs confirmation, and leaving the summary
    ''' rebuilds the checker report and hides the write button.
    ''' </summary>
    Private Sub btnPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrevious.Click
        Dim MsgBoxResult As MsgBoxResult

        ' On the first page there is nothing to go back to.
        If tabDesignWizard.SelectedIndex - 1 = -1 Then
            Exit Sub
        End If

        'If user comes from Design Input tab, verify that they want to lose their data
        If tabDesignWizard.SelectedIndex = TabIndex_DesignInput Then
            'we are about to leave the design input page
            MsgBoxResult = MsgBox("Going to previous page will lose all the design inputs on this page. Would you like to continue?" & vbNewLine & "Click on Yes to go back to previous step and design inputs will be lost." & vbNewLine & "Click on No to stay on this page and keep the design inputs.", MsgBoxStyle.YesNo)
            ' Only a Yes answer moves back; No leaves the page and its inputs untouched.
            If MsgBoxResult = MsgBoxResult.Yes Then
                tabDesignWizard.SelectedIndex -= 1
            Else
                'do nothing and stay on the same page
                Exit Sub
            End If
        Else
            ' The report is regenerated so the checker page reflects the current buffer when the
            ' user returns to it.
            If tabDesignWizard.SelectedIndex = TabIndex_DeviceSummary Then
                'we are about to leave the device summary page
                GenerateConfigCheckerReport()
                btnWriteToGUI.Visible = False
            End If
            tabDesignWizard.SelectedIndex -= 1
            ' SelectedIndexChanged sets "Save Design" but never clears it, so the label is
            ' restored here.
            If tabDesignWizard.SelectedIndex <> TabIndex_DeviceSummary Then
                btnNext.Text = "Next"
            End If
        End If

    End Sub

    ''' <summary>
    ''' Runs on every page change, including those made by btnNext and btnPrevious, to reset the
    ''' check-all box and the navigation buttons.
    ''' </summary>
    Private Sub tabDesignProgress_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tabDesignWizard.SelectedIndexChanged
        'clear the warning item check all box
        chkWarningItemCheckAll.Checked = False
        ' Get Start hides both navigation buttons, so the wizard is entered from controls on that
        ' page.
        If tabDesignWizard.SelectedIndex <> TabIndex_GetStart Then
            btnPrevious.Visible = True
            btnNext.Visible = True
        Else
            btnPrevious.Visible = False
            btnNext.Visible = False
        End If
        ' On the last page Next becomes the save action handled in btnNext_Click.
        If tabDesignWizard.SelectedIndex = TabIndex_DeviceSummary Then
            btnNext.Text = "Save Design"
        End If
    End Sub

    ''' <summary>
    ''' Asks first, then either lets the close proceed with the timer stopped, or cancels it and
    ''' enables tmrQuitButtonVisibility.
    ''' </summary>
    Private Sub SaddlebackDesignWizard_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        CheckSaveOrWriteBeforeCloseForm()
        If action = CloseFormAction Then
            tmrQuitButtonVisibility.Enabled = False
        Else
            tmrQuitButtonVisibility.Enabled = True
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Sets action from the two flags. With both set there is no prompt; otherwise Yes keeps the
    ''' form open and No lets it close.
    ''' </summary>
    Private Sub CheckSaveOrWriteBeforeCloseForm()
        Dim result As MsgBoxResult = -1
        ' result stays -1 on this path, so neither branch below changes action.
        If savedToFiles = True And writtenToGUIOrDevice = True Then
            action = CloseFormAction
        ElseIf savedToFiles Then
            result = MsgBox("The design has not been written to GUI or device." & vbNewLine &
                            "Exit now will possibly cause data lost." & vbNewLine &
                            "Would you like to stay in the design wizard to perform Write to GUI or Write to Device action?" & vbNewLine & vbNewLine &
                            "Click on Yes to stay in the design wizard." & vbNewLine &
                            "Click on No to leave the design wizard." & vbNewLine &
                            "(You can still access your design by loading the design files you just saved.)", MsgBoxStyle.YesNo)
        ElseIf writtenToGUIOrDevice Then
            result = MsgBox("The design has not been saved to files." & vbNewLine &
                            "Exit now will possibly cause data los.t" & vbNewLine &
                            "Would you like to stay in the design wizard to perform Save to Files action?" & vbNewLine & vbNewLine &
                            "Click on Yes to stay in the design wizard." & vbNewLine &
                            "Click on No to leave design wizard. " & vbNewLine &
                            "(You can still save your design later in the GUI from Register Map tool or under Menu bar in the Main window.)", MsgBoxStyle.YesNo)
        Else
            result = MsgBox("The design has neither been saved to files nor written to GUI/device." & vbNewLine &
                            "Exit now will cause data lost." & vbNewLine &
                            "Would you like to stay in the design wizard?" & vbNewLine & vbNewLine &
                            "Click on Yes to stay in the design wizard." & vbNewLine &
                            "Click on No to leave design wizard.",
                                    MsgBoxStyle.YesNo)
        End If
        If result = MsgBoxResult.Yes Then
            'Not to close the form
            action = DoNotCloseFormAction
        ElseIf result = MsgBoxResult.No Then
            'Allow the form  to be closed.
            action = CloseFormAction
        End If
    End Sub

    ''' <summary>
    ''' Hides the tab headers so pages change only through the wizard buttons, and adds the hover
    ''' tooltips for the Save Design and write buttons.
    ''' </summary>
    Private Sub SaddlebackDesignWindowUC_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        tabDesignWizard.Appearance = TabAppearance.FlatButtons
        ' Flat buttons with a fixed 0x1 item size and empty captions make the tab strip
        ' effectively invisible.
        tabDesignWizard.ItemSize = New Size(0, 1)
        tabDesignWizard.SizeMode = TabSizeMode.Fixed

        Dim i As System.Windows.Forms.TabPage
        For Each i In tabDesignWizard.TabPages
            i.Text = ""
        Next

        'add a tooltip to explain Save Design button
        tooltipSaveDesignButton = New InformationToolTip(btnNext.Text)
        Me.Controls.Add(tooltipSaveDesignButton)
        ' Positioned 50 px left of the button and just above it, and hidden until the mouse
        ' enters.
        tooltipSaveDesignButton.Location = New Point(btnNext.Location.X - 50, btnNext.Location.Y - tooltipSaveDesignButton.Size.Height)
        tooltipSaveDesignButton.Visible = False


        tooltipWriteToGUIButton = New InformationToolTip(btnWriteToGUI.Text)
        Me.Controls.Add(tooltipWriteToGUIButton)
        tooltipWriteToGUIButton.Location = New Point(btnWriteToGUI.Location.X - 50, btnWriteToGUI.Location.Y - tooltipWriteToGUIButton.Size.Height)
        tooltipWriteToGUIButton.Visible = False
    End Sub

    ''' <summary>
    ''' The tooltip shows only while the button reads "Save Design", which is on the summary page.
    ''' </summary>
    Private Sub btnNext_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles btnNext.MouseEnter
        If btnNext.Text = "Save Design" Then
            tooltipSaveDesignButton.Visible = True
            tooltipSaveDesignButton.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' Hidden on leave whatever the label is, so it cannot stay visible on other pages.
    ''' </summary>
    Private Sub btnNext_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles btnNext.MouseLeave
        tooltipSaveDesignButton.Visible = False
    End Sub
End Class
