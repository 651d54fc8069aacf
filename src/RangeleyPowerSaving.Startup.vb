' Prepares the power-saving form for the device at SelectedDeviceIndex when it loads. It retitles
' and rearranges the window, caches each loop's input and output voltage on the form, and copies
' the device's loop register values into the checkboxes, numeric boxes and trackbars. Loop 2 is
' filled only when that loop has phases. The phase-shedding and threshold displays are refreshed
' only after all those values are in place, and the voltage labels are written last.
Partial Public Class RangeleyPowerSaving
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Every value here comes from the Device entry at SelectedDeviceIndex, so that index must be
    ''' valid before the form is shown.
    ''' </summary>
    Private Sub PowerSavingForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = Device(SelectedDeviceIndex).PartNumber.ToString & " Power Saving"
        lblDriverType.Visible = False
        grpLoop1DE.BackgroundImage = My.Resources.DE_TriState
        grpLoop2DE.BackgroundImage = My.Resources.DE_TriState

        ' Adjust some input levels
        lblLoop1PulseOn.Location = New Point(141, 40)
        ' The loop 1 and loop 2 groups use the same coordinates, so the pulse-width label, numeric
        ' box and units label line up identically in both groups.
        nudLoop1DePw.Location = New Point(144, 58)
        lblLoop1DePw.Location = New Point(165, 61)
        lblLoop2PulseOn.Location = New Point(141, 40)
        nudLoop2DePw.Location = New Point(144, 58)
        lblLoop2DePw.Location = New Point(165, 61)

        ' Store the voltage levels
        loop1Vout = Device(SelectedDeviceIndex).LoopNumber(0)(2)
        ' Index 0 of the loop data holds Vin and index 2 holds Vout, going by the variables they
        ' fill.
        loop1Vin = Device(SelectedDeviceIndex).LoopNumber(0)(0)
        ' Falls back to the loop's numeric inputs only when both values are zero. With Vin 12 and
        ' Vout 0, for example, both stored values are kept as they are.
        If loop1Vin = 0 And loop1Vout = 0 Then
            loop1Vin = Device(SelectedDeviceIndex).LoopNumber(0).nudVin
            loop1Vout = Device(SelectedDeviceIndex).LoopNumber(0).nudVout
        End If
        loop2Vout = Device(SelectedDeviceIndex).LoopNumber(1)(2)
        loop2Vin = Device(SelectedDeviceIndex).LoopNumber(1)(0)
        If loop2Vin = 0 And loop2Vout = 0 Then
            loop2Vin = Device(SelectedDeviceIndex).LoopNumber(1).nudVin
            loop2Vout = Device(SelectedDeviceIndex).LoopNumber(1).nudVout
        End If


        ' Load existing data to visible controls
        chkLoop1DoubleDEPulseWidth.Checked = Int2Bln(GetWordRegisterValue(SelectedDeviceIndex, Rangeley.L0_DIODE_EMU_X2))
        ' Loop 1 controls are always filled from the L0 registers, whatever the loop's phase
        ' count.
        SetValue(nudLoop1OffTimeAdj, GetWordRegisterValue(SelectedDeviceIndex, Rangeley.L0_DE_OFF_TIME_ADJ))
        SetValue(nudLoop1DePw, GetWordRegisterValue(SelectedDeviceIndex, Rangeley.L0_DIODE_EMU_PW))
        SetValue(nudLoop1DeThresh, GetWordRegisterValue(SelectedDeviceIndex, Rangeley.L0_DIODE_EMU_THRESH))
        chkLoop1AutoPsMode.Checked = Int2Bln(GetWordRegisterValue(SelectedDeviceIndex, Rangeley.L0_AUTO_PS_MODE))
        SetValue(nudLoop1NiThresh, GetWordRegisterValue(SelectedDeviceIndex, Rangeley.L0_INDUCTOR_NI_THRESH))
        SetValue(nudLoop1LeTh, GetWordRegisterValue(SelectedDeviceIndex, Rangeley.L0_LE_TH))
        ' Assigning TrackBar.Value outside the bar's Minimum to Maximum raises an exception, so
        ' each register value must fit its bar's range.
        tkbLoop1Phase1Thresh.Value = GetWordRegisterValue(SelectedDeviceIndex, Rangeley.LOOP_1_PHASE1_THRESH)
        tkbLoop1Phase2Delta.Value = GetWordRegisterValue(SelectedDeviceIndex, Rangeley.LOOP_1_PHASE2_DELTA)
        tkbLoop1Phase3Delta.Value = GetWordRegisterValue(SelectedDeviceIndex, Rangeley.LOOP_1_PHASE3_DELTA)
        tkbLoop1Phase4Delta.Value = GetWordRegisterValue(SelectedDeviceIndex, Rangeley.LOOP_1_PHASE4_DELTA)
        tkbLoop1Phase5Delta.Value = GetWordRegisterValue(SelectedDeviceIndex, Rangeley.LOOP_1_PHASE5_DELTA)
        tkbLoop1Phase6Delta.Value = GetWordRegisterValue(SelectedDeviceIndex, Rangeley.LOOP_1_PHASE6_DELTA)
        tkbLoop1Phase7Delta.Value = GetWordRegisterValue(SelectedDeviceIndex, Rangeley.LOOP_1_PHASE6_DELTA)

        ' When loop 2 has no phases, its two groups are disabled and their controls are not read
        ' from the device.
        If Device(SelectedDeviceIndex).LoopNumber(1).NumberOfPhases > 0 Then
            grpLoop2DE.Enabled = True
            grpLoop2PS.Enabled = True
            chkLoop2DoubleDEPulseWidth.Checked = Int2Bln(GetWordRegisterValue(SelectedDeviceIndex, Rangeley.L1_DIODE_EMU_X2))
            SetValue(nudLoop2OffTimeAdj, GetWordRegisterValue(SelectedDeviceIndex, Rangeley.L1_DE_OFF_TIME_ADJ))
            SetValue(nudLoop2DePw, GetWordRegisterValue(SelectedDeviceIndex, Rangeley.L1_DIODE_EMU_PW))
            SetValue(nudLoop2DeThresh, GetWordRegisterValue(SelectedDeviceIndex, Rangeley.L1_DIODE_EMU_THRESH))
            chkLoop2AutoPsMode.Checked = Int2Bln(GetWordRegisterValue(SelectedDeviceIndex, Rangeley.L1_AUTO_PS_MODE))
            SetValue(nudLoop2NiThresh, GetWordRegisterValue(SelectedDeviceIndex, Rangeley.L1_INDUCTOR_NI_THRESH))
            SetValue(nudLoop2LeTh, GetWordRegisterValue(SelectedDeviceIndex, Rangeley.L1_LE_TH))
            tkbLoop2Phase1Thresh.Value = GetWordRegisterValue(SelectedDeviceIndex, Rangeley.LOOP_2_PHASE1_THRESH)
            tkbLoop2Phase2Delta.Value = GetWordRegisterValue(SelectedDeviceIndex, Rangeley.LOOP_2_PHASE2_DELTA)
            tkbLoop2Phase3Delta.Value = GetWordRegisterValue(SelectedDeviceIndex, Rangeley.LOOP_2_PHASE2_DELTA)
        Else
            grpLoop2DE.Enabled = False
            grpLoop2PS.Enabled = False
        End If

        ' Display phase shedding data
        DisplayPhaseShedding()
        UpdateDisplayThreshold()

        ' The "0.000" format always shows three decimals, so a Vin of 1.8 is displayed as "Vin =
        ' 1.800 V".
        lblLoop1Vin.Text = "Vin = " & Format(loop1Vin, "0.000") & " V"
        lblLoop1Vout.Text = "Vout = " & Format(loop1Vout, "0.000") & " V"
        lblLoop2Vin.Text = "Vin = " & Format(loop2Vin, "0.000") & " V"
        lblLoop2Vout.Text = "Vout = " & Format(loop2Vout, "0.000") & " V"

    End Sub

End Class
