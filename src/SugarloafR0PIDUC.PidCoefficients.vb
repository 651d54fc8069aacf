' Shows and tunes the compensator coefficients of one control loop of the selected device, and
' turns raw register codes into gains and filter frequencies for display. RestoreSettings fills
' the coefficient boxes from cached register words and fills the rest of the loop's settings from
' the Device(...).LoopNumber(...) record, choosing register names by _loopNumber (0 or 1). Each
' coefficient box's ValueChanged handler decodes its new value and refreshes the pole/zero gain.
' While tuning is on, the handler also writes the new code to the register cache and to the device
' over I2C, then recomputes the Bode data. The decoders share numberOfPhases, Kp, ki and Kd with
' the plotting code, and the filter frequencies are read back from lpf1 and lpf2, so
' numberOfPhases must be set before CalculateKp or CalculateKd runs.
Partial Public Class SugarloafR0PIDUC
    Inherits System.Windows.Forms.UserControl

#Region "Settings"
    ''' <summary>
    ''' Loads every control for the current loop, so SelectedDeviceIndex and _loopNumber must
    ''' already be set. UpdatePhaseCount runs first and outside the Try, so a failure there is not
    ''' handled by the Catch below. A _loopNumber other than 0 or 1 skips both branches and leaves
    ''' the controls as they were.
    ''' </summary>
    Private Sub RestoreSettings()
        UpdatePhaseCount(SelectedDeviceIndex)
        Try
            ' Loop 0 branch. The loop 1 branch below does the same steps in the same order, using
            ' the L1_ registers and LoopNumber(1), so any change here must be mirrored there.
            If _loopNumber = 0 Then
                ' The five coefficient boxes receive the raw register word, not a decoded value.
                ' The Calculate methods further down decode from these boxes, so the boxes must be
                ' filled first.
                SetValue(nudKp, GetWordRegisterValue(SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.L0_KP))
                SetValue(nudKi, GetWordRegisterValue(SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.L0_KI))
                SetValue(nudKd, GetWordRegisterValue(SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.L0_KD))
                SetValue(nudKpole1, GetWordRegisterValue(SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.L0_KPOLE1))
                SetValue(nudKpole2, GetWordRegisterValue(SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.L0_KPOLE2))
                ' The switching-frequency word is used without scaling, as a value in KHz, as the
                ' label below shows.
                Fsw = GetWordRegisterValue(SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.L0_CMD_FREQUENCY_SWITCH)
                ' The droop word is scaled by 5/256 into milliohms, and the / operator keeps the
                ' fraction: a word of 256 gives 5.000 mΩ and a word of 51 gives 255/256, about
                ' 0.996 mΩ.
                loadline = (GetWordRegisterValue(SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.L0_CMD_VOUT_DROOP) * 5 / 256)
                loadlineEn = True
                avpBW = Device(SelectedDeviceIndex).LoopNumber(0).AVPBW
                'LOOP BANDWIDTH
                lblFsw.Text = "Fsw : " & Format(Fsw, "#000") & " KHz"
                ' numberOfPhases is read here, before CalculateKp and CalculateKd, because both of
                ' them pass it to their per-phase adjustment.
                numberOfPhases = Device(SelectedDeviceIndex).LoopNumber(_loopNumber).NumberOfPhases
                lblNumberOfPhases.Text = "No. of Phases : " & numberOfPhases.ToString & "Φ"
                lblInductor.Text = "L : " & Device(SelectedDeviceIndex).LoopNumber(0).nudInductor.ToString & " nH"
                lblDCR.Text = "DCR : " & Device(SelectedDeviceIndex).LoopNumber(0).nudDCR.ToString & " mΩ"
                ' The bandwidth code is offset by one and scaled by 30 KHz: a code of 0 gives 30
                ' KHz and a code of 3 gives 120 KHz.
                loadlineBW = (GetWordRegisterValue(SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.L0_LOADLINE_BW) + 1) * 30
                lblLLBW.Text = "Loadline BW : " & Format(loadlineBW, "000") & " KHz"
                'LOADLINE
                If loadlineEn Then
                    lblLoadline.Text = "Loadline : " & Format(loadline, "#0.000") & " mΩ"
                Else
                    lblLoadline.Text = "Loadline : Disable"
                End If
                'PID - LOOP 0
                SetValue(nudPoleZeroGain, Device(SelectedDeviceIndex).LoopNumber(0).nudPoleZeroGain)
                SetValue(nudPole1, Device(SelectedDeviceIndex).LoopNumber(0).nudPole1)
                SetValue(nudPole2, Device(SelectedDeviceIndex).LoopNumber(0).nudPole2)
                SetValue(nudZero1, Device(SelectedDeviceIndex).LoopNumber(0).nudZero1)
                SetValue(nudZero2, Device(SelectedDeviceIndex).LoopNumber(0).nudZero2)
                ' The tuning checkbox is restored per loop, and it decides whether later
                ' coefficient edits are written to the device.
                chkTuningOn.Checked = Device(SelectedDeviceIndex).LoopNumber(0).chkPIDTuningOn
                'LC 0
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
                Dim selectedIndex As Integer = Device(SelectedDeviceIndex).LoopNumber(0).cboHsMosfet
                cboHsMosfet.SelectedIndex = selectedIndex
                ' Indices below mosfetCount keep the MOSFET label. Indices at or above it switch
                ' the label to the power-stage name. For example, with mosfetCount 12, an index of
                ' 12 or more shows the power-stage label.
                If selectedIndex < mosfetCount Then
                    lblHsMosfet.Text = "HS MOSFET"
                Else
                    lblHsMosfet.Text = "PowIRstage"
                End If
                selectedIndex = Device(SelectedDeviceIndex).LoopNumber(0).cboLsMosfet
                cboLsMosfet.SelectedIndex = selectedIndex
                If selectedIndex < mosfetCount Then
                    lblLsMosfet.Text = "LS MOSFET"
                Else
                    lblLsMosfet.Text = "PowIRstage"
                End If

                ' Each gain is shown in dB as 20·log10 of the decoded value, so Kp = 1.5 shows as
                ' "3.5 dB". lpf1 and lpf2 hold hertz and are divided by 1000 for the KHz labels.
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

                ' L and DCR are converted to henries and ohms: 150 nH becomes 1.5e-7 H, and 0.3 mΩ
                ' becomes 0.0003 Ω.
                L = Device(SelectedDeviceIndex).LoopNumber(0).nudInductor * 0.000000001     'With L0 = 1nH => *0.000000001
                DCR = Device(SelectedDeviceIndex).LoopNumber(0).nudDCR * 0.001              'With DCR0 = 1mΩ => *0.001
            ElseIf _loopNumber = 1 Then
                SetValue(nudKp, GetWordRegisterValue(SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.L1_KP))
                SetValue(nudKi, GetWordRegisterValue(SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.L1_KI))
                SetValue(nudKd, GetWordRegisterValue(SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.L1_KD))
                SetValue(nudKpole1, GetWordRegisterValue(SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.L1_KPOLE1))
                SetValue(nudKpole2, GetWordRegisterValue(SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.L1_KPOLE2))
                Fsw = GetWordRegisterValue(SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.L1_CMD_FREQUENCY_SWITCH)
                loadline = (GetWordRegisterValue(SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.L1_CMD_VOUT_DROOP) * 5 / 256)
                loadlineEn = True
                avpBW = Device(SelectedDeviceIndex).LoopNumber(1).AVPBW
                'LOOP BANDWIDTH
                lblFsw.Text = "Fsw : " & Format(Fsw, "#000") & " KHz"
                numberOfPhases = Device(SelectedDeviceIndex).LoopNumber(_loopNumber).NumberOfPhases
                lblNumberOfPhases.Text = "No. of Phases : " & numberOfPhases.ToString & "Φ"
                lblInductor.Text = "L : " & Device(SelectedDeviceIndex).LoopNumber(1).nudInductor.ToString & " nH"
                lblDCR.Text = "DCR : " & Device(SelectedDeviceIndex).LoopNumber(1).nudDCR.ToString & " mΩ"
                loadlineBW = (GetWordRegisterValue(SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.L1_LOADLINE_BW) + 1) * 30
                lblLLBW.Text = "Loadline BW : " & Format(loadlineBW, "000") & " KHz"
                'LOADLINE
                If loadlineEn Then
                    lblLoadline.Text = "Loadline : " & Format(loadline, "#0.000") & " mΩ"
                Else
                    lblLoadline.Text = "Loadline : Disable"
                End If
                'PID - LOOP 1
                SetValue(nudPoleZeroGain, Device(SelectedDeviceIndex).LoopNumber(1).nudPoleZeroGain)
                SetValue(nudPole1, Device(SelectedDeviceIndex).LoopNumber(1).nudPole1)
                SetValue(nudPole2, Device(SelectedDeviceIndex).LoopNumber(1).nudPole2)
                SetValue(nudZero1, Device(SelectedDeviceIndex).LoopNumber(1).nudZero1)
                SetValue(nudZero2, Device(SelectedDeviceIndex).LoopNumber(1).nudZero2)
                chkTuningOn.Checked = Device(SelectedDeviceIndex).LoopNumber(1).chkPIDTuningOn
                'LC 1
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
                Dim selectedIndex As Integer = Device(SelectedDeviceIndex).LoopNumber(1).cboHsMosfet
                cboHsMosfet.SelectedIndex = selectedIndex
                If selectedIndex < mosfetCount Then
                    lblHsMosfet.Text = "HS MOSFET"
                Else
                    lblHsMosfet.Text = "PowIRstage"
                End If
                selectedIndex = Device(SelectedDeviceIndex).LoopNumber(1).cboLsMosfet
                cboLsMosfet.SelectedIndex = selectedIndex

                If selectedIndex < mosfetCount Then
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

                L = Device(SelectedDeviceIndex).LoopNumber(1).nudInductor * 0.000000001     'With L0 = 1nH => *0.000000001
                DCR = Device(SelectedDeviceIndex).LoopNumber(1).nudDCR * 0.001              'With DCR0 = 1mΩ => *0.001
            End If
        Catch ex As Exception
            ' An exception stops the load at the failing step. An out-of-range stored combo index
            ' is one example. Both MOSFET selections are then reset to the first entry, and every
            ' field after the failing step keeps its previous value, so the user is told.
            cboHsMosfet.SelectedIndex = 0
            cboLsMosfet.SelectedIndex = 0
            System.Windows.Forms.MessageBox.Show("Could not restore settings: " & ex.Message, "Restore Settings", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

#Region "PID + BodePlot + Zout + VoltageScope"
    ''' <summary>
    ''' Discards any on-screen edits by reloading everything from the register cache and the loop
    ''' settings. It then clears the crossover frequency and both margins to -1 so results from the
    ''' old coefficients are not kept, and recomputes. RestoreSettings must come first because both
    ''' calculations read the values it restores.
    ''' </summary>
    Private Sub btnSyncReg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSyncReg.Click
        RestoreSettings()
        bodeCrossoverFreq = -1
        bodePhaseMargin = -1
        bodeGainMargin = -1
        CalculateBodePhaseGain()
        CalculateGainZeroPole()
    End Sub

    ''' <summary>
    ''' Recomputes the plot data when the Bode or Zout tab is clicked, and the Zout tab also
    ''' invalidates its picture box so it repaints with the new data. Any other tab does nothing.
    ''' The sender is cast to TabControl, so this handler must only be wired to tab controls.
    ''' </summary>
    Private Sub tbcPID_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbcPID.Click
        Select Case CType(sender, TabControl).SelectedTab.Name
            Case "tabBodePlot"
                CalculateBodePhaseGain()
            Case "tabZoutPlot"
                CalculateBodePhaseGain()
                picZoutPlot.Invalidate()
        End Select
    End Sub

    ''' <summary>
    ''' The Bode button's orange color works as a busy flag. The handler runs only when the form is
    ''' loaded and no other Kp, Ki or Kd update is in progress. It turns the button orange first and
    ''' white at the end, so value changes raised during the update, including its own, are ignored.
    ''' </summary>
    Private Sub nudKp_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudKp.ValueChanged
        If formLoaded And btnBodePlot.BackColor <> Color.Orange Then
            btnBodePlot.BackColor = Color.Orange
            CalculateKp()
            lblKp.Text = Format(20 * Math.Log10(Kp), "##0.0") & " dB"
            CalculateGainZeroPole()
            ' With tuning on, the new word goes into the register cache first. Only when the
            ' device's i2cOK equals 2 is that register then written out over I2C by its address.
            ' With tuning off, the change affects only the calculated plots.
            If chkTuningOn.Checked Then
                If _loopNumber = 0 Then
                    UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.L0_KP, nudKp.Value)
                Else
                    UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.L1_KP, nudKp.Value)
                End If
                If Device(SelectedDeviceIndex).i2cOK = 2 Then
                    ' The tuning checkbox text is orange for the duration of the I2C write and
                    ' black again afterwards.
                    chkTuningOn.ForeColor = Color.Orange

                    If _loopNumber = 0 Then
                        i2cWriteRegister(SugarloafR0RegisterList.SugarloafR0.L0_KP.Address)
                    Else
                        i2cWriteRegister(SugarloafR0RegisterList.SugarloafR0.L1_KP.Address)
                    End If

                    chkTuningOn.ForeColor = Color.Black
                End If
            End If
            ' Setting the crossover frequency and margins to -1 before CalculateBodePhaseGain
            ' keeps results from the previous coefficients from being left in place.
            bodeCrossoverFreq = -1
            bodePhaseMargin = -1
            bodeGainMargin = -1
            CalculateBodePhaseGain()
            btnBodePlot.BackColor = Color.White
        End If
    End Sub

    ''' <summary>
    ''' Decodes the Kp box into a gain. ModifyKp first adjusts the box value for the phase count,
    ''' and the result is turned into a 7-character bit string. The first 3 characters give an
    ''' exponent and the last 4 give a mantissa id, so Kp = (16 + id) · 2^(exponent − 9). With
    ''' exponent 5 and id 8, Kp = 24 · 2^−4 = 1.5. With exponent 0 and id 0, Kp = 16 · 2^−9 =
    ''' 0.03125.
    ''' </summary>
    Private Sub CalculateKp()
        Dim iModifyKP As Integer
        iModifyKP = ModifyKp(CInt(nudKp.Value), numberOfPhases)

        Dim bKpRegValue As String = Int2Bin(iModifyKP, 7)
        Dim kpExponent As Single = Bin2Int(bKpRegValue.Substring(0, 3))
        Dim kpId As Single = Bin2Int(bKpRegValue.Substring(3, 4))
        Kp = (16 + kpId) * 2 ^ (kpExponent - 9)
    End Sub

    ''' <summary>
    ''' Follows the same flow and busy-color guard as the Kp handler, but leaves the tuning checkbox
    ''' color unchanged during the I2C write.
    ''' </summary>
    Private Sub nudKi_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudKi.ValueChanged
        If formLoaded And btnBodePlot.BackColor <> Color.Orange Then
            btnBodePlot.BackColor = Color.Orange
            CalculateKi()
            lblKi.Text = Format(20 * Math.Log10(ki), "##0.0") & " dB"
            CalculateGainZeroPole()
            If chkTuningOn.Checked Then
                If _loopNumber = 0 Then
                    UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.L0_KI, nudKi.Value)
                Else
                    UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.L1_KI, nudKi.Value)
                End If
                If Device(SelectedDeviceIndex).i2cOK = 2 Then
                    If _loopNumber = 0 Then
                        i2cWriteRegister(SugarloafR0RegisterList.SugarloafR0.L0_KI.Address)
                    Else
                        i2cWriteRegister(SugarloafR0RegisterList.SugarloafR0.L1_KI.Address)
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
    ''' Uses the same 3-bit exponent and 4-bit id split as Kp, but applies no per-phase adjustment
    ''' and uses an offset of 19, so ki = (16 + id) · 2^(exponent − 19). Exponent 7 with id 0 gives
    ''' 16 · 2^−12 = 0.00390625. CType rounds the Decimal box value to the nearest integer, and
    ''' halves go to the even neighbor.
    ''' </summary>
    Private Sub CalculateKi()
        Dim iRegValue As Int32
        Dim bKiRegValue As String
        Dim kiExponent As Single
        Dim kiID As Single
        iRegValue = CType(nudKi.Value, Int32)
        bKiRegValue = Int2Bin(iRegValue, 7)
        kiExponent = Bin2Int(bKiRegValue.Substring(0, 3))
        kiID = Bin2Int(bKiRegValue.Substring(3, 4))
        ki = (16 + kiID) * 2 ^ (kiExponent - 19)
    End Sub

    ''' <summary>
    ''' Follows the same flow as the Ki handler for the derivative coefficient, writing to the KD
    ''' register of the current loop.
    ''' </summary>
    Private Sub nudKd_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudKd.ValueChanged
        If formLoaded And btnBodePlot.BackColor <> Color.Orange Then
            btnBodePlot.BackColor = Color.Orange
            CalculateKd()
            lblKd.Text = Format(20 * Math.Log10(Kd), "##0.0") & " dB"
            CalculateGainZeroPole()
            If chkTuningOn.Checked Then
                If _loopNumber = 0 Then
                    UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.L0_KD, nudKd.Value)
                Else
                    UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.L1_KD, nudKd.Value)
                End If
                If Device(SelectedDeviceIndex).i2cOK = 2 Then
                    If _loopNumber = 0 Then
                        i2cWriteRegister(SugarloafR0RegisterList.SugarloafR0.L0_KD.Address)
                    Else
                        i2cWriteRegister(SugarloafR0RegisterList.SugarloafR0.L1_KD.Address)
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
    ''' ModifyKd adjusts the Kd box value for the phase count, then it is split into a 3-bit
    ''' exponent and a 4-bit id, giving Kd = (16 + id) · 2^(exponent − 4). Exponent 4 with id 0
    ''' gives 16, and exponent 7 with id 15 gives 31 · 8 = 248.
    ''' </summary>
    Private Sub CalculateKd()
        Dim iModified As Int32
        Dim bRegValue As String
        Dim exponent As Single
        Dim id As Single
        iModified = ModifyKd(CInt(nudKd.Value), numberOfPhases)
        bRegValue = Int2Bin(iModified, 7)
        exponent = Bin2Int(bRegValue.Substring(0, 3))
        id = Bin2Int(bRegValue.Substring(3, 4))
        Kd = (16 + id) * 2 ^ (exponent - 4)
    End Sub

    ''' <summary>
    ''' Unlike the Kp, Ki and Kd handlers, this one checks only formLoaded and does not use the
    ''' orange busy color, so it runs on every value change, even while another update is in
    ''' progress. It recomputes lpf1 and shows it in KHz, so 25000 Hz displays as "25.0 KHz".
    ''' </summary>
    Private Sub nudKpole1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudKpole1.ValueChanged
        If formLoaded Then
            CalculateKpole1()
            lblKpole1.Text = Format(lpf1 / 1000, "###0.0") & " KHz"
            CalculateGainZeroPole()
            If chkTuningOn.Checked Then
                If _loopNumber = 0 Then
                    UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.L0_KPOLE1, nudKpole1.Value)
                Else
                    UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.L1_KPOLE1, nudKpole1.Value)
                End If
                If Device(SelectedDeviceIndex).i2cOK = 2 Then
                    If _loopNumber = 0 Then
                        i2cWriteRegister(SugarloafR0RegisterList.SugarloafR0.L0_KPOLE1.Address)
                    Else
                        i2cWriteRegister(SugarloafR0RegisterList.SugarloafR0.L1_KPOLE1.Address)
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
