' Evaluates, for one angular frequency w per call, a small-signal model of a multiphase converter
' output stage under PID control. Component values come from the form's numeric inputs, the
' selected device's inductor data, the MOSFET lists and the shared fields Kp, ki, Kd, lpf1 and
' lpf2. Both methods reduce the same kind of ladder to three results: a voltage ratio, a source
' admittance and the impedance at the far node. The ladder runs from the phase impedance to a
' first capacitor node, then through PCB parasitics to a far capacitor node. CalculateWcoPhaseGain
' returns the controlled response as an stBode phase and dB gain. CalculateZout stores open and
' closed loop impedance magnitudes at a caller-given index and raises running maxima that neither
' method resets.
Imports System.Numerics

Partial Public Class SaddlebackR1PIDUC
    Inherits System.Windows.Forms.UserControl

    ' User defined inputs
    ' Line inputs


    ' Load transient compensation


    ' PARAMETERS

    ' Output parameters


    Private Function CalculateWcoPhaseGain(w As Single) As stBode
        ' Works at s = jw in rad/s, with inputs converted to SI by their prefix factors (nH, mΩ,
        ' µF, pF). Any exception is swallowed, and bodeTmp is returned holding only the fields set
        ' before the failure.
        Dim bodeTmp As New stBode
        Try
            ' Calculate open loop gain and phase
            Dim s As New Complex(0, w)
            Dim phase_deg, gain_db As Single


            Dim Vin As Single = nudVin.Value
            Dim Vout As Single = nudVout.Value
            ' The inductor data is read from the device entry for _loopNumber directly, whereas
            ' CalculateZout maps every nonzero loop number to entry 1.
            Dim L As Single = BelbeTia.GlobalVariables.Device(BelbeTia.GlobalVariables.SelectedDeviceIndex).LoopNumber(_loopNumber).nudInductor * 0.000000001
            Dim DCR As Single = BelbeTia.GlobalVariables.Device(BelbeTia.GlobalVariables.SelectedDeviceIndex).LoopNumber(_loopNumber).nudDCR * 0.001

            Dim N As Single = numberOfPhases

            Dim ESRbulk As Single = 0.00297
            Dim ESRceramic As Single = 0.00108

            Dim C1, ESL1, ESR1 As Single
            Dim quantityBank1 As Single = nudBank1Quantity.Value
            Dim quantityBank2 As Single = nudBank2Quantity.Value
            Dim C2, ESL2, ESR2, Cbank12, ESLbank12, ESRbank12, C3, ESL3, ESR3 As Single
            Dim quantityBank3 As Single = nudBank3Quantity.Value

            'Bulk Caps
            Dim Cbank4 As Single = nudBank4Cap.Value * 0.000001
            Dim ESLbank4 As Single = nudBank4ESL.Value * 0.000000000001
            Dim ESRbank4 As Single = nudBank4ESR.Value * 0.001
            Dim quantityBank4 As Single = nudBank4Quantity.Value

            Dim ESRout1 As Single = 0
            Dim ESLout1 As Single = 0
            Dim ESRout2 As Single = 0
            Dim ESLout2 As Single = 0

            Dim Rpcb As Single = nudRpcb.Value * 0.001
            Dim Lpcb As Single = nudLpcb.Value * 0.000000000001

            Dim delta_I_load As Double

            ' When the load line is disabled, delta_I_load is 0, which zeroes Hdc_noStage and
            ' removes the load-line term from the closed loop denominator.
            If (loadlineEn = True) Then
                delta_I_load = loadline * 0.001
            Else
                delta_I_load = 0
            End If


            Dim t_delayLS As Double = 0.00000022
            Dim td_cap As Double = L / (DCR * t_delayLS)


            Dim fswCross As Double = 48000000
            Dim w_R1Lpfmin As Double = 96000000
            Dim w_R1Lpf As Double = w_R1Lpfmin

            'Cbank1
            If (quantityBank1 = 0) Then
                ' An empty bank gets 1e-10 F with zero ESL and ESR, so 1/(s*C) stays finite. A
                ' populated bank of n identical parts multiplies C by n and divides ESL and ESR by
                ' n.
                C1 = 0.0000000001
                ESL1 = 0
                ESR1 = 0
            Else
                C1 = nudBank1Cap.Value * 0.000001 * quantityBank1
                ESL1 = nudBank1ESL.Value * 0.000000000001 / quantityBank1
                ESR1 = nudBank1ESR.Value * 0.001 / quantityBank1
            End If

            'Cbank2
            If (quantityBank2 = 0) Then
                C2 = 0.0000000001
                ESL2 = 0
                ESR2 = 0
            Else
                C2 = nudBank2Cap.Value * 0.000001 * quantityBank2
                ESL2 = nudBank2ESL.Value * 0.000000000001 / quantityBank2
                ESR2 = nudBank2ESR.Value * 0.001 / quantityBank2
            End If

            'Cbank12
            Cbank12 = C1 + C2
            ' The parallel form is used only when both banks are populated, because an empty
            ' bank's zero ESL or ESR would make 1/ESL infinite. With one bank empty the sum yields
            ' the other bank's values, and with both empty it yields 0.
            If (quantityBank1 <> 0 And quantityBank2 <> 0) Then
                ESLbank12 = 1 / (1 / ESL1 + 1 / ESL2)
                ESRbank12 = 1 / (1 / ESR1 + 1 / ESR2)
            Else
                ESLbank12 = ESL1 + ESL2
                ESRbank12 = ESR1 + ESR2
            End If

            'Cbank3
            If (quantityBank3 = 0) Then
                C3 = 1 * 0.0000000001
                ESL3 = 0
                ESR3 = 0
            Else
                C3 = nudBank3Cap.Value * 0.000001 * quantityBank3
                ESL3 = nudBank3ESL.Value * 0.000000000001 / quantityBank3
                ESR3 = nudBank3ESR.Value * 0.001 / quantityBank3
            End If

            Dim D As Single = Vout / Vin
            ' ESR blends the fixed bulk and ceramic resistances by duty cycle, then splits over N
            ' phases. For example, D = 0.1 gives 0.1·2.97 + 0.9·1.08 ≈ 1.27 mΩ before dividing by
            ' N.
            Dim ESR As Single = (D * ESRbulk + (1 - D) * ESRceramic) / N

            Dim RphaseL As Single = L / N
            Dim RphaseDCR As Single = DCR / N

            Dim F_LC As Single = 1 / (2 * Math.PI * Math.Sqrt(RphaseL * (C3 + Cbank12)))
            Dim F_esrBank12 As Single = 1 / (2 * Math.PI * Cbank12 * ESRbank12)
            Dim F_esrBank3 As Single = 1 / (2 * Math.PI * C3 * ESR3)

            ' N phases in parallel divide both the inductance and its DCR by N.
            Dim Zout As Complex = (ESR + RphaseDCR) + s * RphaseL
            Dim ZoutCapBank12 As Complex = (ESRout1 + ESRbank12) + s * (ESLout1 + ESLbank12) + 1 / (s * Cbank12)
            Dim ZoutCapBank4 As Complex
            If (quantityBank4 = 0) Then
                ' An empty bulk bank is modelled as a 1e8 Ω open, so the parallel form on the next
                ' line returns essentially ZoutCapBank12.
                ZoutCapBank4 = 100000000.0
            Else
                ZoutCapBank4 = (ESRbank4 / quantityBank4) + s * (ESLbank4 / quantityBank4) + 1 / (s * Cbank4 * quantityBank4)
            End If
            Dim ZoutCapBank124 As Complex = ZoutCapBank12 * ZoutCapBank4 / (ZoutCapBank12 + ZoutCapBank4)
            Dim ZpcbFinal As Complex = Rpcb + s * Lpcb
            ' With bank 3 empty, this impedance is 1/(jw·1e-10), about 1.6e4 Ω at w = 6.28e5
            ' rad/s, so the far node is effectively unloaded.
            Dim ZoutCapBank3 As Complex = (ESR3 + ESRout2) + s * (ESL3 + ESLout2) + 1 / (s * C3)
            ' Zout2 is the voltage ratio from the phase source to the bank 3 node, expanded over
            ' one denominator. It is the divider Zout into ZoutCapBank124 ∥ (ZpcbFinal +
            ' ZoutCapBank3), times ZoutCapBank3/(ZpcbFinal + ZoutCapBank3).
            Dim Zout2 As Complex = ZoutCapBank124 * ZoutCapBank3 / ((ZpcbFinal + ZoutCapBank3) * (Zout + ZoutCapBank124) + Zout * ZoutCapBank124)
            ' Zout3 equals 1/(Zout + ZoutCapBank124 ∥ (ZpcbFinal + ZoutCapBank3)), the admittance
            ' the phases drive, that is, source current per volt.
            Dim Zout3 As Complex = (ZoutCapBank124 + ZpcbFinal + ZoutCapBank3) / (Zout * (ZoutCapBank124 + ZpcbFinal + ZoutCapBank3) + ZoutCapBank124 * (ZpcbFinal + ZoutCapBank3))


            Dim Fco As Single = 270000
            Dim fLpf1 As Single = 8000000
            Dim fLpf2 As Single = 12000000
            Dim T2lpf2 As Single = 1 / fLpf2

            ' The load-line path shapes delta_I_load with first-order poles at 270 kHz and 8 MHz
            ' and a pure delay of 1/12 MHz ≈ 83.3 ns.
            Dim Hdc_noStage As Complex = delta_I_load * (1 / (1 + s / (2 * Math.PI * Fco))) * (1 / (1 + s / (2 * Math.PI * fLpf1))) * Complex.Exp(-s * T2lpf2)

            ' This reduces to ZoutCapBank3 ∥ (ZpcbFinal + Zout ∥ ZoutCapBank124), the impedance
            ' seen at the bank 3 node with the phase source shorted.
            Dim ZoutFB As Complex = ZoutCapBank3 * (ZpcbFinal * (Zout + ZoutCapBank124) + Zout * ZoutCapBank124) / ((ZoutCapBank3 + ZpcbFinal) * (Zout + ZoutCapBank124) + Zout * ZoutCapBank124)
            ' This is the share of current injected at the bank 3 node that returns through Zout.
            ' A share of 1 - ZoutFB/ZoutCapBank3 takes the PCB branch, and the divider at the
            ' first node sends ZoutCapBank124/(ZoutCapBank124 + Zout) of that into Zout.
            Dim ZoutFBdc As Complex = (1 - ZoutFB / ZoutCapBank3) * ZoutCapBank124 / (ZoutCapBank124 + Zout)

            Dim CUC_Interleave As Integer = 1
            Dim CUC_Gain As Integer = 128
            Dim LSgain_cuc As Single = 1 / (CUC_Interleave * CUC_Gain)

            Dim t_modulator As Single = 1 / fswCross
            Dim t_ADC As Single = 0.00000005
            Dim t_AVP As Single = 1 / w_R1Lpf
            ' The delay is 1/48 MHz + 50 ns + 1/96 MHz ≈ 20.8 + 50 + 10.4 = 81.3 ns.
            ' Complex.Exp(-s·T) is a pure phase lag of w·T radians.
            Dim AVPDelay As Single = t_modulator + t_ADC + t_AVP
            Dim delayAVP As Complex = Complex.Exp(-s * AVPDelay)

            Dim Hvz_lpf As Single = 8000000
            Dim Hvz_lpf1 As Complex = 1 / (1 + s / (2 * Math.PI * Hvz_lpf))
            Dim Hvz_lpf2Freq As Single = 10000000
            Dim Hvz_lpf2 As Complex = 1 / (1 + s / (2 * Math.PI * Hvz_lpf2Freq))

            Dim Vref_dac As Single = 1 / Vin
            Dim Vref_ptr As Complex = D
            Dim Vref_gb As Integer = 1
            Dim Vref_lpf As Single = 1
            ' The later multiplication by Vin cancels Vref_dac's 1/Vin, leaving 128·D times the
            ' delay and the poles at 8 and 10 MHz.
            Dim vref_dc As Complex = (CUC_Interleave * CUC_Gain) * delayAVP * Hvz_lpf2 * Hvz_lpf1 * Vref_dac * Vref_ptr * Vref_gb * Vref_lpf
            Dim Hvz As Complex = vref_dc * Vin * Zout2 / (1 + vref_dc * Vin * Zout3 * Hdc_noStage)
            Dim Hvz_gain As Complex = vref_dc * Vin / (1 + vref_dc * Vin * Zout3 * Hdc_noStage)

            Dim lpf1Freq As Single = lpf1
            Dim lpf2Freq As Single = lpf2
            ' lpf1 and lpf2 are taken in Hz and converted to rad/s by the 2π factor.
            Dim Hlpf1 As Complex = 1 / (1 + s / (2 * Math.PI * lpf1Freq))
            Dim Hlpf2 As Complex = 1 / (1 + s / (2 * Math.PI * lpf2Freq))

            Dim w_clpf As Single = 1000000
            Dim Hcl_lpf As Complex = 1 / (1 + s / (2 * Math.PI * w_clpf))

            'PID Controller
            Dim Pcontrol As Single = Kp
            Dim t_loop As Single = 1 / fswCross
            ' The integral term 1/(Icontrol·s) equals 48e6·ki/s, and Dcontrol·s equals Kd·s/12e6.
            Dim Icontrol As Single = t_loop / ki
            Dim Dcontrol As Single = Kd / 12000000.0

            ' By operator precedence, the three low-pass filters shape only the proportional and
            ' derivative terms; the integral term is added unfiltered.
            Dim Hdr_stage3 As Complex = Hcl_lpf * Hlpf1 * Hlpf2 * (Pcontrol + Dcontrol * s) + 1 / (Icontrol * s)
            Dim Gcuc_noStage As Complex = (CUC_Interleave * CUC_Gain) * delayAVP * Hvz_lpf2 * Hvz_lpf1 * Vref_dac * Vref_ptr * Vref_lpf * Hdr_stage3
            ' The loop gain Gcuc_noStage·Vin·Zout2 is divided by 1 plus the load-line feedback
            ' through Zout3 and Hdc_noStage. With the load line disabled, the denominator is
            ' exactly 1.
            Dim ZoutFB_withStage As Complex = Gcuc_noStage * Vin * Zout2 / (1 + Gcuc_noStage * Vin * Zout3 * Hdc_noStage)

            phase_deg = (180 / Math.PI) * Math.Atan2(ZoutFB_withStage.Imaginary, ZoutFB_withStage.Real)

            ' Atan2 yields (-180, 180], and the 180° shift keeps the result in that range. For
            ' example, -120 becomes 60 and 30 becomes -150.
            If phase_deg <= 0 And phase_deg >= -360 Then
                phase_deg = phase_deg + 180
            Else
                phase_deg = phase_deg - 180
            End If


            ' A zero magnitude gives negative infinity dB rather than an exception.
            gain_db = 20 * (Math.Log10(Complex.Abs(ZoutFB_withStage)))

            bodeTmp.Phase = phase_deg
            bodeTmp.Gain = gain_db

        Catch ex As Exception
        End Try


        Return bodeTmp
    End Function

    ''' <summary>
    ''' Builds the same ladder, but with banks 1 and 2 at the first node and banks 3 and 4
    ''' paralleled at the far node, and with ESR taken from MOSFET on-resistance. index must be
    ''' valid for both ZoutOL and ZoutGain, and nothing is caught here.
    ''' </summary>
    Private Sub CalculateZout(index As Integer, w As Single)

        Dim L, DCR As Single

        ' Loop 0 reads device entry 0; any other loop number reads entry 1.
        If _loopNumber = 0 Then
            L = BelbeTia.GlobalVariables.Device(BelbeTia.GlobalVariables.SelectedDeviceIndex).LoopNumber(0).nudInductor * 0.000000001
            DCR = BelbeTia.GlobalVariables.Device(BelbeTia.GlobalVariables.SelectedDeviceIndex).LoopNumber(0).nudDCR * 0.001
        Else
            L = BelbeTia.GlobalVariables.Device(BelbeTia.GlobalVariables.SelectedDeviceIndex).LoopNumber(1).nudInductor * 0.000000001
            DCR = BelbeTia.GlobalVariables.Device(BelbeTia.GlobalVariables.SelectedDeviceIndex).LoopNumber(1).nudDCR * 0.001
        End If

        Dim N As Single = numberOfPhases
        Dim C1, ESL1, ESR1 As Single
        Dim quantityBank1 As Single = nudBank1Quantity.Value
        Dim C2, ESL2, ESR2 As Single
        Dim quantityBank2 As Single = nudBank2Quantity.Value
        Dim C3, ESL3, ESR3 As Single
        Dim quantityBank3 As Single = nudBank3Quantity.Value
        Dim C4, ESL4, ESR4 As Single
        Dim quantityBank4 As Single = nudBank4Quantity.Value

        'Cbank1
        If (quantityBank1 = 0) Then
            C1 = 0.0000000001
            ESL1 = 0
            ESR1 = 0
        Else
            C1 = nudBank1Cap.Value * 0.000001 * quantityBank1
            ESL1 = nudBank1ESL.Value * 0.000000000001 / quantityBank1
            ESR1 = nudBank1ESR.Value * 0.001 / quantityBank1
        End If

        'Cbank2
        If (quantityBank2 = 0) Then
            C2 = 0.0000000001
            ESL2 = 0
            ESR2 = 0
        Else
            C2 = nudBank2Cap.Value * 0.000001 * quantityBank2
            ESL2 = nudBank2ESL.Value * 0.000000000001 / quantityBank2
            ESR2 = nudBank2ESR.Value * 0.001 / quantityBank2
        End If

        'Cbank3
        If (quantityBank3 = 0) Then
            C3 = 1 * 0.0000000001
            ESL3 = 0
            ESR3 = 0
        Else
            C3 = nudBank3Cap.Value * 0.000001 * quantityBank3
            ESL3 = nudBank3ESL.Value * 0.000000000001 / quantityBank3
            ESR3 = nudBank3ESR.Value * 0.001 / quantityBank3
        End If

        'Bulk Caps
        If (quantityBank4 = 0) Then
            C4 = 1 * 0.0000000001
            ESL4 = 0
            ESR4 = 0
        Else
            C4 = nudBank4Cap.Value * 0.000001 * quantityBank4
            ESL4 = nudBank4ESL.Value * 0.000000000001 / quantityBank4
            ESR4 = nudBank4ESR.Value * 0.001 / quantityBank4
        End If


        Dim Rpcb As Single = nudRpcb.Value * 0.001
        Dim Lpcb As Single = nudLpcb.Value * 0.000000000001
        Dim Vin As Single = nudVin.Value
        Dim Vout As Single = nudVout.Value

        Dim D As Single = Vout / Vin
        ' Each combo box must have a selection, because SelectedIndex picks the MOSFET entry. ESR
        ' weights high-side Rds by D and low-side by 1 - D over N phases; for example, D = 0.1
        ' with 2 mΩ and 1 mΩ gives 1.1 mΩ/N.
        Dim R1 As Single = hsMosfet(cboHsMosfet.SelectedIndex).Rds * 0.001
        Dim R2 As Single = lsMosfet(cboLsMosfet.SelectedIndex).Rds * 0.001
        Dim ESR As Single = (D * R1 + (1 - D) * R2) / N
        Dim RphaseL As Single = L / N
        Dim RphaseDCR As Single = DCR / N
        Dim Rzoute As Single = L
        Dim Rzoutdc As Single = DCR


        Dim fswCross As Double = 48000000
        Dim w_R1Lpfmin As Double = 96000000
        Dim w_R1Lpf As Double = w_R1Lpfmin
        Dim w_R1Lpf_rad As Double = 2 * Math.PI * w_R1Lpfmin
        Dim f_lpf_LV As Double = 10000000
        Dim w_lpf_LV As Double = 2 * Math.PI * f_lpf_LV

        ' loadlineBW is scaled by 1000 and 2π into the rad/s corner of the load-line path.
        Dim wc_loadEn As Double = 2 * Math.PI * loadlineBW * 1000
        Dim f_hfBand As Double = 1000000
        Dim wc_hfBand As Double = 2 * Math.PI * f_hfBand
        Dim delta_I_load As Double
        If (loadlineEn = True) Then
            delta_I_load = loadline * 0.001
        Else
            delta_I_load = 0
        End If

        Dim t_delayLS As Double = 0.0000001
        Dim td_cap As Double = RphaseL / (RphaseDCR * t_delayLS)
        Dim tr_cap As Double = 1 / (Rzoute / Rzoutdc)
        ' td_out simplifies to RphaseDCR/RphaseL = DCR/L, the same value as tr_cap. For example,
        ' 150 nH and 0.2 mΩ give about 1333 rad/s for both.
        Dim td_out As Double = 1 / (td_cap * t_delayLS)
        Dim Ninterleaved As Double = 2
        Dim interleavedLoopFreq As Double = 128
        Dim LSgain_cuc As Double = 1 / (interleavedLoopFreq * Ninterleaved)
        ' tc = 10/96e6 ≈ 104.2 ns, so AVPDelay ≈ 104.2 + 50 + 10.4 = 164.6 ns.
        Dim tc As Double = 10 / w_R1Lpfmin
        Dim t_ADC As Double = 0.00000005
        Dim t_AVP As Double = 1 / w_R1Lpf
        Dim AVPDelay As Double = tc + t_ADC + t_AVP
        Dim f_z_vz As Double = 10000000
        Dim w_z_vz As Double = 2 * Math.PI * f_z_vz
        Dim w_lpf1 As Double = 2 * Math.PI * lpf1
        Dim w_lpf2 As Double = 2 * Math.PI * lpf2

        Dim s, Zout, ZoutCapBank1, ZoutCapBank2, ZoutCapBank3, ZoutCapBank4 As Complex
        Dim ZoutCapBankCeramics As New Complex
        Dim ZoutCapBank12 As New Complex
        Dim ZpcbFinal As Complex
        Dim Zout2, Zout3, Hdcz, ZoutFB, ZoutFinal, ZoutFBdc As New Complex
        Dim delayAVP, Vout_inv As Complex
        Dim Hlpf_LV, Hlpf_vz, Hdc, Hlpf1 As New Complex
        Dim Hlpf2, Fsw_gain As Complex
        Dim Hdr, Hvz, Hdc_noStage, ZoutFB_open, TotalGain As New Complex

        s = New Complex(0, w)

        Dim Rout1 As New Complex(1 / fswCross, 0)

        Kp = Kp
        Dim zerocontrol1 As New Complex
        zerocontrol1 = Rout1 / ki
        Dim zerocontrol2 As New Complex
        zerocontrol2 = Rout1 * Kd
        Dim polecontrol As New Complex
        polecontrol = 1 / (s * zerocontrol1)
        Dim zerocontrol4 As New Complex
        zerocontrol4 = s * zerocontrol2

        ' Since Rout1 is 1/fswCross, TotalGain = Kp + 48e6·ki/s + Kd·s/48e6.
        TotalGain = Kp + polecontrol + zerocontrol4

        Hlpf1 = 1 / (1 + s / w_lpf1)
        Hlpf2 = 1 / (1 + s / w_lpf2)

        'Zout
        Zout = New Complex(ESR + RphaseDCR, w * RphaseL)

        ' An empty bank is a 1e8 Ω open, so the parallel forms below reduce to the other bank.
        ' With both banks of a pair empty, the result is 1e8·1e8/2e8 = 5e7 Ω.
        If (quantityBank1 <> 0) Then
            ZoutCapBank1 = ESR1 + s * ESL1 + 1 / (s * C1)
        Else
            ZoutCapBank1 = New Complex(100000000, 0)
        End If

        If (quantityBank2 <> 0) Then
            ZoutCapBank2 = ESR2 + s * ESL2 + 1 / (s * C2)
        Else
            ZoutCapBank2 = New Complex(100000000, 0)
        End If

        If (quantityBank3 <> 0) Then
            ZoutCapBank3 = ESR3 + s * ESL3 + 1 / (s * C3)
        Else
            ZoutCapBank3 = New Complex(100000000, 0)
        End If

        If (quantityBank4 <> 0) Then
            ZoutCapBank4 = ESR4 + s * ESL4 + 1 / (s * C4)
        Else
            ZoutCapBank4 = New Complex(100000000, 0)
        End If


        ZoutCapBank12 = ZoutCapBank1 * ZoutCapBank2 / (ZoutCapBank1 + ZoutCapBank2)
        ZoutCapBankCeramics = ZoutCapBank3 * ZoutCapBank4 / (ZoutCapBank3 + ZoutCapBank4)

        ZpcbFinal = New Complex(Rpcb, w * Lpcb)

        'Total Zesr
        Zout2 = ZoutCapBank12 * ZoutCapBankCeramics / ((ZpcbFinal + ZoutCapBankCeramics) * (Zout + ZoutCapBank12) + Zout * ZoutCapBank12)

        'Zout3
        Zout3 = (ZoutCapBank12 + ZpcbFinal + ZoutCapBankCeramics) / (Zout * (ZoutCapBank12 + ZpcbFinal + ZoutCapBankCeramics) + ZoutCapBank12 * (ZpcbFinal + ZoutCapBankCeramics))

        ' Hdcz scales delta_I_load by a zero at tr_cap, a pole at td_out and a roll-off at the
        ' load-line bandwidth. It is zero when the load line is disabled.
        Hdcz = delta_I_load * ((1 + s / tr_cap) / (1 + s / td_out)) * (wc_loadEn / (wc_loadEn + s))

        ' ZoutFB is ZoutCapBankCeramics ∥ (ZpcbFinal + Zout ∥ ZoutCapBank12), the passive far-node
        ' impedance. ZoutFBdc is the share of far-node current returning through Zout.
        ZoutFB = ZoutCapBankCeramics * (ZpcbFinal * (Zout + ZoutCapBank12) + Zout * ZoutCapBank12) / ((ZoutCapBankCeramics + ZpcbFinal) * (Zout + ZoutCapBank12) + Zout * ZoutCapBank12)
        ZoutFBdc = (1 - ZoutFB / ZoutCapBankCeramics) * ZoutCapBank12 / (ZoutCapBank12 + Zout)

        ' Cos minus j·sin is e^(-jw·AVPDelay), the same pure delay written out.
        delayAVP = New Complex(Math.Cos(w * AVPDelay), -Math.Sin(w * AVPDelay))
        Vout_inv = New Complex(1 / Vout, 0)
        Hlpf_LV = w_lpf_LV / (w_lpf_LV + s)
        Hlpf_vz = w_z_vz / (w_z_vz + s)
        ' Fsw is scaled by 1000 and divided by 96e6; for example, Fsw = 600 gives 0.00625.
        Fsw_gain = New Complex(Fsw * 1000 / w_R1Lpfmin, 0)
        ' The forward path is a 2·128 = 256 gain times the delay, two 10 MHz poles, the lpf1 and
        ' lpf2 poles, and the PID terms.
        Hdr = (Ninterleaved * interleavedLoopFreq) * delayAVP * Hlpf_vz * Hlpf_LV * Hlpf1 * Hlpf2 * TotalGain

        ' The open-loop value is the passive far-node impedance. ZoutOLMax only grows, so it holds
        ' the largest value since the caller last reset it.
        ZoutOL(index) = Complex.Abs(ZoutFB)
        If ZoutOL(index) > ZoutOLMax Then ZoutOLMax = ZoutOL(index)

        Dim Znum As New Complex
        Dim Zden As New Complex
        Dim ZoutCL As New Complex
        Znum = ZoutFB + ZoutFBdc * Zout2 * Fsw_gain * Hdr * Hdcz * Vin + Zout3 * Fsw_gain * Hdr * Hdcz * Vin * ZoutFB
        Zden = Zout2 * Fsw_gain * Hdr * Vin + Zout3 * Fsw_gain * Hdr * Hdcz * Vin + 1
        ' With Hdcz = 0 (load line off), this reduces to ZoutFB/(1 + Zout2·Fsw_gain·Hdr·Vin), so
        ' the loop gain divides down the passive impedance.
        ZoutCL = Znum / Zden

        ZoutGain(index) = Complex.Abs(ZoutCL)
        ' ZoutMax likewise only grows and is never cleared here.
        If ZoutGain(index) > ZoutMax Then ZoutMax = ZoutGain(index)

    End Sub



End Class
