' Checks one fixed chip configuration by making a long, flat sequence of calls. Each call names
' one register and either one target, through CheckRegisterValue, or a lower and upper bound,
' through CheckRegisterRange, plus a note text and the flag False. There is no branch or loop, so
' every listed call runs on each invocation and no register is skipped because of another
' register's value. Device-wide settings come first, then per-phase gain and offset registers and
' the VID limits, and last two nearly matching groups for the L0 and L1 registers. No call reads
' the result of another and the method keeps no state of its own, so the order of the calls only
' sets the order in which registers are visited.
Partial Public Class SugarloafR1ConfigurationChecker
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes no arguments and returns nothing; all input is the register identifiers and literals
    ''' written inline, and any outcome comes from the two helpers. Every call passes False as its
    ''' last argument, so this method never varies that flag. The note beside each target is plain
    ''' text that no code derives from the number, so changing a target means editing the note
    ''' separately to keep them in step.
    ''' </summary>
    Private Sub Checknvidia_14Plus2()
        ' The note ties target 0 to 5 mV steps, and the VID limits checked further down follow
        ' that step size (for example 80 codes × 5 mV = 0.4 V). Changing this target without
        ' revisiting those limits would leave their notes out of step.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.NVIDIA_VID_RESOLUTION, 0, "set to 0 for 5mV DAC", False)  'nvidia_vid_resolution
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.DEVICE_PERSONALITY, 2, "Set '2' for nvidia", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.ALLOW_MERGE, 1, "enable pulse merge", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.OVER_TEMP_HYS, 0, "8C hysterisis ", False)
        ' These five bus-interface settings share the same note text and differ only in target:
        ' the two deglitch enables expect 1, while the delay and hold settings expect 0.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.I2C_SCL_DEGLITCH_EN, 1, "Recommended value", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.I2C_SDA_DEGLITCH_EN, 1, "Recommended value", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.I2C_REDUCED_DELAY, 0, "Recommended value", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.I2C_ADD_DOUT_HOLD, 0, "Recommended value", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.I2C_ADD_DIN_HOLD, 0, "Recommended value", False)
        ' The note describes a warning to give when the value is 0, but the call itself has no
        ' branch; it passes target 1 and the text, and anything reported for a mismatch comes from
        ' CheckRegisterValue.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.I2C_USE_ADDR_OFFSET, 1, "if 0, warn user that address offset is disable", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.PMB_NO_CML_ON_BUS_SCAN, 1, "if not set to 1, recommend 1 to prevent CML faults for too short commands", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.PMB_PAGE_PLUS_LATCH_NEW_PAGE, 0, "Recommended value", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.PMB_TIMEOUT_DISABLE, 0, "set to 0", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.PMB_PEC_MODE, 0, "Recommended value", False)
        ' As with the address-offset check, the conditional wording lives only in the note; target
        ' 0 is passed unconditionally.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.VIN_DIV_MODE, 0, "if 1, warn user that VIN divider must be 1/22 ", False)
        ' The note makes the target depend on bit 3 of another setting, yet the call passes 0 with
        ' no condition. The same holds for the bit-4 condition on IMON_MAX_CODE below; neither bit
        ' is read anywhere in this method.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.EN_IOUT_OC_ON_CAT_FAULT, 0, "must be 0 if package_config[3] = 0", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.VCPU_HIGH_RELEASE_EN, 1, "enable LSFET off before 0V", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.GLOBAL_FAULT_EN, 0, "only shutdown faulted loop", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.ENABLE_POC_FLAG, 1, "enable PMBUS reporting of phase OC", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.AUTO_LOW_POWER_EN, 0, "do not enable automatic diode emulation", False)
        ' This agrees with the phase counts checked below: loop 1 expects 14 active phases and
        ' loop 2 expects 2. Both are non-zero, which is exactly the case in which the note
        ' requires 0.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.DISABLE_OUTPUT, 0, "must be 0 if loop_1_phase_active_max and loop_2_phase_active_max are both not 0", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.VAUX_UV_EN, 1, "Set to 1 with VAUXSEN enabled", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.VCC_UV_EN, 1, "enable 3.3V low shutdown", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.FIXED_OVP_THRESH, 1, "start up OVP = 1.2V", False)
        ' The two VAUX thresholds share one scale implied by their notes: 144 / 4.5 V = 128 / 4.0
        ' V = 32 codes per volt, or 31.25 mV per code. This puts the on level 16 codes (0.5 V)
        ' above the off level.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.VAUX_UV_HTH, 144, "VAUX on = 4.5V", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.VAUX_UV_LTH, 128, "VAUX off = 4.0V", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.BCC_TIME, 0, "to to 0 with VOUT less than 1.5V", False)
        ' The note's 2.55 V and 1024 A apply only when bit 4 of the package setting is 1; the call
        ' passes 5 regardless.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.IMON_MAX_CODE, 5, "2.55V = 1024A if package_config[4] = 1", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.FAST_PB_UPDATE, 1, "4 KHZ update rate for LSPBAL", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.TELEMETRY_BW, 7, "PMBUS telemtry filter BW = 269Hz", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.DELAY_VRHOT, 0, "do not delay VR_HOT# response", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.D2P_PWM_TRI_STATE_1SHOT_DEL, 3, "set to 25nsec", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.D2A_ISNS_AFE_EN_3MHZ_FILT, 0, "use 8MHz filter", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.D2A_POR_SLEEP_MODE_EN, 0, "do not enable sleep mode", False)
        ' PWM1 to PWM8 expect 1, while PWM9 and above expect 255. The note on the next line ties
        ' 255, which has all eight low bits set, to the eight outputs PWM9 to PWM16, so the two
        ' registers use different targets for the same feature.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.D2P_PWM_EN_TRI_STATE_BOOST_MOD1_8, 1, "enable tri-state boost on PWM1 to 8", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.D2P_PWM_EN_TRI_STATE_BOOST_MOD9PLUS, 255, "enable tri-state boost on PWM9 to 16", False)
        ' All four input-threshold selects expect 0, which each note describes as the TTL level.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.LVT_THRESH_I2C, 0, "set threshold to TTL", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.LVT_THRESH_ENABLE, 0, "set threshold to TTL", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.LVT_THRESH_EN2_PWROK, 0, "set threshold to TTL", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.LVT_THRESH_OTHERS, 0, "set threshold to TTL", False)
        ' The notes imply the pulse count is the register value plus two: 0 allows 2 pulses on
        ' loop 1, and 2 allows 4 on loop 2.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.LOOP_1_MAX_PULSE_CNT, 0, "allow 2 pulses", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.LOOP_2_MAX_PULSE_CNT, 2, "allow 4 pulses", False)
        ' Loop 1 expects at most 14 phases and loop 2 expects 2, which makes 16 in total and
        ' matches the sixteen per-phase gain and offset registers checked next. The PS1 targets of
        ' 0 are described as one phase, so those counts start at one for a value of 0.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.LOOP_1_PHASE_ACTIVE_PS1, 0, "1 phase in low power mode", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.LOOP_1_PHASE_ACTIVE_MAX, 14, "14 phases", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.LOOP_2_PHASE_ACTIVE_PS1, 0, "1 phase in low power mode", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.LOOP_2_PHASE_ACTIVE_MAX, 2, "2 phases", False)
        ' Sixteen gain registers, one per phase, all expect 0. Together with the sixteen offset
        ' registers below, which expect 2, adding or removing a phase means editing both runs so
        ' they stay the same length.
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
        ' All four protection settings expect 0.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.WRITE_PROTECT_MODE, 0, "typically set to 0, not used", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.READ_PROTECT_MODE, 0, "typically set to 0, not used", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.WRITE_PROTECT_SECTION, 0, "typically set to 0, not used", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.READ_PROTECT_SECTION, 0, "typically set to 0, not used", False)
        ' At the same 5 mV per code, 255 codes is 1.275 V, and 255 is the largest value that fits
        ' in eight bits.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.NVIDIA_VID_MAX, 255, "VMAX = 1.275V", False)  'SVID_VMAX (for Nvidia VID, this must be set to 255)
        ' 80 × 5 mV = 0.4 V and 60 × 5 mV = 0.3 V, so the standby level sits 20 codes below the
        ' minimum.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.NVIDIA_VID_MIN, 80, "VMIN = 0.4V", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.NVIDIA_VID_STANDBY, 60, "V_STBY = 0.3V", False)
        ' Every register from here to the end of the L0 group carries the L0_ prefix. The L1 group
        ' that follows repeats most of these entries with the same targets, so most entries here
        ' have a same-named L1_ twin that has to be edited separately. The two groups differ where
        ' noted below.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_C_COMP_OVP_EN, 1, "enable comparator, required for relative OVP", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_C_COMP_UVP_EN, 1, "enable comparator, required for relative UVP", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_DR_BLADE_MODE, 0, "no DR_BLADE", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_LSPB_EN, 1, "enable Low speed phase balance", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_TSEN_FAULT_EN, 1, "enable shut down", False)
        ' The response target 1 follows its enable target 1 on the previous line; the note says
        ' the response follows the OCP response, whose target of 192 is checked further down in
        ' this group.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_TSEN_FAULT_RESPONSE, 1, "response per OCP response", False)
        ' This is the first range check. Every range call in this method lists the lower bound
        ' before the upper one. The note's 36 to 48 mV is only a text label; the bounds passed are
        ' the raw codes 8 and 12.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_ERR_LTH, 8, 12, "recommended range is 36 to 48mV", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_MIN_PULSE_WIDTH, 2, 4, "Recommended range is 20 to 40 nsec", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_RELATIVE_OVP_THRESH_EN, 1, "Enable relative OVP ", False)
        ' Each relative protection threshold is preceded by an enable check expecting 1, and both
        ' comparator enables above also expect 1. The range 2 to 7 applies to OVP and UVP alike.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_RELATIVE_OVP_THRESH, 2, 7, "recommended range is 100mV to 400mV", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_RELATIVE_UVP_THRESH_EN, 1, "Enable relative UVP ", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_RELATIVE_UVP_THRESH, 2, 7, "recommended range is 100mV to 400mV", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_EN_OVP_ON_DISABLE, 1, "enable OVP with VR disabled", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_PSI_OC_EN, 0, "add phases, do not OCP", False)
        ' The note implies 2 A per code: 10 × 2 = 20 A and 15 × 2 = 30 A.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_PSI_OC_LIMIT, 10, 15, "recommended range is 20A to 30A ", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_PI_FAULT_EN, 1, "enable phase fault", False)
        ' This threshold is checked only for L0; the L1 group has no matching call.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_LSPB_ITH, 0, "1A threshold", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_IOUT_OC_FAULT_RESP_DLY, 0, "do not delay OC response", False)
        ' The note implies 0.5 A per code: 100 × 0.5 = 50 A and 150 × 0.5 = 75 A, so the bounds
        ' are codes, not amps.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_PHASE_CURRENT_LIMIT, 100, 150, "recommended range is 50A to 75A ", False)
        ' Each of the three loop gains gets its own call with only its own register and decimal
        ' bounds, so no call relates KP, KI and KD to one another.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_KP, 60, 90, "normal range is 60 to 90 dec ", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_KI, 50, 70, "normal range is 50 to 70 dec ", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_KD, 95, 127, "normal range is 95 to 127 dec ", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_KPOLE1, 2, 6, "normal range is 2 to 6", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_KPOLE2, 2, 6, "normal range is 2 to 6", False)
        ' L0 expects 1 here while L1 expects 0; the two notes tie the difference to output
        ' capacitance.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_DIODE_EMU_X2, 1, "enable 2x with large C_OUT", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_DIODE_EMU_PW, 4, 6, "normal range is 4 to 6", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_DIODE_EMU_THRESH, 0, 2, "normal range is 0 to 2", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_DE_OFF_TIME_ADJ, 1, "set 62ns", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_FC_ENTRY_SLOPE_TH, 1, "use 1 for best ATA performance", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_FC_SHAPE, 3, 5, "normal range is 3 to 5", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_FC_P, 8, 16, "normal range is 8 to 16 dec", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_FC_D, 8, 12, "normal range is 8 to 12 dec", False)
        ' The entry and exit thresholds imply 4 mV per code: entry 4 to 8 gives 16 to 32 mV, and
        ' exit 3 to 7 gives 12 to 28 mV. The exit note asks for a value equal to the entry value
        ' or one less, but each call passes a single register, so no call here relates the two.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_FC_ENTRY_ERR_TH, 4, 8, "normal range is 16 to 32 mV", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_FC_EXIT_ERR_TH, 3, 7, "normal range is 12 to 28 mV,  should be same as or 1 less than entry_err value", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_FC_EXIT_SLOPE_TH, 0, "use 0 for best ATA performance", False)
        ' In L0 the frequency threshold is a single target of 2, and the error and current
        ' thresholds are ranges. In L1 this is reversed: frequency is the range 1 to 2, and the
        ' other two are single targets 4 and 10.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_HSPB_FREQ_TH, 2, "enable HSPB with load rep rate above or 94 KHz", False)
        ' The note's 12 or 16 mV match codes 3 and 4 at the same 4 mV per code as the FC error
        ' thresholds above.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_HSPB_ERR_TH, 3, 4, "enable HSPB with error voltage= 12v or 16mV", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_HSPB_THRESH, 5, 10, "enable HSPB with phase current delta = 10A", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_HSPB_ENTER_LATENCY, 0, "enter HSPB with 0 nsec delay", False)
        ' Enter latency 0 and exit latency 7, which the note gives as 2.3 µs, are the same in both
        ' groups.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_HSPB_EXIT_LATENCY, 7, "delay HSPB exit 2.3usec  ", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_LE_TH, 3, "set DE exit threshold to 20mV", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_DB_DURATION, 1, 3, "set the body brake duration  ", False)
        ' The two limit enables below refer to this threshold in their notes, so changing this
        ' target changes the rate at which both of those behaviours stop.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_BBRK_FREQ_TH, 3, "stop body brake with load rep rate > 230KHz ", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_V_LIFT, 0, "do not add temporary offset to VOUT", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_LIMIT_FC, 1, "stop ATA with load rep rate > bbrk_freq_th ", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_LIMIT_OVERSHOOT, 1, "stop overshoot with load rep rate > bbrk_freq_th ", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_REDUCE_DVID_SPEED, 0, "do not reduce DVID speed", False)
        ' Both bounds are above 0, so the range itself covers the note's rule that the value must
        ' not be 0.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_MAX_PW, 16, 32, "do not set to 0", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_VBOOT, 64, 255, "Typical Range", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_DUTYC_NOM, 6, "should be 6 for Vorager PS", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_ISNS_HCR_SENSE, 0, "set to 0 for non-VoyagerHC PS", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_ISNS_AFE_ATTENUATION_ENABLE, 0, "set to 0 for non-VoyagerHC PS", False)
        ' The settings on this line and the next few are single fixed targets (11, 4, 8, 3, 1);
        ' the notes describe a lower and an upper boundary, each with its own gain.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_ISNS_D_GAIN, 11, "set gain to 11 for Voyager PS", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_VAUX_B1, 4, "set lower boundary to 5V for Voyager PS", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_ISNS_VAUX_GAIN1, 8, "gain set to 8  for Voyager PS", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_VAUX_B2, 3, "set upper boundary to 5V  for Voyager PS", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_ISNS_VAUX_GAIN2, 1, "gain set to 1  for Voyager PS", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_IIN_PER_PHASE_OFFSET, 0, 4, "normal range is 0 to 4 dec", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_IIN_FIXED_OFFSET, 0, 4, "normal range is 0 to 4 dec", False)
        ' The three ISYN settings have fixed targets of 6, 2 and 2, and L1 repeats them with the
        ' same values.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_ISYN_P, 6, "set a gain of 6 for the emulated current ", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_ISYN_IG_WINDOW, 2, "set the ignore window to 320nsec", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_ISYN_I, 2, "set the I term to 2", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_IOUT_CALC_METHOD, 0, "measured current except short off times", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_PWM_NEG_DLY, 0, "0 nsec fall edge delay to cal emulated current", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_PWM_POS_DLY, 0, "20 nsec rise edge delay to cal emulated current", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_LOADLINE_BW, 8, 12, "normal range for load line BW ", False)
        ' The typical value 2 in the note lies in the middle of the allowed range 0 to 4.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_DUTYC_ADJ, 0, 4, "typically set to 2", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_VMAX_VALUE, 10, 15, "typically set to 15", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_TC_OFFSET, 0, "set offset to 0", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_TEMPERATURE_OFFSET, 0, "set offset to 0", False)
        ' The note implies 0.25 A per code: 12 × 0.25 = 3 A and 24 × 0.25 = 6 A.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_INDUCTOR_NI_THRESH, 12, 24, "typical range is 3 to 6A", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_INDUCTANCE_RECIPROCAL, 106, 213, "typical range is 100nH to 200nH", False)
        ' The two SVID offset checks and the IOUT scaling check that follows appear only in L0; L1
        ' has no counterpart calls.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_SVID_FINE_OFFSET, 0, "set toffset to 0", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_SVID_VOUT_OFFSET, 0, "set offset to 0", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_SVT_IOUT_SCALE, 0, "set IOUT scaling to 100% (no scaling)", False) ' Valid for SVID Mode only and FW 1.02 and above
        ' The upper bound here is 511, while L1 caps the same limit at 250; the L1 call carries
        ' the worked amps.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_SVI_IOUT_OC_FAULT_LIMIT, 50, 511, "set slow OCP between 50A and 1022A", False)
        ' The bounds for the transition rate, VIN on, VIN off and VIN overvoltage are raw register
        ' words far larger than the volts or mV/µs in their notes, so the notes cannot be checked
        ' by simple scaling. The VIN on range's lower bound 61472 equals the VIN off range's upper
        ' bound, matching the 8 V that both notes share. L0 and L1 use identical bounds for all
        ' four.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_CMD_VOUT_TRANSITION_RATE, 59393, 59509, "normal range is 0.125 to 15 mV/usec", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_CMD_VIN_ON, 61472, 61480, "normal range is 8V to 10V", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_CMD_VIN_OFF, 61464, 61472, "normal range is 6V to 8V", False)
        ' 192 is the only fixed target among this group's command registers, and the note
        ' describes it as shutdown.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_CMD_IOUT_OC_FAULT_RESPONSE, 192, "Recommended OCP fault response: Shutdown", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_CMD_VIN_OV_FAULT_LIMIT, 57552, 57584, "normal range is 13V to 15V", False)
        ' The droop upper bound is 28 here and 26 in L1.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_CMD_VOUT_DROOP, 0, 28, "normal range of load lines is 0 to 0.25m", False)
        ' The note reads 500 to 1000 as 500 kHz to 1 MHz, which is one code per kHz.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_CMD_FREQUENCY_SWITCH, 500, 1000, "typical range is 500K to 1MHz", False)
        ' This starts the L1 group, which mirrors L0 entry for entry except for these differences:
        ' no LSPB_ITH call, no SVID offset or IOUT scaling calls, DIODE_EMU_X2 expects 0, the FC
        ' exit threshold allows 0 to 7, the HSPB settings swap between fixed and ranged, and the
        ' slow OCP limit and droop have lower upper bounds.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_C_COMP_OVP_EN, 1, "enable comparator, required for relative OVP", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_C_COMP_UVP_EN, 1, "enable comparator, required for relative UVP", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_DR_BLADE_MODE, 0, "no DR_BLADE", False)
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
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_DIODE_EMU_X2, 0, "set to 0 with less COUT", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L1_DIODE_EMU_PW, 4, 6, "normal range is 4 to 6", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L1_DIODE_EMU_THRESH, 0, 2, "normal range is 0 to 2", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_DE_OFF_TIME_ADJ, 1, "set 62nsec", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_FC_ENTRY_SLOPE_TH, 1, "use 1 for best ATA performance", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L1_FC_SHAPE, 3, 5, "normal range is 3 to 5", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L1_FC_P, 8, 16, "normal range is 8 to 16 dec", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L1_FC_D, 8, 12, "normal range is 8 to 12 dec", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L1_FC_ENTRY_ERR_TH, 4, 8, "normal range is 16 to 32 mV", False)
        ' With a lower bound of 0, L1 allows exit thresholds down to 0 mV, where L0 starts at 3
        ' (12 mV).
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L1_FC_EXIT_ERR_TH, 0, 7, "normal range is 0 to 28 mV,  should be same as or 1 less than entry_err value", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_FC_EXIT_SLOPE_TH, 0, "use 0 for best ATA performance", False)
        ' The range is 1 to 2, which the note reads as 47 or 94 kHz; L0 fixes this value at 2.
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
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L1_MAX_PW, 16, 32, "do not set to 0", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L1_VBOOT, 64, 255, "typical range", False)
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
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_PWM_POS_DLY, 0, "20 nsec rise edge delay to cal emulated current", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L1_LOADLINE_BW, 8, 12, "normal range for load line BW ", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L1_DUTYC_ADJ, 0, 4, "typically set to 2", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L1_VMAX_VALUE, 10, 15, "typically set to 2", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_TC_OFFSET, 0, "set offset to 0", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_TEMPERATURE_OFFSET, 0, "set offset to 0", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L1_INDUCTOR_NI_THRESH, 12, 24, "typical range is 3 to 6A", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L1_INDUCTANCE_RECIPROCAL, 106, 213, "typical range is 100nH to 200nH", False)
        ' At 2 A per code, 50 to 250 is 100 A to 500 A, as the note says; L0 shares the lower
        ' bound 50 but allows values up to 511.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L1_SVI_IOUT_OC_FAULT_LIMIT, 50, 250, "set slow OCP between 100A and 500A", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L1_CMD_VOUT_TRANSITION_RATE, 59393, 59509, "normal range is 0.125 to 15 mV/usec", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L1_CMD_VIN_ON, 61472, 61480, "normal range is 8V to 10V", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L1_CMD_VIN_OFF, 61464, 61472, "normal range is 6V to 8V", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L1_CMD_IOUT_OC_FAULT_RESPONSE, 192, "Recommended OCP fault response: Shutdown", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L1_CMD_VIN_OV_FAULT_LIMIT, 57552, 57584, "normal range is 13V to 15V", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L1_CMD_VOUT_DROOP, 0, 26, "normal range of load lines is 0 to 0.25m", False)
        ' This is the last check, and the method ends after it. A register added to either loop
        ' group belongs inside that group's run, so that the L0 and L1 lists stay parallel.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L1_CMD_FREQUENCY_SWITCH, 500, 1000, "typical range is 500K to 1MHz", False)

    End Sub


End Class
