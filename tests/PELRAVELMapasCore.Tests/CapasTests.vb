Imports DevExpress.XtraMap
Imports PELRAVEL.MapasCore
Imports Xunit

Public Class CapasTests

    <Fact>
    Public Sub ZonesLayerHoldsOneItemPerRowWithItsNameLabelValueAndColour()
        Dim dt As New DataTable
        dt.Columns.Add("IdZona", GetType(String))
        dt.Columns.Add("Nombre", GetType(String))
        dt.Columns.Add("Etiqueta", GetType(String))
        dt.Columns.Add("Valor", GetType(Double))
        dt.Columns.Add("geom", GetType(String))
        dt.Columns.Add("Color", GetType(String))
        ' Geometry arrives as WKT text in the geom column; the two squares share the edge at
        ' latitude 40.3.
        dt.Rows.Add("001-001", "Zona Norte", "Norte", 12.5, "POLYGON ((-3.8 40.3, -3.8 40.5, -3.6 40.5, -3.6 40.3, -3.8 40.3))", "#FF0000")
        dt.Rows.Add("001-002", "Zona Sur", "Sur", 3.0, "POLYGON ((-3.8 40.1, -3.8 40.3, -3.6 40.3, -3.6 40.1, -3.8 40.1))", "#00FF00")

        Dim capa As New CapaZonas(dt)

        ' The zone layer's name is fixed, whatever the table holds.
        Assert.Equal("ZONAS", capa.VectorItemsLayer.Name)
        ' Titles drawn on the shapes come from each item's Etiqueta attribute.
        Assert.Equal("{Etiqueta}", capa.VectorItemsLayer.ShapeTitlesPattern)
        Dim storage = Assert.IsType(Of SqlGeometryItemStorage)(capa.VectorItemsLayer.Data)
        ' One storage item per row, in row order, since item 1 below is the second row.
        Assert.Equal(2, storage.Items.Count)
        ' A Nombre column names the item instead of the id column.
        Assert.Equal("Zona Sur", storage.Items(1).Attributes("Nombre").Value)
        Assert.Equal("Sur", storage.Items(1).Attributes("Etiqueta").Value)
        ' The other columns become item attributes with their values kept, and the number is still
        ' a Double.
        Assert.Equal(3.0, CDbl(storage.Items(1).Attributes("Valor").Value))
        Assert.Equal("#00FF00", storage.Items(1).Attributes("Color").Value)
    End Sub

    <Fact>
    Public Sub ProvincesLayerLoadsTheEmbeddedShapefileWithCodeAndNameOfEachProvince()
        ' Built with no data: the shapes come from a shapefile embedded in the assembly.
        Dim capa As New CapaProvincias()

        Assert.Equal("PROVINCIA", capa.VectorItemsLayer.Name)
        Dim items = CType(capa.VectorItemsLayer.Data, ShapefileDataAdapter).Items
        Assert.Equal(52, items.Count)
        Dim madrid = items.First(Function(i) CStr(i.Attributes("CODPROV").Value) = "28")
        ' Trimmed because the name attribute may carry padding.
        Assert.Equal("Madrid", CStr(madrid.Attributes("Etiqueta").Value).Trim())
        ' Valor stays empty until the layer is coloured.
        Assert.Null(madrid.Attributes("Valor").Value)
    End Sub

    <Fact>
    Public Sub ProvinceMapIsShownThenColouredByTheRangeOfEachProvinceValue()
        Dim mapa As New MapControl
        Dim manager As New MapaManager
        ' The layer is added to the map under the given name, in boundary mode, before any
        ' colouring.
        manager.MostrarMapaProvincia(mapa, "PROVINCIAS", CapaBase.ViewModeEnum.BOUNDARY)

        Dim datos As New DataTable
        datos.Columns.Add("IdProv", GetType(String))
        datos.Columns.Add("Nombre", GetType(String))
        datos.Columns.Add("Matriculaciones", GetType(Double))
        datos.Rows.Add("28", "Madrid", 900.0)
        datos.Rows.Add("42", "Soria", 10.0)
        Dim colorize As New ColorizeModel With {.DataSource = datos, .SourceKeyColumnName = "IdProv", .LabelColumnName = "Nombre",
                                                .ValueColumnName = "Matriculaciones", .ShowNameOnLabel = True, .ShowValueOnLabel = True}
        colorize.AddColor(0, 100, Color.FromArgb(255, 200, 200, 255))
        colorize.AddColor(100, 1000, Color.FromArgb(255, 0, 0, 139))
        ' Joins the data to the shapes by IdProv against each province's CODPROV and fills each
        ' one by the range its value falls in.
        manager.ColorearMapaProvincia(mapa, "PROVINCIAS", colorize)

        Dim capa = mapa.Layers.OfType(Of VectorItemsLayer).Single(Function(l) l.Name = "PROVINCIAS")
        Assert.True(capa.Visible)
        Dim provincia = Function(codigo As String) CType(CType(capa.Data, ShapefileDataAdapter).Items.First(Function(i) CStr(i.Attributes("CODPROV").Value) = codigo), MapPath)
        ' 900 falls in 100–1000, so Madrid gets the dark fill.
        Assert.Equal(Color.FromArgb(255, 0, 0, 139).ToArgb(), provincia("28").Fill.ToArgb())
        ' With both name and value on, the label reads name, " : ", value.
        Assert.Equal("Madrid : 900", provincia("28").Attributes("Etiqueta").Value)
        ' 10 falls in 0–100, so Soria gets the light fill.
        Assert.Equal(Color.FromArgb(255, 200, 200, 255).ToArgb(), provincia("42").Fill.ToArgb())
        ' A province with no data row stays transparent.
        Assert.Equal(Color.Transparent, provincia("01").Fill)
    End Sub

    <Fact>
    Public Sub MapRowsWithoutKeyGetNoValueWhileTheOtherRowsGetTheirs()
        Dim mapaDT As New DataTable
        mapaDT.Columns.Add("IdProv", GetType(String))
        mapaDT.Columns.Add("Valor", GetType(Double))
        mapaDT.Columns.Add("Etiqueta", GetType(String))
        ' One row with no key but a value, and one keyed row with no value yet.
        mapaDT.Rows.Add(DBNull.Value, 1.0, "")
        mapaDT.Rows.Add("28", DBNull.Value, "")
        Dim datos As New DataTable
        datos.Columns.Add("IdProv", GetType(String))
        datos.Columns.Add("Matriculaciones", GetType(Double))
        datos.Rows.Add("28", 900.0)
        Dim colorize As New ColorizeModel With {.DataSource = datos, .SourceKeyColumnName = "IdProv", .ValueColumnName = "Matriculaciones", .ShowNameOnLabel = False}

        ' Copies each data row's value into the map row that has the same key in IdProv.
        DataManagerHelper.ActualizarDatosSQL(mapaDT, colorize, "IdProv")

        ' The keyless row's old 1.0 is cleared to DBNull instead of being kept.
        Assert.True(IsDBNull(mapaDT.Rows(0)("Valor")))
        ' The keyed row gets 900 from the matching data row.
        Assert.Equal(900.0, CDbl(mapaDT.Rows(1)("Valor")))
    End Sub

End Class
