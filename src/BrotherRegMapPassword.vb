''' <summary>
''' The user password window of the Brother config file save (SaveBrotherR2RegisterMap): the same
''' window as RangeleyRegMapPassword, naming Brother's user_password register.
''' </summary>
Public Class BrotherRegMapPassword
    Inherits RangeleyRegMapPassword

    Public Sub New(ByVal LabelString As String)
        MyBase.New(LabelString)
        Label1.Text = Label1.Text.Replace("0x82", "0x36")
    End Sub
End Class
