' Reads per-product status flags from the estadoBD table. Each function runs one parameterised
' lookup by product and returns that row's flag column as a string. Both handle failure the same
' way: when the product has no row or any error occurs, they log it and return an empty string.
' Callers therefore cannot tell a missing product apart from a failed query.
Imports PELRAVEL_Base

Friend Class EstadoBDDAO
    Inherits SqlBase
    Const SELECT_ACTUALIZANDO_PRODUCTO As String = "SELECT Actualizando
                                                            FROM [administracionOnline].[dbo].[estadoBD]
                                                            where Product=@Product"

    Const SELECT_ACTUALIZANDO_PREV_PRODUCTO As String = "SELECT ActualizandoPrev
                                                            FROM [administracionOnline].[dbo].[estadoBD]
                                                            where Product=@Product"

#Region "metodos"

    Public Function estaActualizandoProducto(ByVal producto As String) As String
        Dim fallo As String = ""
        Try
            Dim dt = getDataSet(SELECT_ACTUALIZANDO_PRODUCTO, {"Product"}, {producto})

            If dt Is Nothing OrElse dt.Tables.Count = 0 OrElse dt.Tables(0).Rows.Count = 0 Then
                LoggerHelper.[Error]("Producto no existente: " + producto)
                Return fallo
            End If

            ' Only the first matching row is read. The column value is converted to String
            ' implicitly, so a DBNull there throws, lands in the Catch and also yields "".
            Return dt.Tables(0).Rows(0)("Actualizando")
        Catch ex As Exception
            LoggerHelper.[Error](ex.Message, ex)
            Return fallo
        End Try
    End Function

    Public Function estaActualizandoProductoPrev(ByVal producto As String) As String
        Dim fallo As String = ""
        Try
            Dim dt = getDataSet(SELECT_ACTUALIZANDO_PREV_PRODUCTO, {"Product"}, {producto})

            If dt Is Nothing OrElse dt.Tables.Count = 0 OrElse dt.Tables(0).Rows.Count = 0 Then
                LoggerHelper.[Error]("Producto no existente: " + producto)
                Return fallo
            End If

            Return dt.Tables(0).Rows(0)("ActualizandoPrev")
        Catch ex As Exception
            LoggerHelper.[Error](ex.Message, ex)
            Return fallo
        End Try
    End Function

#End Region

End Class
