''' <summary>AdministracionOnLine/Mapas/SIMMIX/DesarrolloRed routes: a user's map data, palettes, leading brands and shares.</summary>
Public Class MapasTests

    Private ReadOnly mapas As UsrDatosMapasManager = UsrDatosMapasManager.Instance

    ''' <summary>A map id as the clients build it: the user is its third "-" part.</summary>
    Private Shared Function IdUnico(usuario As String) As String
        ' Only the user varies, and it stays the third '-' separated part because Datos.Unico
        ' appends Guid digits in "N" format, which hold no hyphen.
        Return "PC1-20240101-" & usuario & "-1"
    End Function

    ''' <summary>
    ''' Inserts one registration row for a map id; market, segment, town and postcode are fixed, so
    ''' sums and shares depend only on province, brand and count.
    ''' </summary>
    Private Shared Sub Dato(idUnico As String, prov As String, marca As String, matricul As Double)
        ' Placeholders bind by position through Datos.Run (p0, p1, ...), so the argument order
        ' idUnico, marca, prov, matricul must match where @p0 to @p3 sit under IDUNICO, MARCA,
        ' NPROV and MATRICUL.
        Datos.Sql.Run("INSERT INTO administracionOnline.dbo.usrDatosMapas (IDUNICO, MERCADO, SEG, SUBSEG, MARCA, NPROV, NMUNI, CPOST, MATRICUL) " &
                      "VALUES (@p0, 'Turismos', 'C', 'C1', @p1, @p2, 'Centro', '28001', @p3)", idUnico, marca, prov, matricul)
    End Sub

    <Fact>
    Public Sub DatosMapaUsuario_ExistenYSeBorranPorIdUnico()
        Dim id As String = IdUnico(Datos.Unico("u")), otro As String = IdUnico(Datos.Unico("u"))
        Dato(id, "Madrid", "Seat", 10)
        Dato(id, "Madrid", "Kia", 5)
        Dato(otro, "Madrid", "Kia", 5)

        Assert.Equal(2, mapas.existenDatosMapasUsuario(id))
        ' getMarcas gives one row per brand of the id, ordered by name: Kia comes before Seat even
        ' though Seat was inserted first.
        Assert.Equal(New String() {"Kia", "Seat"}, mapas.getMarcas(id).Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("Marca"))).ToArray())
        mapas.deleteDatosMapaUsuario(id)
        Assert.Equal(0, mapas.existenDatosMapasUsuario(id))
        ' The row stored under the other id is untouched, so the delete filters on the whole id.
        Assert.Equal(1, mapas.existenDatosMapasUsuario(otro))
    End Sub

    <Fact>
    Public Sub GetPaletasUser_SinPaletasCopiaLasDeUserBase()
        ' The base row goes in only when it is absent, since every run shares it and a plain
        ' insert would add a duplicate each time.
        Datos.Sql.Run("IF NOT EXISTS (SELECT 1 FROM administracionOnline.dbo.GIS_usrPaletas WHERE IdUser = 'UserBase') " &
                      "INSERT INTO administracionOnline.dbo.GIS_usrPaletas (IdUser, Password, Paleta_1, Paleta_2, Paleta_3, Paleta_Custom) VALUES ('UserBase', '', 'Moon', 'Bosque', 'Mineral', 'Gris')")
        Dim usuario As New DatosUserRequest With {.IdUser = Datos.Unico("u"), .PassUser = "clave"}

        Dim dt As DataTable = mapas.getPaletasUser(usuario)
        Assert.Equal(1, dt.Rows.Count)
        Assert.Equal("Moon", CStr(dt.Rows(0)("Paleta_1")))

        ' Changing the user's own row and reading again gives 'Propia' in a single row, which
        ' shows that the first call stored a copy under the user instead of only returning the
        ' base row.
        Datos.Sql.Run("UPDATE administracionOnline.dbo.GIS_usrPaletas SET Paleta_1 = 'Propia' WHERE IdUser = @p0", usuario.IdUser)
        dt = mapas.getPaletasUser(usuario)
        Assert.Equal(1, dt.Rows.Count)
        Assert.Equal("Propia", CStr(dt.Rows(0)("Paleta_1")))
    End Sub

    <Fact>
    Public Sub GetCuotaProvincial_CuotaYRankingPorProvinciaConLosColoresDelUsuario()
        Dim usuario As String = Datos.Unico("u")
        Dim id As String = IdUnico(usuario)
        ' Madrid totals 30 + 10 = 40 and Soria totals 4, so the expected shares are 30/40 = 0.75
        ' and 10/40 = 0.25 in Madrid, and 4/4 = 1.00 in Soria.
        Dato(id, "Madrid", "Seat", 30)
        Dato(id, "Madrid", "Kia", 10)
        Dato(id, "Soria", "Kia", 4)
        ' A colour is stored for Seat only, under the plain user that forms the third part of the
        ' id, so the Kia rows must come back with a null Red.
        Datos.Sql.Run("INSERT INTO administracionOnline.dbo.MarcasColores (IdUser, Marca, Red, Green, Blue) VALUES (@p0, 'Seat', 200, 10, 20)", usuario)

        Dim dt As DataTable = mapas.getCuotaProvincial(New PELRAVEL_Base.StringModel(id))

        ' The share is printed with the invariant culture so that the expected strings hold under
        ' any machine culture; a missing colour shows as '-'.
        Dim filas = dt.Rows.Cast(Of DataRow)().Select(Function(r) String.Format("{0}|{1}|{2}|{3}|{4}", r("Provincia"), r("Marca"), CDbl(r("MS")).ToString("0.00", Globalization.CultureInfo.InvariantCulture), r("Ranking"), If(IsDBNull(r("Red")), "-", r("Red")))).ToArray()
        Assert.Equal(New String() {"Madrid|Seat|0.75|1|200", "Madrid|Kia|0.25|2|-", "Soria|Kia|1.00|1|-"}, filas)
        ' Returns 1 here, matching the single colour row stored for the id's user.
        Assert.Equal(1, mapas.comprobacionMarcasColores(id))
    End Sub

    <Fact>
    Public Sub MarcasUsuario_SeGuardanPorUsuarioDelIdUnico_YSeLeen()
        Dim usuario As String = Datos.Unico("u")
        Dim lider As usrLiderProvincialMarcasManager = usrLiderProvincialMarcasManager.Instance
        ' Both saves use the same id, and the second list and map brand must replace the first
        ' rather than add to it.
        lider.guardarMarcasUsuario(New LiderProvincialMarcas_Model With {.IdUnico = IdUnico(usuario), .ListaMarcas = New List(Of String) From {"Seat", "Kia"}, .MarcaCuotaMapa = "Seat"})
        lider.guardarMarcasUsuario(New LiderProvincialMarcas_Model With {.IdUnico = IdUnico(usuario), .ListaMarcas = New List(Of String) From {"Seat", "Kia", "Audi"}, .MarcaCuotaMapa = "Kia"})

        ' Reads by the plain user rather than by the id, so the save must have taken the user out
        ' of the id.
        Dim m As LiderProvincialMarcas_Model = lider.selectMarcasUsuario(usuario)

        Assert.Equal(New String() {"Seat", "Kia", "Audi"}, m.ListaMarcas.ToArray())
        Assert.Equal("Kia", m.MarcaCuotaMapa)
    End Sub

    <Fact>
    Public Sub MarcasUsuario_SinMarcasGuardadas_NingunaMarca()
        ' A user with nothing saved gets an empty list, not Nothing, since Assert.Empty would fail
        ' on Nothing.
        Dim m As LiderProvincialMarcas_Model = usrLiderProvincialMarcasManager.Instance.selectMarcasUsuario(Datos.Unico("u"))

        Assert.Empty(m.ListaMarcas)
    End Sub

    <Fact>
    Public Sub InsertarNuevasMarcasUsuario_CopiaLosColoresPorDefectoQueLeFaltan()
        Dim usuario As String = Datos.Unico("u")
        Dim marca As String = Datos.Unico("Marca")
        Datos.Sql.Run("INSERT INTO administracionOnline.dbo.MarcasColores (IdUser, Marca, Red, Green, Blue) VALUES ('#Default#', @p0, 1, 2, 3)", marca)
        Datos.Sql.Run("INSERT INTO administracionOnline.dbo.MarcasColores (IdUser, Marca, Red, Green, Blue) VALUES ('#Default#', @p0, 4, 5, 6)", marca & "b")
        Datos.Sql.Run("INSERT INTO administracionOnline.dbo.MarcasColores (IdUser, Marca, Red, Green, Blue) VALUES (@p0, @p1, 9, 9, 9)", usuario, marca & "b")

        Dim colores As New marcasColores_Manager()
        colores.insertarNuevasMarcasUsuario(usuario)
        ' The second call must change nothing: defaults that were already copied are not inserted
        ' again.
        colores.insertarNuevasMarcasUsuario(usuario)

        ' Limits the read to this test's two brands, since the copy may also bring in default
        ' brands left behind by other runs.
        Dim dt As DataTable = Datos.Sql.getDataTable("SELECT Marca, Red FROM administracionOnline.dbo.MarcasColores WHERE IdUser = @u AND Marca LIKE @m ORDER BY Marca", {"u", "m"}, {usuario, marca & "%"})
        ' The missing brand got the default Red 1 and the existing one kept its 9, so existing
        ' user rows are neither overwritten nor duplicated.
        Assert.Equal(New String() {marca & "|1", marca & "b|9"}, dt.Rows.Cast(Of DataRow)().Select(Function(r) r("Marca") & "|" & r("Red")).ToArray())
    End Sub

    <Fact>
    Public Sub GetMarcasFavoritas_SoloConLaClaveYBaseDelUsuario()
        Dim usuario As New DatosUserRequest With {.IdUser = Datos.Unico("u"), .PassUser = "clave", .Product = "galvalia_2012", .Database = "galvalia_2012"}
        Datos.Sql.Run("INSERT INTO administracionOnline.dbo.usrMarcasfavoritasOnline (iduser, passuser, product, bbdd, marcas) VALUES (@p0, 'clave', 'galvalia_2012', 'galvalia_2012', 'Seat')", usuario.IdUser)
        Datos.Sql.Run("INSERT INTO administracionOnline.dbo.usrMarcasfavoritasOnline (iduser, passuser, product, bbdd, marcas) VALUES (@p0, 'clave', 'galvalia_2012', '2wm_2012', 'Yamaha')", usuario.IdUser)
        Dim marcas As New MarcasDAO()

        Dim dt As DataTable = marcas.getMarcasFavoritasDT(usuario)
        ' The password is changed after the first read so that the last read can show the stored
        ' password is part of the match.
        usuario.PassUser = "otra"

        Assert.Equal("MarcasFavoritas", dt.TableName)
        Assert.Equal(New String() {"Seat"}, dt.Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("marcas"))).ToArray())
        Assert.Equal(0, marcas.getMarcasFavoritasDT(usuario).Rows.Count)
    End Sub

End Class
