' Reads and writes one 16-bit value, the REG_MFR_IOUT7_MAX_HEF word, on the loop chosen by the
' shared SelectedDeviceIndex and SelectedLoopIndex. UpdateUC and btnRead_Click both read the word
' and load it into nudMfrIout7Max, and the click also shows an Ok or Close icon. btnWrite_Click
' sends the box value back. Each path judges success by the shared UsbError after the PMBus call.
Option Strict On

Imports BelbeTia.MiscModule
Imports BelbeTia.UtilityModule
Imports BelbeTia.GlobalVariables
Imports BelbeTia.PmbCommandsModule
Imports BelbeTia.UsbCommandModule
Public Class HEFUC

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

#Region "Protocol Handler"

    Public Sub UpdateUC()
        Dim data As Byte() = New Byte(1) {}
        ' Doubling shifts the 7-bit PMBus address into the 8-bit bus byte, so 0x40 becomes 0x80;
        ' CByte raises OverflowException if the result is above 255.
        Dim address As Byte = CByte(Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2)

        ' Both icons are cleared first so a result from an earlier read or write is not left
        ' showing.
        picRead.Image = Nothing
        picWrite.Image = Nothing

        data = pmbReadWord(address, REG_MFR_IOUT7_MAX_HEF)
        ' On a failed read the control returns without an icon and leaves nudMfrIout7Max as it
        ' was.
        If UsbError <> VI_SUCCESS Then Exit Sub
        ' The word arrives low byte first, so data = {&H34, &H12} gives 18 * 256 + 52 = 4660.
        SetValue(nudMfrIout7Max, data(1) * 256 + data(0))

    End Sub

    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click
        Dim data As Byte() = New Byte(1) {}
        Dim address As Byte = CByte(Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2)

        picRead.Image = Nothing
        picWrite.Image = Nothing

        data = pmbReadWord(address, REG_MFR_IOUT7_MAX_HEF)
        If UsbError <> VI_SUCCESS Then
            picRead.Image = My.Resources.Close
            Exit Sub
        End If

        SetValue(nudMfrIout7Max, data(1) * 256 + data(0))
        picRead.Image = My.Resources.Ok

    End Sub

    Private Sub btnWrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWrite.Click

        Dim address As Byte = CByte(Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2)

        picRead.Image = Nothing
        picWrite.Image = Nothing

        ' The box value is converted to a byte, then split with Mod and integer division by 256
        ' into the low and high bytes the word write takes; pmbWriteWord's return value is not
        ' used, and the UsbError check below decides the icon.
        pmbWriteWord(address, SelectedLoopIndex, REG_MFR_IOUT7_MAX_HEF, CByte(CByte(nudMfrIout7Max.Value) Mod 256), CByte(CByte(nudMfrIout7Max.Value) \ 256))
        If UsbError <> VI_SUCCESS Then
            picWrite.Image = My.Resources.Close
            Exit Sub
        End If

        picWrite.Image = My.Resources.Ok
    End Sub


    Public Sub CustomizeUC()

        ' Customize help
        txtHelp.Clear()
        AppendRegularText(txtHelp, "Sets or reads the IOUT7_MAX (peak current) capability of the VRD 7-phase configuration. ")

        ' read only mode
        txtHelp.ReadOnly = True

    End Sub

#End Region


End Class
