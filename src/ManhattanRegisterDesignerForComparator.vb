''' <summary>
''' Holds one shared, module-level table of register fields, with every value kept as a string and
''' no logic alongside it. Each row places one named field at a hex address, a starting bit and a
''' bit width, under a category label, and adds a help text. Wider settings are split across byte
''' pairs, with the high byte at the lower address. Several narrow fields can share one byte, so any
''' caller that reads or writes a field must mask by offset and width instead of treating a row as a
''' whole byte.
''' </summary>
Module ManhattanRegisterDesignerForComparator

    ''' <summary>
    ''' Each row has eight columns: 0 is always "Common", 1 is a category label, 2 is a display
    ''' name, 3 is a field name, 4 is a hex address, 5 is the start bit, 6 is the width in bits and
    ''' 7 is help text; VB needs every row to keep this same count. Column 4 must be parsed as hex,
    ''' so Convert.ToInt32("2A", 16) gives 42. At address 72, the rows start at bits 0, 1 and 2 with
    ''' widths 1, 1 and 6, which fills 8 bits. For a high/low pair in 1/256 V steps, 01 and 80 make
    ''' 0x0180 = 384, which is 1.5 V.
    ''' </summary>
    Public ManhattanPMBusRegForComparator(,) As String = { _
        {"Common", "FCCM", "fccm", "fccm", "20", "0", "1", _
           "0 = Adaptive on-time operation at light load. 1 = Forced continuous conduction mode at light load."}, _
        {"Common", "I2C/PMBUS Settings", "pmbus_address", "pmbus_address", "20", "1", "7", _
            "The chip PMBus address. 0 - Disable. The recommended address ranges are 0x40-0x47 and 0x70-0x77."}, _
        {"Common", "I2C/PMBUS Settings", "i2c Address", "i2c_address", "21", "1", "7", _
            "The chip I2C address. 0 - Disable. All other values will be the I2C address that the chip will respond to. The value should not be set to any reserved I2C address."}, _
        {"Common", "Operation", "operation", "operation", "22", "0", "8", _
            "This is holding the bits in the operation command of the PMBus. The description is according to the PMBus spec."}, _
        {"Common", "Operation", "on_off_config", "on_off_config", "23", "0", "8", _
            "This is holding the bits in the on_off_config command of the PMBus. The description is according to the PMBus spec."}, _
        {"Common", "Vout High/low", "vout_high", "vout_high", "24", "0", "8", _
            "The high 8 bits of the new voltage in 1/256V resolution. "}, _
        {"Common", "Vout High/low", "vout_low", "vout_low", "25", "0", "8", _
            "The low 8 bits of the new voltage in 1/256V resolution. "}, _
        {"Common", "Vout Trim", "vout_trim_high", "vout_trim_high", "26", "0", "8", _
            "The high 8 bits of the vout trim voltage in 1/256V resolution. "}, _
        {"Common", "Vout Trim", "vout_trim_low", "vout_trim_low", "27", "0", "8", _
            "The low 8 bits of the vout trim voltage in 1/256V resolution."}, _
        {"Common", "Vout Max", "vout_max_high", "vout_max_high", "28", "0", "8", _
            "The high 8 bits of the vout max voltage in 1/256V resolution. "}, _
        {"Common", "Vout Max", "vout_max_low", "vout_max_low", "29", "0", "8", _
            "The low 8 bits of the vout max voltage in 1/256V resolution. "}, _
        {"Common", "Vout Margin", "vout_margin_high_high", "vout_margin_high_high", "2A", "0", "8", _
            "The high 8 bits of the vout margin_high voltage in 1/256V resolution. "}, _
        {"Common", "Vout Margin", "vout_margin_high_low", "vout_margin_high_low", "2B", "0", "8", _
            "The low 8 bits of the vout margin_high voltage in 1/256V resolution."}, _
        {"Common", "Vout Margin", "vout_margin_low_high", "vout_margin_low_high", "2C", "0", "8", _
            "The high 8 bits of the vout margin_low voltage in 1/256V resolution. "}, _
        {"Common", "Vout Margin", "vout_margin_low_low", "vout_margin_low_low", "2D", "0", "8", _
            "The low 8 bits of the vout margin_low voltage in 1/256V resolution "}, _
        {"Common", "Vout Transition", "vout_transition_rate_high", "vout_transition_rate_high", "2E", "0", "8", _
            "The high 8 bits from the vout transition rate pmbus command. The description is according to the PMBus spec."}, _
        {"Common", "Vout Transition", "vout_transition_rate_low", "vout_transition_rate_low", "2F", "0", "8", _
            "The low 8 bits from the vout transition rate pmbus command. The description is according to the PMBus spec."}, _
        {"Common", "Vout Scale", "vout_scale_loop_high", "vout_scale_loop_high", "30", "0", "8", _
            "The high 8 bits from the vout scale loop pmbus command. The description is according to the PMBus spec."}, _
        {"Common", "Vout Scale", "vout_scale_loop_low", "vout_scale_loop_low", "31", "0", "8", _
            "The low 8 bits from the vout scale loop pmbus command. The description is according to the PMBus spec."}, _
        {"Common", "FSW", "frequency_switch_high", "frequency_switch_high", "32", "0", "8", _
            "The high 8 bits from the frequency switch pmbus command. The description is according to the PMBus spec."}, _
        {"Common", "FSW", "frequency_switch_low", "frequency_switch_low", "33", "0", "8", _
            "The low 8 bits from the frequency switch pmbus command. The description is according to the PMBus spec."}, _
        {"Common", "Vin On", "vin_on_high", "vin_on_high", "34", "0", "8", _
            "The high 8 bits from the vin on pmbus command. The description is according to the PMBus spec."}, _
        {"Common", "Vin On", "vin_on_low", "vin_on_low", "35", "0", "8", _
            "The low 8 bits from the vin on pmbus command. The description is according to the PMBus spec."}, _
        {"Common", "Vin Off", "vin_off_high", "vin_off_high", "36", "0", "8", _
            "The high 8 bits from the vin off pmbus command. The description is according to the PMBus spec."}, _
        {"Common", "Vin Off", "vin_off_low", "vin_off_low", "37", "0", "8", _
            "The low 8 bits from the vin off pmbus command. The description is according to the PMBus spec."}, _
        {"Common", "Iout Calibration", "iout_cal_offset_high", "iout_cal_offset_high", "38", "0", "8", _
            "The high 8 bits from the iout cal offset pmbus command. The description is according to the PMBus spec."}, _
        {"Common", "Iout Calibration", "iout_cal_offset_low", "iout_cal_offset_low", "39", "0", "8", _
            "The low 8 bits from the iout cal offset pmbus command. The description is according to the PMBus spec."}, _
        {"Common", "Faults Vout - OV", "vout_ov_fault_limit_high", "vout_ov_fault_limit_high", "3A", "0", "8", _
            "The high 8 bits from the vout ov fault limit pmbus command. The description is according to the PMBus spec."}, _
        {"Common", "Faults Vout - OV", "vout_ov_fault_limit_low", "vout_ov_fault_limit_low", "3B", "0", "8", _
            "The low 8 bits from the vout ov fault limit pmbus command. The description is according to the PMBus spec."}, _
        {"Common", "Faults Vout - OV", "vout_ov_fault_response", "vout_ov_fault_response", "3C", "0", "8", _
            "The vout ov fault response pmbus command. The description is according to the PMBus spec."}, _
        {"Common", "Faults Vout - OV", "vout_ov_warn_limit_high", "vout_ov_warn_limit_high", "3D", "0", "8", _
            "The high 8 bits from the vout ov warn limit pmbus command. The description is according to the PMBus spec."}, _
        {"Common", "Faults Vout - OV", "vout_ov_warn_limit_low", "vout_ov_warn_limit_low", "3E", "0", "8", _
            "The low 8 bits from the vout ov warn limit pmbus command. The description is according to the PMBus spec."}, _
        {"Common", "Faults Vout - UV", "vout_uv_warn_limit_high", "vout_uv_warn_limit_high", "3F", "0", "8", _
            "The high 8 bits from the vout uv fault limit pmbus command. The description is according to the PMBus spec."}, _
        {"Common", "Faults Vout - UV", "vout_uv_warn_limit_low", "vout_uv_warn_limit_low", "40", "0", "8", _
            "The low 8 bits from the vout uv fault limit pmbus command. The description is according to the PMBus spec. "}, _
        {"Common", "Faults Vout - UV", "vout_uv_fault_limit_high", "vout_uv_fault_limit_high", "41", "0", "8", _
            "The high 8 bits from the vout uv fault limit pmbus command. The description is according to the PMBus spec."}, _
        {"Common", "Faults Vout - UV", "vout_uv_fault_limit_low", "vout_uv_fault_limit_low", "42", "0", "8", _
            "The low 8 bits from the vout uv fault limit pmbus command. The description is according to the PMBus spec. "}, _
        {"Common", "Faults Vout - UV", "vout_uv_fault_response", "vout_uv_fault_response", "43", "0", "8", _
            "The vout uv fault response pmbus command. The description is according to the PMBus spec."}, _
        {"Common", "Faults Iout", "iout_oc_fault_limit_high", "iout_oc_fault_limit_high", "44", "0", "8", _
            "The high 8 bits from the iout oc fault limit pmbus command. The description is according to the PMBus spec."}, _
        {"Common", "Faults Iout", "iout_oc_fault_limit_low", "iout_oc_fault_limit_low", "45", "0", "8", _
            "The low 8 bits from the iout oc fault limit pmbus command. The description is according to the PMBus spec."}, _
        {"Common", "Faults Iout", "iout_oc_fault_response", "iout_oc_fault_response", "46", "0", "8", _
            "The iout oc fault response pmbus command. The description is according to the PMBus spec."}, _
        {"Common", "Faults Iout", "iout_oc_warn_limit_high", "iout_oc_warn_limit_high", "47", "0", "8", _
            "The high 8 bits from the iout oc warn limit pmbus command. The description is according to the PMBus spec."}, _
        {"Common", "Faults Iout", "iout_oc_warn_limit_low", "iout_oc_warn_limit_low", "48", "0", "8", _
            "The low 8 bits from the iout oc warn limit pmbus command. The description is according to the PMBus spec."}, _
        {"Common", " Faults OTP", "ot_fault_limit_high", "ot_fault_limit_high", "49", "0", "8", _
            "The high 8 bits from the ot fault limit pmbus command. The description is according to the PMBus spec."}, _
        {"Common", " Faults OTP", "ot_fault_limit_low", "ot_fault_limit_low", "4A", "0", "8", _
            "The low 8 bits from the ot fault limit pmbus command. The description is according to the PMBus spec."}, _
        {"Common", " Faults OTP", "ot_fault_response", "ot_fault_response", "4B", "0", "8", _
            "The ot fault response pmbus command. The description is according to the PMBus spec."}, _
        {"Common", " Faults OTP", "ot_warn_limit_high", "ot_warn_limit_high", "4C", "0", "8", _
            "The high 8 bits from the ot warn limit pmbus command. The description is according to the PMBus spec."}, _
        {"Common", " Faults OTP", "ot_warn_limit_low", "ot_warn_limit_low", "4D", "0", "8", _
            "The low 8 bits from the ot warn limit pmbus command. The description is according to the PMBus spec."}, _
        {"Common", "Vin OV", "vin_ov_fault_limit_high", "vin_ov_fault_limit_high", "4E", "0", "8", _
            "The high 8 bits from the vin ov fault limit pmbus command. The description is according to the PMBus spec."}, _
        {"Common", "Vin OV", "vin_ov_fault_limit_low", "vin_ov_fault_limit_low", "4F", "0", "8", _
            "The low 8 bits from the vin ov fault limit pmbus command. The description is according to the PMBus spec."}, _
        {"Common", "Vin OV", "vin_ov_fault_response", "vin_ov_fault_response", "50", "0", "8", _
            "The vin ov fault response pmbus command. The description is according to the PMBus spec."}, _
        {"Common", "Faults Vin", "vin_uv_warn_limit_high", "vin_uv_warn_limit_high", "51", "0", "8", _
            "The high 8 bits from the vin uv warn limit pmbus command. The description is according to the PMBus spec."}, _
        {"Common", "Faults Vin", "vin_uv_warn_limit_low", "vin_uv_warn_limit_low", "52", "0", "8", _
            "The low 8 bits from the vin uv warn limit pmbus command. The description is according to the PMBus spec."}, _
        {"Common", "Power Good", "power_good_on_high", "power_good_on_high", "53", "0", "8", _
            "The high 8 bits from the power good on pmbus command. The description is according to the PMBus spec."}, _
        {"Common", "Power Good", "power_good_on_low", "power_good_on_low", "54", "0", "8", _
            "The low 8 bits from the power good on pmbus command. The description is according to the PMBus spec."}, _
        {"Common", "Power Good", "power_good_off_high", "power_good_off_high", "55", "0", "8", _
            "The high 8 bits from the power good on pmbus command. The description is according to the PMBus spec."}, _
        {"Common", "Power Good", "power_good_off_low", "power_good_off_low", "56", "0", "8", _
            "The low 8 bits from the power good on pmbus command. The description is according to the PMBus spec."}, _
        {"Common", "Ton", "ton_delay_high", "ton_delay_high", "57", "0", "8", _
            "The high 8 bits from the ton_delay pmbus command. The description is according to the PMBus spec."}, _
        {"Common", "Ton", "ton_delay_low", "ton_delay_low", "58", "0", "8", _
            "The low 8 bits from the ton_delay pmbus command. The description is according to the PMBus spec."}, _
        {"Common", "Ton", "ton_rise_high", "ton_rise_high", "59", "0", "8", _
            "The high 8 bits from the ton_rise pmbus command. The description is according to the PMBus spec."}, _
        {"Common", "Ton", "ton_rise_low", "ton_rise_low", "5A", "0", "8", _
            "The low 8 bits from the ton_rise pmbus command. The description is according to the PMBus spec."}, _
        {"Common", "Ton", "ton_max_fault_limit_high", "ton_max_fault_limit_high", "5B", "0", "8", _
            "The high 8 bits from the ton_max_fault_limit pmbus command. The description is according to the PMBus spec."}, _
        {"Common", "Ton", "ton_max_fault_limit_low", "ton_max_fault_limit_low", "5C", "0", "8", _
            "The low 8 bits from the ton_max_fault_limit pmbus command. The description is according to the PMBus spec."}, _
        {"Common", "Ton", "ton_max_fault_response", "ton_max_fault_response", "5D", "0", "8", _
            "The ton_max_fault_response pmbus command. The description is according to the PMBus spec."}, _
        {"Common", "Toff", "toff_delay_high", "toff_delay_high", "5E", "0", "8", _
            "The high 8 bits from the toff_delay pmbus command. The description is according to the PMBus spec."}, _
        {"Common", "Toff", "toff_delay_low", "toff_delay_low", "5F", "0", "8", _
            "The low 8 bits from the toff_delay pmbus command. The description is according to the PMBus spec."}, _
        {"Common", "Toff", "toff_fall_high", "toff_fall_high", "60", "0", "8", _
            "The high 8 bits from the toff_fall pmbus command. The description is according to the PMBus spec."}, _
        {"Common", "Toff", "toff_fall_low", "toff_fall_low", "61", "0", "8", _
            "The low 8 bits from the toff_fall pmbus command. The description is according to the PMBus spec."}, _
        {"Common", "MFR", "mfr_tpgdly_high", "mfr_tpgdly_high", "62", "0", "8", _
            "The high 8 bits from the mfr_tpgdly pmbus command. The description is according to the PMBus spec."}, _
        {"Common", "MFR", "mfr_tpgdly_low", "mfr_tpgdly_low", "63", "0", "8", _
            "The low 8 bits from the mfr_tpgdly pmbus command. The description is according to the PMBus spec."}, _
        {"Common", "MFR", "mfr_id_high", "mfr_id_high", "64", "0", "8", _
            "The mfr id for the chip the default is R in ascii."}, _
        {"Common", "MFR", "mfr_id_low", "mfr_id_low", "65", "0", "8", _
            "The mfr id for the chip the default is I in ascii."}, _
        {"Common", "MFR", "mfr_model", "mfr_model", "66", "0", "8", _
            "The mfr model if set to zero this is the product_id_otp."}, _
        {"Common", "MFR", "mfr_revision", "mfr_revision", "67", "0", "8", _
            "The mfr model if set to zero this is the IR revision."}, _
        {"Common", "Mask", "mask_cml_status", "mask_cml_status", "68", "0", "8", _
            "This mask the alert for CML faults."}, _
        {"Common", "Mask", "mask_input_status", "mask_input_status", "69", "0", "8", _
            "This mask the alert for input faults."}, _
        {"Common", "Mask", "mask_iout_status", "mask_iout_status", "6A", "0", "8", _
            "This mask the alert for iout faults."}, _
        {"Common", "Mask", "mask_temp_status", "mask_temp_status", "6B", "0", "8", _
            "This mask the alert for temp faults."}, _
        {"Common", "Mask", "mask_vout_status", "mask_vout_status", "6C", "0", "8", _
            "This mask the alert for vout faults."}, _
        {"Common", "I2C/PMBUS Settings", "i2c_scl_dly_sel", "i2c_scl_dly_sel", "6E", "0", "2", _
            "Select the type of delay for the I2C SCL input. 0= analog delay; 1= digital delay; 2= digital filter; 3= no delay."}, _
        {"Common", "I2C/PMBUS Settings", "i2c_sda_dly_sel", "i2c_sda_dly_sel", "6E", "2", "2", _
            "Select the type of delay for the I2C SDA input. 0= analog delay; 1= digital delay; 2= digital filter; 3= no delay."}, _
        {"Common", "I2C/PMBUS Settings", "i2c_scl_filt_sel", "i2c_scl_filt_sel", "72", "0", "1", _
            "Specify whether the use the digitally filtered (1) or unfiltered (0) SCL input."}, _
        {"Common", "I2C/PMBUS Settings", "i2c_sda_filt_sel", "i2c_sda_filt_sel", "72", "1", "1", _
            "Specify whether the use the digitally filtered (1) or unfiltered (0) SDA input."}, _
        {"Common", "IOUT", "rdson_tc", "rdson_tc", "72", "2", "6", _
            "Temperature coefficient for Rdson. Actual coefficient is rdson_tc/2^13. Used to calculate output current."}, _
        {"Common", "Personality", "low_power_on_enable", "low_power_on_enable", "80", "5", "1", _
            "When set to zero the clock will not turn off when the enable goes low."} _
     }

End Module
