' Builds the command packets sent to the USB adapter for PMBus/SMBus transfers, FPGA and AVS frame
' traffic and a few adapter settings, and checks the replies. Each method writes its packet into
' the shared UsbIOBuffer and hands it to UsbTxRequest or, in the Fast variants, to UsbTxRxFast,
' which calls the USBXpress functions itself. Every packet starts with a two-byte little-endian
' count of the bytes that follow, then an opcode byte, then usually the 8-bit device address
' (7-bit address times two) and the payload. The reply overwrites UsbIOBuffer from index 0:
' SMBus-style replies lead with a status byte, and any non-zero status becomes UsbError -2, while
' FPGA reads copy raw bytes from index 0. UsbIOBuffer, UsbError, NackPosition and the result
' arrays are module-wide, so each call must finish, and its results must be read, before the next
' call starts.
Partial Module UsbCommandModule

    ''' <summary>
    ''' Stores the write in the selected device's hex-string Buffer cache and, only in OnlineMode,
    ''' also sends it over SMBus. Returns UsbError after a send, or 0 when offline.
    ''' </summary>
    Public Function pmbWrite(ByVal deviceIndex As Integer, ByVal loopIndex As Byte, ByVal command As Byte, ByVal writeData As Byte()) As Integer
        Dim ddo As Integer
        Dim address As Integer
        ' The cache is chosen by SelectedDeviceIndex, while the packet below takes its PMBus
        ' address from deviceIndex. The two agree only when the caller passes the selected device.
        Select Case Device(SelectedDeviceIndex).Family
            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                ' Each loop has a 1024-byte block, and commands start 512 bytes into it with two
                ' slots per command. For example, loopIndex 0 and command &H21 give 1024 + 512 +
                ' 66 = 1602, and writeData(i) goes to 1602 + i.
                address = (loopIndex + 1) * 1024 + 512 + command * 2
                For i As Integer = 0 To writeData.Count - 1
                    ' Bytes are cached as two-digit uppercase hex text, so &H5 is stored as "05".
                    Device(SelectedDeviceIndex).Buffer(address + i) = Hex(writeData(i)).PadLeft(2, "0")
                Next
            Case "Manhattan"
                ' For command &H1B, writeData(0) picks one of five fixed cache slots, from &H7A to
                ' &H7E, and only writeData(1) is stored. Any other first byte caches nothing.
                If command = &H1B Then
                    Select Case writeData(0)
                        Case &H7A
                            Device(SelectedDeviceIndex).Buffer(&H6C) = Hex(writeData(1)).PadLeft(2, "0")
                        Case &H7B
                            Device(SelectedDeviceIndex).Buffer(&H6A) = Hex(writeData(1)).PadLeft(2, "0")
                        Case &H7C
                            Device(SelectedDeviceIndex).Buffer(&H69) = Hex(writeData(1)).PadLeft(2, "0")
                        Case &H7D
                            Device(SelectedDeviceIndex).Buffer(&H6B) = Hex(writeData(1)).PadLeft(2, "0")
                        Case &H7E
                            Device(SelectedDeviceIndex).Buffer(&H68) = Hex(writeData(1)).PadLeft(2, "0")
                    End Select
                Else
                    If ManhattanAddressDict.ContainsKey(command) Then
                        address = ManhattanAddressDict(command)
                        ' One byte is cached at address; a word is cached high byte first:
                        ' writeData(0) goes to address + 1 and writeData(1) goes to address.
                        ' Commands that are not in the dictionary are not cached.
                        If writeData.Count = 1 Then
                            Device(SelectedDeviceIndex).Buffer(address) = Hex(writeData(0)).PadLeft(2, "0")
                        Else
                            Device(SelectedDeviceIndex).Buffer(address + 1) = Hex(writeData(0)).PadLeft(2, "0")
                            Device(SelectedDeviceIndex).Buffer(address) = Hex(writeData(1)).PadLeft(2, "0")
                        End If
                    End If
                End If

        End Select

        If OnlineMode Then
            Select Case Device(SelectedDeviceIndex).Family
                Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                    ' Command 0 is sent as a plain write. Every other command gets a prefix that
                    ' first writes 0 and loopIndex to the same address, which selects the loop's
                    ' page before the command goes out.
                    If command = 0 Then
                        ' The count in byte 0 is the total length minus the two header bytes: 6 +
                        ' n bytes are sent, so the count is 4 + n.
                        UsbIOBuffer(0) = CByte(4 + writeData.Count)
                        UsbIOBuffer(1) = CByte(0)
                        UsbIOBuffer(2) = CByte(3)
                        UsbIOBuffer(3) = CByte(Device(deviceIndex).LoopNumber(loopIndex).PMBusAddress * 2)
                        ' This byte counts the command byte plus its data, so a two-byte word
                        ' gives 3.
                        UsbIOBuffer(4) = CByte(writeData.Count + 1)
                        UsbIOBuffer(5) = CByte(command)
                        For i As Integer = 0 To writeData.Count - 1
                            UsbIOBuffer(6 + i) = writeData(i)
                        Next
                        ddo = UsbTxRequest(6 + writeData.Count, 1, 5)
                    Else
                        ' Bytes 5 to 8 carry the two-byte write of 0 and loopIndex to the device
                        ' address, and bytes 9 onward carry the command write itself. For n data
                        ' bytes, 12 + n bytes are sent and byte 0 holds 10 + n.
                        UsbIOBuffer(0) = CByte(10 + writeData.Count)
                        UsbIOBuffer(1) = CByte(0)
                        UsbIOBuffer(2) = CByte(9)
                        UsbIOBuffer(3) = CByte(0)
                        UsbIOBuffer(4) = CByte(2)
                        UsbIOBuffer(5) = CByte(Device(deviceIndex).LoopNumber(loopIndex).PMBusAddress * 2)
                        UsbIOBuffer(6) = CByte(2)
                        UsbIOBuffer(7) = CByte(0)
                        UsbIOBuffer(8) = loopIndex
                        UsbIOBuffer(9) = CByte(Device(deviceIndex).LoopNumber(loopIndex).PMBusAddress * 2)
                        UsbIOBuffer(10) = CByte(writeData.Count + 1)
                        UsbIOBuffer(11) = CByte(command)
                        For i As Integer = 0 To writeData.Count - 1
                            UsbIOBuffer(12 + i) = writeData(i)
                        Next
                        ddo = UsbTxRequest(12 + writeData.Count, 1, 5)
                    End If
                Case Else
                    UsbIOBuffer(0) = CByte(4 + writeData.Count)
                    UsbIOBuffer(1) = CByte(0)
                    UsbIOBuffer(2) = CByte(3)
                    UsbIOBuffer(3) = CByte(Device(deviceIndex).LoopNumber(loopIndex).PMBusAddress * 2)
                    UsbIOBuffer(4) = CByte(writeData.Count + 1)
                    UsbIOBuffer(5) = CByte(command)
                    For i As Integer = 0 To writeData.Count - 1
                        UsbIOBuffer(6 + i) = writeData(i)
                    Next
                    ddo = UsbTxRequest(6 + writeData.Count, 1, 5)
            End Select

            ' After the transfer, byte 0 holds the adapter's status for this write. It is kept in
            ' NackPosition, and any value of 1 or more marks the transfer as failed with -2.
            NackPosition = UsbIOBuffer(0)

            If Not (UsbIOBuffer(0) < 1) Then
                UsbError = -2
            End If

            Return UsbError
        Else
            Return 0
        End If

    End Function

    ''' <summary>
    ''' Sends size bytes of data unchanged as one write under opcode 3, so data must already start
    ''' with the 8-bit address. The count spans two bytes because size can exceed 254. For example,
    ''' size 300 gives 301, which is split into bytes 45 and 1.
    ''' </summary>
    Public Function SmbSend(ByRef data As Byte(), ByRef size As Integer) As Integer

        Dim ndata As Integer

        UsbIOBuffer(0) = CByte((size + 1) Mod 256)
        UsbIOBuffer(1) = CByte((size + 1) \ 256)
        UsbIOBuffer(2) = CByte(3)

        For i As Integer = 0 To size - 1
            UsbIOBuffer(i + 3) = data(i)
        Next

        ndata = UsbTxRequest(size + 3, 1, 5)

        If Not (UsbIOBuffer(0) < 1) Then
            UsbError = -2
        End If

        NackPosition = UsbIOBuffer(0)

        Return UsbError

    End Function

    ''' <summary>
    ''' Sends a write followed by a read of rsize bytes. The reply is one status byte and then the
    ''' data, which is copied into SmbReadData only when UsbError stays 0. SmbReadData must hold at
    ''' least rsize bytes.
    ''' </summary>
    Public Function SmbRead(ByRef data As Byte(), ByRef wsize As Integer, ByRef rsize As Integer) As Integer

        Dim ndata As Integer

        UsbIOBuffer(0) = 5

        ' This replaces the 5 written just above, so the first header byte is data(0). Byte 2
        ' carries wsize - 1, and data(0) is sent again at byte 3.
        UsbIOBuffer(0) = data(0)
        UsbIOBuffer(1) = CByte(rsize)
        UsbIOBuffer(2) = CByte(wsize - 1)

        For i As Integer = 0 To wsize - 1
            UsbIOBuffer(i + 3) = data(i)
        Next

        ndata = UsbTxRequest(wsize + 3, rsize + 1, 5)

        If Not (UsbIOBuffer(0) < 1) Then
            UsbError = -2
        End If

        If UsbError = 0 Then
            Array.Copy(UsbIOBuffer, 1, SmbReadData, 0, rsize)
        End If

        NackPosition = UsbIOBuffer(0)
        Return UsbError

    End Function

    ''' <summary>
    ''' Sends a receive-only request (opcode 4) to the 8-bit address in data(0) and expects one
    ''' status byte plus rsize data bytes, which it copies into SmbReadData on success.
    ''' </summary>
    Public Function SmbReceive(ByRef data As Byte(), ByRef rsize As Integer) As Integer

        UsbIOBuffer(0) = CType(3, Byte)
        UsbIOBuffer(1) = CType(0, Byte)
        UsbIOBuffer(2) = CType(4, Byte)
        UsbIOBuffer(3) = CType(data(0), Byte)
        UsbIOBuffer(4) = CByte(rsize)

        Dim ndata As Integer = UsbTxRequest(5, rsize + 1, 5)

        If Not (UsbIOBuffer(0) < 1) Then
            UsbError = -2
        End If

        If (UsbError = 0) Then
            Array.Copy(UsbIOBuffer, 1, SmbReadData, 0, rsize)
        End If

        NackPosition = UsbIOBuffer(0)
        Return UsbError

    End Function

    ''' <summary>
    ''' Calls the USBXpress functions directly instead of going through UsbTxRequest. It flushes the
    ''' driver buffers, writes noWriteRequest bytes from UsbIOBuffer, waits writeDelay ms and reads
    ''' noReadRequest bytes back into the same buffer.
    ''' </summary>
    Public Function UsbTxRxFast(ByVal noWriteRequest As Integer, ByVal noReadRequest As Integer, ByVal writeDelay As Integer) As Integer
        Dim resultCode As Integer
        Dim numWrote As Integer
        Dim numBytesRead As Integer

        numBytesRead = 0
        numWrote = 0

        Try

            USBXpressModule.SI_FlushBuffers(USBXpressModule.hUSBDevice, 64, 64)

            resultCode = USBXpressModule.SI_Write(USBXpressModule.hUSBDevice, UsbIOBuffer(0), noWriteRequest, numWrote, 0)

            ' A short or failed write returns -1 at once after a 5 ms pause. The status check and
            ' the 10 ms pause further down are skipped on this path.
            If ((numWrote <> noWriteRequest) Or (resultCode <> 0)) Then
                UsbError = -1
                System.Threading.Thread.Sleep(5)
                Return UsbError
            Else
                UsbError = 0
            End If

            If (noReadRequest > 0) Then
                System.Threading.Thread.Sleep(writeDelay)

                resultCode = USBXpressModule.SI_Read(USBXpressModule.hUSBDevice, UsbIOBuffer(0), noReadRequest, numBytesRead, 0)
                ' A read that returns fewer bytes than requested counts as a failure, just as a
                ' non-zero driver result does.
                If ((numBytesRead <> noReadRequest) Or (resultCode <> 0)) Then

                    UsbError = -1
                Else
                    UsbError = 0
                End If

            End If

        Catch ex As Exception

            UsbError = -1
        End Try
        ' This check runs after a read failure or an exception too, so a non-zero first byte turns
        ' -1 into -2. With noReadRequest = 0, byte 0 still holds the outgoing count at this point.
        If Not (UsbIOBuffer(0) < 1) Then
            UsbError = -2
        End If
        ' Every transfer that gets past the write waits an extra 10 ms before returning.
        System.Threading.Thread.Sleep(10)

        Return UsbError

    End Function

    ''' <summary>
    ''' Reads numberOfReadBytes from a PMBus command and returns them as a new array. On failure the
    ''' array stays all zeros, so callers must check UsbError to tell real zero data from an error.
    ''' </summary>
    Public Function pmbReadFast(ByVal deviceIndex As Integer, ByVal loopIndex As Integer, ByVal command As Byte, ByVal numberOfReadBytes As Integer) As Byte()
        Dim ddo As Integer = Nothing
        Dim data As Byte() = New Byte(numberOfReadBytes - 1) {}
        Select Case Device(deviceIndex).Family

            ' Opcode 5 carries the address, the read length, a write count of 1 and the command
            ' byte. The reply is the status byte plus the data, so numberOfReadBytes + 1 bytes are
            ' read.
            Case "Manhattan", "ManhattanSVID"
                UsbIOBuffer(0) = CType(5, Byte)
                UsbIOBuffer(1) = CByte(0)
                UsbIOBuffer(2) = CByte(5)

                UsbIOBuffer(3) = CByte(Device(deviceIndex).LoopNumber(loopIndex).PMBusAddress * 2)
                UsbIOBuffer(4) = CByte(numberOfReadBytes)
                UsbIOBuffer(5) = CByte(1)
                UsbIOBuffer(6) = CByte(command)

                ddo = UsbTxRxFast(7, numberOfReadBytes + 1, 5)
            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"

                If (command = 0) Then

                    UsbIOBuffer(0) = CType(5, Byte)
                    UsbIOBuffer(1) = CByte(0)
                    UsbIOBuffer(2) = CByte(5)

                    ' A read of command 0 always goes to loop 0's address, whatever loopIndex is.
                    UsbIOBuffer(3) = CByte(Device(deviceIndex).LoopNumber(0).PMBusAddress * 2)
                    UsbIOBuffer(4) = CByte(numberOfReadBytes)
                    UsbIOBuffer(5) = CByte(1)
                    UsbIOBuffer(6) = CByte(command)

                    ddo = UsbTxRxFast(7, numberOfReadBytes + 1, 5)
                Else

                    ' This packet uses the same page prefix as the writes. The read part then uses
                    ' address * 2 + 1, the read form of the address, and names one command byte
                    ' followed by the read length, giving 13 bytes in total.
                    UsbIOBuffer(0) = CByte(11)
                    UsbIOBuffer(1) = CByte(0)
                    UsbIOBuffer(2) = CByte(9)
                    UsbIOBuffer(3) = CByte(0)
                    UsbIOBuffer(4) = CByte(2)
                    UsbIOBuffer(5) = CByte(Device(deviceIndex).LoopNumber(loopIndex).PMBusAddress * 2)
                    UsbIOBuffer(6) = CByte(2)
                    UsbIOBuffer(7) = CByte(0)
                    UsbIOBuffer(8) = CByte(loopIndex)
                    UsbIOBuffer(9) = CByte(Device(deviceIndex).LoopNumber(loopIndex).PMBusAddress * 2 + 1)
                    UsbIOBuffer(10) = CByte(1)
                    UsbIOBuffer(11) = CByte(command)
                    UsbIOBuffer(12) = CByte(numberOfReadBytes)
                    ddo = UsbTxRxFast(13, numberOfReadBytes + 1, 5)

                End If
        End Select

        ' Families that are not listed send nothing, so this status comes from whatever
        ' UsbIOBuffer already holds.
        NackPosition = UsbIOBuffer(0)
        If Not (UsbIOBuffer(0) < 1) Then
            UsbError = -2
        End If

        If (UsbError = 0) Then
            Array.Copy(UsbIOBuffer, 1, data, 0, numberOfReadBytes)
            Return data
        Else
            Return data
        End If
    End Function

    ''' <summary>
    ''' Same packet layouts as pmbWrite, but with no caching and no OnlineMode check, sent through
    ''' UsbTxRxFast. Any non-zero transfer result, including -2, is returned as -1, and families
    ''' that are not listed send nothing and return 0.
    ''' </summary>
    Public Function pmbWriteFast(ByVal deviceIndex As Integer, ByVal loopIndex As Byte, ByVal command As Byte, ByVal writeData As Byte()) As Integer
        Dim ddo As Integer = Nothing
        Select Case Device(deviceIndex).Family
            Case "Manhattan", "ManhattanSVID"

                UsbIOBuffer(0) = CByte(4 + writeData.Count)
                UsbIOBuffer(1) = CByte(0)
                UsbIOBuffer(2) = CByte(3)
                UsbIOBuffer(3) = CByte(Device(deviceIndex).LoopNumber(loopIndex).PMBusAddress * 2)
                UsbIOBuffer(4) = CByte(writeData.Count + 1)
                UsbIOBuffer(5) = CByte(command)
                For i As Integer = 0 To writeData.Count - 1
                    UsbIOBuffer(6 + i) = writeData(i)
                Next

                ddo = UsbTxRxFast(6 + writeData.Count, 1, 5)

            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                If (command = 0) Then
                    UsbIOBuffer(0) = CByte(4 + writeData.Count)
                    UsbIOBuffer(1) = CByte(0)
                    UsbIOBuffer(2) = CByte(3)
                    UsbIOBuffer(3) = CByte(Device(deviceIndex).LoopNumber(loopIndex).PMBusAddress * 2)
                    UsbIOBuffer(4) = CByte(writeData.Count + 1)
                    UsbIOBuffer(5) = CByte(command)
                    For i As Integer = 0 To writeData.Count - 1
                        UsbIOBuffer(6 + i) = writeData(i)
                    Next

                    ddo = UsbTxRxFast(6 + writeData.Count, 1, 5)
                Else

                    UsbIOBuffer(0) = CByte(10 + writeData.Count)
                    UsbIOBuffer(1) = CByte(0)
                    UsbIOBuffer(2) = CByte(9)
                    UsbIOBuffer(3) = CByte(0)
                    UsbIOBuffer(4) = CByte(2)
                    UsbIOBuffer(5) = CByte(Device(deviceIndex).LoopNumber(loopIndex).PMBusAddress * 2)
                    UsbIOBuffer(6) = CByte(2)
                    UsbIOBuffer(7) = CByte(0)
                    UsbIOBuffer(8) = loopIndex
                    UsbIOBuffer(9) = CByte(Device(deviceIndex).LoopNumber(loopIndex).PMBusAddress * 2)
                    UsbIOBuffer(10) = CByte(writeData.Count + 1)
                    UsbIOBuffer(11) = CByte(command)
                    For i As Integer = 0 To writeData.Count - 1
                        UsbIOBuffer(12 + i) = writeData(i)
                    Next
                    ddo = UsbTxRxFast(12 + writeData.Count, 1, 5)

                End If
        End Select
        If ddo = 0 Then
            UsbError = 0
        Else
            UsbError = -1
        End If
        Return UsbError
    End Function

    ''' <summary>
    ''' Sends noFrame rows of FpgaTxFrame, nine bytes each, as separate opcode 15 packets with the
    ''' row index appended. It stops at the first row whose UsbError is non-zero and returns that
    ''' error, and noFrame 0 returns 0 without sending anything.
    ''' </summary>
    Public Function WriteFpgaFrame(ByVal noFrame As Integer) As Integer
        Dim ddo As Integer
        For i As Integer = 0 To noFrame - 1
            UsbIOBuffer(0) = CType(12, Byte)
            UsbIOBuffer(1) = CType(0, Byte)
            UsbIOBuffer(2) = CType(15, Byte)
            UsbIOBuffer(3) = CType(FpgaAddress * 2, Byte)
            UsbIOBuffer(4) = CType(FpgaTxFrame(i, 0), Byte)
            UsbIOBuffer(5) = CType(FpgaTxFrame(i, 1), Byte)
            UsbIOBuffer(6) = CType(FpgaTxFrame(i, 2), Byte)
            UsbIOBuffer(7) = CType(FpgaTxFrame(i, 3), Byte)
            UsbIOBuffer(8) = CType(FpgaTxFrame(i, 4), Byte)
            UsbIOBuffer(9) = CType(FpgaTxFrame(i, 5), Byte)
            UsbIOBuffer(10) = CType(FpgaTxFrame(i, 6), Byte)
            UsbIOBuffer(11) = CType(FpgaTxFrame(i, 7), Byte)
            UsbIOBuffer(12) = CType(FpgaTxFrame(i, 8), Byte)
            UsbIOBuffer(13) = CByte(i)

            ddo = UsbTxRequest(14, 0, 10)
            If UsbError <> 0 Then
                Return UsbError
            End If
        Next
        Return 0
    End Function

    ''' <summary>
    ''' Asks the FPGA for numberOfFrame AVS frames and expects four bytes per frame with no status
    ''' byte. For example, 3 frames read 12 bytes into AvsRxData starting at index 0. Only UsbError
    ''' decides success here; byte 0 is not checked.
    ''' </summary>
    Public Function ReadAvsRxData(ByVal numberOfFrame As Integer) As Integer
        Dim ndata As Integer

        UsbIOBuffer(0) = CType(3, Byte)
        UsbIOBuffer(1) = CType(0, Byte)
        UsbIOBuffer(2) = CType(27, Byte)
        UsbIOBuffer(3) = CType(FpgaAddress * 2, Byte)
        UsbIOBuffer(4) = CType(numberOfFrame, Byte)

        ndata = UsbTxRequest(5, numberOfFrame * 4, 50)

        If UsbError = 0 Then
            Array.Copy(UsbIOBuffer, 0, AvsRxData, 0, numberOfFrame * 4)
        End If
        Return UsbError
    End Function

    ''' <summary>
    ''' Works like WriteFpgaFrame, but under opcode 28 and with only the first eight bytes of each
    ''' FpgaTxFrame row, so each packet is 13 bytes.
    ''' </summary>
    Public Function WriteAvsFrame(ByVal noFrame As Integer) As Integer
        Dim ddo As Integer
        For i As Integer = 0 To noFrame - 1
            UsbIOBuffer(0) = CType(11, Byte)
            UsbIOBuffer(1) = CType(0, Byte)
            UsbIOBuffer(2) = CType(28, Byte)
            UsbIOBuffer(3) = CType(FpgaAddress * 2, Byte)
            UsbIOBuffer(4) = CType(FpgaTxFrame(i, 0), Byte)
            UsbIOBuffer(5) = CType(FpgaTxFrame(i, 1), Byte)
            UsbIOBuffer(6) = CType(FpgaTxFrame(i, 2), Byte)
            UsbIOBuffer(7) = CType(FpgaTxFrame(i, 3), Byte)
            UsbIOBuffer(8) = CType(FpgaTxFrame(i, 4), Byte)
            UsbIOBuffer(9) = CType(FpgaTxFrame(i, 5), Byte)
            UsbIOBuffer(10) = CType(FpgaTxFrame(i, 6), Byte)
            UsbIOBuffer(11) = CType(FpgaTxFrame(i, 7), Byte)
            UsbIOBuffer(12) = CByte(i)

            ddo = UsbTxRequest(13, 0, 10)
            If UsbError <> 0 Then
                Return UsbError
            End If
        Next
        Return 0
    End Function

    ''' <summary>
    ''' Reads a fixed 64-byte block from the FPGA into FpgaRxData, index for index. FpgaRxData must
    ''' hold at least 64 bytes.
    ''' </summary>
    Public Function ReadFpgaRxData() As Integer
        Dim ndata As Integer

        UsbIOBuffer(0) = CType(2, Byte)
        UsbIOBuffer(1) = CType(0, Byte)
        UsbIOBuffer(2) = CType(16, Byte)
        UsbIOBuffer(3) = CType(FpgaAddress * 2, Byte)

        ndata = UsbTxRequest(4, 64, 30)

        If UsbError = 0 Then
            Array.Copy(UsbIOBuffer, 0, FpgaRxData, 0, 64)
        End If
        Return UsbError
    End Function

    ''' <summary>
    ''' Writes one FPGA register and reads nothing back, so the result depends only on UsbError from
    ''' UsbTxRequest.
    ''' </summary>
    Public Function WriteFpgaReg(ByVal regAddr As Byte, ByVal regData As Byte) As Integer
        Dim ndata As Integer

        UsbIOBuffer(0) = CType(4, Byte)
        UsbIOBuffer(1) = CType(0, Byte)
        UsbIOBuffer(2) = CType(17, Byte)
        UsbIOBuffer(3) = CType(FpgaAddress * 2, Byte)
        UsbIOBuffer(4) = CType(regAddr, Byte)
        UsbIOBuffer(5) = CType(regData, Byte)

        ndata = UsbTxRequest(6, 0, 10)
        Return UsbError
    End Function

    ''' <summary>
    ''' The register value comes back as a single raw byte and is placed in FpgaRxData(0),
    ''' overwriting whatever was there before.
    ''' </summary>
    Public Function ReadFpgaReg(ByVal regAddr As Byte) As Integer
        Dim ndata As Integer

        UsbIOBuffer(0) = CType(3, Byte)
        UsbIOBuffer(1) = CType(0, Byte)
        UsbIOBuffer(2) = CType(18, Byte)
        UsbIOBuffer(3) = CType(FpgaAddress * 2, Byte)
        UsbIOBuffer(4) = CType(regAddr, Byte)

        ndata = UsbTxRequest(5, 1, 10)
        If UsbError = 0 Then
            FpgaRxData(0) = UsbIOBuffer(0)
        End If
        Return UsbError
    End Function

    ''' <summary>
    ''' Sends address and loc under opcode 19 and copies the 64-byte reply into FpgaRxData. This
    ''' shares that array with ReadFpgaRxData, so the last call wins.
    ''' </summary>
    Public Function ReadSnifferData(ByVal address As Byte, ByVal loc As Byte) As Integer
        Dim ndata As Integer

        UsbIOBuffer(0) = CType(4, Byte)
        UsbIOBuffer(1) = CType(0, Byte)
        UsbIOBuffer(2) = CType(19, Byte)
        UsbIOBuffer(3) = CType(FpgaAddress * 2, Byte)
        UsbIOBuffer(4) = CType(address, Byte)
        UsbIOBuffer(5) = CType(loc, Byte)

        ndata = UsbTxRequest(6, 64, 20)

        If UsbError = 0 Then
            Array.Copy(UsbIOBuffer, 0, FpgaRxData, 0, 64)
        End If
        Return UsbError
    End Function

    ''' <summary>
    ''' Requests 8 bytes but keeps only the first, storing it in FpgaRxData(0) even when UsbError is
    ''' non-zero.
    ''' </summary>
    Public Function ReadRxExtra() As Integer
        Dim ndata As Integer

        UsbIOBuffer(0) = CType(2, Byte)
        UsbIOBuffer(1) = CType(0, Byte)
        UsbIOBuffer(2) = CType(20, Byte)
        UsbIOBuffer(3) = CType(9, Byte)

        ndata = UsbTxRequest(4, 8, 10)

        FpgaRxData(0) = UsbIOBuffer(0)

        Return UsbError
    End Function

    ''' <summary>
    ''' Sends the one-byte delay under opcode 21 with no reply expected, and returns UsbError.
    ''' </summary>
    Public Function SetTADelay(ByVal delay As Byte) As Integer
        Dim ndata As Integer

        UsbIOBuffer(0) = CType(2, Byte)
        UsbIOBuffer(1) = CType(0, Byte)
        UsbIOBuffer(2) = CType(21, Byte)
        UsbIOBuffer(3) = CType(delay, Byte)

        ndata = UsbTxRequest(4, 0, 5)

        Return UsbError
    End Function

End Module
