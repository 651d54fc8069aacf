''' <summary>
''' Hosts an Evsanor device's register map, design tools and utilities tabs. The constructor
''' refreshes the register map before adding it to its tab. A click on any of the three tabs
''' re-reads the selected device's phase count, device mode and VR mode through UpdateDeviceModel;
''' on the register map tab it first refreshes the map, rebuilds its tree and collapses it.
''' </summary>
Public Class EvsanorDeviceUC
    Public ucRegisterMap As EvsanorRegisterMapUC

    Public Sub New()
        Dim ucEvsanorDesignTools As New EvsanorDesignToolsUC
        Dim UCUtilities As New EvsanorUtilitiesUC

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ucRegisterMap = New EvsanorRegisterMapUC
        ucRegisterMap.RefreshRegMap()

        Me.tabRegisterMap.Controls.Add(ucRegisterMap)

        Me.tabDesignTools.Controls.Add(ucEvsanorDesignTools)

        Me.tabUtilities.Controls.Add(UCUtilities)

        'Reset the Model Info when this control loads
        UpdateDeviceModel()

    End Sub

    Private Sub tbcMain_Click(sender As Object, e As EventArgs) Handles TabControl1.Click
        Dim TabC As TabControl = CType(sender, TabControl)

        ' Tabs are matched by Name, so a tab with any other name gets no refresh.
        Select Case TabC.SelectedTab.Name
            Case "tabRegisterMap"
                ucRegisterMap.RefreshRegMap()
                ucRegisterMap.AddRegTreeNode()
                ucRegisterMap.chkExpandAll.Checked = False
                UpdateDeviceModel()

            Case "tabDesignTools"
                UpdateDeviceModel()

            Case "tabUtilities"
                UpdateDeviceModel()

        End Select
    End Sub

    Private Sub UpdateDeviceModel()
        UpdatePhaseCount(GlobalVariables.SelectedDeviceIndex)
        UpdateDeviceMode(GlobalVariables.SelectedDeviceIndex)
        UpdateVRMode(GlobalVariables.SelectedDeviceIndex)

    End Sub

End Class
