' Checks a device's register settings against one fixed reference profile for the NVIDIA device
' personality, using CheckRegisterValue from elsewhere in this partial Form class. The single sub
' keeps no state of its own. Each call passes a member of the SugarloafR1RegisterList.SugarloafR1
' enumeration, the value that register is expected to hold, a short note explaining that value,
' and the same False flag. Any comparing or reporting happens inside CheckRegisterValue, so this
' file only decides which registers are checked, in what order, and against which numbers.
Partial Public Class SugarloafR1ConfigurationChecker
    Inherits System.Windows.Forms.Form

#Region "Nvidia's VR register setting"
    ''' <summary>
    ''' Runs every check in a fixed sequence with no branching, so a register left out of this list
    ''' is never examined. To add a register, add one more call with its enum member, expected value
    ''' and note, keeping the same trailing False as its neighbours.
    ''' </summary>
    Private Sub Checknvidia_14Plus0()
        ' The note ties the VID codes at the end of this sub to a 5 mV step. NVIDIA_VID_MAX,
        ' NVIDIA_VID_MIN and NVIDIA_VID_STANDBY only match their notes when each code is
        ' multiplied by 5 mV, so they depend on this expectation.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.NVIDIA_VID_RESOLUTION, 0, "set to 0 for 5mV DAC", False)
        ' Code 2 is the personality that the region heading and this note name as NVIDIA, and
        ' every other expectation in this sub is written for it.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.DEVICE_PERSONALITY, 2, "Set '2' for nvidia", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.ALLOW_MERGE, 1, "enable pulse merge", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.OVER_TEMP_HYS, 0, "8C hysterisis ", False)
        ' The five I2C entries that follow carry only the generic note, so their expected values
        ' are defined by this list alone.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.I2C_SCL_DEGLITCH_EN, 1, "Recommended value", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.I2C_SDA_DEGLITCH_EN, 1, "Recommended value", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.I2C_REDUCED_DELAY, 0, "Recommended value", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.I2C_ADD_DOUT_HOLD, 0, "Recommended value", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.I2C_ADD_DIN_HOLD, 0, "Recommended value", False)
        ' Some notes describe how to react when a value differs ("warn", "recommend"). That
        ' wording is only passed on as text, and nothing in this sub acts on it.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.I2C_USE_ADDR_OFFSET, 1, "if 0, warn user that address offset is disable", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.PMB_NO_CML_ON_BUS_SCAN, 1, "if not set to 1, recommend 1 to prevent CML faults for too short commands", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.PMB_PAGE_PLUS_LATCH_NEW_PAGE, 0, "Recommended value", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.PMB_TIMEOUT_DISABLE, 0, "set to 0", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.PMB_PEC_MODE, 0, "Recommended value", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.VIN_DIV_MODE, 0, "if 1, warn user that VIN divider must be 1/22 ", False)
        ' The expected 0 depends on a package configuration bit that this sub never reads. The
        ' condition exists only in the note, and IMON_MAX_CODE further down has the same kind of
        ' condition.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.EN_IOUT_OC_ON_CAT_FAULT, 0, "must be 0 if package_config[3] = 0", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.VCPU_HIGH_RELEASE_EN, 1, "enable LSFET off before 0V", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.GLOBAL_FAULT_EN, 0, "only shutdown faulted loop", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.ENABLE_POC_FLAG, 1, "enable PMBUS reporting of phase OC", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.AUTO_LOW_POWER_EN, 0, "do not enable automatic diode emulation", False)
        ' Loop 2 is expected to be disabled here, which matches LOOP_2_PHASE_ACTIVE_MAX = 0
        ' ("loop2 off") further down. Change both expectations together so the profile describes
        ' one loop setup.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.DISABLE_OUTPUT, 2, "2 = disable loop 2", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.VAUX_UV_EN, 1, "Set to 1 with VAUXSEN enabled", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.VCC_UV_EN, 1, "enable 3.3V low shutdown", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.FIXED_OVP_THRESH, 1, "start up OVP = 1.2V", False)
        ' The two VAUX thresholds share one scale. The codes 144 and 128 differ by 16 for a 0.5 V
        ' gap, which is 1/32 V per code: 144/32 = 4.5 V on and 128/32 = 4.0 V off, leaving 0.5 V
        ' of hysteresis with the on level above the off level.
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
        ' The two boost expectations differ (1 versus 255), even though both notes describe
        ' enabling tri-state boost on their PWM group. Take each value from its own register
        ' rather than copying one across.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.D2P_PWM_EN_TRI_STATE_BOOST_MOD9PLUS, 255, "enable tri-state boost on PWM9 to 16", False)
        ' All four LVT threshold registers expect 0, which the notes call the TTL threshold.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.LVT_THRESH_I2C, 0, "set threshold to TTL", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.LVT_THRESH_ENABLE, 0, "set threshold to TTL", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.LVT_THRESH_EN2_PWROK, 0, "set threshold to TTL", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.LVT_THRESH_OTHERS, 0, "set threshold to TTL", False)
        ' By the notes, the allowed pulse count is the code plus two: code 0 gives 2 pulses and
        ' code 2 gives 4 pulses.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.LOOP_1_MAX_PULSE_CNT, 0, "allow 2 pulses", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.LOOP_2_MAX_PULSE_CNT, 2, "allow 4 pulses", False)
        ' By the notes, code 0 means one phase in low-power mode and code 14 means the full 14
        ' phases for loop 1. Loop 2's maximum stays at 0 because that loop is off.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.LOOP_1_PHASE_ACTIVE_PS1, 0, "1 phase in low power mode", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.LOOP_1_PHASE_ACTIVE_MAX, 14, "14 phases", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.LOOP_2_PHASE_ACTIVE_PS1, 0, "1 phase in low power mode", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.LOOP_2_PHASE_ACTIVE_MAX, 0, "loop2 off", False)
        ' There are sixteen per-phase gain entries, one for each phase 1 to 16, and all expect 0
        ' for the power stage named in the note. Phases 15 and 16 are still checked even though
        ' loop 1 activates only 14 phases.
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
        ' The matching sixteen per-phase current offsets all expect 2 for the same power stage. If
        ' a different power stage is targeted, this block and the gain block above must be changed
        ' together.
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
        ' The four protection entries expect 0, which the notes describe as the usual, unused
        ' setting.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.WRITE_PROTECT_MODE, 0, "typically set to 0, not used", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.READ_PROTECT_MODE, 0, "typically set to 0, not used", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.WRITE_PROTECT_SECTION, 0, "typically set to 0, not used", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.READ_PROTECT_SECTION, 0, "typically set to 0, not used", False)
        ' These three follow the 5 mV step set by NVIDIA_VID_RESOLUTION: 255 × 5 mV = 1.275 V, 80
        ' × 5 mV = 0.4 V and 60 × 5 mV = 0.3 V. Standby therefore sits below VMIN, and VMIN sits
        ' below VMAX.
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.NVIDIA_VID_MAX, 255, "VMAX = 1.275V", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.NVIDIA_VID_MIN, 80, "VMIN = 0.4V", False)
        CheckRegisterValue(SugarloafR1RegisterList.SugarloafR1.NVIDIA_VID_STANDBY, 60, "V_STBY = 0.3V", False)
    End Sub
#End Region


End Class
