''' <summary>
''' A user control whose UpdateUC setter clears the read and write pictures, and which calls
''' SetValue with zero when nudVout loses focus while blank.
''' </summary>
Public Class DFDUC
    Public Sub New()
        InitializeComponent()
    End Sub

    Public WriteOnly Property UpdateUC() As Byte
        Set(ByVal value As Byte)
            ' With only Case Else, every byte, such as 10 giving "0A", clears both images.
            Select Case Hex(value).PadLeft(2, "0"c)
                Case Else
                    picRead.Image = Nothing
                    picWrite.Image = Nothing
            End Select
        End Set
    End Property

    Private Sub nudVout_LostFocus1(ByVal sender As Object, ByVal e As EventArgs) Handles nudVout.LostFocus
        If nudVout.Controls(1).Text = "" Then SetValue(nudVout, 0)
    End Sub
End Class
