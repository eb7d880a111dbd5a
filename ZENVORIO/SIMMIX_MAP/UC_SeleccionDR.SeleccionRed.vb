' Drives the tile menu of this DevExpress user control. Picking a detail level (regions or zones)
' checks only that tile, raises Aplicar so handlers can cancel through the ByRef flag, and then
' asks frmMapas to generate the map at that level. Any change in the many filter lists only sets
' hayCambioSeleccion. The network menu is rebuilt from m_fetchData.getRedesPorUserInfo as one tile
' per folder, each with one sub-item per network. Clicking a sub-item switches the user's network
' through m_fetchData, updates UserInfo and both captions, and resets the screen through the
' NavInicializar handler.
Imports DevExpress.XtraBars.Navigation
Imports DevExpress.XtraEditors
Imports NorraNix

Namespace SIMMIX_MAP
Partial Public Class UC_SeleccionDR
    Inherits DevExpress.XtraEditors.XtraUserControl

    ''' <summary>
    ''' isError is passed ByRef so a handler can set it True and stop the map generation that
    ''' follows RaiseEvent in the click handlers.
    ''' </summary>
    Public Delegate Sub AplicarEventHandler(ByRef isError As Boolean)
    Public Delegate Sub CerrarEventHandler()

    ''' <summary>
    ''' The six detail tiles act as a single choice: exactly one ends up checked. Adding a level
    ''' means adding a Checked line to every handler.
    ''' </summary>
    Private Sub DetalleRegiones_ElementClick(sender As Object, e As DevExpress.XtraBars.Navigation.NavElementEventArgs) Handles DetalleRegiones.ElementClick
        DirectCast(DetallePDeVenta.Tile, DevExpress.XtraEditors.TileItem).Checked = False
        DirectCast(DetalleProvincias.Tile, DevExpress.XtraEditors.TileItem).Checked = False
        DirectCast(DetalleCodPost.Tile, DevExpress.XtraEditors.TileItem).Checked = False
        DirectCast(DetalleRegiones.Tile, DevExpress.XtraEditors.TileItem).Checked = True
        DirectCast(Detallezonas.Tile, DevExpress.XtraEditors.TileItem).Checked = False
        DirectCast(DetalleConcesiones.Tile, DevExpress.XtraEditors.TileItem).Checked = False
        ' Repaints now so the new check state shows before the map generation runs.
        Me.Refresh()

        ' Starts False; the map is generated only if no Aplicar handler sets it True.
        Dim isError As Boolean = False
        RaiseEvent Aplicar(isError)
        If Not isError Then
            frmMapas.pcFiltros.Visible = False
            ' Keeps the chosen level's text on TileNavGenerar as the last generated level.
            TileNavGenerar.Tag = DetalleRegiones.TileText
            frmMapas.Mapa_Generar(DetalleRegiones.TileText)
        End If


    End Sub

    ''' <summary>
    ''' Same flow as the regions handler, with the zones tile checked and its text passed to
    ''' Mapa_Generar.
    ''' </summary>
    Private Sub Detallezonas_ElementClick(sender As Object, e As DevExpress.XtraBars.Navigation.NavElementEventArgs) Handles Detallezonas.ElementClick
        DirectCast(DetallePDeVenta.Tile, DevExpress.XtraEditors.TileItem).Checked = False
        DirectCast(DetalleProvincias.Tile, DevExpress.XtraEditors.TileItem).Checked = False
        DirectCast(DetalleCodPost.Tile, DevExpress.XtraEditors.TileItem).Checked = False
        DirectCast(DetalleRegiones.Tile, DevExpress.XtraEditors.TileItem).Checked = False
        DirectCast(Detallezonas.Tile, DevExpress.XtraEditors.TileItem).Checked = True
        DirectCast(DetalleConcesiones.Tile, DevExpress.XtraEditors.TileItem).Checked = False
        Me.Refresh()

        Dim isError As Boolean = False
        RaiseEvent Aplicar(isError)
        If Not isError Then
            frmMapas.pcFiltros.Visible = False
            TileNavGenerar.Tag = Detallezonas.TileText
            frmMapas.Mapa_Generar(Detallezonas.TileText)
        End If
    End Sub

    ''' <summary>
    ''' A single handler for every filter list. It only records that the selection changed and does
    ''' not regenerate anything itself.
    ''' </summary>
    Private Sub Listas_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Dev_LstAñoHasta.SelectedIndexChanged, Dev_LstMesHasta.SelectedIndexChanged, Dev_LstAñoDesde.SelectedIndexChanged, Dev_LstMesDesde.SelectedIndexChanged, Dev_LstPMA.SelectedIndexChanged, Dev_LstBatalla.SelectedIndexChanged, Dev_LstAcabados.SelectedIndexChanged, Dev_LstVersion.SelectedIndexChanged, Dev_LstPromocion.SelectedIndexChanged, Dev_LstPrecio.SelectedIndexChanged, Dev_LstPeso.SelectedIndexChanged, Dev_LstCambio.SelectedIndexChanged, Dev_LstNumCil.SelectedIndexChanged, Dev_LstCV.SelectedIndexChanged, Dev_LstCC.SelectedIndexChanged, Dev_LstFuel.SelectedIndexChanged, Dev_LstTraccion.SelectedIndexChanged, Dev_LstNPtas.SelectedIndexChanged, Dev_LstBodyType.SelectedIndexChanged, Dev_LstModelYear.SelectedIndexChanged, Dev_LstEmisiones.SelectedIndexChanged, Dev_LstSerieAño.SelectedIndexChanged, Dev_LstSerieMes.SelectedIndexChanged, Dev_LstModelo.SelectedIndexChanged, Dev_LstSegCC.SelectedIndexChanged, Dev_LstMarca.SelectedIndexChanged, Dev_LstMercado.SelectedIndexChanged, Dev_LstSubSegmento.SelectedIndexChanged, Dev_LstLicencias.SelectedIndexChanged, Dev_LstSegmento.SelectedIndexChanged, Dev_LstAM.SelectedIndexChanged, Dev_LstConcesiones.SelectedIndexChanged, Dev_LstPtosVenta.SelectedIndexChanged, Dev_LstCP.SelectedIndexChanged, Dev_LstProvincia.SelectedIndexChanged, Dev_LstMunicipio.SelectedIndexChanged, Dev_LstZonas.SelectedIndexChanged, Dev_LstRegiones.SelectedIndexChanged, Dev_LstServicio.SelectedIndexChanged, Dev_LstActividad.SelectedIndexChanged, Dev_LstTipoMatricula.SelectedIndexChanged, Dev_LstSubCanales.SelectedIndexChanged, Dev_LstCanales.SelectedIndexChanged, Dev_LstRenting.SelectedIndexChanged
        hayCambioSeleccion = True
    End Sub

    ''' <summary>
    ''' Resets the screen and menu, then clears and reloads the data selector, and hides the data
    ''' panel. seleccionarRed calls this with Nothing arguments, so it must not use sender or e.
    ''' </summary>
    Private Sub NavInicializar_ElementClick(sender As Object, e As DevExpress.XtraBars.Navigation.NavElementEventArgs) Handles NavInicializar.ElementClick
        InicializarPantalla()
        ActivarMenu()
        UC_SelectorDatosMapa1.Inicializar()
        UC_SelectorDatosMapa1.RecargarTablas()
        pcDatos.Visible = False
    End Sub

    ''' <summary>
    ''' The menu is rebuilt from scratch on each click; clearing Items first stops folders from
    ''' being duplicated.
    ''' </summary>
    Private Sub catBtnSeleccionRed_ElementClick(sender As Object, e As DevExpress.XtraBars.Navigation.NavElementEventArgs) Handles catBtnSeleccionRed.ElementClick

        Cursor.Current = Cursors.WaitCursor
        Try

            catBtnSeleccionRed.Items.Clear()
            Dim dtRedes = m_fetchData.getRedesPorUserInfo(UserInfo)

            'Creamos lista de carpetas
            Dim listaCarpetas = From row In dtRedes.AsEnumerable()
                                Group row By grp = New With {Key .CARPETA = row.Field(Of String)("CARPETA")} Into Group
                                Select New With {.carpetas = grp}

            ' Rows are grouped by CARPETA. For example, rows with folders A, A, B yield two folder
            ' tiles, A holding two networks and B holding one.
            For Each carpetas In listaCarpetas

                Dim btnCarpeta As TileNavItem = crearBtnTileItem(catBtnSeleccionRed, carpetas.carpetas.CARPETA.ToString)

                catBtnSeleccionRed.Items.Add(btnCarpeta)

                'Creamos lista de nombres(REDES) por carpetas
                Dim listaNombreRedes = dtRedes.AsEnumerable().Where(Function(nombreRed) nombreRed.Field(Of String)("CARPETA") = carpetas.carpetas.CARPETA.ToString).OrderBy(Function(nombreRed) nombreRed.Field(Of String)("NOMBRE"))
                ' ID_RED is read as Long and passed to a String parameter. For example, 42 becomes
                ' "42" in the sub-item Tag, and seleccionarRed parses it back with CInt.
                Dim nombreYIDRed = listaNombreRedes.Select(Function(nombreRed) New With {.nombre = nombreRed.Field(Of String)("NOMBRE"), .idRed = nombreRed.Field(Of Long)("ID_RED")})

                For Each nombre In nombreYIDRed
                    crearBtnTileSubItem(btnCarpeta, nombre.nombre, nombre.idRed)
                Next
            Next

        Catch EX As Exception
            ' Items were cleared before the failure, so the menu can be left partly built.
            XtraMessageBox.Show("Error creando menu de selección de red", "SIMMIX_COBERTURAS", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            ' Runs on success and on failure alike, so the wait cursor never stays on.
            Cursor.Current = Cursors.Default
        End Try


    End Sub

    ''' <summary>
    ''' Builds a wide folder tile. Name and Tag both get the "carpeta " prefix, so a folder "X"
    ''' becomes "carpeta X". Any exception returns Nothing.
    ''' </summary>
    Private Function crearBtnTileItem(ByRef catBtn As TileNavCategory, ByVal text As String) As TileNavItem

        Try

            Dim createdBtn As New TileNavItem
            Dim elementTile As New DevExpress.XtraEditors.TileItemElement

            createdBtn.Caption = text
            createdBtn.Name = $"carpeta {text}"
            ' The caller still adds the tile to catBtn.Items itself once this returns.
            createdBtn.OwnerCollection = catBtn.Items
            createdBtn.Tag = $"carpeta {text}"

            elementTile.Text = text
            elementTile.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.TopRight
            CType(createdBtn.Tile, DevExpress.XtraEditors.TileItem).Elements.Add(elementTile)

            CType(createdBtn, TileNavElement).Tile.ItemSize = TileBarItemSize.Wide

            Return createdBtn

        Catch ex As Exception
            Return Nothing

        End Try

    End Function

    ''' <summary>
    ''' Builds a wide network sub-item whose Tag holds the network id, wires its click to
    ''' seleccionarRed, and appends it to the folder tile. Any exception returns Nothing.
    ''' </summary>
    Private Function crearBtnTileSubItem(ByRef btnTileItem As DevExpress.XtraBars.Navigation.TileNavItem, ByVal text As String, ByVal idRed As String) As TileNavSubItem
        Try
            Dim createdBtn As New TileNavSubItem
            Dim elementTile As New DevExpress.XtraEditors.TileItemElement

            elementTile.Text = text
            elementTile.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.TopRight

            createdBtn.Caption = text
            createdBtn.Name = $"nombre {text}"

            CType(CType(createdBtn, TileNavElement).Tile, DevExpress.XtraEditors.TileItem).Elements.Add(elementTile)
            CType(createdBtn, NavElement).Tag = idRed

            CType(createdBtn, TileNavElement).Tile.ItemSize = TileBarItemSize.Wide
            ' Each sub-item gets its own handler, so seleccionarRed reads the id from sender
            ' rather than from shared state.
            AddHandler CType(createdBtn, NavElement).ElementClick, AddressOf seleccionarRed

            btnTileItem.SubItems.Add(createdBtn)

            Return createdBtn

        Catch ex As Exception
            Return Nothing

        End Try
    End Function

    Private Sub seleccionarRed(sender As Object, e As NavElementEventArgs)
        Try

            ' Converts the Tag string set in crearBtnTileSubItem back to an integer id.
            Dim IdRed = CInt(TryCast(sender, TileNavSubItem).Tag.ToString)

            ' Makes a deep copy of UserInfo through a JSON serialize/deserialize round-trip. The
            ' request can then carry the new idRed while UserInfo stays unchanged if
            ' userInfoCambioDeRed throws.
            Dim newUserInfo = CType(PELRAVEL_Base.JsonHelper.JsonConvertDeserializeObject(PELRAVEL_Base.JsonHelper.JsonConvertSerializeObject(Of UserInformation)(UserInfo), GetType(UserInformation)), UserInformation)
            newUserInfo.idRed = IdRed

            Dim nombreRed = m_fetchData.userInfoCambioDeRed(newUserInfo)
            ' UserInfo is updated only after the network change call has returned.
            UserInfo.idRed = IdRed
            ' The returned network name becomes the caption, for example "RED: Norte".
            catBtnSeleccionRed.Caption = $"RED: {nombreRed}"

            ' Reinitialises screen, menu and data selector for the new network.
            Me.NavInicializar_ElementClick(Nothing, Nothing)
            TileNavSeleccionDR.HideDropDownWindow()
            ' Mirrors the new caption on the main form's current-network button.
            frmMapas.btnRedActual.Caption = catBtnSeleccionRed.Caption

        Catch ex As Exception
            ' Any failure lands here: a bad Tag, the copy, or the network change. If it occurs
            ' before the network change completes, UserInfo keeps its old network.
            XtraMessageBox.Show("Error al seleccionar una red", "SIMMIX_COBERTURAS", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

    End Sub


End Class
End Namespace
