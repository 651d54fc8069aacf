' Drives a USB adapter through SI_Write and SI_Read on hUSBDevice and reports each outcome in the
' shared UsbError as 0 or -1. pmbTxRequest stores byte counts and a delay in module fields, sets
' pmbTxRxBusy, then waits until that flag turns False. pmbTxRx sends UsbWriteRequest bytes from
' UsbIOBuffer and reads UsbReadRequest bytes back into it, first sending a 7-byte preamble for
' certain device families. GetBuildNumber and GetBuildNumberLD query firmware versions, and the
' former also reads part number, revision, bus voltage and enable level.
Option Strict Off
Option Explicit On

Imports System.Threading
Imports System.Numerics
Partial Module UsbCommandModule

    '********************************************************************************************************************
    'Purpose:           Perform I2C read and/or write of data.
    'Inputs:            IOBuffer, IOWriteRequest, IOReadRequest
    'Outputs:           Updated Buffer
    'Process:
    '       1)          If communicating with a register that is physically on the SVID bus, then
    '                       a) Tx  0x05 0x00 0x03 <PMBus address times 2> 0x02 0x00 <loop index>
    '                       b) Rx one byte
    '                       c) Wait for the write delay
    '       2)          Tx  IOBuffer[0] through IOBuffer[writeRequest - 1]
    '       3)          If a read is requested, Rx IOBuffer[0] through IOBuffer[readRequest - 1]
    '********************************************************************************************************************
    Private Sub pmbTxRx()

        Dim uResult As Integer
        Dim ByteAddress, UsbWrite, UsbRead As Integer
        Dim SVIDCommand As Byte()

        ByteAddress = 0
        UsbWrite = 0
        UsbRead = 0

        Try
            ' Only these seven family names get the preamble and its one-byte acknowledgement; any
            ' other family goes straight to the main transfer.
            If (Device(SelectedDeviceIndex).Family = "Evsanor") Or (Device(SelectedDeviceIndex).Family = "EvsanorR1") Or _
               (Device(SelectedDeviceIndex).Family = "Saddleback") Or (Device(SelectedDeviceIndex).Family = "SaddlebackR1") Or _
               (Device(SelectedDeviceIndex).Family = "SugarloafR0") Or (Device(SelectedDeviceIndex).Family = "SugarloafR1") Or (Device(SelectedDeviceIndex).Family = "Rangeley") Then
                'If communicating with a register that is physically on the SVID bus, then
                '   a) Tx  0x05 0x00 0x03 <PMBus address times 2> 0x02 0x00 <loop index>
                SVIDCommand = New [Byte](6) {}

                SVIDCommand(0) = &H5
                SVIDCommand(1) = &H0
                SVIDCommand(2) = &H3
                ' CByte throws OverflowException when the doubled address exceeds 255, for example
                ' 0x80 * 2 = 256, and the Catch below turns that into UsbError = -1.
                SVIDCommand(3) = CByte(Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2)
                SVIDCommand(4) = &H2
                SVIDCommand(5) = &H0
                ' The loop index is sent as one byte, so it must be 0 to 255.
                SVIDCommand(6) = CByte(SelectedLoopIndex)

                ByteAddress = 0
                UsbWrite = 7
                ' Passing element 0 hands the call the start of the array; the check treats
                ' ByteAddress as the count actually moved, so success needs all 7 bytes written
                ' and a zero status.
                uResult = SI_Write(hUSBDevice, SVIDCommand(0), UsbWrite, ByteAddress, 0)
                If ((ByteAddress <> UsbWrite) Or (uResult <> 0)) Then
                    UsbError = -1
                    Return
                End If

                Thread.Sleep(UsbWriteDelay)
                ByteAddress = 0
                UsbRead = 1
                ' The reply byte overwrites SVIDCommand(0) and is never examined; only its count
                ' and status matter.
                uResult = SI_Read(hUSBDevice, SVIDCommand(0), UsbRead, ByteAddress, 0)
                If ((ByteAddress <> UsbRead) Or (uResult <> 0)) Then
                    UsbError = -1
                    Return
                End If
                Thread.Sleep(UsbWriteDelay)
            End If

            ByteAddress = 0
            ' The caller must already have filled UsbIOBuffer and set UsbWriteRequest, which
            ' pmbTxRequest does for the count.
            UsbWrite = UsbWriteRequest
            uResult = SI_Write(hUSBDevice, UsbIOBuffer(0), UsbWrite, ByteAddress, 0)
            If ((ByteAddress <> UsbWrite) Or (uResult <> 0)) Then
                UsbError = -1
                Return
            Else
                UsbError = 0
            End If

            '-- Only command codes other than 0x00, 0x01, 0x07, 0x08 and 0x0B mark the register as modified
            If ((UsbIOBuffer(3) = &H0) Or (UsbIOBuffer(3) = &H1) Or (UsbIOBuffer(3) = &H7) Or (UsbIOBuffer(3) = &H8) Or (UsbIOBuffer(3) = &HB)) Then
            ElseIf UsbIOBuffer(3) <> &H0 Then
                ' Any value of byte 3 outside 0x00, 0x01, 0x07, 0x08 and 0x0B sets the flag: 0x21
                ' sets it, 0x07 leaves it as it was. Nothing here clears it.
                RegisterModified = True
            End If

            ' The reply lands in UsbIOBuffer from index 0, overwriting the bytes just written.
            If (UsbReadRequest > 0) Then
                Thread.Sleep(UsbWriteDelay)
                ByteAddress = 0
                UsbRead = UsbReadRequest
                uResult = SI_Read(hUSBDevice, UsbIOBuffer(0), UsbRead, ByteAddress, 0)
                If ((ByteAddress <> UsbRead) Or (uResult <> 0)) Then
                    UsbError = -1
                    Return
                Else
                    UsbError = 0
                End If
            End If

        Catch e As Exception
            ' Any exception, including the CByte overflow above, reports failure.
            UsbError = -1
        End Try

    End Sub

    ''' <summary>
    ''' Returns UsbError as it stands once pmbTxRxBusy has been cleared, so the caller gets 0 or -1
    ''' from the transfer.
    ''' </summary>
    Public Function pmbTxRequest(ByVal noWriteRequest As Integer, ByVal noReadRequest As Integer, ByVal writeDelay As Integer) As Integer

        UsbWriteRequest = noWriteRequest
        UsbReadRequest = noReadRequest
        UsbWriteDelay = writeDelay

        pmbTxRxBusy = True
        ' DoEvents keeps window messages flowing while waiting; the loop's only exit is
        ' pmbTxRxBusy turning False.
        Do While (pmbTxRxBusy = True)
            Application.DoEvents()
        Loop
        Thread.Sleep(5)

        Return UsbError

    End Function

    '********************************************************************************************************************
    'Purpose:           Get USB Build Number
    'Inputs:            UsbIOBuffer(0)
    'Outputs:
    'Process:           Issues a "Get Version" command to the USB and interprits the response to see what Version of firmware the USB dongle is using
    '********************************************************************************************************************
    Private Sub GetBuildNumber()
        Dim ByteAddress, UsbWrite, UsbRead As Integer
        Dim uResult As Integer

        UsbIOBuffer(0) = &H1
        UsbIOBuffer(1) = &H0
        UsbIOBuffer(2) = &H1

        Try
            ' Both buffers are flushed so stale bytes are not taken as the version reply.
            SI_FlushBuffers(hUSBDevice, 64, 64)

            ByteAddress = 0
            UsbWrite = 3
            uResult = SI_Write(hUSBDevice, UsbIOBuffer(0), UsbWrite, ByteAddress, 0)
            ' A failed write is recorded, but the read still runs and its status overwrites
            ' UsbError.
            If ((ByteAddress <> UsbWrite) Or (uResult <> 0)) Then
                UsbError = -1
            Else
                UsbError = 0
            End If

            Thread.Sleep(5)
            ByteAddress = 0
            UsbRead = 6
            uResult = SI_Read(hUSBDevice, UsbIOBuffer(0), UsbRead, ByteAddress, 0)
            ' Only the status is checked here, not the byte count.
            If (uResult <> 0) Then
                UsbError = -1
                CurrentMinorVersion = 0
                CurrentMajorVersion = 0
            Else
                UsbError = 0
                ' Little-endian: bytes 0x34, 0x12 give 256 * 0x12 + 0x34 = 4660.
                CurrentMajorVersion = 256 * UsbIOBuffer(1) + UsbIOBuffer(0)

                ' A byte 2 outside 0 to 3 leaves DonglePN unchanged from its previous value, and
                ' the same holds for DongleRev below.
                If UsbIOBuffer(2) = &H0 Then
                    DonglePN = "USB002"
                ElseIf UsbIOBuffer(2) = &H1 Then
                    DonglePN = "USB005"
                ElseIf UsbIOBuffer(2) = &H2 Then
                    DonglePN = "SVID002"
                ElseIf UsbIOBuffer(2) = &H3 Then
                    DonglePN = "USB006"
                End If

                If UsbIOBuffer(3) = &H0 Then
                    DongleRev = "A"
                ElseIf UsbIOBuffer(3) = &H1 Then
                    DongleRev = "B"
                End If

                ' Built from bytes 5 (high) and 4 (low) in the same way.
                CurrentMinorVersion = 256 * UsbIOBuffer(5) + UsbIOBuffer(4)

            End If

            'Check the current state of the bus voltage
            If DonglePN = "USB006" Then
                ' The bus-voltage and enable-level queries run only for USB006; UsbIOBuffer is
                ' reused, so the version bytes are gone after this point.
                UsbIOBuffer(0) = &H1
                UsbIOBuffer(1) = &H0
                UsbIOBuffer(2) = &H21

                ByteAddress = 0
                UsbWrite = 3
                uResult = SI_Write(hUSBDevice, UsbIOBuffer(0), UsbWrite, ByteAddress, 0)
                If ((ByteAddress <> UsbWrite) Or (uResult <> 0)) Then
                    UsbError = -1
                Else
                    UsbError = 0
                End If

                Thread.Sleep(5)
                ByteAddress = 0
                UsbRead = 4
                uResult = SI_Read(hUSBDevice, UsbIOBuffer(0), UsbRead, ByteAddress, 0)
                If (uResult <> 0) Then
                    UsbError = -1
                Else
                    UsbError = 0

                    Dim paddedValue As Integer = 256 * UsbIOBuffer(1) + UsbIOBuffer(0)

                    ' Bytes 0x90, 0x01 give 400, which is above 392, so the result is 3.3V;
                    ' exactly 392 gives 1.8V.
                    If (paddedValue > 392) Then
                        BusVoltage = "3.3V"
                    Else
                        BusVoltage = "1.8V"
                    End If

                End If

                ' The second query sends four bytes and reads one back, whose bit 7 gives the
                ' enable level.
                UsbIOBuffer(0) = &H2
                UsbIOBuffer(1) = &H0
                UsbIOBuffer(2) = &H1F
                UsbIOBuffer(3) = &H0

                ByteAddress = 0
                UsbWrite = 4
                uResult = SI_Write(hUSBDevice, UsbIOBuffer(0), UsbWrite, ByteAddress, 0)
                If ((ByteAddress <> UsbWrite) Or (uResult <> 0)) Then
                    UsbError = -1
                    ' On a write failure EnableLevel is cleared, yet the read below still runs and
                    ' may set it again.
                    EnableLevel = ""
                Else
                    UsbError = 0
                End If

                Thread.Sleep(5)
                ByteAddress = 0
                UsbRead = 1
                uResult = SI_Read(hUSBDevice, UsbIOBuffer(0), UsbRead, ByteAddress, 0)
                If (uResult <> 0) Then
                    UsbError = -1
                    EnableLevel = ""
                Else
                    UsbError = 0
                    ' A reply of 0x85 gives "EN H"; 0x05 gives "EN L".
                    If ((UsbIOBuffer(0) And &H80) = &H80) Then
                        EnableLevel = "EN H"
                    Else
                        EnableLevel = "EN L"
                    End If
                End If
            Else
                ' Any DonglePN other than USB006 gets a fixed 3.3V and an empty enable level.
                BusVoltage = "3.3V"
                EnableLevel = ""
            End If

        Catch e As Exception
            ' BusVoltage and EnableLevel keep whatever was assigned before the exception.
            UsbError = -1
            CurrentMajorVersion = 0
            CurrentMinorVersion = 0
        End Try

        Thread.Sleep(5)

    End Sub

    '********************************************************************************************************************
    'Purpose:           Checks version of Load Device USB Firmware
    'Inputs:            UsbIOBuffer(0)
    'Outputs:
    'Process:           Issues a "Get Version" command to the USB and interprits the response to see what Version of firmware the USB dongle is using
    '********************************************************************************************************************
    Private Sub GetBuildNumberLD()
        Dim uResult As Integer
        Dim ByteAddress, TxByteCount, RxByteCount As Integer
        ' Four bytes are allocated; only one is sent and two are read.
        Dim bufData(3) As Byte

        ByteAddress = 0
        TxByteCount = 1
        RxByteCount = 2

        bufData(0) = &H1

        Try

            ByteAddress = 0
            uResult = SI_Write(hUSBDevice, bufData(0), TxByteCount, ByteAddress, 0)
            If ((ByteAddress <> TxByteCount) Or (uResult <> 0)) Then
                UsbError = -1
            Else
                UsbError = 0
            End If

            Thread.Sleep(5)
            ByteAddress = 0
            uResult = SI_Read(hUSBDevice, bufData(0), RxByteCount, ByteAddress, 0)

            ' Unlike GetBuildNumber, this read also requires the full byte count before the
            ' version is taken.
            If ((ByteAddress <> RxByteCount) Or (uResult <> 0)) Then
                UsbError = -1
                CurrentMajorVersion = 0

                Return
            Else
                UsbError = 0
                ' Big-endian, the reverse of GetBuildNumber: bytes 0x02, 0x05 give 256 * 2 + 5 =
                ' 517.
                CurrentMajorVersion = 256 * bufData(0) + bufData(1)
            End If

        Catch e As Exception
            UsbError = -1
            CurrentMajorVersion = 0

            Exit Sub

        End Try

    End Sub

End Module
