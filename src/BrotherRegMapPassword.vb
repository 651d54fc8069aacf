''' <summary>
''' The user password window of the Brother config file save (SaveBrotherR2RegisterMap): the same
''' window as RangeleyRegMapPassword.
''' </summary>
Public Class BrotherRegMapPassword
    Inherits RangeleyRegMapPassword

    Public Sub New(ByVal LabelString As String)
        MyBase.New(LabelString)
    End Sub
End Class
