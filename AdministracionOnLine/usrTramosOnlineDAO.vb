''' <summary>
''' Reads only the Sel column from usrTramosOnline for a user, product, database and tipo, returning
''' the matching rows as a DataTable and rethrowing any failure.
''' </summary>
Public Class usrTramosOnlineDAO
    Inherits SqlBase

    Private Const TRAMOSUSUARIO As String = "
            Select sel from administracionOnline.dbo.usrTramosOnline 
                    where iduser = @idUser
                        and product = @product
                        and bbdd = @dataBase 
                        and tipo = @tipoTramo"

    Friend Function getTramosUsuario(idUser As String, product As String, dataBase As String, tipoTramo As String) As DataTable
        Try
            Dim sql As String
            sql = TRAMOSUSUARIO
            ' All four filters must match; an empty result table means no rows.
            Return getDataTable(sql, {"idUser", "product", "dataBase", "tipoTramo"}, {idUser, product, dataBase, tipoTramo})
        Catch ex As Exception
            Throw
        End Try
    End Function

End Class
