' Holds, for the SaddlebackR1 design wizard form, a routine that walks a fixed list of
' SaddlebackR1 register identifiers and hands each one to a check helper with an expected setting
' and a short note. It uses three helper shapes: an exact value, a low/high pair, and a single
' value offered as an alternative to a low/high pair. The power-good and VOUT_RESET expectations
' are computed when the routine runs from the class fields L0_voutCommand and L0_tonRise. Those
' fields must therefore hold the intended design values before it is called.
Partial Public Class SaddlebackR1DesignWizard
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Control runs straight down the list with no branching, so the helpers are reached in exactly
    ''' this order. Calls ending in True pass an extra flag to the same helper; the other calls omit
    ''' it.
    ''' </summary>
    Private Sub CheckXPlus0LoopConfigurationWithVDRVMonitoring()

        CheckRegisterValue(SaddlebackR1.CNFG_TSEN_SEL_MODE_TSEN1, 1, "Set to 1 with TOUT from PS")
        CheckRegisterValue(SaddlebackR1.CNFG_TSEN_SEL_MODE_TSEN2, 1, "Set to 1 with TOUT from PS")


        CheckRegisterValue(SaddlebackR1.CNFG_FIRST_USER_IMAGE, 0, "Set to 0 for initial programming")
        CheckRegisterValue(SaddlebackR1.VOUT_FILTER_EN, 1, "Typically 1")

        CheckRegisterValue(SaddlebackR1.VAUX_UV_EN, 0, "Always 0", True)
        CheckRegisterValue(SaddlebackR1.VCC_UV_EN, 1, "Always 1", True)
        CheckRegisterValue(SaddlebackR1.COMP_PWR_DN_DISABLE, 0, "Always 0", True)
        CheckRegisterValue(SaddlebackR1.POR_SLEEP_MODE_EN, 0, "Always 0")
        CheckRegisterValue(SaddlebackR1.VRHOT_MODE, 0, "Typically 0", True)


        CheckRegisterValue(SaddlebackR1.AVS2PMB_UPDATE_MODE, 0, "Always 0")
        CheckRegisterValue(SaddlebackR1.AVS_PAD_OUTPUT_MODE, 1, "Typically 1")
        CheckRegisterValue(SaddlebackR1.D2P_AVS_VDDIO_SEL, 0, "Typically 0")
        CheckRegisterValue(SaddlebackR1.AVS_CLK_PULLUP_EN, 0, "Typically 0")
        CheckRegisterValue(SaddlebackR1.AVS_MDATA_PULLUP_EN, 1, "Typically 1")
        CheckRegisterValue(SaddlebackR1.AVS_SDATA_PULLUP_EN, 1, "Typically 1", True)

        CheckRegisterValue(SaddlebackR1.FORCE_FIXED_OVP, 1, "Always use the fixed OVP Threshold", True)
        CheckRegisterValue(SaddlebackR1.PMB_MFR_ID, 18770, "Always this value", True)
        CheckRegisterValue(SaddlebackR1.PMB_TIMEOUT_DISABLE, 0, "Enable Timeout")
        CheckRegisterValue(SaddlebackR1.PMB_SALERT_DISABLE, 0, "SALERT is Supported")

        CheckRegisterValue(SaddlebackR1.AVS_LOCAL_ADDR_1, 0, "Typically 0")
        CheckRegisterValue(SaddlebackR1.AVS_LOCAL_ADDR_2, 1, "Typically 1")

        CheckRegisterValue(SaddlebackR1.D2P_PWM_EN_TRI_STATE_BOOST_MOD10, 1, "Typically 1")
        CheckRegisterValue(SaddlebackR1.D2P_PWM_EN_TRI_STATE_BOOST_MOD9, 1, "Typically 1")
        CheckRegisterValue(SaddlebackR1.D2P_PWM_EN_TRI_STATE_BOOST_MOD8, 1, "Typically 1")
        CheckRegisterValue(SaddlebackR1.D2P_PWM_EN_TRI_STATE_BOOST_MOD7, 1, "Typically 1")
        CheckRegisterValue(SaddlebackR1.D2P_PWM_EN_TRI_STATE_BOOST_MOD6, 1, "Typically 1")
        CheckRegisterValue(SaddlebackR1.D2P_PWM_EN_TRI_STATE_BOOST_MOD15, 1, "Typically 1")
        CheckRegisterValue(SaddlebackR1.D2P_PWM_TRI_STATE_1SHOT_DEL, 1, "Typically 1")

        CheckRegisterValue(SaddlebackR1.EN_DELAY_MODE, 0, "Typically set to independent enables")

        CheckRegisterValue(SaddlebackR1.CFG_VAUX_ENABLE, 1, "Typically 1 if using VAUXSEN")
        CheckRegisterValue(SaddlebackR1.ENABLE_POC_FLAG, 1, "Set to 1 to enable PPCL Flag")
        CheckRegisterValue(SaddlebackR1.AVS_IOUT_BW, 1, "Typically 5kHz")


        CheckRegisterValue(SaddlebackR1.D2P_ENABLE_LVT_THRESH, 0, "Set to TTL Threshold")

        CheckRegisterValue(SaddlebackR1.D2A_VDAC_VDAC_PD, 0, "Always 0")
        CheckRegisterValue(SaddlebackR1.D2A_IMON_VDAC_PD, 0, "Always 0", True)

        CheckRegisterValue(SaddlebackR1.I2C_SCL_DEGLITCH_EN, 1, "Typically 1", True)
        CheckRegisterValue(SaddlebackR1.I2C_SDA_DEGLITCH_EN, 1, "Typically 1")

        CheckRegisterValue(SaddlebackR1.BROTHER_FAULT_EN, 1, "Typically 1")
        CheckRegisterValue(SaddlebackR1.PHASE_HL_FAULT_EN, 1, "Typically 1", True)
        CheckRegisterValue(SaddlebackR1.PHASE_WEAK_FAULT_EN, 0, "Typically 0", True)

        CheckRegisterValue(SaddlebackR1.IIN_CONFIG_SELECT, 1, "Setup with Ext. CS", True)

        CheckRegisterValue(SaddlebackR1.L0_RELATIVE_OVP_THRESH_EN, 1, "Set to 1 for tracking OVP", True)
        CheckRegisterValue(SaddlebackR1.L0_RELATIVE_UVP_THRESH_EN, 1, "Set to 1 for tracking UVP")
        CheckRegisterValue(SaddlebackR1.L0_RELATIVE_UVP_THRESH, 3, "Typically 200mV", True)

        ' Each range call passes the lower bound before the upper bound, here 20 then 35. Swapping
        ' them would hand the helper an inverted pair.
        CheckRegisterRange(SaddlebackR1.L0_KP, 20, 35, "Typical Range for P setting")
        CheckRegisterRange(SaddlebackR1.L0_KI, 26, 30, "Typical Range for I setting")
        CheckRegisterRange(SaddlebackR1.L0_KD, 30, 45, "Typical Range for D setting")
        CheckRegisterRange(SaddlebackR1.L0_KPOLE1, 3, 5, "Typical Range for Pole1 setting")
        CheckRegisterRange(SaddlebackR1.L0_KPOLE2, 3, 5, "Typical Range for Pole2 setting")

        CheckRegisterValue(SaddlebackR1.L0_TC_OFFSET, 3, "Typically 3")
        CheckRegisterValue(SaddlebackR1.L0_DCR_SENSE, 0, "Typically using Rdson Sensing")
        CheckRegisterValue(SaddlebackR1.L0_CURRENT_LIMIT_I, 3, "Typically 3")

        ' The lone 15 and the pair 4 to 6 are two alternatives for the same register, matching the
        ' note's "disable or range" wording.
        CheckValueOrRange(SaddlebackR1.L0_FC_HTH, 15, 4, 6, "Disable or set to this typ range")
        CheckRegisterValue(SaddlebackR1.L0_LSPB_THR, 0, "Always 0")
        CheckRegisterValue(SaddlebackR1.L0_C_COMP_OVP_EN, 1, "Always 1")
        CheckRegisterValue(SaddlebackR1.L0_EN_OVP_ON_DISABLE, 1, "Typically 1")
        CheckRegisterValue(SaddlebackR1.L0_C_COMP_UVP_EN, 1, "Always 1", True)

        CheckRegisterRange(SaddlebackR1.L0_MIN_PULSE_WIDTH, 1, 3, "Typical Range 10-30nsec")
        CheckRegisterRange(SaddlebackR1.L0_V_LIFT, 0, 3, "Typical Range", True)
        CheckRegisterRange(SaddlebackR1.L0_DB_DURATION, 0, 3, "Typical Range 1.33-267usec")
        CheckRegisterRange(SaddlebackR1.L0_LOADLINE_BW, 7, 17, "Typical Range 240-540kHz")
        ' As with L0_FC_HTH, the lone value 0 is the alternative to the 10 to 14 range.
        CheckValueOrRange(SaddlebackR1.L0_ERR_LTH, 0, 10, 14, "Disable or set to this typ range")
        CheckRegisterValue(SaddlebackR1.L0_FC_SLOPE_TH, 1, "Set to minimum")


        CheckRegisterRange(SaddlebackR1.L0_PSI_OC_LIMIT, 10, 15, "Typical Range 20-30A")
        CheckRegisterValue(SaddlebackR1.L0_DUTYC_NOM, 6, "Set to Gain = 1 at DC=0.15 (6)")
        CheckRegisterValue(SaddlebackR1.L0_ISNS_D_GAIN, 10, "Set to this gain coeff", True)
        CheckRegisterValue(SaddlebackR1.L0_DIODE_BRAKE, 0, "Typically 0", True)

        CheckRegisterRange(SaddlebackR1.L0_INDUCTOR_NI_THRESH, 20, 28, "Typically 5A to 7A")

        CheckRegisterValue(SaddlebackR1.L0_VAUX_B1, 0, "Always 0")
        CheckRegisterValue(SaddlebackR1.L0_ISNS_VAUX_GAIN1, 0, "Always 0", True)
        CheckRegisterValue(SaddlebackR1.L0_VAUX_B2, 0, "Always 0", True)
        CheckRegisterValue(SaddlebackR1.L0_ISNS_VAUX_GAIN2, 0, "Always 0", True)

        CheckRegisterValue(SaddlebackR1.L0_BBRK_FREQ_TH, 3, "Set to 469kHz", True)
        CheckRegisterValue(SaddlebackR1.L0_IOUT_CALC_METHOD, 0, "Always 0")
        CheckRegisterValue(SaddlebackR1.L0_ISYN_P, 6, "Always 6", True)
        CheckRegisterValue(SaddlebackR1.L0_ISYN_IG_WINDOW, 0, "Always 0", True)
        CheckRegisterValue(SaddlebackR1.L0_ISYN_I, 1, "Always 1", True)

        CheckRegisterValue(SaddlebackR1.L0_PWM_NEG_DLY, 1, "Typical Value", True)
        CheckRegisterValue(SaddlebackR1.L0_PWM_POS_DLY, 1, "Typical Value")


        ' 255 has all eight low bits set, so the expectation is a fully set 8-bit mask.
        CheckRegisterValue(SaddlebackR1.L0_AVS_ALERT_MASK, 255, "Block uncommon MFR Alerts")

        CheckRegisterValue(SaddlebackR1.L0_CMD_OPERATION, 128, "Typically ON with Vout_command controlled")
        CheckRegisterValue(SaddlebackR1.L0_CMD_ON_OFF_CONFIG, 23, "Typically Hardware Enable Used, Hard Stop ,Enable Active High")
        ' Unlike most range checks, these bounds are written in the same figures the note uses,
        ' 400 to 600.
        CheckRegisterRange(SaddlebackR1.L0_CMD_FREQUENCY_SWITCH, 400, 600, "Typical Range 400-600kHz")
        CheckRegisterValue(SaddlebackR1.L0_CMD_POWER_MODE, 3, "Initially always Max Phase Operation")

        CheckRegisterValue(SaddlebackR1.L0_CMD_VOUT_UV_FAULT_RESPONSE, 128, "Typically set to Shutdown")

        ' Dividing by 0.00390625 multiplies by 256. The scaled value is split into a high byte (\
        ' 256) and a low byte (CInt then Mod 256), each written as two hex digits, and the joined
        ' string is parsed back as hex. Because \ binds looser than * and /, it applies to the
        ' whole product. For example, L0_voutCommand = 1.0 gives 230.4, so the high byte is 0 and
        ' the low byte is 230. That yields "&H00E6", which is 230.
        CheckRegisterValue(SaddlebackR1.L0_CMD_POWER_GOOD_ON, CInt("&H" & Hex(0.9 * L0_voutCommand / 0.00390625 \ 256).PadLeft(2, "0"c) & Hex(CInt(0.9 * L0_voutCommand / 0.00390625) Mod 256).PadLeft(2, "0"c)), "Typically 90% of VOUT_COMMAND")
        ' This is the same byte split as the line above with factor 0.8. For example,
        ' L0_voutCommand = 1.0 gives 204.8. The high byte is 0 and CInt rounds the low byte to
        ' 205, so the result is "&H00CD", which is 205.
        CheckRegisterValue(SaddlebackR1.L0_CMD_POWER_GOOD_OFF, CInt("&H" & Hex(0.8 * L0_voutCommand / 0.00390625 \ 256).PadLeft(2, "0"c) & Hex(CInt(0.8 * L0_voutCommand / 0.00390625) Mod 256).PadLeft(2, "0"c)), "Typically 80% of VOUT_COMMAND")

        ' CInt rounds half to even, so an L0_tonRise of 2.5 is expected as 2 and 3.5 as 4. This
        ' call passes an empty note.
        CheckRegisterValue(SaddlebackR1.L0_CMD_TON_MAX_FAULT_LIMIT, CInt(L0_tonRise), "")
        CheckRegisterValue(SaddlebackR1.L0_CMD_TON_MAX_FAULT_RESPONSE, 0, "Usually Ignore Fault")

        ' This uses the byte split from the power-good lines with no percentage factor. For
        ' example, L0_voutCommand = 1.0 scales to 256: the high byte is 1 and the low byte is 0.
        ' That gives "&H0100", which is 256.
        CheckRegisterValue(SaddlebackR1.L0_CMD_VOUT_RESET, CInt("&H" & Hex(L0_voutCommand / 0.00390625 \ 256).PadLeft(2, "0"c) & Hex(CInt(L0_voutCommand / 0.00390625) Mod 256).PadLeft(2, "0"c)), "Usually set to the intial VOUT_COMMAND setting")

    End Sub

End Class
