' Evaluates a small-signal model of a multiphase buck power stage under a digital PID controller
' at one angular frequency w, in rad/s because it is used directly as jω. CalculateWcoPhaseGain
' returns the loop's gain in dB and its phase in degrees. CalculateZout writes open- and
' closed-loop output impedance magnitudes into ZoutOL and ZoutGain at a given index and raises
' ZoutOLMax and ZoutMax. Both read the same state: inductor and DCR from the selected device's
' loop entry, four capacitor-bank controls, PCB parasitics, Vin and Vout, the two MOSFET
' selections, and the fields Kp, ki, Kd, lpf1, lpf2, Fsw, numberOfPhases and the loadline
' settings. Each rebuilds the same impedance network and controller chain on its own, differing in
' a few timing constants, in how the loop entry is chosen and in what it outputs.
Option Strict On
Imports System.Numerics

Partial Public Class SugarloafR1PIDUC
    Inherits System.Windows.Forms.UserControl

#Region "Class Variables"


    'Power Train Configuration Variables:

    'Calculated Properties used to draw Zout Graph

#End Region
#Region "Math Functions"

    ''' <summary>
    ''' Returns gain and phase of the loop transfer Term at w. Nothing is cached, so every call
    ''' rereads all controls and fields and follows the current UI state.
    ''' </summary>
    Private Function CalculateWcoPhaseGain(ByVal w As Single) As stBode
        Dim returnValue As New stBode
        ' Only exceptions such as a MOSFET combo box with no selection (SelectedIndex -1) end in
        ' the catch, which passes them on to the caller. Floating-point
        ' division by zero does not throw here.
        Try


            Dim Phase As Single
            Dim Gain As Single

            'Output Inputs==============================================================================================
            Dim co As Single
            Dim eco As Single
            Dim cob1 As Single, cob2 As Single, cob3 As Single, cob4 As Single
            Dim cb1 As Single, cb2 As Single, cb3 As Single, cb4 As Single
            Dim esrb1 As Single, esrb2 As Single, esrb3 As Single, esrb4 As Single
            Dim eslb1 As Single, eslb2 As Single, eslb3 As Single, eslb4 As Single
            Dim rpcb As Single
            Dim lpcb As Single
            Dim Vout As Single
            Dim Vin As Single
            Dim Duty As Single
            Dim rmosfet As Single
            Dim rmosfetLs As Single
            Dim ron As Single
            Dim ro As Single
            Dim lo As Single
            Dim elo As Single
            Dim RDCR As Single
            Dim lco As Single

            ' Despite the names, co is the per-phase inductance in henries, scaled from nH, and
            ' eco is the per-phase DCR in ohms, scaled from mΩ.
            co = _
                 CSng(GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(_loopNumber).nudInductor * 10 ^ -9)
            eco = _
                CSng(GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(_loopNumber).nudDCR * 10 ^ -3)

            ' Phase count. ron, lo and elo are divided by it, which models the phases in parallel.
            ' A zero count makes those Single divisions infinite or NaN instead of throwing.
            ro = numberOfPhases

            cob1 = CSng(nudBank1Quantity.Value)
            cob2 = CSng(nudBank2Quantity.Value)
            cob3 = CSng(nudBank3Quantity.Value)
            cob4 = CSng(nudBank4Quantity.Value)

            ' An empty bank gets a tiny placeholder capacitance and zero parasitics here. Its
            ' impedance is later forced to 1e8 Ω, so it behaves as an open circuit, and the
            ' placeholder only keeps the values defined.
            If cob1 = 0 Then
                cb1 = 1.0E-10F
                eslb1 = 0
                esrb1 = 0
            Else
                ' n parts in parallel: capacitance is multiplied by n, while ESL (pH) and ESR (mΩ)
                ' are divided by n. Example: 4 × 22 µF with 1 mΩ ESR gives 88 µF and 0.25 mΩ.
                cb1 = CSng(CDbl(nudBank1Cap.Value) * 10 ^ -6 * cob1)
                eslb1 = CSng(CDbl(nudBank1ESL.Value) * 10 ^ -12 / cob1)
                esrb1 = CSng(CDbl(nudBank1ESR.Value) * 10 ^ -3 / cob1)
            End If

            If cob2 = 0 Then
                cb2 = 1.0E-10F
                eslb2 = 0
                esrb2 = 0
            Else
                cb2 = CSng(CDbl(nudBank2Cap.Value) * 10 ^ -6 * cob2)
                eslb2 = CSng(CDbl(nudBank2ESL.Value) * 10 ^ -12 / cob2)
                esrb2 = CSng(CDbl(nudBank2ESR.Value) * 10 ^ -3 / cob2)
            End If

            If cob3 = 0 Then
                cb3 = 1.0E-10F
                eslb3 = 0
                esrb3 = 0
            Else
                cb3 = CSng(CDbl(nudBank3Cap.Value) * 10 ^ -6 * cob3)
                eslb3 = CSng(CDbl(nudBank3ESL.Value) * 10 ^ -12 / cob3)
                esrb3 = CSng(CDbl(nudBank3ESR.Value) * 10 ^ -3 / cob3)
            End If

            If cob4 = 0 Then
                cb4 = 1.0E-10F
                eslb4 = 0
                esrb4 = 0
            Else
                cb4 = CSng(CDbl(nudBank4Cap.Value) * 10 ^ -6 * cob4)
                eslb4 = CSng(CDbl(nudBank4ESL.Value) * 10 ^ -12 / cob4)
                esrb4 = CSng(CDbl(nudBank4ESR.Value) * 10 ^ -3 / cob4)
            End If

            ' PCB parasitics between the two bank pairs: resistance is entered in mΩ and
            ' inductance in pH.
            rpcb = CSng(CDbl(nudRpcb.Value) * 0.001) 'v4.60
            lpcb = CSng(CDbl(nudLpcb.Value) * 10 ^ -12)
            Vin = CSng(nudVin.Value)
            Vout = CSng(nudVout.Value)

            'Duty Cycle of 12V to 1.xV is pretty low, Causing the gain to be very low
            Duty = Vout / Vin
            rmosfet = CSng(hsMosfet(cboHsMosfet.SelectedIndex).Rds * 10 ^ -3) 'v4.60
            rmosfetLs = CSng(lsMosfet(cboLsMosfet.SelectedIndex).Rds * 10 ^ -3)
            ' Duty-weighted average on-resistance, shared across phases. Example: Vin 12 and Vout
            ' 1.2 give Duty 0.1, and with 5 mΩ high side and 2 mΩ low side the result is (0.5 +
            ' 1.8) mΩ / ro, or 1.15 mΩ for two phases.
            ron = (Duty * rmosfet + (1 - Duty) * rmosfetLs) / ro
            lo = co / ro
            elo = eco / ro
            RDCR = co
            lco = eco

            ' Controller rates in Hz. fco sets the PID time base (24 MHz here, 48 MHz in
            ' CalculateZout), fs is the ADC rate, and flc places the fixed Rload pole.
            Dim fco As Double = 24000000
            Dim fo As Double = fco
            Dim fs As Double = 96000000
            Dim flc As Double = 10000000
            Dim omlc As Double = 2 * Math.PI * flc
            Dim omDelay As Double = 2 * Math.PI * loadlineBW * 1000 'khz

            ' With the loadline disabled llGain is 0, so Av1 becomes 0 and the inner loadline
            ' feedback drops out of Term.
            Dim llGain As Double
            If loadlineEn Then
                llGain = loadline * 0.001
            Else
                llGain = 0
            End If

            Dim tsamp As Double = 1.0000000000000001E-07

            ' The and delcld cancel each other: delcld = 1/((lo/(elo·tsamp))·tsamp) = elo/lo. ESR
            ' = lco/RDCR = eco/co. Both corners therefore equal DCR/L in rad/s, apart from Single
            ' rounding. Example: 100 nH and 1 mΩ give 10,000 rad/s for each.
            Dim The As Double = lo / (elo * tsamp)
            Dim ESR As Double = 1 / (CSng(RDCR) / CSng(lco))
            Dim delcld As Double = 1 / (The * tsamp) 'Zero

            Dim P As Double = 2 '2 Pole Low Pass Filter
            Dim Ave As Double = 256 'Number of averaging (256=8 bits)

            ' Loop delay is 10 ADC clocks plus a fixed 30 ns plus half a period of fo. With fs 96
            ' MHz and fo 24 MHz: 104.2 + 30 + 20.8 ≈ 155 ns.
            Dim tAdc As Double = 10 / fs
            Dim tFixed As Double = 3.0000000000000004E-08
            Dim tHalf As Double = 1 / (2 * fo)
            Dim tdelay As Double = tAdc + tFixed + tHalf

            Dim fpz1 As Double = 10000000 'Zero in SG_MultiLoop.xls

            'PID======================================================================================
            Dim omZi As Double = 2 * Math.PI * fpz1
            Dim omZe As Double = 2 * Math.PI * lpf1
            Dim omZe2 As Double = 2 * Math.PI * lpf2

            '--------------------------------------- Calculate PID----------------------------------------
            Dim om As New Complex(0, w)
            ' PID in continuous form with time base tc = 1/fco, which works out to Kp +
            ' ki·fco/(jω) + Kd·jω/fco.
            Dim tc As New Complex(1 / fco, 0)
            Dim kiScaled As Complex = tc / ki
            Dim kdScaled As Complex = tc * Kd
            Dim integralTerm As Complex = 1 / (om * kiScaled)
            Dim derivativeTerm As Complex = om * kdScaled
            Dim PID As Complex = Kp + integralTerm + derivativeTerm

            ' Two single-pole low-pass filters at lpf1 and lpf2 Hz. Each is 1/(1 + jω/ωp), which
            ' gives -3 dB and -45° at its own corner.
            Dim lpfGain1 As Complex = 1 / (1 + om / omZe)
            Dim lpfGain2 As Complex = 1 / (1 + om / omZe2)

            ' Phase-leg impedance: averaged on-resistance plus DCR, in series with the paralleled
            ' inductance.
            Dim zc As New Complex(ron + elo, w * lo)

            Dim zbank1, zbank2, zbank3, zbank4 As Complex

            ' An empty bank is a 1e8 Ω resistor, so it barely loads its partner in the parallel
            ' combination below. Any other bank is ESR, ESL and C in series: ESR + jω·ESL +
            ' 1/(jω·C).
            If cob1 = 0 Then
                zbank1 = New Complex(100000000, 0)
            Else
                zbank1 = esrb1 + om * eslb1 + 1 / (om * cb1)
            End If


            If cob2 = 0 Then
                zbank2 = New Complex(100000000, 0)
            Else
                zbank2 = esrb2 + om * eslb2 + 1 / (om * cb2)
            End If


            If cob3 = 0 Then
                zbank3 = New Complex(100000000, 0)
            Else
                zbank3 = esrb3 + om * eslb3 + 1 / (om * cb3)
            End If

            If cob4 = 0 Then
                zbank4 = New Complex(100000000, 0)
            Else
                zbank4 = esrb4 + om * eslb4 + 1 / (om * cb4)
            End If

            ' Banks 1 and 2 sit in parallel at the inductor node (zout), and banks 3 and 4 in
            ' parallel beyond the PCB (zclc). If both banks of a pair are empty, the pair comes
            ' out as 5e7 Ω.
            Dim zout As Complex = zbank1 * zbank2 / (zbank1 + zbank2)
            Dim zclc As Complex = zbank3 * zbank4 / (zbank3 + zbank4)

            Dim zpcb As New Complex(rpcb, w * lpcb)


            ' zLC_CE is the voltage ratio from the switch node to the zclc node through the zc,
            ' zout, zpcb, zclc ladder. zce is the admittance 1/(zc + zout‖(zpcb + zclc)) seen from
            ' the switch node, i.e. inductor current per volt.
            Dim zLC_CE As Complex = zout * zclc / ((zpcb + zclc) * (zc + zout) + zc * zout)
            Dim zce As Complex = (zout + zpcb + zclc) / (zc * (zout + zpcb + zclc) + zout * (zpcb + zclc))


            'Loadline - Instead of specifying the loadline we should specify 
            ' Loadline BW and Loadline and let the equation take care of the frequency response
            'step 2
            'Loadline is direct gain (Controller gain)
            Dim Av1 As Complex = llGain * ((1 + om / ESR) / (1 + om / delcld)) * (omDelay / (omDelay + om))


            'step 3
            Dim zDelay As New Complex(Math.Cos(w * tdelay), -Math.Sin(w * tdelay))
            ' Rload and Av are fixed single poles at 10 MHz (flc and fpz1). zDelay above is
            ' e^(-jω·tdelay), which adds phase lag without changing magnitude.
            Dim Rload As Complex = omlc / (omlc + om)
            Dim Av As Complex = omZi / (omZi + om)


            ' step 5
            Dim vMultiplier As New Complex(Fsw * 1000 / fs, 0)
            ' Term2 is the forward controller chain, scaled by 2 × 256 = 512. Term closes the
            ' inner loadline loop: the forward gain Term2·vMultiplier·Vin·zLC_CE is divided by 1 +
            ' Term2·vMultiplier·Vin·zce·Av1. vMultiplier is Fsw×1000/fs, so 500 gives about
            ' 0.0052.
            Dim Term2 As Complex = (P * Ave) * zDelay * Av * Rload * lpfGain1 * lpfGain2 * PID
            Dim Term As Complex = Term2 * vMultiplier * Vin * zLC_CE / (1 + Term2 * vMultiplier * Vin * zce * Av1)

            'Calculate Phase Here
            'the phase and gain will be added to array when filter button is pushed or the calculations are done

            Phase = CSng((180 / Math.PI) * Math.Atan2(Term.Imaginary, Term.Real))
            ' Shifts the angle by 180°, which equals the angle of -Term. Atan2 stays within ±180°,
            ' so only the sign decides and the -360 bound is never reached. Example: -30° becomes
            ' 150°, 30° becomes -150°, -180° becomes 0°.
            If (Phase <= 0) And (Phase >= -360) Then

                Phase += 180
            Else
                Phase -= 180
            End If

            ' Magnitude in dB: |Term| = 1 gives 0 dB and 0.1 gives -20 dB. A zero magnitude yields
            ' negative infinity.
            Gain = CSng(20 * Math.Log10(Complex.Abs(Term)))

            returnValue.Phase = Phase
            returnValue.Gain = Gain
        Catch ex As Exception
            Throw
        End Try

        Return returnValue

    End Function



    ''' <summary>
    ''' Stores the open- and closed-loop output impedance magnitudes at w in ZoutOL and ZoutGain at
    ''' index, so index must lie within both arrays. ZoutOLMax and ZoutMax are only ever raised
    ''' here, so they hold the largest values stored since they were last set lower.
    ''' </summary>
    Private Sub CalculateZout(ByVal index As Int32, ByVal w As Single)


        Dim co As Single
        Dim eco As Single

        ' Loop 0 reads its own entry, and any other _loopNumber reads entry 1.
        ' CalculateWcoPhaseGain instead indexes directly by _loopNumber.
        If _loopNumber = 0 Then
            co = _
                 CSng(GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(0).nudInductor * 10 ^ -9)
            eco = _
                CSng(GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(0).nudDCR * 10 ^ -3)
        Else
            co = _
                 CSng(GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(1).nudInductor * 10 ^ -9)
            eco = _
                CSng(GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(1).nudDCR * 10 ^ -3)
        End If

        Dim ro As Single
        ro = numberOfPhases

        'Output Inputs==============================================================================================

        Dim cob1 As Single, cob2 As Single, cob3 As Single, cob4 As Single
        Dim cb1 As Single, cb2 As Single, cb3 As Single, cb4 As Single
        Dim esrb1 As Single, esrb2 As Single, esrb3 As Single, esrb4 As Single
        Dim eslb1 As Single, eslb2 As Single, eslb3 As Single, eslb4 As Single


        cob1 = CSng(nudBank1Quantity.Value)
        cob2 = CSng(nudBank2Quantity.Value)
        cob3 = CSng(nudBank3Quantity.Value)
        cob4 = CSng(nudBank4Quantity.Value)


        If cob1 = 0 Then

            cb1 = 1.0E-10F
            eslb1 = 0
            esrb1 = 0
        Else

            cb1 = CSng(CDbl(nudBank1Cap.Value) * 10 ^ -6 * cob1)
            eslb1 = CSng(CDbl(nudBank1ESL.Value) * 10 ^ -12 / cob1)
            esrb1 = CSng(CDbl(nudBank1ESR.Value) * 10 ^ -3 / cob1)

        End If

        If cob2 = 0 Then

            cb2 = 1.0E-10F
            eslb2 = 0
            esrb2 = 0
        Else

            cb2 = CSng(CDbl(nudBank2Cap.Value) * 10 ^ -6 * cob2)
            eslb2 = CSng(CDbl(nudBank2ESL.Value) * 10 ^ -12 / cob2)
            esrb2 = CSng(CDbl(nudBank2ESR.Value) * 10 ^ -3 / cob2)

        End If

        If cob3 = 0 Then

            cb3 = 1.0E-10F
            eslb3 = 0
            esrb3 = 0
        Else

            cb3 = CSng(CDbl(nudBank3Cap.Value) * 10 ^ -6 * cob3)
            eslb3 = CSng(CDbl(nudBank3ESL.Value) * 10 ^ -12 / cob3)
            esrb3 = CSng(CDbl(nudBank3ESR.Value) * 10 ^ -3 / cob3)

        End If

        If cob4 = 0 Then

            cb4 = 1.0E-10F
            eslb4 = 0
            esrb4 = 0
        Else

            cb4 = CSng(CDbl(nudBank4Cap.Value) * 10 ^ -6 * cob4)
            eslb4 = CSng(CDbl(nudBank4ESL.Value) * 10 ^ -12 / cob4)
            esrb4 = CSng(CDbl(nudBank4ESR.Value) * 10 ^ -3 / cob4)

        End If


        Dim rpcb As Single = CSng(CDbl(nudRpcb.Value) * 0.001) 'v4.60
        Dim lpcb As Single = CSng(CDbl(nudLpcb.Value) * 10 ^ -12)
        Dim Vin As Single = CSng(nudVin.Value)
        Dim Vout As Single = CSng(nudVout.Value)

        'Duty Cycle of 12V to 1.xV is pretty low, Causing the gain to be very low
        Dim Duty As Single = Vout / Vin
        Dim rmosfet As Single = CSng(hsMosfet(cboHsMosfet.SelectedIndex).Rds * 10 ^ -3) 'v4.60
        Dim rmosfetLs As Single = CSng(lsMosfet(cboLsMosfet.SelectedIndex).Rds * 10 ^ -3)
        Dim ron As Single = (Duty * rmosfet + (1 - Duty) * rmosfetLs) / ro
        Dim lo As Single = co / ro
        Dim elo As Single = eco / ro
        Dim RDCR As Single = co
        Dim lco As Single = eco

        ' Timing differs from CalculateWcoPhaseGain: fco is 48 MHz, fo equals fs, tFixed is 50 ns
        ' and tHalf is a full 1/fo. The delay here is 104.2 + 50 + 10.4 ≈ 164.6 ns.
        Dim fco As Double = 48000000
        Dim fs As Double = 96000000
        Dim fo As Double = fs
        Dim flc As Double = 10000000
        Dim omlc As Double = 2 * Math.PI * flc
        Dim omDelay As Double = 2 * Math.PI * loadlineBW * 1000 'khz

        Dim llGain As Double
        If loadlineEn Then
            llGain = loadline * 0.001
        Else
            llGain = 0
        End If

        Dim tsamp As Double = 1.0000000000000001E-07

        Dim The As Double = lo / (elo * tsamp)
        Dim ESR As Double = 1 / (CSng(RDCR) / CSng(lco))
        Dim delcld As Double = 1 / (The * tsamp) 'Zero

        Dim P As Double = 2 '2 Pole Low Pass Filter
        Dim Ave As Double = 256 'Number of averaging (256=8 bits)

        Dim tAdc As Double = 10 / fs
        Dim tFixed As Double = 5.0000000000000004E-08
        Dim tHalf As Double = 1 / fo
        Dim tdelay As Double = tAdc + tFixed + tHalf


        Dim fpz1 As Double = 10000000 'Zero in SG_MultiLoop.xls

        '============================================================================================
        'Zout Gain Variables
        Dim omZi As Double = 2 * Math.PI * fpz1
        Dim omZe As Double = 2 * Math.PI * lpf1
        Dim omZe2 As Double = 2 * Math.PI * lpf2


        '--------------------------------------- Calculate PID----------------------------------------
        Dim om As New Complex(0, w)
        Dim tc As New Complex(1 / fco, 0)
        Dim kiScaled As Complex = tc / ki
        Dim kdScaled As Complex = tc * Kd
        Dim integralTerm As Complex = 1 / (om * kiScaled)
        Dim derivativeTerm As Complex = om * kdScaled
        Dim PID As Complex = Kp + integralTerm + derivativeTerm

        Dim lpfGain1 As Complex = 1 / (1 + om / omZe)
        Dim lpfGain2 As Complex = 1 / (1 + om / omZe2)

        Dim zc As New Complex(ron + elo, w * lo)

        Dim zbank1, zbank2, zbank3, zbank4 As Complex

        If cob1 = 0 Then
            zbank1 = New Complex(100000000, 0)
        Else
            zbank1 = esrb1 + om * eslb1 + 1 / (om * cb1)
        End If


        If cob2 = 0 Then
            zbank2 = New Complex(100000000, 0)
        Else
            zbank2 = esrb2 + om * eslb2 + 1 / (om * cb2)
        End If


        If cob3 = 0 Then
            zbank3 = New Complex(100000000, 0)
        Else
            zbank3 = esrb3 + om * eslb3 + 1 / (om * cb3)
        End If

        If cob4 = 0 Then
            zbank4 = New Complex(100000000, 0)
        Else
            zbank4 = esrb4 + om * eslb4 + 1 / (om * cb4)
        End If

        Dim zout As Complex = zbank1 * zbank2 / (zbank1 + zbank2)
        Dim zclc As Complex = zbank3 * zbank4 / (zbank3 + zbank4)

        Dim zpcb As New Complex(rpcb, w * lpcb)


        Dim zLC_CE As Complex = zout * zclc / ((zpcb + zclc) * (zc + zout) + zc * zout)
        Dim zce As Complex = (zout + zpcb + zclc) / (zc * (zout + zpcb + zclc) + zout * (zpcb + zclc))


        'Loadline - Instead of specifying the loadline we should specify 
        ' Loadline BW and Loadline and let the equation take care of the frequency response
        'step 2
        'Loadline is direct gain (Controller gain)
        Dim Av1 As Complex = llGain * ((1 + om / ESR) / (1 + om / delcld)) * (omDelay / (omDelay + om))

        'step 4
        Dim AvLC2 As Complex = zclc * (zpcb * (zc + zout) + zc * zout) / ((zclc + zpcb) * (zc + zout) + zc * zout)
        ' AvLC2 above is the passive impedance at the zclc node with the switch node held at zero:
        ' zclc ‖ (zpcb + zc‖zout). AvLC1 is the share of a current injected there that reaches the
        ' phase leg: the part not taken by zclc, then split between zout and zc.
        Dim AvLC1 As Complex = (1 - AvLC2 / zclc) * zout / (zout + zc)


        'step 3
        Dim zDelay As New Complex(Math.Cos(w * tdelay), -Math.Sin(w * tdelay))
        Dim Rload As Complex = omlc / (omlc + om)
        Dim Av As Complex = omZi / (omZi + om)


        ' step 5
        Dim vMultiplier As New Complex(Fsw * 1000 / fs, 0)
        Dim Term2 As Complex = (P * Ave) * zDelay * Av * Rload * lpfGain1 * lpfGain2 * PID


        '============================================================================================

        ZoutOL(index) = CSng(Complex.Abs(AvLC2))
        ' ZoutOL holds the open-loop magnitude |AvLC2| in ohms.
        If ZoutOL(index) > ZoutOLMax Then ZoutOLMax = ZoutOL(index)

        Dim ZoutCL_NUM As Complex
        Dim ZoutCL_DEN As Complex
        Dim ZoutCL As Complex

        ' Closed-loop impedance: the passive AvLC2 plus the loadline-path terms through Av1,
        ' divided by one plus the voltage loop gain (zLC_CE path) and the loadline loop gain (zce
        ' path). With llGain 0 both Av1 terms vanish, leaving ZoutCL = AvLC2 / (1 +
        ' zLC_CE·vMultiplier·Term2·Vin).
        ZoutCL_NUM = AvLC2 + AvLC1 * zLC_CE * vMultiplier * Term2 * Av1 * Vin + _
            zce * vMultiplier * Term2 * Av1 * Vin * AvLC2

        ZoutCL_DEN = zLC_CE * vMultiplier * Term2 * Vin + zce * vMultiplier * Term2 * Av1 * Vin + 1

        ZoutCL = ZoutCL_NUM / ZoutCL_DEN

        ' The closed-loop magnitude goes into ZoutGain and raises ZoutMax when it is larger.
        ZoutGain(index) = CSng(Complex.Abs(ZoutCL))
        If ZoutGain(index) > ZoutMax Then ZoutMax = ZoutGain(index)
    End Sub

#End Region
End Class
