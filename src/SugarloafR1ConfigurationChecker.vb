' Audits a device's register settings against one fixed recommended configuration. A single
' private method of the form makes a flat run of checking calls. Each call names one register and
' gives an expected value (or two values, or a low and high bound), a message and False. Nothing
' here reads or writes shared state, and no call's result feeds another, so each check can be
' edited on its own. Links between registers appear only in the message strings, where several
' expectations depend on values checked elsewhere in the same method.
Option Strict On

Partial Public Class SugarloafR1ConfigurationChecker
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes no arguments and returns nothing. Every expectation is a literal, so changing the
    ''' recommended configuration means editing constants here. Three call shapes are used:
    ''' CheckRegisterValue with one expected value, CheckRegisterRange with two bounds, and
    ''' CheckRegisterValues with two values, which appears once. The final Boolean is False in every
    ''' call in this method.
    ''' </summary>
    Private Sub CheckLANLETRA_SVI2_14Plus0()

        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.LANLETRA_ACK_SUPPORTED, 1, "set to 1 to enable ACK support", False)
        ' The expected personality of 1 is the condition named by the EN_DELAY_MODE and
        ' EN_DELAY_TIME messages further down, so those two expectations depend on this one.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.DEVICE_PERSONALITY, 1, "Set '1' for LANLETRA SVI2 mode", False)

        ' The WARN1 message and the EN_IOUT_OC_ON_CAT_FAULT message both assume package_config bit
        ' 3 is 0. That bit appears only in message text; no call in this method compares it.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.WARN1_SRC_SEL, 2, "both loops can assert OC_WARN1, package_config [3] must = 0", False)
        ' WARN2's message rests on package_config bit 4 being 0, again stated only as text.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.WARN2_SRC_SEL, 1, "loop2 asserts OC_WARN2, package_config[4] must = 0", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.ALLOW_MERGE, 1, "enable pulse merge", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.OVER_TEMP_HYS, 0, "8C hysterisis ", False)
        ' In the I2C and PMBus group, several messages call the value recommended rather than
        ' required: deglitch on both lines, and no reduced delay or added hold.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.I2C_SCL_DEGLITCH_EN, 1, "Recommended value", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.I2C_SDA_DEGLITCH_EN, 1, "Recommended value", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.I2C_REDUCED_DELAY, 0, "Recommended value", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.I2C_ADD_DOUT_HOLD, 0, "Recommended value", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.I2C_ADD_DIN_HOLD, 0, "Recommended value", False)
        ' These two messages describe what to tell the user when the register reads 0, the
        ' opposite of the expected 1.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.I2C_USE_ADDR_OFFSET, 1, "if 0, warn user that address offset is disable", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.PMB_NO_CML_ON_BUS_SCAN, 1, "if 0, recommend 1 to prevent CML faults for too short commands", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.PMB_TIMEOUT_DISABLE, 0, "set to 0", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.PMB_PEC_MODE, 0, "Recommended value", False)

        ' Expects 0; the message covers the other case, 1, where loop1 is mapped to domain 2.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.SVI_LOCAL_ADDR_MAP, 0, "if 1, warn user that loop1 is set to domain 2", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.AVS_IOUT_BW, 2, "7.5KHz filter band width", False)

        ' This is the only call with two alternative values. The codes 2 and 3 line up with the
        ' two VDDIO levels the message names, 1.5V and 1.8V, unlike the single-value checks around
        ' it.
        CheckRegisterValues(SugarloafR1RegisterList.SugarloafR1.AVS_VDDIO_SEL, 2, 3, "Typical VDDIO is 1.5V or 1.8V for SVI2", False)

        ' The AVS pad group gives exact codes, and their physical meaning appears only in the
        ' messages. AVS_PAD_OUTPUT_MODE's message ties its code 1 to VDDIO below 3.3V, which fits
        ' the 1.5V or 1.8V levels expected just above.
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
        ' Both warning outputs are expected to use the same de-assertion setting, so changing one
        ' without the other gives the two warning pins different timing.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.WARN1_ASSERT_DURATION, 0, "0usec de-assertion delay", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.WARN2_ASSERT_DURATION, 0, "0usec de-assertion delay", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.SVI_TIMEOUT_VALUE, 6, "1usec time out", False)

        ' Expects 0; the message covers the value 1, where the VIN divider must be 1/22.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.VIN_DIV_MODE, 0, "if 1, warn user that VIN divider must be 1/22 ", False)

        ' Shares the package_config bit 3 assumption of the WARN1_SRC_SEL expectation near the
        ' start of this method.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.EN_IOUT_OC_ON_CAT_FAULT, 0, "must be 0 if package_config[3] = 0", False)

        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.VCPU_HIGH_RELEASE_EN, 1, "enable LSFET off before 0V", False)
        ' The fault group expects faults to shut down only the loop that faulted and phase
        ' overcurrent to be reported over PMBus.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.GLOBAL_FAULT_EN, 0, "only shutdown faulted loop", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.ENABLE_POC_FLAG, 1, "enable PMBUS reporting of phase OC", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.AUTO_LOW_POWER_EN, 0, "do not enable automatic diode emulation", False)

        ' The message's condition holds for this method's own expectations:
        ' LOOP_1_PHASE_ACTIVE_MAX is expected at 14 and LOOP_2_PHASE_ACTIVE_MAX at 1. Neither is
        ' 0, so 0 is the consistent expectation here.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.DISABLE_OUTPUT, 0, "must be 0 if loop_1_phase_active_max and loop_2_phase_active_max are both not 0", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.VAUX_UV_EN, 1, "Set to 1 with VAUXSEN enabled", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.VCC_UV_EN, 1, "enable 3.3V low shutdown", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.FIXED_OVP_THRESH, 1, "start up OVP = 1.2V", False)
        ' HTH at 144 is above LTH at 128, matching the messages' 4.5V turn-on and 4.0V turn-off.
        ' The on level is the higher of the pair, leaving a 0.5V gap between them.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.VAUX_UV_HTH, 144, "VAUX on = 4.5V", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.VAUX_UV_LTH, 128, "VAUX off = 4.0V", False)

        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.BCC_TIME, 0, "to to 0 with VOUT less than 1.5V", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.IMON_MAX_CODE, 3, 5, "2.55V = 1024A if package_config[4] = 1", False)

        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.FAST_PB_UPDATE, 1, "4 KHZ update rate for LSPBAL", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.TELEMETRY_BW, 7, "PMBUS telemtry filter BW = 269Hz", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.DELAY_VRHOT, 0, "do not delay VR_HOT# response", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.VRHOT_MODE, 1, "assert on VR_HOT and I_CRIT", False)

        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.D2P_PWM_TRI_STATE_1SHOT_DEL, 3, "set to 25nsec", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.D2A_IMON_VDAC_PD, 0, "do not power down IMON DAC with IMON enabled ", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.D2A_ISNS_AFE_EN_3MHZ_FILT, 0, "use 8MHz filter", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.D2A_POR_SLEEP_MODE_EN, 0, "do not enable sleep mode", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.D2P_PWM_EN_TRI_STATE_BOOST_MOD1_8, 1, "enable tri-state boost on PWM1 to 8", False)
        ' Expects 255, every bit of a byte set, while the PWM1_8 register just above expects 1.
        ' The messages pair them with PWM1 to 8 and PWM9 to 16.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.D2P_PWM_EN_TRI_STATE_BOOST_MOD9PLUS, 255, "enable tri-state boost on PWM9 to 16", False)

        ' Input thresholds by pin group, as the messages pair the codes: I2C, ENABLE and other
        ' pins at TTL (0); AVS and EN2/PWROK at LVT (1).
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.LVT_THRESH_I2C, 0, "set threshold to TTL", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.LVT_THRESH_AVS, 1, "set SVI2 thresh to LVT", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.LVT_THRESH_ENABLE, 0, "set threshold to TTL", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.LVT_THRESH_EN2_PWROK, 1, "set threshold to LVT", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.LVT_THRESH_OTHERS, 0, "set threshold to TTL", False)

        ' By the messages, code 0 allows 2 pulses and code 2 allows 4, so loop 2 is expected to
        ' get twice loop 1's pulse allowance.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.LOOP_1_MAX_PULSE_CNT, 0, "allow 2 pulses", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.LOOP_2_MAX_PULSE_CNT, 2, "allow 4 pulses", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.LOOP_1_PHASE_ACTIVE_PS1, 0, "1 phase in low power mode", False)
        ' The phase split is fixed only in these four expectations. Changing it means editing them
        ' together and rechecking the condition in the DISABLE_OUTPUT message.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.LOOP_1_PHASE_ACTIVE_MAX, 14, "14 phases", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.LOOP_2_PHASE_ACTIVE_PS1, 0, "1 phase in low power mode", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.LOOP_2_PHASE_ACTIVE_MAX, 1, "2 phases", False)

        ' Sixteen per-phase gain expectations, all 0, are followed by sixteen per-phase offsets,
        ' all 2. All sixteen phases are checked, however many the phase maximums above make
        ' active.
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
        ' Every per-phase offset expects 2. The messages tie these values and the zero gains above
        ' to the same power stage type named later by L0_DUTYC_NOM and the L0 current-sense
        ' settings.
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

        ' Both messages take DEVICE_PERSONALITY = 1 as their precondition, the value expected near
        ' the top of this method. If that expectation changes, these two need revisiting.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.EN_DELAY_MODE, 1, "must be 1 with device_personality = 1", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.EN_DELAY_TIME, 0, "must be 0 with device_personality = 1", False)
        ' All four protection registers are expected at 0, and their messages describe them as
        ' typically unused.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.WRITE_PROTECT_MODE, 0, "typically set to 0, not used", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.READ_PROTECT_MODE, 0, "typically set to 0, not used", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.WRITE_PROTECT_SECTION, 0, "typically set to 0, not used", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.READ_PROTECT_SECTION, 0, "typically set to 0, not used", False)

        ' The relative OVP and UVP enables further down name these comparators as prerequisites,
        ' so each comparator and its enable must change together.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_C_COMP_OVP_EN, 1, "enable comparator, required for relative OVP", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_C_COMP_UVP_EN, 1, "enable comparator, required for relative UVP", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_DR_BLADE_MODE, 0, "no DR_BLADE", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_LSPB_EN, 1, "enable Low speed phase balance", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_TSEN_FAULT_EN, 1, "enable shut down", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_TSEN_FAULT_RESPONSE, 1, "response per OCP response", False)

        ' The L0_ block holds one loop's control and protection tuning, mostly as ranges. Where a
        ' message states a range in code units, the bounds repeat it, e.g. 60 and 90 for L0_KP.
        ' Elsewhere the message gives physical units instead.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_ERR_LTH, 6, 12, "recommended range is 36 to 48mV", False)
        ' The bounds 2 and 4 line up with the message's 20 and 40 nsec, ten nanoseconds per code
        ' at both ends.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_MIN_PULSE_WIDTH, 2, 4, "Recommended range is 20 to 40 nsec", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_RELATIVE_OVP_THRESH_EN, 1, "Enable relative OVP, c_comp_ovp_en must be 1 ", False)
        ' OVP and UVP thresholds share the bounds 2 to 7, and both messages give 100mV to 400mV.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_RELATIVE_OVP_THRESH, 2, 7, "recommended range is 100mV to 400mV", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_RELATIVE_UVP_THRESH_EN, 1, "Enable relative UVP, c_comp_uvp_en must be 1 ", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_RELATIVE_UVP_THRESH, 2, 7, "recommended range is 100mV to 400mV", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_EN_OVP_ON_DISABLE, 1, "enable OVP with VR disabled", False)
        ' Expects 0: per the message, overcurrent in the low-power state adds phases instead of
        ' tripping protection. The limit below still bounds when that happens.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_PSI_OC_EN, 0, "add phases, do not OCP", False)
        ' The bounds 10 and 15 line up with 20A and 30A in the message, two amps per code at both
        ' ends.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_PSI_OC_LIMIT, 10, 15, "recommended range is 20A to 30A ", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_PI_FAULT_EN, 1, "enable phase fault", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_LSPB_ITH, 0, "1A threshold", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_IOUT_OC_FAULT_RESP_DLY, 0, "do not delay OC response", False)
        ' The bounds 100 and 150 line up with 50A and 75A in the message, half an amp per code at
        ' both ends.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_PHASE_CURRENT_LIMIT, 100, 150, "recommended range is 50A to 75A ", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_KP, 60, 90, "normal range is 60 to 90 dec ", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_KI, 50, 70, "normal range is 50 to 70 dec ", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_KD, 95, 127, "normal range is 95 to 127 dec ", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_KPOLE1, 2, 6, "normal range is 2 to 6", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_KPOLE2, 2, 6, "normal range is 2 to 6", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_DIODE_EMU_X2, 1, "enable 2x with large C_OUT", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_DIODE_EMU_PW, 4, 6, "normal range is 4 to 6", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_DIODE_EMU_THRESH, 0, 2, "normal range is 0 to 2", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_DE_OFF_TIME_ADJ, 1, "set 62ns", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_FC_ENTRY_SLOPE_TH, 1, "use 1 for best ATA performance", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_FC_SHAPE, 3, 5, "normal range is 3 to 5", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_FC_P, 8, 16, "normal range is 8 to 16 dec", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_FC_D, 8, 12, "normal range is 8 to 12 dec", False)
        ' The entry bounds 4 and 8 line up with 16 and 32 mV, four millivolts per code. The exit
        ' bounds 1 and 6 against 4 and 24 mV use the same scale. The exit-versus-entry relation in
        ' the exit message spans two registers and is carried only in that text.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_FC_ENTRY_ERR_TH, 4, 8, "normal range is 16 to 32 mV", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_FC_EXIT_ERR_TH, 1, 6, "normal range is 4 to 24 mV,  should be same as or 1 less than entry_err value", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_FC_EXIT_SLOPE_TH, 0, "use 0 for best ATA performance", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_HSPB_FREQ_TH, 2, "enable HSPB with load rep rate above or 94 KHz", False)
        ' Codes 3 and 4 line up with 12mV and 16mV, the same four millivolts per code as the
        ' fast-correction error thresholds above.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_HSPB_ERR_TH, 3, 4, "enable HSPB with error voltage = 12mv or 16mV", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_HSPB_THRESH, 5, 10, "typically between 5 to 10A", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_HSPB_ENTER_LATENCY, 0, "enter HSPB with 0 nsec delay", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_HSPB_EXIT_LATENCY, 7, "delay HSPB exit 2.3usec  ", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_LE_TH, 3, "set DE exit threshold to 20mV", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_DB_DURATION, 1, 4, "set the body brake duration  ", False)
        ' The expected 3 here is the bbrk_freq_th that the LIMIT_FC and LIMIT_OVERSHOOT messages
        ' below use as their frequency limit.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_BBRK_FREQ_TH, 3, "stop body brake with load rep rate > 230KHz ", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_V_LIFT, 0, "do not add temporary offset to VOUT", False)
        ' Both messages refer to bbrk_freq_th, expected as 3 just above, so these two expectations
        ' follow any change to it.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_LIMIT_FC, 0, "stop ATA with load rep rate > bbrk_freq_th ", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_LIMIT_OVERSHOOT, 1, "stop overshoot with load rep rate > bbrk_freq_th ", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_REDUCE_DVID_SPEED, 0, "do not reduce DVID speed", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_DVID_BODY_BRAKE_DELAY, 3, "disable body brake for 2usec after DVID up", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_CLEAR_VID_DIRECT_ON_0V_VID, 0, "do not clear gamer command with 0V SVI2 command", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_VID_DECAY_MODE, 1, "decay with PSI0 or PSI1 command", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_DVID_DELAY, 1, 4, "set delay to at least 1.3usec", False)
        ' The lower bound 16 keeps 0 out of the range, which is what the message asks. The second
        ' loop's L1_MAX_PW, by contrast, is expected to be exactly 0.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_MAX_PW, 16, 32, "do not set to 0", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_VBOOT, 0, "set VBOOT with SVC and SVD", False)
        ' From here to the VAUX gains, exact codes are tied by the messages to one power stage
        ' type. A configuration for a different power stage would differ throughout this block.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_DUTYC_NOM, 6, "should be 6 for Voyager PS", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_ISNS_HCR_SENSE, 0, "set to 0 for non-VoyagerHC PS", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_ISNS_AFE_ATTENUATION_ENABLE, 0, "set to 0 for non-VoyagerHC PS", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_ISNS_D_GAIN, 11, "set gain to 11 for Voyager PS", False)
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
        ' The typical value 2 lies mid-range. For L0_VMAX_VALUE below, the typical 15 is the upper
        ' bound itself.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_DUTYC_ADJ, 0, 4, "typically set to 2 ", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_VMAX_VALUE, 10, 15, "typically set to 15 ", False)
        ' The bounds 50 to 1023 are wider than the message's 255 to 1023, so 50 through 254 are
        ' inside the checked range while below the message's typical band.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_ICC_MAX, 50, 1023, "typically set between 255 and 1023A", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_TC_OFFSET, 0, "set offset to 0", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_TEMPERATURE_OFFSET, 0, "set offset to 0", False)
        ' The bounds 12 and 24 line up with 3A and 6A, four codes per amp.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_INDUCTOR_NI_THRESH, 12, 24, "typical range is 3 to 6A", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_INDUCTANCE_RECIPROCAL, 106, 213, "typical range is 100nH to 200nH", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_DVID_CAP_UP, 25, 80, "typical range", False)

        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_SVID_FINE_OFFSET, 0, "set toffset to 0", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_SVID_VOUT_OFFSET, 0, "set offset to 0", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_SVT_IOUT_SCALE, 0, "set IOUT scaling to 100% (no scaling)", False)

        ' The upper bound 511 reappears as the exact L1_SVI_IOUT_OC_FAULT_LIMIT expectation, whose
        ' message calls it the maximum.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_SVI_IOUT_OC_FAULT_LIMIT, 50, 511, "set slow OCP between 50A and 1022A", False)
        ' The CMD_ bounds are raw encoded words compared as whole numbers. Volts, rates and
        ' frequencies appear only in the messages, so editing a window means editing encoded
        ' values, not physical units.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_CMD_VOUT_TRANSITION_RATE, 59400, 59552, "set to 7.5mV/usec for SVI2 apps", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_CMD_VIN_ON, 61472, 61480, "normal range is 8V to 10V", False)
        ' The VIN_OFF window 61464 to 61472 meets VIN_ON's lower bound 61472 at one shared code.
        ' This fits the messages, where off at 6 to 8V lies below on at 8 to 10V.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_CMD_VIN_OFF, 61464, 61472, "normal range is 6V to 8V", False)
        ' The L1 block repeats 192 for its own overcurrent response, so both loops are expected to
        ' have the same shutdown response.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_CMD_IOUT_OC_FAULT_RESPONSE, 192, "Recommended OCP fault response: Shutdown", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_CMD_VIN_OV_FAULT_LIMIT, 57552, 57584, "normal range is 13V to 15V", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_CMD_VOUT_DROOP, 0, 26, "Standard loadline range for LANLETRA application", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_CMD_FREQUENCY_SWITCH, 500, 1000, "typical range is 500K to 1MHz", False)

        ' In the second loop's L1_ block, almost every expectation is an exact value pinned at a
        ' maximum, zero or ignore, which the messages tie to a one-loop errata. L1_VBOOT is the
        ' only range in the block.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_MAX_PW, 0, "set to 0 for one loop errata", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L1_VBOOT, 248, 255, "set VBOOT = 0 for one loop errata", False)
        ' 1023 equals the upper bound of the L0_ICC_MAX range, which is what "set to max" means in
        ' the message.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_ICC_MAX, 1023, "set to max for one loop errata", False)

        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_SVI_IOUT_OC_FAULT_LIMIT, 511, "set to max for one loop errata", False)
        ' 59583 sits above the top of the L0 transition-rate window, 59552.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_CMD_VOUT_TRANSITION_RATE, 59583, "set to max for one loop errata", False)

        ' Both UVLO thresholds are expected at 0, in place of the narrow encoded windows the L0
        ' loop uses.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_CMD_VIN_ON, 0, "disable UVLO", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_CMD_VIN_OFF, 0, "disable UVLO", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_CMD_IOUT_OC_FAULT_LIMIT, 2303, "set to max for one loop errata", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_CMD_IOUT_OC_FAULT_RESPONSE, 192, "Recommended OCP fault response: Shutdown", False)
        ' 57885 sits above the top of the L0 input-overvoltage window, 57584.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_CMD_VIN_OV_FAULT_LIMIT, 57885, "set to max for one loop errata", False)
        ' Each of these fault responses is expected at 0, which the messages call ignore, in
        ' contrast with the 192 shutdown response expected for overcurrent on both loops.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_CMD_OT_FAULT_RESPONSE, 0, "set to ignore for one loop errata", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_CMD_VOUT_OV_FAULT_RESPONSE, 0, "set to ignore for one loop errata", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_CMD_VOUT_UV_FAULT_RESPONSE, 0, "set to ignore for one loop errata", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_CMD_TON_MAX_FAULT_RESPONSE, 0, "set to ignore for one loop errata", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_CMD_VIN_OV_FAULT_RESPONSE, 0, "set to ignore for one loop errata", False)

        ' &HFF is 255, all eight bits of a byte set. All six L1 status masks expect it, so every
        ' listed status category of that loop is expected to be masked.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_CMD_STATUS_MFR_SPECIFIC_MASK, &HFF, "mask all loop2 status bits for open loop errata", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_CMD_STATUS_CML_MASK, &HFF, "mask all loop2 status bits for open loop errata", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_CMD_STATUS_TEMPERATURE_MASK, &HFF, "mask all loop2 status bits for open loop errata", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_CMD_STATUS_INPUT_MASK, &HFF, "mask all loop2 status bits for open loop errata", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_CMD_STATUS_IOUT_MASK, &HFF, "mask all loop2 status bits for open loop errata", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_CMD_STATUS_VOUT_MASK, &HFF, "mask all loop2 status bits for open loop errata", False)

    End Sub


End Class
