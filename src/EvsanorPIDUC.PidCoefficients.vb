' Restores and edits the PID compensator settings for one of two control loops on the selected
' device, and keeps the derived gains, labels and Bode results in step with them. RestoreSettings
' copies the loop's register words and its stored per-loop design values into the controls, then
' derives Kp, Ki, Kd and the two pole frequencies from those controls. Each coefficient
' ValueChanged handler recomputes its gain and stores the new word through
' UpdateWordRegisterValue. It then refreshes the pole and zero values, sends the register to the
' device over I2C when live tuning is on, and reruns the Bode calculation. _loopNumber selects the
' L0 or L1 register set, and the orange background of btnBodePlot serves as a busy mark that stops
' nested handler runs.
Partial Public Class EvsanorPIDUC
    Inherits System.Windows.Forms.UserControl

    '### Add program code in this section ###
    Private Sub RestoreSettings()

        ' Called outside the Try, so an exception raised here is not caught by the MOSFET fallback
        ' in the Catch below.
        Call UpdatePhaseCount(SelectedDeviceIndex)

        Try
            ' Only loops 0 and 1 are handled, and any other _loopNumber leaves every control
            ' unchanged. The two branches are identical except for the L0/L1 register names and
            ' the LoopNumber index they read.
            If _loopNumber = 0 Then

                ' The raw coefficient words go into the spin boxes first because CalculateKp,
                ' CalculateKi and CalculateKd further down read nudKp, nudKi and nudKd, not the
                ' registers.
                SetValue(nudKp, GetWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L0_KP))
                SetValue(nudKi, GetWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L0_KI))
                SetValue(nudKd, GetWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L0_KD))
                SetValue(nudKpole1, GetWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L0_KPOLE1))
                SetValue(nudKpole2, GetWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L0_KPOLE2))

                ' Fsw keeps the register word as it is and is shown with at least three digits, so
                ' a word of 80 displays as "Fsw : 080 KHz".
                Fsw = GetWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L0_CMD_FREQUENCY_SWITCH)

                ' The droop word is scaled by 5/256, so a word of 256 gives 5.000 mΩ and a word of
                ' 51 gives 0.99609375, shown as 0.996 mΩ.
                loadline = CSng(GetWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L0_CMD_VOUT_DROOP) * 5 / 256.0)
                ' Because loadlineEn is set True on every restore, the label below always takes
                ' the numeric form in this method.
                loadlineEn = True

                lblFsw.Text = "Fsw : " & Format(Fsw, "#000") & " KHz"
                ' numberOfPhases is shared state and must be set before CalculateKp and
                ' CalculateKd run below, since both pass it to ModifyKp or ModifyKd.
                numberOfPhases = Device(SelectedDeviceIndex).LoopNumber(_loopNumber).NumberOfPhases
                lblNumberOfPhases.Text = "No. of Phases : " & numberOfPhases.ToString & "Φ"
                lblInductor.Text = "L : " & Device(SelectedDeviceIndex).LoopNumber(0).nudInductor.ToString & " nH"
                lblDCR.Text = "DCR : " & Device(SelectedDeviceIndex).LoopNumber(0).nudDCR.ToString & " mΩ"

                ' The bandwidth word counts from zero in steps of 30 KHz, so word 0 gives 30 KHz
                ' and word 3 gives (3 + 1) * 30 = 120 KHz.
                loadlineBW = (GetWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L0_LOADLINE_BW) + 1) * 30
                lblLLBW.Text = "Loadline BW : " & Format(loadlineBW, "000") & " KHz"

                If loadlineEn Then
                    lblLoadline.Text = "Loadline : " & Format(loadline, "#0.000") & " mΩ"
                Else
                    lblLoadline.Text = "Loadline : Disable"
                End If


                ' The pole/zero, tuning, capacitor-bank, board and voltage fields come from the
                ' stored per-loop record, not from device registers.
                SetValue(nudPoleZeroGain, Device(SelectedDeviceIndex).LoopNumber(0).nudPoleZeroGain)
                SetValue(nudPole1, Device(SelectedDeviceIndex).LoopNumber(0).nudPole1)
                SetValue(nudPole2, Device(SelectedDeviceIndex).LoopNumber(0).nudPole2)
                SetValue(nudZero1, Device(SelectedDeviceIndex).LoopNumber(0).nudZero1)
                SetValue(nudZero2, Device(SelectedDeviceIndex).LoopNumber(0).nudZero2)


                chkTuningOn.Checked = Device(SelectedDeviceIndex).LoopNumber(0).chkPIDTuningOn


                SetValue(nudBank1Cap, Device(SelectedDeviceIndex).LoopNumber(0).nudBank1Cap)
                SetValue(nudBank1ESR, Device(SelectedDeviceIndex).LoopNumber(0).nudBank1ESR)
                SetValue(nudBank1ESL, Device(SelectedDeviceIndex).LoopNumber(0).nudBank1ESL)
                SetValue(nudBank1Quantity, Device(SelectedDeviceIndex).LoopNumber(0).nudBank1Quantity)

                SetValue(nudBank2Cap, Device(SelectedDeviceIndex).LoopNumber(0).nudBank2Cap)
                SetValue(nudBank2ESR, Device(SelectedDeviceIndex).LoopNumber(0).nudBank2ESR)
                SetValue(nudBank2ESL, Device(SelectedDeviceIndex).LoopNumber(0).nudBank2ESL)
                SetValue(nudBank2Quantity, Device(SelectedDeviceIndex).LoopNumber(0).nudBank2Quantity)

                SetValue(nudBank3Cap, Device(SelectedDeviceIndex).LoopNumber(0).nudBank3Cap)
                SetValue(nudBank3ESR, Device(SelectedDeviceIndex).LoopNumber(0).nudBank3ESR)
                SetValue(nudBank3ESL, Device(SelectedDeviceIndex).LoopNumber(0).nudBank3ESL)
                SetValue(nudBank3Quantity, Device(SelectedDeviceIndex).LoopNumber(0).nudBank3Quantity)

                SetValue(nudBank4Cap, Device(SelectedDeviceIndex).LoopNumber(0).nudBank4Cap)
                SetValue(nudBank4ESR, Device(SelectedDeviceIndex).LoopNumber(0).nudBank4ESR)
                SetValue(nudBank4ESL, Device(SelectedDeviceIndex).LoopNumber(0).nudBank4ESL)
                SetValue(nudBank4Quantity, Device(SelectedDeviceIndex).LoopNumber(0).nudBank4Quantity)

                SetValue(nudLpcb, Device(SelectedDeviceIndex).LoopNumber(0).nudLpcb)
                SetValue(nudRpcb, Device(SelectedDeviceIndex).LoopNumber(0).nudRpcb)
                SetValue(nudVin, Device(SelectedDeviceIndex).LoopNumber(0).nudVin)
                SetValue(nudVout, Device(SelectedDeviceIndex).LoopNumber(0).nudVout)

                Dim MosfetIndex As Integer
                ' Assigning an out-of-range SelectedIndex throws and would drop into the Catch, so
                ' the stored index is checked before it is used.
                MosfetIndex = Device(SelectedDeviceIndex).LoopNumber(0).cboHsMosfet
                ' A stored index outside the list falls back to the first entry.
                If MosfetIndex < 0 OrElse MosfetIndex >= cboHsMosfet.Items.Count Then MosfetIndex = 0
                cboHsMosfet.SelectedIndex = MosfetIndex
                ' Indexes below mosfetCount get the MOSFET caption and any higher index gets the
                ' PowIRstage caption. Only the label text depends on this split.
                If MosfetIndex < mosfetCount Then
                    lblHsMosfet.Text = "HS MOSFET"
                Else
                    lblHsMosfet.Text = "PowIRstage"
                End If

                MosfetIndex = Device(SelectedDeviceIndex).LoopNumber(0).cboLsMosfet
                If MosfetIndex < 0 OrElse MosfetIndex >= cboLsMosfet.Items.Count Then MosfetIndex = 0
                cboLsMosfet.SelectedIndex = MosfetIndex
                If MosfetIndex < mosfetCount Then
                    lblLsMosfet.Text = "LS MOSFET"
                Else
                    lblLsMosfet.Text = "PowIRstage"
                End If

                ' Gains are shown in dB as 20·log10(gain). Each gain is (4 + frac) times a power
                ' of two and therefore positive, so the logarithm never receives zero or a
                ' negative value.
                Call CalculateKp()
                lblKp.Text = Format(20 * Math.Log10(Kp), "##0.0") & " dB"
                Call CalculateKi()
                lblKi.Text = Format(20 * Math.Log10(ki), "##0.0") & " dB"
                Call CalculateKd()
                lblKd.Text = Format(20 * Math.Log10(Kd), "##0.0") & " dB"

                ' The pole frequencies are divided by 1000 for the KHz label, so an lpf1 of 125000
                ' reads as 125.0 KHz.
                Call CalculateKpole1()
                lblKpole1.Text = Format(lpf1 / 1000, "###0.0") & " KHz"
                Call CalculateKpole2()
                lblKpole2.Text = Format(lpf2 / 1000, "###0.0") & " KHz"

                ' L and DCR are kept in base units, so 220 nH becomes 2.2E-7 and 0.5 mΩ becomes
                ' 0.0005, then both are narrowed to Single.
                L = CSng(Device(SelectedDeviceIndex).LoopNumber(0).nudInductor * 0.000000001)
                DCR = CSng(Device(SelectedDeviceIndex).LoopNumber(0).nudDCR * 0.001)


            ElseIf _loopNumber = 1 Then

                ' Same sequence as loop 0, reading the L1 registers and LoopNumber(1).
                SetValue(nudKp, GetWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L1_KP))
                SetValue(nudKi, GetWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L1_KI))
                SetValue(nudKd, GetWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L1_KD))
                SetValue(nudKpole1, GetWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L1_KPOLE1))
                SetValue(nudKpole2, GetWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L1_KPOLE2))

                Fsw = GetWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L1_CMD_FREQUENCY_SWITCH)

                ' Same 5/256 droop scaling as loop 0.
                loadline = CSng(GetWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L1_CMD_VOUT_DROOP) * 5 / 256.0)
                loadlineEn = True

                lblFsw.Text = "Fsw : " & Format(Fsw, "#000") & " KHz"
                numberOfPhases = Device(SelectedDeviceIndex).LoopNumber(_loopNumber).NumberOfPhases
                lblNumberOfPhases.Text = "No. of Phases : " & numberOfPhases.ToString & "Φ"
                lblInductor.Text = "L : " & Device(SelectedDeviceIndex).LoopNumber(1).nudInductor.ToString & " nH"
                lblDCR.Text = "DCR : " & Device(SelectedDeviceIndex).LoopNumber(1).nudDCR.ToString & " mΩ"

                loadlineBW = (GetWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L1_LOADLINE_BW) + 1) * 30
                lblLLBW.Text = "Loadline BW : " & Format(loadlineBW, "000") & " KHz"

                If loadlineEn Then
                    lblLoadline.Text = "Loadline : " & Format(loadline, "#0.000") & " mΩ"
                Else
                    lblLoadline.Text = "Loadline : Disable"
                End If

                SetValue(nudPoleZeroGain, Device(SelectedDeviceIndex).LoopNumber(1).nudPoleZeroGain)
                SetValue(nudPole1, Device(SelectedDeviceIndex).LoopNumber(1).nudPole1)
                SetValue(nudPole2, Device(SelectedDeviceIndex).LoopNumber(1).nudPole2)
                SetValue(nudZero1, Device(SelectedDeviceIndex).LoopNumber(1).nudZero1)
                SetValue(nudZero2, Device(SelectedDeviceIndex).LoopNumber(1).nudZero2)


                chkTuningOn.Checked = Device(SelectedDeviceIndex).LoopNumber(1).chkPIDTuningOn


                SetValue(nudBank1Cap, Device(SelectedDeviceIndex).LoopNumber(1).nudBank1Cap)
                SetValue(nudBank1ESR, Device(SelectedDeviceIndex).LoopNumber(1).nudBank1ESR)
                SetValue(nudBank1ESL, Device(SelectedDeviceIndex).LoopNumber(1).nudBank1ESL)
                SetValue(nudBank1Quantity, Device(SelectedDeviceIndex).LoopNumber(1).nudBank1Quantity)

                SetValue(nudBank2Cap, Device(SelectedDeviceIndex).LoopNumber(1).nudBank2Cap)
                SetValue(nudBank2ESR, Device(SelectedDeviceIndex).LoopNumber(1).nudBank2ESR)
                SetValue(nudBank2ESL, Device(SelectedDeviceIndex).LoopNumber(1).nudBank2ESL)
                SetValue(nudBank2Quantity, Device(SelectedDeviceIndex).LoopNumber(1).nudBank2Quantity)

                SetValue(nudBank3Cap, Device(SelectedDeviceIndex).LoopNumber(1).nudBank3Cap)
                SetValue(nudBank3ESR, Device(SelectedDeviceIndex).LoopNumber(1).nudBank3ESR)
                SetValue(nudBank3ESL, Device(SelectedDeviceIndex).LoopNumber(1).nudBank3ESL)
                SetValue(nudBank3Quantity, Device(SelectedDeviceIndex).LoopNumber(1).nudBank3Quantity)

                SetValue(nudBank4Cap, Device(SelectedDeviceIndex).LoopNumber(1).nudBank4Cap)
                SetValue(nudBank4ESR, Device(SelectedDeviceIndex).LoopNumber(1).nudBank4ESR)
                SetValue(nudBank4ESL, Device(SelectedDeviceIndex).LoopNumber(1).nudBank4ESL)
                SetValue(nudBank4Quantity, Device(SelectedDeviceIndex).LoopNumber(1).nudBank4Quantity)

                SetValue(nudLpcb, Device(SelectedDeviceIndex).LoopNumber(1).nudLpcb)
                SetValue(nudRpcb, Device(SelectedDeviceIndex).LoopNumber(1).nudRpcb)
                SetValue(nudVin, Device(SelectedDeviceIndex).LoopNumber(1).nudVin)
                SetValue(nudVout, Device(SelectedDeviceIndex).LoopNumber(1).nudVout)


                ' The stored index is checked with the same rule as in loop 0 before it is
                ' assigned.
                Dim MosfetIndex As Integer
                MosfetIndex = Device(SelectedDeviceIndex).LoopNumber(1).cboHsMosfet
                If MosfetIndex < 0 OrElse MosfetIndex >= cboHsMosfet.Items.Count Then MosfetIndex = 0
                cboHsMosfet.SelectedIndex = MosfetIndex
                If MosfetIndex < mosfetCount Then
                    lblHsMosfet.Text = "HS MOSFET"
                Else
                    lblHsMosfet.Text = "PowIRstage"
                End If

                MosfetIndex = Device(SelectedDeviceIndex).LoopNumber(1).cboLsMosfet
                If MosfetIndex < 0 OrElse MosfetIndex >= cboLsMosfet.Items.Count Then MosfetIndex = 0
                cboLsMosfet.SelectedIndex = MosfetIndex
                If MosfetIndex < mosfetCount Then
                    lblLsMosfet.Text = "LS MOSFET"
                Else
                    lblLsMosfet.Text = "PowIRstage"
                End If

                ' The gains are recomputed only after loop 1's spin boxes and numberOfPhases are
                ' in place.
                Call CalculateKp()
                lblKp.Text = Format(20 * Math.Log10(Kp), "##0.0") & " dB"
                Call CalculateKi()
                lblKi.Text = Format(20 * Math.Log10(ki), "##0.0") & " dB"
                Call CalculateKd()
                lblKd.Text = Format(20 * Math.Log10(Kd), "##0.0") & " dB"

                Call CalculateKpole1()
                lblKpole1.Text = Format(lpf1 / 1000, "###0.0") & " KHz"
                Call CalculateKpole2()
                lblKpole2.Text = Format(lpf2 / 1000, "###0.0") & " KHz"

                L = CSng(Device(SelectedDeviceIndex).LoopNumber(1).nudInductor * 0.000000001)
                DCR = CSng(Device(SelectedDeviceIndex).LoopNumber(1).nudDCR * 0.001)


            End If

        Catch ex As Exception

            ' A failure partway through leaves the fields already written in place and resets only
            ' the two MOSFET selections to the first entry. Labels and gains keep whatever they
            ' held before.
            cboHsMosfet.SelectedIndex = 0
            cboLsMosfet.SelectedIndex = 0
        End Try

    End Sub

    Private Sub btnSyncReg_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSyncReg.Click
        ' The sync button reruns the whole restore for the current device and loop.
        Call RestoreSettings()
    End Sub

    Private Sub tbcPID_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbcPID.Click

        ' The handler is wired only to tbcPID, so the sender is always that TabControl.
        Dim tab As TabControl = CType(sender, System.Windows.Forms.TabControl)


        ' Tabs are matched by page Name, so renaming a tab page stops its plot from being
        ' refreshed here.
        Select Case tab.SelectedTab.Name

            Case "tabBodePlot"
                ' The Bode data is recalculated before Invalidate so that the repaint draws
                ' current values.
                Call CalculateBodePhaseGain()
                'ploting the axis to show the 360deg, -270 deg and other so on labels
                picBodePlot.Invalidate()

            Case "tabOutputImpedance"
                Call CalculateBodePhaseGain()
                'ploting the axis to show the 360deg, -270 deg and other so on labels
                picZoutPlot.Invalidate()
            Case Else
                Exit Sub

        End Select

    End Sub

    Private Sub nudKp_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudKp.ValueChanged

        ' An orange btnBodePlot means a run is already in progress. The check stops re-entry when
        ' controls such as the pole and zero boxes change during the update, and formLoaded blocks
        ' runs while the form is still being set up.
        If (formLoaded = True) And (btnBodePlot.BackColor <> Color.Orange) Then
            btnBodePlot.BackColor = Color.Orange

            ' Kp is derived from nudKp and the current numberOfPhases before the register word is
            ' stored.
            Call CalculateKp()
            lblKp.Text = Format(20 * Math.Log10(Kp), "##0.0") & " dB"

            If _loopNumber = 0 Then
                ' Only the stored word changes here. The device itself is written below, and only
                ' when live tuning is on.
                UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L0_KP, Convert.ToInt32(nudKp.Value))
            Else
                UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L1_KP, Convert.ToInt32(nudKp.Value))
            End If


            'updaing zero and pole in nudPole1,2 and Zero 1,2 and nudPoleZeroGain 
            Call CalculateGainZeroPole()


            ' Live tuning writes to the device only when its i2cOK equals 2. With any other value
            ' the change stays local.
            If chkTuningOn.Checked Then
                If Device(SelectedDeviceIndex).i2cOK = 2 Then
                    ' The checkbox text turns orange while the write runs and returns to black
                    ' afterward.
                    chkTuningOn.ForeColor = Color.Orange
                    If _loopNumber = 0 Then
                        i2cWriteRegister(EvsanorRegisterList.Evsanor.L0_KP.Address)
                    Else
                        i2cWriteRegister(EvsanorRegisterList.Evsanor.L1_KP.Address)
                    End If

                    chkTuningOn.ForeColor = Color.Black
                End If

            End If

            ' -1 marks a result as not found. The three results are reset so that a value left
            ' from an earlier calculation is not shown if CalculateBodePhaseGain does not set it
            ' this time.
            bodeCrossoverFreq = -1
            bodePhaseMargin = -1.0F
            bodeGainMargin = -1


            'updating the bode and zout plot
            Call CalculateBodePhaseGain()
            ' Only the Bode picture is invalidated here. The output impedance plot is recalculated
            ' and repainted when its tab is clicked.
            picBodePlot.Invalidate()


            ' A result still at -1 after the calculation shows a placeholder. Any other result is
            ' shown as an absolute value, with the crossover converted to KHz, so -12500 shows
            ' 12.5.
            If bodeCrossoverFreq = -1 Then
                txtCrossOverFreq.Text = "---"
            Else
                txtCrossOverFreq.Text = Format(Math.Abs(bodeCrossoverFreq / 1000), "##0.0")
            End If
            If bodePhaseMargin = -1.0F Then
                txtPhaseMargin.Text = "N/A"
            Else
                txtPhaseMargin.Text = Format(Math.Abs(bodePhaseMargin), "##0.0")
            End If
            If bodeGainMargin = -1.0F Then
                txtGainMargin.Text = "N/A"
            Else
                txtGainMargin.Text = Format(Math.Abs(bodeGainMargin), "##0.0")
            End If


            ' White clears the busy mark so the next value change can run.
            btnBodePlot.BackColor = Color.White
        End If
    End Sub

    ''' <summary>
    ''' Decodes the Kp word as a small float. After ModifyKp adjusts the word for numberOfPhases,
    ''' its six-character binary form splits into a four-character exponent and a two-character
    ''' mantissa, and Kp = (4 + mantissa) · 2^(exponent - 9). With bits "100110", exponent 9 and
    ''' mantissa 2 give Kp = 6, shown as 15.6 dB.
    ''' </summary>
    Private Sub CalculateKp()
        ' the value (precision) for Kp is obtained from Evsanor datasheet
        Dim RegVal As Integer
        RegVal = ModifyKp(Convert.ToInt32(nudKp.Value), numberOfPhases)
        Dim bin As String
        ' Int2Bin is asked for six characters, and the Substring calls below depend on exactly
        ' that width.
        bin = Int2Bin(RegVal, 6)

        Dim int As Single
        Dim frac As Single

        ' Read as unsigned fields, the exponent runs from 0 to 15 and the mantissa from 0 to 3, so
        ' Kp ranges from 4·2^-9 up to 7·2^6 = 448.
        int = Bin2Int(bin.Substring(0, 4), False)
        frac = Bin2Int(bin.Substring(4, 2), False)
        Kp = CSng((4 + frac) * Math.Pow(2, (int - 9)))

    End Sub

    ''' <summary>
    ''' Same flow as the Kp handler, for the Ki coefficient and the L0_KI/L1_KI registers, except
    ''' that the checkbox colour is not changed during the device write.
    ''' </summary>
    Private Sub nudKi_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudKi.ValueChanged
        If (formLoaded = True) And (btnBodePlot.BackColor <> Color.Orange) Then
            btnBodePlot.BackColor = Color.Orange

            Call CalculateKi()
            lblKi.Text = Format(20 * Math.Log10(ki), "##0.0") & " dB"
            If _loopNumber = 0 Then
                UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L0_KI, Convert.ToInt32(nudKi.Value))
            Else
                UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L1_KI, Convert.ToInt32(nudKi.Value))
            End If

            'updaing zero and pole in nudPole1,2 and Zero 1,2 and nudPoleZeroGain 
            Call CalculateGainZeroPole()


            ' The register is sent to the device only when tuning is on and i2cOK equals 2, as for
            ' Kp.
            If chkTuningOn.Checked Then
                If Device(SelectedDeviceIndex).i2cOK = 2 Then
                    If _loopNumber = 0 Then
                        i2cWriteRegister(EvsanorRegisterList.Evsanor.L0_KI.Address)
                    Else
                        i2cWriteRegister(EvsanorRegisterList.Evsanor.L1_KI.Address)
                    End If
                End If

            End If

            bodeCrossoverFreq = -1
            bodePhaseMargin = -1.0F
            bodeGainMargin = -1


            'updating the bode and zout plot
            Call CalculateBodePhaseGain()
            picBodePlot.Invalidate()

            If bodeCrossoverFreq = -1 Then
                txtCrossOverFreq.Text = "---"
            Else
                txtCrossOverFreq.Text = Format(Math.Abs(bodeCrossoverFreq / 1000), "##0.0")
            End If
            If bodePhaseMargin = -1.0F Then
                txtPhaseMargin.Text = "N/A"
            Else
                txtPhaseMargin.Text = Format(Math.Abs(bodePhaseMargin), "##0.0")
            End If
            If bodeGainMargin = -1.0F Then
                txtGainMargin.Text = "N/A"
            Else
                txtGainMargin.Text = Format(Math.Abs(bodeGainMargin), "##0.0")
            End If


            btnBodePlot.BackColor = Color.White
        End If
    End Sub

    ''' <summary>
    ''' Uses the same exponent/mantissa decoding as Kp, but on the raw nudKi value with no phase
    ''' adjustment and an exponent offset of 21. Bits "100110" give 6 · 2^-12 ≈ 0.00146, shown as
    ''' about -56.7 dB.
    ''' </summary>
    Private Sub CalculateKi()
        ' the value (precision) for Ki is obtained from Evsanor datasheet
        Dim RegVal As Integer
        RegVal = Convert.ToInt32(nudKi.Value)

        Dim bin As String
        bin = Int2Bin(RegVal, 6)

        Dim int As Single
        Dim frac As Single

        int = Bin2Int(bin.Substring(0, 4), False)
        frac = Bin2Int(bin.Substring(4, 2), False)
        ki = CSng((4 + frac) * Math.Pow(2, (int - 21)))
    End Sub

    ''' <summary>
    ''' Kd counterpart of the Kp handler, using L0_KD or L1_KD. Like the Ki handler, it leaves the
    ''' checkbox colour unchanged during the device write.
    ''' </summary>
    Private Sub nudKd_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudKd.ValueChanged
        If (formLoaded = True) And (btnBodePlot.BackColor <> Color.Orange) Then
            btnBodePlot.BackColor = Color.Orange

            Call CalculateKd()
            lblKd.Text = Format(20 * Math.Log10(Kd), "##0.0") & " dB"
            If _loopNumber = 0 Then
                UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L0_KD, Convert.ToInt32(nudKd.Value))
            Else
                UpdateWordRegisterValue(SelectedDeviceIndex, EvsanorRegisterList.Evsanor.L1_KD, Convert.ToInt32(nudKd.Value))
            End If

            'updaing zero and pole in nudPole1,2 and Zero 1,2 and nudPoleZeroGain 
            Call CalculateGainZeroPole()


            If chkTuningOn.Checked Then
                If Device(SelectedDeviceIndex).i2cOK = 2 Then
                    If _loopNumber = 0 Then
                        i2cWriteRegister(EvsanorRegisterList.Evsanor.L0_KD.Address)
                    Else
                        i2cWriteRegister(EvsanorRegisterList.Evsanor.L1_KD.Address)
                    End If

                End If

            End If

            bodeCrossoverFreq = -1
            bodePhaseMargin = -1.0F
            bodeGainMargin = -1


            'updating the bode and zout plot
            Call CalculateBodePhaseGain()
            picBodePlot.Invalidate()

            If bodeCrossoverFreq = -1 Then
                txtCrossOverFreq.Text = "---"
            Else
                txtCrossOverFreq.Text = Format(Math.Abs(bodeCrossoverFreq / 1000), "##0.0")
            End If
            If bodePhaseMargin = -1.0F Then
                txtPhaseMargin.Text = "N/A"
            Else
                txtPhaseMargin.Text = Format(Math.Abs(bodePhaseMargin), "##0.0")
            End If
            If bodeGainMargin = -1.0F Then
                txtGainMargin.Text = "N/A"
            Else
                txtGainMargin.Text = Format(Math.Abs(bodeGainMargin), "##0.0")
            End If

            btnBodePlot.BackColor = Color.White
        End If
    End Sub

    ''' <summary>
    ''' Uses the same decoding as Kp, with ModifyKd adjusting the word for numberOfPhases and an
    ''' exponent offset of 10. Bits "100110" give 6 · 2^-1 = 3, shown as 9.5 dB.
    ''' </summary>
    Private Sub CalculateKd()
        ' the value (precision) for Kd is obtained from Evsanor datasheet
        Dim RegVal As Integer

        RegVal = ModifyKd(Convert.ToInt32(nudKd.Value), numberOfPhases)

        Dim bin As String
        bin = Int2Bin(RegVal, 6)


        Dim int_ As Single
        Dim frac As Single
        int_ = Bin2Int(bin.Substring(0, 4), False)
        frac = Bin2Int(bin.Substring(4, 2), False)


        ' The offsets of 9, 21 and 10 set each coefficient's scale, while the (4 + mantissa) form
        ' is the same for Kp, Ki and Kd.
        Kd = CSng((4 + frac) * Math.Pow(2, (int_ - 10)))

    End Sub

End Class
