' Moves register pages between each device's hex-string Buffer and the hardware over USB, with
' paged read and write routines for several device families, a single-page pair gated by
' OnlineMode, a generic block register write, and a queued multi read/write (MRW) path. Most
' routines fill the shared UsbIOBuffer with a little-endian byte count in bytes 0-1 (counting
' every byte after those two), a command code in byte 2 and the shifted I2C address in byte 3,
' then send it through UsbTxRequest. The reply overwrites UsbIOBuffer: byte 0 is a status where
' any non-zero value becomes error -2, and read data starts at byte 1. Outcomes travel through the
' shared UsbError field as well as the return value. MrwReadByte and MrwWriteByte append 4-byte
' operations to MrwBuffer, and ExecuteMRW later sends the whole queue in one write.
Imports System.Threading.Thread
Imports System.Runtime.InteropServices.Marshal

Partial Public Class MultiDeviceProgrammer
    Inherits Form

    ' ----------------------
    ' USB write block
    '
    ' index ... device index
    ' return ... error code
    '
    Private Function WriteRockyDevice(ByVal index As Integer) As Integer

        ' Only bank is used to pick table rows; i holds the transfer result and isn't checked.
        Dim bank, writeCounter, writeBytes, i As Integer
        ' Four banks of four page numbers each; a page is 256 Buffer entries, so page 23 needs
        ' Device.Buffer indices up to 23*256+255 = 6143.
        Dim bankIndex(3, 3) As Integer

		bankIndex(0, 0) = 0 : bankIndex(0, 1) = 4 : bankIndex(0, 2) = 6 : bankIndex(0, 3) = 7
		bankIndex(1, 0) = 8 : bankIndex(1, 1) = 10 : bankIndex(1, 2) = 11 : bankIndex(1, 3) = 12
		bankIndex(2, 0) = 14 : bankIndex(2, 1) = 15 : bankIndex(2, 2) = 16 : bankIndex(2, 3) = 18
		bankIndex(3, 0) = 19 : bankIndex(3, 1) = 20 : bankIndex(3, 2) = 22 : bankIndex(3, 3) = 23

		' One USB transfer per bank; a failing bank returns at once, so earlier banks are already
		' written to the device.
		bank = 0
		Do
            ' write format
            UsbIOBuffer(0) = &H3
            ' Count &H0403 = 1027, which is the 1029-byte packet minus these two count bytes.
            UsbIOBuffer(1) = &H4
            ' Command byte &HD, used by every multi-page write here.
            UsbIOBuffer(2) = &HD
            ' Doubling shifts the 7-bit address up one bit, leaving the low bit 0 as the I2C write
            ' flag.
            UsbIOBuffer(3) = Device(index).i2cAddress * 2
            ' Number of page slots that follow in this packet.
            UsbIOBuffer(4) = &H4

            ' transfer registers
            For writeCounter = 0 To 3
                ' Each page takes a 256-byte slot: its page number, then 255 data bytes; for
                ' writeCounter 2 the slot starts at 5+512 = 517.
                UsbIOBuffer(5 + writeCounter * 256) = bankIndex(bank, writeCounter)
                For writeBytes = 0 To 254
                    ' Buffer entries are two-digit hex strings, so "3F" parses to 63; only offsets
                    ' 0-254 of each page are sent, and a non-hex entry makes CByte throw, uncaught
                    ' here.
                    UsbIOBuffer(6 + writeCounter * 256 + writeBytes) = CByte("&H" & Device(index).Buffer(bankIndex(bank, writeCounter) * 256 + writeBytes))
                Next
            Next

            ' Packet length is 5 header bytes plus 4*256 slot bytes = 1029; the last argument
            ' grows with DelayFactor.
            i = UsbTxRequest(1029, &H1, 5 + 250 * DelayFactor)
            ' Any non-zero UsbError counts as True and ends the loop with that code.
            If UsbError Then Return UsbError
            ' Return write errors
            If UsbIOBuffer(0) > 0 Then
                ' A non-zero status byte in the reply is reported as -2 and also stored in
                ' UsbError.
                UsbError = -2
                Return UsbError
            End If

            bank = bank + 1
        Loop Until bank > 3

        Return UsbError

    End Function

    ' ----------------------
    ' USB readblock
    '
    ' index .... device index
    '
    Private Function ReadRockyDevice(index As Integer) As Integer

        Dim bank, readCounter, readBytes, i As Integer
        Dim bankIndex(3, 3) As Integer

		bankIndex(0, 0) = 0 : bankIndex(0, 1) = 4 : bankIndex(0, 2) = 6 : bankIndex(0, 3) = 7
		bankIndex(1, 0) = 8 : bankIndex(1, 1) = 10 : bankIndex(1, 2) = 11 : bankIndex(1, 3) = 12
		bankIndex(2, 0) = 14 : bankIndex(2, 1) = 15 : bankIndex(2, 2) = 16 : bankIndex(2, 3) = 18
		bankIndex(3, 0) = 19 : bankIndex(3, 1) = 20 : bankIndex(3, 2) = 22 : bankIndex(3, 3) = 23

		bank = 0
		Do

            ' write format
            UsbIOBuffer(0) = 7
            ' Count 7 equals the 9-byte request minus the count bytes; command 12 asks for the
            ' listed pages.
            UsbIOBuffer(1) = 0
            UsbIOBuffer(2) = 12
            UsbIOBuffer(3) = Device(index).i2cAddress * 2
            UsbIOBuffer(4) = 4
            ' The reply returns the four pages in the order listed here.
            UsbIOBuffer(5) = bankIndex(bank, 0)
            UsbIOBuffer(6) = bankIndex(bank, 1)
            UsbIOBuffer(7) = bankIndex(bank, 2)
            UsbIOBuffer(8) = bankIndex(bank, 3)

            ' The high byte of &H401 matches the page count 4; the reply is a status byte followed
            ' by 4*256 data bytes.
            i = UsbTxRequest(9, &H401, 400)

            ' Return write errors
            If UsbIOBuffer(0) > 0 Then
                UsbError = -2
                Return UsbError
            End If

            ' With UsbError set but status zero, nothing is copied and the loop still moves to the
            ' next bank.
            If UsbError = 0 Then
                For readCounter = 0 To 3
                    For readBytes = 0 To 255
                        ' Page k of the reply starts at UsbIOBuffer(1 + k*256); Hex(10) gives "A",
                        ' padded to "0A" so the write routines can parse it back.
                        Device(index).Buffer(bankIndex(bank, readCounter) * 256 + readBytes) = Hex(UsbIOBuffer(readCounter * 256 + readBytes + 1)).PadLeft(2, "0")
                    Next
                Next
            End If

            If UsbIOBuffer(0) > 0 Then
                UsbError = -2
                Return UsbError
            End If

            ' Buffer is filled bank by bank, so a later failure leaves earlier banks already
            ' updated.
            bank = bank + 1
        Loop Until bank > 3

        Return UsbError
    End Function


    ' ----------------------
    ' USB write block
    '
    ' index  ... device index
    '
    Private Function WriteEvsanorDevice(ByVal index As Integer) As Integer

        Dim writeCounter, writeBytes, i As Integer
        ' Seven pages sent in a single transfer; the highest, page 11, reaches Buffer index
        ' 11*256+255 = 3071.
        Dim registerAddress(6) As Integer

        registerAddress(0) = 0
        registerAddress(1) = 4
		registerAddress(2) = 6
		registerAddress(3) = 7
        registerAddress(4) = 8
        registerAddress(5) = 10
        registerAddress(6) = 11

        ' write format
        UsbIOBuffer(0) = &H3
        ' Count &H0703 = 1795, the 1797-byte packet minus the count bytes.
        UsbIOBuffer(1) = &H7
        UsbIOBuffer(2) = &HD
        UsbIOBuffer(3) = Device(index).i2cAddress * 2
        UsbIOBuffer(4) = &H7

        ' transfer registers
        For writeCounter = 0 To 6
            ' Same slot layout as the Rocky write: page number at 5 + k*256, then 255 data bytes.
            UsbIOBuffer(5 + writeCounter * 256) = registerAddress(writeCounter)
            For writeBytes = 0 To 254
                UsbIOBuffer(6 + writeCounter * 256 + writeBytes) = CByte("&H" & Device(index).Buffer(registerAddress(writeCounter) * 256 + writeBytes))
            Next
        Next

        ' 5 header bytes plus 7*256 slot bytes = 1797.
        i = UsbTxRequest(1797, &H1, 300)

        If UsbError Then
            Return UsbError
        End If

        ' Return write errors
        If UsbIOBuffer(0) > 0 Then
            UsbError = -2
            Return UsbError
        End If

        Return UsbError

    End Function

    ' ----------------------
    ' USB readblock
    '
    ' index .... device index
    '
    Private Function ReadEvsanorDevice(index As Integer) As Integer

        Dim readCounter, readBytes, i As Integer
        Dim registerAddress(6) As Integer

        registerAddress(0) = 0
        registerAddress(1) = 4
		registerAddress(2) = 6
		registerAddress(3) = 7
        registerAddress(4) = 8
        registerAddress(5) = 10
        registerAddress(6) = 11

        ' write format
        UsbIOBuffer(0) = 10 'Command
        ' Count 10 equals the 12-byte request minus the count bytes: command, address, page count
        ' and seven page numbers.
        UsbIOBuffer(1) = 0
        UsbIOBuffer(2) = 12
        UsbIOBuffer(3) = Device(index).i2cAddress * 2
        UsbIOBuffer(4) = 7
        UsbIOBuffer(5) = registerAddress(0)
        UsbIOBuffer(6) = registerAddress(1)
        UsbIOBuffer(7) = registerAddress(2)
        UsbIOBuffer(8) = registerAddress(3)
        UsbIOBuffer(9) = registerAddress(4)
        UsbIOBuffer(10) = registerAddress(5)
        UsbIOBuffer(11) = registerAddress(6)

        ' The reply is a status byte followed by 7*256 = 1792 data bytes, so UsbIOBuffer must hold
        ' at least 1793 bytes.
        i = UsbTxRequest(12, &H701, 400)

            ' Return write errors
        If UsbIOBuffer(0) > 0 Then
            UsbError = -2
            Return UsbError
        End If

        If UsbError = 0 Then
            For readCounter = 0 To 6
                For readBytes = 0 To 255
                    ' Page k of the reply starts at UsbIOBuffer(1 + k*256) and lands at its page
                    ' number times 256 in Buffer.
                    Device(index).Buffer(registerAddress(readCounter) * 256 + readBytes) = Hex(UsbIOBuffer(readCounter * 256 + readBytes + 1)).PadLeft(2, "0")
                Next
            Next
        End If

        If UsbIOBuffer(0) > 0 Then
            UsbError = -2
            Return UsbError
        End If

        Return UsbError

    End Function

    ' ----------------------
    ' USB readblock
    '
    ' index .... device index
    '
    Private Function ReadSaddlebackDevice(index As Integer) As Integer

        ' Same request and page list as ReadEvsanorDevice.
        Dim readCounter, readBytes, i As Integer
        Dim registerAddress(6) As Integer

        registerAddress(0) = 0
        registerAddress(1) = 4
        registerAddress(2) = 6
        registerAddress(3) = 7
        registerAddress(4) = 8
        registerAddress(5) = 10
        registerAddress(6) = 11

        ' write format
        UsbIOBuffer(0) = 10 'Command
        UsbIOBuffer(1) = 0
        UsbIOBuffer(2) = 12
        UsbIOBuffer(3) = Device(index).i2cAddress * 2
        UsbIOBuffer(4) = 7
        UsbIOBuffer(5) = registerAddress(0)
        UsbIOBuffer(6) = registerAddress(1)
        UsbIOBuffer(7) = registerAddress(2)
        UsbIOBuffer(8) = registerAddress(3)
        UsbIOBuffer(9) = registerAddress(4)
        UsbIOBuffer(10) = registerAddress(5)
        UsbIOBuffer(11) = registerAddress(6)

        ' The reply replaces the request in UsbIOBuffer, so byte 0 now holds the status rather
        ' than the count 10.
        i = UsbTxRequest(12, &H701, 400)

        ' Return write errors
        If UsbIOBuffer(0) > 0 Then
            UsbError = -2
            Return UsbError
        End If

        If UsbError = 0 Then
            For readCounter = 0 To 6
                For readBytes = 0 To 255
                    ' Buffer entries for pages not in the list, such as 1-3 and 5, are left
                    ' unchanged.
                    Device(index).Buffer(registerAddress(readCounter) * 256 + readBytes) = Hex(UsbIOBuffer(readCounter * 256 + readBytes + 1)).PadLeft(2, "0")
                Next
            Next
        End If

        If UsbIOBuffer(0) > 0 Then
            UsbError = -2
            Return UsbError
        End If

        Return UsbError

    End Function

    ' ----------------------
    ' USB write block
    '
    ' index  ... device index
    '
    Private Function WriteSaddlebackDevice(ByVal index As Integer) As Integer

        ' Same seven pages and packet size as WriteEvsanorDevice.
        Dim writeCounter, writeBytes, i As Integer
        Dim registerAddress(6) As Integer

        registerAddress(0) = 0
        registerAddress(1) = 4
        registerAddress(2) = 6
        registerAddress(3) = 7
        registerAddress(4) = 8
        registerAddress(5) = 10
        registerAddress(6) = 11


        ' write format
        UsbIOBuffer(0) = &H3
        UsbIOBuffer(1) = &H7
        UsbIOBuffer(2) = &HD
        UsbIOBuffer(3) = Device(index).i2cAddress * 2
        UsbIOBuffer(4) = &H7

        ' transfer registers
        For writeCounter = 0 To 6
            UsbIOBuffer(5 + writeCounter * 256) = registerAddress(writeCounter)
            For writeBytes = 0 To 254
                UsbIOBuffer(6 + writeCounter * 256 + writeBytes) = CByte("&H" & Device(index).Buffer(registerAddress(writeCounter) * 256 + writeBytes))
            Next
        Next

        ' The packet is built entirely from Buffer, so Buffer must hold a read or loaded image
        ' before this call.
        i = UsbTxRequest(1797, &H1, 300)

        If UsbError Then
            Return UsbError
        End If

        ' Return write errors
        If UsbIOBuffer(0) > 0 Then
            UsbError = -2
            Return UsbError
        End If

        Return UsbError

    End Function
    ' ----------------------
    ' USB write block
    '
    ' index  ... device index
    ' return ... error code
    '
    ' !! only in program, do not use to read format !!
    '
    Private Function WriteBrotherDevice(ByVal index As Integer) As Integer

        Dim writeBytes, i As Integer

        Dim registerAddress As Integer

        registerAddress = 0

        ' When OnlineMode is off, nothing is sent and success is reported, leaving Buffer and the
        ' device unchanged.
        If OnlineMode Then
            ' write format
            UsbIOBuffer(0) = &H3
            ' One page; count &H0103 = 259, the 261-byte packet minus the count bytes.
            UsbIOBuffer(1) = &H1
            UsbIOBuffer(2) = &HD
            UsbIOBuffer(3) = Device(index).i2cAddress * 2
            UsbIOBuffer(4) = &H1
            UsbIOBuffer(5) = registerAddress

			For writeBytes = 0 To 254
				' Page 0 maps straight onto Buffer(0..254), so no page offset is added.
				UsbIOBuffer(6 + writeBytes) = CByte("&H" & Device(index).Buffer(writeBytes))
			Next

            ' 6 header bytes plus 255 data bytes = 261.
            i = UsbTxRequest(261, &H1, 400)

            If UsbError Then
                Return UsbError
            End If
            ' Return write errors
            If UsbIOBuffer(0) > 0 Then
                UsbError = -2
                Return UsbError
            End If
            If UsbError Then
                Return UsbError
            End If
            ' Return write errors
            If UsbIOBuffer(0) > 0 Then
                UsbError = -2
                Return UsbError
            End If
        Else
            UsbError = 0
        End If

        Return UsbError

    End Function

    ' ----------------------
    ' USB read block
    '
    ' index  ... device index
    ' return ... error code
    '
    ' !! only in program, do not use to read format !!
    '
    Private Function ReadBrotherDevice(ByVal index As Integer) As Integer

        Dim writeBytes, readBytes, i As Integer
        Dim registerAddress As Integer

        registerAddress = 0

        If OnlineMode Then

            ' read format
            UsbIOBuffer(0) = 4
            ' Count 4 equals the 6-byte request minus the count bytes.
            UsbIOBuffer(1) = 0
            UsbIOBuffer(2) = 12
            UsbIOBuffer(3) = Device(index).i2cAddress * 2
            UsbIOBuffer(4) = 1
            UsbIOBuffer(5) = registerAddress

            ' The reply is a status byte plus 256 data bytes for page 0.
            i = UsbTxRequest(6, &H101, 100)
            ' Return write errors
            If UsbIOBuffer(0) > 0 Then
                UsbError = -2
                Return UsbError
            End If
            If UsbError = 0 Then
                For readBytes = 0 To 255
                    ' Reply bytes 1-256 fill Buffer(0..255) as two-digit hex strings.
                    Device(index).Buffer(readBytes) = Hex(UsbIOBuffer(readBytes + 1)).PadLeft(2, "0")
                Next
            End If
            ' Return write errors
            If UsbIOBuffer(0) > 0 Then
                UsbError = -2
                Return UsbError
            End If
        Else
            ' Offline, Buffer keeps its current contents and 0 is returned.
            UsbError = 0
        End If

        Return UsbError

    End Function

    ' ----------------------
    ' USB readblock
    '
    ' index .... device index
    '
    Private Function ReadSugarloafDevice(index As Integer) As Integer

        ' Same request and page list as ReadEvsanorDevice.
        Dim readCounter, readBytes, i As Integer
        Dim registerAddress(6) As Integer

        registerAddress(0) = 0
        registerAddress(1) = 4
        registerAddress(2) = 6
        registerAddress(3) = 7
        registerAddress(4) = 8
        registerAddress(5) = 10
        registerAddress(6) = 11

        ' write format
        UsbIOBuffer(0) = 10 'Command
        UsbIOBuffer(1) = 0
        UsbIOBuffer(2) = 12
        UsbIOBuffer(3) = Device(index).i2cAddress * 2
        UsbIOBuffer(4) = 7
        UsbIOBuffer(5) = registerAddress(0)
        UsbIOBuffer(6) = registerAddress(1)
        UsbIOBuffer(7) = registerAddress(2)
        UsbIOBuffer(8) = registerAddress(3)
        UsbIOBuffer(9) = registerAddress(4)
        UsbIOBuffer(10) = registerAddress(5)
        UsbIOBuffer(11) = registerAddress(6)

        i = UsbTxRequest(12, &H701, 400)

        ' Return write errors
        If UsbIOBuffer(0) > 0 Then
            UsbError = -2
            Return UsbError
        End If

        ' If UsbError is set but status is zero, Buffer is left as is and UsbError is returned.
        If UsbError = 0 Then
            For readCounter = 0 To 6
                For readBytes = 0 To 255
                    Device(index).Buffer(registerAddress(readCounter) * 256 + readBytes) = Hex(UsbIOBuffer(readCounter * 256 + readBytes + 1)).PadLeft(2, "0")
                Next
            Next
        End If

        If UsbIOBuffer(0) > 0 Then
            UsbError = -2
            Return UsbError
        End If

        Return UsbError

    End Function

    ' ----------------------
    ' USB write block
    '
    ' index  ... device index
    '
    Private Function WriteSugarloafDevice(ByVal index As Integer) As Integer

        ' Same seven pages and packet size as WriteEvsanorDevice.
        Dim writeCounter, writeBytes, i As Integer
        Dim registerAddress(6) As Integer

        registerAddress(0) = 0
        registerAddress(1) = 4
        registerAddress(2) = 6
        registerAddress(3) = 7
        registerAddress(4) = 8
        registerAddress(5) = 10
        registerAddress(6) = 11


        ' write format
        UsbIOBuffer(0) = &H3
        UsbIOBuffer(1) = &H7
        UsbIOBuffer(2) = &HD
        UsbIOBuffer(3) = Device(index).i2cAddress * 2
        UsbIOBuffer(4) = &H7

        ' transfer registers
        For writeCounter = 0 To 6
            UsbIOBuffer(5 + writeCounter * 256) = registerAddress(writeCounter)
            For writeBytes = 0 To 254
                UsbIOBuffer(6 + writeCounter * 256 + writeBytes) = CByte("&H" & Device(index).Buffer(registerAddress(writeCounter) * 256 + writeBytes))
            Next
        Next

        ' Only offsets 0-254 of each page are sent, as in the other paged writes.
        i = UsbTxRequest(1797, &H1, 300)

        If UsbError Then
            Return UsbError
        End If

        ' Return write errors
        If UsbIOBuffer(0) > 0 Then
            UsbError = -2
            Return UsbError
        End If

        Return UsbError

    End Function
    ' write a block of bytes to the specified register address
    ' ! no verify, only with direct read register
    Public Function DeviceWriteBlockRegister(index As Integer, startAddress As Integer, blockLength As Integer) As Integer

        Dim i, regByte As Integer
        Dim lowByte, highByte As Byte

        ' For blockLength 300, lowByte = 44 and highByte = 1; both are Byte, so a length of 65536
        ' or more overflows highByte.
        lowByte = blockLength Mod 256
        highByte = blockLength \ 256

        ' total byte count
        UsbIOBuffer(0) = (blockLength + 5) Mod 256
        ' The count covers command, address, two length bytes, start address and data: 300 gives
        ' 305, sent as 49 and 1.
        UsbIOBuffer(1) = (blockLength + 5) \ 256
        ' Command 6 with a 16-bit length, unlike the page-based commands.
        UsbIOBuffer(2) = &H6
        UsbIOBuffer(3) = Device(index).i2cAddress * 2
        UsbIOBuffer(4) = lowByte
        UsbIOBuffer(5) = highByte
        ' startAddress is both the register address sent to the device and the offset into Buffer
        ' for the data.
        UsbIOBuffer(6) = startAddress

		' copy data to USB buffer
		For regByte = 0 To blockLength - 1
			' A blockLength of 0 skips this loop and sends only the 7-byte header.
			UsbIOBuffer(7 + regByte) = CByte("&H" & Device(index).Buffer(startAddress + regByte))
		Next
		' execute transfer
		i = UsbTxRequest((blockLength + 7), &H1, 200)
		' error
		If UsbError = -1 Then
			' Only -1 returns here; other non-zero UsbError values go on to the status check, and
			' the -2 path returns without storing it in UsbError.
			Return UsbError
		ElseIf UsbIOBuffer(0) > 0 Then
			' error, check slaveAck
			Return -2
		Else
			' everything is ok
			Return UsbError
		End If

	End Function

    ''' <summary>
    ''' Sends the MrwIndex bytes queued in MrwBuffer in one SI_Write, waits, then reads
    ''' MrwReadByteNo bytes back if that is positive; returns True only when byte counts, return
    ''' codes and the status byte all check out, and False on any exception. MrwIndex isn't reset
    ''' here, so the caller must clear the queue between batches.
    ''' </summary>
    Private Function ExecuteMRW(delay As Integer) As Boolean

        Dim writeBytes, readBytes As Integer

        ' One queued read plus one queued write give MrwIndex 8, so the count is 10 and SI_Write
        ' sends 4 + 8 = 12 bytes.
        UsbIOBuffer(0) = (MrwIndex + 2) Mod 256     ' total byte count
        UsbIOBuffer(1) = (MrwIndex + 2) \ 256     ' total byte count
        UsbIOBuffer(2) = &H9                            ' Code: MRW2 execution
		UsbIOBuffer(3) = 0                              ' bus selection; fpga i2c

		For writeBytes = 0 To MrwIndex - 1
			' Queued operations follow the 4-byte header unchanged.
			UsbIOBuffer(4 + writeBytes) = MrwBuffer(writeBytes)
		Next

		Try

			Dim lngBytesWritten As Integer = 0
			Dim lngReturnCode As Integer

			' execute MRW2 command
			lngReturnCode = SI_Write(hUSBDevice, UsbIOBuffer(0), 4 + MrwIndex, lngBytesWritten, 0)

			' Check the error return code
			If ((lngBytesWritten <> (MrwIndex + 4)) Or (lngReturnCode <> SI_SUCCESS)) Then
				' error
				Return False
			Else
				' everything ok

				' wait for command execution
				Sleep(5 + MrwReadByteNo * DelayFactor)

				' read data
				If MrwReadByteNo > 0 Then
					' The reply is read into UsbIOBuffer, overwriting the sent packet, and byte 0
					' is then checked as the status.
					Dim lngBytesRead As Integer = 0
					Dim lngBytesToRead As Integer = MrwReadByteNo

					' tries to read to requested bytes, if this fails, the returnCode must be zero only the lngBytesRead unequal
					lngReturnCode = SI_Read(hUSBDevice, UsbIOBuffer(0), lngBytesToRead, lngBytesRead, 0)
					Sleep(5)

					' check return code
					If (lngBytesRead <> lngBytesToRead) Or (lngReturnCode <> SI_SUCCESS) Then
                        ' error
                        Return False
                    Else
                        ' everything is ok, check slaveAck
						If UsbIOBuffer(0) > 0 Then
							' fail no r/w command
							Return False
						End If
					End If

				End If

			End If

		Catch ex As Exception
			' Any exception from the native calls is reported as False; MrwIndex and MrwBuffer
			' stay as they were.
			Return False
		End Try

		' everything is ok
		Return True

	End Function

    ''' <summary>
    ''' Appends a 4-byte read operation; address + 1 sets the I2C read bit. MrwReadByteNo isn't
    ''' changed here, so the caller sets how many reply bytes ExecuteMRW expects.
    ''' </summary>
    Private Sub MrwReadByte(address As Byte, regAddress As Byte)
        MrwBuffer(MrwIndex) = address + 1
        MrwIndex = MrwIndex + 1
        MrwBuffer(MrwIndex) = 1
        MrwIndex = MrwIndex + 1
        MrwBuffer(MrwIndex) = regAddress
        MrwIndex = MrwIndex + 1
        MrwBuffer(MrwIndex) = 1
        MrwIndex = MrwIndex + 1
    End Sub

    ''' <summary>
    ''' Appends a 4-byte write operation with the read bit clear; regData is a hex string, so "A5"
    ''' becomes 165, and a non-hex value makes CByte throw.
    ''' </summary>
    Private Sub MrwWriteByte(address As Byte, regAddress As Byte, regData As String)
        MrwBuffer(MrwIndex) = address
        MrwIndex = MrwIndex + 1
        MrwBuffer(MrwIndex) = &H2
        MrwIndex = MrwIndex + 1
        MrwBuffer(MrwIndex) = regAddress
        MrwIndex = MrwIndex + 1
        MrwBuffer(MrwIndex) = CByte("&H" & regData)
        MrwIndex = MrwIndex + 1
    End Sub

End Class
