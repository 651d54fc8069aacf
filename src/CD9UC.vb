''' <summary>
''' Shows, reads and writes the light-load operating mode held in PMBus command D9h for the selected
''' device and loop, using two radio buttons. A byte of 0 selects adaptive on-time (radAOT) and 1
''' selects forced continuous conduction (radFCCM). Any other byte, whether pushed by the parent
''' form through UpdateUC or read by btnRead, leaves both buttons as they were. btnRead judges
''' success by the shared UsbError status and btnWrite by the write call's return code, and each
''' clears both status icons first so only the latest result shows. If neither button is checked,
''' btnWrite sends TmpData at its default of 0. The help text is filled and made read-only when the
''' control loads.
''' </summary>
Public Class CD9UC
    'Function to receive byte array from parent form and update the user control
    WriteOnly Property UpdateUC As Byte()
        Set(ByVal value As Byte())
            Select Case value(0)
                Case 0
                    radAOT.Checked = True
                Case 1
                    radFCCM.Checked = True
            End Select
            picRead.Image = Nothing
            picWrite.Image = Nothing
        End Set
    End Property
    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click
        Dim SMBusAddr As Byte
        Dim Res As Byte
        SMBusAddr = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(GlobalVariables.SelectedLoopIndex).PMBusAddress * 2
        picRead.Image = Nothing
        picWrite.Image = Nothing
        Res = pmbReadByte(SMBusAddr, &HD9)
        If UsbError = 0 Then
            picRead.Image = My.Resources.Ok
            Select Case Res
                Case 0
                    radAOT.Checked = True
                Case 1
                    radFCCM.Checked = True
            End Select
        Else
            picRead.Image = My.Resources.Close
        End If
    End Sub

    Private Sub btnWrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWrite.Click
        Dim TmpError As Integer
        Dim SMBusAddr As Byte
        Dim TmpData As Byte
        'set the SMBus address for the selected device and loop
        SMBusAddr = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(GlobalVariables.SelectedLoopIndex).PMBusAddress * 2
        picRead.Image = Nothing
        picWrite.Image = Nothing
        If radAOT.Checked = True Then
            TmpData = 0
        ElseIf radFCCM.Checked = True Then
            TmpData = 1
        End If
        TmpError = pmbWriteByte(SMBusAddr, &HD9, TmpData)
        If TmpError = 0 Then picWrite.Image = My.Resources.Ok Else picWrite.Image = My.Resources.Close
    End Sub

    Private Sub CD9UC_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AppendRegularText(txtHelp, "This is a manufacturer specific command that allows the user to choose between forced continuous conduction mode and adaptive on-time operation at light load. This command has a single byte in linear format. There are only two values possible" & vbNewLine & vbNewLine)
        AppendRegularText(txtHelp, "The default is 01h, or CCM." & vbNewLine)
        AppendRegularText(txtHelp, "In the digital mode of operation, this command always overrides the En/FCCM pin settings." & vbNewLine)
        AppendRegularText(txtHelp, "Any attempt to set a mode other than the two given in the table above will be rounded to 00 or 01h, depending upon the LSB.")
        txtHelp.ReadOnly = True
    End Sub
End Class
