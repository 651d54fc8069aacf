''' <summary>
''' Declares one shared object that holds named address spans, a long set of stRegisterList entries,
''' a 256-entry string table and a list of addresses, all as data with no behaviour beyond
''' construction. The module builds a single BrotherRegisterClass through a field initializer, and
''' all code that refers to that field reads and changes the same object. Each entry passes a name,
''' an even address and two numbers whose sum never exceeds 16. Where entries share an address, as
''' at &amp;H2A or &amp;H80, their pairs mark out spans that do not overlap. The Start/End pairs
''' group the addresses into six spans, and the constructor then fills isOTP with every byte address
''' of the ComUserStart to ComUserEnd span.
''' </summary>
Module BrotherRegisterList
''' <summary>
''' This is the one instance the module creates. Because it is a Public field and not ReadOnly, any
''' code can replace it, and later readers then see the new object rather than the one built here.
''' </summary>
Public Brother As New BrotherRegisterClass()
''' <summary>
''' All members are instance fields, so each New BrotherRegisterClass builds its own full set of
''' entries, its own Mask array and its own isOTP list. In the shown code only the module's field
''' does this.
''' </summary>
Public Class BrotherRegisterClass
    ''' <summary>
    ''' Each End value is odd and one more than the highest even address any entry uses in that
    ''' span. For example, ComCnfgEnd &amp;H5 pairs with CNFG_GPR_1 at &amp;H4, and ComTrimEnd
    ''' &amp;H1D pairs with TRIM_PASSWORD at &amp;H1C.
    ''' </summary>
    Public ComCnfgStart As Integer = &H0
    Public ComCnfgEnd As Integer = &H5
    Public ComTrimStart As Integer = &H8
    Public ComTrimEnd As Integer = &H1D
    ''' <summary>
    ''' The span &amp;H20 to &amp;H37 covers 24 byte addresses, and these are exactly the values Sub
    ''' New puts in isOTP. Nothing in the code ties the two together, so a change to one must be
    ''' copied to the other by hand.
    ''' </summary>
    Public ComUserStart As Integer = &H20
    Public ComUserEnd As Integer = &H37
    ''' <summary>
    ''' Some addresses fall in no span: &amp;H6 to &amp;H7, &amp;H1E to &amp;H1F, &amp;H38 to
    ''' &amp;H4F, &amp;H78 to &amp;H7F and &amp;HA6 to &amp;HF7. No entry below uses any of them.
    ''' </summary>
    Public ComROStart As Integer = &H50
    Public ComROEnd As Integer = &H77
    ''' <summary>
    ''' FPGA_RW_3 at &amp;HA4 is the highest entry in this span, and it fits the odd-end pattern
    ''' with ComRWEnd &amp;HA5.
    ''' </summary>
    Public ComRWStart As Integer = &H80
    Public ComRWEnd As Integer = &HA5
    ''' <summary>
    ''' This span holds only RTL_RELEASE_YMDD, RTL_RELEASE_HHMM, PRODUCT_ID and SILICON_VER, at
    ''' &amp;HF8, &amp;HFA and &amp;HFC.
    ''' </summary>
    Public ComUserROStart As Integer = &HF8
    Public ComUserROEnd As Integer = &HFD

    ''' <summary>
    ''' In every entry the third and fourth arguments add up to at most 16; here 14 + 2 = 16 reaches
    ''' that limit. New entries should keep both this rule and the even address.
    ''' </summary>
    Public RESTART_TIMEOUT_SEL As New stRegisterList("restart_timeout_sel", &H2A, 14, 2)
    Public SW_NODE_THRESH As New stRegisterList("sw_node_thresh", &H2C, 4, 4)
    ''' <summary>
    ''' VDRV_RAMP_TIMEOUT shares &amp;H2A with RESTART_TIMEOUT_SEL and, further down,
    ''' ORFET_CHK_HIGH_CURRENT and ORFET_CHK_TIMEOUT. Read as a start and a count, the four pairs
    ''' give 5–7, 14–15, 9 and 10–11, which do not overlap.
    ''' </summary>
    Public VDRV_RAMP_TIMEOUT As New stRegisterList("vdrv_ramp_timeout", &H2A, 5, 3)
    ''' <summary>
    ''' This entry at &amp;H70 and A2D_LSA_OUTPUT at &amp;H6E take the same 6 and 10, a pair that
    ''' reaches the sum limit of 16.
    ''' </summary>
    Public A2D_LSA_OUTPUT_OC As New stRegisterList("a2d_lsa_output_oc", &H70, 6, 10)
    Public CNFG_FIRST_USER_IMAGE As New stRegisterList("cnfg_first_user_image", &H4, 11, 5)
    Public EFT_IIN_CONFIG_DISABLE_GM_OUT As New stRegisterList("eft_iin_config_disable_gm_out", &H22, 13, 1)
    ''' <summary>
    ''' &amp;H80 carries ten entries: this one, EN_SOURCE_SEL, HYSTERESIS_DISABLE and seven later
    ''' ones. Their pairs give 1, 2, 3, 4–7, 9, 10, 11, 13, 14 and 15, which leaves 0, 8 and 12
    ''' unclaimed.
    ''' </summary>
    Public EN_REGISTER As New stRegisterList("en_register", &H80, 9, 1)
    Public EN_SOURCE_SEL As New stRegisterList("en_source_sel", &H80, 10, 1)
    Public FORCE_INFET_GATE_ON As New stRegisterList("force_infet_gate_on", &H84, 13, 1)
    ''' <summary>
    ''' FORCE_OPS_STATE_EN sits at 8, just below this entry's 9–11 at &amp;H82. OPS_STATE at
    ''' &amp;H50 uses the same count of 3.
    ''' </summary>
    Public FORCE_OPS_STATE As New stRegisterList("force_ops_state", &H82, 9, 3)
    Public FORCE_OPS_STATE_EN As New stRegisterList("force_ops_state_en", &H82, 8, 1)
    Public HYSTERESIS_DISABLE As New stRegisterList("hysteresis_disable", &H80, 1, 1)
    ''' <summary>
    ''' &amp;H62 carries nine entries. Their pairs give 0, 1, 3–7, 8, 9–11, 12, 13, 14 and 15, so
    ''' only 2 is left unclaimed at that address.
    ''' </summary>
    Public NVM_BAD_CONFIG As New stRegisterList("nvm_bad_config", &H62, 0, 1)
    Public NVM_BAD_MTP_PIN_VALUE As New stRegisterList("nvm_bad_mtp_pin_value", &H62, 1, 1)
    Public NVM_BIT_LINE_FAIL As New stRegisterList("nvm_bit_line_fail", &H62, 12, 1)
    Public NVM_PROGRAM_NEEDS_VDRV As New stRegisterList("nvm_program_needs_vdrv", &H20, 9, 1)
    Public NVM_PROGRAM_NO_VDRV As New stRegisterList("nvm_program_no_vdrv", &H64, 13, 1)
    Public NVM_RETRY_ACTIVE As New stRegisterList("nvm_retry_active", &H6C, 3, 1)
    Public NVM_RETRY_CNT As New stRegisterList("nvm_retry_cnt", &H6C, 4, 4)
    Public NVM_WORD_LINE_FAIL As New stRegisterList("nvm_word_line_fail", &H62, 13, 1)
    ''' <summary>
    ''' The pair 0 and 16 uses the whole sum limit in one entry. No other entry names &amp;H76,
    ''' which is the highest address used in the ComRO span.
    ''' </summary>
    Public RO_INPUTS As New stRegisterList("ro_inputs", &H76, 0, 16)
    Public TOUT_MUX_SEL As New stRegisterList("tout_mux_sel", &H8C, 8, 4)

    ''' <summary>
    ''' FAULTS_DISABLE and FAULTS_MASK are full-width (0, 16) entries inside the ComUserStart to
    ''' ComUserEnd span, so their addresses &amp;H2E and &amp;H30 also appear in isOTP.
    ''' </summary>
    Public FAULTS_DISABLE As New stRegisterList("faults_disable", &H2E, 0, 16)
    Public FAULTS_MASK As New stRegisterList("faults_mask", &H30, 0, 16)
    Public ISENIN_FAULT_EN As New stRegisterList("isenin_fault_en", &H22, 0, 1)
    Public IOUTFLT_COMM_EN As New stRegisterList("ioutflt_comm_en", &H22, 6, 1)
    Public ISENIN_DEGLITCH As New stRegisterList("isenin_deglitch", &H22, 1, 3)
    Public ISENIN_H_THRESH As New stRegisterList("isenin_h_thresh", &H2C, 8, 4)
    Public ISENIN_L_THRESH As New stRegisterList("isenin_l_thresh", &H2C, 12, 4)
    Public VOUT_OV_THRESH As New stRegisterList("vout_ov_thresh", &H24, 2, 6)
    Public A2D_LSA_OUTPUT As New stRegisterList("a2d_lsa_output", &H6E, 6, 10)
    Public A2D_OR_NEG_CURR_OUT As New stRegisterList("a2d_or_neg_curr_out", &H50, 2, 1)
    Public ADDR_PIN_VALUE As New stRegisterList("addr_pin_value", &H60, 12, 4)
    Public ANALOG_GPR As New stRegisterList("analog_gpr", &H8A, 8, 8)
    Public ANALOG_TEST_CTRL As New stRegisterList("analog_test_ctrl", &H8A, 0, 8)
    Public ATB_EN_1P8V As New stRegisterList("atb_en_1p8v", &H88, 4, 1)
    Public ATB_EN_BLOCK As New stRegisterList("atb_en_block", &H88, 11, 5)
    Public ATB_EN_VCC As New stRegisterList("atb_en_vcc", &H88, 5, 1)
    Public ATB_ENABLE As New stRegisterList("atb_enable", &H88, 8, 1)
    Public ATB_MUX_SEL As New stRegisterList("atb_mux_sel", &H88, 6, 2)
    Public AUTO_LOW_POWER_EN As New stRegisterList("auto_low_power_en", &H22, 7, 1)
    Public BCT_BG_TS As New stRegisterList("bct_bg_ts", &HA, 4, 4)
    Public BCT_PREC_RES_TRIM As New stRegisterList("bct_prec_res_trim", &H8, 8, 8)
    ''' <summary>
    ''' Inside the ComCnfg span only &amp;H0, &amp;H2 and &amp;H4 are used. At &amp;H0 this entry
    ''' and its three neighbours give 8–11, 0–3, 4–7 and 12–15, which fills all sixteen positions.
    ''' The four CNFG_IOB/OVP entries do the same at &amp;H2.
    ''' </summary>
    Public CNFG_GPR_0 As New stRegisterList("cnfg_gpr_0", &H0, 8, 4)
    Public CNFG_GPR_1 As New stRegisterList("cnfg_gpr_1", &H4, 8, 3)
    Public CNFG_IIN_REPORT_OFFSET_TRIM As New stRegisterList("cnfg_iin_report_offset_trim", &H0, 0, 4)
    Public CNFG_IOB_IOUT_TRIM As New stRegisterList("cnfg_iob_iout_trim", &H2, 0, 4)
    Public CNFG_IOB_TOUT_TRIM As New stRegisterList("cnfg_iob_tout_trim", &H2, 4, 4)
    Public CNFG_IOB_VREF_TRIM As New stRegisterList("cnfg_iob_vref_trim", &H2, 8, 4)
    Public CNFG_NUM_USER_CONFIGS As New stRegisterList("cnfg_num_user_configs", &H0, 12, 4)
    Public CNFG_ORFET_NEG_CURR_TRIM As New stRegisterList("cnfg_orfet_neg_curr_trim", &H0, 4, 4)
    Public CNFG_OVP_OFFSET_TRIM As New stRegisterList("cnfg_ovp_offset_trim", &H2, 12, 4)
    Public D2P_EN_TTLIN_DISABLE As New stRegisterList("d2p_en_ttlin_disable", &H32, 2, 1)
    Public D2P_FAULTB_TTLIN_EN As New stRegisterList("d2p_faultb_ttlin_en", &H32, 6, 1)
    Public D2P_I2C_TTLIN_DISABLE As New stRegisterList("d2p_i2c_ttlin_disable", &H32, 3, 1)
    Public D2P_IOUTFLT_TTLIN_EN As New stRegisterList("d2p_ioutflt_ttlin_en", &H32, 7, 1)
    Public D2P_PWM_TTLIN_EN As New stRegisterList("d2p_pwm_ttlin_en", &H32, 4, 1)
    Public D2P_TOUT_TTLIN_EN As New stRegisterList("d2p_tout_ttlin_en", &H32, 5, 1)
    Public DEBUG_LOCK As New stRegisterList("debug_lock", &H8E, 14, 1)
    Public DFT_MODE As New stRegisterList("dft_mode", &H8C, 13, 3)
    Public DTB_DATA_OUT As New stRegisterList("dtb_data_out", &H72, 0, 16)
    Public DTB_DATA_SEL As New stRegisterList("dtb_data_sel", &H8C, 1, 7)
    Public EFT_IIN_GM_GAIN_TRIM As New stRegisterList("eft_iin_gm_gain_trim", &HE, 9, 7)
    Public EFT_IIN_GM_OFFSET_TRIM As New stRegisterList("eft_iin_gm_offset_trim", &HE, 2, 6)
    Public FAULTS_CLEAR As New stRegisterList("faults_clear", &H90, 0, 16)
    Public FAULTS_CONTROL As New stRegisterList("faults_control", &H92, 0, 16)
    Public FAULTS_STATUS As New stRegisterList("faults_status", &H52, 0, 16)
    Public FORCE_INFET_FAST_OFF As New stRegisterList("force_infet_fast_off", &H84, 12, 1)
    Public FORCE_INFET_ISRC_ON As New stRegisterList("force_infet_isrc_on", &H84, 11, 1)
    Public FORCE_INITIAL_MEASURE As New stRegisterList("force_initial_measure", &H80, 13, 1)
    Public FORCE_IOUTFLT As New stRegisterList("force_ioutflt", &H84, 10, 1)
    Public FORCE_NVM_TRIM_LOADED As New stRegisterList("force_nvm_trim_loaded", &H80, 15, 1)
    Public FORCE_NVM_USER_LOADED As New stRegisterList("force_nvm_user_loaded", &H80, 14, 1)
    Public FORCE_ORFET_GATE_ON As New stRegisterList("force_orfet_gate_on", &H84, 15, 1)
    Public FORCE_ORFET_ISRC_ON As New stRegisterList("force_orfet_isrc_on", &H84, 14, 1)
    Public FPGA_RO As New stRegisterList("fpga_ro", &H74, 8, 8)
    Public FPGA_RO_SEL As New stRegisterList("fpga_ro_sel", &H9C, 13, 3)
    Public FPGA_RW_0 As New stRegisterList("fpga_rw_0", &H9E, 0, 16)
    Public FPGA_RW_1 As New stRegisterList("fpga_rw_1", &HA0, 0, 16)
    Public FPGA_RW_2 As New stRegisterList("fpga_rw_2", &HA2, 0, 16)
    Public FPGA_RW_3 As New stRegisterList("fpga_rw_3", &HA4, 0, 16)
    Public GPR_RW_0 As New stRegisterList("gpr_rw_0", &H96, 0, 16)
    Public GPR_TRIM_0 As New stRegisterList("gpr_trim_0", &H1A, 0, 8)
    Public GPR_USR_0 As New stRegisterList("gpr_usr_0", &H34, 0, 16)
    Public IIN_MAX As New stRegisterList("iin_max", &H5E, 0, 8)
    Public IIN_MIN As New stRegisterList("iin_min", &H5E, 8, 8)
    Public IIN_REPORT_GAIN_TRIM As New stRegisterList("iin_report_gain_trim", &H16, 1, 7)
    Public IIN_REPORT_OFFSET_TRIM As New stRegisterList("iin_report_offset_trim", &H16, 11, 5)
    Public IIN_VALUE As New stRegisterList("iin_value", &H58, 8, 8)
    Public INFET_POWER As New stRegisterList("infet_power", &H60, 0, 8)
    Public INIT_MEASURE_ON As New stRegisterList("init_measure_on", &H50, 3, 1)
    Public IOB_IOUT_TRIM As New stRegisterList("iob_iout_trim", &H12, 2, 6)
    Public IOB_TOUT_TRIM As New stRegisterList("iob_tout_trim", &H12, 10, 6)
    Public IOB_VREF_TRIM As New stRegisterList("iob_vref_trim", &H14, 10, 6)
    Public IRS_LDO_EN As New stRegisterList("irs_ldo_en", &HA, 9, 1)
    Public IRS_V18D_TRIM As New stRegisterList("irs_v18d_trim", &HA, 10, 6)
    Public MISC_ADC_FILTER_BYPASS As New stRegisterList("misc_adc_filter_bypass", &H80, 2, 1)
    Public MISC_ADC_FREEZE As New stRegisterList("misc_adc_freeze", &H80, 3, 1)
    Public MISC_ADC_OFFSET As New stRegisterList("misc_adc_offset", &HC, 0, 8)
    Public MISC_ADC_SEL As New stRegisterList("misc_adc_sel", &H80, 4, 4)
    Public MISC_ADC_SLOPE_CORRECTION As New stRegisterList("misc_adc_slope_correction", &HC, 8, 8)
    Public MTP_PIN_VALUE As New stRegisterList("mtp_pin_value", &H60, 8, 4)
    Public NVM_ARRAY_CLEAN_FAIL As New stRegisterList("nvm_array_clean_fail", &H62, 14, 1)
    Public NVM_CNFG_LOADED As New stRegisterList("nvm_cnfg_loaded", &H50, 15, 1)
    Public NVM_COMMAND As New stRegisterList("nvm_command", &H94, 0, 16)
    Public NVM_CRC As New stRegisterList("nvm_crc", &H6C, 8, 8)
    Public NVM_CRC_ERR As New stRegisterList("nvm_crc_err", &H62, 9, 3)
    Public NVM_NUM_USER_IMAGES As New stRegisterList("nvm_num_user_images", &H66, 2, 6)
    Public NVM_PROGRAM_FAIL As New stRegisterList("nvm_program_fail", &H64, 15, 1)
    Public NVM_PROGRAM_INVALID_IMAGE As New stRegisterList("nvm_program_invalid_image", &H64, 14, 1)
    Public NVM_PROGRAM_SOAK_CNT As New stRegisterList("nvm_program_soak_cnt", &H64, 8, 4)
    Public NVM_PROGRAM_SOAK_TOTAL As New stRegisterList("nvm_program_soak_total", &H64, 0, 8)
    Public NVM_PTR_CNFG As New stRegisterList("nvm_ptr_cnfg", &H66, 8, 5)
    Public NVM_PTR_TRIM As New stRegisterList("nvm_ptr_trim", &H66, 13, 3)
    ''' <summary>
    ''' The two NVM_PTR_USER entries sit at adjacent even addresses: the _MSB name at the lower
    ''' &amp;H68 and the _LSB name at &amp;H6A, both full-width.
    ''' </summary>
    Public NVM_PTR_USER_LSB As New stRegisterList("nvm_ptr_user_lsb", &H6A, 0, 16)
    Public NVM_PTR_USER_MSB As New stRegisterList("nvm_ptr_user_msb", &H68, 0, 16)
    Public NVM_READ_NO_IMAGE As New stRegisterList("nvm_read_no_image", &H62, 15, 1)
    ''' <summary>
    ''' This name string keeps uppercase letters, as do nvm_trim_MPP and nvm_trim_MRR. Every other
    ''' name is lowercase, so any case-sensitive lookup by name has to use these exact spellings.
    ''' </summary>
    Public NVM_TEST_MR As New stRegisterList("nvm_test_MR", &H82, 0, 8)
    Public NVM_TEST_OP_ERR As New stRegisterList("nvm_test_op_err", &H62, 8, 1)
    Public NVM_TRIM_LOADED As New stRegisterList("nvm_trim_loaded", &H50, 14, 1)
    Public NVM_TRIM_MPP As New stRegisterList("nvm_trim_MPP", &H14, 4, 4)
    Public NVM_TRIM_MRR As New stRegisterList("nvm_trim_MRR", &H14, 0, 4)
    Public NVM_TRIM_RP_MAX As New stRegisterList("nvm_trim_rp_max", &H14, 8, 1)
    Public NVM_USER_IMAGE_SEL As New stRegisterList("nvm_user_image_sel", &H62, 3, 5)
    Public NVM_USER_LOADED As New stRegisterList("nvm_user_loaded", &H50, 13, 1)
    Public OPS_STATE As New stRegisterList("ops_state", &H50, 5, 3)
    Public OPS_TIMERS_10X As New stRegisterList("ops_timers_10x", &H80, 11, 1)
    Public ORFET_NEG_CURR_TRIM As New stRegisterList("orfet_neg_curr_trim", &H10, 8, 8)
    Public OUTPUT_CONTROL_LOCK As New stRegisterList("output_control_lock", &H8E, 12, 1)
    Public OVP_GAIN_TRIM As New stRegisterList("ovp_gain_trim", &H18, 8, 4)
    Public OVP_OFFSET_TRIM As New stRegisterList("ovp_offset_trim", &H18, 2, 6)
    Public POWER_DOWNS As New stRegisterList("power_downs", &H86, 0, 16)
    Public POWER_DOWNS_IOB As New stRegisterList("power_downs_iob", &H88, 1, 3)
    ''' <summary>
    ''' PRODUCT_ID and SILICON_VER split &amp;HFC into 8–15 and 0–7, the same halving used by pairs
    ''' such as TEMP_MIN and TEMP_MAX at &amp;H5C.
    ''' </summary>
    Public PRODUCT_ID As New stRegisterList("product_id", &HFC, 8, 8)
    Public PRODUCT_ID_TRIM As New stRegisterList("product_id_trim", &H1A, 8, 8)
    Public RESTART_TIMEOUT As New stRegisterList("restart_timeout", &H50, 1, 1)
    Public RTL_RELEASE_HHMM As New stRegisterList("rtl_release_hhmm", &HFA, 0, 16)
    Public RTL_RELEASE_YMDD As New stRegisterList("rtl_release_ymdd", &HF8, 0, 16)
    Public SCAN_MODE_EN As New stRegisterList("scan_mode_en", &H82, 14, 1)
    Public SILICON_VER As New stRegisterList("silicon_ver", &HFC, 0, 8)
    Public SOFT_RESET As New stRegisterList("soft_reset", &H82, 15, 1)
    Public TEMP_MAX As New stRegisterList("temp_max", &H5C, 0, 8)
    Public TEMP_MIN As New stRegisterList("temp_min", &H5C, 8, 8)
    Public TEMP_VALUE As New stRegisterList("temp_value", &H58, 0, 8)
    Public TEST_IN_PROGRESS As New stRegisterList("test_in_progress", &H82, 13, 1)
    Public TRIM_LOCK As New stRegisterList("trim_lock", &H8E, 15, 1)
    Public TRIM_PASSWORD As New stRegisterList("trim_password", &H1C, 0, 16)
    Public TRIM_PASSWORD_CORRECT As New stRegisterList("trim_password_correct", &H50, 11, 1)
    Public TRIM_TRY_PASSWORD As New stRegisterList("trim_try_password", &H98, 0, 16)
    Public USER_PASSWORD_CORRECT As New stRegisterList("user_password_correct", &H50, 10, 1)
    Public USER_TRY_PASSWORD As New stRegisterList("user_try_password", &H9A, 0, 16)
    Public VCC_LOW As New stRegisterList("vcc_low", &H6E, 0, 1)
    Public VCC_VALUE As New stRegisterList("vcc_value", &H54, 0, 8)
    Public VCO_TRIM As New stRegisterList("vco_trim", &H8, 0, 8)
    Public VCO_TRIM_EN As New stRegisterList("vco_trim_en", &H82, 12, 1)
    Public VDRV_OV As New stRegisterList("vdrv_ov", &H6E, 4, 1)
    Public VDRV_UV As New stRegisterList("vdrv_uv", &H6E, 3, 1)
    Public VDRV_VALUE As New stRegisterList("vdrv_value", &H54, 8, 8)
    Public VIN_LOW As New stRegisterList("vin_low", &H6E, 1, 1)
    Public VIN_VALUE As New stRegisterList("vin_value", &H56, 0, 8)
    Public VINP_MAX As New stRegisterList("vinp_max", &H5A, 0, 8)
    Public VINP_MIN As New stRegisterList("vinp_min", &H5A, 8, 8)
    Public VINP_UV As New stRegisterList("vinp_uv", &H6E, 2, 1)
    Public VINP_VALUE As New stRegisterList("vinp_value", &H56, 8, 8)
    Public WRITE_PROTECT_FOREVER_OVERRIDE As New stRegisterList("write_protect_forever_override", &H8E, 11, 1)
    ''' <summary>
    ''' At &amp;H20 this entry takes 1–7. NVM_PROGRAM_NEEDS_VDRV takes 9 and the other I2C entries
    ''' take 10 through 15, leaving 0 and 8 unclaimed; &amp;H20 is also the first value in isOTP.
    ''' </summary>
    Public I2C_DEVICE_ADDRESS As New stRegisterList("i2c_device_address", &H20, 1, 7)
    Public I2C_ADDR_LOCK As New stRegisterList("i2c_addr_lock", &H8E, 13, 1)
    Public I2C_USE_ADDR_OFFSET As New stRegisterList("i2c_use_addr_offset", &H20, 10, 1)
    Public I2C_SCL_DEGLITCH_EN As New stRegisterList("i2c_scl_deglitch_en", &H20, 12, 1)
    Public I2C_SDA_DEGLITCH_EN As New stRegisterList("i2c_sda_deglitch_en", &H20, 13, 1)
    Public I2C_ADD_DIN_HOLD As New stRegisterList("i2c_add_din_hold", &H20, 14, 1)
    Public I2C_ADD_DOUT_HOLD As New stRegisterList("i2c_add_dout_hold", &H20, 15, 1)
    Public I2C_REDUCE_INPUT_DELAY As New stRegisterList("i2c_reduce_input_delay", &H20, 11, 1)
    Public IIN_OC_FAULT_DEGLITCH As New stRegisterList("iin_oc_fault_deglitch", &H22, 4, 2)
    Public RSENSE_MOHMS As New stRegisterList("rsense_mohms", &H22, 8, 4)
    Public IIN_OC_THRESH As New stRegisterList("iin_oc_thresh", &H24, 12, 4)
    Public ORFET_CHK_HIGH_CURRENT As New stRegisterList("orfet_chk_high_current", &H2A, 9, 1)
    Public ORFET_CHK_SAMPLE_DELAY As New stRegisterList("orfet_chk_sample_delay", &H26, 8, 2)
    Public ORFET_CHECK_THRESH As New stRegisterList("orfet_check_thresh", &H26, 0, 3)
    Public ORFET_CHK_TIMEOUT As New stRegisterList("orfet_chk_timeout", &H2A, 10, 2)
    Public ORFET_THRESH_HYST As New stRegisterList("orfet_thresh_hyst", &H26, 3, 5)
    Public ORFET_THRESH_SEL As New stRegisterList("orfet_thresh_sel", &H26, 10, 6)
    Public PWM_OV_MODE_WHEN_ACTIVE As New stRegisterList("pwm_ov_mode_when_active", &H24, 10, 1)
    Public PWM_OV_MODE_WHEN_INACTIVE As New stRegisterList("pwm_ov_mode_when_inactive", &H24, 11, 1)
    Public IIN_FAULT_HIGH_BW As New stRegisterList("iin_fault_high_bw", &H22, 14, 1)
    Public SOA_RESPONSE As New stRegisterList("soa_response", &H28, 14, 2)
    Public SOA_POWER_LIMIT As New stRegisterList("soa_power_limit", &H28, 0, 8)
    Public SOA_TIME_LIMIT As New stRegisterList("soa_time_limit", &H28, 10, 2)
    Public VIN_FAULT_HIGH_BW As New stRegisterList("vin_fault_high_bw", &H22, 15, 1)
    ''' <summary>
    ''' At &amp;H32 the D2P entries take 2 through 7 and the protect entries take 9, 10–11, 13 and
    ''' 14–15, leaving 0, 1, 8 and 12 unclaimed.
    ''' </summary>
    Public READ_PROTECT_MODE As New stRegisterList("read_protect_mode", &H32, 9, 1)
    Public READ_PROTECT_SECTION As New stRegisterList("read_protect_section", &H32, 10, 2)
    Public USER_PASSWORD As New stRegisterList("user_password", &H36, 0, 16)
    Public WRITE_PROTECT_MODE As New stRegisterList("write_protect_mode", &H32, 13, 1)
    Public WRITE_PROTECT_SECTION As New stRegisterList("write_protect_section", &H32, 14, 2)
    Public BCT_BG_CURVATURE_CORR_ENABLE As New stRegisterList("bct_bg_curvature_corr_enable", &HA, 3, 1)

    ''' <summary>
    ''' These three entries reuse addresses that already carry others, and they fill positions those
    ''' leave open. At &amp;H10 this entry takes 2–7 beside ORFET_NEG_CURR_TRIM's 8–15. At &amp;H18
    ''' the fine trim takes 12–15 above the OVP trims. At &amp;H14 NVM_TRIM_WP_MAX takes 9, between
    ''' NVM_TRIM_RP_MAX at 8 and IOB_VREF_TRIM at 10–15.
    ''' </summary>
    Public EFT_IIN_OCP_OFFSET_COARSE_TRIM As New stRegisterList("eft_iin_ocp_offset_coarse_trim", &H10, 2, 6)
    Public IIN_OC_OFFSET_FINE_TRIM As New stRegisterList("iin_oc_offset_fine_trim", &H18, 12, 4)
    Public NVM_TRIM_WP_MAX As New stRegisterList("nvm_trim_wp_max", &H14, 9, 1)

    ''' <summary>
    ''' Holds 256 two-digit hex strings, one for each value 0 through &amp;HFF, so every address
    ''' named in this class falls within the array's bounds. Only the first five positions and
    ''' positions &amp;H20 through &amp;H35 hold anything other than "00". Adding or removing an
    ''' element shifts the position of every element after it.
    ''' </summary>
    Public Mask() As String = {"FF", "FF", "FF", "FF", "FF", "00", "00", "00", "00", "00", _
                               "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
                               "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
                               "00", "00", "7F", "7F", "FF", "FF", "3F", "3F", "FF", "FF", _
                               "33", "FF", "73", "07", "FF", "0F", "FF", "FF", "FF", "FF", _
                               "77", "3F", "FF", "FF", "00", "00", "00", "00", "00", "00", _
                               "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
                               "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
                               "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
                               "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
                               "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
                               "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
                               "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
                               "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
                               "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
                               "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
                               "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
                               "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
                               "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
                               "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
                               "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
                               "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
                               "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
                               "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
                               "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
                               "00", "00", "00", "00", "00", "00"}

    ''' <summary>
    ''' The declaration leaves this as Nothing; it is filled only in Sub New, after the field
    ''' initializers above have run. As a Public List, it can have addresses added or removed by any
    ''' caller, and every holder of the instance sees the change.
    ''' </summary>
    Public isOTP As Collections.Generic.List(Of Integer)

    ''' <summary>
    ''' Runs after all field initializers, so the entries and Mask already exist when isOTP is
    ''' filled. It is the only place that gives isOTP a value.
    ''' </summary>
    Sub New()
        ' The list receives a copy of the 24 ascending, duplicate-free values &H20 through &H37,
        ' which matches ComUserStart to ComUserEnd. It includes odd addresses, while the entries
        ' in this span use only even ones, from &H20 to &H36.
        isOTP = New Collections.Generic.List(Of Integer)(New Integer() _
            {&H20, &H21, &H22, &H23, &H24, &H25, &H26, &H27, &H28, &H29, _
             &H2A, &H2B, &H2C, &H2D, &H2E, &H2F, &H30, &H31, &H32, &H33, _
             &H34, &H35, &H36, &H37})
    End Sub

End Class
End Module
