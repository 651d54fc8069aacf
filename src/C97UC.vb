''' <summary>
''' Shows a device's input power in watts. The value comes either from a word pushed in through
''' UpdateUC or from reading PMBus command 0x97 (READ_PIN) when Read is clicked. Each path decodes
''' the word as an 11-bit linear value and shows an Ok or Close icon for the read result. Loading
''' the control writes general help text. CustomizeUC replaces that text with a family-specific
''' version and makes the box read-only.
''' </summary>
Public Class C97UC

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Public WriteOnly Property UpdateUC() As Byte()
        Set(ByVal value As Byte())
            Dim ExponentStr As String
            Dim MantissaStr As String
            ' As an example, high byte &HF8 and low byte &H14 give "1111100000010100". Read as
            ' two's complement in the Linear11 format, exponent 11111 is -1 and mantissa
            ' 00000010100 is 20, so the label shows 10.000 W.
            Dim strBin As String = Byte2Bin(value(1)) + Byte2Bin(value(0))

            MantissaStr = strBin.Substring(5)
            ExponentStr = strBin.Substring(0, 5)

            lblVout.Text = Format(Sbin2Sng(MantissaStr) * Math.Pow(2, Sbin2Sng(ExponentStr)), "##0.000") + " W"

            picRead.Image = Nothing
        End Set
    End Property

    Private Sub btnRead_Click(sender As Object, e As EventArgs) Handles btnRead.Click
        Dim data(1) As Byte
        Dim PMBADDR As Byte = CByte(Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2)
        Dim ExponentStr As String
        Dim MantissaStr As String

        ' Clearing the icon first means a stale Ok is not left showing while the read runs or
        ' after it fails.
        picRead.Image = Nothing

        ' The data is decoded only when UsbError reports no failure afterwards.
        data = pmbReadWord(PMBADDR, &H97)
        If UsbError = USBErrors.None Then
            picRead.Image = My.Resources.Ok
            Dim strBin As String = Byte2Bin(data(1)) + Byte2Bin(data(0))

            MantissaStr = strBin.Substring(5)
            ExponentStr = strBin.Substring(0, 5)

            lblVout.Text = Format(Sbin2Sng(MantissaStr) * Math.Pow(2, Sbin2Sng(ExponentStr)), "##0.000") + " W"
        Else
            picRead.Image = My.Resources.Close
        End If

    End Sub

    Private Sub C97UC_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        txtHelp.Clear()
        ' This is only the default text; CustomizeUC clears the box before writing its own.
        AppendRegularText(txtHelp, "The READ_PIN is a read only command that returns the input power, in watts, of the device.The two data bytes are formatted in the 11 Bit Linear Data format.")
    End Sub

    Public Sub CustomizeUC()
        txtHelp.Clear()

        Dim fam As String = Device(SelectedDeviceIndex).Family

        ' Any family not matched here leaves the box empty, because it was cleared above.
        Select Case fam
            Case "Manhattan"
                AppendRegularText(txtHelp, "The READ_PIN command returns the input power, in watts, of the device. The two data bytes are formatted in the Linear Data format.")
            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "Rangeley"
                AppendRegularText(txtHelp, "The READ_PIN is a read only command that returns the input power, in watts, of the device. The range is 0 to 511W, and the resolution is 0.5W.")
            Case "SugarloafR0", "SugarloafR1"
                AppendRegularText(txtHelp, "The READ_PIN is a read only command that returns the input power, in watts, of the device. The resolution is autoscaled as 0.5W, 1W or 2W for loop 1, 0.5W or 1W for loop 2.")
        End Select

        txtHelp.ReadOnly = True
    End Sub

End Class
