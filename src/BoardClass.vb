''' <summary>
''' Holds two string settings for a board, a user level that starts as "DESIGNER" and a customer
''' that starts as "GENERAL", each stored and returned unchecked.
''' </summary>
Public Class BoardClass

    Private _userLevel As String = "DESIGNER"
    Public Property UserLevel() As String
        Get
            Return _userLevel
        End Get
        Set(ByVal Value As String)
            _userLevel = Value
        End Set
    End Property


    Private _customer As String = "GENERAL"
    Public Property Customer() As String
        Get
            Return _customer
        End Get
        Set(ByVal Value As String)
            _customer = Value
        End Set
    End Property


End Class
