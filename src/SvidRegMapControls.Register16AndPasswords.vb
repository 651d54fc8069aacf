' Drives SVID register access through the FPGA and runs device password-protection tests from a
' form. Each SVID helper fills rows of the shared FpgaTxFrame table, sends that many rows with
' WriteFpgaFrame, selects a transmit mode, sets the transmission-active register and reads back
' the receive data, pausing 5 ms between steps. The run-test button stores deviceFamily,
' deviceAddress and protType in form state, which setProtection and the password tests later read.
' readPasswords loads the stored user, trim and configuration passwords into fields, and the
' user-password writers send those loaded values back. The test routines combine correct and
' incorrect passwords and collect any text the protection checks return.
#Region "Imports"
Imports System.Threading
#End Region

Partial Public Class SvidRegMapControls
    Inherits System.Windows.Forms.Form

#Region "Controls"
#End Region

#Region "Variables"

#End Region

#Region "SVID Read and Write of Registers"

#Region "SvidReadReg16"
    ''' <summary>
    ''' Reads a register with a 16-bit address by queuing five SVID frames in rows 0 to 4. The
    ''' frames are: select 0x0F, address high byte, select 0x0E, address low byte, then a Cmd
    ''' "00111" frame with data 0x0C. The result is the sum of the send, mode, active and receive
    ''' call results. regAddress must have at least four hex characters, because characters 0-1 and
    ''' 2-3 are taken with Substring, and a shorter string throws ArgumentOutOfRangeException.
    ''' </summary>
    Private Function SvidReadReg16(ByVal regAddress As String) As Integer
        Dim Cadd, Cmd, Data, Par As String
        Dim rtnFpgaReg As Integer

        ''SVID READ SVR
        Cadd = Int2Bin(nudSvidAddress.Value, 4)
        Cmd = "00101"
        Data = "00001111"
        ' Parity covers the 17 bits of address, command and data. The packing below needs it to be
        ' a single character so that byte 0 comes out as 8 bits.
        Par = CalcSvidParity(Cadd & Cmd & Data)
        ' The 24-bit frame goes into bytes 2, 1, 0, most significant first: "010" plus the 4-bit
        ' Cadd plus Cmd bit 0; then Cmd bits 1-4 plus the Data high nibble; then the Data low
        ' nibble plus parity plus "011". For example, with Cadd "0011", byte 2 is "01000110" =
        ' 0x46, byte 1 is "0101"+"0000" = 0x50, and byte 0 is "1111"+Par+"011", which gives 0xF3
        ' or 0xFB.
        FpgaTxFrame(0, 2) = Bin2Int("010" & Cadd & Cmd.Substring(0, 1))
        FpgaTxFrame(0, 1) = Bin2Int(Cmd.Substring(1, 4) & Data.Substring(0, 4))
        FpgaTxFrame(0, 0) = Bin2Int(Data.Substring(4, 4) & Par & "011")
        ' The end-of-frame flag is split across bytes 3 to 5 from low to high. Bytes 6 to 8 carry
        ' the FPGA command code, a zero and a 1, and every frame in this file repeats the same
        ' trailer.
        FpgaTxFrame(0, 3) = FpgaToHostControlWord.FPGA_SVID_TX_FLAG_END_OF_FRAME
        FpgaTxFrame(0, 4) = FpgaToHostControlWord.FPGA_SVID_TX_FLAG_END_OF_FRAME >> 8
        FpgaTxFrame(0, 5) = FpgaToHostControlWord.FPGA_SVID_TX_FLAG_END_OF_FRAME >> 16
        FpgaTxFrame(0, 8) = 1
        FpgaTxFrame(0, 7) = &H0
        FpgaTxFrame(0, 6) = FpgaCommands.FPGA_SEND_SVID_BIT_STREAM 'FPGA_SEND_SVID_BIT_STREAM

        ''SVID MODE RLAR/RPBR/RUBR
        Cmd = "00110"
        ' Data must be exactly eight binary characters, because Substring(0,4) and Substring(4,4)
        ' split it into the two nibble slots. The first two hex characters of the address make the
        ' high byte.
        Data = Hex2Bin(regAddress.Substring(0, 2).ToUpper)
        Par = CalcSvidParity(Cadd & Cmd & Data)
        FpgaTxFrame(1, 2) = Bin2Int("010" & Cadd & Cmd.Substring(0, 1))
        FpgaTxFrame(1, 1) = Bin2Int(Cmd.Substring(1, 4) & Data.Substring(0, 4))
        FpgaTxFrame(1, 0) = Bin2Int(Data.Substring(4, 4) & Par & "011")
        FpgaTxFrame(1, 3) = FpgaToHostControlWord.FPGA_SVID_TX_FLAG_END_OF_FRAME
        FpgaTxFrame(1, 4) = FpgaToHostControlWord.FPGA_SVID_TX_FLAG_END_OF_FRAME >> 8
        FpgaTxFrame(1, 5) = FpgaToHostControlWord.FPGA_SVID_TX_FLAG_END_OF_FRAME >> 16
        FpgaTxFrame(1, 8) = 1
        FpgaTxFrame(1, 7) = &H0
        FpgaTxFrame(1, 6) = FpgaCommands.FPGA_SEND_SVID_BIT_STREAM

        ''SVID READ SVR
        Cmd = "00101"
        Data = "00001110"
        Par = CalcSvidParity(Cadd & Cmd & Data)
        FpgaTxFrame(2, 2) = Bin2Int("010" & Cadd & Cmd.Substring(0, 1))
        FpgaTxFrame(2, 1) = Bin2Int(Cmd.Substring(1, 4) & Data.Substring(0, 4))
        FpgaTxFrame(2, 0) = Bin2Int(Data.Substring(4, 4) & Par & "011")
        FpgaTxFrame(2, 3) = FpgaToHostControlWord.FPGA_SVID_TX_FLAG_END_OF_FRAME
        FpgaTxFrame(2, 4) = FpgaToHostControlWord.FPGA_SVID_TX_FLAG_END_OF_FRAME >> 8
        FpgaTxFrame(2, 5) = FpgaToHostControlWord.FPGA_SVID_TX_FLAG_END_OF_FRAME >> 16
        FpgaTxFrame(2, 8) = 1
        FpgaTxFrame(2, 7) = &H0
        FpgaTxFrame(2, 6) = FpgaCommands.FPGA_SEND_SVID_BIT_STREAM

        ''SVID MODE RLAR/RPBR/RUBR
        Cmd = "00110"
        ' The second address frame carries the low byte from characters 2 and 3. It is preceded by
        ' the 0x0E selector, just as the high byte follows 0x0F.
        Data = Hex2Bin(regAddress.Substring(2, 2).ToUpper)
        Par = CalcSvidParity(Cadd & Cmd & Data)
        FpgaTxFrame(3, 2) = Bin2Int("010" & Cadd & Cmd.Substring(0, 1))
        FpgaTxFrame(3, 1) = Bin2Int(Cmd.Substring(1, 4) & Data.Substring(0, 4))
        FpgaTxFrame(3, 0) = Bin2Int(Data.Substring(4, 4) & Par & "011")
        FpgaTxFrame(3, 3) = FpgaToHostControlWord.FPGA_SVID_TX_FLAG_END_OF_FRAME
        FpgaTxFrame(3, 4) = FpgaToHostControlWord.FPGA_SVID_TX_FLAG_END_OF_FRAME >> 8
        FpgaTxFrame(3, 5) = FpgaToHostControlWord.FPGA_SVID_TX_FLAG_END_OF_FRAME >> 16
        FpgaTxFrame(3, 8) = 1
        FpgaTxFrame(3, 7) = &H0
        FpgaTxFrame(3, 6) = FpgaCommands.FPGA_SEND_SVID_BIT_STREAM

        ''SVID DATA FDR
        Cmd = "00111"
        Data = "00001100"
        Par = CalcSvidParity(Cadd & Cmd & Data)
        FpgaTxFrame(4, 2) = Bin2Int("010" & Cadd & Cmd.Substring(0, 1))
        FpgaTxFrame(4, 1) = Bin2Int(Cmd.Substring(1, 4) & Data.Substring(0, 4))
        FpgaTxFrame(4, 0) = Bin2Int(Data.Substring(4, 4) & Par & "011")
        FpgaTxFrame(4, 3) = FpgaToHostControlWord.FPGA_SVID_TX_FLAG_END_OF_FRAME
        FpgaTxFrame(4, 4) = FpgaToHostControlWord.FPGA_SVID_TX_FLAG_END_OF_FRAME >> 8
        FpgaTxFrame(4, 5) = FpgaToHostControlWord.FPGA_SVID_TX_FLAG_END_OF_FRAME >> 16
        FpgaTxFrame(4, 8) = 1
        FpgaTxFrame(4, 7) = &H0
        FpgaTxFrame(4, 6) = FpgaCommands.FPGA_SEND_SVID_BIT_STREAM

        ' The argument equals the number of rows filled above (0 to 4). SvidWriteReg16 passes 6
        ' for its six rows and PinHigh passes 1, so adding or removing a frame means changing this
        ' count.
        rtnFpgaReg = WriteFpgaFrame(5)
        ' Each Thread.Sleep(5) blocks the calling thread, so one register access costs at least 15
        ' ms plus the hardware calls.
        Thread.Sleep(5)
        ' Reads switch to SVID_RX_STATE here, whereas SvidWriteReg16 writes the literal 5 and
        ' PinHigh uses SVID_TX_STATE.
        rtnFpgaReg += WriteFpgaReg(FpgaRegisters.FPGA_REG_SVID_TX_MODE_SELECT, SvidState.SVID_RX_STATE)
        Thread.Sleep(5)
        'clear the TX active
        rtnFpgaReg += WriteFpgaReg(FpgaRegisters.FPGA_REG_TRANSMISSION_ACTIVE, 1)
        Thread.Sleep(5)
        ' The return codes are added together, so a caller sees one total and cannot tell which
        ' step produced a given value.
        rtnFpgaReg += ReadFpgaRxData()

        Return rtnFpgaReg
    End Function
#End Region

#Region "SVIDWriteReg16"
    ''' <summary>
    ''' Writes one byte to a register with a 16-bit address using six frames. The first four match
    ''' SvidReadReg16 (0x0F, high byte, 0x0E, low byte), followed by a 0x0D selector and a frame
    ''' whose data is regData. The result is the sum of the four call results, as in the read.
    ''' </summary>
    Private Function SvidWriteReg16(ByVal regAddress As String, ByVal regData As String) As Integer
        Dim Cadd, Cmd, Data, Par As String
        Dim rtnFpgaReg As Integer

        ''SVID READ SVR
        Cadd = Int2Bin(nudSvidAddress.Value, 4)
        Cmd = "00101"
        Data = "00001111"
        Par = CalcSvidParity(Cadd & Cmd & Data)
        FpgaTxFrame(0, 2) = Bin2Int("010" & Cadd & Cmd.Substring(0, 1))
        FpgaTxFrame(0, 1) = Bin2Int(Cmd.Substring(1, 4) & Data.Substring(0, 4))
        FpgaTxFrame(0, 0) = Bin2Int(Data.Substring(4, 4) & Par & "011")
        FpgaTxFrame(0, 3) = FpgaToHostControlWord.FPGA_SVID_TX_FLAG_END_OF_FRAME
        FpgaTxFrame(0, 4) = FpgaToHostControlWord.FPGA_SVID_TX_FLAG_END_OF_FRAME >> 8
        FpgaTxFrame(0, 5) = FpgaToHostControlWord.FPGA_SVID_TX_FLAG_END_OF_FRAME >> 16
        FpgaTxFrame(0, 8) = 1
        FpgaTxFrame(0, 7) = &H0
        FpgaTxFrame(0, 6) = FpgaCommands.FPGA_SEND_SVID_BIT_STREAM

        ''SVID MODE SWOR/SUBR/SPBR
        Cmd = "00110"
        Data = Hex2Bin(regAddress.Substring(0, 2).ToUpper)
        Par = CalcSvidParity(Cadd & Cmd & Data)
        FpgaTxFrame(1, 2) = Bin2Int("010" & Cadd & Cmd.Substring(0, 1))
        FpgaTxFrame(1, 1) = Bin2Int(Cmd.Substring(1, 4) & Data.Substring(0, 4))
        FpgaTxFrame(1, 0) = Bin2Int(Data.Substring(4, 4) & Par & "011")
        FpgaTxFrame(1, 3) = FpgaToHostControlWord.FPGA_SVID_TX_FLAG_END_OF_FRAME
        FpgaTxFrame(1, 4) = FpgaToHostControlWord.FPGA_SVID_TX_FLAG_END_OF_FRAME >> 8
        FpgaTxFrame(1, 5) = FpgaToHostControlWord.FPGA_SVID_TX_FLAG_END_OF_FRAME >> 16
        FpgaTxFrame(1, 8) = 1
        FpgaTxFrame(1, 7) = &H0
        FpgaTxFrame(1, 6) = FpgaCommands.FPGA_SEND_SVID_BIT_STREAM

        ''SVID READ SVR
        Cmd = "00101"
        Data = "00001110"
        Par = CalcSvidParity(Cadd & Cmd & Data)
        FpgaTxFrame(2, 2) = Bin2Int("010" & Cadd & Cmd.Substring(0, 1))
        FpgaTxFrame(2, 1) = Bin2Int(Cmd.Substring(1, 4) & Data.Substring(0, 4))
        FpgaTxFrame(2, 0) = Bin2Int(Data.Substring(4, 4) & Par & "011")
        FpgaTxFrame(2, 3) = FpgaToHostControlWord.FPGA_SVID_TX_FLAG_END_OF_FRAME
        FpgaTxFrame(2, 4) = FpgaToHostControlWord.FPGA_SVID_TX_FLAG_END_OF_FRAME >> 8
        FpgaTxFrame(2, 5) = FpgaToHostControlWord.FPGA_SVID_TX_FLAG_END_OF_FRAME >> 16
        FpgaTxFrame(2, 8) = 1
        FpgaTxFrame(2, 7) = &H0
        FpgaTxFrame(2, 6) = FpgaCommands.FPGA_SEND_SVID_BIT_STREAM

        ''SVID MODE SWOR/SUBR/SPBR
        Cmd = "00110"
        Data = Hex2Bin(regAddress.Substring(2, 2).ToUpper)
        Par = CalcSvidParity(Cadd & Cmd & Data)
        FpgaTxFrame(3, 2) = Bin2Int("010" & Cadd & Cmd.Substring(0, 1))
        FpgaTxFrame(3, 1) = Bin2Int(Cmd.Substring(1, 4) & Data.Substring(0, 4))
        FpgaTxFrame(3, 0) = Bin2Int(Data.Substring(4, 4) & Par & "011")
        FpgaTxFrame(3, 3) = FpgaToHostControlWord.FPGA_SVID_TX_FLAG_END_OF_FRAME
        FpgaTxFrame(3, 4) = FpgaToHostControlWord.FPGA_SVID_TX_FLAG_END_OF_FRAME >> 8
        FpgaTxFrame(3, 5) = FpgaToHostControlWord.FPGA_SVID_TX_FLAG_END_OF_FRAME >> 16
        FpgaTxFrame(3, 8) = 1
        FpgaTxFrame(3, 7) = &H0
        FpgaTxFrame(3, 6) = FpgaCommands.FPGA_SEND_SVID_BIT_STREAM

        ''SVID READ SVR
        Cmd = "00101"
        ' This is the third selector, 0x0D, which is where the write path differs from the read.
        ' The read ends with a Cmd "00111" frame carrying 0x0C instead.
        Data = "00001101"
        Par = CalcSvidParity(Cadd & Cmd & Data)
        FpgaTxFrame(4, 2) = Bin2Int("010" & Cadd & Cmd.Substring(0, 1))
        FpgaTxFrame(4, 1) = Bin2Int(Cmd.Substring(1, 4) & Data.Substring(0, 4))
        FpgaTxFrame(4, 0) = Bin2Int(Data.Substring(4, 4) & Par & "011")
        FpgaTxFrame(4, 3) = FpgaToHostControlWord.FPGA_SVID_TX_FLAG_END_OF_FRAME
        FpgaTxFrame(4, 4) = FpgaToHostControlWord.FPGA_SVID_TX_FLAG_END_OF_FRAME >> 8
        FpgaTxFrame(4, 5) = FpgaToHostControlWord.FPGA_SVID_TX_FLAG_END_OF_FRAME >> 16
        FpgaTxFrame(4, 8) = 1
        FpgaTxFrame(4, 7) = &H0
        FpgaTxFrame(4, 6) = FpgaCommands.FPGA_SEND_SVID_BIT_STREAM

        ''SVID MODE SWOR/SUBR/SPBR
        Cmd = "00110"
        ' regData is converted whole, so it should be one byte in two hex digits. Only the first
        ' eight binary characters reach the frame, while the parity is computed over all of Data.
        Data = Hex2Bin(regData.ToUpper)
        Par = CalcSvidParity(Cadd & Cmd & Data)
        FpgaTxFrame(5, 2) = Bin2Int("010" & Cadd & Cmd.Substring(0, 1))
        FpgaTxFrame(5, 1) = Bin2Int(Cmd.Substring(1, 4) & Data.Substring(0, 4))
        FpgaTxFrame(5, 0) = Bin2Int(Data.Substring(4, 4) & Par & "011")
        FpgaTxFrame(5, 3) = FpgaToHostControlWord.FPGA_SVID_TX_FLAG_END_OF_FRAME
        FpgaTxFrame(5, 4) = FpgaToHostControlWord.FPGA_SVID_TX_FLAG_END_OF_FRAME >> 8
        FpgaTxFrame(5, 5) = FpgaToHostControlWord.FPGA_SVID_TX_FLAG_END_OF_FRAME >> 16
        FpgaTxFrame(5, 8) = 1
        FpgaTxFrame(5, 7) = &H0
        FpgaTxFrame(5, 6) = FpgaCommands.FPGA_SEND_SVID_BIT_STREAM

        ' Six rows are filled above, so six are sent.
        rtnFpgaReg = WriteFpgaFrame(6)
        Thread.Sleep(5)
        ' The write path uses the literal mode value 5 rather than a named SvidState member.
        rtnFpgaReg += WriteFpgaReg(FpgaRegisters.FPGA_REG_SVID_TX_MODE_SELECT, 5)
        Thread.Sleep(5)
        'clear the TX active
        rtnFpgaReg += WriteFpgaReg(FpgaRegisters.FPGA_REG_TRANSMISSION_ACTIVE, 1)
        Thread.Sleep(5)
        rtnFpgaReg += ReadFpgaRxData()

        Return rtnFpgaReg
    End Function
