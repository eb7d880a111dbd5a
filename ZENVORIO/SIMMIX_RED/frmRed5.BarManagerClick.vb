Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.Spreadsheet
Imports ZENVORIO.Funciones
Imports PELRAVEL_Base.WebDs
Imports DevExpress.XtraMap
Imports DevExpress.Map
Imports DevExpress.XtraMap.IconTextOptions
Imports DevExpress.XtraMap.VisibleHiddenMarkerGroup

Namespace SIMMIX_RED
Partial Public Class frmRed5
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Iconos del Mapa"

#End Region

#Region "Eventos de BarManagerClick"

    ''' <summary>
    ''' Handles clicks on bar menu items by first reading the item's Name and Tag into territory
    ''' values or level ids, then running one action for them. The actions are reassigning territory
    ''' rows, moving a zone, concession or sales point under new parents, downloading a network, or
    ''' creating or modifying one. Each update action sends one SQL batch through MyReader,
    ''' refreshes the selection lists and empties both grids. The code depends on shared form state:
    ''' sqlWhereAsigOrMant and the varMant fields must hold values before the SQL is built,
    ''' Continuar is switched around the database call, and the selected Dev_DockTab page decides
    ''' which grid and controls are used.
    ''' </summary>
    Private Sub BarManager1_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarManager1.ItemClick
        ' Items without a link or a Tag carry nothing to act on, and the Tag.ToString calls below
        ' would throw on Nothing.
        If e.Link Is Nothing OrElse e.Link.Item.Tag Is Nothing Then
            Exit Sub
        End If
        'Esta opcion es para mostrar el panel
        If e.Link.Item.Tag.ToString() = "Mostrar Split" Then
            ' The Select has only Case Else, so it acts as a plain If. The split panel opens only
            ' on the assignment tab, and the handler stops here on every tab.
            ' pvSplitTerr2_ItemClick receives Nothing as its event args.
            Select Case Dev_DockTab.SelectedTabPage.Name
                Case Else
                    If Dev_DockTab.SelectedTabPage.Name = "Dev_Asignacion" Then pvSplitTerr2_ItemClick(sender, Nothing)
                    Exit Sub
            End Select
        End If
        ' Items whose ToString equals the BarSubItem type name stop here, before any Tag parsing.
        If e.Link.Item.ToString = "DevExpress.XtraBars.BarSubItem" Then Exit Sub

        Dim itemZona As DevExpress.XtraBars.BarButtonItem = Nothing
        Dim valorTerritorio As String = ""
        Dim descripcionTerritorio As String = ""
        Dim elemento As String = ""

        ' All four levels start at 0, so cases that parse no ids leave zeros, and the guard in the
        ' assignment branch tests for them.
        Dim tmpIds As New Funciones.IdsAsignClass

        ' The item's Name decides how its Tag is read. "Zona" and any unlisted name leave elemento
        ' empty, so the second Select does nothing.
        Select Case e.Link.Item.Name
            Case "Zona"

            Case "Concesion"
                itemZona = CType(e.Link.Item, DevExpress.XtraBars.BarButtonItem)
                valorTerritorio = CType(CType(e.Link.OwnerItem, DevExpress.XtraBars.BarSubItem).Tag, String)
                ' A Concesion Tag has the form "description***ids". The text before the first
                ' "***" is the description, and valorTerritorio comes from the owning submenu's
                ' Tag. A Tag without "***" gives IndexOf -1, and Substring(0, -1) then throws.
                descripcionTerritorio = itemZona.Tag.ToString.Substring(0, itemZona.Tag.IndexOf("***"))
                ' The length is the total length minus the marker position minus 3, which is the
                ' rest of the string. For example, "Norte***3*7" has length 11 and the marker at
                ' 5, giving start 8, length 3 and "3*7", which parses to IdNivel1 3 and IdNivel2
                ' 7.
                Dim codigo = itemZona.Tag.ToString.Substring(itemZona.Tag.IndexOf("***") + 3, Len(itemZona.Tag.ToString) - itemZona.Tag.IndexOf("***") - 3)
                tmpIds = RecogerIdsAsign(codigo)
                elemento = "Asignacion"

            Case "PV"
                itemZona = CType(e.Link.Item, DevExpress.XtraBars.BarButtonItem)
                ' A PV Tag holds only the "*"-separated ids, so the territory strings stay empty.
                tmpIds = RecogerIdsAsign(itemZona.Tag.ToString())
                elemento = "Asignacion"

            Case "MenuAsigAreaManager"
                'DEV
                itemZona = CType(e.Link.Item, DevExpress.XtraBars.BarButtonItem)
                tmpIds = RecogerIdsAsign(itemZona.Tag.ToString())
                elemento = "MenuAsigAreaManager"

            Case "MenuAsigZona"
                'DEV
                itemZona = CType(e.Link.Item, DevExpress.XtraBars.BarButtonItem)
                tmpIds = RecogerIdsAsign(itemZona.Tag.ToString())
                elemento = "MenuAsigZona"

            Case "MenuAsigConcesion"
                'DEV
                itemZona = CType(e.Link.Item, DevExpress.XtraBars.BarButtonItem)
                tmpIds = RecogerIdsAsign(itemZona.Tag.ToString())
                elemento = "MenuAsigConcesion"

            ' A download takes the network value from the item's Tag and its description from the
            ' caption.
            Case "Down_Redes"
                itemZona = CType(e.Link.Item, DevExpress.XtraBars.BarButtonItem)
                Dim itemNivel0 As BarSubItem = CType(e.Link.OwnerItem, DevExpress.XtraBars.BarSubItem)
                valorTerritorio = CType(itemZona.Tag, String)
                descripcionTerritorio = itemZona.Caption
                elemento = "Download"

            Case "Up_Redes"
                ' The "Asignar a existente" entry triggers no action itself.
                If e.Link.Item.Caption = "Asignar a existente" Then Exit Sub
                itemZona = CType(e.Link.Item, DevExpress.XtraBars.BarButtonItem)
                valorTerritorio = CType(itemZona.Tag, String)

                ' Apart from "crear", the item's Tag becomes the description and the owning
                ' submenu's Tag becomes the action value that the Upload branch switches on, such
                ' as "mod".
                If valorTerritorio <> "crear" Then
                    descripcionTerritorio = valorTerritorio
                    valorTerritorio = CType(CType(e.Link.OwnerItem, DevExpress.XtraBars.BarSubItem).Tag, String)
                End If
                elemento = "Upload"
            Case Else
        End Select

        Select Case elemento
            Case "Asignacion"
                ' Assignment runs only for users whose TerritoryKey is exactly "Municipio + CP".
                If UserInfo.TerritoryKey <> "Municipio + CP" Then
                    XtraMessageBox.Show("El usuario no esta autorizado para realizar la actualización", "Simmix", MessageBoxButtons.OK)
                    Exit Sub
                End If
                ' Exits when a territory string is empty and the first or second level is 0. For
                ' example, a PV Tag "4*0" leaves valorTerritorio empty and IdNivel2 at 0, so
                ' nothing is updated.
                If (valorTerritorio = "" OrElse descripcionTerritorio = "") And (tmpIds.IdNivel1 = 0 Or tmpIds.IdNivel2 = 0) Then Exit Sub
                Dim sqlCampanya As String = ""
                Dim DatosCobertura As New DataView
                Dim bAplicarSelect As Boolean = False

                ' Selected grid rows take precedence and are passed with the target ids to
                ' ComprobarSeleccionGrid. With no rows selected, bAplicarSelect is set, so the
                ' batch below is built from sqlWhereAsigOrMant. That field is Nothing until
                ' assigned, and IndexOf on Nothing throws.
                If Dev_DockTab.SelectedTabPage.Name = "Dev_Mantenimiento" Then
                    If gvMantenimiento.GetSelectedRows.Length > 0 Then
                        ComprobarSeleccionGrid(gvMantenimiento, tmpIds.IdNivel1, tmpIds.IdNivel2, tmpIds.IdNivel3, tmpIds.IdNivel4)
                    Else
                        bAplicarSelect = True
                        ComprobarSeleccionMantenimiento()
                    End If
                Else
                    If gvAsignacion.GetSelectedRows.Length > 0 Then
                        ComprobarSeleccionGrid(gvAsignacion, tmpIds.IdNivel1, tmpIds.IdNivel2, tmpIds.IdNivel3, tmpIds.IdNivel4)
                    Else
                        bAplicarSelect = True
                        ComprobarSeleccionAsignacion()
                    End If
                End If

                ' Continuar is False while the database work runs and is set back to True after
                ' MyReader returns. DoEvents lets pending UI messages run before the batch starts.
                Continuar = False
                Application.DoEvents()
                ' The time is taken before the update and is later shown as the last modification.
                Dim dFecha As Date = Now

                ' The batch copies the matching rows into temp table #a, overwrites their four
                ' level ids with the target, deletes the originals, and reinserts from #a grouped
                ' per key with SPLIT summed. The copy must come before the delete, or the rows
                ' would be lost. The id rewrite must come before the grouping, because that is
                ' what merges rows that now share a key.
                If bAplicarSelect = True Then
                    ' When the WHERE text mentions IDR_IDP, both the copy and the delete join
                    ' idr_idp_7.
                    If sqlWhereAsigOrMant.IndexOf("IDR_IDP") <> -1 Then
                        sqlCampanya = "SELECT red_7.* into #a FROM red_7,idr_idp_7 " & sqlWhereAsigOrMant & " and red_7.EMPRESA='" & UserInfo.Red & "' AND red_7.IDUNICO='" & UserInfo.IdUnico & "' "
                    Else
                        sqlCampanya = "SELECT red_7.* into #a FROM red_7 " & sqlWhereAsigOrMant & " and red_7.EMPRESA='" & UserInfo.Red & "' AND red_7.IDUNICO='" & UserInfo.IdUnico & "' "
                        ' In this branch, rows already at the target ids are also copied and
                        ' deleted, so the grouping merges them with the moved rows. A moved CP row
                        ' with SPLIT 40 and an existing target row with SPLIT 60 become one row
                        ' with 100. Two rows that are identical after the rewrite, such as both
                        ' with SPLIT 50, collapse under DISTINCT and give 50.
                        sqlCampanya &= "INSERT INTO" & vbTab & "#a SELECT * FROM red_7 where red_7.EMPRESA='" & UserInfo.Red & "' AND red_7.IDUNICO='" & UserInfo.IdUnico & "' AND red_7.IDARMA=" & tmpIds.IdNivel1 & " AND red_7.IDZONA=" & tmpIds.IdNivel2 & " AND red_7.IDCONCESION=" & tmpIds.IdNivel3 & " AND red_7.IDPV=" & tmpIds.IdNivel4 & " "
                    End If

                    sqlCampanya &= "UPDATE #a SET IDARMA=" & tmpIds.IdNivel1 & ",IDZONA=" & tmpIds.IdNivel2 & ",IDCONCESION=" & tmpIds.IdNivel3 & ",IDPV=" & tmpIds.IdNivel4 & " "

                    If sqlWhereAsigOrMant.IndexOf("IDR_IDP") <> -1 Then
                        sqlCampanya &= "DELETE red_7 FROM idr_idp_7 " & sqlWhereAsigOrMant & " and red_7.EMPRESA='" & UserInfo.Red & "' AND red_7.IDUNICO='" & UserInfo.IdUnico & "' "
                    Else
                        sqlCampanya &= "DELETE red_7 " & sqlWhereAsigOrMant & " and red_7.EMPRESA='" & UserInfo.Red & "' AND red_7.IDUNICO='" & UserInfo.IdUnico & "' "
                        sqlCampanya &= "DELETE red_7 where red_7.EMPRESA='" & UserInfo.Red & "' AND red_7.IDUNICO='" & UserInfo.IdUnico & "' AND red_7.IDARMA=" & tmpIds.IdNivel1 & " AND red_7.IDZONA=" & tmpIds.IdNivel2 & " AND red_7.IDCONCESION=" & tmpIds.IdNivel3 & " AND red_7.IDPV=" & tmpIds.IdNivel4 & " "
                    End If

                    sqlCampanya &= "INSERT INTO red_7 SELECT [IDUNICO], [EMPRESA], [IDZONA], [IDCONCESION], [IDPROV], [NMUNI], [CPOST], [IDPV], SUM([SPLIT]) as SPLIT, IDARMA  from (select distinct * from #a) a GROUP BY [IDUNICO], [EMPRESA], [IDZONA], [IDCONCESION], [IDPROV], [NMUNI], [CPOST], [IDPV],IDARMA "
                Else
                    ' When grid rows are selected, no reassignment SQL is built here, and the
                    ' batch carries only the timestamp update.
                    sqlCampanya = ""
                End If
                ' Every update action ends its batch by stamping ULTIMA_MOD for the current user.
                sqlCampanya &= "Update Redes_Mantenimiento set ULTIMA_MOD = getdate() where ID_USER = '" & UserInfo.IdUnico & "' "
                ' All statements go in a single command text, so they run in the order they were
                ' appended.
                Dim ds = MyReader(sqlCampanya, False, , , UserInfo.DataBase)
                Continuar = True
                ' The lists are refilled from the changed data, and the dependent province,
                ' municipality and CP selections are cleared.
                RellenarAreasManager()
                RellenarRegiones()
                RellenarProvinciasAsignacion()

                Dev_lstMantProvincias.Items.Clear()
                GCMantProvincias.Text = ""

                Dev_lstAsigMunicipios.Items.Clear()
                Dev_lstAsigCPs.Items.Clear()
                txtAsigFiltro.Text = ""

                Select Case Dev_DockTab.SelectedTabPage.Name
                    Case "Dev_Mantenimiento"
                        HabilitarControles(constTabMANTENIMIENTO, True)
                    Case "Dev_Asignacion"
                        HabilitarControles(constTabASIGNACION, True)
                End Select


                ' Both grids are bound to an empty DataSet with their columns removed, so no rows
                ' from before the update stay visible and the user must select again.
                Dim dsvacio As New DataSet
                gvMantenimiento.ActiveFilter.Clear()
                grdMantenimiento.Visible = True
                grdMantenimiento.DataSource = dsvacio
                gvMantenimiento.Columns.Clear()
                gvMantenimiento.ViewCaption = " "

                gvAsignacion.ActiveFilter.Clear()
                grdAsignacion.Visible = True
                grdAsignacion.DataSource = dsvacio
                gvAsignacion.Columns.Clear()
                gvAsignacion.ViewCaption = " "


                lblLastMod.Visible = True
                lblDatoLastMod.Visible = True

                lblDatoLastMod.Text = dFecha.ToShortDateString() & " " & dFecha.ToShortTimeString

            ' Moves the zone in varMantZona from area manager varMantAM to target IdNivel1. It
            ' aborts with a message if zona_7 already has that zone under the target.
            ' ComprobarSeleccionAsignacionZonaConcesion runs first, and .Trim on a varMant field
            ' that is still Nothing throws.
            Case "MenuAsigAreaManager"
                ComprobarSeleccionAsignacionZonaConcesion()
                Dim dFecha As Date = Now
                Dim dAreasManager As DataSet = MyReader("SELECT * from zona_7 WHERE EMPRESA='" & UserInfo.Red & "' AND IDUNICO='" & UserInfo.IdUnico & "' AND IDARMA=" & tmpIds.IdNivel1 & " AND IDZONA=" & varMantZona, True, , , UserInfo.DataBase)
                If dAreasManager.Tables("Table").Rows.Count > 0 Then
                    XtraMessageBox.Show("Ya hay una zona " & varMantZona & " en el area manager " & tmpIds.IdNivel1, "Simmix", MessageBoxButtons.OK)
                    Exit Sub
                End If
                ' Only rows matching the current area manager and zone are changed. The ULTIMA_MOD
                ' stamp travels in the same call.
                Dim ds = MyReader("UPDATE zona_7 SET IDARMA=" & tmpIds.IdNivel1 & " WHERE IDARMA=" & varMantAM.Trim & " AND IDZONA=" & varMantZona.Trim & " AND EMPRESA='" & UserInfo.Red.Trim & "' AND IDUNICO='" & UserInfo.IdUnico.Trim & "' " _
                                  & "Update Redes_Mantenimiento set ULTIMA_MOD = getdate() where ID_USER = '" & UserInfo.IdUnico & "' ", False, , , UserInfo.DataBase)
                Continuar = True
                RellenarAreasManager()
                RellenarRegiones()
                RellenarProvinciasAsignacion()

                Dev_lstMantProvincias.Items.Clear()
                GCMantProvincias.Text = ""

                Dev_lstAsigMunicipios.Items.Clear()
                Dev_lstAsigCPs.Items.Clear()
                txtAsigFiltro.Text = ""


                Select Case Dev_DockTab.SelectedTabPage.Name
                    Case "Dev_Mantenimiento"
                        HabilitarControles(constTabMANTENIMIENTO, True)
                    Case "Dev_Asignacion"
                        HabilitarControles(constTabASIGNACION, True)
                End Select

                Dim dsvacio As New DataSet
                grdMantenimiento.Visible = True
                grdMantenimiento.DataSource = dsvacio
                gvMantenimiento.Columns.Clear()
                gvMantenimiento.ViewCaption = " "

                grdAsignacion.Visible = True
                grdAsignacion.DataSource = dsvacio
                gvAsignacion.Columns.Clear()
                gvAsignacion.ViewCaption = " "


                lblLastMod.Visible = True
                lblDatoLastMod.Visible = True

                lblDatoLastMod.Text = dFecha.ToShortDateString() & " " & dFecha.ToShortTimeString

            ' Moves the concession in varMantConcesion under target area manager IdNivel1 and zone
            ' IdNivel2. It is refused if concesion_7 already holds that concession there.
            Case "MenuAsigZona"
                ComprobarSeleccionAsignacionZonaConcesion()
                Dim dFecha As Date = Now
                Dim dZonas As DataSet = MyReader("SELECT * from concesion_7 WHERE EMPRESA='" & UserInfo.Red & "' AND IDUNICO='" & UserInfo.IdUnico & "' AND IDARMA=" & tmpIds.IdNivel1 & " AND IDZONA=" & tmpIds.IdNivel2 & " AND IDCONCESION='" & varMantConcesion & "'", True, , , UserInfo.DataBase)
                If dZonas.Tables("Table").Rows.Count > 0 Then
                    XtraMessageBox.Show("Ya hay una concesion " & varMantConcesion & " en la zona " & tmpIds.IdNivel2, "Simmix", MessageBoxButtons.OK)
                    Exit Sub
                End If
                Dim ds = MyReader("UPDATE concesion_7 SET IDARMA=" & tmpIds.IdNivel1 & ",IDZONA=" & tmpIds.IdNivel2 & " WHERE IDARMA=" & varMantAM.Trim & " AND IDZONA=" & varMantZona.Trim & " AND IDCONCESION=" & varMantConcesion.Trim & " AND EMPRESA='" & UserInfo.Red.Trim & "' AND IDUNICO='" & UserInfo.IdUnico.Trim & "' " _
                         & "Update Redes_Mantenimiento set ULTIMA_MOD = getdate() where ID_USER = '" & UserInfo.IdUnico & "' ", False, , , UserInfo.DataBase)
                Continuar = True
                RellenarAreasManager()
                RellenarRegiones()
                RellenarProvinciasAsignacion()

                Dev_lstMantProvincias.Items.Clear()
                GCMantProvincias.Text = ""

                Dev_lstAsigMunicipios.Items.Clear()
                Dev_lstAsigCPs.Items.Clear()
                txtAsigFiltro.Text = ""

                Select Case Dev_DockTab.SelectedTabPage.Name
                    Case "Dev_Mantenimiento"
                        HabilitarControles(constTabMANTENIMIENTO, True)
                    Case "Dev_Asignacion"
                        HabilitarControles(constTabASIGNACION, True)
                End Select

                Dim dsvacio As New DataSet
                grdMantenimiento.Visible = True
                grdMantenimiento.DataSource = dsvacio
                gvMantenimiento.Columns.Clear()
                gvMantenimiento.ViewCaption = " "

                grdAsignacion.Visible = True
                grdAsignacion.DataSource = dsvacio
                gvAsignacion.Columns.Clear()
                gvAsignacion.ViewCaption = " "

                lblLastMod.Visible = True
                lblDatoLastMod.Visible = True

                lblDatoLastMod.Text = dFecha.ToShortDateString() & " " & dFecha.ToShortTimeString

            ' Moves the sales point in varMantPV under the target area manager, zone and
            ' concession, after the same duplicate check on puntosventa_7. The refresh starts with
            ' RellenarZonas instead of RellenarAreasManager.
            Case "MenuAsigConcesion"
                ComprobarSeleccionAsignacionZonaConcesion()
                Dim dFecha As Date = Now
                Dim dPV As DataSet = MyReader("SELECT * from puntosventa_7 WHERE EMPRESA='" & UserInfo.Red & "' AND IDUNICO='" & UserInfo.IdUnico & "'  AND IDARMA=" & tmpIds.IdNivel1 & " AND IDZONA=" & tmpIds.IdNivel2 & " AND IDCONCESION=" & tmpIds.IdNivel3 & " AND IDPV=" & varMantPV, True, , , UserInfo.DataBase)
                If dPV.Tables("Table").Rows.Count > 0 Then
                    XtraMessageBox.Show("Ya hay un punto de venta " & varMantPV & " en la concesion " & tmpIds.IdNivel3 & " de la zona " & tmpIds.IdNivel2, "Simmix", MessageBoxButtons.OK)
                    Exit Sub
                End If
                Dim ds = MyReader("UPDATE puntosventa_7 SET IDARMA=" & tmpIds.IdNivel1 & ",IDZONA=" & tmpIds.IdNivel2 & ",IDCONCESION=" & tmpIds.IdNivel3 & " WHERE IDARMA=" & varMantAM.Trim & " AND IDZONA=" & varMantZona.Trim & " AND IDCONCESION=" & varMantConcesion.Trim & " AND IDPV=" & varMantPV.Trim & " AND EMPRESA='" & UserInfo.Red.Trim & "' AND IDUNICO='" & UserInfo.IdUnico.Trim & "' " _
                          & "Update Redes_Mantenimiento set ULTIMA_MOD = getdate() where ID_USER = '" & UserInfo.IdUnico & "' ", False, , , UserInfo.DataBase)
                Continuar = True
                RellenarZonas()
                RellenarRegiones()
                RellenarProvinciasAsignacion()

                Dev_lstMantProvincias.Items.Clear()
                GCMantProvincias.Text = ""

                Dev_lstAsigMunicipios.Items.Clear()
                Dev_lstAsigCPs.Items.Clear()
                txtAsigFiltro.Text = ""

                Select Case Dev_DockTab.SelectedTabPage.Name
                    Case "Dev_Mantenimiento"
                        HabilitarControles(constTabMANTENIMIENTO, True)
                    Case "Dev_Asignacion"
                        HabilitarControles(constTabASIGNACION, True)
                End Select

                Dim dsvacio As New DataSet

                grdMantenimiento.Visible = True
                Me.grdMantenimiento.DataSource = dsvacio
                gvMantenimiento.Columns.Clear()
                gvMantenimiento.ViewCaption = " "

                grdAsignacion.Visible = True
                Me.grdAsignacion.DataSource = dsvacio
                gvAsignacion.Columns.Clear()
                gvAsignacion.ViewCaption = " "

                lblLastMod.Visible = True
                lblDatoLastMod.Visible = True

                lblDatoLastMod.Text = dFecha.ToShortDateString() & " " & dFecha.ToShortTimeString

            Case "Download"
                ' The default button is No, and any answer other than Yes cancels the download.
                If XtraMessageBox.Show("Si se descarga una red, perderá los cambios de la actual si no los ha publicado, " & vbCrLf & "¿está seguro que quiere descargar la red?", "Simmix", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then Exit Sub
                ' After CargarRed loads the network, the lists are refilled and the navigation
                ' tiles shown. tilenavPuntosVenta appears only when UserInfo.PuntosVenta is set.
                CargarRed(valorTerritorio, descripcionTerritorio)

                Dev_DockTab.Visible = True

                RellenarAreasManager()
                RellenarRegiones()
                RellenarProvinciasAsignacion()

                ' The header shows the upper-cased UserInfo.Red followed by the clicked item's
                ' caption.
                lblNombreEmpresa.Text = UserInfo.Red.ToUpper & " - " & itemZona.Caption

                tilenavRegiones.Visible = True
                tilenavZonas.Visible = True
                tilenavConcesiones.Visible = True
                navMostrar.Visible = True
                If UserInfo.PuntosVenta Then tilenavPuntosVenta.Visible = True
                navAsignar.Visible = True
                navMantener.Visible = True
                navPublicar.Visible = True
                navBorrar.Visible = True
                navImprimir.Visible = True

            Case "Upload"
                ' "crear" starts a new network, and "mod" modifies the network whose id is
                ' descripcionTerritorio. CInt throws if that text is not numeric. An official
                ' network needs accesoPublicRedOficial; without it, a message is shown and the
                ' cursor is reset.
                Select Case valorTerritorio
                    Case "crear"
                        CrearNueva()
                    Case "mod"
                        If esRedOficial(CInt(descripcionTerritorio)) Then
                            If UserInfo.accesoPublicRedOficial Then
                                ModificarRed(descripcionTerritorio)
                            Else
                                XtraMessageBox.Show("El usuario no tiene permisos para publicar una red oficial", "Simmix", MessageBoxButtons.OK)
                                Cursor.Current = Cursors.Default
                            End If
                        Else
                            ModificarRed(descripcionTerritorio)
                        End If
                    Case Else
                End Select
        End Select

    End Sub

#End Region

End Class
End Namespace
