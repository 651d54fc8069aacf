' Value decoders of the register lists (called by DecodeRegisterValue). Units, scales and enumerated
' values are those the help texts of the family's RegDesigner table give; fields whose text gives none
' are not listed, so their value decodes to Nothing, as in the Brother and Manhattan decoders.
Partial Module UtilityModule

    ''' <summary>
    ''' Evsanor and EvsanorR1, whose tables give the same texts for these fields.
    ''' </summary>
    Private Function DecodeRegisterValueEvsanor(ByVal family As String, ByVal command As String, ByVal value As Integer) As String

        ' Temp starts as Nothing and is only set by a matching branch. A command with no Case
        ' label returns Nothing, and so does a listed enumerated command whose value has no Case.
        ' For example, avs2pmb_update_mode with value 2 or vrhot_mode with value 5 both return
        ' Nothing. The family argument is not read anywhere in this function.
        Dim Temp As String

        ' The command string is matched against each label in order, and the first matching Case
        ' decides the text. Saddleback's decoder sends its unmatched commands here, so changing a
        ' label here also changes what Saddleback returns for that field.
        Select Case command
            Case "avs_alert_req_disable", "avs_data_half_drv_en", "avs_clk_pullup_en", "avs_mdata_pullup_en",
                 "avs_sdata_pullup_en", "d2p_enable_lvt_thresh", "vaux_uv_en", "vcc_uv_en",
                 "global_fault_en", "enable_poc_flag", "vin_uvp_en", "en_iout_oc_on_cat_fault",
                 "pmb_page_plus_latch_new_page", "pi_cal_correct_en", "i2c_scl_deglitch_en",
                 "i2c_sda_deglitch_en", "d2p_pwm_en_tri_state_boost_mod8", "d2p_pwm_en_tri_state_boost_mod7",
                 "d2p_pwm_en_tri_state_boost_mod6", "d2p_pwm_en_tri_state_boost_mod5",
                 "d2p_pwm_en_tri_state_boost_mod14", "tsen_fault_en", "pi_fault_en",
                 "relative_ovp_thresh_en", "en_ovp_on_disable", "relative_uvp_thresh_en", "lspb_en",
                 "auto_ps_mode"
                ' Only 0 reads as Disable; any other value, negative ones included, reads as
                ' Enable. Fields added to this label list get this two-state reading without any
                ' range check.
                If value = 0 Then
                    Temp = "Disable"
                Else
                    Temp = "Enable"
                End If
            Case "avs2pmb_update_mode"
                ' Each enumerated field below lists only the codes its help text gives, with no
                ' Case Else, so any other code falls through with Temp still Nothing.
                Select Case value
                    Case 0
                        Temp = "normal mode"
                    Case 1
                        Temp = "B mode"
                End Select
            Case "avs_tco_delay_mode"
                Select Case value
                    Case 0
                        Temp = "data is clocked out on the pre-glitch-eater-clock"
                    Case 1
                        Temp = "data is clocked out on the post-glitcher-eater-clock"
                End Select
            Case "avs_glitch_eater_del"
                Select Case value
                    Case 0
                        Temp = "1.2ns"
                    Case 1
                        Temp = "2.4ns"
                    Case 2
                        Temp = "3.3ns"
                    Case 3
                        Temp = "5ns"
                End Select
            Case "avs_delay_skew"
                Select Case value
                    Case 0
                        Temp = "0.56ns"
                    Case 1
                        Temp = "1.8ns"
                    Case 2
                        Temp = "2.7ns"
                    Case 3
                        Temp = "4.5ns"
                End Select
            Case "avs_filter_corner"
                Select Case value
                    Case 0
                        Temp = "time constant=0.1ns"
                    Case 1
                        Temp = "time constant=1.4ns"
                    Case 2
                        Temp = "time constant=2.44ns"
                    Case 3
                        Temp = "time constant=4.5ns"
                End Select
            Case "avs_iout_bw"
                Select Case value
                    Case 0
                        Temp = "2.5 KHz"
                    Case 1
                        Temp = "5 KHz"
                    Case 2
                        Temp = "7.5 KHz"
                    Case 3
                        Temp = "60 KHz"
                End Select
            Case "loop_2_phase_active_ps1", "loop_1_phase_active_ps1"
                Select Case value
                    Case 0
                        Temp = "1 phase"
                    Case 1
                        Temp = "2 phases"
                End Select
            Case "vcpu_high_release_en"
                Select Case value
                    Case 0
                        Temp = "dont release"
                    Case 1
                        Temp = "release"
                End Select
            ' Codes 0 to 4 are named here, and Saddleback overrides codes 2 and 4 with its own
            ' text, so edits to this table do not reach Saddleback for those two codes.
            Case "vrhot_mode"
                Select Case value
                    Case 0
                        Temp = "vrhot"
                    Case 1
                        Temp = "vrhot or Icritical"
                    Case 2
                        Temp = "vrhot or OCP"
                    Case 3
                        Temp = "Icritical"
                    Case 4
                        Temp = "ext tsen"
                End Select
            Case "vaux_uv_hth", "vaux_uv_lth"
                ' In VB the / operator always divides as Double, so value 48 gives 1.5 V rather
                ' than a truncated 1. Double.ToString formats with the current culture, so the
                ' decimal separator in this and every other fractional result follows the
                ' machine's locale.
                Temp = (value / 32).ToString & " V"
            Case "pmb_timeout_disable"
                ' The sense is inverted to match the field name: value 0 (timeout not disabled)
                ' reads Enable, and any nonzero value reads Disable.
                If value = 0 Then
                    Temp = "Enable"
                Else
                    Temp = "Disable"
                End If
            Case "pmb_salert_disable"
                ' Here the field gets its own SALERT texts, while SugarloafR1 groups
                ' pmb_salert_disable with the inverted Enable/Disable fields.
                Select Case value
                    Case 1
                        Temp = "SALERT not supported"
                    Case 0
                        Temp = "SALERT is supported"
                End Select
            Case "pmb_pec_mode"
                Select Case value
                    Case 0
                        Temp = "automatic_pec"
                    Case 1
                        Temp = "pec_off"
                    Case 2
                        Temp = "pec_always_on"
                End Select
            Case "i2c_use_addr_offset"
                Select Case value
                    Case 1
                        Temp = "nvm_plus_ext_resistor"
                    Case 0
                        Temp = "nvm_only"
                End Select
            Case "fixed_measured_iin_offset", "iin_fixed_offset"
                ' The value goes through Int2Bin with width 5 and back through Bin2Int with True
                ' before being divided by 32. SugarloafR1 uses the same width and divisor for
                ' iin_fixed_offset, while the Rangeley decoder uses width 8 for that field.
                Temp = (Bin2Int(Int2Bin(value, 5), True) / 32).ToString & " A"
            Case "ph1_current_offset", "ph2_current_offset", "ph3_current_offset", "ph4_current_offset",
                 "ph5_current_offset", "ph6_current_offset", "ph7_current_offset", "ph8_current_offset"
                ' The phase offsets use the same round trip at width 6 and then divide by 4. The
                ' Saddleback decoder repeats this formula for ph9 and ph10, and SugarloafR1
                ' repeats it for ph1 through ph16.
                Temp = (Bin2Int(Int2Bin(value, 6), True) / 4).ToString & " A"
            Case "bcc_time"
                ' An Integer times the Double literal gives a Double, so value 1 reads 41.66 ns
                ' and value 0 reads 0 ns. Saddleback's min_off_time uses the same step.
                Temp = (value * 41.66).ToString & " ns"
            Case "write_protect_mode"
                Select Case value
                    Case 0
                        Temp = "password"
                    Case 1
                        Temp = "lock_forever"
                End Select
            Case "write_protect_section"
                Select Case value
                    Case 0
                        Temp = "no_protection"
                    Case 1
                        Temp = "protect_configuration"
                    Case 2
                        Temp = "reserved"
                    Case 3
                        Temp = "protect_all"
                End Select
            Case "read_protect_section"
                Select Case value
                    Case 0
                        Temp = "no_protection"
                    Case 1
                        Temp = "protect_configuration"
                    Case 2
                        Temp = "protect_all_but_telemetry"
                    Case 3
                        Temp = "protect_all"
                End Select
            Case "imon_max_code"
                ' The ^ operator returns a Double power of two: value 0 gives 32 A and value 3
                ' gives 2^8 = 256 A. Each increment doubles the result.
                Temp = (2 ^ (value + 5)).ToString & " A"
            Case "telemetry_bw"
                Select Case value
                    Case 0
                        Temp = "0.81hz"
                    Case 1
                        Temp = "1.62hz"
                    Case 2
                        Temp = "3.24hz"
                    Case 3
                        Temp = "6.48hz"
                    Case 4
                        Temp = "12.96hz"
                    Case 5
                        Temp = "25.96hz"
                    Case 6
                        Temp = "52.01hz"
                    Case 7
                        Temp = "104.44hz"
                End Select
            Case "loop_1_read_iout_scale"
                Select Case value
                    Case 0
                        Temp = "[u9.1]"
                    Case 1
                        Temp = "[u8.2]"
                End Select
            Case "fc_hth", "err_lth", "hspb_err_th"
                ' These three fields share a 4 mV step, so value 5 reads 20 mV. diode_emu_thresh
                ' further down uses the same step but appends a lowercase unit.
                Temp = (value * 4).ToString & " mV"
            Case "fc_shape"
                Temp = (value * 3).ToString & " %"
            Case "v_lift"
                Temp = (value * 2).ToString & " mV"
            Case "db_duration"
                ' The + 1 keeps code 0 from reading as zero time: value 0 gives 666 ns and value 2
                ' gives 1998 ns.
                Temp = ((value + 1) * 666).ToString & " ns"
            Case "fc_slope_th"
                Temp = (value * 12).ToString & " mV/us"
            Case "bbrk_freq_th"
                Select Case value
                    Case 0
                        Temp = "187.6 KHz"
                    Case 1
                        Temp = "281.4 KHz"
                    Case 2
                        Temp = "375.2 KHz"
                    Case 3
                        Temp = "469 KHz"
                End Select
            Case "avs_alert_mask"
                Select Case value
                    Case 1
                        Temp = "block"
                    Case 0
                        Temp = "no block"
                End Select
            Case "vmax_value"
                ' This is a linear code with an offset: value 0 reads 755 mV and value 2 reads
                ' 2*120 + 755 = 995 mV. SugarloafR1 uses the same formula.
                Temp = (value * 120 + 755).ToString & " mV"
            Case "dcr_sense"
                Select Case value
                    Case 1
                        Temp = "dcr current sense"
                    Case 0
                        Temp = "rdson current sense"
                End Select
            Case "dutyc_nom"
                ' No unit is appended; value 128 gives 128*5/256 = 2.5.
                Temp = (value * 5 / 256).ToString
            Case "isns_d_gain"
                Temp = (Bin2Int(Int2Bin(value, 4), True) / 8).ToString
            Case "vaux_b1", "vaux_b2"
                Temp = (value * 0.125).ToString & " V"
            Case "isns_vaux_gain1", "isns_vaux_gain2"
                Temp = (value / 64).ToString
            Case "isyn_p"
                ' The exponent is offset by 8, so value 8 gives 1, value 9 gives 2, and value 0
                ' gives 2^-8 = 0.00390625. isyn_i below follows the same form with an offset of
                ' 14.
                Temp = (2 ^ (value - 8)).ToString
            Case "isyn_ig_window"
                Temp = (value * 160).ToString & " ns"
            Case "isyn_i"
                Temp = (2 ^ (value - 14)).ToString
            Case "pwm_neg_dly", "pwm_pos_dly"
                Temp = (value * 10).ToString & " ns"
            Case "psi_oc_en"
                Select Case value
                    Case 1
                        Temp = "shutdown loop"
                    Case 0
                        Temp = "add phases"
                End Select
            Case "phase_current_limit"
                Temp = (value / 2).ToString & " A"
            Case "psi_oc_limit"
                Temp = (value * 2).ToString & " A"
            Case "c_comp_ovp_en"
                Select Case value
                    Case 1
                        Temp = "use the common comparator for OVP"
                    Case 0
                        Temp = "use the ADC for OVP"
                End Select
            Case "relative_uvp_thresh"
                Select Case value
                    Case 0
                        Temp = "50mv"
                    Case 1
                        Temp = "100mv"
                    Case 2
                        Temp = "150mv"
                    Case 3
                        Temp = "200mv"
                    Case 4
                        Temp = "250mv"
                    Case 5
                        Temp = "300mv"
                    Case 6
                        Temp = "350mv"
                    Case 7
                        Temp = "400mv"
                End Select
            Case "c_comp_uvp_en"
                Select Case value
                    Case 1
                        Temp = "use the common comparator for UVP"
                    Case 0
                        Temp = "use the ADC for UVP"
                End Select
            Case "loadline_bw"
                ' The + 1 makes code 0 read as 30 KHz rather than 0; value 3 gives 120 KHz.
                Temp = ((value + 1) * 30).ToString & " KHz"
            Case "iin_per_phase_offset"
                Temp = (Bin2Int(Int2Bin(value, 5), True) / 128).ToString & " A"
            Case "hspb_exit_latency", "hspb_enter_latency"
                Temp = (value * 333).ToString & " ns"
            Case "hspb_thresh"
                Temp = (value).ToString & " A"
            Case "kp", "kpole1"
                ' This reads the value as a mantissa and exponent. The low two bits are added to
                ' 4, giving a mantissa of 4 to 7. The remaining bits, shifted right by 2, form the
                ' exponent, offset here by 9. For value 38: 38 And 3 = 2, 38 >> 2 = 9, so the
                ' result is 6 * 2^0 = 6. For value 9 the result is 5 * 2^-7 = 0.0390625.
                Temp = ((4 + (value And 3)) * 2 ^ ((value >> 2) - 9)).ToString
            Case "ki"
                ' This uses the same packing as kp, with an exponent offset of 21. For value 85:
                ' 85 And 3 = 1, 85 >> 2 = 21, so the result is 5 * 2^0 = 5. kd and kpole2 below
                ' differ only in their offsets, 10 and 8.
                Temp = ((4 + (value And 3)) * 2 ^ ((value >> 2) - 21)).ToString
            Case "kd"
                Temp = ((4 + (value And 3)) * 2 ^ ((value >> 2) - 10)).ToString
            Case "kpole2"
                Temp = ((4 + (value And 3)) * 2 ^ ((value >> 2) - 8)).ToString
            Case "diode_emu_thresh"
                Temp = (value * 4).ToString & " mv"
            Case "de_off_time_adj"
                Temp = (value * 41.7).ToString & " ns"
            Case "inductor_ni_thresh"
                Temp = (value / 4).ToString & " A"
        End Select
        ' The result is returned as set above, or as Nothing when no branch assigned it.
        Return Temp
    End Function

    ''' <summary>
    ''' Saddleback and SaddlebackR1 (where the two tables differ, family picks the text). Fields that read as
    ''' on Evsanor are passed to its decoder.
    ''' regMap is the caller's register image; no field here needs it.
    ''' </summary>
    Private Function DecodeRegisterValueSaddleback(ByVal family As String, ByVal command As String, ByVal value As Integer, ByVal regMap() As String) As String

        ' Labels in this Select override Evsanor's for the same command because they are tested
        ' first. This is how vrhot_mode and the four loop gains get Saddleback-specific text.
        ' Every other command falls to Case Else, so Evsanor's result, Nothing included, is what
        ' comes back for it.
        Dim Temp As String

        Select Case command
            Case "tot_pin_warn_thresh"
                Temp = (value * 2).ToString & " W"
            Case "lcl_ctrl_offset"
                Temp = (value * 10).ToString & " VIDDAC"
            Case "cfg_vaux_enable", "brother_fault_en", "phase_hl_fault_en", "phase_weak_fault_en",
                 "d2p_pwm_en_tri_state_boost_mod10", "d2p_pwm_en_tri_state_boost_mod9",
                 "d2p_pwm_en_tri_state_boost_mod15", "vout_filter_en"
                ' Same two-state rule as Evsanor: 0 is Disable and any other value is Enable.
                If value = 0 Then
                    Temp = "Disable"
                Else
                    Temp = "Enable"
                End If
            ' This table differs from Evsanor's only at codes 2 and 4, which read Reserved here.
            ' Codes above 4 return Nothing.
            Case "vrhot_mode"
                Select Case value
                    Case 0
                        Temp = "vrhot"
                    Case 1
                        Temp = "vrhot or Icritical"
                    Case 2
                        Temp = "Reserved"
                    Case 3
                        Temp = "Icritical"
                    Case 4
                        Temp = "Reserved"
                End Select
            Case "ph9_current_offset", "ph10_current_offset"
                ' Phases 9 and 10 are decoded here because Evsanor's phase list stops at ph8. They
                ' use the same width-6 round trip divided by 4.
                Temp = (Bin2Int(Int2Bin(value, 6), True) / 4).ToString & " A"
            Case "current_limit_i"
                ' The exponent offset of 13 makes value 13 read as 1 and value 14 read as 2. No
                ' unit is appended.
                Temp = (2 ^ (value - 13)).ToString
            Case "phase_drop_dly"
                ' The exponent is 1 + value, so value 0 gives 2 and value 2 gives 8.
                Temp = (2 ^ (1 + value)).ToString
            Case "phase_high_fault_thr"
                Temp = (value * 5).ToString & " A"
            Case "fine_vout_adjust"
                ' The Integer product is divided as Double, so value 8 gives 5 mV and value 3
                ' gives 1.875 mV.
                Temp = (value * 5 / 8).ToString & " mV"
            Case "lspb_thr"
                Temp = (value * 4).ToString & " A"
            Case "kp"
                ' family is compared exactly with "SaddlebackR1". Any other string, "Saddleback"
                ' included, takes the Else branch, whose exponent offsets equal Evsanor's for the
                ' same gain.
                If family = "SaddlebackR1" Then
                    ' For R1 the offset is 7 instead of 9. With value 28 (28 And 3 = 0, 28 >> 2 =
                    ' 7), R1 gives 4 * 2^0 = 4, while the Else branch gives 4 * 2^-2 = 1.
                    Temp = ((4 + (value And 3)) * 2 ^ ((value >> 2) - 7)).ToString
                Else
                    Temp = ((4 + (value And 3)) * 2 ^ ((value >> 2) - 9)).ToString
                End If
            Case "ki"
                If family = "SaddlebackR1" Then
                    ' For the same code, R1's offset of 18 yields a result 2^3 = 8 times larger
                    ' than the offset of 21 in the Else branch.
                    Temp = ((4 + (value And 3)) * 2 ^ ((value >> 2) - 18)).ToString
                Else
                    Temp = ((4 + (value And 3)) * 2 ^ ((value >> 2) - 21)).ToString
                End If
            Case "kd"
                If family = "SaddlebackR1" Then
                    ' R1's kd offset of 3 against 10 makes the same code read 2^7 = 128 times
                    ' larger on R1.
                    Temp = ((4 + (value And 3)) * 2 ^ ((value >> 2) - 3)).ToString
                Else
                    Temp = ((4 + (value And 3)) * 2 ^ ((value >> 2) - 10)).ToString
                End If
            Case "kpole2"
                If family = "SaddlebackR1" Then
                    ' Here R1's offset of 9 is larger than the Else branch's 8, so R1 reads half
                    ' the value for the same code.
                    Temp = ((4 + (value And 3)) * 2 ^ ((value >> 2) - 9)).ToString
                Else
                    Temp = ((4 + (value And 3)) * 2 ^ ((value >> 2) - 8)).ToString
                End If
            Case "min_off_time"
                Temp = (value * 41.66).ToString & " ns"
            Case "current_limit_p"
                ' The exponent offset of 3 makes value 3 read as 1 and value 0 read as 0.125.
                Temp = (2 ^ (value - 3)).ToString
            Case Else
                ' The family is passed on unchanged, but the Evsanor decoder does not read it.
                ' Commands unknown there also return Nothing here.
                Temp = DecodeRegisterValueEvsanor(family, command, value)
        End Select
        Return Temp
    End Function

    ''' <summary>
    ''' SugarloafR1.
    ''' </summary>
    Private Function DecodeRegisterValueSugarloafR1(ByVal family As String, ByVal command As String, ByVal value As Integer) As String

        ' As in the other decoders, Temp stays Nothing for unlisted commands and unlisted codes.
        ' family is not read here, but SugarloafR0 and the Rangeley decoder both send their
        ' unmatched commands to this function.
        Dim Temp As String

        Select Case command
            Case "avs_alert_req_disable", "global_fault_en", "enable_poc_flag", "vaux_uv_en", "vcc_uv_en",
                 "vin_uvp_en", "en_iout_oc_on_cat_fault", "vcpu_high_release_en",
                 "pmb_page_plus_latch_new_page", "avs_tco_delay_mode", "d2p_pwm_en_tri_state_boost_mod1_8",
                 "avs_data_half_drv_en", "avs_clk_pullup_en", "avs_mdata_pullup_en", "avs_sdata_pullup_en",
                 "tsen_fault_en", "psi_oc_en", "pi_fault_en", "relative_ovp_thresh_en", "en_ovp_on_disable",
                 "relative_uvp_thresh_en", "lspb_en", "auto_ps_mode"
                ' Zero is Disable and any other value is Enable. This list includes
                ' vcpu_high_release_en, avs_tco_delay_mode and psi_oc_en, which Evsanor instead
                ' decodes with their own texts.
                If value = 0 Then
                    Temp = "Disable"
                Else
                    Temp = "Enable"
                End If
            Case "lvt_thresh_avs", "lvt_thresh_enable", "lvt_thresh_en2_pwrok", "lvt_thresh_i2c"
                ' The four threshold-select fields share one mapping: 0 is TTL, 1 is LVT, and
                ' anything else returns Nothing.
                Select Case value
                    Case 0
                        Temp = "TTL"
                    Case 1
                        Temp = "LVT"
                End Select
            Case "nvidia_vid_resolution"
                Select Case value
                    Case 0
                        Temp = "5mV"
                    Case 1
                        Temp = "10mV"
                End Select
            Case "vin_div_mode"
                Select Case value
                    Case 0
                        Temp = "1/14"
                    Case 1
                        Temp = "1/22"
                End Select
            Case "loop_1_phase_active_ps1", "loop_2_phase_active_ps1"
                Select Case value
                    Case 0
                        Temp = "1 phase"
                    Case 1
                        Temp = "2 phases"
                End Select
            Case "vaux_uv_hth", "vaux_uv_lth"
                Temp = (value / 32).ToString & " V"
            Case "i2c_reduced_delay"
                Select Case value
                    Case 0
                        Temp = "400ns"
                    Case 1
                        Temp = "40ns"
                End Select
            Case "pmb_timeout_disable", "pmb_salert_disable", "never_decay_down"
                ' The sense is inverted: 0 reads Enable and nonzero reads Disable.
                ' pmb_salert_disable joins this group here instead of having Evsanor's SALERT
                ' texts.
                If value = 0 Then
                    Temp = "Enable"
                Else
                    Temp = "Disable"
                End If
            Case "pmb_pec_mode"
                Select Case value
                    Case 0
                        Temp = "automatic_pec"
                    Case 1
                        Temp = "pec_off"
                    Case 2
                        Temp = "pec_always_on"
                End Select
            Case "ph1_current_offset", "ph2_current_offset", "ph3_current_offset", "ph4_current_offset",
                 "ph5_current_offset", "ph6_current_offset", "ph7_current_offset", "ph8_current_offset",
                 "ph9_current_offset", "ph10_current_offset", "ph11_current_offset", "ph12_current_offset",
                 "ph13_current_offset", "ph14_current_offset", "ph15_current_offset", "ph16_current_offset"
                ' Sixteen phase offsets share the width-6 round trip divided by 4, so this family
                ' covers phases 9 to 16 that Evsanor lacks.
                Temp = (Bin2Int(Int2Bin(value, 6), True) / 4).ToString & " A"
            Case "allow_merge"
                Select Case value
                    Case 1
                        Temp = "Allow pulses on a phase to merge"
                    Case 0
                        Temp = "Force a 40 ns off time between pulses"
                End Select
            Case "over_temp_hys"
                Select Case value
                    Case 0
                        Temp = "8C"
                    Case 1
                        Temp = "16C"
                End Select
            Case "fast_pb_update"
                Select Case value
                    Case 1
                        Temp = "4 KHz"
                    Case 0
                        Temp = "1 KHz"
                End Select
            Case "bcc_time"
                Temp = (value * 41.66).ToString & " ns"
            Case "write_protect_mode"
                Select Case value
                    Case 0
                        Temp = "password"
                    Case 1
                        Temp = "lock_forever"
                End Select
            Case "write_protect_section"
                Select Case value
                    Case 0
                        Temp = "no_protection"
                    Case 1
                        Temp = "protect_configuration"
                    Case 2
                        Temp = "reserved"
                    Case 3
                        Temp = "protect_all"
                End Select
            Case "read_protect_section"
                Select Case value
                    Case 0
                        Temp = "no_protection"
                    Case 1
                        Temp = "protect_configuration"
                    Case 2
                        Temp = "protect_all_but_telemetry"
                    Case 3
                        Temp = "protect_all"
                End Select
            Case "imon_max_code"
                Temp = (2 ^ (value + 5)).ToString & " A"
            Case "err_lth", "fc_entry_err_th", "fc_exit_err_th", "hspb_err_th"
                Temp = (value * 4).ToString & " mV"
            Case "fc_entry_slope_th", "fc_exit_slope_th"
                Temp = (value * 12).ToString & " mV/us"
            Case "fc_shape"
                Temp = (value * 3).ToString & " %"
            Case "db_duration"
                Temp = ((value + 1) * 666).ToString & " ns"
            Case "bbrk_freq_th"
                ' bbrk_freq_th is a formula here rather than a table. Value 0 gives 93.8 KHz,
                ' value 2 gives 187.6 KHz and value 8 gives 469 KHz. Those last two match the
                ' first and last entries of SugarloafR0's table for codes 0 and 3.
                Temp = ((value + 2) * 46.9).ToString & " KHz"
            Case "v_lift"
                Temp = (value * 2).ToString & " mV"
            Case "limit_fc"
                Select Case value
                    Case 0
                        Temp = "don't limit ATA"
                    Case 1
                        Temp = "disable ATA beyond bbrk_freq_th"
                End Select
            Case "limit_overshoot"
                Select Case value
                    Case 0
                        Temp = "don't limit overshoot protection using err_lth"
                    Case 1
                        Temp = "disable overshoot protection beyond bbrk_freq_th"
                End Select
            Case "vmax_value"
                Temp = (value * 120 + 755).ToString & " mV"
            Case "isns_afe_attenuation_enable"
                Select Case value
                    Case 0
                        Temp = "no attenuation"
                    Case 1
                        Temp = "attenuate"
                End Select
            Case "vaux_b1", "vaux_b2"
                Temp = (value * 0.125).ToString & " V"
            Case "isns_vaux_gain1", "isns_vaux_gain2"
                Temp = (value / 64).ToString
            Case "tc_offset"
                ' The width-4 round trip is scaled by 0.000122 with no unit appended. Value 1
                ' gives 0.000122.
                Temp = (Bin2Int(Int2Bin(value, 4), True) * 0.122E-3).ToString
            Case "isyn_p"
                Temp = (2 ^ (value - 8)).ToString
            Case "isyn_ig_window"
                Temp = (value * 160).ToString & " ns"
            Case "isyn_i"
                Temp = (2 ^ (value - 14)).ToString
            Case "pwm_neg_dly", "pwm_pos_dly"
                Temp = (value * 10).ToString & " ns"
            Case "psi_oc_limit", "svi_iout_oc_fault_limit"
                ' svi_iout_oc_fault_limit shares psi_oc_limit's 2 A step, so value 10 gives 20 A.
                Temp = (value * 2).ToString & " A"
            Case "iout_oc_fault_resp_dly"
                Temp = (value * 5).ToString & " usec"
            Case "phase_current_limit"
                Temp = (value / 2).ToString & " A"
            Case "icc_max", "hspb_thresh"
                Temp = (value).ToString & " A"
            Case "c_comp_ovp_en"
                Select Case value
                    Case 1
                        Temp = "use the common comparator for OVP"
                    Case 0
                        Temp = "use the ADC for OVP"
                End Select
            Case "c_comp_uvp_en"
                Select Case value
                    Case 1
                        Temp = "use the common comparator for UVP"
                    Case 0
                        Temp = "use the ADC for UVP"
                End Select
            Case "loadline_bw"
                Temp = ((value + 1) * 30).ToString & " KHz"
            Case "VOUT_DROOP"
                ' This is the only label written in upper case. It must match the command text
                ' exactly as the caller passes it. Value 256 gives 5 mohms.
                Temp = (value * 5 / 256).ToString & " mohms"
            Case "iin_per_phase_offset"
                Temp = (Bin2Int(Int2Bin(value, 5), True) / 128).ToString & " A"
            Case "iin_fixed_offset"
                Temp = (Bin2Int(Int2Bin(value, 5), True) / 32).ToString & " A"
            Case "svid_fine_offset", "vboot"
                ' There is a 6.25 mV step: value 160 gives 1000 mV.
                Temp = (value * 6.25).ToString & " mV"
            Case "svid_vout_offset"
                ' This is the only field that uses width 8 for the Int2Bin/Bin2Int round trip in
                ' this family before scaling by 6.25 mV.
                Temp = (Bin2Int(Int2Bin(value, 8), True) * 6.25).ToString & " mV"
            Case "lspb_ith"
                Select Case value
                    Case 0
                        Temp = "1A"
                    Case 1
                        Temp = "2A"
                End Select
            Case "hspb_enter_latency", "hspb_exit_latency"
                Temp = (value * 333).ToString & " ns"
            Case "kp"
                ' Unlike Evsanor, kp here has a four-bit mantissa: 16 plus the low four bits, with
                ' the upper bits as the exponent offset by 8. For value 133: 133 And 15 = 5, 133
                ' >> 4 = 8, so the result is 21 * 2^0 = 21. ki and kd use the same layout with
                ' offsets 18 and 2.
                Temp = ((16 + (value And 15)) * 2 ^ ((value >> 4) - 8)).ToString
            Case "ki"
                Temp = ((16 + (value And 15)) * 2 ^ ((value >> 4) - 18)).ToString
            Case "kd"
                Temp = ((16 + (value And 15)) * 2 ^ ((value >> 4) - 2)).ToString
            Case "kpole1"
                ' kpole1 and kpole2 keep the two-bit-mantissa layout of Evsanor with the same
                ' offsets (9 and 8). Only kp, ki and kd changed layout in this family.
                Temp = ((4 + (value And 3)) * 2 ^ ((value >> 2) - 9)).ToString
            Case "kpole2"
                Temp = ((4 + (value And 3)) * 2 ^ ((value >> 2) - 8)).ToString
            Case "diode_emu_thresh"
                Temp = (value * 4).ToString & " mv"
            Case "de_off_time_adj"
                Temp = (value * 41.7).ToString & " ns"
            Case "inductor_ni_thresh"
                Temp = (value / 4).ToString & " A"
            Case "max_pw"
                ' There is a 20.83 ns step: value 1 gives 20.83 ns and value 0 gives 0 ns.
                Temp = (value * 20.83).ToString & " ns"
        End Select
        ' The result is returned as set above, or as Nothing when no branch matched.
        Return Temp
    End Function

    ''' <summary>
    ''' SugarloafR0: the fields whose text differs from SugarloafR1; the rest read as on R1.
    ''' </summary>
    Private Function DecodeRegisterValueSugarloafR0(ByVal family As String, ByVal command As String, ByVal value As Integer) As String

        ' Only the seven commands below are decoded differently from SugarloafR1. Every other
        ' command, including ones SugarloafR1 does not know, goes to its decoder through Case
        ' Else.
        Dim Temp As String

        Select Case command
            ' This is a four-entry table where SugarloafR1 uses a formula. Codes above 3 return
            ' Nothing here instead of a computed frequency.
            Case "bbrk_freq_th"
                Select Case value
                    Case 0
                        Temp = "187.6 KHz"
                    Case 1
                        Temp = "281.4 KHz"
                    Case 2
                        Temp = "375.2 KHz"
                    Case 3
                        Temp = "469 KHz"
                End Select
            Case "dutyc_nom"
                ' SugarloafR1 has no dutyc_nom label, so without this case R0 would return Nothing
                ' for it. The formula matches Evsanor's: value 128 gives 2.5.
                Temp = (value * 5 / 256).ToString
            Case "isns_d_gain"
                Temp = (Bin2Int(Int2Bin(value, 4), True) / 8).ToString
            Case "kp"
                ' This uses the same four-bit-mantissa layout as SugarloafR1 but with offset 9
                ' instead of 8, so each code reads half of R1's value. Value 133 gives 21 * 2^-1 =
                ' 10.5.
                Temp = ((16 + (value And 15)) * 2 ^ ((value >> 4) - 9)).ToString
            Case "ki"
                Temp = ((16 + (value And 15)) * 2 ^ ((value >> 4) - 19)).ToString
            Case "kd"
                ' The kd offset of 4 against R1's 2 makes each code read a quarter of R1's value.
                Temp = ((16 + (value And 15)) * 2 ^ ((value >> 4) - 4)).ToString
            Case "de_off_time_adj"
                ' The step is 62.5 ns instead of R1's 41.7 ns, so value 2 gives 125 ns here.
                Temp = (value * 62.5).ToString & " ns"
            Case Else
                ' The family string is passed through, but SugarloafR1's decoder does not use it.
                Temp = DecodeRegisterValueSugarloafR1(family, command, value)
        End Select
        Return Temp
    End Function

    ''' <summary>
    ''' Rangeley, including the SVI3 fields: the fields whose text differs from SugarloafR1; the rest read as on R1.
    ''' </summary>
    Private Function DecodeDeviceRegisterValue(ByVal family As String, ByVal command As String, ByVal value As Integer) As String

        ' Rangeley overrides the fields below and sends every other command to SugarloafR1, not
        ' SugarloafR0. kp and ki therefore use R1's offsets, while kd is overridden here.
        Dim Temp As String

        Select Case command
            ' These threshold selects have Rangeley-specific names but share the TTL/LVT mapping
            ' of SugarloafR1's lvt_thresh fields.
            Case "lvt_thresh_avs_svi", "lvt_thresh_en_both", "lvt_thresh_resetl_pwrok"
                Select Case value
                    Case 0
                        Temp = "TTL"
                    Case 1
                        Temp = "LVT"
                End Select
            Case "allow_pulses_to_merge"
                Select Case value
                    Case 1
                        Temp = "Allow pulses on a phase to merge"
                    Case 0
                        Temp = "Force a 40 ns off time between pulses"
                End Select
            Case "iin_per_phase_offset"
                ' The round-trip width is 8 here against SugarloafR1's 5, with the same divisor of
                ' 128.
                Temp = (Bin2Int(Int2Bin(value, 8), True) / 128).ToString & " A"
            Case "iin_fixed_offset"
                ' Width 8 replaces SugarloafR1's width 5, with the same divisor of 32.
                Temp = (Bin2Int(Int2Bin(value, 8), True) / 32).ToString & " A"
            Case "ll_bps_bw"
                ' This uses the four-bit-mantissa layout with exponent offset 20. Value 240 (240
                ' And 15 = 0, 240 >> 4 = 15) gives 16 * 2^-5 = 0.5.
                Temp = ((16 + (value And 15)) * 2 ^ ((value >> 4) - 20)).ToString
            Case "ll_ls_bw", "ll_lr_bw"
                ' The same layout with offset 15: value 240 gives 16 * 2^0 = 16.
                Temp = ((16 + (value And 15)) * 2 ^ ((value >> 4) - 15)).ToString
            Case "kd"
                ' The kd offset of 1 overrides SugarloafR1's offset of 2. Value 18 (18 And 15 = 2,
                ' 18 >> 4 = 1) gives 18 * 2^0 = 18.
                Temp = ((16 + (value And 15)) * 2 ^ ((value >> 4) - 1)).ToString
            Case "de_off_time_adj"
                Temp = (value * 62.5).ToString & " ns"
            Case "svi3_max_vout_supported"
                Temp = (value * 20).ToString & " mV"
            Case "svi3_min_vout_supported"
                Temp = (value * 5).ToString & " mV"
            Case "up_slew_rate"
                ' The + 2.5 keeps code 0 from reading as zero slew: value 0 gives 2.5 mV/us and
                ' value 3 gives 10 mV/us.
                Temp = (value * 2.5 + 2.5).ToString & " mV/us"
            Case "vid_max", "vid_min"
                ' Code 0 is reserved to mean Disabled and never reaches the formula, so the lowest
                ' numeric reading is value 1, which gives 260 mV.
                If value = 0 Then
                    Temp = "Disabled"
                Else
                    ' Value 5 gives 5*10 + 250 = 300 mV.
                    Temp = (value * 10 + 250).ToString & " mV"
                End If
            Case "vout_offset"
                If value = 0 Then
                    Temp = "Disabled"
                Else
                    ' The offset is centred on code 50: value 50 gives 0 mV, value 1 gives -245 mV
                    ' and value 60 gives 50 mV. Code 0 is again Disabled rather than -250 mV.
                    Temp = (value * 5 - 250).ToString & " mV"
                End If
            Case "otp_thresh", "vrhot_thresh"
                If value = 0 Then
                    Temp = "Disabled"
                Else
                    ' The temperature is value minus 40: value 125 gives 85 °C and value 41 gives
                    ' 1 °C. Code 0 reads Disabled rather than -40 °C.
                    Temp = (value - 40).ToString & " °C"
                End If
            Case "ovp_ref"
                Select Case value
                    Case 0
                        Temp = "VID"
                    Case 1
                        Temp = "VID_MAX"
                End Select
            Case "ovp_delta"
                If value = 0 Then
                    Temp = "Disabled"
                Else
                    ' Value 1 gives 100 mV and each further step adds 50 mV. Code 0 is Disabled.
                    Temp = (value * 50 + 50).ToString & " mV"
                End If
            Case "uvp_ref"
                Select Case value
                    Case 0
                        Temp = "VID"
                    Case 1
                        Temp = "VID_MIN"
                End Select
            Case "uvp_delta"
                If value = 0 Then
                    Temp = "Disabled"
                Else
                    ' This mirrors ovp_delta with a negative sign: value 1 gives -100 mV and value
                    ' 3 gives -200 mV.
                    Temp = (value * -50 - 50).ToString & " mV"
                End If
            Case Else
                ' This falls back to SugarloafR1's decoder, so the R0-specific overrides such as
                ' bbrk_freq_th's table do not apply to Rangeley.
                Temp = DecodeRegisterValueSugarloafR1(family, command, value)
        End Select
        ' The result is returned as set above, or as SugarloafR1's answer, which may be Nothing.
        Return Temp
    End Function

End Module
