' On load, fills the power-saving form for the device at GlobalVariables.SelectedDeviceIndex. It
' first sets the layout of the diode-emulation controls, then takes each loop's input and output
' voltage from the device's loop data. Next it reads per-loop register words into checkboxes,
' numeric fields and trackbars. It then calls DisplayPhaseShedding and UpdateDisplayThreshold and
' writes the voltage labels. The loop voltage fields are assigned before those two helpers are
' called.
Partial Public Class SugarloafR0PowerSaving
    Inherits System.Windows.Forms.Form

    Private Sub PowerSavingForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim DeviceIndex As Integer = GlobalVariables.SelectedDeviceIndex

        lblDriverType.Visible = 0
        grpLoop1DE.BackgroundImage = My.Resources.DE_TriState
        grpLoop2DE.BackgroundImage = My.Resources.DE_TriState

        ' Loop 1 and loop 2 controls get identical coordinates, so the two groups lay out alike.
        lblLoop1PulseOn.Location = New Point(141, 40)
        nudLoop1DePw.Location = New Point(144, 58)
        lblLoop1DePw.Location = New Point(165, 61)

        lblLoop2PulseOn.Location = New Point(141, 40)
        nudLoop2DePw.Location = New Point(144, 58)
        lblLoop2DePw.Location = New Point(165, 61)

        ' Entry 2 of the loop data is taken as Vout and entry 0 as Vin. The fallback to nudVin and
        ' nudVout happens only when both are zero. For example, Vin 12 with Vout 0 is kept as
        ' read.
        loop1Vout = Device(DeviceIndex).LoopNumber(0)(2)
        loop1Vin = Device(DeviceIndex).LoopNumber(0)(0)
        If (loop1Vin = 0) And (loop1Vout = 0) Then
            loop1Vin = Device(DeviceIndex).LoopNumber(0).nudVin
            loop1Vout = Device(DeviceIndex).LoopNumber(0).nudVout
        End If
        loop2Vout = Device(DeviceIndex).LoopNumber(1)(2)
        loop2Vin = Device(DeviceIndex).LoopNumber(1)(0)
        If (loop2Vin = 0) And (loop2Vout = 0) Then
            loop2Vin = Device(DeviceIndex).LoopNumber(1).nudVin
            loop2Vout = Device(DeviceIndex).LoopNumber(1).nudVout
        End If

        ' Int2Bln turns each register word into a checkbox state. Numeric fields are set through
        ' SetValue. Trackbars take the raw word directly, and TrackBar.Value throws
        ' ArgumentOutOfRangeException if the word lies outside the bar's Minimum to Maximum range.
        chkLoop1DoubleDEPulseWidth.Checked = Int2Bln(GetWordRegisterValue(DeviceIndex, SugarloafR0RegisterList.SugarloafR0.L0_DIODE_EMU_X2))
        chkLoop1AutoPsMode.Checked = Int2Bln(GetWordRegisterValue(DeviceIndex, SugarloafR0RegisterList.SugarloafR0.L0_AUTO_PS_MODE))
        SetValue(nudLoop1OffTimeAdj, GetWordRegisterValue(DeviceIndex, SugarloafR0RegisterList.SugarloafR0.L0_DE_OFF_TIME_ADJ))
        SetValue(nudLoop1DePw, GetWordRegisterValue(DeviceIndex, SugarloafR0RegisterList.SugarloafR0.L0_DIODE_EMU_PW))
        SetValue(nudLoop1DeThresh, GetWordRegisterValue(DeviceIndex, SugarloafR0RegisterList.SugarloafR0.L0_DIODE_EMU_THRESH))
        SetValue(nudLoop1NiThresh, GetWordRegisterValue(DeviceIndex, SugarloafR0RegisterList.SugarloafR0.L0_INDUCTOR_NI_THRESH))
        SetValue(nudLoop1LeTh, GetWordRegisterValue(DeviceIndex, SugarloafR0RegisterList.SugarloafR0.L0_LE_TH))
        tkbLoop1Phase1Thresh.Value = GetWordRegisterValue(DeviceIndex, SugarloafR0RegisterList.SugarloafR0.LOOP_1_PHASE1_THRESH)
        tkbLoop1Phase2Delta.Value = GetWordRegisterValue(DeviceIndex, SugarloafR0RegisterList.SugarloafR0.LOOP_1_PHASE2_DELTA)
        tkbLoop1Phase3Delta.Value = GetWordRegisterValue(DeviceIndex, SugarloafR0RegisterList.SugarloafR0.LOOP_1_PHASE3_DELTA)
        tkbLoop1Phase4Delta.Value = GetWordRegisterValue(DeviceIndex, SugarloafR0RegisterList.SugarloafR0.LOOP_1_PHASE4_DELTA)
        tkbLoop1Phase5Delta.Value = GetWordRegisterValue(DeviceIndex, SugarloafR0RegisterList.SugarloafR0.LOOP_1_PHASE5_DELTA)
        tkbLoop1Phase6Delta.Value = GetWordRegisterValue(DeviceIndex, SugarloafR0RegisterList.SugarloafR0.LOOP_1_PHASE6_DELTA)
        tkbLoop1Phase7Delta.Value = GetWordRegisterValue(DeviceIndex, SugarloafR0RegisterList.SugarloafR0.LOOP_1_PHASE6_DELTA)

        ' Loop 2 repeats the loop 1 pattern, using the L1_ and LOOP_2_ registers.
        chkLoop2DoubleDEPulseWidth.Checked = Int2Bln(GetWordRegisterValue(DeviceIndex, SugarloafR0RegisterList.SugarloafR0.L1_DIODE_EMU_X2))
        chkLoop2AutoPsMode.Checked = Int2Bln(GetWordRegisterValue(DeviceIndex, SugarloafR0RegisterList.SugarloafR0.L1_AUTO_PS_MODE))
        SetValue(nudLoop2OffTimeAdj, GetWordRegisterValue(DeviceIndex, SugarloafR0RegisterList.SugarloafR0.L1_DE_OFF_TIME_ADJ))
        SetValue(nudLoop2DePw, GetWordRegisterValue(DeviceIndex, SugarloafR0RegisterList.SugarloafR0.L1_DIODE_EMU_PW))
        SetValue(nudLoop2DeThresh, GetWordRegisterValue(DeviceIndex, SugarloafR0RegisterList.SugarloafR0.L1_DIODE_EMU_THRESH))
        SetValue(nudLoop2NiThresh, GetWordRegisterValue(DeviceIndex, SugarloafR0RegisterList.SugarloafR0.L1_INDUCTOR_NI_THRESH))
        SetValue(nudLoop2LeTh, GetWordRegisterValue(DeviceIndex, SugarloafR0RegisterList.SugarloafR0.L1_LE_TH))
        tkbLoop2Phase1Thresh.Value = GetWordRegisterValue(DeviceIndex, SugarloafR0RegisterList.SugarloafR0.LOOP_2_PHASE1_THRESH)
        tkbLoop2Phase2Delta.Value = GetWordRegisterValue(DeviceIndex, SugarloafR0RegisterList.SugarloafR0.LOOP_2_PHASE2_DELTA)
        tkbLoop2Phase3Delta.Value = GetWordRegisterValue(DeviceIndex, SugarloafR0RegisterList.SugarloafR0.LOOP_2_PHASE2_DELTA)

        ' Both helpers run only after every control has been loaded from the registers.
        DisplayPhaseShedding()
        UpdateDisplayThreshold()
        ' The "0.000" format always shows three decimals, so a voltage of 1.2 is displayed as
        ' "Vout = 1.200 V".
        lblLoop1Vin.Text = "Vin = " & Format(loop1Vin, "0.000") & " V"
        lblLoop1Vout.Text = "Vout = " & Format(loop1Vout, "0.000") & " V"
        lblLoop2Vin.Text = "Vin = " & Format(loop2Vin, "0.000") & " V"
        lblLoop2Vout.Text = "Vout = " & Format(loop2Vout, "0.000") & " V"
    End Sub

End Class
