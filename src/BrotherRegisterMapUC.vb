''' <summary>
''' Register map tab of BrotherDeviceUC: 16-bit registers at even addresses, with the fields of
''' BrotherRegDesigner (addresses in decimal). Save is SaveBrotherR2RegisterMap.
''' </summary>
Public Class BrotherRegisterMapUC
    Inherits RegisterMapGridUC

    Public Sub New()
        MyBase.New()
        ' The 256-entry size and the "Brother" name match the arguments passed to LoadRegisterFile
        ' below, so a loaded file fills the same grid.
        SetRegisterTable(BrotherRegDesigner, False, True, 256, "Brother")
    End Sub

    Protected Overrides Function ReadDevice() As Integer
        Return i2cReadBrotherDevice()
    End Function

    Protected Overrides Function WriteDevice() As Integer
        Return i2cWriteBrotherDevice()
    End Function

    ''' <summary>
    ''' A single register is written as one word, which fits the 16-bit registers.
    ''' </summary>
    Protected Overrides Function WriteRegister(ByVal address As Integer) As Integer
        Return i2cWriteWord(address)
    End Function

    Protected Overrides Function LoadMap(ByVal fd As FileDialog) As String()
        Return LoadBrotherRegisterMap(SelectedDeviceIndex, fd)
    End Function

    Protected Overrides Sub SaveMap(ByVal fd As FileDialog)
        SaveBrotherR2RegisterMap(SelectedDeviceIndex, fd)
    End Sub

    ''' <summary>
    ''' This is Shared so BrotherComparatorUC can load a map for one comparator side without an
    ''' instance of this control.
    ''' </summary>
    Public Shared Function LoadBrotherRegisterMap(ByVal deviceIndex As Integer, ByVal targetFile As FileDialog) As String()
        Return LoadRegisterFile(deviceIndex, targetFile, 256, "Brother")
    End Function

End Class
