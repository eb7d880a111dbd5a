''' <summary>
''' Carries a brand registration query: a unique id, a database name, a brand, and a choice among
''' seven market-share breakdowns (province, municipality, postcode, zone, concession, point of
''' sale, region). The setters keep the seven CuotaPor flags mutually exclusive. Assigning True to
''' one stores it and then assigns False to the other six through their properties, so at most one
''' flag is True at a time. Assigning False changes only that flag, so all seven may be False, which
''' is also the state of a new instance.
''' </summary>
Public Class MatriculacionesMarcaModel
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Writes the backing field directly. The IdUnico setter only stores the value, so this gives
    ''' the same result as assigning the property.
    ''' </summary>
    Public Sub New(_idUnico As String)
        Me._idUnico = _idUnico
    End Sub

    ''' <summary>
    ''' Sets both values through their properties. BBDD and every CuotaPor flag keep their defaults
    ''' of Nothing and False.
    ''' </summary>
    Public Sub New(_idUnico As String, _marca As String)
        IdUnico = _idUnico
        Marca = _marca
    End Sub

    Public Property IdUnico() As String
        Get
            Return _idUnico
        End Get
        Set(ByVal value As String)
            _idUnico = value
        End Set
    End Property

    Dim _idUnico As String

    Public Property BBDD() As String
        Get
            Return _BBDD
        End Get
        Set(ByVal value As String)
            _BBDD = value
        End Set
    End Property

    Dim _BBDD As String

    Public Property Marca() As String
        Get
            Return _Marca
        End Get
        Set(ByVal value As String)
            _Marca = value
        End Set
    End Property

    Dim _Marca As String

    Public Property CuotaPorProvincias() As Boolean
        Get
            Return _cuotaPorProvincias
        End Get

        Set(ByVal value As Boolean)

            _cuotaPorProvincias = value

            ' This runs only for True. For example, with CuotaPorZonas True, setting this flag to
            ' True stores True here. The CuotaPorZonas setter then stores False and skips its own
            ' If, so the clearing never recurses further and only provinces remain selected.
            If _cuotaPorProvincias Then
                CuotaPorConcesiones = False
                CuotaPorCodigosPostales = False
                CuotaPorMunicipios = False
                CuotaPorPuntosDeVenta = False
                CuotaPorRegiones = False
                CuotaPorZonas = False
            End If

        End Set
    End Property

    'Cuotas por municipio
    Public Property CuotaPorMunicipios() As Boolean
        Get
            Return _cuotaPorMunicipios
        End Get
        Set(ByVal value As Boolean)
            _cuotaPorMunicipios = value
            ' The field is written before the others are cleared. No other setter touches this
            ' flag when it is set to False, so the new True value survives.
            If _cuotaPorMunicipios Then
                CuotaPorConcesiones = False
                CuotaPorCodigosPostales = False
                CuotaPorProvincias = False
                CuotaPorPuntosDeVenta = False
                CuotaPorRegiones = False
                CuotaPorZonas = False
            End If
        End Set
    End Property

    Public Property CuotaPorCodigosPostales() As Boolean
        Get
            Return _cuotaPorCodigosPostales
        End Get
        Set(ByVal value As Boolean)
            _cuotaPorCodigosPostales = value
            If _cuotaPorCodigosPostales Then
                CuotaPorConcesiones = False
                CuotaPorMunicipios = False
                CuotaPorProvincias = False
                CuotaPorPuntosDeVenta = False
                CuotaPorRegiones = False
                CuotaPorZonas = False
            End If

        End Set
    End Property

    Public Property CuotaPorZonas() As Boolean
        Get
            Return _cuotaPorZonas
        End Get
        Set(ByVal value As Boolean)
            _cuotaPorZonas = value
            If _cuotaPorZonas Then
                CuotaPorConcesiones = False
                CuotaPorCodigosPostales = False
                CuotaPorMunicipios = False
                CuotaPorProvincias = False
                CuotaPorPuntosDeVenta = False
                CuotaPorRegiones = False
            End If
        End Set
    End Property

    Public Property CuotaPorConcesiones() As Boolean
        Get
            Return _cuotaPorConcesiones
        End Get
        Set(ByVal value As Boolean)
            _cuotaPorConcesiones = value
            If _cuotaPorConcesiones Then
                CuotaPorCodigosPostales = False
                CuotaPorMunicipios = False
                CuotaPorProvincias = False
                CuotaPorPuntosDeVenta = False
                CuotaPorRegiones = False
                CuotaPorZonas = False
            End If
        End Set
    End Property

    Public Property CuotaPorPuntosDeVenta() As Boolean
        Get
            Return _cuotaPorPuntosDeVenta
        End Get
        Set(ByVal value As Boolean)
            _cuotaPorPuntosDeVenta = value
            If _cuotaPorPuntosDeVenta Then
                CuotaPorConcesiones = False
                CuotaPorCodigosPostales = False
                CuotaPorMunicipios = False
                CuotaPorProvincias = False
                CuotaPorRegiones = False
                CuotaPorZonas = False
            End If
        End Set
    End Property

    ''' <summary>
    ''' These are the backing fields for all seven flags. They have no initializers, so all start
    ''' False and a new instance has no breakdown selected.
    ''' </summary>
    Dim _cuotaPorProvincias, _cuotaPorMunicipios, _cuotaPorCodigosPostales, _cuotaPorZonas, _cuotaPorConcesiones, _cuotaPorPuntosDeVenta, _cuotaPorRegiones As Boolean


    ''' <summary>
    ''' Follows the same pattern as the other six. Adding an eighth breakdown means clearing it in
    ''' all seven existing setters and clearing all seven in the new one.
    ''' </summary>
    Public Property CuotaPorRegiones() As Boolean
        Get
            Return _cuotaPorRegiones
        End Get
        Set(ByVal value As Boolean)
            _cuotaPorRegiones = value
            If _cuotaPorRegiones Then
                CuotaPorConcesiones = False
                CuotaPorCodigosPostales = False
                CuotaPorMunicipios = False
                CuotaPorProvincias = False
                CuotaPorPuntosDeVenta = False
                CuotaPorZonas = False
            End If
        End Set
    End Property

End Class
