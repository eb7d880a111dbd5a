' Colours a map control by the leading brand's market share and adds a colour legend, at one of
' three levels: provinces, concessions or points of sale. Each public entry point draws or loads
' its layer, asks the server for a table of per-area share and RGB values, joins it to the map
' items by name or province code, then calls the legend step. The legend step first asks the
' server whether any brand lacks a colour, and either warns the user or builds the legend from a
' second table. For provinces the shapefile comes from embedded streams, and the colouring runs in
' the adapter's ItemsLoaded handler, which reads the request model from a field. All server calls
' go through one shared HTTP helper.
Imports PELRAVEL.MapasCore

Public Class liderProvincial_Manager

    Private mapaManager As MapaManager = New MapaManager()

    Private _HttpManager As PELRAVEL_Base.HttpManager = PELRAVEL_Base.HttpManager.Instance
    ''' <summary>
    ''' Holds the request model for the province load handler, whose event signature cannot receive
    ''' it; añadirCapaProvinciasyLeyenda overwrites it on every call.
    ''' </summary>
    Private o_liderProvincialMarcas As AdministracionOnLine.LiderProvincialMarcas_Model = New AdministracionOnLine.LiderProvincialMarcas_Model

    Private Shared FInstance As liderProvincial_Manager = Nothing
    ''' <summary>
    ''' Creates one shared instance on first read and returns the same one afterwards; it is
    ''' declared without an As clause, so callers receive it typed as Object.
    ''' </summary>
    Public Shared ReadOnly Property Instance
        Get
            If (FInstance Is Nothing) Then
                FInstance = New liderProvincial_Manager()
            End If
            Return FInstance
        End Get
    End Property

    ''' <summary>
    ''' Builds the province layer from embedded shapefile data, with titles bound to the CODPROV
    ''' attribute that the load handler rewrites into the share percentage, then adds the legend.
    ''' Exceptions are rethrown unchanged, as in every method here.
    ''' </summary>
    Public Sub añadirCapaProvinciasyLeyenda(ByRef Map As DevExpress.XtraMap.MapControl, ByVal o_liderProvincialMarcas As AdministracionOnLine.LiderProvincialMarcas_Model)
        Try

            ' Must come before LoadFromStream, because the ItemsLoaded handler reads this field to
            ' query the province table.
            Me.o_liderProvincialMarcas = o_liderProvincialMarcas

            'Byte[] && IOStReam
            Dim shapefileDataAdapter As DevExpress.XtraMap.ShapefileDataAdapter = New DevExpress.XtraMap.ShapefileDataAdapter()

            'loaded
            AddHandler shapefileDataAdapter.ItemsLoaded, AddressOf sh_ProvinciasLoaded


            Dim ShpMemoryStream As System.IO.MemoryStream = Recursos.getShpProvincias()
            Dim DbfMemoryStream As System.IO.MemoryStream = Recursos.getDbfProvincias()
            shapefileDataAdapter.LoadFromStream(ShpMemoryStream, DbfMemoryStream)

            Dim PolygonsLayer As DevExpress.XtraMap.VectorItemsLayer = New DevExpress.XtraMap.VectorItemsLayer() With {.Data = shapefileDataAdapter}
            PolygonsLayer.EnableHighlighting = True
            PolygonsLayer.EnableSelection = True
            PolygonsLayer.ShapeTitlesVisibility = DevExpress.XtraMap.VisibilityMode.Visible
            ' The titles show CODPROV, which the handler has replaced with the formatted share, or
            ' set to Nothing for provinces missing from the table.
            PolygonsLayer.ShapeTitlesPattern = "{CODPROV}"

            PolygonsLayer.Name = NombreCapa.Provincias
            ' A negative z-index keeps the province polygons beneath layers with higher values.
            PolygonsLayer.ZIndex = -1

            Map.Layers.Add(PolygonsLayer)

            Map.EnableAnimation = True

            'LEYENDA
            crear_Leyenda(Map, o_liderProvincialMarcas)

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Shows an information message instead of the legend when the server reports brands without a
    ''' colour, because each legend row needs RGB values for its brand.
    ''' </summary>
    Private Sub crear_Leyenda(ByRef Map As DevExpress.XtraMap.MapControl, ByVal o_liderProvincialMarcas As AdministracionOnLine.LiderProvincialMarcas_Model)
        'LEYENDA
        If comprobacionMarcasColores() Then
            ' avisamos al usuario
            Dim sb As Text.StringBuilder = New Text.StringBuilder()
            sb.AppendLine("Hay marcas que no tienen asignado un color para el mapa")
            sb.AppendLine("y no se puede mostrar la leyenda.")
            sb.AppendLine()
            sb.AppendLine("Por favor, contacte con Ejemplosoft")
            DevExpress.XtraEditors.XtraMessageBox.Show(sb.ToString(), "SIMMIX", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information)

        Else
            crearLeyenda(Map, o_liderProvincialMarcas)
        End If
    End Sub

#Region "CONCESIONES"
    Public Sub añadirCapaConcesionesyLeyenda(ByRef Map As DevExpress.XtraMap.MapControl, ByVal o_liderProvincialMarcas As AdministracionOnLine.LiderProvincialMarcas_Model)
        Try
            ' The concession polygons are drawn by the shared map helper for the user's database
            ' and network, and the loop below finds that layer by the same name.
            mapaManager.MostrarMapaConcesiones(Map, NombreCapa.Concesiones, New PELRAVEL.MapasCore.MapaConcesionRequest() With {.BBDD = Declaraciones.UserInfo.DataBase, .IdRed = Declaraciones.UserInfo.idRed})

            Dim dtTop1Concesiones As DataTable = getTop1Concesiones(o_liderProvincialMarcas)
            ' The key lets Rows.Find match the Concesion column against each item's Nombre
            ' attribute; setting it throws if two rows share a concession name.
            dtTop1Concesiones.PrimaryKey = New DataColumn() {dtTop1Concesiones.Columns("Concesion")}

            For Each layer In Map.Layers
                If (layer.Name = NombreCapa.Concesiones) Then

                    Dim vectorlayer As DevExpress.XtraMap.VectorItemsLayer = TryCast(layer, DevExpress.XtraMap.VectorItemsLayer)
                    For Each Item As DevExpress.XtraMap.MapItem In vectorlayer.Data.Items

                        ' Items with no matching row keep the fill and label that the map helper
                        ' gave them.
                        Dim dr As DataRow = dtTop1Concesiones.Rows.Find(Item.Attributes("Nombre").Value.ToString())
                        If Not IsNothing(dr) Then
                            Dim mapPath As DevExpress.XtraMap.MapPath = TryCast(Item, DevExpress.XtraMap.MapPath)
                            Dim top1 As Double = 0

                            Double.TryParse(dr("MS_MARCA").ToString().Replace(",", "."), Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, top1)
                            ' For example, a concession named Norte with MS_MARCA "0,125" is
                            ' labelled "Norte | 12,50 %" under a comma-decimal culture.
                            Item.Attributes("Etiqueta").Value = String.Format("{0} | {1}", Item.Attributes("Nombre").Value.ToString(), String.Format("{0:P2}", top1))

                            ' The colour cells are converted late-bound to integers; values
                            ' outside 0 to 255 make FromArgb throw, and the Catch rethrows it.
                            mapPath.Fill = Color.FromArgb(255, dr("Red"), dr("Green"), dr("Blue"))
                        End If
                    Next

                    vectorlayer.ShapeTitlesVisibility = DevExpress.XtraMap.VisibilityMode.Auto

                    ' Only the first layer with this name is recoloured.
                    Exit For
                End If
            Next

            'Leyenda
            crear_Leyenda(Map, o_liderProvincialMarcas)

        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region

#Region "PUNTOS VENTA"
    ''' <summary>
    ''' Follows the same flow as the concession method, but keys the table on the PV column and
    ''' works on the points-of-sale layer.
    ''' </summary>
    Public Sub añadirCapaPuntosVentayLeyenda(ByRef Map As DevExpress.XtraMap.MapControl, ByVal o_liderProvincialMarcas As AdministracionOnLine.LiderProvincialMarcas_Model)
        Try
            mapaManager.MostrarMapaPuntosDeVenta(Map, NombreCapa.PuntosDeVenta, New PELRAVEL.MapasCore.MapaPuntosDeVentaRequest() With {.BBDD = Declaraciones.UserInfo.DataBase, .IdRed = Declaraciones.UserInfo.idRed})

            Dim dtTop1PuntosVenta As DataTable = getTop1PuntosVenta(o_liderProvincialMarcas)
            dtTop1PuntosVenta.PrimaryKey = New DataColumn() {dtTop1PuntosVenta.Columns("PV")}

            For Each layer In Map.Layers
                If (layer.Name = NombreCapa.PuntosDeVenta) Then

                    Dim vectorlayer As DevExpress.XtraMap.VectorItemsLayer = TryCast(layer, DevExpress.XtraMap.VectorItemsLayer)
                    For Each Item As DevExpress.XtraMap.MapItem In vectorlayer.Data.Items

                        Dim dr As DataRow = dtTop1PuntosVenta.Rows.Find(Item.Attributes("Nombre").Value.ToString())
                        If Not IsNothing(dr) Then
                            Dim mapPath As DevExpress.XtraMap.MapPath = TryCast(Item, DevExpress.XtraMap.MapPath)
                            Dim top1 As Double = 0

                            Double.TryParse(dr("MS_MARCA").ToString().Replace(",", "."), Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, top1)
                            Item.Attributes("Etiqueta").Value = String.Format("{0} | {1}", Item.Attributes("Nombre").Value.ToString(), String.Format("{0:P2}", top1))

                            mapPath.Fill = Color.FromArgb(255, dr("Red"), dr("Green"), dr("Blue"))
                        End If
                    Next

                    vectorlayer.ShapeTitlesVisibility = DevExpress.XtraMap.VisibilityMode.Auto

                    Exit For
                End If
            Next

            'Leyenda
            crear_Leyenda(Map, o_liderProvincialMarcas)

        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Runs when the province shapefile finishes loading. For each polygon it scans the province
    ''' table for a row whose IdProv equals the item's CODPROV, then rewrites CODPROV as the share
    ''' and fills the polygon opaque in that row's colour.
    ''' </summary>
    Private Sub sh_ProvinciasLoaded(ByVal sender As Object, ByVal e As DevExpress.XtraMap.ItemsLoadedEventArgs)
        Try
            Dim dtTop1Provincial As DataTable = getTop1Provincial(o_liderProvincialMarcas)

            Dim encontrado As Boolean = False
            For Each i As DevExpress.XtraMap.MapItem In e.Items
                encontrado = False

                For Each dr As DataRow In dtTop1Provincial.Rows
                    Dim mapPath As DevExpress.XtraMap.MapPath = TryCast(i, DevExpress.XtraMap.MapPath)
                    ' For example, an item with CODPROV "28" matches the row whose IdProv is "28";
                    ' the comparison is late-bound between the string and the cell value.
                    If (i.Attributes("CODPROV").Value.ToString() = dr("IdProv")) Then
                        'añadimos valores.
                        'attributes...
                        If String.IsNullOrEmpty(dr("MS_MARCA").ToString()) Then
                            ' With an empty share, the cell value itself is formatted rather than
                            ' a parsed number.
                            i.Attributes("CODPROV").Value = String.Format("{0:P2}", dr("MS_MARCA"))
                        Else

                            Dim top1 As Double = 0
                            ' The comma is swapped for a dot before parsing with the invariant
                            ' culture. Either "0.35" or "0,35" gives 0.35, shown under a
                            ' comma-decimal culture as "35,00 %". If parsing fails, top1 stays 0.
                            Double.TryParse(dr("MS_MARCA").ToString().Replace(",", "."), Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, top1)
                            i.Attributes("CODPROV").Value = String.Format("{0:P2}", top1)
                        End If


                        If Not IsNothing(mapPath) Then
                            mapPath.Fill = Color.FromArgb(255, dr("Red"), dr("Green"), dr("Blue"))
                        End If

                        encontrado = True
                    Else
                        If Not IsNothing(mapPath) Then
                            ' Every row that does not match paints this fixed translucent colour
                            ' first, so a province with no match ends in it, and a later matching
                            ' row overwrites it.
                            mapPath.Fill = Color.FromArgb(150, 121, 150, 137)
                        End If
                    End If

                    ' Stops at the first matching row, so any later rows with the same IdProv are
                    ' ignored.
                    If encontrado Then
                        Exit For
                    End If
                Next

                If Not encontrado Then
                    'Asignamos marca a noS.
                    i.Attributes("CODPROV").Value = Nothing
                End If

            Next
        Catch ex As Exception
            Throw
        End Try
    End Sub


