' Provides device-family helpers and value checks used before register writes: it clears the
' combined CD and internal driver flags for listed families, asks the user to confirm phase counts
' above a loop's maximum, clamps values onto TrackBar and NumericUpDown controls, ANDs hex digit
' pairs, turns period codes into switching frequencies and computes a parity bit. The validation
' routines read the selected device through Device and SelectedDeviceIndex and report their
' verdict only by setting the shared ValidValue. The Lucas check also needs Loop1Phase and
' Loop2Phase filled before it runs.
Imports BelbeTia.GlobalVariables
Imports System.String
Imports System.Math
Imports BelbeTia.FileHandling
Partial Module UtilityModule
    ''' <summary>
    ''' Lookup tables indexed by the loops_configuration value; each entry is parsed with CInt as
    ''' the phase count requested for loop A (Loop1Phase) or loop B (Loop2Phase).
    ''' </summary>
    Public Loop1Phase As String()
    Public Loop2Phase As String()
#Region "Update Combined CD and Internal Driver"
    ''' <summary>
    ''' Every listed family ends with CombinedCD False; a family not listed keeps whatever
    ''' CombinedCD already held.
    ''' </summary>
    Public Sub UpdateCombinedCD(ByVal DeviceIndex As Integer)
        Select Case Device(DeviceIndex).Family
            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                Device(DeviceIndex).CombinedCD = False

            Case "Lucas", "LucasB"
                Device(DeviceIndex).CombinedCD = False

            Case "Manhattan", "ManhattanSVID"
                Device(DeviceIndex).CombinedCD = False
        End Select
    End Sub
    ''' <summary>
    ''' Same family grouping as UpdateCombinedCD; unlisted families keep their existing
    ''' InternalDriver value.
    ''' </summary>
    Public Sub UpdateInternalDriver(ByVal DeviceIndex As Integer)
        Select Case Device(DeviceIndex).Family
            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                Device(DeviceIndex).InternalDriver = False

            Case "Lucas", "LucasB"
                Device(DeviceIndex).InternalDriver = False

            Case "Manhattan", "ManhattanSVID"
                Device(DeviceIndex).InternalDriver = False
        End Select
    End Sub
