''' <summary>
''' Reads one byte with PMBus command code 0 from the selected device loop, shows it in nudVout, and
''' marks the outcome with an OK or Close image. UpdateUC lets a caller push a value in and clears
''' that image, while CustomizeUC fills a read-only help box for the listed families.
''' </summary>
Public Class C00UC
#Region "Properties"

#End Region

    '-------------------------------------------------------------------------------

#Region "DCDC solution"

    Dim exponent As Single

    Private Sub btnRead_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRead.Click
        Dim databuffer As Byte
        Dim address As Byte
        ' The 7-bit PMBus address is shifted left one bit to form the 8-bit address, so 0x40
        ' becomes 0x80.
        address = Device(SelectedDeviceIndex).LoopNumber(SelectedLoopIndex).PMBusAddress * 2  ' conversion to 8 bit 

        picRead.Image = Nothing
        databuffer = pmbReadByte(address, &H0)
        ' UsbError set by the read decides the outcome; on failure nudVout keeps its previous
        ' value.
        If UsbError = 0 Then
            picRead.Image = My.Resources.Ok
            SetValue(nudVout, databuffer)
        Else
            picRead.Image = My.Resources.Close
        End If

    End Sub

    Private Sub C21UC_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        AppendRegularText(txtHelp, "")

    End Sub

    Public WriteOnly Property UpdateUC() As Byte()
        Set(ByVal DataBuffer As Byte())
            ' Only the first byte is used, and an empty array throws here.
            SetValue(nudVout, DataBuffer(0))
            picRead.Image = Nothing
        End Set
    End Property

    Public Sub CustomizeUC()
        txtHelp.Clear()
        Select Case Device(SelectedDeviceIndex).Family
            ' Any other family leaves the help box empty.
            Case "Rangeley", "Evsanor", "EvsanorR1", "Saddleback", "SaddlebackR1", "Manhattan", "SugarloafR0", "SugarloafR1"
                AppendRegularText(txtHelp, "The PAGE command allows the control, monitoring and configuration of multiple outputs on a single device through a single physical address. A different PAGE number is assigned to each individual output, and when the PAGE command is set to a particular PAGE number all subsequent PMBUS commands will be directed to the specific output and the specific output only. To write or read settings for a different output, the PAGE command will have to be written to the corresponding PAGE number." & vbNewLine & vbNewLine & "The GUI automatically handles this PMBus command.")
        End Select
        txtHelp.ReadOnly = True

    End Sub

    Private Sub nudVout_LostFocus1(sender As Object, e As System.EventArgs) Handles nudVout.LostFocus
        ' If the edit text is left blank, the value falls back to 0.
        If nudVout.Controls(1).Text = "" Then
            SetValue(nudVout, 0)
        End If
    End Sub

#End Region

End Class
