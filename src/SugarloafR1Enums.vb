''' <summary>Loop index of Device.LoopNumber(): loop 1 is 0, loop 2 is 1.</summary>
Public Enum LoopNumber
    Loop1 = 0
    Loop2 = 1
End Enum

''' <summary>Index of a loop's default indexer (LoopNumber(i)(n)): 0 is Vin, 2 is Vout.</summary>
Public Enum LoopArrayIndex
    iVin = 0
    iVout = 2
End Enum

''' <summary>Values of Device.i2cOK: 2 means the device answers on I2C.</summary>
Public Enum DeviceI2cStatus
    I2cEnabled = 2
End Enum

''' <summary>Values of Device.i2cOK: 2 means the I2C link is ready.</summary>
Public Enum i2cStates
    Ready = 2
End Enum
