' Stands for: the USB-to-I2C adapter (its firmware, which answers the frames UsbCommandModule sends), the
' chips on its I2C bus and, on an SVID002, the voltage regulators on its SVID, SVI2 and AVS buses. Which chips and
' regulators there are comes from a plain settings file whose path is in the environment variable
' BELBETIA_ADAPTER (sample: stubs/adapter.ini), which also gives the chips' values (registers and their loops'
' PMBus commands, e.g. what they measure). Every reply is computed from the frame and that state.
Option Strict Off
Imports System.IO

Public Class EmulatedChip
    Public Name As String = ""
    Public I2cAddress As Integer = -1
    Public PMBusAddresses As New List(Of Integer)
    Public ProductId As Byte
    Public Silicon As Byte
    ''' <summary>3072 bytes reached in pages of 256 through register 0xFF; False: 256 flat registers.</summary>
    Public Paged As Boolean = True
    Public Memory(3071) As Byte
    ''' <summary>256-register chips: their PMBus command values that no register holds, by Slot.</summary>
    Public Commands(3071) As Byte
    Public Page As Integer
    Public Pointer As Integer
    Public PMBusPage As Integer
    Public LastWrite As Byte() = {}
    ''' <summary>The MTP/OTP command register; a command written there completes at once.</summary>
    Public CommandRegister As Integer = -1
    Public Masks As New Dictionary(Of Integer, Byte)
    ''' <summary>The family the program gives the chip's product ID.</summary>
    Public Family As String = ""
    ''' <summary>16-bit registers (field offsets count from bit 15, the word low byte first); False: 8-bit.</summary>
    Public WordRegisters As Boolean = True
    ''' <summary>The fields of the family's register list that hold the chip's own 7-bit I2C and PMBus
    ''' addresses and its loops' chip enables (Name Nothing: the family has none).</summary>
    Public I2cField, PMBusField, EnablesField As stRegisterList
    ''' <summary>The fields of the family's register list that the device status reply carries: loop 0's
    ''' MFR_READ_VAUX and phase_active (Name Nothing: the family has none).</summary>
    Public VauxField, PhaseActiveField As stRegisterList
    ''' <summary>The MTP/OTP image pointers of the family's register list: CNFG (Manhattan: MFR), trim, user
    ''' (NVM families: its low 16 images; the high ones in UserHighPointer).</summary>
    Public CnfgPointer, TrimPointer, UserPointer, UserHighPointer As stRegisterList
    ''' <summary>The programmed MTP/OTP images, by section * 64 + image (sections 0 user, 1 CNFG/MFR,
    ''' 2 trim): the register memory as it was programmed.</summary>
    Public Images As New Dictionary(Of Integer, Byte())
    ''' <summary>256-register chips: the commands kept at a register they share with other fields, by code,
    ''' and the field of their name they own there (MFR_FCCM: fccm beside pmbus_address); a write changes
    ''' that field only, a read returns it.</summary>
    Public CommandFields As New Dictionary(Of Integer, stRegisterList)

    ''' <summary>The byte of register memory that holds field f (of at most 8 bits).</summary>
    Public Function FieldIndex(f As stRegisterList) As Integer
        Return f.Address + If(WordRegisters AndAlso f.Offset < 8, 1, 0)
    End Function

    Private Function RegisterValue(address As Integer) As Integer
        Return If(WordRegisters, Memory(address) + Memory(address + 1) * 256, CInt(Memory(address)))
    End Function

    Public Function Field(f As stRegisterList) As Integer
        Return (RegisterValue(f.Address) >> (If(WordRegisters, 16, 8) - f.Offset - f.Length)) And ((1 << f.Length) - 1)
    End Function

    Public Sub SetField(f As stRegisterList, value As Integer)
        Dim shift = If(WordRegisters, 16, 8) - f.Offset - f.Length
        Dim mask = ((1 << f.Length) - 1) << shift
        Dim word = (RegisterValue(f.Address) And Not mask) Or ((value << shift) And mask)
        Memory(f.Address) = CByte(word And &HFF)
        If WordRegisters Then Memory(f.Address + 1) = CByte(word >> 8)
    End Sub

    Public Function RegisterIndex(register As Integer) As Integer
        If Paged Then Return (Page * 256 + register) Mod Memory.Length
        Return register And &HFF
    End Function

    ''' <summary>Where command c of loop n lives: (n + 1) * 0x400 + 0x200 + 2c.</summary>
    Public Function Slot(loopIndex As Integer, command As Integer) As Integer
        Return (loopIndex + 1) * &H400 + &H200 + 2 * command
    End Function

    Public Function Peek(index As Integer) As Byte
        If Not Paged AndAlso index > &HFF Then Return Commands(index Mod Commands.Length)
        Return Memory(index Mod Memory.Length)
    End Function

    Public Sub Poke(index As Integer, value As Byte)
        If Not Paged AndAlso index > &HFF Then Commands(index Mod Commands.Length) = value Else Memory(index Mod Memory.Length) = value
    End Sub

    ''' <summary>True when the chip keeps command at a register: on 256-register chips, the commands the
    ''' program's ManhattanAddressDict maps.</summary>
    Public Function Mapped(command As Integer) As Boolean
        If Paged Then Return False
        If ManhattanAddressDict Is Nothing Then InitManhattanAddressDict()
        Return ManhattanAddressDict.ContainsKey(CByte(command))
    End Function

    ''' <summary>Where byte i of the size-byte value of command c of loop n lives: its slot, or the register a
    ''' 256-register chip keeps it at, high byte first.</summary>
    Public Function CommandIndex(loopIndex As Integer, command As Integer, i As Integer, size As Integer) As Integer
        If Mapped(command) Then Return ManhattanAddressDict(CByte(command)) + size - 1 - i
        Return Slot(loopIndex, command) + i
    End Function

    ''' <summary>A command written to the command register is done: 8-bit-register chips (OTP_COMMAND: 010 and
    ''' the image: program, 3E: load) clear its top 3 bits; the others (NVM_COMMAND: code 12, 22, 42 program
    ''' CNFG, trim, user, 41 loads a user image; image index in bits 5:0 of its high byte) set bit 7 (done)
    ''' and clear bit 6 (failed) of the high byte, where the programmers read them. A program command
    ''' stores the image and marks it in its pointer, a load puts the image back.</summary>
    Public Sub Written(index As Integer)
        ' an address written to the chip's address field is where it answers from then on (0, the
        ' general-call address, moves it nowhere); the field holds the first PMBus address, the
        ' second stays where it is
        If I2cField.Name IsNot Nothing AndAlso index = FieldIndex(I2cField) AndAlso Field(I2cField) <> 0 Then I2cAddress = Field(I2cField)
        If PMBusField.Name IsNot Nothing AndAlso index = FieldIndex(PMBusField) AndAlso Field(PMBusField) <> 0 Then PMBusAddresses = {Field(PMBusField)}.Concat(PMBusAddresses.Skip(1)).ToList()
        If index <> CommandRegister Then Exit Sub
        Dim command = Memory(index)
        If WordRegisters Then
            Dim image = Memory(index + 1) And &H3F
            Select Case command
                Case &H12 : Program(1, image, CnfgPointer, Field(CnfgPointer) Or (1 << image))
                Case &H22 : Program(2, image, TrimPointer, Field(TrimPointer) Or (1 << image))
                Case &H42
                    If image < 16 Then Program(0, image, UserPointer, Field(UserPointer) Or (1 << image))
                    If image >= 16 Then Program(0, image, UserHighPointer, Field(UserHighPointer) Or (1 << (image - 16)))
                Case &H41 : Load(image)
            End Select
            Memory(index + 1) = CByte((Memory(index + 1) Or &H80) And &HBF)
        Else
            If command >> 4 = &H4 Then Program(0, command And &HF, UserPointer, command And &HF)
            If command >> 3 = &HB Then Program(1, command And 7, CnfgPointer, command And 7)
            If command >> 3 = &HA Then Program(2, command And 7, TrimPointer, command And 7)
            If command = &H3E Then Load(&H3F)
            Memory(index) = CByte(Memory(index) And &H1F)
        End If
    End Sub

    Private Sub Program(section As Integer, image As Integer, pointer As stRegisterList, value As Integer)
        If pointer.Name Is Nothing Then Exit Sub
        SetField(pointer, value)
        Images(section * 64 + image) = CType(Memory.Clone(), Byte())
    End Sub

    ''' <summary>Puts user image back into the registers (0x3F: the last one programmed), all but the command
    ''' register and the pointers, which keep telling the images programmed.</summary>
    Private Sub Load(image As Integer)
        If image = &H3F Then image = Images.Keys.Where(Function(k) k < 64).DefaultIfEmpty(-1).Max()
        Dim stored As Byte() = Nothing
        If Not Images.TryGetValue(image, stored) Then Exit Sub
        Dim pointers = {CnfgPointer, TrimPointer, UserPointer, UserHighPointer}.Where(Function(p) p.Name IsNot Nothing).ToList()
        Dim values = pointers.Select(Function(p) Field(p)).ToList()
        For i = 0 To Memory.Length - 1
            If i <> CommandRegister AndAlso i <> CommandRegister + 1 Then Memory(i) = stored(i)
        Next
        For k = 0 To pointers.Count - 1
            SetField(pointers(k), values(k))
        Next
    End Sub
End Class

''' <summary>A voltage regulator on the SVID002 dongle's SVID, AVS or SVI2 bus: its address (AVS: its rail select)
''' and its registers (SVID: by register index, bytes; AVS: by data type, 16-bit values; SVI2: 0 and 1 the VID
''' of VDD and VDDNB, 2 and 3 their currents in % of full scale).</summary>
Public Class EmulatedRegulator
    Public Address As Integer
    Public Registers(255) As Integer
    ''' <summary>SVID: the register SetRegADR points SetRegDAT at.</summary>
    Public Pointer As Integer
    ''' <summary>SVID: the device's own register map, reached through the port registers 0Ch-0Fh: on an
    ''' 8-bit port 0Fh holds the map address, 0Dh reads and 0Eh writes it; on a 16-bit port 0Fh and 0Eh hold
    ''' the address (high, low byte), 0Ch reads and 0Dh writes it.</summary>
    Public Map(65535) As Byte
    Public Port As Integer = 16

    Private ReadOnly Property MapAddress As Integer
        Get
            Return If(Port = 8, Registers(&HF) And &HFF, ((Registers(&HF) And &HFF) << 8) Or (Registers(&HE) And &HFF))
        End Get
    End Property

    ''' <summary>GetReg: the register, or at the read port the map register it addresses.</summary>
    Public Function GetReg(register As Integer) As Integer
        If register = If(Port = 8, &HD, &HC) Then Return Map(MapAddress)
        Return Registers(register) And &HFF
    End Function

    ''' <summary>SetRegDAT: stores the register; at the write port the data goes to the map register.</summary>
    Public Sub SetReg(register As Integer, value As Integer)
        Registers(register) = value
        If register = If(Port = 8, &HE, &HD) Then Map(MapAddress) = CByte(value And &HFF)
    End Sub
End Class

Public Class EmulatedAdapter

    Public Const EnvironmentVariable As String = "BELBETIA_ADAPTER"

    Public Serial As String = "usb4bl1"
    Public PartCode As Byte = 3
    Public RevisionCode As Byte = 0
    Public MajorVersion As Integer = 59
    Public MinorVersion As Integer = 0
    Public BusMillivolts As Integer = 3300
    Public EnableHigh As Boolean = True
    Public SpeedKHz As Integer = 100
    Public Chips As New List(Of EmulatedChip)
    Public FpgaRegisters(255) As Byte
    Public FpgaFrames(255 * 9 + 8) As Byte
    Public AvsFrames(255 * 8 + 7) As Byte
    Public SvidDevices As New List(Of EmulatedRegulator)
    Public AvsRails As New List(Of EmulatedRegulator)
    Public Svi2 As EmulatedRegulator
    ''' <summary>The regulators' replies to the last frames sent: SVID 2 bytes a frame, AVS 4.</summary>
    Public SvidReplies(511) As Byte
    Public AvsReplies(1023) As Byte
    Private svidRead As Integer
    Private avsLoaded As Boolean
    ''' <summary>Bootloader mode (after the switch frame; the serial then ends in ~): the frames are
    ''' bootloader commands on its flash, 126 pages of 512 bytes, the application in pages 10 to 124 and its
    ''' signature (3DC2h, low byte first) in the last word of page 124.</summary>
    Public Bootloader As Boolean
    Public BootloaderVersion As Integer = &H100
    Public LibraryVersion As Integer = &H304
    Public Flash(512 * 126 - 1) As Byte
    Private Const SignatureIndex As Integer = 124 * 512 + 510
    Private flashPage As Integer
    Private flashKeys As Boolean

    ''' <summary>The adapter as it comes: its flash erased but for the application's signature.</summary>
    Public Sub New()
        For i = 0 To Flash.Length - 1
            Flash(i) = &HFF
        Next
        Flash(SignatureIndex) = &HC2
        Flash(SignatureIndex + 1) = &H3D
    End Sub

    Private ReadOnly replies As New Queue(Of Byte)
    Private Shared loadedPath As String
    Private Shared loaded As EmulatedAdapter

    ''' <summary>The adapter described by the file in BELBETIA_ADAPTER, or Nothing when there is none.</summary>
    Public Shared ReadOnly Property Current As EmulatedAdapter
        Get
            Dim path = Environment.GetEnvironmentVariable(EnvironmentVariable)
            If String.IsNullOrEmpty(path) OrElse Not File.Exists(path) Then
                loadedPath = Nothing
                loaded = Nothing
            ElseIf path <> loadedPath Then
                loaded = Load(path)
                loadedPath = path
            End If
            Return loaded
        End Get
    End Property

    ''' <summary>Reads "key = value" lines; [adapter] sets the adapter, each [chip] starts a chip (its values as
    ''' "0xNNN = value" register and "pageN 0xCC = value" PMBus command lines), each [svid]
    ''' an SVID regulator (address = 0..15, port = 8 or 16, its map registers as "map 0xNNNN = value") and
    ''' each [avs] an AVS rail (rail = its select), their registers as "0xNN = value" lines; [svi2] the SVI2
    ''' regulator (vdd_current, vddnb_current in %).</summary>
    Public Shared Function Load(path As String) As EmulatedAdapter
        Dim adapter As New EmulatedAdapter
        Dim chip As EmulatedChip = Nothing
        Dim regulator As EmulatedRegulator = Nothing
        Dim values As New List(Of Tuple(Of EmulatedChip, String, Integer))
        Dim section = ""
        For Each raw In File.ReadAllLines(path)
            Dim line = raw.Split("#"c, ";"c)(0).Trim()
            If line = "" Then Continue For
            If line.StartsWith("[") Then
                section = line.Trim("["c, "]"c).Trim().ToLowerInvariant()
                chip = Nothing
                regulator = Nothing
                If section = "chip" Then
                    chip = New EmulatedChip
                    adapter.Chips.Add(chip)
                ElseIf section = "svid" OrElse section = "avs" OrElse section = "svi2" Then
                    regulator = New EmulatedRegulator
                    If section = "svid" Then adapter.SvidDevices.Add(regulator) Else If section = "avs" Then adapter.AvsRails.Add(regulator) Else adapter.Svi2 = regulator
                End If
                Continue For
            End If
            Dim eq = line.IndexOf("="c)
            If eq < 0 Then Continue For
            Dim key = line.Substring(0, eq).Trim().ToLowerInvariant()
            Dim value = line.Substring(eq + 1).Trim()
            If section = "adapter" Then
                Select Case key
                    Case "serial" : adapter.Serial = value
                    Case "part" : adapter.PartCode = CByte(Number(value))
                    Case "revision" : adapter.RevisionCode = CByte(Number(value))
                    Case "version"
                        Dim parts = value.Split("."c)
                        adapter.MajorVersion = Number(parts(0))
                        If parts.Length > 1 Then adapter.MinorVersion = Number(parts(1))
                    Case "bus_millivolts" : adapter.BusMillivolts = Number(value)
                    Case "enable" : adapter.EnableHigh = Number(value) <> 0
                End Select
            ElseIf regulator IsNot Nothing Then
                If key = "address" OrElse key = "rail" Then regulator.Address = Number(value)
                If key = "port" Then regulator.Port = Number(value)
                If key = "vdd_current" Then regulator.Registers(2) = Number(value)
                If key = "vddnb_current" Then regulator.Registers(3) = Number(value)
                If key.StartsWith("0x") Then regulator.Registers(Number(key)) = Number(value)
                If key.StartsWith("map ") Then regulator.Map(Number(key.Substring(4))) = CByte(Number(value))
            ElseIf chip IsNot Nothing Then
                If key.StartsWith("0x") OrElse key.StartsWith("page") Then values.Add(Tuple.Create(chip, key, Number(value)))
                Select Case key
                    Case "name" : chip.Name = value
                    Case "i2c" : chip.I2cAddress = Number(value)
                    Case "pmbus"
                        For Each item In value.Split(","c)
                            If item.Trim() <> "" Then chip.PMBusAddresses.Add(Number(item))
                        Next
                    Case "product_id" : chip.ProductId = CByte(Number(value))
                    Case "silicon" : chip.Silicon = CByte(Number(value))
                    Case "command_register" : chip.CommandRegister = Number(value)
                    Case "registers"
                        chip.Paged = Number(value) > 256
                        If Not chip.Paged Then ReDim chip.Memory(255)
                End Select
            End If
        Next
        adapter.Chips.ForEach(Sub(c) Seed(c, values.Where(Function(v) v.Item1 Is c)))
        Return adapter
    End Function

    ''' <summary>Takes the chip's family from its product ID as the program does, and writes the values and
    ''' then the addresses of the settings file into its memory: a register "0xNNN" (a word, low byte first,
    ''' on 16-bit-register chips), the word of PMBus command CC of loop N "pageN 0xCC" (where the chip
    ''' keeps it), the addresses into the family's address fields.</summary>
    Private Shared Sub Seed(chip As EmulatedChip, values As IEnumerable(Of Tuple(Of EmulatedChip, String, Integer)))
        Dim part = IDtoPN(chip.ProductId, chip.Silicon)
        ' the silicon version refines the part as the program's scan does
        If part = "IR35221" AndAlso chip.Silicon = 1 Then part = "IR35221R1"
        If part = "IR35219" AndAlso chip.Silicon = 0 Then part = "IR35219R0"
        If part = "XDPE132G5A" AndAlso chip.Silicon >= 1 Then part = "XDPE132G5B"
        chip.Family = New DeviceClass(part).Family
        chip.WordRegisters = chip.Family <> "Manhattan"
        ' the list is a field of its module, or (Evsanor, Saddleback) a class of shared fields in it
        Dim listModule = GetType(EmulatedAdapter).Assembly.GetType("BelbeTia." & chip.Family & "RegisterList")
        Dim list As Object = listModule?.GetField(chip.Family)?.GetValue(Nothing)
        If list Is Nothing Then list = listModule?.GetNestedType(chip.Family)
        chip.I2cField = ListField(list, "I2C_DEVICE_ADDR", "I2C_DEVICE_ADDRESS", "I2C_ADDRESS")
        chip.PMBusField = ListField(list, "PMB_DEVICE_ADDR", "PMBUS_ADDRESS")
        chip.EnablesField = ListField(list, "CHIP_ENABLES_EFF")
        chip.VauxField = ListField(list, "L0_CMD_MFR_READ_VAUX")
        chip.PhaseActiveField = ListField(list, "L0_PHASE_ACTIVE")
        chip.CnfgPointer = ListField(list, "NVM_PTR_CNFG", "OTP_MFR_PTR")
        chip.TrimPointer = ListField(list, "NVM_PTR_TRIM", "OTP_TRIM_PTR")
        chip.UserPointer = ListField(list, "NVM_PTR_USER_LSB", "OTP_USR_PTR")
        chip.UserHighPointer = ListField(list, "NVM_PTR_USER_MSB")
        ' a command kept at a register it shares with other fields owns the field of its name (MFR_FCCM: fccm)
        For Each c In PMBusCommandList.ManhattanPMBusCommand
            Dim own = ListField(list, c.Command.Replace("MFR_", ""))
            If chip.Mapped(c.Code) AndAlso own.Name IsNot Nothing AndAlso own.Length < 8 AndAlso ManhattanAddressDict(c.Code) = own.Address Then chip.CommandFields(c.Code) = own
        Next
        For Each v In values
            Dim words = v.Item2.Split({" "c}, StringSplitOptions.RemoveEmptyEntries)
            For i = 0 To If(chip.WordRegisters OrElse words.Length > 1, 1, 0)
                Dim index = If(words.Length > 1, chip.CommandIndex(Number(words(0).Substring(4)) And 1, Number(words(1)), i, 2), Number(words(0)) + i)
                chip.Poke(index, CByte((v.Item3 >> (8 * i)) And &HFF))
            Next
        Next
        If chip.I2cField.Name IsNot Nothing AndAlso chip.I2cAddress >= 0 Then chip.SetField(chip.I2cField, chip.I2cAddress)
        If chip.PMBusField.Name IsNot Nothing AndAlso chip.PMBusAddresses.Count > 0 Then chip.SetField(chip.PMBusField, chip.PMBusAddresses(0))
    End Sub

    ''' <summary>The first of the named fields that the register list has.</summary>
    Private Shared Function ListField(list As Object, ParamArray names As String()) As stRegisterList
        Dim type As Type = If(TryCast(list, Type), list?.GetType())
        For Each name In names
            Dim member = type?.GetField(name)
            If member IsNot Nothing Then Return CType(member.GetValue(If(TypeOf list Is Type, Nothing, list)), stRegisterList)
        Next
        Return Nothing
    End Function

    Private Shared Function Number(text As String) As Integer
        text = text.Trim()
        If text.StartsWith("0x", StringComparison.OrdinalIgnoreCase) Then Return Convert.ToInt32(text.Substring(2), 16)
        If text.Length = 3 AndAlso text.StartsWith("'") AndAlso text.EndsWith("'") Then Return AscW(text(1))
        Return CInt(text)
    End Function

    Public Sub Flush()
        replies.Clear()
    End Sub

    Public Function Send(count As Integer) As Byte()
        Dim n = Math.Min(count, replies.Count)
        Dim result(n - 1) As Byte
        For i = 0 To n - 1
            result(i) = replies.Dequeue()
        Next
        Return result
    End Function

    Private Sub Reply(bytes As IEnumerable(Of Byte))
        For Each b In bytes
            replies.Enqueue(b)
        Next
    End Sub

#Region "Bus"
    Public Function ChipAt(address7 As Integer) As EmulatedChip
        For Each c In Chips
            If c.I2cAddress = address7 OrElse c.PMBusAddresses.Contains(address7) Then Return c
        Next
        Return Nothing
    End Function

    Private Shared Function IsPMBus(chip As EmulatedChip, address7 As Integer) As Boolean
        Return chip.I2cAddress <> address7
    End Function

    ''' <summary>One write transaction. Returns 0, or the 1-based position of the byte that was NACKed.</summary>
    Public Function BusWrite(address7 As Integer, data As Byte(), Optional readFollows As Boolean = False) As Integer
        Dim chip = ChipAt(address7)
        If chip Is Nothing Then Return 1
        If data.Length = 0 Then Return 0
        If IsPMBus(chip, address7) AndAlso readFollows Then chip.LastWrite = data : Return 0
        If IsPMBus(chip, address7) Then Return PMBusWrite(chip, data)
        Dim register = data(0)
        Dim written As New List(Of Integer)
        For i = 1 To data.Length - 1
            If chip.Paged AndAlso register = &HFF Then
                chip.Page = data(i) Mod (chip.Memory.Length \ 256)
            ElseIf Not IsTelemetrySlot(chip, chip.RegisterIndex(register)) Then
                chip.Memory(chip.RegisterIndex(register)) = data(i)
                written.Add(chip.RegisterIndex(register))
            End If
            register = CByte((register + 1) And &HFF)
        Next
        written.ForEach(AddressOf chip.Written)
        chip.Pointer = If(data.Length = 1, data(0), register)
        Return 0
    End Function

    ''' <summary>A read (after the write of the same transaction, if any); Nothing on a NACK.</summary>
    Public Function BusRead(address7 As Integer, written As Byte(), count As Integer) As Byte()
        Dim chip = ChipAt(address7)
        If chip Is Nothing Then Return Nothing
        If IsPMBus(chip, address7) Then Return PMBusRead(chip, If(written.Length > 0, written, chip.LastWrite), count)
        Dim result(count - 1) As Byte
        Dim register = chip.Pointer
        For i = 0 To count - 1
            If chip.Paged AndAlso register = &HFF Then
                result(i) = CByte(chip.Page)
            Else
                result(i) = chip.Memory(chip.RegisterIndex(register))
            End If
            register = (register + 1) And &HFF
        Next
        chip.Pointer = register
        Return result
    End Function

    ''' <summary>PMBus commands, on the loop PAGE selects: PAGE, PAGE_PLUS_WRITE, WRITE_PROTECT, CLEAR_FAULTS,
    ''' SMBALERT_MASK, the indirect register access (D0, and D1 on 256-register chips), the rest stored as sent.</summary>
    Private Function PMBusWrite(chip As EmulatedChip, data As Byte()) As Integer
        chip.LastWrite = data
        Dim command = data(0)
        If IsWriteProtected(chip, chip.PMBusPage, command) AndAlso data.Length > 1 Then Return 3
        Select Case command
            Case cmdPAGE
                If data.Length > 1 Then chip.PMBusPage = data(1)
            Case cmdCLEAR_FAULTS
                ' the status commands; a 256-register chip's mapped ones sit in its mask registers, which stay
                ForEachLoop(chip, chip.PMBusPage, Sub(l)
                                                      For code = cmdSTATUS_BYTE To cmdSTATUS_MFR_SPECIFIC
                                                          If chip.Mapped(code) Then Continue For
                                                          chip.Poke(chip.Slot(l, code), 0)
                                                          chip.Poke(chip.Slot(l, code) + 1, 0)
                                                      Next
                                                  End Sub)
            Case cmdPAGE_PLUS_WRITE
                ' block: count, page, command, data
                If data.Length >= 4 Then
                    Dim inner(data.Length - 4) As Byte
                    Array.Copy(data, 3, inner, 0, inner.Length)
                    Dim page = chip.PMBusPage
                    chip.PMBusPage = data(2)
                    Dim nack = PMBusWrite(chip, inner)
                    chip.PMBusPage = page
                    chip.LastWrite = data
                    If nack <> 0 Then Return nack + 2
                End If
            Case cmdSMBALERT_MASK
                If data.Length >= 3 Then ForEachLoop(chip, chip.PMBusPage, Sub(l) chip.Masks(l * 256 + data(1)) = data(2))
            Case cmdMFR_REG_ACCESS
                If chip.Paged AndAlso data.Length >= 6 AndAlso data(1) = 4 AndAlso Not IsTelemetrySlot(chip, data(2) + data(3) * 256) Then
                    Dim index = data(2) + data(3) * 256
                    chip.Poke(index, data(4))
                    chip.Poke(index + 1, data(5))
                    chip.Written(index)
                End If
            Case &HD1
                If Not chip.Paged AndAlso data.Length >= 3 Then
                    chip.Memory(data(1)) = data(2)
                    chip.Written(data(1))
                End If
            Case Else
                If data.Length > 1 Then ForEachLoop(chip, chip.PMBusPage, Sub(l) Store(chip, l, data))
        End Select
        Return 0
    End Function

    Private Shared Sub ForEachLoop(chip As EmulatedChip, page As Integer, action As Action(Of Integer))
        If page = &HFF Then
            action(0)
            action(1)
        Else
            action(page And 1)
        End If
    End Sub

    Private Shared Function IsWriteProtected(chip As EmulatedChip, page As Integer, command As Byte) As Boolean
        Dim wp = chip.Peek(chip.Slot(page And 1, cmdWRITE_PROTECT))
        Select Case wp
            Case &H80 : Return command <> cmdWRITE_PROTECT
            Case &H40 : Return Not {cmdWRITE_PROTECT, cmdOPERATION, cmdPAGE}.Contains(command)
            Case &H20 : Return Not {cmdWRITE_PROTECT, cmdOPERATION, cmdPAGE, cmdON_OFF_CONFIG, cmdVOUT_COMMAND}.Contains(command)
        End Select
        Return False
    End Function

    ''' <summary>Stores the bytes after the command (a mapped block's after its count) where the chip keeps
    ''' the command; OPERATION and the VOUT settings set READ_VOUT. The read-only telemetry (READ_VIN 0x88
    ''' to READ_PIN 0x97) keeps its values.</summary>
    Private Shared Sub Store(chip As EmulatedChip, loopIndex As Integer, data As Byte())
        If IsTelemetry(data(0)) Then Exit Sub
        Dim first = If(IsMappedBlock(chip, data(0)), 2, 1)
        For i = first To data.Length - 1
            Dim index = chip.CommandIndex(loopIndex, data(0), i - first, data.Length - first)
            Dim own As stRegisterList
            If chip.CommandFields.TryGetValue(data(0), own) Then chip.SetField(own, data(i)) Else chip.Poke(index, data(i))
            If chip.Mapped(data(0)) Then chip.Written(index)
        Next
        Select Case data(0)
            Case cmdOPERATION, cmdVOUT_COMMAND, cmdVOUT_MARGIN_HIGH, cmdVOUT_MARGIN_LOW
                Dim operation = chip.Peek(chip.CommandIndex(loopIndex, cmdOPERATION, 0, 1))
                Dim source = cmdVOUT_COMMAND
                If (operation And &H30) = &H10 Then source = cmdVOUT_MARGIN_LOW
                If (operation And &H30) = &H20 Then source = cmdVOUT_MARGIN_HIGH
                For i = 0 To 1
                    chip.Poke(chip.CommandIndex(loopIndex, cmdREAD_VOUT, i, 2), If((operation And &H80) = 0, CByte(0), chip.Peek(chip.CommandIndex(loopIndex, source, i, 2))))
                Next
        End Select
    End Sub

    Private Shared Function IsTelemetry(command As Integer) As Boolean
        Return command >= cmdREAD_VIN AndAlso command <= cmdREAD_PIN
    End Function

    ''' <summary>A byte of a read-only telemetry command in a paged chip's register memory.</summary>
    Private Shared Function IsTelemetrySlot(chip As EmulatedChip, index As Integer) As Boolean
        Return chip.Paged AndAlso (index >= chip.Slot(0, &H88) AndAlso index < chip.Slot(0, &H98) OrElse index >= chip.Slot(1, &H88) AndAlso index < chip.Slot(1, &H98))
    End Function

    ''' <summary>A block command (the program's Manhattan command table) that a 256-register chip keeps at a register.</summary>
    Private Shared Function IsMappedBlock(chip As EmulatedChip, command As Byte) As Boolean
        Return chip.Mapped(command) AndAlso PMBusCommandList.ManhattanPMBusCommand.Any(Function(c) c.Code = command AndAlso c.Type = "B")
    End Function

    Private Function PMBusRead(chip As EmulatedChip, written As Byte(), count As Integer) As Byte()
        Dim result(count - 1) As Byte
        If written.Length = 0 OrElse count = 0 Then Return result
        Dim command = written(0)
        Dim loopIndex = chip.PMBusPage And 1
        Select Case command
            Case cmdPAGE
                result(0) = CByte(chip.PMBusPage)
            Case cmdPAGE_PLUS_READ
                ' process call: count, page, command; answer: count, data
                If written.Length >= 4 AndAlso count > 0 Then
                    Dim page = chip.PMBusPage
                    chip.PMBusPage = written(2)
                    Dim data = PMBusRead(chip, New Byte() {written(3)}, count - 1)
                    chip.PMBusPage = page
                    result(0) = CByte(count - 1)
                    Array.Copy(data, 0, result, 1, count - 1)
                End If
            Case cmdSMBALERT_MASK
                Dim status = written(written.Length - 1)
                Dim mask As Byte = 0
                chip.Masks.TryGetValue(loopIndex * 256 + status, mask)
                ' a block: its count, then the mask
                result(0) = 1
                If count > 1 Then result(1) = mask
            Case cmdMFR_REG_ACCESS
                If chip.Paged AndAlso written.Length >= 3 Then
                    Dim index = written(1) + written(2) * 256
                    For i = 0 To count - 1
                        result(i) = chip.Peek(index + i)
                    Next
                ElseIf written.Length >= 2 Then
                    For i = 0 To count - 1
                        result(i) = chip.Memory((written(1) + i) And &HFF)
                    Next
                End If
            Case Else
                Dim first = If(IsMappedBlock(chip, command), 1, 0)
                If first = 1 Then result(0) = CByte(count - 1)
                Dim own As stRegisterList
                For i = first To count - 1
                    If chip.CommandFields.TryGetValue(command, own) Then result(i) = CByte(chip.Field(own)) Else result(i) = chip.Peek(chip.CommandIndex(loopIndex, command, i - first, count - first))
                Next
        End Select
        Return result
    End Function
#End Region

#Region "Frames"
    ''' <summary>Takes one frame [lenLo, lenHi, command, arguments] and queues its reply.</summary>
    Public Sub Receive(frame As Byte())
        If Bootloader Then
            BootloaderCommand(frame)
            Exit Sub
        End If
        If frame.Length = 1 AndAlso frame(0) = 1 Then
            Reply({CByte((MajorVersion \ 256) And &HFF), CByte(MajorVersion And &HFF)})     ' old adapters' version
            Exit Sub
        End If
        If frame.Length < 3 Then Exit Sub
        Dim length = frame(0) + frame(1) * 256
        Dim command = frame(2)
        If frame.Length = 3 AndAlso length <> 1 Then Exit Sub       ' the old adapters' set-flag frame
        ' the FPGA that drives the SVID and AVS buses sits on the SVID002 only
        If PartCode <> 2 AndAlso ((command >= &HF AndAlso command <= &H15) OrElse command = &H1B OrElse command = &H1C) Then Exit Sub
        Select Case command
            Case &H1
                Reply({CByte(MajorVersion And &HFF), CByte(MajorVersion \ 256), PartCode, RevisionCode, CByte(MinorVersion And &HFF), CByte(MinorVersion \ 256)})
            Case &HA
                ' switch to the bootloader, which comes back with its own serial
                Bootloader = True
                Serial &= "~"c
            Case &H21
                Dim word = BusMillivolts \ 8
                Reply({CByte(word And &HFF), CByte(word \ 256), 0, 0})
            Case &H1F
                Reply({CByte(If(EnableHigh, &H80, 0))})
            Case &H0
                SpeedKHz = frame(3)
            Case &H3
                Reply({CByte(BusWrite(frame(3) >> 1, Slice(frame, 5, frame(4))))})
            Case &H4
                ReplyRead(frame(3) >> 1, New Byte() {}, frame(4), 0)
            Case &H5
                Dim written = Slice(frame, 6, frame(5))
                Dim nack = BusWrite(frame(3) >> 1, written, True)
                ReplyRead(frame(3) >> 1, written, frame(4), nack)
            Case &H6
                Dim count = frame(4) + frame(5) * 256
                Dim data = Slice(frame, 6, count + 1)
                Reply({CByte(BusWrite(frame(3) >> 1, data))})
            Case &H2
                Dim nack = BusWrite(frame(4) >> 1, {frame(3)}, True)
                ReplyRead(frame(4) >> 1, {frame(3)}, 256, nack)
            Case &H9
                MultiTransaction(frame)
            Case &HB
                Scan(frame(3) <> 0)
            Case &HC
                PageRead(frame)
            Case &HD
                PageWrite(frame)
            Case &H7
                BoardStatus(frame)
            Case &HE
                DeviceStatus(frame)
            Case &H8
                PMBusDump(frame)
            Case &HF
                Array.Copy(frame, 4, FpgaFrames, frame(13) * 9, 9)
                avsLoaded = False
            Case &H10
                ' 32 frames' replies a read, the next 32 with the next read
                Reply(Slice(SvidReplies, svidRead, 64))
                svidRead = (svidRead + 64) Mod SvidReplies.Length
            Case &H11
                FpgaRegisters(frame(4)) = frame(5)
                ' load = 1 sends the frames; in the SVI2 modes (register 15 bits 1-3) no SVID regulator answers;
                ' 2 captures the SVI2 telemetry
                If frame(4) = 10 AndAlso frame(5) = 1 AndAlso avsLoaded Then RunAvsFrames()
                If frame(4) = 10 AndAlso frame(5) = 1 AndAlso Not avsLoaded AndAlso (FpgaRegisters(15) And &HE) = 0 Then RunSvidFrames()
                If frame(4) = 10 AndAlso frame(5) = 1 AndAlso Not avsLoaded Then RunSvi2Frames()
                If frame(4) = 10 AndAlso frame(5) = 2 Then Svi2Telemetry()
            Case &H12
                Reply({FpgaRegisters(frame(4))})
            Case &H13
                Reply(Slice(FpgaFrames, (frame(4) * 64 + frame(5)) Mod (FpgaFrames.Length - 64), 64))
            Case &H14
                Reply(Slice(FpgaRegisters, frame(3), 8))
            Case &H15
                FpgaRegisters(&H15) = frame(3)
            Case &H1B
                Reply(Slice(AvsReplies, 0, 4 * frame(4)))
            Case &H1C
                Array.Copy(frame, 4, AvsFrames, frame(12) * 8, 8)
                avsLoaded = True
        End Select
    End Sub

    ''' <summary>Sends the frames (register 14 + 1 of them) on the SVID bus: "010", address (4), command (5),
    ''' data (8), even parity, "011". The regulator at the address answers a frame of good parity with ACK
    ''' 10 (SetVID 1-3 sets register 31h, SetPS 4 register 32h, SetRegADR 5 the pointer, SetRegDAT 6 the
    ''' register it points at, GetReg 7 answers that register; at the port registers the device's register
    ''' map), other commands with 11 (reject); a frame no regulator takes is NAKed (01). Reply: ACK (2),
    ''' data (8), the data's parity, the alert pin (low while the regulator's status register 10h is not 0).
    ''' A row with bytes 6 and 7 at 0 (where the SVID tools put 9Ch/9Dh or the DVID and trigger bits) is an
    ''' SVI3 frame: MFG (1), address (4), command (3), register (8), data (8), its CRC-8 in byte 8; the
    ''' regulator answers a read (3) or write (4, which stores the data) with the register and its CRC-8,
    ''' other commands with 0; no answer reads FF FF.</summary>
    Private Sub RunSvidFrames()
        svidRead = 0
        For i = 0 To Math.Min(FpgaRegisters(14), 255)
            Dim word = FrameWord(i)
            If FpgaFrames(i * 9 + 6) = 0 AndAlso FpgaFrames(i * 9 + 7) = 0 Then
                Svi3Reply(i, word)
                Continue For
            End If
            Dim data = (word >> 4) And &HFF
            Dim vr = SvidDevices.FirstOrDefault(Function(d) d.Address = ((word >> 17) And &HF))
            Dim ack = 1, answer = 0, alert = 1
            If vr IsNot Nothing AndAlso word >> 21 = 2 AndAlso Ones((word >> 4) And &H1FFFF) Mod 2 = ((word >> 3) And 1) Then
                ack = 2
                Select Case (word >> 12) And &H1F
                    Case 1, 2, 3 : vr.Registers(&H31) = data
                    Case 4 : vr.Registers(&H32) = data
                    Case 5 : vr.Pointer = data
                    Case 6 : vr.SetReg(vr.Pointer, data)
                    Case 7 : answer = vr.GetReg(data)
                    Case Else : ack = 3
                End Select
            End If
            If vr IsNot Nothing AndAlso vr.Registers(&H10) <> 0 Then alert = 0
            SvidReplies(i * 2) = CByte((ack << 6) Or (answer >> 2))
            SvidReplies(i * 2 + 1) = CByte(((answer And 3) << 6) Or ((Ones(answer) Mod 2) << 5) Or alert)
        Next
    End Sub

    Private Function FrameWord(i As Integer) As Integer
        Return FpgaFrames(i * 9) Or (CInt(FpgaFrames(i * 9 + 1)) << 8) Or (CInt(FpgaFrames(i * 9 + 2)) << 16)
    End Function

    ''' <summary>The SVI2 regulator takes the SVI2 frames (rows with bytes 7 and 8 at 0, as the SVI2 emulator
    ''' sends them): start 11000, VDD, VDDNB, 0, PSI0_L, VID (8), PSI1_L, TFN, load line (3), offset (2). One
    ''' with TFN 0 sets the VID of the rails it selects.</summary>
    Private Sub RunSvi2Frames()
        For i = 0 To If(Svi2 Is Nothing, -1, Math.Min(FpgaRegisters(14), 255))
            Dim word = FrameWord(i)
            If FpgaFrames(i * 9 + 7) <> 0 OrElse FpgaFrames(i * 9 + 8) <> 0 OrElse word >> 19 <> &H18 OrElse (word And &H20) <> 0 Then Continue For
            If (word And &H40000) <> 0 Then Svi2.Registers(0) = (word >> 7) And &HFF
            If (word And &H20000) <> 0 Then Svi2.Registers(1) = (word >> 7) And &HFF
        Next
    End Sub

    ''' <summary>The SVI2 telemetry, read as the next Rx data: VDD in bytes 0-2, VDDNB in 3-5, each its current
    ''' (in 256ths), then its voltage as 9 bits (1 and the VID; inverted, 6.25 mV steps plus 7) and the rail's
    ''' code (VDD 00, VDDNB 01) in bits 3-2 of the third byte. With no SVI2 regulator the line is idle: the
    ''' read gives FF bytes.</summary>
    Private Sub Svi2Telemetry()
        svidRead = 0
        If Svi2 Is Nothing Then
            For i = 0 To 63 : SvidReplies(i) = &HFF : Next
            Exit Sub
        End If
        For r = 0 To 1
            Dim level = 256 + Svi2.Registers(r)
            SvidReplies(r * 3) = CByte(Math.Min(255, Svi2.Registers(2 + r) * 256 \ 100))
            SvidReplies(r * 3 + 1) = CByte((level And &H7F) << 1)
            SvidReplies(r * 3 + 2) = CByte((r << 2) Or (level >> 7))
        Next
    End Sub

    Private Sub Svi3Reply(i As Integer, word As Integer)
        Dim vr = SvidDevices.FirstOrDefault(Function(d) d.Address = ((word >> 19) And &HF))
        Dim value = &HFF, check = &HFF
        If vr IsNot Nothing AndAlso Pec({FpgaFrames(i * 9 + 2), FpgaFrames(i * 9 + 1), FpgaFrames(i * 9)}) = FpgaFrames(i * 9 + 8) Then
            Dim register = (word >> 8) And &HFF
            value = 0
            If ((word >> 16) And 7) = 4 Then vr.Registers(register) = word And &HFF
            If ((word >> 16) And 7) = 3 OrElse ((word >> 16) And 7) = 4 Then value = vr.Registers(register) And &HFF
            check = Pec({CByte(value)})
        End If
        SvidReplies(i * 2) = CByte(value)
        SvidReplies(i * 2 + 1) = CByte(check)
    End Sub

    Private Shared Function Ones(value As Integer) As Integer
        Dim count = 0
        While value <> 0
            count += value And 1
            value >>= 1
        End While
        Return count
    End Function

    ''' <summary>Sends the frames (register 14 + 1 of them) on the AVS bus, bit 31 first: "01", command (2: 00
    ''' write and commit, 01 write and hold, 11 read), group (1), data type (4), select (4), data (16),
    ''' CRC-3. The rail of that select answers: ACK (2: 00 done, 10 bad CRC, 11 no such rail or command),
    ''' "0", status (5: the top bits of its Status, type 14), data (16: the value of the data type, after a
    ''' write the one written), reserved (5), CRC-3.</summary>
    Private Sub RunAvsFrames()
        For i = 0 To Math.Min(FpgaRegisters(14), 255)
            Dim word = BitConverter.ToUInt32(AvsFrames, i * 8)
            Dim command = CInt((word >> 28) And 3), type = CInt((word >> 23) And &HF)
            Dim rail = AvsRails.FirstOrDefault(Function(r) r.Address = CInt((word >> 19) And &HF))
            Dim ack As UInteger = 3, status As UInteger = 0, data As UInteger = 0
            If AvsCrc(word >> 3) <> (word And 7) Then
                ack = 2
            ElseIf rail IsNot Nothing AndAlso command <> 2 Then
                ack = 0
                If command <> 3 Then rail.Registers(type) = CInt((word >> 3) And &HFFFF)
                data = CUInt(rail.Registers(type) And &HFFFF)
                status = CUInt((rail.Registers(14) >> 11) And &H1F)
            End If
            Dim answer = (ack << 30) Or (status << 24) Or (data << 8)
            answer = answer Or AvsCrc(answer >> 3)
            Array.Copy(BitConverter.GetBytes(answer), 0, AvsReplies, i * 4, 4)
        Next
    End Sub

    ''' <summary>AVSBus CRC-3 (x^3 + x + 1, from 000) of the 29 bits of a frame before its CRC.</summary>
    Private Shared Function AvsCrc(bits As UInteger) As UInteger
        Dim crc As UInteger = 0
        For b = 28 To 0 Step -1
            Dim msb = ((crc >> 2) And 1UI) Xor ((bits >> b) And 1UI)
            crc = (crc << 1) And 7UI
            If msb = 1 Then crc = crc Xor 3UI
        Next
        Return crc
    End Function

    ''' <summary>A bootloader command [code, arguments]: 00 device info (9 bytes), 01 set page, 02 erase it,
    ''' 03 write half [part, 256 bytes] of it (two status bytes; after part 1 the page's CRC, high byte
    ''' first), 04 its CRC, 05 reset to normal mode (no reply), 06 flash keys (A5 F1 allow writing), 07 write
    ''' the signature. Status 0 done, 1 failed (a page outside the application), 2 unknown command, 3 the
    ''' signature not erased, 4 no flash keys. Flash takes a write as NOR flash does (bits only clear).</summary>
    Private Sub BootloaderCommand(f As Byte())
        Dim inApplication = flashPage >= 10 AndAlso flashPage <= 124
        Dim status As Byte = If(Not flashKeys, CByte(4), If(inApplication, CByte(0), CByte(1)))
        Select Case f(0)
            Case &H0
                Reply({CByte(BootloaderVersion >> 8), CByte(BootloaderVersion And &HFF), CByte(LibraryVersion >> 8), CByte(LibraryVersion And &HFF),
                       CByte(MajorVersion And &HFF), CByte(MinorVersion And &HFF), Flash(SignatureIndex + 1), Flash(SignatureIndex), PartCode})
            Case &H1
                flashPage = f(1)
                Reply({CByte(If(flashPage >= 10 AndAlso flashPage <= 124, 0, 1))})
            Case &H2
                For i = 0 To If(status = 0, 511, -1)
                    Flash(flashPage * 512 + i) = &HFF
                Next
                Reply({status})
            Case &H3
                If status = 0 Then
                    For i = 0 To 255
                        Flash(flashPage * 512 + f(1) * 256 + i) = Flash(flashPage * 512 + f(1) * 256 + i) And f(2 + i)
                    Next
                End If
                Reply({status, status})
                If status = 0 AndAlso f(1) = 1 Then Reply(PageCrc())
            Case &H4
                Reply(PageCrc())
            Case &H5
                Bootloader = False
                Serial = Serial.TrimEnd("~"c)
            Case &H6
                flashKeys = f(1) = &HA5 AndAlso f(2) = &HF1
                Reply({CByte(0)})
            Case &H7
                If Flash(SignatureIndex) <> &HFF OrElse Flash(SignatureIndex + 1) <> &HFF Then
                    status = 3
                ElseIf flashKeys Then
                    Flash(SignatureIndex) = f(1)
                    Flash(SignatureIndex + 1) = f(2)
                    status = 0
                End If
                Reply({status})
            Case Else
                Reply({CByte(2)})
        End Select
    End Sub

    ''' <summary>The CRC of the current flash page, high byte first (CRC-16, polynomial 8408h reflected, from 0).</summary>
    Private Function PageCrc() As Byte()
        Dim crc = 0
        For i = 0 To 511
            crc = crc Xor Flash(flashPage * 512 + i)
            For b = 1 To 8
                crc = If((crc And 1) <> 0, (crc >> 1) Xor &H8408, crc >> 1)
            Next
        Next
        Return {CByte(crc >> 8), CByte(crc And &HFF)}
    End Function

    Private Shared Function Slice(source As Byte(), start As Integer, count As Integer) As Byte()
        Dim result(Math.Max(count, 0) - 1) As Byte
        For i = 0 To count - 1
            If start + i < source.Length Then result(i) = source(start + i)
        Next
        Return result
    End Function

    ''' <summary>NACK byte and count data bytes (zeros after a NACK).</summary>
    Private Sub ReplyRead(address7 As Integer, written As Byte(), count As Integer, nack As Integer)
        Dim data As Byte() = Nothing
        If nack = 0 Then data = BusRead(address7, written, count)
        If data Is Nothing Then
            If nack = 0 Then nack = 1 + written.Length
            ReDim data(count - 1)
        End If
        Reply({CByte(nack)})
        Reply(data)
    End Sub

    ''' <summary>0x09: [mode, count, records]; a write record is [a8, n, bytes], a read record [a8|1, nW, bytes, nR].
    ''' Mode 0 sends them one by one, mode 1 as a group. Reply: NACK position and every byte read.</summary>
    Private Sub MultiTransaction(f As Byte())
        Dim records = f(4)
        Dim p = 5
        Dim nack = 0
        Dim readBytes As New List(Of Byte)
        For r = 1 To records
            If p + 1 >= f.Length Then Exit For
            Dim start = p
            Dim a8 = f(p)
            Dim n = f(p + 1)
            Dim bytes = Slice(f, p + 2, n)
            Dim result As Integer
            If (a8 And 1) = 0 Then
                result = BusWrite(a8 >> 1, bytes)
                p += 2 + n
            Else
                Dim count = f(p + 2 + n)
                result = If(n > 0, BusWrite(a8 >> 1, bytes, True), 0)
                Dim data As Byte() = Nothing
                If result = 0 Then data = BusRead(a8 >> 1, bytes, count)
                If result = 0 AndAlso data Is Nothing Then result = 1
                If data Is Nothing Then ReDim data(count - 1)
                readBytes.AddRange(data)
                p += 3 + n
            End If
            ' each record is a transaction of its own; the reply gives the first NACK
            If nack = 0 AndAlso result <> 0 Then nack = start - 5 + result
        Next
        Reply({CByte(Math.Min(nack, 255))})
        Reply(readBytes)
    End Sub

    ''' <summary>0x0B: five 128-byte tables by 7-bit address: ACK, product ID, PMBus address 1 and 2, silicon.</summary>
    Private Sub Scan(includeReserved As Boolean)
        Dim table(639) As Byte
        For address = 0 To 127
            If Not includeReserved AndAlso ((address >= &H40 AndAlso address <= &H47) OrElse (address >= &H70 AndAlso address <= &H77)) Then Continue For
            Dim chip = ChipAt(address)
            If chip Is Nothing Then Continue For
            table(address) = 1
            If chip.I2cAddress = address Then
                table(128 + address) = chip.ProductId
                If chip.PMBusAddresses.Count > 0 Then table(256 + address) = CByte(chip.PMBusAddresses(0))
                If chip.PMBusAddresses.Count > 1 Then table(384 + address) = CByte(chip.PMBusAddresses(1))
                table(512 + address) = chip.Silicon
            End If
        Next
        Reply(table)
    End Sub

    ''' <summary>0x0C: [a8, nPages, page...] gives the NACK byte and 256 bytes a page; byte 0xFF reads the page number.</summary>
    Private Sub PageRead(f As Byte())
        Dim chip = ChipAt(f(3) >> 1)
        Dim pages = f(4)
        Reply({CByte(If(chip Is Nothing, 1, 0))})
        For i = 0 To pages - 1
            Dim page = f(5 + i)
            Dim data(255) As Byte
            If chip IsNot Nothing Then
                BusWrite(chip.I2cAddress, New Byte() {&HFF, page})
                BusWrite(chip.I2cAddress, New Byte() {0})
                data = BusRead(chip.I2cAddress, New Byte() {}, 256)
            End If
            Reply(data)
        Next
    End Sub

    ''' <summary>0x0D: [a8, nPages, {page, registers 00..FE}...]; the pages are counted from the bytes sent.</summary>
    Private Sub PageWrite(f As Byte())
        Dim address7 = f(3) >> 1
        Dim nack = 0
        Dim p = 5
        While p < f.Length AndAlso nack = 0
            Dim registers = Slice(f, p + 1, Math.Min(255, f.Length - p - 1))
            nack = BusWrite(address7, New Byte() {&HFF, f(p)})
            If nack = 0 Then nack = BusWrite(address7, New Byte() {0}.Concat(registers).ToArray())
            p += 256
        End While
        If f.Length <= 5 Then nack = BusWrite(address7, New Byte() {})
        Reply({CByte(nack)})
    End Sub

    Private Shared Function HasPMBusByte(subCommand As Byte) As Boolean
        Return subCommand <> &HB AndAlso subCommand <> &H7
    End Function

    Private Function Alive(address8 As Integer) As Byte
        Return CByte(If(ChipAt(address8 >> 1) Is Nothing, 0, 2))
    End Function

    ''' <summary>Telemetry words of one loop from its PMBus commands, low byte first.</summary>
    Private Function LoopBytes(chip As EmulatedChip, loopIndex As Integer, ParamArray layout As Integer()) As List(Of Byte)
        Dim result As New List(Of Byte)
        For Each item In layout
            Dim command = item And &HFF
            Dim size = item >> 8
            For i = 0 To size - 1
                result.Add(If(chip Is Nothing, CByte(0), chip.Peek(chip.CommandIndex(loopIndex, command, i, size))))
            Next
        Next
        Return result
    End Function

    ' size << 8 | command: READ_VIN, READ_IIN, VOUT_MODE, READ_VOUT, READ_IOUT, READ_TEMPERATURE_1,
    ' STATUS_WORD, OPERATION, ON_OFF_CONFIG, STATUS_MFR_SPECIFIC (the fail code)
    Private Shared ReadOnly BoardLoop As Integer() = {&H288, &H289, &H120, &H28B, &H28C, &H28D, &H279, &H101, &H102, &H180}
    Private Shared ReadOnly ManhattanLoop As Integer() = {&H288, &H28B, &H28C, &H28D, &H279, &H101, &H102, &H180}
    Private Shared ReadOnly StatusLoop As Integer() = {&H288, &H289, &H120, &H28B, &H28C, &H28D, &H279, &H101, &H180}

    ''' <summary>0x07: [nDev, {sub, productID, a8, [pmb8]}...]; one record per device in the layout its family parses.
    ''' Lucas (07), which no product ID names, is answered as Brother; the paged families' delay (Vcc) byte
    ''' reads 0, as no register of theirs holds it.</summary>
    Private Sub BoardStatus(f As Byte())
        Dim p = 4
        For d = 1 To f(3)
            Dim subCommand = f(p)
            Dim a8 = f(p + 2)
            Dim pmb8 = If(HasPMBusByte(subCommand), f(p + 3), 0)
            p += If(HasPMBusByte(subCommand), 4, 3)
            Dim chip = ChipAt(a8 >> 1)
            Select Case subCommand
                Case &H0
                    Reply({Alive(a8), Alive(pmb8)})
                    Reply(LoopBytes(chip, 0, ManhattanLoop))
                Case &HB, &H7
                    Reply({Alive(a8)})
                    Reply(BrotherBoardBytes(chip))
                Case Else
                    Reply({Alive(a8), Alive(pmb8), CByte(0), Enables(chip)})
                    Reply(LoopBytes(chip, 0, BoardLoop))
                    Reply(LoopBytes(chip, 1, BoardLoop))
            End Select
        Next
    End Sub

    ''' <summary>The byte of the chip's CHIP_ENABLES_EFF field (its loops' enables in the field's bits).</summary>
    Private Shared Function Enables(chip As EmulatedChip) As Byte
        If chip Is Nothing OrElse chip.EnablesField.Name Is Nothing Then Return 0
        Return chip.Memory(chip.FieldIndex(chip.EnablesField))
    End Function

    ''' <summary>Board status of a Brother chip, in the order the program parses it (Vin, Iin, Vin P, Vdrv,
    ''' Vcc, temperature, the fault word low byte first), from the *_VALUE and FAULTS_STATUS registers.</summary>
    Private Shared Function BrotherBoardBytes(chip As EmulatedChip) As Byte()
        If chip Is Nothing Then Return New Byte(7) {}
        Dim b = BrotherRegisterList.Brother
        Return {CByte(chip.Field(b.VIN_VALUE)), CByte(chip.Field(b.IIN_VALUE)), CByte(chip.Field(b.VINP_VALUE)), CByte(chip.Field(b.VDRV_VALUE)),
                CByte(chip.Field(b.VCC_VALUE)), CByte(chip.Field(b.TEMP_VALUE)), chip.Memory(b.FAULTS_STATUS.Address), chip.Memory(b.FAULTS_STATUS.Address + 1)}
    End Function

    ''' <summary>0x0E: [1, sub, productID, a8, [pmb8]]. Brother: Vin, Iin and Vin P from its *_VALUE registers
    ''' where the program parses them; the other families: the chip-enable byte from CHIP_ENABLES_EFF, and on
    ''' the 0x10/0x14 families Vaux from MFR_READ_VAUX and each loop's phase_active register. The bytes no
    ''' register of the family holds read 0.</summary>
    Private Sub DeviceStatus(f As Byte())
        Dim subCommand = f(4)
        Dim a8 = f(6)
        Dim pmb8 = If(HasPMBusByte(subCommand), f(7), 0)
        Dim chip = ChipAt(a8 >> 1)
        Select Case subCommand
            Case &H0
                Reply({Alive(a8), Alive(pmb8)})
                Reply(LoopBytes(chip, 0, ManhattanLoop).Take(12))
            Case &HB, &H7
                ' flags, Vin, Vaux (2), Iin of loop 0 and 1, the Vout word's high byte, then 20 bytes
                ' (to the 28 the program reads) that no register of the family holds
                Dim b = BrotherRegisterList.Brother
                Reply({Alive(a8)})
                Reply(If(chip Is Nothing, New Byte(6) {}, {CByte(0), CByte(chip.Field(b.VIN_VALUE)), CByte(0), CByte(0), CByte(chip.Field(b.IIN_VALUE)), CByte(0), CByte(chip.Field(b.VINP_VALUE))}))
                Reply(New Byte(19) {})
            Case Else
                ' i2cOK, PMBusOK, then address, alert, enables, two temperatures, Vcc, phase faults
                ' and currents (and Vaux on the 0x10/0x14 families, low byte first), then the two
                ' loops (on the 0x10/0x14 families each followed by its phase_active word, low byte first)
                Dim chipBytes = If(subCommand = &H9, 15, If(subCommand = &HC, 22, 42))
                Dim wide = subCommand = &H10 OrElse subCommand = &H14
                Dim chipStatus(chipBytes - 1) As Byte
                chipStatus(2) = Enables(chip)
                If wide AndAlso chip IsNot Nothing AndAlso chip.VauxField.Name IsNot Nothing Then
                    chipStatus(40) = chip.Memory(chip.VauxField.Address)
                    chipStatus(41) = chip.Memory(chip.VauxField.Address + 1)
                End If
                Reply({Alive(a8), Alive(pmb8)})
                Reply(chipStatus)
                For l = 0 To 1
                    Reply(LoopBytes(chip, l, StatusLoop))
                    Dim index = If(chip Is Nothing OrElse chip.PhaseActiveField.Name Is Nothing, -1, chip.PhaseActiveField.Address + l * &H400)
                    If wide Then Reply(If(index < 0, New Byte(1) {}, {chip.Memory(index), chip.Memory(index + 1)}))
                Next
        End Select
    End Sub

    ''' <summary>0x08: [familyCode, pmb8, loop, 0]: every command of the family's PMBus command table read in
    ''' turn, in the record layout UsbCommandModule.ReadPMBusCommand takes apart.</summary>
    Private Sub PMBusDump(f As Byte())
        Dim family = f(3)
        Dim a8 = f(4)
        Dim chip = ChipAt(a8 >> 1)
        Dim tableName = "", size = 329
        Select Case family
            Case &H0 : tableName = "ManhattanPMBusCommand" : size = 249
            Case &H9 : tableName = "EvsanorPMBusCommandSwitcher"
            Case &HC : tableName = "SaddlebackPMBusCommandSwitcher" : size = 332
            Case &H10 : tableName = "SugarloafR0PMBusCommandSwitcher"
            Case &H14 : tableName = "RangeleyPMBusCommandSwitcher"
        End Select
        Dim newLayout = family >= &H10
        Dim dump As New List(Of Byte)
        Dim table = GetType(EmulatedAdapter).Assembly.GetType("BelbeTia.PMBusCommandList")?.GetField(tableName)?.GetValue(Nothing)
        If chip IsNot Nothing AndAlso table IsNot Nothing Then
            BusWrite(a8 >> 1, New Byte() {0, f(5)})
            For Each entry In CType(table, Array)
                Dim code As Byte = entry.Code
                Dim kind As String = entry.Type
                Dim bytes As Integer = entry.NumberOfBytes
                dump.Add(0)
                If kind = "W" Then Continue For
                If entry.Command = "SMBALERT_MASK" Then
                    Dim statuses As Byte() = If(family = 0, New Byte() {&H7A, &H7B, &H7C, &H7D, &H7E}, New Byte() {&H7A, &H7B, &H7C, &H7D, &H7E, &H80})
                    For Each status In statuses
                        Dim mask = PMBusRead(chip, New Byte() {cmdSMBALERT_MASK, 1, status}, 2)(1)
                        If newLayout Then
                            dump.AddRange({status, mask, Pec(New Byte() {a8, cmdSMBALERT_MASK, status, CByte(a8 Or 1), mask})})
                        Else
                            dump.AddRange({CByte(0), status, mask})
                        End If
                    Next
                    Continue For
                End If
                ' after the lead (NACK) byte: a status byte (the new layout: the command code), then the data;
                ' a block's count and data, then its PEC in the new layout
                Dim data = PMBusRead(chip, {code}, If(kind = "B", bytes + 1, bytes))
                If Not newLayout OrElse kind <> "B" Then dump.Add(If(newLayout, code, CByte(0)))
                dump.AddRange(data)
                Dim framed As New List(Of Byte) From {a8, code, CByte(a8 Or 1)}
                framed.AddRange(data)
                If newLayout AndAlso kind = "B" Then dump.Add(Pec(framed.ToArray()))
            Next
        End If
        While dump.Count < size
            dump.Add(0)
        End While
        Reply(dump.Take(size))
    End Sub

    ''' <summary>SMBus packet error code: CRC-8, polynomial 0x07.</summary>
    Private Shared Function Pec(bytes As Byte()) As Byte
        Dim crc = 0
        For Each b In bytes
            crc = crc Xor b
            For i = 1 To 8
                crc = If((crc And &H80) <> 0, ((crc << 1) Xor &H7) And &HFF, (crc << 1) And &HFF)
            Next
        Next
        Return CByte(crc)
    End Function
#End Region

End Class
