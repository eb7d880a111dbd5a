' Configures the sales import for each brand and runs the SQL steps that load one sales file into
' its dates, territory-rejection and registration-product tables, with every step keyed by the
' File_ID of that file. CrearClassVenta chooses the ClassVenta settings, and
' InsertarRegistroVentas records the file and returns the File_ID that the other methods read back
' from the ClassVenta. Most queries are built by replacing placeholders such as @tablaOrigen with
' table names held by the ClassVenta, and File_ID is passed as a parameter. CrearTablaFechasVentas
' also writes the period back into the ClassVenta, completes its PELRAVEL product query and stamps
' year and month on the file record, so it needs the File_ID already set.
Partial Friend Class BDActualizacionesVentasDAO
    Inherits SqlBase


    ''' <summary>
    ''' Variants of the shared network subqueries. Each one drops every lowercase "in" from the base
    ''' text, since Replace is case-sensitive and acts on all matches, and then widens the selected
    ''' column list, for example turning ID_RED into ID_RED,MARCA_VENTA.
    ''' </summary>
    Protected SUBQUERY_RED_MARCAS2 As String = SUBQUERY_RED_MARCAS.Replace("in", "").Replace("ID_RED", "ID_RED,MARCA_VENTA")
    Protected SUBQUERY_RED_MARCAS3 As String = SUBQUERY_RED_MARCAS.Replace("in", "").Replace("ID_RED", "ID_RED,NOMBRE as RED,MARCA_VENTA")
    Protected SUBQUERY_RED_ID_RED2 As String = SUBQUERY_RED_ID_RED.Replace("in", "")
    Protected SUBQUERY_RED_ID_RED3 As String = SUBQUERY_RED_ID_RED.Replace("in", "").Replace("ID_RED", "ID_RED,NOMBRE as RED,MARCA_VENTA")
    ''' <summary>
    ''' Unlike the version above it, this one takes the brand column from EMPRESA, aliased as
    ''' MARCA_VENTA.
    ''' </summary>
    Protected SUBQUERY_RED_ID_RED4 As String = SUBQUERY_RED_ID_RED.Replace("in", "").Replace("ID_RED", "ID_RED,NOMBRE as RED,EMPRESA as MARCA_VENTA")
    Public Sub New()
        'constructor
    End Sub

    ''' <summary>
    ''' Maps a brand code and sale type to the settings used by the import: database, file prefix,
    ''' sheet name, cell range, a list of quoted SQL literals for the brand filter, the chassis
    ''' column and the network IDs in redes. Only VAG, LCV and AUD branch on tipoVenta. The other
    ''' brands pass a fixed type string whatever tipoVenta holds. An unknown code returns Nothing,
    ''' so callers must check before using the result.
    ''' </summary>
    Friend Function CrearClassVenta(marca As String, tipoVenta As TipoVentas) As ClassVenta
        Dim redes As New List(Of String)

        Select Case marca
            Case "VAG"
                ' The enum is compared by its name, so any value other than VO takes the VN
                ' branch.
                If tipoVenta.ToString = "VO" Then
                    redes.Add("1339")
                    ' The brand filter is passed already quoted, for example 'Volkswagen'
                    ' including the single quotes, so it can go straight into SQL text.
                    Return New ClassVenta(marca, tipoVenta, TipoRedVentas.ID_RED, TipoNivelRed.CONCESION, "galvalia_2012", "VW", "VO", "Hoja1", "A1: G", "'Volkswagen'", "BASTIDOR", redes)
                Else  'VN
                    redes.Add("57")
                    redes.Add("60")
                    Return New ClassVenta(marca, tipoVenta, TipoRedVentas.ID_RED, TipoNivelRed.CONCESION, "galvalia_2012", "VW", "VN", "Hoja1", "A1: R", "'Volkswagen'", "BASTIDOR", redes)
                End If
            Case "HYU"
                redes.Add("1344")
                redes.Add("1341")
                Return New ClassVenta(marca, tipoVenta, TipoRedVentas.ID_RED, TipoNivelRed.CONCESION, "galvalia_2012", "HYUNDAI", "VN", "Hoja1", "A1:N", "'Hyundai'", "BASTIDOR", redes)
            Case "LCV"
                If tipoVenta.ToString = "VO" Then
                    redes.Add("1340")
                    Return New ClassVenta(marca, tipoVenta, TipoRedVentas.ID_RED, TipoNivelRed.CONCESION, "galvalia_2012", "LCV", "VO", "Hoja1", "A1:F", "''", "BASTIDOR", redes)
                Else  'VN
                    redes.Add("141")
                    redes.Add("142")
                    ' The LCV new-car file uses the same sheet name and BASTIDOR_M chassis column
                    ' as SKO, not the settings of the LCV used-car file.
                    Return New ClassVenta(marca, tipoVenta, TipoRedVentas.ID_RED, TipoNivelRed.CONCESION, "galvalia_2012", "LCV", "VN", "Informe1", "A1:O", "''", "BASTIDOR_M", redes)
                End If
            Case "SKO"
                redes.Add("61")
                redes.Add("96")
                Return New ClassVenta(marca, tipoVenta, TipoRedVentas.ID_RED, TipoNivelRed.CONCESION, "galvalia_2012", "SKODA", "VN", "Informe1", "A1:O", "''", "BASTIDOR_M", redes)
            Case "AUD"
                If tipoVenta.ToString = "VO" Then
                    redes.Add("1331")
                    Return New ClassVenta(marca, tipoVenta, TipoRedVentas.ID_RED, TipoNivelRed.CONCESION, "galvalia_2012", "VALVIVIA", "VO", "Hoja1", "A1:G", "'Valvivia'", "BASTIDOR", redes)
                Else  'VN
                    redes.Add("136")
                    redes.Add("137")
                    Return New ClassVenta(marca, tipoVenta, TipoRedVentas.ID_RED, TipoNivelRed.CONCESION, "galvalia_2012", "VALVIVIA", "VN", "Informe4", "A1:T", "'Valvivia'", "BASTIDOR_M", redes)
                End If
            Case "MER"
                redes.Add("1351")
                ' MER always gets the type string "MERCEDES VO" and the CHASIS column. Its filter
                ' holds two literals, so the list can name more than one brand.
                Return New ClassVenta(marca, tipoVenta, TipoRedVentas.ID_RED, TipoNivelRed.CONCESION, "galvalia_2012", "PELRAVEL", "MERCEDES VO", "Hoja1", "A1:G", "'Mercedes','Smart'", "CHASIS", redes)
            Case "SEA"
                redes.Add("1352")
                Return New ClassVenta(marca, tipoVenta, TipoRedVentas.ID_RED, TipoNivelRed.CONCESION, "galvalia_2012", "SEAT", "VN", "Hoja1", "A1:H", "'Seat'", "BASTIDOR", redes)
            Case "CUP"
                ' CUP and KIA add no network IDs, so they get an empty redes list.
                Return New ClassVenta(marca, tipoVenta, TipoRedVentas.ID_RED, TipoNivelRed.CONCESION, "galvalia_2012", "CUPRA", "VN", "Hoja1", "A1:H", "'Cupra'", "BASTIDOR", redes)
            Case "YAM"
                redes.Add("1377")
                Return New ClassVenta(marca, tipoVenta, TipoRedVentas.ID_RED, TipoNivelRed.CONCESION, "2wm_2012", "Yamaha", "VN", "Hoja1", "A1:P", "'Yamaha'", "BASTIDOR", redes)
            Case "KIA"
                Return New ClassVenta(marca, tipoVenta, TipoRedVentas.ID_RED, TipoNivelRed.CONCESION, "galvalia_2012", "KIA MOTORS", "VN", "KIA2310", "A1:O", "'KIA'", "VIN", redes)
            Case Else
                'NO IMPLEMENTADO
                Return Nothing
        End Select

    End Function

    Friend Function InsertarRegistroVentas(venta As ClassVenta, fichero As String) As Integer
        ' Stamps the local time at millisecond precision and converts the File_ID column of the
        ' returned row with CInt, which throws if that value is missing or not numeric.
        Return CInt(getDataRow(INSERT_REGISTRO_VENTA, {"fechaProcesamiento", "bbdd", "tipoVenta", "fichero"}, {Date.Now.ToString("yyyy-MM-dd HH:mm:ss.fff"), venta.Bbdd, venta.TipoVenta.ToString, fichero}, "Table", False, Nothing)("File_ID"))
    End Function

    ''' <summary>
    ''' Returns True when the processed-register query finds at least one row for the product, type,
    ''' year and month. A Nothing table or an empty result both count as no data.
    ''' </summary>
    Friend Function hayDatosMes(producto As String, tipoVenta As String, año As String, mes As String) As Boolean
        Dim r As Boolean
        Dim dt As DataTable = getDataTable(SELECT_REGISTRO_VENTA_PROCESADO, {"Producto", "TipoVenta", "Año", "Mes"}, {producto, tipoVenta, año, mes}, "Table", False, Nothing)
        If dt Is Nothing OrElse dt.Rows Is Nothing OrElse dt.Rows.Count = 0 Then
            r = False
        Else
            r = True
        End If
        Return r
    End Function

    Friend Function UpdateFechaRegistroVentas(venta As ClassVenta) As Integer
        ' Year and month come from the first six characters of FechaDesde, taken as four for the
        ' year and two for the month, so FechaDesde must be set and at least six characters long
        ' or Substring throws.
        Return executeNonQuery(UPDATE_REGISTRO_VENTA, {"añoVenta", "mesVenta", "File_ID"}, {venta.FechaDesde.Substring(0, 4), venta.FechaDesde.Substring(4, 2), venta.FileID.ToString}, Nothing)
    End Function

    Friend Function BorrarRegistrosVacios(venta As ClassVenta) As Integer
        ' Looks up the name of the second column of the table named Bbdd plus "_" plus the sale
        ' type inside database Bbdd. That name is substituted into the delete against TabOrigen.
        ' Rows(0) throws if the lookup returns no row.
        Dim dtSegundoCampo As DataTable = getDataTable(GET_SEGUNDO_CAMPO_TABLA.Replace("@tablaOrigen", venta.Bbdd & "_" & venta.TipoVenta.ToString).Replace("@bbdd", venta.Bbdd), "Table", False)
        executeNonQuery(BORRAR_REGISTROS_VACIOS.Replace("@tablaOrigen", venta.TabOrigen).Replace("@SegundoCampoTabla", dtSegundoCampo.Rows(0)(0)), {"File_ID"}, {venta.FileID.ToString}, Nothing)
        Return 0
    End Function

    ''' <summary>
    ''' Chooses the date-extraction query by sale type and brand, then reads the period back. For VO
    ''' there is a VAG query, a MER query, and a generic query for every other brand. For VN each
    ''' brand is tested with a separate If, and a brand that matches none of them inserts nothing.
    ''' </summary>
    Friend Function CrearTablaFechasVentas(venta As ClassVenta) As Integer
        'Cargar fila de la tabla fechas
        If venta.TipoVenta.ToString = "VO" Then
            If venta.Marca = "VAG" Then
                executeNonQuery(INSERT_DATES_FROM_VENTAS_VAG_VO.Replace("@tablaOrigen", venta.TabOrigen).Replace("@tablaFechas", venta.TabFechas), {"File_ID"}, {venta.FileID.ToString}, Nothing)
            ElseIf venta.Marca = "MER" Then
                executeNonQuery(INSERT_DATES_FROM_VENTAS_MER_VO.Replace("@tablaOrigen", venta.TabOrigen).Replace("@tablaFechas", venta.TabFechas), {"File_ID"}, {venta.FileID.ToString}, Nothing)
            Else
                executeNonQuery(INSERT_DATES_FROM_VENTAS_VO.Replace("@tablaOrigen", venta.TabOrigen).Replace("@tablaFechas", venta.TabFechas), {"File_ID"}, {venta.FileID.ToString}, Nothing)
            End If
        End If
        If venta.TipoVenta.ToString = "VN" Then
            ' KIA reuses the FCA date query.
            If venta.Marca = "FCA" Or venta.Marca = "KIA" Then
                executeNonQuery(INSERT_DATES_FROM_VENTAS_FCA_VN.Replace("@tablaOrigen", venta.TabOrigen).Replace("@tablaFechas", venta.TabFechas), {"File_ID"}, {venta.FileID.ToString}, Nothing)
            End If
            If venta.Marca = "HYU" Then
                executeNonQuery(INSERT_DATES_FROM_VENTAS_HYU_VN.Replace("@tablaOrigen", venta.TabOrigen).Replace("@tablaFechas", venta.TabFechas), {"File_ID"}, {venta.FileID.ToString}, Nothing)
            End If
            If venta.Marca = "SEA" Or venta.Marca = "CUP" Then
                executeNonQuery(INSERT_DATES_FROM_VENTAS_SEA_VN.Replace("@tablaOrigen", venta.TabOrigen).Replace("@tablaFechas", venta.TabFechas), {"File_ID"}, {venta.FileID.ToString}, Nothing)
            End If
            If venta.Marca = "VAG" Then
                executeNonQuery(INSERT_DATES_FROM_VENTAS_VAG_VN.Replace("@tablaOrigen", venta.TabOrigen).Replace("@tablaFechas", venta.TabFechas), {"File_ID"}, {venta.FileID.ToString}, Nothing)
            End If
            If venta.Marca = "AUD" Then
                executeNonQuery(INSERT_DATES_FROM_VENTAS_AUD_VN.Replace("@tablaOrigen", venta.TabOrigen).Replace("@tablaFechas", venta.TabFechas), {"File_ID"}, {venta.FileID.ToString}, Nothing)
            End If
            If venta.Marca = "LCV" Then
                ' LCV and SKO share this inline query. It first deletes the rows for this File_ID,
                ' so rerunning the same file does not duplicate them. Year and month come from
                ' Fecha_Baja, and the day is fixed at 1.
                executeNonQuery("
                DELETE FROM @tablaFechas WHERE File_ID=@File_ID
                INSERT INTO @tablaFechas
                select File_ID,ROWID, 
                year(Fecha_Baja) as AÑO,month(Fecha_Baja) as MES,1 as DIA --left(Fecha_Baja,2) as DIA 
                from @tablaOrigen where File_ID=@File_ID ".Replace("@tablaOrigen", venta.TabOrigen).Replace("@tablaFechas", venta.TabFechas), {"File_ID"}, {venta.FileID.ToString}, Nothing)
            End If
            If venta.Marca = "SKO" Then
                executeNonQuery("
                DELETE FROM @tablaFechas WHERE File_ID=@File_ID
                INSERT INTO @tablaFechas
                select File_ID,ROWID, 
                year(Fecha_Baja) as AÑO,month(Fecha_Baja) as MES,1 as DIA --left(Fecha_Baja,2) as DIA 
                from @tablaOrigen where File_ID=@File_ID ".Replace("@tablaOrigen", venta.TabOrigen).Replace("@tablaFechas", venta.TabFechas), {"File_ID"}, {venta.FileID.ToString}, Nothing)
            End If
            If venta.Marca = "YAM" Then
                executeNonQuery(INSERT_DATES_FROM_VENTAS_YAM_VN.Replace("@tablaOrigen", venta.TabOrigen).Replace("@tablaFechas", venta.TabFechas), {"File_ID"}, {venta.FileID.ToString}, Nothing)
            End If
        End If

        Dim dt As DataTable = Nothing
        ' The range is read from the dates table just filled. Rows(0) throws if the query returns
        ' no row.
        dt = getDataTable(GET_DATES_FROM_VENTAS.Replace("@tablaFechas", venta.TabFechas), {"File_ID"}, {venta.FileID.ToString}, "Table", False, Nothing)

        venta.FechaDesde = dt.Rows(0).Item("fechaDesde").ToString
        venta.FechaHasta = dt.Rows(0).Item("fechaHasta").ToString
        ' Only the first call has any effect, because it replaces the @WHEREFECHASVIVAS
        ' placeholder and leaves none behind. Later calls with another date change nothing, so
        ' this must run after FechaHasta is set and before TabProductoPELRAVEL is used.
        UpdateWhereTabProductoPELRAVEL(venta, venta.FechaHasta)

        ' Must follow the assignments above, because the register update splits FechaDesde into
        ' year and month.
        UpdateFechaRegistroVentas(venta)
        Return 0
    End Function

    ''' <summary>
    ''' For VN the placeholder becomes a condition keeping products whose validity covers the date,
    ''' running from Date_Initial to the last day of Date_Regs_End's month through EOMONTH. For
    ''' example, fecha F gives " And 'F' between Date_Initial and EOMONTH(Date_Regs_End) ", with F
    ''' placed into the SQL text as a quoted literal. For any other type the placeholder becomes a
    ''' single space, so no filter is added.
    ''' </summary>
    Public Function UpdateWhereTabProductoPELRAVEL(venta As ClassVenta, fecha As String) As Integer
        If venta.TipoVenta.ToString = "VN" Then
            venta.TabProductoPELRAVEL = venta.TabProductoPELRAVEL.Replace("@WHEREFECHASVIVAS", " And '" & fecha & "' between Date_Initial and EOMONTH(Date_Regs_End) ")
        Else
            venta.TabProductoPELRAVEL = venta.TabProductoPELRAVEL.Replace("@WHEREFECHASVIVAS", " ")
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Fills the territory-rejection table for this File_ID. For VO only VAG, LCV, AUD and MER load
    ''' rows, and all four share the VAG query, so other VO brands add nothing here.
    ''' </summary>
    Friend Function CrearTablaRechazosTerritorio(venta As ClassVenta) As Integer
        If venta.TipoVenta.ToString = "VO" AndAlso (venta.Marca = "VAG" Or venta.Marca = "LCV" Or venta.Marca = "AUD" Or venta.Marca = "MER") Then
            executeNonQuery(INSERT_TERRITORIO_RECHAZOS_VAG_VO.Replace("@tablaOrigen", venta.TabOrigen).Replace("@tablaTerrRechazos", venta.TabTerritorioRechazos), {"File_ID"}, {venta.FileID.ToString}, Nothing)
        End If
        ' Only the VN path runs the shared postcode and territory updates at the end of this
        ' block. VO rows are inserted but never updated here.
        If venta.TipoVenta.ToString = "VN" Then
            ' FCA has its own territory query, although it shares the date query with KIA.
            If venta.Marca = "FCA" Then
                executeNonQuery(INSERT_TERRITORIO_RECHAZOS_FCA_VN.Replace("@tablaOrigen", venta.TabOrigen).Replace("@tablaTerrRechazos", venta.TabTerritorioRechazos), {"File_ID"}, {venta.FileID.ToString}, Nothing)
            End If
            If venta.Marca = "HYU" Then
                executeNonQuery(INSERT_TERRITORIO_RECHAZOS_HYU_VN.Replace("@tablaOrigen", venta.TabOrigen).Replace("@tablaTerrRechazos", venta.TabTerritorioRechazos), {"File_ID"}, {venta.FileID.ToString}, Nothing)
            End If
            If venta.Marca = "SEA" Or venta.Marca = "CUP" Then
                executeNonQuery(INSERT_TERRITORIO_RECHAZOS_SEA_VN.Replace("@tablaOrigen", venta.TabOrigen).Replace("@tablaTerrRechazos", venta.TabTerritorioRechazos), {"File_ID"}, {venta.FileID.ToString}, Nothing)
            End If
            If venta.Marca = "VAG" Then

                executeNonQuery(INSERT_TERRITORIO_RECHAZOS_VAG_VN.Replace("@tablaOrigen", venta.TabOrigen).Replace("@tablaTerrRechazos", venta.TabTerritorioRechazos), {"File_ID"}, {venta.FileID.ToString}, Nothing)
            End If
            If venta.Marca = "AUD" Then
                executeNonQuery(INSERT_TERRITORIO_RECHAZOS_AUD_VN.Replace("@tablaOrigen", venta.TabOrigen).Replace("@tablaTerrRechazos", venta.TabTerritorioRechazos), {"File_ID"}, {venta.FileID.ToString}, Nothing)
            End If
            If venta.Marca = "LCV" Then
                ' Locality starts empty, IDPROV_PELRAVEL starts at -1, and the PELRAVEL columns start as
                ' typed blanks. The shared updates after this block then work on the rows of this
                ' File_ID.
                executeNonQuery("     
                        DELETE FROM @tablaTerrRechazos WHERE File_ID=@File_ID
                        INSERT INTO @tablaTerrRechazos
                        SELECT File_ID,ROWID,[Descripción_Provincia] as Provincia_Venta,'',[Cod._Postal_Cliente],-1 as IDPROV_PELRAVEL,
                        cast('' as nvarchar(150)) as PROV_PELRAVEL,cast('' as nvarchar(150)) as NMUNI_PELRAVEL,cast('' as nvarchar(5)) as CP_PELRAVEL
                        FROM @tablaOrigen where File_ID=@File_ID".Replace("@tablaOrigen", venta.TabOrigen).Replace("@tablaTerrRechazos", venta.TabTerritorioRechazos), {"File_ID"}, {venta.FileID.ToString}, Nothing)
            End If
            If venta.Marca = "SKO" Then
                executeNonQuery("     
                        DELETE FROM @tablaTerrRechazos WHERE File_ID=@File_ID
                        INSERT INTO @tablaTerrRechazos
                        SELECT File_ID,ROWID,[Descripción_Provincia] as Provincia_Venta,'',[Cod._Postal_Cliente],-1 as IDPROV_PELRAVEL,
                        cast('' as nvarchar(150)) as PROV_PELRAVEL,cast('' as nvarchar(150)) as NMUNI_PELRAVEL,cast('' as nvarchar(5)) as CP_PELRAVEL
                        FROM @tablaOrigen where File_ID=@File_ID".Replace("@tablaOrigen", venta.TabOrigen).Replace("@tablaTerrRechazos", venta.TabTerritorioRechazos), {"File_ID"}, {venta.FileID.ToString}, Nothing)
            End If
            If venta.Marca = "YAM" Then
                executeNonQuery(INSERT_TERRITORIO_RECHAZOS_YAM_VN.Replace("@tablaOrigen", venta.TabOrigen).Replace("@tablaTerrRechazos", venta.TabTerritorioRechazos), {"File_ID"}, {venta.FileID.ToString}, Nothing)
            End If
            If venta.Marca = "KIA" Then
                executeNonQuery(INSERT_TERRITORIO_RECHAZOS_KIA_VN.Replace("@tablaOrigen", venta.TabOrigen).Replace("@tablaTerrRechazos", venta.TabTerritorioRechazos), {"File_ID"}, {venta.FileID.ToString}, Nothing)
            End If

            'Appleible en todos los casos:
            executeNonQuery(UPDATE_TERRITORIO_RECHAZOS_UPDATE_PROV_BY_CPOST.Replace("@tablaOrigen", venta.TabOrigen).Replace("@tablaTerrRechazos", venta.TabTerritorioRechazos), {"File_ID"}, {venta.FileID.ToString}, Nothing)
            ' Runs after the province-by-postcode update, on every VN brand including those that
            ' inserted nothing. This query only needs the rejection table name replaced.
            executeNonQuery(UPDATES_TERRITORIO_RECHAZOS.Replace("@tablaTerrRechazos", venta.TabTerritorioRechazos), {"File_ID"}, {venta.FileID.ToString}, Nothing)
        End If

        Return 0
    End Function

    ''' <summary>
    ''' Only rows whose PELRAVEL province, municipality and postcode find no territorio_7 match are
    ''' counted. They are grouped by the sale values with nulls shown as '', most frequent first.
    ''' Casting to int ignores leading zeros, and SQL Server turns '' into 0 but raises an error on
    ''' non-numeric text.
    ''' </summary>
    Friend Function CargarRechazosTerritorio(venta As ClassVenta) As DataTable
        Return getDataTable("
                SELECT isnull([Provincia_Venta],'') as [Provincia_Venta],  isnull([Localidad_Venta],'') as [Localidad_Venta], isnull([CP_Venta],'') as [CP_Venta],count(*) as NumReg	
                FROM  @tablaTerrRechazos a left join administracionOnline.dbo.territorio_7 b
                ON a.[PROV_PELRAVEL]=b.PROVINCIA and a.[NMUNI_PELRAVEL]=b.NMUNI and cast(a.[CP_PELRAVEL] as int)=cast(b.CPOST as int)
                where b.CPOST is null and File_ID=@File_ID group by [Provincia_Venta], [Localidad_Venta], [CP_Venta]
                order by count(*) desc ".Replace("@tablaTerrRechazos", venta.TabTerritorioRechazos), {"File_ID"}, {venta.FileID.ToString}, "Table", False, Nothing)
    End Function

    ''' <summary>
    ''' Loads the PELRAVEL territory reference as a table, with no parameters.
    ''' </summary>
    Friend Function CargarTerritorioPELRAVEL() As DataTable
        Return getDataTable(CARGAR_TERRITORIO_PELRAVEL, "Table", False)
    End Function

    Protected UPDATE_BY_SUBRED_FCA_VN As String = "
                select 
                a.@marca as cod_secundario,cod_principal=case when a.concesionario_de_venta=a.Fiat then a.@marca else b.@marca_Ppal end 
                into #subred
                FROM @tablaSubRed a,
                (select distinct concesionario_de_venta,Fiat,@marca as @marca_Ppal from @tablaSubRed where @marca is not null)b 
                where a.concesionario_de_venta=b.concesionario_de_venta
                and b.concesionario_de_venta=b.Fiat
                and a.@marca is not null

                UPDATE @tablaRedRechazos set
                Cod_Concesionario_Venta=right('0000000' + cast(a.cod_principal as varchar(7)),7)
                from #subred a
                Where File_Id=@File_ID 
                and right('0000000' + cast(@tablaRedRechazos.Cod_Concesionario_Venta as varchar(7)),7)=right('0000000' + cast(a.cod_secundario as varchar(7)),7)  "

    ''' <summary>
    ''' Runs one query for all brands and types. It copies product and registration-date rows from
    ''' the origin table into the table named by TabProductoFechaMatriculacion for this File_ID.
    ''' </summary>
    Friend Function CrearTablaProductoFechasMatriculacion(venta As ClassVenta) As Integer
        executeNonQuery(INSERT_PRODUCTO_FECHA_MATRICULACION.Replace("@tablaOrigen", venta.TabOrigen).Replace("@tablaProdFechaMatriculacion", venta.TabProductoFechaMatriculacion), {"File_ID"}, {venta.FileID.ToString}, Nothing)
        Return 0
    End Function
End Class
