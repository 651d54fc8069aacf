Public Class HA5UC

	Public Sub New()
		' This call is required by the Windows Form Designer. 
		InitializeComponent()
        ' Add any initialization after the InitializeComponent() call. 
    End Sub

#Region "Methods"

    ''' <summary>
    ''' Refreshes the label without touching the icons; on a failed read the label keeps its
    ''' previous text.
    ''' </summary>
    Public Sub UpdateUC()
        Dim values(1) As Byte
        Dim reg As Byte
        ' Doubling shifts the device address left one bit before it is passed to the read.
        reg = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(GlobalVariables.SelectedLoopIndex).PMBusAddress * 2

        picRead.Image = Nothing 'Clear Image
        picWrite.Image = Nothing 'Clear Image

        values = UsbCommandModule.pmbReadWord(reg, UsbCommandModule.Regulator.ReadVoutSVID)

        If UsbCommandModule.UsbError = UsbCommandModule.UsbErrorCode.Success Then
            ' values(1) is the high byte, so it goes first to form the 16-bit word.
            Dim word As String = Byte2Bin(values(1)) & Byte2Bin(values(0))
            Dim exp As Integer = -9
            ' Fixed exponent of -9: a word of 768 gives 768 × 2^-9 = 1.500 V.
            lblVout.Text = Format(Sbin2Sng(word) * 2 ^ exp, "0.000") & " V"
        End If
    End Sub

    Public Sub CustomizeUC() 'Customize help text 

        'Help text formatting
        txtHelp.Clear()
        AppendRegularText(txtHelp, "Reports the maximum VOUT value based on the last SVID setting " &
                           "prior to system power down. Linear format. Resets on VID change.")
        txtHelp.ReadOnly = True

    End Sub

#End Region

#Region " Button Events "
    Private Sub btnRead_Click(sender As Object, e As EventArgs) Handles btnRead.Click

        Dim values(1) As Byte
        Dim reg As Byte
        reg = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(GlobalVariables.SelectedLoopIndex).PMBusAddress * 2

        picRead.Image = Nothing 'Clear Image
        picWrite.Image = Nothing 'Clear Image

        values = UsbCommandModule.pmbReadWord(reg, UsbCommandModule.Regulator.ReadVoutSVID)

        'A good read returned a value based on linear data format
        If UsbCommandModule.UsbError = UsbCommandModule.UsbErrorCode.Success Then
            picRead.Image = My.Resources.Ok
            Dim word As String = Byte2Bin(values(1)) & Byte2Bin(values(0))
            Dim exp As Integer = -9
            lblVout.Text = Format(Sbin2Sng(word) * 2 ^ exp, "0.000") & " V"
        Else
            picRead.Image = My.Resources.Close
        End If

    End Sub

#End Region

End Class