#End Region

#End Region

#Region "Control Events"

    ''' <summary>
    ''' Disables the button while a test runs, copies the form inputs into the shared state the test
    ''' routines read, and re-enables the button in Finally even if runTest throws.
    ''' </summary>
    Private Sub btnRunTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRunTest.Click
        btnRunTest.Enabled = False
        Try

        'Device Family
        deviceFamily = cboDeviceFamily.Text
        'Device Address
        Dim address As String = "&H" & txtDeviceAddress.Text
        ' VB's string-to-Integer conversion accepts the "&H" prefix, so the text box is read as
        ' hex: "4A" becomes "&H4A", which is 74. Empty or non-hex text throws
        ' InvalidCastException. That is the only exception type caught, and its message is shown
        ' in a box.
        deviceAddress = CType(address, Integer)
        'Protection Type
        protType = cboProtectionType.SelectedIndex

        ' protType is the combo index. setProtection sets both write and read fields for 0, only
        ' the write fields for 1 and only the read fields for 2. pwOnlyTestNoAddrProtPin runs
        ' write checks for 1 and read checks for 2, and an index of -1 from an empty selection
        ' matches none of those branches.
        runTest()
        Catch ex As InvalidCastException
            System.Windows.Forms.MessageBox.Show(ex.Message)
        Finally
            btnRunTest.Enabled = True
        End Try
    End Sub
