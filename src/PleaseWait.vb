''' <summary>
''' On load, passes the font of each top-level label, button, text box and combo box through
''' FontSizeCalculator; controls inside containers keep theirs.
''' </summary>
Public Class PleaseWait
    Public progressBarValue As Integer
    Private Sub PleaseWait_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        For Each c In Me.Controls
            With c
                ' Matches the exact runtime type name, so controls of derived classes are skipped.
                Select Case .GetType.Name

                    Case "Label", "Button", "TextBox", "ComboBox"
                        .Font = FontSizeCalculator.CalculateFontSize(.Font)
                End Select
            End With
        Next
    End Sub

End Class
