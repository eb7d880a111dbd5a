''' <summary>
''' Holds one Territorio record as a mutable set of fields: string codes and names, a
''' latitud/longitud pair of Doubles, several Integer pob counts, the habitat string and the
''' is_mappoint flag. Data enters in one of two ways: the 22-argument constructor sets every field
''' in one call, or the parameterless constructor is followed by property setters. Both paths write
''' the same private fields. Each property is a direct get and set over a single backing field with
''' no extra logic, so a read returns exactly what was last written. No member has to be called
''' before another, and instances share no state.
''' </summary>
Public Class Territorio
    ''' <summary>
    ''' Leaves every field at its default: Nothing for strings, 0 for numbers and False for
    ''' is_mappoint.
    ''' </summary>
    Public Sub New()
    End Sub
    ''' <summary>
    ''' The arguments are positional. Here latitud comes before longitud, the reverse of the
    ''' Provincia constructor. The many String and Integer parameters can be swapped without a
    ''' compile error; for example, pob4 sits between tipo and is_mappoint while pob5 comes last.
    ''' </summary>
    Public Sub New(idprov As String, nmuni As String, cpost As String, latitud As Double, longitud As Double, ine As String, provincia As String, cp_terr As String, prov_terr As String,
                   idprov_terr As String, tipo As String, pob4 As Integer, is_mappoint As Boolean, pob As Integer, pobh As Integer, pobm As Integer, pobrHabitat As Integer,
                   habitat As String, pob1 As Integer, pob2 As Integer, pob3 As Integer, pob5 As Integer)
        ' Each argument is copied straight to its field with no validation, trimming or null
        ' check.
        _idprov = idprov
        _nmuni = nmuni
        _cpost = cpost
        _latitud = latitud
        _longitud = longitud
        _ine = ine
        _provincia = provincia
        _cp_terr = cp_terr
        _prov_terr = prov_terr
        _idprov_terr = idprov_terr
        _tipo = tipo
        _pob4 = pob4
        _is_mappoint = is_mappoint
        _pob = pob
        _pobh = pobh
        _pobm = pobm
        _pobrHabitat = pobrHabitat
        _habitat = habitat
        _pob1 = pob1
        _pob2 = pob2
        _pob3 = pob3
        _pob5 = pob5
    End Sub

    ''' <summary>
    ''' The pob values are plain Integer fields with no range check, so negative or mutually
    ''' inconsistent values are stored as given.
    ''' </summary>
    Public Property pob5() As Integer
        Get
            Return _pob5
        End Get
        Set(ByVal value As Integer)
            _pob5 = value
        End Set
    End Property
    ''' <summary>
    ''' Dim at class level declares a Private field in Visual Basic, so each underscored field like
    ''' this one can be reached only through its property or the constructor.
    ''' </summary>
    Dim _pob5 As Integer

    Public Property pob4() As Integer
        Get
            Return _pob4
        End Get
        Set(ByVal value As Integer)
            _pob4 = value
        End Set
    End Property
    Dim _pob4 As Integer

    Public Property pob3() As Integer
        Get
            Return _pob3
        End Get
        Set(ByVal value As Integer)
            _pob3 = value
        End Set
    End Property
    Dim _pob3 As Integer

    Public Property pob2() As Integer
        Get
            Return _pob2
        End Get
        Set(ByVal value As Integer)
            _pob2 = value
        End Set
    End Property
    Dim _pob2 As Integer

    Public Property pob1() As Integer
        Get
            Return _pob1
        End Get
        Set(ByVal value As Integer)
            _pob1 = value
        End Set
    End Property
    Dim _pob1 As Integer

    Public Property habitat() As String
        Get
            Return _habitat
        End Get
        Set(ByVal value As String)
            _habitat = value
        End Set
    End Property

    ''' <summary>
    ''' habitat is free text kept apart from the Integer pobrHabitat; neither property reads or
    ''' updates the other, so the caller has to keep them consistent.
    ''' </summary>
    Dim _habitat As String


    Public Property pobrHabitat() As Integer
        Get
            Return _pobrHabitat
        End Get
        Set(ByVal value As Integer)
            _pobrHabitat = value
        End Set
    End Property

    Dim _pobrHabitat As Integer

    Public Property pobm() As Integer
        Get
            Return _pobm
        End Get

        Set(ByVal value As Integer)
            _pobm = value
        End Set

    End Property
    Dim _pobm As Integer

    Public Property pobh() As Integer
        Get
            Return _pobh
        End Get
        Set(ByVal value As Integer)
            _pobh = value
        End Set
    End Property
    Dim _pobh As Integer

    ''' <summary>
    ''' No property recomputes pob from pobh and pobm. After the parameterless constructor, setting
    ''' pobh to 60 and pobm to 40 still leaves pob at 0.
    ''' </summary>
    Public Property pob() As Integer
        Get
            Return _pob
        End Get
        Set(ByVal value As Integer)
            _pob = value
        End Set
    End Property
    Dim _pob As Integer

    ''' <summary>
    ''' Being a Boolean, is_mappoint has no unset state, so a value left by the parameterless
    ''' constructor cannot be told apart from an explicit write of False.
    ''' </summary>
    Public Property is_mappoint() As Boolean
        Get
            Return _is_mappoint
        End Get
        Set(ByVal value As Boolean)
            _is_mappoint = value
        End Set
    End Property
    Dim _is_mappoint As Boolean


    ''' <summary>
    ''' tipo accepts any string, including Nothing or an empty value; no list of allowed values is
    ''' checked here.
    ''' </summary>
    Public Property tipo() As String
        Get
            Return _tipo
        End Get
        Set(ByVal value As String)
            _tipo = value
        End Set
    End Property
    Dim _tipo As String

    ''' <summary>
    ''' idprov_terr, prov_terr and cp_terr are separate fields from the similarly named idprov,
    ''' provinvia and cpost, and a write to one leaves the other unchanged.
    ''' </summary>
    Public Property idprov_terr() As String
        Get
            Return _idprov_terr
        End Get
        Set(ByVal value As String)
            _idprov_terr = value
        End Set
    End Property
    Dim _idprov_terr As String

    Public Property prov_terr() As String
        Get
            Return _prov_terr
        End Get
        Set(ByVal value As String)
            _prov_terr = value
        End Set
    End Property
    Dim _prov_terr As String

    Public Property cp_terr() As String
        Get
            Return _cp_terr
        End Get
        Set(ByVal value As String)
            _cp_terr = value
        End Set
    End Property
    Dim _cp_terr As String

    ''' <summary>
    ''' provinvia reads and writes the same field that the constructor's provincia parameter sets.
    ''' This class has no property named provincia.
    ''' </summary>
    Public Property provinvia() As String
        Get
            Return _provincia
        End Get
        Set(ByVal value As String)
            _provincia = value
        End Set
    End Property
    Dim _provincia As String

    Public Property ine() As String
        Get
            Return _ine
        End Get
        Set(ByVal value As String)
            _ine = value
        End Set
    End Property
    Dim _ine As String

    ''' <summary>
    ''' With no range check on these Doubles, a coordinate outside the usual bounds, such as a
    ''' longitud of 200.0, is stored unchanged. After the parameterless constructor both coordinates
    ''' read 0.
    ''' </summary>
    Public Property longitud() As Double
        Get
            Return _longitud
        End Get
        Set(ByVal value As Double)
            _longitud = value
        End Set
    End Property
    Dim _longitud As Double

    Public Property latitud() As Double
        Get
            Return _latitud
        End Get
        Set(ByVal value As Double)
            _latitud = value
        End Set
    End Property
    Dim _latitud As Double


    Public Property cpost() As String
        Get
            Return _cpost
        End Get
        Set(ByVal value As String)
            _cpost = value
        End Set
    End Property
    Dim _cpost As String

    Public Property nmuni() As String
        Get
            Return _nmuni
        End Get
        Set(ByVal value As String)
            _nmuni = value
        End Set
    End Property
    Dim _nmuni As String

    ''' <summary>
    ''' Because idprov is a String rather than a number, a value such as "08" keeps its leading zero
    ''' and compares as text, so "8" and "08" are different values.
    ''' </summary>
    Public Property idprov() As String
        Get
            Return _idprov
        End Get
        Set(ByVal value As String)
            _idprov = value
        End Set
    End Property
    Dim _idprov As String


End Class
