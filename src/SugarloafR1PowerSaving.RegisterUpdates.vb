' Partial form class that shows power-saving settings for two loops as unit-converted labels and,
' on Apply or OK, writes the control values into the selected device's register list and then over
' I2C. Every threshold trackbar's Scroll handler re-runs UpdateDisplayThreshold, which first
' forces the later phase deltas to copy one slider per loop and then redraws all cumulative
' threshold labels. Each numeric up-down's ValueChanged handler converts its raw code into a label
' in ns, mV or A. UpdateRegister uses the status strip's back colour as a busy flag. The
' double-pulse-width checkboxes rescale the pulse-width label by parsing its own text, so they
' rely on that label holding a number, a space and then "ns".
Partial Public Class SugarloafR1PowerSaving
    Inherits Form


#Region "Update graph"

    ''' <summary>
    ''' Recomputes every threshold label from the current trackbar positions. The copy steps come
    ''' first so that the later phases share one delta before the sums are taken. Because the labels
    ''' below read those copied values, moving the copies after the label code would show stale
    ''' amps. WinForms raises Scroll only on mouse or keyboard moves, so setting Value here does not
    ''' call this method again.
    ''' </summary>
    Private Sub UpdateDisplayThreshold()
        'Update Ths trackbar offset
        tkbLoop1Phase7Delta.Value = tkbLoop1Phase6Delta.Value
        ' Loop 1 phases 7 to 15 always end up equal to phase 6, so a user move on any of them is
        ' overwritten on the next recompute.
        tkbLoop1Phase8Delta.Value = tkbLoop1Phase6Delta.Value
        tkbLoop1Phase9Delta.Value = tkbLoop1Phase6Delta.Value
        tkbLoop1Phase10Delta.Value = tkbLoop1Phase6Delta.Value
        tkbLoop1Phase11Delta.Value = tkbLoop1Phase6Delta.Value
        tkbLoop1Phase12Delta.Value = tkbLoop1Phase6Delta.Value
        tkbLoop1Phase13Delta.Value = tkbLoop1Phase6Delta.Value
        tkbLoop1Phase14Delta.Value = tkbLoop1Phase6Delta.Value
        tkbLoop1Phase15Delta.Value = tkbLoop1Phase6Delta.Value

        ' Loop 2 phases 3 to 7 are tied to phase 2 in the same way.
        tkbLoop2Phase3Delta.Value = tkbLoop2Phase2Delta.Value
        tkbLoop2Phase4Delta.Value = tkbLoop2Phase2Delta.Value
        tkbLoop2Phase5Delta.Value = tkbLoop2Phase2Delta.Value
        tkbLoop2Phase6Delta.Value = tkbLoop2Phase2Delta.Value
        tkbLoop2Phase7Delta.Value = tkbLoop2Phase2Delta.Value

        'Loop1
        'Update label for the threshold
        lblLoop1Phase1Thresh.Text = ((tkbLoop1Phase1Thresh.Value * 2) - 3).ToString() + " A"
        ' Each label shows the running sum of the phase 1 threshold and every delta up to that
        ' phase, times 2, minus 3 amps. For example, threshold 5 and phase 2 delta 3 give (8*2)-3
        ' = 13 A, while phase 1 alone shows 5*2-3 = 7 A. A sum of 0 displays -3 A.
        lblLoop1Phase2Delta.Text = (((tkbLoop1Phase1Thresh.Value + tkbLoop1Phase2Delta.Value) * 2) - 3).ToString() + " A"
        lblLoop1Phase3Delta.Text = (((tkbLoop1Phase1Thresh.Value + tkbLoop1Phase2Delta.Value + tkbLoop1Phase3Delta.Value) * 2) - 3).ToString() + " A"
        lblLoop1Phase4Delta.Text = (((tkbLoop1Phase1Thresh.Value + tkbLoop1Phase2Delta.Value + tkbLoop1Phase3Delta.Value + tkbLoop1Phase4Delta.Value) * 2) - 3).ToString() + " A"
        lblLoop1Phase5Delta.Text = (((tkbLoop1Phase1Thresh.Value + tkbLoop1Phase2Delta.Value + tkbLoop1Phase3Delta.Value + tkbLoop1Phase4Delta.Value + tkbLoop1Phase5Delta.Value) * 2) - 3).ToString() + " A"
        lblLoop1Phase6Delta.Text = (((tkbLoop1Phase1Thresh.Value + tkbLoop1Phase2Delta.Value + tkbLoop1Phase3Delta.Value + tkbLoop1Phase4Delta.Value + tkbLoop1Phase5Delta.Value + tkbLoop1Phase6Delta.Value) * 2) - 3).ToString() + " A"
        ' From phase 7 onward every delta equals phase 6's delta, so each label is 2 times that
        ' delta amps above the previous one. With a delta of 2, for instance, each step adds 4 A.
        lblLoop1Phase7Delta.Text = (((tkbLoop1Phase1Thresh.Value + tkbLoop1Phase2Delta.Value + tkbLoop1Phase3Delta.Value + tkbLoop1Phase4Delta.Value + tkbLoop1Phase5Delta.Value + tkbLoop1Phase6Delta.Value + tkbLoop1Phase7Delta.Value) * 2) - 3).ToString() + " A"
        lblLoop1Phase8Delta.Text = (((tkbLoop1Phase1Thresh.Value + tkbLoop1Phase2Delta.Value + tkbLoop1Phase3Delta.Value + tkbLoop1Phase4Delta.Value + tkbLoop1Phase5Delta.Value + tkbLoop1Phase6Delta.Value + tkbLoop1Phase7Delta.Value + tkbLoop1Phase8Delta.Value) * 2) - 3).ToString() + " A"
        lblLoop1Phase8Delta.Text = (((tkbLoop1Phase1Thresh.Value + tkbLoop1Phase2Delta.Value + tkbLoop1Phase3Delta.Value + tkbLoop1Phase4Delta.Value + tkbLoop1Phase5Delta.Value + tkbLoop1Phase6Delta.Value + tkbLoop1Phase7Delta.Value + tkbLoop1Phase8Delta.Value) * 2) - 3).ToString() + " A"
        lblLoop1Phase9Delta.Text = (((tkbLoop1Phase1Thresh.Value + tkbLoop1Phase2Delta.Value + tkbLoop1Phase3Delta.Value + tkbLoop1Phase4Delta.Value + tkbLoop1Phase5Delta.Value + tkbLoop1Phase6Delta.Value + tkbLoop1Phase7Delta.Value + tkbLoop1Phase8Delta.Value + tkbLoop1Phase9Delta.Value) * 2) - 3).ToString() + " A"
        lblLoop1Phase10Delta.Text = (((tkbLoop1Phase1Thresh.Value + tkbLoop1Phase2Delta.Value + tkbLoop1Phase3Delta.Value + tkbLoop1Phase4Delta.Value + tkbLoop1Phase5Delta.Value + tkbLoop1Phase6Delta.Value + tkbLoop1Phase7Delta.Value + tkbLoop1Phase8Delta.Value + tkbLoop1Phase9Delta.Value + tkbLoop1Phase10Delta.Value) * 2) - 3).ToString() + " A"
        lblLoop1Phase11Delta.Text = (((tkbLoop1Phase1Thresh.Value + tkbLoop1Phase2Delta.Value + tkbLoop1Phase3Delta.Value + tkbLoop1Phase4Delta.Value + tkbLoop1Phase5Delta.Value + tkbLoop1Phase6Delta.Value + tkbLoop1Phase7Delta.Value + tkbLoop1Phase8Delta.Value + tkbLoop1Phase9Delta.Value + tkbLoop1Phase10Delta.Value + tkbLoop1Phase11Delta.Value) * 2) - 3).ToString() + " A"
        lblLoop1Phase12Delta.Text = (((tkbLoop1Phase1Thresh.Value + tkbLoop1Phase2Delta.Value + tkbLoop1Phase3Delta.Value + tkbLoop1Phase4Delta.Value + tkbLoop1Phase5Delta.Value + tkbLoop1Phase6Delta.Value + tkbLoop1Phase7Delta.Value + tkbLoop1Phase8Delta.Value + tkbLoop1Phase9Delta.Value + tkbLoop1Phase10Delta.Value + tkbLoop1Phase11Delta.Value + tkbLoop1Phase12Delta.Value) * 2) - 3).ToString() + " A"
        lblLoop1Phase13Delta.Text = (((tkbLoop1Phase1Thresh.Value + tkbLoop1Phase2Delta.Value + tkbLoop1Phase3Delta.Value + tkbLoop1Phase4Delta.Value + tkbLoop1Phase5Delta.Value + tkbLoop1Phase6Delta.Value + tkbLoop1Phase7Delta.Value + tkbLoop1Phase8Delta.Value + tkbLoop1Phase9Delta.Value + tkbLoop1Phase10Delta.Value + tkbLoop1Phase11Delta.Value + tkbLoop1Phase12Delta.Value + tkbLoop1Phase13Delta.Value) * 2) - 3).ToString() + " A"
        lblLoop1Phase14Delta.Text = (((tkbLoop1Phase1Thresh.Value + tkbLoop1Phase2Delta.Value + tkbLoop1Phase3Delta.Value + tkbLoop1Phase4Delta.Value + tkbLoop1Phase5Delta.Value + tkbLoop1Phase6Delta.Value + tkbLoop1Phase7Delta.Value + tkbLoop1Phase8Delta.Value + tkbLoop1Phase9Delta.Value + tkbLoop1Phase10Delta.Value + tkbLoop1Phase11Delta.Value + tkbLoop1Phase12Delta.Value + tkbLoop1Phase13Delta.Value + tkbLoop1Phase14Delta.Value) * 2) - 3).ToString() + " A"
        lblLoop1Phase15Delta.Text = (((tkbLoop1Phase1Thresh.Value + tkbLoop1Phase2Delta.Value + tkbLoop1Phase3Delta.Value + tkbLoop1Phase4Delta.Value + tkbLoop1Phase5Delta.Value + tkbLoop1Phase6Delta.Value + tkbLoop1Phase7Delta.Value + tkbLoop1Phase8Delta.Value + tkbLoop1Phase9Delta.Value + tkbLoop1Phase10Delta.Value + tkbLoop1Phase11Delta.Value + tkbLoop1Phase12Delta.Value + tkbLoop1Phase13Delta.Value + tkbLoop1Phase14Delta.Value + tkbLoop1Phase15Delta.Value) * 2) - 3).ToString() + " A"

        'Loop2
        'Update label for the threshold
        lblLoop2Phase1Thresh.Text = ((tkbLoop2Phase1Thresh.Value * 2) - 3).ToString() + " A"
        ' Same cumulative formula as loop 1, using loop 2's own threshold. Phases 3 to 7 mirror
        ' phase 2, so they step up by 2 times phase 2's delta amps each.
        lblLoop2Phase2Delta.Text = (((tkbLoop2Phase1Thresh.Value + tkbLoop2Phase2Delta.Value) * 2) - 3).ToString() + " A"
        lblLoop2Phase3Delta.Text = (((tkbLoop2Phase1Thresh.Value + tkbLoop2Phase2Delta.Value + tkbLoop2Phase3Delta.Value) * 2) - 3).ToString() + " A"
        lblLoop2Phase4Delta.Text = (((tkbLoop2Phase1Thresh.Value + tkbLoop2Phase2Delta.Value + tkbLoop2Phase3Delta.Value + tkbLoop2Phase4Delta.Value) * 2) - 3).ToString() + " A"
        lblLoop2Phase5Delta.Text = (((tkbLoop2Phase1Thresh.Value + tkbLoop2Phase2Delta.Value + tkbLoop2Phase3Delta.Value + tkbLoop2Phase4Delta.Value + tkbLoop2Phase5Delta.Value) * 2) - 3).ToString() + " A"
        lblLoop2Phase6Delta.Text = (((tkbLoop2Phase1Thresh.Value + tkbLoop2Phase2Delta.Value + tkbLoop2Phase3Delta.Value + tkbLoop2Phase4Delta.Value + tkbLoop2Phase5Delta.Value + tkbLoop2Phase6Delta.Value) * 2) - 3).ToString() + " A"
        lblLoop2Phase7Delta.Text = (((tkbLoop2Phase1Thresh.Value + tkbLoop2Phase2Delta.Value + tkbLoop2Phase3Delta.Value + tkbLoop2Phase4Delta.Value + tkbLoop2Phase5Delta.Value + tkbLoop2Phase6Delta.Value + tkbLoop2Phase7Delta.Value) * 2) - 3).ToString() + " A"

    End Sub

#End Region


#Region "Update Register"

    ''' <summary>
    ''' Copies the control values into the register list for SelectedDeviceIndex, then pushes them
    ''' to hardware only when I2C is enabled. The orange back colour marks a write in progress: if
    ''' it is already orange the whole call is skipped, and it is reset to white at the end.
    ''' </summary>
    Private Sub UpdateRegister()
        If tssMessage.BackColor <> Color.Orange Then
            tssMessage.BackColor = Color.Orange
            '----------------------------------------------------------------------------------------------------------------------------------------------------
            '  Add commands to write loops or registers
            '----------------------------------------------------------------------------------------------------------------------------------------------------
            'Loop 1
            UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L0_DIODE_EMU_X2, Bln2Int(chkLoop1DoubleDEPulseWidth.Checked))
            UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L0_AUTO_PS_MODE, Bln2Int(chkLoop1AutoPsMode.Checked))
            UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L0_DE_OFF_TIME_ADJ, nudLoop1OffTimeAdj.Value)
            UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L0_DIODE_EMU_PW, nudLoop1DePw.Value)
            UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L0_DIODE_EMU_THRESH, nudLoop1DeThresh.Value)
            UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L0_INDUCTOR_NI_THRESH, nudLoop1NiThresh.Value)
            UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L0_LE_TH, nudLoop1LeTh.Value)
            ' Raw trackbar positions are written, not the amp values shown in the labels. For loop
            ' 1, only the threshold and the phase 2 to 6 deltas are written here; phases 7 to 15
            ' mirror phase 6 on screen.
            UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.LOOP_1_PHASE1_THRESH, tkbLoop1Phase1Thresh.Value)
            UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.LOOP_1_PHASE2_DELTA, tkbLoop1Phase2Delta.Value)
            UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.LOOP_1_PHASE3_DELTA, tkbLoop1Phase3Delta.Value)
            UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.LOOP_1_PHASE4_DELTA, tkbLoop1Phase4Delta.Value)
            UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.LOOP_1_PHASE5_DELTA, tkbLoop1Phase5Delta.Value)
            UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.LOOP_1_PHASE6_DELTA, tkbLoop1Phase6Delta.Value)
            'Loop 2
            UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L1_DIODE_EMU_X2, Bln2Int(chkLoop2DoubleDEPulseWidth.Checked))
            UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L1_AUTO_PS_MODE, Bln2Int(chkLoop2AutoPsMode.Checked))
            UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L1_DE_OFF_TIME_ADJ, nudLoop2OffTimeAdj.Value)
            UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L1_DIODE_EMU_PW, nudLoop2DePw.Value)
            UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L1_DIODE_EMU_THRESH, nudLoop2DeThresh.Value)
            UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L1_INDUCTOR_NI_THRESH, nudLoop2NiThresh.Value)
            UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.L1_LE_TH, nudLoop2LeTh.Value)
            ' Loop 2 writes only its threshold and the phase 2 delta; phases 3 to 7 mirror phase 2
            ' on screen.
            UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.LOOP_2_PHASE1_THRESH, tkbLoop2Phase1Thresh.Value)
            UpdateWordRegisterValue(SelectedDeviceIndex, SugarloafR1RegisterList.SugarloafR1.LOOP_2_PHASE2_DELTA, tkbLoop2Phase2Delta.Value)

            'i2c_write
            If (Device(SelectedDeviceIndex).i2cOK = DeviceI2cStatus.I2cEnabled) Then
                ' The result code picks the message: 0 shows "Ready" in black, -1 points to the
                ' USB cable, and any other value points to supply and I2C address. All three
                ' messages go to MainForm's status strip, not this form's.
                Dim result As Integer = i2cWriteSugarloafR1Device()
                If result = 0 Then
                    If result = 0 Then
                        With MainForm
                            .tssMessage.Text = "Ready"
                            .tssMessage.ForeColor = Color.Black
                        End With
                    ElseIf result = -1 Then
                        With MainForm
                            .tssMessage.Text = "Check USB cable connections"
                            .tssMessage.ForeColor = Color.Red
                        End With
                    Else
                        With MainForm
                            .tssMessage.Text = "Check device 3.3V and i2c connection/address"
                            .tssMessage.ForeColor = Color.Red
                        End With
                    End If
                ElseIf result = -1 Then
                    With MainForm
                        .tssMessage.Text = "Check USB cable connections"
                        .tssMessage.ForeColor = Color.Red
                    End With
                Else
                    With MainForm
                        .tssMessage.Text = "Check device 3.3V and i2c connection/address"
                        .tssMessage.ForeColor = Color.Red
                    End With
                End If
            End If

            ' Clears the busy marker so the next Apply or OK can run.
            tssMessage.BackColor = Color.White
        End If
    End Sub

    ''' <summary>
    ''' Writes the settings and keeps the form open.
    ''' </summary>
    Private Sub btnApply_Click(sender As Object, e As EventArgs) Handles btnApply.Click
        UpdateRegister()
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' The form closes even if the write reports an error. The outcome is shown only in the
        ' main form's status text.
        UpdateRegister()
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' Closes without writing. The registers keep whatever the last Apply wrote.
        Me.Close()
    End Sub

    Private Sub btnHelp_Click(sender As Object, e As EventArgs) Handles btnHelp.Click
        Try
            ' The relative path is resolved against the process's current directory, and
            ' Process.Start opens the document with its associated application. Any exception,
            ' such as a missing file or no associated reader, shows the message box instead.
            Process.Start(".\Help\Sugarloaf\DesignTools\HF_DT_PowerSaving.pdf") 'Open the help file by defaut PDF reader
        Catch ex As Exception
            MsgBox("Help file is missing")
        End Try
    End Sub

    ''' <summary>
    ''' Each scroll handler redraws all labels, not just its own, because every later label includes
    ''' this slider in its sum.
    ''' </summary>
    Private Sub tkbLoop1Phase1Thresh_Scroll(sender As Object, e As EventArgs) Handles tkbLoop1Phase1Thresh.Scroll
        UpdateDisplayThreshold()
    End Sub

    Private Sub tkbLoop1Phase2Delta_Scroll(sender As Object, e As EventArgs) Handles tkbLoop1Phase2Delta.Scroll
        UpdateDisplayThreshold()
    End Sub

    Private Sub tkbLoop1Phase3Delta_Scroll(sender As Object, e As EventArgs) Handles tkbLoop1Phase3Delta.Scroll
        UpdateDisplayThreshold()
    End Sub

    Private Sub tkbLoop1Phase4Delta_Scroll(sender As Object, e As EventArgs) Handles tkbLoop1Phase4Delta.Scroll
        UpdateDisplayThreshold()
    End Sub

    Private Sub tkbLoop1Phase5Delta_Scroll(sender As Object, e As EventArgs) Handles tkbLoop1Phase5Delta.Scroll
        UpdateDisplayThreshold()
    End Sub

    Private Sub tkbLoop1Phase6Delta_Scroll(sender As Object, e As EventArgs) Handles tkbLoop1Phase6Delta.Scroll
        UpdateDisplayThreshold()
    End Sub

    ''' <summary>
    ''' Phase 7 is tied to phase 6, so dragging it triggers a recompute that snaps it back to phase
    ''' 6's value before the labels are drawn.
    ''' </summary>
    Private Sub tkbLoop1Phase7Delta_Scroll(sender As Object, e As EventArgs) Handles tkbLoop1Phase7Delta.Scroll
        UpdateDisplayThreshold()
    End Sub

    Private Sub tkbLoop2Phase1Thresh_Scroll(sender As Object, e As EventArgs) Handles tkbLoop2Phase1Thresh.Scroll
        UpdateDisplayThreshold()
    End Sub

    Private Sub tkbLoop2Phase2Delta_Scroll(sender As Object, e As EventArgs) Handles tkbLoop2Phase2Delta.Scroll
        UpdateDisplayThreshold()
    End Sub

    ''' <summary>
    ''' Phase 3 is reset to loop 2's phase 2 delta during the recompute, so moving it directly has
    ''' no lasting effect.
    ''' </summary>
    Private Sub tkbLoop2Phase3Delta_Scroll(sender As Object, e As EventArgs) Handles tkbLoop2Phase3Delta.Scroll
        UpdateDisplayThreshold()
    End Sub

    ''' <summary>
    ''' Phase 4 also snaps back to loop 2's phase 2 delta.
    ''' </summary>
    Private Sub tkbLoop2Phase4Delta_Scroll(sender As Object, e As EventArgs) Handles tkbLoop2Phase4Delta.Scroll
        UpdateDisplayThreshold()
    End Sub


    'Update labels
    Private Sub nudLoop1DeOffAdj_ValueChanged(sender As Object, e As EventArgs) Handles nudLoop1OffTimeAdj.ValueChanged
        ' Each code step is 62.5 ns; for example, a code of 4 shows 250 ns.
        lblLoop1OffTimeAdj.Text = (nudLoop1OffTimeAdj.Value * 62.5).ToString() + " ns"
    End Sub

    ''' <summary>
    ''' Reads the measured Vout and Vin for loop 1 into the form-level fields loop1Vout and loop1Vin
    ''' before computing the pulse width.
    ''' </summary>
    Private Sub nudLoop1DePw_ValueChanged(sender As Object, e As EventArgs) Handles nudLoop1DePw.ValueChanged
        'Load the measured Vin and Vout
        loop1Vout = Device(SelectedDeviceIndex).LoopNumber(LoopNumber.Loop1)(LoopArrayIndex.iVout)
        loop1Vin = Device(SelectedDeviceIndex).LoopNumber(LoopNumber.Loop1)(LoopArrayIndex.iVin)

        'Use the default value Vin or Vout if the measured are at 0
        If (loop1Vin = 0 And loop1Vout = 0) Then
            ' The spinner defaults replace the measured voltages only when both readings are zero.
            ' If just one is zero, the measured pair is kept.
            loop1Vin = Device(SelectedDeviceIndex).LoopNumber(LoopNumber.Loop1).nudVin
            loop1Vout = Device(SelectedDeviceIndex).LoopNumber(LoopNumber.Loop1).nudVout
        End If

        ' Convert the register to a binary string
        Dim DePwBin As String = Int2Bin(Convert.ToInt32(nudLoop1DePw.Value), 3).ToString
        ' Convert to decimal equivalent
        Dim DePwInt As Single
        ' The 3-bit code is split into its top bit e and its lower two bits m, giving the
        ' multiplier 4 + m*2^e. For example, code 6 is "110", so e=1, m=2 and the multiplier is 8.
        ' It is then scaled by sqrt(Vout/(Vin*(Vin-Vout))) and the two constants. With Vin 12 and
        ' Vout 1 this gives 8*0.08704*11.49*20.83, about 166.65 ns. When Vin equals Vout the
        ' denominator is zero, and no finite width results.
        DePwInt = (4 + Bin2Int(DePwBin.Substring(1, 2), False) * (Math.Pow(2, Bin2Int(DePwBin.Substring(0, 1), False)))) * (Math.Sqrt(loop1Vout / (loop1Vin * (loop1Vin - loop1Vout)))) * 11.49 * 20.83   '11.49n: emulation delay, 20.83ns: Clock 48MHz
        ' Check if double the pulse width
        If (chkLoop1DoubleDEPulseWidth.Checked) Then DePwInt *= 2.0
        ' The "number space ns" format matters because the checkbox handler later parses this text
        ' back into a number.
        lblLoop1DePw.Text = Format(DePwInt, "0.00") + " ns"

    End Sub

    Private Sub nudLoop1DeThresh_ValueChanged(sender As Object, e As EventArgs) Handles nudLoop1DeThresh.ValueChanged
        ' Convert to decimal equivalent
        lblLoop1DeThresh.Text = (nudLoop1DeThresh.Value * 4).ToString() + " mV"
    End Sub

    ''' <summary>
    ''' Code 15 is treated as a special "Disabled" setting. Any other code shows (code+2)*4 mV; for
    ''' example, 3 shows 20 mV.
    ''' </summary>
    Private Sub nudLoop1LeTh_ValueChanged(sender As Object, e As EventArgs) Handles nudLoop1LeTh.ValueChanged
        ' Convert to decimal equivalent
        If nudLoop1LeTh.Value = 15 Then
            lblLoop1LeTh.Text = "Disabled"
        Else
            lblLoop1LeTh.Text = ((nudLoop1LeTh.Value + 2) * 4).ToString + " mV"
        End If
    End Sub

    Private Sub nudLoop1NiThresh_ValueChanged(sender As Object, e As EventArgs) Handles nudLoop1NiThresh.ValueChanged
        ' Each code step is 0.25 A; for example, 6 shows 1.5 A.
        lblLoop1NiThresh.Text = (nudLoop1NiThresh.Value * 0.25).ToString + " A"
    End Sub

    Private Sub nudLoop2DeOffAdj_ValueChanged(sender As Object, e As EventArgs) Handles nudLoop2OffTimeAdj.ValueChanged
        ' Same 62.5 ns per step as loop 1.
        lblLoop2OffTimeAdj.Text = (nudLoop2OffTimeAdj.Value * 62.5).ToString() + " ns"
    End Sub

    ''' <summary>
    ''' Same pulse-width calculation as loop 1, using loop 2's measured voltages, spinner defaults
    ''' and checkbox.
    ''' </summary>
    Private Sub nudLoop2DePw_ValueChanged(sender As Object, e As EventArgs) Handles nudLoop2DePw.ValueChanged
        'Load the measured Vin and Vout
        loop2Vout = Device(SelectedDeviceIndex).LoopNumber(LoopNumber.Loop2)(LoopArrayIndex.iVout)
        loop2Vin = Device(SelectedDeviceIndex).LoopNumber(LoopNumber.Loop2)(LoopArrayIndex.iVin)

        'Use the default value Vin or Vout if the measured are at 0
        If (loop2Vin = 0 And loop2Vout = 0) Then
            ' Defaults are used only when both loop 2 readings are zero.
            loop2Vin = Device(SelectedDeviceIndex).LoopNumber(LoopNumber.Loop2).nudVin
            loop2Vout = Device(SelectedDeviceIndex).LoopNumber(LoopNumber.Loop2).nudVout
        End If

        ' Convert the register to a binary string
        Dim DePwBin As String = Int2Bin(Convert.ToInt32(nudLoop2DePw.Value), 3).ToString
        ' Convert to decimal equivalent
        Dim DePwInt As Single
        ' Same mantissa and exponent split of the 3-bit code and the same voltage scaling as loop
        ' 1.
        DePwInt = (4 + Bin2Int(DePwBin.Substring(1, 2), False) * (Math.Pow(2, Bin2Int(DePwBin.Substring(0, 1), False)))) * (Math.Sqrt(loop2Vout / (loop2Vin * (loop2Vin - loop2Vout)))) * 11.49 * 20.83   '11.49n: emulation delay, 20.83ns: Clock 48MHz
        ' Check if double the pulse width
        If (chkLoop2DoubleDEPulseWidth.Checked) Then DePwInt *= 2.0
        lblLoop2DePw.Text = Format(DePwInt, "0.00") + " ns"
    End Sub

    Private Sub nudLoop2DeThresh_ValueChanged(sender As Object, e As EventArgs) Handles nudLoop2DeThresh.ValueChanged
        ' Convert to decimal equivalent
        lblLoop2DeThresh.Text = (nudLoop2DeThresh.Value * 4).ToString + " mV"
    End Sub

    Private Sub nudLoop2LeTh_ValueChanged(sender As Object, e As EventArgs) Handles nudLoop2LeTh.ValueChanged
        ' Convert to decimal equivalent
        If (nudLoop2LeTh.Value = 15) Then
            lblLoop2LeTh.Text = "Disabled"
        Else
            lblLoop2LeTh.Text = ((nudLoop2LeTh.Value + 2) * 4).ToString + " mV"
        End If
    End Sub

    Private Sub nudLoop2NiThresh_ValueChanged(sender As Object, e As EventArgs) Handles nudLoop2NiThresh.ValueChanged
        ' Each code step is 0.25 A.
        lblLoop2NiThresh.Text = (nudLoop2NiThresh.Value * 0.25).ToString + " A"
    End Sub

