Imports DevExpress.Data
Imports DalroVan
Imports System.Text
Imports Nevron.Nov.Presentation
Imports _WM

Namespace SIMMIX_MAP
Partial Public Class UC_SeleccionDR
    Inherits DevExpress.XtraEditors.XtraUserControl

    ''' <summary>
    ''' Fills the territory list boxes from the database through WebDs.MyReader, building each query
    ''' from the shared Declaraciones.UserInfo network values and the current
    ''' Declaraciones.VarTerritorio selections. Entries read "code | name". Zone, concession and
    ''' point-of-sale codes are left-padded with zeros to the longest ID found by a first
    ''' MAX(LEN(...)) query. Lists are cleared before loading and left with nothing selected, except
    ''' provinces while limpiando is set. Changing the region list clears every list below it, then
    ''' refills provinces and area managers after ComprobarSelectores. CargarZonas loads all zones
    ''' of the user's EMPRESA and ID_RED, with no region filter.
    ''' </summary>
    Private Sub CargarZonas()
        ' The width is measured over all zones of the user's EMPRESA, whereas the list query below
        ' also filters by ID_RED.
        Dim str As String = String.Format("SELECT max(len(IDZONA)) FROM zona_redes_7 ZONA WHERE ZONA.EMPRESA='{0}'",
                                             Declaraciones.UserInfo.Red)

        Dev_LstZonas.Items.Clear()
        Dim intLongitud As Integer = 0
        Dim objDs As New DataSet                   ' Instanciamos el objeto DataSet

        objDs = PELRAVEL_Base.WebDs.MyReader(str, True, "WEBDS_KEY_PLACEHOLDER", "Table", Declaraciones.UserInfo.DataBase)      ' Retornamos los datos
        ' MAX without GROUP BY always returns exactly one row, so Rows(0) exists. That value is
        ' NULL when no zone matches, which leaves the width at 0.
        If Not objDs.Tables("Table").Rows(0).IsNull(0) Then
            intLongitud = CInt(objDs.Tables("Table").Rows(0).Item(0))
        End If
        Dim strCeros As String = String.Empty
        For i = 0 To intLongitud - 1
            strCeros &= "0"
        Next


        ' RIGHT(zeros + id, width) pads each ID: with width 3, IDZONA 7 becomes '0007' and then
        ' '007'.
        str = String.Format("SELECT RIGHT('{0}'+cast(IDZONA AS varchar),{1}),NOMBRE FROM zona_redes_7 ZONA  WHERE ZONA.EMPRESA='{2}'and zona.ID_RED={3} ORDER BY IDZONA",
                             strCeros,
                             intLongitud,
                             Declaraciones.UserInfo.Red,
                             Declaraciones.UserInfo.idRed)
        objDs.Tables.Clear()
        objDs = PELRAVEL_Base.WebDs.MyReader(str, True, "WEBDS_KEY_PLACEHOLDER", "Table", Declaraciones.UserInfo.DataBase)      ' Retornamos los datos
        If objDs.Tables("Table").Rows.Count > 0 Then
            For i = 0 To objDs.Tables("Table").Rows.Count - 1
                ' Each item is a single string, so code 007 shows as "007 | " followed by the zone
                ' name.
                Dev_LstZonas.Items.Add(String.Format("{0} | {1}",
                                    objDs.Tables("Table").Rows(i).Item(0),
                                    objDs.Tables("Table").Rows(i).Item(1)))
            Next

        End If
        ' Clears any selection, so the new zone list starts with nothing chosen.
        For w = 0 To Dev_LstZonas.ItemCount - 1
            Dev_LstZonas.SetSelected(w, False)
        Next
    End Sub

    ''' <summary>
    ''' Loads the zones reachable from the selected regions and area managers, padding codes to the
    ''' longest IDZONA of this ID_RED in red_redes_7.
    ''' </summary>
    Private Sub RellenarZonas()
        Dim str As String = String.Format("SELECT max(len(IDZONA)) FROM red_redes_7 RED WHERE ID_RED={0} ",
                                             Declaraciones.UserInfo.idRed)

        ' Concessions and provinces are emptied as well; this method refills only zones.
        Dev_LstZonas.Items.Clear()
        Dev_LstConcesiones.Items.Clear()
        Dev_LstProvincia.Items.Clear()

        ' With no region selected no query runs, so all three cleared lists stay empty.
        If Not Declaraciones.VarTerritorio.Var_Region = String.Empty Then

            Dim intLongitud As Integer = 0
            Dim objDs As New DataSet                   ' Instanciamos el objeto DataSet

            objDs = PELRAVEL_Base.WebDs.MyReader(str, True, "WEBDS_KEY_PLACEHOLDER", "Table", Declaraciones.UserInfo.DataBase)      ' Retornamos los datos
            If Not objDs.Tables("Table").Rows(0).IsNull(0) Then
                intLongitud = CInt(objDs.Tables("Table").Rows(0).Item(0))
            End If
            Dim strCeros As String = String.Empty
            For i = 0 To intLongitud - 1
                strCeros &= "0"
            Next


            ' Zones are reached through idr_idp rows (region to province) and red rows (province
            ' to zone), so DISTINCT collapses the many red rows per zone. Results are limited to
            ' the regions in Var_Region and the area managers (IDARMA) in Var_AManager, both
            ' inserted as ready-made SQL lists. ORDER BY IDZONA uses the padded alias, and codes
            ' of equal width sort as text in numeric order.
            str = String.Format("SELECT distinct RIGHT('{0}'+cast(ZONA.IDZONA AS varchar),{1}) AS IDZONA, zona.NOMBRE " &
                                        "FROM idr_idp_redes_7 idr_idp INNER JOIN (red_redes_7 red INNER JOIN zona_redes_7 zona " &
                                        "ON red.IDARMA = zona.IDARMA AND red.IDZONA = zona.IDZONA AND red.ID_RED=zona.ID_RED And RED.ID_RED={2} and red.ID_RED=zona.ID_RED) " &
                                        "ON  idr_idp.IDPROV = red.IDPROV WHERE idr_idp.IDREGION in({3}) " &
                                        " AND red.EMPRESA='{4}' and RED.ID_RED={5} and RED.IDARMA in ({6}) AND idr_idp.EMPRESA = red.EMPRESA  AND idr_idp.ID_RED = red.ID_RED ORDER BY IDZONA",
                                        strCeros,
                                        intLongitud,
                                        Declaraciones.UserInfo.idRed,
                                        Declaraciones.VarTerritorio.Var_Region,
                                        Declaraciones.UserInfo.Red,
                                        Declaraciones.UserInfo.idRed,
                                        Declaraciones.VarTerritorio.Var_AManager)
            objDs.Tables.Clear()
            objDs = PELRAVEL_Base.WebDs.MyReader(str, True, "WEBDS_KEY_PLACEHOLDER", "Table", Declaraciones.UserInfo.DataBase)      ' Retornamos los datos
            If objDs.Tables("Table").Rows.Count > 0 Then
                For i = 0 To objDs.Tables("Table").Rows.Count - 1
                    Dev_LstZonas.Items.Add(String.Format("{0} | {1}",
                                        objDs.Tables("Table").Rows(i).Item(0),
                                        objDs.Tables("Table").Rows(i).Item(1)))
                Next

            End If


            For w = 0 To Dev_LstZonas.ItemCount - 1
                Dev_LstZonas.SetSelected(w, False)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Loads the concessions of the selected zones, narrowed to the selected regions when
    ''' Var_Region is set. Codes default to three digits wide when red_redes_7 has no IDCONCESION
    ''' for this network.
    ''' </summary>
    Private Sub RellenarConcesiones()
        Dim str As String = String.Format("SELECT max(len(IDCONCESION)) FROM red_redes_7 RED WHERE ID_RED={0} ",
                                             Declaraciones.UserInfo.idRed)

        Dev_LstConcesiones.Items.Clear()
        Dim intLongitud As Integer = 3
        Dim objDs As New DataSet                   ' Instanciamos el objeto DataSet

        objDs = PELRAVEL_Base.WebDs.MyReader(str, True, "WEBDS_KEY_PLACEHOLDER", "Table", Declaraciones.UserInfo.DataBase)      ' Retornamos los datos
        If Not objDs.Tables("Table").Rows(0).IsNull(0) Then
            intLongitud = CInt(objDs.Tables("Table").Rows(0).Item(0))
        End If
        Dim strCeros As String = String.Empty
        For i = 0 To intLongitud - 1
            strCeros &= "0"
        Next

        ' The base query takes concessions whose IDZONA is in Var_Zona, for this EMPRESA, this
        ' ID_RED and the area managers in Var_AManager. IDZONA is selected only to order
        ' concessions by zone and is not displayed.
        str = String.Format("SELECT distinct RIGHT('{0}'+cast(concesion.IDCONCESION AS varchar),{1}) AS IDCONCESION, concesion.NOMBRE,concesion.IDZONA " &
                                        "FROM idr_idp_redes_7 idr_idp  INNER JOIN (red_redes_7 red INNER JOIN concesion_redes_7 concesion " &
                                        "ON red.IDARMA = concesion.IDARMA  and red.IDZONA = concesion.IDZONA  and RED.ID_RED={2} and red.ID_RED=concesion.ID_RED  AND red.IDCONCESION = concesion.IDCONCESION) " &
                                        "ON  idr_idp.IDPROV = red.IDPROV WHERE concesion.IDZONA in({3}) " &
                                        " AND red.EMPRESA='{4}' AND red.ID_RED={5} AND red.IDARMA in ({6}) AND idr_idp.EMPRESA = red.EMPRESA AND idr_idp.ID_RED = red.ID_RED " &
                                        " ORDER BY concesion.IDZONA,IDCONCESION",
                                        strCeros,
                                        intLongitud,
                                        Declaraciones.UserInfo.idRed,
                                        Declaraciones.VarTerritorio.Var_Zona,
                                        Declaraciones.UserInfo.Red,
                                        Declaraciones.UserInfo.idRed,
                                        Declaraciones.VarTerritorio.Var_AManager)
        ' When a region is selected, the base query is replaced by one with the same filters plus
        ' IDREGION in Var_Region.
        If Not Declaraciones.VarTerritorio.Var_Region = String.Empty Then
            str = String.Format("SELECT distinct RIGHT('{0}'+cast(concesion.IDCONCESION AS varchar),{1}) AS IDCONCESION, concesion.NOMBRE,concesion.IDZONA " &
                                        "FROM idr_idp_redes_7 idr_idp  INNER JOIN (red_redes_7 red INNER JOIN concesion_redes_7 concesion " &
                                        "ON red.IDARMA = concesion.IDARMA  and red.IDZONA = concesion.IDZONA  and RED.ID_RED={2} and red.ID_RED=concesion.ID_RED  AND red.IDCONCESION = concesion.IDCONCESION) " &
                                        "ON  idr_idp.IDPROV = red.IDPROV WHERE idr_idp.IDREGION in({3}) " &
                                        " AND concesion.idzona in({4}) " &
                                        " AND red.EMPRESA='{5}' and RED.ID_RED={6} AND red.IDARMA in ({7}) AND idr_idp.EMPRESA = red.EMPRESA AND idr_idp.ID_RED = red.ID_RED " &
                                        "ORDER BY concesion.IDZONA,IDCONCESION;",
                                        strCeros,
                                        intLongitud,
                                        Declaraciones.UserInfo.idRed,
                                        Declaraciones.VarTerritorio.Var_Region,
                                        Declaraciones.VarTerritorio.Var_Zona,
                                        Declaraciones.UserInfo.Red,
                                        Declaraciones.UserInfo.idRed,
                                        Declaraciones.VarTerritorio.Var_AManager)
        End If

        objDs.Tables.Clear()
        objDs = PELRAVEL_Base.WebDs.MyReader(str, True, "WEBDS_KEY_PLACEHOLDER", "Table", Declaraciones.UserInfo.DataBase)      ' Retornamos los datos
        If objDs.Tables("Table").Rows.Count > 0 Then
            For i = 0 To objDs.Tables("Table").Rows.Count - 1
                ' Only the padded code and the name are shown; the third column is ignored.
                Dev_LstConcesiones.Items.Add(String.Format("{0} | {1}",
                                    objDs.Tables("Table").Rows(i).Item(0),
                                    objDs.Tables("Table").Rows(i).Item(1)))

            Next

        End If

        For w = 0 To Dev_LstConcesiones.ItemCount - 1
            Dev_LstConcesiones.SetSelected(w, False)
        Next
    End Sub

    ''' <summary>
    ''' Loads the points of sale that match whichever territory filters are set, ordered by name.
    ''' Codes default to three digits when no IDPV is found for this network.
    ''' </summary>
    Private Sub RellenarPuntosVenta()
        Dim str As String = String.Format("SELECT max(len(IDPV)) FROM red_redes_7 RED WHERE ID_RED={0} ",
                                         Declaraciones.UserInfo.idRed)

        Dev_LstPtosVenta.Items.Clear()
        Dim query As New StringBuilder
        Dim intLongitud As Integer = 3
        Dim objDs As New DataSet                   ' Instanciamos el objeto DataSet

        objDs = PELRAVEL_Base.WebDs.MyReader(str, True, "WEBDS_KEY_PLACEHOLDER", "Table", Declaraciones.UserInfo.DataBase)      ' Retornamos los datos
        If Not objDs.Tables("Table").Rows(0).IsNull(0) Then
            intLongitud = CInt(objDs.Tables("Table").Rows(0).Item(0))
        End If
        Dim strCeros As String = String.Empty
        For i = 0 To intLongitud - 1
            strCeros &= "0"
        Next

        ' The batch first writes the padded rows into the temporary table #TPV and then selects
        ' distinct rows from it. SELECT ... INTO returns no result set, so the returned table
        ' holds the final SELECT's rows.
        query.AppendFormat("SELECT RIGHT('{0}' + Cast(puntos.IDpv AS VARCHAR),{1}) AS IDPV,puntos.NOMBRE,puntos.IDZONA ", strCeros, intLongitud)
        query.Append("INTO #TPV ")
        query.Append("FROM idr_idp_redes_7 idr_idp INNER JOIN (red_redes_7 red INNER JOIN (concesion_redes_7 concesion INNER JOIN puntosventa_redes_7 puntos ")
        query.AppendFormat("ON concesion.IDZONA = puntos.IDZONA AND concesion.ID_RED = {0} AND concesion.IDARMA = puntos.IDARMA AND concesion.ID_RED = puntos.ID_RED AND concesion.IDCONCESION = puntos.IDCONCESION) ", Declaraciones.UserInfo.idRed)
        query.AppendFormat("ON red.IDARMA = concesion.IDARMA AND red.IDZONA = concesion.IDZONA AND RED.ID_RED = {0} AND red.ID_RED = concesion.ID_RED AND red.IDCONCESION = concesion.IDCONCESION) ", Declaraciones.UserInfo.idRed)
        query.AppendFormat("ON idr_idp.IDPROV = red.IDPROV ")
        query.AppendFormat("WHERE red.EMPRESA = '{0}' ", Declaraciones.UserInfo.Red)

        ' Each territory filter is added only when its selection is non-empty, so an unset level
        ' does not restrict the result. Each value goes inside IN(...) unchanged.
        If Not String.IsNullOrEmpty(Declaraciones.VarTerritorio.Var_Region) Then
            query.AppendFormat("AND idr_idp.IDREGION IN({0}) ", Declaraciones.VarTerritorio.Var_Region)
        End If
        If Not String.IsNullOrEmpty(Declaraciones.VarTerritorio.Var_AManager) Then
            query.AppendFormat("AND concesion.IDARMA IN({0}) ", Declaraciones.VarTerritorio.Var_AManager)
        End If
        If Not String.IsNullOrEmpty(Declaraciones.VarTerritorio.Var_Zona) Then
            query.AppendFormat("AND concesion.idzona IN({0}) ", Declaraciones.VarTerritorio.Var_Zona)
        End If
        If Not String.IsNullOrEmpty(Declaraciones.VarTerritorio.Var_Concesion) Then
            query.AppendFormat("AND puntos.IDCONCESION IN ({0}) ", Declaraciones.VarTerritorio.Var_Concesion)
        End If
        query.AppendFormat("AND RED.ID_RED = {0} ", Declaraciones.UserInfo.idRed)

        query.Append("AND idr_idp.EMPRESA = red.EMPRESA ")
        query.Append("AND idr_idp.ID_RED = red.ID_RED ")
        ' DISTINCT removes the duplicates that the joins produce across several red and idr_idp
        ' rows.
        query.Append("SELECT DISTINCT IDPV, NOMBRE, IDZONA FROM #TPV ")
        query.Append("ORDER BY NOMBRE")


        str = query.ToString
        objDs.Tables.Clear()
        objDs = PELRAVEL_Base.WebDs.MyReader(str, True, "WEBDS_KEY_PLACEHOLDER", "Table", Declaraciones.UserInfo.DataBase)      ' Retornamos los datos
        If objDs.Tables("Table").Rows.Count > 0 Then
            For Each dr In objDs.Tables("Table").Rows
                Dev_LstPtosVenta.Items.Add(String.Format("{0} | {1}",
                                                 dr.Item(0),
                                                 dr.Item(1)))

            Next

        End If
        ' UnSelectAll leaves the list with nothing selected, as the loops in the other methods do.
        Dev_LstPtosVenta.UnSelectAll()
    End Sub

    ''' <summary>
    ''' Picks one provinces query from the first matching case: network "0"; an area manager
    ''' selected, narrowed further by zone, concession and point of sale when each is set; region
    ''' Str(0); or any other non-empty region. If none of these applies, the method returns with the
    ''' list empty. Codes are padded to two digits, so IDPROV 5 shows as "05".
    ''' </summary>
    Private Sub RellenarProvincias()
        Dim strwhere As String = String.Empty
        Dev_LstProvincia.Items.Clear()

        ' Network "0" lists the user's own provinces from usrProvinciasOnline without any
        ' territory filter.
        If Declaraciones.UserInfo.idRed = "0" Then

            strwhere = ("Select DISTINCT RIGHT('00'+cast(IDPROV AS varchar),2), PROVINCIA ")
            strwhere = strwhere & ("from administracionOnline.dbo.usrProvinciasOnline ")
            ' Quotes in the user name and password are doubled so they stay inside the SQL
            ' literals.
            strwhere = strwhere & String.Format("where IdUser = '{0}' ", Declaraciones.UserInfo.IdUser.Replace("'", "''"))
            strwhere = strwhere & String.Format("and PassUser = '{0}' ", Declaraciones.UserInfo.PassUser.Replace("'", "''"))
            strwhere = strwhere & String.Format("and Product = '{0}' ", Declaraciones.UserInfo.Product)
            strwhere = strwhere & String.Format("and BbDd = '{0}' ", Declaraciones.UserInfo.DataBase)

        ElseIf Not Declaraciones.VarTerritorio.Var_AManager = String.Empty Then

            ' Each nested level adds one more IN filter, first zones, then concessions, then
            ' points of sale. A deeper filter is used only when every level above it is also set.
            If Not Declaraciones.VarTerritorio.Var_Zona = String.Empty Then

                If Not Declaraciones.VarTerritorio.Var_Concesion = String.Empty Then

                    If Not Declaraciones.VarTerritorio.Var_PtosVenta = String.Empty Then
                        strwhere = String.Format("SELECT DISTINCT RIGHT('00'+cast(idr_idp.IDPROV AS varchar),2), provincia.PROVINCIA FROM idr_idp_redes_7 idr_idp INNER JOIN  administracionOnline.dbo.usrProvinciasOnline AS PROVINCIA ON idr_idp.IDPROV = provincia.IDPROV  INNER JOIN red_redes_7 red ON provincia.IDPROV = red.IDPROV WHERE idr_idp.IDREGION In ({0}) AND red.IDARMA In ({8}) AND red.IDZONA In ({1}) AND red.IDCONCESION In({2}) AND red.IDPV In({9}) " &
                        " and IdUser='{3}' and  PassUser='{4}' and  Product='{5}' and  BbDd='{6}' and idr_idp.ID_RED={7}  and idr_idp.ID_RED=red.ID_RED  ORDER BY provincia.PROVINCIA",
                        Declaraciones.VarTerritorio.Var_Region,
                        Declaraciones.VarTerritorio.Var_Zona,
                        Declaraciones.VarTerritorio.Var_Concesion,
                        Declaraciones.UserInfo.IdUser.Replace("'", "''"),
                        Declaraciones.UserInfo.PassUser.Replace("'", "''"),
                        Declaraciones.UserInfo.Product,
                        Declaraciones.UserInfo.DataBase,
                        Declaraciones.UserInfo.idRed,
                        Declaraciones.VarTerritorio.Var_AManager,
                        Declaraciones.VarTerritorio.Var_PtosVenta)
                    Else

                        strwhere = String.Format("SELECT DISTINCT RIGHT('00'+cast(idr_idp.IDPROV AS varchar),2), provincia.PROVINCIA FROM idr_idp_redes_7 idr_idp INNER JOIN  administracionOnline.dbo.usrProvinciasOnline AS PROVINCIA ON idr_idp.IDPROV = provincia.IDPROV  INNER JOIN red_redes_7 red ON provincia.IDPROV = red.IDPROV WHERE idr_idp.IDREGION In ({0}) AND red.IDARMA In ({8}) AND red.IDZONA In ({1}) AND red.IDCONCESION In({2}) " &
                        " and IdUser='{3}' and  PassUser='{4}' and  Product='{5}' and  BbDd='{6}' and idr_idp.ID_RED={7}  and idr_idp.ID_RED=red.ID_RED  ORDER BY provincia.PROVINCIA",
                        Declaraciones.VarTerritorio.Var_Region,
                        Declaraciones.VarTerritorio.Var_Zona,
                        Declaraciones.VarTerritorio.Var_Concesion,
                        Declaraciones.UserInfo.IdUser.Replace("'", "''"),
                        Declaraciones.UserInfo.PassUser.Replace("'", "''"),
                        Declaraciones.UserInfo.Product,
                        Declaraciones.UserInfo.DataBase,
                        Declaraciones.UserInfo.idRed,
                        Declaraciones.VarTerritorio.Var_AManager)
                    End If
                Else

                    strwhere = String.Format("SELECT DISTINCT RIGHT('00'+cast(idr_idp.IDPROV AS varchar),2), provincia.PROVINCIA FROM idr_idp_redes_7 idr_idp INNER JOIN  administracionOnline.dbo.usrProvinciasOnline AS PROVINCIA ON idr_idp.IDPROV = provincia.IDPROV  INNER JOIN red_redes_7 red ON provincia.IDPROV = red.IDPROV WHERE idr_idp.IDREGION In ({0}) AND red.IDARMA In ({7}) AND red.IDZONA In ({1}) " &
                        " and IdUser='{2}' and  PassUser='{3}' and  Product='{4}' and  BbDd='{5}' and idr_idp.ID_RED={6}  and idr_idp.ID_RED=red.ID_RED  ORDER BY provincia.PROVINCIA",
                        Declaraciones.VarTerritorio.Var_Region,
                        Declaraciones.VarTerritorio.Var_Zona,
                        Declaraciones.UserInfo.IdUser.Replace("'", "''"),
                        Declaraciones.UserInfo.PassUser.Replace("'", "''"),
                        Declaraciones.UserInfo.Product,
                        Declaraciones.UserInfo.DataBase,
                        Declaraciones.UserInfo.idRed,
                        Declaraciones.VarTerritorio.Var_AManager)
                End If

            Else

                ' This format skips indexes {1} and {2}. The two empty arguments keep the user,
                ' product, database, network and area-manager values at the same indexes ({3}–{8})
                ' as in the deeper branches.
                strwhere = String.Format("SELECT DISTINCT RIGHT('00'+cast(idr_idp.IDPROV AS varchar),2), provincia.PROVINCIA FROM idr_idp_redes_7 idr_idp INNER JOIN  administracionOnline.dbo.usrProvinciasOnline AS PROVINCIA ON idr_idp.IDPROV = provincia.IDPROV  INNER JOIN red_redes_7 red ON provincia.IDPROV = red.IDPROV WHERE idr_idp.IDREGION In ({0}) AND red.IDARMA In ({8}) " &
                        " and IdUser='{3}' and  PassUser='{4}' and  Product='{5}' and  BbDd='{6}' and idr_idp.ID_RED={7}  and idr_idp.ID_RED=red.ID_RED  ORDER BY provincia.PROVINCIA",
                        Declaraciones.VarTerritorio.Var_Region,
                        String.Empty,
                        String.Empty,
                        Declaraciones.UserInfo.IdUser.Replace("'", "''"),
                        Declaraciones.UserInfo.PassUser.Replace("'", "''"),
                        Declaraciones.UserInfo.Product,
                        Declaraciones.UserInfo.DataBase,
                        Declaraciones.UserInfo.idRed,
                        Declaraciones.VarTerritorio.Var_AManager)
            End If

        ElseIf Declaraciones.VarTerritorio.Var_Region = Str(0) Then


            ' This branch runs when Var_Region equals Str(0), which is " 0" with the leading sign
            ' space that VB's Str adds. desgloseProvincial 1 or 3 lists the default province
            ' table; any other value lists the user's own provinces.
            If Declaraciones.UserInfo.desgloseProvincial = 1 Or
                     Declaraciones.UserInfo.desgloseProvincial = 3 Then
                strwhere = "Select RIGHT('00'+cast(IdProv AS varchar),2),provincia from administracionOnline.dbo.provinciasDefaultOnline  order by provincia"
            Else
                strwhere = String.Format("Select RIGHT('00'+cast(IdProv AS varchar),2),provincia from administracionOnline.dbo.usrProvinciasOnline  where iduser='{0}'  and passuser='{1}' and  Product='{2}' and  BbDd='{3}' order by provincia",
                                              Declaraciones.UserInfo.IdUser.Replace("'", "''"),
                                              Declaraciones.UserInfo.PassUser.Replace("'", "''"),
                                              Declaraciones.UserInfo.Product,
                                              Declaraciones.UserInfo.DataBase)
            End If

        ElseIf Not Declaraciones.VarTerritorio.Var_Region = String.Empty Then
            ' Any other non-empty region list gives the provinces of those regions in this
            ' network, limited to the ones assigned to the user.
            strwhere = String.Format("SELECT distinct RIGHT('00'+cast(idr_idp.IDPROV AS varchar),2), provincia.PROVINCIA FROM idr_idp_redes_7 idr_idp INNER JOIN  administracionOnline.dbo.usrProvinciasOnline AS PROVINCIA ON idr_idp.IDPROV = provincia.IDPROV  WHERE idr_idp.IDREGION in({0}) " &
                                     " and IdUser='{1}' and  PassUser='{2}' and  Product='{3}' and  BbDd='{4}' and idr_idp.ID_RED={5}  ORDER BY provincia.PROVINCIA;",
                                      Declaraciones.VarTerritorio.Var_Region,
                                      Declaraciones.UserInfo.IdUser.Replace("'", "''"),
                                      Declaraciones.UserInfo.PassUser.Replace("'", "''"),
                                      Declaraciones.UserInfo.Product,
                                      Declaraciones.UserInfo.DataBase,
                                      Declaraciones.UserInfo.idRed)
        Else
            ' When no case matches, no query runs and the province list stays empty after the
            ' clear at the top.
            Exit Sub
        End If


        Dim objDs As New DataSet
        objDs = PELRAVEL_Base.WebDs.MyReader(strwhere, True, "WEBDS_KEY_PLACEHOLDER", "Table", Declaraciones.UserInfo.DataBase)      ' Retornamos los datos
        If objDs.Tables("Table").Rows.Count > 0 Then
            For i = 0 To objDs.Tables("Table").Rows.Count - 1
                Dev_LstProvincia.Items.Add(String.Format("{0} | {1}",
                                    objDs.Tables("Table").Rows(i).Item(0),
                                    objDs.Tables("Table").Rows(i).Item(1)))
            Next
        End If

        ' While limpiando is set, selection is handed to Funciones.seleccionarProvinciasUsuario;
        ' otherwise every province is deselected.
        If limpiando Then
            Funciones.seleccionarProvinciasUsuario(Dev_LstProvincia)
        Else
            For w = 0 To Dev_LstProvincia.ItemCount - 1
                Dev_LstProvincia.SetSelected(w, False)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Lists municipalities whose name starts with the text in Dev_txtFiltro, within the selected
    ''' provinces and any selected region, zone and concession. An empty filter leaves both lists
    ''' untouched.
    ''' </summary>
    Private Sub RellenarMunicipiosFiltro()
        If Dev_txtFiltro.Text <> String.Empty Then
            Dim str As String = String.Empty
            Dim strFiltros = String.Empty


            Dev_LstMunicipio.Items.Clear()
            ' The postal-code list is emptied here and is not refilled by this method.
            Dev_LstCP.Items.Clear()
            str = "SELECT distinct red.NMUNI FROM idr_idp_redes_7 idr_idp INNER JOIN red_redes_7 red ON idr_idp.IDPROV = red.IDPROV "

            ' The typed text becomes a prefix match: "San" gives NMUNI LIKE 'San%', and a quote is
            ' doubled, so "O'B" gives 'O''B%'. The province filter is always applied, so
            ' Var_Provincia must hold a non-empty SQL list.
            strFiltros = String.Format("WHERE idr_idp.IDPROV In ({0}) AND red.NMUNI LIKE '{1}%' ",
                                     Declaraciones.VarTerritorio.Var_Provincia,
                                     Dev_txtFiltro.Text.Replace("'", "''"))


            If Not Declaraciones.VarTerritorio.Var_Region = String.Empty Then
                strFiltros &= String.Format("AND idr_idp.IDREGION In ({0}) ",
                                     Declaraciones.VarTerritorio.Var_Region)
            End If
            If Not Declaraciones.VarTerritorio.Var_Zona = String.Empty Then
                strFiltros &= String.Format("AND red.IDZONA In ({0}) ",
                                     Declaraciones.VarTerritorio.Var_Zona)
            End If
            If Not Declaraciones.VarTerritorio.Var_Concesion = String.Empty Then
                strFiltros &= String.Format("AND red.IDCONCESION In ({0}) ",
                                     Declaraciones.VarTerritorio.Var_Concesion)
            End If

            ' The EMPRESA and network conditions are always added last and tie the red rows to the
            ' idr_idp rows of the same network.
            strFiltros &= String.Format(" AND red.EMPRESA ='{0}' AND red.ID_RED ={1} AND red.EMPRESA=idr_idp.EMPRESA  AND red.ID_RED=idr_idp.ID_RED ",
                                     Declaraciones.UserInfo.Red,
                                     Declaraciones.UserInfo.idRed)

            str = String.Format("{0}{1}ORDER BY red.nmuni",
                                str,
                                     strFiltros)

            Dim objDs As New DataSet                   ' Instanciamos el objeto DataSet
            objDs = PELRAVEL_Base.WebDs.MyReader(str, True, "WEBDS_KEY_PLACEHOLDER", "Table", Declaraciones.UserInfo.DataBase)      ' Retornamos los datos
            If objDs.Tables("Table").Rows.Count > 0 Then
                For i = 0 To objDs.Tables("Table").Rows.Count - 1
                    Dev_LstMunicipio.Items.Add(objDs.Tables("Table").Rows(i).Item(0).ToString)
                Next

            End If
            For w = 0 To Dev_LstMunicipio.ItemCount - 1
                Dev_LstMunicipio.SetSelected(w, False)
            Next

        End If
    End Sub

    ''' <summary>
    ''' Clicking the region group clears the region selection through DeseleccionarCombo, empties
    ''' every dependent list and disables the municipality filter box.
    ''' </summary>
    Private Sub GrpRegiones_Click(sender As Object, e As EventArgs) Handles GrpRegiones.Click
        DeseleccionarCombo(Dev_LstRegiones)

        Dev_LstZonas.Items.Clear()
        Dev_LstConcesiones.Items.Clear()
        Dev_LstPtosVenta.Items.Clear()
        Dev_LstProvincia.Items.Clear()
        Dev_LstMunicipio.Items.Clear()
        Dev_txtFiltro.Text = String.Empty
        Dev_txtFiltro.Enabled = False
        Dev_LstCP.Items.Clear()

    End Sub

    ''' <summary>
    ''' Keyboard changes to the region list reuse the mouse handler. Passing Nothing as the event
    ''' args works because that handler never reads e.
    ''' </summary>
    Private Sub Dev_LstRegiones_KeyUp(sender As Object, e As KeyEventArgs) Handles Dev_LstRegiones.KeyUp
        Dev_LstRegiones_MouseUp(Dev_LstRegiones, Nothing)
    End Sub

    Private Sub Dev_LstRegiones_MouseUp(sender As Object, e As MouseEventArgs) Handles Dev_LstRegiones.MouseUp
        ' Clears the same lists as the group click, but keeps the region selection and reloads
        ' provinces and area managers from it.
        ultimaConsulta = String.Empty
        Application.DoEvents()
        sender.Refresh()

        Dev_LstZonas.Items.Clear()
        Dev_LstConcesiones.Items.Clear()
        Dev_LstPtosVenta.Items.Clear()
        Dev_LstProvincia.Items.Clear()
        Dev_LstMunicipio.Items.Clear()
        Dev_txtFiltro.Text = String.Empty
        Dev_txtFiltro.Enabled = False
        Dev_LstCP.Items.Clear()

        ' ComprobarSelectores runs before the two fills, which read the shared VarTerritorio
        ' values. Zones and the lists below them stay empty here.
        ComprobarSelectores()
        RellenarProvincias()
        RellenarAreasManager()
    End Sub

End Class
End Namespace
