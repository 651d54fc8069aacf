' Dialog for editing two regulator loops' power-saving settings: diode emulation, auto power-save
' mode, off-time, current and voltage thresholds, and stepped phase current thresholds. Each
' control's change handler turns its raw register code into a physical unit in the label beside
' it, so the labels track the controls without touching hardware. Apply and OK copy the control
' values into registers of the selected device through UpdateWordRegisterValue and then, when that
' device's i2cOK field is 2, write the device over i2c and report the result in the main form's
' status strip. This form's status strip back color serves as a busy flag for that sequence. Loop
' 1 has seven cumulative phase trackbars and loop 2 has four, and the last bar of each is made to
' follow the bar before it.
Partial Public Class SaddlebackPowerSaving
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copies every setting control into its register and pushes the device over i2c. Check boxes
    ''' become 0 or 1 through Bln2Int; numeric and trackbar values go in as raw codes, not the
    ''' scaled units shown in the labels.
    ''' </summary>
    Private Sub UpdateRegister()
        Dim returnCode As Integer
        ' Orange marks an update already in progress, so a second call made during that time
        ' returns at once instead of starting a second register pass and write.
        If tssMessage.BackColor = Color.Orange Then Return
        tssMessage.BackColor = Color.Orange
        ' Loop 1 settings use the L0_ registers; loop 2 settings below use the L1_ registers, so
        ' the register prefix is one lower than the loop number on the form.
        UpdateWordRegisterValue(SelectedDeviceIndex, Saddleback.L0_DIODE_EMU_X2, Bln2Int(chkLoop1DoubleDEPulseWidth.Checked))
        UpdateWordRegisterValue(SelectedDeviceIndex, Saddleback.L0_AUTO_PS_MODE, Bln2Int(chkLoop1AutoPsMode.Checked))
        UpdateWordRegisterValue(SelectedDeviceIndex, Saddleback.L0_DE_OFF_TIME_ADJ, nudLoop1OffTimeAdj.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, Saddleback.L0_DIODE_EMU_PW, nudLoop1DePw.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, Saddleback.L0_DIODE_EMU_THRESH, nudLoop1DeThresh.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, Saddleback.L0_INDUCTOR_NI_THRESH, nudLoop1NiThresh.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, Saddleback.L0_LE_TH, nudLoop1LeTh.Value)

        ' The phase trackbars are stored as raw steps: phase 1 as an absolute threshold, the later
        ' phases as deltas added on top. Loop 1's phase 7 bar is not written here; the phase 6
        ' handler sets it equal to phase 6.
        UpdateWordRegisterValue(SelectedDeviceIndex, Saddleback.LOOP_1_PHASE1_THRESH, tkbLoop1Phase1Thresh.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, Saddleback.LOOP_1_PHASE2_DELTA, tkbLoop1Phase2Delta.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, Saddleback.LOOP_1_PHASE3_DELTA, tkbLoop1Phase3Delta.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, Saddleback.LOOP_1_PHASE4_DELTA, tkbLoop1Phase4Delta.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, Saddleback.LOOP_1_PHASE5_DELTA, tkbLoop1Phase5Delta.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, Saddleback.LOOP_1_PHASE6_DELTA, tkbLoop1Phase6Delta.Value)

        UpdateWordRegisterValue(SelectedDeviceIndex, Saddleback.L1_DIODE_EMU_X2, Bln2Int(chkLoop2DoubleDEPulseWidth.Checked))
        UpdateWordRegisterValue(SelectedDeviceIndex, Saddleback.L1_AUTO_PS_MODE, Bln2Int(chkLoop2AutoPsMode.Checked))
        UpdateWordRegisterValue(SelectedDeviceIndex, Saddleback.L1_DE_OFF_TIME_ADJ, nudLoop2OffTimeAdj.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, Saddleback.L1_DIODE_EMU_PW, nudLoop2DePw.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, Saddleback.L1_DIODE_EMU_THRESH, nudLoop2DeThresh.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, Saddleback.L1_INDUCTOR_NI_THRESH, nudLoop2NiThresh.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, Saddleback.L1_LE_TH, nudLoop2LeTh.Value)

        ' Loop 2 writes phases 1 to 3 only; its phase 4 bar is set equal to phase 3 by the phase 3
        ' handler.
        UpdateWordRegisterValue(SelectedDeviceIndex, Saddleback.LOOP_2_PHASE1_THRESH, tkbLoop2Phase1Thresh.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, Saddleback.LOOP_2_PHASE2_DELTA, tkbLoop2Phase2Delta.Value)
        UpdateWordRegisterValue(SelectedDeviceIndex, Saddleback.LOOP_2_PHASE3_DELTA, tkbLoop2Phase3Delta.Value)


        ' The i2c write runs only when the selected device's i2cOK field equals 2. Otherwise the
        ' register values are still updated, but the main status strip is left unchanged.
        If Device(SelectedDeviceIndex).i2cOK = 2 Then
            returnCode = i2cWriteSaddlebackDevice()
            ' Return code 0 means success, -1 points to the USB link, and any other value points
            ' to device power or the i2c address.
            If returnCode = 0 Then
                MainForm.tssMessage.Text = "Ready"
                MainForm.tssMessage.ForeColor = Color.Black
            ElseIf returnCode = -1 Then
                MainForm.tssMessage.Text = "Check USB cable connections"
                MainForm.tssMessage.ForeColor = Color.Red
            Else
                MainForm.tssMessage.Text = "Check device 3.3V and i2c connection/address"
                MainForm.tssMessage.ForeColor = Color.Red
            End If
        End If
        ' Clears the busy flag set at the start so the next Apply or OK can run.
        tssMessage.BackColor = Color.White
    End Sub

    Private Sub btnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApply.Click
        UpdateRegister()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Writes before closing, so OK has the same effect as Apply followed by Cancel.
        UpdateRegister()
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Closes without writing, so registers keep whatever the last Apply sent.
        Me.Close()
    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        HelpNegativeCurrent.Show()
    End Sub

    ''' <summary>
    ''' Each phase label shows the running sum of phase 1 and all deltas up to that phase, times 2 A
    ''' per step. With phase 1 at 5 and phase 2 delta at 3, label 1 reads 10 A and label 2 reads
    ''' (5+3)*2 = 16 A. Moving phase 1 shifts every later sum, so all seven labels are recomputed.
    ''' </summary>
    Private Sub tkbLoop1Phase1Thresh_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tkbLoop1Phase1Thresh.Scroll
        lblLoop1Phase1Thresh.Text = (tkbLoop1Phase1Thresh.Value * 2).ToString & " A"
        lblLoop1Phase2Delta.Text = ((tkbLoop1Phase1Thresh.Value + tkbLoop1Phase2Delta.Value) * 2).ToString & " A"
        lblLoop1Phase3Delta.Text = ((tkbLoop1Phase1Thresh.Value + tkbLoop1Phase2Delta.Value + tkbLoop1Phase3Delta.Value) * 2).ToString & " A"
        lblLoop1Phase4Delta.Text = ((tkbLoop1Phase1Thresh.Value + tkbLoop1Phase2Delta.Value + tkbLoop1Phase3Delta.Value + tkbLoop1Phase4Delta.Value) * 2).ToString & " A"
        lblLoop1Phase5Delta.Text = ((tkbLoop1Phase1Thresh.Value + tkbLoop1Phase2Delta.Value + tkbLoop1Phase3Delta.Value + tkbLoop1Phase4Delta.Value + tkbLoop1Phase5Delta.Value) * 2).ToString & " A"
        lblLoop1Phase6Delta.Text = ((tkbLoop1Phase1Thresh.Value + tkbLoop1Phase2Delta.Value + tkbLoop1Phase3Delta.Value + tkbLoop1Phase4Delta.Value + tkbLoop1Phase5Delta.Value + tkbLoop1Phase6Delta.Value) * 2).ToString & " A"
        lblLoop1Phase7Delta.Text = ((tkbLoop1Phase1Thresh.Value + tkbLoop1Phase2Delta.Value + tkbLoop1Phase3Delta.Value + tkbLoop1Phase4Delta.Value + tkbLoop1Phase5Delta.Value + tkbLoop1Phase6Delta.Value + tkbLoop1Phase7Delta.Value) * 2).ToString & " A"
    End Sub

    ''' <summary>
    ''' A delta only affects its own phase and those after it, so labels from phase 2 onward are
    ''' refreshed and the phase 1 label is left as is.
    ''' </summary>
    Private Sub tkbLoop1Phase2Delta_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tkbLoop1Phase2Delta.Scroll
        lblLoop1Phase2Delta.Text = ((tkbLoop1Phase1Thresh.Value + tkbLoop1Phase2Delta.Value) * 2).ToString & " A"
        lblLoop1Phase3Delta.Text = ((tkbLoop1Phase1Thresh.Value + tkbLoop1Phase2Delta.Value + tkbLoop1Phase3Delta.Value) * 2).ToString & " A"
        lblLoop1Phase4Delta.Text = ((tkbLoop1Phase1Thresh.Value + tkbLoop1Phase2Delta.Value + tkbLoop1Phase3Delta.Value + tkbLoop1Phase4Delta.Value) * 2).ToString & " A"
        lblLoop1Phase5Delta.Text = ((tkbLoop1Phase1Thresh.Value + tkbLoop1Phase2Delta.Value + tkbLoop1Phase3Delta.Value + tkbLoop1Phase4Delta.Value + tkbLoop1Phase5Delta.Value) * 2).ToString & " A"
        lblLoop1Phase6Delta.Text = ((tkbLoop1Phase1Thresh.Value + tkbLoop1Phase2Delta.Value + tkbLoop1Phase3Delta.Value + tkbLoop1Phase4Delta.Value + tkbLoop1Phase5Delta.Value + tkbLoop1Phase6Delta.Value) * 2).ToString & " A"
        lblLoop1Phase7Delta.Text = ((tkbLoop1Phase1Thresh.Value + tkbLoop1Phase2Delta.Value + tkbLoop1Phase3Delta.Value + tkbLoop1Phase4Delta.Value + tkbLoop1Phase5Delta.Value + tkbLoop1Phase6Delta.Value + tkbLoop1Phase7Delta.Value) * 2).ToString & " A"
    End Sub

    Private Sub tkbLoop1Phase3Delta_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tkbLoop1Phase3Delta.Scroll
        lblLoop1Phase3Delta.Text = ((tkbLoop1Phase1Thresh.Value + tkbLoop1Phase2Delta.Value + tkbLoop1Phase3Delta.Value) * 2).ToString & " A"
        lblLoop1Phase4Delta.Text = ((tkbLoop1Phase1Thresh.Value + tkbLoop1Phase2Delta.Value + tkbLoop1Phase3Delta.Value + tkbLoop1Phase4Delta.Value) * 2).ToString & " A"
        lblLoop1Phase5Delta.Text = ((tkbLoop1Phase1Thresh.Value + tkbLoop1Phase2Delta.Value + tkbLoop1Phase3Delta.Value + tkbLoop1Phase4Delta.Value + tkbLoop1Phase5Delta.Value) * 2).ToString & " A"
        lblLoop1Phase6Delta.Text = ((tkbLoop1Phase1Thresh.Value + tkbLoop1Phase2Delta.Value + tkbLoop1Phase3Delta.Value + tkbLoop1Phase4Delta.Value + tkbLoop1Phase5Delta.Value + tkbLoop1Phase6Delta.Value) * 2).ToString & " A"
        lblLoop1Phase7Delta.Text = ((tkbLoop1Phase1Thresh.Value + tkbLoop1Phase2Delta.Value + tkbLoop1Phase3Delta.Value + tkbLoop1Phase4Delta.Value + tkbLoop1Phase5Delta.Value + tkbLoop1Phase6Delta.Value + tkbLoop1Phase7Delta.Value) * 2).ToString & " A"
    End Sub

    Private Sub tkbLoop1Phase4Delta_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tkbLoop1Phase4Delta.Scroll
        lblLoop1Phase4Delta.Text = ((tkbLoop1Phase1Thresh.Value + tkbLoop1Phase2Delta.Value + tkbLoop1Phase3Delta.Value + tkbLoop1Phase4Delta.Value) * 2).ToString & " A"
        lblLoop1Phase5Delta.Text = ((tkbLoop1Phase1Thresh.Value + tkbLoop1Phase2Delta.Value + tkbLoop1Phase3Delta.Value + tkbLoop1Phase4Delta.Value + tkbLoop1Phase5Delta.Value) * 2).ToString & " A"
        lblLoop1Phase6Delta.Text = ((tkbLoop1Phase1Thresh.Value + tkbLoop1Phase2Delta.Value + tkbLoop1Phase3Delta.Value + tkbLoop1Phase4Delta.Value + tkbLoop1Phase5Delta.Value + tkbLoop1Phase6Delta.Value) * 2).ToString & " A"
        lblLoop1Phase7Delta.Text = ((tkbLoop1Phase1Thresh.Value + tkbLoop1Phase2Delta.Value + tkbLoop1Phase3Delta.Value + tkbLoop1Phase4Delta.Value + tkbLoop1Phase5Delta.Value + tkbLoop1Phase6Delta.Value + tkbLoop1Phase7Delta.Value) * 2).ToString & " A"
    End Sub

    Private Sub tkbLoop1Phase5Delta_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tkbLoop1Phase5Delta.Scroll
        lblLoop1Phase5Delta.Text = ((tkbLoop1Phase1Thresh.Value + tkbLoop1Phase2Delta.Value + tkbLoop1Phase3Delta.Value + tkbLoop1Phase4Delta.Value + tkbLoop1Phase5Delta.Value) * 2).ToString & " A"
        lblLoop1Phase6Delta.Text = ((tkbLoop1Phase1Thresh.Value + tkbLoop1Phase2Delta.Value + tkbLoop1Phase3Delta.Value + tkbLoop1Phase4Delta.Value + tkbLoop1Phase5Delta.Value + tkbLoop1Phase6Delta.Value) * 2).ToString & " A"
        lblLoop1Phase7Delta.Text = ((tkbLoop1Phase1Thresh.Value + tkbLoop1Phase2Delta.Value + tkbLoop1Phase3Delta.Value + tkbLoop1Phase4Delta.Value + tkbLoop1Phase5Delta.Value + tkbLoop1Phase6Delta.Value + tkbLoop1Phase7Delta.Value) * 2).ToString & " A"
    End Sub

    ''' <summary>
    ''' Phase 7 is tied to phase 6, so its label is computed with phase 6's value counted twice,
    ''' matching the value assigned to the phase 7 bar on the next line.
    ''' </summary>
    Private Sub tkbLoop1Phase6Delta_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tkbLoop1Phase6Delta.Scroll
        lblLoop1Phase6Delta.Text = ((tkbLoop1Phase1Thresh.Value + tkbLoop1Phase2Delta.Value + tkbLoop1Phase3Delta.Value + tkbLoop1Phase4Delta.Value + tkbLoop1Phase5Delta.Value + tkbLoop1Phase6Delta.Value) * 2).ToString & " A"
        lblLoop1Phase7Delta.Text = ((tkbLoop1Phase1Thresh.Value + tkbLoop1Phase2Delta.Value + tkbLoop1Phase3Delta.Value + tkbLoop1Phase4Delta.Value + tkbLoop1Phase5Delta.Value + tkbLoop1Phase6Delta.Value + tkbLoop1Phase6Delta.Value) * 2).ToString & " A"
        ' Setting Value in code does not raise the TrackBar Scroll event, so the phase 7 handler
        ' does not run here and the label written above stays in place.
        tkbLoop1Phase7Delta.Value = tkbLoop1Phase6Delta.Value
    End Sub

    ''' <summary>
    ''' Phase 7 is the last phase, so only its own cumulative label changes.
    ''' </summary>
    Private Sub tkbLoop1Phase7Delta_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tkbLoop1Phase7Delta.Scroll
        lblLoop1Phase7Delta.Text = ((tkbLoop1Phase1Thresh.Value + tkbLoop1Phase2Delta.Value + tkbLoop1Phase3Delta.Value + tkbLoop1Phase4Delta.Value + tkbLoop1Phase5Delta.Value + tkbLoop1Phase6Delta.Value + tkbLoop1Phase7Delta.Value) * 2).ToString & " A"
    End Sub

    ''' <summary>
    ''' Same cumulative 2 A per step scheme as loop 1, over four phases.
    ''' </summary>
    Private Sub tkbLoop2Phase1Thresh_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tkbLoop2Phase1Thresh.Scroll
        lblLoop2Phase1Thresh.Text = (tkbLoop2Phase1Thresh.Value * 2).ToString & " A"
        lblLoop2Phase2Delta.Text = ((tkbLoop2Phase1Thresh.Value + tkbLoop2Phase2Delta.Value) * 2).ToString & " A"
        lblLoop2Phase3Delta.Text = ((tkbLoop2Phase1Thresh.Value + tkbLoop2Phase2Delta.Value + tkbLoop2Phase3Delta.Value) * 2).ToString & " A"
        lblLoop2Phase4Delta.Text = ((tkbLoop2Phase1Thresh.Value + tkbLoop2Phase2Delta.Value + tkbLoop2Phase3Delta.Value + tkbLoop2Phase4Delta.Value) * 2).ToString & " A"
    End Sub

    Private Sub tkbLoop2Phase2Delta_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tkbLoop2Phase2Delta.Scroll
        lblLoop2Phase2Delta.Text = ((tkbLoop2Phase1Thresh.Value + tkbLoop2Phase2Delta.Value) * 2).ToString & " A"
        lblLoop2Phase3Delta.Text = ((tkbLoop2Phase1Thresh.Value + tkbLoop2Phase2Delta.Value + tkbLoop2Phase3Delta.Value) * 2).ToString & " A"
        lblLoop2Phase4Delta.Text = ((tkbLoop2Phase1Thresh.Value + tkbLoop2Phase2Delta.Value + tkbLoop2Phase3Delta.Value + tkbLoop2Phase4Delta.Value) * 2).ToString & " A"
    End Sub

    Private Sub tkbLoop2Phase3Delta_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tkbLoop2Phase3Delta.Scroll
        lblLoop2Phase3Delta.Text = ((tkbLoop2Phase1Thresh.Value + tkbLoop2Phase2Delta.Value + tkbLoop2Phase3Delta.Value) * 2).ToString & " A"
        lblLoop2Phase4Delta.Text = ((tkbLoop2Phase1Thresh.Value + tkbLoop2Phase2Delta.Value + tkbLoop2Phase3Delta.Value + tkbLoop2Phase4Delta.Value) * 2).ToString & " A"
        ' Phase 4 is made to follow phase 3. Assigning Value does not raise Scroll, so the phase 4
        ' handler below is not triggered by this line.
        tkbLoop2Phase4Delta.Value = tkbLoop2Phase3Delta.Value
    End Sub

    Private Sub tkbLoop2Phase4Delta_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tkbLoop2Phase4Delta.Scroll
        lblLoop2Phase4Delta.Text = ((tkbLoop2Phase1Thresh.Value + tkbLoop2Phase2Delta.Value + tkbLoop2Phase3Delta.Value + tkbLoop2Phase4Delta.Value) * 2).ToString & " A"
    End Sub

    Private Sub nudLoop1DeOffAdj_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudLoop1OffTimeAdj.ValueChanged
        ' Each off-time code step is 62.5 ns; a code of 4 shows 250 ns.
        lblLoop1OffTimeAdj.Text = (nudLoop1OffTimeAdj.Value * 62.5).ToString & " ns"
    End Sub

    ''' <summary>
    ''' Shows the diode emulation pulse width in ns for loop 1. It uses the loop's initial Vin and
    ''' Vout, and falls back to the values in the loop's nudVin and nudVout fields only when both
    ''' initial values are 0.
    ''' </summary>
    Private Sub nudLoop1DePw_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudLoop1DePw.ValueChanged
        loop1Vout = Device(SelectedDeviceIndex).LoopNumber(0).VoutInitial
        loop1Vin = Device(SelectedDeviceIndex).LoopNumber(0).VinInitial
        If loop1Vin = 0 And loop1Vout = 0 Then
            loop1Vin = Device(SelectedDeviceIndex).LoopNumber(0).nudVin
            loop1Vout = Device(SelectedDeviceIndex).LoopNumber(0).nudVout
        End If
        Dim tmp As Single
        ' The code is taken as a three-character bit string. The first character is an exponent
        ' bit and the next two form a mantissa.
        Dim de11bits As String = Int2Bin(nudLoop1DePw.Value, 3).ToString
        ' The width factor is 4 + mantissa * 2^exponent, so mantissa 1 with exponent 1 gives 4 +
        ' 1*2 = 6. That factor is scaled by sqrt(Vout / (Vin * (Vin - Vout))) and by the constants
        ' 11.49 and 20.83 to give ns.
        tmp = (4 + Bin2Int(de11bits.Substring(1, 2), False) * 2 ^ Bin2Int(de11bits.Substring(0, 1), False)) * (Math.Sqrt(loop1Vout / (loop1Vin * (loop1Vin - loop1Vout)))) * 11.49 * 20.83
        ' The double pulse width check box is applied here as well, so a recomputed label agrees
        ' with the check box's current state.
        If chkLoop1DoubleDEPulseWidth.Checked Then tmp *= 2
        lblLoop1DePw.Text = Format(tmp, "0.00") & " ns"
    End Sub
    Private Sub nudLoop1DeThresh_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudLoop1DeThresh.ValueChanged
        ' Diode emulation threshold steps are 4 mV; a code of 5 shows 20 mV.
        lblLoop1DeThresh.Text = (nudLoop1DeThresh.Value * 4).ToString & " mV"
    End Sub

    Private Sub nudLoop1LeTh_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudLoop1LeTh.ValueChanged
        ' Code 15 is reserved for disabled. Other codes are offset by 2 before the 4 mV scaling,
        ' so code 3 shows (3+2)*4 = 20 mV.
        If nudLoop1LeTh.Value = 15 Then
            lblLoop1LeTh.Text = "Disabled"
        Else
            lblLoop1LeTh.Text = ((nudLoop1LeTh.Value + 2) * 4).ToString & " mV"
        End If
    End Sub

    Private Sub nudLoop1NiThresh_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudLoop1NiThresh.ValueChanged
        ' Negative inductor current threshold steps are 0.25 A; a code of 6 shows 1.5 A.
        lblLoop1NiThresh.Text = (nudLoop1NiThresh.Value * 0.25).ToString & " A"
    End Sub

    Private Sub nudLoop2DeOffAdj_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudLoop2OffTimeAdj.ValueChanged
        lblLoop2OffTimeAdj.Text = (nudLoop2OffTimeAdj.Value * 62.5).ToString & " ns"
    End Sub

    ''' <summary>
    ''' Same pulse width calculation as loop 1, using loop index 1 for Vin and Vout and the loop 2
    ''' controls.
    ''' </summary>
    Private Sub nudLoop2DePw_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudLoop2DePw.ValueChanged
        loop2Vout = Device(SelectedDeviceIndex).LoopNumber(1).VoutInitial
        loop2Vin = Device(SelectedDeviceIndex).LoopNumber(1).VinInitial
        If loop2Vin = 0 And loop2Vout = 0 Then
            loop2Vin = Device(SelectedDeviceIndex).LoopNumber(1).nudVin
            loop2Vout = Device(SelectedDeviceIndex).LoopNumber(1).nudVout
        End If
        Dim tmp As Single
        Dim de11bits As String = Int2Bin(nudLoop2DePw.Value, 3).ToString
        tmp = (4 + Bin2Int(de11bits.Substring(1, 2), False) * 2 ^ Bin2Int(de11bits.Substring(0, 1), False)) * (Math.Sqrt(loop2Vout / (loop2Vin * (loop2Vin - loop2Vout)))) * 11.49 * 20.83
        If chkLoop2DoubleDEPulseWidth.Checked Then tmp *= 2
        lblLoop2DePw.Text = Format(tmp, "0.00") & " ns"
    End Sub

    Private Sub nudLoop2DeThresh_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudLoop2DeThresh.ValueChanged
        lblLoop2DeThresh.Text = (nudLoop2DeThresh.Value * 4).ToString & " mV"
    End Sub

    Private Sub nudLoop2LeTh_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudLoop2LeTh.ValueChanged
        If nudLoop2LeTh.Value = 15 Then
            lblLoop2LeTh.Text = "Disabled"
        Else
            lblLoop2LeTh.Text = ((nudLoop2LeTh.Value + 2) * 4).ToString & " mV"
        End If
    End Sub

    Private Sub nudLoop2NiThresh_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudLoop2NiThresh.ValueChanged
        lblLoop2NiThresh.Text = (nudLoop2NiThresh.Value * 0.25).ToString & " A"
    End Sub

    ''' <summary>
    ''' Toggles the displayed pulse width by doubling or halving the number already in the label,
    ''' rather than recomputing it from Vin and Vout. This relies on the label text beginning with a
    ''' number followed by a space, as the pulse width handler writes it.
    ''' </summary>
    Private Sub chkLoop1DoubleDEPulseWidth_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLoop1DoubleDEPulseWidth.CheckedChanged
        Dim tmp As Single
        If chkLoop1DoubleDEPulseWidth.Checked Then
            tmp = CSng(lblLoop1DePw.Text.Substring(0, lblLoop1DePw.Text.IndexOf(" ") + 1)) * 2
            lblLoop1DePw.Text = Format(tmp, "#.00") & " ns"
        Else
            tmp = CSng(lblLoop1DePw.Text.Substring(0, lblLoop1DePw.Text.IndexOf(" ") + 1)) / 2
            lblLoop1DePw.Text = Format(tmp, "#.00") & " ns"
        End If
    End Sub

    ''' <summary>
    ''' Loop 2 counterpart: the label number is doubled when checked and halved when cleared, so
    ''' toggling twice returns the original width apart from two-decimal rounding.
    ''' </summary>
    Private Sub chkLoop2DoubleDEPulseWidth_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLoop2DoubleDEPulseWidth.CheckedChanged
        Dim tmp As Single
        If chkLoop2DoubleDEPulseWidth.Checked Then
            tmp = CSng(lblLoop2DePw.Text.Substring(0, lblLoop2DePw.Text.IndexOf(" ") + 1)) * 2
            lblLoop2DePw.Text = Format(tmp, "#.00") & " ns"
        Else
            tmp = CSng(lblLoop2DePw.Text.Substring(0, lblLoop2DePw.Text.IndexOf(" ") + 1)) / 2
            lblLoop2DePw.Text = Format(tmp, "#.00") & " ns"
        End If
    End Sub

End Class