#End Region

#Region "Run Test Functions"

    Private Sub runTest()

    End Sub

#Region "General Device Protection Functions"


    ''' <summary>
    ''' Loads the stored user, trim and configuration passwords, LSB then MSB, into fields.
    ''' goodUserPassword, wrongUserPassword and i2cGoodUserPassword later write these values, so
    ''' this must run before them.
    ''' </summary>
    Private Sub readPasswords()
        userPwLSB = performSVIDRead(storedPwLSBReg)
        userPwMSB = performSVIDRead(storedPwMSBReg)
        trimPwLSB = performSVIDRead(storedTrimPwLSBReg)
        trimPwMSB = performSVIDRead(storedTrimPwMSBReg)
        cnfgPwLSB = performSVIDRead(storedCnfgPwLSBRegister)
        cnfgPwMSB = performSVIDRead(storedCnfgPwMSBRegister)
    End Sub

    ''' <summary>
    ''' Builds the list of register indexes to test from protSection and passes it to selectMode.
    ''' Case 0 passes an empty list, case 1 the configuration registers, case 2 every register up to
    ''' EndRegister except telemetry ones, and case 3 every register. Any other protSection returns
    ''' "" without calling selectMode.
    ''' </summary>
    Private Function selectProtection() As String

        'find which protection pin is being tested
        Dim protRegs As New List(Of Integer)
        Dim rtn As String = ""
        Select Case protSection
            Case 0
                rtn = selectMode(protRegs)
            Case 1
                protRegs = ProtectionRegistersConfiguration
                ' List(Of Integer) is a reference type, so protRegs1 and protRegs point to the
                ' same list, and changes made through either are seen by both.
                protRegs1 = protRegs
                rtn = selectMode(protRegs)
            Case 2
                Dim isTelemetry As Boolean
                ' Builds 0 to EndRegister inclusive, skipping any index found in the telemetry
                ' list. For example, with EndRegister 5 and telemetry registers {2, 4}, the list
                ' becomes {0, 1, 3, 5}.
                For i = 0 To EndRegister
                    isTelemetry = False
                    For Each telemReg In ProtectionRegistersTelemetry
                        ' Exit For leaves only the inner search at the first match, and the outer
                        ' loop continues. The Else branch re-assigns False and does not change the
                        ' outcome.
                        If i = telemReg Then
                            isTelemetry = True
                            Exit For
                        Else
                            isTelemetry = False
                        End If
                    Next
                    If Not isTelemetry Then protRegs.Add(i)
                Next
                rtn = selectMode(protRegs)

            Case 3
                ' This holds EndRegister + 1 entries, from 0 up to and including EndRegister.
                For i = 0 To EndRegister
                    protRegs.Add(i)
                Next
                rtn = selectMode(protRegs)
        End Select
        Return rtn
    End Function

    ''' <summary>
    ''' Rebuilds the 8-bit protection-setting register from the protection-field layout, writes it
    ''' to the device and mirrors the value into the selected device's buffer. Fields not chosen by
    ''' protType, and every position outside a field, become "0".
    ''' </summary>
    Private Sub setProtection()

        Dim deviceFam As String = deviceFamily

        Dim correctReadMode As String
        Dim incorrectReadMode As String
        Dim correctWriteMode As String
        Dim incorrectWriteMode As String

        Dim protSetting As String = ""
        Dim bufferByteLength = 8
        ' The register is read as a hex string and turned into an 8-character binary string, which
        ' sets the width that the loop below fills.
        protSetting = Int2Bin(Hex2Int(performRead(deviceAddress, ProtectionSettingReg)), bufferByteLength)
        Dim newProtSetting As String = ""

        ' newProtSetting is built left to right, with i as the character position. When a field
        ' writes its mode string, i is advanced by Length - 1, and the loop's own step adds the
        ' final 1, so the loop lands just past the field. For example, with a field at offset 2 of
        ' length 3, i goes from 2 to 4 and Next makes it 5. Each mode string must have Length
        ' characters for the total to stay at 8.
        For i = 0 To bufferByteLength - 1
            ' The ElseIf order sets precedence. If two fields share an offset, only the first
            ' listed (write section, read section, write mode, read mode) is written.
            If i = writeProtSection.Offset Then
                If protType = 0 Or protType = 1 Then
                    newProtSetting &= incorrectWriteMode
                    i = i + (writeProtSection.Length - 1)
                Else
                    newProtSetting &= "0"
                End If
            ElseIf i = readProtSection.Offset Then
                If protType = 0 Or protType = 2 Then
                    newProtSetting &= incorrectReadMode
                    i = i + (readProtSection.Length - 1)
                Else
                    newProtSetting &= "0"
                End If
            ElseIf i = writeProtMode.Offset Then
                If protType = 0 Or protType = 1 Then
                    newProtSetting &= correctWriteMode
                    i = i + (writeProtMode.Length - 1)
                Else
                    newProtSetting &= "0"
                End If
            ElseIf i = readProtMode.Offset Then
                If protType = 0 Or protType = 2 Then
                    newProtSetting &= correctReadMode
                    i = i + (readProtMode.Length - 1)
                Else
                    newProtSetting &= "0"
                End If
            Else
                newProtSetting &= "0"
            End If
        Next
        performWrite(deviceAddress, ProtectionSettingReg, Bin2Int(newProtSetting))
        Device(SelectedDeviceIndex).Buffer(ProtectionSettingReg) = Bin2Int(newProtSetting)

    End Sub

    ''' <summary>
    ''' Leaves a user password on the device that differs from the stored one. When testPwLSB is
    ''' False, the correct password is written first and only the MSB is then altered; when it is
    ''' True, both the MSB and the LSB are altered.
    ''' </summary>
    Private Sub wrongUserPassword()
        If Not testPwLSB Then
            i2cGoodUserPassword()
        End If
        ' Each altered byte is the stored value minus 1, or plus 1 when the stored value is 0, so
        ' it never equals the stored value: 0x37 becomes 0x36, and 0x00 becomes 0x01. The buffer
        ' keeps the hex text of the written value.
        If userPwMSB <> 0 Then
            performI2CWrite(deviceAddress, userPwMSBRegister, userPwMSB - 1)
            Device(SelectedDeviceIndex).Buffer(userPwMSBRegister) = Hex(userPwMSB - 1)
        Else
            performI2CWrite(deviceAddress, userPwMSBRegister, userPwMSB + 1)
            Device(SelectedDeviceIndex).Buffer(userPwMSBRegister) = Hex(userPwMSB + 1)
        End If
        ' The LSB goes through performWrite with a hex string, while the MSB above goes through
        ' performI2CWrite with an integer.
        If testPwLSB Then
            If userPwLSB <> 0 Then
                performWrite(deviceAddress, userPwLSBRegister, Hex(userPwLSB - 1))
                Device(SelectedDeviceIndex).Buffer(userPwLSBRegister) = Hex(userPwLSB - 1)
            Else
                performWrite(deviceAddress, userPwLSBRegister, Hex(userPwLSB + 1))
                Device(SelectedDeviceIndex).Buffer(userPwLSBRegister) = Hex(userPwLSB + 1)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Writes the stored user password MSB first, then LSB, and records each value as hex text in
    ''' the device buffer.
    ''' </summary>
    Private Sub goodUserPassword()
        Dim lsb As Integer = userPwLSBRegister
        Dim msb As Integer = userPwMSBRegister
        performI2CWrite(deviceAddress, msb, userPwMSB)
        Device(SelectedDeviceIndex).Buffer(msb) = Hex(userPwMSB)
        performI2CWrite(deviceAddress, lsb, userPwLSB)
        Device(SelectedDeviceIndex).Buffer(lsb) = Hex(userPwLSB)
    End Sub

    ''' <summary>
    ''' Writes the stored user password LSB first, then MSB, then reads both registers back. The
    ''' read results are not kept, and the device buffer is not updated here.
    ''' </summary>
    Private Sub i2cGoodUserPassword()
        performI2CWrite(deviceAddress, userPwLSBRegister, userPwLSB)
        performI2CWrite(deviceAddress, userPwMSBRegister, userPwMSB)
        performRead(deviceAddress, userPwLSBRegister)
        performRead(deviceAddress, userPwMSBRegister)
    End Sub


#End Region

#Region "Pin Functions"

    ''' <summary>
    ''' Sends one fixed SVID frame: address "0000", Cmd "00111", data 0x10 and a fixed parity
    ''' character "0". The bytes come out as "01000000" = 0x40, "0111"+"0001" = 0x71 and
    ''' "0000"+"0"+"011" = 0x03. The send sequence is the same as in the register helpers, except
    ''' that a payload-select write comes before the transmission-active write.
    ''' </summary>
    Private Sub PinHigh()
        Dim cadd As String
        cadd = "0000"
        Dim Cmd = "00111"
        Dim Data = "00010000"
        Dim parity = "0"

        FpgaTxFrame(0, 2) = Bin2Int("010" & cadd & Cmd.Substring(0, 1))
        FpgaTxFrame(0, 1) = Bin2Int(Cmd.Substring(1, 4) & Data.Substring(0, 4))
        FpgaTxFrame(0, 0) = Bin2Int(Data.Substring(4, 4) & parity & "011")
        FpgaTxFrame(0, 3) = FpgaToHostControlWord.FPGA_SVID_TX_FLAG_END_OF_FRAME
        FpgaTxFrame(0, 4) = FpgaToHostControlWord.FPGA_SVID_TX_FLAG_END_OF_FRAME >> 8
        FpgaTxFrame(0, 5) = FpgaToHostControlWord.FPGA_SVID_TX_FLAG_END_OF_FRAME >> 16
        FpgaTxFrame(0, 8) = 1
        FpgaTxFrame(0, 7) = &H0
        FpgaTxFrame(0, 6) = FpgaCommands.FPGA_SEND_SVID_BIT_STREAM

        Dim rtnFpgaReg As Integer
        rtnFpgaReg = WriteFpgaFrame(1)
        Thread.Sleep(5)
        rtnFpgaReg += WriteFpgaReg(FpgaRegisters.FPGA_REG_SVID_TX_MODE_SELECT, SvidState.SVID_TX_STATE)
        Thread.Sleep(5)
        WriteFpgaReg(FpgaRegisters.FPGA_REG_SVID_TX_PAYLOAD_SELECT, 0)
        'set the TX active
        rtnFpgaReg += WriteFpgaReg(FpgaRegisters.FPGA_REG_TRANSMISSION_ACTIVE, 1)
        Thread.Sleep(5)
        rtnFpgaReg += ReadFpgaRxData()
    End Sub

    ''' <summary>
    ''' Sends the four bytes 2, 0, 0x15, 0 through a USB vendor request using the
    ''' VR_UART_EMBED_JTAG_CMD request code, without using the FPGA frame table.
    ''' </summary>
    Private Sub PinLow()
        UsbIOBuffer(0) = 2
        UsbIOBuffer(1) = &H0
        UsbIOBuffer(2) = &H15
        UsbIOBuffer(3) = &H0
        UsbTxRequest(4, 0, UsbRequest.VR_UART_EMBED_JTAG_CMD)
    End Sub
#End Region

#Region "Selecting Mode to Test"
    Private Function selectMode(ByVal protRegs As List(Of Integer)) As String
        Dim rtn As String = ""

        Select Case deviceFamily
            Case Else
        End Select

        Return rtn
    End Function
#End Region

#Region "Password, No Address Protection, Password Config, No Exclusion, User Section"

    ''' <summary>
    ''' Runs five password combinations: all correct, configuration wrong, trim wrong, user wrong,
    ''' and all wrong. After each one it checks the user, trim and configuration register groups.
    ''' Groups whose password is correct must show protection off, and groups whose password is
    ''' wrong must show it on. protType 2 uses the read checks and protType 1 the write checks, and
    ''' any other protType returns "".
    ''' </summary>
    Private Function pwOnlyTestNoAddrProtPin(ByVal protRegs As List(Of Integer)) As String

        Dim rtn = ""
        Dim rtnPerTest = ""
        If protType = 2 Then
            goodUserPassword()
            correctTrimPassword()
            correctCnfgPassword()
            'Check that read protection is off for all registers
            rtnPerTest = checkReadProtOff(userPwProtectedRegisters)
            rtnPerTest &= checkReadProtOff(ProtectionRegistersTrimPw)
            rtnPerTest &= checkReadProtOff(cnfgRegisters)
            ' The heading naming the combination is added only when a check produced text, so a
            ' fully passing combination adds nothing to rtn.
            If Not rtnPerTest = "" Then rtnPerTest = "  Correct User Password, Correct Trim Password, Correct Configuration Password:" & vbCrLf & rtnPerTest
            rtn &= rtnPerTest
            rtnPerTest = ""


            goodUserPassword()
            correctTrimPassword()
            incorrectCnfgPassword()
            'CheckReadProtOn for cnfgRegisters
            rtnPerTest = checkReadProtOff(userPwProtectedRegisters)
            rtnPerTest &= checkReadProtOff(ProtectionRegistersTrimPw)
            ' The "on" checks also receive protRegs, the list chosen in selectProtection, while
            ' the "off" checks get only the group.
            rtnPerTest &= checkReadProtOn(protRegs, cnfgRegisters)
            If Not rtnPerTest = "" Then rtnPerTest = "  Correct User Password, Correct Trim Password, Incorrect Configuration Password:" & vbCrLf & rtnPerTest
            rtn &= rtnPerTest
            rtnPerTest = ""

            goodUserPassword()
            incorrectTrimPassword()
            correctCnfgPassword()
            'CheckReadProtOn for ProtectionRegistersTrimPw
            rtnPerTest = checkReadProtOff(userPwProtectedRegisters)
            rtnPerTest &= checkReadProtOn(protRegs, ProtectionRegistersTrimPw)
            rtnPerTest &= checkReadProtOff(cnfgRegisters)
            If Not rtnPerTest = "" Then rtnPerTest = "  Correct User Password, Incorrect Trim Password, Correct Configuration Password:" & vbCrLf & rtnPerTest
            rtn &= rtnPerTest
            rtnPerTest = ""

            ' The wrong user password depends on testPwLSB inside wrongUserPassword, but the trim
            ' and configuration passwords are written correctly.
            wrongUserPassword()
            correctTrimPassword()
            correctCnfgPassword()
            'CheckReadProtOn for userPwProtectedRegisters
            rtnPerTest = checkReadProtOn(protRegs, userPwProtectedRegisters)
            rtnPerTest &= checkReadProtOff(ProtectionRegistersTrimPw)
            rtnPerTest &= checkReadProtOff(cnfgRegisters)
            If Not rtnPerTest = "" Then rtnPerTest = "  Incorrect User Password, Correct Trim Password, Correct Configuration Password:" & vbCrLf & rtnPerTest
            rtn &= rtnPerTest
            rtnPerTest = ""

            wrongUserPassword()
            incorrectTrimPassword()
            incorrectCnfgPassword()
            'Check that all regs are read only
            rtnPerTest = checkReadProtOn(protRegs, userPwProtectedRegisters)
            rtnPerTest &= checkReadProtOn(protRegs, ProtectionRegistersTrimPw)
            rtnPerTest &= checkReadProtOn(protRegs, cnfgRegisters)
            ' The fifth combination's text is not appended inside the branch. It is appended once
            ' after End If, which also handles the last write-check combination.
            If Not rtnPerTest = "" Then rtnPerTest = "  Incorrect User Password, Incorrect Trim Password, Incorrect Configuration Password:" & vbCrLf & rtnPerTest
        ElseIf protType = 1 Then
            goodUserPassword()
            correctTrimPassword()
            correctCnfgPassword()
            ' The unlocked flags are set after the passwords are written and before the write
            ' checks run, always matching which passwords were just written correctly.
            userUnlocked = True
            trimUnlocked = True
            cnfgUnlocked = True
            'check that all regs have write prot off
            rtnPerTest = AcadiaI2cCheckWriteProtOff(userPwProtectedRegisters)
            rtnPerTest &= AcadiaI2cCheckWriteProtOff(ProtectionRegistersTrimPw)
            rtnPerTest &= AcadiaI2cCheckWriteProtOff(cnfgRegisters)
            If Not rtnPerTest = "" Then rtnPerTest = "  Correct User Password, Correct Trim Password, Correct Configuration Password:" & vbCrLf & rtnPerTest
            rtn &= rtnPerTest
            rtnPerTest = ""

            goodUserPassword()
            correctTrimPassword()
            incorrectCnfgPassword()
            userUnlocked = True
            trimUnlocked = True
            cnfgUnlocked = False
            'CheckWriteProtOn for cnfgRegisters
            rtnPerTest = AcadiaI2cCheckWriteProtOff(userPwProtectedRegisters)
            rtnPerTest &= AcadiaI2cCheckWriteProtOff(ProtectionRegistersTrimPw)
            rtnPerTest &= AcadiaI2cCheckWriteProtOn(protRegs, cnfgRegisters)
            If Not rtnPerTest = "" Then rtnPerTest = "  Correct User Password, Correct Trim Password, Incorrect Configuration Password:" & vbCrLf & rtnPerTest
            rtn &= rtnPerTest
            rtnPerTest = ""

            goodUserPassword()
            incorrectTrimPassword()
            correctCnfgPassword()
            userUnlocked = True
            trimUnlocked = False
            cnfgUnlocked = True
            'CheckWriteProtOn for ProtectionRegistersTrimPw
            rtnPerTest = AcadiaI2cCheckWriteProtOff(userPwProtectedRegisters)
            rtnPerTest &= AcadiaI2cCheckWriteProtOn(protRegs, ProtectionRegistersTrimPw)
            rtnPerTest &= AcadiaI2cCheckWriteProtOff(cnfgRegisters)
            If Not rtnPerTest = "" Then rtnPerTest = "  Correct User Password, Incorrect Trim Password, Correct Configuration Password:" & vbCrLf & rtnPerTest
            rtn &= rtnPerTest
            rtnPerTest = ""

            wrongUserPassword()
            correctTrimPassword()
            correctCnfgPassword()
            userUnlocked = False
            trimUnlocked = True
            cnfgUnlocked = True
            'CheckWriteProtOn for userPwProtectedRegisters
            rtnPerTest = AcadiaI2cCheckWriteProtOn(protRegs, userPwProtectedRegisters)
            rtnPerTest &= AcadiaI2cCheckWriteProtOff(ProtectionRegistersTrimPw)
            rtnPerTest &= AcadiaI2cCheckWriteProtOff(cnfgRegisters)
            If Not rtnPerTest = "" Then rtnPerTest = "  Incorrect User Password, Correct Trim Password, Correct Configuration Password:" & vbCrLf & rtnPerTest
            rtn &= rtnPerTest
            rtnPerTest = ""

            wrongUserPassword()
            incorrectTrimPassword()
            incorrectCnfgPassword()
            userUnlocked = False
            trimUnlocked = False
            cnfgUnlocked = False
            'CheckWriteProtOn for all
            rtnPerTest = AcadiaI2cCheckWriteProtOn(protRegs, userPwProtectedRegisters)
            rtnPerTest &= AcadiaI2cCheckWriteProtOn(protRegs, ProtectionRegistersTrimPw)
            rtnPerTest &= AcadiaI2cCheckWriteProtOn(protRegs, cnfgRegisters)
            If Not rtnPerTest = "" Then rtnPerTest = "  Incorrect User Password, Incorrect Trim Password, Incorrect Configuration Password:" & vbCrLf & rtnPerTest
        End If

        ' This appends the last combination of whichever branch ran. If neither branch ran,
        ' rtnPerTest is still "" and nothing changes.
        rtn &= rtnPerTest
        rtnPerTest = ""

        ' An empty result means no check returned text for any combination.
        Return rtn

    End Function

#End Region

#End Region

End Class
