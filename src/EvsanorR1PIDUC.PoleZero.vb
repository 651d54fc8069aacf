' Converts between the PID register codes on this control (Kp, Ki, Kd and two pole coefficients)
' and a gain, two zero frequencies and two pole frequencies. It also sweeps a Bode plot to report
' crossover frequency, phase margin and gain margin. Each code decodes as a small floating-point
' value, (4 + mantissa) * 2 ^ (exponent - offset), and the shown spin value differs from the
' device index by an offset that grows with numberOfPhases. A pole spin change recomputes its
' filter frequency, stores the register for the loop chosen by _loopNumber, refreshes the
' gain/zero/pole entries, writes the register over I2C when tuning is on, and recomputes the Bode
' results; the copy button runs the reverse path by nearest-code search. The Bode metric fields
' use -1 as a not-found marker that callers reset before each sweep.
Imports System.Math
Partial Public Class EvsanorR1PIDUC
    Inherits UserControl

#Region "Calculate Zout, Gain, Zero, Pole"

    ''' <summary>
    ''' Decodes the Kd spin value into the Kd field: the phase offset is removed, then the
    ''' six-character binary form is split into a four-character exponent E and a two-character
    ''' mantissa M.
    ''' </summary>
    Private Sub CalculateKd()
        Dim KdIndex As Int32, KdBin As String, Kd4, Kd2 As Single
        ' ModifyKd subtracts a phase-dependent offset and clamps at 0, so with 4 phases a spin
        ' value of 5 decodes as index 0.
        KdIndex = ModifyKd(nudKd.Value, numberOfPhases)
        KdBin = Int2Bin(KdIndex, 6)
        Kd4 = Bin2Int(KdBin.Substring(0, 4), False)
        Kd2 = Bin2Int(KdBin.Substring(4, 2), False)
        ' Smallest step is (4 + 0) * 2 ^ -10 = 0.00390625; E = 10 and M = 1 give 5 * 2 ^ 0 = 5.
        Kd = (4 + Kd2) * 2 ^ (Kd4 - 10)
    End Sub

    ''' <summary>
    ''' Each step here depends on the one before: the label needs lpf1, and the Bode sweep needs the
    ''' refreshed register value and gain/zero/pole entries.
    ''' </summary>
    Private Sub nudKpole1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudKpole1.ValueChanged
        ' Spin values set while the form is still loading are ignored, so no register is stored or
        ' written then.
        If formLoaded Then
            CalculateKpole1()
            lblKpole1.Text = Format(lpf1 / 1000, "###0.0") & " KHz"
            ' _loopNumber 0 selects the loop-0 register and any other value the loop-1 register,
            ' both from the same spin value.
            If _loopNumber = 0 Then UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorR1.L0_KPOLE1, nudKpole1.Value) _
            Else UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorR1.L1_KPOLE1, nudKpole1.Value)
            ' Rewrites the gain, zero and pole entries from the current PID spin values so they
            ' agree with the new pole code.
            CalculateGainZeroPole()
            If chkTuningOn.Checked Then
                ' The register goes to the device only when tuning is checked and the device's
                ' i2cOK status is exactly 2; otherwise the value is only stored.
                If Device(SelectedDeviceIndex).i2cOK = 2 Then
                    If _loopNumber = 0 Then i2cWriteRegister(EvsanorR1.L0_KPOLE1.Address) _
                    Else i2cWriteRegister(EvsanorR1.L1_KPOLE1.Address)
                End If
            End If
            ' CalculateBodePhaseGain resets only the crossover itself, so the phase and gain
            ' margins must be reset here or a value from an earlier sweep would still be shown.
            bodeCrossoverFreq = -1 : bodePhaseMargin = -1 : bodeGainMargin = -1
            CalculateBodePhaseGain() : picBodePlot.Invalidate()
            ' A value still at -1 means no gain sign change was found; otherwise the crossover is
            ' shown in kHz with one decimal.
            If bodeCrossoverFreq = -1 Then txtCrossOverFreq.Text = "---" _
            Else txtCrossOverFreq.Text = Format(Abs(bodeCrossoverFreq / 1000), "##0.0")
            If bodePhaseMargin = -1 Then txtPhaseMargin.Text = "N/A" _
            Else txtPhaseMargin.Text = Format(Abs(bodePhaseMargin), "##0.0")
            If bodeGainMargin = -1 Then txtGainMargin.Text = "N/A" _
            Else txtGainMargin.Text = Format(Abs(bodeGainMargin), "##0.0")
        End If
    End Sub

    ''' <summary>
    ''' Works out the first pole's filter frequency in Hz from its spin value. The index is split as
    ''' E = index \ 4 and M = index Mod 4, giving m = (4 + M) * 2 ^ (E - 9) and n = m * 48e6 / (PI *
    ''' Sqrt(4 - 4m - m^2)). Index 0 gives m = 0.0078125 and n ≈ 59,918 Hz, shown as "59.9 KHz".
    ''' </summary>
    Private Sub CalculateKpole1()
        Dim kPolesIndex As Int32, kPolesBin As String, kPoles4, kPoles2 As Single, m As Single, n As Single
        ' ModifyKpoles adds the phase offset without clamping, so the index here can exceed 15.
        kPolesIndex = ModifyKpoles(nudKpole1.Value, numberOfPhases)
        kPolesBin = Int2Bin(kPolesIndex, 4)
        kPoles4 = Math.Floor(kPolesIndex / 4)
        kPoles2 = kPolesIndex Mod 4
        m = (4 + kPoles2) * 2 ^ (kPoles4 - 9)
        n = m * 48000000 / (PI * (4 - 4 * m - m ^ 2) ^ 0.5)
        lpf1 = n
    End Sub

    ''' <summary>
    ''' Same sequence as the first pole handler; in addition, a device write turns the tuning
    ''' checkbox text orange.
    ''' </summary>
    Private Sub nudKpole2_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudKpole2.ValueChanged
        If formLoaded Then
            CalculateKpole2()
            lblKpole2.Text = Format(lpf2 / 1000, "###0.0") & " KHz"
            If _loopNumber = 0 Then UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorR1.L0_KPOLE2, nudKpole2.Value) _
            Else UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorR1.L1_KPOLE2, nudKpole2.Value)
            CalculateGainZeroPole()
            If chkTuningOn.Checked Then
                If Device(SelectedDeviceIndex).i2cOK = 2 Then
                    chkTuningOn.ForeColor = Color.Orange
                    If _loopNumber = 0 Then i2cWriteRegister(EvsanorR1.L0_KPOLE2.Address) _
                    Else i2cWriteRegister(EvsanorR1.L1_KPOLE2.Address)
                End If
            End If
            bodeCrossoverFreq = -1 : bodePhaseMargin = -1 : bodeGainMargin = -1
            CalculateBodePhaseGain() : picBodePlot.Invalidate()
            If bodeCrossoverFreq = -1 Then txtCrossOverFreq.Text = "---" _
            Else txtCrossOverFreq.Text = Format(Abs(bodeCrossoverFreq / 1000), "##0.0")
            If bodePhaseMargin = -1 Then txtPhaseMargin.Text = "N/A" _
            Else txtPhaseMargin.Text = Format(Abs(bodePhaseMargin), "##0.0")
            If bodeGainMargin = -1 Then txtGainMargin.Text = "N/A" _
            Else txtGainMargin.Text = Format(Abs(bodeGainMargin), "##0.0")
        End If
    End Sub

    ''' <summary>
    ''' Works out the second pole's filter frequency in Hz, with exponent offset 8 and constant 24e6
    ''' instead of 9 and 48e6. Index 0 gives m = 0.015625 and about 60,157 Hz, shown as "60.2 KHz".
    ''' </summary>
    Private Sub CalculateKpole2()
        Dim kPolesIndex As Int32, kPolesBin As String, kPoles4, kPoles2 As Single, m As Single, n As Single
        kPolesIndex = ModifyKpoles(nudKpole2.Value, numberOfPhases)
        kPolesBin = Int2Bin(kPolesIndex, 4)
        kPoles4 = Math.Floor(kPolesIndex / 4)
        kPoles2 = kPolesIndex Mod 4
        m = (4 + kPoles2) * 2 ^ (kPoles4 - 8)
        n = m * 24000000 / (PI * (4 - 4 * m - m ^ 2) ^ 0.5)
        lpf2 = n
    End Sub

    ''' <summary>
    ''' Turns a displayed Kp value into a device index by subtracting the phase offset, clamped at
    ''' 0. Phase counts outside 1 to 8 leave the value unchanged; for example, 10 with 4 phases
    ''' gives 6.
    ''' </summary>
    Private Function ModifyKp(ByVal nudKpValue As Int32, ByVal numberOfPhases As Int32) As Int32
        Select Case numberOfPhases
            Case 1
                nudKpValue = nudKpValue
            Case 2
                nudKpValue = nudKpValue - 2
            Case 3
                nudKpValue = nudKpValue - 3
            Case 4
                nudKpValue = nudKpValue - 4
            Case 5
                nudKpValue = nudKpValue - 5
            Case 6
                nudKpValue = nudKpValue - 5
            Case 7
                nudKpValue = nudKpValue - 6
            Case 8
                nudKpValue = nudKpValue - 6
        End Select
        If nudKpValue < 0 Then nudKpValue = 0
        Return nudKpValue
    End Function
    ''' <summary>
    ''' Kd counterpart of ModifyKp, with offsets from 4 to 12; for example, 3 with 2 phases would be
    ''' -1 and is clamped to 0.
    ''' </summary>
    Private Function ModifyKd(ByVal nudKdValue As Int32, ByVal numberOfPhases As Int32) As Int32
        Select Case numberOfPhases
            Case 1
                nudKdValue = nudKdValue
            Case 2
                nudKdValue = nudKdValue - 4
            Case 3
                nudKdValue = nudKdValue - 6
            Case 4
                nudKdValue = nudKdValue - 8
            Case 5
                nudKdValue = nudKdValue - 9
            Case 6
                nudKdValue = nudKdValue - 10
            Case 7
                nudKdValue = nudKdValue - 11
            Case 8
                nudKdValue = nudKdValue - 12
        End Select
        If nudKdValue < 0 Then nudKdValue = 0
        Return nudKdValue
    End Function
    ''' <summary>
    ''' Adds the pole phase offset, turning a displayed pole value into a device index. Unlike
    ''' ScaleUpKpole, the result is not capped at 15.
    ''' </summary>
    Private Function ModifyKpoles(ByVal nudKpolesValue As Int32, ByVal numberOfPhases As Int32) As Int32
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
                nudKpolesValue = nudKpolesValue + 5
            Case 6
                nudKpolesValue = nudKpolesValue + 5
            Case 7
                nudKpolesValue = nudKpolesValue + 6
            Case 8
                nudKpolesValue = nudKpolesValue + 6
        End Select
        Return nudKpolesValue
    End Function
#End Region

#Region "Copy from Pole/Zero"
    ''' <summary>
    ''' Fills all five PID spin boxes from the pole/zero entries, then refreshes the Bode results.
    ''' Any exception ends the handler silently, leaving whichever spin boxes were already set.
    ''' </summary>
    Private Sub btnPoleZero2Pid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPoleZero2Pid.Click
        'Kp, Ki, Kd
        Try
            ' PoleZero2Kpole1 and PoleZero2Kpole2 return a 0–15 device index; ScaleDownKpole turns
            ' it into the displayed value. Both are taken first: each change handler rewrites the
            ' pole controls.
            Dim kpole1Code As Int32 = ScaleDownKpole(PoleZero2Kpole1, numberOfPhases)
            Dim kpole2Code As Int32 = ScaleDownKpole(PoleZero2Kpole2, numberOfPhases)
            ' Kp is set before Ki and Kd because PoleZero2Ki and PoleZero2Kd decode nudKp.Value
            ' and so use the new Kp. The Kp and Kd indices are raised by the phase offset for
            ' display; Ki has no offset.
            SetValue(nudKp, ScaleUpKp(PoleZero2Kp))
            SetValue(nudKi, PoleZero2Ki)
            SetValue(nudKd, ScaleUpKd(PoleZero2Kd))
            SetValue(nudKpole1, kpole1Code)
            SetValue(nudKpole2, kpole2Code)
            ' Margins are reset to -1 here too, because the sweep resets only the crossover.
            bodeCrossoverFreq = -1 : bodePhaseMargin = -1 : bodeGainMargin = -1 : CalculateBodePhaseGain() : picBodePlot.Invalidate()
            If bodeCrossoverFreq = -1 Then txtCrossOverFreq.Text = "---" _
            Else txtCrossOverFreq.Text = Format(Abs(bodeCrossoverFreq / 1000), "##0.0")
            If bodePhaseMargin = -1 Then txtPhaseMargin.Text = "N/A" _
            Else txtPhaseMargin.Text = Format(Abs(bodePhaseMargin), "##0.0")
            If bodeGainMargin = -1 Then txtGainMargin.Text = "N/A" _
            Else txtGainMargin.Text = Format(Abs(bodeGainMargin), "##0.0")
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Order matters only for what the user sees; each step reads the PID spin boxes and writes its
    ''' own gain, zero or pole entry.
    ''' </summary>
    Private Sub CalculateGainZeroPole() 'calculate gain/zero/pole from PID
        Pid2Gain() : Pid2Zero() : Pid2Pole1() : Pid2Pole2()
    End Sub

    ''' <summary>
    ''' Returns the 0 to 63 Kp index whose value (4 + M) * 2 ^ (E - 9) is nearest the requested
    ''' gain; for example, 0 dB becomes 1.0, which E = 7 and M = 0 match exactly.
    ''' </summary>
    Private Function PoleZero2Kp() As Int32
        Dim y1, n As Single
        Dim id As Int32, id4, id2, temp, ivTemp, ComVoltTemp As Single
        ' Converts decibels to a linear ratio: 20 dB gives 10 and -6 dB about 0.5.
        y1 = 10 ^ (nudPoleZeroGain.Value / 20) : ivTemp = 0
        For id = 0 To 63
            Dim idBin As String
            idBin = Int2Bin(id, 6) : id4 = Bin2Int(idBin.Substring(0, 4), False) : id2 = Bin2Int(idBin.Substring(4, 2), False)
            ComVoltTemp = (4 + id2) * 2 ^ (id4 - 9) : ComVoltTemp = Abs(ComVoltTemp - y1)
            ' The first code seeds the best distance; the strict "<" keeps the lower index when
            ' two codes are equally close.
            If id = 0 Then temp = ComVoltTemp
            If ComVoltTemp < temp Then
                temp = ComVoltTemp : ivTemp = id
            End If
        Next
        Return ivTemp
    End Function

    ''' <summary>
    ''' Chooses the Ki index so that Pid2Zero, given the current Kp, reproduces the two entered
    ''' zeros.
    ''' </summary>
    Private Function PoleZero2Ki() As Int32
        Dim Ki, IpeakMin, Tw, Rcs, ZDp, _
            A1, A0, L, W0 As Single
        Dim fId As Int32, fId4, fId2, ComVolt, ComVoltTemp As Single, IcaliTemp As Int32
        Dim temp, ICalibin, ICalibin4, ICalibin2, ivTemp As Single
        'Step 1: Select Kp
        ivTemp = 0
        'Step 2: Select Ki
        IpeakMin = 0.00000004166666666666667  'IpeakMin, we only use one value for IpeakMin
        ' Zero entries are in kHz and are converted to Hz here.
        Tw = nudZero1.Value * 1000
        Rcs = nudZero2.Value * 1000

        ' A0 and A1 are the quadratic and linear coefficients of a quadratic whose roots are Tw
        ' and Rcs; for 5 and 20 kHz, A0 = 1e-8 and A1 = -2.5e-4.
        A0 = 1 / (Tw * Rcs) : A1 = -A0 * (Tw + Rcs)

        Dim lData As String : lData = Int2Bin(ScaleDownKp(nudKp.Value, numberOfPhases), 6)
        ICalibin4 = Bin2Int(lData.Substring(0, 4), False) : ICalibin2 = Bin2Int(lData.Substring(4, 2), False)
        ICalibin = (4 + ICalibin2) * 2 ^ (ICalibin4 - 9)
        ' Solves Pid2Zero's A1 = -Kp * W0 * 2 * PI for W0; with Kp = 1 the example gives W0 ≈
        ' 3.98e-5.
        W0 = -A1 / (ICalibin * 2 * PI)
        ' Ki ≈ 4.1667e-8 / 3.98e-5 ≈ 1.047e-3, and the search below picks E = 9, M = 0 (4 * 2 ^
        ' -12 ≈ 9.77e-4) over M = 1 (≈ 1.22e-3).
        Ki = IpeakMin / W0
        For fId = 0 To 63
            lData = Int2Bin(fId, 6)
            fId4 = Bin2Int(lData.Substring(0, 4), False) : fId2 = Bin2Int(lData.Substring(4, 2), False)
            ComVolt = (4 + fId2) * 2 ^ (fId4 - 21)
            ComVoltTemp = Abs(ComVolt - Ki)
            If fId = 0 Then temp = ComVoltTemp
            If ComVoltTemp < temp Then
                temp = ComVoltTemp : ivTemp = fId
            End If
        Next
        Return ivTemp
    End Function
    ''' <summary>
    ''' Chooses the Kd index so that Pid2Zero's V = 4 * PI^2 * W0 * IpeakMin * Kd equals A0, with W0
    ''' taken as in PoleZero2Ki.
    ''' </summary>
    Private Function PoleZero2Kd() As Int32
        Dim Kd, IpeakMin, Tw, Rcs, ZDp, _
            A1, A0, L, W0 As Single
        Dim fId As Int32, fId4, fId2, ComVolt, ComVoltTemp As Single, IcaliTemp As Int32
        Dim temp, ICalibin, ICalibin4, ICalibin2, ivTemp As Single
        'Step 1: Select Kp
        ivTemp = 0

        'Step 2: Select Ki
        IpeakMin = 0.00000004166666666666667  'IpeakMin, we only use one value for IpeakMin
        Tw = nudZero1.Value * 1000
        Rcs = nudZero2.Value * 1000

        A0 = 1 / (Tw * Rcs) : A1 = -A0 * (Tw + Rcs)

        Dim lData As String : lData = Int2Bin(ScaleDownKp(nudKp.Value, numberOfPhases), 6)
        ICalibin4 = Bin2Int(lData.Substring(0, 4), False) : ICalibin2 = Bin2Int(lData.Substring(4, 2), False)
        ICalibin = (4 + ICalibin2) * 2 ^ (ICalibin4 - 9)

        'Step 3: Select Kd
        W0 = -A0 * ICalibin / (2 * PI * A1)
        ' W0 here holds A0 / (4 * PI^2 * W0 of PoleZero2Ki), so this division gives Kd directly; 5
        ' and 20 kHz with Kp = 1 give about 152.8, nearest code 5 * 2 ^ 5 = 160.
        Kd = W0 / IpeakMin
        For fId = 0 To 63
            lData = Int2Bin(fId, 6)
            fId4 = Bin2Int(lData.Substring(0, 4), False) : fId2 = Bin2Int(lData.Substring(4, 2), False)
            ComVolt = (4 + fId2) * 2 ^ (fId4 - 10)
            ComVoltTemp = Abs(ComVolt - Kd)
            If fId = 0 Then temp = ComVoltTemp
            If ComVoltTemp < temp Then
                temp = ComVoltTemp : ivTemp = fId
            End If
        Next
        Return ivTemp
    End Function
    ''' <summary>
    ''' Inverts the Pid2Pole1 formula: for pole P in Hz, the coefficient m solves Alpha*m^2 + Beta*m
    ''' - Beta = 0. Alpha's constant equals 48,000,000 squared, and 9.8696 and 39.478 are PI^2 and
    ''' 4*PI^2. The positive root is then matched against the 16 codes, and the raw device index is
    ''' returned.
    ''' </summary>
    Private Function PoleZero2Kpole1() As Int32
        Dim Kpole, Pole, Alpha, Beta, C As Single
        Dim fId As Int32, fId4, fId2, ComVolt, ComVoltTemp As Single, KpoleTemp As Int32
        Dim temp, ICalibin, ICalibin4, ICalibin2, ivTemp As Single
        'Step 1. Calculate C
        Pole = nudPole1.Value * 1000
        Alpha = 2304000000000000.0 + 9.8696044010893584 * Pole * Pole
        Beta = 39.478417604357432 * Pole * Pole
        C = -Beta
        'Step 2. Calculate Kpole
        Kpole = (-Beta + Sqrt(Beta * Beta - 4 * Alpha * C)) / (2 * Alpha)
        ivTemp = 0
        ' Pole codes are four characters, two for the exponent and two for the mantissa, so only
        ' indices 0 to 15 are searched.
        For fId = 0 To 15
            Dim lData As String
            lData = Int2Bin(fId, 4)
            fId4 = Bin2Int(lData.Substring(0, 2), False) : fId2 = Bin2Int(lData.Substring(2, 2), False)
            ComVolt = (4 + fId2) * 2 ^ (fId4 - 9)
            ComVoltTemp = Abs(ComVolt - Kpole)
            If fId = 0 Then temp = ComVoltTemp
            If ComVoltTemp < temp Then
                temp = ComVoltTemp : ivTemp = fId
            End If
        Next
        Return ivTemp
    End Function
    ''' <summary>
    ''' Same inversion for the second pole, using 24,000,000 squared and exponent offset 8 to match
    ''' Pid2Pole2.
    ''' </summary>
    Private Function PoleZero2Kpole2() As Int32
        Dim Kpole, Pole, Alpha, Beta, C As Single
        Dim fId As Int32, fId4, fId2, ComVolt, ComVoltTemp As Single, KpoleTemp As Int32
        Dim temp, ICalibin, ICalibin4, ICalibin2, ivTemp As Single
        'Step 1. Calculate C
        Pole = nudPole2.Value * 1000
        Alpha = 576000000000000.0 + 9.8696044010893584 * Pole * Pole
        Beta = 39.478417604357432 * Pole * Pole
        C = -Beta
        'Step 2. Calculate Kpole
        Kpole = (-Beta + Sqrt(Beta * Beta - 4 * Alpha * C)) / (2 * Alpha)
        ivTemp = 0
        For fId = 0 To 15
            Dim lData As String
            lData = Int2Bin(fId, 4)
            fId4 = Bin2Int(lData.Substring(0, 2), False) : fId2 = Bin2Int(lData.Substring(2, 2), False)
            ComVolt = (4 + fId2) * 2 ^ (fId4 - 8)
            ComVoltTemp = Abs(ComVolt - Kpole)
            If fId = 0 Then temp = ComVoltTemp
            If ComVoltTemp < temp Then
                temp = ComVoltTemp : ivTemp = fId
            End If
        Next
        Return ivTemp
    End Function
    ''' <summary>
    ''' Adds the Kp phase offset to turn a device index into a displayed spin value; there is no
    ''' upper cap.
    ''' </summary>
    Private Function ScaleUpKp(ByVal value As Int32) As Int32
        Select Case numberOfPhases
            Case 1
                value = value
            Case 2
                value = value + 2
            Case 3
                value = value + 3
            Case 4
                value = value + 4
            Case 5
                value = value + 5
            Case 6
                value = value + 5
            Case 7
                value = value + 6
            Case 8
                value = value + 6
        End Select
        Return value
    End Function
    ''' <summary>
    ''' Adds the Kd phase offset (4 to 12) for display, the reverse of ScaleDownKd.
    ''' </summary>
    Private Function ScaleUpKd(ByVal value As Int32) As Int32
        Select Case numberOfPhases
            Case 1
                value = value
            Case 2
                value = value + 4
            Case 3
                value = value + 6
            Case 4
                value = value + 8
            Case 5
                value = value + 9
            Case 6
                value = value + 10
            Case 7
                value = value + 11
            Case 8
                value = value + 12
        End Select
        Return value
    End Function
    ''' <summary>
    ''' Same offsets as ScaleUpKp, but the result is capped at 15, the largest four-character pole
    ''' code.
    ''' </summary>
    Private Function ScaleUpKpole(ByVal value As Int32) As Int32
        Select Case numberOfPhases
            Case 1
                value = value
            Case 2
                value = value + 2
            Case 3
                value = value + 3
            Case 4
                value = value + 4
            Case 5
                value = value + 5
            Case 6
                value = value + 5
            Case 7
                value = value + 6
            Case 8
                value = value + 6
        End Select
        If value > 15 Then Return 15 Else Return value
    End Function
    ''' <summary>
    ''' Removes the Kp phase offset without clamping, so small spin values can give a negative
    ''' index.
    ''' </summary>
    Private Function ScaleDownKp(ByVal value As Int32, ByVal numberOfPhases As Int32) As Int32
        Select Case numberOfPhases
            Case 1
                value = value
            Case 2
                value = value - 2
            Case 3
                value = value - 3
            Case 4
                value = value - 4
            Case 5
                value = value - 5
            Case 6
                value = value - 5
            Case 7
                value = value - 6
            Case 8
                value = value - 6
        End Select
        Return value
    End Function
    ''' <summary>
    ''' Removes the Kd phase offset without the zero clamp that ModifyKd applies.
    ''' </summary>
    Private Function ScaleDownKd(ByVal value As Int32, ByVal numberOfPhases As Int32) As Int32
        Select Case numberOfPhases
            Case 1
                value = value
            Case 2
                value = value - 4
            Case 3
                value = value - 6
            Case 4
                value = value - 8
            Case 5
                value = value - 9
            Case 6
                value = value - 10
            Case 7
                value = value - 11
            Case 8
                value = value - 12
        End Select
        Return value
    End Function
    ''' <summary>
    ''' Removes the pole phase offset, turning a 0 to 15 device index into a displayed value that
    ''' may be negative for small indices.
    ''' </summary>
    Private Function ScaleDownKpole(ByVal value As Int32, ByVal numberOfPhases As Int32) As Int32
        Select Case numberOfPhases
            Case 1
                value = value
            Case 2
                value = value - 2
            Case 3
                value = value - 3
            Case 4
                value = value - 4
            Case 5
                value = value - 5
            Case 6
                value = value - 5
            Case 7
                value = value - 6
            Case 8
                value = value - 6
        End Select
        Return value
    End Function
    ''' <summary>
    ''' Shows Kp as whole decibels: E = 7 and M = 0 give 1.0, or 0 dB, and E = 9 and M = 0 give 4.0,
    ''' or 12 dB after rounding.
    ''' </summary>
    Private Sub Pid2Gain()
        Dim Kp, Kp4, Kp2 As Single, lData As String
        lData = Int2Bin(ScaleDownKp(nudKp.Value, numberOfPhases), 6)
        Kp4 = Bin2Int(lData.Substring(0, 4), False) : Kp2 = Bin2Int(lData.Substring(4, 2), False)
        Kp = (4 + Kp2) * 2 ^ (Kp4 - 9)
        SetValue(nudPoleZeroGain, Math.Round(20 * Math.Log10(Kp)))
    End Sub
    ''' <summary>
    ''' Works out the two zero frequencies as the roots of V*z^2 + A1*z + 1 = 0, built from the
    ''' decoded Kp, Ki and Kd; this is the inverse of PoleZero2Ki and PoleZero2Kd.
    ''' </summary>
    Private Sub Pid2Zero()
        Dim Rcs, W0, IpeakMin, Tw, A0, A1, Kp, Kp4, Kp2, Ki, iKi4, Ki2, Kd, _
            iKd4, Kd2, V, Zp1, Zp2, L As Single, lData As String
        lData = Int2Bin(ScaleDownKp(nudKp.Value, numberOfPhases), 6)
        Kp4 = Bin2Int(lData.Substring(0, 4), False) : Kp2 = Bin2Int(lData.Substring(4, 2), False)
        Kp = (4 + Kp2) * 2 ^ (Kp4 - 9)
        lData = Int2Bin(nudKi.Value, 6)
        iKi4 = Bin2Int(lData.Substring(0, 4), False) : Ki2 = Bin2Int(lData.Substring(4, 2), False)
        Ki = (4 + Ki2) * 2 ^ (iKi4 - 21)
        lData = Int2Bin(ScaleDownKd(nudKd.Value, numberOfPhases), 6)
        iKd4 = Bin2Int(lData.Substring(0, 4), False) : Kd2 = Bin2Int(lData.Substring(4, 2), False)
        Kd = (4 + Kd2) * 2 ^ (iKd4 - 10) : IpeakMin = 0.00000004166666666666667
        ' IpeakMin is the same fixed value used by the Ki and Kd searches, so the round trip stays
        ' consistent.
        W0 = IpeakMin / Ki : L = IpeakMin * Kd : V = 39.478417604357432 * W0 * L
        ' Abs inside Sqrt keeps a negative discriminant from giving NaN, so complex roots are
        ' shown as a real pair built from the discriminant's magnitude.
        A1 = -Kp * W0 * 2 * PI : Zp1 = (-A1 - Sqrt(Abs(A1 * A1 - 4 * V))) / (2 * V)
        Zp2 = (-A1 + Sqrt(Abs(A1 * A1 - 4 * V))) / (2 * V)
        ' If setting the rounded kHz value throws, the entry falls back to 1.
        Try
            SetValue(nudZero1, Math.Round(Zp1 / 1000))
        Catch ex As Exception
            SetValue(nudZero1, 1)
        End Try
        Try
            SetValue(nudZero2, Math.Round(Zp2 / 1000))
        Catch ex As Exception
            SetValue(nudZero2, 1)
        End Try
    End Sub
    ''' <summary>
    ''' Shows the first pole in kHz from its spin value. ScaleUpKpole caps the index at 15, so above
    ''' that this can differ from the lpf1 value worked out by CalculateKpole1.
    ''' </summary>
    Private Sub Pid2Pole1()
        Dim PoleTemp, Kpole, Kpole4, Kpole2 As Single, Pole As Single
        Dim L As Single = 48000000.0!
        Kpole = ScaleUpKpole(nudKpole1.Value)
        Kpole4 = Math.Floor(Kpole / 4) : Kpole2 = Kpole Mod 4
        PoleTemp = (4 + Kpole2) * 2 ^ (Kpole4 - 9)
        Pole = PoleTemp * L / (PI * Sqrt(4 - 4 * PoleTemp - PoleTemp * PoleTemp))
        Try
            SetValue(nudPole1, Math.Round(Pole / 1000))
        Catch ex As Exception
            SetValue(nudPole1, 1)
        End Try
    End Sub
    ''' <summary>
    ''' Second-pole counterpart, with 24e6 and exponent offset 8; index 0 shows 60 kHz.
    ''' </summary>
    Private Sub Pid2Pole2()
        Dim Temp, Kpole, Kpole4, Kpole2 As Single, Pole As Single
        Dim L As Single = 24000000.0!
        Kpole = ScaleUpKpole(nudKpole2.Value)
        Kpole4 = Math.Floor(Kpole / 4) : Kpole2 = Kpole Mod 4
        Temp = (4 + Kpole2) * 2 ^ (Kpole4 - 8)
        Pole = Temp * L / (PI * Sqrt(4 - 4 * Temp - Temp * Temp))
        Try
            SetValue(nudPole2, Math.Round(Pole / 1000))
        Catch ex As Exception
            SetValue(nudPole2, 1)
        End Try
    End Sub
