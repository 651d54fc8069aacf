' Converts between a pole-zero description of a PID compensator (gain in dB, two zeros, two poles)
' and the integer codes held in nudKp, nudKi, nudKd, nudKpole1 and nudKpole2, then draws a Bode
' plot of the loop they give. Each PoleZero2* function tries every code of a small
' exponent-and-mantissa format and keeps the one whose decoded value lies nearest a target worked
' out from the pole-zero controls. The Pid2* routines go the other way and write the pole-zero
' controls. Lookup tables keyed on numberOfPhases add or remove per-phase offsets between the
' stored codes and the values the formulas use. After a conversion the three Bode results are
' reset to -1 and CalculateBodePhaseGain sweeps CalculateWcoPhaseGain over a log grid, refines the
' first 0 dB and phase sign crossings, and fills the chart and text boxes.
Partial Public Class RangeleyPIDUC
    Inherits UserControl

#Region "PID"

    ''' <summary>
    ''' Removes the per-phase Kd offset, which is the same table ScaleUpKd adds, and clamps the
    ''' result at zero so a small code never goes negative. Example: a value of 40 with 3 phases
    ''' gives 40 - 25 = 15, and with 4 phases it gives 40 - 32 = 8. A phase count outside 1 to 16
    ''' leaves the value unchanged.
    ''' </summary>
    Private Function ModifyKd(nudKdValue As Integer, numberOfPhases As Integer) As Integer
        Select Case (numberOfPhases)
            Case 1
                nudKdValue = nudKdValue - 0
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
        ' Only this function clamps; ScaleUpKd has no matching upper limit.
        If nudKdValue < 0 Then
            nudKdValue = 0
        End If
        Return nudKdValue
    End Function

    ''' <summary>
    ''' Adds the per-phase pole offset. Every count of 8 or more shares the +6 step, and a count
    ''' below 1 adds nothing. ModifyKpoles(0, n) therefore returns the offset by itself, and the
    ''' conversion handler subtracts it that way.
    ''' </summary>
    Private Function ModifyKpoles(nudKpolesValue As Integer, numberOfPhases As Integer) As Integer
        Select Case numberOfPhases
            Case 1
                nudKpolesValue = nudKpolesValue + 0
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

#Region "PoleZero"
    ''' <summary>
    ''' Runs the pole-zero to PID conversion. Any exception thrown by the conversion or the plot is
    ''' shown to the user as a message box.
    ''' </summary>
    Private Sub btnPoleZero2Pid_Click(sender As Object, e As EventArgs) Handles btnPoleZero2Pid.Click
        Try
            ' Kp goes first because PoleZero2Ki and PoleZero2Kd both read nudKp, so the later
            ' lines can see the Kp chosen here.
            SetValue(nudKp, ScaleUpKp(PoleZero2Kp()))
            SetValue(nudKi, PoleZero2Ki())
            SetValue(nudKd, ScaleUpKd(PoleZero2Kd()))
            ' The pole search returns a code in 0 to 15, and the phase offset is taken off it.
            ' Example: a search result of 9 with 4 phases stores 9 - 4 = 5. Pid2Pole1 adds the 4
            ' back when it reads the control.
            SetValue(nudKpole1, PoleZero2Kpole1() - ModifyKpoles(0, numberOfPhases))
            SetValue(nudKpole2, PoleZero2Kpole2() - ModifyKpoles(0, numberOfPhases))

            ' Setting all three results to -1 marks them as not found. CalculateBodePhaseGain
            ' keeps only the first crossover while bodeCrossoverFreq is -1, and it shows N/A for a
            ' margin that stays at -1.
            bodeCrossoverFreq = -1
            bodePhaseMargin = -1
            bodeGainMargin = -1

            CalculateBodePhaseGain()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Refreshes the gain, both zeros and both poles from the current PID values. Each call writes
    ''' its own controls and none depends on another's output.
    ''' </summary>
    Private Sub CalculateGainZeroPole()
        'Display the gain and zero pole
        Pid2Gain()
        Pid2Zero()
        Pid2Pole1()
        Pid2Pole2()
    End Sub

    ''' <summary>
    ''' Searches all 128 seven-bit codes. The first four binary digits from Int2Bin are read as an
    ''' exponent e and the last three as a mantissa m, and the code decodes to (16 + m) * 2^(e - 8).
    ''' The function returns the code closest to the linear gain.
    ''' </summary>
    Private Function PoleZero2Kp() As Integer
        '*find Kp ..
        Dim PoleZeroGainVoltage, KpMantissa, KpExponent, KpVoltage, KpDifference As Single
        Dim KpDifferenceMin As Single = 0
        Dim Done As Single = 0
        Dim KpIteration As Integer
        ' Converts dB to a linear ratio. Example: 24 dB gives 10^1.2, about 15.85.
        PoleZeroGainVoltage = 10 ^ (nudPoleZeroGain.Value / 20)

        For KpIteration = 0 To (2 ^ 7 - 1)
            Dim Kp As String = Int2Bin(KpIteration, 7)
            KpExponent = Bin2Int(Kp.Substring(0, 4), False)
            KpMantissa = Bin2Int(Kp.Substring(4, 3), False)
            ' Example: e = 8 and m = 0 give 16. For the 15.85 target that differs by 0.15, the
            ' nearest value on this grid, because the next step down is 15 * 2^0... no lower code
            ' lies closer, so that code wins.
            KpVoltage = (16 + KpMantissa) * 2 ^ (KpExponent - 8)
            KpDifference = Math.Abs(KpVoltage - PoleZeroGainVoltage)
            ' The first code seeds the minimum. The strict < below keeps the earliest code on a
            ' tie, and Done stays 0 if code 0 is already the best.
            If KpIteration = 0 Then KpDifferenceMin = KpDifference
            If KpDifference < KpDifferenceMin Then
                KpDifferenceMin = KpDifference
                Done = KpIteration
            End If
        Next
        Return Done
    End Function

    ''' <summary>
    ''' Chooses the Ki code whose decoded value (16 + m) * 2^(e - 18) lies nearest Tsw / Fcossf.
    ''' Fcossf comes from the zero frequencies and from the Kp code now held in nudKp.
    ''' </summary>
    Private Function PoleZero2Ki() As Integer
        Dim KiTarget, Cap, KiValue, KiVoltage, KiDifference As Single
        Dim Tsw, KiMantissa, KiExponent, KiDifferenceMin As Single
        Dim KiIteration As Integer
        Dim Done As Single = 0

        ' Set initial conditions
        Tsw = 1 / 24.0E+06
        ' Calculate the values of the compensation network.
        Dim Zzero1With1MHzBandwidth As Single = nudZero1.Value * 1000
        Dim Zzero2With1MHzBandwidth As Single = nudZero2.Value * 1000
        Dim Kzeros As Single
        Dim Azeros As Single
        ' Kzeros is 1/(z1*z2) and Azeros is -(z1 + z2)/(z1*z2). Example: both zero controls at 10
        ' give z = 10000, so Kzeros = 1e-8 and Azeros = -2e-4. A zero control at 0 makes Kzeros
        ' infinite.
        Kzeros = 1 / (Zzero1With1MHzBandwidth * Zzero2With1MHzBandwidth)
        Azeros = -1 * Kzeros * (Zzero1With1MHzBandwidth + Zzero2With1MHzBandwidth)

        ' Calculate the voltage across Ki that causes a well behaved pole pair
        Dim KpDesign As String = Int2Bin(ModifyKp(nudKp.Value, numberOfPhases), 7)
        Dim kpExponent As Integer = Bin2Int(KpDesign.Substring(0, 4), False)
        Dim kpMantissa As Integer = Bin2Int(KpDesign.Substring(4, 3), False)
        Dim KpVoltage As Single = (16 + kpMantissa) * 2 ^ (kpExponent - 8)
        Dim Fcossf As Single
        ' With Azeros = -2e-4 and KpVoltage = 16, Fcossf = 2e-4 / (32 * pi), about 1.99e-6.
        Fcossf = -Azeros / (KpVoltage * 2 * Math.PI)

        ' Continuing the example, KiTarget = (1/24e6) / 1.99e-6, about 0.0209. The grid below
        ' reaches that around e = 12 and m = 5, where 21 * 2^-6 = 0.328... the search picks
        ' whichever code decodes closest.
        KiTarget = Tsw / Fcossf


        For KiIteration = 0 To (127)
            Dim KiDesign As String = Int2Bin(KiIteration, 7)
            KiExponent = Bin2Int(KiDesign.Substring(0, 4), False)
            KiMantissa = Bin2Int(KiDesign.Substring(4, 3), False)
            ' Ki uses an exponent bias of 18, ten binary places below Kp, so its codes cover much
            ' smaller values.
            KiValue = (16 + KiMantissa) * 2 ^ (KiExponent - 18)
            KiDifference = Math.Abs(KiValue - KiTarget)
            If KiIteration = 0 Then KiDifferenceMin = KiDifference
            If KiDifference < KiDifferenceMin Then
                KiDifferenceMin = KiDifference
                Done = KiIteration
            End If
        Next

        Return Done
    End Function

    ''' <summary>
    ''' Chooses the Kd code whose decoded value (16 + m) * 2^(e - 3) lies nearest Fcossf / Tsw,
    ''' which equals Fcossf * 24e6.
    ''' </summary>
    Private Function PoleZero2Kd() As Integer

        Dim Kd, Cap, KdValue, KdVoltage, KdDifference As Single
        Dim Tsw, KdMantissa, KdExponent, KdDifferenceMin As Single
        Dim KdIteration As Integer
        Dim Done As Single = 0

        ' Set initial conditions
        Tsw = 1 / 24.0E+06
        ' Calculate the values of the compensation network.
        Dim Zzero1With1MHzBandwidth As Single = nudZero1.Value * 1000
        Dim Zzero2With1MHzBandwidth As Single = nudZero2.Value * 1000
        Dim Kzeros As Single
        Dim Azeros As Single
        Kzeros = 1 / (Zzero1With1MHzBandwidth * Zzero2With1MHzBandwidth)
        Azeros = -1 * Kzeros * (Zzero1With1MHzBandwidth + Zzero2With1MHzBandwidth)

        ' Calculate the voltage across Kd that causes a well behaved pole pair
        Dim KpDesign As String = Int2Bin(ModifyKp(nudKp.Value, numberOfPhases), 7)
        Dim kpExponent As Integer = Bin2Int(KpDesign.Substring(0, 4), False)
        Dim kpMantissa As Integer = Bin2Int(KpDesign.Substring(4, 3), False)
        ' In this function Kp is decoded with bias 9, which gives half the value PoleZero2Kp and
        ' PoleZero2Ki use for the same code.
        Dim KpVoltage As Single = (16 + kpMantissa) * 2 ^ (kpExponent - 9)
        Dim Fcossf As Single
        ' Because -Kzeros / Azeros equals 1/(z1 + z2), this reduces to KpVoltage / (2 * pi * (z1 +
        ' z2)). Example: KpVoltage = 8 and z1 = z2 = 10000 give about 6.37e-5, and then Kd is
        ' about 1528.
        Fcossf = -(Kzeros * KpVoltage) / (2 * Math.PI * Azeros)

        ' Calculate the value of Kd required to create the desired pole pair
        Kd = Fcossf / Tsw

        For KdIteration = 0 To (127)
            Dim KdDesign As String = Int2Bin(KdIteration, 7)
            KdExponent = Bin2Int(KdDesign.Substring(0, 4), False)
            KdMantissa = Bin2Int(KdDesign.Substring(4, 3), False)
            KdValue = (16 + KdMantissa) * 2 ^ (KdExponent - 3)
            KdDifference = Math.Abs(KdValue - Kd)
            If KdIteration = 0 Then KdDifferenceMin = KdDifference
            If KdDifference < KdDifferenceMin Then
                KdDifferenceMin = KdDifference
                Done = KdIteration
            End If
        Next
        Return Done
    End Function

    ''' <summary>
    ''' Finds the 4-bit Kpole1 code nearest to the positive root of A*x^2 + B*x - B = 0 built from
    ''' the nudPole1 frequency. Two bits give an exponent and two give a mantissa, and the code
    ''' decodes to (4 + m) * 2^(e - 9), which runs from about 0.0078 to about 0.109.
    ''' </summary>
    Private Function PoleZero2Kpole1() As Integer
        Dim Kpole As String
        Dim Kp As Single
        Dim Zero1, AZeroPole1, BZeroPole1, CZeroPole1 As Single
        Dim ResistanceExponent, ResistanceMantissa, CapacitorExponent As Integer
        Dim ResistanceMantissaDouble, CapacitorMantissaDouble, CapForPole1, Pole1Voltage, Pole1Difference As Single
        Dim Out As Integer
        Dim Pole1DifferenceMin As Single = 0
        Dim Done As Single = 0

        'Find the Capacitor needed to form the pole pair
        Zero1 = nudPole1.Value * 1000
        AZeroPole1 = 2.304E+15 + 9.869604401089358 * Zero1 * Zero1
        BZeroPole1 = 39.47841760435743 * Zero1 * Zero1
        CZeroPole1 = -BZeroPole1
        'Solve for the Capacitor of Pole1 using the Quadratic equation
        CapForPole1 = (-BZeroPole1 + Math.Sqrt(BZeroPole1 * BZeroPole1 - 4 * AZeroPole1 * CZeroPole1)) / (2 * AZeroPole1)
        ' All 16 codes are compared. A strict < keeps the lowest code on a tie.
        For Out = 0 To (2 ^ 4 - 1)
            Kpole = Int2Bin(Out, 4)

            ResistanceExponent = Bin2Int(Kpole.Substring(0, 2), False)
            ResistanceMantissa = Bin2Int(Kpole.Substring(2, 2), False)
            ResistanceMantissaDouble = (4 + ResistanceMantissa) * (2 ^ (ResistanceExponent - 9))

            CapacitorMantissaDouble = ResistanceMantissaDouble
            Pole1Voltage = Math.Abs(CapacitorMantissaDouble - CapForPole1)
            If Out = 0 Then Pole1DifferenceMin = Pole1Voltage
            If Pole1Voltage < Pole1DifferenceMin Then
                Pole1DifferenceMin = Pole1Voltage
                Done = Out
            End If
        Next
        Return Done
    End Function

    ''' <summary>
    ''' Works like PoleZero2Kpole1 but reads nudPole2, uses its own A constant and decodes with bias
    ''' 8. Its grid is twice Kpole1's, from 0.015625 to 0.21875.
    ''' </summary>
    Private Function PoleZero2Kpole2() As Integer
        Dim Kpole As String
        Dim Kp As Single
        Dim Zero2, AZeroPole2, BZeroPole2, CZeroPole2 As Single
        Dim ResistanceExponent, ResistanceMantissa, CapacitorExponent As Integer
        Dim ResistanceMantissaDouble, CapacitorMantissaDouble, CapForPole2, Pole2Voltage, Pole2Difference As Single
        Dim Out As Integer
        Dim Pole2DifferenceMin As Single = 0
        Dim Done As Single = 0

        'Find the Capacitor needed to form the pole pair
        Zero2 = nudPole2.Value * 1000
        AZeroPole2 = 5.76E+14 + 9.869604401089358 * Zero2 * Zero2
        BZeroPole2 = 39.47841760435743 * Zero2 * Zero2
        CZeroPole2 = -BZeroPole2
        'Solve for the Capacitor of Pole2 using the Quadratic equation
        CapForPole2 = (-BZeroPole2 + Math.Sqrt(BZeroPole2 * BZeroPole2 - 4 * AZeroPole2 * CZeroPole2)) / (2 * AZeroPole2)
        For Out = 0 To (2 ^ 4 - 1)
            Kpole = Int2Bin(Out, 4)

            ResistanceExponent = Bin2Int(Kpole.Substring(0, 2), False)
            ResistanceMantissa = Bin2Int(Kpole.Substring(2, 2), False)
            ResistanceMantissaDouble = (4 + ResistanceMantissa) * (2 ^ (ResistanceExponent - 8))

            CapacitorMantissaDouble = ResistanceMantissaDouble
            Pole2Voltage = Math.Abs(CapacitorMantissaDouble - CapForPole2)
            If Out = 0 Then Pole2DifferenceMin = Pole2Voltage
            If Pole2Voltage < Pole2DifferenceMin Then
                Pole2DifferenceMin = Pole2Voltage
                Done = Out
            End If
        Next
        Return Done
    End Function

    ''' <summary>
    ''' Adds the per-phase Kp offset for 1 to 16 phases; any other count leaves the value unchanged.
    ''' Example: a code of 10 with 8 phases becomes 34.
    ''' </summary>
    Private Function ScaleUpKp(value As Integer) As Integer
        Select Case numberOfPhases
            Case 1
                value = value + 0
            Case 2
                value = value + 8
            Case 3
                value = value + 13
            Case 4
                value = value + 16
            Case 5
                value = value + 19
            Case 6
                value = value + 21
            Case 7
                value = value + 22
            Case 8
                value = value + 24
            Case 9
                value = value + 25
            Case 10
                value = value + 27
            Case 11
                value = value + 28
            Case 12
                value = value + 29
            Case 13
                value = value + 30
            Case 14
                value = value + 30
            Case 15
                value = value + 31
            Case 16
                value = value + 32
        End Select
        Return value
    End Function


    ''' <summary>
    ''' Adds the same per-phase table that ModifyKd subtracts, so ModifyKd(ScaleUpKd(v)) gives v
    ''' back whenever the phase count is 1 to 16.
    ''' </summary>
    Private Function ScaleUpKd(value As Integer) As Integer
        Select Case numberOfPhases
            Case 1
                value = value + 0
            Case 2
                value = value + 16
            Case 3
                value = value + 25
            Case 4
                value = value + 32
            Case 5
                value = value + 37
            Case 6
                value = value + 41
            Case 7
                value = value + 45
            Case 8
                value = value + 48
            Case 9
                value = value + 51
            Case 10
                value = value + 53
            Case 11
                value = value + 55
            Case 12
                value = value + 57
            Case 13
                value = value + 59
            Case 14
                value = value + 61
            Case 15
                value = value + 63
            Case 16
                value = value + 64
        End Select
        Return value
    End Function

    ''' <summary>
    ''' Adds the same offsets as ModifyKpoles, then caps the result at 15, the largest 4-bit pole
    ''' code. Example: a code of 12 with 8 phases gives 18, which is capped to 15.
    ''' </summary>
    Private Function ScaleUpKpole(value As Integer) As Integer
        Select Case numberOfPhases
            Case 1
                value = value + 0
            Case 2
                value = value + 2
            Case 3
                value = value + 3
            Case 4
                value = value + 4
            Case 5
                value = value + 4
            Case 6
                value = value + 5
            Case 7
                value = value + 5
            Case Is >= 8
                value = value + 6
        End Select
        If value > 15 Then value = 15
        Return value
    End Function
#End Region

#Region "Pid2GainZeroPole"

    ''' <summary>
    ''' Decodes the phase-adjusted Kp code the same way PoleZero2Kp does and writes the gain rounded
    ''' to whole dB. Example: a decoded value of 16 gives 20 * log10(16), about 24.08, which is
    ''' stored as 24.
    ''' </summary>
    Private Sub Pid2Gain()
        Dim Kp As String
        Dim KpExponent, KpMantissa, KpDouble As Single
        'Gain
        Kp = Int2Bin(ModifyKp(nudKp.Value, numberOfPhases), 7)
        KpExponent = Bin2Int(Kp.Substring(0, 4), False)
        KpMantissa = Bin2Int(Kp.Substring(4, 3), False)
        KpDouble = (16 + KpMantissa) * 2 ^ (KpExponent - 8)
        SetValue(nudPoleZeroGain, Math.Round(20 * Math.Log10(KpDouble)))
    End Sub
    ''' <summary>
    ''' Treats the zero frequencies as the roots of a*x^2 + b*x + 1 = 0, where a and b come from the
    ''' ki, Kd and Kp values, and writes both roots divided by 1000. If anything throws, the empty
    ''' handler leaves both zero controls as they were.
    ''' </summary>
    Private Sub Pid2Zero()
        Try
            'Zeros 'calculate capotron sized for a certian Frequency
            Dim CapForA As Single = 2.0833333E-08
            ' A ki of 0 makes Capacitor infinite, and a Kd of 0 makes a zero, so the quadratic
            ' below breaks down.
            Dim Capacitor As Single = CapForA / ki
            Dim Resistor As Single = Kd / 12000000
            Dim a As Single = 39.47841760435743 * Resistor * Capacitor
            Dim b As Single = -Kp * Capacitor * 2 * Math.PI
            Dim c As Single = 1
            ' The smaller-signed root goes to nudZero1 and the larger to nudZero2. A negative
            ' discriminant makes Math.Sqrt return NaN.
            Dim CapForZero1 As Single = (-b - Math.Sqrt(b ^ 2 - 4 * a * c)) / (2 * a)
            Dim CapForZero2 As Single = (-b + Math.Sqrt(b ^ 2 - 4 * a * c)) / (2 * a)
            SetValue(nudZero1, CapForZero1 / 1000)
            SetValue(nudZero2, CapForZero2 / 1000)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Maps the stored Kpole1 code back to a pole value. The code is phase-adjusted, decoded with
    ''' floor and mod to match PoleZero2Kpole1's bit split, and turned into K * 48e6 / (pi * sqrt(4
    ''' - 4K - K^2)).
    ''' </summary>
    Private Sub Pid2Pole1()
        Dim CapForPole1, Kpole1Exponent, Kpole1Mantissa, Kpole1Double As Single
        Dim Kpole1 As String
        Dim Kpole1i As Integer
        'Kpole1 capotron code *******
        Dim ROut As Single = 48000000
        Kpole1i = ModifyKpoles(nudKpole1.Value, numberOfPhases)
        ' Floor(i/4) gives the upper two bits and Mod 4 the lower two. For example, code 6 gives e
        ' = 1 and m = 2.
        Kpole1Exponent = Math.Floor(Kpole1i / (2 ^ 2))
        Kpole1Mantissa = Kpole1i Mod (2 ^ 2)
        Kpole1Double = (4 + Kpole1Mantissa) * (2 ^ (Kpole1Exponent - 9))
        ' Worked example: code 0 gives K = 4 * 2^-9 = 0.0078125. Then the square root is about
        ' 1.992, and CapForPole1 = 375000 / (pi * 1.992), about 59918, which is written as 59.9.
        ' This value is not rounded, unlike Pid2Pole2.
        CapForPole1 = Kpole1Double * ROut / (Math.PI * Math.Sqrt(4 - 4 * Kpole1Double - Kpole1Double * Kpole1Double))
        Try
            SetValue(nudPole1, CapForPole1 / 1000)
        Catch ex As Exception
            ' If writing the computed value throws, the control falls back to 1.
            SetValue(nudPole1, 1)
        End Try
    End Sub

    ''' <summary>
    ''' Same mapping as Pid2Pole1 but with bias 8 and 24e6. Example: code 0 gives K = 0.015625 and
    ''' about 60157, which is rounded to 60.
    ''' </summary>
    Private Sub Pid2Pole2()
        Dim CapForPole2, Kpole2Exponent, Kpole2Mantissa, Kpole2Double As Single
        Dim Kpole2 As String
        Dim Kpole2i As Integer
        'Kpole2 capotron code *****
        Dim ROut As Single = 24000000
        Kpole2i = ModifyKpoles(nudKpole2.Value, numberOfPhases)
        Kpole2Exponent = Math.Floor(Kpole2i / (2 ^ 2))
        Kpole2Mantissa = Kpole2i Mod (2 ^ 2)
        Kpole2Double = (4 + Kpole2Mantissa) * (2 ^ (Kpole2Exponent - 8))
        CapForPole2 = Kpole2Double * ROut / (Math.PI * Math.Sqrt(4 - 4 * Kpole2Double - Kpole2Double * Kpole2Double))
        Try
            SetValue(nudPole2, Math.Round(CapForPole2 / 1000))
        Catch ex As Exception
            SetValue(nudPole2, 1)
        End Try
    End Sub

