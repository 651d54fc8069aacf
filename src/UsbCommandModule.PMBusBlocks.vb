' Reads and writes PMBus block commands for a device loop, keeping a per-device cache of
' hex-string register values alongside the hardware. Each method first maps the command onto the
' selected device's Buffer: the Evsanor, Saddleback, Sugarloaf and Rangeley families use a fixed
' per-loop layout, and the Manhattan families use a lookup table with reversed byte order. Only
' when OnlineMode is set does a method then pack a request into the shared UsbIOBuffer, call
' UsbTxRequest, and turn the first reply byte into NackPosition and UsbError. Writes update the
' cache before the bus transaction, so the cache keeps the new value even if the device rejects
' it.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Devices
Imports Microsoft.VisualBasic

Partial Module UsbCommandModule

#Region "Declarations"

    '--- I/O buffer between PC and OpenPower Module   ----------------

#End Region

#Region "Methods"

    ''' <summary>
    ''' Returns byteNumber bytes for commandCode on the given loop; a byteNumber of zero yields an
    ''' empty array. The array starts with the cached values, or zeros when the family or command is
    ''' not mapped. An online reply overwrites it only when UsbError ends at zero. Family and cache
    ''' come from the selected device, while the PMBus address comes from deviceIndex.
    ''' </summary>
    Public Function pmbReadBlock(ByVal deviceIndex As Integer, ByVal loopIndex As Integer, ByVal commandCode As Byte, ByVal byteNumber As Integer) As Byte()
        Dim ByteArray(byteNumber - 1) As Byte
        Dim Emul As Integer
        Emul = 0
        Dim StartByte As Integer = 0
        Select Case GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family
            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                ' Each loop owns a 1024-entry block, starting one block in, and commands sit in
                ' its upper half two entries apart, so commands 0 to 255 all fit. For loop 0 and
                ' command 0x20: 1*1024 + 512 + 32*2 = 1600.
                StartByte = (loopIndex + 1) * 1024 + 512 + commandCode * 2
                For i = 0 To byteNumber - 1
                    ' Cache entries are hex text, so the "&H" prefix lets CByte parse them; an
                    ' entry that is not valid hex throws here.
                    ByteArray(i) = CByte("&H" & GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Buffer(StartByte + i))
                Next
            Case "Manhattan", "ManhattanSVID"
                ' A command missing from ManhattanAddressDict leaves the array all zeros rather
                ' than raising.
                If ManhattanAddressDict.ContainsKey(commandCode) Then
                    StartByte = ManhattanAddressDict(commandCode)
                    For i = 0 To byteNumber - 1
                        ' The Manhattan layout is reversed, so element 0 comes from the last entry
                        ' of the span. For byteNumber 2, element 0 reads StartByte+1 and element 1
                        ' reads StartByte.
                        ByteArray(i) = CByte("&H" & GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Buffer(StartByte + byteNumber - 1 - i))
                    Next
                End If
        End Select

        If GlobalVariables.OnlineMode Then
            Select Case GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family
                Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"

                    ' The first two bytes hold the count of request bytes that follow them, low
                    ' byte first: 13 sent minus 2 gives 11.
                    UsbIOBuffer(0) = 11
                    UsbIOBuffer(1) = Convert.ToByte(0)
                    UsbIOBuffer(2) = Convert.ToByte(9)
                    UsbIOBuffer(3) = Convert.ToByte(0)
                    UsbIOBuffer(4) = Convert.ToByte(2)
                    ' The 7-bit PMBus address is shifted left to form the SMBus write address, and
                    ' the second copy adds 1 as the read bit. Address 0x40 gives 0x80, then 0x81.
                    UsbIOBuffer(5) = GlobalVariables.Device(deviceIndex).LoopNumber(loopIndex).PMBusAddress * 2
                    UsbIOBuffer(6) = Convert.ToByte(2)
                    UsbIOBuffer(7) = Convert.ToByte(0)
                    UsbIOBuffer(8) = Convert.ToByte(loopIndex)
                    UsbIOBuffer(9) = GlobalVariables.Device(deviceIndex).LoopNumber(loopIndex).PMBusAddress * 2 + 1
                    UsbIOBuffer(10) = Convert.ToByte(1)
                    UsbIOBuffer(11) = commandCode
                    UsbIOBuffer(12) = Convert.ToByte(byteNumber + 1)

                    ' The reply length of byteNumber + 2 leaves room for the two leading bytes
                    ' ahead of the data copied out below.
                    Emul = UsbTxRequest(13, byteNumber + 2, SmbDebugLevels.UsbSmbus)


                Case Else
                    ' Short 7-byte form: 5 bytes follow the count. It carries only the write
                    ' address, with no separate read-address byte as in the branch above.
                    UsbIOBuffer(0) = 5
                    UsbIOBuffer(1) = 0
                    UsbIOBuffer(2) = 5
                    UsbIOBuffer(3) = GlobalVariables.Device(deviceIndex).LoopNumber(loopIndex).PMBusAddress * 2
                    UsbIOBuffer(4) = byteNumber + 1
                    UsbIOBuffer(5) = 1
                    UsbIOBuffer(6) = commandCode

                    Emul = UsbTxRequest(7, byteNumber + 2, SmbDebugLevels.UsbSmbus)
            End Select
            ' Any nonzero first reply byte counts as a NACK: its value is kept in NackPosition and
            ' UsbError becomes -2.
            GlobalVariables.NackPosition = UsbIOBuffer(0)
            If UsbIOBuffer(0) >= 1 Then UsbError = -2
            ' Any nonzero UsbError, whatever its source, skips the copy and returns the cached
            ' bytes unchanged.
            If UsbError = 0 Then
                ' Reply data begins after two leading bytes. The cache itself is not refreshed
                ' with what was read.
                Array.Copy(UsbIOBuffer, 2, ByteArray, 0, byteNumber)
                Return ByteArray
            Else
                Return ByteArray
            End If
        Else
            ' Offline, the caller gets the cache contents as they are.
            Return ByteArray
        End If
    End Function

    ''' <summary>
    ''' Writes a block using a caller-supplied address byte, which goes into the request as given
    ''' rather than doubled from a loop's PMBus address. Overload resolution picks this version when
    ''' the first argument is a Byte.
    ''' </summary>
    Public Function pmbWriteBlock(ByVal slaveAddress As Byte, ByVal loopIndex As Integer, ByVal commandCode As Byte, ByVal data() As Byte) As Integer
        Dim Emul As Integer
        Emul = 0
        Dim StartByte As Integer = 0
        Select Case GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family
            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                ' Same cache layout as the read. Data bytes go into consecutive entries from the
                ' command's slot, so a block longer than two bytes runs into the next command's
                ' entries.
                StartByte = (loopIndex + 1) * 1024 + 512 + commandCode * 2
                For i = 0 To data.Length - 1
                    ' Stored as two-digit uppercase hex text, the form the read parses back; 10
                    ' becomes "0A".
                    GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Buffer(StartByte + i) = Hex(data(i)).PadLeft(2, "0")
                Next
            Case "Manhattan", "ManhattanSVID"
                If ManhattanAddressDict.ContainsKey(commandCode) Then
                    StartByte = ManhattanAddressDict(commandCode)

                    For i = 0 To data.Length - 1
                        ' Reversed like the read, so data(0) lands at the highest address of the
                        ' span.
                        GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Buffer(StartByte + data.Length - 1 - i) = Hex(data(i)).PadLeft(2, "0")
                    Next
                End If


        End Select

        If GlobalVariables.OnlineMode Then
            Select Case GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family
                Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                    ' Count of bytes after the two count bytes, split low then high. Three data
                    ' bytes give 14 and 0, matching the 16 bytes sent.
                    UsbIOBuffer(0) = Convert.ToByte((11 + data.Length) Mod 256)
                    UsbIOBuffer(1) = Convert.ToByte((11 + data.Length) \ 256)
                    UsbIOBuffer(2) = Convert.ToByte(9)
                    UsbIOBuffer(3) = Convert.ToByte(0)
                    UsbIOBuffer(4) = Convert.ToByte(2)
                    UsbIOBuffer(5) = Convert.ToByte(slaveAddress)
                    UsbIOBuffer(6) = Convert.ToByte(2)
                    UsbIOBuffer(7) = Convert.ToByte(0)
                    UsbIOBuffer(8) = Convert.ToByte(loopIndex)
                    ' Both address slots take slaveAddress unchanged.
                    UsbIOBuffer(9) = slaveAddress
                    ' Bytes written on the bus: command, count and the data.
                    UsbIOBuffer(10) = Convert.ToByte(2 + data.Length)
                    UsbIOBuffer(11) = commandCode
                    UsbIOBuffer(12) = Convert.ToByte(data.Length)

                    For i As Integer = 0 To data.Length - 1
                        UsbIOBuffer(13 + i) = data(i)
                    Next

                    ' One reply byte is expected, which is read back as the status below.
                    Emul = UsbTxRequest(13 + data.Length, 1, SmbDebugLevels.UsbSmbus)

                Case Else

                    ' Same count rule for the short form: 5 + length bytes follow, and 7 + length
                    ' are sent.
                    UsbIOBuffer(0) = Convert.ToByte((5 + data.Length) Mod 256)
                    UsbIOBuffer(1) = Convert.ToByte((5 + data.Length) \ 256)
                    UsbIOBuffer(2) = Convert.ToByte(3)
                    UsbIOBuffer(3) = Convert.ToByte(slaveAddress)
                    'The number of bytes written: command, count and data
                    UsbIOBuffer(4) = Convert.ToByte(2 + data.Length)
                    'The Command field
                    UsbIOBuffer(5) = commandCode
                    'The Number of Bytes field
                    UsbIOBuffer(6) = Convert.ToByte(data.Length)
                    For i As Integer = 0 To data.Length - 1
                        UsbIOBuffer(7 + i) = data(i)
                    Next
                    Emul = UsbTxRequest(7 + data.Length, 1, SmbDebugLevels.UsbSmbus)

            End Select
            ' As in the read, a nonzero status marks a NACK. The result is UsbError online and 0
            ' offline.
            GlobalVariables.NackPosition = UsbIOBuffer(0)
            If UsbIOBuffer(0) >= 1 Then UsbError = -2
            pmbWriteBlock = UsbError
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Writes a block to the PMBus address of the loop taken from deviceIndex. The family for the
    ''' cache step also comes from deviceIndex. The cache written, and the family that chooses the
    ''' request format, belong to the selected device.
    ''' </summary>
    Public Function pmbWriteBlock(ByVal deviceIndex As Integer, ByVal loopIndex As Integer, ByVal commandCode As Byte, ByVal data() As Byte) As Integer
        Dim Emul As Integer
        Emul = 0
        Dim StartByte As Integer = 0
        Select Case GlobalVariables.Device(deviceIndex).Family
            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                ' MFR_REVISION skips the per-loop formula and goes to the family's own register
                ' address, so its cache slot does not depend on loopIndex.
                If commandCode = PMBUS_COMMANDS.MFR_REVISION Then

                    Select Case GlobalVariables.Device(deviceIndex).Family
                        Case "Evsanor"
                            StartByte = EvsanorRegisterList.Evsanor.PMB_MFR_REVISION.Address
                        Case "EvsanorR1"
                            StartByte = EvsanorR1RegisterList.EvsanorR1.PMB_MFR_REVISION.Address
                        Case "Saddleback"
                            StartByte = SaddlebackRegisterList.Saddleback.PMB_MFR_REVISION.Address
                        Case "SaddlebackR1"
                            StartByte = SaddlebackR1RegisterList.SaddlebackR1.PMB_MFR_REVISION.Address
                        Case "SugarloafR0"
                            StartByte = SugarloafR0RegisterList.SugarloafR0.PMB_MFR_REVISION.Address
                        Case "SugarloafR1"
                            StartByte = SugarloafR1RegisterList.SugarloafR1.PMB_MFR_REVISION.Address
                        Case "Rangeley"
                            StartByte = RangeleyRegisterList.Rangeley.PMB_MFR_REVISION.Address
                    End Select
                Else
                    ' Loop 1, command 0x10 gives 2*1024 + 512 + 16*2 = 2592.
                    StartByte = (loopIndex + 1) * 1024 + 512 + commandCode * 2

                End If

                For i = 0 To data.Length - 1
                    GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Buffer(StartByte + i) = Hex(data(i)).PadLeft(2, "0")
                Next

            Case "Manhattan", "ManhattanSVID"
                If ManhattanAddressDict.ContainsKey(commandCode) Then
                    StartByte = ManhattanAddressDict(commandCode)

                    For i = 0 To data.Length - 1
                        GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Buffer(StartByte + data.Length - 1 - i) = Hex(data(i)).PadLeft(2, "0")
                    Next
                End If


        End Select

        If GlobalVariables.OnlineMode Then

            Select Case GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family
                Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"

                    UsbIOBuffer(0) = Convert.ToByte((11 + data.Length) Mod 256)
                    UsbIOBuffer(1) = Convert.ToByte((11 + data.Length) \ 256)
                    UsbIOBuffer(2) = Convert.ToByte(9)
                    UsbIOBuffer(3) = Convert.ToByte(0)
                    UsbIOBuffer(4) = Convert.ToByte(2)
                    ' Both address slots carry the doubled address without the read bit.
                    UsbIOBuffer(5) = GlobalVariables.Device(deviceIndex).LoopNumber(loopIndex).PMBusAddress * 2
                    UsbIOBuffer(6) = Convert.ToByte(2)
                    UsbIOBuffer(7) = Convert.ToByte(0)
                    UsbIOBuffer(8) = Convert.ToByte(loopIndex)
                    UsbIOBuffer(9) = GlobalVariables.Device(deviceIndex).LoopNumber(loopIndex).PMBusAddress * 2
                    UsbIOBuffer(10) = Convert.ToByte(2 + data.Length)
                    UsbIOBuffer(11) = commandCode
                    UsbIOBuffer(12) = Convert.ToByte(data.Length)

                    For i As Integer = 0 To data.Length - 1
                        UsbIOBuffer(13 + i) = data(i)
                    Next


                    ' Sends 13 + length bytes and expects one reply byte.
                    Emul = UsbTxRequest(13 + data.Length, 1, SmbDebugLevels.UsbSmbus)


                Case Else
                    UsbIOBuffer(0) = Convert.ToByte((5 + data.Length) Mod 256)
                    UsbIOBuffer(1) = Convert.ToByte((5 + data.Length) \ 256)
                    UsbIOBuffer(2) = Convert.ToByte(3)
                    ' The address comes from the loop and is doubled, rather than taken from a
                    ' caller-supplied byte.
                    UsbIOBuffer(3) = GlobalVariables.Device(deviceIndex).LoopNumber(loopIndex).PMBusAddress * 2
                    'The number of bytes written: command, count and data
                    UsbIOBuffer(4) = Convert.ToByte(2 + data.Length)
                    'The Command field
                    UsbIOBuffer(5) = commandCode
                    'The Number of Bytes field
                    UsbIOBuffer(6) = Convert.ToByte(data.Length)
                    For i As Integer = 0 To data.Length - 1
                        UsbIOBuffer(7 + i) = data(i)
                    Next
                    Emul = UsbTxRequest(7 + data.Length, 1, SmbDebugLevels.UsbSmbus)
            End Select
            ' A nonzero first reply byte sets UsbError to -2, which is returned. Offline writes
            ' return 0 after updating only the cache.
            GlobalVariables.NackPosition = UsbIOBuffer(0)
            If UsbIOBuffer(0) >= 1 Then UsbError = -2
            pmbWriteBlock = UsbError
        Else
            Return 0
        End If
    End Function

#End Region

End Module
