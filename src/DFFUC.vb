Public Class DFFUC


    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Public WriteOnly Property UpdateUC As Byte
        Set(value As Byte)
            Select Case Hex(value).PadLeft(2, "0")
                Case "00"
                Case "80"
                Case Else
            End Select
            ' Clear both result icons so an earlier read or write outcome no longer shows.
            picRead.Image = Nothing
            picWrite.Image = Nothing
        End Set
    End Property

    Private Sub nudVout_LostFocus1(sender As Object, e As System.EventArgs) Handles nudVout.LostFocus
        ' Item 1 is the text box inside the control; if it is left empty, the value becomes zero.
        If nudVout.Controls.Item(1).Text = "" Then
            SetValue(nudVout, 0)
        End If
    End Sub
End Class
