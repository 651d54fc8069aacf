''' <summary>
''' Builds a tabbed device view, placing a register map, design tools and utilities control on their
''' tabs, and dropping the first tab page when ShowRegisterMapFirst is False. The selected device's
''' phase count, device mode and VR mode are refreshed at construction and whenever either tool tab
''' is clicked.
''' </summary>
Public Class SugarloafR0DeviceUC


    Sub New()
        Dim ucDesignToolsTab As New SugarloafR0DesignToolsUC()
        Dim ucUtilitiesTab As New SugarloafR0UtilitiesUC

        InitializeComponent()

        Me.ucRegisterMap = New SugarloafR0RegisterMapUC
        Me.ucRegisterMap.RefreshRegMap()
        Me.tabRegisterMap.Controls.Add(Me.ucRegisterMap)

        ' Removes whichever page is at index 0 in designer order.
        If GlobalVariables.ShowRegisterMapFirst = False Then
            TabControl1.TabPages.RemoveAt(0)
        End If


        'add user controls to UI
        tabDesignTools.Controls.Add(ucDesignToolsTab)
        tabUtilities.Controls.Add(ucUtilitiesTab)

        UpdateDeviceModel()

    End Sub


    'refreshes Global model when tab is selected
    Private Sub tbcMain_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.Click
        Dim tabcontrol As TabControl = CType(sender, TabControl)

        ' Matching is by tab Name, so renaming a tab page stops its refresh.
        Select Case tabcontrol.SelectedTab.Name
            Case "tabDesignTools"
                UpdateDeviceModel()
            Case "tabUtilities"
                UpdateDeviceModel()
        End Select

    End Sub

    'Updates Model in Global Device List
    Private Sub UpdateDeviceModel()
        UtilityModule.UpdatePhaseCount(GlobalVariables.SelectedDeviceIndex)
        UtilityModule.UpdateDeviceMode(GlobalVariables.SelectedDeviceIndex)
        UtilityModule.UpdateVRMode(GlobalVariables.SelectedDeviceIndex)
    End Sub

    Public ucRegisterMap As SugarloafR0RegisterMapUC


End Class
