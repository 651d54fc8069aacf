' Performs PMBus block-write/block-read process calls and block reads through the shared
' UsbIOBuffer. When OnlineMode is off, it answers the same reads from the hex-string register
' image in Device(...).Buffer. Each online call builds a request whose layout depends on the
' device family and hands it to UsbTxRequest. A nonzero UsbIOBuffer(0) afterwards is treated as a
' NACK: it is stored in NackPosition and UsbError is set to -2. Results are then copied out of
' that same buffer, so calls must not overlap. The two process-call overloads differ only in where
' the address, loop and device come from: either the caller's raw address with the selected device
' and loop, or a device's loop table.
Partial Module UsbCommandModule


    ''' <summary>
    ''' Writes commandCode plus dataToWrite as one block, then reads numberOfBytesToRead bytes back
    ''' in the same transaction. slaveAddress is used as the write address and slaveAddress + 1 as
    ''' the read address. Returns Nothing when the first returned byte is nonzero or UsbError is
    ''' otherwise nonzero.
    ''' </summary>
    Public Function pmbBlockWriteBlockReadProcessCall(ByVal slaveAddress As Byte, ByVal commandCode As Byte, ByVal dataToWrite() As Byte, ByVal numberOfBytesToRead As Integer) As Byte()
        Dim bufferAddress As Integer
        Dim usbTxStatus As Integer
        '==========================================
        'SMBus Block Write - Block Read Process Call
        ' S+ Addr Wr + Cmd + Count + Data to write + S + Addr Rd/Wr + Cnt + Data Read back(numberOfBytesToRead) + P
        '==========================================

        If OnlineMode Then

            Select Case Device(SelectedDeviceIndex).Family
                Case "Rangeley", "Evsanor", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "EvsanorR1"

                    ' Byte 0 is always two less than the length passed to UsbTxRequest. With two
                    ' data bytes it is 13, and 15 bytes are sent.
                    UsbIOBuffer(0) = 11 + dataToWrite.Count

                    UsbIOBuffer(1) = 0
                    UsbIOBuffer(2) = 9
                    UsbIOBuffer(3) = 0
                    UsbIOBuffer(4) = 2
                    UsbIOBuffer(5) = slaveAddress
                    UsbIOBuffer(6) = 2
                    UsbIOBuffer(7) = 0
                    UsbIOBuffer(8) = SelectedLoopIndex
                    UsbIOBuffer(9) = slaveAddress + 1
                    ' The SMBus count covers the command code plus the data, so two data bytes
                    ' give 3.
                    UsbIOBuffer(10) = dataToWrite.Count + 1
                    UsbIOBuffer(11) = commandCode

                    For i As Integer = 0 To dataToWrite.Count - 1
                        UsbIOBuffer(12 + i) = dataToWrite(i)
                    Next

                    UsbIOBuffer(12 + dataToWrite.Count) = numberOfBytesToRead

                    ' The reply is one byte longer than the data: a status byte at index 0,
                    ' followed by the data.
                    usbTxStatus = UsbTxRequest(13 + dataToWrite.Count, numberOfBytesToRead + 1, 5)

                Case Else    '===== PRE Sugarloaf

                    ' The older layout has a shorter header. The read length appears at byte 4 and
                    ' again after the data, and byte 0 is again two less than the length sent (6 +
                    ' count against 8 + count).
                    UsbIOBuffer(0) = 6 + dataToWrite.Count
                    UsbIOBuffer(1) = 0
                    UsbIOBuffer(2) = 5
                    UsbIOBuffer(3) = slaveAddress
                    UsbIOBuffer(4) = numberOfBytesToRead
                    UsbIOBuffer(5) = dataToWrite.Count + 1 ' byte 3) length of data to follow
                    UsbIOBuffer(6) = commandCode

                    For i As Integer = 0 To dataToWrite.Count - 1
                        UsbIOBuffer(7 + i) = dataToWrite(i)
                    Next

                    UsbIOBuffer(7 + dataToWrite.Count) = numberOfBytesToRead

                    usbTxStatus = UsbTxRequest(8 + dataToWrite.Count, numberOfBytesToRead + 1, 5)


            End Select

            NackPosition = UsbIOBuffer(0)
            ' Any nonzero first byte counts as failure, and its value stays in NackPosition for
            ' callers to inspect.
            If UsbIOBuffer(0) >= 1 Then
                UsbError = -2
            End If

            ' This path never sets UsbError to 0 itself. Success therefore depends on UsbError
            ' being zero after UsbTxRequest.
            If (UsbError = 0) Then
                Dim response(numberOfBytesToRead) As Byte

                ' Data starts at index 1, right after the status byte.
                For i As Integer = 0 To numberOfBytesToRead - 1
                    response(i) = UsbIOBuffer(i + 1)
                Next

                Return response
            Else
                Return Nothing
            End If

        Else

            '===== DEBUG / DEVICELESS

            UsbError = 0
            Select Case Device(SelectedDeviceIndex).Family
                Case "Rangeley", "Evsanor", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "EvsanorR1"
                    ' Offline, these families simulate only command codes 27 and 6, and
                    ' dataToWrite(1) selects the register. dataToWrite therefore needs at least
                    ' two elements, or indexing throws.
                    Select Case commandCode
                        Case 27

                            ' Each loop owns a 1024-entry block starting at 1024, with registers
                            ' from offset 512 at two entries each. For example, loop 0 with
                            ' dataToWrite(1) = 16 gives 1024 + 512 + 32 = 1568.
                            bufferAddress = (SelectedLoopIndex + 1) * 1024 + 512 + dataToWrite(1) * 2
                        Case 6

                            ' Here the loop comes from dataToWrite(0) instead of the selected
                            ' loop. dataToWrite(0) = 1 with dataToWrite(1) = 16 gives 2048 + 512 +
                            ' 32 = 2592.
                            bufferAddress = (dataToWrite(0) + 1) * 1024 + 512 + dataToWrite(1) * 2

                        Case Else
                            Return Nothing
                    End Select

                Case "Manhattan", "ManhattanSVID"

                    ' Maps dataToWrite(1) values &H7A through &H7E onto fixed buffer addresses.
                    ' Any other value, or any family not listed, leaves bufferAddress at 0.
                    Select Case dataToWrite(1)
                        Case &H7A
                            bufferAddress = &H6C
                        Case &H7B
                            bufferAddress = &H6A
                        Case &H7C
                            bufferAddress = &H69
                        Case &H7D
                            bufferAddress = &H6B
                        Case &H7E
                            bufferAddress = &H68

                    End Select

            End Select

            Dim readBack(2) As Byte
            ' Each buffer entry is a hex string converted through binary to a byte. Only two
            ' consecutive entries are read, whatever numberOfBytesToRead asks for.
            readBack(0) = UtilityModule.Bin2Byte(UtilityModule.Hex2Bin(Device(SelectedDeviceIndex).Buffer(bufferAddress), -1))
            readBack(1) = UtilityModule.Bin2Byte(UtilityModule.Hex2Bin(Device(SelectedDeviceIndex).Buffer(bufferAddress + 1), -1))
            Return readBack
        End If

    End Function

    ''' <summary>
    ''' Runs the same transaction as the overload above, but takes the device from deviceIndex and
    ''' the loop from loopIndex rather than the selected ones. The address comes from that loop's
    ''' PMBusAddress, in both the request and the offline lookup.
    ''' </summary>
    Public Function pmbBlockWriteBlockReadProcessCall(ByVal deviceIndex As Integer, ByVal loopIndex As Integer, ByVal commandCode As Byte, ByVal dataToWrite() As Byte, ByVal numberOfBytesToRead As Integer) As Byte()
        Dim bufferAddress As Integer
        Dim usbTxStatus As Integer
        '==========================================
        'SMBus Block Write - Block Read Process Call
        ' S+ Addr Wr + Cmd + Count + Data to write + S + Addr Rd/Wr + Cnt + Data Read back(numberOfBytesToRead) + P
        '==========================================

        If OnlineMode Then

            Select Case Device(deviceIndex).Family
                Case "Rangeley", "Evsanor", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "EvsanorR1"

                    UsbIOBuffer(0) = 11 + dataToWrite.Count

                    UsbIOBuffer(1) = 0
                    UsbIOBuffer(2) = 9
                    UsbIOBuffer(3) = 0
                    UsbIOBuffer(4) = 2
                    ' Doubling PMBusAddress gives the write address: &H40 becomes &H80 here, and
                    ' &H81 below as the read address.
                    UsbIOBuffer(5) = Device(deviceIndex).LoopNumber(loopIndex).PMBusAddress * 2
                    UsbIOBuffer(6) = 2
                    UsbIOBuffer(7) = 0
                    UsbIOBuffer(8) = loopIndex
                    UsbIOBuffer(9) = Device(deviceIndex).LoopNumber(loopIndex).PMBusAddress * 2 + 1
                    UsbIOBuffer(10) = dataToWrite.Count + 1
                    UsbIOBuffer(11) = commandCode

                    For i As Integer = 0 To dataToWrite.Count - 1
                        UsbIOBuffer(12 + i) = dataToWrite(i)
                    Next

                    UsbIOBuffer(12 + dataToWrite.Count) = numberOfBytesToRead

                    usbTxStatus = UsbTxRequest(13 + dataToWrite.Count, numberOfBytesToRead + 1, 5)

                Case Else    '===== PRE Sugarloaf

                    UsbIOBuffer(0) = 6 + dataToWrite.Count
                    UsbIOBuffer(1) = 0
                    UsbIOBuffer(2) = 5
                    ' The older layout sends only the doubled write address.
                    UsbIOBuffer(3) = Device(deviceIndex).LoopNumber(loopIndex).PMBusAddress * 2
                    UsbIOBuffer(4) = numberOfBytesToRead
                    UsbIOBuffer(5) = dataToWrite.Count + 1 ' byte 3) length of data to follow
                    UsbIOBuffer(6) = commandCode

                    For i As Integer = 0 To dataToWrite.Count - 1
                        UsbIOBuffer(7 + i) = dataToWrite(i)
                    Next

                    UsbIOBuffer(7 + dataToWrite.Count) = numberOfBytesToRead

                    usbTxStatus = UsbTxRequest(8 + dataToWrite.Count, numberOfBytesToRead + 1, 5)


            End Select

            NackPosition = UsbIOBuffer(0)
            If UsbIOBuffer(0) >= 1 Then
                UsbError = -2
            End If

            If (UsbError = 0) Then
                Dim response(numberOfBytesToRead) As Byte

                For i As Integer = 0 To numberOfBytesToRead - 1
                    response(i) = UsbIOBuffer(i + 1)
                Next

                Return response
            Else
                Return Nothing
            End If

        Else

            '===== DEBUG / DEVICELESS

            UsbError = 0
            Select Case Device(deviceIndex).Family
                Case "Rangeley", "Evsanor", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "EvsanorR1"
                    Select Case commandCode
                        Case 27

                            ' Uses loopIndex directly where the other overload uses
                            ' SelectedLoopIndex.
                            bufferAddress = (loopIndex + 1) * 1024 + 512 + dataToWrite(1) * 2
                        Case 6

                            bufferAddress = (dataToWrite(0) + 1) * 1024 + 512 + dataToWrite(1) * 2

                        Case Else
                            Return Nothing
                    End Select

                Case "Manhattan", "ManhattanSVID"

                    Select Case dataToWrite(1)
                        Case &H7A
                            bufferAddress = &H6C
                        Case &H7B
                            bufferAddress = &H6A
                        Case &H7C
                            bufferAddress = &H69
                        Case &H7D
                            bufferAddress = &H6B
                        Case &H7E
                            bufferAddress = &H68

                    End Select

            End Select

            Dim readBack(2) As Byte
            readBack(0) = UtilityModule.Bin2Byte(UtilityModule.Hex2Bin(Device(deviceIndex).Buffer(bufferAddress), -1))
            readBack(1) = UtilityModule.Bin2Byte(UtilityModule.Hex2Bin(Device(deviceIndex).Buffer(bufferAddress + 1), -1))
            Return readBack
        End If

    End Function

    ''' <summary>
    ''' Reads byteNumber bytes of register commandCode, using SelectedDeviceIndex for the family and
    ''' the cache. The result is first filled from the cached buffer. Offline, or when the USB read
    ''' fails, those cached values are returned rather than Nothing; a successful online read
    ''' overwrites them.
    ''' </summary>
    Public Function pmbReadBlock(ByVal slaveAddress As Byte, ByVal loopIndex As Integer, ByVal commandCode As Byte, ByVal byteNumber As Integer) As Byte()

        ' A byteNumber of 0 gives an empty array, and every loop below then does nothing.
        Dim returnValue(byteNumber - 1) As Byte
        Dim usbTxStatus As Integer
        Dim bufferAddress As Integer

        '---- get values from buffer
        Select Case Device(SelectedDeviceIndex).Family
            Case "Rangeley", "Evsanor", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "EvsanorR1"
                'loopIndex = 0 or 1
                bufferAddress = (loopIndex + 1) * 1024 + 512 + commandCode * 2

                For i As Integer = 0 To byteNumber - 1
                    ' Here entries are taken in buffer order, unlike the reversed Manhattan layout
                    ' below.
                    returnValue(i) = CByte("&H" & Device(SelectedDeviceIndex).Buffer(bufferAddress + i))
                Next

            Case "Manhattan", "ManhattanSVID"

                ' Commands missing from ManhattanAddressDict leave returnValue all zeros, as do
                ' families not listed above.
                If ManhattanAddressDict.ContainsKey(commandCode) Then

                    bufferAddress = ManhattanAddressDict(commandCode)
                    For i As Integer = 0 To byteNumber - 1
                        ' Reverses byte order. With byteNumber 2, returnValue(0) comes from
                        ' bufferAddress + 1 and returnValue(1) from bufferAddress.
                        returnValue(i) = CByte("&H" & Device(SelectedDeviceIndex).Buffer(bufferAddress + byteNumber - 1 - i))
                    Next
                End If

        End Select

        If OnlineMode Then
            Select Case Device(SelectedDeviceIndex).Family
                Case "Rangeley", "Evsanor", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "EvsanorR1"

                    UsbIOBuffer(0) = 11 ' byte 0)
                    UsbIOBuffer(1) = 0
                    UsbIOBuffer(2) = 9
                    UsbIOBuffer(3) = 0
                    UsbIOBuffer(4) = 2
                    UsbIOBuffer(5) = slaveAddress
                    UsbIOBuffer(6) = 2
                    UsbIOBuffer(7) = 0
                    UsbIOBuffer(8) = loopIndex
                    UsbIOBuffer(9) = slaveAddress + 1
                    ' The written block holds only the command code, so its count is 1.
                    UsbIOBuffer(10) = 1
                    UsbIOBuffer(11) = commandCode
                    ' Requests byteNumber + 1 bytes, so the reply, including the status byte, is
                    ' byteNumber + 2 long.
                    UsbIOBuffer(12) = byteNumber + 1

                    usbTxStatus = UsbTxRequest(13, (byteNumber + 2), 5)

                Case Else

                    UsbIOBuffer(0) = 5 ' byte 0)
                    UsbIOBuffer(1) = 0
                    UsbIOBuffer(2) = 5
                    UsbIOBuffer(3) = slaveAddress
                    ' The older layout also asks for byteNumber + 1 bytes and expects the same
                    ' reply length.
                    UsbIOBuffer(4) = byteNumber + 1
                    UsbIOBuffer(5) = 1
                    UsbIOBuffer(6) = commandCode

                    usbTxStatus = UsbTxRequest(7, (byteNumber + 2), 5)

            End Select

            NackPosition = UsbIOBuffer(0)
            If UsbIOBuffer(0) >= 1 Then
                UsbError = -2
            End If

            If (UsbError = 0) Then

                ' Data starts at index 2 here, not index 1 as in the process calls, so the status
                ' byte and the byte after it are skipped.
                Array.Copy(UsbIOBuffer, 2, returnValue, 0, byteNumber)

                Return returnValue
            Else
                ' On failure the cached values from above come back unchanged, so callers must
                ' check UsbError or NackPosition to tell a failed read from a good one.
                Return returnValue
            End If
        Else
            ' Offline, the cached register image is the only source.
            Return returnValue

        End If

    End Function

End Module
