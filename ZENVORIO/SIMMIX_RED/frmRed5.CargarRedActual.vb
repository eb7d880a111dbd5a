Imports System.Data.SqlClient
Imports PELRAVEL_Base
Imports ZENVORIO.SIMMIX_RED.Declaraciones
Imports Nevron.Presentation
Imports DevExpress.Charts.Native
Imports DevExpress.Office.Utils
Imports Nevron.Maps.ShapeFile

Namespace SIMMIX_RED
Partial Public Class frmRed5
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' OcultarGruposMantenimiento runs first for every tab value. Then only the group controls of
    ''' the named tab are enabled or disabled. Any other tab value changes nothing beyond hiding the
    ''' groups.
    ''' </summary>
    Private Sub HabilitarControles(tab As String, ByVal MyBoolean As Boolean)
        OcultarGruposMantenimiento()

        Select Case tab
            Case constTabASIGNACION

                GCAsigProvincias.Enabled = MyBoolean
                GCAsigCPs.Enabled = MyBoolean
                GCAsigMunicipios.Enabled = MyBoolean
                GCAsigFiltro.Enabled = MyBoolean

            Case constTabMANTENIMIENTO


                GCMantAM.Enabled = MyBoolean
                Dev_lstMantAM.Enabled = MyBoolean
                GCMantZonas.Enabled = MyBoolean
                Dev_lstMantZonas.Enabled = MyBoolean
                GCMantConcesiones.Enabled = MyBoolean
                Dev_lstMantConcesiones.Enabled = MyBoolean
                GCMantpv.Enabled = MyBoolean
                Dev_lstMantPV.Enabled = MyBoolean
                GCMantRegiones.Enabled = MyBoolean
                Dev_lstMantRegiones.Enabled = MyBoolean
                GCMantProvincias.Enabled = MyBoolean
                Dev_lstMantProvincias.Enabled = MyBoolean
        End Select
    End Sub


    ''' <summary>
    ''' With no argument, the currently selected tab's name is used. All the navigation tiles and
    ''' buttons are hidden first, and then only those for the page are shown again. The third tab
    ''' page is always made visible.
    ''' </summary>
    Private Sub CambiarPagina(Optional ByVal page As String = "")

        If page = "" Then
            page = Dev_DockTab.SelectedTabPage.Name
        End If
        Dev_DockTab.TabPages(2).PageVisible = True
        tilenavRegiones.Tile.Visible = False

        tilenavAmanager.Tile.Visible = False
        tilenavZonas.Tile.Visible = False
        tilenavConcesiones.Tile.Visible = False
        navMostrar.Visible = False
        tilenavPuntosVenta.Tile.Visible = False
        tilenavPuntosVentaASIG.Tile.Visible = False

        navBorrarTerr.Visible = False
        navMantener.Visible = False
        navPublicar.Visible = False
        navBorrar.Visible = False
        navImprimir.Visible = False
        navAsignar.Visible = False
        chkMostrarID.Visible = False
        chkUnirFilas.Visible = False

        ' tilenavTerritorio is not part of the reset above, so pages that do not set it keep its
        ' previous visibility.
        Select Case page
            Case "Dev_Asignacion"

                navMantener.Visible = True
                navPublicar.Visible = True
                navImprimir.Visible = True
                navAsignar.Visible = True
                navBorrar.Visible = True

                navBorrarTerr.Visible = True
                ' The point-of-sale tiles appear only when UserInfo.PuntosVenta is set.
                If UserInfo.PuntosVenta Then tilenavPuntosVentaASIG.Tile.Visible = True

                tilenavRegiones.Tile.Visible = False
                tilenavAmanager.Tile.Visible = False
                tilenavZonas.Tile.Visible = False
                tilenavConcesiones.Tile.Visible = False
                navMostrar.Visible = False

                tilenavTerritorio.Visible = True
                chkMostrarID.Visible = True
                chkUnirFilas.Visible = True
            Case "Dev_Mantenimiento"


                tilenavRegiones.Tile.Visible = True
                tilenavAmanager.Tile.Visible = True
                tilenavZonas.Tile.Visible = True
                tilenavConcesiones.Tile.Visible = True
                tilenavTerritorio.Visible = True
                navMostrar.Visible = True
                navBorrarTerr.Visible = True

                If UserInfo.PuntosVenta Then tilenavPuntosVenta.Tile.Visible = True

                navMantener.Visible = True
                navPublicar.Visible = True
                navBorrar.Visible = True
                navImprimir.Visible = True
                navAsignar.Visible = True
                chkMostrarID.Visible = True
                chkUnirFilas.Visible = True
            Case "Dev_Mapa"

                tilenavTerritorio.Visible = False

            Case "Dev_Arbol"

                navMantener.Visible = True
                navPublicar.Visible = True
                navImprimir.Visible = True
                navAsignar.Visible = True
                navBorrar.Visible = True

                chkMostrarID.Visible = False
                chkUnirFilas.Visible = False

                tilenavTerritorio.Visible = False
            ' An unknown page name moves the selection back to the first tab.
            Case Else
                Dev_DockTab.SelectedTabPage = Dev_DockTab.TabPages(0)

        End Select

        Update()


    End Sub


    ''' <summary>
    ''' Restores the screen from the user's Redes_Mantenimiento row, which CargarRed writes. If a
    ''' row exists, the lists are refilled, the download and last-modified dates are shown, and the
    ''' navigation is enabled. With no row, the form shows "Sin red" and hides the tab control. Only
    ''' navMantener and navBorrar stay visible then, so a network can still be loaded.
    ''' </summary>
    Private Sub CargarRedActual()
        Dim dsRedMantenimiento As New DataSet
        Try

            dsRedMantenimiento = MyReader("Select * from Redes_Mantenimiento where ID_USER = '" & UserInfo.IdUnico & "' ", True, "YOUR_PASSWORD", "Table", UserInfo.DataBase)


            ' Only the first row is read. CargarRed deletes the user's row before inserting a new
            ' one.
            If dsRedMantenimiento.Tables(0).Rows.Count > 0 Then

                RellenarAreasManager()
                RellenarRegiones()
                RellenarProvinciasAsignacion()

                lblNombreEmpresa.Text = dsRedMantenimiento.Tables(0).Rows(0)("NOMBRE_EMPRESA").ToString & " - " & dsRedMantenimiento.Tables(0).Rows(0)("NOMBRE_RED").ToString
                lblFechaDescarga.Visible = True
                lblDatoFechaDesc.Visible = True
                ' The date is turned into text and parsed again with Convert.ToDateTime, so the
                ' text must be readable as a date in the current culture.
                lblDatoFechaDesc.Text =
                    Convert.ToDateTime(dsRedMantenimiento.Tables(0).Rows(0)("FECHA_DESCARGA").ToString).ToShortDateString & " " &
                    Convert.ToDateTime(dsRedMantenimiento.Tables(0).Rows(0)("FECHA_DESCARGA").ToString).ToShortTimeString()
                ' A null ULTIMA_MOD means no edit has happened since the download.
                If dsRedMantenimiento.Tables(0).Rows(0)("ULTIMA_MOD") Is DBNull.Value Then
                    lblLastMod.Visible = False

                    lblDatoLastMod.Text = ""
                Else
                    lblLastMod.Visible = True
                    lblDatoLastMod.Visible = True

                    lblDatoLastMod.Text = Convert.ToDateTime(dsRedMantenimiento.Tables(0).Rows(0)("ULTIMA_MOD").ToString).ToShortDateString & " " & Convert.ToDateTime(dsRedMantenimiento.Tables(0).Rows(0)("ULTIMA_MOD").ToString).ToShortTimeString()
                End If

                LimpiarGrids()
                tilenavRegiones.Tile.Visible = True

                tilenavZonas.Tile.Visible = True
                tilenavConcesiones.Tile.Visible = True

                navMostrar.Visible = True
                tilenavPuntosVenta.Tile.Visible = True

                navMantener.Visible = True
                navPublicar.Visible = True

                navImprimir.Visible = True
                navAsignar.Visible = True
                Dev_DockTab.Visible = True
            Else
                lblNombreEmpresa.Text = "Sin red"
                lblFechaDescarga.Visible = False
                lblDatoFechaDesc.Visible = False
                lblLastMod.Visible = False
                lblDatoLastMod.Visible = False


                tilenavRegiones.Tile.Visible = False

                tilenavZonas.Tile.Visible = False
                tilenavConcesiones.Tile.Visible = False


                navMostrar.Visible = False

                tilenavPuntosVenta.Tile.Visible = False
                navAsignar.Visible = False
                navMantener.Visible = True
                navPublicar.Visible = False
                navBorrar.Visible = True
                navImprimir.Visible = False

                Dev_DockTab.Visible = False
            End If
        Catch ex As Exception
            ' Any error while querying or parsing the dates is reported with the full exception
            ' text.
            MessageBox.Show("Error cargando la red actual." & vbCrLf & ex.ToString, "Simmix", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' After a region click, the provinces list is filled for the selected region. Then a grid
    ''' query is run that joins arma_7, zona_7, concesion_7, red_7, puntosventa_7 and idr_idp_7 for
    ''' this user and company with the provinces table, limited to the selected regions.
    ''' </summary>
    Private Sub Dev_lstMantRegiones_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Dev_lstMantRegiones.MouseUp
        If Dev_lstMantRegiones.SelectedIndex >= 0 Then
            Dim Id_regiones As String = ""
            Dim lstRegiones As New List(Of String)
            ' GetList fills Id_regiones from the list's selection. Its text goes straight into IN
            ' (...), so it must be a valid SQL value list.
            GetList(Dev_lstMantRegiones, Id_regiones, lstRegiones)
            RellenarProvincias()

            Dim Consulta As String = " SELECT DISTINCT arma_7.IDARMA as [" & UserInfo.nivelesRed.Nivel1_Id & "],ArMa_7.NOMBRE AS [" & UserInfo.nivelesRed.Nivel1 & "],"
            Consulta &= " zona_7.IDZONA as [" & UserInfo.nivelesRed.Nivel2_Id & "],zona_7.NOMBRE AS [" & UserInfo.nivelesRed.Nivel2 & "],"
            Consulta &= " concesion_7.IDCONCESION as [" & UserInfo.nivelesRed.Nivel3_Id & "],concesion_7.CODCONCESION as [" & UserInfo.nivelesRed.Nivel3_Cod & "],concesion_7.NOMBRE  AS [" & UserInfo.nivelesRed.Nivel3 & "],"
            Consulta &= " puntosventa_7.IDPV as [" & UserInfo.nivelesRed.Nivel4_Id & "],puntosventa_7.CODPV as [" & UserInfo.nivelesRed.Nivel4_Cod & "],puntosventa_7.NOMBRE  AS [" & UserInfo.nivelesRed.Nivel4 & "],"
            ' Pads the postcode to five characters, so 8001 becomes "08001". The casting of IDPROV
            ' in RellenarProvincias works the same way.
            Consulta &= " red_7.IDPROV,provincia.PROVINCIA AS PROVINCIA, RIGHT('0'+cast(red_7.CPOST AS varchar),5) AS CP, red_7.NMUNI AS MUNICIPIO "
            Consulta &= " ,red_7.SPLIT as [SPLIT(%)] "
            Consulta &= " FROM (Arma_7 INNER JOIN zona_7 ON arma_7.IDARMA = zona_7.IDARMA AND arma_7.EMPRESA = zona_7.EMPRESA AND arma_7.IDUNICO = zona_7.IDUNICO "
            Consulta &= " AND arma_7.IDUNICO ='" & UserInfo.IdUnico & "' INNER JOIN concesion_7  ON zona_7.IDZONA = concesion_7.IDZONA AND zona_7.EMPRESA = concesion_7.EMPRESA AND zona_7.IDARMA = concesion_7.IDARMA AND zona_7.IDUNICO = concesion_7.IDUNICO AND zona_7.IDUNICO ='" & UserInfo.IdUnico & "' INNER JOIN red_7 ON  red_7.IDARMA = concesion_7.IDARMA AND concesion_7.IDCONCESION = red_7.IDCONCESION AND zona_7.IDZONA = red_7.IDZONA AND concesion_7.EMPRESA = red_7.EMPRESA AND concesion_7.EMPRESA='" & UserInfo.Red & "'  AND red_7.IDUNICO = concesion_7.IDUNICO AND concesion_7.IDUNICO = zona_7.IDUNICO AND red_7.IDUNICO ='" & UserInfo.IdUnico & "'  INNER JOIN puntosventa_7 ON puntosventa_7.IDARMA = red_7.IDARMA AND  puntosventa_7.IDPV = red_7.IDPV AND puntosventa_7.IDZONA = red_7.IDZONA AND puntosventa_7.IDCONCESION = red_7.IDCONCESION  AND puntosventa_7.EMPRESA = red_7.EMPRESA AND puntosventa_7.IDUNICO = red_7.IDUNICO AND puntosventa_7.EMPRESA='" & UserInfo.Red & "' INNER JOIN idr_idp_7 ON idr_idp_7.EMPRESA='" & UserInfo.Red & "' AND idr_idp_7.IDUNICO ='" & UserInfo.IdUnico & "' AND idr_idp_7.idprov=red_7.IDPROV)  INNER JOIN administracionOnline.dbo.usrProvinciasOnline AS PROVINCIA ON red_7.IDPROV = provincia.IDPROV WHERE  idr_idp_7.IDREGION in (" & Id_regiones & ")  and IdUser='" & EscaparSql(UserInfo.IdUser) & "' and  PassUser='" & EscaparSql(UserInfo.PassUser) & "' and  Product='" & UserInfo.Product & "' and  BbDd='" & UserInfo.DataBase & "' ORDER BY arma_7.NOMBRE,zona_7.NOMBRE, concesion_7.NOMBRE"

            ' These fragments continue the ORDER BY clause already in the string. They must be
            ' appended after it and start with a comma.
            Consulta &= ",puntosventa_7.NOMBRE"
            Consulta &= ",provincia.PROVINCIA, RIGHT('0'+cast(red_7.CPOST AS varchar),5), red_7.NMUNI"
            RellenarGrid(constREGION, Consulta)

            ' The area-manager list is reloaded after the grid is filled.
            RellenarAreasManager()
        End If

    End Sub

    ''' <summary>
    ''' Needs both a region and a province selected. The same join as the region query is run,
    ''' limited to one region id (quoted) and one province id (unquoted, so it must be numeric).
    ''' </summary>
    Private Sub Dev_lstMantProvincias_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Dev_lstMantProvincias.MouseUp
        If Dev_lstMantRegiones.SelectedIndex >= 0 AndAlso Dev_lstMantProvincias.SelectedIndex >= 0 Then
            Dim miId As String = ""
            Dim provincia As String = ""
            Dim lstRegiones As New List(Of String)
            GetList(Dev_lstMantRegiones, miId, lstRegiones)
            ' lstRegiones is reused for the province call, so after both calls it holds items from
            ' both lists.
            GetList(Dev_lstMantProvincias, provincia, lstRegiones)

            Dim Consulta As String = " SELECT DISTINCT arma_7.IDArma as [" & UserInfo.nivelesRed.Nivel1_Id & "],ArMa_7.NOMBRE AS [" & UserInfo.nivelesRed.Nivel1 & "],"
            Consulta &= " zona_7.IDZONA as [" & UserInfo.nivelesRed.Nivel2_Id & "],zona_7.NOMBRE AS [" & UserInfo.nivelesRed.Nivel2 & "],"
            Consulta &= " concesion_7.IDCONCESION as [" & UserInfo.nivelesRed.Nivel3_Id & "],concesion_7.CODCONCESION as [" & UserInfo.nivelesRed.Nivel3_Cod & "],concesion_7.NOMBRE  AS [" & UserInfo.nivelesRed.Nivel3 & "],"
            Consulta &= " puntosventa_7.IDPV as [" & UserInfo.nivelesRed.Nivel4_Id & "],puntosventa_7.CODPV as [" & UserInfo.nivelesRed.Nivel4_Cod & "],puntosventa_7.NOMBRE  AS [" & UserInfo.nivelesRed.Nivel4 & "],"
            Consulta &= " red_7.IDPROV,provincia.PROVINCIA As PROVINCIA, RIGHT('0'+cast(red_7.CPOST AS varchar),5) AS CP, red_7.NMUNI AS MUNICIPIO "
            Consulta &= " ,red_7.SPLIT as [SPLIT(%)] "
            Consulta &= " FROM (Arma_7 INNER JOIN zona_7 ON arma_7.IDARMA = zona_7.IDARMA AND arma_7.EMPRESA = zona_7.EMPRESA AND arma_7.IDUNICO = zona_7.IDUNICO "
            Consulta &= " AND arma_7.IDUNICO ='" & UserInfo.IdUnico & "' INNER JOIN concesion_7  ON zona_7.IDZONA = concesion_7.IDZONA AND zona_7.EMPRESA = concesion_7.EMPRESA AND zona_7.IDARMA = concesion_7.IDARMA AND zona_7.IDUNICO = concesion_7.IDUNICO AND zona_7.IDUNICO ='" & UserInfo.IdUnico & "' INNER JOIN red_7 ON  red_7.IDARMA = concesion_7.IDARMA AND concesion_7.IDCONCESION = red_7.IDCONCESION AND zona_7.IDZONA = red_7.IDZONA AND concesion_7.EMPRESA = red_7.EMPRESA AND concesion_7.EMPRESA='" & UserInfo.Red & "'  AND red_7.IDUNICO = concesion_7.IDUNICO AND concesion_7.IDUNICO = zona_7.IDUNICO AND red_7.IDUNICO ='" & UserInfo.IdUnico & "'  INNER JOIN puntosventa_7 ON puntosventa_7.IDARMA = red_7.IDARMA AND puntosventa_7.IDPV = red_7.IDPV AND puntosventa_7.IDZONA = red_7.IDZONA AND puntosventa_7.IDCONCESION = red_7.IDCONCESION  AND puntosventa_7.EMPRESA = red_7.EMPRESA AND puntosventa_7.IDUNICO = red_7.IDUNICO AND puntosventa_7.EMPRESA='" & UserInfo.Red & "' INNER JOIN idr_idp_7 ON idr_idp_7.EMPRESA='" & UserInfo.Red & "' AND idr_idp_7.IDUNICO ='" & UserInfo.IdUnico & "' AND idr_idp_7.idprov=red_7.IDPROV)  INNER JOIN administracionOnline.dbo.usrProvinciasOnline AS PROVINCIA ON red_7.IDPROV = provincia.IDPROV WHERE  idr_idp_7.IDREGION='" & miId & "'  AND idr_idp_7.IDUNICO='" & UserInfo.IdUnico & "'  AND idr_idp_7.IDPROV=" & provincia & " and IdUser='" & EscaparSql(UserInfo.IdUser) & "' and  PassUser='" & EscaparSql(UserInfo.PassUser) & "' and  Product='" & UserInfo.Product & "' and  BbDd='" & UserInfo.DataBase & "' ORDER BY arma_7.NOMBRE,zona_7.NOMBRE, concesion_7.NOMBRE"

            Consulta &= ",puntosventa_7.NOMBRE"
            Consulta &= ",provincia.PROVINCIA, RIGHT('0'+cast(red_7.CPOST AS varchar),5), red_7.NMUNI"
            RellenarGrid(constPROVINCIA, Consulta)


        End If
    End Sub

    ''' <summary>
    ''' Uses the first selected region. The id and name are split at " | ", as in the handlers
    ''' above. The province list is filled as "NN | name", with IDPROV left-padded to two digits (5
    ''' becomes "05").
    ''' </summary>
    Private Sub RellenarProvincias()
        If Dev_lstMantRegiones.SelectedIndex >= 0 Then

            Dim id_region As String = Dev_lstMantRegiones.Items(Dev_lstMantRegiones.SelectedIndex).ToString.Substring(0, InStr(Dev_lstMantRegiones.Items(Dev_lstMantRegiones.SelectedIndex).ToString, " | ") - 1)
            Dim region As String = Dev_lstMantRegiones.Items(Dev_lstMantRegiones.SelectedIndex).ToString.Substring(InStr(Dev_lstMantRegiones.Items(Dev_lstMantRegiones.SelectedIndex).ToString, " | ") + 2, Dev_lstMantRegiones.Items(Dev_lstMantRegiones.SelectedIndex).ToString.Length - InStr(Dev_lstMantRegiones.Items(Dev_lstMantRegiones.SelectedIndex).ToString, " | ") - 2)

            Dev_lstMantProvincias.Items.Clear()
            Dim SQL As String = "SELECT DISTINCT RIGHT('0'+cast(PROVINCIA.IDPROV AS varchar),2),PROVINCIA.PROVINCIA  FROM administracionOnline.dbo.usrProvinciasOnline AS PROVINCIA INNER JOIN idr_idp_7  ON PROVINCIA.IDPROV=idr_idp_7.IDPROV WHERE  idr_idp_7.IDREGION ='" & id_region & "'  and IdUser='" & EscaparSql(UserInfo.IdUser) & "' and  PassUser='" & EscaparSql(UserInfo.PassUser) & "' and  Product='" & UserInfo.Product & "' and  BbDd='" & UserInfo.DataBase & "' AND idr_idp_7.EMPRESA='" & UserInfo.Red & "'  AND idr_idp_7.IDUNICO='" & UserInfo.IdUnico & "'  ORDER BY PROVINCIA.PROVINCIA"


            Dim dsProvincias As DataSet = New DataSet
            dsProvincias = MyReader(SQL, True, "YOUR_PASSWORD", "Table", UserInfo.DataBase)
            If dsProvincias.Tables("Table").Rows.Count > 0 Then
                For f As Integer = 0 To dsProvincias.Tables("Table").Rows.Count - 1
                    Dev_lstMantProvincias.Items.Add(dsProvincias.Tables("Table").Rows(f)(0) & " | " & dsProvincias.Tables("Table").Rows(f)(1))
                Next
            End If
            ' Clears the selection of the first item so that no province starts selected.
            Dev_lstMantProvincias.SetSelected(0, False)

            ' The group caption shows the region and the province count, for example "Norte -- 3".
            GCMantProvincias.Text = region & " -- " & Dev_lstMantProvincias.Items.Count

        End If
    End Sub

    ''' <summary>
    ''' Binds new empty DataSets and clears the columns, so the next binding builds its columns
    ''' again instead of keeping the old ones.
    ''' </summary>
    Private Sub LimpiarGrids()
        grdMantenimiento.DataSource = New DataSet
        gvMantenimiento.Columns.Clear()
        gvMantenimiento.ViewCaption = " "
        grdAsignacion.DataSource = New DataSet
        gvAsignacion.Columns.Clear()
        gvAsignacion.ViewCaption = " "

    End Sub

    ''' <summary>
    ''' DoEvents lets pending messages run before the selection is read. With at least one province,
    ''' the municipality and postcode lists and the filter are reset, then the selection is checked,
    ''' municipalities are loaded and the assignment grid is refilled. With none, the dependent
    ''' lists and the grid are emptied.
    ''' </summary>
    Private Sub Dev_lstAsigProvincias_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Dev_lstAsigProvincias.MouseUp
        Application.DoEvents()
        If Not ((sender Is Nothing)) Then
            ' sender is Object, so refresh is resolved by late binding at run time.
            sender.refresh()
            If Dev_lstAsigProvincias.SelectedItems.Count > 0 Then
                Dev_lstAsigMunicipios.Items.Clear() : txtAsigFiltro.Text = "" : txtAsigFiltro.Enabled = False : Dev_lstAsigCPs.Items.Clear()
                ComprobarSeleccionAsignacion()

                RellenarAsigMunicipios()

                RellenarGridAsignacion(False)
                Exit Sub
            Else
                Dev_lstAsigMunicipios.Items.Clear() : txtAsigFiltro.Text = "" : txtAsigFiltro.Enabled = False : Dev_lstAsigCPs.Items.Clear()
                grdAsignacion.DataSource = New DataSet
                gvAsignacion.Columns.Clear()
                gvAsignacion.ViewCaption = " "

            End If
        End If


    End Sub


End Class
End Namespace
