' Converts between the PID register codes (Kp, Ki, Kd and two pole codes) and a gain/zero/pole
' view of the same compensator, pushes edited pole codes to the device, and sweeps a Bode plot to
' report crossover frequency, phase margin and gain margin. Each code is a 4- or 6-bit value split
' into an exponent n and a mantissa m weighted (4+m)*2^(n-k), and a per-phase-count offset is
' added or removed between the raw code and the value held in the control. The pole change
' handlers store the register, refresh the pole-zero controls through CalculateGainZeroPole, write
' over I2C if tuning is on, then reset the three Bode results to -1 and rerun
' CalculateBodePhaseGain. btnPoleZero2Pid_Click goes the other way, searching each code table for
' the entry nearest the pole-zero targets.
Option Explicit On 'MSDN: With Option Explicit enabled, the compiler generates errors for the following programming practices:
'      Implicit procedure declarations
'      Implicit variable declarations
Option Strict On  'MSDN: With Option Strict enabled, the compiler generates errors for the following programming practices:
'      Assigning a type with a wider range to a type with a smaller range.
'      Assigning a type with floating point values to a type that only allows integral values.
'      Assigning a type with floating point values to an Object variable, or an Object variable to a type with floating point values.

Imports BelbeTia.EvsanorRegisterList.Evsanor
Imports BelbeTia.UsbModuleDeclares
Imports BelbeTia.UsbCommandModule
Imports BelbeTia.EvsanorConstant
Imports System.Math
Imports BelbeTia.UtilityModule

