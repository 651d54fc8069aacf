Partial Public Class SaddlebackR1DesignWizard
    Inherits Form

    ''' <summary>
    ''' Compares each register against a recommended value or range for the X+Y loop setup with
    ''' VDRV, temperature and current monitoring. The order of calls here sets the order in which
    ''' the settings are checked.
    ''' </summary>
    Private Sub CheckXPlusYLoopConfigurationWithVDRVMonitoring()
        'R075 - here are the settings for the XPlusY Vdrv Config with Temp and IOut Monitoring - lets test a single rail design'
        'version with R076 revise too.

        'Internal Temperature Sensor
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.CNFG_TSEN_SEL_MODE_TSEN1, 1, "Set to 1 with TOUT from PS", False)
        ' TSEN2 is expected to be 1 with the same message as TSEN1, so a design that routes TOUT
        ' to only one of the two sensor selects will not match the expected value on the other.
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.CNFG_TSEN_SEL_MODE_TSEN2, 1, "Set to 1 with TOUT from PS", False)

        'EEPROM Image
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.CNFG_FIRST_USER_IMAGE, 0, "Set to 0 for initial programming", False)

        'Global fault and warning
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.VOUT_FILTER_EN, 1, "Set to 1 when VOUT_MODE = -12", False)
        ' VAUX_UV_EN is expected to be 0, while VCC_UV_EN on the next line is expected to be 1.
        ' The two undervoltage enables are therefore checked to opposite values. CFG_VAUX_ENABLE
        ' is expected to be 1 separately, under User Options.
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.VAUX_UV_EN, 0, "Always 0", True)
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.VCC_UV_EN, 1, "Always 1", True)

        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.COMP_PWR_DN_DISABLE, 0, "Always 0", True)
        ' The final Boolean does not follow the wording of the message. This "Always 0" check
        ' passes False, while the "Always 0" checks just above pass True, so set that argument per
        ' register rather than from the text.
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.POR_SLEEP_MODE_EN, 0, "Always 0", False)
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.VRHOT_MODE, 0, "Typically 0", True)

        'IO config
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.AVS2PMB_UPDATE_MODE, 0, "Always 0", False)
        ' Each pad in this IO group has its own expected 0 or 1. Only the AVS_SDATA check at the
        ' end of the group passes True as its last argument.
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.AVS_PAD_OUTPUT_MODE, 1, "Typically 1", False)
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.D2P_AVS_VDDIO_SEL, 0, "Typically 0", False)
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.AVS_CLK_PULLUP_EN, 0, "Typically 0", False)
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.AVS_MDATA_PULLUP_EN, 1, "Typically 1", False)
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.AVS_SDATA_PULLUP_EN, 1, "Typically 1", True)

        'general PMB byte config
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.FORCE_FIXED_OVP, 1, "Always use the fixed OVP Threshold", True)
        ' The manufacturer ID is compared as one decimal integer, 18770, not byte by byte. Any new
        ' ID must be written here as the same combined number.
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.PMB_MFR_ID, 18770, "Always this value", True)
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.PMB_TIMEOUT_DISABLE, 0, "Enable Timeout", False)
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.PMB_SALERT_DISABLE, 0, "SALERT is Supported", False)

        'PMB addressing
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.AVS_LOCAL_ADDR_1, 0, "Typically 0", False)
        ' The two local addresses are expected to differ: 0 for the first and 1 for the second.
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.AVS_LOCAL_ADDR_2, 1, "Typically 1", False)

        'D2P PWM bus
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.D2P_PWM_EN_TRI_STATE_BOOST_MOD10, 1, "Typically 1", False)
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.D2P_PWM_EN_TRI_STATE_BOOST_MOD9, 1, "Typically 1", False)
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.D2P_PWM_EN_TRI_STATE_BOOST_MOD8, 1, "Typically 1", False)
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.D2P_PWM_EN_TRI_STATE_BOOST_MOD7, 1, "Typically 1", False)
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.D2P_PWM_EN_TRI_STATE_BOOST_MOD6, 1, "Typically 1", False)
        ' The tri-state enables run from MOD10 down to MOD6 and then jump to MOD15. The set is not
        ' a contiguous run, so each module is added or removed by its own line.
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.D2P_PWM_EN_TRI_STATE_BOOST_MOD15, 1, "Typically 1", False)
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.D2P_PWM_TRI_STATE_1SHOT_DEL, 1, "Typically 1", False)

        'User Options
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.EN_DELAY_MODE, 0, "Typically set to independent enables", False)
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.CFG_VAUX_ENABLE, 1, "Set to 1 if using for Vlocal Sense", False)
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.ENABLE_POC_FLAG, 1, "Set to 1 to enable PPCL Flag", False)

        ' The value compared is the register code 1; the 5kHz in the message is only what the text
        ' pairs with that code.
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.AVS_IOUT_BW, 1, "Typically 5kHz", False)
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.D2P_ENABLE_LVT_THRESH, 0, "Set to TTL Threshold", False)

        'disable control bits
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.D2A_VDAC_VDAC_PD, 0, "Always 0", False)
        ' Both power-down bits are expected to be 0, but only the IMON check passes True as its
        ' last argument.
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.D2A_IMON_VDAC_PD, 0, "Always 0", True)

        'degliching
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.I2C_SCL_DEGLITCH_EN, 1, "Typically 1", True)
        ' SCL and SDA deglitch both expect 1 but differ in the final argument: True for SCL and
        ' False for SDA.
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.I2C_SDA_DEGLITCH_EN, 1, "Typically 1", False)

        'fault enables
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.BROTHER_FAULT_EN, 1, "Typically 1", False)
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.PHASE_HL_FAULT_EN, 1, "Typically 1", True)
        ' PHASE_WEAK_FAULT_EN is the only fault enable in this group expected to be 0.
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.PHASE_WEAK_FAULT_EN, 0, "Typically 0", True)

        'current sense source...
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.IIN_CONFIG_SELECT, 1, "Setup with Ext. CS", True)

        'OV selection
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.L0_RELATIVE_OVP_THRESH_EN, 1, "Set to 1 for tracking OVP", True)
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.L0_RELATIVE_UVP_THRESH_EN, 1, "Set to 1 for tracking UVP", False)
        ' Only code 3 is accepted. The 200mV in the message is the threshold the text pairs with
        ' that code, so a different millivolt target needs a different code here.
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.L0_RELATIVE_UVP_THRESH, 3, "Typically 200mV", True)

        'compensation - kp, kp, kd, kpole1, kpole2
        CheckRegisterRange(SaddlebackR1RegisterList.SaddlebackR1.L0_KP, 20, 35, "Typical Range for P setting", False)
        ' The PID bounds are raw register codes. KI has the narrowest window, 26 to 30, and the
        ' same bounds are repeated for loop 1.
        CheckRegisterRange(SaddlebackR1RegisterList.SaddlebackR1.L0_KI, 26, 30, "Typical Range for I setting", False)
        CheckRegisterRange(SaddlebackR1RegisterList.SaddlebackR1.L0_KD, 30, 45, "Typical Range for D setting", False)
        CheckRegisterRange(SaddlebackR1RegisterList.SaddlebackR1.L0_KPOLE1, 3, 5, "Typical Range for Pole1 setting", False)
        CheckRegisterRange(SaddlebackR1RegisterList.SaddlebackR1.L0_KPOLE2, 3, 5, "Typical Range for Pole2 setting", False)
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.L0_TC_OFFSET, 3, "Typically 3", False)
        ' TC_OFFSET, DCR_SENSE and LOADLINE_BW are the same registers that
        ' SaddlebackR1LoadlineNtcUC passes to ShowLoop for loop 0, so the values expected here
        ' apply to those registers too.
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.L0_DCR_SENSE, 0, "Typically using Rdson Sensing", False)
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.L0_CURRENT_LIMIT_I, 3, "Typically 3", False)
        ' Passes when the register equals the single value, which the message calls disabled, or
        ' lies in the 4 to 6 range.
        CheckValueOrRange(SaddlebackR1RegisterList.SaddlebackR1.L0_FC_HTH, 15, 4, 6, "Disable or set to this typ range", False)
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.L0_LSPB_THR, 0, "Always 0", False)
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.L0_C_COMP_OVP_EN, 1, "Always 1", False)
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.L0_EN_OVP_ON_DISABLE, 1, "Typically 1", False)
        ' The OVP and UVP comparator enables both expect 1 with the message "Always", while
        ' EN_OVP_ON_DISABLE between them is only "Typically 1".
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.L0_C_COMP_UVP_EN, 1, "Always 1", True)

        'loop control
        CheckRegisterRange(SaddlebackR1RegisterList.SaddlebackR1.L0_MIN_PULSE_WIDTH, 1, 3, "Typical Range 10-30nsec", False)
        CheckRegisterRange(SaddlebackR1RegisterList.SaddlebackR1.L0_V_LIFT, 0, 3, "Typical Range", True)
        ' DB_DURATION is checked as codes 0 to 3 although its message spans 1.33 to 267 usec.
        ' Bounds in this group are codes, not the units named in the text, just as MIN_PULSE_WIDTH
        ' checks 1 to 3 rather than 10 to 30.
        CheckRegisterRange(SaddlebackR1RegisterList.SaddlebackR1.L0_DB_DURATION, 0, 3, "Typical Range 1.33-267usec", False)
        ' LOADLINE_BW codes 7 to 17 correspond to the 240 to 540kHz given in the text. The
        ' loadline control built for each loop receives this same register.
        CheckRegisterRange(SaddlebackR1RegisterList.SaddlebackR1.L0_LOADLINE_BW, 7, 17, "Typical Range 240-540kHz", False)
        ' Here the single accepted value is 0, which lies below the 10 to 14 range, not above it
        ' as it does for FC_HTH.
        CheckValueOrRange(SaddlebackR1RegisterList.SaddlebackR1.L0_ERR_LTH, 0, 10, 14, "Disable or set to this typ range", False)
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.L0_FC_SLOPE_TH, 1, "Set to minimum", False)
        ' PSI_OC_LIMIT compares codes 10 to 15, which the message pairs with 20 to 30A.
        CheckRegisterRange(SaddlebackR1RegisterList.SaddlebackR1.L0_PSI_OC_LIMIT, 10, 15, "Typical Range 20-30A", False)

        'sensec gains and brake thresholds
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.L0_DUTYC_NOM, 6, "Set to Gain = 1 at DC=0.15 (6)", False)
        ' ISNS_D_GAIN expects the single code 10, and this check passes True, unlike DUTYC_NOM
        ' just above.
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.L0_ISNS_D_GAIN, 10, "Set to this gain coeff", True)
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.L0_DIODE_BRAKE, 0, "Typically 0", True)
        ' INDUCTOR_NI_THRESH codes 20 to 28 are what the text pairs with 5A to 7A. As elsewhere in
        ' this method, the range compares codes.
        CheckRegisterRange(SaddlebackR1RegisterList.SaddlebackR1.L0_INDUCTOR_NI_THRESH, 20, 28, "Typically 5A to 7A", False)
        ' The two VAUX offsets and the two VAUX gains are all expected to be 0. Only this first
        ' offset passes False.
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.L0_VAUX_B1, 0, "Always 0", False)
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.L0_ISNS_VAUX_GAIN1, 0, "Always 0", True)
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.L0_VAUX_B2, 0, "Always 0", True)
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.L0_ISNS_VAUX_GAIN2, 0, "Always 0", True)
        ' BBRK_FREQ_TH expects code 3; 469kHz in the text is the setting that code gives.
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.L0_BBRK_FREQ_TH, 3, "Set to 469kHz", True)
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.L0_IOUT_CALC_METHOD, 0, "Always 0", False)

        'synthetic current
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.L0_ISYN_P, 6, "Always 6", True)
        ' The synthetic-current group expects fixed codes: P = 6, window 0 and I = 1. All three
        ' pass True.
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.L0_ISYN_IG_WINDOW, 0, "Always 0", True)
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.L0_ISYN_I, 1, "Always 1", True)

        'DVID and PWM DELAY COMPENSATION
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.L0_PWM_NEG_DLY, 1, "Typical Value", True)
        ' The negative and positive PWM delays both expect 1 but differ in the final argument.
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.L0_PWM_POS_DLY, 1, "Typical Value", False)

        'AVS and GLOBAL CMD registers
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.L0_AVS_ALERT_MASK, 255, "Block uncommon MFR Alerts", False)
        ' OPERATION 128 sets only bit 7. Read as a PMBus OPERATION byte, that is On with margining
        ' off, so the output follows VOUT_COMMAND as the text says.
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.L0_CMD_OPERATION, 128, "Typically ON with Vout_command controlled", False)
        ' 23 is binary 00010111, so bits 4, 2, 1 and 0 are set. In the PMBus ON_OFF_CONFIG layout
        ' these are the pin-controlled enable, active-high polarity and immediate turn-off choices
        ' that the message names.
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.L0_CMD_ON_OFF_CONFIG, 23, "Typically Hardware Enable Used, Hard Stop ,Enable Active High", False)
        ' 20 is binary 10100. Read as a PMBus VOUT_MODE byte, the top three bits 000 select linear
        ' mode and the five-bit two's-complement exponent is -12, matching the VOUT_MODE = -12
        ' condition given for VOUT_FILTER_EN.
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.L0_CMD_VOUT_MODE, 20, "For high resolution and accuracy", False)
        ' Unlike the code ranges above, these bounds are in the same units as the message, 400 to
        ' 600.
        CheckRegisterRange(SaddlebackR1RegisterList.SaddlebackR1.L0_CMD_FREQUENCY_SWITCH, 400, 600, "Typical Range 400-600kHz", False)
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.L0_CMD_POWER_MODE, 3, "Initially always Max Phase Operation", False)

        ' 128 sets only bit 7 of the response byte. In PMBus response bits 7:6 that is 10, meaning
        ' shut down, and retry bits 5:3 are 0.
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.L0_CMD_VOUT_UV_FAULT_RESPONSE, 128, "Typically set to Shutdown", False)
        ' The expected POWER_GOOD_ON is 90% of VOUT_COMMAND counted in steps of 0.00390625
        ' (1/256). It is rebuilt as a 16-bit word from a high-byte hex string and a low-byte hex
        ' string. Both bytes are taken from the rounded count, so the word equals the rounded count. For
        ' 1.2 that is 0.9*1.2*256 = 276.48, giving high "01" and low 20.48 rounded to "14", and
        ' "&H0114" is 276.
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.L0_CMD_POWER_GOOD_ON, CInt("&H" + Hex(CLng(0.9 * L0_voutCommand / 0.00390625) \ 256).PadLeft(2, "0") & Hex(CLng(0.9 * L0_voutCommand / 0.00390625) Mod 256).PadLeft(2, "0")), "Typical Setting", False)
        ' Same encoding at 80%, so the off threshold sits below the on threshold and gives
        ' hysteresis; keep that order if either factor changes. For 1.2 this is 0.8*1.2*256 =
        ' 245.76, giving high "00" and low "F6", which is 246.
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.L0_CMD_POWER_GOOD_OFF, CInt("&H" + Hex(CLng(0.8 * L0_voutCommand / 0.00390625) \ 256).PadLeft(2, "0") & Hex(CLng(0.8 * L0_voutCommand / 0.00390625) Mod 256).PadLeft(2, "0")), "Typical Setting", False)
        ' CInt rounds to the nearest whole number and sends exact halves to the even one, so a
        ' rise of 2.5 expects 2 and a rise of 3.5 expects 4. The empty message gives no hint text
        ' for this check.
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.L0_CMD_TON_MAX_FAULT_LIMIT, CInt(L0_tonRise), "", False)
        ' A TON_MAX response of 0 means continue without interruption, which the text calls
        ' ignoring the fault. The limit checked just above follows L0_tonRise.
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.L0_CMD_TON_MAX_FAULT_RESPONSE, 0, "Usually Ignore Fault", False)
        ' Full VOUT_COMMAND in the same 1/256 steps with no scaling factor. For 1.2 this is 307.2,
        ' giving high "01" and low "33", which is 307.
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.L0_CMD_VOUT_RESET, CInt("&H" + Hex(CLng(L0_voutCommand / 0.00390625) \ 256).PadLeft(2, "0") & Hex(CLng(L0_voutCommand / 0.00390625) Mod 256).PadLeft(2, "0")), "Usually set to the intial VOUT_COMMAND setting", False)

        'now the corresponding L1 (loop 1) registers that we want for this design
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.L1_RELATIVE_OVP_THRESH_EN, 1, "Set to 1 for tracking OVP", True)
        ' The loop-1 block repeats the loop-0 checks in the same order, with the same expected
        ' values, ranges and final arguments. Only the POWER_GOOD, TON_MAX and VOUT_RESET values
        ' differ, because they come from L1_voutCommand and L1_tonRise. Keep both blocks in step
        ' when either one changes.
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.L1_RELATIVE_UVP_THRESH_EN, 1, "Set to 1 for tracking UVP", False)
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.L1_RELATIVE_UVP_THRESH, 3, "Typically 200mV", True)

        'compensation - kp, kp, kd, kpole1, kpole2
        CheckRegisterRange(SaddlebackR1RegisterList.SaddlebackR1.L1_KP, 20, 35, "Typical Range for P setting", False)
        ' KI keeps the same 26 to 30 code window as L0, and all five PID bounds are identical for
        ' both loops.
        CheckRegisterRange(SaddlebackR1RegisterList.SaddlebackR1.L1_KI, 26, 30, "Typical Range for I setting", False)
        CheckRegisterRange(SaddlebackR1RegisterList.SaddlebackR1.L1_KD, 30, 45, "Typical Range for D setting", False)
        CheckRegisterRange(SaddlebackR1RegisterList.SaddlebackR1.L1_KPOLE1, 3, 5, "Typical Range for Pole1 setting", False)
        CheckRegisterRange(SaddlebackR1RegisterList.SaddlebackR1.L1_KPOLE2, 3, 5, "Typical Range for Pole2 setting", False)
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.L1_TC_OFFSET, 3, "Typically 3", False)
        ' As for loop 0, TC_OFFSET, DCR_SENSE and LOADLINE_BW are the registers
        ' SaddlebackR1LoadlineNtcUC passes to ShowLoop, here for loop 1.
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.L1_DCR_SENSE, 0, "Typically using Rdson Sensing", False)
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.L1_CURRENT_LIMIT_I, 3, "Typically 3", False)
        ' Same value-or-range rule as L0_FC_HTH: either 15 or 4 to 6.
        CheckValueOrRange(SaddlebackR1RegisterList.SaddlebackR1.L1_FC_HTH, 15, 4, 6, "Disable or set to this typ range", False)
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.L1_LSPB_THR, 0, "Always 0", False)
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.L1_C_COMP_OVP_EN, 1, "Always 1", False)
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.L1_EN_OVP_ON_DISABLE, 1, "Typically 1", False)
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.L1_C_COMP_UVP_EN, 1, "Always 1", True)

        'loop control
        CheckRegisterRange(SaddlebackR1RegisterList.SaddlebackR1.L1_MIN_PULSE_WIDTH, 1, 3, "Typical Range 10-30nsec", False)
        CheckRegisterRange(SaddlebackR1RegisterList.SaddlebackR1.L1_V_LIFT, 0, 3, "Typical Range", True)
        CheckRegisterRange(SaddlebackR1RegisterList.SaddlebackR1.L1_DB_DURATION, 0, 3, "Typical Range 1.33-267usec", False)
        CheckRegisterRange(SaddlebackR1RegisterList.SaddlebackR1.L1_LOADLINE_BW, 7, 17, "Typical Range 240-540kHz", False)
        ' Same rule as L0_ERR_LTH: the register passes at 0, which lies below the range, or
        ' anywhere in 10 to 14.
        CheckValueOrRange(SaddlebackR1RegisterList.SaddlebackR1.L1_ERR_LTH, 0, 10, 14, "Disable or set to this typ range", False)
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.L1_FC_SLOPE_TH, 1, "Set to minimum", False)
        CheckRegisterRange(SaddlebackR1RegisterList.SaddlebackR1.L1_PSI_OC_LIMIT, 10, 15, "Typical Range 20-30A", False)

        'sensec gains and brake thresholds
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.L1_DUTYC_NOM, 6, "Set to Gain = 1 at DC=0.15 (6)", False)
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.L1_ISNS_D_GAIN, 10, "Set to this gain coeff", True)
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.L1_DIODE_BRAKE, 0, "Typically 0", True)
        ' These codes 20 to 28 are the same window as L0, which the text pairs with 5A to 7A.
        CheckRegisterRange(SaddlebackR1RegisterList.SaddlebackR1.L1_INDUCTOR_NI_THRESH, 20, 28, "Typically 5A to 7A", False)
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.L1_VAUX_B1, 0, "Always 0", False)
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.L1_ISNS_VAUX_GAIN1, 0, "Always 0", True)
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.L1_VAUX_B2, 0, "Always 0", True)
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.L1_ISNS_VAUX_GAIN2, 0, "Always 0", True)
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.L1_BBRK_FREQ_TH, 3, "Set to 469kHz", True)
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.L1_IOUT_CALC_METHOD, 0, "Always 0", False)

        'synthetic current
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.L1_ISYN_P, 6, "Always 6", True)
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.L1_ISYN_IG_WINDOW, 0, "Always 0", True)
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.L1_ISYN_I, 1, "Always 1", True)

        'DVID and PWM DELAY COMPENSATION
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.L1_PWM_NEG_DLY, 1, "Typical Value", True)
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.L1_PWM_POS_DLY, 1, "Typical Value", False)

        'AVS and GLOBAL CMD registers
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.L1_AVS_ALERT_MASK, 255, "Block uncommon MFR Alerts", False)
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.L1_CMD_OPERATION, 128, "Typically ON with Vout_command controlled", False)
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.L1_CMD_ON_OFF_CONFIG, 23, "Typically Hardware Enable Used, Hard Stop ,Enable Active High", False)
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.L1_CMD_VOUT_MODE, 20, "For high resolution and accuracy", False)
        CheckRegisterRange(SaddlebackR1RegisterList.SaddlebackR1.L1_CMD_FREQUENCY_SWITCH, 400, 600, "Typical Range 400-600kHz", False)
        ' POWER_MODE expects 3 for loop 1 as well, so both loops start in the mode the text calls
        ' max phase operation.
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.L1_CMD_POWER_MODE, 3, "Initially always Max Phase Operation", False)

        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.L1_CMD_VOUT_UV_FAULT_RESPONSE, 128, "Typically set to Shutdown", False)
        ' Same 90% encoding as L0, but taken from L1_voutCommand, so each loop's thresholds follow
        ' its own output voltage.
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.L1_CMD_POWER_GOOD_ON, CInt("&H" + Hex(CLng(0.9 * L1_voutCommand / 0.00390625) \ 256).PadLeft(2, "0") & Hex(CLng(0.9 * L1_voutCommand / 0.00390625) Mod 256).PadLeft(2, "0")), "Typical Setting", False)
        ' This uses 80% of L1_voutCommand in 1/256 steps, below the 90% ON threshold above. For
        ' 0.8 the count is 0.8*0.8*256 = 163.84, rounded to 164, with high "00" and low "A4",
        ' which is 164.
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.L1_CMD_POWER_GOOD_OFF, CInt("&H" + Hex(CLng(0.8 * L1_voutCommand / 0.00390625) \ 256).PadLeft(2, "0") & Hex(CLng(0.8 * L1_voutCommand / 0.00390625) Mod 256).PadLeft(2, "0")), "Typical Setting", False)
        ' The expected limit is L1_tonRise rounded by CInt with halves going to even. As for loop
        ' 0, the empty message supplies no hint text.
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.L1_CMD_TON_MAX_FAULT_LIMIT, CInt(L1_tonRise), "", False)
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.L1_CMD_TON_MAX_FAULT_RESPONSE, 0, "Usually Ignore Fault", False)
        ' This is the full L1_voutCommand in 1/256 steps. For 0.8 the count is 204.8, rounded to
        ' 205, with high "00" and low "CD", which is 205. These expected values use whatever
        ' L1_voutCommand holds when this method runs.
        CheckRegisterValue(SaddlebackR1RegisterList.SaddlebackR1.L1_CMD_VOUT_RESET, CInt("&H" + Hex(CLng(L1_voutCommand / 0.00390625) \ 256).PadLeft(2, "0") & Hex(CLng(L1_voutCommand / 0.00390625) Mod 256).PadLeft(2, "0")), "Usually set to the intial VOUT_COMMAND setting", False)

    End Sub

End Class
