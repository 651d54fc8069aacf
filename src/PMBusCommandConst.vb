Imports System.Runtime.InteropServices

''' <summary>
''' Command codes are the single byte sent after the device address, and the device fixes each
''' meaning, so never renumber them to fit a pattern. Several names below share one code, and only
''' the byte reaches the bus, so the name used does not change what is sent.
''' </summary>
Module PMBusCommandConst

    'MFR specific PMBus commands
    '*********************************************************************************************************
    Public Const cmdPAGE As Byte = &H0
    Public Const cmdOPERATION As Byte = &H1
    Public Const cmdON_OFF_CONFIG As Byte = &H2
    Public Const cmdCLEAR_FAULTS As Byte = &H3
    Public Const cmdPHASE As Byte = &H4
    ''' <summary>
    ''' PAGE_PLUS commands carry the page inside the transfer, so they leave the page set by cmdPAGE
    ''' unchanged.
    ''' </summary>
    Public Const cmdPAGE_PLUS_WRITE As Byte = &H5
    Public Const cmdPAGE_PLUS_READ As Byte = &H6

    Public Const cmdWRITE_PROTECT As Byte = &H10
    ''' <summary>
    ''' STORE_ and RESTORE_ commands are send-byte commands with no data. A STORE copies the working
    ''' values into nonvolatile memory.
    ''' </summary>
    Public Const cmdSTORE_DEFAULT_ALL As Byte = &H11
    Public Const cmdRESTORE_DEFAULT_ALL As Byte = &H12
    Public Const cmdSTORE_USER_ALL As Byte = &H15
    Public Const cmdRESTORE_USER_ALL As Byte = &H16
    Public Const cmdCAPABILITY As Byte = &H19
    Public Const cmdSMBALERT_MASK As Byte = &H1B

    '********************************************************************************' VOLTAGE
    Public Const cmdVOUT_MODE As Byte = &H20
    ''' <summary>
    ''' VOUT_COMMAND and the other VOUT_ values below use the data format set by cmdVOUT_MODE, so
    ''' read VOUT_MODE before encoding or decoding them.
    ''' </summary>
    Public Const cmdVOUT_COMMAND As Byte = &H21
    Public Const cmdVOUT_TRIM As Byte = &H22
    Public Const cmdVOUT_MAX As Byte = &H24
    Public Const cmdVOUT_MARGIN_HIGH As Byte = &H25
    Public Const cmdVOUT_MARGIN_LOW As Byte = &H26
    Public Const cmdVOUT_TRANSITION_RATE As Byte = &H27
    Public Const cmdVOUT_DROOP As Byte = &H28
    Public Const cmdVOUT_SCALE_LOOP As Byte = &H29
    Public Const cmdVOUT_MIN As Byte = &H2B

    ' ON/OFF SETTING
    Public Const cmdMAX_DUTY As Byte = &H32
    Public Const cmdFREQUENCY_SWITCH As Byte = &H33
    Public Const cmdPOWER_MODE As Byte = &H34

    Public Const cmdVIN_ON As Byte = &H35
    Public Const cmdVIN_OFF As Byte = &H36
    Public Const cmdINTERLEAVE As Byte = &H37

    ' CURRENT FEEDBACK CALIBRATION - PERPHASE BASIS 
    Public Const cmdIOUT_CAL_GAIN As Byte = &H38
    Public Const cmdIOUT_CAL_OFFSET As Byte = &H39

    ' VOLTAGE FEED BACK LIMITS
    Public Const cmdVOUT_OV_FAULT_LIMIT As Byte = &H40      '.3. Vout must not go higher than this for successful operation
    Public Const cmdVOUT_OV_FAULT_RESPONSE As Byte = &H41   ' FW reacton when Vout goes higher than the limit set in cmdVOUT_OV_FAULT_LIMIT
    Public Const cmdVOUT_OV_WARN_LIMIT As Byte = &H42
    Public Const cmdVOUT_UV_WARN_LIMIT As Byte = &H43
    Public Const cmdVOUT_UV_FAULT_LIMIT As Byte = &H44      '.3. Vout must not go lower than this for successful operation
    Public Const cmdVOUT_UV_FAULT_RESPONSE As Byte = &H45   ' FW reacton when Vout goes lower than the limit set in cmdVOUT_UV_FAULT_LIMIT

    Public Const cmdIOUT_OC_FAULT_LIMIT As Byte = &H46
    Public Const cmdIOUT_OC_FAULT_RESPONSE As Byte = &H47
    Public Const cmdIOUT_OC_WARN_LIMIT As Byte = &H4A

    Public Const cmdOT_FAULT_LIMIT As Byte = &H4F
    Public Const cmdOT_FAULT_RESPONSE As Byte = &H50
    Public Const cmdOT_WARN_LIMIT As Byte = &H51

    Public Const cmdVIN_OV_FAULT_LIMIT As Byte = &H55
    Public Const cmdVIN_OV_FAULT_RESPONSE As Byte = &H56
    Public Const cmdVIN_UV_WARN_LIMIT As Byte = &H58
    Public Const cmdVIN_UV_FAULT_LIMIT As Byte = &H59

    Public Const cmdIIN_OC_FAULT_LIMIT As Byte = &H5B
    Public Const cmdIIN_OC_WARN_LIMIT As Byte = &H5D

    Public Const cmdPOWER_GOOD_ON As Byte = &H5E
    Public Const cmdPOWER_GOOD_OFF As Byte = &H5F

    Public Const cmdTON_DELAY As Byte = &H60
    Public Const cmdTON_RISE As Byte = &H61
    Public Const cmdTON_MAX_FAULT_LIMIT As Byte = &H62
    Public Const cmdTON_MAX_FAULT_RESPONSE As Byte = &H63
    Public Const cmdTOFF_DELAY As Byte = &H64
    Public Const cmdTOFF_FALL As Byte = &H65


    Public Const cmdPOUT_OP_WARN_LIMIT As Byte = &H6A
    Public Const cmdPIN_OP_WARN_LIMIT As Byte = &H6B
    ''' <summary>
    ''' STATUS_BYTE is the low byte of STATUS_WORD, so reading the word gives both.
    ''' </summary>
    Public Const cmdSTATUS_BYTE As Byte = &H78
    Public Const cmdSTATUS_WORD As Byte = &H79
    Public Const cmdSTATUS_VOUT As Byte = &H7A
    Public Const cmdSTATUS_IOUT As Byte = &H7B
    Public Const cmdSTATUS_INPUT As Byte = &H7C
    Public Const cmdSTATUS_TEMPERATURE As Byte = &H7D
    Public Const cmdSTATUS_CML As Byte = &H7E
    Public Const cmdSTATUS_MFR_SPECIFIC As Byte = &H80
    Public Const cmdREAD_EIN As Byte = &H86
    Public Const cmdREAD_EOUT As Byte = &H87
    Public Const cmdREAD_VIN As Byte = &H88
    Public Const cmdREAD_IIN As Byte = &H89
    ''' <summary>
    ''' READ_VOUT is decoded with VOUT_MODE, like the VOUT_ settings above.
    ''' </summary>
    Public Const cmdREAD_VOUT As Byte = &H8B
    Public Const cmdREAD_IOUT As Byte = &H8C
    Public Const cmdREAD_TEMPERATURE_1 As Byte = &H8D
    Public Const cmdREAD_TEMPERATURE_2 As Byte = &H8E
    Public Const cmdREAD_DUTY_CYCLE As Byte = &H94
    Public Const cmdREAD_POUT As Byte = &H96
    Public Const cmdREAD_PIN As Byte = &H97
    Public Const cmdPMBUS_REVISION As Byte = &H98
    Public Const cmdMFR_ID As Byte = &H99
    Public Const cmdMFR_MODEL As Byte = &H9A
    Public Const cmdMFR_REVISION As Byte = &H9B
    Public Const cmdMFR_DATE As Byte = &H9D

    ' IC ID/IC REV COMMAND CODE
    Public Const cmdIC_DEVICE_ID As Byte = &HAD
    Public Const cmdIC_DEVICE_REV As Byte = &HAE

    ' USER DATA COMMAND CODE
    Public Const cmdUSER_DATA_00 As Byte = &HB0
    Public Const cmdUSER_DATA_01 As Byte = &HB1

    ' AUXILLARY VOLTAGE READ COMMAND 
    Public Const cmdMFR_READ_VAUX As Byte = &HC4

    ''' <summary>
    ''' The _IBM peak set here (&amp;HC6-&amp;HC8) and the cmdMFR_ peak set at &amp;HDB-&amp;HDD use
    ''' different codes. cmdMFR_TEMP_PEAK and cmdMFR_TEMPERATURE_PEAK are not aliases.
    ''' </summary>
    Public Const cmdMFR_VIN_PEAK As Byte = &HC5
    Public Const cmdMFR_VOUT_PEAK_IBM As Byte = &HC6
    Public Const cmdMFR_IOUT_PEAK_IBM As Byte = &HC7
    Public Const cmdMFR_TEMP_PEAK As Byte = &HC8

    Public Const cmdMFR_VIN_VALLEY As Byte = &HC9
    Public Const cmdMFR_VOUT_VALLEY As Byte = &HCA
    Public Const cmdMFR_IOUT_VALLEY As Byte = &HCB
    Public Const cmdMFR_TEMP_VALLEY As Byte = &HCC

    Public Const cmdMFR_FAULTED_PHASE As Byte = &HCD
    Public Const cmdVOUT_RESET As Byte = &HCE                       ' RESET OUTPUT VOLTAGE
    Public Const cmdRESET_TRANSITION_RATE As Byte = &HCF

    Public Const cmdMFR_REG_ACCESS As Byte = &HD0

    Public Const cmdMFR_AVS_IOUT_BW As Byte = &HD3

    ' I2C ADDRESS REGISTER COMMAND CODE
    Public Const cmdMFR_I2C_ADDRESS As Byte = &HD6

    ''' <summary>
    ''' &amp;HD8 and &amp;HD9 are also cmdMASK_STATUS_WORD, cmdMASK_STATUS_TEMP and
    ''' torritixVOUT_LOADLINE_DROOP, and the byte sent is the same whichever name is used.
    ''' </summary>
    Public Const cmdMFR_TPGDLY As Byte = &HD8
    Public Const cmdMFR_FCCM As Byte = &HD9

    ''' <summary>
    ''' &amp;HDB is also cmdMASK_MANUFACTURER.
    ''' </summary>
    Public Const cmdMFR_VOUT_PEAK As Byte = &HDB
    Public Const cmdMFR_IOUT_PEAK As Byte = &HDC
    Public Const cmdMFR_TEMPERATURE_PEAK As Byte = &HDD


    ''' <summary>
    ''' Same code as torritixSVID_PMBUS_CONTROL.
    ''' </summary>
    Public Const cmdGAMER_COMMAND As Byte = &HD2


    Public Const cmdREAD_EFFICIENCY As Byte = &HD7

    '---------------------------------------------------------------------
    ' MASK REGISTERS
    Public Const cmdMASK_STATUS_WORD As Byte = &HD8
    Public Const cmdMASK_STATUS_TEMP As Byte = &HD9
    Public Const cmdMASK_STATUS_CML As Byte = &HDA
    Public Const cmdMASK_MANUFACTURER As Byte = &HDB
    '---------------------------------------------------------------------

    '---------------------------------------------------------------------
    'System specific command code
    Public Const torritixSVID_PMBUS_CONTROL As Integer = &HD2
    Public Const torritixREAD_VOUT_TELEMETRY As Integer = &HD4
    ''' <summary>
    ''' Same code as hpPMBUS_SVID_VOUT_OFFSET.
    ''' </summary>
    Public Const torritixPMBUS_SVID_VOUT_OFFSET As Integer = &HD5

    Public Const torritixVOUT_LOADLINE_DROOP As Integer = &HD8

    Public Const torritixPHASE_SHED_CONTROL As Integer = &HF3
    Public Const torritixVOUT_PEAK As Integer = &HF6
    Public Const torritixVOUT_VALLEY As Integer = &HF7
    Public Const torritixIOUT_PEAK As Integer = &HF8
    Public Const torritixSVID_IOUT_OFFSET As Integer = &HF9
    Public Const torritixSVID_PWR_IN_OFFSET As Integer = &HFA
    Public Const torritixPOWER_STAGE_VENDOR_ID As Integer = &HFB
    Public Const torritixPEAK_IOUT_WITH_VOUT As Integer = &HFC
    '-------------------------------------------------------

    'System specific commands
    Public Const hpMFR_PIN_MAX As Integer = &HA3    'default to HI R2
    Public Const hpMFR_VOUT_MIN As Integer = &HA4
    Public Const hpMFR_VOUT_MAX As Integer = &HA5   '.3.  default to the highest voltage, the controller is capable of
    'supporting.  HI R2.
    Public Const hpSVID_IOUT_SCALE As Integer = &HD1
    Public Const hpPMBUS_SVID_VOUT_OFFSET As Integer = &HD5
    Public Const hpSVID_CMD_LOG_56 As Integer = &HE0

    ''' <summary>
    ''' hpLAST_SVID_CMD and hpSVID_CMD_LOG_34 name the same code, as do hpSECOND_LAST_SVID_CMD and
    ''' hpSVID_CMD_LOG_12.
    ''' </summary>
    Public Const hpLAST_SVID_CMD As Integer = &HE1
    Public Const hpSVID_CMD_LOG_34 As Integer = &HE1
    Public Const hpSECOND_LAST_SVID_CMD As Integer = &HE2
    Public Const hpSVID_CMD_LOG_12 As Integer = &HE2

    Public Const hpIOUT_SHARE_PH_WARN_LIMIT As Integer = &HE3
    Public Const hpPHASE_CONFIG As Integer = &HE4
    Public Const hpMFR_OV_LIMIT_OFFSET As Integer = &HE5    'default to 90mv for HI R2
    Public Const hpMFR_UV_LIMIT_OFFSET As Integer = &HE6    'default to 90mv for HI R2
    Public Const hpMFR_VBOOT_SET As Integer = &HE7          '.3.  default to 1.4v for HI R2
    Public Const hpSVI_PMBUS_CONTROL As Integer = &HE8

    ''' <summary>
    ''' The eight IOUTn_MAX codes run without gaps, so IOUTn is &amp;HE8 + n. For example, IOUT5 is
    ''' &amp;HE8 + 5 = &amp;HED.
    ''' </summary>
    Public Const hpMFR_IOUT1_MAX As Integer = &HE9      '.3.  no value needed as long as CPUs that only support 7 step VIDs never needs to increase voltage.
    Public Const hpMFR_IOUT2_MAX As Integer = &HEA      '.3.  no value needed as long as devices that only support 7 step VIDs never needs to increase voltage.
    Public Const hpMFR_IOUT3_MAX As Integer = &HEB      '.3.  no value needed as long as devices that only support 7 step VIDs never needs to increase voltage.
    Public Const hpMFR_IOUT4_MAX As Integer = &HEC      '.3.  no value needed as long as devices that only support 7 step VIDs never needs to increase voltage.
    Public Const hpMFR_IOUT5_MAX As Integer = &HED      '.3.  no value needed as long as devices that only support 7 step VIDs never needs to increase voltage.
    Public Const hpMFR_IOUT6_MAX As Integer = &HEE      '.3.  no value needed as long as devices that only support 7 step VIDs never needs to increase voltage.
    Public Const hpMFR_IOUT7_MAX As Integer = &HEF      '.3.  no value needed as long as devices that only support 7 step VIDs never needs to increase voltage.
    Public Const hpMFR_IOUT8_MAX As Integer = &HF0       '.3.  no value needed as long as devices that only support 7 step VIDs never needs to increase voltage.


    ''' <summary>
    ''' Both names send &amp;HF0, so the device receives the same command for either.
    ''' </summary>
    Public Const hpSYSTEM_PWR_IN_LIMIT As Integer = &HF0    ' same as MFR_IOUT8_MAX

End Module
