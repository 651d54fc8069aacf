' Converts between the PID register codes in the control's numeric boxes and an equivalent gain,
' two zeros and two poles, and draws a Bode plot of the result. Each code is split into an upper
' exponent field and a lower mantissa field and mapped to a value of the form (base + lower) * 2 ^
' (upper - shift); the reverse direction tries every code and keeps the one whose value is
' closest. Before mapping, Kp, Kd and pole codes are adjusted for the number of phases through the
' Modify functions, and the ScaleUp functions add back the same offsets. Changing a pole/zero
' setting resets the crossover, phase margin and gain margin to -1 and redraws the plot.
Partial Public Class SugarloafR1PIDUC
    Inherits System.Windows.Forms.UserControl

#Region "Pole1 and Pole2 Calculations"
    ''' <summary>
    ''' Derives the first low-pass pole frequency from nudKpole1 and stores it in lpf1; Pid2Pole1
    ''' uses the same formula but writes nudPole1 instead. Example with 1 phase and a code of 5:
    ''' upper bits 1 and lower bits 1, so lpfTc1 = 5 * 2^(1 - 9) ≈ 0.0195, and lpf1 ≈ 937500 / (π *
    ''' √3.921) ≈ 151 kHz.
    ''' </summary>
    Private Sub CalculateKpole1()
        Dim lpfTc1 As Single
        Dim kpole1TcLower As Single
        Dim kpole1TcUpper As Single

        Dim kpole1 As String

        ' The phase-count offset is added before the split, so the same box value yields a higher
        ' code on multi-phase setups.
        kpole1 = Int2Bin(ModifyKpoles(CInt(nudKpole1.Value), numberOfPhases), 4)

        ' The upper two characters form the exponent and the lower two form the mantissa added to
        ' 4.
        kpole1TcUpper = Bin2Int(kpole1.Substring(0, 2), False)
        kpole1TcLower = Bin2Int(kpole1.Substring(2, 2), False)

        lpfTc1 = (4 + kpole1TcLower) * 2 ^ (kpole1TcUpper - 9)

        lpf1 = lpfTc1 * 48000000 / (Math.PI * (4 - 4 * lpfTc1 - lpfTc1 ^ 2) ^ 0.5)
    End Sub

    ''' <summary>
    ''' Runs only once formLoaded is set, so values assigned while the form is being filled do not
    ''' trigger recalculation or device writes. The steps run in this order: recompute lpf2, show it
    ''' in kHz, refresh the gain/zero/pole boxes, optionally write the register, then reset and
    ''' redraw the Bode results.
    ''' </summary>
    Private Sub nudKpole2_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudKpole2.ValueChanged
        If formLoaded Then
            CalculateKpole2()
            lblKpole2.Text = Format(lpf2 / 1000, "###0.0") & " KHz"
            CalculateGainZeroPole()

            ' With tuning on, the raw box value is written, not the phase-adjusted code. It goes
            ' to the KPOLE2 register of the loop chosen by _loopNumber: 0 selects loop 0 and any
            ' other value selects loop 1.
            If chkTuningOn.Checked Then
                If _loopNumber = 0 Then
                    UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L0_KPOLE2, CInt(nudKpole2.Value))
                Else
                    UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L1_KPOLE2, CInt(nudKpole2.Value))
                End If

                ' The register is also pushed with i2cWriteRegister only when the selected
                ' device's i2cOK equals 2, and in that case the tuning checkbox turns orange.
                If GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).i2cOK = 2 Then
                    chkTuningOn.ForeColor = Color.Orange
                    If _loopNumber = 0 Then
                        UsbCommandModule.i2cWriteRegister(SugarloafR1RegisterList.SugarloafR1.L0_KPOLE2.Address)
                    Else
                        UsbCommandModule.i2cWriteRegister(SugarloafR1RegisterList.SugarloafR1.L1_KPOLE2.Address)
                    End If
                End If
            End If

            ' Setting all three results to -1 marks them as not found, so the text boxes show
            ' placeholders unless the new sweep finds the crossings.
            bodeCrossoverFreq = -1 : bodePhaseMargin = -1 : bodeGainMargin = -1
            CalculateBodePhaseGain()
        End If
    End Sub

    ''' <summary>
    ''' Works like CalculateKpole1 but for the second pole, with an exponent shift of -8 and a
    ''' 24,000,000 factor; the result goes to lpf2. Example with 1 phase and code 5: lpfTc2 = 5 *
    ''' 2^(1 - 8) ≈ 0.039, giving lpf2 ≈ 937500 / (π * √3.842) ≈ 152 kHz.
    ''' </summary>
    Private Sub CalculateKpole2()
        Dim lpfTc2 As Single
        Dim kpole2TcLower As Single
        Dim kpole2TcUpper As Single

        Dim kpole2 As String

        kpole2 = Int2Bin(ModifyKpoles(CInt(nudKpole2.Value), numberOfPhases), 4)

        kpole2TcUpper = Bin2Int(kpole2.Substring(0, 2), False)
        kpole2TcLower = Bin2Int(kpole2.Substring(2, 2), False)

        lpfTc2 = (4 + kpole2TcLower) * 2 ^ (kpole2TcUpper - 8)

        lpf2 = lpfTc2 * 24000000 / (Math.PI * (4 - 4 * lpfTc2 - lpfTc2 ^ 2) ^ 0.5)
    End Sub

    ''' <summary>
    ''' Subtracts a per-phase offset from the Kp box value to get the code used in gain
    ''' calculations, clamping the result at 0; phase counts outside 1 to 16 leave the value
    ''' unchanged. Example: 4 phases and a box value of 40 give 24, while a box value of 10 gives 0.
    ''' ScaleUpKp adds the same offsets back without a clamp, so a value clamped here does not map
    ''' back to its original.
    ''' </summary>
    Private Function ModifyKp(ByVal nudKpValue As Int32, ByVal numberOfPhases As Int32) As Int32
        Select Case numberOfPhases
            Case 1
                nudKpValue = nudKpValue
            Case 2 'Shift the gain up for +6dB
                nudKpValue = nudKpValue - 8
            Case 3 'Shift the gain up for +9dB
                nudKpValue = nudKpValue - 13
            Case 4 'Shift the gain up for +12dB
                nudKpValue = nudKpValue - 16
            Case 5 'Shift the gain up for +14dB
                nudKpValue = nudKpValue - 19
            Case 6 'Shift the gain up for +16dB
                nudKpValue = nudKpValue - 21
            Case 7 'Shift the gain up for +17dB
                nudKpValue = nudKpValue - 22
            Case 8 'Shift the gain up for +18dB
                nudKpValue = nudKpValue - 24
            Case 9 'Shift the gain up for +19dB
                nudKpValue = nudKpValue - 25
            Case 10 'Shift the gain up for +20dB
                nudKpValue = nudKpValue - 27
            Case 11 'Shift the gain up for +21dB
                nudKpValue = nudKpValue - 28
            Case 12 'Shift the gain up for +22dB
                nudKpValue = nudKpValue - 29
            Case 13 'Shift the gain up for +23dB
                nudKpValue = nudKpValue - 30
            Case 14 'Shift the gain up for +23dB
                nudKpValue = nudKpValue - 30
            Case 15 'Shift the gain up for +24dB
                nudKpValue = nudKpValue - 31
            Case 16 'Shift the gain up for +24dB
                nudKpValue = nudKpValue - 32
        End Select

        If nudKpValue < 0 Then nudKpValue = 0

        Return nudKpValue
    End Function

    ''' <summary>
    ''' Follows the same scheme as ModifyKp with the larger Kd offsets, which ScaleUpKd mirrors;
    ''' results below 0 become 0. Example: 2 phases and a box value of 20 give 4.
    ''' </summary>
    Private Function ModifyKd(ByVal nudKdValue As Int32, ByVal numberOfPhases As Int32) As Int32
        Select Case numberOfPhases
            Case 1
                nudKdValue = nudKdValue
            Case 2
                nudKdValue = nudKdValue - 16
            Case 3
                nudKdValue = nudKdValue - 25
            Case 4
                nudKdValue = nudKdValue - 32
            Case 5
                nudKdValue = nudKdValue - 37
            Case 6
                nudKdValue = nudKdValue - 41
            Case 7
                nudKdValue = nudKdValue - 45
            Case 8
                nudKdValue = nudKdValue - 48
            Case 9
                nudKdValue = nudKdValue - 51
            Case 10
                nudKdValue = nudKdValue - 53
            Case 11
                nudKdValue = nudKdValue - 55
            Case 12
                nudKdValue = nudKdValue - 57
            Case 13
                nudKdValue = nudKdValue - 59
            Case 14
                nudKdValue = nudKdValue - 61
            Case 15
                nudKdValue = nudKdValue - 63
            Case 16
                nudKdValue = nudKdValue - 64
        End Select

        If nudKdValue < 0 Then nudKdValue = 0

        Return nudKdValue
    End Function

    'Adjust the Kpole1,Kpole2 values to minimize Ton_Max (value from 2 to 15)
    Private Function ModifyKpoles(ByVal nudKpolesValue As Int32, ByVal numberOfPhases As Int32) As Int32
        ' Adds a per-phase offset to a pole code: 0 for one phase, rising to 6 for eight or more
        ' phases. Zero or negative phase counts add nothing. There is no upper cap here, unlike
        ' ScaleUpKpole.
        Select Case numberOfPhases
            Case 1
                nudKpolesValue = nudKpolesValue
            Case 2
                nudKpolesValue = nudKpolesValue + 2
            Case 3
                nudKpolesValue = nudKpolesValue + 3
            Case 4
                nudKpolesValue = nudKpolesValue + 4
            Case 5
                nudKpolesValue = nudKpolesValue + 4
            Case 6
                nudKpolesValue = nudKpolesValue + 5
            Case 7
                nudKpolesValue = nudKpolesValue + 5
            Case Is >= 8
                nudKpolesValue = nudKpolesValue + 6
        End Select

        Return nudKpolesValue
    End Function
