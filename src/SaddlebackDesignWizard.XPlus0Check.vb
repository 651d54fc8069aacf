' Checks a Saddleback controller's register settings for an X+0 loop design in which the 5V VDRV
' supply to the power stage is monitored. Each register is handed to a shared check helper
' together with what is expected: a single literal value, a lower and upper bound, or either a
' disable value or a range. Every call also passes a note describing the usual setting and a
' Boolean flag, and the helpers decide what happens on a mismatch. The last group of rows derives
' its expected values from L0_voutCommand and L0_tonRise, so those fields must hold the loop's
' current settings before this method runs.
Imports System.Net.NetworkInformation
Imports System.Threading
Imports BelbeTia.DeviceProperties
Imports BelbeTia.GlobalConstants
Imports BelbeTia.ProjectProperities

Partial Public Class SaddlebackDesignWizard
    Inherits System.Windows.Forms.Form

#Region "Check Configuration"

    ''' <summary>
    ''' Runs every check in one fixed sequence and returns nothing. No check's outcome feeds a later
    ''' one, so reordering rows changes only the order in which the checks run. Every expected value
    ''' is a literal except the power-good, turn-on and VOUT_RESET rows at the end, which are
    ''' computed each time the method is called.
    ''' </summary>
    Private Sub CheckXPlus0LoopConfigurationWithVDRVMonitoring()

        'Temperature Sensing Register
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.CNFG_TSEN_SEL_MODE_TSEN1, 1, "Set to 1 with TOUT from PS", False)
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.CNFG_TSEN_SEL_MODE_TSEN2, 1, "Set to 1 with TOUT from PS", False)

        'VOUT Configuration Registers
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.VOUT_FILTER_EN, 1, "Typically 1", False)

        'Default System Configuration Register Values 
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.VAUX_UV_EN, 1, "Set 1 when monitoring 5V VDRV", False)
        ' Rows whose note says "Always" pass True as the last argument, and "Typically" rows pass
        ' False. The flag is also True on some other rows, such as the relative OVP/UVP enables,
        ' L0_ISNS_D_GAIN and the VAUX gain settings, so the note text alone does not decide it.
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.VCC_UV_EN, 1, "Always 1", True)
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.COMP_PWR_DN_DISABLE, 0, "Always 0", True)
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.POR_SLEEP_MODE_EN, 0, "Always 0", True)
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.VRHOT_MODE, 0, "Typically 0", False)
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.AVS2PMB_UPDATE_MODE, 0, "Always 0", True)
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.AVS_PAD_OUTPUT_MODE, 1, "Typically 1", False)
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.D2P_AVS_VDDIO_SEL, 0, "Typically 0", False)
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.AVS_CLK_PULLUP_EN, 0, "Typically 0", False)
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.AVS_MDATA_PULLUP_EN, 1, "Typically 1", False)
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.AVS_SDATA_PULLUP_EN, 1, "Typically 1", False)

        'PMBus Configuration Register Values
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.PMB_MFR_ID, 18770, "Always this value", True)
        ' The PMBus timeout and SALERT rows expect 0 on "disable" registers, which leaves both
        ' features enabled, as their notes state.
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.PMB_TIMEOUT_DISABLE, 0, "Enable Timeout", True)
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.PMB_SALERT_DISABLE, 0, "SALERT is Supported", True)

        'AVS Configuration Registers
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.AVS_LOCAL_ADDR_1, 0, "Typically 0", False)
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.AVS_LOCAL_ADDR_2, 1, "Typically 1", False)

        'PWM Configuration Register values
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.D2P_PWM_EN_TRI_STATE_BOOST_MOD10, 1, "Typically 1", False)
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.D2P_PWM_EN_TRI_STATE_BOOST_MOD9, 1, "Typically 1", False)
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.D2P_PWM_EN_TRI_STATE_BOOST_MOD8, 1, "Typically 1", False)
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.D2P_PWM_EN_TRI_STATE_BOOST_MOD7, 1, "Typically 1", False)
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.D2P_PWM_EN_TRI_STATE_BOOST_MOD6, 1, "Typically 1", False)
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.D2P_PWM_EN_TRI_STATE_BOOST_MOD15, 1, "Typically 1", False)
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.D2P_PWM_TRI_STATE_1SHOT_DEL, 1, "Typically 1", False)

        'GPIO Configuration Register Values
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.DISABLE_OUTPUT, 2, "Disable Loop2", False)
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.EN_DELAY_MODE, 0, "Typically set to independent enables", False)
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.CFG_VAUX_ENABLE, 1, "Typically 1 if using VAUXSEN", False)
        ' The UV high threshold code (144) sits above the low threshold code (128), matching the
        ' 4.5V and 4.0V in the notes. These two rows only matter together with VAUX_UV_EN and
        ' CFG_VAUX_ENABLE both being expected at 1 above.
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.VAUX_UV_HTH, 144, "Set to 4.5V if monitoring 5V VDRV", False)
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.VAUX_UV_LTH, 128, "Set to 4.0V if monitoring 5V VDRV", False)

        'Fault Monitoring Configuration Register Values
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.ENABLE_POC_FLAG, 1, "Set to 1 to enable PPCL Flag", False)
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.AVS_IOUT_BW, 1, "Typically 5kHz", False)

        'D2A Configuration Register Values
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.D2P_ENABLE_LVT_THRESH, 0, "Set to TTL Threshold", False)
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.D2A_VDAC_VDAC_PD, 0, "Always 0", True)
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.D2A_IMON_VDAC_PD, 0, "Always 0", True)

        'I2C Configuration Register Values
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.I2C_SCL_DEGLITCH_EN, 1, "Typically 1", False)
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.I2C_SDA_DEGLITCH_EN, 1, "Typically 1", False)

        'Fault Monitor Configuration
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.BROTHER_FAULT_EN, 0, "Always 0", True)
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.PHASE_HL_FAULT_EN, 0, "Typically 0", False)
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.PHASE_WEAK_FAULT_EN, 0, "Typically 0", False)

        ' Relative OVP,UVP
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_RELATIVE_OVP_THRESH_EN, 1, "Set to 1 for tracking OVP", True)
        ' The threshold rows hold register codes rather than millivolts. For example, 2 stands for
        ' the 150mV named in the note.
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_RELATIVE_OVP_THRESH, 2, "Typically 150mV", False)
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_RELATIVE_UVP_THRESH_EN, 1, "Set to 1 for tracking UVP", True)
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_RELATIVE_UVP_THRESH, 3, "Typically 200mV", False)

        'Loop Configuration Register Values
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_DUTYC_ADJ, 3, "Typically 3", False)

        'Loop Filter Configuration
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L0_KP, 20, 35, "Typical Range for P setting", False)
        ' For CheckRegisterRange, the two numbers are the lower and upper bounds of the accepted
        ' setting. For L0_KP above they are 20 and 35, and for L0_KI they are 26 and 30.
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L0_KI, 26, 30, "Typical Range for I setting", False)
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L0_KD, 30, 45, "Typical Range for D setting", False)
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L0_KPOLE1, 3, 5, "Typical Range for Pole1 setting", False)
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L0_KPOLE2, 3, 5, "Typical Range for Pole2 setting", False)
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_TC_OFFSET, 3, "Typically 3", False)

        'Loop Diode Emulation Configuration
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L0_DIODE_EMU_PW, 5, 7, "Typical Range", False)
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_DIODE_EMU_THRESH, 5, "Typically 5", False)
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_DE_OFF_TIME_ADJ, 4, "Typically 4", False)
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_DCR_SENSE, 0, "Typically using Rdson Sensing", False)
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_LE_TH, 5, "Typically 28mV", False)

        ' Loop Current Limit Configuration Register Values
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_CURRENT_LIMIT_I, 3, "Typically 3", False)

        ' Loop OCP Config
        CheckValueOrRange(SaddlebackRegisterList.Saddleback.L0_FC_HTH, 15, 4, 6, "Disable or set to this typ range", False)
        ' The CheckValueOrRange call just above accepts either the single value 15, which its note
        ' calls the disable setting, or a value between 4 and 6. L0_ERR_LTH below uses the same
        ' form with 0 as the disable value and 10 to 14 as the range.
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L0_FC_SHAPE, 2, 4, "Typical Range for VOUT_DROOP = 0 and VOUT_DROOP => 0.254m", False)

        ' Loop OVP UVP Configuration
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_C_COMP_OVP_EN, 1, "Always 1", True)
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_EN_OVP_ON_DISABLE, 1, "Typically 1", False)
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_C_COMP_UVP_EN, 1, "Always 1", True)

        ' Loop Pulse Skip Configuration
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L0_MIN_PULSE_WIDTH, 1, 3, "Typical Range 10-30nsec", False)
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L0_V_LIFT, 0, 3, "Typical Range", False)
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L0_DB_DURATION, 0, 3, "Typical Range 1.33-267usec", False)

        ' Loop Bandwidth Register Values
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L0_LOADLINE_BW, 7, 26, "Typical Range 240-540kHz", False)

        ' Loop Error LTH Threshold Register Values
        CheckValueOrRange(SaddlebackRegisterList.Saddleback.L0_ERR_LTH, 0, 10, 14, "Disable or set to this typ range", False)
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_FC_SLOPE_TH, 1, "Set to minimum", False)
        
        'Loop Configuration Register Values
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L0_PSI_OC_LIMIT, 10, 15, "Typical Range 20-30A", False)
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_DUTYC_NOM, 6, "Set to Gain = 1 at DC=0.15 (6)", True)
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_ISNS_D_GAIN, 10, "Set to this gain coeff", True)
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_DIODE_BRAKE, 0, "Typically 0", False)

        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L0_INDUCTOR_NI_THRESH, 20, 28, "Typically 5A to 7A", False)

        'Loop Current Measurement Initialization
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_VAUX_B1, 3, "Set to 3 if using VAUXSEN to monitor 5V VDRV to Power Stage, else set to 0", True)
        ' This VAUX row and its neighbours expect the VAUXSEN-in-use values (3, 13, 3, 8) and
        ' never the 0 alternative that their notes mention. This keeps them consistent with
        ' VAUX_UV_EN and CFG_VAUX_ENABLE expected at 1, so switching to the non-monitoring case
        ' means changing all of these rows together.
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_ISNS_VAUX_GAIN1, 13, "Set to 13 if using VAUXSEN to monitor 5V VDRV to Power Stage, else set to 0", True)
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_VAUX_B2, 3, "Set to 3 if using VAUXSEN to monitor 5V VDRV to Power Stage, else set to 0", True)
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_ISNS_VAUX_GAIN2, 8, "Set to 8 if using VAUXSEN to monitor 5V VDRV to Power Stage, else set to 0", True)
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_BBRK_FREQ_TH, 3, "Set to 469kHz", False)
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_IOUT_CALC_METHOD, 0, "Always 0", True)
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_ISYN_P, 6, "Always 6", True)
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_ISYN_IG_WINDOW, 0, "Always 0", True)
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_ISYN_I, 1, "Always 1", True)

        'Loop PWM Delay
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_PWM_NEG_DLY, 1, "Typical Value", False)
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_PWM_POS_DLY, 1, "Typical Value", False)

        'Loop Configuration Register Values
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_AVS_ALERT_MASK, 255, "Block uncommon MFR Alerts", False)
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_CMD_OPERATION, 128, "Typically ON with Vout_command controlled", False)
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_CMD_ON_OFF_CONFIG, 22, "Typically: Hardware Enable Used, Soft Stop, Enable Active High", False)
        ' The bounds are compared directly with the register contents, and the note reads them as
        ' kHz, so 400 to 600 is the 400 to 600kHz switching range.
        CheckRegisterRange(SaddlebackRegisterList.Saddleback.L0_CMD_FREQUENCY_SWITCH, 400, 600, "Typical Range 400-600kHz", False)

        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_CMD_POWER_MODE, 3, "Initially always Max Phase Operation", False)

        'Loop Tracking Register Values
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_CMD_VOUT_OV_FAULT_RESPONSE, 128, "Typically set to Shutdown", False)
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_CMD_VOUT_UV_FAULT_RESPONSE, 128, "Typically set to Shutdown", False)
        ' The expected value is 90% of L0_voutCommand expressed in steps of 1/256 V, rounded by
        ' CInt. That count is split into a high byte (\ 2^8) and a low byte (Mod 2^8), and each
        ' byte is written as two hex digits. The digits are joined behind "&H" and parsed back
        ' with CInt, which gives the same count when it fits in 16 bits. Example: at 1.0 V, 0.9 ×
        ' 256 = 230.4, which rounds to 230; the bytes are "00" and "E6", and &H00E6 is 230.
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_CMD_POWER_GOOD_ON, CInt("&H" & Hex(CInt((0.9 * L0_voutCommand) / (1 / 256)) \ 2 ^ 8) _
                           .PadLeft(2, "0"c) & Hex(CInt((0.9 * L0_voutCommand) / (1 / 256)) Mod 2 ^ 8).PadLeft(2, "0"c)), "Typically 90% of VOUT_COMMAND", False)
        ' Same byte round trip as the power-good-on row, at 80%. Example: at 1.0 V, 0.8 × 256 =
        ' 204.8, which rounds to 205, written as &H00CD.
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_CMD_POWER_GOOD_OFF, CInt("&H" & Hex(CInt((0.8 * L0_voutCommand) / (1 / 256)) \ 2 ^ 8) _
                           .PadLeft(2, "0"c) & Hex(CInt((0.8 * L0_voutCommand) / (1 / 256)) Mod 2 ^ 8).PadLeft(2, "0"c)), "Typically 80% of VOUT_COMMAND", False)
        ' L0_tonRise is rounded to the nearest whole number by CInt, and an exact .5 goes to the
        ' even neighbour. The empty note means no guidance text accompanies this check.
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_CMD_TON_MAX_FAULT_LIMIT, CInt(L0_tonRise), "", False)
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_CMD_TON_MAX_FAULT_RESPONSE, 0, "Usually Ignore Fault", False)
        ' Uses the full L0_voutCommand with the same 1/256 V scaling and byte split. Example: 1.0
        ' V gives 256, which becomes the bytes "01" and "00", and &H0100 is 256. This shows the
        ' high byte taking part once the count passes 255.
        CheckRegisterValue(SaddlebackRegisterList.Saddleback.L0_CMD_VOUT_RESET, CInt("&H" & Hex(CInt((L0_voutCommand) / (1 / 256)) \ 2 ^ 8) _
                           .PadLeft(2, "0"c) & Hex(CInt((L0_voutCommand) / (1 / 256)) Mod 2 ^ 8).PadLeft(2, "0"c)), "Usually set to the intial VOUT_COMMAND setting", False)

    End Sub

#End Region


End Class
