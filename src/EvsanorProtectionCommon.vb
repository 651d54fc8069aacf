''' <summary>
''' Fills EvsanorProtection and EvsanorR1Protection, whose controls are the same, from the values
''' their UpdateRegister writes, so Apply without a change writes back what the device holds. The
''' two families keep these fields at the same addresses.
''' </summary>
Friend Module EvsanorProtectionCommon

    Friend Sub RestoreProtection(ByVal f As Form)
        Dim dev As Integer = SelectedDeviceIndex

        ' OTP and VR_HOT, raw degrees
        SetValue(Ctl(f, "trkLoop1MaxTemp"), GetWordRegisterValue(dev, Evsanor.L0_CMD_OT_FAULT_LIMIT))
        SetValue(Ctl(f, "trkLoop2MaxTemp"), GetWordRegisterValue(dev, Evsanor.L1_CMD_OT_FAULT_LIMIT))
        SetValue(Ctl(f, "trkLoop1OvtpThresh"), GetWordRegisterValue(dev, Evsanor.L0_CMD_OT_WARN_LIMIT))
        SetValue(Ctl(f, "trkLoop2OvtpThresh"), GetWordRegisterValue(dev, Evsanor.L1_CMD_OT_WARN_LIMIT))

        ' OCP (A), Icc max, phase current limit (register in 1/2 A)
        SetValue(Ctl(f, "nudLoop1OCP"), GetPmbRegisterValue(dev, 0, &H46))
        SetValue(Ctl(f, "nudLoop2OCP"), GetPmbRegisterValue(dev, 1, &H46))
        SetValue(Ctl(f, "nudLoop1IccMax"), GetWordRegisterValue(dev, Evsanor.L0_ICC_MAX))
        SetValue(Ctl(f, "nudLoop2IccMax"), GetWordRegisterValue(dev, Evsanor.L1_ICC_MAX))
        ' UpdateRegister doubles the amperage, so halving restores it. A register value of 255
        ' comes back as 127.5, which the form's ValueChanged handler shows as Disabled.
        SetValue(Ctl(f, "nudLoop1PhaseCurrentLimit"), CSng(GetWordRegisterValue(dev, Evsanor.L0_PHASE_CURRENT_LIMIT) / 2))
        SetValue(Ctl(f, "nudLoop2PhaseCurrentLimit"), CSng(GetWordRegisterValue(dev, Evsanor.L1_PHASE_CURRENT_LIMIT) / 2))

        ' Vin on/off in 1/4 V steps, Vin OV in 1/16 V steps, OV response 0 or &H80
        SetValue(Ctl(f, "trkVin1On"), GetPmbRegisterValue(dev, 0, &H35) * 4)
        ' The trackbars count quarter volts, so a read-back of 8.5 V becomes 34, the value
        ' UpdateRegister later divides by 4.
        SetValue(Ctl(f, "trkVin2On"), GetPmbRegisterValue(dev, 1, &H35) * 4)
        SetValue(Ctl(f, "trkVin1Off"), GetPmbRegisterValue(dev, 0, &H36) * 4)
        SetValue(Ctl(f, "trkVin2Off"), GetPmbRegisterValue(dev, 1, &H36) * 4)
        ' The OV limit trackbars count sixteenths of a volt, so 14 V becomes 224.
        SetValue(Ctl(f, "trkVin1OVFaultLimit"), GetPmbRegisterValue(dev, 0, &H55) * 16)
        SetValue(Ctl(f, "trkVin2OVFaultLimit"), GetPmbRegisterValue(dev, 1, &H55) * 16)
        ' Read straight from the device buffer text. Only "00" selects index 0, and any other
        ' text, including the &H80 UpdateRegister writes, selects 1. The loop 2 line differs only
        ' by its &H800 base instead of &H400.
        Ctl(f, "cboVin1OVResponse").SelectedIndex = If(Device(dev).Buffer(&H400 + &H200 + 2 * &H56) = "00", 0, 1)
        Ctl(f, "cboVin2OVResponse").SelectedIndex = If(Device(dev).Buffer(&H800 + &H200 + 2 * &H56) = "00", 0, 1)
        Ctl(f, "chkVinEnableUVP").Checked = Int2Bln(GetWordRegisterValue(dev, Evsanor.VIN_UVP_EN))

        ' Vout OV (&H40) and UV (&H44) limits: 50 mV steps from the output voltage (&H8B)
        Ctl(f, "cboFixedOVPThreshold").SelectedIndex = GetWordRegisterValue(dev, Evsanor.FIXED_OVP_THRESH)
        ' Direction 1 rebuilds the OVP step above Vout, and -1 rebuilds the UVP step below it.
        RestoreVoutStep(Ctl(f, "cboLoop1OvpThreshold"), 0, &H40, 1)
        RestoreVoutStep(Ctl(f, "cboLoop2OvpThreshold"), 1, &H40, 1)
        RestoreVoutStep(Ctl(f, "cboLoop1UvpThreshold"), 0, &H44, -1)
        RestoreVoutStep(Ctl(f, "cboLoop2UvpThreshold"), 1, &H44, -1)

        SetValue(Ctl(f, "nudVauxUVOffThr"), GetWordRegisterValue(dev, Evsanor.VAUX_UV_LTH))
        SetValue(Ctl(f, "nudVauxUVOnThr"), GetWordRegisterValue(dev, Evsanor.VAUX_UV_HTH))
        ' Runs last because it reads the controls filled above, not the registers.
        ShowSummary(f)
    End Sub

    ''' <summary>Shows the settings of every tab on the Summary tab.</summary>
    Private Sub ShowSummary(ByVal f As Form)
        ' Names are built from the loop number, so both loops' controls must follow one pattern,
        ' such as lblL1OTP and trkLoop1MaxTemp.
        For l As Integer = 1 To 2
            Ctl(f, "lblL" & l & "OTP").Text = Ctl(f, "trkLoop" & l & "MaxTemp").Value & " C"
            Ctl(f, "lblL" & l & "VRHOT").Text = Ctl(f, "trkLoop" & l & "OvtpThresh").Value & " C"
            Ctl(f, "lblL" & l & "OCP").Text = Ctl(f, "nudLoop" & l & "OCP").Value & " A"
            Ctl(f, "lblL" & l & "ICCMax").Text = Ctl(f, "nudLoop" & l & "IccMax").Value & " A"
            Ctl(f, "lblL" & l & "PhaseCurrentLimit").Text = Ctl(f, "nudLoop" & l & "PhaseCurrentLimit").Value & " A"
            Ctl(f, "lblL" & l & "OVPThr").Text = Ctl(f, "cboLoop" & l & "OvpThreshold").Text
            Ctl(f, "lblL" & l & "UVPThr").Text = Ctl(f, "cboLoop" & l & "UvpThreshold").Text
            Ctl(f, "lblL" & l & "UVHighThr").Text = Format(Ctl(f, "trkVin" & l & "On").Value / 4, "#0.000") & " V"
            Ctl(f, "lblL" & l & "UVLowThr").Text = Format(Ctl(f, "trkVin" & l & "Off").Value / 4, "#0.000") & " V"
            Ctl(f, "lblL" & l & "VinOVThr").Text = Format(Ctl(f, "trkVin" & l & "OVFaultLimit").Value / 16, "#0.000") & " V"
            Ctl(f, "lblL" & l & "VinOVResp").Text = Ctl(f, "cboVin" & l & "OVResponse").Text
        Next
        Ctl(f, "lblFixedOVPThr").Text = Ctl(f, "cboFixedOVPThreshold").Text
        Ctl(f, "lblEnVinUVP").Text = If(Ctl(f, "chkVinEnableUVP").Checked, "Enabled", "Disabled")
        ' Each Vaux count is 31.25 mV, so 80 shows 2.500 V.
        Ctl(f, "lblVauxUVOnThreshold").Text = Format(Ctl(f, "nudVauxUVOnThr").Value * 0.03125, "0.000") & " V"
        Ctl(f, "lblVauxUVOffThreshold").Text = Format(Ctl(f, "nudVauxUVOffThr").Value * 0.03125, "0.000") & " V"
    End Sub

    Private Sub RestoreVoutStep(ByVal cbo As ComboBox, ByVal loopNo As Integer, ByVal limitCommand As Integer, ByVal direction As Integer)
        Dim vout As Single = GetPmbRegisterValue(SelectedDeviceIndex, loopNo, &H8B, True)
        Dim limit As Single = GetPmbRegisterValue(SelectedDeviceIndex, loopNo, limitCommand, True)
        ' Inverts UpdateRegister's (index + 1) × 0.05 V offset. Vout 1.8 V with an OVP limit of
        ' 1.9 V gives 0.1 / 0.05 = 2, less 1, which is index 1. A UVP limit of 1.7 V gives the
        ' same index through direction -1. A limit equal to Vout gives -1, which is clamped to 0.
        Dim index As Integer = CInt((limit - vout) * direction / 0.05) - 1
        cbo.SelectedIndex = Math.Max(0, Math.Min(cbo.Items.Count - 1, index))
    End Sub

    ''' <summary>The form's control of that name.</summary>
    Private Function Ctl(ByVal f As Form, ByVal name As String) As Object
        ' Searches nested containers too and takes the first match. A name with no match leaves an
        ' empty array, and indexing it throws IndexOutOfRangeException.
        Return f.Controls.Find(name, True)(0)
    End Function

End Module
