' Lets a user adjust power-saving settings for two control loops, shows each raw control value in
' physical units, and writes the settings to the selected device. Trackbar Scroll handlers and
' numeric ValueChanged handlers only refresh labels; no register is touched until Apply or OK
' calls UpdateRegister. UpdateRegister stages each value with UpdateWordRegisterValue for
' GlobalVariables.SelectedDeviceIndex. When that device's i2cOK is 2, it then pushes the values
' with i2cWriteSugarloafR0Device and reports the outcome in MainForm's status text. The
' pulse-width labels are computed from loop voltages held in the device's LoopNumber entries, and
' the double-width checkboxes rescale that label text in place, so the label text is state shared
' by both sets of handlers.
Partial Public Class SugarloafR0PowerSaving
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds every threshold label from the trackbars, first forcing the higher phase deltas to
    ''' follow a single source bar in each loop, so call it after any trackbar change.
    ''' </summary>
    Sub UpdateDisplayThreshold()
        'loop 1 most transitions should only have to happen moving from phase 7 to 1
        tkbLoop1Phase7Delta.Value = tkbLoop1Phase6Delta.Value
        tkbLoop1Phase8Delta.Value = tkbLoop1Phase6Delta.Value
        tkbLoop1Phase9Delta.Value = tkbLoop1Phase6Delta.Value
        tkbLoop1Phase10Delta.Value = tkbLoop1Phase6Delta.Value
        tkbLoop1Phase11Delta.Value = tkbLoop1Phase6Delta.Value
        tkbLoop1Phase12Delta.Value = tkbLoop1Phase6Delta.Value
        tkbLoop1Phase13Delta.Value = tkbLoop1Phase6Delta.Value
        tkbLoop1Phase14Delta.Value = tkbLoop1Phase6Delta.Value
        tkbLoop1Phase15Delta.Value = tkbLoop1Phase6Delta.Value
        'loop 2 most transitions should only have to happen moving from phase 2 to 7
        tkbLoop2Phase3Delta.Value = tkbLoop2Phase2Delta.Value
        tkbLoop2Phase4Delta.Value = tkbLoop2Phase2Delta.Value
        tkbLoop2Phase5Delta.Value = tkbLoop2Phase2Delta.Value
        tkbLoop2Phase6Delta.Value = tkbLoop2Phase2Delta.Value
        tkbLoop2Phase7Delta.Value = tkbLoop2Phase2Delta.Value
        'loop 1 update label
        lblLoop1Phase1Thresh.Text = (tkbLoop1Phase1Thresh.Value * 2 - 3).ToString + " A"
        ' Later phases are cumulative: the threshold is phase 1 plus all deltas up to that phase,
        ' scaled the same way, e.g. phase 1 = 5 and delta 2 = 2 gives (7*2-3) = 11 A.
        lblLoop1Phase2Delta.Text = ((tkbLoop1Phase1Thresh.Value + tkbLoop1Phase2Delta.Value) * 2 - 3).ToString + " A"
        lblLoop1Phase3Delta.Text = ((tkbLoop1Phase1Thresh.Value + tkbLoop1Phase2Delta.Value + tkbLoop1Phase3Delta.Value) * 2 - 3).ToString + " A"
        lblLoop1Phase4Delta.Text = ((tkbLoop1Phase1Thresh.Value + tkbLoop1Phase2Delta.Value + tkbLoop1Phase3Delta.Value + tkbLoop1Phase4Delta.Value) * 2 - 3).ToString + " A"
        lblLoop1Phase5Delta.Text = ((tkbLoop1Phase1Thresh.Value + tkbLoop1Phase2Delta.Value + tkbLoop1Phase3Delta.Value + tkbLoop1Phase4Delta.Value + tkbLoop1Phase5Delta.Value) * 2 - 3).ToString + " A"
        lblLoop1Phase6Delta.Text = ((tkbLoop1Phase1Thresh.Value + tkbLoop1Phase2Delta.Value + tkbLoop1Phase3Delta.Value + tkbLoop1Phase4Delta.Value + tkbLoop1Phase5Delta.Value + tkbLoop1Phase6Delta.Value) * 2 - 3).ToString + " A"
        ' From here on the deltas summed were just copied from phase 6, so with phase 6 delta d
        ' each label is 2*d A above the one before.
        lblLoop1Phase7Delta.Text = ((tkbLoop1Phase1Thresh.Value + tkbLoop1Phase2Delta.Value + tkbLoop1Phase3Delta.Value + tkbLoop1Phase4Delta.Value + tkbLoop1Phase5Delta.Value + tkbLoop1Phase6Delta.Value + tkbLoop1Phase7Delta.Value) * 2 - 3).ToString + " A"
        lblLoop1Phase8Delta.Text = ((tkbLoop1Phase1Thresh.Value + tkbLoop1Phase2Delta.Value + tkbLoop1Phase3Delta.Value + tkbLoop1Phase4Delta.Value + tkbLoop1Phase5Delta.Value + tkbLoop1Phase6Delta.Value + tkbLoop1Phase7Delta.Value + tkbLoop1Phase8Delta.Value) * 2 - 3).ToString + " A"
        lblLoop1Phase8Delta.Text = ((tkbLoop1Phase1Thresh.Value + tkbLoop1Phase2Delta.Value + tkbLoop1Phase3Delta.Value + tkbLoop1Phase4Delta.Value + tkbLoop1Phase5Delta.Value + tkbLoop1Phase6Delta.Value + tkbLoop1Phase7Delta.Value + tkbLoop1Phase8Delta.Value) * 2 - 3).ToString + " A"
        lblLoop1Phase9Delta.Text = ((tkbLoop1Phase1Thresh.Value + tkbLoop1Phase2Delta.Value + tkbLoop1Phase3Delta.Value + tkbLoop1Phase4Delta.Value + tkbLoop1Phase5Delta.Value + tkbLoop1Phase6Delta.Value + tkbLoop1Phase7Delta.Value + tkbLoop1Phase8Delta.Value + tkbLoop1Phase9Delta.Value) * 2 - 3).ToString + " A"
        lblLoop1Phase10Delta.Text = ((tkbLoop1Phase1Thresh.Value + tkbLoop1Phase2Delta.Value + tkbLoop1Phase3Delta.Value + tkbLoop1Phase4Delta.Value + tkbLoop1Phase5Delta.Value + tkbLoop1Phase6Delta.Value + tkbLoop1Phase7Delta.Value + tkbLoop1Phase8Delta.Value + tkbLoop1Phase9Delta.Value + tkbLoop1Phase10Delta.Value) * 2 - 3).ToString + " A"
        lblLoop1Phase11Delta.Text = ((tkbLoop1Phase1Thresh.Value + tkbLoop1Phase2Delta.Value + tkbLoop1Phase3Delta.Value + tkbLoop1Phase4Delta.Value + tkbLoop1Phase5Delta.Value + tkbLoop1Phase6Delta.Value + tkbLoop1Phase7Delta.Value + tkbLoop1Phase8Delta.Value + tkbLoop1Phase9Delta.Value + tkbLoop1Phase10Delta.Value + tkbLoop1Phase11Delta.Value) * 2 - 3).ToString + " A"
        lblLoop1Phase12Delta.Text = ((tkbLoop1Phase1Thresh.Value + tkbLoop1Phase2Delta.Value + tkbLoop1Phase3Delta.Value + tkbLoop1Phase4Delta.Value + tkbLoop1Phase5Delta.Value + tkbLoop1Phase6Delta.Value + tkbLoop1Phase7Delta.Value + tkbLoop1Phase8Delta.Value + tkbLoop1Phase9Delta.Value + tkbLoop1Phase10Delta.Value + tkbLoop1Phase11Delta.Value + tkbLoop1Phase12Delta.Value) * 2 - 3).ToString + " A"
        lblLoop1Phase13Delta.Text = ((tkbLoop1Phase1Thresh.Value + tkbLoop1Phase2Delta.Value + tkbLoop1Phase3Delta.Value + tkbLoop1Phase4Delta.Value + tkbLoop1Phase5Delta.Value + tkbLoop1Phase6Delta.Value + tkbLoop1Phase7Delta.Value + tkbLoop1Phase8Delta.Value + tkbLoop1Phase9Delta.Value + tkbLoop1Phase10Delta.Value + tkbLoop1Phase11Delta.Value + tkbLoop1Phase12Delta.Value + tkbLoop1Phase13Delta.Value) * 2 - 3).ToString + " A"
        lblLoop1Phase14Delta.Text = ((tkbLoop1Phase1Thresh.Value + tkbLoop1Phase2Delta.Value + tkbLoop1Phase3Delta.Value + tkbLoop1Phase4Delta.Value + tkbLoop1Phase5Delta.Value + tkbLoop1Phase6Delta.Value + tkbLoop1Phase7Delta.Value + tkbLoop1Phase8Delta.Value + tkbLoop1Phase9Delta.Value + tkbLoop1Phase10Delta.Value + tkbLoop1Phase11Delta.Value + tkbLoop1Phase12Delta.Value + tkbLoop1Phase13Delta.Value + tkbLoop1Phase14Delta.Value) * 2 - 3).ToString + " A"
        lblLoop1Phase15Delta.Text = ((tkbLoop1Phase1Thresh.Value + tkbLoop1Phase2Delta.Value + tkbLoop1Phase3Delta.Value + tkbLoop1Phase4Delta.Value + tkbLoop1Phase5Delta.Value + tkbLoop1Phase6Delta.Value + tkbLoop1Phase7Delta.Value + tkbLoop1Phase8Delta.Value + tkbLoop1Phase9Delta.Value + tkbLoop1Phase10Delta.Value + tkbLoop1Phase11Delta.Value + tkbLoop1Phase12Delta.Value + tkbLoop1Phase13Delta.Value + tkbLoop1Phase14Delta.Value + tkbLoop1Phase15Delta.Value) * 2 - 3).ToString + " A"
        'loop 2 update label
        lblLoop2Phase1Thresh.Text = (tkbLoop2Phase1Thresh.Value * 2 - 3).ToString + " A"
        lblLoop2Phase2Delta.Text = ((tkbLoop2Phase1Thresh.Value + tkbLoop2Phase2Delta.Value) * 2 - 3).ToString + " A"
        lblLoop2Phase3Delta.Text = ((tkbLoop2Phase1Thresh.Value + tkbLoop2Phase2Delta.Value + tkbLoop2Phase3Delta.Value) * 2 - 3).ToString + " A"
        lblLoop2Phase4Delta.Text = ((tkbLoop2Phase1Thresh.Value + tkbLoop2Phase2Delta.Value + tkbLoop2Phase3Delta.Value + tkbLoop2Phase4Delta.Value) * 2 - 3).ToString + " A"
        lblLoop2Phase5Delta.Text = ((tkbLoop2Phase1Thresh.Value + tkbLoop2Phase2Delta.Value + tkbLoop2Phase3Delta.Value + tkbLoop2Phase4Delta.Value + tkbLoop2Phase5Delta.Value) * 2 - 3).ToString + " A"
        lblLoop2Phase6Delta.Text = ((tkbLoop2Phase1Thresh.Value + tkbLoop2Phase2Delta.Value + tkbLoop2Phase3Delta.Value + tkbLoop2Phase4Delta.Value + tkbLoop2Phase5Delta.Value + tkbLoop2Phase6Delta.Value) * 2 - 3).ToString + " A"
        lblLoop2Phase7Delta.Text = ((tkbLoop2Phase1Thresh.Value + tkbLoop2Phase2Delta.Value + tkbLoop2Phase3Delta.Value + tkbLoop2Phase4Delta.Value + tkbLoop2Phase5Delta.Value + tkbLoop2Phase6Delta.Value + tkbLoop2Phase7Delta.Value) * 2 - 3).ToString + " A"
    End Sub

    ''' <summary>
    ''' Stages all loop settings into the register values for the selected device, then sends them
    ''' over i2c if that device's link state allows it.
    ''' </summary>
    Sub UpdateRegister()
        'only allow a change once now, this will be change for just variable value at a time, not update entire register
        If tssMessage.BackColor <> Color.Orange Then
            tssMessage.BackColor = Color.Orange
            ' Checkbox states go through Bln2Int so the register receives a number, not a Boolean.
            UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.L0_DIODE_EMU_X2, Bln2Int(chkLoop1DoubleDEPulseWidth.Checked))
            UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.L0_AUTO_PS_MODE, Bln2Int(chkLoop1AutoPsMode.Checked))
            ' NumericUpDown values are Decimal and are handed over as they stand;
            ' UpdateWordRegisterValue receives the raw step count, not the ns, mV or A shown in
            ' the labels.
            UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.L0_DE_OFF_TIME_ADJ, nudLoop1OffTimeAdj.Value)
            UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.L0_DIODE_EMU_PW, nudLoop1DePw.Value)
            UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.L0_DIODE_EMU_THRESH, nudLoop1DeThresh.Value)
            UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.L0_INDUCTOR_NI_THRESH, nudLoop1NiThresh.Value)
            UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.L0_LE_TH, nudLoop1LeTh.Value)
            ' For loop 1 only the phase 1 threshold and the deltas for phases 2 to 6 are sent;
            ' phases 7 and up mirror phase 6 on screen.
            UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.LOOP_1_PHASE1_THRESH, tkbLoop1Phase1Thresh.Value)
            UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.LOOP_1_PHASE2_DELTA, tkbLoop1Phase2Delta.Value)
            UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.LOOP_1_PHASE3_DELTA, tkbLoop1Phase3Delta.Value)
            UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.LOOP_1_PHASE4_DELTA, tkbLoop1Phase4Delta.Value)
            UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.LOOP_1_PHASE5_DELTA, tkbLoop1Phase5Delta.Value)
            UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.LOOP_1_PHASE6_DELTA, tkbLoop1Phase6Delta.Value)
            UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.L1_DIODE_EMU_X2, Bln2Int(chkLoop2DoubleDEPulseWidth.Checked))
            UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.L1_AUTO_PS_MODE, Bln2Int(chkLoop2AutoPsMode.Checked))
            UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.L1_DE_OFF_TIME_ADJ, nudLoop2OffTimeAdj.Value)
            UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.L1_DIODE_EMU_PW, nudLoop2DePw.Value)
            UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.L1_DIODE_EMU_THRESH, nudLoop2DeThresh.Value)
            UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.L1_INDUCTOR_NI_THRESH, nudLoop2NiThresh.Value)
            UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.L1_LE_TH, nudLoop2LeTh.Value)
            ' For loop 2 only the phase 1 threshold and the phase 2 delta are sent; phases 3 to 7
            ' mirror phase 2 on screen.
            UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.LOOP_2_PHASE1_THRESH, tkbLoop2Phase1Thresh.Value)
            UsbCommandModule.UpdateWordRegisterValue(GlobalVariables.SelectedDeviceIndex, SugarloafR0RegisterList.SugarloafR0.LOOP_2_PHASE2_DELTA, tkbLoop2Phase2Delta.Value)
            ' With any other i2cOK value the staged values are not written and MainForm's status
            ' message is left unchanged.
            If GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).i2cOK = 2 Then
                ' A result of 0 means success, -1 is reported as a USB problem, and any other
                ' value is reported as a device supply or i2c address problem.
                Select Case i2cWriteSugarloafR0Device()
                    Case 0
                        MainForm.tssMessage.Text = "Ready"
                        MainForm.tssMessage.ForeColor = Color.Black
                    Case -1
                        MainForm.tssMessage.Text = "Check USB cable connections"
                        MainForm.tssMessage.ForeColor = Color.Red
                    Case Else
                        MainForm.tssMessage.Text = "Check device 3.3V and i2c connection/address"
                        MainForm.tssMessage.ForeColor = Color.Red
                End Select
            End If
            ' Clears the busy flag so the next Apply or OK can write again.
            tssMessage.BackColor = Color.White
        End If

    End Sub

    ''' <summary>
    ''' Writes the settings and keeps the form open for further adjustment.
    ''' </summary>
    Private Sub btnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApply.Click

        UpdateRegister()

    End Sub

    ''' <summary>
    ''' Writes first and then closes, so the write has finished before the form is closed.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        UpdateRegister()

        Me.Close()

    End Sub

    ''' <summary>
    ''' Closes without calling UpdateRegister, so any changes made on the form are not written to
    ''' the device.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        Me.Close()

    End Sub

    ''' <summary>
    ''' Show opens the help form without blocking this one.
    ''' </summary>
    Private Sub btnHelp_Click(sender As System.Object, e As System.EventArgs) Handles btnHelp.Click

        HelpNegativeCurrent.Show()

    End Sub

#Region "Threshold Update"

    ''' <summary>
    ''' Every Scroll handler in this region calls the same routine, which recomputes all labels for
    ''' both loops, not just the one for the bar that moved.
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

    ''' <summary>
    ''' The phase 6 bar drives phases 7 to 15 of loop 1, so moving it changes ten labels.
    ''' </summary>
    Private Sub tkbLoop1Phase6Delta_Scroll(sender As System.Object, e As System.EventArgs) Handles tkbLoop1Phase6Delta.Scroll

        UpdateDisplayThreshold()

    End Sub

    ''' <summary>
    ''' UpdateDisplayThreshold sets this bar back to the phase 6 delta, so its displayed value
    ''' follows phase 6.
    ''' </summary>
    Private Sub tkbLoop1Phase7Delta_Scroll(sender As System.Object, e As System.EventArgs) Handles tkbLoop1Phase7Delta.Scroll

        UpdateDisplayThreshold()

    End Sub

    Private Sub tkbLoop2Phase1Thresh_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles tkbLoop2Phase1Thresh.Scroll

        UpdateDisplayThreshold()

    End Sub

    ''' <summary>
    ''' The phase 2 bar drives phases 3 to 7 of loop 2.
    ''' </summary>
    Private Sub tkbLoop2Phase2Delta_Scroll(sender As System.Object, e As System.EventArgs) Handles tkbLoop2Phase2Delta.Scroll

        UpdateDisplayThreshold()

    End Sub

    ''' <summary>
    ''' As with loop 1 phase 7, this bar is reset to the phase 2 delta by UpdateDisplayThreshold.
    ''' </summary>
    Private Sub tkbLoop2Phase3Delta_Scroll(sender As System.Object, e As System.EventArgs) Handles tkbLoop2Phase3Delta.Scroll

        UpdateDisplayThreshold()

    End Sub

    Private Sub tkbLoop2Phase4Delta_Scroll(sender As System.Object, e As System.EventArgs) Handles tkbLoop2Phase4Delta.Scroll

        UpdateDisplayThreshold()

    End Sub

#End Region

#Region "Numeric Update"

    ''' <summary>
    ''' One step is 62.5 ns, e.g. 4 shows 250 ns; CDbl avoids Decimal arithmetic so the fractional
    ''' step prints normally.
    ''' </summary>
    Private Sub nudLoop1DeOffAdj_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudLoop1OffTimeAdj.ValueChanged

        lblLoop1OffTimeAdj.Text = (CDbl(nudLoop1OffTimeAdj.Value) * 62.5).ToString + " ns"

    End Sub

    ''' <summary>
    ''' Converts the pulse-width code into an estimated time, scaled by the loop's input and output
    ''' voltages.
    ''' </summary>
    Private Sub nudLoop1DePw_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudLoop1DePw.ValueChanged

        ' Index 2 of the loop entry is used as Vout and index 0 as Vin.
        loop1Vout = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(0)(2)
        loop1Vin = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(0)(0)
        ' When both stored voltages are zero, the loop's nudVin and nudVout values are used
        ' instead.
        If loop1Vin = 0 And loop1Vout = 0 Then
            loop1Vin = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(0).nudVin
            loop1Vout = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(0).nudVout
        End If

        Dim ontime As Single
        Dim LoopBinary As String
        'Loop 1
        LoopBinary = Int2Bin(CInt(nudLoop1DePw.Value), 3).ToString
        ' Precedence gives (4 + m*2^e) times sqrt(Vout/(Vin*(Vin-Vout))) times 239.3367; e.g. m =
        ' 2 and e = 1 give 8, and with Vin = 12 and Vout = 1 the result is about 166.65 ns. Vin
        ' must exceed Vout for the square root to be real.
        ontime = (4 + (Bin2Int((LoopBinary.Substring(1, 2)), False)) * 2 ^ Bin2Int((LoopBinary.Substring(0, 1)), False)) * Math.Sqrt(loop1Vout / (loop1Vin * (loop1Vin - loop1Vout))) * 11.49 * 20.83
        ' Doubling is applied here as well as in the checkbox handler, so a recompute while the
        ' box is checked stays consistent with the toggled label.
        If chkLoop1DoubleDEPulseWidth.Checked Then
            ontime *= 2
        End If
        ' The label keeps the number, a space and then the unit, which the checkbox handlers rely
        ' on when they parse it back.
        lblLoop1DePw.Text = Format(ontime, "0.00") & " ns"

    End Sub

    ''' <summary>
    ''' One step is 4 mV, e.g. 25 shows 100 mV.
    ''' </summary>
    Private Sub nudLoop1DeThresh_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudLoop1DeThresh.ValueChanged

        lblLoop1DeThresh.Text = (nudLoop1DeThresh.Value * 4).ToString + " mV"

    End Sub

    Private Sub nudLoop1LeTh_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudLoop1LeTh.ValueChanged

        ' Code 15 is shown as disabled instead of a voltage.
        If nudLoop1LeTh.Value = 15 Then
            lblLoop1LeTh.Text = "Disabled"
        Else
            ' Other codes are offset by 2 steps of 4 mV, e.g. 3 shows (3+2)*4 = 20 mV.
            lblLoop1LeTh.Text = ((nudLoop1LeTh.Value + 2) * 4).ToString + " mV"
        End If

    End Sub

    Private Sub nudLoop1NiThresh_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudLoop1NiThresh.ValueChanged

        ' One step is 0.25 A, e.g. 6 shows 1.5 A.
        lblLoop1NiThresh.Text = (CDbl(nudLoop1NiThresh.Value) * 0.25).ToString + " A"

    End Sub

    ''' <summary>
    ''' Same 62.5 ns per step as loop 1.
    ''' </summary>
    Private Sub nudLoop2DeOffAdj_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudLoop2OffTimeAdj.ValueChanged

        lblLoop2OffTimeAdj.Text = (CDbl(nudLoop2OffTimeAdj.Value) * 62.5).ToString + " ns"

    End Sub

    ''' <summary>
    ''' Same calculation as loop 1, reading the second loop entry, LoopNumber(1), for its voltages.
    ''' </summary>
    Private Sub nudLoop2DePw_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudLoop2DePw.ValueChanged

        loop2Vout = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(1)(2)
        loop2Vin = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(1)(0)
        If loop2Vin = 0 And loop2Vout = 0 Then
            loop2Vin = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(1).nudVin
            loop2Vout = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(1).nudVout
        End If

        Dim ontime As Single
        Dim LoopBinary As String
        'Loop 2
        LoopBinary = Int2Bin(CInt(nudLoop2DePw.Value), 3).ToString
        ' Same bit split and formula as loop 1, using the loop 2 voltages.
        ontime = (4 + (Bin2Int((LoopBinary.Substring(1, 2)), False)) * 2 ^ Bin2Int((LoopBinary.Substring(0, 1)), False)) * Math.Sqrt(loop2Vout / (loop2Vin * (loop2Vin - loop2Vout))) * 11.49 * 20.83
        If chkLoop2DoubleDEPulseWidth.Checked Then
            ontime *= 2
        End If
        lblLoop2DePw.Text = Format(ontime, "0.00") & " ns"

    End Sub

    ''' <summary>
    ''' Same 4 mV per step as loop 1.
    ''' </summary>
    Private Sub nudLoop2DeThresh_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudLoop2DeThresh.ValueChanged

        lblLoop2DeThresh.Text = (nudLoop2DeThresh.Value * 4).ToString + " mV"

    End Sub

    ''' <summary>
    ''' Same mapping as loop 1: 15 is disabled, otherwise (code+2)*4 mV.
    ''' </summary>
    Private Sub nudLoop2LeTh_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudLoop2LeTh.ValueChanged

        If nudLoop2LeTh.Value = 15 Then
            lblLoop2LeTh.Text = "Disabled"
        Else
            lblLoop2LeTh.Text = ((nudLoop2LeTh.Value + 2) * 4).ToString + " mV"
        End If

    End Sub

    ''' <summary>
    ''' Same 0.25 A per step as loop 1.
    ''' </summary>
    Private Sub nudLoop2NiThresh_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudLoop2NiThresh.ValueChanged

        lblLoop2NiThresh.Text = (CDbl(nudLoop2NiThresh.Value) * 0.25).ToString + " A"

    End Sub

#End Region

#Region "Double Diode Emulation Pulse Width"

    ''' <summary>
    ''' Rescales the existing label text instead of recomputing from the voltages, so the label must
    ''' already hold a number followed by a space.
    ''' </summary>
    Private Sub chkLoop1DoubleDEPulseWidth_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLoop1DoubleDEPulseWidth.CheckedChanged
        If chkLoop1DoubleDEPulseWidth.Checked Then
            ' Takes the text up to and including the first space and converts it to Single, so a
            ' label without a number there makes the conversion throw.
            Dim temp As Single = (CType(lblLoop1DePw.Text.Substring(0, lblLoop1DePw.Text.IndexOf(" ") + 1), Single)) * 2
            ' The "#.00" pattern drops a leading zero, e.g. 0.5 shows as ".50 ns".
            lblLoop1DePw.Text = Format(temp, "#.00") + " ns"
        Else
            ' Unchecking halves the shown value, reversing the doubling done when the box was
            ' checked.
            Dim temp As Single = (CType(lblLoop1DePw.Text.Substring(0, lblLoop1DePw.Text.IndexOf(" ") + 1), Single)) / 2
            lblLoop1DePw.Text = Format(temp, "#.00") + " ns"
        End If
    End Sub

    ''' <summary>
    ''' Loop 2 copy of the loop 1 handler, rescaling lblLoop2DePw in place.
    ''' </summary>
    Private Sub chkLoop2DoubleDEPulseWidth_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLoop2DoubleDEPulseWidth.CheckedChanged
        If chkLoop2DoubleDEPulseWidth.Checked Then
            Dim temp As Single = (CType(lblLoop2DePw.Text.Substring(0, lblLoop2DePw.Text.IndexOf(" ") + 1), Single)) * 2
            lblLoop2DePw.Text = Format(temp, "#.00") + " ns"
        Else
            Dim temp As Single = (CType(lblLoop2DePw.Text.Substring(0, lblLoop2DePw.Text.IndexOf(" ") + 1), Single)) / 2
            lblLoop2DePw.Text = Format(temp, "#.00") + " ns"
        End If
    End Sub

#End Region

End Class