#End Region
#Region "Value Validation Function"
    Public Sub ValueValidation(ByVal registerName As String, ByVal value As Integer)
        ' The family comes from the currently selected device, not from a parameter, so
        ' SelectedDeviceIndex must be set before this is called.
        Dim family = Device(GlobalVariables.SelectedDeviceIndex).Family
        ' Only the Evsanor families are dispatched. For any other family ValidValue keeps its
        ' previous value.
        Select Case family
            Case "Evsanor", "EvsanorR1"
                Call EvsanorRegmapValueValidation(registerName, value)
        End Select
    End Sub
    Public Sub EvsanorRegmapValueValidation(ByVal registerName As String, ByVal value As Integer)
        Dim ErrMsg As MsgBoxResult
        Select Case registerName
            ' The register holds a zero-based phase count, hence the +1: with a loop 1 maximum of
            ' 6, a value of 5 means 6 phases and passes, while 6 means 7 phases and triggers the
            ' prompt.
            Case "loop_1_phase_active_max"
                Dim loop1_max_phase = Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(0).MaxNumberofPhases
                Dim loop2_max_phase = Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(1).MaxNumberofPhases
                Dim LoopConfig = value + 1
                If LoopConfig > loop1_max_phase Then
                    ErrMsg = MsgBox("The maximum phase configuration for " & Device(GlobalVariables.SelectedDeviceIndex).PartNumber _
                                    & " is " & loop1_max_phase & "+" & loop2_max_phase & vbNewLine & "Continue to write?", MsgBoxStyle.YesNo)
                    ' Answering Yes lets the over-limit value through; only No sets ValidValue
                    ' False.
                    If ErrMsg = MsgBoxResult.Yes Then
                        ValidValue = True
                    Else
                        ValidValue = False
                    End If
                Else
                    ValidValue = True
                End If
            ' Checked against loop 2's limit only, though the prompt still shows both limits as
            ' "loop1+loop2".
            Case "loop_2_phase_active_max"
                Dim loop1_max_phase = Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(0).MaxNumberofPhases
                Dim loop2_max_phase = Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(1).MaxNumberofPhases
                Dim LoopConfig = value + 1
                If LoopConfig > loop2_max_phase Then
                    ErrMsg = MsgBox("The maximum phase configuration for " & Device(GlobalVariables.SelectedDeviceIndex).PartNumber _
                                    & " is " & loop1_max_phase & "+" & loop2_max_phase & vbNewLine & "Continue to write?", MsgBoxStyle.YesNo)
                    If ErrMsg = MsgBoxResult.Yes Then
                        ValidValue = True
                    Else
                        ValidValue = False
                    End If
                Else
                    ValidValue = True
                End If
            ' Registers without a rule always pass.
            Case Else
                ValidValue = True

        End Select
    End Sub
    Public Sub LucasRegmapValueValidation(ByVal registerName As String, ByVal value As Integer)
        Select Case registerName
            Case "loops_configuration"
                Dim ErrMsg As MsgBoxResult
                Dim loop1_max_phase = Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(0).MaxNumberofPhases 'Loop A
                ' Unlike the Evsanor check, value is an index into the phase tables rather than a
                ' count, so it must lie within Loop1Phase's bounds or an exception is raised.
                Dim PhaseSetting1 = CInt(Loop1Phase(value)) 'Number of phases requested
                If Device(GlobalVariables.SelectedDeviceIndex).NumberOfLoops = 2 Then
                    Dim loop2_max_phase = Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(1).MaxNumberofPhases 'Loop B
                    Dim PhaseSetting2 = CInt(Loop2Phase(value))
                    ' Or evaluates both sides; exceeding either loop's maximum is enough to
                    ' prompt.
                    If (PhaseSetting1 > loop1_max_phase) Or (PhaseSetting2 > loop2_max_phase) Then
                        ErrMsg = MsgBox("The maximum phase configuration for " & Device(GlobalVariables.SelectedDeviceIndex).PartNumber _
                                              & " is " & loop1_max_phase & "+" & loop2_max_phase & vbNewLine & "Continue to write?", MsgBoxStyle.YesNo)
                        If ErrMsg = MsgBoxResult.Yes Then
                            ValidValue = True
                        Else
                            ValidValue = False
                        End If
                    Else
                        ValidValue = True
                    End If
                Else
                    ' Single-loop devices show 0 as the second limit in the prompt.
                    ' Loop2Phase(value) is still read, so value must also be a valid index into
                    ' Loop2Phase.
                    Dim loop2_max_phase = 0
                    Dim PhaseSetting2 = CInt(Loop2Phase(value))
                    If (PhaseSetting1 > loop1_max_phase) Then
                        ErrMsg = MsgBox("The maximum phase configuration for " & Device(GlobalVariables.SelectedDeviceIndex).PartNumber _
                                              & " is " & loop1_max_phase & "+" & loop2_max_phase & vbNewLine & "Continue to write?", MsgBoxStyle.YesNo)
                        If ErrMsg = MsgBoxResult.Yes Then
                            ValidValue = True
                        Else
                            ValidValue = False
                        End If
                    Else
                        ValidValue = True
                    End If
                End If

            Case Else
                ValidValue = True
        End Select
    End Sub
#End Region
#Region "Max Value Setting"
    ''' <summary>
    ''' Out-of-range values are clamped to the nearer bound and a message is returned; in range, the
    ''' control gets CInt(value) and Nothing is returned. For example, with range 0 to 63, a value
    ''' of 70 sets 63 and returns the message.
    ''' </summary>
    Public Function SetValue(ByRef trk As TrackBar, ByVal value As Single) As String
        If value < trk.Minimum Then
            trk.Value = trk.Minimum
            Return "Register value is outside the range of valid values. Please click Apply."
        ElseIf value > trk.Maximum Then
            trk.Value = trk.Maximum
            Return "Register value is outside the range of valid values. Please click Apply."
        Else
            trk.Value = CInt(value)
            Return Nothing
        End If
    End Function
    ''' <summary>
    ''' Same clamping for NumericUpDown, also callable as an extension; in range, the Single is
    ''' stored as a Decimal without rounding to an integer.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()>
    Public Function SetValue(ByRef nud As NumericUpDown, ByVal value As Single) As String
        If value < nud.Minimum Then
            nud.Value = nud.Minimum
            Return "Register value is outside the range of valid values. Please click Apply."
        ElseIf value > nud.Maximum Then
            nud.Value = nud.Maximum
            Return "Register value is outside the range of valid values. Please click Apply."
        Else
            nud.Value = value
            Return Nothing
        End If
    End Function
