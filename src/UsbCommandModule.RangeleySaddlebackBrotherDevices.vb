Partial Module UsbCommandModule

    ''' <summary>
    ''' Reads EEPROM blocks of the selected device into its Buffer, one two-digit hex string per
    ''' byte.
    ''' </summary>
    Public Function i2cReadRangeleyDevice() As Integer

        Dim Counter As Integer
        Dim i As Integer
        Dim Blk As Integer
        Dim BlkArray(,) As Integer
        ' Two requests of five blocks each. Row 0 lists blocks 0, 1, 4, 5 and 6, and row 1 lists
        ' blocks 7 to 11. Blocks not listed are never read into Buffer.
        ReDim BlkArray(1, 4)
        'Prog Pin
        BlkArray(0, 0) = 0
        BlkArray(0, 1) = 1
        'Latched Enable Inverter Control 
        BlkArray(0, 2) = 4
        BlkArray(0, 3) = 5
        'Loop Capable Status 
        BlkArray(0, 4) = 6
        'Read Enable Disable Status
        BlkArray(1, 0) = 7
        BlkArray(1, 1) = 8
        'Phase Status Register 1
        BlkArray(1, 2) = 9
        BlkArray(1, 3) = 10
        BlkArray(1, 4) = 11


        If OnlineMode Then

            Blk = 0


            Do

                UsbIOBuffer(0) = 8                                         'i2c command
                UsbIOBuffer(1) = 0                                         '0 to start from Page 0 of eeprom map
                UsbIOBuffer(2) = 12
                ' Shifts the 7-bit I2C address into the address byte with the read/write bit
                ' clear. An address above 127 overflows the Byte.
                UsbIOBuffer(3) = Device(SelectedDeviceIndex).i2cAddress * 2             'slave address
                ' Count of block numbers in bytes 5 to 9. It must match the number of columns in
                ' BlkArray.
                UsbIOBuffer(4) = 5                                         'Read one block from eeprom only 256 values
                UsbIOBuffer(5) = BlkArray(Blk, 0)
                UsbIOBuffer(6) = BlkArray(Blk, 1)
                UsbIOBuffer(7) = BlkArray(Blk, 2)
                UsbIOBuffer(8) = BlkArray(Blk, 3)
                UsbIOBuffer(9) = BlkArray(Blk, 4)

                ' Expects one status byte, then five 256-byte blocks: 4 * 320 + 1 = 1281 = 5 * 256
                ' + 1.
                i = UsbTxRequest(10, 4 * 320 + 1, 400)                       'Call the TxRx function!!!!! AWESOME
                ' A nonzero first reply byte counts as a NACK and ends the read with -2. Blocks
                ' copied in an earlier pass stay in Buffer.
                If UsbIOBuffer(0) > 0 Then
                    UsbError = -2
                    Return UsbError
                End If
                If UsbError = 0 Then

                    For k = 0 To 4                                         'TO handle each i2c 256 bytes value
                        For Counter = 0 To 255                                          'consider each block as a 256 values 
                            ' Reply block k starts at k * 256 + 1 because byte 0 is the status. It
                            ' is stored at block number * 256 in Buffer, so block 9, byte 3 lands
                            ' at 2307.
                            Device(SelectedDeviceIndex).Buffer(BlkArray(Blk, k) * 256 + Counter) = Hex(UsbIOBuffer((k * 256) + Counter + 1)).PadLeft(2, "0"c)
                        Next Counter
                    Next k
                    'Once the eeprom data is loaded will be updating the sub address offset value this is a work around to ensure 
                    'there is a valid sub address offset on read which is used when checking the active status on write 
                    'will be used mainly when loading the registers from eeprom without a device connected
                    Device(SelectedDeviceIndex).I2CAddressOffset = GetWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.LATCHED_PROG)
                    ' This runs after every pass and reads Buffer, not the chip, so the value left
                    ' after the last pass is the one kept.
                    Device(SelectedDeviceIndex).PMBusAddressOffset = GetWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.LATCHED_PROG)
                Else
                    Return UsbError
                End If
                If UsbIOBuffer(0) > 0 Then
                    UsbError = -2
                    Return UsbError
                End If
                Blk = Blk + 1
            Loop While Blk < 2
        Else
            ' Offline, Buffer is left as it is and 0 is returned.
            UsbError = 0
        End If
        Return UsbError
    End Function

    '19 Byte Saddleback R0 
    Public Function i2cWriteSaddlebackDevice() As Integer

        Dim Counter As Integer
        Dim i As Integer
        Dim BlockArray1(2) As Integer
        Dim BlockArray2(3) As Integer
        'Block 1
        'Prog Pin Value
        BlockArray1(0) = 0
        'Fault Mode Control
        BlockArray1(1) = 4
        BlockArray1(2) = 6


        'Block 2
        'Power Good
        BlockArray2(0) = 7
        BlockArray2(1) = 8
        'Loop Capable Status
        BlockArray2(2) = 10
        BlockArray2(3) = 11

        If OnlineMode Then

            UsbIOBuffer(0) = 3                                         'i2c command
            UsbIOBuffer(1) = 3                                         '0 to start from Page 0 of eeprom map
            UsbIOBuffer(2) = 13
            UsbIOBuffer(3) = Device(SelectedDeviceIndex).i2cAddress * 2             'slave address
            UsbIOBuffer(4) = 3                                         'Read one block from eeprom only 256 values
            'Write To the Eeprom Block 1
            For RegArrayCount = 0 To 2
                ' Each block takes 256 request bytes: its block number, then the first 255 entries
                ' of that block, so entry 255 of a block is not sent. 5 header bytes + 3 * 256 =
                ' 773 bytes in all.
                UsbIOBuffer(5 + RegArrayCount * 256) = BlockArray1(RegArrayCount)
                For Counter = 0 To 254
                    ' Buffer entries must hold hex digits, or CByte throws.
                    UsbIOBuffer(5 + 1 + RegArrayCount * 256 + Counter) = CByte("&H" + Device(SelectedDeviceIndex).Buffer(BlockArray1(RegArrayCount) * 256 + Counter))
                Next
            Next RegArrayCount
            ' The timeout grows with DelayFactor: 5 + 300 * DelayFactor, which is 305 at a factor
            ' of 1.
            i = UsbTxRequest(773, 1, 5 + 300 * DelayFactor)                      'Call the TxRx function!!!!! AWESOME
            ' If the first group of blocks fails, the second group is not sent.
            If UsbError Then                                                                         'Error If return value is not zero
                Return UsbError

            ElseIf UsbIOBuffer(0) > 0 Then
                UsbError = -2                                                                             'Error if any NACK received
                Return UsbError
            End If

            UsbIOBuffer(0) = 3                                         'i2c command
            UsbIOBuffer(1) = 4                                         '0 to start from Page 0 of eeprom map
            UsbIOBuffer(2) = 13
            UsbIOBuffer(3) = Device(SelectedDeviceIndex).i2cAddress * 2             'slave address
            UsbIOBuffer(4) = 4                                         'Read one block from eeprom only 256 values
            'Write To the Eeprom Block 2
            For RegArrayCount = 0 To 3
                UsbIOBuffer(5 + RegArrayCount * 256) = BlockArray2(RegArrayCount)
                For Counter = 0 To 254
                    UsbIOBuffer(5 + 1 + RegArrayCount * 256 + Counter) = CByte("&H" + Device(SelectedDeviceIndex).Buffer(BlockArray2(RegArrayCount) * 256 + Counter))
                Next
            Next RegArrayCount
            ' 5 + 4 * 256 = 1029 bytes for the four blocks in BlockArray2.
            i = UsbTxRequest(1029, 1, 5 + 300 * DelayFactor)                      'Call the TxRx function!!!!! AWESOME
            If UsbError Then                                                                         'Error If return value is not zero
                Return UsbError

            ElseIf UsbIOBuffer(0) > 0 Then
                UsbError = -2                                                                             'Error if any NACK received
                Return UsbError
            End If

        Else
            UsbError = 0
        End If


        Return UsbError
    End Function

    Public Function i2cReadSaddlebackDevice() As Integer

        Dim Counter As Integer
        Dim i As Integer
        Dim Blk As Integer
        Dim BlkArray(,) As Integer
        ' Two requests of four blocks each: 0, 1, 4 and 6, then 7, 8, 10 and 11.
        ReDim BlkArray(1, 3)
        'Prog Pin
        BlkArray(0, 0) = 0
        BlkArray(0, 1) = 1
        'Latched Enable Inverter Control 
        BlkArray(0, 2) = 4
        'Loop Capable Status Register 1
        BlkArray(0, 3) = 6
        'power good status register 1
        BlkArray(1, 0) = 7
        BlkArray(1, 1) = 8
        'Loop Capable Status Register 2
        BlkArray(1, 2) = 10
        BlkArray(1, 3) = 11

        If OnlineMode Then

            Blk = 0
            Do

                UsbIOBuffer(0) = 7                                         'i2c command
                UsbIOBuffer(1) = 0                                         '0 to start from Page 0 of eeprom map
                UsbIOBuffer(2) = 12
                UsbIOBuffer(3) = Device(SelectedDeviceIndex).i2cAddress * 2             'slave address
                UsbIOBuffer(4) = 4                                         'Read one block from eeprom only 256 values
                UsbIOBuffer(5) = BlkArray(Blk, 0)
                UsbIOBuffer(6) = BlkArray(Blk, 1)
                UsbIOBuffer(7) = BlkArray(Blk, 2)
                UsbIOBuffer(8) = BlkArray(Blk, 3)
                ' One status byte plus four 256-byte blocks: 4 * 256 + 1 = 1025.
                i = UsbTxRequest(9, 4 * 256 + 1, 400)                       'Call the TxRx function!!!!! AWESOME

                If UsbIOBuffer(0) > 0 Then
                    UsbError = -2
                    Return UsbError
                End If
                If UsbError = 0 Then

                    For k = 0 To 3                                         'TO handle each i2c 256 bytes value
                        For Counter = 0 To 255                                          'consider each block as a 256 values 
                            Device(SelectedDeviceIndex).Buffer(BlkArray(Blk, k) * 256 + Counter) = Hex(UsbIOBuffer((k * 256) + Counter + 1)).PadLeft(2, "0"c)
                        Next Counter
                    Next k
                    'Once the eeprom data is loaded will be updating the sub address offset value this is a work around to ensure 
                    'there is a valid sub address offset on read which is used when checking the active status on write 
                    'will be used mainly when loading the registers from eeprom without a device connected
                    Device(SelectedDeviceIndex).I2CAddressOffset = GetWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.PROG_PIN_VALUE)
                    Device(SelectedDeviceIndex).PMBusAddressOffset = GetWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.PROG_PIN_VALUE)
                Else
                    Return UsbError
                End If
                If UsbIOBuffer(0) > 0 Then
                    UsbError = -2
                    Return UsbError
                End If
                Blk = Blk + 1
            Loop While Blk < 2
        Else
            UsbError = 0
        End If
        Return UsbError
    End Function

    Public Function i2cReadSaddlebackR1Device() As Integer

        Dim Counter As Integer
        Dim i As Integer
        Dim Blk As Integer
        Dim BlkArray(,) As Integer
        ' Same block grouping and reply layout as the Saddleback read.
        ReDim BlkArray(1, 3)
        'Prog Pin
        BlkArray(0, 0) = 0
        BlkArray(0, 1) = 1
        'Latched Enable Inverter Control 
        BlkArray(0, 2) = 4
        'Loop Capable Status 
        BlkArray(0, 3) = 6
        'Power Good Status REGISTER1
        BlkArray(1, 0) = 7
        BlkArray(1, 1) = 8
        ' Loop Status REGISTER2
        BlkArray(1, 2) = 10
        BlkArray(1, 3) = 11

        If OnlineMode Then

            Blk = 0

            Do
                UsbIOBuffer(0) = 7                                         'i2c command
                UsbIOBuffer(1) = 0                                         '0 to start from Page 0 of eeprom map
                UsbIOBuffer(2) = 12
                UsbIOBuffer(3) = Device(SelectedDeviceIndex).i2cAddress * 2             'slave address
                UsbIOBuffer(4) = 4                                         'Read one block from eeprom only 256 values
                UsbIOBuffer(5) = BlkArray(Blk, 0)
                UsbIOBuffer(6) = BlkArray(Blk, 1)
                UsbIOBuffer(7) = BlkArray(Blk, 2)
                UsbIOBuffer(8) = BlkArray(Blk, 3)
                i = UsbTxRequest(9, 4 * 256 + 1, 400)                       'Call the TxRx function!!!!! AWESOME

                If UsbIOBuffer(0) > 0 Then
                    UsbError = -2
                    Return UsbError
                End If
                If UsbError = 0 Then

                    For k = 0 To 3                                         'TO handle each i2c 256 bytes value
                        For Counter = 0 To 255                                          'consider each block as a 256 values 
                            Device(SelectedDeviceIndex).Buffer(BlkArray(Blk, k) * 256 + Counter) = Hex(UsbIOBuffer((k * 256) + Counter + 1)).PadLeft(2, "0"c)
                        Next Counter
                    Next k
                    'Once the eeprom data is loaded will be updating the sub address offset value this is a work around to ensure 
                    'there is a valid sub address offset on read which is used when checking the active status on write 
                    'will be used mainly when loading the registers from eeprom without a device connected
                    Device(SelectedDeviceIndex).I2CAddressOffset = GetWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.PROG_PIN_VALUE)
                    Device(SelectedDeviceIndex).PMBusAddressOffset = GetWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.PROG_PIN_VALUE)
                Else
                    Return UsbError
                End If
                If UsbIOBuffer(0) > 0 Then
                    UsbError = -2
                    Return UsbError
                End If
                Blk = Blk + 1
            Loop While Blk < 2
        Else
            UsbError = 0
        End If
        Return UsbError
    End Function

    Public Function i2cWriteBrotherDevice() As Integer

        Dim Counter As Integer
        Dim ReadLength As Integer
        Dim i As Integer

        i = 0
        If OnlineMode Then
            UsbIOBuffer(0) = 3                                         'i2c command
            UsbIOBuffer(1) = 1                                         '0 to start from 5th Page of eeprom map
            UsbIOBuffer(2) = 13
            UsbIOBuffer(3) = Device(SelectedDeviceIndex).i2cAddress * 2             'slave address
            UsbIOBuffer(4) = 1                                         'Read one block from eeprom only 256 value
            UsbIOBuffer(5) = i
            'Pack the Parsed Data into USB command bytes
            For Counter = 0 To 254
                ' Sends Buffer entries 0 to 254 after the block index in byte 5: 6 + 255 = 261
                ' bytes.
                UsbIOBuffer(6 + Counter) = CByte("&H" + Device(SelectedDeviceIndex).Buffer(Counter))
            Next
            ReadLength = UsbTxRequest(261, 1, 400)                          'Call the TxRx function!!!!! AWESOME
            If UsbError Then                                                                         'Error If return value is not zero
                Return UsbError
            ElseIf UsbIOBuffer(0) > 0 Then
                UsbError = -2                                                                             'Error if any NACK received
                Return UsbError
            End If
            If UsbError Then                                                                         'Error If return value is not zero
                Return UsbError
            ElseIf UsbIOBuffer(0) > 0 Then
                UsbError = -2                                                                             'Error if any NACK received
                Return UsbError
            End If

        Else
            UsbError = 0

        End If

        Return UsbError
    End Function

    Public Function i2cReadBrotherDevice() As Integer

        Dim Counter As Integer
        Dim ReadLength As Integer
        Dim i As Integer

        i = 0
        If OnlineMode Then
            UsbIOBuffer(0) = 4                                         'i2c command
            UsbIOBuffer(1) = 0                                         '0 to start from 5th Page of eeprom map
            UsbIOBuffer(2) = 12
            UsbIOBuffer(3) = Device(SelectedDeviceIndex).i2cAddress * 2             'slave address
            UsbIOBuffer(4) = 1                                         'Read one block from eeprom only 256 value
            UsbIOBuffer(5) = i
            ' One status byte and 256 data bytes. Only block 0 is read.
            ReadLength = UsbTxRequest(6, 256 + 1, 100)                          'Call the TxRx function!!!!! AWESOME
            If UsbIOBuffer(0) > 0 Then
                UsbError = -2
                Return UsbError
            End If
            If UsbError = 0 Then
                For Counter = 0 To 255
                    Device(SelectedDeviceIndex).Buffer(Counter) = Hex(UsbIOBuffer((Counter) + 1)).PadLeft(2, "0"c)
                Next
                'Once the eeprom data is loaded will be updating the sub address offset value this is a work around to ensure 
                'there is a valid sub address offset on read which is used when checking the active status on write 
                'will be used mainly when loading the registers from eeprom without a device connected
                Device(SelectedDeviceIndex).I2CAddressOffset = GetWordRegisterValue(SelectedDeviceIndex, BrotherRegisterList.Brother.ADDR_PIN_VALUE)
            End If
            If UsbIOBuffer(0) > 0 Then
                UsbError = -2
                Return UsbError
            End If
        Else
            UsbError = 0
        End If
        Return UsbError
    End Function


    Public Function PmbReadDevice() As Integer

        Dim ByteIndex As Integer
        Dim Counter As Integer
        ' Sixteen PMBus command codes, one sent per pass.
        Dim PmbAddress() As Byte = {0, 4, 6, 7, 8, 10, 11, 12, 14, 15, 16, 18, 19, 20, 22, 23}

        Dim i As Integer
        For Counter = 0 To 15

            UsbIOBuffer(0) = 14                                                                 'Get the Pmbus command byte from Map File
            UsbIOBuffer(1) = 2                                                      'Get the no of the data byte to transfer
            ' I2CSlaveAddress is the 7-bit address here. pmbReadByte takes an address byte that is
            ' already shifted.
            UsbIOBuffer(2) = I2CSlaveAddress * 2
            UsbIOBuffer(3) = 255                                                     'Get the Register Page No.
            UsbIOBuffer(4) = PmbAddress(Counter)

            i = UsbTxRequest(5, 1, 5)                                       'Send the commands, Receive the data
            If UsbIOBuffer(0) > 0 Then
                UsbError = -2
                Return UsbError
            End If

            UsbIOBuffer(0) = 2
            UsbIOBuffer(1) = I2CSlaveAddress * 2
            i = UsbTxRequest(2, 256 + 1, 30)
            If UsbError = 0 Then

                For ByteIndex = 0 To 255                            'Parse the Data into lower byte buffer
                Next
            End If

            If UsbIOBuffer(0) > 0 Then
                UsbError = -2
                Return UsbError
            End If
        Next Counter

        Return UsbError


    End Function


    Public Function I2cWriteRegisterArray() As Integer
        Dim i As Integer
        Dim iCount As Integer
        Dim NoOfRegisters As Integer
        ' The count goes into a Byte at index 2, so more than 255 entries throws. The request is 3
        ' header bytes plus 2 per register, so 66 registers give 135 bytes.
        NoOfRegisters = RegisterArrayList.Count        'Accepts maximum 66 register addresses
        UsbIOBuffer(0) = 9
        UsbIOBuffer(1) = I2CSlaveAddress * 2           'Slave address updated
        UsbIOBuffer(2) = NoOfRegisters                      'command byte equals to no of registers to be read
        For i = 0 To NoOfRegisters - 1
        Next
        iCount = UsbTxRequest(NoOfRegisters * 2 + 3, 1, 20)        'used only to send i2c command ,so the receive length should be 1

        If UsbIOBuffer(0) > 0 Then
            UsbError = -2
        End If
        Return UsbError
    End Function

    Public Function I2cWriteAllRegister() As Integer
        Dim UsbCount As Integer
        Dim BlockNumCount As Integer
        Dim RegisterCountCount As Integer

        ' Sends 256 registers in five chunks: four of 50 starting at 0, 50, 100 and 150, then one
        ' of 56 starting at 200. Byte 2 holds the start index.
        For BlockNumCount = 0 To 3
            UsbIOBuffer(0) = 3
            UsbIOBuffer(1) = I2CSlaveAddress * 2
            UsbIOBuffer(2) = BlockNumCount * 50
            For RegisterCountCount = 0 To 49
            Next RegisterCountCount
            UsbCount = UsbTxRequest(50 * 1 + 3, 1, 20)
            ' Only UsbError = -1 stops the sequence here. Other nonzero values fall through to the
            ' NACK check.
            If UsbError = -1 Then
                Return UsbError
            ElseIf UsbIOBuffer(0) > 0 Then
                Return (-2)
            End If
            ' 5 ms pause between chunks.
            System.Threading.Thread.Sleep(5)

        Next BlockNumCount
        UsbIOBuffer(0) = 3
        UsbIOBuffer(1) = I2CSlaveAddress * 2
        UsbIOBuffer(2) = 200
        For RegisterCountCount = 0 To 55
        Next RegisterCountCount
        UsbCount = UsbTxRequest(56 + 3, 1, 20)
        ' After the last chunk the result is -1, -2 or 0, and UsbError is not cleared.
        If UsbError = -1 Then
            Return (UsbError)
        ElseIf UsbIOBuffer(0) > 0 Then
            Return (-2)
        Else : Return (0)
        End If

    End Function

    '********************************************************************************************************************************************************************
    Public Function I2cWriteFlag(ByVal flagNo As Byte, ByVal flagValue As Byte) As Integer
        Dim UsbCount As Integer

        UsbIOBuffer(0) = 17                            'i2c Write byte Command
        UsbIOBuffer(1) = flagNo
        UsbIOBuffer(2) = flagValue
        ' No reply data is requested, but byte 0 of UsbIOBuffer is still checked as the status.
        UsbCount = UsbTxRequest(3, 0, 5)
        ' When no NACK is reported, UsbError is returned unchanged.
        If UsbIOBuffer(0) > 0 Then UsbError = -2
        Return UsbError
    End Function


    '********************************************************************************************************************************************************************
    Public Function ReadSelRegisters() As Integer
        Dim Rxlen As Integer

        UsbIOBuffer(0) = 19                            'i2c Write byte Command
        UsbIOBuffer(1) = I2CSlaveAddress * 2
        UsbIOBuffer(2) = SelectRegisterAddress
        UsbIOBuffer(3) = SelectRegisterData
        UsbIOBuffer(4) = SelectRegisterValue
        UsbIOBuffer(5) = SelectRegisterNumber

        ' The two reply bytes stay in UsbIOBuffer for the caller. The function itself reports only
        ' 0 or -2.
        Rxlen = UsbTxRequest(6, 2, 5)
        If UsbIOBuffer(0) > 0 Then
            UsbError = -2
            Return UsbError
        Else : Return (0)
        End If
    End Function
