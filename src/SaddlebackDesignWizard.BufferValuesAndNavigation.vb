Imports BelbeTia.GlobalVariables
Imports System.Drawing.Point
Imports System.Drawing.Font
Imports System.Threading
Imports System.IO
Imports BelbeTia.UtilityModule
Imports System.IO.Ports.SerialPort
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Drawing.Drawing2D
Imports System.Drawing.Color

Partial Public Class SaddlebackDesignWizard
    Inherits System.Windows.Forms.Form

#Region "Controls used by Saddleback Design Wizard"

#End Region

#Region "Global Variables used by Saddleback Design Wizard"

    Dim DeviceInDesign As DeviceClass = New DeviceClass("IR35223")

    ''' <summary>
    ''' These must match the page order in tabDesignWizard, because Next and Previous move by one
    ''' index.
    ''' </summary>
    Dim TabIndex_GetStart As Integer = 0
    Dim TabIndex_DesignInput As Integer = 1
    Dim TabIndex_ConfigChecker As Integer = 2
    Dim TabIndex_DeviceSummary As Integer = 3

    ''' <summary>
    ''' Used as loopIndex: 0 maps to the &amp;H600 block and 1 to the &amp;HA00 block.
    ''' </summary>
    Dim LOOP_1 As Integer = 0
    Dim LOOP_2 As Integer = 1

    'List of PMBus commands included in the config checker
    Dim PMBusCommandListForConfigChecker() As String = New String() {"VOUT_COMMAND", "VOUT_MAX", "VOUT_DROOP", "VOUT_SCALE_LOOP", _
                                                                     "FREQUENCY_SWITCH", "IOUT_OC_FAULT_LIMIT", "IOUT_OC_WARN_LIMIT", _
                                                                     "VIN_ON", "VIN_OFF", "VIN_OV_FAULT_LIMIT", "IIN_OC_WARN_LIMIT", _
                                                                     "POWER_GOOD_ON", "POWER_GOOD_OFF", "TON_RISE", "TON_MAX_FAULT_LIMIT", _
                                                                     "POUT_OP_WARN_LIMIT", "PIN_OP_WARN_LIMIT", "VOUT_RESET"}


    ''' <summary>
    ''' With both True the form closes without a prompt.
    ''' </summary>
    Dim writtenToGUIOrDevice As Boolean = False
    Dim savedToFiles As Boolean = False

    Dim L0_voutCommand As Single = 0
    Dim L1_voutCommand As Single = 0

    Dim L0_tonRise As Single = 0
    Dim L1_tonRise As Single = 0

    ''' <summary>
    ''' An array declared with (200) holds 201 entries, indices 0 to 200.
    ''' </summary>
    Dim warningItemChecktoCheckBox(200) As CheckBox 'each warning item is linked to a checkbox(in display) allowing users can select them to be written and fixed
    Dim noErrorItem As Integer = 0
    Dim noWarningItem As Integer = 0
    Dim ErrorItemCheckList(200) As stCheckerList
    Dim WarningItemCheckList(200) As stCheckerList

    'specifies the message in the popped-up tooltip of saving design button
    Dim tooltipSaveDesignButton As InformationToolTip = New InformationToolTip("")

    'specifies the message in the popped-up tooltip of writing to device button
    Dim tooltipWriteToGUIButton As InformationToolTip = New InformationToolTip("")

#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

#Region "Procedures/Functions used by Saddleback Design Wizard"

    ''' <summary>
    ''' Turns a register of the design buffer into display text for the config checker. The exponent
    ''' comes from the VOUT_MODE of the loop whose address range holds the register; an address in
    ''' neither range uses loop 1's VOUT_MODE. A name not listed below returns Nothing.
    ''' </summary>
    Private Function DecodePMBusValue(ByVal currentRegister As stRegisterList) As String

        Dim bufferValue As Integer = GetBufferValue(currentRegister)
        'to be used later in calculations such as VOUT_MAX and VoutCOMMAND values
        Dim VoutmodeVALUE As Integer = 0

        If ((currentRegister.Address >= &H600) And (currentRegister.Address <= &H7FF)) Then ' loop_1 changes
            VoutmodeVALUE = 0
        ElseIf ((currentRegister.Address >= &HA00) And (currentRegister.Address <= &HBFF)) Then ' loop_2 changes            
            VoutmodeVALUE = 1
        End If

        Dim exponentSingle As Single = -8
        If VoutmodeVALUE = 0 Then
            ' Five bits of VOUT_MODE are kept and read signed as the exponent.
            exponentSingle = Bin2Int((Int2Bin(GetBufferValue(SaddlebackRegisterList.Saddleback.L0_CMD_VOUT_MODE), 5)), True)
        Else
            exponentSingle = Bin2Int((Int2Bin(GetBufferValue(SaddlebackRegisterList.Saddleback.L1_CMD_VOUT_MODE), 5)), True)
        End If

        ' Linear11 cases pass PMBusDecode the low byte first and the high byte second, with that
        ' register's command code.
        Select Case currentRegister.Name
            'Linear 11 regular
            Case "VOUT_COMMAND"
                ' The whole register is an unsigned mantissa scaled by 2^exponent. Example:
                ' exponent -8 and 0180 give "1.500 V".
                Return Format((bufferValue * (2 ^ exponentSingle)), "#0.000") & " V"
            Case "VOUT_MAX"
                Return Format((bufferValue * (2 ^ exponentSingle)), "#0.000") & " V"

            Case "VOUT_DROOP"
                ' 5/256 ohm per count, so 51 reads "0.996 Ohm".
                Return Format(bufferValue * 5 / 256, "#0.000 Ohm")

            'Linear 11 decodes voltages and currents. In this case, VOUT_SCALE_LOOP decodes voltage
            Case "VOUT_SCALE_LOOP"
                'Use the pmbusdecode function for these linear11 functions to decode as volts
                'Decode commands are based on the pmbus decode function. Can be found in utilities module
                Return PMBusDecode(&H29, New Byte() {(bufferValue Mod &H100), (bufferValue \ &H100)})           'This is being used/assigned in Config Checker

            ' The raw count is shown as kHz with no scaling.
            Case "FREQUENCY_SWITCH"
                'The frequency switch command is a special case, because it are the only 2 bytes not in pmbus, 
                'but is included in Config Checker
                Return bufferValue.ToString() & " KHz"

            Case "IOUT_OC_FAULT_LIMIT"
                'Use the pmbusdecode function for these linear11 functions to decode as volts
                'Decode commands are based on the pmbus decode function. Can be found in utilities module
                Return PMBusDecode(&H46, New Byte() {(bufferValue Mod &H100), (bufferValue \ &H100)})   'This is being used/assigned in Config Checker

            Case "IOUT_OC_WARN_LIMIT"
                'Use the pmbusdecode function for these linear11 functions to decode as volts
                'Decode commands are based on the pmbus decode function. Can be found in utilities module
                Return PMBusDecode(&H4A, New Byte() {(bufferValue Mod &H100), (bufferValue \ &H100)})   'This is being used/assigned in Config Checker                

            Case "VIN_ON"
                'Use pmbus decode functions based on the linear11 decoding equations
                Return PMBusDecode(&H35, New Byte() {(bufferValue Mod &H100), (bufferValue \ &H100)})           'This is being used/assigned in Config Checker

            Case "VIN_OFF"
                'Use pmbus decode functions based on the linear11 decoding equations
                Return PMBusDecode(&H36, New Byte() {(bufferValue Mod &H100), (bufferValue \ &H100)})           'This is being used/assigned in Config Checker

            Case "VIN_OV_FAULT_LIMIT"
                'Use pmbus decode functions based on the linear11 decoding equations
                Return PMBusDecode(&H55, New Byte() {(bufferValue Mod &H100), (bufferValue \ &H100)})           'This is being used/assigned in Config Checker

            Case "IIN_OC_WARN_LIMIT"
                'Use the pmbusdecode function for these linear11 functions to decode as volts
                'Decode commands are based on the pmbus decode function. Can be found in utilities module
                Return PMBusDecode(&H5B, New Byte() {(bufferValue Mod &H100), (bufferValue \ &H100)})   'This is being used/assigned in Config Checker

            Case "POWER_GOOD_ON"
                'Saddleback is a unipolar supply which means VoutCommand is same as Vnom
                Return Format((bufferValue * (2 ^ exponentSingle)), "#0.000") & " V"

            Case "POWER_GOOD_OFF"
                'Saddleback is a unipolar supply which means VoutCommand is same as Vnom
                Return Format((bufferValue * (2 ^ exponentSingle)), "#0.000") & " V"

            Case "TON_RISE"
                'linear 11 decoding
                'Use pmbus decode functions based on the linear11 decoding equations
                Return PMBusDecode(&H61, New Byte() {(bufferValue Mod &H100), (bufferValue \ &H100)})           'This is being used/assigned in Config Checker

            Case "TON_MAX_FAULT_LIMIT"
                'linear 11 decoding
                'Use pmbus decode functions based on the linear11 decoding equations
                Return PMBusDecode(&H62, New Byte() {(bufferValue Mod &H100), (bufferValue \ &H100)})           'This is being used/assigned in Config Checker

            Case "POUT_OP_WARN_LIMIT"
                'linear 11 decoding
                'Use pmbus decode functions based on the linear11 decoding equations
                Return PMBusDecode(&H6A, New Byte() {(bufferValue Mod &H100), (bufferValue \ &H100)})           'This is being used/assigned in Config Checker

            Case "PIN_OP_WARN_LIMIT"
                'linear 11 decoding
                'Use pmbus decode functions based on the linear11 decoding equations
                Return PMBusDecode(&H6A, New Byte() {(bufferValue Mod &H100), (bufferValue \ &H100)})           'This is being used/assigned in Config Checker

            Case "VOUT_RESET"
                'Saddleback is a unipolar supply which means VoutCommand is same as Vnom
                Return Format((bufferValue * (2 ^ exponentSingle)), "#0.000") & " V"
            Case Else

        End Select

    End Function

    Private Function DecodeDeviceInDesignRegister(ByVal register As stRegisterList) As String

        Dim registerValue As Integer = GetBufferValue(register)

        Return DecodeRegisterValue("Saddleback", register.Name, registerValue, DeviceInDesign.Buffer)

    End Function

    Private Function GetBufferValue(ByVal register As stRegisterList) As Integer

        'get the hex value in the register's address
        'the function is only called when the register is valid, which is why it needs to use hex2bin
        Dim startAddress As Integer = register.Address - register.Address Mod 2
        ' The high byte at the odd address goes first, so the 16-character string runs from bit 15
        ' down and Offset counts from the MSB. Example: Buffer(&H600)="34" and Buffer(&H601)="12"
        ' give 0001001000110100, and Offset 0 with Length 4 gives 1.
        Dim registerValueInBinary As String = Hex2Bin(DeviceInDesign.Buffer(startAddress + 1), -1) & Hex2Bin(DeviceInDesign.Buffer(startAddress), -1)

        'get value in the designated bits
        Dim registerValue As Integer = Bin2Int(registerValueInBinary.Substring(register.Offset, register.Length), False)

        Return registerValue

    End Function

    ''' <summary>
    ''' Writes registerValue into the register's bits and keeps the other bits of the word. A value
    ''' too wide for the field is clamped to all ones, e.g. Length 5 caps at 31.
    ''' </summary>
    Private Sub UpdateBufferValue(ByVal register As stRegisterList, ByVal registerValue As Integer)

        Dim startAddress As Integer = register.Address - register.Address Mod 2
        Dim registerBinaryBufferValue As String = Hex2Bin(DeviceInDesign.Buffer(startAddress + 1), -1) & Hex2Bin(DeviceInDesign.Buffer(startAddress), -1)

        If registerValue > (2 ^ register.Length) - 1 Then
            registerValue = (2 ^ register.Length) - 1
        End If

        registerBinaryBufferValue = registerBinaryBufferValue.Substring(0, register.Offset) & Int2Bin(registerValue, register.Length) & registerBinaryBufferValue.Substring(register.Offset + register.Length)

        ' Characters 8 to 15 are the low byte, stored at the even address, matching the order
        ' GetBufferValue reads.
        DeviceInDesign.Buffer(startAddress) = Bin2Hex(registerBinaryBufferValue.Substring(8, 8))
        DeviceInDesign.Buffer(startAddress + 1) = Bin2Hex(registerBinaryBufferValue.Substring(0, 8))

    End Sub

    ''' <summary>
    ''' The top five bits are a signed exponent and the low eleven an unsigned mantissa, so the
    ''' result is never negative. Example: F00A gives exponent -2 and mantissa 10, which is 2.5.
    ''' </summary>
    Private Function DecodeLinear11Value(ByVal loopIndex As Integer, ByVal pmbusCommand As Integer) As Single

        ' Loop 0 starts at &H600 and loop 1 at &HA00, two bytes per command code, which are the
        ' ranges DecodePMBusValue tests. Example: loop 0 VOUT_COMMAND (&H21) is at 1024 + 512 + 66
        ' = &H642.
        Dim address As Integer = (loopIndex + 1) * 1024 + 512 + (pmbusCommand * 2)

        Dim tempLowVal As Byte = CType("&H" & DeviceInDesign.Buffer(address), Byte)
        Dim tempHighVal As Byte = CType("&H" & DeviceInDesign.Buffer(address + 1), Byte)

        Dim currentBinary As String = Byte2Bin(tempHighVal) & Byte2Bin(tempLowVal)

        Dim binaryMantissa As String = currentBinary.Substring(5)
        Dim binaryExponent As String = currentBinary.Substring(0, 5)
        Dim mantissa As Single = Bin2Int(binaryMantissa, False)
        Dim exponent As Single = Sbin2Sng(binaryExponent)

        Dim numericVal As Single

        ' &H28 carries an extra 5/256 scale, the same one the VOUT_DROOP decode and the &H28
        ' encode use.
        If pmbusCommand = &H28 Then
            numericVal = CSng(mantissa * (2 ^ exponent) * (5 / (2 ^ 8))) '5/2^8
        Else
            numericVal = CSng(mantissa * (2 ^ exponent))
        End If

        Return numericVal

    End Function

    ''' <summary>
    ''' Writes the two bytes at the same address DecodeLinear11Value reads. A command not listed
    ''' below, or an inner case that matches nothing, leaves the bytes at their default 0 and writes
    ''' 0000. CByte rounds a fractional count to the nearest step.
    ''' </summary>
    Private Sub EncodeLinear11Value(ByVal loopIndex As Integer, ByVal pmbusCommand As Integer, Optional ByVal value As Single = 0)

        Dim address As Integer = (loopIndex + 1) * 1024 + 512 + (pmbusCommand * 2)

        Dim tempLowVal As Byte
        Dim tempHighVal As Byte

        Dim newVal As Single

        Select Case pmbusCommand
            Case &H33
                ' Below 1024 the exponent is 0. From 1024 up, the exponent is 1 (the 8 is 00001 in
                ' the top five bits) and the mantissa is value / 2. Example: 2000 gives high 0B
                ' and low E8, so the mantissa is 1000 and 1000 × 2 = 2000.
                If value > 1023 Then
                    'find the two digit precision first
                    tempHighVal = CByte(8 + (value \ 512))
                    tempLowVal = CByte(value \ 2 Mod 256)
                Else
                    'find the two digit precision first
                    tempHighVal = CByte(value \ 256)
                    tempLowVal = CByte(value Mod 256)
                End If

            ' Exponent -1 (11111), 0.5 per count. Example: 5.0 gives mantissa 10, high F8 and low
            ' 0A. A mantissa of 2048 or more pushes the high byte past 255, and the conversion
            ' throws OverflowException.
            Case &H60, &H64
                newVal = value / 0.5
                tempHighVal = CByte(Bin2Byte("11111000") + CByte(newVal \ 256))
                tempLowVal = CByte(newVal Mod 256)

            ' Exponent -2 (11110), 0.25 per count. Example: 2.5 gives high F0 and low 0A.
            Case &H61, &H62, &H65
                newVal = value / 0.25
                tempHighVal = CByte(Bin2Byte("11110000") + CByte(newVal \ 256))
                tempLowVal = CByte(newVal Mod 256)

            ' High byte E8 fixes the exponent at -3 (11101), so low 08 is 1.0 and low 04 is 0.5.
            ' If neither radio button of the loop is checked, the low byte stays 0.
            Case &H29
                'Saddleback is a unipolar supply which means VoutCommand is same as Vnom
                'Need to round this argument according to data sheet/excel list defaults
                Select Case loopIndex
                    Case 0
                        If radLoop1VoutScale1.Checked = True Then
                            tempLowVal = &H8
                        ElseIf radLoop1VoutScale0p5.Checked = True Then
                            tempLowVal = &H4
                        End If
                    Case 1
                        If radLoop2VoutScale1.Checked = True Then
                            tempLowVal = &H8
                        ElseIf radLoop2VoutScale0p5.Checked = True Then
                            tempLowVal = &H4
                        End If
                End Select
                tempHighVal = &HE8

            ' Exponent -2 with Math.Round, which rounds halves to even. Example: 8.6 gives 34.4,
            ' then 34, which is high F0 and low 22 and reads back as 8.5.
            Case &H35, &H36
                Dim exponentSingle As Single = -2
                newVal = Math.Round(value / (2 ^ exponentSingle))
                tempLowVal = CByte(newVal Mod 256)
                tempHighVal = CByte(Bin2Byte("11110000") + CByte(newVal \ 256))

            ' Exponent -4 (11100), sixteenths. Example: 14 gives 224, so both bytes are E0.
            Case &H55
                Dim exponentSingle As Single = -4
                newVal = Math.Round(value / (2 ^ exponentSingle))
                tempLowVal = CByte(newVal Mod 256)
                tempHighVal = CByte(Bin2Byte("11100000") + CByte(newVal \ 256))

            Case &H58
                Dim exponentSingle As Single = -4
                newVal = Math.Round(value / (2 ^ exponentSingle))
                tempLowVal = CByte(newVal Mod 256)
                tempHighVal = CByte(Bin2Byte("11100000") + CByte(newVal \ 256))

            ' Exponent +1 (00001), steps of 2. Example: 61 gives 30.5, which rounds to even as 30,
            ' so high 08 and low 1E read back as 60.
            Case &H46
                newVal = Math.Round(value / 2)
                tempLowVal = CByte(newVal Mod 256)
                tempHighVal = CByte(Bin2Byte("00001000") + CByte(newVal \ 256))

            Case &H4A
                newVal = Math.Round(value / 2)
                tempLowVal = CByte(newVal Mod 256)
                tempHighVal = CByte(Bin2Byte("00001000") + CByte(newVal \ 256))

            ' A raw 16-bit integer with no exponent field.
            Case &H4F, &H51
                tempLowVal = CByte(value Mod 256)
                tempHighVal = CByte(value \ 256)

            ' Only 0, 1 and 2 are mapped, to low bytes 00, 80 and C0. Any other value leaves the
            ' low byte 0.
            Case &H50
                'For case of linear11 arrays if the value is 0 then dataH and dataL=0
                'There are sufficient cases in that array which are of one, two and 
                'three values, but just assign the values if they don't match to the above situation
                tempHighVal = 0
                Select Case value
                    Case 0
                        tempLowVal = 0
                    Case 1
                        tempLowVal = 128
                    Case 2
                        tempLowVal = 192
                End Select

            ' No exponent bits are written; the count is in 5/256 steps. Example: 1.0 gives 51.2,
            ' which rounds to 51 and is stored as 0033, reading back as 0.996.
            Case &H28
                newVal = Math.Round(value / (5 / 2 ^ 8))
                tempLowVal = CByte(newVal Mod 256)
                tempHighVal = CByte(newVal \ 256)

            ' Exponent -1. The high byte is the five exponent bits followed by the top three
            ' mantissa bits.
            Case &H5D
                Dim exponentSingle As Single = -1
                newVal = Math.Round(value / (2 ^ exponentSingle))
                tempLowVal = CByte(newVal Mod 256)
                tempHighVal = Bin2Int(Int2Bin(exponentSingle, 5) & Int2Bin((newVal \ 256), 3), False)

            ' Exponent 0, whole units.
            Case &H6A, &H6B
                newVal = value
                tempLowVal = CByte(newVal Mod 256)
                tempHighVal = CByte(Bin2Byte("00000000") + CByte(newVal \ 256))
        End Select

        ' The low byte goes at the even address and the high byte at the next one, the order every
        ' reader here uses.
        DeviceInDesign.Buffer(address + 1) = Hex(tempHighVal).PadLeft(2, "0")
        DeviceInDesign.Buffer(address) = Hex(tempLowVal).PadLeft(2, "0")

    End Sub

    ''' <summary>
    ''' The 16 bits are one unsigned count scaled by 2^-8 (0.5 / 2^7). Example: 0180 is 384, which
    ''' is 1.5.
    ''' </summary>
    Private Function DecodeLinear16Value(ByVal loopIndex As Integer, ByVal pmbusCommand As Integer) As Single

        Dim address As Integer = (loopIndex + 1) * 1024 + 512 + (pmbusCommand * 2)

        Dim tempLowVal As Byte = CType("&H" & DeviceInDesign.Buffer(address), Byte)
        Dim tempHighVal As Byte = CType("&H" & DeviceInDesign.Buffer(address + 1), Byte)

        Dim currentBinary As String = Byte2Bin(tempHighVal)
        currentBinary = currentBinary & Byte2Bin(tempLowVal)

        Dim binaryVal As Single = Bin2Int(currentBinary, False)

        Dim numericVal As Single = CSng(binaryVal * (0.5 / (2 ^ 7)))

        Return numericVal

    End Function

    ''' <summary>
    ''' This is the inverse of DecodeLinear16Value: value × 256 split into bytes. Example: 1.8 gives
    ''' 460.8, stored as 01CD, which reads back as 1.80078. If the scaled count rounds to 65536 or
    ''' more, the high byte passes 255 and the conversion throws OverflowException.
    ''' </summary>
    Private Sub EncodeLinear16Value(ByVal loopIndex As Integer, ByVal pmbusCommand As Integer, ByVal value As Single)

        Dim address As Integer = (loopIndex + 1) * 1024 + 512 + (pmbusCommand * 2)
        Dim tempLowVal As Byte
        Dim tempHighVal As Byte

        Dim exponentSingle As Single = -8
        Dim newVal As Single = value / (2 ^ exponentSingle)
        tempHighVal = CByte(newVal \ 256)
        tempLowVal = CByte(newVal Mod 256)

        DeviceInDesign.Buffer(address + 1) = Hex(tempHighVal).PadLeft(2, "0")
        DeviceInDesign.Buffer(address) = Hex(tempLowVal).PadLeft(2, "0")
    End Sub

    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
        Select Case tabDesignWizard.SelectedIndex
            Case TabIndex_GetStart
                'since if-statement for end of design wizard are identical, so they are all combined together [under the one in TabIndex_DeviceSummary case]
            Case TabIndex_DesignInput
                ' Register values are recomputed each time this page is left, before the report is
                ' generated from them.
                CalculateRegisterValues()
                GenerateConfigCheckerReport()
            Case TabIndex_ConfigChecker
                ' Correction runs before the summary list is built.
                RunConfigCorrection()
                GenerateDesignSummaryList()

                'for showing "Write to Device" which is replacing "Write to GUI" in some situations
                btnWriteToGUI.Visible = True
                ' And does not short-circuit, so Device(SelectedDeviceIndex) is read even when
                ' UsbOk or OnlineMode is False. When the test fails, the button keeps its current
                ' text.
                If UsbOk And Device(SelectedDeviceIndex).i2cOK = 2 And OnlineMode Then
                    btnWriteToGUI.Text = "Write to Device"
                End If
            Case TabIndex_DeviceSummary
                'dummy value that will not be equal to 0 (success) or -1 (fail). So if neither of two values come out after SaveSettings and SaveFiles, something goes wrong
                Dim errorCode As Integer = -2
                ' The sum is 0 only when SaveSettings and SaveFiles both return 0 under the 0/-1
                ' convention. The -2 is overwritten before it is read.
                errorCode = SaveSettings() 'save the design to the editing memory first
                errorCode += SaveFiles() 'save the design from the editing memory to the Design File and PCD File
                If errorCode = 0 Then
                    picSaveToFiles.BackgroundImage = My.Resources.Ok
                    ttDesignWizard.SetToolTip(picSaveToFiles, "Successfully saved to files in both formats(.txt and .pcd)!")
                    ' The close check reads this flag to decide whether to warn.
                    savedToFiles = True
                Else
                    picSaveToFiles.BackgroundImage = My.Resources.Close
                    ttDesignWizard.SetToolTip(picSaveToFiles, "Failed to save files!")
                    savedToFiles = False
                End If
        End Select
        tabDesignWizard.SelectedIndex += 1
    End Sub

    Private Sub btnPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrevious.Click

        If (tabDesignWizard.SelectedIndex - 1) = -1 Then Exit Sub 'means the current page is the very first page of wizard;
        'jump back to start page is not sensible (after making big changes to pages)

        If tabDesignWizard.SelectedIndex = TabIndex_DesignInput Then
            Dim backToPreviousPage As MsgBoxResult

            ' The wizard leaves the input page only on Yes.
            backToPreviousPage = MsgBox("Going to previous page will lose all the design inputs on this page. Would you like to continue?" _
                                      & vbNewLine _
                                      & "Click on Yes to go back to previous step and design inputs will be lost." _
                                      & vbNewLine _
                                      & "Click on No to stay on this page and keep the design inputs.", MsgBoxStyle.YesNo)

            'if Yes then go back to previous page and clear the current page's design inputs 
            If backToPreviousPage = MsgBoxResult.Yes Then
                'go back to previous page and clear the current page's design inputs 
                tabDesignWizard.SelectedIndex -= 1
            Else 'else: No, then stay in current page            
            End If
        Else
            If tabDesignWizard.SelectedIndex = TabIndex_DeviceSummary Then 'if go back from DeviceSummary page
                ' The checker report is rebuilt before that page is shown again.
                GenerateConfigCheckerReport()

                'for showing "Save Design" button instead of "Next" in Device Summary page
                btnWriteToGUI.Visible = False
            End If
            tabDesignWizard.SelectedIndex -= 1
            ' Restores the label that was changed to "Save Design" on the summary page.
            If tabDesignWizard.SelectedIndex <> TabIndex_DeviceSummary Then
                btnNext.Text = "Next"
            End If
        End If

    End Sub

