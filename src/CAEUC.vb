' Reads one byte with PMBus command 0xAE from the selected device and loop over USB, shows it as
' two-digit hex, marks success or failure with an icon, and shows help text on load.
Imports System.ComponentModel

Public Class CAEUC

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
    End Sub

    ''' <summary>
    ''' Only the first byte is used, so the array must hold at least one; the status icon is cleared
    ''' because this value did not come from a read.
    ''' </summary>
    Public WriteOnly Property UpdateUC As Byte()
        Set(value As Byte())
            txtLow.Text = Hex(value(0)).PadLeft(2, "0"c)
            picRead.Image = Nothing
        End Set
    End Property

    Private Sub btnRead_Click(sender As Object, e As EventArgs) Handles btnRead.Click

        ' Doubles the 7-bit address into the 8-bit form, so 0x40 becomes 0x80; CByte throws for
        ' addresses above 127.
        Dim bPMBusAddress As Byte = CByte(GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(GlobalVariables.SelectedLoopIndex).PMBusAddress * 2) 'Need the 8-bit address for USB
        Dim bRead As Byte
        picRead.Image = Nothing
        bRead = UsbCommandModule.pmbReadBlock1(bPMBusAddress, &HAE)
        ' On error the text box keeps its previous value and only the icon changes.
        If UsbCommandModule.UsbError = 0 Then
            picRead.Image = My.Resources.Ok
            ' Pads to two digits, so 0x0A shows as "0A".
            txtLow.Text = Hex(bRead).PadLeft(2, "0"c)
        Else
            picRead.Image = My.Resources.Close
        End If
    End Sub

    Private Sub C8DUC_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        txtHelp.Clear()
        UtilityModule.AppendRegularText(txtHelp, "The IC_DEVICE_REV command is used to read the revision of the IC. IC_DEVICE_REV is typically only set once, at the time of manufacture. Any new revision in the IC will be accompanied by rewiring the metal to indicate the new revision number and this number gets passed to IC_DEVICE_REV.")
        txtHelp.ReadOnly = True

    End Sub
End Class