#Region "LoadIJAVFromEEPROM Register"

    'Generic Procedure to update a particular bit value in a register.
    Public Sub UpdateRegisterValue(ByVal register As stRegisterList, ByVal registerValue As Integer)

        Dim BinStr As String                   'String to store the Register bit string  conversion value
        Dim UpdateStr As String                'String to store the cascade of individual bit strings 

        ' Values at or above 2 ^ Length are reduced to 2 ^ Length - 1 before packing.
        If registerValue >= 2 ^ register.Length Then registerValue = 2 ^ register.Length - 1
        ' Offset counts from the left of the bit string of the single byte at register.Address.
        BinStr = Hex2Bin(Device(SelectedDeviceIndex).Buffer(register.Address), -1)

        'Replace the old bit values with new bit value without disturbing the existing values.
        'Else part of the register will be padded with existing values
        UpdateStr = BinStr.Substring(0, register.Offset) + Int2Bin(registerValue, register.Length) + BinStr.Substring((register.Offset + register.Length))

        'Update the Regmap value with updated value 
        Device(SelectedDeviceIndex).Buffer(register.Address) = Bin2Hex(UpdateStr)
    End Sub
    'Gets the value of a particular offset and length conatined in a register
    Public Function GetRegisterValue(ByVal deviceIndex As Integer, ByVal register As stRegisterList) As Integer
        Dim registerValue As Integer
        Dim BinStr As String
        Dim ReqStr As String

        BinStr = Hex2Bin(Device(deviceIndex).Buffer(register.Address), -1)

        ReqStr = BinStr.Substring(register.Offset, register.Length)
        registerValue = Bin2Int(ReqStr, False)
        Return registerValue
    End Function
    Public Function WriteRegister(ByVal deviceIndex As Integer, ByVal register As stRegisterList, ByVal registerValue As Integer) As Integer
        Dim errValue As Integer
        ' The cache changes before the bus write, so Buffer holds the new value even if the write
        ' fails.
        UpdateRegisterValue(register, registerValue)
        errValue = i2cWriteRegister(register.Address)
        Return errValue
    End Function
    'Reads a register upon i2c command and gets the value of any single register 
    Public Function ReadRegister(ByVal deviceIndex As Integer, ByVal register As stRegisterList) As Integer
        Dim registerValue As Integer
        ' These families are read as word registers. All others are read one byte at a time.
        If Device(deviceIndex).Family = "Evsanor" Or Device(deviceIndex).Family = "EvsanorR1" Or Device(deviceIndex).Family = "Saddleback" Or Device(deviceIndex).Family = "SaddlebackR1" Or Device(deviceIndex).Family = "SugarloafR0" Or Device(deviceIndex).Family = "SugarloafR1" Or Device(deviceIndex).Family = "Rangeley" Then
            registerValue = i2cReadWord(register.Address)
        Else
            registerValue = I2cReadRegister(register.Address)
        End If
        Return registerValue
    End Function
    Public Function GetWordRegisterValue(ByVal deviceIndex As Integer, ByVal register As stRegisterList) As Integer

        Dim registerValue As Integer
        Dim BinStr As String
        Dim ReqStr As String
        Dim AddrOdd As Integer
        ' Rounds the address down to even so both bytes of a word register resolve to the same
        ' pair: 6 and 7 both give 6.
        AddrOdd = register.Address - (register.Address Mod 2)
        ' The string starts with the high byte, Buffer(AddrOdd + 1), then the low byte, and Offset
        ' counts from its left end.
        BinStr = Hex2Bin(Device(deviceIndex).Buffer(AddrOdd + 1), -1) + Hex2Bin(Device(deviceIndex).Buffer(AddrOdd), -1)
        ReqStr = BinStr.Substring(register.Offset, register.Length)
        registerValue = Bin2Int(ReqStr, False)
        Return registerValue
    End Function
    Public Function GetLDFWordRegisterValue(ByVal deviceIndex As Integer, ByVal register As stRegisterList) As Integer
        Try
            Dim ReqStr As String
            Dim AddrOdd As Integer
            AddrOdd = register.Address - (register.Address Mod 2)
            Dim LowByteStr As String = Hex2Bin(Device(deviceIndex).Buffer(AddrOdd), -1)
            Dim HighByteStr As String = Hex2Bin(Device(deviceIndex).Buffer(AddrOdd + 1), -1)
            Dim BinStr As String = HighByteStr & LowByteStr
            ReqStr = BinStr.Substring(register.Offset, register.Length)
            ' The first five bits of the field are a signed exponent and the rest a signed
            ' mantissa. The result is mantissa * 2 ^ exponent stored in an Integer, so fractional
            ' results are rounded. Exponent 11110 (-2) with mantissa 100 gives 25.
            Dim ExponentStr As String = ReqStr.Substring(0, 5)
            Dim MantissaStr As String = ReqStr.Substring(5)
            Dim Exponent As Integer = Bin2Int(ExponentStr, True)
            Dim Mantissa As Integer = Bin2Int(MantissaStr, True)
            Dim [Decimal] As Integer = Mantissa * (2 ^ (Exponent))
            Return [Decimal]
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Same decoding as the overload above, applied to a hex map passed in by the caller instead of
    ''' a device buffer.
    ''' </summary>
    Public Function GetWordRegisterValue(ByVal regmap() As String, ByVal register As stRegisterList) As Integer

        Dim registerValue As Integer
        Dim ReqStr As String
        Dim AddrOdd As Integer
        AddrOdd = register.Address - (register.Address Mod 2)
        Dim BinStr As String = Hex2Bin(regmap(AddrOdd + 1), -1) & Hex2Bin(regmap(AddrOdd), -1)
        ReqStr = BinStr.Substring(register.Offset, register.Length)
        registerValue = Bin2Int(ReqStr, False)
        Return registerValue
    End Function

    ''' <summary>
    ''' Changes only Buffer and sends nothing on the bus.
    ''' </summary>
    Public Sub UpdateWordRegisterValue(ByVal index As Integer, ByVal register As stRegisterList, ByVal registerValue As Integer)
        Dim BinStr As String
        Dim UpdateStr As String
        Dim AddrOdd As Integer

        AddrOdd = register.Address - (register.Address Mod 2)
        BinStr = Hex2Bin(Device(index).Buffer(AddrOdd + 1), -1) + Hex2Bin(Device(index).Buffer(AddrOdd), -1)
        ' Values at or above 2 ^ Length are reduced to 2 ^ Length - 1 before packing.
        If registerValue >= 2 ^ register.Length Then registerValue = 2 ^ register.Length - 1
        'Replace the old bit values with new bit value without disturbing the existing values.
        'Else part of the register will be padded with existing values
        UpdateStr = BinStr.Substring(0, register.Offset) + Int2Bin(registerValue, register.Length) + BinStr.Substring((register.Offset + register.Length))
        ' The split assumes UpdateStr is 16 characters, high byte first: characters 8 to 15 go
        ' back to the even entry and 0 to 7 to the odd one.
        Device(index).Buffer(AddrOdd) = Bin2Hex(UpdateStr.Substring(8, 8))
        Device(index).Buffer(AddrOdd + 1) = Bin2Hex(UpdateStr.Substring(0, 8))
    End Sub
    Public Function WriteWordRegister(ByVal deviceIndex As Integer, ByVal register As stRegisterList, ByVal registerValue As Integer) As Integer
        Dim errValue As Integer
        ' The cache changes before the bus write, so Buffer keeps the new value even if the write
        ' fails.
        UpdateWordRegisterValue(deviceIndex, register, registerValue)
        errValue = i2cWriteWord(register.Address)
        Return errValue
    End Function
#End Region

    'Gets the Register Data from the Buffer and returns the Parsed Value
    Public Function GetPmbRegisterValue(ByVal deviceIndex As Integer, ByVal loopIndex As Integer, ByVal registerAddress As Integer, Optional ByVal isVoutRegister As Boolean = False) As Single
        Dim HexValuePair(1) As Byte
        Dim RegisterValue As Single
        Dim BinaryRawString As String
        Dim Exponent As String

        ' PMBus values live in a per-loop area of Buffer: loop n starts at (n + 1) * 1024, command
        ' codes start 512 into that area, and each command takes two entries, low byte first. Loop
        ' 0, command &H21 gives 1024 + 512 + 66 = 1602 and 1603.
        registerAddress = ((loopIndex + 1) * 1024) + (512 + (registerAddress * 2))
        HexValuePair(0) = CByte("&H" + Device(deviceIndex).Buffer(registerAddress))
        HexValuePair(1) = CByte("&H" + Device(deviceIndex).Buffer(registerAddress + 1))

        If isVoutRegister Then
            ' VOUT values use all 16 bits as the mantissa. The exponent is the 5-bit form of the
            ' value decoded for command &H20, read as signed.
            BinaryRawString = Byte2Bin(HexValuePair(1)) + Byte2Bin(HexValuePair(0))
            Exponent = Bin2Int(Int2Bin(GetPmbRegisterValue(deviceIndex, loopIndex, &H20, False), 5), True)
            RegisterValue = Sbin2Sng(BinaryRawString) * (2 ^ Exponent)
        Else
            ' In PMBus Linear11 the top 5 bits of the high byte are a two's-complement exponent
            ' and the other 11 bits a two's-complement mantissa. High &HD3 and low &H20 give
            ' exponent -6 and mantissa 800, so the value is 800 * 2 ^ -6 = 12.5.
            BinaryRawString = Byte2Bin(HexValuePair(1)).Substring(5, 3) + Byte2Bin(HexValuePair(0))
            Exponent = Byte2Bin(HexValuePair(1)).Substring(0, 5)
            RegisterValue = Sbin2Sng(BinaryRawString) * (2 ^ Sbin2Sng(Exponent))
        End If
        Return RegisterValue
    End Function

    Public Sub UpdatePmbRegisterValue(ByVal deviceIndex As Integer, ByVal loopIndex As Integer, ByVal registerAddress As Integer, ByVal lowByte As Byte, highByte As Byte)
        registerAddress = ((loopIndex + 1) * 1024) + (512 + (registerAddress * 2))
        Device(deviceIndex).Buffer(registerAddress) = Hex(lowByte).PadLeft(2, "0"c)
        Device(deviceIndex).Buffer(registerAddress + 1) = Hex(highByte).PadLeft(2, "0"c)
    End Sub

    Public Function pmbReadByte(ByVal slaveAddress As Byte, ByVal command As Byte) As Byte
        Dim returnValue As Byte
        Dim registerAddress As Integer
        Dim UsbCount As Integer
        ' Offline, the byte comes from Buffer. Online, the cached value is ignored and the chip is
        ' read.
        Select Case Device(SelectedDeviceIndex).Family
            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                registerAddress = ((SelectedLoopIndex + 1) * 1024) + (512 + (command * 2))
                returnValue = CByte("&H" + Device(SelectedDeviceIndex).Buffer(registerAddress))
            Case "Manhattan", "ManhattanSVID"
                ' A command missing from the map leaves returnValue at 0.
                If ManhattanAddressDict.ContainsKey(command) Then
                    registerAddress = ManhattanAddressDict(command)
                    returnValue = CByte("&H" + Device(SelectedDeviceIndex).Buffer(registerAddress))
                End If
        End Select
        If OnlineMode Then
            Select Case Device(SelectedDeviceIndex).Family
                Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                    UsbIOBuffer(0) = 11
                    UsbIOBuffer(1) = 0
                    UsbIOBuffer(2) = 9
                    UsbIOBuffer(3) = 0
                    UsbIOBuffer(4) = 2
                    ' slaveAddress is the write form of the address byte, and slaveAddress + 1
                    ' sets the read bit for the read phase.
                    UsbIOBuffer(5) = slaveAddress
                    UsbIOBuffer(6) = 2
                    UsbIOBuffer(7) = 0
                    UsbIOBuffer(8) = SelectedLoopIndex
                    UsbIOBuffer(9) = slaveAddress + 1
                    UsbIOBuffer(10) = 1
                    UsbIOBuffer(11) = command
                    UsbIOBuffer(12) = 1
                    UsbCount = UsbTxRequest(13, 1 * 2, 5)
                Case Else
                    UsbIOBuffer(0) = 5
                    UsbIOBuffer(1) = 0
                    UsbIOBuffer(2) = 5
                    UsbIOBuffer(3) = slaveAddress
                    UsbIOBuffer(4) = 1
                    UsbIOBuffer(5) = 1
                    UsbIOBuffer(6) = command
                    UsbCount = UsbTxRequest(7, 1 * 2, 5)
            End Select
            ' The status byte is saved in NackPosition before it is tested.
            NackPosition = UsbIOBuffer(0)
            If UsbIOBuffer(0) > 0 Then UsbError = -2
            If UsbError = 0 Then
                ' The data byte follows the status byte.
                Return UsbIOBuffer(1)
            Else : Return (0)
            End If
        Else
            ' Offline reads never fail, and they clear UsbError.
            UsbError = 0
            Return returnValue
        End If
    End Function

End Module