#End Region


#Region "Handles Event"

    ''' <summary>
    ''' This runs on every page change, so check-all is cleared each time.
    ''' </summary>
    Private Sub tabDesignProgress_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tabDesignWizard.SelectedIndexChanged
        'after going to another page, automatically check the first warning item and set the first to be check as the 1st row 
        'so that the check all button would not be lighten if unselect the first warning item and jump to last page on the wizard
        'to.check the list of warning items need to be fixed
        chkWarningItemCheckAll.Checked = False

        If tabDesignWizard.SelectedIndex <> TabIndex_GetStart Then
            btnPrevious.Visible = True
            btnNext.Visible = True

            'not display "Previous" button at the start page(GetStart page) of Design wizard
            'since function exit_Design_Wizard handles if-statements when trying to have second thought of giving up the Design wizard 
            'so if press "previous" on the start page, it will lose all the inputs and bring-back-of-ingretics steps, which is very curisome

        Else
            btnPrevious.Visible = False
            btnNext.Visible = False
            'not visible the 2 buttons on the main start page, in order to force users to click on left panel's buttons
        End If

        If tabDesignWizard.SelectedIndex = TabIndex_DeviceSummary Then
            ' btnNext_MouseEnter matches this exact text to show the save tooltip.
            btnNext.Text = "Save Design"
        End If

    End Sub

    ''' <summary>
    ''' CheckSaveOrWriteBeforeCloseForm assigns action on every path before FormClosing reads it, so
    ''' this starting value is never used.
    ''' </summary>
    Dim action As Integer = DoNotCloseFormAction
    Dim CloseFormAction As Integer = 0
    Dim DoNotCloseFormAction As Integer = 1

    Private Sub SaddlebackDesignWizard_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        CheckSaveOrWriteBeforeCloseForm()

        'if the last action leads to "closeForm", then close form & not allow the user to have the third thought/decision
        If action = CloseFormAction Then
            tmrQuitButtonVisibility.Enabled = False 'Stop the timer
        Else 'if the last action leads to "doNotCloseForm", then ask again if the user wants to close form
            tmrQuitButtonVisibility.Enabled = True 'Starting timer for button
            ' Cancel keeps the form open. The form closes only when action was set to close.
            e.Cancel = True 'asking the user if real want to close the form
        End If

    End Sub

    Private Sub CheckSaveOrWriteBeforeCloseForm()

        Dim MessageScript As MsgBoxResult
        If savedToFiles = True And writtenToGUIOrDevice = True Then
            action = CloseFormAction 'if the design is both written to GUI/Device and saved to Files, then can exit without any more asking  
        ElseIf savedToFiles = True And writtenToGUIOrDevice = False Then 'jump to GUI but not write to it, then the design is lost
            'this case is not used for Saddleback since it doesn't need bring design back to register map tool (can't go back again, or useful)
            MessageScript = MsgBox("The design has not been written to GUI or device." & vbNewLine _
                                      & "Exit now will possibly cause data lost." & vbNewLine _
                                      & "Would you like to stay in the design wizard to perform Write to GUI or Write to Device action?" & vbNewLine & vbNewLine _
                                      & "Click on Yes to stay in the design wizard." & vbNewLine _
                                      & "Click on No to leave the design wizard." & vbNewLine _
                                      & "(You can still access your design by loading the design files you just saved.)", MsgBoxStyle.YesNo)
        ElseIf savedToFiles = False And writtenToGUIOrDevice = True Then 'write to GUI or save to files, then exit now will lost the design edits
            MessageScript = MsgBox("The design has not been saved to files." & vbNewLine _
                                      & "Exit now will possibly cause data los.t" & vbNewLine _
                                      & "Would you like to stay in the design wizard to perform Save to Files action?" & vbNewLine & vbNewLine _
                              & "Click on Yes to stay in the design wizard." & vbNewLine _
                              & "Click on No to leave design wizard. " & vbNewLine _
                              & "(You can still save your design later in the GUI from Register Map tool or under Menu bar in the Main window.)", MsgBoxStyle.YesNo)

        Else ' === False --> neither writtenToGUI nor savedToFiles
            'just ask the user if he/her wants to stay in the Design Wizard and then save the design to files or write it to GUI
            MessageScript = MsgBox("The design has neither been saved to files nor written to GUI/device." & vbNewLine _
                                      & "Exit now will cause data lost." & vbNewLine _
                                      & "Would you like to stay in the design wizard?" & vbNewLine & vbNewLine _
                              & "Click on Yes to stay in the design wizard." & vbNewLine _
                              & "Click on No to leave design wizard.", MsgBoxStyle.YesNo)
        End If

        ' In the branch where both flags are True, MessageScript keeps its default 0, which is
        ' neither Yes nor No, so the action set there stands. Yes keeps the form open and No
        ' closes it.
        If MessageScript = MsgBoxResult.Yes Then
            action = DoNotCloseFormAction
        ElseIf MessageScript = MsgBoxResult.No Then
            action = CloseFormAction
        Else
            'the user didn't get the above action to occur
        End If

    End Sub


    'Everything needs to be performed when interface is loading
    Private Sub SaddlebackDesignWindowUC_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' FlatButtons with Fixed sizing and an item size of (0, 1) collapses the tab headers, so
        ' pages change only through code.
        tabDesignWizard.Appearance = TabAppearance.FlatButtons        'hiding tab buttons
        tabDesignWizard.ItemSize = New Size(0, 1)
        tabDesignWizard.SizeMode = TabSizeMode.Fixed

        For Each tp As TabPage In tabDesignWizard.TabPages      'removing tab text
            tp.Text = ""
        Next

        '-------------------creating information tooltip of the save show to users their design
        tooltipSaveDesignButton = New InformationToolTip(btnNext.Text)
        Me.Controls.Add(tooltipSaveDesignButton)
        ' Placed 50 pixels left of the button, with its bottom edge on the button's top.
        tooltipSaveDesignButton.Location = New System.Drawing.Point(btnNext.Location.X - 50, btnNext.Location.Y - tooltipSaveDesignButton.Size.Height)
        tooltipSaveDesignButton.Visible = False

        '-------------------creating information tooltip of the write button telling users their design has been written to GUI
        tooltipWriteToGUIButton = New InformationToolTip(btnWriteToGUI.Text)
        Me.Controls.Add(tooltipWriteToGUIButton)
        tooltipWriteToGUIButton.Location = New System.Drawing.Point(btnWriteToGUI.Location.X - 50, btnWriteToGUI.Location.Y - tooltipWriteToGUIButton.Size.Height)
        tooltipWriteToGUIButton.Visible = False

        'the quit button is suppose to be called via a timer 
        tmrQuitButtonVisibility.Enabled = True

    End Sub

    Private Sub btnNext_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.MouseEnter
        If btnNext.Text = "Save Design" Then
            tooltipSaveDesignButton.Visible = True
            ' A control added to Controls goes to the end of the collection and draws beneath
            ' earlier controls, so it is brought to the front on each show.
            tooltipSaveDesignButton.BringToFront()
        End If
    End Sub

    Private Sub btnNext_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.MouseLeave
        tooltipSaveDesignButton.Visible = False
    End Sub

#End Region

End Class
