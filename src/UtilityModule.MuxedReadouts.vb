' Turns raw readings cached per device into display strings for the user interface. DecodeMuxedRO
' compares the requested register descriptor against each known MuxedRO entry to pick a scaling.
' Whole-byte readings are parsed straight from the hex text stored at the descriptor's Address.
' Packed fields go through GetMuxedROValue, which cuts the descriptor's Offset and Length out of a
' bit string. DecodeMinMax scales entries of the stored MinMax array, choosing factors by the
' selected device's Family. Both decoders read Device(SelectedDeviceIndex), so the selected index
' and the cached values must be set before either is called.
Option Explicit On
Imports System.IO.Ports
Imports System.Math

Partial Module UtilityModule

    ''' <summary>
    ''' Each branch owns its scaling and unit suffix, and the first condition that matches returns,
    ''' so a descriptor that satisfies several conditions is decoded by the earliest one.
    ''' </summary>
    Public Function DecodeMuxedRO(ByVal register As MuxedROModule.stMuxedRO) As String

        With register

            If register = MuxedRO.VIN1_SUPPLY Then

                ' Prefixing the cached text with "&H" makes CSng parse it as hexadecimal; "64" is
                ' 100, and 100 / 8 = 12.5 is shown as "12.50V".
                Return Format(CSng("&H" & Device(SelectedDeviceIndex).MuxedReadOnly(MuxedRO.VIN1_SUPPLY.Address)) / 8, "0.00") & "V" 'includes UI unit conversion

            ElseIf register = MuxedRO.VIN2_SUPPLY Then

                Return Format(CSng("&H" & Device(SelectedDeviceIndex).MuxedReadOnly(MuxedRO.VIN2_SUPPLY.Address)) / 8, "0.00") & "V"  'includes UI unit conversion

            ElseIf register = MuxedRO.V33_SUPPLY Then

                ' A full byte spread over 5 in 256 steps: "CC" is 204, and 204 * 5 / 256 = 3.984,
                ' displayed "3.98V".
                Return Format(CSng("&H" & Device(SelectedDeviceIndex).MuxedReadOnly(MuxedRO.V33_SUPPLY.Address)) * 5 / 256, "0.00") & "V"  'includes UI unit conversion

            ElseIf register = MuxedRO.VAUX_SUPPLY Then

                ' VauxDividerRatio is set elsewhere and divides the result, so it must be nonzero.
                ' With raw "80" (128) and a ratio of 0.25, 128 * 1.25 / 64 gives "2.50V".
                Return Format(CSng("&H" & Device(SelectedDeviceIndex).MuxedReadOnly(MuxedRO.VAUX_SUPPLY.Address)) * 1.25 / (256 * VauxDividerRatio), "0.00") & "V"  'includes UI unit conversion

            ElseIf register = MuxedRO.LOOP_1_VCPU Then

                ' One count is 1/64 V: "50" is 80, and 80 / 64 gives "1.250V".
                Return Format(CSng("&H" & Device(SelectedDeviceIndex).MuxedReadOnly(MuxedRO.LOOP_1_VCPU.Address)) / 64, "0.000") & "V" 'includes UI unit conversion

            ElseIf register = MuxedRO.LOOP_2_VCPU Then

                Return Format(CSng("&H" & Device(SelectedDeviceIndex).MuxedReadOnly(MuxedRO.LOOP_2_VCPU.Address)) / 64, "0.000") & "V" 'includes UI unit conversion

            ElseIf register = MuxedRO.LOOP_1_OUTPUT_CURRENT Then

                ' Loop 1 output current is shown at one ampere per count, while the loop 2 branch
                ' below halves the count; "1E" (30) reads "30.0A" here and "15.0A" on loop 2.
                Return Format(CSng("&H" & Device(SelectedDeviceIndex).MuxedReadOnly(MuxedRO.LOOP_1_OUTPUT_CURRENT.Address)), "##0.0") & "A"

            ElseIf register = MuxedRO.LOOP_2_OUTPUT_CURRENT Then

                Return Format(CSng("&H" & Device(SelectedDeviceIndex).MuxedReadOnly(MuxedRO.LOOP_2_OUTPUT_CURRENT.Address)) * 0.5, "##0.0") & "A"  'includes UI unit conversion

            ElseIf register = MuxedRO.TEMP1 Then

                ' No Format call is used, so the default Single text appears; "19" (25) becomes
                ' "25° C".
                Return CSng("&H" & Device(SelectedDeviceIndex).MuxedReadOnly(MuxedRO.TEMP1.Address).ToString) & "° C"

            ElseIf register = MuxedRO.TEMP2 Then

                Return CSng("&H" & Device(SelectedDeviceIndex).MuxedReadOnly(MuxedRO.TEMP2.Address).ToString) & "° C"

            ElseIf register = MuxedRO.LOOP_1_CURR_RATIO Then

                ' The ratio is in 1/256 steps: a Hex2Int result of 192 gives "0.7500", with no
                ' unit appended.
                Return Format(Hex2Int("&H" & Device(SelectedDeviceIndex).MuxedReadOnly(MuxedRO.LOOP_1_CURR_RATIO.Address)) / 256, "0.0000") 'includes UI unit conversion

            ElseIf register = MuxedRO.LOOP_2_CURR_RATIO Then

                Return Format(Hex2Int("&H" & Device(SelectedDeviceIndex).MuxedReadOnly(MuxedRO.LOOP_2_CURR_RATIO.Address)) / 256, "0.0000") 'includes UI unit conversion

            ElseIf register = MuxedRO.LOOP_1_INPUT_I Then

                ' Loop 1 uses 8 counts per ampere and loop 2 uses 16, so the same raw "20" (32)
                ' reads "4.000A" here and "2.000A" on loop 2.
                Return Format(CSng("&H" & Device(SelectedDeviceIndex).MuxedReadOnly(MuxedRO.LOOP_1_INPUT_I.Address)) / 8, "#0.000") & "A"  'includes UI unit conversion

            ElseIf register = MuxedRO.LOOP_2_INPUT_I Then

                Return Format(CSng("&H" & Device(SelectedDeviceIndex).MuxedReadOnly(MuxedRO.LOOP_2_INPUT_I.Address)) / 16, "#0.000") & "A"  'includes UI unit conversion

            ElseIf register = MuxedRO.LOOP_1_I_STARTUP_REF_CODE Then
            ElseIf register = MuxedRO.LOOP_2_I_STARTUP_REF_CODE Then

            ElseIf register = MuxedRO.LOOP_1_PS_MODE OrElse register = MuxedRO.LOOP_2_PS_MODE Then

                ' Only the packed field is read, not the whole byte; a field value of 3 yields
                ' "PS3".
                Return "PS" & GetMuxedROValue(SelectedDeviceIndex, register)

            ElseIf register = MuxedRO.LOOP_1_FAIL_CODE_NONSTICK OrElse register = MuxedRO.LOOP_2_FAIL_CODE_NONSTICK OrElse register = MuxedRO.LOOP_1_FAIL_CODE_STICKY OrElse register = MuxedRO.LOOP_2_FAIL_CODE_STICKY Then

                ' The extracted field value goes through Hex2Bin, so the display shows its bits
                ' rather than a number.
                Return Hex2Bin(GetMuxedROValue(SelectedDeviceIndex, register), -1)

            ElseIf register = MuxedRO.PIN_VALUE Then

                ' Option Strict is not turned on here, so the result is converted implicitly to
                ' the String return type.
                Return Hex2Int(GetMuxedROValue(SelectedDeviceIndex, register)) 'returns decimal value

            ElseIf register = MuxedRO.ADC_SADDR_2 OrElse register = MuxedRO.ADC_SADDR_1 Then

                Return Hex2Int(GetMuxedROValue(SelectedDeviceIndex, register))

            ElseIf register = MuxedRO.PI_FAULT Then

                Return Hex2Bin(GetMuxedROValue(SelectedDeviceIndex, register), -1)

            ElseIf register = MuxedRO.LOOP_2_PULSE_DELAY OrElse register = MuxedRO.LOOP_1_PULSE_DELAY Then

                ' Multiplying by 10 ^ 9 expresses the product in nanoseconds; a count of 48 gives
                ' 48 * 2.0833333333333335E-08 * 10^9, displayed "1000.000ns".
                Return Format(2.0833333333333335E-08 * Hex2Int(GetMuxedROValue(SelectedDeviceIndex, register)) * (10 ^ 9), "0.000") & "ns"  'includes UI unit conversion

            ElseIf register = MuxedRO.SYNC_CLK_PERIOD_GREATER Then

                ' The comparison yields a Boolean, which becomes the text "True" or "False" on
                ' return.
                Return GetMuxedROValue(SelectedDeviceIndex, register) <> 0

            ElseIf register = MuxedRO.FREQUENCY_ERROR_RATIO Then
            ElseIf register = MuxedRO.IN_RANGE Then

            ElseIf register = MuxedRO.VIN_STATUS Then

                Return Hex2Bin(GetMuxedROValue(SelectedDeviceIndex, register), -1)

            ElseIf register = MuxedRO.LOOP_1_EXT_TSEN OrElse register = MuxedRO.LOOP_2_EXT_TSEN OrElse register = MuxedRO.VAUX_LOW OrElse register = MuxedRO.VIN1_HIGH OrElse register = MuxedRO.VIN1_LOW OrElse register = MuxedRO.VIN2_HIGH OrElse register = MuxedRO.VIN2_LOW Then

                ' These fields return their raw value, converted to decimal text on return.
                Return GetMuxedROValue(SelectedDeviceIndex, register)

            ElseIf register = MuxedRO.LOOP_1_C_COMP_OUT OrElse register = MuxedRO.LOOP_2_C_COMP_OUT Then
            ElseIf register = MuxedRO.LOOP_1_PHASE_MULT_ANALOG Then

                ' Field values 0 to 2 map to named modes, and any other value is shown as
                ' "Reserved".
                Select Case GetMuxedROValue(SelectedDeviceIndex, register)
                    Case 0
                        Return ("Normal")
                    Case 1
                        Return ("Doubling")
                    Case 2
                        Return ("Quadrupling")
                    Case Else
                        Return ("Reserved")
                End Select

            ElseIf register = MuxedRO.SUBTRACTION_REF Then

            ElseIf register = MuxedRO.LOOP_1_LL_SCALE OrElse register = MuxedRO.LOOP_2_LL_SCALE Then

            End If
        End With

    End Function
    ''' <summary>
    ''' Reads the cached hex text at the descriptor's Address, expands it with Hex2Bin, then
    ''' converts Length characters starting at Offset with Bin2Int. Offset counts from the left end
    ''' of that string, so its meaning depends on the bit order Hex2Bin emits.
    ''' </summary>
    Public Function GetMuxedROValue(ByVal deviceIndex As Integer, ByVal register As MuxedROModule.stMuxedRO) As Integer
        Dim hexValue As String, binValue As String

        hexValue = Device(deviceIndex).MuxedReadOnly(register.Address)
        binValue = Hex2Bin(hexValue, -1)
        ' Substring throws ArgumentOutOfRangeException when Offset + Length runs past the end of
        ' the bit string, so each descriptor must fit inside the width Hex2Bin produces.
        GetMuxedROValue = Bin2Int(binValue.Substring(register.Offset, register.Length), False)

    End Function
    ''' <summary>
    ''' register is an index from 0 to 17 into the selected device's MinMax array. Neighbouring
    ''' pairs (0/1, 2/3 and so on) share a scale and unit, and the same stored value decodes
    ''' differently depending on Family.
    ''' </summary>
    Public Function DecodeMinMax(ByVal register As Integer) As String
        With Device(SelectedDeviceIndex)

            ' Family is compared against one literal, and every other value takes the Case Else
            ' scaling.
            Select Case .Family
                Case "LucasB"

                    Select Case register

                        Case 0
                            ' 2I ^ -7 is evaluated by ^ as a Double, 0.0078125, which treats the
                            ' entry as fixed point with 7 fraction bits: 12800 * 2^-7 = 100, shown
                            ' "100A".
                            Return Format(Device(SelectedDeviceIndex).MinMax(0) * (2I ^ -7), "##0") & "A"
                        Case 1
                            Return Format(Device(SelectedDeviceIndex).MinMax(1) * (2I ^ -7), "##0") & "A"
                        Case 2
                            Return Format(Device(SelectedDeviceIndex).MinMax(2) * (2I ^ -9), "#0.0") & "A"
                        Case 3
                            Return Format(Device(SelectedDeviceIndex).MinMax(3) * (2I ^ -9), "#0.0") & "A"
                        Case 4
                            Return Format(Device(SelectedDeviceIndex).MinMax(4) * (2I ^ -11), "#0.00") & "A"
                        Case 5
                            Return Format(Device(SelectedDeviceIndex).MinMax(5) * (2I ^ -11), "#0.00") & "A"
                        Case 6
                            Return Format(Device(SelectedDeviceIndex).MinMax(6) * (2I ^ -12), "#0.00") & "A"
                        Case 7
                            Return Format(Device(SelectedDeviceIndex).MinMax(7) * (2I ^ -12), "#0.00") & "A"
                        Case 8
                            ' Voltages carry 14 fraction bits: 13107 * 2^-14 is about 0.79999,
                            ' which rounds to "0.800V".
                            Return Format(Device(SelectedDeviceIndex).MinMax(8) * (2I ^ -14), "0.000") & "V"
                        Case 9
                            Return Format(Device(SelectedDeviceIndex).MinMax(9) * (2I ^ -14), "0.000") & "V"
                        Case 10
                            Return Format(Device(SelectedDeviceIndex).MinMax(10) * (2I ^ -14), "0.000") & "V"
                        Case 11
                            Return Format(Device(SelectedDeviceIndex).MinMax(11) * (2I ^ -14), "0.000") & "V"
                        Case 12
                            Return Format(Device(SelectedDeviceIndex).MinMax(12) * (2I ^ -11), "#0.00") & "V"
                        Case 13
                            Return Format(Device(SelectedDeviceIndex).MinMax(13) * (2I ^ -11), "#0.00") & "V"
                        Case 14
                            ' Temperatures carry 8 fraction bits: 6400 * 2^-8 = 25, shown
                            ' "25.00°C" with no space before C, unlike the other branch.
                            Return Format(Device(SelectedDeviceIndex).MinMax(14) * (2I ^ -8), "0.00") & "°C"
                        Case 15
                            Return Format(Device(SelectedDeviceIndex).MinMax(15) * (2I ^ -8), "0.00") & "°C"
                        Case 16
                            Return Format(Device(SelectedDeviceIndex).MinMax(16) * (2I ^ -8), "0.00") & "°C"
                        Case 17
                            Return Format(Device(SelectedDeviceIndex).MinMax(17) * (2I ^ -8), "0.00") & "°C"
                    End Select

                Case Else '"Chameleon"

                    Select Case register

                        Case 0
                            ' In this branch currents use 2, 0.5, 0.125 or 0.0625 amperes per
                            ' count, so a stored 50 at index 0 reads "100A".
                            Return Format(Device(SelectedDeviceIndex).MinMax(0) * 2I, "##0") & "A"
                        Case 1
                            Return Format(Device(SelectedDeviceIndex).MinMax(1) * 2I, "##0") & "A"
                        Case 2
                            Return Format(Device(SelectedDeviceIndex).MinMax(2) * 0.5, "#0.0") & "A"
                        Case 3
                            Return Format(Device(SelectedDeviceIndex).MinMax(3) * 0.5, "#0.0") & "A"
                        Case 4
                            Return Format(Device(SelectedDeviceIndex).MinMax(4) * 0.125, "#0.00") & "A"
                        Case 5
                            Return Format(Device(SelectedDeviceIndex).MinMax(5) * 0.125, "#0.00") & "A"
                        Case 6
                            Return Format(Device(SelectedDeviceIndex).MinMax(6) * 0.0625, "#0.00") & "A"
                        Case 7
                            Return Format(Device(SelectedDeviceIndex).MinMax(7) * 0.0625, "#0.00") & "A"
                        Case 8
                            ' Voltages here are 1/64 V per count (1/8 for indices 12 and 13): 80 /
                            ' 64 gives "1.250V".
                            Return Format(Device(SelectedDeviceIndex).MinMax(8) / 64, "0.000") & "V"
                        Case 9
                            Return Format(Device(SelectedDeviceIndex).MinMax(9) / 64, "0.000") & "V"
                        Case 10
                            Return Format(Device(SelectedDeviceIndex).MinMax(10) / 64, "0.000") & "V"
                        Case 11
                            Return Format(Device(SelectedDeviceIndex).MinMax(11) / 64, "0.000") & "V"
                        Case 12
                            Return Format(Device(SelectedDeviceIndex).MinMax(12) / 8, "#0.00") & "V"
                        Case 13
                            Return Format(Device(SelectedDeviceIndex).MinMax(13) / 8, "#0.00") & "V"
                        Case 14
                            ' Temperatures are whole counts printed as they are, with a space
                            ' before C.
                            Return Device(SelectedDeviceIndex).MinMax(14).ToString & "° C"
                        Case 15
                            Return Device(SelectedDeviceIndex).MinMax(15).ToString & "° C"
                        Case 16
                            Return Device(SelectedDeviceIndex).MinMax(16).ToString & "° C"
                        Case 17
                            Return Device(SelectedDeviceIndex).MinMax(17).ToString & "° C"

                    End Select

            End Select

        End With

    End Function

End Module
