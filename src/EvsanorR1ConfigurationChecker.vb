' Checks a device's register settings for its L0 and L1 loops against a fixed table of exact
' values and allowed ranges, lists each mismatch, and writes chosen corrections back to the
' device. The Load handler reads each loop's VOUT_MODE exponent and VOUT_COMMAND value once, and
' the check pass derives its power-good and reset targets from those cached values. Each failing
' check is appended to the shared CheckerList at TotalCheckerList. List rows are numbered so that
' the row text minus one indexes back into CheckerList. The two Fix buttons pass selected entries
' through UpdateWordRegisterValue and then make one device write.
Imports BelbeTia.UtilityModule
Imports BelbeTia.GlobalVariables
Imports BelbeTia.UsbCommandModule
Imports BelbeTia.EvsanorR1RegisterList

Public Class EvsanorR1ConfigurationChecker
    Dim Mode As String

    ''' <summary>
    ''' Output settings cached by the Load handler: each voutCommand is the raw VOUT_COMMAND scaled
    ''' by 2 to the power of that loop's voutMode exponent. The check pass uses these load-time
    ''' values, so a VOUT_COMMAND changed after the form opened is not reflected in the power-good
    ''' and reset targets.
    ''' </summary>
    Dim L0_voutCommand As Single
    Dim L1_voutCommand As Single
    Dim L0_voutMode As Integer
    Dim L1_voutMode As Integer

    ''' <summary>
    ''' Rebuilds the mismatch list. The count is reset, the selected rule set runs and appends
    ''' entries to CheckerList, and then every entry is shown as a row whose first column is its
    ''' 1-based position.
    ''' </summary>
    Private Sub btnCheck_Click(sender As Object, e As System.EventArgs) Handles btnCheck.Click
        Dim Index As Integer
        Dim item As ListViewItem
        Dim RegAddressHex, OffsetMSB, OffsetLST As String
        Dim displayColors() As System.Drawing.Color = {Color.White, Color.LightGray}

        'Initial
        TotalCheckerList = 0

        ' This is the only rule set, and the count was just reset, so leaving this option
        ' unchecked shows an empty list.
        If radStartUpWithVoutCommand.Checked Then CheckIR35221StartupwithVOUT_COMMAND()

        'clear lvwChecker
        lvwChecker.Items.Clear()

        'Display CheckList result in lvwChecker 
        For Index = 0 To TotalCheckerList - 1
            ' The Fix handlers turn this row number back into a CheckerList index by subtracting
            ' one, so rows must keep the order in which they were added.
            item = lvwChecker.Items.Add((Index + 1).ToString)
            item.SubItems.Add(CheckerList(Index).Register.Name)

            ' The bit range is shown MSB first, with Offset counted down from bit 15 of a 16-bit
            ' word. Example: Offset 4 and Length 8 give MSB 15-4=11 and LSB 16-4-8=4, so the
            ' column reads "x<addr>[11:4]".
            RegAddressHex = Hex(CheckerList(Index).Register.Address)
            OffsetMSB = (15 - CheckerList(Index).Register.Offset).ToString
            OffsetLST = (16 - CheckerList(Index).Register.Offset - CheckerList(Index).Register.Length).ToString
            item.SubItems.Add("x" + RegAddressHex + "[" + OffsetMSB + ":" + OffsetLST + "]")

            item.SubItems.Add(CheckerList(Index).Value.ToString)
            item.SubItems.Add(CheckerList(Index).NewValue.ToString)
            item.SubItems.Add(CheckerList(Index).Explained)
            ' Column 6 holds the row's mark. The checks below always store an empty string here,
            ' and the click handler and both Fix buttons key off this column.
            item.SubItems.Add(CheckerList(Index).Warning)

            'alternate color setting
            item.SubItems(0).BackColor = displayColors(Index Mod 2)

        Next
    End Sub

    ''' <summary>
    ''' Writes only the rows the user marked with "X". Each marked entry's NewValue goes through
    ''' UpdateWordRegisterValue first, then one device write follows.
    ''' </summary>
    Private Sub btnFixX_Click(sender As Object, e As System.EventArgs) Handles btnFixX.Click
        Dim Index As Integer
        Dim i2cReturnValue As Integer
        Dim item As ListViewItem
        ' An orange status background works as a busy flag: a click that arrives while it is
        ' orange does nothing, and the background returns to white only after the write attempt
        ' ends.
        If tssMessage.BackColor <> Color.Orange Then
            tssMessage.BackColor = Color.Orange
            tssMessage.Text = "Wait..."

            For Each item In lvwChecker.Items
                If item.SubItems(6).Text = "X" Then
                    ' The row text is the 1-based number set by the Check handler. It is converted
                    ' implicitly to a number, so CheckerList must still hold the entries from that
                    ' same check pass.
                    Index = item.Text - 1
                    ' Every marked row goes through UpdateWordRegisterValue before the single
                    ' i2cWriteEvsanorDevice call below.
                    UpdateWordRegisterValue(SelectedDeviceIndex, CheckerList(Index).Register, CheckerList(Index).NewValue)
                End If
            Next

            ' The device write is made only when this device's i2cOK equals 2. Otherwise only the
            ' UpdateWordRegisterValue calls happen, and the status simply shows Ready.
            If Device(SelectedDeviceIndex).i2cOK = 2 Then
                i2cReturnValue = i2cWriteEvsanorDevice
                ' Return codes: 0 means success, -1 is reported as a USB connection problem, and
                ' any other value is reported as a device power or I2C address problem.
                If i2cReturnValue = 0 Then
                    tssMessage.Text = "Ready"
                    tssMessage.ForeColor = Color.Black
                ElseIf i2cReturnValue = -1 Then
                    tssMessage.Text = "Check USB cable connections"
                    tssMessage.ForeColor = Color.Red
                Else
                    tssMessage.Text = "Check device 3.3V and i2c connection/address"
                    tssMessage.ForeColor = Color.Red
                End If
            Else
                tssMessage.Text = "Ready"
            End If

            tssMessage.BackColor = Color.White
        End If
    End Sub

    ''' <summary>
    ''' Same flow as btnFixX_Click, but the filter is inverted. Every row whose mark is not "W" is
    ''' written, so both blank and "X" rows are included.
    ''' </summary>
    Private Sub btnFixAll_Click(sender As Object, e As System.EventArgs) Handles btnFixAll.Click
        Dim Index As Integer
        Dim i2cReturnValue As Integer
        Dim item As ListViewItem

        If tssMessage.BackColor <> Color.Orange Then
            tssMessage.BackColor = Color.Orange
            tssMessage.Text = "Wait..."

            For Each item In lvwChecker.Items
                ' None of the checks in this form set a "W" mark, so as written this passes every
                ' listed row.
                If item.SubItems(6).Text <> "W" Then
                    Index = item.Text - 1
                    UpdateWordRegisterValue(SelectedDeviceIndex, CheckerList(Index).Register, CheckerList(Index).NewValue)
                End If
            Next

            If Device(SelectedDeviceIndex).i2cOK = 2 Then
                i2cReturnValue = i2cWriteEvsanorDevice
                If i2cReturnValue = 0 Then
                    tssMessage.Text = "Ready"
                    tssMessage.ForeColor = Color.Black
                ElseIf i2cReturnValue = -1 Then
                    tssMessage.Text = "Check USB cable connections"
                    tssMessage.ForeColor = Color.Red
                Else
                    tssMessage.Text = "Check device 3.3V and i2c connection/address"
                    tssMessage.ForeColor = Color.Red
                End If
            Else
                tssMessage.Text = "Ready"
            End If

            tssMessage.BackColor = Color.White
        End If

    End Sub

    ''' <summary>
    ''' Releases the form's resources and then closes it.
    ''' </summary>
    Private Sub btnExit_Click(sender As Object, e As System.EventArgs)
        Me.Dispose()
        Me.Close()
    End Sub


    ''' <summary>
    ''' Toggles the "X" mark on the first selected row between set and cleared. A row holding any
    ''' other mark, such as "W", is left unchanged, so the user cannot select or deselect it for Fix
    ''' X.
    ''' </summary>
    Private Sub lvwChecker_click(sender As Object, e As System.EventArgs) Handles lvwChecker.Click
        Dim thisItem As ListViewItem

        If lvwChecker.SelectedItems.Count > 0 Then
            thisItem = lvwChecker.SelectedItems.Item(0)

            If thisItem.SubItems(6).Text = "X" Then
                thisItem.SubItems(6).Text = ""
            ElseIf thisItem.SubItems(6).Text = "" Then
                thisItem.SubItems(6).Text = "X"
            End If
        End If
    End Sub

#Region "Evsanor Check Conditions"
    ''' <summary>
    ''' Runs every check in a fixed order, and that order sets the row order and numbering in the
    ''' list. The L0 block comes first and the L1 block then repeats it with the same targets.
    ''' Exact-value checks propose the listed value, while range checks propose the integer midpoint
    ''' of their range.
    ''' </summary>
    Private Sub CheckIR35221StartupwithVOUT_COMMAND()
        ''''Check Register Setting 
        'L0_Shared_Control_Reg
        CheckRegisterValue(EvsanorR1.AVS_ALERT_REQ_DISABLE, &H1, "Slave will assert SDAT to send alert to master")
        CheckRegisterValue(EvsanorR1.AVS_IDLE_ENTER_DELAY, &H4, "Default to 4 clock cycles")
        CheckRegisterValue(EvsanorR1.AVS2PMB_UPDATE_MODE, &H0, "Always 0")
        CheckRegisterValue(EvsanorR1.AVSBUS_VERSION, &H0, "Always 0 for PMBus Rev1.3")
        CheckRegisterValue(EvsanorR1.AVS_DATA_HALF_DRV_EN, &H1, "Run Sdata at 1/2 drive strength")
        CheckRegisterValue(EvsanorR1.AVS_PAD_OUTPUT_MODE, &H1, "Set to 1 for majority of applications")
        CheckRegisterValue(EvsanorR1.AVS_TIMEOUT_VALUE, &H6, "Default to 6 clock cycles (1 usec)")
        CheckRegisterValue(EvsanorR1.D2P_AVS_VDDIO_SEL, &H0, "Set to 0 for majority of applications")
        CheckRegisterValue(EvsanorR1.AVS_CLK_PULLUP_EN, &H0, "Set to 0 for majority of applications")
        CheckRegisterValue(EvsanorR1.AVS_MDATA_PULLUP_EN, &H1, "Set to 1 for majority of applications")
        CheckRegisterValue(EvsanorR1.AVS_SDATA_PULLUP_EN, &H1, "Set to 1 for majority of applications")
        CheckRegisterValue(EvsanorR1.AVS_LOCAL_ADDR_1, &H0, "Set to 0 for majority of applications")
        CheckRegisterValue(EvsanorR1.AVS_LOCAL_ADDR_2, &H1, "Set to 1 for majority of applications")
        CheckRegisterValue(EvsanorR1.AVS_IOUT_BW, &H1, "Set to 1 for majority of applications")
        CheckRegisterValue(EvsanorR1.D2P_ENABLE_LVT_THRESH, &H0, "Set to 0 for majority of applications")
        CheckRegisterValue(EvsanorR1.VCC_UV_EN, &H1, "Always 1")
        CheckRegisterValue(EvsanorR1.FIXED_OVP_THRESH, &H0, "Always set to 0")
        CheckRegisterValue(EvsanorR1.VRHOT_MODE, &H0, "Set to 0 for majority of applications")
        CheckRegisterValue(EvsanorR1.VIN_UVP_EN, &H1, "Always 1")
        CheckRegisterValue(EvsanorR1.PMB_MFR_ID, &H4952, "Always 4952h")
        CheckRegisterValue(EvsanorR1.PMB_TIMEOUT_DISABLE, &H0, "Always 0")
        CheckRegisterValue(EvsanorR1.PMB_SALERT_DISABLE, &H0, "Always 0")
        CheckRegisterValue(EvsanorR1.BCC_TIME, &H0, "Off unless using phase shedding features")
        CheckRegisterValue(EvsanorR1.TELEMETRY_BW, &H7, "Always 7")


        'L0_COMMON_CONFIG
        CheckRegisterRange(EvsanorR1.L0_FC_D, 5, 9, "Typical Range")
        CheckRegisterRange(EvsanorR1.L0_FC_HTH, 5, 7, "Typical Range")
        CheckRegisterRange(EvsanorR1.L0_FC_SHAPE, 2, 6, "Typical Range")
        CheckRegisterRange(EvsanorR1.L0_V_LIFT, 0, 3, "Typical Range")
        CheckRegisterRange(EvsanorR1.L0_DB_DURATION, 1, 3, "Typical Range")
        CheckRegisterValue(EvsanorR1.L0_FC_SLOPE_TH, 1, "Set to minimum slope")
        CheckRegisterValue(EvsanorR1.L0_BBRK_FREQ_TH, 3, "Set to 469kHz")
        ' Midpoint example for a range check: (&H101 + &H1919) \ 2 = (257 + 6425) \ 2 = 3341,
        ' which is &H0D0D.
        CheckRegisterRange(EvsanorR1.L0_AVS_TRANSITION_RATE, &H101, &H1919, "Never set to 0 or greater than 25mv/usec")
        CheckRegisterValue(EvsanorR1.L0_AVS_ALERT_MASK, &HFF, "Block uncommon MFR Alerts")
        CheckRegisterValue(EvsanorR1.L0_VMAX_VALUE, &HF, "Always 15")
        CheckRegisterValue(EvsanorR1.L0_DR_BLADE_MODE, &H0, "Always 0")
        CheckRegisterValue(EvsanorR1.L0_TC_OFFSET, &H3, "Always 3")

        'L0_COMMON_CONFIG2
        CheckRegisterValue(EvsanorR1.L0_DUTYC_NOM, &H6, "Gain = 1 at DC=0.15 (6)")
        CheckRegisterValue(EvsanorR1.L0_ISNS_D_GAIN, &HA, "10 for present power stages")
        CheckRegisterValue(EvsanorR1.L0_VAUX_B1, &H3, "")
        CheckRegisterValue(EvsanorR1.L0_ISNS_VAUX_GAIN1, &HA, "")
        CheckRegisterValue(EvsanorR1.L0_VAUX_B2, &H3, "")
        CheckRegisterValue(EvsanorR1.L0_ISNS_VAUX_GAIN2, &HB, "")
        CheckRegisterValue(EvsanorR1.L0_ISYN_P, &H6, "")
        CheckRegisterValue(EvsanorR1.L0_ISYN_IG_WINDOW, &H0, "")
        CheckRegisterValue(EvsanorR1.L0_ISYN_I, &H1, "")
        CheckRegisterValue(EvsanorR1.L0_IOUT_CALC_METHOD, &H0, "Always 0")

        'L0_PWM_DELAY_CONFIG
        CheckRegisterValue(EvsanorR1.L0_PWM_NEG_DLY, &H1, "Typical setting, but is Driver Dependent")
        CheckRegisterValue(EvsanorR1.L0_PWM_POS_DLY, &H1, "Typical setting, but is Driver Dependent")

        'L0_Command_PARA1
        CheckRegisterRange(EvsanorR1.L0_PHASE_CURRENT_LIMIT, 100, 140, "Typical Range 50-70A")
        CheckRegisterRange(EvsanorR1.L0_PSI_OC_LIMIT, 10, 15, "Typical Range 20-30A")

        'L0_Command_PARA2
        CheckRegisterValue(EvsanorR1.L0_RELATIVE_OVP_THRESH_EN, &H1, "Always 1")
        CheckRegisterRange(EvsanorR1.L0_RELATIVE_OVP_THRESH, 2, 6, "Typical Range 150-350mV")
        CheckRegisterValue(EvsanorR1.L0_C_COMP_OVP_EN, &H1, "Always 1")

        'L0_Command_PARA3
        CheckRegisterValue(EvsanorR1.L0_EN_OVP_ON_DISABLE, &H1, "Always 1")
        CheckRegisterValue(EvsanorR1.L0_RELATIVE_UVP_THRESH_EN, &H1, "Always 1")
        CheckRegisterRange(EvsanorR1.L0_RELATIVE_UVP_THRESH, 2, 6, "Typical Range 150-350mV")
        CheckRegisterValue(EvsanorR1.L0_C_COMP_UVP_EN, &H1, "Always 1")

        'L0_Command_PARA4
        CheckRegisterRange(EvsanorR1.L0_LOADLINE_BW, 7, 17, "Typical Range 240-540kHz")
        CheckRegisterValue(EvsanorR1.L0_HSPB_EXIT_LATENCY, &HF, "Maintain HSPB for maximum time")
        CheckRegisterValue(EvsanorR1.L0_HSPB_ENTER_LATENCY, &H0, "Enter HSPB as soon as possible")
        CheckRegisterValue(EvsanorR1.L0_HSPB_THRESH, &H2, "Typically 2A")
        CheckRegisterRange(EvsanorR1.L0_HSPB_ERR_TH, 1, 4, "Typically 4mV - 16mV for maximum effectiveness. Should be set above output ripple voltage.")
        CheckRegisterValue(EvsanorR1.L0_HSPB_FREQ_TH, &H1, "Typically 46.7kHz for maximum effectiveness")
        CheckRegisterValue(EvsanorR1.L0_LSPB_EN, &H1, "Enabled is recommended")

        'L0_REGULATOR_CNTL1
        CheckRegisterRange(EvsanorR1.L0_KP, 30, 38, "Typical Range for P setting")
        CheckRegisterRange(EvsanorR1.L0_KI, 28, 36, "Typical Range for I setting")
        CheckRegisterRange(EvsanorR1.L0_KD, 40, 48, "Typical Range for D setting")
        CheckRegisterRange(EvsanorR1.L0_KPOLE1, 4, 10, "Typical Range for Pole1 setting")
        CheckRegisterRange(EvsanorR1.L0_KPOLE2, 5, 11, "Typical Range for Pole2 setting")

        'L0_DIODE_EMUL 
        CheckRegisterValue(EvsanorR1.L0_DIODE_EMU_PW, &H3, "For good ripple in DE Mode")
        CheckRegisterRange(EvsanorR1.L0_DIODE_EMU_THRESH, 1, 3, "Typical Range")
        CheckRegisterValue(EvsanorR1.L0_DE_OFF_TIME_ADJ, &H8, "Best adjustment for tri-state RC")
        CheckRegisterRange(EvsanorR1.L0_LE_TH, 8, 12, "Typical Range")
        CheckRegisterRange(EvsanorR1.L0_INDUCTOR_NI_THRESH, 20, 28, "Typically 5A to 7A")
        CheckRegisterValue(EvsanorR1.L0_MIN_PULSE_WIDTH, &H4, "Set Minimum to 40nsec")

        'LO_PMBus_Command
        CheckRegisterValue(EvsanorR1.L0_CMD_OPERATION, &H80, "On with VOUT_COMMAND in control of the output voltage")
        CheckRegisterValue(EvsanorR1.L0_CMD_ON_OFF_CONFIG, &H16, "Enable Pin Only, Hard Stop, Active High")
        ' The VOUT_COMMAND scaling in the Load handler depends on this field's exponent; per this
        ' check's text, &H18 corresponds to -8.
        CheckRegisterValue(EvsanorR1.L0_CMD_VOUT_MODE, &H18, "Exp = -8 Recommended")
        CheckRegisterRange(EvsanorR1.L0_CMD_FREQUENCY_SWITCH, 400, 600, "Recommended range is 400 - 600kHz")
        CheckRegisterValue(EvsanorR1.L0_CMD_POWER_MODE, &H3, "Start in PS0 (Power_mode 3)")
        CheckRegisterValue(EvsanorR1.L0_CMD_VIN_ON, &HF028, "Vin ON typically 10V")
        CheckRegisterValue(EvsanorR1.L0_CMD_VIN_OFF, &HF026, "Vin ON typically 9.5V")
        CheckRegisterValue(EvsanorR1.L0_CMD_VOUT_OV_FAULT_RESPONSE, &H80, "Always enable shutdown")
        CheckRegisterValue(EvsanorR1.L0_CMD_VOUT_UV_FAULT_RESPONSE, &H80, "Always enable shutdown")
        ' The target is built as an "&H" string, high byte then low byte, and that string is
        ' converted to Integer at the call. The low byte is the rounded scaled value Mod 256.
        ' Example: raw VOUT_COMMAND 320 with exponent -8 gives
        ' L0_voutCommand 1.25; 0.9 * 1.25 / 2^-8 ≈ 288, so "&H01" + "20" gives &H0120 = 288.
        CheckRegisterValue(EvsanorR1.L0_CMD_POWER_GOOD_ON, "&H" + Hex(CLng(0.9 * L0_voutCommand / 2 ^ L0_voutMode) \ 256).PadLeft(2, "0") + Hex(CLng(0.9 * L0_voutCommand / 2 ^ L0_voutMode) Mod 256).PadLeft(2, "0"), "Set to some percentage of Vboot voltage so the PG signal will assert")
        ' Same construction as the line above, at 50 percent. With the 1.25 example, 0.5 * 1.25 /
        ' 2^-8 = 160, giving "&H00" + "A0" = &H00A0 = 160.
        CheckRegisterValue(EvsanorR1.L0_CMD_POWER_GOOD_OFF, "&H" + Hex(CLng(0.5 * L0_voutCommand / 2 ^ L0_voutMode) \ 256).PadLeft(2, "0") + Hex(CLng(0.5 * L0_voutCommand / 2 ^ L0_voutMode) Mod 256).PadLeft(2, "0"), "Set to some percentage of Vboot voltage so the PG signal will de-assert")
        CheckRegisterValue(EvsanorR1.L0_CMD_TON_MAX_FAULT_RESPONSE, &H0, "Usually ignore")
        ' Target at 100 percent of the load-time VOUT_COMMAND. Here the low byte is the unrounded
        ' quotient Mod 256, which Hex then rounds. With the 1.25 example, the quotient is 320,
        ' giving "&H01" + "40" = &H0140 = 320.
        CheckRegisterValue(EvsanorR1.L0_CMD_VOUT_RESET, "&H" + Hex(CLng(L0_voutCommand / 2 ^ L0_voutMode) \ 256).PadLeft(2, "0") + Hex(L0_voutCommand / 2 ^ L0_voutMode Mod 256).PadLeft(2, "0"), "Usually set to the intial VOUT_COMMAND setting")
        ' The proposed midpoint is (&HE801 + &HE8C8) \ 2 = (59393 + 59592) \ 2 = 59492 = &HE864.
        ' VB hex literals of this size are positive Integers.
        CheckRegisterRange(EvsanorR1.L0_CMD_RESET_TRANSITION_RATE, &HE801, &HE8C8, "Never set to 0 or greater than 25mv/usec")

        ''''Check Register Setting 
        'L1_COMMON_CONFIG
        CheckRegisterRange(EvsanorR1.L1_FC_D, 5, 9, "Typical Range")
        ' The L1 block mirrors the L0 block check for check, reading the L1 registers and using
        ' the same targets and ranges.
        CheckRegisterRange(EvsanorR1.L1_FC_HTH, 5, 7, "Typical Range")
        CheckRegisterRange(EvsanorR1.L1_FC_SHAPE, 2, 6, "Typical Range")
        CheckRegisterRange(EvsanorR1.L1_V_LIFT, 0, 3, "Typical Range")
        CheckRegisterRange(EvsanorR1.L1_DB_DURATION, 1, 3, "Typical Range")
        CheckRegisterValue(EvsanorR1.L1_FC_SLOPE_TH, 1, "Set to minimum slope")
        CheckRegisterValue(EvsanorR1.L1_BBRK_FREQ_TH, 3, "Set to 469kHz")
        CheckRegisterRange(EvsanorR1.L1_AVS_TRANSITION_RATE, &H101, &H1919, "Never set to 0 or greater than 25mv/usec")
        CheckRegisterValue(EvsanorR1.L1_AVS_ALERT_MASK, &HFF, "Block uncommon MFR Alerts")
        CheckRegisterValue(EvsanorR1.L1_VMAX_VALUE, &HF, "Always 15")
        CheckRegisterValue(EvsanorR1.L1_DR_BLADE_MODE, &H0, "Always 0")
        CheckRegisterValue(EvsanorR1.L1_TC_OFFSET, &H3, "Always 3")

        'L1_COMMON_CONFIG2
        CheckRegisterValue(EvsanorR1.L1_DUTYC_NOM, &H6, "Gain = 1 at DC=0.15 (6)")
        CheckRegisterValue(EvsanorR1.L1_ISNS_D_GAIN, &HA, "10 for present power stages")
        CheckRegisterValue(EvsanorR1.L1_VAUX_B1, &H3, "")
        CheckRegisterValue(EvsanorR1.L1_ISNS_VAUX_GAIN1, &HA, "")
        CheckRegisterValue(EvsanorR1.L1_VAUX_B2, &H3, "")
        CheckRegisterValue(EvsanorR1.L1_ISNS_VAUX_GAIN2, &HB, "")
        CheckRegisterValue(EvsanorR1.L1_ISYN_P, &H6, "")
        CheckRegisterValue(EvsanorR1.L1_ISYN_IG_WINDOW, &H0, "")
        CheckRegisterValue(EvsanorR1.L1_ISYN_I, &H1, "")
        CheckRegisterValue(EvsanorR1.L1_IOUT_CALC_METHOD, &H0, "Always 0")

        'L1_PWM_DELAY_CONFIG
        CheckRegisterValue(EvsanorR1.L1_PWM_NEG_DLY, &H1, "Typical setting, but is Driver Dependent")
        CheckRegisterValue(EvsanorR1.L1_PWM_POS_DLY, &H1, "Typical setting, but is Driver Dependent")

        'L1_Command_PARA1
        CheckRegisterRange(EvsanorR1.L1_PHASE_CURRENT_LIMIT, 100, 140, "Typical Range 50-70A")
        CheckRegisterRange(EvsanorR1.L1_PSI_OC_LIMIT, 10, 15, "Typical Range 20-30A")

        'L1_Command_PARA2
        CheckRegisterValue(EvsanorR1.L1_RELATIVE_OVP_THRESH_EN, &H1, "Always 1")
        CheckRegisterRange(EvsanorR1.L1_RELATIVE_OVP_THRESH, 2, 6, "Typical Range 150-350mV")
        CheckRegisterValue(EvsanorR1.L1_C_COMP_OVP_EN, &H1, "Always 1")

        'L1_Command_PARA3
        CheckRegisterValue(EvsanorR1.L1_EN_OVP_ON_DISABLE, &H1, "Always 1")
        CheckRegisterValue(EvsanorR1.L1_RELATIVE_UVP_THRESH_EN, &H1, "Always 1")
        CheckRegisterRange(EvsanorR1.L1_RELATIVE_UVP_THRESH, 2, 6, "Typical Range 150-350mV")
        CheckRegisterValue(EvsanorR1.L1_C_COMP_UVP_EN, &H1, "Always 1")

        'L1_Command_PARA4
        CheckRegisterRange(EvsanorR1.L1_LOADLINE_BW, 7, 17, "Typical Range 240-540kHz")
        CheckRegisterValue(EvsanorR1.L1_HSPB_EXIT_LATENCY, &HF, "Maintain HSPB for maximum time")
        CheckRegisterValue(EvsanorR1.L1_HSPB_ENTER_LATENCY, &H0, "Enter HSPB as soon as possible")
        CheckRegisterValue(EvsanorR1.L1_HSPB_THRESH, &H2, "Typically 2A")
        CheckRegisterRange(EvsanorR1.L1_HSPB_ERR_TH, 1, 4, "Typically 4mV - 16mV for maximum effectiveness. Should be set above output ripple voltage.")
        CheckRegisterValue(EvsanorR1.L1_HSPB_FREQ_TH, &H1, "Typically 46.7kHz for maximum effectiveness")
        CheckRegisterValue(EvsanorR1.L1_LSPB_EN, &H1, "Enabled is recommended")

        'L1_REGULATOR_CNTL1
        CheckRegisterRange(EvsanorR1.L1_KP, 30, 38, "Typical Range for P setting")
        CheckRegisterRange(EvsanorR1.L1_KI, 28, 36, "Typical Range for I setting")
        CheckRegisterRange(EvsanorR1.L1_KD, 40, 48, "Typical Range for D setting")
        CheckRegisterRange(EvsanorR1.L1_KPOLE1, 4, 10, "Typical Range for Pole1 setting")
        CheckRegisterRange(EvsanorR1.L1_KPOLE2, 5, 11, "Typical Range for Pole2 setting")

        'L1_DIODE_EMUL 
        CheckRegisterValue(EvsanorR1.L1_DIODE_EMU_PW, &H3, "For good ripple in DE Mode")
        CheckRegisterRange(EvsanorR1.L1_DIODE_EMU_THRESH, 1, 3, "Typical Range")
        CheckRegisterValue(EvsanorR1.L1_DE_OFF_TIME_ADJ, &H8, "Best adjustment for tri-state RC")
        CheckRegisterRange(EvsanorR1.L1_LE_TH, 8, 12, "Typical Range")
        CheckRegisterRange(EvsanorR1.L1_INDUCTOR_NI_THRESH, 20, 28, "Typically 5A to 7A")
        CheckRegisterValue(EvsanorR1.L1_MIN_PULSE_WIDTH, &H4, "Set Minimum to 40nsec")

        'L1_PMBus_Command
        CheckRegisterValue(EvsanorR1.L1_CMD_OPERATION, &H80, "On with VOUT_COMMAND in control of the output voltage")
        CheckRegisterValue(EvsanorR1.L1_CMD_ON_OFF_CONFIG, &H16, "Enable Pin Only, Hard Stop, Active High")
        CheckRegisterValue(EvsanorR1.L1_CMD_VOUT_MODE, &H18, "Exp = -8 Recommended")
        CheckRegisterRange(EvsanorR1.L1_CMD_FREQUENCY_SWITCH, 400, 600, "Recommended range is 400 - 600kHz")
        CheckRegisterValue(EvsanorR1.L1_CMD_POWER_MODE, &H3, "Start in PS0 (Power_mode 3)")
        CheckRegisterValue(EvsanorR1.L1_CMD_VIN_ON, &HF028, "Vin ON typically 10V")
        CheckRegisterValue(EvsanorR1.L1_CMD_VIN_OFF, &HF026, "Vin ON typically 9.5V")
        CheckRegisterValue(EvsanorR1.L1_CMD_VOUT_OV_FAULT_RESPONSE, &H80, "Always enable shutdown")
        CheckRegisterValue(EvsanorR1.L1_CMD_VOUT_UV_FAULT_RESPONSE, &H80, "Always enable shutdown")
        ' The L1 power-good and reset targets use the L1 cached exponent and VOUT_COMMAND, so they
        ' can differ from the L0 targets even though the formulas match.
        CheckRegisterValue(EvsanorR1.L1_CMD_POWER_GOOD_ON, "&H" + Hex(CLng(0.9 * L1_voutCommand / 2 ^ L1_voutMode) \ 256).PadLeft(2, "0") + Hex(CLng(0.9 * L1_voutCommand / 2 ^ L1_voutMode) Mod 256).PadLeft(2, "0"), "Set to some percentage of Vboot voltage so the PG signal will assert")
        CheckRegisterValue(EvsanorR1.L1_CMD_POWER_GOOD_OFF, "&H" + Hex(CLng(0.5 * L1_voutCommand / 2 ^ L1_voutMode) \ 256).PadLeft(2, "0") + Hex(CLng(0.5 * L1_voutCommand / 2 ^ L1_voutMode) Mod 256).PadLeft(2, "0"), "Set to some percentage of Vboot voltage so the PG signal will de-assert")
        CheckRegisterValue(EvsanorR1.L1_CMD_TON_MAX_FAULT_RESPONSE, &H0, "Usually ignore")
        CheckRegisterValue(EvsanorR1.L1_CMD_VOUT_RESET, "&H" + Hex(CLng(L1_voutCommand / 2 ^ L1_voutMode) \ 256).PadLeft(2, "0") + Hex(L1_voutCommand / 2 ^ L1_voutMode Mod 256).PadLeft(2, "0"), "Usually set to the intial VOUT_COMMAND setting")
        CheckRegisterRange(EvsanorR1.L1_CMD_RESET_TRANSITION_RATE, &HE801, &HE8C8, "Never set to 0 or greater than 25mv/usec")
    End Sub
#End Region

#Region "Subroutine to check register value"
    ''' <summary>
    ''' Reads the register's current field value for the selected device and appends a CheckerList
    ''' entry only when that value differs from correctValue. The entry stores the current value,
    ''' correctValue as the proposed value, the reason text and an empty mark. A string such as
    ''' "&amp;H0120" passed as correctValue is converted to an Integer at the call.
    ''' </summary>
    Private Sub CheckRegisterValue(ByVal register As stRegisterList, ByVal correctValue As Integer, ByVal reason As String)
        Dim thisCheck As stCheckerList
        Dim existingValue As Integer = 0
        existingValue = GetWordRegisterValue(SelectedDeviceIndex, register)
        If Not (existingValue = correctValue) Then
            thisCheck = New stCheckerList
            thisCheck.Register = register
            thisCheck.Value = existingValue.ToString
            thisCheck.NewValue = correctValue.ToString
            thisCheck.Explained = reason
            thisCheck.Warning = ""
            ' CheckerList must already be sized for every failing check in one pass. Entries are
            ' stored at TotalCheckerList without growing the array.
            CheckerList(TotalCheckerList) = thisCheck
            TotalCheckerList += 1
        End If
    End Sub

    ''' <summary>
    ''' Flags a register whose current value lies outside the inclusive range min..max. Values equal
    ''' to min or max pass.
    ''' </summary>
    Private Sub CheckRegisterRange(ByVal register As stRegisterList, ByVal min As Integer, ByVal max As Integer, ByVal reason As String)
        Dim thisCheck As stCheckerList
        Dim existingValue As Integer = 0
        existingValue = GetWordRegisterValue(SelectedDeviceIndex, register)
        If existingValue < min Or existingValue > max Then
            thisCheck = New stCheckerList
            thisCheck.Register = register
            thisCheck.Value = existingValue.ToString
            ' The proposed value is the midpoint rounded down by integer division. For example,
            ' 5..9 gives 7 and 30..38 gives 34.
            thisCheck.NewValue = ((min + max) \ 2).ToString
            thisCheck.Explained = reason
            thisCheck.Warning = ""
            CheckerList(TotalCheckerList) = thisCheck
            TotalCheckerList += 1
        End If
    End Sub

    ''' <summary>
    ''' Passes a register when it either equals value exactly or lies inside min..max, and flags it
    ''' only when both tests fail. Even when value is the exact target, the proposed fix is the
    ''' range midpoint rather than value.
    ''' </summary>
    Private Sub CheckValueOrRange(ByVal register As stRegisterList, ByVal value As Integer, ByVal min As Integer, ByVal max As Integer, ByVal reason As String)
        Dim thisCheck As stCheckerList
        Dim existingValue As Integer
        existingValue = GetWordRegisterValue(SelectedDeviceIndex, register)
        If Not (existingValue = value) And (existingValue < min Or existingValue > max) Then
            thisCheck = New stCheckerList
            thisCheck.Register = register
            thisCheck.Value = existingValue.ToString
            thisCheck.NewValue = ((min + max) \ 2).ToString
            thisCheck.Explained = reason
            thisCheck.Warning = ""
            CheckerList(TotalCheckerList) = thisCheck
            TotalCheckerList += 1
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Runs when the form loads, before any Check click, and caches each loop's exponent and
    ''' VOUT_COMMAND value for the check pass.
    ''' </summary>
    Private Sub EvsanorConfigurationChecker_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        ' Only the low 5 bits of VOUT_MODE are kept, then converted back with the True flag passed
        ' to Bin2Int. The result is used as a power-of-two exponent; the check text treats &H18 as
        ' -8.
        L0_voutMode = Bin2Int(Int2Bin(GetWordRegisterValue(SelectedDeviceIndex, EvsanorR1.L0_CMD_VOUT_MODE), 5), True)
        L1_voutMode = Bin2Int(Int2Bin(GetWordRegisterValue(SelectedDeviceIndex, EvsanorR1.L1_CMD_VOUT_MODE), 5), True)
        ' The raw VOUT_COMMAND is scaled by 2 to the exponent. Example: a raw value of 320 with
        ' exponent -8 gives 320 * 2^-8 = 1.25, which the check pass divides back out to build its
        ' targets.
        L0_voutCommand = GetWordRegisterValue(SelectedDeviceIndex, EvsanorR1.L0_CMD_VOUT_COMMAND) * 2 ^ L0_voutMode
        L1_voutCommand = GetWordRegisterValue(SelectedDeviceIndex, EvsanorR1.L1_CMD_VOUT_COMMAND) * 2 ^ L1_voutMode
    End Sub
End Class
