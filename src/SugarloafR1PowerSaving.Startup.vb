' Fills the power-saving form for the selected device when it loads, covering two control loops.
' The load handler first sets the diode-emulation group images and places the pulse-width
' controls. It then picks each loop's input and output voltage, and copies register words from
' GetWordRegisterValue into checkboxes, numeric boxes and trackbars. DisplayPhaseShedding and
' UpdateDisplayThreshold run only after every control holds its register value, and the voltage
' labels are written last. Every read indexes Device and the registers with the shared
' SelectedDeviceIndex, so that index must point at a valid entry before the form loads.
Partial Public Class SugarloafR1PowerSaving
    Inherits System.Windows.Forms.Form

    Private Sub PowerSavingForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Disable Driver Type label
        lblDriverType.Visible = False
        grpLoop1DE.BackgroundImage = My.Resources.DE_TriState
        grpLoop2DE.BackgroundImage = My.Resources.DE_TriState


        ' The pulse-width controls are moved to fixed pixel positions, and loop 2 uses exactly the
        ' same coordinates as loop 1.
        lblLoop1PulseOn.Location = New Point(141, 40)
        nudLoop1DePw.Location = New Point(144, 58)
        lblLoop1DePw.Location = New Point(165, 61)

        lblLoop2PulseOn.Location = New Point(141, 40)
        nudLoop2DePw.Location = New Point(144, 58)
        lblLoop2DePw.Location = New Point(165, 61)

        ' For loop 1 (LoopNumber(0)), element 2 of the loop entry supplies Vout and element 0
        ' supplies Vin.
        loop1Vout = Device(SelectedDeviceIndex).LoopNumber(0)(2)
        loop1Vin = Device(SelectedDeviceIndex).LoopNumber(0)(0)
        ' The code falls back to the numeric-box voltages only when both values are zero. If just
        ' one is nonzero, such as Vin 12 and Vout 0, both register-derived values are kept as they
        ' are.
        If loop1Vin = 0 And loop1Vout = 0 Then
            loop1Vin = Device(SelectedDeviceIndex).LoopNumber(0).nudVin
            loop1Vout = Device(SelectedDeviceIndex).LoopNumber(0).nudVout
        End If

        ' Loop 2 uses the same selection and fallback as loop 1, applied to LoopNumber(1).
        loop2Vout = Device(SelectedDeviceIndex).LoopNumber(1)(2)
        loop2Vin = Device(SelectedDeviceIndex).LoopNumber(1)(0)
        If loop2Vin = 0 And loop2Vout = 0 Then
            loop2Vin = Device(SelectedDeviceIndex).LoopNumber(1).nudVin
            loop2Vout = Device(SelectedDeviceIndex).LoopNumber(1).nudVout
        End If

        'populate loop 1 power saving checkbox
        chkLoop1DoubleDEPulseWidth.Checked = Int2Bln(GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L0_DIODE_EMU_X2))
        ' Int2Bln turns each register word into the checked state of its checkbox.
        chkLoop1AutoPsMode.Checked = Int2Bln(GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L0_AUTO_PS_MODE))

        'populate loop 1 diode emulation textbox
        SetValue(nudLoop1OffTimeAdj, (GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L0_DE_OFF_TIME_ADJ)))
        SetValue(nudLoop1DePw, (GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L0_DIODE_EMU_PW)))
        SetValue(nudLoop1DeThresh, (GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L0_DIODE_EMU_THRESH)))
        SetValue(nudLoop1NiThresh, (GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L0_INDUCTOR_NI_THRESH)))

        'populate loop 1 light load textbox
        SetValue(nudLoop1LeTh, GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L0_LE_TH))

        'populate loop 1 thresholds and delta
        tkbLoop1Phase1Thresh.Value = GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.LOOP_1_PHASE1_THRESH)
        ' A TrackBar throws ArgumentOutOfRangeException when given a value outside its Minimum to
        ' Maximum range, and that would stop the rest of this load handler.
        tkbLoop1Phase2Delta.Value = GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.LOOP_1_PHASE2_DELTA)
        tkbLoop1Phase3Delta.Value = GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.LOOP_1_PHASE3_DELTA)
        tkbLoop1Phase4Delta.Value = GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.LOOP_1_PHASE4_DELTA)
        tkbLoop1Phase5Delta.Value = GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.LOOP_1_PHASE5_DELTA)
        tkbLoop1Phase6Delta.Value = GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.LOOP_1_PHASE6_DELTA)
        tkbLoop1Phase7Delta.Value = GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.LOOP_1_PHASE6_DELTA)

        'populate loop 2 power saving
        chkLoop2DoubleDEPulseWidth.Checked = Int2Bln(GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L1_DIODE_EMU_X2))
        chkLoop2AutoPsMode.Checked = Int2Bln(GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L1_AUTO_PS_MODE))

        'populate loop 2 diode emulation textbox
        SetValue(nudLoop2OffTimeAdj, (GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L1_DE_OFF_TIME_ADJ)))
        SetValue(nudLoop2DePw, (GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L1_DIODE_EMU_PW)))
        SetValue(nudLoop2DeThresh, (GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L1_DIODE_EMU_THRESH)))
        SetValue(nudLoop2NiThresh, (GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L1_INDUCTOR_NI_THRESH)))

        'populate loop 2 light load textbox
        SetValue(nudLoop2LeTh, GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L1_LE_TH))

        'populate loop 2 thresholds and delta
        tkbLoop2Phase1Thresh.Value = GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.LOOP_2_PHASE1_THRESH)
        tkbLoop2Phase2Delta.Value = GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.LOOP_2_PHASE2_DELTA)
        tkbLoop2Phase3Delta.Value = GetWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.LOOP_2_PHASE2_DELTA)

        ' These two calls come only after both loops' controls are populated, so any control
        ' values they use already hold register data rather than designer defaults.
        DisplayPhaseShedding()
        UpdateDisplayThreshold()

        ' The voltages are shown with three decimals, so a loop1Vin of 12 appears as "Vin = 12.000
        ' V".
        lblLoop1Vin.Text = "Vin = " & Format(loop1Vin, "0.000") & " V"
        lblLoop1Vout.Text = "Vout = " & Format(loop1Vout, "0.000") & " V"
        lblLoop2Vin.Text = "Vin = " & Format(loop2Vin, "0.000") & " V"
        lblLoop2Vout.Text = "Vout = " & Format(loop2Vout, "0.000") & " V"
    End Sub

End Class