#End Region

#Region "PID2PoleZero,PoleZero2PID, Pole2 and Zero2 calculations"
    ''' <summary>
    ''' Converts the pole/zero boxes back into PID box values. Kp is set first because PoleZero2Ki
    ''' and PoleZero2Kd read nudKp for the current gain, so Ki and Kd are computed against whatever
    ''' nudKp holds after that call. Any exception shows its message and the Bode plot is still
    ''' redrawn with reset results.
    ''' </summary>
    Private Sub btnPoleZero2Pid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPoleZero2Pid.Click
        Try
            SetValue(nudKp, ScaleUpKp(PoleZero2Kp()))        'Adjust the Kp for new equation when convering PoleZero2Pid
            SetValue(nudKi, PoleZero2Ki())
            SetValue(nudKd, ScaleUpKd(PoleZero2Kd()))     'Adjust the Kd for new equation when convering PoleZero2Pid

            ' The searches return raw codes, so the phase offset given by ModifyKpoles(0, ...) is
            ' removed before storing. With 4 phases, a found code of 10 becomes a box value of 6,
            ' and ModifyKpoles later turns it back into 10.
            SetValue(nudKpole1, PoleZero2Kpole1() - ModifyKpoles(0, numberOfPhases))
            SetValue(nudKpole2, PoleZero2Kpole2() - ModifyKpoles(0, numberOfPhases))

            bodeCrossoverFreq = -1 : bodePhaseMargin = -1 : bodeGainMargin = -1
            CalculateBodePhaseGain()
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message, "Pole/Zero to PID")
            bodeCrossoverFreq = -1 : bodePhaseMargin = -1 : bodeGainMargin = -1
            CalculateBodePhaseGain()
        End Try
    End Sub

    ''' <summary>
    ''' Refreshes the gain, zero and pole boxes from the current PID settings.
    ''' </summary>
    Private Sub CalculateGainZeroPole()
        Pid2Gain()
        Pid2Zero()
        Pid2Pole1()
        Pid2Pole2()
    End Sub

    ''' <summary>
    ''' Finds the 7-bit Kp code whose gain is nearest the dB value in nudPoleZeroGain by trying all
    ''' 128 codes. The gain is (16 + lower 3 bits) * 2^(upper 4 bits - 8), and the strict less-than
    ''' keeps the lowest code on ties. Example: 0 dB means a target of 1.0, which is met exactly by
    ''' upper 4 and lower 0, code 32. The result is a phase-adjusted code, and the caller adds the
    ''' offsets back with ScaleUpKp.
    ''' </summary>
    Private Function PoleZero2Kp() As Int32
        Dim Target_Gain As Single
        Dim Actual_Gain As Single
        Dim Error_Gain As Single

        Dim Kp_LookUp As Int32
        Dim Tc_Upper As Single
        Dim Tc_Lower As Single
        Dim Min_Error_Gain As Single
        Dim Min_Kp_LookUp As Single

        Dim Kp As String

        ' Converts dB to a linear gain: 20 dB gives 10 and -6 dB gives about 0.5.
        Target_Gain = 10 ^ (nudPoleZeroGain.Value / 20)
        Min_Kp_LookUp = 0

        For Kp_LookUp = 0 To 127 'Test values from 0 to 127
            Kp = Int2Bin(Kp_LookUp, 7)

            Tc_Upper = Bin2Int(Kp.Substring(0, 4), False) '4 Upper Bits are the Upper Tc
            Tc_Lower = Bin2Int(Kp.Substring(4, 3), False) '3 Lower Bits are the Lower Tc
            Actual_Gain = (16 + Tc_Lower) * 2 ^ (Tc_Upper - 8)
            Error_Gain = Math.Abs(Actual_Gain - Target_Gain)

            ' The first candidate seeds the minimum, so every later code must beat it.
            If Kp_LookUp = 0 Then
                Min_Error_Gain = Error_Gain
            End If
            If Error_Gain < Min_Error_Gain Then
                Min_Error_Gain = Error_Gain
                Min_Kp_LookUp = Kp_LookUp
            End If
        Next

        Return Min_Kp_LookUp
    End Function 'Convert poles and zeros to kp
    ''' <summary>
    ''' Chooses the Ki code for the zeros in nudZero1 and nudZero2 (in kHz) at the gain of the
    ''' current Kp. ki_d1 works out to -(1/z1 + 1/z2), so wc = (1/z1 + 1/z2) / (2π * gain), and the
    ''' target is the sampling period divided by wc. Candidates use a shift of -18. Example: z1 = z2
    ''' = 10 kHz and gain 1 give wc ≈ 3.18e-5 and a target ≈ 1.31e-3, nearest to upper 4 and lower 5
    ''' (≈ 1.28e-3), code 37.
    ''' </summary>
    Private Function PoleZero2Ki() As Int32
        Dim z1 As Single
        Dim z2 As Single

        Dim Tc1 As Single

        Dim ki_n1 As Single
        Dim ki_d1 As Single
        Dim wc As Single
        Dim Target_ki As Single

        Dim ki As String

        Dim Tc_Upper, Tc_Lower As Single
        Dim Min_Error_ki As Single
        Dim Error_ki As Single

        Dim Actual_ki As Single

        Dim ki_LookUp As Int32
        Dim Min_ki_LookUp As Single

        'CLK = 24000000
        Tc1 = (1 / 24000000)

        z1 = CType(nudZero1.Value * 1000, Single)
        z2 = CType(nudZero2.Value * 1000, Single)

        ki_n1 = 1 / (z1 * z2)
        ki_d1 = -ki_n1 * (z1 + z2)

        ki = Int2Bin(ModifyKp(CInt(nudKp.Value), numberOfPhases), 7)

        Tc_Upper = Bin2Int(ki.Substring(0, 4), False) '4 Upper Bits are the Upper Tc
        Tc_Lower = Bin2Int(ki.Substring(4, 3), False) '3 Lower Bits are the Lower Tc
        Actual_ki = (16 + Tc_Lower) * 2 ^ (Tc_Upper - 8) 'Calculate the Gain value based off of the current Kp (Tc)
        ' Uses the gain of the phase-adjusted Kp code, so the Ki result depends on the number of
        ' phases as well as on the zeros.
        wc = -ki_d1 / (Actual_ki * 2 * Math.PI)

        Target_ki = Tc1 / wc

        Min_ki_LookUp = 0

        For ki_LookUp = 0 To 127 'Test values from 0 to 127
            ki = Int2Bin(ki_LookUp, 7)

            Tc_Upper = Bin2Int(ki.Substring(0, 4), False) '4 Upper Bits are the Upper Tc
            Tc_Lower = Bin2Int(ki.Substring(4, 3), False) '3 Lower Bits are the Lower Tc
            Actual_ki = (16 + Tc_Lower) * 2 ^ (Tc_Upper - 18)
            Error_ki = Math.Abs(Actual_ki - Target_ki)

            If ki_LookUp = 0 Then
                Min_Error_ki = Error_ki
            End If

            If Error_ki < Min_Error_ki Then
                Min_Error_ki = Error_ki
                Min_ki_LookUp = ki_LookUp
            End If
        Next

        Return Min_ki_LookUp
    End Function 'Convert poles and zeros to Ki
    ''' <summary>
    ''' Chooses the Kd code: wc reduces to gain / (2π (z1 + z2)), with the current Kp gain mapped at
    ''' a shift of -9, and the target is wc times 24,000,000. Candidates use a shift of -3. Example:
    ''' z1 = z2 = 10 kHz and Kp code 32 (gain 0.5 at this shift) give wc ≈ 3.98e-6 and a target ≈
    ''' 95.5, nearest to upper 5 and lower 7 (92), code 47.
    ''' </summary>
    Private Function PoleZero2Kd() As Int32
        Dim z1 As Single
        Dim z2 As Single

        Dim Tc As Single

        Dim kd_n1 As Single
        Dim kd_d1 As Single
        Dim wc As Single
        Dim Target_kd As Single

        Dim kdBits As String

        Dim Tc_Upper, Tc_Lower As Single
        Dim Min_Error_kd As Single
        Dim Error_kd As Single

        Dim Actual_kd As Single

        Dim kd_LookUp As Int32
        Dim Min_kd_LookUp As Single

        'CLK = 24000000
        Tc = (1 / 24000000)

        z1 = CType(nudZero1.Value * 1000, Single)
        z2 = CType(nudZero2.Value * 1000, Single)

        kd_n1 = 1 / (z1 * z2)
        kd_d1 = -kd_n1 * (z1 + z2)

        kdBits = Int2Bin(ModifyKp(CInt(nudKp.Value), numberOfPhases), 7)

        Tc_Upper = Bin2Int(kdBits.Substring(0, 4), False) '4 Upper Bits are the Upper Tc
        Tc_Lower = Bin2Int(kdBits.Substring(4, 3), False) '3 Lower Bits are the Lower Tc
        Actual_kd = (16 + Tc_Lower) * 2 ^ (Tc_Upper - 9) 'Calculate the Gain value based off of the current Kp (Tc)
        wc = -(kd_n1 * Actual_kd) / (2 * Math.PI * kd_d1)

        Target_kd = wc / Tc

        Min_kd_LookUp = 0

        For kd_LookUp = 0 To 127 'Test values from 0 to 127
            kdBits = Int2Bin(kd_LookUp, 7)

            Tc_Upper = Bin2Int(kdBits.Substring(0, 4), False) '4 Upper Bits are the Upper Tc
            Tc_Lower = Bin2Int(kdBits.Substring(4, 3), False) '3 Lower Bits are the Lower Tc
            Actual_kd = (16 + Tc_Lower) * 2 ^ (Tc_Upper - 3)
            Error_kd = Math.Abs(Actual_kd - Target_kd)

            If kd_LookUp = 0 Then
                Min_Error_kd = Error_kd
            End If

            If Error_kd < Min_Error_kd Then
                Min_Error_kd = Error_kd
                Min_kd_LookUp = kd_LookUp
            End If
        Next

        Return Min_kd_LookUp
    End Function 'Convert poles and zeros to Kd
    ''' <summary>
    ''' Finds the 4-bit code for the first pole. The quadratic is the CalculateKpole1 pole formula
    ''' solved for its time-constant value, and its positive root is the target. All 16 codes are
    ''' mapped as in CalculateKpole1, (4 + lower 2 bits) * 2^(upper 2 bits - 9), and the nearest one
    ''' wins, with the lowest code kept on ties.
    ''' </summary>
    Private Function PoleZero2Kpole1() As Int32
        Dim Pole1_Freq As Single
        Dim Q1 As Single
        Dim K_Lpf1 As Single
        Dim a_Lpf1 As Single
        Dim Lpf_Tc1 As Single
        Dim Kpole1_Tc_Lower As Single
        Dim Lpf_Tc1_Target As Single
        Dim Min_Error_Lpf_Tc1 As Single
        Dim Min_Kpole1_LookUp As Single
        Dim Kpole1_LookUp As Int32

        Dim Kpole1 As String

        Pole1_Freq = CType(nudPole1.Value * 1000, Single)
        Q1 = 2.304E+15 + Math.PI * Math.PI * Pole1_Freq * Pole1_Freq
        K_Lpf1 = 4 * Math.PI * Math.PI * Pole1_Freq * Pole1_Freq
        a_Lpf1 = -K_Lpf1
        Lpf_Tc1_Target = (-K_Lpf1 + System.Math.Sqrt(K_Lpf1 * K_Lpf1 - 4 * Q1 * a_Lpf1)) / (2 * Q1)

        Min_Kpole1_LookUp = 0

        For Kpole1_LookUp = 0 To 15 'Test values from 0 to 15
            Kpole1 = Int2Bin(Kpole1_LookUp, 4)

            ' Lpf_Tc1 holds three things in turn: first the upper bits, then the mapped value,
            ' then its error from the target.
            Lpf_Tc1 = Bin2Int(Kpole1.Substring(0, 2), False) '2 Upper Bits are the Upper Tc
            Kpole1_Tc_Lower = Bin2Int(Kpole1.Substring(2, 2), False) '2 Lower Bits are the Lower Tc
            Lpf_Tc1 = (4 + Kpole1_Tc_Lower) * 2 ^ (Lpf_Tc1 - 9)
            Lpf_Tc1 = Math.Abs(Lpf_Tc1 - Lpf_Tc1_Target)

            If Kpole1_LookUp = 0 Then
                Min_Error_Lpf_Tc1 = Lpf_Tc1
            End If

            If Lpf_Tc1 < Min_Error_Lpf_Tc1 Then
                Min_Error_Lpf_Tc1 = Lpf_Tc1
                Min_Kpole1_LookUp = Kpole1_LookUp
            End If
        Next

        Return Min_Kpole1_LookUp
    End Function
    ''' <summary>
    ''' Runs the same search for the second pole, matching CalculateKpole2's shift of -8 and using
    ''' its own quadratic constant.
    ''' </summary>
    Private Function PoleZero2Kpole2() As Int32
        Dim Pole2_Freq As Single
        Dim q2 As Single
        Dim K_Lpf2 As Single
        Dim a_Lpf2 As Single
        Dim Lpf_Tc2 As Single
        Dim Kpole2_Tc_Lower As Single
        Dim Lpf_Tc2_Target As Single
        Dim Min_Error_Lpf_Tc2 As Single
        Dim Min_Kpole2_LookUp As Single
        Dim Kpole2_LookUp As Int32

        Dim Kpole2 As String

        Pole2_Freq = CType(nudPole2.Value * 1000, Single)
        q2 = 576000000000000.0 + Math.PI * Math.PI * Pole2_Freq * Pole2_Freq
        K_Lpf2 = 4 * Math.PI * Math.PI * Pole2_Freq * Pole2_Freq
        a_Lpf2 = -K_Lpf2
        Lpf_Tc2_Target = (-K_Lpf2 + System.Math.Sqrt(K_Lpf2 * K_Lpf2 - 4 * q2 * a_Lpf2)) / (2 * q2)

        Min_Kpole2_LookUp = 0

        For Kpole2_LookUp = 0 To 15 'Test values from 0 to 15
            Kpole2 = Int2Bin(Kpole2_LookUp, 4)

            Lpf_Tc2 = Bin2Int(Kpole2.Substring(0, 2), False) '2 Upper Bits are the Upper Tc
            Kpole2_Tc_Lower = Bin2Int(Kpole2.Substring(2, 2), False) '2 Lower Bits are the Lower Tc
            Lpf_Tc2 = (4 + Kpole2_Tc_Lower) * 2 ^ (Lpf_Tc2 - 8)
            Lpf_Tc2 = Math.Abs(Lpf_Tc2 - Lpf_Tc2_Target)

            If Kpole2_LookUp = 0 Then
                Min_Error_Lpf_Tc2 = Lpf_Tc2
            End If

            If Lpf_Tc2 < Min_Error_Lpf_Tc2 Then
                Min_Error_Lpf_Tc2 = Lpf_Tc2
                Min_Kpole2_LookUp = Kpole2_LookUp
            End If
        Next
        Return Min_Kpole2_LookUp
    End Function
    ''' <summary>
    ''' Adds back the per-phase Kp offsets that ModifyKp subtracts, turning a searched gain code
    ''' into a box value; 3 phases and a code of 32 give 45.
    ''' </summary>
    Private Function ScaleUpKp(ByVal value As Int32) As Int32
        Select Case numberOfPhases
            Case 1 : value = value
            Case 2 : value = value + 8
            Case 3 : value = value + 13
            Case 4 : value = value + 16
            Case 5 : value = value + 19
            Case 6 : value = value + 21
            Case 7 : value = value + 22
            Case 8 : value = value + 24
            Case 9 : value = value + 25
            Case 10 : value = value + 27
            Case 11 : value = value + 28
            Case 12 : value = value + 29
            Case 13 : value = value + 30
            Case 14 : value = value + 30
            Case 15 : value = value + 31
            Case 16 : value = value + 32
        End Select

        Return value
    End Function
    ''' <summary>
    ''' Kd counterpart using the ModifyKd offsets; 3 phases and a code of 47 give 72.
    ''' </summary>
    Private Function ScaleUpKd(ByVal value As Int32) As Int32
        Select Case numberOfPhases
            Case 1 : value = value
            Case 2 : value = value + 16
            Case 3 : value = value + 25
            Case 4 : value = value + 32
            Case 5 : value = value + 37
            Case 6 : value = value + 41
            Case 7 : value = value + 45
            Case 8 : value = value + 48
            Case 9 : value = value + 51
            Case 10 : value = value + 53
            Case 11 : value = value + 55
            Case 12 : value = value + 57
            Case 13 : value = value + 59
            Case 14 : value = value + 61
            Case 15 : value = value + 63
            Case 16 : value = value + 64
        End Select

        Return value
    End Function
    ''' <summary>
    ''' Adds the ModifyKpoles offsets to a pole value and caps the result at 15, the largest 4-bit
    ''' code.
    ''' </summary>
    Private Function ScaleUpKpole(ByVal value As Int32) As Int32
        Select Case numberOfPhases
            Case 1 : value = value
            Case 2 : value = value + 2
            Case 3 : value = value + 3
            Case 4 : value = value + 4
            Case 5 : value = value + 4
            Case 6 : value = value + 5
            Case 7 : value = value + 5
            Case Is >= 8 : value = value + 6
        End Select

        If value > 15 Then value = 15

        Return value
    End Function

    ''' <summary>
    ''' Shows the gain of the phase-adjusted Kp code in dB, rounded to whole dB. Code 32 gives 1.0
    ''' and 0 dB; code 40 gives 2.0 and about 6 dB.
    ''' </summary>
    Private Sub Pid2Gain()
        Dim Gain As Single
        Dim Kp As String

        Dim Tc_Upper, Tc_Lower As Single

        Kp = Int2Bin(ModifyKp(CInt(nudKp.Value), numberOfPhases), 7) 'Note - using modified Kp for definitions at voltage input level

        Tc_Upper = Bin2Int(Kp.Substring(0, 4), False) '4 Upper Bits are the Upper Tc
        Tc_Lower = Bin2Int(Kp.Substring(4, 3), False) '3 Lower Bits are the Lower Tc
        Gain = ((16 + Tc_Lower) * 2 ^ (Tc_Upper - 8))

        SetValue(nudPoleZeroGain, Math.Round(20 * Math.Log10(Gain)))
    End Sub
    ''' <summary>
    ''' Computes the two zeros as roots of a x² + b x + 1 = 0, built from the ki, Kd and Kp values
    ''' held by the class, then shows them in kHz. Zero1 uses the minus root, so it is the smaller
    ''' root when a is positive. An exception stops the remaining updates and is dropped without any
    ''' message.
    ''' </summary>
    Private Sub Pid2Zero()
        Dim TC As Single             'Sampling Clock Period

        Dim Capacitor_Temp As Single
        Dim Resistor As Single

        Dim a As Single
        Dim b As Single
        Dim c As Single
        Dim Zero1 As Single
        Dim Zero2 As Single

        Try
            TC = 1 / 48000000

            Resistor = TC / ki

            Capacitor_Temp = Kd / 12000000.0

            a = (39.47841760435743 * Capacitor_Temp * Resistor)
            b = (-Kp * Resistor * 2 * Math.PI)
            c = 1

            Zero1 = (-b - Math.Sqrt(b ^ 2 - 4 * a * c)) / (2 * a)
            Zero2 = (-b + Math.Sqrt(b ^ 2 - 4 * a * c)) / (2 * a)

            SetValue(nudZero1, Zero1 / 1000)
            SetValue(nudZero2, Zero2 / 1000)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Shows the first pole in kHz. The Floor and Mod split of the adjusted code matches the bit
    ''' split in CalculateKpole1, so the result equals lpf1. If SetValue throws, 1 is shown instead.
    ''' </summary>
    Private Sub Pid2Pole1()
        Dim Q1 As Single
        Dim Lpf_Tc1 As Single
        Dim Kpole1_Tc_Upper As Single
        Dim Kpole1_Tc_Lower As Single
        Dim fb As Single
        Dim Kpole1 As Int32

        Kpole1 = ModifyKpoles(CInt(nudKpole1.Value), numberOfPhases)

        Kpole1_Tc_Upper = Math.Floor(Kpole1 / 4)
        Kpole1_Tc_Lower = Kpole1 Mod 4

        Lpf_Tc1 = (4 + Kpole1_Tc_Lower) * 2 ^ (Kpole1_Tc_Upper - 9)
        fb = 48000000
        Q1 = Lpf_Tc1 * fb / (Math.PI * Math.Sqrt(4 - 4 * Lpf_Tc1 - Lpf_Tc1 * Lpf_Tc1))
        Try
            SetValue(nudPole1, Q1 / 1000)
        Catch ex As Exception
            SetValue(nudPole1, 1)
        End Try
    End Sub
    ''' <summary>
    ''' Second-pole counterpart using a shift of -8 and 24,000,000; unlike Pid2Pole1, the result is
    ''' rounded to whole kHz.
    ''' </summary>
    Private Sub Pid2Pole2()
        Dim Q2 As Single
        Dim Lpf_Tc2 As Single
        Dim Kpole2_Tc_Upper As Single
        Dim Kpole2_Tc_Lower As Single
        Dim fb As Single

        Dim Kpole2 As Int32


        Kpole2 = ModifyKpoles(CInt(nudKpole2.Value), numberOfPhases)
        Kpole2_Tc_Upper = Math.Floor(Kpole2 / 4)
        Kpole2_Tc_Lower = Kpole2 Mod 4

        Lpf_Tc2 = (4 + Kpole2_Tc_Lower) * 2 ^ (Kpole2_Tc_Upper - 8)
        fb = 24000000
        Q2 = Lpf_Tc2 * fb / (Math.PI * Math.Sqrt(4 - 4 * Lpf_Tc2 - Lpf_Tc2 * Lpf_Tc2))
        Try
            SetValue(nudPole2, Math.Round(Q2 / 1000))
        Catch ex As Exception
            SetValue(nudPole2, 1)
        End Try
    End Sub