Partial Public Class EvsanorPIDUC
    Inherits System.Windows.Forms.UserControl

    'Kpole Variables

    'DCDC Bode variables

    Private Sub nudKpole1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudKpole1.ValueChanged
        ' Changes raised while the form is still loading are ignored, so nothing is written to the
        ' device before formLoaded is set.
        If formLoaded = False Then Exit Sub
        ' CalculateKpole1 fills lpf1 in Hz and the label shows it in kHz, e.g. a stored value of 4
        ' with one phase gives about 120.3 KHz.
        CalculateKpole1()
        lblKpole1.Text = Format((lpf1 / 1000), "###0.0") & " KHz"
        ' A _loopNumber of 0 selects the L0 register set and any other value selects L1. The
        ' register value is stored before the I2C write below, which is passed only the address.
        If _loopNumber = 0 Then
            UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L0_KPOLE1, Convert.ToInt32(nudKpole1.Value))
        Else
            UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L1_KPOLE1, Convert.ToInt32(nudKpole1.Value))
        End If

        ' Refreshes the gain, zero and pole controls from all five code controls so they match the
        ' new pole code.
        CalculateGainZeroPole()
        If chkTuningOn.Checked Then
            ' The device write happens only while tuning is switched on and the selected device's
            ' i2cOK is 2; otherwise only the stored register value changes.
            If Device(GlobalVariables.SelectedDeviceIndex).i2cOK = 2 Then
                If _loopNumber = 0 Then
                    UsbCommandModule.i2cWriteRegister(L0_KPOLE1.Address)
                Else

                    UsbCommandModule.i2cWriteRegister(L1_KPOLE1.Address)

                End If
            End If
        End If

        ' CalculateBodePhaseGain resets only the crossover frequency itself and sets each margin
        ' only when it finds the matching sign change, so all three are reset to -1 here to keep
        ' stale margins from showing.
        bodeCrossoverFreq = -1
        bodePhaseMargin = -1
        bodeGainMargin = -1
        CalculateBodePhaseGain()
        picBodePlot.Invalidate()
        ' A -1 still in place means the sweep found no sign change, and the box shows dashes or
        ' N/A instead of a number. Crossover is shown in kHz and both margins as magnitudes.
        If bodeCrossoverFreq = -1 Then
            txtCrossOverFreq.Text = "---"
        Else
            txtCrossOverFreq.Text = Format(Abs(bodeCrossoverFreq / 1000), "##0.0")
        End If
        If bodePhaseMargin = -1 Then
            txtPhaseMargin.Text = "N/A"
        Else
            txtPhaseMargin.Text = Format(Abs(bodePhaseMargin), "##0.0")
        End If
        If bodeGainMargin = -1 Then
            txtGainMargin.Text = "N/A"
        Else
            txtGainMargin.Text = Format(Abs(bodeGainMargin), "##0.0")
        End If
    End Sub

    ''' <summary>
    ''' Converts the stored Kpole1 value into its low-pass corner frequency lpf1 in Hz. The
    ''' ModifyKpoles offset is added first, then the code splits into n = code \ 4 and m = code Mod
    ''' 4, z = (4+m)*2^(n-9), and lpf1 = z*48 MHz/(pi*sqrt(4-4z-z^2)). Example: code 4 gives n=1,
    ''' m=0, z=0.015625 and lpf1 about 120,313 Hz. The root argument turns negative, giving NaN,
    ''' once z passes about 0.83, which happens for codes of 27 and up.
    ''' </summary>
    Private Sub CalculateKpole1()
        Dim kpValue As Integer
        Dim kpBin As String
        Dim x, y, z As Single
        kpValue = ModifyKpoles(Convert.ToInt32(nudKpole1.Value), numberOfPhases)
        kpBin = Int2Bin(kpValue, 4)  '4 bit number required
        x = CSng(Math.Floor(kpValue / 4))
        y = CInt(kpValue Mod 4)
        z = CSng((4 + y) * 2 ^ (x - 9))
        lpf1 = CSng(z * 48000000 / (PI * (4 - 4 * z - z ^ 2) ^ 0.5))
    End Sub

    ''' <summary>
    ''' Same flow as the Kpole1 handler, using lpf2, the L0/L1 KPOLE2 registers and the 24 MHz
    ''' formula in CalculateKpole2.
    ''' </summary>
    Private Sub nudKpole2_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudKpole2.ValueChanged
        If formLoaded = False Then Exit Sub
        CalculateKpole2()
        lblKpole2.Text = Format((lpf2 / 1000), "###0.0") & " KHz"
        If _loopNumber = 0 Then
            UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L0_KPOLE2, Convert.ToInt32(nudKpole2.Value))
        Else
            UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L1_KPOLE2, Convert.ToInt32(nudKpole2.Value))
        End If
        CalculateGainZeroPole()
        If chkTuningOn.Checked Then
            If Device(GlobalVariables.SelectedDeviceIndex).i2cOK = 2 Then
                ' Unlike the Kpole1 handler, this one recolours the tuning check box orange before
                ' issuing the I2C write.
                chkTuningOn.ForeColor = Color.Orange
                If _loopNumber = 0 Then
                    UsbCommandModule.i2cWriteRegister(L0_KPOLE2.Address)
                Else
                    UsbCommandModule.i2cWriteRegister(L1_KPOLE2.Address)

                End If
            End If
        End If
        bodeCrossoverFreq = -1
        bodePhaseMargin = -1
        bodeGainMargin = -1
        CalculateBodePhaseGain()
        picBodePlot.Invalidate()
        If bodeCrossoverFreq = -1 Then
            txtCrossOverFreq.Text = "---"
        Else
            txtCrossOverFreq.Text = Format(Abs(bodeCrossoverFreq / 1000), "##0.0")
        End If
        If bodePhaseMargin = -1 Then
            txtPhaseMargin.Text = "N/A"
        Else
            txtPhaseMargin.Text = Format(Abs(bodePhaseMargin), "##0.0")
        End If
        If bodeGainMargin = -1 Then
            txtGainMargin.Text = "N/A"
        Else
            txtGainMargin.Text = Format(Abs(bodeGainMargin), "##0.0")
        End If
    End Sub

    ''' <summary>
    ''' Same decoding as CalculateKpole1 but with exponent n-8 and a 24 MHz clock, so each code
    ''' gives twice the z of Kpole1 at half the clock. Example: code 4 gives z=0.03125 and lpf2
    ''' about 121,290 Hz.
    ''' </summary>
    Private Sub CalculateKpole2()
        Dim kpValue As Integer
        Dim kpBin As String
        Dim x, y, z As Single
        kpValue = ModifyKpoles(Convert.ToInt32(nudKpole2.Value), numberOfPhases)
        kpBin = Int2Bin(kpValue, 4)  '4 bit number required
        x = CSng(Math.Floor(kpValue / 4))
        y = CInt(kpValue Mod 4)
        z = CSng((4 + y) * 2 ^ (x - 8))
        lpf2 = CSng(z * 24000000 / (PI * (4 - 4 * z - z ^ 2) ^ 0.5))
    End Sub

    ''' <summary>
    ''' Removes the per-phase-count offset from a Kp control value and clamps at 0; phase counts
    ''' outside 1 to 8 leave the value unchanged. Example: 4 phases and a control value of 3 give
    ''' -1, clamped to 0.
    ''' </summary>
    Private Function ModifyKp(ByVal nudKpValue As Integer, ByVal numberOfPhases As Integer) As Integer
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
    ''' Kd counterpart of ModifyKp with larger offsets, 4 to 12 for 2 to 8 phases, also clamped at
    ''' 0.
    ''' </summary>
    Private Function ModifyKd(ByVal nudKdValue As Integer, ByVal numberOfPhases As Integer) As Integer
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
    ''' Adds the per-phase pole offset (the same table as Kp) with no upper clamp, so the result can
    ''' exceed the 4-bit range; ScaleUpKpole is the capped form used by Pid2Pole1 and Pid2Pole2.
    ''' </summary>
    Private Function ModifyKpoles(ByVal nudKpolesValue As Integer, ByVal numberOfPhases As Integer) As Integer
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

    ''' <summary>
    ''' Turns the pole-zero targets into register codes, writes them to the five code controls, then
    ''' refreshes the Bode results.
    ''' </summary>
    Private Sub btnPoleZero2Pid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPoleZero2Pid.Click
        Try
            ' Kp is set first because PoleZero2Ki and PoleZero2Kd read nudKp. Kp and Kd get the
            ' per-phase offset added, Ki gets none, and the pole codes have it subtracted.
            ' The pole codes are taken first: each change handler rewrites the pole controls.
            Dim kpole1Code As Integer = ScaleDownKpole(PoleZero2Kpole1, numberOfPhases)
            Dim kpole2Code As Integer = ScaleDownKpole(PoleZero2Kpole2, numberOfPhases)
            SetValue(nudKp, ScaleUpKp(PoleZero2Kp))
            SetValue(nudKi, PoleZero2Ki)
            SetValue(nudKd, ScaleUpKd(PoleZero2Kd))
            SetValue(nudKpole1, kpole1Code)
            SetValue(nudKpole2, kpole2Code)
            ' Same reset-and-display sequence as the pole handlers.
            bodeCrossoverFreq = -1
            bodePhaseMargin = -1
            bodeGainMargin = -1
            CalculateBodePhaseGain()
            picBodePlot.Invalidate()
            If bodeCrossoverFreq = -1 Then
                txtCrossOverFreq.Text = "---"
            Else
                txtCrossOverFreq.Text = Format(Abs(bodeCrossoverFreq / 1000), "##0.0")
            End If
            If bodePhaseMargin = -1 Then
                txtPhaseMargin.Text = "N/A"
            Else
                txtPhaseMargin.Text = Format(Abs(bodePhaseMargin), "##0.0")
            End If
            If bodeGainMargin = -1 Then
                txtGainMargin.Text = "N/A"
            Else
                txtGainMargin.Text = Format(Abs(bodeGainMargin), "##0.0")
            End If
        Catch ex As Exception
            ' Any exception ends the conversion silently, leaving whichever controls were already
            ' set holding their new values.
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Each step reads the code controls and writes one group of pole-zero controls: gain, both
    ''' zeros, then each pole.
    ''' </summary>
    Private Sub CalculateGainZeroPole()
        Pid2Gain()
        Pid2Zero()
        Pid2Pole1()
        Pid2Pole2()
    End Sub

    ''' <summary>
    ''' Finds the 6-bit Kp code whose linear gain best matches the requested dB value. The target is
    ''' 10^(dB/20); each code from 0 to 63 is split into a 4-character n and 2-character m and the
    ''' smallest absolute difference wins. The table spans 4*2^-9 (about -42 dB) to 7*2^6 = 448
    ''' (about 53 dB), so targets outside snap to an end. Example: 0 dB targets 1.0, matched exactly
    ''' by n=7, m=0. The raw code is returned and the caller adds the phase offset.
    ''' </summary>
    Private Function PoleZero2Kp() As Int32
        'Must find nearest 8 bit number using Kp Table (shown below)
        'Gain for each 8 bit it reached by Vg=20log10((4+m)x2^(n-9)); 9 is for Kp table divider
        Dim VgRefUser As Single
        Dim kp As String
        Dim n, m As Single
        Dim Gain As Single
        Dim Diff As Single
        Dim first As Single
        Dim lowestDiffPoint As Single

        lowestDiffPoint = 0
        VgRefUser = CSng((10 ^ (nudPoleZeroGain.Value / 20)))

        For i As Integer = 0 To 63
            kp = Int2Bin(i, 6)
            n = Bin2Int(kp.Substring(0, 4), False)
            m = Bin2Int(kp.Substring(4, 2), False)
            Gain = CSng((4 + m) * 2 ^ (n - 9))
            Diff = Abs(Gain - VgRefUser)
            If i = 0 Then  'For first point setup default first point
                first = Diff
            End If
            ' Strict less-than keeps the first of equally close codes, and lowestDiffPoint starts
            ' at 0 so code 0 stands if nothing beats it.
            If Diff < first Then
                first = Diff
                lowestDiffPoint = i
            End If
        Next
        Return CInt(lowestDiffPoint)        'This is the closest value found
    End Function

    ''' <summary>
    ''' Picks the 6-bit Ki code for the current Kp and the two zeros. With Wz1 and Wz2 taken as the
    ''' zero entries times 1000, the target works out to KiCap =
    ''' Delayer*2*pi*VgSer*Wz1*Wz2/(Wz1+Wz2), matched against (4+m)*2^(n-21). Example: zeros of 10
    ''' and 10 with VgSer 1 give KiCap about 1.309e-3, nearest n=9, m=1 at 1.221e-3. No phase offset
    ''' applies to Ki.
    ''' </summary>
    Private Function PoleZero2Ki() As Int32
        'Freq=n*1M Hz , where n=4+m(from bit 5&6)....n is shifted left 21
        Dim kp As String
        Dim n, m As Single
        Dim i As Integer
        Dim newTempFreq As Single
        Dim first, lowestDiffPoint As Single
        Dim Wz1, Wz2, Ctot, WpTot As Single
        Dim VgSer, Fint1, KiCap As Single
        Dim Delayer As Single
        Dim VgserBin As String

        lowestDiffPoint = 0

        ' Delayer is one period of a 24 MHz clock, 1/24,000,000 s.
        Delayer = 4.1666667E-08F
        Wz1 = CSng(nudZero1.Value * 1000)
        Wz2 = CSng(nudZero2.Value * 1000)
        ' A zero entry of 0 makes CTot infinite in Single arithmetic; KiCap then collapses to 0 or
        ' NaN and code 0 is returned.
        CTot = 1 / (Wz1 * Wz2)
        WpTot = -CTot * (Wz1 + Wz2)

        ' Kp is decoded the same way as in Pid2Gain, after removing the phase offset, to get its
        ' linear gain VgSer.
        kp = Int2Bin(ScaleDownKp(Convert.ToInt32(nudKp.Value), numberOfPhases), 6)
        n = Bin2Int(kp.Substring(0, 4), False)
        m = Bin2Int(kp.Substring(4, 2), False)
        VgSer = CSng((4 + m) * 2 ^ (n - 9))

        Fint1 = CSng(-WpTot / (VgSer * 2 * PI))
        KiCap = Delayer / Fint1


        ' Scans all 64 Ki codes for the one nearest KiCap; ties keep the lower code.
        For i = 0 To 63
            VgserBin = Int2Bin(i, 6)
            n = Bin2Int(VgserBin.Substring(0, 4), False)
            m = Bin2Int(VgserBin.Substring(4, 2), False)
            newTempFreq = CSng((4 + m) * 2 ^ (n - 21))     'C shifted Left n 20
            newTempFreq = Abs(newTempFreq - KiCap)

            If i = 0 Then  'For first point setup default first point
                first = newTempFreq
            End If

            If newTempFreq < first Then
                first = newTempFreq
                lowestDiffPoint = i
            End If
        Next

        Return CInt(lowestDiffPoint)

    End Function

    ''' <summary>
    ''' Picks the 6-bit Kd code from the same inputs: KdNewGain works out to VgSer/(2*pi*(Wz1+Wz2)),
    ''' and dividing by Delayer gives the target FaKd, matched against (4+m)*2^(n-10). The table
    ''' tops out at 7*2^5 = 224. Example: zeros of 10 and 10 with VgSer 1 give FaKd about 191,
    ''' nearest n=15, m=2 at 192. The caller adds the Kd phase offset.
    ''' </summary>
    Private Function PoleZero2Kd() As Int32
        'Freq=n*1M Hz , where n=4+m(from bit 5&6)

        Dim kp As String
        Dim n, m As Single
        Dim i As Integer
        Dim newTempFreq As Single
        Dim first, lowestDiffPoint As Single
        Dim Wz1, Wz2, CTot, WpTot As Single
        Dim VgSer, KdNewGain, FaKd As Single
        Dim Delayer As Single
        Dim VgserBin As String

        lowestDiffPoint = 0

        Delayer = 4.1666667E-08F    '24M
        Wz1 = CSng(nudZero1.Value * 1000)
        Wz2 = CSng(nudZero2.Value * 1000)
        CTot = 1 / (Wz1 * Wz2)
        WpTot = -CTot * (Wz1 + Wz2)

        kp = Int2Bin(ScaleDownKp(Convert.ToInt32(nudKp.Value), numberOfPhases), 6)
        n = Bin2Int(kp.Substring(0, 4), False)
        m = Bin2Int(kp.Substring(4, 2), False)
        VgSer = CSng((4 + m) * 2 ^ (n - 9))

        KdNewGain = CSng(-(CTot * VgSer) / (2 * PI * WpTot))
        FaKd = (KdNewGain) / Delayer

        'This will find the nearest point from the Kd array
        For i = 0 To 63            'C 0-64 blocks

            'This will find the nearest point from the Kd array
            VgserBin = Int2Bin(i, 6)
            n = Bin2Int(VgserBin.Substring(0, 4), False)     'increase and colon shift not working in basic
            m = Bin2Int(VgserBin.Substring(4, 2), False)
            newTempFreq = CSng((4 + m) * 2 ^ (n - 10))     'C shifted Left by n
            newTempFreq = Abs(newTempFreq - FaKd)

            If i = 0 Then  'For first point setup default first point
                first = newTempFreq
            End If

            If newTempFreq < first Then
                first = newTempFreq
                lowestDiffPoint = i
            End If
        Next

        Return CInt(lowestDiffPoint)

    End Function

    ''' <summary>
    ''' Picks the 4-bit Kpole1 code for the requested pole frequency by inverting CalculateKpole1's
    ''' formula. Squaring f = z*fc/(pi*sqrt(4-4z-z^2)) with fc = 48 MHz gives (fc^2+pi^2*f^2)*z^2 +
    ''' 4*pi^2*f^2*z - 4*pi^2*f^2 = 0; A, B and C are those coefficients (2.304E+15 is fc^2, 39.478
    ''' is 4*pi^2) and L is the positive root, a dimensionless z. Example: 120 kHz gives L about
    ''' 0.01559, nearest n=1, m=0 at 0.015625.
    ''' </summary>
    Private Function PoleZero2Kpole1() As Int32
        Dim kpolefreq As Single
        Dim L, A, B, C, FZ As Single
        Dim n, m As Single
        Dim first, lowestDiffPoint As Single
        Dim VgSerBin As String

        lowestDiffPoint = 0
        kpolefreq = CSng(nudPole1.Value * 1000)
        A = CSng(2.304E+15 + (PI ^ 2) * kpolefreq * kpolefreq)     '9.86960440109 = PI^2
        B = CSng(39.47841760435743 * kpolefreq * kpolefreq)
        C = -(B)
        L = CSng((-B + Math.Sqrt(B * B - 4 * A * C)) / (2 * A))    'Much simpler returns the temp LPF Frequency value; eg L = 50000


        ' Only 16 codes here: n and m each take two characters, so candidates run from 4*2^-9 to
        ' 7*2^-6 and poles beyond that range snap to an end. The raw code is returned and the
        ' caller subtracts the phase offset.
        For i As Integer = 0 To 15     'C 0-16 blocks Stays 15 
            VgSerBin = Int2Bin(i, 4)
            n = Bin2Int(VgSerBin.Substring(0, 2), False)
            m = Bin2Int(VgSerBin.Substring(2, 2), False)
            FZ = CSng((4 + m) * 2 ^ (n - 9))         'corrected C shifted left 10
            FZ = Abs(FZ - L)                 ' Finding closest Kpole value to L

            If i = 0 Then  'For first point setup default first point
                first = FZ                 ' now used to find the closest value
            End If

            If FZ < first Then
                first = FZ  'Now find the closes value to L
                lowestDiffPoint = i
            End If
        Next
        Return CInt(lowestDiffPoint)    'End result should give Index Space 0-15
    End Function

    ''' <summary>
    ''' Kpole2 counterpart: fc = 24 MHz (5.76E+14 is its square) and weights (4+m)*2^(n-8), matching
    ''' CalculateKpole2.
    ''' </summary>
    Private Function PoleZero2Kpole2() As Int32
        Dim kpolefreq As Single
        Dim L, A, B, C, FZ As Single
        Dim n, m As Single
        Dim first, lowestDiffPoint As Single
        Dim VgSerBin As String

        lowestDiffPoint = 0
        kpolefreq = CSng(nudPole2.Value * 1000)
        A = CSng(5.76E+14 + (PI ^ 2) * kpolefreq * kpolefreq)
        B = CSng(39.47841760435743 * kpolefreq * kpolefreq)
        C = -(B)
        L = CSng((-B + Math.Sqrt(B * B - 4 * A * C)) / (2 * A))    'Much simpler returns the temp LPF Frequency value; eg L = 50000


        For i As Integer = 0 To 15     'C 0-16 blocks Stays 15 
            VgSerBin = Int2Bin(i, 4)
            n = Bin2Int(VgSerBin.Substring(0, 2), False)
            m = Bin2Int(VgSerBin.Substring(2, 2), False)
            FZ = CSng((4 + m) * 2 ^ (n - 8))         'corrected C shifted left 9
            FZ = Abs(FZ - L)                 ' Finding closest Kpole value to L

            If i = 0 Then  'For first point setup default first point
                first = FZ                 ' now used to find the closest value
            End If

            If FZ < first Then
                first = FZ  'Now find the closes value to L
                lowestDiffPoint = i
            End If
        Next
        Return CInt(lowestDiffPoint)    'End result should give Index Space 0-15
    End Function

    ''' <summary>
    ''' Adds the per-phase Kp offset using the numberOfPhases field, the inverse of ScaleDownKp;
    ''' counts outside 1 to 8 add nothing. Example: raw code 28 with 4 phases becomes 32.
    ''' </summary>
    Private Function ScaleUpKp(ByVal value As Integer) As Integer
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
    ''' Adds the per-phase Kd offset, the inverse of ScaleDownKd.
    ''' </summary>
    Private Function ScaleUpKd(ByVal value As Integer) As Integer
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
    ''' Adds the per-phase pole offset and caps the result at 15, the top of the 4-bit pole code.
    ''' Example: raw 12 with 6 phases gives 17, returned as 15.
    ''' </summary>
    Private Function ScaleUpKpole(ByVal value As Integer) As Integer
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
        If value > 15 Then
            Return 15
        Else
            Return value
        End If


    End Function

    ''' <summary>
    ''' Removes the per-phase Kp offset with no lower clamp, unlike ModifyKp, so small control
    ''' values can go negative. Example: 8 phases and control value 30 give 24.
    ''' </summary>
    Private Function ScaleDownKp(ByVal value As Integer, ByVal numberOfPhases As Integer) As Integer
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
    ''' Removes the per-phase Kd offset, unclamped.
    ''' </summary>
    Private Function ScaleDownKd(ByVal value As Integer, ByVal numberOfPhases As Integer) As Integer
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
    ''' Removes the per-phase pole offset, unclamped; btnPoleZero2Pid_Click uses it to turn a raw
    ''' pole code into a control value.
    ''' </summary>
    Private Function ScaleDownKpole(ByVal value As Integer, ByVal numberOfPhases As Integer) As Integer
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
    ''' Decodes the stored Kp into linear gain VgSer and shows it as whole dB. Example: n=8, m=0
    ''' gives 2.0, which is 6.02 dB, shown as 6.
    ''' </summary>
    Private Sub Pid2Gain()
        'This will bring out the current gain from your Kp Number.
        Dim kpBin As String
        Dim n, m, VgSer As Single
        kpBin = Int2Bin(ScaleDownKp(Convert.ToInt32(nudKp.Value), numberOfPhases), 6)
        n = Bin2Int(kpBin.Substring(0, 4), False)
        m = Bin2Int(kpBin.Substring(4, 2), False)
        VgSer = CSng((4 + m) * 2 ^ (n - 9))
        SetValue(nudPoleZeroGain, CSng(Round(20 * Log10(VgSer))))
    End Sub

    ''' <summary>
    ''' Recovers the two zero frequencies from Kp, Ki and Kd, reversing PoleZero2Ki and PoleZero2Kd.
    ''' Ki and Kd are decoded with exponents n-21 and n-10, and the zeros are the roots of WpTot*w^2
    ''' + Fa*w + 1 = 0. Example: VgSer 1, Ki 1.221e-3 (n=9, m=1) and Kd 192 (n=15, m=2) give about
    ''' 7460 and 12440, shown as 7 and 12, so a 10/10 entry does not round-trip exactly through the
    ''' quantized codes.
    ''' </summary>
    Private Sub Pid2Zero()
        Dim kpBin, kiBin, kdBin As String
        Dim m, n, VgSer, Ki, Kd, Fa, Fd As Single
        Dim CTot, WpTot, Wz1, Wz2, Delayer As Single
        kpBin = Int2Bin(ScaleDownKp(Convert.ToInt32(nudKp.Value), numberOfPhases), 6)
        n = Bin2Int(kpBin.Substring(0, 4), False)
        m = Bin2Int(kpBin.Substring(4, 2), False)
        VgSer = CSng((4 + m) * 2 ^ (n - 9))

        kiBin = Int2Bin(Convert.ToInt32(nudKi.Value), 6)
        n = Bin2Int(kiBin.Substring(0, 4), False)
        m = Bin2Int(kiBin.Substring(4, 2), False)
        Ki = CSng((4 + m) * 2 ^ (n - 21))

        kdBin = Int2Bin(ScaleDownKd(Convert.ToInt32(nudKd.Value), numberOfPhases), 6)
        n = Bin2Int(kdBin.Substring(0, 4), False)
        m = Bin2Int(kdBin.Substring(4, 2), False)
        Kd = CSng((4 + m) * 2 ^ (n - 10))

        Delayer = 4.1666667E-08F    '24M
        CTot = Delayer / Ki
        Fd = Delayer * Kd

        WpTot = CSng(4 * 9.869604401089358 * Ctot * Fd)
        Fa = CSng(-VgSer * CTot * 2 * PI)


        ' Abs keeps the square root real when the discriminant is negative, so complex zeros are
        ' shown using the magnitude of the discriminant instead.
        Wz1 = CSng((-Fa - Sqrt(Abs(Fa * Fa - 4 * WpTot))) / (2 * WpTot))
        Wz2 = CSng((-Fa + Sqrt(Abs(Fa * Fa - 4 * WpTot))) / (2 * WpTot))

        ' Values are shown divided by 1000 and rounded; if setting the rounded value throws, the
        ' control falls back to 1.
        Try
            SetValue(nudZero1, CSng(Round(Wz1 / 1000)))
        Catch ex As Exception
            SetValue(nudZero1, 1)
        End Try

        Try
            SetValue(nudZero2, CSng(Round(Wz2 / 1000)))

        Catch ex As Exception
            SetValue(nudZero2, 1)

        End Try
    End Sub

    ''' <summary>
    ''' Recomputes the Kpole1 frequency for the pole control with the same formula as
    ''' CalculateKpole1, but through ScaleUpKpole, so the offset code is capped at 15. Example:
    ''' control value 4 with one phase gives about 120,313 Hz, shown as 120.
    ''' </summary>
    Private Sub Pid2Pole1()
        Dim kpBin As String
        Dim m, n, VgSer, clockFreq, Lpf As Single
        Dim i As Integer
        i = ScaleUpKpole(Convert.ToInt32(nudKpole1.Value))
        n = CSng(Math.Floor(i / 4))
        m = CInt(i Mod 4)
        VgSer = CSng((4 + m) * 2 ^ (n - 9))
        clockFreq = 48000000
        Lpf = CSng(VgSer * clockFreq / (PI * Sqrt(4 - 4 * VgSer - VgSer * VgSer)))
        Try
            SetValue(nudPole1, CSng(Round(Lpf / 1000)))
        Catch ex As Exception
            SetValue(nudPole1, 1)

        End Try


    End Sub

    ''' <summary>
    ''' Kpole2 counterpart using exponent n-8 and a 24 MHz clock.
    ''' </summary>
    Private Sub Pid2Pole2()
        Dim kpBin As String
        Dim m, n, VgSer, clockFreq, Lpf As Single
        Dim i As Integer
        i = ScaleUpKpole(Convert.ToInt32(nudKpole2.Value))
        n = CSng(Math.Floor(i / 4))
        m = CInt(i Mod 4)
        VgSer = CSng((4 + m) * 2 ^ (n - 8))
        clockFreq = 24000000
        Lpf = CSng(VgSer * clockFreq / (PI * Sqrt(4 - 4 * VgSer - VgSer * VgSer)))
        Try
            SetValue(nudPole2, CSng(Round(Lpf / 1000)))
        Catch ex As Exception
            SetValue(nudPole2, 1)

        End Try
    End Sub

    ''' <summary>
    ''' Recomputes and displays the Bode results without touching any register.
    ''' </summary>
    Private Sub btnBodePlot_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBodePlot.Click
        bodeCrossoverFreq = -1
        bodePhaseMargin = -1
        bodeGainMargin = -1
        CalculateBodePhaseGain()
        picBodePlot.Invalidate()
        If bodeCrossoverFreq = -1 Then
            txtCrossOverFreq.Text = "---"
        Else
            txtCrossOverFreq.Text = Format(Abs(bodeCrossoverFreq / 1000), "##0.0")
        End If
        If bodePhaseMargin = -1 Then
            txtPhaseMargin.Text = "N/A"
        Else
            txtPhaseMargin.Text = Format(Abs(bodePhaseMargin), "##0.0")
        End If
        If bodeGainMargin = -1 Then
            txtGainMargin.Text = "N/A"
        Else
            txtGainMargin.Text = Format(Abs(bodeGainMargin), "##0.0")
        End If
    End Sub

    ''' <summary>
    ''' Sweeps 271 angular frequencies, filling bodeGain and bodePhase from CalculateWcoPhaseGain,
    ''' and records the first gain sign change as the crossover, with its phase margin, and the
    ''' first phase sign change as the gain-margin point.
    ''' </summary>
    Private Sub CalculateBodePhaseGain()
        Dim w(0 To 270) As Double
        Dim i As Integer
        Dim houseKeepingStep As Single
        Dim houseKeepingPhase As Single
        Dim bodeCrossoverFound As Boolean
        Dim node As stBode

        houseKeepingStep = 1
        houseKeepingPhase = 1
        bodeCrossoverFound = False

        ' Builds 90 linear points per decade for 1 kHz, 10 kHz and 100 kHz: the decade start, then
        ' 89 steps of a tenth of it, e.g. 1000, 1100 up to 9900 Hz, each times 2*pi to give rad/s.
        ' After the loops i is 270.
        i = 0
        For j1 = 0 To 2
            w(i) = 1000 * 10 ^ j1 * 2 * PI 'Radians/sec

            i = i + 1
            For j2 = 1 To 89
                w(i) = (1000 * 10 ^ j1 + 100 * 10 ^ j1 * j2) * 2 * PI
                i = i + 1
            Next
        Next


        ' The last point is 2*pi times 1 MHz, closing the sweep at 1 MHz.
        w(270) = 6283185.307179586
        ' -1 marks "crossover not yet found" for the test below, so after this method the value is
        ' -1 when the gain never changes sign.
        bodeCrossoverFreq = -1
        ' Both Zout maxima start from 0 before CalculateZout runs for each point of this sweep.
        ZoutMax = 0
        ZoutOLMax = 0
        For i = 0 To 270    ' Calculating Loop Gain and Phase
            CalculateZout(i, CSng(w(i)))
            node = CalculateWcoPhaseGain(CSng(w(i)))
            bodePhase(i) = node.Phase
            bodeGain(i) = node.Gain
            ' houseKeepingStep holds the previous gain, starting at 1, so a negative product marks
            ' a sign change between points i-1 and i. Only the first counts because
            ' bodeCrossoverFreq stops being -1. A gain of exactly 0 at a grid point makes both
            ' neighbouring products 0, and that crossing is not detected. The refined w is
            ' converted back to Hz.
            If (bodeGain(i) * houseKeepingStep < 0) And (i > 0) And (bodeCrossoverFreq = -1) Then    'find Crossover
                Dim answer As Single
                answer = FindCrossoverFreq(CSng(w(i - 1)), CSng(w(i)))
                bodeCrossoverFreq = CSng(answer / (2 * PI))
                bodePhaseMargin = Abs(CalculateWcoPhaseGain(answer).Phase)
            End If
            houseKeepingStep = bodeGain(i)
            ' Same test on the phase, latched by bodeCrossoverFound; the gain margin is the
            ' negated gain where the phase changes sign.
            If (bodePhase(i) * houseKeepingPhase < 0) And (bodeCrossoverFound = False) And (i > 0) Then    'find Crossover
                Dim answer As Single
                answer = FindWcoAtPM0(CSng(w(i - 1)), CSng(w(i)))
                bodeGainMargin = -CalculateWcoPhaseGain(answer).Gain
                bodeCrossoverFound = True
            End If
            houseKeepingPhase = bodePhase(i)
        Next

    End Sub

    ''' <summary>
    ''' Refines a gain sign change within one grid interval in tenths: up to 11 evaluations from
    ''' wLower to wUpper, returning the first point whose gain has the opposite sign to the previous
    ''' one. Because the comparison starts from 1, a negative gain at wLower returns wLower at once;
    ''' with no flip found the last point, wUpper, is returned. Example: in the first decade the
    ''' grid spacing is 100 Hz, so the answer lands within 10 Hz.
    ''' </summary>
    Private Function FindCrossoverFreq(ByVal wLower As Single, ByVal wUpper As Single) As Single
        Dim houseKeepingValue As Single
        Dim step2 As Single
        Dim result As Single
        Dim gain As Single

        step2 = CSng((wUpper - wLower) * 0.1)
        houseKeepingValue = 1
        ' Starting one step below wLower makes the first evaluation land exactly on wLower.
        result = wLower - step2
        For iteration = 0 To 10
            result = result + step2
            gain = CalculateWcoPhaseGain(result).Gain
            If (gain * houseKeepingValue < 0) Then
                Return result
            End If
            houseKeepingValue = gain
        Next
        Return result
    End Function

    ''' <summary>
    ''' Same tenth-step search as FindCrossoverFreq, applied to the phase instead of the gain.
    ''' </summary>
    Private Function FindWcoAtPM0(ByVal wLower As Single, ByVal wUpper As Single) As Single
        Dim houseKeepingValue As Single
        Dim step2 As Single
        Dim result As Single
        Dim phase As Single

        step2 = CSng((wUpper - wLower) * 0.1)
        houseKeepingValue = 1
        result = wLower - step2
        For iteration = 0 To 10
            result = result + step2
            phase = CalculateWcoPhaseGain(result).Phase
            If (phase * houseKeepingValue < 0) Then
                Return result
            End If
            houseKeepingValue = phase
        Next
        Return result
    End Function
End Class
