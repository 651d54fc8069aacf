''' <summary>
''' Hosts the device's tool controls on tabs and drops the register-map and design-window tabs per
''' global settings. Clicking the design-tools or utilities tab re-syncs the device model for
''' SelectedDeviceIndex.
''' </summary>
Public Class SaddlebackR1DeviceUC
    Public ucDesignTools As New SaddlebackR1DesignToolsUC
    Public ucUtilities As New SaddlebackR1UtilitiesUC
    Public ucDesignWindow As New SaddlebackR1DesignWindowUC
    Public ucRegisterMap As SaddlebackR1RegisterMapUC

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ucRegisterMap = New SaddlebackR1RegisterMapUC
        ucRegisterMap.RefreshRegMap()

        Me.tabRegisterMap.Controls.Add(ucRegisterMap)
        ' Controls are added before a tab is removed, so a hidden page still owns its control.
        If ShowRegisterMapFirst = False Then Me.TabControl1.TabPages.Remove(Me.tabRegisterMap)
        Me.tabDesignWindow.Controls.Add(ucDesignWindow)
        ' Any user level other than "ICDESIGN" hides the design window.
        If Board.UserLevel <> "ICDESIGN" Then Me.TabControl1.TabPages.Remove(Me.tabDesignWindow)
        Me.tabDesignTools.Controls.Add(ucDesignTools)
        Me.tabUtilities.Controls.Add(ucUtilities)

        UpdateDeviceModel()
    End Sub

    Private Sub tbcMain_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.Click
        Dim TC As TabControl = sender
        Select Case TC.SelectedTab.Name
            Case "tabDesignTools"
                UpdateDeviceModel()
            Case "tabUtilities"
                UpdateDeviceModel()
        End Select
    End Sub

    ''' <summary>
    ''' All three updates read the same SelectedDeviceIndex, run in this order.
    ''' </summary>
    Private Sub UpdateDeviceModel()
        UpdatePhaseCount(SelectedDeviceIndex)
        UpdateDeviceMode(SelectedDeviceIndex)
        UpdateVRMode(SelectedDeviceIndex)
    End Sub

End Class
