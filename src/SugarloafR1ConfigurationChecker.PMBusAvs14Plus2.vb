' Part of a Windows Forms class that checks a device's register settings against recommended
' values for a PMBus/AVS setup where loop 0 runs 14 phases and loop 1 runs 2. The one method here
' takes no input and returns nothing. It hands each register identifier, with an expected value or
' a pair of bounds, a recommendation text and False, to one of three helper methods on the class:
' CheckRegisterValue, CheckRegisterRange or CheckRegisterValues. The checks run in a fixed order:
' device-wide settings, per-phase sensing, read/write protection, the loop 0 block, then the loop
' 1 block. This method holds no state of its own, and the results are whatever the helpers record.
Partial Public Class SugarloafR1ConfigurationChecker
    Inherits System.Windows.Forms.Form

#Region " PMBus Mode(s) "

    ''' <summary>
    ''' Runs every check in a straight line, with no branches or early exits, so one check never
    ''' stops a later one. Every call passes False as its last argument. The conditions written into
    ''' some recommendation texts, such as references to package_config or to other registers, are
    ''' not evaluated here. Each call passes only its own register, so the expected value is checked
    ''' whatever the other settings are.
    ''' </summary>
    Private Sub CheckPMBus_AVS_14Plus2()

        ' This check comes first because its text ties the value 0 to PMBus/AVS mode, and the
        ' expectations that follow assume that mode.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.DEVICE_PERSONALITY, 0, "Set '0' for PMBus/AVS mode", False)

        ' Device-wide checks start here. CheckRegisterValue takes one expected value, while the
        ' range calls further down take a low bound and then a high bound.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.ALLOW_MERGE, 1, "enable pulse merge", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.OVER_TEMP_HYS, 0, "8C hysterisis ", False)
        ' The four I2C timing and deglitch registers here and on the next lines carry the same
        ' generic "Recommended value" text, so their expected values of 1, 1, 0 and 0 are the only
        ' thing that tells them apart.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.I2C_SCL_DEGLITCH_EN, 1, "Recommended value", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.I2C_SDA_DEGLITCH_EN, 1, "Recommended value", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.I2C_REDUCED_DELAY, 0, "Recommended value", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.I2C_ADD_DOUT_HOLD, 0, "Recommended value", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.I2C_ADD_DIN_HOLD, 0, "Recommended value", False)
        ' The text is written as advice for the mismatch case: the expected value is 1, and the
        ' text explains what a 0 means for the address offset.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.I2C_USE_ADDR_OFFSET, 1, "if 0, warn user that address offset is disable", False)
        ' The expected value of 1 is the one the text recommends, to avoid CML faults on bus scans
        ' with short commands.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.PMB_NO_CML_ON_BUS_SCAN, 1, "if not set to 1, recommend 1 to prevent CML faults for too short commands", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.PMB_TIMEOUT_DISABLE, 0, "set to 0", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.PMB_PEC_MODE, 0, "Recommended value", False)
        ' This is the only CheckRegisterValues call in the method. It passes two values, 3 and 4,
        ' where the range calls pass a low and a high bound. Changing it to a range call would
        ' alter how the two numbers are read.
        CheckRegisterValues(SugarloafR1RegisterList.SugarloafR1.AVS_IDLE_ENTER_DELAY, 3, 4, "Recommended minimum = 4", False)
        ' Range call with bounds 6 and 15, low bound first, as in every CheckRegisterRange call in
        ' this method.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.AVS_TIMEOUT_VALUE, 6, 15, "Recommended minimum = A", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.AVS_ALERT_REQ_DISABLE, 0, "Recommend 0 to enable the AVS ALERT", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.AVS2PMB_UPDATE_MODE, 0, "Let OPERATION in PMBus control update mode", False)
        ' The text ties the expected count of 2 to a 7.5 kHz filter bandwidth for the AVS current
        ' reading.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.AVS_IOUT_BW, 2, "7.5KHz filter band width", False)
        ' The two AVS local addresses are expected to be 0 and 1, so loop registers on the AVS bus
        ' are told apart by these distinct values.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.AVS_LOCAL_ADDR_1, 0, "typical value", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.AVS_LOCAL_ADDR_2, 1, "typical value", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.AVS_VDDIO_SEL, 0, "Typical VDDIO is 1V", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.AVS_CLK_HALF_DRV_EN, 1, "enable half drive", False) ' updated per A0 review
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.AVS_DATA_HALF_DRV_EN, 1, "enable half drive", False) ' updated per A0 review
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.AVS_TCO_DELAY_MODE, 0, "do not use delay", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.AVS_CLK_PULLUP_EN, 1, "enable weak pull up", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.AVS_MDATA_PULLUP_EN, 1, "enable weak pull up", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.AVS_SDATA_PULLUP_EN, 1, "enable weak pull up", False)
        ' This and the pad checks that follow fix the AVS pad timing. Each count is described only
        ' by its text (2.4 ns, 0.56 ns, 1.4 ns), so no per-count scale can be read off a single
        ' value.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.AVS_GLITCH_EATER_DEL, 1, "set delay = 2.4nsec", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.AVS_PAD_OUTPUT_MODE, 1, "set to NMOS pull up with VDDIO < 3.3V", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.AVS_DELAY_SKEW, 0, "set to 0.56nsec", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.AVS_FILTER_CORNER, 1, "set to 1.4nsec", False)
        ' A count of 6 is tied by the text to a 1 µs SVI timeout.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.SVI_TIMEOUT_VALUE, 6, "1usec time out", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.VIN_DIV_MODE, 0, "if 1, warn user that VIN divider must be 1/22 ", False)
        ' Only this register is passed, so the package_config[3] condition in the text is not
        ' tested. The value 0 is expected on every run.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.EN_IOUT_OC_ON_CAT_FAULT, 0, "must be 0 if package_config[3] = 0", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.VCPU_HIGH_RELEASE_EN, 1, "enable LSFET off before 0V", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.GLOBAL_FAULT_EN, 0, "only shutdown faulted loop", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.ENABLE_POC_FLAG, 1, "enable PMBUS reporting of phase OC", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.AUTO_LOW_POWER_EN, 0, "do not enable automatic diode emulation", False)
        ' The expected value of 0 agrees with its own text for this configuration: the two
        ' phase_active_max checks below expect 14 and 2, and both are nonzero.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.DISABLE_OUTPUT, 0, "must be 0 if loop_1_phase_active_max and loop_2_phase_active_max are both not 0", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.VAUX_UV_EN, 1, "Set to 1 with VAUXSEN enabled", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.VCC_UV_EN, 1, "enable 3.3V low shutdown", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.FIXED_OVP_THRESH, 1, "start up OVP = 1.2V", False)
        ' VAUX thresholds work out at 1/32 V per count: 144/32 = 4.5 V on and 128/32 = 4.0 V off.
        ' The 16-count gap gives 0.5 V of hysteresis, and the on count must stay above the off
        ' count.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.VAUX_UV_HTH, 144, "VAUX on = 4.5V", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.VAUX_UV_LTH, 128, "VAUX off = 4.0V", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.BCC_TIME, 0, "to to 0 with VOUT less than 1.5V", False)
        ' The text's link between 2.55 V and 1024 A depends on package_config[4], which is not
        ' checked here.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.IMON_MAX_CODE, 5, "2.55V = 1024A if package_config[4] = 1", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.FAST_PB_UPDATE, 1, "4 KHZ update rate for LSPBAL", False)
        ' Telemetry filter count 7 corresponds, per the text, to a 269 Hz bandwidth.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.TELEMETRY_BW, 7, "PMBUS telemtry filter BW = 269Hz", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.DELAY_VRHOT, 0, "do not delay VR_HOT# response", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.D2P_PWM_TRI_STATE_1SHOT_DEL, 3, "set to 25nsec", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.D2A_ISNS_AFE_EN_3MHZ_FILT, 0, "use 8MHz filter", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.D2A_POR_SLEEP_MODE_EN, 0, "do not enable sleep mode", False)
        ' PWM1 to 8 expects the value 1, while the PWM9 to 16 register on the next line expects
        ' 255.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.D2P_PWM_EN_TRI_STATE_BOOST_MOD1_8, 1, "enable tri-state boost on PWM1 to 8", False)
        ' 255 is binary 11111111, all eight bits set, which matches the eight outputs PWM9 to
        ' PWM16 named in the text.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.D2P_PWM_EN_TRI_STATE_BOOST_MOD9PLUS, 255, "enable tri-state boost on PWM9 to 16", False)
        ' The LVT threshold group sets I2C, EN2/PWROK and the remaining pins to TTL (0) and AVS
        ' and ENABLE to LVT (1).
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.LVT_THRESH_I2C, 0, "set threshold to TTL", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.LVT_THRESH_AVS, 1, "set AVS thresh to LVT", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.LVT_THRESH_ENABLE, 1, "set threshold to LVT", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.LVT_THRESH_EN2_PWROK, 0, "set threshold to TTL", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.LVT_THRESH_OTHERS, 0, "set threshold to TTL", False)
        ' The pulse counts in the texts run two above the register value: 0 allows 2 pulses on
        ' loop 1, and 2 allows 4 on loop 2.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.LOOP_1_MAX_PULSE_CNT, 0, "allow 2 pulses", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.LOOP_2_MAX_PULSE_CNT, 2, "allow 4 pulses", False)
        ' Phase counts: loop 1 max is 14 and loop 2 max is 2, giving 14 + 2 = 16 phases. That
        ' total matches the method name and the sixteen per-phase gain and offset checks that
        ' follow. The PS1 value of 0 stands for one phase in low-power mode.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.LOOP_1_PHASE_ACTIVE_PS1, 0, "1 phase in low power mode", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.LOOP_1_PHASE_ACTIVE_MAX, 14, "14 phases", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.LOOP_2_PHASE_ACTIVE_PS1, 0, "1 phase in low power mode", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.LOOP_2_PHASE_ACTIVE_MAX, 2, "2 phases", False)
        ' Sixteen per-phase sensing gain checks, phases 1 through 16, all expecting 0. A different
        ' phase split would still check all sixteen, because the list is not tied to the active
        ' phase counts.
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
        ' Sixteen per-phase current offset checks, all expecting 2. They pair one-to-one with the
        ' gain checks above.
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

        ' The four protection registers all expect 0, which the texts describe as the unused
        ' setting.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.WRITE_PROTECT_MODE, 0, "typically set to 0, not used", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.READ_PROTECT_MODE, 0, "typically set to 0, not used", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.WRITE_PROTECT_SECTION, 0, "typically set to 0, not used", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.READ_PROTECT_SECTION, 0, "typically set to 0, not used", False)

        ' The loop 0 block starts here. The loop 1 block repeats most of these registers under the
        ' L1_ prefix, so changes to a shared recommendation have to be made in both places.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_C_COMP_OVP_EN, 1, "enable comparator, required for relative OVP", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_C_COMP_UVP_EN, 1, "enable comparator, required for relative UVP", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_DR_BLADE_MODE, 0, "no DR_BLADE", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_VID_DAC_HIGH_RES, 1, "enable 0.625mV DAC LSB", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_LSPB_EN, 1, "enable Low speed phase balance", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_TSEN_FAULT_EN, 1, "enable shut down", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_TSEN_FAULT_RESPONSE, 1, "response per OCP response", False)
        ' Error threshold bounds 8 to 12 map to 36 to 48 mV according to the text.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_ERR_LTH, 8, 12, "recommended range is 36 to 48mV", False)
        ' 2 to 4 maps to 20 to 40 ns, which is 10 ns per count.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_MIN_PULSE_WIDTH, 2, 4, "Recommended range is 20 to 40 nsec", False)
        ' The relative OVP and UVP enables are checked alongside their comparator enables at the
        ' top of this block, which the texts say those features require.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_RELATIVE_OVP_THRESH_EN, 1, "Enable relative OVP ", False)
        ' Bounds 2 to 7 are given in the text as 100 mV to 400 mV.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_RELATIVE_OVP_THRESH, 2, 7, "recommended range is 100mV to 400mV", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_RELATIVE_UVP_THRESH_EN, 1, "Enable relative UVP ", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_RELATIVE_UVP_THRESH, 2, 7, "recommended range is 100mV to 400mV", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_EN_OVP_ON_DISABLE, 1, "enable OVP with VR disabled", False)
        ' With PSI overcurrent off, the text says phases are added instead of tripping OCP. The
        ' limit on the next line is still range-checked.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_PSI_OC_EN, 0, "add phases, do not OCP", False)
        ' 10 to 15 maps to 20 to 30 A, which is 2 A per count.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_PSI_OC_LIMIT, 10, 15, "recommended range is 20A to 30A ", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_PI_FAULT_EN, 1, "enable phase fault", False)
        ' This LSPB current threshold is checked for loop 0 only. The loop 1 block has no L1
        ' counterpart.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_LSPB_ITH, 0, "1A threshold", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_IOUT_OC_FAULT_RESP_DLY, 0, "do not delay OC response", False)
        ' 100 to 150 maps to 50 to 75 A, which is 0.5 A per count.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_PHASE_CURRENT_LIMIT, 100, 150, "recommended range is 50A to 75A ", False)
        ' The compensation gains KP, KI and KD and the two pole settings are plain decimal counts,
        ' as the "dec" in the texts indicates.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_KP, 60, 90, "normal range is 60 to 90 dec ", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_KI, 50, 70, "normal range is 50 to 70 dec ", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_KD, 95, 127, "normal range is 95 to 127 dec ", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_KPOLE1, 2, 6, "normal range is 2 to 6", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_KPOLE2, 2, 6, "normal range is 2 to 6", False)
        ' Loop 0 expects the 2x diode-emulation setting on (1) for a large output capacitance.
        ' Loop 1 expects 0.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_DIODE_EMU_X2, 1, "enable 2x with large C_OUT", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_DIODE_EMU_PW, 4, 6, "normal range is 4 to 6", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_DIODE_EMU_THRESH, 0, 2, "normal range is 0 to 2", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_DE_OFF_TIME_ADJ, 1, "set 62ns", False)
        ' The fast-control entry slope threshold expects 1 and the exit slope threshold further
        ' down expects 0. The texts give both as best for ATA performance.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_FC_ENTRY_SLOPE_TH, 1, "use 1 for best ATA performance", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_FC_SHAPE, 3, 5, "normal range is 3 to 5", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_FC_P, 8, 16, "normal range is 8 to 16 dec", False) 'was L0_FC_P_TERM_COEF
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_FC_D, 8, 12, "normal range is 8 to 12 dec", False) 'was L0_FC_D_TERM_COEF
        ' Entry error threshold: 4 mV per count, so 4 gives 16 mV and 8 gives 32 mV.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_FC_ENTRY_ERR_TH, 4, 8, "normal range is 16 to 32 mV", False)
        ' Exit error threshold, also 4 mV per count: 3 gives 12 mV and 7 gives 28 mV. Each
        ' register is range-checked on its own, so the text's rule that exit should equal entry or
        ' sit one below it is not compared here.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_FC_EXIT_ERR_TH, 3, 7, "normal range is 12 to 28 mV,  should be same as or 1 less than entry_err value", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_FC_EXIT_SLOPE_TH, 0, "use 0 for best ATA performance", False)
        ' A value of 2 is tied to a 94 kHz load repetition rate. Loop 1 accepts 1 or 2.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_HSPB_FREQ_TH, 2, "enable HSPB with load rep rate above or 94 KHz", False)
        ' 3 to 4 maps to 12 mV or 16 mV, again 4 mV per count.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_HSPB_ERR_TH, 3, 4, "enable HSPB with error voltage = 12mV or 16mV", False)
        ' Bounds 5 to 10 match the 5 to 10 A in the text, one count per amp. Loop 1 fixes this at
        ' 10.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_HSPB_THRESH, 5, 10, "typically between 5 to 10A", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_HSPB_ENTER_LATENCY, 0, "enter HSPB with 0 nsec delay", False)
        ' Exit latency count 7 corresponds to a 2.3 µs exit delay per the text, while entry
        ' latency is 0.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_HSPB_EXIT_LATENCY, 7, "delay HSPB exit 2.3usec  ", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_LE_TH, 3, "set DE exit threshold to 20mV", False)
        ' The body brake duration is accepted from 1 to 3. The brake frequency threshold of 3 on
        ' the next line stops it above 230 kHz.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_DB_DURATION, 1, 3, "set the body brake duration  ", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_BBRK_FREQ_TH, 3, "stop body brake with load rep rate > 230KHz ", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_V_LIFT, 0, "do not add temporary offset to VOUT", False)
        ' LIMIT_FC and LIMIT_OVERSHOOT both refer to bbrk_freq_th, so changing the body brake
        ' frequency check changes the conditions these texts describe.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_LIMIT_FC, 1, "stop ATA with load rep rate > bbrk_freq_th ", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_LIMIT_OVERSHOOT, 1, "stop overshoot with load rep rate > bbrk_freq_th ", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_REDUCE_DVID_SPEED, 0, "do not reduce DVID speed", False)
        ' The lower bound of 16 is what keeps 0 out, as the text asks.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_MAX_PW, 16, 32, "do not set to 0", False)
        ' The power-stage group that follows (duty nominal, sensing gain, VAUX boundaries and
        ' gains) expects fixed values for one stage type. Loop 1 repeats the same values.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_DUTYC_NOM, 6, "should be 6 for Vorager PS", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_ISNS_HCR_SENSE, 0, "set to 0 for non-VoyagerHC PS", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_ISNS_AFE_ATTENUATION_ENABLE, 0, "set to 0 for non-VoyagerHC PS", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_ISNS_D_GAIN, 11, "set gain to 11 for Voyager PS", False)
        ' The lower VAUX boundary expects 4 and the upper boundary two lines down expects 3. Both
        ' texts give 5 V.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_VAUX_B1, 4, "set lower boundary to 5V for Voyager PS", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_ISNS_VAUX_GAIN1, 8, "gain set to 8  for Voyager PS", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_VAUX_B2, 3, "set upper boundary to 5V  for Voyager PS", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_ISNS_VAUX_GAIN2, 1, "gain set to 1  for Voyager PS", False)
        ' The input current offsets accept 0 to 4 in plain decimal counts.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_IIN_PER_PHASE_OFFSET, 0, 4, "normal range is 0 to 4 dec", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_IIN_FIXED_OFFSET, 0, 4, "normal range is 0 to 4 dec", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_ISYN_P, 6, "set a gain of 6 for the emulated current ", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_ISYN_IG_WINDOW, 2, "set the ignore window to 320nsec", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_ISYN_I, 2, "set the I term to 2", False)
        ' A value of 0 selects measured current except during short off times, according to the
        ' text.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_IOUT_CALC_METHOD, 0, "measured current except short off times", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_PWM_NEG_DLY, 0, "0 nsec fall edge delay to cal emulated current", False)
        ' The text gives 20 ns for the rise edge, while the expected value is 0, the same as for
        ' the fall edge.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_PWM_POS_DLY, 0, "20 nsec rise edge delay to cal emulated current", False)
        ' Load line bandwidth accepts 8 to 12, with no unit in the text.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_LOADLINE_BW, 8, 12, "normal range for load line BW ", False)
        ' The range 0 to 4 contains the typical value of 2 given in the text.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_DUTYC_ADJ, 0, 4, "typically set to 2", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_VMAX_VALUE, 10, 15, "typically set to 15", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_TC_OFFSET, 0, "set offset to 0", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_TEMPERATURE_OFFSET, 0, "set offset to 0", False)
        ' 12 to 24 maps to 3 to 6 A, which is 0.25 A per count.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_INDUCTOR_NI_THRESH, 12, 24, "typical range is 3 to 6A", False)
        ' The bounds pair with the inductances in reverse, since 106 × 200 ≈ 213 × 100 ≈ 21,300.
        ' The low count sits at the 200 nH end and the high count at the 100 nH end.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_INDUCTANCE_RECIPROCAL, 106, 213, "typical range is 100nH to 200nH", False)
        ' The text ties this value to 20 mV per LSB, for current reporting above 655 A.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_AVS_CURRENT_READ_RES, 1, "set to 20mV per LSB for > 655A reporting", False)
        ' The SVID fine offset, SVID VOUT offset and IOUT scale checks are made for loop 0 only.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_SVID_FINE_OFFSET, 0, "set toffset to 0", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_SVID_VOUT_OFFSET, 0, "set offset to 0", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_SVT_IOUT_SCALE, 0, "set IOUT scaling to 100% (no scaling)", False)
        ' Slow OCP bounds for loop 0 are 50 to 511. Loop 1 uses the narrower 50 to 250.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_SVI_IOUT_OC_FAULT_LIMIT, 50, 511, "set slow OCP between 50A and 1022A", False)
        ' VOUT_MODE holds a 5-bit two's-complement exponent: 20 − 32 = −12. VOUT counts are
        ' therefore 1/4096 V, which the next check depends on.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_CMD_VOUT_MODE, 20, "set VOUT_MODE to -12", False)
        ' With exponent −12, 4096/4096 = 1.0 V and 2458/4096 ≈ 0.600 V, matching the 0.6 V to 1 V
        ' in the text.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_CMD_VOUT_COMMAND, 2458, 4096, "normal VOUT range is 0.6V to 1V", False)
        ' PMBus linear format, with the top five bits as a signed exponent and the low eleven bits
        ' as the mantissa. 59393 = 29×2048 + 1 gives exponent −3 and mantissa 1, so 0.125. 59512
        ' gives mantissa 120, so 15.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_CMD_VOUT_TRANSITION_RATE, 59393, 59512, "normal range is 0.125 to 15 mV/usec", False)
        ' 61472 = 30×2048 + 32 gives exponent −2, so 32 × 0.25 = 8 V. 61480 gives mantissa 40, so
        ' 10 V.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_CMD_VIN_ON, 61472, 61480, "normal range is 8V to 10V", False)
        ' 61464 gives mantissa 24, so 6 V. The upper bound 61472 (8 V) equals the VIN_ON lower
        ' bound, so turn-off stays at or below turn-on.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_CMD_VIN_OFF, 61464, 61472, "normal range is 6V to 8V", False)
        ' 192 is binary 11000000, with the top two bits set and the low six bits clear.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_CMD_IOUT_OC_FAULT_RESPONSE, 192, "Recommended OCP fault response: Shutdown", False)
        ' 57552 = 28×2048 + 208 gives exponent −4, so 208/16 = 13 V. 57584 gives mantissa 240, so
        ' 15 V.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_CMD_VIN_OV_FAULT_LIMIT, 57552, 57584, "normal range is 13V to 15V", False)
        ' Droop accepts 0 to 26 counts, covering no load line up to the 0.25 m given in the text.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_CMD_VOUT_DROOP, 0, 26, "normal range of load lines is 0 to 0.25m", False)
        ' The text reads the bounds as kHz, so 500 to 1000 covers 500 kHz to 1 MHz.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_CMD_FREQUENCY_SWITCH, 500, 1000, "typical range is 500K to 1MHz", False)

        ' The loop 1 block starts here. It mirrors loop 0 except where the expected values differ:
        ' diode emulation 2x, FC exit error lower bound, HSPB frequency, error and current
        ' thresholds, and the slow OCP upper bound.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_C_COMP_OVP_EN, 1, "enable comparator, required for relative OVP", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_C_COMP_UVP_EN, 1, "enable comparator, required for relative UVP", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_DR_BLADE_MODE, 0, "no DR_BLADE", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_VID_DAC_HIGH_RES, 1, "enable 0.625mV DAC LSB", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_LSPB_EN, 1, "enable Low speed phase balance", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_TSEN_FAULT_EN, 1, "enable shut down", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_TSEN_FAULT_RESPONSE, 1, "response per OCP response", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L1_ERR_LTH, 8, 12, "recommended range is 36 to 48mV", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L1_MIN_PULSE_WIDTH, 2, 4, "Recommended range is 20 to 40 nsec", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_RELATIVE_OVP_THRESH_EN, 1, "Enable relative OVP ", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L1_RELATIVE_OVP_THRESH, 2, 7, "recommended range is 100mV to 400mV", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_RELATIVE_UVP_THRESH_EN, 1, "Enable relative UVP ", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L1_RELATIVE_UVP_THRESH, 2, 7, "recommended range is 100mV to 400mV", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_EN_OVP_ON_DISABLE, 1, "enable OVP with VR disabled", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_PSI_OC_EN, 0, "add phases, do not OCP", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L1_PSI_OC_LIMIT, 10, 15, "recommended range is 20A to 30A ", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_PI_FAULT_EN, 1, "enable phase fault", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_IOUT_OC_FAULT_RESP_DLY, 0, "do not delay OC response", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L1_PHASE_CURRENT_LIMIT, 100, 150, "recommended range is 50A to 75A ", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L1_KP, 60, 90, "normal range is 60 to 90 dec ", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L1_KI, 50, 70, "normal range is 50 to 70 dec ", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L1_KD, 95, 127, "normal range is 95 to 127 dec ", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L1_KPOLE1, 2, 6, "normal range is 2 to 6", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L1_KPOLE2, 2, 6, "normal range is 2 to 6", False)
        ' Loop 1 expects 0 here, where loop 0 expects 1. The text ties 0 to a smaller output
        ' capacitance.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_DIODE_EMU_X2, 0, "set to 0 with less COUT", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L1_DIODE_EMU_PW, 4, 6, "normal range is 4 to 6", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L1_DIODE_EMU_THRESH, 0, 2, "normal range is 0 to 2", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_DE_OFF_TIME_ADJ, 1, "Set 62ns", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_FC_ENTRY_SLOPE_TH, 1, "use 1 for best ATA performance", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L1_FC_SHAPE, 3, 5, "normal range is 3 to 5", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L1_FC_P, 8, 16, "normal range is 8 to 16 dec", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L1_FC_D, 8, 12, "normal range is 8 to 12 dec", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L1_FC_ENTRY_ERR_TH, 4, 8, "normal range is 16 to 32 mV", False)
        ' The lower bound is 0 here (0 mV) against 3 for loop 0. The upper bound of 7 (28 mV) is
        ' the same.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L1_FC_EXIT_ERR_TH, 0, 7, "normal range is 0 to 28 mV,  should be same as or 1 less than entry_err value", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_FC_EXIT_SLOPE_TH, 0, "use 0 for best ATA performance", False)
        ' Accepts 1 or 2, which the text gives as 47 or 94 kHz, about 47 kHz per count. Loop 0
        ' fixes the value at 2.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L1_HSPB_FREQ_TH, 1, 2, "enable HSPB with load rep rate above 47 or 94 KHz", False)
        ' Loop 0 accepts 3 to 4 here. Loop 1 fixes the value at 4, which is 16mV at 4mV per count.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_HSPB_ERR_TH, 4, "enable HSPB with error voltage = 16mV", False)
        ' Fixed at 10 A, the top of loop 0's 5 to 10 range.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_HSPB_THRESH, 10, "enable HSPB with phase current delta = 10A", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_HSPB_ENTER_LATENCY, 0, "enter HSPB with 0 nsec delay", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_HSPB_EXIT_LATENCY, 7, "delay HSPB exit 2.3usec  ", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_LE_TH, 3, "set DE exit threshold to 20mV", False)
        ' Same body brake duration range and frequency threshold as loop 0.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L1_DB_DURATION, 1, 3, "set the body brake duration  ", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_BBRK_FREQ_TH, 3, "stop body brake with load rep rate > 230KHz ", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_V_LIFT, 0, "do not add temporary offset to VOUT", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_LIMIT_FC, 1, "stop ATA with load rep rate > bbrk_freq_th ", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_LIMIT_OVERSHOOT, 1, "stop overshoot with load rep rate > bbrk_freq_th ", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_REDUCE_DVID_SPEED, 0, "do not reduce DVID speed", False)
        ' As in loop 0, the lower bound of 16 keeps this register away from 0.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L1_MAX_PW, 16, 32, "do not set to 0", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_DUTYC_NOM, 6, "should be 6 for Vorager PS", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_ISNS_HCR_SENSE, 0, "set to 0 for non-VoyagerHC PS", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_ISNS_AFE_ATTENUATION_ENABLE, 0, "set to 0 for non-VoyagerHC PS", False)
        ' The power-stage values from here down through the VAUX gains match loop 0 exactly.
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
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_PWM_POS_DLY, 0, "20 nsec rise edge delay to cal emulated current", False)
        ' Same 8 to 12 bounds as loop 0. Only the trailing space in the text differs.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L1_LOADLINE_BW, 8, 12, "normal range for load line BW", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L1_DUTYC_ADJ, 0, 4, "typically set to 2", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L1_VMAX_VALUE, 10, 15, "typically set to 15", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_TC_OFFSET, 0, "set offset to 0", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_TEMPERATURE_OFFSET, 0, "set offset to 0", False)
        ' 0.25 A per count here as well: 12 to 24 maps to 3 to 6 A.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L1_INDUCTOR_NI_THRESH, 12, 24, "typical range is 3 to 6A", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L1_INDUCTANCE_RECIPROCAL, 106, 213, "typical range is 100nH to 200nH", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_AVS_CURRENT_READ_RES, 1, "set to 20mV per LSB for > 655A reporting", False)
        ' 50 to 250 maps to 100 to 500 A, which is 2 A per count.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L1_SVI_IOUT_OC_FAULT_LIMIT, 50, 250, "set slow OCP between 100A and 500A", False)
        ' The PMBus command words from here to the end decode as in loop 0: exponent −12 for VOUT,
        ' and the same linear-format bounds for transition rate, VIN on, off and overvoltage,
        ' droop and frequency.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_CMD_VOUT_MODE, 20, "set VOUT_MODE to -12", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L1_CMD_VOUT_COMMAND, 2458, 4096, "normal VOUT range is 0.6V to 1V", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L1_CMD_VOUT_TRANSITION_RATE, 59393, 59512, "normal range is 0.125 to 15 mV/usec", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L1_CMD_VIN_ON, 61472, 61480, "normal range is 8V to 10V", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L1_CMD_VIN_OFF, 61464, 61472, "normal range is 6V to 8V", False)
        ' Same 192 fault response as loop 0, with the top two bits set.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_CMD_IOUT_OC_FAULT_RESPONSE, 192, "Recommended OCP fault response: Shutdown", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L1_CMD_VIN_OV_FAULT_LIMIT, 57552, 57584, "normal range is 13V to 15V", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L1_CMD_VOUT_DROOP, 0, 26, "normal range of load lines is 0 to 0.25m", False)
        ' Last check in the method. Switching frequency is bounded at 500 to 1000 (kHz per the
        ' text), the same as loop 0.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L1_CMD_FREQUENCY_SWITCH, 500, 1000, "typical range is 500K to 1MHz", False)

    End Sub

#End Region

End Class
