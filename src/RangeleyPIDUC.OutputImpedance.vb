' Computes the output impedance of a switching power stage under digital PID control at one
' angular frequency w, and records its magnitude at slot index. Inductors, switches, four
' capacitor banks and PCB parasitics form a complex impedance network. That network is combined
' with delay, filter and compensator gains into a closed-loop result. ZoutOL gets the open-loop
' magnitude and ZoutGain the closed-loop one. ZoutOLMax and ZoutMax are only ever raised here, so
' they hold the largest magnitude seen across calls.
Imports System.Numerics

Partial Public Class RangeleyPIDUC
    Inherits System.Windows.Forms.UserControl

    Private Sub CalculateZout(ByVal index As Integer, ByVal w As Single)
        Dim Lind As Single       'Output inductance
        Dim Rdcr As Single       'Output resistance
        Dim i As Single
        ' A _loopNumber of 0 reads loop 0's inductor and DCR; any other value reads loop 1's.
        If _loopNumber = 0 Then
            Lind = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(0).nudInductor * 0.000000001 'Output Indictance - nH
            Rdcr = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(0).nudDCR * 0.001   'Output resistance - mOhm
        Else
            Lind = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(1).nudInductor * 0.000000001 'Output Indictance - nH
            Rdcr = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(1).nudDCR * 0.001   'Output resistance - mOhm
        End If

        i = Me.numberOfPhases


        Dim Csout1 As Single = Convert.ToSingle(Me.nudBank1Quantity.Value)
        Dim Csout2 As Single = Convert.ToSingle(Me.nudBank2Quantity.Value)
        Dim Csout3 As Single = Convert.ToSingle(Me.nudBank3Quantity.Value)
        Dim Csout4 As Single = Convert.ToSingle(Me.nudBank4Quantity.Value)

        Dim Cout1 As Single
        Dim Resc1 As Single
        Dim Louti1 As Single
        If Csout1 = 0 Then
            Cout1 = 0.0000000001
            Louti1 = 0
            Resc1 = 0
        Else
            ' N identical capacitors in parallel multiply capacitance by N and divide ESL and ESR
            ' by N, after converting µF, pH and mΩ to SI units; 4 × 22 µF with 1 mΩ ESR gives 88
            ' µF and 0.25 mΩ.
            Cout1 = Convert.ToDouble(Me.nudBank1Cap.Value) * 0.000001 * Csout1
            Louti1 = Convert.ToDouble(Me.nudBank1ESL.Value) * 0.000000000001 / Csout1
            Resc1 = Convert.ToDouble(Me.nudBank1ESR.Value) * 0.001 / Csout1
        End If

        Dim Cout2 As Single
        Dim Resc2 As Single
        Dim Louti2 As Single
        If Csout2 = 0 Then
            Cout2 = 0.0000000001
            Louti2 = 0
            Resc2 = 0
        Else
            Cout2 = Convert.ToDouble(Me.nudBank2Cap.Value) * 0.000001 * Csout2
            Louti2 = Convert.ToDouble(Me.nudBank2ESL.Value) * 0.000000000001 / Csout2
            Resc2 = Convert.ToDouble(Me.nudBank2ESR.Value) * 0.001 / Csout2
        End If

        Dim Cout3 As Single
        Dim Resc3 As Single
        Dim Louti3 As Single
        If Csout3 = 0 Then
            Cout3 = 0.0000000001
            Louti3 = 0
            Resc3 = 0
        Else
            Cout3 = Convert.ToDouble(Me.nudBank3Cap.Value) * 0.000001 * Csout3
            Louti3 = Convert.ToDouble(Me.nudBank3ESL.Value) * 0.000000000001 / Csout3
            Resc3 = Convert.ToDouble(Me.nudBank3ESR.Value) * 0.001 / Csout3
        End If

        Dim Cout4 As Single
        Dim Resc4 As Single
        Dim Louti4 As Single
        If Csout4 = 0 Then
            Cout4 = 0.0000000001
            Louti4 = 0
            Resc4 = 0
        Else
            Cout4 = Convert.ToDouble(Me.nudBank4Cap.Value) * 0.000001 * Csout4
            Louti4 = Convert.ToDouble(Me.nudBank4ESL.Value) * 0.000000000001 / Csout4
            Resc4 = Convert.ToDouble(Me.nudBank4ESR.Value) * 0.001 / Csout4
        End If

        Dim Rpcb As Single = Convert.ToDouble(Me.nudRpcb.Value) * 0.001
        Dim Lpcb As Single = Convert.ToDouble(Me.nudLpcb.Value) * 0.000000000001
        Dim Vin As Single = Convert.ToSingle(Me.nudVin.Value)
        Dim Vo As Single = Convert.ToSingle(Me.nudVout.Value)

        ' The duty cycle weights each switch's on-resistance by its conduction share, and the
        ' result is divided by the phase count. With 1 V out, 12 V in, 5 mΩ and 2 mΩ switches and
        ' 4 phases: (0.0833·0.005 + 0.9167·0.002)/4 ≈ 0.56 mΩ.
        Dim D As Single = Vo / Vin
        Dim RdsonHS As Single = Me.hsMosfet(Me.cboHsMosfet.SelectedIndex).Rds * 0.001
        Dim RdsonLS As Single = Me.lsMosfet(Me.cboLsMosfet.SelectedIndex).Rds * 0.001
        Dim Rsim As Single = (D * RdsonHS + (1 - D) * RdsonLS) / i

        ' Phases act in parallel, so the effective inductance and DCR are divided by the phase
        ' count. LTotAll and RESRTotAll keep the single-phase values.
        Dim Lout As Single = Lind / i
        Dim Resr As Single = Rdcr / i

        Dim LTotAll As Single = Lind
        Dim RESRTotAll As Single = Rdcr

        Dim fsw1 As Double = 48000000.0
        Dim fsw2 As Double = 96000000.0
        Dim fswc As Double = fsw2
        Dim Fc As Double = 10000000.0
        Dim w1 As Double = 2 * Math.PI * Fc
        Dim wLoadline As Double = 2 * Math.PI * loadlineBW * 1000

        Dim load_res As Double
        If loadlineEn Then
            load_res = loadline * 0.001
        Else
            load_res = 0
        End If
        Dim load_res_tcm As Double = 0.0000001
        ' load_FALL reduces to Resr/Lout and load_RISE to Rdcr/Lind; both equal DCR/L in rad/s, so
        ' 1 mΩ with 100 nH gives 1e4.
        Dim load_res_ratio As Double = Lout / (Resr * load_res_tcm)
        Dim load_RISE As Double = 1 / (LTotAll / RESRTotAll)
        Dim load_FALL As Double = 1 / (load_res_ratio * load_res_tcm)

        Dim cicStages As Double = 2
        Dim cicDecimation As Double = 256
        Dim Tadc As Double = 10 / fsw2
        Dim Tcalc As Double = 0.00000005
        Dim Tpwm As Double = 1 / fswc
        ' The total loop delay adds 10 ADC cycles at 96 MHz (≈104.2 ns), 50 ns of calculation and
        ' one PWM period (≈10.4 ns), for ≈164.6 ns.
        Dim T As Double = Tadc + Tcalc + Tpwm
        Dim Fdac As Double = 10000000.0
        Dim w2 As Double = 2 * Math.PI * Fdac
        Dim wLpf1 As Double = 2 * Math.PI * lpf1
        Dim wLpf2 As Double = 2 * Math.PI * lpf2

        Dim s As New Complex(0, w)

        ' Using the sample period Ts = 1/fsw1 turns the discrete gains into a continuous PID: Kp +
        ' ki/(s·Ts) + Kd·Ts·s.
        Dim Zcompd As New Complex(1 / fsw1, 0)
        Dim Zki As Complex = Zcompd / ki
        Dim Zkd As Complex = Zcompd * Kd
        Dim Zi As Complex = 1 / (s * Zki)
        Dim Zp As Complex = s * Zkd
        Dim Zout_inner_loop As Complex = Kp + Zi + Zp
        Dim Fpwm1 As Complex = 1 / (1 + s / wLpf1)
        Dim Fpwm2 As Complex = 1 / (1 + s / wLpf2)

        Dim ZL As New Complex(Rsim + Resr, w * Lout)
        '<----- Impedance of the Capacitor Bank --->
        Dim Zc1 As Complex
        Dim Zc2 As Complex
        Dim Zc3 As Complex
        Dim Zc4 As Complex
        If Csout1 <> 0 Then
            Zc1 = Resc1 + s * Louti1 + 1 / (s * Cout1)
        Else
            ' A 1e8 Ω value for an empty bank acts as an open circuit, so the parallel pair
            ' reduces to the other bank; 1 mΩ in parallel with 1e8 Ω stays ≈1 mΩ.
            Zc1 = New Complex(100000000.0, 0)
        End If
        If Csout2 <> 0 Then
            Zc2 = Resc2 + s * Louti2 + 1 / (s * Cout2)
        Else
            Zc2 = New Complex(100000000.0, 0)
        End If
        If Csout3 <> 0 Then
            Zc3 = Resc3 + s * Louti3 + 1 / (s * Cout3)
        Else
            Zc3 = New Complex(100000000.0, 0)
        End If
        If Csout4 <> 0 Then
            Zc4 = Resc4 + s * Louti4 + 1 / (s * Cout4)
        Else
            Zc4 = New Complex(100000000.0, 0)
        End If
        Dim Zc12 As Complex = Zc1 * Zc2 / (Zc1 + Zc2) '  Impedance of the first branch of the Capacitor Bank
        Dim Zc34 As Complex = Zc3 * Zc4 / (Zc3 + Zc4) '  Impedance of the second branch of the Capacitor Bank
        Dim Zpcb As New Complex(Rpcb, w * Lpcb)
        ' Banks 1–2 sit at the inductor node and banks 3–4 at the output node, joined through
        ' Zpcb. Gvi carries inductor-side drive to the output voltage, and Gvd is the admittance
        ' seen by the inductor, 1/(ZL + Zc12‖(Zpcb+Zc34)).
        Dim Gvi As Complex = Zc12 * Zc34 / ((Zpcb + Zc34) * (ZL + Zc12) + ZL * Zc12)
        Dim Gvd As Complex = (Zc12 + Zpcb + Zc34) / (ZL * (Zc12 + Zpcb + Zc34) + Zc12 * (Zpcb + Zc34))
        ' Hll combines the load-line resistance, a zero at load_RISE and a pole at load_FALL, and
        ' a low-pass at loadlineBW·1000 Hz. With loadlineEn False it is zero, and the closed-loop
        ' result reduces to Zo/(1 + Gvi·Hgd·Hc·Vin).
        Dim Hll As Complex = load_res *
            ((1 + s / load_RISE) / (1 + s / load_FALL)) *
            (wLoadline / (wLoadline + s))
        ' Zo is Zc34 in parallel with Zpcb + (ZL‖Zc12), the impedance seen at the output node with
        ' the loop open.
        Dim Zo As Complex = Zc34 * (Zpcb * (ZL + Zc12) + ZL * Zc12) / ((Zc34 + Zpcb) * (ZL + Zc12) + ZL * Zc12)
        Dim Zd As Complex = (1 - Zo / Zc34) * Zc12 / (Zc12 + ZL)

        ' e^(−jwT) has unit magnitude and only adds a phase lag of w·T.
        Dim Hdelay As New Complex(Math.Cos(w * T), -Math.Sin(w * T))
        Dim LpfADC As Complex = w1 / (w1 + s)
        Dim LpfDAC As Complex = w2 / (w2 + s)
        ' Hgd is Fsw·1000 divided by 96 MHz; an Fsw of 800 gives ≈0.00833.
        Dim Hgd As New Complex(Fsw * 1000 / fsw2, 0)
        ' The CIC stages and decimation contribute a fixed factor of 2·256 = 512.
        Dim Hc As Complex = (cicStages * cicDecimation) * Hdelay * LpfDAC * LpfADC * Fpwm1 * Fpwm2 * Zout_inner_loop

        ' The open-loop magnitude is stored before any feedback term is applied.
        ZoutOL(index) = Complex.Abs(Zo)
        If ZoutOL(index) > ZoutOLMax Then ZoutOLMax = ZoutOL(index)

        'Closed Loop Transfer Function for All Cases:
        Dim Num As Complex = Zo + Zd * Gvi * Hgd * Hc * Hll * Vin + Gvd * Hgd * Hc * Hll * Vin * Zo
        ' The terms without Hll set the voltage-loop gain, and the Hll terms add the load-line
        ' path. This makes the result approach the load-line resistance where the loop gain is
        ' high.
        Dim Den As Complex = Gvi * Hgd * Hc * Vin + Gvd * Hgd * Hc * Hll * Vin + 1

        Dim Zout_CL As Complex = Num / Den

        ZoutGain(index) = Complex.Abs(Zout_CL)
        If ZoutGain(index) > ZoutMax Then ZoutMax = ZoutGain(index)
    End Sub


End Class
