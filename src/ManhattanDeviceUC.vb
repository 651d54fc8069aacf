''' <summary>
''' Hosts the register map, utilities and design tools controls on separate tabs, opens on the tab
''' chosen by ShowRegisterMapFirst, and recomputes phase count, device mode and VR mode for
''' SelectedDeviceIndex at construction and on every tab control click. Clicking the register map
''' tab first refreshes its colors, values and tree, so only that child control is kept in a field.
''' </summary>
Public Class ManhattanDeviceUC

    Private ucManhattanRegisterMap As New ManhattanRegisterMapUC()

    Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        Dim ucManhattanUtilities As New ManhattanUtilitiesUC()
        ucManhattanRegisterMap.RefreshRegMapColor()
        tabRegisterMap.Controls.Add(ucManhattanRegisterMap)
        tabUtilities.Controls.Add(ucManhattanUtilities)
        Dim ucManhattanDesignTools As New ManhattanDesignToolsUC()
        tabDesignTools.Controls.Add(ucManhattanDesignTools)

        If ShowRegisterMapFirst = True Then
            TabControl1.SelectTab("tabRegisterMap")
        Else
            TabControl1.SelectTab("tabDesignTools")
        End If

        UpdateDeviceModel()

        ' Only these three part numbers hide the two labels.
        If Device(SelectedDeviceIndex).PartNumber = "IR38165" Or Device(SelectedDeviceIndex).PartNumber = "IR38265" Or Device(SelectedDeviceIndex).PartNumber = "IR38365" Then
            Label2.Visible = False
            Label4.Visible = False
        End If
    End Sub

    Private Sub ManhattanDeviceUC_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub UpdateDeviceModel()
        UpdatePhaseCount(SelectedDeviceIndex)
        UpdateDeviceMode(SelectedDeviceIndex)
        UpdateVRMode(SelectedDeviceIndex)
    End Sub

    Private Sub tbcMain_Click(sender As Object, e As System.EventArgs) Handles TabControl1.Click
        Dim currenttab As TabControl = CType(sender, TabControl)
        ' Tab names other than these three fall through and skip the model update.
        Select Case currenttab.SelectedTab.Name()
            Case "tabRegisterMap"
                ucManhattanRegisterMap.RefreshRegMapColor()
                ucManhattanRegisterMap.SyncingRegisterValues()
                ucManhattanRegisterMap.AddRegTreeNode()
                ' The expand-all box is unchecked after the tree is rebuilt.
                ucManhattanRegisterMap.chkExpandAll.Checked = False

                'Update the device model when selecting a tab
                UpdateDeviceModel()


            Case "tabDesignTools"
                UpdateDeviceModel()
            Case "tabUtilities"
                UpdateDeviceModel()

        End Select
    End Sub
End Class
