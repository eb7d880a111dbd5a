Partial Friend Module Funciones

    ''' <summary>
    ''' Builds the SQL batch that fills the temporary table #tempT with the territory rows a report
    ''' works on, and returns it through the ByRef arguments. SelectT receives the full statement
    ''' text. In the network branches FromT and WhereT also hold the FROM and WHERE pieces spliced
    ''' into it, while the other branches leave them empty. Inputs come mostly from shared state:
    ''' agrTerritorio and agrListTerritorio for grouping, VarTerritorio for selected ids, UserInfo
    ''' for network, user and table names, VarCubo and SelectM for the chosen columns, and the
    ''' selection lists of frmSeleccion_new. isMapaDundas suppresses every population UPDATE.
    ''' </summary>
    Public Sub ConstruirT(ByRef SelectT As String, ByRef FromT As String, ByRef WhereT As String, ByRef GroupT As String, Optional ByVal desde_btnEfectividad As Boolean = False, Optional isMapaDundas As Boolean = False, Optional ByVal senderName As String = "")

        ' All four outputs are cleared first. When none of the branches below applies, the caller
        ' therefore gets empty strings rather than text left over from an earlier call.
        SelectT = ""
        FromT = ""
        WhereT = ""
        GroupT = ""

        ' Text is built only when geography is part of the query, a geography filter is active, or
        ' senderName is "Población". Otherwise the method ends with all outputs empty.
        If is_Geografia() OrElse hayFiltroGeografia() OrElse senderName = "Población" Then
            ' Detailed rows are built when there is no territory grouping, or when there is one
            ' but desgloseProvincial is 2. Any other grouping goes to the grouped branch further
            ' down, which adds the CadenaGrupoT expression to the select list.
            If agrTerritorio = "" OrElse (agrTerritorio <> "" AndAlso UserInfo.desgloseProvincial = 2) Then
                ' Network tables are used only for a network id other than "0" that
                ' ContieneDatosRed also reports as needed. Otherwise #tempT is built from
                ' provinces or from the territory table alone.
                If UserInfo.idRed <> "0" AndAlso ContieneDatosRed() Then

                    ' HABITAT (an empty varchar(25)) and POB..POB5 (zeros) are placeholders that
                    ' give #tempT the columns the later UPDATE fills. SPLIT*1.0 forces decimal
                    ' division: a SPLIT of 25 gives 0.25, where integer division would give 0.
                    ' DISTINCT keeps one row per distinct combination of these columns.
                    SelectT = "Select distinct region.nombre as rnombre,arma.idarma AS idarma,arma.nombre as anombre, zona.idzona AS idzona,zona.nombre as znombre,concesion.nombre as cnombre,concesion.idconcesion,concesion.codconcesion,puntos.NOMBRE as pnombre,puntos.idpv,puntos.codpv,provincia.idprov,provincia.provincia as nprov,red.nmuni,red.cpost,((SPLIT*1.0)/100) as split,convert(varchar(25),'') AS HABITAT,0 as POB,0 as POB1,0 as POB2,0 as POB3,0 as POB4,0 as POB5 "
                    ' " into #tempT " opens FromT so that, once appended after the select list,
                    ' the text reads SELECT ... INTO #tempT FROM ..., which creates the temporary
                    ' table from the result.
                    FromT = " into #tempT "
                    ' The six opening parentheses pair with the closing ones after the region,
                    ' provincia, red, zona, concesion and puntos joins. Every network table is
                    ' pinned to the user's network by EMPRESA = UserInfo.Red and ID_RED =
                    ' UserInfo.idRed. provincia is limited to rows registered for the current
                    ' user, password, database and product, with single quotes in user and
                    ' password doubled so they stay inside their literals. idRed is spliced in
                    ' without quotes, so it must be numeric text.
                    FromT = FromT & "FROM ((((((" &
                                    "idr_idp_redes_7 idr_idp " &
                                    "INNER JOIN region_redes_7 region " &
                                    "ON idr_idp.IDREGION = region.IDREGION " &
                                    " AND idr_idp.EMPRESA = region.EMPRESA " &
                                    "AND idr_idp.EMPRESA='" & UserInfo.Red & "' " &
                                    "AND idr_idp.ID_RED=" & UserInfo.idRed & " " &
                                    " AND idr_idp.ID_RED = region.ID_RED) " &
                                    "INNER JOIN  administracionOnline.dbo.usrProvinciasOnline as provincia " &
                                    "ON idr_idp.IDPROV = provincia.IDPROV " &
                                    " AND provincia.IdUser='" & UserInfo.IdUser.Replace("'", "''") & "' and provincia.PassUser='" & UserInfo.PassUser.Replace("'", "''") & "' " &
                                    " AND provincia.Bbdd='" & UserInfo.DataBase & "' " &
                                    "AND provincia.Product='" & UserInfo.Product & "' " &
                                    "AND idr_idp.EMPRESA='" & UserInfo.Red & "' " &
                                    "AND idr_idp.ID_RED=" & UserInfo.idRed & ")  " &
                                    "INNER JOIN red_redes_7 red " &
                                    "ON provincia.IDPROV = red.IDPROV " &
                                    " AND red.EMPRESA='" & UserInfo.Red & "' " &
                                    "AND red.ID_RED=" & UserInfo.idRed & ") " &
                                    "INNER JOIN  zona_redes_7 zona " &
                                    "ON red.IDZONA = zona.IDZONA " &
                                    " AND red.EMPRESA = zona.EMPRESA " &
                                    "AND red.ID_RED = zona.ID_RED " &
                                    " AND red.EMPRESA='" & UserInfo.Red & "' " &
                                    "AND red.ID_RED=" & UserInfo.idRed & " " &
                                    "AND red.IDARMA = zona.IDARMA ) " &
                                    "INNER JOIN concesion_redes_7 concesion " &
                                    "ON red.IDCONCESION = concesion.IDCONCESION " &
                                    " AND zona.IDZONA = concesion.IDZONA " &
                                    "AND zona.EMPRESA = concesion.EMPRESA " &
                                    " AND zona.EMPRESA='" & UserInfo.Red & "' " &
                                    "AND zona.ID_RED=" & UserInfo.idRed & " " &
                                    "AND zona.ID_RED=concesion.ID_RED " &
                                    "AND zona.IDARMA = concesion.IDARMA "
                    ' The leading ")" closes the group around the concesion join. puntos is
                    ' matched to red on concession, zone, point id, arma and network.
                    FromT &= ") INNER JOIN puntosventa_redes_7 puntos " &
                                    "ON red.IDCONCESION = puntos.IDCONCESION " &
                                    "AND red.IDZONA = puntos.IDZONA " &
                                    "AND red.EMPRESA = puntos.EMPRESA " &
                                    "AND red.EMPRESA = '" & UserInfo.Red & "' " &
                                    "AND red.ID_RED = " & UserInfo.idRed & " " &
                                    "AND red.ID_RED = puntos.ID_RED " &
                                    "AND red.IDPV = puntos.IDPV " &
                                    "AND red.IDARMA = puntos.IDARMA )"
                    ' Arma is joined outside the parentheses and, like the other tables, carries
                    ' the network conditions as well as the IDARMA match.
                    FromT &= "INNER JOIN Arma_redes_7 Arma " &
                                    "ON red.EMPRESA = Arma.EMPRESA " &
                                    "AND red.EMPRESA = '" & UserInfo.Red & "' " &
                                    "AND red.ID_RED = " & UserInfo.idRed & " " &
                                    "AND red.ID_RED = Arma.ID_RED " &
                                    "AND red.IDARMA = Arma.IDARMA "

                    ' Grouping can only reach this point with desgloseProvincial = 2. When such a
                    ' call comes from the effectiveness button, the region filter does not use the
                    ' user's Var_Region list.
                    If desde_btnEfectividad = True Then
                        If agrTerritorio <> "" Then
                            ' A literal region id 0 is used instead. The trailing " AND " lets the
                            ' WhereT clauses be appended directly.
                            FromT &= " WHERE region.IDREGION in (0) AND "
                        Else
                            ' The region filter lives in FromT, not WhereT, and ends with " AND ".
                            ' With no regions selected, FromT just ends in " WHERE ", which the
                            ' trimming step below handles.
                            FromT &= " WHERE " & If(VarTerritorio.Var_Region <> "", "region.IDREGION in (" & VarTerritorio.Var_Region & ") AND ", "")
                        End If
                    Else
                        ' Every call not coming from the effectiveness button gets the same region
                        ' handling, whatever agrTerritorio holds.
                        FromT &= " WHERE " & If(VarTerritorio.Var_Region <> "", "region.IDREGION in (" & VarTerritorio.Var_Region & ") AND ", "")
                    End If

                    ' Each clause added to WhereT ends with " and"; the last one is cut off once
                    ' all filters are in.
                    WhereT = ""
                    ' Each level's id list (Var_AManager, Var_Zona, ...) is spliced into IN (...)
                    ' unchanged, so it must already be comma-separated SQL list text. A level is
                    ' skipped when agrTerritorio names that level's alias, e.g. "anombre" for
                    ' arma. Each level repeats the EMPRESA and ID_RED conditions for its own
                    ' table.
                    If VarTerritorio.Var_AManager <> "" AndAlso (agrTerritorio <> "anombre") Then
                        WhereT = WhereT & " arma.idarma in (" & VarTerritorio.Var_AManager & ") and"
                        WhereT = WhereT & " arma.EMPRESA in ('" & UserInfo.Red & "') and"
                        WhereT = WhereT & " arma.ID_RED in (" & UserInfo.idRed & ") and"
                    End If
                    ' Zones follow the same pattern, skipped when agrTerritorio is "znombre".
                    If VarTerritorio.Var_Zona <> "" AndAlso (agrTerritorio <> "znombre") Then
                        WhereT = WhereT & " zona.idzona in (" & VarTerritorio.Var_Zona & ") and"
                        WhereT = WhereT & " zona.EMPRESA in ('" & UserInfo.Red & "') and"
                        WhereT = WhereT & " zona.ID_RED in (" & UserInfo.idRed & ") and"
                    End If
                    ' Concessions follow the same pattern, skipped when agrTerritorio is
                    ' "cnombre".
                    If VarTerritorio.Var_Concesion <> "" AndAlso (agrTerritorio <> "cnombre") Then
                        WhereT = WhereT & " concesion.idconcesion in (" & VarTerritorio.Var_Concesion & ") and"
                        WhereT = WhereT & " concesion.EMPRESA in ('" & UserInfo.Red & "') and"
                        WhereT = WhereT & " concesion.ID_RED in (" & UserInfo.idRed & ") and"
                    End If
                    ' Points of sale follow the same pattern, skipped when agrTerritorio is
                    ' "pnombre".
                    If VarTerritorio.Var_PtosVenta <> "" AndAlso (agrTerritorio <> "pnombre") Then
                        WhereT = WhereT & " puntos.idpv in (" & VarTerritorio.Var_PtosVenta & ") and"
                        WhereT = WhereT & " puntos.EMPRESA in ('" & UserInfo.Red & "') and"
                        WhereT = WhereT & " puntos.ID_RED in (" & UserInfo.idRed & ") and"
                    End If
                    ' The province filter has no EMPRESA or ID_RED pair because provincia comes
                    ' from usrProvinciasOnline, which the join already limits to the current user.
                    If VarTerritorio.Var_Provincia <> "" AndAlso (agrTerritorio <> "nprov") Then
                        WhereT = WhereT & " provincia.idprov in (" & VarTerritorio.Var_Provincia & ") and"
                    End If

                    If agrTerritorio = "" AndAlso VarTerritorio.Var_Provincia = "" And is_Geografia() Then
                        If VarTerritorio.Var_Provincia <> "" Then
                            VarTerritorio.Var_Provincia = Left(VarTerritorio.Var_Provincia, Len(VarTerritorio.Var_Provincia) - 1)
                            WhereT = WhereT & VarConsultas.WhereT & " provincia.idprov in (" & VarTerritorio.Var_Provincia & ") and"
                        End If
                    End If

                    ' Municipality and postcode filters apply to red.nmuni and red.cpost. They are
                    ' skipped when agrTerritorio is "nmuni" or "cpost" respectively.
                    If VarTerritorio.Var_Municipio <> "" AndAlso (agrTerritorio <> "nmuni") Then
                        WhereT = WhereT & " red.nmuni in (" & VarTerritorio.Var_Municipio & ") and"
                        WhereT = WhereT & " red.EMPRESA in ('" & UserInfo.Red & "') and"
                        WhereT = WhereT & " red.ID_RED in (" & UserInfo.idRed & ") and"
                    End If
                    If VarTerritorio.Var_Cp <> "" AndAlso (agrTerritorio <> "cpost") Then
                        WhereT = WhereT & " red.cpost in (" & VarTerritorio.Var_Cp & ") and"
                        WhereT = WhereT & " red.EMPRESA in ('" & UserInfo.Red & "') and"
                        WhereT = WhereT & " red.ID_RED in (" & UserInfo.idRed & ") and"
                    End If

                    ' Length is used as a Boolean, so any non-empty WHERE text counts as true.
                    ' Example: " arma.idarma in (3) and" loses its last four characters and
                    ' becomes " arma.idarma in (3)".
                    If WhereT.Length Then
                        WhereT = Left(WhereT, Len(WhereT) - 4)
                    Else
                        ' With no WhereT clauses, the tail of FromT is trimmed instead. If it ends
                        ' in " WHERE ", six characters go and a single space remains. Otherwise it
                        ' ends in the region clause's " AND ", and removing four characters leaves
                        ' "region.IDREGION in (...) ".
                        FromT = Left(FromT, Len(FromT) - If(FromT.EndsWith(" WHERE "), 6, 4))
                    End If
                    ' The pieces join in order: select list, INTO #tempT, the FROM joins, then the
                    ' WHERE conditions.
                    SelectT = SelectT & FromT & WhereT & GroupT

                    ' The UPDATE is a second statement in the same batch. It copies HABITAT and
                    ' POB..POB5 from the table named by UserInfo.tablaTerritorio into #tempT rows
                    ' matching on idprov, nmuni and cpost. Rows without a match keep the empty
                    ' HABITAT and zero populations. Calls with isMapaDundas skip it.
                    If Not isMapaDundas Then
                        SelectT = SelectT & " UPDATE #tempT set HABITAT=" & UserInfo.tablaTerritorio & ".HABITAT, " & _
                                                                " POB=" & UserInfo.tablaTerritorio & ".POB," & _
                                                                "POB1=" & UserInfo.tablaTerritorio & ".POB1," & _
                                                                "POB2=" & UserInfo.tablaTerritorio & ".POB2, " & _
                                                                "POB3=" & UserInfo.tablaTerritorio & ".POB3," & _
                                                                "POB4=" & UserInfo.tablaTerritorio & ".POB4," & _
                                                                "POB5=" & UserInfo.tablaTerritorio & ".POB5 " & _
                                                                " from " & UserInfo.tablaTerritorio & " where " & _
                                                                " #tempT.idprov=" & UserInfo.tablaTerritorio & ".idprov and " & _
                                                                " #tempT.nmuni =" & UserInfo.tablaTerritorio & ".nmuni " & _
                                                                " and  #tempT.cpost=" & UserInfo.tablaTerritorio & ".cpost "
                    End If

                ElseIf VarTerritorio.Var_Municipio = "" AndAlso VarTerritorio.Var_Cp = "" AndAlso VarCubo.VarCuboF IsNot Nothing AndAlso VarCubo.VarCuboH IsNot Nothing AndAlso VarCubo.VarCuboV IsNot Nothing AndAlso Not VarCubo.VarCuboF.Contains("'Municipio'") AndAlso Not VarCubo.VarCuboH.Contains("'Municipio'") AndAlso Not VarCubo.VarCuboM.Contains("'Municipio'") AndAlso Not VarCubo.VarCuboV.Contains("'Municipio'") AndAlso Not VarCubo.VarCuboF.Contains("'Cp'") AndAlso Not VarCubo.VarCuboH.Contains("'Cp'") AndAlso Not VarCubo.VarCuboM.Contains("'Cp'") AndAlso Not VarCubo.VarCuboV.Contains("'Cp'") Then
                    ' Reached when no municipality or postcode is selected and none of the cube
                    ' strings contains 'Municipio' or 'Cp'. #tempT is then filled at province
                    ' level from ProvinciasDefaultOnline, with the same placeholder population
                    ' columns.
                    SelectT = "Select IdProv,Provincia as nprov,convert(varchar(25),'') AS HABITAT,0 as POB,0 as POB1,0 as POB2,0 as POB3,0 as POB4,0 as POB5 "
                    SelectT &= "into #tempT "
                    SelectT &= "from administracionOnline.dbo.ProvinciasDefaultOnline terr "
                    ' Population is filled only for population cubes outside maps. The inner query
                    ' sums POB..POB5 per province over rows with POB>0. HABITAT is set to NULL
                    ' because those totals are grouped by province only and carry no HABITAT
                    ' value.
                    If is_CuboPoblacion() AndAlso Not isMapaDundas Then
                        SelectT = SelectT & " UPDATE #tempT set HABITAT=NULL ," & _
                                                                "POB=t.POB," & _
                                                                "POB1=t.POB1," & _
                                                                "POB2=t.POB2," & _
                                                                "POB3=t.POB3," & _
                                                                "POB4=t.POB4," & _
                                                                "POB5=t.POB5 " & _
                                                                " from (select idprov,provincia,sum(pob) as pob,sum(pob1) as pob1,sum(pob2) as pob2,sum(pob3) as pob3,sum(pob4) as pob4,sum(pob5) as pob5 from " & UserInfo.tablaTerritorio & " where POB>0 group by idprov,provincia) t where " & _
                                                                " #tempT.idprov=t.idprov "
                    End If
                Else 'POBLACION
                    ' Municipality-level case: rows come from the territory table joined to the
                    ' provinces registered for the current user, so only those provinces appear.
                    SelectT = "Select p.IdProv,p.Provincia as nprov,convert(varchar(25),'') AS HABITAT,0 as POB,0 as POB1,0 as POB2,0 as POB3,0 as POB4,0 as POB5 "

                    ' NMUNI and CPOST are added when SelectM uses them or when the population
                    ' UPDATE below will run. That UPDATE matches #tempT on nmuni and cpost and
                    ' would otherwise refer to columns the table lacks.
                    If SelectM.Contains("nmuni") OrElse SelectM.Contains("cpost") OrElse (is_CuboPoblacion() AndAlso Not isMapaDundas) Then
                        SelectT = SelectT & ",terr.NMUNI,CPOST "
                    End If

                    SelectT &= " into #tempT "
                    ' The comma join, together with the condition on the next line, acts as an
                    ' inner join on idprov.
                    SelectT &= "from " & UserInfo.tablaTerritorio & " terr, administracionOnline.dbo.usrProvinciasOnline p "
                    SelectT &= "where terr.idprov = p.idprov "
                    ' Single quotes in user and password are doubled to keep them inside their
                    ' literals; Product and DataBase are inserted unchanged.
                    SelectT &= "and IdUser='" & UserInfo.IdUser.Replace("'", "''") & "' "
                    SelectT &= "and PassUser='" & UserInfo.PassUser.Replace("'", "''") & "' "
                    SelectT &= "and Product='" & UserInfo.Product & "' "
                    SelectT &= "and BbDd='" & UserInfo.DataBase & "' "
                    ' This is the same UPDATE as in the network branch, added only for population
                    ' cubes outside maps. It relies on the NMUNI and CPOST columns selected above.
                    If is_CuboPoblacion() AndAlso Not isMapaDundas Then
                        SelectT = SelectT & " UPDATE #tempT set HABITAT=" & UserInfo.tablaTerritorio & ".HABITAT ," & _
                                                                "POB=" & UserInfo.tablaTerritorio & ".POB," & _
                                                                "POB1=" & UserInfo.tablaTerritorio & ".POB1," & _
                                                                "POB2=" & UserInfo.tablaTerritorio & ".POB2," & _
                                                                "POB3=" & UserInfo.tablaTerritorio & ".POB3," & _
                                                                "POB4=" & UserInfo.tablaTerritorio & ".POB4," & _
                                                                "POB5=" & UserInfo.tablaTerritorio & ".POB5 " & _
                                                                " from " & UserInfo.tablaTerritorio & " where " & _
                                                                " #tempT.idprov=" & UserInfo.tablaTerritorio & ".idprov and " & _
                                                                " #tempT.nmuni =" & UserInfo.tablaTerritorio & ".nmuni " & _
                                                                " and  #tempT.cpost=" & UserInfo.tablaTerritorio & ".cpost "
                    End If

                End If

            Else 'DESGLOSE AGRUPADO

                ' ConstruirAgrupado supplies the grouping expression that is appended to the
                ' select list in every grouped case. In the effectiveness path below, it is also
                ' rewritten per level by replacing its "agtr" placeholder and its "THEN '<group>'"
                ' parts.
                Dim CadenaGrupoT As String = ConstruirAgrupado()
                ' The network condition is the same as in the detailed branch, and so are the
                ' select list and joins that follow.
                If UserInfo.idRed <> "0" AndAlso ContieneDatosRed() Then
                    ' The column texts later searched by Replace (",arma.nombre as anombre",
                    ' ",zona.nombre as znombre", ",concesion.nombre as cnombre", ",puntos.NOMBRE
                    ' as pnombre", ",provincia.provincia as nprov", ",red.nmuni") must stay
                    ' exactly as written here, or those rewrites silently do nothing.
                    SelectT = "Select distinct region.nombre as rnombre,arma.idarma AS idarma,arma.nombre as anombre, zona.idzona AS idzona,zona.nombre as znombre,concesion.nombre as cnombre,concesion.idconcesion,concesion.codconcesion,puntos.NOMBRE as pnombre,puntos.idpv,puntos.codpv,provincia.idprov,provincia.provincia as nprov,red.nmuni,red.cpost,((SPLIT*1.0)/100) as split,convert(varchar(25),'') AS HABITAT,0 as POB,0 as POB1,0 as POB2,0 as POB3,0 as POB4,0 as POB5 "
                    FromT = " into #tempT "
                    ' The join chain matches the detailed branch: six parenthesized joins ending
                    ' with puntos, then Arma, every table bound to UserInfo.Red and
                    ' UserInfo.idRed.
                    FromT = FromT & "FROM ((((((" &
                                        "idr_idp_redes_7 idr_idp " &
                                        "INNER JOIN region_redes_7 region " &
                                        "ON idr_idp.IDREGION = region.IDREGION " &
                                        " AND idr_idp.EMPRESA = region.EMPRESA " &
                                        "AND idr_idp.EMPRESA='" & UserInfo.Red & "' " &
                                        "AND idr_idp.ID_RED=" & UserInfo.idRed & "  " &
                                        "AND idr_idp.ID_RED = region.ID_RED) " &
                                        "INNER JOIN  administracionOnline.dbo.usrProvinciasOnline as provincia " &
                                        "ON idr_idp.IDPROV = provincia.IDPROV " &
                                        " AND provincia.IdUser='" & UserInfo.IdUser.Replace("'", "''") & "' and provincia.PassUser='" & UserInfo.PassUser.Replace("'", "''") & "'  " &
                                        "AND provincia.Bbdd='" & UserInfo.DataBase & "' " &
                                        "AND provincia.Product='" & UserInfo.Product & "' " &
                                        "AND idr_idp.EMPRESA='" & UserInfo.Red & "' " &
                                        "AND idr_idp.ID_RED=" & UserInfo.idRed & ")  " &
                                        "INNER JOIN red_redes_7 red " &
                                        "ON provincia.IDPROV = red.IDPROV " &
                                        " AND red.EMPRESA='" & UserInfo.Red & "' " &
                                        "AND red.ID_RED=" & UserInfo.idRed & ") " &
                                        "INNER JOIN  zona_redes_7 zona " &
                                        "ON red.IDZONA = zona.IDZONA " &
                                        " AND red.EMPRESA = zona.EMPRESA " &
                                        "AND red.ID_RED = zona.ID_RED " &
                                        " AND red.EMPRESA='" & UserInfo.Red & "' " &
                                        "AND red.ID_RED=" & UserInfo.idRed & " " &
                                        "AND red.IDARMA = zona.IDARMA ) " &
                                        "INNER JOIN concesion_redes_7 concesion " &
                                        "ON red.IDCONCESION = concesion.IDCONCESION " &
                                        " AND zona.IDZONA = concesion.IDZONA " &
                                        "AND zona.EMPRESA = concesion.EMPRESA " &
                                        " AND zona.EMPRESA='" & UserInfo.Red & "' " &
                                        "AND zona.ID_RED=" & UserInfo.idRed & " " &
                                        "AND zona.ID_RED=concesion.ID_RED " &
                                        "AND zona.IDARMA = concesion.IDARMA "
                    FromT &= ") INNER JOIN puntosventa_redes_7 puntos " &
                                        "ON red.IDCONCESION = puntos.IDCONCESION " &
                                        "AND red.IDZONA = puntos.IDZONA " &
                                        "AND red.EMPRESA = puntos.EMPRESA " &
                                        "AND red.EMPRESA = '" & UserInfo.Red & "' " &
                                        "AND red.ID_RED = " & UserInfo.idRed & " " &
                                        "AND red.ID_RED = puntos.ID_RED " &
                                        "AND red.IDPV = puntos.IDPV " &
                                        "AND red.IDARMA = puntos.IDARMA )"
                    FromT &= "INNER JOIN Arma_redes_7 Arma " &
                                        "ON red.EMPRESA = Arma.EMPRESA " &
                                        "AND red.EMPRESA = '" & UserInfo.Red & "' " &
                                        "AND red.ID_RED = " & UserInfo.idRed & " " &
                                        "AND red.ID_RED = Arma.ID_RED " &
                                        "AND red.IDARMA = Arma.IDARMA "

                    ' Unlike the detailed branch, FromT always ends in " WHERE " here and the
                    ' region filter goes into WhereT. That is why the trim below always removes
                    ' exactly six characters.
                    FromT &= " WHERE "
                    WhereT = ""
                    ' Region is filtered unless agrTerritorio is "rnombre".
                    If VarTerritorio.Var_Region <> "" AndAlso (agrTerritorio <> "rnombre") Then
                        WhereT &= " region.IDREGION in (" & VarTerritorio.Var_Region & ") and"
                    End If
                    If VarTerritorio.Var_AManager <> "" AndAlso (agrTerritorio <> "anombre") Then
                        ' From the effectiveness button, a selected level keeps only its network
                        ' conditions and drops its id list, so rows outside the selection stay in
                        ' #tempT. The CASE expressions built below then show selected names and
                        ' send every other name to the RESTO label.
                        If desde_btnEfectividad Then
                            WhereT = WhereT & " arma.EMPRESA in ('" & UserInfo.Red & "') and"
                            WhereT = WhereT & " arma.ID_RED in (" & UserInfo.idRed & ") and"
                        Else
                            WhereT = WhereT & " arma.IDARMA in (" & VarTerritorio.Var_AManager & ") and"
                            WhereT = WhereT & " arma.EMPRESA in ('" & UserInfo.Red & "') and"
                            WhereT = WhereT & " arma.ID_RED in (" & UserInfo.idRed & ") and"
                        End If
                    End If
                    ' Zones follow the same pattern: the id list normally, network conditions only
                    ' from the effectiveness button.
                    If VarTerritorio.Var_Zona <> "" AndAlso (agrTerritorio <> "znombre") Then
                        If desde_btnEfectividad Then
                            WhereT = WhereT & " zona.EMPRESA in ('" & UserInfo.Red & "') and"
                            WhereT = WhereT & " zona.ID_RED in (" & UserInfo.idRed & ") and"
                        Else
                            WhereT = WhereT & " zona.idzona in (" & VarTerritorio.Var_Zona & ") and"
                            WhereT = WhereT & " zona.EMPRESA in ('" & UserInfo.Red & "') and"
                            WhereT = WhereT & " zona.ID_RED in (" & UserInfo.idRed & ") and"
                        End If
                    End If
                    If VarTerritorio.Var_Concesion <> "" AndAlso (agrTerritorio <> "cnombre") Then
                        If desde_btnEfectividad Then
                            ' For concesion, and for puntos below, the effectiveness path adds the
                            ' zona table's network conditions.
                            WhereT = WhereT & " zona.EMPRESA in ('" & UserInfo.Red & "') and"
                            WhereT = WhereT & " zona.ID_RED in (" & UserInfo.idRed & ") and"
                        Else
                            WhereT = WhereT & " concesion.idconcesion in (" & VarTerritorio.Var_Concesion & ") and"
                            WhereT = WhereT & " concesion.EMPRESA in ('" & UserInfo.Red & "') and"
                            WhereT = WhereT & " concesion.ID_RED in (" & UserInfo.idRed & ") and"

                        End If
                    End If
                    If VarTerritorio.Var_PtosVenta <> "" AndAlso (agrTerritorio <> "pnombre") Then
                        If desde_btnEfectividad Then
                            WhereT = WhereT & " zona.EMPRESA in ('" & UserInfo.Red & "') and"
                            WhereT = WhereT & " zona.ID_RED in (" & UserInfo.idRed & ") and"
                        Else
                            WhereT = WhereT & " puntos.idpv in (" & VarTerritorio.Var_PtosVenta & ") and"
                            WhereT = WhereT & " puntos.EMPRESA in ('" & UserInfo.Red & "') and"
                            WhereT = WhereT & " puntos.ID_RED in (" & UserInfo.idRed & ") and"
                        End If
                    End If

                    ' The province list is applied only outside the effectiveness button. With
                    ' agrTerritorio "nmuni", the CASE built below labels unselected provinces
                    ' instead.
                    If VarTerritorio.Var_Provincia <> "" AndAlso (agrTerritorio <> "nprov") AndAlso desde_btnEfectividad = False Then
                        WhereT = WhereT & " provincia.idprov in (" & VarTerritorio.Var_Provincia & ") and"
                    End If

                    If agrTerritorio = "" AndAlso VarTerritorio.Var_Provincia = "" And is_Geografia() Then
                        If VarTerritorio.Var_Provincia <> "" Then
                            VarTerritorio.Var_Provincia = Left(VarTerritorio.Var_Provincia, Len(VarTerritorio.Var_Provincia) - 1)
                            WhereT = WhereT & VarConsultas.WhereT & " provincia.idprov in (" & VarTerritorio.Var_Provincia & ") and"
                        End If
                    End If

                    ' The effectiveness flag does not change the municipality and postcode
                    ' filters.
                    If VarTerritorio.Var_Municipio <> "" AndAlso (agrTerritorio <> "nmuni") Then
                        WhereT = WhereT & " red.nmuni in (" & VarTerritorio.Var_Municipio & ") and"
                        WhereT = WhereT & " red.EMPRESA in ('" & UserInfo.Red & "') and"
                        WhereT = WhereT & " red.ID_RED in (" & UserInfo.idRed & ") and"
                    End If
                    If VarTerritorio.Var_Cp <> "" AndAlso (agrTerritorio <> "cpost") Then
                        WhereT = WhereT & " red.cpost in (" & VarTerritorio.Var_Cp & ") and"
                        WhereT = WhereT & " red.EMPRESA in ('" & UserInfo.Red & "') and"
                        WhereT = WhereT & " red.ID_RED in (" & UserInfo.idRed & ") and"
                    End If

                    ' The trim matches the detailed branch: the final " and" is removed from
                    ' WhereT.
                    If WhereT.Length Then
                        WhereT = Left(WhereT, Len(WhereT) - 4)

                    Else
                        ' With no conditions, "WHERE " is cut from the end of FromT, leaving a
                        ' trailing space.
                        FromT = Left(FromT, Len(FromT) - 6)
                    End If
                    ' Effectiveness calls with a grouping replace plain name columns in SelectT
                    ' with CASE expressions. The grouped level uses CadenaGrupoT with "agtr"
                    ' replaced by the level's alias, and every "THEN '<group name>'" for the names
                    ' in agrListTerritorio replaced by that level's name column. The levels above
                    ' it get CASE expressions built from the form's selected items.
                    If desde_btnEfectividad And agrTerritorio <> "" Then
                        ' Grouping by arma rewrites only the arma name column.
                        If agrTerritorio = "anombre" Then
                            Dim SearchString As String = CadenaGrupoT.Replace("agtr", "anombre")
                            ' The loop visits every index of agrListTerritorio. Example: if the
                            ' expression holds "THEN 'G1'" and agrListTerritorio(0) is "G1", that
                            ' part becomes "THEN arma.nombre", so matched rows show their own
                            ' name.
                            For i = 0 To UBound(agrListTerritorio)
                                SearchString = SearchString.Replace("THEN '" & agrListTerritorio(i) & "'", "THEN arma.nombre")
                            Next
                            ' String.Replace matches exactly and case-sensitively; if
                            ' ",arma.nombre as anombre" is not found, SelectT is left unchanged.
                            SelectT = SelectT.Replace(",arma.nombre as anombre", SearchString)
                        End If
                        ' Grouping by zona rewrites only the zona name column.
                        If agrTerritorio = "znombre" Then
                            Dim SearchString As String = CadenaGrupoT.Replace("agtr", "znombre")
                            For i = 0 To UBound(agrListTerritorio)
                                SearchString = SearchString.Replace("THEN '" & agrListTerritorio(i) & "'", "THEN zona.nombre")
                            Next
                            SelectT = SelectT.Replace(",zona.nombre as znombre", SearchString)
                        End If
                        If agrTerritorio = "cnombre" Then
                            ' Zones above the grouped concession level become ",znombre=CASE WHEN
                            ' zona.nombre='<name>' THEN zona.nombre ... ELSE '<Chr(158)> RESTO'
                            ' END". Selected zones keep their names and every other zone shares
                            ' the RESTO label. The alias=expression form keeps the column named
                            ' znombre.
                            Dim SearchStringz As String = ",znombre=" & "CASE "
                            For i = 0 To frmSeleccion_new.Dev_LstZonas.SelectedItems.Count - 1
                                ' Each list item's text is split at " | " and the part after it is
                                ' taken. Example: for "12 | NORTE", InStr gives 3 (1-based), so
                                ' Substring(5, 10 - 3 - 2 = 5) returns "NORTE". Quotes in the name
                                ' are doubled for the SQL literal. Text without " | " gives InStr
                                ' 0, which drops its first two characters.
                                SearchStringz &= "WHEN zona.nombre='" & frmSeleccion_new.Dev_LstZonas.SelectedItems(i).ToString.Substring(InStr(frmSeleccion_new.Dev_LstZonas.SelectedItems(i).ToString, " | ") + 2, frmSeleccion_new.Dev_LstZonas.SelectedItems(i).ToString.Length - InStr(frmSeleccion_new.Dev_LstZonas.SelectedItems(i).ToString, " | ") - 2).Replace("'", "''") & "'"
                                SearchStringz &= " THEN zona.nombre "
                            Next
                            ' ELSE closes the CASE with a label made of Chr(158) followed by "
                            ' RESTO".
                            SearchStringz &= "ELSE  '" & Chr(158) & " RESTO' END"
                            SelectT = SelectT.Replace(",zona.nombre as znombre", SearchStringz)

                            ' The concession column itself then becomes the grouping expression,
                            ' as for arma and zona.
                            Dim SearchString As String = CadenaGrupoT.Replace("agtr", "cnombre")
                            For i = 0 To UBound(agrListTerritorio)
                                SearchString = SearchString.Replace("THEN '" & agrListTerritorio(i) & "'", "THEN concesion.nombre")
                            Next
                            SelectT = SelectT.Replace(",concesion.nombre as cnombre", SearchString)
                        End If
                        ' Grouping by point of sale builds RESTO buckets for zona and concession
                        ' from their form lists, then rewrites the puntos column.
                        If agrTerritorio = "pnombre" Then
                            Dim SearchStringz As String = ",znombre=" & "CASE "
                            For i = 0 To frmSeleccion_new.Dev_LstZonas.SelectedItems.Count - 1
                                SearchStringz &= "WHEN zona.nombre='" & frmSeleccion_new.Dev_LstZonas.SelectedItems(i).ToString.Substring(InStr(frmSeleccion_new.Dev_LstZonas.SelectedItems(i).ToString, " | ") + 2, frmSeleccion_new.Dev_LstZonas.SelectedItems(i).ToString.Length - InStr(frmSeleccion_new.Dev_LstZonas.SelectedItems(i).ToString, " | ") - 2).Replace("'", "''") & "'"
                                SearchStringz &= " THEN zona.nombre "
                            Next
                            SearchStringz &= "ELSE  '" & Chr(158) & " RESTO' END"
                            SelectT = SelectT.Replace(",zona.nombre as znombre", SearchStringz)

                            ' Concession names are built the same way, from Dev_LstConcesiones,
                            ' and matched against concesion.nombre.
                            Dim SearchStringc As String = ",cnombre=" & "CASE "
                            For i = 0 To frmSeleccion_new.Dev_LstConcesiones.SelectedItems.Count - 1
                                SearchStringc &= "WHEN concesion.nombre='" & frmSeleccion_new.Dev_LstConcesiones.SelectedItems(i).ToString.Substring(InStr(frmSeleccion_new.Dev_LstConcesiones.SelectedItems(i).ToString, " | ") + 2, frmSeleccion_new.Dev_LstConcesiones.SelectedItems(i).ToString.Length - InStr(frmSeleccion_new.Dev_LstConcesiones.SelectedItems(i).ToString, " | ") - 2).Replace("'", "''") & "'"
                                SearchStringc &= " THEN concesion.nombre "
                            Next
                            SearchStringc &= "ELSE  '" & Chr(158) & " RESTO' END"
                            SelectT = SelectT.Replace(",concesion.nombre as cnombre", SearchStringc)

                            ' The search text ",puntos.NOMBRE as pnombre" keeps the upper-case
                            ' NOMBRE of the select list, since Replace matches case exactly.
                            Dim SearchString As String = CadenaGrupoT.Replace("agtr", "pnombre")
                            For i = 0 To UBound(agrListTerritorio)
                                SearchString = SearchString.Replace("THEN '" & agrListTerritorio(i) & "'", "THEN puntos.nombre")
                            Next
                            SelectT = SelectT.Replace(",puntos.NOMBRE as pnombre", SearchString)
                        End If

                        ' Province grouping builds RESTO buckets for zona, concession and point of
                        ' sale, then makes the province column the grouping expression.
                        If agrTerritorio = "nprov" Then
                            Dim SearchStringz As String = ",znombre=" & "CASE "
                            For i = 0 To frmSeleccion_new.Dev_LstZonas.SelectedItems.Count - 1
                                SearchStringz &= "WHEN zona.nombre='" & frmSeleccion_new.Dev_LstZonas.SelectedItems(i).ToString.Substring(InStr(frmSeleccion_new.Dev_LstZonas.SelectedItems(i).ToString, " | ") + 2, frmSeleccion_new.Dev_LstZonas.SelectedItems(i).ToString.Length - InStr(frmSeleccion_new.Dev_LstZonas.SelectedItems(i).ToString, " | ") - 2).Replace("'", "''") & "'"
                                SearchStringz &= " THEN zona.nombre "
                            Next
                            SearchStringz &= "ELSE  '" & Chr(158) & " RESTO' END"
                            SelectT = SelectT.Replace(",zona.nombre as znombre", SearchStringz)

                            Dim SearchStringc As String = ",cnombre=" & "CASE "
                            For i = 0 To frmSeleccion_new.Dev_LstConcesiones.SelectedItems.Count - 1
                                SearchStringc &= "WHEN concesion.nombre='" & frmSeleccion_new.Dev_LstConcesiones.SelectedItems(i).ToString.Substring(InStr(frmSeleccion_new.Dev_LstConcesiones.SelectedItems(i).ToString, " | ") + 2, frmSeleccion_new.Dev_LstConcesiones.SelectedItems(i).ToString.Length - InStr(frmSeleccion_new.Dev_LstConcesiones.SelectedItems(i).ToString, " | ") - 2).Replace("'", "''") & "'"
                                SearchStringc &= " THEN concesion.nombre "
                            Next
                            SearchStringc &= "ELSE  '" & Chr(158) & " RESTO' END"
                            SelectT = SelectT.Replace(",concesion.nombre as cnombre", SearchStringc)

                            ' Point-of-sale names come from Dev_LstPtosVenta and are matched
                            ' against puntos.nombre.
                            Dim SearchStringp As String = ",pnombre=" & "CASE "
                            For i = 0 To frmSeleccion_new.Dev_LstPtosVenta.SelectedItems.Count - 1
                                SearchStringp &= "WHEN puntos.nombre='" & frmSeleccion_new.Dev_LstPtosVenta.SelectedItems(i).ToString.Substring(InStr(frmSeleccion_new.Dev_LstPtosVenta.SelectedItems(i).ToString, " | ") + 2, frmSeleccion_new.Dev_LstPtosVenta.SelectedItems(i).ToString.Length - InStr(frmSeleccion_new.Dev_LstPtosVenta.SelectedItems(i).ToString, " | ") - 2).Replace("'", "''") & "'"
                                SearchStringp &= " THEN puntos.nombre "
                            Next
                            SearchStringp &= "ELSE  '" & Chr(158) & " RESTO' END"
                            SelectT = SelectT.Replace(",puntos.NOMBRE as pnombre", SearchStringp)


                            ' The province column is replaced last, after the three higher levels
                            ' are already rewritten in SelectT.
                            Dim SearchString As String = CadenaGrupoT.Replace("agtr", "nprov")
                            For i = 0 To UBound(agrListTerritorio)
                                SearchString = SearchString.Replace("THEN '" & agrListTerritorio(i) & "'", "THEN provincia.provincia")
                            Next
                            SelectT = SelectT.Replace(",provincia.provincia as nprov", SearchString)
                        End If

                        ' Municipality grouping buckets all four higher levels (zona, concession,
                        ' point of sale, province) before rewriting the municipality column.
                        If agrTerritorio = "nmuni" Then
                            Dim SearchStringz As String = ",znombre=" & "CASE "
                            For i = 0 To frmSeleccion_new.Dev_LstZonas.SelectedItems.Count - 1
                                SearchStringz &= "WHEN zona.nombre='" & frmSeleccion_new.Dev_LstZonas.SelectedItems(i).ToString.Substring(InStr(frmSeleccion_new.Dev_LstZonas.SelectedItems(i).ToString, " | ") + 2, frmSeleccion_new.Dev_LstZonas.SelectedItems(i).ToString.Length - InStr(frmSeleccion_new.Dev_LstZonas.SelectedItems(i).ToString, " | ") - 2).Replace("'", "''") & "'"
                                SearchStringz &= " THEN zona.nombre "
                            Next
                            SearchStringz &= "ELSE  '" & Chr(158) & " RESTO' END"
                            SelectT = SelectT.Replace(",zona.nombre as znombre", SearchStringz)

                            Dim SearchStringc As String = ",cnombre=" & "CASE "
                            For i = 0 To frmSeleccion_new.Dev_LstConcesiones.SelectedItems.Count - 1
                                SearchStringc &= "WHEN concesion.nombre='" & frmSeleccion_new.Dev_LstConcesiones.SelectedItems(i).ToString.Substring(InStr(frmSeleccion_new.Dev_LstConcesiones.SelectedItems(i).ToString, " | ") + 2, frmSeleccion_new.Dev_LstConcesiones.SelectedItems(i).ToString.Length - InStr(frmSeleccion_new.Dev_LstConcesiones.SelectedItems(i).ToString, " | ") - 2).Replace("'", "''") & "'"
                                SearchStringc &= " THEN concesion.nombre "
                            Next
                            SearchStringc &= "ELSE  '" & Chr(158) & " RESTO' END"
                            SelectT = SelectT.Replace(",concesion.nombre as cnombre", SearchStringc)

                            Dim SearchStringp As String = ",pnombre=" & "CASE "
                            For i = 0 To frmSeleccion_new.Dev_LstPtosVenta.SelectedItems.Count - 1
                                SearchStringp &= "WHEN puntos.nombre='" & frmSeleccion_new.Dev_LstPtosVenta.SelectedItems(i).ToString.Substring(InStr(frmSeleccion_new.Dev_LstPtosVenta.SelectedItems(i).ToString, " | ") + 2, frmSeleccion_new.Dev_LstPtosVenta.SelectedItems(i).ToString.Length - InStr(frmSeleccion_new.Dev_LstPtosVenta.SelectedItems(i).ToString, " | ") - 2).Replace("'", "''") & "'"
                                SearchStringp &= " THEN puntos.nombre "
                            Next
                            SearchStringp &= "ELSE  '" & Chr(158) & " RESTO' END"
                            SelectT = SelectT.Replace(",puntos.NOMBRE as pnombre", SearchStringp)

                            ' Province names come from Dev_LstProvincia and are matched against
                            ' provincia.provincia.
                            Dim SearchStringpr As String = ",nprov=" & "CASE "
                            For i = 0 To frmSeleccion_new.Dev_LstProvincia.SelectedItems.Count - 1
                                SearchStringpr &= "WHEN provincia.provincia='" & frmSeleccion_new.Dev_LstProvincia.SelectedItems(i).ToString.Substring(InStr(frmSeleccion_new.Dev_LstProvincia.SelectedItems(i).ToString, " | ") + 2, frmSeleccion_new.Dev_LstProvincia.SelectedItems(i).ToString.Length - InStr(frmSeleccion_new.Dev_LstProvincia.SelectedItems(i).ToString, " | ") - 2).Replace("'", "''") & "'"
                                SearchStringpr &= " THEN provincia.provincia "
                            Next
                            SearchStringpr &= "ELSE  '" & Chr(158) & " RESTO' END"
                            SelectT = SelectT.Replace(",provincia.provincia as nprov", SearchStringpr)

                            Dim SearchString As String = CadenaGrupoT.Replace("agtr", "nmuni")
                            For i = 0 To UBound(agrListTerritorio)
                                SearchString = SearchString.Replace("THEN '" & agrListTerritorio(i) & "'", "THEN red.nmuni")
                            Next
                            ' ",red.nmuni" occurs once in the select list, just before
                            ' ",red.cpost", so only that column is replaced.
                            SelectT = SelectT.Replace(",red.nmuni", SearchString)

                        End If

                        ' CadenaGrupoT is appended unchanged after the rewritten select list,
                        ' followed by FromT and WhereT. The order matters because FromT begins
                        ' with INTO #tempT, which must come right after the select list.
                        SelectT = SelectT & CadenaGrupoT & FromT & WhereT
                        ' The population UPDATE is the same as in the detailed branch and is
                        ' skipped for maps.
                        If Not isMapaDundas Then
                            SelectT = SelectT & " UPDATE #tempT set HABITAT=" & UserInfo.tablaTerritorio & ".HABITAT ," & _
                                                                    "POB=" & UserInfo.tablaTerritorio & ".POB," & _
                                                                    "POB1=" & UserInfo.tablaTerritorio & ".POB1," & _
                                                                    "POB2=" & UserInfo.tablaTerritorio & ".POB2," & _
                                                                    "POB3=" & UserInfo.tablaTerritorio & ".POB3," & _
                                                                    "POB4=" & UserInfo.tablaTerritorio & ".POB4," & _
                                                                    "POB5=" & UserInfo.tablaTerritorio & ".POB5 " & _
                                                                    " from " & UserInfo.tablaTerritorio & " where " & _
                                                                    " #tempT.idprov=" & UserInfo.tablaTerritorio & ".idprov and " & _
                                                                    " #tempT.nmuni =" & UserInfo.tablaTerritorio & ".nmuni " & _
                                                                " and  #tempT.cpost=" & UserInfo.tablaTerritorio & ".cpost "
                        End If
                    Else
                        ' Without a grouping from the effectiveness button, the select list is
                        ' left as written and only CadenaGrupoT is added.
                        SelectT = SelectT & CadenaGrupoT & FromT & WhereT
                        If Not isMapaDundas Then
                            SelectT = SelectT & " UPDATE #tempT set HABITAT=" & UserInfo.tablaTerritorio & ".HABITAT ," & _
                                                                    "POB=" & UserInfo.tablaTerritorio & ".POB," & _
                                                                    "POB1=" & UserInfo.tablaTerritorio & ".POB1," & _
                                                                    "POB2=" & UserInfo.tablaTerritorio & ".POB2," & _
                                                                    "POB3=" & UserInfo.tablaTerritorio & ".POB3," & _
                                                                    "POB4=" & UserInfo.tablaTerritorio & ".POB4," & _
                                                                    "POB5=" & UserInfo.tablaTerritorio & ".POB5 " & _
                                                                    " from " & UserInfo.tablaTerritorio & " where " & _
                                                                    " #tempT.idprov=" & UserInfo.tablaTerritorio & ".idprov and " & _
                                                                    " #tempT.nmuni =" & UserInfo.tablaTerritorio & ".nmuni " & _
                                                                " and  #tempT.cpost=" & UserInfo.tablaTerritorio & ".cpost "
                        End If
                    End If
                Else
                    ' This is the grouped case without network data, using the same municipality
                    ' and postcode test as the detailed branch. Neither path below appends a
                    ' population UPDATE, and their select lists have no HABITAT or POB columns.
                    If VarTerritorio.Var_Municipio = "" AndAlso VarTerritorio.Var_Cp = "" AndAlso Not VarCubo.VarCuboF.Contains("'Municipio'") AndAlso Not VarCubo.VarCuboH.Contains("'Municipio'") AndAlso Not VarCubo.VarCuboM.Contains("'Municipio'") AndAlso Not VarCubo.VarCuboV.Contains("'Municipio'") AndAlso Not VarCubo.VarCuboF.Contains("'Cp'") AndAlso Not VarCubo.VarCuboH.Contains("'Cp'") AndAlso Not VarCubo.VarCuboM.Contains("'Cp'") AndAlso Not VarCubo.VarCuboV.Contains("'Cp'") Then
                        ' Province level: the grouping expression follows the province columns,
                        ' before INTO.
                        SelectT = "Select IdProv,Provincia as nprov" & CadenaGrupoT & " "
                        SelectT &= " into #tempT "
                        SelectT &= "from administracionOnline.dbo.ProvinciasDefaultOnline terr "
                    Else
                        ' Municipality level: NMUNI and CPOST are added only when SelectM refers
                        ' to them.
                        SelectT = "Select p.IdProv,p.Provincia as nprov"
                        If SelectM.Contains("nmuni") OrElse SelectM.Contains("cpost") Then
                            SelectT = SelectT & ",terr.NMUNI,CPOST"
                        End If
                        SelectT = SelectT & CadenaGrupoT & " "
                        SelectT &= " into #tempT "
                        ' The territory table is joined to usrProvinciasOnline with the same user
                        ' scoping as in the detailed population case.
                        SelectT &= "from " & UserInfo.tablaTerritorio & " terr, administracionOnline.dbo.usrProvinciasOnline p "
                        SelectT &= "where terr.idprov = p.idprov "
                        SelectT &= "and IdUser='" & UserInfo.IdUser.Replace("'", "''") & "' "
                        SelectT &= "and PassUser='" & UserInfo.PassUser.Replace("'", "''") & "' "
                        SelectT &= "and Product='" & UserInfo.Product & "' "
                        SelectT &= "and BbDd='" & UserInfo.DataBase & "' "
                    End If


                End If
            End If
        End If
    End Sub
End Module
