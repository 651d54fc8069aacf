''' <summary>
''' Holds one set of compensation results: integer Kp, Ki, Kd, two pole values and a dominant zero,
''' plus single-precision points, Fco, GM, PM and a factor. The constructor fills all eleven fields
''' at once, and each property then reads or writes its own field with no range checks. DominantZero
''' is the only member whose property type differs from its field: it is exposed as Single but
''' stored as Integer.
''' </summary>
Public Class RangeleyKResults

#Region "Variable definitions"
    Private _Kp As Integer
    Private _Ki As Integer
    Private _Kd As Integer
    Private _Kpole1 As Integer
    Private _Kpole2 As Integer
    Private _Points As Single
    ''' <summary>
    ''' Kept as Integer even though the DominantZero property is Single, so any fractional part is
    ''' lost on assignment through the property.
    ''' </summary>
    Private _DominantZero As Integer
    Private _Fco As Single
    Private _GM As Single
    Private _PM As Single
    Private _Factor As Single

#End Region

#Region "Constructor"

    ''' <summary>
    ''' Arguments map one-to-one onto the fields in declaration order. DominantZeroInitial is
    ''' already Integer, so values set here are not rounded, unlike values set through the property.
    ''' </summary>
    Public Sub New(ByVal KpInitial As Integer, ByVal KiInitial As Integer, ByVal KdInitial As Integer, ByVal Kpole1Initial As Integer, _
                   ByVal Kpole2Initial As Integer, ByVal PointsInitial As Single, ByVal DominantZeroInitial As Integer, ByVal FcoInitial As Single, _
                   ByVal GMInitial As Single, ByVal PMInitial As Single, ByVal FactorInitial As Single)

        _Kp = KpInitial
        _Ki = KiInitial
        _Kd = KdInitial
        _Kpole1 = Kpole1Initial
        _Kpole2 = Kpole2Initial
        _Points = PointsInitial
        _DominantZero = DominantZeroInitial
        _Fco = FcoInitial
        _GM = GMInitial
        _PM = PMInitial
        _Factor = FactorInitial

    End Sub

#End Region

#Region "Global Access"

    Public Property Kp() As Integer
        Get
            Return _Kp
        End Get
        Set(value As Integer)
            _Kp = value
        End Set
    End Property

    Public Property Ki() As Integer
        Get
            Return _Ki
        End Get
        Set(value As Integer)
            _Ki = value
        End Set
    End Property

    Public Property Kd() As Integer
        Get
            Return _Kd
        End Get
        Set(value As Integer)
            _Kd = value
        End Set
    End Property

    Public Property Kpole1() As Integer
        Get
            Return _Kpole1
        End Get
        Set(value As Integer)
            _Kpole1 = value
        End Set
    End Property

    Public Property Kpole2() As Integer
        Get
            Return _Kpole2
        End Get
        Set(value As Integer)
            _Kpole2 = value
        End Set
    End Property

    Public Property Points() As Single
        Get
            Return _Points
        End Get
        Set(value As Single)
            _Points = value
        End Set
    End Property

    ''' <summary>
    ''' The getter widens the stored Integer to Single, so reading back a value set as 12.7 gives
    ''' 13.0.
    ''' </summary>
    Public Property DominantZero() As Single
        Get
            Return _DominantZero
        End Get
        Set(value As Single)
            ' CInt rounds half to even, so 2.5 is stored as 2 and 3.5 as 4, and the getter then
            ' returns those whole numbers.
            _DominantZero = CInt(value)
        End Set
    End Property

    Public Property Fco() As Single
        Get
            Return _Fco
        End Get
        Set(value As Single)
            _Fco = value
        End Set
    End Property

    Public Property GM() As Single
        Get
            Return _GM
        End Get
        Set(value As Single)
            _GM = value
        End Set
    End Property

    Public Property PM() As Single
        Get
            Return _PM
        End Get
        Set(value As Single)
            _PM = value
        End Set
    End Property

    Public Property Factor() As Single
        Get
            Return _Factor
        End Get
        Set(value As Single)
            _Factor = value
        End Set
    End Property

#End Region

End Class
