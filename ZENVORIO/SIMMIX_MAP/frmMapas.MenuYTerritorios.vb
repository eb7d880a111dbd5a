' Handles the map form's menu and tile clicks: it switches between the park and new-vehicle
' panels, colours the active data layer by value bands, and toggles territory outline layers. Band
' colouring runs from NavTramos_ItemClick through MostrarTramos. MostrarTramos shows the shared
' uc_colores palette control in a modal dialog, and the chosen bands then go to mapaManager for
' the layer named by capaDatosActiva. The territory toggles ask mapaControlManager whether the
' data layer or its territory counterpart is present, add or remove layers through mapaManager,
' and keep each tile's Checked state in step. State shared across handlers includes uc_colores,
' firstmap, esMapaParque, capaDatosActiva and the dock panels whose visibility the handlers
' switch.
Imports PELRAVEL.MapasCore
Imports Concesiones
Imports NorraNix
Imports System.Drawing
Imports DevExpress.XtraSplashScreen
Imports DevExpress.XtraBars.Docking
Imports ZENVORIO.SIMMIX_MAP
Imports Renovaciones
Imports Utilidades
Imports DevExpress.XtraBars.Navigation
Imports System.ComponentModel
Imports ListaToTramos
Imports DevExpress.XtraNavBar
Imports PELRAVEL_Base
Imports DevExpress.XtraMap
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports AdministracionOnLine.Mapas
Imports DevExpress.XtraGrid
Imports DevExpress.XtraCharts
Imports DevExpress.XtraGrid.Views.Grid
Imports PELRAVEL.MapasCore.SimmixMaps
Imports _WM
Imports Declaraciones = PELRAVEL_Base.Declaraciones

