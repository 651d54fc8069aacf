''' <summary>
''' User control that reads one byte with PMBus command code 25 from the selected device loop and
''' decodes it into labels for error checking, bus speed and alert-pin support. The same decoding
''' runs in btnRead_Click, which reads the device, and in the UpdateUC setter, which receives bytes
''' from elsewhere. Only the button sets the status image to success or failure, while the setter
''' clears it. The Load handler fills the read-only help text.
''' </summary>
Public Class C19UC

#Region "Initialization"

    Public Sub New()
        InitializeComponent()
    End Sub

#End Region

#Region "Public Methods"
    Public WriteOnly Property UpdateUC() As Byte()
        Set(ByVal bytData As Byte())
            ' Only the first byte is used, and an empty array throws. Bits decode as in
            ' btnRead_Click.
            Dim strTemp As String = Byte2Bin(bytData(0))
            ' Characters come from Byte2Bin's string: for "10110000" the first character gives
            ' error checking Supported, the next two "01" give 400 KHz, and the fourth "1" gives
            ' Yes and Supported.
            If strTemp.Substring(0, 1) = "1" Then
                lblErrorChecking.Text = "Supported"
            Else
                lblErrorChecking.Text = "Not Supported"
            End If
            ' Only "11" reaches the invalid branch, since two binary characters have four possible
            ' values.
            If strTemp.Substring(1, 2) = "00" Then
                lblBusSpeed.Text = "100 KHz"
            ElseIf strTemp.Substring(1, 2) = "01" Then
                lblBusSpeed.Text = "400 KHz"
            ElseIf strTemp.Substring(1, 2) = "10" Then
                lblBusSpeed.Text = "1 MHz"
            Else
                lblBusSpeed.Text = "Invalid value returned"
            End If
            If strTemp.Substring(3, 1) = "1" Then
                lblSmbAlertPin.Text = "Yes"
                lblAlertResponseProtocol.Text = "Supported"
            Else
                lblSmbAlertPin.Text = "No"
                lblAlertResponseProtocol.Text = "Not Supported"
            End If
            ' Clears the status image because these values did not come from a button read.
            picRead.Image = Nothing
        End Set
    End Property
#End Region

#Region "Button Controls"
    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click
        Dim PMBus_Address As Byte = CByte(Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2)
        picRead.Image = Nothing
        ' Success is judged by the shared UsbError value rather than by the returned byte; on
        ' failure the labels keep their previous text.
        Dim intData As Byte = pmbReadByte(PMBus_Address, 25)
        If UsbError = 0 Then
            picRead.Image = My.Resources.Ok
            Dim strTemp As String = Byte2Bin(intData)
            If strTemp.Substring(0, 1) = "1" Then
                lblErrorChecking.Text = "Supported"
            Else
                lblErrorChecking.Text = "Not Supported"
            End If
            If strTemp.Substring(1, 2) = "00" Then
                lblBusSpeed.Text = "100 kHz"
            ElseIf strTemp.Substring(1, 2) = "01" Then
                lblBusSpeed.Text = "400 kHz"
            ElseIf strTemp.Substring(1, 2) = "10" Then
                lblBusSpeed.Text = "1 MHz"
            Else
                lblBusSpeed.Text = "Invalid value returned"
            End If
            If strTemp.Substring(3, 1) = "1" Then
                lblSmbAlertPin.Text = "Yes"
                lblAlertResponseProtocol.Text = "Supported"
            Else
                lblSmbAlertPin.Text = "No"
                lblAlertResponseProtocol.Text = "Not Supported"
            End If
        Else
            picRead.Image = My.Resources.Close
        End If
    End Sub
#End Region

    Private Sub C19UC_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        AppendRegularText(txtHelp, "This is a read only command that provides information to the host system concerning capabilities of a PMBus device.")
        txtHelp.ReadOnly = True
    End Sub
End Class
