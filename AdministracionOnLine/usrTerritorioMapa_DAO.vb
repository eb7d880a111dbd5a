''' <summary>
''' Deletes a user's stored map territories for one product, matching both PRODUCTO and IDUNICO, and
''' returns whatever count executeNonQuery reports; failures are rethrown.
''' </summary>
Public Class usrTerritorioMapa_DAO
    Inherits SqlBase

    Private Const DELETETERRITORIOMAPAUSUARIO As String = "
            delete from administracionOnline.dbo.usrTerritorioMapa 
                where PRODUCTO=@product AND  IDUNICO=@idUnico"

    Friend Function deleteTerritorioMapa_Usuario(product As String, idUnico As String) As Integer
        Try
            Return Me.executeNonQuery(DELETETERRITORIOMAPAUSUARIO, {"product", "idUnico"}, {product, idUnico})
        Catch ex As Exception
            Throw
        End Try
    End Function

End Class
