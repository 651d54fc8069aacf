Public Class C98UC

    Public Sub New()

        ' Llamada necesaria para el Diseñador de Windows Forms.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().

    End Sub

    Public WriteOnly Property UpdateUC() As Byte()
        Set(ByVal value As Byte())
            lblPart1.Text = "PMBus Specification Part I - Rev 1." & (value(0) \ 16).ToString
            lblPart2.Text = "PMBus Specification Part II - Rev 1." & (value(0) Mod 16).ToString
            ' Clears any earlier status image so old read results aren't shown next to the new
            ' values.
            picRead.Image = Nothing
        End Set
    End Property

    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click
        Dim tmpData As Byte
        Dim DeviceAddress As Byte

        ' Doubling shifts the seven-bit address left one place and leaves the read/write bit
        ' clear. An address above 127 overflows CByte and throws.
        DeviceAddress = CByte(Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2)
        'por ser sólo lectura sólo necesito el device address de lectura
        picRead.Image = Nothing

        tmpData = pmbReadByte(DeviceAddress, &H98)
        ' The outcome is taken from the shared UsbError value rather than from tmpData, so it must
        ' be checked right after the call.
        If UsbError = 0 Then
            picRead.Image = My.Resources.Ok
            lblPart1.Text = "PMBus Specification Part I - Rev 1." & (tmpData \ 16).ToString
            lblPart2.Text = "PMBus Specification Part II - Rev 1." & (tmpData Mod 16).ToString
        Else
            picRead.Image = My.Resources.Close
        End If

    End Sub

    Private Sub C8DUC_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        txtHelp.Clear()
        AppendRegularText(txtHelp, "PMBUS_REVISION command stores or reads the revision of the PMBus to which the device is compliant." & vbCrLf & vbCrLf)
        AppendRegularText(txtHelp, "The command has one data byte. Bits [7:5] indicate the revision of PMBus specification Part I to which the device is compliant. Bits [3:0] indicate the revision of PMBus specification Part II to which the device is compliant.")
        txtHelp.ReadOnly = True
    End Sub
End Class
