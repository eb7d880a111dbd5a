Imports System.Runtime.CompilerServices

Friend Class MapaManagerHelper
    ''' <summary>
    ''' Returns the keys in campoClave found on more than one row, e.g. keys 1, 1, 2 give [1]. With
    ''' no duplicates the list is empty. The column type must match T or Field throws.
    ''' </summary>
    Public Shared Function ObtenerClavesDuplicadas(Of T)(campoClave As String, tablaDatos As DataTable) As List(Of T)
        Dim registrosDuplicados As List(Of T) = Nothing
        Try
            'Procedemos a buscar los registros duplicados
            Dim tablaDuplicados = From fila In tablaDatos
                                  Group fila By Clave = fila.Field(Of T)(campoClave) Into IdGroup = Group
                                  Select Clave, Count = IdGroup.Count

            'Si la tabla de duplicados tiene filas, devolvemos la lista de claves duplicadas
            registrosDuplicados = tablaDuplicados.Where(Function(fila) fila.Count > 1).Select(Function(fila) fila.Clave).ToList

        Catch ex As Exception
            Throw
        End Try

        Return registrosDuplicados
    End Function

    ''' <summary>
    ''' Keeps keys seen at least ocurrencias times: keys 1, 1, 1, 2, 2 with ocurrencias 3 give [1].
    ''' A value of 1 or less returns every distinct key.
    ''' </summary>
    Public Shared Function ObtenerClavesDuplicadasPorX(Of T)(campoClave As String, tablaDatos As DataTable, ocurrencias As Integer) As List(Of T)
        Dim registrosDuplicados As List(Of T) = Nothing
        Try
            'Procedemos a buscar los registros duplicados
            Dim tablaDuplicados = From fila In tablaDatos
                                  Group fila By Clave = fila.Field(Of T)(campoClave) Into IdGroup = Group
                                  Select Clave, Count = IdGroup.Count

            'Si la tabla de duplicados tiene filas, devolvemos la lista de claves duplicadas
            registrosDuplicados = tablaDuplicados.Where(Function(fila) fila.Count >= ocurrencias).Select(Function(fila) fila.Clave).ToList

        Catch ex As Exception
            Throw
        End Try

        Return registrosDuplicados
    End Function

End Class
