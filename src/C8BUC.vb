''' <summary>
''' Shows a loop's output voltage, either from a two-byte word passed to UpdateUC or from a live
''' PMBus read of command 139 (READ_VOUT) when btnRead is clicked. Both paths build an integer from
''' the bytes and multiply it by 2 raised to an exponent chosen by device family. For Manhattan the
''' exponent is fixed at -8. For the other listed families it comes from the VOUT_MODE byte already
''' held in the selected loop's PMBusReadBuffer. CustomizeUC fills the help box with text for the
''' current family.
''' </summary>
Public Class C8BUC
    ''' <summary>
    ''' Shared by UpdateUC and btnRead_Click. For a family not named in their Select Case it is left
    ''' unchanged, so it keeps the last exponent set, or 0 if none was ever set.
    ''' </summary>
    Dim exponent As Single

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Bytes are weighted least significant first: value(i) counts 256^i, so value(0) is the low
    ''' byte.
    ''' </summary>
    Public WriteOnly Property UpdateUC() As Byte()
        Set(ByVal value() As Byte)
            Dim VoutCmdValue As Integer = 0
            Dim i As Integer
            For i = 0 To value.Length - 1
                ' Example for Manhattan: value = {&H00, &H03} gives 0 + 3*256 = 768, and 768 *
                ' 2^-8 = 3, which is shown as "3.000 V".
                VoutCmdValue = VoutCmdValue + (value(i) * 256 ^ i)
            Next

            ' Get the Exponent just like we do in btnRead_Click
            Select Case GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family
                Case "Manhattan" : exponent = -8      ' In Manhattan, exponent is always -8
                Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                    Dim PMBusIndex As Integer = UtilityModule.CommandName2Index(GlobalVariables.SelectedDeviceIndex, GlobalVariables.SelectedLoopIndex, "VOUT_MODE")
                    Dim VoutModeBin As String = UtilityModule.Byte2Bin(GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(GlobalVariables.SelectedLoopIndex).PMBusReadBuffer(PMBusIndex, 1))
                    ' Drops the first three characters, so for an eight-digit string only the low
                    ' five bits of VOUT_MODE reach Sbin2Sng as the exponent.
                    VoutModeBin = VoutModeBin.Substring(3)
                    exponent = Sbin2Sng(VoutModeBin)
            End Select

            Dim VoutCmdValueFinal As Single = VoutCmdValue * (2 ^ exponent)
            lblVout.Text = Format(VoutCmdValueFinal, "#0.000") + " V"
            picRead.Image = Nothing

        End Set
    End Property

    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click
        Dim ArrayBytes(0 To 1) As Byte
        ' Doubling shifts the 7-bit PMBus address left one bit into its 8-bit form.
        Dim PMBusSlaveAddress As Byte = GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(GlobalVariables.SelectedLoopIndex).PMBusAddress * 2

        picRead.Image = Nothing
        ArrayBytes = UsbCommandModule.pmbReadWord(PMBusSlaveAddress, 139)
        ' ArrayBytes(1) is the high byte, the same order UpdateUC uses. The value is computed
        ' before UsbError is checked but is used only on success.
        Dim ReadValue As Single = ArrayBytes(1) * 256 + ArrayBytes(0)
        If UsbCommandModule.UsbError = 0 Then
            picRead.Image = My.Resources.Ok
            Select Case GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family
                Case "Manhattan" : exponent = -8      ' In Manhattan, exponent is always -8
                Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                    Dim PMBusIndex As Integer = UtilityModule.CommandName2Index(GlobalVariables.SelectedDeviceIndex, GlobalVariables.SelectedLoopIndex, "VOUT_MODE")
                    Dim VoutModeBin As String = UtilityModule.Byte2Bin(GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).LoopNumber(GlobalVariables.SelectedLoopIndex).PMBusReadBuffer(PMBusIndex, 1))
                    VoutModeBin = VoutModeBin.Substring(3)
                    exponent = Sbin2Sng(VoutModeBin)
            End Select

            lblVout.Text = Format(ReadValue * (2 ^ exponent), "#0.000") + " V"

        Else
            ' On a failed read lblVout keeps its previous text, and only the image shows the
            ' error.
            picRead.Image = My.Resources.Close
        End If
    End Sub

    Public Sub CustomizeUC()
        ' Cleared first so repeated calls replace the help text instead of adding to it. For an
        ' unlisted family the box stays empty.
        txtHelp.Clear()
        Select Case GlobalVariables.Device(GlobalVariables.SelectedDeviceIndex).Family
            Case "Manhattan"
                UtilityModule.AppendRegularText(txtHelp, "The READ_VOUT command returns the output voltage in volts, with an effective resolution of 1/256 V. The two data bytes are formatted in the Linear Data format, 16 bit unsigned binary with the exponent fixed at -8." + vbNewLine + vbNewLine)
                UtilityModule.AppendRegularText(txtHelp, "This voltage is calculated in Manhattan by multiplying the voltage at the sense pin by 1/Vout_Scale_Loop.")
            Case "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1", "Rangeley"
                UtilityModule.AppendRegularText(txtHelp, "The READ_VOUT command returns the output voltage in volts. The two data bytes are formatted in the Linear Data format, with the exponent determined by VOUT_MODE.")
            Case Else
        End Select
        txtHelp.ReadOnly = True
    End Sub
End Class
