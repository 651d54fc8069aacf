' Lets the user read and write the two-byte value at PMBus command &H9D for the selected device
' and loop, shown as four hex digits in txtMFRDate. Reads use pmbReadBlock2 at the doubled
' address, writes use pmbWriteBlock with the selected indices, and UpdateUC lets outside code push
' a value in. Each path clears both status images first.
Imports System.IO.Ports

Public Class C9DUC

    WriteOnly Property UpdateUC() As Byte()
        Set(value As Byte())
            ' Byte 1 becomes the first two digits and byte 0 the last two, each padded because Hex
            ' drops leading zeros, so {&H5, &H12} shows "1205".
            txtMFRDate.Text = Hex(value(1)).PadLeft(2, "0") + Hex(value(0)).PadLeft(2, "0")
            picRead.Image = Nothing
            picWrite.Image = Nothing
        End Set
    End Property

    Private Sub btnRead_Click(sender As System.Object, e As System.EventArgs) Handles btnRead.Click
        Dim VoutMode((1)) As Byte
        Dim RetValue As Byte
        ' The stored PMBus address is doubled, shifting it left one bit, before it is passed to
        ' the read.
        Dim uiDeviceAddress As Byte = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(GlobalVariables.SelectedLoopIndex).PMBusAddress * 2

        picRead.Image = Nothing
        picWrite.Image = Nothing

        VoutMode = UsbCommandModule.pmbReadBlock2(uiDeviceAddress, &H9D)

        ' Success is judged by UsbError after the call, not by the returned bytes.
        If UsbError = 0 Then
            picRead.Image = My.Resources.Ok
            txtMFRDate.Text = Hex(VoutMode(1)).PadLeft(2, "0") + Hex(VoutMode(0)).PadLeft(2, "0")
        Else
            picRead.Image = My.Resources.Close
        End If

    End Sub

    Private Sub btnWrite_Click(sender As System.Object, e As System.EventArgs) Handles btnWrite.Click
        Dim RetValue As Integer
        Dim uiDeviceAddress As Byte = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(GlobalVariables.SelectedLoopIndex).PMBusAddress * 2
        Dim uiData((1)) As Byte

        picRead.Image = Nothing
        picWrite.Image = Nothing

        ' Short text is zero-padded to four digits, so "A" sends &H0A then &H00. The last two
        ' digits go in byte 0, matching the read order. Text that isn't hex shows the failure
        ' indicator and nothing is sent.
        Try
            ' Text longer than four characters is not trimmed by PadLeft, so only its first four
            ' characters are used.
            uiData(0) = CByte("&H" + txtMFRDate.Text.PadLeft(4, "0").Substring(2, 2))
            uiData(1) = CByte("&H" + txtMFRDate.Text.PadLeft(4, "0").Substring(0, 2))
        Catch ex As InvalidCastException
            picWrite.Image = My.Resources.Close
            Exit Sub
        End Try


        ' Zero from pmbWriteBlock is taken as success, and this call takes the selected indices
        ' rather than the doubled address used for reading.
        RetValue = UsbCommandModule.pmbWriteBlock(GlobalVariables.SelectedDeviceIndex, GlobalVariables.SelectedLoopIndex, cmdMFR_DATE, uiData)
        '
        If RetValue = 0 Then
            picWrite.Image = My.Resources.Ok
        Else
            picWrite.Image = My.Resources.Close
        End If

    End Sub

    Private Sub C9DUC_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        txtHelp.Clear()
        AppendRegularText(txtHelp, "The MFR_DATE command is used to either set or read the date the device was manufactured.")
        txtHelp.ReadOnly = True
    End Sub


End Class
