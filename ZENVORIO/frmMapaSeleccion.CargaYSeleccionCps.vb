' Sets up a map user control and handles postal-code selection on it. On load, the group panel
' captions and button texts come from the user's network level names. The map then gets its
' tooltip controller, zoom and center, and is registered with _MapControlManager. The postal-code
' button builds the postal layer once and restyles it on every click. Ctrl-clicking a map path
' highlights every geometry of its postal code and adds that code's rows to a data panel held in
' PanelDatos; Alt-clicking unhighlights them and removes the rows.
Imports DevExpress.XtraMap
Imports DevExpress.XtraEditors
Imports PELRAVEL.MapasCore

Partial Public Class frmMapaSeleccion
    Inherits DevExpress.XtraEditors.XtraUserControl

#Region "declaraciones"

#End Region

    Private Sub frmMapaSeleccion_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try


            GCAM.Text = UserInfo.nivelesRed.Nivel1
            GCZona.Text = UserInfo.nivelesRed.Nivel2
            GCCon.Text = UserInfo.nivelesRed.Nivel3
            GCPvs.Text = UserInfo.nivelesRed.Nivel4

            btnMostrarAreaManagers.Text = UserInfo.nivelesRed.Nivel1
            btnMostrarZonas.Text = UserInfo.nivelesRed.Nivel2
            btnMostrarCon.Text = UserInfo.nivelesRed.Nivel3
            btnMostrarPv.Text = UserInfo.nivelesRed.Nivel4
            btnPuntosVenta.TileText = UserInfo.nivelesRed.Nivel4
            UC_PushPin1.inicializarUC_PushPin(MapCtrl, ImageCollection1, UserInfo.idRed)

            ' The data dock starts auto-hidden; the first Ctrl- or Alt-click on a map path makes
            ' it visible.
            DockDatos.Visibility = DevExpress.XtraBars.Docking.DockVisibility.AutoHide

            MapCtrl.EnableAnimation = False
            Dim toolTip = New DevExpress.Utils.ToolTipController()
            toolTip.AllowHtmlText = True

            MapCtrl.ToolTipController = toolTip
            MapCtrl.ZoomLevel = 6
            ' GeoPoint takes latitude first, then longitude, so the view opens centered at
            ' latitude 40.5, longitude -3.5.
            MapCtrl.CenterPoint = New GeoPoint(40.5, -3.5)
            MapCtrl.RenderMode = Pruebas.MapRenderMode

            ' Añadir el MapControl del mapa al MapControlManager para que se encargue de gestionar cambios en las capas y tal.
            _MapControlManager.AñadirMapaBing(MapCtrl, True)
        Catch ex As Exception
            ' Load errors show only the message, and every setting applied before the failure is
            ' kept.
            XtraMessageBox.Show(ex.Message)
        End Try
    End Sub

#Region "Consulta cps"

    Private Sub BtnCps_ElementClick(sender As Object, e As DevExpress.XtraBars.Navigation.NavElementEventArgs) Handles BtnCps.ElementClick
        MostrarCapaCps()
    End Sub
    Private Sub MostrarCapaCps()
        Try
            Cursor.Current = Cursors.WaitCursor
            ' The layer is built only when absent, so repeated clicks don't stack duplicate postal
            ' layers, while the boundaries and styling below are reapplied on each click.
            If Not _MapControlManager.HayCapa(MapCtrl, NombreCapa.CodPostales) Then
                _MapaManager.MostrarMapaCodigosPostales(MapCtrl, NombreCapa.CodPostales, CapaBase.ViewModeEnum.Territorio)
            End If

            frmMapasHelper.definirBoundaries(MapCtrl, NombreCapa.CodPostales, Color.FromArgb(100, 255, 0, 0), 1, Color.FromArgb(128, 137, 131, 131))


            ' The loop stops at the first vector layer whose name matches the postal layer name.
            Dim vectorLayerCps As DevExpress.XtraMap.VectorItemsLayer = Nothing
            For Each layer In MapCtrl.Layers
                vectorLayerCps = TryCast(layer, DevExpress.XtraMap.VectorItemsLayer)
                If vectorLayerCps IsNot Nothing AndAlso vectorLayerCps.Name = NombreCapa.CodPostales Then
                    Exit For
                End If
            Next
            ' The tooltip shows each item's COD_POSTAL attribute, and ZIndex -2 keeps this layer
            ' beneath layers with a higher ZIndex.
            vectorLayerCps.ToolTipPattern = "CP: {COD_POSTAL}"
            vectorLayerCps.ZIndex = -2
        Catch ex As Exception
            ' Unlike the load and click handlers, this shows the full exception text, including
            ' the stack trace.
            XtraMessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

