''' <summary>
''' Write delays (ms) the adapter requests of UsbCommandModule pass to UsbTxRequest.
''' </summary>
Public Enum SmbDebugLevels As Integer
    UsbSmbus = 5
End Enum
