' Event handlers and map-building routines for the map form. They pick which DevExpress map layer
' to show (regions, concessions, points of sale, zones, postal codes or provinces), fetch its data
' and the user's palettes through _HttpManager, and pass both to MostrarTramos in a
' DatosYPaletas_Model. The layer is then drawn and coloured through mapaManager, with colour rules
' built by colorizeMap from uc_colores. Every map routine reads or updates shared form state:
' firstmap, esMapaParque, capaDatosActiva and the legend. quitarMapas clears that state.
' mostrarDockPanel fills the provincial leader panel with a pivot table.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraMap
Imports PELRAVEL.MapasCore
Imports DevExpress.XtraBars.Navigation
Imports ListaToTramos
Imports PELRAVEL_Base

Namespace SIMMIX_MAP

Partial Public Class frmMapas
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Eventos"


    ''' <summary>
    ''' Switches the side area to the provincial leader view. It hides the filter panel, the
    ''' selection control and the parque and pushpin docks, loads that control's data, then shows
    ''' its dock at a fixed width of 305.
    ''' </summary>
    Private Sub btnLiderProvincial_ElementClick(sender As Object, e As NavElementEventArgs) Handles btnLiderProvincial.ElementClick
        Cursor.Current = Cursors.WaitCursor

        tnpMenu.HideDropDownWindow()

        pcFiltros.Visible = False
        UC_SeleccionDR1.Visible = False

        DockFiltrosParque.Visible = False
        DockPushPin.Visible = False

        UC_LiderProvincial1.cargarDatos()
        DockLiderProvincial.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Visible
        DockLiderProvincial.Width = 305

        ' Lets pending paint messages for the hidden and shown panels run before the cursor goes
        ' back to the default.
        My.Application.DoEvents()
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Removes the Provincias layer through quitarMapas, which also clears every mapaManager map,
    ''' the legend and the colour table, then forces a collection.
    ''' </summary>
    Private Sub btnInicializar_ElementClick(sender As Object, e As NavElementEventArgs) Handles btnInicializar.ElementClick
        quitarMapas("Provincias")
        MemoriaHelper.ejecutaGC(True)
    End Sub


    ''' <summary>
    ''' Draws a "parque" map at province or postal-code level from a caller-supplied table. An
    ''' invalid table shows an error and returns before the cursor or any layer changes.
    ''' </summary>
    Sub generarMapaParque(ByVal detalleMapa As String, ByVal dt As DataTable)

        If Not validarDataTable(dt) Then
            XtraMessageBox.Show("Tabla de parque sin datos", "SIMMIX_COBERTURAS", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Cursor.Current = Cursors.WaitCursor

        Try

            Dim datosYPaletas As New DatosYPaletas_Model
            datosYPaletas.DtPaletas = _HttpManager.GetDataTable("AdministracionOnLine/Mapas/SIMMIX/DesarrolloRed/getPaletasUser", UserInfo, True, Nothing)

            ' Moves the Parque column to index 0, the same position that Mapa_Generar treats as
            ' the value column. This reorders the caller's own table, not a copy.
            dt.Columns.Item("Parque").SetOrdinal(0)
            datosYPaletas.DtDatos = dt
            ' Here firstmap takes the value MostrarTramos returns. Mapa_Generar discards that
            ' return and sets firstmap to False itself.
            firstmap = MostrarTramos(datosYPaletas, firstmap)

            ' Marks the current map as a parque map; Mapa_Generar sets it back to False.
            esMapaParque = True

            ' Only Provincias and CodPostales draw anything. For any other value the tramos and
            ' esMapaParque have already changed, but the layers stay as they were.
            Select Case detalleMapa
                Case NombreCapa.Provincias
                    mapaManager.QuitarMapas(MapCtrl, Nothing)
                    mapaManager.MostrarMapaProvincia(MapCtrl, NombreCapa.Provincias, CapaBase.ViewModeEnum.AddNewData, Nothing)
                    ' IdProv serves as both key columns and Parque as the value column. The
                    ' literal string "Nothing" goes in the code-column slot, as Mapa_Generar does
                    ' outside Cuotas mode.
                    mapaManager.ColorearMapaProvincia(MapCtrl, NombreCapa.Provincias, colorizeMap(dt, uc_colores, "IdProv", "IdProv", "Parque", "Nothing", False, True), Nothing)
                    mapaControlManager.MostrarLeyenda(MapCtrl, uc_colores, "Parque", "Unidades", "N")
                    ' N0 shows the value with group separators and no decimals, e.g. 12345.6 as
                    ' "12,346" in an English culture.
                    CType(MapCtrl.Layers.Item(NombreCapa.Provincias), VectorItemsLayer).ToolTipPattern = "{Nombre}" & ControlChars.NewLine & "{Valor:N0}"
                    capaDatosActiva = NombreCapa.Provincias

                Case NombreCapa.CodPostales
                    mapaManager.QuitarMapas(MapCtrl, Nothing)
                    mapaManager.MostrarMapaCodigosPostales(MapCtrl, NombreCapa.CodPostales, CapaBase.ViewModeEnum.AddNewData, Nothing, Nothing, Nothing, Nothing)
                    mapaManager.ColorearMapaCodigosPostales(MapCtrl, NombreCapa.CodPostales, colorizeMap(dt, uc_colores, "CPOST", "CPOST", "Parque", "Nothing", False, True), Nothing)
                    mapaControlManager.MostrarLeyenda(MapCtrl, uc_colores, "Parque", "Unidades", "N")
                    CType(MapCtrl.Layers.Item(NombreCapa.CodPostales), VectorItemsLayer).ToolTipPattern = "CP {COD_POSTAL}" & ControlChars.NewLine & "<b>{Valor:N0}</b>"
                    capaDatosActiva = NombreCapa.CodPostales

            End Select

        Catch ex As Exception
            ' Rethrows to the caller with the original stack; the Finally block still restores the
            ' cursor.
            Throw

        Finally
            Cursor.Current = Cursors.Default

        End Try

    End Sub


    ''' <summary>
    ''' Rebuilds the data map at level tipo from the choices held in UC_SeleccionDR1. Any exception
    ''' inside the Try, including a missing selection, ends in a single generic message. The Finally
    ''' block always hides the progress chart, re-enables the menu and rechecks the leader button.
    ''' </summary>
    Sub Mapa_Generar(ByVal tipo As String)

        Dim datosYPaletas As New DatosYPaletas_Model
        ' Palettes are fetched before the Try, so a failure here reaches the caller directly and
        ' no progress chart is shown.
        datosYPaletas.DtPaletas = _HttpManager.GetDataTable("AdministracionOnLine/Mapas/SIMMIX/DesarrolloRed/getPaletasUser", UserInfo, True, Nothing)


        Cursor.Current = Cursors.WaitCursor

        ' Animation is switched off before the layers are rebuilt and is not switched back on in
        ' this method.
        MapCtrl.EnableAnimation = False


        Try
            startProgressChart.mostrarProgressChart(0, Me, 50, 10, False, "Preparando mapa...")

            ' Removes each named layer. Most cases below also call QuitarMapas with Nothing before
            ' drawing.
            mapaManager.QuitarMapas(MapCtrl, NombreCapa.CodPostales)
            mapaManager.QuitarMapas(MapCtrl, NombreCapa.Concesiones)
            mapaManager.QuitarMapas(MapCtrl, NombreCapa.Municipios)
            mapaManager.QuitarMapas(MapCtrl, NombreCapa.Provincias)
            mapaManager.QuitarMapas(MapCtrl, NombreCapa.PuntosDeVenta)
            mapaManager.QuitarMapas(MapCtrl, NombreCapa.Regiones)


            esMapaParque = False

            Dim dt As DataTable = Nothing

            ' These are the defaults outside Cuotas mode: the literal "Nothing" as the code column
            ' and no tooltip format, so {Valor} is shown unformatted.
            Dim columnCodigo = "Nothing"
            Dim formatTooltip = ""
            Dim generarMapaCuotas = False
            Dim arrayObject = frmMapasHelper.CrearArrayObjetos(UC_SeleccionDR1)

            Dim esMapaCuotas = False

            ' If the first element is not a DatosMapaRequest, TryCast yields Nothing and reading
            ' TipoMapa throws. The Catch below turns that into the selection message.
            Dim tipoMapa = TryCast(arrayObject.Item(0), DatosMapaRequest).TipoMapa

            ' esMapaCuotas comes from the request's TipoMapa, while generarMapaCuotas comes from
            ' the navigation caption. Both go to colorizeMap as separate flags.
            If tipoMapa = "Cuotas" Then
                esMapaCuotas = True
            End If

            If UC_SeleccionDR1.TileNavMapa.Caption = "Cuotas" Then
                ' Only the name of column 0 and the F2 format are kept from this fetch; each case
                ' below fetches again with the same request and replaces dt. With F2, a value of
                ' 12.5 shows as "12.50".
                dt = _HttpManager.GetDataTable("AdministracionOnLine/Mapas/SIMMIX/DesarrolloRed/getDatosMapaMatr", arrayObject, True, Nothing)
                columnCodigo = dt.Columns(0).ToString
                formatTooltip = ":F2"

                generarMapaCuotas = True
            End If

            ' Each case fetches the table and calls MostrarTramos. It then draws the layer and
            ' calls colorizeMap with column 2, column 1 and column 0 as its three column
            ' arguments. Next it clears firstmap, checks the matching territory tile, sets the
            ' tooltip and records capaDatosActiva. For an unknown tipo no layer is drawn, but the
            ' legend is still shown.
            Select Case tipo
                Case "Regiones"
                    dt = _HttpManager.GetDataTable("AdministracionOnLine/Mapas/SIMMIX/DesarrolloRed/getDatosMapaMatr", arrayObject, True, Nothing)

                    datosYPaletas.DtDatos = dt
                    ' The return value of MostrarTramos is discarded here; firstmap becomes False
                    ' only after the layer is drawn.
                    MostrarTramos(datosYPaletas, firstmap)

                    mapaManager.MostrarMapaRegiones(MapCtrl, NombreCapa.Regiones, New MapaRegionRequest() With {.BBDD = UserInfo.DataBase, .IdRed = CInt(UserInfo.idRed),
                    .Regiones = frmMapasHelper.crearListaRegiones(VarTerritorio.Var_Region)}, Nothing, colorizeMap(dt, uc_colores, dt.Columns(2).ToString, dt.Columns(1).ToString, dt.Columns(0).ToString, columnCodigo, generarMapaCuotas, esMapaCuotas), Nothing, CapaBase.ViewModeEnum.AddNewData)
                    firstmap = False
                    territorioRegiones.Tile.Checked = True

                    CType(MapCtrl.Layers.Item(NombreCapa.Regiones), VectorItemsLayer).ToolTipPattern = "Región {Nombre}" & ControlChars.NewLine & "<b>{Valor" & formatTooltip & "}</b>"

                    capaDatosActiva = NombreCapa.Regiones

                Case "Concesiones"
                    mapaManager.QuitarMapas(MapCtrl, Nothing)

                    dt = _HttpManager.GetDataTable("AdministracionOnLine/Mapas/SIMMIX/DesarrolloRed/getDatosMapaMatr", arrayObject, True, Nothing)

                    datosYPaletas.DtDatos = dt
                    MostrarTramos(datosYPaletas, firstmap)

                    mapaManager.MostrarMapaConcesiones(MapCtrl, NombreCapa.Concesiones, New MapaConcesionRequest() With {.BBDD = UserInfo.DataBase, .IdRed = CInt(UserInfo.idRed)}, Nothing, colorizeMap(dt, uc_colores, dt.Columns(2).ToString, dt.Columns(1).ToString, dt.Columns(0).ToString, columnCodigo, generarMapaCuotas, esMapaCuotas), Nothing, CapaBase.ViewModeEnum.AddNewData)
                    firstmap = False
                    territorioConcesiones.Tile.Checked = True

                    CType(MapCtrl.Layers.Item(NombreCapa.Concesiones), VectorItemsLayer).ToolTipPattern = "Concesión {Nombre}" & ControlChars.NewLine & "<b>{Valor" & formatTooltip & "}</b>"

                    capaDatosActiva = NombreCapa.Concesiones


                Case "Ptos. de Venta"
                    mapaManager.QuitarMapas(MapCtrl, Nothing)
                    dt = _HttpManager.GetDataTable("AdministracionOnLine/Mapas/SIMMIX/DesarrolloRed/getDatosMapaMatr", arrayObject, True, Nothing)
                    datosYPaletas.DtDatos = dt
                    MostrarTramos(datosYPaletas, firstmap)

                    mapaManager.MostrarMapaPuntosDeVenta(MapCtrl, NombreCapa.PuntosDeVenta, New MapaPuntosDeVentaRequest() With {.BBDD = UserInfo.DataBase, .IdRed = CInt(UserInfo.idRed)}, Nothing, colorizeMap(dt, uc_colores, dt.Columns(2).ToString, dt.Columns(1).ToString, dt.Columns(0).ToString, columnCodigo, generarMapaCuotas, esMapaCuotas), Nothing, CapaBase.ViewModeEnum.AddNewData)
                    firstmap = False
                    territorioPuntosDeVenta.Tile.Checked = True

                    CType(MapCtrl.Layers.Item(NombreCapa.PuntosDeVenta), VectorItemsLayer).ToolTipPattern = "Punto de Venta {Nombre}" & ControlChars.NewLine & "<b>{Valor" & formatTooltip & "}</b>"

                    capaDatosActiva = NombreCapa.PuntosDeVenta


                Case "Zonas"
                    mapaManager.QuitarMapas(MapCtrl, Nothing)

                    dt = _HttpManager.GetDataTable("AdministracionOnLine/Mapas/SIMMIX/DesarrolloRed/getDatosMapaMatr", arrayObject, True, Nothing)
                    datosYPaletas.DtDatos = dt
                    MostrarTramos(datosYPaletas, firstmap)

                    mapaManager.MostrarMapaZonas(MapCtrl, NombreCapa.Zonas, New MapaZonaRequest() With {.BBDD = UserInfo.DataBase, .IdRed = CInt(UserInfo.idRed)}, Nothing, colorizeMap(dt, uc_colores, dt.Columns(2).ToString, dt.Columns(1).ToString, dt.Columns(0).ToString, columnCodigo, generarMapaCuotas, esMapaCuotas), Nothing, CapaBase.ViewModeEnum.AddNewData)
                    firstmap = False
                    territorioZonas.Tile.Checked = True
                    CType(MapCtrl.Layers.Item(NombreCapa.Zonas), VectorItemsLayer).ToolTipPattern = "Zona {Nombre}" & ControlChars.NewLine & "<b>{Valor" & formatTooltip & "}</b>"

                    capaDatosActiva = NombreCapa.Zonas

                ' A postal-code layer that is already present is reused instead of being reloaded.
                ' Its values are zeroed, it is recoloured from the new data, and items still at 0
                ' turn transparent. For example, a code that had 40 in the last query and is
                ' absent now ends with Valor 0 and no fill.
                Case "Cod. Postales"

                    If Not mapaControlManager.HayCapa(MapCtrl, NombreCapa.CodPostales) Then
                        mapaManager.QuitarMapas(MapCtrl, Nothing)
                        dt = _HttpManager.GetDataTable("AdministracionOnLine/Mapas/SIMMIX/DesarrolloRed/getDatosMapaMatr", arrayObject, True, Nothing)
                        mapaManager.MostrarMapaCodigosPostales(MapCtrl, NombreCapa.CodPostales, CapaBase.ViewModeEnum.AddNewData, Nothing, Nothing, Nothing, Nothing)

                        datosYPaletas.DtDatos = dt
                        MostrarTramos(datosYPaletas, firstmap)

                        mapaManager.ColorearMapaCodigosPostales(MapCtrl, NombreCapa.CodPostales, colorizeMap(dt, uc_colores, dt.Columns(2).ToString, dt.Columns(1).ToString, dt.Columns(0).ToString, columnCodigo, generarMapaCuotas, esMapaCuotas), Nothing)
                        firstmap = False

                        CType(MapCtrl.Layers.Item(NombreCapa.CodPostales), VectorItemsLayer).ToolTipPattern = "CP {COD_POSTAL}" & ControlChars.NewLine & "<b>{Valor" & formatTooltip & "}</b>"
                    Else
                        'VaciamosLos items, pasandole valor a cero
                        Dim vecLayerCp As VectorItemsLayer = Nothing

                        ' Takes the first VectorItemsLayer in the control, not the one named
                        ' CodPostales. If there is none, vecLayerCp stays Nothing and the next
                        ' loop throws into the Catch.
                        For Each mapLayer In MapCtrl.Layers
                            vecLayerCp = TryCast(mapLayer, VectorItemsLayer)
                            If vecLayerCp IsNot Nothing Then Exit For
                        Next

                        For Each item In vecLayerCp.Data.Items
                            item.Attributes.Item("Valor").Value = 0
                        Next

                        dt = _HttpManager.GetDataTable("AdministracionOnLine/Mapas/SIMMIX/DesarrolloRed/getDatosMapaMatr", arrayObject, True, Nothing)
                        datosYPaletas.DtDatos = dt
                        MostrarTramos(datosYPaletas, firstmap)

                        mapaManager.ColorearMapaCodigosPostales(MapCtrl, NombreCapa.CodPostales, colorizeMap(dt, uc_colores, dt.Columns(2).ToString, dt.Columns(1).ToString, dt.Columns(0).ToString, columnCodigo, generarMapaCuotas, esMapaCuotas), Nothing)

                        For Each item In vecLayerCp.Data.Items
                            ' Runs after recolouring, so items whose new value is really 0 also
                            ' become transparent, not just codes missing from dt.
                            If item.Attributes.Item("Valor").Value = 0 Then
                                item.Fill = Color.Transparent
                            End If
                        Next
                    End If

                    ' Applies in both branches; the first branch has already set the same pattern.
                    CType(MapCtrl.Layers.Item(NombreCapa.CodPostales), VectorItemsLayer).ToolTipPattern = "CP {COD_POSTAL}" & ControlChars.NewLine & "<b>{Valor" & formatTooltip & "}</b>"
                    capaDatosActiva = NombreCapa.CodPostales

                Case "Provincias"

                    mapaManager.QuitarMapas(MapCtrl, Nothing)

                    dt = _HttpManager.GetDataTable("AdministracionOnLine/Mapas/SIMMIX/DesarrolloRed/getDatosMapaMatr", arrayObject, True, Nothing)
                    ' The province layer is added empty and coloured in a separate call, unlike
                    ' the region, concession, point-of-sale and zone layers, which take the
                    ' colorizer when they are drawn.
                    mapaManager.MostrarMapaProvincia(MapCtrl, NombreCapa.Provincias, CapaBase.ViewModeEnum.AddNewData, Nothing)

                    datosYPaletas.DtDatos = dt
                    MostrarTramos(datosYPaletas, firstmap)

                    mapaManager.ColorearMapaProvincia(MapCtrl, NombreCapa.Provincias, colorizeMap(dt, uc_colores, dt.Columns(2).ToString, dt.Columns(1).ToString, dt.Columns(0).ToString, columnCodigo, generarMapaCuotas, esMapaCuotas), Nothing)
                    firstmap = False

                    territorioProvincias.Tile.Checked = True

                    CType(MapCtrl.Layers.Item(NombreCapa.Provincias), VectorItemsLayer).ToolTipPattern = "{Nombre}" & ControlChars.NewLine & "<b>{Valor" & formatTooltip & "}</b>"

                    capaDatosActiva = NombreCapa.Provincias

            End Select

            ' The legend title is the data caption. Cuotas passes "Cuota" with "D", and every
            ' other mode passes "Matriculaciones" with "N".
            If UC_SeleccionDR1.TileNavMapa.Caption = "Cuotas" Then
                mapaControlManager.MostrarLeyenda(MapCtrl, uc_colores, UC_SeleccionDR1.NavDatos.Caption, "Cuota", "D")
            Else
                mapaControlManager.MostrarLeyenda(MapCtrl, uc_colores, UC_SeleccionDR1.NavDatos.Caption, "Matriculaciones", "N")
            End If

            ComprobarIndicadores(True)
            Cursor.Current = Cursors.Default

        Catch ex As Exception
            XtraMessageBox.Show("Por favor, compruebe que ha seleccionado todas las opciones: Tipo, datos y detalle. ")

        Finally
            startProgressChart.ocultarProgressChart()
            tnpMenu.Enabled = True
            ' The leader button is enabled again only after a server check, whether or not the map
            ' succeeded.
            btnLiderProvincial.Enabled = existenDatosMapasUsuario()

        End Try

    End Sub

    ''' <summary>
    ''' Returns True only when the service gives a non-null count above zero. A null, zero or
    ''' negative count, or any exception, gives False, so a failed call just leaves the leader
    ''' button disabled.
    ''' </summary>
    Private Function existenDatosMapasUsuario() As Boolean
        Try

            ' An anonymous object with a Str property carries the user's unique id as the request
            ' payload.
            Dim id_unic = New With {.Str = UserInfo.IdUnico}
            Dim existenDatos As Integer? = _HttpManager.GetInteger("AdministracionOnLine/Mapas/SIMMIX/DesarrolloRed/existenDatosMapasUsuario", id_unic, Nothing)

            If existenDatos IsNot Nothing AndAlso existenDatos > 0 Then
                Return True
            End If
            Return False
        Catch ex As Exception
            Return False

        End Try

    End Function

    ''' <summary>
    ''' Borra de todos los mapas que estan en la coleccion de mapManager la capa oculta y la visible. Borra tambien la leyenda.
    ''' </summary>
    ''' <param name="nombreCapa"></param>
    Sub quitarMapas(Optional ByVal nombreCapa As String = "Provincias")
        ' If mapaManager is Nothing, the method returns without touching layers, legend or
        ' colours. Otherwise it clears the managed maps, removes the first vector layer named
        ' nombreCapa, and then clears the legend and the colour table.
        Try

            If mapaManager Is Nothing Then Exit Sub

            mapaManager.QuitarMapas(MapCtrl, Nothing)

            For Each layer In MapCtrl.Layers
                Dim cLayer = TryCast(layer, VectorItemsLayer)

                If cLayer IsNot Nothing AndAlso cLayer.Name = nombreCapa Then
                    MapCtrl.Layers.Remove(cLayer)
                    ' Leaving the loop right after Remove keeps For Each from going on over the
                    ' collection it has just changed. Only one layer with that name is removed.
                    Exit For
                End If
            Next


            quitarLeyenda(MapCtrl)

            If uc_colores IsNot Nothing Then
                uc_colores.limpiarDataTable()
            End If

            MemoriaHelper.ejecutaGC(True)

        Catch ex As Exception
            ' Any failure during cleanup is shown as a message and not passed on, so callers such
            ' as the reset button carry on.
            XtraMessageBox.Show("Error al quitar los mapas", "SIMMIX_COBERTURAS", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Acts only when myDock is "DockLiderProvincial"; any other name does nothing. It swaps the
    ''' pivot table in PanelPivotCtrl for the level named by tipo and docks DockPivotGrid above the
    ''' leader dock.
    ''' </summary>
    Public Sub mostrarDockPanel(ByVal myDock As String, ByVal mWidth As Integer, ByVal tipo As String, ByVal o_liderProvincialMarcas As AdministracionOnLine.LiderProvincialMarcas_Model)
        Try

            If myDock = "DockLiderProvincial" Then
                DockLiderProvincial.Width = mWidth

                ' Removes only the control at index 0. The panel stays at one table because each
                ' call adds one.
                If PanelPivotCtrl.Controls.Count > 0 Then
                    PanelPivotCtrl.Controls.RemoveAt(0)
                End If

                ' The control added to the panel is whatever the crearPivotGrid method returns. An
                ' unknown tipo adds nothing and leaves the title empty, but the dock is still
                ' shown.
                Dim pivotGrid As New PivotGrid_UserControl With {.Dock = DockStyle.Fill}
                Dim titulo As String = ""

                Select Case tipo
                    Case "Provincial"
                        PanelPivotCtrl.Controls.Add(pivotGrid.crearPivotGridLiderProvincial(o_liderProvincialMarcas))
                        titulo = "Tabla datos lider provincial"

                    Case "Concesión"
                        PanelPivotCtrl.Controls.Add(pivotGrid.crearPivotGridLiderConcesion(o_liderProvincialMarcas))
                        titulo = "Tabla datos lider Concesión"

                    Case "PuntoVenta"
                        PanelPivotCtrl.Controls.Add(pivotGrid.crearPivotGridLiderPuntoVenta(o_liderProvincialMarcas))
                        titulo = "Tabla datos lider Punto de Venta"

                End Select

                With DockPivotGrid
                    .Text = titulo
                    .Visible = True
                    .DockTo(DockLiderProvincial, DevExpress.XtraBars.Docking.DockingStyle.Top)
                    ' Pumps pending messages so the layout from DockTo is processed before Index
                    ' is set and again afterwards.
                    Application.DoEvents()
                    .Index = 1
                    Application.DoEvents()
                End With
            End If

        Catch ex As Exception
            ' Rethrows unchanged, so errors from building the pivot grid reach the caller.
            Throw
        End Try

    End Sub

#End Region

End Class

End Namespace
