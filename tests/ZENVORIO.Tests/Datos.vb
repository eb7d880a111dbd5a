''' <summary>The rows each test inserts, written straight to the SQL Server stand-in (bash run.sh services).</summary>
Friend Class Datos
    Inherits PELRAVEL_Base.SqlBase

    Friend Shared ReadOnly Sql As New Datos()

    Friend Sub Run(sql As String, ParamArray valores() As Object)
        Dim nombres(valores.Length - 1) As String
        For i As Integer = 0 To valores.Length - 1
            nombres(i) = "p" & i
        Next
        executeNonQuery(sql, nombres, valores)
    End Sub

    Friend Function Tabla(sql As String, ParamArray valores() As Object) As DataTable
        Dim nombres(valores.Length - 1) As String
        For i As Integer = 0 To valores.Length - 1
            nombres(i) = "p" & i
        Next
        Return getDataTable(sql, nombres, valores)
    End Function

    ''' <summary>A name no other run has used, so each test's rows stay apart.</summary>
    Friend Shared Function Unico(prefijo As String) As String
        Return prefijo & Guid.NewGuid().ToString("N").Substring(0, 8)
    End Function
End Class
