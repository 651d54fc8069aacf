''' <summary>
''' Register map tab of SaddlebackR1DeviceUC: the 3072 bytes of the device buffer as 16-bit registers, with the
''' fields of SaddlebackR1RegDesigner. Load and save are LoadSaddlebackR1RegisterMap and SaveSaddlebackR1RegisterMap.
''' </summary>
Public Class SaddlebackR1RegisterMapUC
    Inherits RegisterMapGridUC

    Public Sub New()
        MyBase.New()
        SetRegisterTable(SaddlebackR1RegDesigner, False, True, 3072, "SaddlebackR1")
    End Sub

    Protected Overrides Function ReadDevice() As Integer
        Return i2cReadSaddlebackR1Device()
    End Function

    Protected Overrides Function WriteDevice() As Integer
        Return i2cWriteSaddlebackDevice()
    End Function

    Protected Overrides Function WriteRegister(ByVal address As Integer) As Integer
        Return i2cWriteWord(address)
    End Function

    Protected Overrides Function LoadMap(ByVal fd As FileDialog) As String()
        Return LoadSaddlebackR1RegisterMap(SelectedDeviceIndex, fd)
    End Function

    Protected Overrides Sub SaveMap(ByVal fd As FileDialog)
        SaveSaddlebackR1RegisterMap(SelectedDeviceIndex, fd)
    End Sub

End Class
