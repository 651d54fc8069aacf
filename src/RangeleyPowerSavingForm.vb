' Lets the user edit power-saving settings for two loops of the selected device, and shows each
' raw control value converted to a readable unit. Trackbar scroll handlers call
' UpdateDisplayThreshold, which copies some delta sliders from an earlier phase and relabels the
' cumulative current thresholds. Numeric up-down and checkbox handlers relabel only their own
' value. Apply and OK call UpdateRegister, which passes every control value to UsbCommandModule
' and then, when the device's i2cOK flag is 2, writes to the device and reports the result on
' MainForm's status strip. The pulse-width labels are computed from the loop's Vin and Vout, taken
' from the shared device record in GlobalVariables.
Partial Public Class RangeleyPowerSaving
    Inherits Form

    ''' <summary>
    ''' Rebuilds every phase threshold label from the trackbars. Each label shows a running sum:
    ''' phase N uses the phase 1 threshold plus the deltas of phases 2 through N. The sum is shown
    ''' as 2 × sum − 3 amps when it is above 1, and as "0 A" otherwise. Example: threshold 3 plus
    ''' delta 2 gives 5, shown as 7 A.
    ''' </summary>
    Private Sub UpdateDisplayThreshold()
        Dim tempTotal As Integer = 0

        ' Loop 1 deltas for phases 7 to 15 are forced to equal the phase 6 delta, so only phases 1
        ' to 6 are set independently. This matches UpdateRegister, which sends only those six
        ' values for loop 1. The copy must run before the sums below, or the labels would use
        ' stale slider positions. Setting Value in code does not raise Scroll, so this does not
        ' re-enter the method. Each target trackbar's range must include the phase 6 value.
        tkbLoop1Phase7Delta.Value = tkbLoop1Phase6Delta.Value
        tkbLoop1Phase8Delta.Value = tkbLoop1Phase6Delta.Value
        tkbLoop1Phase9Delta.Value = tkbLoop1Phase6Delta.Value
        tkbLoop1Phase10Delta.Value = tkbLoop1Phase6Delta.Value
        tkbLoop1Phase11Delta.Value = tkbLoop1Phase6Delta.Value
        tkbLoop1Phase12Delta.Value = tkbLoop1Phase6Delta.Value
        tkbLoop1Phase13Delta.Value = tkbLoop1Phase6Delta.Value
        tkbLoop1Phase14Delta.Value = tkbLoop1Phase6Delta.Value
        tkbLoop1Phase15Delta.Value = tkbLoop1Phase6Delta.Value

        ' Loop 2 deltas for phases 3 to 7 follow the phase 2 delta, matching the two loop 2
        ' threshold values that UpdateRegister sends.
        tkbLoop2Phase3Delta.Value = tkbLoop2Phase2Delta.Value
        tkbLoop2Phase4Delta.Value = tkbLoop2Phase2Delta.Value
        tkbLoop2Phase5Delta.Value = tkbLoop2Phase2Delta.Value
        tkbLoop2Phase6Delta.Value = tkbLoop2Phase2Delta.Value
        tkbLoop2Phase7Delta.Value = tkbLoop2Phase2Delta.Value

        ' The threshold alone is the first term. A value of 1 would give −1 A, so anything up to 1
        ' is shown as 0 A. A value of 2 shows 1 A, and each further step adds 2 A.
        tempTotal = tkbLoop1Phase1Thresh.Value
        If tempTotal > 1 Then
            lblLoop1Phase1Thresh.Text = (((tempTotal * 2) - 3).ToString + " A")
        Else
            lblLoop1Phase1Thresh.Text = ("0 A")
        End If

        ' From here each block adds one more delta to the running total. The formula and the clamp
        ' at 1 stay the same.
        tempTotal = tkbLoop1Phase1Thresh.Value + tkbLoop1Phase2Delta.Value
        If tempTotal > 1 Then
            lblLoop1Phase2Delta.Text = (((tempTotal * 2) - 3).ToString + " A")
        Else
            lblLoop1Phase2Delta.Text = ("0 A")
        End If

        tempTotal = tkbLoop1Phase1Thresh.Value + tkbLoop1Phase2Delta.Value + tkbLoop1Phase3Delta.Value
        If tempTotal > 1 Then
            lblLoop1Phase3Delta.Text = (((tempTotal * 2) - 3).ToString + " A")
        Else
            lblLoop1Phase3Delta.Text = ("0 A")
        End If

        tempTotal = tkbLoop1Phase1Thresh.Value + tkbLoop1Phase2Delta.Value + tkbLoop1Phase3Delta.Value + tkbLoop1Phase4Delta.Value
        If tempTotal > 1 Then
            lblLoop1Phase4Delta.Text = (((tempTotal * 2) - 3).ToString + " A")
        Else
            lblLoop1Phase4Delta.Text = ("0 A")
        End If

        tempTotal = tkbLoop1Phase1Thresh.Value + tkbLoop1Phase2Delta.Value + tkbLoop1Phase3Delta.Value + tkbLoop1Phase4Delta.Value + tkbLoop1Phase5Delta.Value
        If tempTotal > 1 Then
            lblLoop1Phase5Delta.Text = (((tempTotal * 2) - 3).ToString + " A")
        Else
            lblLoop1Phase5Delta.Text = ("0 A")
        End If

        ' Phase 6 is the last loop 1 phase with an independent delta. Every later block adds that
        ' same delta again.
        tempTotal = tkbLoop1Phase1Thresh.Value + tkbLoop1Phase2Delta.Value + tkbLoop1Phase3Delta.Value + tkbLoop1Phase4Delta.Value + tkbLoop1Phase5Delta.Value + tkbLoop1Phase6Delta.Value
        If tempTotal > 1 Then
            lblLoop1Phase6Delta.Text = (((tempTotal * 2) - 3).ToString + " A")
        Else
            lblLoop1Phase6Delta.Text = ("0 A")
        End If

        ' Because of the copying above, phase k (k ≥ 7) totals the phase 6 total plus (k − 6) ×
        ' the phase 6 delta. Example: phase 6 total 10 with delta 2 gives phase 7 total 12, shown
        ' as 21 A.
        tempTotal = tkbLoop1Phase1Thresh.Value + tkbLoop1Phase2Delta.Value + tkbLoop1Phase3Delta.Value + tkbLoop1Phase4Delta.Value + tkbLoop1Phase5Delta.Value + tkbLoop1Phase6Delta.Value + tkbLoop1Phase7Delta.Value
        If tempTotal > 1 Then
            lblLoop1Phase7Delta.Text = (((tempTotal * 2) - 3).ToString + " A")
        Else
            lblLoop1Phase7Delta.Text = ("0 A")
        End If

        tempTotal = tkbLoop1Phase1Thresh.Value + tkbLoop1Phase2Delta.Value + tkbLoop1Phase3Delta.Value + tkbLoop1Phase4Delta.Value + tkbLoop1Phase5Delta.Value + tkbLoop1Phase6Delta.Value + tkbLoop1Phase7Delta.Value + tkbLoop1Phase8Delta.Value
        If tempTotal > 1 Then
            lblLoop1Phase8Delta.Text = (((tempTotal * 2) - 3).ToString + " A")
        Else
            lblLoop1Phase8Delta.Text = ("0 A")
        End If

        tempTotal = tkbLoop1Phase1Thresh.Value + tkbLoop1Phase2Delta.Value + tkbLoop1Phase3Delta.Value + tkbLoop1Phase4Delta.Value + tkbLoop1Phase5Delta.Value + tkbLoop1Phase6Delta.Value + tkbLoop1Phase7Delta.Value + tkbLoop1Phase8Delta.Value + tkbLoop1Phase9Delta.Value
        If tempTotal > 1 Then
            lblLoop1Phase9Delta.Text = (((tempTotal * 2) - 3).ToString + " A")
        Else
            lblLoop1Phase9Delta.Text = ("0 A")
        End If

        tempTotal = tkbLoop1Phase1Thresh.Value + tkbLoop1Phase2Delta.Value + tkbLoop1Phase3Delta.Value + tkbLoop1Phase4Delta.Value + tkbLoop1Phase5Delta.Value + tkbLoop1Phase6Delta.Value + tkbLoop1Phase7Delta.Value + tkbLoop1Phase8Delta.Value + tkbLoop1Phase9Delta.Value + tkbLoop1Phase10Delta.Value
        If tempTotal > 1 Then
            lblLoop1Phase10Delta.Text = (((tempTotal * 2) - 3).ToString + " A")
        Else
            lblLoop1Phase10Delta.Text = ("0 A")
        End If

        tempTotal = tkbLoop1Phase1Thresh.Value + tkbLoop1Phase2Delta.Value + tkbLoop1Phase3Delta.Value + tkbLoop1Phase4Delta.Value + tkbLoop1Phase5Delta.Value + tkbLoop1Phase6Delta.Value + tkbLoop1Phase7Delta.Value + tkbLoop1Phase8Delta.Value + tkbLoop1Phase9Delta.Value + tkbLoop1Phase10Delta.Value + tkbLoop1Phase11Delta.Value
        If tempTotal > 1 Then
            lblLoop1Phase11Delta.Text = (((tempTotal * 2) - 3).ToString + " A")
        Else
            lblLoop1Phase11Delta.Text = ("0 A")
        End If

        tempTotal = tkbLoop1Phase1Thresh.Value + tkbLoop1Phase2Delta.Value + tkbLoop1Phase3Delta.Value + tkbLoop1Phase4Delta.Value + tkbLoop1Phase5Delta.Value + tkbLoop1Phase6Delta.Value + tkbLoop1Phase7Delta.Value + tkbLoop1Phase8Delta.Value + tkbLoop1Phase9Delta.Value + tkbLoop1Phase10Delta.Value + tkbLoop1Phase11Delta.Value + tkbLoop1Phase12Delta.Value
        If tempTotal > 1 Then
            lblLoop1Phase12Delta.Text = (((tempTotal * 2) - 3).ToString + " A")
        Else
            lblLoop1Phase12Delta.Text = ("0 A")
        End If

        tempTotal = tkbLoop1Phase1Thresh.Value + tkbLoop1Phase2Delta.Value + tkbLoop1Phase3Delta.Value + tkbLoop1Phase4Delta.Value + tkbLoop1Phase5Delta.Value + tkbLoop1Phase6Delta.Value + tkbLoop1Phase7Delta.Value + tkbLoop1Phase8Delta.Value + tkbLoop1Phase9Delta.Value + tkbLoop1Phase10Delta.Value + tkbLoop1Phase11Delta.Value + tkbLoop1Phase12Delta.Value + tkbLoop1Phase13Delta.Value
        If tempTotal > 1 Then
            lblLoop1Phase13Delta.Text = (((tempTotal * 2) - 3).ToString + " A")
        Else
            lblLoop1Phase13Delta.Text = ("0 A")
        End If

        tempTotal = tkbLoop1Phase1Thresh.Value + tkbLoop1Phase2Delta.Value + tkbLoop1Phase3Delta.Value + tkbLoop1Phase4Delta.Value + tkbLoop1Phase5Delta.Value + tkbLoop1Phase6Delta.Value + tkbLoop1Phase7Delta.Value + tkbLoop1Phase8Delta.Value + tkbLoop1Phase9Delta.Value + tkbLoop1Phase10Delta.Value + tkbLoop1Phase11Delta.Value + tkbLoop1Phase12Delta.Value + tkbLoop1Phase13Delta.Value + tkbLoop1Phase14Delta.Value
        If tempTotal > 1 Then
            lblLoop1Phase14Delta.Text = (((tempTotal * 2) - 3).ToString + " A")
        Else
            lblLoop1Phase14Delta.Text = ("0 A")
        End If

        tempTotal = tkbLoop1Phase1Thresh.Value + tkbLoop1Phase2Delta.Value + tkbLoop1Phase3Delta.Value + tkbLoop1Phase4Delta.Value + tkbLoop1Phase5Delta.Value + tkbLoop1Phase6Delta.Value + tkbLoop1Phase7Delta.Value + tkbLoop1Phase8Delta.Value + tkbLoop1Phase9Delta.Value + tkbLoop1Phase10Delta.Value + tkbLoop1Phase11Delta.Value + tkbLoop1Phase12Delta.Value + tkbLoop1Phase13Delta.Value + tkbLoop1Phase14Delta.Value + tkbLoop1Phase15Delta.Value
        If tempTotal > 1 Then
            lblLoop1Phase15Delta.Text = (((tempTotal * 2) - 3).ToString + " A")
        Else
            lblLoop1Phase15Delta.Text = ("0 A")
        End If

        ' Loop 2 repeats the loop 1 scheme, starting again from its own phase 1 threshold.
        tempTotal = tkbLoop2Phase1Thresh.Value
        If tempTotal > 1 Then
            lblLoop2Phase1Thresh.Text = (((tempTotal * 2) - 3).ToString + " A")
        Else
            lblLoop2Phase1Thresh.Text = ("0 A")
        End If

        tempTotal = tkbLoop2Phase1Thresh.Value + tkbLoop2Phase2Delta.Value
        If tempTotal > 1 Then
            lblLoop2Phase2Delta.Text = (((tempTotal * 2) - 3).ToString + " A")
        Else
            lblLoop2Phase2Delta.Text = ("0 A")
        End If

        ' Phases 3 to 7 add the copied phase 2 delta, so each label is 4 A above the previous one
        ' per delta step.
        tempTotal = tkbLoop2Phase1Thresh.Value + tkbLoop2Phase2Delta.Value + tkbLoop2Phase3Delta.Value
        If tempTotal > 1 Then
            lblLoop2Phase3Delta.Text = (((tempTotal * 2) - 3).ToString + " A")
        Else
            lblLoop2Phase3Delta.Text = ("0 A")
        End If

        tempTotal = tkbLoop2Phase1Thresh.Value + tkbLoop2Phase2Delta.Value + tkbLoop2Phase3Delta.Value + tkbLoop2Phase4Delta.Value
        If tempTotal > 1 Then
            lblLoop2Phase4Delta.Text = (((tempTotal * 2) - 3).ToString + " A")
        Else
            lblLoop2Phase4Delta.Text = ("0 A")
        End If

        tempTotal = tkbLoop2Phase1Thresh.Value + tkbLoop2Phase2Delta.Value + tkbLoop2Phase3Delta.Value + tkbLoop2Phase4Delta.Value + tkbLoop2Phase5Delta.Value
        If tempTotal > 1 Then
            lblLoop2Phase5Delta.Text = (((tempTotal * 2) - 3).ToString + " A")
        Else
            lblLoop2Phase5Delta.Text = ("0 A")
        End If

        tempTotal = tkbLoop2Phase1Thresh.Value + tkbLoop2Phase2Delta.Value + tkbLoop2Phase3Delta.Value + tkbLoop2Phase4Delta.Value + tkbLoop2Phase5Delta.Value + tkbLoop2Phase6Delta.Value
        If tempTotal > 1 Then
            lblLoop2Phase6Delta.Text = (((tempTotal * 2) - 3).ToString + " A")
        Else
            lblLoop2Phase6Delta.Text = ("0 A")
        End If

        tempTotal = tkbLoop2Phase1Thresh.Value + tkbLoop2Phase2Delta.Value + tkbLoop2Phase3Delta.Value + tkbLoop2Phase4Delta.Value + tkbLoop2Phase5Delta.Value + tkbLoop2Phase6Delta.Value + tkbLoop2Phase7Delta.Value
        If tempTotal > 1 Then
            lblLoop2Phase7Delta.Text = (((tempTotal * 2) - 3).ToString + " A")
        Else
            lblLoop2Phase7Delta.Text = ("0 A")
        End If
    End Sub

    ''' <summary>
    ''' Sends every control on the form to the device's register values, then runs the device write
    ''' if the connection flag allows it. Checkboxes go through Bln2Int. Numeric up-downs are
    ''' rounded to Integer by Convert.ToInt32. Trackbars are sent as raw step values, not the amp
    ''' figures shown in the labels.
    ''' </summary>
    Private Sub UpdateRegister()
        Dim result As Integer

        ' An orange back color marks a write in progress. A call that arrives while it is orange
        ' returns without touching any register.
        If tssMessage.BackColor <> Color.Orange Then
            ' prevent re-entered by slow i2c write
            tssMessage.BackColor = Color.Orange

            ' Loop 1 controls map to the L0_ registers, and loop 2 controls map to the L1_
            ' registers below.
            UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L0_DIODE_EMU_X2, UtilityModule.Bln2Int(chkLoop1DoubleDEPulseWidth.Checked))
            UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L0_AUTO_PS_MODE, UtilityModule.Bln2Int(chkLoop1AutoPsMode.Checked))
            UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L0_DE_OFF_TIME_ADJ, Convert.ToInt32(nudLoop1OffTimeAdj.Value))
            UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L0_DIODE_EMU_PW, Convert.ToInt32(nudLoop1DePw.Value))
            UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L0_DIODE_EMU_THRESH, Convert.ToInt32(nudLoop1DeThresh.Value))
            UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L0_INDUCTOR_NI_THRESH, Convert.ToInt32(nudLoop1NiThresh.Value))
            UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L0_LE_TH, Convert.ToInt32(nudLoop1LeTh.Value))

            ' Only the threshold and the deltas for phases 2 to 6 are sent. Phases 7 and up only
            ' mirror phase 6 on screen.
            UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, RangeleyRegisterList.Rangeley.LOOP_1_PHASE1_THRESH, tkbLoop1Phase1Thresh.Value)
            UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, RangeleyRegisterList.Rangeley.LOOP_1_PHASE2_DELTA, tkbLoop1Phase2Delta.Value)
            UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, RangeleyRegisterList.Rangeley.LOOP_1_PHASE3_DELTA, tkbLoop1Phase3Delta.Value)
            UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, RangeleyRegisterList.Rangeley.LOOP_1_PHASE4_DELTA, tkbLoop1Phase4Delta.Value)
            UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, RangeleyRegisterList.Rangeley.LOOP_1_PHASE5_DELTA, tkbLoop1Phase5Delta.Value)
            UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, RangeleyRegisterList.Rangeley.LOOP_1_PHASE6_DELTA, tkbLoop1Phase6Delta.Value)

            ' The same seven settings for loop 2, read from the loop 2 controls.
            UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L1_DIODE_EMU_X2, UtilityModule.Bln2Int(chkLoop2DoubleDEPulseWidth.Checked))
            UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L1_AUTO_PS_MODE, UtilityModule.Bln2Int(chkLoop2AutoPsMode.Checked))
            UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L1_DE_OFF_TIME_ADJ, Convert.ToInt32(nudLoop2OffTimeAdj.Value))
            UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L1_DIODE_EMU_PW, Convert.ToInt32(nudLoop2DePw.Value))
            UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L1_DIODE_EMU_THRESH, Convert.ToInt32(nudLoop2DeThresh.Value))
            UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L1_INDUCTOR_NI_THRESH, Convert.ToInt32(nudLoop2NiThresh.Value))
            UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, RangeleyRegisterList.Rangeley.L1_LE_TH, Convert.ToInt32(nudLoop2LeTh.Value))

            ' Loop 2 sends its threshold and its single independent delta (phase 2).
            UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, RangeleyRegisterList.Rangeley.LOOP_2_PHASE1_THRESH, tkbLoop2Phase1Thresh.Value)
            UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, RangeleyRegisterList.Rangeley.LOOP_2_PHASE2_DELTA, tkbLoop2Phase2Delta.Value)

            ' The write runs only when the selected device's i2cOK equals 2. Otherwise the values
            ' are passed to UsbCommandModule but the status text is left unchanged. The write call
            ' takes no arguments.
            If GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).i2cOK = 2 Then
                result = UsbCommandModule.i2cWriteRangeleyDevice()
                ' A result of 0 shows "Ready" in black. A result of −1 points to the USB cable,
                ' and any other value points to device power or the i2c link, both in red.
                If result = 0 Then
                    If result = 0 Then
                        ' Status text goes to MainForm's strip, while the busy marker lives on
                        ' this form's own tssMessage.
                        MainForm.tssMessage.Text = "Ready"
                        MainForm.tssMessage.ForeColor = Color.Black
                    ElseIf result = -1 Then
                        MainForm.tssMessage.Text = "Check USB cable connections"
                        MainForm.tssMessage.ForeColor = Color.Red
                    Else
                        MainForm.tssMessage.Text = "Check device 3.3V and i2c connection/address"
                        MainForm.tssMessage.ForeColor = Color.Red
                    End If
                Else
                    If result = -1 Then
                        MainForm.tssMessage.Text = "Check USB cable connections"
                        MainForm.tssMessage.ForeColor = Color.Red
                    Else
                        MainForm.tssMessage.Text = "Check device 3.3V and i2c connection/address"
                        MainForm.tssMessage.ForeColor = Color.Red
                    End If
                End If
            End If

            ' Clearing the color re-enables the next call. This happens whether or not the i2c
            ' write ran.
            tssMessage.BackColor = Color.White
        End If
    End Sub

    ''' <summary>
    ''' Applies the settings and leaves the form open for further edits.
    ''' </summary>
    Private Sub btnApply_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnApply.Click
        UpdateRegister()
    End Sub

    ''' <summary>
    ''' Close runs only after UpdateRegister returns. If a write was already in progress, the busy
    ''' check skips the update and the form simply closes.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        UpdateRegister()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Closes without sending anything. Edited values stay only on the controls.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The relative path resolves against the process's current directory. Any failure to start it,
    ''' such as a missing file or no program associated with PDF files, shows the same message.
    ''' </summary>
    Private Sub btnHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        Try
            System.Diagnostics.Process.Start(".\Help\Sugarloaf\DesignTools\HF_DT_PowerSaving.pdf")
        Catch ex As Exception
            MsgBox("Help file is missing")
        End Try
    End Sub

    ''' <summary>
    ''' Each slider handler redraws all labels for both loops, not only its own.
    ''' </summary>
    Private Sub tkbLoop1Phase1Thresh_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles tkbLoop1Phase1Thresh.Scroll
        UpdateDisplayThreshold()
    End Sub

    Private Sub tkbLoop1Phase2Delta_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles tkbLoop1Phase2Delta.Scroll
        UpdateDisplayThreshold()
    End Sub

    Private Sub tkbLoop1Phase3Delta_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles tkbLoop1Phase3Delta.Scroll
        UpdateDisplayThreshold()
    End Sub

    Private Sub tkbLoop1Phase4Delta_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles tkbLoop1Phase4Delta.Scroll
        UpdateDisplayThreshold()
    End Sub

    Private Sub tkbLoop1Phase5Delta_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles tkbLoop1Phase5Delta.Scroll
        UpdateDisplayThreshold()
    End Sub

    Private Sub tkbLoop1Phase6Delta_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles tkbLoop1Phase6Delta.Scroll
        UpdateDisplayThreshold()
    End Sub

    ''' <summary>
    ''' Moving this slider has no lasting effect, because UpdateDisplayThreshold immediately copies
    ''' the phase 6 delta back over it.
    ''' </summary>
    Private Sub tkbLoop1Phase7Delta_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles tkbLoop1Phase7Delta.Scroll
        UpdateDisplayThreshold()
    End Sub


    ''' <summary>
    ''' Handlers exist only for loop 2 phases 1 to 4. Phases 5 to 7 are driven by copying from phase
    ''' 2.
    ''' </summary>
    Private Sub tkbLoop2Phase1Thresh_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles tkbLoop2Phase1Thresh.Scroll
        UpdateDisplayThreshold()
    End Sub


    Private Sub tkbLoop2Phase2Delta_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles tkbLoop2Phase2Delta.Scroll
        UpdateDisplayThreshold()
    End Sub

    ''' <summary>
    ''' As with loop 1 phase 7, UpdateDisplayThreshold overwrites this slider with the phase 2
    ''' delta, so the move does not stay.
    ''' </summary>
    Private Sub tkbLoop2Phase3Delta_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles tkbLoop2Phase3Delta.Scroll
        UpdateDisplayThreshold()
    End Sub

    Private Sub tkbLoop2Phase4Delta_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles tkbLoop2Phase4Delta.Scroll
        UpdateDisplayThreshold()
    End Sub

    ''' <summary>
    ''' Each off-time step is 62.5 ns. Example: 4 shows 250 ns.
    ''' </summary>
    Private Sub nudLoop1DeOffAdj_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudLoop1OffTimeAdj.ValueChanged
        lblLoop1OffTimeAdj.Text = (Convert.ToDouble(nudLoop1OffTimeAdj.Value) * 62.5).ToString + " ns"
        tkbLoop2Phase3Delta.Value = tkbLoop2Phase4Delta.Value
    End Sub

    ''' <summary>
    ''' Shows the diode-emulation pulse width in ns, derived from the 3-bit setting and the loop 1
    ''' input and output voltages. Vout comes from index 2 and Vin from index 0 of loop 0 in the
    ''' device record. When both are 0, the up-down values stored on that record are used instead.
    ''' </summary>
    Private Sub nudLoop1DePw_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudLoop1DePw.ValueChanged
        Dim pw As Single
        Dim pre As Single
        Dim suf As Single
        Dim temp As String

        loop1Vout = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(0)(2)
        loop1Vin = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(0)(0)
        If loop1Vin = 0 And loop1Vout = 0 Then
            loop1Vin = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(0).nudVin
            loop1Vout = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(0).nudVout
        End If

        ' The setting is written as a binary string. The substrings need at least three
        ' characters, so the value must be 0 to 7. The first bit is an exponent (pre) and the last
        ' two bits a multiplier (suf).
        temp = UtilityModule.Int2Bin(Convert.ToInt32(nudLoop1DePw.Value), 3).ToString
        pre = UtilityModule.Bin2Int(temp.Substring(0, 1), False)
        suf = UtilityModule.Bin2Int(temp.Substring(1, 2), False)
        ' Example: setting 6 is "110", so pre = 1, suf = 2, and the factor is 4 + 2 × 2 = 8. With
        ' Vin 12 and Vout 1, sqrt(1 / (12 × 11)) ≈ 0.08704. Then 8 × 0.08704 × 11.49 × 20.83 ≈
        ' 166.65 ns.
        pw = (((4 + ((suf) * (2 ^ pre))) * Math.Sqrt((loop1Vout / (loop1Vin * (loop1Vin - loop1Vout)))) * 11.49) *
                20.83)
        ' The double-width checkbox is applied here as well, so the label matches the checkbox
        ' whenever the setting changes. The example becomes 333.30 ns.
        If chkLoop1DoubleDEPulseWidth.Checked Then
            pw = pw * 2
        End If

        lblLoop1DePw.Text = Format(pw, "0.00") & " ns"
    End Sub

    ''' <summary>
    ''' Each step is 4 mV. Example: 5 shows 20 mV.
    ''' </summary>
    Private Sub nudLoop1DeThresh_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudLoop1DeThresh.ValueChanged
        lblLoop1DeThresh.Text = (nudLoop1DeThresh.Value * 4).ToString + " mV"
    End Sub

    Private Sub nudLoop1LeTh_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudLoop1LeTh.ValueChanged
        ' The top code 15 means the function is off. Codes 0 to 14 map to (n + 2) × 4 mV, so 8 mV
        ' up to 64 mV.
        If nudLoop1LeTh.Value = 15 Then
            lblLoop1LeTh.Text = "Disabled"
        Else
            lblLoop1LeTh.Text = ((nudLoop1LeTh.Value + 2) * 4).ToString + " mV"
        End If
    End Sub

    Private Sub nudLoop1NiThresh_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudLoop1NiThresh.ValueChanged
        ' Each step is a quarter amp. Example: 6 shows 1.5 A.
        lblLoop1NiThresh.Text = (Convert.ToDouble(nudLoop1NiThresh.Value) * 0.25).ToString + " A"
    End Sub

    ''' <summary>
    ''' Same 62.5 ns step as loop 1.
    ''' </summary>
    Private Sub nudLoop2DeOffAdj_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudLoop2OffTimeAdj.ValueChanged
        lblLoop2OffTimeAdj.Text = (Convert.ToDouble(nudLoop2OffTimeAdj.Value) * 62.5).ToString + " ns"
    End Sub

    ''' <summary>
    ''' Same calculation as loop 1, using the second loop in the device record (index 1) and the
    ''' loop 2 controls.
    ''' </summary>
    Private Sub nudLoop2DePw_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudLoop2DePw.ValueChanged
        Dim pw As Single
        Dim pre As Single
        Dim suf As Single
        Dim temp As String

        loop2Vout = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(1)(2)
        loop2Vin = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(1)(0)
        If loop2Vin = 0 And loop2Vout = 0 Then
            loop2Vin = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(1).nudVin
            loop2Vout = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(1).nudVout
        End If

        temp = UtilityModule.Int2Bin(Convert.ToInt32(nudLoop2DePw.Value), 3).ToString
        pre = UtilityModule.Bin2Int(temp.Substring(0, 1), False)
        suf = UtilityModule.Bin2Int(temp.Substring(1, 2), False)
        pw = (((4 + ((suf) * (2 ^ pre))) * Math.Sqrt((loop2Vout / (loop2Vin * (loop2Vin - loop2Vout)))) * 11.49) *
                20.83)
        If chkLoop2DoubleDEPulseWidth.Checked Then
            pw = pw * 2
        End If

        lblLoop2DePw.Text = Format(pw, "0.00") & " ns"
    End Sub

    ''' <summary>
    ''' Same 4 mV per step as loop 1.
    ''' </summary>
    Private Sub nudLoop2DeThresh_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudLoop2DeThresh.ValueChanged
        lblLoop2DeThresh.Text = (nudLoop2DeThresh.Value * 4).ToString + " mV"
    End Sub

    Private Sub nudLoop2LeTh_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudLoop2LeTh.ValueChanged
        ' Same encoding as loop 1: 15 disables, and other codes map to (n + 2) × 4 mV.
        If nudLoop2LeTh.Value = 15 Then
            lblLoop2LeTh.Text = "Disabled"
        Else
            lblLoop2LeTh.Text = ((nudLoop2LeTh.Value + 2) * 4).ToString + " mV"
        End If
    End Sub

    Private Sub nudLoop2NiThresh_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudLoop2NiThresh.ValueChanged
        ' Same 0.25 A per step as loop 1.
        lblLoop2NiThresh.Text = (Convert.ToDouble(nudLoop2NiThresh.Value) * 0.25).ToString + " A"
    End Sub

    ''' <summary>
    ''' Rescales the text already in the label instead of recomputing from the voltages. The number
    ''' before the first space is parsed, then doubled or halved. The label must already hold a
    ''' number followed by a space. With format "#.00", values under 1 lose the leading zero, for
    ''' example ".50 ns", and CSng still reads that back. Toggling twice returns the original value
    ''' to within two-decimal rounding.
    ''' </summary>
    Private Sub chkLoop1DoubleDEPulseWidth_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLoop1DoubleDEPulseWidth.CheckedChanged
        Dim pw As Single
        If chkLoop1DoubleDEPulseWidth.Checked Then
            pw = CSng(lblLoop1DePw.Text.Substring(0, lblLoop1DePw.Text.IndexOf(" ") + 1)) * 2
            lblLoop1DePw.Text = Format(pw, "#.00") & " ns"
        Else
            pw = CSng(lblLoop1DePw.Text.Substring(0, lblLoop1DePw.Text.IndexOf(" ") + 1)) / 2
            lblLoop1DePw.Text = Format(pw, "#.00") & " ns"
        End If
    End Sub

    ''' <summary>
    ''' Same in-place doubling and halving as loop 1, applied to the loop 2 label.
    ''' </summary>
    Private Sub chkLoop2DoubleDEPulseWidth_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLoop2DoubleDEPulseWidth.CheckedChanged
        Dim pw As Single
        If chkLoop2DoubleDEPulseWidth.Checked Then
            pw = CSng(lblLoop2DePw.Text.Substring(0, lblLoop2DePw.Text.IndexOf(" ") + 1)) * 2
            lblLoop2DePw.Text = Format(pw, "#.00") & " ns"
        Else
            pw = CSng(lblLoop2DePw.Text.Substring(0, lblLoop2DePw.Text.IndexOf(" ") + 1)) / 2
            lblLoop2DePw.Text = Format(pw, "#.00") & " ns"
        End If
    End Sub
End Class
