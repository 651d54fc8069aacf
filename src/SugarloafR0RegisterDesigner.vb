''' <summary>
''' Holds a fixed table describing the bit fields of a two-loop register map, one row per field, for
''' other code to read by index. Rows are grouped first by scope (Common, Loop0, Loop1) and then by
''' a category label. Each row carries a display name, a field identifier, an even word address, a
''' lowest bit, a bit count and a description, which is sometimes empty. The module has no methods,
''' and its one public array is the only state, built when the module is first used. Loop1 rows
''' mirror Loop0 rows at addresses 1024 higher, for example 1056 becomes 2080 and 1536 becomes 2560.
''' </summary>
Module SugarloafR0RegisterDesigner
    ''' <summary>
    ''' Columns by index are 0 scope, 1 category, 2 display name, 3 identifier, 4 word address, 5
    ''' lowest bit, 6 bit count and 7 description, and the numbers are decimal strings that callers
    ''' must parse. A value is taken as (word &gt;&gt; bit) And (2^count - 1), so avs_timeout_value
    ''' at 54, bit 8, count 8 gives (word &gt;&gt; 8) And 255. Identifiers repeat across scopes, and
    ''' VOUT_DROOP appears twice per loop at one address, so the identifier alone does not pick one
    ''' row. Category text keeps its trailing spaces, as in "Power Saving   ". The field is not
    ''' ReadOnly, so changes reach every reader.
    ''' </summary>
    Public SugarloafR0RegDesigner(,) As String = { _
        {"Common", "AVS", "AVS Idle Enter Delay", "avs_idle_enter_delay", "54", "1", "7", "The delay, in number of core clock cycles after synchronization, that avs slave will claim bus is idle."}, _
        {"Common", "AVS", "AVS Timeout Value", "avs_timeout_value", "54", "8", "8", "This value multiplied by 8*(48Mhz clock cycle) = 166.7 ns resolution, in which the AVS Buswill be reset if the AVS clock remains inactive."}, _
        {"Common", "AVS", "AVS SRM Alert Disable", "avs_alert_req_disable", "56", "0", "1", "If set, the funtion that avs slave requesting master alert will be disabled."}, _
        {"Common", "AVS", "AVS to PMBus Update Mode", "avs2pmb_update_mode", "56", "1", "1", "Determines which OPERATION command is used if PMBus VOUT_COMMAND is updated with AVS VOUT_VOLTAGE when control is switched from AVS to PMBus. 0= normal mode: update or not is decided by bit[1] of the new OPERATION command.1= B mode: update or not is decided by bit[1] of the previous OPERATION command, which caused the switch to AVS control."}, _
        {"Common", "AVS", "AVS Iout Bandwidth", "avs_iout_bw", "56", "2", "2", "Sets the AVS Iout (IMON) bandwidth for both loops."}, _
        {"Common", "AVS", "AVSBus Version", "avsbus_version", "56", "4", "4", "For PMBus 1.3, the value is 0000b"}, _
        {"Common", "AVS", "AVS Local Addr 1", "avs_local_addr_1", "56", "8", "4", "AVS slave select address for loop 1."}, _
        {"Common", "AVS", "AVS Local Addr 2", "avs_local_addr_2", "56", "12", "4", "AVS slave select address for loop 2."}, _
        {"Common", "AVS", "AVS Vih and Vil Select", "avs_vddio_sel", "58", "0", "2", "Select the VDDIO level to set the LVT input reference for the AVS input signals."}, _
        {"Common", "Configuration", "Nvidia VID Resolution", "nvidia_vid_resolution", "50", "1", "1", "VID resolution in nvidia PWM mode. 0= 5mV, 1= 10mV."}, _
        {"Common", "Configuration", "Device Mode", "device_personality", "50", "2", "2", "Select an interface to control VOUT operation."}, _
        {"Common", "Configuration", "Source Select for WARN#1 Pin", "warn1_src_sel", "50", "4", "2", "Source select for the WARN1# pin."}, _
        {"Common", "Configuration", "Source Select for WARN#2 Pin", "warn2_src_sel", "50", "6", "2", "Source select for the WARN2# pin.  "}, _
        {"Common", "Configuration", "Package Configuration", "package_config", "50", "11", "5", ""}, _
        {"Common", "Configuration", "Warn1# Assert Duration", "warn1_assert_duration", "60", "0", "4", "Assert duration for IOUT_WARN1"}, _
        {"Common", "Configuration", "Warn2# Assert Duration", "warn2_assert_duration", "60", "4", "4", "Assert duration for IOUT_WARN2"}, _
        {"Common", "Configuration", "Vin Divider Mode", "vin_div_mode", "62", "4", "1", "The external resistor divider ratio for VIN. 0= 1/14, 1= 1/22"}, _
        {"Common", "Configuration", "Disable Loop Output", "disable_output", "62", "10", "2", "These bits are used to hold the corresponding output in a low-power state. They cannot be used as on/off switches for the outputs. [1]=Loop 1, [0]=Loop 0."}, _
        {"Common", "Configuration", "Loop1 Active PS1 Phases", "loop_1_phase_active_ps1", "72", "2", "1", "The number of active phases in PS1 mode. 0 = 1 phase, 1 = 2 phases."}, _
        {"Common", "Configuration", "Loop1 Active Phases", "loop_1_phase_active_max", "72", "3", "5", "The maximum number of phases that can be active on loop 1 (1-based). Set this to 0 to disable all phases on loop 1."}, _
        {"Common", "Configuration", "Loop2 Active PS1 Phases", "loop_2_phase_active_ps1", "72", "11", "1", "The number of active phases in PS1 mode. 0 = 1 phase, 1 = 2 phases."}, _
        {"Common", "Configuration", "Loop2 Active Phases", "loop_2_phase_active_max", "72", "12", "4", "The maximum number of phases that can be active on loop 2 (1-based). Set this to 0 to disable all phases on loop 1."}, _
        {"Common", "Current Sense", "Isense Gain Phase 1", "isns_gain_user_phase_1", "78", "2", "6", "High-speed ADC user gain for phase 1. This is added to isns_gain_trim. Resolution:[s-1.7]. 2's complement."}, _
        {"Common", "Current Sense", "Isense Gain Phase 2", "isns_gain_user_phase_2", "78", "10", "6", "High-speed ADC user gain for phase 2."}, _
        {"Common", "Current Sense", "Isense Gain Phase 3", "isns_gain_user_phase_3", "80", "2", "6", "High-speed ADC user gain for phase 3."}, _
        {"Common", "Current Sense", "Isense Gain Phase 4", "isns_gain_user_phase_4", "80", "10", "6", "High-speed ADC user gain for phase 4."}, _
        {"Common", "Current Sense", "Isense Gain Phase 5", "isns_gain_user_phase_5", "82", "2", "6", "High-speed ADC user gain for phase 5."}, _
        {"Common", "Current Sense", "Isense Gain Phase 6", "isns_gain_user_phase_6", "82", "10", "6", "High-speed ADC user gain for phase 6."}, _
        {"Common", "Current Sense", "Isense Gain Phase 7", "isns_gain_user_phase_7", "84", "2", "6", "High-speed ADC user gain for phase 7."}, _
        {"Common", "Current Sense", "Isense Gain Phase 8", "isns_gain_user_phase_8", "84", "10", "6", "High-speed ADC user gain for phase 8."}, _
        {"Common", "Current Sense", "Isense Gain Phase 9", "isns_gain_user_phase_9", "86", "2", "6", "High-speed ADC user gain for phase 9."}, _
        {"Common", "Current Sense", "Isense Gain Phase 10", "isns_gain_user_phase_10", "86", "10", "6", "High-speed ADC user gain for phase 10."}, _
        {"Common", "Current Sense", "Isense Gain Phase 11", "isns_gain_user_phase_11", "88", "2", "6", "High-speed ADC user gain for phase 11."}, _
        {"Common", "Current Sense", "Isense Gain Phase 12", "isns_gain_user_phase_12", "88", "10", "6", "High-speed ADC user gain for phase 12."}, _
        {"Common", "Current Sense", "Isense Gain Phase 13", "isns_gain_user_phase_13", "90", "2", "6", "High-speed ADC user gain for phase 13."}, _
        {"Common", "Current Sense", "Isense Gain Phase 14", "isns_gain_user_phase_14", "90", "10", "6", "High-speed ADC user gain for phase 14."}, _
        {"Common", "Current Sense", "Isense Gain Phase 15", "isns_gain_user_phase_15", "92", "2", "6", "High-speed ADC user gain for phase 15."}, _
        {"Common", "Current Sense", "Isense Gain Phase 16", "isns_gain_user_phase_16", "92", "10", "6", "High-speed ADC user gain for phase 16."}, _
        {"Common", "Faults Enable", "Global Fault Enable", "global_fault_en", "62", "7", "1", "When set, any fault that causes one output to shut down will cause all outputs to shut down."}, _
        {"Common", "Faults Enable", "Phase Overcurrent Flag Enable", "enable_poc_flag", "62", "8", "1", "Enable phase overcurrent warning flag in the status registers. Setting this flag to zero disables the feature and clears the flag."}, _
        {"Common", "Faults Enable", "VAUX UV Fault Enable", "vaux_uv_en", "62", "12", "1", "Enable Vaux undervoltage fault protection. The thresholds are set by vaux_uv_hth and vaux_uv_lth."}, _
        {"Common", "Faults Enable", "VCC UV Fault Enable", "vcc_uv_en", "62", "13", "1", "Enable VCC undervoltage fault protection. The threshold is fixed at 2.64V with 0.165V hysteresis."}, _
        {"Common", "Faults Enable", "Vin UV Enable", "vin_uvp_en", "208", "11", "1", "Enable VIN under-voltage protection."}, _
        {"Common", "Faults OCP", "Enable OCP on CAT_FLT pin", "en_iout_oc_on_cat_fault", "62", "5", "1", "Enable IOUT OC fault to assert the CAT_FAULT pin."}, _
        {"Common", "Faults OCP", "Force Iout Warn #1", "force_iout_warn1", "214", "4", "1", "Force the IOUT_WARN1# pin active (low). The WARN_L1 function must be selected in package_config."}, _
        {"Common", "Faults OCP", "Force Iout Warn #2", "force_iout_warn2", "214", "5", "1", "Force the IOUT_WARN2# pin active (low). The WARN_L2 function must be selected in package_config."}, _
        {"Common", "Faults OVP", "Enable LSFET Release", "vcpu_high_release_en", "62", "6", "1", "Enable the release of the low-side FETs if the output voltage is below 0.5V after a VCPU high fault."}, _
        {"Common", "Faults OVP", "Start-up OVP Fixed Threshold", "fixed_ovp_thresh", "62", "14", "2", ""}, _
        {"Common", "Faults Temperature", "VRHOT Delay", "delay_vrhot", "66", "12", "1", "Delay VRHOT# reaction to an event by 2.6 us."}, _
        {"Common", "Faults Temperature", "VRHOT Pin Configuration", "vrhot_mode", "66", "13", "3", "Select the source of the VRHOT pin."}, _
        {"Common", "Faults Vaux", "Vaux ON Threshold", "vaux_uv_hth", "64", "0", "8", "The voltage over which the Vaux UV fault will be removed. Resolution is 1/32 V."}, _
        {"Common", "Faults Vaux", "Vaux OFF Threshold", "vaux_uv_lth", "64", "8", "8", "The voltage under which the Vaux UV fault will be declared. Resolution is 1/32 V."}, _
        {"Common", "GPR", "Customer GPR", "gpr_customer", "122", "0", "16", "General purpose register for customer use."}, _
        {"Common", "I2C/PMBus Address", "I2C NVM Address", "i2c_device_addr", "48", "1", "7", "Sets the I2C device address. If set to 0, the I2C interface is effectively disabled. In test mode, the chip also accepts a default value of 0x14. Locked by register i2c_pmb_addr_lock.The following I2C addresses are reserved: 0x00 to 0x07, 0x08, 0x0c, 0x28, 0x37, 0x61, 0x78 to 0x7F."}, _
        {"Common", "I2C/PMBus Address", "PMBus NVM Address", "pmb_device_addr", "48", "9", "7", " Sets the PMBus device address. If set to 0, the PMBus interface is effectivelydisabled. Locked by register i2c_pmb_addr_lock."}, _
        {"Common", "I2C/PMBus Address", "I2C Reduced Delay", "i2c_reduced_delay", "52", "4", "1", "Select the analog delay for SCL and SDA (0= 400ns, 1= 40ns)."}, _
        {"Common", "I2C/PMBus Address", "I2C Delay Out", "i2c_add_dout_hold", "52", "5", "1", "Set this bit to provide additional hold time (SCL to SDA) for outgoing I2C data. The delay is selected by i2c_reduced_delay. This bit is usually disabled."}, _
        {"Common", "I2C/PMBus Address", "I2C Delay In", "i2c_add_din_hold", "52", "6", "1", "Set this bit to provide additional hold time (SCL to SDA) for incoming I2C data. The delay is selected by i2c_reduced_delay. Enable this when the master provides insufficient hold time.  "}, _
        {"Common", "I2C/PMBus Address", "I2C/PMBus Address Offset Enable", "i2c_use_addr_offset", "52", "7", "1", "The I2C and PMBus device addresses reset to 0x10 and 0x40. They can also be loaded from the OTP. If this bit is set, the value in latched_prog is added to the device address that is stored in the NVM.This allows multiple devices on the same I2C bus to have unique device addresses."}, _
        {"Common", "I2C/PMBus Address", "Prevent CML Fault during Bus Scan", "pmb_no_cml_on_bus_scan", "52", "10", "1", "Set this to prevent CML faults for too-short commands produced by unenlightened I2C/PMBus bus scans.The CML will be latched on the most recently accessed page."}, _
        {"Common", "I2C/PMBus Address", "PMBus Page Retain", "pmb_page_plus_latch_new_page", "52", "11", "1", "When set, the Page received in a PAGE_PLUS PMBus command will be retained. Otherwise the Page numberwill revert to the previous value after the current command completes."}, _
        {"Common", "I2C/PMBus Address", "Disable PMBus Timeout", "pmb_timeout_disable", "52", "12", "1", "Debug only. 1=disable timeout on PMBus."}, _
        {"Common", "I2C/PMBus Address", "Disable PMBus Alert", "pmb_salert_disable", "52", "13", "1", "Disable the SALERT pin."}, _
        {"Common", "I2C/PMBus Address", "PEC Mode", "pmb_pec_mode", "52", "14", "2", "PMBus PEC mode.  0 = automatic_pec.  1 = pec_off.  2 = pec_always_on. "}, _
        {"Common", "I2C/PMBus Address", "PMBus MFR ID", "pmb_mfr_id", "110", "0", "16", "The 16-bit ASCII code for the manufacturers ID. ASCII='IR', hex=0x4952, decimal=18770."}, _
        {"Common", "I2C/PMBus Address", "PMBus MFR Date", "pmb_mfr_date", "112", "0", "16", "Manufacturer date byte1."}, _
        {"Common", "I2C/PMBus Address", "PMBus MFR Model", "pmb_mfr_model", "114", "0", "16", "Manufacturer model."}, _
        {"Common", "I2C/PMBus Address", "PMBus MFR Revision", "pmb_mfr_revision", "116", "0", "16", "Manufacturer revision."}, _
        {"Common", "I2C/PMBus Address", "PMBus User Data 00", "pmb_user_data_00", "118", "0", "16", "Storage for the USER_DATA_00 PMBus command. It's basically a scratch pad."}, _
        {"Common", "I2C/PMBus Address", "PMBus User Data 01", "pmb_user_data_01", "120", "0", "16", "Storage for the USER_DATA_01 PMBus command. It's basically a scratch pad."}, _
        {"Common", "I2C/PMBus Address", "I2C/PMBus Adress Lock", "i2c_pmb_addr_lock", "230", "13", "1", "Set this bit to lock I2C and PMBus address registers."}, _
        {"Common", "Iout Calibration", "Phase 1 Offset", "ph1_current_offset", "94", "2", "6", "Offset to the measured phase current. Q= 1/4 A. 2's complement."}, _
        {"Common", "Iout Calibration", "Phase 2 Offset", "ph2_current_offset", "94", "10", "6", "Offset to the measured phase current. Q= 1/4 A. 2's complement."}, _
        {"Common", "Iout Calibration", "Phase 3 Offset", "ph3_current_offset", "96", "2", "6", "Offset to the measured phase current. Q= 1/4 A. 2's complement."}, _
        {"Common", "Iout Calibration", "Phase 4 Offset", "ph4_current_offset", "96", "10", "6", "Offset to the measured phase current. Q= 1/4 A. 2's complement."}, _
        {"Common", "Iout Calibration", "Phase 5 Offset", "ph5_current_offset", "98", "2", "6", "Offset to the measured phase current. Q= 1/4 A. 2's complement."}, _
        {"Common", "Iout Calibration", "Phase 6 Offset", "ph6_current_offset", "98", "10", "6", "Offset to the measured phase current. Q= 1/4 A. 2's complement."}, _
        {"Common", "Iout Calibration", "Phase 7 Offset", "ph7_current_offset", "100", "2", "6", "Offset to the measured phase current. Q= 1/4 A. 2's complement."}, _
        {"Common", "Iout Calibration", "Phase 8 Offset", "ph8_current_offset", "100", "10", "6", "Offset to the measured phase current. Q= 1/4 A. 2's complement."}, _
        {"Common", "Iout Calibration", "Phase 9 Offset", "ph9_current_offset", "102", "2", "6", "Offset to the measured phase current. Q= 1/4 A. 2's complement."}, _
        {"Common", "Iout Calibration", "Phase 10 Offset", "ph10_current_offset", "102", "10", "6", "Offset to the measured phase current. Q= 1/4 A. 2's complement."}, _
        {"Common", "Iout Calibration", "Phase 11 Offset", "ph11_current_offset", "104", "2", "6", "Offset to the measured phase current. Q= 1/4 A. 2's complement."}, _
        {"Common", "Iout Calibration", "Phase 12 Offset", "ph12_current_offset", "104", "10", "6", "Offset to the measured phase current. Q= 1/4 A. 2's complement."}, _
        {"Common", "Iout Calibration", "Phase 13 Offset", "ph13_current_offset", "106", "2", "6", "Offset to the measured phase current. Q= 1/4 A. 2's complement."}, _
        {"Common", "Iout Calibration", "Phase 14 Offset", "ph14_current_offset", "106", "10", "6", "Offset to the measured phase current. Q= 1/4 A. 2's complement."}, _
        {"Common", "Iout Calibration", "Phase 15 Offset", "ph15_current_offset", "108", "2", "6", "Offset to the measured phase current. Q= 1/4 A. 2's complement."}, _
        {"Common", "Iout Calibration", "Phase 16 Offset", "ph16_current_offset", "108", "10", "6", "Offset to the measured phase current. Q= 1/4 A. 2's complement."}, _
        {"Common", "Iout Calibration", "Enable I_Phase Calibration", "phase_gate", "210", "8", "1", "This register allows only 1 phase to operate per loop. Can be used for current sense gain trimming of each phase. Please also set Debug Lock = 0 and the Trim Password to the correct value."}, _
        {"Common", "Iout Calibration", "Loop2 Select Phase", "L1_select_phase", "210", "9", "3", "Used to choose the 1 phase to operate in L1."}, _
        {"Common", "Iout Calibration", "Loop1 Select Phase", "L0_select_phase", "210", "12", "4", "Used to choose the 1 phase to operate in L0."}, _
        {"Common", "Iout Calibration", "Debug Lock", "debug_lock", "230", "14", "1", "Set this bit to prevent write access to the read/write registers that preceed this register,plus several of the read/write registers in each loop. "}, _
        {"Common", "Noise Rejection Utilities", "I2C Deglitcher - SCL", "i2c_scl_deglitch_en", "52", "0", "2", "Enable the digital SCL deglitcher.  "}, _
        {"Common", "Noise Rejection Utilities", "I2C Deglitcher - SDA", "i2c_sda_deglitch_en", "52", "2", "2", "Enable the digital SDA deglitcher. Note: both deglitchers should be set to the same value."}, _
        {"Common", "Noise Rejection Utilities", "VID Bus TCO Delay Mode", "avs_tco_delay_mode", "58", "4", "1", "Enable adding the glitch-eater delay to the AVS data time to clock out (TCO). 0= data is clocked out on the pre-glitch-eater-clock.1= data is clocked out on the post-glitcher-eater-clock."}, _
        {"Common", "Noise Rejection Utilities", "VID Bus Glitch Eater", "avs_glitch_eater_del", "58", "8", "2", "The maximum glitch pulse width that will be blocked for both AVS clock and data."}, _
        {"Common", "Noise Rejection Utilities", "VID Bus Delay Skew", "avs_delay_skew", "58", "12", "2", "Extra delay added to the AVS clock line before it reaches the core."}, _
        {"Common", "Noise Rejection Utilities", "VID Bus Filter Corner", "avs_filter_corner", "58", "14", "2", "Time constant of the RC filter on both the AVS clock and data signals."}, _
        {"Common", "Power Saving   ", "Phase 2 ON Threshold", "loop_1_phase1_thresh", "74", "0", "4", "The current threshold for loop 1, above which it is 2 phase operation. (2*val - 3) A."}, _
        {"Common", "Power Saving   ", "Phase 3 ON Delta", "loop_1_phase2_delta", "74", "4", "4", "Value when added to loop_1_phase1_thresh gives loop_1_phase2_thresh, the current threshold above which it is3 phase operation. 2A/code."}, _
        {"Common", "Power Saving   ", "Phase 4 ON Delta", "loop_1_phase3_delta", "74", "8", "4", "Value, when added to loop_1_phase2_thresh gives loop_1_phase3_thresh, the current threshold above which it is4 phase operation. 2A/code."}, _
        {"Common", "Power Saving   ", "Phase 5 ON Delta", "loop_1_phase4_delta", "74", "12", "4", "Value, when added to loop_1_phase3_thresh gives loop_1_phase4_thresh, the current threshold above which it is5 phase operation. 2A/code."}, _
        {"Common", "Power Saving   ", "Phase 6 ON Delta", "loop_1_phase5_delta", "76", "0", "4", "Value, when added to loop_1_phase4_thresh gives loop_1_phase5_thresh, the current threshold above which it is6 phase operation. 2A/code."}, _
        {"Common", "Power Saving   ", "Phase 7, 8 ON Delta", "loop_1_phase6_delta", "76", "4", "4", "Value, when added to loop_1_phase5/6_thresh gives loop_1_phase6/7_thresh, the current threshold above which it is7 or 8 phase operation. 2A/code."}, _
        {"Common", "Power Saving   ", "Loop2 Phase 2 ON Threshold", "loop_2_phase1_thresh", "76", "8", "4", "The current threshold for loop 2, above which it is 2 phase operation. (2*val - 3) A."}, _
        {"Common", "Power Saving   ", "Loop2 Phase 3, 4 ON Delta", "loop_2_phase2_delta", "76", "12", "4", "Value when added to loop_2_phase1,2_thresh gives loop_2_phase2/3_thresh, the current threshold above which it is3 or 4 phase operation. 2A/code."}, _
        {"Common", "PWM", "Boot Capacitor Charge Time", "bcc_time", "66", "0", "4", "Boot capacitance charging time. (Q = 41.66 ns). The charging frequency is Fsw/4."}, _
        {"Common", "PWM", "Boost 1-shot Timer", "d2p_pwm_tri_state_1shot_del", "68", "2", "2", "Standard tri-state mode boost 1-shot timer selection."}, _
        {"Common", "PWM", "PWM1-8 Tri-state Enable", "d2p_pwm_en_tri_state_boost_mod1_8", "68", "7", "1", "Standard tri-state mode boost enable for PWMs 1 through 8."}, _
        {"Common", "PWM", "PWM9-16 Tri-state Enable", "d2p_pwm_en_tri_state_boost_mod9plus", "68", "8", "8", "Standard tri-state mode boost enable for PWMs 9 through 16."}, _
        {"Common", "PWM", "Loop 1 Max Consecutive Pulse", "loop_1_max_pulse_cnt", "70", "12", "2", "Limit consecutive pulses on the same phase to: 2, 3, 4 or inifinity."}, _
        {"Common", "PWM", "Loop 2 Max Consecutive Pulse", "loop_2_max_pulse_cnt", "70", "14", "2", "Limit consecutive pulses on the same phase to: 2, 3, 4 or inifinity.  "}, _
        {"Common", "PWM", "Nvidia VID Max", "nvidia_vid_max", "126", "0", "8", "Set the maximum VID value that can be commanded via the PWM VID interface.If a higher VID value is decoded on the PWM, the value in this register will be used instead."}, _
        {"Common", "PWM", "Nvidia VID Min", "nvidia_vid_min", "126", "8", "8", "Set the minimum VID value that can be commanded via the PWM VID interface.If a lower VID value is decoded on the PWM, the value in this register will be used instead."}, _
        {"Common", "PWM", "Nvidia VID Standby", "nvidia_vid_standby", "128", "8", "8", "Set the VID that will used in standby mode. This value is not limited by the MIN and MAX limit registers."}, _
        {"Common", "Security", "Write Protect Mode", "write_protect_mode", "124", "10", "1", " Select the write protection mode for the USER section of the REGMAP. write_protect_mode applies only to the USER sections. CNFG and TRIM sections are write-protected by their respective passwords.  0 = password.  1 = lock_forever. "}, _
        {"Common", "Security", "Read Protect Mode", "read_protect_mode", "124", "11", "1", "Select the read protection mode for the CNFG, TRIM and USER sections of the REGMAP. 0= protection is enabled by the USER password. 1= protection is always enabled (the USER password is ignored). 0 = password.  1 = lock_forever. "}, _
        {"Common", "Security", "Write Protect Section", "write_protect_section", "124", "12", "2", "Select the REGMAP section to be write-protected. Writes to protected registers will be silently ignored. write_protect_section applies only to the USER sections. CNFG and TRIM sections are write-protected by their respective passwords. 0 = no_protection.  1 = protect_configuration.  2 = reserved.  3 = protect_all. "}, _
        {"Common", "Security", "Read Protect Section", "read_protect_section", "124", "14", "2", "Select the REGMAP section to be read-protected. Reads from protected registers return 0xFFFF. read_protect_section applies to all sections (CNFG, TRIM and USER). Note that only the USER password is used for read protection, and it applies to CNFG, TRIM and USER sections. CNFG and TRIM passwords are used for write protection only.  0 = no_protection.  1 = protect_configuration.  2 = protect_all_but_telemetry.  3 = protect_all. "}, _
        {"Common", "Security", "User Password", "user_password", "130", "0", "16", "A 16 bit password that provides read/write protection for the USER section in all REGMAPs.  Use of this password is enabled by the Protect Section and Protect Mode registers.   This register resets to zero, which is the default password.Once the password is set, access protection is enabled until user_try_password is set to the same value."}, _
        {"Common", "Startup", "Delay Mode", "EN_delay_mode", "124", "1", "3", "Specify the sequencing of the outputs based on the VR_EN pin(s). This is only useful when the Enable pin(s) are used to control the outputs (see the PMBus ON_OFF_CONFIG command)."}, _
        {"Common", "Startup", "Sequencing Delay", "EN_delay_time", "124", "5", "3", "Specify a startup delay for the loops."}, _
        {"Common", "Telemetry", "Max IMON Code", "imon_max_code", "66", "5", "3", "Code for IMON reference current. This register is saturated at 5. Imon ref current = 2^(imon_max_code+5) A.The IMON DAC gets 512*(actual current/IMON ref current)."}, _
        {"Common", "Telemetry", "Telemetry Bandwidth", "telemetry_bw", "66", "9", "3", " Telemetry bandwidth for IOUT, VIN and duty cycle.  "}, _
        {"Common", "Telemetry", "Select Phase Current Info", "pci_select", "230", "10", "2", " Selects phase current information to be displayed in px_muxed_pci registers. "}, _
        {"Common", "VID Bus", "LANLETRA ACK Supported", "lanletra_ack_supported", "50", "0", "1", "Set to support ACK in LANLETRA mode. Shared by both loops."}, _
        {"Common", "VID Bus", "SVI Local Address", "svi_local_addr_map", "54", "0", "1", "Set the mapping between the SVI domain selector bits and the output loop. 0: SVI VDD1  loop 1 and VDD2  loop 2.1: SVI VDD2  loop 1 and VDD1  loop 2."}, _
        {"Common", "VID Bus", "Data Half Drive", "avs_data_half_drv_en", "58", "3", "1", "Use half-strength drive on the AVS data output"}, _
        {"Common", "VID Bus", "Clock Pullup", "avs_clk_pullup_en", "58", "5", "1", "Enables a ~50K pull-up on the AVS clock signal."}, _
        {"Common", "VID Bus", "Mdat/SVD Pullup", "avs_mdata_pullup_en", "58", "6", "1", "Enables a ~50K pull-up on the AVS mdata signal."}, _
        {"Common", "VID Bus", "Sdat/SVT Pullup", "avs_sdata_pullup_en", "58", "7", "1", "Enables a ~50K pull-up on the AVS sdata signal."}, _
        {"Common", "VID Bus", "Pad Output Mode", "avs_pad_output_mode", "58", "10", "2", "The pad output mode."}, _
        {"Common", "VID Bus", "SVI Timeout Value", "svi_timeout_value", "60", "8", "8", "This value multiplied by 8*(48Mhz clock cycles) = 167 ns resolution, in which the SVI communcation link will be reset (including SVT in LANLETRA mode) if the SVI clock remains high. The SVI master can hold the clock high for this long to restart communications. If set to 1 usec (6) and the chip is in test mode the timeout value is 20usec.A value of 1 disables the timeout feature."}, _
        {"Loop0", "ATA", "ATA  Overshoot Threshold", "err_lth", "1056", "8", "4", "Overshoot threshold beyond which PWM pulses are not issued. A value of 0 disables the feature. 4 mV Q."}, _
        {"Loop0", "ATA", "ATA Error Slope Threshold", "fc_entry_slope_th", "1066", "13", "3", "slope threshold when ATA will start. 12 mV/us Q."}, _
        {"Loop0", "ATA", "Shape Term", "fc_shape", "1068", "0", "3", "ATA response non-linear shaping term. (approx resolution is 3%)."}, _
        {"Loop0", "ATA", "ATA P Term", "fc_p", "1068", "3", "5", "ATA proportional term (0 disable ATA). Resolution is 2^-2."}, _
        {"Loop0", "ATA", "ATA D Term", "fc_d", "1068", "8", "4", "ATA differential term. Resolution is 2^3."}, _
        {"Loop0", "ATA", "ATA Undershoot Threshold", "fc_entry_err_th", "1068", "12", "4", "Undershoot threshold when ATA will start. Creates large error signal when in PS0, signifying undershoot. 4 mV Q.A value of 15 disables this."}, _
        {"Loop0", "ATA", "ATA Exit Error Threshold", "fc_exit_err_th", "1070", "4", "4", "Error threshold when ATA will stop. This is always +ve and the voltage error needs to be lower than this value for ATA exit. 4 mV Q."}, _
        {"Loop0", "ATA", "ATA Exit Slope Threshold", "fc_exit_slope_th", "1070", "10", "6", "slope threshold when ATA will stop. This is always -ve and the voltage error slope needs to lower than this for ATA exit. 12 mV/us Q."}, _
        {"Loop0", "ATA", "Enable Body Brake", "diode_brake", "1076", "4", "1", "During load release, enable diode braking."}, _
        {"Loop0", "ATA", "Body Brake Max Duration", "db_duration", "1076", "5", "3", "Maximum duration of diode braking = (db_duration + 1)*666ns."}, _
        {"Loop0", "ATA", "Body Brake Frequency Thresold", "bbrk_freq_th", "1076", "10", "2", "load oscillation frequency below which body braking is allowed. 0 = 187.6 KHz, 1 = 281.4 KHz, 2 = 375.2 KHz, 3 = 469 KHz."}, _
        {"Loop0", "ATA", "ATA Offset", "v_lift", "1076", "12", "4", "added voltage offset during load oscillation. 2 mV Q."}, _
        {"Loop0", "AVS", "AVS Vout Voltage", "avs_vout_voltage", "1100", "0", "16", "AVS vout voltage target commanded by AVS master."}, _
        {"Loop0", "AVS", "AVS Transition Rate", "avs_transition_rate", "1102", "0", "16", "Up and down slew rate programmed by AVS master. [15:8] is for dvid up, [7:0] is for dvid down. AVS mode only."}, _
        {"Loop0", "AVS", "AVS Alert Mask", "avs_alert_mask", "1106", "1", "15", "Set this to 1 to prevent the status bits from generating alert."}, _
        {"Loop0", "Configuration", "Max DAC Limit", "vmax_value", "1092", "0", "4", "This encoded value sets the maximum voltage allowed at the DAC input. The voltage setting is(0.755V + vmax_value*120mV). DAC resolution is 5mV."}, _
        {"Loop0", "Current Sense", "Nominal Duty Cycle", "dutyc_nom", "1082", "4", "4", "Nominal duty cycle at which the isense gain factor is 1. [8, 83]/256 with Q of 5/256."}, _
        {"Loop0", "Current Sense", "Enable Isense AFE Attenuation", "isns_afe_attenuation_enable", "1082", "11", "1", "Enable the Isense internal 2/3 signal attenuation in the analog core. 0 = no attenuation (5A/ADC code), 1 = attenuate (3.33A/ADC code)."}, _
        {"Loop0", "Current Sense", "Isense Duty Cycle Gain Coefficient", "isns_d_gain", "1082", "12", "4", "isense duty cycle gain coefficient. Q=1/8. isense duty cycle gain = 1 + isns_d_gain(D - dutyc_nom). 2's complement."}, _
        {"Loop0", "Current Sense", "Lower Vaux Boundary", "vaux_b1", "1084", "0", "4", "Lower Vaux boundary below which isense gain is < 1. [4.5, 6.375] V with Q = 0.125 V."}, _
        {"Loop0", "Current Sense", "Isense Vaux Gain 1", "isns_vaux_gain1", "1084", "4", "4", "isense vaux gain coefficient. Q=1/64. isense vaux gain = 1 + isns_vaux_gain1(vaux - vaux_b1)."}, _
        {"Loop0", "Current Sense", "Upper Vaux Boundary", "vaux_b2", "1084", "8", "4", "Upper Vaux boundary above which isense gain is > 1. [4.625, 6.5] V with Q = 0.125 V."}, _
        {"Loop0", "Current Sense", "Isense Vaux Gain 2", "isns_vaux_gain2", "1084", "12", "4", "isense vaux gain coefficient. Q=1/64. isense vaux gain = 1 + isns_vaux_gain2(vaux - vaux_b2)."}, _
        {"Loop0", "Current Sense", "Isense Synthesis Method", "iout_calc_method", "1088", "8", "2", "Method for calculating output current. "}, _
        {"Loop0", "Current Sense", "Temp Sense Adjust", "tc_offset", "1094", "4", "4", "The tempco value is tc_offset/2^13. tc_offset is signed 2's complement."}, _
        {"Loop0", "Current Synthesis", "Current Synthesis P Term", "isyn_p", "1088", "1", "3", "Current synthesis P term. P = 2^(reg_val-8)."}, _
        {"Loop0", "Current Synthesis", "Ignore ADC Output Window", "isyn_ig_window", "1088", "4", "2", "During current synthesis ignore ADC output if pwm low time is less than this window. Q = 160 ns."}, _
        {"Loop0", "Current Synthesis", "Current Synthesis I Term", "isyn_i", "1088", "6", "2", "Current synthesis I term. I = 2^(reg_val-14)."}, _
        {"Loop0", "Current Synthesis", "Driver Fall Edge Delay", "pwm_neg_dly", "1088", "10", "2", "The delay added to PWM -ve edge to mimic the driver for phase current synthesis. Q = 10 ns (10-80 ns)."}, _
        {"Loop0", "Current Synthesis", "Driver Rise Edge Delay", "pwm_pos_dly", "1088", "13", "3", "The delay added to PWM +ve edge to mimic the driver for phase current synthesis. Q = 10 ns (20-90 ns)."}, _
        {"Loop0", "Current Synthesis", "Inductance Value Reciprocal", "inductance_reciprocal", "1096", "8", "8", "value = 1024 * 20.833/inductor value (in nH)."}, _
        {"Loop0", "DVID", "VIDDAC High Resolution", "vid_dac_high_res", "1056", "4", "1", "Increase VID DAC resolution to 0.625 mV for PMBus/AVS VOUT commands."}, _
        {"Loop0", "DVID", "DVID BB Delay", "dvid_body_brake_delay", "1078", "6", "2", "This determines how long body braking is disabled after an active DVID event. Delay - ((reg_value+1)*64+63)/96 us."}, _
        {"Loop0", "DVID", "Always Decay Down", "always_decay_down", "1078", "9", "1", "Decay (rather than ramp) when commanded to a lower voltage."}, _
        {"Loop0", "DVID", "VID Decay Mode", "vid_decay_mode", "1078", "10", "1", "Valid when always_decay_down is set. Decay in PS2 only(0), or in PS1/PS2(1)."}, _
        {"Loop0", "DVID", "DVID Cap Up", "dvid_cap_up", "1098", "0", "8", "Load capacitance for dvid-up compensation. Unit 50 uF."}, _
        {"Loop0", "DVID", "DVID Cap Down", "dvid_cap_down", "1098", "8", "8", "Load capacitance for dvid-down compensation. Unit 50 uF."}, _
        {"Loop0", "Faults Enable", "Enable TOUT Fault Reporting", "tsen_fault_en", "1056", "6", "1", "Enable reporting of TOUT/TSEN faults (TSEN at 3.3V)."}, _
        {"Loop0", "Faults Enable", "Enable OCP in PS1/PS2", "psi_oc_en", "1058", "9", "1", "Over-current fault enable during power states other than 0. The OC limit is set in psi_oc_limit.The response is set in PMBus command IOUT_OC_FAULT_RESPONSE."}, _
        {"Loop0", "Faults Enable", "Phase Fault Enable", "pi_fault_en", "1060", "0", "1", "Phase current fault enable. If the current in any phase is too high/low, the loop is shutdown."}, _
        {"Loop0", "Faults OCP", "PS1/PS2 OC Limit", "psi_oc_limit", "1058", "10", "6", "Over-current limit for power states other than 0. Q = 2A."}, _
        {"Loop0", "Faults OCP", "OCP Fault Response Delay", "iout_oc_fault_resp_dly", "1060", "3", "5", "Delay the response to an IOUT over-current fault. Delay range is 0 to 155 usec, Q = 5 usec."}, _
        {"Loop0", "Faults OCP", "Phase Current Limit", "phase_current_limit", "1060", "8", "8", "phase current limit for pulse by pulse current limiting. Q = 1/2 A. All 1s disables phase current limiting."}, _
        {"Loop0", "Faults OCP", "SVI2 Slow OC Threshold", "svi_iout_oc_fault_limit", "1110", "7", "9", "SVI2 slow (OCP-TDC) over-current threshold. Slow OC uses the IOUT filter based on telemetry_bw. Resolution is 2A.The SVI2 fast (OCP-Spike) threshold is set by the PMBus IOUT_OC_FAULT_LIMIT command."}, _
        {"Loop0", "Faults OVP", "Enable Comparator for OVP", "c_comp_ovp_en", "1056", "1", "1", "Enable the common comparator. 1= use the common comparator for OVP. 0= use the ADC for OVP (248 mV)."}, _
        {"Loop0", "Faults OVP", "Enable Relative OVP Threshold", "relative_ovp_thresh_en", "1058", "0", "1", "Use register relative_ovp_thresh to specify the OVP threshold. This register overrides the PMBus commands."}, _
        {"Loop0", "Faults OVP", "Relative OVP Threshold", "relative_ovp_thresh", "1058", "1", "3", "Specify the relative OVP threshold. Uses the same encoding as relative_uvp_thresh."}, _
        {"Loop0", "Faults OVP", "Disable OVP when Chip is Disabled", "en_ovp_on_disable", "1058", "8", "1", "Set this bit to enable over-voltage detection when the chip is disabled."}, _
        {"Loop0", "Faults Temperature", "Tsense Fault Response", "tsen_fault_response", "1056", "7", "1", "Set the response to a TOUT/TSEN fault (TSEN at 3.3V). "}, _
        {"Loop0", "Faults UVP ", "Enable Comparator for UVP", "c_comp_uvp_en", "1056", "2", "1", "Enable the common comparator. 1= use the common comparator for UVP. 0= use the ADC for UVP (248 mV)."}, _
        {"Loop0", "Faults UVP ", "Enable Relative UVP Threshold", "relative_uvp_thresh_en", "1058", "4", "1", "Use register relative_uvp_thresh to specify the UVP threshold. This register overrides the PMBus commands."}, _
        {"Loop0", "Faults UVP ", "Relative UVP Threshold", "relative_uvp_thresh", "1058", "5", "3", "Specify the relative UVP threshold."}, _
        {"Loop0", "Load Line", "Load Line Bandwidth", "loadline_bw", "1090", "3", "5", "Load line bandwidth. Value = (loadline_bw+1)*30 KHz."}, _
        {"Loop0", "Load Line", "Loadline", "VOUT_DROOP", "1616", "0", "16", "Resolution is 5/256 mohms. A value of 0x33 (51 decimal) sets the loadline to ~1 mohm"}, _
        {"Loop0", "Offsets", "Per Phase Iin Offset", "iin_per_phase_offset", "1086", "3", "5", "A signed per-phase offset to adjust the estimated input current. Q = 1/128 A. 2's complement."}, _
        {"Loop0", "Offsets", "Fixed Iin Offset", "iin_fixed_offset", "1086", "11", "5", "A fixed offset (2's complement) to adjust the estimated input current. Q = 1/32 A. 2's complement."}, _
        {"Loop0", "Offsets", "Measured Duty Cycle Adjust", "dutyc_adj", "1090", "11", "5", "This register is used to adjust (reduce) the measured duty cycle to compensate for a non-ideal driver.Unit 1/256 (or ~0.4%). 2's complement."}, _
        {"Loop0", "Offsets", "Temperature Offset", "temperature_offset", "1094", "11", "5", "Temperature offset trim. 2's complement, [s5.0]."}, _
        {"Loop0", "Offsets", "Vout Fine Offset", "svid_fine_offset", "1108", "3", "5", "SVI2 mode: standard offset (section 2.10.1). 2s complement, resolution 6.25 mV, range -100/+93.75 mV. May be overridden by the SVI2 dynamic offset. Nvidia mode: general offset, 2s complement, resolution 5 mV.PMBus mode: this offset is not used."}, _
        {"Loop0", "Offsets", "Vout Offset", "svid_vout_offset", "1108", "8", "8", "SVI2 mode: special purpose offset (section 2.10.2), 2's complement, resolution 6.25 mV, range -800/+793.375 mV. Not affected by the SVI2 dynamic offset. Nvidia mode: general offset, 2's complement, resolution 5 mV.PMBus mode: this offset is not used."}, _
        {"Loop0", "Offsets", "Scale SVT Iout", "svt_iout_scale", "1110", "2", "2", "Scale the SVT-reported IOUT value. "}, _
        {"Loop0", "Phase Balance", "Enable Low Speed Phase Balance", "lspb_en", "1056", "5", "1", "Enable for low speed phase balance."}, _
        {"Loop0", "Phase Balance", "HSPB Frequency Threshold", "hspb_freq_th", "1072", "0", "4", "load oscillation frequency below which high speed phase balance is disabled. A value of 0 always allows highspeed phase balance. Q level is 46.9 KHz."}, _
        {"Loop0", "Phase Balance", "HSPB Error Threshold", "hspb_err_th", "1072", "4", "4", "If error exceeds this window, it contributes to the frequency calculation for high speed phase balance. 4 mV Q."}, _
        {"Loop0", "Phase Balance", "HSPB Current Threshold", "hspb_thresh", "1072", "11", "5", "Current difference (between phases) threshold to start high speed phase balance. Q = 1 A."}, _
        {"Loop0", "Phase Balance", "HSPBAL Entry Delay", "hspb_enter_latency", "1074", "9", "3", "The delay to get into high speed phase balance mode. Q = 333 ns."}, _
        {"Loop0", "Phase Balance", "HSPBAL Exit Delay", "hspb_exit_latency", "1074", "12", "4", "The delay to get out of high speed phase balance mode. Q = 333 ns."}, _
        {"Loop0", "PID", "P Term", "kp", "1062", "1", "7", "Single-phase proportional coefficient. Value = (16+kp[3:0]) * 2^(kp[6:4]-9)."}, _
        {"Loop0", "PID", "I Term", "ki", "1062", "9", "7", "Single-phase integration coefficient. Value = (16+ki[3:0]) * 2^(ki[6:4]-19)."}, _
        {"Loop0", "PID", "D Term", "kd", "1064", "1", "7", "Single-phase differentiation coefficient. Value = (16+kd[3:0]) * 2^(kd[6:4]-4)."}, _
        {"Loop0", "PID", "Pole 1", "kpole1", "1064", "8", "4", "Single-phase pole1 coefficient. c = (4+kpole1[1:0]) * 2^(kpole1[3:2]-9). Bandwidth = (c * 48e6)/(pi * (4 - 4*c - c^2)^0.5)."}, _
        {"Loop0", "PID", "Pole 2", "kpole2", "1064", "12", "4", "Single-phase pole2 coefficient. c = (4+kpole2[1:0]) * 2^(kpole2[3:2]-8). Bandwidth = (c * 24e6)/(pi * (4 - 4*c - c^2)^0.5)."}, _
        {"Loop0", "Power Savings", "Enable Automatic DE Mode", "auto_ps_mode", "1056", "0", "1", "Enables automatic power state mode."}, _
        {"Loop0", "Power Savings", "Double DE Pulse Width", "diode_emu_x2", "1066", "0", "1", "1=doubles ON/OFF times for diode emulation. Used when using large L & C."}, _
        {"Loop0", "Power Savings", "DE Pulse Width", "diode_emu_pw", "1066", "1", "3", "Fixed pulse width 'on' time during diode emulation. on time = (4+de_pw[1:0] x 2^(de_pw[2]))*sqrt(Vo/(Vi.(Vi-Vo)))*11.49*20.83 ns."}, _
        {"Loop0", "Power Savings", "DE Start Threshold", "diode_emu_thresh", "1066", "5", "3", "Error threshold to start a pulse during diode emulation. The resolution is 4mv."}, _
        {"Loop0", "Power Savings", "DE Off-time Adjust", "de_off_time_adj", "1066", "8", "4", "Reduction in the diode emulation off time, to adjust for some drivers. Q=62.5 ns"}, _
        {"Loop0", "Power Savings", "All Phase ON Thresold", "le_th", "1076", "0", "4", "Large error threshold determines when to go from discontinuous to continuous mode. Creates large error signal when in PS1/2/3, signifying undershoot.Threshold = (2+val)*4 mV. A value of 15 disables this."}, _
        {"Loop0", "Power Savings", "DE Mode Current Threshold", "inductor_ni_thresh", "1096", "2", "6", "Total current threshold below which it is assumed that the inductor current has a negative component. Resolution=1/4 A."}, _
        {"Loop0", "PWM", "Minimum PWM Pulse Width", "min_pulse_width", "1056", "12", "4", "The minimum pulse width for the pwm signal = (min_pulse_width*10) ns."}, _
        {"Loop0", "Startup", "vboot", "vboot", "1080", "8", "8", "The Vboot voltage during start-up. In LANLETRA SVI2 mode with bit 7 = 1, the Vboot VID value is (vboot[6:0],1'b0).  0V can be set by using the value of 0xFE.Resolution is 6.25 mV (SVI2) or 5 mV (nvidia)."}, _
        {"Loop0", "PMBus", "L0_CMD_PAGE", "PAGE", "1536", "0", "16", ""}, _
        {"Loop0", "PMBus", "L0_CMD_OPERATION", "OPERATION", "1538", "8", "8", ""}, _
        {"Loop0", "PMBus", "L0_CMD_ON_OFF_CONFIG", "ON_OFF_CONFIG", "1540", "8", "8", ""}, _
        {"Loop0", "PMBus", "L0_CMD_CLEAR_FAULTS", "CLEAR_FAULTS", "1542", "0", "16", ""}, _
        {"Loop0", "PMBus", "L0_CMD_PAGE_PLUS_WRITE", "PAGE_PLUS_WRITE", "1546", "0", "16", ""}, _
        {"Loop0", "PMBus", "L0_CMD_PAGE_PLUS_READ", "PAGE_PLUS_READ", "1548", "0", "16", ""}, _
        {"Loop0", "PMBus", "L0_CMD_WRITE_PROTECT", "WRITE_PROTECT", "1568", "8", "8", ""}, _
        {"Loop0", "PMBus", "L0_CMD_RESTORE_DEFAULT_ALL", "RESTORE_DEFAULT_ALL", "1572", "0", "16", ""}, _
        {"Loop0", "PMBus", "L0_CMD_STORE_USER_ALL", "STORE_USER_ALL", "1578", "0", "16", ""}, _
        {"Loop0", "PMBus", "L0_CMD_RESTORE_USER_ALL", "RESTORE_USER_ALL", "1580", "0", "16", ""}, _
        {"Loop0", "PMBus", "L0_CMD_CAPABILITY", "CAPABILITY", "1586", "0", "16", ""}, _
        {"Loop0", "PMBus", "L0_CMD_SMBALERT_MASK", "SMBALERT_MASK", "1590", "0", "16", ""}, _
        {"Loop0", "PMBus", "L0_CMD_VOUT_MODE", "VOUT_MODE", "1600", "8", "8", ""}, _
        {"Loop0", "PMBus", "L0_CMD_VOUT_COMMAND", "VOUT_COMMAND", "1602", "0", "16", ""}, _
        {"Loop0", "PMBus", "L0_CMD_VOUT_TRIM", "VOUT_TRIM", "1604", "0", "16", ""}, _
        {"Loop0", "PMBus", "L0_CMD_VOUT_MAX", "VOUT_MAX", "1608", "0", "16", ""}, _
        {"Loop0", "PMBus", "L0_CMD_VOUT_MARGIN_HIGH", "VOUT_MARGIN_HIGH", "1610", "0", "16", ""}, _
        {"Loop0", "PMBus", "L0_CMD_VOUT_MARGIN_LOW", "VOUT_MARGIN_LOW", "1612", "0", "16", ""}, _
        {"Loop0", "PMBus", "L0_CMD_VOUT_TRANSITION_RATE", "VOUT_TRANSITION_RATE", "1614", "0", "16", ""}, _
        {"Loop0", "PMBus", "L0_CMD_VOUT_DROOP", "VOUT_DROOP", "1616", "0", "16", ""}, _
        {"Loop0", "PMBus", "L0_CMD_VOUT_MIN", "VOUT_MIN", "1622", "0", "16", ""}, _
        {"Loop0", "PMBus", "L0_CMD_FREQUENCY_SWITCH", "FREQUENCY_SWITCH", "1638", "0", "16", ""}, _
        {"Loop0", "PMBus", "L0_CMD_POWER_MODE", "POWER_MODE", "1640", "8", "8", ""}, _
        {"Loop0", "PMBus", "L0_CMD_VIN_ON", "VIN_ON", "1642", "0", "16", ""}, _
        {"Loop0", "PMBus", "L0_CMD_VIN_OFF", "VIN_OFF", "1644", "0", "16", ""}, _
        {"Loop0", "PMBus", "L0_CMD_IOUT_CAL_GAIN", "IOUT_CAL_GAIN", "1648", "0", "16", ""}, _
        {"Loop0", "PMBus", "L0_CMD_IOUT_CAL_OFFSET", "IOUT_CAL_OFFSET", "1650", "0", "16", ""}, _
        {"Loop0", "PMBus", "L0_CMD_VOUT_OV_FAULT_LIMIT", "VOUT_OV_FAULT_LIMIT", "1664", "0", "16", ""}, _
        {"Loop0", "PMBus", "L0_CMD_VOUT_OV_FAULT_RESPONSE", "VOUT_OV_FAULT_RESPONSE", "1666", "8", "8", ""}, _
        {"Loop0", "PMBus", "L0_CMD_VOUT_OV_WARN_LIMIT", "VOUT_OV_WARN_LIMIT", "1668", "0", "16", ""}, _
        {"Loop0", "PMBus", "L0_CMD_VOUT_UV_WARN_LIMIT", "VOUT_UV_WARN_LIMIT", "1670", "0", "16", ""}, _
        {"Loop0", "PMBus", "L0_CMD_VOUT_UV_FAULT_LIMIT", "VOUT_UV_FAULT_LIMIT", "1672", "0", "16", ""}, _
        {"Loop0", "PMBus", "L0_CMD_VOUT_UV_FAULT_RESPONSE", "VOUT_UV_FAULT_RESPONSE", "1674", "8", "8", ""}, _
        {"Loop0", "PMBus", "L0_CMD_IOUT_OC_FAULT_LIMIT", "IOUT_OC_FAULT_LIMIT", "1676", "0", "16", ""}, _
        {"Loop0", "PMBus", "L0_CMD_IOUT_OC_FAULT_RESPONSE", "IOUT_OC_FAULT_RESPONSE", "1678", "8", "8", ""}, _
        {"Loop0", "PMBus", "L0_CMD_IOUT_OC_WARN_LIMIT", "IOUT_OC_WARN_LIMIT", "1684", "0", "16", ""}, _
        {"Loop0", "PMBus", "L0_CMD_OT_FAULT_LIMIT", "OT_FAULT_LIMIT", "1694", "0", "16", ""}, _
        {"Loop0", "PMBus", "L0_CMD_OT_FAULT_RESPONSE", "OT_FAULT_RESPONSE", "1696", "8", "8", ""}, _
        {"Loop0", "PMBus", "L0_CMD_OT_WARN_LIMIT", "OT_WARN_LIMIT", "1698", "0", "16", ""}, _
        {"Loop0", "PMBus", "L0_CMD_VIN_OV_FAULT_LIMIT", "VIN_OV_FAULT_LIMIT", "1706", "0", "16", ""}, _
        {"Loop0", "PMBus", "L0_CMD_VIN_OV_FAULT_RESPONSE", "VIN_OV_FAULT_RESPONSE", "1708", "8", "8", ""}, _
        {"Loop0", "PMBus", "L0_CMD_VIN_UV_WARN_LIMIT", "VIN_UV_WARN_LIMIT", "1712", "0", "16", ""}, _
        {"Loop0", "PMBus", "L0_CMD_IIN_OC_WARN_LIMIT", "IIN_OC_WARN_LIMIT", "1722", "0", "16", ""}, _
        {"Loop0", "PMBus", "L0_CMD_POWER_GOOD_ON", "POWER_GOOD_ON", "1724", "0", "16", ""}, _
        {"Loop0", "PMBus", "L0_CMD_POWER_GOOD_OFF", "POWER_GOOD_OFF", "1726", "0", "16", ""}, _
        {"Loop0", "PMBus", "L0_CMD_TON_DELAY", "TON_DELAY", "1728", "0", "16", ""}, _
        {"Loop0", "PMBus", "L0_CMD_TON_RISE", "TON_RISE", "1730", "0", "16", ""}, _
        {"Loop0", "PMBus", "L0_CMD_TON_MAX_FAULT_LIMIT", "TON_MAX_FAULT_LIMIT", "1732", "0", "16", ""}, _
        {"Loop0", "PMBus", "L0_CMD_TON_MAX_FAULT_RESPONSE", "TON_MAX_FAULT_RESPONSE", "1734", "8", "8", ""}, _
        {"Loop0", "PMBus", "L0_CMD_TOFF_DELAY", "TOFF_DELAY", "1736", "0", "16", ""}, _
        {"Loop0", "PMBus", "L0_CMD_TOFF_FALL", "TOFF_FALL", "1738", "0", "16", ""}, _
        {"Loop0", "PMBus", "L0_CMD_POUT_OP_WARN_LIMIT", "POUT_OP_WARN_LIMIT", "1748", "0", "16", ""}, _
        {"Loop0", "PMBus", "L0_CMD_PIN_OP_WARN_LIMIT", "PIN_OP_WARN_LIMIT", "1750", "0", "16", ""}, _
        {"Loop0", "PMBus", "L0_CMD_STATUS_BYTE", "STATUS_BYTE", "1776", "0", "16", ""}, _
        {"Loop0", "PMBus", "L0_CMD_STATUS_WORD", "STATUS_WORD", "1778", "0", "16", ""}, _
        {"Loop0", "PMBus", "L0_CMD_STATUS_VOUT_MASK", "STATUS_VOUT_MASK", "1780", "0", "8", ""}, _
        {"Loop0", "PMBus", "L0_CMD_STATUS_VOUT", "STATUS_VOUT", "1780", "8", "8", ""}, _
        {"Loop0", "PMBus", "L0_CMD_STATUS_IOUT_MASK", "STATUS_IOUT_MASK", "1782", "0", "8", ""}, _
        {"Loop0", "PMBus", "L0_CMD_STATUS_IOUT", "STATUS_IOUT", "1782", "8", "8", ""}, _
        {"Loop0", "PMBus", "L0_CMD_STATUS_INPUT_MASK", "STATUS_INPUT_MASK", "1784", "0", "8", ""}, _
        {"Loop0", "PMBus", "L0_CMD_STATUS_INPUT", "STATUS_INPUT", "1784", "8", "8", ""}, _
        {"Loop0", "PMBus", "L0_CMD_STATUS_TEMPERATURE_MASK", "STATUS_TEMPERATURE_MASK", "1786", "0", "8", ""}, _
        {"Loop0", "PMBus", "L0_CMD_STATUS_TEMPERATURE", "STATUS_TEMPERATURE", "1786", "8", "8", ""}, _
        {"Loop0", "PMBus", "L0_CMD_STATUS_CML_MASK", "STATUS_CML_MASK", "1788", "0", "8", ""}, _
        {"Loop0", "PMBus", "L0_CMD_STATUS_CML", "STATUS_CML", "1788", "8", "8", ""}, _
        {"Loop0", "PMBus", "L0_CMD_STATUS_MFR_SPECIFIC_MASK", "STATUS_MFR_SPECIFIC_MASK", "1792", "0", "8", ""}, _
        {"Loop0", "PMBus", "L0_CMD_STATUS_MFR_SPECIFIC", "STATUS_MFR_SPECIFIC", "1792", "8", "8", ""}, _
        {"Loop0", "PMBus", "L0_CMD_READ_VIN", "READ_VIN", "1808", "0", "16", ""}, _
        {"Loop0", "PMBus", "L0_CMD_READ_IIN", "READ_IIN", "1810", "0", "16", ""}, _
        {"Loop0", "PMBus", "L0_CMD_READ_VOUT", "READ_VOUT", "1814", "0", "16", ""}, _
        {"Loop0", "PMBus", "L0_CMD_READ_IOUT", "READ_IOUT", "1816", "0", "16", ""}, _
        {"Loop0", "PMBus", "L0_CMD_READ_TEMPERATURE_1", "READ_TEMPERATURE_1", "1818", "0", "16", ""}, _
        {"Loop0", "PMBus", "L0_CMD_READ_DUTY_CYCLE", "READ_DUTY_CYCLE", "1832", "0", "16", ""}, _
        {"Loop0", "PMBus", "L0_CMD_READ_POUT", "READ_POUT", "1836", "0", "16", ""}, _
        {"Loop0", "PMBus", "L0_CMD_READ_PIN", "READ_PIN", "1838", "0", "16", ""}, _
        {"Loop0", "PMBus", "L0_CMD_PMBUS_REVISION", "PMBUS_REVISION", "1840", "0", "16", ""}, _
        {"Loop0", "PMBus", "L0_CMD_MFR_ID", "MFR_ID", "1842", "0", "16", ""}, _
        {"Loop0", "PMBus", "L0_CMD_MFR_MODEL", "MFR_MODEL", "1844", "0", "16", ""}, _
        {"Loop0", "PMBus", "L0_CMD_MFR_REVISION", "MFR_REVISION", "1846", "0", "16", ""}, _
        {"Loop0", "PMBus", "L0_CMD_MFR_DATE", "MFR_DATE", "1850", "0", "16", ""}, _
        {"Loop0", "PMBus", "L0_CMD_IC_DEVICE_ID", "IC_DEVICE_ID", "1882", "0", "16", ""}, _
        {"Loop0", "PMBus", "L0_CMD_IC_DEVICE_REV", "IC_DEVICE_REV", "1884", "0", "16", ""}, _
        {"Loop0", "PMBus", "L0_CMD_USER_DATA_00", "USER_DATA_00", "1888", "0", "16", ""}, _
        {"Loop0", "PMBus", "L0_CMD_USER_DATA_01", "USER_DATA_01", "1890", "0", "16", ""}, _
        {"Loop0", "PMBus", "L0_CMD_MFR_READ_VAUX", "MFR_READ_VAUX", "1928", "0", "16", ""}, _
        {"Loop0", "PMBus", "L0_CMD_MFR_VIN_PEAK", "MFR_VIN_PEAK", "1930", "0", "16", ""}, _
        {"Loop0", "PMBus", "L0_CMD_MFR_VOUT_PEAK_IBM", "MFR_VOUT_PEAK_IBM", "1932", "0", "16", ""}, _
        {"Loop0", "PMBus", "L0_CMD_MFR_IOUT_PEAK_IBM", "MFR_IOUT_PEAK_IBM", "1934", "0", "16", ""}, _
        {"Loop0", "PMBus", "L0_CMD_MFR_TEMP_PEAK", "MFR_TEMP_PEAK", "1936", "0", "16", ""}, _
        {"Loop0", "PMBus", "L0_CMD_MFR_VIN_VALLEY", "MFR_VIN_VALLEY", "1938", "0", "16", ""}, _
        {"Loop0", "PMBus", "L0_CMD_MFR_VOUT_VALLEY", "MFR_VOUT_VALLEY", "1940", "0", "16", ""}, _
        {"Loop0", "PMBus", "L0_CMD_MFR_IOUT_VALLEY", "MFR_IOUT_VALLEY", "1942", "0", "16", ""}, _
        {"Loop0", "PMBus", "L0_CMD_MFR_TEMP_VALLEY", "MFR_TEMP_VALLEY", "1944", "0", "16", ""}, _
        {"Loop0", "PMBus", "L0_CMD_VOUT_RESET", "VOUT_RESET", "1948", "0", "16", ""}, _
        {"Loop0", "PMBus", "L0_CMD_RESET_TRANSITION_RATE", "RESET_TRANSITION_RATE", "1950", "0", "16", ""}, _
        {"Loop0", "PMBus", "L0_CMD_MFR_REG_ACCESS", "MFR_REG_ACCESS", "1952", "0", "16", ""}, _
        {"Loop0", "PMBus", "L0_CMD_MFR_I2C_ADDRESS", "MFR_I2C_ADDRESS", "1964", "0", "16", ""}, _
        {"Loop1", "ATA", "ATA  Overshoot Threshold", "err_lth", "2080", "8", "4", "Overshoot threshold beyond which PWM pulses are not issued. A value of 0 disables the feature. 4 mV Q."}, _
        {"Loop1", "ATA", "ATA Error Slope Threshold", "fc_entry_slope_th", "2090", "13", "3", "slope threshold when ATA will start. 12 mV/us Q."}, _
        {"Loop1", "ATA", "Shape Term", "fc_shape", "2092", "0", "3", "ATA response non-linear shaping term. (approx resolution is 3%)."}, _
        {"Loop1", "ATA", "ATA P Term", "fc_p", "2092", "3", "5", "ATA proportional term (0 disable ATA). Resolution is 2^-2."}, _
        {"Loop1", "ATA", "ATA D Term", "fc_d", "2092", "8", "4", "ATA differential term. Resolution is 2^3."}, _
        {"Loop1", "ATA", "ATA Undershoot Threshold", "fc_entry_err_th", "2092", "12", "4", "Undershoot threshold when ATA will start. Creates large error signal when in PS0, signifying undershoot. 4 mV Q.A value of 15 disables this."}, _
        {"Loop1", "ATA", "ATA Exit Error Threshold", "fc_exit_err_th", "2094", "4", "4", "Error threshold when ATA will stop. This is always +ve and the voltage error needs to be lower than this value for ATA exit. 4 mV Q."}, _
        {"Loop1", "ATA", "ATA Exit Slope Threshold", "fc_exit_slope_th", "2094", "10", "6", "slope threshold when ATA will stop. This is always -ve and the voltage error slope needs to lower than this for ATA exit. 12 mV/us Q."}, _
        {"Loop1", "ATA", "Enable Body Brake", "diode_brake", "2100", "4", "1", "During load release, enable diode braking."}, _
        {"Loop1", "ATA", "Body Brake Max Duration", "db_duration", "2100", "5", "3", "Maximum duration of diode braking = (db_duration + 1)*666ns."}, _
        {"Loop1", "ATA", "Body Brake Frequency Thresold", "bbrk_freq_th", "2100", "10", "2", "load oscillation frequency below which body braking is allowed. 0 = 187.6 KHz, 1 = 281.4 KHz, 2 = 375.2 KHz, 3 = 469 KHz."}, _
        {"Loop1", "ATA", "ATA Offset", "v_lift", "2100", "12", "4", "added voltage offset during load oscillation. 2 mV Q."}, _
        {"Loop1", "AVS", "AVS Vout Voltage", "avs_vout_voltage", "2124", "0", "16", "AVS vout voltage target commanded by AVS master."}, _
        {"Loop1", "AVS", "AVS Transition Rate", "avs_transition_rate", "2126", "0", "16", "Up and down slew rate programmed by AVS master. [15:8] is for dvid up, [7:0] is for dvid down. AVS mode only."}, _
        {"Loop1", "AVS", "AVS Alert Mask", "avs_alert_mask", "2130", "1", "15", "Set this to 1 to prevent the status bits from generating alert."}, _
        {"Loop1", "Configuration", "Max DAC Limit", "vmax_value", "2116", "0", "4", "This encoded value sets the maximum voltage allowed at the DAC input. The voltage setting is(0.755V + vmax_value*120mV). DAC resolution is 5mV."}, _
        {"Loop1", "Current Sense", "Nominal Duty Cycle", "dutyc_nom", "2106", "4", "4", "Nominal duty cycle at which the isense gain factor is 1. [8, 83]/256 with Q of 5/256."}, _
        {"Loop1", "Current Sense", "Enable Isense AFE Attenuation", "isns_afe_attenuation_enable", "2106", "11", "1", "Enable the Isense internal 2/3 signal attenuation in the analog core. 0 = no attenuation (5A/ADC code), 1 = attenuate (3.33A/ADC code)."}, _
        {"Loop1", "Current Sense", "Isense Duty Cycle Gain Coefficient", "isns_d_gain", "2106", "12", "4", "isense duty cycle gain coefficient. Q=1/8. isense duty cycle gain = 1 + isns_d_gain(D - dutyc_nom). 2's complement."}, _
        {"Loop1", "Current Sense", "Lower Vaux Boundary", "vaux_b1", "2108", "0", "4", "Lower Vaux boundary below which isense gain is < 1. [4.5, 6.375] V with Q = 0.125 V."}, _
        {"Loop1", "Current Sense", "Isense Vaux Gain 1", "isns_vaux_gain1", "2108", "4", "4", "isense vaux gain coefficient. Q=1/64. isense vaux gain = 1 + isns_vaux_gain1(vaux - vaux_b1)."}, _
        {"Loop1", "Current Sense", "Upper Vaux Boundary", "vaux_b2", "2108", "8", "4", "Upper Vaux boundary above which isense gain is > 1. [4.625, 6.5] V with Q = 0.125 V."}, _
        {"Loop1", "Current Sense", "Isense Vaux Gain 2", "isns_vaux_gain2", "2108", "12", "4", "isense vaux gain coefficient. Q=1/64. isense vaux gain = 1 + isns_vaux_gain2(vaux - vaux_b2)."}, _
        {"Loop1", "Current Sense", "Isense Synthesis Method", "iout_calc_method", "2112", "8", "2", "Method for calculating output current. "}, _
        {"Loop1", "Current Sense", "Temp Sense Adjust", "tc_offset", "2118", "4", "4", "The tempco value is tc_offset/2^13. tc_offset is signed 2's complement."}, _
        {"Loop1", "Current Synthesis", "Current Synthesis P Term", "isyn_p", "2112", "1", "3", "Current synthesis P term. P = 2^(reg_val-8)."}, _
        {"Loop1", "Current Synthesis", "Ignore ADC Output Window", "isyn_ig_window", "2112", "4", "2", "During current synthesis ignore ADC output if pwm low time is less than this window. Q = 160 ns."}, _
        {"Loop1", "Current Synthesis", "Current Synthesis I Term", "isyn_i", "2112", "6", "2", "Current synthesis I term. I = 2^(reg_val-14)."}, _
        {"Loop1", "Current Synthesis", "Driver Fall Edge Delay", "pwm_neg_dly", "2112", "10", "2", "The delay added to PWM -ve edge to mimic the driver for phase current synthesis. Q = 10 ns (10-80 ns)."}, _
        {"Loop1", "Current Synthesis", "Driver Rise Edge Delay", "pwm_pos_dly", "2112", "13", "3", "The delay added to PWM +ve edge to mimic the driver for phase current synthesis. Q = 10 ns (20-90 ns)."}, _
        {"Loop1", "Current Synthesis", "Inductance Value Reciprocal", "inductance_reciprocal", "2120", "8", "8", "value = 1024 * 20.833/inductor value (in nH)."}, _
        {"Loop1", "DVID", "VIDDAC High Resolution", "vid_dac_high_res", "2080", "4", "1", "Increase VID DAC resolution to 0.625 mV for PMBus/AVS VOUT commands."}, _
        {"Loop1", "DVID", "DVID BB Delay", "dvid_body_brake_delay", "2102", "6", "2", "This determines how long body braking is disabled after an active DVID event. Delay - ((reg_value+1)*64+63)/96 us."}, _
        {"Loop1", "DVID", "Always Decay Down", "always_decay_down", "2102", "9", "1", "Decay (rather than ramp) when commanded to a lower voltage."}, _
        {"Loop1", "DVID", "VID Decay Mode", "vid_decay_mode", "2102", "10", "1", "Valid when always_decay_down is set. Decay in PS2 only(0), or in PS1/PS2(1)."}, _
        {"Loop1", "DVID", "DVID Cap Up", "dvid_cap_up", "2122", "0", "8", "Load capacitance for dvid-up compensation. Unit 50 uF."}, _
        {"Loop1", "DVID", "DVID Cap Down", "dvid_cap_down", "2122", "8", "8", "Load capacitance for dvid-down compensation. Unit 50 uF."}, _
        {"Loop1", "Faults Enable", "Enable TOUT Fault Reporting", "tsen_fault_en", "2080", "6", "1", "Enable reporting of TOUT/TSEN faults (TSEN at 3.3V)."}, _
        {"Loop1", "Faults Enable", "Enable OCP in PS1/PS2", "psi_oc_en", "2082", "9", "1", "Over-current fault enable during power states other than 0. The OC limit is set in psi_oc_limit.The response is set in PMBus command IOUT_OC_FAULT_RESPONSE."}, _
        {"Loop1", "Faults Enable", "Phase Fault Enable", "pi_fault_en", "2084", "0", "1", "Phase current fault enable. If the current in any phase is too high/low, the loop is shutdown."}, _
        {"Loop1", "Faults OCP", "PS1/PS2 OC Limit", "psi_oc_limit", "2082", "10", "6", "Over-current limit for power states other than 0. Q = 2A."}, _
        {"Loop1", "Faults OCP", "OCP Fault Response Delay", "iout_oc_fault_resp_dly", "2084", "3", "5", "Delay the response to an IOUT over-current fault. Delay range is 0 to 155 usec, Q = 5 usec."}, _
        {"Loop1", "Faults OCP", "Phase Current Limit", "phase_current_limit", "2084", "8", "8", "phase current limit for pulse by pulse current limiting. Q = 1/2 A. All 1s disables phase current limiting."}, _
        {"Loop1", "Faults OCP", "SVI2 Slow OC Threshold", "svi_iout_oc_fault_limit", "2134", "7", "9", "SVI2 slow (OCP-TDC) over-current threshold. Slow OC uses the IOUT filter based on telemetry_bw. Resolution is 2A.The SVI2 fast (OCP-Spike) threshold is set by the PMBus IOUT_OC_FAULT_LIMIT command."}, _
        {"Loop1", "Faults OVP", "Enable Comparator for OVP", "c_comp_ovp_en", "2080", "1", "1", "Enable the common comparator. 1= use the common comparator for OVP. 0= use the ADC for OVP (248 mV)."}, _
        {"Loop1", "Faults OVP", "Enable Relative OVP Threshold", "relative_ovp_thresh_en", "2082", "0", "1", "Use register relative_ovp_thresh to specify the OVP threshold. This register overrides the PMBus commands."}, _
        {"Loop1", "Faults OVP", "Relative OVP Threshold", "relative_ovp_thresh", "2082", "1", "3", "Specify the relative OVP threshold. Uses the same encoding as relative_uvp_thresh."}, _
        {"Loop1", "Faults OVP", "Disable OVP when Chip is Disabled", "en_ovp_on_disable", "2082", "8", "1", "Set this bit to enable over-voltage detection when the chip is disabled."}, _
        {"Loop1", "Faults Temperature", "Tsense Fault Response", "tsen_fault_response", "2080", "7", "1", "Set the response to a TOUT/TSEN fault (TSEN at 3.3V). "}, _
        {"Loop1", "Faults UVP ", "Enable Comparator for UVP", "c_comp_uvp_en", "2080", "2", "1", "Enable the common comparator. 1= use the common comparator for UVP. 0= use the ADC for UVP (248 mV)."}, _
        {"Loop1", "Faults UVP ", "Enable Relative UVP Threshold", "relative_uvp_thresh_en", "2082", "4", "1", "Use register relative_uvp_thresh to specify the UVP threshold. This register overrides the PMBus commands."}, _
        {"Loop1", "Faults UVP ", "Relative UVP Threshold", "relative_uvp_thresh", "2082", "5", "3", "Specify the relative UVP threshold."}, _
        {"Loop1", "Load Line", "Load Line Bandwidth", "loadline_bw", "2114", "3", "5", "Load line bandwidth. Value = (loadline_bw+1)*30 KHz."}, _
        {"Loop1", "Load Line", "Loadline", "VOUT_DROOP", "2640", "0", "16", "Resolution is 5/256 mohms. A value of 0x33 (51 decimal) sets the loadline to ~1 mohm"}, _
        {"Loop1", "Offsets", "Per Phase Iin Offset", "iin_per_phase_offset", "2110", "3", "5", "A signed per-phase offset to adjust the estimated input current. Q = 1/128 A. 2's complement."}, _
        {"Loop1", "Offsets", "Fixed Iin Offset", "iin_fixed_offset", "2110", "11", "5", "A fixed offset (2's complement) to adjust the estimated input current. Q = 1/32 A. 2's complement."}, _
        {"Loop1", "Offsets", "Measured Duty Cycle Adjust", "dutyc_adj", "2114", "11", "5", "This register is used to adjust (reduce) the measured duty cycle to compensate for a non-ideal driver.Unit 1/256 (or ~0.4%). 2's complement."}, _
        {"Loop1", "Offsets", "Temperature Offset", "temperature_offset", "2118", "11", "5", "Temperature offset trim. 2's complement, [s5.0]."}, _
        {"Loop1", "Offsets", "Vout Fine Offset", "svid_fine_offset", "2132", "3", "5", "SVI2 mode: standard offset (section 2.10.1). 2s complement, resolution 6.25 mV, range -100/+93.75 mV. May be overridden by the SVI2 dynamic offset. Nvidia mode: general offset, 2s complement, resolution 5 mV.PMBus mode: this offset is not used."}, _
        {"Loop1", "Offsets", "Vout Offset", "svid_vout_offset", "2132", "8", "8", "SVI2 mode: special purpose offset (section 2.10.2), 2's complement, resolution 6.25 mV, range -800/+793.375 mV. Not affected by the SVI2 dynamic offset. Nvidia mode: general offset, 2's complement, resolution 5 mV.PMBus mode: this offset is not used."}, _
        {"Loop1", "Offsets", "Scale SVT Iout", "svt_iout_scale", "2134", "2", "2", "Scale the SVT-reported IOUT value. "}, _
        {"Loop1", "Phase Balance", "Enable Low Speed Phase Balance", "lspb_en", "2080", "5", "1", "Enable for low speed phase balance."}, _
        {"Loop1", "Phase Balance", "HSPB Frequency Threshold", "hspb_freq_th", "2096", "0", "4", "load oscillation frequency below which high speed phase balance is disabled. A value of 0 always allows highspeed phase balance. Q level is 46.9 KHz."}, _
        {"Loop1", "Phase Balance", "HSPB Error Threshold", "hspb_err_th", "2096", "4", "4", "If error exceeds this window, it contributes to the frequency calculation for high speed phase balance. 4 mV Q."}, _
        {"Loop1", "Phase Balance", "HSPB Current Threshold", "hspb_thresh", "2096", "11", "5", "Current difference (between phases) threshold to start high speed phase balance. Q = 1 A."}, _
        {"Loop1", "Phase Balance", "HSPBAL Entry Delay", "hspb_enter_latency", "2098", "9", "3", "The delay to get into high speed phase balance mode. Q = 333 ns."}, _
        {"Loop1", "Phase Balance", "HSPBAL Exit Delay", "hspb_exit_latency", "2098", "12", "4", "The delay to get out of high speed phase balance mode. Q = 333 ns."}, _
        {"Loop1", "PID", "P Term", "kp", "2086", "1", "7", "Single-phase proportional coefficient. Value = (16+kp[3:0]) * 2^(kp[6:4]-9)."}, _
        {"Loop1", "PID", "I Term", "ki", "2086", "9", "7", "Single-phase integration coefficient. Value = (16+ki[3:0]) * 2^(ki[6:4]-19)."}, _
        {"Loop1", "PID", "D Term", "kd", "2088", "1", "7", "Single-phase differentiation coefficient. Value = (16+kd[3:0]) * 2^(kd[6:4]-4)."}, _
        {"Loop1", "PID", "Pole 1", "kpole1", "2088", "8", "4", "Single-phase pole1 coefficient. c = (4+kpole1[1:0]) * 2^(kpole1[3:2]-9). Bandwidth = (c * 48e6)/(pi * (4 - 4*c - c^2)^0.5)."}, _
        {"Loop1", "PID", "Pole 2", "kpole2", "2088", "12", "4", "Single-phase pole2 coefficient. c = (4+kpole2[1:0]) * 2^(kpole2[3:2]-8). Bandwidth = (c * 24e6)/(pi * (4 - 4*c - c^2)^0.5)."}, _
        {"Loop1", "Power Savings", "Enable Automatic DE Mode", "auto_ps_mode", "2080", "0", "1", "Enables automatic power state mode."}, _
        {"Loop1", "Power Savings", "Double DE Pulse Width", "diode_emu_x2", "2090", "0", "1", "1=doubles ON/OFF times for diode emulation. Used when using large L & C."}, _
        {"Loop1", "Power Savings", "DE Pulse Width", "diode_emu_pw", "2090", "1", "3", "Fixed pulse width 'on' time during diode emulation. on time = (4+de_pw[1:0] x 2^(de_pw[2]))*sqrt(Vo/(Vi.(Vi-Vo)))*11.49*20.83 ns."}, _
        {"Loop1", "Power Savings", "DE Start Threshold", "diode_emu_thresh", "2090", "5", "3", "Error threshold to start a pulse during diode emulation. The resolution is 4mv."}, _
        {"Loop1", "Power Savings", "DE Off-time Adjust", "de_off_time_adj", "2090", "8", "4", "Reduction in the diode emulation off time, to adjust for some drivers. Q=62.5 ns"}, _
        {"Loop1", "Power Savings", "All Phase ON Thresold", "le_th", "2100", "0", "4", "Large error threshold determines when to go from discontinuous to continuous mode. Creates large error signal when in PS1/2/3, signifying undershoot.Threshold = (2+val)*4 mV. A value of 15 disables this."}, _
        {"Loop1", "Power Savings", "DE Mode Current Threshold", "inductor_ni_thresh", "2120", "2", "6", "Total current threshold below which it is assumed that the inductor current has a negative component. Resolution=1/4 A."}, _
        {"Loop1", "PWM", "Minimum PWM Pulse Width", "min_pulse_width", "2080", "12", "4", "The minimum pulse width for the pwm signal = (min_pulse_width*10) ns."}, _
        {"Loop1", "Startup", "vboot", "vboot", "2104", "8", "8", "The Vboot voltage during start-up. In LANLETRA SVI2 mode with bit 7 = 1, the Vboot VID value is (vboot[6:0],1'b0).  0V can be set by using the value of 0xFE.Resolution is 6.25 mV (SVI2) or 5 mV (nvidia)."}, _
        {"Loop1", "PMBus", "L1_CMD_PAGE", "PAGE", "2560", "0", "16", ""}, _
        {"Loop1", "PMBus", "L1_CMD_OPERATION", "OPERATION", "2562", "8", "8", ""}, _
        {"Loop1", "PMBus", "L1_CMD_ON_OFF_CONFIG", "ON_OFF_CONFIG", "2564", "8", "8", ""}, _
        {"Loop1", "PMBus", "L1_CMD_CLEAR_FAULTS", "CLEAR_FAULTS", "2566", "0", "16", ""}, _
        {"Loop1", "PMBus", "L1_CMD_PAGE_PLUS_WRITE", "PAGE_PLUS_WRITE", "2570", "0", "16", ""}, _
        {"Loop1", "PMBus", "L1_CMD_PAGE_PLUS_READ", "PAGE_PLUS_READ", "2572", "0", "16", ""}, _
        {"Loop1", "PMBus", "L1_CMD_WRITE_PROTECT", "WRITE_PROTECT", "2592", "8", "8", ""}, _
        {"Loop1", "PMBus", "L1_CMD_RESTORE_DEFAULT_ALL", "RESTORE_DEFAULT_ALL", "2596", "0", "16", ""}, _
        {"Loop1", "PMBus", "L1_CMD_STORE_USER_ALL", "STORE_USER_ALL", "2602", "0", "16", ""}, _
        {"Loop1", "PMBus", "L1_CMD_RESTORE_USER_ALL", "RESTORE_USER_ALL", "2604", "0", "16", ""}, _
        {"Loop1", "PMBus", "L1_CMD_CAPABILITY", "CAPABILITY", "2610", "0", "16", ""}, _
        {"Loop1", "PMBus", "L1_CMD_SMBALERT_MASK", "SMBALERT_MASK", "2614", "0", "16", ""}, _
        {"Loop1", "PMBus", "L1_CMD_VOUT_MODE", "VOUT_MODE", "2624", "8", "8", ""}, _
        {"Loop1", "PMBus", "L1_CMD_VOUT_COMMAND", "VOUT_COMMAND", "2626", "0", "16", ""}, _
        {"Loop1", "PMBus", "L1_CMD_VOUT_TRIM", "VOUT_TRIM", "2628", "0", "16", ""}, _
        {"Loop1", "PMBus", "L1_CMD_VOUT_MAX", "VOUT_MAX", "2632", "0", "16", ""}, _
        {"Loop1", "PMBus", "L1_CMD_VOUT_MARGIN_HIGH", "VOUT_MARGIN_HIGH", "2634", "0", "16", ""}, _
        {"Loop1", "PMBus", "L1_CMD_VOUT_MARGIN_LOW", "VOUT_MARGIN_LOW", "2636", "0", "16", ""}, _
        {"Loop1", "PMBus", "L1_CMD_VOUT_TRANSITION_RATE", "VOUT_TRANSITION_RATE", "2638", "0", "16", ""}, _
        {"Loop1", "PMBus", "L1_CMD_VOUT_DROOP", "VOUT_DROOP", "2640", "0", "16", ""}, _
        {"Loop1", "PMBus", "L1_CMD_VOUT_MIN", "VOUT_MIN", "2646", "0", "16", ""}, _
        {"Loop1", "PMBus", "L1_CMD_FREQUENCY_SWITCH", "FREQUENCY_SWITCH", "2662", "0", "16", ""}, _
        {"Loop1", "PMBus", "L1_CMD_POWER_MODE", "POWER_MODE", "2664", "8", "8", ""}, _
        {"Loop1", "PMBus", "L1_CMD_VIN_ON", "VIN_ON", "2666", "0", "16", ""}, _
        {"Loop1", "PMBus", "L1_CMD_VIN_OFF", "VIN_OFF", "2668", "0", "16", ""}, _
        {"Loop1", "PMBus", "L1_CMD_IOUT_CAL_GAIN", "IOUT_CAL_GAIN", "2672", "0", "16", ""}, _
        {"Loop1", "PMBus", "L1_CMD_IOUT_CAL_OFFSET", "IOUT_CAL_OFFSET", "2674", "0", "16", ""}, _
        {"Loop1", "PMBus", "L1_CMD_VOUT_OV_FAULT_LIMIT", "VOUT_OV_FAULT_LIMIT", "2688", "0", "16", ""}, _
        {"Loop1", "PMBus", "L1_CMD_VOUT_OV_FAULT_RESPONSE", "VOUT_OV_FAULT_RESPONSE", "2690", "8", "8", ""}, _
        {"Loop1", "PMBus", "L1_CMD_VOUT_OV_WARN_LIMIT", "VOUT_OV_WARN_LIMIT", "2692", "0", "16", ""}, _
        {"Loop1", "PMBus", "L1_CMD_VOUT_UV_WARN_LIMIT", "VOUT_UV_WARN_LIMIT", "2694", "0", "16", ""}, _
        {"Loop1", "PMBus", "L1_CMD_VOUT_UV_FAULT_LIMIT", "VOUT_UV_FAULT_LIMIT", "2696", "0", "16", ""}, _
        {"Loop1", "PMBus", "L1_CMD_VOUT_UV_FAULT_RESPONSE", "VOUT_UV_FAULT_RESPONSE", "2698", "8", "8", ""}, _
        {"Loop1", "PMBus", "L1_CMD_IOUT_OC_FAULT_LIMIT", "IOUT_OC_FAULT_LIMIT", "2700", "0", "16", ""}, _
        {"Loop1", "PMBus", "L1_CMD_IOUT_OC_FAULT_RESPONSE", "IOUT_OC_FAULT_RESPONSE", "2702", "8", "8", ""}, _
        {"Loop1", "PMBus", "L1_CMD_IOUT_OC_WARN_LIMIT", "IOUT_OC_WARN_LIMIT", "2708", "0", "16", ""}, _
        {"Loop1", "PMBus", "L1_CMD_OT_FAULT_LIMIT", "OT_FAULT_LIMIT", "2718", "0", "16", ""}, _
        {"Loop1", "PMBus", "L1_CMD_OT_FAULT_RESPONSE", "OT_FAULT_RESPONSE", "2720", "8", "8", ""}, _
        {"Loop1", "PMBus", "L1_CMD_OT_WARN_LIMIT", "OT_WARN_LIMIT", "2722", "0", "16", ""}, _
        {"Loop1", "PMBus", "L1_CMD_VIN_OV_FAULT_LIMIT", "VIN_OV_FAULT_LIMIT", "2730", "0", "16", ""}, _
        {"Loop1", "PMBus", "L1_CMD_VIN_OV_FAULT_RESPONSE", "VIN_OV_FAULT_RESPONSE", "2732", "8", "8", ""}, _
        {"Loop1", "PMBus", "L1_CMD_VIN_UV_WARN_LIMIT", "VIN_UV_WARN_LIMIT", "2736", "0", "16", ""}, _
        {"Loop1", "PMBus", "L1_CMD_IIN_OC_WARN_LIMIT", "IIN_OC_WARN_LIMIT", "2746", "0", "16", ""}, _
        {"Loop1", "PMBus", "L1_CMD_POWER_GOOD_ON", "POWER_GOOD_ON", "2748", "0", "16", ""}, _
        {"Loop1", "PMBus", "L1_CMD_POWER_GOOD_OFF", "POWER_GOOD_OFF", "2750", "0", "16", ""}, _
        {"Loop1", "PMBus", "L1_CMD_TON_DELAY", "TON_DELAY", "2752", "0", "16", ""}, _
        {"Loop1", "PMBus", "L1_CMD_TON_RISE", "TON_RISE", "2754", "0", "16", ""}, _
        {"Loop1", "PMBus", "L1_CMD_TON_MAX_FAULT_LIMIT", "TON_MAX_FAULT_LIMIT", "2756", "0", "16", ""}, _
        {"Loop1", "PMBus", "L1_CMD_TON_MAX_FAULT_RESPONSE", "TON_MAX_FAULT_RESPONSE", "2758", "8", "8", ""}, _
        {"Loop1", "PMBus", "L1_CMD_TOFF_DELAY", "TOFF_DELAY", "2760", "0", "16", ""}, _
        {"Loop1", "PMBus", "L1_CMD_TOFF_FALL", "TOFF_FALL", "2762", "0", "16", ""}, _
        {"Loop1", "PMBus", "L1_CMD_POUT_OP_WARN_LIMIT", "POUT_OP_WARN_LIMIT", "2772", "0", "16", ""}, _
        {"Loop1", "PMBus", "L1_CMD_PIN_OP_WARN_LIMIT", "PIN_OP_WARN_LIMIT", "2774", "0", "16", ""}, _
        {"Loop1", "PMBus", "L1_CMD_STATUS_BYTE", "STATUS_BYTE", "2800", "0", "16", ""}, _
        {"Loop1", "PMBus", "L1_CMD_STATUS_WORD", "STATUS_WORD", "2802", "0", "16", ""}, _
        {"Loop1", "PMBus", "L1_CMD_STATUS_VOUT_MASK", "STATUS_VOUT_MASK", "2804", "0", "8", ""}, _
        {"Loop1", "PMBus", "L1_CMD_STATUS_VOUT", "STATUS_VOUT", "2804", "8", "8", ""}, _
        {"Loop1", "PMBus", "L1_CMD_STATUS_IOUT_MASK", "STATUS_IOUT_MASK", "2806", "0", "8", ""}, _
        {"Loop1", "PMBus", "L1_CMD_STATUS_IOUT", "STATUS_IOUT", "2806", "8", "8", ""}, _
        {"Loop1", "PMBus", "L1_CMD_STATUS_INPUT_MASK", "STATUS_INPUT_MASK", "2808", "0", "8", ""}, _
        {"Loop1", "PMBus", "L1_CMD_STATUS_INPUT", "STATUS_INPUT", "2808", "8", "8", ""}, _
        {"Loop1", "PMBus", "L1_CMD_STATUS_TEMPERATURE_MASK", "STATUS_TEMPERATURE_MASK", "2810", "0", "8", ""}, _
        {"Loop1", "PMBus", "L1_CMD_STATUS_TEMPERATURE", "STATUS_TEMPERATURE", "2810", "8", "8", ""}, _
        {"Loop1", "PMBus", "L1_CMD_STATUS_CML_MASK", "STATUS_CML_MASK", "2812", "0", "8", ""}, _
        {"Loop1", "PMBus", "L1_CMD_STATUS_CML", "STATUS_CML", "2812", "8", "8", ""}, _
        {"Loop1", "PMBus", "L1_CMD_STATUS_MFR_SPECIFIC_MASK", "STATUS_MFR_SPECIFIC_MASK", "2816", "0", "8", ""}, _
        {"Loop1", "PMBus", "L1_CMD_STATUS_MFR_SPECIFIC", "STATUS_MFR_SPECIFIC", "2816", "8", "8", ""}, _
        {"Loop1", "PMBus", "L1_CMD_READ_VIN", "READ_VIN", "2832", "0", "16", ""}, _
        {"Loop1", "PMBus", "L1_CMD_READ_IIN", "READ_IIN", "2834", "0", "16", ""}, _
        {"Loop1", "PMBus", "L1_CMD_READ_VOUT", "READ_VOUT", "2838", "0", "16", ""}, _
        {"Loop1", "PMBus", "L1_CMD_READ_IOUT", "READ_IOUT", "2840", "0", "16", ""}, _
        {"Loop1", "PMBus", "L1_CMD_READ_TEMPERATURE_1", "READ_TEMPERATURE_1", "2842", "0", "16", ""}, _
        {"Loop1", "PMBus", "L1_CMD_READ_DUTY_CYCLE", "READ_DUTY_CYCLE", "2856", "0", "16", ""}, _
        {"Loop1", "PMBus", "L1_CMD_READ_POUT", "READ_POUT", "2860", "0", "16", ""}, _
        {"Loop1", "PMBus", "L1_CMD_READ_PIN", "READ_PIN", "2862", "0", "16", ""}, _
        {"Loop1", "PMBus", "L1_CMD_PMBUS_REVISION", "PMBUS_REVISION", "2864", "0", "16", ""}, _
        {"Loop1", "PMBus", "L1_CMD_MFR_ID", "MFR_ID", "2866", "0", "16", ""}, _
        {"Loop1", "PMBus", "L1_CMD_MFR_MODEL", "MFR_MODEL", "2868", "0", "16", ""}, _
        {"Loop1", "PMBus", "L1_CMD_MFR_REVISION", "MFR_REVISION", "2870", "0", "16", ""}, _
        {"Loop1", "PMBus", "L1_CMD_MFR_DATE", "MFR_DATE", "2874", "0", "16", ""}, _
        {"Loop1", "PMBus", "L1_CMD_IC_DEVICE_ID", "IC_DEVICE_ID", "2906", "0", "16", ""}, _
        {"Loop1", "PMBus", "L1_CMD_IC_DEVICE_REV", "IC_DEVICE_REV", "2908", "0", "16", ""}, _
        {"Loop1", "PMBus", "L1_CMD_USER_DATA_00", "USER_DATA_00", "2912", "0", "16", ""}, _
        {"Loop1", "PMBus", "L1_CMD_USER_DATA_01", "USER_DATA_01", "2914", "0", "16", ""}, _
        {"Loop1", "PMBus", "L1_CMD_MFR_READ_VAUX", "MFR_READ_VAUX", "2952", "0", "16", ""}, _
        {"Loop1", "PMBus", "L1_CMD_MFR_VIN_PEAK", "MFR_VIN_PEAK", "2954", "0", "16", ""}, _
        {"Loop1", "PMBus", "L1_CMD_MFR_VOUT_PEAK_IBM", "MFR_VOUT_PEAK_IBM", "2956", "0", "16", ""}, _
        {"Loop1", "PMBus", "L1_CMD_MFR_IOUT_PEAK_IBM", "MFR_IOUT_PEAK_IBM", "2958", "0", "16", ""}, _
        {"Loop1", "PMBus", "L1_CMD_MFR_TEMP_PEAK", "MFR_TEMP_PEAK", "2960", "0", "16", ""}, _
        {"Loop1", "PMBus", "L1_CMD_MFR_VIN_VALLEY", "MFR_VIN_VALLEY", "2962", "0", "16", ""}, _
        {"Loop1", "PMBus", "L1_CMD_MFR_VOUT_VALLEY", "MFR_VOUT_VALLEY", "2964", "0", "16", ""}, _
        {"Loop1", "PMBus", "L1_CMD_MFR_IOUT_VALLEY", "MFR_IOUT_VALLEY", "2966", "0", "16", ""}, _
        {"Loop1", "PMBus", "L1_CMD_MFR_TEMP_VALLEY", "MFR_TEMP_VALLEY", "2968", "0", "16", ""}, _
        {"Loop1", "PMBus", "L1_CMD_VOUT_RESET", "VOUT_RESET", "2972", "0", "16", ""}, _
        {"Loop1", "PMBus", "L1_CMD_RESET_TRANSITION_RATE", "RESET_TRANSITION_RATE", "2974", "0", "16", ""}, _
        {"Loop1", "PMBus", "L1_CMD_MFR_REG_ACCESS", "MFR_REG_ACCESS", "2976", "0", "16", ""}, _
        {"Loop1", "PMBus", "L1_CMD_MFR_I2C_ADDRESS", "MFR_I2C_ADDRESS", "2988", "0", "16", ""}}
End Module
