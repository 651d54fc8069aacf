Imports System.Math

Partial Public Class SaddlebackPIDUC
    Inherits System.Windows.Forms.UserControl

    ' The family's per-phase tables (UtilityModule.PidScaling.vb) for this loop.
    Private Function ModifyKp(ByVal value As Integer, ByVal phases As Integer) As Integer
        Return UtilityModule.ModifyKp("Saddleback", value, _loopNumber)
    End Function

    Private Function ModifyKd(ByVal value As Integer, ByVal phases As Integer) As Integer
        Return UtilityModule.ModifyKd("Saddleback", value, _loopNumber)
    End Function

    Private Function ModifyKpoles(ByVal value As Integer) As Integer
        Return UtilityModule.ModifyKpoles("Saddleback", value, _loopNumber)
    End Function

    Private Sub CalculateKpole1()
        ' The box code is shifted by this loop's pole offset, then converted to a frequency for
        ' pole 1. The result is stored in lpf1, which CalculateGainZeroPole reads.
        lpf1 = KpoleFrequency(ModifyKpoles(CInt(nudKpole1.Value)), 1)
    End Sub

    Private Sub CalculateKpole2()
        lpf2 = KpoleFrequency(ModifyKpoles(CInt(nudKpole2.Value)), 2)
    End Sub

    Private Sub nudKpole2_ValueChanged(sender As Object, e As EventArgs) Handles nudKpole2.ValueChanged
        ' While formLoaded is False, changing the box does nothing. That covers the constructor
        ' and RestoreSettings, and the constructor runs the calculations itself.
        If formLoaded Then
            CalculateKpole2()
            lblKpole2.Text = Format(lpf2 / 1000, "###0.0") & " KHz"
            CalculateGainZeroPole()
            If chkTuningOn.Checked Then
                ' Loop 0 uses the L0 register. Any other loop number uses L1.
                Dim reg = If(_loopNumber = 0, Saddleback.L0_KPOLE2, Saddleback.L1_KPOLE2)
                UpdateWordRegisterValue(SelectedDeviceIndex, reg, nudKpole2.Value)
                ' The register is written to the device only when i2cOK is 2. Otherwise only the
                ' stored register value changes.
                If Device(SelectedDeviceIndex).i2cOK = 2 Then i2cWriteRegister(reg.Address)
            End If
            bodeCrossoverFreq = -1 : bodePhaseMargin = -1 : bodeGainMargin = -1
            CalculateBodePhaseGain()
        End If
    End Sub

    ''' <summary>Shows the PID codes as gain (dB), zeros and poles (kHz).</summary>
    Private Sub CalculateGainZeroPole()
        Dim z1, z2 As Single
        ' All five codes are converted before PidToZeros, so the zeros and poles shown come from
        ' the current box values.
        CalculateKp() : CalculateKi() : CalculateKd() : CalculateKpole1() : CalculateKpole2()
        PidToZeros(Kp, ki, Kd, z1, z2)
        Try
            ' The gain is shown in dB as 20·log10(Kp), so Kp = 10 shows 20 dB. If a SetValue
            ' throws, the empty Catch leaves the remaining boxes unchanged.
            SetValue(nudPoleZeroGain, CSng(Round(20 * Log10(Kp))))
            SetValue(nudZero1, z1 / 1000)
            SetValue(nudZero2, z2 / 1000)
            SetValue(nudPole1, lpf1 / 1000)
            SetValue(nudPole2, lpf2 / 1000)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub btnPoleZero2Pid_Click(sender As Object, e As EventArgs) Handles btnPoleZero2Pid.Click
        Try
            ' Codes are found for the device value, then the per-phase offset is taken back out.
            ' Each code set recomputes the boxes, so all are read first.
            Dim kpCode = NearestGainCode(10 ^ (nudPoleZeroGain.Value / 20), 7, Vo_SF)
            Dim z1 = CSng(nudZero1.Value * 1000), z2 = CSng(nudZero2.Value * 1000), p1 = nudPole1.Value * 1000, p2 = nudPole2.Value * 1000
            ' The offset is measured at code 63. If ModifyKp(63) returned 60, the box would get
            ' kpCode + 3.
            SetValue(nudKp, kpCode + (63 - ModifyKp(63, numberOfPhases)))
            ' Kp is refreshed from the rounded code, so ZerosToPid works from the gain the device
            ' will actually use.
            CalculateKp()
            Dim kiNew, kdNew As Single
            ZerosToPid(z1, z2, Kp, kiNew, kdNew)
            SetValue(nudKi, NearestGainCode(kiNew, 18, Vo_SF))
            SetValue(nudKd, NearestGainCode(kdNew, 3, Vo_SF) + (63 - ModifyKd(63, numberOfPhases)))
            ' The pole offset is measured at code 0. That offset is subtracted from the nearest
            ' code for each pole frequency.
            SetValue(nudKpole1, NearestKpoleCode(p1, 1) - ModifyKpoles(0))
            SetValue(nudKpole2, NearestKpoleCode(p2, 2) - ModifyKpoles(0))
            bodeCrossoverFreq = -1 : bodePhaseMargin = -1 : bodeGainMargin = -1
            CalculateBodePhaseGain()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub btnBodePlot_Click(sender As Object, e As EventArgs) Handles btnBodePlot.Click
        bodeCrossoverFreq = -1 : bodePhaseMargin = -1 : bodeGainMargin = -1
        CalculateBodePhaseGain()
    End Sub

    ''' <summary>Bode sweep of the loop model (also fills the Zout curves), chart and margins.</summary>
    Private Sub CalculateBodePhaseGain()
        Try
            ZoutMax = 0 : ZoutOLMax = 0
            ' The lambda calls CalculateWcoPhaseGain twice for each frequency, once for gain and
            ' once for phase. The sweep returns the frequencies in kHz.
            Dim kHz = BodeSweep(Function(w) {CalculateWcoPhaseGain(w).Gain, CalculateWcoPhaseGain(w).Phase}, AddressOf CalculateZout, bodeGain, bodePhase,
                                bodeCrossoverFreq, bodePhaseMargin, bodeGainMargin)
            ' bodeGain holds 401 points, so it is cut to the sweep length. This gives DataBindXY
            ' the same number of X and Y values.
            chtBodePlot.Series(0).Points.DataBindXY(kHz, bodeGain.Take(kHz.Length).ToArray())
            chtBodePlot.Series(1).Points.DataBindXY(kHz, bodePhase.Take(kHz.Length).ToArray())
        Catch ex As Exception
        End Try
        ' ShowMargins runs outside the Try, so the margin boxes update even when the sweep throws.
        ' They may then show the -1 values set before the sweep.
        ShowMargins(txtCrossOverFreq, txtPhaseMargin, txtGainMargin, bodeCrossoverFreq, bodePhaseMargin, bodeGainMargin)
    End Sub

    Private Sub DrawZoutGridLines(ByVal gZout As Graphics)
        ' This passes the picture box and this instance's Zout arrays and maxima to the shared
        ' drawing routine.
        DrawZoutGridLines(gZout, picZoutPlot, ZoutGain, ZoutOL, ZoutMax, ZoutOLMax)
    End Sub

    Private Sub DrawZoutPhaseGainCurve(ByVal gZout As Graphics)
        DrawZoutPhaseGainCurve(gZout, picZoutPlot, ZoutGain, ZoutOL, ZoutMax, ZoutOLMax)
    End Sub

    Private Sub DrawZoutLCCurve(ByVal gZout As Graphics)
        DrawZoutLCCurve(gZout, picZoutPlot, ZoutGain, ZoutOL, ZoutMax, ZoutOLMax)
    End Sub

End Class
