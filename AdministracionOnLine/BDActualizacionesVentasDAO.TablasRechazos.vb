' Builds and reads the per-file rejection tables for a sales load. Each method takes a ClassVenta,
' substitutes its table and database names into SQL text templates held as shared members of the
' class, and runs the result through the executeNonQuery and getDataTable calls inherited from
' SqlBase, with File_ID and similar values bound as named parameters. Brand (Marca), sale type
' text ("VN"/"VO"), network type (TipoRed) and network level (NivelRed) decide which templates
' run, and combinations that match no branch run nothing. CrearTablaRechazosRed calls
' InsertRedCliente after each brand's insert, so the client network table is loaded while the
' network rejections are built. Every Integer-returning method returns 0, so the result never says
' which statements ran.
Imports System.Data.SqlClient
Imports PELRAVEL_Base

Partial Friend Class BDActualizacionesVentasDAO
    Inherits SqlBase

    ''' <summary>
    ''' Fills the product rejection table and, for VO, the age rejection table for one file. VO
    ''' writes only for VAG, LCV, AUD and MER; VN runs one brand-specific insert and then follow-up
    ''' updates on that same table. Any other combination of sale type and brand executes nothing
    ''' and still returns 0.
    ''' </summary>
    Friend Function CrearTablaRechazosProducto(ByVal venta As ClassVenta) As Integer


        ' TipoVenta is matched on its ToString() text, so the value's string form must equal "VO"
        ' exactly for this branch to run.
        If venta.TipoVenta.ToString() = "VO" AndAlso (venta.Marca = "VAG" Or venta.Marca = "LCV" Or venta.Marca = "AUD" Or venta.Marca = "MER") Then
            ' Each Replace swaps every occurrence of a placeholder for a table or column name from
            ' venta, so those names become part of the SQL text, while File_ID travels separately
            ' as a bound parameter.
            Me.executeNonQuery(BDActualizacionesVentasDAO.INSERT_PRODUCTO_RECHAZOS_VAG_VO.Replace("@tablaOrigen", venta.TabOrigen).Replace("@tablaProdRechazos", venta.TabProductoRechazos).Replace("@strCampoBastidor", venta.CampoBastidor), New String() {"File_ID"}, New Object() {venta.FileID.ToString()})
            ' The age insert binds the same File_ID but needs only the origin and age table names,
            ' with no chassis column substitution.
            Me.executeNonQuery(BDActualizacionesVentasDAO.INSERT_EDAD_RECHAZOS_VAG_VO.Replace("@tablaOrigen", venta.TabOrigen).Replace("@tablaEdadRechazos", venta.TabEdadRechazos), New String() {"File_ID"}, New Object() {venta.FileID.ToString()})
        End If

        ' Brands are tested in separate If blocks, but since Marca holds one value at most one
        ' insert runs; a VN brand not listed here, such as MER, gets no product rows.
        If venta.TipoVenta.ToString() = "VN" Then


            If venta.Marca = "FCA" Then
                Me.executeNonQuery(BDActualizacionesVentasDAO.INSERT_PRODUCTO_RECHAZOS_FCA_VN.Replace("@tablaOrigen", venta.TabOrigen).Replace("@tablaProdRechazos", venta.TabProductoRechazos), New String() {"File_ID"}, New Object() {venta.FileID.ToString()})
            End If

            If venta.Marca = "HYU" Then
                Me.executeNonQuery(BDActualizacionesVentasDAO.INSERT_PRODUCTO_RECHAZOS_HYU_VN.Replace("@tablaOrigen", venta.TabOrigen).Replace("@tablaProdRechazos", venta.TabProductoRechazos), New String() {"File_ID"}, New Object() {venta.FileID.ToString()})
            End If

            If venta.Marca = "SEA" Or venta.Marca = "CUP" Then

                ' SEA and CUP share one template; here @marcaProducto is filled from MarcasMatrix,
                ' whereas the SEA/CUP update further down fills the same placeholder from Marca.
                Me.executeNonQuery(BDActualizacionesVentasDAO.INSERT_PRODUCTO_RECHAZOS_SEA_CUP_VN.Replace("@tablaOrigen", venta.TabOrigen).Replace("@tablaProdRechazos", venta.TabProductoRechazos).Replace("@marcaProducto", venta.MarcasMatrix), New String() {"File_ID"}, New Object() {venta.FileID.ToString()})
            End If


            If venta.Marca = "VAG" Then
                Me.executeNonQuery(BDActualizacionesVentasDAO.INSERT_PRODUCTO_RECHAZOS_VAG_VN.Replace("@tablaOrigen", venta.TabOrigen).Replace("@tablaProdRechazos", venta.TabProductoRechazos), New String() {"File_ID"}, New Object() {venta.FileID.ToString()})
            End If


            If venta.Marca = "AUD" Then
                Me.executeNonQuery(BDActualizacionesVentasDAO.INSERT_PRODUCTO_RECHAZOS_AUD_VN.Replace("@tablaOrigen", venta.TabOrigen).Replace("@tablaProdRechazos", venta.TabProductoRechazos), New String() {"File_ID"}, New Object() {venta.FileID.ToString()})
            End If


            If venta.Marca = "LCV" Then
                Me.executeNonQuery(BDActualizacionesVentasDAO.INSERT_PRODUCTO_RECHAZOS_LCV_VN.Replace("@tablaOrigen", venta.TabOrigen).Replace("@tablaProdRechazos", venta.TabProductoRechazos), New String() {"File_ID"}, New Object() {venta.FileID.ToString()})
            End If

            If venta.Marca = "SKO" Then
                Me.executeNonQuery(BDActualizacionesVentasDAO.INSERT_PRODUCTO_RECHAZOS_SKO_VN.Replace("@tablaOrigen", venta.TabOrigen).Replace("@tablaProdRechazos", venta.TabProductoRechazos), New String() {"File_ID"}, New Object() {venta.FileID.ToString()})
            End If

            If venta.Marca = "YAM" Then
                Me.executeNonQuery(BDActualizacionesVentasDAO.INSERT_PRODUCTO_RECHAZOS_YAM_VN.Replace("@tablaOrigen", venta.TabOrigen).Replace("@tablaProdRechazos", venta.TabProductoRechazos), New String() {"File_ID"}, New Object() {venta.FileID.ToString()})
            End If

            If venta.Marca = "KIA" Then
                Me.executeNonQuery(BDActualizacionesVentasDAO.INSERT_PRODUCTO_RECHAZOS_KIA_VN.Replace("@tablaOrigen", venta.TabOrigen).Replace("@tablaProdRechazos", venta.TabProductoRechazos), New String() {"File_ID"}, New Object() {venta.FileID.ToString()})
            End If

            'UPDATES PENDIENTES DE PRODUCTOS VENTAS NUEVOS, DADO QUE NO TIENEN TODOS LOS CAMPOS

            If venta.BbddRedCliente = "galvalia_2012" Then


                ' Chosen by the client network database name rather than by brand, and placed
                ' after the brand insert so it works on the table that insert has just filled for
                ' this File_ID. Substring(0, 4) passes the first four characters of FechaDesde as
                ' @strAño and throws if FechaDesde is shorter than four characters or Nothing.
                Dim sqlUpdateProductoRechazosByPelravelUnico As String = BDActualizacionesVentasDAO.UPDATES_PRODUCTO_RECHAZOS_BY_CONSTRUCTOR_CODE
                Me.executeNonQuery(sqlUpdateProductoRechazosByPelravelUnico.Replace("@tablaOrigen", venta.TabOrigen).Replace("@tablaProdRechazos", venta.TabProductoRechazos).Replace("@tablaProdPELRAVEL", venta.TabProductoPELRAVEL).Replace("@tablaMarcasRedes", venta.TabMarcasRedes).Replace("@strCampoBastidor", venta.CampoBastidor).Replace("@strAño", venta.FechaDesde.Substring(0, 4)), New String() {"File_ID"}, New Object() {venta.FileID.ToString()})
            End If

            ' Same substitutions and parameter as the galvalia_2012 case but with the
            ' UPDATES_PRODUCTO_RECHAZOS_BY_MODELO template; if BbddRedCliente matches neither
            ' name, no update runs.
            If venta.BbddRedCliente = "2wm_2012" Then
                Dim sqlUpdateProductoRechazosByPelravelUnico As String = BDActualizacionesVentasDAO.UPDATES_PRODUCTO_RECHAZOS_BY_MODELO
                Me.executeNonQuery(sqlUpdateProductoRechazosByPelravelUnico.Replace("@tablaOrigen", venta.TabOrigen).Replace("@tablaProdRechazos", venta.TabProductoRechazos).Replace("@tablaProdPELRAVEL", venta.TabProductoPELRAVEL).Replace("@tablaMarcasRedes", venta.TabMarcasRedes).Replace("@strCampoBastidor", venta.CampoBastidor).Replace("@strAño", venta.FechaDesde.Substring(0, 4)), New String() {"File_ID"}, New Object() {venta.FileID.ToString()})
            End If

            ' MARCA CUP
            If venta.Marca = "SEA" Or venta.Marca = "CUP" Then

                ' Runs as the last VN step, so it sees the product rejection table after both the
                ' SEA/CUP insert and the network-database update above.
                Me.executeNonQuery(BDActualizacionesVentasDAO.UPDATE_PRODUCTO_RECHAZOS_SEA_CUP_VN.Replace("@tablaProdRechazos", venta.TabProductoRechazos).Replace("@marcaProducto", venta.Marca), New String() {"File_ID"}, New Object() {venta.FileID.ToString()})
            End If

        End If

        ' Always 0, whatever branch ran or whether any ran at all.
        Return 0
    End Function

    ''' <summary>
    ''' Only VO sales fill the channel table; for any other sale type text the method does nothing
    ''' and returns 0.
    ''' </summary>
    Friend Function CrearTablaCanales(ByVal venta As ClassVenta) As Integer

        If venta.TipoVenta.ToString() = "VO" Then

            Me.executeNonQuery(BDActualizacionesVentasDAO.INSERT_CANALES_VO.Replace("@tablaOrigen", venta.TabOrigen).Replace("@tablaCanales", venta.TabCanales), New String() {"File_ID"}, New Object() {venta.FileID.ToString()})
        End If

        Return 0
    End Function

    ''' <summary>
    ''' Fixed query with no placeholders or parameters, so it needs no venta.
    ''' </summary>
    Friend Function CargarListadoVentasProcesadas() As DataTable
        Return Me.getDataTable(BDActualizacionesVentasDAO.CARGAR_LISTA_VENTAS_PROCESADAS)
    End Function

    ''' <summary>
    ''' Same shape as the processed list, just a different fixed query.
    ''' </summary>
    Friend Function CargarListadoVentasNoProcesadas() As DataTable
        Return Me.getDataTable(BDActualizacionesVentasDAO.CARGAR_LISTA_VENTAS_NO_PROCESADAS)
    End Function


    ''' <summary>
    ''' Only the table name is substituted; File_ID is passed as a parameter, the same way the
    ''' inserts that fill this table pass it.
    ''' </summary>
    Friend Function CargarRechazosProducto(ByVal venta As ClassVenta) As DataTable
        Return Me.getDataTable(BDActualizacionesVentasDAO.CARGAR_RECHAZOS_PRODUCTO.Replace("@tablaProdRechazos", venta.TabProductoRechazos), New String() {"File_ID"}, New Object() {venta.FileID.ToString()})
    End Function

    ''' <summary>
    ''' Returns the whole product table named in TabProductoPELRAVEL under alias a, with no File_ID
    ''' or other filter; the table name is concatenated straight into the text.
    ''' </summary>
    Friend Function CargarProductoPELRAVEL(ByVal venta As ClassVenta) As DataTable
        Return Me.getDataTable("select * from " & venta.TabProductoPELRAVEL & " a")
    End Function

    Friend Function InsertRedCliente(ByVal venta As ClassVenta) As Integer


        Dim sqlInsertRedCliente As String = ""

        If venta.TipoRed = TipoRedVentas.MARCAS Then

            ' @sqlQueryRed is replaced first, so any placeholders the spliced subquery carries are
            ' filled by the Replace calls that follow; doing it last would leave them in the SQL
            ' unresolved.
            sqlInsertRedCliente = BDActualizacionesVentasDAO.INSERT_RED_CLIENTE.Replace("@sqlQueryRed", BDActualizacionesVentasDAO.SUBQUERY_RED_MARCAS).Replace("@bbddRedCliente", venta.BbddRedCliente).Replace("@tablaRedCliente", venta.TabRedCliente).Replace("@tablaMarcasRedes", venta.TabMarcasRedes).Replace("@bbddRedCliente", venta.BbddRedCliente)

            ' MARCAS binds empresa plus the sale type text as tipoVenta; the RED_LEGACY branch
            ' binds empresa and subEmpresa instead.
            Me.executeNonQuery(sqlInsertRedCliente, New String() {"empresa", "tipoVenta"}, New Object() {venta.Empresa, venta.TipoVenta.ToString()})
        ElseIf venta.TipoRed = TipoRedVentas.RED_LEGACY Then
            sqlInsertRedCliente = BDActualizacionesVentasDAO.INSERT_RED_CLIENTE.Replace("@sqlQueryRed", BDActualizacionesVentasDAO.SUBQUERY_RED_ID_RED).Replace("@bbddRedCliente", venta.BbddRedCliente).Replace("@tablaRedCliente", venta.TabRedCliente).Replace("@tablaMarcasRedes", venta.TabMarcasRedes).Replace("@bbddRedCliente", venta.BbddRedCliente)
            Me.executeNonQuery(sqlInsertRedCliente, New String() {"empresa", "subEmpresa"}, New Object() {venta.Empresa, venta.Subempresa})
        End If


        Return 0
    End Function

    ''' <summary>
    ''' The seven arguments map by position to named parameters: the three Terr values to
    ''' PROV_PELRAVEL, NMUNI_PELRAVEL and CP_PELRAVEL, the three Venta values to PROV_VENTA,
    ''' NMUNI_VENTA and CP_VENTA, plus File_ID. Swapping the territory and sale triples at the call
    ''' site would swap which values reach which parameter.
    ''' </summary>
    Friend Function UpdateRechazosByPROVMUNICP(ByVal venta As ClassVenta, ByVal provinciaTerr As String, ByVal municipioTerr As String, ByVal cpTerr As String, ByVal provinciaVenta As String, ByVal municipioVenta As String, ByVal cpVenta As String) As Integer
        Me.executeNonQuery(BDActualizacionesVentasDAO.UPDATE_TERRITORIO_UN_DESTINO.Replace("@tablaTerrRechazos", venta.TabTerritorioRechazos), New String() {"File_ID", "PROV_PELRAVEL", "NMUNI_PELRAVEL", "CP_PELRAVEL", "PROV_VENTA", "NMUNI_VENTA", "CP_VENTA"}, New Object() {venta.FileID.ToString(), provinciaTerr, municipioTerr, cpTerr, provinciaVenta, municipioVenta, cpVenta})
        Return 0
    End Function

    ''' <summary>
    ''' Unlike the other methods, File_ID is spliced into the text with Replace instead of being
    ''' bound, so the query runs without parameters; the result is returned as read, nothing is
    ''' written here.
    ''' </summary>
    Friend Function CrearRechazos_HYU_CODPV(ByVal venta As ClassVenta) As DataTable
        Return Me.getDataTable(BDActualizacionesVentasDAO.GET_RECHAZOS_HYU_CODPV.Replace("@bbddRedCliente", venta.BbddRedCliente).Replace("@File_ID", venta.FileID.ToString).Replace("@tablaOrigen", venta.TabOrigen))
    End Function

    Friend Function CrearTablaRechazosRed(ByVal venta As ClassVenta) As Integer

        Dim sqlInsertRechazosRed As String = ""

        ' For these four brands VO uses the VAG VO template whichever of the four it is, while the
        ' per-brand VN templates below take every other sale type.
        If venta.Marca = "VAG" Or venta.Marca = "LCV" Or venta.Marca = "AUD" Or venta.Marca = "SKO" Then
            If venta.TipoVenta.ToString() = "VO" Then

                sqlInsertRechazosRed = BDActualizacionesVentasDAO.INSERT_RED_RECHAZOS_VAG_VO.Replace("@sqlQueryRed", BDActualizacionesVentasDAO.SUBQUERY_RED_ID_RED2).Replace("@sqlWhereQueryRed", "").Replace("@tablaOrigen", venta.TabOrigen).Replace("@tablaRedRechazos", venta.TabRedRechazos).Replace("@bbddRedCliente", venta.BbddRedCliente)

                Me.executeNonQuery(sqlInsertRechazosRed, New String() {"File_ID", "empresa", "subEmpresa"}, New Object() {venta.FileID.ToString(), venta.Empresa, venta.Subempresa})
            Else

                ' This Else is reached for any TipoVenta text other than "VO", not only "VN".
                If venta.Marca = "VAG" Then


                    sqlInsertRechazosRed = BDActualizacionesVentasDAO.INSERT_RED_RECHAZOS_VAG_VN.Replace("@sqlQueryRed", BDActualizacionesVentasDAO.SUBQUERY_RED_ID_RED2).Replace("@sqlWhereQueryRed", "").Replace("@tablaOrigen", venta.TabOrigen).Replace("@tablaRedRechazos", venta.TabRedRechazos).Replace("@bbddRedCliente", venta.BbddRedCliente)

                    Me.executeNonQuery(sqlInsertRechazosRed, New String() {"File_ID", "empresa", "subEmpresa"}, New Object() {venta.FileID.ToString(), venta.Empresa, venta.Subempresa})
                End If

                If (venta.Marca = "AUD") Then

                    sqlInsertRechazosRed = BDActualizacionesVentasDAO.INSERT_RED_RECHAZOS_AUD_VN.Replace("@sqlQueryRed", BDActualizacionesVentasDAO.SUBQUERY_RED_ID_RED2).Replace("@sqlWhereQueryRed", "").Replace("@tablaOrigen", venta.TabOrigen).Replace("@tablaRedRechazos", venta.TabRedRechazos).Replace("@bbddRedCliente", venta.BbddRedCliente)


                    Me.executeNonQuery(sqlInsertRechazosRed, New String() {"File_ID", "empresa", "subEmpresa"}, New Object() {venta.FileID.ToString(), venta.Empresa, venta.Subempresa})

                End If

                If (venta.Marca = "LCV") Then

                    sqlInsertRechazosRed = BDActualizacionesVentasDAO.INSERT_RED_RECHAZOS_LCV_VN.Replace("@sqlQueryRed", BDActualizacionesVentasDAO.SUBQUERY_RED_ID_RED2).Replace("@sqlWhereQueryRed", "").Replace("@tablaOrigen", venta.TabOrigen).Replace("@tablaRedRechazos", venta.TabRedRechazos).Replace("@bbddRedCliente", venta.BbddRedCliente)


                    Me.executeNonQuery(sqlInsertRechazosRed, New String() {"File_ID", "empresa", "subEmpresa"}, New Object() {venta.FileID.ToString(), venta.Empresa, venta.Subempresa})

                End If
                If venta.Marca = "SKO" Then
                    sqlInsertRechazosRed = BDActualizacionesVentasDAO.INSERT_RED_RECHAZOS_SKO_VN.Replace("@sqlQueryRed", BDActualizacionesVentasDAO.SUBQUERY_RED_ID_RED2).Replace("@sqlWhereQueryRed", "").Replace("@tablaOrigen", venta.TabOrigen).Replace("@tablaRedRechazos", venta.TabRedRechazos).Replace("@bbddRedCliente", venta.BbddRedCliente)


                    Me.executeNonQuery(sqlInsertRechazosRed, New String() {"File_ID", "empresa", "subEmpresa"}, New Object() {venta.FileID.ToString(), venta.Empresa, venta.Subempresa})
                End If
            End If
            ' Placed after the If/Else so the client network is loaded once for both VO and non-VO
            ' sales of these four brands.
            InsertRedCliente(venta)
        End If

        ' TipoVenta is not checked, so VN and VO sales for MER go through the same VO template.
        If venta.Marca = "MER" Then
            'Para mercedes al estar ya procesado en su correspondiente carga hay que meter directamente si es VN o VO

            sqlInsertRechazosRed = BDActualizacionesVentasDAO.INSERT_RED_RECHAZOS_MER_VO.Replace("@sqlQueryRed", BDActualizacionesVentasDAO.SUBQUERY_RED_ID_RED2).Replace("@sqlWhereQueryRed", "").Replace("@tablaOrigen", venta.TabOrigen).Replace("@tablaRedRechazos", venta.TabRedRechazos).Replace("@bbddRedCliente", venta.BbddRedCliente)


            Me.executeNonQuery(sqlInsertRechazosRed, New String() {"File_ID", "empresa", "subEmpresa"}, New Object() {venta.FileID.ToString(), venta.Empresa, venta.Subempresa})

            InsertRedCliente(venta)

        End If

        ' FCA is the only brand whose insert depends on TipoRed: MARCAS swaps in
        ' SUBQUERY_RED_MARCAS2, a brand join condition and the tipoVenta parameter, while
        ' RED_LEGACY uses the same subquery and parameters as the other brands. Both branches feed
        ' INSERT_RED_RECHAZOS_FCA_VN.
        If venta.Marca = "FCA" Then
            If venta.TipoRed = TipoRedVentas.MARCAS Then

                ' @sqlWhereQueryRed receives a literal condition comparing a.Marca with
                ' b.MARCA_VENTA, so the aliases a and b must exist in the combined template and
                ' subquery.
                sqlInsertRechazosRed = BDActualizacionesVentasDAO.INSERT_RED_RECHAZOS_FCA_VN.Replace("@sqlQueryRed", BDActualizacionesVentasDAO.SUBQUERY_RED_MARCAS2).Replace("@sqlWhereQueryRed", "and a.Marca=b.MARCA_VENTA").Replace("@tablaOrigen", venta.TabOrigen).Replace("@tablaRedRechazos", venta.TabRedRechazos).Replace("@tablaMarcasRedes", venta.TabMarcasRedes).Replace("@bbddRedCliente", venta.BbddRedCliente)


                ' tipoVenta takes the place of subEmpresa, matching the parameters the MARCAS
                ' branch of InsertRedCliente binds next.
                Me.executeNonQuery(sqlInsertRechazosRed, New String() {"File_ID", "empresa", "tipoVenta"}, New Object() {venta.FileID.ToString(), venta.Empresa, venta.TipoVenta.ToString()})


                InsertRedCliente(venta)
            ElseIf venta.TipoRed = TipoRedVentas.RED_LEGACY Then

                sqlInsertRechazosRed = BDActualizacionesVentasDAO.INSERT_RED_RECHAZOS_FCA_VN.Replace("@sqlQueryRed", BDActualizacionesVentasDAO.SUBQUERY_RED_ID_RED2).Replace("@sqlWhereQueryRed", "").Replace("@tablaOrigen", venta.TabOrigen).Replace("@tablaRedRechazos", venta.TabRedRechazos).Replace("@bbddRedCliente", venta.BbddRedCliente)


                Me.executeNonQuery(sqlInsertRechazosRed, New String() {"File_ID", "empresa", "subEmpresa"}, New Object() {venta.FileID.ToString(), venta.Empresa, venta.Subempresa})


                InsertRedCliente(venta)
            End If


            ' These five updates run after either insert branch, and also when TipoRed is neither
            ' MARCAS nor RED_LEGACY and no insert ran. They differ only in the literal put into
            ' @marca (Fiat, Professional, Alfa, Jeep, Abarth), and here FileID is bound as its own
            ' value rather than its string form.
            Me.executeNonQuery(BDActualizacionesVentasDAO.UPDATE_BY_SUBRED_FCA_VN.Replace("@tablaRedRechazos", venta.TabRedRechazos).Replace("@tablaSubRed", venta.TabSubRed).Replace("@marca", "Fiat"), New String() {"File_ID"}, New Object() {venta.FileID})
            Me.executeNonQuery(BDActualizacionesVentasDAO.UPDATE_BY_SUBRED_FCA_VN.Replace("@tablaRedRechazos", venta.TabRedRechazos).Replace("@tablaSubRed", venta.TabSubRed).Replace("@marca", "Professional"), New String() {"File_ID"}, New Object() {venta.FileID})
            Me.executeNonQuery(BDActualizacionesVentasDAO.UPDATE_BY_SUBRED_FCA_VN.Replace("@tablaRedRechazos", venta.TabRedRechazos).Replace("@tablaSubRed", venta.TabSubRed).Replace("@marca", "Alfa"), New String() {"File_ID"}, New Object() {venta.FileID})
            Me.executeNonQuery(BDActualizacionesVentasDAO.UPDATE_BY_SUBRED_FCA_VN.Replace("@tablaRedRechazos", venta.TabRedRechazos).Replace("@tablaSubRed", venta.TabSubRed).Replace("@marca", "Jeep"), New String() {"File_ID"}, New Object() {venta.FileID})
            Me.executeNonQuery(BDActualizacionesVentasDAO.UPDATE_BY_SUBRED_FCA_VN.Replace("@tablaRedRechazos", venta.TabRedRechazos).Replace("@tablaSubRed", venta.TabSubRed).Replace("@marca", "Abarth"), New String() {"File_ID"}, New Object() {venta.FileID})



        End If

        ' HYU, SEA/CUP, YAM and KIA below share one pattern: a brand template with
        ' SUBQUERY_RED_ID_RED2 and an empty extra condition, File_ID/empresa/subEmpresa bound,
        ' then InsertRedCliente.
        If venta.Marca = "HYU" Then

            sqlInsertRechazosRed = BDActualizacionesVentasDAO.INSERT_RED_RECHAZOS_HYU_VN.Replace("@sqlQueryRed", BDActualizacionesVentasDAO.SUBQUERY_RED_ID_RED2).Replace("@sqlWhereQueryRed", "").Replace("@tablaOrigen", venta.TabOrigen).Replace("@tablaRedRechazos", venta.TabRedRechazos).Replace("@bbddRedCliente", venta.BbddRedCliente)


            Me.executeNonQuery(sqlInsertRechazosRed, New String() {"File_ID", "empresa", "subEmpresa"}, New Object() {venta.FileID.ToString(), venta.Empresa, venta.Subempresa})


            InsertRedCliente(venta)
        End If


        If venta.Marca = "SEA" Or venta.Marca = "CUP" Then
            ' CUP uses the SEA template and no brand value is substituted, so SEA and CUP files
            ' are built by identical SQL.
            sqlInsertRechazosRed = BDActualizacionesVentasDAO.INSERT_RED_RECHAZOS_SEA_VN.Replace("@sqlQueryRed", BDActualizacionesVentasDAO.SUBQUERY_RED_ID_RED2).Replace("@sqlWhereQueryRed", "").Replace("@tablaOrigen", venta.TabOrigen).Replace("@tablaRedRechazos", venta.TabRedRechazos).Replace("@bbddRedCliente", venta.BbddRedCliente)
            Me.executeNonQuery(sqlInsertRechazosRed, New String() {"File_ID", "empresa", "subEmpresa"}, New Object() {venta.FileID.ToString(), venta.Empresa, venta.Subempresa})

            InsertRedCliente(venta)
        End If

        If venta.Marca = "YAM" Then

            sqlInsertRechazosRed = BDActualizacionesVentasDAO.INSERT_RED_RECHAZOS_YAM_VN.Replace("@sqlQueryRed", BDActualizacionesVentasDAO.SUBQUERY_RED_ID_RED2).Replace("@sqlWhereQueryRed", "").Replace("@tablaOrigen", venta.TabOrigen).Replace("@tablaRedRechazos", venta.TabRedRechazos).Replace("@bbddRedCliente", venta.BbddRedCliente)


            Me.executeNonQuery(sqlInsertRechazosRed, New String() {"File_ID", "empresa", "subEmpresa"}, New Object() {venta.FileID.ToString(), venta.Empresa, venta.Subempresa})
            InsertRedCliente(venta)


        End If


        If venta.Marca = "KIA" Then

            sqlInsertRechazosRed = BDActualizacionesVentasDAO.INSERT_RED_RECHAZOS_KIA_VN.Replace("@sqlQueryRed", BDActualizacionesVentasDAO.SUBQUERY_RED_ID_RED2).Replace("@sqlWhereQueryRed", "").Replace("@tablaOrigen", venta.TabOrigen).Replace("@tablaRedRechazos", venta.TabRedRechazos).Replace("@bbddRedCliente", venta.BbddRedCliente)


            Me.executeNonQuery(sqlInsertRechazosRed, New String() {"File_ID", "empresa", "subEmpresa"}, New Object() {venta.FileID.ToString(), venta.Empresa, venta.Subempresa})

            InsertRedCliente(venta)
        End If


        ' Runs after the brand insert and after InsertRedCliente has filled TabRedCliente, since
        ' both tables named in these updates are filled by then. Only the update for the matching
        ' level runs; a NivelRed outside these four cases runs none.
        Select Case venta.NivelRed
            Case TipoNivelRed.AREA_MANAGER

                Me.executeNonQuery(BDActualizacionesVentasDAO.UPDATE_RED_RECHAZOS_BY_AREAMANAGER.Replace("@tablaRedRechazos", venta.TabRedRechazos).Replace("@tablaRedCliente", venta.TabRedCliente), New String() {"File_ID"}, New Object() {venta.FileID.ToString()})

            Case TipoNivelRed.ZONA

                Me.executeNonQuery(BDActualizacionesVentasDAO.UPDATE_RED_RECHAZOS_BY_ZONA.Replace("@tablaRedRechazos", venta.TabRedRechazos).Replace("@tablaRedCliente", venta.TabRedCliente), New String() {"File_ID"}, New Object() {venta.FileID.ToString()})
            Case TipoNivelRed.CONCESION

                Me.executeNonQuery(BDActualizacionesVentasDAO.UPDATE_RED_RECHAZOS_BY_CONCESION.Replace("@tablaRedRechazos", venta.TabRedRechazos).Replace("@tablaRedCliente", venta.TabRedCliente), New String() {"File_ID"}, New Object() {venta.FileID.ToString()})

            Case TipoNivelRed.PUNTO_VENTA

                Me.executeNonQuery(BDActualizacionesVentasDAO.UPDATE_RED_RECHAZOS_BY_PUNTOVENTA.Replace("@tablaRedRechazos", venta.TabRedRechazos).Replace("@tablaRedCliente", venta.TabRedCliente), New String() {"File_ID"}, New Object() {venta.FileID.ToString()})
        End Select

        Return 0
    End Function

    ''' <summary>
    ''' Uses the VN query when the sale type text is "VN" and the VO query for every other value.
    ''' </summary>
    Friend Function CargarRechazosRed(ByVal venta As ClassVenta) As DataTable

        Dim dt As DataTable
        If venta.TipoVenta.ToString() = "VN" Then
            dt = Me.getDataTable(BDActualizacionesVentasDAO.CARGAR_RECHAZOS_RED_VN.Replace("@tablaRedRechazos", venta.TabRedRechazos), New String() {"File_ID"}, New Object() {venta.FileID.ToString()})
        Else
            dt = Me.getDataTable(BDActualizacionesVentasDAO.CARGAR_RECHAZOS_RED_VO.Replace("@tablaRedRechazos", venta.TabRedRechazos), New String() {"File_ID"}, New Object() {venta.FileID.ToString()})
        End If


        Return dt
    End Function


End Class
