''' <summary>
''' One power device on the board: its part number and family, bus addresses, the register image
''' (Buffer, two hex characters per register) and its loops. MainForm saves and restores a board
''' design by reflection over the properties of this class and of LoopClass; only Byte, Boolean,
''' Double, Integer, Single and String properties are restored, in declaration order, and the
''' loader needs Family before Buffer.
''' </summary>
Public Class DeviceClass
    Implements IDisposable

    Public Property PartNumber As String
    Public Property Family As String
    Public Property FamilyCode As Byte
    Public Property ProductID As Byte
    Public Property SiliconVersion As Byte
    Public Property DeviceText As String
    Public Property ConfigFile As String = ""
    Public Property DeviceMode As String = ""
    Public Property VRMode As String = ""
    Public Property LANLETRAMode As String = ""
    Public Property i2cAddress As Byte
    Public Property i2cOK As Integer
    Public Property I2CAddressOffset As Integer
    Public Property PMBusAddressOffset As Integer
    Public Property UserInputAddrOffset As Byte
    Public Property NumberOfLoops As Integer

    ' Register image: 3072 entries (12 pages of 256) for the paged families, 256 for Brother and
    ' Manhattan.
    Public Property Buffer As String()
    ''' <summary>
    ''' A design file's register image; setting it copies the values into Buffer.
    ''' </summary>
    Public Property BufferLoadDesign As String()
        Get
            Return Buffer
        End Get
        Set(value As String())
            For i As Integer = 0 To Math.Min(value.Length, Buffer.Length) - 1
                Buffer(i) = value(i)
            Next
        End Set
    End Property
    Public Property LocalBuffer As String()
    Public Property MuxedReadOnly As String()
    Public Property MinMax As Integer()
    Public Property PhaseCurrent As Integer()
    Public Property phaseFault As Integer()

    Public Property i2cVcc As Single
    Public Property i2cTemp1 As Single
    Public Property i2cTemp2 As Single
    Public Property i2cSaddr As Byte
    Public Property Vaux As Single

    Public Property UserMtpLeft As Integer
    Public Property WizardError As Boolean
    Public Property UserInputVin As Single
    Public Property UserInputIoutMax As Single
    Public Property CombinedCD As Boolean
    Public Property InternalDriver As Boolean

    Public LoopNumber As New List(Of LoopClass)

    Public Sub New(ByVal partNumber As String)
        Me.PartNumber = partNumber
        DeviceText = partNumber

        Select Case partNumber
            Case "IR35220"
                Family = "Brother"
                FamilyCode = &HB
                ProductID = &H6B
            Case "IR38060", "IR38062", "IR38063", "IR38064"
                ' The product ID is the last digit of the part number in ASCII, e.g. "3" = &H33.
                Family = "Manhattan"
                FamilyCode = &H0
                ProductID = AscW(partNumber.Chars(partNumber.Length - 1))
            Case "IR35221"
                Family = "Evsanor"
                FamilyCode = &H9
                ProductID = &H6A
            Case "IR35221R1"
                Family = "EvsanorR1"
                FamilyCode = &H9
                ProductID = &H6A
            Case "IR35223"
                Family = "Saddleback"
                FamilyCode = &HC
                ProductID = &H6C
            Case "IR35219R0"
                ' The IR35219's silicon 0, as the scan names it.
                Family = "Saddleback"
                FamilyCode = &HC
                ProductID = &H76
            Case "IR35219"
                Family = "SaddlebackR1"
                FamilyCode = &HC
                ProductID = &H76
            Case "XDPE132G5A"
                Family = "SugarloafR0"
                FamilyCode = &H10
                ProductID = &H7C
            Case "XDPE132G5B", "XDPE132G5C", "XDPE132G5D", "XDPE132G5H", "XDPE132G5D/H"
                Family = "SugarloafR1"
                FamilyCode = &H10
                ProductID = &H7C
            Case "XDPE162C5"
                Family = "Rangeley"
                FamilyCode = &H14
                ProductID = &H8D
            Case "XDPE162G5"
                Family = "Rangeley"
                FamilyCode = &H14
                ProductID = &H8E
        End Select

        Select Case Family
            Case "Brother", "Manhattan"
                NumberOfLoops = 1
                Buffer = NewHexArray(256)
            Case Else
                NumberOfLoops = 2
                Buffer = NewHexArray(3072)
        End Select
        LocalBuffer = NewHexArray(Buffer.Length)
        MuxedReadOnly = NewHexArray(256)
        MinMax = New Integer(31) {}
        PhaseCurrent = New Integer(15) {}
        phaseFault = New Integer(2) {}

        For i As Integer = 0 To NumberOfLoops - 1
            LoopNumber.Add(New LoopClass(Family, i))
        Next
    End Sub

    Private Shared Function NewHexArray(ByVal size As Integer) As String()
        Dim values(size - 1) As String
        For i As Integer = 0 To size - 1
            values(i) = "00"
        Next
        Return values
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        LoopNumber.Clear()
        Buffer = Nothing
        LocalBuffer = Nothing
    End Sub

    ''' <summary>
    ''' One output loop (rail) of the device: its PMBus address, telemetry, the last PMBus reads
    ''' and the values the design screens keep for it.
    ''' </summary>
    Public Class LoopClass

        Public Structure stPresetPID
            Dim Kp As Byte
            Dim Ki As Byte
            Dim Kd As Byte
            Dim Kpole1 As Byte
            Dim Kpole2 As Byte
        End Structure

        Public Structure stPresetATA
            Dim P As Integer
            Dim D As Integer
            Dim Hth As Integer
            Dim Lth As Integer
            Dim Shape As Integer
            Dim DiodeBrake As Integer
        End Structure

        Public Structure stOnState
            Dim Vin As Single
            Dim Vout As Single
            Dim Iout As Single
        End Structure

        Private _loopStatus(5) As Single
        Private _pmbusReadBuffer As PMBusReadBufferClass

        Public Property LoopText As String
        Public Property PMBusAddress As Byte
        Public Property PMBusOK As Integer
        Public Property VoutControlMode As String = "PMBus"
        Public Property NumberOfPhases As Integer
        Public Property MaxNumberofPhases As Integer
        Public Property FailCode As Integer
        Public Property ChipEnable As Boolean
        Public Property smbAlert As Boolean

        Public StatusWord As Integer
        Public Operation As Byte
        Public OnOffConfig As Byte
        Public PowerState As Integer
        Public OnState As stOnState
        Public Vin As Single
        Public Vout As Single
        Public Iout As Single
        Public VinInitial As Single
        Public VoutInitial As Single

        Public Property SwitchFrequency As Single
        Public Property VoutDroop As Single
        Public Property AVPBW As Single

        Public Property nudInductor As Single
        Public Property nudDCR As Single
        Public Property nudVout As Single
        Public Property nudVin As Single
        Public Property nudVinMax As Single
        Public Property nudVinMin As Single
        Public Property nudIsat As Single
        Public Property nudRpcb As Single
        Public Property nudLpcb As Single
        Public Property nudPoleZeroGain As Single
        Public Property nudPole1 As Single
        Public Property nudPole2 As Single
        Public Property nudZero1 As Single
        Public Property nudZero2 As Single
        Public Property nudBank1Cap As Single
        Public Property nudBank1ESR As Single
        Public Property nudBank1ESL As Single
        Public Property nudBank1Quantity As Single
        Public Property nudBank2Cap As Single
        Public Property nudBank2ESR As Single
        Public Property nudBank2ESL As Single
        Public Property nudBank2Quantity As Single
        Public Property nudBank3Cap As Single
        Public Property nudBank3ESR As Single
        Public Property nudBank3ESL As Single
        Public Property nudBank3Quantity As Single
        Public Property nudBank4Cap As Single
        Public Property nudBank4ESR As Single
        Public Property nudBank4ESL As Single
        Public Property nudBank4Quantity As Single
        Public Property nudKp As Single
        Public Property nudKi As Single
        Public Property nudKd As Single
        Public Property nudKpole1 As Single
        Public Property nudKpole2 As Single
        Public Property cboHsMosfet As Integer
        Public Property cboLsMosfet As Integer
        Public Property cboCsen As Integer
        Public Property chkPIDTuningOn As Boolean
        Public Property chkATATuningOn As Boolean
        Public Property radDcr As Boolean
        Public Property radRdsOn As Boolean

        Public Property PresetPIDs As stPresetPID() = New stPresetPID(9) {}
        Public Property PresetATAs As stPresetATA() = New stPresetATA(9) {}

        ''' <summary>
        ''' Ten PID presets from a design file, five bytes each (Kp Ki Kd Kpole1 Kpole2).
        ''' </summary>
        Public WriteOnly Property PresetPIDLoadDesign As Byte()
            Set(value As Byte())
                For k As Integer = 0 To 9
                    PresetPIDs(k).Kp = value(k * 5)
                    PresetPIDs(k).Ki = value(k * 5 + 1)
                    PresetPIDs(k).Kd = value(k * 5 + 2)
                    PresetPIDs(k).Kpole1 = value(k * 5 + 3)
                    PresetPIDs(k).Kpole2 = value(k * 5 + 4)
                Next
            End Set
        End Property

        ''' <summary>
        ''' Ten ATA presets from a design file, six values each (P D Hth Lth Shape DiodeBrake).
        ''' </summary>
        Public WriteOnly Property PresetATALoadDesign As String()
            Set(value As String())
                For k As Integer = 0 To 9
                    PresetATAs(k).P = value(k * 6)
                    PresetATAs(k).D = value(k * 6 + 1)
                    PresetATAs(k).Hth = value(k * 6 + 2)
                    PresetATAs(k).Lth = value(k * 6 + 3)
                    PresetATAs(k).Shape = value(k * 6 + 4)
                    PresetATAs(k).DiodeBrake = value(k * 6 + 5)
                Next
            End Set
        End Property

        ''' <summary>
        ''' Telemetry by index LOOPSTATUS_VIN (0), IIN, VOUT, IOUT, TEMP, VCC (5), as the status polls
        ''' decode it; Vin, Vout, Iout and OnState follow the VIN, VOUT and IOUT values.
        ''' </summary>
        Default Public Property LoopStatus(ByVal index As Integer) As Single
            Get
                Return _loopStatus(index)
            End Get
            Set(value As Single)
                _loopStatus(index) = value
                If index = LOOPSTATUS_VIN Then Vin = value : OnState.Vin = value
                If index = LOOPSTATUS_VOUT Then Vout = value : OnState.Vout = value
                If index = LOOPSTATUS_IOUT Then Iout = value : OnState.Iout = value
            End Set
        End Property

        ''' <summary>
        ''' The last PMBus read of each command: command index in the family's command list, byte
        ''' index in that command's buffer.
        ''' </summary>
        Public Property PMBusReadBuffer(ByVal commandIndex As Integer, ByVal byteIndex As Integer) As Byte
            Get
                Return _pmbusReadBuffer.BufferData(commandIndex, byteIndex)
            End Get
            Set(value As Byte)
                _pmbusReadBuffer.BufferData(commandIndex, byteIndex) = value
            End Set
        End Property

        Public Sub New(ByVal family As String, ByVal loopIndex As Integer)
            LoopText = "Loop " & (loopIndex + 1)
            _pmbusReadBuffer = New PMBusReadBufferClass(family)
        End Sub
    End Class
End Class
