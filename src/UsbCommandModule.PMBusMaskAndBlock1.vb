' Builds USB request frames for PMBus writes and for one-byte and two-byte reads, and sends them
' through UsbTxRequest. When no request is sent, the functions read or update the device's cached
' image instead, which is stored as hex strings in Device.Buffer. Each routine picks a frame
' layout by device family. The listed multi-loop families get a longer frame that carries a loop
' index, and every other family gets a short frame. The frame is written into the shared
' UsbIOBuffer, and after the call the same buffer holds the reply. Outcomes also pass through the
' shared UsbError and NackPosition.
Imports BelbeTia.Common


Partial Module UsbCommandModule

#Region "Variable Declarations"

    '### PUBLIC/GENERAL USB VARIABLES ###


#End Region

#Region "Functions"

    ''' <summary>
    ''' The frame is sent only when the selected loop's PMBusOK equals 2; otherwise only the cached
    ''' image is updated. When sent, the function returns UsbError, which is forced to -2 if the
    ''' reply's first byte is nonzero; the cache-only path returns 0.
    ''' </summary>
    Public Function pmbWriteMask(ByVal slaveAddress As Byte, ByVal command As Byte, ByVal byteLow As Byte, ByVal byteHigh As Byte) As Integer
        'Standardized to work with all devices with 00 being device level command
        Dim loopcounter As Integer

        If Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusOK = 2 Then
            Select Case Device(SelectedDeviceIndex).Family
                Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                    ' The size counts the bytes after this two-byte header, so 12 + 2 gives the 14
                    ' passed to UsbTxRequest; the short frame below follows the same rule (6 + 2 =
                    ' 8).
                    UsbIOBuffer(0) = 12 'USB Command Size low byte
                    UsbIOBuffer(1) = 0 'USB Command Size high byte
                    UsbIOBuffer(2) = 9 'PMBCommand
                    UsbIOBuffer(3) = 0
                    UsbIOBuffer(4) = 2        'Commandtype
                    UsbIOBuffer(5) = slaveAddress

                    UsbIOBuffer(6) = 2

                    UsbIOBuffer(7) = 0
                    ' Only this longer frame carries a loop, so Case Else families get no loop
                    ' selection.
                    UsbIOBuffer(8) = SelectedLoopIndex
                    UsbIOBuffer(9) = slaveAddress
                    UsbIOBuffer(10) = 3
                    UsbIOBuffer(11) = command
                    UsbIOBuffer(12) = byteLow
                    UsbIOBuffer(13) = byteHigh

                    loopcounter = UsbTxRequest(14, 1, 5)
                Case Else
                    UsbIOBuffer(0) = 6 'USB Command Size low byte
                    UsbIOBuffer(1) = 0 'USB Command Size high byte
                    UsbIOBuffer(2) = 3 'PMBCommand
                    UsbIOBuffer(3) = slaveAddress
                    UsbIOBuffer(4) = 3      'Commandtype
                    UsbIOBuffer(5) = command
                    UsbIOBuffer(6) = byteLow
                    UsbIOBuffer(7) = byteHigh
                    loopcounter = UsbTxRequest(8, 1, 5)
            End Select

            ' A nonzero first reply byte is treated as a NACK. UsbError is not cleared here, so
            ' when that byte is zero the returned value is whatever UsbTxRequest left in UsbError.
            NackPosition = UsbIOBuffer(0)

            If UsbIOBuffer(0) >= 1 Then UsbError = -2
            Return UsbError
        Else
            Select Case Device(SelectedDeviceIndex).Family
                Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                    ' Each loop owns a 1024-cell block of Device.Buffer, with command slots
                    ' starting 512 cells in and two cells per slot. Here byteLow picks the slot
                    ' and byteHigh fills its second cell. Example: SelectedLoopIndex 0 and byteLow
                    ' &H10 give 1024 + 512 + 32 + 1 = 1569.
                    Dim bufferIndex As Integer = ((SelectedLoopIndex + 1) * 1024) + 512 + byteLow * 2 + 1
                    ' Hex adds no leading zero, so the padding keeps each cell at two digits; for
                    ' example, 5 becomes "05".
                    Device(SelectedDeviceIndex).Buffer(bufferIndex) = Hex(byteHigh).PadLeft(2, "0"c)
                Case "Manhattan", "ManhattanSVID"
                    ' Not Supported!
            End Select
        End If

        Return 0
    End Function

    ''' <summary>
    ''' The cached byte is looked up in every mode but is returned only offline; online the result
    ''' comes from the device's reply.
    ''' </summary>
    Public Function pmbReadBlock1(ByVal slaveAddress As Byte, ByVal command As Byte) As Byte
        Dim byteValue As Byte
        Dim loopcounter As Integer

        Select Case Device(SelectedDeviceIndex).Family
            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                ' This uses the first cell of the command's pair, with the same layout as the
                ' write path. Example: SelectedLoopIndex 1 and command &H21 give 2048 + 512 + 66 =
                ' 2626. The "&H" prefix makes the implicit conversion parse the cell as hex.
                Dim bufferIndex As Integer = ((SelectedLoopIndex + 1) * 1024) + 512 + command * 2
                byteValue = "&H" & Device(SelectedDeviceIndex).Buffer(bufferIndex)
            Case "Manhattan", "ManhattanSVID"
                ' Commands missing from ManhattanAddressDict leave byteValue at 0.
                If ManhattanAddressDict.ContainsKey(command) Then
                    Dim bufferIndex As Integer = ManhattanAddressDict(command)
                    byteValue = "&H" & Device(SelectedDeviceIndex).Buffer(bufferIndex)
                End If
        End Select

        If OnlineMode Then
            Select Case Device(SelectedDeviceIndex).Family
                Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                    UsbIOBuffer(0) = 11 'USB Command Size low byte
                    UsbIOBuffer(1) = 0 'USB Command Size high byte
                    UsbIOBuffer(2) = 9 'PMBCommand
                    UsbIOBuffer(3) = 0
                    UsbIOBuffer(4) = 2 'fixed
                    UsbIOBuffer(5) = slaveAddress
                    UsbIOBuffer(6) = 2
                    UsbIOBuffer(7) = 0
                    UsbIOBuffer(8) = SelectedLoopIndex
                    UsbIOBuffer(9) = slaveAddress + 1
                    UsbIOBuffer(10) = 1
                    UsbIOBuffer(11) = command
                    ' The one-byte and two-byte reads differ only in this field (2 here, 3 in
                    ' pmbReadBlock2), in byte 4 of the short frame, and in UsbTxRequest's second
                    ' argument.
                    UsbIOBuffer(12) = 2
                    loopcounter = UsbTxRequest(13, 3, 5)
                Case Else
                    UsbIOBuffer(0) = 5 'USB Command Size low byte
                    UsbIOBuffer(1) = 0 'USB Command Size high byte
                    UsbIOBuffer(2) = 5 'PMBCommand
                    UsbIOBuffer(3) = slaveAddress
                    UsbIOBuffer(4) = 2 'fixed
                    UsbIOBuffer(5) = 1
                    UsbIOBuffer(6) = command
                    loopcounter = UsbTxRequest(7, 3, 5)
            End Select

            NackPosition = UsbIOBuffer(0)

            If UsbIOBuffer(0) >= 1 Then UsbError = -2
            If UsbError = 0 Then
                ' The data byte sits after the two leading reply bytes. On error this returns 0,
                ' not the cached value.
                Return UsbIOBuffer(2)
            Else
                Return 0
            End If
        Else
            ' Offline reads cannot fail, so any error left from an earlier call is cleared.
            UsbError = 0
            Return byteValue
        End If
    End Function

    ''' <summary>
    ''' This works like the other overload, except that LoopIndex replaces SelectedLoopIndex in both
    ''' the cache offset and frame byte 8. The device is still SelectedDeviceIndex, and the short
    ''' frame carries no loop at all.
    ''' </summary>
    Public Function pmbReadBlock1(ByVal slaveAddress As Byte, ByVal LoopIndex As Integer, ByVal command As Byte) As Byte
        Dim byteValue As Byte
        Dim loopcounter As Integer

        Select Case Device(SelectedDeviceIndex).Family
            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                Dim bufferIndex As Integer = ((LoopIndex + 1) * 1024) + 512 + command * 2
                byteValue = "&H" & Device(SelectedDeviceIndex).Buffer(bufferIndex)
            Case "Manhattan", "ManhattanSVID"
                If ManhattanAddressDict.ContainsKey(command) Then
                    Dim bufferIndex As Integer = ManhattanAddressDict(command)
                    byteValue = "&H" & Device(SelectedDeviceIndex).Buffer(bufferIndex)
                End If
        End Select

        If OnlineMode Then
            Select Case Device(SelectedDeviceIndex).Family
                Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                    UsbIOBuffer(0) = 11 'USB Command Size low byte
                    UsbIOBuffer(1) = 0 'USB Command Size high byte
                    UsbIOBuffer(2) = 9 'PMBCommand
                    UsbIOBuffer(3) = 0
                    UsbIOBuffer(4) = 2 'fixed
                    UsbIOBuffer(5) = slaveAddress
                    UsbIOBuffer(6) = 2
                    UsbIOBuffer(7) = 0
                    UsbIOBuffer(8) = LoopIndex
                    UsbIOBuffer(9) = slaveAddress + 1
                    UsbIOBuffer(10) = 1
                    UsbIOBuffer(11) = command
                    UsbIOBuffer(12) = 2
                    loopcounter = UsbTxRequest(13, 3, 5)
                Case Else
                    UsbIOBuffer(0) = 5 'USB Command Size low byte
                    UsbIOBuffer(1) = 0 'USB Command Size high byte
                    UsbIOBuffer(2) = 5 'PMBCommand
                    UsbIOBuffer(3) = slaveAddress
                    UsbIOBuffer(4) = 2 'fixed
                    UsbIOBuffer(5) = 1
                    UsbIOBuffer(6) = command
                    loopcounter = UsbTxRequest(7, 3, 5)
            End Select

            NackPosition = UsbIOBuffer(0)

            If UsbIOBuffer(0) >= 1 Then UsbError = -2
            If UsbError = 0 Then Return UsbIOBuffer(2) Else Return 0
        Else
            UsbError = 0
            Return byteValue
        End If
    End Function

    ''' <summary>
    ''' Returns a two-element array whose order matches reply bytes UsbIOBuffer(2) and
    ''' UsbIOBuffer(3).
    ''' </summary>
    Public Function pmbReadBlock2(ByVal slaveAddress As Byte, ByVal command As Byte) As Byte()
        Dim byteArray(1) As Byte
        Dim loopCounter As Integer

        Select Case Device(SelectedDeviceIndex).Family
            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                Dim bufferIndex As Integer = ((SelectedLoopIndex + 1) * 1024) + 512 + command * 2

                byteArray(0) = "&H" & Device(SelectedDeviceIndex).Buffer(bufferIndex)
                byteArray(1) = "&H" & Device(SelectedDeviceIndex).Buffer(bufferIndex + 1)
            Case "Manhattan", "ManhattanSVID"
                If ManhattanAddressDict.ContainsKey(command) Then
                    Dim bufferIndex As Integer = ManhattanAddressDict(command)
                    ' Manhattan cells are taken in reverse order compared with the other families,
                    ' so byteArray(0) comes from the second cell.
                    byteArray(0) = "&H" & Device(SelectedDeviceIndex).Buffer(bufferIndex + 1)
                    byteArray(1) = "&H" & Device(SelectedDeviceIndex).Buffer(bufferIndex)
                End If
        End Select

        If OnlineMode Then
            Select Case Device(SelectedDeviceIndex).Family
                Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"

                    UsbIOBuffer(0) = 11 'USB Command Size low byte
                    UsbIOBuffer(1) = 0 'USB Command Size high byte
                    UsbIOBuffer(2) = 9 'PMBCommand
                    UsbIOBuffer(3) = 0
                    UsbIOBuffer(4) = 2 'fixed
                    UsbIOBuffer(5) = slaveAddress
                    UsbIOBuffer(6) = 2
                    UsbIOBuffer(7) = 0
                    UsbIOBuffer(8) = SelectedLoopIndex
                    UsbIOBuffer(9) = slaveAddress + 1
                    UsbIOBuffer(10) = 1
                    UsbIOBuffer(11) = command
                    UsbIOBuffer(12) = 3
                    loopCounter = UsbTxRequest(13, 4, 5)

                Case Else

                    UsbIOBuffer(0) = 5 'USB Command Size low byte
                    UsbIOBuffer(1) = 0 'USB Command Size high byte
                    UsbIOBuffer(2) = 5 'PMBCommand
                    UsbIOBuffer(3) = slaveAddress
                    ' Byte 4 of the short frame is 3 here against 2 for the one-byte read.
                    UsbIOBuffer(4) = 3 'fixed
                    UsbIOBuffer(5) = 1
                    UsbIOBuffer(6) = command
                    loopCounter = UsbTxRequest(7, 4, 5)

            End Select

            NackPosition = UsbIOBuffer(0)

            If UsbIOBuffer(0) >= 1 Then UsbError = -2
            If UsbError = 0 Then
                ' Only a successful reply overwrites the array. On error the caller still gets the
                ' cached pair, or zeros for an unknown Manhattan command, whereas pmbReadBlock1
                ' returns 0.
                Array.Copy(UsbIOBuffer, 2, byteArray, 0, 2)
                Return byteArray
            Else
                Return byteArray
            End If
        Else
            UsbError = 0
            Return byteArray
        End If
    End Function

#End Region

End Module
