' Builds a frequency-domain model of a multiphase converter loop from the control's numeric inputs
' and draws Bode and grid graphics on the picture box. The inputs are capacitor banks, PCB
' parasitics, MOSFET on-resistances, inductor and loop settings. CalculateWcoPhaseGain and
' CalculateZout each take an angular frequency w and rebuild the same complex network and
' controller chain from scratch on every call. The first returns gain and shifted phase as an
' stBode. The second stores impedance magnitudes at a caller-given index and raises running
' maxima. The Paint handler draws the grid first, because the grid routine clears the surface, and
' then draws curves from the bodeGain and bodePhase arrays, sample i at a precomputed log-spaced x
' position.
Imports System.Drawing.Drawing2D
Imports System.Numerics
Imports BelbeTia.GlobalVariables

Partial Public Class EvsanorPIDUC
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Every input is reread from the controls on each call and nothing is cached, so a sweep sees
    ''' the values current at each point. S is built as jw, which makes w an angular frequency in
    ''' rad/s. The result holds 20*log10 of the loop magnitude and a phase shifted by 180 degrees.
    ''' </summary>
    Private Function CalculateWcoPhaseGain(ByVal w As Single) As stBode
        Dim Phase As Single
        Dim Gain As Single

        ' The inductor value is scaled by 1e-9 and the DCR by 1e-3, so the reactance and
        ' resistance formulas below work in henries and ohms.
        Dim Inductor As Single = (Device(SelectedDeviceIndex).LoopNumber(_loopNumber).nudInductor * 0.000000001)
        Dim Dcr As Single = Device(SelectedDeviceIndex).LoopNumber(_loopNumber).nudDCR * 0.001

        ' Np divides the switch resistance, the phase inductance and the phase resistance. A value
        ' of zero gives infinite Single results rather than an exception.
        Dim Np As Single = numberOfPhases

        Dim C1 As Single
        Dim C1_esl As Single
        Dim C1_esr As Single
        Dim C1_number As Single = nudBank1Quantity.Value
        Dim C2 As Single
        Dim C2_esl As Single
        Dim C2_esr As Single
        Dim C2_number As Single = nudBank2Quantity.Value
        Dim C3 As Single
        Dim C3_esl As Single
        Dim C3_esr As Single
        Dim C3_number As Single = nudBank3Quantity.Value
        Dim C4 As Single
        Dim C4_esl As Single
        Dim C4_esr As Single
        Dim C4_number As Single = nudBank4Quantity.Value

        ' For an empty bank these values feed nothing: the impedance step below substitutes a
        ' fixed 1e8 real impedance whenever the count is zero.
        If C1_number = 0 Then
            C1 = 0.0000000001
            C1_esl = 0
            C1_esr = 0
        Else
            ' N identical parts in parallel: the capacitance is multiplied by N, and ESL and ESR
            ' are divided by N. For example, 3 parts at 22 become 66e-6 F, and an ESR of 3 becomes
            ' 3e-3/3 = 1e-3 ohm.
            C1 = nudBank1Cap.Value * 0.000001 * C1_number
            C1_esl = (nudBank1ESL.Value * 0.000000000001 / C1_number)
            C1_esr = (nudBank1ESR.Value * 0.001 / C1_number)
        End If

        If C2_number = 0 Then
            C2 = 0.0000000001
            C2_esl = 0
            C2_esr = 0
        Else
            C2 = nudBank2Cap.Value * 0.000001 * C2_number
            C2_esl = (nudBank2ESL.Value * 0.000000000001 / C2_number)
            C2_esr = (nudBank2ESR.Value * 0.001 / C2_number)
        End If

        If C3_number = 0 Then
            C3 = 0.0000000001
            C3_esl = 0
            C3_esr = 0
        Else
            C3 = nudBank3Cap.Value * 0.000001 * C3_number
            C3_esl = (nudBank3ESL.Value * 0.000000000001 / C3_number)
            C3_esr = (nudBank3ESR.Value * 0.001 / C3_number)
        End If

        If C4_number = 0 Then
            C4 = 0.0000000001
            C4_esl = 0
            C4_esr = 0
        Else
            C4 = nudBank4Cap.Value * 0.000001 * C4_number
            C4_esl = (nudBank4ESL.Value * 0.000000000001 / C4_number)
            C4_esr = (nudBank4ESR.Value * 0.001 / C4_number)
        End If

        Dim Rpcb As Single = (nudRpcb.Value * 0.001)
        Dim Lpcb As Single = nudLpcb.Value * 0.000000000001

        Dim Vin As Single = nudVin.Value
        Dim Vout As Single = nudVout.Value

        ' For example, Vin = 12 and Vout = 1.2 give D = 0.1. Vin = 0 makes D non-finite, and that
        ' propagates through Resr and the rest of the model.
        Dim D As Single = Vout / Vin

        ' Both combo boxes need a selection, because a SelectedIndex of -1 cannot index the MOSFET
        ' arrays.
        Dim Rhs As Single = (hsMosfet(cboHsMosfet.SelectedIndex).Rds * 0.001)
        Dim Rls As Single = (lsMosfet(cboLsMosfet.SelectedIndex).Rds * 0.001)
        ' Conduction resistance is weighted by duty and shared across phases. With D = 0.1, Rhs =
        ' 5e-3, Rls = 2e-3 and Np = 2: (0.0005 + 0.0018) / 2 = 1.15e-3 ohm.
        Dim Resr As Single = ((D * Rhs) + ((1 - D) * Rls)) / Np

        ' The per-phase values are divided by Np for the series path. Lpwr and Rpwr keep the
        ' undivided values for the loadline zero.
        Dim Lphase As Single = Inductor / Np
        Dim Rphase As Single = Dcr / Np

        Dim Lpwr As Single = Inductor
        Dim Rpwr As Single = Dcr

        ' A1 sets the Ka scale in the controller, A3 sets the PWM delay and the Gdac_Gpwm ratio,
        ' and B1 sets the Hklimit pole.
        Dim A1 As Double = 24000000
        Dim A2 As Double = A1
        Dim A3 As Double = 96000000
        Dim A4 As Double = 2 * Math.PI * A3

        Dim B1 As Double = 10000000
        Dim B2 As Double = 2 * Math.PI * B1
        ' loadlineBW is multiplied by 1000 and 2*pi, giving the rad/s pole of the loadline filter.
        Dim Fll As Double = 2 * Math.PI * loadlineBW * 1000
        Dim B3 As Double = 1000000
        Dim B4 As Double = 2 * Math.PI * B3

        Dim Iout As Double

        ' With the loadline off, Iout is 0, so Hloadline becomes zero and the inner feedback term
        ' in OpenLoopG collapses to 1.
        If loadlineEn Then
            Iout = loadline * 0.001
        Else
            Iout = 0
        End If

        Dim Td As Double = 0.0000001

        ' Fpz = 1/(Fzr*Td) reduces to Rphase/Lphase. Both are Np-scaled copies of Dcr and the
        ' inductor, so it equals Rpwr/Lpwr = Fzl. The zero and pole in Hloadline therefore cancel
        ' up to rounding.
        Dim Fzr As Double = Lphase / (Rphase * Td)
        Dim Fzl As Double = 1 / (Lpwr / Rpwr)
        Dim Fpz As Double = 1 / (Fzr * Td)
        ' Kpwm * FiLim = 1024 is the fixed front factor of ControllerG.
        Dim Kpwm As Double = 2

        Dim FiLim As Double = 512

        ' Total delay: 10/96e6 is about 104.2 ns, plus 30 ns, plus 1/48e6 at about 20.8 ns, giving
        ' roughly 155 ns. Hcpl uses it as a pure phase lag.
        Dim Tdpwm As Double = (10 / A3)
        Dim Tdac As Double = 0.00000003
        Dim Tdadc As Double = 1 / (2 * A2)
        Dim Td0 As Double = Tdpwm + Tdac + Tdadc

        Dim Blp2 As Double = 10000000
        Dim Flp2 As Double = (2 * Math.PI * Blp2)
        ' lpf1 and lpf2 are only multiplied by 2*pi, with no 1000 factor. A zero value makes
        ' S/Flpf non-finite.
        Dim Flpf1 As Double = 2 * Math.PI * lpf1
        Dim Flpf2 As Double = 2 * Math.PI * lpf2

        Dim CurrentGain As Complex
        Dim Zmodel As Complex
        Dim ExtComp As Complex
        Dim Hclose_ClAFE As Complex
        Dim Gdac_Gpwm As Complex
        Dim Hiff As Complex
        Dim Hcpl As Complex
        Dim Hlp2 As Complex
        Dim Hlpf1 As Complex
        Dim Hlpf2 As Complex
        Dim CompHidenDelay As Complex
        Dim Hloadline As Complex
        Dim Hklimit As Complex
        Dim Hd0 As Complex
        Dim S As Complex
        Dim Vout_Iz As Complex
        Dim Iout_Iz As Complex
        Dim Iz_Io As Complex
        Dim IzIzo As Complex
        Dim Iz_Vout As Complex
        Dim VoutIzo As Complex
        Dim Cmp As Complex
        Dim Csource As Complex
        Dim Zc1 As Complex
        Dim Zc2 As Complex
        Dim ControllerG As Complex
        Dim InnerG As Complex
        Dim OpenLoopG As Complex
        S = New Complex(0, w)

        'PID
        Dim Ka As Complex = New Complex(1 / A1, 0)
        Kp = Kp  'the code is used the fix gain of controller because the controller gain is design based on plant, we only using fix gain DSP
        Dim Kint As Complex
        Kint = New Complex()
        ' Since Kint = Ka/ki, kint2 = 1/(S*Ka/ki) = ki*A1/(jw). For example, ki = 1 at w =
        ' 2*pi*10k gives about 382 at -90 degrees. The derivative term is jw*Kd/A1.
        Kint = Ka / ki
        Dim kdea As Complex
        kdea = New Complex()
        kdea = Ka * Kd
        Dim kint2 As Complex
        kint2 = New Complex()
        kint2 = (1 / (S * Kint))
        Dim kdea2 As Complex
        kdea2 = New Complex()
        kdea2 = S * kdea
        Cmp = Kp + kint2 + kdea2

        ' First-order low-pass: its magnitude is 1 at low w and 1/sqrt(2) at w = Flpf1.
        Hlpf1 = 1 / (1 + S / Flpf1)
        Hlpf2 = 1 / (1 + S / Flpf2)

        ' The series path from the switching node: conduction plus phase resistance, with
        ' reactance w*Lphase.
        Iz_Io = New Complex(Resr + Rphase, w * Lphase)

        ' A zero-count bank becomes 1e8 real ohms. In the parallel combination below it barely
        ' changes the other bank while that bank's impedance is far smaller.
        If (C1_number = 0) Then
            Iz_Vout = New Complex(100000000, 0)
        Else
            ' Bank impedance is ESR + jw*ESL + 1/(jw*C). It is capacitive below the self-resonance
            ' and inductive above it.
            Iz_Vout = C1_esr + S * (C1_esl) + (1 / (S * (C1)))
        End If

        If (C2_number = 0) Then
            VoutIzo = New Complex(100000000, 0)
        Else
            VoutIzo = C2_esr + S * (C2_esl) + (1 / (S * (C2)))
        End If

        If (C3_number = 0) Then
            Vout_Iz = New Complex(100000000, 0)
        Else
            Vout_Iz = C3_esr + S * (C3_esl) + (1 / (S * (C3)))
        End If

        If (C4_number = 0) Then
            Iout_Iz = New Complex(100000000, 0)
        Else
            Iout_Iz = C4_esr + S * (C4_esl) + (1 / (S * (C4)))
        End If

        ' Zc1 is bank 1 in parallel with bank 2, and Zc2 is bank 3 in parallel with bank 4. If
        ' both banks of a pair are empty, the pair is 5e7 ohms.
        Zc1 = (Iz_Vout * VoutIzo / (Iz_Vout + VoutIzo))
        Zc2 = (Vout_Iz * Iout_Iz / (Vout_Iz + Iout_Iz))
        ExtComp = New Complex(Rpcb, w * Lpcb)
        ' The network is a ladder: Iz_Io in series, Zc1 shunt, ExtComp in series, Zc2 shunt.
        ' Algebraically Zmodel is the ratio of the Zc2 node voltage to the source voltage.
        Zmodel = Zc1 * Zc2 / ((ExtComp + Zc2) * (Iz_Io + Zc1) + Iz_Io * Zc1) 'pcb model calculation

        ' Csource equals 1/(Iz_Io + Zc1 || (ExtComp + Zc2)), the current drawn from the source per
        ' volt.
        Csource = (Zc1 + ExtComp + Zc2) / (Iz_Io * (Zc1 + ExtComp + Zc2) + Zc1 * (ExtComp + Zc2))

        ' Because Fzl and Fpz coincide, this is effectively Iout * Fll/(Fll + S), a single pole
        ' scaled by the loadline setting.
        Hloadline = Iout * ((1 + (S / Fzl)) / (1 + (S / Fpz))) * (Fll / (Fll + S)) 'loadline filter for stability control

        ' This expression equals Zc2 || (ExtComp + Iz_Io || Zc1), the impedance seen at the Zc2
        ' node with the source shorted.
        CurrentGain = Zc2 * (ExtComp * (Iz_Io + Zc1) + Iz_Io * Zc1) / ((Zc2 + ExtComp) * (Iz_Io + Zc1) + Iz_Io * Zc1) 'sense path
        Hiff = (1 - CurrentGain / Zc2) * Zc1 / (Zc1 + Iz_Io) 'feedfoward path, but unavailable for driving cname.... mix signal
        ' cos - j*sin equals e^(-jw*Td0), with unit magnitude and a lag of w*Td0 radians. At w =
        ' 2*pi*1e6 that is about 0.97 rad, or 56 degrees.
        Hcpl = New Complex(Math.Cos(w * Td0), -Math.Sin(w * Td0))
        Hd0 = New Complex(1 / Vout, 0)
        Hklimit = (B2 / (B2 + S))
        Hlp2 = (Flp2 / (Flp2 + S))
        ' A real ratio. For example, Fsw = 500 gives 5e5/96e6, about 0.0052.
        Gdac_Gpwm = New Complex(Fsw * 1000 / A3, 0)

        ControllerG = (Kpwm * FiLim) * Hcpl * Hlp2 * Hklimit * Hlpf1 * Hlpf2 * Cmp
        ' With G = ControllerG*Gdac_Gpwm*Vin, the result is G*Zmodel/(1 + G*Csource*Hloadline).
        ' The inner loadline loop is closed first, and the outer loop gain is taken through the
        ' network.
        OpenLoopG = ControllerG * Gdac_Gpwm * Vin * Zmodel / (1 + ControllerG * Gdac_Gpwm * Vin * Csource * Hloadline)

        ' Atan2 returns a value in (-180, 180] degrees after conversion.
        Phase = Math.Atan2(OpenLoopG.Imaginary, OpenLoopG.Real) * (180 / Math.PI)

        ' Given that range, this equals the phase of -OpenLoopG. For example, -135 becomes 45 and
        ' 30 becomes -150. The -360 bound is never the deciding test.
        If (Phase <= 0 And Phase >= -360) Then
            Phase = Phase + 180
        Else
            Phase = Phase - 180
        End If

        ' A zero magnitude gives negative infinity dB.
        Gain = 20 * Math.Log10(Complex.Abs(OpenLoopG))
        Dim Bode As stBode

        Bode.Phase = Phase
        Bode.Gain = Gain

        Return Bode
    End Function

    ''' <summary>
    ''' Rebuilds the same model as CalculateWcoPhaseGain for angular frequency w. It writes
    ''' |CurrentGain| to ZoutOL(index) and the closed-loop output impedance magnitude to
    ''' ZoutGain(index). The two maxima only ever grow here, so they hold the largest value seen
    ''' since something else last set them.
    ''' </summary>
    Private Sub CalculateZout(ByVal index As Integer, ByVal w As Single)
        Dim Lpwr As Single
        Dim Rpwr As Single
        ' _loopNumber 0 selects entry 0 and any other value selects entry 1, whereas
        ' CalculateWcoPhaseGain indexes by _loopNumber directly.
        If _loopNumber = 0 Then
            Lpwr = Device(SelectedDeviceIndex).LoopNumber(0).nudInductor * 0.000000001
            Rpwr = Device(SelectedDeviceIndex).LoopNumber(0).nudDCR * 0.001
        Else
            Lpwr = Device(SelectedDeviceIndex).LoopNumber(1).nudInductor * 0.000000001
            Rpwr = Device(SelectedDeviceIndex).LoopNumber(1).nudDCR * 0.001
        End If


        Dim Np As Single = numberOfPhases

        Dim C1 As Single
        Dim C1_esl As Single
        Dim C1_esr As Single
        Dim C1_number As Single = nudBank1Quantity.Value
        Dim C2 As Single
        Dim C2_esl As Single
        Dim C2_esr As Single
        Dim C2_number As Single = nudBank2Quantity.Value
        Dim C3 As Single
        Dim C3_esl As Single
        Dim C3_esr As Single
        Dim C3_number As Single = nudBank3Quantity.Value
        Dim C4 As Single
        Dim C4_esl As Single
        Dim C4_esr As Single
        Dim C4_number As Single = nudBank4Quantity.Value

        If C1_number = 0 Then
            C1 = 0.0000000001
            C1_esl = 0
            C1_esr = 0
        Else
            C1 = nudBank1Cap.Value * 0.000001 * C1_number
            C1_esl = (nudBank1ESL.Value * 0.000000000001 / C1_number)
            C1_esr = (nudBank1ESR.Value * 0.001 / C1_number)
        End If

        If C2_number = 0 Then
            C2 = 0.0000000001
            C2_esl = 0
            C2_esr = 0
        Else
            C2 = nudBank2Cap.Value * 0.000001 * C2_number
            C2_esl = (nudBank2ESL.Value * 0.000000000001 / C2_number)
            C2_esr = (nudBank2ESR.Value * 0.001 / C2_number)
        End If

        If C3_number = 0 Then
            C3 = 0.0000000001
            C3_esl = 0
            C3_esr = 0
        Else
            C3 = nudBank3Cap.Value * 0.000001 * C3_number
            C3_esl = (nudBank3ESL.Value * 0.000000000001 / C3_number)
            C3_esr = (nudBank3ESR.Value * 0.001 / C3_number)
        End If

        If C4_number = 0 Then
            C4 = 0.0000000001
            C4_esl = 0
            C4_esr = 0
        Else
            C4 = nudBank4Cap.Value * 0.000001 * C4_number
            C4_esl = (nudBank4ESL.Value * 0.000000000001 / C4_number)
            C4_esr = (nudBank4ESR.Value * 0.001 / C4_number)
        End If

        Dim Rpcb As Single = (nudRpcb.Value * 0.001)
        Dim Lpcb As Single = nudLpcb.Value * 0.000000000001

        Dim Vin As Single = nudVin.Value
        Dim Vout As Single = nudVout.Value

        Dim D As Single = Vout / Vin

        Dim Rhs As Single = (hsMosfet(cboHsMosfet.SelectedIndex).Rds * 0.001)
        Dim Rls As Single = (lsMosfet(cboLsMosfet.SelectedIndex).Rds * 0.001)
        Dim Resr As Single = ((D * Rhs) + ((1 - D) * Rls)) / Np

        Dim Lphase As Single = Lpwr / Np
        Dim Rphase As Single = Rpwr / Np

        Dim PowerInductance As Single = Lpwr
        Dim PowerResistance As Single = Rpwr

        Dim A1 As Double = 24000000
        Dim A2 As Double = A1
        Dim A3 As Double = 96000000
        Dim A4 As Double = 2 * Math.PI * A3

        Dim B1 As Double = 10000000
        Dim B2 As Double = 2 * Math.PI * B1
        Dim Fll As Double = 2 * Math.PI * loadlineBW * 1000
        Dim B3 As Double = 1000000
        Dim B4 As Double = 2 * Math.PI * B3

        Dim Iout As Double

        If loadlineEn Then
            Iout = loadline * 0.001
        Else
            Iout = 0
        End If

        Dim Td As Double = 0.0000001

        Dim Fzr As Double = Lphase / (Rphase * Td)
        Dim Fzl As Double = 1 / (PowerInductance / PowerResistance)
        Dim Fpz As Double = 1 / (Fzr * Td)
        Dim Kpwm As Double = 2

        Dim FiLim As Double = 512

        Dim Tdpwm As Double = (10 / A3)
        Dim Tdac As Double = 0.00000003
        Dim Tdadc As Double = 1 / (2 * A2)
        Dim Td0 As Double = Tdpwm + Tdac + Tdadc

        Dim Blp2 As Double = 10000000
        Dim Flp2 As Double = (2 * Math.PI * Blp2)
        Dim Flpf1 As Double = 2 * Math.PI * lpf1
        Dim Flpf2 As Double = 2 * Math.PI * lpf2

        Dim CurrentGain As Complex
        Dim Zmodel As Complex
        Dim ExtComp As Complex
        Dim Hclose_ClAFE As Complex
        Dim Gdac_Gpwm As Complex
        Dim Hiff As Complex
        Dim Hcpl As Complex
        Dim Hlp2 As Complex
        Dim Hlpf1 As Complex
        Dim Hlpf2 As Complex
        Dim CompHidenDelay As Complex
        Dim Hloadline As Complex
        Dim Hklimit As Complex
        Dim Hd0 As Complex
        Dim S As Complex
        Dim Vout_Iz As Complex
        Dim Iout_Iz As Complex
        Dim Iz_Io As Complex
        Dim IzIzo As Complex
        Dim Iz_Vout As Complex
        Dim VoutIzo As Complex
        Dim Cmp As Complex
        Dim Csource As Complex
        Dim Zc1 As Complex
        Dim Zc2 As Complex
        Dim ControllerG As Complex
        Dim InnerG As Complex
        Dim OpenLoopG As Complex
        S = New Complex(0, w)

        'PID
        Dim Ka As Complex = New Complex(1 / A1, 0)
        Kp = Kp 'the code is used the fix gain of controller because the controller gain is design based on plant, we only using fix gain DSP
        Dim Kint As Complex
        Kint = New Complex()
        Kint = Ka / ki
        Dim kdea As Complex
        kdea = New Complex()
        kdea = Ka * Kd
        Dim kint2 As Complex
        kint2 = New Complex()
        kint2 = (1 / (S * Kint))
        Dim kdea2 As Complex
        kdea2 = New Complex()
        kdea2 = S * kdea
        Cmp = Kp + kint2 + kdea2

        Hlpf1 = 1 / (1 + S / Flpf1)
        Hlpf2 = 1 / (1 + S / Flpf2)


        ' Same series path as in CalculateWcoPhaseGain, built from the Lpwr and Rpwr selected
        ' above.
        Iz_Io = New Complex(Resr + Rphase, w * Lphase)

        If (C1_number = 0) Then
            Iz_Vout = New Complex(100000000, 0)
        Else
            Iz_Vout = C1_esr + S * (C1_esl) + (1 / (S * (C1)))
        End If

        If (C2_number = 0) Then
            VoutIzo = New Complex(100000000, 0)
        Else
            VoutIzo = C2_esr + S * (C2_esl) + (1 / (S * (C2)))
        End If

        If (C3_number = 0) Then
            Vout_Iz = New Complex(100000000, 0)
        Else
            Vout_Iz = C3_esr + S * (C3_esl) + (1 / (S * (C3)))
        End If

        If (C4_number = 0) Then
            Iout_Iz = New Complex(100000000, 0)
        Else
            Iout_Iz = C4_esr + S * (C4_esl) + (1 / (S * (C4)))
        End If

        ' Bank pairs in parallel. An empty bank's 1e8 ohms leaves its partner nearly unchanged.
        Zc1 = (Iz_Vout * VoutIzo / (Iz_Vout + VoutIzo))
        Zc2 = (Vout_Iz * Iout_Iz / (Vout_Iz + Iout_Iz))
        ExtComp = New Complex(Rpcb, w * Lpcb)   'impedance PCB
        Zmodel = Zc1 * Zc2 / ((ExtComp + Zc2) * (Iz_Io + Zc1) + Iz_Io * Zc1) 'pcb model calculation

        Csource = (Zc1 + ExtComp + Zc2) / (Iz_Io * (Zc1 + ExtComp + Zc2) + Zc1 * (ExtComp + Zc2))

        Hloadline = Iout * ((1 + (S / Fzl)) / (1 + (S / Fpz))) * (Fll / (Fll + S))
        CurrentGain = Zc2 * (ExtComp * (Iz_Io + Zc1) + Iz_Io * Zc1) / ((Zc2 + ExtComp) * (Iz_Io + Zc1) + Iz_Io * Zc1) ' sensepath
        Hiff = (1 - CurrentGain / Zc2) * Zc1 / (Zc1 + Iz_Io) 'feedfoward path, but unavailable for driving cname.... mix signal
        Hcpl = New Complex(Math.Cos(w * Td0), -Math.Sin(w * Td0))
        Hd0 = New Complex(1 / Vout, 0)
        Hklimit = (B2 / (B2 + S))
        Hlp2 = (Flp2 / (Flp2 + S))
        Gdac_Gpwm = New Complex(Fsw * 1000 / A3, 0)

        ControllerG = (Kpwm * FiLim) * Hcpl * Hlp2 * Hklimit * Hlpf1 * Hlpf2 * Cmp

        ' CurrentGain is the network's passive impedance at the Zc2 node, so this stores the
        ' open-loop output impedance magnitude.
        ZoutOL(index) = Complex.Abs(CurrentGain) 'open loop impedance
        If ZoutOL(index) > ZoutOLMax Then ZoutOLMax = ZoutOL(index)

        Dim ZoutNum As Complex
        ZoutNum = New Complex()
        Dim ZoutDen As Complex
        ZoutDen = New Complex()
        Dim Zout As Complex
        Zout = New Complex()

        ' With G = Gdac_Gpwm*ControllerG*Vin and the loadline off (Hloadline = 0), this reduces to
        ' Zout = CurrentGain/(1 + Zmodel*G): the passive impedance divided by one plus the loop
        ' gain.
        ZoutNum = CurrentGain + Hiff * Zmodel * Gdac_Gpwm * ControllerG * Hloadline * Vin + Csource * Gdac_Gpwm * ControllerG * Hloadline * Vin * CurrentGain
        ZoutDen = Zmodel * Gdac_Gpwm * ControllerG * Vin + Csource * Gdac_Gpwm * ControllerG * Hloadline * Vin + 1
        Zout = ZoutNum / ZoutDen

        ' Only the magnitude is kept, and the phase of Zout is discarded.
        ZoutGain(index) = Complex.Abs(Zout) 'impedance transfer function calculation
        If ZoutGain(index) > ZoutMax Then ZoutMax = ZoutGain(index)

    End Sub

    ''' <summary>
    ''' The grid must be drawn before the curves because DrawGridLines clears the surface to white.
    ''' </summary>
    Private Sub picBodePlot_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles picBodePlot.Paint
        MyBase.OnPaint(e)

        e.Graphics.SmoothingMode = SmoothingMode.AntiAlias

        DrawGridLines(e.Graphics)
        DrawPhaseGainCurve(e.Graphics)
    End Sub

    ''' <summary>
    ''' The plot area is inset by 35 left, 40 right, 35 bottom and 20 top. Vertically it has ten
    ''' divisions, labelled -50 to 50 dB on the left and -180 to 180 degrees on the right.
    ''' Horizontally it spans three log decades labelled 1K to 1M.
    ''' </summary>
    Private Sub DrawGridLines(ByVal gBode As Graphics)
        Dim PadLeft As Single = 35
        Dim PadRight As Single = 40
        Dim PadBottom As Single = 35
        Dim PadTop As Single = 20

        Dim BodeHeight As Single
        Dim BodeWidth As Single
        Dim DecadeWidth As Single
        Dim DottedDashValues(1) As Single
        DottedDashValues(0) = 3
        DottedDashValues(1) = 3
        Dim DotHpen As Pen
        DotHpen = New Pen(Color.DimGray, 1)
        DotHpen.DashStyle = Drawing2D.DashStyle.Custom
        DotHpen.DashPattern = DottedDashValues

        Dim DotHpenRed As Pen
        DotHpenRed = New Pen(Color.Red, 1)
        DotHpenRed.DashStyle = Drawing2D.DashStyle.Custom
        DotHpenRed.DashPattern = DottedDashValues
        Dim Hpen As New Pen(Color.DarkGray, 1)
        Dim HpenX As New Pen(Color.Gray, 1)

        Dim DarkGridPen As New Pen(Color.Black, 1)
        Dim LineCount As Integer
        Dim LineSpacing As Integer
        Dim LineSpacingX As Integer
        Dim Lx As Integer
        Dim Ly As Integer
        Dim FontArial8 As New Font("Arial", 8, FontStyle.Regular)
        Dim FontArial8Bold As New Font("Arial", 8, FontStyle.Regular)
        Dim FontArial9Bold As New Font("Arial", 9, FontStyle.Bold)
        Dim LineBodeAlignX As Integer
        Dim DecadeAlignX As Integer
        Dim TextFormat As New StringFormat
        TextFormat.Alignment = StringAlignment.Center
        TextFormat.LineAlignment = StringAlignment.Center
        gBode.Clear(Color.White)
        gBode.DrawLine(DarkGridPen, PadLeft, PadTop, picBodePlot.Width - PadRight, PadTop)
        gBode.DrawLine(DarkGridPen, PadLeft, picBodePlot.Height - PadBottom, picBodePlot.Width - PadRight, picBodePlot.Height - PadBottom)
        gBode.DrawLine(DarkGridPen, PadLeft, picBodePlot.Height - PadBottom, PadLeft, PadTop)
        gBode.DrawLine(DarkGridPen, picBodePlot.Width - PadRight, PadTop, picBodePlot.Width - PadRight, picBodePlot.Height - PadBottom)
        BodeHeight = picBodePlot.Height - (PadBottom + PadTop)
        BodeWidth = picBodePlot.Width - (PadLeft + PadRight)
        ' The spacings are stored as Integer, so the division results are rounded to whole pixels
        ' before the labels and lines step by them.
        LineSpacing = BodeHeight / 10
        LineSpacingX = BodeWidth / 3
        Ly = picBodePlot.Height - PadBottom
        ' Eleven labels run from -50 at the bottom to 50 at the top. Negative labels start 4
        ' pixels further left than the others.
        For LineCount = -5 To 5
            If (LineCount < 0) Then
                gBode.DrawString(LineCount * 10, FontArial8, Brushes.Green, 13, Ly - 6)
            Else
                gBode.DrawString(LineCount * 10, FontArial8, Brushes.Green, 17, Ly - 6)
            End If
            Ly -= LineSpacing

        Next

        gBode.DrawString("Bode Plot", FontArial9Bold, Brushes.Black, PadLeft + CInt(BodeWidth / 2) - 30, 3)

        ' Rotation is applied first and the translation appended, so the text reads bottom-to-top
        ' centred at x = 9. ResetTransform stops the rotation from affecting later drawing.
        gBode.RotateTransform(270)
        gBode.TranslateTransform(9, PadTop + CInt(BodeHeight / 2), MatrixOrder.Append)
        gBode.DrawString("Gain (dB)", FontArial8, Brushes.Green, 0, 0, TextFormat)
        gBode.ResetTransform()
        gBode.RotateTransform(90)
        gBode.TranslateTransform(picBodePlot.Width - 10, PadTop + CInt(BodeHeight / 2), MatrixOrder.Append)
        gBode.DrawString("Phase (deg)", FontArial8, Brushes.Magenta, 0, 0, TextFormat)
        gBode.ResetTransform()

        Ly = picBodePlot.Height - PadBottom
        For LineCount = -5 To 5
            ' Steps of 36 map the ten divisions onto -180 to 180 degrees.
            gBode.DrawString(LineCount * 36, FontArial8, Brushes.Magenta, picBodePlot.Width - PadRight + 3, Ly - 6)
            Ly -= LineSpacing
        Next

        DecadeWidth = BodeWidth / 3
        LineBodeAlignX = PadLeft + DecadeWidth
        ' Two major decade lines fall at one third and two thirds of the width; the frame supplies
        ' the outer ends.
        For LineCount = 0 To 1
            gBode.DrawLine(HpenX, LineBodeAlignX, picBodePlot.Height - PadBottom, LineBodeAlignX, PadTop)

            LineBodeAlignX += CInt(DecadeWidth)
        Next

        For Lx = 0 To 2
            DecadeAlignX = PadLeft + CInt(DecadeWidth * Lx)

            For LineCount = 2 To 9
                ' Minor lines sit at log10(n) of a decade for n = 2 to 9. With a decade of 108
                ' pixels, n = 2 lands about 33 pixels in.
                LineBodeAlignX = DecadeAlignX + CInt(Math.Log10(LineCount) * DecadeWidth)
                gBode.DrawLine(Hpen, LineBodeAlignX, picBodePlot.Height - PadBottom, LineBodeAlignX, PadTop)

            Next
        Next

        Lx = PadLeft - 6
        Ly = picBodePlot.Height - PadBottom + 5
        For LineCount = 0 To 2
            ' Labels read 1K, 10K and 100K, and each step is 3 pixels short of a decade.
            gBode.DrawString(10 ^ LineCount & "K", FontArial8, Brushes.Black, Lx, Ly)

            Lx += LineSpacingX - 3
        Next

        'draw 1Mhz markup
        gBode.DrawString("1M", FontArial8, Brushes.Black, Lx, Ly)
        gBode.DrawString("Freq (Hz)", FontArial8Bold, Brushes.Black, PadLeft + CInt(BodeWidth / 2) - 20, Ly + 10)

        Dim pt1 As Point = New Point(PadLeft + 3, picBodePlot.Height - PadBottom)
        Dim pt2 As Point = New Point(picBodePlot.Width - PadRight - 3, picBodePlot.Height - PadBottom)

        Dim pt3 As Point = New Point(pt1.X, pt1.Y - LineSpacing)
        Dim pt4 As Point = New Point(pt2.X, pt1.Y - LineSpacing)

        ' Nine dotted horizontal lines are drawn, and the fifth, on the middle row, uses the red
        ' pen.
        For LineCount = 1 To 9
            If (LineCount = 5) Then
                gBode.DrawLine(DotHpenRed, pt3, pt4)

            Else
                gBode.DrawLine(DotHpen, pt3, pt4)

            End If

            pt3.Y -= LineSpacing
            pt4.Y -= LineSpacing

        Next

        ' Only the GDI objects created here are disposed; the Graphics belongs to the paint event.
        DotHpen.Dispose()
        DotHpenRed.Dispose()
        Hpen.Dispose()
        HpenX.Dispose()
        DarkGridPen.Dispose()
        FontArial8.Dispose()
        FontArial8Bold.Dispose()
        FontArial9Bold.Dispose()
        TextFormat.Dispose()
    End Sub

    ''' <summary>
    ''' Maps the samples bodeGain(i) and bodePhase(i) for i = 0 to 269 onto log-spaced x positions.
    ''' Each is drawn as a path of straight segments, one for gain and one for phase.
    ''' </summary>
    Public Sub DrawPhaseGainCurve(ByVal gBode As Drawing.Graphics)
        Dim PadLeft As Single = 35
        Dim PadRight As Single = 40
        Dim PadBottom As Single = 35
        Dim PadTop As Single = 20
        Dim BodeHeight As Single
        Dim BodeWidth As Single
        Dim LineX As Integer
        Dim LineCount As Integer
        Dim LineSpacingX As Single

        BodeHeight = picBodePlot.Height - (PadTop + PadBottom)
        BodeWidth = picBodePlot.Width - (PadLeft + PadRight)
        ' HPoints has 271 slots. The loops below fill indices 0 to 269, and the curve loops read
        ' no further.
        Dim PixelsPerBodeX As Single = BodeWidth / (3 * 90)
        Dim HPoints(3 * 90) As Integer
        Dim DecadeIncrement As Integer
        Dim SubDecadeIncrement As Integer
        Dim DecadeCount As Integer
        LineSpacingX = BodeWidth / 3
        DecadeCount = 0
        For DecadeIncrement = 0 To 2
            LineX = PadLeft + Math.Round(LineSpacingX * DecadeIncrement)
            HPoints(DecadeCount) = LineX
            DecadeCount += 1
            For SubDecadeIncrement = 1 To 89
                ' Each decade has its start plus 89 points at log10(1 + k/10), which are 1.1 to
                ' 9.9 times the decade start. For example, k = 9 places the point 0.279 of a
                ' decade in.
                HPoints(DecadeCount) = LineX + Math.Round(Math.Log10(1 + (SubDecadeIncrement / 10)) * LineSpacingX)
                DecadeCount += 1
            Next
        Next
        'GAIN PLOT
        Dim PixelsPerBodeY As Single = BodeHeight / (100)
        Dim HPointPrev As Single
        Dim HPointNext As Single
        Dim YPrevious As Single
        Dim YCurrent As Single
        Dim GainPath As GraphicsPath
        Dim BoundsGood As Boolean
        HPointPrev = HPoints(0)
        HPointNext = HPoints(1)
        ' y = (50 - gain) * BodeHeight/100 + PadTop places 50 dB at the top and -50 at the bottom.
        ' With BodeHeight 200, 0 dB maps to y = 120.
        YPrevious = ((50 - bodeGain(0)) * PixelsPerBodeY) + PadTop
        YCurrent = ((50 - bodeGain(1)) * PixelsPerBodeY) + PadTop
        GainPath = New GraphicsPath
        ' A segment is added only when both ends lie strictly inside the plot. AddLine joins each
        ' new segment to the current figure's last point, so a skipped stretch is bridged by a
        ' straight line.
        BoundsGood = (((YPrevious > PadTop) And (YCurrent > PadTop)) And (((YPrevious < (picBodePlot.Height - PadBottom)) And (YCurrent < (picBodePlot.Height - PadBottom)))))
        If (BoundsGood) Then
            GainPath.AddLine(HPointPrev, YPrevious, HPointNext, YCurrent)
        End If
        ' The loop runs from 1 to 268 and reads sample LineCount + 1. YCurrent is carried into
        ' YPrevious, so each sample is mapped once.
        For LineCount = 1 To 3 * 90 - 2
            HPointPrev = HPoints(LineCount)
            HPointNext = HPoints(LineCount + 1)
            YPrevious = YCurrent
            YCurrent = ((50 - bodeGain(LineCount + 1)) * PixelsPerBodeY) + PadTop
            BoundsGood = (((YPrevious > PadTop) And (YCurrent > PadTop)) And (((YPrevious < (picBodePlot.Height - PadBottom)) And (YCurrent < (picBodePlot.Height - PadBottom)))))
            If (BoundsGood) Then
                GainPath.AddLine(HPointPrev, YPrevious, HPointNext, YCurrent)
            End If
        Next

        Dim hpen As Pen = New Pen(Color.Green, 2)
        gBode.DrawPath(hpen, GainPath)

        'PHASE PLOT
        PixelsPerBodeY = BodeHeight / (360)
        HPointPrev = HPoints(0)
        HPointNext = HPoints(1)
        ' y = (180 - phase) * BodeHeight/360 + PadTop places 180 degrees at the top. With
        ' BodeHeight 200, a phase of 45 maps to y = 95.
        YPrevious = ((180 - bodePhase(0)) * PixelsPerBodeY) + PadTop
        YCurrent = ((180 - bodePhase(1)) * PixelsPerBodeY) + PadTop
        Dim PhasePath As GraphicsPath = New GraphicsPath
        ' Any phase above -180 already maps above the bottom edge, so only the top edge is tested
        ' here.
        If ((YPrevious > PadTop) And (YCurrent > PadTop)) Then
            PhasePath.AddLine(HPointPrev, YPrevious, HPointNext, YCurrent)
        End If
        For LineCount = 1 To 3 * 90 - 2
            HPointPrev = HPoints(LineCount)
            HPointNext = HPoints(LineCount + 1)
            YPrevious = YCurrent
            YCurrent = ((180 - bodePhase(LineCount + 1)) * PixelsPerBodeY) + PadTop
            If ((YPrevious > PadTop) And (YCurrent > PadTop)) Then
                PhasePath.AddLine(HPointPrev, YPrevious, HPointNext, YCurrent)
            End If
        Next

        Dim dashValues(1) As Single
        dashValues(0) = 6
        dashValues(1) = 2

        ' A magenta dash pattern of 6 on and 2 off distinguishes the phase curve from the solid
        ' green gain curve.
        Dim ptwopen As Pen = New Pen(Color.Magenta, 2)
        ptwopen.DashStyle = Drawing2D.DashStyle.Custom
        ptwopen.DashPattern = dashValues

        gBode.DrawPath(ptwopen, PhasePath)

        hpen.Dispose()
        GainPath.Dispose()
        ptwopen.Dispose()
        PhasePath.Dispose()

    End Sub

End Class
