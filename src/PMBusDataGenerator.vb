Imports BelbeTia.GlobalVariables

''' <summary>
''' Fault read-out and test data for the PMBus tests (SvpPMBus, I2CBusDebugger): the fault texts
''' come from StatusRegisterConstants, one per set status bit.
''' </summary>
Module PMBusDataGenerator

    ''' <summary>
    ''' Reads STATUS_WORD and the six status registers it summarises from the selected device and
    ''' loop, and returns the text of every set bit: the STATUS_WORD bits first, then those of
    ''' STATUS_VOUT, IOUT, INPUT, TEMPERATURE, CML and MFR_SPECIFIC.
    ''' </summary>
    Public Function readDeviceFaults() As List(Of String)
        Dim faults As New List(Of String)
        Dim statusWord() As Byte = UsbCommandModule.pmbRead(SelectedDeviceIndex, SelectedLoopIndex, cmdSTATUS_WORD, 2)
        AddSetBits(faults, statusWord(0) Or (CInt(statusWord(1)) << 8), STATUS_REG_WORD)

        Dim registers() As Byte = {cmdSTATUS_VOUT, cmdSTATUS_IOUT, cmdSTATUS_INPUT, cmdSTATUS_TEMPERATURE, cmdSTATUS_CML, cmdSTATUS_MFR_SPECIFIC}
        Dim texts()() As String = {STATUS_REG_VOUT, STATUS_REG_IOUT, STATUS_REG_INPUT, STATUS_REG_TEMP, STATUS_REG_CML, STATUS_REG_MFR_SPECIFIC}
        For i As Integer = 0 To registers.Length - 1
            Dim value() As Byte = UsbCommandModule.pmbRead(SelectedDeviceIndex, SelectedLoopIndex, registers(i), 1)
            AddSetBits(faults, value(0), texts(i))
        Next
        Return faults
    End Function

    Private Sub AddSetBits(ByVal faults As List(Of String), ByVal value As Integer, ByVal texts() As String)
        For bit As Integer = 0 To texts.Length - 1
            If (value >> bit And 1) = 1 Then faults.Add(texts(bit))
        Next
    End Sub

    ''' <summary>
    ''' Data the command accepts, each array NumberOfBytes long (low byte first): for PAGE the
    ''' all-call FFh, then each loop of the device; otherwise all bits clear and the value last read
    ''' into the loop's PMBusReadBuffer. The callers pass False and "STANDARD", the only set there is.
    ''' </summary>
    Public Function GenerateValidPMBusData(ByVal deviceIndex As Integer, ByVal loopIndex As Integer, ByVal command As stPMBusCommand, ByVal allValues As Boolean, ByVal dataFormat As String) As List(Of Byte())
        Dim data As New List(Of Byte())
        If command.NumberOfBytes = 0 Then Return data

        If command.Code = cmdPAGE Then
            data.Add(New Byte() {&HFF})
            For i As Integer = 0 To Device(deviceIndex).NumberOfLoops - 1
                data.Add(New Byte() {CByte(i)})
            Next
            Return data
        End If

        data.Add(New Byte(command.NumberOfBytes - 1) {})
        Dim row As Integer = CommandName2Index(deviceIndex, loopIndex, command.Command)
        If row >= 0 Then
            Dim current(command.NumberOfBytes - 1) As Byte
            For j As Integer = 0 To command.NumberOfBytes - 1
                current(j) = Device(deviceIndex).LoopNumber(loopIndex).PMBusReadBuffer(row, j + 1)
            Next
            data.Add(current)
        End If
        Return data
    End Function

    ''' <summary>
    ''' Data the command must refuse: for PAGE the pages past the device's loops (up to FEh); for
    ''' the other writable commands one byte more than the command takes (send_too_many_bytes, a
    ''' CML fault). Read-only and send-byte commands give none. allValues and dataFormat as in
    ''' GenerateValidPMBusData.
    ''' </summary>
    Public Function GenerateInvalidPMBusData(ByVal deviceIndex As Integer, ByVal loopIndex As Integer, ByVal command As stPMBusCommand, ByVal allValues As Boolean, ByVal dataFormat As String) As List(Of Byte())
        Dim data As New List(Of Byte())
        If command.Type <> "RW" Or command.NumberOfBytes = 0 Then Return data

        If command.Code = cmdPAGE Then
            For page As Integer = Device(deviceIndex).NumberOfLoops To &HFE
                data.Add(New Byte() {CByte(page)})
            Next
        Else
            data.Add(New Byte(command.NumberOfBytes) {})
        End If
        Return data
    End Function

End Module
