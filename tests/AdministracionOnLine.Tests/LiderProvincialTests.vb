''' <summary>AdministracionOnLine/Mapas/SIMMIX/DesarrolloRed routes of the provincial leader map: leader per province, legend, competitor brands, dealer features.</summary>
Public Class LiderProvincialTests

    ''' <summary>
    ''' One shared manager instance serves every test.
    ''' </summary>
    Private ReadOnly mapas As UsrDatosMapasManager = UsrDatosMapasManager.Instance

    ''' <summary>
    ''' Inserts one registration row for a map ID, province and brand, with fixed market, segment
    ''' and postcode. MATRICUL is the count that shares are computed from.
    ''' </summary>
    Private Shared Sub Dato(idUnico As String, prov As String, marca As String, matricul As Double)
        Datos.Sql.Run("INSERT INTO administracionOnline.dbo.usrDatosMapas (IDUNICO, MERCADO, SEG, SUBSEG, MARCA, NPROV, NMUNI, CPOST, MATRICUL) " &
                      "VALUES (@p0, 'Turismos', 'C', 'C1', @p1, @p2, 'M', '28001', @p3)", idUnico, marca, prov, matricul)
    End Sub

    ''' <summary>Two provinces of the test's own (names no other run uses), a map with three brands in them.</summary>
    Private Shared Function Mapa(ByRef prov1 As String, ByRef prov2 As String) As LiderProvincialMarcas_Model
        ' The unique user in the map ID and in MarcasColores keeps this test's rows and colour
        ' apart from other runs.
        Dim usuario As String = Datos.Unico("u")
        Dim id As String = "PC1-20240101-" & usuario & "-1"
        prov1 = Datos.Unico("ProvA") : prov2 = Datos.Unico("ProvB")
        ' Province IDs are fixed at 40 and 41, and the names are unique.
        Datos.Sql.Run("INSERT INTO administracionOnline.dbo.ProvinciasDefaultOnline (IdProv, provincia) VALUES (40, @p0)", prov1)
        Datos.Sql.Run("INSERT INTO administracionOnline.dbo.ProvinciasDefaultOnline (IdProv, provincia) VALUES (41, @p0)", prov2)
        ' Province 1 totals 100 (Audi 60, Seat 30, Kia 10) and province 2 totals 20 (Kia 15, Seat
        ' 5). The map compares only Seat and Kia, and its share brand is Seat.
        Dato(id, prov1, "Seat", 30) : Dato(id, prov1, "Kia", 10) : Dato(id, prov1, "Audi", 60)
        Dato(id, prov2, "Seat", 5) : Dato(id, prov2, "Kia", 15)
        ' Only Kia gets a colour, so Red = 1 appears on the province where Kia leads.
        Datos.Sql.Run("INSERT INTO administracionOnline.dbo.MarcasColores (IdUser, Marca, Red, Green, Blue) VALUES (@p0, 'Kia', 1, 2, 3)", usuario)
        Return New LiderProvincialMarcas_Model With {.IdUnico = id, .ListaMarcas = New List(Of String) From {"Seat", "Kia"}, .MarcaCuotaMapa = "Seat"}
    End Function

    <Fact>
    Public Sub GetTop1Provincial_LiderEntreLasMarcasElegidas_ConLaCuotaDeLaMarcaDelMapa()
        Dim p1 As String = Nothing, p2 As String = Nothing
        Dim m As LiderProvincialMarcas_Model = Mapa(p1, p2)

        Dim filas = mapas.getTop1Provincial(m).Rows.Cast(Of DataRow)().ToDictionary(Function(r) CStr(r("Provincia")))

        Assert.Equal(2, filas.Count)
        ' In province 1, Seat leads among the chosen brands with 30/100 = 0.3 and ranks 2nd
        ' overall behind Audi.
        Assert.Equal("Seat", CStr(filas(p1)("Marca")))                     ' Audi leads but is not chosen
        Assert.Equal(0.3, CDbl(filas(p1)("MS")), 6)
        Assert.Equal(2L, CLng(filas(p1)("MarcaRanking")))
        ' In province 2, Kia leads. MS_MARCA is the map brand's share there: Seat 5/20 = 0.25.
        Assert.Equal("Kia", CStr(filas(p2)("Marca")))
        Assert.Equal(1L, CLng(filas(p2)("Red")))
        Assert.Equal(0.25, CDbl(filas(p2)("MS_MARCA")), 6)
        Assert.Equal(41L, CLng(filas(p2)("IdProv")))
    End Sub

    <Fact>
    Public Sub GetMarcasLeyenda_MarcasLideresConSuCuotaTotal()
        Dim p1 As String = Nothing, p2 As String = Nothing
        Dim m As LiderProvincialMarcas_Model = Mapa(p1, p2)

        Dim dt As DataTable = mapas.getMarcasLeyenda(m)

        ' Leaders are Seat (province 1) and Kia (province 2), in alphabetical order. Kia's total
        ' share is 10 + 15 over 120 registrations.
        Assert.Equal(New String() {"Kia", "Seat"}, dt.Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("Marca"))).ToArray())
        Assert.Equal(25.0 / 120, CDbl(dt.Rows(0)("MS")), 6)
    End Sub

    <Fact>
    Public Sub GetMarcasCompetidoras_LasDelUsuario()
        Dim usuario As String = Datos.Unico("u")
        ' Seat is inserted twice but must be listed once, with the result sorted by name.
        For Each marca As String In {"Seat", "Kia", "Seat"}
            Datos.Sql.Run("INSERT INTO administracionOnline.dbo.usrmarcasCompetenciaOnline (MARCA, IdUser) VALUES (@p0, @p1)", marca, usuario)
        Next

        Assert.Equal(New String() {"Kia", "Seat"}, mapas.getMarcasCompetidoras(usuario).Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("Marca"))).ToArray())
    End Sub

    <Fact>
    Public Sub GetOtrasCaracteristicasConcesion_CamposYSubcamposDeLaEmpresaYComunes()
        Dim empresa As String = Datos.Unico("E")
        ' Three rows belong to the tested company and one to another. Only Venta (field 1,
        ' subfield 1) and Taller (1, 2) should appear, ordered by subfield. NUM_ID joins the
        ' zero-padded field and subfield numbers, as in "00010001".
        For Each c As Object() In {New Object() {empresa, 1, 2, "Servicios", "Taller"}, New Object() {empresa, 1, 1, "Servicios", "Venta"},
                                   New Object() {empresa, 2, 1, "Marcas", "Propia"}, New Object() {Datos.Unico("E"), 1, 3, "Servicios", "Ajena"}}
            Datos.Sql.Run("INSERT INTO administracionOnline.dbo.usrDefConcesionesEmpresa_7 (EMPRESA, NUM_CAMPO, NUM_SUBCAMPO, DEF_CAMPO, DEF_SUBCAMPO, tipo) VALUES (@p0, @p1, @p2, @p3, @p4, 'CHECKGROUP')", c)
        Next

        Dim ds As DataSet = mapas.getOtrasCaracteristicasConcesion(empresa)

        Assert.Equal(3, ds.Tables.Count)
        Assert.Contains("Marcas", ds.Tables(0).Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("DEF_CAMPO"))))
        Dim servicios = ds.Tables(1).Rows.Cast(Of DataRow)().Where(Function(r) {"Venta", "Taller", "Ajena"}.Contains(CStr(r("DEF_SUBCAMPO")))).Select(Function(r) r("NUM_ID") & " " & r("DEF_SUBCAMPO")).ToArray()
        Assert.Equal(New String() {"00010001 Venta", "00010002 Taller"}, servicios)
    End Sub

    <Fact>
    Public Sub GetCuotaConcesion_CuotaPorConcesionDeLaRedSegunSuReparto()
        Dim usuario As String = Datos.Unico("u")
        Dim id As String = "PC1-20240101-" & usuario & "-1"
        Dim prov As String = Datos.Unico("Prov")
        ' A random network ID keeps this test's network rows apart.
        Dim idRed As Integer = New Random().Next(1000000, 9000000)
        Datos.Sql.Run("INSERT INTO administracionOnline.dbo.ProvinciasDefaultOnline (IdProv, provincia) VALUES (42, @p0)", prov)
        ' SPLIT weights the registrations: Centro takes all of 28001 and half of 28002, and Norte
        ' takes the other half of 28002.
        For Each c As Object() In {New Object() {1, "Centro", 28001, 100}, New Object() {2, "Norte", 28002, 50}, New Object() {1, "Centro", 28002, 50}}
            Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.Red_Redes_7 (ID_RED, EMPRESA, IDARMA, IDZONA, IDCONCESION, IDPROV, NMUNI, CPOST, IDPV, SPLIT) VALUES (@p0, 'E', 1, 1, @p1, 42, 'M', @p2, 0, @p3)", idRed, c(0), c(2), c(3))
        Next
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.Concesion_Redes_7 (ID_RED, EMPRESA, IDARMA, IDZONA, IDCONCESION, NOMBRE) VALUES (@p0, 'E', 1, 1, 1, 'Centro')", idRed)
        Datos.Sql.Run("INSERT INTO galvalia_2012.dbo.Concesion_Redes_7 (ID_RED, EMPRESA, IDARMA, IDZONA, IDCONCESION, NOMBRE) VALUES (@p0, 'E', 1, 1, 2, 'Norte')", idRed)
        ' Expected totals: Centro has Seat 30 and Kia 10 + 30 × 0.5 = 25, so Seat 30/55 ≈ 0.55 and
        ' Kia 25/55 ≈ 0.45. Norte has Kia 15 at a share of 1.
        For Each d As Object() In {New Object() {"28001", "Seat", 30}, New Object() {"28001", "Kia", 10}, New Object() {"28002", "Kia", 30}}
            Datos.Sql.Run("INSERT INTO administracionOnline.dbo.usrDatosMapas (PRODUCTO, IDUNICO, MERCADO, SEG, SUBSEG, MARCA, NPROV, NMUNI, CPOST, MATRICUL) " &
                          "VALUES ('galvalia_2012', @p0, 'Turismos', 'C', 'C1', @p1, @p2, 'M', @p3, @p4)", id, d(1), prov, d(0), d(2))
        Next

        Dim dt As DataTable = mapas.getCuotaConcesion(New LiderProvincialMarcas_Model With {.IdUnico = id, .IdRed = idRed, .ListaMarcas = New List(Of String)})

        ' Invariant culture keeps the decimal point independent of the machine's settings.
        Dim filas = dt.Rows.Cast(Of DataRow)().Select(Function(r) String.Format(Globalization.CultureInfo.InvariantCulture, "{0}|{1}|{2:0.##}|{3:0.##}|{4}", r("Concesion"), r("Marca"), r("Mat"), r("MS"), r("Ranking"))).ToArray()
        Assert.Equal(New String() {"Centro|Seat|30|0.55|1", "Centro|Kia|25|0.45|2", "Norte|Kia|15|1|1"}, filas)
    End Sub

End Class
