''' <summary>
''' Builds a tabbed device view that hosts a register map, design tools and utilities control, each
''' placed in its own tab page. The register map is created and refreshed before it is added to its
''' tab. The first tab page is removed when ShowRegisterMapFirst is False, and the design tools tab
''' is then selected. UpdateDeviceModel runs once at construction and again whenever the design
''' tools or utilities tab is clicked.
''' </summary>
Public Class RangeleyDeviceUC

    Public ucRegisterMap As RangeleyRegisterMapUC

    Public Sub New()

        Dim ucDesignTools As New RangeleyDesignToolsUC

        Dim ucUtilites As New RangeleyUtilitiesUC

        ' This call is required by the designer.
        InitializeComponent()

        ucRegisterMap = New RangeleyRegisterMapUC
        ucRegisterMap.RefreshRegMap()

        tabRegisterMap.Controls.Add(ucRegisterMap)

        If ShowRegisterMapFirst = False Then
            TabControl1.TabPages.RemoveAt(0)
        End If

        tabDesignTools.Controls.Add(ucDesignTools)

        tabUtilities.Controls.Add(ucUtilites)
        TabControl1.SelectedTab = tabDesignTools

        UpdateDeviceModel()

    End Sub

    Private Sub tbcMain_Click(sender As Object, e As EventArgs) Handles TabControl1.Click

        Dim tabMain As TabControl = CType(sender, TabControl)

        ' The match is on the tab page's Name string, so renaming a page in the designer makes the
        ' click fall through to Case Else without updating.
        Select Case tabMain.SelectedTab.Name
            Case "tabDesignTools"
                UpdateDeviceModel()
            Case "tabUtilities"
                UpdateDeviceModel()
            Case Else
                'do nothing
        End Select

    End Sub

    ''' <summary>
    ''' Phase count, device mode and VR mode are refreshed in this order, each for the current
    ''' SelectedDeviceIndex.
    ''' </summary>
    Private Sub UpdateDeviceModel()
        Call UpdatePhaseCount(SelectedDeviceIndex)
        Call UpdateDeviceMode(SelectedDeviceIndex)
        Call UpdateVRMode(SelectedDeviceIndex)
    End Sub

End Class
