''' <summary>
''' Groups fourteen coverage-related settings into one object with no initializers or reset method.
''' Each string starts as Nothing rather than empty, mostrarFiltros starts False and radio starts at
''' 0.
''' </summary>
Public Class VariablesCobertura
    Public Property mapa As String
    Public Property strDesde As String
    Public Property strHasta As String
    Public Property strToday As String
    Public Property myTable As String
    Public Property idProv As String
    Public Property idRed As String
    Public Property mercado As String
    Public Property canal As String
    Public Property combustible As String
    Public Property mostrarFiltros As Boolean
    Public Property instalacion As String
    Public Property radio As Integer
    Public Property territorio As String
End Class