#End Region
#Region " RegMask "
    ''' <summary>
    ''' ANDs the first two hex characters of each string digit by digit, for example "F3" and "5C"
    ''' give "50". Codes above 64 are taken as A–F (minus 55), others as 0–9 (minus 48), so only
    ''' uppercase letters decode correctly.
    ''' </summary>
    Function RegMask(ByVal Hex1 As String, ByVal Hex2 As String) As String
        Dim RegMaskStr As String = ""
        Dim Reg1Hex As String
        Dim Reg2Hex As String
        Dim Dec1 As Byte
        Dim Dec2 As Byte
        Dim loopCounter As Integer = 1
        Do
            Reg1Hex = Mid(Hex1, loopCounter, 1)
            If Asc(Reg1Hex) > 64 Then Dec1 = Asc(Reg1Hex) - 55 Else Dec1 = Asc(Reg1Hex) - 48
            Reg2Hex = Mid(Hex2, loopCounter, 1)
            If Asc(Reg2Hex) > 64 Then Dec2 = Asc(Reg2Hex) - 55 Else Dec2 = Asc(Reg2Hex) - 48
            ' Each digit is at most 15, so Hex yields one character and the result is always two
            ' characters.
            RegMaskStr &= Hex(Dec1 And Dec2)
            loopCounter += 1
        Loop While loopCounter <= 2
        Return RegMaskStr
    End Function
#End Region
#Region "Switching frequency related calculation"
    ''' <summary>
    ''' The first two characters of the 6-character binary string give Prediv and the last four give
    ''' Div. For "100101", Prediv is 2 and Div is 5, giving 1e9 / (21 × 4 × 20.833), about 571,438.
    ''' </summary>
    Public Function SwitchingFrequency(ByVal period As Integer) As Single
        Dim Prediv As Single
        Dim Div As Single
        Dim binaryNum = Int2Bin(period, 6)
        Prediv = Bin2Int(binaryNum.Substring(0, 2), False)
        Div = Bin2Int(binaryNum.Substring(2, 4), False)
        Return 1000000000 / ((16 + Div) * (2 ^ Prediv) * 20.833)
    End Function
    ''' <summary>
    ''' The Lucas variant uses a 5-character string with a 2-bit Prediv, a 3-bit Div, base 8 and the
    ''' factor 41.66. For "00000" the result is 1e9 / 333.28, about 3,000,480. period is ByRef but
    ''' is not modified.
    ''' </summary>
    Public Function SwitchingFrequencyLucas(ByRef period As Integer) As Single
        Dim Prediv As Single
        Dim Div As Single
        Dim binaryNum = Int2Bin(period, 5)
        Prediv = Bin2Int(binaryNum.Substring(0, 2), False)
        Div = Bin2Int(binaryNum.Substring(2, 3), False)
        Return 1000000000 / ((8 + Div) * (2 ^ Prediv) * 41.66)
    End Function
#End Region
    ''' <summary>
    ''' Returns "1" when the string has an odd count of '1' characters, so appending the result
    ''' makes the total even. For example, "1101" gives "1". Other characters are ignored, and an
    ''' empty string gives "0".
    ''' </summary>
    Public Function CalcSvidParity(ByVal binString As String) As String
        Dim numberOfOnes = 0
        Dim strLen = binString.Length
        For i As Integer = 0 To strLen - 1
            If binString.Substring(i, 1) = "1" Then numberOfOnes += 1
        Next
        If numberOfOnes Mod 2 = 1 Then
            Return "1"
        Else
            Return "0"
        End If
    End Function
End Module