#Region "Leyenda"
    ''' <summary>
    ''' Adds a new ColorListLegend on every call, with one item per brand row from the server;
    ''' nothing here removes earlier legends.
    ''' </summary>
    Public Sub crearLeyenda(ByRef Map As DevExpress.XtraMap.MapControl, ByVal o_liderProvincialMarcas As AdministracionOnLine.LiderProvincialMarcas_Model)
        Try
            Dim dt As DataTable = getMarcasLeyenda(o_liderProvincialMarcas)

            Dim legend As DevExpress.XtraMap.ColorListLegend = New DevExpress.XtraMap.ColorListLegend()

            legend.Header = "MS Nacional"
            legend.Description = String.Format("Marca cuota: {0}", o_liderProvincialMarcas.MarcaCuotaMapa)
            legend.HeaderStyle.Font = New Font("Lucida Sans", 10, FontStyle.Bold)
            legend.ItemStyle.Font = New Font("Lucida Sans", 9, FontStyle.Regular)


            For Each dr As DataRow In dt.Rows
                Dim liCustom As DevExpress.XtraMap.ColorLegendItem = New DevExpress.XtraMap.ColorLegendItem()
                ' For example, brand A with MS 0.2 reads "A -- 20,00 %" under a comma-decimal
                ' culture. Swatches use alpha 150, unlike the opaque map fills.
                liCustom.Text = String.Format("{0} -- {1:P2}", dr("Marca"), dr("MS"))
                liCustom.Color = Color.FromArgb(150, dr("Red"), dr("Green"), dr("Blue"))
                legend.CustomItems.Add(liCustom)
            Next

            Map.Legends.Add(legend)

        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region


