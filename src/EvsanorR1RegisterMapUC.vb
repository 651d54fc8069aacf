''' <summary>
''' Register map tab of EvsanorR1DeviceUC: as EvsanorRegisterMapUC, with the fields of
''' EvsanorR1RegDesigner.
''' </summary>
Public Class EvsanorR1RegisterMapUC
    Inherits EvsanorRegisterMapUC

    Public Sub New()
        ' Hands the base the EvsanorR1 field table and family name; the family name decides which
        ' .mic headers LoadEvsanorFamilyMap accepts and which MIC selector it shows.
        MyBase.New(EvsanorR1RegDesigner, "EvsanorR1")
    End Sub

    Protected Overrides Function ReadDevice() As Integer
        ' Only reading is overridden here; writes still use the base class's Evsanor routines.
        Return i2cReadEvsanorR1Device()
    End Function

    Protected Overrides Sub SaveMap(ByVal fd As FileDialog)
        ' The trim array holds start and end pairs, so this saves three ranges that are left out
        ' below the privileged user levels.
        SaveEvsanorRegisterMap(SelectedDeviceIndex, fd, FamilyName, EvsanorR1.USER_PASSWORD.Address, {EvsanorR1.ComTrimStart, EvsanorR1.ComTrimEnd, EvsanorR1.L0_TrimStart, EvsanorR1.L0_TrimEnd, EvsanorR1.L1_TrimStart, EvsanorR1.L1_TrimEnd})
    End Sub

    Public Shared Function LoadEvsanorR1RegisterMap(ByVal deviceIndex As Integer, ByVal targetFile As FileDialog) As String()
        Return LoadEvsanorFamilyMap(deviceIndex, targetFile, "EvsanorR1")
    End Function

End Class
