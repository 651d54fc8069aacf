''' <summary>
''' The names the panels and tools use for command codes and for a successful transfer. The codes
''' are those of PMBusCommandConst; success is UsbError = 0, as the other panels compare it.
''' </summary>
Public Enum CMD As Byte
    VIN_ON = cmdVIN_ON
End Enum

Public Enum Command As Byte
    IOUT_OC_WARN_LIMIT_4A = cmdIOUT_OC_WARN_LIMIT
End Enum

Public Enum PMBUS_COMMAND_CODE As Byte
    IIN_OC_WARN_LIMIT = cmdIIN_OC_WARN_LIMIT
End Enum

Public Enum DIRECT_COMMANDS As Byte
    TON_DELAY = cmdTON_DELAY
End Enum

''' <summary>
''' DEV_MFR_REV holds the same code as PMBUS_COMMANDS.MFR_REVISION, since both come from
''' cmdMFR_REVISION, though they belong to different enum types.
''' </summary>
Public Enum PMBusCommandCode As Byte
    DEV_MFR_ID = cmdMFR_ID
    DEV_MFR_MODEL = cmdMFR_MODEL
    DEV_MFR_REV = cmdMFR_REVISION
    DEV_MFR_DATE = cmdMFR_DATE
    DEV_MFR_USER_00 = cmdUSER_DATA_00
    DEV_MFR_USER_01 = cmdUSER_DATA_01
End Enum

Public Enum pmbusCmd As Byte
    CMD_OPERATION = cmdOPERATION
    CMD_ON_OFF_CONFIG = cmdON_OFF_CONFIG
    CMD_VOUT_MODE = cmdVOUT_MODE
    CMD_IOUT_CAL_GAIN = cmdIOUT_CAL_GAIN
    CMD_IOUT_CAL_OFFSET = cmdIOUT_CAL_OFFSET
    CMD_IOUT_OC_FAULT_LIMIT = cmdIOUT_OC_FAULT_LIMIT
    CMD_IOUT_OC_WARN_LIMIT = cmdIOUT_OC_WARN_LIMIT
    CMD_READ_VIN = cmdREAD_VIN
    CMD_READ_VOUT = cmdREAD_VOUT
    CMD_READ_IOUT = cmdREAD_IOUT
End Enum

''' <summary>
''' Unlike the Byte enums above, USBErrors, ResultCode and UsbErrorCode declare no base type, so
''' their values are Integer; each names only zero, the success value.
''' </summary>
Public Enum USBErrors
    None = 0
End Enum

Public Enum ResultCode
    SUCCESS = 0
End Enum

''' <summary>
''' Declared without an access modifier, so the module and its constants are Friend: visible inside
''' this assembly only.
''' </summary>
Module PmbCommandsModule
    Public Const PMB_STATUS_CML As Byte = cmdSTATUS_CML
    Public Const REG_MFR_IOUT7_MAX_HEF As Byte = hpMFR_IOUT7_MAX

    Public Const C_CMD_OPERATION As Byte = cmdOPERATION
    Public Const C_CMD_ON_OFF_CONFIG As Byte = cmdON_OFF_CONFIG
    Public Const C_CMD_VOUT_MODE As Byte = cmdVOUT_MODE
    Public Const C_CMD_IOUT_CAL_GAIN As Byte = cmdIOUT_CAL_GAIN
    Public Const C_CMD_IOUT_OC_FAULT_LIMIT As Byte = cmdIOUT_OC_FAULT_LIMIT
    Public Const C_CMD_IOUT_OC_WARN_LIMIT As Byte = cmdIOUT_OC_WARN_LIMIT
    Public Const C_CMD_READ_VIN As Byte = cmdREAD_VIN
    Public Const C_CMD_READ_VOUT As Byte = cmdREAD_VOUT
    Public Const C_CMD_READ_IOUT As Byte = cmdREAD_IOUT
End Module

Partial Module UsbCommandModule
    Public Enum UsbErrorCode
        Success = 0
    End Enum

    ''' <summary>
    ''' Regulator takes the hp register constants rather than cmd command codes; because it is As
    ''' Byte, any such constant above 255 would be a compile error.
    ''' </summary>
    Public Enum Regulator As Byte
        ReadPinSVID = hpMFR_PIN_MAX
        ReadVoutSVID = hpMFR_VOUT_MAX
    End Enum
End Module
