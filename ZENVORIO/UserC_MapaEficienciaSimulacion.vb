' Draws a postal-code map for a network simulation. On load it opens a Bing base map, queries the
' simulated potential per postal code for the current user and the network chosen in
' frmSeleccionRedSimulacion, and shades each postal code into one of two colour bands split at
' umbral, with a matching legend. MostrarCP can then be called to add a marker layer for a single
' postal code, placed from the territory table. Because the bands read umbral while the map is
' built, umbral has to be set before Load fires.
Imports DevExpress.Utils
Imports DevExpress.XtraMap
Imports PELRAVEL.MapasCore
Imports System.Text
Imports DevExpress.Map
Imports DevExpress.XtraEditors
Imports NorraNix
Imports PELRAVEL_Base
Imports System.Drawing
Imports System.Collections.Generic
Imports DalroVan
Imports System.Linq

Public Class UserC_MapaEficienciaSimulacion

    Dim contIconoMarcas As Integer = 65
    Dim cargando As Boolean = False
    Private _MapControlManager As New MapControlManager
    Public _MapaManager As New MapaManager
    Dim tipoMapa As String
    ''' <summary>
    ''' Boundary between the two colour bands. Postal codes with Potencial at or above this value go
    ''' in the green band.
    ''' </summary>
    Public umbral As Double

    ''' <summary>
    ''' Sets the splash text, starts at zoom 6 centred on (40.5, -3.5), adds the Bing base map and
    ''' then builds the coloured layer.
    ''' </summary>
    Private Sub UserC_MapaEficienciaSimulacion_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        DevExpress.XtraSplashScreen.SplashScreenManager.Default.SetWaitFormDescription("Generando mapa de posibles PV...")

        MapCtrl.ZoomLevel = 6
        MapCtrl.CenterPoint = New GeoPoint(40.5, -3.5)

        _MapControlManager.AñadirMapaBing(MapCtrl, True)

        crearNuevoMapa()

    End Sub

    ''' <summary>
    ''' Builds the coloured postal-code layer. Any exception is shown in a message box, and the
    ''' progress dialog is closed and the cursor reset either way, because both steps come after the
    ''' Try block.
    ''' </summary>
    Private Sub crearNuevoMapa()
        Try
            MapCtrl.EnableAnimation = False
            MapCtrl.ToolTipController = New ToolTipController() With {.AllowHtmlText = True}

            Cursor.Current = Cursors.WaitCursor

            Dim sqlSelect As New StringBuilder
            ' The inner query sums potencial*split/100 for each postal code, zone, PV and
            ' coordinate group. For example, a split of 50 on a potencial of 200 adds 100. The
            ' outer query keeps one row per postal code, with the largest group sum and the
            ' alphabetically lowest municipality name. The user id has its quotes doubled before
            ' it is inserted.
            sqlSelect.Append(" select distinct [Código Postal], 
                                            max(Potencial) as Potencial, 
                                            min(nmuni) as Municipio
                                        from 
                                    (SELECT codpos                                                AS 'Código Postal', 
       CONVERT(DECIMAL(10, 2), Sum(potencial * split / 100)) AS Potencial, 
       id_red, 
       idzona, 
       idpv, 
       latitud, 
       longitud, 
       Min(NMUNI) as nmuni
FROM   [" & Declaraciones.UserInfo.bbddVentas & "].[dbo].[PV_Simulacion], 
       (SELECT DISTINCT id_red, 
                        idzona, 
                        idconcesion, 
                        [galvalia_2012].dbo.Red_Redes_7.IDPV, 
                        cpost, 
                        split 
        FROM   [galvalia_2012].[dbo].[Red_Redes_7] 
        WHERE  [galvalia_2012].dbo.Red_Redes_7.ID_RED = " & frmSeleccionRedSimulacion.id_redSim & ") red, 
       [administracionOnline].[dbo].territorio_7 ter 
WHERE  red.CPOST = [" & Declaraciones.UserInfo.bbddVentas & "].dbo.PV_Simulacion.codpos 
       AND [" & Declaraciones.UserInfo.bbddVentas & "].dbo.PV_Simulacion.ID_USUARIO = '" & Replace(Declaraciones.UserInfo.IdUser, "'", "''") & "' 
       AND ter.cpost = red.cpost 
GROUP  BY codpos, 
          red.id_red, 
          idzona, 
          idpv, 
          latitud, 
          longitud, 
          nmuni) a 
group by [Código Postal]
                                ORDER  BY potencial DESC ")
            Dim dt_PVSimu As DataTable = WebDs.MyReader(sqlSelect.ToString, True, "<CLAVE_WEBDS>", "table", Declaraciones.UserInfo.DataBase).Tables(0)

            _MapaManager.QuitarMapas(MapCtrl, Nothing)

            ' Adds the postal-code polygons only when that layer is not already on the map, so
            ' rebuilding does not duplicate it.
            If Not _MapControlManager.HayCapa(MapCtrl, NombreCapa.CodPostales) Then _MapaManager.MostrarMapaCodigosPostales(MapCtrl, NombreCapa.CodPostales, CapaBase.ViewModeEnum.Rellenos, Nothing, Nothing, Nothing, Nothing)

            tipoMapa = NombreCapa.CodPostales

            ' Takes the first VectorItemsLayer in layer order as the postal-code layer. If none
            ' exists, vLayer stays Nothing and the With block below throws, which ends up in the
            ' Catch.
            Dim vLayer As VectorItemsLayer = Nothing
            For Each ly In MapCtrl.Layers
                vLayer = TryCast(ly, VectorItemsLayer)

                If vLayer IsNot Nothing Then Exit For
            Next

            ' Evaluating ColorSet also rebuilds the legend. The key column must match the
            ' postal-code values on the layer's items.
            Dim model As New ColorizeModel With {
             .ColorSet = tramosColoresCodigosPostales(MapCtrl, NombreCapa.CodPostales),
             .LabelColumnName = "Código Postal",
             .SourceKeyColumnName = "Código Postal",
             .ValueColumnName = "Potencial",
             .PercentColumnName = "",
             .ShowNameOnLabel = True,
             .ShowValueOnLabel = True,
             .ShowPercentOnLabel = False,
             .DataSource = dt_PVSimu
            }

            _MapaManager.ColorearMapaCodigosPostales(MapCtrl, NombreCapa.CodPostales, model, Nothing)

            With vLayer
                .ItemStyle.Stroke = Color.Transparent
                ' {COD_POSTAL} and {Valor} refer to item attributes on the coloured layer.
                .ToolTipPattern = "CP: {COD_POSTAL}" & vbCrLf &
                            "Potencial: <b>{Valor}</b>"
            End With

        Catch ex As Exception
            XtraMessageBox.Show("Error generando mapa: " & vbCrLf & ex.Message, "Simmix", MessageBoxButtons.OK)
        End Try

        frmProgressDialog.Close()

        Cursor.Current = Cursors.Default
    End Sub

    Private Function tramosColoresCodigosPostales(ByVal MapCtrl As MapControl, ByVal layerName As String) As List(Of Tuple(Of Single, Single, Color))
        Dim tramosDef As New List(Of Tuple(Of Single, Single, Color))
        Dim leyenda As New List(Of ColorLegendItem)

        ' The first band ends just below umbral so the two bands do not overlap. For large
        ' thresholds, subtracting 0.00001 rounds back to the same Single. For example, near
        ' 1,000,000 the spacing is 0.0625, so the next lower representable value is used instead.
        ' Values below 0 or above 100,000,000 fall in no band.
        Dim finPrimerTramo As Single = CSng(umbral - 0.00001)
        If finPrimerTramo >= CSng(umbral) Then finPrimerTramo = singleInferior(CSng(umbral))
        tramosDef.Add(New Tuple(Of Single, Single, Color)(0, finPrimerTramo, Color.FromArgb(200, 253, 248, 170)))
        tramosDef.Add(New Tuple(Of Single, Single, Color)(umbral, 100000000, Color.FromArgb(200, 86, 146, 6)))

        leyenda.Add(New ColorLegendItem() With {.Color = Color.FromArgb(200, 253, 248, 170), .Text = "CP con potencial remanente"})
        leyenda.Add(New ColorLegendItem() With {.Color = Color.FromArgb(200, 86, 146, 6), .Text = "Posibles PV (mayor umbral)"})


        ' Drops a single existing legend so that rebuilding the map shows only the new one.
        If MapCtrl.Legends.Count = 1 Then MapCtrl.Legends.RemoveAt(0)

        _MapControlManager.MostrarLeyenda(MapCtrl, layerName, "CP posibles PV", "", New Font("Lucida Sans", 10, FontStyle.Bold), New Font("Lucida Sans", 9, FontStyle.Regular), leyenda)

        Return tramosDef
    End Function


    ''' <summary>
    ''' Returns the Single just below valor by stepping its IEEE bit pattern. For a positive value,
    ''' bits minus one lowers the magnitude. For a negative value, bits plus one raises the
    ''' magnitude, which moves further below zero. For example, 1.0 (0x3F800000) becomes 0x3F7FFFFF,
    ''' about 0.99999994. Zero maps to -Single.Epsilon.
    ''' </summary>
    Private Function singleInferior(ByVal valor As Single) As Single
        If valor = 0 Then Return -Single.Epsilon
        Dim bits As Integer = BitConverter.ToInt32(BitConverter.GetBytes(valor), 0)
        If valor > 0 Then bits -= 1 Else bits += 1
        Return BitConverter.ToSingle(BitConverter.GetBytes(bits), 0)
    End Function

    ''' <summary>
    ''' Converts each row's column with CDec. A DBNull or non-numeric cell throws, and the exception
    ''' is rethrown unchanged.
    ''' </summary>
    Private Function dataTableToListaDecimal(ByVal dt As DataTable, ByVal columnaValor As String) As List(Of Decimal)
        Try
            Dim lista As New List(Of Decimal)

            For Each dr As DataRow In dt.Rows
                lista.Add(CDec(dr(columnaValor)))
            Next

            Return lista
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Looks up the first territory row for CP and adds it as a point layer named Posible_PV. The
    ''' layer uses image 2 of ImageCollection1, shows the municipality as a tooltip, and keeps its
    ''' polygon styles transparent. Each call adds another layer. If no row is found, the layer has
    ''' no items.
    ''' </summary>
    Public Sub MostrarCP(CP As String)
        Dim ds As New DataSet
        Dim sqlSelect As New StringBuilder

        MapCtrl.ImageList = ImageCollection1

        Dim sqlZona As New System.Text.StringBuilder("")

        Dim layer As New VectorItemsLayer() With {.Name = "Posible_PV", .ZIndex = -1, .ItemImageIndex = 2}
        With layer
            .HighlightedItemStyle.Fill = Color.Transparent
            .HighlightedItemStyle.Stroke = Color.Transparent
            .ItemStyle.Fill = Color.Transparent
            .ItemStyle.Stroke = Color.Transparent
        End With

        sqlSelect.Append(" SELECT top 1 CPOST, NMUNI, LATITUD, LONGITUD" & vbCrLf)
        sqlSelect.Append("FROM   [AdministracionOnLine].dbo.Territorio_7 " & vbCrLf)
        sqlSelect.Append("WHERE  CPOST = '" & Replace(CP, "'", "''") & "'" & vbCrLf)


        Dim dtCP As DataTable = WebDs.MyReader(sqlSelect.ToString, True, "<CLAVE_WEBDS>", "table", Declaraciones.UserInfo.DataBase).Tables(0)

        Dim adapter As New ListSourceDataAdapter
        Dim attributeMapping As New MapItemAttributeMapping With {.Name = "Municipio", .Member = "NMUNI", .ValueType = FieldValueType.String}
        adapter.AttributeMappings.Add(attributeMapping)
        ' The doubled braces produce the literal pattern {Municipio}.
        layer.ToolTipPattern = String.Format("{{{0}}}", attributeMapping.Name)

        adapter.Mappings.Latitude = "LATITUD"
        adapter.Mappings.Longitude = "LONGITUD"

        layer.Data = adapter
        ' The source is bound after the coordinate and attribute mappings are in place.
        adapter.DataSource = dtCP

        MapCtrl.Layers.Add(layer)
        MapCtrl.Zoom(6, True)

    End Sub

End Class
