''' <summary>
''' Register map of the Saddleback chips: 3072 byte addresses (pages 0-&amp;HB, 256 bytes each), 16-bit
''' registers at even addresses, high byte at address + 1. Offset counts from bit 15 of the word, as
''' GetWordRegisterValue reads it. Fields come from SaddlebackRegDesigner (address, offset, width as listed);
''' L?_CMD_ fields are PMBus images at (loop + 1) * &amp;H400 + &amp;H200 + 2 * code.
''' </summary>
Module SaddlebackRegisterList
''' <summary>
''' A class of Shared fields, so that files can import it (Imports BelbeTia.SaddlebackRegisterList.Saddleback)
''' and name the fields bare, as well as write Saddleback.FIELD.
''' </summary>
Public Class Saddleback
    ' Block bounds are byte addresses. Trim blocks are the spans below the first configuration
    ' register of the common page and of each loop page; the PMBus images fill &H600-&H7FF and &HA00-&HBFF.
    Public Shared ComTrimStart As Integer = &H8
    ''' <summary>
    ''' The trim bounds are inclusive byte addresses: &amp;H8 to &amp;H1F is 24 bytes, twelve 16-bit
    ''' registers at &amp;H8, &amp;HA and so on up to &amp;H1E, whose high byte is &amp;H1F. The
    ''' next word, &amp;H20, carries VOUT_FILTER_EN, I2C_DEVICE_ADDR and PMB_DEVICE_ADDR. The static
    ''' constructor below adds &amp;H8-&amp;H63 to isOTP as one row, so the common trim block and
    ''' the user block share it, while the &amp;H0-&amp;H7 words such as CNFG_NUM_USER_CONFIGS fall
    ''' outside.
    ''' </summary>
    Public Shared ComTrimEnd As Integer = &H1F
    ''' <summary>
    ''' Each loop page starts with 32 trim bytes: loop 0 spans &amp;H400-&amp;H41F, 16 words, and no
    ''' L0_ field in this class lies there; the first loop configuration word with fields is
    ''' &amp;H420.
    ''' </summary>
    Public Shared L0_TrimStart As Integer = &H400
    Public Shared L0_TrimEnd As Integer = &H41F
    ''' <summary>
    ''' The loop 0 PMBus image holds 512 bytes, one word per command code: code c sits at &amp;H600
    ''' + 2 * c, so code 0 is &amp;H600 and code &amp;HFF is &amp;H7FE, with its high byte at
    ''' &amp;H7FF, the end bound. L0_CMD_OPERATION at &amp;H602 is code 1 and L0_CMD_VOUT_RESET at
    ''' &amp;H79C is code &amp;HCE.
    ''' </summary>
    Public Shared L0_PMBusStart As Integer = &H600
    Public Shared L0_PMBusEnd As Integer = &H7FF
    ''' <summary>
    ''' Loop 1 bounds are the loop 0 bounds plus &amp;H400 (&amp;H400 to &amp;H800, &amp;H600 to
    ''' &amp;HA00, &amp;H7FF to &amp;HBFF), the same shift that lies between the L1_ fields below
    ''' and their L0_ twins, and between the loop 1 and loop 0 rows of the isOTP ranges.
    ''' </summary>
    Public Shared L1_TrimStart As Integer = &H800
    Public Shared L1_TrimEnd As Integer = &H81F
    Public Shared L1_PMBusStart As Integer = &HA00
    Public Shared L1_PMBusEnd As Integer = &HBFF

    ''' <summary>
    ''' Each entry gives the field's name string, the byte address of its 16-bit register (even in
    ''' every entry here), the offset within the word and the width in bits, and offset + width
    ''' stays at or below 16 throughout. Fields of one word are spread over the list: &amp;H24 takes
    ''' AVS_ALERT_REQ_DISABLE at offset 0, AVS_IDLE_ENTER_DELAY at 1-7 (0-127),
    ''' LOOP_1_READ_IOUT_SCALE at 8, LOOP_2_PHASE_ACTIVE_MAX at 9-11 and LOOP_1_PHASE_ACTIVE_MAX at
    ''' 12-15, so all 16 offsets of &amp;H24 are taken.
    ''' </summary>
    Public Shared AVS_ALERT_REQ_DISABLE As New stRegisterList("avs_alert_req_disable", &H24, 0, 1)
    Public Shared AVS_IDLE_ENTER_DELAY As New stRegisterList("avs_idle_enter_delay", &H24, 1, 7)
    ''' <summary>
    ''' &amp;H2E packs seven AVS fields at offsets 1, 2-3, 4-5, 6-7, 8-11, 13 and 14-15, leaving
    ''' offsets 0 and 12 without a field; AVSBUS_VERSION's width of 4 allows 0-15, the 2-bit fields
    ''' 0-3.
    ''' </summary>
    Public Shared AVS_TCO_DELAY_MODE As New stRegisterList("avs_tco_delay_mode", &H2E, 1, 1)
    Public Shared AVS_GLITCH_EATER_DEL As New stRegisterList("avs_glitch_eater_del", &H2E, 2, 2)
    Public Shared AVS_DELAY_SKEW As New stRegisterList("avs_delay_skew", &H2E, 4, 2)
    Public Shared AVS_FILTER_CORNER As New stRegisterList("avs_filter_corner", &H2E, 6, 2)
    Public Shared AVSBUS_VERSION As New stRegisterList("avsbus_version", &H2E, 8, 4)
    Public Shared AVS_DATA_HALF_DRV_EN As New stRegisterList("avs_data_half_drv_en", &H2E, 13, 1)
    Public Shared AVS_PAD_OUTPUT_MODE As New stRegisterList("avs_pad_output_mode", &H2E, 14, 2)
    ''' <summary>
    ''' &amp;H30 holds AVS_TIMEOUT_VALUE in offsets 0-7 (0-255), then LOOP_2_PHASE_ACTIVE_PS1 at 8,
    ''' LOOP_1_PHASE_ACTIVE_PS1 at 9, D2P_AVS_VDDIO_SEL at 10-11 and the three pull-up enables at
    ''' 13, 14 and 15; offset 12 is the only one left.
    ''' </summary>
    Public Shared AVS_TIMEOUT_VALUE As New stRegisterList("avs_timeout_value", &H30, 0, 8)
    Public Shared D2P_AVS_VDDIO_SEL As New stRegisterList("d2p_avs_vddio_sel", &H30, 10, 2)
    Public Shared AVS_CLK_PULLUP_EN As New stRegisterList("avs_clk_pullup_en", &H30, 13, 1)
    Public Shared AVS_MDATA_PULLUP_EN As New stRegisterList("avs_mdata_pullup_en", &H30, 14, 1)
    Public Shared AVS_SDATA_PULLUP_EN As New stRegisterList("avs_sdata_pullup_en", &H30, 15, 1)
    ''' <summary>
    ''' &amp;H3C carries PMB_TIMEOUT_DISABLE at 0, PMB_SALERT_DISABLE at 1, PMB_PEC_MODE at 2-3,
    ''' WARN_SRC_SEL at 5-7 and the two AVS local addresses in the upper nibbles 8-11 and 12-15,
    ''' 0-15 each; offset 4 has no field.
    ''' </summary>
    Public Shared AVS_LOCAL_ADDR_1 As New stRegisterList("avs_local_addr_1", &H3C, 8, 4)
    Public Shared AVS_LOCAL_ADDR_2 As New stRegisterList("avs_local_addr_2", &H3C, 12, 4)
    ''' <summary>
    ''' AVS_IOUT_BW shares &amp;H48 with ISNS_USER_GAIN_PHASE_3 (2-7), D2P_EN2_LVT_THRESH (8) and
    ''' ISNS_USER_GAIN_PHASE_4 (10-15), which are listed far from it; before placing or widening a
    ''' field, search the whole list by address rather than by group.
    ''' </summary>
    Public Shared AVS_IOUT_BW As New stRegisterList("avs_iout_bw", &H48, 0, 2)
    ''' <summary>
    ''' The &amp;H0 word lies below ComTrimStart and outside every isOTP row; CNFG_NUM_USER_CONFIGS
    ''' takes offsets 4-7 (0-15) and the two CNFG_TSEN_SEL_MODE fields take 8-9 and 10-11 (0-3
    ''' each).
    ''' </summary>
    Public Shared CNFG_NUM_USER_CONFIGS As New stRegisterList("cnfg_num_user_configs", &H0, 4, 4)
    Public Shared CNFG_TSEN_SEL_MODE_TSEN1 As New stRegisterList("cnfg_tsen_sel_mode_tsen1", &H0, 8, 2)
    Public Shared CNFG_TSEN_SEL_MODE_TSEN2 As New stRegisterList("cnfg_tsen_sel_mode_tsen2", &H0, 10, 2)
    ''' <summary>
    ''' LOOP_2_PHASE_ACTIVE_MAX is 3 bits wide (0-7) while LOOP_1_PHASE_ACTIVE_MAX is 4 bits (0-15);
    ''' both trim copies at &amp;H8 are 4 bits, so a loop 2 value above 7 fits its trim field but
    ''' not this one.
    ''' </summary>
    Public Shared LOOP_2_PHASE_ACTIVE_MAX As New stRegisterList("loop_2_phase_active_max", &H24, 9, 3)
    Public Shared LOOP_1_PHASE_ACTIVE_MAX As New stRegisterList("loop_1_phase_active_max", &H24, 12, 4)
    Public Shared LOOP_2_PHASE_ACTIVE_PS1 As New stRegisterList("loop_2_phase_active_ps1", &H30, 8, 1)
    Public Shared LOOP_1_PHASE_ACTIVE_PS1 As New stRegisterList("loop_1_phase_active_ps1", &H30, 9, 1)
    ''' <summary>
    ''' &amp;H32 has TOT_PIN_WARN_THRESH in offsets 0-7, FORCE_FIXED_OVP at 8, LCL_CTRL_OFFSET at
    ''' 12-14 and LCL_VOUT_CTRL at 15; offsets 9-11 carry no field.
    ''' </summary>
    Public Shared TOT_PIN_WARN_THRESH As New stRegisterList("tot_pin_warn_thresh", &H32, 0, 8)
    Public Shared LCL_CTRL_OFFSET As New stRegisterList("lcl_ctrl_offset", &H32, 12, 3)
    Public Shared LCL_VOUT_CTRL As New stRegisterList("lcl_vout_ctrl", &H32, 15, 1)
    Public Shared WARN_SRC_SEL As New stRegisterList("warn_src_sel", &H3C, 5, 3)
    ''' <summary>
    ''' &amp;H42 mixes the GPIO bits at 0 and 1, DISABLE_OUTPUT at 6-7, EN_DELAY_MODE at 9-11,
    ''' CFG_VAUX_ENABLE at 12 and EN_DELAY_TIME at 13-15, listed in three separate places.
    ''' </summary>
    Public Shared D2P_GPIO_OE_B As New stRegisterList("d2p_gpio_oe_b", &H42, 0, 1)
    Public Shared D2P_GPIO As New stRegisterList("d2p_gpio", &H42, 1, 1)
    Public Shared DISABLE_OUTPUT As New stRegisterList("disable_output", &H42, 6, 2)
    Public Shared D2P_EN2_LVT_THRESH As New stRegisterList("d2p_en2_lvt_thresh", &H48, 8, 1)
    Public Shared D2P_ENABLE_LVT_THRESH As New stRegisterList("d2p_enable_lvt_thresh", &H4A, 0, 1)
    Public Shared D2P_GPIO_LVT_THRESH As New stRegisterList("d2p_gpio_lvt_thresh", &H4A, 9, 1)
    ''' <summary>
    ''' &amp;H22 holds VCPU_HIGH_RELEASE_EN at 0, VAUX_UV_EN at 1, VCC_UV_EN at 2, FIXED_OVP_THRESH
    ''' at 3-4, IMON_MAX_CODE at 5-7, the two PMB flags at 8 and 9, GLOBAL_FAULT_EN at 11 and
    ''' TELEMETRY_BW at 13-15; offsets 10 and 12 have no field.
    ''' </summary>
    Public Shared VAUX_UV_EN As New stRegisterList("vaux_uv_en", &H22, 1, 1)
    Public Shared VCC_UV_EN As New stRegisterList("vcc_uv_en", &H22, 2, 1)
    Public Shared GLOBAL_FAULT_EN As New stRegisterList("global_fault_en", &H22, 11, 1)
    Public Shared CFG_VAUX_ENABLE As New stRegisterList("cfg_vaux_enable", &H42, 12, 1)
    Public Shared ENABLE_POC_FLAG As New stRegisterList("enable_poc_flag", &H46, 1, 1)
    ''' <summary>
    ''' The three fault enables take offsets 8-10 of &amp;H5E, whose offsets 1-5 hold the I2C
    ''' deglitch and hold settings; offsets 0, 6, 7 and 11-15 have no field.
    ''' </summary>
    Public Shared BROTHER_FAULT_EN As New stRegisterList("brother_fault_en", &H5E, 8, 1)
    Public Shared PHASE_HL_FAULT_EN As New stRegisterList("phase_hl_fault_en", &H5E, 9, 1)
    Public Shared PHASE_WEAK_FAULT_EN As New stRegisterList("phase_weak_fault_en", &H5E, 10, 1)
    ''' <summary>
    ''' VIN_UVP_EN at &amp;HA0 lies beyond &amp;H63, the top of the common isOTP row, as do
    ''' PHASE_GATE at &amp;HA2, the lock bits at &amp;HB8 and the select fields at &amp;HBC.
    ''' </summary>
    Public Shared VIN_UVP_EN As New stRegisterList("vin_uvp_en", &HA0, 4, 1)
    Public Shared VCPU_HIGH_RELEASE_EN As New stRegisterList("vcpu_high_release_en", &H22, 0, 1)
    Public Shared FIXED_OVP_THRESH As New stRegisterList("fixed_ovp_thresh", &H22, 3, 2)
    Public Shared FORCE_FIXED_OVP As New stRegisterList("force_fixed_ovp", &H32, 8, 1)
    Public Shared VRHOT_MODE As New stRegisterList("vrhot_mode", &H2C, 13, 3)
    ''' <summary>
    ''' The two VAUX_UV thresholds split &amp;H44 into halves, offsets 0-7 and 8-15, 0-255 each.
    ''' </summary>
    Public Shared VAUX_UV_HTH As New stRegisterList("vaux_uv_hth", &H44, 0, 8)
    Public Shared VAUX_UV_LTH As New stRegisterList("vaux_uv_lth", &H44, 8, 8)
    ''' <summary>
    ''' GPR_CUSTOMER takes all of &amp;H3E (offset 0, width 16), 0-65535; the four PMB_MFR_ words at
    ''' &amp;H34-&amp;H3A, the two user-data words and USER_PASSWORD use the same full-word form.
    ''' </summary>
    Public Shared GPR_CUSTOMER As New stRegisterList("gpr_customer", &H3E, 0, 16)
    ''' <summary>
    ''' Both device addresses are 7 bits, 0-127: I2C at offsets 1-7 and PMB at 9-15 of &amp;H20,
    ''' with VOUT_FILTER_EN at 0 and offset 8 left over.
    ''' </summary>
    Public Shared I2C_DEVICE_ADDR As New stRegisterList("i2c_device_addr", &H20, 1, 7)
    Public Shared PMB_DEVICE_ADDR As New stRegisterList("pmb_device_addr", &H20, 9, 7)
    Public Shared PMB_NO_CML_ON_BUS_SCAN As New stRegisterList("pmb_no_cml_on_bus_scan", &H22, 8, 1)
    Public Shared PMB_PAGE_PLUS_LATCH_NEW_PAGE As New stRegisterList("pmb_page_plus_latch_new_page", &H22, 9, 1)
    Public Shared PMB_MFR_ID As New stRegisterList("pmb_mfr_id", &H34, 0, 16)
    Public Shared PMB_MFR_DATE As New stRegisterList("pmb_mfr_date", &H36, 0, 16)
    Public Shared PMB_MFR_MODEL As New stRegisterList("pmb_mfr_model", &H38, 0, 16)
    Public Shared PMB_MFR_REVISION As New stRegisterList("pmb_mfr_revision", &H3A, 0, 16)
    Public Shared PMB_TIMEOUT_DISABLE As New stRegisterList("pmb_timeout_disable", &H3C, 0, 1)
    Public Shared PMB_SALERT_DISABLE As New stRegisterList("pmb_salert_disable", &H3C, 1, 1)
    Public Shared PMB_PEC_MODE As New stRegisterList("pmb_pec_mode", &H3C, 2, 2)
    ''' <summary>
    ''' PMB_USER_DATA_00 and PMB_USER_DATA_01 are consecutive full words at &amp;H5A and &amp;H5C,
    ''' just below the &amp;H5E control word.
    ''' </summary>
    Public Shared PMB_USER_DATA_00 As New stRegisterList("pmb_user_data_00", &H5A, 0, 16)
    Public Shared PMB_USER_DATA_01 As New stRegisterList("pmb_user_data_01", &H5C, 0, 16)
    Public Shared I2C_USE_ADDR_OFFSET As New stRegisterList("i2c_use_addr_offset", &H5E, 3, 1)
    Public Shared I2C_ADD_DOUT_HOLD As New stRegisterList("i2c_add_dout_hold", &H5E, 4, 1)
    Public Shared I2C_ADD_DIN_HOLD As New stRegisterList("i2c_add_din_hold", &H5E, 5, 1)
    ''' <summary>
    ''' &amp;HB8 collects three single-bit locks at offsets 13, 14 and 15: I2C_PMB_ADDR_LOCK here,
    ''' and IR_DEBUG_LOCK and IR_TRIM_LOCK further down.
    ''' </summary>
    Public Shared I2C_PMB_ADDR_LOCK As New stRegisterList("i2c_pmb_addr_lock", &HB8, 13, 1)
    ''' <summary>
    ''' INPUT_CURRENT_SCALE at offsets 10-11 of &amp;H2C sits between the protection fields (2-7)
    ''' and VRHOT_MODE (13-15).
    ''' </summary>
    Public Shared INPUT_CURRENT_SCALE As New stRegisterList("input_current_scale", &H2C, 10, 2)
    ''' <summary>
    ''' FIXED_MEASURED_IIN_OFFSET is 5 bits (0-31) at offsets 1-5 of &amp;H40; the D2P_PWM tri-state
    ''' fields fill offsets 8-15 of the same word.
    ''' </summary>
    Public Shared FIXED_MEASURED_IIN_OFFSET As New stRegisterList("fixed_measured_iin_offset", &H40, 1, 5)
    ''' <summary>
    ''' &amp;H60 holds PI_CAL_CORRECT_EN at 2, IIN_GAIN_ADJ at 3-7 (0-31), PI_IIN_OUTPUT_AMP_GAIN at
    ''' 8, IIN_CONFIG_SELECT at 9-11 (0-7) and BCC_TIME at 12-15; offsets 0 and 1 carry no field.
    ''' </summary>
    Public Shared PI_CAL_CORRECT_EN As New stRegisterList("pi_cal_correct_en", &H60, 2, 1)
    Public Shared IIN_GAIN_ADJ As New stRegisterList("iin_gain_adj", &H60, 3, 5)
    Public Shared PI_IIN_OUTPUT_AMP_GAIN As New stRegisterList("pi_iin_output_amp_gain", &H60, 8, 1)
    Public Shared IIN_CONFIG_SELECT As New stRegisterList("iin_config_select", &H60, 9, 3)
    ''' <summary>
    ''' The per-phase gains are 6 bits (0-63), two per word: phase n lives at &amp;H46 + 2 * ((n -
    ''' 1) \ 2), so phase 3 is &amp;H48 and phase 10 is &amp;H4E. Through phase 8, odd phases use
    ''' offset 2 and even phases offset 10. The gaps in &amp;H46, &amp;H48 and &amp;H4A hold other
    ''' one- or two-bit fields.
    ''' </summary>
    Public Shared ISNS_USER_GAIN_PHASE_1 As New stRegisterList("isns_user_gain_phase_1", &H46, 2, 6)
    Public Shared ISNS_USER_GAIN_PHASE_2 As New stRegisterList("isns_user_gain_phase_2", &H46, 10, 6)
    Public Shared ISNS_USER_GAIN_PHASE_3 As New stRegisterList("isns_user_gain_phase_3", &H48, 2, 6)
    Public Shared ISNS_USER_GAIN_PHASE_4 As New stRegisterList("isns_user_gain_phase_4", &H48, 10, 6)
    Public Shared ISNS_USER_GAIN_PHASE_5 As New stRegisterList("isns_user_gain_phase_5", &H4A, 2, 6)
    Public Shared ISNS_USER_GAIN_PHASE_6 As New stRegisterList("isns_user_gain_phase_6", &H4A, 10, 6)
    Public Shared ISNS_USER_GAIN_PHASE_7 As New stRegisterList("isns_user_gain_phase_7", &H4C, 2, 6)
    Public Shared ISNS_USER_GAIN_PHASE_8 As New stRegisterList("isns_user_gain_phase_8", &H4C, 10, 6)
    Public Shared ISNS_USER_GAIN_PHASE_9 As New stRegisterList("isns_user_gain_phase_9", &H4E, 4, 6)
    Public Shared ISNS_USER_GAIN_PHASE_10 As New stRegisterList("isns_user_gain_phase_10", &H4E, 10, 6)
    ''' <summary>
    ''' Phase current offsets follow the same two-per-word layout from &amp;H50: phase n at &amp;H50
    ''' + 2 * ((n - 1) \ 2), offset 2 for odd n and 10 for even n, 6 bits (0-63) each; phase 7 is
    ''' &amp;H56 offset 2 and phase 10 is &amp;H58 offset 10.
    ''' </summary>
    Public Shared PH1_CURRENT_OFFSET As New stRegisterList("ph1_current_offset", &H50, 2, 6)
    Public Shared PH2_CURRENT_OFFSET As New stRegisterList("ph2_current_offset", &H50, 10, 6)
    Public Shared PH3_CURRENT_OFFSET As New stRegisterList("ph3_current_offset", &H52, 2, 6)
    Public Shared PH4_CURRENT_OFFSET As New stRegisterList("ph4_current_offset", &H52, 10, 6)
    Public Shared PH5_CURRENT_OFFSET As New stRegisterList("ph5_current_offset", &H54, 2, 6)
    Public Shared PH6_CURRENT_OFFSET As New stRegisterList("ph6_current_offset", &H54, 10, 6)
    Public Shared PH7_CURRENT_OFFSET As New stRegisterList("ph7_current_offset", &H56, 2, 6)
    Public Shared PH8_CURRENT_OFFSET As New stRegisterList("ph8_current_offset", &H56, 10, 6)
    Public Shared PH9_CURRENT_OFFSET As New stRegisterList("ph9_current_offset", &H58, 2, 6)
    Public Shared PH10_CURRENT_OFFSET As New stRegisterList("ph10_current_offset", &H58, 10, 6)
    ''' <summary>
    ''' PHASE_GATE is the only field listed at &amp;HA2, a single bit at offset 7.
    ''' </summary>
    Public Shared PHASE_GATE As New stRegisterList("phase_gate", &HA2, 7, 1)
    Public Shared IR_DEBUG_LOCK As New stRegisterList("ir_debug_lock", &HB8, 14, 1)
    ''' <summary>
    ''' &amp;HBC holds both phase selects, L1_SELECT_PHASE at offsets 9-11 (0-7) and L0_SELECT_PHASE
    ''' at 12-15 (0-15); both sit in the common page, not in a loop page.
    ''' </summary>
    Public Shared L1_SELECT_PHASE As New stRegisterList("L1_select_phase", &HBC, 9, 3)
    Public Shared L0_SELECT_PHASE As New stRegisterList("L0_select_phase", &HBC, 12, 4)
    Public Shared I2C_SCL_DEGLITCH_EN As New stRegisterList("i2c_scl_deglitch_en", &H5E, 1, 1)
    Public Shared I2C_SDA_DEGLITCH_EN As New stRegisterList("i2c_sda_deglitch_en", &H5E, 2, 1)
    ''' <summary>
    ''' Loop 1 phase steps are 4-bit nibbles, four per word: phase k sits at &amp;H26 + 2 * ((k - 1)
    ''' \ 4), offset 4 * ((k - 1) Mod 4), so phase 6 is &amp;H28 offset 4. Loop 2 has only phases
    ''' 1-3 at &amp;H2A, leaving offsets 12-15 of &amp;H2A without a field.
    ''' </summary>
    Public Shared LOOP_1_PHASE1_THRESH As New stRegisterList("loop_1_phase1_thresh", &H26, 0, 4)
    Public Shared LOOP_1_PHASE2_DELTA As New stRegisterList("loop_1_phase2_delta", &H26, 4, 4)
    Public Shared LOOP_1_PHASE3_DELTA As New stRegisterList("loop_1_phase3_delta", &H26, 8, 4)
    Public Shared LOOP_1_PHASE4_DELTA As New stRegisterList("loop_1_phase4_delta", &H26, 12, 4)
    Public Shared LOOP_1_PHASE5_DELTA As New stRegisterList("loop_1_phase5_delta", &H28, 0, 4)
    Public Shared LOOP_1_PHASE6_DELTA As New stRegisterList("loop_1_phase6_delta", &H28, 4, 4)
    Public Shared LOOP_1_PHASE7_DELTA As New stRegisterList("loop_1_phase7_delta", &H28, 8, 4)
    Public Shared LOOP_1_PHASE8_DELTA As New stRegisterList("loop_1_phase8_delta", &H28, 12, 4)
    Public Shared LOOP_2_PHASE1_THRESH As New stRegisterList("loop_2_phase1_thresh", &H2A, 0, 4)
    Public Shared LOOP_2_PHASE2_DELTA As New stRegisterList("loop_2_phase2_delta", &H2A, 4, 4)
    Public Shared LOOP_2_PHASE3_DELTA As New stRegisterList("loop_2_phase3_delta", &H2A, 8, 4)
    ''' <summary>
    ''' The tri-state boost bits run downward: MODn for n from 10 down to 6 sits at offset 18 - n
    ''' (MOD10 at 8, MOD6 at 12); MOD15 takes 13 and D2P_PWM_TRI_STATE_1SHOT_DEL the last two
    ''' offsets, 14-15.
    ''' </summary>
    Public Shared D2P_PWM_EN_TRI_STATE_BOOST_MOD10 As New stRegisterList("d2p_pwm_en_tri_state_boost_mod10", &H40, 8, 1)
    Public Shared D2P_PWM_EN_TRI_STATE_BOOST_MOD9 As New stRegisterList("d2p_pwm_en_tri_state_boost_mod9", &H40, 9, 1)
    Public Shared D2P_PWM_EN_TRI_STATE_BOOST_MOD8 As New stRegisterList("d2p_pwm_en_tri_state_boost_mod8", &H40, 10, 1)
    Public Shared D2P_PWM_EN_TRI_STATE_BOOST_MOD7 As New stRegisterList("d2p_pwm_en_tri_state_boost_mod7", &H40, 11, 1)
    Public Shared D2P_PWM_EN_TRI_STATE_BOOST_MOD6 As New stRegisterList("d2p_pwm_en_tri_state_boost_mod6", &H40, 12, 1)
    Public Shared D2P_PWM_EN_TRI_STATE_BOOST_MOD15 As New stRegisterList("d2p_pwm_en_tri_state_boost_mod15", &H40, 13, 1)
    Public Shared D2P_PWM_TRI_STATE_1SHOT_DEL As New stRegisterList("d2p_pwm_tri_state_1shot_del", &H40, 14, 2)
    Public Shared BCC_TIME As New stRegisterList("bcc_time", &H60, 12, 4)
    ''' <summary>
    ''' The protection fields share &amp;H2C: two 1-bit modes at offsets 2 and 3 and two 2-bit
    ''' sections at 4-5 and 6-7 (0-3 each). &amp;H2C and USER_PASSWORD at &amp;H62 both fall inside
    ''' the &amp;H8-&amp;H63 isOTP row, and USER_PASSWORD is its last word.
    ''' </summary>
    Public Shared WRITE_PROTECT_MODE As New stRegisterList("write_protect_mode", &H2C, 2, 1)
    Public Shared READ_PROTECT_MODE As New stRegisterList("read_protect_mode", &H2C, 3, 1)
    Public Shared WRITE_PROTECT_SECTION As New stRegisterList("write_protect_section", &H2C, 4, 2)
    Public Shared READ_PROTECT_SECTION As New stRegisterList("read_protect_section", &H2C, 6, 2)
    Public Shared USER_PASSWORD As New stRegisterList("user_password", &H62, 0, 16)
    ''' <summary>
    ''' The two EN_DELAY fields bracket CFG_VAUX_ENABLE in &amp;H42: mode at 9-11, the enable at 12
    ''' and time at 13-15, each 3-bit field 0-7.
    ''' </summary>
    Public Shared EN_DELAY_MODE As New stRegisterList("EN_delay_mode", &H42, 9, 3)
    Public Shared EN_DELAY_TIME As New stRegisterList("EN_delay_time", &H42, 13, 3)
    Public Shared IMON_MAX_CODE As New stRegisterList("imon_max_code", &H22, 5, 3)
    Public Shared TELEMETRY_BW As New stRegisterList("telemetry_bw", &H22, 13, 3)
    ''' <summary>
    ''' LOOP_1_READ_IOUT_SCALE takes offset 8 of &amp;H24, the one offset between
    ''' AVS_IDLE_ENTER_DELAY and LOOP_2_PHASE_ACTIVE_MAX.
    ''' </summary>
    Public Shared LOOP_1_READ_IOUT_SCALE As New stRegisterList("loop_1_read_iout_scale", &H24, 8, 1)
    ''' <summary>
    ''' Loop 0 configuration fields live at &amp;H420-&amp;H44F. The name strings carry no loop, so
    ''' L0_P_BOOST and L1_P_BOOST both read "p_boost", and only the address (&amp;H430 against
    ''' &amp;H830) tells them apart. P_BOOST and D_BOOST fill the upper two nibbles of &amp;H430.
    ''' </summary>
    Public Shared L0_P_BOOST As New stRegisterList("p_boost", &H430, 8, 4)
    Public Shared L0_D_BOOST As New stRegisterList("d_boost", &H430, 12, 4)
    Public Shared L0_FC_HTH As New stRegisterList("fc_hth", &H434, 4, 4)
    Public Shared L0_FC_SHAPE As New stRegisterList("fc_shape", &H434, 13, 3)
    ''' <summary>
    ''' &amp;H438 holds LSPB_THR at 1-3, C_COMP_OVP_EN at 5, C_COMP_UVP_EN at 6, EN_OVP_ON_DISABLE
    ''' at 7, MIN_PULSE_WIDTH at 8-11 and V_LIFT at 12-15; offsets 0 and 4 have no field.
    ''' </summary>
    Public Shared L0_V_LIFT As New stRegisterList("v_lift", &H438, 12, 4)
    ''' <summary>
    ''' &amp;H43A holds DB_DURATION at 0-2, LOADLINE_BW at 3-7 (0-31), ERR_LTH at 8-11 and
    ''' FC_SLOPE_TH at 13-15; offset 12 has no field.
    ''' </summary>
    Public Shared L0_DB_DURATION As New stRegisterList("db_duration", &H43A, 0, 3)
    Public Shared L0_ERR_LTH As New stRegisterList("err_lth", &H43A, 8, 4)
    Public Shared L0_FC_SLOPE_TH As New stRegisterList("fc_slope_th", &H43A, 13, 3)
    Public Shared L0_DIODE_BRAKE As New stRegisterList("diode_brake", &H440, 8, 1)
    Public Shared L0_ALWAYS_ALLOW_BBRK As New stRegisterList("always_allow_bbrk", &H444, 8, 1)
    Public Shared L0_BBRK_FREQ_TH As New stRegisterList("bbrk_freq_th", &H444, 9, 2)
    ''' <summary>
    ''' AVS_VOUT_VOLTAGE and AVS_TRANSITION_RATE take the whole of &amp;H448 and &amp;H44A. No field
    ''' is listed at &amp;H44C, and the isOTP rows stop at &amp;H44B and restart at &amp;H44E for
    ''' AVS_ALERT_MASK.
    ''' </summary>
    Public Shared L0_AVS_VOUT_VOLTAGE As New stRegisterList("avs_vout_voltage", &H448, 0, 16)
    Public Shared L0_AVS_TRANSITION_RATE As New stRegisterList("avs_transition_rate", &H44A, 0, 16)
    ''' <summary>
    ''' AVS_ALERT_MASK is 15 bits (offsets 1-15), the widest field short of a full word; offset 0 of
    ''' &amp;H44E has no field.
    ''' </summary>
    Public Shared L0_AVS_ALERT_MASK As New stRegisterList("avs_alert_mask", &H44E, 1, 15)
    ''' <summary>
    ''' &amp;H43E is full: PSI_OC_EN at 0, PSI_OC_LIMIT at 1-6 (0-63), TEMPERATURE_OFFSET at 7-11
    ''' (0-31) and VMAX_VALUE at 12-15.
    ''' </summary>
    Public Shared L0_VMAX_VALUE As New stRegisterList("vmax_value", &H43E, 12, 4)
    ''' <summary>
    ''' &amp;H428 holds TC_OFFSET at 0-3, the DIODE_EMU_ fields at 4, 5-7 and 9-11, and
    ''' DE_OFF_TIME_ADJ at 12-15; offset 8 has no field.
    ''' </summary>
    Public Shared L0_TC_OFFSET As New stRegisterList("tc_offset", &H428, 0, 4)
    Public Shared L0_DCR_SENSE As New stRegisterList("dcr_sense", &H42A, 8, 1)
    Public Shared L0_DUTYC_NOM As New stRegisterList("dutyc_nom", &H440, 0, 4)
    Public Shared L0_ISNS_D_GAIN As New stRegisterList("isns_d_gain", &H440, 4, 4)
    ''' <summary>
    ''' The four &amp;H442 fields split that word into nibbles, 0-15 each.
    ''' </summary>
    Public Shared L0_VAUX_B1 As New stRegisterList("vaux_b1", &H442, 0, 4)
    Public Shared L0_ISNS_VAUX_GAIN1 As New stRegisterList("isns_vaux_gain1", &H442, 4, 4)
    Public Shared L0_VAUX_B2 As New stRegisterList("vaux_b2", &H442, 8, 4)
    Public Shared L0_ISNS_VAUX_GAIN2 As New stRegisterList("isns_vaux_gain2", &H442, 12, 4)
    Public Shared L0_IOUT_CALC_METHOD As New stRegisterList("iout_calc_method", &H446, 8, 2)
    ''' <summary>
    ''' &amp;H43C is split into bytes: INDUCTANCE_RECIPROCAL at 0-7 and PHASE_CURRENT_LIMIT at 8-15,
    ''' 0-255 each.
    ''' </summary>
    Public Shared L0_INDUCTANCE_RECIPROCAL As New stRegisterList("inductance_reciprocal", &H43C, 0, 8)
    ''' <summary>
    ''' &amp;H446 holds ISYN_P at 1-3, ISYN_IG_WINDOW at 4-5, ISYN_I at 6-7, IOUT_CALC_METHOD at
    ''' 8-9, PWM_NEG_DLY at 10-11 and PWM_POS_DLY at 13-15; offsets 0 and 12 have no field.
    ''' </summary>
    Public Shared L0_ISYN_P As New stRegisterList("isyn_p", &H446, 1, 3)
    Public Shared L0_ISYN_IG_WINDOW As New stRegisterList("isyn_ig_window", &H446, 4, 2)
    Public Shared L0_ISYN_I As New stRegisterList("isyn_i", &H446, 6, 2)
    Public Shared L0_PWM_NEG_DLY As New stRegisterList("pwm_neg_dly", &H446, 10, 2)
    Public Shared L0_PWM_POS_DLY As New stRegisterList("pwm_pos_dly", &H446, 13, 3)
    ''' <summary>
    ''' DVID_CAP_UP and DVID_CAP_DOWN take the two byte halves of &amp;H426, 0-255 each.
    ''' </summary>
    Public Shared L0_DVID_CAP_UP As New stRegisterList("dvid_cap_up", &H426, 0, 8)
    Public Shared L0_DVID_CAP_DOWN As New stRegisterList("dvid_cap_down", &H426, 8, 8)
    Public Shared L0_DVID_BODY_BRAKE_DELAY As New stRegisterList("dvid_body_brake_delay", &H42E, 2, 2)
    ''' <summary>
    ''' &amp;H420 is full: the relative OVP enable and threshold at 0 and 1-3, the relative UVP pair
    ''' at 4 and 5-7, PHASE_DROP_DLY at 8-9, TSEN_FAULT_EN at 10 and DUTYC_ADJ at 11-15 (0-31).
    ''' </summary>
    Public Shared L0_TSEN_FAULT_EN As New stRegisterList("tsen_fault_en", &H420, 10, 1)
    Public Shared L0_TSEN_FAULT_SHUTDOWN As New stRegisterList("tsen_fault_shutdown", &H422, 1, 1)
    Public Shared L0_PSI_OC_EN As New stRegisterList("psi_oc_en", &H43E, 0, 1)
    ''' <summary>
    ''' &amp;H432 carries CURRENT_LIMIT_I at 1-3 and, listed further down, CURRENT_LIMIT_P at 8-10
    ''' beside AUTO_PS_MODE at 11.
    ''' </summary>
    Public Shared L0_CURRENT_LIMIT_I As New stRegisterList("current_limit_i", &H432, 1, 3)
    Public Shared L0_PHASE_CURRENT_LIMIT As New stRegisterList("phase_current_limit", &H43C, 8, 8)
    Public Shared L0_PSI_OC_LIMIT As New stRegisterList("psi_oc_limit", &H43E, 1, 6)
    Public Shared L0_RELATIVE_OVP_THRESH_EN As New stRegisterList("relative_ovp_thresh_en", &H420, 0, 1)
    Public Shared L0_RELATIVE_OVP_THRESH As New stRegisterList("relative_ovp_thresh", &H420, 1, 3)
    Public Shared L0_C_COMP_OVP_EN As New stRegisterList("c_comp_ovp_en", &H438, 5, 1)
    Public Shared L0_EN_OVP_ON_DISABLE As New stRegisterList("en_ovp_on_disable", &H438, 7, 1)
    Public Shared L0_PHASE_DROP_DLY As New stRegisterList("phase_drop_dly", &H420, 8, 2)
    Public Shared L0_PHASE_WEAK_FAULT_EN_THR As New stRegisterList("phase_weak_fault_en_thr", &H424, 0, 2)
    Public Shared L0_PHASE_WEAK_FAULT_THR As New stRegisterList("phase_weak_fault_thr", &H42A, 9, 3)
    Public Shared L0_PHASE_HIGH_FAULT_THR As New stRegisterList("phase_high_fault_thr", &H436, 8, 4)
    Public Shared L0_RELATIVE_UVP_THRESH_EN As New stRegisterList("relative_uvp_thresh_en", &H420, 4, 1)
    Public Shared L0_RELATIVE_UVP_THRESH As New stRegisterList("relative_uvp_thresh", &H420, 5, 3)
    Public Shared L0_C_COMP_UVP_EN As New stRegisterList("c_comp_uvp_en", &H438, 6, 1)
    Public Shared L0_LOADLINE_BW As New stRegisterList("loadline_bw", &H43A, 3, 5)
    Public Shared L0_DUTYC_ADJ As New stRegisterList("dutyc_adj", &H420, 11, 5)
    Public Shared L0_FINE_VOUT_ADJUST As New stRegisterList("fine_vout_adjust", &H436, 1, 7)
    Public Shared L0_TEMPERATURE_OFFSET As New stRegisterList("temperature_offset", &H43E, 7, 5)
    Public Shared L0_IIN_PER_PHASE_OFFSET As New stRegisterList("iin_per_phase_offset", &H444, 3, 5)
    Public Shared L0_IIN_FIXED_OFFSET As New stRegisterList("iin_fixed_offset", &H444, 11, 5)
    Public Shared L0_LSPB_THR As New stRegisterList("lspb_thr", &H438, 1, 3)
    ''' <summary>
    ''' KP, KI and KD are 6 bits (0-63). KP and KI take offsets 2-7 and 10-15 of &amp;H422 around
    ''' TSEN_FAULT_SHUTDOWN at 1, and KD shares &amp;H424 with PHASE_WEAK_FAULT_EN_THR (0-1) and the
    ''' two KPOLE nibbles, which together fill that word.
    ''' </summary>
    Public Shared L0_KP As New stRegisterList("kp", &H422, 2, 6)
    Public Shared L0_KI As New stRegisterList("ki", &H422, 10, 6)
    Public Shared L0_KD As New stRegisterList("kd", &H424, 2, 6)
    Public Shared L0_KPOLE1 As New stRegisterList("kpole1", &H424, 8, 4)
    Public Shared L0_KPOLE2 As New stRegisterList("kpole2", &H424, 12, 4)
    Public Shared L0_DIODE_EMU_X2 As New stRegisterList("diode_emu_x2", &H428, 4, 1)
    Public Shared L0_DIODE_EMU_PW As New stRegisterList("diode_emu_pw", &H428, 5, 3)
    Public Shared L0_DIODE_EMU_THRESH As New stRegisterList("diode_emu_thresh", &H428, 9, 3)
    Public Shared L0_DE_OFF_TIME_ADJ As New stRegisterList("de_off_time_adj", &H428, 12, 4)
    Public Shared L0_LE_TH As New stRegisterList("le_th", &H42A, 12, 4)
    Public Shared L0_AUTO_PS_MODE As New stRegisterList("auto_ps_mode", &H432, 11, 1)
    ''' <summary>
    ''' INDUCTOR_NI_THRESH (10-15) completes &amp;H440 after DUTYC_NOM at 0-3, ISNS_D_GAIN at 4-7
    ''' and DIODE_BRAKE at 8; offset 9 has no field.
    ''' </summary>
    Public Shared L0_INDUCTOR_NI_THRESH As New stRegisterList("inductor_ni_thresh", &H440, 10, 6)
    ''' <summary>
    ''' MIN_OFF_TIME shares &amp;H42E with DVID_BODY_BRAKE_DELAY at 2-3.
    ''' </summary>
    Public Shared L0_MIN_OFF_TIME As New stRegisterList("min_off_time", &H42E, 10, 6)
    Public Shared L0_MIN_PULSE_WIDTH As New stRegisterList("min_pulse_width", &H438, 8, 4)
    ''' <summary>
    ''' In the PMBus images, command code c of loop 0 sits at &amp;H400 + &amp;H200 + 2 * c, so
    ''' &amp;H602 is code 1. One-byte commands such as OPERATION and the fault responses get offset
    ''' 8 and width 8, half the word; two-byte commands take offset 0 and width 16. The isOTP rows
    ''' below cover both bytes of each image word listed here.
    ''' </summary>
    Public Shared L0_CMD_OPERATION As New stRegisterList("OPERATION", &H602, 8, 8)
    Public Shared L0_CMD_ON_OFF_CONFIG As New stRegisterList("ON_OFF_CONFIG", &H604, 8, 8)
    Public Shared L0_CMD_VOUT_MODE As New stRegisterList("VOUT_MODE", &H640, 8, 8)
    ''' <summary>
    ''' VOUT_COMMAND at &amp;H642 is code (&amp;H642 - &amp;H600) / 2 = &amp;H21, the word after
    ''' VOUT_MODE at &amp;H640, code &amp;H20.
    ''' </summary>
    Public Shared L0_CMD_VOUT_COMMAND As New stRegisterList("VOUT_COMMAND", &H642, 0, 16)
    Public Shared L0_CMD_VOUT_TRIM As New stRegisterList("VOUT_TRIM", &H644, 0, 16)
    Public Shared L0_CMD_VOUT_MAX As New stRegisterList("VOUT_MAX", &H648, 0, 16)
    Public Shared L0_CMD_VOUT_MARGIN_HIGH As New stRegisterList("VOUT_MARGIN_HIGH", &H64A, 0, 16)
    Public Shared L0_CMD_VOUT_MARGIN_LOW As New stRegisterList("VOUT_MARGIN_LOW", &H64C, 0, 16)
    Public Shared L0_CMD_VOUT_TRANSITION_RATE As New stRegisterList("VOUT_TRANSITION_RATE", &H64E, 0, 16)
    Public Shared L0_CMD_VOUT_DROOP As New stRegisterList("VOUT_DROOP", &H650, 0, 16)
    Public Shared L0_CMD_VOUT_SCALE_LOOP As New stRegisterList("VOUT_SCALE_LOOP", &H652, 0, 16)
    Public Shared L0_CMD_VOUT_MIN As New stRegisterList("VOUT_MIN", &H656, 0, 16)
    ''' <summary>
    ''' Codes skip where no image is listed: &amp;H656 (code &amp;H2B) is followed by &amp;H666
    ''' (code &amp;H33), and isOTP leaves the bytes between them out.
    ''' </summary>
    Public Shared L0_CMD_FREQUENCY_SWITCH As New stRegisterList("FREQUENCY_SWITCH", &H666, 0, 16)
    Public Shared L0_CMD_POWER_MODE As New stRegisterList("POWER_MODE", &H668, 0, 16)
    Public Shared L0_CMD_VIN_ON As New stRegisterList("VIN_ON", &H66A, 0, 16)
    Public Shared L0_CMD_VIN_OFF As New stRegisterList("VIN_OFF", &H66C, 0, 16)
    ''' <summary>
    ''' IOUT_CAL_GAIN at &amp;H670 is code &amp;H38, and IOUT_CAL_OFFSET at &amp;H672 is code
    ''' &amp;H39, the value PMBusCommands.fixed_offset_adjust holds.
    ''' </summary>
    Public Shared L0_CMD_IOUT_CAL_GAIN As New stRegisterList("IOUT_CAL_GAIN", &H670, 0, 16)
    Public Shared L0_CMD_IOUT_CAL_OFFSET As New stRegisterList("IOUT_CAL_OFFSET", &H672, 0, 16)
    ''' <summary>
    ''' Each fault limit listed is a full word, with its response in the one-byte form at the next
    ''' even address: VOUT_OV_FAULT_LIMIT at &amp;H680 is code &amp;H40 and VOUT_OV_FAULT_RESPONSE
    ''' at &amp;H682 is code &amp;H41.
    ''' </summary>
    Public Shared L0_CMD_VOUT_OV_FAULT_LIMIT As New stRegisterList("VOUT_OV_FAULT_LIMIT", &H680, 0, 16)
    Public Shared L0_CMD_VOUT_OV_FAULT_RESPONSE As New stRegisterList("VOUT_OV_FAULT_RESPONSE", &H682, 8, 8)
    Public Shared L0_CMD_VOUT_OV_WARN_LIMIT As New stRegisterList("VOUT_OV_WARN_LIMIT", &H684, 0, 16)
    Public Shared L0_CMD_VOUT_UV_WARN_LIMIT As New stRegisterList("VOUT_UV_WARN_LIMIT", &H686, 0, 16)
    Public Shared L0_CMD_VOUT_UV_FAULT_LIMIT As New stRegisterList("VOUT_UV_FAULT_LIMIT", &H688, 0, 16)
    Public Shared L0_CMD_VOUT_UV_FAULT_RESPONSE As New stRegisterList("VOUT_UV_FAULT_RESPONSE", &H68A, 8, 8)
    Public Shared L0_CMD_IOUT_OC_FAULT_LIMIT As New stRegisterList("IOUT_OC_FAULT_LIMIT", &H68C, 0, 16)
    Public Shared L0_CMD_IOUT_OC_FAULT_RESPONSE As New stRegisterList("IOUT_OC_FAULT_RESPONSE", &H68E, 8, 8)
    ''' <summary>
    ''' IOUT_OC_WARN_LIMIT at &amp;H694 is code &amp;H4A and makes up a two-byte isOTP row by
    ''' itself.
    ''' </summary>
    Public Shared L0_CMD_IOUT_OC_WARN_LIMIT As New stRegisterList("IOUT_OC_WARN_LIMIT", &H694, 0, 16)
    Public Shared L0_CMD_OT_FAULT_LIMIT As New stRegisterList("OT_FAULT_LIMIT", &H69E, 0, 16)
    Public Shared L0_CMD_OT_FAULT_RESPONSE As New stRegisterList("OT_FAULT_RESPONSE", &H6A0, 8, 8)
    Public Shared L0_CMD_OT_WARN_LIMIT As New stRegisterList("OT_WARN_LIMIT", &H6A2, 0, 16)
    Public Shared L0_CMD_VIN_OV_FAULT_LIMIT As New stRegisterList("VIN_OV_FAULT_LIMIT", &H6AA, 0, 16)
    Public Shared L0_CMD_VIN_OV_FAULT_RESPONSE As New stRegisterList("VIN_OV_FAULT_RESPONSE", &H6AC, 8, 8)
    Public Shared L0_CMD_VIN_UV_WARN_LIMIT As New stRegisterList("VIN_UV_WARN_LIMIT", &H6B0, 0, 16)
    Public Shared L0_CMD_IIN_OC_WARN_LIMIT As New stRegisterList("IIN_OC_WARN_LIMIT", &H6BA, 0, 16)
    Public Shared L0_CMD_POWER_GOOD_ON As New stRegisterList("POWER_GOOD_ON", &H6BC, 0, 16)
    Public Shared L0_CMD_POWER_GOOD_OFF As New stRegisterList("POWER_GOOD_OFF", &H6BE, 0, 16)
    ''' <summary>
    ''' TON_DELAY through TOFF_FALL are codes &amp;H60-&amp;H65 at &amp;H6C0-&amp;H6CA, inside the
    ''' isOTP row &amp;H6BA-&amp;H6CB that starts with IIN_OC_WARN_LIMIT, code &amp;H5D.
    ''' </summary>
    Public Shared L0_CMD_TON_DELAY As New stRegisterList("TON_DELAY", &H6C0, 0, 16)
    Public Shared L0_CMD_TON_RISE As New stRegisterList("TON_RISE", &H6C2, 0, 16)
    Public Shared L0_CMD_TON_MAX_FAULT_LIMIT As New stRegisterList("TON_MAX_FAULT_LIMIT", &H6C4, 0, 16)
    Public Shared L0_CMD_TON_MAX_FAULT_RESPONSE As New stRegisterList("TON_MAX_FAULT_RESPONSE", &H6C6, 8, 8)
    Public Shared L0_CMD_TOFF_DELAY As New stRegisterList("TOFF_DELAY", &H6C8, 0, 16)
    Public Shared L0_CMD_TOFF_FALL As New stRegisterList("TOFF_FALL", &H6CA, 0, 16)
    Public Shared L0_CMD_POUT_OP_WARN_LIMIT As New stRegisterList("POUT_OP_WARN_LIMIT", &H6D4, 0, 16)
    Public Shared L0_CMD_PIN_OP_WARN_LIMIT As New stRegisterList("PIN_OP_WARN_LIMIT", &H6D6, 0, 16)
    ''' <summary>
    ''' VOUT_RESET and RESET_TRANSITION_RATE are codes &amp;HCE and &amp;HCF, the highest listed;
    ''' their bytes &amp;H79C-&amp;H79F form the last loop 0 isOTP row.
    ''' </summary>
    Public Shared L0_CMD_VOUT_RESET As New stRegisterList("VOUT_RESET", &H79C, 0, 16)
    Public Shared L0_CMD_RESET_TRANSITION_RATE As New stRegisterList("RESET_TRANSITION_RATE", &H79E, 0, 16)
    ''' <summary>
    ''' Loop 1 repeats the loop 0 list at +&amp;H400 with the same offsets, widths and name strings;
    ''' a change to one loop's layout has to be copied to the other to keep the two in step.
    ''' </summary>
    Public Shared L1_P_BOOST As New stRegisterList("p_boost", &H830, 8, 4)
    Public Shared L1_D_BOOST As New stRegisterList("d_boost", &H830, 12, 4)
    Public Shared L1_FC_HTH As New stRegisterList("fc_hth", &H834, 4, 4)
    Public Shared L1_FC_SHAPE As New stRegisterList("fc_shape", &H834, 13, 3)
    Public Shared L1_V_LIFT As New stRegisterList("v_lift", &H838, 12, 4)
    Public Shared L1_DB_DURATION As New stRegisterList("db_duration", &H83A, 0, 3)
    Public Shared L1_ERR_LTH As New stRegisterList("err_lth", &H83A, 8, 4)
    Public Shared L1_FC_SLOPE_TH As New stRegisterList("fc_slope_th", &H83A, 13, 3)
    Public Shared L1_DIODE_BRAKE As New stRegisterList("diode_brake", &H840, 8, 1)
    Public Shared L1_ALWAYS_ALLOW_BBRK As New stRegisterList("always_allow_bbrk", &H844, 8, 1)
    Public Shared L1_BBRK_FREQ_TH As New stRegisterList("bbrk_freq_th", &H844, 9, 2)
    Public Shared L1_AVS_VOUT_VOLTAGE As New stRegisterList("avs_vout_voltage", &H848, 0, 16)
    Public Shared L1_AVS_TRANSITION_RATE As New stRegisterList("avs_transition_rate", &H84A, 0, 16)
    Public Shared L1_AVS_ALERT_MASK As New stRegisterList("avs_alert_mask", &H84E, 1, 15)
    Public Shared L1_VMAX_VALUE As New stRegisterList("vmax_value", &H83E, 12, 4)
    Public Shared L1_TC_OFFSET As New stRegisterList("tc_offset", &H828, 0, 4)
    Public Shared L1_DCR_SENSE As New stRegisterList("dcr_sense", &H82A, 8, 1)
    Public Shared L1_DUTYC_NOM As New stRegisterList("dutyc_nom", &H840, 0, 4)
    Public Shared L1_ISNS_D_GAIN As New stRegisterList("isns_d_gain", &H840, 4, 4)
    Public Shared L1_VAUX_B1 As New stRegisterList("vaux_b1", &H842, 0, 4)
    Public Shared L1_ISNS_VAUX_GAIN1 As New stRegisterList("isns_vaux_gain1", &H842, 4, 4)
    Public Shared L1_VAUX_B2 As New stRegisterList("vaux_b2", &H842, 8, 4)
    Public Shared L1_ISNS_VAUX_GAIN2 As New stRegisterList("isns_vaux_gain2", &H842, 12, 4)
    Public Shared L1_IOUT_CALC_METHOD As New stRegisterList("iout_calc_method", &H846, 8, 2)
    Public Shared L1_INDUCTANCE_RECIPROCAL As New stRegisterList("inductance_reciprocal", &H83C, 0, 8)
    Public Shared L1_ISYN_P As New stRegisterList("isyn_p", &H846, 1, 3)
    Public Shared L1_ISYN_IG_WINDOW As New stRegisterList("isyn_ig_window", &H846, 4, 2)
    Public Shared L1_ISYN_I As New stRegisterList("isyn_i", &H846, 6, 2)
    Public Shared L1_PWM_NEG_DLY As New stRegisterList("pwm_neg_dly", &H846, 10, 2)
    Public Shared L1_PWM_POS_DLY As New stRegisterList("pwm_pos_dly", &H846, 13, 3)
    Public Shared L1_DVID_CAP_UP As New stRegisterList("dvid_cap_up", &H826, 0, 8)
    Public Shared L1_DVID_CAP_DOWN As New stRegisterList("dvid_cap_down", &H826, 8, 8)
    Public Shared L1_DVID_BODY_BRAKE_DELAY As New stRegisterList("dvid_body_brake_delay", &H82E, 2, 2)
    Public Shared L1_TSEN_FAULT_EN As New stRegisterList("tsen_fault_en", &H820, 10, 1)
    Public Shared L1_TSEN_FAULT_SHUTDOWN As New stRegisterList("tsen_fault_shutdown", &H822, 1, 1)
    Public Shared L1_PSI_OC_EN As New stRegisterList("psi_oc_en", &H83E, 0, 1)
    Public Shared L1_CURRENT_LIMIT_I As New stRegisterList("current_limit_i", &H832, 1, 3)
    Public Shared L1_PHASE_CURRENT_LIMIT As New stRegisterList("phase_current_limit", &H83C, 8, 8)
    Public Shared L1_PSI_OC_LIMIT As New stRegisterList("psi_oc_limit", &H83E, 1, 6)
    Public Shared L1_RELATIVE_OVP_THRESH_EN As New stRegisterList("relative_ovp_thresh_en", &H820, 0, 1)
    Public Shared L1_RELATIVE_OVP_THRESH As New stRegisterList("relative_ovp_thresh", &H820, 1, 3)
    Public Shared L1_C_COMP_OVP_EN As New stRegisterList("c_comp_ovp_en", &H838, 5, 1)
    Public Shared L1_EN_OVP_ON_DISABLE As New stRegisterList("en_ovp_on_disable", &H838, 7, 1)
    Public Shared L1_PHASE_DROP_DLY As New stRegisterList("phase_drop_dly", &H820, 8, 2)
    Public Shared L1_PHASE_WEAK_FAULT_EN_THR As New stRegisterList("phase_weak_fault_en_thr", &H824, 0, 2)
    Public Shared L1_PHASE_WEAK_FAULT_THR As New stRegisterList("phase_weak_fault_thr", &H82A, 9, 3)
    Public Shared L1_PHASE_HIGH_FAULT_THR As New stRegisterList("phase_high_fault_thr", &H836, 8, 4)
    Public Shared L1_RELATIVE_UVP_THRESH_EN As New stRegisterList("relative_uvp_thresh_en", &H820, 4, 1)
    Public Shared L1_RELATIVE_UVP_THRESH As New stRegisterList("relative_uvp_thresh", &H820, 5, 3)
    Public Shared L1_C_COMP_UVP_EN As New stRegisterList("c_comp_uvp_en", &H838, 6, 1)
    Public Shared L1_LOADLINE_BW As New stRegisterList("loadline_bw", &H83A, 3, 5)
    Public Shared L1_DUTYC_ADJ As New stRegisterList("dutyc_adj", &H820, 11, 5)
    Public Shared L1_FINE_VOUT_ADJUST As New stRegisterList("fine_vout_adjust", &H836, 1, 7)
    Public Shared L1_TEMPERATURE_OFFSET As New stRegisterList("temperature_offset", &H83E, 7, 5)
    Public Shared L1_IIN_PER_PHASE_OFFSET As New stRegisterList("iin_per_phase_offset", &H844, 3, 5)
    Public Shared L1_IIN_FIXED_OFFSET As New stRegisterList("iin_fixed_offset", &H844, 11, 5)
    Public Shared L1_LSPB_THR As New stRegisterList("lspb_thr", &H838, 1, 3)
    Public Shared L1_KP As New stRegisterList("kp", &H822, 2, 6)
    Public Shared L1_KI As New stRegisterList("ki", &H822, 10, 6)
    Public Shared L1_KD As New stRegisterList("kd", &H824, 2, 6)
    Public Shared L1_KPOLE1 As New stRegisterList("kpole1", &H824, 8, 4)
    Public Shared L1_KPOLE2 As New stRegisterList("kpole2", &H824, 12, 4)
    Public Shared L1_DIODE_EMU_X2 As New stRegisterList("diode_emu_x2", &H828, 4, 1)
    Public Shared L1_DIODE_EMU_PW As New stRegisterList("diode_emu_pw", &H828, 5, 3)
    Public Shared L1_DIODE_EMU_THRESH As New stRegisterList("diode_emu_thresh", &H828, 9, 3)
    Public Shared L1_DE_OFF_TIME_ADJ As New stRegisterList("de_off_time_adj", &H828, 12, 4)
    Public Shared L1_LE_TH As New stRegisterList("le_th", &H82A, 12, 4)
    Public Shared L1_AUTO_PS_MODE As New stRegisterList("auto_ps_mode", &H832, 11, 1)
    Public Shared L1_INDUCTOR_NI_THRESH As New stRegisterList("inductor_ni_thresh", &H840, 10, 6)
    Public Shared L1_MIN_OFF_TIME As New stRegisterList("min_off_time", &H82E, 10, 6)
    Public Shared L1_MIN_PULSE_WIDTH As New stRegisterList("min_pulse_width", &H838, 8, 4)
    ''' <summary>
    ''' Loop 1 images start at (1 + 1) * &amp;H400 + &amp;H200 = &amp;HA00, so code 1 is &amp;HA02,
    ''' and each L1_CMD_ address is its L0_CMD_ twin plus &amp;H400.
    ''' </summary>
    Public Shared L1_CMD_OPERATION As New stRegisterList("OPERATION", &HA02, 8, 8)
    Public Shared L1_CMD_ON_OFF_CONFIG As New stRegisterList("ON_OFF_CONFIG", &HA04, 8, 8)
    Public Shared L1_CMD_VOUT_MODE As New stRegisterList("VOUT_MODE", &HA40, 8, 8)
    Public Shared L1_CMD_VOUT_COMMAND As New stRegisterList("VOUT_COMMAND", &HA42, 0, 16)
    Public Shared L1_CMD_VOUT_TRIM As New stRegisterList("VOUT_TRIM", &HA44, 0, 16)
    Public Shared L1_CMD_VOUT_MAX As New stRegisterList("VOUT_MAX", &HA48, 0, 16)
    Public Shared L1_CMD_VOUT_MARGIN_HIGH As New stRegisterList("VOUT_MARGIN_HIGH", &HA4A, 0, 16)
    Public Shared L1_CMD_VOUT_MARGIN_LOW As New stRegisterList("VOUT_MARGIN_LOW", &HA4C, 0, 16)
    Public Shared L1_CMD_VOUT_TRANSITION_RATE As New stRegisterList("VOUT_TRANSITION_RATE", &HA4E, 0, 16)
    Public Shared L1_CMD_VOUT_DROOP As New stRegisterList("VOUT_DROOP", &HA50, 0, 16)
    Public Shared L1_CMD_VOUT_SCALE_LOOP As New stRegisterList("VOUT_SCALE_LOOP", &HA52, 0, 16)
    Public Shared L1_CMD_VOUT_MIN As New stRegisterList("VOUT_MIN", &HA56, 0, 16)
    Public Shared L1_CMD_FREQUENCY_SWITCH As New stRegisterList("FREQUENCY_SWITCH", &HA66, 0, 16)
    Public Shared L1_CMD_POWER_MODE As New stRegisterList("POWER_MODE", &HA68, 0, 16)
    Public Shared L1_CMD_VIN_ON As New stRegisterList("VIN_ON", &HA6A, 0, 16)
    Public Shared L1_CMD_VIN_OFF As New stRegisterList("VIN_OFF", &HA6C, 0, 16)
    Public Shared L1_CMD_IOUT_CAL_GAIN As New stRegisterList("IOUT_CAL_GAIN", &HA70, 0, 16)
    Public Shared L1_CMD_IOUT_CAL_OFFSET As New stRegisterList("IOUT_CAL_OFFSET", &HA72, 0, 16)
    Public Shared L1_CMD_VOUT_OV_FAULT_LIMIT As New stRegisterList("VOUT_OV_FAULT_LIMIT", &HA80, 0, 16)
    Public Shared L1_CMD_VOUT_OV_FAULT_RESPONSE As New stRegisterList("VOUT_OV_FAULT_RESPONSE", &HA82, 8, 8)
    Public Shared L1_CMD_VOUT_OV_WARN_LIMIT As New stRegisterList("VOUT_OV_WARN_LIMIT", &HA84, 0, 16)
    Public Shared L1_CMD_VOUT_UV_WARN_LIMIT As New stRegisterList("VOUT_UV_WARN_LIMIT", &HA86, 0, 16)
    Public Shared L1_CMD_VOUT_UV_FAULT_LIMIT As New stRegisterList("VOUT_UV_FAULT_LIMIT", &HA88, 0, 16)
    Public Shared L1_CMD_VOUT_UV_FAULT_RESPONSE As New stRegisterList("VOUT_UV_FAULT_RESPONSE", &HA8A, 8, 8)
    Public Shared L1_CMD_IOUT_OC_FAULT_LIMIT As New stRegisterList("IOUT_OC_FAULT_LIMIT", &HA8C, 0, 16)
    Public Shared L1_CMD_IOUT_OC_FAULT_RESPONSE As New stRegisterList("IOUT_OC_FAULT_RESPONSE", &HA8E, 8, 8)
    Public Shared L1_CMD_IOUT_OC_WARN_LIMIT As New stRegisterList("IOUT_OC_WARN_LIMIT", &HA94, 0, 16)
    Public Shared L1_CMD_OT_FAULT_LIMIT As New stRegisterList("OT_FAULT_LIMIT", &HA9E, 0, 16)
    Public Shared L1_CMD_OT_FAULT_RESPONSE As New stRegisterList("OT_FAULT_RESPONSE", &HAA0, 8, 8)
    Public Shared L1_CMD_OT_WARN_LIMIT As New stRegisterList("OT_WARN_LIMIT", &HAA2, 0, 16)
    Public Shared L1_CMD_VIN_OV_FAULT_LIMIT As New stRegisterList("VIN_OV_FAULT_LIMIT", &HAAA, 0, 16)
    Public Shared L1_CMD_VIN_OV_FAULT_RESPONSE As New stRegisterList("VIN_OV_FAULT_RESPONSE", &HAAC, 8, 8)
    Public Shared L1_CMD_VIN_UV_WARN_LIMIT As New stRegisterList("VIN_UV_WARN_LIMIT", &HAB0, 0, 16)
    Public Shared L1_CMD_IIN_OC_WARN_LIMIT As New stRegisterList("IIN_OC_WARN_LIMIT", &HABA, 0, 16)
    Public Shared L1_CMD_POWER_GOOD_ON As New stRegisterList("POWER_GOOD_ON", &HABC, 0, 16)
    Public Shared L1_CMD_POWER_GOOD_OFF As New stRegisterList("POWER_GOOD_OFF", &HABE, 0, 16)
    Public Shared L1_CMD_TON_DELAY As New stRegisterList("TON_DELAY", &HAC0, 0, 16)
    Public Shared L1_CMD_TON_RISE As New stRegisterList("TON_RISE", &HAC2, 0, 16)
    Public Shared L1_CMD_TON_MAX_FAULT_LIMIT As New stRegisterList("TON_MAX_FAULT_LIMIT", &HAC4, 0, 16)
    Public Shared L1_CMD_TON_MAX_FAULT_RESPONSE As New stRegisterList("TON_MAX_FAULT_RESPONSE", &HAC6, 8, 8)
    Public Shared L1_CMD_TOFF_DELAY As New stRegisterList("TOFF_DELAY", &HAC8, 0, 16)
    Public Shared L1_CMD_TOFF_FALL As New stRegisterList("TOFF_FALL", &HACA, 0, 16)
    Public Shared L1_CMD_POUT_OP_WARN_LIMIT As New stRegisterList("POUT_OP_WARN_LIMIT", &HAD4, 0, 16)
    Public Shared L1_CMD_PIN_OP_WARN_LIMIT As New stRegisterList("PIN_OP_WARN_LIMIT", &HAD6, 0, 16)
    ''' <summary>
    ''' &amp;HB9C and &amp;HB9E are &amp;H79C and &amp;H79E plus &amp;H400, codes &amp;HCE and
    ''' &amp;HCF of loop 1, which fall in the last isOTP row.
    ''' </summary>
    Public Shared L1_CMD_VOUT_RESET As New stRegisterList("VOUT_RESET", &HB9C, 0, 16)
    Public Shared L1_CMD_RESET_TRANSITION_RATE As New stRegisterList("RESET_TRANSITION_RATE", &HB9E, 0, 16)

    ' No table or code gives the place of the fields below (lock, NVM, status and trim registers and the
    ' like): each takes free bits of the block its name implies (Cnfg &H0-&H7, Trim &H8-&H1F, User &H20-&H63,
    ' RO &H64-&H9F, RW &HA0-&HF7, loop configuration &H420/&H820, loop status &H480/&H880), overlapping no field;
    ' a trim lock sits beside the debug and address locks, a name found in a sibling's table keeps its place there.
    Public Shared FPGA_RW_1 As New stRegisterList("fpga_rw_1", &HA6, 0, 16)
    ''' <summary>
    ''' FPGA_RW_1, FPGA_RW_3 and FPGA_RW_5 take whole words at &amp;HA6, &amp;HAA and &amp;HAE,
    ''' interleaved with NVM_COMMAND at &amp;HA4 and TRIM_TRY_PASSWORD at &amp;HA8; no field is
    ''' listed at &amp;HAC, and none of these words lies in an isOTP row.
    ''' </summary>
    Public Shared FPGA_RW_3 As New stRegisterList("fpga_rw_3", &HAA, 0, 16)
    Public Shared FPGA_RW_5 As New stRegisterList("fpga_rw_5", &HAE, 0, 16)
    ''' <summary>
    ''' AVS2PMB_UPDATE_MODE takes offset 0 of &amp;H2C, leaving offset 1 as the only gap below the
    ''' protection fields.
    ''' </summary>
    Public Shared AVS2PMB_UPDATE_MODE As New stRegisterList("avs2pmb_update_mode", &H2C, 0, 1)
    ''' <summary>
    ''' &amp;H64 holds NVM_PTR_CNFG at 1-5, CHIP_ENABLES_EFF at 6-7 and PROG_PIN_VALUE at 8-15
    ''' (0-255); offset 0 has no field. &amp;H64 is the first word past the &amp;H8-&amp;H63 isOTP
    ''' row.
    ''' </summary>
    Public Shared CHIP_ENABLES_EFF As New stRegisterList("chip_enables_eff", &H64, 6, 2)
    ''' <summary>
    ''' &amp;H8, the first common trim word and the first isOTP byte, holds POR_SLEEP_MODE_EN at 4,
    ''' the two 4-bit phase-max trims at 5-8 and 9-12, and single bits at 13, 14 and 15; offsets 0-3
    ''' have no field.
    ''' </summary>
    Public Shared COMP_PWR_DN_DISABLE As New stRegisterList("comp_pwr_dn_disable", &H8, 15, 1)
    Public Shared D2A_IMON_VDAC_PD As New stRegisterList("d2a_imon_vdac_pd", &H8, 14, 1)
    Public Shared D2A_VDAC_VDAC_PD As New stRegisterList("d2a_vdac_vdac_pd", &H8, 13, 1)
    Public Shared IR_TRIM_LOCK As New stRegisterList("ir_trim_lock", &HB8, 15, 1)
    ''' <summary>
    ''' CURRENT_LIMIT_P is 3 bits (0-7), the same width as CURRENT_LIMIT_I. ICC_MAX is the only
    ''' field at &amp;H42C and is 10 bits (0-1023) at offsets 6-15.
    ''' </summary>
    Public Shared L0_CURRENT_LIMIT_P As New stRegisterList("current_limit_p", &H432, 8, 3)
    Public Shared L0_ICC_MAX As New stRegisterList("icc_max", &H42C, 6, 10)
    Public Shared L1_CURRENT_LIMIT_P As New stRegisterList("current_limit_p", &H832, 8, 3)
    Public Shared L1_ICC_MAX As New stRegisterList("icc_max", &H82C, 6, 10)
    ''' <summary>
    ''' The loop 1 trim sits at offsets 9-12 and the loop 2 trim at 5-8, the reverse of their
    ''' listing order.
    ''' </summary>
    Public Shared LOOP_1_PHASE_ACTIVE_MAX_TRIM As New stRegisterList("loop_1_phase_active_max_trim", &H8, 9, 4)
    Public Shared LOOP_2_PHASE_ACTIVE_MAX_TRIM As New stRegisterList("loop_2_phase_active_max_trim", &H8, 5, 4)
    Public Shared NVM_COMMAND As New stRegisterList("nvm_command", &HA4, 0, 16)
    Public Shared POR_SLEEP_MODE_EN As New stRegisterList("por_sleep_mode_en", &H8, 4, 1)
    Public Shared PROG_PIN_VALUE As New stRegisterList("prog_pin_value", &H64, 8, 8)
    ''' <summary>
    ''' PX_FILT_I takes all of &amp;H66; PX_SELECT shares &amp;HA0 with VIN_UVP_EN at offset 4.
    ''' </summary>
    Public Shared PX_FILT_I As New stRegisterList("px_filt_i", &H66, 0, 16)
    Public Shared PX_SELECT As New stRegisterList("px_select", &HA0, 12, 4)
    Public Shared TRIM_TRY_PASSWORD As New stRegisterList("trim_try_password", &HA8, 0, 16)
    ''' <summary>
    ''' VOUT_FILTER_EN fills offset 0 of &amp;H20 below I2C_DEVICE_ADDR, so offset 8 is the only one
    ''' left without a field there.
    ''' </summary>
    Public Shared VOUT_FILTER_EN As New stRegisterList("vout_filter_en", &H20, 0, 1)
    ''' <summary>
    ''' CNFG_FIRST_USER_IMAGE is 5 bits (0-31) at offsets 11-15 of &amp;H2, in the Cnfg words below
    ''' &amp;H8 that isOTP leaves out.
    ''' </summary>
    Public Shared CNFG_FIRST_USER_IMAGE As New stRegisterList("cnfg_first_user_image", &H2, 11, 5)
    ''' <summary>
    ''' NVM_PTR_CNFG is 5 bits at &amp;H64, NVM_PTR_TRIM is 3 bits at offsets 13-15 of &amp;H68, and
    ''' the user pointer fields span &amp;H6A (16 bits) and &amp;H6C (13 bits at 3-15), 29 bits
    ''' between them.
    ''' </summary>
    Public Shared NVM_PTR_CNFG As New stRegisterList("nvm_ptr_cnfg", &H64, 1, 5)
    Public Shared NVM_PTR_TRIM As New stRegisterList("nvm_ptr_trim", &H68, 13, 3)
    Public Shared NVM_PTR_USER_LSB As New stRegisterList("nvm_ptr_user_lsb", &H6A, 0, 16)
    Public Shared NVM_PTR_USER_MSB As New stRegisterList("nvm_ptr_user_msb", &H6C, 3, 13)

    ' One hex string per byte address (0-3071): the bits the fields of the OTP configuration take in that
    ' byte; trim, status and command bytes are 00.
    Public Shared Mask() As String = {"00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "7F", "FF", "D7", "FF", "FF", "FF", "FF", "FF", "FF", "FF", "F0", "FF", "37", "BF", "F7", "7F", _
        "F7", "FF", "8F", "FF", "FF", "FF", "FF", "FF", "FF", "FF", "FF", "FF", "FF", "F7", "FF", "FF", _
        "FF", "7C", "7F", "C3", "FF", "FF", "3F", "7F", "BF", "FF", "7F", "BF", "3F", "3F", "FF", "0F", _
        "3F", "3F", "3F", "3F", "3F", "3F", "3F", "3F", "3F", "3F", "FF", "FF", "FF", "FF", "E0", "7C", _
        "FF", "3F", "FF", "FF", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "FF", "FF", "3F", "7F", "FF", "FF", "FF", "FF", "7F", "FF", "FF", "00", "FF", "03", "3F", "30", _
        "FF", "00", "F0", "70", "07", "0F", "F0", "7F", "FF", "77", "F7", "FF", "FF", "FF", "FF", "FF", _
        "BF", "FF", "FF", "FF", "FF", "1F", "F7", "7F", "FF", "FF", "FF", "FF", "00", "00", "FF", "7F", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "FF", "00", "FF", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "FF", "00", "FF", "FF", "FF", "FF", "00", "00", "FF", "FF", "FF", "FF", "FF", "FF", "FF", "FF", _
        "FF", "FF", "FF", "FF", "00", "00", "FF", "FF", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "FF", "FF", "FF", "FF", "FF", "FF", "FF", "FF", "00", "00", _
        "FF", "FF", "FF", "FF", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "FF", "FF", "FF", "00", "FF", "FF", "FF", "FF", "FF", "FF", "FF", "00", "FF", "FF", "FF", "00", _
        "00", "00", "00", "00", "FF", "FF", "00", "00", "00", "00", "00", "00", "00", "00", "FF", "FF", _
        "FF", "00", "FF", "FF", "00", "00", "00", "00", "00", "00", "FF", "FF", "FF", "00", "00", "00", _
        "FF", "FF", "00", "00", "00", "00", "00", "00", "00", "00", "FF", "FF", "FF", "FF", "FF", "FF", _
        "FF", "FF", "FF", "FF", "FF", "FF", "FF", "00", "FF", "FF", "FF", "FF", "00", "00", "00", "00", _
        "00", "00", "00", "00", "FF", "FF", "FF", "FF", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "FF", "FF", "FF", "FF", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "FF", "FF", "3F", "7F", "FF", "FF", "FF", "FF", "7F", "FF", "FF", "00", "FF", "03", "3F", "30", _
        "FF", "00", "F0", "70", "07", "0F", "F0", "7F", "FF", "77", "F7", "FF", "FF", "FF", "FF", "FF", _
        "BF", "FF", "FF", "FF", "FF", "1F", "F7", "7F", "FF", "FF", "FF", "FF", "00", "00", "FF", "7F", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "FF", "00", "FF", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "FF", "00", "FF", "FF", "FF", "FF", "00", "00", "FF", "FF", "FF", "FF", "FF", "FF", "FF", "FF", _
        "FF", "FF", "FF", "FF", "00", "00", "FF", "FF", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "FF", "FF", "FF", "FF", "FF", "FF", "FF", "FF", "00", "00", _
        "FF", "FF", "FF", "FF", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "FF", "FF", "FF", "00", "FF", "FF", "FF", "FF", "FF", "FF", "FF", "00", "FF", "FF", "FF", "00", _
        "00", "00", "00", "00", "FF", "FF", "00", "00", "00", "00", "00", "00", "00", "00", "FF", "FF", _
        "FF", "00", "FF", "FF", "00", "00", "00", "00", "00", "00", "FF", "FF", "FF", "00", "00", "00", _
        "FF", "FF", "00", "00", "00", "00", "00", "00", "00", "00", "FF", "FF", "FF", "FF", "FF", "FF", _
        "FF", "FF", "FF", "FF", "FF", "FF", "FF", "00", "FF", "FF", "FF", "FF", "00", "00", "00", "00", _
        "00", "00", "00", "00", "FF", "FF", "FF", "FF", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "FF", "FF", "FF", "FF", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00"}

    ' Byte addresses stored in the OTP image: the trim blocks, the common user block, and every byte of the
    ' loop configuration and PMBus fields.
    Public Shared isOTP As Collections.Generic.List(Of Integer)

    ''' <summary>
    ''' Shared Sub New runs once, when the class is first used. The Shared field initializers above
    ''' run before its body, so isOTP is filled before any caller can read it.
    ''' </summary>
    Shared Sub New()
        ' Rows are inclusive {first, last} byte addresses in ascending order, with no overlaps:
        ' the common row &H8-&H63, loop 0 configuration &H400-&H44B and &H44E-&H44F, fourteen loop
        ' 0 PMBus rows, then the same sixteen loop rows shifted by &H400 for loop 1, 33 rows in
        ' all. Bytes of listed fields outside these rows, such as &H0-&H7 and &H64-&HBD, are not
        ' added.
        Dim ranges(,) As Integer = { _
            {&H8, &H63}, _
            {&H400, &H44B}, _
            {&H44E, &H44F}, _
            {&H602, &H605}, _
            {&H640, &H645}, _
            {&H648, &H653}, _
            {&H656, &H657}, _
            {&H666, &H66D}, _
            {&H670, &H673}, _
            {&H680, &H68F}, _
            {&H694, &H695}, _
            {&H69E, &H6A3}, _
            {&H6AA, &H6AD}, _
            {&H6B0, &H6B1}, _
            {&H6BA, &H6CB}, _
            {&H6D4, &H6D7}, _
            {&H79C, &H79F}, _
            {&H800, &H84B}, _
            {&H84E, &H84F}, _
            {&HA02, &HA05}, _
            {&HA40, &HA45}, _
            {&HA48, &HA53}, _
            {&HA56, &HA57}, _
            {&HA66, &HA6D}, _
            {&HA70, &HA73}, _
            {&HA80, &HA8F}, _
            {&HA94, &HA95}, _
            {&HA9E, &HAA3}, _
            {&HAAA, &HAAD}, _
            {&HAB0, &HAB1}, _
            {&HABA, &HACB}, _
            {&HAD4, &HAD7}, _
            {&HB9C, &HB9F}}
        ' The list holds 92 common bytes plus, per loop, 76 + 2 configuration bytes and 92 PMBus
        ' image bytes, 432 entries in all.
        isOTP = New Collections.Generic.List(Of Integer)
        ' GetUpperBound(0) is the last row index, 32 for the 33 rows.
        For r As Integer = 0 To ranges.GetUpperBound(0)
            ' Both bounds are included, so a row {a, b} adds b - a + 1 bytes: {&H44E, &H44F} adds
            ' 2 and {&H400, &H44B} adds 76.
            For i As Integer = ranges(r, 0) To ranges(r, 1)
                ' Entries go in ascending order with no duplicates because the rows ascend and do
                ' not overlap; a new row must keep that order and stay clear of the others for
                ' this to hold. Membership tests with Contains scan the list from its start.
                isOTP.Add(i)
            Next
        Next
    End Sub
End Class

' PMBus command codes of the loop images that the Saddleback forms address by name.
Public Enum PMBusCommands
    ''' <summary>
    ''' By the image address rule, code &amp;H39 is byte &amp;H672 in loop 0 and &amp;HA72 in loop
    ''' 1, the words that L0_CMD_IOUT_CAL_OFFSET and L1_CMD_IOUT_CAL_OFFSET describe; it is the
    ''' enum's only member.
    ''' </summary>
    fixed_offset_adjust = &H39
End Enum
End Module
