''' <summary>
''' Device control of a Saddleback (IR35223) device: Register Map, Design Tools and Utilities tabs, as
''' SaddlebackR1DeviceUC has them.
''' </summary>
Public Class SaddlebackDeviceUC
    Public ucDesignTools As New SaddlebackDesignToolsUC
    Public ucUtilities As New SaddlebackUtilitiesUC
    Public ucRegisterMap As SaddlebackRegisterMapUC

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ucRegisterMap = New SaddlebackRegisterMapUC
        ucRegisterMap.RefreshRegMap()

        Me.tabRegisterMap.Controls.Add(ucRegisterMap)
        Me.tabDesignTools.Controls.Add(ucDesignTools)
        Me.tabUtilities.Controls.Add(ucUtilities)

        UpdateDeviceModel()
    End Sub

    Private Sub tbcMain_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.Click
        Select Case CType(sender, TabControl).SelectedTab.Name
            Case "tabRegisterMap"
                ucRegisterMap.RefreshRegMap()
            Case "tabDesignTools", "tabUtilities"
                UpdateDeviceModel()
        End Select
    End Sub

    Private Sub UpdateDeviceModel()
        UpdatePhaseCount(SelectedDeviceIndex)
        UpdateDeviceMode(SelectedDeviceIndex)
        UpdateVRMode(SelectedDeviceIndex)
    End Sub

End Class