Namespace SIMMIX_MAP
Partial Public Class frmMapas
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Menu"


    ''' <summary>
    ''' Shows the uc_colores palette editor for the given data and palettes. It returns True when
    ''' that failed and False when the dialog was shown and closed, and callers treat True as a
    ''' signal to stop. With firstMap False, the existing control is reloaded with only the data
    ''' table. Otherwise the field is replaced by the instance that cargarControl returns and is
    ''' docked to fill the dialog.
    ''' </summary>
    Private Function MostrarTramos(obj_tramos As DatosYPaletas_Model, firstMap As Boolean) As Boolean
        Dim _HayError As Boolean

        ' A failure while hiding the progress chart is ignored so the palette can still be shown.
        Try
            startProgressChart.ocultarProgressChart()
        Catch ex As Exception

        End Try

        Try

            If firstMap = False Then
                uc_colores.reCargarControl(obj_tramos.DtDatos)
            Else
                uc_colores = uc_colores.cargarControl(obj_tramos)
                uc_colores.Dock = Windows.Forms.DockStyle.Fill
            End If

            ' The dialog form is temporary, but uc_colores is a form field that is read again
            ' after this call, for example through getTramos in NavTramos_ItemClick.
            Using fm As New Form
                With fm
                    .Controls.Add(uc_colores)
                    .Height = 343
                    .Width = 576
                    .TopMost = True
                    .MinimizeBox = False
                    .MaximizeBox = False
                    .FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog
                    .StartPosition = Windows.Forms.FormStartPosition.CenterParent
                    .ShowDialog(Me)
                    ' Removing the control after ShowDialog returns detaches uc_colores before
                    ' Using disposes the form. Without this, disposing the form would also dispose
                    ' its child controls, including the shared palette control.
                    .Controls.RemoveAt(0)
                End With
            End Using
            _HayError = False
        Catch ex As Exception
            ' Any exception from loading or showing the palette ends here; the message is shown
            ' and True is returned.
            XtraMessageBox.Show("Error mostrando la paleta de colores", "SIMMIX_COBERTURAS", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
            _HayError = True
        End Try
        Return _HayError

    End Function

    ''' <summary>
    ''' Switches the side panels to park mode. The filter panel, the selection control and the
    ''' push-pin, provincial-leader and pivot docks are hidden, and the park filters dock is shown.
    ''' </summary>
    Private Sub NavParque_ElementClick(sender As Object, e As NavElementEventArgs) Handles NavParque.ElementClick
        Cursor.Current = Cursors.WaitCursor
        tnpMenu.HideDropDownWindow()

        pcFiltros.Visible = False
        UC_SeleccionDR1.Visible = False

        DockPushPin.Visible = False
        DockLiderProvincial.Visible = False
        DockPivotGrid.Visible = False
        DockFiltrosParque.Visibility = DockVisibility.Visible 'Ver los filtros del parque
        ' Lets pending messages run so the panel changes are painted before the wait cursor is
        ' reset.
        My.Application.DoEvents()
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Applies band colours to the active data layer. It reads the user's palettes from the service
    ''' and the current data from uc_colores, lets the user edit bands in the palette dialog,
    ''' applies them to the layer and then shows a matching legend.
    ''' </summary>
    Private Sub NavTramos_ItemClick(sender As Object, e As NavElementEventArgs) Handles NavTramos.ElementClick
        Dim obj_tramos As New DatosYPaletas_Model
        'cogemos los datos para poder crear la capa de datos
        Dim dtPaletas As DataTable = _HttpManager.GetDataTable("AdministracionOnLine/Mapas/SIMMIX/DesarrolloRed/getPaletasUser", Declaraciones.UserInfo, True, Nothing)
        Dim dt_datos As DataTable = uc_colores.getDataTable

        ' Nothing is applied when the palette control holds no data, although the palette request
        ' above has already been made by then.
        If dt_datos Is Nothing OrElse dt_datos.Rows.Count = 0 Then
            Exit Sub
        End If

        obj_tramos.DtPaletas = dtPaletas
        obj_tramos.DtDatos = dt_datos

        ' A True result means the palette dialog failed, so no layer is recoloured and no legend
        ' is shown.
        If MostrarTramos(obj_tramos, firstmap) Then
            Exit Sub
        End If

        'Para matriculaciones el parámetro Tramos_a_Matriculaciones debe ser
        Dim TipoValor As String = "Nothing"

        ' TipoValor keeps the text "Nothing" except on a share map ("Cuotas") that is not a park
        ' map, where it becomes the name of the first data column. It is passed to colorizeMap as
        ' the sixth argument.
        If UC_SeleccionDR1.TileNavMapa.Caption = "Cuotas" And esMapaParque = False Then
            'Cuando product = category -> Los tramos vienen de las matriculaciones
            'Si no es la columna con los datos de los códigos postales
            TipoValor = dt_datos.Columns(0).ToString
        End If

        'Asignar datos seleccionados a la Capa
        Select Case capaDatosActiva
            ' Point-of-sale, region, dealership and zone layers receive the band list from
            ' uc_colores directly, while province and postcode layers get colours that colorizeMap
            ' computes from the data table.
            Case NombreCapa.PuntosDeVenta
                mapaManager.AsignarTramosMapaPuntosDeVenta(MapCtrl, NombreCapa.PuntosDeVenta, uc_colores.getTramos)

            Case "Regiones"
                mapaManager.AsignarTramosMapaRegiones(MapCtrl, NombreCapa.Regiones, uc_colores.getTramos)

            Case "Provincias"
                If esMapaParque Then
                    ' Park data uses fixed column names: the province id column for both key
                    ' arguments and the "Parque" column for the value.
                    mapaManager.ColorearMapaProvincia(MapCtrl, NombreCapa.Provincias, colorizeMap(dt_datos, uc_colores, "IdProv", "IdProv", "Parque", "Nothing", False, True), Nothing)
                Else
                    ' Outside park mode the columns are taken by position: the third and second
                    ' column names are the two key arguments and the first is the value column.
                    ' The data table's column order must match this.
                    mapaManager.ColorearMapaProvincia(MapCtrl, NombreCapa.Provincias, colorizeMap(dt_datos, uc_colores, dt_datos.Columns(2).ToString, dt_datos.Columns(1).ToString, dt_datos.Columns(0).ToString, TipoValor, False, True), Nothing)
                End If

            Case "Cps" 'Códigos postales
                If esMapaParque Then
                    ' Same as the province case, keyed on the CPOST column for postcodes.
                    mapaManager.ColorearMapaCodigosPostales(MapCtrl, NombreCapa.CodPostales, colorizeMap(dt_datos, uc_colores, "CPOST", "CPOST", "Parque", "Nothing", False, True), Nothing)
                Else
                    mapaManager.ColorearMapaCodigosPostales(MapCtrl, NombreCapa.CodPostales, colorizeMap(dt_datos, uc_colores, dt_datos.Columns(2).ToString, dt_datos.Columns(1).ToString, dt_datos.Columns(0).ToString, TipoValor, False, True), Nothing)
                End If

            Case "Concesiones"
                mapaManager.AsignarTramosMapaConcesiones(MapCtrl, NombreCapa.Concesiones, uc_colores.getTramos)

            Case "Zonas"
                mapaManager.AsignarTramosMapaZonas(MapCtrl, NombreCapa.Zonas, uc_colores.getTramos)

        End Select

        ' The legend title and value label follow the mode. Park maps use "Parque" with
        ' "Unidades", share maps use the selected data caption with "Cuota", and other maps use
        ' the caption with "Matriculaciones". The last argument is "D" only for share maps.
        If esMapaParque Then
            mapaControlManager.MostrarLeyenda(MapCtrl, uc_colores, "Parque", "Unidades", "N")
        Else
            If UC_SeleccionDR1.TileNavMapa.Caption = "Cuotas" Then
                mapaControlManager.MostrarLeyenda(MapCtrl, uc_colores, UC_SeleccionDR1.NavDatos.Caption, "Cuota", "D")
            Else
                mapaControlManager.MostrarLeyenda(MapCtrl, uc_colores, UC_SeleccionDR1.NavDatos.Caption, "Matriculaciones", "N")
            End If
        End If

    End Sub

    ''' <summary>
    ''' Switches to new-vehicle mode, the reverse of NavParque_ElementClick: four docks are hidden,
    ''' the filter panel and selection control are shown, and the tile menu is disabled.
    ''' </summary>
    Private Sub NavVN_ElementClick(sender As Object, e As NavElementEventArgs) Handles NavVN.ElementClick

        'v.7.0.5.0 Al selecionar el producto, deseleccionamos, volvemos a seleccionar el vehiculo nuevo, deseleccionamos y se queda el producto
        Cursor.Current = Cursors.WaitCursor
        tnpMenu.HideDropDownWindow()
        'ocultamos los paneles de push pin, filtros de parque y lider provincial
        DockPushPin.Visibility = DockVisibility.Hidden

        ' DoEvents after each dock change lets each hide be processed before the next one starts.
        My.Application.DoEvents()
        DockFiltrosParque.Visibility = DockVisibility.Hidden

        My.Application.DoEvents()
        DockLiderProvincial.Visibility = DockVisibility.Hidden

        My.Application.DoEvents()
        DockPivotGrid.Visibility = DockVisibility.Hidden

        My.Application.DoEvents()


        pcFiltros.Visible = True
        UC_SeleccionDR1.Visible = True
        tnpMenu.Enabled = False 'v.7.0.5.0 Si cambio de producto en el panel de control y deselecciono, deshabilitamos los controles de filtrado
        My.Application.DoEvents()
        Cursor.Current = Cursors.Default
    End Sub


    Private Sub OpcBuscar_ItemClick(sender As Object, e As NavElementEventArgs) Handles OpcBuscar.ElementClick
        Me.tnpMenu.HideDropDownWindow()
    End Sub

    ''' <summary>
    ''' Exports the map control's contents to an xlsx file at a fixed path; any error is shown as
    ''' its raw exception message.
    ''' </summary>
    Private Sub OpcExcel_ItemClick(sender As Object, e As NavElementEventArgs) Handles OpcExcel.ElementClick

        Try
            Me.MapCtrl.ExportToXlsx("d:\Temp\Prueba.xlsx")
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Runs the indicator check with False and then closes the menu drop-down.
    ''' </summary>
    Private Sub OpcIndicadores_ItemClick(sender As Object, e As NavElementEventArgs) Handles OpcIndicadores.ElementClick

        ComprobarIndicadores(False)
        Me.tnpMenu.HideDropDownWindow()

    End Sub

    ''' <summary>
    ''' Removes the map legend through quitarLeyenda and closes the drop-down.
    ''' </summary>
    Private Sub OpcLeyenda_ItemClick(sender As Object, e As NavElementEventArgs) Handles OpcLeyenda.ElementClick
        quitarLeyenda(MapCtrl)
        Me.tnpMenu.HideDropDownWindow()
    End Sub

    Private Sub OpcPlanear_ItemClick(sender As Object, e As NavElementEventArgs) Handles OpcPlanear.ElementClick
        Me.tnpMenu.HideDropDownWindow()
    End Sub

    ''' <summary>
    ''' Removes the legend only when the map has exactly one; with none or several, the legends are
    ''' left in place. Exceptions go back to the caller.
    ''' </summary>
    Private Sub quitarLeyenda(ByRef MapCtrl As MapControl)
        Try
            If MapCtrl.Legends.Count = 1 Then
                MapCtrl.Legends.RemoveAt(0)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region

