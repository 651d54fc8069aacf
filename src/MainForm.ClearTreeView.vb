' Resets the device tree's icons to image 0: the root, each of the first TotalDevice device nodes
' and, except for one Family value, each device's first NumberOfLoops child nodes.
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    Private Sub ClearTreeView()
        Dim i, j As Integer

        ' Device(i) is matched to the root's i-th child by position, so the two must share order
        ' and count.
        For i = 0 To TotalDevice - 1
            trvDeviceMgr.Nodes(0).Nodes.Item(i).ImageIndex = 0
            trvDeviceMgr.Nodes(0).Nodes.Item(i).SelectedImageIndex = 0
            ' Devices of this family have no loop children reset.
            If Device(i).Family <> "Brother" Then
                For j = 0 To Device(i).NumberOfLoops - 1
                    trvDeviceMgr.Nodes(0).Nodes.Item(i).Nodes(j).ImageIndex = 0
                    trvDeviceMgr.Nodes(0).Nodes.Item(i).Nodes(j).SelectedImageIndex = 0
                Next
            End If
        Next i
        trvDeviceMgr.Nodes(0).ImageIndex = 0
        trvDeviceMgr.Nodes(0).SelectedImageIndex = 0

    End Sub
End Class