#End Region

#Region "BodePlot"

    ''' <summary>
    ''' Recomputes the plot on request and clears the previous margins first, so the first-crossing
    ''' checks start fresh.
    ''' </summary>
    Private Sub btnBodePlot_Click(sender As Object, e As EventArgs) Handles btnBodePlot.Click

        bodeCrossoverFreq = -1
        bodePhaseMargin = -1
        bodeGainMargin = -1
        CalculateBodePhaseGain()
    End Sub

    ''' <summary>
    ''' Samples the loop at 401 log-spaced frequencies and plots gain in dB and phase against kHz.
    ''' It records the first 0 dB crossing as crossover frequency and phase margin, and the gain at
    ''' the first phase sign change as gain margin. Any exception is swallowed, and the chart and
    ''' text boxes keep whatever was written before it.
    ''' </summary>
    Private Sub CalculateBodePhaseGain()

        Dim stBGResult As stBode
        Dim i As Integer
        Dim j As Integer
        Dim Gain As Single

        Try
            Dim GainPrev As Single = 1.0
            Dim PhasePrev As Single = 1.0
            Dim GainFlag As Boolean = False
            Dim Wco As Single
            Dim lowFreq As Integer = 1000
            Dim hiFreq As Integer = 1000000
            Dim numDataPts As Integer = 400
            ' Each array is declared with upper bound numDataPts, so it holds 401 points, indexed
            ' 0 to 400.
            Dim freqArr(numDataPts) As Single
            Dim fArray(numDataPts) As Single
            Dim wArray(numDataPts) As Single
            ' These are 3 and 3 for a 1 kHz to 1 MHz sweep. Any other limits that are not powers
            ' of ten would be rounded when stored as Integer.
            Dim lowFexp As Integer = Math.Log10(lowFreq)
            Dim fracthz As Integer = Math.Log10(hiFreq / lowFreq)
            Dim Zout(400) As Numerics.Complex

            For i = 0 To numDataPts
                ' Each point is 10^(3 + i * 3/400). For example, i = 200 gives 10^4.5, about 31.6
                ' kHz, and i = 400 gives 1 MHz.
                freqArr(i) = 10 ^ (lowFexp + i * (fracthz / numDataPts))
                fArray(i) = freqArr(i) / 1000
                wArray(i) = 2 * Math.PI * freqArr(i)
            Next
            ' -1 means no crossover yet, so only the first 0 dB crossing is kept.
            bodeCrossoverFreq = -1
            ZoutMax = 0
            ZoutOLMax = 0
            For i = 0 To numDataPts

                If i = 400 Then
                    j = 0
                End If

                stBGResult = CalculateWcoPhaseGain(wArray(i))
                bodePhase(i) = stBGResult.Phase
                bodeGain(i) = stBGResult.Gain

                'if at crossover frequency
                If (bodeGain(i) * GainPrev) < 0 And i > 0 And bodeCrossoverFreq = -1 Then
                    Wco = FindCrossoverFreq(wArray(i - 1), wArray(i))
                    bodeCrossoverFreq = Wco / (2 * Math.PI)
                    ' The phase margin is the absolute phase value at the refined crossover.
                    bodePhaseMargin = Math.Abs(CalculateWcoPhaseGain(Wco).Phase)
                End If
                GainPrev = bodeGain(i)

                ' GainFlag limits the gain-margin search to the first sign change of the phase.
                If (bodePhase(i) * PhasePrev) < 0 And GainFlag = False And i > 0 Then
                    Wco = FindWcoAtPM0(wArray(i - 1), wArray(i))
                    bodeGainMargin = CalculateWcoPhaseGain(Wco).Gain
                    GainFlag = True
                End If
                PhasePrev = bodePhase(i)

            Next

            ' The chart binds all points. bodeGain and bodePhase are filled up to index 400 by the
            ' loop above.
            chtBodePlot.Series(0).Points.DataBindXY(fArray, bodeGain)
            chtBodePlot.Series(1).Points.DataBindXY(fArray, bodePhase)

            ' The crossover is stored in Hz and shown in kHz with one decimal place. For example,
            ' 45230 Hz is shown as 45.2.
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
    ''' Refines a gain sign change inside [wLower, wUpper] by probing 11 evenly spaced points,
    ''' wLower plus k tenths of the span. It returns the first probe whose gain has a different sign
    ''' from the previous probe. If none changes sign it returns wUpper, because the loop ends at w
    ''' = wLower + 10 * delW.
    ''' </summary>
    Private Function FindCrossoverFreq(wLower As Single, wUpper As Single) As Single

        Dim delW As Single
        Dim Gain As Single
        Dim PrevGain As Single
        Dim i As Integer
        Dim w As Single

        PrevGain = 1.0
        ' Example: 1000 to 1100 rad/s gives delW = 10 and probes at 1000, 1010, ... 1100. The
        ' start at wLower - delW makes the first probe land exactly on wLower.
        delW = (wUpper - wLower) * 0.1
        w = wLower - delW

        For i = 0 To 10
            w = w + delW
            Gain = CalculateWcoPhaseGain(w).Gain
            ' PrevGain starts at 1.0, so a negative gain at wLower ends the search right away and
            ' returns wLower.
            If (Gain * PrevGain) < 0 Then
                Exit For
            End If
            PrevGain = Gain
        Next
        Return w

    End Function

    ''' <summary>
    ''' Same 11-probe refinement as FindCrossoverFreq, but it tests the sign of the phase from
    ''' CalculateWcoPhaseGain rather than the gain.
    ''' </summary>
    Private Function FindWcoAtPM0(wLower As Single, wUpper As Single) As Single

        Dim delW As Single
        Dim Gain As Single
        Dim PrevGain As Single
        Dim i As Integer
        Dim w As Single

        PrevGain = 1.0
        delW = (wUpper - wLower) * 0.1
        w = wLower - delW

        For i = 0 To 10
            w = w + delW
            Gain = CalculateWcoPhaseGain(w).Phase
            If (Gain * PrevGain) < 0 Then
                Exit For
            End If
            PrevGain = Gain
        Next
        Return w

    End Function

    ''' <summary>
    ''' Evaluates the loop model at angular frequency w. The model has these parts: the PID
    ''' impedance, filter and delay terms, the phase power stage with n paralleled phases, four
    ''' output capacitor banks linked by a PCB impedance, and an optional load-line feedback term.
    ''' It returns the phase in degrees and the gain in dB.
    ''' </summary>
    Private Function CalculateWcoPhaseGain(w As Single) As stBode
        Dim stBGResult As stBode
        Try

            Dim ph As Single
            Dim gain As Single

            'MOSFET PARAMETERS
            Dim RdsH, RdsL As Single
            ' The selected combo-box index picks the entry from each MOSFET table, so a selection
            ' of -1 throws and is caught below.
            RdsH = hsMosfet(cboHsMosfet.SelectedIndex).Rds * 0.001       'on-resistance of high side MOSFET
            RdsL = lsMosfet(cboLsMosfet.SelectedIndex).Rds * 0.001       'on-resistance of low side MOSFET

            'INDUCTOR, INPUT and LOAD PARAMETERS *********************
            Dim Lm As Single = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(_loopNumber).nudInductor * 0.000000001
            Dim Rdcr As Single = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(_loopNumber).nudDCR * 0.001

            Dim n As Single
            n = numberOfPhases

            'CAPS AND ESRs ************************************

            Dim Cc1 As Single
            Dim Cc2 As Single
            Dim Cc3 As Single
            Dim Cc4 As Single

            Dim Resr1 As Single
            Dim Resr2 As Single
            Dim Resr3 As Single
            Dim Resr4 As Single

            Dim Lesr1 As Single
            Dim Lesr2 As Single
            Dim Lesr3 As Single
            Dim Lesr4 As Single


            ' Each bank is treated as quantity identical parts in parallel: capacitance is
            ' multiplied by the count, and ESL and ESR are divided by it. Example: 4 parts of 100
            ' with ESR 8 give a capacitance of 400e-6 and an ESR of 0.002.
            Dim numberOfCapsBank1 As Single = nudBank1Quantity.Value
            ' An empty bank gets a tiny placeholder capacitance and zero parasitics. Its impedance
            ' is then replaced by a 1e8 ohm resistor below, so it barely loads the parallel pairs.
            If numberOfCapsBank1 = 0 Then
                Cc1 = 0.0000000001 '.1nF
                Lesr1 = 0
                Resr1 = 0
            Else
                Cc1 = nudBank1Cap.Value * 0.000001 * numberOfCapsBank1
                Lesr1 = nudBank1ESL.Value * 0.000000000001 / numberOfCapsBank1
                Resr1 = nudBank1ESR.Value * 0.001 / numberOfCapsBank1
            End If

            Dim numberOfCapsBank2 As Single = nudBank2Quantity.Value
            If numberOfCapsBank2 = 0 Then
                Cc2 = 0.0000000001 '.1nF
                Lesr2 = 0
                Resr2 = 0
            Else
                Cc2 = nudBank2Cap.Value * 0.000001 * numberOfCapsBank2
                Lesr2 = nudBank2ESL.Value * 0.000000000001 / numberOfCapsBank2
                Resr2 = nudBank2ESR.Value * 0.001 / numberOfCapsBank2
            End If

            Dim numberOfCapsBank3 As Single = nudBank3Quantity.Value
            If numberOfCapsBank3 = 0 Then
                Cc3 = 0.0000000001 '.1nF
                Lesr3 = 0
                Resr3 = 0
            Else
                Cc3 = nudBank3Cap.Value * 0.000001 * numberOfCapsBank3
                Lesr3 = nudBank3ESL.Value * 0.000000000001 / numberOfCapsBank3
                Resr3 = nudBank3ESR.Value * 0.001 / numberOfCapsBank3
            End If

            Dim numberOfCapsBank4 As Single = nudBank4Quantity.Value
            If numberOfCapsBank4 = 0 Then
                Cc4 = 0.0000000001 '.1nF
                Lesr4 = 0
                Resr4 = 0
            Else
                Cc4 = nudBank4Cap.Value * 0.000001 * numberOfCapsBank4
                Lesr4 = nudBank4ESL.Value * 0.000000000001 / numberOfCapsBank4
                Resr4 = nudBank4ESR.Value * 0.001 / numberOfCapsBank4
            End If

            Dim Rpcb As Single = nudRpcb.Value * 0.001
            Dim Lpcb As Single = nudLpcb.Value * 0.000000000001

            'VIN & VOUT
            Dim Vin As Single = nudVin.Value
            Dim Vout As Single = nudVout.Value
            ' Vin = 0 makes the duty cycle infinite, and the error propagates to the results.
            Dim DutyCycle As Single = Vout / Vin

            ' Averages the high- and low-side resistances by duty cycle and divides by the phase
            ' count. Example: D = 0.1, RdsH = 0.004 and RdsL = 0.002 give 0.0022 for one phase, or
            ' 0.00055 for four.
            Dim Rh As Single = (DutyCycle * RdsH + (1 - DutyCycle) * RdsL) / n

            Dim Rn As Single = Lm / n
            Dim Rac As Single = Rdcr / n
            Dim R As Single = Lm
            Dim L As Single = Rdcr
            Dim PoleEspLC1 As Double = 24000000
            Dim wPoleEspLC1 As Double = PoleEspLC1
            Dim Pole2EspLC1 As Double = 96000000
            Dim wPole2EspLC1 As Double = 2 * Math.PI * Pole2EspLC1
            Dim Zbw As Double = 10000000
            Dim wZbw As Double = 2 * Math.PI * Zbw
            Dim wLoadlineBW As Double = 2 * Math.PI * loadlineBW * 1000
            Dim FeedForLineDc As Double = 1000000
            Dim wFeedForLineDc As Double = 2 * Math.PI * FeedForLineDc
            Dim Roffset As Double

            If loadlineEn Then
                Roffset = loadline * 0.001
            Else
                Roffset = 0
            End If
            Dim WZero1 As Double = 10 ^ (-7)
            ' Since WZero1 cancels, CapCap works out to Rac / Rn.
            Dim Capotron As Double = Rn / (Rac * WZero1)
            Dim WPole11 As Double = 1 / (R / L)
            Dim CapCap As Double = 1 / (Capotron * WZero1)
            Dim TDelay As Double = 2
            Dim NumBitsKpKi As Double = 256
            ' Tsample = 10/96e6 (about 1.04e-7) and Tadcppm = 1/48e6 (about 2.08e-8). Together
            ' with 3e-8 they give a TFilter of about 1.55e-7 s.
            Dim Tsample As Double = 10 / Pole2EspLC1
            Dim Tdacppm As Double = 3 * 10 ^ (-8)
            Dim Tadcppm = 1 / (2 * wPoleEspLC1)
            Dim TFilter As Double = Tsample + Tdacppm + Tadcppm

            Dim lpf1Freq As Double = 1E+07
            Dim wlpf1 As Double = 2 * Math.PI * lpf1Freq
            Dim wlpf2 As Double = 2 * Math.PI * lpf1
            Dim wlpf3 As Double = 2 * Math.PI * lpf2

            Dim ZRpcb As System.Numerics.Complex
            Dim Z1 As System.Numerics.Complex
            Dim Z2 As System.Numerics.Complex
            Dim Z3 As System.Numerics.Complex
            Dim Z4 As System.Numerics.Complex
            Dim Z5 As Numerics.Complex = Nothing
            Dim Z6 As System.Numerics.Complex
            Dim Z7 As System.Numerics.Complex
            Dim Z8 As System.Numerics.Complex
            Dim Z9 As System.Numerics.Complex
            Dim Z10 As System.Numerics.Complex
            Dim Z11 As Numerics.Complex = Nothing
            Dim Z12 As Numerics.Complex = Nothing
            Dim Z13 As Numerics.Complex = Nothing
            Dim Z14 As Numerics.Complex = Nothing
            Dim Z15 As System.Numerics.Complex = Nothing
            Dim Z16 As Numerics.Complex = Nothing
            Dim Z17 As Numerics.Complex = Nothing
            Dim s As System.Numerics.Complex
            Dim Hfeedfor As Numerics.Complex
            Dim Hsense As Numerics.Complex
            Dim T As Numerics.Complex = Nothing
            Dim T2 As Numerics.Complex = Nothing
            Dim Gm2 As Numerics.Complex = Nothing
            Dim divider As Numerics.Complex = Nothing
            Dim divider2 As Numerics.Complex

            ' s = jw, the Laplace variable on the imaginary axis.
            s = New Numerics.Complex(0, w)
            Dim PIDZ0 As Numerics.Complex = New Numerics.Complex(1 / PoleEspLC1, 0)
            Kp = Kp
            Dim ki2 As Numerics.Complex = PIDZ0 / ki '1/PIDZ0 really isn't important
            Dim kd2 As Numerics.Complex = PIDZ0 * Kd '1/PIDZ0 really isn't important

            ' Together these give Kp + ki / (s * PIDZ0) + s * PIDZ0 * Kd, where PIDZ0 = 1/24e6
            ' scales the integral and derivative terms.
            Dim Zpid1 As Numerics.Complex = 1 / (s * ki2)
            Dim Zpid2 As Numerics.Complex = s * kd2
            Dim Zpid As Numerics.Complex = Kp + Zpid1 + Zpid2

            Dim Hpd As Numerics.Complex = 1 / (1 + (s / wlpf2))
            Dim Hint As Numerics.Complex = 1 / (1 + (s / wlpf3))

            ' Series resistance plus the per-phase inductance divided by n, as an impedance at w.
            Z1 = New Numerics.Complex(Rh + Rac, w * Rn)
            If numberOfCapsBank1 <> 0 Then
                Z2 = Resr1 + s * Lesr1 + 1 / (s * Cc1)
            Else
                Z2 = New Numerics.Complex(1 / 0.00000001, 0)
            End If
            If numberOfCapsBank2 <> 0 Then
                Z3 = Resr2 + s * Lesr2 + 1 / (s * Cc2)
            Else
                Z3 = New Numerics.Complex(1 / 0.00000001, 0)
            End If
            If numberOfCapsBank3 <> 0 Then
                Z4 = Resr3 + s * Lesr3 + 1 / (s * Cc3)
            Else
                Z4 = New Numerics.Complex(1 / 0.00000001, 0)
            End If
            If numberOfCapsBank4 <> 0 Then
                Z5 = Resr4 + s * Lesr4 + 1 / (s * Cc4)
            Else
                Z5 = New Numerics.Complex(1 / 0.00000001, 0)
            End If

            ' Z6 is banks 1 and 2 in parallel, and Z7 is banks 3 and 4 in parallel. ZRpcb sits
            ' between the two pairs.
            Z6 = (Z2 * Z3) / (Z2 + Z3)
            Z7 = (Z4 * Z5) / (Z4 + Z5)
            ZRpcb = New Numerics.Complex(Rpcb, w * Lpcb)
            ' Z8 and Z9 are the closed-form transfer terms of the Z1, Z6, ZRpcb and Z7 network.
            ' They feed the numerator and the load-line denominator of Z15.
            Z8 = Z6 * Z7 / ((ZRpcb + Z7) * (Z1 + Z6) + Z1 * Z6)
            Z9 = (Z6 + ZRpcb + Z7) / (Z1 * (Z6 + ZRpcb + Z7) + Z6 * (ZRpcb + Z7))
            ' The load-line term is zero when loadlineEn is off, and then the denominator of Z15
            ' becomes 1.
            Z10 = Roffset * ((1 + s / WPole11) / (1 + s / CapCap)) * (wLoadlineBW / (wLoadlineBW + s))
            Z11 = Z7 * (ZRpcb * (Z1 + Z6) + Z1 * Z6) / ((Z7 + ZRpcb) * (Z1 + Z6) + Z1 * Z6)
            divider = (1 - Z11 / Z7) * Z6 / (Z6 + Z1)

            ' This is a pure delay e^(-jw * TFilter). Example: at 100 kHz, w * TFilter is about
            ' 0.097 rad, a lag of about 5.6 degrees.
            Z12 = New Numerics.Complex(Math.Cos(w * TFilter), -Math.Sin(w * TFilter))
            Hfeedfor = New Numerics.Complex(1 / Vout, 0)
            Hsense = wZbw / (wZbw + s)
            Z13 = wlpf1 / (wlpf1 + s)
            Gm2 = New Numerics.Complex(Fsw * 1000 / Pole2EspLC1, 0)
            ' The loop gain is the constant 2 * 256 = 512 times the delay, three low-pass filters,
            ' the sense filter and the PID impedance.
            T2 = TDelay * NumBitsKpKi * Z12 * Z13 * Hsense * Hpd * Hint * Zpid

            ' The forward path T2 * Gm2 * Vin * Z8 is divided by one plus the load-line feedback
            ' through Z9 and Z10.
            Z15 = T2 * Gm2 * Vin * Z8 / (1 + T2 * Gm2 * Vin * Z9 * Z10)

            ph = 180 / Math.PI * Math.Atan2(Z15.Imaginary, Z15.Real)

            ' Atan2 returns a value in (-180, 180], so this shifts the phase by 180 degrees. A
            ' value in (-180, 0] maps to (0, 180] and a positive one to (-180, 0]. Example: -135
            ' gives 45, and 30 gives -150.
            If ph <= 0 And ph >= -360 Then
                ph += 180
            Else
                ph -= 180
            End If

            ' If |Z15| is 0, Log10 returns negative infinity, and that value is stored as the
            ' gain.
            gain = 20 * Math.Log10(Numerics.Complex.Abs(Z15))

            stBGResult.Phase = ph
            stBGResult.Gain = gain
        Catch ex As Exception
        End Try

        ' If an exception occurs, the result holds whatever was assigned before the failure.
        Return stBGResult

    End Function

#End Region


End Class
