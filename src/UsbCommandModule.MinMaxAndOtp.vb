Imports System.Threading
Imports BelbeTia.GlobalVariables
Imports BelbeTia.UsbXpressModule
Imports BelbeTia.UtilityModule

Partial Module UsbCommandModule
    ''' <summary>
    ''' Reads Max / Min ADC and LDO Values for Lucas
    ''' </summary>
    ''' <remarks></remarks>
    Public Function ReadMinMax() As Integer

        '64 bytes of data are transfered so care must be taken not to overflow buffer
        Dim TotalTransfers As Integer = 0 ' 64 byte transfers
        Dim TotalWrites As Integer = 0
        Dim WriteReadError As Integer = 0
        Dim DeviceSent As Integer = 0
        Dim BytesWritten As Integer = 0
        Dim BytesRec As Integer = 0
        Dim Command As Integer = 0
        DeviceSent = SelectedDeviceIndex

        'Add up all the reads
        Select Case Device(DeviceSent).Family
            Case "Lucas", "LucasB"
                TotalTransfers = TotalTransfers + 64
                TotalWrites = TotalWrites + 3
        End Select

        'For Receive
        Dim Data(TotalTransfers - 1) As Byte
        ' Bound TotalWrites + 3 leaves two length bytes, the two header bytes and one slot per
        ' family byte. Lucas adds 3, so Send has 7 elements and Command stops exactly at its end.
        Dim Send(TotalWrites + 3) As Byte
        Send(2) = 25 '19 Hex
        Send(3) = 1
        Command = 4

        'Add up all the writes each command below adds the number of bytes needed for the write
        Dim DelayMultiplier As Integer = 0
        Select Case Device(SelectedDeviceIndex).Family

            Case "Lucas", "LucasB"
                Send(Command) = 7
                Command = Command + 1
                Send(Command) = Device(DeviceSent).ProductID
                Command = Command + 1
                Send(Command) = Device(DeviceSent).i2cAddress * 2 '0x7A for write but 0x7B for read
                Command = Command + 1
                ' The wait before the read-back is CInt(5 + 40 * DelayFactor) ms. That is 45 ms at
                ' DelayFactor 1 and 65 ms at 1.5, but only 5 ms if DelayFactor was never set,
                ' since a Single starts at 0.
                DelayMultiplier = DelayMultiplier + 40
        End Select

        ' The two-byte little-endian length counts the bytes after itself. For Lucas, Command ends
        ' at 7, so Send(0) = 5, Send(1) = 0, and all seven bytes are written.
        Send(0) = (Command - 2) Mod 256
        Send(1) = (Command - 2) \ 256

        'Start Sending Commands
        TotalWrites = Command

        Try

            ' Flushing transmit and receive first keeps bytes from an earlier exchange out of this
            ' 64-byte reply.
            SI_FlushBuffers(hUSBDevice, 64, 64)

            BytesWritten = 0
            ' TotalWrites now equals Command, the count of bytes actually built, so only that part
            ' of Send goes out.
            WriteReadError = SI_Write(hUSBDevice, Send(0), TotalWrites, BytesWritten, 0)

            If (BytesWritten <> TotalWrites) Or (WriteReadError <> 0) Then
                UsbError = -1
            Else
                UsbError = 0
            End If
            'No validation to clear if an error occured since it is old data


            Thread.Sleep(CInt(5 + (DelayMultiplier * DelayFactor)))
            BytesRec = 0
            WriteReadError = SI_Read(hUSBDevice, Data(0), TotalTransfers, BytesRec, 0)
            If (BytesRec <> TotalTransfers) Or (WriteReadError <> 0) Then
                UsbError = -1
            Else
                UsbError = 0
                Command = 0
                Select Case Device(DeviceSent).Family
                    'Parse what was retried via the USB
                    Case "Lucas", "LucasB"

                        For i = 0 To 31
                            ' Each reading is a little-endian 16-bit word. Bytes 0x34 then 0x12
                            ' give 0x34 + 0x12 * 256 = 4660. The 32 words use all 64 received
                            ' bytes.
                            Device(DeviceSent).MinMax(i) = Data(Command + (i * 2)) + (Data(Command + (i * 2) + 1) * 256)
                        Next
                        Command = Command + 64

                End Select

            End If
        Catch e As Exception
            UsbError = -1
        End Try

        Return UsbError
    End Function
    ''' <summary>
    ''' Retrieves a string of OTP values from the Download Buffer
    ''' </summary>
    ''' <param name="deviceIndex"></param>
    ''' <param name="userOTPIndex"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ReadOTPRegister(ByVal deviceIndex As String, ByVal userOTPIndex As Integer) As String()
        ' Families without a case here, such as Lucas, return Nothing rather than an array.
        ' deviceIndex is a String and each CInt converts it again, so non-numeric text throws
        ' InvalidCastException.
        Dim returnvalue() As String = Nothing
        Select Case Device(CInt(deviceIndex)).Family
            Case "SugarloafR0"
                '   300 492 5  1 287  79 4  402 3 180
                'Buffer used FF28 OxDB register to read  so first determine the number of registers prior 
                ReDim returnvalue(311)   '78x4=312
                Dim i As Integer = 0
                Dim arrayStartIndex As Integer = 40
                Dim dataArraySize As Integer = 77
                '******************* Unlock the Trim Register for Writing
                UpdateWordRegisterValue(CInt(deviceIndex), SugarloafR0RegisterList.SugarloafR0.TRIM_TRY_PASSWORD, 42330)
                'Write Data to register we want to read from i.e. all fields
                pmbWriteRegister(SugarloafR0RegisterList.SugarloafR0.TRIM_TRY_PASSWORD.address)
                ' The command is followed by the number of bytes to transfer, then the data, and then the command checksum
                For l = 0 To dataArraySize
                    ' The address is 40 + userOTPIndex * 78 + l, with l from 0 to 77. Block 1
                    ' reads 118 through 195, which is 78 addresses at four entries each, filling
                    ' all 312 slots.
                    UpdateWordRegisterValue(CInt(deviceIndex), SugarloafR0RegisterList.SugarloafR0.PMB_USER_DATA_00, arrayStartIndex + userOTPIndex * (dataArraySize + 1) + l)

                    pmbWriteRegister(SugarloafR0RegisterList.SugarloafR0.PMB_USER_DATA_00.address)

                    ' Each address costs one NVM_COMMAND 3 and a fixed 50 ms wait that ignores
                    ' DelayFactor. 78 addresses take at least 3.9 s, during which the calling
                    ' thread is blocked.
                    UpdateWordRegisterValue(CInt(deviceIndex), SugarloafR0RegisterList.SugarloafR0.NVM_COMMAND, 3)
                    pmbWriteRegister(SugarloafR0RegisterList.SugarloafR0.NVM_COMMAND.address)

                    ' Wait for data bytes to arrive
                    Thread.Sleep(50)
                    ' Read the data bytes
                    pmbReadRegister(SugarloafR0RegisterList.SugarloafR0.FPGA_RW_2.address)
                    pmbReadRegister(SugarloafR0RegisterList.SugarloafR0.FPGA_RW_0.address)

                    For j = 0 To 3
                        ' The four Buffer entries from FPGA_RW_0's address are copied only after
                        ' both reads of this pass. i advances by 4 per address and ends at 312.
                        returnvalue(i) = Device(CInt(deviceIndex)).Buffer(SugarloafR0RegisterList.SugarloafR0.FPGA_RW_0.address + j)
                        i = i + 1
                    Next
                Next

            ' Same sequence, addresses and sizes as SugarloafR0, using the SugarloafR1 register
            ' list.
            Case "SugarloafR1"

                '   300 492 5  1 287  79 4  402 3 180
                'Buffer used FF28 OxDB register to read  so first determine the number of registers prior 
                ReDim returnvalue(311)   '78x4=312
                Dim i As Integer = 0
                Dim arrayStartIndex As Integer = 40
                Dim dataArraySize As Integer = 77
                '******************* Unlock the Trim Register for Writing
                UpdateWordRegisterValue(CInt(deviceIndex), SugarloafR1RegisterList.SugarloafR1.TRIM_TRY_PASSWORD, 42330)
                'Write Data to register we want to read from i.e. all fields
                pmbWriteRegister(SugarloafR1RegisterList.SugarloafR1.TRIM_TRY_PASSWORD.address)
                ' The command is followed by the number of bytes to transfer, then the data, and then the command checksum
                For l = 0 To dataArraySize
                    UpdateWordRegisterValue(CInt(deviceIndex), SugarloafR1RegisterList.SugarloafR1.PMB_USER_DATA_00, arrayStartIndex + userOTPIndex * (dataArraySize + 1) + l)

                    pmbWriteRegister(SugarloafR1RegisterList.SugarloafR1.PMB_USER_DATA_00.address)

                    UpdateWordRegisterValue(CInt(deviceIndex), SugarloafR1RegisterList.SugarloafR1.NVM_COMMAND, 3)
                    pmbWriteRegister(SugarloafR1RegisterList.SugarloafR1.NVM_COMMAND.address)

                    ' Wait for data bytes to arrive
                    Thread.Sleep(50)
                    ' Read the data bytes
                    pmbReadRegister(SugarloafR1RegisterList.SugarloafR1.FPGA_RW_2.address)
                    pmbReadRegister(SugarloafR1RegisterList.SugarloafR1.FPGA_RW_0.address)

                    For j = 0 To 3
                        returnvalue(i) = Device(CInt(deviceIndex)).Buffer(SugarloafR1RegisterList.SugarloafR1.FPGA_RW_0.address + j)
                        i = i + 1
                    Next
                Next

            Case "Brother"
                'Buffer used C6 0xAA register to read  so first determine the number of registers prior 
                ReDim returnvalue(28)   '7x4=28
                Dim i As Integer = 0
                '7x4=28  writing index=30 +userindex*(ArraySize+1)+ArraySize
                Dim arrayStartIndex As Integer = 30
                Dim dataArraySize As Integer = 6
                '******************* Unlock the Trim Register for Writing
                UpdateWordRegisterValue(CInt(deviceIndex), BrotherRegisterList.Brother.TRIM_TRY_PASSWORD, 42330)
                'Write Data to register we want to read from i.e. all fields
                i2cWriteWord(BrotherRegisterList.Brother.TRIM_TRY_PASSWORD.address)
                'Enable NVM
                UpdateWordRegisterValue(CInt(deviceIndex), BrotherRegisterList.Brother.TRIM_LOCK, 0)
                i2cWriteWord(BrotherRegisterList.Brother.TRIM_LOCK.address)
                ' The command is followed by the number of bytes to transfer, then the data, and then the command checksum
                For l = 0 To dataArraySize
                    ' The stride here is dataArraySize + 1 = 7. Block 2 reads addresses 44 through
                    ' 50, and each block takes 7 addresses.
                    UpdateWordRegisterValue(CInt(deviceIndex), BrotherRegisterList.Brother.GPR_RW_0, arrayStartIndex + (userOTPIndex * (dataArraySize + 1) + l))

                    i2cWriteWord(BrotherRegisterList.Brother.GPR_RW_0.address)

                    UpdateWordRegisterValue(CInt(deviceIndex), BrotherRegisterList.Brother.NVM_COMMAND, 3)
                    i2cWriteWord(BrotherRegisterList.Brother.NVM_COMMAND.address)

                    ' Wait for data bytes to arrive
                    Thread.Sleep(50)
                    ' Read the data bytes

                    i2cReadWord(BrotherRegisterList.Brother.FPGA_RW_3.address)
                    i2cReadWord(BrotherRegisterList.Brother.FPGA_RW_2.address)

                    For j = 0 To 3
                        ' The copy starts at FPGA_RW_2's address, after both FPGA_RW_3 and
                        ' FPGA_RW_2 have been read in this pass.
                        returnvalue(i) = Device(CInt(deviceIndex)).Buffer(BrotherRegisterList.Brother.FPGA_RW_2.address + j)
                        i = i + 1

                    Next

                Next

            Case "Saddleback"
                '   300 492 5  1 287  79 4  402 3 180
                'Buffer used FF28 OxDB register to read  so first determine the number of registers prior 
                ReDim returnvalue(311)   '78x4=312
                ' The loop below fills 69 x 4 = 276 entries of the 312, so indices 276 through 311
                ' stay Nothing.
                Dim i As Integer = 0
                Dim arrayStartIndex As Integer = 37
                Dim dataArraySize As Integer = 68
                '******************* Unlock the Trim Register for Writing
                UpdateWordRegisterValue(CInt(deviceIndex), SaddlebackRegisterList.Saddleback.TRIM_TRY_PASSWORD, 0)
                'Write Data to register we want to read from i.e. all fields
                pmbWriteRegister(SaddlebackRegisterList.Saddleback.TRIM_TRY_PASSWORD.address)
                ' The command is followed by the number of bytes to transfer, then the data, and then the command checksum
                For l = 0 To dataArraySize
                    ' On this family FPGA_RW_5 carries the address, 37 + userOTPIndex * 69 + l.
                    ' Block 1 reads 106 through 174.
                    UpdateWordRegisterValue(CInt(deviceIndex), SaddlebackRegisterList.Saddleback.FPGA_RW_5, arrayStartIndex + userOTPIndex * (dataArraySize + 1) + l)

                    pmbWriteRegister(SaddlebackRegisterList.Saddleback.FPGA_RW_5.address)

                    UpdateWordRegisterValue(CInt(deviceIndex), SaddlebackRegisterList.Saddleback.NVM_COMMAND, 3)
                    pmbWriteRegister(SaddlebackRegisterList.Saddleback.NVM_COMMAND.address)

                    ' Wait for data bytes to arrive
                    Thread.Sleep(50)
                    ' Read the data bytes
                    pmbReadRegister(SaddlebackRegisterList.Saddleback.FPGA_RW_3.address)
                    pmbReadRegister(SaddlebackRegisterList.Saddleback.FPGA_RW_1.address)

                    For j = 0 To 3
                        returnvalue(i) = Device(CInt(deviceIndex)).Buffer(SaddlebackRegisterList.Saddleback.FPGA_RW_1.address + j)
                        i = i + 1
                    Next
                Next
            ' Same sequence, addresses and sizes as SugarloafR0, using the Rangeley register list.
            Case "Rangeley"
                ReDim returnvalue(311) '78x4=312
                Dim i As Integer = 0
                Dim arrayStartIndex As Integer = 40
                Dim dataArraySize As Integer = 77
                '******************* Unlock the Trim Register for Writing
                UpdateWordRegisterValue(CInt(deviceIndex), RangeleyRegisterList.Rangeley.TRIM_TRY_PASSWORD, 42330)
                'Write Data to register we want to read from i.e. all fields
                pmbWriteRegister(RangeleyRegisterList.Rangeley.TRIM_TRY_PASSWORD.address)
                ' The command is followed by the number of bytes to transfer, then the data, and then the command checksum
                For l = 0 To dataArraySize
                    UpdateWordRegisterValue(CInt(deviceIndex), RangeleyRegisterList.Rangeley.PMB_USER_DATA_00, arrayStartIndex + userOTPIndex * (dataArraySize + 1) + l)

                    pmbWriteRegister(RangeleyRegisterList.Rangeley.PMB_USER_DATA_00.address)

                    UpdateWordRegisterValue(CInt(deviceIndex), RangeleyRegisterList.Rangeley.NVM_COMMAND, 3)
                    pmbWriteRegister(RangeleyRegisterList.Rangeley.NVM_COMMAND.address)

                    ' Wait for data bytes to arrive
                    Thread.Sleep(50)
                    ' Read the data bytes
                    pmbReadRegister(RangeleyRegisterList.Rangeley.FPGA_RW_2.address)
                    pmbReadRegister(RangeleyRegisterList.Rangeley.FPGA_RW_0.address)

                    For j = 0 To 3
                        returnvalue(i) = Device(CInt(deviceIndex)).Buffer(RangeleyRegisterList.Rangeley.FPGA_RW_0.address + j)
                        i = i + 1
                    Next
                Next
        End Select
        Return returnvalue
    End Function

    Public Function ReadTargetCRC8FromOTP(ByVal deviceIndex As Integer, ByVal userOTPIndex As Integer) As String
        ' Families without a case, including Brother and Lucas, return this empty string without
        ' any bus traffic.
        Dim returnvalue As String = ""
        Select Case Device(deviceIndex).Family
            Case "SugarloafR0"
                Dim arrayStartIndex As Integer = 40
                Dim dataArraySize As Integer = 77

                '******************* Unlock the Trim Register for Writing
                UpdateWordRegisterValue(deviceIndex, SugarloafR0RegisterList.SugarloafR0.TRIM_TRY_PASSWORD, 42330)
                'Write Data to register we want to read from i.e. all fields
                pmbWriteRegister(SugarloafR0RegisterList.SugarloafR0.TRIM_TRY_PASSWORD.address)
                'Enable NVM to retrieve OTP
                UpdateWordRegisterValue(deviceIndex, SugarloafR0RegisterList.SugarloafR0.TRIM_LOCK, 0)
                UpdateWordRegisterValue(deviceIndex, SugarloafR0RegisterList.SugarloafR0.DEBUG_LOCK, 0)
                pmbWriteRegister(SugarloafR0RegisterList.SugarloafR0.TRIM_LOCK.address)

                ' The checksum address is 40 + (userOTPIndex + 1) * 77 + userOTPIndex. Block 0
                ' gives 117 and block 1 gives 195.
                UpdateWordRegisterValue(deviceIndex, SugarloafR0RegisterList.SugarloafR0.PMB_USER_DATA_00, arrayStartIndex + (userOTPIndex + 1) * dataArraySize + userOTPIndex)

                pmbWriteRegister(SugarloafR0RegisterList.SugarloafR0.PMB_USER_DATA_00.address)

                UpdateWordRegisterValue(deviceIndex, SugarloafR0RegisterList.SugarloafR0.NVM_COMMAND, 3)
                pmbWriteRegister(SugarloafR0RegisterList.SugarloafR0.NVM_COMMAND.address)

                ' Wait for data bytes to arrive
                Thread.Sleep(50)
                ' Read the data bytes
                pmbReadRegister(SugarloafR0RegisterList.SugarloafR0.FPGA_RW_2.address)
                pmbReadRegister(SugarloafR0RegisterList.SugarloafR0.FPGA_RW_0.address)
                ' The FPGA_RW_2 value forms the leading part and FPGA_RW_0 the trailing part.
                ' PadLeft applies to the binary text before conversion.
                returnvalue = Bin2Hex(Int2Bin(GetWordRegisterValue(deviceIndex, SugarloafR0RegisterList.SugarloafR0.FPGA_RW_2), -1).PadLeft(2, "0"c)) + Bin2Hex(Int2Bin(GetWordRegisterValue(deviceIndex, SugarloafR0RegisterList.SugarloafR0.FPGA_RW_0), -1).PadLeft(2, "0"c))

            Case "SugarloafR1"
                Dim arrayStartIndex As Integer = 40
                Dim dataArraySize As Integer = 77

                '******************* Unlock the Trim Register for Writing
                UpdateWordRegisterValue(deviceIndex, SugarloafR1RegisterList.SugarloafR1.TRIM_TRY_PASSWORD, 42330)
                'Write Data to register we want to read from i.e. all fields
                pmbWriteRegister(SugarloafR1RegisterList.SugarloafR1.TRIM_TRY_PASSWORD.address)
                'Enable NVM to retrieve OTP
                UpdateWordRegisterValue(deviceIndex, SugarloafR1RegisterList.SugarloafR1.TRIM_LOCK, 0)
                UpdateWordRegisterValue(deviceIndex, SugarloafR1RegisterList.SugarloafR1.DEBUG_LOCK, 0)
                pmbWriteRegister(SugarloafR1RegisterList.SugarloafR1.TRIM_LOCK.address)

                UpdateWordRegisterValue(deviceIndex, SugarloafR1RegisterList.SugarloafR1.PMB_USER_DATA_00, arrayStartIndex + (userOTPIndex + 1) * dataArraySize + userOTPIndex)

                pmbWriteRegister(SugarloafR1RegisterList.SugarloafR1.PMB_USER_DATA_00.address)

                UpdateWordRegisterValue(deviceIndex, SugarloafR1RegisterList.SugarloafR1.NVM_COMMAND, 3)
                pmbWriteRegister(SugarloafR1RegisterList.SugarloafR1.NVM_COMMAND.address)

                ' Wait for data bytes to arrive
                Thread.Sleep(50)
                ' Read the data bytes
                pmbReadRegister(SugarloafR1RegisterList.SugarloafR1.FPGA_RW_2.address)
                pmbReadRegister(SugarloafR1RegisterList.SugarloafR1.FPGA_RW_0.address)
                returnvalue = Bin2Hex(Int2Bin(GetWordRegisterValue(deviceIndex, SugarloafR1RegisterList.SugarloafR1.FPGA_RW_2), -1).PadLeft(2, "0"c)) + Bin2Hex(Int2Bin(GetWordRegisterValue(deviceIndex, SugarloafR1RegisterList.SugarloafR1.FPGA_RW_0), -1).PadLeft(2, "0"c))

            Case "Saddleback"
                Dim arrayStartIndex As Integer = 37
                Dim dataArraySize As Integer = 68

                '******************* Unlock the Trim Register for Writing
                UpdateWordRegisterValue(deviceIndex, SaddlebackRegisterList.Saddleback.TRIM_TRY_PASSWORD, 0)
                'Write Data to register we want to read from i.e. all fields
                pmbWriteRegister(SaddlebackRegisterList.Saddleback.TRIM_TRY_PASSWORD.address)
                'Enable NVM to retrieve OTP
                UpdateWordRegisterValue(deviceIndex, SaddlebackRegisterList.Saddleback.IR_TRIM_LOCK, 0)
                UpdateWordRegisterValue(deviceIndex, SaddlebackRegisterList.Saddleback.IR_DEBUG_LOCK, 0)
                pmbWriteRegister(SaddlebackRegisterList.Saddleback.IR_TRIM_LOCK.address)

                ' The checksum address is 37 + (userOTPIndex + 1) * 68 + userOTPIndex. Block 0
                ' gives 105 and block 1 gives 174.
                UpdateWordRegisterValue(deviceIndex, SaddlebackRegisterList.Saddleback.FPGA_RW_5, arrayStartIndex + (userOTPIndex + 1) * dataArraySize + userOTPIndex)

                pmbWriteRegister(SaddlebackRegisterList.Saddleback.FPGA_RW_5.address)

                UpdateWordRegisterValue(deviceIndex, SaddlebackRegisterList.Saddleback.NVM_COMMAND, 3)
                pmbWriteRegister(SaddlebackRegisterList.Saddleback.NVM_COMMAND.address)

                ' Wait for data bytes to arrive
                Thread.Sleep(50)
                ' Read the data bytes
                pmbReadRegister(SaddlebackRegisterList.Saddleback.FPGA_RW_3.address)
                pmbReadRegister(SaddlebackRegisterList.Saddleback.FPGA_RW_1.address)
                ' Here FPGA_RW_3 forms the leading part and FPGA_RW_1 the trailing part.
                returnvalue = Bin2Hex(Int2Bin(GetWordRegisterValue(deviceIndex, SaddlebackRegisterList.Saddleback.FPGA_RW_3), -1).PadLeft(2, "0"c)) + Bin2Hex(Int2Bin(GetWordRegisterValue(deviceIndex, SaddlebackRegisterList.Saddleback.FPGA_RW_1), -1).PadLeft(2, "0"c))


            Case "Rangeley"
                Dim arrayStartIndex As Integer = 40
                Dim dataArraySize As Integer = 77

                '******************* Unlock the Trim Register for Writing
                UpdateWordRegisterValue(deviceIndex, RangeleyRegisterList.Rangeley.TRIM_TRY_PASSWORD, 42330)
                'Write Data to register we want to read from i.e. all fields
                pmbWriteRegister(RangeleyRegisterList.Rangeley.TRIM_TRY_PASSWORD.address)
                'Enable NVM to retrieve OTP
                UpdateWordRegisterValue(deviceIndex, RangeleyRegisterList.Rangeley.TRIM_LOCK, 0)
                UpdateWordRegisterValue(deviceIndex, RangeleyRegisterList.Rangeley.DEBUG_LOCK, 0)
                pmbWriteRegister(RangeleyRegisterList.Rangeley.TRIM_LOCK.address)

                UpdateWordRegisterValue(deviceIndex, RangeleyRegisterList.Rangeley.PMB_USER_DATA_00, arrayStartIndex + (userOTPIndex + 1) * dataArraySize + userOTPIndex)

                pmbWriteRegister(RangeleyRegisterList.Rangeley.PMB_USER_DATA_00.address)

                UpdateWordRegisterValue(deviceIndex, RangeleyRegisterList.Rangeley.NVM_COMMAND, 3)
                pmbWriteRegister(RangeleyRegisterList.Rangeley.NVM_COMMAND.address)

                ' Wait for data bytes to arrive
                Thread.Sleep(50)
                ' Read the data bytes
                pmbReadRegister(RangeleyRegisterList.Rangeley.FPGA_RW_2.address)
                pmbReadRegister(RangeleyRegisterList.Rangeley.FPGA_RW_0.address)
                returnvalue = Bin2Hex(Int2Bin(GetWordRegisterValue(deviceIndex, RangeleyRegisterList.Rangeley.FPGA_RW_2), -1).PadLeft(2, "0"c)) + Bin2Hex(Int2Bin(GetWordRegisterValue(deviceIndex, RangeleyRegisterList.Rangeley.FPGA_RW_0), -1).PadLeft(2, "0"c))

        End Select
        Return returnvalue
    End Function
    ''' <summary>
    ''' This function is used in the LoadFileModule to read all of the registers after the reading file is completed. All the 
    ''' registers are read with their real time values and then written into the file. This has to be done in a manner that allow
    ''' events to occur since loadfilemodule is being executed but the GUI must be interruptable
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ReadingAllPMBusDevices() As Boolean
        ' The flag is set on entry, so clearing it before the call has no effect. The function
        ' only ever returns True.
        ReadingAllPMBusGo = True
        ' Only code inside UsbCommandModule can clear ReadingAllPMBusGo, since it is Private, and
        ' nothing shown here does. Until it is cleared, this loop spins without sleeping and pumps
        ' messages. Any UI handler, including one that calls this function again, runs nested on
        ' this stack.
        While ReadingAllPMBusGo
            Application.DoEvents()
        End While
        Return True
    End Function

End Module
