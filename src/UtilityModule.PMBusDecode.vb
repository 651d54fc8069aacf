' Turns the raw bytes read back for one PMBus command code into display text, picking a decoding
' for each code and, for some codes, by the Family of Device(SelectedDeviceIndex). Most numeric
' codes take one of two paths: a 16-bit word scaled by 2 raised to the module-level VoutExponent,
' or a Linear word split into a five-character exponent and an eleven-character mantissa.
' VoutExponent is shared state, since the &H20 case stores it and every VoutExponent-scaled case
' reads it. The &H20 reading must therefore be decoded before those voltage codes give the right
' volts, except on Manhattan, where each call resets it to -8. The &H86 and &H87 cases also keep
' the previous energy and sample counters in module state, so each of their results depends on the
' call before it.
Partial Module UtilityModule

#Region "PMBus Decoding"

    ''' <summary>
    ''' code selects the decoding, and data holds the bytes as read. Word values are low byte first,
    ''' and the code joins data(1)'s bits ahead of data(0)'s. Block-style codes such as &amp;H86,
    ''' &amp;H99 and &amp;H9A read from data(1) upward and never look at data(0).
    ''' </summary>
    Public Function PMBusDecode(ByVal code As Byte, ByVal data() As Byte) As String

        ' Has no starting value, so it stays Nothing unless a branch assigns it. That Nothing is
        ' what callers get for codes with no Case and for inner selects that match nothing.
        Dim tempString As String
        Dim nVoutExponent As String
        Dim Mantissa As String
        Dim DecodedValue As Single
        Dim IntegerValue As Integer
        ' Used only by &H86 and &H87, and reset to zero on every call; values kept between calls
        ' live in the LastEnergyCount and LastSampleCount variables instead.
        Dim EnergyCount As Single = 0
        Dim SampleCount As Integer = 0

        ' Runs before the Select on every call, so on Manhattan any exponent stored by an earlier
        ' &H20 decode is replaced by -8 before a voltage code is scaled. The &H20 case still
        ' overwrites it, but only until the next call.
        If Device(SelectedDeviceIndex).Family = "Manhattan" Then
            VoutExponent = -8.0F ' fixed at 2^(-8)
        End If

        ' Dispatch is on code alone; the same code decodes differently only through the family
        ' checks inside its own Case.
        Select Case code
            Case &H0
                ' Assigns the Byte straight to a String, so implicit conversion gives its decimal
                ' text, e.g. &H1F becomes "31".
                tempString = data(0)
            Case &H1
                ' The two family groups differ on a leading pair of "11": the first group treats
                ' "10" and "11" alike, while Manhattan handles only "10", so "11" there returns
                ' Nothing.
                Select Case Device(SelectedDeviceIndex).Family
                    Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                        ' Characters come from Byte2Bin's text of data(0), read left to right.
                        ' With data(0)=&H94 the text 10010100 gives "10" here, "01" for the next
                        ' pair and "0101" for the four after, which yields "Margin low ignore
                        ' fault".
                        Select Case Byte2Bin(data(0)).Substring(0, 2)
                            Case "00"
                                tempString = "Immediate Off"
                            Case "01"
                                tempString = "Soft Off"
                            Case "10", "11"
                                ' Only "00" and "11" in the next pair name the controller. "01"
                                ' and "10" fall to the four-character margin check, and
                                ' four-character values other than the four listed leave
                                ' tempString as Nothing.
                                If Byte2Bin(data(0)).Substring(2, 2) = "00" Then
                                    tempString = "On - PMBus in control"
                                ElseIf Byte2Bin(data(0)).Substring(2, 2) = "11" Then
                                    tempString = "On - AVS in control"
                                Else
                                    Select Case Byte2Bin(data(0)).Substring(2, 4)
                                        Case "0101"
                                            tempString = "Margin low ignore fault"
                                        Case "0110"
                                            tempString = "Margin low act on fault"
                                        Case "1001"
                                            tempString = "Margin high ignore fault"
                                        Case "1010"
                                            tempString = "Margin high act on fault"
                                    End Select
                                End If
                        End Select
                    Case "Manhattan"
                        Select Case Byte2Bin(data(0)).Substring(0, 2)
                            Case "00"
                                tempString = "Immediate Off"
                            Case "01"
                                tempString = "Soft Off"
                            Case "10"
                                ' Any pair other than "00", including "11", goes to the margin
                                ' check, so Manhattan has no AVS reading.
                                If Byte2Bin(data(0)).Substring(2, 2) = "00" Then
                                    tempString = "On"
                                Else
                                    Select Case Byte2Bin(data(0)).Substring(2, 4)
                                        Case "0101"
                                            tempString = "Margin low ignore fault"
                                        Case "0110"
                                            tempString = "Margin low act on fault"
                                        Case "1001"
                                            tempString = "Margin high ignore fault"
                                        Case "1010"
                                            tempString = "Margin high act on fault"
                                    End Select
                                End If
                        End Select
                End Select

            Case &H2
                ' Hex gives upper-case digits without leading zeros, and PadLeft brings a single
                ' digit to two, so &H5 shows as "0x05".
                tempString = "0x" & Hex(data(0)).PadLeft(2, "0")
            Case &H3
                tempString = ""
            Case &H4
                tempString = "0x" & Hex(data(0)).PadLeft(2, "0")
            Case &H10
                tempString = "0x" & Hex(data(0)).PadLeft(2, "0")
            Case &H11
                tempString = ""
            Case &H12
                tempString = ""
            Case &H19
                tempString = "0x" & Hex(data(0)).PadLeft(2, "0")
            Case &H1B
                ' Shows the third byte, data(2), rather than data(0).
                tempString = "0x" & Hex(data(2)).PadLeft(2, "0")

            Case &H20
                ' Keeps only the last five characters of the byte's binary text as the exponent
                ' and stores it in the module-level VoutExponent, which later voltage codes
                ' multiply by. For data(0)=&H17 this leaves 10111, which is -9 as a five-bit
                ' two's-complement value.
                VoutExponent = Sbin2Sng(Byte2Bin(data(0)).Substring(3, 5))
                tempString = VoutExponent.ToString()
            Case &H21
                ' data(1) is placed before data(0), making a 16-character high-byte-first
                ' mantissa. With data(1)=&H01 and data(0)=&H80 the value is 384, and with
                ' VoutExponent -8 that gives 384 x 2^-8 = 1.500 V.
                Mantissa = Byte2Bin(data(1)) + Byte2Bin(data(0))
                DecodedValue = Bin2Int(Mantissa, False) * (2 ^ VoutExponent)
                tempString = Format(DecodedValue, "0.000") + " V"
            Case &H22
                Mantissa = Byte2Bin(data(1)) + Byte2Bin(data(0))
                ' Reads the 16 bits with Sbin2Sng instead of Bin2Int, the same reader the Linear
                ' mantissas use; &H43, &H8B, &HD4 and &HDB do likewise.
                DecodedValue = Sbin2Sng(Mantissa) * (2 ^ VoutExponent)
                tempString = Format(DecodedValue, "0.000") + " V"
            Case &H24
                Mantissa = Byte2Bin(data(1)) + Byte2Bin(data(0))
                DecodedValue = Bin2Int(Mantissa, False) * (2 ^ VoutExponent)
                tempString = Format(DecodedValue, "0.000") + " V"
            Case &H25
                Mantissa = Byte2Bin(data(1)) + Byte2Bin(data(0))
                DecodedValue = Bin2Int(Mantissa, False) * (2 ^ VoutExponent)
                tempString = Format(DecodedValue, "0.000") + " V"
            Case &H26
                Mantissa = Byte2Bin(data(1)) + Byte2Bin(data(0))
                DecodedValue = Bin2Int(Mantissa, False) * (2 ^ VoutExponent)
                tempString = Format(DecodedValue, "0.000") + " V"
            Case &H27
                ' Linear layout used by most remaining numeric codes: the first five characters of
                ' data(1)'s text are the exponent, and its last three plus all of data(0) form the
                ' mantissa. For data(1)=&HF0 and data(0)=&H32, the exponent 11110 is -2 and the
                ' mantissa 00000110010 is 50, so the value is 50 x 2^-2 = 12.5.
                Mantissa = Byte2Bin(data(1)).Substring(5, 3) + Byte2Bin(data(0))
                nVoutExponent = Byte2Bin(data(1)).Substring(0, 5)
                DecodedValue = Sbin2Sng(Mantissa) * (2 ^ Sbin2Sng(nVoutExponent))   ' Direct format
                ' The exponent text picks how many decimals are shown, one more for each step from
                ' 0 down to -4, so the example above prints "12.50 mV/us". Any other exponent hits
                ' the empty Case Else and returns Nothing.
                Select Case nVoutExponent
                    Case "00000"
                        tempString = Format(DecodedValue, "0") + " mV/us"
                    Case "11111"
                        tempString = Format(DecodedValue, "0.0") + " mV/us"
                    Case "11110"
                        tempString = Format(DecodedValue, "0.00") + " mV/us"
                    Case "11101"
                        tempString = Format(DecodedValue, "0.000") + " mV/us"
                    Case "11100"
                        tempString = Format(DecodedValue, "0.0000") + " mV/us"
                    Case Else
                End Select

            Case &H28
                Mantissa = Byte2Bin(data(1)).Substring(5, 3) + Byte2Bin(data(0))
                nVoutExponent = Byte2Bin(data(1)).Substring(0, 5)
                ' Only this Linear case splits by family. The listed families read the exponent
                ' with Sbin2Int and scale by 0.01953125, so mantissa 512 at exponent 0 gives
                ' 10.000 mV/A; other families use the unscaled value.
                Select Case Device(SelectedDeviceIndex).Family
                    Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                        DecodedValue = (Bin2Int(Mantissa, False) * (2 ^ (Sbin2Int(nVoutExponent))) * 0.01953125) ' LSB:20mA
                    Case Else
                        DecodedValue = Bin2Int(Mantissa, False) * (2 ^ Sbin2Sng(nVoutExponent))   ' Direct format
                End Select
                tempString = Format(DecodedValue, "0.000") + " mV/A"
            Case &H29
                Mantissa = Byte2Bin(data(1)).Substring(5, 3) + Byte2Bin(data(0))
                nVoutExponent = Byte2Bin(data(1)).Substring(0, 5)
                DecodedValue = Sbin2Sng(Mantissa) * (2 ^ Sbin2Sng(nVoutExponent))   ' Direct format
                tempString = Format(DecodedValue, "0.000")
            Case &H2B
                Mantissa = Byte2Bin(data(1)) + Byte2Bin(data(0))
                DecodedValue = Bin2Int(Mantissa, False) * (2 ^ VoutExponent)
                tempString = Format(DecodedValue, "0.000") + " V"
            Case &H32
                tempString = ""
            Case &H33
                Mantissa = Byte2Bin(data(1)).Substring(5, 3) + Byte2Bin(data(0))
                nVoutExponent = Byte2Bin(data(1)).Substring(0, 5)
                DecodedValue = Sbin2Sng(Mantissa) * (2 ^ Sbin2Sng(nVoutExponent))   ' Direct format
                ' The "###0" pattern drops all decimals, so only whole kilohertz are shown.
                tempString = Format(DecodedValue, "###0") + " KHz"
            Case &H34
                ' The byte is copied into the Single DecodedValue and compared with the listed
                ' codes. Values 1 and 2 and anything above 5 reach the empty Case Else and return
                ' Nothing.
                DecodedValue = data(0)
                Select Case DecodedValue
                    Case &H0
                        tempString = "Max Efficiency"
                    Case &H3
                        tempString = "Max Power(PS0)"
                    Case &H4
                        tempString = "PS1 Mode"
                    Case &H5
                        tempString = "PS2 Mode"
                    Case Else
                End Select
            Case &H35
                Mantissa = Byte2Bin(data(1)).Substring(5, 3) + Byte2Bin(data(0))
                nVoutExponent = Byte2Bin(data(1)).Substring(0, 5)
                DecodedValue = Sbin2Sng(Mantissa) * (2 ^ Sbin2Sng(nVoutExponent))   ' Direct format
                tempString = Format(DecodedValue, "#0.000") + " V"
            Case &H36
                Mantissa = Byte2Bin(data(1)).Substring(5, 3) + Byte2Bin(data(0))
                nVoutExponent = Byte2Bin(data(1)).Substring(0, 5)
                DecodedValue = Sbin2Sng(Mantissa) * (2 ^ Sbin2Sng(nVoutExponent))   ' Direct format
                tempString = Format(DecodedValue, "#0.000") + " V"
            Case &H38
                ' Saddleback families add 1 to the Linear value and show four decimals with no
                ' unit. All other families multiply by 100 and show a percent, so a decoded 0.25
                ' becomes "1.2500" on Saddleback and "25.000 %" elsewhere.
                Select Case Device(SelectedDeviceIndex).Family
                    Case "Saddleback", "SaddlebackR1"
                        Mantissa = Byte2Bin(data(1)).Substring(5) + Byte2Bin(data(0))
                        nVoutExponent = Byte2Bin(data(1)).Substring(0, 5)
                        DecodedValue = (Sbin2Sng(Mantissa) * (2 ^ Sbin2Sng(nVoutExponent))) + 1
                        tempString = Format(DecodedValue, "#0.0000")
                    Case Else
                        Mantissa = Byte2Bin(data(1)).Substring(5, 3) + Byte2Bin(data(0))
                        nVoutExponent = Byte2Bin(data(1)).Substring(0, 5)
                        DecodedValue = (Sbin2Sng(Mantissa) * (2 ^ Sbin2Sng(nVoutExponent))) * 100
                        tempString = Format(DecodedValue, "#0.000") + " %"
                End Select

            Case &H39
                Mantissa = Byte2Bin(data(1)).Substring(5, 3) + Byte2Bin(data(0))
                nVoutExponent = Byte2Bin(data(1)).Substring(0, 5)
                DecodedValue = Sbin2Sng(Mantissa) * (2 ^ Sbin2Sng(nVoutExponent))   ' Direct format
                tempString = Format(DecodedValue, "#0.000") + " A"
            Case &H40
                Mantissa = Byte2Bin(data(1)) + Byte2Bin(data(0))
                DecodedValue = Bin2Int(Mantissa, False) * (2 ^ VoutExponent)
                tempString = Format(DecodedValue, "0.000") + " V"

            Case &H41
                ' Only &H0 and &H80 are named, and every other byte reads as "Invalid setting";
                ' &H45, &H56 and &H63 follow the same rule.
                Select Case data(0)
                    Case &H0
                        tempString = "Ignore"
                    Case &H80
                        tempString = "Shutdown"
                    Case Else
                        tempString = "Invalid setting"
                End Select

            Case &H42
                Mantissa = Byte2Bin(data(1)) + Byte2Bin(data(0))
                DecodedValue = Bin2Int(Mantissa, False) * (2 ^ VoutExponent)
                tempString = Format(DecodedValue, "0.000") + " V"
            Case &H43
                Mantissa = Byte2Bin(data(1)) + Byte2Bin(data(0))
                DecodedValue = Sbin2Sng(Mantissa) * (2 ^ VoutExponent)
                tempString = Format(DecodedValue, "0.000") + " V"
            Case &H44
                Mantissa = Byte2Bin(data(1)) + Byte2Bin(data(0))
                DecodedValue = Bin2Int(Mantissa, False) * (2 ^ VoutExponent)
                tempString = Format(DecodedValue, "0.000") + " V"
            Case &H45
                Select Case data(0)
                    Case &H0
                        tempString = "Ignore"
                    Case &H80
                        tempString = "Shutdown"
                    Case Else
                        tempString = "Invalid setting"
                End Select
            Case &H46
                Mantissa = Byte2Bin(data(1)).Substring(5, 3) + Byte2Bin(data(0))
                nVoutExponent = Byte2Bin(data(1)).Substring(0, 5)
                DecodedValue = Sbin2Sng(Mantissa) * (2 ^ Sbin2Sng(nVoutExponent))   ' Direct format
                tempString = Format(DecodedValue, "##0.000") + " A"
            Case &H47
                ' Each family group has its own byte table. The Evsanor-type list has no entry for
                ' &H0, which Saddleback shows as constant current limit. Only Manhattan has a Case
                ' Else, so an unlisted byte on the other families, or a family not named here,
                ' returns Nothing.
                Select Case Device(SelectedDeviceIndex).Family
                    Case "Evsanor", "EvsanorR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                        Select Case data(0)
                            Case &HC0
                                tempString = "Shutdown"
                            Case &HF0
                                tempString = "Hiccup 6 times, then shutdown" ' 6 times, -- hardware default(Evsanor and Saddleback)
                            Case &HF8
                                tempString = "Hiccup forever"
                        End Select
                    Case "Saddleback", "SaddlebackR1"
                        Select Case data(0)
                            Case &H0
                                tempString = "Constant Current Limit"
                            Case &HC0
                                tempString = "Shutdown"
                            Case &HF0
                                tempString = "Hiccup 6 times, then shutdown" ' 6 times, -- hardware default(Evsanor and Saddleback)
                            Case &HF8
                                tempString = "Hiccup forever"
                        End Select
                    Case "Manhattan"
                        Select Case data(0)
                            Case &H80
                                tempString = "8 pulses, latched off"
                            Case &HB8
                                tempString = "8 pulses, retry after 20ms"
                            Case Else
                                tempString = "Invalid Settings"
                        End Select
                End Select
            Case &H4A
                Mantissa = Byte2Bin(data(1)).Substring(5, 3) + Byte2Bin(data(0))
                nVoutExponent = Byte2Bin(data(1)).Substring(0, 5)
                DecodedValue = Sbin2Sng(Mantissa) * (2 ^ Sbin2Sng(nVoutExponent))
                tempString = Format(DecodedValue, "##0.000") + " A"

            Case &H4F
                Mantissa = Byte2Bin(data(1)).Substring(5, 3) + Byte2Bin(data(0))
                nVoutExponent = Byte2Bin(data(1)).Substring(0, 5)
                DecodedValue = Sbin2Sng(Mantissa) * (2 ^ Sbin2Sng(nVoutExponent))
                ' Families outside the list never show less than 64 °C: a decoded 40 prints "64
                ' °C", while 85 prints as it is. &H51 applies the same floor.
                Select Case Device(SelectedDeviceIndex).Family
                    Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                        tempString = Format(DecodedValue, "##0") + " °C"
                    Case Else
                        If DecodedValue < 64 Then
                            tempString = Format(64, "##0") + " °C"
                        Else
                            tempString = Format(DecodedValue, "##0") + " °C"
                        End If
                End Select

            Case &H50
                ' Accepts &HC0 as auto-start, on top of the two values the other response codes
                ' accept.
                Select Case data(0)
                    Case &H0
                        tempString = "Ignore"
                    Case &H80
                        tempString = "Shutdown"
                    Case &HC0
                        tempString = "Auto-start"
                    Case Else
                        tempString = "Invalid setting"
                End Select

            Case &H51
                Mantissa = Byte2Bin(data(1)).Substring(5, 3) + Byte2Bin(data(0))
                nVoutExponent = Byte2Bin(data(1)).Substring(0, 5)
                DecodedValue = Sbin2Sng(Mantissa) * (2 ^ Sbin2Sng(nVoutExponent))
                Select Case Device(SelectedDeviceIndex).Family
                    Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                        tempString = Format(DecodedValue, "##0") + " °C"
                    Case Else
                        If DecodedValue < 64 Then
                            tempString = Format(64, "##0") + " °C"
                        Else
                            tempString = Format(DecodedValue, "##0") + " °C"
                        End If
                End Select

            Case &H55
                Mantissa = Byte2Bin(data(1)).Substring(5, 3) + Byte2Bin(data(0))
                nVoutExponent = Byte2Bin(data(1)).Substring(0, 5)
                DecodedValue = Sbin2Sng(Mantissa) * (2 ^ Sbin2Sng(nVoutExponent))
                tempString = Format(DecodedValue, "#0.000") + " V"
            Case &H56
                Select Case data(0)
                    Case &H0
                        tempString = "Ignore"
                    Case &H80
                        tempString = "Shutdown"
                    Case Else
                        tempString = "Invalid setting"
                End Select

            Case &H58
                Mantissa = Byte2Bin(data(1)).Substring(5, 3) + Byte2Bin(data(0))
                nVoutExponent = Byte2Bin(data(1)).Substring(0, 5)
                DecodedValue = Sbin2Sng(Mantissa) * (2 ^ Sbin2Sng(nVoutExponent))
                tempString = Format(DecodedValue, "#0.00") + " V"
            Case &H5B
                Mantissa = Byte2Bin(data(1)).Substring(5, 3) + Byte2Bin(data(0))
                nVoutExponent = Byte2Bin(data(1)).Substring(0, 5)
                DecodedValue = Sbin2Sng(Mantissa) * (2 ^ Sbin2Sng(nVoutExponent))
                tempString = Format(DecodedValue, "##0.00") + " A"
            Case &H5D
                Mantissa = Byte2Bin(data(1)).Substring(5, 3) + Byte2Bin(data(0))
                nVoutExponent = Byte2Bin(data(1)).Substring(0, 5)
                DecodedValue = Sbin2Sng(Mantissa) * (2 ^ Sbin2Sng(nVoutExponent))
                tempString = Format(DecodedValue, "##0.00") + " A"
            Case &H5E
                Mantissa = Byte2Bin(data(1)) + Byte2Bin(data(0))
                DecodedValue = Bin2Int(Mantissa, False) * (2 ^ VoutExponent)
                tempString = Format(DecodedValue, "0.000") + " V"
            Case &H5F
                Mantissa = Byte2Bin(data(1)) + Byte2Bin(data(0))
                DecodedValue = Bin2Int(Mantissa, False) * (2 ^ VoutExponent)
                tempString = Format(DecodedValue, "0.000") + " V"
            Case &H60
                Mantissa = Byte2Bin(data(1)).Substring(5, 3) + Byte2Bin(data(0))
                nVoutExponent = Byte2Bin(data(1)).Substring(0, 5)
                ' Unlike &H61 and the other timing codes, the mantissa here goes through Bin2Int
                ' rather than Sbin2Sng.
                DecodedValue = Bin2Int(Mantissa, False) * (2 ^ Sbin2Sng(nVoutExponent))
                tempString = Format(DecodedValue, "##0.0") + " ms"
            Case &H61
                Mantissa = Byte2Bin(data(1)).Substring(5, 3) + Byte2Bin(data(0))
                nVoutExponent = Byte2Bin(data(1)).Substring(0, 5)
                DecodedValue = Sbin2Sng(Mantissa) * (2 ^ Sbin2Sng(nVoutExponent))
                tempString = Format(DecodedValue, "##0.0") + " ms"
            Case &H62
                Mantissa = Byte2Bin(data(1)).Substring(5, 3) + Byte2Bin(data(0))
                nVoutExponent = Byte2Bin(data(1)).Substring(0, 5)
                DecodedValue = Sbin2Sng(Mantissa) * (2 ^ Sbin2Sng(nVoutExponent))
                tempString = Format(DecodedValue, "##0.000") + " ms"
            Case &H63
                Select Case data(0)
                    Case &H0
                        tempString = "Ignore"
                    Case &H80
                        tempString = "Shutdown"
                    Case Else
                        tempString = "Invalid setting"
                End Select
            Case &H64
                Mantissa = Byte2Bin(data(1)).Substring(5, 3) + Byte2Bin(data(0))
                nVoutExponent = Byte2Bin(data(1)).Substring(0, 5)
                DecodedValue = Sbin2Sng(Mantissa) * (2 ^ Sbin2Sng(nVoutExponent))
                tempString = Format(DecodedValue, "##0.0") + " ms"
            Case &H65
                Mantissa = Byte2Bin(data(1)).Substring(5, 3) + Byte2Bin(data(0))
                nVoutExponent = Byte2Bin(data(1)).Substring(0, 5)
                DecodedValue = Sbin2Sng(Mantissa) * (2 ^ Sbin2Sng(nVoutExponent))
                tempString = Format(DecodedValue, "##0.0") + " ms"
            Case &H6A
                Mantissa = Byte2Bin(data(1)).Substring(5, 3) + Byte2Bin(data(0))
                nVoutExponent = Byte2Bin(data(1)).Substring(0, 5)
                DecodedValue = Sbin2Sng(Mantissa) * (2 ^ Sbin2Sng(nVoutExponent))
                ' The & operator uses the default Single-to-string conversion, so the number of
                ' decimals shown varies with the value; &H6B does the same.
                tempString = DecodedValue & " W"
            Case &H6B
                Mantissa = Byte2Bin(data(1)).Substring(5, 3) + Byte2Bin(data(0))
                nVoutExponent = Byte2Bin(data(1)).Substring(0, 5)
                DecodedValue = Sbin2Sng(Mantissa) * (2 ^ Sbin2Sng(nVoutExponent))
                tempString = DecodedValue & " W"
            Case &H78
                tempString = "0x" & Hex(data(0)).PadLeft(2, "0")
            Case &H79
                ' Two bytes, high first: data(1)=&H08 and data(0)=&H02 show as "0x0802".
                tempString = "0x" + Hex(data(1)).PadLeft(2, "0") + Hex(data(0)).PadLeft(2, "0")
            Case &H7A
                tempString = "0x" & Hex(data(0)).PadLeft(2, "0")
            Case &H7B
                tempString = "0x" & Hex(data(0)).PadLeft(2, "0")
            Case &H7C
                tempString = "0x" & Hex(data(0)).PadLeft(2, "0")
            Case &H7D
                tempString = "0x" & Hex(data(0)).PadLeft(2, "0")
            Case &H7E
                tempString = "0x" & Hex(data(0)).PadLeft(2, "0")
            Case &H80
                tempString = "0x" & Hex(data(0)).PadLeft(2, "0")
            Case &H86
                ' Builds a 24-bit sample count from data(4) to data(6), with data(6) most
                ' significant. &H87 builds the same number by joining the three binary texts.
                SampleCount = data(6) * &H10000 + data(5) * &H100 + data(4)
                ' The unadjusted count is kept so that the next call compares against the device's
                ' own counter, not the wrap-adjusted one.
                Dim RawSampleCount As Integer = SampleCount
                ' A count lower than last time is taken as the counter wrapping at MaxSampleCount.
                ' The count is extended past the wrap and the old reference is set to zero, so the
                ' divisor becomes MaxSampleCount - previous + current; with previous 900 and
                ' current 50, that is MaxSampleCount - 850.
                If SampleCount < LastSampleCountIn Then
                    SampleCount = (MaxSampleCount - LastSampleCountIn) + SampleCount
                    LastSampleCountIn = 0
                End If
                ' Energy is data(3) times MaxDirectFormatValue plus the 16-bit value of data(2)
                ' and data(1), high byte first.
                Dim MantissaEnergy As Single = Bin2Int(Byte2Bin(data(2)) & Byte2Bin(data(1)), False)
                Dim MSB As Integer = Bin2Int(Byte2Bin(data(3)), False)
                EnergyCount = MSB * MaxDirectFormatValue + MantissaEnergy
                ' Average power is the energy change divided by the sample change since the
                ' previous read, so energy up by 5000 over 200 samples gives "25.000 W". Equal
                ' sample counts make the divisor zero, and VB's floating-point / then gives
                ' infinity or NaN rather than an exception.
                Dim Power As Single = (EnergyCount - LastEnergyCountIn) / (SampleCount - LastSampleCountIn)
                ' Both last values are updated only after the division, which needs the old ones.
                ' Input and output keep separate counters, so reading one never shifts the other's
                ' deltas.
                LastEnergyCountIn = EnergyCount
                LastSampleCountIn = RawSampleCount
                tempString = Format(Power, "0.000 W")
            Case &H87
                ' Same steps as &H86, but against LastEnergyCountOut and LastSampleCountOut.
                SampleCount = Bin2Int(Byte2Bin(data(6)) & Byte2Bin(data(5)) & Byte2Bin(data(4)), False)
                Dim RawSampleCount As Integer = SampleCount
                If SampleCount < LastSampleCountOut Then
                    SampleCount = (MaxSampleCount - LastSampleCountOut) + SampleCount
                    LastSampleCountOut = 0
                End If
                Dim MantissaEnergy As Single = Bin2Int(Byte2Bin(data(2)) & Byte2Bin(data(1)), False)
                Dim MSB As Integer = Bin2Int(Byte2Bin(data(3)), False)
                EnergyCount = MSB * MaxDirectFormatValue + MantissaEnergy
                Dim Power As Single = (EnergyCount - LastEnergyCountOut) / (SampleCount - LastSampleCountOut)
                LastEnergyCountOut = EnergyCount
                LastSampleCountOut = RawSampleCount
                tempString = Format(Power, "0.000 W")
            Case &H88
                Mantissa = Byte2Bin(data(1)).Substring(5, 3) + Byte2Bin(data(0))
                nVoutExponent = Byte2Bin(data(1)).Substring(0, 5)
                DecodedValue = Sbin2Sng(Mantissa) * (2 ^ Sbin2Sng(nVoutExponent))
                tempString = Format(DecodedValue, "#0.000") + " V"
            Case &H89
                Mantissa = Byte2Bin(data(1)).Substring(5, 3) + Byte2Bin(data(0))
                nVoutExponent = Byte2Bin(data(1)).Substring(0, 5)
                DecodedValue = Sbin2Sng(Mantissa) * (2 ^ Sbin2Sng(nVoutExponent))
                tempString = Format(DecodedValue, "##0.000") + " A"
            Case &H8B
                Mantissa = Byte2Bin(data(1)) + Byte2Bin(data(0))
                DecodedValue = Sbin2Sng(Mantissa) * (2 ^ VoutExponent)
                tempString = Format(DecodedValue, "0.000") + " V"
            Case &H8C
                Mantissa = Byte2Bin(data(1)).Substring(5, 3) + Byte2Bin(data(0))
                nVoutExponent = Byte2Bin(data(1)).Substring(0, 5)
                DecodedValue = Sbin2Sng(Mantissa) * (2 ^ Sbin2Sng(nVoutExponent))
                tempString = Format(DecodedValue, "##0.000") + " A"
            Case &H8D
                Mantissa = Byte2Bin(data(1)).Substring(5, 3) + Byte2Bin(data(0))
                nVoutExponent = Byte2Bin(data(1)).Substring(0, 5)
                DecodedValue = Sbin2Sng(Mantissa) * (2 ^ Sbin2Sng(nVoutExponent))
                ' Temperatures here use "##0", with no decimals and no 64 °C floor, unlike &H4F on
                ' the non-listed families.
                tempString = Format(DecodedValue, "##0") + " °C"
            Case &H8E
                Mantissa = Byte2Bin(data(1)).Substring(5, 3) + Byte2Bin(data(0))
                nVoutExponent = Byte2Bin(data(1)).Substring(0, 5)
                DecodedValue = Sbin2Sng(Mantissa) * (2 ^ Sbin2Sng(nVoutExponent))
                tempString = Format(DecodedValue, "##0") + " °C"
            Case &H94
                Select Case Device(SelectedDeviceIndex).Family
                    Case "SugarloafR0", "SugarloafR1"
                        ' Sugarloaf families pass the whole buffer to LinearDataFormat2Value.
                        ' Other families compute (data(0)+3)/400, and the % pattern multiplies by
                        ' 100, so data(0)=37 gives 40/400 = 0.1, shown as "10.0%".
                        tempString = Format(LinearDataFormat2Value(data), "#0.0%")
                    Case Else
                        tempString = Format((data(0) + 3.0F) / 400.0F, "#0.0%")
                End Select

            Case &H96
                Mantissa = Byte2Bin(data(1)).Substring(5, 3) + Byte2Bin(data(0))
                nVoutExponent = Byte2Bin(data(1)).Substring(0, 5)
                DecodedValue = Sbin2Sng(Mantissa) * (2 ^ Sbin2Sng(nVoutExponent))
                tempString = Format(DecodedValue, "##0.000") + " W"
            Case &H97
                Mantissa = Byte2Bin(data(1)).Substring(5, 3) + Byte2Bin(data(0))
                nVoutExponent = Byte2Bin(data(1)).Substring(0, 5)
                DecodedValue = Sbin2Sng(Mantissa) * (2 ^ Sbin2Sng(nVoutExponent))
                tempString = Format(DecodedValue, "##0.000") + " W"
            Case &H98
                tempString = "0x" & Hex(data(0)).PadLeft(2, "0")


            Case &H99
                ' Two characters, data(2) first and then data(1), each byte taken as one character
                ' code.
                tempString = Convert.ToChar(data(2)) & Convert.ToChar(data(1))
            Case &H9A
                ' The named families show two bytes, data(2) then data(1), while any other family
                ' shows only data(1). &H9B and &H9D use the same family list, with &H9D written as
                ' an If.
                Select Case Device(SelectedDeviceIndex).Family
                    Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                        tempString = "0x" + Hex(data(2)).PadLeft(2, "0") + Hex(data(1)).PadLeft(2, "0")
                    Case Else
                        tempString = "0x" + Hex(data(1)).PadLeft(2, "0")
                End Select
            Case &H9B
                Select Case Device(SelectedDeviceIndex).Family
                    Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                        tempString = "0x" + Hex(data(2)).PadLeft(2, "0") + Hex(data(1)).PadLeft(2, "0")
                    Case Else
                        tempString = "0x" + Hex(data(1)).PadLeft(2, "0")
                End Select
            Case &H9D
                If Device(SelectedDeviceIndex).Family = "Evsanor" Or Device(SelectedDeviceIndex).Family = "EvsanorR1" Or Device(SelectedDeviceIndex).Family = "Saddleback" Or Device(SelectedDeviceIndex).Family = "SaddlebackR1" Or Device(SelectedDeviceIndex).Family = "SugarloafR0" Or Device(SelectedDeviceIndex).Family = "SugarloafR1" Or Device(SelectedDeviceIndex).Family = "Rangeley" Then
                    tempString = "0x" + Hex(data(2)).PadLeft(2, "0") + Hex(data(1)).PadLeft(2, "0")
                Else
                    tempString = "0x" + Hex(data(1)).PadLeft(2, "0")
                End If
            Case &HAD
                ' Shows data(1) alone, while &HB0 and &HB1 show data(2) then data(1).
                tempString = "0x" + Hex(data(1)).PadLeft(2, "0")
            Case &HAE
                tempString = "0x" + Hex(data(1)).PadLeft(2, "0")
            Case &HB0
                tempString = "0x" + Hex(data(2)).PadLeft(2, "0") + Hex(data(1)).PadLeft(2, "0")
            Case &HB1
                tempString = "0x" + Hex(data(2)).PadLeft(2, "0") + Hex(data(1)).PadLeft(2, "0")
            Case &HC4
                Mantissa = Byte2Bin(data(1)) + Byte2Bin(data(0))
                DecodedValue = Bin2Int(Mantissa, False) * (2 ^ VoutExponent)
                tempString = Format(DecodedValue, "0.000") + " V"
            Case &HC5
                Mantissa = Byte2Bin(data(1)).Substring(5, 3) + Byte2Bin(data(0))
                nVoutExponent = Byte2Bin(data(1)).Substring(0, 5)
                DecodedValue = Sbin2Sng(Mantissa) * (2 ^ Sbin2Sng(nVoutExponent))
                tempString = Format(DecodedValue, "#0.000") + " V"
            Case &HC6
                Mantissa = Byte2Bin(data(1)) + Byte2Bin(data(0))
                DecodedValue = Bin2Int(Mantissa, False) * (2 ^ VoutExponent)
                tempString = Format(DecodedValue, "0.000") + " V"
            Case &HC7
                Mantissa = Byte2Bin(data(1)).Substring(5, 3) + Byte2Bin(data(0))
                nVoutExponent = Byte2Bin(data(1)).Substring(0, 5)
                DecodedValue = Sbin2Sng(Mantissa) * (2 ^ Sbin2Sng(nVoutExponent))
                tempString = Format(DecodedValue, "0.000") + " A"
            Case &HC8
                Mantissa = Byte2Bin(data(1)).Substring(5, 3) + Byte2Bin(data(0))
                nVoutExponent = Byte2Bin(data(1)).Substring(0, 5)
                ' The text uses the default Single-to-string conversion with no fixed decimals.
                ' &HCC does the same.
                DecodedValue = Sbin2Sng(Mantissa) * (2 ^ Sbin2Sng(nVoutExponent))
                tempString = DecodedValue.ToString() + " C"
            Case &HC9
                Mantissa = Byte2Bin(data(1)).Substring(5, 3) + Byte2Bin(data(0))
                nVoutExponent = Byte2Bin(data(1)).Substring(0, 5)
                DecodedValue = Sbin2Sng(Mantissa) * (2 ^ Sbin2Sng(nVoutExponent))
                tempString = Format(DecodedValue, "#0.000") + " V"
            Case &HCA
                Mantissa = Byte2Bin(data(1)) + Byte2Bin(data(0))
                DecodedValue = Bin2Int(Mantissa, False) * (2 ^ VoutExponent)
                tempString = Format(DecodedValue, "0.000") + " V"
            Case &HCB
                Mantissa = Byte2Bin(data(1)).Substring(5, 3) + Byte2Bin(data(0))
                nVoutExponent = Byte2Bin(data(1)).Substring(0, 5)
                DecodedValue = Sbin2Sng(Mantissa) * (2 ^ Sbin2Sng(nVoutExponent))
                tempString = Format(DecodedValue, "0.000") + " A"
            Case &HCC
                Mantissa = Byte2Bin(data(1)).Substring(5, 3) + Byte2Bin(data(0))
                nVoutExponent = Byte2Bin(data(1)).Substring(0, 5)
                DecodedValue = Sbin2Sng(Mantissa) * (2 ^ Sbin2Sng(nVoutExponent))
                tempString = DecodedValue.ToString() + " C"

            Case &HCE
                Mantissa = Byte2Bin(data(1)) + Byte2Bin(data(0))
                DecodedValue = Bin2Int(Mantissa, False) * (2 ^ VoutExponent)
                tempString = Format(DecodedValue, "0.000") + " V"
            Case &HCF
                Mantissa = Byte2Bin(data(1)).Substring(5, 3) + Byte2Bin(data(0))
                nVoutExponent = Byte2Bin(data(1)).Substring(0, 5)
                DecodedValue = Sbin2Sng(Mantissa) * (2 ^ Sbin2Sng(nVoutExponent))
                tempString = Format(DecodedValue, "##0.000") + " mV/us"
            Case &HD1
                tempString = ""
            Case &HD2
                tempString = ""
            Case &HD4
                Mantissa = Byte2Bin(data(1)) + Byte2Bin(data(0))
                DecodedValue = Sbin2Sng(Mantissa) * (2 ^ VoutExponent)
                tempString = Format(DecodedValue, "0.000") + " V"
            Case &HD5
                tempString = ""
            Case &HD6
                Dim familyName As String = Device(SelectedDeviceIndex).Family
                tempString = "0x" & Hex(data(0)).PadLeft(2, "0")
            Case &HD7
                Mantissa = Byte2Bin(data(1)).Substring(5, 3) + Byte2Bin(data(0))
                nVoutExponent = Byte2Bin(data(1)).Substring(0, 5)
                DecodedValue = Sbin2Sng(Mantissa) * (2 ^ Sbin2Sng(nVoutExponent))
                tempString = Format(DecodedValue, "0.000")
            Case &HD8
                ' The byte's decimal value is shown as milliseconds with no scaling, so &H0A shows
                ' "10 ms".
                tempString = data(0).ToString() + " ms"
            Case &HD9
                ' Any nonzero byte, not just 1, selects the forced-mode text.
                If data(0) = 0 Then
                    tempString = "Adaptive On-time Operation"
                Else
                    tempString = "Forced Cont. Conduction Mode"
                End If
            Case &HDA
                tempString = ""
            Case &HDB
                Mantissa = Byte2Bin(data(1)) + Byte2Bin(data(0))
                DecodedValue = Sbin2Sng(Mantissa) * (2 ^ VoutExponent)
                tempString = Format(DecodedValue, "0.000") + " V"
            Case &HDC
                Mantissa = Byte2Bin(data(1)).Substring(5, 3) + Byte2Bin(data(0))
                nVoutExponent = Byte2Bin(data(1)).Substring(0, 5)
                DecodedValue = Sbin2Sng(Mantissa) * (2 ^ Sbin2Sng(nVoutExponent))
                tempString = Format(DecodedValue, "##0.0") + " A"
            Case &HDD
                Mantissa = Byte2Bin(data(1)).Substring(5, 3) + Byte2Bin(data(0))
                nVoutExponent = Byte2Bin(data(1)).Substring(0, 5)
                DecodedValue = Sbin2Sng(Mantissa) * (2 ^ Sbin2Sng(nVoutExponent))
                tempString = Format(DecodedValue, "##0") + " °C"

            ' These codes, like &H3, &H11 and the other "" cases, are recognised but return an
            ' empty string. Callers can tell this apart from the Nothing returned for codes with
            ' no Case.
            Case &HE0
                tempString = ""
            Case &HE1
                tempString = ""
            Case &HE2
                tempString = ""
            Case &HE3
                tempString = ""
            Case &HE4
                tempString = ""
            Case &HE5
                tempString = ""
            Case &HE6
                tempString = ""
            Case &HE7
                tempString = ""
            Case &HE8
                tempString = ""
            Case &HE9
                tempString = ""
            Case &HEA
                tempString = ""
            Case &HEB
                tempString = ""
            Case &HEC
                tempString = ""
            Case &HED
                tempString = ""
            Case &HEE
                tempString = ""
            Case &HEF
                tempString = ""
            Case &HF0
                tempString = ""
            Case &HF3
                tempString = ""
            Case &HF6
                tempString = ""
            Case &HF7
                tempString = ""
            Case &HF8
                tempString = ""
            Case &HF9
                tempString = ""
            Case &HFA
                tempString = ""
            Case &HFB
                tempString = ""
            Case &HFC
                tempString = ""

        End Select
        ' This is the single exit. Every case indexes data directly, so a buffer shorter than the
        ' bytes a case reads raises IndexOutOfRangeException before this line.
        Return tempString

    End Function


#End Region


End Module
