''' <summary>
''' Reads a user's brand groups for a product and database, either all of them or one named group,
''' and turns a group's stored Sel fragments into a SQL select expression.
''' </summary>
Public Class usrGruposMarcasOnlineDAO
    Inherits SqlBase

    Private Const GRUPOMARCASDELUSUARIO As String = "
        SELECT * FROM administracionOnline.dbo.usrGruposmarcasOnline WHERE 
                    IdUser=@idUser and 
                    Product=@product and 
                    BbDd=@dataBase "
    Friend Function getGrupoMarcas(idUser As String, product As String, dataBase As String, grupo As String) As DataTable
        Try
            Dim sql As String
            sql = GRUPOMARCASDELUSUARIO
            ' An empty grupo, or Nothing, which VB compares equal to the empty string, returns
            ' every group for the user.
            If grupo <> "" Then
                sql = sql & " and NOMBREGRUPO=@grupo"
                Return getDataTable(sql, {"idUser", "product", "dataBase", "grupo"}, {idUser, product, dataBase, grupo})
            End If
            Return getDataTable(sql, {"idUser", "product", "dataBase"}, {idUser, product, dataBase})

        Catch ex As Exception
            Throw
        End Try
    End Function
    Friend Function getSelectGrupoMarcas(idUser As String, product As String, dataBase As String, grupo As String, isMarca As Boolean) As String
        Try
            Dim sql As String
            sql = GRUPOMARCASDELUSUARIO
            sql = sql & " and NOMBREGRUPO=@grupo"
            Dim dt As DataTable
            dt = getDataTable(sql, {"idUser", "product", "dataBase", "grupo"}, {idUser, product, dataBase, grupo})

            Dim sel As String = ""
            If dt.Rows.Count > 0 Then
                For k = 0 To dt.Rows.Count - 1
                    ' Double quotes in stored fragments become single quotes so they act as SQL
                    ' string literals; fragments are joined with spaces.
                    sel = sel & " " & Replace(dt.Rows(k).Item("Sel"), """", "'")
                Next
            End If
            If Trim(sel) = "" Then
                sel = " SUBGRUPOSMARCA='RESTO MARCAS' "
            Else
                ' E.g. fragments X and Y give SUBGRUPOSMARCA=CASE  X Y ELSE 'RESTO MARCAS' END;
                ' with no rows every brand lands in RESTO MARCAS.
                sel = " SUBGRUPOSMARCA=CASE " & sel & " ELSE 'RESTO MARCAS' END "
            End If
            If isMarca = False Then
                sel &= ",marca "
            End If
            Return sel
        Catch ex As Exception
            Throw
        End Try
    End Function

End Class