#End Region


#Region "Parameters changes"

    ''' <summary>
    ''' Rescales the existing label rather than recomputing it. The text before the first space is
    ''' parsed, then doubled when checked or halved when cleared; for example, 166.65 ns becomes
    ''' 333.30 ns and back. This stays in step with the spinner handler only while the label was
    ''' last written by one of these two paths.
    ''' </summary>
    Private Sub chkLoop1DoubleDEPulseWidth_CheckedChanged(sender As Object, e As EventArgs) Handles chkLoop1DoubleDEPulseWidth.CheckedChanged
        If chkLoop1DoubleDEPulseWidth.Checked Then
            Dim tDePulseWidth As Single = CSng(lblLoop1DePw.Text.Substring(0, lblLoop1DePw.Text.IndexOf(" ") + 1)) * 2
            lblLoop1DePw.Text = Format(tDePulseWidth, "#.00") + " ns"
        Else
            Dim tDePulseWidth As Single = CSng(lblLoop1DePw.Text.Substring(0, lblLoop1DePw.Text.IndexOf(" ") + 1)) / 2
            lblLoop1DePw.Text = Format(tDePulseWidth, "#.00") + " ns"
        End If
    End Sub

    ''' <summary>
    ''' Same parse-and-rescale of the loop 2 pulse-width label, doubling when checked and halving
    ''' when cleared.
    ''' </summary>
    Private Sub chkLoop2DoubleDEPulseWidth_CheckedChanged(sender As Object, e As EventArgs) Handles chkLoop2DoubleDEPulseWidth.CheckedChanged
        If chkLoop2DoubleDEPulseWidth.Checked Then
            Dim tDePulseWidth As Single = CSng(lblLoop2DePw.Text.Substring(0, lblLoop2DePw.Text.IndexOf(" ") + 1)) * 2
            lblLoop2DePw.Text = Format(tDePulseWidth, "#.00") + " ns"
        Else
            Dim tDePulseWidth As Single = CSng(lblLoop2DePw.Text.Substring(0, lblLoop2DePw.Text.IndexOf(" ") + 1)) / 2
            lblLoop2DePw.Text = Format(tDePulseWidth, "#.00") + " ns"
        End If
    End Sub

#End Region

End Class
