' Loads, converts and writes back the PID coefficients of the Sugarloaf R1 control for loop 0 or
' loop 1, chosen by _loopNumber on the device at SelectedDeviceIndex. RestoreSettings fills the
' numeric controls from cached registers and per-loop saved values, and the ValueChanged handlers
' react to edits. Both paths go through CalculateKp, CalculateKi, CalculateKd and CalculateKpole1,
' then CalculateGainZeroPole and CalculateBodePhaseGain. Each coefficient register holds a
' three-bit exponent and a four-bit mantissa, which the Calculate methods turn into a gain or
' frequency for the labels. When tuning is on, an edit updates the cached register and is written
' over I2C if the device's i2cOK equals 2.
Option Explicit On

Imports System.Math
Imports Microsoft.VisualBasic

Partial Public Class SugarloafR1PIDUC
    Inherits System.Windows.Forms.UserControl

#Region "Form Restore Settings sub-rutine"

    ''' <summary>
    ''' Copies the selected loop's state from the device cache back into the controls, then
    ''' recomputes the derived gains and stores L and DCR in SI units.
    ''' </summary>
    Private Sub RestoreSettings()
        ' Runs outside the Try, so a failure in UpdatePhaseCount is not caught by the message box
        ' below.
        UpdatePhaseCount(SelectedDeviceIndex)

        Try
            ' Only loop numbers 0 and 1 are handled; any other value leaves every control
            ' untouched. The two branches mirror each other line for line, so a change to one must
            ' be repeated in the other.
            If _loopNumber = 0 Then
                ' The nud values have to be set before CalculateKp and the others run further
                ' down, because those methods read the controls rather than the registers.
                SetValue(nudKp, GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L0_KP))
                SetValue(nudKi, GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L0_KI))
                SetValue(nudKd, GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L0_KD))
                SetValue(nudKpole1, GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L0_KPOLE1))
                SetValue(nudKpole2, GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L0_KPOLE2))

                'Setting Fsw
                Fsw = GetLDFWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L0_CMD_FREQUENCY_SWITCH)

                'Getting loadline value
                Loadline = CSng(GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L0_CMD_VOUT_DROOP) * 5 / 256)
                LoadlineEn = True
                AVPBW = Device(SelectedDeviceIndex).LoopNumber(0).AVPBW
                ' The "#000" format pads to at least three digits, so 80 shows as "080" and 1000
                ' as "1000".
                lblFsw.Text = "Fsw : " & Format(Fsw, "#000") & " KHz"
                ' NumberOfPhases has to be loaded before CalculateKp and CalculateKd, which pass
                ' it to ModifyKp and ModifyKd.
                NumberOfPhases = Device(SelectedDeviceIndex).LoopNumber(_loopNumber).NumberOfPhases
                lblNumberOfPhases.Text = "No. of Phases : " & NumberOfPhases.ToString & "Φ"
                lblInductor.Text = "L : " & Device(SelectedDeviceIndex).LoopNumber(0).nudInductor.ToString & " nH"
                lblDCR.Text = "DCR : " & Device(SelectedDeviceIndex).LoopNumber(0).nudDCR.ToString & " mΩ"

                'Restore loadline bandwidth
                LoadlineBW = (GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L0_LOADLINE_BW) + 1) * 30
                ' LoadlineBW is (register + 1) * 30, so register 0 shows 30 KHz and register 3
                ' shows 120 KHz.
                lblLLBW.Text = "Loadline BW : " & Format(LoadlineBW, "000") & " KHz"

                'Display restored loadline value
                If LoadlineEn Then
                    ' Loadline scales the droop register by 5/256: a register value of 256 shows
                    ' "5.000" and 128 shows "2.500".
                    lblLoadline.Text = "Loadline : " & Format(Loadline, "#0.000") & " mΩ"
                Else
                    lblLoadline.Text = "Loadline : Disable"
                End If

                ' From here on the values come from the per-loop saved settings in
                ' Device(...).LoopNumber, not from device registers.
                SetValue(nudPoleZeroGain, Device(SelectedDeviceIndex).LoopNumber(0).nudPoleZeroGain)
                SetValue(nudPole1, Device(SelectedDeviceIndex).LoopNumber(0).nudPole1)
                SetValue(nudPole2, Device(SelectedDeviceIndex).LoopNumber(0).nudPole2)
                SetValue(nudZero1, Device(SelectedDeviceIndex).LoopNumber(0).nudZero1)
                SetValue(nudZero2, Device(SelectedDeviceIndex).LoopNumber(0).nudZero2)

                chkTuningOn.Checked = Device(SelectedDeviceIndex).LoopNumber(0).chkPIDTuningOn

                ''SVID tab restore settings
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

                Dim selectedIdx As Integer = Device(SelectedDeviceIndex).LoopNumber(0).cboHsMosfet
                cboHsMosfet.SelectedIndex = selectedIdx
                ' Combo indices below mosfetCount are labelled as a discrete MOSFET and the rest
                ' as PowIRstage. With mosfetCount 10, index 9 gives "HS MOSFET" and index 10 gives
                ' "PowIRstage".
                If selectedIdx < mosfetCount Then
                    lblHsMosfet.Text = "HS MOSFET"
                Else
                    lblHsMosfet.Text = "PowIRstage"
                End If

                selectedIdx = Device(SelectedDeviceIndex).LoopNumber(0).cboLsMosfet
                cboLsMosfet.SelectedIndex = selectedIdx
                If selectedIdx < mosfetCount Then
                    lblLsMosfet.Text = "LS MOSFET"
                Else
                    lblLsMosfet.Text = "PowIRstage"
                End If

                ' The calculations run only after all the nud values above are in place, so the
                ' labels match the restored coefficients.
                CalculateKp()
                ' Kp is (16 + m) times a power of two, so it is always positive and Log10 is
                ' finite. For example, Kp = 2.375 shows "7.5 dB".
                lblKp.Text = Format(20 * Log10(Kp), "##0.0") & " dB"

                CalculateKi()
                lblKi.Text = Format(20 * Log10(ki), "##0.0") & " dB"

                CalculateKd()
                lblKd.Text = Format(20 * Log10(Kd), "##0.0") & " dB"

                CalculateKpole1()
                ' lpf1 is in Hz and is shown in KHz, so 25000 shows "25.0 KHz".
                lblKpole1.Text = Format(lpf1 / 1000, "###0.0") & " KHz"

                CalculateKpole2()
                lblKpole2.Text = Format(lpf2 / 1000, "###0.0") & " KHz"

                ' Converts the saved inductance from nH to henries: 150 nH becomes 1.5E-07.
                L = CSng(Device(SelectedDeviceIndex).LoopNumber(0).nudInductor * 0.000000001)
                ' Converts the saved DCR from mΩ to ohms: 0.5 becomes 0.0005.
                DCR = CSng(Device(SelectedDeviceIndex).LoopNumber(0).nudDCR * 0.001)

            ElseIf _loopNumber = 1 Then
                SetValue(nudKp, GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L1_KP))
                SetValue(nudKi, GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L1_KI))
                SetValue(nudKd, GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L1_KD))
                SetValue(nudKpole1, GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L1_KPOLE1))
                SetValue(nudKpole2, GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L1_KPOLE2))


                'Setting Fsw
                Fsw = GetLDFWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L1_CMD_FREQUENCY_SWITCH)

                'Getting loadline value
                Loadline = CSng(GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L1_CMD_VOUT_DROOP) * 5 / 256)
                LoadlineEn = True
                AVPBW = Device(SelectedDeviceIndex).LoopNumber(1).AVPBW
                lblFsw.Text = "Fsw : " & Format(Fsw, "#000") & " KHz"
                NumberOfPhases = Device(SelectedDeviceIndex).LoopNumber(_loopNumber).NumberOfPhases
                lblNumberOfPhases.Text = "No. of Phases : " & NumberOfPhases.ToString & "Φ"
                lblInductor.Text = "L : " & Device(SelectedDeviceIndex).LoopNumber(1).nudInductor.ToString & " nH"
                lblDCR.Text = "DCR : " & Device(SelectedDeviceIndex).LoopNumber(1).nudDCR.ToString & " mΩ"

                'Restore loadline bandwidth
                LoadlineBW = (GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L1_LOADLINE_BW) + 1) * 30
                lblLLBW.Text = "Loadline BW : " & Format(LoadlineBW, "000") & " KHz"

                'Display restored loadline value
                If LoadlineEn Then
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

                ''SVID tab restore settings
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

                Dim selectedIdx As Integer = Device(SelectedDeviceIndex).LoopNumber(1).cboHsMosfet
                cboHsMosfet.SelectedIndex = selectedIdx
                If selectedIdx < mosfetCount Then
                    lblHsMosfet.Text = "HS MOSFET"
                Else
                    lblHsMosfet.Text = "PowIRstage"
                End If

                selectedIdx = Device(SelectedDeviceIndex).LoopNumber(1).cboLsMosfet
                cboLsMosfet.SelectedIndex = selectedIdx
                If selectedIdx < mosfetCount Then
                    lblLsMosfet.Text = "LS MOSFET"
                Else
                    lblLsMosfet.Text = "PowIRstage"
                End If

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

                L = CSng(Device(SelectedDeviceIndex).LoopNumber(1).nudInductor * 0.000000001)
                DCR = CSng(Device(SelectedDeviceIndex).LoopNumber(1).nudDCR * 0.001)

            End If

        Catch ex As Exception
            ' On any exception both MOSFET combos fall back to their first entry. Fields and
            ' controls already set before the failure keep their new values.
            cboHsMosfet.SelectedIndex = 0
            cboLsMosfet.SelectedIndex = 0
            System.Windows.Forms.MessageBox.Show("Could not restore settings: " & ex.Message, "Restore Settings", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
        End Try

    End Sub

#End Region

#Region "btnSyncReg_Click subrutine"
    ''' <summary>
    ''' Re-reads the registers and saved settings, then recomputes the Bode and gain/zero/pole
    ''' results. RestoreSettings must run first so the calculations see the restored coefficients.
    ''' </summary>
    Private Sub btnSyncReg_Click(sender As Object, e As System.EventArgs) Handles btnSyncReg.Click
        RestoreSettings()
        ' The crossover and margin results are set to -1 before the recalculation, so values from
        ' the earlier coefficients are not carried over.
        bodeCrossoverFreq = -1
        bodePhaseMargin = -1
        bodeGainMargin = -1
        CalculateBodePhaseGain()
        CalculateGainZeroPole()
    End Sub
#End Region

#Region "Bode Plot + Zout Plot plotting area"

    ''' <summary>
    ''' Refreshes the plot data when the user clicks a plot tab. It handles Click on the tab
    ''' control, not a selection change.
    ''' </summary>
    Private Sub tbcPID_Click(sender As Object, e As EventArgs) Handles tbcPID.Click
        Dim tabCtl As TabControl = DirectCast(sender, TabControl)

        ' Matches on the tab's Name string, so renaming either tab page stops its refresh.
        Select Case tabCtl.SelectedTab.Name
            Case "tabBodePlot"
                CalculateBodePhaseGain()
            Case "tabZoutPlot"
                CalculateBodePhaseGain()
                ' Invalidate only queues a repaint; the Zout plot is drawn later by the picture
                ' box's paint cycle, after the Bode data has been recalculated.
                picZoutPlot.Invalidate()
        End Select

    End Sub

#End Region

#Region "Kp nudKp trackbar + Accurate calculation"

    Private Sub nudKp_ValueChanged(sender As Object, e As EventArgs) Handles nudKp.ValueChanged
        ' An orange btnBodePlot marks an update in progress. Any Kp, Ki or Kd change that arrives
        ' while it is orange is skipped, and it turns white again only at the end of the handler.
        If formLoaded And btnBodePlot.BackColor <> Color.Orange Then
            btnBodePlot.BackColor = Color.Orange

            ' The gain label and the gain/zero/pole results update on every edit, whether or not
            ' tuning is on.
            Call CalculateKp()
            lblKp.Text = Format(20 * Log10(Kp), "##0.0") & " dB"

            CalculateGainZeroPole()

            ' With tuning on, the cached register for the active loop is updated first. The I2C
            ' write that follows is given only the register address.
            If (chkTuningOn.Checked) Then
                If _loopNumber = 0 Then
                    UsbCommandModule.UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L0_KP, Convert.ToInt32(nudKp.Value))
                Else
                    UsbCommandModule.UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L1_KP, Convert.ToInt32(nudKp.Value))
                End If

                ' The hardware write happens only when the device's i2cOK field equals 2;
                ' otherwise only the cached value changes. The check field text is orange while
                ' the write runs.
                If GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).i2cOK = 2 Then
                    chkTuningOn.ForeColor = Color.Orange
                    If _loopNumber = 0 Then
                        UsbCommandModule.i2cWriteRegister(SugarloafR1RegisterList.SugarloafR1.L0_KP.Address)
                    Else
                        UsbCommandModule.i2cWriteRegister(SugarloafR1RegisterList.SugarloafR1.L1_KP.Address)
                    End If
                    chkTuningOn.ForeColor = Color.Black
                End If
            End If

            ' Old crossover and margin results are cleared before the new Bode calculation, as in
            ' btnSyncReg_Click.
            bodeCrossoverFreq = -1
            bodePhaseMargin = -1
            bodeGainMargin = -1

            CalculateBodePhaseGain()
            btnBodePlot.BackColor = Color.White
        End If

    End Sub

    ''' <summary>
    ''' Kp is decoded from a 7-bit code: ModifyKp adjusts the control value for NumberOfPhases, and
    ''' Int2Bin gives a seven-character binary string. The first three characters are the exponent e
    ''' and the last four the mantissa m.
    ''' </summary>
    Private Sub CalculateKp()
        Dim kpF As Integer = ModifyKp(CInt(Me.nudKp.Value), NumberOfPhases)
        Dim kpBin As String = Int2Bin(kpF, 7)
        Dim kpBin_1 As Single = Bin2Int(kpBin.Substring(0, 3), False)
        Dim kpBin_4 As Single = Bin2Int(kpBin.Substring(3, 4), False)
        ' Kp = (16 + m) * 2^(e - 8). For the string "1010011", e = 5 and m = 3, so Kp = 19 / 8 =
        ' 2.375.
        Kp = (16 + kpBin_4) * (2 ^ (kpBin_1 - 8))
    End Sub
#End Region

#Region "Ki nudKi trackbar + Accurate calculation"

    Private Sub nudKi_ValueChanged(sender As Object, e As EventArgs) Handles nudKi.ValueChanged
        If formLoaded And btnBodePlot.BackColor <> Color.Orange Then
            btnBodePlot.BackColor = Color.Orange

            Call CalculateKi()
            lblKi.Text = Format(20 * Log10(ki), "##0.0") & " dB"

            CalculateGainZeroPole()

            If (chkTuningOn.Checked) Then
                If _loopNumber = 0 Then
                    UsbCommandModule.UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L0_KI, Convert.ToInt32(nudKi.Value))
                Else
                    UsbCommandModule.UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L1_KI, Convert.ToInt32(nudKi.Value))
                End If

                If GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).i2cOK = 2 Then
                    If _loopNumber = 0 Then
                        UsbCommandModule.i2cWriteRegister(SugarloafR1RegisterList.SugarloafR1.L0_KI.Address)
                    Else
                        UsbCommandModule.i2cWriteRegister(SugarloafR1RegisterList.SugarloafR1.L1_KI.Address)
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
    ''' Same exponent/mantissa decoding as CalculateKp, but it uses the raw nudKi value with no
    ''' phase adjustment and an exponent offset of 18.
    ''' </summary>
    Private Sub CalculateKi()
        Dim kiF As Integer = Convert.ToInt32(Me.nudKi.Value)
        Dim kiBin As String = Int2Bin(kiF, 7)
        Dim kiBin_1 As Single = Bin2Int(kiBin.Substring(0, 3), False)
        Dim kiBin_4 As Single = Bin2Int(kiBin.Substring(3, 4), False)
        ' With e = 0 and m = 0, ki = 16 * 2^-18 = 2^-14, which the label shows as "-84.3 dB".
        ki = (16 + kiBin_4) * (2 ^ (kiBin_1 - 18))
    End Sub