#End Region

#Region "Calculate Bode Plot"
    ''' <summary>
    ''' Recomputes the Bode results on request, using the same reset and display steps as the spin
    ''' handlers.
    ''' </summary>
    Private Sub btnBodePlot_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBodePlot.Click
        bodeCrossoverFreq = -1 : bodePhaseMargin = -1 : bodeGainMargin = -1
        CalculateBodePhaseGain() : picBodePlot.Invalidate()
        If bodeCrossoverFreq = -1 Then txtCrossOverFreq.Text = "---" _
        Else txtCrossOverFreq.Text = Format(Abs(bodeCrossoverFreq / 1000), "##0.0")
        If bodePhaseMargin = -1 Then txtPhaseMargin.Text = "N/A" _
        Else txtPhaseMargin.Text = Format(Abs(bodePhaseMargin), "##0.0")
        If bodeGainMargin = -1 Then txtGainMargin.Text = "N/A" _
        Else txtGainMargin.Text = Format(Abs(bodeGainMargin), "##0.0")
    End Sub

    ''' <summary>
    ''' Sweeps 271 angular frequencies, from 1 kHz to 1 MHz, filling bodePhase and bodeGain. It
    ''' records the first gain sign change as the crossover (with phase margin) and the first phase
    ''' sign change as the gain margin.
    ''' </summary>
    Private Sub CalculateBodePhaseGain()
        Dim bodeData As stBode
        Dim i, j, n As Integer
        Dim w(270) As Double
        Dim lastGain, lastPhase As Single

        lastGain = 1 : lastPhase = 1
        Dim phaseMarginFound As Boolean = False

        ' Each of the three decades starts at 1000 * 10^i Hz and adds 89 steps of 100 * 10^i Hz,
        ' giving 1 to 9.9 kHz, then 10 to 99 kHz, then 100 to 990 kHz, stored in rad/s.
        j = 0
        For i = 0 To 2
            w(j) = 1000 * 10 ^ i * 2 * PI
            j += 1
            For n = 1 To 89
                w(j) = (1000 * 10 ^ i + 100 * 10 ^ i * n) * 2 * PI
                j += 1
            Next
        Next
        ' The final sample is 1 MHz in rad/s, closing the grid at index 270.
        w(270) = 6283185.307179586
        ' Here -1 means the crossover is not yet found, so only the first gain sign change is used.
        bodeCrossoverFreq = -1 : ZoutMax = 0 : ZoutOLMax = 0
        For i = 0 To 270
            ' CalculateZout is called with each sample's index and frequency before its gain and
            ' phase are taken.
            CalculateZout(i, w(i))
            bodeData = CalculateWcoPhaseGain(w(i))
            bodePhase(i) = bodeData.Phase : bodeGain(i) = bodeData.Gain

            ' The i > 0 test skips the seeded lastGain, and the -1 test keeps only the first
            ' crossing; the refined rad/s value is divided by 2*PI to store Hz.
            If bodeGain(i) * lastGain < 0 And i > 0 And bodeCrossoverFreq = -1 Then
                Dim f As Single = FindCrossoverFreq(w(i - 1), w(i))
                bodeCrossoverFreq = f / (2 * PI)
                bodePhaseMargin = Abs(CalculateWcoPhaseGain(f).Phase)
            End If
            lastGain = bodeGain(i)

            ' The gain margin is the negated gain at the first phase sign change; later changes
            ' are ignored once phaseMarginFound is set.
            If bodePhase(i) * lastPhase < 0 And Not phaseMarginFound And i > 0 Then
                Dim f As Single = FindWcoAtPM0(w(i - 1), w(i))
                bodeGainMargin = -CalculateWcoPhaseGain(f).Gain : phaseMarginFound = True
            End If
            lastPhase = bodePhase(i)
        Next
    End Sub
    ''' <summary>
    ''' Refines a gain sign change by stepping through eleven points, from wLower to wUpper in
    ''' tenths. It returns the first point past the change, not an interpolated value, and returns
    ''' wUpper if no change is seen.
    ''' </summary>
    Private Function FindCrossoverFreq(ByVal wLower As Single, ByVal wUpper As Single) As Single
        Dim delta As Single, f0 As Single
        ' Because fLast starts at 1, a negative gain at wLower stops the search there at once.
        Dim fLast As Single = 1, i As Integer
        delta = (wUpper - wLower) * 0.1
        f0 = wLower - delta
        For i = 0 To 10
            Dim fg As Single
            f0 += delta
            fg = CalculateWcoPhaseGain(f0).Gain
            If fg * fLast < 0 Then Exit For
            fLast = fg
        Next
        Return f0
    End Function
    ''' <summary>
    ''' Same tenth-step search as FindCrossoverFreq, applied to the phase sign; a negative phase at
    ''' wLower returns wLower.
    ''' </summary>
    Private Function FindWcoAtPM0(ByVal wLower As Single, ByVal wUpper As Single) As Single
        Dim delta As Single, f0 As Single
        Dim fLast As Single = 1, i As Integer
        delta = (wUpper - wLower) * 0.1
        f0 = wLower - delta
        For i = 0 To 10
            Dim fp As Single
            f0 += delta
            fp = CalculateWcoPhaseGain(f0).Phase
            If fp * fLast < 0 Then Exit For
            fLast = fp
        Next
        Return f0
    End Function
#End Region
End Class
