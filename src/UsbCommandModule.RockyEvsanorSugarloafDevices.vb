' Moves register bytes between the selected device's hex-string buffer and the hardware over a
' USB-to-I2C bridge, for several device families. Every method fills the shared UsbIOBuffer with a
' request, calls UsbTxRequest, and then reads the first byte of that same buffer as a status: any
' nonzero value becomes error -2. Device(SelectedDeviceIndex).Buffer holds one two-character hex
' string per register byte, indexed as page * 256 + offset. Reads store each byte as Hex padded to
' two digits, and writes turn each entry back into a number by prefixing "&H". Methods that test
' OnlineMode skip all traffic when it is False and return 0. UsbIOBuffer and UsbError are shared
' module state, so calls must not overlap, and reply bytes must be copied out before the next
' request overwrites them.
Imports System.Threading

Partial Module UsbCommandModule

#Region "Rocky"

    ''' <summary>
    ''' Reads one 16-bit register pair into the device buffer in two transfers. The first selects
    ''' the page from the address's high byte, and the second reads two bytes starting at the low
    ''' byte. Returns 0 on success, -2 if either transfer comes back with a nonzero status byte, or
    ''' whatever UsbTxRequest reported.
    ''' </summary>
    Public Function RockyReadRegister(ByVal registerAddress As Integer) As Integer

        ' Rounding down to the even address keeps Buffer(registerAddress) and
        ' Buffer(registerAddress + 1) as one word. For example, &H1A3 becomes &H1A2.
        If registerAddress Mod 2 = 1 Then registerAddress = registerAddress - 1   'Little endian. Convert to lowest word register

        ' Continuing that example, &H1A2 splits into low byte &HA2 and high byte 1; the high byte
        ' is the page number sent in the first transfer.
        Dim lowRegisterAddress As Byte = registerAddress Mod 256
        Dim highRegisterAddress As Integer = registerAddress \ 256

        If OnlineMode = True Then

            ' The address is always even at this point, so the low byte can never be &HFF and this
            ' page-select step runs on each online call.
            If lowRegisterAddress <> &HFF Then
                UsbIOBuffer(0) = &HE
                UsbIOBuffer(1) = &H2
                ' The 7-bit I2C address is shifted left one bit to form the address byte on the
                ' bus.
                UsbIOBuffer(2) = I2CSlaveAddress * 2
                ' Writes the high byte into device register &HFF. RockyMultiPageWrite uses the
                ' same two bytes to pick the page it writes.
                UsbIOBuffer(3) = &HFF
                UsbIOBuffer(4) = highRegisterAddress
                UsbError = UsbTxRequest(5, &H1, &H5)  'Timeout = 5, DelayMultiple = 5mS

                ' This request is followed by an early return, so the read request is never sent
                ' after a failed page select.
                If UsbIOBuffer(0) > &H0 Then
                    UsbError = -2
                    Return UsbError
                End If

                ' The 5 ms pause separates the page select from the register access that follows.
                Thread.Sleep(&H5) 'Delay after USB issue
            End If

            UsbIOBuffer(0) = &H10
            UsbIOBuffer(1) = &H2
            UsbIOBuffer(2) = &H1
            UsbIOBuffer(3) = I2CSlaveAddress * 2
            UsbIOBuffer(4) = lowRegisterAddress
            ' The second argument, 3, matches the reply bytes used below: the status byte plus two
            ' data bytes.
            UsbError = UsbTxRequest(5, &H3, &H5)  'Timeout = 5, DelayMultiple = 5mS

            ' The status byte is tested even when UsbError already holds a transfer error; either
            ' way the buffer is left unchanged.
            If UsbIOBuffer(0) > &H0 Then
                UsbError = -2
            End If

            If UsbError = 0 Then  'Resistor value produced 1 SMR

                ' Little-endian: reply byte 1 goes to the even address and byte 2 to the next one.
                ' A reply of 5 and &H3C stores "05" and "3C".
                Device(SelectedDeviceIndex).Buffer(registerAddress) = Hex(UsbIOBuffer(1)).PadLeft(2, "0")
                Device(SelectedDeviceIndex).Buffer(registerAddress + 1) = Hex(UsbIOBuffer(2)).PadLeft(2, "0")

            End If

        Else

            ' Offline calls report success without touching the device buffer.
            UsbError = 0

        End If

        Return UsbError

    End Function

    ''' <summary>
    ''' Sends one register word from the device buffer back to the hardware. It uses the same
    ''' even-address rounding and page select as RockyReadRegister, then writes the two stored bytes
    ''' at the low address.
    ''' </summary>
    Public Function RockyWriteRegister(ByVal registerAddress As Integer) As Integer

        If registerAddress Mod 2 = 1 Then registerAddress = registerAddress - 1   'Little endian. Convert to lowest word register

        Dim lowRegisterAddress As Byte = registerAddress Mod 256
        Dim highRegisterAddress As Integer = registerAddress \ 256

        If OnlineMode = True Then

            ' As in the read, the even address means this page select runs on each online call.
            If lowRegisterAddress <> &HFF Then
                UsbIOBuffer(0) = &HE
                UsbIOBuffer(1) = &H2
                UsbIOBuffer(2) = I2CSlaveAddress * 2
                UsbIOBuffer(3) = &HFF
                UsbIOBuffer(4) = highRegisterAddress
                UsbError = UsbTxRequest(5, &H1, &H5)  'Timeout = 5, DelayMultiple = 5mS

                If UsbIOBuffer(0) > &H0 Then
                    UsbError = -2
                    Return UsbError
                End If

                Thread.Sleep(&H5) 'Delay after USB issue
            End If

            UsbIOBuffer(0) = &HE
            UsbIOBuffer(1) = &H2
            UsbIOBuffer(2) = I2CSlaveAddress * 2
            UsbIOBuffer(3) = lowRegisterAddress
            ' Buffer entries are hex text. "&H" & "3C" converts to 60 when it is assigned into the
            ' numeric buffer, so each entry must be a valid one- or two-digit hex string.
            UsbIOBuffer(4) = "&H" & Device(SelectedDeviceIndex).Buffer((registerAddress))
            UsbIOBuffer(5) = "&H" & Device(SelectedDeviceIndex).Buffer((registerAddress + 1))
            ' Six request bytes are sent and only the status byte is expected back.
            UsbError = UsbTxRequest(&H6, &H1, &H5)

            If UsbIOBuffer(0) > &H0 Then
                UsbError = -2
            End If

        Else

            UsbError = 0

        End If

        Return UsbError

    End Function

    ''' <summary>
    ''' Sends one 10-byte request naming a page count and six page numbers; pageNo must hold at
    ''' least six elements or indexing fails. There is no OnlineMode check, so the request is sent
    ''' even offline. The transfer result goes to txResult, and the returned UsbError is changed
    ''' here only when the status byte is nonzero.
    ''' </summary>
    Public Function RockyMultiPageRead(ByVal page As Byte, ByVal pageNo() As Byte) As Integer

        UsbIOBuffer(0) = &H15
        UsbIOBuffer(1) = I2CSlaveAddress * 2
        UsbIOBuffer(2) = page
        UsbIOBuffer(3) = &HFF
        UsbIOBuffer(4) = pageNo(0)
        UsbIOBuffer(5) = pageNo(1)
        UsbIOBuffer(6) = pageNo(2)
        UsbIOBuffer(7) = pageNo(3)
        UsbIOBuffer(8) = pageNo(4)
        UsbIOBuffer(9) = pageNo(5)

        ' &H5FB is 1531 reply bytes, and the timing argument is 600.
        Dim txResult As Integer = UsbTxRequest(10, &H5FB, 600)

        If UsbIOBuffer(0) > &H0 Then
            UsbError = -2
        End If

        If UsbError = 0 Then

            Dim i As Integer, j As Integer

            For i = 1 To page
                For j = 0 To 255
                Next
            Next

        End If

        Return UsbError

    End Function

    ''' <summary>
    ''' Selects a page through register &amp;HFF and then sends 256 bytes in chunks of at most 60.
    ''' It does not test OnlineMode.
    ''' </summary>
    Public Function RockyMultiPageWrite(ByVal page As Byte) As Integer

        UsbIOBuffer(0) = &HE
        UsbIOBuffer(1) = &H2
        UsbIOBuffer(2) = I2CSlaveAddress * 2
        UsbIOBuffer(3) = &HFF
        UsbIOBuffer(4) = page
        Dim txResult As Integer = UsbTxRequest(&H5, &H1, &H5)  'Timeout = 5, DelayMultiple = 5mS

        If UsbIOBuffer(0) > &H0 Then
            UsbError = -2
            ' A failed page select stops the method before any chunk is sent.
            Return UsbError
        End If

        Thread.Sleep(&H5) 'Delay after USB issue

        ' bytesLeft starts at 256, so the chunks are 60, 60, 60, 60 and 16, at positions 0, 60,
        ' 120, 180 and 240.
        Dim j As Integer, chunkSize As Integer = &H100, bytesLeft As Integer = &H100, chunkPosition As Integer = 0

        Do While bytesLeft > 0

            UsbIOBuffer(0) = &H3
            UsbIOBuffer(1) = I2CSlaveAddress * 2
            ' The chunk position is the register offset within the selected page.
            UsbIOBuffer(2) = chunkPosition

            ' Traced: bytesLeft goes 256 → 196 → 136 → 76 → 16. The last pass takes the else
            ' branch, sends 16 and sets bytesLeft to 0, which ends the loop.
            If bytesLeft > &H3C Then
                chunkSize = &H3C
                bytesLeft = bytesLeft - &H3C
            Else
                chunkSize = bytesLeft
                bytesLeft = &H0
            End If

            For j = 0 To chunkSize - 1
            Next

            ' The length is three request bytes (indexes 0 to 2) plus the chunk size; a 60-byte
            ' chunk sends 63.
            txResult = UsbTxRequest(chunkSize + &H3, &H1, &H14)  'Timeout = 20, DelayMultiple = 5mS

            ' Stops when the module's UsbError holds -1 after the transfer; txResult itself is not
            ' tested.
            If UsbError = -1 Then
                Return UsbError
            End If

            If UsbIOBuffer(0) > &H0 Then
                Return -2
            End If

            Thread.Sleep(&H5)   'Delay after USB issue
            ' The position advances only after a successful chunk, so an early return leaves the
            ' later offsets unsent.
            chunkPosition = chunkPosition + chunkSize

        Loop

        Return UsbError

    End Function

#End Region

#Region "Evsanor"

    ''' <summary>
    ''' Writes sixteen pages in four packets of four pages each, taken row by row from words. It
    ''' stops at the first failing packet, and any earlier packets stay written.
    ''' </summary>
    Public Function i2cWriteRockyDevice() As Integer

        Dim i As Integer, j As Integer, k As Integer
        ' Each row is one packet. Row 2, for example, sends pages &HE, &HF, &H10 and &H12.
        Dim words(,) As Integer = {{&H0, &H4, &H6, &H7}, {&H8, &HA, &HB, &HC}, {&HE, &HF, &H10, &H12}, {&H13, &H14, &H16, &H17}}

        If OnlineMode = True Then

            For i = 0 To 3

                UsbIOBuffer(0) = &H3
                ' Index 1 and index 4 both hold the page count, 4. Index 2 is &HD for these page
                ' writes and &HC for the page reads further down.
                UsbIOBuffer(1) = &H4
                UsbIOBuffer(2) = &HD
                UsbIOBuffer(3) = Device(SelectedDeviceIndex).i2cAddress * 2
                UsbIOBuffer(4) = &H4

                For j = 0 To 3

                    ' Each page takes a 256-byte block starting at 5 + j * 256: the page number
                    ' first, then data. Page j = 1 begins at index 261.
                    UsbIOBuffer(5 + j * &H100) = words(i, j)

                    ' k runs 0 to &HFE, 255 bytes, so each block is exactly 256 bytes with the
                    ' page number. Offset &HFF of each page is not sent.
                    For k = 0 To &HFE
                        ' The source index is page * 256 + offset. Page &HA, offset 5 reads
                        ' Buffer(2565).
                        UsbIOBuffer(6 + j * &H100 + k) = "&H" & Device(SelectedDeviceIndex).Buffer((words(i, j) * &H100) + k)
                    Next

                Next

                ' 4 + 1025 = 1029 bytes, which is the 5 request bytes plus 4 blocks of 256. The
                ' timing argument grows with DelayFactor; at DelayFactor 1 it is 255.
                UsbError = UsbTxRequest(4 + 1025, &H1, 5 + (250 * DelayFactor))  'Timeout = default, DelayMultiple = default mS

                ' A transfer error is returned before the status byte is examined.
                If UsbError <> 0 Then
                    Return UsbError
                End If

                If UsbIOBuffer(0) > &H0 Then
                    UsbError = -2
                    Return UsbError
                End If

            Next

        Else

            UsbError = 0

        End If

        Return UsbError

    End Function

    ''' <summary>
    ''' Writes seven pages in two packets: pages 0, 4 and 6, then pages 7, 8, &amp;HA and &amp;HB.
    ''' Both packets use the block layout of i2cWriteRockyDevice. The second packet is sent only
    ''' after the first succeeds.
    ''' </summary>
    Public Function i2cWriteAcadiaDevice() As Integer

        Dim i As Integer, j As Integer, k As Integer
        Dim wordsPage0() As Integer = {&H0, &H4, &H6}
        Dim wordsPage1() As Integer = {&H7, &H8, &HA, &HB}

        If OnlineMode = True Then

            ' In this three-page packet, index 1 holds 3 but index 4 holds 0. In the four-page
            ' packet below, both hold 4.
            UsbIOBuffer(0) = 3
            UsbIOBuffer(1) = 3
            UsbIOBuffer(2) = &HD
            UsbIOBuffer(3) = Device(SelectedDeviceIndex).i2cAddress * 2
            UsbIOBuffer(4) = 0

            For j = 0 To 2

                UsbIOBuffer(5 + j * &H100) = wordsPage0(j)

                For k = 0 To &HFE
                    UsbIOBuffer(6 + j * &H100 + k) = "&H" & Device(SelectedDeviceIndex).Buffer((wordsPage0(j) * &H100) + k)
                Next

            Next

            ' 5 + 768 = 773 bytes: 5 request bytes plus 3 blocks of 256. At DelayFactor 1 the
            ' timing argument is 305.
            UsbError = UsbTxRequest(5 + 768, &H1, 5 + (300 * DelayFactor))  'Timeout = default, DelayMultiple = default mS

            If UsbError <> 0 Then
                Return UsbError
            End If

            If UsbIOBuffer(0) > 0 Then
                UsbError = -2
                Return UsbError
            End If

            UsbIOBuffer(0) = &H3
            UsbIOBuffer(1) = &H4
            UsbIOBuffer(2) = &HD
            UsbIOBuffer(3) = Device(SelectedDeviceIndex).i2cAddress * 2
            UsbIOBuffer(4) = &H4

            For j = 0 To 3

                UsbIOBuffer(5 + j * &H100) = wordsPage1(j)

                For k = 0 To &HFE
                    UsbIOBuffer(6 + j * &H100 + k) = "&H" & Device(SelectedDeviceIndex).Buffer((wordsPage1(j) * &H100) + k)
                Next

            Next

            UsbError = UsbTxRequest(4 + 1025, &H1, 5 + (300 * DelayFactor))  'Timeout = default, DelayMultiple = default mS

            If UsbError <> 0 Then
                Return UsbError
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

    ''' <summary>
    ''' Uses the same two-packet page sequence and byte layout as i2cWriteAcadiaDevice.
    ''' </summary>
    Public Function i2cWriteEvsanorDevice() As Integer

        Dim i As Integer, j As Integer, k As Integer
        ' Page 1 is read back by i2cReadEvsanorDevice but is not among the pages written here.
        Dim wordsPage0() As Integer = {&H0, &H4, &H6}
        Dim wordsPage1() As Integer = {&H7, &H8, &HA, &HB}

        If OnlineMode = True Then

            UsbIOBuffer(0) = 3
            UsbIOBuffer(1) = 3
            UsbIOBuffer(2) = &HD
            UsbIOBuffer(3) = Device(SelectedDeviceIndex).i2cAddress * 2
            UsbIOBuffer(4) = 0

            For j = 0 To 2

                UsbIOBuffer(5 + j * &H100) = wordsPage0(j)

                For k = 0 To &HFE
                    UsbIOBuffer(6 + j * &H100 + k) = "&H" & Device(SelectedDeviceIndex).Buffer((wordsPage0(j) * &H100) + k)
                Next

            Next

            ' The first packet must succeed before page 7 onward is sent.
            UsbError = UsbTxRequest(5 + 768, &H1, 5 + (300 * DelayFactor))  'Timeout = default, DelayMultiple = default mS

            If UsbError <> 0 Then
                Return UsbError
            End If

            If UsbIOBuffer(0) > 0 Then
                UsbError = -2
                Return UsbError
            End If

            UsbIOBuffer(0) = &H3
            UsbIOBuffer(1) = &H4
            UsbIOBuffer(2) = &HD
            UsbIOBuffer(3) = Device(SelectedDeviceIndex).i2cAddress * 2
            UsbIOBuffer(4) = &H4

            For j = 0 To 3

                UsbIOBuffer(5 + j * &H100) = wordsPage1(j)

                For k = 0 To &HFE
                    UsbIOBuffer(6 + j * &H100 + k) = "&H" & Device(SelectedDeviceIndex).Buffer((wordsPage1(j) * &H100) + k)
                Next

            Next

            UsbError = UsbTxRequest(4 + 1025, &H1, 5 + (300 * DelayFactor))  'Timeout = default, DelayMultiple = default mS

            If UsbError <> 0 Then
                Return UsbError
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

    ''' <summary>
    ''' Reads eight pages in two requests of four page numbers each. Each reply is copied into the
    ''' device buffer, then both address offsets are refreshed from the LATCHED_PROG register.
    ''' Returns at the first failing request.
    ''' </summary>
    Public Function i2cReadEvsanorDevice() As Integer

        Dim i As Integer, j As Integer, k As Integer
        ' Unlike the write routines, page 1 is requested here.
        Dim words(,) As Integer = {{&H0, &H1, &H4, &H6}, {&H7, &H8, &HA, &HB}}

        If OnlineMode = True Then

            For i = 0 To 1    'Get 512 words, not including page locked registers

                UsbIOBuffer(0) = &H7
                UsbIOBuffer(1) = &H0
                UsbIOBuffer(2) = &HC
                UsbIOBuffer(3) = Device(SelectedDeviceIndex).i2cAddress * 2
                UsbIOBuffer(4) = &H4
                ' The nine request bytes end with the four page numbers of this row.
                UsbIOBuffer(5) = words(i, 0)
                UsbIOBuffer(6) = words(i, 1)
                UsbIOBuffer(7) = words(i, 2)
                UsbIOBuffer(8) = words(i, 3)

                ' The reply is 1024 + 1 bytes: a status byte followed by 4 pages of 256 bytes.
                UsbError = UsbTxRequest(9, 1024 + &H1, 400)  'Timeout = default, DelayMultiple = default mS

                ' A nonzero status returns before any reply byte is copied, so the buffer keeps
                ' its earlier contents for this request's pages.
                If UsbIOBuffer(0) > &H0 Then
                    UsbError = -2
                    Return UsbError
                End If

                If UsbError = 0 Then 'Resistor value produced 1 SMR

                    For j = 0 To 3
                        For k = 0 To &HFF
                            ' Reply data starts at index 1. Page slot j, offset k comes from 1 + j
                            ' * 256 + k, so j = 2, k = 0 reads index 513 into Buffer(words(i, 2) *
                            ' 256).
                            Device(SelectedDeviceIndex).Buffer((words(i, j) * &H100) + k) = Hex(UsbIOBuffer((j * &H100) + k + 1)).PadLeft(2, "0")
                        Next
                    Next

                    ' Both offsets take the same LATCHED_PROG value. They are set again after each
                    ' pass, so the value after the last successful pass stands.
                    Device(SelectedDeviceIndex).I2CAddressOffset = GetWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.LATCHED_PROG)
                    Device(SelectedDeviceIndex).PMBusAddressOffset = GetWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.LATCHED_PROG)

                Else
                    Return UsbError
                End If

                If UsbIOBuffer(0) > &H0 Then
                    UsbError = -2
                    Return UsbError
                End If

            Next

        Else

            UsbError = 0

        End If

        Return UsbError

    End Function

    ''' <summary>
    ''' Reads the same pages the same way as i2cReadEvsanorDevice. Only the register list used for
    ''' LATCHED_PROG differs.
    ''' </summary>
    Public Function i2cReadEvsanorR1Device() As Integer

        Dim i As Integer, j As Integer, k As Integer
        Dim words(,) As Integer = {{&H0, &H1, &H4, &H6}, {&H7, &H8, &HA, &HB}}

        If OnlineMode = True Then

            For i = 0 To 1    'Get 512 words, not including page locked registers

                UsbIOBuffer(0) = &H7
                UsbIOBuffer(1) = &H0
                UsbIOBuffer(2) = &HC
                UsbIOBuffer(3) = Device(SelectedDeviceIndex).i2cAddress * 2
                UsbIOBuffer(4) = &H4
                UsbIOBuffer(5) = words(i, 0)
                UsbIOBuffer(6) = words(i, 1)
                UsbIOBuffer(7) = words(i, 2)
                UsbIOBuffer(8) = words(i, 3)

                UsbError = UsbTxRequest(9, 1024 + &H1, 400)  'Timeout = default, DelayMultiple = default mS

                If UsbIOBuffer(0) > &H0 Then
                    UsbError = -2
                    Return UsbError
                End If

                If UsbError = 0 Then 'Resistor value produced 1 SMR

                    For j = 0 To 3
                        For k = 0 To &HFF
                            ' Stored as two-digit uppercase hex; the byte 10 becomes "0A".
                            Device(SelectedDeviceIndex).Buffer((words(i, j) * &H100) + k) = Hex(UsbIOBuffer((j * &H100) + k + 1)).PadLeft(2, "0")
                        Next
                    Next

                    ' The offsets are read from the buffer just filled, so this step has to follow
                    ' the copy loop.
                    Device(SelectedDeviceIndex).I2CAddressOffset = GetWordRegisterValue(SelectedDeviceIndex, EvsanorR1RegisterList.EvsanorR1.LATCHED_PROG)
                    Device(SelectedDeviceIndex).PMBusAddressOffset = GetWordRegisterValue(SelectedDeviceIndex, EvsanorR1RegisterList.EvsanorR1.LATCHED_PROG)

                Else
                    Return UsbError
                End If

                If UsbIOBuffer(0) > &H0 Then
                    UsbError = -2
                    Return UsbError
                End If

            Next

        Else

            UsbError = 0

        End If

        Return UsbError

    End Function

    ''' <summary>
    ''' Reads the same eight pages as the other read routines, taking LATCHED_PROG from the
    ''' SugarloafR0 register list.
    ''' </summary>
    Public Function i2cReadSugarloafR0Device() As Integer

        Dim i As Integer, j As Integer, k As Integer
        Dim words(,) As Integer = {{&H0, &H1, &H4, &H6}, {&H7, &H8, &HA, &HB}}

        If OnlineMode = True Then

            For i = 0 To 1    'Get 512 words, not including page locked registers

                UsbIOBuffer(0) = &H7
                UsbIOBuffer(1) = &H0
                UsbIOBuffer(2) = &HC
                UsbIOBuffer(3) = Device(SelectedDeviceIndex).i2cAddress * 2
                UsbIOBuffer(4) = &H4
                UsbIOBuffer(5) = words(i, 0)
                UsbIOBuffer(6) = words(i, 1)
                UsbIOBuffer(7) = words(i, 2)
                UsbIOBuffer(8) = words(i, 3)

                UsbError = UsbTxRequest(9, 1024 + &H1, 400)  'Timeout = default, DelayMultiple = default mS

                If UsbIOBuffer(0) > &H0 Then
                    UsbError = -2
                    Return UsbError
                End If

                If UsbError = 0 Then 'Resistor value produced 1 SMR

                    For j = 0 To 3
                        For k = 0 To &HFF
                            Device(SelectedDeviceIndex).Buffer((words(i, j) * &H100) + k) = Hex(UsbIOBuffer((j * &H100) + k + 1)).PadLeft(2, "0")
                        Next
                    Next

                    ' Both offsets share one register value, recomputed on each of the two passes.
                    Device(SelectedDeviceIndex).I2CAddressOffset = GetWordRegisterValue(SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.LATCHED_PROG)
                    Device(SelectedDeviceIndex).PMBusAddressOffset = GetWordRegisterValue(SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.LATCHED_PROG)

                Else
                    Return UsbError
                End If

                If UsbIOBuffer(0) > &H0 Then
                    UsbError = -2
                    Return UsbError
                End If

            Next

        Else

            UsbError = 0

        End If

        Return UsbError

    End Function

    ''' <summary>
    ''' Uses the same two-packet write sequence as i2cWriteAcadiaDevice.
    ''' </summary>
    Public Function i2cWriteSugarloafR0Device() As Integer

        Dim i As Integer, j As Integer, k As Integer
        Dim wordsPage0() As Integer = {&H0, &H4, &H6}
        Dim wordsPage1() As Integer = {&H7, &H8, &HA, &HB}

        If OnlineMode = True Then

            UsbIOBuffer(0) = 3
            UsbIOBuffer(1) = 3
            UsbIOBuffer(2) = &HD
            UsbIOBuffer(3) = Device(SelectedDeviceIndex).i2cAddress * 2
            UsbIOBuffer(4) = 0

            For j = 0 To 2

                UsbIOBuffer(5 + j * &H100) = wordsPage0(j)

                For k = 0 To &HFE
                    UsbIOBuffer(6 + j * &H100 + k) = "&H" & Device(SelectedDeviceIndex).Buffer((wordsPage0(j) * &H100) + k)
                Next

            Next

            ' 773 bytes for the three-page packet; the second packet depends on this one
            ' succeeding.
            UsbError = UsbTxRequest(5 + 768, &H1, 5 + (300 * DelayFactor))  'Timeout = default, DelayMultiple = default mS

            If UsbError <> 0 Then
                Return UsbError
            End If

            If UsbIOBuffer(0) > 0 Then
                UsbError = -2
                Return UsbError
            End If

            UsbIOBuffer(0) = &H3
            UsbIOBuffer(1) = &H4
            UsbIOBuffer(2) = &HD
            UsbIOBuffer(3) = Device(SelectedDeviceIndex).i2cAddress * 2
            UsbIOBuffer(4) = &H4

            For j = 0 To 3

                UsbIOBuffer(5 + j * &H100) = wordsPage1(j)

                For k = 0 To &HFE
                    UsbIOBuffer(6 + j * &H100 + k) = "&H" & Device(SelectedDeviceIndex).Buffer((wordsPage1(j) * &H100) + k)
                Next

            Next

            ' 1029 bytes for the four-page packet.
            UsbError = UsbTxRequest(4 + 1025, &H1, 5 + (300 * DelayFactor))  'Timeout = default, DelayMultiple = default mS

            If UsbError <> 0 Then
                Return UsbError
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

    ''' <summary>
    ''' Uses the same two-packet write sequence and layout as the other two-packet writers.
    ''' </summary>
    Public Function i2cWriteSugarloafR1Device() As Integer

        Dim i As Integer, j As Integer, k As Integer
        Dim wordsPage0() As Integer = {&H0, &H4, &H6}
        Dim wordsPage1() As Integer = {&H7, &H8, &HA, &HB}

        If OnlineMode = True Then

            UsbIOBuffer(0) = 3
            UsbIOBuffer(1) = 3
            UsbIOBuffer(2) = &HD
            UsbIOBuffer(3) = Device(SelectedDeviceIndex).i2cAddress * 2
            UsbIOBuffer(4) = 0

            For j = 0 To 2

                UsbIOBuffer(5 + j * &H100) = wordsPage0(j)

                For k = 0 To &HFE
                    UsbIOBuffer(6 + j * &H100 + k) = "&H" & Device(SelectedDeviceIndex).Buffer((wordsPage0(j) * &H100) + k)
                Next

            Next

            ' On a failure here, no page from 7 onward is written.
            UsbError = UsbTxRequest(5 + 768, &H1, 5 + (300 * DelayFactor))  'Timeout = default, DelayMultiple = default mS

            If UsbError <> 0 Then
                Return UsbError
            End If

            If UsbIOBuffer(0) > 0 Then
                UsbError = -2
                Return UsbError
            End If

            UsbIOBuffer(0) = &H3
            UsbIOBuffer(1) = &H4
            UsbIOBuffer(2) = &HD
            UsbIOBuffer(3) = Device(SelectedDeviceIndex).i2cAddress * 2
            UsbIOBuffer(4) = &H4

            For j = 0 To 3

                UsbIOBuffer(5 + j * &H100) = wordsPage1(j)

                For k = 0 To &HFE
                    UsbIOBuffer(6 + j * &H100 + k) = "&H" & Device(SelectedDeviceIndex).Buffer((wordsPage1(j) * &H100) + k)
                Next

            Next

            UsbError = UsbTxRequest(4 + 1025, &H1, 5 + (300 * DelayFactor))  'Timeout = default, DelayMultiple = default mS

            If UsbError <> 0 Then
                Return UsbError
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

    ''' <summary>
    ''' Reads the same eight pages, taking LATCHED_PROG from the SugarloafR1 register list.
    ''' </summary>
    Public Function i2cReadsugarloafR1Device() As Integer

        Dim i As Integer, j As Integer, k As Integer
        Dim words(,) As Integer = {{&H0, &H1, &H4, &H6}, {&H7, &H8, &HA, &HB}}

        If OnlineMode = True Then

            For i = 0 To 1    'Get 512 words, not including page locked registers

                UsbIOBuffer(0) = &H7
                UsbIOBuffer(1) = &H0
                UsbIOBuffer(2) = &HC
                UsbIOBuffer(3) = Device(SelectedDeviceIndex).i2cAddress * 2
                UsbIOBuffer(4) = &H4
                UsbIOBuffer(5) = words(i, 0)
                UsbIOBuffer(6) = words(i, 1)
                UsbIOBuffer(7) = words(i, 2)
                UsbIOBuffer(8) = words(i, 3)

                UsbError = UsbTxRequest(9, 1024 + &H1, 400)  'Timeout = default, DelayMultiple = default mS

                If UsbIOBuffer(0) > &H0 Then
                    UsbError = -2
                    Return UsbError
                End If

                If UsbError = 0 Then 'Resistor value produced 1 SMR

                    For j = 0 To 3
                        For k = 0 To &HFF
                            ' The reply offset 1 + j * 256 + k skips the status byte at index 0.
                            Device(SelectedDeviceIndex).Buffer((words(i, j) * &H100) + k) = Hex(UsbIOBuffer((j * &H100) + k + 1)).PadLeft(2, "0")
                        Next
                    Next

                    Device(SelectedDeviceIndex).I2CAddressOffset = GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.LATCHED_PROG)
                    Device(SelectedDeviceIndex).PMBusAddressOffset = GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.LATCHED_PROG)

                Else
                    Return UsbError
                End If

                If UsbIOBuffer(0) > &H0 Then
                    UsbError = -2
                    Return UsbError
                End If

            Next

        Else

            UsbError = 0

        End If

        Return UsbError

    End Function

    ''' <summary>
    ''' Writes nine pages: pages 0, 4, 5 and 6 in one packet, then 7, 8, 9, &amp;HA and &amp;HB in a
    ''' five-page packet.
    ''' </summary>
    Public Function i2cWriteRangeleyDevice() As Integer

        Dim i As Integer, j As Integer, k As Integer
        Dim wordsPage0() As Integer = {&H0, &H4, &H5, &H6}
        Dim wordsPage1() As Integer = {&H7, &H8, &H9, &HA, &HB}

        If OnlineMode = True Then

            UsbIOBuffer(0) = &H3
            UsbIOBuffer(1) = &H4
            UsbIOBuffer(2) = &HD
            UsbIOBuffer(3) = Device(SelectedDeviceIndex).i2cAddress * 2
            ' Index 1 and index 4 both hold the block count, 4 here and 5 in the second packet.
            UsbIOBuffer(4) = &H4

            For j = 0 To 3

                UsbIOBuffer(5 + j * &H100) = wordsPage0(j)

                For k = 0 To &HFE
                    UsbIOBuffer(6 + j * &H100 + k) = "&H" & Device(SelectedDeviceIndex).Buffer((wordsPage0(j) * &H100) + k)
                Next

            Next

            ' 1029 bytes: 5 request bytes plus 4 blocks of 256.
            UsbError = UsbTxRequest(4 + 1025, &H1, 5 + (300 * DelayFactor))  'Timeout = default, DelayMultiple = default mS

            If UsbError <> 0 Then
                Return UsbError
            End If

            If UsbIOBuffer(0) > 0 Then
                UsbError = -2
                Return UsbError
            End If

            UsbIOBuffer(0) = &H3
            UsbIOBuffer(1) = &H5
            UsbIOBuffer(2) = &HD
            UsbIOBuffer(3) = Device(SelectedDeviceIndex).i2cAddress * 2
            UsbIOBuffer(4) = &H5

            ' Five blocks end at index 5 + 5 * 256 - 1 = 1284, so UsbIOBuffer must hold at least
            ' 1285 entries.
            For j = 0 To 4

                UsbIOBuffer(5 + j * &H100) = wordsPage1(j)

                For k = 0 To &HFE
                    UsbIOBuffer(6 + j * &H100 + k) = "&H" & Device(SelectedDeviceIndex).Buffer((wordsPage1(j) * &H100) + k)
                Next

            Next

            ' 5 + 1280 = 1285 bytes, which is the 5 request bytes plus 5 blocks of 256.
            UsbError = UsbTxRequest(5 + 1280, &H1, 5 + (300 * DelayFactor))  'Timeout = default, DelayMultiple = default mS

            If UsbError <> 0 Then
                Return UsbError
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

#End Region

End Module
