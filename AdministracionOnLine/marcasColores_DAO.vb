''' <summary>
''' Keeps the MarcasColores table stocked with an RGB color per brand. insertNuevasMarcasDefault
''' adds a '#Default#' row with random components for each brand that appears in either datos table
''' and lacks one. insertarNuevasMarcasUsuario copies to a given user each '#Default#' row that user
''' lacks. A new brand therefore reaches a user only after the default insert has run for it.
''' </summary>
Public Class marcasColores_DAO
    Inherits SqlBase

    ''' <summary>
    ''' WHERE mc.marca IS NULL keeps only brands without a default row, so mc.Red/Green/Blue are
    ''' NULL there and ISNULL always takes the random branch. That branch is a NEWID-derived value
    ''' modulo 1000, such as 500, scaled as 254*500/1000 = 127. UNION merges the two brand lists so
    ''' each brand is inserted once.
    ''' </summary>
    Private Const INSERTAR_NUEVAS_MARCAS_DEFAULT As String = "
            INSERT INTO [administracionOnline].dbo.MarcasColores
            (IdUser,
             Marca,
             Red,
             Green,
             Blue
            )
                   SELECT '#Default#' AS IdUser,
                          c.Marca,
                          ISNULL(mc.Red, ROUND(254 * (ABS(CAST(NEWID() AS BINARY(6)) % 1000)) / 1000, 0)) AS Red,
                          ISNULL(mc.Green, ROUND(254 * (ABS(CAST(NEWID() AS BINARY(6)) % 1000)) / 1000, 0)) AS Green,
                          ISNULL(mc.Blue, ROUND(254 * (ABS(CAST(NEWID() AS BINARY(6)) % 1000)) / 1000, 0)) AS Blue
                   FROM
                   (
                       SELECT *
                       FROM [administracionOnline].dbo.MarcasColores mc
                       WHERE mc.IdUser = '#Default#'
                   ) mc
                   RIGHT JOIN
                   (
                       SELECT DISTINCT
                              marca
                       FROM [galvalia_2012].dbo.datos
                       UNION
                       SELECT DISTINCT
                              marca
                       FROM [2wm_2012].dbo.datos
                   ) c ON mc.Marca = c.MARCA
                   WHERE mc.marca IS NULL"

    ''' <summary>
    ''' Default rows are first copied into the temp table #mcd. The LEFT JOIN with WHERE mcu.Marca
    ''' IS NULL then inserts only brands the user lacks, so rerunning adds nothing already present.
    ''' #mcd is dropped at the end.
    ''' </summary>
    Private Const INSERTAR_NUEVAS_MARCAS_USUARIO As String = "
            SELECT *
            INTO #mcd
            FROM administracionOnline.dbo.marcasColores mc
            WHERE IdUser = '#Default#'

            INSERT INTO [administracionOnline].dbo.MarcasColores
            (IdUser,
             Marca,
             Red,
             Green,
             Blue
            )
                   SELECT @IdUser AS IdUser,
                          mcd.Marca,
                          mcd.Red,
                          mcd.Green,
                          mcd.Blue
                   FROM #mcd mcd
                        LEFT JOIN
                   (
                       SELECT *
                       FROM administracionOnline.dbo.MarcasColores mc
                       WHERE IdUser = @IdUser
                   ) mcu ON mcd.Marca = mcu.Marca
                   WHERE mcu.Marca IS NULL

            DROP TABLE #mcd"

    Friend Function insertNuevasMarcasDefault() As Integer
        Try
            Return ExecuteScalar(INSERTAR_NUEVAS_MARCAS_DEFAULT)
        Catch ex As Exception
            Throw
        End Try
    End Function

    Friend Function insertarNuevasMarcasUsuario(ByVal idUser As String) As Integer
        Try
            Return ExecuteScalar(INSERTAR_NUEVAS_MARCAS_USUARIO, {"IdUser"}, New Object() {idUser})
        Catch ex As Exception
            Throw
        End Try
    End Function


End Class
