' Adds overlays and search tools to the selection map. A tile button toggles a layer of
' point-of-sale pins, which the map finds again by its "PushPin" name. A postal-code or
' municipality search centres the map on matching pins. A drive-time query highlights the
' postal-code polygons within reach of an origin code. One nav click hides the other floating
' groups, fills the postal-code and municipality lookups once per instance behind the CpsCargados
' and MunisCargados flags, and shows its group. The group's button then runs the query and hands
' the rows to ponPushPin or iluminarRadioDeConducción. SelectionChanging decides which clicks may
' change the map selection.
Imports ZENVORIO.TramosHelper
Imports PELRAVEL.MapasCore
Imports DevExpress.XtraMap

Partial Public Class frmMapaSeleccion
    Inherits DevExpress.XtraEditors.XtraUserControl

    ''' <summary>
    ''' Devuelve el mismo tramo de colores que los que usamos en el SD para que aparezcan en las mismas leyendas y sean identicos cuando los pintamos.
    ''' Util :  los tramos se pintan en el SD por ellos si estan el mapa en Simmix 8 
    ''' </summary>
    ''' <returns>el tramo de colores</returns>
    Private Function tramosColoresCodigosPostales() As List(Of Tuple(Of Single, Single, Color))
        ' Builds eight ranges, each a tuple of lower bound, upper bound and fill colour. The
        ' bounds are whole numbers, and each range starts one above the previous end (0-5, 6-10, …
        ' 61-100).
        Dim tramos As List(Of Tuple(Of Single, Single, Color))
        tramos = New List(Of Tuple(Of Single, Single, Color))()
        ' Alpha is 200 of 255 in every colour, so each band is partly see-through and the base map
        ' still shows beneath the fill.
        tramos.Add(New Tuple(Of Single, Single, Color)(0, 5, Color.FromArgb(200, 86, 129, 164)))
        tramos.Add(New Tuple(Of Single, Single, Color)(6, 10, Color.FromArgb(200, 134, 165, 189)))
        tramos.Add(New Tuple(Of Single, Single, Color)(11, 15, Color.FromArgb(200, 64, 91, 112)))
        tramos.Add(New Tuple(Of Single, Single, Color)(16, 25, Color.FromArgb(200, 230, 237, 241)))
        tramos.Add(New Tuple(Of Single, Single, Color)(26, 35, Color.FromArgb(200, 251, 229, 229)))
        tramos.Add(New Tuple(Of Single, Single, Color)(36, 45, Color.FromArgb(200, 243, 179, 179)))
        tramos.Add(New Tuple(Of Single, Single, Color)(46, 60, Color.FromArgb(200, 236, 129, 129)))
        tramos.Add(New Tuple(Of Single, Single, Color)(61, 100, Color.FromArgb(200, 229, 79, 79)))

        ' When the map holds exactly one legend, that legend is removed before the list is
        ' returned. With zero or two or more legends, nothing is removed.
        If (MapCtrl.Legends.Count = 1) Then
            MapCtrl.Legends.RemoveAt(0)
        End If

        Return tramos
    End Function

    Private Sub btnPuntosVenta_ElementClick(sender As Object, e As DevExpress.XtraBars.Navigation.NavElementEventArgs) Handles btnPuntosVenta.ElementClick

        Try
            ' The tile works as a toggle. A checked tile means the pins are showing, so this
            ' branch unchecks it and removes the layer instead of building a new one.
            If btnPuntosVenta.Tile.Checked Then
                btnPuntosVenta.Tile.Checked = False
                ' item is typed Object, so .Name is resolved at run time by late binding. Exit For
                ' stops the loop right after Remove, so enumeration does not go on over the
                ' collection it has just changed.
                For Each item As Object In MapCtrl.Layers
                    If item.Name = "PushPin" Then
                        MapCtrl.Layers.Remove(item)
                        Exit For
                    End If
                Next
                ' Exit Sub still passes through the Finally block, so the dropdown closes on the
                ' toggle-off path too.
                Exit Sub
            Else
                btnPuntosVenta.Tile.Checked = True
            End If
            ' The name must stay "PushPin", because the toggle-off branch above finds the layer to
            ' remove by this exact name.
            Dim lrPV As New VectorItemsLayer() With {
                .Name = "PushPin"
            }
            lrPV.ZIndex = -1
            lrPV.ItemImageIndex = 0

            ' Fill and stroke are transparent in both normal and highlighted states, so hovering a
            ' pin draws no coloured shape over it.
            With lrPV
                .HighlightedItemStyle.Fill = Color.Transparent
                .HighlightedItemStyle.Stroke = Color.Transparent
                .ItemStyle.Fill = Color.Transparent
                .ItemStyle.Stroke = Color.Transparent
            End With
            ' Each mapping turns a source column (Member) into an item attribute (Name), and the
            ' tooltip pattern refers to the Name. For example, the NOMBRE column becomes attribute
            ' PuntoVenta and shows through {PuntoVenta}. CODPV becomes CODIGO.
            Dim dataAdapter As New ListSourceDataAdapter()
            Dim colPV As New MapItemAttributeMapping() With {
                                        .Member = "NOMBRE",
                                        .Name = "PuntoVenta",
                                        .ValueType = FieldValueType.String
                                        }
            Dim cod As New MapItemAttributeMapping() With {
                                        .Member = "CODPV",
                                        .Name = "CODIGO",
                                        .ValueType = FieldValueType.String
                                        }
            Dim direccion As New MapItemAttributeMapping() With {
                                        .Member = "DIRECCION",
                                        .Name = "DIRECCION",
                                        .ValueType = FieldValueType.String
                                        }
            Dim provincia As New MapItemAttributeMapping() With {
                                        .Member = "PROVINCIA",
                                        .Name = "PROVINCIA",
                                        .ValueType = FieldValueType.String
                                        }
            Dim municipio As New MapItemAttributeMapping() With {
                                        .Member = "MUNICIPIO",
                                        .Name = "MUNICIPIO",
                                        .ValueType = FieldValueType.String
                                        }
            Dim cp As New MapItemAttributeMapping() With {
                                        .Member = "CP",
                                        .Name = "CP",
                                        .ValueType = FieldValueType.String
                                        }
            Dim tlfno As New MapItemAttributeMapping() With {
                                        .Member = "TLFNO",
                                        .Name = "TLFNO",
                                        .ValueType = FieldValueType.String
                                        }
            Dim fax As New MapItemAttributeMapping() With {
                                        .Member = "FAX",
                                        .Name = "FAX",
                                        .ValueType = FieldValueType.String
                                        }
            Dim email As New MapItemAttributeMapping() With {
                                        .Member = "EMAIL",
                                        .Name = "EMAIL",
                                        .ValueType = FieldValueType.String
                                        }
            Dim contacto As New MapItemAttributeMapping() With {
                                        .Member = "CONTACTO",
                                        .Name = "CONTACTO",
                                        .ValueType = FieldValueType.String
                                        }

            dataAdapter.AttributeMappings.Add(colPV)
            dataAdapter.AttributeMappings.Add(cod)
            dataAdapter.AttributeMappings.Add(direccion)
            dataAdapter.AttributeMappings.Add(provincia)
            dataAdapter.AttributeMappings.Add(municipio)
            dataAdapter.AttributeMappings.Add(cp)
            dataAdapter.AttributeMappings.Add(tlfno)
            dataAdapter.AttributeMappings.Add(fax)
            dataAdapter.AttributeMappings.Add(email)
            dataAdapter.AttributeMappings.Add(contacto)

            ' These two columns give each row its position. Each row of the data source becomes
            ' one pin at its LATITUD/LONGITUD.
            dataAdapter.Mappings.Latitude = "LATITUD"
            dataAdapter.Mappings.Longitude = "LONGITUD"

            lrPV.Data = dataAdapter
            Dim DB As String = Declaraciones.UserInfo.DataBase
            Dim idRed As Integer = Declaraciones.UserInfo.idRed
            ' The pin rows come from the database name and IdUnico of the current user. This call
            ' runs inside the Try, so a failure here ends in the error box below and no layer is
            ' added.
            dataAdapter.DataSource = m_mapaSeleccion.getPushPinPuntosVentaIdUnico(DB, Declaraciones.UserInfo.IdUnico)
            ' Each {Name} placeholder is replaced with that item's attribute value. The vbCrLf
            ' breaks put one field on each tooltip line.
            lrPV.ToolTipPattern = "<b>Código</b>: {CODIGO}" + vbCrLf +
                    "<b>Punto Venta</b>: {PuntoVenta}" + vbCrLf +
                    "<b>Dirección</b>: {DIRECCION}" + vbCrLf +
                    "<b>Provincia</b>: {PROVINCIA}" + vbCrLf +
                    "<b>Municipio</b>: {MUNICIPIO}" + vbCrLf +
                    "<b>CP</b>: {CP}" + vbCrLf +
                    "<b>TLFNO</b>: {TLFNO}" + vbCrLf +
                    "<b>FAX</b>: {FAX}" + vbCrLf +
                    "<b>EMAIL</b>: {EMAIL}" + vbCrLf +
                    "<b>CONTACTO</b>: {CONTACTO}"

            ' AllowHtmlText is needed for the <b> tags in the pattern. A new controller replaces
            ' the map's controller only when it has none that already allows HTML text.
            If MapCtrl.ToolTipController Is Nothing OrElse Not MapCtrl.ToolTipController.AllowHtmlText Then
                MapCtrl.ToolTipController = New DevExpress.Utils.ToolTipController With {
                        .AllowHtmlText = True
                }
            End If
            ' The layer is added only after its data, mappings and tooltip are set. An exception
            ' before this point leaves the tile checked but no layer on the map.
            MapCtrl.Layers.Add(lrPV)
        Catch ex As Exception
            ' The message includes the user's Nivel4 network-level name in place of a fixed word.
            DevExpress.XtraEditors.XtraMessageBox.Show("Error al mostrar los PushPin de los " & Declaraciones.UserInfo.nivelesRed.Nivel4 & "", "SIMMIX", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            TileNavMapa.HideDropDownWindow()
        End Try

    End Sub

    Private Sub btnIndicador_ElementClick(sender As Object, e As DevExpress.XtraBars.Navigation.NavElementEventArgs) Handles btnIndicador.ElementClick
        ' Runs the indicator check with False and then closes the dropdown, whatever the check
        ' did.
        ComprobarIndicadores(False)
        TileNavMapa.HideDropDownWindow()
    End Sub

    Private Sub MapCtrl_SelectionChanging(sender As Object, e As DevExpress.XtraMap.MapSelectionChangingEventArgs) Handles MapCtrl.SelectionChanging
        Try
            ' While deseleccionarTodosLosItemsDelMapa is True, every selection change passes.
            ' Otherwise a plain click with neither Ctrl nor Alt is always cancelled. Ctrl alone
            ' lets the change through.
            If Not deseleccionarTodosLosItemsDelMapa Then
                If Not My.Computer.Keyboard.CtrlKeyDown And Not My.Computer.Keyboard.AltKeyDown Then
                    e.Cancel = True
                ElseIf My.Computer.Keyboard.AltKeyDown AndAlso PanelDatos.Controls.Count > 0 Then
                    'Si estoy con el ALT pulsado hay que comprobar que el cp que quiero pulsar es del listado de tramo
                    If (TryCast(PanelDatos.Controls.Item(0), UC_InforConc).getListaCps().IndexOf(e.Selection(0)("COD_POSTAL").Value) = -1) Then
                        e.Cancel = True
                    End If

                End If
            End If
        Catch ex As Exception
            ' Any failure cancels the change. Examples are a first panel control that is not a
            ' UC_InforConc (the cast gives Nothing), an empty selection, or an item without
            ' COD_POSTAL.
            e.Cancel = True
        End Try
    End Sub

    ''' <summary>
    ''' deshago el Map y el ribbon que conllevan y libero la memoria
    ''' No es conveniente, porque lo libera pero al entrar al mapa nuevamente da error de codigo
    ''' </summary>
    Private Sub frmMapaSeleccion_FormClosed() Handles Me.Disposed
        _MapaManager.QuitarMapas(MapCtrl)
    End Sub

    ''' <summary>
    ''' Picks the deepest level that has a selection in frmRed5's lists and calls that level's show
    ''' handler with Nothing for the event args. For example, area managers and zones selected with
    ''' no concessions gives btnMostrarZonas_Click.
    ''' </summary>
    Public Sub GenerarMapaDesdemantenimiento()

        If frmRed5.Dev_lstMantAM.SelectedItems.Count > 0 Then
            If frmRed5.Dev_lstMantZonas.SelectedItems.Count > 0 Then
                If frmRed5.Dev_lstMantConcesiones.SelectedItems.Count > 0 Then
                    If frmRed5.Dev_lstMantPV.SelectedItems.Count > 0 Then
                        'Estoy seleccionando hasta pv
                        btnMostrarPv_Click(Me, Nothing)
                    Else
                        'Estoy seleccionando hasta concesiones
                        btnMostrarCon_Click(Me, Nothing)
                    End If

                Else
                    'Estoy seleccionando hasta zonas
                    btnMostrarZonas_Click(Me, Nothing)
                End If

            Else
                'Estoy seleccionando hasta am
                btnMostrarAreaManagers_Click(Me, Nothing)
            End If


        End If
        ' The flag is reset on every call, even when no area manager is selected and no map is
        ' drawn.
        crearMapaDesdeMantenimiento = False

    End Sub


    ''' <summary>
    ''' Copio un ListBoxControl en otro
    ''' </summary>
    Private Sub CopyListBoxItems(ByVal Source As DevExpress.XtraEditors.ListBoxControl, ByRef Target As DevExpress.XtraEditors.ListBoxControl)
        ' The target is cleared first, so if Source and Target are the same control it ends up
        ' empty. Each item is cast to String, so a non-string item raises InvalidCastException
        ' part way through.
        Target.Items.Clear()
        For Each item As String In Source.Items
            Target.Items.Add(item)
        Next item
    End Sub

    Private Sub SimpleButton4_Click(sender As Object, e As EventArgs) Handles SimpleButton4.Click
        OcultarGrupo(Me.GCInstalacionPorRadio)
    End Sub

    Private Sub btnGenInstalacion_Click(sender As Object, e As EventArgs) Handles btnGenInstalacion.Click
        ' The displayed postal-code text must be numeric, and that same text becomes the origin in
        ' the query below.
        If IsNumeric(Me.LookUpEditCP.Properties.GetDisplayText(Me.LookUpEditCP.EditValue).ToString) Then
            ' The postal-code layer is shown first, because the highlight below recolours that
            ' layer's polygons.
            MostrarCapaCps()
            Dim sqlRC As String
            ' Drive time is compared in seconds, so the spin value in minutes is multiplied by 60.
            ' For example, 15 gives Tiempo_S <= 900, and every destination code reachable within
            ' that time is returned once.
            sqlRC = "SELECT DISTINCT CodPostal_D as CPOST FROM Mapas.[dbo].[MatrizDistancias_7] WHERE CodPostal_O=" & Me.LookUpEditCP.Properties.GetDisplayText(Me.LookUpEditCP.EditValue).ToString & " AND Tiempo_S<=" & Me.spinEditRadConducc.Value * 60
            Dim ds As New DataSet
            ds = PELRAVEL_Base.WebDs.MyReader(sqlRC, True, "YOUR_DB_PASSWORD", "Table", Declaraciones.UserInfo.DataBase)
            Dim dt As New DataTable
            dt = ds.Tables(0)
            Dim columns(0) As DataColumn
            columns(0) = dt.Columns(0)
            dt.PrimaryKey = columns

            ' False selects the drive-radius fill rather than the search fill.
            iluminarRadioDeConducción(dt, False)
            OcultarGrupo(Me.GCInstalacionPorRadio)
        Else
            DevExpress.XtraEditors.XtraMessageBox.Show("El CP no es numerico", "SIMMIX", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Recolours the postal-code polygons. Codes in lstCps get a half-transparent fill and are
    ''' added to the layer selection. Every other polygon becomes fully transparent.
    ''' </summary>
    Public Sub iluminarRadioDeConducción(lstCps As DataTable, Optional soloBuscar As Boolean = False)
        Try

            Dim cargarMapType As String = NombreCapa.CodPostales

            'Tenemos que dibujar los poligonos
            Dim shapeLayer As VectorItemsLayer = _MapControlManager.ObtieneCapaPorNombre(Me.MapCtrl, cargarMapType)
            ' With no postal-code layer on the map, this new layer gets an empty storage and is
            ' never added to MapCtrl. The loop below then has no items, and nothing on the map
            ' changes.
            If shapeLayer Is Nothing Then
                shapeLayer = New VectorItemsLayer()
                shapeLayer.Name = "PushpinAnalisis"
                shapeLayer.ZIndex = -2
                Dim storage As MapItemStorage = New MapItemStorage()
                If shapeLayer.Data Is Nothing Then
                    shapeLayer.Data = storage
                Else
                    storage = TryCast(shapeLayer.Data, MapItemStorage)
                End If
            End If

            ' Selection is cleared before the loop, so only codes in this call's list end up
            ' selected. DoEvents lets pending window messages run first.
            shapeLayer.SelectedItems.Clear()
            Application.DoEvents()

            ' Rows.Find matches on the primary key, so the first column of lstCps must hold the
            ' postal codes.
            Dim columns(0) As DataColumn
            columns(0) = lstCps.Columns(0)
            lstCps.PrimaryKey = columns

            ' Every item must be a MapPath with a COD_POSTAL attribute, otherwise an exception is
            ' raised and rethrown to the caller.
            For Each path As MapItem In shapeLayer.Data.Items
                If lstCps.Rows.Find(path.Attributes("COD_POSTAL").Value.ToString) Is Nothing = True Then
                    TryCast(path, MapPath).Fill = Color.FromArgb(0, 0, 0, 0)
                    Continue For
                End If
                Dim shape As MapPath = TryCast(path, MapPath)
                ' soloBuscar picks the fill: alpha 80 for a search result, alpha 60 for a
                ' drive-time radius. In both cases the base map shows through.
                If soloBuscar Then
                    shape.Fill = Color.FromArgb(80, 50, 21, 112)
                Else
                    shape.Fill = Color.FromArgb(60, 255, 51, 113)
                End If

                shapeLayer.SelectedItems.Add(shape)
            Next path

            shapeLayer.ZIndex = -2

        Catch ex As Exception
            ' Rethrows with the original stack, so the caller decides how to report the failure.
            Throw
        End Try

    End Sub

    Private Sub btnGenerarInstalacion_ElementClick(sender As Object, e As DevExpress.XtraBars.Navigation.NavElementEventArgs) Handles btnGenerarInstalacion.ElementClick
        ' The wait cursor covers the first-time lookup load, which queries the database only once
        ' per instance.
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        ' The other floating groups are hidden so only the radius group is visible.
        OcultarGrupo(Me.GCBuscar)
        OcultarGrupo(Me.GCred)


        cargarCPS()
        System.Windows.Forms.Cursor.Current = Cursors.Default
        ' The group is placed against the right edge of DockPanel2 with a 27-pixel margin. For
        ' example, a panel 800 wide and a group 300 wide give x = 473, y = 35.
        MostrarGrupo(Me.GCInstalacionPorRadio, DockPanel2.Width - Me.GCInstalacionPorRadio.Size.Width - 27, 35)

    End Sub

    Private Sub btnBuscarCP_Click(sender As Object, e As EventArgs) Handles btnBuscarCP.Click
        ' Only a numeric postal code is sent to ponPushPin. A non-numeric one leaves the search
        ' group open and shows a warning.
        If IsNumeric(Me.LookUpEditCPFind.Properties.GetDisplayText(Me.LookUpEditCPFind.EditValue).ToString) Then
            ponPushPin(Me.LookUpEditCPFind.Properties.GetDisplayText(Me.LookUpEditCPFind.EditValue).ToString)
            OcultarGrupo(Me.GCBuscar)
        Else
            DevExpress.XtraEditors.XtraMessageBox.Show("El CP no es numerico", "SIMMIX", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
    End Sub

    Private Sub SimpleButton2_Click(sender As Object, e As EventArgs) Handles SimpleButton2.Click
        OcultarGrupo(Me.GCBuscar)
    End Sub

    Private Sub btnBuscar_ElementClick(sender As Object, e As DevExpress.XtraBars.Navigation.NavElementEventArgs) Handles btnBuscar.ElementClick
        ' Hides the radius and network groups, then loads both lookups so the code and
        ' municipality searches each have a list.
        OcultarGrupo(Me.GCInstalacionPorRadio)
        OcultarGrupo(Me.GCred)

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        cargarCPS()
        cargarMunicipios()
        System.Windows.Forms.Cursor.Current = Cursors.Default
        MostrarGrupo(Me.GCBuscar, DockPanel2.Width - Me.GCBuscar.Size.Width - 27, 35)
    End Sub
    Private Sub cargarCPS()

        ' The query runs once per instance. Once CpsCargados is True, later calls keep the lists
        ' loaded the first time.
        If Not Me.CpsCargados Then

            Dim sql As String = "SELECT distinct [CPOST]  FROM [administracionOnline].[dbo].[territorio_7] order by 1"

            Dim ds As New DataSet
            ds.Tables.Clear()
            ds = PELRAVEL_Base.WebDs.MyReader(sql, True, "YOUR_DB_PASSWORD", "Table", Declaraciones.UserInfo.DataBase)

            ' The same DataTable feeds both postal-code lookups, so the radius and search groups
            ' offer the same sorted list.
            Me.LookUpEditCP.Properties.DataSource = ds.Tables("Table")
            Me.LookUpEditCP.Properties.ValueMember = "CPOST"
            Me.LookUpEditCP.Properties.DisplayMember = "CPOST"

            Me.LookUpEditCPFind.Properties.DataSource = ds.Tables("Table")
            Me.LookUpEditCPFind.Properties.ValueMember = "CPOST"
            Me.LookUpEditCPFind.Properties.DisplayMember = "CPOST"

            Me.CpsCargados = True


        End If
    End Sub
    Private Sub cargarMunicipios()
        ' Loads municipality names once per instance. ItemIndex 0 preselects the first row, so the
        ' municipality search has a value before the user picks one.
        If Not Me.MunisCargados Then

            Dim sql As String = "SELECT distinct [NMUNI] as Municipio " + _
                         "FROM [administracionOnline].[dbo].[territorio_7] "

            Dim ds As New DataSet
            ds.Tables.Clear()
            ds = PELRAVEL_Base.WebDs.MyReader(sql, True, "YOUR_DB_PASSWORD", "Table", Declaraciones.UserInfo.DataBase)

            Me.lookUpEditMuniFind.Properties.DataSource = ds.Tables("Table")
            Me.lookUpEditMuniFind.Properties.ValueMember = "Municipio"
            Me.lookUpEditMuniFind.Properties.DisplayMember = "Municipio"
            Me.lookUpEditMuniFind.ItemIndex = 0

            Me.MunisCargados = True


        End If
    End Sub

    Friend Sub ponPushPin(cp As String)
        Dim m As PELRAVEL_Base.StringModel = New PELRAVEL_Base.StringModel(cp)
        ' The postal code goes to the getInfoCP web endpoint wrapped in a StringModel. A Nothing
        ' or empty table means no match.
        Dim dt As DataTable = New PELRAVEL_Base.HttpManager().GetDataTable("AdministracionOnLine/Mapas/SIMMIX/DesarrolloRed/getInfoCP", m, True, Nothing)
        If dt Is Nothing OrElse dt.Rows Is Nothing OrElse dt.Rows.Count = 0 Then
            DevExpress.XtraEditors.XtraMessageBox.Show("Código Postal no encontrado", "SIMMIX", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Else
            ' The empty filter keeps every row, and the sort puts the row with the largest POB
            ' first. That row names the layer and sets the map centre.
            dt = dt.Select("", "POB DESC").CopyToDataTable()
            ' Each successful call adds a new layer. Earlier search layers stay on the map, and
            ' repeating the same code adds another layer with the same name.
            Dim layerName As String = "FINDMUNICP" & dt.Rows(0)("CPOST").ToString
            Dim lr As New VectorItemsLayer() With {
                .Name = layerName
            }
            ' ZIndex -3 puts search pins at a different depth from the point-of-sale layer (-1)
            ' and the highlight layer (-2).
            lr.ZIndex = -3
            lr.ItemImageIndex = 0

            With lr
                .HighlightedItemStyle.Fill = Color.Transparent
                .HighlightedItemStyle.Stroke = Color.Transparent
                .ItemStyle.Fill = Color.Transparent
                .ItemStyle.Stroke = Color.Transparent
            End With
            Dim adapter As New ListSourceDataAdapter()
            Dim municipio As New MapItemAttributeMapping() With {
                                        .Member = "NMUNI",
                                        .Name = "Municipio",
                                        .ValueType = FieldValueType.String
                                        }
            adapter.AttributeMappings.Add(municipio)
            adapter.Mappings.Latitude = "LATITUD"
            adapter.Mappings.Longitude = "LONGITUD"

            lr.Data = adapter

            ' The doubled braces produce "{Municipio}", so each pin's tooltip shows its NMUNI
            ' value.
            lr.ToolTipPattern = String.Format("{{{0}}}", municipio.Name)
            ' dt.Rows(0).Table is dt itself, so every returned row becomes a pin, not only the
            ' first.
            adapter.DataSource = dt.Rows(0).Table
            MapCtrl.Layers.Add(lr)
            ' The row values are Object and are converted to numbers at run time when the GeoPoint
            ' is built.
            MapCtrl.CenterPoint = New GeoPoint(dt.Rows(0)("LATITUD"), dt.Rows(0)("LONGITUD"))
        End If

    End Sub

    Private Sub SimpleButton1_Click(sender As Object, e As EventArgs) Handles SimpleButton1.Click
        ' Single quotes in the name are doubled so a name with an apostrophe stays inside the SQL
        ' string literal. TOP 1 takes one postal code for the municipality, and ponPushPin then
        ' shows every row returned for that code.
        Dim SQL As String = "SELECT Top 1 CPOST FROM [administracionOnline].[dbo].[territorio_7] where NMUNI='" + Me.lookUpEditMuniFind.Properties.GetDisplayText(Me.lookUpEditMuniFind.EditValue).ToString.Replace("'", "''") + "'"
        Dim ds As New DataSet
        ds.Tables.Clear()
        ds = PELRAVEL_Base.WebDs.MyReader(SQL, True, "YOUR_DB_PASSWORD", "Table", Declaraciones.UserInfo.DataBase)

        If ds.Tables("Table").Rows.Count > 0 Then
            ponPushPin(ds.Tables("Table").Rows(0).Item(0).ToString)
            OcultarGrupo(Me.GCBuscar)
        Else
            DevExpress.XtraEditors.XtraMessageBox.Show("Municipio no encontrado", "SIMMIX", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
    End Sub


End Class
