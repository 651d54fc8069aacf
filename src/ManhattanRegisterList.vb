''' <summary>
''' Declares a register map as one module-wide instance, Manhattan, whose fields each pair a
''' lowercase name with a byte address and two small integers. Where several entries share an
''' address, their bit ranges abut without overlapping, so one byte can carry several named fields.
''' Inclusive start and end addresses then mark trim, user, manufacturer, read-only and read-write
''' bands, and a length is derived from each band when the instance is built. Declarations are
''' grouped by purpose, not sorted by address, so the fields of one byte can sit far apart in the
''' list.
''' </summary>
Module ManhattanRegisterList
    ''' <summary>
    ''' This is a module-level field, so every caller shares this one instance. It is created on
    ''' first use of the module, and the class's field initializers run then in declaration order.
    ''' </summary>
    Public Manhattan As New ManhattanRegisterClass

    ''' <summary>
    ''' Every member is Public and none is ReadOnly, so any code that reaches Manhattan can replace
    ''' a register entry or move a band bound.
    ''' </summary>
    Public Class ManhattanRegisterClass
        ''' <summary>
        ''' The last two integers act as a start bit and a width, going by how entries at one
        ''' address fit together. Here 0x00 splits into start 0, width 2 and start 2, width 6: 0 + 2
        ''' = 2 and 2 + 6 = 8, so the byte is covered exactly once.
        ''' </summary>
        Public GPR_TRIM_1 As New stRegisterList("gpr_trim_1", &H0, 0, 2)
        Public TM_BG_TRIM As New stRegisterList("tm_bg_trim", &H0, 2, 6)
        Public GPR_TRIM_2 As New stRegisterList("gpr_trim_2", &H1, 0, 3)
        Public TM_IREF_TRIM As New stRegisterList("tm_iref_trim", &H1, 3, 5)
        ''' <summary>
        ''' A whole-byte entry always takes the form start 0, width 8 in this list.
        ''' </summary>
        Public TM_OSC_TRIM As New stRegisterList("tm_osc_trim", &H2, 0, 8)
        Public GPR_TRIM_3 As New stRegisterList("gpr_trim_3", &H3, 0, 1)
        ''' <summary>
        ''' 0x03 splits three ways, bit 0, bit 1 and bits 2-7 (1 + 1 + 6 = 8). Addresses 0x04, 0x05
        ''' and 0x06 repeat this layout.
        ''' </summary>
        Public TM_DAC1_TRIM_FINE As New stRegisterList("tm_dac1_trim_fine", &H3, 1, 1)
        Public TM_DAC1_TRIM As New stRegisterList("tm_dac1_trim", &H3, 2, 6)
        Public GPR_TRIM_4 As New stRegisterList("gpr_trim_4", &H4, 0, 1)
        Public TM_DAC2_TRIM_FINE As New stRegisterList("tm_dac2_trim_fine", &H4, 1, 1)
        Public TM_DAC2_TRIM As New stRegisterList("tm_dac2_trim", &H4, 2, 6)
        Public GPR_TRIM_5 As New stRegisterList("gpr_trim_5", &H5, 0, 1)
        Public TM_DAC1_GAIN_FINE As New stRegisterList("tm_dac1_gain_fine", &H5, 1, 1)
        Public TM_DAC1_GAIN As New stRegisterList("tm_dac1_gain", &H5, 2, 6)
        Public GPR_TRIM_6 As New stRegisterList("gpr_trim_6", &H6, 0, 1)
        Public TM_DAC2_GAIN_FINE As New stRegisterList("tm_dac2_gain_fine", &H6, 1, 1)
        Public TM_DAC2_GAIN As New stRegisterList("tm_dac2_gain", &H6, 2, 6)
        Public GPR_TRIM_7 As New stRegisterList("gpr_trim_7", &H7, 0, 2)
        Public TM_RS_TRIM As New stRegisterList("tm_rs_trim", &H7, 2, 6)
        Public GPR_TRIM_8 As New stRegisterList("gpr_trim_8", &H8, 0, 2)
        Public TM_ER_TRIM As New stRegisterList("tm_er_trim", &H8, 2, 6)
        Public GPR_TRIM_9 As New stRegisterList("gpr_trim_9", &H9, 0, 2)
        Public TM_TM_TRIM As New stRegisterList("tm_tm_trim", &H9, 2, 6)
        Public GPR_TRIM_10 As New stRegisterList("gpr_trim_10", &HA, 0, 2)
        Public TM_DB_TRIM As New stRegisterList("tm_db_trim", &HA, 2, 6)
        Public DA_DRIVER_SEL As New stRegisterList("da_driver_sel", &HB, 0, 3)
        Public TM_CSA_REF As New stRegisterList("tm_csa_ref", &HB, 3, 5)
        Public TM_CSA_OS1 As New stRegisterList("tm_csa_os1", &HC, 0, 8)
        Public GPR_TRIM_11 As New stRegisterList("gpr_trim_11", &HD, 0, 3)
        Public TM_CSA_OS2 As New stRegisterList("tm_csa_os2", &HD, 3, 5)
        Public GPR_TRIM_12 As New stRegisterList("gpr_trim_12", &HE, 0, 3)
        Public TM_CSA_OS3 As New stRegisterList("tm_csa_os3", &HE, 3, 5)
        Public GPR_TRIM_13 As New stRegisterList("gpr_trim_13", &HF, 0, 3)
        Public TM_CSA_OS4 As New stRegisterList("tm_csa_os4", &HF, 3, 5)
        Public GPR_TRIM_14 As New stRegisterList("gpr_trim_14", &H10, 0, 3)
        ''' <summary>
        ''' 0x10 splits 3 + 1 + 4: bits 0-2, bit 3 and bits 4-7.
        ''' </summary>
        Public TM_CSA_G1 As New stRegisterList("tm_csa_g1", &H10, 3, 1)
        Public TM_CSA_G2 As New stRegisterList("tm_csa_g2", &H10, 4, 4)
        Public DA_RDSON As New stRegisterList("da_rdson", &H11, 0, 3)
        Public TM_OC_SET_TRIM As New stRegisterList("tm_oc_set_trim", &H11, 3, 5)
        Public GPR_TRIM_15 As New stRegisterList("gpr_trim_15", &H12, 0, 1)
        Public TM_OCVOS As New stRegisterList("tm_ocvos", &H12, 1, 7)
        ''' <summary>
        ''' 0x13 splits 1 + 2 + 5: bit 0, bits 1-2 and bits 3-7.
        ''' </summary>
        Public TM_OTP_INPEN As New stRegisterList("tm_otp_inpen", &H13, 0, 1)
        Public TM_AOT_TRIM As New stRegisterList("tm_aot_trim", &H13, 1, 2)
        Public TM_DCM_TRIM As New stRegisterList("tm_dcm_trim", &H13, 3, 5)
        Public GPR_TRIM_16 As New stRegisterList("gpr_trim_16", &H14, 0, 2)
        Public MISC_ADC_GAIN As New stRegisterList("misc_adc_gain", &H14, 2, 6)
        Public MISC_ADC_OFFSET As New stRegisterList("misc_adc_offset", &H15, 0, 8)
        Public PRODUCT_ID_OTP As New stRegisterList("product_id_otp", &H16, 0, 8)
        ''' <summary>
        ''' Q2_VT and TM_SLOPE_5V_HIGH share 0x17 as low and high nibble. TM_SLOPE_5V_LOW then takes
        ''' all of 0x18, so the pair covers 4 + 8 = 12 bits.
        ''' </summary>
        Public Q2_VT As New stRegisterList("q2_vt", &H17, 0, 4)
        Public TM_SLOPE_5V_HIGH As New stRegisterList("tm_slope_5v_high", &H17, 4, 4)
        Public TM_SLOPE_5V_LOW As New stRegisterList("tm_slope_5v_low", &H18, 0, 8)
        Public DA_VCC_LDO As New stRegisterList("da_vcc_ldo", &H19, 0, 1)
        Public TEMP_GAIN As New stRegisterList("temp_gain", &H19, 1, 7)
        Public TM_IOCP_PPM As New stRegisterList("tm_iocp_ppm", &H1A, 0, 1)
        Public TEMP_OFFSET As New stRegisterList("temp_offset", &H1A, 1, 7)
        Public TM_IMON As New stRegisterList("tm_imon", &H1B, 0, 8)
        Public TM_CORR_UNIT As New stRegisterList("tm_corr_unit", &H1C, 0, 8)
        ''' <summary>
        ''' This entry holds only bit 0 of 0x1D. CURRENT_MAX, declared among the user-band entries,
        ''' takes bits 1-7 of the same byte, although 0x1D lies inside the trim bounds.
        ''' </summary>
        Public GPR_TRIM_18 As New stRegisterList("gpr_trim_18", &H1D, 0, 1)
        Public IOUT_OFFSET_TRIM As New stRegisterList("iout_offset_trim", &H1E, 0, 8)
        Public TEST_CURRENT_RATIO As New stRegisterList("test_current_ratio", &H1F, 0, 8)
        ''' <summary>
        ''' Entries 0x90 through 0xA5 fall between MtpReadOnlyStart and MtpReadOnlyEnd. This one
        ''' covers bits 5-7 (start 5, width 3).
        ''' </summary>
        Public ADC2_RFLAG As New stRegisterList("adc2_rflag", &H90, 5, 3)
        Public V12_SUPPLY As New stRegisterList("v12_supply", &H91, 0, 8)
        Public OUTPUT_VOLTAGE As New stRegisterList("output_voltage", &H92, 0, 8)
        Public OUTPUT_CURRENT_BYTE1 As New stRegisterList("output_current_byte1", &H93, 0, 8)
        Public TEMP_BYTE As New stRegisterList("temp_byte", &H94, 0, 8)
        Public FAIL_CODE_NONSTICK As New stRegisterList("fail_code_nonstick", &H95, 0, 8)
        Public FAIL_CODE_STICKY As New stRegisterList("fail_code_sticky", &H96, 0, 8)
        ''' <summary>
        ''' 0x97 packs a five-bit field and three one-bit flags: 5 + 1 + 1 + 1 = 8.
        ''' </summary>
        Public OTP_STATE As New stRegisterList("otp_state", &H97, 0, 5)
        Public TRIM_CRC_FLAG As New stRegisterList("trim_crc_flag", &H97, 5, 1)
        Public USR_CRC_FLAG As New stRegisterList("usr_crc_flag", &H97, 6, 1)
        Public MFR_CRC_FLAG As New stRegisterList("mfr_crc_flag", &H97, 7, 1)
        ''' <summary>
        ''' 0x98 splits 2 + 3 + 3, and 0x99 below splits 1 + 3 + 4.
        ''' </summary>
        Public GPR_RO_1 As New stRegisterList("gpr_ro_1", &H98, 0, 2)
        Public OTP_TRIM_PTR As New stRegisterList("otp_trim_ptr", &H98, 2, 3)
        Public OTP_MFR_PTR As New stRegisterList("otp_mfr_ptr", &H98, 5, 3)
        Public OTP_LOADED As New stRegisterList("otp_loaded", &H99, 0, 1)
        Public RETRY_COUNTER As New stRegisterList("retry_counter", &H99, 1, 3)
        Public OTP_USR_PTR As New stRegisterList("otp_usr_ptr", &H99, 4, 4)
        Public USR_CRC As New stRegisterList("usr_crc", &H9A, 0, 8)
        Public FOSC_ADDR As New stRegisterList("fosc_addr", &H9B, 4, 4)
        Public MISC_ADC_OUTPUT_S1_HIGH As New stRegisterList("misc_adc_output_s1_high", &H9D, 0, 8)
        Public MISC_ADC_OUTPUT_S1_LOW As New stRegisterList("misc_adc_output_s1_low", &H9E, 0, 8)
        Public VIN_FILT_HIGH As New stRegisterList("vin_filt_high", &H9F, 0, 8)
        Public VIN_FILT_LOW As New stRegisterList("vin_filt_low", &HA0, 0, 8)
        Public V_GS_LSB As New stRegisterList("v_gs_lsb", &HA1, 0, 8)
        Public RO_FPGA1 As New stRegisterList("ro_fpga1", &HA2, 0, 8)
        Public RO_FPGA2 As New stRegisterList("ro_fpga2", &HA3, 0, 8)
        Public RO_FPGA3 As New stRegisterList("ro_fpga3", &HA4, 0, 8)
        Public RO_FPGA4 As New stRegisterList("ro_fpga4", &HA5, 0, 8)
        ''' <summary>
        ''' Declaration order leaves the read-only band here and jumps back to 0x49, inside the user
        ''' band 0x20-0x72. A field's band follows from its address, never from its position in this
        ''' list.
        ''' </summary>
        Public OT_FAULT_LIMIT_HIGH As New stRegisterList("ot_fault_limit_high", &H49, 0, 8)
        Public OT_FAULT_LIMIT_LOW As New stRegisterList("ot_fault_limit_low", &H4A, 0, 8)
        Public OT_FAULT_RESPONSE As New stRegisterList("ot_fault_response", &H4B, 0, 8)
        Public OT_WARN_LIMIT_HIGH As New stRegisterList("ot_warn_limit_high", &H4C, 0, 8)
        Public OT_WARN_LIMIT_LOW As New stRegisterList("ot_warn_limit_low", &H4D, 0, 8)
        ''' <summary>
        ''' 0x6D is shared by three entries declared far apart: AOT_EXIT_DLY at bits 0-2,
        ''' ZERO_DELAY_START_VALUE at bits 3-4 and this one at bits 5-7, so 3 + 2 + 3 = 8.
        ''' </summary>
        Public OCP_CLEAR_CYCLES As New stRegisterList("ocp_clear_cycles", &H6D, 5, 3)
        ''' <summary>
        ''' The manufacturer band 0x80-0x82 starts here. At 0x80, bit 5 belongs to
        ''' LOW_POWER_ON_ENABLE, which is declared further down, between the bit-4 and bit-6 entries
        ''' listed here.
        ''' </summary>
        Public GPR_MFR_1 As New stRegisterList("gpr_mfr_1", &H80, 0, 2)
        Public DISABLE_OCP As New stRegisterList("disable_ocp", &H80, 2, 1)
        Public DISABLE_VIN_GOOD_FAULT As New stRegisterList("disable_vin_good_fault", &H80, 3, 1)
        Public DISABLE_OVP_WHEN_ENABLE_LOW As New stRegisterList("disable_ovp_when_enable_low", &H80, 4, 1)
        Public LEAVE_OTP_CLOCK_EN As New stRegisterList("leave_otp_clock_en", &H80, 6, 1)
        Public OTP_CLOCK_EN As New stRegisterList("otp_clock_en", &H80, 7, 1)
        ''' <summary>
        ''' 0x81 splits 5 + 2 + 1: bits 0-4, bits 5-6 and bit 7.
        ''' </summary>
        Public GPR_MFR_2 As New stRegisterList("gpr_mfr_2", &H81, 0, 5)
        Public PEC_MODE As New stRegisterList("pec_mode", &H81, 5, 2)
        Public I2C_SPEED As New stRegisterList("i2c_speed", &H81, 7, 1)
        Public TIMEOUT_VALUE As New stRegisterList("timeout_value", &H82, 0, 8)
        ''' <summary>
        ''' The read-write band 0xB0-0xC2 starts here.
        ''' </summary>
        Public OTP_COMMAND As New stRegisterList("otp_command", &HB0, 0, 8)
        Public OTP_CRC_BYTE As New stRegisterList("otp_crc_byte", &HB1, 0, 8)
        Public GPR_RW_1 As New stRegisterList("gpr_rw_1", &HB2, 0, 7)
        Public PREVENT_OTP_READ As New stRegisterList("prevent_otp_read", &HB2, 7, 1)
        ''' <summary>
        ''' Every bit of 0xB3 is its own one-bit entry, and they are declared from bit 0 to bit 7 in
        ''' order.
        ''' </summary>
        Public CML_STATUS_CLEAR As New stRegisterList("cml_status_clear", &HB3, 0, 1)
        Public VOUT_STATUS_CLEAR As New stRegisterList("vout_status_clear", &HB3, 1, 1)
        Public IOUT_STATUS_CLEAR As New stRegisterList("iout_status_clear", &HB3, 2, 1)
        Public INPUT_STATUS_CLEAR As New stRegisterList("input_status_clear", &HB3, 3, 1)
        Public MFR_STATUS_CLEAR As New stRegisterList("mfr_status_clear", &HB3, 4, 1)
        Public TEMP_STATUS_CLEAR As New stRegisterList("temp_status_clear", &HB3, 5, 1)
        Public STATUS_CLEAR As New stRegisterList("status_clear", &HB3, 6, 1)
        Public CLEAR_STICKY_CODES As New stRegisterList("clear_sticky_codes", &HB3, 7, 1)
        Public COUNTER_OFFSET_REG As New stRegisterList("counter_offset_reg", &HB4, 0, 8)
        Public GPR_RW_3 As New stRegisterList("gpr_rw_3", &HB5, 0, 7)
        Public SCAN_MODE_EN As New stRegisterList("scan_mode_en", &HB5, 7, 1)
        Public GPR_RW_4 As New stRegisterList("gpr_rw_4", &HB6, 0, 6)
        Public TEST_RST_IS_NULL As New stRegisterList("test_rst_is_null", &HB6, 6, 1)
        Public FORCE_OTP_LOADED As New stRegisterList("force_otp_loaded", &HB6, 7, 1)
        Public ANALOG_TEST_CTRL As New stRegisterList("analog_test_ctrl", &HB7, 0, 8)
        ''' <summary>
        ''' 0xB8 splits 1 + 4 + 3: bit 0, bits 1-4 and bits 5-7.
        ''' </summary>
        Public MISC_ADC_FREEZE As New stRegisterList("misc_adc_freeze", &HB8, 0, 1)
        Public GPR_RW_5 As New stRegisterList("gpr_rw_5", &HB8, 1, 4)
        Public MISC_ADC_SEL As New stRegisterList("misc_adc_sel", &HB8, 5, 3)
        Public GPR_RW_6 As New stRegisterList("gpr_rw_6", &HB9, 0, 6)
        Public FILTER_STG1_BYPASS As New stRegisterList("filter_stg1_bypass", &HB9, 6, 1)
        Public FILTER_STG2_BYPASS As New stRegisterList("filter_stg2_bypass", &HB9, 7, 1)
        Public IR_LOCK As New stRegisterList("ir_lock", &HBA, 7, 1)
        Public RW_FPGA1 As New stRegisterList("rw_fpga1", &HBB, 0, 8)
        Public RW_FPGA2 As New stRegisterList("rw_fpga2", &HBC, 0, 8)
        Public RW_FPGA3 As New stRegisterList("rw_fpga3", &HBD, 0, 8)
        Public RW_FPGA4 As New stRegisterList("rw_fpga4", &HBE, 0, 8)
        Public RW_FPGA5 As New stRegisterList("rw_fpga5", &HBF, 0, 8)
        Public RW_FPGA6 As New stRegisterList("rw_fpga6", &HC0, 0, 8)
        Public RW_FPGA7 As New stRegisterList("rw_fpga7", &HC1, 0, 8)
        Public RW_FPGA8 As New stRegisterList("rw_fpga8", &HC2, 0, 8)
        ''' <summary>
        ''' This is another jump back into the user band, to 0x44-0x48. By address it sits just
        ''' before the 0x49-0x4D group declared earlier.
        ''' </summary>
        Public IOUT_OC_FAULT_LIMIT_HIGH As New stRegisterList("iout_oc_fault_limit_high", &H44, 0, 8)
        Public IOUT_OC_FAULT_LIMIT_LOW As New stRegisterList("iout_oc_fault_limit_low", &H45, 0, 8)
        Public IOUT_OC_FAULT_RESPONSE As New stRegisterList("iout_oc_fault_response", &H46, 0, 8)
        Public IOUT_OC_WARN_LIMIT_HIGH As New stRegisterList("iout_oc_warn_limit_high", &H47, 0, 8)
        Public IOUT_OC_WARN_LIMIT_LOW As New stRegisterList("iout_oc_warn_limit_low", &H48, 0, 8)
        Public VIN_UV_WARN_LIMIT_HIGH As New stRegisterList("vin_uv_warn_limit_high", &H51, 0, 8)
        Public VIN_UV_WARN_LIMIT_LOW As New stRegisterList("vin_uv_warn_limit_low", &H52, 0, 8)
        ''' <summary>
        ''' 0x3A through 0x43 are whole-byte entries at consecutive addresses.
        ''' </summary>
        Public VOUT_OV_FAULT_LIMIT_HIGH As New stRegisterList("vout_ov_fault_limit_high", &H3A, 0, 8)
        Public VOUT_OV_FAULT_LIMIT_LOW As New stRegisterList("vout_ov_fault_limit_low", &H3B, 0, 8)
        Public VOUT_OV_FAULT_RESPONSE As New stRegisterList("vout_ov_fault_response", &H3C, 0, 8)
        Public VOUT_OV_WARN_LIMIT_HIGH As New stRegisterList("vout_ov_warn_limit_high", &H3D, 0, 8)
        Public VOUT_OV_WARN_LIMIT_LOW As New stRegisterList("vout_ov_warn_limit_low", &H3E, 0, 8)
        Public VOUT_UV_WARN_LIMIT_HIGH As New stRegisterList("vout_uv_warn_limit_high", &H3F, 0, 8)
        Public VOUT_UV_WARN_LIMIT_LOW As New stRegisterList("vout_uv_warn_limit_low", &H40, 0, 8)
        Public VOUT_UV_FAULT_LIMIT_HIGH As New stRegisterList("vout_uv_fault_limit_high", &H41, 0, 8)
        Public VOUT_UV_FAULT_LIMIT_LOW As New stRegisterList("vout_uv_fault_limit_low", &H42, 0, 8)
        Public VOUT_UV_FAULT_RESPONSE As New stRegisterList("vout_uv_fault_response", &H43, 0, 8)
        ''' <summary>
        ''' FCCM and PMBUS_ADDRESS share 0x20 as bit 0 and bits 1-7. AOT_CS_DISABLE and I2C_ADDRESS
        ''' split 0x21 the same way.
        ''' </summary>
        Public FCCM As New stRegisterList("fccm", &H20, 0, 1)
        Public AOT_CS_DISABLE As New stRegisterList("aot_cs_disable", &H21, 0, 1)


        Public AOT_EXIT_DLY As New stRegisterList("aot_exit_dly", &H6D, 0, 3)
        ''' <summary>
        ''' In every _HIGH/_LOW pair in this list, the _HIGH entry sits one address below its _LOW
        ''' partner, as with 0x32 and 0x33 here.
        ''' </summary>
        Public FREQUENCY_SWITCH_HIGH As New stRegisterList("frequency_switch_high", &H32, 0, 8)
        Public FREQUENCY_SWITCH_LOW As New stRegisterList("frequency_switch_low", &H33, 0, 8)
        Public PMBUS_ADDRESS As New stRegisterList("pmbus_address", &H20, 1, 7)
        Public I2C_ADDRESS As New stRegisterList("i2c_address", &H21, 1, 7)
        ''' <summary>
        ''' 0x6E splits 2 + 2 + 4: the two delay selects, then SLOPE_5V_HIGH at bits 4-7. 0x72
        ''' splits 1 + 1 + 6: the two filter selects, then RDSON_TC.
        ''' </summary>
        Public I2C_SCL_DLY_SEL As New stRegisterList("i2c_scl_dly_sel", &H6E, 0, 2)
        Public I2C_SDA_DLY_SEL As New stRegisterList("i2c_sda_dly_sel", &H6E, 2, 2)
        Public I2C_SCL_FILT_SEL As New stRegisterList("i2c_scl_filt_sel", &H72, 0, 1)
        Public I2C_SDA_FILT_SEL As New stRegisterList("i2c_sda_filt_sel", &H72, 1, 1)
        ''' <summary>
        ''' SLOPE_5V_HIGH and SLOPE_5V_LOW at 0x6E/0x6F repeat the 4 + 8 split of TM_SLOPE_5V_HIGH
        ''' and TM_SLOPE_5V_LOW at 0x17/0x18. This pair lies in the user band rather than the trim
        ''' band.
        ''' </summary>
        Public SLOPE_5V_HIGH As New stRegisterList("slope_5v_high", &H6E, 4, 4)
        Public SLOPE_5V_LOW As New stRegisterList("slope_5v_low", &H6F, 0, 8)
        Public RDSON_TC As New stRegisterList("rdson_tc", &H72, 2, 6)
        Public IOUT_CAL_OFFSET_HIGH As New stRegisterList("iout_cal_offset_high", &H38, 0, 8)
        Public IOUT_CAL_OFFSET_LOW As New stRegisterList("iout_cal_offset_low", &H39, 0, 8)
        Public MASK_CML_STATUS As New stRegisterList("mask_cml_status", &H68, 0, 8)
        Public MASK_INPUT_STATUS As New stRegisterList("mask_input_status", &H69, 0, 8)
        Public MASK_IOUT_STATUS As New stRegisterList("mask_iout_status", &H6A, 0, 8)
        Public MASK_TEMP_STATUS As New stRegisterList("mask_temp_status", &H6B, 0, 8)
        Public MASK_VOUT_STATUS As New stRegisterList("mask_vout_status", &H6C, 0, 8)
        Public MFR_TPGDLY_HIGH As New stRegisterList("mfr_tpgdly_high", &H62, 0, 8)
        Public MFR_TPGDLY_LOW As New stRegisterList("mfr_tpgdly_low", &H63, 0, 8)
        Public MFR_ID_HIGH As New stRegisterList("mfr_id_high", &H64, 0, 8)
        Public MFR_ID_LOW As New stRegisterList("mfr_id_low", &H65, 0, 8)
        Public MFR_MODEL As New stRegisterList("mfr_model", &H66, 0, 8)
        Public MFR_REVISION As New stRegisterList("mfr_revision", &H67, 0, 8)
        Public OPERATION As New stRegisterList("operation", &H22, 0, 8)
        Public ON_OFF_CONFIG As New stRegisterList("on_off_config", &H23, 0, 8)
        ''' <summary>
        ''' Its address, 0x1D, is in the trim band by the bounds below, even though it is declared
        ''' with the user entries. It fills bits 1-7 beside GPR_TRIM_18.
        ''' </summary>
        Public CURRENT_MAX As New stRegisterList("current_max", &H1D, 1, 7)
        ''' <summary>
        ''' Fills the one bit, bit 5, left between the other 0x80 entries.
        ''' </summary>
        Public LOW_POWER_ON_ENABLE As New stRegisterList("low_power_on_enable", &H80, 5, 1)
        Public POWER_GOOD_ON_HIGH As New stRegisterList("power_good_on_high", &H53, 0, 8)
        Public POWER_GOOD_ON_LOW As New stRegisterList("power_good_on_low", &H54, 0, 8)
        Public POWER_GOOD_OFF_HIGH As New stRegisterList("power_good_off_high", &H55, 0, 8)
        Public POWER_GOOD_OFF_LOW As New stRegisterList("power_good_off_low", &H56, 0, 8)
        Public TOFF_DELAY_HIGH As New stRegisterList("toff_delay_high", &H5E, 0, 8)
        Public TOFF_DELAY_LOW As New stRegisterList("toff_delay_low", &H5F, 0, 8)
        Public TOFF_FALL_HIGH As New stRegisterList("toff_fall_high", &H60, 0, 8)
        Public TOFF_FALL_LOW As New stRegisterList("toff_fall_low", &H61, 0, 8)
        Public TON_DELAY_HIGH As New stRegisterList("ton_delay_high", &H57, 0, 8)
        Public TON_DELAY_LOW As New stRegisterList("ton_delay_low", &H58, 0, 8)
        Public TON_RISE_HIGH As New stRegisterList("ton_rise_high", &H59, 0, 8)
        Public TON_RISE_LOW As New stRegisterList("ton_rise_low", &H5A, 0, 8)
        Public TON_MAX_FAULT_LIMIT_HIGH As New stRegisterList("ton_max_fault_limit_high", &H5B, 0, 8)
        Public TON_MAX_FAULT_LIMIT_LOW As New stRegisterList("ton_max_fault_limit_low", &H5C, 0, 8)
        Public TON_MAX_FAULT_RESPONSE As New stRegisterList("ton_max_fault_response", &H5D, 0, 8)
        Public VIN_OFF_HIGH As New stRegisterList("vin_off_high", &H36, 0, 8)
        Public VIN_OFF_LOW As New stRegisterList("vin_off_low", &H37, 0, 8)
        Public VIN_ON_HIGH As New stRegisterList("vin_on_high", &H34, 0, 8)
        Public VIN_ON_LOW As New stRegisterList("vin_on_low", &H35, 0, 8)
        Public VIN_OV_FAULT_LIMIT_HIGH As New stRegisterList("vin_ov_fault_limit_high", &H4E, 0, 8)
        Public VIN_OV_FAULT_LIMIT_LOW As New stRegisterList("vin_ov_fault_limit_low", &H4F, 0, 8)
        Public VIN_OV_FAULT_RESPONSE As New stRegisterList("vin_ov_fault_response", &H50, 0, 8)
        ''' <summary>
        ''' Completes 0x6D, taking bits 3-4 between AOT_EXIT_DLY and OCP_CLEAR_CYCLES.
        ''' </summary>
        Public ZERO_DELAY_START_VALUE As New stRegisterList("zero_delay_start_value", &H6D, 3, 2)
        Public VIDDAC_POLE As New stRegisterList("viddac_pole", &H70, 0, 8)
        Public VOUT_HIGH As New stRegisterList("vout_high", &H24, 0, 8)
        Public VOUT_LOW As New stRegisterList("vout_low", &H25, 0, 8)
        Public VOUT_MARGIN_HIGH_HIGH As New stRegisterList("vout_margin_high_high", &H2A, 0, 8)
        Public VOUT_MARGIN_HIGH_LOW As New stRegisterList("vout_margin_high_low", &H2B, 0, 8)
        Public VOUT_MARGIN_LOW_HIGH As New stRegisterList("vout_margin_low_high", &H2C, 0, 8)
        Public VOUT_MARGIN_LOW_LOW As New stRegisterList("vout_margin_low_low", &H2D, 0, 8)
        Public VOUT_MAX_HIGH As New stRegisterList("vout_max_high", &H28, 0, 8)
        Public VOUT_MAX_LOW As New stRegisterList("vout_max_low", &H29, 0, 8)
        Public VOUT_OFFSET As New stRegisterList("vout_offset", &H71, 0, 8)
        Public VOUT_SCALE_LOOP_HIGH As New stRegisterList("vout_scale_loop_high", &H30, 0, 8)
        Public VOUT_SCALE_LOOP_LOW As New stRegisterList("vout_scale_loop_low", &H31, 0, 8)
        Public VOUT_TRANSITION_RATE_HIGH As New stRegisterList("vout_transition_rate_high", &H2E, 0, 8)
        Public VOUT_TRANSITION_RATE_LOW As New stRegisterList("vout_transition_rate_low", &H2F, 0, 8)
        Public VOUT_TRIM_HIGH As New stRegisterList("vout_trim_high", &H26, 0, 8)
        Public VOUT_TRIM_LOW As New stRegisterList("vout_trim_low", &H27, 0, 8)

        '==========================================================================================
        ' MTP Register definitions
        '==========================================================================================

        'MTP Blocks	
        Public MtpTrimStart As Integer = 0
        ''' <summary>
        ''' Band bounds are inclusive byte addresses. The trim band runs from 0x00 to 0x1F, which is
        ''' 32 addresses, and every one of its 256 bits has a named entry above.
        ''' </summary>
        Public MtpTrimEnd As Integer = &H1F
        ''' <summary>
        ''' The user band begins straight after the trim band. It ends at 0x72, the highest address
        ''' of the last user entries (RDSON_TC and the two filter selects).
        ''' </summary>
        Public MtpUserStart As Integer = &H20
        Public MtpUserEnd As Integer = &H72
        ''' <summary>
        ''' No entry uses 0x73 through 0x7F, so those addresses fall in no band.
        ''' </summary>
        Public MtpMfrStart As Integer = &H80
        Public MtpMfrEnd As Integer = &H82

        ''' <summary>
        ''' No entry uses 0x83 through 0x8F, the gap between the manufacturer and read-only bands.
        ''' </summary>
        Public MtpReadOnlyStart As Integer = &H90
        Public MtpReadOnlyEnd As Integer = &HA5

        ''' <summary>
        ''' No entry uses 0xA6 through 0xAF, the gap before the read-write band.
        ''' </summary>
        Public MtpReadWriteStart As Integer = &HB0
        Public MtpReadWriteEnd As Integer = &HC2

        'Sizing Constants
        Public MtpTrimLength As Integer = MtpTrimEnd + 1
        ''' <summary>
        ''' The length is the inclusive span: 0x72 - 0x20 + 1 = 114 - 32 + 1 = 83. MtpTrimLength,
        ''' just above, leaves out the start and equals its span only while MtpTrimStart is 0. These
        ''' lengths are computed once, when the instance is built after the bounds have initialized,
        ''' so assigning a bound later leaves its length unchanged.
        ''' </summary>
        Public MtpUserLength As Integer = MtpUserEnd - MtpUserStart + 1
        ''' <summary>
        ''' 0x82 - 0x80 + 1 = 130 - 128 + 1 = 3 addresses.
        ''' </summary>
        Public MtpMfrLength As Integer = MtpMfrEnd - MtpMfrStart + 1
        ''' <summary>
        ''' 0xA5 - 0x90 + 1 = 165 - 144 + 1 = 22 addresses.
        ''' </summary>
        Public MtpReadOnlyLength As Integer = MtpReadOnlyEnd - MtpReadOnlyStart + 1
        ''' <summary>
        ''' 0xC2 - 0xB0 + 1 = 194 - 176 + 1 = 19 addresses.
        ''' </summary>
        Public MtpReadWriteLength As Integer = MtpReadWriteEnd - MtpReadWriteStart + 1

    End Class

End Module
