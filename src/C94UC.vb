''' <summary>
''' Shows a duty cycle as a percentage, decoded from the low byte of a word or, for Sugarloaf
''' families in btnRead_Click, through LinearDataFormat2Value. CustomizeUC fills the help text for
''' the listed families and must be called separately, since the Load handler is empty.
''' </summary>
Public Class C94UC

    Public WriteOnly Property UpdateUC() As Byte()
        Set(ByVal value As Byte())
            Const C_INT As Byte = 3

            ' CInt keeps the addition out of Byte arithmetic, which would overflow above 252; for
            ' example 97 gives (97+3)/400 = 0.25, shown as "25.0%" because the % format multiplies
            ' by 100.
            lblVout.Text = Format((((CInt(value(0)) + C_INT) / 400)), "#0.0%")
            picRead.Image = Nothing

        End Set
    End Property


    Private Sub btnRead_Click(sender As Object, e As EventArgs) Handles btnRead.Click
        Const C_INT As Byte = 3
        Dim returnedData(1) As Byte
        Dim address As Byte

        address = CByte(Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2)
        picRead.Image = Nothing
        returnedData = pmbReadWord(address, &H94)
        If UsbError = 0 Then
            picRead.Image = My.Resources.Ok

            ' Only this button path checks the family; UpdateUC always uses the byte formula.
            Select Case Device(SelectedDeviceIndex).Family
                Case "SugarloafR0", "SugarloafR1"
                    Dim temp As Single = LinearDataFormat2Value(returnedData)
                    lblVout.Text = Format(temp, "#0.0%")

                Case Else
                    lblVout.Text = Format(((CInt(returnedData(0)) + C_INT) / 400), "#0.0%")
            End Select

        Else                                            'error
            picRead.Image = My.Resources.Close
        End If

    End Sub

    Public Sub CustomizeUC()
        txtHelp.Clear()

        ' Families not listed get no help text, so txtHelp stays empty but is still made
        ' read-only.
        Select Case Device(SelectedDeviceIndex).Family
            Case "Saddleback", "SaddlebackR1",
                    "Evsanor", "EvsanorR1",
                    "Rangeley", "SugarloafR0", "SugarloafR1"

                AppendRegularText(txtHelp, "READ_DUTY_CYCLE is a DIRECT mode Read Word command that returns the Duty Cycle of the currently selected loop. The value is decoded as such: DC=((y*〖10〗^(-r))/m)-b" & vbCrLf & vbCrLf)
                AppendRegularText(txtHelp, "Where y = returned value from READ_DUTY_CYCLE command. Or put another way, the result returned in the lower byte multiplied by 0.25% is the Duty Cycle.")


        End Select

        txtHelp.ReadOnly = True
    End Sub

    Private Sub C8DUC_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

End Class
