' Loads and edits the PID compensator coefficients for one of two control loops (0 or 1) on the
' selected device, and turns each raw register code into a gain that the user can read.
' RestoreSettings copies the loop's Kp, Ki, Kd and pole registers and its stored loop setup into
' the controls, then runs the Calculate methods to fill the dB and KHz labels. Each coefficient's
' ValueChanged handler recomputes its gain. If tuning is on, it also stores and writes the
' register, and then it reruns the Bode calculation. The Calculate methods share Vo_SF and
' numberOfPhases, so both must be set before any of them runs.
Imports System.Math

Partial Public Class SaddlebackR1PIDUC
    Inherits System.Windows.Forms.UserControl

#Region " RESTORE SETTINGS "

    ' Update device information
    Private Sub RestoreSettings()
        ' Runs outside the Try, so a failure while updating the phase count is not caught by the
        ' MOSFET fallback below.
        UpdatePhaseCount(SelectedDeviceIndex)
        Try
            ' Only loop numbers 0 and 1 are handled; any other value leaves every control as it
            ' was. Both branches match line for line except for the register set (L0_ or L1_) and
            ' the LoopNumber entry they read.
            If _loopNumber = 0 Then
                SetValue(nudKp, GetWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L0_KP))
                SetValue(nudKi, GetWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L0_KI))
                SetValue(nudKd, GetWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L0_KD))
                SetValue(nudKpole1, GetWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L0_KPOLE1))
                SetValue(nudKpole2, GetWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L0_KPOLE2))

                Fsw = GetWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L0_CMD_FREQUENCY_SWITCH)
                ' The droop register is scaled by 5/256 to give the loadline in mΩ. A raw value of
                ' 64 gives 64 * 5 / 256 = 1.250 mΩ.
                loadline = GetWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L0_CMD_VOUT_DROOP) * 5 / 256
                loadlineEn = True
                avpBW = Device(SelectedDeviceIndex).LoopNumber(0).AVPBW

                lblFsw.Text = "Fsw : " & Format(Fsw, "#000") & " KHz"
                ' numberOfPhases is set here, before CalculateKp and CalculateKd run, because both
                ' pass it to the Modify functions.
                numberOfPhases = Device(SelectedDeviceIndex).LoopNumber(_loopNumber).NumberOfPhases
                lblNumberOfPhases.Text = "No. of Phases : " & numberOfPhases.ToString & "Φ"
                lblInductor.Text = "L : " & Device(SelectedDeviceIndex).LoopNumber(0).nudInductor.ToString & " nH"
                lblDCR.Text = "DCR : " & Device(SelectedDeviceIndex).LoopNumber(0).nudDCR.ToString & " mΩ"

                ' The bandwidth code counts in 30 KHz steps starting at 30. A raw value of 3 gives
                ' (3 + 1) * 30 = 120 KHz.
                loadlineBW = (GetWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L0_LOADLINE_BW) + 1) * 30
                lblLLBW.Text = "Loadline BW : " & Format(loadlineBW, "000") & " KHz"

                If loadlineEn Then
                    lblLoadline.Text = "Loadline : " & Format(loadline, "#0.000") & " mΩ"
                Else
                    lblLoadline.Text = "Loadline : Disable"
                End If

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

                ' The stored loop setup keeps the MOSFET choice as a combo index. Setting
                ' SelectedIndex outside the list throws, which sends control to the Catch.
                Dim index As Integer = Device(SelectedDeviceIndex).LoopNumber(0).cboHsMosfet
                cboHsMosfet.SelectedIndex = index

                ' Entries at or past mosfetCount are treated as power stages rather than discrete
                ' MOSFETs, so the caption changes to match. The same test is applied to the low
                ' side below.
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
                ' Scaling factor to generate droop
                Vo_SF = 0.5 / CType(nudVout.Value, Double)
                ' Vo_SF was set on the line just above as 0.5 divided by the output voltage; for
                ' example, Vout 1.0 gives 0.5. Every Calculate call below multiplies by it, so it
                ' must come first.
                CalculateKp()
                ' A linear gain is shown in decibels as 20*log10. A Kp of 10 shows as 20.0 dB.
                lblKp.Text = Format(20 * Log10(Kp), "##0.0") & " dB"
                CalculateKi()
                lblKi.Text = Format(20 * Log10(ki), "##0.0") & " dB"
                CalculateKd()
                lblKd.Text = Format(20 * Log10(Kd), "##0.0") & " dB"
                CalculateKpole1()
                ' The label reads lpf1 in Hz, as left by CalculateKpole1, and divides it by 1000.
                ' For example, 250000 shows as 250.0 KHz.
                lblKpole1.Text = Format(lpf1 / 1000, "###0.0") & " KHz"
                CalculateKpole2()
                lblKpole2.Text = Format(lpf2 / 1000, "###0.0") & " KHz"

                ' Converts the stored inductance from nH to H and the DCR from mΩ to Ω. For
                ' example, 150 nH becomes 1.5e-7.
                L = Device(SelectedDeviceIndex).LoopNumber(0).nudInductor * 0.000000001
                DCR = Device(SelectedDeviceIndex).LoopNumber(0).nudDCR * 0.001
            ElseIf _loopNumber = 1 Then
                ' Loop 1 mirrors the loop 0 branch using the L1_ registers and LoopNumber(1) data.
                SetValue(nudKp, GetWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L1_KP))
                SetValue(nudKi, GetWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L1_KI))
                SetValue(nudKd, GetWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L1_KD))
                SetValue(nudKpole1, GetWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L1_KPOLE1))
                SetValue(nudKpole2, GetWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L1_KPOLE2))

                Fsw = GetWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L1_CMD_FREQUENCY_SWITCH)
                loadline = GetWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L1_CMD_VOUT_DROOP) * 5 / 256
                loadlineEn = True
                avpBW = Device(SelectedDeviceIndex).LoopNumber(1).AVPBW

                lblFsw.Text = "Fsw : " & Format(Fsw, "#000") & " KHz"
                numberOfPhases = Device(SelectedDeviceIndex).LoopNumber(_loopNumber).NumberOfPhases
                lblNumberOfPhases.Text = "No. of Phases : " & numberOfPhases.ToString & "Φ"
                lblInductor.Text = "L : " & Device(SelectedDeviceIndex).LoopNumber(1).nudInductor.ToString & " nH"
                lblDCR.Text = "DCR : " & Device(SelectedDeviceIndex).LoopNumber(1).nudDCR.ToString & " mΩ"

                loadlineBW = (GetWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L1_LOADLINE_BW) + 1) * 30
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

                Dim index As Integer = Device(SelectedDeviceIndex).LoopNumber(1).cboHsMosfet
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
                ' Scaling factor to generate droop
                Vo_SF = 1 / CType(nudVout.Value, Decimal)
                ' Vo_SF for this loop was set just above as 1 divided by the output voltage, so at
                ' 1.0 V it is 1. The gains below scale directly with it.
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

                L = Device(SelectedDeviceIndex).LoopNumber(1).nudInductor * 0.000000001
                DCR = Device(SelectedDeviceIndex).LoopNumber(1).nudDCR * 0.001
            End If

        Catch ex As Exception
            ' Any exception in the restore lands here, leaving the controls that were already set
            ' in place and resetting both MOSFET combos to their first entry.
            cboHsMosfet.SelectedIndex = 0
            cboLsMosfet.SelectedIndex = 0
        End Try
    End Sub

    ''' <summary>
    ''' RestoreSettings must run first so that the Bode and gain/zero/pole calculations use the
    ''' coefficients just read from the registers.
    ''' </summary>
    Private Sub btnSyncReg_Click(sender As Object, e As EventArgs) Handles btnSyncReg.Click
        RestoreSettings()
        ' Calculate the bode plot 
        bodeCrossoverFreq = -1
        bodePhaseMargin = -1
        bodeGainMargin = -1

        CalculateBodePhaseGain()
        ' Calculate the Gain Zero/Pole 
        CalculateGainZeroPole()
    End Sub

    Private Sub tbcPID_Click(sender As Object, e As EventArgs) Handles tbcPID.Click
        ' Casts sender to TabControl so that the handler can branch on the name of the selected
        ' tab page.
        Dim ctrl As TabControl = sender
        Dim sel As String
        sel = ctrl.SelectedTab.Name

        Select Case sel
            Case "tabBodePlot"
                CalculateBodePhaseGain()
            Case "tabZoutPlot"
                ' The Zout tab needs the Bode data refreshed before picZoutPlot is invalidated,
                ' which forces it to repaint with the new values.
                CalculateBodePhaseGain()
                picZoutPlot.Invalidate()
        End Select
    End Sub

