' Answers working-day questions for a country from the DiasLaborablesPais calendar table, where
' each row holds a year, month, day, country, a LABORABLE flag and a DIASEMANA letter. Most public
' methods parse a yyyyMMdd string into year, month and day. They then build name, value and
' SqlDbType arrays that are matched by position, and pass them with one of the SQL constants to
' the inherited getDataTable. Scalar answers are read from the first cell of the first row, and
' every method logs a query text and the error before rethrowing.
' getDiaDePrimerLunesDespuesLaborablesPasadosSuperenLaborablesRestantes calls
' getDiasLaborablesEnMes before running its own query.
Imports System.Data.SqlClient
Imports PELRAVEL_Base

Public Class DiasLaborablesPaisDAO
    Inherits SqlBase

#Region "Imports"

    ''' <summary>
    ''' Parameter names shared by selectDiasRestantesLaborablesEnMes and
    ''' selectDiasPasadosLaborablesEnMes. getDataTable pairs them by index with the values and
    ''' SqlDbType arrays, so the order Año, Mes, Dia, Pais must match both arrays in those two
    ''' methods.
    ''' </summary>
    Private m_parameters As String() = {"Año", "Mes", "Dia", "Pais"}

#End Region

#Region "Constantes"

    Private Const SELECT_DIASRESTANTES_EN_MES As String = "   use [administracionOnline]    select COUNT(*) as dias    into #totales    from DiasLaborablesPais     where AÑO = @Año and MES = @Mes     and LABORABLE = 1 and PAIS = @Pais    select COUNT(*) as dias    into #laborables    from DiasLaborablesPais     where AÑO = @Año and MES = @Mes and DIA between 1 and @Dia    and LABORABLE = 1 and PAIS = @Pais    select t.dias-l.dias    from #totales t, #laborables l "

    Private Const SELECT_DIASPASADOS As String = "   use [administracionOnline]    select COUNT(*) as dias    from DiasLaborablesPais     where AÑO = @Año and MES = @Mes and DIA between 1 and @Dia    and LABORABLE = 1 and PAIS = @Pais "

    Private Const SELECT_MISMO_DIA_LABORABLE_ANIO_ANTERIOR As String = "   use [administracionOnline]    select dia        from            (SELECT dia, laborable, number = ROW_NUMBER() OVER (ORDER BY dia)                    FROM   DiasLaborablesPais                    WHERE  AÑO = @Año                           AND MES = @Mes                           AND PAIS = @Pais                           AND LABORABLE='1'            ) a where number=@DiasLaborables "

    ''' <summary>
    ''' The maximum ROW_NUMBER over the month's laborable days equals their count. With no laborable
    ''' rows, MAX yields NULL.
    ''' </summary>
    Private Const SELECT_DIAS_LABORABLES_EN_MES As String = "select max(number)  from (SELECT dia, laborable, number = Row_number() OVER (ORDER BY dia)       FROM   [administracionOnline].dbo.DiasLaborablesPais         WHERE  AÑO = @Año                AND MES = @Mes                AND PAIS = @Pais                AND LABORABLE = '1') maximo"

    Private Const SELECT_DIA_PRIMER_LUNES_TRAS_LABORABLES As String = "select min(dia)     from (SELECT dia,                    diasemana,                   laborable,                   number = Row_number() OVER (ORDER BY dia)            FROM   [administracionOnline].dbo.DiasLaborablesPais            WHERE  AÑO = @Año                   AND MES = @Mes                   AND PAIS = @Pais                   AND LABORABLE = '1') a    where  number>@NumLaborables               and DIASEMANA='L' "

    ''' <summary>
    ''' Unlike the previous query, this ranks every row of the month regardless of LABORABLE. The
    ''' cutoff is therefore the 14th stored row in day order, and the chosen day need not be
    ''' laborable.
    ''' </summary>
    Private Const SELECT_DIA_PRIMER_LUNES_TRAS_14 As String = "select min(dia)     from (SELECT dia,                    diasemana,                   laborable,                   number = Row_number() OVER (ORDER BY dia)            FROM   [administracionOnline].dbo.DiasLaborablesPais            WHERE  AÑO = @Año                   AND MES = @Mes                   AND PAIS = @Pais ) a    where  number>14           and DIASEMANA='L' "

    ''' <summary>
    ''' Reads the LABORABLE flag for one exact day and country; it returns no row when the calendar
    ''' lacks that date.
    ''' </summary>
    Private Const SELECT_LABORABLE_PARA_UN_DIA_Y_PAIS As String = " SELECT laborable       FROM   [administracionOnline].dbo.DiasLaborablesPais         WHERE  AÑO = @Año                AND MES = @Mes                AND DIA = @Dia                AND PAIS = @Pais "

    Private Const SELECT_DIAS_NO_LABORABLES As String = "use [administracionOnline]     select Fecha     from DiasLaborablesPais      where [Año] = @Anio     and LABORABLE = 0 and PAIS = @Pais "

    Private Const SELECT_DIAS_LABORABLES As String = "use [administracionOnline]     select Fecha     from DiasLaborablesPais      where [Año] = @Anio     and LABORABLE = 1 and PAIS = @Pais "

    ''' <summary>
    ''' Returns every stored row for the month and country, laborable or not, with all seven
    ''' columns.
    ''' </summary>
    Private Const SELECT_DIAS_EN_MES As String = "use [administracionOnline]     select pais, fecha, año, mes, dia, laborable, diasemana     from DiasLaborablesPais      where [Año] = @Año         AND MES = @Mes          and PAIS = @Pais "

    ''' <summary>
    ''' TOP 1 with ORDER BY dia picks the lowest-numbered laborable day of the month; the caller
    ''' reads only DIA from the row.
    ''' </summary>
    Private Const SELECT_PRIMER_DIA_LABORABLE_EN_MES As String = "use [administracionOnline] SELECT top 1  [PAIS]
                                                          ,[FECHA]
                                                          ,[AÑO]
                                                          ,[MES]
                                                          ,[DIA]
                                                          ,[LABORABLE]
                                                          ,[DIASEMANA]
                                                      FROM [DiasLaborablesPais]
                                                      where AÑO=@Anio and MES=@Mes and LABORABLE=1 and PAIS = @Pais
                                                      order by dia"

#End Region

#Region "Propiedades"
#End Region

#Region "Selects"

    ''' <summary>
    ''' Returns the raw calendar rows for the month containing fecha; only year and month are bound.
    ''' </summary>
    Public Function selectDiasEnMes(pais As String, fecha As String) As DataTable
        Dim datos As New DataTable
        Try

            ' ParseExact throws FormatException unless fecha is exactly eight digits forming a
            ' valid date; the Catch logs and rethrows it. The Integer from Year is stored as a
            ' string and later bound as Int.
            Dim año As String = Year(DateTime.ParseExact(fecha, "yyyyMMdd", Nothing))
            Dim mes As String = Month(DateTime.ParseExact(fecha, "yyyyMMdd", Nothing))

            Dim sqlparameters() As String = {"Año", "Mes", "Pais"}
            Dim values() As Object = {año, mes, pais}
            Dim sqlDbTypes() As SqlDbType = {SqlDbType.Int, SqlDbType.Int, SqlDbType.NVarChar}
            datos = getDataTable(SELECT_DIAS_EN_MES, sqlparameters, values, sqlDbTypes, "Table", False, Nothing)
        Catch ex As Exception
            LoggerHelper.Error(SELECT_DIAS_EN_MES)
            LoggerHelper.Error(ex.Message)
            Throw ex
        End Try
        Return datos
    End Function

    ''' <summary>
    ''' Counts laborable days in the month strictly after fecha's day. With incluirDia the result
    ''' gains one without checking whether that day is laborable, so 15 becomes 16.
    ''' </summary>
    Public Function selectDiasRestantesLaborablesEnMes(fecha As String, incluirDia As Boolean, Optional pais As String = "ES") As Integer
        Dim datos As New DataTable
        Try

            Dim año As String = Year(DateTime.ParseExact(fecha, "yyyyMMdd", Nothing))
            Dim mes As String = Month(DateTime.ParseExact(fecha, "yyyyMMdd", Nothing))
            Dim dia As String = Day(DateTime.ParseExact(fecha, "yyyyMMdd", Nothing))

            Dim values() As Object = {año, mes, dia, pais}
            Dim sqlDbTypes() As SqlDbType = {SqlDbType.Int, SqlDbType.Int, SqlDbType.Int, SqlDbType.NVarChar}
            ' Uses the shared m_parameters, whose four names line up with values and sqlDbTypes
            ' here.
            datos = getDataTable(SELECT_DIASRESTANTES_EN_MES, m_parameters, values, sqlDbTypes, "Table", False, Nothing)
            If incluirDia Then
                ' The cell is implicitly converted to a string for Int32.Parse; the Else branch
                ' relies on implicit conversion of the cell to the Integer return type.
                Return Int32.Parse(datos.Rows(0).Item(0)) + 1
            Else
                Return datos.Rows(0).Item(0)
            End If
        Catch ex As Exception
            LoggerHelper.Error(SELECT_DIASRESTANTES_EN_MES)
            LoggerHelper.Error("Argumento: " & fecha)
            LoggerHelper.Error(ex.Message)
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Counts laborable days from day 1 through fecha's day inclusive. incluirDia adds one to that
    ''' count, so 7 becomes 8 whether or not the day itself is laborable.
    ''' </summary>
    Public Function selectDiasPasadosLaborablesEnMes(fecha As String, incluirDia As Boolean, Optional pais As String = "ES") As Integer
        Dim datos As New DataTable
        Try

            Dim año As String = Year(DateTime.ParseExact(fecha, "yyyyMMdd", Nothing))
            Dim mes As String = Month(DateTime.ParseExact(fecha, "yyyyMMdd", Nothing))
            Dim dia As String = Day(DateTime.ParseExact(fecha, "yyyyMMdd", Nothing))

            Dim values() As Object = {año, mes, dia, pais}
            Dim sqlDbTypes() As SqlDbType = {SqlDbType.Int, SqlDbType.Int, SqlDbType.Int, SqlDbType.NVarChar}
            datos = getDataTable(SELECT_DIASPASADOS, m_parameters, values, sqlDbTypes, "Table", False, Nothing)
            If incluirDia Then
                Return Int32.Parse(datos.Rows(0).Item(0)) + 1
            Else
                Return datos.Rows(0).Item(0)
            End If
        Catch ex As Exception
            LoggerHelper.Error(SELECT_DIASPASADOS)
            LoggerHelper.Error("Argumento: " & fecha)
            LoggerHelper.Error(ex.Message)
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Returns the day number, in the same month one year earlier, that holds the given position
    ''' among that month's laborable days. Only the year changes, so the lookup never moves to a
    ''' different month.
    ''' </summary>
    Public Function selectMismoDiaLaborableEnMesEnAnioAnterior(fecha As String, diasLaborablesAnioActual As Integer, Optional pais As String = "ES") As Integer
        Dim datos As New DataTable
        Try

            ' Year returns an Integer, so the subtraction is arithmetic before the value is stored
            ' as a string.
            Dim año As String = Year(DateTime.ParseExact(fecha, "yyyyMMdd", Nothing)) - 1
            Dim mes As String = Month(DateTime.ParseExact(fecha, "yyyyMMdd", Nothing))
            Dim dia As String = Day(DateTime.ParseExact(fecha, "yyyyMMdd", Nothing))

            Dim sqlparameters() As String = {"Año", "Mes", "DiasLaborables", "Pais"}
            Dim values() As Object = {año, mes, diasLaborablesAnioActual, pais}
            Dim sqlDbTypes() As SqlDbType = {SqlDbType.Int, SqlDbType.Int, SqlDbType.Int, SqlDbType.NVarChar}
            datos = getDataTable(SELECT_MISMO_DIA_LABORABLE_ANIO_ANTERIOR, sqlparameters, values, sqlDbTypes, "Table", False, Nothing)
            ' When the month has fewer laborable days than the requested position, the table is
            ' empty and Rows(0) throws; the error is logged and rethrown.
            Return datos.Rows(0).Item(0)
        Catch ex As Exception
            LoggerHelper.Error(SELECT_DIASRESTANTES_EN_MES)
            LoggerHelper.Error("Argumento: " & fecha)
            LoggerHelper.Error(ex.Message)
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Runs the same lookup one year back but returns the full date as a yyyyMMdd string instead of
    ''' the day number.
    ''' </summary>
    Public Function selectMismoDiaLaborableEnMesEnAnioAnteriorFechaEntera(fecha As String, diasLaborablesAnioActual As Integer, Optional pais As String = "ES") As String
        Dim datos As New DataTable
        Dim respuesta As String
        Try

            Dim año As String = Year(DateTime.ParseExact(fecha, "yyyyMMdd", Nothing)) - 1
            Dim mes As String = Month(DateTime.ParseExact(fecha, "yyyyMMdd", Nothing))
            Dim dia As String = Day(DateTime.ParseExact(fecha, "yyyyMMdd", Nothing))

            Dim sqlparameters() As String = {"Año", "Mes", "DiasLaborables", "Pais"}
            Dim values() As Object = {año, mes, diasLaborablesAnioActual, pais}
            Dim sqlDbTypes() As SqlDbType = {SqlDbType.Int, SqlDbType.Int, SqlDbType.Int, SqlDbType.NVarChar}
            datos = getDataTable(SELECT_MISMO_DIA_LABORABLE_ANIO_ANTERIOR, sqlparameters, values, sqlDbTypes, "Table", False, Nothing)

            ' Month and day are left-padded to two digits because both come in unpadded. For
            ' example, month 3 and found day 7 append as 0307 after the previous year.
            respuesta = año & mes.PadLeft(2, "0") & datos.Rows(0).Item(0).ToString.PadLeft(2, "0")
        Catch ex As Exception
            LoggerHelper.Error(SELECT_DIASRESTANTES_EN_MES)
            LoggerHelper.Error("Argumento: " & fecha)
            LoggerHelper.Error(ex.Message)
            Throw ex
        End Try
        Return respuesta
    End Function

    ''' <summary>
    ''' Applies the position lookup to the calendar month before fecha and returns the found date as
    ''' yyyyMMdd.
    ''' </summary>
    Public Function selectMismoDiaLaborableEnMesEnMesAnteriorFechaEntera(fecha As String, diasLaborablesAnioActual As Integer, Optional pais As String = "ES") As String
        Dim datos As New DataTable
        Dim respuesta As String
        Try

            ' AddMonths(-1) rolls January back to December of the previous year, so year and month
            ' are both taken from the shifted date. Month 1 of year Y becomes month 12 of Y-1.
            Dim fe As DateTime = DateTime.ParseExact(fecha, "yyyyMMdd", Nothing).AddMonths(-1)
            Dim año As String = fe.Year
            Dim mes As String = fe.Month

            Dim sqlparameters() As String = {"Año", "Mes", "DiasLaborables", "Pais"}
            Dim values() As Object = {año, mes, diasLaborablesAnioActual, pais}
            Dim sqlDbTypes() As SqlDbType = {SqlDbType.Int, SqlDbType.Int, SqlDbType.Int, SqlDbType.NVarChar}
            datos = getDataTable(SELECT_MISMO_DIA_LABORABLE_ANIO_ANTERIOR, sqlparameters, values, sqlDbTypes, "Table", False, Nothing)

            respuesta = año & mes.PadLeft(2, "0") & datos.Rows(0).Item(0).ToString.PadLeft(2, "0")
        Catch ex As Exception
            LoggerHelper.Error(SELECT_DIASRESTANTES_EN_MES)
            LoggerHelper.Error("Argumento: " & fecha)
            LoggerHelper.Error(ex.Message)
            Throw ex
        End Try
        Return respuesta
    End Function

    ''' <summary>
    ''' Applies the position lookup to fecha's own month, giving the date of the Nth laborable day
    ''' of that month as yyyyMMdd.
    ''' </summary>
    Public Function selectMismoDiaLaborableEnMesEnFechaEntera(fecha As String, diasLaborablesAnioActual As Integer, Optional pais As String = "ES") As String
        Dim datos As New DataTable
        Dim respuesta As String
        Try

            Dim fe As DateTime = DateTime.ParseExact(fecha, "yyyyMMdd", Nothing)
            Dim año As String = fe.Year
            Dim mes As String = fe.Month

            Dim sqlparameters() As String = {"Año", "Mes", "DiasLaborables", "Pais"}
            Dim values() As Object = {año, mes, diasLaborablesAnioActual, pais}
            Dim sqlDbTypes() As SqlDbType = {SqlDbType.Int, SqlDbType.Int, SqlDbType.Int, SqlDbType.NVarChar}
            datos = getDataTable(SELECT_MISMO_DIA_LABORABLE_ANIO_ANTERIOR, sqlparameters, values, sqlDbTypes, "Table", False, Nothing)

            ' Padding works as in the other FechaEntera methods: month 11 and day 5 append as
            ' 1105.
            respuesta = año & mes.PadLeft(2, "0") & datos.Rows(0).Item(0).ToString.PadLeft(2, "0")
        Catch ex As Exception
            LoggerHelper.Error(SELECT_DIASRESTANTES_EN_MES)
            LoggerHelper.Error("Argumento: " & fecha)
            LoggerHelper.Error(ex.Message)
            Throw ex
        End Try
        Return respuesta
    End Function

#End Region

#Region "DiasLaborablesMes"
    ''' <summary>
    ''' Returns the number of laborable days in fecha's month. When the month has no laborable rows
    ''' the query yields NULL, and converting that cell to Integer fails inside the Try.
    ''' </summary>
    Public Function getDiasLaborablesEnMes(fecha As String, Optional pais As String = "ES") As Integer
        Dim datos As New DataTable
        Try

            Dim año As String = Year(DateTime.ParseExact(fecha, "yyyyMMdd", Nothing))
            Dim mes As String = Month(DateTime.ParseExact(fecha, "yyyyMMdd", Nothing))
            Dim dia As String = Day(DateTime.ParseExact(fecha, "yyyyMMdd", Nothing))

            Dim sqlparameters() As String = {"Año", "Mes", "Pais"}
            Dim values() As Object = {año, mes, pais}
            Dim sqlDbTypes() As SqlDbType = {SqlDbType.Int, SqlDbType.Int, SqlDbType.NVarChar}
            ' Only year and month are bound; the parsed day plays no part in the count.
            datos = getDataTable(SELECT_DIAS_LABORABLES_EN_MES, sqlparameters, values, sqlDbTypes, "Table", False, Nothing)
            Return datos.Rows(0).Item(0)
        Catch ex As Exception
            LoggerHelper.Error(SELECT_DIAS_LABORABLES_EN_MES)
            LoggerHelper.Error("Argumento: " & fecha)
            LoggerHelper.Error(ex.Message)
            Throw ex
        End Try
    End Function

#End Region

#Region "Metodo Extraido de Misma fecha laborable"

    ''' <summary>
    ''' Makes two round trips. The month's laborable count first sets a rank threshold, then the
    ''' query returns the first day marked 'L' ranked beyond it among the laborable days.
    ''' </summary>
    Public Function getDiaDePrimerLunesDespuesLaborablesPasadosSuperenLaborablesRestantes(fecha As String, Optional pais As String = "ES") As String
        Dim datos As New DataTable
        ' The threshold is Ceiling(count / 2 + 1) using floating division. 21 laborable days give
        ' 11.5, rounded up to 12, and 22 give exactly 12; in both cases the search starts after
        ' the 12th laborable day.
        Try
            'Pasos
            'Paso 1 getNumeroDeDiasLaborablesEnMes_Mes
            'Paso 2
            'Get Numero de dias laborable en el Mes Dividido entre 2 +1
            Dim NumeroDeDiasLaboralesEnMes As Integer = CInt(Math.Ceiling(getDiasLaborablesEnMes(fecha, pais) / 2 + 1))

            Dim año As String = Year(DateTime.ParseExact(fecha, "yyyyMMdd", Nothing))
            Dim mes As String = Month(DateTime.ParseExact(fecha, "yyyyMMdd", Nothing))
            Dim dia As String = Day(DateTime.ParseExact(fecha, "yyyyMMdd", Nothing))

            Dim sqlparameters() As String = {"Año", "Mes", "NumLaborables", "Pais"}
            Dim values() As Object = {año, mes, NumeroDeDiasLaboralesEnMes, pais}
            Dim sqlDbTypes() As SqlDbType = {SqlDbType.Int, SqlDbType.Int, SqlDbType.Int, SqlDbType.NVarChar}
            datos = getDataTable(SELECT_DIA_PRIMER_LUNES_TRAS_LABORABLES, sqlparameters, values, sqlDbTypes, "Table", False, Nothing)
            ' The integer from MIN is converted implicitly to the String return type.
            Return datos.Rows(0).Item(0)
        Catch ex As Exception
            LoggerHelper.Error(SELECT_DIA_PRIMER_LUNES_TRAS_LABORABLES)
            LoggerHelper.Error("Argumento: " & fecha)
            LoggerHelper.Error(ex.Message)
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Returns the first day marked 'L' after the 14th stored row of the month, counting every row
    ''' whether laborable or not.
    ''' </summary>
    Public Function getDiaDePrimerLunesTrasDia14(fecha As String, Optional pais As String = "ES") As String
        Dim datos As New DataTable
        Try
            Dim año As String = Year(DateTime.ParseExact(fecha, "yyyyMMdd", Nothing))
            Dim mes As String = Month(DateTime.ParseExact(fecha, "yyyyMMdd", Nothing))

            Dim sqlparameters() As String = {"Año", "Mes", "Pais"}
            Dim values() As Object = {año, mes, pais}
            Dim sqlDbTypes() As SqlDbType = {SqlDbType.Int, SqlDbType.Int, SqlDbType.NVarChar}
            datos = getDataTable(SELECT_DIA_PRIMER_LUNES_TRAS_14, sqlparameters, values, sqlDbTypes, "Table", False, Nothing)
            Return datos.Rows(0).Item(0)
        Catch ex As Exception
            LoggerHelper.Error(SELECT_DIA_PRIMER_LUNES_TRAS_14)
            LoggerHelper.Error("Argumento: " & fecha)
            LoggerHelper.Error(ex.Message)
            Throw ex
        Finally
            ' Return has already read the cell value before Finally disposes the table.
            datos.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Returns the LABORABLE value of the exact day converted to a String. A date missing from the
    ''' calendar leaves the table empty, so Rows(0) throws and the error is logged and rethrown.
    ''' </summary>
    Public Function esLaborable(fecha As String, Optional pais As String = "ES") As String
        Dim datos As New DataTable
        Try

            Dim año As String = Year(DateTime.ParseExact(fecha, "yyyyMMdd", Nothing))
            Dim mes As String = Month(DateTime.ParseExact(fecha, "yyyyMMdd", Nothing))
            Dim dia As String = Day(DateTime.ParseExact(fecha, "yyyyMMdd", Nothing))

            Dim sqlparameters() As String = {"Año", "Mes", "Dia", "Pais"}
            Dim values() As Object = {año, mes, dia, pais}
            Dim sqlDbTypes() As SqlDbType = {SqlDbType.Int, SqlDbType.Int, SqlDbType.Int, SqlDbType.NVarChar}
            datos = getDataTable(SELECT_LABORABLE_PARA_UN_DIA_Y_PAIS, sqlparameters, values, sqlDbTypes, "Table", False, Nothing)
            Return datos.Rows(0).Item(0)
        Catch ex As Exception
            LoggerHelper.Error(SELECT_DIA_PRIMER_LUNES_TRAS_LABORABLES)
            LoggerHelper.Error("Argumento: " & fecha)
            LoggerHelper.Error(ex.Message)
            Throw ex
        Finally
            datos.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Lists the Fecha of every laborable row for the year and country. The year is bound as
    ''' SmallInt under the name Anio to match the query.
    ''' </summary>
    Public Function GetDiasLaborables(anio As Integer, Optional pais As String = "ES") As DataTable
        Dim datos As New DataTable
        Try
            Dim sqlparameters() As String = {"Anio", "Pais"}
            Dim values() As Object = {anio, pais}
            Dim sqlDbTypes() As SqlDbType = {SqlDbType.SmallInt, SqlDbType.NVarChar}
            datos = getDataTable(SELECT_DIAS_LABORABLES, sqlparameters, values, sqlDbTypes, "Table", False, Nothing)
            Return datos
        Catch ex As Exception
            LoggerHelper.Error(SELECT_DIAS_LABORABLES)
            LoggerHelper.Error(ex.Message)
            Throw ex
        Finally
            datos.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Counterpart of GetDiasLaborables for rows with LABORABLE = 0, using the same parameter names
    ''' and types.
    ''' </summary>
    Public Function GetDiasNoLaborables(anio As Integer, Optional pais As String = "ES") As DataTable
        Dim datos As New DataTable
        Try
            Dim sqlparameters() As String = {"Anio", "Pais"}
            Dim values() As Object = {anio, pais}
            Dim sqlDbTypes() As SqlDbType = {SqlDbType.SmallInt, SqlDbType.NVarChar}
            datos = getDataTable(SELECT_DIAS_NO_LABORABLES, sqlparameters, values, sqlDbTypes, "Table", False, Nothing)
            Return datos
        Catch ex As Exception
            LoggerHelper.Error(SELECT_DIAS_NO_LABORABLES)
            LoggerHelper.Error(ex.Message)
            Throw ex
        Finally
            datos.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Returns the lowest laborable day of fecha's month.
    ''' </summary>
    Public Function GetPrimerDiaLaborableEnMes(fecha As String, Optional pais As String = "ES") As String
        Dim datos As New DataTable
        Try
            Dim sqlparameters() As String = {"Anio", "Mes", "Pais"}
            ' Year and month are cut from the string rather than parsed, so fecha needs at least
            ' six characters. A month such as 03 is passed through as text without date
            ' validation.
            Dim values() As Object = {fecha.Substring(0, 4), fecha.Substring(4, 2), pais}
            ' This call uses a getDataTable overload without an SqlDbType array, unlike every
            ' other query in the class.
            datos = getDataTable(SELECT_PRIMER_DIA_LABORABLE_EN_MES, sqlparameters, values, "Table", False, Nothing)
            ' DIA is read by column name. An empty result, when the month has no laborable day,
            ' makes Rows(0) throw.
            Return datos.Rows(0).Item("DIA")
        Catch ex As Exception
            LoggerHelper.Error(SELECT_PRIMER_DIA_LABORABLE_EN_MES)
            LoggerHelper.Error(ex.Message)
            Throw ex
        Finally
            datos.Dispose()
        End Try
    End Function

#End Region

End Class
