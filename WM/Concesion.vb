''' <summary>
''' Dealership of a network, identified by id_red, idzona and idconcesion, with address, contact and
''' coordinates.
''' </summary>
Public Class Concesion
    ''' <summary>
    ''' _id_red, _idzona and _idconcesion together name the dealership, but nothing in this class
    ''' checks them against each other or against any other object, and each one is set on its own.
    ''' </summary>
    Private _id_red As Integer
    Private _empresa As String
    Private _idzona As Integer
    Private _idconcesion As Integer
    Private _nombre As String
    Private _direccion As String
    Private _municipio As String
    ''' <summary>
    ''' Because cp is an Integer, leading zeros in postal codes are lost: 01005 is stored as 1005.
    ''' </summary>
    Private _cp As Integer
    Private _provincia As String
    Private _tlfno As String
    Private _fax As String
    Private _email As String
    Private _contacto As String
    ''' <summary>
    ''' Longitud and latitud are strings, so no numeric format or range is enforced.
    ''' </summary>
    Private _longitud As String
    Private _latitud As String
    ''' <summary>
    ''' _codconcesion is a String kept apart from the numeric _idconcesion. No member derives one
    ''' from the other, so both must be set separately.
    ''' </summary>
    Private _codconcesion As String
    ''' <summary>
    ''' _open_point has no parser or check here, and Open_point returns whatever string was stored.
    ''' </summary>
    Private _open_point As String
    ''' <summary>
    ''' _idArma is an Integer like the ids, so an object built with the empty constructor reports 0
    ''' here, just as it does for Id_red, Idzona, Idconcesion and Cp.
    ''' </summary>
    Private _idArma As Integer

    ''' <summary>
    ''' The empty constructor leaves every string as Nothing and every number as 0.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' The parameter order differs from the field order: codconcesion comes after provincia and
    ''' before tlfno. Calls by position must follow this signature, not the field list. Every
    ''' argument is stored as given, with no checks.
    ''' </summary>
    Public Sub New(ByVal id_red As Integer, ByVal empresa As String, ByVal idzona As Integer, ByVal idconcesion As Integer, ByVal nombre As String, ByVal direccion As String, ByVal municipio As String, ByVal cp As Integer, ByVal provincia As String, ByVal codconcesion As String, ByVal tlfno As String, ByVal fax As String, ByVal email As String, ByVal contacto As String, ByVal longitud As String, ByVal latitud As String, ByVal open_point As String, ByVal idArma As Integer)
        ' Visual Basic names ignore case and parameters hide members, so on the right-hand side
        ' id_red, cp, idArma and the rest read the arguments, not the properties Id_red, Cp or
        ' idArma that share their names.
        _id_red = id_red
        _empresa = empresa
        _idzona = idzona
        _idconcesion = idconcesion
        _nombre = nombre
        _direccion = direccion
        _municipio = municipio
        _cp = cp
        _provincia = provincia
        ' Fields are filled in signature order, so _codconcesion is set between _provincia and
        ' _tlfno. Each assignment writes its own field, so this order does not change the result.
        _codconcesion = codconcesion
        _tlfno = tlfno
        _fax = fax
        _email = email
        _contacto = contacto
        _longitud = longitud
        _latitud = latitud
        _open_point = open_point
        _idArma = idArma
    End Sub

    ''' <summary>
    ''' Every property below is a plain get and set on its own field, with no validation, no
    ''' trimming and no notice to other code when a value changes.
    ''' </summary>
    Public Property Id_red() As Integer
        Get
            Return _id_red
        End Get
        Set(ByVal Value As Integer)
            _id_red = Value
        End Set
    End Property

    Public Property Empresa() As String
        Get
            Return _empresa
        End Get
        Set(ByVal Value As String)
            _empresa = Value
        End Set
    End Property

    Public Property Idzona() As Integer
        Get
            Return _idzona
        End Get
        Set(ByVal Value As Integer)
            _idzona = Value
        End Set
    End Property


    Public Property Idconcesion() As Integer
        Get
            Return _idconcesion
        End Get
        Set(ByVal Value As Integer)
            _idconcesion = Value
        End Set
    End Property

    Public Property Nombre() As String
        Get
            Return _nombre
        End Get
        Set(ByVal Value As String)
            _nombre = Value
        End Set
    End Property

    Public Property Direccion() As String
        Get
            Return _direccion
        End Get
        Set(ByVal Value As String)
            _direccion = Value
        End Set
    End Property

    Public Property Municipio() As String
        Get
            Return _municipio
        End Get
        Set(ByVal Value As String)
            _municipio = Value
        End Set
    End Property

    ''' <summary>
    ''' Cp accepts any Integer, including zero and negative values. Because 0 is also the value left
    ''' by the empty constructor, an unset postal code and a stored 0 look the same. Code that needs
    ''' five digits must pad the value again: 1005 formatted with "D5" gives "01005".
    ''' </summary>
    Public Property Cp() As Integer
        Get
            Return _cp
        End Get
        Set(ByVal Value As Integer)
            _cp = Value
        End Set
    End Property

    Public Property Provincia() As String
        Get
            Return _provincia
        End Get
        Set(ByVal Value As String)
            _provincia = Value
        End Set
    End Property

    ''' <summary>
    ''' Tlfno, Fax and Email accept any string, with no check of digits or address format.
    ''' </summary>
    Public Property Tlfno() As String
        Get
            Return _tlfno
        End Get
        Set(ByVal Value As String)
            _tlfno = Value
        End Set
    End Property

    Public Property Fax() As String
        Get
            Return _fax
        End Get
        Set(ByVal Value As String)
            _fax = Value
        End Set
    End Property


    Public Property Email() As String
        Get
            Return _email
        End Get
        Set(ByVal Value As String)
            _email = Value
        End Set
    End Property

    Public Property Contacto() As String
        Get
            Return _contacto
        End Get
        Set(ByVal Value As String)
            _contacto = Value
        End Set
    End Property


    ''' <summary>
    ''' Longitud and Latitud return the stored text unchanged, and turning it into a number,
    ''' including the choice of decimal separator, is left to the caller.
    ''' </summary>
    Public Property Longitud() As String
        Get
            Return _longitud
        End Get
        Set(ByVal Value As String)
            _longitud = Value
        End Set
    End Property


    Public Property Latitud() As String
        Get
            Return _latitud
        End Get
        Set(ByVal Value As String)
            _latitud = Value
        End Set
    End Property

    Public Property Codconcesion() As String
        Get
            Return _codconcesion
        End Get
        Set(ByVal Value As String)
            _codconcesion = Value
        End Set
    End Property

    Public Property Open_point() As String
        Get
            Return _open_point
        End Get
        Set(ByVal Value As String)
            _open_point = Value
        End Set
    End Property

    ''' <summary>
    ''' idArma is the only property whose name starts in lower case. Visual Basic ignores case, so
    ''' callers may write it either way.
    ''' </summary>
    Public Property idArma() As Integer
        Get
            Return _idArma
        End Get
        Set(ByVal Value As Integer)
            _idArma = Value
        End Set
    End Property

End Class
