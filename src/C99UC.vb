''' <summary>
''' Shows, reads and writes the two-character manufacturer ID that a device holds under command
''' 0x99. Read and Write address the selected device and loop with the doubled PMBus address. The
''' two bytes are kept in reverse order: the byte at index 1 is the first character shown. UpdateUC
''' and Read both decode the bytes this way, and Write encodes the text back in the same order.
''' Status images for read and write are cleared at each action and then set to Ok or Close.
''' </summary>
Public Class C99UC

    Public Sub New()

        ' Llamada necesaria para el Diseñador de Windows Forms.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().

    End Sub

    Public WriteOnly Property UpdateUC() As Byte()
        Set(ByVal value As Byte())
            ' Byte 1 becomes the first character and byte 0 the second, so bytes 0x42, 0x41 show
            ' "AB".
            txtMfrID.Text = CStr(Convert.ToChar(value(1))) & CStr(Convert.ToChar(value(0)))
            picRead.Image = Nothing
            picWrite.Image = Nothing
        End Set
    End Property


    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click
        Dim tmpData(1) As Byte
        Dim DeviceAddress As Byte

        DeviceAddress = CByte(Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2)
        'por ser sólo lectura sólo necesito el device address de lectura
        picRead.Image = Nothing
        picWrite.Image = Nothing

        ' Asks for a two-byte block from command 0x99 on the selected loop. Success is judged from
        ' UsbError, not from the returned array.
        tmpData = pmbReadBlock(DeviceAddress, SelectedLoopIndex, &H99, 2)
        If UsbError = 0 Then
            picRead.Image = My.Resources.Ok
            txtMfrID.Text = CStr(Convert.ToChar(tmpData(1))) & CStr(Convert.ToChar(tmpData(0)))
        Else
            picRead.Image = My.Resources.Close
        End If
    End Sub

    Private Sub btnWrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWrite.Click
        Dim result As Integer

        Dim DeviceAddress As Byte
        DeviceAddress = CByte(Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2)
        Dim tmpData(1) As Byte

        picRead.Image = Nothing
        picWrite.Image = Nothing
        ' Text shorter than two characters is rejected before any bus access. Characters after the
        ' second are ignored.
        If txtMfrID.Text.Length < 2 Then
            picWrite.Image = My.Resources.Close
            Exit Sub
        End If
        ' Reverses the text the same way the display does, so "AB" is sent as 66 then 65 and reads
        ' back as "AB".
        tmpData(0) = CByte(Asc(txtMfrID.Text.Substring(1, 1)))
        tmpData(1) = CByte(Asc(txtMfrID.Text.Substring(0, 1)))

        result = pmbWriteBlock(DeviceAddress, SelectedLoopIndex, &H99, tmpData)

        ' For writes, success is a zero return value from pmbWriteBlock, unlike the read path,
        ' which checks UsbError.
        If result = 0 Then
            picWrite.Image = My.Resources.Ok
        Else
            picWrite.Image = My.Resources.Close
        End If


    End Sub

    Private Sub C8DUC_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        txtHelp.Clear()
        AppendRegularText(txtHelp, "The MFR_ID command is used to either set or read the manufacturer’s ID (name, abbreviation or symbol that identifies the unit’s manufacturer). MFR_ID is typically only set once, at the time of manufacture.")
        txtHelp.ReadOnly = True
    End Sub
End Class
