Imports PELRAVEL_Base

Partial Friend Class BDActualizacionesVentasDAO
    Inherits SqlBase

    ''' <summary>
    ''' Processes every cube listed in venta.IdCubo on the OLAP server. It then rewrites each cube's
    ''' footer text from the latest Fecha_Venta in the processed _WEB sales table. Returns 0 on
    ''' success; on error it shows a message box and then rethrows.
    ''' </summary>
    Friend Function ActualizarPiePaginaCubo(venta As ClassVenta) As Integer
        Try

            ' --------------------------------------------------------------------------
            Dim str_sql_pie_pagina As String
            Dim dt As DataTable

            ' procesamiento cubo de ventas
            If venta.IdCubo.Count > 0 Then
                For i As Integer = 0 To venta.IdCubo.Count - 1
                    ' busco el nombre del cubo
                    Dim DSCubo As DataSet = getDataSet("Select Catalog from WEB.dbo.Cubos where IdCubo=@IdCubo", {"IdCubo"}, {venta.IdCubo(i)})
                    Dim strCatalogName As String = DSCubo.Tables(0).Rows(0).ItemArray(0).ToString
                    ' The helper is asked to process the catalog on the server named in
                    ' Constantes_Entorno.servidorCubosOlap. The cubes are handled one at a time,
                    ' in IdCubo order.
                    Call PELRAVEL_Base.AnalysisServicesHelper.procesarDatabase(Constantes_Entorno.servidorCubosOlap, strCatalogName)
                Next
            End If

            ' Actualizar pie de página
            str_sql_pie_pagina = "SELECT year(max(Fecha_Venta)) as Año,month(max(Fecha_Venta)) as Mes,max(Fecha_Venta) as Fecha from " & venta.TabVentasProcesadas & "_WEB"
            dt = getDataTable(str_sql_pie_pagina, "Table", False)
            If dt.Rows.Count = 1 Then
                For i As Integer = 0 To venta.IdCubo.Count - 1
                    ' The footer reads 'Ventas hasta <month name> de <year>'. It is wrapped in
                    ' single quotes and spliced into UPDATE_PIE_PAGINA_CUBO, along with each cube
                    ' id, by text replacement rather than parameters.
                    executeNonQuery(UPDATE_PIE_PAGINA_CUBO.Replace("@strPiePagina", "'" & "Ventas hasta " & FechasHelper.nombreMes(dt.Rows(0).Item("Fecha").ToString) & " de " & dt.Rows(0).Item("Año").ToString & "'").Replace("@idCubo", venta.IdCubo(i)))
                Next
            End If
            ' --------------------------------------------------------------------------

            Return 0
        Catch ex As Exception
            MsgBox(ex.Message)
            Throw
        End Try
    End Function

    Friend Function EliminarRegistrosSobrantesBDactualizacionesVentas(venta As ClassVenta) As Integer
        ' The processed table name is spliced into the text, while bbdd and tipoVenta are bound as
        ' parameters. TipoVenta is sent by its enum name.
        executeNonQuery(ELIMINAR_REGISTROS_SOBRANTES_BDACTUALIZACIONESVENTAS.Replace("@TablaVentasProcesadas", venta.TabVentasProcesadas), {"bbdd", "tipoVenta"}, {venta.Bbdd, venta.TipoVenta.ToString})
        Return 0
    End Function

    Friend Function CargarVentasInSQLSERVER(venta As ClassVenta) As Integer

        Dim marcaFiltro = ""
        Dim strFechas1 = ""
        Dim strFechas2 = ""

        ' Marca chooses the AS400 filter. VAG and LCV both read MARVTA='VAG' but split on MARTIP:
        ' LCV keeps only 'C' rows and VAG excludes them. Any other Marca leaves the filter empty.
        Select Case venta.Marca
            Case "VAG"
                marcaFiltro = "MARVTA='VAG' AND MARTIP <> 'C'"
            Case "AUD"
                marcaFiltro = "MARVTA='AUD'"
            Case "SKO"
                marcaFiltro = "MARVTA='SKO'"
            Case "LCV"
                marcaFiltro = "MARVTA='VAG' AND MARTIP = 'C'"
        End Select

        ' FechaDesde is read as yyyyMM text: characters 0-3 give the year and 4-5 the month. The
        ' month is inserted as text, so a leading zero is kept. The same month filter is built for
        ' both source date columns, F_VENTAS and VFVTAS.
        strFechas1 = "year(F_VENTAS)=" & venta.FechaDesde.ToString.Substring(0, 4) & " and month(F_VENTAS)=" & venta.FechaDesde.ToString.Substring(4, 2)
        strFechas2 = "year(VFVTAS)=" & venta.FechaDesde.ToString.Substring(0, 4) & " and month(VFVTAS)=" & venta.FechaDesde.ToString.Substring(4, 2)

        ' VAG uses its own INSERT_VENTAS_AS400_ONLY_VW template. A Marca outside these four runs
        ' no insert but still returns 0.
        Select Case venta.Marca
            Case "AUD", "SKO", "LCV"
                executeNonQuery(INSERT_VENTAS_AS400.Replace("@bbdd", venta.Bbdd).Replace("@marca", marcaFiltro).Replace("@strFechas1", strFechas1).Replace("@strFechas2", strFechas2))
            Case "VAG"

                executeNonQuery(INSERT_VENTAS_AS400_ONLY_VW.Replace("@bbdd", venta.Bbdd).Replace("@marca", marcaFiltro).Replace("@strFechas1", strFechas1).Replace("@strFechas2", strFechas2))

        End Select

        Return 0

    End Function

    ''' <summary>
    ''' Rebuilds Asignacion_Ventas in the sales database as a grouped copy of Asignacion_Ventas_NEW,
    ''' only for the five brands listed. Other brands return 0 without touching the database.
    ''' </summary>
    Friend Function CargarAsignacionVentas(venta As ClassVenta) As Integer

        'Sólo si la marca de venta es VAG/VALVIVIA/SKODA/LCV/SEAT cargamos las asignaciones de ventas
        Select Case venta.Marca.ToString
            Case "VAG", "AUD", "SKO", "LCV", "SEA"

                'seleccionamos las columnas del view Asignación ventas
                Dim Datos As DataTable
                Dim str_sql As String = GET_COLUMNS_VIEW_ASIGNACION_VENTAS.Replace("@bbdd", venta.Bbdd)
                Dim SELECTEXE As String = "SELECT "
                Dim GROUPEXE As String = " GROUP BY "
                Dim cadSQL As String

                ' Each row of the result holds one column name of the view in its first field. If
                ' the view has no columns, nothing is rebuilt.
                Datos = getDataTable(str_sql, "Table", False)
                If Datos.Rows.Count > 0 Then
                    For i As Integer = 0 To Datos.Rows.Count - 1
                        ' MMES and MMESA are summed under their own names. Every other column is
                        ' both selected and grouped by, giving one row per distinct combination.
                        ' For columns A and MMES the query becomes SELECT A,SUM(MMES) as MMES ...
                        ' GROUP BY A.
                        If Datos.Rows(i).Item(0).ToString.ToUpper = "MMES" Or Datos.Rows(i).Item(0).ToString.ToUpper = "MMESA" Then

                            SELECTEXE = SELECTEXE & "SUM(" & Datos.Rows(i).Item(0).ToString.ToUpper & ") as " & Datos.Rows(i).Item(0).ToString.ToUpper & ","
                        Else
                            SELECTEXE = SELECTEXE & Datos.Rows(i).Item(0).ToString.ToUpper & ","
                            GROUPEXE = GROUPEXE & Datos.Rows(i).Item(0).ToString.ToUpper & ","
                        End If
                    Next

                    ' Removes the trailing comma the loop leaves on both lists.
                    SELECTEXE = SELECTEXE.Substring(0, SELECTEXE.Length - 1)
                    GROUPEXE = GROUPEXE.Substring(0, GROUPEXE.Length - 1)

                    ' A single batch switches to the sales database, drops any existing
                    ' dbo.Asignacion_Ventas, and recreates it with SELECT INTO. The old table is
                    ' therefore gone before the new one is filled.
                    cadSQL = "USE [" & venta.Bbdd & "] " ' -- Insert BbDd
                    cadSQL = cadSQL + " If exists(select * from INFORMATION_SCHEMA.TABLES where TABLE_NAME = 'Asignacion_Ventas' AND TABLE_SCHEMA = 'dbo') drop table Asignacion_Ventas "
                    cadSQL = cadSQL & SELECTEXE & " into [" & venta.Bbdd & "].dbo.Asignacion_Ventas FROM [" & venta.Bbdd & "].dbo.Asignacion_Ventas_NEW " & GROUPEXE    '  -- Insert BbDd

                    executeNonQuery(cadSQL)
                End If
        End Select

        Return 0

    End Function

    ''' <summary>
    ''' Runs two brand-specific scripts per load: an executive report script and a dashboard script,
    ''' chosen by Marca for VAG, AUD, SKO or LCV.
    ''' </summary>
    Friend Function CargarScriptsJallalin(venta As ClassVenta) As Integer

        ' strFechas1 is SQL text that evaluates EOMONTH on FechaDesde and strips the dashes,
        ' giving the month's last day as yyyyMMdd. strFechas2 is the literal for 31 December of
        ' the previous year: the year from FechaDesde minus one, followed by 1231.
        Dim strFechas1 As String = "replace(EOMONTH('" & venta.FechaDesde & "'),'-','')"
        Dim strFechas2 As String = "'" & CInt(venta.FechaDesde.Substring(0, 4)) - 1 & "1231'"
        Dim str_sql1 As String = ""
        Dim str_sql2 As String = ""


        Select Case venta.Marca
            Case "VAG"
                str_sql1 = VAG_INFORME_EJECUTIVO.Replace("@strFechas1", strFechas1).Replace("@strFechas2", strFechas2)
                str_sql2 = VAG_DASHPUMPINOUT.Replace("@strFechas1", strFechas1)
            Case "AUD"
                str_sql1 = VALVIVIA_INFORME_EJECUTIVO.Replace("@strFechas1", strFechas1).Replace("@strFechas2", strFechas2)
                str_sql2 = VALVIVIA_DASHPUMPINOUT.Replace("@strFechas1", strFechas1)
            Case "SKO"
                str_sql1 = SKO_INFORME_EJECUTIVO.Replace("@strFechas1", strFechas1).Replace("@strFechas2", strFechas2)
                str_sql2 = SKO_DASHPUMPINOUT.Replace("@strFechas1", strFechas1)
            Case "LCV"
                str_sql1 = LCV_INFORME_EJECUTIVO.Replace("@strFechas1", strFechas1).Replace("@strFechas2", strFechas2)
                str_sql2 = LCV_DASHPUMPINOUT.Replace("@strFechas1", strFechas1)
        End Select

        ' The report script runs before the dashboard script. For a Marca outside the four cases,
        ' both strings stay empty when passed on.
        executeNonQuery(str_sql1)
        executeNonQuery(str_sql2)

        Return 0

    End Function

    Friend Function getRegistroMesObjetivosHyundai(mes As String) As DataTable
        ' The month value is spliced in by text replacement, not bound as a parameter.
        Return getDataTable(GET_REGISTRO_MES_OBJETIVOS_HYUNDAI.Replace("@mes", mes))
    End Function

    Friend Function setRegistroMesObjetivosHyundai(file As String, año As String, mes As String) As Boolean
        ' Logs the processed file with year, month and the current time in millisecond format.
        ' Returns True when at least one row is affected.
        Return executeNonQuery(SET_REGISTRO_MES_OBJETIVOS_HYUNDAI, {"fechaProcesamiento", "fichero", "año", "mes"}, {Date.Now.ToString("yyyy-MM-dd HH:mm:ss.fff"), file, año, mes}) <> 0
    End Function

    ''' <summary>
    ''' Builds the sales extraction query. The brands sharing GET_VENTAS_1 first map each logical
    ''' field to their own source column. The "KIA" case uses GET_VENTAS_2 with only three tokens,
    ''' and any other Marca returns Nothing.
    ''' </summary>
    Friend Function getVentas(venta As ClassVenta) As DataTable

        Dim v_marcaGestion As String = ""
        Dim v_martip As String = ""
        Dim v_fechaBaja As String = ""
        Dim v_poblacion As String = ""
        Dim v_bastidor As String = ""
        Dim v_modelo As String = ""
        Dim v_TMAIMG As String = ""
        Dim v_opcionesComerciales As String = ""
        Dim v_codConcesion As String = ""
        Dim v_provincia As String = ""
        Dim v_codPos As String = ""
        Dim v_denominacionComercial As String = ""
        Dim v_strFechas1 As String = ""
        Dim v_strFechas2 As String = ""

        ' LCV reuses VAG as its brand code with MARTIP 'C', matching the filter in
        ' CargarVentasInSQLSERVER. Where a source has no population column, poblacion becomes the
        ' empty SQL literal ''.
        Select Case venta.Marca
            Case "VAG"
                v_marcaGestion = "VAG"
                v_martip = ""
                v_fechaBaja = "Fecha_Baja"
                v_poblacion = "''"
                v_bastidor = "Bastidor"
                v_modelo = "[Modelo]"
                v_TMAIMG = "[TMAIMG]"
                v_opcionesComerciales = "[opcionales_comerciales]"
                v_codConcesion = "[Código]"
                v_provincia = "[Provincia]"
                v_codPos = "[Código_Postal]"
                v_denominacionComercial = "[Denominación_Comercial]"
                ' These date expressions still contain @fechaBaja. That token is filled later by
                ' the replace on the whole query, so the date expressions must be inserted before
                ' that replace runs.
                v_strFechas1 = "cast(YEAR([@fechaBaja]) as varchar(4)) + '-' + right('00' + cast(month([@fechaBaja]) as varchar(2)),2) + '-' + right('00' + cast(day([@fechaBaja]) as varchar(2)),2) as VFVTAS,"
                v_strFechas2 = "Year(@fechaBaja) As AAVTAS, month(@fechaBaja) As MMVTAS,"
            Case "AUD"
                v_marcaGestion = "AUD"
                v_martip = ""
                v_fechaBaja = "Fecha_Baja_Contable_M_2"
                v_poblacion = "[Población_Cliente_(SLI)]"
                v_bastidor = "Bastidor_M"
                v_modelo = "[Modelo_CPR_M]"
                v_TMAIMG = "[TMAIMG_M]"
                v_opcionesComerciales = "[Lista_de_opcionales_comerciales]"
                v_codConcesion = "[Cod._Concesionario_M]"
                v_provincia = "[Descripción_Provincia]"
                v_codPos = "[Cod._Postal_Cliente]"
                v_denominacionComercial = "[Denominación_Comercial]"
                v_strFechas1 = "cast(YEAR([@fechaBaja]) as varchar(4)) + '-' + right('00' + cast(month([@fechaBaja]) as varchar(2)),2) + '-' + right('00' + cast(day([@fechaBaja]) as varchar(2)),2) as VFVTAS,"
                v_strFechas2 = "Year(@fechaBaja) As AAVTAS, month(@fechaBaja) As MMVTAS,"
            Case "SKO"
                v_marcaGestion = "SKO"
                v_martip = ""
                v_fechaBaja = "Fecha_Baja"
                v_poblacion = "''"
                v_bastidor = "Bastidor_M"
                v_modelo = "[Modelo_CPR_M]"
                v_TMAIMG = "[TMAIMG_M]"
                v_opcionesComerciales = "[Lista_de_opcionales_comerciales]"
                v_codConcesion = "[Cod._Concesionario_M]"
                v_provincia = "[Descripción_Provincia]"
                v_codPos = "[Cod._Postal_Cliente]"
                v_denominacionComercial = "[Denominación_Comercial]"
                v_strFechas1 = "cast(YEAR([@fechaBaja]) as varchar(4)) + '-' + right('00' + cast(month([@fechaBaja]) as varchar(2)),2) + '-' + right('00' + cast(day([@fechaBaja]) as varchar(2)),2) as VFVTAS,"
                v_strFechas2 = "Year(@fechaBaja) As AAVTAS, month(@fechaBaja) As MMVTAS,"
            Case "LCV"
                v_marcaGestion = "VAG"
                v_martip = "C"
                v_fechaBaja = "Fecha_Baja"
                v_poblacion = "''"
                v_bastidor = "Bastidor_M"
                v_modelo = "[Modelo_CPR_M]"
                v_TMAIMG = "[TMAIMG_M]"
                v_opcionesComerciales = "[Lista_de_opcionales_comerciales]"
                v_codConcesion = "[Cod._Concesionario_M]"
                v_provincia = "[Descripción_Provincia]"
                v_codPos = "[Cod._Postal_Cliente]"
                v_denominacionComercial = "[Denominación_Comercial]"
                v_strFechas1 = "cast(YEAR([@fechaBaja]) as varchar(4)) + '-' + right('00' + cast(month([@fechaBaja]) as varchar(2)),2) + '-' + right('00' + cast(day([@fechaBaja]) as varchar(2)),2) as VFVTAS,"
                v_strFechas2 = "Year(@fechaBaja) As AAVTAS, month(@fechaBaja) As MMVTAS,"
            Case "HYU"
                v_marcaGestion = "HYU"
                v_martip = ""
                v_fechaBaja = "FEC_VENTA"
                v_poblacion = "[Municipio Cliente]"
                v_bastidor = "BASTIDOR"
                v_modelo = "[CAR DESCRIPCION]"
                v_TMAIMG = "[MOD_COD]"
                v_opcionesComerciales = "ACABADO"
                v_codConcesion = "[COD CONCESIONARIO]"
                v_provincia = "[Provincia Cliente]"
                v_codPos = "[Código Postal Cliente]"
                v_denominacionComercial = "MODELO"
                ' FEC_VENTA is handled as text in dd/MM/yyyy form. For a 10-character value, right
                ' 4 gives the year, left 2 of right 7 gives the month, and left 2 gives the day,
                ' producing yyyy-MM-dd.
                v_strFechas1 = "right([FEC_VENTA],4) + '-' + left(right([FEC_VENTA],7),2) + '-' + left([FEC_VENTA],2) as VFVTAS,"
                v_strFechas2 = "right([FEC_VENTA],4) As AAVTAS, left(right([FEC_VENTA],7),2) As MMVTAS,"
        End Select


        Select Case venta.Marca.ToString
            Case "VAG", "AUD", "SKO", "LCV", "HYU"

                ' Both date tokens are matched with a leading space and replaced first. The
                ' expressions inserted for them therefore still get their @fechaBaja column filled
                ' by the later replace in this chain.
                Return getDataTable(GET_VENTAS_1.Replace(" @strFechas1", v_strFechas1).Replace(" @strFechas2", v_strFechas2) _
                                                            .Replace("@tablaProdRechazos", venta.TabProductoRechazos) _
                                                            .Replace("@tablaProdFechaMatriculacion", venta.TabProductoFechaMatriculacion) _
                                                            .Replace("@marca", v_marcaGestion) _
                                                            .Replace("@martip", v_martip) _
                                                            .Replace("@File_ID", venta.FileID) _
                                                            .Replace("@strAño", venta.FechaDesde.Substring(0, 4)) _
                                                            .Replace("@tablaOrigen", venta.TabOrigen) _
                                                            .Replace("@fechaBaja", v_fechaBaja) _
                                                            .Replace("@poblacion", v_poblacion) _
                                                            .Replace("@bastidor", v_bastidor) _
                                                            .Replace("@modelo", v_modelo) _
                                                            .Replace("@TMAIMG", v_TMAIMG) _
                                                            .Replace("@opcionesComerciales", v_opcionesComerciales) _
                                                            .Replace("@codConcesion", v_codConcesion) _
                                                            .Replace("@provincia", v_provincia) _
                                                            .Replace("@codPos", v_codPos) _
                                                            .Replace("@DenominacionComercial", v_denominacionComercial))
            Case "KIA"
                'KIA
                Return getDataTable(GET_VENTAS_2.Replace("@tablaProdRechazos", venta.TabProductoRechazos) _
                                                            .Replace("@File_ID", venta.FileID) _
                                                            .Replace("@tablaOrigen", venta.TabOrigen))

            Case Else
                Return Nothing

        End Select

    End Function

End Class
