''' <summary>
''' Register map tab of SugarloafR0DeviceUC: the 3072 bytes of pages 0 to &amp;HB as 16-bit registers at
''' even addresses, with the fields of SugarloafR0RegDesigner (addresses in decimal). Load and save are
''' LoadSugarloafR0RegisterMap and SaveSugarloafR0RegisterMap.
''' </summary>
Public Class SugarloafR0RegisterMapUC
    Inherits RegisterMapGridUC

    Public Sub New()
        MyBase.New()
        SetRegisterTable(SugarloafR0RegDesigner, False, True, 3072, "SugarloafR0")
    End Sub

    Protected Overrides Function ReadDevice() As Integer
        Return i2cReadSugarloafR0Device()
    End Function

    Protected Overrides Function WriteDevice() As Integer
        Return i2cWriteSugarloafR0Device()
    End Function

    Protected Overrides Function WriteRegister(ByVal address As Integer) As Integer
        Return i2cWriteWord(address)
    End Function

    Protected Overrides Function LoadMap(ByVal fd As FileDialog) As String()
        Return LoadSugarloafR0RegisterMap(SelectedDeviceIndex, fd)
    End Function

    Protected Overrides Sub SaveMap(ByVal fd As FileDialog)
        SaveSugarloafR0RegisterMap(SelectedDeviceIndex, fd)
    End Sub

End Class
