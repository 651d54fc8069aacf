' Checks PMBus command codes and write-protect settings, converts between raw register fields and
' scaled values, edits bit fields in the selected device's hex-string LocalBuffer, grows arrays,
' decodes Linear11 and Linear16 words, and loads a SugarloafR0 register map from a file. Most
' helpers read Device(SelectedDeviceIndex), so the selected index must be set before they are
' called. GetBufferValue and UpdateBufferValue turn one buffer byte into a bit string, then cut
' out or splice in the register field. The loader starts from a copy of a device's Buffer,
' overlays file data onto it and returns the merged array without storing it.
Imports System.Numerics
Imports System.IO

Partial Module UtilityModule

    ''' <summary>
    ''' Returns True on the first listed code equal to the byte at ScanBuffer(128 + index), and
    ''' False when none match.
    ''' </summary>
    Public Function ValidPartNumber(ByVal index As Integer) As Boolean
        Dim ValidPN() As Byte = {Asc("0"), Asc("2"), Asc("3"), Asc("4"),
                                 Asc("j"), Asc("k"), Asc("l"), Asc("v"),
                                 Asc("|"), 141, 142}
        For Each pn As Byte In ValidPN
            If ScanBuffer(128 + index) = pn Then Return True
        Next

        Return False
    End Function

    ''' <summary>
    ''' Every character is tested with no early exit, so one bad character anywhere gives False,
    ''' while an empty string has nothing to reject and returns True.
    ''' </summary>
    Public Function isHex(input As String) As Boolean
        Dim valid As Boolean = True
        For Each c As Char In input
            If Not ((c >= "0" And c <= "9") Or (c >= "a" And c <= "f") Or
               (c >= "A" And c <= "F")) Then
                valid = False
            End If
        Next

        Return valid
    End Function

    ''' <summary>
    ''' Accepts exactly the same eight codes as isSTATUSCommand.
    ''' </summary>
    Public Function isPMBusSTATUS(commandCode As Byte) As Boolean
        Select Case commandCode
            Case &H78, &H79, &H7A, &H7B,
                 &H7C, &H7D, &H7E, &H80
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Word-register families read through GetWordRegisterValue and all other families through
    ''' GetRegisterValue, and the raw field is then scaled by Resolution.
    ''' </summary>
    Public Function RegisterValueToActualValue(Register As stRegisterList,
                                               Resolution As Single,
                                               Optional Signed As Boolean = True) As Single
        Dim RegisterValue As Integer
        Select Case Device(SelectedDeviceIndex).Family
            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1",
                 "SugarloafR0", "SugarloafR1", "Rangeley"
                RegisterValue = GetWordRegisterValue(SelectedDeviceIndex, Register)
            Case Else
                RegisterValue = GetRegisterValue(SelectedDeviceIndex, Register)
        End Select

        If Signed Then
            ' A raw value below 2^(Length-1) has its top bit clear and is scaled directly; for
            ' example, with Length 8, raw 100 gives 100 * Resolution, while raw 200 takes the
            ' negative path through Int2Bin and Bin2Int.
            If RegisterValue < 2 ^ (Register.Length - 1) Then 'Positive number
                Return RegisterValue * Resolution
            Else 'Negative number
                Return Bin2Int(Int2Bin(RegisterValue, Register.Length), Signed) * Resolution
            End If
        Else
            Return RegisterValue * Resolution
        End If
    End Function

    Public Function ActualValueToRegisterValue(ActualValue As Single,
                                               Register As stRegisterList,
                                               Resolution As Single,
                                               Optional Signed As Boolean = True) As Integer
        If Signed Then
            ' A negative value is divided by Resolution and passed through Int2Bin and Bin2Int
            ' with the signed flag off, which yields the Length-bit pattern to store instead of a
            ' negative integer.
            If ActualValue < 0 Then
                Return Bin2Int(Int2Bin(ActualValue / Resolution, Register.Length), False)
            Else
                ' The Single quotient is converted to the Integer return type by rounding to
                ' nearest, with ties to even, so 2.5 steps become 2.
                Return ActualValue / Resolution
            End If
        Else
            Return ActualValue / Resolution
        End If

    End Function

    Public Function isStandardPMBusCommand(deviceIndex As Integer, loopIndex As Integer,
                                           pmbusCommand As stPMBusCommand) As Boolean
        ' Membership is checked in the command collection for the family of the selected device,
        ' and any family not listed returns False.
        Select Case Device(SelectedDeviceIndex).Family
            Case "Evsanor", "EvsanorR1"
                If EvsanorPMBusCommandSwitcher.Contains(pmbusCommand) Then Return True
            Case "Manhattan"
                If ManhattanPMBusCommand.Contains(pmbusCommand) Then Return True
            Case "Saddleback", "SaddlebackR1"
                If SaddlebackPMBusCommandSwitcher.Contains(pmbusCommand) Then Return True
            Case "SugarloafR0", "SugarloafR1"
                If SugarloafR0PMBusCommandSwitcher.Contains(pmbusCommand) Then Return True
            Case "Rangeley"
                If RangeleyPMBusCommandSwitcher.Contains(pmbusCommand) Then Return True
        End Select
        Return False
    End Function

    ''' <summary>
    ''' True means the write is blocked; &amp;H0 allows everything, and a value other than the four
    ''' listed leaves the allowed list empty, so every command is reported as protected.
    ''' </summary>
    Public Function isWRITE_PROTECTed(writeProtectValue As Byte, commandCode As Byte) As Boolean
        Dim allowedCommand As New List(Of Byte)

        Select Case writeProtectValue
            Case &H80 'No write possible except WRITE_PROTECT itself
                allowedCommand.Add(&H10)
            Case &H40 'Only allows writing to WRITE_PROTECT, OPERATION, PAGE
                allowedCommand.Add(&H10)
                allowedCommand.Add(&H1)
                allowedCommand.Add(&H0)
            Case &H20 'Only allows writing to WRITE_PROTECT, OPERATION, PAGE, ON_OFF_CONFIG, VOUT_COMMAND
                allowedCommand.Add(&H10)
                allowedCommand.Add(&H1)
                allowedCommand.Add(&H0)
                allowedCommand.Add(&H2)
                allowedCommand.Add(&H21)
            Case &H0 'Enable write of all command
                Return False
        End Select

        ' For example, with &H20 the codes &H21 and &H2 are writable and give False, while &H3 is
        ' not in the list and gives True.
        If allowedCommand.Contains(commandCode) Then Return False
        Return True
    End Function

    Public Function isSTATUSCommand(commandCode As Byte) As Boolean
        Select Case commandCode
            Case &H78, &H79, &H7A, &H7B,
             &H7C, &H7D, &H7E, &H80
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Grows the array by one and shifts elements from position onward one slot right; position may
    ''' range from 0 to the old length, where the old length appends; a Nothing array becomes a
    ''' single-element array and position is ignored.
    ''' </summary>
    Public Sub Insert(Of T)(ByRef arr() As T, item As T, position As Integer)
        If arr IsNot Nothing Then
            ' ReDim sets the upper bound to the old length, so the array gains exactly one
            ' element, e.g. {a, b, c} becomes four slots before the shift.
            ReDim Preserve arr(arr.Length)
            ' The shift runs from the end backwards so no element is overwritten before it moves;
            ' inserting x at 1 into {a, b, c} gives {a, x, b, c}.
            For i As Integer = arr.Length - 1 To position + 1 Step -1
                arr(i) = arr(i - 1)
            Next
            arr(position) = item
        Else
            ReDim arr(0)
            arr(0) = item
        End If
    End Sub

    ''' <summary>
    ''' Appends by growing the array one slot and writing the new last element, creating a
    ''' one-element array when arr is Nothing.
    ''' </summary>
    Public Sub Add(Of T)(ByRef arr() As T, item As T)
        If arr IsNot Nothing Then
            ReDim Preserve arr(arr.Length)
            arr(arr.Length - 1) = item
        Else
            ReDim arr(0)
            arr(0) = item
        End If
    End Sub

    ''' <summary>
    ''' Removes only the first stored array that matches item and reports whether anything was
    ''' removed.
    ''' </summary>
    Public Function RemoveArray(Of T)(ByRef targetList As List(Of Byte()), item As Byte()) As Boolean
        Dim index As Integer = 0
        For Each tmp() As Byte In targetList
            Dim tmpRet As Boolean = True

            Dim tmpIndex As Integer = 0
            For Each e As Byte In tmp
                ' Only as many bytes as the stored array holds are compared, so a stored array
                ' matches when it equals the start of item, and an empty stored array matches any
                ' item.
                If e <> item(tmpIndex) Then
                    tmpRet = False
                    Exit For
                End If
                tmpIndex += 1
            Next
            If tmpRet = True Then
                ' Returning right after RemoveAt ends the For Each before the changed list would
                ' be enumerated again.
                targetList.RemoveAt(index)
                Return True
            End If
            index += 1
        Next

        Return False
    End Function

    ''' <summary>
    ''' An Offset of 8 or more selects the next byte and subtracts 8; for example, Offset 10 and
    ''' Length 3 reads characters 2 to 4 of the bit string of byte Address+1, so the field must fit
    ''' inside that one byte.
    ''' </summary>
    Function GetBufferValue(register As stRegisterList) As Integer
        If register.Offset > 7 Then
            Return Bin2Int(Hex2Bin(Device(SelectedDeviceIndex).LocalBuffer(register.Address + 1)) _
                           .Substring(register.Offset - 8, register.Length))
        Else
            Return Bin2Int(Hex2Bin(Device(SelectedDeviceIndex).LocalBuffer(register.Address)) _
                           .Substring(register.Offset, register.Length))
        End If
    End Function
    Sub UpdateBufferValue(register As stRegisterList, registerValue As Integer)
        ' Values above the field's maximum are clamped, e.g. Length 4 turns 20 into 15; values
        ' below zero are not changed here.
        If registerValue > 2 ^ register.Length - 1 Then registerValue = 2 ^ register.Length - 1
        Dim byteAddress As Integer = register.Address
        Dim bitOffset As Integer = register.Offset
        If bitOffset > 7 Then
            byteAddress += 1
            bitOffset -= 8
        End If
        Dim RejisterAddressValue As String = Hex2Bin(Device(SelectedDeviceIndex).LocalBuffer _
                                                     (byteAddress))
        ' The bits before the field and the bits after it are kept, and only the Length characters
        ' at bitOffset are replaced before the byte is converted back to hex.
        RejisterAddressValue = RejisterAddressValue.Substring(0, bitOffset) + Int2Bin(registerValue, register.Length) + RejisterAddressValue.Substring(bitOffset + register.Length)
        Device(SelectedDeviceIndex).LocalBuffer(byteAddress) = Bin2Hex(RejisterAddressValue)
    End Sub

    ''' <summary>
    ''' The two buffer bytes are joined into 16 bits, with the first 5 bits taken as a signed
    ''' exponent and the other 11 as a signed mantissa, so mantissa 3 with exponent -2 yields 0.75.
    ''' </summary>
    Public Function DecodeLinear11Value(pmbusCommand As Integer) As Single
        Dim byteValue1 As Byte
        Dim byteValue2 As Byte

        ' When the command has no address, both bytes stay 0 and the result is 0.
        If ManhattanAddressDict.ContainsKey(pmbusCommand) Then
            Dim decAddress As Integer = ManhattanAddressDict(pmbusCommand)
            byteValue1 = "&H" + Device(SelectedDeviceIndex).LocalBuffer(decAddress + 1)
            byteValue2 = "&H" + Device(SelectedDeviceIndex).LocalBuffer(decAddress)
        End If
        ' The byte at decAddress comes first in the bit string and the byte at decAddress+1
        ' follows it.
        Dim tmp As String = Byte2Bin(byteValue2) + Byte2Bin(byteValue1)
        Dim value As String = tmp.Substring(5)
        Dim exponent As String = tmp.Substring(0, 5)
        Dim value_flt As Single = Sbin2Sng(value)
        Dim exponent_flt As Single = Sbin2Sng(exponent)
        Return (value_flt * 2 ^ exponent_flt)

    End Function
    ''' <summary>
    ''' All 16 bits are read as one value with the signed flag off and scaled by a fixed 2^-8, so a
    ''' raw value of 512 yields 2.0; a command with no address yields 0.
    ''' </summary>
    Public Function DecodeLinear16Value(pmbusCommand As Integer) As Single
        Dim byteValue_first As Byte
        Dim byteValue_second As Byte

        If ManhattanAddressDict.ContainsKey(pmbusCommand) Then
            Dim decAddress As Integer = ManhattanAddressDict(pmbusCommand)
            byteValue_first = "&H" + Device(SelectedDeviceIndex).LocalBuffer(decAddress + 1)
            byteValue_second = "&H" + Device(SelectedDeviceIndex).LocalBuffer(decAddress)
        End If
        Dim tmp As String = Byte2Bin(byteValue_second) + Byte2Bin(byteValue_first)

        Dim value_flt As Single = Bin2Int(tmp, False)
        Dim exponent_flt As Single = -8
        Return (value_flt * 2 ^ exponent_flt)

    End Function

    ''' <summary>
    ''' Returns the merged buffer, or Nothing on a CRC or family mismatch or on any exception;
    ''' Finally closes the reader and disposes the selector on every exit.
    ''' </summary>
    Public Function LoadSugarloafR0RegisterMap(deviceIndex As Integer, targetFile As FileDialog) As String()
        Dim JsonString As String
        Dim SrRead As StreamReader
        Dim Line As String
        Dim tmpDeviceFamily As String
        Dim FileLength As Integer
        Dim tmpHexString As String

        ' Indexes run from 0 to &HBFF, which is 3072 byte entries, the same as 192 rows of 16
        ' values.
        Dim minFileSize As Integer = &HBFF
        Dim tmpBuffer(minFileSize) As String
        Dim fMicSelector As New EvsanorMicFileSelector
        Dim tmpMicImage(15, minFileSize) As String
        Dim Index As Integer
        Dim Crc As String
        Dim CrcStrings(3200) As String
        Dim MicNumber As String
        Dim ConfigNumber As String
        Dim MicData As String
        Dim tmpMicInfo(15) As String

        Try
            For i = 0 To minFileSize
                tmpBuffer(i) = Device(deviceIndex).Buffer(i)
            Next

            ' Multi-image files carry a CRC over the lines after the CRC line, a family header,
            ' and one or more image blocks.
            If targetFile.FileName.Contains(".mic") Then
                SrRead = New StreamReader(targetFile.FileName)

                Line = SrRead.ReadLine
                Do Until Line.Contains("//CRC32 :")
                    Line = SrRead.ReadLine
                Loop
                ' The stored CRC is taken as the text after the first 12 characters of the CRC
                ' line.
                Crc = Line.Substring(12)
                Line = SrRead.ReadLine
                Index = 0
                ' Lines after the CRC line up to and including "[End]" are collected, and Index
                ' ends as their count; more than 3201 lines overflow CrcStrings and are reported
                ' as a corrupted file.
                Do Until Line = "[End]"
                    CrcStrings(Index) = Line
                    Line = SrRead.ReadLine
                    Index += 1
                Loop
                CrcStrings(Index) = Line
                Index += 1
                Dim ExpectedCrc As String = Hex(CalculateCRC32(CrcStrings, Index)).PadLeft(8, "0")

                If Crc <> ExpectedCrc Then
                    MsgBox("Error: CRC32 verification failed.", MsgBoxStyle.Critical)
                    Exit Function
                End If

                ' The reader buffers ahead, so its buffer must be discarded before the stream is
                ' rewound, or ReadLine would return stale text.
                SrRead.DiscardBufferedData()
                SrRead.BaseStream.Position = 0
                Line = SrRead.ReadLine
                Do Until Line.Contains("//CRC32 :")
                    Line = SrRead.ReadLine
                Loop
                ' The family is the text from character 18 of a header line containing "Family";
                ' the loop stops at the first line without "//".
                While Line.Contains("//")
                    If Line.Contains("Family") Then
                        tmpDeviceFamily = Line.Substring(18)
                    End If
                    Line = SrRead.ReadLine
                End While
                ' Exit Function leaves the Nothing return value, and the Finally block still runs.
                If tmpDeviceFamily <> "SugarloafR0" Then
                    MsgBox("Error: This is not an SugarloafR0 multi image configuration file.")
                    Exit Function
                End If

                Line = SrRead.ReadLine
                Line = SrRead.ReadLine
                Do Until Line.Contains("[Image")
                    Line = SrRead.ReadLine
                Loop

                'Read Mic data
                Do Until Line = "[End]"
                    ' The image number is the two characters at index 7 of the header and indexes
                    ' tmpMicImage, so numbers above 15 raise an exception.
                    MicNumber = Line.Substring(7, 2)
                    Line = SrRead.ReadLine
                    ConfigNumber = Line.Substring(14)
                    tmpMicInfo(CInt(MicNumber)) = ConfigNumber
                    fMicSelector.cboConfigSelector.Items.Add(MicNumber.ToString + " " + ConfigNumber)
                    'Data Section
                    For i = 0 To 191
                        Line = SrRead.ReadLine
                        For j = 0 To &HF
                            MicData = Line.Substring(j * 3, 2)
                            tmpMicImage(CInt(MicNumber), i * 16 + j) = MicData
                        Next
                    Next

                    ' The line after the data is expected to be the next image header or "[End]".
                    Line = SrRead.ReadLine
                Loop

                ' With a single image the dialog is skipped and fMicSelector.SelectedMicIndex is
                ' used directly.
                If fMicSelector.cboConfigSelector.Items.Count = 1 Then
                    Index = fMicSelector.SelectedMicIndex
                    For i = 0 To 191
                        For j = 0 To 7
                            tmpBuffer(i * 16 + j * 2) = tmpMicImage(Index, i * 16 + j * 2)
                            tmpBuffer(i * 16 + j * 2 + 1) = tmpMicImage(Index, i * 16 + j * 2 + 1)
                        Next
                    Next
                ElseIf fMicSelector.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    Index = fMicSelector.SelectedMicIndex
                    For i = 0 To 191
                        For j = 0 To 7
                            tmpBuffer(i * 16 + j * 2) = tmpMicImage(Index, i * 16 + j * 2)
                            tmpBuffer(i * 16 + j * 2 + 1) = tmpMicImage(Index, i * 16 + j * 2 + 1)
                        Next
                    Next
                End If

            Else 'Load reg file or extract image from old mic file

                For i = 0 To minFileSize
                    tmpBuffer(i) = Device(deviceIndex).Buffer(i)
                Next

                SrRead = New StreamReader(targetFile.FileName)
                Line = SrRead.ReadLine
                ' At end of file the file is treated as having no CRC.
                Do Until Line Is Nothing
                    If Line.Contains("//CRC32") Then
                        Exit Do
                    End If
                    Line = SrRead.ReadLine
                Loop

                If Line IsNot Nothing Then 'CRC exists

                    Crc = Line.Substring(12)
                    Line = SrRead.ReadLine
                    Index = 0
                    ' CRC lines run through the line whose address is "0BFF", the last address,
                    ' which is included.
                    Do Until Line.Substring(0, 4) = "0BFF"
                        CrcStrings(Index) = Line
                        Line = SrRead.ReadLine
                        Index += 1
                    Loop
                    CrcStrings(Index) = Line
                    Index += 1
                    Dim ExpectedCrc As String = Hex(CalculateCRC32(CrcStrings, Index)).PadLeft(8, "0")

                    ' A stored CRC of all zeros skips verification.
                    If Crc <> ExpectedCrc And Crc <> "00000000" Then
                        MsgBox("Error: CRC32 verification failed.", MsgBoxStyle.Critical)
                        Exit Function
                    End If
                    'Extract image from old mic file
                    SrRead.DiscardBufferedData()
                    SrRead.BaseStream.Position = 0
                    Line = SrRead.ReadLine
                    ' Header comments and blank lines are skipped before the first data line.
                    Do Until Not Line.Contains("//") AndAlso Line <> ""
                        Line = SrRead.ReadLine
                    Loop
                    ' At end of file Line becomes Nothing, which VB treats as equal to "", so the
                    ' loop also ends there.
                    Do Until Line = ""
                        Dim Address As Integer = CInt("&H" + Line.Substring(0,
                                                                            Line.IndexOf(" ")))
                        ' Addresses at or above &HC00 lie outside the buffer and are ignored.
                        If Address < &HC00 Then
                            Dim Data As String = Line.Substring(Line.IndexOf(" ") + 1, 2).ToUpper

                            tmpBuffer(Address) = Data
                        End If
                        Line = SrRead.ReadLine
                    Loop
                Else 'Normal reg file with only //Family
                    SrRead.DiscardBufferedData()
                    SrRead.BaseStream.Position = 0
                    Line = SrRead.ReadLine

                    ' Unlike the CRC path, blank lines are not skipped here, so a blank line right
                    ' after the header ends the loop at once.
                    Do Until Not Line.Contains("//")
                        Line = SrRead.ReadLine
                    Loop
                    Do Until Line = ""
                        Dim Address As Integer = CInt("&H" + Line.Substring(0,
                                                                            Line.IndexOf(" ")))
                        If Address < &HC00 Then
                            Dim Data As String = Line.Substring(Line.IndexOf(" ") + 1, 2).ToUpper

                            tmpBuffer(Address) = Data
                        End If
                        Line = SrRead.ReadLine
                    Loop
                End If


            End If

        Catch ex As Exception
            ' Any parse or index failure in either path ends up here instead of returning a
            ' partial buffer.
            MsgBox("The config file is corrupted!", MsgBoxStyle.Critical)
            Return Nothing

        Finally
            If SrRead IsNot Nothing Then SrRead.Close()
            fMicSelector.Dispose()
        End Try

        Return tmpBuffer

    End Function

End Module
