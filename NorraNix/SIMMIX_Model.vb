' Bundles thirteen sub-models and four scalar settings into one object that can be built empty or
' fully populated, and copied with Clone. The parameterless constructor creates a new instance of
' every sub-model. The full constructor stores its seventeen arguments as given, so a sub-model
' can be Nothing only on that path or after a setter. Clone round-trips a MemberwiseClone through
' JsonHelper to build a separate SIMMIX_Model. Every property is a plain getter and setter over a
' private field, with no validation or change notification.
Imports PELRAVEL_Base

Public Class SIMMIX_Model

    ''' <summary>
    ''' Sub-model fields; both constructors assign all thirteen, and the scalar fields are declared
    ''' next to their properties below.
    ''' </summary>
    Private _producto As ModelProducto
    Private _territorio As ModelTerritorio
    Private _canales As ModelCanales
    Private _cubo As ModelCubo
    Private _mapas As ModelMapas
    Private _consulta As ModelConsulta
    Private _cobertura As ModelCobertura
    Private _eficiencia As ModelEficiencia
    Private _competencias As ModelCompetencias
    Private _userInfo As UserInformation
    Private _agrupados As ModelAgrupados
    Private _fecha As ModelFecha
    Private _dataUser As ModelDataUser

    ''' <summary>
    ''' Serializes a shallow MemberwiseClone of this object to JSON and deserializes that text as a
    ''' new SIMMIX_Model. How deep the copy goes, and which members survive, depend on what
    ''' JsonHelper writes and reads back.
    ''' </summary>
    Public Function Clone() As SIMMIX_Model
        Return JsonHelper.JsonConvertDeserializeObject(JsonHelper.JsonConvertSerializeObject(Of SIMMIX_Model)(Me.MemberwiseClone), GetType(SIMMIX_Model))
    End Function

    ''' <summary>
    ''' Gives every sub-model a new default instance, so no sub-model property returns Nothing right
    ''' after construction. The scalar fields keep their type defaults: TipoDesglose its zero value,
    ''' Ventas False, and SenderName and MarcaEfectividad Nothing.
    ''' </summary>
    Public Sub New()
        _producto = New ModelProducto
        _territorio = New ModelTerritorio
        _canales = New ModelCanales
        _cubo = New ModelCubo
        _mapas = New ModelMapas
        _consulta = New ModelConsulta
        _cobertura = New ModelCobertura
        _eficiencia = New ModelEficiencia
        _competencias = New ModelCompetencias
        _userInfo = New UserInformation
        _agrupados = New ModelAgrupados
        _fecha = New ModelFecha
        _dataUser = New ModelDataUser
    End Sub

    ''' <summary>
    ''' Takes the thirteen sub-models in field order, then the four scalars. It stores each argument
    ''' as given without checks, so a Nothing argument leaves that property Nothing.
    ''' </summary>
    Public Sub New(ByVal producto As ModelProducto, ByVal territorio As ModelTerritorio, ByVal canales As ModelCanales, ByVal cubo As ModelCubo,
                   ByVal mapas As ModelMapas, ByVal consulta As ModelConsulta, ByVal cobertura As ModelCobertura, ByVal eficiencia As ModelEficiencia,
                   ByVal competencias As ModelCompetencias, ByVal userInfo As UserInformation, ByVal agrupados As ModelAgrupados, ByVal fecha As ModelFecha,
                   ByVal dataUser As ModelDataUser, ByVal tipoDesglose As tipoDesglose, ByVal ventas As Boolean, ByVal senderName As String,
                   ByVal marcaEfectividad As String)

        _producto = producto
        _territorio = territorio
        _canales = canales
        _cubo = cubo
        _mapas = mapas
        _consulta = consulta
        _cobertura = cobertura
        _eficiencia = eficiencia
        _competencias = competencias
        _userInfo = userInfo
        _agrupados = agrupados
        _fecha = fecha
        _dataUser = dataUser
        ' These four fields are declared further down, next to their properties; VB lets class
        ' members be used before their declaration.
        _tipoDesglose = tipoDesglose
        _ventas = ventas
        _senderName = senderName
        _marcaEfectividad = marcaEfectividad
    End Sub

    ''' <summary>
    ''' Setters replace the value without checks, so assigning Nothing undoes what the parameterless
    ''' constructor set up.
    ''' </summary>
    Public Property Producto As ModelProducto
        Get
            Return _producto
        End Get
        Set(ByVal value As ModelProducto)
            _producto = value
        End Set
    End Property

    Public Property Territorio As ModelTerritorio
        Get
            Return _territorio
        End Get
        Set(ByVal value As ModelTerritorio)
            _territorio = value
        End Set
    End Property

    Public Property Canales As ModelCanales
        Get
            Return _canales
        End Get
        Set(ByVal value As ModelCanales)
            _canales = value
        End Set
    End Property

    Public Property Cubo As ModelCubo
        Get
            Return _cubo
        End Get
        Set(ByVal value As ModelCubo)
            _cubo = value
        End Set
    End Property

    Public Property Mapas As ModelMapas
        Get
            Return _mapas
        End Get
        Set(ByVal value As ModelMapas)
            _mapas = value
        End Set
    End Property

    Public Property Consulta As ModelConsulta
        Get
            Return _consulta
        End Get
        Set(ByVal value As ModelConsulta)
            _consulta = value
        End Set
    End Property

    Public Property Cobertura As ModelCobertura
        Get
            Return _cobertura
        End Get
        Set(ByVal value As ModelCobertura)
            _cobertura = value
        End Set
    End Property

    Public Property Eficiencia As ModelEficiencia
        Get
            Return _eficiencia
        End Get
        Set(ByVal value As ModelEficiencia)
            _eficiencia = value
        End Set
    End Property

    Public Property Competencias As ModelCompetencias
        Get
            Return _competencias
        End Get
        Set(ByVal value As ModelCompetencias)
            _competencias = value
        End Set
    End Property

    Public Property UserInfo As UserInformation
        Get
            Return _userInfo
        End Get
        Set(ByVal value As UserInformation)
            _userInfo = value
        End Set
    End Property

    Public Property Agrupados As ModelAgrupados
        Get
            Return _agrupados
        End Get
        Set(ByVal value As ModelAgrupados)
            _agrupados = value
        End Set
    End Property

    Public Property Fecha As ModelFecha
        Get
            Return _fecha
        End Get
        Set(ByVal value As ModelFecha)
            _fecha = value
        End Set
    End Property

    Public Property DataUser As ModelDataUser
        Get
            Return _dataUser
        End Get
        Set(ByVal value As ModelDataUser)
            _dataUser = value
        End Set
    End Property

    Private _tipoDesglose As tipoDesglose
    ''' <summary>Lleva el mismo valor que el SubTipoDesglose que se usa en la ventana de selección (Mercado vs Disponibiidad)</summary>
    ''' <remarks>Es un enumerado</remarks>
    Public Property TipoDesglose As tipoDesglose
        Get
            Return _tipoDesglose
        End Get
        Set(ByVal value As tipoDesglose)
            _tipoDesglose = value
        End Set
    End Property

    Private _ventas As Boolean

    Public Property Ventas() As Boolean
        Get
            Return _ventas
        End Get
        Set(ByVal value As Boolean)
            _ventas = value
        End Set
    End Property

    Private _senderName As String
    Public Property SenderName As String
        Get
            Return _senderName
        End Get
        Set(ByVal value As String)
            _senderName = value
        End Set
    End Property

    Private _marcaEfectividad As String
    Public Property MarcaEfectividad As String
        Get
            Return _marcaEfectividad
        End Get
        Set(ByVal value As String)
            _marcaEfectividad = value
        End Set
    End Property
End Class
