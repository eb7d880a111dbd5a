Imports DevExpress.XtraEditors
Imports System.Runtime.InteropServices
Imports PELRAVEL_Base

Partial Public Class frmSeleccion_new
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Skips the whole reload while cargando is set. Otherwise it loads licences and markets first,
    ''' so Dev_LstMercado is already filled when it is passed to RellenarListasProducto. The final
    ''' DesmarcarListasDesdeSegmento(True) call therefore runs after every list has been refilled.
    ''' </summary>
    Private Sub CargarSegmentacion()

        If cargando Then Exit Sub

        CargarLicencias()
        CargarMercados()
        RellenarListasProducto("Dev_LstMercado", Dev_LstMercado, False)
        DesmarcarListasDesdeSegmento(True)
    End Sub
    ''' <summary>
    ''' Fills Dev_LstRegiones using two queries. The first finds the widest IDREGION for the company
    ''' and network. The second lists every region with its ID left-padded with zeros to that width.
    ''' It then clears the selection in each list below region and refreshes the area manager and
    ''' province lists.
    ''' </summary>
    Private Sub CargarRegiones()

        ' MAX over an aggregate always returns exactly one row, so Rows(0) can be read below
        ' without checking the row count; it only holds NULL when the company and network have no
        ' regions.
        Dim cadena = _
            String.Format("SELECT max(len(IDREGION)) FROM region_redes_7 REGION WHERE REGION.EMPRESA='{0}' AND REGION.ID_RED={1} ",
                          UserInfo.Red, UserInfo.idRed)

        ' The list is cleared before querying so that a reload replaces the old items instead of
        ' appending to them.
        Dev_LstRegiones.Items.Clear()

        ' Width 2 stays in effect when MAX returned NULL.
        Dim tamano = 2
        Dim myds = New DataSet
        myds = WebDs.MyReader(cadena, True, "YOUR_WEBDS_PASSWORD", "Table", UserInfo.DataBase)
        If myds.Tables("Table").Rows(0).IsNull(0) = False Then
            tamano = CInt(myds.Tables("Table").Rows(0)(0))
            ' A maximum length of 1 is widened to 2, so single-digit regions still show two
            ' digits; for example, ID 5 becomes "05".
            If tamano = 1 Then
                tamano = 2
            End If
        End If
        Dim Formato = ""
        ' Formato is tamano zeros. The SQL prefixes the ID with it and RIGHT keeps the last tamano
        ' characters; for example, tamano 3 and IDREGION 7 give '000'+'7' = '0007', which becomes
        ' '007'.
        For Counter As Integer = 0 To tamano - 1
            Formato += "0"
        Next
        cadena = _
            String.Format("SELECT RIGHT('{0}'+cast(IDREGION AS varchar),{1}),NOMBRE FROM region_redes_7 REGION " & _
                          " WHERE REGION.EMPRESA='{2}' " & _
                           " AND REGION.ID_RED={3} " & _
                          "ORDER BY IDREGION", Formato, tamano, UserInfo.Red, UserInfo.idRed)
        myds.Tables.Clear()
        myds = WebDs.MyReader(cadena, True, "YOUR_WEBDS_PASSWORD", "Table", UserInfo.DataBase)
        If myds.Tables("Table").Rows.Count > 0 Then
            For Counter As Integer = 0 To myds.Tables("Table").Rows.Count - 1
                ' Each item is the padded ID, " | ", then the name, for example "07 | <name>", so
                ' IDs line up and sort as text.
                Dev_LstRegiones.Items.Add($"{myds.Tables("Table").Rows(Counter)(0)} | {myds.Tables("Table").Rows(Counter)(1)}")
            Next
        End If

        ' The selections under region are dropped before ComprobarSelectores runs and before the
        ' area manager and province lists are refilled, so no choice made under the previous
        ' regions survives into them.
        DeseleccionarCombo(Dev_LstAM)
        DeseleccionarCombo(Dev_LstZonas)
        DeseleccionarCombo(Dev_LstConcesiones)
        DeseleccionarCombo(Dev_LstPtosVenta)
        DeseleccionarCombo(Dev_LstProvincia)
        DeseleccionarCombo(Dev_LstMunicipio)
        DeseleccionarCombo(Dev_LstCP)
        ComprobarSelectores()
        RellenarAreasManager()
        RellenarProvincias()

    End Sub
    ''' <summary>
    ''' Lists every zone of the company and network with padded IDs, using the same two-step
    ''' width-then-list pattern as CargarRegiones, and leaves no zone selected.
    ''' </summary>
    Private Sub CargarZonas()
        ' The width query filters only by EMPRESA, so tamano is the widest zone ID across all
        ' networks of the company, while the listing below also filters by ID_RED.
        Dim cadena = $"SELECT max(len(IDZONA)) FROM zona_redes_7 ZONA WHERE ZONA.EMPRESA='{UserInfo.Red}'"

        Dev_LstZonas.Items.Clear()

        ' A NULL maximum means the company has no zones, so the listing query, which filters the
        ' same company, returns no rows and the zero width never reaches the output.
        Dim tamano = 0
        Dim myds = New DataSet
        myds = WebDs.MyReader(cadena, True, "YOUR_WEBDS_PASSWORD", "Table", UserInfo.DataBase)
        If myds.Tables("Table").Rows(0).IsNull(0) = False Then
            tamano = CInt(myds.Tables("Table").Rows(0)(0))
        End If

        Dim Formato = ""
        For Counter As Integer = 0 To tamano - 1
            Formato += "0"
        Next
        cadena =
            String.Format(
                "SELECT RIGHT('{0}'+cast(IDZONA AS varchar),{1}),NOMBRE FROM zona_redes_7 ZONA " &
                " WHERE ZONA.EMPRESA='{2}'and zona.ID_RED={3} ORDER BY IDZONA", Formato, tamano, UserInfo.Red,
                UserInfo.idRed)

        myds.Tables.Clear()
        myds = WebDs.MyReader(cadena, True, "YOUR_WEBDS_PASSWORD", "Table", UserInfo.DataBase)
        If myds.Tables("Table").Rows.Count > 0 Then
            For Counter As Integer = 0 To myds.Tables("Table").Rows.Count - 1
                Dev_LstZonas.Items.Add($"{myds.Tables("Table").Rows(Counter)(0)} | {myds.Tables("Table").Rows(Counter)(1)}")
            Next
        End If

        ' Every item is explicitly unselected, so the user starts with no zone chosen.
        For counter As Integer = 0 To Dev_LstZonas.ItemCount - 1
            Dev_LstZonas.SetSelected(counter, False)
        Next
    End Sub
    ''' <summary>
    ''' Lists the zones reachable from the selected regions and area managers. It goes from the
    ''' region-to-province mapping (idr_idp), through the network rows (red) for those provinces, to
    ''' the zone table for names. Zones, concessions and provinces are emptied first.
    ''' </summary>
    Private Sub RellenarZonas()
        ' The padding width comes from IDZONA in red_redes_7 for this network, not from the zone
        ' table itself.
        Dim cadena =
               $"SELECT max(len(IDZONA)) FROM red_redes_7 RED WHERE ID_RED={UserInfo.idRed} "
        Dev_LstZonas.Items.Clear()
        Dev_LstConcesiones.Items.Clear()
        Dev_LstProvincia.Items.Clear()
        ' With no region selected the method stops after clearing, so the zone, concession and
        ' province lists stay empty.
        If VarTerritorio.Var_Region = "" Then Return

        Dim tamano = 0
        Dim myds = New DataSet
        myds = WebDs.MyReader(cadena, True, "YOUR_WEBDS_PASSWORD", "Table", UserInfo.DataBase)
        If myds.Tables("Table").Rows(0).IsNull(0) = False Then
            tamano = CInt(myds.Tables("Table").Rows(0)(0))
        End If

        Dim Formato = ""
        For Counter As Integer = 0 To tamano - 1
            Formato += "0"
        Next

        ' DISTINCT is needed because many network rows share one zone. Var_Region and Var_AManager
        ' are inserted verbatim inside IN (...), so each must already hold a comma-separated list
        ' of at least one ID when this runs.
        cadena =
            $"SELECT distinct RIGHT('{Formato}'+cast(ZONA.IDZONA AS varchar),{tamano}) AS IDZONA, zona.NOMBRE FROM idr_idp_redes_7 idr_idp " &
            $"INNER JOIN (red_redes_7 red INNER JOIN zona_redes_7 zona ON red.IDARMA = zona.IDARMA " &
            $"AND red.IDZONA = zona.IDZONA AND red.ID_RED=zona.ID_RED And RED.ID_RED={UserInfo.idRed} and red.ID_RED=zona.ID_RED) ON " &
            $" idr_idp.IDPROV = red.IDPROV WHERE idr_idp.IDREGION in({VarTerritorio.Var_Region}) " &
            $" AND red.EMPRESA='{UserInfo.Red}' and RED.ID_RED={UserInfo.idRed} and RED.IDARMA in ({VarTerritorio.Var_AManager}) " &
            "AND idr_idp.EMPRESA = red.EMPRESA  AND idr_idp.ID_RED = red.ID_RED ORDER BY IDZONA"

        myds.Tables.Clear()
        myds = WebDs.MyReader(cadena, True, "YOUR_WEBDS_PASSWORD", "Table", UserInfo.DataBase)
        If myds.Tables("Table").Rows.Count > 0 Then
            For Counter = 0 To myds.Tables("Table").Rows.Count - 1
                Dev_LstZonas.Items.Add($"{myds.Tables("Table").Rows(Counter)(0)} | {myds.Tables("Table").Rows(Counter)(1)}")
            Next
        End If

        ' The freshly filled zone list starts with nothing selected.
        For counter As Integer = 0 To Dev_LstZonas.ItemCount - 1
            Dev_LstZonas.SetSelected(counter, False)
        Next
    End Sub
    ''' <summary>
    ''' Lists the concessions of the selected zones and area managers, restricted to the selected
    ''' regions' provinces when a region is chosen. Items show the padded concession ID and the
    ''' name.
    ''' </summary>
    Private Sub RellenarConcesiones()
        Dim cadena As String = $"SELECT max(len(IDCONCESION)) FROM red_redes_7 RED WHERE ID_RED={UserInfo.idRed} "
        Dev_LstConcesiones.Items.Clear()
        ' Width 3 is used when the network has no concession IDs and MAX returns NULL.
        Dim tamano = 3
        Dim myds = New DataSet
        myds = WebDs.MyReader(cadena, True, "YOUR_WEBDS_PASSWORD", "Table", UserInfo.DataBase)
        If myds.Tables("Table").Rows(0).IsNull(0) = False Then
            tamano = CInt(myds.Tables("Table").Rows(0)(0))
        End If
        Dim Formato = ""
        'rellenar el ID de la concesion
        For Counter As Integer = 0 To tamano - 1
            Formato += "0"
        Next
        ' This is the query used when no region is selected. concesion.IDZONA is in the select
        ' list because SQL Server requires ORDER BY columns to appear in the select list of a
        ' SELECT DISTINCT. Var_Zona and Var_AManager must be non-empty lists here.
        cadena = $"SELECT distinct RIGHT('{Formato}'+cast(concesion.IDCONCESION AS varchar),{tamano}) AS IDCONCESION, concesion.NOMBRE,concesion.IDZONA FROM idr_idp_redes_7 idr_idp " &
            " INNER JOIN (red_redes_7 red INNER JOIN concesion_redes_7 concesion ON red.IDARMA = concesion.IDARMA " &
            " and red.IDZONA = concesion.IDZONA " &
            $" and RED.ID_RED={UserInfo.idRed} and red.ID_RED=concesion.ID_RED " &
            " AND red.IDCONCESION = concesion.IDCONCESION) ON " &
            $" idr_idp.IDPROV = red.IDPROV WHERE concesion.IDZONA in({VarTerritorio.Var_Zona}) " &
            $" AND red.EMPRESA='{UserInfo.Red}' AND red.ID_RED={UserInfo.idRed} AND red.IDARMA in ({VarTerritorio.Var_AManager}) AND idr_idp.EMPRESA = red.EMPRESA AND idr_idp.ID_RED = red.ID_RED " &
            " ORDER BY concesion.IDZONA,IDCONCESION"

        ' When regions are selected, the query is replaced by the same one with an added
        ' idr_idp.IDREGION IN filter, so only concessions whose network rows sit in provinces of
        ' those regions remain.
        If VarTerritorio.Var_Region <> "" Then
            cadena = $"SELECT distinct RIGHT('{Formato}'+cast(concesion.IDCONCESION AS varchar),{tamano}) AS IDCONCESION, concesion.NOMBRE,concesion.IDZONA FROM idr_idp_redes_7 idr_idp " &
                " INNER JOIN (red_redes_7 red INNER JOIN concesion_redes_7 concesion ON red.IDARMA = concesion.IDARMA " &
                " and red.IDZONA = concesion.IDZONA " &
                $" and RED.ID_RED={UserInfo.idRed} and red.ID_RED=concesion.ID_RED " &
                " AND red.IDCONCESION = concesion.IDCONCESION) ON " &
                $" idr_idp.IDPROV = red.IDPROV WHERE idr_idp.IDREGION in({VarTerritorio.Var_Region}) " &
                $" AND concesion.idzona in({VarTerritorio.Var_Zona}) " &
                $" AND red.EMPRESA='{UserInfo.Red}' and RED.ID_RED={UserInfo.idRed} AND red.IDARMA in ({VarTerritorio.Var_AManager}) " &
                "AND idr_idp.EMPRESA = red.EMPRESA AND idr_idp.ID_RED = red.ID_RED " &
                "ORDER BY concesion.IDZONA,IDCONCESION;"
        End If

        myds.Tables.Clear()
        myds = WebDs.MyReader(cadena, True, "YOUR_WEBDS_PASSWORD", "Table", UserInfo.DataBase)
        If myds.Tables("Table").Rows.Count > 0 Then
            For Counter = 0 To myds.Tables("Table").Rows.Count - 1
                Dev_LstConcesiones.Items.Add($"{myds.Tables("Table").Rows(Counter)(0)} | {myds.Tables("Table").Rows(Counter)(1)}")
            Next
        End If

        ' All concessions start unselected after each refill.
        For counter As Integer = 0 To Dev_LstConcesiones.ItemCount - 1
            Dev_LstConcesiones.SetSelected(counter, False)
        Next

    End Sub
    ''' <summary>
    ''' Lists points of sale with padded IDs. The query is built incrementally: each territory level
    ''' adds its IN filter only when its variable is non-empty, so an empty level places no
    ''' restriction on the result.
    ''' </summary>
    Private Sub RellenarPuntosVenta()
        Dim cadena As String = $"SELECT max(len(IDPV)) FROM red_redes_7 RED WHERE ID_RED={UserInfo.idRed} "

        Dev_LstPtosVenta.Items.Clear()

        ' Width 3 is the fallback when the network has no IDPV values.
        Dim tamano = 3
        Dim myds = New DataSet
        myds = WebDs.MyReader(cadena, True, "YOUR_WEBDS_PASSWORD", "Table", UserInfo.DataBase)
        If myds.Tables("Table").Rows(0).IsNull(0) = False Then
            tamano = CInt(myds.Tables("Table").Rows(0)(0))
        End If

        Dim Formato = ""
        For Counter As Integer = 0 To tamano - 1
            Formato += "0"
        Next

        ' puntos.IDZONA is selected only because SELECT DISTINCT with ORDER BY puntos.IDZONA needs
        ' it in the select list; only the first two columns are shown in the list.
        cadena = $"SELECT DISTINCT RIGHT('{Formato}' + Cast(puntos.IDpv AS VARCHAR),{tamano}) AS IDPV,puntos.NOMBRE,puntos.IDZONA "
        ' The joins run from provinces to network rows, then to concessions, then to points of
        ' sale. A point of sale must match its concession on zone, area manager, network and
        ' concession ID.
        cadena += "FROM idr_idp_redes_7 idr_idp INNER JOIN (red_redes_7 red INNER JOIN (concesion_redes_7 concesion INNER JOIN puntosventa_redes_7 puntos "
        cadena += $"ON concesion.IDZONA = puntos.IDZONA AND concesion.ID_RED = {UserInfo.idRed} " & _
                  $"AND concesion.IDARMA = puntos.IDARMA AND concesion.ID_RED = puntos.ID_RED AND concesion.IDCONCESION = puntos.IDCONCESION) "
        cadena += $"ON red.IDARMA = concesion.IDARMA AND red.IDZONA = concesion.IDZONA AND RED.ID_RED = {UserInfo.idRed} " & _
                  "AND red.ID_RED = concesion.ID_RED AND red.IDCONCESION = concesion.IDCONCESION) "
        cadena += "ON idr_idp.IDPROV = red.IDPROV "
        cadena += $"WHERE  red.EMPRESA = '{UserInfo.Red}' "
        ' For example, with Var_Region empty and Var_Zona "1,2", only "AND concesion.idzona
        ' IN(1,2)" is added at this stage.
        If VarTerritorio.Var_Region <> "" Then cadena += $"AND idr_idp.IDREGION IN({VarTerritorio.Var_Region}) "
        If VarTerritorio.Var_AManager <> "" Then cadena += $"AND concesion.IDARMA IN({VarTerritorio.Var_AManager}) "
        If VarTerritorio.Var_Zona <> "" Then cadena += $"AND concesion.idzona IN({VarTerritorio.Var_Zona}) "
        If VarTerritorio.Var_Concesion <> "" Then cadena += $"AND puntos.IDCONCESION IN ({VarTerritorio.Var_Concesion}) "
        ' Network and company consistency between idr_idp and red is always enforced, whichever
        ' optional filters were added.
        cadena += $"AND RED.ID_RED = {UserInfo.idRed} "
        cadena += "AND idr_idp.EMPRESA = red.EMPRESA "
        cadena += "AND idr_idp.ID_RED = red.ID_RED "
        cadena += "ORDER  BY puntos.IDZONA, IDPV  "

        myds.Tables.Clear()
        myds = WebDs.MyReader(cadena, True, "YOUR_WEBDS_PASSWORD", "Table", UserInfo.DataBase)
        If myds.Tables("Table").Rows.Count > 0 Then
            For Counter = 0 To myds.Tables("Table").Rows.Count - 1
                Dev_LstPtosVenta.Items.Add(String.Format("{0} | {1}", myds.Tables("Table").Rows(Counter)(0), myds.Tables("Table").Rows(Counter)(1)))
            Next
        End If

        ' Points of sale start unselected after each refill.
        For counter As Integer = 0 To Dev_LstPtosVenta.ItemCount - 1
            Dev_LstPtosVenta.SetSelected(counter, False)
        Next

    End Sub
    ''' <summary>
    ''' Picks one province query and fills Dev_LstProvincia with two-digit IDs. With idRed "0" it
    ''' uses the user's own province list. Otherwise, when an area manager is set, it filters
    ''' network rows by the deepest selected level. Without an area manager, the region value
    ''' decides between default provinces, the user's provinces, or the provinces of the selected
    ''' regions.
    ''' </summary>
    Private Sub RellenarProvincias()
        Dim cadena = ""
        Dev_LstProvincia.Items.Clear()

        ' idRed is compared as the string "0", and this branch ignores every territory selection.
        If UserInfo.idRed = "0" Then
            cadena = "Select DISTINCT RIGHT('00'+cast(IDPROV AS varchar),2), PROVINCIA "
            cadena += "from administracionOnline.dbo.usrProvinciasOnline "
            cadena += $"where IdUser = '{UserInfo.IdUser}' "
            cadena += $"and PassUser = '{UserInfo.PassUser}' "
            cadena += $"and Product = '{UserInfo.Product}' "
            cadena += $"and BbDd = '{UserInfo.DataBase}' "
        Else
            ' The checks are nested, so a concession filter applies only when a zone is also
            ' selected, and a point-of-sale filter only when a concession is selected. A deeper
            ' selection without its parent level is ignored.
            If VarTerritorio.Var_AManager <> "" Then
                If VarTerritorio.Var_Zona <> "" Then
                    If VarTerritorio.Var_Concesion <> "" Then
                        If VarTerritorio.Var_PtosVenta <> "" Then
                            ' Every branch that joins usrProvinciasOnline also matches the user,
                            ' password, product and database columns, so only provinces assigned
                            ' to the current user are listed; Var_Region must be non-empty here.
                            cadena =
                                "SELECT DISTINCT RIGHT('00'+cast(idr_idp.IDPROV AS varchar),2), provincia.PROVINCIA FROM idr_idp_redes_7 idr_idp INNER JOIN " &
                                " administracionOnline.dbo.usrProvinciasOnline AS PROVINCIA ON idr_idp.IDPROV = provincia.IDPROV " &
                                $" INNER JOIN red_redes_7 red ON provincia.IDPROV = red.IDPROV WHERE idr_idp.IDREGION In ({VarTerritorio.Var_Region}) " &
                                $"AND red.IDARMA In ({VarTerritorio.Var_AManager}) " &
                                $"AND red.IDZONA In ({VarTerritorio.Var_Zona}) " &
                                $"AND red.IDCONCESION In({VarTerritorio.Var_Concesion}) " &
                                $"AND red.IDPV In({VarTerritorio.Var_PtosVenta}) " &
                                $" and IdUser='{UserInfo.IdUser}' and  PassUser='{UserInfo.PassUser}' and " &
                                $" Product='{UserInfo.Product}' and  BbDd='{UserInfo.DataBase}' and idr_idp.ID_RED={UserInfo.idRed}  and idr_idp.ID_RED=red.ID_RED " &
                                " ORDER BY provincia.PROVINCIA"
                        Else
                            cadena =
                                "SELECT DISTINCT RIGHT('00'+cast(idr_idp.IDPROV AS varchar),2), provincia.PROVINCIA FROM idr_idp_redes_7 idr_idp INNER JOIN " &
                                " administracionOnline.dbo.usrProvinciasOnline AS PROVINCIA ON idr_idp.IDPROV = provincia.IDPROV " &
                                $" INNER JOIN red_redes_7 red ON provincia.IDPROV = red.IDPROV WHERE idr_idp.IDREGION In ({VarTerritorio.Var_Region}) " &
                                $"AND red.IDARMA In ({VarTerritorio.Var_AManager}) " &
                                $"AND red.IDZONA In ({VarTerritorio.Var_Zona}) " &
                                $"AND red.IDCONCESION In({VarTerritorio.Var_Concesion}) " &
                                $" and IdUser='{UserInfo.IdUser}' and  PassUser='{UserInfo.PassUser}' and " &
                                $" Product='{UserInfo.Product}' and  BbDd='{UserInfo.DataBase}' and idr_idp.ID_RED={UserInfo.idRed}  and idr_idp.ID_RED=red.ID_RED " &
                                " ORDER BY provincia.PROVINCIA"
                        End If
                    Else
                        cadena =
                            "SELECT DISTINCT RIGHT('00'+cast(idr_idp.IDPROV AS varchar),2), provincia.PROVINCIA FROM idr_idp_redes_7 idr_idp INNER JOIN " &
                            " administracionOnline.dbo.usrProvinciasOnline AS PROVINCIA ON idr_idp.IDPROV = provincia.IDPROV " &
                            $" INNER JOIN red_redes_7 red ON provincia.IDPROV = red.IDPROV WHERE idr_idp.IDREGION In ({VarTerritorio.Var_Region}) " &
                            $"AND red.IDARMA In ({VarTerritorio.Var_AManager}) " &
                            $"AND red.IDZONA In ({VarTerritorio.Var_Zona}) " &
                            $" and IdUser='{UserInfo.IdUser}' and  PassUser='{UserInfo.PassUser}' and " &
                            $" Product='{UserInfo.Product}' and  BbDd='{UserInfo.DataBase}' and idr_idp.ID_RED={UserInfo.idRed}  and idr_idp.ID_RED=red.ID_RED " &
                            " ORDER BY provincia.PROVINCIA"
                    End If
                Else
                    cadena =
                        "SELECT DISTINCT RIGHT('00'+cast(idr_idp.IDPROV AS varchar),2), provincia.PROVINCIA FROM idr_idp_redes_7 idr_idp INNER JOIN " &
                        " administracionOnline.dbo.usrProvinciasOnline AS PROVINCIA ON idr_idp.IDPROV = provincia.IDPROV " &
                        $" INNER JOIN red_redes_7 red ON provincia.IDPROV = red.IDPROV WHERE idr_idp.IDREGION In ({VarTerritorio.Var_Region}) " &
                        $"AND red.IDARMA In ({VarTerritorio.Var_AManager}) " &
                        $" and IdUser='{UserInfo.IdUser}' and  PassUser='{UserInfo.PassUser}' and " &
                        $" Product='{UserInfo.Product}' and  BbDd='{UserInfo.DataBase}' and idr_idp.ID_RED={UserInfo.idRed}  and idr_idp.ID_RED=red.ID_RED " &
                        " ORDER BY provincia.PROVINCIA"
                End If
            Else
                ' Str(0) yields " 0" with a leading sign space, so this branch matches only that
                ' exact string, not "0".
                If VarTerritorio.Var_Region = Str(0) Then
                    ' Breakdown modes 1 and 3 list every default province regardless of the user,
                    ' while any other value lists only the user's assigned provinces.
                    If UserInfo.desgloseProvincial = 1 Or UserInfo.desgloseProvincial = 3 Then
                        cadena = "Select RIGHT('00'+cast(IdProv AS varchar),2),provincia" & " from administracionOnline.dbo.provinciasDefaultOnline " &
                             " order by provincia"
                    Else
                        cadena = $"Select RIGHT('00'+cast(IdProv AS varchar),2),provincia" & " from administracionOnline.dbo.usrProvinciasOnline " &
                                 $" where iduser='{UserInfo.IdUser}' " &
                                 $" and passuser='{UserInfo.PassUser}' and " &
                                 $" Product='{UserInfo.Product}' and " &
                                 $" BbDd='{UserInfo.DataBase}' order by provincia"
                    End If

                Else
                    ' With no region selected, the method returns with the list empty, and the
                    ' selection step at the end does not run.
                    If VarTerritorio.Var_Region = "" Then
                        Return
                    End If
                    'solo cargar las provincias que tengan sedes de la region asignada
                    cadena =
                        $"SELECT distinct RIGHT('00'+cast(idr_idp.IDPROV AS varchar),2), provincia.PROVINCIA FROM idr_idp_redes_7 idr_idp" &
                        $" INNER JOIN  administracionOnline.dbo.usrProvinciasOnline AS PROVINCIA ON idr_idp.IDPROV = provincia.IDPROV " &
                        $" WHERE idr_idp.IDREGION in({VarTerritorio.Var_Region}) " &
                        $" and IdUser='{UserInfo.IdUser}' and  PassUser='{UserInfo.PassUser}' and  Product='{UserInfo.Product}' and  BbDd='{UserInfo.DataBase}' and idr_idp.ID_RED={UserInfo.idRed} " &
                        " ORDER BY provincia.PROVINCIA;"
                End If
            End If
        End If

        Dim myds = New DataSet
        myds = WebDs.MyReader(cadena, True, "YOUR_WEBDS_PASSWORD", "Table", UserInfo.DataBase)
        If myds.Tables("Table").Rows.Count > 0 Then
            For Counter = 0 To myds.Tables("Table").Rows.Count - 1
                Dev_LstProvincia.Items.Add($"{myds.Tables("Table").Rows(Counter)(0)} | {myds.Tables("Table").Rows(Counter)(1)}")
            Next
        End If

        ' After a clear-all (limpiando), the list is handed to seleccionarProvinciasUsuario;
        ' otherwise every province starts unselected.
        If limpiando Then
            seleccionarProvinciasUsuario(Dev_LstProvincia)
        Else
            For counter As Integer = 0 To Dev_LstProvincia.ItemCount - 1
                Dev_LstProvincia.SetSelected(counter, False)
            Next
        End If

    End Sub
    ''' <summary>
    ''' Lists the distinct municipality names in the selected provinces that start with the typed
    ''' filter text. An empty filter returns at once and leaves the municipality and postcode lists
    ''' untouched.
    ''' </summary>
    Private Sub RellenarMunicipiosFiltro()

        If Dev_txtFiltro.Text = "" Then
            Return
        End If

        Dim sel = ""
        Dim strWhere = ""
        Dev_LstMunicipio.Items.Clear()
        Dev_LstCP.Items.Clear()

        sel = "SELECT distinct red.NMUNI FROM idr_idp_redes_7 idr_idp INNER JOIN red_redes_7 red ON idr_idp.IDPROV = red.IDPROV "
        ' Apostrophes in the typed text are doubled so they stay inside the SQL string literal,
        ' and the trailing % makes this a prefix match. Var_Provincia must hold at least one
        ' province ID.
        strWhere = $"WHERE idr_idp.IDPROV In ({VarTerritorio.Var_Provincia}) AND red.NMUNI LIKE '{Dev_txtFiltro.Text.Replace("'", "''")}%' "

        ' Region, zone and concession filters are added only when set; area manager is not used to
        ' filter municipalities.
        If VarTerritorio.Var_Region <> "" Then
            strWhere += $"AND idr_idp.IDREGION In ({VarTerritorio.Var_Region}) "
        End If

        If VarTerritorio.Var_Zona <> "" Then
            strWhere += $"AND red.IDZONA In ({VarTerritorio.Var_Zona}) "
        End If
        If VarTerritorio.Var_Concesion <> "" Then
            strWhere += $"AND red.IDCONCESION In ({VarTerritorio.Var_Concesion}) "
        End If
        strWhere += $" AND red.EMPRESA ='{UserInfo.Red}' AND red.ID_RED ={UserInfo.idRed} AND red.EMPRESA=idr_idp.EMPRESA " &
               " AND red.ID_RED=idr_idp.ID_RED "

        ' strWhere always ends with a space, so "ORDER BY" concatenates cleanly.
        sel = String.Format("{0}{1}ORDER BY red.nmuni", sel, strWhere)

        Dim myds = New DataSet
        myds = WebDs.MyReader(sel, True, "YOUR_WEBDS_PASSWORD", "Table", UserInfo.DataBase)
        If myds.Tables("Table").Rows.Count > 0 Then
            For Counter = 0 To myds.Tables("Table").Rows.Count - 1
                ' Municipality items are bare names with no "ID | " prefix, unlike the other
                ' territory lists.
                Dev_LstMunicipio.Items.Add(myds.Tables("Table").Rows(Counter)(0).ToString)
            Next
        End If

        ' Municipalities start unselected after each refill.
        For counter As Integer = 0 To Dev_LstMunicipio.ItemCount - 1
            Dev_LstMunicipio.SetSelected(counter, False)
        Next
    End Sub
    ''' <summary>
    ''' Clicking the region group clears the region selection and empties every list below it. It
    ''' also empties and disables the filter box; nothing is refilled here.
    ''' </summary>
    Private Sub GrpRegiones_Click(sender As Object, e As EventArgs) Handles GrpRegiones.Click
        DeseleccionarCombo(Dev_LstRegiones)

        Dev_LstZonas.Items.Clear()
        Dev_LstConcesiones.Items.Clear()
        Dev_LstPtosVenta.Items.Clear()
        Dev_LstProvincia.Items.Clear()
        Dev_LstMunicipio.Items.Clear()
        ' The filter box is emptied as well as disabled, so any later call to
        ' RellenarMunicipiosFiltro returns at its empty-text check.
        Dev_txtFiltro.Text = ""
        Dev_txtFiltro.Enabled = False
        Dev_LstCP.Items.Clear()
    End Sub

    ''' <summary>
    ''' Keyboard changes to the region list reuse the mouse-up handler with Nothing as its event
    ''' argument, so that handler must not rely on e.
    ''' </summary>
    Private Sub Dev_LstRegiones_KeyUp(sender As Object, e As KeyEventArgs) Handles Dev_LstRegiones.KeyUp
        Dev_LstRegiones_MouseUp(Dev_LstRegiones, Nothing)
    End Sub
End Class
