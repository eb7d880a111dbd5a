' Fills the cascading territory lists of frmInvasiones from the red_redes_7 family of tables
' through WebDs.MyReader. The lists run from regions down through zones, concessions and points of
' sale, with provinces and municipalities alongside. Most fills first run a MAX(LEN(id)) query to
' choose a padding width, then a list query that left-pads each code to that width and adds "code
' | name" items. A MouseUp on a level, or a KeyUp that forwards to it, clears every lower list and
' the municipality filter, calls ComprobarSelectores, and then refills the next level and the
' provinces. Those fills build IN (...) filters from the values held in VarTerritorio. Clicking a
' group header instead deselects that level and empties the lower lists without refilling them.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraCharts
Imports DevExpress.XtraCharts.Native
Imports DevExpress.XtraMap
Imports System.Math
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports DevExpress.XtraEditors.Controls
Imports PELRAVEL_Base


Partial Public Class frmInvasiones
    Inherits DevExpress.XtraEditors.XtraForm


#Region "Combos Territorios"

    ''' <summary>
    ''' Reloads the whole region list for the current company and network. It then deselects the
    ''' lower lists and ends with the same tail as a region MouseUp.
    ''' </summary>
    Private Sub CargarRegiones()
        Dev_LstRegiones.Items.Clear()

        Dim strMaxLongitud As String = ""
        Dim strNom As String = ""
        ' Padding width defaults to 2. It keeps that value when the MAX query returns NULL (no
        ' regions), and it also replaces a width of 1, so region codes always get at least two
        ' digits.
        Dim intLongitud As Integer = 2

        strMaxLongitud = "SELECT max(len(IDREGION)) FROM region_redes_7 REGION WHERE REGION.EMPRESA='" & Replace(UserInfo.Red, "'", "''") & "' AND REGION.ID_RED=" & UserInfo.idRed & " "
        Dim ds As New DataSet
        ds = WebDs.MyReader(strMaxLongitud, True, "YOUR_DB_PASSWORD", "Table", UserInfo.DataBase)

        ' A MAX aggregate without GROUP BY yields exactly one row even on an empty table, so
        ' Rows(0) is always present and only its value can be NULL.
        If Not ds.Tables("Table").Rows(0).IsNull(0) Then
            intLongitud = CInt(ds.Tables("Table").Rows(0)(0))
            If intLongitud = 1 Then
                intLongitud = 2
            End If
        End If

        ' Builds a string of intLongitud zeros; for example, a width of 3 gives "000".
        Dim Varceros As String = ""
        For i As Integer = 0 To intLongitud - 1
            Varceros = Varceros + "0"
        Next

        ' RIGHT(zeros + id, width) left-pads each code. With width 3, IDREGION 7 becomes '000'+'7'
        ' = '0007', and RIGHT(...,3) yields '007'.
        strNom = "SELECT RIGHT('" & Varceros & "'+cast(IDREGION AS varchar)," & intLongitud & "),NOMBRE FROM region_redes_7 REGION  WHERE REGION.EMPRESA='" & Replace(UserInfo.Red, "'", "''") & "'  AND REGION.ID_RED=" & UserInfo.idRed & " ORDER BY IDREGION"
        ds.Tables.Clear()
        ds = WebDs.MyReader(strNom, True, "YOUR_DB_PASSWORD", "Table", UserInfo.DataBase)
        If ds.Tables("Table").Rows.Count > 0 Then
            For i As Integer = 0 To (ds.Tables("Table").Rows.Count - 1)
                ' Each entry is the padded code and the name joined by " | ", for example "007 |
                ' name".
                Dev_LstRegiones.Items.Add(ds.Tables("Table").Rows(i)(0).ToString & " | " & ds.Tables("Table").Rows(i)(1).ToString)
            Next
        End If

        ' Only the lower lists are deselected here; the region list itself is rebuilt without a
        ' call to DeseleccionarCombo.
        DeseleccionarCombo(Dev_LstZonas)
        DeseleccionarCombo(Dev_LstConcesiones)
        DeseleccionarCombo(Dev_LstPtosVenta)
        DeseleccionarCombo(Dev_LstProvincia)
        DeseleccionarCombo(Dev_LstMunicipio)
        DeseleccionarCombo(Dev_LstCP)

        ' Same order as Dev_LstRegiones_MouseUp: ComprobarSelectores runs first, then the zone and
        ' province fills, which build their filters from VarTerritorio.
        ComprobarSelectores()
        RellenarZonas()
        RellenarProvincias()
    End Sub

    ''' <summary>
    ''' Loads every zone of the company and network with no region filter, unlike RellenarZonas, and
    ''' leaves every zone unselected.
    ''' </summary>
    Private Sub CargarZonas()
        Dev_LstZonas.Items.Clear()

        Dim strMaxLongitud As String = "SELECT max(len(IDZONA)) FROM zona_redes_7 ZONA WHERE ZONA.EMPRESA='" & Replace(UserInfo.Red, "'", "''") & "'"
        ' Width starts at 0 and stays 0 when the MAX query returns NULL. No minimum is applied,
        ' unlike the region width.
        Dim intLongitud As Integer = 0
        Dim ds As New DataSet
        ds = WebDs.MyReader(strMaxLongitud, True, "YOUR_DB_PASSWORD", "Table", UserInfo.DataBase)

        If Not ds.Tables("Table").Rows(0).IsNull(0) Then
            intLongitud = CInt(ds.Tables("Table").Rows(0)(0))
        End If

        Dim Varceros As String = ""
        For i As Integer = 0 To intLongitud - 1
            Varceros = Varceros + "0"
        Next

        Dim SEL As String = "SELECT RIGHT('" & Varceros & "'+cast(IDZONA AS varchar)," & intLongitud & "),NOMBRE FROM zona_redes_7 ZONA  WHERE ZONA.EMPRESA='" & Replace(UserInfo.Red, "'", "''") & "'and zona.ID_RED=" & UserInfo.idRed & " ORDER BY IDZONA"
        ds.Tables.Clear()
        ds = WebDs.MyReader(SEL, True, "YOUR_DB_PASSWORD", "Table", UserInfo.DataBase)
        If ds.Tables("Table").Rows.Count > 0 Then
            For i As Integer = 0 To (ds.Tables("Table").Rows.Count - 1)
                Dev_LstZonas.Items.Add(ds.Tables("Table").Rows(i)(0).ToString & " | " & ds.Tables("Table").Rows(i)(1).ToString)
            Next
        End If

        ' Walks every item and deselects it, so no zone is preselected after loading.
        For i As Integer = 0 To Dev_LstZonas.ItemCount - 1
            Dev_LstZonas.SetSelected(i, False)
        Next
    End Sub

    ''' <summary>
    ''' Rebuilds the zone list for the regions in VarTerritorio.Var_Region. Zones, concessions and
    ''' provinces are cleared first. When no region is set, all three stay empty and no query runs.
    ''' </summary>
    Private Sub RellenarZonas()
        Dev_LstZonas.Items.Clear()
        Dev_LstConcesiones.Items.Clear()
        Dev_LstProvincia.Items.Clear()

        If VarTerritorio.Var_Region <> "" Then
            Dim intLongitud As Integer = 0
            ' The width comes from the IDZONA column of red_redes_7 rather than the zone table,
            ' filtered by company and network.
            Dim strMaxLongitud As String = "SELECT max(len(IDZONA)) FROM red_redes_7 RED WHERE RED.EMPRESA='" & Replace(UserInfo.Red, "'", "''") & "' and ID_RED=" & UserInfo.idRed & " "
            Dim ds As New DataSet
            ds = WebDs.MyReader(strMaxLongitud, True, "YOUR_DB_PASSWORD", "Table", UserInfo.DataBase)

            If Not ds.Tables("Table").Rows(0).IsNull(0) Then
                intLongitud = CInt(ds.Tables("Table").Rows(0)(0))
            End If

            Dim Varceros As String = ""
            For i As Integer = 0 To intLongitud - 1
                Varceros = Varceros + "0"
            Next

            ' Links zones to regions through provinces: idr_idp maps IDPROV to IDREGION, red rows
            ' carry IDPROV and IDZONA, and zona supplies the name. DISTINCT collapses the many red
            ' rows that share a zone into one entry per zone.
            Dim SEL As String = "SELECT distinct RIGHT('" & Varceros & "'+cast(ZONA.IDZONA AS varchar)," & intLongitud & ") AS IDZONA, zona.NOMBRE FROM idr_idp_redes_7 idr_idp " & " INNER JOIN (red_redes_7 red INNER JOIN zona_redes_7 zona ON red.IDZONA = zona.IDZONA " & " and RED.ID_RED=" & UserInfo.idRed & " and red.ID_RED=zona.ID_RED) ON " & " idr_idp.IDPROV = red.IDPROV WHERE idr_idp.IDREGION in(" & VarTerritorio.Var_Region & ") " & " AND red.EMPRESA='" & Replace(UserInfo.Red, "'", "''") & "' and RED.ID_RED=" & UserInfo.idRed & " AND idr_idp.EMPRESA = red.EMPRESA " & " AND idr_idp.ID_RED = red.ID_RED ORDER BY IDZONA"
            ds.Tables.Clear()
            ds = WebDs.MyReader(SEL, True, "YOUR_DB_PASSWORD", "Table", UserInfo.DataBase)
            If ds.Tables("Table").Rows.Count > 0 Then
                For i As Integer = 0 To (ds.Tables("Table").Rows.Count - 1)

                    Dev_LstZonas.Items.Add(ds.Tables("Table").Rows(i)(0).ToString & " | " & ds.Tables("Table").Rows(i)(1).ToString)

                Next
            End If

            For i As Integer = 0 To Dev_LstZonas.ItemCount - 1
                Dev_LstZonas.SetSelected(i, False)
            Next

        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the concession list for the zones in VarTerritorio.Var_Zona, and narrows it further
    ''' to the selected regions when Var_Region is set. Only the zone MouseUp handler calls it, and
    ''' only once a zone is selected.
    ''' </summary>
    Private Sub RellenarConcesiones()
        Dev_LstConcesiones.Items.Clear()
        Dim SEL As String
        ' A width of 3 is used when the MAX query returns NULL. This width query filters by
        ' company only.
        Dim intLongitud As Integer = 3
        SEL = "SELECT max(len(IDCONCESION)) FROM red_redes_7 RED WHERE RED.EMPRESA='" & Replace(UserInfo.Red, "'", "''") & "' "
        Dim ds As New DataSet
        ds = WebDs.MyReader(SEL, True, "YOUR_DB_PASSWORD", "Table", UserInfo.DataBase)

        If Not ds.Tables("Table").Rows(0).IsNull(0) Then
            intLongitud = CInt(ds.Tables("Table").Rows(0)(0))
        End If

        Dim Varceros As String = ""
        For i As Integer = 0 To intLongitud - 1
            Varceros = Varceros + "0"
        Next

        ' Base query: concessions in the selected zones, reached through red rows that match both
        ' IDZONA and IDCONCESION. Their provinces must also appear in idr_idp for the same company
        ' and network.
        SEL = "SELECT distinct RIGHT('" & Varceros & "'+cast(concesion.IDCONCESION AS varchar)," & intLongitud & ") AS IDCONCESION, concesion.NOMBRE,concesion.IDZONA " & "FROM idr_idp_redes_7 idr_idp  " & "INNER JOIN (red_redes_7 red INNER JOIN concesion_redes_7 concesion ON red.IDZONA = concesion.IDZONA " & " and RED.ID_RED=" & UserInfo.idRed & " and red.ID_RED=concesion.ID_RED " & " AND red.IDCONCESION = concesion.IDCONCESION) ON " & " idr_idp.IDPROV = red.IDPROV " & "WHERE concesion.IDZONA in(" & VarTerritorio.Var_Zona & ") " & " AND red.EMPRESA='" & Replace(UserInfo.Red, "'", "''") & "' AND red.ID_RED=" & UserInfo.idRed & " AND idr_idp.EMPRESA = red.EMPRESA AND idr_idp.ID_RED = red.ID_RED  ORDER BY concesion.IDZONA,IDCONCESION"

        ' With a region set, the base query is replaced wholesale by one that adds the
        ' idr_idp.IDREGION filter. The joins and the zone filter stay the same.
        If VarTerritorio.Var_Region <> "" Then
            SEL = "SELECT distinct RIGHT('" & Varceros & "'+cast(concesion.IDCONCESION AS varchar)," & intLongitud & ") AS IDCONCESION, concesion.NOMBRE,concesion.IDZONA " & "FROM idr_idp_redes_7 idr_idp  " & "INNER JOIN (red_redes_7 red INNER JOIN concesion_redes_7 concesion ON red.IDZONA = concesion.IDZONA " & " and RED.ID_RED=" & UserInfo.idRed & " and red.ID_RED=concesion.ID_RED " & " AND red.IDCONCESION = concesion.IDCONCESION) ON " & " idr_idp.IDPROV = red.IDPROV " & "WHERE idr_idp.IDREGION in(" & VarTerritorio.Var_Region & ") " & " AND concesion.idzona in(" & VarTerritorio.Var_Zona & ") " & " AND red.EMPRESA='" & Replace(UserInfo.Red, "'", "''") & "' and RED.ID_RED=" & UserInfo.idRed & " AND idr_idp.EMPRESA = red.EMPRESA AND idr_idp.ID_RED = red.ID_RED ORDER BY concesion.IDZONA,IDCONCESION;"
        End If

        ds.Tables.Clear()
        ds = WebDs.MyReader(SEL, True, "YOUR_DB_PASSWORD", "Table", UserInfo.DataBase)
        If ds.Tables("Table").Rows.Count > 0 Then
            For i As Integer = 0 To (ds.Tables("Table").Rows.Count - 1)

                ' IDZONA is selected because SELECT DISTINCT requires the ORDER BY columns in its
                ' select list, but it is not displayed. Ordering by zone first lists the
                ' concessions grouped by zone.
                Dev_LstConcesiones.Items.Add(ds.Tables("Table").Rows(i)(0).ToString & " | " & ds.Tables("Table").Rows(i)(1).ToString)

            Next
        End If

        For i As Integer = 0 To Dev_LstConcesiones.ItemCount - 1
            Dev_LstConcesiones.SetSelected(i, False)
        Next
    End Sub

    ''' <summary>
    ''' Rebuilds the point-of-sale list. Each territory filter is appended only when its
    ''' VarTerritorio value is non-empty, so an empty level means no restriction at that level.
    ''' </summary>
    Private Sub RellenarPuntosVenta()

        Dev_LstPtosVenta.Items.Clear()
        Dim SEL As String
        ' A width of 3 is used when MAX(LEN(IDPV)) is NULL.
        Dim intLongitud As Integer = 3
        SEL = "SELECT max(len(IDPV)) FROM red_redes_7 RED WHERE RED.EMPRESA='" & Replace(UserInfo.Red, "'", "''") & "' "
        Dim ds As New DataSet
        ds = WebDs.MyReader(SEL, True, "YOUR_DB_PASSWORD", "Table", UserInfo.DataBase)

        If Not ds.Tables("Table").Rows(0).IsNull(0) Then
            intLongitud = CInt(ds.Tables("Table").Rows(0)(0))
        End If

        Dim Varceros As String = ""
        For i As Integer = 0 To intLongitud - 1
            Varceros = Varceros + "0"
        Next

        ' The join chain runs idr_idp (province to region) to red (province, zone, concession) to
        ' concesion to puntos, and each link also matches the network ID.
        SEL = "SELECT DISTINCT RIGHT('" & Varceros & "' + Cast(puntos.IDpv AS VARCHAR)," & intLongitud & ") AS IDPV,puntos.NOMBRE,puntos.IDZONA "
        SEL += "FROM idr_idp_redes_7 idr_idp INNER JOIN (red_redes_7 red INNER JOIN (concesion_redes_7 concesion INNER JOIN puntosventa_redes_7 puntos "
        SEL += "ON concesion.IDZONA = puntos.IDZONA AND concesion.ID_RED = " & UserInfo.idRed & " AND concesion.ID_RED = puntos.ID_RED AND concesion.IDCONCESION = puntos.IDCONCESION) "
        SEL += "ON red.IDZONA = concesion.IDZONA AND RED.ID_RED = " & UserInfo.idRed & " AND red.ID_RED = concesion.ID_RED AND red.IDCONCESION = concesion.IDCONCESION) "
        SEL += "ON idr_idp.IDPROV = red.IDPROV "
        SEL += "WHERE  red.EMPRESA = '" & Replace(UserInfo.Red, "'", "''") & "' "

        ' Example: Var_Region "1,2", Var_Zona "5" and an empty Var_Concesion add "AND
        ' idr_idp.IDREGION IN(1,2) AND concesion.idzona IN(5)" and no IDCONCESION clause.
        If VarTerritorio.Var_Region <> "" Then
            SEL += "AND idr_idp.IDREGION IN(" & VarTerritorio.Var_Region & ") "
        End If

        If VarTerritorio.Var_Zona <> "" Then
            SEL += "AND concesion.idzona IN(" & VarTerritorio.Var_Zona & ") "
        End If

        If VarTerritorio.Var_Concesion <> "" Then
            SEL += "AND puntos.IDCONCESION IN (" & VarTerritorio.Var_Concesion & ") "
        End If
        ' The WHERE already holds the EMPRESA condition and every optional clause begins with AND,
        ' so any combination of filters yields valid SQL before these fixed conditions.
        SEL += "AND RED.ID_RED = " & UserInfo.idRed & " "
        SEL += "AND idr_idp.EMPRESA = red.EMPRESA "
        SEL += "AND idr_idp.ID_RED = red.ID_RED "
        SEL += "ORDER  BY puntos.IDZONA, IDPV  "

        ds.Tables.Clear()
        ds = WebDs.MyReader(SEL, True, "YOUR_DB_PASSWORD", "Table", UserInfo.DataBase)
        If ds.Tables("Table").Rows.Count > 0 Then
            For i As Integer = 0 To (ds.Tables("Table").Rows.Count - 1)

                Dev_LstPtosVenta.Items.Add(ds.Tables("Table").Rows(i)(0).ToString & " | " & ds.Tables("Table").Rows(i)(1).ToString)

            Next
        End If

        For i As Integer = 0 To Dev_LstPtosVenta.ItemCount - 1
            Dev_LstPtosVenta.SetSelected(i, False)
        Next
    End Sub

    ''' <summary>
    ''' Rebuilds the province list. The branches are tested in order and the first match wins:
    ''' network "0", then a selected zone, then Var_Region equal to Str(0), then any other non-empty
    ''' region. With none of these, the list stays cleared and the method exits before querying.
    ''' </summary>
    Private Sub RellenarProvincias()

        Dim SEL As String = ""
        Dev_LstProvincia.Items.Clear()

        ' For network "0", the list comes straight from the user's province table, keyed by user,
        ' password, product and database. Any region or zone selection is ignored.
        If UserInfo.idRed = "0" Then

            ' Province codes are padded to two digits; for example, IDPROV 8 gives
            ' RIGHT('00'+'8',2) = '08'.
            SEL = "Select DISTINCT RIGHT('00'+cast(IDPROV AS varchar),2), PROVINCIA "
            SEL += "from administracionOnline.dbo.usrProvinciasOnline "
            SEL += "where IdUser = '" & Replace(UserInfo.IdUser, "'", "''") & "' "
            SEL += "and PassUser = '" & Replace(UserInfo.PassUser, "'", "''") & "' "
            SEL += "and Product = '" & Replace(UserInfo.Product, "'", "''") & "' "
            SEL += "and BbDd = '" & Replace(UserInfo.DataBase, "'", "''") & "' "

        ElseIf VarTerritorio.Var_Zona <> "" Then

            ' With a concession selected, provinces are limited to red rows in those concessions;
            ' otherwise only the zone filter applies. Both queries also require the regions in
            ' Var_Region and the user's credentials.
            If VarTerritorio.Var_Concesion <> "" Then
                SEL = "SELECT DISTINCT RIGHT('00'+cast(idr_idp.IDPROV AS varchar),2), provincia.PROVINCIA " _
            & "FROM idr_idp_redes_7 idr_idp " _
            & "INNER JOIN  administracionOnline.dbo.usrProvinciasOnline AS PROVINCIA ON idr_idp.IDPROV = provincia.IDPROV " _
            & " INNER JOIN red_redes_7 red ON provincia.IDPROV = red.IDPROV " _
            & "WHERE idr_idp.IDREGION In (" + VarTerritorio.Var_Region + ") " _
            & " AND red.IDZONA In (" + VarTerritorio.Var_Zona + ") " _
            & "AND red.IDCONCESION In(" + VarTerritorio.Var_Concesion + ")  and IdUser='" + Replace(UserInfo.IdUser, "'", "''") + "' and  PassUser='" + Replace(UserInfo.PassUser, "'", "''") + "' and  Product='" + Replace(UserInfo.Product, "'", "''") + "' and  BbDd='" + Replace(UserInfo.DataBase, "'", "''") + "' and idr_idp.ID_RED=" & UserInfo.idRed & "  and idr_idp.ID_RED=red.ID_RED " _
            & " ORDER BY provincia.PROVINCIA"
            Else
                SEL = "SELECT DISTINCT RIGHT('00'+cast(idr_idp.IDPROV AS varchar),2), provincia.PROVINCIA " _
                & "FROM idr_idp_redes_7 idr_idp " _
                & "INNER JOIN  administracionOnline.dbo.usrProvinciasOnline AS PROVINCIA ON idr_idp.IDPROV = provincia.IDPROV " _
                & " INNER JOIN red_redes_7 red ON provincia.IDPROV = red.IDPROV " _
                & " WHERE idr_idp.IDREGION In (" + VarTerritorio.Var_Region + ") " _
                & "AND red.IDZONA In (" + VarTerritorio.Var_Zona + ")  and IdUser='" + Replace(UserInfo.IdUser, "'", "''") + "' and  PassUser='" + Replace(UserInfo.PassUser, "'", "''") + "' and  Product='" + Replace(UserInfo.Product, "'", "''") + "' and  BbDd='" + Replace(UserInfo.DataBase, "'", "''") + "' and idr_idp.ID_RED=" & UserInfo.idRed & "  and idr_idp.ID_RED=red.ID_RED " _
                & " ORDER BY provincia.PROVINCIA"
            End If

        ElseIf VarTerritorio.Var_Region = Str(0) Then
            ' Str(0) returns " 0" with a leading sign space, so this branch runs only when
            ' Var_Region holds exactly that text. A desgloseProvincial of 1 or 3 reads the default
            ' province table, and any other value reads the user's own list.
            If UserInfo.desgloseProvincial = 1 Or UserInfo.desgloseProvincial = 3 Then
                SEL = "Select RIGHT('00'+cast(IdProv AS varchar),2),provincia from administracionOnline.dbo.provinciasDefaultOnline  order by provincia"
            Else
                SEL = "Select RIGHT('00'+cast(IdProv AS varchar),2),provincia from administracionOnline.dbo.usrProvinciasOnline  where iduser='" & Replace(UserInfo.IdUser, "'", "''") & "'  and passuser='" & Replace(UserInfo.PassUser, "'", "''") & "' and  Product='" & Replace(UserInfo.Product, "'", "''") & "' and  BbDd='" & Replace(UserInfo.DataBase, "'", "''") & "' order by provincia"
            End If
        ElseIf VarTerritorio.Var_Region <> "" Then
            ' Returns the provinces of the selected regions that also appear in the user's
            ' province list. The join filters usrProvinciasOnline by the user's credentials.
            SEL = "SELECT distinct RIGHT('00'+cast(idr_idp.IDPROV AS varchar),2), provincia.PROVINCIA " _
                & "FROM idr_idp_redes_7 idr_idp " _
                & "INNER JOIN  administracionOnline.dbo.usrProvinciasOnline AS PROVINCIA ON idr_idp.IDPROV = provincia.IDPROV  " _
                & "WHERE idr_idp.IDREGION in(" + VarTerritorio.Var_Region + ") " _
                & " and IdUser='" + Replace(UserInfo.IdUser, "'", "''") + "' and  PassUser='" + Replace(UserInfo.PassUser, "'", "''") + "' and  Product='" + Replace(UserInfo.Product, "'", "''") + "' and  BbDd='" + Replace(UserInfo.DataBase, "'", "''") + "' and idr_idp.ID_RED=" + UserInfo.idRed + "  ORDER BY provincia.PROVINCIA;"
        Else
            Exit Sub
        End If

        Dim ds As New DataSet
        ds = WebDs.MyReader(SEL, True, "YOUR_DB_PASSWORD", "Table", UserInfo.DataBase)
        If ds.Tables("Table").Rows.Count > 0 Then
            For i As Integer = 0 To (ds.Tables("Table").Rows.Count - 1)

                Dev_LstProvincia.Items.Add(ds.Tables("Table").Rows(i)(0).ToString & " | " & ds.Tables("Table").Rows(i)(1).ToString)

            Next
        End If

        ' When limpiando is set, the provinces are reselected through
        ' seleccionarProvinciasUsuario; otherwise every province starts unselected.
        If limpiando Then
            seleccionarProvinciasUsuario(Dev_LstProvincia)
        Else
            For i As Integer = 0 To Dev_LstProvincia.ItemCount - 1
                Dev_LstProvincia.SetSelected(i, False)
            Next
        End If

    End Sub

    ''' <summary>
    ''' Fills the municipalities whose names start with the text in Dev_txtFiltro. With an empty
    ''' filter it does nothing, and the current municipality and postcode lists stay untouched.
    ''' </summary>
    Private Sub RellenarMunicipiosFiltro()

        If Dev_txtFiltro.Text <> "" Then

            Dim SEL As String = ""
            Dim WHERE As String = ""
            Dev_LstMunicipio.Items.Clear()
            Dev_LstCP.Items.Clear()

            SEL = "SELECT distinct red.NMUNI FROM idr_idp_redes_7 idr_idp " _
                & "INNER JOIN red_redes_7 red ON idr_idp.IDPROV = red.IDPROV "

            ' The province filter is always applied, so Var_Provincia needs at least one value.
            ' The match is by prefix: a filter of "SAN" becomes LIKE 'SAN%', and any typed quote
            ' is doubled first.
            WHERE = "WHERE idr_idp.IDPROV In (" + VarTerritorio.Var_Provincia + ") " _
                    & "AND red.NMUNI LIKE '" & Replace(Dev_txtFiltro.Text, "'", "''") & "%' "

            ' Region, zone and concession narrow the result only when set, and each is appended
            ' with a leading AND.
            If VarTerritorio.Var_Region <> "" Then
                WHERE += "AND idr_idp.IDREGION In (" & VarTerritorio.Var_Region & ") "
            End If

            If VarTerritorio.Var_Zona <> "" Then
                WHERE += "AND red.IDZONA In (" & VarTerritorio.Var_Zona & ") "
            End If
            If VarTerritorio.Var_Concesion <> "" Then
                WHERE += "AND red.IDCONCESION In (" & VarTerritorio.Var_Concesion & ") "
            End If

            WHERE += " AND red.EMPRESA ='" + Replace(UserInfo.Red, "'", "''") + "' AND red.ID_RED =" & UserInfo.idRed & " AND red.EMPRESA=idr_idp.EMPRESA  AND red.ID_RED=idr_idp.ID_RED "

            SEL += WHERE + "ORDER BY red.nmuni"
            Dim ds As New DataSet
            ds = WebDs.MyReader(SEL, True, "YOUR_DB_PASSWORD", "Table", UserInfo.DataBase)
            If ds.Tables("Table").Rows.Count > 0 Then
                For i As Integer = 0 To (ds.Tables("Table").Rows.Count - 1)
                    ' Items are plain municipality names with no code prefix, unlike the other
                    ' lists.
                    Dev_LstMunicipio.Items.Add(ds.Tables("Table").Rows(i)(0).ToString)
                Next
            End If

            For i As Integer = 0 To Dev_LstMunicipio.ItemCount - 1
                Dev_LstMunicipio.SetSelected(i, False)
            Next

        End If
    End Sub

    ''' <summary>
    ''' Clicking the region group header clears the region selection and empties every lower list
    ''' and the filter, without refilling anything.
    ''' </summary>
    Private Sub GrpRegiones_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GrpRegiones.Click
        DeseleccionarCombo(Dev_LstRegiones)
        Dev_LstZonas.Items.Clear()
        Dev_LstConcesiones.Items.Clear()
        Dev_LstPtosVenta.Items.Clear()
        Dev_LstProvincia.Items.Clear()
        Dev_LstMunicipio.Items.Clear()
        Dev_txtFiltro.Text = ""
        Dev_txtFiltro.Enabled = False
        Dev_LstCP.Items.Clear()
    End Sub

    ''' <summary>
    ''' Keyboard changes to the selection go through the mouse handler, which never reads e, so
    ''' passing Nothing is enough.
    ''' </summary>
    Private Sub Dev_LstRegiones_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Dev_LstRegiones.KeyUp
        Dev_LstRegiones_MouseUp(Dev_LstRegiones, Nothing)
    End Sub

    Private Sub Dev_LstRegiones_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Dev_LstRegiones.MouseUp
        ultimaConsulta = ""
        ' DoEvents processes pending window messages and Refresh repaints the list before the
        ' slower queries below. Because sender is typed As Object, the Refresh call is late-bound.
        System.Windows.Forms.Application.DoEvents()
        sender.Refresh()
        ' Everything below the region level is emptied and the municipality filter is disabled
        ' before zones and provinces are refilled.
        Dev_LstZonas.Items.Clear()
        Dev_LstConcesiones.Items.Clear()
        Dev_LstPtosVenta.Items.Clear()
        Dev_LstProvincia.Items.Clear()
        Dev_LstMunicipio.Items.Clear()
        Dev_txtFiltro.Text = ""
        Dev_txtFiltro.Enabled = False
        Dev_LstCP.Items.Clear()

        ComprobarSelectores()
        RellenarZonas()
        RellenarProvincias()
    End Sub

    ''' <summary>
    ''' Group header click for zones: deselects the zones and empties the lower lists without
    ''' refilling them.
    ''' </summary>
    Private Sub GrpZonas_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GrpZonas.Click
        DeseleccionarCombo(Dev_LstZonas)
        Dev_LstConcesiones.Items.Clear()
        Dev_LstPtosVenta.Items.Clear()
        Dev_LstProvincia.Items.Clear()
        Dev_LstMunicipio.Items.Clear()
        Dev_txtFiltro.Text = ""
        Dev_txtFiltro.Enabled = False
        Dev_LstCP.Items.Clear()
    End Sub

    Private Sub Dev_LstZonas_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Dev_LstZonas.KeyUp
        Dev_LstZonas_MouseUp(Dev_LstZonas, Nothing)
    End Sub

    ''' <summary>
    ''' Ignores the event when no zone is selected, and skips clearing and refilling the lower lists
    ''' while cargando is True.
    ''' </summary>
    Private Sub Dev_LstZonas_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Dev_LstZonas.MouseUp
        If Not sender.SelectedIndex = -1 Then

            ultimaConsulta = ""
            System.Windows.Forms.Application.DoEvents()
            sender.Refresh()
            If Not cargando Then
                Dev_LstConcesiones.Items.Clear()
                Dev_LstPtosVenta.Items.Clear()
                Dev_LstProvincia.Items.Clear()
                Dev_LstMunicipio.Items.Clear()
                Dev_txtFiltro.Text = ""
                Dev_txtFiltro.Enabled = False
                Dev_LstCP.Items.Clear()
                ComprobarSelectores()
                ' Concessions and provinces are refilled, while points of sale stay empty until a
                ' concession is chosen.
                RellenarConcesiones()
                Dev_LstPtosVenta.Items.Clear()
                RellenarProvincias()
            End If
        End If
    End Sub


    ''' <summary>
    ''' Group header click for concessions: deselects the concessions and empties the lists below
    ''' them without refilling.
    ''' </summary>
    Private Sub GrpConcesiones_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GrpConcesiones.Click
        DeseleccionarCombo(Dev_LstConcesiones)
        Dev_LstPtosVenta.Items.Clear()
        Dev_LstProvincia.Items.Clear()
        Dev_LstMunicipio.Items.Clear()
        Dev_txtFiltro.Text = ""
        Dev_txtFiltro.Enabled = False
        Dev_LstCP.Items.Clear()
    End Sub

    Private Sub Dev_LstConcesiones_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Dev_LstConcesiones.KeyUp
        Dev_LstConcesiones_MouseUp(Dev_LstConcesiones, Nothing)
    End Sub


    ''' <summary>
    ''' Unlike the zone handler, this one makes no selection check. The point-of-sale list is
    ''' cleared and refilled only when UserInfo.PuntosVenta is set; otherwise it keeps whatever it
    ''' held.
    ''' </summary>
    Private Sub Dev_LstConcesiones_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Dev_LstConcesiones.MouseUp

        If Not cargando Then

            ultimaConsulta = ""
            System.Windows.Forms.Application.DoEvents()
            sender.Refresh()
            If UserInfo.PuntosVenta Then
                Dev_LstPtosVenta.Items.Clear()
            End If
            Dev_LstProvincia.Items.Clear()
            Dev_LstMunicipio.Items.Clear()
            Dev_txtFiltro.Text = ""
            Dev_txtFiltro.Enabled = False
            Dev_LstCP.Items.Clear()
            ComprobarSelectores()
            If UserInfo.PuntosVenta Then
                RellenarPuntosVenta()
            End If
            RellenarProvincias()
        End If
    End Sub

#End Region

End Class
