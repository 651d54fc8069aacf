''' <summary>
''' User control driven by the global device and loop selection: UpdateUC and the Read button clear
''' both status images and branch on the selected device's family, while CustomizeUC refills the
''' help text by family.
''' </summary>
Public Class HE2UC

    Public Sub UpdateUC()
        Dim command() As Byte
        Dim name1 As String
        Dim index1, index2 As Byte


        ' Doubling shifts the 7-bit PMBus address left one bit, so address 0x40 becomes 0x80.
        Dim addressIndex As Byte = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(GlobalVariables.SelectedLoopIndex).PMBusAddress * 2

        picRead.Image = Nothing
        picWrite.Image = Nothing

        Select Case GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family


        End Select

    End Sub

    Private Sub btnRead_Click(sender As Object, e As EventArgs) Handles btnRead.Click

        Dim command(3) As Byte

        Dim name1 As String
        Dim index1, index2 As Byte

        Dim addressIndex As Byte = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(GlobalVariables.SelectedLoopIndex).PMBusAddress * 2

        picRead.Image = Nothing
        picWrite.Image = Nothing

        Select Case GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family

        End Select

    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Public Sub CustomizeUC()

        ' Cleared first so text from a previously selected family does not remain.
        txtHelp.Clear()

        Select Case GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family

        End Select

        txtHelp.ReadOnly = True

    End Sub

End Class