#End Region

#Region " Kp "

    Private Sub nudKp_ValueChanged(sender As Object, e As EventArgs) Handles nudKp.ValueChanged
        ' The orange button color works as a busy flag. While a recalculation is running, any
        ' further ValueChanged events, from this control or from the Ki and Kd handlers, are
        ' ignored. The flag is cleared when the button turns white at the end.
        If formLoaded And btnBodePlot.BackColor <> Color.Orange Then
            btnBodePlot.BackColor = Color.Orange

            CalculateKp()
            lblKp.Text = Format(20 * Log10(Kp), "##0.0") & " dB"
            CalculateGainZeroPole()

            If chkTuningOn.Checked Then
                If _loopNumber = 0 Then
                    ' Stores the new code in the register value for the current loop. Loop 0 uses
                    ' L0_KP, and every other loop number uses L1_KP.
                    UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L0_KP, CType(nudKp.Value, Integer))
                Else
                    UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L1_KP, CType(nudKp.Value, Integer))
                End If

                ' The register reaches hardware only when the device's I2C status is Active.
                ' Otherwise the change stays in the stored register value.
                If Device(SelectedDeviceIndex).i2cOK = I2cStatus.Active Then
                    ' The tuning checkbox text turns orange for the length of the write and
                    ' returns to black afterwards.
                    chkTuningOn.ForeColor = Color.Orange
                    If _loopNumber = 0 Then
                        i2cWriteRegister(SaddlebackR1RegisterList.SaddlebackR1.L0_KP.Address)
                    Else
                        i2cWriteRegister(SaddlebackR1RegisterList.SaddlebackR1.L1_KP.Address)
                    End If
                    chkTuningOn.ForeColor = Color.Black
                End If
            End If

            ' Clears the previous crossover frequency and margins before the Bode recalculation,
            ' for the same reason as in btnSyncReg_Click.
            bodeCrossoverFreq = -1
            bodePhaseMargin = -1
            bodeGainMargin = -1

            CalculateBodePhaseGain()
            ' Turning the button white releases the busy flag so that the next edit is processed.
            btnBodePlot.BackColor = Color.White
        End If

    End Sub

    ''' <summary>
    ''' Decodes the Kp code into a linear gain held in Kp. The top four characters of a 6-character
    ''' binary string give the exponent, and the bottom two give the mantissa.
    ''' </summary>
    Private Sub CalculateKp()
        Dim rbA, rbB As Single
        Dim exp, exp_Frac As Single
        Dim Kp_modify As Integer
        Dim str_Kp_modify As String

        ' The control value is adjusted through ModifyKp using the current phase count before
        ' decoding, so the same code can yield different gains for different phase counts.
        Kp_modify = ModifyKp(nudKp.Value, numberOfPhases)
        str_Kp_modify = Int2Bin(Kp_modify, 6)
        ' Splits the string into its first four and last two characters, read in base 2. For
        ' example, "100101" gives rbA 9 and rbB 1.
        rbA = Bin2Int(str_Kp_modify.Substring(0, 4), False)
        rbB = Bin2Int(str_Kp_modify.Substring(4, 2), False)

        exp = rbA - 7
        exp_Frac = 4 + rbB
        ' Gain = (4 + rbB) * 2^(rbA - 7) * Vo_SF. With rbA 9, rbB 1 and Vo_SF 0.5, this is 5 * 4 *
        ' 0.5 = 10.
        Kp = exp_Frac * (2 ^ exp) * Vo_SF
    End Sub

