' Switches the map form between three views of provincial leader data and lets the user drag
' custom map elements with the mouse. Each public view method clears the provinces, concessions
' and points-of-sale layers, then has m_liderProvincial add one layer with its legend to MapCtrl.
' Dragging shares the _item field: MouseDown captures an element under the cursor, MouseMove
' repositions it, and MouseUp releases it. The Load handler hides the dock panels, builds the base
' map, and sets zoom, centre, tooltips and the network caption.
Imports AdministracionOnLine
Imports DevExpress.Map.Native
Imports DevExpress.XtraEditors
Imports DevExpress.XtraMap

Namespace SIMMIX_MAP
Partial Public Class frmMapas
    Inherits DevExpress.XtraEditors.XtraForm


    ''' <summary>
    ''' All three thematic layers are removed before adding the new one, so switching views never
    ''' stacks layers from different views.
    ''' </summary>
    Public Sub mostrarMapaLiderProvincial(o_liderProvincialMarcas As LiderProvincialMarcas_Model)
        Try
            quitarMapas(NombreCapa.Provincias)
            quitarMapas(NombreCapa.Concesiones)
            quitarMapas(NombreCapa.PuntosDeVenta)

            m_liderProvincial.añadirCapaProvinciasyLeyenda(MapCtrl, o_liderProvincialMarcas)
        Catch ex As Exception
            ' Throw without an argument rethrows the same exception with its original stack trace,
            ' leaving handling to the caller.
            Throw
        End Try
    End Sub

    Public Sub mostrarMapaLiderConcesiones(o_liderProvincialMarcas As LiderProvincialMarcas_Model)
        Try
            quitarMapas(NombreCapa.Provincias)
            quitarMapas(NombreCapa.Concesiones)
            quitarMapas(NombreCapa.PuntosDeVenta)

            ' Only the add call differs from the provincial view; the clearing steps are
            ' identical.
            m_liderProvincial.añadirCapaConcesionesyLeyenda(MapCtrl, o_liderProvincialMarcas)
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Public Sub mostrarMapaLiderPuntosVenta(o_liderProvincialMarcas As LiderProvincialMarcas_Model)
        Try
            quitarMapas(NombreCapa.Provincias)
            quitarMapas(NombreCapa.Concesiones)
            quitarMapas(NombreCapa.PuntosDeVenta)

            ' Same clearing sequence; this delegate adds the points-of-sale layer and its legend.
            m_liderProvincial.añadirCapaPuntosVentayLeyenda(MapCtrl, o_liderProvincialMarcas)
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub MapCtrl_MouseDown(sender As Object, e As MouseEventArgs) Handles MapCtrl.MouseDown
        Try
            ' Guard needed because Item(2) below would fail when fewer than three layers exist.
            If MapCtrl.Layers.Count < 3 Then Exit Sub
            ' This runs on every press, before the hit test, whether or not an element is hit.
            MapCtrl.Layers.Item(2).ZIndex = 1
            Dim hitInfo As MapHitInfo = MapCtrl.CalcHitInfo(e.Location)
            If hitInfo.InMapCustomElement Then
                For Each hitObject In hitInfo.HitObjects
                    Dim e1 As MapCustomElement = TryCast(hitObject, MapCustomElement)
                    If e1 IsNot Nothing Then
                        ' Turning scrolling off makes the drag move the element instead of panning
                        ' the map; MouseUp turns it back on.
                        MapCtrl.EnableScrolling = False
                        ' Only the first custom element among the hit objects is captured.
                        _item = e1
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub MapCtrl_MouseMove(sender As Object, e As MouseEventArgs) Handles MapCtrl.MouseMove
        ' _item is set only between a captured MouseDown and the following MouseUp; each move
        ' converts the pixel position to a map coordinate.
        If _item IsNot Nothing Then
            Dim mapLocation As DevExpress.Map.CoordPoint = MapCtrl.ScreenPointToCoordPoint(New MapPoint(e.X, e.Y))
            _item.Location = mapLocation
        End If
    End Sub
    Private Sub MapCtrl_MouseUp(sender As Object, e As MouseEventArgs) Handles MapCtrl.MouseUp
        If _item IsNot Nothing Then
            Dim mapLocation As DevExpress.Map.CoordPoint = MapCtrl.ScreenPointToCoordPoint(New MapPoint(e.X, e.Y))
            MapCtrl.EnableScrolling = True
            _item = Nothing
        End If
    End Sub

    ''' <summary>
    ''' As an Async Sub event handler, its exceptions must be caught here, since the caller does not
    ''' await it.
    ''' </summary>
    Private Async Sub frmMapas_New_LoadAsync(sender As Object, e As System.EventArgs) Handles MyBase.Load

        Try
            'Code=1-1-2020
            DockPushPin.Visible = False
            DockFiltrosParque.Visible = False
            DockLiderProvincial.Visible = False
            DockPivotGrid.Visible = False
            btnLiderProvincial.Enabled = False
            'Code fin

            'La ubicación y el elemento Mapa en el Formulario, ya están asignados en el diseñador del formulario
            MapCtrl.RenderMode = Pruebas.MapRenderMode
            mapaControlManager.AñadirMapaBing(MapCtrl, True)
            territorioBing.Tile.Checked = True
            MapCtrl.ZoomLevel = 6

            'Code=6-11-2018
            UC_PushPin1.inicializarUC_PushPin(MapCtrl, ImageCollection1, CInt(UserInfo.idRed))
            'Code fin=6-11-2018

            MapCtrl.CenterPoint = New GeoPoint(40.5, -3.5)

            'Code=30-6-2020
            NavParque.Tile.Enabled = UserInfo.AccesoParque
            ' AllowHtmlText lets tooltip text use HTML-style formatting tags.
            MapCtrl.ToolTipController = New DevExpress.Utils.ToolTipController With {.AllowHtmlText = True}
            'Code fin

            btnRedActual.Caption = Await getUserInfoNombreRed(UserInfo)

        Catch ex As Exception
            ' Any failure skips the remaining setup steps and only shows this generic message.
            XtraMessageBox.Show("Error al mostrar el mapa", "Ejemplo Mapas")
        End Try
    End Sub

End Class
End Namespace
