Partial Public Class SugarloafR1Protection
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the controls from the registers UpdateRegister writes, so Apply without a change
    ''' writes back what the device holds.
    ''' </summary>
    Private Sub RestoreSettings()
        ' Every read below uses this device and register set, the same ones UpdateRegister writes,
        ' so each control is restored from the field it is later written to.
        Dim dev As Integer = SelectedDeviceIndex
        Dim r As SugarloafR1RegisterClass = SugarloafR1RegisterList.SugarloafR1

        ' OTP and VR_HOT, raw degrees
        SetValue(trkLoop1MaxTemp, GetWordRegisterValue(dev, r.L0_CMD_OT_FAULT_LIMIT))
        SetValue(trkLoop2MaxTemp, GetWordRegisterValue(dev, r.L1_CMD_OT_FAULT_LIMIT))
        SetValue(trkLoop1OvtpThresh, GetWordRegisterValue(dev, r.L0_CMD_OT_WARN_LIMIT))
        SetValue(trkLoop2OvtpThresh, GetWordRegisterValue(dev, r.L1_CMD_OT_WARN_LIMIT))

        ' OCP mode codes as UpdateRegister writes them, limits in A
        cboLoop1OCPMode.SelectedIndex = Array.IndexOf(New Integer() {0, 192, 248, 240}, GetWordRegisterValue(dev, r.L0_CMD_IOUT_OC_FAULT_RESPONSE))
        ' The array order follows UpdateRegister's Select Case. A code not in the table gives -1,
        ' which leaves the combo with nothing selected, and UpdateRegister then writes 0 for that
        ' loop.
        cboLoop2OCPMode.SelectedIndex = Array.IndexOf(New Integer() {0, 192, 248, 240}, GetWordRegisterValue(dev, r.L1_CMD_IOUT_OC_FAULT_RESPONSE))
        SetValue(nudLoop1OCP, GetPmbRegisterValue(dev, 0, cmdIOUT_OC_FAULT_LIMIT))
        SetValue(nudLoop2OCP, GetPmbRegisterValue(dev, 1, cmdIOUT_OC_FAULT_LIMIT))
        ' IccMax is read from the word register, which UpdateRegister fills with the raw box
        ' value, not from the encoded PMBus copy.
        SetValue(nudLoop1IccMax, GetWordRegisterValue(dev, r.L0_ICC_MAX))
        SetValue(nudLoop2IccMax, GetWordRegisterValue(dev, r.L1_ICC_MAX))
        ' Halving undoes the doubling on write, so a stored 255 gives 127.5, which the handler
        ' called below labels Disabled.
        SetValue(nudLoop1PhaseCurrentLimit, GetWordRegisterValue(dev, r.L0_PHASE_CURRENT_LIMIT) / 2)
        SetValue(nudLoop2PhaseCurrentLimit, GetWordRegisterValue(dev, r.L1_PHASE_CURRENT_LIMIT) / 2)

        ' Vin UV (1/4 V steps) and OV (1/16 V steps)
        SetValue(trkVin1On, GetPmbRegisterValue(dev, 0, cmdVIN_ON) * 4)
        ' Multiplying by 4 or 16 turns volts back into trackbar steps, the inverse of the division
        ' in UpdateRegister; 4.5 V becomes 18, the lowest step the UV handlers accept without
        ' flagging.
        SetValue(trkVin2On, GetPmbRegisterValue(dev, 1, cmdVIN_ON) * 4)
        SetValue(trkVin1Off, GetPmbRegisterValue(dev, 0, cmdVIN_OFF) * 4)
        SetValue(trkVin2Off, GetPmbRegisterValue(dev, 1, cmdVIN_OFF) * 4)
        SetValue(trkVin1OVFaultLimit, GetPmbRegisterValue(dev, 0, cmdVIN_OV_FAULT_LIMIT) * 16)
        SetValue(trkVin2OVFaultLimit, GetPmbRegisterValue(dev, 1, cmdVIN_OV_FAULT_LIMIT) * 16)
        ' Any nonzero response maps to index 1, since UpdateRegister writes &H80 for every index
        ' other than 0.
        cboVin1OVResponse.SelectedIndex = If(GetWordRegisterValue(dev, r.L0_CMD_VIN_OV_FAULT_RESPONSE) = 0, 0, 1)
        cboVin2OVResponse.SelectedIndex = If(GetWordRegisterValue(dev, r.L1_CMD_VIN_OV_FAULT_RESPONSE) = 0, 0, 1)
        chkVinEnableUVP.Checked = Int2Bln(GetWordRegisterValue(dev, r.VIN_UVP_EN))

        ' Vout OVP/UVP: relative thresholds from their fields, absolute ones from the step between
        ' the output voltage (READ_VOUT) and the OV or UV fault limit, 50 mV a step
        cboFixedOVPThreshold.SelectedIndex = GetWordRegisterValue(dev, r.FIXED_OVP_THRESH)
        ' Direction is +1 for OV, whose limit sits above the output voltage, and -1 for UV, whose
        ' limit sits below it, so both give a positive step count.
        RestoreVoutThreshold(0, r.L0_RELATIVE_OVP_THRESH_EN, r.L0_RELATIVE_OVP_THRESH, cmdVOUT_OV_FAULT_LIMIT, 1, cboLoop1ReltiveOVPThrEn, cboLoop1OvpThreshold)
        RestoreVoutThreshold(1, r.L1_RELATIVE_OVP_THRESH_EN, r.L1_RELATIVE_OVP_THRESH, cmdVOUT_OV_FAULT_LIMIT, 1, cboLoop2ReltiveOVPThrEn, cboLoop2OvpThreshold)
        RestoreVoutThreshold(0, r.L0_RELATIVE_UVP_THRESH_EN, r.L0_RELATIVE_UVP_THRESH, cmdVOUT_UV_FAULT_LIMIT, -1, cboLoop1ReltiveUVPThrEn, cboLoop1UvpThreshold)
        RestoreVoutThreshold(1, r.L1_RELATIVE_UVP_THRESH_EN, r.L1_RELATIVE_UVP_THRESH, cmdVOUT_UV_FAULT_LIMIT, -1, cboLoop2ReltiveUVPThrEn, cboLoop2UvpThreshold)

        ' PACKAGE_CONFIG: the last two bits are 01 for Vaux, 00 for TSEN2
        packageConfig = Int2Bin(GetWordRegisterValue(dev, r.PACKAGE_CONFIG), 5)
        ' The string stays in the form field because UpdateRegister keeps its first three
        ' characters and replaces only the last two. An ending of 10 leaves both boxes unchecked.
        chkVauxEn.Checked = packageConfig.EndsWith("01")
        chkTsen2En.Checked = packageConfig.EndsWith("00")
        chkEnVauxUVFault.Checked = Int2Bln(GetWordRegisterValue(dev, r.VAUX_UV_EN))
        SetValue(nudVauxUVOffThr, GetWordRegisterValue(dev, r.VAUX_UV_LTH))
        SetValue(nudVauxUVOnThr, GetWordRegisterValue(dev, r.VAUX_UV_HTH))

        ' Labels and enables follow the restored values.
        trkLoop1MaxTemp_Scroll(Nothing, Nothing)
        ' Setting Value in code does not raise Scroll, so these direct calls refresh the
        ' temperature labels. The handlers ignore sender and e. The Scroll handlers also pull
        ' VR_HOT down to OTP if the device held a higher warning limit.
        trkLoop1OVtpThresh_Scroll(Nothing, Nothing)
        trkLoop2MaxTemp_Scroll(Nothing, Nothing)
        trkLoop2OvtpThresh_Scroll(Nothing, Nothing)
        ' A restored value equal to the current one raises no ValueChanged event, so these
        ' handlers are called directly to keep every label current.
        trkVin1On_ValueChanged(Nothing, Nothing)
        trkVin1Off_ValueChanged(Nothing, Nothing)
        trkVin2On_ValueChanged(Nothing, Nothing)
        trkVin2Off_ValueChanged(Nothing, Nothing)
        trkVin1OVFaultLimit_ValueChanged(Nothing, Nothing)
        trkVin2OVFaultLimit_ValueChanged(Nothing, Nothing)
        nudLoop1PhaseCurrentLimit_ValueChanged(Nothing, Nothing)
        nudLoop2PhaseCurrentLimit_ValueChanged(Nothing, Nothing)
        nudVauxUVFaultOn_ValueChanged(Nothing, Nothing)
        nudVauxUVFaultOff_ValueChanged(Nothing, Nothing)
        ' These set which controls are enabled: the VAUX UV group and its threshold boxes follow
        ' their checks, and loop 2's temperature trackbars stay greyed out unless TSEN2 is on.
        chkVauxEn_CheckedChanged(Nothing, Nothing)
        chkTsen2En_CheckedChanged(Nothing, Nothing)
        chkEnVauxUVFault_CheckedChanged(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Reverses UpdateRegister's relative or absolute OVP/UVP choice for one loop. Relative mode
    ''' reads the stored step index; absolute mode rebuilds it from the distance between the fault
    ''' limit and the output voltage.
    ''' </summary>
    Private Sub RestoreVoutThreshold(ByVal loopNo As Integer, ByVal enable As stRegisterList, ByVal relative As stRegisterList, ByVal limitCommand As Integer, ByVal direction As Integer, ByVal cboEnable As ComboBox, ByVal cboThreshold As ComboBox)
        ' The enable field's value is used directly as the combo index, and 1 means relative,
        ' matching UpdateRegister's test.
        cboEnable.SelectedIndex = GetWordRegisterValue(SelectedDeviceIndex, enable)
        If cboEnable.SelectedIndex = 1 Then
            cboThreshold.SelectedIndex = GetWordRegisterValue(SelectedDeviceIndex, relative)
        Else
            Dim vout As Single = GetPmbRegisterValue(SelectedDeviceIndex, loopNo, cmdREAD_VOUT, True)
            Dim limit As Single = GetPmbRegisterValue(SelectedDeviceIndex, loopNo, limitCommand, True)
            ' Each step is 0.05 V, and index 0 is one step. So vout 1.0 with an OV limit of 1.1
            ' gives 0.1 / 0.05 - 1 = 1, and a UV limit of 0.9 gives the same. CInt rounds to the
            ' nearest whole number.
            Dim index As Integer = CInt((limit - vout) * direction / 0.05) - 1
            ' The clamp keeps the index in the combo's range: a limit on the wrong side of the
            ' output voltage shows the first item, and a very distant one shows the last.
            cboThreshold.SelectedIndex = Math.Max(0, Math.Min(cboThreshold.Items.Count - 1, index))
        End If
    End Sub

    ''' <summary>Shows the settings of every tab on the Summary tab.</summary>
    Private Sub UpdateSummary()
        ' Values come from the controls, not the device, so the summary shows edits that have not
        ' been applied yet.
        lblL1OTP.Text = trkLoop1MaxTemp.Value.ToString & " C"
        lblL1VRHOT.Text = trkLoop1OvtpThresh.Value.ToString & " C"
        If chkTsen2En.Checked Then
            lblL2OTP.Text = trkLoop2MaxTemp.Value.ToString & " C"
            lblL2VRHOT.Text = trkLoop2OvtpThresh.Value.ToString & " C"
        Else
            lblL2OTP.Text = "TSEN2 Disabled"
            lblL2VRHOT.Text = "TSEN2 Disabled"
        End If

        lblL1OCPMode.Text = cboLoop1OCPMode.Text
        lblL2OCPMode.Text = cboLoop2OCPMode.Text
        lblL1OCP.Text = nudLoop1OCP.Value.ToString & " A"
        lblL2OCP.Text = nudLoop2OCP.Value.ToString & " A"
        lblL1ICCMax.Text = nudLoop1IccMax.Value.ToString & " A"
        lblL2ICCMax.Text = nudLoop2IccMax.Value.ToString & " A"
        ' Relies on the label text set by the ValueChanged handler, so it shows Disabled only
        ' after that handler has run for 127.5.
        lblL1PhaseCurrentLimit.Text = If(lblLoop1PhaseCurrentLimit.Text = "Disabled", "Disabled", nudLoop1PhaseCurrentLimit.Value.ToString & " A")
        lblL2PhaseCurrentLimit.Text = If(lblLoop2PhaseCurrentLimit.Text = "Disabled", "Disabled", nudLoop2PhaseCurrentLimit.Value.ToString & " A")

        lblL1VinOVResp.Text = cboVin1OVResponse.Text
        lblL2VinOVResp.Text = cboVin2OVResponse.Text
        ' Same 1/16 V and 1/4 V scaling as the trackbar labels.
        lblL1VinOVThr.Text = Format(trkVin1OVFaultLimit.Value / 16, "#0.000") & " V"
        lblL2VinOVThr.Text = Format(trkVin2OVFaultLimit.Value / 16, "#0.000") & " V"
        lblEnVinUVP.Text = If(chkVinEnableUVP.Checked, "Enabled", "Disabled")
        lblL1UVHighThr.Text = Format(trkVin1On.Value / 4, "#0.000") & " V"
        lblL1UVLowThr.Text = Format(trkVin1Off.Value / 4, "#0.000") & " V"
        lblL2UVHighThr.Text = Format(trkVin2On.Value / 4, "#0.000") & " V"
        lblL2UVLowThr.Text = Format(trkVin2Off.Value / 4, "#0.000") & " V"

        lblForceFixedOVP.Text = If(chkEnFocedFixedOVP.Checked, "Enabled", "Disabled")
        lblFixedOVPThr.Text = cboFixedOVPThreshold.Text
        lblL1EnRelativeOVP.Text = If(cboLoop1ReltiveOVPThrEn.SelectedIndex = 1, "Enabled", "Disabled")
        lblL2EnRelativeOVP.Text = If(cboLoop2ReltiveOVPThrEn.SelectedIndex = 1, "Enabled", "Disabled")
        lblL1OVPThr.Text = cboLoop1OvpThreshold.Text
        lblL2OVPThr.Text = cboLoop2OvpThreshold.Text
        lblL1EnRelativeUVP.Text = If(cboLoop1ReltiveUVPThrEn.SelectedIndex = 1, "Enabled", "Disabled")
        lblL2EnRelativeUVP.Text = If(cboLoop2ReltiveUVPThrEn.SelectedIndex = 1, "Enabled", "Disabled")
        lblL1UVPThr.Text = cboLoop1UvpThreshold.Text
        lblL2UVPThr.Text = cboLoop2UvpThreshold.Text

        lblEnVaux.Text = If(chkVauxEn.Checked, "Enabled", "Disabled")
        lblEnVauxUVFault.Text = If(chkEnVauxUVFault.Checked, "Enabled", "Disabled")
        ' Same 1/32 V scaling as the VAUX threshold labels.
        lblVauxUVOffThreshold.Text = Format(nudVauxUVOffThr.Value * 0.03125, "0.000") & " V"
        lblVauxUVOnThreshold.Text = Format(nudVauxUVOnThr.Value * 0.03125, "0.000") & " V"
    End Sub

End Class
