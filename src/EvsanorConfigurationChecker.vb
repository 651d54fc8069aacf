''' <summary>
''' Audits the selected device's configuration by reading each register through GetWordRegisterValue
''' and comparing it with a fixed target, an accepted pair or an inclusive range, then lists every
''' mismatch in lvwChecker so the user can write the target values back. Load captures each loop's
''' VOUT_MODE exponent and scaled VOUT_COMMAND into fields, and the check run later builds the
''' POWER_GOOD and VOUT_RESET targets from them, so Load must finish before btnCheck is used. The
''' check helpers append to the shared CheckerList array at TotalCheckerList, and btnCheck draws one
''' row per entry. Each row's number minus one is its CheckerList index, which the fix buttons use
''' to find the register and proposed value. Clicking a row toggles an "X" in its last column, which
''' btnFixX uses to choose which rows to write.
''' </summary>
Public Class EvsanorConfigurationChecker
    Dim Mode As String

    ''' <summary>
    ''' Loop 0 output-voltage command, set once in Load as the raw VOUT_COMMAND count times 2 raised
    ''' to L0_voutMode; with an exponent of -8, a count of 256 gives 256 * 2^-8 = 1.0.
    ''' </summary>
    Dim L0_voutCommand As Single
    ''' <summary>
    ''' Loop 1 counterpart of L0_voutCommand, filled in Load the same way and used only by the loop
    ''' 1 POWER_GOOD and VOUT_RESET targets.
    ''' </summary>
    Dim L1_voutCommand As Single
    ''' <summary>
    ''' Power-of-two exponent for loop 0, derived in Load from the VOUT_MODE register through
    ''' Int2Bin and Bin2Int; it only scales L0_voutCommand.
    ''' </summary>
    Dim L0_voutMode As Integer
    ''' <summary>
    ''' Power-of-two exponent for loop 1, derived the same way from the loop 1 VOUT_MODE register.
    ''' </summary>
    Dim L1_voutMode As Integer

    ''' <summary>
    ''' Rebuilds the mismatch list from scratch: it runs the selected check set, which appends to
    ''' CheckerList, and then redraws the list view from the entries counted by TotalCheckerList.
    ''' </summary>
    Private Sub btnCheck_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCheck.Click
        Dim i As Integer, lvwItem As ListViewItem, Hex As String, offset As String, length As String
        Dim ListBackColor As Color() = New Color() {Color.White, Color.LightGray}

        ' The check helpers write at CheckerList(TotalCheckerList) and then increment it, so
        ' resetting the counter makes this run overwrite from index 0; without the reset, rows
        ' from earlier runs would be drawn again.
        TotalCheckerList = 0
        ' When this radio button is not checked, no check runs, TotalCheckerList stays 0, and the
        ' list is simply cleared.
        If radStartUpWithVoutCommand.Checked Then CheckIR35221_StartupwithVOUT_COMMAND()

        'draw list view
        Me.lvwChecker.Items.Clear()
        ' Rows are drawn in CheckerList order and numbered from 1, so row "3" refers to
        ' CheckerList(2); the fix handlers rely on this when they subtract one from the row text.
        For i = 0 To TotalCheckerList - 1
            lvwItem = Me.lvwChecker.Items.Add(CStr(i + 1))
            lvwItem.SubItems.Add(CheckerList(i).Register.Name)
            ' Hex yields uppercase digits with no prefix, and the "x" added below marks the
            ' address as hex.
            Hex = Microsoft.VisualBasic.Hex(CheckerList(i).Register.Address)
            ' Despite their names, offset holds the top bit number and length holds the bottom bit
            ' number of the field; for example, Offset 4 and Length 3 give 15 - 4 = 11 and 16 - 4
            ' - 3 = 9.
            offset = CStr(15 - CheckerList(i).Register.Offset)
            length = CStr(16 - CheckerList(i).Register.Offset - CheckerList(i).Register.Length)
            ' The example field at address 2A is shown as "x2A[11:9]", and a full word at Offset 0
            ' and Length 16 is shown as "[15:0]".
            lvwItem.SubItems.Add("x" & Hex & "[" & offset & ":" & length & "]")
            lvwItem.SubItems.Add(CheckerList(i).Value.ToString)
            lvwItem.SubItems.Add(CheckerList(i).NewValue.ToString)
            lvwItem.SubItems.Add(CheckerList(i).Explained)
            ' This cell is SubItems(6), the column that lvwChecker_click toggles and that both fix
            ' handlers read as the row's mark; the helpers always set Warning to an empty string.
            lvwItem.SubItems.Add(CheckerList(i).Warning)

            ' Only the row-number cell is shaded, alternating white and light gray through i Mod
            ' 2.
            lvwItem.SubItems(0).BackColor = ListBackColor(i Mod 2)
        Next
    End Sub

    ''' <summary>
    ''' Writes back only the rows whose mark column shows "X". It calls UpdateWordRegisterValue for
    ''' each one and then sends everything with a single i2cWriteAcadiaDevice call.
    ''' </summary>
    Private Sub btnFixX_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFixX.Click
        Dim index As Integer, ResultCode As Integer

        ' An orange status background works as a busy flag shared with btnFixAll, so a click that
        ' arrives while a write is under way does nothing.
        If tssMessage.BackColor <> Color.Orange Then
            tssMessage.BackColor = Color.Orange
            tssMessage.Text = "Wait..."
            For Each lvItem As ListViewItem In lvwChecker.Items
                ' Rows whose mark is empty or anything other than "X" are skipped.
                If lvItem.SubItems(6).Text = "X" Then
                    ' The row text is the 1-based row number from btnCheck, so subtracting one
                    ' recovers the CheckerList index; for example, row "5" gives index 4.
                    index = CInt(lvItem.Text - 1)
                    ' This runs for every marked row before the single device write below, so all
                    ' chosen registers go out together.
                    UpdateWordRegisterValue(SelectedDeviceIndex, CheckerList(index).Register, CheckerList(index).NewValue)
                End If
            Next
            ' When this check fails, the updated values are not written to the device and the
            ' status just returns to Ready.
            If Device(SelectedDeviceIndex).i2cOK = 2 Then 'if USB is OK then check WRT everything OK
                ResultCode = i2cWriteAcadiaDevice()
                If ResultCode = 0 Then 'all OK
                    tssMessage.Text = "Ready"
                    tssMessage.ForeColor = Color.Black
                ElseIf ResultCode = -1 Then 'USB issue
                    tssMessage.Text = "Check USB cable connections"
                    tssMessage.ForeColor = Color.Red
                Else 'i2c issue
                    tssMessage.Text = "Check device 3.3V and i2c connection/address"
                    tssMessage.ForeColor = Color.Red
                End If
            Else 'DO NOT show Red text because it doesn't make sense to red it yet until we access the dev again.
                tssMessage.Text = "Ready"
            End If
            ' Resetting the background from orange clears the busy flag so either fix button can
            ' run again.
            tssMessage.BackColor = Color.White
        End If
    End Sub

    ''' <summary>
    ''' Behaves like btnFixX, but it writes every listed row whose mark is not "W", so rows left
    ''' unmarked are written too.
    ''' </summary>
    Private Sub btnFixAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFixAll.Click
        Dim index As Integer, ResultCode As Integer

        ' This uses the same orange busy flag as btnFixX, so the two handlers cannot overlap.
        If tssMessage.BackColor <> Color.Orange Then
            tssMessage.BackColor = Color.Orange
            tssMessage.Text = "Wait..."
            For Each lvItem As ListViewItem In lvwChecker.Items
                ' Both the "X" and empty marks pass this test, so clearing a row's mark does not
                ' exclude it here.
                If lvItem.SubItems(6).Text <> "W" Then 'ignore Warning
                    ' This maps row text to the CheckerList index by subtracting one, the same way
                    ' as btnFixX.
                    index = CInt(lvItem.Text - 1)
                    UpdateWordRegisterValue(SelectedDeviceIndex, CheckerList(index).Register, CheckerList(index).NewValue)
                End If
            Next
            ' As in btnFixX, no device write is attempted unless this check passes.
            If Device(SelectedDeviceIndex).i2cOK = 2 Then 'if USB is OK then check WRT everything OK
                ResultCode = i2cWriteAcadiaDevice()
                If ResultCode = 0 Then 'all OK
                    tssMessage.Text = "Ready"
                    tssMessage.ForeColor = Color.Black
                ElseIf ResultCode = -1 Then 'USB issue
                    tssMessage.Text = "Check USB cable connections"
                    tssMessage.ForeColor = Color.Red
                Else 'i2c issue
                    tssMessage.Text = "Check device 3.3V and i2c connection/address"
                    tssMessage.ForeColor = Color.Red
                End If
            Else 'DO NOT show Red text because it doesn't make sense to red it yet until we access the dev again.
                tssMessage.Text = "Ready"
            End If
            ' Clearing the orange background releases the busy flag.
            tssMessage.BackColor = Color.White
        End If
    End Sub

    ''' <summary>
    ''' Dispose is called before Close on this form.
    ''' </summary>
    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Dispose()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Clicking a row toggles its mark between "X" and empty, so the user can choose which rows
    ''' btnFixX writes; any other text in the column is left unchanged.
    ''' </summary>
    Private Sub lvwChecker_click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvwChecker.Click
        If (lvwChecker.SelectedItems.Count > 0) Then 'if clicked row has an active content
            ' Only the first selected row is toggled.
            Dim lvItem As ListViewItem = lvwChecker.SelectedItems(0)
            If lvItem.SubItems(6).Text = "X" Then
                lvItem.SubItems(6).Text = ""
            ElseIf lvItem.SubItems(6).Text = "" Then
                lvItem.SubItems(6).Text = "X"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs every check in this fixed order, which sets the row numbers and so the CheckerList
    ''' index each row points back to. A row is added only when a register is off target. The
    ''' POWER_GOOD and VOUT_RESET targets divide by 0.00390625 (2^-8), so they are counts at
    ''' exponent -8 whatever VOUT_MODE the device holds. The \ and Mod operators bind looser than *
    ''' and /, so they split the whole count into a high byte and a low byte. The bytes are joined
    ''' as an "&amp;H" string, which is converted to Integer when passed. Example at 1.0 V:
    ''' POWER_GOOD_ON is 0.9 * 256 = 230.4, rounded to 230 before the split into high byte 0 and low byte E6,
    ''' giving &amp;H00E6 = 230. POWER_GOOD_OFF is 0.5 * 256 = 128, giving &amp;H0080. VOUT_RESET is
    ''' 256, giving &amp;H0100.
    ''' </summary>
    Private Sub CheckIR35221_StartupwithVOUT_COMMAND()
        'AVS_ALERT_REQ_DISABLE
        CheckRegisterValue(Evsanor.AVS_ALERT_REQ_DISABLE, 1, "Slave will assert SDAT to send alert to master")
        'AVS_IDLE_ENTER_DELAY
        CheckRegisterValue(Evsanor.AVS_IDLE_ENTER_DELAY, 4, "Default to 4 clock cycles")
        'AVS2PMB_UPDATE_MODE
        CheckRegisterValue(Evsanor.AVS2PMB_UPDATE_MODE, 0, "Always 0")
        'AVSBUS_VERSION
        CheckRegisterValue(Evsanor.AVSBUS_VERSION, 0, "Always 0 for PMBus Rev1.3")
        'AVS_DATA_HALF_DRV_EN
        CheckRegisterValue(Evsanor.AVS_DATA_HALF_DRV_EN, 1, "Run Sdata at 1/2 drive strength")
        'AVS_PAD_OUTPUT_MODE
        CheckRegisterValue(Evsanor.AVS_PAD_OUTPUT_MODE, 1, "Set to 1 for majority of applications")
        'AVS_TIMEOUT_VALUE
        CheckRegisterValue(Evsanor.AVS_TIMEOUT_VALUE, 6, "Default to 6 clock cycles (1 usec)")
        'D2P_AVS_VDDIO_SEL
        CheckRegisterValue(Evsanor.D2P_AVS_VDDIO_SEL, 0, "Set to 0 for majority of applications")
        'AVS_CLK_PULLUP_EN
        CheckRegisterValue(Evsanor.AVS_CLK_PULLUP_EN, 0, "Set to 0 for majority of applications")
        'AVS_MDATA_PULLUP_EN
        CheckRegisterValue(Evsanor.AVS_MDATA_PULLUP_EN, 1, "Set to 1 for majority of applications")
        'AVS_SDATA_PULLUP_EN
        CheckRegisterValue(Evsanor.AVS_SDATA_PULLUP_EN, 1, "Set to 1 for majority of applications")
        'AVS_LOCAL_ADDR_1
        CheckRegisterValue(Evsanor.AVS_LOCAL_ADDR_1, 0, "Set to 0 for majority of applications")
        'AVS_LOCAL_ADDR_2
        CheckRegisterValue(Evsanor.AVS_LOCAL_ADDR_2, 1, "Set to 1 for majority of applications")
        'AVS_IOUT_BW
        CheckRegisterValue(Evsanor.AVS_IOUT_BW, 1, "Set to 1 for majority of applications")
        'DISABLE_OUTPUT
        CheckRegisterValues(Evsanor.DISABLE_OUTPUT, 0, 2, "Do not disable both loops and at least have Loop1 enabled")
        'ENABLE_LVT_THRESH
        CheckRegisterValue(Evsanor.D2P_ENABLE_LVT_THRESH, 0, "Set to 0 for majority of applications")

        'VCC_UV_EN
        CheckRegisterValue(Evsanor.VCC_UV_EN, 1, "Always 1")
        'FIXED_OVP_THRESH
        CheckRegisterValue(Evsanor.FIXED_OVP_THRESH, 0, "Always set to 0")
        'VRHOT_MODE
        CheckRegisterValue(Evsanor.VRHOT_MODE, 0, "Set to 0 for majority of applications")
        'VIN_UVP_EN
        CheckRegisterValue(Evsanor.VIN_UVP_EN, 1, "Always 1")
        'PMB_MFR_ID
        CheckRegisterValue(Evsanor.PMB_MFR_ID, 18770, "Always 4952h")
        'PMB_TIMEOUT_DISABLE
        CheckRegisterValue(Evsanor.PMB_TIMEOUT_DISABLE, 0, "Always 0")
        'PMB_SALERT_DISABLE
        CheckRegisterValue(Evsanor.PMB_SALERT_DISABLE, 0, "Always 0")
        'I_IN_CONFIG
        CheckRegisterValues(Evsanor.IIN_CONFIG_SELECT, 1, 2, "IIN and VIN measurement/reporting should be either from Duty Cycle Calculation or from non-pi network measurement.")
        'BCC_TIME
        CheckRegisterValue(Evsanor.BCC_TIME, 0, "Off unless using phase shedding features")
        'TELEMETRY_BW
        CheckRegisterValue(Evsanor.TELEMETRY_BW, 7, "Always 7")
        'Loop0 / Loop1 Early Notification
        'L0_FC_D
        CheckRegisterRange(Evsanor.L0_FC_D, 5, 9, "Typical Range")
        'L0_FC_HTH
        CheckRegisterRange(Evsanor.L0_FC_HTH, 5, 7, "Typical Range")
        'L0_FC_SHAPE
        CheckRegisterRange(Evsanor.L0_FC_SHAPE, 2, 6, "Typical Range")
        'L0_V_LIFT
        CheckRegisterRange(Evsanor.L0_V_LIFT, 0, 3, "Typical Range")
        'L0_DB_DURATION
        CheckRegisterRange(Evsanor.L0_DB_DURATION, 1, 3, "Typical Range")
        'L0_FC_SLOPE_TH
        CheckRegisterValue(Evsanor.L0_FC_SLOPE_TH, 1, "Set to minimum slope")
        'L0_BBRK_FREQ_TH
        CheckRegisterValue(Evsanor.L0_BBRK_FREQ_TH, 3, "Set to 469kHz")
        'L0_AVS_TRANSITION_RATE
        CheckRegisterRange(Evsanor.L0_AVS_TRANSITION_RATE, 257, 6425, "Never set to 0 or greater than 25mv/usec")
        'L0_AVS_ALERT_MASK
        CheckRegisterValue(Evsanor.L0_AVS_ALERT_MASK, 255, "Block uncommon MFR Alerts")
        'L0_VMAX_VALUE
        CheckRegisterValue(Evsanor.L0_VMAX_VALUE, 15, "Always 15")
        'L0_DR_BLADE_MODE
        CheckRegisterValue(Evsanor.L0_DR_BLADE_MODE, 0, "Always 0")
        'L0_TC_OFFSET
        CheckRegisterValue(Evsanor.L0_TC_OFFSET, 3, "Always 3")
        'L0_DUTYC_NOM
        CheckRegisterValue(Evsanor.L0_DUTYC_NOM, 6, "Gain = 1 at DC=0.15 (6)")
        'L0_ISNS_D_GAIN
        CheckRegisterValue(Evsanor.L0_ISNS_D_GAIN, 10, "10 for present power stages")
        'L0_VAUX_B1
        CheckRegisterValue(Evsanor.L0_VAUX_B1, 3, "")
        'L0_ISNS_VAUX_GAIN1
        CheckRegisterValue(Evsanor.L0_ISNS_VAUX_GAIN1, 10, "")
        'L0_VAUX_B2
        CheckRegisterValue(Evsanor.L0_VAUX_B2, 3, "")
        'L0_ISNS_VAUX_GAIN2
        CheckRegisterValue(Evsanor.L0_ISNS_VAUX_GAIN2, 11, "")
        'L0_ISYN_P
        CheckRegisterValue(Evsanor.L0_ISYN_P, 6, "")
        'L0_ISYN_IG_WINDOW
        CheckRegisterValue(Evsanor.L0_ISYN_IG_WINDOW, 0, "")
        'L0_ISYN_I
        CheckRegisterValue(Evsanor.L0_ISYN_I, 1, "")
        'L0_IOUT_CALC_METHOD
        CheckRegisterValue(Evsanor.L0_IOUT_CALC_METHOD, 0, "Always 0")
        'L0_PWM_NEG_DLY
        CheckRegisterValue(Evsanor.L0_PWM_NEG_DLY, 1, "Typical setting, but is Driver Dependent")
        'L0_PWM_POS_DLY
        CheckRegisterValue(Evsanor.L0_PWM_POS_DLY, 1, "Typical setting, but is Driver Dependent")
        'L0_PHASE_CURRENT_LIMIT
        CheckRegisterRange(Evsanor.L0_PHASE_CURRENT_LIMIT, 100, 140, "Typical Range 50-70A")
        'L0_PSI_OC_LIMIT
        CheckRegisterRange(Evsanor.L0_PSI_OC_LIMIT, 10, 15, "Typical Range 20-30A")
        'L0_RELATIVE_OVP_THRESH_EN
        CheckRegisterValue(Evsanor.L0_RELATIVE_OVP_THRESH_EN, 1, "Always 1")
        'L0_RELATIVE_OVP_THRESH
        CheckRegisterRange(Evsanor.L0_RELATIVE_OVP_THRESH, 2, 6, "Typical Range 150-350mV")
        'L0_C_COMP_OVP_EN
        CheckRegisterValue(Evsanor.L0_C_COMP_OVP_EN, 1, "Always 1")
        'L0_EN_OVP_ON_DISABLE
        CheckRegisterValue(Evsanor.L0_EN_OVP_ON_DISABLE, 1, "Always 1")
        'L0_RELATIVE_UVP_THRESH_EN
        CheckRegisterValue(Evsanor.L0_RELATIVE_UVP_THRESH_EN, 1, "Always 1")
        'L0_RELATIVE_UVP_THRESH
        CheckRegisterRange(Evsanor.L0_RELATIVE_UVP_THRESH, 2, 6, "Typical Range 150-350mV")
        'L0_C_COMP_UVP_EN
        CheckRegisterValue(Evsanor.L0_C_COMP_UVP_EN, 1, "Always 1")
        'L0_LOADLINE_BW
        CheckRegisterRange(Evsanor.L0_LOADLINE_BW, 7, 17, "Typical Range 240-540kHz")
        'L0_HSPB_EXIT_LATENCY
        CheckRegisterValue(Evsanor.L0_HSPB_EXIT_LATENCY, 15, "Maintain HSPB for maximum time")
        'L0_HSPB_ENTER_LATENCY
        CheckRegisterValue(Evsanor.L0_HSPB_ENTER_LATENCY, 0, "Enter HSPB as soon as possible")
        'L0_HSPB_THRESH
        CheckRegisterValue(Evsanor.L0_HSPB_THRESH, 2, "Typically 2A")
        'L0_HSPB_ERR_TH
        CheckRegisterRange(Evsanor.L0_HSPB_ERR_TH, 1, 4, "Typically 4mV - 16mV for maximum effectiveness. Should be set above output ripple voltage.")
        'L0_HSPB_FREQ_TH
        CheckRegisterValue(Evsanor.L0_HSPB_FREQ_TH, 1, "Typically 46.7kHz for maximum effectiveness")
        'L0_LSPB_EN
        CheckRegisterValue(Evsanor.L0_LSPB_EN, 1, "Enabled is recommended")
        'L0_KP
        CheckRegisterRange(Evsanor.L0_KP, 30, 38, "Typical Range for P setting")
        'L0_KI
        CheckRegisterRange(Evsanor.L0_KI, 28, 36, "Typical Range for I setting")
        'L0_KD
        CheckRegisterRange(Evsanor.L0_KD, 40, 48, "Typical Range for D setting")
        'L0_KPOLE1
        CheckRegisterRange(Evsanor.L0_KPOLE1, 4, 10, "Typical Range for Pole1 setting")
        'L0_KPOLE2
        CheckRegisterRange(Evsanor.L0_KPOLE2, 5, 11, "Typical Range for Pole2 setting")
        'L0_DIODE_EMU_PW
        CheckRegisterValue(Evsanor.L0_DIODE_EMU_PW, 3, "For good ripple in DE Mode")
        'L0_DIODE_EMU_THRESH
        CheckRegisterRange(Evsanor.L0_DIODE_EMU_THRESH, 1, 3, "Typical Range")
        'L0_DE_OFF_TIME_ADJ
        CheckRegisterValue(Evsanor.L0_DE_OFF_TIME_ADJ, 8, "Best adjustment for tri-state RC")
        'L0_LE_TH
        CheckRegisterRange(Evsanor.L0_LE_TH, 8, 12, "Typical Range")
        'L0_INDUCTOR_NI_THRESH
        CheckRegisterRange(Evsanor.L0_INDUCTOR_NI_THRESH, 20, 28, "Typically 5A to 7A")
        'L0_MIN_PULSE_WIDTH
        CheckRegisterValue(Evsanor.L0_MIN_PULSE_WIDTH, 4, "Set Minimum to 40nsec")

        'PMBus Commands
        'L0_CMD_OPERATION
        CheckRegisterValue(Evsanor.L0_CMD_OPERATION, 128, "On with VOUT_COMMAND in control of the output voltage")
        'L0_CMD_ON_OFF_CONFIG
        CheckRegisterValue(Evsanor.L0_CMD_ON_OFF_CONFIG, 22, "Enable Pin Only, Hard Stop, Active High")
        'L0_CMD_VOUT_MODE
        CheckRegisterValue(Evsanor.L0_CMD_VOUT_MODE, 24, "Exp = -8 Recommended")
        'L0_CMD_FREQUENCY_SWITCH
        CheckRegisterRange(Evsanor.L0_CMD_FREQUENCY_SWITCH, 400, 600, "Recommended range is 400 - 600kHz")
        'L0_CMD_POWER_MODE
        CheckRegisterValue(Evsanor.L0_CMD_POWER_MODE, 3, "Start in PS0 (Power_mode 3)")
        'L0_CMD_VIN_ON
        CheckRegisterValue(Evsanor.L0_CMD_VIN_ON, 61480, "Vin ON typically 10V")
        'L0_CMD_VIN_OFF
        CheckRegisterValue(Evsanor.L0_CMD_VIN_OFF, 61478, "Vin ON typically 9.5V")
        'L0_CMD_VOUT_OV_FAULT_RESPONSE
        CheckRegisterValue(Evsanor.L0_CMD_VOUT_OV_FAULT_RESPONSE, 128, "Always enable shutdown")
        'L0_CMD_VOUT_UV_FAULT_RESPONSE
        CheckRegisterValue(Evsanor.L0_CMD_VOUT_UV_FAULT_RESPONSE, 128, "Always enable shutdown")
        'L0_CMD_POWER_GOOD_ON
        CheckRegisterValue(Evsanor.L0_CMD_POWER_GOOD_ON, "&H" & Hex(CInt(0.9 * L0_voutCommand / 0.00390625) \ 256).PadLeft(2, "0"c) & Hex(CInt(0.9 * L0_voutCommand / 0.00390625) Mod 256).PadLeft(2, "0"c), "Set to some percentage of Vboot voltage so the PG signal will assert")
        'L0_CMD_POWER_GOOD_OFF
        CheckRegisterValue(Evsanor.L0_CMD_POWER_GOOD_OFF, "&H" & Hex(CInt(0.5 * L0_voutCommand / 0.00390625) \ 256).PadLeft(2, "0"c) & Hex(CInt(0.5 * L0_voutCommand / 0.00390625) Mod 256).PadLeft(2, "0"c), "Set to some percentage of Vboot voltage so the PG signal will de-assert")
        'L0_CMD_TON_MAX_FAULT_RESPONSE
        CheckRegisterValue(Evsanor.L0_CMD_TON_MAX_FAULT_RESPONSE, 0, "Usually ignore")
        'L0_CMD_VOUT_RESET
        CheckRegisterValue(Evsanor.L0_CMD_VOUT_RESET, "&H" & Hex(CInt(L0_voutCommand / 0.00390625) \ 256).PadLeft(2, "0"c) & Hex(CInt(L0_voutCommand / 0.00390625) Mod 256).PadLeft(2, "0"c), "Usually set to the intial VOUT_COMMAND setting")
        'L0_CMD_RESET_TRANSITION_RATE
        CheckRegisterRange(Evsanor.L0_CMD_RESET_TRANSITION_RATE, &HE801, &HE8C8, "Never set to 0 or greater than 25mv/usec")

        '*******************
        'Loop1
        '*******************
        'Loop0 / Loop1 Early Notification
        'L1_FC_D
        CheckRegisterRange(Evsanor.L1_FC_D, 5, 9, "Typical Range")
        'L1_FC_HTH
        CheckRegisterRange(Evsanor.L1_FC_HTH, 5, 7, "Typical Range")
        'L1_FC_SHAPE
        CheckRegisterRange(Evsanor.L1_FC_SHAPE, 2, 6, "Typical Range")
        'L1_V_LIFT
        CheckRegisterRange(Evsanor.L1_V_LIFT, 0, 3, "Typical Range")
        'L1_DB_DURATION
        CheckRegisterRange(Evsanor.L1_DB_DURATION, 1, 3, "Typical Range")
        'L1_FC_SLOPE_TH
        CheckRegisterValue(Evsanor.L1_FC_SLOPE_TH, 1, "Set to minimum slope")
        'L1_BBRK_FREQ_TH
        CheckRegisterValue(Evsanor.L1_BBRK_FREQ_TH, 3, "Set to 469kHz")
        'L1_AVS_TRANSITION_RATE
        CheckRegisterRange(Evsanor.L1_AVS_TRANSITION_RATE, 257, 6425, "Never set to 0 or greater than 25mv/usec")
        'L1_AVS_ALERT_MASK
        CheckRegisterValue(Evsanor.L1_AVS_ALERT_MASK, 255, "Block uncommon MFR Alerts")
        'L1_VMAX_VALUE
        CheckRegisterValue(Evsanor.L1_VMAX_VALUE, 15, "Always 15")
        'L1_DR_BLADE_MODE
        CheckRegisterValue(Evsanor.L1_DR_BLADE_MODE, 0, "Always 0")
        'L1_TC_OFFSET
        CheckRegisterValue(Evsanor.L1_TC_OFFSET, 3, "Always 3")
        'L1_DUTYC_NOM
        CheckRegisterValue(Evsanor.L1_DUTYC_NOM, 6, "Gain = 1 at DC=0.15 (6)")
        'L1_ISNS_D_GAIN
        CheckRegisterValue(Evsanor.L1_ISNS_D_GAIN, 10, "10 for present power stages")
        'L1_VAUX_B1
        CheckRegisterValue(Evsanor.L1_VAUX_B1, 3, "")
        'L1_ISNS_VAUX_GAIN1
        CheckRegisterValue(Evsanor.L1_ISNS_VAUX_GAIN1, 10, "")
        'L1_VAUX_B2
        CheckRegisterValue(Evsanor.L1_VAUX_B2, 3, "")
        'L1_ISNS_VAUX_GAIN2
        CheckRegisterValue(Evsanor.L1_ISNS_VAUX_GAIN2, 11, "")
        'L1_ISYN_P
        CheckRegisterValue(Evsanor.L1_ISYN_P, 6, "")
        'L1_ISYN_IG_WINDOW
        CheckRegisterValue(Evsanor.L1_ISYN_IG_WINDOW, 0, "")
        'L1_ISYN_I
        CheckRegisterValue(Evsanor.L1_ISYN_I, 1, "")
        'L1_IOUT_CALC_METHOD
        CheckRegisterValue(Evsanor.L1_IOUT_CALC_METHOD, 0, "Always 0")
        'L1_PWM_NEG_DLY
        CheckRegisterValue(Evsanor.L1_PWM_NEG_DLY, 1, "Typical setting, but is Driver Dependent")
        'L1_PWM_POS_DLY
        CheckRegisterValue(Evsanor.L1_PWM_POS_DLY, 1, "Typical setting, but is Driver Dependent")
        'L1_PHASE_CURRENT_LIMIT
        CheckRegisterRange(Evsanor.L1_PHASE_CURRENT_LIMIT, 100, 140, "Typical Range 50-70A")
        'L1_PSI_OC_LIMIT
        CheckRegisterRange(Evsanor.L1_PSI_OC_LIMIT, 10, 15, "Typical Range 20-30A")
        'L1_RELATIVE_OVP_THRESH_EN
        CheckRegisterValue(Evsanor.L1_RELATIVE_OVP_THRESH_EN, 1, "Always 1")
        'L1_RELATIVE_OVP_THRESH
        CheckRegisterRange(Evsanor.L1_RELATIVE_OVP_THRESH, 2, 6, "Typical Range 150-350mV")
        'L1_C_COMP_OVP_EN
        CheckRegisterValue(Evsanor.L1_C_COMP_OVP_EN, 1, "Always 1")
        'L1_EN_OVP_ON_DISABLE
        CheckRegisterValue(Evsanor.L1_EN_OVP_ON_DISABLE, 1, "Always 1")
        'L1_RELATIVE_UVP_THRESH_EN
        CheckRegisterValue(Evsanor.L1_RELATIVE_UVP_THRESH_EN, 1, "Always 1")
        'L1_RELATIVE_UVP_THRESH
        CheckRegisterRange(Evsanor.L1_RELATIVE_UVP_THRESH, 2, 6, "Typical Range 150-350mV")
        'L1_C_COMP_UVP_EN
        CheckRegisterValue(Evsanor.L1_C_COMP_UVP_EN, 1, "Always 1")
        'L1_LOADLINE_BW
        CheckRegisterRange(Evsanor.L1_LOADLINE_BW, 7, 17, "Typical Range 240-540kHz")
        'L1_HSPB_EXIT_LATENCY
        CheckRegisterValue(Evsanor.L1_HSPB_EXIT_LATENCY, 15, "Maintain HSPB for maximum time")
        'L1_HSPB_ENTER_LATENCY
        CheckRegisterValue(Evsanor.L1_HSPB_ENTER_LATENCY, 0, "Enter HSPB as soon as possible")
        'L1_HSPB_THRESH
        CheckRegisterValue(Evsanor.L1_HSPB_THRESH, 2, "Typically 2A")
        'L1_HSPB_ERR_TH
        CheckRegisterRange(Evsanor.L1_HSPB_ERR_TH, 1, 4, "Typically 4mV - 16mV for maximum effectiveness. Should be set above output ripple voltage.")
        'L1_HSPB_FREQ_TH
        CheckRegisterValue(Evsanor.L1_HSPB_FREQ_TH, 1, "Typically 46.7kHz for maximum effectiveness")
        'L1_LSPB_EN
        CheckRegisterValue(Evsanor.L1_LSPB_EN, 1, "Enabled is recommended")
        'L1_KP
        CheckRegisterRange(Evsanor.L1_KP, 30, 38, "Typical Range for P setting")
        'L1_KI
        CheckRegisterRange(Evsanor.L1_KI, 28, 36, "Typical Range for I setting")
        'L1_KD
        CheckRegisterRange(Evsanor.L1_KD, 40, 48, "Typical Range for D setting")
        'L1_KPOLE1
        CheckRegisterRange(Evsanor.L1_KPOLE1, 4, 10, "Typical Range for Pole1 setting")
        'L1_KPOLE2
        CheckRegisterRange(Evsanor.L1_KPOLE2, 5, 11, "Typical Range for Pole2 setting")
        'L1_DIODE_EMU_PW
        CheckRegisterValue(Evsanor.L1_DIODE_EMU_PW, 3, "For good ripple in DE Mode")
        'L1_DIODE_EMU_THRESH
        CheckRegisterRange(Evsanor.L1_DIODE_EMU_THRESH, 1, 3, "Typical Range")
        'L1_DE_OFF_TIME_ADJ
        CheckRegisterValue(Evsanor.L1_DE_OFF_TIME_ADJ, 8, "Best adjustment for tri-state RC")
        'L1_LE_TH
        CheckRegisterRange(Evsanor.L1_LE_TH, 8, 12, "Typical Range")
        'L1_INDUCTOR_NI_THRESH
        CheckRegisterRange(Evsanor.L1_INDUCTOR_NI_THRESH, 20, 28, "Typically 5A to 7A")
        'L1_MIN_PULSE_WIDTH
        CheckRegisterValue(Evsanor.L1_MIN_PULSE_WIDTH, 4, "Set Minimum to 40nsec")

        'PMBus Commands
        'L1_CMD_OPERATION
        CheckRegisterValue(Evsanor.L1_CMD_OPERATION, 128, "On with VOUT_COMMAND in control of the output voltage")
        'L1_CMD_ON_OFF_CONFIG
        CheckRegisterValue(Evsanor.L1_CMD_ON_OFF_CONFIG, 22, "Enable Pin Only, Hard Stop, Active High")
        'L1_CMD_VOUT_MODE
        CheckRegisterValue(Evsanor.L1_CMD_VOUT_MODE, 24, "Exp = -8 Recommended")
        'L1_CMD_FREQUENCY_SWITCH
        CheckRegisterRange(Evsanor.L1_CMD_FREQUENCY_SWITCH, 400, 600, "Recommended range is 400 - 600kHz")
        'L1_CMD_POWER_MODE
        CheckRegisterValue(Evsanor.L1_CMD_POWER_MODE, 3, "Start in PS0 (Power_mode 3)")
        'L1_CMD_VIN_ON
        CheckRegisterValue(Evsanor.L1_CMD_VIN_ON, 61480, "Vin ON typically 10V")
        'L1_CMD_VIN_OFF
        CheckRegisterValue(Evsanor.L1_CMD_VIN_OFF, 61478, "Vin ON typically 9.5V")
        'L1_CMD_VOUT_OV_FAULT_RESPONSE
        CheckRegisterValue(Evsanor.L1_CMD_VOUT_OV_FAULT_RESPONSE, 128, "Always enable shutdown")
        'L1_CMD_VOUT_UV_FAULT_RESPONSE
        CheckRegisterValue(Evsanor.L1_CMD_VOUT_UV_FAULT_RESPONSE, 128, "Always enable shutdown")
        'L1_CMD_POWER_GOOD_ON
        CheckRegisterValue(Evsanor.L1_CMD_POWER_GOOD_ON, "&H" & Hex(CInt(0.9 * L1_voutCommand / 0.00390625) \ 256).PadLeft(2, "0"c) & Hex(CInt(0.9 * L1_voutCommand / 0.00390625) Mod 256).PadLeft(2, "0"c), "Set to some percentage of Vboot voltage so the PG signal will assert")
        'L1_CMD_POWER_GOOD_OFF
        CheckRegisterValue(Evsanor.L1_CMD_POWER_GOOD_OFF, "&H" & Hex(CInt(0.5 * L1_voutCommand / 0.00390625) \ 256).PadLeft(2, "0"c) & Hex(CInt(0.5 * L1_voutCommand / 0.00390625) Mod 256).PadLeft(2, "0"c), "Set to some percentage of Vboot voltage so the PG signal will de-assert")
        'L1_CMD_TON_MAX_FAULT_RESPONSE
        CheckRegisterValue(Evsanor.L1_CMD_TON_MAX_FAULT_RESPONSE, 0, "Usually ignore")
        'L1_CMD_VOUT_RESET
        CheckRegisterValue(Evsanor.L1_CMD_VOUT_RESET, "&H" & Hex(CInt(L1_voutCommand / 0.00390625) \ 256).PadLeft(2, "0"c) & Hex(CInt(L1_voutCommand / 0.00390625) Mod 256).PadLeft(2, "0"c), "Usually set to the intial VOUT_COMMAND setting")
        'L1_CMD_RESET_TRANSITION_RATE
        CheckRegisterRange(Evsanor.L1_CMD_RESET_TRANSITION_RATE, &HE801, &HE8C8, "Never set to 0 or greater than 25mv/usec")
    End Sub

    ''' <summary>
    ''' Adds a row only when the register read differs from the single target. A string target such
    ''' as "&amp;H00E6" from the POWER_GOOD and VOUT_RESET checks arrives here already converted to
    ''' Integer, so it compares as 230.
    ''' </summary>
    Private Sub CheckRegisterValue(ByVal register As stRegisterList, ByVal correctValue As Integer, ByVal reason As String)
        Dim actualValue As Integer = 0, newCheckerList As stCheckerList

        ' The register is read from SelectedDeviceIndex, so the results describe whichever device
        ' is selected when the check runs.
        actualValue = GetWordRegisterValue(SelectedDeviceIndex, register)
        If actualValue = correctValue Then
            'do nothing
        Else
            newCheckerList.Register = register
            ' Converting through ToString and CInt returns the same integer, so Value holds
            ' exactly what was read.
            newCheckerList.Value = CInt(actualValue.ToString)
            newCheckerList.NewValue = CInt(correctValue.ToString)
            newCheckerList.Explained = reason
            newCheckerList.Warning = "" 'not used at this moment
            ' The entry goes into the next free slot, and incrementing the counter makes it
            ' visible to btnCheck's drawing loop.
            CheckerList(TotalCheckerList) = newCheckerList
            TotalCheckerList += 1
        End If
    End Sub
    ''' <summary>
    ''' Accepts either of two values. On a mismatch, the first value is always proposed; for
    ''' example, DISABLE_OUTPUT accepts 0 or 2, so a read of 1 proposes 0.
    ''' </summary>
    Private Sub CheckRegisterValues(ByVal register As stRegisterList, ByVal correctValue1 As Integer, ByVal correctValue2 As Integer, ByVal reason As String)
        Dim actualValue As Integer = 0, newCheckerList As stCheckerList

        actualValue = GetWordRegisterValue(SelectedDeviceIndex, register)
        If actualValue = correctValue1 Or actualValue = correctValue2 Then
            'do nothing
        Else
            newCheckerList.Register = register
            newCheckerList.Value = CInt(actualValue.ToString)
            ' Proposing correctValue1 means a fix never writes the second accepted value, even
            ' when the read value was closer to it.
            newCheckerList.NewValue = CInt(correctValue1.ToString)
            newCheckerList.Explained = reason
            newCheckerList.Warning = "" 'not used at this moment
            CheckerList(TotalCheckerList) = newCheckerList
            TotalCheckerList += 1
        End If
    End Sub

    ''' <summary>
    ''' Accepts any value from min to max inclusive. On a mismatch, it proposes the midpoint, using
    ''' integer division that rounds down.
    ''' </summary>
    Private Sub CheckRegisterRange(ByVal register As stRegisterList, ByVal min As Integer, ByVal max As Integer, ByVal reason As String)
        Dim actualValue As Integer = 0, newCheckerList As stCheckerList, middleRange As Integer

        actualValue = GetWordRegisterValue(SelectedDeviceIndex, register)
        If actualValue >= min And actualValue <= max Then
            'do nothing
        Else
            ' For KP with a range of 30 to 38, the midpoint is 68 \ 2 = 34; for HSPB_ERR_TH with a
            ' range of 1 to 4, it is 5 \ 2 = 2. For RESET_TRANSITION_RATE, the range &HE801 to
            ' &HE8C8 is 59393 to 59592, which gives 118985 \ 2 = 59492, or &HE864.
            middleRange = (min + max) \ 2
            newCheckerList.Register = register
            newCheckerList.Value = CInt(actualValue.ToString)
            newCheckerList.NewValue = CInt(middleRange.ToString)
            newCheckerList.Explained = reason
            newCheckerList.Warning = "" 'not used at this moment
            CheckerList(TotalCheckerList) = newCheckerList
            TotalCheckerList += 1
        End If
    End Sub

    ''' <summary>
    ''' Accepts an exact value or any value in the inclusive min to max range. On a mismatch, it
    ''' proposes the range midpoint rather than the exact value.
    ''' </summary>
    Private Sub CheckValueOrRange(ByVal register As stRegisterList, ByVal value As Integer, ByVal min As Integer, ByVal max As Integer, ByVal reason As String)
        Dim actualValue As Integer = GetWordRegisterValue(SelectedDeviceIndex, register), newCheckerList As stCheckerList, middleRange As Integer

        If actualValue = value Or (actualValue >= min And actualValue <= max) Then
            'do nothing
        Else
            ' For example, with value 0 and a range of 4 to 8, a read of 2 fails both tests and
            ' proposes 12 \ 2 = 6.
            middleRange = (min + max) \ 2
            newCheckerList.Register = register
            newCheckerList.Value = CInt(actualValue.ToString)
            newCheckerList.NewValue = CInt(middleRange.ToString)
            newCheckerList.Explained = reason
            newCheckerList.Warning = "" 'not used at this moment
            CheckerList(TotalCheckerList) = newCheckerList
            TotalCheckerList += 1
        End If
    End Sub

    ''' <summary>
    ''' Captures both loops' exponents and scaled output-voltage commands once, when the form opens.
    ''' The later check runs use these stored fields rather than reading the registers again, so the
    ''' targets reflect the device as it was at load time.
    ''' </summary>
    Private Sub EvsanorConfigurationChecker_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        L0_voutMode = Bin2Int(Int2Bin(GetWordRegisterValue(SelectedDeviceIndex, Evsanor.L0_CMD_VOUT_MODE), 5), True)
        L1_voutMode = Bin2Int(Int2Bin(GetWordRegisterValue(SelectedDeviceIndex, Evsanor.L1_CMD_VOUT_MODE), 5), True)
        ' The ^ operator gives a Double that is stored in a Single; for example, a count of 230
        ' with an exponent of -8 gives 230 / 256 = 0.8984375.
        L0_voutCommand = GetWordRegisterValue(SelectedDeviceIndex, Evsanor.L0_CMD_VOUT_COMMAND) * (2 ^ L0_voutMode)
        L1_voutCommand = GetWordRegisterValue(SelectedDeviceIndex, Evsanor.L1_CMD_VOUT_COMMAND) * (2 ^ L1_voutMode)
    End Sub
End Class
