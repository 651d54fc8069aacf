' Loads one PID loop of the selected device into this control and recalculates the coefficients
' and plots shown from it. RestoreSettings uses _loopNumber to pick loop 0 or loop 1. It reads the
' compensator words from the register cache and the design inputs from the per-loop Device record,
' then derives Kp, Ki, Kd and the two pole frequencies through the Calculate methods. Those
' methods read the numeric controls and share Vo_SF and numberOfPhases. The coefficient handlers
' recompute one value, refresh the pole/zero view, optionally write the new word to the device and
' redo the Bode calculation. Vo_SF is assigned only in RestoreSettings here, so a coefficient
' computed before it runs uses whatever Vo_SF already held.
Imports System.Math
Imports System.Data.OleDb
Imports System.Windows.Forms.DataVisualization.Charting
Partial Public Class SaddlebackPIDUC
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Both branches follow the same order: register words go into the coefficient controls, then
    ''' the labels, then the design inputs from the loop record, then the coefficients. The order
    ''' matters because CalculateKp, CalculateKi and CalculateKd read nudKp, nudKi, nudKd,
    ''' numberOfPhases and Vo_SF, which are all assigned earlier in the same branch. A _loopNumber
    ''' other than 0 or 1 changes nothing except the phase count update.
    ''' </summary>
    Private Sub RestoreSettings()
        UpdatePhaseCount(SelectedDeviceIndex)
        Try
            If _loopNumber = 0 Then
                ' Each compensator word comes from the cached loop 0 register; the loop 1 branch
                ' reads the matching L1_ registers.
                SetValue(nudKp, GetWordRegisterValue(SelectedDeviceIndex, Saddleback.L0_KP))
                SetValue(nudKi, GetWordRegisterValue(SelectedDeviceIndex, Saddleback.L0_KI))
                SetValue(nudKd, GetWordRegisterValue(SelectedDeviceIndex, Saddleback.L0_KD))
                SetValue(nudKpole1, GetWordRegisterValue(SelectedDeviceIndex, Saddleback.L0_KPOLE1))
                SetValue(nudKpole2, GetWordRegisterValue(SelectedDeviceIndex, Saddleback.L0_KPOLE2))
                Fsw = GetWordRegisterValue(SelectedDeviceIndex, Saddleback.L0_CMD_FREQUENCY_SWITCH)
                ' The droop word is scaled by 5/256, so a raw value of 128 gives a loadline of
                ' 2.5, shown with three decimals as 2.500 mΩ.
                Loadline = (GetWordRegisterValue(SelectedDeviceIndex, Saddleback.L0_CMD_VOUT_DROOP) * 5) / 256
                loadlineEn = True
                avpBW = Device(SelectedDeviceIndex).LoopNumber(0).AVPBW

                ' The #000 format pads to three digits, so 80 shows as 080 and 500 as 500.
                lblFsw.Text = "Fsw : " & Format(Fsw, "#000") & " KHz"
                ' numberOfPhases must be set here because CalculateKp and CalculateKd pass it to
                ' ModifyKp and ModifyKd further down.
                numberOfPhases = Device(SelectedDeviceIndex).LoopNumber(_loopNumber).NumberOfPhases
                lblNumberOfPhases.Text = "No. of Phases : " & numberOfPhases.ToString & "Φ"
                lblInductor.Text = "L : " & Device(SelectedDeviceIndex).LoopNumber(0).nudInductor.ToString & " nH"
                lblDCR.Text = "DCR : " & Device(SelectedDeviceIndex).LoopNumber(0).nudDCR.ToString & " mΩ"
                ' The bandwidth word is offset by one and scaled by 30, so raw 0 gives 30 KHz and
                ' raw 3 gives 120 KHz.
                loadlineBW = (GetWordRegisterValue(SelectedDeviceIndex, Saddleback.L0_LOADLINE_BW) + 1) * 30
                lblLLBW.Text = "Loadline BW : " & Format(loadlineBW, "000") & " KHz"
                If loadlineEn Then
                    lblLoadline.Text = "Loadline : " & Format(Loadline, "#0.000") & " mΩ"
                Else
                    lblLoadline.Text = "Loadline : Disable"
                End If

                ' Design inputs that are not device registers come from the stored per-loop
                ' record, not from the register cache.
                SetValue(nudPoleZeroGain, Device(SelectedDeviceIndex).LoopNumber(0).nudPoleZeroGain)
                SetValue(nudPole1, Device(SelectedDeviceIndex).LoopNumber(0).nudPole1)
                SetValue(nudPole2, Device(SelectedDeviceIndex).LoopNumber(0).nudPole2)
                SetValue(nudZero1, Device(SelectedDeviceIndex).LoopNumber(0).nudZero1)
                SetValue(nudZero2, Device(SelectedDeviceIndex).LoopNumber(0).nudZero2)
                ' Restoring this checkbox decides whether later coefficient changes in the
                ' handlers below are written to the device.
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
                ' Assigning an index outside the combo box's item range throws
                ' ArgumentOutOfRangeException. That lands in the Catch below, which resets both
                ' boxes to index 0.
                Dim hsIndex As Integer = Device(SelectedDeviceIndex).LoopNumber(0).cboHsMosfet
                cboHsMosfet.SelectedIndex = hsIndex
                ' Indices below mosfetCount are MOSFET entries, and any index at or above it
                ' relabels the field as a power stage; the low-side box follows the same rule
                ' next.
                If hsIndex < mosfetCount Then
                    lblHsMosfet.Text = "HS MOSFET"
                Else
                    lblHsMosfet.Text = "PowIRstage"
                End If

                Dim lsIndex As Integer = Device(SelectedDeviceIndex).LoopNumber(0).cboLsMosfet
                cboLsMosfet.SelectedIndex = lsIndex
                If lsIndex < mosfetCount Then
                    lblLsMosfet.Text = "LS MOSFET"
                Else
                    lblLsMosfet.Text = "PowIRstage"
                End If

                ' Vo_SF scales every gain computed next and must be set after nudVout is restored.
                ' For loop 0 it is 0.5 divided by Vout, so 1.0 V gives 0.5.
                Vo_SF = 0.5 / nudVout.Value
                CalculateKp()
                ' Gains are shown in decibels as 20·log10, so a Kp of 0.1 shows as -20.0 dB and a
                ' Kp of 1 as 0.0 dB.
                lblKp.Text = Format(20 * Log10(Kp), "##0.0") & " dB"
                CalculateKi()
                lblKi.Text = Format(20 * Log10(ki), "##0.0") & " dB"
                CalculateKd()
                lblKd.Text = Format(20 * Log10(Kd), "##0.0") & " dB"
                CalculateKpole1()
                ' lpf1 is divided by 1000 for the KHz label, so 25000 shows as 25.0 KHz.
                lblKpole1.Text = Format(lpf1 / 1000, "###0.0") & " KHz"
                CalculateKpole2()
                lblKpole2.Text = Format(lpf2 / 1000, "###0.0") & " KHz"
                ' The stored inductance in nH and DCR in mΩ are converted to henries and ohms, so
                ' 150 nH becomes 1.5e-7 and 0.5 mΩ becomes 5e-4.
                L = Device(SelectedDeviceIndex).LoopNumber(0).nudInductor * (10 ^ -9)
                DCR = Device(SelectedDeviceIndex).LoopNumber(0).nudDCR * (10 ^ -3)
            ElseIf _loopNumber = 1 Then
                SetValue(nudKp, GetWordRegisterValue(SelectedDeviceIndex, Saddleback.L1_KP))
                SetValue(nudKi, GetWordRegisterValue(SelectedDeviceIndex, Saddleback.L1_KI))
                SetValue(nudKd, GetWordRegisterValue(SelectedDeviceIndex, Saddleback.L1_KD))
                SetValue(nudKpole1, GetWordRegisterValue(SelectedDeviceIndex, Saddleback.L1_KPOLE1))
                SetValue(nudKpole2, GetWordRegisterValue(SelectedDeviceIndex, Saddleback.L1_KPOLE2))
                Fsw = GetWordRegisterValue(SelectedDeviceIndex, Saddleback.L1_CMD_FREQUENCY_SWITCH)
                Loadline = (GetWordRegisterValue(SelectedDeviceIndex, Saddleback.L1_CMD_VOUT_DROOP) * 5) / 256
                loadlineEn = True
                avpBW = Device(SelectedDeviceIndex).LoopNumber(1).AVPBW

                lblFsw.Text = "Fsw : " & Format(Fsw, "#000") & " KHz"
                numberOfPhases = Device(SelectedDeviceIndex).LoopNumber(_loopNumber).NumberOfPhases
                lblNumberOfPhases.Text = "No. of Phases : " & numberOfPhases.ToString & "Φ"
                lblInductor.Text = "L : " & Device(SelectedDeviceIndex).LoopNumber(1).nudInductor.ToString & " nH"
                lblDCR.Text = "DCR : " & Device(SelectedDeviceIndex).LoopNumber(1).nudDCR.ToString & " mΩ"
                loadlineBW = (GetWordRegisterValue(SelectedDeviceIndex, Saddleback.L1_LOADLINE_BW) + 1) * 30
                lblLLBW.Text = "Loadline BW : " & Format(loadlineBW, "000") & " KHz"
                If loadlineEn Then
                    lblLoadline.Text = "Loadline : " & Format(Loadline, "#0.000") & " mΩ"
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

                Dim hsIndex As Integer = Device(SelectedDeviceIndex).LoopNumber(1).cboHsMosfet
                cboHsMosfet.SelectedIndex = hsIndex
                If hsIndex < mosfetCount Then
                    lblHsMosfet.Text = "HS MOSFET"
                Else
                    lblHsMosfet.Text = "PowIRstage"
                End If

                Dim lsIndex As Integer = Device(SelectedDeviceIndex).LoopNumber(1).cboLsMosfet
                cboLsMosfet.SelectedIndex = lsIndex
                If lsIndex < mosfetCount Then
                    lblLsMosfet.Text = "LS MOSFET"
                Else
                    lblLsMosfet.Text = "PowIRstage"
                End If

                ' Here Vo_SF is 1 divided by Vout, twice the loop 0 factor for the same Vout. For
                ' identical register words, every gain and its dB label therefore come out about 6
                ' dB higher.
                Vo_SF = 1 / nudVout.Value
                CalculateKp()
                lblKp.Text = Format(20 * Log10(Kp), "##0.0") & " dB"
                CalculateKi()
                lblKi.Text = Format(20 * Log10(ki), "##0.0") & " dB"
                CalculateKd()
                lblKd.Text = Format(20 * Log10(Kd), "##0.0") & " dB"
                CalculateKpole1()
                lblKpole1.Text = Format(lpf1 / 1000, "###0.0") & " KHz"
                CalculateKpole2()
                lblKpole2.Text = Format(lpf2 / 1000, "###0.0") & " KHz"
                L = Device(SelectedDeviceIndex).LoopNumber(1).nudInductor * (10 ^ -9)
                DCR = Device(SelectedDeviceIndex).LoopNumber(1).nudDCR * (10 ^ -3)
            End If
        Catch ex As Exception
            ' Any failure while restoring resets both selections to the first entry and is
            ' passed on to the caller. Fields set before the failure keep their new values,
            ' and later ones keep their old values.
            cboHsMosfet.SelectedIndex = 0
            cboLsMosfet.SelectedIndex = 0
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Re-reads the current loop's settings, and only if that succeeds clears the Bode results and
    ''' rebuilds both the Bode and pole/zero views. A failure is shown in a message box and both
    ''' recalculations are skipped.
    ''' </summary>
    Private Sub btnSyncReg_Click(sender As Object, e As System.EventArgs) Handles btnSyncReg.Click
        Try
            RestoreSettings()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Return
        End Try
        ' The three Bode results are set to -1 before the recalculation, the same reset every
        ' coefficient handler below does after a change.
        bodeCrossoverFreq = -1
        bodePhaseMargin = -1
        bodeGainMargin = -1
        CalculateBodePhaseGain()
        CalculateGainZeroPole()
    End Sub

    ''' <summary>
    ''' Clicking either plot tab recomputes the Bode data from the current coefficients. The Zout
    ''' tab also invalidates its picture box so it repaints with the new data; other tabs do
    ''' nothing. The sender is cast to TabControl, so this handler expects to be raised only by
    ''' tbcPID.
    ''' </summary>
    Private Sub tbcPID_Click(sender As Object, e As System.EventArgs) Handles tbcPID.Click
        Dim selTabcontrol As TabControl = sender
        Dim selectedTab = selTabcontrol.SelectedTab.Name
        Select Case selectedTab
            Case "tabBodePlot"
                CalculateBodePhaseGain()
            Case "tabZoutPlot"
                CalculateBodePhaseGain()
                picZoutPlot.Invalidate()
        End Select
    End Sub

    ''' <summary>
    ''' The orange back color of btnBodePlot acts as a busy flag. The handler skips its work while
    ''' the button is orange, so a change raised during a recalculation does not start a second one,
    ''' and the color goes back to white at the end. Nothing runs until formLoaded is true.
    ''' </summary>
    Private Sub nudKp_ValueChanged(sender As Object, e As EventArgs) Handles nudKp.ValueChanged
        If formLoaded And btnBodePlot.BackColor <> Color.Orange Then
            btnBodePlot.BackColor = Color.Orange
            CalculateKp()
            lblKp.Text = Format(20 * Log10(Kp), "##0.0") & " dB"
            CalculateGainZeroPole()
            ' With tuning on, the new word is written to the register cache for the active loop: a
            ' _loopNumber of 0 selects the L0_ register, and any other value selects the L1_ one.
            If chkTuningOn.Checked Then
                If _loopNumber = 0 Then
                    UpdateWordRegisterValue(SelectedDeviceIndex, Saddleback.L0_KP, nudKp.Value)
                    ' The cached value is sent over I2C only when the device's i2cOK equals 2;
                    ' otherwise the change stays in the cache. The checkbox text turns orange
                    ' while the write is running.
                    If Device(SelectedDeviceIndex).i2cOK = 2 Then
                        chkTuningOn.ForeColor = Color.Orange
                        i2cWriteRegister(Saddleback.L0_KP.Address)
                        chkTuningOn.ForeColor = Color.Black
                    End If
                Else
                    UpdateWordRegisterValue(SelectedDeviceIndex, Saddleback.L1_KP, nudKp.Value)
                    If Device(SelectedDeviceIndex).i2cOK = 2 Then
                        chkTuningOn.ForeColor = Color.Orange
                        i2cWriteRegister(Saddleback.L1_KP.Address)
                        chkTuningOn.ForeColor = Color.Black
                    End If
                End If
            End If
            bodeCrossoverFreq = -1
            bodePhaseMargin = -1
            bodeGainMargin = -1
            CalculateBodePhaseGain()
            btnBodePlot.BackColor = Color.White
        End If
    End Sub

    ''' <summary>
    ''' Derives the proportional gain from the nudKp word after ModifyKp adjusts it for
    ''' numberOfPhases. The adjusted value goes through Int2Bin with width 6; the first four
    ''' characters give Exp and the last two give M.
    ''' </summary>
    Private Sub CalculateKp()
        Dim Pin As Integer
        Dim M, Exp As Single

        Pin = ModifyKp(nudKp.Value, numberOfPhases)
        Dim expString As String = Int2Bin(Pin, 6)
        Exp = Bin2Int(expString.Substring(0, 4), False)
        M = Bin2Int(expString.Substring(4, 2), False)

        ' Kp is (4 + M) times 2^(Exp - 7) times Vo_SF. For Exp 11 and M 3 that is 7 × 16 = 112
        ' times Vo_SF, which is 56 when Vo_SF is 0.5.
        Kp = (4 + M) * 2 ^ (Exp - 7) * Vo_SF
    End Sub

    ''' <summary>
    ''' Follows the same flow as the Kp handler, including the busy flag and the tuning write, but
    ''' without the checkbox color change during the I2C write.
    ''' </summary>
    Private Sub nudKi_ValueChanged(sender As Object, e As EventArgs) Handles nudKi.ValueChanged
        If formLoaded And btnBodePlot.BackColor <> Color.Orange Then
            btnBodePlot.BackColor = Color.Orange
            CalculateKi()
            lblKi.Text = Format(20 * Log10(ki), "##0.0") & " dB"
            CalculateGainZeroPole()
            If chkTuningOn.Checked Then
                If _loopNumber = 0 Then
                    UpdateWordRegisterValue(SelectedDeviceIndex, Saddleback.L0_KI, nudKi.Value)
                    If Device(SelectedDeviceIndex).i2cOK = 2 Then
                        i2cWriteRegister(Saddleback.L0_KI.Address)
                    End If
                Else
                    UpdateWordRegisterValue(SelectedDeviceIndex, Saddleback.L1_KI, nudKi.Value)
                    If Device(SelectedDeviceIndex).i2cOK = 2 Then
                        i2cWriteRegister(Saddleback.L1_KI.Address)
                    End If
                End If
            End If
            bodeCrossoverFreq = -1
            bodePhaseMargin = -1
            bodeGainMargin = -1
            CalculateBodePhaseGain()
            btnBodePlot.BackColor = Color.White
        End If
    End Sub

    ''' <summary>
    ''' Unlike Kp and Kd, the integral word is used as entered, with no phase-count adjustment
    ''' before it is split into Exp and M.
    ''' </summary>
    Private Sub CalculateKi()
        Dim Pin As Integer
        Dim M, Exp As Single

        Pin = nudKi.Value
        Dim expString As String = Int2Bin(Pin, 6)
        Exp = Bin2Int(expString.Substring(0, 4), False)
        M = Bin2Int(expString.Substring(4, 2), False)

        ' The exponent offset is 18, so Exp 15 and M 0 give 4 × 2^-3 = 0.5 times Vo_SF.
        ki = (4 + M) * 2 ^ (Exp - 18) * Vo_SF
    End Sub

    ''' <summary>
    ''' Follows the same flow as the Ki handler, recomputing Kd and writing the L0_KD or L1_KD word
    ''' when tuning is on.
    ''' </summary>
    Private Sub nudKd_ValueChanged(sender As Object, e As EventArgs) Handles nudKd.ValueChanged
        If formLoaded And btnBodePlot.BackColor <> Color.Orange Then
            btnBodePlot.BackColor = Color.Orange
            CalculateKd()
            lblKd.Text = Format(20 * Log10(Kd), "##0.0") & " dB"
            CalculateGainZeroPole()
            If chkTuningOn.Checked Then
                If _loopNumber = 0 Then
                    UpdateWordRegisterValue(SelectedDeviceIndex, Saddleback.L0_KD, nudKd.Value)
                    If Device(SelectedDeviceIndex).i2cOK = 2 Then
                        i2cWriteRegister(Saddleback.L0_KD.Address)
                    End If
                Else
                    UpdateWordRegisterValue(SelectedDeviceIndex, Saddleback.L1_KD, nudKd.Value)
                    If Device(SelectedDeviceIndex).i2cOK = 2 Then
                        i2cWriteRegister(Saddleback.L1_KD.Address)
                    End If
                End If
            End If
            bodeCrossoverFreq = -1
            bodePhaseMargin = -1
            bodeGainMargin = -1
            CalculateBodePhaseGain()
            btnBodePlot.BackColor = Color.White
        End If
    End Sub

    Private Sub CalculateKd()
        Dim Pin As Integer
        Dim M, Exp As Single
        ' Kd is adjusted by ModifyKd for the phase count, then split into Exp and M the same way
        ' as Kp.
        Pin = ModifyKd(nudKd.Value, numberOfPhases)
        Dim expString As String = Int2Bin(Pin, 6)
        Exp = Bin2Int(expString.Substring(0, 4), False)
        M = Bin2Int(expString.Substring(4, 2), False)

        ' With an exponent offset of 3, Exp 3 and M 1 give 5 × 2^0 = 5 times Vo_SF.
        Kd = (4 + M) * 2 ^ (Exp - 3) * Vo_SF
    End Sub

    ''' <summary>
    ''' Unlike the gain handlers, this one has no btnBodePlot busy check. It recalculates on every
    ''' change once formLoaded is true and never touches the button color.
    ''' </summary>
    Private Sub nudKpole1_ValueChanged(sender As Object, e As EventArgs) Handles nudKpole1.ValueChanged
        If formLoaded Then
            CalculateKpole1()
            lblKpole1.Text = Format(lpf1 / 1000, "###0.0") & " KHz"
            CalculateGainZeroPole()
            If chkTuningOn.Checked Then
                If _loopNumber = 0 Then
                    UpdateWordRegisterValue(SelectedDeviceIndex, Saddleback.L0_KPOLE1, nudKpole1.Value)
                    If Device(SelectedDeviceIndex).i2cOK = 2 Then
                        i2cWriteRegister(Saddleback.L0_KPOLE1.Address)
                    End If
                Else
                    UpdateWordRegisterValue(SelectedDeviceIndex, Saddleback.L1_KPOLE1, nudKpole1.Value)
                    If Device(SelectedDeviceIndex).i2cOK = 2 Then
                        i2cWriteRegister(Saddleback.L1_KPOLE1.Address)
                    End If
                End If
            End If
            ' The Bode results are cleared and recomputed even when tuning is off, so the plot
            ' follows the control whether or not the device is written.
            bodeCrossoverFreq = -1
            bodePhaseMargin = -1
            bodeGainMargin = -1
            CalculateBodePhaseGain()
        End If
    End Sub
End Class
