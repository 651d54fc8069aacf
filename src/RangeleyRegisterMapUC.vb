''' <summary>
''' Register map tab of RangeleyDeviceUC: the 3072 bytes of pages 0 to &amp;HB as 16-bit registers at
''' even addresses, with the fields of RangeleyRegDesigner (addresses in decimal). Load and save are
''' LoadRangeleyRegisterMap and SaveRangeleyRegisterMap.
''' </summary>
Public Class RangeleyRegisterMapUC
    Inherits RegisterMapGridUC

    Public Sub New()
        MyBase.New()
        SetRegisterTable(RangeleyRegDesigner, False, True, 3072, "Rangeley")
    End Sub

    Protected Overrides Function ReadDevice() As Integer
        Return i2cReadRangeleyDevice()
    End Function

    Protected Overrides Function WriteDevice() As Integer
        Return i2cWriteRangeleyDevice()
    End Function

    Protected Overrides Function WriteRegister(ByVal address As Integer) As Integer
        Return i2cWriteWord(address)
    End Function

    Protected Overrides Function LoadMap(ByVal fd As FileDialog) As String()
        Return LoadRangeleyRegisterMap(SelectedDeviceIndex, fd)
    End Function

    Protected Overrides Sub SaveMap(ByVal fd As FileDialog)
        SaveRangeleyRegisterMap(SelectedDeviceIndex, fd)
    End Sub

End Class
