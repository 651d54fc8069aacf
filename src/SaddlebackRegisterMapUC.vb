''' <summary>
''' Register map tab of SaddlebackDeviceUC: the 3072 bytes of the device buffer as 16-bit registers, with the
''' fields of SaddlebackRegDesigner. Load and save are LoadSaddlebackRegisterMap and SaveSaddlebackRegisterMap.
''' </summary>
Public Class SaddlebackRegisterMapUC
    Inherits RegisterMapGridUC

    Public Sub New()
        MyBase.New()
        SetRegisterTable(SaddlebackRegDesigner, False, True, 3072, "Saddleback")
    End Sub

    Protected Overrides Function ReadDevice() As Integer
        Return i2cReadSaddlebackDevice()
    End Function

    Protected Overrides Function WriteDevice() As Integer
        Return i2cWriteSaddlebackDevice()
    End Function

    Protected Overrides Function WriteRegister(ByVal address As Integer) As Integer
        Return i2cWriteWord(address)
    End Function

    Protected Overrides Function LoadMap(ByVal fd As FileDialog) As String()
        Return LoadSaddlebackRegisterMap(SelectedDeviceIndex, fd)
    End Function

    Protected Overrides Sub SaveMap(ByVal fd As FileDialog)
        SaveSaddlebackRegisterMap(SelectedDeviceIndex, fd)
    End Sub

End Class
