''' <summary>
''' Checks, across each family's register list, that writing one field with UpdateWordRegisterValue
''' reads back through GetWordRegisterValue and changes no other bits, and that DecodeRegisterValue
''' turns enumerated codes into their display text. The write test builds a device from a part
''' number, and the device's Family picks which field is tried.
''' </summary>
Public Class RegisterListTests

    ' One field of each family's list; SugarloafR1 takes a PMBus image field, Rangeley an SVI3 one.
    Private Shared Function FieldOf(ByVal family As String) As stRegisterList
        ' Any family not named, Rangeley included, falls to the last case.
        Select Case family
            Case "Evsanor" : Return Evsanor.L0_KP
            Case "EvsanorR1" : Return EvsanorR1.L1_KP
            Case "Saddleback" : Return Saddleback.L0_KP
            Case "SaddlebackR1" : Return SaddlebackR1.L1_KP
            Case "SugarloafR0" : Return SugarloafR0.L0_KP
            Case "SugarloafR1" : Return SugarloafR1.L1_CMD_OPERATION
            Case Else : Return Rangeley.L0_SVI3_ll_ADJUST
        End Select
    End Function

    <Theory>
    <InlineData("IR35221")>
    <InlineData("IR35221R1")>
    <InlineData("IR35223")>
    <InlineData("IR35219")>
    <InlineData("XDPE132G5A")>
    <InlineData("XDPE132G5B")>
    <InlineData("XDPE162C5")>
    Public Sub FieldWrittenByUpdateReadsBackAndLeavesItsNeighbours(ByVal partNumber As String)
        Dim dev As New DeviceClass(partNumber)
        Device.Clear()
        Device.Add(dev)
        Dim field As stRegisterList = FieldOf(dev.Family)
        Dim a As Integer = field.Address
        ' Every byte from two below the field's address to three above starts as FF, so a write
        ' that strays past its two-byte word shows up as a changed neighbour.
        For i As Integer = a - 2 To a + 3
            dev.Buffer(i) = "FF"
        Next

        ' Only the top bit of the field set, so a field written into the wrong bits reads back wrong.
        Dim value As Integer = CInt(2 ^ (field.Length - 1))
        ' Index 0 is the device just added as the only entry of the cleared Device list.
        UpdateWordRegisterValue(0, field, value)

        Assert.Equal(value, GetWordRegisterValue(0, field))
        ' Offset counts from the word's top bit, so Offset 0 with Length 8 gives &HFF shifted left
        ' by 8, which is &HFF00.
        Dim fieldBits As Integer = ((1 << field.Length) - 1) << (16 - field.Offset - field.Length)
        ' The buffer holds hex text with the low byte at the field's address, so the high byte's
        ' text goes first.
        Dim word As Integer = Convert.ToInt32(dev.Buffer(a + 1) & dev.Buffer(a), 16)
        Assert.Equal(&HFFFF And Not fieldBits, word And Not fieldBits)
        Assert.Equal({"FF", "FF", "FF", "FF"}, {dev.Buffer(a - 2), dev.Buffer(a - 1), dev.Buffer(a + 2), dev.Buffer(a + 3)})
    End Sub

    <Theory>
    <InlineData("EvsanorR1", "avs_glitch_eater_del", 1, "2.4ns")>
    <InlineData("Saddleback", "vrhot_mode", 2, "Reserved")>
    <InlineData("SugarloafR0", "bbrk_freq_th", 1, "281.4 KHz")>
    <InlineData("SugarloafR1", "pmb_pec_mode", 2, "pec_always_on")>
    <InlineData("Rangeley", "ovp_ref", 1, "VID_MAX")>
    Public Sub EnumeratedValueDecodesToItsText(ByVal family As String, ByVal command As String, ByVal value As Integer, ByVal text As String)
        Assert.Equal(text, DecodeRegisterValue(family, command, value))
    End Sub

End Class
