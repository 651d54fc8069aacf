''' <summary>
''' The user-password window the Saddleback register-map saver opens (UtilityModule): the same
''' window as SaddlebackR1RegMapPassword.
''' </summary>
Public Class SaddlebackRegMapPassword
    Inherits SaddlebackR1RegMapPassword

    Public Sub New(ByVal LabelString As String)
        MyBase.New(LabelString)
    End Sub
End Class
