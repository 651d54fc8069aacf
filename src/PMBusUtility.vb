Imports BelbeTia.GlobalVariables

''' <summary>
''' Look-ups in the family command tables of PMBusCommandList. A table's row is also the row of the
''' loop's PMBusReadBuffer, since ReadPMBusCommand and UpdatePMBusBuffer fill row j from entry j.
''' </summary>
Partial Module UtilityModule

    ''' <summary>
    ''' The code-ordered command table of a device's family (the one PMBusReadBuffer follows).
    ''' </summary>
    Friend Function PMBusCommandTable(ByVal deviceIndex As Integer) As stPMBusCommand()
        Select Case Device(deviceIndex).Family
            Case "Evsanor", "EvsanorR1"
                Return EvsanorPMBusCommandSwitcher
            Case "Saddleback", "SaddlebackR1"
                Return SaddlebackPMBusCommandSwitcher
            Case "Manhattan", "ManhattanSVID"
                Return ManhattanPMBusCommand
            Case "SugarloafR0", "SugarloafR1"
                Return SugarloafR0PMBusCommandSwitcher
            Case "Rangeley"
                Return RangeleyPMBusCommandSwitcher
        End Select
        Return New stPMBusCommand() {}
    End Function

    ''' <summary>
    ''' Row of the first entry named commandName in the device's table; -1 if the table has none.
    ''' </summary>
    Public Function CommandName2Index(ByVal deviceIndex As Integer, ByVal loopIndex As Integer, ByVal commandName As String) As Integer
        Dim table() As stPMBusCommand = PMBusCommandTable(deviceIndex)
        For i As Integer = 0 To table.Length - 1
            If table(i).Command = commandName Then Return i
        Next
        Return -1
    End Function

    Public Function Command2Index(ByVal deviceIndex As Integer, ByVal loopIndex As Integer, ByVal commandName As String) As Integer
        Return CommandName2Index(deviceIndex, loopIndex, commandName)
    End Function

    Public Function Command2Code(ByVal deviceIndex As Integer, ByVal loopIndex As Integer, ByVal commandName As String) As Byte
        Return PMBusCommandTable(deviceIndex)(CommandName2Index(deviceIndex, loopIndex, commandName)).Code
    End Function

    ''' <summary>
    ''' The first table entry with this code; an empty entry if the family has none.
    ''' </summary>
    Public Function Command2Structure(ByVal deviceIndex As Integer, ByVal loopIndex As Integer, ByVal commandCode As Byte) As stPMBusCommand
        For Each entry As stPMBusCommand In PMBusCommandTable(deviceIndex)
            If entry.Code = commandCode Then Return entry
        Next
        Return New stPMBusCommand
    End Function

    ''' <summary>
    ''' LINEAR11 word as a 16-character bit string: 5-bit two's complement exponent, then the 11-bit
    ''' two's complement mantissa value / 2^exponent (rounded). 300 with exponent 1 gives
    ''' 0000100010010110 (exponent 1, mantissa 150).
    ''' </summary>
    Public Function Value2LinearDataFormat(ByVal value As Single, ByVal exponent As Integer) As String
        Dim mantissa As Integer = CInt(Math.Round(value / (2 ^ exponent)))
        Dim exponentBits As String = Convert.ToString(exponent And &H1F, 2).PadLeft(5, "0"c)
        Dim mantissaBits As String = Convert.ToString(mantissa And &H7FF, 2).PadLeft(11, "0"c)
        Return exponentBits & mantissaBits
    End Function

    ''' <summary>
    ''' Adds the fields of the PMBus-area register at address to the packed bit string, on its left,
    ''' so the callers can cut bytes from the right in address order. Registers are 16-bit words at
    ''' even addresses (high byte at address + 1); each field of the family's register list at that
    ''' address gives Length bits from Offset, counted from bit 15. A word with no field listed is
    ''' packed whole; an odd address adds nothing (its bits come with the word).
    ''' </summary>
    Public Function PMBusPackData(ByVal buffer() As String, ByVal family As String, ByVal address As Integer, ByVal packed As String) As String
        If address Mod 2 = 1 Then Return packed

        Dim word As String = Convert.ToString(Convert.ToInt32(buffer(address + 1) & buffer(address), 16), 2).PadLeft(16, "0"c)
        Dim fields As New List(Of stRegisterList)
        For Each register As stRegisterList In FamilyRegisters(family)
            If register.Address = address Then fields.Add(register)
        Next
        If fields.Count = 0 Then Return word & packed

        Dim bits As String = ""
        For Each field As stRegisterList In fields.OrderBy(Function(f) f.Offset)
            bits &= word.Substring(field.Offset, field.Length)
        Next
        Return bits & packed
    End Function

    ''' <summary>
    ''' Every stRegisterList of the family's register list module (&lt;family&gt;RegisterList),
    ''' whether its instance field holds them or its class as Shared fields.
    ''' </summary>
    Private Function FamilyRegisters(ByVal family As String) As List(Of stRegisterList)
        Dim registers As New List(Of stRegisterList)
        Dim listModule As Type = GetType(UtilityModule).Assembly.GetType("BelbeTia." & family & "RegisterList")
        If listModule Is Nothing Then Return registers
        Dim holders As New List(Of Object)
        For Each listField As Reflection.FieldInfo In listModule.GetFields()
            holders.Add(listField.GetValue(Nothing))
        Next
        For Each listType As Type In GetType(UtilityModule).Assembly.GetTypes()
            If listType.Name = family OrElse listType.DeclaringType Is listModule Then
                For Each field As Reflection.FieldInfo In listType.GetFields(Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static)
                    If field.FieldType Is GetType(stRegisterList) Then registers.Add(CType(field.GetValue(Nothing), stRegisterList))
                Next
            End If
        Next
        For Each holder As Object In holders
            If holder Is Nothing Then Continue For
            For Each field As Reflection.FieldInfo In holder.GetType().GetFields()
                If field.FieldType Is GetType(stRegisterList) Then registers.Add(CType(field.GetValue(holder), stRegisterList))
            Next
        Next
        Return registers
    End Function

End Module
