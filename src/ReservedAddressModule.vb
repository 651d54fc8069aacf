''' <summary>
''' Names the Brother and Manhattan forms use and no file declared: the reserved 7-bit I2C/SMBus
''' addresses (as UserSetup's labels list them: 0x00 - 0x0D, 0x28, 0x37, 0x61, 0x78 - 0x7F) and the
''' results of the i2c write functions.
''' </summary>
Public Module ReservedAddressModule
    Public reservedAddresses As New List(Of Byte) From {
        &H0, &H1, &H2, &H3, &H4, &H5, &H6, &H7, &H8, &H9, &HA, &HB, &HC, &HD, &H28, &H37, &H61,
        &H78, &H79, &H7A, &H7B, &H7C, &H7D, &H7E, &H7F}

    Public Enum I2cFunctionResult
        OK = 0
        UsbError = -1
    End Enum
End Module
