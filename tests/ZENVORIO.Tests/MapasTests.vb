Imports System.Reflection

''' <summary>The map screens: frmMapaSeleccion assigning postal codes to the network's points of sale, frmMapas' push-pin panel.</summary>
Public Class MapasTests

    <Fact>
    Public Sub MapaSeleccion_AsignarCpAUnPuntoDeVenta_LoPasaASuTerritorio()
        Inicio.Usuario()
        Dim idArma As Integer = New Random().Next(100, 999)
        Dim pv As String = Datos.Unico("PV")
        Dim cp As Integer = New Random().Next(10000, 52999)
        ' Zone ids are the network's own (dealerships join their zone by id alone): one of this run only.
        Dim idZona As Integer = New Random().Next(1000, 99999)
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.Arma_7 (EMPRESA, IDUNICO, IDARMA, NOMBRE) VALUES (@p0, @p1, @p2, @p3)", UserInfo.Red, UserInfo.IdUnico, idArma, Datos.Unico("AM"))
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.Zona_7 (EMPRESA, IDUNICO, IDARMA, IDZONA, NOMBRE) VALUES (@p0, @p1, @p2, @p4, @p3)", UserInfo.Red, UserInfo.IdUnico, idArma, Datos.Unico("Zona"), idZona)
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.Concesion_7 (EMPRESA, IDUNICO, IDARMA, IDZONA, IDCONCESION, NOMBRE) VALUES (@p0, @p1, @p2, @p4, 40, @p3)", UserInfo.Red, UserInfo.IdUnico, idArma, Datos.Unico("Conc"), idZona)
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.PuntosVenta_7 (EMPRESA, IDUNICO, IDARMA, IDZONA, IDCONCESION, IDPV, NOMBRE) VALUES (@p0, @p1, @p2, @p4, 40, 7, @p3)", UserInfo.Red, UserInfo.IdUnico, idArma, pv, idZona)
        Datos.Sql.Run("INSERT INTO administracionOnline.dbo.territorio_7 (IDPROV, NMUNI, CPOST) VALUES ('8', 'Municipio', @p0)", cp)
        ' The postal code was some other dealer's.
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.Red_7 (IDUNICO, EMPRESA, IDZONA, IDCONCESION, IDPROV, NMUNI, CPOST, IDPV, SPLIT, IDARMA) VALUES (@p0, @p1, 1, 1, 8, 'Municipio', @p2, 1, 100, 1)", UserInfo.IdUnico, UserInfo.Red, cp)

        Using dialogos As New Dialogos(), f As New Form(), mapa As New frmMapaSeleccion()
            f.Controls.Add(mapa)
            f.Show()
            ' The user ctrl-clicks the postal code on the map: it joins the data panel's list.
            Dim panel = mapa.PanelDatos
            Dim lista As New UC_InforConc With {.Dock = DockStyle.Fill}
            panel.Controls.Add(lista)
            lista.añadirBorrarLinea(New InforConcExcel_Model With {.Cpost = cp.ToString()}, False)
            mapa.btnAsignar.GetType().GetMethod("RaiseClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(mapa.btnAsignar, Nothing)
            Menus.Pulsar(pv)
            Assert.Empty(dialogos.Textos)
        End Using

        Dim territorio = Datos.Sql.Tabla("SELECT IDARMA, IDZONA, IDCONCESION, IDPV, SPLIT FROM galvalia_2012.dbo.Red_7 WHERE IDUNICO = @p0 AND CPOST = @p1", UserInfo.IdUnico, cp)
        Assert.Equal(1, territorio.Rows.Count)
        Assert.Equal({idArma, idZona, 40, 7, 100}, territorio.Rows(0).ItemArray.Select(Function(v) CInt(v)).ToArray())
    End Sub

    ''' <summary>frmMapas shown, its load (which awaits the network's name from the web API) let finish.</summary>
    Private Shared Sub Abrir(f As SIMMIX_MAP.frmMapas, dialogos As Dialogos)
        f.Show()
        Dim hasta As Date = Date.Now.AddSeconds(5)
        While f.btnRedActual.Caption = "RED: " AndAlso Not dialogos.Textos.Contains("Error al mostrar el mapa") AndAlso Date.Now < hasta
            Application.DoEvents()
        End While
    End Sub

    ''' <summary>A tile of the screen's menu clicked as the user does.</summary>
    Private Shared Sub Pulsar(tile As DevExpress.XtraBars.Navigation.NavElement)
        tile.GetType().GetMethod("RaiseClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(tile, Nothing)
    End Sub

    <Fact>
    Public Sub LiderProvincial_ConColorEnCadaMarca_DibujaLaLeyenda()
        Inicio.Usuario()
        Dim marca As String = Datos.Unico("M")
        Datos.Sql.Run("DELETE FROM administracionOnline.dbo.usrDatosMapas WHERE IDUNICO = @p0", UserInfo.IdUnico)
        Datos.Sql.Run("INSERT INTO administracionOnline.dbo.usrDatosMapas (IDUNICO, MERCADO, SEG, SUBSEG, MARCA, NPROV, NMUNI, CPOST, MATRICUL) VALUES (@p0, 'Turismos', 'C', 'C1', @p1, 'Barcelona', 'Municipio', '08001', 10)", UserInfo.IdUnico, marca)
        Datos.Sql.Run("INSERT INTO administracionOnline.dbo.MarcasColores (IdUser, Marca, Red, Green, Blue) VALUES (@p0, @p1, 200, 10, 20)", UserInfo.IdUser, marca)

        ' The leader panel draws on the program's own frmMapas (the default instance), as the menu tile opens it.
        Dim f As SIMMIX_MAP.frmMapas = ZENVORIO.My.MyProject.Forms.frmMapas
        Using dialogos As New Dialogos()
            Abrir(f, dialogos)
            Pulsar(f.btnLiderProvincial)
            Dim lider As UC_LiderProvincial = f.UC_LiderProvincial1
            Dim hasta As Date = Date.Now.AddSeconds(10)
            While lider.radioMarcaPrincipal.Properties.Items.Count = 0 AndAlso Date.Now < hasta
                Application.DoEvents()
            End While
            lider.radioMarcaPrincipal.SelectedIndex = 0
            Pulsar(lider.btnProvincias)
            Assert.DoesNotContain(dialogos.Textos, Function(t) t.StartsWith("Hay marcas"))
            Assert.Equal(1, f.MapCtrl.Legends.Count)
            f.Close()
        End Using
    End Sub

    <Fact>
    Public Sub TerritorioZonas_SinElegirNinguna_MuestraLasZonasDeLaRed()
        Inicio.Usuario()
        Dim nombre As String = Datos.Unico("Zona")
        Dim idZona As Integer = New Random().Next(1000, 99999)
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.Zona_Redes_7 (ID_RED, EMPRESA, IDZONA, NOMBRE, IDARMA) VALUES (@p0, @p1, @p2, @p3, 1)", CInt(UserInfo.idRed), UserInfo.Red, idZona, nombre)
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.Geom_Zona_Redes_7 (IdRed, IdArma, IdZona, geom) VALUES (@p0, 1, @p1, 'POLYGON ((2 41, 2.2 41, 2.2 41.2, 2 41.2, 2 41))')", CInt(UserInfo.idRed), idZona)

        Dim f As SIMMIX_MAP.frmMapas = ZENVORIO.My.MyProject.Forms.frmMapas
        Using dialogos As New Dialogos()
            Abrir(f, dialogos)
            Pulsar(f.territorioZonas)
            Dim capa = f.MapCtrl.Layers.OfType(Of DevExpress.XtraMap.VectorItemsLayer)().Single(Function(l) l.Name = NombreCapa.BZonas)
            Assert.Contains(capa.Data.Items.Cast(Of DevExpress.XtraMap.MapItem)(), Function(i) CStr(i.Attributes("NOMBRE").Value) = nombre)
            f.Close()
        End Using
    End Sub

    <Fact>
    Public Sub Tramos_ElegirUnColorEstandar_PintaConElLasProvincias()
        Inicio.Usuario()
        ' The user's four palettes of nine colours, which the range editor reads.
        Dim paleta As String = "#FFF5F5,#FFE0E0,#FFC0C0,#FFA0A0,#FF8080,#FF6060,#FF4040,#FF2020,#FF0000"
        Datos.Sql.Run("DELETE FROM administracionOnline.dbo.GIS_usrPaletas WHERE IdUser = @p0", UserInfo.IdUser)
        Datos.Sql.Run("INSERT INTO administracionOnline.dbo.GIS_usrPaletas (IdUser, Password, Paleta_1, Paleta_2, Paleta_3, Paleta_Custom) VALUES (@p0, @p1, @p2, @p2, @p2, @p2)", UserInfo.IdUser, UserInfo.PassUser, paleta)
        ' The range editor's dialog, answered as the user does: on its second opening the first range takes a
        ' standard colour (the colour dialog's basic colours are named ones, such as Red), then it is closed.
        Dim cambiar As Boolean = False
        Dim respuesta As New Timer With {.Interval = 200}
        AddHandler respuesta.Tick, Sub()
                                       Dim d = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(x) x.Visible AndAlso x.Controls.OfType(Of ListaToTramos.UC_EdTramosMapa)().Any())
                                       If d Is Nothing Then Return
                                       If cambiar Then Inicio.Control(Of DevExpress.XtraEditors.ColorPickEdit)(d, "cp1").Color = Color.Red
                                       d.Close()
                                   End Sub
        ' The fleet by province, as the park panel (UC_FiltrosParque) hands it to the map.
        Dim parque As New DataTable()
        parque.Columns.Add("IdProv", GetType(String))
        parque.Columns.Add("Parque", GetType(Double))
        parque.Rows.Add("08", 100)
        parque.Rows.Add("28", 50)

        Dim f As SIMMIX_MAP.frmMapas = ZENVORIO.My.MyProject.Forms.frmMapas
        Using dialogos As New Dialogos()
            Abrir(f, dialogos)
            respuesta.Start()
            f.generarMapaParque(NombreCapa.Provincias, parque)
            cambiar = True
            Pulsar(f.NavTramos)
            respuesta.Dispose()
            Dim capa = CType(f.MapCtrl.Layers.Item(NombreCapa.Provincias), DevExpress.XtraMap.VectorItemsLayer)
            Dim barcelona = capa.Data.Items.Cast(Of DevExpress.XtraMap.MapItem)().Single(Function(i) CStr(i.Attributes("CODPROV").Value) = "08")
            Assert.Equal(Color.Red.ToArgb(), CType(barcelona, DevExpress.XtraMap.MapPath).Fill.ToArgb())
            f.Close()
        End Using
    End Sub

    <Fact>
    Public Sub PanelPushPin_SeAbreConSuAnchoYLasProvincias()
        Inicio.Usuario()
        Provincia()
        Dim marca As String = Datos.Unico("M")
        Datos.Sql.Run("INSERT INTO administracionOnline.dbo.usrmarcasCompetenciaOnline (MARCA, IdUser) VALUES (@p0, @p1)", marca, UserInfo.IdUser)
        Using dialogos As New Dialogos(), f As SIMMIX_MAP.frmMapas = ZENVORIO.Tests.Cubo.Predeterminado(Of SIMMIX_MAP.frmMapas)()
            Abrir(f, dialogos)
            ' The push-pin tile of the map's menu opens the panel, which loads the provinces as it shows.
            Pulsar(f.TileNavPin)
            Application.DoEvents()
            Dim provincias = f.UC_PushPin1.CheckProv
            Assert.Equal(f.DockPushPin.OriginalSize.Width, f.DockPushPin.Width)
            Assert.Contains("Barcelona", Enumerable.Range(0, provincias.ItemCount).Select(Function(i) provincias.GetItemText(provincias.GetItem(i))))
            Assert.Equal(0, provincias.TopIndex)
            ' The user's own brand starts ticked, so Aplicar draws its points of sale with the competitors'.
            Assert.Equal(1, f.UC_PushPin1.CheckMarcaPropia.CheckedItems.Count)
            ' The user's competitor brands, listed to be checked for Aplicar.
            Dim marcas = f.UC_PushPin1.CheckMarcas
            Dim fila As Integer = Enumerable.Range(0, marcas.ItemCount).Single(Function(x) marcas.GetItemText(marcas.GetItem(x)) = marca)
            marcas.SetItemChecked(fila, True)
            Assert.Equal({marca}, marcas.CheckedItems.Cast(Of DataRowView)().Select(Function(r) CStr(r("Marca"))))
        End Using
    End Sub

    <Fact>
    Public Sub InforConc_QuitarUnCpConDosConcesiones_BorraSusDosFilas()
        Inicio.Usuario()
        Using f As New Form(), lista As New UC_InforConc With {.Dock = DockStyle.Fill}
            f.Controls.Add(lista)
            f.Show()
            ' The postal code 08001 shared by two dealers, then 08002: rows 4 to 6 under the header.
            lista.añadirBorrarLinea(New InforConcExcel_Model With {.Concesionario = "A", .Cpost = "08001"}, False)
            lista.añadirBorrarLinea(New InforConcExcel_Model With {.Concesionario = "B", .Cpost = "08001"}, False)
            lista.añadirBorrarLinea(New InforConcExcel_Model With {.Concesionario = "A", .Cpost = "08002"}, False)
            ' The user removes 08001 from the map: every row of that postal code goes.
            lista.añadirBorrarLinea(New InforConcExcel_Model With {.Concesionario = "A", .Cpost = "08001"}, True)

            Dim ws = CType(lista.Controls(0), DevExpress.XtraSpreadsheet.SpreadsheetControl).ActiveWorksheet
            Assert.Equal("08002", CType(ws.Cells(4, 3), DevExpress.Spreadsheet.CellRange).Value.ToString())
            Assert.Equal("Total", CType(ws.Cells(5, 4), DevExpress.Spreadsheet.CellRange).Value.ToString())
        End Using
    End Sub

End Class
