' Displays the Vaux reading, scaled by a power of two whose exponent comes from the stored
' VOUT_MODE byte. Setting UpdateUC decodes the given bytes, refreshes the exponent field and shows
' the scaled value. The Read button reads command C4 from the device and reuses that stored
' exponent, so until UpdateUC has run the exponent is 0 and the factor is 1.
Imports System.Math

Public Class CC4UC

    Dim exponent As Single

    Public WriteOnly Property UpdateUC() As Byte()

        Set(ByVal Value As Byte())
            Dim str As String
            Dim CommandIndex As Integer = CommandName2Index(SelectedDeviceIndex, SelectedLoopIndex, "VOUT_MODE")
            Dim DataValue As Integer = 0

            ' Bytes are combined little-endian: {&H34, &H12} gives &H34 + &H12 * 256 = 4660.
            For i = 0 To Value.Length - 1
                DataValue += Value(i) * Pow(256, i)
            Next

            Select Case Device(SelectedDeviceIndex).Family
                Case "Rangeley", "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1"
                    str = Byte2Bin(Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusReadBuffer(CommandIndex, 1))
                    ' Only the characters after the first three of the binary text are used to
                    ' form the exponent.
                    str = str.Substring(3)
                    exponent = Sbin2Sng(str)
                    SetValue(Me.nudVaux, DataValue * Pow(2, exponent))
            End Select


            Me.picRead.Image = Nothing

        End Set

    End Property

    Private Sub btnRead_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRead.Click

        Dim data(1) As Byte
        ' The stored address is doubled, which shifts it left one bit, e.g. &H40 becomes &H80.
        Dim PMBusAddress As Byte = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2

        Me.picRead.Image = Nothing
        data = pmbReadWord(PMBusAddress, &HC4)
        If UsbError = 0 Then
            Me.picRead.Image = My.Resources.Ok
            SetValue(Me.nudVaux, (data(1) * 256 + data(0)) * Pow(2, exponent))
        Else
            Me.picRead.Image = My.Resources.Close
        End If

    End Sub

    Public Sub CustomizeUC()

        Me.txtHelp.Clear()
        Select Case Device(SelectedDeviceIndex).Family
            Case "Rangeley", "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "SugarloafR0", "SugarloafR1"
                Call AppendRegularText(Me.txtHelp, "Returns the Vaux voltage in the format set by VOUT_MODE." & vbCrLf & vbCrLf)
            Case Else
        End Select
        Me.txtHelp.ReadOnly = True

    End Sub

    Private Sub nudVout_LostFocus1(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudVaux.LostFocus

        ' If the text box inside the up-down control is left empty, the value is reset to 0.
        If Me.nudVaux.Controls(1).Text = "" Then
            SetValue(Me.nudVaux, 0)
        End If

    End Sub

End Class
