' Fetches a user's favourite brands from usrMarcasFavoritasOnline, matching user, password,
' product and database taken from the request object; errors are logged by message and rethrown.
Imports PELRAVEL_Base

Public Class MarcasDAO
    Inherits SqlBase
    Dim m_parameters As String() = {"Año", "Mes", "Dia", "Pais"}

    Const SELECT_MARCAS_FAVORITAS As String = "SELECT marcas " &
        " FROM [administracionOnline].[dbo].[usrMarcasFavoritasOnline] " &
        "WHERE IdUser   = @IdUser   AND " &
        "      PassUser = @PassUser AND " &
        "      Product  = @Product  AND " &
        "      BBDD     = @BBDD"

    Public Function getMarcasFavoritasDT(userInfo As DatosUserRequest) As DataTable

        Try
            ' Parameter names and values are paired by position, so the two arrays must keep the
            ' same order.
            Return getDataTable(SELECT_MARCAS_FAVORITAS, {"IdUser", "PassUser", "Product", "BBDD"}, New Object() {userInfo.IdUser, userInfo.PassUser, userInfo.Product, userInfo.Database}, "MarcasFavoritas", True)
        Catch ex As Exception
            LoggerHelper.Error(ex.Message)
            Throw
        End Try

    End Function

End Class
