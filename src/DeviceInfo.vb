''' <summary>
''' Groups one device's serial string, high/low version bytes for three firmware parts, a 32-bit
''' signature and a device code; Dim fields here are Public.
''' </summary>
Public Structure DeviceInfo
    Dim SerialString As String
    Dim BL_FW_ver_high As Byte
    Dim BL_FW_ver_low As Byte
    Dim USBX_FWLib_ver_high As Byte
    Dim USBX_FWLib_ver_low As Byte
    Dim App_FW_ver_high As Byte
    Dim App_FW_ver_low As Byte
    Dim signature As UInteger
    Dim devCode As Byte

End Structure
