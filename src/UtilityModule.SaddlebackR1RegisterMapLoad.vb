' Loads a 3072-entry register image for a device, either from a multi-image .mic configuration
' file or from a plain address/value listing, and repairs exponent fields in two regions of a
' device's register buffer. LoadSaddlebackR1RegisterMap starts from a copy of
' Device(deviceIndex).Buffer, so entries the file does not set keep their current values. It
' returns the merged array, or Nothing when the file fails its checks or cannot be parsed. For
' .mic files it verifies a CRC32, checks the family header, parses every image block and lets the
' user pick one through SaddlebackR1MicFileSelector. FixPMBusCommandExponent edits
' Device(deviceIndex).Buffer in place against per-family tables and reports what it changed in a
' single message box.
Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Math
Imports System.Windows.Forms


Partial Module UtilityModule
    ''' <summary>
    ''' The .mic branch is chosen when the file name contains ".mic" anywhere, not only as the
    ''' extension. An early Exit Function, after a CRC or family mismatch, returns Nothing because
    ''' the return value was never assigned. A cancelled image dialog instead returns the unchanged
    ''' copy of the device buffer.
    ''' </summary>
    Public Function LoadSaddlebackR1RegisterMap(ByVal deviceIndex As Integer, ByVal targetFile As FileDialog) As String()
        Dim fin As StreamReader
        Dim line, addr, value As String
        ' Holds one hex byte string per register address, 0 to 3071, and is seeded from the device
        ' buffer before any file data overwrites it.
        Dim data(3071) As String
        Dim selector As New SaddlebackR1MicFileSelector, data2 As String
        Dim j As Integer
        ' Holds up to 16 parsed images, indexed by the two-character image number, each with 3072
        ' byte strings.
        Dim micFile(15, 3071) As String
        Dim cnt As Integer
        Dim CRC32 As String
        ' buf collects the lines covered by the checksum; a body longer than 3201 lines overflows
        ' it and ends in the corrupted-file message.
        Dim buf(3200), configLine, configData As String
        Dim micIndex(15) As String

        ' Every parse failure lands in the Catch: a missing marker makes ReadLine return Nothing
        ' and the next Contains or Substring throws, and so does a short or malformed line.
        Try
            For i As Integer = 0 To 3071
                data(i) = Device(deviceIndex).Buffer(i)
            Next
            If targetFile.FileName.Contains(".mic") Then
                fin = New StreamReader(targetFile.FileName)
                line = fin.ReadLine()
                ' Header lines are skipped until the checksum line; the checksum covers only the
                ' lines after it.
                Do Until line.Contains("//CRC32 :")
                    line = fin.ReadLine()
                Loop
                ' Characters from index 12 onward of the marker line are taken as the expected
                ' checksum, compared as text with the computed value.
                CRC32 = line.Substring(12)
                line = fin.ReadLine()
                cnt = 0
                ' The body is gathered up to and including "[End]", and the terminator line is
                ' counted in cnt as well.
                Do Until line = "[End]"
                    buf(cnt) = line
                    line = fin.ReadLine()
                    cnt += 1
                Loop
                buf(cnt) = line
                cnt += 1
                ' The computed value is turned into uppercase hex and left-padded to eight digits.
                ' For example, a checksum of &H1A2B3C becomes "001A2B3C", which the stored text
                ' must match exactly.
                Dim crc As String = Hex(CalculateCRC32(buf, cnt)).PadLeft(8, "0")
                If CRC32 <> crc Then
                    MsgBox("Error: CRC32 verification failed.", MsgBoxStyle.Critical)
                    Exit Function
                End If
                ' The reader's internal buffer must be discarded before the stream is rewound.
                ' Otherwise ReadLine would keep returning already-buffered text instead of
                ' restarting at the first line.
                fin.DiscardBufferedData()
                fin.BaseStream.Position = 0
                line = fin.ReadLine()
                ' Get family
                Do Until line.Contains("//CRC32 :")
                    line = fin.ReadLine()
                Loop
                ' Reading resumes at the checksum line and continues through the run of "//"
                ' lines. The family name is taken from index 18 of any line mentioning "Family".
                Do Until line.Contains("//") = False
                    If line.Contains("Family") Then
                        configData = line.Substring(18)
                    End If
                    line = fin.ReadLine()
                Loop
                ' If no Family line was found, configData is still Nothing and the comparison
                ' fails, so the file is rejected the same way as a file for another family.
                If configData <> "SaddlebackR1" Then
                    MsgBox("Error: This is not an SaddlebackR1 multi image configuration file.", MsgBoxStyle.OkOnly)
                    Exit Function
                End If
                ' Two lines after the header are skipped unread, and the search for the first
                ' "[Image" header starts after them.
                line = fin.ReadLine()
                line = fin.ReadLine()
                Do Until line.Contains("[Image")
                    line = fin.ReadLine()
                Loop
                Do Until line = "[End]"
                    ' Each block starts with a header whose characters 7 and 8 give the image
                    ' number. The next line carries the image name from index 14 onward.
                    configLine = line.Substring(7, 2)
                    line = fin.ReadLine()
                    configData = line.Substring(14)
                    ' With Option Strict Off, the two-character image number is implicitly
                    ' converted to an integer index here and in micFile. An image number outside 0
                    ' to 15 throws and is reported as a corrupted file.
                    micIndex(configLine) = configData
                    selector.cboConfigSelector.Items.Add(configLine.ToString & " " & configData)
                    ' Each image is 192 rows of 16 bytes, 3072 in total. A byte in row i and
                    ' column j lands at i*16+j; for example, row 2, column 5 goes to entry 37.
                    For i As Integer = 0 To 192 - 1
                        line = fin.ReadLine()
                        For j = 0 To 16 - 1
                            ' Bytes are two hex characters separated by single spaces, so column j
                            ' starts at character j*3.
                            data2 = line.Substring(j * 3, 2)
                            micFile(configLine, i * 16 + j) = data2
                        Next j
                    Next i
                    ' After 192 rows the next line must be either another image header or "[End]";
                    ' any extra line between blocks breaks the Substring calls above.
                    line = fin.ReadLine
                Loop
                ' With a single image the dialog is skipped and the selector's current choice is
                ' used directly. The copy loop moves two bytes per step, covering 16 per row and
                ' all 3072 entries.
                If selector.cboConfigSelector.Items.Count = 1 Then
                    cnt = selector.SelectedMicIndex
                    For i As Integer = 0 To 191
                        For j = 0 To 7
                            data(i * 16 + (j * 2)) = micFile(cnt, i * 16 + (j * 2))
                            data(i * 16 + (j * 2) + 1) = micFile(cnt, i * 16 + (j * 2) + 1)
                        Next j
                    Next i
                Else
                    ' When the dialog is not confirmed, data keeps the device buffer values copied
                    ' at the start.
                    If selector.ShowDialog = Windows.Forms.DialogResult.OK Then
                        cnt = selector.SelectedMicIndex
                        For i As Integer = 0 To 191
                            For j = 0 To 7
                                data(i * 16 + (j * 2)) = micFile(cnt, i * 16 + (j * 2))
                                data(i * 16 + (j * 2) + 1) = micFile(cnt, i * 16 + (j * 2) + 1)
                            Next j
                        Next i
                    End If
                End If
            Else
                ' Plain listings give one entry per line, as a hex address, a space, and then a
                ' two-character hex value.
                fin = New StreamReader(targetFile.FileName)
                line = fin.ReadLine()
                ' Leading "//" comment lines are skipped; the first line without "//" is treated
                ' as data.
                Do Until line.Contains("//") = False
                    line = fin.ReadLine()
                Loop
                ' Parsing stops at the first blank line. End of file also stops it, because
                ' ReadLine then returns Nothing, which VB string comparison treats as equal to "".
                Do Until line = ""
                    addr = "&H" & line.Substring(0, line.IndexOf(" "))
                    ' Addresses of 3072 (&HC00) or more are skipped rather than written past the
                    ' array. The value is uppercased so that it matches the hex form used
                    ' elsewhere.
                    If CInt(addr) < 3072 Then
                        value = line.Substring(line.IndexOf(" ") + 1, 2).ToUpper()
                        data(CInt(addr)) = value
                    End If
                    line = fin.ReadLine()
                Loop
            End If
        Catch ex As Exception
            ' Any exception, including an out-of-range image number or a short line, produces this
            ' message and a Nothing result.
            MsgBox("The config file is corrupted!", MsgBoxStyle.Critical)
            Return Nothing
        Finally
            ' The reader is closed on every exit path, including the early Exit Function ones. The
            ' selector form is disposed whether or not it was shown.
            If fin IsNot Nothing Then fin.Close()
            selector.Dispose()
        End Try
        Return data
    End Function

    ''' <summary>
    ''' Only the families listed in the Select Case are checked; any other Family value leaves the
    ''' buffer untouched with no message. Each table row gives a command code in hex, its name, an
    ''' accepted exponent, and the exponent that is both accepted and written back.
    ''' </summary>
    Public Sub FixPMBusCommandExponent(ByVal deviceIndex As Integer)
        Select Case Device(deviceIndex).Family

            Case "SugarloafR0", "SugarloafR1"
                ' FREQUENCY_SWITCH is the only row whose two accepted exponents differ. A byte
                ' with either 00000 or 00001 is left as it is, while any other exponent is
                ' rewritten to 00001.
                Dim registerMap1(,) As String = {{"4E", "VOUT_TRANSITION_RATE", "11101", "11101"},
                                                         {"66", "FREQUENCY_SWITCH", "00000", "00001"},
                                                         {"6A", "VIN_ON", "11110", "11110"},
                                                         {"6C", "VIN_OFF", "11110", "11110"},
                                                         {"70", "IOUT_CAL_GAIN", "11001", "11001"},
                                                         {"72", "IOUT_CAL_OFFSET", "11110", "11110"},
                                                         {"8C", "IOUT_OC_FAULT_LIMIT", "00001", "00001"},
                                                         {"94", "IOUT_OC_WARN_LIMIT", "00001", "00001"},
                                                         {"9E", "OT_FAULT_LIMIT", "00000", "00000"},
                                                         {"A2", "OT_WARN_LIMIT", "00000", "00000"},
                                                         {"AA", "VIN_OV_FAULT_LIMIT", "11100", "11100"},
                                                         {"B0", "VIN_UV_WARN_LIMIT", "11100", "11100"},
                                                         {"BA", "IIN_OC_WARN_LIMIT", "11111", "11111"},
                                                         {"C0", "TON_DELAY", "11111", "11111"},
                                                         {"C2", "TON_RISE", "11110", "11110"},
                                                         {"C4", "TON_MAX_FAULT", "11110", "11110"},
                                                         {"C8", "TOFF_DELAY", "11111", "11111"},
                                                         {"CA", "TOFF_FALL", "11110", "11110"},
                                                         {"D4", "POUT_OP_WARN_LIMIT", "00001", "00001"},
                                                         {"D6", "PIN_OP_WARN_LIMIT", "00001", "00001"},
                                                         {"19E", "RESET_TRANSITION_RATE", "11101", "11101"}}
                Dim cmdByte As Integer
                Dim cmdExp As String
                Dim result As Boolean = True
                Dim strResult As String = ""
                ' Each command is checked in two regions of the buffer, at base 1536 and base
                ' 2560. Both use the byte at command code + 1.
                For i As Integer = 0 To registerMap1.GetUpperBound(0)
                    ' For example, "4E" gives 78, so the bytes checked are 1536+78+1 = 1615
                    ' (&H64F) and 2560+78+1 = 2639 (&HA4F). "19E" gives 414, so they are 1951 and
                    ' 2975.
                    cmdByte = CInt("&H" & registerMap1(i, 0))
                    ' The first five characters of the byte's bit string are taken as the
                    ' exponent.
                    cmdExp = Hex2Bin(Device(deviceIndex).Buffer(1536 + cmdByte + 1), -1).Substring(0, 5)
                    ' The byte is rewritten only when its exponent matches neither accepted
                    ' pattern, and each rewrite appends a line to the report. The message shows
                    ' each exponent padded with "000" into a full byte, so the value it prints is
                    ' that exponent's contribution to the byte.
                    If cmdExp <> registerMap1(i, 2) And cmdExp <> registerMap1(i, 3) Then
                        result = False
                        strResult &= "* Incorrect " & registerMap1(i, 1) & " exponent value 0x" & Bin2Hex(cmdExp & "000") & " in register 0x" & Hex(1536 + cmdByte + 1) & ". The correct value is changed to 0x" & Bin2Hex(registerMap1(i, 3) & "000") & vbCrLf & vbCrLf
                        ' The low three bits are kept and only the exponent is replaced. For
                        ' example, a bit string of 11000101 for VOUT_TRANSITION_RATE becomes 11101
                        ' followed by 101, which is then converted back to hex and padded to two
                        ' digits.
                        Dim cmdDat As String = Hex2Bin(Device(deviceIndex).Buffer(1536 + cmdByte + 1), -1).Substring(5)
                        Device(deviceIndex).Buffer(1536 + cmdByte + 1) = Bin2Hex(registerMap1(i, 3) & cmdDat).PadLeft(2, "0")
                    End If
                    ' The same check and repair is applied to the region at base 2560, and each
                    ' region is reported separately.
                    cmdExp = Hex2Bin(Device(deviceIndex).Buffer(2560 + cmdByte + 1), -1).Substring(0, 5)
                    If cmdExp <> registerMap1(i, 2) And cmdExp <> registerMap1(i, 3) Then
                        result = False
                        strResult &= "* Incorrect " & registerMap1(i, 1) & " exponent value 0x" & Bin2Hex(cmdExp & "000") & " in register 0x" & Hex(2560 + cmdByte + 1) & ". The correct value is changed to 0x" & Bin2Hex(registerMap1(i, 3) & "000") & vbCrLf & vbCrLf
                        Dim cmdDat As String = Hex2Bin(Device(deviceIndex).Buffer(2560 + cmdByte + 1), -1).Substring(5)
                        Device(deviceIndex).Buffer(2560 + cmdByte + 1) = Bin2Hex(registerMap1(i, 3) & cmdDat).PadLeft(2, "0")
                    End If
                Next i
                ' All corrections are shown together in one message, and only if at least one byte
                ' was changed.
                If result = False Then MsgBox(strResult, MsgBoxStyle.Information)

            ' This table has the same rows as the Sugarloaf table except POUT_OP_WARN_LIMIT and
            ' PIN_OP_WARN_LIMIT, so those two commands are not checked for this family.
            Case "Saddleback"
                Dim registerMap1(,) As String = {{"4E", "VOUT_TRANSITION_RATE", "11101", "11101"},
                                                         {"66", "FREQUENCY_SWITCH", "00000", "00001"},
                                                         {"6A", "VIN_ON", "11110", "11110"},
                                                         {"6C", "VIN_OFF", "11110", "11110"},
                                                         {"70", "IOUT_CAL_GAIN", "11001", "11001"},
                                                         {"72", "IOUT_CAL_OFFSET", "11110", "11110"},
                                                         {"8C", "IOUT_OC_FAULT_LIMIT", "00001", "00001"},
                                                         {"94", "IOUT_OC_WARN_LIMIT", "00001", "00001"},
                                                         {"9E", "OT_FAULT_LIMIT", "00000", "00000"},
                                                         {"A2", "OT_WARN_LIMIT", "00000", "00000"},
                                                         {"AA", "VIN_OV_FAULT_LIMIT", "11100", "11100"},
                                                         {"B0", "VIN_UV_WARN_LIMIT", "11100", "11100"},
                                                         {"BA", "IIN_OC_WARN_LIMIT", "11111", "11111"},
                                                         {"C0", "TON_DELAY", "11111", "11111"},
                                                         {"C2", "TON_RISE", "11110", "11110"},
                                                         {"C4", "TON_MAX_FAULT", "11110", "11110"},
                                                         {"C8", "TOFF_DELAY", "11111", "11111"},
                                                         {"CA", "TOFF_FALL", "11110", "11110"},
                                                         {"19E", "RESET_TRANSITION_RATE", "11101", "11101"}}
                Dim cmdByte As Integer
                Dim cmdExp As String
                Dim result As Boolean = True
                Dim strResult As String = ""
                For i As Integer = 0 To registerMap1.GetUpperBound(0)
                    cmdByte = CInt("&H" & registerMap1(i, 0))
                    cmdExp = Hex2Bin(Device(deviceIndex).Buffer(1536 + cmdByte + 1), -1).Substring(0, 5)
                    If cmdExp <> registerMap1(i, 2) And cmdExp <> registerMap1(i, 3) Then
                        result = False
                        strResult &= "* Incorrect " & registerMap1(i, 1) & " exponent value 0x" & Bin2Hex(cmdExp & "000") & " in register 0x" & Hex(1536 + cmdByte + 1) & ". The correct value is changed to 0x" & Bin2Hex(registerMap1(i, 3) & "000") & vbCrLf & vbCrLf
                        Dim cmdDat As String = Hex2Bin(Device(deviceIndex).Buffer(1536 + cmdByte + 1), -1).Substring(5)
                        Device(deviceIndex).Buffer(1536 + cmdByte + 1) = Bin2Hex(registerMap1(i, 3) & cmdDat).PadLeft(2, "0")
                    End If
                    cmdExp = Hex2Bin(Device(deviceIndex).Buffer(2560 + cmdByte + 1), -1).Substring(0, 5)
                    If cmdExp <> registerMap1(i, 2) And cmdExp <> registerMap1(i, 3) Then
                        result = False
                        strResult &= "* Incorrect " & registerMap1(i, 1) & " exponent value 0x" & Bin2Hex(cmdExp & "000") & " in register 0x" & Hex(2560 + cmdByte + 1) & ". The correct value is changed to 0x" & Bin2Hex(registerMap1(i, 3) & "000") & vbCrLf & vbCrLf
                        Dim cmdDat As String = Hex2Bin(Device(deviceIndex).Buffer(2560 + cmdByte + 1), -1).Substring(5)
                        Device(deviceIndex).Buffer(2560 + cmdByte + 1) = Bin2Hex(registerMap1(i, 3) & cmdDat).PadLeft(2, "0")
                    End If
                Next i
                If result = False Then MsgBox(strResult, MsgBoxStyle.Information)

            ' This uses the same 19-row table and the same two-region repair as the Saddleback
            ' case.
            Case "SaddlebackR1"
                Dim registerMap1(,) As String = {{"4E", "VOUT_TRANSITION_RATE", "11101", "11101"},
                                                         {"66", "FREQUENCY_SWITCH", "00000", "00001"},
                                                         {"6A", "VIN_ON", "11110", "11110"},
                                                         {"6C", "VIN_OFF", "11110", "11110"},
                                                         {"70", "IOUT_CAL_GAIN", "11001", "11001"},
                                                         {"72", "IOUT_CAL_OFFSET", "11110", "11110"},
                                                         {"8C", "IOUT_OC_FAULT_LIMIT", "00001", "00001"},
                                                         {"94", "IOUT_OC_WARN_LIMIT", "00001", "00001"},
                                                         {"9E", "OT_FAULT_LIMIT", "00000", "00000"},
                                                         {"A2", "OT_WARN_LIMIT", "00000", "00000"},
                                                         {"AA", "VIN_OV_FAULT_LIMIT", "11100", "11100"},
                                                         {"B0", "VIN_UV_WARN_LIMIT", "11100", "11100"},
                                                         {"BA", "IIN_OC_WARN_LIMIT", "11111", "11111"},
                                                         {"C0", "TON_DELAY", "11111", "11111"},
                                                         {"C2", "TON_RISE", "11110", "11110"},
                                                         {"C4", "TON_MAX_FAULT", "11110", "11110"},
                                                         {"C8", "TOFF_DELAY", "11111", "11111"},
                                                         {"CA", "TOFF_FALL", "11110", "11110"},
                                                         {"19E", "RESET_TRANSITION_RATE", "11101", "11101"}}
                Dim cmdByte As Integer
                Dim cmdExp As String
                Dim result As Boolean = True
                Dim strResult As String = ""
                For i As Integer = 0 To registerMap1.GetUpperBound(0)
                    cmdByte = CInt("&H" & registerMap1(i, 0))
                    cmdExp = Hex2Bin(Device(deviceIndex).Buffer(1536 + cmdByte + 1), -1).Substring(0, 5)
                    If cmdExp <> registerMap1(i, 2) And cmdExp <> registerMap1(i, 3) Then
                        result = False
                        strResult &= "* Incorrect " & registerMap1(i, 1) & " exponent value 0x" & Bin2Hex(cmdExp & "000") & " in register 0x" & Hex(1536 + cmdByte + 1) & ". The correct value is changed to 0x" & Bin2Hex(registerMap1(i, 3) & "000") & vbCrLf & vbCrLf
                        Dim cmdDat As String = Hex2Bin(Device(deviceIndex).Buffer(1536 + cmdByte + 1), -1).Substring(5)
                        Device(deviceIndex).Buffer(1536 + cmdByte + 1) = Bin2Hex(registerMap1(i, 3) & cmdDat).PadLeft(2, "0")
                    End If
                    cmdExp = Hex2Bin(Device(deviceIndex).Buffer(2560 + cmdByte + 1), -1).Substring(0, 5)
                    If cmdExp <> registerMap1(i, 2) And cmdExp <> registerMap1(i, 3) Then
                        result = False
                        strResult &= "* Incorrect " & registerMap1(i, 1) & " exponent value 0x" & Bin2Hex(cmdExp & "000") & " in register 0x" & Hex(2560 + cmdByte + 1) & ". The correct value is changed to 0x" & Bin2Hex(registerMap1(i, 3) & "000") & vbCrLf & vbCrLf
                        Dim cmdDat As String = Hex2Bin(Device(deviceIndex).Buffer(2560 + cmdByte + 1), -1).Substring(5)
                        Device(deviceIndex).Buffer(2560 + cmdByte + 1) = Bin2Hex(registerMap1(i, 3) & cmdDat).PadLeft(2, "0")
                    End If
                Next i
                If result = False Then MsgBox(strResult, MsgBoxStyle.Information)

        End Select
    End Sub

End Module
