''' <summary>Device.i2cOK value the Saddleback forms write on: 2, the I2C link is ready (as siblings test i2cOK = 2).</summary>
Public Enum AddressType
    Saddleback = 2
End Enum

''' <summary>Device.i2cOK value the SaddlebackR1 PID tuning writes on: 2, the I2C link is ready.</summary>
Public Enum I2cStatus
    Active = 2
End Enum

''' <summary>Results of i2cWriteSaddlebackDevice: 0 done, -1 USB fault (any other value is a device/I2C fault).</summary>
Public Enum BoardError
    NoError = 0
    NotConnected = -1
End Enum

''' <summary>Telemetry slots of Device.LoopNumber(loop)(i) as the status poll fills them for these chips.</summary>
Public Module SaddlebackTelemetryIndex
    Public Const INDX_Vin As Integer = 0
    Public Const INDX_Iout As Integer = 3
    Public Const INDX_Temp As Integer = 4
End Module
