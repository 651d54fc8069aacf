Imports System.Threading
Imports System.Numerics
Imports System.IO.Ports
Imports System.Windows.Forms.DataVisualization
Imports System.Windows.Forms.DataVisualization.Charting

Partial Module UtilityModule

    ''' <summary>
    ''' Turns the raw value of one named register field into display text. Fields with two states
    ''' read 0 as the first text and any nonzero value as the second. When command is not listed, or
    ''' value has no entry in a nested Select, the function ends without a Return and gives Nothing.
    ''' family is only passed on to FastSlewRate.
    ''' </summary>
    Private Function DecodeRegisterValueManhattan(ByVal family As String, ByVal command As String, ByVal value As Integer) As String
        ' The VID step in volts (5 mV), used by VoutMax and the VID and output offsets.
        Dim Delay As Single = 0.005
        Dim VR_Mode() As String = {"150 mV", "200 mV", "250 mV", "325 mV", "350 mV", "375 mV", "400 mV", "500 mV"}
        Dim Thrm_cal() As String = {"25%", "50%", "75%", "100%"}
        Dim Dly_Tune() As String = {"0.1 ns", "1.4 ns", "2.44 ns", "4.5 ns"}
        Dim Osc_Freq() As String = {"1591.5 MHz", "113.7 MHz", "65.4 MHz", "35.4 MHz"}
        Dim Vcc() As String = {"100%", "102%", "104%", "106%", "100%", "98%", "96%", "94%"}
        Dim Delays() As String = {"1.2 ns", "2.4 ns", "3.3 ns", "5 ns"}
        Dim Delays2() As String = {"0 ns", "1.24 ns", "2.14 ns", "3.94 ns"}
        ' Indexed directly by dither_clock_rate, so value must be 0 to 7; codes 6 and 7 have no
        ' frequency.
        Dim Cntrl_Freq() As String = {"48MHz", "24MHz", "12MHz", "6MHz", "3MHz", "1.5MHz", "Not Valid", "Not Valid"}
        ' Indexed directly by telemetry_bw, so value must be 0 to 7. The step doubles per code:
        ' 0.69, 1.39, 2.78 Hz and so on.
        Dim HSM_Bandwidth() As String = {"0.69 Hz", "1.39 Hz", "2.78 Hz", "5.55 Hz", "11.1 Hz", "22.2 Hz", "44.6 Hz", "89.5 HZ"}
        ' The first Case whose list holds command runs, and no Case runs on into the next.
        ' Comparison is against the whole key string, so a key that is spelled differently matches
        ' nothing and the function gives Nothing.
        Select Case command
            ' This single-line If returns in both branches, so a matching key always returns here.
            ' Most of the two-state keys below follow the same pattern.
            Case "lanletra_cmd_mode" : If value = 0 Then Return "Disable" Else Return "Enable"
            Case "ack_support" : If value = 0 Then Return "Not support" Else Return "Support"
            Case "enab_svi_c_d_pullup" : If value = 0 Then Return "Disable" Else Return "Enable"
            Case "enab_svi_t_pullup" : If value = 0 Then Return "Disable" Else Return "Enable"
            ' Only codes 0 to 2 have names. Any other value leaves the inner Select without a
            ' Return, so the function ends and gives Nothing.
            Case "loop_1_lanletra_address", "loop_2_lanletra_address"
                Select Case value
                    Case 0
                        Return "VDD0"
                    Case 1
                        Return "NB"
                    Case 2
                        Return "VDD1"
                End Select

            ' Returns empty text for any value without looking at it.
            Case "lanletra_not_p2p_mode" : Return ""
            Case "interface_mode" : If value = 0 Then Return "CMOS" Else Return "Open Drain"
            ' Both branches return an empty string, so these fields show empty text whatever the
            ' value. The p_boost fields below do the same.
            Case "loop_1_d_boost", "loop_2_d_boost"
                If value = 0 Then Return "" Else Return ""
            Case "loop_1_p_boost", "loop_2_p_boost" : Return ""
            ' 12 mV/us per step, so 5 gives "60mV/us".
            Case "loop_1_fc_slope_th", "loop_2_fc_slope_th" : Return (value * 12).ToString + "mV/us"
            ' 2 mV per step.
            Case "loop_1_v_lift", "loop_2_v_lift" : Return (2 * value).ToString + " mV"
            Case "loop_1_diode_brake", "loop_2_diode_brake"
                If value = 0 Then Return "Disable Diode Braking During Load Release" Else Return "Enable Diode Braking During Load Release"
            Case "loop_1_db_duration", "loop_2_db_duration"
                ' 625 ns base plus 667 ns per step. 0 gives 625 ns; 1 gives 1292 ns, which is
                ' shown as "1.292 us" because it passes 1000.
                value = 625 + value * 667
                ' The / operator always yields a Double, so the microsecond form keeps its
                ' fractions: 2 gives 625 + 1334 = 1959, which reads "1.959 us".
                If value > 1000 Then Return Format(value / 1000, "0.000").ToString + " us" Else Return value.ToString + " ns"
            ' Code 0 turns the threshold off; otherwise it is 4 mV per step.
            Case "loop_1_err_lth", "loop_2_err_lth" : If value = 0 Then Return "Disable" Else Return (value * 4).ToString + "mV"
            ' 3% per step, so 10 gives "30%".
            Case "loop_1_fc_shape", "loop_2_fc_shape" : Return (value * 3).ToString + "%"
            ' Code 15 disables ATA instead of meaning 60 mV.
            Case "loop_1_fc_hth", "loop_2_fc_hth" : If value = 15 Then Return "ATA Disabled" Else Return (value * 4).ToString + "mV"
            ' 8 per step with no unit attached, so 4 gives "32".
            Case "loop_1_fc_d", "loop_2_fc_d" : Return (value * 8).ToString
            Case "loop_1_fc_p", "loop_2_fc_p"
                ' 0.25 per step with code 0 reserved for disabled, so 3 gives "0.75".
                If value = 0 Then Return "ATA disabled" Else Return Format(value * 0.25, "0.00")
            Case "trunc_en" : If value = 0 Then Return "Disable" Else Return "Enable"
            Case "alert_on_slew_rate_mode"
                If value = 0 Then Return "Set alert according to DAC" Else Return "Set alert according to slew rate"
            Case "always_decay_down"
                If value = 0 Then Return "Do not automatically decay" Else Return "Automatically decay"
            Case "dvid_dalert_mode"
                If value = 0 Then Return "Disable" Else Return "Enable alert on DAC reaches target voltage"
            ' Each further code adds 64 / 96, about 0.667 us, so 1 gives 191 / 96 = "1.990 us".
            Case "loop_1_dvid_bb_delay", "loop_2_dvid_bb_delay"
                ' Delay is ((value + 1) * 64 + 63) / 96 us, so 0 gives 127 / 96 = "1.323 us".
                Return Format(((value + 1) * 64 + 63) / 96, "0.000") + " us"
            ' 50 uF per step behind a label, so 20 gives "Load Capacitance: 1000 uF".
            Case "loop_1_c", "loop_2_c" : Return "Load Capacitance: " + (value * 50).ToString + " uF"
            ' Same 50 uF scale as loop_c but with no label, so 3 gives "150 uF". loop_1_c_up below
            ' reads the same way.
            Case "loop_1_c_down" : Return (value * 50).ToString + " uF"
            Case "loop_1_c_up" : Return (value * 50).ToString + " uF"
            Case "loop_1_ll_bw", "loop_2_ll_bw"
                ' The 4-bit code is a small float: the first two binary digits are Exp and the
                ' last two are Mant.
                Dim Exp As Integer = Bin2Int(Int2Bin(value, 4).Substring(0, 2), False)
                ' Across the 4-bit range, value 0 gives Exp 0, Mant 0 and f = 4 / 512 = 0.0078125.
                ' Value 15 gives Exp 3, Mant 3 and f = 7 / 64 = 0.109375, the largest f.
                Dim Mant As Integer = Bin2Int(Int2Bin(value, 4).Substring(2, 2), False)
                ' f = (4 + Mant) * 2^(Exp - 9). For value 6 (binary 0110), Exp = 1, Mant = 2 and f
                ' = 6 / 256 = 0.0234375.
                Dim f As Single = ((4 + Mant) * (2 ^ (Exp - 9)))
                ' For that f: 0.0234375 * 48000 = 1125, divided by pi * sqrt(4 - 0.09375 -
                ' 0.00055), which is about 6.2087. The result is "181.20 KHz".
                Return Format(f * 48000 / (Math.PI * (4 - (4 * f) - (f ^ 2)) ^ 0.5), "##00.00").ToString + " KHz"
            ' Unlike the Format calls elsewhere, the product goes to text through ToString, so the
            ' number of digits shown is not fixed.
            Case "loop_1_dvid_delay", "loop_2_dvid_delay"
                ' 1.33 us per step with an offset of one, so 2 gives about 3.99 us.
                Return ((value + 1) * 1.33).ToString + " us"
            ' The rate depends on family as well as value. Whatever FastSlewRate returns is turned
            ' to text with ToString and given the unit.
            Case "loop_1_sr_fast", "loop_2_sr_fast"
                Return FastSlewRate(family, value).ToString + " mV/us"
            ' 2 ^ value is a Double, so 3 gives "Reduce slew rate to 1/8".
            Case "reduce_dvid_speed"
                ' Each step halves the rate again, so 2 gives "1/4".
                If value = 0 Then Return "Speed as programmed" Else Return "Reduce slew rate to 1/" + (2 ^ value).ToString
            Case "vid_decay_mode" : If value = 0 Then Return "PS2 Only" Else Return "PS1 and PS2"
            Case "v3_low_en" : If value = 0 Then Return "Disable" Else Return "Enable"
            Case "cfp_en" : If value = 0 Then Return "Disable" Else Return "Enable"
            Case "driver_fault_en" : If value = 0 Then Return "Disable" Else Return "Enable"
            Case "current_limiting_en" : If value = 0 Then Return "Disable" Else Return "Enable"
            Case "delay_ocp" : If value = 0 Then Return "Disable" Else Return "Enable"
            ' 2 A per step.
            Case "loop_1_ocp_thr", "loop_2_ocp_thr" : Return (value * 2).ToString + " A"
            ' 1 A per step with no scaling, so 150 gives "150 A".
            Case "loop_1_icc_max", "loop_2_icc_max" : Return value.ToString + " A"
            ' 2 A per step, the same as ocp_thr, so 50 gives "100 A".
            Case "loop_1_slow_iph_max", "loop_2_slow_iph_max" : Return (value * 2).ToString + " A"
            Case "oc_en" : If value = 0 Then Return "Disable" Else Return "enable"
            Case "individual_mode" : If value = 0 Then Return "Both loops react" Else Return "Only the faulted loop reacts"
            ' Codes 0 to 3 have texts. Any higher value falls out of the inner Select and the
            ' function gives Nothing.
            Case "ocp_mode"
                Select Case value
                    Case 0 : Return "Shutdown Immediately"
                    Case 1 : Return "Shutdown After 7 Tries"
                    Case 2 : Return "Continuous Hiccup"
                    Case 3 : Return "shutdown after 2 tries at startup/shutdown immediately during operation"
                End Select
            ' Codes 2 and 3 give the same text. Code 1 differs from them only by naming the
            ' faulted loop.
            Case "pi_fault_en"
                Select Case value
                    Case 0 : Return "Disable phase current fault"
                    Case 1 : Return "Shutdown the faulted loop"
                    Case 2 : Return "Shutdown the loop"
                    Case 3 : Return "Shutdown the loop"
                End Select
            Case "otp_en" : If value = 0 Then Return "Disable" Else Return "Enable"
            ' Offset of 64, so 21 gives 85. ChrW("&HB0") is the degree sign, character 176.
            Case "temp_max" : Return (64 + value).ToString + " " + ChrW("&HB0") + "C"
            Case "loop_1_c_comp_ovp_en", "loop_2_c_comp_ovp_en"
                If value = 0 Then Return "Use ADC for OVP 248mV" Else Return "Use the common comparator"
            Case "en_ovp_on_disable" : If value = 0 Then Return "OVP disabled on EN low" Else Return "OVP enabled on EN low"
            ' Codes are not in voltage order: 2 is 1.2 V and 1 is 1.275 V.
            Case "fix_ovp_thresh"
                Select Case value
                    Case 0 : Return "2.5V"
                    Case 2 : Return "1.2V"
                    Case 1 : Return "1.275V"
                    Case 3 : Return "1.35V"
                End Select
            Case "vcpu_high_release_en" : If value = 0 Then Return "Disable" Else Return "Enable"
            Case "vcpu_high_en" : If value = 0 Then Return "Disable" Else Return "Enable"
            Case "disable_vcpu_high_with_no_vin"
                If value = 0 Then Return "Enable Vcpu high all the time" Else Return "Disable Vcpu high when input voltage is not present"
            Case "loop_1_c_comp_uvp_en", "loop_2_c_comp_uvp_en"
                If value = 0 Then Return "Use ADC for UVP 248mV" Else Return "Use the common comparator"
            Case "disable_vcpu_low_on_start_up"
                If value = 0 Then Return "Enable Vcpu low on startup" Else Return "Disable Vcpu low on startup"
            Case "vcpu_low_en" : If value = 0 Then Return "Disable" Else Return "Enable"
            Case "vaux_en" : If value = 0 Then Return "Disable" Else Return "Enable"
            Case "vin2_en" : If value = 0 Then Return "Disable" Else Return "Enable"
            ' 1/16 V per step, so 160 gives "10 V". The same scale is used for the three
            ' thresholds below.
            Case "vin1_uv_hth" : Return (value / 16).ToString + " V"
            Case "vin1_uv_lth" : Return (value / 16).ToString + " V"
            Case "vin2_uv_hth" : Return (value / 16).ToString + " V"
            Case "vin2_uv_lth" : Return (value / 16).ToString + " V"
            ' This key is separate from "salert_polarity" further down, which lists the two CMOS
            ' codes 2 and 3 in the opposite order. Keep the two tables apart.
            Case "salert_palarity"
                Select Case value
                    Case 0 : Return "Open drain active low"
                    Case 1 : Return "Open drain active high"
                    Case 2 : Return "CMOS active low"
                    Case 3 : Return "CMOS active high"
                End Select
            ' 4 mV per step, so 3 gives "12 mV".
            Case "loop_1_v_lift_err_th", "loop_2_v_lift_err_th" : Return (value * 4).ToString + " mV"
            ' ovp_thresh has an empty Case. It still claims the key, so the Select ends at once
            ' and the function gives Nothing for every value; it does not run into ovp_uvp_delay
            ' below.
            Case "ovp_thresh"
            Case "ovp_uvp_delay" : If value = 0 Then Return "Disable" Else Return "Enable"
            Case "disable_vcpu_high_with_no_v12"
                If value = 0 Then Return "Enable Vcpu High all the time" Else Return "Disable Vcpu High when 12V is off"
            ' uvp_thresh is empty in the same way as ovp_thresh and gives Nothing for every value.
            Case "uvp_thresh"
            Case "v12_high_en" : If value = 0 Then Return "Disable" Else Return "Enable"
            Case "v12_low_en" : If value = 0 Then Return "Disable" Else Return "Enable"
            ' Both branches give an empty string, so this field and loop_1_config_chip_enable
            ' below show empty text for any value.
            Case "dont_restart_gamer_on_0_v" : If value = 0 Then Return "" Else Return ""
            Case "loop_1_config_chip_enable"
                If value = 0 Then Return "" Else Return ""
            ' Upper-case hex padded to two digits, so 10 gives "x0A".
            Case "gpr_1", "gpr_2" : Return "x" + Hex(value).PadLeft(2, "0")
            Case "loop_1_gpu_start_dvid", "loop_2_gpu_start_dvid"
                If value = 0 Then Return "Go to Vboot" Else Return "Enable GPU Mode"
            Case "gpu_loop_1_dvid_speed", "gpu_loop_2_dvid_speed"
                If value = 0 Then Return "Fast DVID" Else Return "Slow DVID"
            ' All eight keys share one scale. The top code 255 gives 0.30625 + 1.59375 = "1.900
            ' V".
            Case "gpu_main_vid_value_0", "gpu_main_vid_value_1", "gpu_main_vid_value_2", "gpu_main_vid_value_3", "gpu_main_vid_value_4", "gpu_main_vid_value_5", "gpu_main_vid_value_6", "gpu_main_vid_value_7"
                ' Code 0 means off. Otherwise the voltage is 0.30625 V plus 6.25 mV per step, so
                ' 95 gives "0.900 V".
                If value = 0 Then Return "Off" Else Return Format(0.30625 + (value * 0.00625), "0.000") + " V"
            Case "gpu_second_vid_value_0", "gpu_second_vid_value_1"
                ' This scale runs downward: (248 - value) * 6.25 mV, so 88 gives "1.000 V" and 247
                ' gives 6.25 mV. Codes 248 and above read as off.
                If value > 247 Then Return "Off" Else Return Format((248 - value) * 0.00625, "0.000") + " V"
            Case "dis_sm_alert" : If value = 0 Then Return "Enable SM_ALERT" Else Return "Disable SM_ALERT"
            Case "i2c_take_addr_from_ext"
                ' Comparing the Integer with the string "0" converts the string to a number, so
                ' this tests the same thing as value = 0 does in the other fields.
                If value = "0" Then Return "NVM only" Else Return "NVM + Ext Resistor"
            Case "i2c_lock" : If value = 0 Then Return "Unlock i2c address" Else Return "Lock i2c address"
            ' Same format as the gpr fields. PadLeft only adds zeros and never cuts, so values
            ' above 255 keep all their digits: 300 gives "x12C".
            Case "i2c_address" : Return "x" + Hex(value).PadLeft(2, "0")
            Case "i2c_high_speed_mode"
                If value = 0 Then Return "Normal & fast mode (100 - 400 KHz)" Else Return "HS mode enabled (1 MHz)"
            ' The PMBus address fields use the same padded "x" form as i2c_address, so 16 gives
            ' "x10".
            Case "loop_1_pmbus_addr", "loop_2_pmbus_addr" : Return "x" + Hex(value).PadLeft(2, "0")
            Case "salert_polarity"
                Select Case value
                    Case 0 : Return "Open drain active low"
                    Case 1 : Return "Open drain active high"
                    Case 2 : Return "CMOS active high"
                    Case 3 : Return "CMOS active low"
                End Select
            Case "addr_16_mode" : If value = 0 Then Return "12 Bins" Else Return "16 Bins"
            ' The value is shown as the character with that code, for example 65 gives "A".
            Case "pmbus_mfr_id_byte1", "pmbus_mfr_id_byte2" : Return Chr(value)
            ' Code 3 is named Reserved. Values above 3 give Nothing.
            Case "pec_mode"
                Select Case value
                    Case 0 : Return "ACK Transactions With or Without PEC"
                    Case 1 : Return "Only ACK Transactions Without PEC"
                    Case 2 : Return "Only ACK Transactions With PEC"
                    Case 3 : Return "Reserved"
                End Select
            ' This one has no padding, so 10 gives "xA", unlike the padded address fields.
            Case "loop_1_svid_local_addr", "loop_2_svid_local_addr" : Return "x" + Hex(value)
            Case "address_lock" : If value = 0 Then Return "Unlock PMBus and SVID address registers" Else Return "Lock PMBus and SVID address registers"
            ' 1.365 ms per step; 0 turns the timeout off.
            Case "pmbus_timeout_value" : If value = 0 Then Return "Disable timeout" Else Return (value * 1.365).ToString + " ms"
            Case "add_delay_to_i2c" : If value = 0 Then Return "Use normal 30ns hold time" Else Return "Select 300ns hold time"
            Case "ara_enabled" : If value = 0 Then Return "Disable ARA" Else Return "Enable ARA"
            Case "loop_1_vr_ready_0v", "loop_2_vr_ready_0v"
                If value = 0 Then Return "Shutdown" Else Return "Stays ready"
            Case "auto_alert" : If value = 0 Then Return "Disable" Else Return "Enable"
            Case "early_clear_enable" : If value = 0 Then Return "Disable" Else Return "Enable"
            ' Code 1 gives 50 steps of 5 mV, about 0.25 V, and each further code adds 5 mV. Code 0
            ' skips the 49-step offset and reads "0 V".
            Case "loop_1_VoutMax", "loop_2_VoutMax"
                If value = 0 Then Return "0 V" Else Return ((49 + value) * Delay).ToString + " V"
            ' 0 leaves the slow clock in use, so it reads "Clock freq reduced". Any nonzero value
            ' reads as the normal frequency.
            Case "ps3_slow_clk_disable" : If value = 0 Then Return "Clock freq reduced" Else Return "Normal clock freq"
            Case "slow_end_dvid_enable" : If value = 0 Then Return "Disable slower rate" Else Return "Enable slower rate"
            Case "svid_power_state_read_mode" : If value = 0 Then Return "Read VR power state" Else Return "Read CPU power state"
            Case "svid_take_addr_from_ext"
                If value = 0 Then Return "NVM only" Else Return "NVM + Ext offset"
            Case "v12_clear_register_enable" : If value = 0 Then Return "Disable" Else Return "Enable"
            ' For all three pad fields, 0 selects half strength and any nonzero value selects full
            ' strength. Pads 1, 2 and 3 are the SVT, SVC and SVD drivers.
            Case "en_half_drv_pad_1"
                If value = 0 Then Return "SVT driver uses half strength" Else Return "SVT driver uses full strength"
            Case "en_half_drv_pad_2"
                If value = 0 Then Return "SVC driver uses half strength" Else Return "SVC driver uses full strength"
            Case "en_half_drv_pad_3"
                If value = 0 Then Return "SVD driver uses half strength" Else Return "SVD driver uses full strength"
            Case "loop_1_lock_vid", "loop_2_lock_vid"
                If value = 0 Then Return "Unlock SVID interface" Else Return "Lock SVID interface"
            Case "svid_bw" : If value = 0 Then Return "102 Hz" Else Return "879 Hz"
            Case "decay_alert_mode"
                If value = 0 Then Return "Don't set alert" Else Return "Set the alert"
            Case "disable_ps_in_dvid"
                ' The text for 0 spans two lines joined by vbCrLf.
                If value = 0 Then Return "SetPS Allowed During DVID in VR12.5 Only." & vbCrLf & "Disabled in other VR Modes" Else Return "SetPS Disabled During DVID in all VR Modes."
            Case "ps3_isense_shutdown_disable"
                If value = 0 Then Return "Isense off during PS3" Else Return "Isense on during PS3"
            Case "second_enable_pin_select"
                If value = 0 Then Return "Set VR12.X from NVM" Else Return "Set VR12.X from pin"
            Case "vr125_alert_on_startup" : If value = 0 Then Return "Off" Else Return "On"
            Case "vr125_disable_second_loop" : If value = 0 Then Return "Loop 2 Vout Enabled" Else Return "Loop 2 Vout Disabled"
            Case "vr125_loop_2_addr_active" : If value = 0 Then Return "Loop 2 Address Inactive" Else Return "Loop 2 Address Active"
            Case "vr125_mode_nvm" : If value = 0 Then Return "VR12 Mode" Else Return "VR12.5 Mode"
            Case "vr125_translate" : If value = 0 Then Return "Take Vboot from Vboot Register" Else Return "Take Vboot from Translate Vboot"
            Case "alert_on_0v" : If value = 0 Then Return "Don't Set Alert# When Vout = 0V" Else Return "Set Alert# When Vout = 0V"
            Case "ps4_dvid_or_decay" : If value = 0 Then Return "DVID" Else Return "Decay"
            Case "ps4_enable" : If value = 0 Then Return "Disable" Else Return "Enable"
            Case "ps4_single_multi_out" : If value = 0 Then Return "Single" Else Return "Multi_out"
            Case "vr126_mode" : If value = 0 Then Return "V12.6 Disable" Else Return "V12.6 Enable"
            ' 0.025 mohm per step, so 40 gives about 1 mohm. loop_2_ll_reg below uses twice that
            ' step, 0.05 mohm.
            Case "loop_1_ll_reg" : Return (value * 0.025).ToString + " mohm"
            Case "loop_2_ll_reg" : Return (value * 0.05).ToString + " mohm"
            Case "loop_1_ll_en", "loop_2_ll_en" : If value = 0 Then Return "Disable" Else Return "Enable"
            Case "loop_1_rll", "loop_2_rll"
                ' Two linear pieces that meet without a gap. Codes 0 to 4 climb from -100% in 15%
                ' steps (4 gives -40%). Codes 5 to 28 climb in 5% steps (5 gives -35%, 28 gives
                ' 80%). Anything higher stays at 80%.
                If value < 5 Then Return (-100 + value * 15).ToString + "%"
                If value < 29 Then Return (-60 + value * 5).ToString + "%"
                Return "80%"
            Case "loop_1_rll_override"
                If value = 0 Then Return "Disable loop 1 rll" Else Return "Enable loop 1 rll"
            Case "loop_2_rll_override"
                If value = 0 Then Return "Disable loop 2 rll" Else Return "Enable loop 2 rll"
            Case "loop_1_manual_ll_scale", "loop_2_manual_ll_scale"
                Select Case value
                    Case 0 : Return "No change"
                    ' 1 gives -20% and 2 gives -40%.
                    Case 1, 2 : Return (-20 * value).ToString + "%"
                    Case 3 : Return "Disable loadline"
                End Select
            Case "loop_1_loadline_trim", "loop_2_loadline_trim"
                ' A 4-bit signed code. Codes 0 to 7 add 5% per step.
                If value < 8 Then Return "Increase " + (value * 5).ToString + "%"
                ' Codes 8 to 15 are negative: 12 becomes -4, and the text reads "Decrease -20%".
                Return "Decrease " + ((value - 16) * 5).ToString + "%"
            ' Only two settings: 0 gives 1.25 us and any nonzero value gives 10 us.
            Case "scale_speed" : If value = 0 Then Return "1.25 us" Else Return "10 us"
            Case "loop_1_manual_type", "loop_2_manual_type"
                If value = 0 Then Return "Fixed voltage" Else Return "Fixed offset"
            ' The raw code is appended as it is, so 3 gives "Override to PS3".
            Case "loop_1_manual_ps", "loop_2_manual_ps" : Return "Override to PS" + value.ToString
            Case "loop_1_ps_override", "loop_2_ps_override"
                If value = 0 Then Return "Disable manual PS" Else Return "Enable manual PS"
            ' smb_del_skew, smb_filter_corner and svid_del_skew list the same four texts, each in
            ' its own Select, so a change to one table does not carry over to the others.
            Case "smb_del_skew"
                Select Case value
                    Case 0 : Return "0.56 ns"
                    Case 1 : Return "1.8 ns"
                    Case 2 : Return "2.7 ns"
                    Case 3 : Return "4.5 ns"
                End Select
            Case "smb_filter_corner"
                Select Case value
                    Case 0 : Return "0.56 ns"
                    Case 1 : Return "1.8 ns"
                    Case 2 : Return "2.7 ns"
                    Case 3 : Return "4.5 ns"
                End Select
            ' These texts match the Delays array declared at the top, but this Select returns its
            ' own literals, so editing the array does not change them. svid_glitch_eater_del
            ' repeats them as well.
            Case "smb_glitch_eater_del"
                Select Case value
                    Case 0 : Return "1.2 ns"
                    Case 1 : Return "2.4 ns"
                    Case 2 : Return "3.3 ns"
                    Case 3 : Return "5 ns"
                End Select
            Case "smb_tco_delay_mode"
                If value = 0 Then Return "Dout Pre-glitch Eater" Else Return "Dout Post-glitch Eater"
            Case "svid_del_skew"
                Select Case value
                    Case 0 : Return "0.56 ns"
                    Case 1 : Return "1.8 ns"
                    Case 2 : Return "2.7 ns"
                    Case 3 : Return "4.5 ns"
                End Select
            ' Unlike smb_filter_corner, this table uses the texts that the Dly_Tune array at the
            ' top also holds, again as separate literals.
            Case "svid_filter_corner"
                Select Case value
                    Case 0 : Return "0.1 ns"
                    Case 1 : Return "1.4 ns"
                    Case 2 : Return "2.44 ns"
                    Case 3 : Return "4.5 ns"
                End Select
            Case "svid_glitch_eater_del"
                Select Case value
                    Case 0 : Return "1.2 ns"
                    Case 1 : Return "2.4 ns"
                    Case 2 : Return "3.3 ns"
                    Case 3 : Return "5 ns"
                End Select
            Case "svid_tco_delay_mode"
                If value = 0 Then Return "Dout Pre-glitch Eater" Else Return "Dout Post-glitch Eater"
            Case "pwm_moving_avg_en"
                If value = 0 Then Return "Disable" Else Return "Enable"
            Case "pwm_vid_resolution"
                If value = 0 Then Return "5 mV" Else Return "10 mV"
            ' 1/32 A per step, so 16 gives "0.5 A".
            Case "loop_1_iin_fixed_offset", "loop_2_iin_fixed_offset" : Return (value / 32).ToString + " A"
            ' 1/128 A per step, four times finer than the fixed offset, so 64 gives "0.5 A".
            Case "loop_1_iin_per_phase_offset", "loop_2_iin_per_phase_offset" : Return (value / 128).ToString + " A"
            Case "loop_1_temp_offset", "loop_2_temp_offset"
                ' A 6-bit two's-complement field: 32 to 63 stand for -32 to -1, so 40 gives -24.
                If value > 31 Then value = value - 64
                Return value.ToString + ChrW("&HB0") + "C"
            Case "loop_1_vid_offset", "loop_2_vid_offset"
                ' A 4-bit two's-complement field: 8 to 15 stand for -8 to -1, so 12 gives -4.
                If value > 7 Then value = value - 16
                ' After the sign fix, the +1 shifts the scale by one 5 mV step. 0 gives about 5
                ' mV, 15 (-1) gives 0 mV, 8 (-8) gives about -35 mV and 7 gives about 40 mV.
                Return ((value + 1) * Delay * 1000).ToString + " mV"
            Case "loop_1_vout_offset", "loop_2_vout_offset"
                ' An 8-bit two's-complement field: 128 to 255 stand for -128 to -1, so 200 gives
                ' -56.
                If value > 127 Then value = value - 256
                ' There is no +1 shift here. -56 gives about -280 mV, 127 gives about 635 mV and
                ' 128 (-128) gives about -640 mV.
                Return (value * Delay * 1000).ToString + " mV"
            Case "loop_1_hspb_enable", "loop_2_hspb_enable"
                If value = 0 Then Return "Disable" Else Return "Enable"
            Case "loop_1_hspb_delta", "loop_2_hspb_delta"
                ' 40.ToString binds first. The string "40" is then multiplied as a number and the
                ' product is joined to " ns", so 2 gives "120 ns".
                If value = 0 Then Return "Disable HSPB" Else Return (value + 1) * 40.ToString & " ns"
            ' 4.ToString binds first, as above, so 5 gives "20 mV".
            Case "loop_1_hspb_hth", "loop_2_hspb_hth" : Return value * 4.ToString & " mV"
            ' 46.9 KHz per step.
            Case "loop_1_hspb_fth", "loop_2_hspb_fth" : Return (value * 46.9).ToString + " KHz"
            Case "loop_1_low_pbal_en", "loop_2_low_pbal_en"
                If value = 0 Then Return "Disable" Else Return "Enable"
            ' Value 0 gives "0.0%", and the gain rises faster as value nears 64: 32 gives 1 / 0.5
            ' - 1 = "100.0%" and 48 gives 1 / 0.25 - 1 = "300.0%".
            Case "ph1_gain", "ph2_gain", "ph3_gain", "ph4_gain", "ph5_gain", "ph6_gain", "ph7_gain", "ph8_gain"
                ' The gain is 1 / (1 - value / 64) - 1, shown as a percentage. For example, 16
                ' gives 1 / 0.75 - 1 = "33.3%".
                Return Format(1 / (1 - (value / 64)) - 1, "#0.0%")
            ' 0.25 A per step.
            Case "loop_1_ni_thresh", "loop_2_ni_thresh" : Return (0.25 * value).ToString + " A"
            Case "bypass_pole2"
                If value = 0 Then Return "Not Bypass" Else Return "Bypass"
            ' 2 A per step, so 15 gives "30 A".
            Case "loop_1_phase1_thresh", "loop_2_phase1_thresh" : Return (value * 2).ToString + " A"
            Case "loop_1_auto_ps_mode", "loop_2_auto_ps_mode" : If value = 0 Then Return "Disable" Else Return "Enable"
            Case "loop_1_de_x2", "loop_2_de_x2"
                If value = 0 Then Return "Normal On/Off time" Else Return "Double On/Off time"
            ' 3 mV per step, so 7 gives "21 mV".
            Case "loop_1_de_thresh", "loop_2_de_thresh" : Return (value * 3).ToString + " mV"
            Case "loop_1_de_pw", "loop_2_de_pw"
                ' The stored code is offset by 6 before the float split below. Raw 0 therefore
                ' decodes as code 6.
                value = value + 6
                ' Raw 1 becomes 7 (0111), which gives Exp 1 and Man 3, so the width below is 7 * 2
                ' * 160 / 12 = 186.67, rounded to 187 ns. Raw 2 becomes 8 (1000), which gives Exp
                ' 2 and Man 0, so the width is 213.33, rounded to 213 ns.
                Dim Man As Integer = Bin2Int(Int2Bin(value, 4).Substring(2, 2), False)
                Dim Exp As Integer = Bin2Int(Int2Bin(value, 4).Substring(0, 2), False)
                ' Same split as loop_ll_bw. Code 6 (0110) gives Exp 1 and Man 2, so (4 + 2) * 2 *
                ' 160 / 12 = 160 ns.
                Dim dPw As Single = Math.Round((4 + Man) * (2 ^ Exp) * 160 / 12, 0)
                ' The width is only valid for the operating point named in the text.
                Return dPw.ToString + " ns" + vbNewLine + "Assuming Vout=1V, Vin=12V"
            ' These loop 1 keys for phases 2 to 7 share 2 A per step, so 10 gives "20 A".
            Case "loop_1_phase2_delta", "loop_1_phase3_delta", "loop_1_phase4_delta", "loop_1_phase5_delta", "loop_1_phase6_delta", "loop_1_phase7_delta"
                Return (value * 2).ToString + " A"
            ' The register holds the phase count minus one.
            Case "loop_1_p_active_register", "loop_2_p_active_register" : Return (value + 1).ToString + " Phases"
            ' 0 gives one phase and any nonzero value gives two. loop_1_p_active_psi below reads
            ' the same way.
            Case "loop_1_p_active_min", "loop_2_p_active_min"
                If value = 0 Then Return "1 Phase" Else Return "2 Phases"
            ' 4 mV per step, so 5 gives "20 mV".
            Case "loop_1_le_th", "loop_2_le_th" : Return (value * 4).ToString + " mV"
            Case "loop_1_p_active_psi"
                If value = 0 Then Return "1 Phase" Else Return "2 Phases"
            ' 60 ns per step.
            Case "loop_1_off_time_adj", "loop_2_off_time_adj" : Return (value * 60).ToString + " ns"
            Case "low_power_on_disable" : If value = 0 Then Return "Disable" Else Return "Enable"
            ' 20 ns floor plus 10 ns per step. start_min_pulse_width below uses a 30 ns floor.
            Case "min_pulse_width" : Return (20 + (10 * value)).ToString + " ns"
            Case "start_min_pulse_width" : Return (30 + (10 * value)).ToString + " ns"
            Case "populated_check_nvm" : If value = 0 Then Return "Disable" Else Return "Enable"
            ' 100% minus 100/256 % per step, so 128 gives "50%".
            Case "loop_1_dutyc_adj", "loop_2_dutyc_adj" : Return Format(100 - (value * 0.390625), "#0.##").ToString + "%"
            Case "loop_1_force_off_time", "loop_2_force_off_time" : If value = 0 Then Return "Disable" Else Return "Enable"
            ' Shown as the raw number with no unit.
            Case "loop_1_k_vref", "loop_2_k_vref" : Return value.ToString
            ' Codes 0 and 2 share one text. Any other code, such as 3, gives Nothing.
            Case "loop_1_phase_mult", "loop_2_phase_mult"
                Select Case value
                    ' Codes 0 and 2 give the same result.
                    Case 0, 2 : Return "No multiplication"
                    Case 1 : Return "Phase doubling"
                End Select
            ' The /1000 turns the result of SwitchingFrequency into the KHz shown.
            Case "loop_1_sw_period", "loop_2_sw_period" : Return Format(SwitchingFrequency(value) / 1000, "###0.0").ToString + " KHz"
            Case "loop_1_sw_period_skew"
                Select Case value
                    Case 0, 4 : Return "No change"
                    ' Codes 0 and 4 leave the period alone. Codes 5 to 7 use the offsets of codes
                    ' 1 to 3 with roughly twice the divisor, which gives half the slope.
                    Case 1 : Return "(1 + (I-20)/64"
                    Case 2 : Return "(1 + (I-36)/43"
                    Case 3 : Return "(1 + (I-52)/32"
                    Case 5 : Return "(1 + (I-20)/128"
                    Case 6 : Return "(1 + (I-36)/86"
                    Case 7 : Return "(1 + (I-52)/64"
                End Select
            Case "usr_sync_enable" : If value = 0 Then Return "Disable Sync" Else Return "Enable Sync"
            ' write_protect_mode below lists the same four texts for the same codes.
            Case "read_protect_mode"
                Select Case value
                    Case 0 : Return "Password"
                    Case 1 : Return "Pin"
                    Case 2 : Return "Pin and password"
                    Case 3 : Return "Lock forever"
                End Select
            Case "read_protect_section"
                Select Case value
                    Case 0 : Return "No Protection"
                    Case 1 : Return "Protect configuration"
                    Case 2 : Return "Protect all but telemetry"
                    Case 3 : Return "Protect all"
                End Select
            Case "usr_password_lsb", "usr_password_msb",
                "usr_try_password_lsb", "usr_try_password_msb"
                ' These fields use a "0x" prefix, unlike the "x" used by the address fields.
                Return "0x" + Hex(value).PadLeft(2, "0")
            Case "write_protect_mode"
                Select Case value
                    Case 0 : Return "Password"
                    Case 1 : Return "Pin"
                    Case 2 : Return "Pin and password"
                    Case 3 : Return "Lock forever"
                End Select
            ' Same codes as read_protect_section, except that 2 reads as "Reserved" here instead
            ' of "Protect all but telemetry".
            Case "write_protect_section"
                Select Case value
                    Case 0 : Return "No Protection"
                    Case 1 : Return "Protect configuration"
                    Case 2 : Return "Reserved"
                    Case 3 : Return "Protect all"
                End Select
            Case "write_protect_forever_override" : If value = 0 Then Return "Disable" Else Return "Enable"
            Case "delay_mode" : If value = 0 Then Return "Delay from loop ready" Else Return "Delay from Pad"
            ' The steps are not even: 0.25 and 0.5 ms, then 1, 2.5, 5 and 10 ms. Only codes 0 to 6
            ' are listed, so 7 and above give Nothing.
            Case "enable_delay_time"
                Select Case value
                    Case 0 : Return "0 ms"
                    Case 1 : Return "0.25 ms"
                    Case 2 : Return "0.5 ms"
                    Case 3 : Return "1 ms"
                    Case 4 : Return "2.5 ms"
                    Case 5 : Return "5 ms"
                    Case 6 : Return "10 ms"
                End Select
            Case "sequence_mode"
                Select Case value
                    Case 0 : Return "Both loops start together"
                    Case 1 : Return "Loop 2 follows loop 1"
                    Case 2 : Return "Loop 1 follows loop 2"
                    Case 3 : Return "Reserved"
                End Select
            Case "current_sense_method"
                Select Case value
                    Case 0 : Return "Inductor DCR"
                    Case 1 : Return "IR3550 DCR"
                    Case 2 : Return "Kineo RDSon"
                    Case 3 : Return "Reserved"
                End Select
            ' Only codes 0 to 2 map to a gain of 2, 4 or 8; every other code reads as not valid.
            Case "loop_1_i_gain", "loop_2_i_gain"
                If value = 0 Then Return "2"
                If value = 1 Then Return "4"
                If value = 2 Then Return "8"
                Return "Not Valid"
            Case "pwm_en_ats" : If value = 0 Then Return "Tri-state Driver" Else Return "Active Driver"
            ' 41.66 ns per step.
            Case "decay_delay" : Return (value * 41.66).ToString + " ns"
            Case "decay_error_check_mode" : If value = 0 Then Return "From filter" Else Return "No filter"
            Case "application_mode" : If value = 0 Then Return "CPU/nVidia" Else Return "MPOL/GPU"
            Case "asus_mode" : If value = 0 Then Return "Disable" Else Return "Enable"
            Case "device_personalities"
                Select Case value
                    Case 0 : Return "Intel"
                    Case 1 : Return "LANLETRA/GPU"
                    Case 2 : Return "nVidia"
                    Case 3 : Return "IBM"
                End Select
            ' The sense is reversed here: 0 reads as enabled. The same holds for
            ' comp_pwr_dn_disable.
            Case "dig_reg_clamp_disable" : If value = 0 Then Return "Enable" Else Return "Disable"
            ' The per-loop keys use the same two texts as pwm_en_ats above.
            Case "loop_1_pwm_en_ats", "loop_2_pwm_en_ats" : If value = 0 Then Return "Tri-state Driver" Else Return "Active Driver"
            ' Both helper calls get the same raw value. The text for each loop comes from
            ' Loop1Phase and Loop2Phase, joined with " + ".
            Case "loops_configuration" : Return Loop1Phase(value) & " + " & Loop2Phase(value)
            Case "chip_enable_polarity" : If value = 0 Then Return "Active high" Else Return "Active low"
            Case "disable_vr_shutdown_pin" : If value = 0 Then Return "Activate VR Shutdown Pin" Else Return "Trisate VR Shutdown Pin"
            Case "denable_thresh" : If value = 0 Then Return "VIL = 0.8V; VIH = 2.1V" Else Return "VIL = 0.35V; VIH = 0.7V"
            Case "gamer_pin_en" : If value = 0 Then Return "Disable" Else Return "Enable"
            Case "en_inmode" : If value = 0 Then Return "Disable" Else Return "Enable"
            Case "driver_off_psi" : If value = 0 Then Return "Disable" Else Return "Enable"
            ' Codes 0 to 8 have texts; 9 and above give Nothing.
            Case "psi_pin_mode"
                Select Case value
                    Case 0 : Return "psi is only in listen mode only"
                    Case 1 : Return "pad 28 is in wp mode pad psi is in listen mode only"
                    Case 2 : Return "pad 28 is in wp mode pad psi is in L1 mode"
                    Case 3 : Return "both pads are in L1 mode"
                    Case 4 : Return "pad 28 is in L2 mode pad psi is in L1 mode"
                    Case 5 : Return "pad 28 is in L1 and L2 mode pad psi is in L1 mode"
                    Case 6 : Return "pad 28 is in wp mode pad psi is in L2 mode"
                    Case 7 : Return "pad 28 is in L1 mode pad psi is in L2 mode"
                    Case 8 : Return "pad 28 is in wp mode pad psi is in L1 and L2 mode"
                End Select
            Case "en_off_mode" : If value = 0 Then Return "Disable" Else Return "Enable"
            Case "sm_alert_share_pad" : If value = 0 Then Return "SM_ALERT has its own pad" Else Return "SM_ALERT shares pad with PSI and VINSEN2"
            ' Both inputs share one pair of texts. 0 is the 1/14 divider and any nonzero value is
            ' the 1/22 divider, each with its OVP threshold.
            Case "vin1_div_mode", "vin2_div_mode" : If value = 0 Then Return "1/14; OVP threshold = 14.5V" Else Return "1/22; OVP threshold = 23.5V"
            Case "vr_hot_mode"
                Select Case value
                    Case 0 : Return "VR_Hot"
                    Case 1 : Return "VR_Hot or Icritical"
                    Case 2 : Return "VR_Hot or OCP"
                    Case 3 : Return "Reserved"
                End Select
            Case "enable_thresh" : If value = 0 Then Return "Choose TTL level" Else Return "Choose VTT level"
            Case "second_enable_from_pin" : If value = 0 Then Return "Disable second EN pin" Else Return "Enable second EN pin"
            ' The array is indexed with no range check. A value above 7 makes the index throw
            ' IndexOutOfRangeException, instead of giving Nothing as the nested Selects do.
            Case "telemetry_bw" : Return HSM_Bandwidth(value)
            Case "loop_1_tsense_method", "loop_2_tsense_method"
                Select Case value
                    Case 0 : Return "NTC"
                    Case 1 : Return "Reserved"
                    Case 2 : Return "IR3555"
                    Case 3 : Return "Reserved"
                End Select
            Case "second_tsen_en_reg" : If value = 0 Then Return "Disable" Else Return "Enable"
            ' 1/256 less than unity per step, so 64 gives 0.75.
            Case "tsense_gain_adjust" : Return (1 - (value / 256)).ToString
            Case "vmax_lock" : If value = 0 Then Return "Unlock Vmax register" Else Return "Lock Vmax register"
            Case "enable_pin_vboot" : If value = 0 Then Return "Disable" Else Return "Enable"
            Case "vboot_trans_enable" : If value = 0 Then Return "Disable" Else Return "Enable"
            Case "enable_vboot_100u" : If value = 0 Then Return "Disable" Else Return "Enable"
            Case "vgd_en_ats" : If value = 0 Then Return "Disable Active Trilevel Drivers" Else Return "Enable Active Trilevel Drivers"
            Case "vgd_invert" : If value = 0 Then Return "Normal Pulses" Else Return "Inverted Pulses"
            ' 1/32 ohm per step.
            Case "r_vgd" : Return (value / 32).ToString + " Ω"
            ' Code 0 turns VGD off. Otherwise it is 4 V plus 0.5 V per step, so 3 gives "5.5 V".
            Case "vgd_min" : If value = 0 Then Return "VGD Off" Else Return (4 + (value / 2)).ToString + " V"
            Case "clear_gamer_with_0_v_enable" : If value = 0 Then Return "Disable" Else Return "Enable"
            Case "dont_stop_dac" : If value = 0 Then Return "Enable DAC Stop" Else Return "Prevent DAC Stop"
            Case "dvid_alert_mode" : If value = 0 Then Return "Disable" Else Return "Enable"
            ' 0.08334 us per step.
            Case "timeout_value" : Return (value * 0.08334).ToString + " us"
            Case "tsense_sel" : If value = 0 Then Return "Thermistor" Else Return "Diode/PNP"
            ' Same divider codes as vin1_div_mode and vin2_div_mode, but the text leaves out the
            ' OVP threshold.
            Case "vin_div_mode" : If value = 0 Then Return "1/14" Else Return "1/22"
            Case "comp_pwr_dn_disable" : If value = 0 Then Return "Enable" Else Return "Disable"
            ' This is indexed with no range check, like telemetry_bw. 3 gives "6MHz", and a value
            ' above 7 throws instead of giving Nothing.
            Case "dither_clock_rate" : Return Cntrl_Freq(value)
            Case "dither_enable" : If value = 0 Then Return "Disable" Else Return "Enable"
            ' The register holds the cycle count minus one. low_size below works the same way.
            Case "high_size" : Return (value + 1).ToString + "cycles"
            Case "low_size" : Return (value + 1).ToString + "cycles"
            ' The raw number is shown as it is.
            Case "silicon_ver" : Return value.ToString
        End Select
    End Function
End Module
