''' <summary>
''' Names the Brother and Manhattan forms use and no file declared: the reserved 7-bit I2C/SMBus
''' addresses (as listed in the i2c_device_address help of BrotherRegDesigner) and the results of
''' the i2c write functions.
''' </summary>
Public Module ReservedAddressModule
    Public reservedAddresses As New List(Of Byte) From {
        &H0, &H1, &H2, &H3, &H4, &H5, &H6, &H7, &H8, &HC, &H28, &H37, &H61,
        &H78, &H79, &H7A, &H7B, &H7C, &H7D, &H7E, &H7F}

    Public Enum I2cFunctionResult
        OK = 0
        UsbError = -1
    End Enum
End Module
