''' <summary>
''' The loop math both Saddleback PID controls (SaddlebackPIDUC, SaddlebackR1PIDUC) use: the Kpole
''' code to low-pass frequency, the PID to pole/zero conversions, the Bode sweep with its crossover
''' and margins, and the PID/ATA presets. The per-phase tables are UtilityModule's ModifyKp/Kd/Kpoles.
''' </summary>
Public Module SaddlebackPIDShared

    Private Const TCLK As Double = 1 / 48000000.0

    ''' <summary>A 6-bit gain code: 4 exponent bits and 2 mantissa bits, (4 + m) * 2^(n - expOffset) * scale.</summary>
    Public Function GainCodeValue(ByVal code As Integer, ByVal expOffset As Integer, ByVal scale As Single) As Single
        Return CSng((4 + (code Mod 4)) * 2 ^ ((code \ 4) - expOffset) * scale)
    End Function

    ''' <summary>The 6-bit code whose value is nearest target.</summary>
    Public Function NearestGainCode(ByVal target As Double, ByVal expOffset As Integer, ByVal scale As Single) As Integer
        Dim best As Integer = 0
        For code = 1 To 63
            If Math.Abs(GainCodeValue(code, expOffset, scale) - target) < Math.Abs(GainCodeValue(best, expOffset, scale) - target) Then best = code
        Next
        Return best
    End Function

    ''' <summary>Low-pass frequency (Hz) of a 4-bit Kpole code: pole 1 on the 48 MHz clock, pole 2 on 24 MHz (R0; R1 passes 1 for both).</summary>
    Public Function KpoleFrequency(ByVal code As Integer, ByVal pole As Integer) As Single
        If code > 15 Then code = 15
        Dim z As Double = (4 + (code Mod 4)) * 2 ^ ((code \ 4) - If(pole = 1, 9, 8))
        Return CSng(z * If(pole = 1, 48000000.0, 24000000.0) / (Math.PI * Math.Sqrt(4 - 4 * z - z * z)))
    End Function

    ''' <summary>The 4-bit Kpole code whose frequency is nearest freq (Hz).</summary>
    Public Function NearestKpoleCode(ByVal freq As Double, ByVal pole As Integer) As Integer
        Dim best As Integer = 0
        For code = 1 To 15
            If Math.Abs(KpoleFrequency(code, pole) - freq) < Math.Abs(KpoleFrequency(best, pole) - freq) Then best = code
        Next
        Return best
    End Function

    ''' <summary>
    ''' The compensator of CalculateWcoPhaseGain is Kp + 1/(Ki_com*s) + Kd_com*s with Ki_com = Tclk/ki
    ''' and Kd_com = Kd/12e6; its two zeros (Hz) are the roots of Kd_com*s^2 + Kp*s + 1/Ki_com.
    ''' </summary>
    Public Sub PidToZeros(ByVal kp As Single, ByVal ki As Single, ByVal kd As Single, ByRef zero1 As Single, ByRef zero2 As Single)
        Dim c As Double = kd / 12000000.0, r As Double = TCLK / ki
        Dim a As Double = 4 * Math.PI * Math.PI * c * r, b As Double = -kp * r * 2 * Math.PI
        zero1 = CSng((-b - Math.Sqrt(Math.Abs(b * b - 4 * a))) / (2 * a))
        zero2 = CSng((-b + Math.Sqrt(Math.Abs(b * b - 4 * a))) / (2 * a))
    End Sub

    ''' <summary>The ki and Kd that put the zeros at zero1 and zero2 (Hz) for the given Kp (the reverse of PidToZeros).</summary>
    Public Sub ZerosToPid(ByVal zero1 As Single, ByVal zero2 As Single, ByVal kp As Single, ByRef ki As Single, ByRef kd As Single)
        Dim c As Double = kp / (2 * Math.PI * (zero1 + zero2))
        Dim r As Double = 1 / (4 * Math.PI * Math.PI * c * zero1 * zero2)
        ki = CSng(TCLK / r)
        kd = CSng(c * 12000000.0)
    End Sub

    ''' <summary>
    ''' Sweeps 1 kHz to 1 MHz (271 points, rad/s) through the control's loop model (gainPhase(w) = {gain dB,
    ''' phase}) and Zout model, fills gain and phase, and returns the frequencies in kHz. The first sign
    ''' change of the gain gives the crossover and phase margin, the first of the phase the gain margin;
    ''' they stay as given (-1) when there is none.
    ''' </summary>
    Public Function BodeSweep(ByVal gainPhase As Func(Of Single, Single()), ByVal zout As Action(Of Integer, Single), ByVal gain() As Single, ByVal phase() As Single,
                              ByRef crossoverFreq As Single, ByRef phaseMargin As Single, ByRef gainMargin As Single) As Single()
        Dim kHz(270) As Single
        Dim crossoverFound As Boolean = False, phaseCrossFound As Boolean = False
        For i = 0 To 270
            Dim decade As Integer = Math.Min(i \ 90, 2)
            Dim f As Double = If(i = 270, 1000000.0, 1000 * 10 ^ decade + 100 * 10 ^ decade * (i - 90 * decade))
            Dim w As Single = CSng(f * 2 * Math.PI)
            kHz(i) = CSng(f / 1000)
            zout(i, w)
            Dim node = gainPhase(w)
            gain(i) = node(0) : phase(i) = node(1)
            If i > 0 AndAlso Not crossoverFound AndAlso gain(i) * gain(i - 1) < 0 Then
                Dim wc = FindSignChange(Function(x) gainPhase(x)(0), CSng(kHz(i - 1) * 2000 * Math.PI), w)
                crossoverFreq = CSng(wc / (2 * Math.PI))
                phaseMargin = Math.Abs(gainPhase(wc)(1))
                crossoverFound = True
            End If
            If i > 0 AndAlso Not phaseCrossFound AndAlso phase(i) * phase(i - 1) < 0 Then
                gainMargin = -gainPhase(FindSignChange(Function(x) gainPhase(x)(1), CSng(kHz(i - 1) * 2000 * Math.PI), w))(0)
                phaseCrossFound = True
            End If
        Next
        Return kHz
    End Function

    ''' <summary>The first of 11 points from wLower to wUpper where fn changes sign (wUpper when none).</summary>
    Private Function FindSignChange(ByVal fn As Func(Of Single, Single), ByVal wLower As Single, ByVal wUpper As Single) As Single
        Dim stepW As Single = CSng((wUpper - wLower) * 0.1), previous As Single = fn(wLower), w As Single = wLower
        For i = 1 To 10
            w = wLower + stepW * i
            Dim v = fn(w)
            If v * previous < 0 Then Return w
            previous = v
        Next
        Return wUpper
    End Function

    ''' <summary>Shows crossover (kHz), phase margin and gain margin, or ---/N/A where not found (-1).</summary>
    Public Sub ShowMargins(ByVal txtCrossOver As TextBox, ByVal txtPhase As TextBox, ByVal txtGain As TextBox, ByVal crossoverFreq As Single, ByVal phaseMargin As Single, ByVal gainMargin As Single)
        txtCrossOver.Text = If(crossoverFreq = -1, "---", Format(Math.Abs(crossoverFreq / 1000), "##0.0"))
        txtPhase.Text = If(phaseMargin = -1, "N/A", Format(Math.Abs(phaseMargin), "##0.0"))
        txtGain.Text = If(gainMargin = -1, "N/A", Format(Math.Abs(gainMargin), "##0.0"))
    End Sub

    ''' <summary>Stores the PID codes and the loop's ATA registers (P, D boost, FC_HTH, ERR_LTH, FC_SHAPE, DIODE_BRAKE) in preset slot.</summary>
    Public Sub SavePreset(ByVal loopNo As Integer, ByVal slot As Integer, ByVal kp As Integer, ByVal ki As Integer, ByVal kd As Integer, ByVal kpole1 As Integer, ByVal kpole2 As Integer, ByVal ata() As stRegisterList)
        With Device(SelectedDeviceIndex).LoopNumber(loopNo)
            .PresetPIDs(slot).Kp = kp : .PresetPIDs(slot).Ki = ki : .PresetPIDs(slot).Kd = kd
            .PresetPIDs(slot).Kpole1 = kpole1 : .PresetPIDs(slot).Kpole2 = kpole2
            .PresetATAs(slot).P = GetWordRegisterValue(SelectedDeviceIndex, ata(0))
            .PresetATAs(slot).D = GetWordRegisterValue(SelectedDeviceIndex, ata(1))
            .PresetATAs(slot).Hth = GetWordRegisterValue(SelectedDeviceIndex, ata(2))
            .PresetATAs(slot).Lth = GetWordRegisterValue(SelectedDeviceIndex, ata(3))
            .PresetATAs(slot).Shape = GetWordRegisterValue(SelectedDeviceIndex, ata(4))
            .PresetATAs(slot).DiodeBrake = CBool(GetWordRegisterValue(SelectedDeviceIndex, ata(5)))
        End With
    End Sub

    ''' <summary>Writes preset slot's ATA values back into the loop's registers (the caller sets the PID controls).</summary>
    Public Sub LoadPresetATA(ByVal loopNo As Integer, ByVal slot As Integer, ByVal ata() As stRegisterList)
        With Device(SelectedDeviceIndex).LoopNumber(loopNo).PresetATAs(slot)
            UpdateWordRegisterValue(SelectedDeviceIndex, ata(0), .P)
            UpdateWordRegisterValue(SelectedDeviceIndex, ata(1), .D)
            UpdateWordRegisterValue(SelectedDeviceIndex, ata(2), .Hth)
            UpdateWordRegisterValue(SelectedDeviceIndex, ata(3), .Lth)
            UpdateWordRegisterValue(SelectedDeviceIndex, ata(4), .Shape)
            UpdateWordRegisterValue(SelectedDeviceIndex, ata(5), CInt(.DiodeBrake))
        End With
    End Sub

End Module
