Partial Class BDActualizacionesVentasDAO
    Inherits SqlBase

    ''' <summary>
    ''' Writes one matched vehicle identity onto the rejected-product rows of this file that share
    ''' the origin's product, brand, model and version. Model_Code keeps characters 0-2 and
    ''' Version_Code characters 1-4. Shorter codes make Substring throw.
    ''' </summary>
    Friend Function MatchProducto(ByVal venta As ClassVenta, ByVal origen As DataRow, ByVal destino As DataRow) As Integer

        executeNonQuery(UPDATE_PRODUCTO_PRICARID.Replace("@tablaProdRechazos", venta.TabProductoRechazos),
                        New String() {"File_ID", "Código_de_Producto", "Marca_Venta", "Modelo_Venta", "Version_Venta", "Vehicle_Type", "Brand_Code", "Model_Code", "Version_Code"},
                        New Object() {venta.FileID.ToString(), origen("Código_de_Producto"), origen("Marca_Venta"), origen("Modelo_Venta"), origen("Version_Venta"), destino("Vehicle_Type"), destino("Brand_Code"), destino("Model_Code").ToString.Substring(0, 3), destino("Version_Code").ToString.Substring(1, 4)})

        Return 0

    End Function

    ''' <summary>
    ''' Builds a quoted, comma-separated list for a SQL IN clause, using the same slicing as
    ''' MatchProducto. Vehicle_Type 'T', Brand_Code 'B', Model_Code 'M12X' and Version_Code '0V345'
    ''' give 'TBM12V345'.
    ''' </summary>
    Friend Function getWherePricarid(ByVal destino As List(Of DataRow)) As String
        Dim resPricarid As String = ""
        For i As Integer = 0 To destino.Count - 1
            Dim pricarid As String = destino.ElementAt(i)("Vehicle_Type").ToString & destino.ElementAt(i)("Brand_Code").ToString & destino.ElementAt(i)("Model_Code").ToString.Substring(0, 3) & destino.ElementAt(i)("Version_Code").ToString.Substring(1, 4)
            ' Single quotes are doubled so each value stays a single SQL string literal.
            resPricarid += "'" & pricarid.Replace("'", "''") & "',"

        Next

        ' Drops the final comma. An empty list throws here, because the requested length would be
        ' -1.
        resPricarid = resPricarid.Substring(0, resPricarid.Length - 1)
        Return resPricarid

    End Function
    ''' <summary>
    ''' Overload for several candidate matches. It spreads rejected rows over the candidates by
    ''' their numMat counts, or, when the first count is zero, gives the first candidate to every
    ''' unmatched row.
    ''' </summary>
    Friend Function MatchProducto(ByVal venta As ClassVenta, ByVal origen As DataRow, ByVal destino As List(Of DataRow)) As Integer

        ' origen(4), the fifth column of the origin row, is spliced in as text for
        ' @NUM_RECHAZOS_ORIGEN. The list from getWherePricarid fills @WHERE_PRICARID.
        Dim sql As String = GET_PORC_FROM_MAT_BY_PRICARID.Replace("@tablaProdRechazos", venta.TabProductoRechazos).Replace("@bbddRedCliente", venta.BbddRedCliente).Replace("@NUM_RECHAZOS_ORIGEN", origen(4).ToString).Replace("@WHERE_PRICARID", getWherePricarid(destino))
        ' From and to dates are split into year and month text from their yyyyMM prefixes. The
        ' code reads two result tables: Tables(0) holds candidates with numMat, and Tables(1)
        ' holds the ROWIDs to assign.
        Dim dsDatos As DataSet = getDataSet(sql,
                            New String() {"File_ID", "añoDesde", "mesDesde", "añoHasta", "mesHasta", "Código_de_Producto", "Marca_Venta", "Modelo_Venta", "Version_Venta"},
                        New Object() {venta.FileID.ToString(),
                                      venta.FechaDesde.Substring(0, 4),
                                      venta.FechaDesde.Substring(4, 2),
                                      venta.FechaHasta.Substring(0, 4),
                                      venta.FechaHasta.Substring(4, 2),
                                      origen("Código_de_Producto"),
                                      origen("Marca_Venta"),
                                      origen("Modelo_Venta"),
                                      origen("Version_Venta")
                                     }, "Table")
        ' i counts rows assigned so far across candidates and indexes Tables(1) in order. With
        ' counts 2 and 3, the first candidate takes ROWIDs at positions 0-1 and the second takes
        ' positions 2-4.
        Dim i As Integer = 0
        If dsDatos.Tables(0).Rows.Count > 0 Then
            If dsDatos.Tables(0).Rows(0)("numMat") <> 0 Then
                For k As Integer = 0 To dsDatos.Tables(0).Rows.Count - 1
                    ' The last candidate row is not iterated, so only candidates before it receive
                    ' ROWIDs in this branch.
                    If k < dsDatos.Tables(0).Rows.Count - 1 Then
                        For j As Integer = 1 To dsDatos.Tables(0).Rows(k)("numMat")
                            i += 1
                            Dim strUpdate As String = "UPDATE " & venta.TabProductoRechazos & " SET"
                            strUpdate += " Vehicle_Type='" & dsDatos.Tables(0).Rows(k)("Vehicle_Type").ToString.Replace("'", "''") & "',"
                            strUpdate += " Brand_Code='" & dsDatos.Tables(0).Rows(k)("Brand_Code").ToString.Replace("'", "''") & "', "
                            strUpdate += " Model_Code='" & dsDatos.Tables(0).Rows(k)("Model_Code").ToString.Replace("'", "''") & "', "
                            strUpdate += " Version_Code='" & dsDatos.Tables(0).Rows(k)("Version_Code").ToString.Replace("'", "''") & "' "
                            ' Each UPDATE targets a single ROWID within the file. Text values have
                            ' their quotes doubled, while FileID and ROWID are inserted unquoted.
                            strUpdate += " WHERE File_ID=" & venta.FileID & " AND ROWID=" & dsDatos.Tables(1).Rows(i - 1)("ROWID")
                            executeNonQuery(strUpdate)
                        Next
                    End If
                Next
            Else
                ' Zero-count branch: the first candidate's codes are written to every row of the
                ' file with the origin's product, brand, model and version, comparing NULLs as
                ' empty. Only rows whose Vehicle_Type is still empty are changed, so earlier
                ' matches are left alone.
                Dim strUpdate As String = "UPDATE " & venta.TabProductoRechazos & " SET"
                strUpdate += " Vehicle_Type='" & dsDatos.Tables(0).Rows(0)("Vehicle_Type").ToString.Replace("'", "''") & "',"
                strUpdate += " Brand_Code='" & dsDatos.Tables(0).Rows(0)("Brand_Code").ToString.Replace("'", "''") & "', "
                strUpdate += " Model_Code='" & dsDatos.Tables(0).Rows(0)("Model_Code").ToString.Replace("'", "''") & "', "
                strUpdate += " Version_Code='" & dsDatos.Tables(0).Rows(0)("Version_Code").ToString.Replace("'", "''") & "' "
                strUpdate += " WHERE isnull([Código_de_Producto],'')='" & origen(0).replace("'", "''") & "' AND isnull(Marca_Venta,'')='" & origen(1).replace("'", "''") & "' "
                strUpdate += " AND isnull(Modelo_Venta,'')='" & origen(2).replace("'", "''") & "' AND isnull(Version_Venta,'')='" & origen(3).replace("'", "''") & "' AND File_ID=" & venta.FileID
                strUpdate += " AND Vehicle_Type=''"
                executeNonQuery(strUpdate)
            End If
        End If

        Return 0

    End Function

    ''' <summary>
    ''' Reads the network level names, ids and codes for the company. When not exactly one row
    ''' matches, an empty NivelesRed is returned.
    ''' </summary>
    Friend Function getNivelesRed(ByVal venta As ClassVenta) As NivelesRed

        Dim niveles As New NivelesRed
        Dim nivelTemp As New NivelesRed
        Dim sql As String = "SELECT * from administracionOnline.[dbo].[usrDefNivelesRedEmpresa] where empresa='" & venta.Empresa.Replace("'", "''") & "'"
        Dim dt As DataTable = getDataTable(sql)
        If dt.Rows.Count = 1 Then
            niveles.Nivel1 = dt.Rows(0)("NIVEL1").ToString
            niveles.Nivel1_Id = dt.Rows(0)("NIVEL1_ID").ToString
            niveles.Nivel2 = dt.Rows(0)("NIVEL2").ToString
            niveles.Nivel2_Id = dt.Rows(0)("NIVEL2_ID").ToString
            niveles.Nivel3 = dt.Rows(0)("NIVEL3").ToString
            niveles.Nivel3_Id = dt.Rows(0)("NIVEL3_ID").ToString
            niveles.Nivel3_Cod = dt.Rows(0)("NIVEL3_COD").ToString
            niveles.Nivel4 = dt.Rows(0)("NIVEL4").ToString
            niveles.Nivel4_Id = dt.Rows(0)("NIVEL4_ID").ToString
            niveles.Nivel4_Cod = dt.Rows(0)("NIVEL4_COD").ToString
        End If
        Return niveles
    End Function

    ''' <summary>
    ''' All three branches run the same template. They differ only in the derived subquery spliced
    ''' in for STR*SQLFECHASORIGEN*STR, which adds the AÑOV, MESV and DIAV columns. VO with VAG uses
    ''' Fecha_de_entrega as a date, VO with MER uses F_ENTREGA, and every other case treats
    ''' Fecha_de_entrega as text.
    ''' </summary>
    Friend Function GenerarRechazos_Territorio_Producto(ByVal venta As ClassVenta) As Integer
        Dim sql As String = ""
        If venta.TipoVenta = TipoVentas.VO And venta.Marca = "VAG" Then
            ' Year, month and day are zero-padded to 4, 2 and 2 characters, so month 3 becomes
            ' '03'.
            sql = "(SELECT *,right('0000' + cast(year(Fecha_de_entrega) as nvarchar(4)),4) as AÑOV,right('00' + cast(month(Fecha_de_entrega) as nvarchar(2)),2) as MESV,right('00' + cast(day(Fecha_de_entrega) as nvarchar(2)),2) as DIAV FROM @tablaOrigen where File_ID=" & venta.FileID & ") a,"
            sql = sql.Replace("@tablaOrigen", venta.TabOrigen)
            executeNonQuery(GENERAR_RECHAZOS_TERRITORIO_PRODUCTO_VO.Replace("@strCampoBastidor", venta.CampoBastidor).Replace("@tablaCanales", venta.TabCanales).Replace("@tablaOrigen", venta.TabOrigen).Replace("@tablaEdadRechazos", venta.TabEdadRechazos).Replace("@tablaProdRechazos", venta.TabProductoRechazos).Replace("@tablaTerrRechazos", venta.TabTerritorioRechazos).Replace("@AÑOTRANSFERENCIAS", venta.FechaDesde.Substring(0, 4)).Replace("STR*SQLFECHASORIGEN*STR", sql), New String() {"File_ID"}, New Object() {venta.FileID.ToString})
        Else
            If venta.TipoVenta = TipoVentas.VO And venta.Marca = "MER" Then
                sql = "(select *,right('0000' + cast(year(F_ENTREGA) as nvarchar(4)),4) as AÑOV,right('00' + cast(month(F_ENTREGA) as nvarchar(2)),2) as MESV,right('00' + cast(day(F_ENTREGA) as nvarchar(2)),2) as DIAV FROM @tablaOrigen where File_ID=" & venta.FileID & ") a,"
                sql = sql.Replace("@tablaOrigen", venta.TabOrigen)
                executeNonQuery(GENERAR_RECHAZOS_TERRITORIO_PRODUCTO_VO.Replace("@strCampoBastidor", venta.CampoBastidor).Replace("@tablaCanales", venta.TabCanales).Replace("@tablaOrigen", venta.TabOrigen).Replace("@tablaEdadRechazos", venta.TabEdadRechazos).Replace("@tablaProdRechazos", venta.TabProductoRechazos).Replace("@tablaTerrRechazos", venta.TabTerritorioRechazos).Replace("@AÑOTRANSFERENCIAS", venta.FechaDesde.Substring(0, 4)).Replace("STR*SQLFECHASORIGEN*STR", sql), New String() {"File_ID"}, New Object() {venta.FileID.ToString})
            Else
                ' Text form: right 4 is the year, right 2 of left 5 is the month, and left 2 is
                ' the day, matching a dd/MM/yyyy string.
                sql = "(SELECT *,right(Fecha_de_entrega,4) as AÑOV,right(left(Fecha_de_entrega,5),2) as MESV,left(Fecha_de_entrega,2) as DIAV FROM @tablaOrigen where File_ID=" & venta.FileID & ") a,"
                sql = sql.Replace("@tablaOrigen", venta.TabOrigen)
                executeNonQuery(GENERAR_RECHAZOS_TERRITORIO_PRODUCTO_VO.Replace("@strCampoBastidor", venta.CampoBastidor).Replace("@tablaCanales", venta.TabCanales).Replace("@tablaOrigen", venta.TabOrigen).Replace("@tablaEdadRechazos", venta.TabEdadRechazos).Replace("@tablaProdRechazos", venta.TabProductoRechazos).Replace("@tablaTerrRechazos", venta.TabTerritorioRechazos).Replace("@AÑOTRANSFERENCIAS", venta.FechaDesde.Substring(0, 4)).Replace("STR*SQLFECHASORIGEN*STR", sql), New String() {"File_ID"}, New Object() {venta.FileID.ToString})
            End If

        End If

        Return 0
    End Function

    ''' <summary>
    ''' Acts only for two specific BbddRedCliente values; any other value does nothing. For the
    ''' first value, the listed brands also get UPDATES_PRODUCTO_FECHAS_MATRICULACION appended to
    ''' the same batch. Always returns 1.
    ''' </summary>
    Friend Function ProcesarRechazosProductoByBastidor(ByVal venta As ClassVenta) As Integer
        If venta.BbddRedCliente = "galvalia_2012" Then
            Dim sqlProducto As String = UPDATES_PRODUCTO_RECHAZOS_BY_BASTIDOR
            If venta.Marca = "VAG" Or venta.Marca = "LCV" Or venta.Marca = "AUD" Or venta.Marca = "SKO" Or venta.Marca = "HYU" Or venta.Marca = "KIA" Then
                sqlProducto += UPDATES_PRODUCTO_FECHAS_MATRICULACION
            End If
            executeNonQuery(sqlProducto.Replace("@tablaProdFechaMatriculacion", venta.TabProductoFechaMatriculacion).Replace("@tablaOrigen", venta.TabOrigen).Replace("@tablaProdRechazos", venta.TabProductoRechazos).Replace("@tablaProdPELRAVEL", venta.TabProductoPELRAVEL).Replace("@tablaMarcasRedes", venta.TabMarcasRedes).Replace("@strCampoBastidor", venta.CampoBastidor).Replace("@strAño", venta.FechaDesde.Substring(0, 4)), New String() {"File_ID"}, New Object() {venta.FileID.ToString})
        End If
        If venta.BbddRedCliente = "2wm_2012" Then
            executeNonQuery(UPDATES_PRODUCTO_RECHAZOS_BY_BASTIDOR.Replace("@tablaOrigen", venta.TabOrigen).Replace("@tablaProdRechazos", venta.TabProductoRechazos).Replace("@tablaProdPELRAVEL", venta.TabProductoPELRAVEL).Replace("@tablaMarcasRedes", venta.TabMarcasRedes).Replace("@strCampoBastidor", venta.CampoBastidor).Replace("@strAño", venta.FechaDesde.Substring(0, 4)), New String() {"File_ID"}, New Object() {venta.FileID.ToString})
        End If
        Return 1
    End Function

    ''' <summary>
    ''' Fills the network-level tokens in sql in place. Each NivelRed picks its own family of field
    ''' lists and subqueries, inserted once with prefix rT and type TERRIT and once with rV and
    ''' VENTA. A NivelRed outside the four cases leaves the tokens unreplaced.
    ''' </summary>
    Friend Sub ReemplazarStringsNivelRed(ByVal venta As ClassVenta, ByRef sql As String)
        '''''Reemplazos del nivel de red''''''''''''''
        Select Case venta.NivelRed
            Case TipoNivelRed.AREA_MANAGER
                sql = sql.Replace("@strQueryCamposTerritUnion", CAMPOS_RED_UNION_AMANAGER.Replace("@strTABRED", "rT").Replace("@TIPO", "TERRIT"))
                ' The VENTA copy of the field list leaves out the template's final character,
                ' while the TERRIT copy keeps it whole.
                sql = sql.Replace("@strQueryCamposVentaUnion", CAMPOS_RED_UNION_AMANAGER.Substring(0, CAMPOS_RED_UNION_AMANAGER.Length - 1).Replace("@strTABRED", "rV").Replace("@TIPO", "VENTA"))
                sql = sql.Replace("@strQuerySelectTablaRedRT", QUERY_SELECT_TABLARED_AMANAGER.Replace("@tablaRedCliente", venta.TabRedCliente).Replace("@strTABRED", "rT").Replace("@TIPO", "TERRIT"))
                sql = sql.Replace("@strQuerySelectTablaRedRV", QUERY_SELECT_TABLARED_AMANAGER.Replace("@tablaRedCliente", venta.TabRedCliente).Replace("@strTABRED", "rV").Replace("@TIPO", "VENTA"))
                sql = sql.Replace("@strQueryCamposSelectTerritVP", CAMPOS_SELECT_TERRIT_VP_AMANAGER)
                sql = sql.Replace("@strQuerySelectTablaRedVP", QUERY_SELECT_TABLARED_VP_AMANAGER.Replace("@tablaRedCliente", venta.TabRedCliente))
                sql = sql.Replace("@strQueryCamposTerritSelect", CAMPOS_SELECT_TERRIT_AMANAGER)
            Case TipoNivelRed.ZONA
                sql = sql.Replace("@strQueryCamposTerritUnion", CAMPOS_RED_UNION_ZONA.Replace("@strTABRED", "rT").Replace("@TIPO", "TERRIT"))
                sql = sql.Replace("@strQueryCamposVentaUnion", CAMPOS_RED_UNION_ZONA.Substring(0, CAMPOS_RED_UNION_ZONA.Length - 1).Replace("@strTABRED", "rV").Replace("@TIPO", "VENTA"))
                sql = sql.Replace("@strQuerySelectTablaRedRT", QUERY_SELECT_TABLARED_ZONA.Replace("@tablaRedCliente", venta.TabRedCliente).Replace("@strTABRED", "rT").Replace("@TIPO", "TERRIT"))
                sql = sql.Replace("@strQuerySelectTablaRedRV", QUERY_SELECT_TABLARED_ZONA.Replace("@tablaRedCliente", venta.TabRedCliente).Replace("@strTABRED", "rV").Replace("@TIPO", "VENTA"))
                sql = sql.Replace("@strQueryCamposSelectTerritVP", CAMPOS_SELECT_TERRIT_VP_ZONA)
                sql = sql.Replace("@strQuerySelectTablaRedVP", QUERY_SELECT_TABLARED_VP_ZONA.Replace("@tablaRedCliente", venta.TabRedCliente))
                sql = sql.Replace("@strQueryCamposTerritSelect", CAMPOS_SELECT_TERRIT_ZONA)
            Case TipoNivelRed.CONCESION
                sql = sql.Replace("@strQueryCamposTerritUnion", CAMPOS_RED_UNION_CONCESION.Replace("@strTABRED", "rT").Replace("@TIPO", "TERRIT"))
                sql = sql.Replace("@strQueryCamposVentaUnion", CAMPOS_RED_UNION_CONCESION.Substring(0, CAMPOS_RED_UNION_CONCESION.Length - 1).Replace("@strTABRED", "rV").Replace("@TIPO", "VENTA"))
                sql = sql.Replace("@strQuerySelectTablaRedRT", QUERY_SELECT_TABLARED_CONCESION.Replace("@tablaRedCliente", venta.TabRedCliente).Replace("@strTABRED", "rT").Replace("@TIPO", "TERRIT"))
                sql = sql.Replace("@strQuerySelectTablaRedRV", QUERY_SELECT_TABLARED_CONCESION.Replace("@tablaRedCliente", venta.TabRedCliente).Replace("@strTABRED", "rV").Replace("@TIPO", "VENTA"))
                sql = sql.Replace("@strQueryCamposSelectTerritVP", CAMPOS_SELECT_TERRIT_VP_CONCESION)
                sql = sql.Replace("@strQuerySelectTablaRedVP", QUERY_SELECT_TABLARED_VP_CONCESION.Replace("@tablaRedCliente", venta.TabRedCliente))
                sql = sql.Replace("@strQueryCamposTerritSelect", CAMPOS_SELECT_TERRIT_CONCESION)
            Case TipoNivelRed.PUNTO_VENTA
                sql = sql.Replace("@strQueryCamposTerritUnion", CAMPOS_RED_UNION_PV.Replace("@strTABRED", "rT").Replace("@TIPO", "TERRIT"))
                sql = sql.Replace("@strQueryCamposVentaUnion", CAMPOS_RED_UNION_PV.Substring(0, CAMPOS_RED_UNION_PV.Length - 1).Replace("@strTABRED", "rV").Replace("@TIPO", "VENTA"))
                sql = sql.Replace("@strQuerySelectTablaRedRT", QUERY_SELECT_TABLARED_PV.Replace("@tablaRedCliente", venta.TabRedCliente).Replace("@strTABRED", "rT").Replace("@TIPO", "TERRIT"))
                sql = sql.Replace("@strQuerySelectTablaRedRV", QUERY_SELECT_TABLARED_PV.Replace("@tablaRedCliente", venta.TabRedCliente).Replace("@strTABRED", "rV").Replace("@TIPO", "VENTA"))
                sql = sql.Replace("@strQueryCamposSelectTerritVP", CAMPOS_SELECT_TERRIT_VP_PV)
                sql = sql.Replace("@strQuerySelectTablaRedVP", QUERY_SELECT_TABLARED_VP_PV.Replace("@tablaRedCliente", venta.TabRedCliente))
                sql = sql.Replace("@strQueryCamposTerritSelect", CAMPOS_SELECT_TERRIT_PV)
        End Select
    End Sub

    ''' <summary>
    ''' Builds one batch: the network-id update (brand-based or id-based, according to TipoRed),
    ''' then the creation script, then the level tokens from ReemplazarStringsNivelRed. It runs with
    ''' file id, date range and company as parameters. The tokens must be replaced after both
    ''' templates are joined, so both get filled.
    ''' </summary>
    Friend Function ProcesarVentas(ByVal venta As ClassVenta) As Integer

        Dim sql As String = ""

        If venta.TipoRed = TipoRedVentas.MARCAS Then
            sql += UPDATE_ID_RED_VENTAS_PROCESADAS_MARCAS.Replace("@tablaVentasProcesadas", venta.TabVentasProcesadas).Replace("@tablaOrigen", venta.TabOrigen).Replace("@tablaRedCliente", venta.TabRedCliente).Replace("@tablaMarcasRedes", venta.TabMarcasRedes).Replace("@bbddRedCliente", venta.BbddRedCliente)
        Else
            sql += UPDATE_ID_RED_VENTAS_PROCESADAS_ID_RED.Replace("@tablaVentasProcesadas", venta.TabVentasProcesadas).Replace("@sqlQueryRed", SUBQUERY_RED_ID_RED.Replace(" in", "").Replace("@bbddRedCliente", venta.BbddRedCliente)).Replace("@tipoVenta", venta.TipoVenta.ToString).Replace("@bbdd", venta.Bbdd)
        End If


        sql += CREAR_TABLA_VENTAS_PROCESADAS.Replace("@tablaFechas", venta.TabFechas).Replace("@tablaTerrRechazos", venta.TabTerritorioRechazos).Replace("@tablaOrigen", venta.TabOrigen).Replace("@tablaProdRechazos", venta.TabProductoRechazos).Replace("@tablaRedRechazos", venta.TabRedRechazos).Replace("@tablaVentasProcesadas", venta.TabVentasProcesadas).Replace("@tablaRedCliente", venta.TabRedCliente).Replace("@tablaProductoPELRAVEL", venta.TabProductoPELRAVEL).Replace("@strCampoBastidor", venta.CampoBastidor).Replace("@tipoVenta", venta.TipoVenta.ToString).Replace("@bbdd", venta.Bbdd)


        ReemplazarStringsNivelRed(venta, sql)
        executeNonQuery(sql, New String() {"File_ID", "FechaDesde", "FechaHasta", "empresa", "subEmpresa"}, New Object() {venta.FileID.ToString, venta.FechaDesde, venta.FechaHasta, venta.Empresa, venta.Subempresa})

        Return 0

    End Function
    ''' <summary>
    ''' Web variant: the id update targets the _WEB table, and VO sales add the age update. The
    ''' batch runs first, then ULTIMOS_UPDATES_VENTAS_PROCESADAS_WEB, then a distance update for
    ''' concession or sale-point levels only.
    ''' </summary>
    Friend Function ProcesarVentasWeb(ByVal venta As ClassVenta) As Integer

        Dim sql As String = ""

        If venta.TipoRed = TipoRedVentas.MARCAS Then
            sql += UPDATE_ID_RED_VENTAS_PROCESADAS_MARCAS.Replace("@tablaVentasProcesadas", venta.TabVentasProcesadas & "_WEB").Replace("@tablaOrigen", venta.TabOrigen).Replace("@tablaRedCliente", venta.TabRedCliente).Replace("@tablaMarcasRedes", venta.TabMarcasRedes).Replace("@bbddRedCliente", venta.BbddRedCliente)
        Else
            sql += UPDATE_ID_RED_VENTAS_PROCESADAS_ID_RED.Replace("@tablaVentasProcesadas", venta.TabVentasProcesadas & "_WEB").Replace("@sqlQueryRed", SUBQUERY_RED_ID_RED.Replace(" in", "").Replace("@bbddRedCliente", venta.BbddRedCliente)).Replace("@tipoVenta", venta.TipoVenta.ToString).Replace("@bbdd", venta.Bbdd)
        End If
        ' The line break keeps the end of the first script from running into the start of the
        ' second.
        sql += vbNewLine
        sql += CREAR_TABLA_VENTAS_PROCESADAS_WEB.Replace("@tablaFechas", venta.TabFechas).Replace("@tablaTerrRechazos", venta.TabTerritorioRechazos).Replace("@tablaOrigen", venta.TabOrigen).Replace("@tablaProdRechazos", venta.TabProductoRechazos).Replace("@tablaRedRechazos", venta.TabRedRechazos).Replace("@tablaVentasProcesadas", venta.TabVentasProcesadas).Replace("@tablaRedCliente", venta.TabRedCliente).Replace("@tablaProductoPELRAVEL", venta.TabProductoPELRAVEL).Replace("@strCampoBastidor", venta.CampoBastidor).Replace("@tipoVenta", venta.TipoVenta.ToString).Replace("@bbdd", venta.Bbdd)


        ' TipoVenta is compared by its enum name.
        If venta.TipoVenta.ToString = "VO" Then
            sql += UPDATE_EDAD_VO.Replace("@tablaEdadRechazos", venta.TabEdadRechazos).Replace("@tablaVentasProcesadas", venta.TabVentasProcesadas)
        End If
        ReemplazarStringsNivelRed(venta, sql)
        executeNonQuery(sql, New String() {"File_ID", "FechaDesde", "FechaHasta", "empresa", "subEmpresa"}, New Object() {venta.FileID.ToString, venta.FechaDesde, venta.FechaHasta, venta.Empresa, venta.Subempresa})

        ' Runs as a separate call once the main batch has finished.
        executeNonQuery(ULTIMOS_UPDATES_VENTAS_PROCESADAS_WEB.Replace("@TablaVentasProcesadas", venta.TabVentasProcesadas))

        sql = ""
        Select Case venta.NivelRed
            Case TipoNivelRed.CONCESION
                sql = UPDATE_DISTANCIA_VENTAS_PROCESADAS_CONCESION.Replace("@tablaRedCliente", venta.TabRedCliente).Replace("@TablaVentasProcesadas", venta.TabVentasProcesadas)

            Case TipoNivelRed.PUNTO_VENTA
                sql = UPDATE_DISTANCIA_VENTAS_PROCESADAS_PUNTOVENTA.Replace("@tablaRedCliente", venta.TabRedCliente).Replace("@TablaVentasProcesadas", venta.TabVentasProcesadas)

        End Select
        ' AREA_MANAGER and ZONA leave sql empty, so no distance update runs for them.
        If sql <> "" Then
            executeNonQuery(sql, New String() {"File_ID"}, New Object() {venta.FileID.ToString})
        End If

        Return 0

    End Function

    Friend Function RellenarTablaGolesVentas(ByVal venta As ClassVenta) As Integer
        ' The template's @bbddRedCliente token receives the sales database name Bbdd.
        executeNonQuery(RELLENAR_TABLA_GOLES_VENTAS.Replace("@tipoVenta", venta.TipoVenta.ToString).Replace("@bbddRedCliente", venta.Bbdd))
        Return 0
    End Function

    Friend Function BorrarVentasFTR(ByVal venta As ClassVenta) As Integer
        ' The database is Bbdd with 'Ventas_' removed, so Ventas_X targets [X]. Year and month go
        ' through CInt, so a month text of '05' is written as 5.
        executeNonQuery("delete FROM [" & venta.Bbdd.Replace("Ventas_", "") & "].[dbo].[Ventas_Fichero] where year(FECHA_MAT)=" & CInt(venta.FechaDesde.Substring(0, 4)) & " And month(FECHA_MAT)=" & CInt(venta.FechaDesde.Substring(4, 2)))
        Return 0
    End Function

    Friend Function UpdateCargadoVentas(ByVal venta As ClassVenta) As Integer
        executeNonQuery(UPDATE_REGISTRO_VENTAS_CARGADO_OK, New String() {"File_ID"}, New Object() {venta.FileID.ToString})
        Return 0
    End Function

    Friend Function UpdateRegistroVentasFechas(ByVal venta As ClassVenta) As Integer
        ' Year and month are sent as integers parsed from the yyyyMM start of FechaDesde.
        executeNonQuery(UPDATE_REGISTRO_VENTAS_FECHAS, New String() {"File_ID", "Año", "Mes"}, New Object() {venta.FileID.ToString, CInt(venta.FechaDesde.Substring(0, 4)), CInt(venta.FechaDesde.Substring(4, 2))})
        Return 0
    End Function
End Class
