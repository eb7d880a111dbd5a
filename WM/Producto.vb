''' <summary>
''' Holds one vehicle product record as plain fields, each with a matching read-write property.
''' Nothing is validated or computed, so values are kept exactly as set. The parameterless
''' constructor leaves strings as Nothing and numbers as zero, for callers that fill properties one
''' by one. The full constructor sets all twenty-three fields at once.
''' </summary>
Public Class Producto
    Private _pricarid As String
    Private _marca As String
    Private _modelo As String
    Private _version As String
    ''' <summary>
    ''' Backs the property modelyear. The field keeps its own spelling, so a search by field name
    ''' must use _modelyerar.
    ''' </summary>
    Private _modelyerar As Int16
    ''' <summary>
    ''' Int16 fields hold -32768 to 32767. Assigning a larger number, for example 40000 from an
    ''' Integer, raises an OverflowException in the conversion.
    ''' </summary>
    Private _cc As Int16
    Private _cv As Int16
    Private _numcil As Int16
    Private _fuel As String
    Private _traccion As String
    Private _bodytype As String
    Private _nptas As Int16
    Private _cambio As String
    ''' <summary>
    ''' Price values are Double, so they carry binary floating-point rounding.
    ''' MatrixManager.UpdateMatrixPrices, by contrast, takes its price as Decimal.
    ''' </summary>
    Private _precio As Double
    ''' <summary>
    ''' promocion and equipa share precio's Double type, and the class never combines the three into
    ''' a total.
    ''' </summary>
    Private _promocion As Double
    Private _equipa As Double
    ''' <summary>
    ''' This is the only Int64 field. pma below is a 32-bit Integer, and the other whole-number
    ''' fields are Int16.
    ''' </summary>
    Private _peso As Int64
    Private _serieanio As Int16
    ''' <summary>
    ''' Unlike serieanio, this field is a String, so no numeric range is enforced on it.
    ''' </summary>
    Private _seriemes As String
    Private _emisiones As Int16
    Private _acabado As String
    Private _batalla As Int16
    Private _pma As Integer

    Public Sub New()
    End Sub

    ''' <summary>
    ''' The positional order differs from the field order: batalla comes right after nptas and
    ''' before cambio, and pma comes last. Callers must match this signature, not the field list.
    ''' </summary>
    Public Sub New(ByVal pricarid As String, ByVal marca As String, ByVal modelo As String, ByVal version As String, ByVal modelyerar As Int16, ByVal cc As Int16, ByVal cv As Int16, ByVal numcil As Int16, ByVal fuel As String, ByVal traccion As String, ByVal bodytype As String, ByVal nptas As Int16, ByVal batalla As Int16, ByVal cambio As String, ByVal precio As Double, ByVal promocion As Double, ByVal equipa As Double, ByVal peso As Int64, ByVal serieanio As Int16, ByVal seriemes As String, ByVal emisiones As Int16, ByVal acabado As String, ByVal pma As Integer)
        _pricarid = pricarid
        _marca = marca
        _modelo = modelo
        _version = version
        _modelyerar = modelyerar
        _cc = cc
        _cv = cv
        _numcil = numcil
        _fuel = fuel
        _traccion = traccion
        _bodytype = bodytype
        _nptas = nptas
        _batalla = batalla
        _cambio = cambio
        _precio = precio
        _promocion = promocion
        _equipa = equipa
        _peso = peso
        _serieanio = serieanio
        _seriemes = seriemes
        _emisiones = emisiones
        _acabado = acabado
        _pma = pma
    End Sub

    Public Property pma() As Integer
        Get
            Return _pma
        End Get
        Set(ByVal Value As Integer)
            _pma = Value
        End Set
    End Property


    Public Property batalla() As Int16
        Get
            Return _batalla
        End Get
        Set(ByVal Value As Int16)
            _batalla = Value
        End Set
    End Property

    Public Property acabado() As String
        Get
            Return _acabado
        End Get
        Set(ByVal Value As String)
            _acabado = Value
        End Set
    End Property

    Public Property emisiones() As Int16
        Get
            Return _emisiones
        End Get
        Set(ByVal Value As Int16)
            _emisiones = Value
        End Set
    End Property

    Public Property seriemes() As String
        Get
            Return _seriemes
        End Get
        Set(ByVal Value As String)
            _seriemes = Value
        End Set
    End Property

    Public Property serieanio() As Int16
        Get
            Return _serieanio
        End Get
        Set(ByVal Value As Int16)
            _serieanio = Value
        End Set
    End Property

    Public Property peso() As Int64
        Get
            Return _peso
        End Get
        Set(ByVal Value As Int64)
            _peso = Value
        End Set
    End Property

    Public Property equipa() As Double
        Get
            Return _equipa
        End Get
        Set(ByVal Value As Double)
            _equipa = Value
        End Set
    End Property


    Public Property promocion() As Double
        Get
            Return _promocion
        End Get
        Set(ByVal Value As Double)
            _promocion = Value
        End Set
    End Property

    Public Property precio() As Double
        Get
            Return _precio
        End Get
        Set(ByVal Value As Double)
            _precio = Value
        End Set
    End Property

    Public Property cambio() As String
        Get
            Return _cambio
        End Get
        Set(ByVal Value As String)
            _cambio = Value
        End Set
    End Property

    Public Property nptas() As Int16
        Get
            Return _nptas
        End Get
        Set(ByVal Value As Int16)
            _nptas = Value
        End Set
    End Property

    Public Property bodytype() As String
        Get
            Return _bodytype
        End Get
        Set(ByVal Value As String)
            _bodytype = Value
        End Set
    End Property

    Public Property traccion() As String
        Get
            Return _traccion
        End Get
        Set(ByVal Value As String)
            _traccion = Value
        End Set
    End Property

    Public Property fuel() As String
        Get
            Return _fuel
        End Get
        Set(ByVal Value As String)
            _fuel = Value
        End Set
    End Property

    Public Property numcil() As Int16
        Get
            Return _numcil
        End Get
        Set(ByVal Value As Int16)
            _numcil = Value
        End Set
    End Property

    Public Property cv() As Int16
        Get
            Return _cv
        End Get
        Set(ByVal Value As Int16)
            _cv = Value
        End Set
    End Property

    Public Property cc() As Int16
        Get
            Return _cc
        End Get
        Set(ByVal Value As Int16)
            _cc = Value
        End Set
    End Property

    ''' <summary>
    ''' The property is named modelyear while the constructor parameter is modelyerar; both refer to
    ''' the same field.
    ''' </summary>
    Public Property modelyear() As Int16
        Get
            Return _modelyerar
        End Get
        Set(ByVal Value As Int16)
            _modelyerar = Value
        End Set
    End Property

    ''' <summary>
    ''' The property is spelled veersion, not version, so code that binds by name, such as data
    ''' binding or reflection, must use this spelling.
    ''' </summary>
    Public Property veersion() As String
        Get
            Return _version
        End Get
        Set(ByVal Value As String)
            _version = Value
        End Set
    End Property

    Public Property modelo() As String
        Get
            Return _modelo
        End Get
        Set(ByVal Value As String)
            _modelo = Value
        End Set
    End Property

    Public Property marca() As String
        Get
            Return _marca
        End Get
        Set(ByVal Value As String)
            _marca = Value
        End Set
    End Property

    ''' <summary>
    ''' Kept as a String, so leading zeros or letters in the value survive unchanged.
    ''' </summary>
    Public Property pricarid() As String
        Get
            Return _pricarid
        End Get
        Set(ByVal Value As String)
            _pricarid = Value
        End Set
    End Property

End Class
