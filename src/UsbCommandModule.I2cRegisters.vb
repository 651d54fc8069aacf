Partial Module UsbCommandModule

    Public Function i2cReadAllRegister() As Integer

        Dim bAddress As Byte
        Dim Index As Integer

        'Define address of first register for reading
        Select Case Device(SelectedDeviceIndex).Family
            Case "Manhattan", "ManhattanSVID"
                bAddress = 0

            Case "Lucas", "LucasB"
                bAddress = 7

            Case Else
                'Not Used
        End Select

        If OnlineMode = True Then

            'setting up read register address command
            UsbIOBuffer(2) = 2
            UsbIOBuffer(3) = bAddress
            UsbIOBuffer(4) = Device(SelectedDeviceIndex).i2cAddress * 2

            Select Case Device(SelectedDeviceIndex).Family

                Case "Manhattan", "ManhattanSVID", "Brother"
                    'Send register address to target device
                    UsbIOBuffer(0) = 3
                    UsbIOBuffer(1) = 0
                    ' The reply holds the status byte and then all 256 registers, 257 bytes in
                    ' all.
                    UsbTxRequest(5, 257, 50)

                Case "Lucas", "LucasB"
                    'Send register address to target device
                    UsbIOBuffer(0) = 3
                    UsbIOBuffer(1) = 0
                    ' The reply holds the status byte, all 256 registers and then 8 phase
                    ' coefficient bytes, 265 bytes in all.
                    UsbTxRequest(5, 265, 50)

                Case Else
                    'Not Used
            End Select

            'Read all registers
            If UsbError = 0 Then

                Select Case Device(SelectedDeviceIndex).Family

                    Case "Lucas", "LucasB"
                        'Copy all registers
                        For Index = 0 To 255
                            ' Each register is cached as two upper-case hex digits, for example 10
                            ' becomes "0A". The write paths parse this text back with "&H".
                            Device(SelectedDeviceIndex).Buffer(Index) = Hex(UsbIOBuffer(1 + Index)).PadLeft(2, "0")
                        Next

                        'Copy phase coefficient data
                        For Index = 0 To 7
                            Device(SelectedDeviceIndex).PhaseCurrent(Index) = UsbIOBuffer(257 + Index)
                        Next

                    Case "Manhattan", "ManhattanSVID"
                        'Copy all registers
                        For Index = 0 To 255
                            Device(SelectedDeviceIndex).Buffer(Index) = Hex(UsbIOBuffer(1 + Index)).PadLeft(2, "0")
                        Next

                    Case Else
                        'Not Used

                End Select

            End If

            'Check for errors
            If UsbIOBuffer(0) >= 1 Then
                UsbError = -2
            End If

        Else
            ' Offline, nothing is sent, the local copy in Buffer is left as it is, and success is
            ' reported.
            UsbError = 0
        End If

        Return UsbError

    End Function

    Public Function i2cWriteRegister(regAddress As Integer) As Integer

        'Write register value to target device
        If OnlineMode = True Then

            'Write sequence with exception set for intellimon to
            'reprogram registers for U-controller VID calculation
            If Device(SelectedDeviceIndex).Family = "Evsanor" Or _
                    Device(SelectedDeviceIndex).Family = "EvsanorR1" Or _
                    Device(SelectedDeviceIndex).Family = "SugarloafR0" Or _
                    Device(SelectedDeviceIndex).Family = "SugarloafR1" Or _
                    Device(SelectedDeviceIndex).Family = "Rangeley" Or Device(SelectedDeviceIndex).Family = "Saddleback" Or Device(SelectedDeviceIndex).Family = "SaddlebackR1" Then 'padding write sequence for intellimon

                Dim bAddr As Byte       'placeholders for register address 
                Dim baseAddr As Integer '256 byte boundary

                ' Register addresses above 255 are paged: the page number is written to register
                ' 0xFF first, and then the offset is accessed. Example: 0x1A3 gives page 1 and
                ' offset 0xA3.
                bAddr = regAddress Mod 256
                baseAddr = regAddress \ 256  '256 Byte boundary

                ' Offset 0xFF is the page register itself, which Stage 1 writes without any page
                ' select, so Stage 1 is skipped when 0xFF is the target.
                If bAddr <> 255 Then
                    '>> Stage 1. Write the base address to the internal pointer
                    UsbIOBuffer(0) = 5
                    UsbIOBuffer(1) = 0
                    UsbIOBuffer(2) = 3
                    UsbIOBuffer(3) = Device(SelectedDeviceIndex).i2cAddress * 2  'Slave Address
                    UsbIOBuffer(4) = 2
                    UsbIOBuffer(5) = &HFF
                    UsbIOBuffer(6) = baseAddr
                    UsbTxRequest(7, 1, 5)

                    ' Stop if the page select failed, since Stage 2 would otherwise reach the
                    ' offset on whichever page was selected before.
                    If UsbIOBuffer(0) >= 1 Then
                        UsbError = -2
                        Return UsbError
                    End If

                    System.Threading.Thread.Sleep(5)
                End If

                '>> Stage 2. Write to the volatile address > second byte's sequence
                UsbIOBuffer(0) = 6
                UsbIOBuffer(1) = 0
                UsbIOBuffer(2) = 3
                UsbIOBuffer(3) = Device(SelectedDeviceIndex).i2cAddress * 2  'Slave Address
                UsbIOBuffer(4) = 3
                UsbIOBuffer(5) = bAddr      '256 byte boundary
                UsbIOBuffer(6) = CByte("&H" & Device(SelectedDeviceIndex).Buffer(regAddress))
                UsbIOBuffer(7) = CByte("&H" & Device(SelectedDeviceIndex).Buffer(regAddress + 1))
                UsbTxRequest(8, 1, 5)

            Else

                'Setup write register address command
                UsbIOBuffer(0) = 5
                UsbIOBuffer(1) = 0
                UsbIOBuffer(2) = 3
                UsbIOBuffer(3) = Device(SelectedDeviceIndex).i2cAddress * 2
                UsbIOBuffer(4) = 2
                ' Unpaged families get no page select, so regAddress must be 0 to 255 to fit this
                ' byte.
                UsbIOBuffer(5) = regAddress
                UsbIOBuffer(6) = CByte("&H" & Device(SelectedDeviceIndex).Buffer(regAddress))

                'Send command to device
                UsbTxRequest(7, 1, 5)

            End If

            'Check for errors
            If UsbIOBuffer(0) >= 1 Then
                UsbError = -2
            End If

        Else
            UsbError = 0
        End If

        Return UsbError

    End Function

    Public Function i2cWriteReg(ByVal slaveAddress As Byte, ByVal regAddress As Byte, ByVal regData As Byte) As Integer


        'Write register value to target device
        If OnlineMode = True Then

            'Setup write register address command
            UsbIOBuffer(0) = 5
            UsbIOBuffer(1) = 0
            UsbIOBuffer(2) = 3
            ' slaveAddress must be 0 to 127. Shifting it left into the 8-bit address form
            ' overflows the Byte for larger values.
            UsbIOBuffer(3) = slaveAddress * 2
            UsbIOBuffer(4) = 2
            UsbIOBuffer(5) = regAddress
            UsbIOBuffer(6) = regData

            'Send command to device
            UsbTxRequest(7, 1, 5)

            'Check for errors
            If UsbIOBuffer(0) >= 1 Then
                UsbError = -2
            End If

        Else
            UsbError = 0
        End If

        Return UsbError

    End Function

    Public Function I2cReadRegister(regAddress As Integer) As Integer

        'Read register value
        If OnlineMode = True Then

            'Write sequence with exception set for intellimon to
            'reprogram registers for U-controller VID calculation
            If Device(SelectedDeviceIndex).Family = "Evsanor" Or _
                    Device(SelectedDeviceIndex).Family = "EvsanorR1" Or _
                    Device(SelectedDeviceIndex).Family = "SugarloafR0" Or _
                    Device(SelectedDeviceIndex).Family = "SugarloafR1" Or _
                    Device(SelectedDeviceIndex).Family = "Rangeley" Then 'padding write sequence for intellimon

                Dim bAddr As Byte       'placeholders for register address 
                Dim baseAddr As Integer '256 byte boundary

                bAddr = regAddress Mod 256
                baseAddr = regAddress \ 256  '256 Byte boundary

                ' Same paging as in i2cWriteRegister: 0xFF needs no page select, and a failed
                ' select stops the read before Stage 2.
                If bAddr <> 255 Then
                    '>> Stage 1. Write the base address to the internal pointer
                    UsbIOBuffer(0) = 5
                    UsbIOBuffer(1) = 0
                    UsbIOBuffer(2) = 3
                    UsbIOBuffer(3) = Device(SelectedDeviceIndex).i2cAddress * 2  'Slave Address
                    UsbIOBuffer(4) = 2
                    UsbIOBuffer(5) = &HFF
                    UsbIOBuffer(6) = baseAddr
                    UsbTxRequest(7, 1, 5)

                    If UsbIOBuffer(0) >= 1 Then
                        UsbError = -2
                        Return UsbError
                    End If

                    System.Threading.Thread.Sleep(5)
                End If

                '>> Stage 2. Read from the volatile address
                UsbIOBuffer(0) = 5
                UsbIOBuffer(1) = 0
                UsbIOBuffer(2) = 5
                UsbIOBuffer(3) = Device(SelectedDeviceIndex).i2cAddress * 2  'Slave Address
                UsbIOBuffer(4) = 1
                UsbIOBuffer(5) = 1
                UsbIOBuffer(6) = bAddr      '256 byte boundary
                UsbTxRequest(7, 2, 5)

            Else

                'Setup read register address command
                UsbIOBuffer(0) = 5
                UsbIOBuffer(1) = 0
                UsbIOBuffer(2) = 5
                UsbIOBuffer(3) = Device(SelectedDeviceIndex).i2cAddress * 2
                UsbIOBuffer(4) = 1
                UsbIOBuffer(5) = 1
                UsbIOBuffer(6) = regAddress

                'Send command to device
                UsbTxRequest(7, 2, 5)

            End If

            'Update register value
            If UsbError = 0 Then
                ' Only UsbError decides what is cached. On a transport error the local copy gets
                ' "FF" rather than keeping its old value.
                Device(SelectedDeviceIndex).Buffer(regAddress) = Hex(UsbIOBuffer(1)).PadLeft(2, "0")
            Else
                Device(SelectedDeviceIndex).Buffer(regAddress) = "FF"
            End If

            'Check for errors
            If UsbIOBuffer(0) >= 1 Then
                UsbError = -2
            End If

        Else
            UsbError = 0

        End If

        Return UsbError

    End Function

    Public Function ReadCnfgRegister(regAddress As Integer) As Integer

        'Read register value
        If OnlineMode = True Then

            'Setup read register address command
            UsbIOBuffer(0) = 5
            UsbIOBuffer(1) = 0
            UsbIOBuffer(2) = 5
            UsbIOBuffer(3) = Device(SelectedDeviceIndex).i2cAddress * 2
            UsbIOBuffer(4) = 1
            UsbIOBuffer(5) = 1
            UsbIOBuffer(6) = regAddress

            'Send command to device
            UsbTxRequest(7, 2, 5)

            'Return register value
            If UsbError = 0 Then
                Return CInt(UsbIOBuffer(1))
            Else
                ' On a transport error 0xFF is returned in place of the register value, not an
                ' error code.
                Return &HFFI
            End If

        Else
            Return CInt("&H" & Device(SelectedDeviceIndex).Buffer(regAddress))

        End If

    End Function

    Public Function I2cReadReg(ByVal slaveAddress As Byte, ByVal regAddress As Byte) As Byte

        'Read register value
        If OnlineMode = True Then

            'Setup read register address command
            UsbIOBuffer(0) = 5
            UsbIOBuffer(1) = 0
            UsbIOBuffer(2) = 5
            UsbIOBuffer(3) = slaveAddress * 2
            UsbIOBuffer(4) = 1
            UsbIOBuffer(5) = 1
            UsbIOBuffer(6) = regAddress

            'Send command to device
            UsbTxRequest(7, 2, 5)

            'Return register value
            If UsbError = 0 Then
                Return UsbIOBuffer(1)
            Else
                ' As in ReadCnfgRegister, a transport error yields 0xFF rather than an error code.
                Return CByte(&HFF)
            End If

        Else
            Return CByte("&H" & Device(SelectedDeviceIndex).Buffer(regAddress))

        End If

    End Function

    Public Function i2cReadWord(regAddress As Integer) As Integer

        'Read two consecutive register values
        Dim bAddr As Byte       'placeholders for register address 
        Dim baseAddr As Integer '256 byte boundary

        ' Words start at even registers: an odd address is rounded down, so 0x13 reads the pair
        ' 0x12 and 0x13.
        If regAddress Mod 2 = 1 Then
            regAddress = regAddress - 1
        End If

        'In case of even address
        bAddr = regAddress Mod 256
        baseAddr = regAddress \ 256  '256 Byte boundary

        If OnlineMode = True Then

            ' After an odd address is rounded down, bAddr is even and can never be 255, so this
            ' page select runs for every family except Brother. For Brother no page byte is sent,
            ' so only the low 8 bits of regAddress reach the device.
            If bAddr <> 255 And Device(SelectedDeviceIndex).Family <> "Brother" Then

                '>> Stage 1. Write the base address to the internal pointer
                UsbIOBuffer(0) = 5
                UsbIOBuffer(1) = 0
                UsbIOBuffer(2) = 3
                UsbIOBuffer(3) = Device(SelectedDeviceIndex).i2cAddress * 2  'Slave Address
                UsbIOBuffer(4) = 2
                UsbIOBuffer(5) = &HFF
                UsbIOBuffer(6) = baseAddr
                UsbTxRequest(7, 1, 5)

                If UsbIOBuffer(0) >= 1 Then
                    UsbError = -2
                    Return UsbError
                End If

            End If

            '>> Stage 2. Read from the volatile address
            'Setup read register address command
            UsbIOBuffer(0) = 5
            UsbIOBuffer(1) = 0
            UsbIOBuffer(2) = 5
            UsbIOBuffer(3) = Device(SelectedDeviceIndex).i2cAddress * 2  'Slave Address
            UsbIOBuffer(4) = 2
            UsbIOBuffer(5) = 1
            UsbIOBuffer(6) = bAddr                                       '256 byte boundary
            UsbTxRequest(7, 3, 5)

            'Check for errors
            If UsbIOBuffer(0) >= 1 Then
                UsbError = -2
            End If

            If UsbError = 0 Then

                'Read register value
                Device(SelectedDeviceIndex).Buffer(regAddress) = Hex(UsbIOBuffer(1)).PadLeft(2, "0")
                ' The even register comes from reply byte 1 and the odd one from byte 2.
                Device(SelectedDeviceIndex).Buffer(regAddress + 1) = Hex(UsbIOBuffer(2)).PadLeft(2, "0")

            End If

        Else
            UsbError = 0

        End If

        Return UsbError

    End Function

    Public Function i2cWriteWord(regAddress As Integer) As Integer

        'Write two consecutive register values to target device
        Dim bAddr As Byte       'placeholders for register address 
        Dim baseAddr As Integer '256 byte boundary

        ' The written pair is always even then odd: 0x13 writes 0x12 and 0x13.
        If regAddress Mod 2 = 1 Then
            regAddress = regAddress - 1

        End If

        'In case of even register address
        bAddr = regAddress Mod 256
        baseAddr = regAddress \ 256  '256 Byte boundary

        If OnlineMode = True Then

            'Writing two consecutive bytes > second byte's sequence
            If bAddr <> 255 And Device(SelectedDeviceIndex).Family <> "Brother" Then
                '>> Stage 1. Write the base address to the internal pointer
                UsbIOBuffer(0) = 5
                UsbIOBuffer(1) = 0
                UsbIOBuffer(2) = 3
                UsbIOBuffer(3) = Device(SelectedDeviceIndex).i2cAddress * 2  'Slave Address
                UsbIOBuffer(4) = 2
                UsbIOBuffer(5) = &HFF
                UsbIOBuffer(6) = baseAddr
                UsbTxRequest(7, 1, 5)

                If UsbIOBuffer(0) >= 1 Then
                    UsbError = -2
                    Return UsbError
                End If

            End If

            '>> Stage 2. Write to the volatile address > second byte's sequence
            UsbIOBuffer(0) = 6
            UsbIOBuffer(1) = 0
            UsbIOBuffer(2) = 3
            UsbIOBuffer(3) = Device(SelectedDeviceIndex).i2cAddress * 2 'Slave Address
            UsbIOBuffer(4) = 3
            UsbIOBuffer(5) = bAddr                                      '256 byte boundary
            UsbIOBuffer(6) = CByte("&H" & Device(SelectedDeviceIndex).Buffer(regAddress))
            UsbIOBuffer(7) = CByte("&H" & Device(SelectedDeviceIndex).Buffer(regAddress + 1))
            UsbTxRequest(8, 1, 5)

            'Check for errors
            If UsbIOBuffer(0) >= 1 Then
                UsbError = -2
            End If

        Else
            UsbError = 0

        End If

        Return UsbError

    End Function

    Public Function i2cWriteBlockRegister(startAddress As Integer, blockLength As Integer) As Integer

        'Write register values
        Dim Index As Integer

        'Define length of block write command frame
        Dim BlockLen As Byte
        Dim BlockLenHi As Byte

        ' The length is split into low and high bytes. Example: 300 bytes gives BlockLen 44 and
        ' BlockLenHi 1, and a frame length in bytes 0 and 1 of 305 (49, 1), counting bytes 2 to 6
        ' plus the data.
        BlockLen = blockLength Mod (255 + 1)
        BlockLenHi = blockLength \ (255 + 1)

        If OnlineMode = True Then

            'Setup block write command
            UsbIOBuffer(0) = (blockLength + 5) Mod (255 + 1)
            UsbIOBuffer(1) = (blockLength + 5) \ (255 + 1)
            UsbIOBuffer(2) = 6
            UsbIOBuffer(3) = Device(SelectedDeviceIndex).i2cAddress * 2
            UsbIOBuffer(4) = BlockLen
            UsbIOBuffer(5) = BlockLenHi
            ' startAddress must be 0 to 255 to fit this byte, and UsbIOBuffer must hold 7 +
            ' blockLength bytes.
            UsbIOBuffer(6) = startAddress

            'Define data for write command
            For Index = 0 To blockLength - 1
                ' Every Buffer entry in the block must be hex text of at most two digits, or CByte
                ' throws.
                UsbIOBuffer(7 + Index) = CByte("&H" & Device(SelectedDeviceIndex).Buffer(startAddress + Index))
            Next

            'Send command to device
            UsbTxRequest(7 + blockLength, 1, 200)

            'Check for errors
            If UsbError = -1 Then
                Return UsbError
            End If

            ' Only the return value carries -2 here. UsbError keeps the value left by
            ' UsbTxRequest.
            If UsbIOBuffer(0) >= 1 Then
                Return -2
            End If

        Else
            UsbError = 0

        End If

        Return UsbError

    End Function

    Public Function I2cScanAddress(ByRef SkipReservedAddresses As Boolean) As Integer

        Dim Index As Integer

        'Scan for available slave addresses
        UsbIOBuffer(0) = 2
        UsbIOBuffer(1) = 0
        UsbIOBuffer(2) = 11

        If SkipReservedAddresses = True Then
            UsbIOBuffer(3) = 0
        Else
            UsbIOBuffer(3) = &H1  'Include reserved addresses 
        End If

        ' 640 reply bytes are expected, so UsbIOBuffer and ScanBuffer must each hold at least 640.
        ' The scan runs even when OnlineMode is False.
        UsbTxRequest(4, 640, 100)

        'Update scan buffer if no errors are detected
        If UsbError = 0 Then
            Array.Copy(UsbIOBuffer, 0, ScanBuffer, 0, 640)
        Else
            ' On failure the scan result is cleared so no addresses from an earlier scan remain.
            For Index = 0 To 640 - 1
                ScanBuffer(Index) = 0
            Next
        End If

        Return UsbError

    End Function

    Public Function pmbReadRegister(ByVal registerAddress As Integer) As Integer

        'Read register values
        If OnlineMode = True Then

            'Read pmbus register
            Select Case Device(SelectedDeviceIndex).Family

                Case "Manhattan"

                    'Set PMBus command to AAP1
                    UsbIOBuffer(0) = 6
                    UsbIOBuffer(1) = 0
                    UsbIOBuffer(2) = 5
                    ' PMBus traffic goes to the PMBus address of LoopNumber(0), not to i2cAddress.
                    UsbIOBuffer(3) = Device(SelectedDeviceIndex).LoopNumber(0).PMBusAddress * 2
                    UsbIOBuffer(4) = 2
                    UsbIOBuffer(5) = 2
                    UsbIOBuffer(6) = &HD0
                    ' Manhattan sends command 0xD0 and an 8-bit register, so registerAddress must
                    ' be 0 to 255. Only the first reply byte is cached.
                    UsbIOBuffer(7) = registerAddress
                    UsbTxRequest(8, 2, 5)

                Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                    'Write sequence with exception set for intellimon to
                    'reprogram registers for U-controller VID calculation

                    'padding write sequence for intellimon
                    If registerAddress Mod 2 = 1 Then
                        registerAddress = registerAddress - 1
                    End If

                    '>> Stage 2. Read from the volatile address
                    UsbIOBuffer(0) = 7
                    UsbIOBuffer(1) = 0
                    UsbIOBuffer(2) = 5
                    UsbIOBuffer(3) = Device(SelectedDeviceIndex).LoopNumber(0).PMBusAddress * 2 'Slave Address
                    ' Byte 4 = 2 bytes to read and byte 5 = 3 bytes written (0xD0, low, high). The
                    ' reply is the status byte and the two register bytes.
                    UsbIOBuffer(4) = 2
                    UsbIOBuffer(5) = 3
                    UsbIOBuffer(6) = &HD0
                    UsbIOBuffer(7) = registerAddress Mod 256      '256 byte boundary
                    UsbIOBuffer(8) = registerAddress \ 256        '256 byte boundary
                    UsbTxRequest(9, 3, 5)

                Case Else
                    'Not Used

            End Select

            'Check for errors
            If UsbIOBuffer(0) >= 1 Then
                UsbError = -2
            End If

            'Update register values
            If UsbError = 0 Then

                Select Case Device(SelectedDeviceIndex).Family

                    Case "Manhattan"
                        'Update PMBus registers
                        Device(SelectedDeviceIndex).Buffer(registerAddress) = Hex(UsbIOBuffer(1)).PadLeft(2, "0")

                    Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                        Device(SelectedDeviceIndex).Buffer(registerAddress) = Hex(UsbIOBuffer(1)).PadLeft(2, "0")
                        Device(SelectedDeviceIndex).Buffer(registerAddress + 1) = Hex(UsbIOBuffer(2)).PadLeft(2, "0")

                    Case Else
                        'Not Used
                End Select

            End If

        Else
            UsbError = 0

        End If

        Return UsbError

    End Function

    Public Function pmbWriteRegister(registerAddress As Integer) As Integer

        'Write register values to target device
        If OnlineMode = True Then

            'Write pmbus register
            Select Case Device(SelectedDeviceIndex).Family

                Case "Manhattan"
                    'Setup write register address command
                    UsbIOBuffer(0) = 6
                    UsbIOBuffer(1) = 0
                    UsbIOBuffer(2) = 3
                    UsbIOBuffer(3) = Device(SelectedDeviceIndex).LoopNumber(0).PMBusAddress * 2
                    UsbIOBuffer(4) = 3
                    ' Manhattan writes use command 0xD1 and an 8-bit register, so registerAddress
                    ' must be 0 to 255.
                    UsbIOBuffer(5) = &HD1
                    UsbIOBuffer(6) = registerAddress
                    UsbIOBuffer(7) = CByte("&H" & Device(SelectedDeviceIndex).Buffer(registerAddress))  'Write
                    UsbTxRequest(8, 1, 5)

                Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                    'Writing two consecutive bytes > second byte's sequence
                    If registerAddress Mod 2 = 1 Then
                        registerAddress = registerAddress - 1
                    End If

                    '>> Stage 2. Write to the volatile address > second byte's sequence
                    UsbIOBuffer(0) = 9
                    UsbIOBuffer(1) = 0
                    UsbIOBuffer(2) = 3
                    UsbIOBuffer(3) = Device(SelectedDeviceIndex).LoopNumber(0).PMBusAddress * 2 'Slave Address
                    UsbIOBuffer(4) = 6
                    UsbIOBuffer(5) = &HD0
                    ' 4 counts the bytes after it: address low, address high and the two data
                    ' bytes. Byte 4 = 6 counts everything after the slave address.
                    UsbIOBuffer(6) = 4
                    UsbIOBuffer(7) = registerAddress Mod 256      '256 byte boundary
                    UsbIOBuffer(8) = registerAddress \ 256        '256 byte boundary
                    UsbIOBuffer(9) = CByte("&H" & Device(SelectedDeviceIndex).Buffer(registerAddress))
                    UsbIOBuffer(10) = CByte("&H" & Device(SelectedDeviceIndex).Buffer(registerAddress + 1))
                    UsbTxRequest(11, 1, 5)

                Case Else
                    'Not Used

            End Select

            'Check for errors
            If UsbIOBuffer(0) >= 1 Then
                UsbError = -2
            End If

        Else
            UsbError = 0

        End If

        Return UsbError

    End Function

End Module
