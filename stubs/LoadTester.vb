' Stands for: the lab load tester (VRTT) and its vendor DLL, which the phase-current calibration
' forms drive with InitializeVRTT(loop) and GeneralAccess("<channel> Write|Read <setting> [value]",
' response, mask). This stand-in is a simulated electronic load: it keeps the set static current
' (IccStatic, A) and the load switch (Load On/Off), answers every command from that state, and,
' while the load is on, puts the drawn current into READ_IOUT of the loop it was opened for on the
' emulated chip of the selected device (stubs/EmulatedAdapter.vb). On an Evsanor or Saddleback chip it
' also shares that current over the loop's active phases (the one select-phase field names while
' phase_gate is set, else phase_active_max + 1) and puts the share of the phase PX_SELECT names into
' PX_FILT_I (whole amps), as that phase's current sense reports it: times 1 + gain / 128 plus
' offset / 4 A of its isns_user_gain_phase_n and phn_current_offset (loop 2's phases 1, 2, ... sit
' on channels 8, 7, ...). Where the fields sit comes from the family's register list in src.
Option Strict Off

Public Module LoadTester

    Private opened As Boolean
    Private loadLoop As Integer
    Private iccStatic As Double
    Private loadOn As Boolean

    ''' <summary>Connects the load to loop loopNumber (0 or 1) of the board; 0 when done, -1 without an adapter.</summary>
    Public Function InitializeVRTT(ByVal loopNumber As Integer) As Integer
        If EmulatedAdapter.Current Is Nothing Then Return -1
        opened = True
        loadLoop = loopNumber
        loadOn = False
        iccStatic = 0
        Drive()
        Return 0
    End Function

    ''' <summary>Runs one text command; 0 when done, 1 when the tool is not opened, 2 for a command it does
    ''' not know. response holds the setting's state after the command.</summary>
    Public Function GeneralAccess(ByVal command As String, ByRef response As String, ByVal mask As Integer) As ULong
        If Not opened Then
            response = "VRTT not initialized"
            Return 1
        End If
        Dim parts As String() = command.Trim.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
        If parts.Length < 3 Then
            response = "Unknown command: " & command
            Return 2
        End If
        Dim isWrite As Boolean = String.Equals(parts(1), "Write", StringComparison.OrdinalIgnoreCase)
        If Not isWrite AndAlso Not String.Equals(parts(1), "Read", StringComparison.OrdinalIgnoreCase) Then
            response = "Unknown command: " & command
            Return 2
        End If
        Select Case parts(2).ToLowerInvariant
            Case "iccstatic"
                If isWrite Then
                    Dim amps As Double
                    If parts.Length < 4 OrElse Not Double.TryParse(parts(3), Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, amps) OrElse amps < 0 Then
                        response = "Bad value: " & command
                        Return 2
                    End If
                    iccStatic = amps
                End If
                response = iccStatic.ToString(Globalization.CultureInfo.InvariantCulture)
            Case "load"
                If isWrite Then
                    If parts.Length < 4 OrElse (parts(3).ToLowerInvariant <> "on" AndAlso parts(3).ToLowerInvariant <> "off") Then
                        response = "Bad value: " & command
                        Return 2
                    End If
                    loadOn = parts(3).ToLowerInvariant = "on"
                End If
                response = If(loadOn, "On", "Off")
            Case Else
                response = "Unknown command: " & command
                Return 2
        End Select
        Drive()
        Return 0
    End Function

    ''' <summary>The current the load draws now, A.</summary>
    Private Function DrawnCurrent() As Double
        Return If(opened AndAlso loadOn, iccStatic, 0)
    End Function

    ''' <summary>Puts the drawn current into READ_IOUT (0x8C, Linear11 with exponent -3) of the loop and, on an
    ''' Evsanor or Saddleback chip, the sensed current of the phase PX_SELECT names into PX_FILT_I.</summary>
    Private Sub Drive()
        Dim adapter As EmulatedAdapter = EmulatedAdapter.Current
        If adapter Is Nothing OrElse GlobalVariables.Device.Count <= GlobalVariables.SelectedDeviceIndex OrElse GlobalVariables.SelectedDeviceIndex < 0 Then Exit Sub
        Dim address As Integer = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).i2cAddress
        Dim chip As EmulatedChip = If(adapter.ChipAt(address), adapter.ChipAt(address >> 1))
        If chip Is Nothing OrElse Not chip.Paged Then Exit Sub
        Dim mantissa As Integer = CInt(Math.Round(DrawnCurrent() * 8)) And &H7FF
        Dim word As Integer = (&H1D << 11) Or mantissa
        chip.Poke(chip.Slot(loadLoop, cmdREAD_IOUT), CByte(word And &HFF))
        chip.Poke(chip.Slot(loadLoop, cmdREAD_IOUT) + 1, CByte(word >> 8))
        Dim list As Object
        Select Case GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family
            Case "Evsanor" : list = New Evsanor
            Case "EvsanorR1" : list = New EvsanorR1
            Case "Saddleback" : list = New Saddleback
            Case "SaddlebackR1" : list = SaddlebackR1
            Case Else : Exit Sub
        End Select
        Dim phase As Integer = Field(chip, list, "PX_SELECT")
        Dim active As Integer = Field(chip, list, "LOOP_" & (loadLoop + 1) & "_PHASE_ACTIVE_MAX") + 1
        Dim runs As Boolean = phase < active
        If Field(chip, list, "PHASE_GATE") = 1 Then active = 1 : runs = phase = Field(chip, list, "L" & loadLoop & "_SELECT_PHASE")
        Dim amps As Double = 0
        If runs Then
            Dim channel As Integer = If(loadLoop = 0, phase + 1, 8 - phase)
            Dim gain As Integer = Field(chip, list, "ISNS_USER_GAIN_PHASE_" & channel)
            Dim offset As Integer = Field(chip, list, "PH" & channel & "_CURRENT_OFFSET")
            amps = DrawnCurrent() / active * (1 + (gain - If(gain >= 32, 64, 0)) / 128) + (offset - If(offset >= 32, 64, 0)) / 4
        End If
        Dim filt As stRegisterList = list.GetType.GetField("PX_FILT_I").GetValue(list)
        Dim reading As Integer = CInt(Math.Max(0, Math.Round(amps)))
        chip.Poke(filt.Address, CByte(reading And &HFF))
        chip.Poke(filt.Address + 1, CByte(reading >> 8))
    End Sub

    ''' <summary>The value of the field name of the register list on the chip.</summary>
    Private Function Field(chip As EmulatedChip, list As Object, name As String) As Integer
        Dim r As stRegisterList = list.GetType.GetField(name).GetValue(list)
        Dim w As Integer = chip.Peek(r.Address + 1) * 256 + chip.Peek(r.Address)
        Return (w >> (16 - r.Offset - r.Length)) And ((1 << r.Length) - 1)
    End Function

End Module
