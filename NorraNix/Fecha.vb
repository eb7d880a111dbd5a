''' <summary>
''' Holds a date and its year, month and day parts as strings.
''' </summary>
Public Class Fecha
    Public Property strDate As String
    Public Property strAnio As String
    Public Property strMes As String
    Public Property strDia As String
    Public Property strString As String
End Class
