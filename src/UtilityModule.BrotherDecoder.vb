' Converts one raw register field into the text shown for it. The field name selects a branch in a
' single Select Case. Enumerated codes are looked up in small tables, thresholds are computed from
' linear formulas with a unit appended, and flags become words such as Enable or Disable. Only
' iin_oc_thresh reads any other state: it fetches the RSENSE_MOHMS register of the selected
' device, so its text also depends on that device's sense-resistor setting.
Partial Module UtilityModule

    ''' <summary>
    ''' The command argument is the field name and value is the unshifted field content. The result
    ''' is Temp, which stays Nothing when the name or the code matches no case below.
    ''' </summary>
    Private Function DecodeRegisterValueBrother(ByVal family As String, ByVal command As String, ByVal value As Integer) As String

        Dim Temp As String

        ' Reserved is shared by the rsense_mohms and write_protect_section branches.
        Const Reserved As String = "Reserved"
        Const NotValid As String = "Not Valid"
        Const FREQ_MUL_MODE As Integer = 0

        Dim FrequenciesList As String() = {"48MHz", "24MHz", "12MHz", "6MHz", "3MHz", "1.5MHz", NotValid, NotValid}

        Dim FrequenciesListBrother As String() = {"0.81 Hz", "1.62 Hz", "3.24 Hz", "6.48 Hz", "12.96 Hz", "25.96 Hz", "52.01 Hz", "104.44 HZ"}

        Dim RTMUL As Integer
        Dim FREQ_MUL As Single

        If (RTMUL = 1) Or (RTMUL = 3) Then
            FREQ_MUL = 0.00625
        Else
            Select Case FREQ_MUL_MODE
                Case 0
                    FREQ_MUL = 0.005
                Case 1
                    FREQ_MUL = 0.01
            End Select
        End If


        Select Case command
            Case "vdrv_ramp_timeout"
                ' Codes 0 to 7 map to 2 ms and then 4 ms steps from 4 ms upward. Any other code
                ' leaves Temp unset.
                Select Case value
                    Case 0
                        Temp = "2 ms"
                    Case 1
                        Temp = "4 ms"
                    Case 2
                        Temp = "8 ms"
                    Case 3
                        Temp = "12 ms"
                    Case 4
                        Temp = "16 ms "
                    Case 5
                        Temp = "20 ms"
                    Case 6
                        Temp = "24 ms"
                    Case 7
                        Temp = "28 ms"
                End Select
            Case "restart_timeout_sel"
                ' This and the other four-entry tables cover codes 0 to 3 only. Higher codes
                ' return Nothing.
                Select Case value
                    Case 0
                        Temp = "0 ms"
                    Case 1
                        Temp = "100 ms"
                    Case 2
                        Temp = "200 ms"
                    Case 3
                        Temp = "400 ms"
                End Select

            Case "sw_node_thresh"
                ' Each step is 50 mV from zero, so value 3 gives "150 mV".
                Temp = (value * 50).ToString & " mV"
            Case "isenin_fault_en", "ioutflt_comm_en"
                ' Any nonzero value counts as enabled, not only 1.
                If value = 0 Then
                    Temp = "Disable"
                Else
                    Temp = "Enable"
                End If
            Case "faults_disable", "faults_mask"
                ' Bitmask fields are passed to Int2Bin with a width argument of 16 instead of
                ' being shown as a number.
                Temp = Int2Bin(value, 16)
            Case "isenin_deglitch"
                Select Case value
                    Case 0
                        Temp = "0 ns"
                    Case 1
                        Temp = "100 ns"
                    Case 2
                        Temp = "200 ns"
                    Case 3
                        Temp = "400 ns"
                    Case 4
                        Temp = "800 ns"
                    Case 5
                        Temp = "1000 ns"
                    Case 6
                        Temp = "1200 ns"
                    Case 7
                        Temp = "1400 ns"
                End Select

            Case "isenin_h_thresh"
                ' The threshold is a 25 mV offset plus 25 mV per step, so value 0 gives 25 mV and
                ' value 3 gives 100 mV.
                Temp = (25 + (value * 25)).ToString & " mV"
            Case "isenin_l_thresh"
                ' The threshold is negative, starting at -25 mV and falling 5 mV per step, so
                ' value 2 gives "-35 mV".
                Temp = (-25 - (value * 5)).ToString & " mV"
            Case "vout_ov_thresh"
                Temp = (value * 10).ToString & " mV"
            Case "i2c_device_address"
                ' Hex gives uppercase digits, and PadLeft only adds leading zeros without
                ' truncating. So 10 becomes "0x0A", while values above 255 keep all their digits.
                Temp = "0x" & Hex(value).PadLeft(2, "0"c)
            Case "i2c_use_addr_offset"
                If value = 1 Then
                    Temp = "Use Exteral Resistor"
                Else
                    Temp = "NVM Only"
                End If
            Case "i2c_addr_lock"
                If value = 1 Then
                    Temp = "Lock"
                Else
                    Temp = "Unlock"
                End If
            Case "i2c_reduce_input_delay"
                ' Code 0 selects the longer 400 ns delay, and any nonzero code selects 40 ns.
                If value = 0 Then
                    Temp = "400 ns"
                Else
                    Temp = "40 ns"
                End If
            Case "i2c_add_din_hold", "i2c_add_dout_hold"
                If value = 0 Then
                    Temp = "Disable"
                Else
                    Temp = "Enable"
                End If

            Case "rsense_mohms"
                ' Codes 0 and 1 both read as 1 mohm, codes 2 to 10 show the code itself, and
                ' anything above 10 is Reserved. A negative code also passes the <= 10 test and is
                ' printed unchanged.
                If value <= 10 Then
                    If value = 0 Then
                        Temp = "1 mohms"
                    Else
                        Temp = value.ToString & " mohms"
                    End If

                Else
                    Temp = Reserved
                End If


            Case "iin_oc_thresh"
                ' This reads the live register of the device at
                ' GlobalVariables.SelectedDeviceIndex, so the same value can decode differently
                ' when another device is selected.
                Dim RSense As Integer = UsbCommandModule.GetWordRegisterValue(GlobalVariables.SelectedDeviceIndex, BrotherRegisterList.Brother.RSENSE_MOHMS)
                Dim RSense_resistor As Integer() = {0, 1, 2, 3, 7, 11, 15}
                ' Zero becomes 1, matching the rsense_mohms decoding above where code 0 means 1
                ' mohm, and this keeps the divisor nonzero.
                If RSense = 0 Then
                    RSense = 1
                End If
                ' The result is (20 + value) divided by the resistance, formatted with one
                ' decimal, so value 10 with RSense 5 gives 30 / 5, shown as "6.0A". The raw
                ' register word is the divisor, so a code above 10 that rsense_mohms calls
                ' Reserved is still divided by here.
                Temp = Format((20 + value) / RSense, "0.0") & "A"
            Case "iin_oc_fault_deglitch"
                Select Case value
                    Case 0
                        Temp = "20ns"
                    Case 1
                        Temp = "40ns"
                    Case 2
                        Temp = "100ns"
                    Case 3
                        Temp = "200ns"
                End Select
            Case "i2c_scl_deglitch_en", "i2c_sda_deglitch_en"
                If value = 0 Then
                    Temp = "Disable"
                Else
                    Temp = "Enable"
                End If
            Case "orfet_check_thresh"
                ' The +1 makes code 0 the first 50 mV step, so 0 gives 50 mV and 3 gives 200 mV.
                Temp = ((value + 1) * 50).ToString & " mV"
            Case "orfet_init_pulse"
                If value = 0 Then
                    Temp = "No Pulse"
                Else
                    ' A nonzero code is the pulse length in whole milliseconds, and & converts the
                    ' Integer to text.
                    Temp = value & " ms"
                End If
            Case "orfet_thresh_hyst"
                Temp = value & " mV"
            Case "orfet_thresh_sel"
                ' Quarter-millivolt steps produce a Double, so 5 gives "1.25 mV". ToString uses
                ' the current culture's decimal separator.
                Temp = (value * 0.25).ToString & " mV"
            Case "orfet_chk_timeout"
                Select Case value
                    Case 0
                        Temp = "5 ms"
                    Case 1
                        Temp = "10 ms"
                    Case 2
                        Temp = "25 ms"
                    Case 3
                        Temp = "50 ms"
                End Select
            Case "orfet_chk_sample_delay"
                Select Case value
                    Case 0
                        Temp = "200 usec"
                    Case 1
                        Temp = "500 usec"
                    Case 2
                        Temp = "1 ms"
                    Case 3
                        Temp = "2 ms"
                End Select
            Case "orfet_chk_high_current"
                ' Only exactly 1 reads as Enable here, and every other value, including 2 or
                ' negatives, reads as Disable.
                If value = 1 Then
                    Temp = "Enable"
                Else
                    Temp = "Disable"
                End If
            Case "pwm_ov_mode_when_active"
                If value = 1 Then
                    Temp = "Drive PWM_out low"
                Else
                    Temp = "PWM_in -> PWM_out"
                End If
            Case "pwm_ov_mode_when_inactive"
                If value = 1 Then
                    Temp = "Tri-state PWM_out"
                Else
                    Temp = "PWM_in -> PWM_out"
                End If
            Case "soa_power_limit"
                Temp = value & " W"
            Case "soa_time_limit"
                Select Case value
                    Case 0
                        Temp = "100 usec"
                    Case 1
                        Temp = "200 usec"
                    Case 2
                        Temp = "1 ms"
                    Case 3
                        Temp = "10 ms"

                End Select
            Case "soa_response"
                Select Case value
                    Case 0
                        Temp = "Turn off immediately"
                    Case 1
                        Temp = "Restart 3 times, Then turn off"
                    Case 2
                        Temp = "Power limit, Then turn off after soa_time_limit"
                    Case 3
                        Temp = "reserved"
                End Select


            Case "iin_fault_high_bw", "vin_fault_high_bw"
                If value = 1 Then
                    Temp = "Enable"
                Else
                    Temp = "Disable"
                End If
            ' Both protect-mode fields share one mapping: 0 means password protection and any
            ' nonzero code means lock forever.
            Case "read_protect_mode", "write_protect_mode"
                If value = 0 Then
                    Temp = "password"
                Else
                    Temp = "lock forever"
                End If
            Case "read_protect_section"
                Select Case value
                    Case 0
                        Temp = "None"
                    Case 1
                        Temp = "Configuration"
                    Case 2
                        Temp = "Telemetry"
                    Case 3
                        Temp = "ALL"
                End Select
            Case "write_protect_section"
                ' This table matches read_protect_section except code 2, which is Reserved here
                ' instead of Telemetry.
                Select Case value
                    Case 0
                        Temp = "None"
                    Case 1
                        Temp = "Configuration"
                    Case 2
                        Temp = Reserved
                    Case 3
                        Temp = "ALL"
                End Select
        End Select
        ' Temp has no initial value, so an unlisted field name, or a code outside its field's
        ' table, comes back as Nothing.
        Return Temp
    End Function
End Module
