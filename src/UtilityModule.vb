' Reads a register from the currently selected device and turns its raw integer value into text,
' choosing the read method and the decoder by the device's family string. Register descriptors are
' built from string fields by SetRegister, and a private helper converts a packed load-line code
' into a resistance-like value.
Imports Microsoft.VisualBasic
Imports System
Imports System.Math
Imports System.IO.Ports

Partial Module UtilityModule

    ''' <summary>
    ''' Both reads use the global SelectedDeviceIndex; a family in neither list leaves regVal at 0,
    ''' which is still passed on to be decoded.
    ''' </summary>
    Function DecodeRegister(ByVal register As stRegisterList) As String
        Dim regVal As Integer

        ' Word-wide reads for most families, a single register read for Manhattan.
        Select Case Device(SelectedDeviceIndex).Family
            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley", "Brother"

                regVal = GetWordRegisterValue(SelectedDeviceIndex, register)

            Case "Manhattan"
                regVal = GetRegisterValue(SelectedDeviceIndex, register)
        End Select


        Return DecodeRegisterValue(Device(SelectedDeviceIndex).Family, register.Name, regVal)

    End Function

    ''' <summary>
    ''' CInt throws on any address, offset or length string that is not numeric.
    ''' </summary>
    Public Function SetRegister(ByVal name As String, _
                               ByVal address As String, _
                               ByVal offset As String, _
                               ByVal length As String) As stRegisterList

        Return New stRegisterList With {.Name = name, _
                                        .Address = CInt(address), _
                                        .Offset = CInt(offset), _
                                        .Length = CInt(length)}

    End Function

    ''' <summary>
    ''' Each family, or its revision pair, goes to its own decoder; an unlisted family falls through
    ''' and returns Nothing.
    ''' </summary>
    Public Function DecodeRegisterValue(ByVal family As String, _
                            ByVal command As String, _
                            ByVal value As Integer, _
                            Optional ByVal regMap() As String = Nothing) As String

        Select Case family
            Case "Brother"
                Return DecodeRegisterValueBrother(family, command, value)
            Case "Evsanor", "EvsanorR1"
                Return DecodeRegisterValueEvsanor(family, command, value)
            Case "Manhattan"
                Return DecodeRegisterValueManhattan(family, command, value)
            Case "Saddleback", "SaddlebackR1"
                Return DecodeRegisterValueSaddleback(family, command, value, Nothing)
            Case "SugarloafR0"
                Return DecodeRegisterValueSugarloafR0(family, command, value)
            Case "SugarloafR1"
                Return DecodeRegisterValueSugarloafR1(family, command, value)
            Case "Rangeley"
                Return DecodeDeviceRegisterValue(family, command, value)

        End Select

        Return Nothing

    End Function
    
    Private Function CalculateLoadLineParameters(ByVal loadLineVal As Integer, strLoadType As String) As Single

        Dim loadLineBin As String                   'binary representation of the load line value
        Dim rcmo As Single                          'resistance across the current sense pins in ohms
        Dim alpha As Single, R As Single
        Dim Rt As Single

        ' The 7-bit code is split into a 3-bit exponent field (rcmo, 0 to 7) and a 4-bit mantissa
        ' (alpha, 0 to 15).
        loadLineBin = Int2Bin(loadLineVal, 7)
        rcmo = Bin2Int(loadLineBin.Substring(0, 3), False)
        alpha = Bin2Int(loadLineBin.Substring(3, 4), False)

        ' With rcmo=5 and alpha=3, a non-Bandpass load gives R = 19*2^-10 ≈ 0.01855, while
        ' Bandpass scales R 32 times smaller.
        If strLoadType = "Bandpass" Then
            R = (16 + alpha) * 2 ^ (rcmo - 20)
        Else
            R = (16 + alpha) * 2 ^ (rcmo - 15)
        End If

        ' For the example R, Rt ≈ 0.289; R peaks at 31*2^-8 ≈ 0.121, so 1 - R never reaches zero.
        Rt = 48 * R / ((1 - R) * Math.PI)
        Return Rt

        'phase current = (alpha / (1 - alpha)*(48 / pi) In volts
        'in volts, divide by Rt for Amps

    End Function

End Module
