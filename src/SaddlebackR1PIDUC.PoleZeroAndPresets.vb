Imports System.Math

Partial Public Class SaddlebackR1PIDUC
    Inherits System.Windows.Forms.UserControl

    ''' <summary>Selects which loop's presets and L0_/L1_ registers this control uses.</summary>
    Public Property LoopNumber() As Integer
        Get
            Return _loopNumber
        End Get
        Set(ByVal value As Integer)
            ' Setting the loop number only stores it and recalculates nothing; each handler below
            ' reads _loopNumber when it runs to pick the L0_ or L1_ register, the preset slot and
            ' the per-loop scaling.
            _loopNumber = value
        End Set
    End Property

    ' The family's per-phase tables (UtilityModule.PidScaling.vb) for this loop.
    Private Function ModifyKp(ByVal value As Integer, ByVal phases As Integer) As Integer
        Return UtilityModule.ModifyKp("SaddlebackR1", value, _loopNumber)
    End Function

    Private Function ModifyKd(ByVal value As Integer, ByVal phases As Integer) As Integer
        Return UtilityModule.ModifyKd("SaddlebackR1", value, _loopNumber)
    End Function

    Private Function ModifyKpoles(ByVal value As Integer) As Integer
        Return UtilityModule.ModifyKpoles("SaddlebackR1", value, _loopNumber)
    End Function

    Private Sub CalculateKpole1()
        ' The box's code is passed through the loop's pole scaling before conversion, so lpf1
        ' holds the pole frequency the device would use, in Hz.
        lpf1 = KpoleFrequency(ModifyKpoles(CInt(nudKpole1.Value)), 1)
    End Sub

    ' R1's pole 2 has pole 1's formula (exponent -9, 48 MHz), as its register designer's help gives.
    Private Sub CalculateKpole2()
        lpf2 = KpoleFrequency(ModifyKpoles(CInt(nudKpole2.Value)), 1)
    End Sub

    Private Sub nudKpole1_ValueChanged(sender As Object, e As EventArgs) Handles nudKpole1.ValueChanged
        ' Until formLoaded is set, a value change is neither shown nor sent to the device.
        If formLoaded Then
            CalculateKpole1()
            ' The frequency is shown in kHz with one decimal, so an lpf1 of 123456 Hz shows "123.5
            ' KHz".
            lblKpole1.Text = Format(lpf1 / 1000, "###0.0") & " KHz"
            ' Loop 0 selects the L0_ register, and any other loop number selects the L1_ register.
            KpoleChanged(nudKpole1, If(_loopNumber = 0, SaddlebackR1RegisterList.SaddlebackR1.L0_KPOLE1, SaddlebackR1RegisterList.SaddlebackR1.L1_KPOLE1))
        End If
    End Sub

    Private Sub nudKpole2_ValueChanged(sender As Object, e As EventArgs) Handles nudKpole2.ValueChanged
        If formLoaded Then
            CalculateKpole2()
            lblKpole2.Text = Format(lpf2 / 1000, "###0.0") & " KHz"
            KpoleChanged(nudKpole2, If(_loopNumber = 0, SaddlebackR1RegisterList.SaddlebackR1.L0_KPOLE2, SaddlebackR1RegisterList.SaddlebackR1.L1_KPOLE2))
        End If
    End Sub

    Private Sub KpoleChanged(ByVal nud As NumericUpDown, ByVal reg As stRegisterList)
        ' The boxes are refreshed first, and the register is then updated only while tuning is on.
        ' The stored register value changes even when the link is down, and the I2C write happens
        ' only when the link is active.
        CalculateGainZeroPole()
        If chkTuningOn.Checked Then
            UpdateWordRegisterValue(SelectedDeviceIndex, reg, CInt(nud.Value))
            If Device(SelectedDeviceIndex).i2cOK = I2cStatus.Active Then i2cWriteRegister(reg.Address)
        End If
        ' The crossover and margins are set to -1 before every CalculateBodePhaseGain call in this
        ' file.
        bodeCrossoverFreq = -1 : bodePhaseMargin = -1 : bodeGainMargin = -1
        CalculateBodePhaseGain()
    End Sub

    ''' <summary>Shows the PID codes as gain (dB), zeros and poles (kHz).</summary>
    Private Sub CalculateGainZeroPole()
        Dim z1, z2 As Single
        ' All five values are recomputed first because PidToZeros and the pole boxes below read
        ' Kp, ki, Kd, lpf1 and lpf2.
        CalculateKp() : CalculateKi() : CalculateKd() : CalculateKpole1() : CalculateKpole2()
        PidToZeros(Kp, ki, Kd, z1, z2)
        Try
            ' The gain box shows 20·log10(Kp) rounded to whole dB, so a Kp of 10 shows 20. Any
            ' exception ends the update silently, which leaves the later boxes unchanged.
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
            Dim z1 = CSng(nudZero1.Value * 1000), z2 = CSng(nudZero2.Value * 1000), p1 = nudPole1.Value * 1000, p2 = nudPole2.Value * 1000
            ' The dB value becomes a linear gain by 10^(dB/20), so 20 dB gives 10. If ModifyKp
            ' maps 63 to 60, then 3 is added to the code found.
            SetValue(nudKp, NearestGainCode(10 ^ (nudPoleZeroGain.Value / 20), 7, Vo_SF) + (63 - ModifyKp(63, numberOfPhases)))
            ' Kp is recomputed from the code just set, so Ki and Kd are derived from the gain
            ' after it is rounded to a code.
            CalculateKp()
            Dim kiNew, kdNew As Single
            ZerosToPid(z1, z2, Kp, kiNew, kdNew)
            SetValue(nudKi, NearestGainCode(kiNew, 18, Vo_SF))
            SetValue(nudKd, NearestGainCode(kdNew, 3, Vo_SF) + (63 - ModifyKd(63, numberOfPhases)))
            ' The code found for the pole frequency has ModifyKpoles(0) subtracted, which takes
            ' the loop's pole offset back out.
            SetValue(nudKpole1, NearestKpoleCode(p1, 1) - ModifyKpoles(0))
            SetValue(nudKpole2, NearestKpoleCode(p2, 1) - ModifyKpoles(0))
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
            ' CalculateWcoPhaseGain is evaluated twice at each frequency, once for the gain and
            ' once for the phase.
            Dim kHz = BodeSweep(Function(w) {CalculateWcoPhaseGain(w).Gain, CalculateWcoPhaseGain(w).Phase}, AddressOf CalculateZout, bodeGain, bodePhase,
                                bodeCrossoverFreq, bodePhaseMargin, bodeGainMargin)
            ' The gain and phase arrays are cut to the length of the frequency array so that the X
            ' and Y counts match.
            chtBodePlot.Series(0).Points.DataBindXY(kHz, bodeGain.Take(kHz.Length).ToArray())
            chtBodePlot.Series(1).Points.DataBindXY(kHz, bodePhase.Take(kHz.Length).ToArray())
        Catch ex As Exception
        End Try
        ' ShowMargins runs outside the Try, so the margin boxes update even when the sweep or
        ' chart fails.
        ShowMargins(txtCrossOverFreq, txtPhaseMargin, txtGainMargin, bodeCrossoverFreq, bodePhaseMargin, bodeGainMargin)
    End Sub

    ' The Zout plot is drawn by SaddlebackPIDUC's drawing code.
    Private Sub DrawZoutGridLines(ByVal gZout As Graphics)
        SaddlebackPIDUC.DrawZoutGridLines(gZout, picZoutPlot, ZoutGain, ZoutOL, ZoutMax, ZoutOLMax)
    End Sub

    Private Sub DrawZoutPhaseGainCurve(ByVal gZout As Graphics)
        SaddlebackPIDUC.DrawZoutPhaseGainCurve(gZout, picZoutPlot, ZoutGain, ZoutOL, ZoutMax, ZoutOLMax)
    End Sub

    Private Sub DrawZoutLCCurve(ByVal gZout As Graphics)
        SaddlebackPIDUC.DrawZoutLCCurve(gZout, picZoutPlot, ZoutGain, ZoutOL, ZoutMax, ZoutOLMax)
    End Sub

    Private Function AtaRegisters() As stRegisterList()
        With SaddlebackR1RegisterList.SaddlebackR1
            ' The six registers keep a fixed order, and SavePreset and LoadPresetATA both receive
            ' this same list. Both loops must therefore list their registers in matching order.
            If _loopNumber = 0 Then Return {.L0_P_BOOST, .L0_D_BOOST, .L0_FC_HTH, .L0_ERR_LTH, .L0_FC_SHAPE, .L0_DIODE_BRAKE}
            Return {.L1_P_BOOST, .L1_D_BOOST, .L1_FC_HTH, .L1_ERR_LTH, .L1_FC_SHAPE, .L1_DIODE_BRAKE}
        End With
    End Function

    ''' <summary>The label shows the 1-based preset number the trackbar holds.</summary>
    Private Sub trkPreset_Scroll(sender As Object, e As EventArgs) Handles trkPreset.Scroll
        lblPreset.Text = trkPreset.Value.ToString
    End Sub

    Private Sub btnSavePID_Click(sender As Object, e As EventArgs) Handles btnSavePID.Click
        ' The trackbar is 1-based while preset slots are 0-based, so preset 1 saves to slot 0.
        SavePreset(_loopNumber, trkPreset.Value - 1, CInt(nudKp.Value), CInt(nudKi.Value), CInt(nudKd.Value), CInt(nudKpole1.Value), CInt(nudKpole2.Value), AtaRegisters())
    End Sub

    Private Sub btnLoadPID_Click(sender As Object, e As EventArgs) Handles btnLoadPID.Click
        With Device(SelectedDeviceIndex).LoopNumber(_loopNumber).PresetPIDs(trkPreset.Value - 1)
            SetValue(nudKp, .Kp) : SetValue(nudKi, .Ki) : SetValue(nudKd, .Kd)
            SetValue(nudKpole1, .Kpole1) : SetValue(nudKpole2, .Kpole2)
        End With
        ' The six registers from AtaRegisters are loaded after the five PID codes have been placed
        ' in their boxes.
        LoadPresetATA(_loopNumber, trkPreset.Value - 1, AtaRegisters())
    End Sub

    Private Sub chkTuningOn_CheckedChanged(sender As Object, e As EventArgs) Handles chkTuningOn.CheckedChanged
        ' The tuning flag is kept in the selected device's state for this loop.
        Device(SelectedDeviceIndex).LoopNumber(_loopNumber).chkPIDTuningOn = chkTuningOn.Checked
    End Sub

End Class
