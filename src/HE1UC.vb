''' <summary>
''' Reads the selected device and loop from GlobalVariables, clears the read and write status images
''' on a refresh or a Read click, and resets the help box to read-only; each family Select Case
''' holds only Case Else, so every family takes one path.
''' </summary>
Public Class HE1UC

    '*************************************************************************************
    '* Name: UpdateUC
    '* Input Parameters: none
    '* Comments:  Update user control.
    '*
    '*************************************************************************************
    Public Sub UpdateUC()
        Dim PMBusAddress As Byte, Data() As Byte, Page As Byte
        Dim strTempData As String
        ' Doubling shifts the address left one bit, e.g. 0x40 becomes 0x80; a stored address above
        ' 127 exceeds Byte range and the assignment throws OverflowException.
        PMBusAddress = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(GlobalVariables.SelectedLoopIndex).PMBusAddress * 2
        ' Clearing both images first keeps an earlier result from showing.
        Me.picRead.Image = Nothing
        Me.picWrite.Image = Nothing

        Select Case GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family
            Case Else
        End Select
    End Sub

    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click
        ' Data(3) gives four bytes, indices 0 to 3.
        Dim Data(3) As Byte, PMBusAddress As Byte, Page As Byte, strTempData As String

        PMBusAddress = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(GlobalVariables.SelectedLoopIndex).PMBusAddress * 2
        Me.picRead.Image = Nothing
        Me.picWrite.Image = Nothing

        Select Case GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family
            Case Else
        End Select

    End Sub

    Public Sub CustomizeUC()
        txtHelp.Clear()

        Select Case GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family
            Case Else
        End Select
        ' Locking happens after the family selection, so the box can't be edited afterwards.
        txtHelp.ReadOnly = True
    End Sub


End Class
