''' <summary>
''' Stores and reads one brand-list record per user. Saving runs a delete then an insert in one
''' batch, so the table keeps at most a single row for each IdUser. Reading splits the stored
''' comma-joined list back into a List and returns an empty model when nothing was saved.
''' </summary>
Public Class usrLiderProvincialMarcas_DAO
    Inherits SqlBase

    Private Const GUARDARMARCASPORUSUARIO As String = "
            DELETE FROM administracionOnline.dbo.usr_liderProvincialMarcas
            WHERE IdUser = @IdUser

            INSERT INTO administracionOnline.dbo.usr_liderProvincialMarcas
            (IdUser,
             listaMarcas,
             marcaCuotaMapa
            )
            VALUES
            (@IdUser,
             @listaMarcas,
             @marcaCuotaMarca
            )"

    Private Const SELECTMARCASPORUSUARIO As String = "
            SELECT IdUser,
                   listaMarcas,
                   marcaCuotaMapa
            FROM administracionOnline.dbo.usr_liderProvincialMarcas
            WHERE IdUser = @IdUser"

    Friend Function guardarMarcasUsuario(o_liderProvincialMarcas As LiderProvincialMarcas_Model) As Integer
        Try
            ' The key stored is not IdUnico itself but its third dash-separated part.
            Dim IdUnico As String = getIdUserFrom_liderProvincialMarcas(o_liderProvincialMarcas)
            ' Brands are joined with commas, e.g. A and B become A,B; a brand containing a comma
            ' would split into two when read back.
            Dim listaMarcas As String = String.Join(",", o_liderProvincialMarcas.ListaMarcas)
            Dim marcaCuotaMarca As String = o_liderProvincialMarcas.MarcaCuotaMapa
            Return executeNonQuery(GUARDARMARCASPORUSUARIO, {"IdUser",
                                                             "listaMarcas",
                                                             "marcaCuotaMarca"}, {IdUnico,
                                                                                  listaMarcas,
                                                                                  marcaCuotaMarca})
        Catch ex As Exception
            Throw
        End Try
    End Function

    Friend Function selectMarcasUsuario(IdUser As String) As LiderProvincialMarcas_Model
        Try
            Dim dt = getDataTable(SELECTMARCASPORUSUARIO, {"IdUser"}, {IdUser})
            ' No saved row gives an empty list and no MarcaCuotaMapa, so callers get an object
            ' rather than Nothing.
            If dt.Rows.Count = 0 Then Return New LiderProvincialMarcas_Model With {.ListaMarcas = New List(Of String)}

            Dim listaMarcas As New List(Of String)
            listaMarcas.AddRange(dt.Rows(0).Item("listaMarcas").ToString().Split(","))

            Return New LiderProvincialMarcas_Model With {.ListaMarcas = listaMarcas,
                                                         .MarcaCuotaMapa = dt.Rows(0).Item("marcaCuotaMapa")}

        Catch ex As Exception
            Throw
        End Try
    End Function

    Private Function getIdUserFrom_liderProvincialMarcas(o_liderProvincialMarcas As LiderProvincialMarcas_Model) As String
        Try
            ' E.g. x-y-z yields z; with fewer than three parts the index is out of range and the
            ' exception is rethrown.
            Return o_liderProvincialMarcas.IdUnico.Split("-")(2)
        Catch ex As Exception
            Throw
        End Try
    End Function


End Class
