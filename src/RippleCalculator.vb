''' <summary>
''' Estimates a multiphase regulator's output overshoot, output ripple, inductor ripple and peak
''' current, and input ripple from the form's numeric inputs, writing each result to a label. One
''' click handler runs these stages in order: a 10 ns time-stepped load-step simulation, a 5 ns pass
''' over one switching period, closed-form inductor currents, and a sweep over load current. Lind is
''' redefined between the first two stages. The last stage reuses t2 and the last on-time ripple
''' value left by the ripple pass, so the stages must stay in this order.
''' </summary>
Public Class RippleCalculator


    Private Sub btnCapacitor1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCalculate.Click

        ' Inputs are scaled to SI units (µF, mΩ, pH, nH), and the inductance is divided by the
        ' phase count to give the combined inductance of all phases.
        Dim CapValueOutside As Double = CDbl(RPLnudCapOutside.Value) * 0.000001
        Dim CapValueInside As Double = CDbl(RPLnudCapInside.Value) * 0.000001
        Dim Resr As Double = CDbl(RPLnudESR.Value) * 0.001
        Dim Lesl As Double = (CDbl(RPLnudESL.Value) * 1.0E-12)
        Dim Lind As Double = CDbl(RPLnudInductor.Value) * 1.0E-09 / CDbl(RPLnudNphase.Value)
        ' The load slews at a fixed 1e9 A/s, so a 100 A step gives TStep = 100 ns, which is ten 10
        ' ns iterations.
        Dim Ramp As Double = 1.0E+09
        Dim TStep As Double = CDbl(RPLnudLoadStep.Value) / Ramp 'use current ramp to figure out when target current will be reached.

        Dim i As Double
        Dim IcoutMax As Double = 0.0#
        Dim Icout As Double
        Dim loadstep1 As Integer = 0
        i = 0.001
        Dim TimeStart As Double
        Dim LoadFall As Double
        Dim Vdroop As Double
        Dim VdroopF As Single
        Dim t1, t2 As Double
        Dim vrise As Single
        Dim Vrippleinductorstart, Vrippleinductorend As Double
        Dim Vrippleinductor, IcintoCore As Double
        Dim IncinCap1, IncinResr, IncinLesl As Double
        Dim VcapStep, VesrStep, VeslStep As Double
        Dim VcoutESR As Double
        Dim IincinSum2 As Double
        Dim SumstepD As Double

        'Output-----> Calculation Vourmax  including Icout (A/F)  and Vd ( droop voltage caused by load step with LoadLine )
        Do While i > 0.0
            ' i starts at 0.001 only so the loop is entered, and the loop ends once i returns to
            ' zero.
            loadstep1 += 1
            TimeStart = loadstep1 * 0.00000001
            ' Capacitor current ramps with the load until TStep, then falls at Vout/Lind until
            ' Lind*step/Vout past TStep; at 50 ns on a 100 A step, i is 50 A.
            If TimeStart < TStep Then
                i = 1000000000.0 * TimeStart
            ElseIf TimeStart < Lind * CDbl(RPLnudLoadStep.Value) / CDbl(RPLnudVout.Value) + TStep Then
                i = CDbl(RPLnudLoadStep.Value) - CDbl(RPLnudVout.Value) * (TimeStart - TStep) / Lind
            Else
                i = 0.0
            End If
            If TimeStart < TStep Then
                ' LoadFall falls linearly to zero at TStep and scales the load-line term in
                ' Vdroop.
                LoadFall = CDbl(RPLnudLoadStep.Value) - Ramp * TimeStart
            Else
                LoadFall = 0.0
            End If
            VcapStep = i * TimeStart / (CapValueOutside + CapValueInside)
            VesrStep = Resr * i
            ' TimeStart is at least 10 ns here, so the ESL term never divides by zero.
            VeslStep = Lesl * i / TimeStart
            Icout = VcapStep + VesrStep + VeslStep
            Vdroop = CDbl(RPLnudVout.Value) - LoadFall * CDbl(RPLnudLoadLine.Value) * 0.001 + Icout
            If Vdroop > IcoutMax Then
                IcoutMax = Vdroop
            End If
        Loop

        ' The limit is step times load line plus 50 mV; for example, 100 A with 1 gives 150 mV.
        VdroopF = CSng(RPLnudLoadStep.Value * RPLnudLoadLine.Value + 50)
        lbl1CapVosSpec.Text = "Vos Spec " & Format(VdroopF, "##0.0") & " mV"
        lbl1CapVos.Text = Format((IcoutMax - CDbl(RPLnudVout.Value)) * 1000, "##0.0") & " mV"


        'Vout Ripple
        'Output-----> Calculation Vout_ripple p-p  including Resr and Lind for 1 phase  
        Lind = CDbl(RPLnudInductor.Value) * 1.0E-09

        ' With Fsw in kHz, t1 is the period, t2 the duty ratio and vrise the on-time; 500 kHz, 12
        ' V to 1.2 V gives 2 µs, 0.1 and 200 ns.
        t1 = 0.001 / CDbl(RPLnudFsw.Value)
        t2 = CDbl(RPLnudVout.Value / RPLnudVin.Value)
        vrise = CSng(t1 * t2)
        ' Ripple current uses a 1.1 margin: 10.8 V x 200 ns x 1.1 / 150 nH gives 15.84 A.
        Vrippleinductor = CSng(RPLnudVin.Value - RPLnudVout.Value) * vrise * 1.1 / Lind
        IcoutMax = 0.0
        VcoutESR = 0.0
        loadstep1 = 0
        TimeStart = 0.0

        Do While TimeStart < t1
            TimeStart = loadstep1 * 0.000000005
            ' The current rises from minus half the ripple during the on-time and falls from plus
            ' half after it.
            If TimeStart <= vrise Then
                Vrippleinductorstart = (-1 * Vrippleinductor * 0.5) + (CDbl(RPLnudVin.Value - RPLnudVout.Value) * TimeStart / Lind)
                Vrippleinductorend = Vrippleinductorstart
            Else
                Vrippleinductorstart = (Vrippleinductor * 0.5) - (CDbl(RPLnudVout.Value) * (TimeStart - vrise) / Lind)
            End If
            IcintoCore = 0.0#
            IcintoCore = Math.Round(IcintoCore, 1)
            SumstepD = (Vrippleinductorstart * TimeStart / CapValueOutside) + (Resr * Vrippleinductorstart) + IcintoCore
            If SumstepD > IcoutMax Then
                IcoutMax = SumstepD
            End If
            ' VcoutESR starts at zero, so the reported peak-to-peak value always includes zero.
            If SumstepD < VcoutESR Then
                VcoutESR = SumstepD
            End If
            loadstep1 += 1
        Loop
        lbl1CapVoutRipple.Text = Format((IcoutMax - VcoutESR) * 1000 / CDbl(RPLnudNphase.Value), "##0.0") & " mV"

        'Inductor Ripple Current
        Dim Isat1 As Double
        ' The value is scaled as nH and used as L in (1 - D) x Vout / (Fsw x L); 1.08 / (500 kHz x
        ' 150 nH) gives 14.4 A.
        Isat1 = CDbl(RPLnudIsat.Value) * 1.0E-09


        Dim CapViin As Double
        CapViin = CDbl((1 - RPLnudVout.Value / RPLnudVin.Value) * RPLnudVout.Value) / (CDbl(RPLnudFsw.Value * 1000) * Isat1)


        lbl1CapIindRipple.Text = Format(CapViin, "##0.0") & " A"

        'Inductor Max Peak Current
        lbl1CapIindPeak.Text = Format((CapViin / 2) + CDbl(RPLnudIoutMax.Value / RPLnudNphase.Value), "##0.0") & " A"

        'Icin Ripple (RMS)
        Dim VoutProv As Double
        Dim FswProv, NphaseProv, NphasePartDelta, TestTriangle, IincinstepMax, Iincinstep, Iincinstep2 As Double
        VoutProv = CDbl(RPLnudVout.Value)
        FswProv = CDbl(RPLnudFsw.Value * 1000)
        NphaseProv = CDbl(RPLnudNphase.Value)
        ' floor(N x D): 4 phases at D = 0.1 give 0, making the factors below 0.1 and 0.15.
        NphasePartDelta = Math.Floor(CDbl(RPLnudNphase.Value) * t2)
        TestTriangle = CDbl(RPLnudIoutMax.Value / RPLnudNphase.Value) + Vrippleinductorend / 2
        IincinstepMax = CDbl(RPLnudIoutMax.Value / RPLnudNphase.Value) - Vrippleinductorend / 2
        Iincinstep = (Math.Pow(TestTriangle, 2) + TestTriangle * IincinstepMax + Math.Pow(IincinstepMax, 2)) / 3
        Iincinstep2 = 0.0
        ' The loop sweeps load current in whole amps up to CInt(IoutMax); below 0.5 A it makes no
        ' pass, and the label shows 0 A.
        For loadstep1 = 1 To CInt(RPLnudIoutMax.Value)

            IncinResr = t2 - (NphasePartDelta / NphaseProv)
            IncinLesl = ((NphasePartDelta + 1) / NphaseProv) - t2
            ' The ripple ratio is divided by the current being swept, so this term grows at light
            ' load.
            IncinCap1 = ((NphaseProv / (12 * Math.Pow(t2, 2))) * Math.Pow(((VoutProv * (1 - t2)) / (Lind * FswProv * loadstep1)), 2))
            Icout = ((Math.Pow((NphasePartDelta + 1), 2)) * (Math.Pow((t2 - (NphasePartDelta / NphaseProv)), 3))) + ((Math.Pow(NphasePartDelta, 2)) * (Math.Pow((((NphasePartDelta + 1) / NphaseProv) - t2), 3)))
            Vrippleinductorend = IncinResr * IncinLesl + IncinCap1 * (Icout)
            Vrippleinductorend = Math.Sqrt(Vrippleinductorend)
            IincinSum2 = loadstep1 * Math.Sqrt(((IncinResr * IncinLesl) + (IncinCap1 * (Icout))))
            If IincinSum2 > Iincinstep2 Then
                Iincinstep2 = IincinSum2
            End If
        Next
        lbl1CapIinRipple.Text = Format(Iincinstep2, "##0.0") & " A"

    End Sub
End Class