#Region "TileView"
    ''' <summary>
    ''' Each territory tile passes its territory layer name, the one with the B prefix, to
    ''' mostrarTerritorios.
    ''' </summary>
    Private Sub territorioBing_ElementClick(sender As Object, e As NavElementEventArgs) Handles territorioBing.ElementClick
        mostrarTerritorios(NombreCapa.Bing)
    End Sub

    Private Sub territorioConcesiones_ElementClick(sender As Object, e As NavElementEventArgs) Handles territorioConcesiones.ElementClick
        mostrarTerritorios(NombreCapa.BConcesiones)
    End Sub

    Private Sub territorioCPs_ElementClick(sender As Object, e As NavElementEventArgs) Handles territorioCPs.ElementClick
        mostrarTerritorios(NombreCapa.BCodPostales)
    End Sub

    Private Sub territorioProvincias_ElementClick(sender As Object, e As NavElementEventArgs) Handles territorioProvincias.ElementClick
        mostrarTerritorios(NombreCapa.BProvincias)
    End Sub

    Private Sub territorioPuntosDeVenta_ElementClick(sender As Object, e As NavElementEventArgs) Handles territorioPuntosDeVenta.ElementClick
        mostrarTerritorios(NombreCapa.BPuntosDeVenta)
    End Sub

    Private Sub territorioRegiones_ElementClick(sender As Object, e As NavElementEventArgs) Handles territorioRegiones.ElementClick
        mostrarTerritorios(NombreCapa.BRegiones)
    End Sub


    Private Sub territorioZonas_ElementClick(sender As Object, e As NavElementEventArgs) Handles territorioZonas.ElementClick
        mostrarTerritorios(NombreCapa.BZonas)
    End Sub

    ''' <summary>
    ''' Toggles the push-pin dock. Showing it hides the filter panel and the park, provincial-leader
    ''' and pivot docks, while hiding it leaves the other panels as they are.
    ''' </summary>
    Private Sub TileNavPin_ElementClick(sender As Object, e As NavElementEventArgs) Handles TileNavPin.ElementClick
        Try

            Cursor.Current = Cursors.WaitCursor

            'Mostramos el panel de push pin y ocultamos el resto
            If DockPushPin.Visibility = DockVisibility.Hidden Then
                pcFiltros.Visible = False
                DockFiltrosParque.Visible = False
                DockLiderProvincial.Visible = False
                DockPivotGrid.Visible = False
                DockPushPin.Visibility = DockVisibility.Visible
            Else
                DockPushPin.Visibility = DockVisibility.Hidden
            End If
        Catch ex As Exception
            XtraMessageBox.Show("Error al mostrar el panel", "SIMMIX Maps")
        Finally
            ' The cursor is restored on every path, including after the error message.
            Cursor.Current = Cursors.Default
        End Try
    End Sub
