' Reads two- or six-byte PMBus block values and writes one-byte values for the selected device,
' keeping a hex-text copy of each register in Device(SelectedDeviceIndex).Buffer. Each function
' first reads or updates that cached copy, then, if a live transfer is allowed, fills the shared
' UsbIOBuffer with a request frame and sends it through UsbTxRequest. The frame layout depends on
' the device family: the listed families get a longer frame that carries the loop index, and the
' others get a short one. After the transfer, UsbIOBuffer(0) is copied into NackPosition, and any
' nonzero value there sets UsbError to -2. Reads return the received bytes only when UsbError is
' 0; otherwise they return the cached bytes.
Option Strict Off
Option Explicit On

Imports System.Windows.Forms
Imports Microsoft.Win32.SafeHandles

Partial Module UsbCommandModule

    ''' <summary>
    ''' Returns two bytes for the command on the given loop, taken from the device if OnlineMode is
    ''' set and from the cached buffer otherwise.
    ''' </summary>
    Public Function pmbReadBlock2(ByVal slaveAddress As Byte, ByVal LoopIndex As Integer, ByVal command As Byte) As Byte()

        Dim i As Integer
        Dim address As Integer
        Dim pmbBlock(1) As Byte
        'Turbo RAM for PMBus commands that are controlled by the SMBus plugin 
        Select Case Device(SelectedDeviceIndex).Family
            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                ' Each loop has a 1024-slot region, and its PMBus registers start 512 slots in,
                ' with two slots per command. For example, LoopIndex 0 and command 139 give 1024 +
                ' 512 + 278 = 1814.
                address = ((LoopIndex + 1) * 1024) + 512 + (command * 2)
                ' Buffer slots hold hex text, so "&H" is prefixed and CByte parses it as one byte.
                pmbBlock(0) = CByte("&H" & Device(SelectedDeviceIndex).Buffer(address))
                pmbBlock(1) = CByte("&H" & Device(SelectedDeviceIndex).Buffer(address + 1))
            Case "Manhattan", "ManhattanSVID"
                ' Manhattan slots come from a lookup by command, and the two bytes are taken in
                ' reverse order. If the command is not in the dictionary, both bytes stay 0.
                If ManhattanAddressDict.ContainsKey(command) Then
                    address = ManhattanAddressDict(command)
                    pmbBlock(0) = CByte("&H" & Device(SelectedDeviceIndex).Buffer(address + 1))
                    pmbBlock(1) = CByte("&H" & Device(SelectedDeviceIndex).Buffer(address))
                End If
        End Select
        If OnlineMode = True Then
            Select Case Device(SelectedDeviceIndex).Family
                Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                    UsbIOBuffer(0) = 11
                    UsbIOBuffer(1) = 0
                    UsbIOBuffer(2) = 9
                    UsbIOBuffer(3) = 0
                    UsbIOBuffer(4) = 2
                    ' The address appears twice: as is for the command phase, and plus one for the
                    ' read phase, which sets the SMBus read bit when slaveAddress is passed in
                    ' 8-bit form.
                    UsbIOBuffer(5) = slaveAddress
                    UsbIOBuffer(6) = 2
                    UsbIOBuffer(7) = 0
                    UsbIOBuffer(8) = LoopIndex
                    UsbIOBuffer(9) = slaveAddress + 1
                    UsbIOBuffer(10) = 1
                    UsbIOBuffer(11) = command
                    ' This byte and the second UsbTxRequest argument grow with the reply size.
                    ' Here they are 3 and 4 for two data bytes; the six-byte reads use 7 and 8.
                    UsbIOBuffer(12) = 3
                    ' The first argument equals the number of frame bytes written, which is 13
                    ' here (indices 0 to 12).
                    i = UsbTxRequest(13, 4, 5)
                Case Else
                    UsbIOBuffer(0) = 5
                    UsbIOBuffer(1) = 0
                    UsbIOBuffer(2) = 5
                    UsbIOBuffer(3) = slaveAddress
                    UsbIOBuffer(4) = 3
                    UsbIOBuffer(5) = 1
                    UsbIOBuffer(6) = command
                    i = UsbTxRequest(7, 4, 5)
            End Select
            ' UsbTxRequest leaves its reply in UsbIOBuffer, so a nonzero first byte marks a failed
            ' transfer.
            NackPosition = UsbIOBuffer(0)
            If UsbIOBuffer(0) >= 1 Then
                UsbError = -2
            End If
            ' UsbError is only raised here, not cleared, so any value it already held also makes
            ' the cached bytes come back.
            If UsbError = 0 Then
                ' The reply data starts at index 2 of UsbIOBuffer.
                Array.Copy(UsbIOBuffer, 2, pmbBlock, 0, 2)
                Return pmbBlock
            Else
                Return pmbBlock
            End If
        Else
            Return pmbBlock
        End If
    End Function

    ''' <summary>
    ''' Six-byte read for SelectedLoopIndex. Transfers are gated on that loop's PMBusOK being 2, not
    ''' on OnlineMode.
    ''' </summary>
    Public Function pmbReadBlock6(ByVal slaveAddress As Byte, ByVal command As Byte) As Byte()

        Dim i As Integer
        Dim s As Integer
        Dim address As Integer
        Dim pmbBlock(5) As Byte
        Select Case Device(SelectedDeviceIndex).Family
            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                ' The six cached bytes run past this command's two slots into those of the next
                ' two commands. The Manhattan families have no cache branch here, so their offline
                ' result is all zeros.
                address = ((SelectedLoopIndex + 1) * 1024) + 512 + (command * 2)
                For s = 0 To 5
                    pmbBlock(s) = CByte("&H" & Device(SelectedDeviceIndex).Buffer(address + s))
                Next
        End Select
        If Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusOK = 2 Then
            Select Case Device(SelectedDeviceIndex).Family
                Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                    UsbIOBuffer(0) = 11
                    UsbIOBuffer(1) = 0
                    UsbIOBuffer(2) = 9
                    UsbIOBuffer(3) = 0
                    UsbIOBuffer(4) = 2
                    UsbIOBuffer(5) = slaveAddress
                    UsbIOBuffer(6) = 2
                    UsbIOBuffer(7) = 0
                    UsbIOBuffer(8) = SelectedLoopIndex
                    UsbIOBuffer(9) = slaveAddress + 1
                    UsbIOBuffer(10) = 1
                    UsbIOBuffer(11) = command
                    UsbIOBuffer(12) = 7
                    ' The frame is the same as in the two-byte read except for byte 12 and the
                    ' reply-size argument, which are 7 and 8 to request six data bytes.
                    i = UsbTxRequest(13, 8, 5)
                Case Else
                    UsbIOBuffer(0) = 5
                    UsbIOBuffer(1) = 0
                    UsbIOBuffer(2) = 5
                    UsbIOBuffer(3) = slaveAddress
                    UsbIOBuffer(4) = 7
                    UsbIOBuffer(5) = 1
                    UsbIOBuffer(6) = command
                    i = UsbTxRequest(7, 8, 5)
            End Select
            NackPosition = UsbIOBuffer(0)
            If UsbIOBuffer(0) >= 1 Then
                UsbError = -2
            End If
            If UsbError = 0 Then
                Array.Copy(UsbIOBuffer, 2, pmbBlock, 0, 6)
                Return pmbBlock
            Else
                Return pmbBlock
            End If
        Else
            Return pmbBlock
        End If
    End Function

    ''' <summary>
    ''' Same as the other six-byte read, but the caller chooses the loop, and that loop's PMBusOK is
    ''' checked.
    ''' </summary>
    Public Function pmbReadBlock6(ByVal slaveAddress As Byte, ByVal LoopIndex As Integer, ByVal command As Byte) As Byte()

        Dim i As Integer
        Dim s As Integer
        Dim address As Integer
        Dim pmbBlock(5) As Byte
        Select Case Device(SelectedDeviceIndex).Family
            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                ' For example, LoopIndex 1 and command 0 give 2048 + 512 = 2560, so slots 2560 to
                ' 2565 are read.
                address = ((LoopIndex + 1) * 1024) + 512 + (command * 2)
                For s = 0 To 5
                    pmbBlock(s) = CByte("&H" & Device(SelectedDeviceIndex).Buffer(address + s))
                Next
        End Select
        If Device(SelectedDeviceIndex).LoopNumber(LoopIndex).PMBusOK = 2 Then
            Select Case Device(SelectedDeviceIndex).Family
                Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                    UsbIOBuffer(0) = 11
                    UsbIOBuffer(1) = 0
                    UsbIOBuffer(2) = 9
                    UsbIOBuffer(3) = 0
                    UsbIOBuffer(4) = 2
                    UsbIOBuffer(5) = slaveAddress
                    UsbIOBuffer(6) = 2
                    UsbIOBuffer(7) = 0
                    UsbIOBuffer(8) = LoopIndex
                    UsbIOBuffer(9) = slaveAddress + 1
                    UsbIOBuffer(10) = 1
                    UsbIOBuffer(11) = command
                    UsbIOBuffer(12) = 7
                    i = UsbTxRequest(13, 8, 5)
                Case Else
                    UsbIOBuffer(0) = 5
                    UsbIOBuffer(1) = 0
                    UsbIOBuffer(2) = 5
                    UsbIOBuffer(3) = slaveAddress
                    UsbIOBuffer(4) = 7
                    UsbIOBuffer(5) = 1
                    UsbIOBuffer(6) = command
                    i = UsbTxRequest(7, 8, 5)
            End Select
            NackPosition = UsbIOBuffer(0)
            If UsbIOBuffer(0) >= 1 Then
                UsbError = -2
            End If
            If UsbError = 0 Then
                Array.Copy(UsbIOBuffer, 2, pmbBlock, 0, 6)
                Return pmbBlock
            Else
                Return pmbBlock
            End If
        Else
            Return pmbBlock
        End If
    End Function

    ''' <summary>
    ''' Writes one byte. The cache is updated first, so offline edits still land in the buffer.
    ''' Returns 0 when offline; otherwise it returns UsbError after the transfer.
    ''' </summary>
    Public Function pmbWriteBlock1(ByVal slaveAddress As Byte, ByVal LoopIndex As Integer, ByVal command As Byte, ByVal data As Byte) As Integer

        Dim i As Integer
        Dim address As Integer
        Select Case Device(SelectedDeviceIndex).Family
            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                address = ((LoopIndex + 1) * 1024) + 512 + (command * 2)
                ' Hex gives no leading zero, so the value is padded to two digits. For example, 10
                ' becomes "A" and is stored as "0A".
                Device(SelectedDeviceIndex).Buffer(address) = Hex(data).PadLeft(2, "0"c)
            Case "Manhattan", "ManhattanSVID"
                If ManhattanAddressDict.ContainsKey(command) Then
                    address = ManhattanAddressDict(command)
                    ' Only the slot the dictionary returns is updated, which is the slot the
                    ' two-byte read uses as its second byte.
                    Device(SelectedDeviceIndex).Buffer(address) = Hex(data).PadLeft(2, "0"c)
                End If
        End Select
        If OnlineMode = True Then
            Select Case Device(SelectedDeviceIndex).Family
                Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                    UsbIOBuffer(0) = 12
                    UsbIOBuffer(1) = 0
                    UsbIOBuffer(2) = 9
                    UsbIOBuffer(3) = 0
                    UsbIOBuffer(4) = 2
                    UsbIOBuffer(5) = slaveAddress
                    UsbIOBuffer(6) = 2
                    UsbIOBuffer(7) = 0
                    UsbIOBuffer(8) = LoopIndex
                    ' A write uses the plain address with no read bit, and the data byte follows
                    ' the command.
                    UsbIOBuffer(9) = slaveAddress
                    UsbIOBuffer(10) = 3
                    UsbIOBuffer(11) = command
                    UsbIOBuffer(12) = 1
                    UsbIOBuffer(13) = data
                    ' The reply-size argument is 1, since no data comes back. Only the status in
                    ' UsbIOBuffer(0) is checked.
                    i = UsbTxRequest(14, 1, 5)
                Case Else
                    ' The short frame carries no loop index, so other families ignore LoopIndex
                    ' when a transfer is sent.
                    UsbIOBuffer(0) = 6
                    UsbIOBuffer(1) = 0
                    UsbIOBuffer(2) = 3
                    UsbIOBuffer(3) = slaveAddress
                    UsbIOBuffer(4) = 3
                    UsbIOBuffer(5) = command
                    UsbIOBuffer(6) = 1
                    UsbIOBuffer(7) = data
                    i = UsbTxRequest(8, 1, 5)
            End Select
            NackPosition = UsbIOBuffer(0)
            If UsbIOBuffer(0) >= 1 Then
                UsbError = -2
            End If
            ' A NACK makes the result -2. Otherwise the result is whatever UsbError holds after
            ' UsbTxRequest.
            Return UsbError
        Else
            Return 0
        End If
    End Function

End Module
