''' <summary>
''' One row of inputs for a single device loop: a show checkbox, a colour button and four numeric
''' inputs, all tagged with the same device-and-loop key.
''' </summary>
Public Class LoopSeqUC

    Private Sub btnColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnColor.Click
        Dim ofdplot As New ColorDialog
        ofdplot.Color = btnColor.BackColor
        ' The colour changes only on OK; cancelling keeps the old one.
        If ofdplot.ShowDialog() = Windows.Forms.DialogResult.OK Then
            btnColor.BackColor = ofdplot.Color

        End If
    End Sub

    Public Sub New(ByVal deviceNo As Integer, ByVal loopNo As Integer)

        ' Llamada necesaria para el Diseñador de Windows Forms.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().

        chkShow.Tag = deviceNo.ToString.PadLeft(2, "0"c) & loopNo.ToString
        ' The key is the device number padded to two digits plus the loop number, e.g. device 3,
        ' loop 1 gives "031".
        btnColor.Tag = deviceNo.ToString.PadLeft(2, "0"c) & loopNo.ToString
        nudTonRise.Tag = deviceNo.ToString.PadLeft(2, "0"c) & loopNo.ToString
        nudTonDelay.Tag = deviceNo.ToString.PadLeft(2, "0"c) & loopNo.ToString
        nudToffDelay.Tag = deviceNo.ToString.PadLeft(2, "0"c) & loopNo.ToString
        nudToffFall.Tag = deviceNo.ToString.PadLeft(2, "0"c) & loopNo.ToString
    End Sub

End Class
