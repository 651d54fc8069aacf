Partial Public Class SaddlebackPowerSaving

    ''' <summary>
    ''' Fills both loops' controls from the registers UpdateRegister writes, takes the loop voltages
    ''' from VinInitial/VoutInitial (nudVin/nudVout when both are zero), then refreshes the labels.
    ''' </summary>
    Private Sub PowerSavingForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Every register read below uses this one device index. r only supplies the register
        ' identifiers passed to GetWordRegisterValue.
        Dim dev As Integer = SelectedDeviceIndex
        Dim r As New SaddlebackRegisterList.Saddleback

        loop1Vout = Device(dev).LoopNumber(0).VoutInitial
        loop1Vin = Device(dev).LoopNumber(0).VinInitial
        ' The nudVin/nudVout fallback runs only when both initial values are zero. If just one of
        ' them is zero, the initial pair is kept as it is, zero included.
        If loop1Vin = 0 And loop1Vout = 0 Then
            loop1Vin = Device(dev).LoopNumber(0).nudVin
            loop1Vout = Device(dev).LoopNumber(0).nudVout
        End If
        loop2Vout = Device(dev).LoopNumber(1).VoutInitial
        loop2Vin = Device(dev).LoopNumber(1).VinInitial
        If loop2Vin = 0 And loop2Vout = 0 Then
            loop2Vin = Device(dev).LoopNumber(1).nudVin
            loop2Vout = Device(dev).LoopNumber(1).nudVout
        End If

        ' Int2Bln turns each register word into the checkbox state, and SetValue loads the numeric
        ' and trackbar controls. Loop 1 uses the L0_ registers and Loop 1 phase sliders, and Loop
        ' 2 uses the L1_ ones.
        chkLoop1DoubleDEPulseWidth.Checked = Int2Bln(GetWordRegisterValue(dev, r.L0_DIODE_EMU_X2))
        chkLoop1AutoPsMode.Checked = Int2Bln(GetWordRegisterValue(dev, r.L0_AUTO_PS_MODE))
        SetValue(nudLoop1OffTimeAdj, GetWordRegisterValue(dev, r.L0_DE_OFF_TIME_ADJ))
        SetValue(nudLoop1DePw, GetWordRegisterValue(dev, r.L0_DIODE_EMU_PW))
        SetValue(nudLoop1DeThresh, GetWordRegisterValue(dev, r.L0_DIODE_EMU_THRESH))
        SetValue(nudLoop1NiThresh, GetWordRegisterValue(dev, r.L0_INDUCTOR_NI_THRESH))
        SetValue(nudLoop1LeTh, GetWordRegisterValue(dev, r.L0_LE_TH))
        SetValue(tkbLoop1Phase1Thresh, GetWordRegisterValue(dev, r.LOOP_1_PHASE1_THRESH))
        SetValue(tkbLoop1Phase2Delta, GetWordRegisterValue(dev, r.LOOP_1_PHASE2_DELTA))
        SetValue(tkbLoop1Phase3Delta, GetWordRegisterValue(dev, r.LOOP_1_PHASE3_DELTA))
        SetValue(tkbLoop1Phase4Delta, GetWordRegisterValue(dev, r.LOOP_1_PHASE4_DELTA))
        SetValue(tkbLoop1Phase5Delta, GetWordRegisterValue(dev, r.LOOP_1_PHASE5_DELTA))
        SetValue(tkbLoop1Phase6Delta, GetWordRegisterValue(dev, r.LOOP_1_PHASE6_DELTA))
        ' Phase 7 has no register read here. It copies the Phase 6 slider, so this line must stay
        ' after the Phase 6 read or it picks up the old Phase 6 value.
        SetValue(tkbLoop1Phase7Delta, tkbLoop1Phase6Delta.Value)

        chkLoop2DoubleDEPulseWidth.Checked = Int2Bln(GetWordRegisterValue(dev, r.L1_DIODE_EMU_X2))
        chkLoop2AutoPsMode.Checked = Int2Bln(GetWordRegisterValue(dev, r.L1_AUTO_PS_MODE))
        SetValue(nudLoop2OffTimeAdj, GetWordRegisterValue(dev, r.L1_DE_OFF_TIME_ADJ))
        SetValue(nudLoop2DePw, GetWordRegisterValue(dev, r.L1_DIODE_EMU_PW))
        SetValue(nudLoop2DeThresh, GetWordRegisterValue(dev, r.L1_DIODE_EMU_THRESH))
        SetValue(nudLoop2NiThresh, GetWordRegisterValue(dev, r.L1_INDUCTOR_NI_THRESH))
        SetValue(nudLoop2LeTh, GetWordRegisterValue(dev, r.L1_LE_TH))
        SetValue(tkbLoop2Phase1Thresh, GetWordRegisterValue(dev, r.LOOP_2_PHASE1_THRESH))
        SetValue(tkbLoop2Phase2Delta, GetWordRegisterValue(dev, r.LOOP_2_PHASE2_DELTA))
        SetValue(tkbLoop2Phase3Delta, GetWordRegisterValue(dev, r.LOOP_2_PHASE3_DELTA))
        ' Loop 2's Phase 4 slider mirrors Phase 3 the same way, so it must follow the Phase 3
        ' read.
        SetValue(tkbLoop2Phase4Delta, tkbLoop2Phase3Delta.Value)

        ' Format with "0.000" always shows three decimals. For example, a loop1Vin of 12 displays
        ' as "Vin = 12.000 V".
        lblLoop1Vin.Text = "Vin = " & Format(loop1Vin, "0.000") & " V"
        lblLoop1Vout.Text = "Vout = " & Format(loop1Vout, "0.000") & " V"
        lblLoop2Vin.Text = "Vin = " & Format(loop2Vin, "0.000") & " V"
        lblLoop2Vout.Text = "Vout = " & Format(loop2Vout, "0.000") & " V"

        ' The labels follow the values just read.
        tkbLoop1Phase1Thresh_Scroll(Nothing, Nothing)
        ' These handlers receive Nothing for sender and e. They must rely only on control values,
        ' which are all set by this point.
        tkbLoop2Phase1Thresh_Scroll(Nothing, Nothing)
        tkbLoop2Phase2Delta_Scroll(Nothing, Nothing)
        ' The ValueChanged handlers run after every SetValue above, so each label shows the final
        ' register value for both loops.
        nudLoop1DeOffAdj_ValueChanged(Nothing, Nothing)
        nudLoop1DePw_ValueChanged(Nothing, Nothing)
        nudLoop1DeThresh_ValueChanged(Nothing, Nothing)
        nudLoop1LeTh_ValueChanged(Nothing, Nothing)
        nudLoop1NiThresh_ValueChanged(Nothing, Nothing)
        nudLoop2DeOffAdj_ValueChanged(Nothing, Nothing)
        nudLoop2DePw_ValueChanged(Nothing, Nothing)
        nudLoop2DeThresh_ValueChanged(Nothing, Nothing)
        nudLoop2LeTh_ValueChanged(Nothing, Nothing)
        nudLoop2NiThresh_ValueChanged(Nothing, Nothing)
    End Sub

End Class
