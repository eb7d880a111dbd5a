''' <summary>
''' Bundles fourteen settings for one request: a map value, three date strings, a table name,
''' identifiers, filter values, a Boolean MostrarFiltros and an Integer Radio. Every value is stored
''' as given, with no parsing or checking of formats.
''' </summary>
Public Class ModelCobertura
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Arguments are positional and mostly strings, so swapping two adjacent ones, such as strDesde
    ''' and strHasta, compiles and passes silently.
    ''' </summary>
    Public Sub New(mapa As String, strDesde As String, strHasta As String, strToday As String, myTable As String, idProv As String, idRed As String, mercado As String, canal As String, combustible As String, mostrarFiltros As Boolean, instalacion As String, radio As Integer, territorio As String)
        Me.Mapa = mapa
        Me.StrDesde = strDesde
        Me.StrHasta = strHasta
        Me.StrToday = strToday
        Me.MyTable = myTable
        Me.IdProv = idProv
        Me.IdRed = idRed
        Me.Mercado = mercado
        Me.Canal = canal
        Me.Combustible = combustible
        Me.MostrarFiltros = mostrarFiltros
        Me.Instalacion = instalacion
        ' Radio is a value type, so after the empty constructor it is 0, not Nothing.
        Me.Radio = radio
        Me.Territorio = territorio
    End Sub

    Public Property Mapa As String
    Public Property StrDesde As String
    Public Property StrHasta As String
    Public Property StrToday As String
    Public Property MyTable As String
    Public Property IdProv As String
    Public Property IdRed As String
    Public Property Mercado As String
    Public Property Canal As String
    Public Property Combustible As String
    ''' <summary>
    ''' Defaults to False when the empty constructor is used.
    ''' </summary>
    Public Property MostrarFiltros As Boolean
    Public Property Instalacion As String
    Public Property Radio As Integer
    Public Property Territorio As String
End Class
