''' <summary>
''' Carries one network record as private fields with read-write properties and no logic.
''' RedesManager returns this type from getRed, getRedOficial and related lookups, and its date
''' checks compare against last_mod. Fields left unset by the parameterless constructor keep their
''' defaults: Nothing for strings, False for the flags and DateTime.MinValue for dates.
''' </summary>
Public Class Red
    ''' <summary>
    ''' RedesManager passes this number back to its DAO, for example to getEstructuraRedOficial
    ''' after getRedOficialVN finds a record.
    ''' </summary>
    Private _id_red As Integer
    Private _empresa As String
    Private _carpeta As String
    Private _nombre As String
    Private _create_user As String
    Private _create_date As DateTime
    Private _visible As Boolean
    Private _user_mod As String
    ''' <summary>
    ''' RedesManager's chequeoFechaRed and chequeoFechaRedOficial return True when this value is on
    ''' or after the date they are given. A record built with the parameterless constructor keeps
    ''' DateTime.MinValue here, so it fails every such check except one against MinValue itself.
    ''' </summary>
    Private _last_mod As DateTime
    Private _subempresa As String
    Private _es_oficial As Boolean

    Public Sub New()
    End Sub

    ''' <summary>
    ''' All eleven parameters follow the field order exactly, and each is stored unchanged.
    ''' </summary>
    Public Sub New(ByVal id_red As Integer, ByVal empresa As String, ByVal carpeta As String, ByVal nombre As String, ByVal create_user As String, ByVal create_date As DateTime, ByVal visible As Boolean, ByVal user_mod As String, ByVal last_mod As DateTime, ByVal subempresa As String, ByVal es_oficial As Boolean)
        _id_red = id_red
        _empresa = empresa
        _carpeta = carpeta
        _nombre = nombre
        _create_user = create_user
        _create_date = create_date
        _visible = visible
        _user_mod = user_mod
        _last_mod = last_mod
        _subempresa = subempresa
        _es_oficial = es_oficial
    End Sub

    Public Property id_red() As Integer
        Get
            Return _id_red
        End Get
        Set(ByVal Value As Integer)
            _id_red = Value
        End Set
    End Property

    Public Property empresa() As String
        Get
            Return _empresa
        End Get
        Set(ByVal Value As String)
            _empresa = Value
        End Set
    End Property

    Public Property nombre() As String
        Get
            Return _nombre
        End Get
        Set(ByVal Value As String)
            _nombre = Value
        End Set
    End Property

    Public Property carpeta() As String
        Get
            Return _carpeta
        End Get
        Set(ByVal Value As String)
            _carpeta = Value
        End Set
    End Property


    Public Property create_user() As String
        Get
            Return _create_user
        End Get
        Set(ByVal Value As String)
            _create_user = Value
        End Set
    End Property

    Public Property create_date() As DateTime
        Get
            Return _create_date
        End Get
        Set(ByVal Value As DateTime)
            _create_date = Value
        End Set
    End Property

    Public Property visible() As Boolean
        Get
            Return _visible
        End Get
        Set(ByVal Value As Boolean)
            _visible = Value
        End Set
    End Property

    Public Property user_mod() As String
        Get
            Return _user_mod
        End Get
        Set(ByVal Value As String)
            _user_mod = Value
        End Set
    End Property

    Public Property last_mod() As DateTime
        Get
            Return _last_mod
        End Get
        Set(ByVal Value As DateTime)
            _last_mod = Value
        End Set
    End Property

    Public Property subempresa() As String
        Get
            Return _subempresa
        End Get
        Set(ByVal Value As String)
            _subempresa = Value
        End Set
    End Property

    ''' <summary>
    ''' This flag is only stored here. RedesManager looks up official records through DAO queries,
    ''' not by reading it.
    ''' </summary>
    Public Property es_oficial() As Boolean
        Get
            Return _es_oficial
        End Get
        Set(ByVal Value As Boolean)
            _es_oficial = Value
        End Set
    End Property

End Class
