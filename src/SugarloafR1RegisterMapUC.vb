''' <summary>
''' Register map tab of SugarloafR1DeviceUC: the 3072 bytes of pages 0 to &amp;HB as 16-bit registers at
''' even addresses, with the fields of SugarloafR1RegDesigner (addresses in decimal). Load and save are
''' LoadSugarloafR1RegisterMap and SaveSugarloafR1RegisterMap.
''' </summary>
Public Class SugarloafR1RegisterMapUC
    Inherits RegisterMapGridUC

    Public Sub New()
        MyBase.New()
        SetRegisterTable(SugarloafR1RegDesigner, False, True, 3072, "SugarloafR1")
    End Sub

    Protected Overrides Function ReadDevice() As Integer
        Return i2cReadsugarloafR1Device()
    End Function

    Protected Overrides Function WriteDevice() As Integer
        Return i2cWriteSugarloafR1Device()
    End Function

    Protected Overrides Function WriteRegister(ByVal address As Integer) As Integer
        Return i2cWriteWord(address)
    End Function

    Protected Overrides Function LoadMap(ByVal fd As FileDialog) As String()
        Return LoadSugarloafR1RegisterMap(SelectedDeviceIndex, fd)
    End Function

    Protected Overrides Sub SaveMap(ByVal fd As FileDialog)
        SaveSugarloafR1RegisterMap(SelectedDeviceIndex, fd)
    End Sub

End Class
