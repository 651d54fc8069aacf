''' <summary>
''' Compares the selected device's registers against recommended values for one of three startup
''' setups. It lists each deviation with its reading, a proposed value and an explanation, and
''' writes either the marked proposals or all of them back.
''' </summary>
Public Class SaddlebackConfigurationChecker_old
    Private Mode As String
    ''' <summary>
    ''' Per-loop output voltage, set in Load from VOUT_COMMAND and the VOUT_MODE exponent. The
    ''' POWER_GOOD_ON, POWER_GOOD_OFF and VOUT_RESET checks build their expected words from it.
    ''' </summary>
    Private L0_voutCommand As Single, L1_voutCommand As Single
    ''' <summary>
    ''' Signed VOUT_MODE exponent per loop, set in Load.
    ''' </summary>
    Private L0_voutMode As Integer, L1_voutMode As Integer

    ''' <summary>
    ''' Rebuilds the deviation list from the current register values on every click; X marks from
    ''' the previous run are lost.
    ''' </summary>
    Private Sub btnCheck_Click(sender As Object, e As EventArgs) Handles btnCheck.Click
        ' Resets the shared count so that rows from an earlier run are overwritten rather than
        ' appended to.
        TotalCheckerList = 0

        ' The three radio buttons share one container, so only one is checked at a time, and Non
        ' Redundant starts checked. The branch that runs decides the row order, since rows appear
        ' in the order its checks are called.
        If radStartUpWithVoutCommandNonRedundant.Checked Then
            ' Runs the non-redundant list. Each check in it reads one register of the selected
            ' device and appends a row only when the reading fails. When it returns,
            ' TotalCheckerList equals the number of failed checks, and CheckerList(0) through
            ' CheckerList(TotalCheckerList - 1) hold them in call order.
            CheckIR35219_StartupwithVOUT_COMMAND_Nonredundant()
        ElseIf radStartUpWithVoutCommandRedundantSingleControllerMultiphase.Checked Then
            ' Runs the redundant single-controller list. It shares every register and limit with
            ' the non-redundant list except the BROTHER, PHASE_HL and PHASE_WEAK fault enables, so
            ' switching between these two buttons changes only those rows.
            CheckIR35219_StartupwithVOUT_COMMAND_RedundantSingle_ControllerMultiphase()
        ElseIf radStartUpWithVoutCommandRedundantMultiControllerMultiphase.Checked Then
            ' Runs the multi-controller list. Its POWER_GOOD and VOUT_RESET expectations use the
            ' exponent read at load rather than a fixed 1/256 step. With any exponent other than
            ' -8, the same device can therefore show different expected words here than under the
            ' other two buttons.
            CheckIR35219_StartupwithVOUT_COMMAND_RedundantMulti_controllerMultiphase()
        End If
        
        ' If none of the three branches ran, TotalCheckerList stays at the 0 set above and the
        ' loop below adds nothing, so the list ends up empty.
        Dim i As Integer, item As ListViewItem, addressHex As String, bitStart As String, bitStop As String, aColor As Color()

        ' Row colours alternate by index: even indices are white, odd indices light grey.
        aColor = {Color.White, Color.LightGray}
        ' X marks live only in the ListView's mark column and are never copied back into
        ' CheckerList. Clearing the items here is what discards them, and the rebuilt rows take
        ' their mark text from CheckerList.Warning instead.
        lvwChecker.Items.Clear()

        ' Bounded by the count, not by the array length, so slots left over from a longer earlier
        ' run are never shown. When every register matches, the list stays empty.
        For i = 0 To TotalCheckerList - 1

            ' The visible row number is the CheckerList index plus one. Both Fix buttons convert
            ' it back, so this must stay the first column and hold only that number.
            item = lvwChecker.Items.Add((i + 1).ToString)
            ' Columns are added in a fixed order: row number at index 0, name 1, address and bit
            ' field 2, reading 3, proposal 4, explanation 5 and mark 6. Both Fix buttons and the
            ' click handler read SubItems(6) directly, so adding or reordering a column here moves
            ' the mark column for all three.
            item.SubItems.Add(CheckerList(i).Register.Name)
            ' Hex adds no leading zeros, so address 5 appears as x5 and 0x2A as x2A.
            addressHex = Hex(CheckerList(i).Register.Address)
            ' The register offset counts from the most significant bit of the 16-bit word, so the
            ' shown field runs from bit 15 - Offset down to bit 16 - Offset - Length. Offset 0
            ' with Length 4 shows [15:12]; Offset 8 with Length 8 shows [7:0].
            bitStart = (15 - CheckerList(i).Register.Offset).ToString
            ' A one-bit field at Offset 4 gives bitStart 15 - 4 = 11 and bitStop 16 - 4 - 1 = 11,
            ' so it shows as [11:11]. The two numbers match whenever Length is 1.
            bitStop = (16 - CheckerList(i).Register.Offset - CheckerList(i).Register.Length).ToString
            ' Address 0x2A with Offset 8 and Length 8 becomes the text x2A[7:0]. The address part
            ' is uppercase hex from Hex, and the bit numbers are decimal.
            item.SubItems.Add("x" & addressHex & "[" & bitStart & ":" & bitStop & "]")
            ' The check helpers store Value and NewValue as decimal strings, so the reading and
            ' the proposal appear in decimal even where the explanation quotes hex. PMB_MFR_ID,
            ' for example, is shown as 18770.
            item.SubItems.Add(CheckerList(i).Value.ToString)
            ' This column is for display only. Both Fix buttons take the value to write from
            ' CheckerList(index).NewValue, not from this cell's text.
            item.SubItems.Add(CheckerList(i).NewValue.ToString)
            ' Checks called with an empty reason, such as the VAUX, ISYN and VOUT_SCALE_LOOP
            ' entries, leave this column blank.
            item.SubItems.Add(CheckerList(i).Explained)
            ' Fills the "X" column. The check routines here always leave Warning empty, so every
            ' row starts unmarked and can be toggled by a click.
            item.SubItems.Add(CheckerList(i).Warning)

            ' SubItems(0) is the item itself. With UseItemStyleForSubItems left at its default,
            ' the whole row takes this colour.
            item.SubItems(0).BackColor = aColor(i Mod 2)

        Next i

    End Sub

    ''' <summary>
    ''' Non-redundant setup. Expects BROTHER_FAULT_EN, PHASE_HL_FAULT_EN, PHASE_WEAK_FAULT_EN and
    ''' LCL_VOUT_CTRL at 0, and VOUT_MODE at 24 on both loops. The call order here fixes the row
    ''' order and numbering in the list.
    ''' </summary>
    Private Sub CheckIR35219_StartupwithVOUT_COMMAND_Nonredundant()

        '###########################################################################################################################
        'checking registers
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.AVS_ALERT_REQ_DISABLE, 1, "Slave will assert SDAT to send alert to master")
        ' In each single-value check, the one number passed is both the pass condition and the
        ' proposal. For this register, a reading of 2 gives a row showing 2, proposing 4 and
        ' carrying the explanation passed as the last argument.
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.AVS_IDLE_ENTER_DELAY, 4, "Default to 4 clock cycles")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.AVS2PMB_UPDATE_MODE, 0, "Always 0")
        ' A reading of 1 here gives a row showing 1 and proposing 0.
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.AVSBUS_VERSION, 0, "Always 0 for PMBus Rev1.3")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.AVS_DATA_HALF_DRV_EN, 1, "Run Sdata at 1/2 drive strength")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.AVS_PAD_OUTPUT_MODE, 1, "Set to 1 for majority of applications")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.AVS_TIMEOUT_VALUE, 6, "Default to 6 clock cycles (1 usec)")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.D2P_AVS_VDDIO_SEL, 0, "Set to 0 for majority of applications")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.AVS_CLK_PULLUP_EN, 0, "Set to 0 for majority of applications")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.AVS_MDATA_PULLUP_EN, 1, "Set to 1 for majority of applications")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.AVS_SDATA_PULLUP_EN, 1, "Set to 1 for majority of applications")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.AVS_LOCAL_ADDR_1, 0, "Set to 0 for majority of applications")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.AVS_LOCAL_ADDR_2, 1, "Set to 1 for majority of applications")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.AVS_IOUT_BW, 1, "Set to 1 for majority of applications")

        ' Both 0 and 2 pass; a mismatch proposes 0.
        CheckRegisterValues(SaddlebackRegisterList.Saddleback.DISABLE_OUTPUT, 0, 2, "Do not disable both loops and at least have Loop1 enabled")
        ' The two LVT threshold entries are separate register items and are compared
        ' independently, so a device that is off on both gets two consecutive rows.
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.D2P_ENABLE_LVT_THRESH, 0, "Set to 0 for majority of applications")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.D2P_EN2_LVT_THRESH, 0, "Set to 0 for majority of applications")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.VCC_UV_EN, 1, "Always 1")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.VIN_UVP_EN, 1, "Always 1")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.FIXED_OVP_THRESH, 0, "Always set to 0")
        ' Rows are numbered by their position among failures only. The number a register gets
        ' depends on how many earlier checks failed on that device, so the same register can be
        ' row 3 on one device and row 40 on another.
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.VRHOT_MODE, 0, "Set to 0 for majority of applications")

        ' Both temperature-sense selections are expected at 1. A reading of 0 on either proposes 1
        ' and adds its own row.
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.CNFG_TSEN_SEL_MODE_TSEN1, 1, "Set to 1 for most applications using power stage devices")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.CNFG_TSEN_SEL_MODE_TSEN2, 1, "Set to 1 for most applications using power stage devices")
        ' LCL_VOUT_CTRL is passed an empty reason here, so a mismatch shows with a blank
        ' explanation. The multi-controller list checks the same register against 1 and gives
        ' text.
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.LCL_VOUT_CTRL, 0, "")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.BROTHER_FAULT_EN, 0, "Always 0")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.PHASE_HL_FAULT_EN, 0, "Always 0")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.PHASE_WEAK_FAULT_EN, 0, "Always 0")
        ' 18770 is 0x4952, the hex form given in the explanation.
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.PMB_MFR_ID, 18770, "Always 4952h")
        ' PMB_TIMEOUT_DISABLE and PMB_SALERT_DISABLE are exact checks against 0. Any nonzero
        ' reading proposes 0.
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.PMB_TIMEOUT_DISABLE, 0, "Always 0")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.PMB_SALERT_DISABLE, 0, "Always 0")
        ' Both 1 and 2 pass; a mismatch proposes 1.
        CheckRegisterValues(SaddlebackRegisterList.Saddleback.IIN_CONFIG_SELECT, 1, 2, "IIN and VIN measurement/reporting should be either from Duty Cycle Calculation or from non-pi network measurement.")
        ' BCC_TIME is an exact check. A reading of 2 proposes 0 and carries the phase-shedding
        ' explanation.
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.BCC_TIME, 0, "Off unless using phase shedding features")
        ' TELEMETRY_BW is compared exactly, so readings of 6 and 8 are flagged alike and both
        ' propose 7.
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.TELEMETRY_BW, 7, "Always 7")

        ' 0 passes as an exact value, and so does anything from 5 to 9. An out-of-range reading is
        ' pulled to 5 or 9, never to 0.
        CheckValueOrRange(SaddlebackRegisterList.Saddleback.L0_D_BOOST, 0, 5, 9, "Typical Range")
        ' Loop 0 accepts exactly 15 or anything from 5 to 7; loop 1 uses 21 as its exact value.
        CheckValueOrRange(SaddlebackRegisterList.Saddleback.L0_FC_HTH, 15, 5, 7, "Typical Range")
        ' Anything from 2 to 6 passes. A reading of 0 or 1 proposes 2, and a reading of 7 or more
        ' proposes 6, so the proposal moves the field only as far as the nearest edge.
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L0_FC_SHAPE, 2, 6, "Typical Range")
        ' P_BOOST accepts 0 or 6 to 12. A reading of 3 is not 0 and lies below 6, so it proposes
        ' 6; a reading of 14 proposes 12.
        CheckValueOrRange(SaddlebackRegisterList.Saddleback.L0_P_BOOST, 0, 6, 12, "Typical Range")
        ' With a lower bound of 0, readings from 0 to 3 pass, and a reading of 5 proposes 3.
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L0_V_LIFT, 0, 3, "Typical Range")
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L0_DB_DURATION, 1, 3, "Typical Range")
        ' ERR_LTH accepts 0 or 10 to 14. A reading of 2 proposes 10, not 0, because
        ' CheckValueOrRange proposes only range bounds even when the exact value is nearer.
        CheckValueOrRange(SaddlebackRegisterList.Saddleback.L0_ERR_LTH, 0, 10, 14, "Typical Range")
        ' An exact check: any slope threshold other than 1 is flagged and proposes 1.
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_FC_SLOPE_TH, 1, "Set to minimum slope")
        ' An exact check. The frequency in the explanation text is not computed by the code; the
        ' reading is compared with 3 as a plain number.
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_BBRK_FREQ_TH, 3, "Set to 469kHz")
        ' The alert mask must read exactly 255, and any other reading proposes 255.
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_AVS_ALERT_MASK, 255, "Block uncommon MFR Alerts")
        ' VMAX_VALUE and TC_OFFSET are exact checks, against 15 and 3 respectively.
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_VMAX_VALUE, 15, "Always 15")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_TC_OFFSET, 3, "Always 3")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_DUTYC_NOM, 6, "Gain = 1 at DC=0.15 (6)")
        ' The sense gain is an exact check against 10. A reading of 9 or 11 gives a row proposing
        ' 10.
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_ISNS_D_GAIN, 10, "10 for present power stages")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_VAUX_B1, 3, "")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_ISNS_VAUX_GAIN1, 10, "")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_VAUX_B2, 3, "")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_ISNS_VAUX_GAIN2, 11, "")
        ' ISYN_P, ISYN_IG_WINDOW and ISYN_I are exact checks with empty explanations, so their
        ' rows show only the reading and the proposal.
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_ISYN_P, 6, "")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_ISYN_IG_WINDOW, 0, "")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_ISYN_I, 1, "")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_IOUT_CALC_METHOD, 0, "Always 0")
        ' Both PWM delays are expected at 1, and each is checked and reported separately.
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_PWM_NEG_DLY, 1, "Typical setting, but is Driver Dependent")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_PWM_POS_DLY, 1, "Typical setting, but is Driver Dependent")
        ' The limit is compared as the raw field value against 100 to 140. The amps in the
        ' explanation are not computed. A reading of 90 proposes 100, and 150 proposes 140.
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L0_PHASE_CURRENT_LIMIT, 100, 140, "Typical Range 50-70A")
        ' Readings from 10 to 15 pass. A reading of 8 proposes 10, and 20 proposes 15.
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L0_PSI_OC_LIMIT, 10, 15, "Typical Range 20-30A")
        ' The OVP and UVP enable bits are exact checks against 1. Each threshold after its enable
        ' is a range check from 2 to 6, so a threshold of 7 proposes 6 whether or not its enable
        ' passed.
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_RELATIVE_OVP_THRESH_EN, 1, "Always 1")
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L0_RELATIVE_OVP_THRESH, 2, 6, "Typical Range 150-350mV")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_C_COMP_OVP_EN, 1, "Always 1")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_EN_OVP_ON_DISABLE, 1, "Always 1")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_RELATIVE_UVP_THRESH_EN, 1, "Always 1")
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L0_RELATIVE_UVP_THRESH, 2, 6, "Typical Range 150-350mV")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_C_COMP_UVP_EN, 1, "Always 1")
        ' Readings from 7 to 17 pass, and a reading of 18 proposes 17. The kHz figures in the text
        ' are explanation only.
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L0_LOADLINE_BW, 7, 17, "Typical Range 240-540kHz")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_LSPB_THR, 1, "Enabled is recommended")
        ' The P, I, D and pole ranges are checked independently, so a device can fail some and
        ' pass others. KP at 35 gives a row proposing 30, while a KI inside 18 to 28 gets no row
        ' and is left as it is by either Fix button.
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L0_KP, 20, 30, "Typical Range for P setting")
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L0_KI, 18, 28, "Typical Range for I setting")
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L0_KD, 32, 48, "Typical Range for D setting")
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L0_KPOLE1, 4, 10, "Typical Range for Pole1 setting")
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L0_KPOLE2, 5, 11, "Typical Range for Pole2 setting")
        ' An exact check: any diode-emulation pulse width other than 3 proposes 3.
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_DIODE_EMU_PW, 3, "For good ripple in DE Mode")
        ' Readings from 1 to 3 pass, and a reading of 0 proposes 1.
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L0_DIODE_EMU_THRESH, 1, 3, "Typical Range")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_DE_OFF_TIME_ADJ, 8, "Best adjustment for tri-state RC")
        ' Readings from 8 to 12 pass. A reading of 6 proposes 8, and 13 proposes 12.
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L0_LE_TH, 8, 12, "Typical Range")
        ' The threshold is compared as a raw number against 20 to 28, so a reading of 30 proposes
        ' 28.
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L0_INDUCTOR_NI_THRESH, 20, 28, "Typically 5A to 7A")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_MIN_PULSE_WIDTH, 4, "Set Minimum to 40nsec")
        ' An exact check against 20 for loop 0. This value is the same in all three lists.
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_MIN_OFF_TIME, 20, "Typically set to 20 for 500kHz FSW")

        ' The PMBus command block for loop 0 starts here. Its POWER_GOOD and VOUT_RESET entries
        ' below depend on L0_voutCommand, which Load computes once.
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_CMD_OPERATION, 128, "On with VOUT_COMMAND in control of the output voltage")
        ' ON_OFF_CONFIG is an exact check against 22, and any other reading proposes 22.
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_CMD_ON_OFF_CONFIG, 22, "Enable Pin Only, Hard Stop, Active High")
        ' 24 read as a 5-bit signed exponent is -8, which matches the text.
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_CMD_VOUT_MODE, 24, "Exp = -8 Recommended")
        ' Either scale passes; a mismatch proposes 59400.
        CheckRegisterValues(SaddlebackRegisterList.Saddleback.L0_CMD_VOUT_SCALE_LOOP, 59400, 59396, "")
        ' Readings from 400 to 600 pass. A reading of 350 proposes 400, and 650 proposes 600.
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L0_CMD_FREQUENCY_SWITCH, 400, 600, "Recommended range is 400 - 600kHz")
        ' POWER_MODE is expected at 3, and any other reading proposes 3.
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_CMD_POWER_MODE, 3, "Start in PS0 (Power_mode 3)")
        ' VIN_ON and VIN_OFF are compared as exact words, so a reading one count away from the
        ' expected word is still flagged.
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_CMD_VIN_ON, 61480, "Vin ON typically 10V")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_CMD_VIN_OFF, 61478, "Vin ON typically 9.5V")
        ' The OV, UV and OT fault responses are each an exact check against 128, each giving its
        ' own row on a mismatch.
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_CMD_VOUT_OV_FAULT_RESPONSE, 128, "Always enable shutdown")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_CMD_VOUT_UV_FAULT_RESPONSE, 128, "Always enable shutdown")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_CMD_OT_FAULT_RESPONSE, 128, "Usually set to shutdown.")
        ' The expected word re-encodes 90% of L0_voutCommand in steps of 0.00390625 (1/256), as a
        ' high byte and a low byte in hex that are joined back into one word. For a 1.0 V command,
        ' 0.9 / 0.00390625 = 230.4; CInt rounds it to 230, so the high byte is 00 and the low byte E6, giving
        ' 0x00E6 = 230. The step here is always 1/256, whatever VOUT_MODE held when the form
        ' loaded.
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_CMD_POWER_GOOD_ON, CInt("&H" & Hex(CInt((0.9 * L0_voutCommand) / (0.00390625)) \ 256).PadLeft(2, "0") & Hex(CInt((0.9 * L0_voutCommand) / (0.00390625)) Mod 256).PadLeft(2, "0")), "Set to some percentage of Vboot voltage so the PG signal will assert")
        ' Same encoding at 50%. A 1.0 V command gives 0.5 / 0.00390625 = 128, so high byte 00 and
        ' low byte 80 form 0x0080 = 128.
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_CMD_POWER_GOOD_OFF, CInt("&H" & Hex(CInt((0.5 * L0_voutCommand) / (0.00390625)) \ 256).PadLeft(2, "0") & Hex(CInt((0.5 * L0_voutCommand) / (0.00390625)) Mod 256).PadLeft(2, "0")), "Set to some percentage of Vboot voltage so the PG signal will de-assert")
        ' An exact check against 0, placed between POWER_GOOD_OFF and VOUT_RESET, so its row, if
        ' any, sits between theirs.
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_CMD_TON_MAX_FAULT_RESPONSE, 0, "Usually ignore")
        ' Same encoding at 100%. A 1.0 V command gives 256, which splits into high byte 01 and low
        ' byte 00 and joins back to 0x0100 = 256. If VOUT_COMMAND read 0 when the form loaded, all
        ' three expected words here are 0.
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_CMD_VOUT_RESET, CInt("&H" & Hex(CInt(L0_voutCommand / (0.00390625)) \ 256).PadLeft(2, "0") & Hex(CInt(L0_voutCommand / (0.00390625)) Mod 256).PadLeft(2, "0")), "Usually set to the intial VOUT_COMMAND setting")
        ' The lower bound of 1 keeps 0 out, as the text asks. A reading of 0 proposes 1, and
        ' anything above the top proposes 59592.
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L0_CMD_RESET_TRANSITION_RATE, 1, 59592, "Never set to 0 or greater than 25mv/usec")
        '_________________________________________________________________________________________________________________________

        CheckValueOrRange(SaddlebackRegisterList.Saddleback.L1_D_BOOST, 0, 5, 9, "Typical Range")
        ' Loop 1 accepts 21 as its exact value. A reading of 15, which passes for loop 0, is
        ' flagged here, and since it is above 7 it proposes 7.
        CheckValueOrRange(SaddlebackRegisterList.Saddleback.L1_FC_HTH, 21, 5, 7, "Typical Range")
        ' From here loop 1 repeats the loop 0 limits, with two differences in this list: the exact
        ' FC_HTH value above and the AVS_TRANSITION_RATE range below, which has no loop 0 entry
        ' here. Loop 1 rows always follow every loop 0 row.
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L1_FC_SHAPE, 2, 6, "Typical Range")
        CheckValueOrRange(SaddlebackRegisterList.Saddleback.L1_P_BOOST, 0, 6, 12, "Typical Range")
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L1_V_LIFT, 0, 3, "Typical Range")
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L1_DB_DURATION, 1, 3, "Typical Range")
        CheckValueOrRange(SaddlebackRegisterList.Saddleback.L1_ERR_LTH, 0, 10, 14, "Typical Range")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_FC_SLOPE_TH, 1, "Set to minimum slope")
        ' Loop 1 has the same exact expectations as loop 0 for slope threshold and frequency
        ' threshold.
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_BBRK_FREQ_TH, 3, "Set to 469kHz")
        ' A reading of 0 proposes 1; anything above 6681 proposes 6681.
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L1_AVS_TRANSITION_RATE, 1, 6681, "Never set to 0 or greater than 25mv/usec")
        ' Same 255 mask expectation as loop 0, checked independently for loop 1.
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_AVS_ALERT_MASK, 255, "Block uncommon MFR Alerts")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_VMAX_VALUE, 15, "Always 15")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_TC_OFFSET, 3, "Always 3")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_DUTYC_NOM, 6, "Gain = 1 at DC=0.15 (6)")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_ISNS_D_GAIN, 10, "10 for present power stages")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_VAUX_B1, 3, "")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_ISNS_VAUX_GAIN1, 10, "")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_VAUX_B2, 3, "")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_ISNS_VAUX_GAIN2, 11, "")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_ISYN_P, 6, "")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_ISYN_IG_WINDOW, 0, "")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_ISYN_I, 1, "")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_IOUT_CALC_METHOD, 0, "Always 0")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_PWM_NEG_DLY, 1, "Typical setting, but is Driver Dependent")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_PWM_POS_DLY, 1, "Typical setting, but is Driver Dependent")
        ' Same 100 to 140 range as loop 0, applied to the loop 1 register.
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L1_PHASE_CURRENT_LIMIT, 100, 140, "Typical Range 50-70A")
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L1_PSI_OC_LIMIT, 10, 15, "Typical Range 20-30A")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_RELATIVE_OVP_THRESH_EN, 1, "Always 1")
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L1_RELATIVE_OVP_THRESH, 2, 6, "Typical Range 150-350mV")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_C_COMP_OVP_EN, 1, "Always 1")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_EN_OVP_ON_DISABLE, 1, "Always 1")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_RELATIVE_UVP_THRESH_EN, 1, "Always 1")
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L1_RELATIVE_UVP_THRESH, 2, 6, "Typical Range 150-350mV")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_C_COMP_UVP_EN, 1, "Always 1")
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L1_LOADLINE_BW, 7, 17, "Typical Range 240-540kHz")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_LSPB_THR, 1, "Enabled is recommended")
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L1_KP, 20, 30, "Typical Range for P setting")
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L1_KI, 18, 28, "Typical Range for I setting")
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L1_KD, 32, 48, "Typical Range for D setting")
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L1_KPOLE1, 4, 10, "Typical Range for Pole1 setting")
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L1_KPOLE2, 5, 11, "Typical Range for Pole2 setting")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_DIODE_EMU_PW, 3, "For good ripple in DE Mode")
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L1_DIODE_EMU_THRESH, 1, 3, "Typical Range")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_DE_OFF_TIME_ADJ, 8, "Best adjustment for tri-state RC")
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L1_LE_TH, 8, 12, "Typical Range")
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L1_INDUCTOR_NI_THRESH, 20, 28, "Typically 5A to 7A")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_MIN_PULSE_WIDTH, 4, "Set Minimum to 40nsec")
        ' In this list loop 1 also expects 20. Only the multi-controller list expects a different
        ' value for this register.
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_MIN_OFF_TIME, 20, "Typically set to 20 for 500kHz FSW")

        ' The loop 1 command block mirrors loop 0 entry for entry, in the same order.
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_CMD_OPERATION, 128, "On with VOUT_COMMAND in control of the output voltage")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_CMD_ON_OFF_CONFIG, 22, "Enable Pin Only, Hard Stop, Active High")
        ' Loop 1 VOUT_MODE is expected at 24, the same as loop 0. Load keeps a separate exponent
        ' for each loop, so the two are compared and decoded independently.
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_CMD_VOUT_MODE, 24, "Exp = -8 Recommended")
        ' The same pair as loop 0: a reading of 59396 passes, and any reading outside the pair
        ' proposes 59400.
        CheckRegisterValues(SaddlebackRegisterList.Saddleback.L1_CMD_VOUT_SCALE_LOOP, 59400, 59396, "")
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L1_CMD_FREQUENCY_SWITCH, 400, 600, "Recommended range is 400 - 600kHz")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_CMD_POWER_MODE, 3, "Start in PS0 (Power_mode 3)")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_CMD_VIN_ON, 61480, "Vin ON typically 10V")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_CMD_VIN_OFF, 61478, "Vin ON typically 9.5V")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_CMD_VOUT_OV_FAULT_RESPONSE, 128, "Always enable shutdown")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_CMD_VOUT_UV_FAULT_RESPONSE, 128, "Always enable shutdown")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_CMD_OT_FAULT_RESPONSE, 128, "Usually set to shutdown.")
        ' The same encoding as loop 0, but from L1_voutCommand. A loop 1 command of 1.5 V gives
        ' 0.9 × 1.5 / 0.00390625 = 345.6, which rounds to 346, splits into high byte 01 and low
        ' byte 5A, and joins back to 0x015A = 346.
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_CMD_POWER_GOOD_ON, CInt("&H" & Hex(CInt((0.9 * L1_voutCommand) / (0.00390625)) \ 256).PadLeft(2, "0") & Hex(CInt((0.9 * L1_voutCommand) / (0.00390625)) Mod 256).PadLeft(2, "0")), "Set to some percentage of Vboot voltage so the PG signal will assert")
        ' At 1.5 V, 0.5 × 1.5 / 0.00390625 = 192 exactly, giving high byte 00 and low byte C0, so
        ' the expected word is 0x00C0 = 192.
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_CMD_POWER_GOOD_OFF, CInt("&H" & Hex(CInt((0.5 * L1_voutCommand) / (0.00390625)) \ 256).PadLeft(2, "0") & Hex(CInt((0.5 * L1_voutCommand) / (0.00390625)) Mod 256).PadLeft(2, "0")), "Set to some percentage of Vboot voltage so the PG signal will de-assert")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_CMD_TON_MAX_FAULT_RESPONSE, 0, "Usually ignore")
        ' At 1.5 V, 1.5 / 0.00390625 = 384, which splits into 01 and 80 and joins back to 0x0180 =
        ' 384.
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_CMD_VOUT_RESET, CInt("&H" & Hex(CInt(L1_voutCommand / (0.00390625)) \ 256).PadLeft(2, "0") & Hex(CInt(L1_voutCommand / (0.00390625)) Mod 256).PadLeft(2, "0")), "Usually set to the intial VOUT_COMMAND setting")
        ' The same 1 to 59592 range as loop 0. A reading of 0 proposes 1.
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L1_CMD_RESET_TRANSITION_RATE, 1, 59592, "Never set to 0 or greater than 25mv/usec")

    End Sub

    ''' <summary>
    ''' Redundant single-controller multi-phase setup. Runs the same checks as the non-redundant
    ''' setup, except that BROTHER_FAULT_EN and PHASE_HL_FAULT_EN are expected at 1 and
    ''' PHASE_WEAK_FAULT_EN is not checked.
    ''' </summary>
    Private Sub CheckIR35219_StartupwithVOUT_COMMAND_RedundantSingle_ControllerMultiphase()
        '###########################################################################################################################
        'checking registers
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.AVS_ALERT_REQ_DISABLE, 1, "Slave will assert SDAT to send alert to master")
        ' The bus and AVS block of this list matches the non-redundant list entry for entry, so
        ' those rows come out in the same order under either button.
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.AVS_IDLE_ENTER_DELAY, 4, "Default to 4 clock cycles")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.AVS2PMB_UPDATE_MODE, 0, "Always 0")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.AVSBUS_VERSION, 0, "Always 0 for PMBus Rev1.3")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.AVS_DATA_HALF_DRV_EN, 1, "Run Sdata at 1/2 drive strength")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.AVS_PAD_OUTPUT_MODE, 1, "Set to 1 for majority of applications")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.AVS_TIMEOUT_VALUE, 6, "Default to 6 clock cycles (1 usec)")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.D2P_AVS_VDDIO_SEL, 0, "Set to 0 for majority of applications")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.AVS_CLK_PULLUP_EN, 0, "Set to 0 for majority of applications")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.AVS_MDATA_PULLUP_EN, 1, "Set to 1 for majority of applications")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.AVS_SDATA_PULLUP_EN, 1, "Set to 1 for majority of applications")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.AVS_LOCAL_ADDR_1, 0, "Set to 0 for majority of applications")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.AVS_LOCAL_ADDR_2, 1, "Set to 1 for majority of applications")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.AVS_IOUT_BW, 1, "Set to 1 for majority of applications")

        ' DISABLE_OUTPUT again accepts 0 or 2 and proposes 0 for any other reading, such as 1 or
        ' 3.
        CheckRegisterValues(SaddlebackRegisterList.Saddleback.DISABLE_OUTPUT, 0, 2, "Do not disable both loops and at least have Loop1 enabled")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.D2P_ENABLE_LVT_THRESH, 0, "Set to 0 for majority of applications")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.D2P_EN2_LVT_THRESH, 0, "Set to 0 for majority of applications")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.VCC_UV_EN, 1, "Always 1")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.VIN_UVP_EN, 1, "Always 1")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.FIXED_OVP_THRESH, 0, "Always set to 0")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.VRHOT_MODE, 0, "Set to 0 for majority of applications")

        CheckRegisterValue(SaddlebackRegisterList.Saddleback.CNFG_TSEN_SEL_MODE_TSEN1, 1, "Set to 1 for most applications using power stage devices")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.CNFG_TSEN_SEL_MODE_TSEN2, 1, "Set to 1 for most applications using power stage devices")
        ' As in the non-redundant list, this is an exact check against 0 with an empty
        ' explanation.
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.LCL_VOUT_CTRL, 0, "")
        ' Expected 1 here, where the other two setups expect 0.
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.BROTHER_FAULT_EN, 1, "Always 1")
        ' PHASE_HL_FAULT_EN, like BROTHER_FAULT_EN above, is expected at 1, so a reading of 0
        ' proposes 1. A device set up for the other two lists therefore shows these rows under
        ' this button.
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.PHASE_HL_FAULT_EN, 1, "Always 1")
        ' The manufacturer ID check and the two PMBus disable checks that follow are identical in
        ' all three lists.
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.PMB_MFR_ID, 18770, "Always 4952h")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.PMB_TIMEOUT_DISABLE, 0, "Always 0")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.PMB_SALERT_DISABLE, 0, "Always 0")

        ' IIN_CONFIG_SELECT accepts 1 or 2 and proposes 1 for any other reading.
        CheckRegisterValues(SaddlebackRegisterList.Saddleback.IIN_CONFIG_SELECT, 1, 2, "IIN and VIN measurement/reporting should be either from Duty Cycle Calculation or from non-pi network measurement.")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.BCC_TIME, 0, "Off unless using phase shedding features")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.TELEMETRY_BW, 7, "Always 7")

        ' The loop 0 tuning block from here on uses the same limits as the non-redundant list.
        CheckValueOrRange(SaddlebackRegisterList.Saddleback.L0_D_BOOST, 0, 5, 9, "Typical Range")
        CheckValueOrRange(SaddlebackRegisterList.Saddleback.L0_FC_HTH, 15, 5, 7, "Typical Range")
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L0_FC_SHAPE, 2, 6, "Typical Range")
        CheckValueOrRange(SaddlebackRegisterList.Saddleback.L0_P_BOOST, 0, 6, 12, "Typical Range")
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L0_V_LIFT, 0, 3, "Typical Range")
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L0_DB_DURATION, 1, 3, "Typical Range")
        CheckValueOrRange(SaddlebackRegisterList.Saddleback.L0_ERR_LTH, 0, 10, 14, "Typical Range")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_FC_SLOPE_TH, 1, "Set to minimum slope")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_BBRK_FREQ_TH, 3, "Set to 469kHz")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_AVS_ALERT_MASK, 255, "Block uncommon MFR Alerts")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_VMAX_VALUE, 15, "Always 15")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_TC_OFFSET, 3, "Always 3")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_DUTYC_NOM, 6, "Gain = 1 at DC=0.15 (6)")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_ISNS_D_GAIN, 10, "10 for present power stages")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_VAUX_B1, 3, "")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_ISNS_VAUX_GAIN1, 10, "")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_VAUX_B2, 3, "")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_ISNS_VAUX_GAIN2, 11, "")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_ISYN_P, 6, "")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_ISYN_IG_WINDOW, 0, "")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_ISYN_I, 1, "")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_IOUT_CALC_METHOD, 0, "Always 0")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_PWM_NEG_DLY, 1, "Typical setting, but is Driver Dependent")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_PWM_POS_DLY, 1, "Typical setting, but is Driver Dependent")
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L0_PHASE_CURRENT_LIMIT, 100, 140, "Typical Range 50-70A")
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L0_PSI_OC_LIMIT, 10, 15, "Typical Range 20-30A")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_RELATIVE_OVP_THRESH_EN, 1, "Always 1")
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L0_RELATIVE_OVP_THRESH, 2, 6, "Typical Range 150-350mV")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_C_COMP_OVP_EN, 1, "Always 1")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_EN_OVP_ON_DISABLE, 1, "Always 1")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_RELATIVE_UVP_THRESH_EN, 1, "Always 1")
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L0_RELATIVE_UVP_THRESH, 2, 6, "Typical Range 150-350mV")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_C_COMP_UVP_EN, 1, "Always 1")
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L0_LOADLINE_BW, 7, 17, "Typical Range 240-540kHz")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_LSPB_THR, 1, "Enabled is recommended")
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L0_KP, 20, 30, "Typical Range for P setting")
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L0_KI, 18, 28, "Typical Range for I setting")
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L0_KD, 32, 48, "Typical Range for D setting")
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L0_KPOLE1, 4, 10, "Typical Range for Pole1 setting")
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L0_KPOLE2, 5, 11, "Typical Range for Pole2 setting")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_DIODE_EMU_PW, 3, "For good ripple in DE Mode")
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L0_DIODE_EMU_THRESH, 1, 3, "Typical Range")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_DE_OFF_TIME_ADJ, 8, "Best adjustment for tri-state RC")
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L0_LE_TH, 8, 12, "Typical Range")
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L0_INDUCTOR_NI_THRESH, 20, 28, "Typically 5A to 7A")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_MIN_PULSE_WIDTH, 4, "Set Minimum to 40nsec")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_MIN_OFF_TIME, 20, "Typically set to 20 for 500kHz FSW")

        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_CMD_OPERATION, 128, "On with VOUT_COMMAND in control of the output voltage")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_CMD_ON_OFF_CONFIG, 22, "Enable Pin Only, Hard Stop, Active High")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_CMD_VOUT_MODE, 24, "Exp = -8 Recommended")
        ' Either scale word passes, and a mismatch proposes 59400, as in the other lists.
        CheckRegisterValues(SaddlebackRegisterList.Saddleback.L0_CMD_VOUT_SCALE_LOOP, 59400, 59396, "")
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L0_CMD_FREQUENCY_SWITCH, 400, 600, "Recommended range is 400 - 600kHz")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_CMD_POWER_MODE, 3, "Start in PS0 (Power_mode 3)")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_CMD_VIN_ON, 61480, "Vin ON typically 10V")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_CMD_VIN_OFF, 61478, "Vin ON typically 9.5V")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_CMD_VOUT_OV_FAULT_RESPONSE, 128, "Always enable shutdown")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_CMD_VOUT_UV_FAULT_RESPONSE, 128, "Always enable shutdown")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_CMD_OT_FAULT_RESPONSE, 128, "Usually set to shutdown.")
        ' This list uses the fixed 1/256 step, as the non-redundant list does, whatever exponent
        ' Load read. With a 1.5 V command it expects 346, and with a 1.0 V command it expects 230.
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_CMD_POWER_GOOD_ON, CInt("&H" & Hex(CInt((0.9 * L0_voutCommand) / (0.00390625)) \ 256).PadLeft(2, "0") & Hex(CInt((0.9 * L0_voutCommand) / (0.00390625)) Mod 256).PadLeft(2, "0")), "Set to some percentage of Vboot voltage so the PG signal will assert")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_CMD_POWER_GOOD_OFF, CInt("&H" & Hex(CInt((0.5 * L0_voutCommand) / (0.00390625)) \ 256).PadLeft(2, "0") & Hex(CInt((0.5 * L0_voutCommand) / (0.00390625)) Mod 256).PadLeft(2, "0")), "Set to some percentage of Vboot voltage so the PG signal will de-assert")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_CMD_TON_MAX_FAULT_RESPONSE, 0, "Usually ignore")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_CMD_VOUT_RESET, CInt("&H" & Hex(CInt(L0_voutCommand / (0.00390625)) \ 256).PadLeft(2, "0") & Hex(CInt(L0_voutCommand / (0.00390625)) Mod 256).PadLeft(2, "0")), "Usually set to the intial VOUT_COMMAND setting")
        ' A reading of 0 proposes 1, and anything above 59592 proposes 59592.
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L0_CMD_RESET_TRANSITION_RATE, 1, 59592, "Never set to 0 or greater than 25mv/usec")

        CheckValueOrRange(SaddlebackRegisterList.Saddleback.L1_D_BOOST, 0, 5, 9, "Typical Range")
        ' Loop 1 again uses 21 as its exact FC_HTH value, so a reading of 6 passes through the
        ' range and 15 proposes 7.
        CheckValueOrRange(SaddlebackRegisterList.Saddleback.L1_FC_HTH, 21, 5, 7, "Typical Range")
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L1_FC_SHAPE, 2, 6, "Typical Range")
        CheckValueOrRange(SaddlebackRegisterList.Saddleback.L1_P_BOOST, 0, 6, 12, "Typical Range")
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L1_V_LIFT, 0, 3, "Typical Range")
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L1_DB_DURATION, 1, 3, "Typical Range")
        CheckValueOrRange(SaddlebackRegisterList.Saddleback.L1_ERR_LTH, 0, 10, 14, "Typical Range")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_FC_SLOPE_TH, 1, "Set to minimum slope")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_BBRK_FREQ_TH, 3, "Set to 469kHz")
        ' The loop 1 transition rate range from 1 to 6681 applies in this list too. A reading of
        ' 7000 proposes 6681.
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L1_AVS_TRANSITION_RATE, 1, 6681, "Never set to 0 or greater than 25mv/usec")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_AVS_ALERT_MASK, 255, "Block uncommon MFR Alerts")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_VMAX_VALUE, 15, "Always 15")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_TC_OFFSET, 3, "Always 3")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_DUTYC_NOM, 6, "Gain = 1 at DC=0.15 (6)")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_ISNS_D_GAIN, 10, "10 for present power stages")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_VAUX_B1, 3, "")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_ISNS_VAUX_GAIN1, 10, "")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_VAUX_B2, 3, "")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_ISNS_VAUX_GAIN2, 11, "")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_ISYN_P, 6, "")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_ISYN_IG_WINDOW, 0, "")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_ISYN_I, 1, "")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_IOUT_CALC_METHOD, 0, "Always 0")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_PWM_NEG_DLY, 1, "Typical setting, but is Driver Dependent")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_PWM_POS_DLY, 1, "Typical setting, but is Driver Dependent")
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L1_PHASE_CURRENT_LIMIT, 100, 140, "Typical Range 50-70A")
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L1_PSI_OC_LIMIT, 10, 15, "Typical Range 20-30A")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_RELATIVE_OVP_THRESH_EN, 1, "Always 1")
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L1_RELATIVE_OVP_THRESH, 2, 6, "Typical Range 150-350mV")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_C_COMP_OVP_EN, 1, "Always 1")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_EN_OVP_ON_DISABLE, 1, "Always 1")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_RELATIVE_UVP_THRESH_EN, 1, "Always 1")
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L1_RELATIVE_UVP_THRESH, 2, 6, "Typical Range 150-350mV")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_C_COMP_UVP_EN, 1, "Always 1")
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L1_LOADLINE_BW, 7, 17, "Typical Range 240-540kHz")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_LSPB_THR, 1, "Enabled is recommended")
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L1_KP, 20, 30, "Typical Range for P setting")
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L1_KI, 18, 28, "Typical Range for I setting")
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L1_KD, 32, 48, "Typical Range for D setting")
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L1_KPOLE1, 4, 10, "Typical Range for Pole1 setting")
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L1_KPOLE2, 5, 11, "Typical Range for Pole2 setting")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_DIODE_EMU_PW, 3, "For good ripple in DE Mode")
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L1_DIODE_EMU_THRESH, 1, 3, "Typical Range")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_DE_OFF_TIME_ADJ, 8, "Best adjustment for tri-state RC")
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L1_LE_TH, 8, 12, "Typical Range")
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L1_INDUCTOR_NI_THRESH, 20, 28, "Typically 5A to 7A")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_MIN_PULSE_WIDTH, 4, "Set Minimum to 40nsec")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_MIN_OFF_TIME, 20, "Typically set to 20 for 500kHz FSW")

        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_CMD_OPERATION, 128, "On with VOUT_COMMAND in control of the output voltage")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_CMD_ON_OFF_CONFIG, 22, "Enable Pin Only, Hard Stop, Active High")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_CMD_VOUT_MODE, 24, "Exp = -8 Recommended")
        CheckRegisterValues(SaddlebackRegisterList.Saddleback.L1_CMD_VOUT_SCALE_LOOP, 59400, 59396, "")
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L1_CMD_FREQUENCY_SWITCH, 400, 600, "Recommended range is 400 - 600kHz")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_CMD_POWER_MODE, 3, "Start in PS0 (Power_mode 3)")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_CMD_VIN_ON, 61480, "Vin ON typically 10V")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_CMD_VIN_OFF, 61478, "Vin ON typically 9.5V")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_CMD_VOUT_OV_FAULT_RESPONSE, 128, "Always enable shutdown")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_CMD_VOUT_UV_FAULT_RESPONSE, 128, "Always enable shutdown")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_CMD_OT_FAULT_RESPONSE, 128, "Usually set to shutdown.")
        ' Fixed 1/256 step, computed from L1_voutCommand, for loop 1 here as well.
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_CMD_POWER_GOOD_ON, CInt("&H" & Hex(CInt((0.9 * L1_voutCommand) / (0.00390625)) \ 256).PadLeft(2, "0") & Hex(CInt((0.9 * L1_voutCommand) / (0.00390625)) Mod 256).PadLeft(2, "0")), "Set to some percentage of Vboot voltage so the PG signal will assert")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_CMD_POWER_GOOD_OFF, CInt("&H" & Hex(CInt((0.5 * L1_voutCommand) / (0.00390625)) \ 256).PadLeft(2, "0") & Hex(CInt((0.5 * L1_voutCommand) / (0.00390625)) Mod 256).PadLeft(2, "0")), "Set to some percentage of Vboot voltage so the PG signal will de-assert")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_CMD_TON_MAX_FAULT_RESPONSE, 0, "Usually ignore")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_CMD_VOUT_RESET, CInt("&H" & Hex(CInt(L1_voutCommand / (0.00390625)) \ 256).PadLeft(2, "0") & Hex(CInt(L1_voutCommand / (0.00390625)) Mod 256).PadLeft(2, "0")), "Usually set to the intial VOUT_COMMAND setting")
        ' The final check of this list, so its row, if any, is always the last one.
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L1_CMD_RESET_TRANSITION_RATE, 1, 59592, "Never set to 0 or greater than 25mv/usec")

    End Sub

    ''' <summary>
    ''' Redundant multi-controller multi-phase setup. Beyond the non-redundant checks it also
    ''' expects FORCE_FIXED_OVP 0, LCL_VOUT_CTRL 1 with LCL_CTRL_OFFSET 3, VOUT_FILTER_EN 1,
    ''' CFG_VAUX_ENABLE 1, and CURRENT_LIMIT_P 1 on both loops. VOUT_MODE is expected at 20 and
    ''' L1_MIN_OFF_TIME at 32.
    ''' </summary>
    Private Sub CheckIR35219_StartupwithVOUT_COMMAND_RedundantMulti_controllerMultiphase()

        '###########################################################################################################################
        'checking registers
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.AVS_ALERT_REQ_DISABLE, 1, "Slave will assert SDAT to send alert to master")
        ' The shared bus and AVS block again. The first entry that is new to this list is
        ' FORCE_FIXED_OVP, further down.
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.AVS_IDLE_ENTER_DELAY, 4, "Default to 4 clock cycles")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.AVS2PMB_UPDATE_MODE, 0, "Always 0")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.AVSBUS_VERSION, 0, "Always 0 for PMBus Rev1.3")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.AVS_DATA_HALF_DRV_EN, 1, "Run Sdata at 1/2 drive strength")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.AVS_PAD_OUTPUT_MODE, 1, "Set to 1 for majority of applications")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.AVS_TIMEOUT_VALUE, 6, "Default to 6 clock cycles (1 usec)")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.D2P_AVS_VDDIO_SEL, 0, "Set to 0 for majority of applications")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.AVS_CLK_PULLUP_EN, 0, "Set to 0 for majority of applications")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.AVS_MDATA_PULLUP_EN, 1, "Set to 1 for majority of applications")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.AVS_SDATA_PULLUP_EN, 1, "Set to 1 for majority of applications")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.AVS_LOCAL_ADDR_1, 0, "Set to 0 for majority of applications")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.AVS_LOCAL_ADDR_2, 1, "Set to 1 for majority of applications")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.AVS_IOUT_BW, 1, "Set to 1 for majority of applications")

        CheckRegisterValues(SaddlebackRegisterList.Saddleback.DISABLE_OUTPUT, 0, 2, "Do not disable both loops and at least have Loop1 enabled")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.D2P_ENABLE_LVT_THRESH, 0, "Set to 0 for majority of applications")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.D2P_EN2_LVT_THRESH, 0, "Set to 0 for majority of applications")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.VCC_UV_EN, 1, "Always 1")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.VIN_UVP_EN, 1, "Always 1")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.FIXED_OVP_THRESH, 0, "Always set to 0")
        ' FORCE_FIXED_OVP is checked only in this list, against 0, so a nonzero reading appears as
        ' a row only under this button.
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.FORCE_FIXED_OVP, 0, "Always set to 0")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.VRHOT_MODE, 0, "Set to 0 for majority of applications")

        CheckRegisterValue(SaddlebackRegisterList.Saddleback.CNFG_TSEN_SEL_MODE_TSEN1, 1, "Set to 1 for most applications using power stage devices")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.CNFG_TSEN_SEL_MODE_TSEN2, 1, "Set to 1 for most applications using power stage devices")
        ' Expected 1 here, where the other two setups expect 0.
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.LCL_VOUT_CTRL, 1, "Always 1")
        ' LCL_CTRL_OFFSET is checked only here, exactly against 3, and sits right after
        ' LCL_VOUT_CTRL in the row order.
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.LCL_CTRL_OFFSET, 3, "Typically 150mV")
        ' This list expects all three fault enables at 0, like the non-redundant list.
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.BROTHER_FAULT_EN, 0, "Always 0")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.PHASE_HL_FAULT_EN, 0, "Always 0")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.PHASE_WEAK_FAULT_EN, 0, "Always 0")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.PMB_MFR_ID, 18770, "Always 4952h")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.PMB_TIMEOUT_DISABLE, 0, "Always 0")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.PMB_SALERT_DISABLE, 0, "Always 0")

        CheckRegisterValues(SaddlebackRegisterList.Saddleback.IIN_CONFIG_SELECT, 1, 2, "IIN and VIN measurement/reporting should be either from Duty Cycle Calculation or from non-pi network measurement.")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.BCC_TIME, 0, "Off unless using phase shedding features")
        ' VOUT_FILTER_EN is expected at 1 whatever VOUT_MODE reads. The condition in the
        ' explanation is not tested by the code.
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.VOUT_FILTER_EN, 1, "Set to 233Hz if Vout_mode = -12")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.TELEMETRY_BW, 7, "Always 7")
        ' CFG_VAUX_ENABLE is checked only in this list, against 1.
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.CFG_VAUX_ENABLE, 1, "Set to 1 to observe Vlocal voltage")

        CheckValueOrRange(SaddlebackRegisterList.Saddleback.L0_D_BOOST, 0, 5, 9, "Typical Range")
        CheckValueOrRange(SaddlebackRegisterList.Saddleback.L0_FC_HTH, 15, 5, 7, "Typical Range")
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L0_FC_SHAPE, 2, 6, "Typical Range")
        CheckValueOrRange(SaddlebackRegisterList.Saddleback.L0_P_BOOST, 0, 6, 12, "Typical Range")
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L0_V_LIFT, 0, 3, "Typical Range")
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L0_DB_DURATION, 1, 3, "Typical Range")
        CheckValueOrRange(SaddlebackRegisterList.Saddleback.L0_ERR_LTH, 0, 10, 14, "Typical Range")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_FC_SLOPE_TH, 1, "Set to minimum slope")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_BBRK_FREQ_TH, 3, "Set to 469kHz")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_AVS_ALERT_MASK, 255, "Block uncommon MFR Alerts")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_VMAX_VALUE, 15, "Always 15")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_TC_OFFSET, 3, "Always 3")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_DUTYC_NOM, 6, "Gain = 1 at DC=0.15 (6)")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_ISNS_D_GAIN, 10, "10 for present power stages")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_VAUX_B1, 3, "")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_ISNS_VAUX_GAIN1, 10, "")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_VAUX_B2, 3, "")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_ISNS_VAUX_GAIN2, 11, "")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_ISYN_P, 6, "")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_ISYN_IG_WINDOW, 0, "")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_ISYN_I, 1, "")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_IOUT_CALC_METHOD, 0, "Always 0")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_PWM_NEG_DLY, 1, "Typical setting, but is Driver Dependent")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_PWM_POS_DLY, 1, "Typical setting, but is Driver Dependent")
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L0_PHASE_CURRENT_LIMIT, 100, 140, "Typical Range 50-70A")
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L0_PSI_OC_LIMIT, 10, 15, "Typical Range 20-30A")
        ' CURRENT_LIMIT_P is checked only in this list, against 1, for loop 0 here and for loop 1
        ' further down.
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_CURRENT_LIMIT_P, 1, "Starting Point")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_RELATIVE_OVP_THRESH_EN, 1, "Always 1")
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L0_RELATIVE_OVP_THRESH, 2, 6, "Typical Range 150-350mV")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_C_COMP_OVP_EN, 1, "Always 1")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_EN_OVP_ON_DISABLE, 1, "Always 1")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_RELATIVE_UVP_THRESH_EN, 1, "Always 1")
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L0_RELATIVE_UVP_THRESH, 2, 6, "Typical Range 150-350mV")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_C_COMP_UVP_EN, 1, "Always 1")
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L0_LOADLINE_BW, 7, 17, "Typical Range 240-540kHz")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_LSPB_THR, 1, "Enabled is recommended")
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L0_KP, 20, 30, "Typical Range for P setting")
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L0_KI, 18, 28, "Typical Range for I setting")
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L0_KD, 32, 48, "Typical Range for D setting")
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L0_KPOLE1, 4, 10, "Typical Range for Pole1 setting")
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L0_KPOLE2, 5, 11, "Typical Range for Pole2 setting")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_DIODE_EMU_PW, 3, "For good ripple in DE Mode")
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L0_DIODE_EMU_THRESH, 1, 3, "Typical Range")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_DE_OFF_TIME_ADJ, 8, "Best adjustment for tri-state RC")
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L0_LE_TH, 8, 12, "Typical Range")
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L0_INDUCTOR_NI_THRESH, 20, 28, "Typically 5A to 7A")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_MIN_PULSE_WIDTH, 4, "Set Minimum to 40nsec")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_MIN_OFF_TIME, 20, "Typically set to 20 for 500kHz FSW")

        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_CMD_OPERATION, 128, "On with VOUT_COMMAND in control of the output voltage")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_CMD_ON_OFF_CONFIG, 22, "Enable Pin Only, Hard Stop, Active High")
        ' 20 read as a 5-bit signed exponent is -12. The POWER_GOOD and VOUT_RESET words below are
        ' encoded in steps of 2 to the VOUT_MODE exponent read when the form loaded.
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_CMD_VOUT_MODE, 20, "Exp = -12 Recommended for high accuracy")
        ' The scale word pair is the same as in the other lists. Only the VOUT_MODE expectation
        ' above differs.
        CheckRegisterValues(SaddlebackRegisterList.Saddleback.L0_CMD_VOUT_SCALE_LOOP, 59400, 59396, "")
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L0_CMD_FREQUENCY_SWITCH, 400, 600, "Recommended range is 400 - 600kHz")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_CMD_POWER_MODE, 3, "Start in PS0 (Power_mode 3)")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_CMD_VIN_ON, 61480, "Vin ON typically 10V")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_CMD_VIN_OFF, 61478, "Vin ON typically 9.5V")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_CMD_VOUT_OV_FAULT_RESPONSE, 128, "Always enable shutdown")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_CMD_VOUT_UV_FAULT_RESPONSE, 128, "Always enable shutdown")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_CMD_OT_FAULT_RESPONSE, 128, "Usually set to shutdown.")
        ' Here the step is 2 to the loop 0 exponent read at load. With VOUT_MODE 20 the exponent
        ' is -12, so a raw command of 4096 gives 1.0 V, and 0.9 / 2^-12 = 3686.4 rounds to 3686.
        ' That splits into 0E and 66, and 0x0E66 = 3686. Joining the hex of q \ 256 with the
        ' two-digit hex of q Mod 256 always reproduces q for a non-negative q.
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_CMD_POWER_GOOD_ON, CInt("&H" & Hex(CInt((0.9 * L0_voutCommand) / (2 ^ L0_voutMode)) \ 256).PadLeft(2, "0") & Hex(CInt((0.9 * L0_voutCommand) / (2 ^ L0_voutMode)) Mod 256).PadLeft(2, "0")), "Set to some percentage of Vboot voltage so the PG signal will assert")
        ' At 1.0 V with exponent -12, 0.5 / 2^-12 = 2048 exactly. That splits into 08 and 00,
        ' giving 0x0800 = 2048.
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_CMD_POWER_GOOD_OFF, CInt("&H" & Hex(CInt((0.5 * L0_voutCommand) / (2 ^ L0_voutMode)) \ 256).PadLeft(2, "0") & Hex(CInt((0.5 * L0_voutCommand) / (2 ^ L0_voutMode)) Mod 256).PadLeft(2, "0")), "Set to some percentage of Vboot voltage so the PG signal will de-assert")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_CMD_TON_MAX_FAULT_RESPONSE, 0, "Usually ignore")
        ' At 1.0 V with exponent -12, the quotient is 4096 = 0x1000, which splits into 10 and 00.
        ' If the exponent read at load was -8, all three words here equal the fixed-step words of
        ' the other lists.
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_CMD_VOUT_RESET, CInt("&H" & Hex(CInt(L0_voutCommand / (2 ^ L0_voutMode)) \ 256).PadLeft(2, "0") & Hex(CInt(L0_voutCommand / (2 ^ L0_voutMode)) Mod 256).PadLeft(2, "0")), "Usually set to the intial VOUT_COMMAND setting")
        ' The same 1 to 59592 range as the other lists. A reading of 0 proposes 1.
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L0_CMD_RESET_TRANSITION_RATE, 1, 59592, "Never set to 0 or greater than 25mv/usec")

        '_________________________________________________________________________________________________________________________

        CheckValueOrRange(SaddlebackRegisterList.Saddleback.L1_D_BOOST, 0, 5, 9, "Typical Range")
        ' Loop 1 keeps its exact FC_HTH value of 21 in this list.
        CheckValueOrRange(SaddlebackRegisterList.Saddleback.L1_FC_HTH, 21, 5, 7, "Typical Range")
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L1_FC_SHAPE, 2, 6, "Typical Range")
        CheckValueOrRange(SaddlebackRegisterList.Saddleback.L1_P_BOOST, 0, 6, 12, "Typical Range")
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L1_V_LIFT, 0, 3, "Typical Range")
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L1_DB_DURATION, 1, 3, "Typical Range")
        CheckValueOrRange(SaddlebackRegisterList.Saddleback.L1_ERR_LTH, 0, 10, 14, "Typical Range")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_FC_SLOPE_TH, 1, "Set to minimum slope")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_BBRK_FREQ_TH, 3, "Set to 469kHz")
        ' The range from 1 to 6681 again. A reading of 0 proposes 1, and 6682 or more proposes
        ' 6681.
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L1_AVS_TRANSITION_RATE, 1, 6681, "Never set to 0 or greater than 25mv/usec")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_AVS_ALERT_MASK, 255, "Block uncommon MFR Alerts")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_VMAX_VALUE, 15, "Always 15")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_TC_OFFSET, 3, "Always 3")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_DUTYC_NOM, 6, "Gain = 1 at DC=0.15 (6)")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_ISNS_D_GAIN, 10, "10 for present power stages")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_VAUX_B1, 3, "")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_ISNS_VAUX_GAIN1, 10, "")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_VAUX_B2, 3, "")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_ISNS_VAUX_GAIN2, 11, "")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_ISYN_P, 6, "")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_ISYN_IG_WINDOW, 0, "")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_ISYN_I, 1, "")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_IOUT_CALC_METHOD, 0, "Always 0")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_PWM_NEG_DLY, 1, "Typical setting, but is Driver Dependent")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_PWM_POS_DLY, 1, "Typical setting, but is Driver Dependent")
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L1_PHASE_CURRENT_LIMIT, 100, 140, "Typical Range 50-70A")
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L1_PSI_OC_LIMIT, 10, 15, "Typical Range 20-30A")
        ' The loop 1 counterpart of the loop 0 CURRENT_LIMIT_P check, also expected at 1.
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_CURRENT_LIMIT_P, 1, "Starting Point")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_RELATIVE_OVP_THRESH_EN, 1, "Always 1")
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L1_RELATIVE_OVP_THRESH, 2, 6, "Typical Range 150-350mV")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_C_COMP_OVP_EN, 1, "Always 1")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_EN_OVP_ON_DISABLE, 1, "Always 1")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_RELATIVE_UVP_THRESH_EN, 1, "Always 1")
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L1_RELATIVE_UVP_THRESH, 2, 6, "Typical Range 150-350mV")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_C_COMP_UVP_EN, 1, "Always 1")
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L1_LOADLINE_BW, 7, 17, "Typical Range 240-540kHz")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_LSPB_THR, 1, "Enabled is recommended")
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L1_KP, 20, 30, "Typical Range for P setting")
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L1_KI, 18, 28, "Typical Range for I setting")
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L1_KD, 32, 48, "Typical Range for D setting")
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L1_KPOLE1, 4, 10, "Typical Range for Pole1 setting")
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L1_KPOLE2, 5, 11, "Typical Range for Pole2 setting")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_DIODE_EMU_PW, 3, "For good ripple in DE Mode")
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L1_DIODE_EMU_THRESH, 1, 3, "Typical Range")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_DE_OFF_TIME_ADJ, 8, "Best adjustment for tri-state RC")
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L1_LE_TH, 8, 12, "Typical Range")
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L1_INDUCTOR_NI_THRESH, 20, 28, "Typically 5A to 7A")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_MIN_PULSE_WIDTH, 4, "Set Minimum to 40nsec")
        ' This list expects 32 for loop 1, unlike loop 0 and the other lists. A reading of 20 is
        ' flagged and proposes 32, with the explanation passed here.
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_MIN_OFF_TIME, 32, "Typically set to 20 for 500kHz FSW")

        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_CMD_OPERATION, 128, "On with VOUT_COMMAND in control of the output voltage")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_CMD_ON_OFF_CONFIG, 22, "Enable Pin Only, Hard Stop, Active High")
        ' Loop 1 is expected at the same exponent as loop 0 in this setup.
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_CMD_VOUT_MODE, 20, "Exp = -12 Recommended for high accuracy")
        ' The same scale pair for loop 1. A reading of 59396 passes.
        CheckRegisterValues(SaddlebackRegisterList.Saddleback.L1_CMD_VOUT_SCALE_LOOP, 59400, 59396, "")
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L1_CMD_FREQUENCY_SWITCH, 400, 600, "Recommended range is 400 - 600kHz")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_CMD_POWER_MODE, 3, "Start in PS0 (Power_mode 3)")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_CMD_VIN_ON, 61480, "Vin ON typically 10V")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_CMD_VIN_OFF, 61478, "Vin ON typically 9.5V")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_CMD_VOUT_OV_FAULT_RESPONSE, 128, "Always enable shutdown")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_CMD_VOUT_UV_FAULT_RESPONSE, 128, "Always enable shutdown")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_CMD_OT_FAULT_RESPONSE, 128, "Usually set to shutdown.")
        ' Loop 1 uses its own exponent from Load. If loop 1 read VOUT_MODE 24 (exponent -8) while
        ' loop 0 read 20, a 1.5 V loop 1 command expects 346 here while loop 0 is encoded in steps
        ' of 2^-12.
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_CMD_POWER_GOOD_ON, CInt("&H" & Hex(CInt((0.9 * L1_voutCommand) / (2 ^ L1_voutMode)) \ 256).PadLeft(2, "0") & Hex(CInt((0.9 * L1_voutCommand) / (2 ^ L1_voutMode)) Mod 256).PadLeft(2, "0")), "Set to some percentage of Vboot voltage so the PG signal will assert")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_CMD_POWER_GOOD_OFF, CInt("&H" & Hex(CInt((0.5 * L1_voutCommand) / (2 ^ L1_voutMode)) \ 256).PadLeft(2, "0") & Hex(CInt((0.5 * L1_voutCommand) / (2 ^ L1_voutMode)) Mod 256).PadLeft(2, "0")), "Set to some percentage of Vboot voltage so the PG signal will de-assert")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_CMD_TON_MAX_FAULT_RESPONSE, 0, "Usually ignore")
        ' The loop 1 reset word is the rounded quotient of L1_voutCommand divided by 2 to the loop
        ' 1 exponent, rejoined through the same high and low byte split.
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_CMD_VOUT_RESET, CInt("&H" & Hex(CInt(L1_voutCommand / (2 ^ L1_voutMode)) \ 256).PadLeft(2, "0") & Hex(CInt(L1_voutCommand / (2 ^ L1_voutMode)) Mod 256).PadLeft(2, "0")), "Usually set to the intial VOUT_COMMAND setting")
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L1_CMD_RESET_TRANSITION_RATE, 1, 59592, "Never set to 0 or greater than 25mv/usec")

    End Sub

    ''' <summary>
    ''' Writes only the rows marked X. Each marked row's proposal is applied through
    ''' UpdateWordRegisterValue first, and then i2cWriteAcadiaDevice is called once for the whole
    ''' batch.
    ''' </summary>
    Private Sub btnFixX_Click(sender As Object, e As EventArgs) Handles btnFixX.Click
        ' The orange status background serves as a busy flag, so a click while it is orange does
        ' nothing. Both Fix buttons test and reset the same flag.
        If tssMessage.BackColor <> Color.Orange Then
            ' Set before any work so that a second click arriving during this handler finds the
            ' flag raised.
            tssMessage.BackColor = Color.Orange
            ' Every path below replaces this text with Ready or an error message before the flag
            ' is cleared.
            tssMessage.Text = "Wait..."


            ' returnValue holds the result of i2cWriteAcadiaDevice. The branches below treat 0 as
            ' success, -1 as a USB problem and any other value as a device or address problem.
            Dim index As Integer, returnValue As Integer

            ' Walks the ListView rows in display order, so proposals are staged in the same order
            ' as the checks that produced them.
            For Each item As ListViewItem In lvwChecker.Items
                ' Index 6 is the mark column filled from CheckerList.Warning and toggled by the
                ' click handler. Only an exact "X" qualifies.
                If item.SubItems(6).Text = "X" Then
                    ' The row text is the 1-based number from btnCheck_Click, so subtracting 1
                    ' gives the CheckerList index. This holds because btnCheck_Click rebuilds
                    ' CheckerList and the list together.
                    index = CInt(item.Text - 1)
                    ' Uses the value proposed when the check ran, not a fresh reading.
                    UpdateWordRegisterValue(SelectedDeviceIndex, CheckerList(index).Register, CheckerList(index).NewValue)
                End If
            Next

            ' The device is written only when i2cOK is 2. Otherwise i2cWriteAcadiaDevice is not
            ' called and the status still returns to Ready.
            If Device(SelectedDeviceIndex).i2cOK = 2 Then
                ' i2cWriteAcadiaDevice takes no arguments and is called once, after every marked
                ' proposal has been staged. One write covers all the marked rows, and with no row
                ' marked it still runs.
                returnValue = i2cWriteAcadiaDevice()
                ' 0 is the only result that restores the black Ready message.
                If returnValue = 0 Then
                    tssMessage.Text = "Ready"
                    tssMessage.ForeColor = Color.Black
                ElseIf returnValue = -1 Then
                    ' A result of -1 is reported as a USB connection problem, in red.
                    tssMessage.Text = "Check USB cable connections"
                    tssMessage.ForeColor = Color.Red
                Else
                    ' Any other nonzero result is reported as a power or i2c address problem, in
                    ' red.
                    tssMessage.Text = "Check device 3.3V and i2c connection/address"
                    tssMessage.ForeColor = Color.Red
                End If
            Else
                ' Only the text is set here. The fore colour keeps whatever an earlier message
                ' left.
                tssMessage.Text = "Ready"
            End If

            ' Clears the busy flag so the next Fix click is accepted.
            tssMessage.BackColor = Color.White

        End If
    End Sub

    ''' <summary>
    ''' Writes every row's proposal except rows whose X column reads "W". Unmarked rows and rows
    ''' marked X are both written, then everything is sent once, as in btnFixX_Click.
    ''' </summary>
    Private Sub btnFixAll_Click(sender As Object, e As EventArgs) Handles btnFixAll.Click
        ' Tests the same orange flag as the Fix X button, so neither button starts while the other
        ' is busy.
        If tssMessage.BackColor <> Color.Orange Then
            tssMessage.BackColor = Color.Orange
            tssMessage.Text = "Wait..."

            Dim index As Integer, returnValue As Integer

            ' Walks every ListView row in display order, marked or not. Rows only exist for failed
            ' checks, so everything staged here was a deviation.
            For Each item As ListViewItem In lvwChecker.Items
                ' The click handler never produces "W", so a row reading "W" can neither be
                ' toggled nor written by either button.
                If item.SubItems(6).Text <> "W" Then
                    ' The row text is converted implicitly to a number before 1 is subtracted, so
                    ' row "12" gives CheckerList index 11.
                    index = CInt(item.Text - 1)
                    ' Stages the proposal computed at check time, exactly as Fix X does, for the
                    ' selected device.
                    UpdateWordRegisterValue(SelectedDeviceIndex, CheckerList(index).Register, CheckerList(index).NewValue)
                End If
            Next

            ' As in Fix X, the device is written once only when i2cOK is 2, whatever the number of
            ' staged rows.
            If Device(SelectedDeviceIndex).i2cOK = 2 Then
                returnValue = i2cWriteAcadiaDevice()
                If returnValue = 0 Then
                    tssMessage.Text = "Ready"
                    tssMessage.ForeColor = Color.Black
                ElseIf returnValue = -1 Then
                    tssMessage.Text = "Check USB cable connections"
                    tssMessage.ForeColor = Color.Red
                Else
                    tssMessage.Text = "Check device 3.3V and i2c connection/address"
                    tssMessage.ForeColor = Color.Red
                End If
            Else
                ' Only the text changes on this path. A red colour from an earlier failure is
                ' kept.
                tssMessage.Text = "Ready"
            End If

            ' Clears the shared busy flag, so that either Fix button accepts the next click.
            tssMessage.BackColor = Color.White

        End If
    End Sub

    Private Sub btnExit_Click(sender As Object, e As EventArgs)
        Me.Dispose()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Toggles the X mark on the first selected row. FullRowSelect makes a click anywhere on the
    ''' row count.
    ''' </summary>
    Private Sub lvwChecker_click(sender As Object, e As EventArgs) Handles lvwChecker.Click

        ' Nothing is toggled when no row is selected.
        If lvwChecker.SelectedItems.Count > 0 Then
            ' Used only to shorten access to the first selected row below.
            Dim item As ListViewItem

            ' With several rows selected, only the first one in SelectedItems is toggled.
            item = lvwChecker.SelectedItems(0)
            ' Flips only between "X" and empty; any other text, such as "W", is left unchanged.
            If item.SubItems(6).Text = "X" Then
                ' A second click on a marked row removes the mark, so that Fix X skips it.
                item.SubItems(6).Text = ""
            ElseIf item.SubItems(6).Text = "" Then
                ' Marks the row for the Fix X button. Fix All writes it whether marked or not.
                item.SubItems(6).Text = "X"
            End If

        End If

    End Sub


#Region "Functions"



    ''' <summary>
    ''' Accepts either of two values. When the reading matches neither, the first value is always
    ''' the one proposed, so the argument order decides what Fix writes. For example, DISABLE_OUTPUT
    ''' reading 1 proposes 0, never 2.
    ''' </summary>
    Private Sub CheckRegisterValues(ByVal registerItem As stRegisterList, ByVal correctValue1 As Integer, ByVal correctValue2 As Integer, ByVal reason As String)

        ' value starts at 0 but is overwritten by the read before it is compared.
        Dim value As Integer = 0, CheckerList_ As stCheckerList

        ' Each check calls GetWordRegisterValue once for the selected device, and nothing is
        ' cached between checks.
        value = GetWordRegisterValue(SelectedDeviceIndex, registerItem)

        ' Both comparisons must fail before a row is added.
        If (value <> correctValue1) And (value <> correctValue2) Then

            ' Each failure gets a fresh stCheckerList before it is stored in the shared array.
            CheckerList_ = New stCheckerList()
            CheckerList_.Register = registerItem
            ' The reading is stored as decimal text, which is what the list shows in the reading
            ' column.
            CheckerList_.Value = value.ToString
            ' Only correctValue1 becomes the proposal. correctValue2 can only make a reading pass.
            CheckerList_.NewValue = correctValue1.ToString
            CheckerList_.Explained = reason
            ' An empty Warning lets the click handler toggle the row's mark.
            CheckerList_.Warning = ""

            ' Rows are appended at the next free slot of the shared CheckerList. TotalCheckerList
            ' is both the count and that slot, so it must be reset before a run, which
            ' btnCheck_Click does.
            CheckerList(TotalCheckerList) = CheckerList_
            ' Incremented after storing, so the count equals the number of rows and is also the
            ' next free slot.
            TotalCheckerList = TotalCheckerList + 1

        End If

    End Sub

    ''' <summary>
    ''' Adds a row only on a mismatch, so the list holds deviations only. The text in reason is what
    ''' the Explained column shows.
    ''' </summary>
    Private Sub CheckRegisterValue(ByVal registerItem As stRegisterList, ByVal correctValue As Integer, ByVal reason As String)

        ' The same shape as CheckRegisterValues, but with one accepted value, which is also the
        ' proposal.
        Dim value As Integer = 0, CheckerList_ As stCheckerList

        ' Reads the current value of the register item for SelectedDeviceIndex. A change in the
        ' selected device between checks would mix devices in one list.
        value = GetWordRegisterValue(SelectedDeviceIndex, registerItem)

        ' Exact comparison; a register already at correctValue gets no row.
        If (value <> correctValue) Then

            ' The row is built only after the mismatch test, so matching registers leave no trace
            ' in CheckerList.
            CheckerList_ = New stCheckerList()
            CheckerList_.Register = registerItem
            CheckerList_.Value = value.ToString
            ' The proposal is the expected value as decimal text, which is what the Fix buttons
            ' later pass to UpdateWordRegisterValue.
            CheckerList_.NewValue = correctValue.ToString
            CheckerList_.Explained = reason
            CheckerList_.Warning = ""

            ' Stored at index TotalCheckerList, so rows keep the order in which the check routines
            ' call these helpers.
            CheckerList(TotalCheckerList) = CheckerList_
            TotalCheckerList = TotalCheckerList + 1


        End If

    End Sub

    ''' <summary>
    ''' Flags a reading outside min..max, both bounds included, and proposes the bound it crossed.
    ''' With L0_KP at 20 to 30, a reading of 12 proposes 20 and a reading of 35 proposes 30. Assumes
    ''' min is not greater than max.
    ''' </summary>
    Private Sub CheckRegisterRange(ByVal registerItem As stRegisterList, ByVal min As Integer, ByVal max As Integer, ByVal reason As String)


        ' value starts at 0 and is replaced by the read below.
        Dim value As Integer = 0, CheckerList_ As stCheckerList

        ' One read per range check, from the selected device.
        value = GetWordRegisterValue(SelectedDeviceIndex, registerItem)

        ' Or evaluates both comparisons. The row is added when either bound is crossed.
        If (value < min Or value > max) Then

            CheckerList_ = New stCheckerList()
            CheckerList_.Register = registerItem
            CheckerList_.Value = value.ToString
            ' Below min proposes min, above max proposes max; one of the two always applies here
            ' because the range test above already failed.
            If value < min Then
                ' A reading below the range proposes the lower bound. For L0_FC_SHAPE, a reading
                ' of 1 proposes 2.
                CheckerList_.NewValue = min.ToString
            ElseIf value > max Then
                ' A reading above the range proposes the upper bound. For L0_FC_SHAPE, a reading
                ' of 9 proposes 6.
                CheckerList_.NewValue = max.ToString
            End If
            CheckerList_.Explained = reason
            CheckerList_.Warning = ""

            ' Appended to the shared array in the same way as in the other three helpers.
            CheckerList(TotalCheckerList) = CheckerList_
            TotalCheckerList = TotalCheckerList + 1

        End If

    End Sub

    ''' <summary>
    ''' Accepts either one exact value or any reading within min..max, both bounds included. A row
    ''' is added only when the reading is neither. The proposed fix is always the nearer bound of
    ''' the range, never the exact value. For example, with L0_D_BOOST (0, or 5 to 9) a reading of 3
    ''' proposes 5 and a reading of 12 proposes 9.
    ''' </summary>
    Private Sub CheckValueOrRange(ByVal registerItem As stRegisterList, ByVal value As Integer, ByVal min As Integer, ByVal max As Integer, ByVal reason As String)

        ' registerValue is kept apart from the parameter value, which is the accepted exact
        ' reading.
        Dim registerValue As Integer = 0, CheckerList_ As stCheckerList

        ' One read from the selected device, as in the other helpers.
        registerValue = GetWordRegisterValue(SelectedDeviceIndex, registerItem)

        ' Both conditions must hold for a row. For L0_FC_HTH (15, or 5 to 7), 15 and 6 pass, 4
        ' proposes 5 and 10 proposes 7.
        If (registerValue <> value) And (registerValue < min Or registerValue > max) Then

            CheckerList_ = New stCheckerList()
            CheckerList_.Register = registerItem
            CheckerList_.Value = registerValue.ToString
            ' Reached only when the range check failed, so exactly one of the two branches sets
            ' NewValue.
            If registerValue < min Then
                ' Below min proposes min, even when min is farther from the reading than the exact
                ' value. An ERR_LTH reading of 1 proposes 10.
                CheckerList_.NewValue = min.ToString
            ElseIf registerValue > max Then
                CheckerList_.NewValue = max.ToString
            End If

            ' The reason text is shown as passed. Most callers pass the same typical-range text.
            CheckerList_.Explained = reason
            CheckerList_.Warning = ""

            ' Appended at the shared count, so the row order still follows the calling routine.
            CheckerList(TotalCheckerList) = CheckerList_
            TotalCheckerList = TotalCheckerList + 1
        End If

    End Sub

#End Region

    ''' <summary>
    ''' Reads both loops' VOUT_MODE and VOUT_COMMAND once, before any check can run, because the
    ''' POWER_GOOD_ON, POWER_GOOD_OFF and VOUT_RESET checks derive their expected words from the
    ''' resulting voltage.
    ''' </summary>
    Private Sub SaddlebackConfigurationChecker_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' The check lists pair VOUT_MODE 24 with an exponent of -8 and 20 with -12. Those are 24
        ' and 20 read as 5-bit two's complement, and that signed exponent is what is kept here.
        Me.L0_voutMode = Bin2Int(Int2Bin(GetWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L0_CMD_VOUT_MODE), 5), True)
        ' The loop 1 exponent is read on its own, so the two loops may use different steps in the
        ' multi-controller list. A VOUT_MODE of 20 gives -12 here.
        Me.L1_voutMode = Bin2Int(Int2Bin(GetWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L1_CMD_VOUT_MODE), 5), True)
        ' The output voltage is the raw VOUT_COMMAND word times 2 to that exponent. For example,
        ' 384 with exponent -8 gives 1.5. These fields are set only here, when the form loads. A
        ' VOUT_MODE later written by Fix X or Fix All does not change the expected POWER_GOOD and
        ' VOUT_RESET words until the form is opened again.
        Me.L0_voutCommand = GetWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L0_CMD_VOUT_COMMAND) * 2 ^ Me.L0_voutMode
        ' For example, a loop 1 VOUT_COMMAND of 4096 with exponent -12 gives 4096 × 2^-12 = 1.0,
        ' which is kept in a Single for the checks to scale.
        Me.L1_voutCommand = GetWordRegisterValue(SelectedDeviceIndex, SaddlebackRegisterList.Saddleback.L1_CMD_VOUT_COMMAND) * 2 ^ Me.L1_voutMode

    End Sub


End Class
