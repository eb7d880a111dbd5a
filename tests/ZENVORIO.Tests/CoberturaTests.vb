''' <summary>Coverage: frmCobSeleccion's "Calcular red" rebuilds Cobertura_Marcas_PV for the chosen network; its map colours each postal code.</summary>
Public Class CoberturaTests

    ''' <summary>
    ''' The network gets one concession and one point of sale at postcode cp, with four routes from
    ''' cp of 4, 10, 12 and 80 minutes; after Calcular red each route time rounds up to a multiple
    ''' of five (4 to 5, 10 to 10, 12 to 15), and the 80-minute route gets no row below radius 9999.
    ''' </summary>
    <Fact>
    Public Sub CalcularRed_EscribeCadaRutaEnSuBandaDeCincoMinutos()
        Inicio.Usuario()
        Dim nombre As String = Datos.Unico("Red")
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.Redes_7 (EMPRESA, NOMBRE) VALUES (@p0, @p1)", UserInfo.nombreRed, nombre)
        ' The new network's id is read back by its unique name, as the insert returns nothing;
        ' every later step and check filters on it.
        Dim idRed As Integer = CInt(Datos.Sql.Tabla("SELECT ID_RED FROM galvalia_2012.dbo.Redes_7 WHERE NOMBRE = @p0", nombre).Rows(0)(0))
        ' The point of sale below refers to concession 10, so its name 'Conc' is what each
        ' coverage row must carry.
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.Concesion_Redes_7 (ID_RED, IDZONA, IDCONCESION, NOMBRE) VALUES (@p0, 1, 10, 'Conc')", idRed)
        ' Postcodes of this run only (four digits, as the 0-led ones are stored as numbers), so other runs' routes stay apart.
        Dim cp As Integer = New Random().Next(100, 999) * 10
        ' Routes left by an earlier run that drew the same cp are cleared, so only the four below
        ' start there and bandas keeps one entry per end code.
        Datos.Sql.Run("DELETE FROM administracionOnline.dbo.RUTAS_CP WHERE CP_START = @p0", cp)
        ' CP is stored unpadded (cp 4560 gives "4560"), while the coverage rows are checked as
        ' five digits ("04560").
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.PuntosVenta_Redes_7 (ID_RED, IDZONA, IDCONCESION, IDPV, NOMBRE, CP) VALUES (@p0, 1, 10, 100, 'PV', @p1)", idRed, cp.ToString())
        For Each ruta In {New With {.fin = cp + 1, .t = 4.0}, New With {.fin = cp + 2, .t = 10.0}, New With {.fin = cp + 3, .t = 12.0}, New With {.fin = cp + 4, .t = 80.0}}
            Datos.Sql.Run("INSERT INTO administracionOnline.dbo.RUTAS_CP (CP_START, CP_END, LATITUD_START, LONGITUD_START, LATITUD_END, LONGITUD_END, TIEMPO) VALUES (@p0, @p1, 41.4, 2.1, 41.5, 2.2, @p2)", cp, ruta.fin, ruta.t)
        Next

        Using dialogos As New Dialogos(), f As New frmCobSeleccion()
            f.Show()
            Dim redes = Inicio.Control(Of DevExpress.XtraEditors.ListBoxControl)(f, "lstRedes")
            ' Single fails the test if the list shows this network zero times or more than once.
            Dim mia As Integer = Enumerable.Range(0, redes.ItemCount).Single(Function(i) CInt(DirectCast(redes.GetItem(i), DataRowView)("ID_RED")) = idRed)
            redes.SetSelected(mia, True)
            ' Other selected rows are deselected so the recalculation covers only this network;
            ' ToList copies the indices first, since SetSelected changes SelectedIndices inside
            ' the loop.
            For Each otra As Integer In redes.SelectedIndices.Cast(Of Integer)().Where(Function(i) i <> mia).ToList()
                redes.SetSelected(otra, False)
            Next
            Inicio.Control(Of DevExpress.XtraEditors.SimpleButton)(f, "btnCalcularRed").PerformClick()
            ' The finishing message is looked for among the texts gathered by dialogos rather than
            ' shown.
            Assert.Contains("Recarga finalizada", dialogos.Textos)
        End Using

        Dim filas = Datos.Sql.Tabla("SELECT CP_END, RADIO, CP_START, CONCESION FROM galvalia_2012.dbo.Cobertura_Marcas_PV WHERE ID_RED = @p0 AND RADIO < 9999", idRed).Rows.Cast(Of DataRow)().ToList()
        ' ToDictionary throws on a repeated CP_END, so this also checks that each route is written
        ' once.
        Dim bandas = filas.ToDictionary(Function(r) CStr(r("CP_END")), Function(r) CInt(r("RADIO")))
        Assert.Equal(3, bandas.Count)
        Assert.Equal(5, bandas((cp + 1).ToString("00000")))
        Assert.Equal(10, bandas((cp + 2).ToString("00000")))     ' exactly 10 stays in the 10 band
        Assert.Equal(15, bandas((cp + 3).ToString("00000")))     ' past 75 minutes no band takes the fourth
        Assert.All(filas, Sub(r) Assert.Equal(cp.ToString("00000"), CStr(r("CP_START"))))
        Assert.All(filas, Sub(r) Assert.Equal("Conc", CStr(r("CONCESION"))))
        ' A single load record per network and name is expected from the recalculation.
        Assert.Equal(1, Datos.Sql.Tabla("SELECT * FROM galvalia_2012.dbo.Carga_Cobertura_Marcas_Pv WHERE id_red = @p0 AND NOMBRE = @p1", idRed, nombre).Rows.Count)
    End Sub

    <Fact>
    Public Sub Abrir_PreseleccionaLaUltimaCargaDeLaMarca()
        Inicio.Usuario()
        ' Two loads of the brand: an older one, then the newest of all (stored after it).
        Dim vieja As String = Datos.Unico("Red"), nueva As String = Datos.Unico("Red")
        ' The year-2000 and year-2099 dates put the second load after the first and after any
        ' other load the brand already has.
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.Carga_Cobertura_Marcas_Pv (MARCA, id_red, NOMBRE, FECHA_CARGA) VALUES (@p0, -1, @p1, @p2)", UserInfo.nombreGeoRedes, vieja, New Date(2000, 1, 1))
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.Carga_Cobertura_Marcas_Pv (MARCA, id_red, NOMBRE, FECHA_CARGA) VALUES (@p0, -2, @p1, @p2)", UserInfo.nombreGeoRedes, nueva, New Date(2099, 1, 1))
        Try
            Using dialogos As New Dialogos(), f As New frmCobSeleccion()
                f.Show()
                Assert.Contains(nueva, f.btnMostrar.Text)
            End Using
        Finally
            ' Both loads are deleted even when the check fails, since they belong to no network
            ' this test removes.
            Datos.Sql.Run("DELETE FROM galvalia_2012.dbo.Carga_Cobertura_Marcas_Pv WHERE NOMBRE IN (@p0, @p1)", vieja, nueva)
        End Try
    End Sub

    ''' <summary>
    ''' Two coverage rows are written directly, with no calculation, and the map's fill colour is
    ''' read for each postcode shape.
    ''' </summary>
    <Fact>
    Public Sub MostrarMapa_ColoreaCadaCodigoPostalPorSuBandaDeMinutos()
        Inicio.Usuario()
        Dim nombre As String = Datos.Unico("Red")
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.Redes_7 (EMPRESA, NOMBRE) VALUES (@p0, @p1)", UserInfo.nombreRed, nombre)
        Dim idRed As Integer = CInt(Datos.Sql.Tabla("SELECT ID_RED FROM galvalia_2012.dbo.Redes_7 WHERE NOMBRE = @p0", nombre).Rows(0)(0))
        ' A load record for the network, like the one Calcular red writes, sits next to its
        ' coverage rows.
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.Carga_Cobertura_Marcas_Pv (MARCA, id_red, NOMBRE, FECHA_CARGA) VALUES (@p0, @p1, @p2, @p3)", Datos.Unico("M"), idRed, nombre, Now)
        ' Barcelona's first postal code is 10 minutes from a point of sale, Madrid's 40.
        For Each ruta In {New With {.cp = "08001", .radio = 10}, New With {.cp = "28001", .radio = 40}}
            Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.Cobertura_Marcas_PV (ID_RED, CP_END, RADIO) VALUES (@p0, @p1, @p2)", idRed, ruta.cp, ruta.radio)
        Next

        Dim relleno As Dictionary(Of String, Color)
        Using dialogos As New Dialogos(), f As New frmCobSeleccion()
            f.Show()
            Dim mia As Integer = Enumerable.Range(0, f.lstRedes.ItemCount).Single(Function(i) CInt(DirectCast(f.lstRedes.GetItem(i), DataRowView)("ID_RED")) = idRed)
            f.lstRedes.SetSelected(mia, True)
            For Each otra As Integer In f.lstRedes.SelectedIndices.Cast(Of Integer)().Where(Function(i) i <> mia).ToList()
                f.lstRedes.SetSelected(otra, False)
            Next
            ' The second report type makes Mostrar open the coverage map read below.
            f.rgrpTipoInforme.SelectedIndex = 1
            f.btnMostrar.PerformClick()
            Dim mapa As frmMapaCoberturas = ZENVORIO.My.MyProject.Forms.frmMapaCoberturas
            ' Only the first vector layer is read; each shape's COD_POSTAL keys its fill, and a
            ' postcode with two shapes would make ToDictionary throw.
            relleno = mapa.MapCtrl.Layers.OfType(Of DevExpress.XtraMap.VectorItemsLayer)().First().Data.Items.OfType(Of DevExpress.XtraMap.MapPath)().
                ToDictionary(Function(p) CStr(p.Attributes("COD_POSTAL").Value), Function(p) p.Fill)
            ' The map form comes from the project's default instances, so it is closed here; the
            ' Using block disposes only f.
            mapa.Close()
        End Using

        Assert.Equal(Color.FromArgb(200, 134, 165, 189), relleno("08001"))   ' the 6-10 minutes band
        Assert.Equal(Color.FromArgb(200, 243, 179, 179), relleno("28001"))   ' 40 counts as 45: the 36-45 band
        Assert.Equal(Color.Transparent, relleno("41001"))                   ' Sevilla: no route
    End Sub

End Class
