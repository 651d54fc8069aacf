''' <summary>
''' Reads and writes one signed byte at PMBus command F9h on the currently selected device loop, and
''' shows it in nudVout. UpdateUC reloads the value quietly. The Read button does the same and marks
''' the outcome in picRead, and the Write button sends nudVout back and marks picWrite. Each handler
''' rebuilds the bus address from the global device and loop selection on every call, so it follows
''' whatever loop is selected at that moment.
''' </summary>
Public Class DF9UC

    ''' <summary>
    ''' Called from outside the control; it clears both status images but never sets one, so after a
    ''' failed read nudVout keeps its previous value.
    ''' </summary>
    Public Sub UpdateUC()

        'A7-A1
        Dim loopAddress As Byte = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(GlobalVariables.SelectedLoopIndex).PMBusAddress * 2

        'Variables
        Dim pmbRecvData As Integer

        'Clear Pictures
        picRead.Image = Nothing
        picWrite.Image = Nothing

        'Read 
        pmbRecvData = pmbReadByte(loopAddress, &HF9)
        If UsbError = 0 Then

            ' The byte arrives unsigned, 0 to 255, and values above 7Fh are two's complement
            ' negatives, so F6h (246) becomes 246 - 256 = -10.
            If pmbRecvData > &H7F Then pmbRecvData -= &H100     'Negative Vout

            'Set Value
            Call SetValue(nudVout, pmbRecvData)

        End If

    End Sub

    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click

        'A7-A1
        Dim loopAddress As Byte = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(GlobalVariables.SelectedLoopIndex).PMBusAddress * 2

        'Variables
        Dim pmbRecvData As Integer

        'Clear Pictures
        picRead.Image = Nothing
        picWrite.Image = Nothing

        'Read 
        pmbRecvData = pmbReadByte(loopAddress, &HF9)
        If UsbError = 0 Then

            'Show ok
            picRead.Image = My.Resources.Ok

            If pmbRecvData > &H7F Then pmbRecvData -= &H100     'Negative Vout

            'Set Value
            Call SetValue(nudVout, pmbRecvData)

        Else
            picRead.Image = My.Resources.Close
        End If

    End Sub

    Private Sub btnWrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWrite.Click

        'A7-A1
        Dim loopAddress As Byte = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(GlobalVariables.SelectedLoopIndex).PMBusAddress * 2

        'Variables
        Dim pmbSendData As Integer

        'Clear Pictures
        picRead.Image = Nothing
        picWrite.Image = Nothing

        'Write 
        pmbSendData = Convert.ToInt32(nudVout.Value)
        ' Undoes the read conversion so -128 to -1 map onto 128 to 255, for example -10 becomes
        ' 256 - 10 = 246 (F6h).
        If pmbSendData < 0 Then pmbSendData = &H100 + pmbSendData      'Negative Vout

        Dim transferResult As Integer = pmbWriteByte(loopAddress, &HF9, pmbSendData)
        ' Success comes from the value pmbWriteByte returns, while both read paths check UsbError
        ' instead.
        If transferResult = 0 Then
            'Show ok
            picWrite.Image = My.Resources.Ok
        Else
            picWrite.Image = My.Resources.Close
        End If

    End Sub


    Private Sub DF9UC_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Help text is added once when the control loads and then locked against editing.
        Call AppendRegularText(txtHelp, "2s complement byte representing an offset to the Iout value in SVID register 15h. This offset value is applied to the actual current prior to ICC_MAX scaling. Resolution is 1A.")

        'Global Settings
        txtHelp.ReadOnly = True

    End Sub

End Class
