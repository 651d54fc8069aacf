' Computes, for one angular frequency w in rad/s, the small-signal loop gain and the output
' impedance of a multiphase buck power stage under digital PID control. Component values come from
' this control's numeric inputs and from the selected device's loop settings.
' CalculateWcoPhaseGain models the switch and inductor path, the capacitor banks, the PCB path,
' the loadline, the delays and the compensator, and returns the loop's shifted phase and its gain
' in dB. CalculateZout builds a similar model, using MOSFET resistances picked in the combo boxes,
' and writes the open-loop and closed-loop |Zout| into ZoutOL and ZoutGain at the given index.
' ZoutOLMax and ZoutMax only ever rise in this code, so they hold the peak across every frequency
' passed in.
Imports System.Numerics
Imports System.Math

Partial Public Class SaddlebackPIDUC
    Inherits System.Windows.Forms.UserControl

#Region "Purpose"

    'Calculate bode plots and Zout

#End Region

    'PROPERTIES

    'VARIABLES

    'CONTROLS

    Private Function CalculateWcoPhaseGain(w As Single) As stBode

        ' Carries the result out of the Try block; only Phase and Gain are filled.
        Dim wco As New stBode

        ' The handler rethrows, so any exception reaches the caller with its stack trace
        ' unchanged.
        Try

            ' s = jw, the Laplace variable on the imaginary axis.
            Dim s As New Numerics.Complex(0, w)

            Dim usergain_phase As Single
            Dim usergain_mag As Single

            'Initialize all local variables
            Dim Vin As Single = CSng(nudVin.Value)              'Input voltage
            Dim Vout As Single = CSng(nudVout.Value)            'Output voltage
            ' The scaling means the stored inductor value is in nH and the DCR (next line) is in
            ' mΩ.
            Dim Lout As Single = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(_loopNumber).nudInductor * 0.000000001        'Inductor (in Henries)
            Dim Rind As Single = CSng(GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(_loopNumber).nudDCR * 0.001) 'Inductor DCR
            Dim numberOfPhase As Single = numberOfPhases
            ' Fixed on-resistances of 2.97 mΩ and 1.08 mΩ are used here, whereas CalculateZout
            ' reads them from the selected MOSFETs.
            Dim Rhs As Single = 2.97 * 0.001              'High side FET ON resistance
            Dim Rls As Single = 1.08 * 0.001              'Low side FET ON resistance

            ' Bank capacitance is multiplied by quantity and ESL/ESR divided by it, as for
            ' identical parts in parallel; e.g. 4 × 22 µF at 1 mΩ gives 88 µF and 0.25 mΩ.
            Dim C1 As Single, ESL1 As Single, ESR1 As Single, qty1 As Single = CSng(nudBank1Quantity.Value)              'Bank 1
            Dim qty2 As Single = CSng(nudBank2Quantity.Value)                                                           'Bank 2
            Dim C2 As Single, ESL2 As Single, ESR2 As Single
            Dim C12 As Single, ESL12 As Single, ESR12 As Single
            Dim C3 As Single, ESL3 As Single, ESR3 As Single, qty3 As Single = CSng(nudBank3Quantity.Value)              'Bank 3
            ' Bulk values stay per-part here; the quantity is applied when Zbulk is built.
            Dim C4 As Single = CSng(nudBank4Cap.Value * 0.000001), ESL4 As Single = CSng(nudBank4ESL.Value * 0.000000000001), ESR4 As Single = CSng(nudBank4ESR.Value * 0.001), qty4 As Single = CSng(nudBank4Quantity.Value)         'Bulk Cap

            'Initialize unknown component values in the board (can be filled at a later stage)
            Dim Rpar12 As Single = 0
            Dim Lpar12 As Single = 0
            Dim Rpar3 As Single = 0
            Dim Lpar3 As Single = 0

            Dim Rpcb As Single = CSng(nudRpcb.Value * 0.001)
            Dim Lpcb As Single = CSng(nudLpcb.Value * 0.000000000001)

            Dim Ifh As Double

            ' Loadline is entered in mΩ; a disabled loadline zeroes Hloadline, which removes the
            ' Hdeli feedback term from every denominator below.
            If loadlineEn = True Then
                Ifh = Me.loadline * 0.001
            Else
                Ifh = 0.0R
            End If

            'Device specific
            Dim ESRdiv As Double = 0.00000022
            Dim ESLdiv As Double = Lout / (Rind * ESRdiv)
            ' A 48 MHz clock sets the ADC delay and the integrator period Tclk; 96 MHz sets the
            ' reference delay.
            Dim Ifsw As Double = 48000000.0
            Dim IFsl As Double = 96000000.0
            Dim MaxDis As Double = IFsl

            'Bank1 - All components and parasitics are per cap
            If qty1 = 0 Then
                ' An empty bank gets 0.1 nF and zero parasitics, so its 1/(sC) is large and the
                ' bank acts nearly open; at 100 kHz that is about 15.9 kΩ.
                C1 = 0.0000000001
                ESL1 = 0.0
                ESR1 = 0.0
            Else
                C1 = CSng(nudBank1Cap.Value * 0.000001 * qty1)
                ESL1 = CSng(nudBank1ESL.Value * 0.000000000001 / qty1)
                ESR1 = CSng(nudBank1ESR.Value * 0.001 / qty1)
            End If

            'Bank2 - All components and parasitics are per cap
            If qty2 = 0 Then
                C2 = 0.0000000001
                ESL2 = 0.0
                ESR2 = 0.0
            Else
                C2 = CSng(nudBank2Cap.Value * 0.000001 * qty2)
                ESL2 = CSng(nudBank2ESL.Value * 0.000000000001 / qty2)
                ESR2 = CSng(nudBank2ESR.Value * 0.001 / qty2)
            End If

            'Bank 1 and 2 combined
            C12 = C1 + C2
            ' With both banks fitted, ESL and ESR combine in parallel, e.g. 0.25 mΩ and 0.5 mΩ
            ' give 0.167 mΩ; otherwise the sum works because the empty bank's parasitics are zero.
            If qty1 <> 0 And qty2 <> 0 Then
                ESL12 = 1 / (1 / ESL1 + 1 / ESL2)
                ESR12 = 1 / (1 / ESR1 + 1 / ESR2)
            Else
                ESL12 = ESL1 + ESL2
                ESR12 = ESR1 + ESR2
            End If

            'Bank3 - All components and parasitics are per cap
            If qty3 = 0 Then
                C3 = 0.0000000001
                ESL3 = 0.0
                ESR3 = 0.0
            Else
                C3 = CSng(nudBank3Cap.Value * 0.000001 * qty3)
                ESL3 = CSng(nudBank3ESL.Value * 0.000000000001 / qty3)
                ESR3 = CSng(nudBank3ESR.Value * 0.001 / qty3)
            End If

            ' Duty cycle; Rsw is the duty-weighted conduction resistance shared across phases,
            ' e.g. 1.2 V from 12 V gives d = 0.1 and Rsw = (0.297 + 0.972) mΩ / phases.
            Dim d As Single = Vout / Vin
            Dim Rsw As Single = (d * Rhs + (1 - d) * Rls) / numberOfPhase
            Dim Lcomb As Single = Lout / numberOfPhase
            Dim Rcomb As Single = Rind / numberOfPhase

            Dim fLC As Single = CSng(1 / (2 * PI * Sqrt(Lcomb * (C3 + C12))))
            Dim fESR12 As Single = CSng(1 / (2 * PI * C12 * ESR12))
            Dim fESR3 As Single = CSng(1 / (2 * PI * C3 * ESR3))

            '''''''''''PLANT calculations''''''''

            'VIN
            Dim vzsw As Complex = (Rsw + Rcomb) + s * Lcomb

            'Bank 1 and 2
            Dim Zbank12 As Complex = (Rpar12 + ESR12) + s * (Lpar12 + ESL12) + 1 / (s * C12)

            'Bulk
            Dim Zbulk As Complex
            ' No bulk parts gives a 1e8 Ω branch, so the parallel combination below reduces to
            ' Zbank12.
            If qty4 = 0 Then
                Zbulk = 100000000.0
            Else
                Zbulk = ESR4 / qty4 + s * (ESL4 / qty4) + 1 / (s * C4 * qty4)
            End If

            ' Product-over-sum parallel impedance.
            Dim Zfpb As Complex = Zbank12 * Zbulk / (Zbank12 + Zbulk)   'Bank 1, 2 and bulk in parallel

            'PCB
            Dim Zpcb As Complex = Rpcb + s * Lpcb

            'Bank 3
            Dim Zbank3 As Complex = (ESR3 + Rpar3) + s * (ESL3 + Lpar3) + 1 / (s * C3)

            'Del_V
            Dim Hdelv As Complex = Zfpb * Zbank3 / ((Zpcb + Zbank3) * (vzsw + Zfpb) + vzsw * Zfpb)

            'Del_I
            Dim Hdeli As Complex = (Zfpb + Zpcb + Zbank3) / (vzsw * (Zfpb + Zpcb + Zbank3) + Zfpb * (Zpcb + Zbank3))

            'Loadline
            Dim fll1 As Single = 270000.0F
            Dim fll2 As Single = 8000000.0F
            Dim fll3 As Single = 12000000.0F
            ' tll ≈ 83.3 ns; Hloadline is Ifh with poles at 270 kHz and 8 MHz and a pure delay
            ' e^(-s·tll).
            Dim tll As Single = 1 / fll3
            Dim Hloadline As Complex = Ifh * (1 / (1 + s / (2 * PI * fll1))) * (1 / (1 + s / (2 * PI * fll2))) * Complex.Exp(-s * tll)

            'Open loop output impedance
            Dim Zol As Complex = Zbank3 * (Zpcb * (vzsw + Zfpb) + vzsw * Zfpb) / ((Zbank3 + Zpcb) * (vzsw + Zfpb) + vzsw * Zfpb)
            Dim Hil As Complex = (1 - Zol / Zbank3) * Zfpb / (Zfpb + vzsw)

            'Latency Delay
            Dim ws1 As Integer = 1
            ' ws1·ws2 = 128 is the DC gain factor in Htot and Hloop.
            Dim ws2 As Integer = 128
            Dim Twa As Single = CSng(1 / (ws1 * ws2))
            Dim adc_delay As Single = CSng(1 / Ifsw)
            Dim delay1 As Single = 0.00000005F '50 nS
            Dim vref_delay As Single = CSng(1 / MaxDis)
            ' Tda ≈ 20.83 + 50 + 10.42 = 81.25 ns; Hdelay is a pure phase lag, 29.25° at 1 MHz.
            Dim Tda As Single = adc_delay + delay1 + vref_delay
            Dim Hdelay As Complex = Complex.Exp(-s * Tda)

            Dim fZoutadc As Single = 8000000.0F
            ' Single-pole low-pass terms at 8 MHz and 10 MHz; both have unity gain at DC.
            Dim Hsub2 As Complex = 1 / (1 + s / (2 * PI * fZoutadc))

            Dim flimcomp As Single = 10000000.0F
            Dim Hlimcomp As Complex = 1 / (1 + s / (2 * PI * flimcomp))

            ' Normalization gain
            Dim Aa As Single = 1 / Vin
            ' Aa = 1/Vin is later multiplied by Vin, so these cancel and the duty d is left as the
            ' modulator gain.
            Dim Hduty As Complex = d
            Dim Ksamp As Integer = 1
            Dim Gsamp As Single = 1

            Dim Htot As Complex = (ws1 * ws2) * Hdelay * Hlimcomp * Hsub2 * Aa * Hduty * Ksamp * Gsamp
            Dim Tv As Complex = Htot * Vin * Hdelv / (1 + Htot * Vin * Hdeli * Hloadline)
            Dim Ti As Complex = Htot * Vin / (1 + Htot * Vin * Hdeli * Hloadline)

            'Compensator calculations
            Dim fLpf1 As Single = lpf1
            ' lpf1 and lpf2 are in Hz; each adds one pole to the P and D paths.
            Dim fLpf2 As Single = lpf2
            Dim HLpf1 As Complex = 1 / (1 + s / (2 * PI * fLpf1))
            Dim HLpf2 As Complex = 1 / (1 + s / (2 * PI * fLpf2))

            Dim fcomp As Single = 1000000.0F
            Dim Hcomp As Complex = 1 / (1 + s / (2 * PI * fcomp))

            ' The integrator term 1/(Ki_com·s) equals ki·48e6/s, since Ki_com = Tclk/ki; Kd is
            ' scaled by 1/12 MHz.
            Dim Kp_com As Single = Kp
            Dim Tclk As Single = CSng(1 / Ifsw)
            Dim Ki_com As Single = Tclk / ki
            Dim Kd_com As Single = CSng(Kd / 12000000.0)

            ' Hcomp and the two LPF poles filter only the P and D terms; the integrator term is
            ' added unfiltered.
            Dim Gcomp As Complex = Hcomp * HLpf1 * HLpf2 * (Kp_com + Kd_com * s) + 1 / (Ki_com * s)

            ' Same forward chain as Htot, with Gcomp in place of Ksamp.
            Dim Hloop As Complex = (ws1 * ws2) * Hdelay * Hlimcomp * Hsub2 * Aa * Hduty * Gsamp * Gcomp
            ' Loop gain through the voltage path Hdelv, with the current and loadline feedback
            ' (Hdeli·Hloadline) closing an inner loop in the denominator.
            Dim Tloop As Complex = Hloop * Vin * Hdelv / (1 + Hloop * Vin * Hdeli * Hloadline)

            ' 57.2957… is 180/π; Atan2 gives an angle in (-180°, 180°].
            usergain_phase = CSng(57.29577951308232 * Atan2(Tloop.Imaginary, Tloop.Real))

            ' Shifts by ±180°; e.g. -135° becomes 45° and 30° becomes -150°.
            If usergain_phase <= 0 And usergain_phase >= -360 Then
                usergain_phase += 180
            Else
                usergain_phase -= 180
            End If

            ' Gain in dB, where 0 dB marks crossover; a zero |Tloop| would give negative infinity.
            usergain_mag = CSng(20 * Log10(Complex.Abs(Tloop)))

            wco.Phase = usergain_phase
            wco.Gain = usergain_mag

        Catch ex As Exception
            Throw
        End Try

        Return wco

    End Function

    ''' <summary>
    ''' Results go to ZoutOL(index) and ZoutGain(index), so index must lie within both arrays.
    ''' </summary>
    Private Sub CalculateZout(index As Integer, w As Single)

        Dim Lout As Single
        Dim Rind As Single

        ' Loop 0 reads LoopNumber(0); any other loop number reads LoopNumber(1).
        If _loopNumber = 0 Then
            Lout = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(0).nudInductor * 0.000000001        'Inductor (in Henries)
            Rind = CSng(GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(0).nudDCR * 0.001) 'Inductor DCR
        Else
            Lout = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(1).nudInductor * 0.000000001        'Inductor (in Henries)
            Rind = CSng(GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(1).nudDCR * 0.001) 'Inductor DCR
        End If
        Dim numberOfPhase As Single = numberOfPhases

        Dim C1 As Single, ESL1 As Single, ESR1 As Single, qty1 As Single = CSng(nudBank1Quantity.Value)              'Bank 1
        Dim C2 As Single, ESL2 As Single, ESR2 As Single, qty2 As Single = CSng(nudBank2Quantity.Value)              'Bank 2
        Dim C3 As Single, ESL3 As Single, ESR3 As Single, qty3 As Single = CSng(nudBank3Quantity.Value)              'Bank 3
        ' Unlike CalculateWcoPhaseGain, the bulk bank is scaled by quantity here in the same way
        ' as the other banks.
        Dim C4 As Single, ESL4 As Single, ESR4 As Single, qty4 As Single = CSng(nudBank4Quantity.Value)              'Bulk Cap

        If qty1 = 0 Then
            C1 = 0.0000000001
            ESL1 = 0.0
            ESR1 = 0.0
        Else
            C1 = CSng(nudBank1Cap.Value * 0.000001 * qty1)
            ESL1 = CSng(nudBank1ESL.Value * 0.000000000001 / qty1)
            ESR1 = CSng(nudBank1ESR.Value * 0.001 / qty1)
        End If

        If qty2 = 0 Then
            C2 = 0.0000000001
            ESL2 = 0.0
            ESR2 = 0.0
        Else
            C2 = CSng(nudBank2Cap.Value * 0.000001 * qty2)
            ESL2 = CSng(nudBank2ESL.Value * 0.000000000001 / qty2)
            ESR2 = CSng(nudBank2ESR.Value * 0.001 / qty2)
        End If

        If qty3 = 0 Then
            C3 = 0.0000000001
            ESL3 = 0.0
            ESR3 = 0.0
        Else
            C3 = CSng(nudBank3Cap.Value * 0.000001 * qty3)
            ESL3 = CSng(nudBank3ESL.Value * 0.000000000001 / qty3)
            ESR3 = CSng(nudBank3ESR.Value * 0.001 / qty3)
        End If

        If qty4 = 0 Then
            C4 = 0.0000000001
            ESL4 = 0.0
            ESR4 = 0.0
        Else
            C4 = CSng(nudBank4Cap.Value * 0.000001 * qty4)
            ESL4 = CSng(nudBank4ESL.Value * 0.000000000001 / qty4)
            ESR4 = CSng(nudBank4ESR.Value * 0.001 / qty4)
        End If

        Dim Rpcb As Single = CSng(nudRpcb.Value * 0.001)
        Dim Lpcb As Single = CSng(nudLpcb.Value * 0.000000000001)
        Dim Vin As Single = CSng(Me.nudVin.Value)              'Input voltage
        Dim Vout As Single = CSng(Me.nudVout.Value)            'Output voltage

        Dim d As Single = Vout / Vin
        ' Rds values are in mΩ and are taken from the MOSFETs selected in the combo boxes.
        Dim Rhs As Single = hsMosfet(cboHsMosfet.SelectedIndex).Rds * 0.001
        Dim Rls As Single = lsMosfet(cboLsMosfet.SelectedIndex).Rds * 0.001
        Dim Rsw As Single = (d * Rhs + (1 - d) * Rls) / numberOfPhase

        Dim Lcomb As Single = Lout / numberOfPhase
        Dim Rcomb As Single = Rind / numberOfPhase

        'Device specific
        Dim Lh As Single = Lout
        Dim Rs As Single = Rind

        Dim Ifsw As Double = 48000000.0
        Dim IFsl As Double = 96000000.0
        Dim Fref As Double = IFsl
        Dim wsl As Double = 6.283185307179586 * IFsl
        Dim fc As Double = 10000000.0
        ' 2π·10 MHz, used as the pole of Hsub2.
        Dim Ifc As Double = 6.283185307179586 * fc  '10 MHz offset current control to current source frequency

        'Dynamic
        Dim Iloadline As Double = 6.283185307179586 * Me.loadlineBW * 1000
        Dim fh As Double = 1000000.0
        Dim Ifh As Double = 6.283185307179586 * fh

        Dim Rll As Double

        If Me.loadlineEn = True Then
            Rll = Me.loadline * 0.001
        Else
            Rll = 0.0R
        End If

        ' gcfmlx_w0 works out to Rcomb/Lcomb and poleswern to Rind/Lout; dividing both by the
        ' phase count leaves them equal, so the zero/pole ratio in Hloadline is about 1.
        Dim Rh As Double = 0.0000001
        Dim gcfmlx1_w0 As Double = Lcomb / (Rcomb * Rh)
        Dim poleswern As Double = 1 / (Lh / Rs)
        Dim gcfmlx_w0 As Double = 1 / (gcfmlx1_w0 * Rh)

        ' The gain factor here is 256, against 128 in CalculateWcoPhaseGain.
        Dim ws1 As Double = 2
        Dim ws2 As Double = 128

        Dim Twa As Double = (1 / (ws2 * ws1))

        'Latency Delay
        Dim adc_delay As Double = 10 / IFsl
        Dim delay1 As Double = 0.00000005 '50 nS
        Dim vref_delay As Double = 1 / Fref
        Dim Tda As Double = adc_delay + delay1 + vref_delay

        Dim flimcomp As Double = 10000000.0
        Dim wlimcomp As Double = 6.283185307179586 * flimcomp

        Dim wlpf1 As Double = 6.283185307179586 * lpf1
        Dim wlpf2 As Double = 6.283185307179586 * lpf2

        Dim s As Complex = New Complex(0, w)

        ' One 48 MHz clock period; Ki_com = Tclk/ki and Kd_com = Tclk·Kd, where the other method
        ' uses Kd/12 MHz.
        Dim ig01 As Complex = New Complex(1 / Ifsw, 0)

        'Compensator Calculations
        Kp = Me.Kp

        Dim Ki_com As Complex = ig01 / ki
        Dim Kd_com As Complex = ig01 * Me.Kd

        ' Plain P + I/s + D·s; the LPF poles are applied separately in Htot, and there is no 1 MHz
        ' Hcomp pole.
        Dim gc As Complex = 1 / (s * Ki_com)
        Dim gp As Complex = s * Kd_com 'gain of KD
        Dim gcomp As Complex = Kp + gc + gp

        Dim HLpf1 As Complex = 1 / (1 + s / wlpf1)
        Dim HLpf2 As Complex = 1 / (1 + s / wlpf2)

        'VIN
        Dim vzsw As Complex = New Complex(Rsw + Rcomb, w * Lcomb)

        Dim Zbank1cap As Complex
        Dim Zbank2cap As Complex
        Dim Zbank3cap As Complex
        Dim Zbulk As Complex

        'BANK 1
        If qty1 = 0 Then
            ' Empty banks are modelled as 1e8 Ω, so Z·1e8/(Z+1e8) ≈ Z and the parallel pairs
            ' reduce to the fitted bank.
            Zbank1cap = New Complex(100000000.0, 0)
        Else
            Zbank1cap = ESR1 + s * ESL1 + 1 / (s * C1)
        End If

        'BANK 2
        If qty2 = 0 Then
            Zbank2cap = New Complex(100000000.0, 0)
        Else
            Zbank2cap = ESR2 + s * ESL2 + 1 / (s * C2)
        End If

        'BANK 3
        If qty3 = 0 Then
            Zbank3cap = New Complex(100000000.0, 0)
        Else
            Zbank3cap = ESR3 + s * ESL3 + 1 / (s * C3)
        End If

        'BANK 4
        If qty4 = 0 Then
            Zbulk = New Complex(100000000.0, 0)
        Else
            Zbulk = ESR4 + s * ESL4 + 1 / (s * C4)
        End If

        ' Banks 1 and 2 form the converter-side node and banks 3 and bulk the load side; the other
        ' method groups bulk with banks 1 and 2.
        Dim Zppb As Complex = Zbank1cap * Zbank2cap / (Zbank1cap + Zbank2cap)  'Bank 1 and 2 in parallel
        Dim Zdiv As Complex = Zbank3cap * Zbulk / (Zbank3cap + Zbulk)   'bank 3 and 4 in Parallel

        Dim Zpcb As Complex = New Complex(Rpcb, w * Lpcb)

        'Del_V
        Dim Hsub9 As Complex = Zppb * Zdiv / ((Zpcb + Zdiv) * (vzsw + Zppb) + vzsw * Zppb)

        'Del_I
        Dim Hsub10 As Complex = (Zppb + Zpcb + Zdiv) / (vzsw * (Zppb + Zpcb + Zdiv) + Zppb * (Zpcb + Zdiv))

        ' Rll times the zero/pole pair times a single pole at the loadline bandwidth, so the term
        ' is zero when the loadline is disabled.
        Dim Hloadline As Complex = Rll * ((1 + s / poleswern) / (1 + s / gcfmlx_w0)) * (Iloadline / (Iloadline + s))

        'Open loop output impedance
        Dim Zol As Complex = Zdiv * (Zpcb * (vzsw + Zppb) + vzsw * Zppb) / ((Zdiv + Zpcb) * (vzsw + Zppb) + vzsw * Zppb)
        Dim Hil As Complex = (1 - Zol / Zdiv) * Zppb / (Zppb + vzsw)

        'Lumped delay
        Dim Hdelay As Complex = New Complex(Cos(w * Tda), -Sin(w * Tda))

        ' Normalization gain
        Dim Aa As Complex = New Complex(1 / Vout, 0)

        ' Single poles at 10 MHz in the Ifc/(Ifc+s) form; both equal 1 at DC.
        Dim Hsub2 As Complex = Ifc / (Ifc + s)
        Dim Hlimcomp As Complex = wlimcomp / (wlimcomp + s)

        ' PWM gain is Fsw scaled by 1000 over 96 MHz, e.g. Fsw = 500 gives about 0.0052.
        Dim Hpwm As Complex = New Complex(Fsw * 1000.0F / IFsl, 0)

        ' Forward chain without the plant, PWM or Vin; those are applied in the Zcl terms.
        Dim Htot As Complex = (ws1 * ws2) * Hdelay * Hlimcomp * Hsub2 * HLpf1 * HLpf2 * gcomp

        ' The magnitude of the open-loop impedance is stored and the running peak raised.
        ZoutOL(index) = CSng(Complex.Abs(Zol))
        If ZoutOL(index) > ZoutOLMax Then ZoutOLMax = ZoutOL(index)

        'Closed loop output impedance
        Dim Zcl_num As Complex
        Dim Zcl_den As Complex
        Dim Zcl As Complex

        ' With Rll = 0, every Hloadline term vanishes, so Zcl = Zol / (1 + Hsub9·Hpwm·Htot·Vin),
        ' the open-loop impedance divided by one plus the loop gain.
        Zcl_num = Zol + Hil * Hsub9 * Hpwm * Htot * Hloadline * Vin + Hsub10 * Hpwm * Htot * Hloadline * Vin * Zol
        Zcl_den = Hsub9 * Hpwm * Htot * Vin + Hsub10 * Hpwm * Htot * Hloadline * Vin + 1
        Zcl = Zcl_num / Zcl_den

        ' The closed-loop magnitude is stored and its running peak kept in ZoutMax.
        ZoutGain(index) = CSng(Complex.Abs(Zcl))
        If ZoutGain(index) > ZoutMax Then ZoutMax = ZoutGain(index)

    End Sub

End Class
