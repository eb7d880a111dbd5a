''' <summary>
''' Holds one province as a numeric id, its name, and a point given as longitude and latitude Double
''' values. Each property reads and writes its own private field, with no range or null checks.
''' </summary>
Public Class Provincia
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Takes longitude before latitude, which is the reverse of the order the properties are
    ''' declared in. Swapped arguments would store the point with its axes reversed.
    ''' </summary>
    Public Sub New(idProv As Integer, provincia As String, longitud As Double, latitud As Double)
        _idProv = idProv
        _provincia = provincia
        _longitud = longitud
        _latitud = latitud
    End Sub

    Public Property latitud() As Double
        Get
            Return _latitud
        End Get
        Set(ByVal value As Double)
            _latitud = value
        End Set
    End Property
    Dim _latitud As Double

    Public Property longitud() As Double
        Get
            Return _longitud
        End Get
        Set(ByVal value As Double)
            _longitud = value
        End Set
    End Property
    Dim _longitud As Double

    Public Property provincia() As String
        Get
            Return _provincia
        End Get
        Set(ByVal value As String)
            _provincia = value
        End Set
    End Property
    Dim _provincia As String

    Public Property idProv() As Integer
        Get
            Return _idProv
        End Get
        Set(ByVal value As Integer)
            _idProv = value
        End Set
    End Property
    Dim _idProv As Integer
End Class
