' Reads the data of a network (ID_RED) from SQL Server tables: its concessions, points of sale,
' zones, regions and postal mappings, and the coordinates used to place map pins. Each method
' picks a fixed SQL text, binds named parameters as strings and calls the inherited getDataTable.
' Methods that return typed results then map the rows with dataTableToListOfCustomType. Province
' and characteristic filters become one named parameter per item, and addInParameters numbers
' these from the shared names list so that no two names clash. Friend methods rethrow any
' exception, while Public methods return Nothing instead.
Imports _WM
Imports PELRAVEL_Base

Public Class RedesDAO
    Inherits SqlBase
    ''' <summary>
    ''' Returns every concession row of one network, including IDARMA, from the _Redes_7 table.
    ''' </summary>
    Const CONCESIONES_POR_RED As String = "SELECT  [ID_RED] ,[EMPRESA] ,[IDZONA] ,[IDCONCESION] ,[NOMBRE] ,[DIRECCION] ,[MUNICIPIO] ,[CP] ,[PROVINCIA] ,[TLFNO] ,[FAX] ,[EMAIL] ,[CONTACTO] ,[LONGITUD] ,[LATITUD] ,[CODCONCESION] ,[OPEN_POINT] ,[IDARMA]  FROM [galvalia_2012].[dbo].[Concesion_Redes_7] where id_red=@ID_RED"
    ''' <summary>
    ''' Reads the Concesion_Redes table and returns IDARMA as an empty string, so the column set
    ''' matches CONCESIONES_POR_RED and the same Concesion mapping applies.
    ''' </summary>
    Const CONCESIONES_POR_RED_OLD As String = "SELECT  [ID_RED] ,[EMPRESA] ,[IDZONA] ,[IDCONCESION] ,[NOMBRE] ,[DIRECCION] ,[MUNICIPIO] ,[CP] ,[PROVINCIA] ,[TLFNO] ,[FAX] ,[EMAIL] ,[CONTACTO] ,[LONGITUD] ,[LATITUD] ,[CODCONCESION] ,[OPEN_POINT] ,'' as [IDARMA]  FROM [galvalia_2012].[dbo].[Concesion_Redes] where id_red=@ID_RED"

    ''' <summary>
    ''' Returns every point-of-sale row of one network, including IDARMA.
    ''' </summary>
    Const PUNTOS_VENTA_POR_RED As String = "SELECT [ID_RED] ,[EMPRESA] ,[IDZONA] ,[IDCONCESION] ,[IDPV] ,[NOMBRE] ,[DIRECCION] ,[MUNICIPIO] ,[CP] ,[PROVINCIA] ,[TLFNO] ,[FAX] ,[EMAIL] ,[CONTACTO] ,[LONGITUD] ,[LATITUD] ,[CODPV] ,[IDARMA] FROM [galvalia_2012].[dbo].[puntosventa_Redes_7] where id_red=@ID_RED "

    ''' <summary>
    ''' Reads puntosventa_Redes and returns an empty IDARMA, so the rows map to PuntoVenta just like
    ''' PUNTOS_VENTA_POR_RED.
    ''' </summary>
    Const PUNTOS_VENTA_POR_RED_OLD As String = "SELECT [ID_RED] ,[EMPRESA] ,[IDZONA] ,[IDCONCESION] ,[IDPV] ,[NOMBRE] ,[DIRECCION] ,[MUNICIPIO] ,[CP] ,[PROVINCIA] ,[TLFNO] ,[FAX] ,[EMAIL] ,[CONTACTO] ,[LONGITUD] ,[LATITUD] ,[CODPV] ,'' as IDARMA FROM [galvalia_2012].[dbo].[puntosventa_Redes] where id_red=@ID_RED "

    ''' <summary>
    ''' Narrows PUNTOS_VENTA_POR_RED to one CODPV, which can still match several rows.
    ''' </summary>
    Const PUNTOS_VENTA_POR_RED_Y_CODPV As String = "SELECT [ID_RED] ,[EMPRESA] ,[IDZONA] ,[IDCONCESION] ,[IDPV] ,[NOMBRE] ,[DIRECCION] ,[MUNICIPIO] ,[CP] ,[PROVINCIA] ,[TLFNO] ,[FAX] ,[EMAIL] ,[CONTACTO] ,[LONGITUD] ,[LATITUD] ,[CODPV] ,[IDARMA] FROM [galvalia_2012].[dbo].[puntosventa_Redes_7] where id_red=@ID_RED  and codpv=@codpv"

    ''' <summary>
    ''' Keeps only rows whose LONGITUD and LATITUD are both numeric and both nonzero, so no pin is
    ''' built from a missing or zero coordinate.
    ''' </summary>
    Const PUSHPIN_PUNTOS_VENTA As String = "SELECT NOMBRE, CODPV, DIRECCION, PROVINCIA, MUNICIPIO, CP, TLFNO, FAX, EMAIL, CONTACTO,       LONGITUD,        LATITUD FROM [galvalia_2012].[dbo].[puntosventa_Redes_7] WHERE ID_RED = @ID_RED       AND (ISNUMERIC(LONGITUD) = 1            AND ISNUMERIC(LATITUD) = 1)       AND (LONGITUD <> 0            AND LATITUD <> 0)"
    Const PUSHPIN_PUNTOS_VENTA_PROV As String = " SELECT NOMBRE,       LONGITUD,        LATITUD FROM [galvalia_2012].[dbo].[puntosventa_Redes_7] WHERE ID_RED = @Id_Red       AND (ISNUMERIC(LONGITUD) = 1            AND ISNUMERIC(LATITUD) = 1)       AND (LONGITUD <> 0            AND LATITUD <> 0)      AND provincia in (@InProvincias) "
    Const PUSHPIN_CONCESIONES_PROV As String = " SELECT NOMBRE,       LONGITUD,        LATITUD FROM [galvalia_2012].[dbo].[Concesion_Redes_7] WHERE ID_RED = @Id_Red       AND (ISNUMERIC(LONGITUD) = 1            AND ISNUMERIC(LATITUD) = 1)       AND (LONGITUD <> 0            AND LATITUD <> 0)      AND provincia in (@InProvincias) "

    ''' <summary>
    ''' Subempresa is matched with LIKE, so the caller supplies the wildcards. Several official
    ''' networks can match.
    ''' </summary>
    Const RED_OFICIAL As String = "SELECT ID_RED, empresa, carpeta, nombre, create_user, create_date, visible, user_mod, last_mod, subempresa, es_oficial FROM [galvalia_2012].[dbo].[Redes_7] WHERE EMPRESA = @Empresa       AND SUBEMPRESA like @Subempresa and es_oficial = 1"

    ''' <summary>
    ''' The company is fixed in the SQL, and the subempresa must match exactly, unlike the LIKE in
    ''' RED_OFICIAL.
    ''' </summary>
    Const RED_OFICIAL_PELRAVEL As String = "SELECT ID_RED, empresa, carpeta, nombre, create_user, create_date, visible, user_mod, last_mod, subempresa, es_oficial
                                        FROM [galvalia_2012].[dbo].[Redes_7]
                                        WHERE EMPRESA = 'PELRAVEL'
                                              AND SUBEMPRESA = @Subempresa AND ES_OFICIAL = 1"

    Const GET_RED As String = "Select ID_RED, empresa, carpeta, nombre, create_user, create_date, visible, user_mod, last_mod, subempresa, es_oficial FROM [galvalia_2012].[dbo].[Redes_7] WHERE id_red = @id_red "

    ''' <summary>
    ''' Has no WHERE clause and returns every network in Redes_7.
    ''' </summary>
    Const GET_TODAS_REDES As String = "Select ID_RED, empresa, carpeta, nombre, create_user, create_date, visible, user_mod, last_mod, subempresa, es_oficial FROM [galvalia_2012].[dbo].[Redes_7] "

    ''' <summary>
    ''' Reads the Redes table in the galvaliaIXVIVAN_2012 database, which has no subempresa or
    ''' es_oficial columns.
    ''' </summary>
    Const GET_TODAS_REDES_IXVIVAN As String = "Select ID_RED, empresa, carpeta, nombre, create_user, create_date, visible, user_mod, last_mod FROM [galvaliaIXVIVAN_2012].[dbo].[Redes] "

    ''' <summary>
    ''' The COLLATE clause makes the municipality comparison ignore case and accents.
    ''' </summary>
    Const GET_RED_REDES7_BY_IDRED_CP_NMUNI As String = "Select ID_RED, empresa, idzona, idconcesion, idprov, nmuni, cpost, idpv, split, idarma FROM [galvalia_2012].[dbo].[Red_Redes_7] WHERE id_red = @id_red  And cpost=@cp  And nmuni=@municipio COLLATE Modern_Spanish_CI_AI"
    Const GET_RED_REDES7_BY_IDRED_CP As String = "Select ID_RED, empresa, idzona, idconcesion, idprov, nmuni, cpost, idpv, split, idarma FROM [galvalia_2012].[dbo].[Red_Redes_7] WHERE id_red = @id_red  And cpost=@cp "

    Const GET_RED_REDES7_BY_IDRED_MUNICIPIO As String = "Select ID_RED, empresa, idzona, idconcesion, idprov, nmuni, cpost, idpv, split, idarma FROM [galvalia_2012].[dbo].[Red_Redes_7] WHERE id_red = @id_red  And nmuni=@municipio COLLATE Modern_Spanish_CI_AI"

    ''' <summary>
    ''' Returns the zones of one network.
    ''' </summary>
    Const GET_ZONA_REDES_BY_IDRED As String = "Select ID_RED, empresa, idzona, nombre, idarma FROM [galvalia_2012].[dbo].[Zona_Redes_7] WHERE id_red = @id_red "


    Const GET_REGION_REDES As String = "Select idRegion, nombre FROM [galvalia_2012].[dbo].[Region_Redes_7] WHERE empresa = ISNULL(@Empresa, empresa) And  id_red  = ISNULL(@IdRed, id_red) ORDER BY idRegion"

    ''' <summary>
    ''' Lists visible networks first, then sorts by ES_OFICIAL ascending and then by name.
    ''' </summary>
    Const GET_REDES_EMPRESA As String = " Select ID_RED,        NOMBRE FROM [galvalia_2012].dbo.redes_7 WHERE empresa = @Empresa ORDER BY VISIBLE DESC,          ES_OFICIAL,          NOMBRE"
    Const CONCESIONES_POR_CARACTERISTICAS As String = " Select RIGHT('0000'+CAST([NUM_CAMPO] AS VARCHAR(4)), 4)+RIGHT('0000'+CAST([NUM_SUBCAMPO] AS VARCHAR(4)), 4) AS NUM_ID,        * INTO #carac FROM [galvalia_2012].dbo.concesionAdicionales_Redes_7 WHERE ID_RED = @IdRed  SELECT DISTINCT        IDARMA,        IDZONA,        IDCONCESION INTO #caracFilter FROM #carac c WHERE c.NUM_ID = @Caracteristicas  SELECT IDARMA,        IDZONA,        IDCONCESION,        NOMBRE,        LATITUD,        LONGITUD INTO #conc FROM [galvalia_2012].dbo.Concesion_Redes_7 WHERE ID_RED = @IdRed       AND PROVINCIA @INProvincias  SELECT co.NOMBRE,        co.LATITUD,        co.LONGITUD FROM #conc co,      #caracFilter cf WHERE co.IDARMA = cf.IDARMA       AND co.IDZONA = cf.IDZONA       AND co.IDCONCESION = cf.IDCONCESION       AND (ISNUMERIC(LONGITUD) = 1            AND ISNUMERIC(LATITUD) = 1)       AND (LONGITUD <> 0            AND LATITUD <> 0)  DROP TABLE #carac, #conc, #caracFilter"
    ''' <summary>
    ''' Returns the regions sorted by idRegion, as a DataTable named Region_Redes_7.
    ''' </summary>
    Friend Function getRegionRedesDT(ByVal bbdd As String, ByVal idRed As Integer, ByVal empresa As String) As DataTable
        Try
            Dim _sql As String = Replace(GET_REGION_REDES, "[BBDD]", $"[{bbdd}]")
            Return getDataTable(_sql, {"Empresa", "IdRed"}, {empresa, idRed}, "Region_Redes_7", True, Nothing)
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns Nothing, not an empty list, when the network has no concessions. Callers must check
    ''' for Nothing before they iterate.
    ''' </summary>
    Friend Function getConcesiones(ByVal idred As Integer) As List(Of Concesion)
        Try
            Dim t = getDataTable(CONCESIONES_POR_RED, {"ID_RED"}, {CStr(idred)}, "Table", False, Nothing)
            If t.Rows.Count = 0 Then Return Nothing
            Return dataTableToListOfCustomType(Of Concesion)(t)
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Works like getConcesiones but reads Concesion_Redes, so IDARMA is always empty in the
    ''' result.
    ''' </summary>
    Friend Function getConcesionesOLD(ByVal idred As Integer) As List(Of Concesion)
        Try
            Dim t = getDataTable(CONCESIONES_POR_RED_OLD, {"ID_RED"}, {CStr(idred)}, "Table", False, Nothing)
            If t.Rows.Count = 0 Then Return Nothing
            Return dataTableToListOfCustomType(Of Concesion)(t)
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns Nothing when the network has no points of sale.
    ''' </summary>
    Friend Function getPuntosVenta(ByVal idred As Integer) As List(Of PuntoVenta)
        Try
            Dim t = getDataTable(PUNTOS_VENTA_POR_RED, {"ID_RED"}, {CStr(idred)}, "Table", False, Nothing)
            If t.Rows.Count = 0 Then Return Nothing
            Return dataTableToListOfCustomType(Of PuntoVenta)(t)
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Works like getPuntosVenta but reads puntosventa_Redes, so IDARMA is always empty.
    ''' </summary>
    Friend Function getPuntosVentaOLD(ByVal idred As Integer) As List(Of PuntoVenta)
        Try
            Dim t = getDataTable(PUNTOS_VENTA_POR_RED_OLD, {"ID_RED"}, {CStr(idred)}, "Table", False, Nothing)
            If t.Rows.Count = 0 Then Return Nothing
            Return dataTableToListOfCustomType(Of PuntoVenta)(t)
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Overload that filters by CODPV as well. It returns Nothing when nothing matches, otherwise
    ''' every matching row.
    ''' </summary>
    Friend Function getPuntosVenta(ByVal idred As Integer, ByVal codpv As String) As List(Of PuntoVenta)
        Try
            Dim t = getDataTable(PUNTOS_VENTA_POR_RED_Y_CODPV, {"ID_RED", "codpv"}, {CStr(idred), codpv}, "Table", False, Nothing)
            If t.Rows.Count = 0 Then Return Nothing
            Return dataTableToListOfCustomType(Of PuntoVenta)(t)
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns the DataTable itself, so an empty result comes back as an empty table rather than
    ''' Nothing.
    ''' </summary>
    Friend Function getPushPinPuntosVenta(ByVal idred As Integer) As DataTable
        Try
            Return getDataTable(PUSHPIN_PUNTOS_VENTA, {"ID_RED"}, {CStr(idred)}, "Table", False, Nothing)
        Catch ex As Exception
            Throw
        End Try
    End Function

    Private Shared Function addInParameters(ByVal prefix As String, ByVal items As IEnumerable(Of String), ByVal names As List(Of String), ByVal values As List(Of String)) As String
        Dim placeholders As New List(Of String)
        For Each item As String In items
            Dim paramName As String = prefix & names.Count
            names.Add(paramName)
            values.Add(item)
            placeholders.Add("@" & paramName)
        Next
        Return String.Join(", ", placeholders)
    End Function

    ''' <summary>
    ''' Returns the name and coordinates of the points of sale in the given provinces. Only pins
    ''' with usable coordinates are included.
    ''' </summary>
    Public Function getPushPinPuntosVentaProvincias(ByVal BbDd As String, ByVal IdRed As String, ByVal InProvincias As String) As System.Data.DataTable
        Try
            Dim _sql As String = PUSHPIN_PUNTOS_VENTA_PROV
            Dim names As New List(Of String) From {"Id_Red"}
            Dim values As New List(Of String) From {IdRed}
            ' Splits on the three-character sequence quote, comma, quote. Input written as A','B
            ' gives A and B, and any outer quotes stay on the first and last items. An empty
            ' string gives one empty item, so the IN list then matches only an empty province.
            _sql = _sql.Replace("@InProvincias", addInParameters("Prov", Split(InProvincias, "','"), names, values))
            Return getDataTable(_sql, names.ToArray(), values.ToArray(), "Table", False, Nothing)
        Catch ex As Exception
            ' Any failure, including a database error, reaches the caller as Nothing.
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Works the same way as getPushPinPuntosVentaProvincias, but over Concesion_Redes_7.
    ''' </summary>
    Public Function getPushPinConcesionesProvincias(ByVal BbDd As String, ByVal IdRed As String, ByVal InProvincias As String) As DataTable
        Try
            Dim _sql As String = PUSHPIN_CONCESIONES_PROV
            Dim names As New List(Of String) From {"Id_Red"}
            Dim values As New List(Of String) From {IdRed}
            _sql = _sql.Replace("@InProvincias", addInParameters("Prov", Split(InProvincias, "','"), names, values))
            Return getDataTable(_sql, names.ToArray(), values.ToArray(), "Table", False, Nothing)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Friend Function getRedOficial(ByVal empresa As String, ByVal subempresa As String) As Red
        Try
            ' Wrapping subempresa in % turns the LIKE into a contains match, so "NORTE" also
            ' matches "ZONA NORTE 2".
            Dim t = getDataTable(RED_OFICIAL, {"Empresa", "Subempresa"}, {empresa, "%" + subempresa + "%"}, "Table", False, Nothing)
            If t.Rows.Count = 0 Then Return Nothing
            ' When several rows match, only the first row the query returned is used.
            Return dataTableToListOfCustomType(Of Red)(t).Item(0)
        Catch ex As Exception
            Throw
        End Try
    End Function

    Friend Function getRedOficialPELRAVEL(ByVal subempresa As String) As Red
        Try
            ' Returns Nothing when no official row exists. Otherwise it returns the first match.
            Dim t = getDataTable(RED_OFICIAL_PELRAVEL, {"Subempresa"}, {subempresa}, "Table", False, Nothing)
            If t.Rows.Count = 0 Then Return Nothing
            Return dataTableToListOfCustomType(Of Red)(t).Item(0)
        Catch ex As Exception
            Throw
        End Try
    End Function

    Friend Function getRed(ByVal id_red As Integer) As Red
        Try
            ' Returns Nothing for an unknown id, otherwise the first row.
            Dim t = getDataTable(GET_RED, {"id_red"}, {CStr(id_red)}, "Table", False, Nothing)
            If t.Rows.Count = 0 Then Return Nothing
            Return dataTableToListOfCustomType(Of Red)(t).Item(0)
        Catch ex As Exception
            Throw
        End Try
    End Function

    Friend Function getRed_Redes7ByIdRedAndCPAndMunicipo(ByVal idRed As Integer, ByVal cp As Integer, ByVal municipio As String) As List(Of Red_Redes)
        Try
            ' cp is passed as its decimal text through CStr and compared with cpost. The
            ' municipality match ignores case and accents.
            Dim t = getDataTable(GET_RED_REDES7_BY_IDRED_CP_NMUNI, {"id_red", "cp", "municipio"}, {CStr(idRed), CStr(cp), municipio}, "Table", False, Nothing)
            If t.Rows.Count = 0 Then Return Nothing
            Return dataTableToListOfCustomType(Of Red_Redes)(t)
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Matches by network and postal code only. It returns Nothing when no row matches.
    ''' </summary>
    Friend Function getRed_Redes7ByIdRedAndCP(ByVal idRed As Integer, ByVal cp As Integer) As List(Of Red_Redes)
        Try
            Dim t = getDataTable(GET_RED_REDES7_BY_IDRED_CP, {"id_red", "cp"}, {CStr(idRed), CStr(cp)}, "Table", False, Nothing)
            If t.Rows.Count = 0 Then Return Nothing
            Return dataTableToListOfCustomType(Of Red_Redes)(t)
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Matches by network and municipality only, ignoring case and accents.
    ''' </summary>
    Friend Function getRed_Redes7ByIdRedAndMunicipio(ByVal id_red As Integer, ByVal municipio As String) As List(Of Red_Redes)
        Try
            Dim t = getDataTable(GET_RED_REDES7_BY_IDRED_MUNICIPIO, {"id_red", "municipio"}, {CStr(id_red), municipio}, "Table", False, Nothing)
            If t.Rows.Count = 0 Then Return Nothing
            Return dataTableToListOfCustomType(Of Red_Redes)(t)
        Catch ex As Exception
            Throw
        End Try
    End Function

    Friend Function getZonas_Redes(ByVal id_red As Integer) As List(Of Zona_Redes)
        Try
            ' Returns Nothing when the network has no zones.
            Dim t = getDataTable(GET_ZONA_REDES_BY_IDRED, {"id_red"}, {CStr(id_red)}, "Table", False, Nothing)
            If t.Rows.Count = 0 Then Return Nothing
            Return dataTableToListOfCustomType(Of Zona_Redes)(t)
        Catch ex As Exception
            Throw
        End Try
    End Function

    Public Function getRedesPorEmpresa(ByVal o_empresa As String) As DataTable
        Try
            ' Any exception is swallowed and returned as Nothing.
            Return getDataTable(GET_REDES_EMPRESA, {"Empresa"}, {o_empresa}, "Table", False, Nothing)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Friend Function getTodasRedes() As List(Of Red)
        Try
            ' Uses the getDataTable overload that takes no parameters, because the query has no
            ' WHERE clause.
            Dim t = getDataTable(GET_TODAS_REDES, "Table", False)
            If t.Rows.Count = 0 Then Return Nothing
            Return dataTableToListOfCustomType(Of Red)(t)
        Catch ex As Exception
            Throw
        End Try
    End Function

    Friend Function getTodasRedesIXVIVAN()
        Try
            ' Maps the rows to Red. The columns missing from that table are not part of the query.
            Dim t = getDataTable(GET_TODAS_REDES_IXVIVAN, "Table", False)
            If t.Rows.Count = 0 Then Return Nothing
            Return dataTableToListOfCustomType(Of Red)(t)
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns the name and coordinates of the concessions of a network in the given provinces that
    ''' have every checked characteristic. The SQL is built as one batch: the first part fills
    ''' #carac and #caracFilter, and the second part fills #conc, joins it to #caracFilter and drops
    ''' all three temp tables. Only the final plain SELECT produces rows, because the SELECT INTO
    ''' statements return none.
    ''' </summary>
    Public Function getConcesionesPorCaracteristicas(ByVal Provincias As String, ByVal IdRed As String, ByVal CaracteristicasChecked As String, ByVal CaracteristicasUnChecked As String) As System.Data.DataTable
        Try
            ' Only characteristic rows with VALOR = 1 enter #carac. This text ends open, so a
            ' WHERE or INTERSECT can be appended to the #caracFilter SELECT.
            Dim sqlConc As String = " SELECT RIGHT('0000'+CAST([NUM_CAMPO] AS VARCHAR(4)), 4)+RIGHT('0000'+CAST([NUM_SUBCAMPO] AS VARCHAR(4)), 4) AS NUM_ID,        * INTO #carac FROM [galvalia_2012].dbo.concesionAdicionales_Redes_7 WHERE ID_RED = @IdRed AND VALOR = 1  SELECT DISTINCT        IDARMA,        IDZONA,        IDCONCESION INTO #caracFilter FROM #carac c "
            Dim sqlConc2 As String = " SELECT IDARMA,        IDZONA,        IDCONCESION,       NOMBRE,        LATITUD,        LONGITUD INTO #conc FROM [galvalia_2012].dbo.Concesion_Redes_7 WHERE ID_RED = @IdRed       AND PROVINCIA @INProvincias  SELECT co.NOMBRE,        co.LATITUD,        co.LONGITUD FROM #conc co,      #caracFilter cf WHERE co.IDARMA = cf.IDARMA       AND co.IDZONA = cf.IDZONA       AND co.IDCONCESION = cf.IDCONCESION       AND (ISNUMERIC(LONGITUD) = 1            AND ISNUMERIC(LATITUD) = 1)       AND (LONGITUD <> 0            AND LATITUD <> 0)  DROP TABLE #carac, #conc, #caracFilter "
            Dim names As New List(Of String) From {"IdRed"}
            Dim values As New List(Of String) From {IdRed}

            ' When no characteristic is checked, #caracFilter keeps every concession that has at
            ' least one VALOR = 1 row.
            If Not (CaracteristicasChecked Is Nothing Or CaracteristicasChecked = String.Empty) Then
                Dim l_carac As New List(Of String)
                ' Input such as "'00120003', '00150001'" becomes 00120003 and 00150001, after
                ' surrounding spaces and then quotes are trimmed.
                For Each carac As String In Split(CaracteristicasChecked, ",")
                    l_carac.Add(carac.Trim().Trim("'"c))
                Next
                ' Each INTERSECT keeps only the concessions that also have the next
                ' characteristic, so the filter becomes an AND of all checked values.
                Dim sqlConcW As String = " INTERSECT
                                                SELECT DISTINCT
                                                        IDARMA,
                                                        IDZONA,
                                                        IDCONCESION
                                                FROM #carac c
                                                WHERE NUM_ID = @NumID "
                ' The first value becomes a WHERE on the open SELECT, and each later value adds an
                ' INTERSECT branch. Three values give WHERE @Carac0 INTERSECT @Carac1 INTERSECT
                ' @Carac2.
                For i As Integer = 0 To l_carac.Count - 1
                    Dim paramName As String = "Carac" & i
                    names.Add(paramName)
                    values.Add(l_carac(i))
                    If i = 0 Then
                        sqlConc = sqlConc + $" WHERE c.NUM_ID = @{paramName}"
                    Else
                        sqlConc = sqlConc + sqlConcW.Replace("@NumID", "@" & paramName)
                    End If
                Next
            End If

            ' The province parameters are numbered after IdRed and the Carac entries already in
            ' the list. With two characteristics, they start at Prov3.
            sqlConc2 = sqlConc2.Replace("@INProvincias", $" IN({addInParameters("Prov", Split(Provincias, "','"), names, values)})")
            ' sqlConc must come first, because the join in sqlConc2 reads #caracFilter.
            Dim Sql As String = sqlConc + sqlConc2
            Return getDataTable(Sql, names.ToArray(), values.ToArray(), "Table", False, Nothing)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Works the same way as getConcesionesPorCaracteristicas, but over points of sale. IDPV is
    ''' carried through #caracFilter and #conc, so each point of sale is matched individually.
    ''' </summary>
    Public Function getPuntosVentaPorCaracteristicas(ByVal Provincias As String, ByVal IdRed As String, ByVal CaracteristicasChecked As String, ByVal CaracteristicasUnChecked As String) As System.Data.DataTable
        Try
            Dim sqlConc As String = " SELECT RIGHT('0000'+CAST([NUM_CAMPO] AS VARCHAR(4)), 4)+RIGHT('0000'+CAST([NUM_SUBCAMPO] AS VARCHAR(4)), 4) AS NUM_ID,        * INTO #carac FROM [galvalia_2012].dbo.puntosventaAdicionales_Redes_7 WHERE ID_RED = @IdRed AND VALOR = 1  SELECT DISTINCT        IDARMA,        IDZONA,        IDCONCESION,        IDPV INTO #caracFilter FROM #carac c "
            ' The join also compares IDPV. Without it, a point of sale would match the
            ' characteristics of any other point in the same concession.
            Dim sqlConc2 As String = " SELECT IDARMA,        IDZONA,        IDCONCESION,       IDPV,        NOMBRE,        LATITUD,        LONGITUD INTO #conc FROM [galvalia_2012].dbo.PuntosVenta_Redes_7 WHERE ID_RED = @IdRed       AND PROVINCIA @INProvincias  SELECT co.NOMBRE,        co.LATITUD,        co.LONGITUD FROM #conc co,      #caracFilter cf WHERE co.IDARMA = cf.IDARMA       AND co.IDZONA = cf.IDZONA       AND co.IDCONCESION = cf.IDCONCESION       AND co.IDPV = cf.IDPV       AND (ISNUMERIC(LONGITUD) = 1            AND ISNUMERIC(LATITUD) = 1)       AND (LONGITUD <> 0            AND LATITUD <> 0)  DROP TABLE #carac, #conc, #caracFilter "
            Dim names As New List(Of String) From {"IdRed"}
            Dim values As New List(Of String) From {IdRed}

            If Not (CaracteristicasChecked Is Nothing Or CaracteristicasChecked = String.Empty) Then
                Dim l_carac As New List(Of String)
                For Each carac As String In Split(CaracteristicasChecked, ",")
                    l_carac.Add(carac.Trim().Trim("'"c))
                Next
                ' Also selects IDPV, so the INTERSECT columns line up with the #caracFilter
                ' SELECT.
                Dim sqlConcW As String = " INTERSECT
                                                SELECT DISTINCT
                                                        IDARMA,
                                                        IDZONA,
                                                        IDCONCESION,
                                                        IDPV 
                                                FROM #carac c
                                                WHERE NUM_ID = @NumID "
                ' Uses the same WHERE-then-INTERSECT chaining as the concession version, with
                ' Carac0, Carac1 and so on as parameters.
                For i As Integer = 0 To l_carac.Count - 1
                    Dim paramName As String = "Carac" & i
                    names.Add(paramName)
                    values.Add(l_carac(i))
                    If i = 0 Then
                        sqlConc = sqlConc + $" WHERE c.NUM_ID = @{paramName}"
                    Else
                        sqlConc = sqlConc + sqlConcW.Replace("@NumID", "@" & paramName)
                    End If
                Next

            End If

            ' Province parameters continue numbering from the current count of names.
            sqlConc2 = sqlConc2.Replace("@INProvincias", $" IN({addInParameters("Prov", Split(Provincias, "','"), names, values)})")
            Dim Sql As String = sqlConc + sqlConc2
            Return getDataTable(Sql, names.ToArray(), values.ToArray(), "Table", False, Nothing)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

End Class