#End Region


#Region "mapas"
    Private Sub MapCtrl_MapItemClick(sender As Object, e As MapItemClickEventArgs) Handles MapCtrl.MapItemClick
        Try
            ' Plain clicks return early, so only Ctrl selects and only Alt deselects. Ctrl on a
            ' marker from a layer whose name starts with FINDMUNICP instead removes that whole
            ' layer and stops.
            Dim Deseleccionar As Boolean = False
            If My.Computer.Keyboard.CtrlKeyDown Then
                ' no quiere comportamiento de desilucion a todos, entonces preguntar si la capa es la CAPA de busqueda de Codigos
                If TypeName(e.Item) = "MapCustomElement" AndAlso _
                    If(TryCast(e.Item, MapCustomElement).Layer.Name, "").StartsWith("FINDMUNICP", StringComparison.Ordinal) Then
                    For Each CapaCentro As Object In MapCtrl.Layers
                        If CapaCentro.Name = TryCast(e.Item, MapCustomElement).Layer.Name Then
                            MapCtrl.Layers.Remove(CapaCentro)
                            ' Returning right after Remove means the For Each never advances over
                            ' the changed collection.
                            Exit Sub
                        End If
                    Next
                End If
            ElseIf My.Computer.Keyboard.AltKeyDown Then
                Deseleccionar = True
            Else
                Exit Sub
            End If

            Cursor.Current = Cursors.WaitCursor


            Dim CUA As String = ""
            Dim Cliente_SAP As String = ""
            Dim DB As String = UserInfo.DataBase
            Dim idRed As String = UserInfo.idRed
            ' foco en manza* -> seleccionar centro completo con ese cod_post
            Dim itemSeleccionado As MapPath = TryCast(e.Item, MapPath)
            If Not itemSeleccionado Is Nothing Then
                ' The info panel is created on the first Ctrl- or Alt-click on a map path and is
                ' then reused through Controls(0).
                If PanelDatos.Controls.Count = 0 Then
                    Dim temaDatos As New UC_InforConc With {.Dock = DockStyle.Fill}
                    PanelDatos.Controls.Add(temaDatos)
                End If

                If Not DockDatos.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Visible Then
                    DockDatos.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Visible 'HACER VISIBLE!!!! donde el usuario
                End If
                Dim UC_Datos As UC_InforConc
                UC_Datos = TryCast(PanelDatos.Controls(0), UC_InforConc)


                ' Selecting sets the selected fill to red at alpha 60 and highlights every
                ' geometry that shares this postal code.
                If Not Deseleccionar Then
                    itemSeleccionado.Layer.SelectedItemStyle.Fill = Color.FromArgb(60, 255, 0, 0)

                    m_mapaSeleccion.iluminarTodasLasGeometriasDelCp(MapCtrl, itemSeleccionado)

                Else
                    ' The flag is raised only around the unhighlight call. The unhighlight itself
                    ' runs only when the panel already lists this postal code.
                    deseleccionarTodosLosItemsDelMapa = True
                    If UC_Datos.getListaCps.IndexOf(itemSeleccionado.Attributes("COD_POSTAL").Value) <> -1 Then
                        m_mapaSeleccion.desiluminarTodasLasGeometriasDelCp(MapCtrl, itemSeleccionado)

                    End If
                    deseleccionarTodosLosItemsDelMapa = False

                End If

                Dim Cp As String = CStr(itemSeleccionado.Attributes("COD_POSTAL").Value)
                Dim infoConc As List(Of InforConcExcel_Model)
                ' Users with park access get the query that also takes their park years; everyone
                ' else gets the plain query.
                If UserInfo.AccesoParque Then
                    infoConc = m_mapaSeleccion.getConcesionYMatriculasparqueDesdeCp(DB, CUA, Cliente_SAP, idRed, Cp, UserInfo.añosParque)
                Else
                    infoConc = m_mapaSeleccion.getConcesionYMatriculasDesdeCp(DB, CUA, Cliente_SAP, idRed, Cp)
                End If

                ' Rows are fetched even when deselecting, so each returned row goes to the panel
                ' with the remove flag: rows are added on Ctrl and removed on Alt.
                For Each infoCon In infoConc
                    UC_Datos.añadirBorrarLinea(infoCon, Deseleccionar)
                Next
            End If


        Catch ex As Exception
            XtraMessageBox.Show(ex.Message)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub


#End Region

End Class
