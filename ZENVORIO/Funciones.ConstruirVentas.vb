Imports System.Data.SqlClient
Imports ZENVORIO.Declaraciones

Partial Module Funciones

    ''' <summary>
    ''' Builds the SQL text for a sales report in two parts. ConstruirMVentas produces an aggregated
    ''' query over Asignacion_Ventas, filtered by date, channel and territory, and returns the whole
    ''' statement in SelectM while leaving its pieces in the other ByRef arguments. ConstruirTVentas
    ''' produces a SELECT ... INTO #tempT statement that fills a temporary territory table. Both
    ''' read filter lists from the shared VarTerritorio, VarCanales, VarConsultas and VarCubo state
    ''' and from UserInfo, and both skip a filter when agrTerritorio names the level being grouped
    ''' by. ConstruirTVentas calls ContieneDatosRed to choose between the join over the *_redes_7
    ''' tables and the plain province or territory tables.
    ''' </summary>
    Private Sub ConstruirMVentas(ByRef SelectM As String, ByRef FromM As String, ByRef WhereM As String, ByRef GroupM As String)
        'Dbo.Asignacion_Ventas

        SelectM = "Select region_territ,zona_territ,conc_territ, pricarid,bastidor, region_venta,zona_venta,conc_venta, case propio when 0 then 'No' else 'Si' end as propio, id_prov_venta,prov_venta,nmuni_venta,cp_venta,fecha_venta,CANAL as canales,sum(mmes) as mmes, sum(mmesa) as mmesa "
        ' The table is reached by a three-part name, so the sales database comes from
        ' UserInfo.bbddVentas rather than from the connection's current database.
        FromM = " from " & UserInfo.bbddVentas & ".dbo.Asignacion_Ventas "
        WhereM = ""
        ' The grouping list repeats every non-aggregated column of SelectM, including the same
        ' CASE expression on propio, because SQL Server rejects a grouped query whose select list
        ' has an expression that is absent from GROUP BY.
        GroupM = " group by region_territ,zona_territ,conc_territ, pricarid,bastidor, region_venta,zona_venta,conc_venta, case propio when 0 then 'No' else 'Si' end, id_prov_venta,prov_venta,nmuni_venta,cp_venta,fecha_venta,canal "

        ' The upper bound of the range is the value FechaFinMes returns for FechaHastaFormat, not
        ' FechaHastaFormat itself.
        Dim FechaHastaFinMes As String = FechaFinMes(VarConsultas.FechaHastaFormat)

        ' Both upper bounds are shifted forward five hours with DATEADD, and the row must also
        ' fall on or before the user's data date. The clause ends in "AND " (four characters), so
        ' the trim at the end removes it exactly like the " and" that each later filter leaves.
        WhereM = "where fecha_venta between '" & VarConsultas.FechaDesdeFormat2 & "' AND DATEADD (hh, 5,'" & FechaHastaFinMes & "') AND  fecha_venta<=DATEADD (hh, 5,'" & dateUser.DateDataUserFormat2 & "') AND "

        ' The channel list is applied only when brand channels are switched off or empty, and only
        ' if any channels were chosen. Or is not short-circuited, so CBool(UsarCanalesMarca) is
        ' evaluated even when CanalesMarca is empty.
        If (Not CBool(UserInfo.UsarCanalesMarca) Or UserInfo.CanalesMarca = "") AndAlso VarCanales.Var_Canales <> "" Then
            WhereM = WhereM & " canal in (" & VarCanales.Var_Canales & ") and"
        End If

        ' The numeric province id is zero-padded to two characters so it matches a quoted
        ' two-digit list: id 8 becomes '008' and then '08'. The filter is dropped when the report
        ' groups by nprov.
        If VarTerritorio.Var_Provincia <> "" AndAlso agrTerritorio <> "nprov" Then
            WhereM = WhereM & " RIGHT('00'+CONVERT(VARCHAR(2),id_prov_venta),2) in (" & VarTerritorio.Var_Provincia & ") and"
        End If

        If agrTerritorio = "" AndAlso (VarTerritorio.Var_Provincia = "" And is_Geografia()) Then
            If VarTerritorio.Var_Provincia <> "" Then
                VarTerritorio.Var_Provincia = Left(VarTerritorio.Var_Provincia, Len(VarTerritorio.Var_Provincia) - 1) 'Quitamos el último ";"
                WhereM = WhereM & VarConsultas.WhereM & " id_prov_venta in (" & VarTerritorio.Var_Provincia & ") and"
            Else
            End If
        End If

        ' Each territory filter follows the same rule: it is added only when a list exists and the
        ' report is not grouped by that same level (nmuni here, cpost below).
        If VarTerritorio.Var_Municipio <> "" AndAlso agrTerritorio <> "nmuni" Then
            WhereM = WhereM & " nmuni_venta in (" & VarTerritorio.Var_Municipio & ") and"
        End If

        If VarTerritorio.Var_Cp <> "" AndAlso agrTerritorio <> "cpost" Then
            WhereM = WhereM & " cp_venta in (" & VarTerritorio.Var_Cp & ") and"
        End If

        ' "where " alone is six characters, which would mean no clause was added. Otherwise the
        ' last four characters are cut, removing the trailing " and" or "AND ". For example, "...
        ' and cp_venta in (28001) and" becomes "... and cp_venta in (28001)".
        If Len(WhereM) = 6 Then
            WhereM = ""
        Else
            WhereM = Left(WhereM, Len(WhereM) - 4)
        End If

        ' SelectM and GroupM both end with a space. Trimming one character keeps single spacing,
        ' because FromM starts with " from" and WhereM starts with "where".
        SelectM = Left(SelectM, Len(SelectM) - 1)
        GroupM = Left(GroupM, Len(GroupM) - 1)
        ' SelectM is overwritten with the complete statement: columns, FROM, WHERE and GROUP BY in
        ' that order.
        SelectM = SelectM & FromM & WhereM & GroupM
    End Sub
    ''' <summary>
    ''' Builds the statement that fills #tempT with territory rows. It does so only for a geography
    ''' view or a geography filter, and otherwise leaves all four outputs empty. The statement is
    ''' returned in SelectT, and FromT and WhereT also hold their pieces.
    ''' </summary>
    Private Sub ConstruirTVentas(ByRef SelectT As String, ByRef FromT As String, ByRef WhereT As String, ByRef GroupT As String)
        ' The outputs are cleared first, so a caller that skips both outer branches still gets
        ' empty strings and not text from an earlier call.
        SelectT = ""
        FromT = ""
        WhereT = ""
        GroupT = ""

        If is_Geografia() OrElse hayFiltroGeografia() Then
            ' AndAlso binds tighter than OrElse. The test therefore reads: no territorial
            ' grouping, or grouping with desgloseProvincial equal to 2. All other grouped cases go
            ' to the Else branch, which adds the cube's grouping columns.
            If agrTerritorio = "" OrElse agrTerritorio <> "" AndAlso UserInfo.desgloseProvincial = 2 Then

                ' The network hierarchy (region, zona, concesion, puntos) is used only when the
                ' user has a network id other than "0" and the filters or cube axes mention
                ' network or territory levels.
                If UserInfo.idRed <> "0" AndAlso ContieneDatosRed() Then
                    ' SPLIT is multiplied by 1.0 before dividing so SQL Server does decimal rather
                    ' than integer division: a SPLIT of 25 yields 0.25 instead of 0.
                    SelectT = "Select distinct region.nombre as rnombre,zona.nombre as znombre,concesion.nombre as cnombre,concesion.codconcesion,puntos.NOMBRE as pnombre,puntos.codpv,provincia.idprov,provincia.provincia as nprov,red.nmuni,red.cpost,((SPLIT*1.0)/100) as split "
                    ' FromT begins with the INTO clause, so concatenating SelectT and FromT gives
                    ' SELECT ... INTO #tempT FROM ....
                    FromT = " into #tempT "
                    ' The five opening parentheses are closed one per join: after region,
                    ' provincia, red and zona, and the last one at the puntos join below. Every
                    ' join repeats the EMPRESA and ID_RED of the current user's network. The
                    ' provincia join keeps only rows of usrProvinciasOnline that match the user's
                    ' IdUser, PassUser, database and product.
                    FromT = FromT & "FROM (((((idr_idp_redes_7 idr_idp " &
                     "INNER JOIN region_redes_7 region ON idr_idp.IDREGION = region.IDREGION " &
                     " AND idr_idp.EMPRESA = region.EMPRESA AND idr_idp.EMPRESA='" & UserInfo.Red & "' AND idr_idp.ID_RED=" & UserInfo.idRed & "  AND idr_idp.ID_RED = region.ID_RED) " &
                     "INNER JOIN  administracionOnline.dbo.usrProvinciasOnline as provincia ON idr_idp.IDPROV = provincia.IDPROV " &
                     " AND provincia.IdUser='" & EscaparSql(UserInfo.IdUser) & "' and provincia.PassUser='" & EscaparSql(UserInfo.PassUser) & "'  AND provincia.Bbdd='" & UserInfo.DataBase & "' AND provincia.Product='" & UserInfo.Product & "' AND idr_idp.EMPRESA='" & UserInfo.Red & "' AND idr_idp.ID_RED=" & UserInfo.idRed & ")  " &
                     "INNER JOIN red_redes_7 red ON provincia.IDPROV = red.IDPROV " &
                     " AND red.EMPRESA='" & UserInfo.Red & "' AND red.ID_RED=" & UserInfo.idRed & ") " &
                     "INNER JOIN  zona_redes_7 zona ON red.IDZONA = zona.IDZONA " &
                     " AND red.EMPRESA = zona.EMPRESA AND red.ID_RED = zona.ID_RED " &
                     " AND red.EMPRESA='" & UserInfo.Red & "' AND red.ID_RED=" & UserInfo.idRed & ") " &
                     "INNER JOIN concesion_redes_7 concesion ON red.IDCONCESION = concesion.IDCONCESION " &
                     " AND zona.IDZONA = concesion.IDZONA AND zona.EMPRESA = concesion.EMPRESA " &
                     " AND zona.EMPRESA='" & UserInfo.Red & "' AND zona.ID_RED=" & UserInfo.idRed & " AND zona.ID_RED=concesion.ID_RED "
                    FromT = FromT & ") INNER JOIN puntosventa_redes_7 puntos "
                    FromT = FromT & "ON red.IDCONCESION = puntos.IDCONCESION "
                    FromT = FromT & "AND red.IDZONA = puntos.IDZONA "
                    FromT = FromT & "AND red.EMPRESA = puntos.EMPRESA "
                    FromT = FromT & "AND red.EMPRESA = '" & UserInfo.Red & "' "
                    FromT = FromT & "AND red.ID_RED = " & UserInfo.idRed & " "
                    FromT = FromT & "AND red.ID_RED = puntos.ID_RED "
                    FromT = FromT & "and red.IDPV = puntos.IDPV "
                    ' WHERE is appended unconditionally. It is cut off again below if no filter
                    ' clause follows.
                    FromT = FromT & " WHERE "
                    WhereT = ""

                    ' In this branch the region list is applied even when grouping by rnombre. The
                    ' grouped branch further down skips it in that case.
                    If VarTerritorio.Var_Region <> "" Then
                        WhereT = WhereT & " region.IDREGION in (" & VarTerritorio.Var_Region & ") and"
                    End If

                    ' Each network-level filter also restates EMPRESA and ID_RED for that table,
                    ' so every table that is filtered stays within the user's network.
                    If VarTerritorio.Var_Zona <> "" AndAlso agrTerritorio <> "znombre" Then
                        WhereT = WhereT & " zona.idzona in (" & VarTerritorio.Var_Zona & ") and"
                        WhereT = WhereT & " zona.EMPRESA in ('" & UserInfo.Red & "') and"
                        WhereT = WhereT & " zona.ID_RED in (" & UserInfo.idRed & ") and"

                    End If

                    If VarTerritorio.Var_Concesion <> "" AndAlso agrTerritorio <> "cnombre" Then
                        WhereT = WhereT & " concesion.idconcesion in (" & VarTerritorio.Var_Concesion & ") and"
                        WhereT = WhereT & " concesion.EMPRESA in ('" & UserInfo.Red & "') and"
                        WhereT = WhereT & " concesion.ID_RED in (" & UserInfo.idRed & ") and"

                    End If

                    If VarTerritorio.Var_PtosVenta <> "" AndAlso agrTerritorio <> "pnombre" Then
                        WhereT = WhereT & " puntos.idpv in (" & VarTerritorio.Var_PtosVenta & ") and"
                        WhereT = WhereT & " puntos.EMPRESA in ('" & UserInfo.Red & "') and"
                        WhereT = WhereT & " puntos.ID_RED in (" & UserInfo.idRed & ") and"

                    End If

                    If VarTerritorio.Var_Provincia <> "" AndAlso agrTerritorio <> "nprov" Then
                        WhereT = WhereT & " provincia.idprov in (" & VarTerritorio.Var_Provincia & ") and"
                    End If

                    If agrTerritorio = "" AndAlso (VarTerritorio.Var_Provincia = "" And is_Geografia()) Then
                        If VarTerritorio.Var_Provincia <> "" Then
                            VarTerritorio.Var_Provincia = Left(VarTerritorio.Var_Provincia, Len(VarTerritorio.Var_Provincia) - 1) 'Quitamos el último ";"
                            WhereT = WhereT & VarConsultas.WhereT & " provincia.idprov in (" & VarTerritorio.Var_Provincia & ") and"
                        Else
                        End If
                    End If

                    If VarTerritorio.Var_Municipio <> "" AndAlso agrTerritorio <> "nmuni" Then
                        WhereT = WhereT & " red.nmuni in (" & VarTerritorio.Var_Municipio & ") and"
                        WhereT = WhereT & " red.EMPRESA in ('" & UserInfo.Red & "') and"
                        WhereT = WhereT & " red.ID_RED in (" & UserInfo.idRed & ") and"

                    End If

                    If VarTerritorio.Var_Cp <> "" AndAlso agrTerritorio <> "cpost" Then
                        WhereT = WhereT & " red.cpost in (" & VarTerritorio.Var_Cp & ") and"
                        WhereT = WhereT & " red.EMPRESA in ('" & UserInfo.Red & "') and"
                        WhereT = WhereT & " red.ID_RED in (" & UserInfo.idRed & ") and"

                    End If

                    ' With filters, the trailing " and" is trimmed. Without filters, the last six
                    ' characters "WHERE " of FromT are removed and the leading space is left in
                    ' place.
                    If WhereT.Length <> 0 Then
                        WhereT = Left(WhereT, Len(WhereT) - 4)
                    Else
                        FromT = Left(FromT, Len(FromT) - 6)
                    End If
                    ' GroupT is still empty here, so the statement has no GROUP BY. DISTINCT in
                    ' SelectT removes duplicate territory rows instead.
                    SelectT = SelectT & FromT & WhereT & GroupT
                ElseIf VarTerritorio.Var_Municipio = "" AndAlso VarTerritorio.Var_Cp = "" AndAlso VarCubo.VarCuboF IsNot Nothing AndAlso VarCubo.VarCuboH IsNot Nothing AndAlso VarCubo.VarCuboV IsNot Nothing AndAlso Not VarCubo.VarCuboF.Contains("'Municipio'") AndAlso Not VarCubo.VarCuboH.Contains("'Municipio'") AndAlso Not VarCubo.VarCuboM.Contains("'Municipio'") AndAlso Not VarCubo.VarCuboV.Contains("'Municipio'") AndAlso Not VarCubo.VarCuboF.Contains("'Cp'") AndAlso Not VarCubo.VarCuboH.Contains("'Cp'") AndAlso Not VarCubo.VarCuboM.Contains("'Cp'") AndAlso Not VarCubo.VarCuboV.Contains("'Cp'") Then
                    ' The province list is read from ProvinciasDefaultOnline with no user
                    ' condition.
                    SelectT = "Select IdProv,Provincia as nprov "
                    SelectT = SelectT & "into #tempT "
                    SelectT = SelectT & "from administracionOnline.dbo.ProvinciasDefaultOnline terr "
                Else
                    ' Municipality or postcode detail comes from territorio_7, joined to the
                    ' user's rows in usrProvinciasOnline through the WHERE clause.
                    SelectT = "Select p.IdProv,p.Provincia as nprov"
                    ' This is a substring test on the shared SelectM text, so a column such as
                    ' nmuni_venta also counts and brings in NMUNI and CPOST.
                    If SelectM.Contains("nmuni") OrElse SelectM.Contains("cpost") Then
                        SelectT = SelectT & ",terr.NMUNI,CPOST "
                    End If
                    SelectT = SelectT & " into #tempT "
                    SelectT = SelectT & "from administracionOnline.dbo.territorio_7 terr, administracionOnline.dbo.usrProvinciasOnline p "
                    SelectT = SelectT & "where terr.idprov = p.idprov "
                    SelectT = SelectT & "and IdUser='" & EscaparSql(UserInfo.IdUser) & "' "
                    SelectT = SelectT & "and PassUser='" & EscaparSql(UserInfo.PassUser) & "' "
                    SelectT = SelectT & "and Product='" & UserInfo.Product & "' "
                    SelectT = SelectT & "and BbDd='" & UserInfo.DataBase & "' "
                End If
            Else
                ' The grouping columns come from GenerarCubos.ConstruirAgrupado and are spliced
                ' directly after the column list, before INTO, in each of the three statements
                ' below.
                Dim AgrupadoCubo As String = GenerarCubos.ConstruirAgrupado()

                ' This network query repeats the one above. Here the region filter is skipped when
                ' grouping by rnombre, and the cube grouping text is inserted before FromT.
                If UserInfo.idRed <> "0" AndAlso ContieneDatosRed() Then
                    SelectT = "Select distinct region.nombre as rnombre,zona.nombre as znombre,concesion.nombre as cnombre,concesion.codconcesion,puntos.NOMBRE as pnombre,puntos.codpv,provincia.idprov,provincia.provincia as nprov,red.nmuni,red.cpost,((SPLIT*1.0)/100) as split "
                    FromT = " into #tempT "
                    FromT = FromT & "FROM (((((idr_idp_redes_7 idr_idp " &
                     "INNER JOIN region_redes_7 region ON idr_idp.IDREGION = region.IDREGION " &
                     " AND idr_idp.EMPRESA = region.EMPRESA AND idr_idp.EMPRESA='" & UserInfo.Red & "' AND idr_idp.ID_RED=" & UserInfo.idRed & "  AND idr_idp.ID_RED = region.ID_RED) " &
                     "INNER JOIN  administracionOnline.dbo.usrProvinciasOnline as provincia ON idr_idp.IDPROV = provincia.IDPROV " &
                     " AND provincia.IdUser='" & EscaparSql(UserInfo.IdUser) & "' and provincia.PassUser='" & EscaparSql(UserInfo.PassUser) & "'  AND provincia.Bbdd='" & UserInfo.DataBase & "' AND provincia.Product='" & UserInfo.Product & "' AND idr_idp.EMPRESA='" & UserInfo.Red & "' AND idr_idp.ID_RED=" & UserInfo.idRed & ")  " &
                     "INNER JOIN red_redes_7 red ON provincia.IDPROV = red.IDPROV " &
                     " AND red.EMPRESA='" & UserInfo.Red & "' AND red.ID_RED=" & UserInfo.idRed & ") " &
                     "INNER JOIN  zona_redes_7 zona ON red.IDZONA = zona.IDZONA " &
                     " AND red.EMPRESA = zona.EMPRESA AND red.ID_RED = zona.ID_RED " &
                     " AND red.EMPRESA='" & UserInfo.Red & "' AND red.ID_RED=" & UserInfo.idRed & ") " &
                     "INNER JOIN concesion_redes_7 concesion ON red.IDCONCESION = concesion.IDCONCESION " &
                     " AND zona.IDZONA = concesion.IDZONA AND zona.EMPRESA = concesion.EMPRESA " &
                     " AND zona.EMPRESA='" & UserInfo.Red & "' AND zona.ID_RED=" & UserInfo.idRed & " AND zona.ID_RED=concesion.ID_RED "
                    FromT = FromT & ") INNER JOIN puntosventa_redes_7 puntos "
                    FromT = FromT & "ON red.IDCONCESION = puntos.IDCONCESION "
                    FromT = FromT & "AND red.IDZONA = puntos.IDZONA "
                    FromT = FromT & "AND red.EMPRESA = puntos.EMPRESA "
                    FromT = FromT & "AND red.EMPRESA = '" & UserInfo.Red & "' "
                    FromT = FromT & "AND red.ID_RED = " & UserInfo.idRed & " "
                    FromT = FromT & "AND red.ID_RED = puntos.ID_RED "
                    FromT = FromT & "and red.IDPV = puntos.IDPV "
                    FromT = FromT & " WHERE "
                    WhereT = ""

                    If VarTerritorio.Var_Region <> "" AndAlso agrTerritorio <> "rnombre" Then
                        WhereT = WhereT & " region.IDREGION in (" & VarTerritorio.Var_Region & ") and"

                    End If
                    If VarTerritorio.Var_Zona <> "" AndAlso agrTerritorio <> "znombre" Then
                        WhereT = WhereT & " zona.idzona in (" & VarTerritorio.Var_Zona & ") and"
                        WhereT = WhereT & " zona.EMPRESA in ('" & UserInfo.Red & "') and"
                        WhereT = WhereT & " zona.ID_RED in (" & UserInfo.idRed & ") and"
                    End If
                    If VarTerritorio.Var_Concesion <> "" AndAlso agrTerritorio <> "cnombre" Then
                        WhereT = WhereT & " concesion.idconcesion in (" & VarTerritorio.Var_Concesion & ") and"
                        WhereT = WhereT & " concesion.EMPRESA in ('" & UserInfo.Red & "') and"
                        WhereT = WhereT & " concesion.ID_RED in (" & UserInfo.idRed & ") and"
                    End If
                    If VarTerritorio.Var_PtosVenta <> "" AndAlso agrTerritorio <> "pnombre" Then
                        WhereT = WhereT & " puntos.idpv in (" & VarTerritorio.Var_PtosVenta & ") and"
                        WhereT = WhereT & " puntos.EMPRESA in ('" & UserInfo.Red & "') and"
                        WhereT = WhereT & " puntos.ID_RED in (" & UserInfo.idRed & ") and"
                    End If
                    If VarTerritorio.Var_Provincia <> "" AndAlso agrTerritorio <> "nprov" Then
                        WhereT = WhereT & " provincia.idprov in (" & VarTerritorio.Var_Provincia & ") and"
                    End If

                    If agrTerritorio = "" AndAlso (VarTerritorio.Var_Provincia = "" And is_Geografia()) Then
                        If VarTerritorio.Var_Provincia <> "" Then
                            VarTerritorio.Var_Provincia = Left(VarTerritorio.Var_Provincia, Len(VarTerritorio.Var_Provincia) - 1) 'Quitamos el último ";"
                            WhereT = WhereT & VarConsultas.WhereT & " provincia.idprov in (" & VarTerritorio.Var_Provincia & ") and"
                        Else
                        End If
                    End If

                    If VarTerritorio.Var_Municipio <> "" AndAlso agrTerritorio <> "nmuni" Then
                        WhereT = WhereT & " red.nmuni in (" & VarTerritorio.Var_Municipio & ") and"
                        WhereT = WhereT & " red.EMPRESA in ('" & UserInfo.Red & "') and"
                        WhereT = WhereT & " red.ID_RED in (" & UserInfo.idRed & ") and"

                    End If
                    If VarTerritorio.Var_Cp <> "" AndAlso agrTerritorio <> "cpost" Then
                        WhereT = WhereT & " red.cpost in (" & VarTerritorio.Var_Cp & ") and"
                        WhereT = WhereT & " red.EMPRESA in ('" & UserInfo.Red & "') and"
                        WhereT = WhereT & " red.ID_RED in (" & UserInfo.idRed & ") and"


                    End If
                    ' This trim does the same as above: drop the last " and", or drop "WHERE "
                    ' when no filter was added.
                    If WhereT.Length <> 0 Then
                        WhereT = Left(WhereT, Len(WhereT) - 4)
                    Else
                        FromT = Left(FromT, Len(FromT) - 6)
                    End If
                    ' The order is fixed: network columns, then cube grouping columns, then INTO
                    ' #tempT with the joins, then the filters.
                    SelectT = SelectT & AgrupadoCubo & FromT & WhereT
                ElseIf VarTerritorio.Var_Municipio = "" AndAlso VarTerritorio.Var_Cp = "" AndAlso Not VarCubo.VarCuboF.Contains("'Municipio'") AndAlso Not VarCubo.VarCuboH.Contains("'Municipio'") AndAlso Not VarCubo.VarCuboM.Contains("'Municipio'") AndAlso Not VarCubo.VarCuboV.Contains("'Municipio'") AndAlso Not VarCubo.VarCuboF.Contains("'Cp'") AndAlso Not VarCubo.VarCuboH.Contains("'Cp'") AndAlso Not VarCubo.VarCuboM.Contains("'Cp'") AndAlso Not VarCubo.VarCuboV.Contains("'Cp'") Then
                    SelectT = "Select IdProv,Provincia as nprov" & AgrupadoCubo & " "
                    SelectT = SelectT & " into #tempT "
                    SelectT = SelectT & "from administracionOnline.dbo.ProvinciasDefaultOnline terr "
                Else

                    ' NMUNI and CPOST are added only when the shared SelectM mentions nmuni or
                    ' cpost. The cube columns follow them.
                    SelectT = "Select p.IdProv,p.Provincia as nprov"
                    If SelectM.Contains("nmuni") OrElse SelectM.Contains("cpost") Then
                        SelectT = SelectT & ",terr.NMUNI,CPOST"
                    End If
                    SelectT = SelectT & AgrupadoCubo & " "
                    SelectT = SelectT & " into #tempT "
                    SelectT = SelectT & "from administracionOnline.dbo.territorio_7 terr, administracionOnline.dbo.usrProvinciasOnline p "
                    SelectT = SelectT & "where terr.idprov = p.idprov "
                    SelectT = SelectT & "and IdUser='" & EscaparSql(UserInfo.IdUser) & "' "
                    SelectT = SelectT & "and PassUser='" & EscaparSql(UserInfo.PassUser) & "' "
                    SelectT = SelectT & "and Product='" & UserInfo.Product & "' "
                    SelectT = SelectT & "and BbDd='" & UserInfo.DataBase & "' "
                End If
            End If
        Else
        End If
    End Sub
    ''' <summary>
    ''' Returns True when a network-level filter is set or a cube axis names a network or territory
    ''' level. It is the gate that chooses the *_redes_7 join in ConstruirTVentas.
    ''' </summary>
    Private Function ContieneDatosRed() As Boolean
        ' Nothing axes become empty strings, so the Contains calls below cannot throw on an axis
        ' that was never set. VarCuboM is not read.
        Dim cuboV As String = If(VarCubo.VarCuboV, ""), cuboF As String = If(VarCubo.VarCuboF, ""), cuboH As String = If(VarCubo.VarCuboH, "")
        ' Any single match returns True, since Or and OrElse share one precedence level and the
        ' chain is one disjunction. A region list of exactly "00" does not count on its own. The
        ' Cp test is an unquoted substring test, so any axis text that contains "Cp" also counts.
        If ((VarTerritorio.Var_Region <> "" AndAlso VarTerritorio.Var_Region <> "00") OrElse VarTerritorio.Var_Zona <> "" OrElse VarTerritorio.Var_Concesion <> "" OrElse VarTerritorio.Var_PtosVenta <> "" OrElse cuboV.Contains("Región") OrElse cuboV.Contains("Zona") OrElse cuboV.Contains("Concesión") OrElse cuboV.Contains("Puntos de Venta") OrElse cuboF.Contains("Región") OrElse cuboF.Contains("Zona") OrElse cuboF.Contains("Concesión") OrElse cuboF.Contains("Puntos de Venta") OrElse cuboH.Contains("Región") OrElse cuboH.Contains("Zona") OrElse cuboH.Contains("Concesión") OrElse cuboH.Contains("Puntos de Venta") OrElse cuboV.Contains("Cod Concesión") OrElse cuboF.Contains("Cod Concesión") OrElse cuboH.Contains("Cod Concesión") OrElse cuboV.Contains("Cod Punto de Venta") OrElse cuboF.Contains("Cod Punto de Venta") OrElse cuboH.Contains("Cod Punto de Venta") OrElse cuboV.Contains("ID Punto de Venta") OrElse cuboF.Contains("ID Punto de Venta") OrElse cuboH.Contains("ID Punto de Venta") OrElse cuboV.Contains("ID Concesión") OrElse cuboF.Contains("ID Concesión") OrElse cuboH.Contains("ID Concesión") OrElse cuboV.Contains("Habitat") OrElse cuboF.Contains("Habitat") OrElse cuboH.Contains("Habitat")) Or cuboV.Contains("Provincia") OrElse cuboF.Contains("Provincia") OrElse cuboH.Contains("Provincia") Or cuboV.Contains("Municipio") OrElse cuboF.Contains("Municipio") OrElse cuboH.Contains("Municipio") Or cuboV.Contains("Cp") OrElse cuboF.Contains("Cp") OrElse cuboH.Contains("Cp") Then
            Return True
        End If
        Return False
    End Function
End Module
