''' <summary>
''' Holds two plain data carriers that only store values and contain no logic. The first describes
''' one loaded sales file: where and when it was processed, which sale period it covers and whether
''' it was loaded. The second bundles a user's login data, product and database with an update time,
''' a from/to pair and an update text. Callers fill and read the properties directly, and neither
''' class validates or converts anything.
''' </summary>
Public Class BDActualizacionVentas

    Public Property File_ID() As Integer
        Get
            Return _fileID
        End Get

        Set(value As Integer)
            _fileID = value
        End Set
    End Property

    ''' <summary>
    ''' DateTime is a value type, so on an instance that was never set this property reads as
    ''' DateTime.MinValue, not Nothing.
    ''' </summary>
    Public Property Fecha_Procesamiento() As DateTime
        Get
            Return _fechaProcesamiento
        End Get
        Set(value As DateTime)
            _fechaProcesamiento = value
        End Set
    End Property


    Public Property BbDd() As String
        Get
            Return _bbDd
        End Get
        Set(value As String)
            _bbDd = value
        End Set
    End Property

    Public Property Tipo_Venta() As String
        Get
            Return _tipoVenta
        End Get
        Set(value As String)
            _tipoVenta = value
        End Set
    End Property

    Public Property Fichero() As String
        Get
            Return _fichero
        End Get
        Set(value As String)
            _fichero = value
        End Set
    End Property

    Public Property Año_Venta() As Integer
        Get
            Return _anoVenta
        End Get
        Set(value As Integer)
            _anoVenta = value
        End Set
    End Property

    Public Property Mes_Venta() As Integer
        Get
            Return _mesVenta
        End Get
        Set(value As Integer)
            _mesVenta = value
        End Set
    End Property

    Public Property Cargado() As Boolean
        Get
            Return _cargado
        End Get
        Set(value As Boolean)
            _cargado = value
        End Set
    End Property

#Region "Variables"
    ''' <summary>
    ''' These are the backing fields for the explicit properties above. The integers start at 0, the
    ''' flag at False and the strings at Nothing until a setter runs.
    ''' </summary>
    Private _fileID As Integer
    Private _fechaProcesamiento As DateTime
    Private _bbDd As String
    Private _tipoVenta As String
    Private _fichero As String
    Private _anoVenta As Integer
    Private _mesVenta As Integer
    Private _cargado As Boolean
#End Region

End Class


Public Class BDActualizacion

    Public Property IdUser As String

    Public Property PassUser As String

    Public Property Product As String

    Public Property BbDd As String

    Public Property Hora_Actualizacion As DateTime

    ''' <summary>
    ''' The from/to range is kept as text, and this class does no parsing or format check on it.
    ''' </summary>
    Public Property Fecha_DESDE As String

    Public Property Fecha_HASTA As String

    Public Property txtActualizacion As String
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Chains to the empty constructor, then copies each argument into the property with the same
    ''' name. Seven of the eight parameters are strings, so two swapped arguments still compile.
    ''' </summary>
    Public Sub New(ByVal idUser As String, ByVal passUser As String, ByVal product As String, ByVal bbDd As String, ByVal hora_Actualizacion As DateTime, ByVal fecha_DESDE As String, ByVal fecha_HASTA As String, ByVal txtActualizacion As String)
        Me.New()
        Me.IdUser = idUser
        Me.PassUser = passUser
        Me.Product = product
        Me.BbDd = bbDd
        Me.Hora_Actualizacion = hora_Actualizacion
        Me.Fecha_DESDE = fecha_DESDE
        Me.Fecha_HASTA = fecha_HASTA
        Me.txtActualizacion = txtActualizacion
    End Sub
End Class
