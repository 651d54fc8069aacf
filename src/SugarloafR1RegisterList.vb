''' <summary>
''' Register map of the SugarloafR1 chips: 3072 byte addresses (pages 0-&amp;HB, 256 bytes each), 16-bit
''' registers at even addresses, high byte at address + 1. Offset counts from bit 15 of the word, as
''' GetWordRegisterValue reads it. Fields come from SugarloafR1RegDesigner (address, offset, width as listed);
''' L?_CMD_ fields are PMBus images at (loop + 1) * &amp;H400 + &amp;H200 + 2 * code.
''' </summary>
Module SugarloafR1RegisterList
''' <summary>
''' The one shared instance of the register class. It is a module field created with New, so it is
''' built when the module is first used. Every caller that names SugarloafR1 reads and changes the
''' same descriptors, bounds, Mask and isOTP. Assigning a new instance here would rebuild isOTP and
''' leave behind any changes made to the old object's public fields.
''' </summary>
Public SugarloafR1 As New SugarloafR1RegisterClass()
''' <summary>
''' Holds one stRegisterList per field, each built from a name string, a byte address, a bit offset
''' and a width. Loop fields come in pairs whose addresses differ by exactly &amp;H400 (L0_KP at
''' &amp;H426, L1_KP at &amp;H826) and whose name strings are identical. Code that must tell the
''' loops apart therefore has to use the member or the address, not the name. Field initializers run
''' before the body of Sub New, so every descriptor and Mask exist before isOTP is built.
''' </summary>
Public Class SugarloafR1RegisterClass
    ' Block bounds are byte addresses. Trim blocks are the spans below the first configuration
    ' register of the common page and of each loop page; the PMBus images fill &H600-&H7FF and &HA00-&HBFF.
    Public ComTrimStart As Integer = &H8
    ''' <summary>
    ''' Inclusive end: &amp;H8 through &amp;H2F is 40 bytes, or 20 words, and the next word,
    ''' &amp;H30, holds the I2C and PMBus device addresses. The isOTP row that starts at &amp;H8
    ''' runs on past this end to &amp;H83, so the common trim and user spans are counted there as
    ''' one run.
    ''' </summary>
    Public ComTrimEnd As Integer = &H2F
    ''' <summary>
    ''' The loop 0 trim span &amp;H400-&amp;H41F is 32 bytes, and the first loop 0 configuration
    ''' word, &amp;H420, follows at once.
    ''' </summary>
    Public L0_TrimStart As Integer = &H400
    ''' <summary>
    ''' Inclusive end. L0_AUTO_PS_MODE, L0_ERR_LTH and the other &amp;H420 fields begin one byte
    ''' later, so raising this end would make the trim span cover bytes that configuration fields
    ''' use.
    ''' </summary>
    Public L0_TrimEnd As Integer = &H41F
    ''' <summary>
    ''' Loop 0 PMBus image: command code c sits at &amp;H600 + 2 * c. Code 0 (PAGE) is &amp;H600 and
    ''' code &amp;H21 (VOUT_COMMAND) is &amp;H600 + &amp;H42 = &amp;H642, as the L0_CMD_ fields
    ''' below show.
    ''' </summary>
    Public L0_PMBusStart As Integer = &H600
    ''' <summary>
    ''' Inclusive end. The last word, for code &amp;HFF, starts at &amp;H600 + &amp;H1FE =
    ''' &amp;H7FE, and its second byte is &amp;H7FF, so the image holds 256 words.
    ''' </summary>
    Public L0_PMBusEnd As Integer = &H7FF
    ''' <summary>
    ''' Every loop 1 bound is its loop 0 bound plus &amp;H400, the same step that each L1_ field
    ''' keeps against its L0_ twin.
    ''' </summary>
    Public L1_TrimStart As Integer = &H800
    Public L1_TrimEnd As Integer = &H81F
    ''' <summary>
    ''' Loop 1 command code c sits at &amp;HA00 + 2 * c; &amp;HA00 + &amp;H42 = &amp;HA42 is the
    ''' address declared for L1_CMD_VOUT_COMMAND.
    ''' </summary>
    Public L1_PMBusStart As Integer = &HA00
    Public L1_PMBusEnd As Integer = &HBFF

    ''' <summary>
    ''' &amp;H36 is shared by three fields: SVI_LOCAL_ADDR_MAP at offset 0, this field at offsets
    ''' 1-7 and AVS_TIMEOUT_VALUE at 8-15. No bit of the word is spare, so widening any of the three
    ''' would make two fields overlap. Seven bits give raw values 0-127.
    ''' </summary>
    Public AVS_IDLE_ENTER_DELAY As New stRegisterList("avs_idle_enter_delay", &H36, 1, 7)
    ''' <summary>
    ''' Eight bits at offsets 8-15, raw range 0-255; SVI_TIMEOUT_VALUE has the same offset and width
    ''' at &amp;H3C.
    ''' </summary>
    Public AVS_TIMEOUT_VALUE As New stRegisterList("avs_timeout_value", &H36, 8, 8)
    ''' <summary>
    ''' &amp;H38 is full: offsets 0, 1, 2-3, 4-7, 8-11 and 12-15 go, in that order, to the six AVS
    ''' fields declared from here.
    ''' </summary>
    Public AVS_ALERT_REQ_DISABLE As New stRegisterList("avs_alert_req_disable", &H38, 0, 1)
    Public AVS2PMB_UPDATE_MODE As New stRegisterList("avs2pmb_update_mode", &H38, 1, 1)
    Public AVS_IOUT_BW As New stRegisterList("avs_iout_bw", &H38, 2, 2)
    ''' <summary>
    ''' Four bits at offsets 4-7 of &amp;H38, values 0-15.
    ''' </summary>
    Public AVSBUS_VERSION As New stRegisterList("avsbus_version", &H38, 4, 4)
    ''' <summary>
    ''' The two local address fields split the upper offsets of &amp;H38 into nibbles, 8-11 and
    ''' 12-15, each holding 0-15.
    ''' </summary>
    Public AVS_LOCAL_ADDR_1 As New stRegisterList("avs_local_addr_1", &H38, 8, 4)
    Public AVS_LOCAL_ADDR_2 As New stRegisterList("avs_local_addr_2", &H38, 12, 4)
    ''' <summary>
    ''' &amp;H3A holds ten fields spread through this list: VDDIO select at 0-1, the data half-drive
    ''' enable at 3, TCO delay mode at 4, the three pull-up enables at 5-7, and then glitch eater,
    ''' pad output mode, delay skew and filter corner at 8-9, 10-11, 12-13 and 14-15. Offset 2 is
    ''' the only unused bit.
    ''' </summary>
    Public AVS_VDDIO_SEL As New stRegisterList("avs_vddio_sel", &H3A, 0, 2)
    ''' <summary>
    ''' &amp;H46 packs four one-bit LVT threshold flags at offsets 0-3 (I2C, AVS, enable,
    ''' enable-to-PWROK) and the two loop pulse-count fields at 12-13 and 14-15. Offsets 4-11 carry
    ''' no field.
    ''' </summary>
    Public LVT_THRESH_AVS As New stRegisterList("lvt_thresh_avs", &H46, 1, 1)
    ''' <summary>
    ''' &amp;H32 is fully used. LANLETRA_ACK_SUPPORTED takes 0, this flag 1, personality 2-3, and
    ''' the two warn sources 4-5 and 6-7. LVT_THRESH_OTHERS, ALLOW_MERGE and OVER_TEMP_HYS take 8, 9
    ''' and 10, and PACKAGE_CONFIG takes 11-15.
    ''' </summary>
    Public NVIDIA_VID_RESOLUTION As New stRegisterList("nvidia_vid_resolution", &H32, 1, 1)
    Public DEVICE_PERSONALITY As New stRegisterList("device_personality", &H32, 2, 2)
    Public WARN1_SRC_SEL As New stRegisterList("warn1_src_sel", &H32, 4, 2)
    Public WARN2_SRC_SEL As New stRegisterList("warn2_src_sel", &H32, 6, 2)
    ''' <summary>
    ''' Five bits at offsets 11-15, raw range 0-31. It ends exactly at the sixteenth bit; no field
    ''' in this class has an offset plus width above 16.
    ''' </summary>
    Public PACKAGE_CONFIG As New stRegisterList("package_config", &H32, 11, 5)
    ''' <summary>
    ''' The two assert durations take offsets 0-3 and 4-7 of &amp;H3C, values 0-15 each, leaving
    ''' 8-15 to SVI_TIMEOUT_VALUE.
    ''' </summary>
    Public WARN1_ASSERT_DURATION As New stRegisterList("warn1_assert_duration", &H3C, 0, 4)
    Public WARN2_ASSERT_DURATION As New stRegisterList("warn2_assert_duration", &H3C, 4, 4)
    ''' <summary>
    ''' &amp;H3E gathers device-wide enables. VIN_DIV_MODE takes 4, EN_IOUT_OC_ON_CAT_FAULT 5,
    ''' VCPU_HIGH_RELEASE_EN 6, GLOBAL_FAULT_EN 7 and ENABLE_POC_FLAG 8. DISABLE_OUTPUT takes 10-11,
    ''' the two UV enables 12 and 13, and FIXED_OVP_THRESH 14-15. Offsets 0-3 and 9 are unused.
    ''' </summary>
    Public VIN_DIV_MODE As New stRegisterList("vin_div_mode", &H3E, 4, 1)
    ''' <summary>
    ''' Two bits at offsets 10-11, so four codes, 0-3, rather than a single on/off flag.
    ''' </summary>
    Public DISABLE_OUTPUT As New stRegisterList("disable_output", &H3E, 10, 2)
    Public LVT_THRESH_ENABLE As New stRegisterList("lvt_thresh_enable", &H46, 2, 1)
    Public LVT_THRESH_EN2_PWROK As New stRegisterList("lvt_thresh_en2_pwrok", &H46, 3, 1)
    ''' <summary>
    ''' &amp;H48 holds both loops' phase counts. Loop 1 uses offsets 2 and 3-7, loop 2 uses 11 and
    ''' 12-15, so loop 1's max field has five bits (0-31) and loop 2's has four (0-15). Offsets 0-1
    ''' and 8-10 are unused.
    ''' </summary>
    Public LOOP_1_PHASE_ACTIVE_PS1 As New stRegisterList("loop_1_phase_active_ps1", &H48, 2, 1)
    Public LOOP_1_PHASE_ACTIVE_MAX As New stRegisterList("loop_1_phase_active_max", &H48, 3, 5)
    Public LOOP_2_PHASE_ACTIVE_PS1 As New stRegisterList("loop_2_phase_active_ps1", &H48, 11, 1)
    Public LOOP_2_PHASE_ACTIVE_MAX As New stRegisterList("loop_2_phase_active_max", &H48, 12, 4)
    ''' <summary>
    ''' Per-phase gains are laid out two to a word from &amp;H4E. Phase n lives at &amp;H4E + 2 *
    ''' ((n - 1) \ 2), with odd phases at offset 2 and even phases at offset 10, each six bits
    ''' (0-63). For phase 9: (9 - 1) \ 2 = 4, so the address is &amp;H4E + 8 = &amp;H56 at offset 2,
    ''' as declared below. Offsets 0-1 and 8-9 of each word stay free.
    ''' </summary>
    Public ISNS_GAIN_USER_PHASE_1 As New stRegisterList("isns_gain_user_phase_1", &H4E, 2, 6)
    Public ISNS_GAIN_USER_PHASE_2 As New stRegisterList("isns_gain_user_phase_2", &H4E, 10, 6)
    ''' <summary>
    ''' Phases 3 and 4 start the second word, &amp;H50, and the pattern continues one word per pair
    ''' up to phases 15 and 16 at &amp;H5C.
    ''' </summary>
    Public ISNS_GAIN_USER_PHASE_3 As New stRegisterList("isns_gain_user_phase_3", &H50, 2, 6)
    Public ISNS_GAIN_USER_PHASE_4 As New stRegisterList("isns_gain_user_phase_4", &H50, 10, 6)
    Public ISNS_GAIN_USER_PHASE_5 As New stRegisterList("isns_gain_user_phase_5", &H52, 2, 6)
    Public ISNS_GAIN_USER_PHASE_6 As New stRegisterList("isns_gain_user_phase_6", &H52, 10, 6)
    Public ISNS_GAIN_USER_PHASE_7 As New stRegisterList("isns_gain_user_phase_7", &H54, 2, 6)
    Public ISNS_GAIN_USER_PHASE_8 As New stRegisterList("isns_gain_user_phase_8", &H54, 10, 6)
    Public ISNS_GAIN_USER_PHASE_9 As New stRegisterList("isns_gain_user_phase_9", &H56, 2, 6)
    Public ISNS_GAIN_USER_PHASE_10 As New stRegisterList("isns_gain_user_phase_10", &H56, 10, 6)
    Public ISNS_GAIN_USER_PHASE_11 As New stRegisterList("isns_gain_user_phase_11", &H58, 2, 6)
    Public ISNS_GAIN_USER_PHASE_12 As New stRegisterList("isns_gain_user_phase_12", &H58, 10, 6)
    Public ISNS_GAIN_USER_PHASE_13 As New stRegisterList("isns_gain_user_phase_13", &H5A, 2, 6)
    Public ISNS_GAIN_USER_PHASE_14 As New stRegisterList("isns_gain_user_phase_14", &H5A, 10, 6)
    Public ISNS_GAIN_USER_PHASE_15 As New stRegisterList("isns_gain_user_phase_15", &H5C, 2, 6)
    ''' <summary>
    ''' Last gain word, &amp;H5C; the current-offset table starts at &amp;H5E, the next word, with
    ''' the same two-per-word layout.
    ''' </summary>
    Public ISNS_GAIN_USER_PHASE_16 As New stRegisterList("isns_gain_user_phase_16", &H5C, 10, 6)
    ''' <summary>
    ''' Offset 7 of &amp;H3E; with ENABLE_POC_FLAG at 8, these two flags straddle the middle of the
    ''' word.
    ''' </summary>
    Public GLOBAL_FAULT_EN As New stRegisterList("global_fault_en", &H3E, 7, 1)
    Public ENABLE_POC_FLAG As New stRegisterList("enable_poc_flag", &H3E, 8, 1)
    Public VAUX_UV_EN As New stRegisterList("vaux_uv_en", &H3E, 12, 1)
    Public VCC_UV_EN As New stRegisterList("vcc_uv_en", &H3E, 13, 1)
    ''' <summary>
    ''' &amp;HD0 lies in the read-write block, outside the &amp;H8-&amp;H83 run of isOTP. Unlike the
    ''' &amp;H3E enables it is listed beside, this byte is not counted as OTP.
    ''' </summary>
    Public VIN_UVP_EN As New stRegisterList("vin_uvp_en", &HD0, 11, 1)
    Public EN_IOUT_OC_ON_CAT_FAULT As New stRegisterList("en_iout_oc_on_cat_fault", &H3E, 5, 1)
    ''' <summary>
    ''' Offsets 4 and 5 of &amp;HD6 hold the two forced-warning flags. Like &amp;HD0, &amp;HD6 is
    ''' outside isOTP.
    ''' </summary>
    Public FORCE_IOUT_WARN1 As New stRegisterList("force_iout_warn1", &HD6, 4, 1)
    Public FORCE_IOUT_WARN2 As New stRegisterList("force_iout_warn2", &HD6, 5, 1)
    Public VCPU_HIGH_RELEASE_EN As New stRegisterList("vcpu_high_release_en", &H3E, 6, 1)
    ''' <summary>
    ''' Two bits at offsets 14-15 of &amp;H3E, four codes, closing the word after the UV enables at
    ''' 12 and 13.
    ''' </summary>
    Public FIXED_OVP_THRESH As New stRegisterList("fixed_ovp_thresh", &H3E, 14, 2)
    ''' <summary>
    ''' &amp;H42 holds BCC_TIME at 0-3, IMON_MAX_CODE at 5-7, FAST_PB_UPDATE at 8, TELEMETRY_BW at
    ''' 9-11, this flag at 12 and VRHOT_MODE at 13-15. Only offset 4 is unused.
    ''' </summary>
    Public DELAY_VRHOT As New stRegisterList("delay_vrhot", &H42, 12, 1)
    Public VRHOT_MODE As New stRegisterList("vrhot_mode", &H42, 13, 3)
    ''' <summary>
    ''' &amp;H40 is split into two byte-wide thresholds, this one at offsets 0-7 and VAUX_UV_LTH at
    ''' 8-15, each 0-255. The class itself stores no rule tying the two values together.
    ''' </summary>
    Public VAUX_UV_HTH As New stRegisterList("vaux_uv_hth", &H40, 0, 8)
    Public VAUX_UV_LTH As New stRegisterList("vaux_uv_lth", &H40, 8, 8)
    ''' <summary>
    ''' Whole word at &amp;H7A, 0-65535, shared with no other field.
    ''' </summary>
    Public GPR_CUSTOMER As New stRegisterList("gpr_customer", &H7A, 0, 16)
    ''' <summary>
    ''' Offset 0 of &amp;H46, beside the AVS threshold flag at offset 1.
    ''' </summary>
    Public LVT_THRESH_I2C As New stRegisterList("lvt_thresh_i2c", &H46, 0, 1)
    ''' <summary>
    ''' The I2C and PMBus addresses share &amp;H30 as two seven-bit fields, at offsets 1-7 and 9-15,
    ''' with values 0-127. The single bits at 0 and 8 belong to AVS_CLK_HALF_DRV_EN and
    ''' AUTO_LOW_POWER_EN, declared near the end of the class.
    ''' </summary>
    Public I2C_DEVICE_ADDR As New stRegisterList("i2c_device_addr", &H30, 1, 7)
    Public PMB_DEVICE_ADDR As New stRegisterList("pmb_device_addr", &H30, 9, 7)
    ''' <summary>
    ''' Offsets 0-7 of &amp;H34: the two-bit deglitch enables take 0-1 and 2-3, then these four I2C
    ''' flags take 4, 5, 6 and 7.
    ''' </summary>
    Public I2C_REDUCED_DELAY As New stRegisterList("i2c_reduced_delay", &H34, 4, 1)
    Public I2C_ADD_DOUT_HOLD As New stRegisterList("i2c_add_dout_hold", &H34, 5, 1)
    Public I2C_ADD_DIN_HOLD As New stRegisterList("i2c_add_din_hold", &H34, 6, 1)
    Public I2C_USE_ADDR_OFFSET As New stRegisterList("i2c_use_addr_offset", &H34, 7, 1)
    ''' <summary>
    ''' PMBus flags start at offset 10 of &amp;H34. Offsets 8-9 carry no field, and PMB_PEC_MODE
    ''' takes the last two bits, 14-15.
    ''' </summary>
    Public PMB_NO_CML_ON_BUS_SCAN As New stRegisterList("pmb_no_cml_on_bus_scan", &H34, 10, 1)
    Public PMB_PAGE_PLUS_LATCH_NEW_PAGE As New stRegisterList("pmb_page_plus_latch_new_page", &H34, 11, 1)
    Public PMB_TIMEOUT_DISABLE As New stRegisterList("pmb_timeout_disable", &H34, 12, 1)
    Public PMB_SALERT_DISABLE As New stRegisterList("pmb_salert_disable", &H34, 13, 1)
    Public PMB_PEC_MODE As New stRegisterList("pmb_pec_mode", &H34, 14, 2)
    ''' <summary>
    ''' Six full words, &amp;H6E through &amp;H78, two bytes apart. They lie in the common user span
    ''' and so are in isOTP. The similarly named L0_CMD_MFR_ and USER_DATA fields live in the PMBus
    ''' images at other addresses.
    ''' </summary>
    Public PMB_MFR_ID As New stRegisterList("pmb_mfr_id", &H6E, 0, 16)
    Public PMB_MFR_DATE As New stRegisterList("pmb_mfr_date", &H70, 0, 16)
    Public PMB_MFR_MODEL As New stRegisterList("pmb_mfr_model", &H72, 0, 16)
    Public PMB_MFR_REVISION As New stRegisterList("pmb_mfr_revision", &H74, 0, 16)
    Public PMB_USER_DATA_00 As New stRegisterList("pmb_user_data_00", &H76, 0, 16)
    Public PMB_USER_DATA_01 As New stRegisterList("pmb_user_data_01", &H78, 0, 16)
    ''' <summary>
    ''' &amp;HE6 carries PCI_SELECT at offsets 9-11 and the lock bits at 13, 14 (DEBUG_LOCK) and 15
    ''' (TRIM_LOCK). This word is in the read-write block and outside isOTP.
    ''' </summary>
    Public I2C_PMB_ADDR_LOCK As New stRegisterList("i2c_pmb_addr_lock", &HE6, 13, 1)
    ''' <summary>
    ''' Current offsets follow the gain layout: phase n sits at &amp;H5E + 2 * ((n - 1) \ 2), odd
    ''' phases at offset 2 and even phases at offset 10, six bits each. For phase 16: (16 - 1) \ 2 =
    ''' 7, so &amp;H5E + 14 = &amp;H6C at offset 10.
    ''' </summary>
    Public PH1_CURRENT_OFFSET As New stRegisterList("ph1_current_offset", &H5E, 2, 6)
    Public PH2_CURRENT_OFFSET As New stRegisterList("ph2_current_offset", &H5E, 10, 6)
    Public PH3_CURRENT_OFFSET As New stRegisterList("ph3_current_offset", &H60, 2, 6)
    Public PH4_CURRENT_OFFSET As New stRegisterList("ph4_current_offset", &H60, 10, 6)
    Public PH5_CURRENT_OFFSET As New stRegisterList("ph5_current_offset", &H62, 2, 6)
    Public PH6_CURRENT_OFFSET As New stRegisterList("ph6_current_offset", &H62, 10, 6)
    Public PH7_CURRENT_OFFSET As New stRegisterList("ph7_current_offset", &H64, 2, 6)
    Public PH8_CURRENT_OFFSET As New stRegisterList("ph8_current_offset", &H64, 10, 6)
    Public PH9_CURRENT_OFFSET As New stRegisterList("ph9_current_offset", &H66, 2, 6)
    Public PH10_CURRENT_OFFSET As New stRegisterList("ph10_current_offset", &H66, 10, 6)
    Public PH11_CURRENT_OFFSET As New stRegisterList("ph11_current_offset", &H68, 2, 6)
    Public PH12_CURRENT_OFFSET As New stRegisterList("ph12_current_offset", &H68, 10, 6)
    Public PH13_CURRENT_OFFSET As New stRegisterList("ph13_current_offset", &H6A, 2, 6)
    Public PH14_CURRENT_OFFSET As New stRegisterList("ph14_current_offset", &H6A, 10, 6)
    Public PH15_CURRENT_OFFSET As New stRegisterList("ph15_current_offset", &H6C, 2, 6)
    Public PH16_CURRENT_OFFSET As New stRegisterList("ph16_current_offset", &H6C, 10, 6)
    ''' <summary>
    ''' &amp;HD2 holds the phase gate at offset 8 and the two loop selectors: L1 at 9-11 (0-7) and
    ''' L0 at 12-15 (0-15). Offsets 0-7 have no field.
    ''' </summary>
    Public PHASE_GATE As New stRegisterList("phase_gate", &HD2, 8, 1)
    Public L1_SELECT_PHASE As New stRegisterList("L1_select_phase", &HD2, 9, 3)
    Public L0_SELECT_PHASE As New stRegisterList("L0_select_phase", &HD2, 12, 4)
    Public DEBUG_LOCK As New stRegisterList("debug_lock", &HE6, 14, 1)
    ''' <summary>
    ''' Two-bit deglitch enables for SCL at offsets 0-1 and SDA at 2-3 of &amp;H34.
    ''' </summary>
    Public I2C_SCL_DEGLITCH_EN As New stRegisterList("i2c_scl_deglitch_en", &H34, 0, 2)
    Public I2C_SDA_DEGLITCH_EN As New stRegisterList("i2c_sda_deglitch_en", &H34, 2, 2)
    Public AVS_TCO_DELAY_MODE As New stRegisterList("avs_tco_delay_mode", &H3A, 4, 1)
    Public AVS_GLITCH_EATER_DEL As New stRegisterList("avs_glitch_eater_del", &H3A, 8, 2)
    Public AVS_DELAY_SKEW As New stRegisterList("avs_delay_skew", &H3A, 12, 2)
    Public AVS_FILTER_CORNER As New stRegisterList("avs_filter_corner", &H3A, 14, 2)
    ''' <summary>
    ''' Offsets 9 and 10 of &amp;H32, between LVT_THRESH_OTHERS at 8 and PACKAGE_CONFIG at 11-15.
    ''' </summary>
    Public ALLOW_MERGE As New stRegisterList("allow_merge", &H32, 9, 1)
    Public OVER_TEMP_HYS As New stRegisterList("over_temp_hys", &H32, 10, 1)
    Public FAST_PB_UPDATE As New stRegisterList("fast_pb_update", &H42, 8, 1)
    ''' <summary>
    ''' Phase thresholds and deltas are nibbles, 0-15 each. Loop 1 fills &amp;H4A and offsets 0-7 of
    ''' &amp;H4C, giving one threshold and five deltas. Loop 2 takes offsets 8-15 of &amp;H4C,
    ''' giving one threshold and one delta.
    ''' </summary>
    Public LOOP_1_PHASE1_THRESH As New stRegisterList("loop_1_phase1_thresh", &H4A, 0, 4)
    Public LOOP_1_PHASE2_DELTA As New stRegisterList("loop_1_phase2_delta", &H4A, 4, 4)
    Public LOOP_1_PHASE3_DELTA As New stRegisterList("loop_1_phase3_delta", &H4A, 8, 4)
    Public LOOP_1_PHASE4_DELTA As New stRegisterList("loop_1_phase4_delta", &H4A, 12, 4)
    Public LOOP_1_PHASE5_DELTA As New stRegisterList("loop_1_phase5_delta", &H4C, 0, 4)
    Public LOOP_1_PHASE6_DELTA As New stRegisterList("loop_1_phase6_delta", &H4C, 4, 4)
    Public LOOP_2_PHASE1_THRESH As New stRegisterList("loop_2_phase1_thresh", &H4C, 8, 4)
    Public LOOP_2_PHASE2_DELTA As New stRegisterList("loop_2_phase2_delta", &H4C, 12, 4)
    ''' <summary>
    ''' Four bits at offsets 0-3 of &amp;H42.
    ''' </summary>
    Public BCC_TIME As New stRegisterList("bcc_time", &H42, 0, 4)
    ''' <summary>
    ''' &amp;H44 holds a two-bit delay at offsets 2-3, the one-bit MOD1_8 enable at 7 and the
    ''' eight-bit MOD9PLUS field at 8-15. Offsets 0-1 and 4-6 are unused.
    ''' </summary>
    Public D2P_PWM_TRI_STATE_1SHOT_DEL As New stRegisterList("d2p_pwm_tri_state_1shot_del", &H44, 2, 2)
    Public D2P_PWM_EN_TRI_STATE_BOOST_MOD1_8 As New stRegisterList("d2p_pwm_en_tri_state_boost_mod1_8", &H44, 7, 1)
    Public D2P_PWM_EN_TRI_STATE_BOOST_MOD9PLUS As New stRegisterList("d2p_pwm_en_tri_state_boost_mod9plus", &H44, 8, 8)
    ''' <summary>
    ''' The loop pulse-count limits are two bits each, 0-3, at offsets 12-13 and 14-15 of &amp;H46.
    ''' </summary>
    Public LOOP_1_MAX_PULSE_CNT As New stRegisterList("loop_1_max_pulse_cnt", &H46, 12, 2)
    Public LOOP_2_MAX_PULSE_CNT As New stRegisterList("loop_2_max_pulse_cnt", &H46, 14, 2)
    ''' <summary>
    ''' &amp;H7E holds the VID max at offsets 0-7 and the min at 8-15. Standby sits alone at offsets
    ''' 8-15 of &amp;H80, leaving offsets 0-7 of &amp;H80 without a field.
    ''' </summary>
    Public NVIDIA_VID_MAX As New stRegisterList("nvidia_vid_max", &H7E, 0, 8)
    Public NVIDIA_VID_MIN As New stRegisterList("nvidia_vid_min", &H7E, 8, 8)
    Public NVIDIA_VID_STANDBY As New stRegisterList("nvidia_vid_standby", &H80, 8, 8)
    ''' <summary>
    ''' &amp;H7C holds EN_DELAY_MODE at 1-3 and EN_DELAY_TIME at 5-7, the write and read protect
    ''' modes at 10 and 11, and their two-bit sections at 12-13 and 14-15. Offsets 0, 4, 8 and 9 are
    ''' unused.
    ''' </summary>
    Public WRITE_PROTECT_MODE As New stRegisterList("write_protect_mode", &H7C, 10, 1)
    Public READ_PROTECT_MODE As New stRegisterList("read_protect_mode", &H7C, 11, 1)
    Public WRITE_PROTECT_SECTION As New stRegisterList("write_protect_section", &H7C, 12, 2)
    Public READ_PROTECT_SECTION As New stRegisterList("read_protect_section", &H7C, 14, 2)
    ''' <summary>
    ''' Full word at &amp;H82, the last word of the &amp;H8-&amp;H83 run that isOTP takes, so both
    ''' password bytes are counted as OTP.
    ''' </summary>
    Public USER_PASSWORD As New stRegisterList("user_password", &H82, 0, 16)
    Public EN_DELAY_MODE As New stRegisterList("EN_delay_mode", &H7C, 1, 3)
    Public EN_DELAY_TIME As New stRegisterList("EN_delay_time", &H7C, 5, 3)
    ''' <summary>
    ''' Three bits at offsets 5-7 of &amp;H42, just after BCC_TIME at 0-3.
    ''' </summary>
    Public IMON_MAX_CODE As New stRegisterList("imon_max_code", &H42, 5, 3)
    Public TELEMETRY_BW As New stRegisterList("telemetry_bw", &H42, 9, 3)
    Public PCI_SELECT As New stRegisterList("pci_select", &HE6, 9, 3)
    ''' <summary>
    ''' Offset 0 of &amp;H32.
    ''' </summary>
    Public LANLETRA_ACK_SUPPORTED As New stRegisterList("lanletra_ack_supported", &H32, 0, 1)
    ''' <summary>
    ''' Offset 0 of &amp;H36, the one bit left before AVS_IDLE_ENTER_DELAY at 1-7.
    ''' </summary>
    Public SVI_LOCAL_ADDR_MAP As New stRegisterList("svi_local_addr_map", &H36, 0, 1)
    Public AVS_DATA_HALF_DRV_EN As New stRegisterList("avs_data_half_drv_en", &H3A, 3, 1)
    Public AVS_CLK_PULLUP_EN As New stRegisterList("avs_clk_pullup_en", &H3A, 5, 1)
    Public AVS_MDATA_PULLUP_EN As New stRegisterList("avs_mdata_pullup_en", &H3A, 6, 1)
    Public AVS_SDATA_PULLUP_EN As New stRegisterList("avs_sdata_pullup_en", &H3A, 7, 1)
    Public AVS_PAD_OUTPUT_MODE As New stRegisterList("avs_pad_output_mode", &H3A, 10, 2)
    ''' <summary>
    ''' Offsets 8-15 of &amp;H3C, the same width as AVS_TIMEOUT_VALUE at &amp;H36.
    ''' </summary>
    Public SVI_TIMEOUT_VALUE As New stRegisterList("svi_timeout_value", &H3C, 8, 8)
    ''' <summary>
    ''' Start of the loop 0 configuration words at &amp;H420. The name string carries no loop
    ''' prefix, so this field and L1_ERR_LTH both report err_lth. &amp;H420 is full: AUTO_PS_MODE 0,
    ''' C_COMP_OVP_EN 1, C_COMP_UVP_EN 2, CLEAR_VID_DIRECT_ON_0V_VID 3, VID_DAC_HIGH_RES 4, LSPB_EN
    ''' 5, TSEN_FAULT_EN 6, TSEN_FAULT_RESPONSE 7, this field 8-11 and MIN_PULSE_WIDTH 12-15.
    ''' </summary>
    Public L0_ERR_LTH As New stRegisterList("err_lth", &H420, 8, 4)
    ''' <summary>
    ''' &amp;H42A holds DIODE_EMU_X2 at 0, DIODE_EMU_PW at 1-3, DIODE_EMU_THRESH at 5-7,
    ''' DE_OFF_TIME_ADJ at 8-11 and this field at 13-15. Offsets 4 and 12 are unused.
    ''' </summary>
    Public L0_FC_ENTRY_SLOPE_TH As New stRegisterList("fc_entry_slope_th", &H42A, 13, 3)
    ''' <summary>
    ''' &amp;H42C is full: shape at 0-2, P at 3-7, D at 8-11 and the entry error threshold at 12-15.
    ''' </summary>
    Public L0_FC_SHAPE As New stRegisterList("fc_shape", &H42C, 0, 3)
    Public L0_FC_P As New stRegisterList("fc_p", &H42C, 3, 5)
    Public L0_FC_D As New stRegisterList("fc_d", &H42C, 8, 4)
    Public L0_FC_ENTRY_ERR_TH As New stRegisterList("fc_entry_err_th", &H42C, 12, 4)
    ''' <summary>
    ''' &amp;H42E holds DVID_DELAY at 1-3, this field at 4-7 and the six-bit exit slope at 10-15
    ''' (0-63). Offsets 0, 8 and 9 have no field.
    ''' </summary>
    Public L0_FC_EXIT_ERR_TH As New stRegisterList("fc_exit_err_th", &H42E, 4, 4)
    Public L0_FC_EXIT_SLOPE_TH As New stRegisterList("fc_exit_slope_th", &H42E, 10, 6)
    ''' <summary>
    ''' &amp;H434 is used except at offset 8: LE_TH 0-3, this flag 4, DB_DURATION 5-7, BBRK_FREQ_TH
    ''' 9-11 and V_LIFT 12-15.
    ''' </summary>
    Public L0_DIODE_BRAKE As New stRegisterList("diode_brake", &H434, 4, 1)
    Public L0_DB_DURATION As New stRegisterList("db_duration", &H434, 5, 3)
    Public L0_BBRK_FREQ_TH As New stRegisterList("bbrk_freq_th", &H434, 9, 3)
    Public L0_V_LIFT As New stRegisterList("v_lift", &H434, 12, 4)
    ''' <summary>
    ''' &amp;H436 holds the limit flags at 0 and 1, NEVER_DECAY_DOWN at 5, DVID_BODY_BRAKE_DELAY at
    ''' 6-7, ALWAYS_DECAY_DOWN at 9 and VID_DECAY_MODE at 10. Offsets 2-4, 8 and 11-15 are unused.
    ''' </summary>
    Public L0_LIMIT_FC As New stRegisterList("limit_fc", &H436, 0, 1)
    Public L0_LIMIT_OVERSHOOT As New stRegisterList("limit_overshoot", &H436, 1, 1)
    ''' <summary>
    ''' Full words at &amp;H44C and &amp;H44E. The next word, &amp;H450, has no field, and isOTP's
    ''' loop 0 run stops at &amp;H44F and resumes at &amp;H452, skipping exactly that word.
    ''' </summary>
    Public L0_AVS_VOUT_VOLTAGE As New stRegisterList("avs_vout_voltage", &H44C, 0, 16)
    Public L0_AVS_TRANSITION_RATE As New stRegisterList("avs_transition_rate", &H44E, 0, 16)
    ''' <summary>
    ''' &amp;H452 splits into a one-bit resolution flag at offset 0 and a 15-bit mask at 1-15
    ''' (0-32767).
    ''' </summary>
    Public L0_AVS_CURRENT_READ_RES As New stRegisterList("avs_current_read_res", &H452, 0, 1)
    Public L0_AVS_ALERT_MASK As New stRegisterList("avs_alert_mask", &H452, 1, 15)
    ''' <summary>
    ''' &amp;H444 holds VMAX_VALUE at 0-3 and ICC_MAX at 6-15, a ten-bit value from 0 to 1023.
    ''' Offsets 4-5 are unused.
    ''' </summary>
    Public L0_VMAX_VALUE As New stRegisterList("vmax_value", &H444, 0, 4)
    ''' <summary>
    ''' &amp;H43A holds DUTYC_NOM at 4-7, the attenuation enable at 11 and ISNS_D_GAIN at 12-15.
    ''' Offsets 0-3 and 8-10 carry no field.
    ''' </summary>
    Public L0_DUTYC_NOM As New stRegisterList("dutyc_nom", &H43A, 4, 4)
    Public L0_ISNS_AFE_ATTENUATION_ENABLE As New stRegisterList("isns_afe_attenuation_enable", &H43A, 11, 1)
    Public L0_ISNS_D_GAIN As New stRegisterList("isns_d_gain", &H43A, 12, 4)
    ''' <summary>
    ''' &amp;H43C holds four nibble fields, 0-15 each, alternating a VAUX breakpoint and a gain: B1
    ''' at 0-3, GAIN1 at 4-7, B2 at 8-11 and GAIN2 at 12-15.
    ''' </summary>
    Public L0_VAUX_B1 As New stRegisterList("vaux_b1", &H43C, 0, 4)
    Public L0_ISNS_VAUX_GAIN1 As New stRegisterList("isns_vaux_gain1", &H43C, 4, 4)
    Public L0_VAUX_B2 As New stRegisterList("vaux_b2", &H43C, 8, 4)
    Public L0_ISNS_VAUX_GAIN2 As New stRegisterList("isns_vaux_gain2", &H43C, 12, 4)
    ''' <summary>
    ''' &amp;H440 holds ISYN_P at 1-3, ISYN_IG_WINDOW at 4-5, ISYN_I at 6-7, this field at 8-9,
    ''' PWM_NEG_DLY at 10-11 and PWM_POS_DLY at 13-15. Offsets 0 and 12 are unused.
    ''' </summary>
    Public L0_IOUT_CALC_METHOD As New stRegisterList("iout_calc_method", &H440, 8, 2)
    ''' <summary>
    ''' &amp;H446 holds TC_OFFSET at 4-7 and TEMPERATURE_OFFSET at 11-15. Offsets 0-3 and 8-10 are
    ''' unused.
    ''' </summary>
    Public L0_TC_OFFSET As New stRegisterList("tc_offset", &H446, 4, 4)
    Public L0_ISYN_P As New stRegisterList("isyn_p", &H440, 1, 3)
    Public L0_ISYN_IG_WINDOW As New stRegisterList("isyn_ig_window", &H440, 4, 2)
    Public L0_ISYN_I As New stRegisterList("isyn_i", &H440, 6, 2)
    Public L0_PWM_NEG_DLY As New stRegisterList("pwm_neg_dly", &H440, 10, 2)
    Public L0_PWM_POS_DLY As New stRegisterList("pwm_pos_dly", &H440, 13, 3)
    ''' <summary>
    ''' &amp;H448 holds INDUCTOR_NI_THRESH at 2-7 and this field at 8-15 (0-255). Offsets 0-1 are
    ''' unused.
    ''' </summary>
    Public L0_INDUCTANCE_RECIPROCAL As New stRegisterList("inductance_reciprocal", &H448, 8, 8)
    Public L0_VID_DAC_HIGH_RES As New stRegisterList("vid_dac_high_res", &H420, 4, 1)
    Public L0_NEVER_DECAY_DOWN As New stRegisterList("never_decay_down", &H436, 5, 1)
    Public L0_DVID_BODY_BRAKE_DELAY As New stRegisterList("dvid_body_brake_delay", &H436, 6, 2)
    Public L0_ALWAYS_DECAY_DOWN As New stRegisterList("always_decay_down", &H436, 9, 1)
    Public L0_VID_DECAY_MODE As New stRegisterList("vid_decay_mode", &H436, 10, 1)
    ''' <summary>
    ''' &amp;H44A splits into up and down caps of eight bits each, 0-255.
    ''' </summary>
    Public L0_DVID_CAP_UP As New stRegisterList("dvid_cap_up", &H44A, 0, 8)
    Public L0_DVID_CAP_DOWN As New stRegisterList("dvid_cap_down", &H44A, 8, 8)
    Public L0_TSEN_FAULT_EN As New stRegisterList("tsen_fault_en", &H420, 6, 1)
    ''' <summary>
    ''' &amp;H422 is full: RELATIVE_OVP_THRESH_EN 0, RELATIVE_OVP_THRESH 1-3, RELATIVE_UVP_THRESH_EN
    ''' 4, RELATIVE_UVP_THRESH 5-7, EN_OVP_ON_DISABLE 8, this flag 9 and PSI_OC_LIMIT 10-15.
    ''' </summary>
    Public L0_PSI_OC_EN As New stRegisterList("psi_oc_en", &H422, 9, 1)
    ''' <summary>
    ''' &amp;H424 is full: this flag 0, LSPB_ITH 1, DR_BLADE_MODE 2, IOUT_OC_FAULT_RESP_DLY 3-7
    ''' (0-31) and PHASE_CURRENT_LIMIT 8-15 (0-255).
    ''' </summary>
    Public L0_PI_FAULT_EN As New stRegisterList("pi_fault_en", &H424, 0, 1)
    Public L0_PSI_OC_LIMIT As New stRegisterList("psi_oc_limit", &H422, 10, 6)
    Public L0_IOUT_OC_FAULT_RESP_DLY As New stRegisterList("iout_oc_fault_resp_dly", &H424, 3, 5)
    Public L0_PHASE_CURRENT_LIMIT As New stRegisterList("phase_current_limit", &H424, 8, 8)
    ''' <summary>
    ''' &amp;H456 holds SVT_IOUT_SCALE at 2-3 and this nine-bit limit at 7-15, which ranges 0-511.
    ''' Offsets 0-1 and 4-6 are unused.
    ''' </summary>
    Public L0_SVI_IOUT_OC_FAULT_LIMIT As New stRegisterList("svi_iout_oc_fault_limit", &H456, 7, 9)
    Public L0_ICC_MAX As New stRegisterList("icc_max", &H444, 6, 10)
    Public L0_C_COMP_OVP_EN As New stRegisterList("c_comp_ovp_en", &H420, 1, 1)
    Public L0_RELATIVE_OVP_THRESH_EN As New stRegisterList("relative_ovp_thresh_en", &H422, 0, 1)
    Public L0_RELATIVE_OVP_THRESH As New stRegisterList("relative_ovp_thresh", &H422, 1, 3)
    Public L0_EN_OVP_ON_DISABLE As New stRegisterList("en_ovp_on_disable", &H422, 8, 1)
    Public L0_TSEN_FAULT_RESPONSE As New stRegisterList("tsen_fault_response", &H420, 7, 1)
    Public L0_C_COMP_UVP_EN As New stRegisterList("c_comp_uvp_en", &H420, 2, 1)
    Public L0_RELATIVE_UVP_THRESH_EN As New stRegisterList("relative_uvp_thresh_en", &H422, 4, 1)
    Public L0_RELATIVE_UVP_THRESH As New stRegisterList("relative_uvp_thresh", &H422, 5, 3)
    ''' <summary>
    ''' &amp;H442 holds LOADLINE_BW at 3-7 and DUTYC_ADJ at 11-15, five bits each. Offsets 0-2 and
    ''' 8-10 are unused.
    ''' </summary>
    Public L0_LOADLINE_BW As New stRegisterList("loadline_bw", &H442, 3, 5)
    ''' <summary>
    ''' This field has the same address, offset, width and name string as L0_CMD_VOUT_DROOP below.
    ''' &amp;H650 is code &amp;H28 in the loop 0 PMBus image (&amp;H600 + 2 * &amp;H28), not a
    ''' configuration word. Both members describe one word, so a write through either changes what
    ''' the other reads.
    ''' </summary>
    Public L0_VOUT_DROOP As New stRegisterList("VOUT_DROOP", &H650, 0, 16)
    ''' <summary>
    ''' &amp;H43E holds two five-bit input-current offsets, at 3-7 and 11-15, each 0-31.
    ''' </summary>
    Public L0_IIN_PER_PHASE_OFFSET As New stRegisterList("iin_per_phase_offset", &H43E, 3, 5)
    Public L0_IIN_FIXED_OFFSET As New stRegisterList("iin_fixed_offset", &H43E, 11, 5)
    Public L0_DUTYC_ADJ As New stRegisterList("dutyc_adj", &H442, 11, 5)
    Public L0_TEMPERATURE_OFFSET As New stRegisterList("temperature_offset", &H446, 11, 5)
    ''' <summary>
    ''' &amp;H454 holds SVID_FINE_OFFSET at 3-7 and SVID_VOUT_OFFSET at 8-15. Offsets 0-2 are
    ''' unused.
    ''' </summary>
    Public L0_SVID_FINE_OFFSET As New stRegisterList("svid_fine_offset", &H454, 3, 5)
    Public L0_SVID_VOUT_OFFSET As New stRegisterList("svid_vout_offset", &H454, 8, 8)
    Public L0_SVT_IOUT_SCALE As New stRegisterList("svt_iout_scale", &H456, 2, 2)
    Public L0_LSPB_EN As New stRegisterList("lspb_en", &H420, 5, 1)
    Public L0_LSPB_ITH As New stRegisterList("lspb_ith", &H424, 1, 1)
    ''' <summary>
    ''' &amp;H430 holds HSPB_FREQ_TH at 0-3, HSPB_ERR_TH at 4-7 and HSPB_THRESH at 11-15, leaving
    ''' 8-10 unused. The two latencies sit in &amp;H432 at 9-11 and 12-15, and offsets 0-8 of
    ''' &amp;H432 have no field.
    ''' </summary>
    Public L0_HSPB_FREQ_TH As New stRegisterList("hspb_freq_th", &H430, 0, 4)
    Public L0_HSPB_ERR_TH As New stRegisterList("hspb_err_th", &H430, 4, 4)
    Public L0_HSPB_THRESH As New stRegisterList("hspb_thresh", &H430, 11, 5)
    Public L0_HSPB_ENTER_LATENCY As New stRegisterList("hspb_enter_latency", &H432, 9, 3)
    Public L0_HSPB_EXIT_LATENCY As New stRegisterList("hspb_exit_latency", &H432, 12, 4)
    ''' <summary>
    ''' &amp;H426 is full: REDUCE_DVID_SPEED 0, KP 1-7, ISNS_HCR_SENSE 8 and KI 9-15. KP and KI are
    ''' seven bits each, 0-127. &amp;H428 holds KD at 1-7 and the two pole nibbles at 8-11 and
    ''' 12-15, leaving offset 0.
    ''' </summary>
    Public L0_KP As New stRegisterList("kp", &H426, 1, 7)
    Public L0_KI As New stRegisterList("ki", &H426, 9, 7)
    Public L0_KD As New stRegisterList("kd", &H428, 1, 7)
    Public L0_KPOLE1 As New stRegisterList("kpole1", &H428, 8, 4)
    Public L0_KPOLE2 As New stRegisterList("kpole2", &H428, 12, 4)
    ''' <summary>
    ''' Offset 0 of &amp;H420, the first bit of the loop 0 configuration.
    ''' </summary>
    Public L0_AUTO_PS_MODE As New stRegisterList("auto_ps_mode", &H420, 0, 1)
    Public L0_DIODE_EMU_X2 As New stRegisterList("diode_emu_x2", &H42A, 0, 1)
    Public L0_DIODE_EMU_PW As New stRegisterList("diode_emu_pw", &H42A, 1, 3)
    Public L0_DIODE_EMU_THRESH As New stRegisterList("diode_emu_thresh", &H42A, 5, 3)
    Public L0_DE_OFF_TIME_ADJ As New stRegisterList("de_off_time_adj", &H42A, 8, 4)
    Public L0_LE_TH As New stRegisterList("le_th", &H434, 0, 4)
    Public L0_INDUCTOR_NI_THRESH As New stRegisterList("inductor_ni_thresh", &H448, 2, 6)
    Public L0_MIN_PULSE_WIDTH As New stRegisterList("min_pulse_width", &H420, 12, 4)
    ''' <summary>
    ''' &amp;H438 holds MAX_PW at 1-7 (0-127) and VBOOT at 8-15 (0-255). Offset 0 is unused.
    ''' </summary>
    Public L0_MAX_PW As New stRegisterList("max_pw", &H438, 1, 7)
    Public L0_VBOOT As New stRegisterList("vboot", &H438, 8, 8)
    ''' <summary>
    ''' First PMBus image field: code 0 at &amp;H600. From here on each L0_CMD_ address is &amp;H600
    ''' + 2 * code, and each L1_CMD_ address is that plus &amp;H400.
    ''' </summary>
    Public L0_CMD_PAGE As New stRegisterList("PAGE", &H600, 0, 16)
    ''' <summary>
    ''' Byte-wide commands use offset 8, width 8: the lower eight of the sixteen bits. With the high
    ''' byte at address + 1, that is the byte at &amp;H602 itself, not the byte at &amp;H603.
    ''' </summary>
    Public L0_CMD_OPERATION As New stRegisterList("OPERATION", &H602, 8, 8)
    Public L0_CMD_ON_OFF_CONFIG As New stRegisterList("ON_OFF_CONFIG", &H604, 8, 8)
    ''' <summary>
    ''' Code 3 is at &amp;H606 = &amp;H600 + 6. Code 4, at &amp;H608, has no field, and isOTP's run
    ''' &amp;H600-&amp;H607 stops just before it.
    ''' </summary>
    Public L0_CMD_CLEAR_FAULTS As New stRegisterList("CLEAR_FAULTS", &H606, 0, 16)
    ''' <summary>
    ''' Codes 5 and 6 sit at &amp;H60A and &amp;H60C; isOTP resumes at &amp;H60A.
    ''' </summary>
    Public L0_CMD_PAGE_PLUS_WRITE As New stRegisterList("PAGE_PLUS_WRITE", &H60A, 0, 16)
    Public L0_CMD_PAGE_PLUS_READ As New stRegisterList("PAGE_PLUS_READ", &H60C, 0, 16)
    ''' <summary>
    ''' Code &amp;H10 at &amp;H620, another byte-wide field at offset 8.
    ''' </summary>
    Public L0_CMD_WRITE_PROTECT As New stRegisterList("WRITE_PROTECT", &H620, 8, 8)
    Public L0_CMD_RESTORE_DEFAULT_ALL As New stRegisterList("RESTORE_DEFAULT_ALL", &H624, 0, 16)
    ''' <summary>
    ''' Codes &amp;H15 and &amp;H16 are neighbouring words, and isOTP covers them as the single run
    ''' &amp;H62A-&amp;H62D.
    ''' </summary>
    Public L0_CMD_STORE_USER_ALL As New stRegisterList("STORE_USER_ALL", &H62A, 0, 16)
    Public L0_CMD_RESTORE_USER_ALL As New stRegisterList("RESTORE_USER_ALL", &H62C, 0, 16)
    Public L0_CMD_CAPABILITY As New stRegisterList("CAPABILITY", &H632, 0, 16)
    Public L0_CMD_SMBALERT_MASK As New stRegisterList("SMBALERT_MASK", &H636, 0, 16)
    ''' <summary>
    ''' Codes &amp;H20-&amp;H22 at &amp;H640-&amp;H645 form one isOTP run. Code &amp;H23, at
    ''' &amp;H646, has no field and is skipped.
    ''' </summary>
    Public L0_CMD_VOUT_MODE As New stRegisterList("VOUT_MODE", &H640, 8, 8)
    Public L0_CMD_VOUT_COMMAND As New stRegisterList("VOUT_COMMAND", &H642, 0, 16)
    Public L0_CMD_VOUT_TRIM As New stRegisterList("VOUT_TRIM", &H644, 0, 16)
    ''' <summary>
    ''' Codes &amp;H24 through &amp;H28 occupy &amp;H648-&amp;H651; VOUT_DROOP at &amp;H650 closes
    ''' this run.
    ''' </summary>
    Public L0_CMD_VOUT_MAX As New stRegisterList("VOUT_MAX", &H648, 0, 16)
    Public L0_CMD_VOUT_MARGIN_HIGH As New stRegisterList("VOUT_MARGIN_HIGH", &H64A, 0, 16)
    Public L0_CMD_VOUT_MARGIN_LOW As New stRegisterList("VOUT_MARGIN_LOW", &H64C, 0, 16)
    Public L0_CMD_VOUT_TRANSITION_RATE As New stRegisterList("VOUT_TRANSITION_RATE", &H64E, 0, 16)
    Public L0_CMD_VOUT_DROOP As New stRegisterList("VOUT_DROOP", &H650, 0, 16)
    Public L0_CMD_VOUT_MIN As New stRegisterList("VOUT_MIN", &H656, 0, 16)
    ''' <summary>
    ''' Code &amp;H33 at &amp;H666; codes &amp;H33-&amp;H36 make up the isOTP run
    ''' &amp;H666-&amp;H66D.
    ''' </summary>
    Public L0_CMD_FREQUENCY_SWITCH As New stRegisterList("FREQUENCY_SWITCH", &H666, 0, 16)
    Public L0_CMD_POWER_MODE As New stRegisterList("POWER_MODE", &H668, 8, 8)
    Public L0_CMD_VIN_ON As New stRegisterList("VIN_ON", &H66A, 0, 16)
    Public L0_CMD_VIN_OFF As New stRegisterList("VIN_OFF", &H66C, 0, 16)
    Public L0_CMD_IOUT_CAL_GAIN As New stRegisterList("IOUT_CAL_GAIN", &H670, 0, 16)
    Public L0_CMD_IOUT_CAL_OFFSET As New stRegisterList("IOUT_CAL_OFFSET", &H672, 0, 16)
    ''' <summary>
    ''' Fault limits and their byte-wide responses alternate from &amp;H680 to &amp;H68E (codes
    ''' &amp;H40-&amp;H47). Each response uses offset 8, width 8, like OPERATION.
    ''' </summary>
    Public L0_CMD_VOUT_OV_FAULT_LIMIT As New stRegisterList("VOUT_OV_FAULT_LIMIT", &H680, 0, 16)
    Public L0_CMD_VOUT_OV_FAULT_RESPONSE As New stRegisterList("VOUT_OV_FAULT_RESPONSE", &H682, 8, 8)
    Public L0_CMD_VOUT_OV_WARN_LIMIT As New stRegisterList("VOUT_OV_WARN_LIMIT", &H684, 0, 16)
    Public L0_CMD_VOUT_UV_WARN_LIMIT As New stRegisterList("VOUT_UV_WARN_LIMIT", &H686, 0, 16)
    Public L0_CMD_VOUT_UV_FAULT_LIMIT As New stRegisterList("VOUT_UV_FAULT_LIMIT", &H688, 0, 16)
    Public L0_CMD_VOUT_UV_FAULT_RESPONSE As New stRegisterList("VOUT_UV_FAULT_RESPONSE", &H68A, 8, 8)
    Public L0_CMD_IOUT_OC_FAULT_LIMIT As New stRegisterList("IOUT_OC_FAULT_LIMIT", &H68C, 0, 16)
    Public L0_CMD_IOUT_OC_FAULT_RESPONSE As New stRegisterList("IOUT_OC_FAULT_RESPONSE", &H68E, 8, 8)
    Public L0_CMD_IOUT_OC_WARN_LIMIT As New stRegisterList("IOUT_OC_WARN_LIMIT", &H694, 0, 16)
    ''' <summary>
    ''' Code &amp;H4F at &amp;H69E; the OT group &amp;H69E-&amp;H6A3 is one isOTP run.
    ''' </summary>
    Public L0_CMD_OT_FAULT_LIMIT As New stRegisterList("OT_FAULT_LIMIT", &H69E, 0, 16)
    Public L0_CMD_OT_FAULT_RESPONSE As New stRegisterList("OT_FAULT_RESPONSE", &H6A0, 8, 8)
    Public L0_CMD_OT_WARN_LIMIT As New stRegisterList("OT_WARN_LIMIT", &H6A2, 0, 16)
    Public L0_CMD_VIN_OV_FAULT_LIMIT As New stRegisterList("VIN_OV_FAULT_LIMIT", &H6AA, 0, 16)
    Public L0_CMD_VIN_OV_FAULT_RESPONSE As New stRegisterList("VIN_OV_FAULT_RESPONSE", &H6AC, 8, 8)
    Public L0_CMD_VIN_UV_WARN_LIMIT As New stRegisterList("VIN_UV_WARN_LIMIT", &H6B0, 0, 16)
    Public L0_CMD_IIN_OC_WARN_LIMIT As New stRegisterList("IIN_OC_WARN_LIMIT", &H6BA, 0, 16)
    ''' <summary>
    ''' Codes &amp;H5E-&amp;H65 (&amp;H6BC-&amp;H6CB) join IIN_OC_WARN_LIMIT at &amp;H6BA in the run
    ''' &amp;H6BA-&amp;H6CB.
    ''' </summary>
    Public L0_CMD_POWER_GOOD_ON As New stRegisterList("POWER_GOOD_ON", &H6BC, 0, 16)
    Public L0_CMD_POWER_GOOD_OFF As New stRegisterList("POWER_GOOD_OFF", &H6BE, 0, 16)
    Public L0_CMD_TON_DELAY As New stRegisterList("TON_DELAY", &H6C0, 0, 16)
    Public L0_CMD_TON_RISE As New stRegisterList("TON_RISE", &H6C2, 0, 16)
    Public L0_CMD_TON_MAX_FAULT_LIMIT As New stRegisterList("TON_MAX_FAULT_LIMIT", &H6C4, 0, 16)
    Public L0_CMD_TON_MAX_FAULT_RESPONSE As New stRegisterList("TON_MAX_FAULT_RESPONSE", &H6C6, 8, 8)
    Public L0_CMD_TOFF_DELAY As New stRegisterList("TOFF_DELAY", &H6C8, 0, 16)
    Public L0_CMD_TOFF_FALL As New stRegisterList("TOFF_FALL", &H6CA, 0, 16)
    Public L0_CMD_POUT_OP_WARN_LIMIT As New stRegisterList("POUT_OP_WARN_LIMIT", &H6D4, 0, 16)
    Public L0_CMD_PIN_OP_WARN_LIMIT As New stRegisterList("PIN_OP_WARN_LIMIT", &H6D6, 0, 16)
    ''' <summary>
    ''' Codes &amp;H78 and &amp;H79 are whole words. The status groups after them put a mask at
    ''' offsets 0-7 and the status byte at 8-15 of one word.
    ''' </summary>
    Public L0_CMD_STATUS_BYTE As New stRegisterList("STATUS_BYTE", &H6F0, 0, 16)
    Public L0_CMD_STATUS_WORD As New stRegisterList("STATUS_WORD", &H6F2, 0, 16)
    ''' <summary>
    ''' The mask is at offsets 0-7 and the status at 8-15 of &amp;H6F4 (code &amp;H7A). With the
    ''' high byte at address + 1, the status is the byte at &amp;H6F4 and the mask is the byte at
    ''' &amp;H6F5. The same split repeats through &amp;H6FC and at &amp;H700.
    ''' </summary>
    Public L0_CMD_STATUS_VOUT_MASK As New stRegisterList("STATUS_VOUT_MASK", &H6F4, 0, 8)
    Public L0_CMD_STATUS_VOUT As New stRegisterList("STATUS_VOUT", &H6F4, 8, 8)
    Public L0_CMD_STATUS_IOUT_MASK As New stRegisterList("STATUS_IOUT_MASK", &H6F6, 0, 8)
    Public L0_CMD_STATUS_IOUT As New stRegisterList("STATUS_IOUT", &H6F6, 8, 8)
    Public L0_CMD_STATUS_INPUT_MASK As New stRegisterList("STATUS_INPUT_MASK", &H6F8, 0, 8)
    Public L0_CMD_STATUS_INPUT As New stRegisterList("STATUS_INPUT", &H6F8, 8, 8)
    Public L0_CMD_STATUS_TEMPERATURE_MASK As New stRegisterList("STATUS_TEMPERATURE_MASK", &H6FA, 0, 8)
    Public L0_CMD_STATUS_TEMPERATURE As New stRegisterList("STATUS_TEMPERATURE", &H6FA, 8, 8)
    Public L0_CMD_STATUS_CML_MASK As New stRegisterList("STATUS_CML_MASK", &H6FC, 0, 8)
    Public L0_CMD_STATUS_CML As New stRegisterList("STATUS_CML", &H6FC, 8, 8)
    ''' <summary>
    ''' Code &amp;H80 at &amp;H700 = &amp;H600 + &amp;H100. It lies one word past the end of the
    ''' &amp;H6F0-&amp;H6FD run, so it has an isOTP run of its own.
    ''' </summary>
    Public L0_CMD_STATUS_MFR_SPECIFIC_MASK As New stRegisterList("STATUS_MFR_SPECIFIC_MASK", &H700, 0, 8)
    Public L0_CMD_STATUS_MFR_SPECIFIC As New stRegisterList("STATUS_MFR_SPECIFIC", &H700, 8, 8)
    ''' <summary>
    ''' Reading values start at code &amp;H88 (&amp;H710). VIN and IIN form one run, and codes
    ''' &amp;H8B-&amp;H8D at &amp;H716-&amp;H71B form another.
    ''' </summary>
    Public L0_CMD_READ_VIN As New stRegisterList("READ_VIN", &H710, 0, 16)
    Public L0_CMD_READ_IIN As New stRegisterList("READ_IIN", &H712, 0, 16)
    Public L0_CMD_READ_VOUT As New stRegisterList("READ_VOUT", &H716, 0, 16)
    Public L0_CMD_READ_IOUT As New stRegisterList("READ_IOUT", &H718, 0, 16)
    Public L0_CMD_READ_TEMPERATURE_1 As New stRegisterList("READ_TEMPERATURE_1", &H71A, 0, 16)
    Public L0_CMD_READ_DUTY_CYCLE As New stRegisterList("READ_DUTY_CYCLE", &H728, 0, 16)
    ''' <summary>
    ''' Codes &amp;H96-&amp;H9B at &amp;H72C-&amp;H737, READ_POUT through MFR_REVISION, form one
    ''' run; MFR_DATE at code &amp;H9D stands alone.
    ''' </summary>
    Public L0_CMD_READ_POUT As New stRegisterList("READ_POUT", &H72C, 0, 16)
    Public L0_CMD_READ_PIN As New stRegisterList("READ_PIN", &H72E, 0, 16)
    Public L0_CMD_PMBUS_REVISION As New stRegisterList("PMBUS_REVISION", &H730, 0, 16)
    Public L0_CMD_MFR_ID As New stRegisterList("MFR_ID", &H732, 0, 16)
    Public L0_CMD_MFR_MODEL As New stRegisterList("MFR_MODEL", &H734, 0, 16)
    Public L0_CMD_MFR_REVISION As New stRegisterList("MFR_REVISION", &H736, 0, 16)
    Public L0_CMD_MFR_DATE As New stRegisterList("MFR_DATE", &H73A, 0, 16)
    ''' <summary>
    ''' Codes &amp;HAD and &amp;HAE, at &amp;H75A and &amp;H75C.
    ''' </summary>
    Public L0_CMD_IC_DEVICE_ID As New stRegisterList("IC_DEVICE_ID", &H75A, 0, 16)
    Public L0_CMD_IC_DEVICE_REV As New stRegisterList("IC_DEVICE_REV", &H75C, 0, 16)
    ''' <summary>
    ''' Codes &amp;HB0 and &amp;HB1, at &amp;H760 and &amp;H762.
    ''' </summary>
    Public L0_CMD_USER_DATA_00 As New stRegisterList("USER_DATA_00", &H760, 0, 16)
    Public L0_CMD_USER_DATA_01 As New stRegisterList("USER_DATA_01", &H762, 0, 16)
    ''' <summary>
    ''' The manufacturer words from &amp;H788 to &amp;H798 (codes &amp;HC4-&amp;HCC) form one isOTP
    ''' run.
    ''' </summary>
    Public L0_CMD_MFR_READ_VAUX As New stRegisterList("MFR_READ_VAUX", &H788, 0, 16)
    Public L0_CMD_MFR_VIN_PEAK As New stRegisterList("MFR_VIN_PEAK", &H78A, 0, 16)
    Public L0_CMD_MFR_VOUT_PEAK_IBM As New stRegisterList("MFR_VOUT_PEAK_IBM", &H78C, 0, 16)
    Public L0_CMD_MFR_IOUT_PEAK_IBM As New stRegisterList("MFR_IOUT_PEAK_IBM", &H78E, 0, 16)
    Public L0_CMD_MFR_TEMP_PEAK As New stRegisterList("MFR_TEMP_PEAK", &H790, 0, 16)
    Public L0_CMD_MFR_VIN_VALLEY As New stRegisterList("MFR_VIN_VALLEY", &H792, 0, 16)
    Public L0_CMD_MFR_VOUT_VALLEY As New stRegisterList("MFR_VOUT_VALLEY", &H794, 0, 16)
    Public L0_CMD_MFR_IOUT_VALLEY As New stRegisterList("MFR_IOUT_VALLEY", &H796, 0, 16)
    Public L0_CMD_MFR_TEMP_VALLEY As New stRegisterList("MFR_TEMP_VALLEY", &H798, 0, 16)
    ''' <summary>
    ''' Codes &amp;HCE-&amp;HD0 at &amp;H79C-&amp;H7A1.
    ''' </summary>
    Public L0_CMD_VOUT_RESET As New stRegisterList("VOUT_RESET", &H79C, 0, 16)
    Public L0_CMD_RESET_TRANSITION_RATE As New stRegisterList("RESET_TRANSITION_RATE", &H79E, 0, 16)
    Public L0_CMD_MFR_REG_ACCESS As New stRegisterList("MFR_REG_ACCESS", &H7A0, 0, 16)
    ''' <summary>
    ''' Code &amp;HD6 at &amp;H7AC is the last loop 0 PMBus field; isOTP's loop 0 run for it covers
    ''' only &amp;H7AC-&amp;H7AD.
    ''' </summary>
    Public L0_CMD_MFR_I2C_ADDRESS As New stRegisterList("MFR_I2C_ADDRESS", &H7AC, 0, 16)
    ''' <summary>
    ''' The loop 1 configuration mirrors loop 0 field for field at address + &amp;H400: &amp;H420
    ''' becomes &amp;H820, with the same offset, width and name string.
    ''' </summary>
    Public L1_ERR_LTH As New stRegisterList("err_lth", &H820, 8, 4)
    Public L1_FC_ENTRY_SLOPE_TH As New stRegisterList("fc_entry_slope_th", &H82A, 13, 3)
    Public L1_FC_SHAPE As New stRegisterList("fc_shape", &H82C, 0, 3)
    Public L1_FC_P As New stRegisterList("fc_p", &H82C, 3, 5)
    Public L1_FC_D As New stRegisterList("fc_d", &H82C, 8, 4)
    Public L1_FC_ENTRY_ERR_TH As New stRegisterList("fc_entry_err_th", &H82C, 12, 4)
    Public L1_FC_EXIT_ERR_TH As New stRegisterList("fc_exit_err_th", &H82E, 4, 4)
    Public L1_FC_EXIT_SLOPE_TH As New stRegisterList("fc_exit_slope_th", &H82E, 10, 6)
    Public L1_DIODE_BRAKE As New stRegisterList("diode_brake", &H834, 4, 1)
    Public L1_DB_DURATION As New stRegisterList("db_duration", &H834, 5, 3)
    Public L1_BBRK_FREQ_TH As New stRegisterList("bbrk_freq_th", &H834, 9, 3)
    Public L1_V_LIFT As New stRegisterList("v_lift", &H834, 12, 4)
    Public L1_LIMIT_FC As New stRegisterList("limit_fc", &H836, 0, 1)
    Public L1_LIMIT_OVERSHOOT As New stRegisterList("limit_overshoot", &H836, 1, 1)
    Public L1_AVS_VOUT_VOLTAGE As New stRegisterList("avs_vout_voltage", &H84C, 0, 16)
    Public L1_AVS_TRANSITION_RATE As New stRegisterList("avs_transition_rate", &H84E, 0, 16)
    ''' <summary>
    ''' As in loop 0, &amp;H852 holds a one-bit flag at offset 0 and a 15-bit mask at 1-15.
    ''' &amp;H850, between this word and &amp;H84E, has no field.
    ''' </summary>
    Public L1_AVS_CURRENT_READ_RES As New stRegisterList("avs_current_read_res", &H852, 0, 1)
    Public L1_AVS_ALERT_MASK As New stRegisterList("avs_alert_mask", &H852, 1, 15)
    Public L1_VMAX_VALUE As New stRegisterList("vmax_value", &H844, 0, 4)
    Public L1_DUTYC_NOM As New stRegisterList("dutyc_nom", &H83A, 4, 4)
    Public L1_ISNS_AFE_ATTENUATION_ENABLE As New stRegisterList("isns_afe_attenuation_enable", &H83A, 11, 1)
    Public L1_ISNS_D_GAIN As New stRegisterList("isns_d_gain", &H83A, 12, 4)
    Public L1_VAUX_B1 As New stRegisterList("vaux_b1", &H83C, 0, 4)
    Public L1_ISNS_VAUX_GAIN1 As New stRegisterList("isns_vaux_gain1", &H83C, 4, 4)
    Public L1_VAUX_B2 As New stRegisterList("vaux_b2", &H83C, 8, 4)
    Public L1_ISNS_VAUX_GAIN2 As New stRegisterList("isns_vaux_gain2", &H83C, 12, 4)
    Public L1_IOUT_CALC_METHOD As New stRegisterList("iout_calc_method", &H840, 8, 2)
    Public L1_TC_OFFSET As New stRegisterList("tc_offset", &H846, 4, 4)
    Public L1_ISYN_P As New stRegisterList("isyn_p", &H840, 1, 3)
    Public L1_ISYN_IG_WINDOW As New stRegisterList("isyn_ig_window", &H840, 4, 2)
    Public L1_ISYN_I As New stRegisterList("isyn_i", &H840, 6, 2)
    Public L1_PWM_NEG_DLY As New stRegisterList("pwm_neg_dly", &H840, 10, 2)
    Public L1_PWM_POS_DLY As New stRegisterList("pwm_pos_dly", &H840, 13, 3)
    Public L1_INDUCTANCE_RECIPROCAL As New stRegisterList("inductance_reciprocal", &H848, 8, 8)
    Public L1_VID_DAC_HIGH_RES As New stRegisterList("vid_dac_high_res", &H820, 4, 1)
    Public L1_NEVER_DECAY_DOWN As New stRegisterList("never_decay_down", &H836, 5, 1)
    Public L1_DVID_BODY_BRAKE_DELAY As New stRegisterList("dvid_body_brake_delay", &H836, 6, 2)
    Public L1_ALWAYS_DECAY_DOWN As New stRegisterList("always_decay_down", &H836, 9, 1)
    Public L1_VID_DECAY_MODE As New stRegisterList("vid_decay_mode", &H836, 10, 1)
    Public L1_DVID_CAP_UP As New stRegisterList("dvid_cap_up", &H84A, 0, 8)
    Public L1_DVID_CAP_DOWN As New stRegisterList("dvid_cap_down", &H84A, 8, 8)
    Public L1_TSEN_FAULT_EN As New stRegisterList("tsen_fault_en", &H820, 6, 1)
    Public L1_PSI_OC_EN As New stRegisterList("psi_oc_en", &H822, 9, 1)
    Public L1_PI_FAULT_EN As New stRegisterList("pi_fault_en", &H824, 0, 1)
    Public L1_PSI_OC_LIMIT As New stRegisterList("psi_oc_limit", &H822, 10, 6)
    Public L1_IOUT_OC_FAULT_RESP_DLY As New stRegisterList("iout_oc_fault_resp_dly", &H824, 3, 5)
    Public L1_PHASE_CURRENT_LIMIT As New stRegisterList("phase_current_limit", &H824, 8, 8)
    ''' <summary>
    ''' ICC_MAX and SVI_IOUT_OC_FAULT_LIMIT are declared here in the reverse of the loop 0 order,
    ''' but their addresses, offsets and widths still equal the loop 0 values plus &amp;H400.
    ''' </summary>
    Public L1_ICC_MAX As New stRegisterList("icc_max", &H844, 6, 10)
    Public L1_SVI_IOUT_OC_FAULT_LIMIT As New stRegisterList("svi_iout_oc_fault_limit", &H856, 7, 9)
    Public L1_C_COMP_OVP_EN As New stRegisterList("c_comp_ovp_en", &H820, 1, 1)
    Public L1_RELATIVE_OVP_THRESH_EN As New stRegisterList("relative_ovp_thresh_en", &H822, 0, 1)
    Public L1_RELATIVE_OVP_THRESH As New stRegisterList("relative_ovp_thresh", &H822, 1, 3)
    Public L1_EN_OVP_ON_DISABLE As New stRegisterList("en_ovp_on_disable", &H822, 8, 1)
    Public L1_TSEN_FAULT_RESPONSE As New stRegisterList("tsen_fault_response", &H820, 7, 1)
    Public L1_C_COMP_UVP_EN As New stRegisterList("c_comp_uvp_en", &H820, 2, 1)
    Public L1_RELATIVE_UVP_THRESH_EN As New stRegisterList("relative_uvp_thresh_en", &H822, 4, 1)
    Public L1_RELATIVE_UVP_THRESH As New stRegisterList("relative_uvp_thresh", &H822, 5, 3)
    Public L1_LOADLINE_BW As New stRegisterList("loadline_bw", &H842, 3, 5)
    ''' <summary>
    ''' Like L0_VOUT_DROOP, this aliases the PMBus word at &amp;HA50 that L1_CMD_VOUT_DROOP also
    ''' describes, so the two members read and write the same bits.
    ''' </summary>
    Public L1_VOUT_DROOP As New stRegisterList("VOUT_DROOP", &HA50, 0, 16)
    Public L1_IIN_PER_PHASE_OFFSET As New stRegisterList("iin_per_phase_offset", &H83E, 3, 5)
    Public L1_IIN_FIXED_OFFSET As New stRegisterList("iin_fixed_offset", &H83E, 11, 5)
    Public L1_DUTYC_ADJ As New stRegisterList("dutyc_adj", &H842, 11, 5)
    Public L1_TEMPERATURE_OFFSET As New stRegisterList("temperature_offset", &H846, 11, 5)
    Public L1_SVID_FINE_OFFSET As New stRegisterList("svid_fine_offset", &H854, 3, 5)
    Public L1_SVID_VOUT_OFFSET As New stRegisterList("svid_vout_offset", &H854, 8, 8)
    Public L1_SVT_IOUT_SCALE As New stRegisterList("svt_iout_scale", &H856, 2, 2)
    Public L1_LSPB_EN As New stRegisterList("lspb_en", &H820, 5, 1)
    Public L1_LSPB_ITH As New stRegisterList("lspb_ith", &H824, 1, 1)
    Public L1_HSPB_FREQ_TH As New stRegisterList("hspb_freq_th", &H830, 0, 4)
    Public L1_HSPB_ERR_TH As New stRegisterList("hspb_err_th", &H830, 4, 4)
    Public L1_HSPB_THRESH As New stRegisterList("hspb_thresh", &H830, 11, 5)
    Public L1_HSPB_ENTER_LATENCY As New stRegisterList("hspb_enter_latency", &H832, 9, 3)
    Public L1_HSPB_EXIT_LATENCY As New stRegisterList("hspb_exit_latency", &H832, 12, 4)
    ''' <summary>
    ''' &amp;H826 mirrors &amp;H426: KP at 1-7 and KI at 9-15, with REDUCE_DVID_SPEED and
    ''' ISNS_HCR_SENSE at 0 and 8.
    ''' </summary>
    Public L1_KP As New stRegisterList("kp", &H826, 1, 7)
    Public L1_KI As New stRegisterList("ki", &H826, 9, 7)
    Public L1_KD As New stRegisterList("kd", &H828, 1, 7)
    Public L1_KPOLE1 As New stRegisterList("kpole1", &H828, 8, 4)
    Public L1_KPOLE2 As New stRegisterList("kpole2", &H828, 12, 4)
    Public L1_AUTO_PS_MODE As New stRegisterList("auto_ps_mode", &H820, 0, 1)
    Public L1_DIODE_EMU_X2 As New stRegisterList("diode_emu_x2", &H82A, 0, 1)
    Public L1_DIODE_EMU_PW As New stRegisterList("diode_emu_pw", &H82A, 1, 3)
    Public L1_DIODE_EMU_THRESH As New stRegisterList("diode_emu_thresh", &H82A, 5, 3)
    Public L1_DE_OFF_TIME_ADJ As New stRegisterList("de_off_time_adj", &H82A, 8, 4)
    Public L1_LE_TH As New stRegisterList("le_th", &H834, 0, 4)
    Public L1_INDUCTOR_NI_THRESH As New stRegisterList("inductor_ni_thresh", &H848, 2, 6)
    Public L1_MIN_PULSE_WIDTH As New stRegisterList("min_pulse_width", &H820, 12, 4)
    Public L1_MAX_PW As New stRegisterList("max_pw", &H838, 1, 7)
    Public L1_VBOOT As New stRegisterList("vboot", &H838, 8, 8)
    ''' <summary>
    ''' Loop 1 PMBus image: each address is the loop 0 address plus &amp;H400, so VOUT_COMMAND moves
    ''' from &amp;H642 to &amp;HA42.
    ''' </summary>
    Public L1_CMD_PAGE As New stRegisterList("PAGE", &HA00, 0, 16)
    Public L1_CMD_OPERATION As New stRegisterList("OPERATION", &HA02, 8, 8)
    Public L1_CMD_ON_OFF_CONFIG As New stRegisterList("ON_OFF_CONFIG", &HA04, 8, 8)
    Public L1_CMD_CLEAR_FAULTS As New stRegisterList("CLEAR_FAULTS", &HA06, 0, 16)
    Public L1_CMD_PAGE_PLUS_WRITE As New stRegisterList("PAGE_PLUS_WRITE", &HA0A, 0, 16)
    Public L1_CMD_PAGE_PLUS_READ As New stRegisterList("PAGE_PLUS_READ", &HA0C, 0, 16)
    Public L1_CMD_WRITE_PROTECT As New stRegisterList("WRITE_PROTECT", &HA20, 8, 8)
    Public L1_CMD_RESTORE_DEFAULT_ALL As New stRegisterList("RESTORE_DEFAULT_ALL", &HA24, 0, 16)
    Public L1_CMD_STORE_USER_ALL As New stRegisterList("STORE_USER_ALL", &HA2A, 0, 16)
    Public L1_CMD_RESTORE_USER_ALL As New stRegisterList("RESTORE_USER_ALL", &HA2C, 0, 16)
    Public L1_CMD_CAPABILITY As New stRegisterList("CAPABILITY", &HA32, 0, 16)
    Public L1_CMD_SMBALERT_MASK As New stRegisterList("SMBALERT_MASK", &HA36, 0, 16)
    Public L1_CMD_VOUT_MODE As New stRegisterList("VOUT_MODE", &HA40, 8, 8)
    Public L1_CMD_VOUT_COMMAND As New stRegisterList("VOUT_COMMAND", &HA42, 0, 16)
    Public L1_CMD_VOUT_TRIM As New stRegisterList("VOUT_TRIM", &HA44, 0, 16)
    Public L1_CMD_VOUT_MAX As New stRegisterList("VOUT_MAX", &HA48, 0, 16)
    Public L1_CMD_VOUT_MARGIN_HIGH As New stRegisterList("VOUT_MARGIN_HIGH", &HA4A, 0, 16)
    Public L1_CMD_VOUT_MARGIN_LOW As New stRegisterList("VOUT_MARGIN_LOW", &HA4C, 0, 16)
    Public L1_CMD_VOUT_TRANSITION_RATE As New stRegisterList("VOUT_TRANSITION_RATE", &HA4E, 0, 16)
    ''' <summary>
    ''' Same word as L1_VOUT_DROOP above.
    ''' </summary>
    Public L1_CMD_VOUT_DROOP As New stRegisterList("VOUT_DROOP", &HA50, 0, 16)
    Public L1_CMD_VOUT_MIN As New stRegisterList("VOUT_MIN", &HA56, 0, 16)
    Public L1_CMD_FREQUENCY_SWITCH As New stRegisterList("FREQUENCY_SWITCH", &HA66, 0, 16)
    Public L1_CMD_POWER_MODE As New stRegisterList("POWER_MODE", &HA68, 8, 8)
    Public L1_CMD_VIN_ON As New stRegisterList("VIN_ON", &HA6A, 0, 16)
    Public L1_CMD_VIN_OFF As New stRegisterList("VIN_OFF", &HA6C, 0, 16)
    Public L1_CMD_IOUT_CAL_GAIN As New stRegisterList("IOUT_CAL_GAIN", &HA70, 0, 16)
    Public L1_CMD_IOUT_CAL_OFFSET As New stRegisterList("IOUT_CAL_OFFSET", &HA72, 0, 16)
    Public L1_CMD_VOUT_OV_FAULT_LIMIT As New stRegisterList("VOUT_OV_FAULT_LIMIT", &HA80, 0, 16)
    Public L1_CMD_VOUT_OV_FAULT_RESPONSE As New stRegisterList("VOUT_OV_FAULT_RESPONSE", &HA82, 8, 8)
    Public L1_CMD_VOUT_OV_WARN_LIMIT As New stRegisterList("VOUT_OV_WARN_LIMIT", &HA84, 0, 16)
    Public L1_CMD_VOUT_UV_WARN_LIMIT As New stRegisterList("VOUT_UV_WARN_LIMIT", &HA86, 0, 16)
    Public L1_CMD_VOUT_UV_FAULT_LIMIT As New stRegisterList("VOUT_UV_FAULT_LIMIT", &HA88, 0, 16)
    Public L1_CMD_VOUT_UV_FAULT_RESPONSE As New stRegisterList("VOUT_UV_FAULT_RESPONSE", &HA8A, 8, 8)
    Public L1_CMD_IOUT_OC_FAULT_LIMIT As New stRegisterList("IOUT_OC_FAULT_LIMIT", &HA8C, 0, 16)
    Public L1_CMD_IOUT_OC_FAULT_RESPONSE As New stRegisterList("IOUT_OC_FAULT_RESPONSE", &HA8E, 8, 8)
    Public L1_CMD_IOUT_OC_WARN_LIMIT As New stRegisterList("IOUT_OC_WARN_LIMIT", &HA94, 0, 16)
    Public L1_CMD_OT_FAULT_LIMIT As New stRegisterList("OT_FAULT_LIMIT", &HA9E, 0, 16)
    Public L1_CMD_OT_FAULT_RESPONSE As New stRegisterList("OT_FAULT_RESPONSE", &HAA0, 8, 8)
    Public L1_CMD_OT_WARN_LIMIT As New stRegisterList("OT_WARN_LIMIT", &HAA2, 0, 16)
    Public L1_CMD_VIN_OV_FAULT_LIMIT As New stRegisterList("VIN_OV_FAULT_LIMIT", &HAAA, 0, 16)
    Public L1_CMD_VIN_OV_FAULT_RESPONSE As New stRegisterList("VIN_OV_FAULT_RESPONSE", &HAAC, 8, 8)
    Public L1_CMD_VIN_UV_WARN_LIMIT As New stRegisterList("VIN_UV_WARN_LIMIT", &HAB0, 0, 16)
    Public L1_CMD_IIN_OC_WARN_LIMIT As New stRegisterList("IIN_OC_WARN_LIMIT", &HABA, 0, 16)
    Public L1_CMD_POWER_GOOD_ON As New stRegisterList("POWER_GOOD_ON", &HABC, 0, 16)
    Public L1_CMD_POWER_GOOD_OFF As New stRegisterList("POWER_GOOD_OFF", &HABE, 0, 16)
    Public L1_CMD_TON_DELAY As New stRegisterList("TON_DELAY", &HAC0, 0, 16)
    Public L1_CMD_TON_RISE As New stRegisterList("TON_RISE", &HAC2, 0, 16)
    Public L1_CMD_TON_MAX_FAULT_LIMIT As New stRegisterList("TON_MAX_FAULT_LIMIT", &HAC4, 0, 16)
    Public L1_CMD_TON_MAX_FAULT_RESPONSE As New stRegisterList("TON_MAX_FAULT_RESPONSE", &HAC6, 8, 8)
    Public L1_CMD_TOFF_DELAY As New stRegisterList("TOFF_DELAY", &HAC8, 0, 16)
    Public L1_CMD_TOFF_FALL As New stRegisterList("TOFF_FALL", &HACA, 0, 16)
    Public L1_CMD_POUT_OP_WARN_LIMIT As New stRegisterList("POUT_OP_WARN_LIMIT", &HAD4, 0, 16)
    Public L1_CMD_PIN_OP_WARN_LIMIT As New stRegisterList("PIN_OP_WARN_LIMIT", &HAD6, 0, 16)
    Public L1_CMD_STATUS_BYTE As New stRegisterList("STATUS_BYTE", &HAF0, 0, 16)
    Public L1_CMD_STATUS_WORD As New stRegisterList("STATUS_WORD", &HAF2, 0, 16)
    ''' <summary>
    ''' Same mask and status split as loop 0: the mask at offsets 0-7 and the status at 8-15 of
    ''' &amp;HAF4.
    ''' </summary>
    Public L1_CMD_STATUS_VOUT_MASK As New stRegisterList("STATUS_VOUT_MASK", &HAF4, 0, 8)
    Public L1_CMD_STATUS_VOUT As New stRegisterList("STATUS_VOUT", &HAF4, 8, 8)
    Public L1_CMD_STATUS_IOUT_MASK As New stRegisterList("STATUS_IOUT_MASK", &HAF6, 0, 8)
    Public L1_CMD_STATUS_IOUT As New stRegisterList("STATUS_IOUT", &HAF6, 8, 8)
    Public L1_CMD_STATUS_INPUT_MASK As New stRegisterList("STATUS_INPUT_MASK", &HAF8, 0, 8)
    Public L1_CMD_STATUS_INPUT As New stRegisterList("STATUS_INPUT", &HAF8, 8, 8)
    Public L1_CMD_STATUS_TEMPERATURE_MASK As New stRegisterList("STATUS_TEMPERATURE_MASK", &HAFA, 0, 8)
    Public L1_CMD_STATUS_TEMPERATURE As New stRegisterList("STATUS_TEMPERATURE", &HAFA, 8, 8)
    Public L1_CMD_STATUS_CML_MASK As New stRegisterList("STATUS_CML_MASK", &HAFC, 0, 8)
    Public L1_CMD_STATUS_CML As New stRegisterList("STATUS_CML", &HAFC, 8, 8)
    Public L1_CMD_STATUS_MFR_SPECIFIC_MASK As New stRegisterList("STATUS_MFR_SPECIFIC_MASK", &HB00, 0, 8)
    ''' <summary>
    ''' &amp;HB00 = &amp;HA00 + 2 * &amp;H80, the loop 1 counterpart of &amp;H700.
    ''' </summary>
    Public L1_CMD_STATUS_MFR_SPECIFIC As New stRegisterList("STATUS_MFR_SPECIFIC", &HB00, 8, 8)
    Public L1_CMD_READ_VIN As New stRegisterList("READ_VIN", &HB10, 0, 16)
    Public L1_CMD_READ_IIN As New stRegisterList("READ_IIN", &HB12, 0, 16)
    Public L1_CMD_READ_VOUT As New stRegisterList("READ_VOUT", &HB16, 0, 16)
    Public L1_CMD_READ_IOUT As New stRegisterList("READ_IOUT", &HB18, 0, 16)
    Public L1_CMD_READ_TEMPERATURE_1 As New stRegisterList("READ_TEMPERATURE_1", &HB1A, 0, 16)
    Public L1_CMD_READ_DUTY_CYCLE As New stRegisterList("READ_DUTY_CYCLE", &HB28, 0, 16)
    Public L1_CMD_READ_POUT As New stRegisterList("READ_POUT", &HB2C, 0, 16)
    Public L1_CMD_READ_PIN As New stRegisterList("READ_PIN", &HB2E, 0, 16)
    Public L1_CMD_PMBUS_REVISION As New stRegisterList("PMBUS_REVISION", &HB30, 0, 16)
    Public L1_CMD_MFR_ID As New stRegisterList("MFR_ID", &HB32, 0, 16)
    Public L1_CMD_MFR_MODEL As New stRegisterList("MFR_MODEL", &HB34, 0, 16)
    Public L1_CMD_MFR_REVISION As New stRegisterList("MFR_REVISION", &HB36, 0, 16)
    Public L1_CMD_MFR_DATE As New stRegisterList("MFR_DATE", &HB3A, 0, 16)
    Public L1_CMD_IC_DEVICE_ID As New stRegisterList("IC_DEVICE_ID", &HB5A, 0, 16)
    Public L1_CMD_IC_DEVICE_REV As New stRegisterList("IC_DEVICE_REV", &HB5C, 0, 16)
    Public L1_CMD_USER_DATA_00 As New stRegisterList("USER_DATA_00", &HB60, 0, 16)
    Public L1_CMD_USER_DATA_01 As New stRegisterList("USER_DATA_01", &HB62, 0, 16)
    Public L1_CMD_MFR_READ_VAUX As New stRegisterList("MFR_READ_VAUX", &HB88, 0, 16)
    Public L1_CMD_MFR_VIN_PEAK As New stRegisterList("MFR_VIN_PEAK", &HB8A, 0, 16)
    Public L1_CMD_MFR_VOUT_PEAK_IBM As New stRegisterList("MFR_VOUT_PEAK_IBM", &HB8C, 0, 16)
    Public L1_CMD_MFR_IOUT_PEAK_IBM As New stRegisterList("MFR_IOUT_PEAK_IBM", &HB8E, 0, 16)
    Public L1_CMD_MFR_TEMP_PEAK As New stRegisterList("MFR_TEMP_PEAK", &HB90, 0, 16)
    Public L1_CMD_MFR_VIN_VALLEY As New stRegisterList("MFR_VIN_VALLEY", &HB92, 0, 16)
    Public L1_CMD_MFR_VOUT_VALLEY As New stRegisterList("MFR_VOUT_VALLEY", &HB94, 0, 16)
    Public L1_CMD_MFR_IOUT_VALLEY As New stRegisterList("MFR_IOUT_VALLEY", &HB96, 0, 16)
    Public L1_CMD_MFR_TEMP_VALLEY As New stRegisterList("MFR_TEMP_VALLEY", &HB98, 0, 16)
    Public L1_CMD_VOUT_RESET As New stRegisterList("VOUT_RESET", &HB9C, 0, 16)
    Public L1_CMD_RESET_TRANSITION_RATE As New stRegisterList("RESET_TRANSITION_RATE", &HB9E, 0, 16)
    Public L1_CMD_MFR_REG_ACCESS As New stRegisterList("MFR_REG_ACCESS", &HBA0, 0, 16)
    ''' <summary>
    ''' Code &amp;HD6 in loop 1, at &amp;HBAC; isOTP's last run starts at this address.
    ''' </summary>
    Public L1_CMD_MFR_I2C_ADDRESS As New stRegisterList("MFR_I2C_ADDRESS", &HBAC, 0, 16)

    ' No table or code gives the place of the fields below (lock, NVM, status and trim registers and the
    ' like): each takes free bits of the block its name implies (Cnfg &H0-&H7, Trim &H8-&H2F, User &H30-&H83,
    ' RO &H84-&HCF, RW &HD0-&HF7, loop configuration &H420/&H820, loop status &H480/&H880), overlapping no field;
    ' a trim lock sits beside the debug and address locks, a name found in a sibling's table keeps its place there.
    Public FPGA_RW_0 As New stRegisterList("fpga_rw_0", &HD8, 0, 16)
    ''' <summary>
    ''' Full words at &amp;HD8 and &amp;HDC, with TRIM_TRY_PASSWORD filling &amp;HDA between them.
    ''' All three are in the read-write block, outside isOTP.
    ''' </summary>
    Public FPGA_RW_2 As New stRegisterList("fpga_rw_2", &HDC, 0, 16)
    ''' <summary>
    ''' Offset 8 of &amp;H30, the bit between the two seven-bit address fields; AVS_CLK_HALF_DRV_EN
    ''' takes offset 0. With these two, &amp;H30 is full.
    ''' </summary>
    Public AUTO_LOW_POWER_EN As New stRegisterList("auto_low_power_en", &H30, 8, 1)
    Public AVS_CLK_HALF_DRV_EN As New stRegisterList("avs_clk_half_drv_en", &H30, 0, 1)
    ''' <summary>
    ''' &amp;H84 is full: TRIM_PASSWORD_CORRECT 0, NVM_PTR_CNFG 1-5 (0-31), this field 6-7 and
    ''' LATCHED_PROG 8-15. &amp;H84 is the first byte after the isOTP run &amp;H8-&amp;H83.
    ''' </summary>
    Public CHIP_ENABLES_EFF As New stRegisterList("chip_enables_eff", &H84, 6, 2)
    ''' <summary>
    ''' &amp;H2 and &amp;H0 are in the Cnfg block below ComTrimStart. isOTP begins at &amp;H8, so
    ''' these bytes are not counted as OTP.
    ''' </summary>
    Public CNFG_FIRST_USER_IMAGE As New stRegisterList("cnfg_first_user_image", &H2, 11, 5)
    Public CNFG_GPR_0 As New stRegisterList("cnfg_gpr_0", &H0, 12, 4)
    ''' <summary>
    ''' Offsets 13, 14 and 15 of &amp;H8, the first trim word at ComTrimStart; these bytes are
    ''' inside isOTP.
    ''' </summary>
    Public D2A_IMON_VDAC_PD As New stRegisterList("d2a_imon_vdac_pd", &H8, 15, 1)
    Public D2A_ISNS_AFE_EN_3MHZ_FILT As New stRegisterList("d2a_isns_afe_en_3mhz_filt", &H8, 14, 1)
    Public D2A_POR_SLEEP_MODE_EN As New stRegisterList("d2a_por_sleep_mode_en", &H8, 13, 1)
    ''' <summary>
    ''' Offset 3 of &amp;H420, between C_COMP_UVP_EN at 2 and VID_DAC_HIGH_RES at 4.
    ''' </summary>
    Public L0_CLEAR_VID_DIRECT_ON_0V_VID As New stRegisterList("clear_vid_direct_on_0v_vid", &H420, 3, 1)
    ''' <summary>
    ''' Offset 2 of &amp;H424, between LSPB_ITH and the five-bit response delay.
    ''' </summary>
    Public L0_DR_BLADE_MODE As New stRegisterList("dr_blade_mode", &H424, 2, 1)
    ''' <summary>
    ''' Offsets 1-3 of &amp;H42E, below FC_EXIT_ERR_TH at 4-7.
    ''' </summary>
    Public L0_DVID_DELAY As New stRegisterList("dvid_delay", &H42E, 1, 3)
    ''' <summary>
    ''' Offset 8 of &amp;H426, the bit between KP and KI.
    ''' </summary>
    Public L0_ISNS_HCR_SENSE As New stRegisterList("isns_hcr_sense", &H426, 8, 1)
    ''' <summary>
    ''' &amp;H480 lies past isOTP's loop 0 runs, which end at &amp;H457, so this byte is not counted
    ''' as OTP.
    ''' </summary>
    Public L0_PHASE_ACTIVE As New stRegisterList("phase_active", &H480, 8, 8)
    ''' <summary>
    ''' Offset 0 of &amp;H426, below KP.
    ''' </summary>
    Public L0_REDUCE_DVID_SPEED As New stRegisterList("reduce_dvid_speed", &H426, 0, 1)
    ''' <summary>
    ''' The loop 1 copies of the placements above, each at its loop 0 address plus &amp;H400 with
    ''' the same offset and width.
    ''' </summary>
    Public L1_CLEAR_VID_DIRECT_ON_0V_VID As New stRegisterList("clear_vid_direct_on_0v_vid", &H820, 3, 1)
    Public L1_DR_BLADE_MODE As New stRegisterList("dr_blade_mode", &H824, 2, 1)
    Public L1_DVID_DELAY As New stRegisterList("dvid_delay", &H82E, 1, 3)
    Public L1_ISNS_HCR_SENSE As New stRegisterList("isns_hcr_sense", &H826, 8, 1)
    Public L1_REDUCE_DVID_SPEED As New stRegisterList("reduce_dvid_speed", &H826, 0, 1)
    ''' <summary>
    ''' Offsets 8-15 of &amp;H84.
    ''' </summary>
    Public LATCHED_PROG As New stRegisterList("latched_prog", &H84, 8, 8)
    ''' <summary>
    ''' Offset 8 of &amp;H32, completing that word between WARN2_SRC_SEL and ALLOW_MERGE.
    ''' </summary>
    Public LVT_THRESH_OTHERS As New stRegisterList("lvt_thresh_others", &H32, 8, 1)
    ''' <summary>
    ''' Full word at &amp;HD4, outside isOTP.
    ''' </summary>
    Public NVM_COMMAND As New stRegisterList("nvm_command", &HD4, 0, 16)
    Public NVM_PTR_CNFG As New stRegisterList("nvm_ptr_cnfg", &H84, 1, 5)
    ''' <summary>
    ''' Three bits at offsets 13-15 of &amp;H86; offsets 0-12 of &amp;H86 have no field.
    ''' </summary>
    Public NVM_PTR_TRIM As New stRegisterList("nvm_ptr_trim", &H86, 13, 3)
    ''' <summary>
    ''' &amp;H88 is a full 16-bit word. The companion MSB field takes offsets 7-15 of &amp;H8A, nine
    ''' bits with values 0-511.
    ''' </summary>
    Public NVM_PTR_USER_LSB As New stRegisterList("nvm_ptr_user_lsb", &H88, 0, 16)
    Public NVM_PTR_USER_MSB As New stRegisterList("nvm_ptr_user_msb", &H8A, 7, 9)
    ''' <summary>
    ''' Offset 15 of &amp;HE6, completing the lock bits at 13 and 14.
    ''' </summary>
    Public TRIM_LOCK As New stRegisterList("trim_lock", &HE6, 15, 1)
    ''' <summary>
    ''' Offset 0 of &amp;H84.
    ''' </summary>
    Public TRIM_PASSWORD_CORRECT As New stRegisterList("trim_password_correct", &H84, 0, 1)
    ''' <summary>
    ''' Full word at &amp;HDA.
    ''' </summary>
    Public TRIM_TRY_PASSWORD As New stRegisterList("trim_try_password", &HDA, 0, 16)

    ' One hex string per byte address (0-3071): the bits the fields of the OTP configuration take in that
    ' byte; trim, status and command bytes are 00.
    Public Mask() As String = {"00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "FF", "FF", "FF", "FF", "3F", "FF", "FF", "FF", "FF", "FF", "FF", "DF", "FF", "FF", "BF", "0F", _
        "FF", "FF", "FF", "F7", "FF", "31", "0F", "F0", "1F", "3F", "FF", "FF", "FF", "FF", "3F", "3F", _
        "3F", "3F", "3F", "3F", "3F", "3F", "3F", "3F", "3F", "3F", "3F", "3F", "3F", "3F", "3F", "3F", _
        "3F", "3F", "3F", "3F", "3F", "3F", "3F", "3F", "3F", "3F", "3F", "3F", "3F", "3F", "FF", "FF", _
        "FF", "FF", "FF", "FF", "FF", "FF", "FF", "FF", "FF", "FF", "FF", "FF", "3F", "77", "FF", "FF", _
        "FF", "00", "FF", "FF", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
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
        "FF", "FF", "FF", "FF", "FF", "FF", "FF", "FF", "FF", "7F", "F7", "F7", "FF", "FF", "3F", "7F", _
        "1F", "FF", "7F", "00", "7F", "FF", "60", "C7", "FF", "7F", "1F", "0F", "FF", "FF", "1F", "1F", _
        "F7", "7F", "1F", "1F", "FF", "F3", "1F", "0F", "FF", "3F", "FF", "FF", "FF", "FF", "FF", "FF", _
        "00", "00", "FF", "FF", "FF", "1F", "FF", "31", "00", "00", "00", "00", "00", "00", "00", "00", _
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
        "FF", "FF", "FF", "00", "FF", "00", "FF", "FF", "00", "00", "FF", "FF", "FF", "FF", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "FF", "00", "00", "00", "FF", "FF", "00", "00", "00", "00", "FF", "FF", "FF", "FF", "00", "00", _
        "00", "00", "FF", "FF", "00", "00", "FF", "FF", "00", "00", "00", "00", "00", "00", "00", "00", _
        "FF", "00", "FF", "FF", "FF", "FF", "00", "00", "FF", "FF", "FF", "FF", "FF", "FF", "FF", "FF", _
        "FF", "FF", "00", "00", "00", "00", "FF", "FF", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "FF", "FF", "FF", "00", "FF", "FF", "FF", "FF", "00", "00", _
        "FF", "FF", "FF", "FF", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "FF", "FF", "FF", "00", "FF", "FF", "FF", "FF", "FF", "FF", "FF", "00", "FF", "FF", "FF", "00", _
        "00", "00", "00", "00", "FF", "FF", "00", "00", "00", "00", "00", "00", "00", "00", "FF", "FF", _
        "FF", "00", "FF", "FF", "00", "00", "00", "00", "00", "00", "FF", "FF", "FF", "00", "00", "00", _
        "FF", "FF", "00", "00", "00", "00", "00", "00", "00", "00", "FF", "FF", "FF", "FF", "FF", "FF", _
        "FF", "FF", "FF", "FF", "FF", "FF", "FF", "00", "FF", "FF", "FF", "FF", "00", "00", "00", "00", _
        "00", "00", "00", "00", "FF", "FF", "FF", "FF", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "FF", "FF", "FF", "FF", "FF", "FF", "FF", "FF", "FF", "FF", "FF", "FF", "FF", "FF", "00", "00", _
        "FF", "FF", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "FF", "FF", "FF", "FF", "00", "00", "FF", "FF", "FF", "FF", "FF", "FF", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "FF", "FF", "00", "00", "FF", "FF", "FF", "FF", _
        "FF", "FF", "FF", "FF", "FF", "FF", "FF", "FF", "00", "00", "FF", "FF", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "FF", "FF", "FF", "FF", "00", "00", _
        "FF", "FF", "FF", "FF", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "FF", "FF", "FF", "FF", "FF", "FF", "FF", "FF", _
        "FF", "FF", "FF", "FF", "FF", "FF", "FF", "FF", "FF", "FF", "00", "00", "FF", "FF", "FF", "FF", _
        "FF", "FF", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "FF", "FF", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "FF", "FF", "FF", "FF", "FF", "FF", "FF", "FF", "FF", "7F", "F7", "F7", "FF", "FF", "3F", "7F", _
        "1F", "FF", "7F", "00", "7F", "FF", "60", "C7", "FF", "7F", "1F", "0F", "FF", "FF", "1F", "1F", _
        "F7", "7F", "1F", "1F", "FF", "F3", "1F", "0F", "FF", "3F", "FF", "FF", "FF", "FF", "FF", "FF", _
        "00", "00", "FF", "FF", "FF", "1F", "FF", "31", "00", "00", "00", "00", "00", "00", "00", "00", _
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
        "FF", "FF", "FF", "00", "FF", "00", "FF", "FF", "00", "00", "FF", "FF", "FF", "FF", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "FF", "00", "00", "00", "FF", "FF", "00", "00", "00", "00", "FF", "FF", "FF", "FF", "00", "00", _
        "00", "00", "FF", "FF", "00", "00", "FF", "FF", "00", "00", "00", "00", "00", "00", "00", "00", _
        "FF", "00", "FF", "FF", "FF", "FF", "00", "00", "FF", "FF", "FF", "FF", "FF", "FF", "FF", "FF", _
        "FF", "FF", "00", "00", "00", "00", "FF", "FF", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "FF", "FF", "FF", "00", "FF", "FF", "FF", "FF", "00", "00", _
        "FF", "FF", "FF", "FF", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "FF", "FF", "FF", "00", "FF", "FF", "FF", "FF", "FF", "FF", "FF", "00", "FF", "FF", "FF", "00", _
        "00", "00", "00", "00", "FF", "FF", "00", "00", "00", "00", "00", "00", "00", "00", "FF", "FF", _
        "FF", "00", "FF", "FF", "00", "00", "00", "00", "00", "00", "FF", "FF", "FF", "00", "00", "00", _
        "FF", "FF", "00", "00", "00", "00", "00", "00", "00", "00", "FF", "FF", "FF", "FF", "FF", "FF", _
        "FF", "FF", "FF", "FF", "FF", "FF", "FF", "00", "FF", "FF", "FF", "FF", "00", "00", "00", "00", _
        "00", "00", "00", "00", "FF", "FF", "FF", "FF", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "FF", "FF", "FF", "FF", "FF", "FF", "FF", "FF", "FF", "FF", "FF", "FF", "FF", "FF", "00", "00", _
        "FF", "FF", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "FF", "FF", "FF", "FF", "00", "00", "FF", "FF", "FF", "FF", "FF", "FF", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "FF", "FF", "00", "00", "FF", "FF", "FF", "FF", _
        "FF", "FF", "FF", "FF", "FF", "FF", "FF", "FF", "00", "00", "FF", "FF", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "FF", "FF", "FF", "FF", "00", "00", _
        "FF", "FF", "FF", "FF", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "FF", "FF", "FF", "FF", "FF", "FF", "FF", "FF", _
        "FF", "FF", "FF", "FF", "FF", "FF", "FF", "FF", "FF", "FF", "00", "00", "FF", "FF", "FF", "FF", _
        "FF", "FF", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "FF", "FF", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", _
        "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00", "00"}

    ' Byte addresses stored in the OTP image: the trim blocks, the common user block, and every byte of the
    ' loop configuration and PMBus fields.
    Public isOTP As Collections.Generic.List(Of Integer)

    ''' <summary>
    ''' Builds isOTP from a table of inclusive byte ranges. The field initializers, Mask included,
    ''' have already run when this body starts, so isOTP is the last member set and is Nothing until
    ''' then. The ranges ascend and never overlap, so the list comes out sorted, with each address
    ''' appearing once.
    ''' </summary>
    Sub New()
        ' Each row is {first, last}, both inclusive. {&H8, &H83} adds 124 addresses, and {&H452,
        ' &H457} adds 6, covering the words &H452, &H454 and &H456. The gaps between rows are
        ' words that no declared field uses, such as &H450, &H608 and &H646. A field added in a
        ' gap is not counted as OTP until a row is widened or added.
        Dim ranges(,) As Integer = { _
            {&H8, &H83}, _
            {&H400, &H44F}, _
            {&H452, &H457}, _
            {&H600, &H607}, _
            {&H60A, &H60D}, _
            {&H620, &H621}, _
            {&H624, &H625}, _
            {&H62A, &H62D}, _
            {&H632, &H633}, _
            {&H636, &H637}, _
            {&H640, &H645}, _
            {&H648, &H651}, _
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
            {&H6F0, &H6FD}, _
            {&H700, &H701}, _
            {&H710, &H713}, _
            {&H716, &H71B}, _
            {&H728, &H729}, _
            {&H72C, &H737}, _
            {&H73A, &H73B}, _
            {&H75A, &H75D}, _
            {&H760, &H763}, _
            {&H788, &H799}, _
            {&H79C, &H7A1}, _
            {&H7AC, &H7AD}, _
            {&H800, &H84F}, _
            {&H852, &H857}, _
            {&HA00, &HA07}, _
            {&HA0A, &HA0D}, _
            {&HA20, &HA21}, _
            {&HA24, &HA25}, _
            {&HA2A, &HA2D}, _
            {&HA32, &HA33}, _
            {&HA36, &HA37}, _
            {&HA40, &HA45}, _
            {&HA48, &HA51}, _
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
            {&HAF0, &HAFD}, _
            {&HB00, &HB01}, _
            {&HB10, &HB13}, _
            {&HB16, &HB1B}, _
            {&HB28, &HB29}, _
            {&HB2C, &HB37}, _
            {&HB3A, &HB3B}, _
            {&HB5A, &HB5D}, _
            {&HB60, &HB63}, _
            {&HB88, &HB99}, _
            {&HB9C, &HBA1}, _
            {&HBAC, &HBFF}} ' through 0x0BFF, the last byte the register-map save writes and the loader reads
        ' A new list is made each time the class is constructed; SugarloafR1 holds one instance,
        ' so for it this runs once.
        isOTP = New Collections.Generic.List(Of Integer)
        ' GetUpperBound(0) is the last row index of the two-dimensional table, so each row is
        ' visited once, in table order.
        For r As Integer = 0 To ranges.GetUpperBound(0)
            ' Inclusive bounds: a row with equal ends contributes one address, and a row whose
            ' start is above its end adds nothing, because a For loop with step 1 does not run.
            For i As Integer = ranges(r, 0) To ranges(r, 1)
                ' Appends in ascending order. A lookup with Contains scans the list element by
                ' element.
                isOTP.Add(i)
            Next
        Next
    End Sub
End Class
End Module
