''' <summary>
''' Carries one segmentation record: an id, grouping text, two name forms, visibility and creation
''' and last-modification audit data. Every field is reached through a matching property with no
''' validation or conversion, so any value, including Nothing strings, is stored as given. Callers
''' can start from the empty constructor and set properties, or pass all ten values to the full
''' constructor in one call.
''' </summary>
Public Class Segmentacion
    Private _iD_SEG As Integer
    Private _eMPRESA As String
    Private _cARPETA As String
    Private _nOMBRE As String
    Private _nOMBRE_SEG_AS400 As String
    Private _cREATE_USER As String
    ''' <summary>
    ''' Until assigned, both Date fields hold the default Date value and the VISIBLE flag holds
    ''' False, so a record built with the empty constructor looks hidden.
    ''' </summary>
    Private _cREATE_DATE As Date
    Private _vISIBLE As Boolean
    Private _uSER_MOD As String
    ''' <summary>
    ''' Nothing in this class updates LAST_MOD or USER_MOD on its own; a property setter only stores
    ''' the value it is given.
    ''' </summary>
    Private _lAST_MOD As Date

    Public Property ID_SEG As Integer
        Get
            Return _iD_SEG
        End Get
        Set(value As Integer)
            _iD_SEG = value
        End Set
    End Property

    Public Property EMPRESA As String
        Get
            Return _eMPRESA
        End Get
        Set(value As String)
            _eMPRESA = value
        End Set
    End Property

    Public Property CARPETA As String
        Get
            Return _cARPETA
        End Get
        Set(value As String)
            _cARPETA = value
        End Set
    End Property

    Public Property NOMBRE As String
        Get
            Return _nOMBRE
        End Get
        Set(value As String)
            _nOMBRE = value
        End Set
    End Property

    Public Property NOMBRE_SEG_AS400 As String
        Get
            Return _nOMBRE_SEG_AS400
        End Get
        Set(value As String)
            _nOMBRE_SEG_AS400 = value
        End Set
    End Property

    Public Property CREATE_USER As String
        Get
            Return _cREATE_USER
        End Get
        Set(value As String)
            _cREATE_USER = value
        End Set
    End Property

    Public Property CREATE_DATE As Date
        Get
            Return _cREATE_DATE
        End Get
        Set(value As Date)
            _cREATE_DATE = value
        End Set
    End Property

    Public Property VISIBLE As Boolean
        Get
            Return _vISIBLE
        End Get
        Set(value As Boolean)
            _vISIBLE = value
        End Set
    End Property

    Public Property USER_MOD As String
        Get
            Return _uSER_MOD
        End Get
        Set(value As String)
            _uSER_MOD = value
        End Set
    End Property

    Public Property LAST_MOD As Date
        Get
            Return _lAST_MOD
        End Get
        Set(value As Date)
            _lAST_MOD = value
        End Set
    End Property

    ''' <summary>
    ''' Does nothing, so strings stay Nothing, ID_SEG zero, Dates default and VISIBLE False.
    ''' </summary>
    Public Sub New()

    End Sub

    Public Sub New(iD_SEG As Integer, eMPRESA As String, cARPETA As String, nOMBRE As String, nOMBRE_SEG_AS400 As String, cREATE_USER As String, cREATE_DATE As Date, vISIBLE As Boolean, uSER_MOD As String, lAST_MOD As Date)
        ' Runs the empty constructor first; anything added there later will run before the
        ' assignments below and be overwritten by them where the same fields are set.
        Me.New()
        ' Parameters arrive in the same order as the fields are declared, so positional callers
        ' must keep this order.
        _iD_SEG = iD_SEG
        _eMPRESA = eMPRESA
        _cARPETA = cARPETA
        _nOMBRE = nOMBRE
        _nOMBRE_SEG_AS400 = nOMBRE_SEG_AS400
        _cREATE_USER = cREATE_USER
        _cREATE_DATE = cREATE_DATE
        _vISIBLE = vISIBLE
        _uSER_MOD = uSER_MOD
        _lAST_MOD = lAST_MOD
    End Sub
End Class