#End Region

#Region "Territorios"


    ''' <summary>
    ''' Adds the Bing base map when it is absent and removes it when present, keeping the Bing
    ''' tile's check mark in step.
    ''' </summary>
    Private Function toggleTerritorioBing() As Boolean


        If mapaControlManager.HayMapaBing(Me.MapCtrl) Then
            mapaControlManager.QuitarMapaBing(Me.MapCtrl)
            territorioBing.Tile.Checked = False
        Else
            mapaControlManager.AñadirMapaBing(MapCtrl, True)
            territorioBing.Tile.Checked = True
        End If
    End Function

    ''' <summary>
    ''' Pattern shared by the territory toggles. If the data layer of the same kind is on the map,
    ''' it is removed and the tile unchecked. Otherwise the territory layer is drawn in Territorio
    ''' view mode if absent, or removed if present. A click while a data layer is shown therefore
    ''' clears that layer instead of adding the outline. Returns True only when the territory layer
    ''' is added, and False by default in the other branches.
    ''' </summary>
    Private Function toggleTerritorioConcesiones() As Boolean
        If mapaControlManager.HayCapa(Me.MapCtrl, NombreCapa.Concesiones) Then
            mapaManager.QuitarMapas(MapCtrl, NombreCapa.Concesiones)
            territorioConcesiones.Tile.Checked = False
        ElseIf Not mapaControlManager.HayCapa(Me.MapCtrl, NombreCapa.BConcesiones) Then
            toggleTerritorioConcesiones = True
            ' The request is filled from the signed-in user's database and network id; CInt throws
            ' if idRed cannot be converted to an integer.
            mapaManager.MostrarMapaConcesiones(MapCtrl, NombreCapa.BConcesiones, New MapaConcesionRequest With {.BBDD = UserInfo.DataBase, .IdRed = CInt(UserInfo.idRed)}, Nothing, Nothing, Nothing, CapaBase.ViewModeEnum.Territorio)
            territorioConcesiones.Tile.Checked = True
        Else
            mapaManager.QuitarMapas(MapCtrl, NombreCapa.BConcesiones)
            territorioConcesiones.Tile.Checked = False
        End If
    End Function

    ''' <summary>
    ''' Same three-way pattern as the other toggles, but no tile check mark is updated.
    ''' </summary>
    Private Function toggleTerritorioMunicipios() As Boolean
        If mapaControlManager.HayCapa(Me.MapCtrl, NombreCapa.Municipios) Then
            mapaManager.QuitarMapas(MapCtrl, NombreCapa.Municipios)
        ElseIf Not mapaControlManager.HayCapa(Me.MapCtrl, NombreCapa.BMunicipios) Then
            toggleTerritorioMunicipios = True
            mapaManager.MostrarMapaMunicipios(MapCtrl, NombreCapa.BMunicipios, CapaBase.ViewModeEnum.Territorio, Nothing)
        Else
            mapaManager.QuitarMapas(MapCtrl, NombreCapa.BMunicipios)
        End If
    End Function

    Private Function toggleTerritorioProvincias() As Boolean
        If mapaControlManager.HayCapa(Me.MapCtrl, NombreCapa.Provincias) Then
            mapaManager.QuitarMapas(MapCtrl, NombreCapa.Provincias)
            territorioProvincias.Tile.Checked = False
        ElseIf Not mapaControlManager.HayCapa(Me.MapCtrl, NombreCapa.BProvincias) Then
            toggleTerritorioProvincias = True
            mapaManager.MostrarMapaProvincia(MapCtrl, NombreCapa.BProvincias, CapaBase.ViewModeEnum.Territorio, Nothing)
            territorioProvincias.Tile.Checked = True
        Else
            mapaManager.QuitarMapas(MapCtrl, NombreCapa.BProvincias)
            territorioProvincias.Tile.Checked = False
        End If
    End Function

    Private Function toggleTerritorioPuntosDeVenta() As Boolean
        If mapaControlManager.HayCapa(Me.MapCtrl, NombreCapa.PuntosDeVenta) Then
            mapaManager.QuitarMapas(MapCtrl, NombreCapa.PuntosDeVenta)
            territorioPuntosDeVenta.Tile.Checked = False
        ElseIf Not mapaControlManager.HayCapa(Me.MapCtrl, NombreCapa.BPuntosDeVenta) Then
            mapaManager.MostrarMapaPuntosDeVenta(MapCtrl, NombreCapa.BPuntosDeVenta, New MapaPuntosDeVentaRequest With {.BBDD = UserInfo.DataBase, .IdRed = CInt(UserInfo.idRed)}, Nothing, Nothing, Nothing, CapaBase.ViewModeEnum.Territorio)
            territorioPuntosDeVenta.Tile.Checked = True
            toggleTerritorioPuntosDeVenta = True
        Else
            mapaManager.QuitarMapas(MapCtrl, NombreCapa.BPuntosDeVenta)
            territorioPuntosDeVenta.Tile.Checked = False
        End If
    End Function

    Private Function toggleTerritorioRegiones() As Boolean
        If mapaControlManager.HayCapa(Me.MapCtrl, NombreCapa.Regiones) Then
            mapaManager.QuitarMapas(MapCtrl, NombreCapa.Regiones)
            territorioRegiones.Tile.Checked = False
        ElseIf Not mapaControlManager.HayCapa(Me.MapCtrl, NombreCapa.BRegiones) Then
            ' Unlike the other requests, the region request also carries the region list built
            ' from VarTerritorio.Var_Region.
            mapaManager.MostrarMapaRegiones(MapCtrl, NombreCapa.BRegiones, New MapaRegionRequest With {.BBDD = UserInfo.DataBase, .IdRed = CInt(UserInfo.idRed), .Regiones = frmMapasHelper.crearListaRegiones(VarTerritorio.Var_Region)}, Nothing, Nothing, Nothing, CapaBase.ViewModeEnum.Territorio)
            territorioRegiones.Tile.Checked = True
            toggleTerritorioRegiones = True
        Else
            mapaManager.QuitarMapas(MapCtrl, NombreCapa.BRegiones)
            territorioRegiones.Tile.Checked = False
        End If
    End Function

    Private Function toggleTerritorioZonas() As Boolean
        If mapaControlManager.HayCapa(Me.MapCtrl, NombreCapa.Zonas) Then
            mapaManager.QuitarMapas(MapCtrl, NombreCapa.Zonas)
            territorioZonas.Tile.Checked = False
        ElseIf Not mapaControlManager.HayCapa(Me.MapCtrl, NombreCapa.BZonas) Then
            mapaManager.MostrarMapaZonas(MapCtrl, NombreCapa.BZonas, New MapaZonaRequest With {.BBDD = UserInfo.DataBase, .IdRed = CInt(UserInfo.idRed)}, Nothing, Nothing, Nothing, CapaBase.ViewModeEnum.Territorio)
            territorioZonas.Tile.Checked = True
            toggleTerritorioZonas = True
        Else
            mapaManager.QuitarMapas(MapCtrl, NombreCapa.BZonas)
            territorioZonas.Tile.Checked = False
        End If
    End Function

