' Polls every board in GlobalVariables.Device for status over one USB handle and writes the
' decoded readings back onto each device and its loops. GetBoardStatus walks the device list three
' times in the same order: once to size the request and reply buffers, once to build a single
' request from per-family records, and once to slice the reply into per-device fields. Between
' building and parsing it flushes the handle, writes with SI_Write, sleeps for a time weighted by
' family, then reads a fixed-length reply with SI_Read. UsbError ends at 0 when the read succeeds,
' and at -1 on a short or failed read or on an exception inside the Try.
Partial Module UsbCommandModule
    'Stuff to decode from device
    Private Sub GetBoardStatus()
        Dim MantissaBin As String, ExponentBin As String, m As Single
        Dim err As Integer
        Dim TotalLength As Integer = 0, i As Integer, ReadLength As Integer = 0
        Dim wlen As Integer
        Dim ReadBuffer() As Byte
        Dim wBuffer() As Byte
        Dim tmp As Single
        Dim Delay As Single
        Dim x As Integer
        Dim Counter As Integer
        Dim NextCounter As Integer
        Dim z As Integer
        Dim lgth As Integer

        ' Sizing pass: ReadLength becomes the exact reply size and TotalLength the request size
        ' without its 4-byte header. For a Manhattan followed by a Brother, ReadLength is 15 + 9 =
        ' 24 and TotalLength is 4 + 3 = 7. A family that matches no case adds nothing to either
        ' total.
        For i = 0 To GlobalVariables.TotalDevice - 1
            Select Case GlobalVariables.Device(i).Family
                Case "Manhattan", "ManhattanSVID"
                    ReadLength += 15
                    TotalLength += 4
                ' Evsanor and Saddleback share sizes here but get different sub-command bytes in
                ' the building pass.
                Case "Evsanor", "Saddleback", "EvsanorR1", "SaddlebackR1"
                    ReadLength += 36
                    TotalLength += 4
                Case "Lucas", "LucasB"
                    ReadLength += 16
                    TotalLength += 3
                Case "Brother"
                    ReadLength += 9
                    TotalLength += 3
                Case "SugarloafR0", "SugarloafR1"
                    ReadLength += 36
                    TotalLength += 4
                Case "Rangeley"
                    ReadLength += 36
                    TotalLength += 4
            End Select
        Next i

        ' A new array is allocated on every call, so no bytes survive from an earlier poll. With
        ' no recognised device ReadLength is 0 and the array is empty. The ReadBuffer(0) argument
        ' to SI_Read then throws inside the Try, and UsbError ends at -1.
        ReadBuffer = New Byte(ReadLength - 1) {}

        ' Request layout: bytes 0 and 1 hold the length, byte 2 the command, byte 3 the device
        ' count, then one record per device. For the Manhattan plus Brother example the array is 7
        ' + 4 = 11 bytes. The building below runs before the Try. A record longer than counted in
        ' the sizing pass would index past the end and throw straight to the caller.
        wBuffer = New Byte(TotalLength + 4 - 1) {}
        wBuffer(2) = &H7S
        ' CByte throws OverflowException when TotalDevice exceeds 255, and that exception is not
        ' caught here. The count includes entries whose family matches no case, although those
        ' entries add no record.
        wBuffer(3) = CByte(GlobalVariables.TotalDevice)

        ' Building pass: wlen is the write cursor and starts just after the header. ReadLength is
        ' rebuilt to the same total as the sizing pass. lgth collects a weight of 5 for
        ' single-loop families and Lucas and 20 for the two-loop families; it only sets the wait
        ' before reading.
        wlen = 4
        ReadLength = 0
        lgth = 0
        For z = 0 To GlobalVariables.TotalDevice - 1
            Select Case GlobalVariables.Device(z).Family
                Case "Brother"
                    ' Three-byte record of sub-command, product ID and shifted I2C address; no
                    ' PMBus address is sent for this family. CByte throws if i2cAddress is above
                    ' 127, because doubling it would pass 255.
                    wBuffer(wlen) = &HBS 'Petrol command
                    wlen += 1
                    wBuffer(wlen) = GlobalVariables.Device(z).ProductID 'Product ID
                    wlen += 1
                    wBuffer(wlen) = CByte(GlobalVariables.Device(z).i2cAddress * &H2S) 'value is *2 because of <<1 of the 7bit address
                    wlen += 1
                    lgth += 5
                    ReadLength += 9
                Case "Manhattan", "ManhattanSVID"
                    ' Four-byte record. The fourth byte is the PMBus address of loop 0 only, which
                    ' matches the single loop decoded from the 15-byte reply.
                    wBuffer(wlen) = &H0S 'Petrol command
                    wlen += 1
                    wBuffer(wlen) = GlobalVariables.Device(z).ProductID 'Product ID
                    wlen += 1
                    wBuffer(wlen) = CByte(GlobalVariables.Device(z).i2cAddress * &H2S) 'value is *2 because of <<1 of the 7bit address
                    wlen += 1
                    wBuffer(wlen) = CByte(GlobalVariables.Device(z).LoopNumber(0).PMBusAddress * &H2S) 'value is *2 because of <<1 of the 7bit address
                    wlen += 1
                    lgth += 5
                    ReadLength += 15
                Case "Evsanor", "EvsanorR1"
                    ' Same four-byte layout as Manhattan. Only loop 0's PMBus address is sent,
                    ' although both loops 0 and 1 are decoded from the 36-byte reply.
                    wBuffer(wlen) = &H9S 'Sub-Command
                    wlen += 1
                    wBuffer(wlen) = GlobalVariables.Device(z).ProductID 'Product ID
                    wlen += 1
                    wBuffer(wlen) = CByte(GlobalVariables.Device(z).i2cAddress * &H2S) 'value is *2 because of <<1 of the 7bit address
                    wlen += 1
                    wBuffer(wlen) = CByte(GlobalVariables.Device(z).LoopNumber(0).PMBusAddress * &H2S) 'value is *2 because of <<1 of the 7bit address
                    wlen += 1
                    lgth += 20
                    ReadLength += 36
                Case "Saddleback", "SaddlebackR1"
                    ' Differs from the Evsanor record only in its sub-command byte; the parse pass
                    ' decodes both families with the same 36-byte layout.
                    wBuffer(wlen) = &HCS 'Sub-Command
                    wlen += 1
                    wBuffer(wlen) = GlobalVariables.Device(z).ProductID 'Product ID
                    wlen += 1
                    wBuffer(wlen) = CByte(GlobalVariables.Device(z).i2cAddress * &H2S) 'value is *2 because of <<1 of the 7bit address
                    wlen += 1
                    wBuffer(wlen) = CByte(GlobalVariables.Device(z).LoopNumber(0).PMBusAddress * &H2S) 'value is *2 because of <<1 of the 7bit address
                    wlen += 1
                    lgth += 20
                    ReadLength += 36
                Case "Lucas", "LucasB"
                    ' Three-byte record like Brother; its 16-byte reply is read but skipped
                    ' without decoding.
                    wBuffer(wlen) = &H7S
                    wlen += 1
                    wBuffer(wlen) = GlobalVariables.Device(z).ProductID 'Product ID
                    wlen += 1
                    wBuffer(wlen) = CByte(GlobalVariables.Device(z).i2cAddress * &H2S) 'value is *2 because of <<1 of the 7bit address
                    wlen += 1
                    lgth += 5
                    ReadLength += 16
                Case "SugarloafR0", "SugarloafR1"
                    ' This record and the Rangeley record below use the same four-byte, two-loop
                    ' layout as Evsanor, each with its own sub-command value.
                    wBuffer(wlen) = &H10S 'Sub-Command
                    wlen += 1
                    wBuffer(wlen) = GlobalVariables.Device(z).ProductID 'Product ID
                    wlen += 1
                    wBuffer(wlen) = CByte(GlobalVariables.Device(z).i2cAddress * &H2S) 'value is *2 because of <<1 of the 7bit address
                    wlen += 1
                    wBuffer(wlen) = CByte(GlobalVariables.Device(z).LoopNumber(0).PMBusAddress * &H2S) 'value is *2 because of <<1 of the 7bit address
                    wlen += 1
                    lgth += 20
                    ReadLength += 36
                Case "Rangeley"
                    wBuffer(wlen) = &H14S 'Sub-Command
                    wlen += 1
                    wBuffer(wlen) = GlobalVariables.Device(z).ProductID 'Product ID
                    wlen += 1
                    wBuffer(wlen) = CByte(GlobalVariables.Device(z).i2cAddress * &H2S) 'value is *2 because of <<1 of the 7bit address
                    wlen += 1
                    wBuffer(wlen) = CByte(GlobalVariables.Device(z).LoopNumber(0).PMBusAddress * &H2S) 'value is *2 because of <<1 of the 7bit address
                    wlen += 1
                    lgth += 20
                    ReadLength += 36
            End Select
        Next z
        '2 bytes lengh (TOTAL LENGTH)
        wBuffer(0) = CByte((wlen - 2) Mod 256S)
        wBuffer(1) = CByte((wlen - 2) \ 256S)
        ' From here TotalLength is the full request size including the header, replacing the
        ' header-less count from the sizing pass.
        TotalLength = wlen

        Try
            ' Clears buffered data on the handle before the exchange, so leftover bytes from an
            ' earlier transfer cannot shift the fixed-offset parse below.
            SI_FlushBuffers(hUSBDevice, 64, 64)

            i = 0

            'write to device function
            'hUSBDevice: value of the open handle, wBuffer:address of output buffer, TotalLength: number of bytes to be written
            'NumsWritten:  address of variable to hold actual number of bytes written, 0 means no overlapped used
            err = SI_Write(hUSBDevice, wBuffer(0), TotalLength, i, 0)
            'Don't get fooled: if wrong the device will not reply at all to the reading request
            If i <> TotalLength Or err <> 0 Then
                ' A failed write does not stop the method. The read still runs and its result
                ' overwrites UsbError, so this -1 only survives if the read also fails.
                UsbError = -1
            Else
                UsbError = 0
            End If

            'Wait maybe a little bit for the unit to reply
            System.Threading.Thread.Sleep(CInt(5 + (lgth * DelayFactor)))

            'This function reads data from the device to ensure that the transfer is completed.
            i = 0
            'read from device function
            'hUSBDevice: value of the open handle, ReadBuffer(0): address of input buffer, ReadLength: number of bytes to read
            'NumsRead:  address of variable to hold actual number of bytes read, 0 means no overlapped used
            err = SI_Read(hUSBDevice, ReadBuffer(0), ReadLength, i, 0)
            ' Before this read the method slept 5 ms plus lgth times DelayFactor, rounded by CInt.
            ' One Evsanor (lgth 20) with a DelayFactor of 0.5 waits 15 ms. A reply shorter than
            ' ReadLength, or a driver error, leaves every device field untouched.
            If i <> ReadLength Or err <> 0 Then
                UsbError = -1
            Else
                UsbError = 0
                'Dissect data in function of board composition
                wlen = 0
                ' Parse pass: wlen is reused as a read cursor from 0. Devices are visited in the
                ' same order as their records were written, so each branch must consume exactly
                ' the byte count given to its family in the sizing pass.
                For x = 0 To GlobalVariables.TotalDevice - 1
                    Select Case GlobalVariables.Device(x).Family
                        ' 36-byte reply: an I2C status byte, one PMBus status byte, a delay byte
                        ' and a chip-enable byte, then 16 bytes for each of two loops. LoopNumber
                        ' must hold at least two entries, because loops 0 and 1 are decoded
                        ' whatever NumberOfLoops says.
                        Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1"
                            ' With ForceI2cPMBusOk set, the status bytes are ignored and 2 is
                            ' stored instead, but the cursor still advances so the layout stays
                            ' aligned.
                            If ForceI2cPMBusOk = True Then
                                Device(x).i2cOK = 2
                            Else
                                Device(x).i2cOK = ReadBuffer(wlen)
                            End If
                            wlen += 1
                            ' The same reply byte is copied to every loop's PMBusOK and the cursor
                            ' moves only once afterwards. NumberOfLoops never changes the byte
                            ' count; with 0 loops the byte is still skipped.
                            For z = 0 To Device(x).NumberOfLoops - 1
                                If ForceI2cPMBusOk = True Then
                                    Device(x).LoopNumber(z).PMBusOK = 2
                                Else
                                    Device(x).LoopNumber(z).PMBusOK = ReadBuffer(wlen)
                                End If
                            Next
                            wlen += 1
                            ' Scales the raw byte by 5/256, so 0 gives 0 and 128 gives 2.5. The
                            ' result is later stored as index 5 of both loops instead of being
                            ' read per loop.
                            Delay = ReadBuffer(wlen) * 5 / 256 'delay
                            wlen += 1
                            'ChipEnable
                            For z = 0 To 1
                                ' Both loops take one character of the same byte's binary string.
                                ' Loop 0 uses the family register's Offset + 1 and loop 1 uses
                                ' Offset, so the two loops' bits are adjacent.
                                Select Case Device(x).Family
                                    Case "Evsanor"
                                        Device(x).LoopNumber(z).ChipEnable = Byte2Bin(ReadBuffer(wlen)).Substring(EvsanorRegisterList.Evsanor.CHIP_ENABLES_EFF.Offset + (1 - z), 1)
                                    Case "EvsanorR1"
                                        Device(x).LoopNumber(z).ChipEnable = Byte2Bin(ReadBuffer(wlen)).Substring(EvsanorR1RegisterList.EvsanorR1.CHIP_ENABLES_EFF.Offset + (1 - z), 1)
                                    Case "Saddleback"
                                        Device(x).LoopNumber(z).ChipEnable = Byte2Bin(ReadBuffer(wlen)).Substring(SaddlebackRegisterList.Saddleback.CHIP_ENABLES_EFF.Offset + (1 - z), 1)
                                    Case "SaddlebackR1"
                                        Device(x).LoopNumber(z).ChipEnable = Byte2Bin(ReadBuffer(wlen)).Substring(SaddlebackR1RegisterList.SaddlebackR1.CHIP_ENABLES_EFF.Offset + (1 - z), 1)
                                End Select
                            Next
                            wlen += 1
                            ' Each pass through this loop consumes 16 bytes: four two-byte words
                            ' (Ton_Max, Toff_Min, Iout, Temp), a mode byte plus a two-byte Vout, a
                            ' two-byte status word, and three single bytes. 4 + 2 × 16 gives the
                            ' 36 counted in the sizing pass.
                            For z = 0 To 1
                                'Ton_Max
                                MantissaBin = Byte2Bin(ReadBuffer(wlen + 1)).Substring(5, 3) & Byte2Bin(ReadBuffer(wlen))
                                ' Splits the little-endian pair in the PMBus Linear11 way,
                                ' assuming Byte2Bin yields eight characters, most significant
                                ' first. The first five characters of the high byte are the
                                ' exponent; its last three plus all eight of the low byte are the
                                ' 11-bit mantissa. For low 0x40 and high 0xD2, exponent 11010 is
                                ' -6 and mantissa 01001000000 is 576, so the value is 576 × 2^-6 =
                                ' 9.
                                ExponentBin = Byte2Bin(ReadBuffer(wlen + 1)).Substring(0, 5)
                                ' Per-loop slots: index 0 Ton_Max, 1 Toff_Min, 2 Vout, 3 Iout, 4
                                ' Temp, 5 the shared delay. The Manhattan and Brother branches
                                ' fill these same slots for loop 0.
                                Device(x).LoopNumber(z)(0) = Sbin2Sng(MantissaBin) * 2 ^ Sbin2Sng(ExponentBin)
                                wlen += 2
                                'Toff_Min
                                MantissaBin = Byte2Bin(ReadBuffer(wlen + 1)).Substring(5, 3) & Byte2Bin(ReadBuffer(wlen))
                                ExponentBin = Byte2Bin(ReadBuffer(wlen + 1)).Substring(0, 5)
                                Device(x).LoopNumber(z)(1) = Sbin2Sng(MantissaBin) * 2 ^ Sbin2Sng(ExponentBin)
                                wlen += 2
                                'Vout
                                m = Sbin2Sng(Byte2Bin(ReadBuffer(wlen)).Substring(3, 5))
                                wlen += 1
                                ' Vout is unsigned and little-endian, scaled by 2^m, where m came
                                ' from the last five characters of the mode byte just skipped.
                                ' With m = -9 and bytes 0x00, 0x06 the word is 1536, and Vout is
                                ' 1536 / 512 = 3.
                                Device(x).LoopNumber(z)(2) = (((ReadBuffer(wlen + 1) * 256) + ReadBuffer(wlen)) * 2 ^ m)
                                wlen += 2
                                'Iout
                                MantissaBin = Byte2Bin(ReadBuffer(wlen + 1)).Substring(5, 3) & Byte2Bin(ReadBuffer(wlen))
                                ExponentBin = Byte2Bin(ReadBuffer(wlen + 1)).Substring(0, 5)
                                Device(x).LoopNumber(z)(3) = Sbin2Sng(MantissaBin) * 2 ^ Sbin2Sng(ExponentBin)
                                wlen += 2
                                'Temp
                                MantissaBin = Byte2Bin(ReadBuffer(wlen + 1)).Substring(5, 3) & Byte2Bin(ReadBuffer(wlen))
                                ExponentBin = Byte2Bin(ReadBuffer(wlen + 1)).Substring(0, 5)
                                Device(x).LoopNumber(z)(4) = Sbin2Sng(MantissaBin) * 2 ^ Sbin2Sng(ExponentBin)
                                wlen += 2
                                'STATUS_WORD
                                Device(x).LoopNumber(z).StatusWord = ReadBuffer(wlen + 1) * 256 + ReadBuffer(wlen)
                                ' The status word above takes the byte at wlen + 1 as its high
                                ' half: bytes 0x08, 0x42 give 0x4208.
                                wlen += 2
                                'OPERATION
                                Device(x).LoopNumber(z).Operation = ReadBuffer(wlen)
                                wlen += 1
                                'ON_OFF_CONFIG
                                Device(x).LoopNumber(z).OnOffConfig = ReadBuffer(wlen)
                                wlen += 1
                                'FORCE1 OFFSET
                                Device(x).LoopNumber(z)(5) = Delay
                                'FAIL CODE
                                Device(x).LoopNumber(z).FailCode = ReadBuffer(wlen)
                                ' The fail code is a single byte for these families, which closes
                                ' the 16-byte loop record.
                                wlen += 1
                            Next z
                            ' Moves on to the next device. Nothing follows the Select inside the
                            ' loop, so this has the same effect as falling out of the case.
                            Continue For
                        Case "Lucas", "LucasB"
                            ' The 16-byte reply is skipped so later devices stay aligned.
                            wlen += 16
                            Continue For
                        Case "Brother"
                            ' 9-byte reply: I2C status, six single-byte readings each scaled by a
                            ' fixed power of two, and a two-byte fail code. PMBusOK is not touched
                            ' for this family.
                            If ForceI2cPMBusOk = True Then
                                Device(x).i2cOK = 2
                            Else
                                Device(x).i2cOK = ReadBuffer(wlen)
                            End If
                            wlen += 1

                            ' A raw 80 gives 5 in index 0 (divided by 16) and 2.5 in index 3
                            ' (divided by 32). Index 5 is filled before index 4 because that is
                            ' the byte order of the reply, and index 4 is stored unscaled.
                            Device(x).LoopNumber(0)(0) = ReadBuffer(wlen) / (2 ^ 4)
                            wlen += 1
                            Device(x).LoopNumber(0)(1) = ReadBuffer(wlen) / (2 ^ 3)
                            wlen += 1
                            Device(x).LoopNumber(0)(2) = ReadBuffer(wlen) / (2 ^ 4)
                            wlen += 1
                            Device(x).LoopNumber(0)(3) = ReadBuffer(wlen) / (2 ^ 5)
                            wlen += 1
                            Device(x).LoopNumber(0)(5) = ReadBuffer(wlen) / (2 ^ 5)
                            wlen += 1
                            Device(x).LoopNumber(0)(4) = ReadBuffer(wlen)
                            wlen += 1
                            'FAIL CODE
                            Device(x).LoopNumber(0).FailCode = ReadBuffer(wlen + 1) * 256 + ReadBuffer(wlen)

                            ' The Brother fail code is two bytes wide, unlike the single fail-code
                            ' byte of the other families, so the cursor moves by 2 and closes the
                            ' 9-byte reply.
                            wlen += 2

                            Continue For
                        Case "Manhattan", "ManhattanSVID"
                            ' 15-byte reply for loop 0 only: I2C and PMBus status, Ton_Max, Vout,
                            ' Iout, Temp, status word, operation, on/off config and fail code.
                            ' Toff_Min (index 1) and the delay (index 5) are not updated for this
                            ' family.
                            If ForceI2cPMBusOk = True Then
                                Device(x).i2cOK = 2
                            Else
                                Device(x).i2cOK = ReadBuffer(wlen)
                            End If
                            wlen += 1
                            If ForceI2cPMBusOk = True Then
                                Device(x).LoopNumber(0).PMBusOK = 2
                            Else
                                Device(x).LoopNumber(0).PMBusOK = ReadBuffer(wlen)
                            End If
                            wlen += 1
                            'Ton_Max
                            MantissaBin = Byte2Bin(ReadBuffer(wlen + 1)).Substring(5, 3) & Byte2Bin(ReadBuffer(wlen))
                            ExponentBin = Byte2Bin(ReadBuffer(wlen + 1)).Substring(0, 5)
                            Device(x).LoopNumber(0)(0) = Sbin2Sng(MantissaBin) * 2 ^ Sbin2Sng(ExponentBin)
                            wlen += 2
                            'Vout
                            m = -8
                            ' No mode byte arrives for this family, so the Vout exponent is fixed
                            ' at -8: bytes 0x80, 0x01 give 384 / 256 = 1.5.
                            Device(x).LoopNumber(0)(2) = (((ReadBuffer(wlen + 1) * 256) + ReadBuffer(wlen)) * 2 ^ m)
                            wlen += 2
                            'Iout
                            MantissaBin = Byte2Bin(ReadBuffer(wlen + 1)).Substring(5, 3) & Byte2Bin(ReadBuffer(wlen))
                            ExponentBin = Byte2Bin(ReadBuffer(wlen + 1)).Substring(0, 5)
                            Device(x).LoopNumber(0)(3) = Sbin2Sng(MantissaBin) * 2 ^ Sbin2Sng(ExponentBin)
                            wlen += 2
                            'Temp
                            MantissaBin = Byte2Bin(ReadBuffer(wlen + 1)).Substring(5, 3) & Byte2Bin(ReadBuffer(wlen))
                            ExponentBin = Byte2Bin(ReadBuffer(wlen + 1)).Substring(0, 5)
                            Device(x).LoopNumber(0)(4) = Sbin2Sng(MantissaBin) * 2 ^ Sbin2Sng(ExponentBin)
                            wlen += 2
                            'STATUS_WORD
                            Device(x).LoopNumber(0).StatusWord = ReadBuffer(wlen + 1) * 256 + ReadBuffer(wlen)
                            wlen += 2
                            'OPERATION
                            Device(x).LoopNumber(0).Operation = ReadBuffer(wlen)
                            wlen += 1
                            'ON_OFF_CONFIG
                            Device(x).LoopNumber(0).OnOffConfig = ReadBuffer(wlen)
                            wlen += 1
                            'FAIL CODE
                            Device(x).LoopNumber(0).FailCode = ReadBuffer(wlen)
                            wlen += 1
                            Continue For
                        ' Same 36-byte layout as the Evsanor branch, using the SugarloafR0
                        ' chip-enable offset. Delay1 is local to this case block and is set again
                        ' for each device.
                        Case "SugarloafR0"
                            If ForceI2cPMBusOk = True Then
                                Device(x).i2cOK = 2
                            Else
                                Device(x).i2cOK = ReadBuffer(wlen)
                            End If
                            wlen += 1
                            For z = 0 To Device(x).NumberOfLoops - 1
                                If ForceI2cPMBusOk = True Then
                                    Device(x).LoopNumber(z).PMBusOK = 2
                                Else
                                    Device(x).LoopNumber(z).PMBusOK = ReadBuffer(wlen)
                                End If
                            Next
                            wlen += 1
                            Dim Delay1 As Single = 0
                            ' Same 5/256 scaling as in the Evsanor branch; the result goes into
                            ' index 5 of both loops.
                            Delay1 = ReadBuffer(wlen) * 5 / 256 'delay
                            wlen += 1
                            'ChipEnable
                            For z = 0 To 1
                                Device(x).LoopNumber(z).ChipEnable = Byte2Bin(ReadBuffer(wlen)).Substring(SugarloafR0RegisterList.SugarloafR0.CHIP_ENABLES_EFF.Offset + (1 - z), 1)
                            Next
                            wlen += 1
                            For z = 0 To 1
                                'Ton_Max
                                MantissaBin = Byte2Bin(ReadBuffer(wlen + 1)).Substring(5, 3) & Byte2Bin(ReadBuffer(wlen))
                                ExponentBin = Byte2Bin(ReadBuffer(wlen + 1)).Substring(0, 5)
                                Device(x).LoopNumber(z)(0) = Sbin2Sng(MantissaBin) * 2 ^ Sbin2Sng(ExponentBin)
                                wlen += 2
                                'Toff_Min
                                MantissaBin = Byte2Bin(ReadBuffer(wlen + 1)).Substring(5, 3) & Byte2Bin(ReadBuffer(wlen))
                                ExponentBin = Byte2Bin(ReadBuffer(wlen + 1)).Substring(0, 5)
                                Device(x).LoopNumber(z)(1) = Sbin2Sng(MantissaBin) * 2 ^ Sbin2Sng(ExponentBin)
                                wlen += 2
                                'Vout
                                m = Sbin2Sng(Byte2Bin(ReadBuffer(wlen)).Substring(3, 5))
                                wlen += 1
                                Device(x).LoopNumber(z)(2) = (((ReadBuffer(wlen + 1) * 256) + ReadBuffer(wlen)) * 2 ^ m)
                                wlen += 2
                                'Iout
                                MantissaBin = Byte2Bin(ReadBuffer(wlen + 1)).Substring(5, 3) & Byte2Bin(ReadBuffer(wlen))
                                ExponentBin = Byte2Bin(ReadBuffer(wlen + 1)).Substring(0, 5)
                                Device(x).LoopNumber(z)(3) = Sbin2Sng(MantissaBin) * 2 ^ Sbin2Sng(ExponentBin)
                                wlen += 2
                                'Temp
                                MantissaBin = Byte2Bin(ReadBuffer(wlen + 1)).Substring(5, 3) & Byte2Bin(ReadBuffer(wlen))
                                ExponentBin = Byte2Bin(ReadBuffer(wlen + 1)).Substring(0, 5)
                                Device(x).LoopNumber(z)(4) = Sbin2Sng(MantissaBin) * 2 ^ Sbin2Sng(ExponentBin)
                                wlen += 2
                                'STATUS_WORD
                                Device(x).LoopNumber(z).StatusWord = ReadBuffer(wlen + 1) * 256 + ReadBuffer(wlen)
                                wlen += 2
                                'OPERATION
                                Device(x).LoopNumber(z).Operation = ReadBuffer(wlen)
                                wlen += 1
                                'ON_OFF_CONFIG
                                Device(x).LoopNumber(z).OnOffConfig = ReadBuffer(wlen)
                                wlen += 1
                                'FORCE1 OFFSET
                                Device(x).LoopNumber(z)(5) = Delay1
                                'FAIL CODE
                                Device(x).LoopNumber(z).FailCode = ReadBuffer(wlen)
                                wlen += 1
                            Next z
                            Continue For
                        ' Identical to the SugarloafR0 branch apart from the register list used
                        ' for the chip-enable offset.
                        Case "SugarloafR1"
                            If ForceI2cPMBusOk = True Then
                                Device(x).i2cOK = 2
                            Else
                                Device(x).i2cOK = ReadBuffer(wlen)
                            End If
                            wlen += 1
                            For z = 0 To Device(x).NumberOfLoops - 1
                                If ForceI2cPMBusOk = True Then
                                    Device(x).LoopNumber(z).PMBusOK = 2
                                Else
                                    Device(x).LoopNumber(z).PMBusOK = ReadBuffer(wlen)
                                End If
                            Next
                            wlen += 1
                            Dim Delay1 As Single = 0
                            Delay1 = ReadBuffer(wlen) * 5 / 256 'delay
                            wlen += 1
                            'ChipEnable
                            For z = 0 To 1
                                ' If this offset differs from SugarloafR0's, the chip-enable bits
                                ' come from different characters of the same byte.
                                Device(x).LoopNumber(z).ChipEnable = Byte2Bin(ReadBuffer(wlen)).Substring(SugarloafR1RegisterList.SugarloafR1.CHIP_ENABLES_EFF.Offset + (1 - z), 1)
                            Next
                            wlen += 1
                            For z = 0 To 1
                                'Ton_Max
                                MantissaBin = Byte2Bin(ReadBuffer(wlen + 1)).Substring(5, 3) & Byte2Bin(ReadBuffer(wlen))
                                ExponentBin = Byte2Bin(ReadBuffer(wlen + 1)).Substring(0, 5)
                                Device(x).LoopNumber(z)(0) = Sbin2Sng(MantissaBin) * 2 ^ Sbin2Sng(ExponentBin)
                                wlen += 2
                                'Toff_Min
                                MantissaBin = Byte2Bin(ReadBuffer(wlen + 1)).Substring(5, 3) & Byte2Bin(ReadBuffer(wlen))
                                ExponentBin = Byte2Bin(ReadBuffer(wlen + 1)).Substring(0, 5)
                                Device(x).LoopNumber(z)(1) = Sbin2Sng(MantissaBin) * 2 ^ Sbin2Sng(ExponentBin)
                                wlen += 2
                                'Vout
                                m = Sbin2Sng(Byte2Bin(ReadBuffer(wlen)).Substring(3, 5))
                                wlen += 1
                                Device(x).LoopNumber(z)(2) = (((ReadBuffer(wlen + 1) * 256) + ReadBuffer(wlen)) * 2 ^ m)
                                wlen += 2
                                'Iout
                                MantissaBin = Byte2Bin(ReadBuffer(wlen + 1)).Substring(5, 3) & Byte2Bin(ReadBuffer(wlen))
                                ExponentBin = Byte2Bin(ReadBuffer(wlen + 1)).Substring(0, 5)
                                Device(x).LoopNumber(z)(3) = Sbin2Sng(MantissaBin) * 2 ^ Sbin2Sng(ExponentBin)
                                wlen += 2
                                'Temp
                                MantissaBin = Byte2Bin(ReadBuffer(wlen + 1)).Substring(5, 3) & Byte2Bin(ReadBuffer(wlen))
                                ExponentBin = Byte2Bin(ReadBuffer(wlen + 1)).Substring(0, 5)
                                Device(x).LoopNumber(z)(4) = Sbin2Sng(MantissaBin) * 2 ^ Sbin2Sng(ExponentBin)
                                wlen += 2
                                'STATUS_WORD
                                Device(x).LoopNumber(z).StatusWord = ReadBuffer(wlen + 1) * 256 + ReadBuffer(wlen)
                                wlen += 2
                                'OPERATION
                                Device(x).LoopNumber(z).Operation = ReadBuffer(wlen)
                                wlen += 1
                                'ON_OFF_CONFIG
                                Device(x).LoopNumber(z).OnOffConfig = ReadBuffer(wlen)
                                wlen += 1
                                'FORCE1 OFFSET
                                Device(x).LoopNumber(z)(5) = Delay1
                                'FAIL CODE
                                Device(x).LoopNumber(z).FailCode = ReadBuffer(wlen)
                                wlen += 1
                            Next z
                            Continue For
                        ' Last case, with the same 36-byte layout. It has no Continue For because
                        ' the Select is already the final statement of the loop body.
                        Case "Rangeley"
                            If ForceI2cPMBusOk = True Then
                                Device(x).i2cOK = 2
                            Else
                                Device(x).i2cOK = ReadBuffer(wlen)
                            End If
                            wlen += 1
                            For z = 0 To Device(x).NumberOfLoops - 1
                                If ForceI2cPMBusOk = True Then
                                    Device(x).LoopNumber(z).PMBusOK = 2
                                Else
                                    Device(x).LoopNumber(z).PMBusOK = ReadBuffer(wlen)
                                End If
                            Next
                            wlen += 1
                            Dim Delay1 As Single = 0
                            Delay1 = ReadBuffer(wlen) * 5 / 256 'delay
                            wlen += 1
                            'ChipEnable
                            For z = 0 To 1
                                ' Uses the Rangeley register offset. Loop 0 again reads the
                                ' character one place after loop 1's.
                                Device(x).LoopNumber(z).ChipEnable = Byte2Bin(ReadBuffer(wlen)).Substring(RangeleyRegisterList.Rangeley.CHIP_ENABLES_EFF.Offset + (1 - z), 1)
                            Next
                            wlen += 1
                            For z = 0 To 1
                                'Ton_Max
                                MantissaBin = Byte2Bin(ReadBuffer(wlen + 1)).Substring(5, 3) & Byte2Bin(ReadBuffer(wlen))
                                ExponentBin = Byte2Bin(ReadBuffer(wlen + 1)).Substring(0, 5)
                                Device(x).LoopNumber(z)(0) = Sbin2Sng(MantissaBin) * 2 ^ Sbin2Sng(ExponentBin)
                                wlen += 2
                                'Toff_Min
                                MantissaBin = Byte2Bin(ReadBuffer(wlen + 1)).Substring(5, 3) & Byte2Bin(ReadBuffer(wlen))
                                ExponentBin = Byte2Bin(ReadBuffer(wlen + 1)).Substring(0, 5)
                                Device(x).LoopNumber(z)(1) = Sbin2Sng(MantissaBin) * 2 ^ Sbin2Sng(ExponentBin)
                                wlen += 2
                                'Vout
                                m = Sbin2Sng(Byte2Bin(ReadBuffer(wlen)).Substring(3, 5))
                                wlen += 1
                                Device(x).LoopNumber(z)(2) = (((ReadBuffer(wlen + 1) * 256) + ReadBuffer(wlen)) * 2 ^ m)
                                wlen += 2
                                'Iout
                                MantissaBin = Byte2Bin(ReadBuffer(wlen + 1)).Substring(5, 3) & Byte2Bin(ReadBuffer(wlen))
                                ExponentBin = Byte2Bin(ReadBuffer(wlen + 1)).Substring(0, 5)
                                Device(x).LoopNumber(z)(3) = Sbin2Sng(MantissaBin) * 2 ^ Sbin2Sng(ExponentBin)
                                wlen += 2
                                'Temp
                                MantissaBin = Byte2Bin(ReadBuffer(wlen + 1)).Substring(5, 3) & Byte2Bin(ReadBuffer(wlen))
                                ExponentBin = Byte2Bin(ReadBuffer(wlen + 1)).Substring(0, 5)
                                Device(x).LoopNumber(z)(4) = Sbin2Sng(MantissaBin) * 2 ^ Sbin2Sng(ExponentBin)
                                wlen += 2
                                'STATUS_WORD
                                Device(x).LoopNumber(z).StatusWord = ReadBuffer(wlen + 1) * 256 + ReadBuffer(wlen)
                                wlen += 2
                                'OPERATION
                                Device(x).LoopNumber(z).Operation = ReadBuffer(wlen)
                                wlen += 1
                                'ON_OFF_CONFIG
                                Device(x).LoopNumber(z).OnOffConfig = ReadBuffer(wlen)
                                wlen += 1
                                'FORCE1 OFFSET
                                Device(x).LoopNumber(z)(5) = Delay1
                                'FAIL CODE
                                Device(x).LoopNumber(z).FailCode = ReadBuffer(wlen)
                                ' After two loop records the cursor has advanced 36 bytes from
                                ' this device's start. This matches the Rangeley share of
                                ' ReadLength, so any device after it stays aligned.
                                wlen += 1
                            Next z

                    End Select
                Next x
            End If
            NextCounter = Counter + 1
        Catch Ex As Exception
            ' Ends here with -1 for any exception raised after the Try begins, such as an index
            ' past the reply buffer. Fields already decoded for earlier devices keep their new
            ' values.
            UsbError = -1
        End Try
    End Sub

End Module
