' Loads one control loop's PID and pole coefficients from the device's register cache into this
' panel. It converts each coefficient code into a gain or corner frequency for display, and it
' pushes the user's edits back to the device. RestoreSettings fills the numeric controls, the
' labels and the shared fields (Fsw, numberOfPhases, L, DCR, Kp, ki, Kd, lpf1, lpf2) that the
' Calculate methods and the Bode computation read. Each coefficient is a small
' exponent-and-mantissa code, which the Calculate methods split into fields and scale. Kp, Kd and
' the pole codes are first adjusted for the phase count. Each ValueChanged handler recomputes its
' value, updates the cached register for the active loop, writes it over I2C when the device
' status is 2, and then clears and recomputes the Bode margins.
Partial Public Class RangeleyPIDUC
    Inherits UserControl

    ''' <summary>
    ''' Copies the active loop's register values and stored loop settings into the controls, then
    ''' derives the displayed gains and frequencies from those controls.
    ''' </summary>
    Private Sub RestoreSettings()
        UpdatePhaseCount(SelectedDeviceIndex)
        Try
            ' Only loops 0 and 1 are handled, and the two branches differ only in which registers
            ' and LoopNumber entry they read. Any other _loopNumber leaves every control as it
            ' was.
            If _loopNumber = 0 Then
                SetValue(nudKp, Convert.ToSingle(GetWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L0_KP)))
                SetValue(nudKi, Convert.ToSingle(GetWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L0_KI)))
                SetValue(nudKd, Convert.ToSingle(GetWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L0_KD)))
                SetValue(nudKpole1, Convert.ToSingle(GetWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L0_KPOLE1)))
                SetValue(nudKpole2, Convert.ToSingle(GetWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L0_KPOLE2)))
                ' Fsw is read through GetLDFWordRegisterValue rather than as a plain word. It is
                ' shown in KHz with at least three digits.
                Fsw = GetLDFWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L0_CMD_FREQUENCY_SWITCH)
                ' The droop register is scaled by 5/256, so a raw value of 128 displays as a
                ' loadline of 2.500 mΩ.
                loadline = (GetWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L0_CMD_VOUT_DROOP) * 5) / 256
                loadlineEn = True
                avpBW = Device(SelectedDeviceIndex).LoopNumber(0).AVPBW
                lblFsw.Text = "Fsw : " & Format(Fsw, "#000") & " KHz"
                ' numberOfPhases must be set before CalculateKp, CalculateKd and the pole
                ' calculations further down, because they pass it to the phase adjustment
                ' functions.
                numberOfPhases = Device(SelectedDeviceIndex).LoopNumber(_loopNumber).NumberOfPhases
                lblNumberOfPhases.Text = "No. of Phases : " & numberOfPhases.ToString() & "Φ"
                lblInductor.Text = "L : " & Device(SelectedDeviceIndex).LoopNumber(0).nudInductor.ToString() & " nH"
                lblDCR.Text = "DCR : " & Device(SelectedDeviceIndex).LoopNumber(0).nudDCR.ToString() & " mΩ"
                Dim LLBW As Integer = GetWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L0_LL_LS_BW)
                ' The bandwidth register holds an exponent/mantissa code that
                ' CalculateLoadLineParameters converts to MHz.
                loadlineBW = CalculateLoadLineParameters(LLBW)
                lblLLBW.Text = "Loadline BW : " & Format(loadlineBW, "#0.000") & " MHz"
                If loadlineEn = True Then
                    lblLoadline.Text = "Loadline : " & Format(loadline, "#0.000") & " mΩ"
                Else
                    lblLoadline.Text = "Loadline : Disable"
                End If
                SetValue(nudPoleZeroGain, Convert.ToSingle(Device(SelectedDeviceIndex).LoopNumber(0).nudPoleZeroGain))
                SetValue(nudPole1, Convert.ToSingle(Device(SelectedDeviceIndex).LoopNumber(0).nudPole1))
                SetValue(nudPole2, Convert.ToSingle(Device(SelectedDeviceIndex).LoopNumber(0).nudPole2))
                SetValue(nudZero1, Convert.ToSingle(Device(SelectedDeviceIndex).LoopNumber(0).nudZero1))
                SetValue(nudZero2, Convert.ToSingle(Device(SelectedDeviceIndex).LoopNumber(0).nudZero2))
                ' The four capacitor banks and Lpcb are set to fixed values on every restore, not
                ' read from the device or loop settings, so any edits to them are overwritten
                ' here.
                SetValue(nudBank1Cap, 470) : SetValue(nudBank1ESR, 4.5) : SetValue(nudBank1ESL, 1800) : SetValue(nudBank1Quantity, 4)
                SetValue(nudBank2Cap, 17) : SetValue(nudBank2ESR, 3) : SetValue(nudBank2ESL, 500) : SetValue(nudBank2Quantity, 10)
                SetValue(nudBank3Cap, 17) : SetValue(nudBank3ESR, 3) : SetValue(nudBank3ESL, 500) : SetValue(nudBank3Quantity, 40)
                SetValue(nudBank4Cap, 8) : SetValue(nudBank4ESR, 10) : SetValue(nudBank4ESL, 400) : SetValue(nudBank4Quantity, 40)
                SetValue(nudLpcb, 20)
                SetValue(nudRpcb, Device(SelectedDeviceIndex).LoopNumber(0).nudRpcb)
                SetValue(nudVin, Device(SelectedDeviceIndex).LoopNumber(0).nudVin) : SetValue(nudVout, Device(SelectedDeviceIndex).LoopNumber(0).nudVout)
                Dim index As Integer
                ' The MOSFET combo lists plain MOSFETs first. An index at or past mosfetCount
                ' selects a power stage entry, and the label is switched to match.
                index = Device(SelectedDeviceIndex).LoopNumber(0).cboHsMosfet
                cboHsMosfet.SelectedIndex = index
                If index < mosfetCount Then
                    lblHsMosfet.Text = "HS MOSFET"
                Else
                    lblHsMosfet.Text = "PowIRstage"
                End If
                index = Device(SelectedDeviceIndex).LoopNumber(0).cboLsMosfet
                cboLsMosfet.SelectedIndex = index
                If index < mosfetCount Then
                    lblLsMosfet.Text = "LS MOSFET"
                Else
                    lblLsMosfet.Text = "PowIRstage"
                End If
                ' Each Calculate call reads the numeric control that was just set above, so it has
                ' to run after the SetValue calls. Gains are shown in dB as 20·log10 of the linear
                ' gain.
                CalculateKp()
                lblKp.Text = Format(20 * Math.Log10(Kp), "##0.0") & " dB"
                CalculateKi()
                lblKi.Text = Format(20 * Math.Log10(ki), "##0.0") & " dB"
                CalculateKd()
                lblKd.Text = Format(20 * Math.Log10(Kd), "##0.0") & " dB"
                CalculateKpole1()
                lblKpole1.Text = Format(lpf1 / 1000, "###0.0") & " KHz"
                CalculateKpole2()
                lblKpole2.Text = Format(lpf2 / 1000, "###0.0") & " KHz"
                ' The stored inductance is in nH and the DCR in mΩ; both are converted to henries
                ' and ohms, so 150 nH becomes 1.5e-7.
                L = Device(SelectedDeviceIndex).LoopNumber(0).nudInductor * 10 ^ -9
                DCR = Device(SelectedDeviceIndex).LoopNumber(0).nudDCR * 10 ^ -3
            ElseIf _loopNumber = 1 Then
                SetValue(nudKp, Convert.ToSingle(GetWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L1_KP)))
                SetValue(nudKi, Convert.ToSingle(GetWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L1_KI)))
                SetValue(nudKd, Convert.ToSingle(GetWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L1_KD)))
                SetValue(nudKpole1, Convert.ToSingle(GetWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L1_KPOLE1)))
                SetValue(nudKpole2, Convert.ToSingle(GetWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L1_KPOLE2)))
                Fsw = GetLDFWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L1_CMD_FREQUENCY_SWITCH)
                loadline = (GetWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L1_CMD_VOUT_DROOP) * 5) / 256
                loadlineEn = True
                avpBW = Device(SelectedDeviceIndex).LoopNumber(1).AVPBW
                lblFsw.Text = "Fsw : " & Format(Fsw, "#000") & " KHz"
                numberOfPhases = Device(SelectedDeviceIndex).LoopNumber(_loopNumber).NumberOfPhases
                lblNumberOfPhases.Text = "No. of Phases : " & numberOfPhases.ToString() & "Φ"
                lblInductor.Text = "L : " & Device(SelectedDeviceIndex).LoopNumber(1).nudInductor.ToString() & " nH"
                lblDCR.Text = "DCR : " & Device(SelectedDeviceIndex).LoopNumber(1).nudDCR.ToString() & " mΩ"
                Dim LLBW As Integer = GetWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L1_LL_LS_BW)
                loadlineBW = CalculateLoadLineParameters(LLBW)
                lblLLBW.Text = "Loadline BW : " & Format(loadlineBW, "#0.000") & " MHz"
                If loadlineEn = True Then
                    lblLoadline.Text = "Loadline : " & Format(loadline, "#0.000") & " mΩ"
                Else
                    lblLoadline.Text = "Loadline : Disable"
                End If
                SetValue(nudPoleZeroGain, Convert.ToSingle(Device(SelectedDeviceIndex).LoopNumber(1).nudPoleZeroGain))
                SetValue(nudPole1, Convert.ToSingle(Device(SelectedDeviceIndex).LoopNumber(1).nudPole1))
                SetValue(nudPole2, Convert.ToSingle(Device(SelectedDeviceIndex).LoopNumber(1).nudPole2))
                SetValue(nudZero1, Convert.ToSingle(Device(SelectedDeviceIndex).LoopNumber(1).nudZero1))
                SetValue(nudZero2, Convert.ToSingle(Device(SelectedDeviceIndex).LoopNumber(1).nudZero2))

                SetValue(nudBank1Cap, 470) : SetValue(nudBank1ESR, 4.5) : SetValue(nudBank1ESL, 1800) : SetValue(nudBank1Quantity, 4)
                SetValue(nudBank2Cap, 17) : SetValue(nudBank2ESR, 3) : SetValue(nudBank2ESL, 500) : SetValue(nudBank2Quantity, 10)
                SetValue(nudBank3Cap, 17) : SetValue(nudBank3ESR, 3) : SetValue(nudBank3ESL, 500) : SetValue(nudBank3Quantity, 40)
                SetValue(nudBank4Cap, 8) : SetValue(nudBank4ESR, 10) : SetValue(nudBank4ESL, 400) : SetValue(nudBank4Quantity, 40)
                SetValue(nudLpcb, 20)

                SetValue(nudRpcb, Device(SelectedDeviceIndex).LoopNumber(1).nudRpcb)
                SetValue(nudVin, Device(SelectedDeviceIndex).LoopNumber(1).nudVin) : SetValue(nudVout, Device(SelectedDeviceIndex).LoopNumber(1).nudVout)
                Dim index As Integer
                index = Device(SelectedDeviceIndex).LoopNumber(1).cboHsMosfet
                cboHsMosfet.SelectedIndex = index
                If index < mosfetCount Then
                    lblHsMosfet.Text = "HS MOSFET"
                Else
                    lblHsMosfet.Text = "PowIRstage"
                End If
                index = Device(SelectedDeviceIndex).LoopNumber(1).cboLsMosfet
                cboLsMosfet.SelectedIndex = index
                If index < mosfetCount Then
                    lblLsMosfet.Text = "LS MOSFET"
                Else
                    lblLsMosfet.Text = "PowIRstage"
                End If
                CalculateKp()
                lblKp.Text = Format(20 * Math.Log10(Kp), "##0.0") & " dB"
                CalculateKi()
                lblKi.Text = Format(20 * Math.Log10(ki), "##0.0") & " dB"
                CalculateKd()
                lblKd.Text = Format(20 * Math.Log10(Kd), "##0.0") & " dB"
                CalculateKpole1()
                lblKpole1.Text = Format(lpf1 / 1000, "###0.0") & " KHz"
                CalculateKpole2()
                lblKpole2.Text = Format(lpf2 / 1000, "###0.0") & " KHz"
                L = Device(SelectedDeviceIndex).LoopNumber(1).nudInductor * 10 ^ -9
                DCR = Device(SelectedDeviceIndex).LoopNumber(1).nudDCR * 10 ^ -3
            End If

        Catch ex As Exception
            ' A failure anywhere above leaves the controls set so far in place, falls back to the
            ' first MOSFET entries and is then passed on to the caller.
            cboHsMosfet.SelectedIndex = 0 : cboLsMosfet.SelectedIndex = 0
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Decodes a 7-bit loadline bandwidth code into MHz. The first three characters of the binary
    ''' string are an unsigned exponent and the last four a mantissa. For the string 1010000, the
    ''' exponent is 5 and the mantissa 0, so k = 16·2^-10 = 0.015625 and the result is
    ''' 48·0.015625/(0.984375·π) ≈ 0.243.
    ''' </summary>
    Private Function CalculateLoadLineParameters(ByVal loadLineVal As Integer) As Single
        Dim strExponent As String
        Dim strMantissa As String
        Dim Exponent As Single, Mantissa As Single
        Dim k As Single
        Dim loadLineBW As Single
        Dim LLBW As String = Int2Bin(loadLineVal, 7)
        strExponent = LLBW.Substring(0, 3) : strMantissa = LLBW.Substring(3, 4)
        Exponent = Bin2Int(strExponent, False) : Mantissa = Bin2Int(strMantissa, False)

        ' The 16 added to the mantissa acts as an implied leading bit, so k runs from 16·2^-15 up
        ' to 31·2^-8 across all codes.
        k = (16.0F + Mantissa) * (2 ^ (Exponent - 15.0F))
        ' The 48 factor makes the result come out in MHz, matching the label built from it in
        ' RestoreSettings.
        loadLineBW = (48 * k) / ((1 - k) * Math.PI)
        Return loadLineBW
    End Function

    ''' <summary>
    ''' Re-reads everything from the register cache. If the restore throws, only its message is
    ''' shown and the Bode and gain recomputation is skipped.
    ''' </summary>
    Private Sub btnSyncReg_Click(sender As Object, e As EventArgs) Handles btnSyncReg.Click
        Try
            RestoreSettings()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Return
        End Try
        ' The crossover and margin results are reset to -1 before recomputation, as every
        ' coefficient handler here also does.
        bodeCrossoverFreq = -1 : bodePhaseMargin = -1 : bodeGainMargin = -1
        CalculateBodePhaseGain()
        CalculateGainZeroPole()
    End Sub

    ''' <summary>
    ''' Switching tabs recomputes the Bode data only for the two plot tabs; any other tab does
    ''' nothing.
    ''' </summary>
    Private Sub tbcPID_Click(sender As Object, e As EventArgs) Handles tbcPID.Click
        Dim tbc As TabControl = CType(sender, TabControl)
        Select Case tbc.SelectedTab.Name
            Case "tabBodePlot"
                CalculateBodePhaseGain()
            Case "tabZoutPlot"
                ' The Zout picture is invalidated so it repaints from the freshly computed data.
                CalculateBodePhaseGain() : picZoutPlot.Invalidate()
        End Select
    End Sub

    ''' <summary>
    ''' After a Kp edit, recomputes Kp and its dB label, updates the cached register for the active
    ''' loop, and sends it to the device.
    ''' </summary>
    Private Sub nudKp_ValueChanged(sender As Object, e As EventArgs) Handles nudKp.ValueChanged
        ' An orange Bode button marks a recalculation in progress. A change that arrives during it
        ' is ignored, and the button returns to white at the end.
        If formLoaded = True And btnBodePlot.BackColor <> Color.Orange Then
            btnBodePlot.BackColor = Color.Orange
            CalculateKp() : lblKp.Text = Format(20 * Math.Log10(Kp), "##0.0") & " dB" : CalculateGainZeroPole()
            If _loopNumber = 0 Then
                UpdateWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L0_KP, Convert.ToInt32(nudKp.Value))
            Else
                UpdateWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L1_KP, Convert.ToInt32(nudKp.Value))
            End If
            ' The register is written over I2C only when the device's i2cOK status is 2; otherwise
            ' only the cached value changes.
            If Device(SelectedDeviceIndex).i2cOK = 2 Then
                If _loopNumber = 0 Then
                    i2cWriteRegister(RangeleyRegisterList.Rangeley.L0_KP.Address)
                Else
                    i2cWriteRegister(RangeleyRegisterList.Rangeley.L1_KP.Address)
                End If
            End If
            bodeCrossoverFreq = -1 : bodePhaseMargin = -1 : bodeGainMargin = -1 : CalculateBodePhaseGain() : btnBodePlot.BackColor = Color.White
        End If
    End Sub

    ''' <summary>
    ''' Kp is a 7-bit code with a 3-bit exponent and a 4-bit mantissa, after ModifyKp's phase
    ''' offset. A code of 40 with one phase gives exponent 2 and mantissa 8, so Kp = 24·2^-6 = 0.375
    ''' (-8.5 dB). With two phases, the code becomes 32, giving Kp = 0.25 (-12.0 dB).
    ''' </summary>
    Private Sub CalculateKp()
        Dim FbinExp, FbinMant As Single
        Dim val As Integer
        val = ModifyKp(Convert.ToInt32(nudKp.Value), numberOfPhases)
        Dim Fbin As String = Int2Bin(val, 7)

        FbinExp = Bin2Int(Fbin.Substring(0, 3), False) : FbinMant = Bin2Int(Fbin.Substring(3, 4), False)
        Kp = (16 + FbinMant) * (2 ^ (FbinExp - 8))
    End Sub
    ''' <summary>
    ''' Same flow as the Kp handler, for the Ki register.
    ''' </summary>
    Private Sub nudKi_ValueChanged(sender As Object, e As EventArgs) Handles nudKi.ValueChanged
        If formLoaded = True And btnBodePlot.BackColor <> Color.Orange Then
            btnBodePlot.BackColor = Color.Orange
            CalculateKi() : lblKi.Text = Format(20 * Math.Log10(ki), "##0.0") & " dB" : CalculateGainZeroPole()
            If _loopNumber = 0 Then
                UpdateWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L0_KI, Convert.ToInt32(nudKi.Value))
            Else
                UpdateWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L1_KI, Convert.ToInt32(nudKi.Value))
            End If
            If Device(SelectedDeviceIndex).i2cOK = 2 Then
                If _loopNumber = 0 Then
                    i2cWriteRegister(RangeleyRegisterList.Rangeley.L0_KI.Address)
                Else
                    i2cWriteRegister(RangeleyRegisterList.Rangeley.L1_KI.Address)
                End If
            End If
            bodeCrossoverFreq = -1 : bodePhaseMargin = -1 : bodeGainMargin = -1
            CalculateBodePhaseGain() : btnBodePlot.BackColor = Color.White
        End If

    End Sub
    ''' <summary>
    ''' Unlike Kp and Kd, the Ki code gets no phase count adjustment, and its exponent is offset by
    ''' 18. Code 127 gives exponent 7 and mantissa 15, so ki = 31·2^-11 ≈ 0.0151 (-36.4 dB).
    ''' </summary>
    Private Sub CalculateKi()
        Dim FbinExp, FbinMant As Single
        Dim val As Integer

        val = Convert.ToInt32(nudKi.Value)
        Dim Fbin As String = Int2Bin(val, 7)
        FbinExp = Bin2Int(Fbin.Substring(0, 3), False) : FbinMant = Bin2Int(Fbin.Substring(3, 4), False)

        ki = (16 + FbinMant) * (2 ^ (FbinExp - 18))
    End Sub
    ''' <summary>
    ''' Same flow as the Kp handler, for the Kd register.
    ''' </summary>
    Private Sub nudKd_ValueChanged(sender As Object, e As EventArgs) Handles nudKd.ValueChanged
        If formLoaded = True And btnBodePlot.BackColor <> Color.Orange Then
            btnBodePlot.BackColor = Color.Orange
            CalculateKd() : lblKd.Text = Format(20 * Math.Log10(Kd), "##0.0") & " dB" : CalculateGainZeroPole()
            If _loopNumber = 0 Then
                UpdateWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L0_KD, Convert.ToInt32(nudKd.Value))
            Else
                UpdateWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L1_KD, Convert.ToInt32(nudKd.Value))
            End If
            If Device(SelectedDeviceIndex).i2cOK = 2 Then
                If _loopNumber = 0 Then
                    i2cWriteRegister(RangeleyRegisterList.Rangeley.L0_KD.Address)
                Else
                    i2cWriteRegister(RangeleyRegisterList.Rangeley.L1_KD.Address)
                End If
            End If
            bodeCrossoverFreq = -1 : bodePhaseMargin = -1 : bodeGainMargin = -1
            CalculateBodePhaseGain() : btnBodePlot.BackColor = Color.White
        End If
    End Sub
    ''' <summary>
    ''' Kd uses the same 7-bit split after ModifyKd, with an exponent offset of 1. Code 0 therefore
    ''' gives Kd = 16·2^-1 = 8 (18.1 dB).
    ''' </summary>
    Private Sub CalculateKd()
        Dim FbinExp, FbinMant As Single
        Dim val As Integer
        val = ModifyKd(Convert.ToInt32(nudKd.Value), numberOfPhases)
        Dim Fbin As String = Int2Bin(val, 7)

        FbinExp = Bin2Int(Fbin.Substring(0, 3), False) : FbinMant = Bin2Int(Fbin.Substring(3, 4), False)
        Kd = (16 + FbinMant) * (2 ^ (FbinExp - 1))
    End Sub

    ''' <summary>
    ''' Unlike the gain handlers, the pole handlers have no orange-button guard and leave the button
    ''' color alone. They recompute and write on every change once the form is loaded.
    ''' </summary>
    Private Sub nudKpole1_ValueChanged(sender As Object, e As EventArgs) Handles nudKpole1.ValueChanged
        If formLoaded = True Then
            CalculateKpole1() : lblKpole1.Text = Format(lpf1 / 1000, "###0.0") & " KHz" : CalculateGainZeroPole()
            If _loopNumber = 0 Then
                UpdateWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L0_KPOLE1, Convert.ToInt32(nudKpole1.Value))
            Else
                UpdateWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L1_KPOLE1, Convert.ToInt32(nudKpole1.Value))
            End If
            If Device(SelectedDeviceIndex).i2cOK = 2 Then
                If _loopNumber = 0 Then
                    i2cWriteRegister(RangeleyRegisterList.Rangeley.L0_KPOLE1.Address)
                Else
                    i2cWriteRegister(RangeleyRegisterList.Rangeley.L1_KPOLE1.Address)
                End If
            End If
            bodeCrossoverFreq = -1 : bodePhaseMargin = -1 : bodeGainMargin = -1 : CalculateBodePhaseGain()

        End If
    End Sub
    ''' <summary>
    ''' The pole code has only 4 bits, split into a 2-bit exponent and a 2-bit mantissa with an
    ''' implied 4. Code 0 gives k = 4·2^-9 = 0.0078125.
    ''' </summary>
    Private Sub CalculateKpole1()
        Dim FbinExp, FbinMant As Single
        Dim k As Single
        Dim val As Integer
        val = ModifyKpoles(Convert.ToInt32(nudKpole1.Value), numberOfPhases)
        Dim Fbin As String = Int2Bin(val, 4)

        FbinExp = Bin2Int(Fbin.Substring(0, 2), False) : FbinMant = Bin2Int(Fbin.Substring(2, 2), False)
        k = (4 + FbinMant) * (2 ^ (FbinExp - 9))   'fp/fs
        ' Converts the ratio to a corner frequency in Hz against a 48 MHz base, and the label
        ' divides by 1000 for KHz. For code 0, this is 375000/(π·√3.96869) ≈ 59918 Hz, shown as
        ' 59.9 KHz.
        lpf1 = k * 48000000.0F / (Math.PI * (4 - 4 * k - k ^ 2) ^ 0.5)
    End Sub

    ''' <summary>
    ''' Same flow as the Kpole1 handler, for the second pole register.
    ''' </summary>
    Private Sub nudKpole2_ValueChanged(sender As Object, e As EventArgs) Handles nudKpole2.ValueChanged
        If formLoaded = True Then
            CalculateKpole2()
            lblKpole2.Text = Format(lpf2 / 1000, "###0.0") & " KHz"
            CalculateGainZeroPole()
            If _loopNumber = 0 Then
                UpdateWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L0_KPOLE2, Convert.ToInt32(nudKpole2.Value))
            Else
                UpdateWordRegisterValue(SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L1_KPOLE2, Convert.ToInt32(nudKpole2.Value))
            End If

            If Device(SelectedDeviceIndex).i2cOK = 2 Then
                If _loopNumber = 0 Then
                    i2cWriteRegister(RangeleyRegisterList.Rangeley.L0_KPOLE2.Address)
                Else
                    i2cWriteRegister(RangeleyRegisterList.Rangeley.L1_KPOLE2.Address)
                End If
            End If
            bodeCrossoverFreq = -1 : bodePhaseMargin = -1 : bodeGainMargin = -1 : CalculateBodePhaseGain()
        End If
    End Sub

    ''' <summary>
    ''' Decodes the second pole like the first, but with an exponent offset of 8 and a 24 MHz base.
    ''' Code 0 gives k = 0.015625 and lpf2 = 375000/(π·√3.93726) ≈ 60157 Hz, shown as 60.2 KHz.
    ''' </summary>
    Private Sub CalculateKpole2()
        Dim FbinExp, FbinMant As Single
        Dim k As Single
        Dim val As Integer
        val = ModifyKpoles(Convert.ToInt32(nudKpole2.Value), numberOfPhases)
        Dim Fbin As String = Int2Bin(val, 4)

        FbinExp = Bin2Int(Fbin.Substring(0, 2), False) : FbinMant = Bin2Int(Fbin.Substring(2, 2), False)
        k = (4 + FbinMant) * (2 ^ (FbinExp - 8))   'fp/fs
        lpf2 = k * 24000000.0F / (Math.PI * (4 - 4 * k - k ^ 2) ^ 0.5)
    End Sub

    ''' <summary>
    ''' Lowers the Kp code by an offset that grows with the phase count. The offsets equal
    ''' 8·log2(phases) rounded to the nearest integer, so 3 phases gives 12.68, rounded to 13. A
    ''' phase count outside 1 to 16 leaves the code unchanged.
    ''' </summary>
    Private Function ModifyKp(ByVal nudKpValue As Integer, ByVal numberOfPhases As Integer) As Integer
        Select Case numberOfPhases
            Case 1
                nudKpValue = nudKpValue
            Case 2
                nudKpValue = nudKpValue - 8
            Case 3
                nudKpValue = nudKpValue - 13
            Case 4
                nudKpValue = nudKpValue - 16
            Case 5
                nudKpValue = nudKpValue - 19
            Case 6
                nudKpValue = nudKpValue - 21
            Case 7
                nudKpValue = nudKpValue - 22
            Case 8
                nudKpValue = nudKpValue - 24
            Case 9
                nudKpValue = nudKpValue - 25
            Case 10
                nudKpValue = nudKpValue - 27
            Case 11
                nudKpValue = nudKpValue - 28
            Case 12
                nudKpValue = nudKpValue - 29
            Case 13
                nudKpValue = nudKpValue - 30
            Case 14
                nudKpValue = nudKpValue - 30
            Case 15
                nudKpValue = nudKpValue - 31
            Case 16
                nudKpValue = nudKpValue - 32
        End Select
        ' Results below zero are clamped, so with 4 phases, code 10 gives 0 rather than -6. Code 0
        ' is the smallest Kp, 16·2^-8.
        If nudKpValue < 0 Then nudKpValue = 0
        Return nudKpValue
    End Function
End Class
