' Models a multiphase buck converter with a digital PID compensator in the frequency domain, at
' one angular frequency w in rad/s per call. Both methods read the same inputs: the selected
' device's inductor and DCR, the four capacitor-bank, PCB, Vin/Vout and MOSFET controls, and the
' fields Kp, ki, Kd, lpf1, lpf2, Fsw and the load-line settings. From these they build the same
' plant and compensator chain. CalculateWcoPhaseGain returns loop-gain phase and dB gain, and
' CalculateZout writes open- and closed-loop output impedance magnitudes into ZoutOL(index) and
' ZoutGain(index). CalculateZout also updates the running maxima ZoutOLMax and ZoutMax, which it
' only ever raises.
Partial Public Class SugarloafR0PIDUC
    Inherits System.Windows.Forms.UserControl


    ''' <summary>
    ''' Returns the loop gain tloop at angular frequency w as a Phase in degrees, shifted by 180,
    ''' and a Gain in dB. w must be non-zero, because the integral term divides by sf = j·w.
    ''' </summary>
    Private Function CalculateWcoPhaseGain(ByVal w As Single) As stBode
        Dim bode As stBode
        ' Any exception is passed on to the caller rather than returning bode. CalculateZout has no such
        ' guard.
        Try


            Dim phase As Single
            Dim gain As Single


            Dim inductor As Single
            Dim dcr As Single
            Dim rFB As Single
            Dim lFB As Single
            Dim Vin As Single
            Dim Vout As Single
            Dim VoutNomEff As Single
            Dim rdsHS As Single
            Dim rdsLS As Single
            Dim ripFactor As Single
            Dim ind As Single
            Dim DCRind As Single

            ' Per-phase inductance and DCR from the selected loop, scaled by 1e-9 and 1e-3.
            inductor = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(_loopNumber).nudInductor * 0.000000001
            dcr = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(_loopNumber).nudDCR * 0.001


            Dim np As Single
            np = numberOfPhases
            Dim ESRBank1 As Single
            Dim ESLBank1 As Single
            Dim CapsBank1 As Single
            Dim nCapsBank1 As Single = CType(nudBank1Quantity.Value, Single)
            Dim ESRBank2 As Single
            Dim ESLBank2 As Single
            Dim CapsBank2 As Single
            Dim nCapsBank2 As Single = CType(nudBank2Quantity.Value, Single)
            Dim ESRBank3 As Single
            Dim ESLBank3 As Single
            Dim CapsBank3 As Single
            Dim nCapsBank3 As Single = CType(nudBank3Quantity.Value, Single)
            Dim ESRBank4 As Single
            Dim ESLBank4 As Single
            Dim CapsBank4 As Single
            Dim nCapsBank4 As Single = CType(nudBank4Quantity.Value, Single)

            ' An empty bank gets a dummy 0.1 nF and zero ESR/ESL so the divisions below stay
            ' finite. Its impedance is later replaced by an open circuit.
            If nCapsBank1 = 0 Then
                CapsBank1 = 0.0000000001
                ESRBank1 = 0
                ESLBank1 = 0
            Else
                ' Capacitance scales up with the part count, while ESR and ESL scale down. For
                ' example, 10 parts of 22 µF, 3 mΩ and 400 pH give 220 µF, 0.3 mΩ and 40 pH for
                ' the bank.
                CapsBank1 = CType(nudBank1Cap.Value, Double) * 0.000001 * nCapsBank1
                ESLBank1 = CType(nudBank1ESL.Value, Double) * 0.000000000001 / nCapsBank1
                ESRBank1 = CType(nudBank1ESR.Value, Double) * 0.001 / nCapsBank1
            End If

            If nCapsBank2 = 0 Then
                CapsBank2 = 0.0000000001
                ESRBank2 = 0
                ESLBank2 = 0
            Else
                CapsBank2 = CType(nudBank2Cap.Value, Double) * 0.000001 * nCapsBank2
                ESLBank2 = CType(nudBank2ESL.Value, Double) * 0.000000000001 / nCapsBank2
                ESRBank2 = CType(nudBank2ESR.Value, Double) * 0.001 / nCapsBank2
            End If

            If nCapsBank3 = 0 Then
                CapsBank3 = 0.0000000001
                ESRBank3 = 0
                ESLBank3 = 0
            Else
                CapsBank3 = CType(nudBank3Cap.Value, Double) * 0.000001 * nCapsBank3
                ESLBank3 = CType(nudBank3ESL.Value, Double) * 0.000000000001 / nCapsBank3
                ESRBank3 = CType(nudBank3ESR.Value, Double) * 0.001 / nCapsBank3
            End If

            If nCapsBank4 = 0 Then
                CapsBank4 = 0.0000000001
                ESRBank4 = 0
                ESLBank4 = 0
            Else
                CapsBank4 = CType(nudBank4Cap.Value, Double) * 0.000001 * nCapsBank4
                ESLBank4 = CType(nudBank4ESL.Value, Double) * 0.000000000001 / nCapsBank4
                ESRBank4 = CType(nudBank4ESR.Value, Double) * 0.001 / nCapsBank4
            End If


            ' PCB path between the two capacitor groups, with resistance scaled by 1e-3 and
            ' inductance by 1e-12.
            rFB = CType(nudRpcb.Value, Double) * 0.001
            lFB = CType(nudLpcb.Value, Double) * 0.000000000001

            Vin = CType(nudVin.Value, Single)
            Vout = CType(nudVout.Value, Single)


            ' Duty ratio D. For example, Vin = 12 and Vout = 1.2 give 0.1. Vin = 0 makes it
            ' infinite and propagates non-finite values.
            VoutNomEff = Vout / Vin


            ' Both combo boxes need a selection; a SelectedIndex of -1 cannot index the MOSFET
            ' tables.
            rdsHS = hsMosfet(cboHsMosfet.SelectedIndex).Rds * 0.001
            rdsLS = lsMosfet(cboLsMosfet.SelectedIndex).Rds * 0.001


            ' Duty-weighted switch resistance, divided by the phase count. For example, D = 0.1, 5
            ' mΩ high side and 2 mΩ low side give 2.3 mΩ, or 0.575 mΩ with 4 phases.
            ripFactor = VoutNomEff * rdsHS + (1 - VoutNomEff) * rdsLS
            ripFactor /= np


            ' Phases act in parallel, so L and DCR are divided by np. For example, 150 nH over 4
            ' phases gives 37.5 nH.
            ind = inductor / np
            DCRind = dcr / np


            Dim indTotal As Single
            Dim DCRindTotal As Single

            ' Undivided per-phase values, used only for the DCR sense-filter zero.
            indTotal = inductor
            DCRindTotal = dcr


            'bandwidth definitions
            Dim flag_dband As Double
            Dim fs As Double
            Dim fc As Double
            Dim wesr As Double
            Dim fdroop2 As Double
            Dim wdroop2 As Double
            Dim wloadline As Double
            Dim fdroop3 As Double
            Dim wdroop3 As Double
            Dim loadlinef As Double
            Dim v0 As Double
            Dim RDCR As Double
            Dim wzDCR As Double
            Dim wpDCR As Double
            Dim kmod As Double
            Dim H_dpwm As Double
            Dim tconv As Double
            Dim tgate As Double
            Dim tsample As Double
            Dim pfsw As Double
            Dim fadc As Double
            Dim wadc As Double
            Dim wlpf1 As Double
            Dim wlpf2 As Double


            ' 24 MHz serves both as the sample rate fs and as the scale for the PID coefficients
            ' in impedance1.
            flag_dband = 24000000.0#




            fs = (flag_dband)
            ' fc sets the conversion delay, 10 cycles or about 104 ns, and the Fsw scaling in fm.
            fc = 96000000
            wesr = 2 * Math.PI * fc
            fdroop2 = 10000000
            wdroop2 = 2 * Math.PI * fdroop2
            ' loadlineBW is scaled by 1000 before conversion to rad/s.
            wloadline = 2 * Math.PI * loadlineBW * 1000
            fdroop3 = 1000000
            wdroop3 = 2 * Math.PI * fdroop3

            ' With the load line disabled, zdroop becomes zero, so the droop term drops out of
            ' tloop's denominator.
            If loadlineEn = True Then
                loadlinef = CType(loadline, Double) * 0.001
            Else
                loadlinef = 0
            End If

            'DCR current sense filter
            v0 = 100 * 0.000000001
            ' Both sides of RDCR are divided by np, so wpDCR works out to DCR/L, the same as
            ' wzDCR, and their ratio in zdroop is about 1. For example, 150 nH and 0.2 mΩ give
            ' 1333 rad/s for both. A zero DCR makes both corners zero and the division by them
            ' non-finite.
            RDCR = ind / (DCRind * v0)
            wzDCR = 1 / (indTotal / DCRindTotal)
            wpDCR = 1 / (RDCR * v0)

            'modulator and loop delay
            kmod = 2
            ' Modulator gain kmod·H_dpwm = 512 multiplies gc.
            H_dpwm = 256
            ' Total loop delay pfsw is about 104.2 + 30 + 20.8 = 155 ns, since tsample is half a
            ' 24 MHz period.
            tconv = 10 / fc
            tgate = 3.0000000000000004E-08
            tsample = 1 / (2 * fs)
            pfsw = tconv + tgate + tsample

            ' Pole frequencies lpf1 and lpf2 are used as given, with no scaling, before conversion
            ' to rad/s.
            fadc = 10000000
            wadc = 2 * Math.PI * fadc
            wlpf1 = 2 * Math.PI * lpf1
            wlpf2 = 2 * Math.PI * lpf2


            'complex variables definitions
            Dim sf, impedance1, pidc1, zL, zbank1, zbank2, zbank3, zbank4, zbank12, zbank34, zfb, Gvd, Gil, zdroop, zol, Gvo, zdelay, kVout, filter1, filter2, fm, gc, tloop, varJi, Zoutdin As Numerics.Complex

            ' sf is the Laplace variable j·w.
            sf = New Numerics.Complex(0, w)

            impedance1 = New Numerics.Complex(1 / flag_dband, 0)

            Kp = Kp

            Dim pidc1b As Numerics.Complex
            ' The three terms work out to pidc1 = Kp + ki·24e6/s + Kd·s/24e6, which maps
            ' sample-based coefficients onto continuous time. ki must be non-zero, or pidc1b is
            ' zero and the integral term is non-finite.
            pidc1b = impedance1 / ki
            Dim pidc1c As Numerics.Complex
            pidc1c = impedance1 * Kd
            Dim pidc1d As Numerics.Complex
            pidc1d = 1 / (sf * pidc1b)
            Dim pidc1e As Numerics.Complex
            pidc1e = sf * pidc1c

            pidc1 = Kp + pidc1d + pidc1e


            ' Two first-order low-pass filters, with corners at lpf1 and lpf2.
            varJi = 1 / (1 + (sf / wlpf1))
            Zoutdin = 1 / (1 + (sf / wlpf2))

            ' Series impedance of the paralleled phases: R = switch resistance + DCR, plus j·w·L.
            zL = New Numerics.Complex(ripFactor + DCRind, w * ind)

            ' Each bank is ESR + s·ESL + 1/(s·C). An empty bank is set to 1e8 Ω, so in the
            ' parallel combination below it leaves the other bank's impedance almost unchanged.
            If nCapsBank1 <> 0 Then
                zbank1 = ESRBank1 + sf * ESLBank1 + 1 / (sf * CapsBank1)
            Else
                zbank1 = New Numerics.Complex(100000000.0, 0)
            End If
            If nCapsBank2 <> 0 Then
                zbank2 = ESRBank2 + sf * ESLBank2 + 1 / (sf * CapsBank2)
            Else
                zbank2 = New Numerics.Complex(100000000.0, 0)
            End If
            If nCapsBank3 <> 0 Then
                zbank3 = ESRBank3 + sf * ESLBank3 + 1 / (sf * CapsBank3)
            Else
                zbank3 = New Numerics.Complex(100000000.0, 0)
            End If
            If nCapsBank4 <> 0 Then
                zbank4 = ESRBank4 + sf * ESLBank4 + 1 / (sf * CapsBank4)
            Else
                zbank4 = New Numerics.Complex(100000000.0, 0)
            End If

            ' Banks 1 and 2 sit at the inductor node and banks 3 and 4 at the far end of zfb; each
            ' pair is combined in parallel.
            zbank12 = zbank1 * zbank2 / (zbank1 + zbank2)
            zbank34 = zbank3 * zbank4 / (zbank3 + zbank4)
            zfb = New Numerics.Complex(rFB, w * lFB)

            ' Voltage divider from switch node to the bank-3/4 node through zL, z12 and zfb.
            ' Expanded, the denominator is zL(z12+zfb+z34) + z12(zfb+z34).
            Gvd = zbank12 * zbank34 / ((zfb + zbank34) * (zL + zbank12) + zL * zbank12)
            ' Inductor current per volt at the switch node, i.e. 1/(zL + z12‖(zfb+z34)).
            Gil = (zbank12 + zfb + zbank34) / (zL * (zbank12 + zfb + zbank34) + zbank12 * (zfb + zbank34))
            ' Load-line transfer from sensed current to voltage: resistance × sense-filter ratio ×
            ' a first-order roll-off at wloadline.
            zdroop = loadlinef * ((1 + sf / wzDCR) / (1 + sf / wpDCR)) * (wloadline / (wloadline + sf))
            ' Impedance seen at the bank-3/4 node with the switch node held: z34 ‖ (zfb + zL‖z12).
            zol = zbank34 * (zfb * (zL + zbank12) + zL * zbank12) / ((zbank34 + zfb) * (zL + zbank12) + zL * zbank12)
            Gvo = (1 - zol / zbank34) * zbank12 / (zbank12 + zL)
            ' Pure delay e^(−j·w·pfsw), written out as cos and −sin.
            zdelay = New Numerics.Complex(Math.Cos(w * pfsw), -Math.Sin(w * pfsw))
            kVout = New Numerics.Complex(1 / Vout, 0)
            filter1 = wdroop2 / (wdroop2 + sf)
            filter2 = wadc / (wadc + sf)
            ' Fsw is scaled by 1000 and divided by fc. For example, Fsw = 500 gives about 0.0052.
            fm = New Numerics.Complex(Fsw * 1000 / fc, 0)
            ' Compensator path: modulator gain, delay, the 10 MHz filters, both low-pass filters
            ' and the PID.
            gc = (kmod * H_dpwm) * zdelay * filter2 * filter1 * varJi * Zoutdin * pidc1
            ' Voltage loop around an inner droop loop: the forward gain gc·fm·Vin·Gvd is divided
            ' by 1 plus the current-sense droop feedback.
            tloop = gc * fm * Vin * Gvd / (1 + gc * fm * Vin * Gil * zdroop)

            'phase
            phase = 180 / Math.PI * Math.Atan2(tloop.Imaginary, tloop.Real)

            ' Atan2 returns (−180, 180], so this shifts by 180 and stays in that range. For
            ' example, −135 becomes 45 and 90 becomes −90.
            If phase <= 0 And phase >= -360 Then
                phase = phase + 180
            Else
                phase = phase - 180
            End If

            'gain

            gain = 20 * Math.Log10(Numerics.Complex.Abs(tloop))

            ' Gain is 20·log10|tloop|, so |tloop| = 1 gives 0 dB.
            bode.Phase = phase
            bode.Gain = gain
        Catch ex As Exception
            Throw
        End Try
        Return bode
    End Function

    ''' <summary>
    ''' Computes impedance at angular frequency w and stores it at position index. Index must lie
    ''' within both ZoutOL and ZoutGain.
    ''' </summary>
    Private Sub CalculateZout(ByVal index As Integer, ByVal w As Single)
        Dim inductor As Single
        Dim dcr As Single
        Dim rFB As Single
        Dim lFB As Single
        Dim Vin As Single
        Dim Vout As Single
        Dim VoutNomEff As Single
        Dim rdsHS As Single
        Dim rdsLS As Single
        Dim ripFactor As Single
        Dim ind As Single
        Dim DCRind As Single

        ' A _loopNumber of 0 reads loop 0, and any other value reads loop 1.
        If _loopNumber = 0 Then
            inductor = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(0).nudInductor * 0.000000001
            dcr = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(0).nudDCR * 0.001
        Else
            inductor = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(1).nudInductor * 0.000000001
            dcr = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(1).nudDCR * 0.001
        End If


        Dim np As Single
        np = numberOfPhases
        Dim ESRBank1 As Single
        Dim ESLBank1 As Single
        Dim CapsBank1 As Single
        Dim nCapsBank1 As Single = CType(nudBank1Quantity.Value, Single)
        Dim ESRBank2 As Single
        Dim ESLBank2 As Single
        Dim CapsBank2 As Single
        Dim nCapsBank2 As Single = CType(nudBank2Quantity.Value, Single)
        Dim ESRBank3 As Single
        Dim ESLBank3 As Single
        Dim CapsBank3 As Single
        Dim nCapsBank3 As Single = CType(nudBank3Quantity.Value, Single)
        Dim ESRBank4 As Single
        Dim ESLBank4 As Single
        Dim CapsBank4 As Single
        Dim nCapsBank4 As Single = CType(nudBank4Quantity.Value, Single)

        If nCapsBank1 = 0 Then
            CapsBank1 = 0.0000000001
            ESRBank1 = 0
            ESLBank1 = 0
        Else
            CapsBank1 = CType(nudBank1Cap.Value, Double) * 0.000001 * nCapsBank1
            ESLBank1 = CType(nudBank1ESL.Value, Double) * 0.000000000001 / nCapsBank1
            ESRBank1 = CType(nudBank1ESR.Value, Double) * 0.001 / nCapsBank1
        End If

        If nCapsBank2 = 0 Then
            CapsBank2 = 0.0000000001
            ESRBank2 = 0
            ESLBank2 = 0
        Else
            CapsBank2 = CType(nudBank2Cap.Value, Double) * 0.000001 * nCapsBank2
            ESLBank2 = CType(nudBank2ESL.Value, Double) * 0.000000000001 / nCapsBank2
            ESRBank2 = CType(nudBank2ESR.Value, Double) * 0.001 / nCapsBank2
        End If

        If nCapsBank3 = 0 Then
            CapsBank3 = 0.0000000001
            ESRBank3 = 0
            ESLBank3 = 0
        Else
            CapsBank3 = CType(nudBank3Cap.Value, Double) * 0.000001 * nCapsBank3
            ESLBank3 = CType(nudBank3ESL.Value, Double) * 0.000000000001 / nCapsBank3
            ESRBank3 = CType(nudBank3ESR.Value, Double) * 0.001 / nCapsBank3
        End If

        If nCapsBank4 = 0 Then
            CapsBank4 = 0.0000000001
            ESRBank4 = 0
            ESLBank4 = 0
        Else
            CapsBank4 = CType(nudBank4Cap.Value, Double) * 0.000001 * nCapsBank4
            ESLBank4 = CType(nudBank4ESL.Value, Double) * 0.000000000001 / nCapsBank4
            ESRBank4 = CType(nudBank4ESR.Value, Double) * 0.001 / nCapsBank4
        End If


        rFB = CType(nudRpcb.Value, Double) * 0.001
        lFB = CType(nudLpcb.Value, Double) * 0.000000000001

        Vin = CType(nudVin.Value, Single)
        Vout = CType(nudVout.Value, Single)


        VoutNomEff = Vout / Vin


        rdsHS = hsMosfet(cboHsMosfet.SelectedIndex).Rds * 0.001
        rdsLS = lsMosfet(cboLsMosfet.SelectedIndex).Rds * 0.001


        ripFactor = VoutNomEff * rdsHS + (1 - VoutNomEff) * rdsLS
        ripFactor /= np


        ind = inductor / np
        DCRind = dcr / np


        Dim indTotal As Single
        Dim DCRindTotal As Single

        indTotal = inductor
        DCRindTotal = dcr


        'bandwidth definitions
        Dim flag_dband As Double
        Dim fc As Double
        Dim fs As Double
        Dim wesr As Double
        Dim fdroop2 As Double
        Dim wdroop2 As Double
        Dim wloadline As Double
        Dim fdroop3 As Double
        Dim wdroop3 As Double
        Dim loadlinef As Double
        Dim v0 As Double
        Dim RDCR As Double
        Dim wzDCR As Double
        Dim wpDCR As Double
        Dim kmod As Double
        Dim H_dpwm As Double
        Dim kpwm As Double
        Dim tconv As Double
        Dim tgate As Double
        Dim tsample As Double
        Dim pfsw As Double
        Dim fadc As Double
        Dim wadc As Double
        Dim wlpf1 As Double
        Dim wlpf2 As Double

        ' These constants differ from CalculateWcoPhaseGain: a 48 MHz PID scale, fs = fc = 96 MHz
        ' and a 50 ns gate delay.
        flag_dband = 48000000.0#
        fc = 96000000
        fs = fc
        wesr = 2 * Math.PI * fc
        fdroop2 = 10000000
        wdroop2 = 2 * Math.PI * fdroop2
        wloadline = 2 * Math.PI * loadlineBW * 1000
        fdroop3 = 1000000
        wdroop3 = 2 * Math.PI * fdroop3

        If loadlineEn = True Then
            loadlinef = CType(loadline, Double) * 0.001
        Else
            loadlinef = 0
        End If

        'DCR current sense filter
        v0 = 100 * 0.000000001
        RDCR = ind / (DCRind * v0)
        wzDCR = 1 / (indTotal / DCRindTotal)
        wpDCR = 1 / (RDCR * v0)

        'modulator and loop delay
        kmod = 2
        H_dpwm = 2 * 128
        kpwm = 1 / (H_dpwm * kmod)
        ' Loop delay here is about 104.2 + 50 + 10.4 = 164.6 ns.
        tconv = 10 / fc
        tgate = 5.0000000000000004E-08
        tsample = 1 / fs
        pfsw = tconv + tgate + tsample

        fadc = 10000000
        wadc = 2 * Math.PI * fadc
        wlpf1 = 2 * Math.PI * lpf1
        wlpf2 = 2 * Math.PI * lpf2

        'complex variables definitions
        Dim sf, impedance1, pidc1, zL, zbank1, zbank2, zbank3, zbank4, zbank12, zbank34, zfb, Gvd, Gil, zdroop, zol, Gvo, zdelay, kVout, filter1, filter2, fm, gc, varJi, Zoutdin As Numerics.Complex
        Dim pidc1b As Numerics.Complex
        Dim pidc1c As Numerics.Complex
        Dim pidc1d As Numerics.Complex
        Dim pidc1e As Numerics.Complex

        sf = New Numerics.Complex(0, w)

        impedance1 = New Numerics.Complex(1 / flag_dband, 0)

        Kp = Kp

        ' With the 48 MHz scale, pidc1 = Kp + ki·48e6/s + Kd·s/48e6.
        pidc1b = impedance1 / ki
        pidc1c = impedance1 * Kd
        pidc1d = 1 / (sf * pidc1b)
        pidc1e = sf * pidc1c
        pidc1 = Kp + pidc1d + pidc1e

        varJi = 1 / (1 + (sf / wlpf1))
        Zoutdin = 1 / (1 + (sf / wlpf2))

        zL = New Numerics.Complex(ripFactor + DCRind, w * ind)

        If nCapsBank1 <> 0 Then
            zbank1 = ESRBank1 + sf * ESLBank1 + 1 / (sf * CapsBank1)
        Else
            zbank1 = New Numerics.Complex(100000000.0, 0)
        End If
        If nCapsBank2 <> 0 Then
            zbank2 = ESRBank2 + sf * ESLBank2 + 1 / (sf * CapsBank2)
        Else
            zbank2 = New Numerics.Complex(100000000.0, 0)
        End If
        If nCapsBank3 <> 0 Then
            zbank3 = ESRBank3 + sf * ESLBank3 + 1 / (sf * CapsBank3)
        Else
            zbank3 = New Numerics.Complex(100000000.0, 0)
        End If
        If nCapsBank4 <> 0 Then
            zbank4 = ESRBank4 + sf * ESLBank4 + 1 / (sf * CapsBank4)
        Else
            zbank4 = New Numerics.Complex(100000000.0, 0)
        End If

        zbank12 = zbank1 * zbank2 / (zbank1 + zbank2)
        zbank34 = zbank3 * zbank4 / (zbank3 + zbank4)
        zfb = New Numerics.Complex(rFB, w * lFB)

        Gvd = zbank12 * zbank34 / ((zfb + zbank34) * (zL + zbank12) + zL * zbank12)
        Gil = (zbank12 + zfb + zbank34) / (zL * (zbank12 + zfb + zbank34) + zbank12 * (zfb + zbank34))
        zdroop = loadlinef * ((1 + sf / wzDCR) / (1 + sf / wpDCR)) * (wloadline / (wloadline + sf))
        zol = zbank34 * (zfb * (zL + zbank12) + zL * zbank12) / ((zbank34 + zfb) * (zL + zbank12) + zL * zbank12)
        Gvo = (1 - zol / zbank34) * zbank12 / (zbank12 + zL)
        zdelay = New Numerics.Complex(Math.Cos(w * pfsw), -Math.Sin(w * pfsw))
        kVout = New Numerics.Complex(1 / Vout, 0)
        filter1 = wdroop2 / (wdroop2 + sf)
        filter2 = wadc / (wadc + sf)
        fm = New Numerics.Complex(Fsw * 1000 / fc, 0)
        gc = (kmod * H_dpwm) * zdelay * filter2 * filter1 * varJi * Zoutdin * pidc1

        'open loop output impedance
        ZoutOL(index) = CSng(Numerics.Complex.Abs(zol))
        If ZoutOL(index) > ZoutOLMax Then
            ZoutOLMax = ZoutOL(index)
        End If

        'closed loop output impedance
        Dim zoutNum As Numerics.Complex
        Dim zoutDen As Numerics.Complex
        Dim zoutCL As Numerics.Complex

        ' Closed-loop output impedance with both the voltage loop and the droop loop closed. With
        ' the load line disabled, zdroop is zero and this reduces to zol/(1 + Gvd·fm·gc·Vin).
        zoutNum = zol + Gvo * Gvd * fm * gc * zdroop * Vin + Gil * fm * gc * zdroop * Vin * zol
        ' The denominator is 1 + gc·fm·Vin·(Gvd + Gil·zdroop), the same loop expression used in
        ' tloop.
        zoutDen = Gvd * fm * gc * Vin + Gil * fm * gc * zdroop * Vin + 1
        zoutCL = zoutNum / zoutDen

        ' Magnitude of the closed-loop impedance, tracked against ZoutMax the same way as the
        ' open-loop value.
        ZoutGain(index) = CSng(Numerics.Complex.Abs(zoutCL))
        If ZoutGain(index) > ZoutMax Then
            ZoutMax = ZoutGain(index)
        End If
    End Sub
End Class
