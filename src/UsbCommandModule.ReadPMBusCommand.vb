' Sends a PMBus read request for one loop of one device over USB, waits, reads back a fixed-size
' reply, and unpacks it into that loop's PMBusReadBuffer, one row per entry of the family's PMBus
' command list. The device family picks the reply length, the wait and the unpacking layout.
' Manhattan, Evsanor and Saddleback replies keep every byte after a skipped lead byte, while
' Sugarloaf and Rangeley replies keep a lead byte per command and skip separator bytes. Success or
' failure is reported through the shared UsbError value: 0 after a good read, -1 otherwise.
Option Strict Off
Option Explicit On

Imports System.Threading

Partial Module UsbCommandModule

#Region "PMBus Read Command"
    ''' <summary>
    ''' deviceNo and loopNo index GlobalVariables.Device and its LoopNumber array, and loopNo is
    ''' also sent to the hardware as a raw byte in the request.
    ''' </summary>
    Public Sub ReadPMBusCommand(ByVal deviceNo As Integer, ByVal loopNo As Integer)

        Dim length As Integer
        ' One buffer serves as both the 7-byte request and the reply; its 401 slots cover the
        ' largest reply length, 332.
        Dim txbuf(400) As Byte
        Dim status As Integer
        Dim actualLength As Integer
        Dim j As Integer
        Dim k As Integer
        Dim numberOfBytesNeeded As Integer
        Dim Delay As Integer

        ' The USB exchange runs only when PMBusOK is exactly 2 and the program is online;
        ' otherwise UpdatePMBusBuffer is called and nothing is sent.
        If Not (GlobalVariables.Device(deviceNo).LoopNumber(loopNo).PMBusOK = 2) Or GlobalVariables.OnlineMode = False Then
            Call UpdatePMBusBuffer(deviceNo, loopNo)
            Exit Sub
        Else

            txbuf(6) = 0

            ' Reply length and wait depend on the family; an unlisted family leaves both at 0, so
            ' the read asks for 0 bytes and no unpacking case matches.
            Select Case GlobalVariables.Device(deviceNo).Family
                Case "Manhattan", "ManhattanSVID"
                    numberOfBytesNeeded = 249
                    Delay = 44
                Case "Evsanor", "EvsanorR1"
                    numberOfBytesNeeded = 329
                    Delay = 44
                Case "Saddleback", "SaddlebackR1"
                    numberOfBytesNeeded = 332
                    Delay = 44
                ' Delay is not set here, so it stays 0 and the wait after the write is the fixed 5
                ' ms.
                Case "SugarloafR0", "SugarloafR1", "Rangeley"
                    numberOfBytesNeeded = 329
            End Select

            'Send PMBus Read Command to flash buffer
            txbuf(0) = 5
            txbuf(1) = 0
            txbuf(2) = 8                                                                   'usb command type is 08
            txbuf(3) = GlobalVariables.Device(deviceNo).FamilyCode
            ' Doubling shifts the bus address left one bit into the upper seven bits of the byte.
            txbuf(4) = Device(deviceNo).LoopNumber(loopNo).PMBusAddress * 2
            txbuf(5) = loopNo
            ' Seven bytes go out, txbuf(0) through txbuf(6), so the zeroed txbuf(6) is part of the
            ' request.
            length = 7
            ' From here on, any runtime error, including an index past the end of txbuf or
            ' PMBusReadBuffer while unpacking, jumps to WriteErr.
            On Error GoTo WriteErr
            ' Flushing first stops stale bytes from an earlier exchange from being read as this
            ' reply.
            Call SI_FlushBuffers(hUSBDevice, 64, 64)
            actualLength = 0
            status = SI_Write(hUSBDevice, txbuf(0), length, actualLength, 0)
            If (actualLength <> length) Or (status <> 0) Then
                UsbError = -1
            Else
                UsbError = 0
            End If
            ' The device needs time to prepare the reply; for Manhattan, Evsanor and Saddleback
            ' the wait is 5 + 44 × DelayFactor milliseconds.
            Call Thread.Sleep(5 + Delay * DelayFactor)

            'Read PMBus Read command from flash
            actualLength = 0
            ' The reply overwrites the request in txbuf; a short read or a nonzero status sets
            ' UsbError to -1 and skips all unpacking.
            status = SI_Read(hUSBDevice, txbuf(0), numberOfBytesNeeded, actualLength, 0)
            If (actualLength <> numberOfBytesNeeded) Or (status <> 0) Then
                UsbError = -1
            Else
                UsbError = 0
                ' i is the read cursor into the reply and must move exactly as far as each
                ' command's data, or every later row is shifted.
                Dim i As Integer = 0
                Select Case GlobalVariables.Device(deviceNo).Family
                    Case "Manhattan", "ManhattanSVID"
                        ' Row j matches entry j of the command list. Slot k takes txbuf(i + k +
                        ' 1), so the byte at i is never stored, and after a completed For loop k
                        ' is one past its end value, which the cursor step below relies on.
                        For j = 0 To PMBusCommandList.NoManhattanPMBusCommand - 1
                            If PMBusCommandList.ManhattanPMBusCommand(j).Type = "W" Then
                                'Word (4-digit Hex) written as a set of 2 Hex Numbers
                                k = 0
                                ' A word command stores 0 and copies nothing, and with k = 0 the
                                ' cursor still moves one byte.
                                Device(deviceNo).LoopNumber(loopNo).PMBusReadBuffer(j, 0) = 0
                            ElseIf PMBusCommandList.ManhattanPMBusCommand(j).Command = "SMBALERT_MASK" Then
                                'Special Case for SMBALERT_MASK, written as a set of 2 Hex Numbers
                                For k = 0 To 14
                                    ' After this loop k is 15, so the cursor moves 16 bytes.
                                    Device(deviceNo).LoopNumber(loopNo).PMBusReadBuffer(j, k) = txbuf(i + k + 1)
                                Next
                            Else
                                If PMBusCommandList.ManhattanPMBusCommand(j).Type = "B" Then
                                    'Blocks, often written with remaining number of bytes
                                    For k = 0 To PMBusCommandList.ManhattanPMBusCommand(j).NumberOfBytes + 1
                                        ' A block keeps NumberOfBytes + 2 bytes; for NumberOfBytes
                                        ' = 4, slots 0 to 5 take txbuf(i + 1) to txbuf(i + 6) and
                                        ' k ends at 6.
                                        Device(deviceNo).LoopNumber(loopNo).PMBusReadBuffer(j, k) = txbuf(i + k + 1)
                                    Next
                                Else
                                    For k = 0 To PMBusCommandList.ManhattanPMBusCommand(j).NumberOfBytes
                                        Device(deviceNo).LoopNumber(loopNo).PMBusReadBuffer(j, k) = txbuf(i + k + 1)
                                    Next
                                End If
                            End If
                            ' Cursor moves k + 1: for a 2-byte command, k ends at 3 and i goes
                            ' from 0 to 4, with txbuf(1) to txbuf(3) stored.
                            i = i + k + 1
                        Next
                    Case "Evsanor", "EvsanorR1"
                        ' Evsanor uses the Manhattan layout except that SMBALERT_MASK keeps 18
                        ' bytes, so the cursor moves 19 bytes there.
                        For j = 0 To PMBusCommandList.NoEvsanorPMBusCommandSwitcher - 1
                            If PMBusCommandList.EvsanorPMBusCommandSwitcher(j).Type = "W" Then
                                'Word (4-digit Hex) written as a set of 2 Hex Numbers
                                k = 0
                                Device(deviceNo).LoopNumber(loopNo).PMBusReadBuffer(j, 0) = 0
                            ElseIf PMBusCommandList.EvsanorPMBusCommandSwitcher(j).Command = "SMBALERT_MASK" Then
                                'Special Case for SMBALERT_MASK, written as a set of 2 Hex Numbers
                                For k = 0 To 17
                                    Device(deviceNo).LoopNumber(loopNo).PMBusReadBuffer(j, k) = txbuf(i + k + 1)
                                Next
                            ElseIf PMBusCommandList.EvsanorPMBusCommandSwitcher(j).Type = "B" Then
                                'Blocks, often written with remaining number of bytes
                                For k = 0 To PMBusCommandList.EvsanorPMBusCommandSwitcher(j).NumberOfBytes + 1
                                    Device(deviceNo).LoopNumber(loopNo).PMBusReadBuffer(j, k) = txbuf(i + k + 1)
                                Next
                            Else
                                For k = 0 To PMBusCommandList.EvsanorPMBusCommandSwitcher(j).NumberOfBytes
                                    Device(deviceNo).LoopNumber(loopNo).PMBusReadBuffer(j, k) = txbuf(i + k + 1)
                                Next
                            End If
                            i = i + k + 1
                        Next
                    Case "Saddleback", "SaddlebackR1"
                        ' Saddleback unpacks exactly as Evsanor does, using its own command list.
                        For j = 0 To PMBusCommandList.NoSaddlebackPMBusCommandSwitcher - 1
                            If PMBusCommandList.SaddlebackPMBusCommandSwitcher(j).Type = "W" Then
                                'Word (4-digit Hex) written as a set of 2 Hex Numbers
                                k = 0
                                Device(deviceNo).LoopNumber(loopNo).PMBusReadBuffer(j, 0) = 0
                            ElseIf PMBusCommandList.SaddlebackPMBusCommandSwitcher(j).Command = "SMBALERT_MASK" Then
                                'Special Case for SMBALERT_MASK, written as a set of 2 Hex Numbers
                                For k = 0 To 17
                                    Device(deviceNo).LoopNumber(loopNo).PMBusReadBuffer(j, k) = txbuf(i + k + 1)
                                Next
                            ElseIf PMBusCommandList.SaddlebackPMBusCommandSwitcher(j).Type = "B" Then
                                'Blocks, often written with remaining number of bytes
                                For k = 0 To PMBusCommandList.SaddlebackPMBusCommandSwitcher(j).NumberOfBytes + 1
                                    Device(deviceNo).LoopNumber(loopNo).PMBusReadBuffer(j, k) = txbuf(i + k + 1)
                                Next
                            Else
                                For k = 0 To PMBusCommandList.SaddlebackPMBusCommandSwitcher(j).NumberOfBytes
                                    Device(deviceNo).LoopNumber(loopNo).PMBusReadBuffer(j, k) = txbuf(i + k + 1)
                                Next
                            End If
                            i = i + k + 1
                        Next
                    ' Sugarloaf rows put the byte at the cursor in slot 0, then skip separator
                    ' bytes between data; Rangeley uses the same layout in its own case below.
                    Case "SugarloafR0", "SugarloafR1"
                        For j = 0 To PMBusCommandList.NoSugarloafR0PMBusCommandSwitcher - 1
                            If PMBusCommandList.SugarloafR0PMBusCommandSwitcher(j).Type = "W" Then
                                'Word (4-digit Hex) written as a set of 2 Hex Numbers
                                k = 0
                                ' A word command keeps just one byte and moves the cursor one
                                ' byte.
                                Device(deviceNo).LoopNumber(loopNo).PMBusReadBuffer(j, 0) = txbuf(i)
                                i = i + 1
                            ElseIf PMBusCommandList.SugarloafR0PMBusCommandSwitcher(j).Command = "SMBALERT_MASK" Then
                                'Special Case for SMBALERT_MASK, written as a set of 2 Hex Numbers
                                Device(deviceNo).LoopNumber(loopNo).PMBusReadBuffer(j, 0) = txbuf(i)
                                i = i + 1
                                Dim a As Integer
                                ' Six groups of three bytes each: the first byte of a group is
                                ' skipped and the next two go to slots 1 + 2a and 2 + 2a, so the
                                ' mask takes 19 bytes in all and fills slots 0 to 12.
                                For a = 0 To 5
                                    For k = 0 To 1
                                        Device(deviceNo).LoopNumber(loopNo).PMBusReadBuffer(j, (1 + a * 2) + k) = txbuf(i + k + 1)
                                    Next
                                    i = i + 3
                                Next
                            ElseIf PMBusCommandList.SugarloafR0PMBusCommandSwitcher(j).Type = "B" Then
                                'Blocks, often written with remaining number of bytes
                                Device(deviceNo).LoopNumber(loopNo).PMBusReadBuffer(j, 0) = txbuf(i)
                                ' Moving two bytes skips the one after the lead byte, then
                                ' NumberOfBytes + 1 bytes fill slots 1 onward.
                                i = i + 2
                                For k = 0 To PMBusCommandList.SugarloafR0PMBusCommandSwitcher(j).NumberOfBytes
                                    Device(deviceNo).LoopNumber(loopNo).PMBusReadBuffer(j, (k + 1)) = txbuf(i + k)
                                Next
                                ' With the two bytes skipped above, a block takes NumberOfBytes +
                                ' 3 bytes in all; for NumberOfBytes = 3 that is 6.
                                i = i + PMBusCommandList.SugarloafR0PMBusCommandSwitcher(j).NumberOfBytes + 1
                            Else
                                Device(deviceNo).LoopNumber(loopNo).PMBusReadBuffer(j, 0) = txbuf(i)
                                ' The byte at i + 1 is skipped; for NumberOfBytes = 2, slots 1 and
                                ' 2 take txbuf(i + 2) and txbuf(i + 3), k ends at 2 and the cursor
                                ' moves 4. With NumberOfBytes = 0 the loop does not run, k is 0
                                ' and the cursor moves 2.
                                For k = 0 To PMBusCommandList.SugarloafR0PMBusCommandSwitcher(j).NumberOfBytes - 1
                                    Device(deviceNo).LoopNumber(loopNo).PMBusReadBuffer(j, (k + 1)) = txbuf(i + k + 2)
                                Next
                                i = i + k + 2
                            End If
                        Next
                    Case "Rangeley"
                        ' Rangeley repeats the Sugarloaf unpacking step for step, using its own
                        ' command list and count.
                        For j = 0 To PMBusCommandList.numRangeleyPMBusCommands - 1
                            If PMBusCommandList.RangeleyPMBusCommandSwitcher(j).Type = "W" Then
                                'Word (4-digit Hex) written as a set of 2 Hex Numbers
                                k = 0
                                Device(deviceNo).LoopNumber(loopNo).PMBusReadBuffer(j, 0) = txbuf(i)
                                i = i + 1
                            ElseIf PMBusCommandList.RangeleyPMBusCommandSwitcher(j).Command = "SMBALERT_MASK" Then
                                'Special Case for SMBALERT_MASK, written as a set of 2 Hex Numbers
                                Device(deviceNo).LoopNumber(loopNo).PMBusReadBuffer(j, 0) = txbuf(i)
                                i = i + 1
                                Dim a As Integer
                                For a = 0 To 5
                                    For k = 0 To 1
                                        Device(deviceNo).LoopNumber(loopNo).PMBusReadBuffer(j, (1 + a * 2) + k) = txbuf(i + k + 1)
                                    Next
                                    i = i + 3
                                Next
                            ElseIf PMBusCommandList.RangeleyPMBusCommandSwitcher(j).Type = "B" Then
                                'Blocks, often written with remaining number of bytes
                                Device(deviceNo).LoopNumber(loopNo).PMBusReadBuffer(j, 0) = txbuf(i)
                                i = i + 2
                                For k = 0 To PMBusCommandList.RangeleyPMBusCommandSwitcher(j).NumberOfBytes
                                    Device(deviceNo).LoopNumber(loopNo).PMBusReadBuffer(j, (k + 1)) = txbuf(i + k)
                                Next
                                i = i + PMBusCommandList.RangeleyPMBusCommandSwitcher(j).NumberOfBytes + 1
                            Else
                                Device(deviceNo).LoopNumber(loopNo).PMBusReadBuffer(j, 0) = txbuf(i)
                                For k = 0 To PMBusCommandList.RangeleyPMBusCommandSwitcher(j).NumberOfBytes - 1
                                    Device(deviceNo).LoopNumber(loopNo).PMBusReadBuffer(j, (k + 1)) = txbuf(i + k + 2)
                                Next
                                i = i + k + 2
                            End If
                        Next
                End Select

            End If

        End If

        ' Leaving here keeps normal runs from falling into the error handler below.
        Exit Sub

WriteErr:
        ' Reached only through On Error, so PMBusReadBuffer may be partly updated when UsbError is
        ' set here.
        UsbError = -1

    End Sub
#End Region


End Module
