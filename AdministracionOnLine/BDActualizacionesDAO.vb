Imports System.Globalization
Imports PELRAVEL_Base

''' <summary>
''' Data access for the BDactualizaciones log and the estadoBD status table in administracionOnline,
''' plus two date checks. Every query runs through the SqlBase helpers getDataTable, getDataSet,
''' getDataRow and executeNonQuery.
''' </summary>
Friend Class BDActualizacionesDAO
    Inherits SqlBase

#Region "CONSTANTES"
    Private Const SELECT_ULTIMA_ACTUALIZACION_PRODUCTO As String = "select TOP 1 [IdUser]
                                                                          ,[PassUser]
                                                                          ,[Product]
                                                                          ,[BbDd]
                                                                          ,[Hora_Actualizacion]
                                                                          ,[Fecha_DESDE]
                                                                          ,[Fecha_HASTA]
                                                                          ,[txtActualizacion]
                            FROM administracionOnline.dbo.BDactualizaciones b @withnolock
                            where Product=@Product  ORDER BY Hora_Actualizacion desc "

    ''' <summary>
    ''' An aggregate with no GROUP BY still returns one row when no record matches the product, with
    ''' a NULL fecha in that case.
    ''' </summary>
    Private Const SELECT_DIADATOS_PRODUCTO As String = "select MAX(fecha_Hasta) fecha
                            FROM administracionOnline.dbo.BDactualizaciones @withnolock
                            where Product=@Product"

    Private Const SELECT_MAX_FECHA_ACTUALIZACION_PRODUCTO As String = "select MAX(hora_actualizacion) fecha
                            FROM administracionOnline.dbo.BDactualizaciones b @withnolock
                            where Product=@Product"

    Private Const INSERT As String = "INSERT INTO administracionOnline.[dbo].[BDactualizaciones]
                                           ([IdUser]
                                           ,[PassUser]
                                           ,[Product]
                                           ,[BbDd]
                                           ,[Hora_Actualizacion]
                                           ,[Fecha_DESDE]
                                           ,[Fecha_HASTA]
                                           ,[txtActualizacion])
                                     VALUES
                                           (@idUser
                                           ,@passUser
                                           ,@product
                                           ,@bbdd
                                           ,@horaActualizacion
                                           ,@fechaDesde
                                           ,@fechaHasta
                                           ,@txtActualizacion)"

    ''' <summary>
    ''' Keyed by database name. SELECT_UPDATING_PRV differs only in reading ActualizandoPrev instead
    ''' of Actualizando.
    ''' </summary>
    Private Const SELECT_UPDATING As String = "select Actualizando
                            FROM administracionOnline.dbo.estadoBD b @withnolock
                            where BbDd=@BbDd"

    Private Const SELECT_UPDATING_PRV As String = "select ActualizandoPrev 
                            FROM administracionOnline.dbo.estadoBD b @withnolock
                            where BbDd=@BbDd"
#End Region

    ''' <summary>
    ''' Returns the newest log row for the product, mapped onto BDActualizacion, or Nothing when the
    ''' product has no rows. Database errors are rethrown unchanged.
    ''' </summary>
    Public Function UltimaActualizacionProducto(producto As String, Optional nolock As Boolean = False) As BDActualizacion
        Dim noLockString As String = Nothing
        If nolock Then
            noLockString = " WITH (NOLOCK) "
        Else
            noLockString = ""
        End If


        Try
            Dim dt As DataTable = getDataTable(SELECT_ULTIMA_ACTUALIZACION_PRODUCTO.Replace("@withnolock", noLockString), {"Product"}, {producto})

            If (dt.Rows.Count() = 0) Then
                Return Nothing
            Else
                ' Only the first converted item is taken, and the query already limits the result
                ' to a single row.
                Return ConvertidoresDatatable.dataTableToListOfCustomType(Of BDActualizacion)(dt)(0)
            End If

        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Selecciona la fecha de los datos actualizados en la base de datos (campo fecha_Hasta)
    ''' </summary>
    Public Function selectFechaDatos(producto As String, Optional nolock As Boolean = False) As Date
        Dim f As New Date?
        Dim noLockString As String = Nothing
        If nolock Then
            noLockString = " WITH (NOLOCK) "
        Else
            noLockString = ""
        End If


        Try
            Dim ds As DataSet = getDataSet(SELECT_DIADATOS_PRODUCTO.Replace("@withnolock", noLockString), {"Product"}, {producto})

            If (ds IsNot Nothing AndAlso ds.Tables.Count() > 0 AndAlso ds.Tables(0).Rows.Count() > 0) Then
                Try
                    ' f is set to the current time before the cast. If the cast fails, for example
                    ' on the NULL that MAX gives when the product has no rows, the inner catch
                    ' returns the current time rather than an empty value.
                    f = New Date?(System.DateTime.Now)
                    f = CDate(ds.Tables(0).Rows(0)("fecha"))
                Catch ex As Exception
                    Return f.Value
                End Try
                Return f.Value
            Else
                ' MinValue is returned only when the DataSet has no table or the table has no row.
                Return System.DateTime.MinValue
            End If

        Catch ex As Exception
            Return f.Value
        End Try
    End Function

    ''' <summary>
    ''' No return type is declared, so the result is typed Object. It is the raw fecha cell assigned
    ''' into a nullable date, or Nothing.
    ''' </summary>
    Public Function selectMaxFechaActualizacion(producto As String, Optional nolock As Boolean = False)
        Dim f As New Date?
        Dim noLockString As String = Nothing
        If nolock Then
            noLockString = " WITH (NOLOCK) "
        Else
            noLockString = ""
        End If


        Try
            Dim ds As DataSet = getDataSet(SELECT_MAX_FECHA_ACTUALIZACION_PRODUCTO.Replace("@withnolock", noLockString), {"Product"}, {producto})

            If (Not (ds Is Nothing AndAlso ds.Tables.Count() > 0 AndAlso ds.Tables(0).Rows.Count() > 0)) Then
                Try
                    f = ds.Tables(0).Rows(0)("fecha")
                Catch ex As Exception
                    Return f
                End Try
                Return f
            Else
                Return Nothing
            End If

        Catch ex As Exception
            Return f
        End Try
    End Function

    ''' <summary>
    ''' Adds one row to the update log and returns True only when exactly one row is affected.
    ''' </summary>
    Friend Function insertarRegistro(idUser As String,
                           passUser As String,
                           producto As String,
                           bbdd As String,
                           horaActualizacion As Date,
                           fechaDesde As Date,
                           fechaHasta As Date,
                           txtActualizacion As String) As Boolean


        ' Dates are sent as text. The update time keeps milliseconds as yyyy-MM-dd HH:mm:ss.fff,
        ' while fechaDesde and fechaHasta keep only yyyy-MM-dd, so any time of day on them is
        ' dropped.
        If (executeNonQuery(INSERT, {"idUser", "passUser", "product", "bbdd", "horaActualizacion", "fechaDesde", "fechaHasta", "txtActualizacion"},
                           {idUser, passUser, producto, bbdd, horaActualizacion.ToString("yyyy-MM-dd HH:mm:ss.fff"), fechaDesde.ToString("yyyy-MM-dd"), fechaHasta.ToString("yyyy-MM-dd"), txtActualizacion}) = 1) Then
            Return True
        Else
            Return False
        End If

    End Function

    Friend Function selectUpdating(BbDd As String, Optional nolock As Boolean = False) As String
        Dim noLockString As String = Nothing
        If nolock Then
            noLockString = " WITH (NOLOCK) "
        Else
            noLockString = ""
        End If

        ' Reads the first column of the single row returned and gives it back as text, so callers
        ' compare strings rather than booleans.
        Return getDataRow(SELECT_UPDATING.Replace("@withnolock", noLockString), {"BbDd"}, {BbDd}).ItemArray(0).ToString

    End Function

    Friend Function selectUpdatingPrv(BbDd As String, Optional nolock As Boolean = False) As String
        Dim noLockString As String = Nothing
        If nolock Then
            noLockString = " WITH (NOLOCK) "
        Else
            noLockString = ""
        End If

        ' Same pattern as selectUpdating, but for the ActualizandoPrev column.
        Return getDataRow(SELECT_UPDATING_PRV.Replace("@withnolock", noLockString), {"BbDd"}, {BbDd}).ItemArray(0).ToString

    End Function

#Region "VALIDACIONES"

    ''' <summary>
    ''' SQL Server computes DATEDIFF in months, which counts month boundaries crossed. January to
    ''' December of one year gives 11 and returns False. January to January of the following year
    ''' gives 12 and returns True.
    ''' </summary>
    Friend Function getCarga_1ño_o_mas(fechaDesde As String, fechaHasta As String) As Boolean
        Dim ds As DataSet = getDataSet("select DATEDIFF(MONTH,@fechaDesde,@fechaHasta)", {"fechaDesde", "fechaHasta"}, {fechaDesde, fechaHasta})
        If ds.Tables(0).Rows.Count > 0 Then
            If CInt(ds.Tables(0).Rows(0).Item(0)) > 11 Then
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' fechaHasta must begin with yyyyMM: characters 0-3 are the year and 4-5 the month. Returns
    ''' True when matrix_asm in the named database already holds any fecha in that month. The
    ''' database name is spliced into the SQL text inside brackets because identifiers cannot be
    ''' bound as parameters.
    ''' </summary>
    Friend Function getCarga_cambio_mes(bbdd As String, fechaHasta As String) As Boolean
        Dim ds_matrix As DataSet = getDataSet("Select distinct fecha from [" & bbdd & "].dbo.matrix_asm where YEAR(FECHA) = @anio And MONTH(FECHA) = @mes", {"anio", "mes"}, {fechaHasta.Substring(0, 4), fechaHasta.Substring(4, 2)})
        If ds_matrix.Tables(0).Rows.Count > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

#End Region

End Class