#End Region

#Region "Kd nudKd trackbar + Accurate calculation"

    Private Sub nudKd_ValueChanged(sender As Object, e As EventArgs) Handles nudKd.ValueChanged
        If formLoaded And btnBodePlot.BackColor <> Color.Orange Then
            btnBodePlot.BackColor = Color.Orange

            Call CalculateKd()
            lblKd.Text = Format(20 * Log10(Kd), "##0.0") & " dB"

            CalculateGainZeroPole()

            If (chkTuningOn.Checked) Then
                If _loopNumber = 0 Then
                    UsbCommandModule.UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L0_KD, Convert.ToInt32(nudKd.Value))
                Else
                    UsbCommandModule.UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L1_KD, Convert.ToInt32(nudKd.Value))
                End If

                If GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).i2cOK = 2 Then
                    If _loopNumber = 0 Then
                        UsbCommandModule.i2cWriteRegister(SugarloafR1RegisterList.SugarloafR1.L0_KD.Address)
                    Else
                        UsbCommandModule.i2cWriteRegister(SugarloafR1RegisterList.SugarloafR1.L1_KD.Address)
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
    ''' Same decoding as CalculateKp, using ModifyKd with NumberOfPhases and an exponent offset of
    ''' 2.
    ''' </summary>
    Private Sub CalculateKd()
        Dim kdF As Integer = ModifyKd(CInt(Me.nudKd.Value), NumberOfPhases)
        Dim kdBin As String = Int2Bin(kdF, 7)
        Dim kdBin_1 As Single = Bin2Int(kdBin.Substring(0, 3), False)
        Dim kdBin_4 As Single = Bin2Int(kdBin.Substring(3, 4), False)
        ' With e = 0 and m = 0, Kd = 16 * 2^-2 = 4, which the label shows as "12.0 dB".
        Kd = (16 + kdBin_4) * (2 ^ (kdBin_1 - 2))
    End Sub

#End Region

#Region "KPole1 nudKPole1 trackbar + Accurate calculation"

    Private Sub nudKpole1_ValueChanged(sender As Object, e As EventArgs) Handles nudKpole1.ValueChanged
        ' Unlike the Kp, Ki and Kd handlers, this one has no orange-button check and does not
        ' change btnBodePlot, so it runs on every change once the form is loaded.
        If formLoaded Then
            Call CalculateKpole1()
            lblKpole1.Text = Format(lpf1 / 1000, "###0.0") & " KHz"

            CalculateGainZeroPole()

            ' The write path matches the other coefficients: update the cached register, then send
            ' it over I2C only when i2cOK equals 2.
            If (chkTuningOn.Checked) Then
                If _loopNumber = 0 Then
                    UsbCommandModule.UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L0_KPOLE1, Convert.ToInt32(nudKpole1.Value))
                Else
                    UsbCommandModule.UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L1_KPOLE1, Convert.ToInt32(nudKpole1.Value))
                End If

                If GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).i2cOK = 2 Then
                    If _loopNumber = 0 Then
                        UsbCommandModule.i2cWriteRegister(SugarloafR1RegisterList.SugarloafR1.L0_KPOLE1.Address)
                    Else
                        UsbCommandModule.i2cWriteRegister(SugarloafR1RegisterList.SugarloafR1.L1_KPOLE1.Address)
                    End If
                End If
            End If

            bodeCrossoverFreq = -1
            bodePhaseMargin = -1
            bodeGainMargin = -1
            CalculateBodePhaseGain()
        End If
    End Sub
#End Region

End Class