#Region "DAO"
    ''' <summary>
    ''' Each fetch sends the whole request model to its endpoint and returns the table as it comes.
    ''' The callers read the Red, Green, Blue and MS_MARCA columns, plus the key column they look
    ''' up.
    ''' </summary>
    Private Function getTop1Provincial(ByVal o_liderProvincialMarcas As AdministracionOnLine.LiderProvincialMarcas_Model) As DataTable
        Try

            Return _HttpManager.GetDataTable("AdministracionOnLine/Mapas/SIMMIX/DesarrolloRed/getTop1Provincial", o_liderProvincialMarcas, True, Nothing)

        Catch ex As Exception
            Throw
        End Try
    End Function

    Private Function getTop1Concesiones(ByVal o_liderProvincialMarcas As AdministracionOnLine.LiderProvincialMarcas_Model) As DataTable
        Try
            Return _HttpManager.GetDataTable("AdministracionOnLine/Mapas/SIMMIX/DesarrolloRed/getTop1Concesion", o_liderProvincialMarcas, True, Nothing)

        Catch ex As Exception
            Throw
        End Try
    End Function

    Private Function getTop1PuntosVenta(ByVal o_liderProvincialMarcas As AdministracionOnLine.LiderProvincialMarcas_Model) As DataTable
        Try
            Return _HttpManager.GetDataTable("AdministracionOnLine/Mapas/SIMMIX/DesarrolloRed/getTop1PuntoVenta", o_liderProvincialMarcas, True, Nothing)

        Catch ex As Exception
            Throw
        End Try
    End Function
    Private Function comprobacionMarcasColores() As Boolean
        Try
            ' The check sends only the user's unique id, so its answer does not depend on the
            ' brand selection in the model.
            Dim oRQ As New PELRAVEL_Base.SimpleRequest(Of String)(Declaraciones.UserInfo.IdUnico)
            Dim iResp As Integer? = _HttpManager.GetInteger("AdministracionOnLine/Mapas/SIMMIX/DesarrolloRed/ComprobacionMarcasColores", oRQ, Nothing)

            If iResp IsNot Nothing Then
                ' The reply counts the brands without a colour: any (True) shows the warning, none
                ' (False) builds the legend. No reply also returns False and builds the legend.
                Return CType(iResp, Boolean?)
            Else
                Return False
            End If

        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' crearLeyenda reads the Marca and MS columns and the three colour columns from each row of
    ''' this table.
    ''' </summary>
    Private Function getMarcasLeyenda(ByVal o_liderProvincialMarcas As AdministracionOnLine.LiderProvincialMarcas_Model) As DataTable
        Try
            Return _HttpManager.GetDataTable("AdministracionOnLine/Mapas/SIMMIX/DesarrolloRed/getMarcasLeyenda", o_liderProvincialMarcas, True, Nothing)

        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region


End Class
