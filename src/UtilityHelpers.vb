Imports System.Text

Partial Module UtilityModule

#Region "Binary, hex and Boolean conversions"
    ' Bit strings are written MSB first: "00001010" is 10.

    ''' <summary>
    ''' Binary text to integer; with signed = True the text is read as two's complement of its own
    ''' length ("11111" = -1).
    ''' </summary>
    Public Function Bin2Int(ByVal binary As String, Optional ByVal signed As Boolean = False) As Integer
        Dim value As Long = 0
        For Each c As Char In binary
            value = value * 2 + If(c = "1"c, 1, 0)
        Next
        If signed AndAlso binary.Length > 0 AndAlso binary.Chars(0) = "1"c Then value -= 1L << binary.Length
        Return CInt(value)
    End Function

    Public Function Sbin2Int(ByVal binary As String) As Integer
        Return Bin2Int(binary, True)
    End Function

    ''' <summary>
    ''' Integer to binary text of the given width, keeping the low bits (a negative value gives its
    ''' two's complement). With width -1 the shortest text is returned.
    ''' </summary>
    Public Function Int2Bin(ByVal value As Long, Optional ByVal width As Integer = -1) As String
        If width < 0 Then Return Convert.ToString(value, 2)
        If width < 64 Then value = value And ((1L << width) - 1)
        Return Convert.ToString(value, 2).PadLeft(width, "0"c)
    End Function

    Public Function Byte2Bin(ByVal value As Byte) As String
        Return Convert.ToString(value, 2).PadLeft(8, "0"c)
    End Function

    Public Function Sbin2Sng(ByVal binary As String) As Single
        Return Bin2Int(binary, True)
    End Function

    Public Function Sng2Bin(ByVal value As Single, ByVal width As Integer) As String
        Return Int2Bin(CLng(value), width)
    End Function

    Public Function Hex2Int(ByVal hex As String) As Integer
        Return Convert.ToInt32(hex, 16)
    End Function

    ''' <summary>
    ''' Hex text to binary text, four bits per hex digit; digits > 0 pads the result to that many
    ''' hex digits ("A", 2 gives "00001010").
    ''' </summary>
    Public Function Hex2Bin(ByVal hex As String, Optional ByVal digits As Integer = -1) As String
        Dim result As New StringBuilder
        For Each c As Char In hex
            result.Append(Convert.ToString(Convert.ToInt32(c.ToString, 16), 2).PadLeft(4, "0"c))
        Next
        If digits > 0 Then Return result.ToString.PadLeft(digits * 4, "0"c)
        Return result.ToString
    End Function

    ''' <summary>
    ''' Binary text to upper-case hex text, one digit per four bits ("00001010" gives "0A").
    ''' </summary>
    Public Function Bin2Hex(ByVal binary As String) As String
        Dim digits As Integer = (binary.Length + 3) \ 4
        Dim padded As String = binary.PadLeft(digits * 4, "0"c)
        Dim result As New StringBuilder
        For i As Integer = 0 To digits - 1
            result.Append(Convert.ToInt32(padded.Substring(i * 4, 4), 2).ToString("X"))
        Next
        Return result.ToString
    End Function

    Public Function Bin2Byte(ByVal binary As String) As Byte
        Return CByte(Bin2Int(binary, False))
    End Function

    Public Function Bln2Int(ByVal value As Boolean) As Integer
        Return If(value, 1, 0)
    End Function

    Public Function Int2Bln(ByVal value As Integer) As Boolean
        Return value <> 0
    End Function

    Public Function Bln2Str(ByVal value As Boolean) As String
        Return If(value, "1", "0")
    End Function

    Public Function Str2Bln(ByVal value As String) As Boolean
        Return value = "1"
    End Function

    Public Function Bln2Byte(ByVal value As Boolean) As Byte
        Return If(value, CByte(1), CByte(0))
    End Function

    ''' <summary>
    ''' Two's complement of binary text at the same width (invert, add one).
    ''' </summary>
    Public Function TwosComplement(ByVal binary As String) As String
        Return Int2Bin(Bin2Int(Negate(binary), False) + 1, binary.Length)
    End Function

    ''' <summary>
    ''' Inverts every bit of binary text.
    ''' </summary>
    Public Function Negate(ByVal binary As String) As String
        Dim result As New StringBuilder
        For Each c As Char In binary
            result.Append(If(c = "1"c, "0"c, "1"c))
        Next
        Return result.ToString
    End Function

    ''' <summary>
    ''' Text of a zero-terminated ASCII byte array.
    ''' </summary>
    Public Function ConvertToVBString(ByVal bytes() As Byte) As String
        Dim length As Integer = Array.IndexOf(bytes, CByte(0))
        If length < 0 Then length = bytes.Length
        Return Encoding.ASCII.GetString(bytes, 0, length)
    End Function
#End Region

#Region "CRC"
    ''' <summary>
    ''' SMBus packet error code of the first count bytes: CRC-8, polynomial x^8+x^2+x+1 (&amp;H07),
    ''' initial value 0, MSB first.
    ''' </summary>
    Public Function CRC8(ByVal data() As Byte, ByVal count As Integer) As Byte
        Dim crc As Integer = 0
        For i As Integer = 0 To count - 1
            crc = crc Xor data(i)
            For bit As Integer = 0 To 7
                If (crc And &H80) <> 0 Then
                    crc = ((crc << 1) Xor &H7) And &HFF
                Else
                    crc = (crc << 1) And &HFF
                End If
            Next
        Next
        Return CByte(crc)
    End Function

    ''' <summary>
    ''' CRC-32 (IEEE 802.3) of the first count text lines, each taken as its ASCII bytes followed by
    ''' CR LF, as the lines stand in the file below the //CRC32 line.
    ''' </summary>
    Public Function CalculateCRC32(ByVal lines() As String, ByVal count As Integer) As UInteger
        Dim crc As UInteger = &HFFFFFFFFUI
        For i As Integer = 0 To count - 1
            For Each b As Byte In Encoding.ASCII.GetBytes(lines(i) & vbCrLf)
                crc = crc Xor b
                For bit As Integer = 0 To 7
                    If (crc And 1UI) <> 0 Then
                        crc = (crc >> 1) Xor &HEDB88320UI
                    Else
                        crc >>= 1
                    End If
                Next
            Next
        Next
        Return Not crc
    End Function
#End Region

#Region "PMBus linear data formats"
    ''' <summary>
    ''' VOUT_MODE exponent in use, kept by PMBusDecode between commands.
    ''' </summary>
    Public VoutExponent As Single

    ''' <summary>
    ''' LINEAR11 value of a two-byte word (low byte first): a 5-bit signed exponent above an 11-bit
    ''' signed mantissa.
    ''' </summary>
    Public Function LinearDataFormat2Value(ByVal data() As Byte) As Single
        Dim word As String = Byte2Bin(data(1)) & Byte2Bin(data(0))
        Return CSng(Bin2Int(word.Substring(5), True) * 2 ^ Bin2Int(word.Substring(0, 5), True))
    End Function

    ''' <summary>
    ''' LINEAR16 value of a two-byte word (low byte first) with the VOUT_MODE exponent.
    ''' </summary>
    Public Function LinearDataFormat2Vout(ByVal data() As Byte, ByVal exponent As Integer, ByVal signed As Boolean) As Single
        Return CSng(Bin2Int(Byte2Bin(data(1)) & Byte2Bin(data(0)), signed) * 2 ^ exponent)
    End Function
#End Region

#Region "Help text"
    Public Sub AppendRegularText(ByVal box As RichTextBox, ByVal text As String)
        AppendStyledText(box, text, FontStyle.Regular)
    End Sub

    Public Sub AppendBoldText(ByVal box As RichTextBox, ByVal text As String)
        AppendStyledText(box, text, FontStyle.Bold)
    End Sub

    Private Sub AppendStyledText(ByVal box As RichTextBox, ByVal text As String, ByVal style As FontStyle)
        Dim start As Integer = box.TextLength
        box.AppendText(text)
        box.Select(start, box.TextLength - start)
        box.SelectionFont = New Font(box.Font, style)
        box.Select(box.TextLength, 0)
    End Sub
#End Region

End Module
