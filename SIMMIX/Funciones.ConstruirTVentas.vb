Option Strict Off
Option Explicit On
Imports DevExpress.Utils
Imports DevExpress.XtraCharts
Imports DevExpress.XtraPivotGrid
Imports System.Data.SqlClient

Partial Module Funciones


    ''' <summary>
    ''' Builds the SQL text that loads territory rows into the temporary table #tempT and returns it
    ''' through the four ByRef strings; nothing is executed here. It does work only when
    ''' is_Geografia() or hayFiltroGeografia() returns True, and otherwise all four come back empty.
    ''' In every branch the complete statement ends up in SelectT, so a caller can run SelectT
    ''' alone. FromT and WhereT keep their pieces only in the network branches, and GroupT is never
    ''' set to anything but the empty string.
    ''' </summary>
    Private Sub ConstruirTVentas(ByRef SelectT As String, ByRef FromT As String, ByRef WhereT As String, ByRef GroupT As String)
        'Ejemplo de consulta multimarca.
        '------------------------------------------
        '--Contruimos la tabla territorio completa
        Dim GroupByT As String

        ' The parameters are ByRef, so they are cleared first. Without this, text a caller passed
        ' in would come back unchanged on the paths that do not assign them.
        SelectT = ""
        FromT = ""
        WhereT = ""
        GroupT = ""

        'Primero una tabla temporal con los datos geograficas.
        If is_Geografia() OrElse hayFiltroGeografia() Then
            ' The detailed branch runs when no territory grouping is chosen, or when one is chosen
            ' and desgloseProvincial is 2. Any other non-empty agrTerritorio falls to the Else
            ' branch, which adds the ConstruirAgrupado() text to the select list.
            If agrTerritorio = "" OrElse (agrTerritorio <> "" AndAlso UserInfo.desgloseProvincial = 2) Then
                'Construimos el join con el territorio adecuado

                'Si estamos en alguna Red 
                'completa Select NO agrupa: Las ventas no estan desglosadas una linea por cada punto de venta.
                If UserInfo.idRed <> "0" AndAlso ContieneDatosRed() Then
                    'Cuando se filtra por datos comerciales
                    SelectT = "Select distinct region.nombre as rnombre,zona.nombre as znombre,concesion.nombre as cnombre,concesion.codconcesion,puntos.NOMBRE as pnombre,puntos.codpv,provincia.idprov,provincia.provincia as nprov,red.nmuni,red.cpost,((SPLIT*1.0)/100) as split "

                    ' Reached when idRed is not "0" and ContieneDatosRed() is True. FromT begins
                    ' with the INTO clause so that, appended after the column list in SelectT, it
                    ' yields "Select distinct ... into #tempT FROM ...".
                    FromT = " into #tempT "
                    ' Each of the five opening parentheses closes after one join, the last one at
                    ' the next line. Every join repeats the EMPRESA = UserInfo.Red and ID_RED =
                    ' idRed restriction, so only rows of the current network match. IdUser and
                    ' PassUser have single quotes doubled so they stay inside their literals. The
                    ' provincia join also ties rows to the current user's Bbdd and Product.
                    FromT = FromT & "FROM (((((idr_idp_redes_7 idr_idp INNER JOIN region_redes_7 region ON idr_idp.IDREGION = region.IDREGION  AND idr_idp.EMPRESA = region.EMPRESA AND idr_idp.EMPRESA='" & UserInfo.Red & "' AND idr_idp.ID_RED=" & UserInfo.idRed & "  AND idr_idp.ID_RED = region.ID_RED) INNER JOIN  administracionOnline.dbo.usrProvinciasOnline as provincia ON idr_idp.IDPROV = provincia.IDPROV  AND provincia.IdUser='" & Replace(UserInfo.IdUser, "'", "''") & "' and provincia.PassUser='" & Replace(UserInfo.PassUser, "'", "''") & "'  AND provincia.Bbdd='" & UserInfo.DataBase & "' AND provincia.Product='" & UserInfo.Product & "' AND idr_idp.EMPRESA='" & UserInfo.Red & "' AND idr_idp.ID_RED=" & UserInfo.idRed & ")  INNER JOIN red_redes_7 red ON provincia.IDPROV = red.IDPROV  AND red.EMPRESA='" & UserInfo.Red & "' AND red.ID_RED=" & UserInfo.idRed & ") INNER JOIN  zona_redes_7 zona ON red.IDZONA = zona.IDZONA  AND red.EMPRESA = zona.EMPRESA AND red.ID_RED = zona.ID_RED  AND red.EMPRESA='" & UserInfo.Red & "' AND red.ID_RED=" & UserInfo.idRed & ") INNER JOIN concesion_redes_7 concesion ON red.IDCONCESION = concesion.IDCONCESION  AND zona.IDZONA = concesion.IDZONA AND zona.EMPRESA = concesion.EMPRESA  AND zona.EMPRESA='" & UserInfo.Red & "' AND zona.ID_RED=" & UserInfo.idRed & " AND zona.ID_RED=concesion.ID_RED "
                    ' This parenthesis closes the fifth one opened after FROM, so the
                    ' point-of-sale join applies to the whole nested
                    ' region-province-network-zone-concession result.
                    FromT = FromT & ") INNER JOIN puntosventa_redes_7 puntos "
                    FromT = FromT & "ON red.IDCONCESION = puntos.IDCONCESION "
                    FromT = FromT & "AND red.IDZONA = puntos.IDZONA "
                    FromT = FromT & "AND red.EMPRESA = puntos.EMPRESA "
                    FromT = FromT & "AND red.EMPRESA = '" & UserInfo.Red & "' "
                    FromT = FromT & "AND red.ID_RED = " & UserInfo.idRed & " "
                    FromT = FromT & "AND red.ID_RED = puntos.ID_RED "
                    FromT = FromT & "and red.IDPV = puntos.IDPV "

                    'Condiciones geograficas
                    FromT = FromT & " WHERE " & If(VarTerritorio.Var_Region <> "", "region.IDREGION in (" & VarTerritorio.Var_Region & ") AND ", "")
                    ' In this branch the region filter is written straight into FromT after WHERE,
                    ' ending in "AND ", and does not check agrTerritorio. Every other filter
                    ' collects in WhereT, and the trimming step below depends on that split.
                    WhereT = ""


                    ' A filter is added only when its list is non-empty and the territory grouping
                    ' is not that same level, so the level being grouped on is not restricted.
                    ' Every clause ends in " and", which lets clauses chain in any combination
                    ' before the final trim.
                    If VarTerritorio.Var_AManager <> "" AndAlso agrTerritorio <> "anombre" Then
                        WhereT = WhereT & " arma.idarma in (" & VarTerritorio.Var_AManager & ") and"
                        WhereT = WhereT & " arma.EMPRESA in ('" & UserInfo.Red & "') and"
                        WhereT = WhereT & " arma.ID_RED in (" & UserInfo.idRed & ") and"
                    End If
                    ' Zone, concession, point-of-sale, municipality and postal-code filters each
                    ' add their id list plus the same EMPRESA and ID_RED pair for their own alias.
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
                    ' The province filter adds only the idprov list. The provincia rows are
                    ' already tied to the user, database and product by the join above.
                    If VarTerritorio.Var_Provincia <> "" AndAlso agrTerritorio <> "nprov" Then
                        WhereT = WhereT & " provincia.idprov in (" & VarTerritorio.Var_Provincia & ") and"
                    End If

                    If agrTerritorio = "" AndAlso (VarTerritorio.Var_Provincia = "" And is_Geografia()) Then
                        If VarTerritorio.Var_Provincia <> "" Then
                            VarTerritorio.Var_Provincia = Microsoft.VisualBasic.Left(VarTerritorio.Var_Provincia, Len(VarTerritorio.Var_Provincia) - 1)
                            WhereT = WhereT & VarConsultas.WhereT & " provincia.idprov in (" & VarTerritorio.Var_Provincia & ") and"
                        End If
                    End If

                    ' Municipality and postal-code filters run against the red table, whose nmuni
                    ' and cpost columns are also returned by the select list.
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
                    ' Option Strict Off lets the Integer from Len act as a condition. Any non-zero
                    ' length means at least one clause was added.
                    If Len(WhereT) Then
                        ' Drops the trailing " and" (4 characters). For example, " zona.idzona in
                        ' (3,5) and zona.EMPRESA in ('X') and" becomes " zona.idzona in (3,5) and
                        ' zona.EMPRESA in ('X')".
                        WhereT = Microsoft.VisualBasic.Left(WhereT, Len(WhereT) - 4)
                    Else
                        ' With no WhereT clauses, the dangling tail of FromT has to go. If FromT
                        ' still ends in " WHERE " (7 characters), removing 6 leaves one trailing
                        ' space. Otherwise it ends in the region filter's "AND ", and removing 4
                        ' leaves "region.IDREGION in (...) ". When WhereT is non-empty and a
                        ' region filter exists, that "AND " joins the two parts instead.
                        FromT = Microsoft.VisualBasic.Left(FromT, Len(FromT) - If(FromT.EndsWith(" WHERE "), 6, 4))
                    End If
                    ' SelectT now holds the whole statement in order: columns, INTO, FROM with
                    ' joins and WHERE, then the filters. GroupT is still empty at this point.
                    SelectT = SelectT & FromT & WhereT & GroupT
                Else
                    ' When no municipality or postal-code filter is set and no cube layout string
                    ' contains 'Municipio' or 'Cp', provinces alone are enough and the default
                    ' province table is read. Otherwise the user's territory table is joined so
                    ' that NMUNI and CPOST are available.
                    If VarTerritorio.Var_Municipio = "" AndAlso VarTerritorio.Var_Cp = "" AndAlso VarCubo.VarCuboF IsNot Nothing AndAlso VarCubo.VarCuboH IsNot Nothing AndAlso VarCubo.VarCuboV IsNot Nothing AndAlso Not VarCubo.VarCuboF.Contains("'Municipio'") AndAlso Not VarCubo.VarCuboH.Contains("'Municipio'") AndAlso Not VarCubo.VarCuboM.Contains("'Municipio'") AndAlso Not VarCubo.VarCuboV.Contains("'Municipio'") AndAlso Not VarCubo.VarCuboF.Contains("'Cp'") AndAlso Not VarCubo.VarCuboH.Contains("'Cp'") AndAlso Not VarCubo.VarCuboM.Contains("'Cp'") AndAlso Not VarCubo.VarCuboV.Contains("'Cp'") Then
                        'Si estamos en alguna Red 
                        'completa Select NO agrupa: Las ventas no estan desglosadas una linea por cada punto de venta.

                        '---NO Regionalizadas-------------------
                        SelectT = "Select IdProv,Provincia as nprov "
                        ' INTO has to sit between the column list and FROM for SQL Server to
                        ' create #tempT from the result.
                        SelectT = SelectT & "into #tempT "
                        SelectT = SelectT & "from administracionOnline.dbo.ProvinciasDefaultOnline terr "
                    Else
                        'Si estamos en alguna Red 
                        'completa Select NO agrupa: Las ventas no estan desglosadas una linea por cada punto de venta.

                        '---NO Regionalizadas-------------------
                        SelectT = "Select p.IdProv,p.Provincia as nprov"
                        ' The municipality and postal-code columns are selected only when SelectM
                        ' contains nmuni or cpost. Otherwise #tempT carries just the province id
                        ' and name.
                        If SelectM.Contains("nmuni") OrElse SelectM.Contains("cpost") Then
                            SelectT = SelectT & ",terr.NMUNI,CPOST "
                        End If
                        SelectT = SelectT & " into #tempT "
                        ' This is an implicit comma join, narrowed by the WHERE below to equal
                        ' idprov values and the current user's province rows. FromT and WhereT
                        ' stay empty on this path, so the statement lives entirely in SelectT.
                        SelectT = SelectT & "from " & UserInfo.tablaTerritorio & " terr, administracionOnline.dbo.usrProvinciasOnline p "
                        SelectT = SelectT & "where terr.idprov = p.idprov "
                        SelectT = SelectT & "and IdUser='" & Replace(UserInfo.IdUser, "'", "''") & "' "
                        SelectT = SelectT & "and PassUser='" & Replace(UserInfo.PassUser, "'", "''") & "' "
                        SelectT = SelectT & "and Product='" & UserInfo.Product & "' "
                        SelectT = SelectT & "and BbDd='" & UserInfo.DataBase & "' "
                    End If
                End If
            Else
                'Contruimos la tabla territorio completa
                GroupByT = ConstruirAgrupado()
                'Si estamos en alguna Red 
                'completa Select NO agrupa: Las ventas no estan desglosadas una linea por cada punto de venta.
                If UserInfo.idRed <> "0" AndAlso ContieneDatosRed() Then
                    ' Grouped variant of the network query, with the same columns and joins as the
                    ' detailed branch. The difference is that GroupByT from ConstruirAgrupado() is
                    ' spliced between this column list and the INTO clause when the parts are
                    ' joined at the end.
                    SelectT = "Select distinct region.nombre as rnombre,zona.nombre as znombre,concesion.nombre as cnombre,concesion.codconcesion,puntos.NOMBRE as pnombre,puntos.codpv,provincia.idprov,provincia.provincia as nprov,red.nmuni,red.cpost,((SPLIT*1.0)/100) as split "

                    ' Same INTO-first layout as the detailed branch, so FromT can be appended
                    ' after the column text.
                    FromT = " into #tempT "
                    FromT = FromT & "FROM (((((idr_idp_redes_7 idr_idp INNER JOIN region_redes_7 region ON idr_idp.IDREGION = region.IDREGION  AND idr_idp.EMPRESA = region.EMPRESA AND idr_idp.EMPRESA='" & UserInfo.Red & "' AND idr_idp.ID_RED=" & UserInfo.idRed & "  AND idr_idp.ID_RED = region.ID_RED) INNER JOIN  administracionOnline.dbo.usrProvinciasOnline as provincia ON idr_idp.IDPROV = provincia.IDPROV  AND provincia.IdUser='" & Replace(UserInfo.IdUser, "'", "''") & "' and provincia.PassUser='" & Replace(UserInfo.PassUser, "'", "''") & "'  AND provincia.Bbdd='" & UserInfo.DataBase & "' AND provincia.Product='" & UserInfo.Product & "' AND idr_idp.EMPRESA='" & UserInfo.Red & "' AND idr_idp.ID_RED=" & UserInfo.idRed & ")  INNER JOIN red_redes_7 red ON provincia.IDPROV = red.IDPROV  AND red.EMPRESA='" & UserInfo.Red & "' AND red.ID_RED=" & UserInfo.idRed & ") INNER JOIN  zona_redes_7 zona ON red.IDZONA = zona.IDZONA  AND red.EMPRESA = zona.EMPRESA AND red.ID_RED = zona.ID_RED  AND red.EMPRESA='" & UserInfo.Red & "' AND red.ID_RED=" & UserInfo.idRed & ") INNER JOIN concesion_redes_7 concesion ON red.IDCONCESION = concesion.IDCONCESION  AND zona.IDZONA = concesion.IDZONA AND zona.EMPRESA = concesion.EMPRESA  AND zona.EMPRESA='" & UserInfo.Red & "' AND zona.ID_RED=" & UserInfo.idRed & " AND zona.ID_RED=concesion.ID_RED "

                    FromT = FromT & ") INNER JOIN puntosventa_redes_7 puntos "
                    FromT = FromT & "ON red.IDCONCESION = puntos.IDCONCESION "
                    FromT = FromT & "AND red.IDZONA = puntos.IDZONA "
                    FromT = FromT & "AND red.EMPRESA = puntos.EMPRESA "
                    FromT = FromT & "AND red.EMPRESA = '" & UserInfo.Red & "' "
                    FromT = FromT & "AND red.ID_RED = " & UserInfo.idRed & " "
                    FromT = FromT & "AND red.ID_RED = puntos.ID_RED "
                    FromT = FromT & "and red.IDPV = puntos.IDPV "

                    'Condiciones geograficas
                    FromT = FromT & " WHERE "
                    WhereT = ""

                    ' Unlike the detailed branch, the region filter here goes into WhereT and is
                    ' skipped when grouping by rnombre. As a result, FromT always ends in " WHERE
                    ' " on this path.
                    If VarTerritorio.Var_Region <> "" AndAlso agrTerritorio <> "rnombre" Then
                        WhereT = WhereT & " region.IDREGION in (" & VarTerritorio.Var_Region & ") and"
                    End If
                    If VarTerritorio.Var_AManager <> "" AndAlso agrTerritorio <> "anombre" Then
                        WhereT = WhereT & " arma.idzona in (" & VarTerritorio.Var_AManager & ") and"
                        WhereT = WhereT & " arma.EMPRESA in ('" & UserInfo.Red & "') and"
                        WhereT = WhereT & " arma.ID_RED in (" & UserInfo.idRed & ") and"
                    End If
                    If VarTerritorio.Var_Zona <> "" AndAlso agrTerritorio <> "znombre" Then
                        WhereT = WhereT & " zona.idzona in (" & VarTerritorio.Var_Zona & ") and"
                        WhereT = WhereT & " zona.EMPRESA in ('" & UserInfo.Red & "') and"
                        WhereT = WhereT & " zona.ID_RED in (" & UserInfo.idRed & ") and"
                    End If
                    ' Each filter repeats its own EMPRESA and ID_RED pair, so the restriction to
                    ' the current network holds whichever combination of filters is present.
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
                            VarTerritorio.Var_Provincia = Microsoft.VisualBasic.Left(VarTerritorio.Var_Provincia, Len(VarTerritorio.Var_Provincia) - 1)
                            WhereT = WhereT & VarConsultas.WhereT & " provincia.idprov in (" & VarTerritorio.Var_Provincia & ") and"
                        End If
                    End If

                    ' Municipality and postal-code filters again target the red table columns
                    ' nmuni and cpost and are skipped when grouping on that same level.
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
                    ' Same trimming of the trailing " and" as in the detailed branch.
                    If Len(WhereT) Then
                        WhereT = Microsoft.VisualBasic.Left(WhereT, Len(WhereT) - 4)
                    Else
                        ' FromT can only end in " WHERE " here, so removing 6 of its 7 characters
                        ' leaves a single trailing space before the statement ends.
                        FromT = Microsoft.VisualBasic.Left(FromT, Len(FromT) - 6)
                    End If
                    ' The parts are joined as column list, GroupByT, then INTO and FROM, then
                    ' filters. Whatever GroupByT holds therefore becomes part of the select list,
                    ' right before INTO.
                    SelectT = SelectT & GroupByT & FromT & WhereT
                Else
                    ' Same choice between the default province table and the user's territory
                    ' table as in the detailed branch, with GroupByT added to each select list.
                    If VarTerritorio.Var_Municipio = "" AndAlso VarTerritorio.Var_Cp = "" AndAlso Not VarCubo.VarCuboF.Contains("'Municipio'") AndAlso Not VarCubo.VarCuboH.Contains("'Municipio'") AndAlso Not VarCubo.VarCuboM.Contains("'Municipio'") AndAlso Not VarCubo.VarCuboV.Contains("'Municipio'") AndAlso Not VarCubo.VarCuboF.Contains("'Cp'") AndAlso Not VarCubo.VarCuboH.Contains("'Cp'") AndAlso Not VarCubo.VarCuboM.Contains("'Cp'") AndAlso Not VarCubo.VarCuboV.Contains("'Cp'") Then
                        '---NO Regionalizadas-------------------
                        SelectT = "Select IdProv,Provincia as nprov" & GroupByT & " "
                        SelectT = SelectT & " into #tempT "
                        SelectT = SelectT & "from administracionOnline.dbo.ProvinciasDefaultOnline terr "
                    Else
                        'Si estamos en alguna Red 
                        'completa Select NO agrupa: Las ventas no estan desglosadas una linea por cada punto de venta.

                        '---NO Regionalizadas-------------------
                        SelectT = "Select p.IdProv,p.Provincia as nprov"
                        ' As in the detailed branch, NMUNI and CPOST are added only when SelectM
                        ' mentions nmuni or cpost. They come before GroupByT, which keeps GroupByT
                        ' last in the column list.
                        If SelectM.Contains("nmuni") OrElse SelectM.Contains("cpost") Then
                            SelectT = SelectT & ",terr.NMUNI,CPOST"
                        End If
                        SelectT = SelectT & GroupByT & " "
                        SelectT = SelectT & " into #tempT "
                        ' FromT and WhereT stay empty on this path too, so the full statement is
                        ' in SelectT.
                        SelectT = SelectT & "from " & UserInfo.tablaTerritorio & " terr, administracionOnline.dbo.usrProvinciasOnline p "
                        SelectT = SelectT & "where terr.idprov = p.idprov "
                        SelectT = SelectT & "and IdUser='" & Replace(UserInfo.IdUser, "'", "''") & "' "
                        SelectT = SelectT & "and PassUser='" & Replace(UserInfo.PassUser, "'", "''") & "' "
                        SelectT = SelectT & "and Product='" & UserInfo.Product & "' "
                        SelectT = SelectT & "and BbDd='" & UserInfo.DataBase & "' "
                    End If
                End If
            End If

        End If

    End Sub

End Module
