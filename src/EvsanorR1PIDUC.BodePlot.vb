Imports System.Numerics
Imports System.Math
Partial Public Class EvsanorR1PIDUC
    Inherits System.Windows.Forms.UserControl

    'General module variables

    '############################################################

    ''' <summary>
    ''' Returns gain in dB and phase in degrees of tpf at angular frequency w (rad/s), reading the
    ''' current control values on every call.
    ''' </summary>
    Private Function CalculateWcoPhaseGain(ByVal w As Single) As stBode
        Dim closedLoopGainCalculations As stBode

        Dim phaseLocal As Single
        Dim gainLocal As Single

        'Variables needed for Y calculation
        Dim Lp As Single
        Dim Rp As Single
        Dim q As Single

        Dim Cbank1 As Single
        Dim ESLbank1 As Single
        Dim ESRbank1 As Single

        Dim Cbank2 As Single
        Dim ESLbank2 As Single
        Dim ESRbank2 As Single

        Dim Cbank3 As Single
        Dim ESLbank3 As Single
        Dim ESRbank3 As Single

        Dim Cbank4 As Single
        Dim ESLbank4 As Single
        Dim ESRbank4 As Single

        Dim CapQty1 As Single
        Dim CapQty2 As Single
        Dim CapQty3 As Single
        Dim CapQty4 As Single

        Dim Cpcb As Single
        Dim Rpcb As Single

        Dim Vin As Single
        Dim Vout As Single

        Dim d As Single

        'Mosfet Variables
        Dim HSRds As Single
        Dim LSRds As Single
        Dim Rds As Single
        '#################################################

        Lp = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(_loopNumber).nudInductor * 0.000000001
        Rp = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(_loopNumber).nudDCR * 0.001

        q = numberOfPhases

        CapQty1 = nudBank1Quantity.Value
        CapQty2 = nudBank2Quantity.Value
        CapQty3 = nudBank3Quantity.Value
        CapQty4 = nudBank4Quantity.Value

        ' A zero quantity skips the per-capacitor division. The bank is later replaced by a 100 MΩ
        ' resistance, so these placeholder values never enter the impedance.
        If CapQty1 = 0 Then
            Cbank1 = 0.0000000001
            ESLbank1 = 0
            ESRbank1 = 0
        Else
            ' Identical capacitors in parallel: 4 × 22 µF gives 88 µF, 400 pH / 4 gives 100 pH,
            ' and 4 mΩ / 4 gives 1 mΩ.
            Cbank1 = nudBank1Cap.Value * 0.000001 * CapQty1 'Convert from uF to F, then apply number of capacitors in bank
            ESLbank1 = nudBank1ESL.Value * 0.000000000001 / CapQty1 'Convert from pH to H, then divide by the number of capacitors in bank
            ESRbank1 = nudBank1ESR.Value * 0.001 / CapQty1 'Convert from mOhm to ohm, then divide by the number of capacitors in bank
        End If

        If CapQty2 = 0 Then
            Cbank2 = 0.0000000001
            ESLbank2 = 0
            ESRbank2 = 0
        Else
            Cbank2 = nudBank2Cap.Value * 0.000001 * CapQty2 'Convert from uF to F, then apply number of capacitors in bank
            ESLbank2 = nudBank2ESL.Value * 0.000000000001 / CapQty2 'Convert from pH to H, then divide by the number of capacitors in bank
            ESRbank2 = nudBank2ESR.Value * 0.001 / CapQty2 'Convert from mOhm to ohm, then divide by the number of capacitors in bank
        End If

        If CapQty3 = 0 Then
            Cbank3 = 0.0000000001
            ESLbank3 = 0
            ESRbank3 = 0
        Else
            Cbank3 = nudBank3Cap.Value * 0.000001 * CapQty3 'Convert from uF to F, then apply number of capacitors in bank
            ESLbank3 = nudBank3ESL.Value * 0.000000000001 / CapQty3 'Convert from pH to H, then divide by the number of capacitors in bank
            ESRbank3 = nudBank3ESR.Value * 0.001 / CapQty3 'Convert from mOhm to ohm, then divide by the number of capacitors in bank
        End If

        If CapQty4 = 0 Then
            Cbank4 = 0.0000000001
            ESLbank4 = 0
            ESRbank4 = 0
        Else
            Cbank4 = nudBank4Cap.Value * 0.000001 * CapQty4 'Convert from uF to F, then apply number of capacitors in bank
            ESLbank4 = nudBank4ESL.Value * 0.000000000001 / CapQty4 'Convert from pH to H, then divide by the number of capacitors in bank
            ESRbank4 = nudBank4ESR.Value * 0.001 / CapQty4 'Convert from mOhm to ohm, then divide by the number of capacitors in bank
        End If

        Rpcb = nudRpcb.Value * 0.001
        ' Zpcb below forms Rpcb + jω·Cpcb, so this value acts as an inductance in henries taken
        ' from a pH entry.
        Cpcb = nudLpcb.Value * 0.000000000001

        Vin = nudVin.Value
        Vout = nudVout.Value

        ' Duty ratio, e.g. 1.8 V / 12 V = 0.15. Vin of zero gives a non-finite Single rather than
        ' an exception.
        d = Vout / Vin
        '##########################################################################

        HSRds = hsMosfet(cboHsMosfet.SelectedIndex).Rds * 0.001
        LSRds = lsMosfet(cboLsMosfet.SelectedIndex).Rds * 0.001

        ' Conduction resistance weighted by duty and shared by q phases. Example: d = 0.15, HS 4
        ' mΩ, LS 1 mΩ and q = 4 give (0.0006 + 0.00085)/4 ≈ 0.36 mΩ. q of zero makes this
        ' non-finite.
        Rds = ((d * HSRds + (1 - d) * LSRds) / q)

        ' Rl holds the inductance of q phases in parallel and is used as the reactance coefficient
        ' ω·Rl in Zcs.
        Dim Rl As Single = Lp / q

        Dim Rdcr As Single = Rp / q

        Dim Lind As Single = Lp

        Dim Rind As Single = Rp

        Dim Fclk As Double = 24000000
        Dim Fclk2 As Double = Fclk
        Dim Fclk3 As Double = 96000000
        Dim Fp As Double = 10000000
        Dim w3 As Double = 2 * PI * Fp
        Dim w2 As Double = 2 * PI * loadlineBW * 1000

        Dim VLL As Double

        If loadlineEn = True Then
            ' The load line is entered in mΩ. When disabled, VLL = 0 makes LLtf zero everywhere.
            VLL = loadline * 0.001
        Else
            VLL = 0
        End If

        Dim Tc As Double = 1.0000000000000001E-07
        ' ws3 reduces to Rdcr/Rl = Rp/Lp because Tc cancels, which is the same corner as ws2.
        ' Example: Lp = 150 nH and Rp = 0.2 mΩ give ws2 ≈ 1333 rad/s.
        Dim ws1 As Double = Rl / (Rdcr * Tc)
        Dim ws2 As Double = 1 / (Lind / Rind)
        Dim ws3 As Double = 1 / (ws1 * Tc)
        Dim Kmod As Double = 2
        Dim DR As Double = 512

        Dim Tdly As Double = 10 / Fclk3
        Dim Tprop As Double = 3.0000000000000004E-08
        Dim Tclk As Double = 1 / (2 * Fclk2)
        ' 10/96 MHz ≈ 104.2 ns, plus 30 ns, plus 1/48 MHz ≈ 20.8 ns gives Ts ≈ 155 ns. At 1 MHz
        ' the DT term below then lags about 56°.
        Dim Ts As Double = Tdly + Tprop + Tclk

        Dim Fp2 As Double = 10000000
        Dim w4 As Double = 2 * PI * Fp2
        Dim wlpf1 As Double = 2 * PI * lpf1
        Dim wlpf2 As Double = 2 * PI * lpf2

        Dim s0 As Complex
        Dim Zcs As Complex
        Dim Zesr1 As Complex
        Dim Zesr2 As Complex
        Dim Zesr3 As Complex
        Dim Zesr4 As Complex
        Dim Zp As New Complex
        Dim Zc As New Complex
        Dim Zpcb As Complex
        Dim Zcc As New Complex
        Dim PF As New Complex
        Dim LLtf As New Complex
        Dim DT As Complex
        Dim lpf3 As New Complex
        Dim lpf4 As New Complex
        Dim HLP1 As New Complex
        Dim HLP2 As Complex
        Dim PWMgain As Complex
        Dim OpnLoopTF As New Complex
        Dim tpf As New Complex
        Dim PID As New Complex

        s0 = New Complex(0, w)

        'PID Block
        Dim laplace43 As New Complex(1 / Fclk, 0)

        Dim Kir As New Complex
        Kir = laplace43 / ki
        Dim Kdr As New Complex
        Kdr = laplace43 * Kd

        Dim Ki2 As New Complex
        ' Ki2 = ki/(s·T), an integrator. ki must be nonzero because Kir divides by it.
        Ki2 = 1 / (s0 * Kir)
        Dim Kd2 As New Complex
        Kd2 = s0 * Kdr

        PID = Kp + Ki2 + Kd2
        'END PID Block

        HLP1 = 1 / (1 + (s0 / wlpf1))
        HLP2 = 1 / (1 + (s0 / wlpf2))

        Zcs = New Complex(Rds + Rdcr, w * Rl)

        ' Each bank is a series ESR + sL + 1/(sC). An empty bank becomes 100 MΩ, so in parallel it
        ' barely loads the other bank of its pair. w must be nonzero or 1/(s0·C) divides by zero.
        If Not CapQty1 = 0 Then
            Zesr1 = ESRbank1 + (s0 * ESLbank1) + 1 / (s0 * Cbank1)
        Else
            Zesr1 = New Complex(100000000, 0)
        End If

        If Not CapQty2 = 0 Then
            Zesr2 = ESRbank2 + (s0 * ESLbank2) + 1 / (s0 * Cbank2)
        Else
            Zesr2 = New Complex(100000000, 0)
        End If

        If Not CapQty3 = 0 Then
            Zesr3 = ESRbank3 + (s0 * ESLbank3) + 1 / (s0 * Cbank3)
        Else
            Zesr3 = New Complex(100000000, 0)
        End If

        If Not CapQty4 = 0 Then
            Zesr4 = ESRbank4 + (s0 * ESLbank4) + 1 / (s0 * Cbank4)
        Else
            Zesr4 = New Complex(100000000, 0)
        End If

        ' Banks 1 and 2 form Zc on the near side of the board impedance. Banks 3 and 4 form Zp on
        ' the far side.
        Zc = Zesr1 * Zesr2 / (Zesr1 + Zesr2)
        Zp = Zesr3 * Zesr4 / (Zesr3 + Zesr4)
        Zpcb = New Complex(Rpcb, w * Cpcb)
        ' Zcc is the voltage transfer from the switch node to the far bank. The network is the
        ' source branch Zcs, then Zc as a shunt, then Zpcb in series, then Zp as a shunt.
        ' Expanding the denominator gives Zcs·(Zc+Zpcb+Zp) + Zc·(Zpcb+Zp), the same as the PF
        ' denominator.
        Zcc = Zc * Zp / ((Zpcb + Zp) * (Zcs + Zc) + Zcs * Zc)
        ' PF is the current drawn from the source per volt, 1/(Zcs + Zc||(Zpcb+Zp)). It feeds the
        ' load-line path in the denominator below.
        PF = (Zc + Zpcb + Zp) / (Zcs * (Zc + Zpcb + Zp) + Zc * (Zpcb + Zp))

        LLtf = VLL * ((1 + s0 / ws2) / (1 + s0 / ws3)) * (w2 / (w2 + s0))

        ' DT is the pure delay e^(-jωTs). Its magnitude is 1 and it only adds phase lag.
        DT = New Complex(Cos(w * Ts), -Sin(w * Ts))
        lpf3 = w3 / (w3 + s0)
        lpf4 = w4 / (w4 + s0)
        ' Fsw is in kHz. Example: 500 kHz gives 500000 / 96 MHz ≈ 0.0052. Together with Kmod·DR =
        ' 1024 this forms the modulator gain.
        PWMgain = New Complex(Fsw * 1000 / Fclk3, 0)

        OpnLoopTF = (Kmod * DR) * DT * lpf4 * lpf3 * HLP1 * HLP2 * PID

        ' With VLL = 0, LLtf is zero, the denominator is 1 and tpf is the forward path alone.
        tpf = OpnLoopTF * PWMgain * Vin * Zcc / (1 + OpnLoopTF * PWMgain * Vin * PF * LLtf)

        phaseLocal = 180 / PI * Atan2(tpf.Imaginary, tpf.Real)
        ' Atan2 gives -180..180, so this condition is simply phase ≤ 0 and the result is shifted
        ' 180° while staying in -180..180. Example: -30 becomes 150 and 30 becomes -150.
        If phaseLocal <= 0 And phaseLocal >= -360 Then
            phaseLocal = phaseLocal + 180
        Else
            phaseLocal = phaseLocal - 180
        End If

        ' A zero |tpf| gives Log10(0) = negative infinity.
        gainLocal = (20 * Log10(Complex.Abs(tpf)))

        closedLoopGainCalculations.Phase = phaseLocal
        closedLoopGainCalculations.Gain = gainLocal
        Return closedLoopGainCalculations
    End Function
    ''' <summary>
    ''' Fills ZoutOL(index) and ZoutGain(index) for angular frequency w, so both arrays must already
    ''' hold index. ZoutOLMax and ZoutMax are only raised here and must be reset before a new sweep.
    ''' </summary>
    Private Sub CalculateZout(ByVal index As Integer,
                                ByVal w As Single)
        'Variables needed for Y calculation
        Dim Lp As Single
        Dim Rp As Single
        Dim q As Single

        Dim Cbank1 As Single
        Dim ESLbank1 As Single
        Dim ESRbank1 As Single

        Dim Cbank2 As Single
        Dim ESLbank2 As Single
        Dim ESRbank2 As Single

        Dim Cbank3 As Single
        Dim ESLbank3 As Single
        Dim ESRbank3 As Single

        Dim Cbank4 As Single
        Dim ESLbank4 As Single
        Dim ESRbank4 As Single

        Dim CapQty1 As Single
        Dim CapQty2 As Single
        Dim CapQty3 As Single
        Dim CapQty4 As Single

        Dim Cpcb As Single
        Dim Rpcb As Single

        Dim Vin As Single
        Dim Vout As Single

        Dim d As Single

        'Mosfet Variables
        Dim HSRds As Single
        Dim LSRds As Single
        Dim Rds As Single
        '#################################################

        If _loopNumber = 0 Then
            Lp = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(0).nudInductor * 0.000000001
            Rp = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(0).nudDCR * 0.001
        Else
            Lp = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(1).nudInductor * 0.000000001
            Rp = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(1).nudDCR * 0.001
        End If

        q = numberOfPhases

        CapQty1 = nudBank1Quantity.Value
        CapQty2 = nudBank2Quantity.Value
        CapQty3 = nudBank3Quantity.Value
        CapQty4 = nudBank4Quantity.Value

        If CapQty1 = 0 Then
            Cbank1 = 0.0000000001
            ESLbank1 = 0
            ESRbank1 = 0
        Else
            Cbank1 = nudBank1Cap.Value * 0.000001 * CapQty1 'Convert from uF to F, then apply number of capacitors in bank
            ESLbank1 = nudBank1ESL.Value * 0.000000000001 / CapQty1 'Convert from pH to H, then divide by the number of capacitors in bank
            ESRbank1 = nudBank1ESR.Value * 0.001 / CapQty1 'Convert from mOhm to ohm, then divide by the number of capacitors in bank
        End If

        If CapQty2 = 0 Then
            Cbank2 = 0.0000000001
            ESLbank2 = 0
            ESRbank2 = 0
        Else
            Cbank2 = nudBank2Cap.Value * 0.000001 * CapQty2 'Convert from uF to F, then apply number of capacitors in bank
            ESLbank2 = nudBank2ESL.Value * 0.000000000001 / CapQty2 'Convert from pH to H, then divide by the number of capacitors in bank
            ESRbank2 = nudBank2ESR.Value * 0.001 / CapQty2 'Convert from mOhm to ohm, then divide by the number of capacitors in bank
        End If

        If CapQty3 = 0 Then
            Cbank3 = 0.0000000001
            ESLbank3 = 0
            ESRbank3 = 0
        Else
            Cbank3 = nudBank3Cap.Value * 0.000001 * CapQty3 'Convert from uF to F, then apply number of capacitors in bank
            ESLbank3 = nudBank3ESL.Value * 0.000000000001 / CapQty3 'Convert from pH to H, then divide by the number of capacitors in bank
            ESRbank3 = nudBank3ESR.Value * 0.001 / CapQty3 'Convert from mOhm to ohm, then divide by the number of capacitors in bank
        End If

        If CapQty4 = 0 Then
            Cbank4 = 0.0000000001
            ESLbank4 = 0
            ESRbank4 = 0
        Else
            Cbank4 = nudBank4Cap.Value * 0.000001 * CapQty4 'Convert from uF to F, then apply number of capacitors in bank
            ESLbank4 = nudBank4ESL.Value * 0.000000000001 / CapQty4 'Convert from pH to H, then divide by the number of capacitors in bank
            ESRbank4 = nudBank4ESR.Value * 0.001 / CapQty4 'Convert from mOhm to ohm, then divide by the number of capacitors in bank
        End If

        Rpcb = nudRpcb.Value * 0.001
        Cpcb = nudLpcb.Value * 0.000000000001

        Vin = nudVin.Value
        Vout = nudVout.Value

        d = Vout / Vin
        '##########################################################################

        HSRds = hsMosfet(cboHsMosfet.SelectedIndex).Rds * 0.001
        LSRds = lsMosfet(cboLsMosfet.SelectedIndex).Rds * 0.001

        Rds = ((d * HSRds + (1 - d) * LSRds) / q)

        Dim Rl As Single = Lp / q

        Dim Rdcr As Single = Rp / q

        Dim Lind As Single = Lp

        Dim Rind As Single = Rp

        Dim Fclk As Double = 24000000
        Dim Fclk2 As Double = Fclk
        Dim Fclk3 As Double = 96000000
        Dim Fp As Double = 10000000
        Dim w3 As Double = 2 * PI * Fp
        Dim w2 As Double = 2 * PI * loadlineBW * 1000

        Dim VLL As Double

        If loadlineEn = True Then
            VLL = loadline * 0.001
        Else
            VLL = 0
        End If

        Dim Tc As Double = 1.0000000000000001E-07
        Dim ws1 As Double = Rl / (Rdcr * Tc)
        Dim ws2 As Double = 1 / (Lind / Rind)
        Dim ws3 As Double = 1 / (ws1 * Tc)
        Dim Kmod As Double = 2
        Dim DR As Double = 512

        Dim Tdly As Double = 10 / Fclk3
        Dim Tprop As Double = 3.0000000000000004E-08
        Dim Tclk As Double = 1 / (2 * Fclk2)
        Dim Ts As Double = Tdly + Tprop + Tclk

        Dim Fp2 As Double = 10000000
        Dim w4 As Double = 2 * PI * Fp2
        Dim wlpf1 As Double = 2 * PI * lpf1
        Dim wlpf2 As Double = 2 * PI * lpf2

        Dim s0 As Complex
        Dim Zcs As Complex
        Dim Zesr1 As Complex
        Dim Zesr2 As Complex
        Dim Zesr3 As Complex
        Dim Zesr4 As Complex
        Dim Zp As New Complex
        Dim Zc As New Complex
        Dim Zpcb As Complex
        Dim Zcc As New Complex
        Dim PF As New Complex
        Dim LLtf As New Complex
        Dim Zol As New Complex
        Dim Zc2 As New Complex
        Dim DT As Complex
        Dim lpf3 As New Complex
        Dim lpf4 As New Complex
        Dim HLP1 As New Complex
        Dim HLP2 As Complex
        Dim PWMgain As Complex
        Dim OpnLoopTF As New Complex
        Dim PID As New Complex

        s0 = New Complex(0, w)

        'PID Block
        Dim laplace43 As New Complex(1 / Fclk, 0)

        Dim Kir As New Complex
        Kir = laplace43 / ki
        Dim Kdr As New Complex
        Kdr = laplace43 * Kd

        Dim Ki2 As New Complex
        Ki2 = 1 / (s0 * Kir)
        Dim Kd2 As New Complex
        Kd2 = s0 * Kdr

        PID = Kp + Ki2 + Kd2
        'END PID Block

        HLP1 = 1 / (1 + (s0 / wlpf1))
        HLP2 = 1 / (1 + (s0 / wlpf2))

        Zcs = New Complex(Rds + Rdcr, w * Rl)

        If Not CapQty1 = 0 Then
            Zesr1 = ESRbank1 + (s0 * ESLbank1) + 1 / (s0 * Cbank1)
        Else
            Zesr1 = New Complex(100000000, 0)
        End If

        If Not CapQty2 = 0 Then
            Zesr2 = ESRbank2 + (s0 * ESLbank2) + 1 / (s0 * Cbank2)
        Else
            Zesr2 = New Complex(100000000, 0)
        End If

        If Not CapQty3 = 0 Then
            Zesr3 = ESRbank3 + (s0 * ESLbank3) + 1 / (s0 * Cbank3)
        Else
            Zesr3 = New Complex(100000000, 0)
        End If

        If Not CapQty4 = 0 Then
            Zesr4 = ESRbank4 + (s0 * ESLbank4) + 1 / (s0 * Cbank4)
        Else
            Zesr4 = New Complex(100000000, 0)
        End If

        Zc = Zesr1 * Zesr2 / (Zesr1 + Zesr2)
        Zp = Zesr3 * Zesr4 / (Zesr3 + Zesr4)
        Zpcb = New Complex(Rpcb, w * Cpcb)
        Zcc = Zc * Zp / ((Zpcb + Zp) * (Zcs + Zc) + Zcs * Zc)
        PF = (Zc + Zpcb + Zp) / (Zcs * (Zc + Zpcb + Zp) + Zc * (Zpcb + Zp))

        LLtf = VLL * ((1 + s0 / ws2) / (1 + s0 / ws3)) * (w2 / (w2 + s0))

        ' Zol is the passive output impedance at the far bank with the source shorted: Zp in
        ' parallel with (Zpcb + Zcs||Zc).
        Zol = Zp * (Zpcb * (Zcs + Zc) + Zcs * Zc) / ((Zp + Zpcb) * (Zcs + Zc) + Zcs * Zc)
        ' Zc2 is the share of current injected at the far bank that flows back through Zcs. 1 -
        ' Zol/Zp is the part entering Zpcb, and Zc/(Zc+Zcs) is the part of that taking the source
        ' branch.
        Zc2 = (1 - Zol / Zp) * Zc / (Zc + Zcs)

        DT = New Complex(Cos(w * Ts), -Sin(w * Ts))
        lpf3 = w3 / (w3 + s0)
        lpf4 = w4 / (w4 + s0)
        PWMgain = New Complex(Fsw * 1000 / Fclk3, 0)

        OpnLoopTF = (Kmod * DR) * DT * lpf4 * lpf3 * HLP1 * HLP2 * PID

        'Vout/Iout
        ZoutOL(index) = Complex.Abs(Zol)

        If ZoutOL(index) > ZoutOLMax Then ZoutOLMax = ZoutOL(index)

        'Zout Calculation
        Dim ZoutRe As New Complex
        Dim ZoutIm As New Complex
        Dim Zout As New Complex

        ' ZoutRe and ZoutIm are the numerator and denominator of Zout, not its real and imaginary
        ' parts. With VLL = 0 both LLtf terms vanish and Zout reduces to Zol / (1 +
        ' Zcc·PWMgain·OpnLoopTF·Vin).
        ZoutRe = Zol + Zc2 * Zcc * PWMgain * OpnLoopTF * LLtf * Vin + PF * PWMgain * OpnLoopTF * LLtf * Vin * Zol
        ZoutIm = Zcc * PWMgain * OpnLoopTF * Vin + PF * PWMgain * OpnLoopTF * LLtf * Vin + 1

        Zout = ZoutRe / ZoutIm

        ZoutGain(index) = Complex.Abs(Zout)
        If ZoutGain(index) > ZoutMax Then ZoutMax = ZoutGain(index)
    End Sub
    ''' <summary>
    ''' DrawGridLines clears to white, so it must run before the curves.
    ''' </summary>
    Private Sub picBodePlot_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles picBodePlot.Paint
        MyBase.OnPaint(e)

        e.Graphics.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias
        DrawGridLines(e.Graphics)
        DrawPhaseGainCurve(e.Graphics)
    End Sub
    ''' <summary>
    ''' Plot area is 10 rows and 3 decades from 1 kHz to 1 MHz. Gain labels run -50..50 dB in steps
    ''' of 10 and phase labels -180..180 in steps of 36.
    ''' </summary>
    Private Sub DrawGridLines(ByVal gBode As Graphics)
        Const WEST As Single = 35.0
        Const EAST As Single = 40.0
        Const NORTH As Single = 35.0
        Const SOUTH As Single = 20.0
        Dim heightAvailable As Single
        Dim widthAvailable As Single
        Dim widthDecade As Single
        Dim dashValues() As Single = {3, 3}

        Dim brushgrid As New Pen(Color.DimGray, 1) 'constructor in the same instruction
        brushgrid.DashStyle = System.Drawing.Drawing2D.DashStyle.Custom
        brushgrid.DashPattern = dashValues
        Dim brushgridBold As New Pen(Color.Red, 1)
        brushgridBold.DashStyle = System.Drawing.Drawing2D.DashStyle.Custom
        brushgridBold.DashPattern = dashValues

        Dim graybrush As New Pen(Color.DarkGray, 1)
        Dim lightGraybrush As New Pen(Color.Gray, 1)
        Dim blackPen As New Pen(Color.Black, 1)

        Dim heightCnt As Integer
        Dim widthCnt As Integer
        Dim xPosition As Integer
        Dim yPosition As Integer
        Dim fontLegend As New Font("Arial", 8, FontStyle.Regular)
        Dim fontLegendRot As New Font("Arial", 8, FontStyle.Regular)
        Dim fontTitle As New Font("Arial", 9, FontStyle.Bold)
        Dim xNextDash As Integer
        Dim formatStringRot As New StringFormat()
        formatStringRot.Alignment = StringAlignment.Center
        formatStringRot.LineAlignment = StringAlignment.Center

        gBode.Clear(Color.White)

        'Draw graph border
        gBode.DrawLine(blackPen, WEST, SOUTH, picBodePlot.Width - EAST, SOUTH)
        gBode.DrawLine(blackPen, WEST, picBodePlot.Height - NORTH, picBodePlot.Width - EAST, picBodePlot.Height - NORTH)
        gBode.DrawLine(blackPen, WEST, picBodePlot.Height - NORTH, WEST, SOUTH)
        gBode.DrawLine(blackPen, picBodePlot.Width - EAST, SOUTH, picBodePlot.Width - EAST, picBodePlot.Height - NORTH)

        'Evaluate grid element sizes
        heightAvailable = picBodePlot.Height - (NORTH + SOUTH)
        widthAvailable = picBodePlot.Width - (WEST + EAST)
        ' Row and decade sizes are rounded to whole pixels.
        heightCnt = heightAvailable / 10
        widthCnt = widthAvailable / 3
        'End Evaluate grid element sizes

        '--- Drawing and writing the vertical grid ---
        'Drawing grid to identify Gain Plot Y-Axis
        yPosition = picBodePlot.Height - NORTH
        For yLegend As Integer = -5 To 5
            If yLegend < 0 Then
                gBode.DrawString(CStr(yLegend * 10), fontLegend, Brushes.Green, 13.0, yPosition - 6) 'Display Left Y-Axis Values
            Else
                gBode.DrawString(CStr(yLegend * 10), fontLegend, Brushes.Green, 17.0, yPosition - 6) 'Display Left Y-Axis Values
            End If
            yPosition = yPosition - heightCnt
        Next

        'Writes the title center on top of the graph
        gBode.DrawString("Bode Plot", fontTitle, Brushes.Black,
                         WEST + CInt(widthAvailable / 2) - 30,
                         3.0!)

        'Writes the Gain vertical legend on the left part of the graph
        gBode.RotateTransform(270)
        gBode.TranslateTransform(9.0, SOUTH + CInt(heightAvailable / 2), System.Drawing.Drawing2D.MatrixOrder.Append)
        gBode.DrawString("Gain (dB)", fontLegend, Brushes.Green, 0.0, 0.0, formatStringRot)
        gBode.ResetTransform()
        'Write the Phase vertical legend on the right part of the graph
        gBode.RotateTransform(90)
        gBode.TranslateTransform(picBodePlot.Width - 10, SOUTH + CInt(heightAvailable / 2), System.Drawing.Drawing2D.MatrixOrder.Append)
        gBode.DrawString("Phase (deg)", fontLegend, Brushes.Magenta, 0.0, 0.0, formatStringRot)
        gBode.ResetTransform()

        'Drawing grid to identify Phase Y-Axis
        yPosition = picBodePlot.Height - NORTH
        For yLegend As Integer = -5 To 5
            'Display values Of right Y-Axis
            gBode.DrawString(CStr(yLegend * 36), fontLegend, Brushes.Magenta, picBodePlot.Width - EAST + 3, yPosition - 6)
            yPosition = yPosition - heightCnt
        Next

        'Draw vertical lines to identify frequency decades
        widthDecade = widthAvailable / 3
        xNextDash = CInt(WEST + widthDecade)
        ' Only the 10K and 100K lines are drawn here, because the outer decades coincide with the
        ' border.
        For xLegend As Integer = 0 To 1
            'Drawing vertical lines 
            gBode.DrawLine(lightGraybrush, xNextDash, picBodePlot.Height - NORTH, xNextDash, SOUTH)
            xNextDash = xNextDash + CInt(widthDecade)
        Next

        'Drawing minor vertical lines to identify min frequencies
        For xGridCnt As Integer = 0 To 2
            xPosition = WEST + CInt(widthDecade * xGridCnt)
            'value 2 is the first column starting in 2.
            For xLegend As Integer = 2 To 9
                ' Minor lines at log10(n) of a decade, e.g. 2 sits 0.301 of the decade width in.
                xNextDash = CInt(xPosition + (Math.Log10(xLegend) * widthDecade))
                gBode.DrawLine(graybrush, xNextDash, picBodePlot.Height - NORTH, xNextDash, SOUTH)
            Next
        Next

        'Write the frequency labels of each decade
        xPosition = WEST - 6
        yPosition = picBodePlot.Height - NORTH + 5
        For xGridCnt As Integer = 0 To 2
            gBode.DrawString(CStr(10 ^ xGridCnt) & "K", fontLegend, Brushes.Black, xPosition, yPosition)
            xPosition = xPosition + (widthCnt - 3)
        Next
        gBode.DrawString("1M", fontLegend, Brushes.Black, xPosition, yPosition)

        'Write the horizontal legend on the bottom part of the graph
        gBode.DrawString(
            "Freq (Hz)",
            fontLegendRot,
            Brushes.Black,
            WEST + CInt(widthAvailable / 2) - 20,
            yPosition + 10)

        Dim pArrowHorizontalBase0 As New Point(CInt(WEST + 3), CInt(picBodePlot.Height - NORTH)) 'Gain Plot.  Origin Point.  Zero Gain In Center
        Dim pArrowHorizontalBase1 As New Point(CInt(picBodePlot.Width - EAST - 3), CInt(picBodePlot.Height - NORTH)) 'Phase Plot.  Origin Point 2. Zero Degrees On Bottom
        ' Dashed rows start one row above the bottom. The fifth, at mid-height, marks 0 dB and 0°
        ' and is drawn red.
        Dim pArrowVerticalBase0 As Point = New Point(pArrowHorizontalBase0.X, pArrowHorizontalBase0.Y - heightCnt)
        Dim pArrowVerticalBase1 As Point = New Point(pArrowHorizontalBase1.X, pArrowHorizontalBase0.Y - heightCnt)

        'Draw minor Horizontally lines to identify gain db's
        For dash As Integer = 1 To 9
            If dash = 5 Then
                gBode.DrawLine(brushgridBold, pArrowVerticalBase0, pArrowVerticalBase1)
            Else
                gBode.DrawLine(brushgrid, pArrowVerticalBase0, pArrowVerticalBase1)
            End If

            pArrowVerticalBase0.Y = pArrowVerticalBase0.Y - heightCnt
            pArrowVerticalBase1.Y = pArrowVerticalBase1.Y - heightCnt

        Next
        brushgrid.Dispose()
        brushgridBold.Dispose()
        graybrush.Dispose()
        lightGraybrush.Dispose()
        blackPen.Dispose()
        fontLegend.Dispose()
        fontLegendRot.Dispose()
        fontTitle.Dispose()
        formatStringRot.Dispose()
    End Sub
    ''' <summary>
    ''' bodeGain and bodePhase need at least 270 entries. Point i = 90·k + c maps to 1 kHz·10^k·(1 +
    ''' c/10), so the last point is 990 kHz.
    ''' </summary>
    Public Sub DrawPhaseGainCurve(ByVal gBode As Graphics)
        Dim x0 As Single
        Dim y0 As Single
        Dim x1 As Single
        Dim y1 As Single
        Dim indexFrequency As Integer
        Dim indexDecade As Integer
        Dim indexChildDecade As Integer
        Dim insideGridCondition As Boolean
        Const WEST As Single = 35.0
        Const EAST As Single = 40.0
        Const NORTH As Single = 35.0
        Const SOUTH As Single = 20.0

        Dim heightAvailable As Single = picBodePlot.Height - (SOUTH + NORTH)
        Dim widthAvailable As Single = picBodePlot.Width - (WEST + EAST)
        Dim heightPlotCntGain As Single
        Dim heightPlotCntPhase As Single
        ' 271 slots; index 270 is never filled.
        Dim xPlotValues(270) As Integer
        Dim shiftX0 As Integer
        Dim widthCnt As Single = widthAvailable / 3

        'Determining the horizontal plot cordinates
        indexFrequency = 0
        For indexDecade = 0 To 2
            shiftX0 = CInt((WEST + (Math.Round(widthCnt * indexDecade))))
            xPlotValues(indexFrequency) = shiftX0
            indexFrequency = indexFrequency + 1
            For indexChildDecade = 1 To 89
                xPlotValues(indexFrequency) = CInt((shiftX0 + Math.Round(Math.Log10(1.0 + (indexChildDecade / 10)) * widthCnt)))
                indexFrequency = indexFrequency + 1
            Next
        Next

        ' The height spans 100 dB with +50 dB at the top. Example: 20 dB lands 30% of the height
        ' below SOUTH.
        heightPlotCntGain = heightAvailable / 100

        x0 = xPlotValues(0)
        x1 = xPlotValues(1)
        y0 = (50 - bodeGain(0)) * heightPlotCntGain + SOUTH
        y1 = (50 - bodeGain(1)) * heightPlotCntGain + SOUTH

        'Graping Gain Plot
        Dim gainGrafPath As New System.Drawing.Drawing2D.GraphicsPath
        'Avoid to draw markers outside the established bode plot area
        insideGridCondition = y0 > SOUTH And y1 > SOUTH And y0 < ((picBodePlot.Height - NORTH)) And y1 < ((picBodePlot.Height - NORTH))
        If insideGridCondition Then
            gainGrafPath.AddLine(x0, y0, x1, y1)
        End If
        ' Segments run from point 1 to point 269, after the first segment above.
        For indexFrequency = 1 To 268
            x0 = xPlotValues(indexFrequency)
            x1 = xPlotValues(indexFrequency + 1)
            y0 = y1 'y1 was already calculated
            'calculate y1
            y1 = (50 - bodeGain(indexFrequency + 1)) * heightPlotCntGain + SOUTH
            insideGridCondition = y0 > SOUTH And y1 > SOUTH And y0 < ((picBodePlot.Height - NORTH)) And y1 < ((picBodePlot.Height - NORTH))
            'Avoid to draw markers outside the established bode plot area
            If insideGridCondition Then
                gainGrafPath.AddLine(x0, y0, x1, y1)
            End If
        Next
        Dim brushCurveGainPath As New Pen(Color.Green, 2.0!)
        gBode.DrawPath(brushCurveGainPath, gainGrafPath)

        'Graph Phase Plot
        heightPlotCntPhase = heightAvailable / 360
        x0 = xPlotValues(0)
        x1 = xPlotValues(1)
        y0 = (180 - bodePhase(0)) * heightPlotCntPhase + SOUTH
        y1 = (180 - bodePhase(1)) * heightPlotCntPhase + SOUTH
        Dim phaseGrafPath As New System.Drawing.Drawing2D.GraphicsPath
        'Avoid to draw markers outside the established bode plot area
        If y0 > SOUTH And y1 > SOUTH Then
            phaseGrafPath.AddLine(x0, y0, x1, y1)
        End If
        For indexFrequency = 1 To 268
            x0 = xPlotValues(indexFrequency)
            x1 = xPlotValues(indexFrequency + 1)
            y0 = y1 'y1 was already calculated
            'calculate y1
            y1 = (180 - bodePhase(indexFrequency + 1)) * heightPlotCntPhase + SOUTH
            'Avoid to draw markers outside the established bode plot area
            If y0 > SOUTH And y1 > SOUTH Then
                phaseGrafPath.AddLine(x0, y0, x1, y1)
            End If
        Next
        Dim dashValues As Single() = {6, 2}

        Dim brushCurvePhasePurplePath As New Pen(Color.Magenta, 2.0!)
        brushCurvePhasePurplePath.DashStyle = System.Drawing.Drawing2D.DashStyle.Custom
        brushCurvePhasePurplePath.DashPattern = dashValues
        gBode.DrawPath(brushCurvePhasePurplePath, phaseGrafPath)
        gainGrafPath.Dispose()
        brushCurveGainPath.Dispose()
        phaseGrafPath.Dispose()
        brushCurvePhasePurplePath.Dispose()
    End Sub
End Class
