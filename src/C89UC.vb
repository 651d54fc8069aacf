''' <summary>
''' Shows input current read over PMBus, decoding the same exponent and mantissa word as the voltage
''' view, either from a read on button click or from bytes handed to UpdateUC. CustomizeUC fills the
''' help text for the selected device family. The host must call it, since nothing here runs it on
''' load.
''' </summary>
Public Class C89UC

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Public WriteOnly Property UpdateUC() As Byte()
        Set(ByVal Value As Byte())

            Dim Ymant, Yexp As String
            Dim Y As String
            Dim Vin As Double

            Y = Byte2Bin(Value(1)) + Byte2Bin(Value(0))

            Ymant = Y.Substring(5)
            Yexp = Y.Substring(0, 5)

            Vin = Sbin2Sng(Ymant) * (2 ^ (Sbin2Sng(Yexp)))
            lblVout.Text = Format(Vin, "#0.000") + " A"
            picRead.Image = Nothing

        End Set
    End Property

    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click
        Dim tempValue(1) As Byte
        ' The stored PMBus address is doubled, shifting it left one bit, before it is passed to
        ' pmbReadWord.
        Dim address As Byte = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(GlobalVariables.SelectedLoopIndex).PMBusAddress * 2

        Dim Ymant, Yexp As String
        Dim Y As String
        Dim Vin As Double

        picRead.Image = Nothing


        ' 137 (0x89) is the READ_IIN code named in the help text.
        tempValue = pmbReadWord(address, 137)

        ' UsbError is checked right after the read, and on failure the label keeps its previous
        ' reading.
        If UsbError = 0 Then
            picRead.Image = My.Resources.Ok


            Y = Byte2Bin(tempValue(1)) + Byte2Bin(tempValue(0))

            Ymant = Y.Substring(5)
            Yexp = Y.Substring(0, 5)

            Vin = Sbin2Sng(Ymant) * (2 ^ (Sbin2Sng(Yexp)))
            lblVout.Text = Format(Vin, "#0.000") + " A"
        Else
            picRead.Image = My.Resources.Close
        End If

    End Sub

    Public Sub CustomizeUC()

        txtHelp.Clear()

        ' Families not listed here leave the help box empty.
        Select Case GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family
            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "Rangeley"
                AppendRegularText(txtHelp, "The READ_IIN command returns the input current in amperes with a resolution of 1/32A for loop 1 and 1/64 for loop 2. The two data bytes are formatted in the 11 Bit Linear Data format.  ")
            Case "SugarloafR0", "SugarloafR1"
                AppendRegularText(txtHelp, "The READ_IIN command returns the input current in amperes with a resolution of 1/8A for loop 1 and 1/16 for loop 2. The two data bytes are formatted in the 11 Bit Linear Data format.  ")
        End Select


        txtHelp.ReadOnly = True


    End Sub
End Class
