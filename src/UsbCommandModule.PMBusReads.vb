' Reads PMBus command values for the selected device, either over USB or from the device's cached
' register image held as hex text in Device(...).Buffer. Every read first computes a fallback from
' that cache, using a layout that depends on the device Family. When ONLINEMODE is set, it then
' builds a request frame in the shared UsbIOBuffer, sends it with UsbTxRequest, and reads the
' reply from that same buffer. Byte 0 of the reply is stored in GlobalVariables.NackPosition, and
' any nonzero value forces UsbError to -2. Because every function overwrites UsbIOBuffer, only one
' request may be in flight at a time.
Partial Module UsbCommandModule

    ' *********************************************************************************
    '
    '   PMBUS INSTRUCTIONS -  bulk read and write instructions
    '
    ' *********************************************************************************

    ' *** pmbReadByte ****
    Public Function pmbReadByte(ByVal slaveAddress As Byte, ByVal LoopIndex As Integer, ByVal command As Byte) As Byte
        Dim value As Byte
        Dim addr As Integer
        Dim result As Integer

        ' The cached byte is computed before the online check, so offline calls still get a value;
        ' families that match no case leave value at 0.
        Select Case Device(GlobalVariables.SelectedDeviceIndex).Family
            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                ' Each loop owns a 1024-byte block starting at loop 1, with commands at offset
                ' &H200 and two cache entries per command; for LoopIndex 0 and command &H8B: 1024
                ' + 512 + 278 = 1814.
                addr = (LoopIndex + 1) * 1024 + &H200 + (command * 2)
                ' Buffer entries are hex text, so "3F" becomes 63; an entry that is not valid hex
                ' of at most two digits makes CByte throw.
                value = CByte("&H" & Device(GlobalVariables.SelectedDeviceIndex).Buffer(addr))
            Case "Manhattan", "ManhattanSVID"
                ' A command missing from ManhattanAddressDict is not an error here, and value
                ' simply stays 0.
                If ManhattanAddressDict.ContainsKey(command) Then
                    addr = ManhattanAddressDict(command)
                    value = CByte("&H" & Device(GlobalVariables.SelectedDeviceIndex).Buffer(addr))
                End If
            Case Else
        End Select

        If ONLINEMODE Then
            Select Case Device(SelectedDeviceIndex).Family
                Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                    ' These families use the 13-byte frame, which carries LoopIndex in byte 8 as
                    ' the page, ahead of the actual command read.
                    UsbIOBuffer(0) = &HB : UsbIOBuffer(1) = 0
                    UsbIOBuffer(2) = &H9 : UsbIOBuffer(3) = 0
                    UsbIOBuffer(4) = &H2
                    UsbIOBuffer(5) = slaveAddress
                    UsbIOBuffer(6) = &H2 : UsbIOBuffer(7) = 0
                    UsbIOBuffer(8) = LoopIndex
                    ' The read address is the write address plus one, so callers pass the even
                    ' write form of the device address.
                    UsbIOBuffer(9) = slaveAddress + 1
                    UsbIOBuffer(10) = &H1
                    UsbIOBuffer(11) = command
                    UsbIOBuffer(12) = &H1 ' byteCount
                    ' rxLen is the byte count plus one because the reply carries a status byte in
                    ' front of the data.
                    result = UsbTxRequest(13, 2, &H5) ' txLen=13, rxLen=2, dwTimeout=5sec
                ' All other families use the shorter 7-byte frame with no page byte, so LoopIndex
                ' has no effect on the request.
                Case Else
                    UsbIOBuffer(0) = &H5 : UsbIOBuffer(1) = 0
                    UsbIOBuffer(2) = &H5
                    UsbIOBuffer(3) = slaveAddress
                    UsbIOBuffer(4) = &H1 ' byteCount
                    UsbIOBuffer(5) = &H1
                    UsbIOBuffer(6) = command
                    result = UsbTxRequest(7, 2, &H5) ' txLen=7, rxLen=2, dwTimeout=5sec
            End Select
            ' After UsbTxRequest, byte 0 holds the reply status rather than the header that was
            ' sent.
            GlobalVariables.NackPosition = UsbIOBuffer(0)
            If UsbIOBuffer(0) >= 1 Then UsbError = -2 ' pmbus device nack'd a cmd byts...
            If UsbError = 0 Then
                Return UsbIOBuffer(1)
            Else
                ' A failed read returns 0, which looks the same as a real zero, so callers must
                ' check UsbError.
                Return 0
            End If

        Else
            ' can get here if USB port replugged but GUI not restarted
            ' simulate reading from a simulated device
            UsbError = 0
            Return value
        End If
    End Function

    ' *** pmbReadWord ****
    Public Function pmbReadWord(ByVal slaveAddress As Byte, ByVal LoopIndex As Integer, ByVal command As Byte) As Byte()
        Dim value As Byte()
        ' ReDim value(1) gives two elements, indexes 0 and 1, which both start at 0 and serve as
        ' the result when nothing overwrites them.
        ReDim value(1)
        Dim addr As Integer
        Dim result As Integer

        Select Case Device(GlobalVariables.SelectedDeviceIndex).Family
            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                ' The low-addressed cache entry fills value(0); for LoopIndex 1 and command &H21
                ' the bytes come from 2048 + 512 + 66 = 2626 and 2627.
                addr = (LoopIndex + 1) * 1024 + &H200 + (command * 2)
                value(0) = CByte("&H" & Device(GlobalVariables.SelectedDeviceIndex).Buffer(addr))
                value(1) = CByte("&H" & Device(GlobalVariables.SelectedDeviceIndex).Buffer(addr + 1))
            Case "Manhattan", "ManhattanSVID"
                If ManhattanAddressDict.ContainsKey(command) Then
                    addr = ManhattanAddressDict(command)
                    ' Manhattan cache words are stored with the bytes reversed relative to the
                    ' Evsanor families, so addr + 1 fills value(0).
                    value(0) = CByte("&H" & Device(GlobalVariables.SelectedDeviceIndex).Buffer(addr + 1))
                    value(1) = CByte("&H" & Device(GlobalVariables.SelectedDeviceIndex).Buffer(addr))
                End If
            Case Else
        End Select

        If ONLINEMODE Then
            Select Case Device(SelectedDeviceIndex).Family
                Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                    UsbIOBuffer(0) = &HB : UsbIOBuffer(1) = 0
                    UsbIOBuffer(2) = &H9 : UsbIOBuffer(3) = 0
                    UsbIOBuffer(4) = &H2
                    UsbIOBuffer(5) = slaveAddress
                    UsbIOBuffer(6) = &H2 : UsbIOBuffer(7) = 0
                    UsbIOBuffer(8) = LoopIndex
                    UsbIOBuffer(9) = slaveAddress + 1
                    UsbIOBuffer(10) = &H1
                    UsbIOBuffer(11) = command
                    UsbIOBuffer(12) = &H2 ' byteCount
                    ' The byte count of 2 in the frame and an rxLen of 3 must agree, since exactly
                    ' two data bytes are copied out of the reply.
                    result = UsbTxRequest(13, 3, &H5) ' txLen=13, rxLen=3, dwTimeout=5sec
                Case Else
                    UsbIOBuffer(0) = &H5 : UsbIOBuffer(1) = 0
                    UsbIOBuffer(2) = &H5
                    UsbIOBuffer(3) = slaveAddress
                    UsbIOBuffer(4) = &H2 ' byteCount
                    UsbIOBuffer(5) = &H1
                    UsbIOBuffer(6) = command
                    result = UsbTxRequest(7, 3, &H5) ' txLen=7, rxLen=3, dwTimeout=5sec
            End Select
            GlobalVariables.NackPosition = UsbIOBuffer(0)
            If UsbIOBuffer(0) >= 1 Then UsbError = -2 ' pmbus device nack'd a cmd byte
            If UsbError = 0 Then
                ' Reply bytes 1 and 2 are copied in order, so value(0) is the first byte the
                ' device returned.
                Array.Copy(UsbIOBuffer, 1, value, 0, 2)
                Return value
            Else
                ' On failure the array still holds the cached bytes, or zeros, rather than device
                ' data, so UsbError is the only failure signal.
                Return value
            End If

        Else
            ' can get here if USB port replugged but GUI not restarted
            ' simulate reading from a simulated device
            UsbError = 0
            Return value
        End If
    End Function

    ' *** pmbReadWord ****
    Public Function pmbReadWord(ByVal slaveAddress As Byte, ByVal command As Byte) As Byte()
        Dim value As Byte()
        ReDim value(1)
        Dim addr As Integer
        Dim result As Integer

        Select Case Device(GlobalVariables.SelectedDeviceIndex).Family
            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                ' This overload takes the loop from GlobalVariables.SelectedLoopIndex, so it reads
                ' whichever loop is currently selected at the time of the call.
                addr = (GlobalVariables.SelectedLoopIndex + 1) * 1024 + &H200 + (command * 2)
                value(0) = CByte("&H" & Device(GlobalVariables.SelectedDeviceIndex).Buffer(addr))
                value(1) = CByte("&H" & Device(GlobalVariables.SelectedDeviceIndex).Buffer(addr + 1))
            Case "Manhattan", "ManhattanSVID"
                If ManhattanAddressDict.ContainsKey(command) Then
                    addr = ManhattanAddressDict(command)
                    value(0) = CByte("&H" & Device(GlobalVariables.SelectedDeviceIndex).Buffer(addr + 1))
                    value(1) = CByte("&H" & Device(GlobalVariables.SelectedDeviceIndex).Buffer(addr))
                End If
            Case Else
        End Select

        If ONLINEMODE Then
            Select Case Device(SelectedDeviceIndex).Family
                Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                    UsbIOBuffer(0) = &HB : UsbIOBuffer(1) = 0
                    UsbIOBuffer(2) = &H9 : UsbIOBuffer(3) = 0
                    UsbIOBuffer(4) = &H2
                    UsbIOBuffer(5) = slaveAddress
                    UsbIOBuffer(6) = &H2 : UsbIOBuffer(7) = 0
                    ' The same global sets the page byte, so the cache address and the device page
                    ' always refer to the same loop.
                    UsbIOBuffer(8) = GlobalVariables.SelectedLoopIndex
                    UsbIOBuffer(9) = slaveAddress + 1
                    UsbIOBuffer(10) = &H1
                    UsbIOBuffer(11) = command
                    UsbIOBuffer(12) = &H2 ' byteCount
                    result = UsbTxRequest(13, 3, &H5) ' txLen=13, rxLen=3, dwTimeout=5sec
                Case Else
                    UsbIOBuffer(0) = &H5 : UsbIOBuffer(1) = 0
                    UsbIOBuffer(2) = &H5
                    UsbIOBuffer(3) = slaveAddress
                    UsbIOBuffer(4) = &H2 ' byteCount
                    UsbIOBuffer(5) = &H1
                    UsbIOBuffer(6) = command
                    result = UsbTxRequest(7, 3, &H5) ' txLen=7, rxLen=3, dwTimeout=5sec
            End Select
            GlobalVariables.NackPosition = UsbIOBuffer(0)
            If UsbIOBuffer(0) >= 1 Then UsbError = -2 ' pmbus device nack'd a cmd byte
            If UsbError = 0 Then
                Array.Copy(UsbIOBuffer, 1, value, 0, 2)
                Return value
            Else
                Return value
            End If

        Else
            ' can get here if USB port replugged but GUI not restarted
            ' simulate reading from a simulated device
            UsbError = 0
            Return value
        End If
    End Function

    ' *** pmbPageRead ****
    Public Function pmbPageReadWord(ByVal slaveAddress As Byte, ByVal page As Byte, ByVal command As Byte) As Byte()
        ' This read has no cache fallback and no ONLINEMODE check, so it always sends the 13-byte
        ' frame whatever the device family.
        Dim value As Byte()
        ReDim value(1)
        Dim result As Integer

        UsbIOBuffer(0) = &HB : UsbIOBuffer(1) = 0
        UsbIOBuffer(2) = &H9 : UsbIOBuffer(3) = 0
        UsbIOBuffer(4) = &H2
        UsbIOBuffer(5) = slaveAddress
        UsbIOBuffer(6) = &H2 : UsbIOBuffer(7) = 0
        ' The page comes from the caller instead of a loop index, so any page can be read without
        ' changing SelectedLoopIndex.
        UsbIOBuffer(8) = page
        UsbIOBuffer(9) = slaveAddress + 1
        UsbIOBuffer(10) = &H1
        UsbIOBuffer(11) = command
        UsbIOBuffer(12) = &H2 ' byteCount
        result = UsbTxRequest(13, 3, &H5) ' txLen=13, rxLen=3, dwTimeout=5sec

        GlobalVariables.NackPosition = UsbIOBuffer(0)
        If UsbIOBuffer(0) >= 1 Then UsbError = -2 ' pmbus device nack'd a cmd byte
        If UsbError = 0 Then
            Array.Copy(UsbIOBuffer, 1, value, 0, 2)
            Return value
        Else
            ' The array was never filled on this path, so a failed read returns two zero bytes.
            Return value
        End If

    End Function

    ' *** Bulk read: returns the number of requested bytes ***
    ' note: if have address and number of needed bytes will zero out shadow config memory first
    '       old config memory does not automatically zero out after write so addresses not written a
    '       second time will have 0xAA pattern and will confuse bitFieldSize, freqIndex & tableIndexs
    Public Function pmbRead(ByVal deviceIndex As Integer, ByVal loopIndex As Integer, ByVal command As Byte, ByVal numberOfReadBytes As Integer) As Byte()
        ' mem has exactly numberOfReadBytes elements; a count of 0 gives an empty array.
        Dim mem(numberOfReadBytes - 1) As Byte
        Dim addr As Integer
        Dim result As Integer

        Select Case Device(deviceIndex).Family
            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                addr = (loopIndex + 1) * 1024 + &H200 + (command * 2)
                ' Consecutive cache entries are read from the computed address, so a 4-byte read
                ' of command 5 on loop 0 uses entries 1546 through 1549.
                For i = 0 To numberOfReadBytes - 1
                    mem(i) = CByte("&H" & Device(deviceIndex).Buffer(addr + i))
                Next
            Case "Manhattan", "ManhattanSVID"
                If ManhattanAddressDict.ContainsKey(command) Then
                    addr = ManhattanAddressDict(command)
                    ' Only one or two bytes come from the Manhattan cache, swapped for words as in
                    ' pmbReadWord; any further elements of mem stay zero.
                    If numberOfReadBytes = 1 Then
                        mem(0) = CByte("&H" & Device(deviceIndex).Buffer(addr))
                    Else
                        mem(0) = CByte("&H" & Device(deviceIndex).Buffer(addr + 1))
                        mem(1) = CByte("&H" & Device(deviceIndex).Buffer(addr))
                    End If
                End If
            Case Else
        End Select

        If ONLINEMODE Then
            Select Case Device(deviceIndex).Family
                Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                    ' Command 0 is sent with the short frame even for these families, so no page
                    ' byte is written before it is read.
                    If command = 0 Then
                        UsbIOBuffer(0) = &H5 : UsbIOBuffer(1) = 0
                        UsbIOBuffer(2) = &H5
                        UsbIOBuffer(3) = Device(deviceIndex).LoopNumber(loopIndex).PMBusAddress * 2
                        UsbIOBuffer(4) = numberOfReadBytes
                        UsbIOBuffer(5) = &H1
                        UsbIOBuffer(6) = command
                        ' The reply length grows with the request, one status byte plus
                        ' numberOfReadBytes data bytes.
                        result = UsbTxRequest(7, numberOfReadBytes + 1, &H5)
                    Else
                        UsbIOBuffer(0) = &HB : UsbIOBuffer(1) = 0
                        UsbIOBuffer(2) = &H9 : UsbIOBuffer(3) = 0
                        UsbIOBuffer(4) = &H2
                        UsbIOBuffer(5) = Device(deviceIndex).LoopNumber(loopIndex).PMBusAddress * 2
                        UsbIOBuffer(6) = &H2 : UsbIOBuffer(7) = 0
                        UsbIOBuffer(8) = loopIndex
                        UsbIOBuffer(9) = Device(deviceIndex).LoopNumber(loopIndex).PMBusAddress * 2 + 1
                        UsbIOBuffer(10) = &H1
                        UsbIOBuffer(11) = command
                        UsbIOBuffer(12) = numberOfReadBytes ' byteCount
                        result = UsbTxRequest(13, numberOfReadBytes + 1, &H5) ' txLen=13, rxLen=numberOfReadBytes+1, dwTimeout=5sec
                    End If
                Case Else
                    UsbIOBuffer(0) = &H5 : UsbIOBuffer(1) = 0
                    UsbIOBuffer(2) = &H5
                    UsbIOBuffer(3) = Device(deviceIndex).LoopNumber(loopIndex).PMBusAddress * 2
                    UsbIOBuffer(4) = numberOfReadBytes
                    UsbIOBuffer(5) = &H1
                    UsbIOBuffer(6) = command
                    result = UsbTxRequest(7, numberOfReadBytes + 1, &H5) ' txLen=7, rxLen=numberOfReadBytes+1, dwTimeout=5sec
            End Select
            GlobalVariables.NackPosition = UsbIOBuffer(0)
            If UsbIOBuffer(0) >= 1 Then UsbError = -2 ' pmbus device nack'd a cmd byte
            If UsbError = 0 Then
                ' Exactly numberOfReadBytes bytes after the status byte are copied, which replaces
                ' the cached bytes in mem.
                Array.Copy(UsbIOBuffer, 1, mem, 0, numberOfReadBytes)
                Return mem
            Else
                ' On failure mem still holds whatever the cache supplied, so the bytes alone do
                ' not show that the read failed.
                Return mem
            End If

        Else
            ' can get here if USB port replugged but GUI not restarted
            ' simulate reading from a simulated device
            UsbError = 0
            ' Offline, the cached bytes are returned and UsbError is cleared, so callers see a
            ' successful read.
            Return mem
        End If
    End Function

End Module
