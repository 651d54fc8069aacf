' Edits the power-saving settings of the selected device's two loops. The numeric and trackbar
' controls hold raw register codes, and each control's change handler turns its code into a
' readable label in ns, mV or A. UpdateRegister runs from Apply or OK. It copies every control's
' raw code into the selected device's register entries, then writes to the device over i2c when
' the device's i2cOK is 2, and reports the outcome on the main form's status strip. Phase labels
' are cumulative: each shows the phase-1 threshold plus every delta up to that phase. The
' diode-emulation pulse-width label depends on the loop's input and output voltages and on a
' double-width checkbox, whose handler rescales the label text in place.
Partial Public Class SaddlebackR1PowerSaving
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Pushes every setting on the form to the device in one pass. This form's status strip back
    ''' colour doubles as a busy flag: orange means an update is under way, and a second call made
    ''' while it is orange does nothing. The flag is cleared at the end.
    ''' </summary>
    Private Sub UpdateRegister()
        If tssMessage.BackColor <> Color.Orange Then
            tssMessage.BackColor = Color.Orange

            ' Checkbox states go through Bln2Int. Numeric controls pass their raw step codes, not
            ' the scaled units shown in their labels. For example, a pulse-width code of 5 is sent
            ' as 5, not as the nanosecond figure.
            UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L0_DIODE_EMU_X2, Bln2Int(chkLoop1DoubleDEPulseWidth.Checked))
            UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L0_AUTO_PS_MODE, Bln2Int(chkLoop1AutoPsMode.Checked))
            UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L0_DE_OFF_TIME_ADJ, nudLoop1OffTimeAdj.Value)
            UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L0_DIODE_EMU_PW, nudLoop1DePw.Value)
            UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L0_DIODE_EMU_THRESH, nudLoop1DeThresh.Value)
            UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L0_INDUCTOR_NI_THRESH, nudLoop1NiThresh.Value)
            UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L0_LE_TH, nudLoop1LeTh.Value)

            ' Trackbars pass their own raw values. The phase-1 threshold and each delta are sent
            ' separately and are never summed, so a register gets the delta, not the cumulative
            ' current shown in the label.
            UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.LOOP_1_PHASE1_THRESH, tkbLoop1Phase1Thresh.Value)
            UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.LOOP_1_PHASE2_DELTA, tkbLoop1Phase2Delta.Value)
            UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.LOOP_1_PHASE3_DELTA, tkbLoop1Phase3Delta.Value)
            UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.LOOP_1_PHASE4_DELTA, tkbLoop1Phase4Delta.Value)
            UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.LOOP_1_PHASE5_DELTA, tkbLoop1Phase5Delta.Value)
            UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.LOOP_1_PHASE6_DELTA, tkbLoop1Phase6Delta.Value)

            ' The second loop's registers use the L1 and LOOP_2 names. They are filled from the
            ' Loop2 controls in the same order as the first loop.
            UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L1_DIODE_EMU_X2, Bln2Int(chkLoop2DoubleDEPulseWidth.Checked))
            UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L1_AUTO_PS_MODE, Bln2Int(chkLoop2AutoPsMode.Checked))
            UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L1_DE_OFF_TIME_ADJ, nudLoop2OffTimeAdj.Value)
            UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L1_DIODE_EMU_PW, nudLoop2DePw.Value)
            UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L1_DIODE_EMU_THRESH, nudLoop2DeThresh.Value)
            UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L1_INDUCTOR_NI_THRESH, nudLoop2NiThresh.Value)
            UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.L1_LE_TH, nudLoop2LeTh.Value)

            ' Only phase 1 to 3 values are written for the second loop.
            UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.LOOP_2_PHASE1_THRESH, tkbLoop2Phase1Thresh.Value)
            UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.LOOP_2_PHASE2_DELTA, tkbLoop2Phase2Delta.Value)
            UpdateWordRegisterValue(SelectedDeviceIndex, SaddlebackR1RegisterList.SaddlebackR1.LOOP_2_PHASE3_DELTA, tkbLoop2Phase3Delta.Value)

            ' The register values above are updated whatever the state of the device. The device
            ' write and the status message happen only when the device's i2cOK field equals 2.
            If Device(SelectedDeviceIndex).i2cOK = 2 Then
                ' Called with no arguments, so it relies on the values staged by the
                ' UpdateWordRegisterValue calls above. Its integer result selects the status text:
                ' 0 means success, -1 points at the USB link, and any other value points at power
                ' or the i2c address.
                Dim temp As Integer = i2cWriteSaddlebackDevice()

                If temp = 0 Then
                    Select Case temp
                        Case 0
                            ' These messages go to the main form's status strip, not to this
                            ' dialog's tssMessage, which serves only as the busy flag.
                            MainForm.tssMessage.Text = "Ready"
                            MainForm.tssMessage.ForeColor = Color.Black
                        Case -1
                            MainForm.tssMessage.Text = "Check USB cable connections"
                            MainForm.tssMessage.ForeColor = Color.Red
                        Case Else
                            MainForm.tssMessage.Text = "Check device 3.3V and i2c connection/address"
                            MainForm.tssMessage.ForeColor = Color.Red
                    End Select
                Else
                    ' Reached only for a nonzero result. -1 is singled out as a USB problem, and
                    ' every other nonzero code gets the device power and address message.
                    If temp = -1 Then
                        MainForm.tssMessage.Text = "Check USB cable connections"
                        MainForm.tssMessage.ForeColor = Color.Red
                    Else
                        MainForm.tssMessage.Text = "Check device 3.3V and i2c connection/address"
                        MainForm.tssMessage.ForeColor = Color.Red
                    End If
                End If
            End If

            ' Restoring white clears the busy flag so that the next Apply or OK can run
            ' UpdateRegister again.
            tssMessage.BackColor = Color.White
        End If
    End Sub

    ''' <summary>
    ''' Applies the settings but keeps the dialog open for further edits.
    ''' </summary>
    Private Sub btnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApply.Click
        UpdateRegister()
    End Sub

    ''' <summary>
    ''' Writes first and closes afterwards, so the device is updated from the control values before
    ''' the form goes away.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        UpdateRegister()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Closes without calling UpdateRegister, so nothing reaches the device registers.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        ' Shows the help form modelessly, so the user can keep editing this dialog while it is
        ' open.
        HelpNegativeCurrent.Show()
    End Sub

    ''' <summary>
    ''' Moving the phase-1 threshold shifts every later phase. Each label is (threshold + deltas so
    ''' far) * 2 A. For example, threshold 5 and phase-2 delta 3 give 10 A for phase 1 and 16 A for
    ''' phase 2.
    ''' </summary>
    Private Sub tkbLoop1Phase1Thresh_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles tkbLoop1Phase1Thresh.Scroll
        lblLoop1Phase1Thresh.Text = (tkbLoop1Phase1Thresh.Value * 2).ToString & " A"

        lblLoop1Phase2Delta.Text = ((tkbLoop1Phase1Thresh.Value + tkbLoop1Phase2Delta.Value) * 2).ToString & " A"
        lblLoop1Phase3Delta.Text = ((tkbLoop1Phase1Thresh.Value + tkbLoop1Phase2Delta.Value + tkbLoop1Phase3Delta.Value) * 2).ToString & " A"
        lblLoop1Phase4Delta.Text = ((tkbLoop1Phase1Thresh.Value + tkbLoop1Phase2Delta.Value + tkbLoop1Phase3Delta.Value + tkbLoop1Phase4Delta.Value) * 2).ToString & " A"
        lblLoop1Phase5Delta.Text = ((tkbLoop1Phase1Thresh.Value + tkbLoop1Phase2Delta.Value + tkbLoop1Phase3Delta.Value + tkbLoop1Phase4Delta.Value + tkbLoop1Phase5Delta.Value) * 2).ToString & " A"
        lblLoop1Phase6Delta.Text = ((tkbLoop1Phase1Thresh.Value + tkbLoop1Phase2Delta.Value + tkbLoop1Phase3Delta.Value + tkbLoop1Phase4Delta.Value + tkbLoop1Phase5Delta.Value + tkbLoop1Phase6Delta.Value) * 2).ToString & " A"
        lblLoop1Phase7Delta.Text = ((tkbLoop1Phase1Thresh.Value + tkbLoop1Phase2Delta.Value + tkbLoop1Phase3Delta.Value + tkbLoop1Phase4Delta.Value + tkbLoop1Phase5Delta.Value + tkbLoop1Phase6Delta.Value + tkbLoop1Phase7Delta.Value) * 2).ToString & " A"
    End Sub

    ''' <summary>
    ''' A delta changes only its own phase and the phases after it. Earlier labels are left alone,
    ''' because their sums do not include this delta.
    ''' </summary>
    Private Sub tkbLoop1Phase2Delta_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles tkbLoop1Phase2Delta.Scroll
        lblLoop1Phase2Delta.Text = ((tkbLoop1Phase1Thresh.Value + tkbLoop1Phase2Delta.Value) * 2).ToString & " A"
        lblLoop1Phase3Delta.Text = ((tkbLoop1Phase1Thresh.Value + tkbLoop1Phase2Delta.Value + tkbLoop1Phase3Delta.Value) * 2).ToString & " A"
        lblLoop1Phase4Delta.Text = ((tkbLoop1Phase1Thresh.Value + tkbLoop1Phase2Delta.Value + tkbLoop1Phase3Delta.Value + tkbLoop1Phase4Delta.Value) * 2).ToString & " A"
        lblLoop1Phase5Delta.Text = ((tkbLoop1Phase1Thresh.Value + tkbLoop1Phase2Delta.Value + tkbLoop1Phase3Delta.Value + tkbLoop1Phase4Delta.Value + tkbLoop1Phase5Delta.Value) * 2).ToString & " A"
        lblLoop1Phase6Delta.Text = ((tkbLoop1Phase1Thresh.Value + tkbLoop1Phase2Delta.Value + tkbLoop1Phase3Delta.Value + tkbLoop1Phase4Delta.Value + tkbLoop1Phase5Delta.Value + tkbLoop1Phase6Delta.Value) * 2).ToString & " A"
        lblLoop1Phase7Delta.Text = ((tkbLoop1Phase1Thresh.Value + tkbLoop1Phase2Delta.Value + tkbLoop1Phase3Delta.Value + tkbLoop1Phase4Delta.Value + tkbLoop1Phase5Delta.Value + tkbLoop1Phase6Delta.Value + tkbLoop1Phase7Delta.Value) * 2).ToString & " A"
    End Sub

    Private Sub tkbLoop1Phase3Delta_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles tkbLoop1Phase3Delta.Scroll
        lblLoop1Phase3Delta.Text = ((tkbLoop1Phase1Thresh.Value + tkbLoop1Phase2Delta.Value + tkbLoop1Phase3Delta.Value) * 2).ToString & " A"
        lblLoop1Phase4Delta.Text = ((tkbLoop1Phase1Thresh.Value + tkbLoop1Phase2Delta.Value + tkbLoop1Phase3Delta.Value + tkbLoop1Phase4Delta.Value) * 2).ToString & " A"
        lblLoop1Phase5Delta.Text = ((tkbLoop1Phase1Thresh.Value + tkbLoop1Phase2Delta.Value + tkbLoop1Phase3Delta.Value + tkbLoop1Phase4Delta.Value + tkbLoop1Phase5Delta.Value) * 2).ToString & " A"
        lblLoop1Phase6Delta.Text = ((tkbLoop1Phase1Thresh.Value + tkbLoop1Phase2Delta.Value + tkbLoop1Phase3Delta.Value + tkbLoop1Phase4Delta.Value + tkbLoop1Phase5Delta.Value + tkbLoop1Phase6Delta.Value) * 2).ToString & " A"
        lblLoop1Phase7Delta.Text = ((tkbLoop1Phase1Thresh.Value + tkbLoop1Phase2Delta.Value + tkbLoop1Phase3Delta.Value + tkbLoop1Phase4Delta.Value + tkbLoop1Phase5Delta.Value + tkbLoop1Phase6Delta.Value + tkbLoop1Phase7Delta.Value) * 2).ToString & " A"
    End Sub

    ''' <summary>
    ''' The same cumulative sum, starting at phase 4.
    ''' </summary>
    Private Sub tkbLoop1Phase4Delta_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles tkbLoop1Phase4Delta.Scroll
        lblLoop1Phase4Delta.Text = ((tkbLoop1Phase1Thresh.Value + tkbLoop1Phase2Delta.Value + tkbLoop1Phase3Delta.Value + tkbLoop1Phase4Delta.Value) * 2).ToString & " A"
        lblLoop1Phase5Delta.Text = ((tkbLoop1Phase1Thresh.Value + tkbLoop1Phase2Delta.Value + tkbLoop1Phase3Delta.Value + tkbLoop1Phase4Delta.Value + tkbLoop1Phase5Delta.Value) * 2).ToString & " A"
        lblLoop1Phase6Delta.Text = ((tkbLoop1Phase1Thresh.Value + tkbLoop1Phase2Delta.Value + tkbLoop1Phase3Delta.Value + tkbLoop1Phase4Delta.Value + tkbLoop1Phase5Delta.Value + tkbLoop1Phase6Delta.Value) * 2).ToString & " A"
        lblLoop1Phase7Delta.Text = ((tkbLoop1Phase1Thresh.Value + tkbLoop1Phase2Delta.Value + tkbLoop1Phase3Delta.Value + tkbLoop1Phase4Delta.Value + tkbLoop1Phase5Delta.Value + tkbLoop1Phase6Delta.Value + tkbLoop1Phase7Delta.Value) * 2).ToString & " A"
    End Sub

    Private Sub tkbLoop1Phase5Delta_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles tkbLoop1Phase5Delta.Scroll
        lblLoop1Phase5Delta.Text = ((tkbLoop1Phase1Thresh.Value + tkbLoop1Phase2Delta.Value + tkbLoop1Phase3Delta.Value + tkbLoop1Phase4Delta.Value + tkbLoop1Phase5Delta.Value) * 2).ToString & " A"
        lblLoop1Phase6Delta.Text = ((tkbLoop1Phase1Thresh.Value + tkbLoop1Phase2Delta.Value + tkbLoop1Phase3Delta.Value + tkbLoop1Phase4Delta.Value + tkbLoop1Phase5Delta.Value + tkbLoop1Phase6Delta.Value) * 2).ToString & " A"
        lblLoop1Phase7Delta.Text = ((tkbLoop1Phase1Thresh.Value + tkbLoop1Phase2Delta.Value + tkbLoop1Phase3Delta.Value + tkbLoop1Phase4Delta.Value + tkbLoop1Phase5Delta.Value + tkbLoop1Phase6Delta.Value + tkbLoop1Phase7Delta.Value) * 2).ToString & " A"
    End Sub

    ''' <summary>
    ''' The phase-7 label adds the phase-6 delta twice because the next line forces phase 7 to equal
    ''' phase 6. Setting a TrackBar's Value in code does not raise Scroll, so the phase-7 handler
    ''' will not refresh the label itself. For example, a sum of 20 up to phase 6 with a phase-6
    ''' delta of 2 shows 44 A for phase 7.
    ''' </summary>
    Private Sub tkbLoop1Phase6Delta_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles tkbLoop1Phase6Delta.Scroll
        lblLoop1Phase6Delta.Text = ((tkbLoop1Phase1Thresh.Value + tkbLoop1Phase2Delta.Value + tkbLoop1Phase3Delta.Value + tkbLoop1Phase4Delta.Value + tkbLoop1Phase5Delta.Value + tkbLoop1Phase6Delta.Value) * 2).ToString & " A"
        lblLoop1Phase7Delta.Text = ((tkbLoop1Phase1Thresh.Value + tkbLoop1Phase2Delta.Value + tkbLoop1Phase3Delta.Value + tkbLoop1Phase4Delta.Value + tkbLoop1Phase5Delta.Value + tkbLoop1Phase6Delta.Value + tkbLoop1Phase6Delta.Value) * 2).ToString & " A"
        tkbLoop1Phase7Delta.Value = tkbLoop1Phase6Delta.Value
    End Sub

    ''' <summary>
    ''' Fires only when the user moves the phase-7 trackbar directly. It then uses the phase-7
    ''' value, which may differ from phase 6 until phase 6 is moved again.
    ''' </summary>
    Private Sub tkbLoop1Phase7Delta_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles tkbLoop1Phase7Delta.Scroll
        lblLoop1Phase7Delta.Text = ((tkbLoop1Phase1Thresh.Value + tkbLoop1Phase2Delta.Value + tkbLoop1Phase3Delta.Value + tkbLoop1Phase4Delta.Value + tkbLoop1Phase5Delta.Value + tkbLoop1Phase6Delta.Value + tkbLoop1Phase7Delta.Value) * 2).ToString & " A"
    End Sub

    ''' <summary>
    ''' The second loop has four phases. The labels follow the same rule: the cumulative sum of
    ''' steps times 2 A.
    ''' </summary>
    Private Sub tkbLoop2Phase1Thresh_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles tkbLoop2Phase1Thresh.Scroll
        lblLoop2Phase1Thresh.Text = (tkbLoop2Phase1Thresh.Value * 2).ToString & " A"

        lblLoop2Phase2Delta.Text = ((tkbLoop2Phase1Thresh.Value + tkbLoop2Phase2Delta.Value) * 2).ToString & " A"
        lblLoop2Phase3Delta.Text = ((tkbLoop2Phase1Thresh.Value + tkbLoop2Phase2Delta.Value + tkbLoop2Phase3Delta.Value) * 2).ToString & " A"
        lblLoop2Phase4Delta.Text = ((tkbLoop2Phase1Thresh.Value + tkbLoop2Phase2Delta.Value + tkbLoop2Phase3Delta.Value + tkbLoop2Phase4Delta.Value) * 2).ToString & " A"
    End Sub

    Private Sub tkbLoop2Phase2Delta_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles tkbLoop2Phase2Delta.Scroll
        lblLoop2Phase2Delta.Text = ((tkbLoop2Phase1Thresh.Value + tkbLoop2Phase2Delta.Value) * 2).ToString & " A"
        lblLoop2Phase3Delta.Text = ((tkbLoop2Phase1Thresh.Value + tkbLoop2Phase2Delta.Value + tkbLoop2Phase3Delta.Value) * 2).ToString & " A"
        lblLoop2Phase4Delta.Text = ((tkbLoop2Phase1Thresh.Value + tkbLoop2Phase2Delta.Value + tkbLoop2Phase3Delta.Value + tkbLoop2Phase4Delta.Value) * 2).ToString & " A"
    End Sub

    ''' <summary>
    ''' After the labels are refreshed, the phase-4 trackbar is set to the phase-3 value. That
    ''' assignment does not raise Scroll.
    ''' </summary>
    Private Sub tkbLoop2Phase3Delta_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles tkbLoop2Phase3Delta.Scroll
        lblLoop2Phase3Delta.Text = ((tkbLoop2Phase1Thresh.Value + tkbLoop2Phase2Delta.Value + tkbLoop2Phase3Delta.Value) * 2).ToString & " A"
        lblLoop2Phase4Delta.Text = ((tkbLoop2Phase1Thresh.Value + tkbLoop2Phase2Delta.Value + tkbLoop2Phase3Delta.Value + tkbLoop2Phase4Delta.Value) * 2).ToString & " A"
        tkbLoop2Phase4Delta.Value = tkbLoop2Phase3Delta.Value
    End Sub

    ''' <summary>
    ''' Recomputes the full four-term sum for the last phase of the second loop.
    ''' </summary>
    Private Sub tkbLoop2Phase4Delta_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles tkbLoop2Phase4Delta.Scroll
        lblLoop2Phase4Delta.Text = ((tkbLoop2Phase1Thresh.Value + tkbLoop2Phase2Delta.Value + tkbLoop2Phase3Delta.Value + tkbLoop2Phase4Delta.Value) * 2).ToString & " A"
    End Sub

    ''' <summary>
    ''' Each off-time step is 62.5 ns, so a code of 4 shows 250 ns.
    ''' </summary>
    Private Sub nudLoop1DeOffAdj_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudLoop1OffTimeAdj.ValueChanged
        lblLoop1OffTimeAdj.Text = (nudLoop1OffTimeAdj.Value * 62.5).ToString & " ns"
    End Sub

    ''' <summary>
    ''' Estimates the diode-emulation pulse width in ns from the code and the loop's operating
    ''' voltages.
    ''' </summary>
    Private Sub nudLoop1DePw_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudLoop1DePw.ValueChanged
        ' Element 2 of the loop entry is read as the output voltage and element 0 as the input
        ' voltage. When both are zero, the loop's nudVin and nudVout values are used instead.
        loop1Vout = Device(SelectedDeviceIndex).LoopNumber(0)(2)
        loop1Vin = Device(SelectedDeviceIndex).LoopNumber(0)(0)

        If loop1Vin = 0 And loop1Vout = 0 Then
            loop1Vin = CSng(Device(SelectedDeviceIndex).LoopNumber(0).nudVin)
            loop1Vout = CSng(Device(SelectedDeviceIndex).LoopNumber(0).nudVout)
        End If

        Dim Tdead As Single

        ' The code is turned into a 3-character string by Int2Bin. The first character is the
        ' exponent and the last two characters are the multiplier. The factor (4 + multiplier *
        ' 2^exponent) is scaled by sqrt(Vout / (Vin * (Vin - Vout))) * 11.49 * 20.83. For example,
        ' multiplier 3 and exponent 1 give a factor of 4 + 6 = 10. An input voltage equal to or
        ' below the output voltage makes that square root non-numeric.
        Dim temp As String = Int2Bin(CInt(nudLoop1DePw.Value), 3).ToString()

        'tdead = (4 + (b104 * 2^b3) * sqrt (Vout / (Vin * (Vin-Vout)))
        Tdead = CSng((4 + Bin2Int(temp.Substring(1, 2), False) * (2 ^ Bin2Int(temp.Substring(0, 1), False))) * Math.Sqrt(loop1Vout / (loop1Vin * (loop1Vin - loop1Vout))) * 11.49 * 20.83)

        ' Matches the doubling done by the checkbox handler, so the label agrees with the checkbox
        ' state whichever control changed last.
        If (chkLoop1DoubleDEPulseWidth.Checked) Then
            Tdead = Tdead * 2
        End If
        ' The label keeps the form "number ns", with the number before the first space. The
        ' checkbox handler depends on that format to parse the value back out.
        lblLoop1DePw.Text = Format(Tdead, "0.00") & " ns"
    End Sub

    ''' <summary>
    ''' 4 mV per step, so a code of 10 shows 40 mV.
    ''' </summary>
    Private Sub nudLoop1DeThresh_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudLoop1DeThresh.ValueChanged
        lblLoop1DeThresh.Text = (nudLoop1DeThresh.Value * 4).ToString & " mV"
    End Sub

    Private Sub nudLoop1LeTh_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudLoop1LeTh.ValueChanged
        ' Code 15 is shown as disabled instead of a voltage. Other codes are offset by two steps
        ' of 4 mV: code 0 shows 8 mV and code 14 shows 64 mV.
        If nudLoop1LeTh.Value = 15 Then
            lblLoop1LeTh.Text = ("Disabled")
        Else
            lblLoop1LeTh.Text = ((nudLoop1LeTh.Value + 2) * 4).ToString & " mV"
        End If
    End Sub

    ''' <summary>
    ''' 0.25 A per step, so a code of 8 shows 2 A.
    ''' </summary>
    Private Sub nudLoop1NiThresh_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudLoop1NiThresh.ValueChanged
        lblLoop1NiThresh.Text = (nudLoop1NiThresh.Value * 0.25).ToString & " A"
    End Sub

    ''' <summary>
    ''' Same 62.5 ns scaling as the first loop's off-time label.
    ''' </summary>
    Private Sub nudLoop2DeOffAdj_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudLoop2OffTimeAdj.ValueChanged
        lblLoop2OffTimeAdj.Text = (nudLoop2OffTimeAdj.Value * 62.5).ToString & " ns"
    End Sub

    ''' <summary>
    ''' Same calculation as the first loop's pulse-width handler, but it reads loop entry 1 and the
    ''' second loop's controls.
    ''' </summary>
    Private Sub nudLoop2DePw_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudLoop2DePw.ValueChanged
        loop2Vout = Device(SelectedDeviceIndex).LoopNumber(1)(2)
        loop2Vin = Device(SelectedDeviceIndex).LoopNumber(1)(0)

        If loop2Vin = 0 And loop2Vout = 0 Then
            loop2Vin = CSng(Device(SelectedDeviceIndex).LoopNumber(1).nudVin)
            loop2Vout = CSng(Device(SelectedDeviceIndex).LoopNumber(1).nudVout)
        End If

        Dim Tdead As Single

        ' Same split as the first loop: character 0 is the exponent and characters 1 to 2 are the
        ' multiplier.
        Dim temp As String = Int2Bin(CInt(nudLoop2DePw.Value), 3).ToString()

        'tdead = (4 + (b104 * 2^b3) * sqrt (Vout / (Vin * (Vin-Vout)))
        Tdead = CSng((4 + Bin2Int(temp.Substring(1, 2), False) * (2 ^ Bin2Int(temp.Substring(0, 1), False))) * Math.Sqrt(loop2Vout / (loop2Vin * (loop2Vin - loop2Vout))) * 11.49 * 20.83)

        ' Doubling follows the second loop's X2 checkbox.
        If (chkLoop2DoubleDEPulseWidth.Checked) Then
            Tdead = Tdead * 2
        End If
        lblLoop2DePw.Text = Format(Tdead, "0.00") & " ns"
    End Sub

    ''' <summary>
    ''' 4 mV per step, as for the first loop.
    ''' </summary>
    Private Sub nudLoop2DeThresh_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudLoop2DeThresh.ValueChanged
        lblLoop2DeThresh.Text = (nudLoop2DeThresh.Value * 4).ToString & " mV"
    End Sub

    ''' <summary>
    ''' Code 15 means disabled. Other codes show (code + 2) * 4 mV.
    ''' </summary>
    Private Sub nudLoop2LeTh_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudLoop2LeTh.ValueChanged
        If nudLoop2LeTh.Value = 15 Then
            lblLoop2LeTh.Text = ("Disabled")
        Else
            lblLoop2LeTh.Text = ((nudLoop2LeTh.Value + 2) * 4).ToString & " mV"
        End If
    End Sub

    ''' <summary>
    ''' 0.25 A per step, as for the first loop.
    ''' </summary>
    Private Sub nudLoop2NiThresh_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudLoop2NiThresh.ValueChanged
        lblLoop2NiThresh.Text = (nudLoop2NiThresh.Value * 0.25).ToString & " A"
    End Sub

    ''' <summary>
    ''' Rescales the existing label instead of recomputing the formula. It takes the text up to and
    ''' including the first space, converts it with CSng, and then doubles or halves it. Toggling on
    ''' and then off therefore returns the original value, but only if the label still holds the
    ''' current pulse width in "number ns" form.
    ''' </summary>
    Private Sub chkLoop1DoubleDEPulseWidth_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLoop1DoubleDEPulseWidth.CheckedChanged
        If (chkLoop1DoubleDEPulseWidth.Checked) Then
            Dim val As Single = CSng(lblLoop1DePw.Text.Substring(0, lblLoop1DePw.Text.IndexOf(" ") + 1)) * 2
            ' The "#.00" format drops a leading zero, so 0.5 shows as ".50". This differs from the
            ' "0.00" format used by the pulse-width handler.
            lblLoop1DePw.Text = Format(val, "#.00") & " ns"
        Else
            Dim val As Single = CSng(lblLoop1DePw.Text.Substring(0, lblLoop1DePw.Text.IndexOf(" ") + 1)) / 2
            lblLoop1DePw.Text = Format(val, "#.00") & " ns"
        End If
    End Sub

    ''' <summary>
    ''' The second loop's checkbox uses the same parse-and-rescale approach on its own label. It has
    ''' the same dependence on the "number ns" text.
    ''' </summary>
    Private Sub chkLoop2DoubleDEPulseWidth_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLoop2DoubleDEPulseWidth.CheckedChanged
        If (chkLoop2DoubleDEPulseWidth.Checked) Then
            Dim val As Single = CSng(lblLoop2DePw.Text.Substring(0, lblLoop2DePw.Text.IndexOf(" ") + 1)) * 2
            lblLoop2DePw.Text = Format(val, "#.00") & " ns"
        Else
            Dim val As Single = CSng(lblLoop2DePw.Text.Substring(0, lblLoop2DePw.Text.IndexOf(" ") + 1)) / 2
            lblLoop2DePw.Text = Format(val, "#.00") & " ns"
        End If
    End Sub

End Class
