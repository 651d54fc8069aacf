' On load, rescales fonts of labels, buttons and text boxes sitting inside the form's top-level
' controls.
Imports System
Imports System.Drawing
Imports System.Windows.Forms


Public Class UserValidation

    Private Sub UserValidation_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        For Each c As Object In Me.Controls
            For Each k As Object In c.Controls
                ' Exact type-name matching skips subclasses; controls placed directly on the form,
                ' or nested deeper, keep their fonts.
                Select Case k.GetType.Name
                    Case "Label", "Button", "TextBox"
                        k.Font = FontSizeCalculator.CalculateFontSize(k.Font)
                End Select
            Next

        Next
    End Sub
End Class
