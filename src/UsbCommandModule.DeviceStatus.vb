' Queries the selected device for its status over the USB link and unpacks the reply into the
' shared Device array. The device's Family string decides three things: the argument bytes
' appended to a fixed four-byte header, the exact reply length, and the byte layout used to decode
' that reply. Two Select Case blocks size and fill the outgoing packet, and their counts must
' agree with each other and with what each decoder consumes. Decoding walks the reply with one
' running index, so each field's position depends on the widths of every field before it. Results
' go to Device(SelectedDeviceIndex) and UsbError, which is -1 after a short write or read or any
' caught exception and 0 otherwise.
Imports System.Threading

Partial Module UsbCommandModule

    ''' <summary>
    ''' Takes no arguments and returns nothing. Its input comes from SelectedDeviceIndex, hUSBDevice
    ''' and DelayFactor, and its output is written into the selected Device entry and UsbError.
    ''' Failures inside the Try block are reported through UsbError rather than thrown, so callers
    ''' should check UsbError after each call.
    ''' </summary>
    Private Sub GetDeviceStatus()

        'Read Status bytes
        Dim message, Bin1, Bin2 As String
        Dim Exponent As Single
        ' Despite the names, InBytes is the outgoing command packet and OutBytes is the reply
        ' buffer. InBytesCount first counts argument bytes and later the full packet size, while
        ' OutBytesCount is the expected reply length.
        Dim OutBytesCount As Integer = 0
        Dim InBytesCount As Integer = 0
        Dim OutBytes() As Byte
        Dim InBytes() As Byte
        Dim BytesWritten As Integer
        Dim BytesRead As Integer
        ' Cursor into OutBytes used by every decoder; each field read advances it by that field's
        ' width.
        Dim BytesReadIndex As Integer
        Dim USBResult As Integer
        Dim Delay As Integer
        ' A per-family weight that is multiplied by DelayFactor to lengthen the wait between write
        ' and read.
        Dim DelayCount As Integer
        ' Holds the scaled Vcc byte in the PMBus-style decoders, which is then reused as reading 5
        ' of both loops.
        Dim TempSingle As Single
        ' Scale factor chosen from a flag bit in the Brother reply, applied to loop 0's reading 3.
        Dim TempScale As Single
        Dim TempInt As Integer
        Dim TempLp1 As Integer
        Dim TempLp2 As Integer

        ' Delay holds the selected device index here, not a time, and every Device(Delay) below
        ' refers to this entry.
        Delay = SelectedDeviceIndex
        Dim ThisFamily As String = Device(Delay).Family

        'Write these OutBytes
        'Length, Cmd, Arg1, Arg2, Arg3, n * (Reg, Data)

        Select Case ThisFamily
            ' InBytesCount becomes the number of argument bytes the second Select will append: 4
            ' when a PMBus address is sent, 3 for Lucas, LucasB and Brother. OutBytesCount becomes
            ' the exact reply length. A family not listed leaves both at zero.
            Case "Manhattan", "ManhattanSVID"
                InBytesCount = InBytesCount + 4
                OutBytesCount = OutBytesCount + 14
            Case "Evsanor", "EvsanorR1"
                InBytesCount = InBytesCount + 4
                ' 47 bytes = 9 single-byte fields, 8 phase-current bytes and two 15-byte loop
                ' blocks, matching what the Evsanor decoder consumes.
                OutBytesCount = OutBytesCount + 47
            Case "Saddleback", "SaddlebackR1"
                InBytesCount = InBytesCount + 4
                ' 54 bytes = 8 single-byte fields, three 2-byte phase-fault words, 10
                ' phase-current bytes and two 15-byte loop blocks.
                OutBytesCount = OutBytesCount + 54
            Case "Lucas", "LucasB", "Brother"
                InBytesCount = InBytesCount + 3
                ' 28 reply bytes are requested. The Brother decoder reads bytes 0 to 25, steps
                ' over byte 26 and never reads byte 27, and Lucas and LucasB have no decoder.
                OutBytesCount = OutBytesCount + 28
            Case "SugarloafR0", "SugarloafR1"
                InBytesCount = InBytesCount + 4
                ' 78 bytes = 8 single-byte fields, a 2-byte phase-fault word, sixteen 2-byte phase
                ' currents, a 2-byte Vaux, and two 17-byte loop blocks.
                OutBytesCount = OutBytesCount + 78
            Case "Rangeley"
                InBytesCount = InBytesCount + 4
                ' Same count as the Sugarloaf families, because the Rangeley decoder uses the same
                ' layout.
                OutBytesCount = OutBytesCount + 78
        End Select

        'Prepare OutBytes() array
        ReDim OutBytes(0 To OutBytesCount - 1)
        ' Four header bytes precede the arguments, so the packet has InBytesCount + 4 elements.
        ' That is 8 for families that send a PMBus address, 7 for Lucas, LucasB and Brother, and 4
        ' for an unlisted family.
        ReDim InBytes(0 To InBytesCount + 3)

        'Write these OutBytes
        'Length, Cmd, Arg1, Arg2, Arg3, n * (Reg, Data)
        InBytes(2) = &HE
        ' Bytes 2 and 3 are fixed values shared by every family. Bytes 0 and 1 are filled in only
        ' after the arguments are appended, because they hold the length.
        InBytes(3) = 1
        ' BytesWritten is the write cursor while building the packet and starts just past the
        ' header. It is reset later and reused as the count the write call reports.
        BytesWritten = 4
        ' OutBytesCount and DelayCount are rebuilt from zero by the second Select. Its reply
        ' lengths must equal those of the first Select, because OutBytes was already sized from
        ' them.
        OutBytesCount = 0
        DelayCount = 0

        ' Each case appends a family code, the product ID and the I2C address doubled. Every
        ' family except Lucas, LucasB and Brother also appends the loop-0 PMBus address doubled.
        ' Appending more bytes than the first Select counted would index past the end of InBytes
        ' outside the Try block.
        Select Case Device(SelectedDeviceIndex).Family
            Case "Manhattan", "ManhattanSVID"
                InBytes(BytesWritten) = &H0
                BytesWritten = BytesWritten + 1
                InBytes(BytesWritten) = Device(Delay).ProductID 'Product
                BytesWritten = BytesWritten + 1
                ' Doubling shifts the address left by one bit, so &H40 becomes &H80. CByte throws
                ' an OverflowException for a result above 255, that is, an address above 127. This
                ' runs before the Try block, so that exception reaches the caller.
                InBytes(BytesWritten) = CByte(Device(Delay).i2cAddress * 2)
                BytesWritten = BytesWritten + 1
                ' The PMBus address of loop 0 is doubled the same way and has the same overflow
                ' limit.
                InBytes(BytesWritten) = CByte(Device(Delay).LoopNumber(0).PMBusAddress * 2)
                BytesWritten = BytesWritten + 1
                DelayCount = DelayCount + 5
                OutBytesCount = OutBytesCount + 14
            Case "Evsanor", "EvsanorR1"
                ' A different family code byte, followed by the same three address-style arguments
                ' as Manhattan, with a larger delay weight and reply.
                InBytes(BytesWritten) = &H9
                BytesWritten = BytesWritten + 1
                InBytes(BytesWritten) = Device(Delay).ProductID
                BytesWritten = BytesWritten + 1
                InBytes(BytesWritten) = CByte(Device(Delay).i2cAddress * 2)
                BytesWritten = BytesWritten + 1
                InBytes(BytesWritten) = CByte(Device(Delay).LoopNumber(0).PMBusAddress * 2)
                BytesWritten = BytesWritten + 1
                DelayCount = DelayCount + 20
                OutBytesCount = OutBytesCount + 47
            Case "Saddleback", "SaddlebackR1"
                ' Same argument pattern as Evsanor. Only the family code and the 54-byte reply
                ' length differ.
                InBytes(BytesWritten) = &HC
                BytesWritten = BytesWritten + 1
                InBytes(BytesWritten) = Device(Delay).ProductID
                BytesWritten = BytesWritten + 1
                InBytes(BytesWritten) = CByte(Device(Delay).i2cAddress * 2)
                BytesWritten = BytesWritten + 1
                InBytes(BytesWritten) = CByte(Device(Delay).LoopNumber(0).PMBusAddress * 2)
                BytesWritten = BytesWritten + 1
                DelayCount = DelayCount + 20
                OutBytesCount = OutBytesCount + 54
            Case "Lucas", "LucasB"
                ' Lucas and LucasB send no PMBus address, which matches the three argument bytes
                ' counted in the first Select. Their replies are read but no decoder case below
                ' stores them.
                InBytes(BytesWritten) = &H7
                BytesWritten = BytesWritten + 1
                InBytes(BytesWritten) = Device(Delay).ProductID
                BytesWritten = BytesWritten + 1
                InBytes(BytesWritten) = CByte(Device(Delay).i2cAddress * 2)
                BytesWritten = BytesWritten + 1
                DelayCount = DelayCount + 4
                OutBytesCount = OutBytesCount + 28
            Case "Brother"
                ' Brother also omits the PMBus address, so its packet is the same size as Lucas
                ' but carries its own family code.
                InBytes(BytesWritten) = &HB
                BytesWritten = BytesWritten + 1
                InBytes(BytesWritten) = Device(Delay).ProductID ' devProdBrother
                BytesWritten = BytesWritten + 1
                InBytes(BytesWritten) = CByte(Device(Delay).i2cAddress * 2)
                BytesWritten = BytesWritten + 1
                DelayCount = DelayCount + 4
                OutBytesCount = OutBytesCount + 28
            Case "SugarloafR0"
                ' SugarloafR0 and SugarloafR1 send the same family code. They differ only in which
                ' register list the decoder uses for offsets and addresses.
                InBytes(BytesWritten) = &H10
                BytesWritten = BytesWritten + 1
                InBytes(BytesWritten) = Device(Delay).ProductID ' devProdSugarloafR0
                BytesWritten = BytesWritten + 1
                InBytes(BytesWritten) = CByte(Device(Delay).i2cAddress * 2)
                BytesWritten = BytesWritten + 1
                InBytes(BytesWritten) = CByte(Device(Delay).LoopNumber(0).PMBusAddress * 2)
                BytesWritten = BytesWritten + 1
                DelayCount = DelayCount + 20
                OutBytesCount = OutBytesCount + 78
            Case "SugarloafR1"
                InBytes(BytesWritten) = &H10
                BytesWritten = BytesWritten + 1
                InBytes(BytesWritten) = Device(Delay).ProductID
                BytesWritten = BytesWritten + 1
                InBytes(BytesWritten) = CByte(Device(Delay).i2cAddress * 2)
                BytesWritten = BytesWritten + 1
                InBytes(BytesWritten) = CByte(Device(Delay).LoopNumber(0).PMBusAddress * 2)
                BytesWritten = BytesWritten + 1
                DelayCount = DelayCount + 20
                OutBytesCount = OutBytesCount + 78
            Case "Rangeley"
                ' Rangeley has its own family code but the same four arguments and 78-byte reply
                ' as the Sugarloaf families.
                InBytes(BytesWritten) = &H14
                BytesWritten = BytesWritten + 1
                InBytes(BytesWritten) = Device(Delay).ProductID
                BytesWritten = BytesWritten + 1
                InBytes(BytesWritten) = CByte(Device(Delay).i2cAddress * 2)
                BytesWritten = BytesWritten + 1
                InBytes(BytesWritten) = CByte(Device(Delay).LoopNumber(0).PMBusAddress * 2)
                BytesWritten = BytesWritten + 1
                DelayCount = DelayCount + 20
                OutBytesCount = OutBytesCount + 78
        End Select

        ' The 16-bit length counts every byte after the two length bytes and is stored low byte
        ' first. With 8 bytes built it is 6, giving InBytes(0) = 6 and InBytes(1) = 0; with 7
        ' bytes it is 5.
        InBytes(0) = CByte((BytesWritten - 2) Mod 256)
        InBytes(1) = CByte((BytesWritten - 2) \ 256)
        ' From here InBytesCount is the real number of packet bytes to send.
        InBytesCount = BytesWritten

        'Send command, get response
        Try

            'Clear garbage from device
            SI_FlushBuffers(hUSBDevice, 64, 64)

            'Send Message
            BytesWritten = 0
            ' Passing InBytes(0) together with InBytesCount hands the packet over from its first
            ' byte. BytesWritten was zeroed just above so that it receives only this call's count.
            USBResult = SI_Write(hUSBDevice, InBytes(0), InBytesCount, BytesWritten, 0)
            ' A short write or a nonzero driver result sets UsbError to -1, but the code still
            ' sleeps and reads. The read check below then reassigns UsbError, so the final value
            ' reflects the read.
            If BytesWritten <> InBytesCount Or USBResult <> 0 Then
                UsbError = -1
            Else
                UsbError = 0
            End If

            ' DelayCount is 5 for Manhattan, 4 for Lucas and Brother and 20 for the others. For
            ' example, Evsanor with DelayFactor 1 sleeps 5 + 20 + 10 = 35 ms, and Brother with
            ' DelayFactor 2 sleeps 5 + 8 + 10 = 23 ms.
            Thread.Sleep(5 + DelayCount * DelayFactor + 10) 'A minimum of 5ms between each command and an extra ms of sleep for each unit of control

            'Read response
            BytesRead = 0
            ' Requests exactly OutBytesCount bytes into OutBytes. For a family that neither Select
            ' matched, OutBytes is empty, so referencing OutBytes(0) throws and the Catch sets
            ' UsbError to -1.
            USBResult = SI_Read(hUSBDevice, OutBytes(0), OutBytesCount, BytesRead, 0)

            ' The reply is decoded only when exactly the expected number of bytes arrived. A short
            ' reply or a driver error leaves every Device field unchanged.
            If BytesRead <> OutBytesCount Or USBResult <> 0 Then
                UsbError = -1
            Else
                UsbError = 0
                BytesReadIndex = 0

                ' Decoding is keyed on the family again. Manhattan, ManhattanSVID, Lucas and
                ' LucasB have no case, so their reply is read and length-checked but not stored.
                ' EvsanorR1 shares the Evsanor case, while Saddleback and SaddlebackR1 have
                ' separate cases with the same layout.
                Select Case Device(Delay).Family
                    Case "Evsanor", "EvsanorR1"

                        ' Every decoder reads fields in a fixed order from BytesReadIndex. Moving
                        ' or resizing any field shifts all later ones, and the total consumed must
                        ' stay within OutBytesCount.
                        Device(Delay).i2cOK = OutBytes(BytesReadIndex)
                        BytesReadIndex = BytesReadIndex + 1

                        ' A single PMBus status byte is copied to both loops.
                        Device(Delay).LoopNumber(0).PMBusOK = OutBytes(BytesReadIndex)
                        Device(Delay).LoopNumber(1).PMBusOK = OutBytes(BytesReadIndex)
                        BytesReadIndex = BytesReadIndex + 1
                        ' Integer division by 16 keeps the upper four bits: &H5A gives 5.
                        Device(Delay).i2cSaddr = CByte(OutBytes(BytesReadIndex) \ 16)
                        BytesReadIndex = BytesReadIndex + 1

                        For TempLp1 = 0 To 1
                            ' Loop 0 takes character 6 and loop 1 takes character 5 of the string
                            ' Byte2Bin returns for this byte. Str2Bln turns that character into
                            ' the alert flag.
                            Device(Delay).LoopNumber(TempLp1).smbAlert = (Str2Bln(Byte2Bin(OutBytes(BytesReadIndex)).Substring(6 - TempLp1, 1)))
                        Next
                        BytesReadIndex = BytesReadIndex + 1

                        For TempLp1 = 0 To 1
                            Select Case Device(Delay).Family
                                Case "Evsanor"
                                    ' Loop 0 reads the character at Offset + 1 and loop 1 the one
                                    ' at Offset. The offset comes from the matching register list,
                                    ' so Evsanor and EvsanorR1 may place the enable bits
                                    ' differently. ChipEnable stores the Boolean as text.
                                    message = CStr(Str2Bln(Byte2Bin(OutBytes(BytesReadIndex)).Substring(EvsanorRegisterList.Evsanor.CHIP_ENABLES_EFF.Offset + (1 - TempLp1), 1)))

                                Case "EvsanorR1"
                                    message = CStr(Str2Bln(Byte2Bin(OutBytes(BytesReadIndex)).Substring(EvsanorR1RegisterList.EvsanorR1.CHIP_ENABLES_EFF.Offset + (1 - TempLp1), 1)))
                            End Select
                            Device(Delay).LoopNumber(TempLp1).ChipEnable = message
                        Next
                        BytesReadIndex = BytesReadIndex + 1

                        Device(Delay).i2cTemp1 = OutBytes(BytesReadIndex)
                        BytesReadIndex = BytesReadIndex + 1
                        Device(Delay).i2cTemp2 = OutBytes(BytesReadIndex)
                        BytesReadIndex = BytesReadIndex + 1
                        ' Scales the byte by 5/256, giving a range from 0 to just under 5: 128
                        ' gives 2.5. The value is also kept in TempSingle for reading 5 of each
                        ' loop.
                        TempSingle = OutBytes(BytesReadIndex) * 5 / 256
                        Device(Delay).i2cVcc = TempSingle
                        BytesReadIndex = BytesReadIndex + 1
                        ' Evsanor has a single phase-fault byte, stored in slot 0.
                        Device(Delay).phaseFault(0) = OutBytes(BytesReadIndex)
                        BytesReadIndex = BytesReadIndex + 1
                        For TempLp2 = 0 To 7
                            TempInt = OutBytes(BytesReadIndex)
                            ' Folds the byte into a signed value: 200 becomes -56, while 127 stays
                            ' 127.
                            If TempInt > 127 Then TempInt = TempInt - 256
                            Device(Delay).PhaseCurrent(TempLp2) = TempInt
                            BytesReadIndex = BytesReadIndex + 1
                        Next

                        ' Each loop block is 15 bytes. Readings 0, 1, 3 and 4 take 2 bytes each;
                        ' reading 2 takes an exponent byte plus a 2-byte word; then come a 2-byte
                        ' StatusWord, an Operation byte and a FailCode byte.
                        For TempLp1 = 0 To 1
                            ' Readings 0, 1, 3 and 4 use one layout with the low byte first. The
                            ' last three characters of the high byte's string go in front of the
                            ' low byte's eight to form an 11-character mantissa, and the high
                            ' byte's first five characters form the exponent. The value is
                            ' Sbin2Sng(mantissa) * 2 ^ Sbin2Sng(exponent), so results of 800 and
                            ' -8 give 3.125.
                            Bin1 = Byte2Bin(OutBytes(BytesReadIndex + 1)).Substring(5, 3) & Byte2Bin(OutBytes(BytesReadIndex))
                            Bin2 = Byte2Bin(OutBytes(BytesReadIndex + 1)).Substring(0, 5)
                            Device(Delay).LoopNumber(TempLp1)(0) = CSng(Sbin2Sng(Bin1) * (2 ^ Sbin2Sng(Bin2)))
                            BytesReadIndex = BytesReadIndex + 2
                            Bin1 = Byte2Bin(OutBytes(BytesReadIndex + 1)).Substring(5, 3) & Byte2Bin(OutBytes(BytesReadIndex))
                            Bin2 = Byte2Bin(OutBytes(BytesReadIndex + 1)).Substring(0, 5)
                            Device(Delay).LoopNumber(TempLp1)(1) = CSng(Sbin2Sng(Bin1) * (2 ^ Sbin2Sng(Bin2)))
                            BytesReadIndex = BytesReadIndex + 2
                            ' Reading 2 takes its exponent from the last five characters of its
                            ' own byte, and its mantissa is an unsigned 16-bit word, low byte
                            ' first. Bytes &H00, &H0C form 3072, and with an exponent of -9 the
                            ' value is 3072 * 2^-9 = 6.
                            Exponent = Sbin2Sng(Byte2Bin(OutBytes(BytesReadIndex)).Substring(3, 5))
                            BytesReadIndex = BytesReadIndex + 1
                            Device(Delay).LoopNumber(TempLp1)(2) = ((OutBytes(BytesReadIndex + 1) * 256 + OutBytes(BytesReadIndex)) * (2 ^ Exponent))
                            BytesReadIndex = BytesReadIndex + 2
                            Bin1 = Byte2Bin(OutBytes(BytesReadIndex + 1)).Substring(5, 3) & Byte2Bin(OutBytes(BytesReadIndex))
                            Bin2 = Byte2Bin(OutBytes(BytesReadIndex + 1)).Substring(0, 5)
                            Device(Delay).LoopNumber(TempLp1)(3) = CSng(Sbin2Sng(Bin1) * (2 ^ Sbin2Sng(Bin2)))
                            BytesReadIndex = BytesReadIndex + 2
                            Bin1 = Byte2Bin(OutBytes(BytesReadIndex + 1)).Substring(5, 3) & Byte2Bin(OutBytes(BytesReadIndex))
                            Bin2 = Byte2Bin(OutBytes(BytesReadIndex + 1)).Substring(0, 5)
                            Device(Delay).LoopNumber(TempLp1)(4) = CSng(Sbin2Sng(Bin1) * (2 ^ Sbin2Sng(Bin2)))
                            BytesReadIndex = BytesReadIndex + 2
                            ' StatusWord is assembled low byte first: bytes &H40, &H01 give 320.
                            Device(Delay).LoopNumber(TempLp1).StatusWord = OutBytes(BytesReadIndex + 1) * 256 + OutBytes(BytesReadIndex)
                            BytesReadIndex = BytesReadIndex + 2
                            Device(Delay).LoopNumber(TempLp1).Operation = OutBytes(BytesReadIndex)
                            BytesReadIndex = BytesReadIndex + 1
                            ' Reading 5 is not part of the loop block; both loops repeat the Vcc
                            ' value decoded from the shared fields.
                            Device(Delay).LoopNumber(TempLp1)(5) = TempSingle
                            Device(Delay).LoopNumber(TempLp1).FailCode = OutBytes(BytesReadIndex)
                            BytesReadIndex = BytesReadIndex + 1
                        Next

                    ' This branch matches the Evsanor layout except for the wider phase-fault
                    ' field and ten phase currents.
                    Case "Saddleback"
                        ' The first eight single-byte fields are read in the same order and with
                        ' the same scaling as in the Evsanor case.
                        Device(Delay).i2cOK = OutBytes(BytesReadIndex)

                        BytesReadIndex = BytesReadIndex + 1
                        Device(Delay).LoopNumber(0).PMBusOK = OutBytes(BytesReadIndex)
                        Device(Delay).LoopNumber(1).PMBusOK = OutBytes(BytesReadIndex)
                        BytesReadIndex = BytesReadIndex + 1
                        Device(Delay).i2cSaddr = CByte(OutBytes(BytesReadIndex) \ 16)
                        BytesReadIndex = BytesReadIndex + 1

                        For TempLp1 = 0 To 1
                            ' The alert flags are taken from characters 6 and 5, as in Evsanor.
                            Device(Delay).LoopNumber(TempLp1).smbAlert = (Str2Bln(Byte2Bin(OutBytes(BytesReadIndex)).Substring(6 - TempLp1, 1)))
                        Next
                        BytesReadIndex = BytesReadIndex + 1

                        For TempLp1 = 0 To 1
                            Select Case Device(Delay).Family
                                Case "Saddleback"
                                    ' The inner Select has one case and sits inside the Saddleback
                                    ' branch, so it always matches here and takes the offset from
                                    ' Saddleback's register list.
                                    message = CStr(Str2Bln(Byte2Bin(OutBytes(BytesReadIndex)).Substring(SaddlebackRegisterList.Saddleback.CHIP_ENABLES_EFF.Offset + (1 - TempLp1), 1)))
                            End Select
                            Device(Delay).LoopNumber(TempLp1).ChipEnable = message
                        Next
                        BytesReadIndex = BytesReadIndex + 1

                        Device(Delay).i2cTemp1 = OutBytes(BytesReadIndex)
                        BytesReadIndex = BytesReadIndex + 1
                        Device(Delay).i2cTemp2 = OutBytes(BytesReadIndex)
                        BytesReadIndex = BytesReadIndex + 1
                        TempSingle = OutBytes(BytesReadIndex) * 5 / 256
                        Device(Delay).i2cVcc = TempSingle
                        BytesReadIndex = BytesReadIndex + 1
                        ' Saddleback has three 16-bit phase-fault words, low byte first, where
                        ' Evsanor has one byte.
                        For TempLp2 = 0 To 2
                            ' Each word is low byte first: bytes &H01, &H02 give 1 + 2 * 256 =
                            ' 513. Slots 0 to 2 of phaseFault are filled.
                            Device(Delay).phaseFault(TempLp2) = OutBytes(BytesReadIndex) + OutBytes(BytesReadIndex + 1) * 256
                            BytesReadIndex = BytesReadIndex + 2
                        Next
                        ' Ten signed one-byte phase currents follow, folded the same way as
                        ' Evsanor's eight.
                        For TempLp2 = 0 To 9
                            TempInt = OutBytes(BytesReadIndex)
                            If TempInt > 127 Then TempInt = TempInt - 256
                            Device(Delay).PhaseCurrent(TempLp2) = TempInt
                            BytesReadIndex = BytesReadIndex + 1
                        Next

                        ' From here the two 15-byte loop blocks match Evsanor's byte for byte, so
                        ' a change to one layout should be checked against the other.
                        For TempLp1 = 0 To 1
                            Bin1 = Byte2Bin(OutBytes(BytesReadIndex + 1)).Substring(5, 3) & Byte2Bin(OutBytes(BytesReadIndex))
                            Bin2 = Byte2Bin(OutBytes(BytesReadIndex + 1)).Substring(0, 5)
                            Device(Delay).LoopNumber(TempLp1)(0) = CSng(Sbin2Sng(Bin1) * (2 ^ Sbin2Sng(Bin2)))
                            BytesReadIndex = BytesReadIndex + 2
                            Bin1 = Byte2Bin(OutBytes(BytesReadIndex + 1)).Substring(5, 3) & Byte2Bin(OutBytes(BytesReadIndex))
                            Bin2 = Byte2Bin(OutBytes(BytesReadIndex + 1)).Substring(0, 5)
                            Device(Delay).LoopNumber(TempLp1)(1) = CSng(Sbin2Sng(Bin1) * (2 ^ Sbin2Sng(Bin2)))
                            BytesReadIndex = BytesReadIndex + 2
                            Exponent = Sbin2Sng(Byte2Bin(OutBytes(BytesReadIndex)).Substring(3, 5))
                            BytesReadIndex = BytesReadIndex + 1
                            Device(Delay).LoopNumber(TempLp1)(2) = ((OutBytes(BytesReadIndex + 1) * 256 + OutBytes(BytesReadIndex)) * (2 ^ Exponent))
                            BytesReadIndex = BytesReadIndex + 2
                            Bin1 = Byte2Bin(OutBytes(BytesReadIndex + 1)).Substring(5, 3) & Byte2Bin(OutBytes(BytesReadIndex))
                            Bin2 = Byte2Bin(OutBytes(BytesReadIndex + 1)).Substring(0, 5)
                            Device(Delay).LoopNumber(TempLp1)(3) = CSng(Sbin2Sng(Bin1) * (2 ^ Sbin2Sng(Bin2)))
                            BytesReadIndex = BytesReadIndex + 2
                            Bin1 = Byte2Bin(OutBytes(BytesReadIndex + 1)).Substring(5, 3) & Byte2Bin(OutBytes(BytesReadIndex))
                            Bin2 = Byte2Bin(OutBytes(BytesReadIndex + 1)).Substring(0, 5)
                            Device(Delay).LoopNumber(TempLp1)(4) = CSng(Sbin2Sng(Bin1) * (2 ^ Sbin2Sng(Bin2)))
                            BytesReadIndex = BytesReadIndex + 2
                            Device(Delay).LoopNumber(TempLp1).StatusWord = OutBytes(BytesReadIndex + 1) * 256 + OutBytes(BytesReadIndex)
                            BytesReadIndex = BytesReadIndex + 2
                            Device(Delay).LoopNumber(TempLp1).Operation = OutBytes(BytesReadIndex)
                            BytesReadIndex = BytesReadIndex + 1
                            Device(Delay).LoopNumber(TempLp1)(5) = TempSingle
                            Device(Delay).LoopNumber(TempLp1).FailCode = OutBytes(BytesReadIndex)
                            BytesReadIndex = BytesReadIndex + 1
                        Next
                    ' Same layout and 54-byte length as Saddleback. Only the register list that
                    ' supplies the chip-enable offset differs.
                    Case "SaddlebackR1"
                        Device(Delay).i2cOK = OutBytes(BytesReadIndex)

                        BytesReadIndex = BytesReadIndex + 1
                        Device(Delay).LoopNumber(0).PMBusOK = OutBytes(BytesReadIndex)
                        Device(Delay).LoopNumber(1).PMBusOK = OutBytes(BytesReadIndex)
                        BytesReadIndex = BytesReadIndex + 1
                        Device(Delay).i2cSaddr = CByte(OutBytes(BytesReadIndex) \ 16)
                        BytesReadIndex = BytesReadIndex + 1

                        For TempLp1 = 0 To 1
                            Device(Delay).LoopNumber(TempLp1).smbAlert = (Str2Bln(Byte2Bin(OutBytes(BytesReadIndex)).Substring(6 - TempLp1, 1)))
                        Next
                        BytesReadIndex = BytesReadIndex + 1

                        For TempLp1 = 0 To 1
                            Select Case Device(Delay).Family
                                Case "SaddlebackR1"
                                    ' The offset comes from SaddlebackR1's own register list; loop
                                    ' 0 reads the character at Offset + 1 and loop 1 the one at
                                    ' Offset.
                                    message = CStr(Str2Bln(Byte2Bin(OutBytes(BytesReadIndex)).Substring(SaddlebackR1RegisterList.SaddlebackR1.CHIP_ENABLES_EFF.Offset + (1 - TempLp1), 1)))
                            End Select
                            Device(Delay).LoopNumber(TempLp1).ChipEnable = message
                        Next
                        BytesReadIndex = BytesReadIndex + 1

                        Device(Delay).i2cTemp1 = OutBytes(BytesReadIndex)
                        BytesReadIndex = BytesReadIndex + 1
                        Device(Delay).i2cTemp2 = OutBytes(BytesReadIndex)
                        BytesReadIndex = BytesReadIndex + 1
                        TempSingle = OutBytes(BytesReadIndex) * 5 / 256
                        Device(Delay).i2cVcc = TempSingle
                        BytesReadIndex = BytesReadIndex + 1
                        ' Three 16-bit phase-fault words, low byte first, as in Saddleback.
                        For TempLp2 = 0 To 2
                            Device(Delay).phaseFault(TempLp2) = OutBytes(BytesReadIndex) + OutBytes(BytesReadIndex + 1) * 256
                            BytesReadIndex = BytesReadIndex + 2
                        Next
                        For TempLp2 = 0 To 9
                            TempInt = OutBytes(BytesReadIndex)
                            If TempInt > 127 Then TempInt = TempInt - 256
                            Device(Delay).PhaseCurrent(TempLp2) = TempInt
                            BytesReadIndex = BytesReadIndex + 1
                        Next

                        ' The loop blocks use the same 15-byte layout and exponent handling as
                        ' Saddleback.
                        For TempLp1 = 0 To 1
                            Bin1 = Byte2Bin(OutBytes(BytesReadIndex + 1)).Substring(5, 3) & Byte2Bin(OutBytes(BytesReadIndex))
                            Bin2 = Byte2Bin(OutBytes(BytesReadIndex + 1)).Substring(0, 5)
                            Device(Delay).LoopNumber(TempLp1)(0) = CSng(Sbin2Sng(Bin1) * (2 ^ Sbin2Sng(Bin2)))
                            BytesReadIndex = BytesReadIndex + 2
                            Bin1 = Byte2Bin(OutBytes(BytesReadIndex + 1)).Substring(5, 3) & Byte2Bin(OutBytes(BytesReadIndex))
                            Bin2 = Byte2Bin(OutBytes(BytesReadIndex + 1)).Substring(0, 5)
                            Device(Delay).LoopNumber(TempLp1)(1) = CSng(Sbin2Sng(Bin1) * (2 ^ Sbin2Sng(Bin2)))
                            BytesReadIndex = BytesReadIndex + 2
                            Exponent = Sbin2Sng(Byte2Bin(OutBytes(BytesReadIndex)).Substring(3, 5))
                            BytesReadIndex = BytesReadIndex + 1
                            Device(Delay).LoopNumber(TempLp1)(2) = ((OutBytes(BytesReadIndex + 1) * 256 + OutBytes(BytesReadIndex)) * (2 ^ Exponent))
                            BytesReadIndex = BytesReadIndex + 2
                            Bin1 = Byte2Bin(OutBytes(BytesReadIndex + 1)).Substring(5, 3) & Byte2Bin(OutBytes(BytesReadIndex))
                            Bin2 = Byte2Bin(OutBytes(BytesReadIndex + 1)).Substring(0, 5)
                            Device(Delay).LoopNumber(TempLp1)(3) = CSng(Sbin2Sng(Bin1) * (2 ^ Sbin2Sng(Bin2)))
                            BytesReadIndex = BytesReadIndex + 2
                            Bin1 = Byte2Bin(OutBytes(BytesReadIndex + 1)).Substring(5, 3) & Byte2Bin(OutBytes(BytesReadIndex))
                            Bin2 = Byte2Bin(OutBytes(BytesReadIndex + 1)).Substring(0, 5)
                            Device(Delay).LoopNumber(TempLp1)(4) = CSng(Sbin2Sng(Bin1) * (2 ^ Sbin2Sng(Bin2)))
                            BytesReadIndex = BytesReadIndex + 2
                            Device(Delay).LoopNumber(TempLp1).StatusWord = OutBytes(BytesReadIndex + 1) * 256 + OutBytes(BytesReadIndex)
                            BytesReadIndex = BytesReadIndex + 2
                            Device(Delay).LoopNumber(TempLp1).Operation = OutBytes(BytesReadIndex)
                            BytesReadIndex = BytesReadIndex + 1
                            Device(Delay).LoopNumber(TempLp1)(5) = TempSingle
                            Device(Delay).LoopNumber(TempLp1).FailCode = OutBytes(BytesReadIndex)
                            BytesReadIndex = BytesReadIndex + 1
                        Next
                    ' Brother's reply has its own layout. Most readings are single bytes with
                    ' fixed scale factors, and loop-1 bytes are interleaved with loop-0 bytes.
                    ' Each loop-1 byte is consumed whether or not the device has two loops, so the
                    ' positions stay fixed.
                    Case "Brother"
                        Device(Delay).i2cOK = OutBytes(BytesReadIndex)

                        BytesReadIndex = BytesReadIndex + 1
                        ' The byte with value 8 in this byte picks the scale for loop 0's reading
                        ' 3: set gives 0.25, clear gives 2. A reading byte of 40 therefore becomes
                        ' 10 or 80.
                        If (OutBytes(BytesReadIndex) And 8) = 8 Then
                            TempScale = 0.25
                        Else
                            TempScale = 2
                        End If
                        BytesReadIndex = BytesReadIndex + 1
                        ' Loop 0's reading 0 is the byte divided by 8, so 100 gives 12.5. With two
                        ' loops, the same value is copied to loop 1.
                        Device(Delay).LoopNumber(0)(0) = OutBytes(BytesReadIndex) / 8
                        If Device(SelectedDeviceIndex).NumberOfLoops = 2 Then Device(Delay).LoopNumber(1)(0) = OutBytes(BytesReadIndex) / 8

                        BytesReadIndex = BytesReadIndex + 1
                        ' The last two characters of the first byte's 8-character string go in
                        ' front of the second byte's string, forming ten characters. Bin2Int with
                        ' False converts them, and the result is scaled by 1.25/1024, so 512 gives
                        ' 0.625.
                        Device(Delay).Vaux = Bin2Int(Int2Bin(OutBytes(BytesReadIndex), 8).Substring(6, 2) _
                                                    & Int2Bin(OutBytes(BytesReadIndex + 1), 8), False) * 1.25 / 1024
                        BytesReadIndex = BytesReadIndex + 2
                        ' Loop 0's reading 1 is divided by 8, while loop 1's, from the next byte,
                        ' is divided by 16.
                        Device(Delay).LoopNumber(0)(1) = OutBytes(BytesReadIndex) / 8
                        BytesReadIndex = BytesReadIndex + 1
                        If Device(SelectedDeviceIndex).NumberOfLoops = 2 Then Device(Delay).LoopNumber(1)(1) = OutBytes(BytesReadIndex) / 16
                        BytesReadIndex = BytesReadIndex + 1
                        ' This word is high byte first, unlike the low-first words in the other
                        ' families: &H10, &H00 gives 4096 / 2048 = 2.
                        Device(Delay).LoopNumber(0)(2) = (OutBytes(BytesReadIndex) * 256 + OutBytes(BytesReadIndex + 1)) / 2048
                        BytesReadIndex = BytesReadIndex + 2
                        ' Loop 1's reading 2 is a single byte divided by 64, not a word.
                        If Device(SelectedDeviceIndex).NumberOfLoops = 2 Then _
                                Device(Delay).LoopNumber(1)(2) = OutBytes(BytesReadIndex) / 64
                        BytesReadIndex = BytesReadIndex + 1
                        Device(Delay).LoopNumber(0)(3) = OutBytes(BytesReadIndex) * TempScale
                        BytesReadIndex = BytesReadIndex + 1
                        ' Loop 1's reading 3 always uses 0.5, whatever the scale flag decoded for
                        ' loop 0.
                        If Device(SelectedDeviceIndex).NumberOfLoops = 2 Then _
                               Device(Delay).LoopNumber(1)(3) = OutBytes(BytesReadIndex) * 0.5
                        BytesReadIndex = BytesReadIndex + 1
                        ' Reading 4 is stored unscaled, one byte per loop.
                        Device(Delay).LoopNumber(0)(4) = OutBytes(BytesReadIndex)
                        BytesReadIndex = BytesReadIndex + 1
                        If Device(SelectedDeviceIndex).NumberOfLoops = 2 Then Device(Delay).LoopNumber(1)(4) = OutBytes(BytesReadIndex)
                        BytesReadIndex = BytesReadIndex + 1
                        ' One byte scaled by 5/256 fills reading 5 of both loops; 128 gives 2.5.
                        Device(Delay).LoopNumber(0)(5) = OutBytes(BytesReadIndex) * 5 / 256
                        If Device(SelectedDeviceIndex).NumberOfLoops = 2 Then _
                                Device(Delay).LoopNumber(1)(5) = OutBytes(BytesReadIndex) * 5 / 256
                        BytesReadIndex = BytesReadIndex + 1
                        Device(Delay).LoopNumber(0).FailCode = OutBytes(BytesReadIndex)
                        BytesReadIndex = BytesReadIndex + 1
                        If Device(SelectedDeviceIndex).NumberOfLoops = 2 Then Device(Delay).LoopNumber(1).FailCode = OutBytes(BytesReadIndex)
                        BytesReadIndex = BytesReadIndex + 1
                        ' The upper four bits go to loop 0 and the lowest two bits go to loop 1:
                        ' &H35 gives 3 and 1.
                        Device(Delay).LoopNumber(0).PowerState = OutBytes(BytesReadIndex) \ 16
                        If Device(SelectedDeviceIndex).NumberOfLoops = 2 Then Device(Delay).LoopNumber(1).PowerState = OutBytes(BytesReadIndex) Mod 4

                        BytesReadIndex = BytesReadIndex + 1
                        ' Eight phase currents are stored unsigned, with no sign fold. They are
                        ' read by offset from the cursor, which then moves past all eight at once.
                        For TempLp2 = 0 To 7
                            Device(Delay).PhaseCurrent(TempLp2) = OutBytes(BytesReadIndex + TempLp2)
                        Next
                        BytesReadIndex = BytesReadIndex + 8
                        ' This step moves past byte 26. Byte 27 of the 28-byte reply is not read.
                        BytesReadIndex = BytesReadIndex + 1

                    ' SugarloafR0, SugarloafR1 and Rangeley share one layout: the common
                    ' single-byte fields, a 2-byte phase-fault word, sixteen signed 2-byte phase
                    ' currents, a 2-byte Vaux, then two 17-byte loop blocks.
                    Case "SugarloafR0"
                        Device(Delay).i2cOK = OutBytes(BytesReadIndex)

                        BytesReadIndex = BytesReadIndex + 1
                        Device(Delay).LoopNumber(0).PMBusOK = OutBytes(BytesReadIndex)
                        Device(Delay).LoopNumber(1).PMBusOK = OutBytes(BytesReadIndex)
                        BytesReadIndex = BytesReadIndex + 1
                        Device(Delay).i2cSaddr = CByte(OutBytes(BytesReadIndex) \ 16)
                        BytesReadIndex = BytesReadIndex + 1

                        For TempLp1 = 0 To 1
                            ' In this family the alert bits sit at characters 3 and 2 of the
                            ' binary string, not 6 and 5 as in Evsanor and Saddleback.
                            Device(Delay).LoopNumber(TempLp1).smbAlert = (Str2Bln(Byte2Bin(OutBytes(BytesReadIndex)).Substring(3 - TempLp1, 1)))
                        Next
                        BytesReadIndex = BytesReadIndex + 1

                        For TempLp1 = 0 To 1
                            Select Case Device(Delay).Family
                                Case "SugarloafR0"
                                    ' The offset comes from SugarloafR0's register list; loop 0
                                    ' reads the character at Offset + 1 and loop 1 the one at
                                    ' Offset.
                                    message = CStr(Str2Bln(Byte2Bin(OutBytes(BytesReadIndex)).Substring(SugarloafR0RegisterList.SugarloafR0.CHIP_ENABLES_EFF.Offset + (1 - TempLp1), 1)))
                            End Select
                            Device(Delay).LoopNumber(TempLp1).ChipEnable = message
                        Next
                        BytesReadIndex = BytesReadIndex + 1

                        Device(Delay).i2cTemp1 = OutBytes(BytesReadIndex)
                        BytesReadIndex = BytesReadIndex + 1
                        Device(Delay).i2cTemp2 = OutBytes(BytesReadIndex)
                        BytesReadIndex = BytesReadIndex + 1
                        TempSingle = OutBytes(BytesReadIndex) * 5 / 256
                        Device(Delay).i2cVcc = TempSingle
                        BytesReadIndex = BytesReadIndex + 1
                        ' A single 16-bit phase-fault word, low byte first, where Saddleback has
                        ' three.
                        Device(Delay).phaseFault(0) = OutBytes(BytesReadIndex + 1) * 256 + OutBytes(BytesReadIndex)
                        BytesReadIndex = BytesReadIndex + 2
                        For TempLp2 = 0 To 15
                            ' Phase currents here take two bytes each, low byte first, and the
                            ' combined value is folded as a signed 16-bit word.
                            TempInt = OutBytes(BytesReadIndex + 1) * 256 + OutBytes(BytesReadIndex)
                            ' 65000 becomes -536, while 32767 stays positive.
                            If TempInt > 32767 Then TempInt = TempInt - 65536
                            Device(Delay).PhaseCurrent(TempLp2) = TempInt
                            BytesReadIndex = BytesReadIndex + 2
                        Next
                        ' Vaux is a 16-bit word, low byte first, divided by 128: 1536 gives 12.
                        Device(Delay).Vaux = (OutBytes(BytesReadIndex + 1) * 256 + OutBytes(BytesReadIndex)) / 128
                        BytesReadIndex = BytesReadIndex + 2

                        For TempLp1 = 0 To 1
                            Bin1 = Byte2Bin(OutBytes(BytesReadIndex + 1)).Substring(5, 3) & Byte2Bin(OutBytes(BytesReadIndex))
                            Bin2 = Byte2Bin(OutBytes(BytesReadIndex + 1)).Substring(0, 5)
                            Device(Delay).LoopNumber(TempLp1)(0) = CSng(Sbin2Sng(Bin1) * (2 ^ Sbin2Sng(Bin2)))
                            BytesReadIndex = BytesReadIndex + 2
                            Bin1 = Byte2Bin(OutBytes(BytesReadIndex + 1)).Substring(5, 3) & Byte2Bin(OutBytes(BytesReadIndex))
                            Bin2 = Byte2Bin(OutBytes(BytesReadIndex + 1)).Substring(0, 5)
                            Device(Delay).LoopNumber(TempLp1)(1) = CSng(Sbin2Sng(Bin1) * (2 ^ Sbin2Sng(Bin2)))
                            BytesReadIndex = BytesReadIndex + 2
                            ' The reading-2 exponent is converted with Bin2Int and True instead of
                            ' Sbin2Sng. The rest of reading 2 matches the other families.
                            Exponent = Bin2Int(Byte2Bin(OutBytes(BytesReadIndex)).Substring(3, 5), True)
                            BytesReadIndex = BytesReadIndex + 1
                            Device(Delay).LoopNumber(TempLp1)(2) = (OutBytes(BytesReadIndex + 1) * 256 + OutBytes(BytesReadIndex)) * (2 ^ Exponent)
                            BytesReadIndex = BytesReadIndex + 2
                            Bin1 = Byte2Bin(OutBytes(BytesReadIndex + 1)).Substring(5, 3) & Byte2Bin(OutBytes(BytesReadIndex))
                            Bin2 = Byte2Bin(OutBytes(BytesReadIndex + 1)).Substring(0, 5)
                            Device(Delay).LoopNumber(TempLp1)(3) = CSng(Sbin2Sng(Bin1) * (2 ^ Sbin2Sng(Bin2)))
                            BytesReadIndex = BytesReadIndex + 2
                            Bin1 = Byte2Bin(OutBytes(BytesReadIndex + 1)).Substring(5, 3) & Byte2Bin(OutBytes(BytesReadIndex))
                            Bin2 = Byte2Bin(OutBytes(BytesReadIndex + 1)).Substring(0, 5)
                            Device(Delay).LoopNumber(TempLp1)(4) = CSng(Sbin2Sng(Bin1) * (2 ^ Sbin2Sng(Bin2)))
                            BytesReadIndex = BytesReadIndex + 2
                            Device(Delay).LoopNumber(TempLp1).StatusWord = OutBytes(BytesReadIndex + 1) * 256 + OutBytes(BytesReadIndex)
                            BytesReadIndex = BytesReadIndex + 2
                            Device(Delay).LoopNumber(TempLp1).Operation = OutBytes(BytesReadIndex)
                            BytesReadIndex = BytesReadIndex + 1
                            Device(Delay).LoopNumber(TempLp1)(5) = TempSingle
                            Device(Delay).LoopNumber(TempLp1).FailCode = OutBytes(BytesReadIndex)
                            BytesReadIndex = BytesReadIndex + 1

                            ' After each 15-byte block, one byte is stored as hex text in Buffer.
                            ' The slot is 1024 * (loop + 1) plus the low byte of the
                            ' L0_PHASE_ACTIVE address, so with a low byte of 32, loop 0 writes
                            ' slot 1056 and loop 1 writes slot 2080. Both loops use the L0
                            ' address, and the 1024 stride separates them.
                            Device(Delay).Buffer(1024 * (TempLp1 + 1) + (SugarloafR0RegisterList.SugarloafR0.L0_PHASE_ACTIVE.Address And &HFF)) = _
                                Bin2Hex(Int2Bin(OutBytes(BytesReadIndex), 8))
                            ' The cursor advances two bytes although only the first is stored,
                            ' which makes each loop block 17 bytes.
                            BytesReadIndex = BytesReadIndex + 2
                        Next

                    ' Same layout and 78-byte length as SugarloafR0, with SugarloafR1's register
                    ' list for the chip-enable offset and the phase-active address.
                    Case "SugarloafR1"
                        Device(Delay).i2cOK = OutBytes(BytesReadIndex)

                        BytesReadIndex = BytesReadIndex + 1
                        Device(Delay).LoopNumber(0).PMBusOK = OutBytes(BytesReadIndex)
                        Device(Delay).LoopNumber(1).PMBusOK = OutBytes(BytesReadIndex)
                        BytesReadIndex = BytesReadIndex + 1
                        Device(Delay).i2cSaddr = CByte(OutBytes(BytesReadIndex) \ 16)
                        BytesReadIndex = BytesReadIndex + 1

                        For TempLp1 = 0 To 1
                            ' The alert flags are taken from characters 3 and 2, as in
                            ' SugarloafR0.
                            Device(Delay).LoopNumber(TempLp1).smbAlert = (Str2Bln(Byte2Bin(OutBytes(BytesReadIndex)).Substring(3 - TempLp1, 1)))
                        Next
                        BytesReadIndex = BytesReadIndex + 1

                        For TempLp1 = 0 To 1
                            Select Case Device(Delay).Family
                                Case "SugarloafR1"
                                    message = CStr(Str2Bln(Byte2Bin(OutBytes(BytesReadIndex)).Substring(SugarloafR1RegisterList.SugarloafR1.CHIP_ENABLES_EFF.Offset + (1 - TempLp1), 1)))
                            End Select
                            Device(Delay).LoopNumber(TempLp1).ChipEnable = message
                        Next
                        BytesReadIndex = BytesReadIndex + 1

                        Device(Delay).i2cTemp1 = OutBytes(BytesReadIndex)
                        BytesReadIndex = BytesReadIndex + 1
                        Device(Delay).i2cTemp2 = OutBytes(BytesReadIndex)
                        BytesReadIndex = BytesReadIndex + 1
                        TempSingle = OutBytes(BytesReadIndex) * 5 / 256
                        Device(Delay).i2cVcc = TempSingle
                        BytesReadIndex = BytesReadIndex + 1
                        ' A single 16-bit phase-fault word, low byte first; bytes &H01, &H02 give
                        ' 513.
                        Device(Delay).phaseFault(0) = OutBytes(BytesReadIndex + 1) * 256 + OutBytes(BytesReadIndex)
                        BytesReadIndex = BytesReadIndex + 2
                        For TempLp2 = 0 To 15
                            ' Signed 16-bit phase currents, low byte first and folded above 32767,
                            ' as in SugarloafR0.
                            TempInt = OutBytes(BytesReadIndex + 1) * 256 + OutBytes(BytesReadIndex)
                            If TempInt > 32767 Then TempInt = TempInt - 65536
                            Device(Delay).PhaseCurrent(TempLp2) = TempInt
                            BytesReadIndex = BytesReadIndex + 2
                        Next
                        Device(Delay).Vaux = (OutBytes(BytesReadIndex + 1) * 256 + OutBytes(BytesReadIndex)) / 128
                        BytesReadIndex = BytesReadIndex + 2

                        For TempLp1 = 0 To 1
                            Bin1 = Byte2Bin(OutBytes(BytesReadIndex + 1)).Substring(5, 3) & Byte2Bin(OutBytes(BytesReadIndex))
                            Bin2 = Byte2Bin(OutBytes(BytesReadIndex + 1)).Substring(0, 5)
                            Device(Delay).LoopNumber(TempLp1)(0) = CSng(Sbin2Sng(Bin1) * (2 ^ Sbin2Sng(Bin2)))
                            BytesReadIndex = BytesReadIndex + 2
                            Bin1 = Byte2Bin(OutBytes(BytesReadIndex + 1)).Substring(5, 3) & Byte2Bin(OutBytes(BytesReadIndex))
                            Bin2 = Byte2Bin(OutBytes(BytesReadIndex + 1)).Substring(0, 5)
                            Device(Delay).LoopNumber(TempLp1)(1) = CSng(Sbin2Sng(Bin1) * (2 ^ Sbin2Sng(Bin2)))
                            BytesReadIndex = BytesReadIndex + 2
                            ' The exponent is converted with Bin2Int and True, as in SugarloafR0.
                            Exponent = Bin2Int(Byte2Bin(OutBytes(BytesReadIndex)).Substring(3, 5), True)
                            BytesReadIndex = BytesReadIndex + 1
                            Device(Delay).LoopNumber(TempLp1)(2) = (OutBytes(BytesReadIndex + 1) * 256 + OutBytes(BytesReadIndex)) * (2 ^ Exponent)
                            BytesReadIndex = BytesReadIndex + 2
                            Bin1 = Byte2Bin(OutBytes(BytesReadIndex + 1)).Substring(5, 3) & Byte2Bin(OutBytes(BytesReadIndex))
                            Bin2 = Byte2Bin(OutBytes(BytesReadIndex + 1)).Substring(0, 5)
                            Device(Delay).LoopNumber(TempLp1)(3) = CSng(Sbin2Sng(Bin1) * (2 ^ Sbin2Sng(Bin2)))
                            BytesReadIndex = BytesReadIndex + 2
                            Bin1 = Byte2Bin(OutBytes(BytesReadIndex + 1)).Substring(5, 3) & Byte2Bin(OutBytes(BytesReadIndex))
                            Bin2 = Byte2Bin(OutBytes(BytesReadIndex + 1)).Substring(0, 5)
                            Device(Delay).LoopNumber(TempLp1)(4) = CSng(Sbin2Sng(Bin1) * (2 ^ Sbin2Sng(Bin2)))
                            BytesReadIndex = BytesReadIndex + 2
                            Device(Delay).LoopNumber(TempLp1).StatusWord = OutBytes(BytesReadIndex + 1) * 256 + OutBytes(BytesReadIndex)
                            BytesReadIndex = BytesReadIndex + 2
                            Device(Delay).LoopNumber(TempLp1).Operation = OutBytes(BytesReadIndex)
                            BytesReadIndex = BytesReadIndex + 1
                            Device(Delay).LoopNumber(TempLp1)(5) = TempSingle
                            Device(Delay).LoopNumber(TempLp1).FailCode = OutBytes(BytesReadIndex)
                            BytesReadIndex = BytesReadIndex + 1
                            ' Same slot formula as SugarloafR0, using the SugarloafR1 register
                            ' list's address; the next byte is skipped.
                            Device(Delay).Buffer(1024 * (TempLp1 + 1) + (SugarloafR1RegisterList.SugarloafR1.L0_PHASE_ACTIVE.Address And &HFF)) = _
                                Bin2Hex(Int2Bin(OutBytes(BytesReadIndex), 8))
                            BytesReadIndex = BytesReadIndex + 2
                        Next

                    ' Same layout and 78-byte length as the Sugarloaf families. Rangeley's own
                    ' register list supplies the chip-enable offset and the phase-active address.
                    Case "Rangeley"
                        Device(Delay).i2cOK = OutBytes(BytesReadIndex)

                        BytesReadIndex = BytesReadIndex + 1
                        Device(Delay).LoopNumber(0).PMBusOK = OutBytes(BytesReadIndex)
                        Device(Delay).LoopNumber(1).PMBusOK = OutBytes(BytesReadIndex)
                        BytesReadIndex = BytesReadIndex + 1
                        Device(Delay).i2cSaddr = CByte(OutBytes(BytesReadIndex) \ 16)
                        BytesReadIndex = BytesReadIndex + 1

                        For TempLp1 = 0 To 1
                            ' The alert flags are taken from characters 3 and 2, matching the
                            ' Sugarloaf families.
                            Device(Delay).LoopNumber(TempLp1).smbAlert = (Str2Bln(Byte2Bin(OutBytes(BytesReadIndex)).Substring(3 - TempLp1, 1)))
                        Next
                        BytesReadIndex = BytesReadIndex + 1

                        For TempLp1 = 0 To 1
                            Select Case Device(Delay).Family
                                Case "Rangeley"
                                    message = CStr(Str2Bln(Byte2Bin(OutBytes(BytesReadIndex)).Substring(RangeleyRegisterList.Rangeley.CHIP_ENABLES_EFF.Offset + (1 - TempLp1), 1)))
                            End Select
                            Device(Delay).LoopNumber(TempLp1).ChipEnable = message
                        Next
                        BytesReadIndex = BytesReadIndex + 1

                        Device(Delay).i2cTemp1 = OutBytes(BytesReadIndex)
                        BytesReadIndex = BytesReadIndex + 1
                        Device(Delay).i2cTemp2 = OutBytes(BytesReadIndex)
                        BytesReadIndex = BytesReadIndex + 1
                        TempSingle = OutBytes(BytesReadIndex) * 5 / 256
                        Device(Delay).i2cVcc = TempSingle
                        BytesReadIndex = BytesReadIndex + 1
                        ' One 16-bit phase-fault word, low byte first, followed by sixteen signed
                        ' 2-byte phase currents.
                        Device(Delay).phaseFault(0) = OutBytes(BytesReadIndex + 1) * 256 + OutBytes(BytesReadIndex)
                        BytesReadIndex = BytesReadIndex + 2
                        For TempLp2 = 0 To 15
                            TempInt = OutBytes(BytesReadIndex + 1) * 256 + OutBytes(BytesReadIndex)
                            If TempInt > 32767 Then TempInt = TempInt - 65536
                            Device(Delay).PhaseCurrent(TempLp2) = TempInt
                            BytesReadIndex = BytesReadIndex + 2
                        Next
                        ' Vaux is a 16-bit word divided by 128, as in the Sugarloaf families.
                        Device(Delay).Vaux = (OutBytes(BytesReadIndex + 1) * 256 + OutBytes(BytesReadIndex)) / 128
                        BytesReadIndex = BytesReadIndex + 2

                        For TempLp1 = 0 To 1
                            Bin1 = Byte2Bin(OutBytes(BytesReadIndex + 1)).Substring(5, 3) & Byte2Bin(OutBytes(BytesReadIndex))
                            Bin2 = Byte2Bin(OutBytes(BytesReadIndex + 1)).Substring(0, 5)
                            Device(Delay).LoopNumber(TempLp1)(0) = CSng(Sbin2Sng(Bin1) * (2 ^ Sbin2Sng(Bin2)))
                            BytesReadIndex = BytesReadIndex + 2
                            Bin1 = Byte2Bin(OutBytes(BytesReadIndex + 1)).Substring(5, 3) & Byte2Bin(OutBytes(BytesReadIndex))
                            Bin2 = Byte2Bin(OutBytes(BytesReadIndex + 1)).Substring(0, 5)
                            Device(Delay).LoopNumber(TempLp1)(1) = CSng(Sbin2Sng(Bin1) * (2 ^ Sbin2Sng(Bin2)))
                            BytesReadIndex = BytesReadIndex + 2
                            ' The exponent is converted with Bin2Int and True; the 16-bit word
                            ' that follows is multiplied by 2 raised to it.
                            Exponent = Bin2Int(Byte2Bin(OutBytes(BytesReadIndex)).Substring(3, 5), True)
                            BytesReadIndex = BytesReadIndex + 1
                            Device(Delay).LoopNumber(TempLp1)(2) = (OutBytes(BytesReadIndex + 1) * 256 + OutBytes(BytesReadIndex)) * (2 ^ Exponent)
                            BytesReadIndex = BytesReadIndex + 2
                            Bin1 = Byte2Bin(OutBytes(BytesReadIndex + 1)).Substring(5, 3) & Byte2Bin(OutBytes(BytesReadIndex))
                            Bin2 = Byte2Bin(OutBytes(BytesReadIndex + 1)).Substring(0, 5)
                            Device(Delay).LoopNumber(TempLp1)(3) = CSng(Sbin2Sng(Bin1) * (2 ^ Sbin2Sng(Bin2)))
                            BytesReadIndex = BytesReadIndex + 2
                            Bin1 = Byte2Bin(OutBytes(BytesReadIndex + 1)).Substring(5, 3) & Byte2Bin(OutBytes(BytesReadIndex))
                            Bin2 = Byte2Bin(OutBytes(BytesReadIndex + 1)).Substring(0, 5)
                            Device(Delay).LoopNumber(TempLp1)(4) = CSng(Sbin2Sng(Bin1) * (2 ^ Sbin2Sng(Bin2)))
                            BytesReadIndex = BytesReadIndex + 2
                            Device(Delay).LoopNumber(TempLp1).StatusWord = OutBytes(BytesReadIndex + 1) * 256 + OutBytes(BytesReadIndex)
                            BytesReadIndex = BytesReadIndex + 2
                            Device(Delay).LoopNumber(TempLp1).Operation = OutBytes(BytesReadIndex)
                            BytesReadIndex = BytesReadIndex + 1
                            Device(Delay).LoopNumber(TempLp1)(5) = TempSingle
                            Device(Delay).LoopNumber(TempLp1).FailCode = OutBytes(BytesReadIndex)
                            BytesReadIndex = BytesReadIndex + 1
                            ' Stores one byte as hex text at 1024 * (loop + 1) plus the low byte
                            ' of Rangeley's L0_PHASE_ACTIVE address, then advances two bytes to
                            ' end the 17-byte block.
                            Device(Delay).Buffer(1024 * (TempLp1 + 1) + (RangeleyRegisterList.Rangeley.L0_PHASE_ACTIVE.Address And &HFF)) = _
                                Bin2Hex(Int2Bin(OutBytes(BytesReadIndex), 8))
                            BytesReadIndex = BytesReadIndex + 2
                        Next

                End Select

            End If

        Catch ex As Exception ' in case of error do this
            ' Any exception during the flush, write, sleep, read or decoding lands here. Fields
            ' already decoded before the exception keep their new values while UsbError reports
            ' failure.
            UsbError = -1
        End Try

    End Sub

End Module
