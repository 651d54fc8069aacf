' Writes PMBus-style commands, bytes and words to a slave device over USB, and keeps a hex-string
' copy of the register values it writes. The block writers first store each byte in the selected
' device's Buffer as a two-character hex string, at a position chosen by device family. Only when
' OnlineMode is set do they pack a request into the shared UsbIOBuffer and send it with
' UsbTxRequest. After sending, they copy UsbIOBuffer(0) into NackPosition and map any nonzero
' value to -2. UsbIOBuffer and UsbError are module-wide, so overlapping calls would overwrite each
' other's request bytes.
Imports System.Threading.Thread

Partial Module UsbCommandModule
#Region " Declarations "
#End Region

#Region " Methods -Subroutines: Reading/Writing Bytes/Blocks From SMBUS "

#Region " Methods - Subroutines: Writing Data To Slave_Devices"
    ''' <summary>
    ''' Writes one data byte to a command on the loop in SelectedLoopIndex. Returns 0 when offline;
    ''' otherwise returns the UsbTxRequest result, or -2 when the response byte is nonzero.
    ''' </summary>
    Public Function pmbWriteBlock1(ByVal slaveAddress As Byte, ByVal command As Byte, ByVal data As Byte) As Integer
        Dim Index As Integer
        ' Families that match neither case skip the cache write entirely but still reach the USB
        ' send below.
        Select Case GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family
            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                ' Each loop owns a 1024-entry window starting at (loop+1)*1024, with command data
                ' in its upper half and two entries per command. For loop 0 and command &H21 (33),
                ' the index is 1024 + 512 + 66 = 1602.
                Index = ((GlobalVariables.SelectedLoopIndex + 1) * 1024) + 512 + (command * 2)
                ' Hex adds no leading zero, so padding keeps each entry two characters long: 5
                ' becomes "05" and &HAB stays "AB".
                GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Buffer(Index) = Hex(data).PadLeft(2, "0")
            Case "Manhattan", "ManhattanSVID"
                ' A command missing from ManhattanAddressDict leaves the cache untouched and
                ' raises no error, and the USB write below still goes out.
                If ManhattanAddressDict.ContainsKey(command) Then
                    Index = ManhattanAddressDict(command)
                    GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Buffer(Index) = Hex(data).PadLeft(2, "0")
                End If
        End Select
        ' In offline mode only the cache changes and the method returns 0.
        If GlobalVariables.OnlineMode Then
            Select Case GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family
                Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                    ' For these families the request carries two segments to the same slave
                    ' address: one carrying the loop index in byte 8, then the command segment
                    ' with its single data byte. The first byte, 12, is two less than the 14 bytes
                    ' sent, and that relation holds for every packet in this module.
                    UsbIOBuffer(0) = 12 : UsbIOBuffer(1) = 0 : UsbIOBuffer(2) = 9 : UsbIOBuffer(3) = 0 : UsbIOBuffer(4) = 2
                    UsbIOBuffer(5) = slaveAddress : UsbIOBuffer(6) = 2 : UsbIOBuffer(7) = 0 : UsbIOBuffer(8) = GlobalVariables.SelectedLoopIndex
                    UsbIOBuffer(9) = slaveAddress : UsbIOBuffer(10) = 3 : UsbIOBuffer(11) = command : UsbIOBuffer(12) = 1 : UsbIOBuffer(13) = data
                    UsbError = UsbTxRequest(14, 1, 5)
                ' Other families send only the command segment, with no loop information.
                Case Else
                    UsbIOBuffer(0) = 6 : UsbIOBuffer(1) = 0 : UsbIOBuffer(2) = 3
                    UsbIOBuffer(3) = slaveAddress : UsbIOBuffer(4) = 3 : UsbIOBuffer(5) = command : UsbIOBuffer(6) = 1 : UsbIOBuffer(7) = data
                    UsbError = UsbTxRequest(8, 1, 5)
            End Select
            ' Byte 0 held the nonzero length value before sending, so it reads 0 here only if
            ' UsbTxRequest wrote a response into it. Any value of 1 or more is stored as the NACK
            ' position and turns the result into -2.
            GlobalVariables.NackPosition = UsbIOBuffer(0)
            If UsbIOBuffer(0) >= 1 Then UsbError = -2
            Return UsbError
        End If
        Return 0
    End Function
    ''' <summary>
    ''' Word-write overload that takes the loop explicitly: LoopIndex sets both the cache position
    ''' and the loop byte of the request, while the device is still the one at SelectedDeviceIndex.
    ''' </summary>
    Public Function pmbWriteBlock2(ByVal slaveAddress As Byte, ByVal LoopIndex As Integer, ByVal command As Byte, ByVal byteLow As Byte, ByVal byteHigh As Byte) As Integer

        Dim regBytes() As Byte = {byteLow, byteHigh}
        Dim Index As Integer
        Select Case GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family
            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                ' The low byte goes to Index and the high byte to Index+1; for LoopIndex 1 and
                ' command 0 these are entries 2560 and 2561.
                Index = ((LoopIndex + 1) * 1024) + 512 + (command * 2)
                GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Buffer(Index) = Hex(byteLow).PadLeft(2, "0")
                GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Buffer(Index + 1) = Hex(byteHigh).PadLeft(2, "0")
            Case "Manhattan", "ManhattanSVID"
                If ManhattanAddressDict.ContainsKey(command) Then
                    Index = ManhattanAddressDict(command)
                    ' Manhattan entries are stored the other way round, with the high byte at the
                    ' mapped index and the low byte after it, so code reading this cache must use
                    ' the order that matches the family.
                    GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Buffer(Index + 1) = Hex(byteLow).PadLeft(2, "0")
                    GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Buffer(Index) = Hex(byteHigh).PadLeft(2, "0")
                End If
        End Select
        If GlobalVariables.OnlineMode Then
            Select Case GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family
                Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                    UsbIOBuffer(0) = 13 : UsbIOBuffer(1) = 0 : UsbIOBuffer(2) = 9 : UsbIOBuffer(3) = 0 : UsbIOBuffer(4) = 2
                    ' Same two-segment layout as the byte write, except the command segment
                    ' carries 2 data bytes, low byte first, for 15 bytes in total.
                    UsbIOBuffer(5) = slaveAddress : UsbIOBuffer(6) = 2 : UsbIOBuffer(7) = 0 : UsbIOBuffer(8) = LoopIndex
                    UsbIOBuffer(9) = slaveAddress : UsbIOBuffer(10) = 4 : UsbIOBuffer(11) = command : UsbIOBuffer(12) = 2
                    UsbIOBuffer(13) = byteLow : UsbIOBuffer(14) = byteHigh
                    UsbError = UsbTxRequest(15, 1, 5)
                Case Else
                    UsbIOBuffer(0) = 7 : UsbIOBuffer(1) = 0 : UsbIOBuffer(2) = 3
                    UsbIOBuffer(3) = slaveAddress : UsbIOBuffer(4) = 4 : UsbIOBuffer(5) = command : UsbIOBuffer(6) = 2
                    UsbIOBuffer(7) = byteLow : UsbIOBuffer(8) = byteHigh
                    UsbError = UsbTxRequest(9, 1, 5)
            End Select

            ' A nonzero response byte yields -2 even when UsbTxRequest itself returned success.
            GlobalVariables.NackPosition = UsbIOBuffer(0)
            If UsbIOBuffer(0) >= 1 Then UsbError = -2
            Return UsbError
        End If
        Return 0
    End Function
    ''' <summary>
    ''' Word write to the loop in SelectedLoopIndex; apart from where the loop number comes from, it
    ''' follows the explicit-loop overload step for step.
    ''' </summary>
    Function pmbWriteBlock2(ByVal slaveAddress As Byte, ByVal command As Byte, ByVal byteLow As Byte, ByVal byteHigh As Byte) As Integer
        Dim Index As Integer
        Dim regBytes() As Byte = {byteLow, byteHigh}
        Select Case GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family
            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                ' For example, SelectedLoopIndex 2 and command &H40 (64) give 3072 + 512 + 128 =
                ' 3712.
                Index = ((GlobalVariables.SelectedLoopIndex + 1) * 1024) + 512 + (command * 2)
                GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Buffer(Index) = Hex(byteLow).PadLeft(2, "0")
                GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Buffer(Index + 1) = Hex(byteHigh).PadLeft(2, "0")
            Case "Manhattan", "ManhattanSVID"
                If ManhattanAddressDict.ContainsKey(command) Then
                    Index = ManhattanAddressDict(command)
                    GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Buffer(Index + 1) = Hex(byteLow).PadLeft(2, "0")
                    GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Buffer(Index) = Hex(byteHigh).PadLeft(2, "0")
                End If
        End Select
        If GlobalVariables.OnlineMode Then
            Select Case GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family
                Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                    UsbIOBuffer(0) = 13 : UsbIOBuffer(1) = 0 : UsbIOBuffer(2) = 9 : UsbIOBuffer(3) = 0 : UsbIOBuffer(4) = 2
                    UsbIOBuffer(5) = slaveAddress : UsbIOBuffer(6) = 2 : UsbIOBuffer(7) = 0 : UsbIOBuffer(8) = GlobalVariables.SelectedLoopIndex
                    UsbIOBuffer(9) = slaveAddress : UsbIOBuffer(10) = 4 : UsbIOBuffer(11) = command : UsbIOBuffer(12) = 2
                    UsbIOBuffer(13) = byteLow : UsbIOBuffer(14) = byteHigh
                    UsbError = UsbTxRequest(15, 1, 5)
                Case Else
                    UsbIOBuffer(0) = 7 : UsbIOBuffer(1) = 0 : UsbIOBuffer(2) = 3
                    UsbIOBuffer(3) = slaveAddress : UsbIOBuffer(4) = 4 : UsbIOBuffer(5) = command : UsbIOBuffer(6) = 2
                    UsbIOBuffer(7) = byteLow : UsbIOBuffer(8) = byteHigh
                    UsbError = UsbTxRequest(9, 1, 5)
            End Select

            GlobalVariables.NackPosition = UsbIOBuffer(0)
            If UsbIOBuffer(0) >= 1 Then UsbError = -2
            Return UsbError
        End If
        Return 0
    End Function
    ''' <summary>
    ''' Sends a command code with no data bytes, using SelectedLoopIndex for the loop segment.
    ''' Unlike the block writes, it updates no cache entry and does not check OnlineMode, so it
    ''' attempts the USB transfer even when offline.
    ''' </summary>
    Public Function pmbWriteCommand(ByVal slaveAddress As Byte, ByVal command As Byte) As Integer
        'e.g. Command (&H20, &H40)
        Dim txStatus As Integer
        ' The packet has the same shape as the data writes without the data bytes: 12 bytes with
        ' the loop segment, 6 without.
        Select Case GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family
            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                UsbIOBuffer(0) = 10 : UsbIOBuffer(1) = 0 : UsbIOBuffer(2) = 9 : UsbIOBuffer(3) = 0 : UsbIOBuffer(4) = 2
                UsbIOBuffer(5) = slaveAddress : UsbIOBuffer(6) = 2 : UsbIOBuffer(7) = 0 : UsbIOBuffer(8) = GlobalVariables.SelectedLoopIndex
                UsbIOBuffer(9) = slaveAddress : UsbIOBuffer(10) = 1 : UsbIOBuffer(11) = command
                txStatus = UsbTxRequest(12, 1, 5)
            Case Else
                UsbIOBuffer(0) = 4 : UsbIOBuffer(1) = 0 : UsbIOBuffer(2) = 3
                UsbIOBuffer(3) = slaveAddress : UsbIOBuffer(4) = 1 : UsbIOBuffer(5) = command
                txStatus = UsbTxRequest(6, 1, 5)
        End Select

        ' The status from UsbTxRequest stays in txStatus. UsbError is set here only to -2 when the
        ' response byte is nonzero; otherwise it keeps whatever value it held before the call.
        GlobalVariables.NackPosition = UsbIOBuffer(0)
        If UsbIOBuffer(0) >= 1 Then UsbError = -2
        Return UsbError
    End Function
    ''' <summary>
    ''' Explicit-loop form of the command write: LoopIndex goes into byte 8 in place of
    ''' SelectedLoopIndex, and families without the loop segment ignore it.
    ''' </summary>
    Public Function pmbWriteCommand(ByVal slaveAddress As Byte, ByVal LoopIndex As Integer, ByVal command As Byte) As Integer
        Dim txStatus As Integer
        Select Case GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family
            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                UsbIOBuffer(0) = 10 : UsbIOBuffer(1) = 0 : UsbIOBuffer(2) = 9 : UsbIOBuffer(3) = 0 : UsbIOBuffer(4) = 2
                UsbIOBuffer(5) = slaveAddress : UsbIOBuffer(6) = 2 : UsbIOBuffer(7) = 0 : UsbIOBuffer(8) = LoopIndex
                UsbIOBuffer(9) = slaveAddress : UsbIOBuffer(10) = 1 : UsbIOBuffer(11) = command
                txStatus = UsbTxRequest(12, 1, 5)
            Case Else
                UsbIOBuffer(0) = 4 : UsbIOBuffer(1) = 0 : UsbIOBuffer(2) = 3
                UsbIOBuffer(3) = slaveAddress : UsbIOBuffer(4) = 1 : UsbIOBuffer(5) = command
                txStatus = UsbTxRequest(6, 1, 5)
        End Select

        ' A nonzero response byte gives -2; otherwise the returned value is UsbError as it stood
        ' before this call.
        GlobalVariables.NackPosition = UsbIOBuffer(0)
        If UsbIOBuffer(0) >= 1 Then UsbError = -2
        Return UsbError
    End Function

#End Region

#End Region



End Module
