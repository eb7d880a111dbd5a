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

    <Fact>
    Public Sub PanelPushPin_SeAbreConSuAnchoYLasProvincias()
        Inicio.Usuario()
        Provincia()
        Using dialogos As New Dialogos(), f As SIMMIX_MAP.frmMapas = ZENVORIO.Tests.Cubo.Predeterminado(Of SIMMIX_MAP.frmMapas)()
            f.Show()
            ' The push-pin tile of the map's menu opens the panel, which loads the provinces as it shows.
            f.TileNavPin.GetType().GetMethod("RaiseClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f.TileNavPin, Nothing)
            Application.DoEvents()
            Dim provincias = f.UC_PushPin1.CheckProv
            Assert.Equal(f.DockPushPin.OriginalSize.Width, f.DockPushPin.Width)
            Assert.Contains("Barcelona", Enumerable.Range(0, provincias.ItemCount).Select(Function(i) provincias.GetItemText(provincias.GetItem(i))))
            Assert.Equal(0, provincias.TopIndex)
        End Using
    End Sub

End Class
