' Turns a device's register image into per-command PMBus read buffers and sends batched multiple
' read/write command lists over USB. `UpdatePMBusBuffer` walks the command table of the device's
' family. It parses each element of `Device.Buffer` as hex text and fills one row of
' `PMBusReadBuffer` per command index. `ExeMultipleRWx` and `ExeMultipleReadWrite` both send the
' first `MrwBufferIndex` bytes of `MrwCmdBuffer` with a 0x09 header and the `MrwMode` byte, so
' callers must fill `MrwCmdBuffer` and `MrwBufferIndex` first. `ExeMultipleRWx` writes raw packets
' and reads nothing back. `ExeMultipleReadWrite` uses one request/response exchange through
' `UsbIOBuffer` and reports the shared `UsbError`.
Imports System.Threading

Partial Module UsbCommandModule

    Private Sub UpdatePMBusBuffer(ByVal deviceNo As Integer, ByVal loopNo As Integer)
        Dim I As Integer
        Dim J As Integer
        Dim K As Integer
        Dim AddressBase As Integer
        ' These six command codes select the status registers whose mask bytes make up the
        ' SMBALERT_MASK row. Their addresses come from the same per-loop formula used for ordinary
        ' commands.
        Dim StatusMaskAddressTable() As Byte = New Byte() {&H7A, &H7B, &H7C, &H7D, &H7E, &H80}

        Select Case GlobalVariables.Device(deviceNo).Family
            Case "Evsanor", "EvsanorR1"
                For I = 0 To PMBusCommandList.NoEvsanorPMBusCommandSwitcher - 1
                    ' Each loop owns a 0x400-entry window with its PMBus area at offset 0x200, and
                    ' each command code spans two entries. Example: loopNo 1 with code &H21 gives
                    ' 2*&H400 + &H200 + &H42 = &HA42.
                    AddressBase = (loopNo + 1) * &H400 + &H200 + PMBusCommandList.EvsanorPMBusCommandSwitcher(I).Code * 2
                    If PMBusCommandList.EvsanorPMBusCommandSwitcher(I).Type = "W" Then
                        ' For write-only commands only column 0 is cleared, and the other columns
                        ' keep whatever they held.
                        GlobalVariables.Device(deviceNo).LoopNumber(loopNo).PMBusReadBuffer(I, 0) = 0
                    Else
                        If PMBusCommandList.EvsanorPMBusCommandSwitcher(I).Command = "SMBALERT_MASK" Then
                            For J = 0 To 5
                                ' Only the second entry (`AddressBase + 1`) of each status
                                ' register is used. The masks land at stride 3 in columns 2, 5, 8,
                                ' 11, 14 and 17. Example: J = 2 uses code &H7C, address
                                ' (loopNo+1)*&H400 + &H200 + &HF8, and column 8.
                                AddressBase = (loopNo + 1) * &H400 + &H200 + StatusMaskAddressTable(J) * 2
                                GlobalVariables.Device(deviceNo).LoopNumber(loopNo).PMBusReadBuffer(I, J * 3 + 2) = CByte("&H" & GlobalVariables.Device(deviceNo).Buffer(AddressBase + 1))
                            Next
                        ElseIf PMBusCommandList.EvsanorPMBusCommandSwitcher(I).Command = "MFR_REVISION" Then
                            ' MFR_REVISION reads from a fixed register-list address instead of
                            ' `AddressBase`, so its bytes are the same for every loopNo. It uses
                            ' the block layout: a zero in column 0, the byte count in column 1,
                            ' and the data from column 2.
                            GlobalVariables.Device(deviceNo).LoopNumber(loopNo).PMBusReadBuffer(I, 0) = 0
                            GlobalVariables.Device(deviceNo).LoopNumber(loopNo).PMBusReadBuffer(I, 1) = PMBusCommandList.EvsanorPMBusCommandSwitcher(I).NumberOfBytes
                            For J = 0 To PMBusCommandList.EvsanorPMBusCommandSwitcher(I).NumberOfBytes - 1
                                GlobalVariables.Device(deviceNo).LoopNumber(loopNo).PMBusReadBuffer(I, J + 2) = CByte("&H" & GlobalVariables.Device(deviceNo).Buffer(EvsanorR1RegisterList.EvsanorR1.PMB_MFR_REVISION.Address + J))
                            Next
                        Else
                            ' Commands of type RW and R copy bytes in ascending address order into
                            ' columns 1 to `NumberOfBytes`, leaving column 0 unwritten. Any type
                            ' other than W, RW, R or B writes nothing to its row.
                            Select Case PMBusCommandList.EvsanorPMBusCommandSwitcher(I).Type
                                Case "RW", "R"
                                    For J = 0 To PMBusCommandList.EvsanorPMBusCommandSwitcher(I).NumberOfBytes - 1
                                        GlobalVariables.Device(deviceNo).LoopNumber(loopNo).PMBusReadBuffer(I, J + 1) = CByte("&H" & GlobalVariables.Device(deviceNo).Buffer(AddressBase + J))
                                    Next
                                Case "B"
                                    GlobalVariables.Device(deviceNo).LoopNumber(loopNo).PMBusReadBuffer(I, 0) = 0
                                    GlobalVariables.Device(deviceNo).LoopNumber(loopNo).PMBusReadBuffer(I, 1) = PMBusCommandList.EvsanorPMBusCommandSwitcher(I).NumberOfBytes
                                    For J = 0 To PMBusCommandList.EvsanorPMBusCommandSwitcher(I).NumberOfBytes - 1
                                        GlobalVariables.Device(deviceNo).LoopNumber(loopNo).PMBusReadBuffer(I, J + 2) = CByte("&H" & GlobalVariables.Device(deviceNo).Buffer(AddressBase + J))
                                    Next
                            End Select
                        End If
                    End If
                Next

            ' This branch always writes loop 0, whatever loopNo is passed. Its register addresses
            ' come from dictionaries keyed by command code rather than from the per-loop formula.
            Case "Manhattan", "ManhattanSVID"

                For I = 0 To PMBusCommandList.NoManhattanPMBusCommand - 1
                    If PMBusCommandList.ManhattanPMBusCommand(I).Type = "W" Then
                        K = 0
                        GlobalVariables.Device(deviceNo).LoopNumber(0).PMBusReadBuffer(I, 0) = 0
                    Else
                        If PMBusCommandList.ManhattanPMBusCommand(I).Command = "SMBALERT_MASK" Then
                            ' Manhattan fills five masks (0x7A to 0x7E, without 0x80) into columns
                            ' 2, 5, 8, 11 and 14. Each source address is looked up by status
                            ' command code.
                            GlobalVariables.Device(deviceNo).LoopNumber(0).PMBusReadBuffer(I, 2) = CByte("&H" & GlobalVariables.Device(deviceNo).Buffer(CInt(ManhattanStatusMaskAddressDict(&H7A))))
                            GlobalVariables.Device(deviceNo).LoopNumber(0).PMBusReadBuffer(I, 5) = CByte("&H" & GlobalVariables.Device(deviceNo).Buffer(CInt(ManhattanStatusMaskAddressDict(&H7B))))
                            GlobalVariables.Device(deviceNo).LoopNumber(0).PMBusReadBuffer(I, 8) = CByte("&H" & GlobalVariables.Device(deviceNo).Buffer(CInt(ManhattanStatusMaskAddressDict(&H7C))))
                            GlobalVariables.Device(deviceNo).LoopNumber(0).PMBusReadBuffer(I, 11) = CByte("&H" & GlobalVariables.Device(deviceNo).Buffer(CInt(ManhattanStatusMaskAddressDict(&H7D))))
                            GlobalVariables.Device(deviceNo).LoopNumber(0).PMBusReadBuffer(I, 14) = CByte("&H" & GlobalVariables.Device(deviceNo).Buffer(CInt(ManhattanStatusMaskAddressDict(&H7E))))
                        Else
                            ' A command code missing from `ManhattanAddressDict` is skipped, so
                            ' its row keeps its previous contents.
                            If ManhattanAddressDict.ContainsKey(PMBusCommandList.ManhattanPMBusCommand(I).Code) = True Then
                                AddressBase = ManhattanAddressDict(PMBusCommandList.ManhattanPMBusCommand(I).Code)
                                Select Case PMBusCommandList.ManhattanPMBusCommand(I).Type
                                    Case "RW", "R"
                                        ' Only the one-byte case is distinguished. Any other count
                                        ' copies exactly two bytes in reversed order: column 1
                                        ' gets `AddressBase + 1` and column 2 gets `AddressBase`.
                                        ' This is the opposite of the ascending copy used by the
                                        ' other families.
                                        If PMBusCommandList.ManhattanPMBusCommand(I).NumberOfBytes = 1 Then
                                            GlobalVariables.Device(deviceNo).LoopNumber(0).PMBusReadBuffer(I, 1) = CByte("&H" & GlobalVariables.Device(deviceNo).Buffer(AddressBase))
                                        Else
                                            GlobalVariables.Device(deviceNo).LoopNumber(0).PMBusReadBuffer(I, 1) = CByte("&H" & GlobalVariables.Device(deviceNo).Buffer(AddressBase + 1))
                                            GlobalVariables.Device(deviceNo).LoopNumber(0).PMBusReadBuffer(I, 2) = CByte("&H" & GlobalVariables.Device(deviceNo).Buffer(AddressBase))
                                        End If
                                    Case "B"
                                        GlobalVariables.Device(deviceNo).LoopNumber(0).PMBusReadBuffer(I, 0) = 0
                                        GlobalVariables.Device(deviceNo).LoopNumber(0).PMBusReadBuffer(I, 1) = PMBusCommandList.ManhattanPMBusCommand(I).NumberOfBytes
                                        ' Block bytes are also reversed. J = 0 takes the highest
                                        ' address, so a 3-byte block fills columns 2, 3 and 4 from
                                        ' `AddressBase + 2`, `+1` and `+0`.
                                        For J = 0 To PMBusCommandList.ManhattanPMBusCommand(I).NumberOfBytes - 1
                                            GlobalVariables.Device(deviceNo).LoopNumber(0).PMBusReadBuffer(I, J + 2) = CByte("&H" & GlobalVariables.Device(deviceNo).Buffer(AddressBase + PMBusCommandList.ManhattanPMBusCommand(I).NumberOfBytes - 1 - J))
                                        Next
                                End Select
                            End If
                        End If
                    End If
                Next

            ' Saddleback uses the same address formula, stride-3 mask layout and type handling as
            ' Evsanor. It has no MFR_REVISION special case, so that command, if present, is read
            ' from `AddressBase` like any other.
            Case "Saddleback", "SaddlebackR1"
                'Create PMBus buffer for VRM (address 0x200)
                For I = 0 To PMBusCommandList.NoSaddlebackPMBusCommandSwitcher - 1
                    AddressBase = (loopNo + 1) * &H400 + &H200 + PMBusCommandList.SaddlebackPMBusCommandSwitcher(I).Code * 2
                    If PMBusCommandList.SaddlebackPMBusCommandSwitcher(I).Type = "W" Then
                        GlobalVariables.Device(deviceNo).LoopNumber(loopNo).PMBusReadBuffer(I, 0) = 0
                    Else
                        If PMBusCommandList.SaddlebackPMBusCommandSwitcher(I).Command = "SMBALERT_MASK" Then
                            For J = 0 To 5
                                AddressBase = (loopNo + 1) * &H400 + &H200 + StatusMaskAddressTable(J) * 2
                                GlobalVariables.Device(deviceNo).LoopNumber(loopNo).PMBusReadBuffer(I, J * 3 + 2) = CByte("&H" & GlobalVariables.Device(deviceNo).Buffer(AddressBase + 1))
                            Next
                        Else
                            Select Case PMBusCommandList.SaddlebackPMBusCommandSwitcher(I).Type
                                Case "RW", "R"
                                    For J = 0 To PMBusCommandList.SaddlebackPMBusCommandSwitcher(I).NumberOfBytes - 1
                                        GlobalVariables.Device(deviceNo).LoopNumber(loopNo).PMBusReadBuffer(I, J + 1) = CByte("&H" & GlobalVariables.Device(deviceNo).Buffer(AddressBase + J))
                                    Next
                                Case "B"
                                    GlobalVariables.Device(deviceNo).LoopNumber(loopNo).PMBusReadBuffer(I, 0) = 0
                                    GlobalVariables.Device(deviceNo).LoopNumber(loopNo).PMBusReadBuffer(I, 1) = PMBusCommandList.SaddlebackPMBusCommandSwitcher(I).NumberOfBytes
                                    For J = 0 To PMBusCommandList.SaddlebackPMBusCommandSwitcher(I).NumberOfBytes - 1
                                        GlobalVariables.Device(deviceNo).LoopNumber(loopNo).PMBusReadBuffer(I, J + 2) = CByte("&H" & GlobalVariables.Device(deviceNo).Buffer(AddressBase + J))
                                    Next
                            End Select
                        End If
                    End If
                Next

            ' Both Sugarloaf revisions share the R0 command table and the R0 register list for
            ' MFR_REVISION.
            Case "SugarloafR0", "SugarloafR1"
                For I = 0 To PMBusCommandList.NoSugarloafR0PMBusCommandSwitcher - 1
                    AddressBase = (loopNo + 1) * &H400 + &H200 + PMBusCommandList.SugarloafR0PMBusCommandSwitcher(I).Code * 2
                    If PMBusCommandList.SugarloafR0PMBusCommandSwitcher(I).Type = "W" Then
                        GlobalVariables.Device(deviceNo).LoopNumber(loopNo).PMBusReadBuffer(I, 0) = 0
                    Else
                        If PMBusCommandList.SugarloafR0PMBusCommandSwitcher(I).Command = "SMBALERT_MASK" Then
                            For J = 0 To 5
                                AddressBase = (loopNo + 1) * &H400 + &H200 + StatusMaskAddressTable(J) * 2
                                ' Unlike Evsanor and Saddleback, this family packs the masks at
                                ' stride 2, into columns 2, 4 and so on up to 12.
                                GlobalVariables.Device(deviceNo).LoopNumber(loopNo).PMBusReadBuffer(I, J * 2 + 2) = CByte("&H" & GlobalVariables.Device(deviceNo).Buffer(AddressBase + 1))
                            Next
                        ElseIf PMBusCommandList.SugarloafR0PMBusCommandSwitcher(I).Command = "MFR_REVISION" Then
                            GlobalVariables.Device(deviceNo).LoopNumber(loopNo).PMBusReadBuffer(I, 0) = 0
                            GlobalVariables.Device(deviceNo).LoopNumber(loopNo).PMBusReadBuffer(I, 1) = PMBusCommandList.SugarloafR0PMBusCommandSwitcher(I).NumberOfBytes
                            For J = 0 To PMBusCommandList.SugarloafR0PMBusCommandSwitcher(I).NumberOfBytes - 1
                                GlobalVariables.Device(deviceNo).LoopNumber(loopNo).PMBusReadBuffer(I, J + 2) = CByte("&H" & GlobalVariables.Device(deviceNo).Buffer(SugarloafR0RegisterList.SugarloafR0.PMB_MFR_REVISION.Address + J))
                            Next
                        Else
                            Select Case PMBusCommandList.SugarloafR0PMBusCommandSwitcher(I).Type
                                Case "RW", "R"
                                    For J = 0 To PMBusCommandList.SugarloafR0PMBusCommandSwitcher(I).NumberOfBytes - 1
                                        GlobalVariables.Device(deviceNo).LoopNumber(loopNo).PMBusReadBuffer(I, J + 1) = CByte("&H" & GlobalVariables.Device(deviceNo).Buffer(AddressBase + J))
                                    Next
                                Case "B"
                                    GlobalVariables.Device(deviceNo).LoopNumber(loopNo).PMBusReadBuffer(I, 0) = 0
                                    GlobalVariables.Device(deviceNo).LoopNumber(loopNo).PMBusReadBuffer(I, 1) = PMBusCommandList.SugarloafR0PMBusCommandSwitcher(I).NumberOfBytes
                                    For J = 0 To PMBusCommandList.SugarloafR0PMBusCommandSwitcher(I).NumberOfBytes - 1
                                        GlobalVariables.Device(deviceNo).LoopNumber(loopNo).PMBusReadBuffer(I, J + 2) = CByte("&H" & GlobalVariables.Device(deviceNo).Buffer(AddressBase + J))
                                    Next
                            End Select
                        End If
                    End If
                Next

            ' Rangeley follows the Sugarloaf layout, including the stride-2 mask columns and the
            ' fixed-address MFR_REVISION block.
            Case "Rangeley"
                'Create PMBus buffer for VRM (address 0x200)
                For I = 0 To PMBusCommandList.numRangeleyPMBusCommands - 1
                    AddressBase = (loopNo + 1) * &H400 + &H200 + PMBusCommandList.RangeleyPMBusCommandSwitcher(I).Code * 2
                    If PMBusCommandList.RangeleyPMBusCommandSwitcher(I).Type = "W" Then
                        GlobalVariables.Device(deviceNo).LoopNumber(loopNo).PMBusReadBuffer(I, 0) = 0
                    Else
                        If PMBusCommandList.RangeleyPMBusCommandSwitcher(I).Command = "SMBALERT_MASK" Then
                            For J = 0 To 5
                                AddressBase = (loopNo + 1) * &H400 + &H200 + StatusMaskAddressTable(J) * 2
                                ' The masks go into columns 2, 4, 6, 8, 10 and 12, the same layout
                                ' as Sugarloaf.
                                GlobalVariables.Device(deviceNo).LoopNumber(loopNo).PMBusReadBuffer(I, J * 2 + 2) = CByte("&H" & GlobalVariables.Device(deviceNo).Buffer(AddressBase + 1))
                            Next
                        ElseIf PMBusCommandList.RangeleyPMBusCommandSwitcher(I).Command = "MFR_REVISION" Then
                            GlobalVariables.Device(deviceNo).LoopNumber(loopNo).PMBusReadBuffer(I, 0) = 0
                            GlobalVariables.Device(deviceNo).LoopNumber(loopNo).PMBusReadBuffer(I, 1) = PMBusCommandList.RangeleyPMBusCommandSwitcher(I).NumberOfBytes
                            For J = 0 To PMBusCommandList.RangeleyPMBusCommandSwitcher(I).NumberOfBytes - 1
                                GlobalVariables.Device(deviceNo).LoopNumber(loopNo).PMBusReadBuffer(I, J + 2) = CByte("&H" & GlobalVariables.Device(deviceNo).Buffer(RangeleyRegisterList.Rangeley.PMB_MFR_REVISION.Address + J))
                            Next
                        Else
                            Select Case PMBusCommandList.RangeleyPMBusCommandSwitcher(I).Type
                                Case "RW", "R"
                                    For J = 0 To PMBusCommandList.RangeleyPMBusCommandSwitcher(I).NumberOfBytes - 1
                                        GlobalVariables.Device(deviceNo).LoopNumber(loopNo).PMBusReadBuffer(I, J + 1) = CByte("&H" & GlobalVariables.Device(deviceNo).Buffer(AddressBase + J))
                                    Next
                                Case "B"
                                    GlobalVariables.Device(deviceNo).LoopNumber(loopNo).PMBusReadBuffer(I, 0) = 0
                                    GlobalVariables.Device(deviceNo).LoopNumber(loopNo).PMBusReadBuffer(I, 1) = PMBusCommandList.RangeleyPMBusCommandSwitcher(I).NumberOfBytes
                                    For J = 0 To PMBusCommandList.RangeleyPMBusCommandSwitcher(I).NumberOfBytes - 1
                                        GlobalVariables.Device(deviceNo).LoopNumber(loopNo).PMBusReadBuffer(I, J + 2) = CByte("&H" & GlobalVariables.Device(deviceNo).Buffer(AddressBase + J))
                                    Next
                            End Select
                        End If
                    End If
                Next

        End Select
    End Sub

    ''' <summary>
    ''' Sends the command list as packets of a header byte 0x09, a mode byte and a payload length,
    ''' followed by at most 61 (0x3D) payload bytes. Nothing is read back from the device.
    ''' Exceptions from `SI_Write` are caught and ignored, leaving `UsbError` as it was before that
    ''' packet.
    ''' </summary>
    Private Sub ExeMultipleRWx()

        Dim I As Integer
        Dim J As Integer
        Dim Length As Integer = 0
        Dim NoBytesWritten As Integer
        ' Each packet uses at most 3 + 61 = 64 bytes of `SendBuffer`, so the rest of the array
        ' stays unused.
        Dim SendBuffer(400) As Byte
        Dim ExtraBuffer(100) As Byte
        Dim SendBufferPointer As Integer = 0
        Dim ExtraNoByte As Integer
        Dim MrwRemainingBytes As Integer
        Dim Result As Integer

        ExtraNoByte = 0
        MrwRemainingBytes = MrwBufferIndex

        Select Case MrwBufferIndex

            ' A list of up to 61 bytes, including exactly 61, goes as a single packet carrying
            ' `MrwMode` itself. A list of 62 bytes or more is split.
            Case Is < 62
                SendBuffer(0) = &H9
                SendBuffer(1) = MrwMode
                SendBuffer(2) = MrwBufferIndex
                For I = 0 To MrwBufferIndex - 1
                    SendBuffer(3 + I) = MrwCmdBuffer(I)
                Next
                Try
                    Length = MrwBufferIndex + 3
                    NoBytesWritten = 0
                    UsbError = SI_Write(hUSBDevice, SendBuffer(0), Length, NoBytesWritten, 0)
                    ' `UsbError` becomes 0 only when `SI_Write` returns 0 and every byte was
                    ' written. Otherwise it becomes -1.
                    If NoBytesWritten <> Length Or UsbError <> 0 Then UsbError = -1 Else UsbError = 0
                Catch ex As Exception

                End Try

            ' The first packet carries mode 4, any middle packets mode 5, and the last packet mode
            ' 6 + `MrwMode`. Example: 150 bytes go out as 61 (mode 4), then 61 (mode 5), then 28
            ' (mode 6 + `MrwMode`). Exactly 122 bytes give 61 then 61, with no middle packet.
            Case Else

                SendBuffer(0) = &H9
                SendBuffer(1) = 4
                SendBuffer(2) = &H3D

                For I = 0 To 60
                    SendBuffer(3 + I) = MrwCmdBuffer(SendBufferPointer + I)
                Next

                Try
                    Length = &H3D + 3
                    NoBytesWritten = 0
                    UsbError = SI_Write(hUSBDevice, SendBuffer(0), Length, NoBytesWritten, 0)
                    ' This first packet resets `UsbError` to 0 or -1, clearing any earlier value
                    ' before the sequence continues.
                    If NoBytesWritten <> Length Or UsbError <> 0 Then UsbError = -1 Else UsbError = 0
                Catch ex As Exception

                End Try

                SendBufferPointer += &H3D
                MrwRemainingBytes = MrwBufferIndex - &H3D

                ' The sequence pauses 5 ms after each packet except the last.
                Thread.Sleep(5)

                ' The strict greater-than test leaves the final packet with between 1 and 61
                ' bytes, so it is never empty. For example, exactly 61 remaining bytes skip the
                ' loop and go as the final packet.
                While MrwRemainingBytes > &H3D
                    SendBuffer(0) = &H9
                    SendBuffer(1) = 5
                    SendBuffer(2) = &H3D

                    For I = 0 To 60
                        SendBuffer(3 + I) = MrwCmdBuffer(SendBufferPointer + I)
                    Next

                    Try
                        Length = &H3D + 3
                        NoBytesWritten = 0
                        Result = SI_Write(hUSBDevice, SendBuffer(0), Length, NoBytesWritten, 0)
                        If NoBytesWritten <> Length Or Result <> 0 Then UsbError = -1
                    Catch ex As Exception

                    End Try

                    SendBufferPointer += &H3D
                    MrwRemainingBytes = MrwRemainingBytes - &H3D

                    Thread.Sleep(5)

                End While

                SendBuffer(0) = &H9
                SendBuffer(1) = 6 + MrwMode
                ' The mode byte `6 + MrwMode` fits in a Byte only while `MrwMode` is at most 249,
                ' and `MrwRemainingBytes` is at most 61 here.
                SendBuffer(2) = MrwRemainingBytes
                For I = 0 To MrwRemainingBytes - 1
                    SendBuffer(3 + I) = MrwCmdBuffer(SendBufferPointer + I)
                Next

                Try
                    Length = MrwRemainingBytes + 3
                    NoBytesWritten = 0
                    ' Later packets set UsbError only when they fail, so on return it reflects
                    ' any failed packet of the sequence.
                    Result = SI_Write(hUSBDevice, SendBuffer(0), Length, NoBytesWritten, 0)
                    If NoBytesWritten <> Length Or Result <> 0 Then UsbError = -1
                Catch ex As Exception

                End Try

        End Select

    End Sub

    ''' <summary>
    ''' Builds a length-prefixed request in `UsbIOBuffer`. Bytes 0 and 1 hold `MrwBufferIndex + 2`
    ''' (counting the 0x09 and mode bytes) low byte first, followed by 0x09, the mode and the
    ''' command list. Example: 300 command bytes give a length of 302, stored as 46 then 1. The
    ''' return value is `UsbError`, not the `UsbTxRequest` result.
    ''' </summary>
    Public Function ExeMultipleReadWrite(ByVal mode As Byte) As Integer

        Dim I As Integer
        Dim Result As Integer

        MrwMode = mode
        UsbIOBuffer(0) = (MrwBufferIndex + 2) Mod 256
        UsbIOBuffer(1) = (MrwBufferIndex + 2) \ 256
        UsbIOBuffer(2) = &H9
        UsbIOBuffer(3) = MrwMode

        For I = 0 To MrwBufferIndex - 1
            UsbIOBuffer(4 + I) = MrwCmdBuffer(I)
        Next

        ' The request sends `MrwBufferIndex + 4` bytes (two length bytes, 0x09, mode and the list)
        ' and asks for `MrwNoReadByte + 1` bytes back. The final argument, 50, is passed as given.
        Result = UsbTxRequest(MrwBufferIndex + 4, MrwNoReadByte + 1, 50)

        If Result = 0 Then
            ' On success the reply, minus its first byte, overwrites the start of `MrwCmdBuffer`.
            ' Callers read results from `MrwCmdBuffer` and must rebuild the command list before
            ' the next call. When `Result` is nonzero, the buffer keeps the commands.
            Array.Copy(UsbIOBuffer, 1, MrwCmdBuffer, 0, MrwNoReadByte)
        End If

        Return UsbError
    End Function

    ''' <summary>
    ''' Writes the two bytes 0 and 2 straight to the device through `SI_Write`, overwriting the
    ''' first two bytes of the shared `UsbIOBuffer`.
    ''' </summary>
    Private Sub SetFastI2C()

        Dim NoBytesWritten As Integer
        Dim ByteToWrite As Integer = 2
        Dim Result As Integer

        UsbIOBuffer(0) = 0
        UsbIOBuffer(1) = 2

        Try
            'Write data
            NoBytesWritten = 0
            Result = SI_Write(hUSBDevice, UsbIOBuffer(0), ByteToWrite, NoBytesWritten, 0)
            ' Unlike the packet sends in `ExeMultipleRWx`, both a short write and an exception set
            ' `UsbError` to -1. It is 0 only after a full, error-free write.
            If NoBytesWritten <> ByteToWrite Or Result <> 0 Then
                UsbError = -1
            Else
                UsbError = 0
            End If
        Catch ex As Exception
            UsbError = -1
        End Try

    End Sub

End Module
