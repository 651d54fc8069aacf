''' <summary>
''' Acts as a control panel for the currently selected loop of the currently selected device, both
''' located through the shared GlobalVariables indices. The read, write and refresh paths each shift
''' that loop's PMBus address left by one into a byte, clear the read and write status icons, then
''' branch on the device family. Writing ends by showing an Ok or Close icon, depending on its
''' result code. CustomizeUC resets the help text box and leaves it read-only.
''' </summary>
Public Class HE3UC

    Public Sub UpdateUC()

        Dim Address As Byte

        ' Doubling turns the 7-bit PMBus address into the 8-bit bus form with the low read/write
        ' bit clear; for example, 0x40 becomes 0x80. A product above 255 makes CByte throw an
        ' OverflowException.
        Address = CByte(GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(GlobalVariables.SelectedLoopIndex).PMBusAddress * 2)

        ' Both icons are cleared first, so an earlier read or write result isn't left showing.
        picRead.Image = Nothing
        picWrite.Image = Nothing


        Select Case GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family

            Case Else

        End Select

    End Sub

    Private Sub nudLimit_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudLimit.ValueChanged

        Select Case GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family

            Case Else

        End Select


    End Sub

    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click
        Dim Address As Byte

        Address = CByte(GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(GlobalVariables.SelectedLoopIndex).PMBusAddress * 2)

        picRead.Image = Nothing
        picWrite.Image = Nothing


        Select Case GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family

            Case Else

        End Select



    End Sub

    Private Sub btnWrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWrite.Click
        Dim Address As Byte, Successful As Integer

        Address = CByte(GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(GlobalVariables.SelectedLoopIndex).PMBusAddress * 2)

        picRead.Image = Nothing
        picWrite.Image = Nothing

        Select Case GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family


            Case Else
                ' A result code of zero counts as success and shows the Ok icon; any other value
                ' shows the Close icon.
                Select Case Successful

                    Case 0
                        picWrite.Image = My.Resources.Ok
                    Case Else
                        picWrite.Image = My.Resources.Close

                End Select
        End Select

    End Sub

    Public Sub CustomizeUC()

        txtHelp.Clear()

        Select Case GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family

            Case Else

        End Select

        ' The box is made read-only, so the user can view the help text but not edit it.
        txtHelp.ReadOnly = True

    End Sub

End Class
