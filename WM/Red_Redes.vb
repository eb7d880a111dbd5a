''' <summary>
''' Holds one network record as plain state, filled either field by field through properties or all
''' at once by the ten-argument constructor. Two identifiers, id_red and idzona, are kept as text
''' but read and written as Integer, so each access converts between the two forms. The province id
''' arrives as Integer and is stored as Short. No method depends on another or on call order.
''' </summary>
Public Class Red_Redes

    ''' <summary>
    ''' Kept as String, while the id_red property exposes Integer; the constructor stores the text
    ''' as given, so the value is only checked when it is next read.
    ''' </summary>
    Private _id_red As String
    Private _empresa As String
    Private _idzona As String
    Private _idconcesion As Integer
    ''' <summary>
    ''' Narrower than the Integer the constructor accepts, so the constructor must convert it.
    ''' </summary>
    Private _idprov As Short
    Private _nmuni As String
    Private _cpost As Integer
    Private _idpv As Integer
    Private _split As Double
    Private _idarma As Integer


    ''' <summary>
    ''' Leaves strings as Nothing and numeric fields at zero until properties are set.
    ''' </summary>
    Public Sub New()

    End Sub

    Public Sub New(id_red As String, empresa As String, idzona As String, idconcesion As Integer, idprov As Integer, nmuni As String, cpost As Integer, idpv As Integer, split As Double, idarma As Integer)
        _id_red = id_red
        _empresa = empresa
        _idzona = idzona
        _idconcesion = idconcesion
        ' CShort throws OverflowException for values outside -32768..32767, such as 40000, instead
        ' of truncating them.
        _idprov = CShort(idprov)
        _nmuni = nmuni
        _cpost = cpost
        _idpv = idpv
        _split = split
        _idarma = idarma

    End Sub

    Public Property idarma As Integer
        Get
            Return _idarma
        End Get
        Set(value As Integer)
            _idarma = value
        End Set
    End Property

    Public Property split As Double
        Get
            Return _split
        End Get
        Set(value As Double)
            _split = value
        End Set
    End Property

    Public Property idpv As Integer
        Get
            Return _idpv
        End Get
        Set(value As Integer)
            _idpv = value
        End Set
    End Property

    Public Property cpost As Integer
        Get
            Return _cpost
        End Get
        Set(value As Integer)
            _cpost = value
        End Set
    End Property

    Public Property nmuni() As String
        Get
            Return _nmuni
        End Get
        Set(value As String)
            _nmuni = value
        End Set
    End Property

    Public Property idprov As Short
        Get
            Return _idprov
        End Get
        Set(value As Short)
            _idprov = value
        End Set
    End Property

    Public Property idconcesion As Integer
        Get
            Return _idconcesion
        End Get
        Set(value As Integer)
            _idconcesion = value
        End Set
    End Property

    ''' <summary>
    ''' The getter parses the stored text on every read: "12" returns 12, but text such as "A1"
    ''' throws InvalidCastException; the setter writes 7 back as "7".
    ''' </summary>
    Public Property idzona As Integer
        Get
            Return CInt(_idzona)
        End Get
        Set(value As Integer)
            _idzona = CStr(value)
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

    ''' <summary>
    ''' Same string-backed conversion as idzona, so a non-numeric id_red passed to the constructor
    ''' fails only when this getter runs.
    ''' </summary>
    Public Property id_red As Integer
        Get
            Return CInt(_id_red)
        End Get
        Set(value As Integer)
            _id_red = CStr(value)
        End Set
    End Property

End Class