#End Region

#Region " Ki "

    ''' <summary>
    ''' Follows the same busy-flag, register write and Bode refresh sequence as the Kp handler, but
    ''' without recoloring the tuning checkbox.
    ''' </summary>
    Private Sub nudKi_ValueChanged(sender As Object, e As EventArgs) Handles nudKi.ValueChanged
        If formLoaded And btnBodePlot.BackColor <> Color.Orange Then
            btnBodePlot.BackColor = Color.Orange

            CalculateKi()
            lblKi.Text = Format(20 * Log10(ki), "##0.0") & " dB"
            CalculateGainZeroPole()

            If chkTuningOn.Checked Then
                If _loopNumber = 0 Then
                    UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L0_KI, CType(nudKi.Value, Integer))
                Else
                    UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L1_KI, CType(nudKi.Value, Integer))
                End If

                If Device(SelectedDeviceIndex).i2cOK = I2cStatus.Active Then
                    If _loopNumber = 0 Then
                        i2cWriteRegister(SaddlebackR1RegisterList.SaddlebackR1.L0_KI.Address)
                    Else
                        i2cWriteRegister(SaddlebackR1RegisterList.SaddlebackR1.L1_KI.Address)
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
    ''' Decodes the Ki code into the linear gain held in ki. It uses the same four-and-two split as
    ''' Kp but with a much lower exponent offset.
    ''' </summary>
    Private Sub CalculateKi()
        Dim rbA, rbB As Single
        Dim Ki_Int As Integer
        Dim Exp As Single
        Dim Exp_Frac As Single
        Dim str_Ki As String

        ' Unlike Kp and Kd, the raw control value is decoded directly, with no phase-count
        ' adjustment.
        Ki_Int = CType(nudKi.Value, Integer)
        str_Ki = Int2Bin(Ki_Int, 6)
        rbA = Bin2Int(str_Ki.Substring(0, 4), False)
        rbB = Bin2Int(str_Ki.Substring(4, 2), False)

        ' Gain = (4 + rbB) * 2^(rbA - 18) * Vo_SF. The string "100101" gives 5 * 2^-9 ≈ 0.00977
        ' before scaling by Vo_SF.
        Exp = rbA - 18
        Exp_Frac = 4 + rbB
        ki = Exp_Frac * (2 ^ Exp) * Vo_SF
    End Sub

#End Region

#Region " Kd "

    ''' <summary>
    ''' Follows the same busy-flag, register write and Bode refresh sequence as the Ki handler,
    ''' using the KD registers.
    ''' </summary>
    Private Sub nudKd_ValueChanged(sender As Object, e As EventArgs) Handles nudKd.ValueChanged
        If formLoaded And btnBodePlot.BackColor <> Color.Orange Then
            btnBodePlot.BackColor = Color.Orange

            CalculateKd()
            lblKd.Text = Format(20 * Log10(Kd), "##0.0") & " dB"
            CalculateGainZeroPole()

            If chkTuningOn.Checked Then
                If _loopNumber = 0 Then
                    UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L0_KD, CType(nudKd.Value, Integer))
                Else
                    UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L1_KD, CType(nudKd.Value, Integer))
                End If

                If Device(SelectedDeviceIndex).i2cOK = I2cStatus.Active Then
                    If _loopNumber = 0 Then
                        i2cWriteRegister(SaddlebackR1RegisterList.SaddlebackR1.L0_KD.Address)
                    Else
                        i2cWriteRegister(SaddlebackR1RegisterList.SaddlebackR1.L1_KD.Address)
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
    ''' Decodes the Kd code into the linear gain held in Kd. It uses a phase-adjusted code like Kp,
    ''' but with an exponent offset of 3.
    ''' </summary>
    Private Sub CalculateKd()
        Dim rbA, rbB As Single
        Dim exp, exp_Frac As Single
        Dim Kd_modify As Integer
        Dim str_Kd_modify As String

        ' ModifyKd receives numberOfPhases, so that value must already be set for the current
        ' loop.
        Kd_modify = ModifyKd(nudKd.Value, numberOfPhases)
        str_Kd_modify = Int2Bin(Kd_modify, 6)

        rbA = Bin2Int(str_Kd_modify.Substring(0, 4), False)
        rbB = Bin2Int(str_Kd_modify.Substring(4, 2), False)

        ' Gain = (4 + rbB) * 2^(rbA - 3) * Vo_SF. The string "100101" gives 5 * 64 = 320, which
        ' becomes 160 with Vo_SF 0.5.
        exp = rbA - 3
        exp_Frac = 4 + rbB
        Kd = exp_Frac * (2 ^ exp) * Vo_SF
    End Sub

#End Region

End Class
