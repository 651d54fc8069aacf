''' <summary>
''' Hosts register map, design tools and utilities panels in tabs, and refreshes the device model
''' settings on construction and whenever the design tools or utilities tab is clicked.
''' UpdateDeviceModel applies phase count, device mode and VR mode for selectedDeviceIndex, in that
''' order.
''' </summary>
Public Class SugarloafR1DeviceUC
    Public ucRegisterMap As SugarloafR1RegisterMapUC
    Public Sub New()

        Dim uc1 As New SugarloafR1DesignToolsUC
        Dim uc2 As New SugarloafR1UtilitiesUC

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        ucRegisterMap = New SugarloafR1RegisterMapUC
        ucRegisterMap.RefreshRegMap()
        Me.tabRegisterMap.Controls.Add(ucRegisterMap)
        ' Runs after the register map is added, so when ShowRegisterMapFirst is False it removes
        ' whichever page sits at index 0.
        If ShowRegisterMapFirst = False Then : Me.TabControl1.TabPages.RemoveAt(0) : End If
        Me.tabDesignTools.Controls.Add(uc1)
        Me.tabUtilities.Controls.Add(uc2)

        UpdateDeviceModel()

    End Sub

    Private Sub tbcMain_Click(sender As Object, e As EventArgs) Handles TabControl1.Click
        'Update the device model coefficients for the selected device
        Dim tbValue As TabControl = CType(sender, TabControl)
        Dim tpValue As String = tbValue.SelectedTab.Name
        Select Case tpValue
            Case "tabDesignTools"
                UpdateDeviceModel()
            Case "tabUtilities"
                UpdateDeviceModel()
            ' Clicks on any other tab, including the register map, leave the device model
            ' unchanged.
            Case Else
                Exit Sub
        End Select
    End Sub

    Private Sub UpdateDeviceModel()
        UpdatePhaseCount(selectedDeviceIndex)
        UpdateDeviceMode(selectedDeviceIndex)
        UpdateVRMode(selectedDeviceIndex)
    End Sub
End Class
