Option Strict On

''' <summary>
''' Holds one register field's raw data and decoded meanings so two device configurations can be
''' compared; the register counterpart of PMBusComapreSet.
''' </summary>
Public Class I2CConfigComapreSet

    Private _registerAddress As String
    Private _registerName As String
    ''' <summary>
    ''' Both lists start empty, so the indexed properties throw ArgumentOutOfRangeException until
    ''' the caller adds entries.
    ''' </summary>
    Private _dataList As List(Of String) = New List(Of String)
    Private _meaningList As List(Of String) = New List(Of String)
    ''' <summary>
    ''' The value is stored as given. No member here derives it from the lists.
    ''' </summary>
    Private _isDifferent As Boolean

#Region "Properties"

    Public Property RegisterAddress() As String
        Get
            Return _registerAddress
        End Get
        Set(ByVal value As String)
            _registerAddress = value
        End Set
    End Property

    Public Property RegisterName() As String
        Get
            Return _registerName
        End Get
        Set(ByVal value As String)
            _registerName = value
        End Set
    End Property

    ''' <summary>
    ''' The data of one configuration (0 or 1), as DataList(index).
    ''' </summary>
    Default Public Property Item(ByVal index As Integer) As String
        Get
            Return _dataList(index)
        End Get
        Set(ByVal value As String)
            _dataList(index) = value
        End Set
    End Property

    ''' <summary>
    ''' This property reads and writes the same list as the default Item property, so obj(1) and
    ''' obj.DataList(1) refer to the same entry.
    ''' </summary>
    Public Property DataList(ByVal index As Integer) As String
        Get
            Return _dataList(index)
        End Get
        Set(ByVal value As String)
            _dataList(index) = value
        End Set
    End Property

    Public Property DataList() As List(Of String)
        Get
            ' The getter returns the list itself, not a copy, so a caller's changes show up
            ' through Item. Assigning a new list through the setter redirects Item as well.
            Return _dataList
        End Get
        Set(ByVal value As List(Of String))
            _dataList = value
        End Set
    End Property

    ''' <summary>
    ''' This property indexes _meaningList separately from _dataList. Nothing here keeps the two
    ''' lists the same length.
    ''' </summary>
    Public Property MeaningList(ByVal index As Integer) As String
        Get
            Return _meaningList(index)
        End Get
        Set(ByVal meaning As String)
            _meaningList(index) = meaning
        End Set
    End Property

    Public Property MeaningList() As List(Of String)
        Get
            Return _meaningList
        End Get
        Set(ByVal value As List(Of String))
            _meaningList = value
        End Set
    End Property

    Public Property IsDifferent() As Boolean
        Get
            Return _isDifferent
        End Get
        Set(ByVal value As Boolean)
            _isDifferent = value
        End Set
    End Property

#End Region

End Class
