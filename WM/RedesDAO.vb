Imports System.Text
Imports PELRAVEL_Base
Imports NorraNix
''' <summary>
''' Data access for networks ("redes") and their hierarchy tables: the Redes_7 header table plus
''' region, arma, zona, concesion, punto de venta and red rows, where red rows tie postal codes to
''' puntos de venta with a SPLIT share. Nearly every query carries the literal token
''' [SchemaDataBase], and each method replaces it with the caller's database name in brackets just
''' before running. Lookups go through the inherited getDataTable, getDataRow, getDataSet and
''' executeNonQuery, with values bound through parallel name and value arrays. The methods whose
''' names end in SQL, and the report builder, only return finished SQL text, with quote-doubled
''' values spliced in.
''' </summary>
Public Class RedesDAO
    Inherits SqlBase

    Private Const IDRED_TO_NOMBRERED As String = "
        SELECT NOMBRE
        FROM [SchemaDataBase].dbo.redes_7
        WHERE ID_RED = @idRed"
    Private Const COPIAR_DE_TABLAS_REDES7_A_REDES As String = "DECLARE @IdRed int=@idRedNew --redes_7
                    DECLARE @IdRedNew int=@idRedOld --redes

                    delete from [SchemaDataBase].dbo.Zona_Redes where ID_RED=@IdRedNew
                    insert into [SchemaDataBase].dbo.Zona_Redes
                    SELECT @IdRedNew, [EMPRESA], [IDZONA], [NOMBRE] FROM [SchemaDataBase].dbo.[Zona_Redes_7] where ID_RED=@IdRed


                    insert into [SchemaDataBase].dbo.Concesion_Redes
                    SELECT @IdRedNew, [EMPRESA], [IDZONA], [IDCONCESION], [NOMBRE], [DIRECCION], [MUNICIPIO], [CP], [PROVINCIA], [TLFNO], [FAX], [EMAIL], [CONTACTO], [LONGITUD], [LATITUD], 
                           [CODCONCESION], [OPEN_POINT] FROM [SchemaDataBase].dbo.[Concesion_Redes_7] where ID_RED=@IdRed

                    insert into [SchemaDataBase].dbo.puntosventa_Redes
                    SELECT @IdRedNew, [EMPRESA], [IDZONA], [IDCONCESION], [IDPV], [NOMBRE], [DIRECCION], [MUNICIPIO], [CP], [PROVINCIA], [TLFNO], [FAX], [EMAIL], [CONTACTO], [LONGITUD], [LATITUD],
                          [CODPV] FROM [SchemaDataBase].dbo.[puntosventa_Redes_7] where ID_RED=@IdRed

                    insert into [SchemaDataBase].dbo.Red_Redes
                    SELECT @IdRedNew, [EMPRESA], [IDZONA], [IDCONCESION], [IDPROV], [NMUNI], [CPOST], [IDPV], [SPLIT]    FROM [SchemaDataBase].dbo.[Red_Redes_7] where ID_RED=@IdRed

                    delete from [SchemaDataBase].dbo.Region_Redes where ID_RED=@IdRedNew
                    insert into [SchemaDataBase].dbo.Region_Redes
                    SELECT @IdRedNew, [EMPRESA], [IDREGION], [NOMBRE] FROM [SchemaDataBase].dbo.[Region_Redes_7] where ID_RED=@IdRed

                    delete from [SchemaDataBase].dbo.Idr_idp_Redes where ID_RED=@IdRedNew
                    insert into [SchemaDataBase].dbo.Idr_idp_Redes
                    SELECT @IdRedNew, [EMPRESA], [IDREGION], [IDPROV] FROM [SchemaDataBase].dbo.[Idr_idp_Redes_7] where ID_RED=@IdRed"

    ''' <summary>
    ''' Lists the networks a user may choose from. An admin gets every network of empresa; anyone
    ''' else gets the visible-only form built in the branch below. Rows come sorted by carpeta, then
    ''' nombre. The DataTable from getDataTable is returned as is, with no Nothing-on-empty
    ''' handling.
    ''' </summary>
    Public Function getRedesPorUserInfo(ByVal adminRed As Boolean, ByVal red As String, ByVal dataBase As String, ByVal empresa As String) As DataTable
        ' Admin form of the query: all networks of empresa, bound as @Empresa, with no visibility
        ' filter.
        Dim query As String = "Select * from [SchemaDataBase].dbo.Redes_7 where EMPRESA = @Empresa "
        Dim paramNames As String() = New String() {"Empresa"}
        Dim paramValues As Object() = New Object() {empresa}

        ' For a non-admin the query string is rebuilt from scratch. The final text therefore
        ' filters EMPRESA by the red argument instead of empresa and keeps only rows with VISIBLE
        ' = 1. The parameter arrays are replaced to match, binding just Red.
        If (adminRed = False) Then
            query += "and VISIBLE = 1 "
            query = "Select * from [SchemaDataBase].dbo.Redes_7 where EMPRESA = @Red and VISIBLE = 1 "
            paramNames = New String() {"Red"}
            paramValues = New Object() {red}
        End If
        ' The ordering is appended after the branch so that both query forms share it. Each
        ' fragment ends in a space, which keeps the concatenated tokens apart.
        query += "order by carpeta, nombre"
        ' The database name is spliced in as text because an identifier cannot be a bound
        ' parameter. Pass it without brackets, since the format adds them: Ventas becomes
        ' [Ventas].dbo.Redes_7.
        query = query.Replace("[SchemaDataBase]", String.Format("[{0}]", dataBase))

        Try
            Return getDataTable(query, paramNames, paramValues)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Sets the network assigned to a user. One batch deletes every Redes_Usuarios row for ID_USER,
    ''' then inserts the pair (idUnico, idRed), so after a successful run that user has the one
    ''' assignment row written here. Both values are bound as parameters, and the result of
    ''' executeNonQuery is returned unchanged.
    ''' </summary>
    Public Function userInfoCambioDeRed(ByVal idUnico As String, ByVal idRed As String, ByVal dataBase As String) As Integer
        Dim query As String = "DELETE [SchemaDataBase].dbo.Redes_Usuarios 
             WHERE ID_USER = @IdUnico 
         
             INSERT INTO [SchemaDataBase].dbo.Redes_Usuarios 
             (ID_USER, 
              ID_RED 
             ) 
             VALUES
             (@IdUnico, 
              @idRed 
             )"

        Try
            query = query.Replace("[SchemaDataBase]", String.Format("[{0}]", dataBase))
            Return Me.executeNonQuery(query, New String() {"idUnico", "idRed"}, New Object() {idUnico, idRed})
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Returns the NOMBRE of the network with the given id. getDataRow supplies the row and the
    ''' column is read by name. CStr on a DBNull NOMBRE raises InvalidCastException, which reaches
    ''' the caller through the Catch.
    ''' </summary>
    Public Function getUserInfoNombreRed(ByVal idRed As String, ByVal dataBase As String) As String
        Try
            Return CStr(getDataRow(IDRED_TO_NOMBRERED.Replace("[SchemaDataBase]", String.Format("[{0}]", dataBase)),
                              New String() {"idRed"}, New String() {idRed})("NOMBRE"))
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Official network of one empresa whose SUBEMPRESA text contains the given value;
    ''' getRedOficial builds the LIKE pattern. SUBEMPRESA can hold several values separated by '|',
    ''' as the XML split query further down shows, and a containment match finds a single value
    ''' inside such a list.
    ''' </summary>
    Private Const RED_OFICIAL = "SELECT ID_RED, empresa, carpeta, nombre, create_user, create_date, visible, user_mod, last_mod, subempresa, es_oficial FROM [SchemaDataBase].[dbo].[Redes_7] " +
                                "WHERE EMPRESA = @Empresa " +
                                "      AND SUBEMPRESA like @Subempresa and es_oficial = 1"

    ''' <summary>
    ''' Returns the first official network for empresa and subempresa, or Nothing when none matches.
    ''' ConvertidoresDatatable maps the rows to Red objects.
    ''' </summary>
    Public Function getRedOficial(ByVal dataBase As String, ByVal empresa As String, ByVal subempresa As String) As Red
        Try
            Dim dt As DataTable = getDataTable(RED_OFICIAL.Replace("[SchemaDataBase]", String.Format("[{0}]", dataBase)),
                                               New String() {"Empresa", "Subempresa"},
                                               New String() {empresa, "%" & subempresa & "%"})
            ' Zero rows yields Nothing rather than an exception, so callers must check for Nothing
            ' before using the result.
            If (dt.Rows.Count = 0) Then
                Return Nothing
            End If
            ' The SQL has no ORDER BY. When several official networks match, which one lands at
            ' index 0 depends on the order in which the database returns the rows.
            Return ConvertidoresDatatable.dataTableToListOfCustomType(Of Red)(dt).Item(0)
        Catch ex As Exception
            Throw
        End Try
    End Function

#Region "Generar Interface TOTAL"
    Public GET_TERRITORIO_USUARIO As String = " Select * INTO #idr_idp_redes_7 FROM [@BaseDatos].[dbo].idr_idp_redes_7 WHERE ID_RED = @IdRed " &
        " Select * INTO #Region_Redes_7 FROM [@BaseDatos].[dbo].Region_Redes_7 WHERE ID_RED = @IdRed " &
        " Select * INTO #Provincia FROM administracionOnline.dbo.usrProvinciasOnline WHERE IdUser = @IdUser " &
        "      And PassUser = @PassUser " &
        "      And Bbdd = @BbDd " &
        "      And Product = @Product " &
        " Select * INTO #red_redes_7 FROM [@BaseDatos].[dbo].red_redes_7 WHERE ID_RED = @IdRed " &
        " Select * INTO #zona_redes_7 FROM [@BaseDatos].[dbo].zona_redes_7 WHERE ID_RED = @IdRed " &
        " Select * INTO #concesion_redes_7 FROM [@BaseDatos].[dbo].concesion_redes_7 WHERE ID_RED = @IdRed " &
        " Select * INTO #puntosventa_redes_7 FROM [@BaseDatos].[dbo].puntosventa_redes_7 WHERE ID_RED = @IdRed " &
        " Select * INTO #Arma_redes_7 FROM [@BaseDatos].[dbo].Arma_redes_7 WHERE ID_RED = @IdRed " &
        " Select DISTINCT red.id_red             As IdRed, " &
        "region.idregion        As idRegion, " &
        "region.nombre          As RNombre, " &
        "arma.idarma            As IdArMa, " &
        "arma.nombre            As ANombre, " &
        "zona.idzona            As IdZona, " &
        "zona.nombre            As ZNombre, " &
        "concesion.nombre       As CNombre, " &
        "concesion.idconcesion  As IdConcesion, " &
        "concesion.codconcesion As CodConcesion, " &
        "puntos.idpv            As IdPV, " &
        "puntos.codpv           As CodPV, " &
        "puntos.nombre          As PNombre, " &
        "provincia.idprov       As IdProv, " &
        "provincia.provincia    As NProv, " &
        "red.nmuni              As NMuni, " &
        "red.cpost              As CPost, " &
        "((SPLIT * 1.0) / 100 ) As split " &
        "INTO #region FROM((((((#idr_idp_redes_7 idr_idp " &
        "          INNER JOIN #region_redes_7 region On idr_idp.IDREGION = region.IDREGION " &
        "                                               And idr_idp.EMPRESA = region.EMPRESA " &
        "                                               And idr_idp.ID_RED = region.ID_RED) " &
        "          INNER JOIN #Provincia As provincia On idr_idp.IDPROV = provincia.IDPROV) " &
        "          INNER JOIN #red_redes_7 red On provincia.IDPROV = red.IDPROV) " &
        "          INNER JOIN #zona_redes_7 zona On red.IDZONA = zona.IDZONA " &
        "                                           And red.EMPRESA = zona.EMPRESA " &
        "                                           And red.ID_RED = zona.ID_RED " &
        "                                           And red.IDARMA = zona.IDARMA) " &
        "          INNER JOIN #concesion_redes_7 concesion On red.IDCONCESION = concesion.IDCONCESION " &
        "                                                     And zona.IDZONA = concesion.IDZONA " &
        "                                                     And zona.EMPRESA = concesion.EMPRESA " &
        "                                                     And zona.ID_RED = concesion.ID_RED " &
        "                                                     And zona.IDARMA = concesion.IDARMA) " &
        "          INNER JOIN #puntosventa_redes_7 puntos On red.IDCONCESION = puntos.IDCONCESION " &
        "                                                    And red.IDZONA = puntos.IDZONA " &
        "                                                    And red.EMPRESA = puntos.EMPRESA " &
        "                                                    And red.ID_RED = puntos.ID_RED " &
        "                                                    And red.IDPV = puntos.IDPV " &
        "                                                    And red.IDARMA = puntos.IDARMA) " &
        "          INNER JOIN #Arma_redes_7 Arma On red.EMPRESA = Arma.EMPRESA " &
        "                                           And red.ID_RED = Arma.ID_RED " &
        "                                           And red.IDARMA = Arma.IDARMA"

#End Region

    ''' <summary>
    ''' Reads the Redes_7 columns that Red is mapped from. There is no filter, so every network in
    ''' the database is read.
    ''' </summary>
    Private Const GET_TODAS_REDES As String = "SELECT ID_RED, empresa, carpeta, nombre, create_user, create_date, visible, user_mod, last_mod, subempresa, es_oficial FROM [SchemaDataBase].[dbo].[Redes_7] "
    ''' <summary>
    ''' Same read against the older Redes table, which is queried without the subempresa and
    ''' es_oficial columns. Red objects built from it therefore get no values from those two
    ''' columns.
    ''' </summary>
    Private Const GET_TODAS_REDES_OLD As String = "SELECT ID_RED, empresa, carpeta, nombre, create_user, create_date, visible, user_mod, last_mod FROM [SchemaDataBase].[dbo].[Redes] "
    ''' <summary>
    ''' Maps every network to Red. An empty table gives Nothing rather than an empty list, so a For
    ''' Each over the result needs a Nothing check first.
    ''' </summary>
    Public Function getTodasRedes(ByVal dataBase As String) As List(Of Red)
        Try
            Dim dt As DataTable = getDataTable(GET_TODAS_REDES.Replace("[SchemaDataBase]", String.Format("[{0}]", dataBase)))
            If (dt.Rows.Count = 0) Then
                Return Nothing
            End If
            ' The whole list is returned in database order, since the query has no ORDER BY.
            Return ConvertidoresDatatable.dataTableToListOfCustomType(Of Red)(dt)
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Same as getTodasRedes but reads the older Redes table, with the same Nothing-on-empty rule.
    ''' </summary>
    Public Function getTodasRedesOld(ByVal dataBase As String) As List(Of Red)
        Try
            Dim dt As DataTable = getDataTable(GET_TODAS_REDES_OLD.Replace("[SchemaDataBase]", String.Format("[{0}]", dataBase)))
            If (dt.Rows.Count = 0) Then
                Return Nothing
            End If
            Return ConvertidoresDatatable.dataTableToListOfCustomType(Of Red)(dt)
        Catch ex As Exception
            Throw
        End Try
    End Function


    ''' <summary>
    ''' Sorts visible networks first (VISIBLE DESC), then by ES_OFICIAL ascending, then by name.
    ''' Within each visibility group, networks with ES_OFICIAL 0 therefore come before those with 1.
    ''' Only ID_RED and NOMBRE are returned.
    ''' </summary>
    Private Const GET_REDES_EMPRESA As String = " SELECT ID_RED,        NOMBRE FROM [SchemaDataBase].dbo.redes_7 WHERE empresa = @Empresa ORDER BY VISIBLE DESC,          ES_OFICIAL,          NOMBRE"

    ''' <summary>
    ''' Returns the id-and-name list for one empresa. Any exception is swallowed and turned into
    ''' Nothing, while a successful query with no matches returns the table from getDataTable.
    ''' Nothing therefore signals an error, not an empty result.
    ''' </summary>
    Public Function getRedesPorEmpresa(ByVal dataBase As String, ByVal o_empresa As String) As DataTable
        Try
            Return getDataTable(GET_REDES_EMPRESA.Replace("[SchemaDataBase]", String.Format("[{0}]", dataBase)), New String() {"Empresa"}, New Object() {o_empresa})
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Private Const PUSHPIN_CONCESIONES_PROV As String = " SELECT NOMBRE,       LONGITUD,        LATITUD FROM [SchemaDataBase].[dbo].[Concesion_Redes_7] WHERE ID_RED = @Id_Red       AND (ISNUMERIC(LONGITUD) = 1            AND ISNUMERIC(LATITUD) = 1)       AND (LONGITUD <> 0            AND LATITUD <> 0)      AND provincia in (@InProvincias) "

    ''' <summary>
    ''' Fills in the province list through agregarParametrosLista, then runs the query. Any
    ''' exception, including one caused by a malformed list, becomes a Nothing return.
    ''' </summary>
    Public Function getPushPinConcesionesProvincias(ByVal dataBase As String, ByVal IdRed As String, ByVal InProvincias As String) As DataTable
        Try
            Dim query As String = PUSHPIN_CONCESIONES_PROV.Replace("[SchemaDataBase]", String.Format("[{0}]", dataBase))
            ' Id_Red goes into the lists first. The helper then appends one name and one value per
            ' province to these same lists, so the two arrays stay aligned index by index when
            ' passed to getDataTable.
            Dim nombres As New List(Of String) From {"Id_Red"}
            Dim valores As New List(Of Object) From {IdRed}
            ' Example: InProvincias MADRID','TOLEDO produces Prov0 = MADRID and Prov1 = TOLEDO,
            ' and the SQL text becomes provincia in (@Prov0, @Prov1).
            query = query.Replace("@InProvincias", String.Join(", ", agregarParametrosLista("Prov", InProvincias, nombres, valores)))
            Return getDataTable(query, nombres.ToArray(), valores.ToArray())
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Turns a list separated by quote-comma-quote into numbered parameters. For each element it
    ''' appends prefijo plus the index to nombres and the element itself to valores. It returns the
    ''' matching @ markers in the same order, so one call both extends the caller's parameter lists
    ''' and yields the text for an IN clause. Several prefixes can share the same lists, because
    ''' each name carries its own prefix.
    ''' </summary>
    Private Shared Function agregarParametrosLista(ByVal prefijo As String, ByVal lista As String, ByVal nombres As List(Of String), ByVal valores As List(Of Object)) As List(Of String)
        ' The separator is the three characters ',' (quote, comma, quote), so the input must come
        ' without its outer quotes. A','B gives A and B, whereas 'A','B' gives 'A and B' with a
        ' stray quote kept in each value. Nothing or an empty string gives one empty element, and
        ' so one parameter whose value is an empty string.
        Dim elementos As String() = If(lista, String.Empty).Split(New String() {"','"}, StringSplitOptions.None)
        Dim marcadores As New List(Of String)
        ' Indexes start at 0, so a three-element list yields names Prov0, Prov1 and Prov2 and
        ' markers @Prov0, @Prov1 and @Prov2.
        For i As Integer = 0 To elementos.Length - 1
            nombres.Add(prefijo & CStr(i))
            valores.Add(elementos(i))
            marcadores.Add("@" & prefijo & CStr(i))
        Next
        Return marcadores
    End Function

    ''' <summary>
    ''' Same pin query as PUSHPIN_CONCESIONES_PROV, reading puntosventa_Redes_7 instead of
    ''' Concesion_Redes_7.
    ''' </summary>
    Private Const PUSHPIN_PUNTOS_VENTA_PROV As String = " SELECT NOMBRE,       LONGITUD,        LATITUD FROM [SchemaDataBase].[dbo].[puntosventa_Redes_7] WHERE ID_RED = @Id_Red       AND (ISNUMERIC(LONGITUD) = 1            AND ISNUMERIC(LATITUD) = 1)       AND (LONGITUD <> 0            AND LATITUD <> 0)      AND provincia in (@InProvincias) "

    ''' <summary>
    ''' Same flow as getPushPinConcesionesProvincias, for puntos de venta: Id_Red goes in first, the
    ''' province markers are appended after it, and any exception returns Nothing.
    ''' </summary>
    Public Function getPushPinPuntosVentaProvincias(ByVal dataBase As String, ByVal IdRed As String, ByVal InProvincias As String) As DataTable
        Try
            Dim query As String = PUSHPIN_PUNTOS_VENTA_PROV.Replace("[SchemaDataBase]", String.Format("[{0}]", dataBase))
            Dim nombres As New List(Of String) From {"Id_Red"}
            Dim valores As New List(Of Object) From {IdRed}
            query = query.Replace("@InProvincias", String.Join(", ", agregarParametrosLista("Prov", InProvincias, nombres, valores)))
            Return getDataTable(query, nombres.ToArray(), valores.ToArray())
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' All Concesion_Redes_7 columns for one network, IDARMA included, in the shape that Concesion
    ''' is mapped from.
    ''' </summary>
    Private Const CONCESIONES_POR_RED As String = "SELECT  [ID_RED] ,[EMPRESA] ,[IDZONA] ,[IDCONCESION] ,[NOMBRE] ,[DIRECCION] ,[MUNICIPIO] ,[CP] ,[PROVINCIA] ,[TLFNO] ,[FAX] ,[EMAIL] ,[CONTACTO] ,[LONGITUD] ,[LATITUD] ,[CODCONCESION] ,[OPEN_POINT] ,[IDARMA]  FROM [SchemaDataBase].[dbo].[Concesion_Redes_7] where id_red=@ID_RED"

    ''' <summary>
    ''' Older-table variant. Concesion_Redes is read with a constant empty IDARMA column, so the
    ''' result has the same columns as the current query and maps onto Concesion the same way.
    ''' </summary>
    Private Const CONCESIONES_POR_RED_OLD As String = "SELECT  [ID_RED] ,[EMPRESA] ,[IDZONA] ,[IDCONCESION] ,[NOMBRE] ,[DIRECCION] ,[MUNICIPIO] ,[CP] ,[PROVINCIA] ,[TLFNO] ,[FAX] ,[EMAIL] ,[CONTACTO] ,[LONGITUD] ,[LATITUD] ,[CODCONCESION] ,[OPEN_POINT] ,'' as [IDARMA]  FROM [SchemaDataBase].[dbo].[Concesion_Redes] where id_red=@ID_RED"

    ''' <summary>
    ''' Returns the network's concesiones, or Nothing when it has none. idred is handed over in its
    ''' string form, so 42 travels as "42".
    ''' </summary>
    Public Function getConcesiones(ByVal dataBase As String, ByVal idred As Integer) As List(Of Concesion)
        Try
            Dim dt As DataTable = getDataTable(CONCESIONES_POR_RED.Replace("[SchemaDataBase]", String.Format("[{0}]", dataBase)),
                                               New String() {"ID_RED"}, New String() {CStr(idred)})
            If (dt.Rows.Count = 0) Then
                Return Nothing
            End If
            Return ConvertidoresDatatable.dataTableToListOfCustomType(Of Concesion)(dt)
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Same as getConcesiones but reads the older Concesion_Redes table, with IDARMA always empty.
    ''' </summary>
    Public Function getConcesionesOLD(ByVal dataBase As String, ByVal idred As Integer) As List(Of Concesion)
        Try
            Dim dt As DataTable = getDataTable(CONCESIONES_POR_RED_OLD.Replace("[SchemaDataBase]", String.Format("[{0}]", dataBase)),
                                               New String() {"ID_RED"}, New String() {CStr(idred)})
            If (dt.Rows.Count = 0) Then
                Return Nothing
            End If
            Return ConvertidoresDatatable.dataTableToListOfCustomType(Of Concesion)(dt)
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' All puntosventa_Redes_7 columns for one network, in the shape that PuntoVenta is mapped
    ''' from.
    ''' </summary>
    Private Const PUNTOS_VENTA_POR_RED As String = "SELECT [ID_RED] ,[EMPRESA] ,[IDZONA] ,[IDCONCESION] ,[IDPV] ,[NOMBRE] ,[DIRECCION] ,[MUNICIPIO] ,[CP] ,[PROVINCIA] ,[TLFNO] ,[FAX] ,[EMAIL] ,[CONTACTO] ,[LONGITUD] ,[LATITUD] ,[CODPV] ,[IDARMA] FROM [SchemaDataBase].[dbo].[puntosventa_Redes_7] where id_red=@ID_RED "

    ''' <summary>
    ''' Older-table variant with an empty IDARMA column in place of the real one, giving the same
    ''' shape as the current query.
    ''' </summary>
    Private Const PUNTOS_VENTA_POR_RED_OLD As String = "SELECT [ID_RED] ,[EMPRESA] ,[IDZONA] ,[IDCONCESION] ,[IDPV] ,[NOMBRE] ,[DIRECCION] ,[MUNICIPIO] ,[CP] ,[PROVINCIA] ,[TLFNO] ,[FAX] ,[EMAIL] ,[CONTACTO] ,[LONGITUD] ,[LATITUD] ,[CODPV] ,'' as IDARMA FROM [SchemaDataBase].[dbo].[puntosventa_Redes] where id_red=@ID_RED "

    ''' <summary>
    ''' Narrows PUNTOS_VENTA_POR_RED to the rows with a single punto de venta code within the
    ''' network.
    ''' </summary>
    Private Const PUNTOS_VENTA_POR_RED_Y_CODPV As String = "SELECT [ID_RED] ,[EMPRESA] ,[IDZONA] ,[IDCONCESION] ,[IDPV] ,[NOMBRE] ,[DIRECCION] ,[MUNICIPIO] ,[CP] ,[PROVINCIA] ,[TLFNO] ,[FAX] ,[EMAIL] ,[CONTACTO] ,[LONGITUD] ,[LATITUD] ,[CODPV] ,[IDARMA] FROM [SchemaDataBase].[dbo].[puntosventa_Redes_7] where id_red=@ID_RED  and codpv=@codpv"

    ''' <summary>
    ''' Returns every punto de venta of the network mapped to PuntoVenta, or Nothing when the
    ''' network has none.
    ''' </summary>
    Public Function getPuntosVenta(ByVal dataBase As String, ByVal idred As Integer) As List(Of PuntoVenta)
        Try
            Dim dt As DataTable = getDataTable(PUNTOS_VENTA_POR_RED.Replace("[SchemaDataBase]", String.Format("[{0}]", dataBase)),
                                               New String() {"ID_RED"}, New String() {CStr(idred)})
            If (dt.Rows.Count = 0) Then
                Return Nothing
            End If
            Return ConvertidoresDatatable.dataTableToListOfCustomType(Of PuntoVenta)(dt)
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Same read from the older puntosventa_Redes table, with IDARMA empty and Nothing on zero
    ''' rows.
    ''' </summary>
    Public Function getPuntosVentaOLD(ByVal dataBase As String, ByVal idred As Integer) As List(Of PuntoVenta)
        Try
            Dim dt As DataTable = getDataTable(PUNTOS_VENTA_POR_RED_OLD.Replace("[SchemaDataBase]", String.Format("[{0}]", dataBase)),
                                               New String() {"ID_RED"}, New String() {CStr(idred)})
            If (dt.Rows.Count = 0) Then
                Return Nothing
            End If
            Return ConvertidoresDatatable.dataTableToListOfCustomType(Of PuntoVenta)(dt)
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Overload that also filters by codpv. It still returns a list, or Nothing when the code is
    ''' absent, so a caller wanting a single entry takes the first element after the Nothing check.
    ''' </summary>
    Public Function getPuntosVenta(ByVal dataBase As String, ByVal idred As Integer, ByVal codpv As String) As List(Of PuntoVenta)
        Try
            Dim dt As DataTable = getDataTable(PUNTOS_VENTA_POR_RED_Y_CODPV.Replace("[SchemaDataBase]", String.Format("[{0}]", dataBase)),
                                               New String() {"ID_RED", "codpv"}, New String() {CStr(idred), codpv})
            If (dt.Rows.Count = 0) Then
                Return Nothing
            End If
            Return ConvertidoresDatatable.dataTableToListOfCustomType(Of PuntoVenta)(dt)
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Pin data with contact fields for every punto de venta of a network that has numeric,
    ''' non-zero coordinates. There is no province filter.
    ''' </summary>
    Private Const PUSHPIN_PUNTOS_VENTA As String = "SELECT NOMBRE, CODPV, DIRECCION, PROVINCIA, MUNICIPIO, CP, TLFNO, FAX, EMAIL, CONTACTO,       LONGITUD,        LATITUD FROM [SchemaDataBase].[dbo].[puntosventa_Redes_7] WHERE ID_RED = @ID_RED       AND (ISNUMERIC(LONGITUD) = 1            AND ISNUMERIC(LATITUD) = 1)       AND (LONGITUD <> 0            AND LATITUD <> 0)"

    ''' <summary>
    ''' Unlike the list readers, this returns the DataTable even when it has no rows. A network
    ''' without usable coordinates therefore yields an empty table, not Nothing.
    ''' </summary>
    Public Function getPushPinPuntosVenta(ByVal dataBase As String, ByVal idred As Integer) As DataTable
        Try
            Dim dt As DataTable = getDataTable(PUSHPIN_PUNTOS_VENTA.Replace("[SchemaDataBase]", String.Format("[{0}]", dataBase)),
                                               New String() {"ID_RED"}, New String() {CStr(idred)})
            Return dt
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Official-network lookup with EMPRESA fixed as a literal in the SQL text rather than bound.
    ''' </summary>
    Private Const RED_OFICIAL_PELRAVEL = "SELECT ID_RED, empresa, carpeta, nombre, create_user, create_date, visible, user_mod, last_mod, subempresa, es_oficial
                                        FROM [SchemaDataBase].[dbo].[Redes_7]
                                        WHERE EMPRESA = 'PELRAVEL'
                                              AND SUBEMPRESA like @Subempresa AND ES_OFICIAL = 1"

    ''' <summary>
    ''' Returns the first official network of the fixed empresa whose SUBEMPRESA matches, or
    ''' Nothing. subempresa is bound as given, without the % wrapping that getRedOficial adds, so
    ''' LIKE acts as an equality match unless the caller includes wildcards. VN matches only VN,
    ''' while %VN% would also match VN|VO.
    ''' </summary>
    Public Function getRedOficialPELRAVEL(ByVal dataBase As String, ByVal subempresa As String) As Red
        Try
            Dim dt As DataTable = getDataTable(RED_OFICIAL_PELRAVEL.Replace("[SchemaDataBase]", String.Format("[{0}]", dataBase)),
                                               New String() {"Subempresa"}, New String() {subempresa})
            If (dt.Rows.Count = 0) Then
                Return Nothing
            End If
            ' As in getRedOficial, the SQL has no ORDER BY to decide which match comes first.
            Return ConvertidoresDatatable.dataTableToListOfCustomType(Of Red)(dt).Item(0)
        Catch ex As Exception
            Throw
        End Try
    End Function

    Private Const ESTRUCTURA_RED_OFICIAL As String = "SELECT arma.IDARMA,
                                               arma.NOMBRE                   AS ARMA,
                                               zona.IDZONA,
                                               zona.NOMBRE                   AS ZONA,
                                               concesion.IDCONCESION,
                                               concesion.CODCONCESION,
                                               concesion.NOMBRE              AS CONCESION,
                                               PUNTOSVENTA.IDPV,
                                               PUNTOSVENTA.CODPV,
                                               PUNTOSVENTA.NOMBRE            AS PUNTOVENTA,
                                               PROVINCIA.PROVINCIA           AS nprov,
                                               RED.IDPROV,
                                               RED.NMUNI,
                                               RIGHT('00000'+CAST(RED.CPOST AS VARCHAR(5)),5) AS CPOST,
                                               ( ( RED.SPLIT * 1.0 ) / 100 ) AS SPLIT
                                        FROM   [SchemaDataBase].dbo.arma_redes_7 arma
                                               INNER JOIN [SchemaDataBase].dbo.zona_redes_7 zona
                                                       ON arma.ID_RED = @IDRED
                                                          AND arma.ID_RED = zona.ID_RED
                                                          AND arma.IDARMA = zona.IDARMA
                                               INNER JOIN [SchemaDataBase].dbo.concesion_redes_7 concesion
                                                       ON zona.ID_RED = @IDRED
                                                          AND zona.ID_RED = concesion.ID_RED
                                                          AND zona.IDARMA = concesion.IDARMA
                                                          AND zona.IDZONA = concesion.IDZONA
                                               INNER JOIN [SchemaDataBase].dbo.red_redes_7 red
                                                       ON red.ID_RED = @IDRED
                                                          AND concesion.ID_RED = red.ID_RED
                                                          AND concesion.IDARMA = red.IDARMA
                                                          AND concesion.IDZONA = red.IDZONA
                                                          AND concesion.IDCONCESION = red.IDCONCESION
                                               INNER JOIN [SchemaDataBase].dbo.PUNTOSVENTA_redes_7 puntosventa
                                                       ON puntosventa.ID_RED = @IDRED
                                                          AND red.ID_RED = puntosventa.ID_RED
                                                          AND red.IDARMA = puntosventa.IDARMA
                                                          AND red.IDZONA = puntosventa.IDZONA
                                                          AND red.IDCONCESION = puntosventa.IDCONCESION
                                                          AND red.IDPV = puntosventa.IDPV
                                               INNER JOIN [administracionOnline].[dbo].[ProvinciasDefaultOnline] AS provincia
                                                       ON red.IDPROV = provincia.IDPROV"

    ''' <summary>
    ''' Returns the flattened structure table for idred, or Nothing when the joins produce no rows,
    ''' as with an unknown id or a network whose red rows link to no punto de venta.
    ''' </summary>
    Public Function getEstructuraRedOficial(ByVal dataBase As String, ByVal idred As Integer) As DataTable
        Try
            Dim dt As DataTable = getDataTable(ESTRUCTURA_RED_OFICIAL.Replace("[SchemaDataBase]", String.Format("[{0}]", dataBase)),
                                               New String() {"IDRED"}, New String() {CStr(idred)})
            If (dt.Rows.Count = 0) Then
                Return Nothing
            End If
            Return dt
        Catch ex As Exception
            Throw
        End Try
    End Function

    Private Const GET_RED = "Select ID_RED, empresa, carpeta, nombre, create_user, create_date, visible, user_mod, last_mod, subempresa, es_oficial FROM [SchemaDataBase].[dbo].[Redes_7] WHERE id_red = @id_red "

    ''' <summary>
    ''' Returns the network header with the given id mapped to Red, taking the first mapped row, or
    ''' Nothing when no row has that id.
    ''' </summary>
    Public Function getRed(ByVal dataBase As String, ByVal id_red As Integer) As Red
        Try
            Dim dt As DataTable = getDataTable(GET_RED.Replace("[SchemaDataBase]", String.Format("[{0}]", dataBase)),
                                               New String() {"id_red"}, New String() {CStr(id_red)})
            If (dt.Rows.Count = 0) Then
                Return Nothing
            End If
            Return ConvertidoresDatatable.dataTableToListOfCustomType(Of Red)(dt).Item(0)
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Red rows of one network in one municipality. The COLLATE Modern_Spanish_CI_AI clause makes
    ''' the name comparison ignore case and accents, whatever the column's own collation, so MALAGA
    ''' matches Málaga.
    ''' </summary>
    Private Const GET_RED_REDES7_BY_IDRED_MUNICIPIO As String = "Select ID_RED, empresa, idzona, idconcesion, idprov, nmuni, cpost, idpv, split, idarma " +
                                                                "FROM [SchemaDataBase].[dbo].[Red_Redes_7] " +
                                                                "WHERE id_red = @id_red  " +
                                                                  "And nmuni=@municipio COLLATE Modern_Spanish_CI_AI"

    ''' <summary>
    ''' Returns the matching Red_Redes rows, or Nothing when the municipality has none in that
    ''' network.
    ''' </summary>
    Public Function getRed_Redes7ByIdRedAndMunicipio(ByVal dataBase As String,
                                                     ByVal id_red As Integer, ByVal municipio As String) As List(Of Red_Redes)
        Try
            Dim dt As DataTable = getDataTable(GET_RED_REDES7_BY_IDRED_MUNICIPIO.Replace("[SchemaDataBase]", String.Format("[{0}]", dataBase)),
                                               New String() {"id_red", "municipio"}, New String() {CStr(id_red), municipio})
            If (dt.Rows.Count = 0) Then
                Return Nothing
            End If
            Return ConvertidoresDatatable.dataTableToListOfCustomType(Of Red_Redes)(dt)
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Red rows of one network for one postal code.
    ''' </summary>
    Private Const GET_RED_REDES7_BY_IDRED_CP As String = "Select ID_RED, empresa, idzona, idconcesion, idprov, nmuni, cpost, idpv, split, idarma " +
                                                         "FROM [SchemaDataBase].[dbo].[Red_Redes_7] " +
                                                         "WHERE id_red = @id_red  " +
                                                           "And cpost=@cp "

    ''' <summary>
    ''' idRed is typed Object and converted with CStr, so an Integer id and a string id both work.
    ''' cp is an Integer, so a code written 08001 arrives as the text 8001 without its leading zero.
    ''' </summary>
    Public Function getRed_Redes7ByIdRedAndCP(ByVal dataBase As String,
                                              ByVal idRed As Object, ByVal cp As Integer) As List(Of Red_Redes)
        Try
            Dim dt As DataTable = getDataTable(GET_RED_REDES7_BY_IDRED_CP.Replace("[SchemaDataBase]", String.Format("[{0}]", dataBase)),
                                               New String() {"id_red", "cp"}, New String() {CStr(idRed), CStr(cp)})
            If (dt.Rows.Count = 0) Then
                Return Nothing
            End If
            Return ConvertidoresDatatable.dataTableToListOfCustomType(Of Red_Redes)(dt)
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Combines the postal-code filter with the municipality filter; the name comparison uses the
    ''' same case- and accent-insensitive collation.
    ''' </summary>
    Private Const GET_RED_REDES7_BY_IDRED_CP_NMUNI As String = "Select ID_RED, empresa, idzona, idconcesion, idprov, nmuni, cpost, idpv, split, idarma " +
                                                                "FROM [SchemaDataBase].[dbo].[Red_Redes_7] " +
                                                                "WHERE id_red = @id_red  " +
                                                                  "And cpost=@cp  " +
                                                                  "And nmuni=@municipio COLLATE Modern_Spanish_CI_AI"

    ''' <summary>
    ''' Returns the rows for that network, code and municipality, or Nothing when none match.
    ''' </summary>
    Public Function getRed_Redes7ByIdRedAndCPAndMunicipo(ByVal dataBase As String,
                                                         ByVal idRed As Integer, ByVal cp As Integer, ByVal municipio As String) As List(Of Red_Redes)
        Try
            Dim dt As DataTable = getDataTable(GET_RED_REDES7_BY_IDRED_CP_NMUNI.Replace("[SchemaDataBase]", String.Format("[{0}]", dataBase)),
                                               New String() {"id_red", "cp", "municipio"}, New String() {CStr(idRed), CStr(cp), municipio})
            If (dt.Rows.Count = 0) Then
                Return Nothing
            End If
            Return ConvertidoresDatatable.dataTableToListOfCustomType(Of Red_Redes)(dt)
        Catch ex As Exception
            Throw
        End Try
    End Function

    Private Const GET_REGION_REDES As String = "Select idRegion, nombre " +
                                               "FROM [SchemaDataBase].[dbo].[Region_Redes_7] " +
                                               "WHERE empresa = ISNULL(@Empresa, empresa) " +
                                               "And  id_red  = ISNULL(@IdRed, id_red) " +
                                               "ORDER BY idRegion"

    ''' <summary>
    ''' Runs the region query with Empresa and IdRed bound and passes getDataTable two extra
    ''' arguments: the table name and True. idRed is an Integer and can never be Nothing, so the
    ''' ISNULL fallback can only come into play for empresa.
    ''' </summary>
    Public Function getRegionRedesDT(ByVal dataBase As String, ByVal bbdd As String, ByVal idRed As Integer, ByVal empresa As String) As DataTable
        Try
            Return getDataTable(Replace(GET_REGION_REDES.Replace(
                        "[SchemaDataBase]", String.Format("[{0}]", dataBase)), "[BBDD]",
                                                String.Format("[{0}]", bbdd)), New String() {"Empresa", "IdRed"}, New Object() {empresa, idRed},
                                "Region_Redes_7", True)
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Zonas of one network, each with the arma it belongs to.
    ''' </summary>
    Private Const GET_ZONA_REDES_BY_IDRED As String = "Select ID_RED, empresa, idzona, nombre, idarma " +
                                                      "FROM [SchemaDataBase].[dbo].[Zona_Redes_7] " +
                                                      "WHERE id_red = @id_red "

    ''' <summary>
    ''' Returns the network's zonas mapped to Zona_Redes, or Nothing when it has none.
    ''' </summary>
    Public Function getZonas_Redes(ByVal dataBase As String, ByVal id_red As Integer) As List(Of Zona_Redes)
        Try
            Dim dt As DataTable = getDataTable(GET_ZONA_REDES_BY_IDRED.Replace("[SchemaDataBase]", String.Format("[{0}]", dataBase)),
                                               New String() {"id_red"}, New String() {CStr(id_red)})
            If (dt.Rows.Count = 0) Then
                Return Nothing
            End If
            Return ConvertidoresDatatable.dataTableToListOfCustomType(Of Zona_Redes)(dt)
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Map pins for those concesiones of a network, in the given provinces, that have every checked
    ''' characteristic. Two SQL parts are assembled. sqlCarac puts the characteristic rows with
    ''' VALOR = 1 into #carac and the qualifying concesion keys into #caracFilter. sqlConc puts the
    ''' network's concesiones in those provinces into #conc, joins it to #caracFilter on arma, zona
    ''' and concesion, keeps numeric non-zero coordinates and drops the temp tables. Any exception
    ''' returns Nothing.
    ''' </summary>
    Public Function getConcesionesPorCaracteristicas(ByVal dataBase As String, ByVal Provincias As String, ByVal IdRed As String, ByVal CaracteristicasChecked As String, ByVal CaracteristicasUnChecked As String) As DataTable
        Try
            ' NUM_ID joins NUM_CAMPO and NUM_SUBCAMPO, each zero-padded to four digits, into one
            ' eight-character key: campo 3 with subcampo 12 gives 00030012. Checked
            ' characteristics must be passed in this form. Without a filter, #caracFilter holds
            ' every concesion key that has at least one characteristic set to 1.
            Dim sqlCarac As String = " SELECT RIGHT('0000'+CAST([NUM_CAMPO] AS VARCHAR(4)), 4)+RIGHT('0000'+CAST([NUM_SUBCAMPO] AS VARCHAR(4)), 4) AS NUM_ID,        * INTO #carac FROM [" + dataBase + "].dbo.concesionAdicionales_Redes_7 WHERE ID_RED = @IdRed AND VALOR = 1  SELECT DISTINCT        IDARMA,        IDZONA,        IDCONCESION INTO #caracFilter FROM #carac c "
            ' The fragment PROVINCIA @INProvincias is completed later as PROVINCIA IN(@Prov0, …).
            ' The join to #caracFilter is what limits the result to qualifying concesiones. The
            ' closing DROP TABLE removes all three temp tables at the end of the batch.
            Dim sqlConc As String = " SELECT IDARMA,        IDZONA,        IDCONCESION,       NOMBRE,        LATITUD,        LONGITUD INTO #conc FROM [" + dataBase + "].dbo.Concesion_Redes_7 WHERE ID_RED = @IdRed       AND PROVINCIA @INProvincias  SELECT co.NOMBRE,        co.LATITUD,        co.LONGITUD FROM #conc co,      #caracFilter cf WHERE co.IDARMA = cf.IDARMA       AND co.IDZONA = cf.IDZONA       AND co.IDCONCESION = cf.IDCONCESION       AND (ISNUMERIC(LONGITUD) = 1            AND ISNUMERIC(LATITUD) = 1)       AND (LONGITUD <> 0            AND LATITUD <> 0)  DROP TABLE #carac, #conc, #caracFilter "
            Dim sql As String
            ' IdRed goes in first. Characteristic and province parameters are appended after it,
            ' with the distinct prefixes Carac and Prov, so their names never collide.
            Dim nombres As New List(Of String) From {"IdRed"}
            Dim valores As New List(Of Object) From {IdRed}
            ' VB's = treats Nothing as an empty string, so the test holds for both Nothing and "".
            ' Or evaluates both sides, but neither fails on Nothing. With no checked
            ' characteristics, no WHERE is added and #caracFilter keeps all keys.
            If Not (CaracteristicasChecked Is Nothing Or CaracteristicasChecked = String.Empty) Then
                Dim listaCarac As List(Of String) = agregarParametrosLista("Carac", CaracteristicasChecked, nombres, valores)
                ' Each further characteristic adds an INTERSECT with the keys that have that
                ' NUM_ID, so the keys that survive are those that have all of them.
                Dim sqlIntersect As String = " INTERSECT
                                                SELECT DISTINCT
                                                        IDARMA,
                                                        IDZONA,
                                                        IDCONCESION
                                                FROM #carac c
                                                WHERE NUM_ID = @NumID "
                ' The first marker becomes a WHERE on the SELECT INTO #caracFilter and the rest
                ' become INTERSECT branches. With two checked values the text gains WHERE c.NUM_ID
                ' = @Carac0 INTERSECT SELECT DISTINCT IDARMA, IDZONA, IDCONCESION FROM #carac c
                ' WHERE NUM_ID = @Carac1, which leaves only concesiones that have both.
                For i = 0 To listaCarac.Count - 1
                    If i = 0 Then
                        sqlCarac += String.Format(" WHERE c.NUM_ID = {0}", listaCarac(i))
                    Else
                        sqlCarac += sqlIntersect.Replace("@NumID", listaCarac(i))
                    End If
                Next
            End If
            ' The province markers are built after the characteristic markers, so their parameters
            ' follow in the lists. For two provinces the text becomes PROVINCIA IN(@Prov0,
            ' @Prov1).
            sqlConc = sqlConc.Replace("@INProvincias", String.Format(" IN({0})", String.Join(", ", agregarParametrosLista("Prov", Provincias, nombres, valores))))
            ' sqlCarac must come first: it creates #caracFilter, which the final SELECT in sqlConc
            ' joins against within the same batch.
            sql = sqlCarac + sqlConc
            Return getDataTable(sql, nombres.ToArray(), valores.ToArray())
        Catch ex As Exception
            ' Nothing therefore means that building or running the batch failed; a successful run
            ' with no matches returns an empty table.
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Puntos de venta counterpart of getConcesionesPorCaracteristicas. The same two-part batch is
    ''' built over puntosventaAdicionales_Redes_7 and PuntosVenta_Redes_7, with IDPV added to the
    ''' key, so a punto de venta qualifies only when it has every checked characteristic itself.
    ''' </summary>
    Public Function getPuntosVentaPorCaracteristicas(ByVal dataBase As String, ByVal Provincias As String, ByVal IdRed As String, ByVal CaracteristicasChecked As String, ByVal CaracteristicasUnChecked As String) As DataTable
        Try
            ' Same NUM_ID key as in the concesion version; here #caracFilter carries IDPV as a
            ' fourth key column.
            Dim sqlCarac As String = " SELECT RIGHT('0000'+CAST([NUM_CAMPO] AS VARCHAR(4)), 4)+RIGHT('0000'+CAST([NUM_SUBCAMPO] AS VARCHAR(4)), 4) AS NUM_ID,        * INTO #carac FROM [" + dataBase + "].dbo.puntosventaAdicionales_Redes_7 WHERE ID_RED = @IdRed AND VALOR = 1  SELECT DISTINCT        IDARMA,        IDZONA,        IDCONCESION,        IDPV INTO #caracFilter FROM #carac c "
            ' The join to #caracFilter also matches IDPV. The temp table keeps the name #conc even
            ' though it holds puntos de venta.
            Dim sqlConc As String = " SELECT IDARMA,        IDZONA,        IDCONCESION,       IDPV,        NOMBRE,        LATITUD,        LONGITUD INTO #conc FROM [" + dataBase + "].dbo.PuntosVenta_Redes_7 WHERE ID_RED = @IdRed       AND PROVINCIA @INProvincias  SELECT co.NOMBRE,        co.LATITUD,        co.LONGITUD FROM #conc co,      #caracFilter cf WHERE co.IDARMA = cf.IDARMA       AND co.IDZONA = cf.IDZONA       AND co.IDCONCESION = cf.IDCONCESION       AND co.IDPV = cf.IDPV       AND (ISNUMERIC(LONGITUD) = 1            AND ISNUMERIC(LATITUD) = 1)       AND (LONGITUD <> 0            AND LATITUD <> 0)  DROP TABLE #carac, #conc, #caracFilter "
            Dim sql As String
            Dim nombres As New List(Of String) From {"IdRed"}
            Dim valores As New List(Of Object) From {IdRed}
            If Not (CaracteristicasChecked Is Nothing Or CaracteristicasChecked = String.Empty) Then
                Dim listaCarac As List(Of String) = agregarParametrosLista("Carac", CaracteristicasChecked, nombres, valores)
                ' INTERSECT branch with IDPV in its column list. It must match the four columns of
                ' the first SELECT INTO #caracFilter, because both sides of an INTERSECT need the
                ' same columns.
                Dim sqlIntersect As String = " INTERSECT
                                                SELECT DISTINCT
                                                        IDARMA,
                                                        IDZONA,
                                                        IDCONCESION,
                                                        IDPV 
                                                FROM #carac c
                                                WHERE NUM_ID = @NumID "
                ' Same assembly as the concesion version: a WHERE for the first marker, then one
                ' INTERSECT per further marker.
                For i = 0 To listaCarac.Count - 1
                    If i = 0 Then
                        sqlCarac += String.Format(" WHERE c.NUM_ID = {0}", listaCarac(i))
                    Else
                        sqlCarac += sqlIntersect.Replace("@NumID", listaCarac(i))
                    End If
                Next
            End If
            ' Province markers are appended after any Carac markers, so names and values stay
            ' aligned.
            sqlConc = sqlConc.Replace("@INProvincias", String.Format(" IN({0})", String.Join(", ", agregarParametrosLista("Prov", Provincias, nombres, valores))))
            sql = sqlCarac + sqlConc
            Return getDataTable(sql, nombres.ToArray(), valores.ToArray())
        Catch ex As Exception
            ' Returns Nothing on any failure, as the concesion version does.
            Return Nothing
        End Try
    End Function


    ''' <summary>
    ''' Reads the stored SQL fragments of the modified-network report from a fixed administration
    ''' table, ordered by its first column. That order is the order in which the fragments are
    ''' concatenated.
    ''' </summary>
    Private Const GET_SQL_RED_VALVIVIA_MODIFICADA As String = " SELECT * FROM administracionOnline.[dbo].[Valvivia_sql_PRISMA] order by 1"

    ''' <summary>
    ''' Step-by-step report script. It builds #tempT from the official network's structure, then
    ''' loads registrations into #tempTOTAL, weighted by mmes times the SPLIT fraction and bounded
    ''' by the date markers. It then repeatedly moves subsets of rows between concesiones: matching
    ''' rows are copied to a scratch table, deleted from the working table and reinserted
    ''' cross-joined with target concesiones, each carrying a share splitC. In step 13, when each
    ''' target yields one row, the shares 0.95×0.55, 0.95×0.45 and 0.05 add up to 1, so a row of
    ''' mmes 200 becomes 104.5, 85.5 and 10. Steps 5 and 6 set aside #expRenting and #expNoRenting.
    ''' </summary>
    Private Const GET_RED_VALVIVIA_MODIFICADA As String = " 
--\\nas.example\Volume_1\PROYECTOS\Valvivia\16 Documentación técnica\Informe EntregasShare (informe personalizado SIMMIX y EntregasShare Diario automatico)\PASOS INFORME PERSONALIZADO.docx           

--1.- Extraemos la red oficial Valvivia de la base de datos del SIMMIX VN (sólo tenemos en cuenta Península y Baleares)            
            declare @IdRed int
            select @IdRed=ID_RED from [galvalia_2012].dbo.Redes_7 where EMPRESA='VALVIVIA' and ES_OFICIAL=1
            declare @IdSeg int
            select @IdSeg=SEG_ID from [galvalia_2012].dbo.SegmentacionOficial_Empresa where EMPRESA='VALVIVIA'

            Select arma.idarma AS idarma,arma.nombre as anombre, zona.idzona AS idzona,zona.nombre as znombre,
            concesion.nombre as cnombre,concesion.idconcesion,concesion.codconcesion,puntoventa.codpv + '-' + puntoventa.nombre as codpnombre,provincia.provincia as nprov,red.IDPROV,red.nmuni,red.cpost,
            ((sum(SPLIT)*1.0)/100) as split  
            into #tempT 
            FROM ((((administracionOnline.dbo.ProvinciasDefaultOnline as provincia
            INNER JOIN [galvalia_2012].dbo.red_redes_7 red ON provincia.IDPROV = red.IDPROV  AND red.ID_RED=@IdRed) 
            INNER JOIN [galvalia_2012].dbo.zona_redes_7 zona ON red.IDZONA = zona.IDZONA  AND red.EMPRESA = zona.EMPRESA AND red.ID_RED = zona.ID_RED  AND red.ID_RED=@IdRed AND red.IDARMA = zona.IDARMA ) 
            INNER JOIN [galvalia_2012].dbo.concesion_redes_7 concesion ON red.IDCONCESION = concesion.IDCONCESION  AND zona.IDZONA = concesion.IDZONA AND zona.EMPRESA = concesion.EMPRESA AND zona.ID_RED=@IdRed AND zona.ID_RED=concesion.ID_RED AND zona.IDARMA = concesion.IDARMA ) 
            INNER JOIN [galvalia_2012].dbo.puntosventa_redes_7 puntoventa ON red.IDPV = puntoventa.IDPV  AND concesion.IDCONCESION = puntoventa.IDCONCESION  AND concesion.IDZONA = puntoventa.IDZONA AND concesion.EMPRESA = puntoventa.EMPRESA AND puntoventa.ID_RED=@IdRed AND concesion.ID_RED=puntoventa.ID_RED AND concesion.IDARMA = puntoventa.IDARMA )
            INNER JOIN [galvalia_2012].dbo.Arma_redes_7 Arma ON red.EMPRESA = Arma.EMPRESA AND red.ID_RED = @IdRed AND red.ID_RED = Arma.ID_RED AND red.IDARMA = Arma.IDARMA  
            group by arma.idarma,arma.nombre, zona.idzona,zona.nombre,concesion.nombre,concesion.idconcesion,concesion.codconcesion,puntoventa.codpv + '-' + puntoventa.nombre,provincia.provincia,red.IDPROV,red.nmuni,red.cpost

            --Borramos Canarias,Ceuta y Melilla
            delete from #tempT where IDPROV in (35,38,51,52)

--2.- Extraemos el producto de la base de datos del SIMMIX VN y quitamos los Mercedes Clase V y EQV
            select * into #datosD from [galvalia_2012].dbo.datos             
            delete from #datosD where marca='Mercedes' and modelo in ('Clase V','EQV')            

           
--3.- Con todo lo anterior, creamos una base de datos BASE de las marcas PREMIUM con las matriculaciones entre las fechas seleccionadas sin RAC
            Select marca+ ' ' + modelo + ' ' + bodytype as [Marca Modelo BT],bastidor,datos.pricarid,CONVERT(FLOAT,sum(mmes*split)) as mmes,fecha,fuel,anombre,znombre,codconcesion,cnombre,codpnombre,nprov,m.nmuni,right('00000'+convert(varchar(5),m.cpost),5) as cpost,
            trCanalesAg=CASE WHEN canales IN ('Empresas','Particulares') THEN 'Neto' WHEN canales IN ('Rac') THEN 'Rac'	ELSE 'ž RESTO'	END,
            trSubCanalesAg= CASE  WHEN SUBCANAL in  ('E | Automatrículas','E | Exportación','E | Flotas de Marca','E | Km.0','E | Otros Excedentes') THEN '1.Tácticas'  WHEN SUBCANAL in  ('E | Empresas Detall') THEN '2.Empresas Detall'  WHEN SUBCANAL in  ('E | Renting') THEN '3.Renting'  WHEN SUBCANAL in  ('P | Empleados','P | Exportación','P | Km.0','P | Otros Excedentes','P | Particular Uso Privado','P | Particular Uso Público') THEN '4.Particulares'  WHEN SUBCANAL in  ('R | Buy Back','R | Exportación','R | Rac Operativo') THEN '5.Rac' ELSE  'ž RESTO' END,
            renting,canales,desgsubcanal,marca,modelo,seg
            into #tempTOTAL
            from [galvalia_2012].dbo.SEG_ID_SEGMENTACIONES ,#datosD datos, 
            (Select bastidor,sum(mmes) as mmes,fecha,can.subcanal,can.renting,can.canales,can.desgsubcanal, PRICARID,idprov,nmuni,cpost from [galvalia_2012].dbo.matrix_s matrix ,
            (select CANAL as CANALES,SUBCANAL,DESGSUBCANAL,RENTING from administracionOnline.dbo.CANAL_SUBCANAL where product='galvalia_2012') CAN 
            where fecha between 'str*FECHADESDE*str' AND DATEADD (hh, 5,'str*FECHAHASTA*str')            
            AND  CAN.CANALES=matrix.CANALES AND CAN.DESGSUBCANAL=matrix.SUBCANAL AND CAN.RENTING =matrix.TIPO_DATO   
            group by bastidor,PRICARID,fecha,idprov,nmuni,cpost,can.subcanal,can.renting,can.canales,can.desgsubcanal) M, #tempT T 
            where datos.PRICARID=SEG_ID_SEGMENTACIONES.PRICARID and SEG_ID_SEGMENTACIONES.ID_SEG=@IdSeg  and datos.PRICARID=m.PRICARID and SEG_ID_SEGMENTACIONES.PRICARID=m.PRICARID  
            and t.idprov=m.idprov and t.nmuni=m.nmuni and t.cpost=m.cpost
            and datos.marca in ('Valvivia','BMW','Infiniti','Jaguar','Land Rover','Lexus','Maserati','Mercedes','MINI','Porsche','Tesla','Volvo')
            and m.CANALES not in ('Rac')
            group by marca+ ' ' + modelo + ' ' + bodytype,bastidor,datos.pricarid,fecha,fuel,anombre,znombre,codconcesion,cnombre,codpnombre,nprov,m.nmuni,right('00000'+convert(varchar(5),m.cpost),5),SUBCANAL,renting,canales,desgsubcanal,marca,marca,modelo,seg 
            Having sum(mmes)<>0             
           
--4.- Mercado Madrid
            --Mercado Madrid -->Aldauto --> solo mercado Toledo. Los CPs de madrid que tienen a día de hoy quitarlos
                             -->Motorsan --> solo mercado Guadalajara. Los CPs de madrid que tienen a día de hoy quitarlos
                             -->Mercado MAD (ARM, Jarmauto, F.Tomé, M.Conde, Motor Gomez + CPs de MAD que a día de hoy tienen Aldauto y Motorsan que pertenecen a municipios de MAD por PS)                             
            select * into #temp24 
            from #tempTOTAL where nprov='MADRID' and cnombre in ('MOTORSAN, S.L.','ALDAUTO CAR, S.A.')
               
            delete                from #tempTOTAL where nprov='MADRID' and cnombre in ('MOTORSAN, S.L.','ALDAUTO CAR, S.A.')
            insert into #tempTOTAL
            select [Marca Modelo BT],bastidor,pricarid,t.splitC*mmes as mmes,fecha,fuel,t.anombre,t.znombre,t.codconcesion,t.cnombre,codpnombre,nprov,nmuni,cpost,trCanalesAg,trSubCanalesAg,renting,canales,desgsubcanal,marca,modelo,seg from #temp24,
            (   select distinct anombre,znombre,cnombre,codconcesion,splitC=case when codconcesion='0300X' then 0.191
                                                                                 when codconcesion='03109' then 0.398
                                                                                 when codconcesion='0310T' then 0.092
                                                                                 when codconcesion='0311P' then 0.082
                                                                                 when codconcesion='0311Q' then 0.237
                                                                             end
                from #tempTOTAL where codconcesion in ('0300X','03109','0310T','0311P','0311Q')
            ) t
            drop table #temp24            
                                    
-- 5.-Renting
            select * 
            into #expRenting 
                from #tempTOTAL where (CPOST in (08256,28189) or (nprov='MADRID' AND NMUNI in ('Brunete','Moralzarzal','Patones','Rozas de Puerto Real','Torrelaguna','Venturada'))) and desgsubcanal='Renting'    
            
-- 6.-NO Renting
            select * 
            into #expNoRenting             
                from #tempTOTAL where (CPOST in (45222,28189) or (nprov='MADRID' AND NMUNI in ('Brunete','Moralzarzal','Patones','Rozas de Puerto Real','Torrelaguna','Venturada'))) and desgsubcanal<>'Renting'
                
            --base de datos 'BASE' para los cambios
            select * 
            into #temp 
            from #tempTOTAL 
                EXCEPT 
                (select * from  #expRenting UNION select * from  #expNoRenting)
                
               
--7.-Motorsol ,ARB, Mogauto, Sarsa y Superwagen
            --Motorsol ,ARB, Mogauto, Sarsa y Superwagen-->se suma el mercado de Barcelona(neteando rajadell) y se les reparte la parte proporcional en base a su peso(26,26,17,17 y 14% respectivamente)
            --resto de mercado / 3
            select * into #temp1 from #temp where nprov='BARCELONA' and codconcesion in ('03200','0320G','0321G','0321H','0322B')

        
            delete               from #temp where nprov='BARCELONA' and codconcesion in ('03200','0320G','0321G','0321H','0322B')
            insert into #temp
            select [Marca Modelo BT],bastidor,pricarid,t.splitC*mmes as mmes,fecha,fuel,t.anombre,t.znombre,t.codconcesion,t.cnombre,codpnombre,nprov,nmuni,cpost,trCanalesAg,trSubCanalesAg,renting,canales,desgsubcanal,marca,modelo,seg from #temp1,
            ( 
                select distinct anombre,znombre,cnombre,codconcesion,splitC=case when cnombre='MOTORSOL IMPORT, S.L.' then 0.26 
                                                                                 when cnombre='VALVIVIA RETAIL BCN, S.A.' then 0.26
                                                                                 when cnombre='MOGAUTO, S.A.' then 0.17
                                                                                 when cnombre='SARSA VALLES, S.A.' then 0.17
                                                                                 when cnombre='SUPERWAGEN, S.A.' then 0.14
                                                                            end
                from #tempT where codconcesion in ('03200','0320G','0321G','0321H','0322B')

            ) t
            drop table #temp1

--select sum(mmes) from #temp

/*
            --Paso 2
            --Mercado Sala por subcanal-->reparto Renting BMW entre Sala (50%) y Serra (50%)
            select * into #temp4 from #temp where marca='BMW' and canales='Empresas' and desgsubcanal='Renting' and cnombre='SALA HERMANOS IMPORT, S.L.U.'
            delete               from #temp where marca='BMW' and canales='Empresas' and desgsubcanal='Renting' and cnombre='SALA HERMANOS IMPORT, S.L.U.'
            insert into #temp
            select [Marca Modelo BT],bastidor,pricarid,t.splitC*mmes as mmes,fecha,fuel,t.anombre,t.znombre,t.codconcesion,t.cnombre,codpnombre,nprov,nmuni,cpost,trCanalesAg,trSubCanalesAg,renting,canales,desgsubcanal,marca,modelo,seg from #temp4,
            (   select distinct anombre,znombre,cnombre,codconcesion,splitC=case when cnombre='SALA HERMANOS IMPORT, S.L.U.' then 0.50 
                                                                                 when cnombre='SERRAMOVIL, S.A.' then 0.50
                                                                            end
                from #tempT where cnombre in ('SALA HERMANOS IMPORT, S.L.U.','SERRAMOVIL, S.A.')
            ) t
            drop table #temp4
*/
--8.- Sala Hermanos. 
            --Pasar a Sala Hermanos todos los CP de la provincia de Alicante que ahora están asignados a Gandia motors 03336
            select * into #temp4 from #temp where nprov='ALICANTE' AND codconcesion in ('03336')
            delete               from #temp where nprov='ALICANTE' AND codconcesion in ('03336')
            insert into #temp
            select [Marca Modelo BT],bastidor,pricarid,t.splitC*mmes as mmes,fecha,fuel,t.anombre,t.znombre,t.codconcesion,t.cnombre,codpnombre,nprov,nmuni,cpost,trCanalesAg,trSubCanalesAg,renting,canales,desgsubcanal,marca,modelo,seg from #temp4,
            (   select distinct anombre,znombre,cnombre,codconcesion,1 as splitC
                from #tempT where cnombre in ('SALA HERMANOS IMPORT, S.L.U.')
            ) t
            drop table #temp4

--select sum(mmes) from #temp

--9.- Código postal ULEA
            --Código posta ULEA-->reparto tácticas BMW entre Murcia (50%) y Cartagena (50%) 'Hay 2 HUERTAS MOTOR, una en Cartagena y ptro en Murcia
            select * into #temp5 from #temp where marca='BMW' and trSubCanalesAg='1.Tácticas' and nmuni='Ulea'
            delete               from #temp where marca='BMW' and trSubCanalesAg='1.Tácticas' and nmuni='Ulea'
            insert into #temp
            select [Marca Modelo BT],bastidor,pricarid,t.splitC*mmes as mmes,fecha,fuel,t.anombre,t.znombre,t.codconcesion,t.cnombre,codpnombre,nprov,nmuni,cpost,trCanalesAg,trSubCanalesAg,renting,canales,desgsubcanal,marca,modelo,seg from #temp5,
            (   select distinct anombre,znombre,cnombre,codconcesion,0.50 as splitC
                from #tempT where codconcesion in ('03393','03394')
            ) t
            drop table #temp5

--select sum(mmes) from #temp

            --Paso 4
            /*
            --CP Les Cabanyes-->quitarle las tácticas del CP les Cabanyes a Vilamobil y sumárselas a Motorsol
            select * into #temp6 from #temp where trSubCanalesAg='1.Tácticas' and nmuni='Cabanyes (Les)' and cnombre='VILAMOBIL MOTOR, S.L.'
            delete               from #temp where trSubCanalesAg='1.Tácticas' and nmuni='Cabanyes (Les)' and cnombre='VILAMOBIL MOTOR, S.L.'
            */

            --CP Les Cabanyes-->quitarle las empresas del CP les Cabanyes a Vilamobil y sumárselas a Motorsol
            /*                        
            select * into #temp6 from #temp where canales IN ('Empresas') and nmuni='Cabanyes (Les)' and cnombre='VILAMOBIL MOTOR, S.L.'
            delete               from #temp where canales IN ('Empresas') and nmuni='Cabanyes (Les)' and cnombre='VILAMOBIL MOTOR, S.L.'
            insert into #temp
            select [Marca Modelo BT],bastidor,pricarid,t.splitC*mmes as mmes,fecha,fuel,t.anombre,t.znombre,t.codconcesion,t.cnombre,codpnombre,nprov,nmuni,cpost,trCanalesAg,trSubCanalesAg,renting,canales,desgsubcanal,marca,modelo,seg from #temp6,
            (   select distinct anombre,znombre,cnombre,codconcesion,1 as splitC
                from #tempT where codconcesion in ('0322B')
            ) t
            drop table #temp6
            */

--select sum(mmes) from #temp

--10.- Mercado Levante W. total
            --Mercado Levante W. total-->quitarle un 1% y pasarselo a Motor Pacifico Premium
            select * into #temp7 from #temp where cnombre='LEVANTE WAGEN, S.A.'
            delete               from #temp where cnombre='LEVANTE WAGEN, S.A.'
            insert into #temp
            select [Marca Modelo BT],bastidor,pricarid,t.splitC*mmes as mmes,fecha,fuel,t.anombre,t.znombre,t.codconcesion,t.cnombre,codpnombre,nprov,nmuni,cpost,trCanalesAg,trSubCanalesAg,renting,canales,desgsubcanal,marca,modelo,seg from #temp7,
            (   select distinct anombre,znombre,cnombre,codconcesion,splitC=case when codconcesion='03334' then 0.99 
                                                                                 when codconcesion='31259' then 0.01
                                                                            end
                from #tempT where codconcesion in ('03334','31259')
            ) t
            drop table #temp7

            
--select sum(mmes) from #temp

            --Paso 6
/*
            --Mercado Merkamotor Tortsa por subcanal-->Las tácticas del municipio de l'Aldea 
            --se deben dividir en: 20% (10% a Merkamotor Tortosa y 90% a Vilamobil) y el 80% restante se reparte equitativamente a los 3 grandes de BCN (ARB, Mogauto y motorsol)
            select * into #temp8 from #temp where trSubCanalesAg='1.Tácticas' and nmuni='Aldea (L'')' and cnombre='MERKAMOTOR TORTOSA, S.A.'
            delete               from #temp where trSubCanalesAg='1.Tácticas' and nmuni='Aldea (L'')' and cnombre='MERKAMOTOR TORTOSA, S.A.'
            insert into #temp
            select [Marca Modelo BT],bastidor,pricarid,t.splitC*mmes as mmes,fecha,fuel,t.anombre,t.znombre,t.codconcesion,t.cnombre,codpnombre,nprov,nmuni,cpost,trCanalesAg,trSubCanalesAg,renting,canales,desgsubcanal,marca,modelo,seg from #temp8,
            (   select distinct anombre,znombre,cnombre,codconcesion,splitC=case when cnombre='MERKAMOTOR TORTOSA, S.A.' then 0.20*0.10 
                                                                                 when cnombre='VILAMOBIL MOTOR, S.L.' then 0.20*0.90
                                                                                 when cnombre='VALVIVIA RETAIL BCN, S.A.' then 0.80*0.33
                                                                                 when cnombre='MOGAUTO, S.A.' then 0.80*0.33
                                                                                 when cnombre='MOTORSOL IMPORT, S.L.' then 0.80*0.34
                                                                            end
                from #tempT where codconcesion in ('03278','0324F','03200','0321H','0322B')
            ) t
            drop table #temp8
*/
--11.- Mercado Merkamotor Tortosa 
            --Mercado Merkamotor Tortsa por subcanal-->Canal Empresas del municipio de l'Aldea 
            --se deben dividir en: 5% a Merkamotor Tortosa y 15% a Vilamobil) y el 80% restante se reparte equitativamente a los 3 grandes de BCN (ARB, Mogauto y motorsol)
            select * into #temp8 from #temp where canales in ('Empresas') and nmuni='Aldea (L'')' and cnombre='MERKAMOTOR TORTOSA, S.A.' and marca='Mercedes'
            delete               from #temp where canales in ('Empresas') and nmuni='Aldea (L'')' and cnombre='MERKAMOTOR TORTOSA, S.A.' and marca='Mercedes'
            insert into #temp
            select [Marca Modelo BT],bastidor,pricarid,t.splitC*mmes as mmes,fecha,fuel,t.anombre,t.znombre,t.codconcesion,t.cnombre,codpnombre,nprov,nmuni,cpost,trCanalesAg,trSubCanalesAg,renting,canales,desgsubcanal,marca,modelo,seg from #temp8,
            (   select distinct anombre,znombre,cnombre,codconcesion,splitC=case when cnombre='MERKAMOTOR TORTOSA, S.A.' then 0.05 
                                                                                 when cnombre='VILAMOBIL MOTOR, S.L.' then 0.15
                                                                                 when cnombre='VALVIVIA RETAIL BCN, S.A.' then 0.80*0.33
                                                                                 when cnombre='MOGAUTO, S.A.' then 0.80*0.33
                                                                                 when cnombre='MOTORSOL IMPORT, S.L.' then 0.80*0.34
                                                                            end
                from #tempT where codconcesion in ('03278','0324F','03200','0321H','0322B')
            ) t
            drop table #temp8

--select sum(mmes) from #temp

--12.- Mercado Dalmau 
            --Mercado Dalmau por subcanal-->añadir 50% de las tácticas de Dalmau a Servisimó
            select * into #temp9 from #temp where cnombre='GARAJE DALMAU, S.A.' and trSubCanalesAg='1.Tácticas'
            delete               from #temp where cnombre='GARAJE DALMAU, S.A.' and trSubCanalesAg='1.Tácticas'
            insert into #temp
            select [Marca Modelo BT],bastidor,pricarid,t.splitC*mmes as mmes,fecha,fuel,t.anombre,t.znombre,t.codconcesion,t.cnombre,codpnombre,nprov,nmuni,cpost,trCanalesAg,trSubCanalesAg,renting,canales,desgsubcanal,marca,modelo,seg from #temp9,
            (   select distinct anombre,znombre,cnombre,codconcesion,splitC=case when cnombre='GARAJE DALMAU, S.A.' then 0.50 
                                                                                 when cnombre='SERVISIMO, S.L.' then 0.50
                                                                            end
                from #tempT where codconcesion in ('03260','03264')
            ) t
            drop table #temp9


--select sum(mmes) from #temp

--13.- Mercado Vizcaya 
            --Mercado Vizcaya total-->repartir entre Menai(5%) y del 95% restante --> Leioa (45%) y Alzaga (55%)
            select * into #temp10 from #temp where nprov='VIZCAYA'
            delete               from #temp where nprov='VIZCAYA'
            insert into #temp
            select [Marca Modelo BT],bastidor,pricarid,t.splitC*mmes as mmes,fecha,fuel,t.anombre,t.znombre,t.codconcesion,t.cnombre,codpnombre,nprov,nmuni,cpost,trCanalesAg,trSubCanalesAg,renting,canales,desgsubcanal,marca,modelo,seg from #temp10,
            (   select distinct anombre,znombre,cnombre,codconcesion,splitC=case when cnombre='ALZAGA MOTOR, S.A.' then 0.95*0.55 
                                                                                 when cnombre='LEIOA WAGEN, S.A.'  then 0.95*0.45
                                                                                 when cnombre='MENAI, S.L.'        then 0.05
                                                                            end
                from #tempT where codconcesion in ('03536','03525')
            ) t
            drop table #temp10


--select sum(mmes) from #temp

--14.- Mercado Álava
            --Mercado Alava-->sumar total al mercado de Alzaga
            select * into #temp11 from #temp where nprov='ALAVA'
            delete                from #temp where nprov='ALAVA'
            insert into #temp
            select [Marca Modelo BT],bastidor,pricarid,t.splitC*mmes as mmes,fecha,fuel,t.anombre,t.znombre,t.codconcesion,t.cnombre,codpnombre,nprov,nmuni,cpost,trCanalesAg,trSubCanalesAg,renting,canales,desgsubcanal,marca,modelo,seg from #temp11,
            (   select distinct anombre,znombre,cnombre,codconcesion,splitC=case when cnombre='ALZAGA MOTOR, S.A.' then 1
                                                                            end
                from #tempT where codconcesion in ('03536')
            ) t
            drop table #temp11


--select sum(mmes) from #temp

--15.- Mercado Guipúzcoa 
            --Mercado Guipuzcoa total-->repartir entre Menai (75%) y Autowag (25%)
            select * into #temp12 from #temp where nprov='GUIPUZCOA'
            delete                from #temp where nprov='GUIPUZCOA'
            insert into #temp
            select [Marca Modelo BT],bastidor,pricarid,t.splitC*mmes as mmes,fecha,fuel,t.anombre,t.znombre,t.codconcesion,t.cnombre,codpnombre,nprov,nmuni,cpost,trCanalesAg,trSubCanalesAg,renting,canales,desgsubcanal,marca,modelo,seg from #temp12,
            (   select distinct anombre,znombre,cnombre,codconcesion,splitC=case when cnombre='MENAI, S.L.' then 0.75 
                                                                                 when cnombre='AUTOWAG TOLOSA, S.A.' then 0.25
                                                                            end
                from #tempT where codconcesion in ('30568','03595')
            ) t
            drop table #temp12


--select sum(mmes) from #temp

--16.- Mercado Zaragoza
            --Mercado Zaragoza-->pasar un 4% al mercado de Tudauto
            select * into #temp13 from #temp where nprov='ZARAGOZA'
            delete                from #temp where nprov='ZARAGOZA'
            insert into #temp
            select [Marca Modelo BT],bastidor,pricarid,0.96*mmes as mmes,fecha,fuel,anombre,znombre,codconcesion,cnombre,codpnombre,nprov,nmuni,cpost,trCanalesAg,trSubCanalesAg,renting,canales,desgsubcanal,marca,modelo,seg from #temp13
            UNION ALL
            select [Marca Modelo BT],bastidor,pricarid,t.splitC*mmes as mmes,fecha,fuel,t.anombre,t.znombre,t.codconcesion,t.cnombre,codpnombre,nprov,nmuni,cpost,trCanalesAg,trSubCanalesAg,renting,canales,desgsubcanal,marca,modelo,seg from #temp13,
            (   select distinct anombre,znombre,cnombre,codconcesion,0.04 as splitC
                from #tempT where codconcesion in ('03552')
            ) t
            drop table #temp13

--select sum(mmes) from #temp

--17.- Mercado Teruel
            --Mercado Teruel-->sumar 100% a Deutschland
            select * into #temp14 from #temp where nprov='TERUEL'
            delete                from #temp where nprov='TERUEL'
            insert into #temp
            select [Marca Modelo BT],bastidor,pricarid,t.splitC*mmes as mmes,fecha,fuel,t.anombre,t.znombre,t.codconcesion,t.cnombre,codpnombre,nprov,nmuni,cpost,trCanalesAg,trSubCanalesAg,renting,canales,desgsubcanal,marca,modelo,seg from #temp14,
            (   select distinct anombre,znombre,cnombre,codconcesion,1 as splitC
                from #tempT where codconcesion in ('03821')
            ) t
            drop table #temp14

--select sum(mmes) from #temp

--18.- Mercado Sevilla
            --Mercado Sevilla-->repartir entre sevilla (50%) y AVISA (50%)
            select * into #temp15 from #temp where nprov='SEVILLA'
            delete                from #temp where nprov='SEVILLA'
            insert into #temp
            select [Marca Modelo BT],bastidor,pricarid,t.splitC*mmes as mmes,fecha,fuel,t.anombre,t.znombre,t.codconcesion,t.cnombre,codpnombre,nprov,nmuni,cpost,trCanalesAg,trSubCanalesAg,renting,canales,desgsubcanal,marca,modelo,seg from #temp15,
            (   select distinct anombre,znombre,cnombre,codconcesion,splitC=case when cnombre='A.V.I.S.A.' then 0.50 
                                                                                 when cnombre='SEVILLA WAGEN, S.A.' then 0.50
                                                                            end
                from #tempT where codconcesion in ('03403','03406')
            ) t
            drop table #temp15

--select sum(mmes) from #temp

--19.- Mercado Huelva
            --Mercado Huelva-->sumar 100% a Sevilla W.
            select * into #temp16 from #temp where nprov='HUELVA'
            delete                from #temp where nprov='HUELVA'
            insert into #temp
            select [Marca Modelo BT],bastidor,pricarid,t.splitC*mmes as mmes,fecha,fuel,t.anombre,t.znombre,t.codconcesion,t.cnombre,codpnombre,nprov,nmuni,cpost,trCanalesAg,trSubCanalesAg,renting,canales,desgsubcanal,marca,modelo,seg from #temp16,
            (   select distinct anombre,znombre,cnombre,codconcesion,1 as splitC
                from #tempT where codconcesion in ('03406')
            ) t
            drop table #temp16

--select sum(mmes) from #temp

--20.- Mercado Solera. 
            --Mercado Solera por subcanal-->repartir 50% de tacticas para Solera y Atalaya
            select * into #temp17 from #temp where cnombre='SOLERA MOTOR, S.A.' and trSubCanalesAg='1.Tácticas'
            delete                from #temp where cnombre='SOLERA MOTOR, S.A.' and trSubCanalesAg='1.Tácticas'
            insert into #temp
            select [Marca Modelo BT],bastidor,pricarid,t.splitC*mmes as mmes,fecha,fuel,t.anombre,t.znombre,t.codconcesion,t.cnombre,codpnombre,nprov,nmuni,cpost,trCanalesAg,trSubCanalesAg,renting,canales,desgsubcanal,marca,modelo,seg from #temp17,
            (    select distinct anombre,znombre,cnombre,codconcesion,splitC=case when cnombre='SOLERA MOTOR, S.A.' then 0.50 
                                                                                  when cnombre='ATALAYA MOTOR, S.A.' then 0.50
                                                                             end
                from #tempT where codconcesion in ('0344D','0344G')
            ) t
            drop table #temp17

--select sum(mmes) from #temp

--21.- Nucesa
            --Nucesa-->restarle las matr de los CP : 18120, 18125, 18126, 18127, 18128, 18129, 18130 y sumarselo a Automorcasa
            select * into #temp18 from #temp where cnombre='NUCESA, S.A.' and cpost in (18120, 18125, 18126, 18127, 18128, 18129, 18130)
            delete                from #temp where cnombre='NUCESA, S.A.' and cpost in (18120, 18125, 18126, 18127, 18128, 18129, 18130)
            insert into #temp
            select [Marca Modelo BT],bastidor,pricarid,t.splitC*mmes as mmes,fecha,fuel,t.anombre,t.znombre,t.codconcesion,t.cnombre,codpnombre,nprov,nmuni,cpost,trCanalesAg,trSubCanalesAg,renting,canales,desgsubcanal,marca,modelo,seg from #temp18,
            (   select distinct anombre,znombre,cnombre,codconcesion,1 as splitC
                from #tempT where codconcesion in ('03956')
            ) t
            drop table #temp18

--select sum(mmes) from #temp
/*
            --Paso 17
            --Mercado Pontevedra-->repartir entre Percar (63%) y Vepersa (37%)
            select * into #temp19 from #temp where nprov='PONTEVEDRA'
            delete                from #temp where nprov='PONTEVEDRA'
            insert into #temp
            select [Marca Modelo BT],bastidor,pricarid,t.splitC*mmes as mmes,fecha,fuel,t.anombre,t.znombre,t.codconcesion,t.cnombre,codpnombre,nprov,nmuni,cpost,trCanalesAg,trSubCanalesAg,renting,canales,desgsubcanal,marca,modelo,seg from #temp19,
            (   select distinct anombre,znombre,cnombre,codconcesion,splitC=case when cnombre='V. PEREZ RUMBAO, S.A.' then 0.37 
                                                                                 when cnombre='PEREZ RUMBAO CAR. S.L.' then 0.63
                                                                             end
                from #tempT where codconcesion in ('03759','30057')
            ) t
            drop table #temp19
*/
--select sum(mmes) from #temp
/*
            --Mercado A Coruña-->repartir entre Arrojo (61%), Bonaval (27%) y Autogándara (12%)
            select * into #temp20 from #temp where nprov='A CORUÑA'
            delete                from #temp where nprov='A CORUÑA'
            insert into #temp
            select [Marca Modelo BT],bastidor,pricarid,t.splitC*mmes as mmes,fecha,fuel,t.anombre,t.znombre,t.codconcesion,t.cnombre,codpnombre,nprov,nmuni,cpost,trCanalesAg,trSubCanalesAg,renting,canales,desgsubcanal,marca,modelo,seg from #temp20,
            (   select distinct anombre,znombre,cnombre,codconcesion,splitC=case when cnombre='AUTOGANDARA , S.L.' then 0.12 
                                                                                 when cnombre='BONAVAL PREMIUM S.L.' then 0.27
                                                                                 when cnombre='ARROJO, S.A.' then 0.61
                                                                             end
                from #tempT where codconcesion in ('0372B','0372F','13710')
            ) t
            drop table #temp20
*/
--select sum(mmes) from #temp

--22.- Mercado Lugo
            --Mercado Lugo-->sumar 100% a Autogándara
            select * into #temp21 from #temp where nprov='LUGO'
            delete                from #temp where nprov='LUGO'
            insert into #temp
            select [Marca Modelo BT],bastidor,pricarid,t.splitC*mmes as mmes,fecha,fuel,t.anombre,t.znombre,t.codconcesion,t.cnombre,codpnombre,nprov,nmuni,cpost,trCanalesAg,trSubCanalesAg,renting,canales,desgsubcanal,marca,modelo,seg from #temp21,
            (   select distinct anombre,znombre,cnombre,codconcesion,1 as splitC
                from #tempT where codconcesion in ('0372B')
            ) t
            drop table #temp21
            
--select sum(mmes) from #temp

--23.- Matriculas Lexus Empresa  Castilla y León
            --Matriculas Lexus Empresa  Castilla y León -->repartir entre las 9 provincias en base al PS de cada una
            select * into #temp22 from #temp where marca='Lexus' and desgsubcanal <> 'Renting' 
                and nprov in (SELECT NProv FROM administracionOnline.[dbo].[ComunidadesAutonomas_Global] where NComunidad='Castilla y León')
            delete                from #temp where marca='Lexus' and desgsubcanal <> 'Renting'  
                and nprov in (SELECT NProv FROM administracionOnline.[dbo].[ComunidadesAutonomas_Global] where NComunidad='Castilla y León')
            insert into #temp
            select [Marca Modelo BT],bastidor,pricarid,t.splitC*mmes as mmes,fecha,fuel,t.anombre,t.znombre,t.codconcesion,t.cnombre,codpnombre,nprov,nmuni,cpost,trCanalesAg,trSubCanalesAg,renting,canales,desgsubcanal,marca,modelo,seg from #temp22,
            (   select distinct anombre,znombre,cnombre,codconcesion,splitC=case when codconcesion='0301A' then 0.056 
                                                                                 when codconcesion='03185' then 0.061
                                                                                 when codconcesion='03611' then 0.234
                                                                                 when codconcesion='03634' then 0.172
                                                                                 when codconcesion='03648' then 0.168
                                                                                 when codconcesion='03651' then 0.06
                                                                                 when codconcesion='03664' and nprov='Salamanca' then 0.142
                                                                                 when codconcesion='03664' and nprov='Zamora' then 0.07
                                                                                 when codconcesion='03816' then 0.037
                                                                             end
                from #tempT where codconcesion in ('0301A','03185','03611','03634','03648','03651','03664','03664','03816')
            ) t
            drop table #temp22
                        
--24.- Mercado Renting Castilla La Mancha
            --Mercado Renting Castilla La Mancha -->sumar todo el renting BMW de las 5 provincias y repartirlo según PS (sin renting) de cada una
            select * into #temp23 from #temp where marca='BMW' and desgsubcanal in ('Renting')  and codconcesion in ('30035','03332','03173','03156','0300M')                
            delete                from #temp where marca='BMW' and desgsubcanal in ('Renting')  and codconcesion in ('30035','03332','03173','03156','0300M') 

            insert into #temp
            select [Marca Modelo BT],bastidor,pricarid,t.splitC*mmes as mmes,fecha,fuel,t.anombre,t.znombre,t.codconcesion,t.cnombre,codpnombre,nprov,nmuni,cpost,trCanalesAg,trSubCanalesAg,renting,canales,desgsubcanal,marca,modelo,seg from #temp23,
            (   select distinct anombre,znombre,cnombre,codconcesion,splitC=case when codconcesion='30035' then 0.225 
                                                                                 when codconcesion='03332' then 0.186
                                                                                 when codconcesion='03173' then 0.121
                                                                                 when codconcesion='03156' then 0.157
                                                                                 when codconcesion='0300M' then 0.311
                                                                             end
                from #tempT where codconcesion in ('30035','03332','03173','03156','0300M')
            ) t
            drop table #temp23
            
          
--25.- Mercado Madrid 
            --Mercado Madrid -->repartimos Madrid                            
            select * into #temp25 from #temp where codconcesion in ('0300X','03109','0310T','0311P','0311Q')
               
            delete                from #temp where codconcesion in ('0300X','03109','0310T','0311P','0311Q')
            insert into #temp
            select [Marca Modelo BT],bastidor,pricarid,sum(t.splitC*mmes) as mmes,fecha,fuel,t.anombre,t.znombre,t.codconcesion,t.cnombre,codpnombre,nprov,nmuni,cpost,trCanalesAg,trSubCanalesAg,renting,canales,desgsubcanal,marca,modelo,seg from #temp25,
            (   select distinct anombre,znombre,cnombre,codconcesion,splitC=case when codconcesion='0300X' then 0.191
                                                                                 when codconcesion='03109' then 0.398
                                                                                 when codconcesion='0310T' then 0.092
                                                                                 when codconcesion='0311P' then 0.082
                                                                                 when codconcesion='0311Q' then 0.237
                                                                             end
                from #tempT where codconcesion in ('0300X','03109','0310T','0311P','0311Q')
            ) t
            group by  [Marca Modelo BT],bastidor,pricarid,fecha,fuel,t.anombre,t.znombre,t.codconcesion,t.cnombre,codpnombre,nprov,nmuni,cpost,trCanalesAg,trSubCanalesAg,renting,canales,desgsubcanal,marca,modelo,seg
            drop table #temp25

--26.- Quitamos las matrículas de empresa de los Cps Montejaque (29360) y Riogordo (29180) de Safamotor(codconcesion 03905)
            --Quitamos las matrículas de empresa de los Cps Montejaque (29360) y Riogordo (29180) de Safamotor(codconcesion 03905)    
            delete from #temp where canales='Empresas' and nmuni in ('Montejaque','Riogordo') and cpost in (29360,29180) and codconcesion='03905'

--27.- Mercado Mogal 0323L a Medea 0323U
            --Mercado Mogal 0323L a Medea 0323U
            select * into #temp27 from #temp where codconcesion='0323L'
            delete                from #temp where codconcesion='0323L'
            insert into #temp
            select [Marca Modelo BT],bastidor,pricarid,t.splitC*mmes as mmes,fecha,fuel,t.anombre,t.znombre,t.codconcesion,t.cnombre,codpnombre,nprov,nmuni,cpost,trCanalesAg,trSubCanalesAg,renting,canales,desgsubcanal,marca,modelo,seg from #temp27,
            (   select distinct anombre,znombre,cnombre,codconcesion,splitC=1
                from #tempT where codconcesion in ('0323U')
            ) t
            drop table #temp27 
            "

    ''' <summary>
    ''' Appended when Opcion is InfTotalRedModificadaMenosNoRenting: it adds the rows set aside in
    ''' #expRenting to #tempF before the final aggregation.
    ''' </summary>
    Private Const SUM_RENTING_TO_RED_VALVIVIA_MODIFICADA As String = " 
            insert into #tempF 
                select * from  #expRenting
            "

    ''' <summary>
    ''' Appended when Opcion is InfTotalRedModificadaMenosRenting: it adds the #expNoRenting rows to
    ''' #tempF before the final aggregation.
    ''' </summary>
    Private Const SUM_NORENTING_TO_RED_VALVIVIA_MODIFICADA As String = " 
            insert into #tempF 
                select * from  #expNoRenting            
            "

    ''' <summary>
    ''' Builds the SQL for the modified-network report without running it. The text is the stored
    ''' fragments joined in order, an optional insert chosen by Opcion and a final aggregation, with
    ''' the two dates substituted. Returns Nothing on any exception, including a failed read of the
    ''' fragments.
    ''' </summary>
    Public Function getRedModificada_Valvivia(Opcion As String, fechaDesde As String, fechaHasta As String) As String
        Try
            Dim query As String = GET_SQL_RED_VALVIVIA_MODIFICADA
            ' Each call reads the current fragments. An empty table leaves query empty, so only
            ' the appended parts remain.
            Dim dt As DataTable = getDataTable(query)
            ' query is reused as the accumulator once the fragment query has run.
            query = ""
            For i = 0 To dt.Rows.Count - 1
                ' Each fragment is followed by a line break, so a -- comment at the end of one
                ' fragment stops there instead of swallowing the next fragment.
                query += dt.Rows(i)("Sql_string") + vbCrLf
            Next
            ' Only the two MenosX options append anything. InfTotalRedModificada and any
            ' unrecognised value leave the fragments as they are.
            Select Case Opcion
                Case "InfTotalRedModificada"
                    'NO HACER NADA
                Case "InfTotalRedModificadaMenosRenting"
                    query += SUM_NORENTING_TO_RED_VALVIVIA_MODIFICADA
                Case "InfTotalRedModificadaMenosNoRenting"
                    query += SUM_RENTING_TO_RED_VALVIVIA_MODIFICADA
            End Select
            ' Sums mmes per distinct combination of the remaining columns from #tempF into #temp,
            ' then selects it. Rows that earlier steps split apart or added back are merged into
            ' one row per combination.
            query += " select [Marca Modelo BT],bastidor,pricarid,sum(mmes) as mmes,fecha,fuel,anombre,znombre,codconcesion,cnombre,codpnombre,nprov,nmuni,cpost,trCanalesAg,trSubCanalesAg,renting,canales,desgsubcanal,marca,modelo,seg
                        into #temp from #tempF
                        group by  [Marca Modelo BT],bastidor,pricarid,fecha,fuel,anombre,znombre,codconcesion,cnombre,codpnombre,nprov,nmuni,cpost,trCanalesAg,trSubCanalesAg,renting,canales,desgsubcanal,marca,modelo,seg
                        select * from #temp "

            ' The dates replace the str*FECHADESDE*str and str*FECHAHASTA*str markers, which sit
            ' inside quoted literals; any ' in a date is doubled so the literal stays closed. The
            ' date format is not checked here. The script constant above adds five hours to the
            ' upper bound, so an end value at midnight also takes in the first five hours of that
            ' day.
            Return query.Replace("str*FECHADESDE*str", Replace(fechaDesde, "'", "''")).Replace("str*FECHAHASTA*str", Replace(fechaHasta, "'", "''"))
        Catch ex As Exception
            Return Nothing
        End Try
    End Function


    ''' <summary>
    ''' Builds, without running it, the batch that saves a network edited in the maintenance working
    ''' tables. For each hierarchy table, and for the concesion and punto de venta characteristic
    ''' tables, it deletes the rows of idred from the _redes_7 table. It then copies in the _7 rows
    ''' that belong to IdUnico and empresa. Because each table is deleted before it is filled, a
    ''' second run replaces the rows rather than duplicating them.
    ''' </summary>
    Public Function grabarRedDesdeMantenimientoSQL(schema As String, empresa As String, idred As Integer, IdUnico As String) As String
        Try
            Dim query As String = ""
            ' @EMPRESA and @IDUNICO sit inside quotes in the text, while @IDRED is bare, because
            ' all three are text markers replaced at the end rather than bound parameters; the
            ' numeric id needs no quotes. The two characteristic tables take EMPRESA from the
            ' source rows rather than from the marker.
            query = "Delete [SchemaDataBase].dbo.Arma_redes_7 where ID_RED = @IDRED " +
                    "Insert into [SchemaDataBase].dbo.Arma_redes_7 (ID_RED,EMPRESA,IDARMA,NOMBRE) " +
                    "Select @IDRED,'@EMPRESA',IDARMA,NOMBRE " +
                    "from [SchemaDataBase].dbo.Arma_7 where IDUNICO = '@IDUNICO' and EMPRESA = '@EMPRESA' " +
                    "Delete [SchemaDataBase].dbo.zona_redes_7 where ID_RED = @IDRED " +
                    "Insert into [SchemaDataBase].dbo.zona_redes_7 (ID_RED,EMPRESA,IDZONA,NOMBRE,IDARMA) " +
                    "Select @IDRED,'@EMPRESA',IDZONA,NOMBRE,IDARMA " +
                    "from [SchemaDataBase].dbo.zona_7 where IDUNICO = '@IDUNICO' and EMPRESA = '@EMPRESA' " +
                    "Delete [SchemaDataBase].dbo.concesion_redes_7 where ID_RED = @IDRED " +
                    "Insert into [SchemaDataBase].dbo.concesion_redes_7 (ID_RED,EMPRESA,IDZONA,IDCONCESION,NOMBRE,DIRECCION,MUNICIPIO,CP,PROVINCIA,TLFNO,FAX,EMAIL,CONTACTO,LONGITUD,LATITUD,CODCONCESION,OPEN_POINT,IDARMA) " +
                    "Select @IDRED,'@EMPRESA',IDZONA,IDCONCESION,NOMBRE,DIRECCION,MUNICIPIO,CP,PROVINCIA,TLFNO,FAX,EMAIL,CONTACTO,LONGITUD,LATITUD,CODCONCESION,OPEN_POINT,IDARMA " +
                    "from [SchemaDataBase].dbo.concesion_7 where IDUNICO = '@IDUNICO' and EMPRESA = '@EMPRESA' " +
                    "Delete [SchemaDataBase].dbo.puntosventa_redes_7 where ID_RED = @IDRED " +
                    "Insert into [SchemaDataBase].dbo.puntosventa_redes_7 (ID_RED,EMPRESA,IDZONA,IDCONCESION,IDPV,NOMBRE,DIRECCION,MUNICIPIO,CP,PROVINCIA,TLFNO,FAX,EMAIL,CONTACTO,LONGITUD,LATITUD,CODPV,IDARMA) " +
                    "Select @IDRED,'@EMPRESA',IDZONA,IDCONCESION,IDPV,NOMBRE,DIRECCION,MUNICIPIO,CP,PROVINCIA,TLFNO,FAX,EMAIL,CONTACTO,LONGITUD,LATITUD,CODPV,IDARMA " +
                    "from [SchemaDataBase].dbo.puntosventa_7 where IDUNICO = '@IDUNICO' and EMPRESA = '@EMPRESA' " +
                    "Delete [SchemaDataBase].dbo.region_redes_7 where ID_RED = @IDRED " +
                    "Insert into [SchemaDataBase].dbo.region_redes_7 (ID_RED,EMPRESA,IDREGION,NOMBRE) " +
                    "Select @IDRED,'@EMPRESA',IDREGION,NOMBRE " +
                    "from [SchemaDataBase].dbo.region_7 where IDUNICO = '@IDUNICO' and EMPRESA = '@EMPRESA' " +
                    "Delete[SchemaDataBase].dbo. idr_idp_redes_7 where ID_RED = @IDRED " +
                    "Insert into [SchemaDataBase].dbo.idr_idp_redes_7 (ID_RED,EMPRESA,IDREGION,IDPROV) " +
                    "Select @IDRED,'@EMPRESA',IDREGION,IDPROV " +
                    "from [SchemaDataBase].dbo.idr_idp_7 where IDUNICO = '@IDUNICO' and EMPRESA = '@EMPRESA' " +
                    "Delete [SchemaDataBase].dbo.red_redes_7 where ID_RED = @IDRED " +
                    "Insert into [SchemaDataBase].dbo.red_redes_7 (ID_RED,EMPRESA,IDZONA,IDCONCESION,IDPV,IDPROV,NMUNI,CPOST,SPLIT,IDARMA ) " +
                    "Select @IDRED,'@EMPRESA',IDZONA,IDCONCESION,IDPV,IDPROV,NMUNI,CPOST,SPLIT,IDARMA " +
                    "from [SchemaDataBase].dbo.red_7 where IDUNICO = '@IDUNICO' and EMPRESA = '@EMPRESA' " +
                    " delete from [SchemaDataBase].dbo.concesionAdicionales_Redes_7 where ID_RED=@IDRED " +
                    " Insert into [SchemaDataBase].dbo.ConcesionAdicionales_Redes_7 ([ID_RED], [IDARMA], [IDZONA], [IDCONCESION], [NUM_CAMPO],[NUM_SUBCAMPO], [VALOR],EMPRESA ) " +
                    "Select @IDRED, [IDARMA], [IDZONA], [IDCONCESION], [NUM_CAMPO],[NUM_SUBCAMPO], [VALOR] ,EMPRESA " +
                    "from [SchemaDataBase].dbo.ConcesionAdicionales_7 where IDUNICO = '@IDUNICO' and EMPRESA = '@EMPRESA' " +
                    " delete from [SchemaDataBase].dbo.puntosventaAdicionales_Redes_7 where ID_RED=@IDRED " +
                    " Insert into [SchemaDataBase].dbo.puntosventaAdicionales_Redes_7 ([ID_RED], [IDARMA], [IDZONA], [IDCONCESION], [IDPV], [NUM_CAMPO],[NUM_SUBCAMPO], [VALOR],EMPRESA) " +
                    "Select @IDRED, [IDARMA], [IDZONA], [IDCONCESION], [IDPV], [NUM_CAMPO],[NUM_SUBCAMPO], [VALOR],EMPRESA " +
                    "from [SchemaDataBase].dbo.puntosventaAdicionales_7 where IDUNICO = '@IDUNICO' and EMPRESA = '@EMPRESA' "

            ' The schema is replaced first, then the quote-doubled empresa, then the id, then the
            ' quote-doubled IdUnico. Example: empresa A'B is written as 'A''B', and idred 7 turns
            ' WHERE ID_RED = @IDRED into WHERE ID_RED = 7.
            Return query.Replace("[SchemaDataBase]", String.Format("[{0}]", schema)).Replace("@EMPRESA", Replace(empresa, "'", "''")).Replace("@IDRED", CStr(idred)).Replace("@IDUNICO", Replace(IdUnico, "'", "''"))
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Sets ES_OFICIAL on one network, limited to the given empresa and subempresa. All four values
    ''' are spliced in as text.
    ''' </summary>
    Private Const SET_RED_ESOFICIAL_BY_IDRED As String = "update [SchemaDataBase].dbo.redes_7 set ES_OFICIAL=@ESOFICIAL where empresa='@EMPRESA' and subempresa='@SUBEMPRESA' and ID_RED=@IDRED"
    ''' <summary>
    ''' Returns the update text without running it. esOficial and idred are Integers, so CStr gives
    ''' plain digits. empresa and subempresa have their single quotes doubled, so A'B is written as
    ''' 'A''B'.
    ''' </summary>
    Friend Function setRedOficialSubempresaSQL(schema As String, empresa As String, subempresa As String, idred As Integer, esOficial As Integer) As String
        Try
            Return SET_RED_ESOFICIAL_BY_IDRED.Replace("[SchemaDataBase]", String.Format("[{0}]", schema)).
                Replace("@ESOFICIAL", CStr(esOficial)).Replace("@IDRED", CStr(idred)).
                Replace("@EMPRESA", Replace(empresa, "'", "''")).
                Replace("@SUBEMPRESA", Replace(subempresa, "'", "''"))
        Catch ex As Exception
            Throw ex
        End Try
    End Function


    ''' <summary>
    ''' Same update applied to every network of the empresa whose subempresa equals the given one
    ''' exactly.
    ''' </summary>
    Private Const SET_RED_ESOFICIAL_BY_SUBEMPRESA As String = "update [SchemaDataBase].dbo.redes_7 set ES_OFICIAL=@ESOFICIAL where empresa='@EMPRESA' and subempresa='@SUBEMPRESA'"
    ''' <summary>
    ''' Overload without idred, whose update touches all networks sharing that empresa and
    ''' subempresa. Running its text with esOficial 0, then the other overload's text with 1 for one
    ''' id, leaves that network as the only official one of the pair.
    ''' </summary>
    Friend Function setRedOficialSubempresaSQL(schema As String, empresa As String, subempresa As String, esOficial As Integer) As String
        Try
            Return SET_RED_ESOFICIAL_BY_SUBEMPRESA.Replace("[SchemaDataBase]", String.Format("[{0}]", schema)).
                Replace("@ESOFICIAL", CStr(esOficial)).
                Replace("@EMPRESA", Replace(empresa, "'", "''")).
                Replace("@SUBEMPRESA", Replace(subempresa, "'", "''"))
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Private Const GET_REDES_MISMA_SUBEMPRESA_BY_SUBEMPRESA As String = "
       SELECT DISTINCT ID_RED,CARPETA,NOMBRE, Upper(Ltrim(Rtrim(Split.a.value('.', 'VARCHAR(100)')))) AS TIPO 
        FROM  (Select[ID_RED],CARPETA,NOMBRE, Cast ('<M>' + Replace([SUBEMPRESA], '|', '</M><M>') + '</M>' AS XML) AS String FROM [SchemaDataBase].dbo.redes_7 
           where EMPRESA='@EMPRESA' and ES_OFICIAL=1) AS A 
         CROSS APPLY String.nodes('/M') AS Split(a)  
        where ID_RED <> @IDRED And Upper(LTrim(RTrim(Split.a.value('.', 'VARCHAR(100)'))))='@ONESUBEMPRESA' 
        AND ID_RED not in (select ID_RED from [SchemaDataBase].dbo.redes_7 where empresa='@EMPRESA' and ES_OFICIAL=1 and SUBEMPRESA='@FULLSUBEMPRESA')
        ORDER BY CARPETA, NOMBRE, TIPO ASC "

    ''' <summary>
    ''' Returns, as a DataSet, the official networks other than idred that share subempresaOne,
    ''' leaving out those whose full subempresa text equals subempresaFull. Each value is compared
    ''' after Upper and trimming, so subempresaOne is matched against that uppercase, trimmed form.
    ''' </summary>
    Friend Function getRedesIgualSubempresa(schema As String, idred As Integer, empresa As String, subempresaFull As String, subempresaOne As String) As DataSet
        Try
            Dim sql = GET_REDES_MISMA_SUBEMPRESA_BY_SUBEMPRESA.Replace("[SchemaDataBase]", String.Format("[{0}]", schema))
            ' No marker text occurs inside another; for example, @FULLSUBEMPRESA does not contain
            ' @EMPRESA. These replacements therefore give the same result in any order.
            sql = sql.Replace("@IDRED", CStr(idred))
            sql = sql.Replace("@EMPRESA", Replace(empresa, "'", "''"))
            sql = sql.Replace("@FULLSUBEMPRESA", Replace(subempresaFull, "'", "''"))
            sql = sql.Replace("@ONESUBEMPRESA", Replace(subempresaOne, "'", "''"))
            Return getDataSet(sql)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Same query as getRedesIgualSubempresa, except that the exclusion subquery is switched to
    ''' networks with ES_OFICIAL=0 before any marker is filled in. The outer filter still keeps only
    ''' official networks.
    ''' </summary>
    Friend Function getRedesOficialesPorSubempresa(schema As String, idred As Integer, empresa As String, subempresaFull As String, subempresaOne As String) As DataSet
        Try
            Dim sql = GET_REDES_MISMA_SUBEMPRESA_BY_SUBEMPRESA.Replace("[SchemaDataBase]", String.Format("[{0}]", schema))
            ' This rewrite must run before @FULLSUBEMPRESA is replaced, because the searched text
            ' contains the marker itself. After substitution the text would no longer match, and
            ' the query would keep ES_OFICIAL=1 without any error.
            sql = sql.Replace("and ES_OFICIAL=1 and SUBEMPRESA='@FULLSUBEMPRESA'", "and ES_OFICIAL=0 and SUBEMPRESA='@FULLSUBEMPRESA'")
            sql = sql.Replace("@IDRED", CStr(idred))
            sql = sql.Replace("@EMPRESA", Replace(empresa, "'", "''"))
            sql = sql.Replace("@FULLSUBEMPRESA", Replace(subempresaFull, "'", "''"))
            sql = sql.Replace("@ONESUBEMPRESA", Replace(subempresaOne, "'", "''"))
            Return getDataSet(sql)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Copies network idred7 from the _7 tables into the older tables under the id idred by running
    ''' COPIAR_DE_TABLAS_REDES7_A_REDES, and returns the result of executeNonQuery.
    ''' </summary>
    Friend Function copiarRedes7aRedes(schema As String, idred7 As Integer, idred As Integer) As Integer
        Try
            Dim sql As String = COPIAR_DE_TABLAS_REDES7_A_REDES.Replace("[SchemaDataBase]", String.Format("[{0}]", schema))
            ' The SQL assigns @idRedNew to @IdRed, the source, and @idRedOld to @IdRedNew, the
            ' target. Swapping these two lines would copy in the opposite direction.
            sql = sql.Replace("@idRedNew", CStr(idred7))
            sql = sql.Replace("@idRedOld", CStr(idred))
            Return executeNonQuery(sql)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds, for one marca and network, the coverage table that links each punto de venta's
    ''' postal code to the postal codes reachable from it, banded by travel time. It then adds every
    ''' territory postal code left unreached with RADIO 9999 and fills in zone and concesion names,
    ''' population and the IS_MAPPOINT flag. The table names carry a fixed database rather than the
    ''' [SchemaDataBase] token, so the calculation always targets that database.
    ''' </summary>
    Public Sub calculaCobertutas(ByVal marcaRed As String, ByVal idRedAux As String, ByVal nombreRedAux As String)
        Dim sql As StringBuilder = New StringBuilder
        Try
            ' The whole sequence runs as one batch inside BEGIN TRAN … COMMIT TRAN, so the delete,
            ' the inserts and the updates are committed together.
            sql.Append("BEGIN TRAN ")
            sql.Append("declare @marca nvarchar(50) ")
            sql.Append("declare @idRed int ")
            ' The parameters @MarcaRed and @IdRedAux are copied into local variables that every
            ' later statement uses. @idRed is declared int, so idRedAux must be text that converts
            ' to an integer.
            sql.Append("set @marca = @MarcaRed ")
            sql.Append("set @idRed = @IdRedAux ")
            ' Existing coverage rows of this marca and network are removed first, so rerunning the
            ' calculation replaces them instead of adding duplicates.
            sql.Append("Delete from [GALVALIA_2012].dbo.Cobertura_Marcas_PV ")
            sql.Append("where MARCA = @marca and id_red=@idRed ")
            ' First band: routes from the punto de venta's postal code with TIEMPO up to 5 get
            ' RADIO 5. Only puntos de venta whose concesion has OPEN_POINT other than '1' take
            ' part, and one row is inserted per matching route.
            sql.Append("insert into [GALVALIA_2012].dbo.Cobertura_Marcas_PV (MARCA,ID_RED,IDZONA,IDCONCESION,IDPV,PUNTOVENTA,CP_START,LAT_START,LONG_START,CP_END,LAT_END,LONG_END,RADIO) ")
            sql.Append("Select @marca,@idRed, p.IDZONA,p.IDCONCESION,p.IDPV,p.NOMBRE,RIGHT('00000' + CONVERT(VARCHAR(5), p.CP), 5), ")
            sql.Append("r.LATITUD_START,r.LONGITUD_START, RIGHT('00000' + CONVERT(VARCHAR(5), r.CP_END),5), r.LATITUD_END, r.LONGITUD_END,5 ")
            sql.Append("from [GALVALIA_2012].dbo.puntosventa_redes_7 p, administracionOnline.dbo.RUTAS_CP r, [GALVALIA_2012].dbo.concesion_redes_7 con ")
            sql.Append("where p.ID_RED = @idRed and p.ID_RED=con.ID_RED and p.idzona=con.IDZONA and p.IDCONCESION=con.IDCONCESION and con.OPEN_POINT<>'1'")
            ' Postal codes are compared on both sides as five-character zero-padded text, so 8001
            ' stored as a number and 08001 stored as text match.
            sql.Append("AND RIGHT('00000' + CONVERT(VARCHAR(5), R.CP_START), 5) = RIGHT('00000' + CONVERT(VARCHAR(5), p.CP), 5) ")
            sql.Append("AND R.TIEMPO <= 5 ")
            ' Each following insert repeats the same join for the next five-unit band, open at the
            ' bottom and closed at the top. A route with TIEMPO 12 falls only in 10 < TIEMPO <= 15
            ' and gets RADIO 15.
            sql.Append("insert into [GALVALIA_2012].dbo.Cobertura_Marcas_PV (MARCA,ID_RED,IDZONA,IDCONCESION,IDPV,PUNTOVENTA,CP_START,LAT_START,LONG_START,CP_END,LAT_END,LONG_END,RADIO) ")
            sql.Append("Select @marca,@idRed, p.IDZONA,p.IDCONCESION,p.IDPV,p.NOMBRE,RIGHT('00000' + CONVERT(VARCHAR(5), p.CP), 5), ")
            sql.Append("r.LATITUD_START,r.LONGITUD_START, RIGHT('00000' + CONVERT(VARCHAR(5), r.CP_END),5), r.LATITUD_END, r.LONGITUD_END,10 ")
            sql.Append("from [GALVALIA_2012].dbo.puntosventa_redes_7 p, administracionOnline.dbo.RUTAS_CP r, [GALVALIA_2012].dbo.concesion_redes_7 con ")
            sql.Append("where p.ID_RED = @idRed and p.ID_RED=con.ID_RED and p.idzona=con.IDZONA and p.IDCONCESION=con.IDCONCESION and con.OPEN_POINT<>'1'")
            sql.Append("AND RIGHT('00000' + CONVERT(VARCHAR(5), R.CP_START), 5) = RIGHT('00000' + CONVERT(VARCHAR(5), P.CP), 5) ")
            sql.Append("AND R.TIEMPO > 5 and R.TIEMPO <= 10 ")
            sql.Append("insert into [GALVALIA_2012].dbo.Cobertura_Marcas_PV (MARCA,ID_RED,IDZONA,IDCONCESION,IDPV,PUNTOVENTA,CP_START,LAT_START,LONG_START,CP_END,LAT_END,LONG_END,RADIO) ")
            sql.Append("Select @marca,@idRed, p.IDZONA,p.IDCONCESION,p.IDPV,p.NOMBRE,RIGHT('00000' + CONVERT(VARCHAR(5), p.CP), 5), ")
            sql.Append("r.LATITUD_START,r.LONGITUD_START, RIGHT('00000' + CONVERT(VARCHAR(5), r.CP_END),5), r.LATITUD_END, r.LONGITUD_END,15 ")
            sql.Append("from [GALVALIA_2012].dbo.puntosventa_redes_7 p, administracionOnline.dbo.RUTAS_CP r, [GALVALIA_2012].dbo.concesion_redes_7 con ")
            sql.Append("where p.ID_RED = @idRed and p.ID_RED=con.ID_RED and p.idzona=con.IDZONA and p.IDCONCESION=con.IDCONCESION and con.OPEN_POINT<>'1'")
            sql.Append("AND RIGHT('00000' + CONVERT(VARCHAR(5), R.CP_START), 5) = RIGHT('00000' + CONVERT(VARCHAR(5), P.CP), 5) ")
            sql.Append("AND R.TIEMPO > 10 and R.TIEMPO <= 15 ")
            sql.Append("insert into [GALVALIA_2012].dbo.Cobertura_Marcas_PV (MARCA,ID_RED,IDZONA,IDCONCESION,IDPV,PUNTOVENTA,CP_START,LAT_START,LONG_START,CP_END,LAT_END,LONG_END,RADIO) ")
            sql.Append("Select @marca,@idRed, p.IDZONA,p.IDCONCESION,p.IDPV,p.NOMBRE,RIGHT('00000' + CONVERT(VARCHAR(5), p.CP), 5), ")
            sql.Append("r.LATITUD_START,r.LONGITUD_START, RIGHT('00000' + CONVERT(VARCHAR(5), r.CP_END),5), r.LATITUD_END, r.LONGITUD_END,20 ")
            sql.Append("from [GALVALIA_2012].dbo.puntosventa_redes_7 p, administracionOnline.dbo.RUTAS_CP r, [GALVALIA_2012].dbo.concesion_redes_7 con ")
            sql.Append("where p.ID_RED = @idRed and p.ID_RED=con.ID_RED and p.idzona=con.IDZONA and p.IDCONCESION=con.IDCONCESION and con.OPEN_POINT<>'1'")
            sql.Append("AND RIGHT('00000' + CONVERT(VARCHAR(5), R.CP_START), 5) = RIGHT('00000' + CONVERT(VARCHAR(5), P.CP), 5) ")
            sql.Append("AND R.TIEMPO > 15 and R.TIEMPO <= 20 ")
            sql.Append("insert into [GALVALIA_2012].dbo.Cobertura_Marcas_PV (MARCA,ID_RED,IDZONA,IDCONCESION,IDPV,PUNTOVENTA,CP_START,LAT_START,LONG_START,CP_END,LAT_END,LONG_END,RADIO) ")
            sql.Append("Select @marca,@idRed, p.IDZONA,p.IDCONCESION,p.IDPV,p.NOMBRE,RIGHT('00000' + CONVERT(VARCHAR(5), p.CP), 5), ")
            sql.Append("r.LATITUD_START,r.LONGITUD_START, RIGHT('00000' + CONVERT(VARCHAR(5), r.CP_END),5), r.LATITUD_END, r.LONGITUD_END,25 ")
            sql.Append("from [GALVALIA_2012].dbo.puntosventa_redes_7 p, administracionOnline.dbo.RUTAS_CP r, [GALVALIA_2012].dbo.concesion_redes_7 con ")
            sql.Append("where p.ID_RED = @idRed and p.ID_RED=con.ID_RED and p.idzona=con.IDZONA and p.IDCONCESION=con.IDCONCESION and con.OPEN_POINT<>'1'")
            sql.Append("AND RIGHT('00000' + CONVERT(VARCHAR(5), R.CP_START), 5) = RIGHT('00000' + CONVERT(VARCHAR(5), P.CP), 5) ")
            sql.Append("AND R.TIEMPO > 20 and R.TIEMPO <= 25 ")
            sql.Append("insert into [GALVALIA_2012].dbo.Cobertura_Marcas_PV (MARCA,ID_RED,IDZONA,IDCONCESION,IDPV,PUNTOVENTA,CP_START,LAT_START,LONG_START,CP_END,LAT_END,LONG_END,RADIO) ")
            sql.Append("Select @marca,@idRed, p.IDZONA,p.IDCONCESION,p.IDPV,p.NOMBRE,RIGHT('00000' + CONVERT(VARCHAR(5), p.CP), 5), ")
            sql.Append("r.LATITUD_START,r.LONGITUD_START, RIGHT('00000' + CONVERT(VARCHAR(5), r.CP_END),5), r.LATITUD_END, r.LONGITUD_END,30 ")
            sql.Append("from [GALVALIA_2012].dbo.puntosventa_redes_7 p, administracionOnline.dbo.RUTAS_CP r, [GALVALIA_2012].dbo.concesion_redes_7 con ")
            sql.Append("where p.ID_RED = @idRed and p.ID_RED=con.ID_RED and p.idzona=con.IDZONA and p.IDCONCESION=con.IDCONCESION and con.OPEN_POINT<>'1'")
            sql.Append("AND RIGHT('00000' + CONVERT(VARCHAR(5), R.CP_START), 5) = RIGHT('00000' + CONVERT(VARCHAR(5), P.CP), 5) ")
            sql.Append("AND R.TIEMPO > 25 and R.TIEMPO <= 30 ")
            sql.Append("insert into [GALVALIA_2012].dbo.Cobertura_Marcas_PV (MARCA,ID_RED,IDZONA,IDCONCESION,IDPV,PUNTOVENTA,CP_START,LAT_START,LONG_START,CP_END,LAT_END,LONG_END,RADIO) ")
            sql.Append("Select @marca,@idRed, p.IDZONA,p.IDCONCESION,p.IDPV,p.NOMBRE,RIGHT('00000' + CONVERT(VARCHAR(5), p.CP), 5), ")
            sql.Append("r.LATITUD_START,r.LONGITUD_START, RIGHT('00000' + CONVERT(VARCHAR(5), r.CP_END),5), r.LATITUD_END, r.LONGITUD_END,35 ")
            sql.Append("from [GALVALIA_2012].dbo.puntosventa_redes_7 p, administracionOnline.dbo.RUTAS_CP r, [GALVALIA_2012].dbo.concesion_redes_7 con ")
            sql.Append("where p.ID_RED = @idRed and p.ID_RED=con.ID_RED and p.idzona=con.IDZONA and p.IDCONCESION=con.IDCONCESION and con.OPEN_POINT<>'1'")
            sql.Append("AND RIGHT('00000' + CONVERT(VARCHAR(5), R.CP_START), 5) = RIGHT('00000' + CONVERT(VARCHAR(5), P.CP), 5) ")
            sql.Append("AND R.TIEMPO > 30 and R.TIEMPO <= 35 ")
            sql.Append("insert into [GALVALIA_2012].dbo.Cobertura_Marcas_PV (MARCA,ID_RED,IDZONA,IDCONCESION,IDPV,PUNTOVENTA,CP_START,LAT_START,LONG_START,CP_END,LAT_END,LONG_END,RADIO) ")
            sql.Append("Select @marca,@idRed, p.IDZONA,p.IDCONCESION,p.IDPV,p.NOMBRE,RIGHT('00000' + CONVERT(VARCHAR(5), p.CP), 5), ")
            sql.Append("r.LATITUD_START,r.LONGITUD_START, RIGHT('00000' + CONVERT(VARCHAR(5), r.CP_END),5), r.LATITUD_END, r.LONGITUD_END,40 ")
            sql.Append("from [GALVALIA_2012].dbo.puntosventa_redes_7 p, administracionOnline.dbo.RUTAS_CP r, [GALVALIA_2012].dbo.concesion_redes_7 con ")
            sql.Append("where p.ID_RED = @idRed and p.ID_RED=con.ID_RED and p.idzona=con.IDZONA and p.IDCONCESION=con.IDCONCESION and con.OPEN_POINT<>'1'")
            sql.Append("AND RIGHT('00000' + CONVERT(VARCHAR(5), R.CP_START), 5) = RIGHT('00000' + CONVERT(VARCHAR(5), P.CP), 5) ")
            sql.Append("AND R.TIEMPO > 35 and R.TIEMPO <= 40 ")
            sql.Append("insert into [GALVALIA_2012].dbo.Cobertura_Marcas_PV (MARCA,ID_RED,IDZONA,IDCONCESION,IDPV,PUNTOVENTA,CP_START,LAT_START,LONG_START,CP_END,LAT_END,LONG_END,RADIO) ")
            sql.Append("Select @marca,@idRed, p.IDZONA,p.IDCONCESION,p.IDPV,p.NOMBRE,RIGHT('00000' + CONVERT(VARCHAR(5), p.CP), 5), ")
            sql.Append("r.LATITUD_START,r.LONGITUD_START, RIGHT('00000' + CONVERT(VARCHAR(5), r.CP_END),5), r.LATITUD_END, r.LONGITUD_END,45 ")
            sql.Append("from [GALVALIA_2012].dbo.puntosventa_redes_7 p, administracionOnline.dbo.RUTAS_CP r, [GALVALIA_2012].dbo.concesion_redes_7 con ")
            sql.Append("where p.ID_RED = @idRed and p.ID_RED=con.ID_RED and p.idzona=con.IDZONA and p.IDCONCESION=con.IDCONCESION and con.OPEN_POINT<>'1'")
            sql.Append("AND RIGHT('00000' + CONVERT(VARCHAR(5), R.CP_START), 5) = RIGHT('00000' + CONVERT(VARCHAR(5), P.CP), 5) ")
            sql.Append("AND R.TIEMPO > 40 and R.TIEMPO <= 45 ")
            sql.Append("insert into [GALVALIA_2012].dbo.Cobertura_Marcas_PV (MARCA,ID_RED,IDZONA,IDCONCESION,IDPV,PUNTOVENTA,CP_START,LAT_START,LONG_START,CP_END,LAT_END,LONG_END,RADIO) ")
            sql.Append("Select @marca,@idRed, p.IDZONA,p.IDCONCESION,p.IDPV,p.NOMBRE,RIGHT('00000' + CONVERT(VARCHAR(5), p.CP), 5), ")
            sql.Append("r.LATITUD_START,r.LONGITUD_START, RIGHT('00000' + CONVERT(VARCHAR(5), r.CP_END),5), r.LATITUD_END, r.LONGITUD_END,50 ")
            sql.Append("from [GALVALIA_2012].dbo.puntosventa_redes_7 p, administracionOnline.dbo.RUTAS_CP r, [GALVALIA_2012].dbo.concesion_redes_7 con ")
            sql.Append("where p.ID_RED = @idRed and p.ID_RED=con.ID_RED and p.idzona=con.IDZONA and p.IDCONCESION=con.IDCONCESION and con.OPEN_POINT<>'1'")
            sql.Append("AND RIGHT('00000' + CONVERT(VARCHAR(5), R.CP_START), 5) = RIGHT('00000' + CONVERT(VARCHAR(5), P.CP), 5) ")
            sql.Append("AND R.TIEMPO > 45 and R.TIEMPO <= 50 ")
            sql.Append("insert into [GALVALIA_2012].dbo.Cobertura_Marcas_PV (MARCA,ID_RED,IDZONA,IDCONCESION,IDPV,PUNTOVENTA,CP_START,LAT_START,LONG_START,CP_END,LAT_END,LONG_END,RADIO) ")
            sql.Append("Select @marca,@idRed, p.IDZONA,p.IDCONCESION,p.IDPV,p.NOMBRE,RIGHT('00000' + CONVERT(VARCHAR(5), p.CP), 5), ")
            sql.Append("r.LATITUD_START,r.LONGITUD_START, RIGHT('00000' + CONVERT(VARCHAR(5), r.CP_END),5), r.LATITUD_END, r.LONGITUD_END,55 ")
            sql.Append("from [GALVALIA_2012].dbo.puntosventa_redes_7 p, administracionOnline.dbo.RUTAS_CP r, [GALVALIA_2012].dbo.concesion_redes_7 con ")
            sql.Append("where p.ID_RED = @idRed and p.ID_RED=con.ID_RED and p.idzona=con.IDZONA and p.IDCONCESION=con.IDCONCESION and con.OPEN_POINT<>'1'")
            sql.Append("AND RIGHT('00000' + CONVERT(VARCHAR(5), R.CP_START), 5) = RIGHT('00000' + CONVERT(VARCHAR(5), P.CP), 5) ")
            sql.Append("AND R.TIEMPO > 50 and R.TIEMPO <= 55 ")
            sql.Append("insert into [GALVALIA_2012].dbo.Cobertura_Marcas_PV (MARCA,ID_RED,IDZONA,IDCONCESION,IDPV,PUNTOVENTA,CP_START,LAT_START,LONG_START,CP_END,LAT_END,LONG_END,RADIO) ")
            sql.Append("Select @marca,@idRed, p.IDZONA,p.IDCONCESION,p.IDPV,p.NOMBRE,RIGHT('00000' + CONVERT(VARCHAR(5), p.CP), 5), ")
            sql.Append("r.LATITUD_START,r.LONGITUD_START, RIGHT('00000' + CONVERT(VARCHAR(5), r.CP_END),5), r.LATITUD_END, r.LONGITUD_END,60 ")
            sql.Append("from [GALVALIA_2012].dbo.puntosventa_redes_7 p, administracionOnline.dbo.RUTAS_CP r, [GALVALIA_2012].dbo.concesion_redes_7 con ")
            sql.Append("where p.ID_RED = @idRed and p.ID_RED=con.ID_RED and p.idzona=con.IDZONA and p.IDCONCESION=con.IDCONCESION and con.OPEN_POINT<>'1'")
            sql.Append("AND RIGHT('00000' + CONVERT(VARCHAR(5), R.CP_START), 5) = RIGHT('00000' + CONVERT(VARCHAR(5), P.CP), 5) ")
            sql.Append("AND R.TIEMPO > 55 and R.TIEMPO <= 60 ")
            sql.Append("insert into [GALVALIA_2012].dbo.Cobertura_Marcas_PV (MARCA,ID_RED,IDZONA,IDCONCESION,IDPV,PUNTOVENTA,CP_START,LAT_START,LONG_START,CP_END,LAT_END,LONG_END,RADIO) ")
            sql.Append("Select @marca,@idRed, p.IDZONA,p.IDCONCESION,p.IDPV,p.NOMBRE,RIGHT('00000' + CONVERT(VARCHAR(5), p.CP), 5), ")
            sql.Append("r.LATITUD_START,r.LONGITUD_START, RIGHT('00000' + CONVERT(VARCHAR(5), r.CP_END),5), r.LATITUD_END, r.LONGITUD_END,65 ")
            sql.Append("from [GALVALIA_2012].dbo.puntosventa_redes_7 p, administracionOnline.dbo.RUTAS_CP r, [GALVALIA_2012].dbo.concesion_redes_7 con ")
            sql.Append("where p.ID_RED = @idRed and p.ID_RED=con.ID_RED and p.idzona=con.IDZONA and p.IDCONCESION=con.IDCONCESION and con.OPEN_POINT<>'1'")
            sql.Append("AND RIGHT('00000' + CONVERT(VARCHAR(5), R.CP_START), 5) = RIGHT('00000' + CONVERT(VARCHAR(5), P.CP), 5) ")
            sql.Append("AND R.TIEMPO > 60 and R.TIEMPO <= 65 ")
            sql.Append("insert into [GALVALIA_2012].dbo.Cobertura_Marcas_PV (MARCA,ID_RED,IDZONA,IDCONCESION,IDPV,PUNTOVENTA,CP_START,LAT_START,LONG_START,CP_END,LAT_END,LONG_END,RADIO) ")
            sql.Append("Select @marca,@idRed, p.IDZONA,p.IDCONCESION,p.IDPV,p.NOMBRE,RIGHT('00000' + CONVERT(VARCHAR(5), p.CP), 5), ")
            sql.Append("r.LATITUD_START,r.LONGITUD_START, RIGHT('00000' + CONVERT(VARCHAR(5), r.CP_END),5), r.LATITUD_END, r.LONGITUD_END,70 ")
            sql.Append("from [GALVALIA_2012].dbo.puntosventa_redes_7 p, administracionOnline.dbo.RUTAS_CP r, [GALVALIA_2012].dbo.concesion_redes_7 con ")
            sql.Append("where p.ID_RED = @idRed and p.ID_RED=con.ID_RED and p.idzona=con.IDZONA and p.IDCONCESION=con.IDCONCESION and con.OPEN_POINT<>'1'")
            sql.Append("AND RIGHT('00000' + CONVERT(VARCHAR(5), R.CP_START), 5) = RIGHT('00000' + CONVERT(VARCHAR(5), P.CP), 5) ")
            sql.Append("AND R.TIEMPO > 65 and R.TIEMPO <= 70 ")
            ' Last band, up to 75. There are fifteen bands in all, RADIO 5 through 75. Routes with
            ' TIEMPO above 75 produce no band row, so their end postal codes count as unreached in
            ' the fill-in step below.
            sql.Append("insert into [GALVALIA_2012].dbo.Cobertura_Marcas_PV (MARCA,ID_RED,IDZONA,IDCONCESION,IDPV,PUNTOVENTA,CP_START,LAT_START,LONG_START,CP_END,LAT_END,LONG_END,RADIO) ")
            sql.Append("Select @marca,@idRed, p.IDZONA,p.IDCONCESION,p.IDPV,p.NOMBRE,RIGHT('00000' + CONVERT(VARCHAR(5), p.CP), 5), ")
            sql.Append("r.LATITUD_START,r.LONGITUD_START, RIGHT('00000' + CONVERT(VARCHAR(5), r.CP_END),5), r.LATITUD_END, r.LONGITUD_END,75 ")
            sql.Append("from [GALVALIA_2012].dbo.puntosventa_redes_7 p, administracionOnline.dbo.RUTAS_CP r, [GALVALIA_2012].dbo.concesion_redes_7 con ")
            sql.Append("where p.ID_RED = @idRed and p.ID_RED=con.ID_RED and p.idzona=con.IDZONA and p.IDCONCESION=con.IDCONCESION and con.OPEN_POINT<>'1'")
            sql.Append("AND RIGHT('00000' + CONVERT(VARCHAR(5), R.CP_START), 5) = RIGHT('00000' + CONVERT(VARCHAR(5), P.CP), 5) ")
            sql.Append("AND R.TIEMPO > 70 and R.TIEMPO <= 75 ")
            ' Adds a RADIO 9999 row with no punto de venta for every postal code of the territory
            ' table that no band row reached for this marca and network. It must follow all the
            ' band inserts, since it reads them to decide which codes are unreached.
            sql.Append("insert into [GALVALIA_2012].dbo.Cobertura_Marcas_PV (MARCA,ID_RED,CP_END,LAT_END,LONG_END,RADIO) ")
            sql.Append("select @marca, @idRed, RIGHT('00000' + CONVERT(VARCHAR(5), a.CPOST),5),a.LATITUD,a.LONGITUD,9999 ")
            sql.Append("from ")
            sql.Append("(select * ")
            sql.Append("from administracionOnline.dbo.territorio) a, ")
            ' For each postal code in territorio_7, the lowest LATITUD is chosen and joined back
            ' to territorio on code and latitude, so each code contributes one representative
            ' point. The GROUP BY collapses rows that share the same code and coordinates.
            sql.Append("(select cpost,min(LATITUD) as latitud ")
            sql.Append("from administracionOnline.dbo.territorio_7 ")
            sql.Append("where CPOST not in (select distinct CP_END ")
            sql.Append("from [GALVALIA_2012].dbo.Cobertura_Marcas_PV ")
            sql.Append("where MARCA = @marca and ID_RED = @idRed) ")
            sql.Append("group by cpost) b ")
            sql.Append("where a.cpost = b.cpost ")
            sql.Append("and a.LATITUD = b.latitud ")
            sql.Append("group by a.CPOST,a.LATITUD,a.LONGITUD ")
            sql.Append("order by a.cpost ")
            ' Fills ZONA from the network's zonas. The IS NOT NULL guard skips the 9999 rows,
            ' which have no IDZONA.
            sql.Append("update [GALVALIA_2012].dbo.Cobertura_Marcas_PV ")
            sql.Append("set ZONA = z.NOMBRE ")
            sql.Append("from (Select * from [GALVALIA_2012].dbo.zona_redes_7 where ID_RED = @idRed) z ")
            sql.Append("where  [GALVALIA_2012].dbo.Cobertura_Marcas_PV.ID_RED=@idred and z.IDZONA = [GALVALIA_2012].dbo.Cobertura_Marcas_PV.IDZONA ")
            sql.Append("and [GALVALIA_2012].dbo.Cobertura_Marcas_PV.IDZONA is not null ")
            ' Same fill for CONCESION names, joined on IDCONCESION alone within this network.
            sql.Append("update [GALVALIA_2012].dbo.Cobertura_Marcas_PV ")
            sql.Append("set CONCESION = z.NOMBRE ")
            sql.Append("from (Select * from [GALVALIA_2012].dbo.concesion_redes_7 where ID_RED = @idRed) z ")
            sql.Append("where [GALVALIA_2012].dbo.Cobertura_Marcas_PV.ID_RED=@idred and  z.IDCONCESION = [GALVALIA_2012].dbo.Cobertura_Marcas_PV.IDCONCESION ")
            sql.Append("and [GALVALIA_2012].dbo.Cobertura_Marcas_PV.IDCONCESION is not null ")
            ' POBLACION_END is the total POB of the end postal code, summed over its territorio_7
            ' rows. Codes absent from that table stay NULL.
            sql.Append("update [GALVALIA_2012].dbo.Cobertura_Marcas_PV ")
            sql.Append("set POBLACION_END = t.poblacion ")
            sql.Append("from (SELECT CPOST,sum(POB) as poblacion ")
            sql.Append("FROM administracionOnline.dbo.territorio_7 ")
            sql.Append("group by CPOST) t ")
            sql.Append("where [GALVALIA_2012].dbo.Cobertura_Marcas_PV.ID_RED=@idred and  t.CPOST = [GALVALIA_2012].dbo.Cobertura_Marcas_PV.CP_END ")
            ' IS_MAPPOINT is set to 1 exactly where POBLACION_END is still NULL, so this update
            ' must run before NULL populations are turned into 0. In the reverse order, no row
            ' would be flagged with 1.
            sql.Append("Update [GALVALIA_2012].dbo.Cobertura_Marcas_PV ")
            sql.Append("set IS_MAPPOINT = 1 ")
            sql.Append("where [GALVALIA_2012].dbo.Cobertura_Marcas_PV.ID_RED=@idred and  POBLACION_END is null ")
            ' Rows left unflagged get 0, so no row of this network keeps a NULL IS_MAPPOINT.
            sql.Append("Update [GALVALIA_2012].dbo.Cobertura_Marcas_PV ")
            sql.Append("set IS_MAPPOINT = 0 ")
            sql.Append("where [GALVALIA_2012].dbo.Cobertura_Marcas_PV.ID_RED=@idred and  IS_MAPPOINT is null ")
            ' Missing populations are set to 0 only after flagging, so no row of this network
            ' keeps a NULL population.
            sql.Append("Update [GALVALIA_2012].dbo.Cobertura_Marcas_PV ")
            sql.Append("set POBLACION_END = 0 ")
            sql.Append("where [GALVALIA_2012].dbo.Cobertura_Marcas_PV.ID_RED=@idred and  POBLACION_END is null ")
            ' The load time is taken from the application machine's clock, not from the database
            ' server.
            Dim fecha As Date = Now
            ' The load-log row for this marca and network is replaced, so this method leaves one
            ' entry per pair.
            sql.Append("Delete from [GALVALIA_2012].dbo.Carga_Cobertura_Marcas_Pv where MARCA = @marca and id_red=@idred ")
            sql.Append("Insert into [GALVALIA_2012].dbo.Carga_Cobertura_Marcas_Pv (MARCA,ID_RED,NOMBRE,FECHA_CARGA) ")
            ' The timestamp is written as a yyyyMMdd HH:mm:ss literal with every part zero-padded,
            ' so 9:05:03 becomes 09:05:03. The unseparated date form is read the same way whatever
            ' the session's date format. @NombreRed supplies the name stored alongside it.
            sql.Append("values(@marca,@idRed,@NombreRed, convert(datetime, '" + CStr(fecha.Year) + fecha.Month.ToString.PadLeft(2, "0"c) + fecha.Day.ToString.PadLeft(2, "0"c) + " " + fecha.Hour.ToString.PadLeft(2, "0"c) + ":" + fecha.Minute.ToString.PadLeft(2, "0"c) + ":" + fecha.Second.ToString.PadLeft(2, "0"c) + "')) ")
            sql.Append(" COMMIT TRAN")
            ' Three values are bound. A Nothing marca or name becomes an empty string before
            ' binding, while idRedAux is passed as given and converted by the set @idRed
            ' statement.
            executeNonQuery(sql.ToString, New String() {"MarcaRed", "IdRedAux", "NombreRed"},
                            New Object() {If(marcaRed, String.Empty), idRedAux, If(nombreRedAux, String.Empty)})
        Catch ex1 As Exception
            Throw ex1
        End Try
    End Sub
End Class
