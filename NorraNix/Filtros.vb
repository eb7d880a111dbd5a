''' <summary>
''' Name and value pair, both strings, with no checks.
''' </summary>
Public Class Filtros
    Public Property Nombre As String
    Public Property Valor As String
End Class
