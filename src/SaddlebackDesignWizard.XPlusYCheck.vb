Partial Public Class SaddlebackDesignWizard
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Checks the two-loop layout with the 5V driver supply monitored. It runs the shared and
    ''' device-wide settings first, then the L0 loop, then the L1 loop. Each call compares one
    ''' register with a fixed value, a range, or a value worked out from the fields above.
    ''' </summary>
    Private Sub CheckXPlusYLoopConfigurationWithVDRVMonitoring()

        'Temp Sense Mode
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.CNFG_TSEN_SEL_MODE_TSEN1, 1, "Set to 1 with TOUT from PS")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.CNFG_TSEN_SEL_MODE_TSEN2, 1, "Set to 1 with TOUT from PS")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.VOUT_FILTER_EN, 1, "Typically 1")

        ' These checks assume VDRV is monitored through VAUX. VAUX_UV_EN, CFG_VAUX_ENABLE, the
        ' VAUX UV thresholds and the VAUX_B/ISNS_VAUX_GAIN pairs of both loops all expect the
        ' monitored setting.
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.VAUX_UV_EN, 1, "Set 1 when monitoring 5V VDRV")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.VCC_UV_EN, 1, "Always 1", True)
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.COMP_PWR_DN_DISABLE, 0, "Always 0", True)
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.POR_SLEEP_MODE_EN, 0, "Always 0", True)
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.VRHOT_MODE, 0, "Typically 0")

        CheckRegisterValue(SaddlebackRegisterList.Saddleback.AVS2PMB_UPDATE_MODE, 0, "Always 0", True)
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.AVS_PAD_OUTPUT_MODE, 1, "Typically 1")

        CheckRegisterValue(SaddlebackRegisterList.Saddleback.D2P_AVS_VDDIO_SEL, 0, "Typically 0")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.AVS_CLK_PULLUP_EN, 0, "Typically 0")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.AVS_MDATA_PULLUP_EN, 1, "Typically 1")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.AVS_SDATA_PULLUP_EN, 1, "Typically 1")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.PMB_MFR_ID, 18770, "Always this value", True)
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.PMB_TIMEOUT_DISABLE, 0, "Enable Timeout", True)
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.PMB_SALERT_DISABLE, 0, "SALERT is Supported", True)

        CheckRegisterValue(SaddlebackRegisterList.Saddleback.AVS_LOCAL_ADDR_1, 0, "Typically 0")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.AVS_LOCAL_ADDR_2, 1, "Typically 1")

        'Power Stage Configuration
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.D2P_PWM_EN_TRI_STATE_BOOST_MOD10, 1, "Typically 1")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.D2P_PWM_EN_TRI_STATE_BOOST_MOD9, 1, "Typically 1")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.D2P_PWM_EN_TRI_STATE_BOOST_MOD8, 1, "Typically 1")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.D2P_PWM_EN_TRI_STATE_BOOST_MOD7, 1, "Typically 1")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.D2P_PWM_EN_TRI_STATE_BOOST_MOD6, 1, "Typically 1")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.D2P_PWM_EN_TRI_STATE_BOOST_MOD15, 1, "Typically 1")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.D2P_PWM_TRI_STATE_1SHOT_DEL, 1, "Typically 1")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.DISABLE_OUTPUT, 0)

        'Current Sense Configuration
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.EN_DELAY_MODE, 0, "Typically set to independent enables")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.CFG_VAUX_ENABLE, 1, "Typically 1 if using VAUXSEN")

        'Output Voltage Configuration & Output Voltage Reference Configuration
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.VAUX_UV_HTH, 144, "Set to 4.5V if monitoring 5V VDRV")
        ' 144 for 4.5V and 128 for 4.0V both come to 32 codes per volt, so the gap between the
        ' high and low threshold is 16 codes, or 0.5V.
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.VAUX_UV_LTH, 128, "Set to 4.0V if monitoring 5V VDRV")

        'Phase Fault Configuration
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.ENABLE_POC_FLAG, 1, "Set to 1 to enable PPCL Flag")

        'Current Monitor Configuration
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.AVS_IOUT_BW, 1, "Typically 5kHz")

        'VID Code Threshold
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.D2P_ENABLE_LVT_THRESH, 0, "Set to TTL Threshold")

        'LDO Configuration
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.D2A_VDAC_VDAC_PD, 0, "Always 0", True)
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.D2A_IMON_VDAC_PD, 0, "Always 0", True)

        'I2C Bus
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.I2C_SCL_DEGLITCH_EN, 1, "Typically 1")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.I2C_SDA_DEGLITCH_EN, 1, "Typically 1")

        'Disable Phase Faults
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.BROTHER_FAULT_EN, 0, "Always 0", True)
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.PHASE_HL_FAULT_EN, 0, "Typically 0", True)
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.PHASE_WEAK_FAULT_EN, 0, "Typically 0", True)

        ''Configure OVP Threshold to Support use with External Vout OVP Comparator
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_RELATIVE_OVP_THRESH_EN, 1, "Set to 1 for tracking OVP", True)
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_RELATIVE_OVP_THRESH, 2, "Typically 150mV")

        ''Configure UVP Threshold to Support use with External Vout UVP Comparator
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_RELATIVE_UVP_THRESH_EN, 1, "Set to 1 for tracking UVP", True)
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_RELATIVE_UVP_THRESH, 3, "Typically 200mV")

        'Output Voltage Scaling
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_DUTYC_ADJ, 3, "Typically 3")

        'Modifies P, I, D, and Pole Settings to Equal L0_TC_OFFSET
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L0_KP, 20, 35, "Typical Range for P setting")
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L0_KI, 26, 30, "Typical Range for I setting")
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L0_KD, 30, 45, "Typical Range for D setting")
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L0_KPOLE1, 3, 5, "Typical Range for Pole1 setting")
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L0_KPOLE2, 3, 5, "Typical Range for Pole2 setting")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_TC_OFFSET, 3, "Typically 3")

        'Sets Minimum Off-Time During Power Save Mode
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L0_DIODE_EMU_PW, 5, 7, "Typical Range")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_DIODE_EMU_THRESH, 5, "Typically 5")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_DE_OFF_TIME_ADJ, 4, "Typically 4")

        'Selects Sensing Inductor DCR or Rdson
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_DCR_SENSE, 0, "Typically using Rdson Sensing")

        'Sets Voltage Difference Across Inductor When Zero Crossing Current is Detected, Load Enters Power Save Battery
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_LE_TH, 5, "Typically 28mV")

        'Sets PSI Overcurrent Limit , This Needs to Be Iterated Upon Until it it Proper
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_CURRENT_LIMIT_I, 3, "Typically 3")

        'Sets Thresholds for Frequency Boost, This Needs to Visboed to Make Sure its stable
        CheckValueOrRange(SaddlebackRegisterList.Saddleback.L0_FC_HTH, 15, 4, 6, "Disable or set to this typ range")

        'Sets Boost Gain in Frequency Boost Mode This Needs to Be Iterated Upon to Make Sure it is Stable
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L0_FC_SHAPE, 2, 4, "Typical Range for VOUT_DROOP = 0 and VOUT_DROOP => 0.254m")

        'Enables OVP/UVP
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_C_COMP_OVP_EN, 1, "Always 1", True)
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_EN_OVP_ON_DISABLE, 1, "Typically 1")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_C_COMP_UVP_EN, 1, "Always 1", True)

        ' Provides Dedicated Pulse Width Circuitry to Compensate for It
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L0_MIN_PULSE_WIDTH, 1, 3, "Typical Range 10-30nsec")

        'This Needs to be Iterated Upon
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L0_V_LIFT, 0, 3, "Typical Range")

        'Sets Dynamic Burst Duration
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L0_DB_DURATION, 0, 3, "Typical Range 1.33-267usec")

        'Setup Loadline Bandwidth and Filtering
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L0_LOADLINE_BW, 7, 26, "Typical Range 240-540kHz")

        'Sets Value of Error Threshold for Frequency Boost, Select Value Not Range
        CheckValueOrRange(SaddlebackRegisterList.Saddleback.L0_ERR_LTH, 0, 10, 14, "Disable or set to this typ range")

        'Sets Slew Rate of Error Loss Upon Entering Frequency Boost
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_FC_SLOPE_TH, 1, "Set to minimum")

        'Sets OC Limit on PHASE
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L0_PSI_OC_LIMIT, 10, 15, "Typical Range 20-30A")

        'ISNS Output Scaling
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_DUTYC_NOM, 6, "Set to Gain = 1 at DC=0.15 (6)", True)
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_ISNS_D_GAIN, 10, "Set to this gain coeff", True)

        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_DIODE_BRAKE, 0, "Typically 0")
        ' The 20 to 28 range against 5A to 7A is 4 codes per amp.
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L0_INDUCTOR_NI_THRESH, 20, 28, "Typically 5A to 7A")

        ' The message allows 0 when VAUXSEN is unused, but this method only accepts the monitored
        ' values (3 and 13 here, 3 and 8 for the second pair).
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_VAUX_B1, 3, "Set to 3 if using VAUXSEN to monitor 5V VDRV to Power Stage, else set to 0", True)
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_ISNS_VAUX_GAIN1, 13, "Set to 13 if using VAUXSEN to monitor 5V VDRV to Power Stage, else set to 0", True)

        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_VAUX_B2, 3, "Set to 3 if using VAUXSEN to monitor 5V VDRV to Power Stage, else set to 0", True)
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_ISNS_VAUX_GAIN2, 8, "Set to 8 if using VAUXSEN to monitor 5V VDRV to Power Stage, else set to 0", True)

        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_BBRK_FREQ_TH, 3, "Set to 469kHz")

        'Iout Output Format Options
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_IOUT_CALC_METHOD, 0, "Always 0", True)

        'Output Current During Start Up and Calibration
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_ISYN_P, 6, "Always 6", True)
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_ISYN_IG_WINDOW, 0, "Always 0", True)
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_ISYN_I, 1, "Always 1", True)

        'Gate Driver Timing
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_PWM_NEG_DLY, 1, "Typical Value")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_PWM_POS_DLY, 1, "Typical Value")

        ' 255 sets all eight bits of the mask.
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_AVS_ALERT_MASK, 255, "Block uncommon MFR Alerts")

        'MFR_CMD0 thru _CMD14
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_CMD_OPERATION, 128, "Typically ON with Vout_command controlled")
        ' 22 is 0x16, which has bits 4, 2 and 1 set and bit 0 clear.
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_CMD_ON_OFF_CONFIG, 22, "Typically: Hardware Enable Used, Soft Stop, Enable Active High")
        ' The raw register value is compared directly with 400 to 600, the same numbers as the kHz
        ' range in the message.
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L0_CMD_FREQUENCY_SWITCH, 400, 600, "Typical Range 400-600kHz")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_CMD_POWER_MODE, 3, "Initially always Max Phase Operation")
        ' 128 is 0x80, so only the top bit is set. The same holds for the UV response below and
        ' for OPERATION above.
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_CMD_VOUT_OV_FAULT_RESPONSE, 128, "Typically set to Shutdown")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_CMD_VOUT_UV_FAULT_RESPONSE, 128, "Typically set to Shutdown")
        'make sure this is a valid value for VNOM
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_CMD_POWER_GOOD_ON, CInt("&H" & Hex(CLng((0.9 * L0_voutCommand) / 0.00390625) \ 256).PadLeft(2, "0"c) & Hex(CLng((0.9 * L0_voutCommand) / 0.00390625) Mod 256).PadLeft(2, "0"c)), "Typically 90% of VOUT_COMMAND")
        ' Same scaling at 80%. For 0.5V, 0.8 * 0.5 * 256 = 102.4 steps, which gives 00 and 66, so
        ' 102 (about 0.398V).
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_CMD_POWER_GOOD_OFF, CInt("&H" & Hex(CLng((0.8 * L0_voutCommand) / 0.00390625) \ 256).PadLeft(2, "0"c) & Hex(CLng((0.8 * L0_voutCommand) / 0.00390625) Mod 256).PadLeft(2, "0"c)), "Typically 80% of VOUT_COMMAND")

        ' CInt rounds half to even, so a start-up time of 2.5 expects 2 and 3.5 expects 4. No
        ' message is passed for this check.
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_CMD_TON_MAX_FAULT_LIMIT, CInt(L0_tonRise))
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_CMD_TON_MAX_FAULT_RESPONSE, 0, "Usually Ignore Fault")
        'make sure this is the value you want for VNOM
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_CMD_VOUT_RESET, CInt("&H" & Hex(CLng(L0_voutCommand / 0.00390625) \ 256).PadLeft(2, "0"c) & Hex(CLng(L0_voutCommand / 0.00390625) Mod 256).PadLeft(2, "0"c)), "Usually set to the intial VOUT_COMMAND setting")


        'Configure OVP Threshold to Support use with External Vout OVP Comparator
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_RELATIVE_OVP_THRESH_EN, 1, "Set to 1 for tracking OVP", True)
        ' From here the L1 checks mirror the L0 checks value for value. Changing an expectation
        ' for one loop leaves the other loop unchanged, so both blocks need the same edit to stay
        ' alike.
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_RELATIVE_OVP_THRESH, 2, "Typically 150mV")

        ''Configure UVP Threshold to Support use with External Vout UVP Comparator
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_RELATIVE_UVP_THRESH_EN, 1, "Set to 1 for tracking UVP", True)
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_RELATIVE_UVP_THRESH, 3, "Typically 200mV")

        'Output Voltage Scaling
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_DUTYC_ADJ, 3, "Typically 3")

        'Modifies P, I, D, and Pole Settings to Equal L1_TC_OFFSET
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L1_KP, 20, 35, "Typical Range for P setting")
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L1_KI, 26, 30, "Typical Range for I setting")
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L1_KD, 30, 45, "Typical Range for D setting")
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L1_KPOLE1, 3, 5, "Typical Range for Pole1 setting")
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L1_KPOLE2, 3, 5, "Typical Range for Pole2 setting")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_TC_OFFSET, 3, "Typically 3")

        'Sets Minimum Off-Time During Power Save Mode
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L1_DIODE_EMU_PW, 5, 7, "Typical Range")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_DIODE_EMU_THRESH, 5, "Typically 5")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_DE_OFF_TIME_ADJ, 4, "Typically 4")

        'Selects Sensing Inductor DCR or Rdson
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_DCR_SENSE, 0, "Typically using Rdson Sensing")

        'Sets Voltage Difference Across Inductor When Zero Crossing Current is Detected, Load Enters Power Save Battery
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_LE_TH, 5, "Typically 28mV")

        'Sets PSI Overcurrent Limit , This Needs to Be Iterated Upon Until it it Proper
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_CURRENT_LIMIT_I, 3, "Typically 3")

        'Sets Thresholds for Frequency Boost, This Needs to Visboed to Make Sure its stable
        CheckValueOrRange(SaddlebackRegisterList.Saddleback.L1_FC_HTH, 15, 4, 6, "Disable or set to this typ range")

        'Sets Boost Gain in Frequency Boost Mode This Needs to Be Iterated Upon to Make Sure it is Stable
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L1_FC_SHAPE, 2, 4, "Typical Range for VOUT_DROOP = 0 and VOUT_DROOP => 0.254m")

        'Enables OVP/UVP
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_C_COMP_OVP_EN, 1, "Always 1", True)
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_EN_OVP_ON_DISABLE, 1, "Typically 1")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_C_COMP_UVP_EN, 1, "Always 1", True)

        ' Provides Dedicated Pulse Width Circuitry to Compensate for It
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L1_MIN_PULSE_WIDTH, 1, 3, "Typical Range 10-30nsec")

        'This Needs to be Iterated Upon
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L1_V_LIFT, 0, 3, "Typical Range")

        'Sets Dynamic Burst Duration
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L1_DB_DURATION, 0, 3, "Typical Range 1.33-267usec")

        'Setup Loadline Bandwidth and Filtering
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L1_LOADLINE_BW, 7, 26, "Typical Range 240-540kHz")

        'Sets Value of Error Threshold for Frequency Boost, Select Value Not Range
        CheckValueOrRange(SaddlebackRegisterList.Saddleback.L1_ERR_LTH, 0, 10, 14, "Disable or set to this typ range")

        'Sets Slew Rate of Error Loss Upon Entering Frequency Boost
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_FC_SLOPE_TH, 1, "Set to minimum")

        'Sets OC Limit on PHASE
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L1_PSI_OC_LIMIT, 10, 15, "Typical Range 20-30A")

        'ISNS Output Scaling
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_DUTYC_NOM, 6, "Set to Gain = 1 at DC=0.15 (6)", True)
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_ISNS_D_GAIN, 10, "Set to this gain coeff", True)

        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_DIODE_BRAKE, 0, "Typically 0")
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L1_INDUCTOR_NI_THRESH, 20, 28, "Typically 5A to 7A")

        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_VAUX_B1, 3, "Set to 3 if using VAUXSEN to monitor 5V VDRV to Power Stage, else set to 0", True)
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_ISNS_VAUX_GAIN1, 13, "Set to 13 if using VAUXSEN to monitor 5V VDRV to Power Stage, else set to 0", True)

        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_VAUX_B2, 3, "Set to 3 if using VAUXSEN to monitor 5V VDRV to Power Stage, else set to 0", True)
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_ISNS_VAUX_GAIN2, 8, "Set to 8 if using VAUXSEN to monitor 5V VDRV to Power Stage, else set to 0", True)

        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_BBRK_FREQ_TH, 3, "Set to 469kHz")

        'Iout Output Format Options
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_IOUT_CALC_METHOD, 0, "Always 0", True)

        'Output Current During Start Up and Calibration
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_ISYN_P, 6, "Always 6", True)
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_ISYN_IG_WINDOW, 0, "Always 0", True)
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_ISYN_I, 1, "Always 1", True)

        'Gate Driver Timing
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_PWM_NEG_DLY, 1, "Typical Value")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_PWM_POS_DLY, 1, "Typical Value")

        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_AVS_ALERT_MASK, 255, "Block uncommon MFR Alerts")

        'MFR_CMD0 thru _CMD14
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_CMD_OPERATION, 128, "Typically ON with Vout_command controlled")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_CMD_ON_OFF_CONFIG, 22, "Typically: Hardware Enable Used, Soft Stop, Enable Active High")
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L1_CMD_FREQUENCY_SWITCH, 400, 600, "Typical Range 400-600kHz")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_CMD_POWER_MODE, 3, "Initially always Max Phase Operation")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_CMD_VOUT_OV_FAULT_RESPONSE, 128, "Typically set to Shutdown")
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_CMD_VOUT_UV_FAULT_RESPONSE, 128, "Typically set to Shutdown")
        'make sure this is a valid value for VNOM
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_CMD_POWER_GOOD_ON, CInt("&H" & Hex(CLng((0.9 * L1_voutCommand) / 0.00390625) \ 256).PadLeft(2, "0"c) & Hex(CLng((0.9 * L1_voutCommand) / 0.00390625) Mod 256).PadLeft(2, "0"c)), "Typically 90% of VOUT_COMMAND")
        ' Same scaling at 80%, applied to L1_voutCommand.
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_CMD_POWER_GOOD_OFF, CInt("&H" & Hex(CLng((0.8 * L1_voutCommand) / 0.00390625) \ 256).PadLeft(2, "0"c) & Hex(CLng((0.8 * L1_voutCommand) / 0.00390625) Mod 256).PadLeft(2, "0"c)), "Typically 80% of VOUT_COMMAND")

        ' Rounds half to even like the L0 check, applied to L1_tonRise. No message is passed here
        ' either.
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_CMD_TON_MAX_FAULT_LIMIT, CInt(L1_tonRise))
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_CMD_TON_MAX_FAULT_RESPONSE, 0, "Usually Ignore Fault")
        'make sure this is the value you want for VNOM
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L1_CMD_VOUT_RESET, CInt("&H" & Hex(CLng(L1_voutCommand / 0.00390625) \ 256).PadLeft(2, "0"c) & Hex(CLng(L1_voutCommand / 0.00390625) Mod 256).PadLeft(2, "0"c)), "Usually set to the intial VOUT_COMMAND setting")
    End Sub

End Class
