' Drives a USB I2C dongle through the SI_ functions and holds the global state shared by the rest
' of the program. A Windows Forms timer ticks every 100 ms and, on every tenth tick, rescans the
' attached devices, opening or closing the handle as the dongle appears or disappears. On each
' tick it services at most one pending job, chosen in a fixed order: a debug read, a queued I2C
' transfer, a PMBus transfer, or a rotating status poll. Callers fill UsbIOBuffer and then call
' UsbTxRequest, which sets a busy flag and waits for the tick to clear it. UsbTxRequestDirect runs
' the same transfer at once on the calling thread. InitializeUsbTimer must run before any of this
' works.
Imports System.Threading

Partial Module UsbCommandModule

    Public Const USB_MAX_TICKS As UInteger = 300

    ' Version and revision
    Public CurrentMajorVersion As Integer = 0
    Public CurrentMinorVersion As Integer = 0
    Public CurrentBetaBuild As Integer = 0
    Public LatestMajorVersion As Integer = 59
    Public LatestMinorVersion As Integer = 0
    Public LatestBetaBuild As Integer = 18

    Public FpgaBoardVersion As Byte
    Public FpgaImageVersion As Byte
    Public MrwCmdBuffer(2050) As Byte
    Public MrwBufferIndex As Integer
    Public MrwNoCommand As Integer
    Public MrwNoReadByte As Integer
    Public DonglePN As String = "USBxxx"
    Public DongleRev As String = "X"

    Public BootloaderMode As Boolean
    Public LegacyDongle As Boolean = False
    Public UsbDeviceType As String = ""
    Public UsbOk As Boolean = False
    Public BusVoltage As String = "3.3V"
    Public EnableLevel As String = ""

    Public EnableReadPMBus As Boolean = False
    Public ReadPMBus As Boolean = False
    Public ForceI2cPMBusOk As Boolean = False
    Public EnableLoopReadPMBus() As Boolean = {True, True, True, True, True}
    Public CheckBoardStatus As Boolean = True
    Public CheckDeviceStatus As Integer = 0

    Public ProgrammerOn As Boolean = False
    Public TelemetryChartOn As Boolean = False
    Public I2CSpeed As String = "100 KHz" ' "100 KHz", "200 KHz", "400 KHz"
    Public DelayFactor As Single = 1.0!

    Public I2CSlaveAddress As Byte = &H8
    Public FpgaAddress As Byte = &H2A
    Public UsbError As Integer
    ''' <summary>
    ''' Holds both the outgoing frame and the reply: callers fill bytes 0 onward before a transfer,
    ''' and a read overwrites the buffer from index 0, so the frame is lost once a reply arrives.
    ''' </summary>
    Public UsbIOBuffer(2000) As Byte
    Public ScanBuffer(639) As Byte
    ''' <summary>
    ''' Request flags: a caller sets one, and the timer tick clears it only after the matching
    ''' transfer routine returns, which is what UsbTxRequest waits for.
    ''' </summary>
    Private i2cTxRxBusy As Boolean = False
    Private pmbTxRxBusy As Boolean = False
    Private MrwMode As Byte
    Public SmbReadData(255) As Byte

    Public ActiveI2cAddress(128) As Byte
    Public RegisterArrayList As New System.Collections.ArrayList
    Public DebugGo As Boolean = False
    ''' <summary>
    ''' Declared WithEvents so the Handles clause on TmrUsb_tick binds it; it stays Nothing until
    ''' InitializeUsbTimer, so StartUsbTimer and StopUsbTimer need that call first.
    ''' </summary>
    Private WithEvents tmrUsb As System.Windows.Forms.Timer
    ''' <summary>
    ''' Byte counts and the pause in milliseconds used by i2cTxRx and UsbTxRequestDirect; a read
    ''' count of 0 means write only.
    ''' </summary>
    Private UsbWriteRequest As Integer
    Private UsbReadRequest As Integer
    Private UsbWriteDelay As Integer
    ''' <summary>
    ''' One-shot request to read PMBus on every ready loop; the tick clears it only after the pass
    ''' actually runs.
    ''' </summary>
    Private ReadingAllPMBusGo As Boolean
    Private ExeMultipleRWGo As Boolean

    Public FpgaTxFrame(255, 8) As Byte
    Public FpgaRxData(512) As Byte
    Public AvsRxData(1019) As Byte
    Private noFpgaFrame As Integer
    Private fpgaRegAddress As Byte
    Private fpgaRegData As Byte
    Private writeFpgaTxBufferGo As Boolean
    Private readFpgaRxBufferGo As Boolean
    Private writeFpgaRegGo As Boolean
    Private readFpgaRegGo As Boolean
    Private readSnifferDataGo As Boolean
    Private lanletraSviMode As String
    Private snifferAddress As Byte
    Private snifferLoc As Byte
    Private noSvidFrame As Integer
    Private svidRegAddress As Byte
    Private svidRegData As Byte
    Private writeSvidTxBufferGo As Boolean
    Private readSvidRxBufferGo As Boolean

    Public SelectRegisterAddress As Byte
    Public SelectRegisterData As Byte
    Public SelectRegisterValue As Byte
    Public SelectRegisterNumber As Byte
    Public ManhattanAddressDict As Dictionary(Of Byte, Integer)
    Public ManhattanStatusMaskAddressDict As Dictionary(Of Byte, Integer)
    ''' <summary>
    ''' Maps each column 0 byte to its column 1 integer; for example, key 1 gives 34 and key 217
    ''' gives 32. Dictionary.Add throws on a repeated key, so every first column entry must be
    ''' unique, and calling this again replaces the whole dictionary.
    ''' </summary>
    Public Sub InitManhattanAddressDict()
        Dim TableSize As Integer
        Dim index As Integer
        Dim ManhattanAddressTable(,) As Byte = {{1, 34}, {2, 35}, {33, 36}, {34, 38}, {36, 40}, _
                                                {37, 42}, {38, 44}, {39, 46}, {41, 48}, _
                                                {51, 50}, {53, 52}, {54, 54}, {57, 56}, {64, 58}, {65, 60},
                                                {66, 61}, {67, 63}, {68, 65}, {69, 67}, {70, 68}, {71, 70},
                                                {74, 71}, {79, 73}, {80, 75}, {81, 76}, {85, 78}, {86, 80},
                                                {88, 81}, {94, 83}, {95, 85}, {96, 87}, {97, 89}, {98, 91},
                                                {99, 93}, {100, 94}, {101, 96}, _
                                                {122, 108}, {123, 106}, {124, 105}, {125, 107}, {126, 104}, _
                                                {153, 100}, {154, 102}, {155, 103}, _
                                                {214, 33}, {216, 98}, {217, 32}}
        ManhattanAddressDict = New Dictionary(Of Byte, Integer)
        ' GetLength(0) is the row count (47 here), so the loop runs over rows 0 to 46.
        TableSize = ManhattanAddressTable.GetLength(0) - 1
        For index = 0 To TableSize
            ManhattanAddressDict.Add(ManhattanAddressTable(index, 0), CInt(ManhattanAddressTable(index, 1)))
        Next
    End Sub
    ''' <summary>
    ''' Builds the same kind of map from the five pairs keyed 122 to 126, which match the last part
    ''' of the full table, so both dictionaries agree on those keys.
    ''' </summary>
    Public Sub InitManhattanStatusMaskAddressDict()
        Dim TableSize As Integer
        Dim index As Integer
        Dim ManhattanAddressTable(,) As Byte = {
                                                {122, 108}, {123, 106}, {124, 105}, {125, 107}, {126, 104} _
                                                }

        ManhattanStatusMaskAddressDict = New Dictionary(Of Byte, Integer)
        TableSize = ManhattanAddressTable.GetLength(0) - 1
        For index = 0 To TableSize
            ManhattanStatusMaskAddressDict.Add(ManhattanAddressTable(index, 0), CInt(ManhattanAddressTable(index, 1)))
        Next
    End Sub

    Public DebugOption As Integer
    Public DebugAddress As Byte
    Public DebugFrom As Integer
    Public DebugTo As Integer
    Private _checkVendorID As Integer
    ''' <summary>
    ''' The Address argument selects nothing: every index reads and writes the single backing field.
    ''' </summary>
    Private Property CheckVendorID(ByVal Address As Integer) As Integer
        Get
            Return _checkVendorID
        End Get
        Set(ByVal value As Integer)
            _checkVendorID = value
        End Set
    End Property
    ''' <summary>
    ''' A 100 ms Forms timer raises Tick on the UI thread, so ticks only arrive while that thread
    ''' pumps messages.
    ''' </summary>
    Public Sub InitializeUsbTimer()
        tmrUsb = New System.Windows.Forms.Timer
        tmrUsb.Interval = 100
        tmrUsb.Start()
    End Sub
    Public Sub StartUsbTimer()
        tmrUsb.Start()
    End Sub
    Public Sub StopUsbTimer()
        tmrUsb.Stop()
    End Sub
    ''' <summary>
    ''' Stops the timer while it runs so that no second tick can start during long work or DoEvents
    ''' calls made further down, and restarts it on the last line.
    ''' </summary>
    Public Sub TmrUsb_tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrUsb.Tick
        ' Static locals keep their counters and connection state from one tick to the next.
        Static ScanCounter As Integer
        Static UsbConnected As Boolean = False
        Static NumTicksDevice As Integer = 0
        Static PMBusCounter As Integer = 0
        Static BoardStatusCounter As Integer = 0
        Static DeviceStatusCounter As Integer = 0
        Dim NumberOfDevices As Integer
        Dim DeviceList As UInteger
        Dim I2CReadData(256) As Byte
        Dim DeviceIndex As Integer
        Dim LoopIndex As Integer
        Dim DeviceString As String
        Dim Status As Integer
        tmrUsb.Stop()
        ScanCounter = ScanCounter + 1
        ' Device scanning happens on one tick in ten, about once a second at the 100 ms interval.
        If ScanCounter >= 10 Then
            ScanCounter = 0
            Status = SI_GetNumDevices(NumberOfDevices)
            ' Cleared before each scan so that a dongle which has gone away is seen as
            ' disconnected.
            UsbConnected = False    ' No USB connected (or cannot be found)
            '' Determine number of devices connected
            If Status = 0 Then ' USB devices present
                ' Every enumerated device is checked. If several match, the last match sets
                ' DeviceList and the mode flags, and UsbDeviceType keeps the string of the last
                ' device enumerated, whether it matched or not.
                For DeviceIndex = 0 To NumberOfDevices - 1
                    Status = SI_GetProductString(DeviceIndex, I2CReadData(0), 0)
                    ' Check all the I2C USB device
                    UsbDeviceType = ConvertToVBString(I2CReadData)
                    If (UsbDeviceType = "usb2bl1" Or UsbDeviceType = "usb2bl1~") Or
                        (UsbDeviceType = "usb4bl1" Or UsbDeviceType = "usb4bl1~") Or
                        (UsbDeviceType = "svidbl1" Or UsbDeviceType = "svidbl1~" Or UsbDeviceType = "svidemu") Or UsbDeviceType = "sniffer" Or UsbDeviceType = "usb2smb" Or UsbDeviceType = "usb004a" Then
                        ' I2C USB dongle is connected
                        DeviceList = CUInt(DeviceIndex)
                        UsbConnected = True
                        ' A trailing tilde selects bootloader mode, the plain usb2bl1, usb4bl1 and
                        ' svidbl1 names select normal mode, and the other accepted names (svidemu,
                        ' sniffer, usb2smb, usb004a) are treated as legacy dongles.
                        If UsbDeviceType = "usb2bl1~" Or UsbDeviceType = "usb4bl1~" Or UsbDeviceType = "svidbl1~" Then
                            BootloaderMode = True
                            LegacyDongle = False
                        Else
                            If UsbDeviceType = "usb2bl1" Or UsbDeviceType = "usb4bl1" Or UsbDeviceType = "svidbl1" Then
                                BootloaderMode = False
                                LegacyDongle = False
                            Else
                                BootloaderMode = False
                                LegacyDongle = True
                            End If
                        End If
                    End If
                Next
            End If
            If UsbConnected Then
                ' Opens the device only on the first scan after it appears, with 500 ms timeouts
                ' set before the open. The firmware build is read only outside bootloader mode,
                ' using the LD variant for legacy dongles.
                If Not UsbOk Then
                    ' Set the timeouts for device
                    Status = SI_SetTimeouts(500, 500)
                    ' Open i2c master USB
                    Status = SI_Open(DeviceList, hUSBDevice)
                    UsbOk = (Status = 0)
                    If UsbOk AndAlso Not BootloaderMode Then
                        If LegacyDongle Then
                            GetBuildNumberLD()
                        Else
                            GetBuildNumber()
                        End If
                    End If
                End If
            Else    ' No USB connected (or cannot be found)
                ' On disconnect, closes the handle once and clears the I2C and PMBus status of
                ' every device. Manhattan families have a single loop (index 0), the listed
                ' two-loop families have loops 0 and 1, and other families keep their loop flags.
                If UsbOk Then
                    SI_Close(hUSBDevice)
                    UsbOk = False
                    For DeviceIndex = 0 To GlobalVariables.TotalDevice - 1
                        GlobalVariables.Device(DeviceIndex).i2cOK = 0
                        DeviceString = GlobalVariables.Device(DeviceIndex).Family
                        Select Case DeviceString
                            Case "Manhattan", "ManhattanSVID"
                                GlobalVariables.Device(DeviceIndex).LoopNumber(0).PMBusOK = 0
                            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                                For LoopIndex = 0 To 1
                                    GlobalVariables.Device(DeviceIndex).LoopNumber(LoopIndex).PMBusOK = 0
                                Next
                            Case Else
                        End Select
                    Next
                End If
            End If
        End If
        ' Reads each loop whose PMBusOK is 2; while ProgrammerOn is set the whole block is
        ' skipped, so the request stays pending until programming ends.
        If ReadingAllPMBusGo And Not ProgrammerOn Then
            For DeviceIndex = 0 To GlobalVariables.TotalDevice - 1
                DeviceString = GlobalVariables.Device(DeviceIndex).Family
                Select Case DeviceString
                    Case "Manhattan", "ManhattanSVID"
                        If GlobalVariables.Device(DeviceIndex).LoopNumber(0).PMBusOK = 2 Then ReadPMBusCommand(DeviceIndex, 0)
                    Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                        For LoopIndex = 0 To 1
                            If GlobalVariables.Device(DeviceIndex).LoopNumber(LoopIndex).PMBusOK = 2 Then ReadPMBusCommand(DeviceIndex, LoopIndex)
                        Next
                    Case Else
                End Select
            Next
            ReadingAllPMBusGo = False
        End If
        ' Only one job runs per tick, in this priority order, so a pending debug read holds back
        ' queued transfers by one tick.
        If DebugGo Then
            DebugI2C()
            DebugGo = False
        ElseIf i2cTxRxBusy Then
            i2cTxRx()
            i2cTxRxBusy = False
        ElseIf pmbTxRxBusy Then
            pmbTxRx()
            pmbTxRxBusy = False
        Else
            '' Check Board Status - PMBus OK
            PMBusCounter = PMBusCounter + 1
            If PMBusCounter >= 15 Then PMBusCounter = 0
            Select Case PMBusCounter
                Case 0
                    ' Polls only the selected device, and only while the PMBus panel is shown and
                    ' reading is enabled.
                    If CheckBoardStatus And (ActivePanel = "PMBus" AndAlso EnableReadPMBus) Then
                        DeviceString = GlobalVariables.Device(SelectedDeviceIndex).Family
                        Select Case DeviceString
                            Case "Manhattan", "ManhattanSVID"
                                ReadPMBusCommand(SelectedDeviceIndex, 0)
                            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                                For LoopIndex = 0 To 1
                                    ReadPMBusCommand(SelectedDeviceIndex, LoopIndex)
                                Next
                            Case Else
                        End Select
                    End If
                Case 5
                    If CheckDeviceStatus > 0 And CheckBoardStatus Then GetDeviceStatus()
                Case 10
                    '' Check PWM, VID and DID in Read ALL PMBus Button is not pressed
                    If UsbOk And GlobalVariables.TotalDevice > 0 And Not ProgrammerOn And CheckBoardStatus Then GetBoardStatus()
                Case Else
            End Select
        End If
        tmrUsb.Start()
    End Sub
    ''' <summary>
    ''' The range is inclusive; if DebugFrom is greater than DebugTo, nothing is read. Each read's
    ''' reply overwrites UsbIOBuffer, so only the last register's bytes remain.
    ''' </summary>
    Private Sub DebugI2C()
        Dim index As Integer
        For index = DebugFrom To DebugTo
            DebugReadRegister(DebugAddress, index)
        Next
    End Sub
    ''' <summary>
    ''' Builds a fixed 7-byte frame around the device address and register number, then reads a
    ''' 2-byte reply into UsbIOBuffer(0) and UsbIOBuffer(1).
    ''' </summary>
    Private Sub DebugReadRegister(ByVal address As Byte, ByVal register As Integer)
        '' Read a voltage regulator register
        Dim NumCharWrite As UInteger
        Dim NumCharRead As UInteger
        Dim Status As Integer
        Dim NoBytesWritten As Integer
        Dim NoBytesRead As Integer

        UsbIOBuffer(0) = &H5
        UsbIOBuffer(1) = &H0
        UsbIOBuffer(2) = &H5
        ' Doubling turns the 7-bit address into its shifted 8-bit form (&H8 becomes &H10); the
        ' address must be below 128 and the register at most 255 for CByte to accept them.
        UsbIOBuffer(3) = CByte(address * 2)
        UsbIOBuffer(4) = &H1
        UsbIOBuffer(5) = &H1
        UsbIOBuffer(6) = CByte(register)
        Try
            ' Flushing both directions first keeps stale bytes from an earlier transfer out of
            ' this reply.
            SI_FlushBuffers(hUSBDevice, 64, 64)
            NoBytesWritten = 0
            UsbWriteRequest = 7
            Status = SI_Write(hUSBDevice, UsbIOBuffer(0), UsbWriteRequest, NoBytesWritten, 0)
            ' Success needs both a zero status and every requested byte written; on failure it
            ' returns without attempting the read.
            If (Not (NoBytesWritten = UsbWriteRequest) Or Status <> 0) Then
                UsbError = -1   'Failed to write
                Exit Sub
            Else
                UsbError = 0 'Passed
            End If
            ' Read 2 bytes
            UsbReadRequest = 2
            ' The 5 ms pause gives the dongle time to answer before the read is issued.
            Thread.Sleep(5)
            NoBytesRead = 0
            Status = SI_Read(hUSBDevice, UsbIOBuffer(0), UsbReadRequest, NoBytesRead, 0)
            If (Not (NoBytesRead = UsbReadRequest) Or (Status <> 0)) Then UsbError = -1 Else UsbError = 0
            Thread.Sleep(5)
        Catch exc As Exception
            UsbError = -1
        End Try
        Exit Sub

    End Sub
    ''' <summary>
    ''' Sends the first UsbWriteRequest bytes of the caller's frame. After waiting UsbWriteDelay ms,
    ''' it reads UsbReadRequest bytes back over the frame, and any exception becomes UsbError -1.
    ''' </summary>
    Private Sub i2cTxRx()
        Dim NumCharWrite As UInteger
        Dim NumCharRead As UInteger
        Dim Status As Integer
        Dim NoBytesWritten As Integer
        Dim NoBytesRead As Integer

        Try
            SI_FlushBuffers(hUSBDevice, 64, 64)
            NoBytesWritten = 0
            Status = SI_Write(hUSBDevice, UsbIOBuffer(0), UsbWriteRequest, NoBytesWritten, 0)
            If (Not (NoBytesWritten = UsbWriteRequest) Or Status <> 0) Then
                UsbError = -1 '' Failed
                Exit Sub
            Else
                UsbError = 0 'Passed
            End If
            ' Any value in byte 3 other than &H0, &H1, &H7, &H8 or &HB marks registers as
            ' modified; for example, &H2 sets RegisterModified, while &H7 leaves it unchanged.
            If UsbIOBuffer(3) <> &H0 And UsbIOBuffer(3) <> &H1 And UsbIOBuffer(3) <> &H7 And UsbIOBuffer(3) <> &H8 And UsbIOBuffer(3) <> &HB Then
                RegisterModified = True
            End If
            If UsbReadRequest > 0 Then
                Thread.Sleep(UsbWriteDelay)
                NoBytesRead = 0
                Status = SI_Read(hUSBDevice, UsbIOBuffer(0), UsbReadRequest, NoBytesRead, 0)
                If (Not (NoBytesRead = UsbReadRequest) Or (Status <> 0)) Then UsbError = -1 Else UsbError = 0
            End If
        Catch exc As Exception
            UsbError = -1
        End Try
        Exit Sub
    End Sub
    '
    ' Directly send USB command without system timer
    '
    Public Function UsbTxRequest(ByVal noWriteRequest As Integer, ByVal noReadRequest As Integer, ByVal writeDelay As Integer) As Integer
        ' Despite the comment above, this goes through the timer: it queues the sizes and delay,
        ' sets i2cTxRxBusy, and spins on DoEvents until TmrUsb_tick runs i2cTxRx and clears the
        ' flag. The timer must therefore be running, and a call can wait up to one interval.
        UsbWriteRequest = noWriteRequest
        UsbReadRequest = noReadRequest
        UsbWriteDelay = writeDelay
        i2cTxRxBusy = True
        While i2cTxRxBusy
            'Wait for set data to finish -- i2cTxRxBusy is set back to false when timer completes
            Application.DoEvents()
        End While
        ' Pauses 5 ms after the transfer before handing UsbError back to the caller.
        Thread.Sleep(5)
        UsbTxRequest = UsbError
    End Function
    ''' <summary>
    ''' Runs the same flush, write, optional read and RegisterModified check as i2cTxRx, but on the
    ''' calling thread with no timer involved, sharing UsbIOBuffer and the device handle with the
    ''' timer path.
    ''' </summary>
    Public Function UsbTxRequestDirect(ByVal noWriteRequest As Integer, ByVal noReadRequest As Integer, ByVal writeDelay As Integer) As Integer
        UsbWriteRequest = noWriteRequest
        UsbReadRequest = noReadRequest
        UsbWriteDelay = writeDelay
        Dim NumCharWrite As UInteger
        Dim NumCharRead As UInteger
        Dim Status As Integer
        Dim NoBytesWritten As Integer
        Dim NoBytesRead As Integer

        Try
            SI_FlushBuffers(hUSBDevice, 64, 64)
            NoBytesWritten = 0
            Status = SI_Write(hUSBDevice, UsbIOBuffer(0), UsbWriteRequest, NoBytesWritten, 0)
            ' Returns straight away on a short or failed write, which skips the trailing 5 ms
            ' sleep.
            If (Not (NoBytesWritten = UsbWriteRequest) Or Status <> 0) Then
                UsbError = -1 '' Failed
                Return UsbError
            Else
                UsbError = 0 'Passed
            End If
            If UsbIOBuffer(3) <> &H0 And UsbIOBuffer(3) <> &H1 And UsbIOBuffer(3) <> &H7 And UsbIOBuffer(3) <> &H8 And UsbIOBuffer(3) <> &HB Then
                RegisterModified = True
            End If
            If UsbReadRequest > 0 Then
                Thread.Sleep(UsbWriteDelay)
                NoBytesRead = 0
                Status = SI_Read(hUSBDevice, UsbIOBuffer(0), UsbReadRequest, NoBytesRead, 0)
                If (Not (NoBytesRead = UsbReadRequest) Or (Status <> 0)) Then UsbError = -1 Else UsbError = 0
            End If
        Catch exc As Exception
            UsbError = -1
        End Try
        ' Reached after a read attempt, after a write-only transfer, or after an exception, so
        ' every path except a failed write ends with this 5 ms pause.
        Thread.Sleep(5)
        UsbTxRequestDirect = UsbError
    End Function
End Module
