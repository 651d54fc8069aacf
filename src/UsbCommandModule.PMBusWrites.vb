' Writes PMBus byte and word commands for the selected device in two stages. First, the new value
' is stored in the cache Device(SelectedDeviceIndex).Buffer as two-digit hex strings, at a slot
' chosen by the device family. Then, only when OnlineMode is True, a request is packed into the
' shared UsbIOBuffer, sent with UsbTxRequest, and byte 0 of the reply is read back as the NACK
' status. Overloads without a LoopIndex parameter use the module-level SelectedLoopIndex. When
' OnlineMode is False no Return is reached, so each function returns the Integer default, 0, and
' only the cache changes.
Imports System.Threading.Thread
Partial Module UsbCommandModule
#Region "Adapter SMBus Commands"

    ''' <summary>
    ''' Single-byte write on the loop in SelectedLoopIndex. Commands whose family matches neither
    ''' Select branch skip the cache but are still sent when online.
    ''' </summary>
    Public Function pmbWriteByte(ByVal slaveAddress As Byte, _
                                 ByVal command As Byte, _
                                 ByVal byteLow As Byte) As Integer
        Dim BytesWritten As Integer
        Dim TxBuffer(0 To 1) As Byte
        TxBuffer(0) = &HFF : TxBuffer(1) = &HFF
        Dim bufferIndex As Integer

        Select Case Device(SelectedDeviceIndex).Family
            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                ' Each loop owns a 1024-entry block that starts at (loop + 1) * 1024. Offsets 512
                ' and up hold two entries per command code, with the low byte at the even slot.
                ' For example, loop 0 with command &H21 gives 1024 + 512 + 66 = 1602.
                bufferIndex = (SelectedLoopIndex + 1) * 1024 + 512 + (command * 2)
                ' Hex returns uppercase digits without leading zeros, so PadLeft keeps every entry
                ' two characters wide, e.g. 5 becomes "05".
                Device(SelectedDeviceIndex).Buffer(bufferIndex) = Hex(byteLow).PadLeft(2, "0")
            Case "Manhattan", "ManhattanSVID"
                ' A command missing from ManhattanAddressDict leaves the cache untouched, but the
                ' bus write below still happens.
                If ManhattanAddressDict.ContainsKey(command) Then
                    bufferIndex = ManhattanAddressDict(command)
                    Device(SelectedDeviceIndex).Buffer(bufferIndex) = Hex(byteLow).PadLeft(2, "0")
                End If
        End Select

        If OnlineMode = True Then
            Select Case Device(SelectedDeviceIndex).Family
                Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                    ' Byte 0 holds the count of bytes after the two-byte header: 13 bytes are
                    ' filled here, so it is 11. These families prefix a segment carrying the loop
                    ' index at byte 8. From byte 9 on, the same slave/count/command/data layout
                    ' follows that the other branch uses at bytes 3 to 6.
                    UsbIOBuffer(0) = 11
                    UsbIOBuffer(1) = 0
                    UsbIOBuffer(2) = 9
                    UsbIOBuffer(3) = 0
                    UsbIOBuffer(4) = 2

                    UsbIOBuffer(5) = slaveAddress

                    UsbIOBuffer(6) = 2
                    UsbIOBuffer(7) = 0
                    UsbIOBuffer(8) = SelectedLoopIndex

                    UsbIOBuffer(9) = slaveAddress
                    ' Count of bytes that follow the slave address: the command plus one data
                    ' byte.
                    UsbIOBuffer(10) = 2
                    UsbIOBuffer(11) = command
                    UsbIOBuffer(12) = byteLow
                    ' The first argument is the number of UsbIOBuffer bytes filled above, bytes 0
                    ' through 12.
                    BytesWritten = UsbTxRequest(13, 1, 5)

                Case Else
                    ' Families without loops send only the single write segment, 7 bytes in all,
                    ' so byte 0 is 5.
                    UsbIOBuffer(0) = 5
                    UsbIOBuffer(1) = 0
                    UsbIOBuffer(2) = 3

                    UsbIOBuffer(3) = slaveAddress

                    UsbIOBuffer(4) = 2
                    UsbIOBuffer(5) = command
                    UsbIOBuffer(6) = byteLow
                    BytesWritten = UsbTxRequest(7, 1, 5)
            End Select
            ' Byte 0 is read back after the transfer: the NACK position, 0 when every byte was
            ' acknowledged. A NACK is reported as -2; otherwise UsbError is returned as it stands.
            NackPosition = UsbIOBuffer(0)
            If UsbIOBuffer(0) >= 1 Then UsbError = -2
            Return UsbError
        End If
    End Function

    ''' <summary>
    ''' Same as the overload above, except that LoopIndex replaces SelectedLoopIndex in both the
    ''' cache offset and byte 8 of the request. The device is still the one at SelectedDeviceIndex.
    ''' </summary>
    Public Function pmbWriteByte(ByVal slaveAddress As Byte, _
                                 ByVal LoopIndex As Integer, _
                                 ByVal command As Byte, _
                                 ByVal byteLow As Byte) As Integer

        Dim BytesWritten As Integer
        Dim RxByteLow As Byte
        Dim RxByteHigh As Byte
        Dim TxBuffer(0 To 1) As Byte
        TxBuffer(0) = &HFF : TxBuffer(1) = &HFF
        Dim bufferIndex As Integer
        Select Case Device(SelectedDeviceIndex).Family
            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                ' For example, LoopIndex 1 with command &H79 gives 2048 + 512 + 242 = 2802.
                bufferIndex = (LoopIndex + 1) * 1024 + 512 + (command * 2)
                Device(SelectedDeviceIndex).Buffer(bufferIndex) = Hex(byteLow).PadLeft(2, "0")
            Case "Manhattan", "ManhattanSVID"
                If ManhattanAddressDict.ContainsKey(command) Then
                    bufferIndex = ManhattanAddressDict(command)
                    Device(SelectedDeviceIndex).Buffer(bufferIndex) = Hex(byteLow).PadLeft(2, "0")
                End If
        End Select
        
        If OnlineMode = True Then
            Select Case Device(SelectedDeviceIndex).Family
                Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                    UsbIOBuffer(0) = 11
                    UsbIOBuffer(1) = 0
                    UsbIOBuffer(2) = 9
                    UsbIOBuffer(3) = 0
                    UsbIOBuffer(4) = 2

                    UsbIOBuffer(5) = slaveAddress

                    UsbIOBuffer(6) = 2
                    UsbIOBuffer(7) = 0
                    UsbIOBuffer(8) = LoopIndex

                    UsbIOBuffer(9) = slaveAddress
                    UsbIOBuffer(10) = 2
                    UsbIOBuffer(11) = command
                    UsbIOBuffer(12) = byteLow
                    BytesWritten = UsbTxRequest(13, 1, 5)

                Case Else
                    UsbIOBuffer(0) = 5
                    UsbIOBuffer(1) = 0
                    UsbIOBuffer(2) = 3

                    UsbIOBuffer(3) = slaveAddress

                    UsbIOBuffer(4) = 2
                    UsbIOBuffer(5) = command
                    UsbIOBuffer(6) = byteLow
                    BytesWritten = UsbTxRequest(7, 1, 5)
            End Select
            NackPosition = UsbIOBuffer(0)
            If UsbIOBuffer(0) >= 1 Then UsbError = -2
            Return UsbError
        End If
    End Function

    ''' <summary>
    ''' Word write on an explicit loop: byteLow is sent before byteHigh, and both go into the cache
    ''' as separate hex entries.
    ''' </summary>
    Public Function pmbWriteWord(ByVal slaveAddress As Byte, _
                                 ByVal LoopIndex As Integer, _
                                 ByVal command As Byte, _
                                 ByVal byteLow As Byte, _
                                 ByVal byteHigh As Byte) As Integer

        Dim BytesWritten As Integer
        Dim bufferIndex As Integer

        Select Case Device(SelectedDeviceIndex).Family
            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                Select Case command
                    ' With command &H1B, byteLow names the target register code and only byteHigh
                    ' is cached, at the odd slot of that code. For example, loop 0 with byteLow
                    ' &H7A gives 1024 + 512 + 244 + 1 = 1781, and the even slot keeps its old
                    ' value.
                    Case &H1B
                        bufferIndex = (LoopIndex + 1) * 1024 + 512 + (byteLow * 2) + 1
                        Device(SelectedDeviceIndex).Buffer(bufferIndex) = Hex(byteHigh).PadLeft(2, "0")
                    Case Else
                        ' Low byte at the even slot, high byte at the next one. For example, loop
                        ' 1 with command &H21 gives 2626 and 2627.
                        bufferIndex = (LoopIndex + 1) * 1024 + 512 + (command * 2)
                        Device(SelectedDeviceIndex).Buffer(bufferIndex) = Hex(byteLow).PadLeft(2, "0")
                        Device(SelectedDeviceIndex).Buffer(bufferIndex + 1) = Hex(byteHigh).PadLeft(2, "0")
                End Select
            Case "Manhattan", "ManhattanSVID"

                ' For &H1B, only byteLow values &H7A to &H7E are cached, at fixed indices 104 to
                ' 108 that do not follow the code order. Any other byteLow leaves the cache
                ' unchanged.
                If command = &H1B Then
                    Select Case byteLow
                        Case &H7A
                            Device(SelectedDeviceIndex).Buffer(108) = Hex(byteHigh).PadLeft(2, "0")
                        Case &H7B
                            Device(SelectedDeviceIndex).Buffer(106) = Hex(byteHigh).PadLeft(2, "0")
                        Case &H7C
                            Device(SelectedDeviceIndex).Buffer(105) = Hex(byteHigh).PadLeft(2, "0")
                        Case &H7D
                            Device(SelectedDeviceIndex).Buffer(107) = Hex(byteHigh).PadLeft(2, "0")
                        Case &H7E
                            Device(SelectedDeviceIndex).Buffer(104) = Hex(byteHigh).PadLeft(2, "0")
                    End Select
                Else
                    If ManhattanAddressDict.ContainsKey(command) Then
                        bufferIndex = ManhattanAddressDict(command)
                        ' Manhattan entries hold the high byte at the dictionary index and the low
                        ' byte after it, the reverse of the loop-family layout.
                        Device(SelectedDeviceIndex).Buffer(bufferIndex + 1) = Hex(byteLow).PadLeft(2, "0")
                        Device(SelectedDeviceIndex).Buffer(bufferIndex) = Hex(byteHigh).PadLeft(2, "0")
                    End If
                End If

        End Select
                       
        If OnlineMode = True Then
            Select Case Device(SelectedDeviceIndex).Family
                Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                    ' 14 bytes are filled, so byte 0 is 12. Byte 10 becomes 3 to count the command
                    ' plus two data bytes.
                    UsbIOBuffer(0) = 12
                    UsbIOBuffer(1) = 0
                    UsbIOBuffer(2) = 9
                    UsbIOBuffer(3) = 0
                    UsbIOBuffer(4) = 2

                    UsbIOBuffer(5) = slaveAddress

                    UsbIOBuffer(6) = 2
                    UsbIOBuffer(7) = 0
                    UsbIOBuffer(8) = LoopIndex

                    UsbIOBuffer(9) = slaveAddress
                    UsbIOBuffer(10) = 3
                    UsbIOBuffer(11) = command
                    UsbIOBuffer(12) = byteLow
                    UsbIOBuffer(13) = byteHigh
                    ' The length argument grows to 14 because byteHigh occupies byte 13.
                    BytesWritten = UsbTxRequest(14, 1, 5)

                Case Else
                    ' The single-segment word write is 8 bytes long. Byte 4 counts the command and
                    ' both data bytes.
                    UsbIOBuffer(0) = 6
                    UsbIOBuffer(1) = 0
                    UsbIOBuffer(2) = 3

                    UsbIOBuffer(3) = slaveAddress

                    UsbIOBuffer(4) = 3
                    UsbIOBuffer(5) = command
                    UsbIOBuffer(6) = byteLow
                    UsbIOBuffer(7) = byteHigh
                    BytesWritten = UsbTxRequest(8, 1, 5)
            End Select
            ' Read in the same way as in the byte writes: a nonzero NACK position is turned into
            ' -2.
            NackPosition = UsbIOBuffer(0)
            If UsbIOBuffer(0) >= 1 Then UsbError = -2
            Return UsbError
        End If
    End Function

    ''' <summary>
    ''' Word write on the loop in SelectedLoopIndex. Apart from that, the cache layout and request
    ''' framing match the LoopIndex overload above.
    ''' </summary>
    Public Function pmbWriteWord(ByVal slaveAddress As Byte, _
                                 ByVal command As Byte, _
                                 ByVal byteLow As Byte, _
                                 ByVal byteHigh As Byte) As Integer

        Dim BytesWritten As Integer
        Dim bufferIndex As Integer
        Select Case Device(SelectedDeviceIndex).Family
            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                Select Case command
                    Case &H1B
                        ' For example, with SelectedLoopIndex 2 and byteLow &H7C: 3072 + 512 + 248
                        ' + 1 = 3833.
                        bufferIndex = (SelectedLoopIndex + 1) * 1024 + 512 + (byteLow * 2) + 1
                        Device(SelectedDeviceIndex).Buffer(bufferIndex) = Hex(byteHigh).PadLeft(2, "0")
                    Case Else
                        ' Both cache entries are written before any transfer, so they hold the new
                        ' value even if the device NACKs or OnlineMode is False.
                        bufferIndex = (SelectedLoopIndex + 1) * 1024 + 512 + (command * 2)
                        Device(SelectedDeviceIndex).Buffer(bufferIndex) = Hex(byteLow).PadLeft(2, "0")
                        Device(SelectedDeviceIndex).Buffer(bufferIndex + 1) = Hex(byteHigh).PadLeft(2, "0")
                End Select
            Case "Manhattan", "ManhattanSVID"

                If command = &H1B Then
                    Select Case byteLow
                        Case &H7A
                            ' Same fixed Manhattan indices as the LoopIndex overload, since this
                            ' family's cache does not depend on the loop.
                            Device(SelectedDeviceIndex).Buffer(108) = Hex(byteHigh).PadLeft(2, "0")
                        Case &H7B
                            Device(SelectedDeviceIndex).Buffer(106) = Hex(byteHigh).PadLeft(2, "0")
                        Case &H7C
                            Device(SelectedDeviceIndex).Buffer(105) = Hex(byteHigh).PadLeft(2, "0")
                        Case &H7D
                            Device(SelectedDeviceIndex).Buffer(107) = Hex(byteHigh).PadLeft(2, "0")
                        Case &H7E
                            Device(SelectedDeviceIndex).Buffer(104) = Hex(byteHigh).PadLeft(2, "0")
                    End Select
                Else
                    If ManhattanAddressDict.ContainsKey(command) Then
                        bufferIndex = ManhattanAddressDict(command)
                        ' The low byte goes after the dictionary index and the high byte at it.
                        Device(SelectedDeviceIndex).Buffer(bufferIndex + 1) = Hex(byteLow).PadLeft(2, "0")
                        Device(SelectedDeviceIndex).Buffer(bufferIndex) = Hex(byteHigh).PadLeft(2, "0")
                    End If
                End If

        End Select

        If OnlineMode = True Then
            Select Case Device(SelectedDeviceIndex).Family
                Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                    UsbIOBuffer(0) = 12
                    UsbIOBuffer(1) = 0
                    UsbIOBuffer(2) = 9
                    UsbIOBuffer(3) = 0
                    UsbIOBuffer(4) = 2

                    UsbIOBuffer(5) = slaveAddress

                    UsbIOBuffer(6) = 2
                    UsbIOBuffer(7) = 0
                    ' Byte 8 takes SelectedLoopIndex, so changing that variable between calls
                    ' redirects both the cached slot and the bus write.
                    UsbIOBuffer(8) = SelectedLoopIndex

                    UsbIOBuffer(9) = slaveAddress
                    UsbIOBuffer(10) = 3
                    UsbIOBuffer(11) = command
                    UsbIOBuffer(12) = byteLow
                    UsbIOBuffer(13) = byteHigh
                    BytesWritten = UsbTxRequest(14, 1, 5)

                Case Else
                    UsbIOBuffer(0) = 6
                    UsbIOBuffer(1) = 0
                    UsbIOBuffer(2) = 3

                    UsbIOBuffer(3) = slaveAddress

                    UsbIOBuffer(4) = 3
                    UsbIOBuffer(5) = command
                    UsbIOBuffer(6) = byteLow
                    UsbIOBuffer(7) = byteHigh
                    ' Eight bytes: the header, then slave address, count, command, low byte and
                    ' high byte.
                    BytesWritten = UsbTxRequest(8, 1, 5)
            End Select
            NackPosition = UsbIOBuffer(0)
            If UsbIOBuffer(0) >= 1 Then UsbError = -2
            ' Reached only online. Offline callers get 0, because no Return statement runs.
            Return UsbError
        End If
    End Function
#End Region
End Module
