''' <summary>
''' Holds one zone-to-network record with plain Integer and String fields, each exposed through a
''' matching property without conversion. Unlike Red_Redes, id_red and idzona are stored directly as
''' Integer, so no read can fail on parsing.
''' </summary>
Public Class Zona_Redes
    Private _id_red As Integer
    Private _empresa As String
    Private _idzona As Integer
    Private _nombre As String
    Private _idarma As Integer


    ''' <summary>
    ''' Leaves the integers at zero and the strings as Nothing.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Parameter order differs from the property order below, so positional calls must follow this
    ''' signature.
    ''' </summary>
    Public Sub New(id_red As Integer, empresa As String, idzona As Integer, nombre As String, idarma As Integer)
        _id_red = id_red
        _empresa = empresa
        _idzona = idzona
        _nombre = nombre
        _idarma = idarma
    End Sub

    Public Property idArma As Integer
        Get
            Return _idarma
        End Get
        Set(value As Integer)
            _idarma = value
        End Set
    End Property

    Public Property nombre() As String
        Get
            Return _nombre
        End Get
        Set(value As String)
            _nombre = value
        End Set
    End Property

    Public Property idzona As Integer
        Get
            Return _idzona
        End Get
        Set(value As Integer)
            _idzona = value
        End Set
    End Property

    Public Property empresa() As String
        Get
            Return _empresa
        End Get
        Set(value As String)
            _empresa = value
        End Set
    End Property

    Public Property id_red As Integer
        Get
            Return _id_red
        End Get
        Set(value As Integer)
            _id_red = value
        End Set
    End Property


End Class
