' Holds one PMBus command for comparison: its code and name, a list of data strings with a
' parallel list of meanings, and a flag that marks whether the data differ. The class only stores
' values, so callers fill the lists and set IsDifferent themselves. Item, Data and the indexed
' DataList all read the same underlying list.
Option Strict On

Public Class PMBusComapreSet

    Private _commandCode As String
    Private _commandName As String
    ''' <summary>
    ''' Both lists start empty, so the indexed setters raise ArgumentOutOfRangeException until
    ''' entries are added through the list properties.
    ''' </summary>
    Private _dataList As List(Of String) = New List(Of String)
    Private _meaningList As List(Of String) = New List(Of String)
    Private _isDifferent As Boolean

#Region "Properties"

    Public Property CommandCode() As String
        Get
            Return _commandCode
        End Get
        Set(ByVal value As String)
            _commandCode = value
        End Set
    End Property

    Public Property CommandName() As String
        Get
            Return _commandName
        End Get
        Set(ByVal value As String)
            _commandName = value
        End Set
    End Property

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
            Return _dataList
        End Get
        Set(ByVal value As List(Of String))
            ' The given list is stored by reference, so later changes the caller makes appear
            ' here, and assigning Nothing makes indexed access fail.
            _dataList = value
        End Set
    End Property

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
            ' The meanings are kept by reference in the same way and are matched to the data only
            ' by position.
            _meaningList = value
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
    ''' This is a read-only view of the same entry that Item and DataList(index) return.
    ''' </summary>
    Public ReadOnly Property Data(ByVal index As Integer) As String
        Get
            Return _dataList(index)
        End Get
    End Property

    ''' <summary>
    ''' Nothing in this class computes the flag; whoever compares the data sets it.
    ''' </summary>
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
