''' <summary>
''' PMBus command codes by name, as UsbCommandModule compares them; the codes are those of
''' PMBusCommandConst.
''' </summary>
Public Enum PMBUS_COMMANDS As Byte
    MFR_REVISION = cmdMFR_REVISION
End Enum
