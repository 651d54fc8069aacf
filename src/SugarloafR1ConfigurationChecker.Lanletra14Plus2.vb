' Validates a device's register settings against one fixed profile, with fourteen phases on LOOP_1
' and two on LOOP_2, by calling single-value, two-value and range check helpers once per register
' in a straight sequence. Nothing branches and no call depends on an earlier call's outcome, so
' each register is judged on its own. Rules that tie registers together, such as those naming
' package_config or device_personality, live only in the reason text. Every call passes False as
' its last argument. The sequence covers global settings, then per-phase entries for phases 1 to
' 16 and protection settings, then two loop blocks that mirror each other except for a few bounds.
Imports OpenPOWERDotNET

Partial Public Class SugarloafR1ConfigurationChecker
    Inherits Form

    ''' <summary>
    ''' Checks each register against the fourteen plus two LANLETRA SVI2 profile. Each call passes a
    ''' register ID, then an expected value, two accepted values or inclusive bounds, then the text
    ''' shown as the reason. Main configuration registers come first, then loop L0, then loop L1.
    ''' </summary>
    Private Sub CheckLANLETRA_SVI2_14Plus2()

        'Main Configuration Registers

        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.LANLETRA_ACK_SUPPORTED, 1, "set to 1 to enable ACK support", False)
        ' The later EN_DELAY_MODE and EN_DELAY_TIME expectations are written for this personality
        ' value of 1. If a profile needs another personality, all three expectations have to
        ' change together, because no call here links them.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.DEVICE_PERSONALITY, 1, "Set '1' for LANLETRA SVI2 mode", False)
        ' The package_config conditions named in this text and the next one are not read by any
        ' call in this method. Each check reads only its own register, so a device can pass this
        ' line whatever package_config holds.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.WARN1_SRC_SEL, 2, "both loops can assert OC_WARN1, package_config [3] must = 0", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.WARN2_SRC_SEL, 1, "loop2 asserts OC_WARN2, package_config[4] must = 0", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.ALLOW_MERGE, 1, "enable pulse merge", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.OVER_TEMP_HYS, 0, "8C hysterisis ", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.I2C_SCL_DEGLITCH_EN, 1, "Recommended value", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.I2C_SDA_DEGLITCH_EN, 1, "Recommended value", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.I2C_REDUCED_DELAY, 0, "Recommended value", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.I2C_ADD_DOUT_HOLD, 0, "Recommended value", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.I2C_ADD_DIN_HOLD, 0, "Recommended value", False)
        ' Several texts, here and at the next, SVI_LOCAL_ADDR_MAP and VIN_DIV_MODE checks,
        ' describe the value that differs from the expected one rather than the expected one
        ' itself. Keep that wording in mind when editing either the number or the text.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.I2C_USE_ADDR_OFFSET, 1, "if 0, warn user that address offset is disable", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.PMB_NO_CML_ON_BUS_SCAN, 1, "if 0, recommend 1 to prevent CML faults for too short commands", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.PMB_TIMEOUT_DISABLE, 0, "set to 0", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.PMB_PEC_MODE, 0, "Recommended value", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.SVI_LOCAL_ADDR_MAP, 0, "if 1, warn user that loop1 is set to domain 2", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.AVS_IOUT_BW, 2, "7.5KHz filter band width", False)
        ' This is the only two-value check in the method. Codes 2 and 3 pair, in order, with the
        ' 1.5 V and 1.8 V levels in the text, so either VDDIO level passes and every other code
        ' does not.
        CheckRegisterValues(SugarloafR1RegisterList.SugarloafR1.AVS_VDDIO_SEL, 2, 3, "Typical VDDIO is 1.5V or 1.8V for SVI2", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.AVS_CLK_HALF_DRV_EN, 1, "enable half drive", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.AVS_DATA_HALF_DRV_EN, 1, "enable half drive", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.AVS_TCO_DELAY_MODE, 0, "do not use delay", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.AVS_CLK_PULLUP_EN, 1, "enable weak pull up", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.AVS_MDATA_PULLUP_EN, 1, "enable weak pull up", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.AVS_SDATA_PULLUP_EN, 1, "enable weak pull up", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.AVS_GLITCH_EATER_DEL, 1, "set delay = 2.4nsec", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.AVS_PAD_OUTPUT_MODE, 1, "set to NMOS pull up with VDDIO < 3.3V", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.AVS_DELAY_SKEW, 0, "set to 0.56nsec", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.AVS_FILTER_CORNER, 1, "set to 1.4nsec", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.WARN1_ASSERT_DURATION, 0, "0usec de-assertion delay", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.WARN2_ASSERT_DURATION, 0, "0usec de-assertion delay", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.SVI_TIMEOUT_VALUE, 6, "1usec time out", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.VIN_DIV_MODE, 0, "if 1, warn user that VIN divider must be 1/22 ", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.EN_IOUT_OC_ON_CAT_FAULT, 0, "must be 0 if package_config[3] = 0", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.VCPU_HIGH_RELEASE_EN, 1, "enable LSFET off before 0V", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.GLOBAL_FAULT_EN, 0, "only shutdown faulted loop", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.ENABLE_POC_FLAG, 1, "enable PMBUS reporting of phase OC", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.AUTO_LOW_POWER_EN, 0, "do not enable automatic diode emulation", False)
        ' The expected 0 matches the text's condition because both phase-count maxima further down
        ' are expected to be non-zero, at 14 and 2. A profile that allows either loop zero phases
        ' would have to revisit this expectation by hand.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.DISABLE_OUTPUT, 0, "must be 0 if loop_1_phase_active_max and loop_2_phase_active_max are both not 0", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.VAUX_UV_EN, 1, "Set to 1 with VAUXSEN enabled", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.VCC_UV_EN, 1, "enable 3.3V low shutdown", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.FIXED_OVP_THRESH, 1, "start up OVP = 1.2V", False)
        ' The on and off thresholds follow one scale: 144 gives 4.5 V and 128 gives 4.0 V, which
        ' is 31.25 mV per code (4.5 / 144 = 4.0 / 128). The 16-code gap gives 0.5 V of hysteresis,
        ' and this high threshold stays above the low one below it.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.VAUX_UV_HTH, 144, "VAUX on = 4.5V", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.VAUX_UV_LTH, 128, "VAUX off = 4.0V", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.BCC_TIME, 0, "to to 0 with VOUT less than 1.5V", False)
        ' This is the first range check, and the bounds are inclusive, so 3, 4 and 5 all pass. The
        ' package_config[4] condition in the text again sits outside anything this call reads.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.IMON_MAX_CODE, 3, 5, "2.55V = 1024A if package_config[4] = 1", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.FAST_PB_UPDATE, 1, "4 KHZ update rate for LSPBAL", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.TELEMETRY_BW, 7, "PMBUS telemtry filter BW = 269Hz", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.DELAY_VRHOT, 0, "do not delay VR_HOT# response", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.VRHOT_MODE, 1, "assert on VR_HOT and I_CRIT", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.D2P_PWM_TRI_STATE_1SHOT_DEL, 3, "set to 25nsec", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.D2A_IMON_VDAC_PD, 0, "do not power down IMON DAC with IMON enabled ", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.D2A_ISNS_AFE_EN_3MHZ_FILT, 0, "use 8MHz filter", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.D2A_POR_SLEEP_MODE_EN, 0, "do not enable sleep mode", False)
        ' The two boost registers take very different values. 255 has all eight bits set, which
        ' fits one bit per output for the PWM9 to 16 named in the next text; this register, for
        ' PWM1 to 8, expects only 1.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.D2P_PWM_EN_TRI_STATE_BOOST_MOD1_8, 1, "enable tri-state boost on PWM1 to 8", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.D2P_PWM_EN_TRI_STATE_BOOST_MOD9PLUS, 255, "enable tri-state boost on PWM9 to 16", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.LVT_THRESH_I2C, 0, "set threshold to TTL", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.LVT_THRESH_AVS, 1, "set SVI2 thresh to LVT", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.LVT_THRESH_ENABLE, 0, "set threshold to TTL", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.LVT_THRESH_EN2_PWROK, 1, "set threshold to LVT", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.LVT_THRESH_OTHERS, 0, "set threshold to TTL", False)
        ' The pulse-count code reads as the allowed pulses minus two. This code of 0 is shown as 2
        ' pulses, and the LOOP_2 code of 2 is shown as 4 pulses.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.LOOP_1_MAX_PULSE_CNT, 0, "allow 2 pulses", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.LOOP_2_MAX_PULSE_CNT, 2, "allow 4 pulses", False)
        ' The PS1 codes read as phases minus one, so 0 means one phase in low power. The maxima of
        ' 14 and 2 add up to the sixteen phases that give the profile its name and that the
        ' per-phase blocks below cover.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.LOOP_1_PHASE_ACTIVE_PS1, 0, "1 phase in low power mode", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.LOOP_1_PHASE_ACTIVE_MAX, 14, "14 phases", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.LOOP_2_PHASE_ACTIVE_PS1, 0, "1 phase in low power mode", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.LOOP_2_PHASE_ACTIVE_MAX, 2, "2 phases", False)

        ' Gain is checked for every phase slot from 1 to 16, the full 14 + 2 phase count from the
        ' maxima above. The lines differ only in register ID, so a profile with a different phase
        ' total would need lines added or removed here.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.ISNS_GAIN_USER_PHASE_1, 0, "should be set to 0 with Voyager PS", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.ISNS_GAIN_USER_PHASE_2, 0, "should be set to 0 with Voyager PS", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.ISNS_GAIN_USER_PHASE_3, 0, "should be set to 0 with Voyager PS", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.ISNS_GAIN_USER_PHASE_4, 0, "should be set to 0 with Voyager PS", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.ISNS_GAIN_USER_PHASE_5, 0, "should be set to 0 with Voyager PS", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.ISNS_GAIN_USER_PHASE_6, 0, "should be set to 0 with Voyager PS", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.ISNS_GAIN_USER_PHASE_7, 0, "should be set to 0 with Voyager PS", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.ISNS_GAIN_USER_PHASE_8, 0, "should be set to 0 with Voyager PS", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.ISNS_GAIN_USER_PHASE_9, 0, "should be set to 0 with Voyager PS", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.ISNS_GAIN_USER_PHASE_10, 0, "should be set to 0 with Voyager PS", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.ISNS_GAIN_USER_PHASE_11, 0, "should be set to 0 with Voyager PS", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.ISNS_GAIN_USER_PHASE_12, 0, "should be set to 0 with Voyager PS", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.ISNS_GAIN_USER_PHASE_13, 0, "should be set to 0 with Voyager PS", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.ISNS_GAIN_USER_PHASE_14, 0, "should be set to 0 with Voyager PS", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.ISNS_GAIN_USER_PHASE_15, 0, "should be set to 0 with Voyager PS", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.ISNS_GAIN_USER_PHASE_16, 0, "should be set to 0 with Voyager PS", False)

        ' The current offset is held at 2 on all sixteen phase slots, mirroring the gain block
        ' just above. Both blocks are tied to the same power stage named in their texts.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.PH1_CURRENT_OFFSET, 2, "should be set to 2 with Voyager PS", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.PH2_CURRENT_OFFSET, 2, "should be set to 2 with Voyager PS", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.PH3_CURRENT_OFFSET, 2, "should be set to 2 with Voyager PS", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.PH4_CURRENT_OFFSET, 2, "should be set to 2 with Voyager PS", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.PH5_CURRENT_OFFSET, 2, "should be set to 2 with Voyager PS", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.PH6_CURRENT_OFFSET, 2, "should be set to 2 with Voyager PS", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.PH7_CURRENT_OFFSET, 2, "should be set to 2 with Voyager PS", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.PH8_CURRENT_OFFSET, 2, "should be set to 2 with Voyager PS", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.PH9_CURRENT_OFFSET, 2, "should be set to 2 with Voyager PS", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.PH10_CURRENT_OFFSET, 2, "should be set to 2 with Voyager PS", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.PH11_CURRENT_OFFSET, 2, "should be set to 2 with Voyager PS", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.PH12_CURRENT_OFFSET, 2, "should be set to 2 with Voyager PS", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.PH13_CURRENT_OFFSET, 2, "should be set to 2 with Voyager PS", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.PH14_CURRENT_OFFSET, 2, "should be set to 2 with Voyager PS", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.PH15_CURRENT_OFFSET, 2, "should be set to 2 with Voyager PS", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.PH16_CURRENT_OFFSET, 2, "should be set to 2 with Voyager PS", False)

        ' This pair relies on the DEVICE_PERSONALITY expectation near the top of the method. The
        ' tie appears only in the text; no call compares the two registers.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.EN_DELAY_MODE, 1, "must be 1 with device_personality = 1", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.EN_DELAY_TIME, 0, "must be 0 with device_personality = 1", False)
        ' All four protect settings are expected to be 0. The texts mark them as unused in this
        ' profile, so any non-zero value fails its check.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.WRITE_PROTECT_MODE, 0, "typically set to 0, not used", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.READ_PROTECT_MODE, 0, "typically set to 0, not used", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.WRITE_PROTECT_SECTION, 0, "typically set to 0, not used", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.READ_PROTECT_SECTION, 0, "typically set to 0, not used", False)

        ' Loop registers

        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_C_COMP_OVP_EN, 1, "enable comparator, required for relative OVP", False)
        ' Each comparator-enable check pairs with a relative threshold enable below that the texts
        ' say requires it. Both members of each pair are expected to be 1, so the profile stays
        ' consistent only if they change together.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_C_COMP_UVP_EN, 1, "enable comparator, required for relative UVP", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_DR_BLADE_MODE, 0, "no DR_BLADE", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_LSPB_EN, 1, "enable Low speed phase balance", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_TSEN_FAULT_EN, 1, "enable shut down", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_TSEN_FAULT_RESPONSE, 1, "response per OCP response", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_ERR_LTH, 6, 12, "recommended range is 36 to 48mV", False)
        ' The text pairs 2 to 4 with 20 to 40 ns, which is 10 ns per step. The same step fits the
        ' PWM_POS_DLY expectation of 2 read as 20 ns further down.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_MIN_PULSE_WIDTH, 2, 4, "Recommended range is 20 to 40 nsec", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_RELATIVE_OVP_THRESH_EN, 1, "Enable relative OVP, c_comp_ovp_en must be 1 ", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_RELATIVE_OVP_THRESH, 2, 7, "recommended range is 100mV to 400mV", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_RELATIVE_UVP_THRESH_EN, 1, "Enable relative UVP, c_comp_uvp_en must be 1 ", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_RELATIVE_UVP_THRESH, 2, 7, "recommended range is 100mV to 400mV", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_EN_OVP_ON_DISABLE, 1, "enable OVP with VR disabled", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_PSI_OC_EN, 0, "add phases, do not OCP", False)
        ' The text pairs 10 to 15 with 20 to 30 A, which is 2 A per step; for example, 12 gives 24
        ' A. The L1 block uses the same bounds.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_PSI_OC_LIMIT, 10, 15, "recommended range is 20A to 30A ", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_PI_FAULT_EN, 1, "enable phase fault", False)
        ' This current threshold is checked only in the L0 block; the L1 block has no matching
        ' line.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_LSPB_ITH, 0, "1A threshold", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_IOUT_OC_FAULT_RESP_DLY, 0, "do not delay OC response", False)
        ' The text pairs 100 to 150 with 50 to 75 A, which is 0.5 A per step; for example, 120
        ' gives 60 A. Both loops use these bounds.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_PHASE_CURRENT_LIMIT, 100, 150, "recommended range is 50A to 75A ", False)
        ' The proportional gain range starts at 60 here, while the L1 block accepts values from
        ' 50. The KI and KD ranges are the same in both loops.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_KP, 60, 90, "normal range is 60 to 90 dec ", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_KI, 50, 70, "normal range is 50 to 70 dec ", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_KD, 95, 127, "normal range is 95 to 127 dec ", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_KPOLE1, 2, 6, "normal range is 2 to 6", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_KPOLE2, 2, 6, "normal range is 2 to 6", False)
        ' L0 expects the 2x setting at 1 and L1 expects 0. The texts tie the choice to how much
        ' output capacitance each loop has, so the expectation follows that hardware.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_DIODE_EMU_X2, 1, "enable 2x with large C_OUT", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_DIODE_EMU_PW, 4, 6, "normal range is 4 to 6", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_DIODE_EMU_THRESH, 0, 2, "normal range is 0 to 2", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_DE_OFF_TIME_ADJ, 1, "set 62ns", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_FC_ENTRY_SLOPE_TH, 1, "use 1 for best ATA performance", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_FC_SHAPE, 3, 5, "normal range is 3 to 5", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_FC_P, 8, 16, "normal range is 8 to 16 dec", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_FC_D, 8, 12, "normal range is 8 to 12 dec", False)
        ' The text pairs 4 to 8 with 16 to 32 mV, which is 4 mV per step. With the same step, exit
        ' bounds 1 to 6 give 4 to 24 mV and HSPB_ERR_TH codes 3 and 4 give 12 and 16 mV. Entry and
        ' exit are checked on their own, so the "same or 1 less" relation in the next text is not
        ' tested: entry 8 with exit 1 passes both ranges.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_FC_ENTRY_ERR_TH, 4, 8, "normal range is 16 to 32 mV", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_FC_EXIT_ERR_TH, 1, 6, "normal range is 4 to 24 mV,  should be same as or 1 less than entry_err value", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_FC_EXIT_SLOPE_TH, 0, "use 0 for best ATA performance", False)
        ' L0 accepts only 2, which the text reads as 94 kHz. L1 accepts 1 or 2, which its text
        ' reads as 47 or 94 kHz, so each step doubles the frequency.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_HSPB_FREQ_TH, 2, "enable HSPB with load rep rate above or 94 KHz", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_HSPB_ERR_TH, 3, 4, "enable HSPB with error voltage = 12mv or 16mV", False)
        ' L0 accepts 5 to 10 here and 3 or 4 for the error threshold above. L1 fixes both, at 10
        ' and 4.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_HSPB_THRESH, 5, 10, "typically between 5 to 10A", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_HSPB_ENTER_LATENCY, 0, "enter HSPB with 0 nsec delay", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_HSPB_EXIT_LATENCY, 7, "delay HSPB exit 2.3usec  ", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_LE_TH, 3, "set DE exit threshold to 20mV", False)
        ' The body brake duration range goes up to 4 here but only up to 3 in the L1 block.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_DB_DURATION, 1, 4, "set the body brake duration  ", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_BBRK_FREQ_TH, 3, "stop body brake with load rep rate > 230KHz ", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_V_LIFT, 0, "do not add temporary offset to VOUT", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_LIMIT_FC, 0, "stop ATA with load rep rate > bbrk_freq_th ", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_LIMIT_OVERSHOOT, 1, "stop overshoot with load rep rate > bbrk_freq_th ", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_REDUCE_DVID_SPEED, 0, "do not reduce DVID speed", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_DVID_BODY_BRAKE_DELAY, 3, "disable body brake for 2usec after DVID up", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_CLEAR_VID_DIRECT_ON_0V_VID, 0, "do not clear gamer command with 0V SVI2 command", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_VID_DECAY_MODE, 1, "decay with PSI0 or PSI1 command", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_DVID_DELAY, 1, 4, "set delay to at least 1.3usec", False)
        ' The inclusive lower bound of 16 already rejects the 0 that the text warns against, so no
        ' separate zero check is needed.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_MAX_PW, 16, 32, "do not set to 0", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_VBOOT, 0, "set VBOOT with SVC and SVD", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_DUTYC_NOM, 6, "should be 6 for Voyager PS", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_ISNS_HCR_SENSE, 0, "set to 0 for non-VoyagerHC PS", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_ISNS_AFE_ATTENUATION_ENABLE, 0, "set to 0 for non-VoyagerHC PS", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_ISNS_D_GAIN, 11, "set gain to 11 for Voyager PS", False)
        ' Both boundaries and both VAUX gains are fixed for the named power stage. The same four
        ' values (4, 8, 3, 1) appear in the L1 block, so a power-stage change means editing both
        ' loops.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_VAUX_B1, 4, "set lower boundary to 5V for Voyager PS", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_ISNS_VAUX_GAIN1, 8, "gain set to 8  for Voyager PS", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_VAUX_B2, 3, "set upper boundary to 5V  for Voyager PS", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_ISNS_VAUX_GAIN2, 1, "gain set to 1  for Voyager PS", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_IIN_PER_PHASE_OFFSET, 0, 4, "normal range is 0 to 4 dec", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_IIN_FIXED_OFFSET, 0, 4, "normal range is 0 to 4 dec", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_ISYN_P, 6, "set a gain of 6 for the emulated current ", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_ISYN_IG_WINDOW, 2, "set the ignore window to 320nsec", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_ISYN_I, 2, "set the I term to 2", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_IOUT_CALC_METHOD, 0, "measured current except short off times", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_PWM_NEG_DLY, 0, "0 nsec fall edge delay to cal emulated current", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_PWM_POS_DLY, 2, "20 nsec rise edge delay to cal emulated current", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_LOADLINE_BW, 8, 12, "normal range for load line BW ", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_DUTYC_ADJ, 0, 4, "typically set to 2 ", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_VMAX_VALUE, 10, 15, "typically set to 15 ", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_ICC_MAX, 50, 1023, "typically set between 255 and 1023A", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_TC_OFFSET, 0, "set offset to 0", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_TEMPERATURE_OFFSET, 0, "set offset to 0", False)
        ' The text pairs 12 to 24 with 3 to 6 A, which is 0.25 A per step; for example, 16 gives 4
        ' A.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_INDUCTOR_NI_THRESH, 12, 24, "typical range is 3 to 6A", False)
        ' Because the register is a reciprocal, the bounds run opposite to the inductance: 106
        ' pairs with 200 nH and 213 with 100 nH. The products, about 21,200 and 21,300, are nearly
        ' equal, so code × nH stays close to that constant.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_INDUCTANCE_RECIPROCAL, 106, 213, "typical range is 100nH to 200nH", False)
        ' This check exists only in the L0 block; L1 has no DVID_CAP_UP line.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_DVID_CAP_UP, 25, 80, "typical range", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_SVID_FINE_OFFSET, 0, "set toffset to 0", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_SVID_VOUT_OFFSET, 0, "set offset to 0", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_SVT_IOUT_SCALE, 0, "set IOUT scaling to 100% (no scaling)", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_SVI_IOUT_OC_FAULT_LIMIT, 50, 511, "set slow OCP between 50A and 1022A", False)
        ' These bounds read as PMBus LINEAR11 words, with a 5-bit signed exponent over an 11-bit
        ' mantissa. 59400 is 0xE808, exponent −3 and mantissa 8, giving 1.0. 59552 is 0xE8A0,
        ' mantissa 160, giving 20.0. The 7.5 mV/µs in the text is mantissa 60, or 59452, which
        ' lies inside the range.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_CMD_VOUT_TRANSITION_RATE, 59400, 59552, "set to 7.5mV/usec for SVI2 apps", False)
        ' With the same encoding, 61472 is 0xF020: exponent −2 and mantissa 32, giving 8 V. 61480
        ' has mantissa 40, giving 10 V, and 61464 on the next line has mantissa 24, giving 6 V.
        ' All three match their texts.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_CMD_VIN_ON, 61472, 61480, "normal range is 8V to 10V", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_CMD_VIN_OFF, 61464, 61472, "normal range is 6V to 8V", False)
        ' 192 is 0xC0, a byte with only bits 7 and 6 set. In the PMBus fault-response byte, those
        ' two bits select a shutdown, and the zero lower bits select no retries and no delay.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_CMD_IOUT_OC_FAULT_RESPONSE, 192, "Recommended OCP fault response: Shutdown", False)
        ' Here the exponent is −4: 57552 is 0xE0D0, mantissa 208, and 208 / 16 gives 13 V. 57584
        ' has mantissa 240, giving 15 V.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_CMD_VIN_OV_FAULT_LIMIT, 57552, 57584, "normal range is 13V to 15V", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_CMD_VOUT_DROOP, 0, 26, "Standard loadline range for LANLETRA application", False)
        ' The text gives these bounds in kHz, so 500 to 1000 covers 500 kHz to 1 MHz inclusive.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_CMD_FREQUENCY_SWITCH, 500, 1000, "typical range is 500K to 1MHz", False)

        ' The L1 block repeats L0's checks in almost the same order. It differs in a few bounds:
        ' ERR_LTH starts at 8, KP starts at 50, DIODE_EMU_X2 is 0, FC_EXIT_ERR_TH runs 0 to 7, and
        ' LIMIT_FC is 1. It also adds two decay-mode checks, and it has no LSPB_ITH or DVID_CAP_UP
        ' line.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_C_COMP_OVP_EN, 1, "enable comparator, required for relative OVP", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_C_COMP_UVP_EN, 1, "enable comparator, required for relative UVP", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_DR_BLADE_MODE, 0, "no DR_BLADE", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_LSPB_EN, 1, "enable Low speed phase balance", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_TSEN_FAULT_EN, 1, "enable shut down", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_TSEN_FAULT_RESPONSE, 1, "response per OCP response", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L1_ERR_LTH, 8, 12, "recommended range is 36 to 48mV", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L1_MIN_PULSE_WIDTH, 2, 4, "Recommended range is 20 to 40 nsec", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_RELATIVE_OVP_THRESH_EN, 1, "Enable relative OVP, c_comp_ovp_en must be 1 ", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L1_RELATIVE_OVP_THRESH, 2, 7, "recommended range is 100mV to 400mV", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_RELATIVE_UVP_THRESH_EN, 1, "Enable relative UVP, c_comp_uvp_en must be 1 ", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L1_RELATIVE_UVP_THRESH, 2, 7, "recommended range is 100mV to 400mV", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_EN_OVP_ON_DISABLE, 1, "enable OVP with VR disabled", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_PSI_OC_EN, 0, "add phases, do not OCP", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L1_PSI_OC_LIMIT, 10, 15, "recommended range is 20A to 30A ", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_PI_FAULT_EN, 1, "enable phase fault", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_IOUT_OC_FAULT_RESP_DLY, 0, "do not delay OC response", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L1_PHASE_CURRENT_LIMIT, 100, 150, "recommended range is 50A to 75A ", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L1_KP, 50, 90, "normal range is 50 to 90 dec ", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L1_KI, 50, 70, "normal range is 50 to 70 dec ", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L1_KD, 95, 127, "normal range is 95 to 127 dec ", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L1_KPOLE1, 2, 6, "normal range is 2 to 6", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L1_KPOLE2, 2, 6, "normal range is 2 to 6", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_DIODE_EMU_X2, 0, "set to 0 with less COUT", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L1_DIODE_EMU_PW, 4, 6, "normal range is 4 to 6", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L1_DIODE_EMU_THRESH, 0, 2, "normal range is 0 to 2", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_DE_OFF_TIME_ADJ, 1, "set 62ns ", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_FC_ENTRY_SLOPE_TH, 1, "use 1 for best ATA performance", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L1_FC_SHAPE, 3, 5, "normal range is 3 to 5", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L1_FC_P, 8, 16, "normal range is 8 to 16 dec", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L1_FC_D, 8, 12, "normal range is 8 to 12 dec", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L1_FC_ENTRY_ERR_TH, 4, 8, "normal range is 16 to 32 mV", False)
        ' At 4 mV per step, 0 to 7 covers 0 to 28 mV, wider at both ends than L0's 1 to 6.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L1_FC_EXIT_ERR_TH, 0, 7, "normal range is 0 to 28 mV,  should be same as or 1 less than entry_err value", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_FC_EXIT_SLOPE_TH, 0, "use 0 for best ATA performance", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L1_HSPB_FREQ_TH, 1, 2, "enable HSPB with load rep rate above 47 or 94 KHz", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_HSPB_ERR_TH, 4, "enable HSPB with error voltage = 16mV", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_HSPB_THRESH, 10, "enable HSPB with phase current delta = 10A", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_HSPB_ENTER_LATENCY, 0, "enter HSPB with 0 nsec delay", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_HSPB_EXIT_LATENCY, 7, "delay HSPB exit 2.3usec  ", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_LE_TH, 3, "set DE exit threshold to 20mV", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L1_DB_DURATION, 1, 3, "set the body brake duration  ", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_BBRK_FREQ_TH, 3, "stop body brake with load rep rate > 230KHz ", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_V_LIFT, 0, "do not add temporary offset to VOUT", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_LIMIT_FC, 1, "stop ATA with load rep rate > bbrk_freq_th ", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_LIMIT_OVERSHOOT, 1, "stop overshoot with load rep rate > bbrk_freq_th ", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_REDUCE_DVID_SPEED, 0, "do not reduce DVID speed", False)
        ' NEVER_DECAY_DOWN, expected 1, and ALWAYS_DECAY_DOWN, expected 0, further down, are
        ' checked only for L1. Both show the same text.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_NEVER_DECAY_DOWN, 1, "do not decay down in all modes", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_DVID_BODY_BRAKE_DELAY, 3, "disable body brake for 2usec after DVID up", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_CLEAR_VID_DIRECT_ON_0V_VID, 0, "do not clear gamer command with 0V SVI2 command", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_ALWAYS_DECAY_DOWN, 0, "do not decay down in all modes", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_VID_DECAY_MODE, 1, "decay with PSI0 or PSI1 command", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L1_DVID_DELAY, 1, 4, "set delay to at least 1.3usec", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L1_MAX_PW, 16, 32, "do not set to 0", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_VBOOT, 0, "set VBOOT with SVC and SVD", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_DUTYC_NOM, 6, "should be 6 for Vorager PS", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_ISNS_HCR_SENSE, 0, "set to 0 for non-VoyagerHC PS", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_ISNS_AFE_ATTENUATION_ENABLE, 0, "set to 0 for non-VoyagerHC PS", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_ISNS_D_GAIN, 11, "set gain to 11 for Voyager PS", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_VAUX_B1, 4, "set lower boundary to 5V for Voyager PS", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_ISNS_VAUX_GAIN1, 8, "gain set to 8  for Voyager PS", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_VAUX_B2, 3, "set upper boundary to 5V  for Voyager PS", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_ISNS_VAUX_GAIN2, 1, "gain set to 1  for Voyager PS", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L1_IIN_PER_PHASE_OFFSET, 0, 4, "normal range is 0 to 4 dec", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L1_IIN_FIXED_OFFSET, 0, 4, "normal range is 0 to 4 dec", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_ISYN_P, 6, "set a gain of 6 for the emulated current ", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_ISYN_IG_WINDOW, 2, "set the ignore window to 320nsec", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_ISYN_I, 2, "set the I term to 2", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_IOUT_CALC_METHOD, 0, "measured current except short off times", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_PWM_NEG_DLY, 0, "0 nsec fall edge delay to cal emulated current", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_PWM_POS_DLY, 2, "20 nsec rise edge delay to cal emulated current", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L1_LOADLINE_BW, 8, 12, "normal range for load line BW ", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L1_DUTYC_ADJ, 0, 4, "typically set to 2 ", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L1_VMAX_VALUE, 10, 15, "typically set to 15 ", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L1_ICC_MAX, 50, 1023, "typically set between 50 and 1023A", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_TC_OFFSET, 0, "set offset to 0", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_TEMPERATURE_OFFSET, 0, "set offset to 0", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L1_INDUCTOR_NI_THRESH, 12, 24, "typical range is 3 to 6A", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L1_INDUCTANCE_RECIPROCAL, 106, 213, "typical range is 100nH to 200nH", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_SVID_FINE_OFFSET, 0, "set offset to 0", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_SVID_VOUT_OFFSET, 0, "set offset to 0", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_SVT_IOUT_SCALE, 0, "set IOUT scaling to 100% (no scaling)", False)
        ' The text pairs 50 to 250 with 100 to 500 A, which is 2 A per step; for example, 150
        ' gives 300 A. The upper bound is well below L0's 511.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L1_SVI_IOUT_OC_FAULT_LIMIT, 50, 250, "set slow OCP between 100A and 500A", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L1_CMD_VOUT_TRANSITION_RATE, 59400, 59552, "typically set to 7.5mV/usec for SVI2 apps", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L1_CMD_VIN_ON, 61472, 61480, "normal range is 8V to 10V", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L1_CMD_VIN_OFF, 61464, 61472, "normal range is 6V to 8V", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_CMD_IOUT_OC_FAULT_RESPONSE, 192, "Recommended OCP fault response: Shutdown", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L1_CMD_VIN_OV_FAULT_LIMIT, 57552, 57584, "normal range is 13V to 15V", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L1_CMD_VOUT_DROOP, 0, 26, "typical load line range for LANLETRA applications", False)
        ' This is the last check; the method returns after it with no summary step, so any overall
        ' result must come from whatever the check helpers record.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L1_CMD_FREQUENCY_SWITCH, 500, 1000, "typical range is 500K to 1MHz", False)

    End Sub

End Class
