''' <summary>
''' Carries a set of territorial selection values as strings: six pairs, each made of a plain value
''' and its _Consulta counterpart, plus single Var_Municipio and Var_Cp values. Each property only
''' stores and returns its backing field, with no validation or cross-field checks, so keeping a
''' pair consistent is up to the caller. Both the constructor and InicializarCampos set all fourteen
''' values to String.Empty, so a fresh or reset instance holds empty strings rather than Nothing. An
''' instance can be reused by calling InicializarCampos instead of building a new one.
''' </summary>
Public Class VariablesTerritorio
    ''' <summary>
    ''' Backing fields: each plain value is paired with a _Consulta field that is stored
    ''' independently, and setting one never updates the other.
    ''' </summary>
    Private _Var_Region As String
    Private _Var_Region_Consulta As String
    Private _Var_AManager As String
    Private _Var_AManager_Consulta As String
    Private _Var_Zona As String
    Private _Var_Zona_Consulta As String
    Private _Var_Concesion As String
    Private _Var_Concesion_Consulta As String
    Private _Var_PtosVenta As String
    Private _Var_PtosVenta_Consulta As String
    Private _Var_Provincia As String
    Private _Var_Provincia_Consulta As String
    ''' <summary>
    ''' Var_Municipio and Var_Cp have no _Consulta counterpart, so they are the only unpaired
    ''' values.
    ''' </summary>
    Private _Var_Municipio As String
    Private _Var_Cp As String

    ''' <summary>
    ''' Assigns through the properties rather than the fields; since the setters only store the
    ''' value, the effect is the same, and every field starts as String.Empty instead of the default
    ''' Nothing.
    ''' </summary>
    Public Sub New()
        Var_Region = String.Empty
        Var_Region_Consulta = String.Empty
        Var_AManager = String.Empty
        Var_AManager_Consulta = String.Empty
        Var_Zona = String.Empty
        Var_Zona_Consulta = String.Empty
        Var_Concesion = String.Empty
        Var_Concesion_Consulta = String.Empty
        Var_PtosVenta = String.Empty
        Var_PtosVenta_Consulta = String.Empty
        Var_Provincia = String.Empty
        Var_Provincia_Consulta = String.Empty
        Var_Municipio = String.Empty
        Var_Cp = String.Empty
    End Sub

    ''' <summary>
    ''' Plain pass-through like every property here: any string, including Nothing or an empty one,
    ''' is stored unchanged, so callers must not assume a non-empty value.
    ''' </summary>
    Public Property Var_Region() As String
        Get
            Return _Var_Region
        End Get
        Set(ByVal value As String)
            _Var_Region = value
        End Set
    End Property

    Public Property Var_Region_Consulta() As String
        Get
            Return _Var_Region_Consulta
        End Get
        Set(ByVal value As String)
            _Var_Region_Consulta = value
        End Set
    End Property

    Public Property Var_AManager() As String
        Get
            Return _Var_AManager
        End Get
        Set(ByVal value As String)
            _Var_AManager = value
        End Set
    End Property

    Public Property Var_AManager_Consulta() As String
        Get
            Return _Var_AManager_Consulta
        End Get
        Set(ByVal value As String)
            _Var_AManager_Consulta = value
        End Set
    End Property

    Public Property Var_Zona() As String
        Get
            Return _Var_Zona
        End Get
        Set(ByVal value As String)
            _Var_Zona = value
        End Set
    End Property

    Public Property Var_Zona_Consulta() As String
        Get
            Return _Var_Zona_Consulta
        End Get
        Set(ByVal value As String)
            _Var_Zona_Consulta = value
        End Set
    End Property

    Public Property Var_Concesion() As String
        Get
            Return _Var_Concesion
        End Get
        Set(ByVal value As String)
            _Var_Concesion = value
        End Set
    End Property

    Public Property Var_Concesion_Consulta() As String
        Get
            Return _Var_Concesion_Consulta
        End Get
        Set(ByVal value As String)
            _Var_Concesion_Consulta = value
        End Set
    End Property

    Public Property Var_PtosVenta() As String
        Get
            Return _Var_PtosVenta
        End Get
        Set(ByVal value As String)
            _Var_PtosVenta = value
        End Set
    End Property

    Public Property Var_PtosVenta_Consulta() As String
        Get
            Return _Var_PtosVenta_Consulta
        End Get
        Set(ByVal value As String)
            _Var_PtosVenta_Consulta = value
        End Set
    End Property

    Public Property Var_Provincia() As String
        Get
            Return _Var_Provincia
        End Get
        Set(ByVal value As String)
            _Var_Provincia = value
        End Set
    End Property

    Public Property Var_Provincia_Consulta() As String
        Get
            Return _Var_Provincia_Consulta
        End Get
        Set(ByVal value As String)
            _Var_Provincia_Consulta = value
        End Set
    End Property

    Public Property Var_Municipio() As String
        Get
            Return _Var_Municipio
        End Get
        Set(ByVal value As String)
            _Var_Municipio = value
        End Set
    End Property

    Public Property Var_Cp() As String
        Get
            Return _Var_Cp
        End Get
        Set(ByVal value As String)
            _Var_Cp = value
        End Set
    End Property

    ''' <summary>
    ''' Repeats the constructor's assignments so an existing instance returns to the all-empty
    ''' state; when a field is added, it must be reset here and in New, or a reused instance keeps
    ''' its previous value.
    ''' </summary>
    Public Sub InicializarCampos()
        Var_Region = String.Empty
        Var_Region_Consulta = String.Empty
        Var_AManager = String.Empty
        Var_AManager_Consulta = String.Empty
        Var_Zona = String.Empty
        Var_Zona_Consulta = String.Empty
        Var_Concesion = String.Empty
        Var_Concesion_Consulta = String.Empty
        Var_PtosVenta = String.Empty
        Var_PtosVenta_Consulta = String.Empty
        Var_Provincia = String.Empty
        Var_Provincia_Consulta = String.Empty
        Var_Municipio = String.Empty
        Var_Cp = String.Empty

    End Sub
End Class
