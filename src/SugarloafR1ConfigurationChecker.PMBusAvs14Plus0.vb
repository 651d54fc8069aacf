' Audits a device configuration against a fixed table of expected register settings for the 14+0
' PMBus/AVS arrangement, where loop 1 is given fourteen phases and loop 2 is switched off. One
' private method walks the registers in a fixed sequence and hands each one to one of three
' helpers: CheckRegisterValue with one expected number, CheckRegisterRange with two bounds (the
' smaller always first), or CheckRegisterValues with two listed numbers. Each call also carries a
' note giving the intended setting, often with its physical meaning, and a trailing False flag.
' The method keeps no state and returns nothing, so the outcome of the audit comes only from
' inside those helpers.
Partial Public Class SugarloafR1ConfigurationChecker
    Inherits System.Windows.Forms.Form



#Region "PMBus/AVS mode (14+0)"

    ''' <summary>
    ''' Runs the whole 14+0 audit in one pass, grouped roughly as mode selection, I2C/PMBus bus
    ''' options, AVS bus and pad options, protection and telemetry, phase assignment, per-phase
    ''' current sense, then loop 0 control and PMBus command values. Every call passes False as its
    ''' last argument, so whatever that flag selects in the helpers is the same for every register
    ''' here.
    ''' </summary>
    Private Sub CheckPMBus_AVS_14Plus0()

        ' The personality register comes first because a value of 0 is what makes this PMBus/AVS
        ' table apply; the later expectations assume this mode.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.DEVICE_PERSONALITY, 0, "Set '0' for PMBus/AVS mode", False)

        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.ALLOW_MERGE, 1, "enable pulse merge", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.OVER_TEMP_HYS, 0, "8C hysterisis ", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.I2C_SCL_DEGLITCH_EN, 1, "Recommended value", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.I2C_SDA_DEGLITCH_EN, 1, "Recommended value", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.I2C_REDUCED_DELAY, 0, "Recommended value", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.I2C_ADD_DOUT_HOLD, 0, "Recommended value", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.I2C_ADD_DIN_HOLD, 0, "Recommended value", False)
        ' These two notes describe the message the user should see rather than a setting, so the
        ' note text is what carries the advice when the register differs from 1.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.I2C_USE_ADDR_OFFSET, 1, "if 0, warn user that address offset is disable", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.PMB_NO_CML_ON_BUS_SCAN, 1, "if not set to 1, recommend 1 to prevent CML faults for too short commands", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.PMB_TIMEOUT_DISABLE, 0, "set to 0", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.PMB_PEC_MODE, 0, "Recommended value", False)

        ' Unlike a range check, this passes two separate acceptable values, 3 and 4, rather than
        ' bounds, so a value such as 5 is not one of the listed numbers.
        CheckRegisterValues(SugarloafR1RegisterList.SugarloafR1.AVS_IDLE_ENTER_DELAY, 3, 4, "Recommended minimum = 4", False)
        ' The bounds 6 and 15 span a 4-bit field, since 15 is 0xF; the note's minimum "A" is
        ' hexadecimal 10, which lies inside these bounds.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.AVS_TIMEOUT_VALUE, 6, 15, "Recommended minimum = A", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.AVS_ALERT_REQ_DISABLE, 0, "Recommend 0 to enable the AVS ALERT", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.AVS2PMB_UPDATE_MODE, 0, "Let OPERATION in PMBus control update mode", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.AVS_IOUT_BW, 2, "7.5KHz filter band width", False)

        ' Local address 1 is expected at 0 and address 2 at 1, so the two AVS local addresses are
        ' kept distinct.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.AVS_LOCAL_ADDR_1, 0, "typical value", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.AVS_LOCAL_ADDR_2, 1, "typical value", False)

        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.AVS_VDDIO_SEL, 0, "Typical VDDIO is 1V", False)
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

        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.SVI_TIMEOUT_VALUE, 6, "1usec time out", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.VIN_DIV_MODE, 0, "if 1, warn user that VIN divider must be 1/22 ", False)
        ' The expected 0 is tied in its note to bit 3 of the package configuration; this method
        ' does not read that bit, so the check of 0 applies regardless.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.EN_IOUT_OC_ON_CAT_FAULT, 0, "must be 0 if package_config[3] = 0", False)

        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.VCPU_HIGH_RELEASE_EN, 1, "enable LSFET off before 0V", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.GLOBAL_FAULT_EN, 0, "only shutdown faulted loop", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.ENABLE_POC_FLAG, 1, "enable PMBUS reporting of phase OC", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.AUTO_LOW_POWER_EN, 0, "do not enable automatic diode emulation", False)
        ' DISABLE_OUTPUT = 2 switches off loop 2, which is the "+0" half of the 14+0 arrangement;
        ' the loop 2 phase and pulse settings below are still checked even though that loop is
        ' off.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.DISABLE_OUTPUT, 2, "2 = disable loop 2", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.VAUX_UV_EN, 1, "Set to 1 with VAUXSEN enabled", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.VCC_UV_EN, 1, "enable 3.3V low shutdown", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.FIXED_OVP_THRESH, 1, "start up OVP = 1.2V", False)
        ' Worked scale for the VAUX thresholds: 144 / 4.5 V and 128 / 4.0 V both give 32 codes per
        ' volt, so the 16-code gap between the on and off thresholds is 0.5 V of hysteresis.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.VAUX_UV_HTH, 144, "VAUX on = 4.5V", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.VAUX_UV_LTH, 128, "VAUX off = 4.0V", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.BCC_TIME, 0, "to to 0 with VOUT less than 1.5V", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.IMON_MAX_CODE, 5, "2.55V = 1024A if package_config[4] = 1", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.FAST_PB_UPDATE, 1, "4 KHZ update rate for LSPBAL", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.TELEMETRY_BW, 7, "PMBUS telemtry filter BW = 269Hz", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.DELAY_VRHOT, 0, "do not delay VR_HOT# response", False)

        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.D2P_PWM_TRI_STATE_1SHOT_DEL, 3, "set to 25nsec", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.D2A_ISNS_AFE_EN_3MHZ_FILT, 0, "use 8MHz filter", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.D2A_POR_SLEEP_MODE_EN, 0, "do not enable sleep mode", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.D2P_PWM_EN_TRI_STATE_BOOST_MOD1_8, 1, "enable tri-state boost on PWM1 to 8", False)
        ' 255 sets all eight bits of this register, one for each of the eight outputs PWM9 through
        ' PWM16 named in the note, while the PWM1–8 register above takes the single value 1.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.D2P_PWM_EN_TRI_STATE_BOOST_MOD9PLUS, 255, "enable tri-state boost on PWM9 to 16", False)

        ' The input-threshold group chooses LVT for the AVS and ENABLE inputs (1) and TTL for I2C,
        ' EN2/PWROK and the remaining inputs (0).
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.LVT_THRESH_I2C, 0, "set threshold to TTL", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.LVT_THRESH_AVS, 1, "set AVS thresh to LVT", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.LVT_THRESH_ENABLE, 1, "set threshold to LVT", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.LVT_THRESH_EN2_PWROK, 0, "set threshold to TTL", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.LVT_THRESH_OTHERS, 0, "set threshold to TTL", False)

        ' Per the two notes the pulse-count code is the pulse count minus two: 0 allows 2 pulses
        ' on loop 1 and 2 allows 4 pulses on loop 2.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.LOOP_1_MAX_PULSE_CNT, 0, "allow 2 pulses", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.LOOP_2_MAX_PULSE_CNT, 2, "allow 4 pulses", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.LOOP_1_PHASE_ACTIVE_PS1, 0, "1 phase in low power mode", False)
        ' 14 is the "14" of 14+0: loop 1 is given fourteen phases at full power, while loop 2's
        ' maximum is checked as 0 just below.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.LOOP_1_PHASE_ACTIVE_MAX, 14, "14 phases", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.LOOP_2_PHASE_ACTIVE_PS1, 0, "1 phase in low power mode", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.LOOP_2_PHASE_ACTIVE_MAX, 0, "2 phases", False)
        ' Gain checks cover all sixteen phase slots, not only the fourteen given to loop 1, so
        ' slots 15 and 16 must also read 0.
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
        ' The offset checks likewise run over all sixteen phase slots, each expecting 2.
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

        ' All four protection fields are expected at 0; a nonzero value in any one of them is
        ' checked separately.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.WRITE_PROTECT_MODE, 0, "typically set to 0, not used", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.READ_PROTECT_MODE, 0, "typically set to 0, not used", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.WRITE_PROTECT_SECTION, 0, "typically set to 0, not used", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.READ_PROTECT_SECTION, 0, "typically set to 0, not used", False)


        ' Both comparators are enabled here because the relative OVP and UVP checks further down
        ' rely on them.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_C_COMP_OVP_EN, 1, "enable comparator, required for relative OVP", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_C_COMP_UVP_EN, 1, "enable comparator, required for relative UVP", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_DR_BLADE_MODE, 0, "no DR_BLADE", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_VID_DAC_HIGH_RES, 1, "enable 0.625mV DAC LSB", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_LSPB_EN, 1, "enable Low speed phase balance", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_TSEN_FAULT_EN, 1, "enable shut down", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_TSEN_FAULT_RESPONSE, 1, "response per OCP response", False)
        ' Range-checked registers such as this accept any value between the two bounds, so a value
        ' of 10 passes just as 8 or 12 would.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_ERR_LTH, 8, 12, "recommended range is 36 to 48mV", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_MIN_PULSE_WIDTH, 2, 4, "Recommended range is 20 to 40 nsec", False)

        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_RELATIVE_OVP_THRESH_EN, 1, "Enable relative OVP ", False)
        ' OVP and UVP thresholds share the same 2 to 7 bounds and the same 100 mV to 400 mV note,
        ' so both trip points are audited alike.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_RELATIVE_OVP_THRESH, 2, 7, "recommended range is 100mV to 400mV", False)

        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_RELATIVE_UVP_THRESH_EN, 1, "Enable relative UVP ", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_RELATIVE_UVP_THRESH, 2, 7, "recommended range is 100mV to 400mV", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_EN_OVP_ON_DISABLE, 1, "enable OVP with VR disabled", False)

        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_PSI_OC_EN, 0, "add phases, do not OCP", False)
        ' Worked scale from the note: 10 to 15 codes map to 20 A to 30 A, which is 2 A per code.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_PSI_OC_LIMIT, 10, 15, "recommended range is 20A to 30A ", False)

        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_PI_FAULT_EN, 1, "enable phase fault", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_LSPB_ITH, 0, "1A threshold", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_IOUT_OC_FAULT_RESP_DLY, 0, "do not delay OC response", False)
        ' Worked scale from the note: 100 to 150 codes map to 50 A to 75 A, which is 0.5 A per
        ' code, so 120 would mean 60 A.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_PHASE_CURRENT_LIMIT, 100, 150, "recommended range is 50A to 75A ", False)

        ' The compensation gains and poles are range-checked, not fixed, since their notes call
        ' these normal ranges in decimal rather than one required value.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_KP, 60, 90, "normal range is 60 to 90 dec ", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_KI, 50, 70, "normal range is 50 to 70 dec ", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_KD, 95, 127, "normal range is 95 to 127 dec ", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_KPOLE1, 2, 6, "normal range is 2 to 6", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_KPOLE2, 2, 6, "normal range is 2 to 6", False)

        ' The 2x diode-emulation setting is expected on, with the pulse width and threshold that
        ' follow range-checked around it.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_DIODE_EMU_X2, 1, "enable 2x with large C_OUT", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_DIODE_EMU_PW, 4, 6, "normal range is 4 to 6", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_DIODE_EMU_THRESH, 0, 2, "normal range is 0 to 2", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_DE_OFF_TIME_ADJ, 1, "set 62ns", False)

        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_FC_ENTRY_SLOPE_TH, 1, "use 1 for best ATA performance", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_FC_SHAPE, 3, 5, "normal range is 3 to 5", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_FC_P, 8, 16, "normal range is 8 to 16 dec", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_FC_D, 8, 12, "normal range is 8 to 12 dec", False)
        ' Worked scale from the note: 4 to 8 codes map to 16 mV to 32 mV, which is 4 mV per code.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_FC_ENTRY_ERR_TH, 4, 8, "normal range is 16 to 32 mV", False)
        ' At the same 4 mV per code, 3 to 7 gives 12 mV to 28 mV. Each register is checked on its
        ' own, so the note's rule that exit should equal entry or be one code lower is not tested
        ' by these two range checks together.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_FC_EXIT_ERR_TH, 3, 7, "normal range is 12 to 28 mV,  should be same as or 1 less than entry_err value", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_FC_EXIT_SLOPE_TH, 0, "use 0 for best ATA performance", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_HSPB_FREQ_TH, 2, "enable HSPB with load rep rate above or 94 KHz", False)
        ' At 4 mV per code, the two allowed values 3 and 4 are the 12 mV and 16 mV named in the
        ' note.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_HSPB_ERR_TH, 3, 4, "enable HSPB with error voltage = 12mV or 16mV", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_HSPB_THRESH, 5, 10, "typically between 5 to 10A", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_HSPB_ENTER_LATENCY, 0, "enter HSPB with 0 nsec delay", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_HSPB_EXIT_LATENCY, 7, "delay HSPB exit 2.3usec  ", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_LE_TH, 3, "set DE exit threshold to 20mV", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_DB_DURATION, 1, 3, "set the body brake duration  ", False)
        ' The frequency threshold set here is the one that the LIMIT_FC and LIMIT_OVERSHOOT notes
        ' below refer to as bbrk_freq_th.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_BBRK_FREQ_TH, 3, "stop body brake with load rep rate > 230KHz ", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_V_LIFT, 0, "do not add temporary offset to VOUT", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_LIMIT_FC, 1, "stop ATA with load rep rate > bbrk_freq_th ", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_LIMIT_OVERSHOOT, 1, "stop overshoot with load rep rate > bbrk_freq_th ", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_REDUCE_DVID_SPEED, 0, "do not reduce DVID speed", False)
        ' The lower bound of 16 means a value of 0 falls outside the range and is checked against
        ' the note's warning not to use 0.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_MAX_PW, 16, 32, "do not set to 0", False)

        ' This block fixes the current-sense settings for the power stage named in the notes; the
        ' two boundaries B1 and B2 each pair with the gain checked right after them.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_DUTYC_NOM, 6, "should be 6 for Vorager PS", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_ISNS_HCR_SENSE, 0, "set to 0 for non-VoyagerHC PS", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_ISNS_AFE_ATTENUATION_ENABLE, 0, "set to 0 for non-VoyagerHC PS", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_ISNS_D_GAIN, 11, "set gain to 11 for Voyager PS", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_VAUX_B1, 4, "set lower boundary to 5V for Voyager PS", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_ISNS_VAUX_GAIN1, 8, "gain set to 8  for Voyager PS", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_VAUX_B2, 3, "set upper boundary to 5V  for Voyager PS", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_ISNS_VAUX_GAIN2, 1, "gain set to 1  for Voyager PS", False)

        ' Both input-current offsets share the bounds 0 to 4, so either can be anywhere in that
        ' span independently of the other.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_IIN_PER_PHASE_OFFSET, 0, 4, "normal range is 0 to 4 dec", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_IIN_FIXED_OFFSET, 0, 4, "normal range is 0 to 4 dec", False)

        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_ISYN_P, 6, "set a gain of 6 for the emulated current ", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_ISYN_IG_WINDOW, 2, "set the ignore window to 320nsec", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_ISYN_I, 2, "set the I term to 2", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_IOUT_CALC_METHOD, 0, "measured current except short off times", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_PWM_NEG_DLY, 0, "0 nsec fall edge delay to cal emulated current", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_PWM_POS_DLY, 0, "20 nsec rise edge delay to cal emulated current", False)

        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_LOADLINE_BW, 8, 12, "normal range for load line BW ", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_DUTYC_ADJ, 0, 4, "typically set to 2", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_VMAX_VALUE, 10, 15, "typically set to 15", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_TC_OFFSET, 0, "set offset to 0", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_TEMPERATURE_OFFSET, 0, "set offset to 0", False)

        ' Worked scale from the note: 12 to 24 codes map to 3 A to 6 A, which is 0.25 A per code.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_INDUCTOR_NI_THRESH, 12, 24, "typical range is 3 to 6A", False)
        ' The bounds differ by about a factor of two (106 to 213), matching the two-to-one span of
        ' 100 nH to 200 nH in the note.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_INDUCTANCE_RECIPROCAL, 106, 213, "typical range is 100nH to 200nH", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_AVS_CURRENT_READ_RES, 1, "set to 20mV per LSB for > 655A reporting", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_SVID_FINE_OFFSET, 0, "set toffset to 0", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_SVID_VOUT_OFFSET, 0, "set offset to 0", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_SVT_IOUT_SCALE, 0, "set IOUT scaling to 100% (no scaling)", False)
        ' The upper bound 511 is the largest 9-bit value (2^9 − 1), so the top of the range is the
        ' field's full scale.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_SVI_IOUT_OC_FAULT_LIMIT, 50, 511, "set slow OCP between 50A and 1022A", False)

        ' In the PMBus VOUT_MODE byte the low five bits are a two's-complement exponent: 20 read
        ' as a 5-bit signed number is 20 − 32 = −12, matching the note, and the upper bits are 0
        ' for linear mode.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_CMD_VOUT_MODE, 20, "set VOUT_MODE to -12", False)
        ' With the exponent −12 from VOUT_MODE, a code N means N / 4096 volts: 4096 gives 1.0 V
        ' and 2458 gives about 0.600 V, the bounds in the note.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_CMD_VOUT_COMMAND, 2458, 4096, "normal VOUT range is 0.6V to 1V", False)
        ' This and the next four PMBus values use the linear format, with a 5-bit signed exponent
        ' in the top bits and an 11-bit mantissa below. 59393 is 0xE801: exponent 29 − 32 = −3,
        ' mantissa 1, so 1/8 = 0.125; 59512 is 0xE878: mantissa 120, so 120/8 = 15.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_CMD_VOUT_TRANSITION_RATE, 59393, 59512, "normal range is 0.125 to 15 mV/usec", False)
        ' 61472 is 0xF020, exponent 30 − 32 = −2 with mantissa 32, so 32/4 = 8 V; 61480 is 0xF028
        ' with mantissa 40, so 10 V.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_CMD_VIN_ON, 61472, 61480, "normal range is 8V to 10V", False)
        ' At the same exponent of −2, 61464 (0xF018) has mantissa 24 for 6 V, and 61472 (0xF020)
        ' gives 8 V, so this range ends where the VIN_ON range begins.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_CMD_VIN_OFF, 61464, 61472, "normal range is 6V to 8V", False)
        ' 192 is 0xC0: the two top bits of the PMBus fault-response byte are set, and the retry
        ' and delay bits below them are all zero.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.L0_CMD_IOUT_OC_FAULT_RESPONSE, 192, "Recommended OCP fault response: Shutdown", False)
        ' 57552 is 0xE0D0, exponent 28 − 32 = −4 with mantissa 208, so 208/16 = 13 V; 57584 is
        ' 0xE0F0 with mantissa 240, so 15 V.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_CMD_VIN_OV_FAULT_LIMIT, 57552, 57584, "normal range is 13V to 15V", False)
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_CMD_VOUT_DROOP, 0, 26, "normal range of load lines is 0 to 0.25m", False)
        ' The bounds 500 and 1000 match the note's 500 kHz to 1 MHz when read in kHz with a zero
        ' exponent; both fit the 11-bit mantissa, whose positive limit is 1023.
        CheckRegisterRange(SugarloafR1RegisterList.SugarloafR1.L0_CMD_FREQUENCY_SWITCH, 500, 1000, "typical range is 500K to 1MHz", False)


    End Sub


#End Region


End Class