#End Region

#Region "Charting"
    Private Sub btnBodePlot_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBodePlot.Click
        bodeCrossoverFreq = -1 : bodePhaseMargin = -1 : bodeGainMargin = -1 'Initializing all to -1 to indicate these quantities have not yet been calculated
        CalculateBodePhaseGain()
    End Sub
    ''' <summary>
    ''' Sweeps 401 log-spaced frequencies from 1 kHz to 1 MHz, 3/400 of a decade apart, and
    ''' evaluates CalculateWcoPhaseGain at each to fill bodeGain and bodePhase. The first sign
    ''' change of Gain between neighbouring samples gives the crossover and phase margin, and the
    ''' first sign change of Phase gives the gain margin. Each of these is refined within its step
    ''' by the Find helpers. An exception ends the sweep and leaves the text boxes unchanged.
    ''' </summary>
    Private Sub CalculateBodePhaseGain()
        Try
            Dim previousGain As Single = 1
            Dim previousPhase As Single = 1
            Dim reachedPhaseCrossover As Boolean = False
            Dim temp As Single

            Dim minFreq As Int32 = 1000
            Dim maxFreq As Int32 = 1000000
            Dim totalSteps As Int32 = 400
            Dim w(totalSteps) As Single
            Dim wo(totalSteps) As Single
            Dim freqHz(totalSteps) As Single
            ' For these limits both values are 3; CInt rounds, so limits that are not whole
            ' decades would be rounded to whole decades.
            Dim lowerBound As Int32 = CInt(Math.Log10(minFreq))
            Dim freqRange As Int32 = CInt(Math.Log10(maxFreq / minFreq))

            Dim bodePhaseGain As stBode
            Dim calc(400) As Numerics.Complex

            For ctr = 0 To totalSteps
                ' Example: ctr 200 gives 10^(3 + 1.5) ≈ 31.6 kHz.
                w(ctr) = 10 ^ (lowerBound + ctr * (freqRange / totalSteps))
                ' wo holds the sweep points in kHz and is used only as the chart's x axis.
                wo(ctr) = w(ctr) / 1000
                ' freqHz holds 2π·w, the value passed to CalculateWcoPhaseGain; the crossover is
                ' later divided by 2π to get back to Hz.
                freqHz(ctr) = 2 * Math.PI * w(ctr)
            Next

            bodeCrossoverFreq = -1   'Initializing to -1
            ZoutMax = 0   'Initializing to 0
            ZoutOLMax = 0   'Initializing to 0

            For ctr = 0 To totalSteps
                bodePhaseGain = CalculateWcoPhaseGain(freqHz(ctr))
                bodePhase(ctr) = bodePhaseGain.Phase
                bodeGain(ctr) = bodePhaseGain.Gain

                'Find the crossover frequency
                If (bodeGain(ctr) * previousGain) < 0 And ctr > 0 And bodeCrossoverFreq = -1 Then
                    ' previousGain starts at 1 and ctr > 0 is required, so the first sample cannot
                    ' trigger this. Once bodeCrossoverFreq is set, later gain crossings are
                    ' ignored, and the phase margin is only set here.
                    temp = FindCrossoverFreq(freqHz(ctr - 1), freqHz(ctr))
                    bodeCrossoverFreq = temp / (2 * Math.PI)
                    bodePhaseMargin = Math.Abs(CalculateWcoPhaseGain(temp).Phase)
                End If
                previousGain = bodeGain(ctr)

                'Find the Gain margin (frequency in which the phase crosses 0 degrees)
                If (bodePhase(ctr) * previousPhase) < 0 And reachedPhaseCrossover = False And ctr > 0 Then

                    ' reachedPhaseCrossover limits this to the first phase sign change; the gain
                    ' at the refined point becomes the gain margin.
                    temp = FindWcoAtPM0(freqHz(ctr - 1), freqHz(ctr))
                    bodeGainMargin = CalculateWcoPhaseGain(temp).Gain

                    reachedPhaseCrossover = True
                End If
                previousPhase = bodePhase(ctr)
            Next

            chtBodePlot.Series(0).Points.DataBindXY(wo, bodeGain)
            chtBodePlot.Series(1).Points.DataBindXY(wo, bodePhase)

            ' -1 is the not-found marker; found values are shown as magnitudes, with the crossover
            ' in kHz.
            If bodeCrossoverFreq = -1 Then
                txtCrossOverFreq.Text = "---"
            Else
                txtCrossOverFreq.Text = Format(Math.Abs(bodeCrossoverFreq / 1000), "##0.0")
            End If

            If bodePhaseMargin = -1 Then
                txtPhaseMargin.Text = "N/A"
            Else
                txtPhaseMargin.Text = Format(Math.Abs(bodePhaseMargin), "##0.0")
            End If

            If bodeGainMargin = -1 Then
                txtGainMargin.Text = "N/A"
            Else
                txtGainMargin.Text = Format(Math.Abs(bodeGainMargin), "##0.0")
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Scans 11 evenly spaced points from wLower to wUpper, a tenth of the interval apart, and
    ''' returns the first whose gain sign differs from the previous sample. previousGain starts at
    ''' 1, so a negative gain at wLower returns wLower itself. If no change is seen, the loop ends
    ''' on wUpper, so the precision is one tenth of the bracket.
    ''' </summary>
    Private Function FindCrossoverFreq(ByVal wLower As Single, ByVal wUpper As Single) As Single
        Dim diff As Single
        Dim step_temp As Single
        Dim newGain As Single
        Dim previousGain As Single = 1
        Dim wNew As Single


        diff = wUpper - wLower
        step_temp = diff * 0.1
        ' Starting one step below wLower makes the loop's first pass land exactly on wLower.
        wNew = wLower - step_temp

        For i = 0 To 10
            wNew += step_temp
            newGain = (CalculateWcoPhaseGain(wNew)).Gain
            If (newGain * previousGain < 0) Then    'If previous and current have different signs
                Exit For
            Else
                previousGain = newGain
            End If
        Next

        Return wNew
    End Function
    ''' <summary>
    ''' Runs the same 11-point scan on Phase to locate where it changes sign. Here previousGain
    ''' holds the previous phase, and if no change is found the result is wUpper.
    ''' </summary>
    Private Function FindWcoAtPM0(ByVal wLower As Single, ByVal wUpper As Single) As Single
        Dim diff As Single
        Dim step_temp As Single
        Dim newPhase As Single
        Dim previousGain As Single = 1
        Dim wNew As Single


        diff = wUpper - wLower
        step_temp = diff * 0.1
        wNew = wLower - step_temp

        For i = 0 To 10
            wNew += step_temp
            newPhase = (CalculateWcoPhaseGain(wNew)).Phase
            If (newPhase * previousGain < 0) Then    'If previous and current have different signs
                Exit For
            Else
                previousGain = newPhase
            End If
        Next

        Return wNew
    End Function
#End Region

End Class
