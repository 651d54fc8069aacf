''' <summary>
''' Device control of a Brother (IR35220) device: Register Map, Design Tools and Utilities tabs.
''' MainForm opens it on the Register Map tab for the device's "Register Map" node.
''' </summary>
Public Class BrotherDeviceUC

    Private ucBrotherRegisterMap As New BrotherRegisterMapUC()

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        tabRegisterMap.Controls.Add(ucBrotherRegisterMap)
        tabDesignTools.Controls.Add(New BrotherDesignToolsUC())
        tabUtilities.Controls.Add(New BrotherUtilitiesUC())

        If ShowRegisterMapFirst = True Or ActivePanel = "Register Map" Then
            TabControl1.SelectTab("tabRegisterMap")
        Else
            TabControl1.SelectTab("tabDesignTools")
        End If
    End Sub

    Private Sub tbcMain_Click(sender As Object, e As System.EventArgs) Handles TabControl1.Click
        If TabControl1.SelectedTab.Name = "tabRegisterMap" Then
            ucBrotherRegisterMap.RefreshRegMapColor()
            ucBrotherRegisterMap.SyncingRegisterValues()
            ucBrotherRegisterMap.chkExpandAll.Checked = False
        End If
    End Sub
End Class