#End Region

    ''' <summary>
    ''' Returns False for Nothing or for a table with no rows, and True otherwise.
    ''' </summary>
    Private Function validarDataTable(dt As DataTable) As Boolean
        If dt Is Nothing Then
            Return False
        ElseIf dt.Rows.Count = 0 Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Shows or hides characteristic push pins for the given provinces and returns the integer that
    ''' mapaManager.mostrarOcultarPushPinCaracteristicas gives back. IdRed is converted with CInt,
    ''' so a non-numeric string throws. Exceptions reach the caller after Finally restores the
    ''' cursor.
    ''' </summary>
    Public Function AplicarPushPinCaracteristicas(Provincias As System.Collections.Generic.List(Of String), Secundarias As Boolean, CaracteristicasChecked As System.Collections.Generic.List(Of String), CaracteristicasUnChecked As System.Collections.Generic.List(Of String), IdRed As String) As Integer

        Try
            Cursor.Current = Cursors.WaitCursor
            'NOTA: Solo se debe mostrar el pushpin relacionado con la capa código postal
            Return mapaManager.mostrarOcultarPushPinCaracteristicas(MapCtrl, Provincias, Secundarias, CInt(IdRed), UserInfo.DataBase, CaracteristicasChecked, CaracteristicasUnChecked, ImageCollection1)
        Catch ex As Exception
            Throw
        Finally
            Cursor.Current = Cursors.Default
        End Try

    End Function

End Class

End Namespace
